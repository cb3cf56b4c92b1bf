<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormDemographicData2
#Region "Windows Form Designer generated code "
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
	Public WithEvents txtLoading As System.Windows.Forms.TextBox
	Public WithEvents lstCategories As System.Windows.Forms.ListView
	Public WithEvents pbarDemo As System.Windows.Forms.ProgressBar
	Public WithEvents trvItems As System.Windows.Forms.TreeView
	Public WithEvents lblNoPbarInfo As System.Windows.Forms.Label
	Public WithEvents lblInformation1 As System.Windows.Forms.Label
	Public WithEvents lblInformation2 As System.Windows.Forms.Label
	Public WithEvents frameSimpleAppend As System.Windows.Forms.GroupBox
	Public WithEvents cancelfocus As System.Windows.Forms.PictureBox
	Public WithEvents cmdProcess As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdSelectAll As System.Windows.Forms.Button
	Public WithEvents lstFilters As System.Windows.Forms.ListBox
	Public WithEvents cmdAgainstApply As System.Windows.Forms.Button
	Public WithEvents cmdAgainstRestore As System.Windows.Forms.Button
	Public WithEvents lstAgainst As System.Windows.Forms.ListBox
	Public WithEvents cmbMethod As System.Windows.Forms.ComboBox
	Public WithEvents cmdSumsRestore As System.Windows.Forms.Button
	Public WithEvents cmdListClear As System.Windows.Forms.Button
	Public WithEvents cmdSumsApply As System.Windows.Forms.Button
	Public WithEvents updPercent As System.Windows.Forms.Label
	Public WithEvents txtPercent As System.Windows.Forms.TextBox
	Public WithEvents cmdAddFilter As System.Windows.Forms.Button
	Public WithEvents lstSums As System.Windows.Forms.ListBox
	Public WithEvents treeCategories As System.Windows.Forms.TreeView
	Public WithEvents lblOfTheSumOf As System.Windows.Forms.Label
	Public WithEvents lblTheSumOf As System.Windows.Forms.Label
	Public WithEvents frameDemoFilter As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDemographicData2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtLoading = New System.Windows.Forms.TextBox()
        Me.frameSimpleAppend = New System.Windows.Forms.GroupBox()
        Me.lstCategories = New System.Windows.Forms.ListView()
        Me.pbarDemo = New System.Windows.Forms.ProgressBar()
        Me.trvItems = New System.Windows.Forms.TreeView()
        Me.lblNoPbarInfo = New System.Windows.Forms.Label()
        Me.lblInformation1 = New System.Windows.Forms.Label()
        Me.lblInformation2 = New System.Windows.Forms.Label()
        Me.cancelfocus = New System.Windows.Forms.PictureBox()
        Me.cmdProcess = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.frameDemoFilter = New System.Windows.Forms.GroupBox()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.lstFilters = New System.Windows.Forms.ListBox()
        Me.cmdAgainstApply = New System.Windows.Forms.Button()
        Me.cmdAgainstRestore = New System.Windows.Forms.Button()
        Me.lstAgainst = New System.Windows.Forms.ListBox()
        Me.cmbMethod = New System.Windows.Forms.ComboBox()
        Me.cmdSumsRestore = New System.Windows.Forms.Button()
        Me.cmdListClear = New System.Windows.Forms.Button()
        Me.cmdSumsApply = New System.Windows.Forms.Button()
        Me.updPercent = New System.Windows.Forms.Label()
        Me.txtPercent = New System.Windows.Forms.TextBox()
        Me.cmdAddFilter = New System.Windows.Forms.Button()
        Me.lstSums = New System.Windows.Forms.ListBox()
        Me.treeCategories = New System.Windows.Forms.TreeView()
        Me.lblOfTheSumOf = New System.Windows.Forms.Label()
        Me.lblTheSumOf = New System.Windows.Forms.Label()
        Me.frameSimpleAppend.SuspendLayout()
        CType(Me.cancelfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameDemoFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLoading
        '
        Me.txtLoading.AcceptsReturn = True
        Me.txtLoading.BackColor = System.Drawing.SystemColors.Window
        Me.txtLoading.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLoading.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLoading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLoading.Location = New System.Drawing.Point(233, 197)
        Me.txtLoading.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLoading.MaxLength = 0
        Me.txtLoading.Name = "txtLoading"
        Me.txtLoading.ReadOnly = True
        Me.txtLoading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLoading.Size = New System.Drawing.Size(328, 16)
        Me.txtLoading.TabIndex = 23
        Me.txtLoading.Text = "Loading categories from server..."
        '
        'frameSimpleAppend
        '
        Me.frameSimpleAppend.BackColor = System.Drawing.Color.White
        Me.frameSimpleAppend.Controls.Add(Me.lstCategories)
        Me.frameSimpleAppend.Controls.Add(Me.pbarDemo)
        Me.frameSimpleAppend.Controls.Add(Me.trvItems)
        Me.frameSimpleAppend.Controls.Add(Me.lblNoPbarInfo)
        Me.frameSimpleAppend.Controls.Add(Me.lblInformation1)
        Me.frameSimpleAppend.Controls.Add(Me.lblInformation2)
        Me.frameSimpleAppend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSimpleAppend.Location = New System.Drawing.Point(0, -7)
        Me.frameSimpleAppend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameSimpleAppend.Name = "frameSimpleAppend"
        Me.frameSimpleAppend.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSimpleAppend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSimpleAppend.Size = New System.Drawing.Size(794, 503)
        Me.frameSimpleAppend.TabIndex = 20
        Me.frameSimpleAppend.TabStop = False
        '
        'lstCategories
        '
        Me.lstCategories.BackColor = System.Drawing.SystemColors.Window
        Me.lstCategories.CheckBoxes = True
        Me.lstCategories.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstCategories.HideSelection = False
        Me.lstCategories.LabelEdit = True
        Me.lstCategories.Location = New System.Drawing.Point(9, 49)
        Me.lstCategories.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstCategories.Name = "lstCategories"
        Me.lstCategories.Size = New System.Drawing.Size(383, 448)
        Me.lstCategories.TabIndex = 27
        Me.lstCategories.UseCompatibleStateImageBehavior = False
        Me.lstCategories.View = System.Windows.Forms.View.List
        '
        'pbarDemo
        '
        Me.pbarDemo.Location = New System.Drawing.Point(9, 28)
        Me.pbarDemo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbarDemo.Name = "pbarDemo"
        Me.pbarDemo.Size = New System.Drawing.Size(776, 21)
        Me.pbarDemo.TabIndex = 25
        Me.pbarDemo.Visible = False
        '
        'trvItems
        '
        Me.trvItems.CheckBoxes = True
        Me.trvItems.Enabled = False
        Me.trvItems.Location = New System.Drawing.Point(401, 49)
        Me.trvItems.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.trvItems.Name = "trvItems"
        Me.trvItems.Size = New System.Drawing.Size(384, 449)
        Me.trvItems.TabIndex = 21
        '
        'lblNoPbarInfo
        '
        Me.lblNoPbarInfo.BackColor = System.Drawing.Color.White
        Me.lblNoPbarInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNoPbarInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblNoPbarInfo.Location = New System.Drawing.Point(9, 10)
        Me.lblNoPbarInfo.Name = "lblNoPbarInfo"
        Me.lblNoPbarInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNoPbarInfo.Size = New System.Drawing.Size(776, 26)
        Me.lblNoPbarInfo.TabIndex = 24
        Me.lblNoPbarInfo.Visible = False
        '
        'lblInformation1
        '
        Me.lblInformation1.BackColor = System.Drawing.Color.White
        Me.lblInformation1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInformation1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInformation1.Location = New System.Drawing.Point(9, 20)
        Me.lblInformation1.Name = "lblInformation1"
        Me.lblInformation1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInformation1.Size = New System.Drawing.Size(384, 21)
        Me.lblInformation1.TabIndex = 22
        Me.lblInformation1.Text = "Choose up to 3 demographic categories"
        '
        'lblInformation2
        '
        Me.lblInformation2.BackColor = System.Drawing.Color.White
        Me.lblInformation2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInformation2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInformation2.Location = New System.Drawing.Point(401, 20)
        Me.lblInformation2.Name = "lblInformation2"
        Me.lblInformation2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInformation2.Size = New System.Drawing.Size(384, 21)
        Me.lblInformation2.TabIndex = 26
        Me.lblInformation2.Text = "Select target sub-categories"
        '
        'cancelfocus
        '
        Me.cancelfocus.BackColor = System.Drawing.SystemColors.Control
        Me.cancelfocus.Cursor = System.Windows.Forms.Cursors.Default
        Me.cancelfocus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cancelfocus.Location = New System.Drawing.Point(9, 498)
        Me.cancelfocus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cancelfocus.Name = "cancelfocus"
        Me.cancelfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cancelfocus.Size = New System.Drawing.Size(38, 31)
        Me.cancelfocus.TabIndex = 11
        Me.cancelfocus.TabStop = False
        '
        'cmdProcess
        '
        Me.cmdProcess.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdProcess.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProcess.ForeColor = System.Drawing.Color.White
        Me.cmdProcess.Location = New System.Drawing.Point(551, 502)
        Me.cmdProcess.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProcess.Size = New System.Drawing.Size(132, 31)
        Me.cmdProcess.TabIndex = 3
        Me.cmdProcess.Text = "Append"
        Me.cmdProcess.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(691, 502)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 31)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frameDemoFilter
        '
        Me.frameDemoFilter.BackColor = System.Drawing.SystemColors.Control
        Me.frameDemoFilter.Controls.Add(Me.cmdSelectAll)
        Me.frameDemoFilter.Controls.Add(Me.lstFilters)
        Me.frameDemoFilter.Controls.Add(Me.cmdAgainstApply)
        Me.frameDemoFilter.Controls.Add(Me.cmdAgainstRestore)
        Me.frameDemoFilter.Controls.Add(Me.lstAgainst)
        Me.frameDemoFilter.Controls.Add(Me.cmbMethod)
        Me.frameDemoFilter.Controls.Add(Me.cmdSumsRestore)
        Me.frameDemoFilter.Controls.Add(Me.cmdListClear)
        Me.frameDemoFilter.Controls.Add(Me.cmdSumsApply)
        Me.frameDemoFilter.Controls.Add(Me.updPercent)
        Me.frameDemoFilter.Controls.Add(Me.txtPercent)
        Me.frameDemoFilter.Controls.Add(Me.cmdAddFilter)
        Me.frameDemoFilter.Controls.Add(Me.lstSums)
        Me.frameDemoFilter.Controls.Add(Me.treeCategories)
        Me.frameDemoFilter.Controls.Add(Me.lblOfTheSumOf)
        Me.frameDemoFilter.Controls.Add(Me.lblTheSumOf)
        Me.frameDemoFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDemoFilter.Location = New System.Drawing.Point(0, 49)
        Me.frameDemoFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameDemoFilter.Name = "frameDemoFilter"
        Me.frameDemoFilter.Padding = New System.Windows.Forms.Padding(0)
        Me.frameDemoFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDemoFilter.Size = New System.Drawing.Size(318, 149)
        Me.frameDemoFilter.TabIndex = 0
        Me.frameDemoFilter.TabStop = False
        Me.frameDemoFilter.Visible = False
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectAll.Location = New System.Drawing.Point(112, 20)
        Me.cmdSelectAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAll.Size = New System.Drawing.Size(94, 21)
        Me.cmdSelectAll.TabIndex = 19
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = False
        '
        'lstFilters
        '
        Me.lstFilters.BackColor = System.Drawing.SystemColors.Window
        Me.lstFilters.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFilters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFilters.ItemHeight = 16
        Me.lstFilters.Location = New System.Drawing.Point(691, 364)
        Me.lstFilters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFilters.Name = "lstFilters"
        Me.lstFilters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFilters.Size = New System.Drawing.Size(271, 260)
        Me.lstFilters.TabIndex = 18
        '
        'cmdAgainstApply
        '
        Me.cmdAgainstApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAgainstApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAgainstApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAgainstApply.Location = New System.Drawing.Point(607, 266)
        Me.cmdAgainstApply.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAgainstApply.Name = "cmdAgainstApply"
        Me.cmdAgainstApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAgainstApply.Size = New System.Drawing.Size(76, 31)
        Me.cmdAgainstApply.TabIndex = 17
        Me.cmdAgainstApply.Text = "Apply >>"
        Me.cmdAgainstApply.UseVisualStyleBackColor = False
        '
        'cmdAgainstRestore
        '
        Me.cmdAgainstRestore.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAgainstRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAgainstRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAgainstRestore.Location = New System.Drawing.Point(607, 226)
        Me.cmdAgainstRestore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAgainstRestore.Name = "cmdAgainstRestore"
        Me.cmdAgainstRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAgainstRestore.Size = New System.Drawing.Size(76, 31)
        Me.cmdAgainstRestore.TabIndex = 16
        Me.cmdAgainstRestore.Text = "<< Restore"
        Me.cmdAgainstRestore.UseVisualStyleBackColor = False
        '
        'lstAgainst
        '
        Me.lstAgainst.BackColor = System.Drawing.SystemColors.Window
        Me.lstAgainst.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstAgainst.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAgainst.ItemHeight = 16
        Me.lstAgainst.Location = New System.Drawing.Point(691, 217)
        Me.lstAgainst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstAgainst.Name = "lstAgainst"
        Me.lstAgainst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstAgainst.Size = New System.Drawing.Size(280, 100)
        Me.lstAgainst.TabIndex = 15
        '
        'cmbMethod
        '
        Me.cmbMethod.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMethod.Items.AddRange(New Object() {"Equals", "Is Over", "Is Under"})
        Me.cmbMethod.Location = New System.Drawing.Point(691, 158)
        Me.cmbMethod.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbMethod.Name = "cmbMethod"
        Me.cmbMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMethod.Size = New System.Drawing.Size(150, 24)
        Me.cmbMethod.TabIndex = 12
        '
        'cmdSumsRestore
        '
        Me.cmdSumsRestore.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumsRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumsRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumsRestore.Location = New System.Drawing.Point(607, 59)
        Me.cmdSumsRestore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSumsRestore.Name = "cmdSumsRestore"
        Me.cmdSumsRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumsRestore.Size = New System.Drawing.Size(76, 31)
        Me.cmdSumsRestore.TabIndex = 10
        Me.cmdSumsRestore.Text = "<< Restore"
        Me.cmdSumsRestore.UseVisualStyleBackColor = False
        '
        'cmdListClear
        '
        Me.cmdListClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdListClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListClear.Location = New System.Drawing.Point(9, 20)
        Me.cmdListClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdListClear.Name = "cmdListClear"
        Me.cmdListClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListClear.Size = New System.Drawing.Size(94, 21)
        Me.cmdListClear.TabIndex = 9
        Me.cmdListClear.Text = "Clear"
        Me.cmdListClear.UseVisualStyleBackColor = False
        '
        'cmdSumsApply
        '
        Me.cmdSumsApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumsApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumsApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumsApply.Location = New System.Drawing.Point(607, 98)
        Me.cmdSumsApply.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSumsApply.Name = "cmdSumsApply"
        Me.cmdSumsApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumsApply.Size = New System.Drawing.Size(76, 31)
        Me.cmdSumsApply.TabIndex = 8
        Me.cmdSumsApply.Text = "Apply >>"
        Me.cmdSumsApply.UseVisualStyleBackColor = False
        '
        'updPercent
        '
        Me.updPercent.BackColor = System.Drawing.Color.Red
        Me.updPercent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.updPercent.Location = New System.Drawing.Point(952, 158)
        Me.updPercent.Name = "updPercent"
        Me.updPercent.Size = New System.Drawing.Size(19, 30)
        Me.updPercent.TabIndex = 7
        Me.updPercent.Text = "updPercent"
        '
        'txtPercent
        '
        Me.txtPercent.AcceptsReturn = True
        Me.txtPercent.BackColor = System.Drawing.SystemColors.Window
        Me.txtPercent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPercent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPercent.Location = New System.Drawing.Point(849, 158)
        Me.txtPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPercent.MaxLength = 0
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPercent.Size = New System.Drawing.Size(103, 23)
        Me.txtPercent.TabIndex = 6
        Me.txtPercent.Text = "100.00%"
        '
        'cmdAddFilter
        '
        Me.cmdAddFilter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddFilter.Location = New System.Drawing.Point(691, 325)
        Me.cmdAddFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddFilter.Name = "cmdAddFilter"
        Me.cmdAddFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddFilter.Size = New System.Drawing.Size(113, 31)
        Me.cmdAddFilter.TabIndex = 5
        Me.cmdAddFilter.Text = "Add This Filter"
        Me.cmdAddFilter.UseVisualStyleBackColor = False
        '
        'lstSums
        '
        Me.lstSums.BackColor = System.Drawing.SystemColors.Window
        Me.lstSums.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSums.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSums.ItemHeight = 16
        Me.lstSums.Location = New System.Drawing.Point(691, 49)
        Me.lstSums.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSums.Name = "lstSums"
        Me.lstSums.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSums.Size = New System.Drawing.Size(280, 100)
        Me.lstSums.TabIndex = 1
        '
        'treeCategories
        '
        Me.treeCategories.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.treeCategories.CheckBoxes = True
        Me.treeCategories.Location = New System.Drawing.Point(9, 49)
        Me.treeCategories.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.treeCategories.Name = "treeCategories"
        Me.treeCategories.Size = New System.Drawing.Size(589, 582)
        Me.treeCategories.TabIndex = 4
        '
        'lblOfTheSumOf
        '
        Me.lblOfTheSumOf.BackColor = System.Drawing.SystemColors.Control
        Me.lblOfTheSumOf.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOfTheSumOf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOfTheSumOf.Location = New System.Drawing.Point(691, 197)
        Me.lblOfTheSumOf.Name = "lblOfTheSumOf"
        Me.lblOfTheSumOf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOfTheSumOf.Size = New System.Drawing.Size(160, 21)
        Me.lblOfTheSumOf.TabIndex = 14
        Me.lblOfTheSumOf.Text = "of the sum of"
        '
        'lblTheSumOf
        '
        Me.lblTheSumOf.BackColor = System.Drawing.SystemColors.Control
        Me.lblTheSumOf.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTheSumOf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTheSumOf.Location = New System.Drawing.Point(691, 30)
        Me.lblTheSumOf.Name = "lblTheSumOf"
        Me.lblTheSumOf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTheSumOf.Size = New System.Drawing.Size(150, 21)
        Me.lblTheSumOf.TabIndex = 13
        Me.lblTheSumOf.Text = "The sum of"
        '
        'FormDemographicData2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(798, 538)
        Me.Controls.Add(Me.txtLoading)
        Me.Controls.Add(Me.frameSimpleAppend)
        Me.Controls.Add(Me.cancelfocus)
        Me.Controls.Add(Me.cmdProcess)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.frameDemoFilter)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDemographicData2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Demographic Data Append"
        Me.frameSimpleAppend.ResumeLayout(False)
        CType(Me.cancelfocus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameDemoFilter.ResumeLayout(False)
        Me.frameDemoFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
