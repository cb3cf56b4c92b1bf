<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormViewDatabase2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdSetKeepRecord As System.Windows.Forms.Button
    Public WithEvents lblwait As System.Windows.Forms.Label
    Public WithEvents cmdLast As System.Windows.Forms.Button
    Public WithEvents cmdFirst As System.Windows.Forms.Button
    Public WithEvents cmdPrevious As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdLookup As System.Windows.Forms.Button
    Public WithEvents optQuestionable As System.Windows.Forms.RadioButton
    Public WithEvents cmdMerge As System.Windows.Forms.Button
    Public WithEvents cmdAddField As System.Windows.Forms.Button
    Public WithEvents optSwear As System.Windows.Forms.RadioButton
    Public WithEvents cmdSearch As System.Windows.Forms.Button
    Public WithEvents optFiltered As System.Windows.Forms.RadioButton
    Public WithEvents optUncoded As System.Windows.Forms.RadioButton
    Public WithEvents optCommon As System.Windows.Forms.RadioButton
    Public WithEvents cmdDeflag As System.Windows.Forms.Button
    Public WithEvents chkAllFields As System.Windows.Forms.CheckBox
    Public WithEvents optDuplicates As System.Windows.Forms.RadioButton
    Public WithEvents optUncorrectable As System.Windows.Forms.RadioButton
    Public WithEvents optCorrected As System.Windows.Forms.RadioButton
    Public WithEvents optValids As System.Windows.Forms.RadioButton
    Public WithEvents optAll As System.Windows.Forms.RadioButton
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSetKeepRecord = New System.Windows.Forms.Button()
        Me.lblwait = New System.Windows.Forms.Label()
        Me.cmdLast = New System.Windows.Forms.Button()
        Me.cmdFirst = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdLookup = New System.Windows.Forms.Button()
        Me.optQuestionable = New System.Windows.Forms.RadioButton()
        Me.cmdMerge = New System.Windows.Forms.Button()
        Me.cmdAddField = New System.Windows.Forms.Button()
        Me.optSwear = New System.Windows.Forms.RadioButton()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.optFiltered = New System.Windows.Forms.RadioButton()
        Me.optUncoded = New System.Windows.Forms.RadioButton()
        Me.optCommon = New System.Windows.Forms.RadioButton()
        Me.cmdDeflag = New System.Windows.Forms.Button()
        Me.chkAllFields = New System.Windows.Forms.CheckBox()
        Me.optDuplicates = New System.Windows.Forms.RadioButton()
        Me.optUncorrectable = New System.Windows.Forms.RadioButton()
        Me.optCorrected = New System.Windows.Forms.RadioButton()
        Me.optValids = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.grdDataGrid = New System.Windows.Forms.DataGridView()
        Me.pnlJobInformation = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRecordCount = New System.Windows.Forms.Label()
        Me.lblJobName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblJobInformation = New System.Windows.Forms.Label()
        Me.pnlView = New System.Windows.Forms.Panel()
        Me.optSearch = New System.Windows.Forms.RadioButton()
        Me.lblView = New System.Windows.Forms.Label()
        Me.pnlActions = New System.Windows.Forms.Panel()
        Me.lblActions = New System.Windows.Forms.Label()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.frmWait = New System.Windows.Forms.Panel()
        CType(Me.grdDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJobInformation.SuspendLayout()
        Me.pnlView.SuspendLayout()
        Me.pnlActions.SuspendLayout()
        Me.frmWait.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSetKeepRecord
        '
        Me.cmdSetKeepRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSetKeepRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetKeepRecord.ForeColor = System.Drawing.Color.White
        Me.cmdSetKeepRecord.Location = New System.Drawing.Point(151, 111)
        Me.cmdSetKeepRecord.Name = "cmdSetKeepRecord"
        Me.cmdSetKeepRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetKeepRecord.Size = New System.Drawing.Size(129, 22)
        Me.cmdSetKeepRecord.TabIndex = 33
        Me.cmdSetKeepRecord.Tag = "&Refresh"
        Me.cmdSetKeepRecord.Text = "Set to Keep"
        Me.ToolTip1.SetToolTip(Me.cmdSetKeepRecord, "Set the selected records to be the record to be kept when dupes are deleted.")
        Me.cmdSetKeepRecord.UseVisualStyleBackColor = False
        Me.cmdSetKeepRecord.Visible = False
        '
        'lblwait
        '
        Me.lblwait.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblwait.BackColor = System.Drawing.Color.White
        Me.lblwait.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblwait.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblwait.Location = New System.Drawing.Point(5, 5)
        Me.lblwait.Name = "lblwait"
        Me.lblwait.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblwait.Size = New System.Drawing.Size(393, 17)
        Me.lblwait.TabIndex = 29
        Me.lblwait.Text = "Please wait one moment while iAddress processes your request"
        Me.lblwait.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdLast
        '
        Me.cmdLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLast.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLast.ForeColor = System.Drawing.Color.White
        Me.cmdLast.Location = New System.Drawing.Point(910, 150)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLast.Size = New System.Drawing.Size(98, 22)
        Me.cmdLast.TabIndex = 4
        Me.cmdLast.Tag = "&Refresh"
        Me.cmdLast.Text = "Las&t"
        Me.cmdLast.UseVisualStyleBackColor = False
        '
        'cmdFirst
        '
        Me.cmdFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFirst.ForeColor = System.Drawing.Color.White
        Me.cmdFirst.Location = New System.Drawing.Point(806, 150)
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFirst.Size = New System.Drawing.Size(98, 22)
        Me.cmdFirst.TabIndex = 3
        Me.cmdFirst.Tag = "&Refresh"
        Me.cmdFirst.Text = "&First"
        Me.cmdFirst.UseVisualStyleBackColor = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrevious.ForeColor = System.Drawing.Color.White
        Me.cmdPrevious.Location = New System.Drawing.Point(180, 150)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrevious.Size = New System.Drawing.Size(98, 22)
        Me.cmdPrevious.TabIndex = 2
        Me.cmdPrevious.Tag = "&Refresh"
        Me.cmdPrevious.Text = "&Previous"
        Me.cmdPrevious.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(284, 150)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(98, 22)
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Tag = "&Refresh"
        Me.cmdNext.Text = "&Next"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'cmdLookup
        '
        Me.cmdLookup.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLookup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLookup.ForeColor = System.Drawing.Color.White
        Me.cmdLookup.Location = New System.Drawing.Point(16, 73)
        Me.cmdLookup.Name = "cmdLookup"
        Me.cmdLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLookup.Size = New System.Drawing.Size(129, 22)
        Me.cmdLookup.TabIndex = 7
        Me.cmdLookup.Tag = "&Close"
        Me.cmdLookup.Text = "&Lookup"
        Me.cmdLookup.UseVisualStyleBackColor = False
        '
        'optQuestionable
        '
        Me.optQuestionable.BackColor = System.Drawing.Color.White
        Me.optQuestionable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optQuestionable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optQuestionable.Location = New System.Drawing.Point(16, 95)
        Me.optQuestionable.Name = "optQuestionable"
        Me.optQuestionable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optQuestionable.Size = New System.Drawing.Size(100, 19)
        Me.optQuestionable.TabIndex = 34
        Me.optQuestionable.TabStop = True
        Me.optQuestionable.Text = "Questionable"
        Me.optQuestionable.UseVisualStyleBackColor = False
        '
        'cmdMerge
        '
        Me.cmdMerge.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMerge.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMerge.ForeColor = System.Drawing.Color.White
        Me.cmdMerge.Location = New System.Drawing.Point(151, 73)
        Me.cmdMerge.Name = "cmdMerge"
        Me.cmdMerge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMerge.Size = New System.Drawing.Size(129, 22)
        Me.cmdMerge.TabIndex = 32
        Me.cmdMerge.Text = "&Merge"
        Me.cmdMerge.UseVisualStyleBackColor = False
        '
        'cmdAddField
        '
        Me.cmdAddField.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddField.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddField.ForeColor = System.Drawing.Color.White
        Me.cmdAddField.Location = New System.Drawing.Point(286, 73)
        Me.cmdAddField.Name = "cmdAddField"
        Me.cmdAddField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddField.Size = New System.Drawing.Size(137, 22)
        Me.cmdAddField.TabIndex = 31
        Me.cmdAddField.Text = "&Add Field"
        Me.cmdAddField.UseVisualStyleBackColor = False
        '
        'optSwear
        '
        Me.optSwear.BackColor = System.Drawing.Color.White
        Me.optSwear.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSwear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSwear.Location = New System.Drawing.Point(117, 93)
        Me.optSwear.Name = "optSwear"
        Me.optSwear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSwear.Size = New System.Drawing.Size(81, 17)
        Me.optSwear.TabIndex = 30
        Me.optSwear.TabStop = True
        Me.optSwear.Text = "Obscenities"
        Me.optSwear.UseVisualStyleBackColor = False
        Me.optSwear.Visible = False
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.ForeColor = System.Drawing.Color.White
        Me.cmdSearch.Location = New System.Drawing.Point(151, 35)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(129, 22)
        Me.cmdSearch.TabIndex = 27
        Me.cmdSearch.Text = "&Search"
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'optFiltered
        '
        Me.optFiltered.BackColor = System.Drawing.Color.White
        Me.optFiltered.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFiltered.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFiltered.Location = New System.Drawing.Point(117, 78)
        Me.optFiltered.Name = "optFiltered"
        Me.optFiltered.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFiltered.Size = New System.Drawing.Size(100, 17)
        Me.optFiltered.TabIndex = 26
        Me.optFiltered.TabStop = True
        Me.optFiltered.Text = "Filtered"
        Me.optFiltered.UseVisualStyleBackColor = False
        Me.optFiltered.Visible = False
        '
        'optUncoded
        '
        Me.optUncoded.BackColor = System.Drawing.Color.White
        Me.optUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUncoded.Location = New System.Drawing.Point(117, 61)
        Me.optUncoded.Name = "optUncoded"
        Me.optUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUncoded.Size = New System.Drawing.Size(100, 17)
        Me.optUncoded.TabIndex = 25
        Me.optUncoded.TabStop = True
        Me.optUncoded.Text = "Uncoded"
        Me.optUncoded.UseVisualStyleBackColor = False
        '
        'optCommon
        '
        Me.optCommon.BackColor = System.Drawing.Color.White
        Me.optCommon.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCommon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCommon.Location = New System.Drawing.Point(117, 44)
        Me.optCommon.Name = "optCommon"
        Me.optCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCommon.Size = New System.Drawing.Size(100, 17)
        Me.optCommon.TabIndex = 18
        Me.optCommon.TabStop = True
        Me.optCommon.Text = "Common"
        Me.optCommon.UseVisualStyleBackColor = False
        '
        'cmdDeflag
        '
        Me.cmdDeflag.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeflag.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeflag.ForeColor = System.Drawing.Color.White
        Me.cmdDeflag.Location = New System.Drawing.Point(16, 111)
        Me.cmdDeflag.Name = "cmdDeflag"
        Me.cmdDeflag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeflag.Size = New System.Drawing.Size(129, 22)
        Me.cmdDeflag.TabIndex = 17
        Me.cmdDeflag.Tag = "&Refresh"
        Me.cmdDeflag.Text = "(De)Fla&g Duplicate"
        Me.cmdDeflag.UseVisualStyleBackColor = False
        Me.cmdDeflag.Visible = False
        '
        'chkAllFields
        '
        Me.chkAllFields.BackColor = System.Drawing.Color.White
        Me.chkAllFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAllFields.Location = New System.Drawing.Point(16, 125)
        Me.chkAllFields.Name = "chkAllFields"
        Me.chkAllFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllFields.Size = New System.Drawing.Size(201, 17)
        Me.chkAllFields.TabIndex = 15
        Me.chkAllFields.Text = "All Fields"
        Me.chkAllFields.UseVisualStyleBackColor = False
        '
        'optDuplicates
        '
        Me.optDuplicates.BackColor = System.Drawing.Color.White
        Me.optDuplicates.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDuplicates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDuplicates.Location = New System.Drawing.Point(117, 27)
        Me.optDuplicates.Name = "optDuplicates"
        Me.optDuplicates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDuplicates.Size = New System.Drawing.Size(100, 17)
        Me.optDuplicates.TabIndex = 14
        Me.optDuplicates.TabStop = True
        Me.optDuplicates.Text = "Duplicates"
        Me.optDuplicates.UseVisualStyleBackColor = False
        '
        'optUncorrectable
        '
        Me.optUncorrectable.BackColor = System.Drawing.Color.White
        Me.optUncorrectable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUncorrectable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUncorrectable.Location = New System.Drawing.Point(16, 78)
        Me.optUncorrectable.Name = "optUncorrectable"
        Me.optUncorrectable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUncorrectable.Size = New System.Drawing.Size(100, 17)
        Me.optUncorrectable.TabIndex = 13
        Me.optUncorrectable.TabStop = True
        Me.optUncorrectable.Text = "Uncorrectable"
        Me.optUncorrectable.UseVisualStyleBackColor = False
        '
        'optCorrected
        '
        Me.optCorrected.BackColor = System.Drawing.Color.White
        Me.optCorrected.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCorrected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCorrected.Location = New System.Drawing.Point(16, 61)
        Me.optCorrected.Name = "optCorrected"
        Me.optCorrected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCorrected.Size = New System.Drawing.Size(100, 17)
        Me.optCorrected.TabIndex = 12
        Me.optCorrected.TabStop = True
        Me.optCorrected.Text = "Corrected"
        Me.optCorrected.UseVisualStyleBackColor = False
        '
        'optValids
        '
        Me.optValids.BackColor = System.Drawing.Color.White
        Me.optValids.Cursor = System.Windows.Forms.Cursors.Default
        Me.optValids.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optValids.Location = New System.Drawing.Point(16, 44)
        Me.optValids.Name = "optValids"
        Me.optValids.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optValids.Size = New System.Drawing.Size(100, 17)
        Me.optValids.TabIndex = 11
        Me.optValids.TabStop = True
        Me.optValids.Text = "Valids"
        Me.optValids.UseVisualStyleBackColor = False
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.Color.White
        Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAll.Location = New System.Drawing.Point(16, 27)
        Me.optAll.Name = "optAll"
        Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAll.Size = New System.Drawing.Size(100, 17)
        Me.optAll.TabIndex = 10
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        Me.optAll.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(286, 35)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(137, 22)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Tag = "&Refresh"
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefresh.ForeColor = System.Drawing.Color.White
        Me.cmdRefresh.Location = New System.Drawing.Point(16, 35)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefresh.Size = New System.Drawing.Size(129, 22)
        Me.cmdRefresh.TabIndex = 5
        Me.cmdRefresh.Tag = "&Refresh"
        Me.cmdRefresh.Text = "&Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(928, 526)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(80, 22)
        Me.cmdClose.TabIndex = 9
        Me.cmdClose.Tag = "&Close"
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'grdDataGrid
        '
        Me.grdDataGrid.AllowUserToAddRows = False
        Me.grdDataGrid.AllowUserToDeleteRows = False
        Me.grdDataGrid.AllowUserToOrderColumns = True
        Me.grdDataGrid.AllowUserToResizeRows = False
        Me.grdDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdDataGrid.Location = New System.Drawing.Point(0, 178)
        Me.grdDataGrid.Name = "grdDataGrid"
        Me.grdDataGrid.ReadOnly = True
        Me.grdDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdDataGrid.ShowCellErrors = False
        Me.grdDataGrid.ShowCellToolTips = False
        Me.grdDataGrid.ShowEditingIcon = False
        Me.grdDataGrid.ShowRowErrors = False
        Me.grdDataGrid.Size = New System.Drawing.Size(1008, 342)
        Me.grdDataGrid.TabIndex = 34
        '
        'pnlJobInformation
        '
        Me.pnlJobInformation.BackColor = System.Drawing.Color.White
        Me.pnlJobInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlJobInformation.Controls.Add(Me.Label3)
        Me.pnlJobInformation.Controls.Add(Me.lblFileName)
        Me.pnlJobInformation.Controls.Add(Me.Label1)
        Me.pnlJobInformation.Controls.Add(Me.lblRecordCount)
        Me.pnlJobInformation.Controls.Add(Me.lblJobName)
        Me.pnlJobInformation.Controls.Add(Me.Label2)
        Me.pnlJobInformation.Controls.Add(Me.lblJobInformation)
        Me.pnlJobInformation.Location = New System.Drawing.Point(0, 0)
        Me.pnlJobInformation.Name = "pnlJobInformation"
        Me.pnlJobInformation.Size = New System.Drawing.Size(339, 147)
        Me.pnlJobInformation.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(13, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(105, 33)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "File:"
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.Color.White
        Me.lblFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileName.Location = New System.Drawing.Point(124, 103)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileName.Size = New System.Drawing.Size(209, 33)
        Me.lblFileName.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 33)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Record Count:"
        '
        'lblRecordCount
        '
        Me.lblRecordCount.BackColor = System.Drawing.Color.Transparent
        Me.lblRecordCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecordCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecordCount.Location = New System.Drawing.Point(124, 68)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecordCount.Size = New System.Drawing.Size(209, 17)
        Me.lblRecordCount.TabIndex = 25
        Me.lblRecordCount.Text = " 0"
        '
        'lblJobName
        '
        Me.lblJobName.BackColor = System.Drawing.Color.White
        Me.lblJobName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJobName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblJobName.Location = New System.Drawing.Point(124, 32)
        Me.lblJobName.Name = "lblJobName"
        Me.lblJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJobName.Size = New System.Drawing.Size(209, 33)
        Me.lblJobName.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(13, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(105, 33)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Job Name:"
        '
        'lblJobInformation
        '
        Me.lblJobInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJobInformation.AutoSize = True
        Me.lblJobInformation.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobInformation.Location = New System.Drawing.Point(100, 5)
        Me.lblJobInformation.Name = "lblJobInformation"
        Me.lblJobInformation.Size = New System.Drawing.Size(139, 19)
        Me.lblJobInformation.TabIndex = 0
        Me.lblJobInformation.Text = "Job Information"
        '
        'pnlView
        '
        Me.pnlView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlView.BackColor = System.Drawing.Color.White
        Me.pnlView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlView.Controls.Add(Me.optSearch)
        Me.pnlView.Controls.Add(Me.optSwear)
        Me.pnlView.Controls.Add(Me.lblView)
        Me.pnlView.Controls.Add(Me.optQuestionable)
        Me.pnlView.Controls.Add(Me.optAll)
        Me.pnlView.Controls.Add(Me.optValids)
        Me.pnlView.Controls.Add(Me.optCorrected)
        Me.pnlView.Controls.Add(Me.optFiltered)
        Me.pnlView.Controls.Add(Me.optUncorrectable)
        Me.pnlView.Controls.Add(Me.chkAllFields)
        Me.pnlView.Controls.Add(Me.optUncoded)
        Me.pnlView.Controls.Add(Me.optDuplicates)
        Me.pnlView.Controls.Add(Me.optCommon)
        Me.pnlView.Location = New System.Drawing.Point(340, 0)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(227, 147)
        Me.pnlView.TabIndex = 36
        '
        'optSearch
        '
        Me.optSearch.AutoSize = True
        Me.optSearch.Location = New System.Drawing.Point(117, 111)
        Me.optSearch.Name = "optSearch"
        Me.optSearch.Size = New System.Drawing.Size(59, 17)
        Me.optSearch.TabIndex = 36
        Me.optSearch.TabStop = True
        Me.optSearch.Text = "Search"
        Me.optSearch.UseVisualStyleBackColor = True
        '
        'lblView
        '
        Me.lblView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblView.AutoSize = True
        Me.lblView.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblView.Location = New System.Drawing.Point(89, 5)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(49, 19)
        Me.lblView.TabIndex = 35
        Me.lblView.Text = "View"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlActions
        '
        Me.pnlActions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlActions.BackColor = System.Drawing.Color.White
        Me.pnlActions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlActions.Controls.Add(Me.cmdAddField)
        Me.pnlActions.Controls.Add(Me.cmdDeflag)
        Me.pnlActions.Controls.Add(Me.cmdMerge)
        Me.pnlActions.Controls.Add(Me.cmdSetKeepRecord)
        Me.pnlActions.Controls.Add(Me.lblActions)
        Me.pnlActions.Controls.Add(Me.cmdRefresh)
        Me.pnlActions.Controls.Add(Me.cmdSearch)
        Me.pnlActions.Controls.Add(Me.cmdDelete)
        Me.pnlActions.Controls.Add(Me.cmdLookup)
        Me.pnlActions.Location = New System.Drawing.Point(568, 0)
        Me.pnlActions.Name = "pnlActions"
        Me.pnlActions.Size = New System.Drawing.Size(440, 147)
        Me.pnlActions.TabIndex = 37
        '
        'lblActions
        '
        Me.lblActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblActions.AutoSize = True
        Me.lblActions.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActions.Location = New System.Drawing.Point(186, 5)
        Me.lblActions.Name = "lblActions"
        Me.lblActions.Size = New System.Drawing.Size(69, 19)
        Me.lblActions.TabIndex = 1
        Me.lblActions.Text = "Actions"
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabase.Location = New System.Drawing.Point(-1, 150)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(86, 19)
        Me.lblDatabase.TabIndex = 38
        Me.lblDatabase.Text = "Database"
        '
        'frmWait
        '
        Me.frmWait.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.frmWait.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.frmWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frmWait.Controls.Add(Me.lblwait)
        Me.frmWait.Location = New System.Drawing.Point(302, 336)
        Me.frmWait.Name = "frmWait"
        Me.frmWait.Size = New System.Drawing.Size(405, 27)
        Me.frmWait.TabIndex = 40
        Me.frmWait.Visible = False
        '
        'FormViewDatabase2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(1011, 552)
        Me.Controls.Add(Me.frmWait)
        Me.Controls.Add(Me.lblDatabase)
        Me.Controls.Add(Me.pnlActions)
        Me.Controls.Add(Me.pnlView)
        Me.Controls.Add(Me.pnlJobInformation)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.grdDataGrid)
        Me.Controls.Add(Me.cmdLast)
        Me.Controls.Add(Me.cmdFirst)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.cmdNext)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(182, 133)
        Me.Name = "FormViewDatabase2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Database"
        CType(Me.grdDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJobInformation.ResumeLayout(False)
        Me.pnlJobInformation.PerformLayout()
        Me.pnlView.ResumeLayout(False)
        Me.pnlView.PerformLayout()
        Me.pnlActions.ResumeLayout(False)
        Me.pnlActions.PerformLayout()
        Me.frmWait.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    Friend WithEvents grdDataGrid As DataGridView
    Friend WithEvents pnlJobInformation As Panel
    Public WithEvents Label3 As Label
    Public WithEvents lblFileName As Label
    Public WithEvents Label1 As Label
    Public WithEvents lblRecordCount As Label
    Public WithEvents lblJobName As Label
    Public WithEvents Label2 As Label
    Friend WithEvents lblJobInformation As Label
    Friend WithEvents pnlView As Panel
    Friend WithEvents lblView As Label
    Friend WithEvents pnlActions As Panel
    Friend WithEvents lblActions As Label
    Friend WithEvents lblDatabase As Label
    Friend WithEvents frmWait As Panel
    Friend WithEvents optSearch As RadioButton
End Class
