<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNCOAUS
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
	Public WithEvents cmdGetFilename As System.Windows.Forms.Button
	Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
	Public WithEvents optNixies As System.Windows.Forms.RadioButton
	Public WithEvents optMatches As System.Windows.Forms.RadioButton
	Public WithEvents optAll As System.Windows.Forms.RadioButton
	Public WithEvents frmTypes As System.Windows.Forms.GroupBox
	Public WithEvents chkNCOA As System.Windows.Forms.CheckBox
	Public WithEvents chkCorrect As System.Windows.Forms.CheckBox
	Public WithEvents chkOriginal As System.Windows.Forms.CheckBox
	Public WithEvents frmColumns As System.Windows.Forms.GroupBox
	Public WithEvents chkQuotes As System.Windows.Forms.CheckBox
	Public WithEvents chkHeaderRow As System.Windows.Forms.CheckBox
	Public WithEvents DBType As System.Windows.Forms.ComboBox
	Public WithEvents txtFilename As System.Windows.Forms.TextBox
	Public WithEvents chkExportNCOA As System.Windows.Forms.CheckBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents lblDelimiter As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents frmExport As System.Windows.Forms.GroupBox
	Public WithEvents cmbPafID As System.Windows.Forms.ComboBox
	Public WithEvents cmbCustomerName As System.Windows.Forms.ComboBox
	Public WithEvents cmdTransactionBrowse As System.Windows.Forms.Button
	Public WithEvents txtTransactionReportFilename As System.Windows.Forms.TextBox
	Public WithEvents chkSaveTransactionReport As System.Windows.Forms.CheckBox
	Public WithEvents txtODState As System.Windows.Forms.TextBox
	Public WithEvents txtODCity As System.Windows.Forms.TextBox
	Public WithEvents txtODzip As System.Windows.Forms.TextBox
	Public WithEvents chkBusiness As System.Windows.Forms.CheckBox
	Public WithEvents chkFamily As System.Windows.Forms.CheckBox
	Public WithEvents chkIndividual As System.Windows.Forms.CheckBox
	Public WithEvents frameMatching As System.Windows.Forms.GroupBox
	Public WithEvents chkSecure As System.Windows.Forms.CheckBox
	Public WithEvents chkPurge As System.Windows.Forms.CheckBox
	Public WithEvents chkApplyMatches As System.Windows.Forms.CheckBox
	Public WithEvents txtJobName As System.Windows.Forms.TextBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents frameOptions As System.Windows.Forms.GroupBox
	Public WithEvents lstCombinedField As System.Windows.Forms.ListBox
	Public WithEvents txtCombinedField As System.Windows.Forms.TextBox
	Public WithEvents optCombinedFields As System.Windows.Forms.RadioButton
	Public WithEvents optSeperateFields As System.Windows.Forms.RadioButton
	Public WithEvents cmbCompanyName As System.Windows.Forms.ComboBox
	Public WithEvents cmbNameSuffix As System.Windows.Forms.ComboBox
	Public WithEvents cmbLastName As System.Windows.Forms.ComboBox
	Public WithEvents cmbMiddleName As System.Windows.Forms.ComboBox
	Public WithEvents cmbFirstName As System.Windows.Forms.ComboBox
	Public WithEvents dbgPreview As System.Windows.Forms.DataGridView
	Public WithEvents lblCompanyName As System.Windows.Forms.Label
	Public WithEvents lblNameSuffix As System.Windows.Forms.Label
	Public WithEvents lblLastName As System.Windows.Forms.Label
	Public WithEvents lblMiddleName As System.Windows.Forms.Label
	Public WithEvents lblFirstName As System.Windows.Forms.Label
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents frameFieldSelect As System.Windows.Forms.GroupBox
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.frmExport = New System.Windows.Forms.GroupBox()
		Me.cmdGetFilename = New System.Windows.Forms.Button()
		Me.txtDelimiter = New System.Windows.Forms.TextBox()
		Me.frmTypes = New System.Windows.Forms.GroupBox()
		Me.optNixies = New System.Windows.Forms.RadioButton()
		Me.optMatches = New System.Windows.Forms.RadioButton()
		Me.optAll = New System.Windows.Forms.RadioButton()
		Me.frmColumns = New System.Windows.Forms.GroupBox()
		Me.chkNCOA = New System.Windows.Forms.CheckBox()
		Me.chkCorrect = New System.Windows.Forms.CheckBox()
		Me.chkOriginal = New System.Windows.Forms.CheckBox()
		Me.chkQuotes = New System.Windows.Forms.CheckBox()
		Me.chkHeaderRow = New System.Windows.Forms.CheckBox()
		Me.DBType = New System.Windows.Forms.ComboBox()
		Me.txtFilename = New System.Windows.Forms.TextBox()
		Me.chkExportNCOA = New System.Windows.Forms.CheckBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.lblDelimiter = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.frameOptions = New System.Windows.Forms.GroupBox()
		Me.cmbPafID = New System.Windows.Forms.ComboBox()
		Me.cmbCustomerName = New System.Windows.Forms.ComboBox()
		Me.cmdTransactionBrowse = New System.Windows.Forms.Button()
		Me.txtTransactionReportFilename = New System.Windows.Forms.TextBox()
		Me.chkSaveTransactionReport = New System.Windows.Forms.CheckBox()
		Me.txtODState = New System.Windows.Forms.TextBox()
		Me.txtODCity = New System.Windows.Forms.TextBox()
		Me.txtODzip = New System.Windows.Forms.TextBox()
		Me.frameMatching = New System.Windows.Forms.GroupBox()
		Me.chkBusiness = New System.Windows.Forms.CheckBox()
		Me.chkFamily = New System.Windows.Forms.CheckBox()
		Me.chkIndividual = New System.Windows.Forms.CheckBox()
		Me.chkSecure = New System.Windows.Forms.CheckBox()
		Me.chkPurge = New System.Windows.Forms.CheckBox()
		Me.chkApplyMatches = New System.Windows.Forms.CheckBox()
		Me.txtJobName = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lstCombinedField = New System.Windows.Forms.ListBox()
		Me.frameFieldSelect = New System.Windows.Forms.GroupBox()
		Me.txtCombinedField = New System.Windows.Forms.TextBox()
		Me.optCombinedFields = New System.Windows.Forms.RadioButton()
		Me.optSeperateFields = New System.Windows.Forms.RadioButton()
		Me.cmbCompanyName = New System.Windows.Forms.ComboBox()
		Me.cmbNameSuffix = New System.Windows.Forms.ComboBox()
		Me.cmbLastName = New System.Windows.Forms.ComboBox()
		Me.cmbMiddleName = New System.Windows.Forms.ComboBox()
		Me.cmbFirstName = New System.Windows.Forms.ComboBox()
		Me.dbgPreview = New System.Windows.Forms.DataGridView()
		Me.lblCompanyName = New System.Windows.Forms.Label()
		Me.lblNameSuffix = New System.Windows.Forms.Label()
		Me.lblLastName = New System.Windows.Forms.Label()
		Me.lblMiddleName = New System.Windows.Forms.Label()
		Me.lblFirstName = New System.Windows.Forms.Label()
		Me.lblInstructions = New System.Windows.Forms.Label()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.frmExport.SuspendLayout()
		Me.frmTypes.SuspendLayout()
		Me.frmColumns.SuspendLayout()
		Me.frameOptions.SuspendLayout()
		Me.frameMatching.SuspendLayout()
		Me.frameFieldSelect.SuspendLayout()
		CType(Me.dbgPreview, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'frmExport
		'
		Me.frmExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmExport.Controls.Add(Me.cmdGetFilename)
		Me.frmExport.Controls.Add(Me.txtDelimiter)
		Me.frmExport.Controls.Add(Me.frmTypes)
		Me.frmExport.Controls.Add(Me.frmColumns)
		Me.frmExport.Controls.Add(Me.chkQuotes)
		Me.frmExport.Controls.Add(Me.chkHeaderRow)
		Me.frmExport.Controls.Add(Me.DBType)
		Me.frmExport.Controls.Add(Me.txtFilename)
		Me.frmExport.Controls.Add(Me.chkExportNCOA)
		Me.frmExport.Controls.Add(Me.Label9)
		Me.frmExport.Controls.Add(Me.Label8)
		Me.frmExport.Controls.Add(Me.lblDelimiter)
		Me.frmExport.Controls.Add(Me.Label7)
		Me.frmExport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmExport.Location = New System.Drawing.Point(506, 437)
		Me.frmExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmExport.Name = "frmExport"
		Me.frmExport.Padding = New System.Windows.Forms.Padding(0)
		Me.frmExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmExport.Size = New System.Drawing.Size(475, 371)
		Me.frmExport.TabIndex = 41
		Me.frmExport.TabStop = False
		'
		'cmdGetFilename
		'
		Me.cmdGetFilename.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdGetFilename.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGetFilename.ForeColor = System.Drawing.Color.White
		Me.cmdGetFilename.Location = New System.Drawing.Point(438, 332)
		Me.cmdGetFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdGetFilename.Name = "cmdGetFilename"
		Me.cmdGetFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGetFilename.Size = New System.Drawing.Size(29, 26)
		Me.cmdGetFilename.TabIndex = 59
		Me.cmdGetFilename.Text = "..."
		Me.cmdGetFilename.UseVisualStyleBackColor = False
		'
		'txtDelimiter
		'
		Me.txtDelimiter.AcceptsReturn = True
		Me.txtDelimiter.BackColor = System.Drawing.SystemColors.Window
		Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDelimiter.Enabled = False
		Me.txtDelimiter.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDelimiter.Location = New System.Drawing.Point(9, 292)
		Me.txtDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtDelimiter.MaxLength = 0
		Me.txtDelimiter.Name = "txtDelimiter"
		Me.txtDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDelimiter.Size = New System.Drawing.Size(19, 22)
		Me.txtDelimiter.TabIndex = 57
		Me.txtDelimiter.Text = ";"
		'
		'frmTypes
		'
		Me.frmTypes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmTypes.Controls.Add(Me.optNixies)
		Me.frmTypes.Controls.Add(Me.optMatches)
		Me.frmTypes.Controls.Add(Me.optAll)
		Me.frmTypes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmTypes.Location = New System.Drawing.Point(249, 124)
		Me.frmTypes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmTypes.Name = "frmTypes"
		Me.frmTypes.Padding = New System.Windows.Forms.Padding(0)
		Me.frmTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmTypes.Size = New System.Drawing.Size(218, 90)
		Me.frmTypes.TabIndex = 52
		Me.frmTypes.TabStop = False
		Me.frmTypes.Text = "Types to Export"
		'
		'optNixies
		'
		Me.optNixies.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optNixies.Cursor = System.Windows.Forms.Cursors.Default
		Me.optNixies.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optNixies.Location = New System.Drawing.Point(9, 39)
		Me.optNixies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optNixies.Name = "optNixies"
		Me.optNixies.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optNixies.Size = New System.Drawing.Size(132, 21)
		Me.optNixies.TabIndex = 55
		Me.optNixies.TabStop = True
		Me.optNixies.Text = "Just Nixies"
		Me.optNixies.UseVisualStyleBackColor = False
		'
		'optMatches
		'
		Me.optMatches.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMatches.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMatches.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMatches.Location = New System.Drawing.Point(9, 59)
		Me.optMatches.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMatches.Name = "optMatches"
		Me.optMatches.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMatches.Size = New System.Drawing.Size(132, 21)
		Me.optMatches.TabIndex = 54
		Me.optMatches.TabStop = True
		Me.optMatches.Text = "Just Matches"
		Me.optMatches.UseVisualStyleBackColor = False
		'
		'optAll
		'
		Me.optAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optAll.Checked = True
		Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optAll.Location = New System.Drawing.Point(9, 20)
		Me.optAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optAll.Name = "optAll"
		Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optAll.Size = New System.Drawing.Size(132, 21)
		Me.optAll.TabIndex = 53
		Me.optAll.TabStop = True
		Me.optAll.Text = "All Types"
		Me.optAll.UseVisualStyleBackColor = False
		'
		'frmColumns
		'
		Me.frmColumns.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmColumns.Controls.Add(Me.chkNCOA)
		Me.frmColumns.Controls.Add(Me.chkCorrect)
		Me.frmColumns.Controls.Add(Me.chkOriginal)
		Me.frmColumns.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmColumns.Location = New System.Drawing.Point(9, 124)
		Me.frmColumns.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmColumns.Name = "frmColumns"
		Me.frmColumns.Padding = New System.Windows.Forms.Padding(0)
		Me.frmColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmColumns.Size = New System.Drawing.Size(218, 90)
		Me.frmColumns.TabIndex = 48
		Me.frmColumns.TabStop = False
		Me.frmColumns.Text = "Fields To Export"
		'
		'chkNCOA
		'
		Me.chkNCOA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkNCOA.Checked = True
		Me.chkNCOA.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkNCOA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNCOA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNCOA.Location = New System.Drawing.Point(9, 20)
		Me.chkNCOA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkNCOA.Name = "chkNCOA"
		Me.chkNCOA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNCOA.Size = New System.Drawing.Size(122, 21)
		Me.chkNCOA.TabIndex = 51
		Me.chkNCOA.Text = "NCOA Values"
		Me.chkNCOA.UseVisualStyleBackColor = False
		'
		'chkCorrect
		'
		Me.chkCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkCorrect.Checked = True
		Me.chkCorrect.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCorrect.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCorrect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCorrect.Location = New System.Drawing.Point(9, 59)
		Me.chkCorrect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkCorrect.Name = "chkCorrect"
		Me.chkCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCorrect.Size = New System.Drawing.Size(150, 21)
		Me.chkCorrect.TabIndex = 50
		Me.chkCorrect.Text = "Corrected Values"
		Me.chkCorrect.UseVisualStyleBackColor = False
		'
		'chkOriginal
		'
		Me.chkOriginal.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkOriginal.Checked = True
		Me.chkOriginal.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkOriginal.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkOriginal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOriginal.Location = New System.Drawing.Point(9, 39)
		Me.chkOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkOriginal.Name = "chkOriginal"
		Me.chkOriginal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkOriginal.Size = New System.Drawing.Size(150, 21)
		Me.chkOriginal.TabIndex = 49
		Me.chkOriginal.Text = "Original Values"
		Me.chkOriginal.UseVisualStyleBackColor = False
		'
		'chkQuotes
		'
		Me.chkQuotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkQuotes.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkQuotes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkQuotes.Location = New System.Drawing.Point(9, 240)
		Me.chkQuotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkQuotes.Name = "chkQuotes"
		Me.chkQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkQuotes.Size = New System.Drawing.Size(318, 21)
		Me.chkQuotes.TabIndex = 47
		Me.chkQuotes.Text = "Surround Fields With Quotes"
		Me.chkQuotes.UseVisualStyleBackColor = False
		'
		'chkHeaderRow
		'
		Me.chkHeaderRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkHeaderRow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkHeaderRow.Location = New System.Drawing.Point(9, 221)
		Me.chkHeaderRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkHeaderRow.Name = "chkHeaderRow"
		Me.chkHeaderRow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkHeaderRow.Size = New System.Drawing.Size(300, 21)
		Me.chkHeaderRow.TabIndex = 46
		Me.chkHeaderRow.Text = "Export Header Row"
		Me.chkHeaderRow.UseVisualStyleBackColor = False
		'
		'DBType
		'
		Me.DBType.BackColor = System.Drawing.SystemColors.Window
		Me.DBType.Cursor = System.Windows.Forms.Cursors.Default
		Me.DBType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.DBType.Location = New System.Drawing.Point(100, 265)
		Me.DBType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.DBType.Name = "DBType"
		Me.DBType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DBType.Size = New System.Drawing.Size(178, 24)
		Me.DBType.TabIndex = 45
		'
		'txtFilename
		'
		Me.txtFilename.AcceptsReturn = True
		Me.txtFilename.BackColor = System.Drawing.SystemColors.Window
		Me.txtFilename.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFilename.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFilename.Location = New System.Drawing.Point(100, 334)
		Me.txtFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtFilename.MaxLength = 0
		Me.txtFilename.Name = "txtFilename"
		Me.txtFilename.ReadOnly = True
		Me.txtFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFilename.Size = New System.Drawing.Size(332, 23)
		Me.txtFilename.TabIndex = 44
		'
		'chkExportNCOA
		'
		Me.chkExportNCOA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkExportNCOA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkExportNCOA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkExportNCOA.Location = New System.Drawing.Point(9, 104)
		Me.chkExportNCOA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkExportNCOA.Name = "chkExportNCOA"
		Me.chkExportNCOA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkExportNCOA.Size = New System.Drawing.Size(188, 21)
		Me.chkExportNCOA.TabIndex = 43
		Me.chkExportNCOA.Text = "Export NCOA Audit Table"
		Me.chkExportNCOA.UseVisualStyleBackColor = False
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(9, 332)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(85, 26)
		Me.Label9.TabIndex = 60
		Me.Label9.Text = "Filename"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(9, 264)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(88, 26)
		Me.Label8.TabIndex = 58
		Me.Label8.Text = "Export Type:"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblDelimiter
		'
		Me.lblDelimiter.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblDelimiter.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDelimiter.Location = New System.Drawing.Point(40, 292)
		Me.lblDelimiter.Name = "lblDelimiter"
		Me.lblDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDelimiter.Size = New System.Drawing.Size(206, 21)
		Me.lblDelimiter.TabIndex = 56
		Me.lblDelimiter.Text = "Specify Delimiter"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Window
		Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label7.Location = New System.Drawing.Point(9, 20)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(458, 80)
		Me.Label7.TabIndex = 42
		Me.Label7.Text = "Select the export options for the NCOA audit table.  This table contains address " &
    "tracking information following your address from entry to correction to the new " &
    "address after NCOA. "
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'frameOptions
		'
		Me.frameOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frameOptions.Controls.Add(Me.cmbPafID)
		Me.frameOptions.Controls.Add(Me.cmbCustomerName)
		Me.frameOptions.Controls.Add(Me.cmdTransactionBrowse)
		Me.frameOptions.Controls.Add(Me.txtTransactionReportFilename)
		Me.frameOptions.Controls.Add(Me.chkSaveTransactionReport)
		Me.frameOptions.Controls.Add(Me.txtODState)
		Me.frameOptions.Controls.Add(Me.txtODCity)
		Me.frameOptions.Controls.Add(Me.txtODzip)
		Me.frameOptions.Controls.Add(Me.frameMatching)
		Me.frameOptions.Controls.Add(Me.chkSecure)
		Me.frameOptions.Controls.Add(Me.chkPurge)
		Me.frameOptions.Controls.Add(Me.chkApplyMatches)
		Me.frameOptions.Controls.Add(Me.txtJobName)
		Me.frameOptions.Controls.Add(Me.Label11)
		Me.frameOptions.Controls.Add(Me.Label10)
		Me.frameOptions.Controls.Add(Me.Label6)
		Me.frameOptions.Controls.Add(Me.Label5)
		Me.frameOptions.Controls.Add(Me.Label4)
		Me.frameOptions.Controls.Add(Me.Label3)
		Me.frameOptions.Controls.Add(Me.Label2)
		Me.frameOptions.Controls.Add(Me.Label1)
		Me.frameOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameOptions.Location = New System.Drawing.Point(0, 0)
		Me.frameOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameOptions.Name = "frameOptions"
		Me.frameOptions.Padding = New System.Windows.Forms.Padding(0)
		Me.frameOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameOptions.Size = New System.Drawing.Size(475, 371)
		Me.frameOptions.TabIndex = 20
		Me.frameOptions.TabStop = False
		'
		'cmbPafID
		'
		Me.cmbPafID.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPafID.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPafID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPafID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPafID.Location = New System.Drawing.Point(83, 256)
		Me.cmbPafID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbPafID.Name = "cmbPafID"
		Me.cmbPafID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPafID.Size = New System.Drawing.Size(197, 24)
		Me.cmbPafID.TabIndex = 64
		'
		'cmbCustomerName
		'
		Me.cmbCustomerName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbCustomerName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbCustomerName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbCustomerName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbCustomerName.Location = New System.Drawing.Point(83, 227)
		Me.cmbCustomerName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbCustomerName.Name = "cmbCustomerName"
		Me.cmbCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbCustomerName.Size = New System.Drawing.Size(197, 24)
		Me.cmbCustomerName.TabIndex = 61
		'
		'cmdTransactionBrowse
		'
		Me.cmdTransactionBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdTransactionBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTransactionBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdTransactionBrowse.Location = New System.Drawing.Point(438, 307)
		Me.cmdTransactionBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdTransactionBrowse.Name = "cmdTransactionBrowse"
		Me.cmdTransactionBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTransactionBrowse.Size = New System.Drawing.Size(29, 23)
		Me.cmdTransactionBrowse.TabIndex = 40
		Me.cmdTransactionBrowse.Text = "..."
		Me.cmdTransactionBrowse.UseVisualStyleBackColor = False
		'
		'txtTransactionReportFilename
		'
		Me.txtTransactionReportFilename.AcceptsReturn = True
		Me.txtTransactionReportFilename.BackColor = System.Drawing.SystemColors.Window
		Me.txtTransactionReportFilename.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTransactionReportFilename.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTransactionReportFilename.Location = New System.Drawing.Point(27, 307)
		Me.txtTransactionReportFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTransactionReportFilename.MaxLength = 0
		Me.txtTransactionReportFilename.Name = "txtTransactionReportFilename"
		Me.txtTransactionReportFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTransactionReportFilename.Size = New System.Drawing.Size(405, 23)
		Me.txtTransactionReportFilename.TabIndex = 39
		'
		'chkSaveTransactionReport
		'
		Me.chkSaveTransactionReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSaveTransactionReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaveTransactionReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSaveTransactionReport.Location = New System.Drawing.Point(9, 288)
		Me.chkSaveTransactionReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSaveTransactionReport.Name = "chkSaveTransactionReport"
		Me.chkSaveTransactionReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaveTransactionReport.Size = New System.Drawing.Size(234, 21)
		Me.chkSaveTransactionReport.TabIndex = 38
		Me.chkSaveTransactionReport.Text = "Save Transaction Report"
		Me.chkSaveTransactionReport.UseVisualStyleBackColor = False
		'
		'txtODState
		'
		Me.txtODState.AcceptsReturn = True
		Me.txtODState.BackColor = System.Drawing.SystemColors.Window
		Me.txtODState.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtODState.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtODState.Location = New System.Drawing.Point(56, 197)
		Me.txtODState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtODState.MaxLength = 0
		Me.txtODState.Name = "txtODState"
		Me.txtODState.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtODState.Size = New System.Drawing.Size(112, 23)
		Me.txtODState.TabIndex = 35
		'
		'txtODCity
		'
		Me.txtODCity.AcceptsReturn = True
		Me.txtODCity.BackColor = System.Drawing.SystemColors.Window
		Me.txtODCity.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtODCity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtODCity.Location = New System.Drawing.Point(56, 167)
		Me.txtODCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtODCity.MaxLength = 0
		Me.txtODCity.Name = "txtODCity"
		Me.txtODCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtODCity.Size = New System.Drawing.Size(112, 23)
		Me.txtODCity.TabIndex = 34
		'
		'txtODzip
		'
		Me.txtODzip.AcceptsReturn = True
		Me.txtODzip.BackColor = System.Drawing.SystemColors.Window
		Me.txtODzip.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtODzip.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtODzip.Location = New System.Drawing.Point(56, 138)
		Me.txtODzip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtODzip.MaxLength = 0
		Me.txtODzip.Name = "txtODzip"
		Me.txtODzip.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtODzip.Size = New System.Drawing.Size(75, 23)
		Me.txtODzip.TabIndex = 32
		'
		'frameMatching
		'
		Me.frameMatching.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frameMatching.Controls.Add(Me.chkBusiness)
		Me.frameMatching.Controls.Add(Me.chkFamily)
		Me.frameMatching.Controls.Add(Me.chkIndividual)
		Me.frameMatching.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameMatching.Location = New System.Drawing.Point(298, 128)
		Me.frameMatching.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameMatching.Name = "frameMatching"
		Me.frameMatching.Padding = New System.Windows.Forms.Padding(0)
		Me.frameMatching.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameMatching.Size = New System.Drawing.Size(169, 90)
		Me.frameMatching.TabIndex = 27
		Me.frameMatching.TabStop = False
		Me.frameMatching.Text = "Matching Criteria"
		'
		'chkBusiness
		'
		Me.chkBusiness.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkBusiness.Checked = True
		Me.chkBusiness.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBusiness.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBusiness.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBusiness.Location = New System.Drawing.Point(9, 59)
		Me.chkBusiness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkBusiness.Name = "chkBusiness"
		Me.chkBusiness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBusiness.Size = New System.Drawing.Size(150, 21)
		Me.chkBusiness.TabIndex = 30
		Me.chkBusiness.Text = "Business Matches"
		Me.chkBusiness.UseVisualStyleBackColor = False
		'
		'chkFamily
		'
		Me.chkFamily.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkFamily.Checked = True
		Me.chkFamily.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkFamily.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFamily.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFamily.Location = New System.Drawing.Point(9, 39)
		Me.chkFamily.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkFamily.Name = "chkFamily"
		Me.chkFamily.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFamily.Size = New System.Drawing.Size(150, 21)
		Me.chkFamily.TabIndex = 29
		Me.chkFamily.Text = "Family Matches"
		Me.chkFamily.UseVisualStyleBackColor = False
		'
		'chkIndividual
		'
		Me.chkIndividual.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkIndividual.Checked = True
		Me.chkIndividual.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIndividual.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIndividual.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIndividual.Location = New System.Drawing.Point(9, 20)
		Me.chkIndividual.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkIndividual.Name = "chkIndividual"
		Me.chkIndividual.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIndividual.Size = New System.Drawing.Size(150, 21)
		Me.chkIndividual.TabIndex = 28
		Me.chkIndividual.Text = "Individual Matches"
		Me.chkIndividual.UseVisualStyleBackColor = False
		'
		'chkSecure
		'
		Me.chkSecure.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSecure.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSecure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSecure.Location = New System.Drawing.Point(9, 338)
		Me.chkSecure.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSecure.Name = "chkSecure"
		Me.chkSecure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSecure.Size = New System.Drawing.Size(216, 21)
		Me.chkSecure.TabIndex = 25
		Me.chkSecure.Text = "Use Secure Transfer (slower)"
		Me.chkSecure.UseVisualStyleBackColor = False
		'
		'chkPurge
		'
		Me.chkPurge.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkPurge.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPurge.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPurge.Location = New System.Drawing.Point(298, 247)
		Me.chkPurge.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPurge.Name = "chkPurge"
		Me.chkPurge.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPurge.Size = New System.Drawing.Size(160, 21)
		Me.chkPurge.TabIndex = 24
		Me.chkPurge.Text = "Auto Purge Nixies"
		Me.chkPurge.UseVisualStyleBackColor = False
		'
		'chkApplyMatches
		'
		Me.chkApplyMatches.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkApplyMatches.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkApplyMatches.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkApplyMatches.Location = New System.Drawing.Point(298, 226)
		Me.chkApplyMatches.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkApplyMatches.Name = "chkApplyMatches"
		Me.chkApplyMatches.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkApplyMatches.Size = New System.Drawing.Size(150, 21)
		Me.chkApplyMatches.TabIndex = 23
		Me.chkApplyMatches.Text = "Auto Apply Matches"
		Me.chkApplyMatches.UseVisualStyleBackColor = False
		'
		'txtJobName
		'
		Me.txtJobName.AcceptsReturn = True
		Me.txtJobName.BackColor = System.Drawing.SystemColors.Window
		Me.txtJobName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtJobName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtJobName.Location = New System.Drawing.Point(126, 89)
		Me.txtJobName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtJobName.MaxLength = 0
		Me.txtJobName.Name = "txtJobName"
		Me.txtJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtJobName.Size = New System.Drawing.Size(224, 23)
		Me.txtJobName.TabIndex = 21
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(9, 256)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(66, 21)
		Me.Label11.TabIndex = 63
		Me.Label11.Text = "PAF ID:"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(9, 227)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(66, 21)
		Me.Label10.TabIndex = 62
		Me.Label10.Text = "Customer:"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(9, 197)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(38, 21)
		Me.Label6.TabIndex = 37
		Me.Label6.Text = "State:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(9, 167)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(38, 21)
		Me.Label5.TabIndex = 36
		Me.Label5.Text = "City:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(9, 138)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(38, 21)
		Me.Label4.TabIndex = 33
		Me.Label4.Text = "ZIP:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(9, 118)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(160, 21)
		Me.Label3.TabIndex = 31
		Me.Label3.Text = "Office of Deposit"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Window
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label2.Location = New System.Drawing.Point(9, 20)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(458, 40)
		Me.Label2.TabIndex = 26
		Me.Label2.Text = "Select the options you would like to run with NCOA processing."
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(126, 69)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(150, 21)
		Me.Label1.TabIndex = 22
		Me.Label1.Text = "Job Name"
		'
		'lstCombinedField
		'
		Me.lstCombinedField.BackColor = System.Drawing.SystemColors.Window
		Me.lstCombinedField.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstCombinedField.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstCombinedField.Location = New System.Drawing.Point(495, 7)
		Me.lstCombinedField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.lstCombinedField.Name = "lstCombinedField"
		Me.lstCombinedField.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstCombinedField.Size = New System.Drawing.Size(280, 364)
		Me.lstCombinedField.TabIndex = 19
		'
		'frameFieldSelect
		'
		Me.frameFieldSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frameFieldSelect.Controls.Add(Me.txtCombinedField)
		Me.frameFieldSelect.Controls.Add(Me.optCombinedFields)
		Me.frameFieldSelect.Controls.Add(Me.optSeperateFields)
		Me.frameFieldSelect.Controls.Add(Me.cmbCompanyName)
		Me.frameFieldSelect.Controls.Add(Me.cmbNameSuffix)
		Me.frameFieldSelect.Controls.Add(Me.cmbLastName)
		Me.frameFieldSelect.Controls.Add(Me.cmbMiddleName)
		Me.frameFieldSelect.Controls.Add(Me.cmbFirstName)
		Me.frameFieldSelect.Controls.Add(Me.dbgPreview)
		Me.frameFieldSelect.Controls.Add(Me.lblCompanyName)
		Me.frameFieldSelect.Controls.Add(Me.lblNameSuffix)
		Me.frameFieldSelect.Controls.Add(Me.lblLastName)
		Me.frameFieldSelect.Controls.Add(Me.lblMiddleName)
		Me.frameFieldSelect.Controls.Add(Me.lblFirstName)
		Me.frameFieldSelect.Controls.Add(Me.lblInstructions)
		Me.frameFieldSelect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameFieldSelect.Location = New System.Drawing.Point(12, 437)
		Me.frameFieldSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameFieldSelect.Name = "frameFieldSelect"
		Me.frameFieldSelect.Padding = New System.Windows.Forms.Padding(0)
		Me.frameFieldSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameFieldSelect.Size = New System.Drawing.Size(475, 371)
		Me.frameFieldSelect.TabIndex = 3
		Me.frameFieldSelect.TabStop = False
		'
		'txtCombinedField
		'
		Me.txtCombinedField.AcceptsReturn = True
		Me.txtCombinedField.BackColor = System.Drawing.SystemColors.Window
		Me.txtCombinedField.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCombinedField.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCombinedField.Location = New System.Drawing.Point(8, 221)
		Me.txtCombinedField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCombinedField.MaxLength = 0
		Me.txtCombinedField.Name = "txtCombinedField"
		Me.txtCombinedField.ReadOnly = True
		Me.txtCombinedField.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCombinedField.Size = New System.Drawing.Size(455, 23)
		Me.txtCombinedField.TabIndex = 18
		Me.txtCombinedField.Visible = False
		'
		'optCombinedFields
		'
		Me.optCombinedFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optCombinedFields.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCombinedFields.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCombinedFields.Location = New System.Drawing.Point(166, 202)
		Me.optCombinedFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optCombinedFields.Name = "optCombinedFields"
		Me.optCombinedFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCombinedFields.Size = New System.Drawing.Size(122, 21)
		Me.optCombinedFields.TabIndex = 17
		Me.optCombinedFields.TabStop = True
		Me.optCombinedFields.Text = "Combined Fields"
		Me.optCombinedFields.UseVisualStyleBackColor = False
		'
		'optSeperateFields
		'
		Me.optSeperateFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optSeperateFields.Checked = True
		Me.optSeperateFields.Cursor = System.Windows.Forms.Cursors.Default
		Me.optSeperateFields.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSeperateFields.Location = New System.Drawing.Point(8, 202)
		Me.optSeperateFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optSeperateFields.Name = "optSeperateFields"
		Me.optSeperateFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optSeperateFields.Size = New System.Drawing.Size(132, 21)
		Me.optSeperateFields.TabIndex = 16
		Me.optSeperateFields.TabStop = True
		Me.optSeperateFields.Text = "Separate Fields"
		Me.optSeperateFields.UseVisualStyleBackColor = False
		'
		'cmbCompanyName
		'
		Me.cmbCompanyName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbCompanyName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbCompanyName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbCompanyName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbCompanyName.Location = New System.Drawing.Point(114, 332)
		Me.cmbCompanyName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbCompanyName.Name = "cmbCompanyName"
		Me.cmbCompanyName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbCompanyName.Size = New System.Drawing.Size(123, 24)
		Me.cmbCompanyName.TabIndex = 10
		'
		'cmbNameSuffix
		'
		Me.cmbNameSuffix.BackColor = System.Drawing.SystemColors.Window
		Me.cmbNameSuffix.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbNameSuffix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbNameSuffix.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNameSuffix.Location = New System.Drawing.Point(346, 297)
		Me.cmbNameSuffix.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbNameSuffix.Name = "cmbNameSuffix"
		Me.cmbNameSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbNameSuffix.Size = New System.Drawing.Size(123, 24)
		Me.cmbNameSuffix.TabIndex = 9
		'
		'cmbLastName
		'
		Me.cmbLastName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbLastName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLastName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLastName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLastName.Location = New System.Drawing.Point(346, 267)
		Me.cmbLastName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbLastName.Name = "cmbLastName"
		Me.cmbLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLastName.Size = New System.Drawing.Size(123, 24)
		Me.cmbLastName.TabIndex = 8
		'
		'cmbMiddleName
		'
		Me.cmbMiddleName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbMiddleName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbMiddleName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMiddleName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbMiddleName.Location = New System.Drawing.Point(114, 297)
		Me.cmbMiddleName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbMiddleName.Name = "cmbMiddleName"
		Me.cmbMiddleName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbMiddleName.Size = New System.Drawing.Size(123, 24)
		Me.cmbMiddleName.TabIndex = 7
		'
		'cmbFirstName
		'
		Me.cmbFirstName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFirstName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFirstName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFirstName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFirstName.Location = New System.Drawing.Point(114, 267)
		Me.cmbFirstName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbFirstName.Name = "cmbFirstName"
		Me.cmbFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFirstName.Size = New System.Drawing.Size(123, 24)
		Me.cmbFirstName.TabIndex = 6
		'
		'dbgPreview
		'
		Me.dbgPreview.Location = New System.Drawing.Point(0, 0)
		Me.dbgPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.dbgPreview.Name = "dbgPreview"
		Me.dbgPreview.Size = New System.Drawing.Size(475, 159)
		Me.dbgPreview.TabIndex = 4
		'
		'lblCompanyName
		'
		Me.lblCompanyName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCompanyName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompanyName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCompanyName.Location = New System.Drawing.Point(5, 334)
		Me.lblCompanyName.Name = "lblCompanyName"
		Me.lblCompanyName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompanyName.Size = New System.Drawing.Size(109, 21)
		Me.lblCompanyName.TabIndex = 15
		Me.lblCompanyName.Text = "Company Name:"
		Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblNameSuffix
		'
		Me.lblNameSuffix.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblNameSuffix.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNameSuffix.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNameSuffix.Location = New System.Drawing.Point(243, 299)
		Me.lblNameSuffix.Name = "lblNameSuffix"
		Me.lblNameSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNameSuffix.Size = New System.Drawing.Size(95, 21)
		Me.lblNameSuffix.TabIndex = 14
		Me.lblNameSuffix.Text = "Name Suffix:"
		Me.lblNameSuffix.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblLastName
		'
		Me.lblLastName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblLastName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLastName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLastName.Location = New System.Drawing.Point(243, 269)
		Me.lblLastName.Name = "lblLastName"
		Me.lblLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLastName.Size = New System.Drawing.Size(95, 21)
		Me.lblLastName.TabIndex = 13
		Me.lblLastName.Text = "Last Name:"
		Me.lblLastName.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblMiddleName
		'
		Me.lblMiddleName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblMiddleName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMiddleName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMiddleName.Location = New System.Drawing.Point(19, 299)
		Me.lblMiddleName.Name = "lblMiddleName"
		Me.lblMiddleName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMiddleName.Size = New System.Drawing.Size(95, 21)
		Me.lblMiddleName.TabIndex = 12
		Me.lblMiddleName.Text = "Middle Name:"
		Me.lblMiddleName.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblFirstName
		'
		Me.lblFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblFirstName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFirstName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFirstName.Location = New System.Drawing.Point(19, 269)
		Me.lblFirstName.Name = "lblFirstName"
		Me.lblFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFirstName.Size = New System.Drawing.Size(95, 21)
		Me.lblFirstName.TabIndex = 11
		Me.lblFirstName.Text = "First Name:"
		Me.lblFirstName.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblInstructions
		'
		Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
		Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblInstructions.Location = New System.Drawing.Point(0, 158)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInstructions.Size = New System.Drawing.Size(475, 40)
		Me.lblInstructions.TabIndex = 5
		Me.lblInstructions.Text = "Select the fields which contain the name information"
		Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cmdBack
		'
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 2
		Me.cmdBack.Text = "< &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 1
		Me.cmdNext.Text = "&Next >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 0
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'FormNCOAUS
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(996, 827)
		Me.ControlBox = False
		Me.Controls.Add(Me.frmExport)
		Me.Controls.Add(Me.frameOptions)
		Me.Controls.Add(Me.lstCombinedField)
		Me.Controls.Add(Me.frameFieldSelect)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 23)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormNCOAUS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Job Wizard"
		Me.frmExport.ResumeLayout(False)
		Me.frmExport.PerformLayout()
		Me.frmTypes.ResumeLayout(False)
		Me.frmColumns.ResumeLayout(False)
		Me.frameOptions.ResumeLayout(False)
		Me.frameOptions.PerformLayout()
		Me.frameMatching.ResumeLayout(False)
		Me.frameFieldSelect.ResumeLayout(False)
		Me.frameFieldSelect.PerformLayout()
		CType(Me.dbgPreview, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
