<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDupesPriorityMain2
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Public WithEvents chkDoQuickDupe As System.Windows.Forms.CheckBox
	Public WithEvents cmdSaveDupesJob As System.Windows.Forms.Button
	Public WithEvents chkDoCorrection As System.Windows.Forms.CheckBox
	Public WithEvents cmbPriorityOrder As System.Windows.Forms.ComboBox
	Public WithEvents cmdSetPriority As System.Windows.Forms.Button
	Public WithEvents cmdSelectKillFile As System.Windows.Forms.Button
	Public WithEvents cmdPrintCommonReport As System.Windows.Forms.Button
	Public WithEvents cmdViewCommon As System.Windows.Forms.Button
	Public WithEvents cmdExportCommon As System.Windows.Forms.Button
	Public WithEvents cmdSubtract As System.Windows.Forms.Button
	Public WithEvents cmdDeleteDupes As System.Windows.Forms.Button
	Public WithEvents cmdViewDupes As System.Windows.Forms.Button
	Public WithEvents cmdExport As System.Windows.Forms.Button
	Public WithEvents cmdPrintDupeReport As System.Windows.Forms.Button
	Public WithEvents chkPC As System.Windows.Forms.CheckBox
	Public WithEvents chkProvince As System.Windows.Forms.CheckBox
	Public WithEvents chkCity As System.Windows.Forms.CheckBox
	Public WithEvents chkAdd2 As System.Windows.Forms.CheckBox
	Public WithEvents chkAdd As System.Windows.Forms.CheckBox
	Public WithEvents chkFirstName As System.Windows.Forms.CheckBox
	Public WithEvents chkLastName As System.Windows.Forms.CheckBox
	Public WithEvents chkNameOne As System.Windows.Forms.CheckBox
	Public WithEvents chkNameTwo As System.Windows.Forms.CheckBox
	Public WithEvents chkNameThree As System.Windows.Forms.CheckBox
	Public WithEvents lblRecordsWithDupes As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblCommonRecords As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblCommonCount As System.Windows.Forms.Label
	Public WithEvents lblDupecount As System.Windows.Forms.Label
	Public WithEvents lblRecCount As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents shpprogress As System.Windows.Forms.ProgressBar
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdIgnoreAddressLVRHelp As System.Windows.Forms.Button
	Public WithEvents chkLVRNoAddress As System.Windows.Forms.CheckBox
	Public WithEvents cmdDoubleBlankExclueHelp As System.Windows.Forms.Button
	Public WithEvents chkDoubleBlankExclude As System.Windows.Forms.CheckBox
	Public WithEvents HelpButton_Renamed As System.Windows.Forms.Button
	Public WithEvents cmdExplainTreatBlankAsDupe As System.Windows.Forms.Button
	Public WithEvents chkBlankAsDupe As System.Windows.Forms.CheckBox
	Public WithEvents cmdWhatIsPartialName As System.Windows.Forms.Button
	Public WithEvents txtPercentMatch As System.Windows.Forms.TextBox
	Public WithEvents chkSubString As System.Windows.Forms.CheckBox
	Public WithEvents chkIgnoreRR As System.Windows.Forms.CheckBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lblPriorityOrder As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblStatus As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDoQuickDupe = New System.Windows.Forms.CheckBox()
        Me.cmdSaveDupesJob = New System.Windows.Forms.Button()
        Me.chkDoCorrection = New System.Windows.Forms.CheckBox()
        Me.cmbPriorityOrder = New System.Windows.Forms.ComboBox()
        Me.cmdSetPriority = New System.Windows.Forms.Button()
        Me.cmdSelectKillFile = New System.Windows.Forms.Button()
        Me.cmdPrintCommonReport = New System.Windows.Forms.Button()
        Me.cmdViewCommon = New System.Windows.Forms.Button()
        Me.cmdExportCommon = New System.Windows.Forms.Button()
        Me.cmdSubtract = New System.Windows.Forms.Button()
        Me.cmdDeleteDupes = New System.Windows.Forms.Button()
        Me.cmdViewDupes = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdPrintDupeReport = New System.Windows.Forms.Button()
        Me.chkPC = New System.Windows.Forms.CheckBox()
        Me.chkProvince = New System.Windows.Forms.CheckBox()
        Me.chkCity = New System.Windows.Forms.CheckBox()
        Me.chkAdd2 = New System.Windows.Forms.CheckBox()
        Me.chkAdd = New System.Windows.Forms.CheckBox()
        Me.chkFirstName = New System.Windows.Forms.CheckBox()
        Me.chkLastName = New System.Windows.Forms.CheckBox()
        Me.chkNameOne = New System.Windows.Forms.CheckBox()
        Me.chkNameTwo = New System.Windows.Forms.CheckBox()
        Me.chkNameThree = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.lblRecordsWithDupes = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCommonRecords = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCommonCount = New System.Windows.Forms.Label()
        Me.lblDupecount = New System.Windows.Forms.Label()
        Me.lblRecCount = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.shpprogress = New System.Windows.Forms.ProgressBar()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdIgnoreAddressLVRHelp = New System.Windows.Forms.Button()
        Me.chkLVRNoAddress = New System.Windows.Forms.CheckBox()
        Me.cmdDoubleBlankExclueHelp = New System.Windows.Forms.Button()
        Me.chkDoubleBlankExclude = New System.Windows.Forms.CheckBox()
        Me.HelpButton_Renamed = New System.Windows.Forms.Button()
        Me.cmdExplainTreatBlankAsDupe = New System.Windows.Forms.Button()
        Me.chkBlankAsDupe = New System.Windows.Forms.CheckBox()
        Me.cmdWhatIsPartialName = New System.Windows.Forms.Button()
        Me.txtPercentMatch = New System.Windows.Forms.TextBox()
        Me.chkSubString = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreRR = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPriorityOrder = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlPostProcessing = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.pnlPostProcessing.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkDoQuickDupe
        '
        Me.chkDoQuickDupe.BackColor = System.Drawing.Color.White
        Me.chkDoQuickDupe.Checked = True
        Me.chkDoQuickDupe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoQuickDupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoQuickDupe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoQuickDupe.Location = New System.Drawing.Point(9, 354)
        Me.chkDoQuickDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDoQuickDupe.Name = "chkDoQuickDupe"
        Me.chkDoQuickDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoQuickDupe.Size = New System.Drawing.Size(343, 57)
        Me.chkDoQuickDupe.TabIndex = 54
        Me.chkDoQuickDupe.Text = "Perform Quick Dupe (faster, less extensive)"
        Me.chkDoQuickDupe.UseVisualStyleBackColor = False
        '
        'cmdSaveDupesJob
        '
        Me.cmdSaveDupesJob.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveDupesJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveDupesJob.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveDupesJob.ForeColor = System.Drawing.Color.White
        Me.cmdSaveDupesJob.Location = New System.Drawing.Point(886, 367)
        Me.cmdSaveDupesJob.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveDupesJob.Name = "cmdSaveDupesJob"
        Me.cmdSaveDupesJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveDupesJob.Size = New System.Drawing.Size(147, 44)
        Me.cmdSaveDupesJob.TabIndex = 50
        Me.cmdSaveDupesJob.Text = "Save Job"
        Me.cmdSaveDupesJob.UseVisualStyleBackColor = False
        '
        'chkDoCorrection
        '
        Me.chkDoCorrection.BackColor = System.Drawing.Color.White
        Me.chkDoCorrection.Checked = True
        Me.chkDoCorrection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoCorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoCorrection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoCorrection.Location = New System.Drawing.Point(9, 330)
        Me.chkDoCorrection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDoCorrection.Name = "chkDoCorrection"
        Me.chkDoCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoCorrection.Size = New System.Drawing.Size(253, 26)
        Me.chkDoCorrection.TabIndex = 49
        Me.chkDoCorrection.Text = "Perform Precorrection"
        Me.chkDoCorrection.UseVisualStyleBackColor = False
        '
        'cmbPriorityOrder
        '
        Me.cmbPriorityOrder.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPriorityOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPriorityOrder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPriorityOrder.Location = New System.Drawing.Point(740, 266)
        Me.cmbPriorityOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPriorityOrder.Name = "cmbPriorityOrder"
        Me.cmbPriorityOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPriorityOrder.Size = New System.Drawing.Size(179, 24)
        Me.cmbPriorityOrder.TabIndex = 47
        '
        'cmdSetPriority
        '
        Me.cmdSetPriority.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSetPriority.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetPriority.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetPriority.ForeColor = System.Drawing.Color.White
        Me.cmdSetPriority.Location = New System.Drawing.Point(927, 246)
        Me.cmdSetPriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSetPriority.Name = "cmdSetPriority"
        Me.cmdSetPriority.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetPriority.Size = New System.Drawing.Size(106, 44)
        Me.cmdSetPriority.TabIndex = 46
        Me.cmdSetPriority.Text = "Set Priority"
        Me.cmdSetPriority.UseVisualStyleBackColor = False
        '
        'cmdSelectKillFile
        '
        Me.cmdSelectKillFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectKillFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectKillFile.Enabled = False
        Me.cmdSelectKillFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectKillFile.ForeColor = System.Drawing.Color.White
        Me.cmdSelectKillFile.Location = New System.Drawing.Point(886, 309)
        Me.cmdSelectKillFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectKillFile.Name = "cmdSelectKillFile"
        Me.cmdSelectKillFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectKillFile.Size = New System.Drawing.Size(147, 44)
        Me.cmdSelectKillFile.TabIndex = 42
        Me.cmdSelectKillFile.Text = "Select Kill File"
        Me.cmdSelectKillFile.UseVisualStyleBackColor = False
        '
        'cmdPrintCommonReport
        '
        Me.cmdPrintCommonReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrintCommonReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintCommonReport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintCommonReport.ForeColor = System.Drawing.Color.White
        Me.cmdPrintCommonReport.Location = New System.Drawing.Point(152, 186)
        Me.cmdPrintCommonReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrintCommonReport.Name = "cmdPrintCommonReport"
        Me.cmdPrintCommonReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintCommonReport.Size = New System.Drawing.Size(134, 31)
        Me.cmdPrintCommonReport.TabIndex = 41
        Me.cmdPrintCommonReport.Text = "Print &Report"
        Me.cmdPrintCommonReport.UseVisualStyleBackColor = False
        '
        'cmdViewCommon
        '
        Me.cmdViewCommon.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdViewCommon.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewCommon.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewCommon.ForeColor = System.Drawing.Color.White
        Me.cmdViewCommon.Location = New System.Drawing.Point(152, 147)
        Me.cmdViewCommon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdViewCommon.Name = "cmdViewCommon"
        Me.cmdViewCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewCommon.Size = New System.Drawing.Size(134, 31)
        Me.cmdViewCommon.TabIndex = 40
        Me.cmdViewCommon.Text = "&View / Print "
        Me.cmdViewCommon.UseVisualStyleBackColor = False
        '
        'cmdExportCommon
        '
        Me.cmdExportCommon.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExportCommon.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExportCommon.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportCommon.ForeColor = System.Drawing.Color.White
        Me.cmdExportCommon.Location = New System.Drawing.Point(9, 186)
        Me.cmdExportCommon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExportCommon.Name = "cmdExportCommon"
        Me.cmdExportCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExportCommon.Size = New System.Drawing.Size(134, 31)
        Me.cmdExportCommon.TabIndex = 39
        Me.cmdExportCommon.Text = "Export"
        Me.cmdExportCommon.UseVisualStyleBackColor = False
        '
        'cmdSubtract
        '
        Me.cmdSubtract.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSubtract.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSubtract.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubtract.ForeColor = System.Drawing.Color.White
        Me.cmdSubtract.Location = New System.Drawing.Point(9, 147)
        Me.cmdSubtract.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSubtract.Name = "cmdSubtract"
        Me.cmdSubtract.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSubtract.Size = New System.Drawing.Size(134, 31)
        Me.cmdSubtract.TabIndex = 38
        Me.cmdSubtract.Text = "&Subtract"
        Me.cmdSubtract.UseVisualStyleBackColor = False
        '
        'cmdDeleteDupes
        '
        Me.cmdDeleteDupes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeleteDupes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteDupes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteDupes.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteDupes.Location = New System.Drawing.Point(9, 39)
        Me.cmdDeleteDupes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeleteDupes.Name = "cmdDeleteDupes"
        Me.cmdDeleteDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteDupes.Size = New System.Drawing.Size(134, 31)
        Me.cmdDeleteDupes.TabIndex = 36
        Me.cmdDeleteDupes.Text = "&Delete "
        Me.cmdDeleteDupes.UseVisualStyleBackColor = False
        '
        'cmdViewDupes
        '
        Me.cmdViewDupes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdViewDupes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewDupes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewDupes.ForeColor = System.Drawing.Color.White
        Me.cmdViewDupes.Location = New System.Drawing.Point(152, 39)
        Me.cmdViewDupes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdViewDupes.Name = "cmdViewDupes"
        Me.cmdViewDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewDupes.Size = New System.Drawing.Size(134, 31)
        Me.cmdViewDupes.TabIndex = 35
        Me.cmdViewDupes.Text = "&View / Print "
        Me.cmdViewDupes.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.Enabled = False
        Me.cmdExport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.ForeColor = System.Drawing.Color.White
        Me.cmdExport.Location = New System.Drawing.Point(9, 78)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(134, 31)
        Me.cmdExport.TabIndex = 34
        Me.cmdExport.Text = "&Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdPrintDupeReport
        '
        Me.cmdPrintDupeReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrintDupeReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintDupeReport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintDupeReport.ForeColor = System.Drawing.Color.White
        Me.cmdPrintDupeReport.Location = New System.Drawing.Point(152, 78)
        Me.cmdPrintDupeReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrintDupeReport.Name = "cmdPrintDupeReport"
        Me.cmdPrintDupeReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintDupeReport.Size = New System.Drawing.Size(134, 31)
        Me.cmdPrintDupeReport.TabIndex = 33
        Me.cmdPrintDupeReport.Text = "Print &Report"
        Me.cmdPrintDupeReport.UseVisualStyleBackColor = False
        '
        'chkPC
        '
        Me.chkPC.BackColor = System.Drawing.Color.White
        Me.chkPC.Checked = True
        Me.chkPC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPC.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPC.Location = New System.Drawing.Point(185, 133)
        Me.chkPC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPC.Name = "chkPC"
        Me.chkPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPC.Size = New System.Drawing.Size(113, 26)
        Me.chkPC.TabIndex = 4
        Me.chkPC.Text = "Postal / ZIP"
        Me.chkPC.UseVisualStyleBackColor = False
        '
        'chkProvince
        '
        Me.chkProvince.BackColor = System.Drawing.Color.White
        Me.chkProvince.Checked = True
        Me.chkProvince.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvince.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProvince.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProvince.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProvince.Location = New System.Drawing.Point(185, 103)
        Me.chkProvince.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkProvince.Name = "chkProvince"
        Me.chkProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProvince.Size = New System.Drawing.Size(113, 26)
        Me.chkProvince.TabIndex = 3
        Me.chkProvince.Text = "Province"
        Me.chkProvince.UseVisualStyleBackColor = False
        '
        'chkCity
        '
        Me.chkCity.BackColor = System.Drawing.Color.White
        Me.chkCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCity.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCity.Location = New System.Drawing.Point(185, 74)
        Me.chkCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCity.Name = "chkCity"
        Me.chkCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCity.Size = New System.Drawing.Size(113, 26)
        Me.chkCity.TabIndex = 2
        Me.chkCity.Text = "City"
        Me.chkCity.UseVisualStyleBackColor = False
        '
        'chkAdd2
        '
        Me.chkAdd2.BackColor = System.Drawing.Color.White
        Me.chkAdd2.Checked = True
        Me.chkAdd2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdd2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdd2.Location = New System.Drawing.Point(8, 123)
        Me.chkAdd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAdd2.Name = "chkAdd2"
        Me.chkAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdd2.Size = New System.Drawing.Size(132, 26)
        Me.chkAdd2.TabIndex = 1
        Me.chkAdd2.Text = "Address Line 2"
        Me.chkAdd2.UseVisualStyleBackColor = False
        '
        'chkAdd
        '
        Me.chkAdd.BackColor = System.Drawing.Color.White
        Me.chkAdd.Checked = True
        Me.chkAdd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdd.Location = New System.Drawing.Point(8, 74)
        Me.chkAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdd.Size = New System.Drawing.Size(132, 26)
        Me.chkAdd.TabIndex = 0
        Me.chkAdd.Text = "Address Line 1"
        Me.chkAdd.UseVisualStyleBackColor = False
        '
        'chkFirstName
        '
        Me.chkFirstName.BackColor = System.Drawing.Color.White
        Me.chkFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFirstName.Enabled = False
        Me.chkFirstName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFirstName.Location = New System.Drawing.Point(9, 178)
        Me.chkFirstName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFirstName.Name = "chkFirstName"
        Me.chkFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFirstName.Size = New System.Drawing.Size(132, 26)
        Me.chkFirstName.TabIndex = 5
        Me.chkFirstName.Text = "First Name"
        Me.chkFirstName.UseVisualStyleBackColor = False
        '
        'chkLastName
        '
        Me.chkLastName.BackColor = System.Drawing.Color.White
        Me.chkLastName.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLastName.Enabled = False
        Me.chkLastName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLastName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLastName.Location = New System.Drawing.Point(9, 208)
        Me.chkLastName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLastName.Name = "chkLastName"
        Me.chkLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLastName.Size = New System.Drawing.Size(132, 26)
        Me.chkLastName.TabIndex = 6
        Me.chkLastName.Text = "Last Name"
        Me.chkLastName.UseVisualStyleBackColor = False
        '
        'chkNameOne
        '
        Me.chkNameOne.BackColor = System.Drawing.Color.White
        Me.chkNameOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNameOne.Enabled = False
        Me.chkNameOne.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNameOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNameOne.Location = New System.Drawing.Point(185, 178)
        Me.chkNameOne.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNameOne.Name = "chkNameOne"
        Me.chkNameOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNameOne.Size = New System.Drawing.Size(170, 26)
        Me.chkNameOne.TabIndex = 7
        Me.chkNameOne.Text = "Name Line 1"
        Me.chkNameOne.UseVisualStyleBackColor = False
        '
        'chkNameTwo
        '
        Me.chkNameTwo.BackColor = System.Drawing.Color.White
        Me.chkNameTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNameTwo.Enabled = False
        Me.chkNameTwo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNameTwo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNameTwo.Location = New System.Drawing.Point(185, 208)
        Me.chkNameTwo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNameTwo.Name = "chkNameTwo"
        Me.chkNameTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNameTwo.Size = New System.Drawing.Size(170, 26)
        Me.chkNameTwo.TabIndex = 8
        Me.chkNameTwo.Text = "Name Line 2"
        Me.chkNameTwo.UseVisualStyleBackColor = False
        '
        'chkNameThree
        '
        Me.chkNameThree.BackColor = System.Drawing.Color.White
        Me.chkNameThree.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNameThree.Enabled = False
        Me.chkNameThree.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNameThree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNameThree.Location = New System.Drawing.Point(185, 238)
        Me.chkNameThree.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNameThree.Name = "chkNameThree"
        Me.chkNameThree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNameThree.Size = New System.Drawing.Size(170, 26)
        Me.chkNameThree.TabIndex = 9
        Me.chkNameThree.Text = "Name Line 3"
        Me.chkNameThree.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.lblRecordsWithDupes)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.lblCommonRecords)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Controls.Add(Me.lblCommonCount)
        Me.Frame3.Controls.Add(Me.lblDupecount)
        Me.Frame3.Controls.Add(Me.lblRecCount)
        Me.Frame3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(9, 276)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(363, 139)
        Me.Frame3.TabIndex = 20
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Info"
        '
        'lblRecordsWithDupes
        '
        Me.lblRecordsWithDupes.BackColor = System.Drawing.Color.White
        Me.lblRecordsWithDupes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecordsWithDupes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecordsWithDupes.Location = New System.Drawing.Point(261, 49)
        Me.lblRecordsWithDupes.Name = "lblRecordsWithDupes"
        Me.lblRecordsWithDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecordsWithDupes.Size = New System.Drawing.Size(94, 31)
        Me.lblRecordsWithDupes.TabIndex = 31
        Me.lblRecordsWithDupes.Text = "0"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(19, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(236, 21)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Records with Duplicates:"
        '
        'lblCommonRecords
        '
        Me.lblCommonRecords.BackColor = System.Drawing.Color.White
        Me.lblCommonRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCommonRecords.Enabled = False
        Me.lblCommonRecords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCommonRecords.Location = New System.Drawing.Point(19, 108)
        Me.lblCommonRecords.Name = "lblCommonRecords"
        Me.lblCommonRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCommonRecords.Size = New System.Drawing.Size(236, 21)
        Me.lblCommonRecords.TabIndex = 26
        Me.lblCommonRecords.Text = "Common Records:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(19, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(236, 21)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Duplicates:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(19, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(236, 21)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Total Records:"
        '
        'lblCommonCount
        '
        Me.lblCommonCount.BackColor = System.Drawing.Color.White
        Me.lblCommonCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCommonCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCommonCount.Location = New System.Drawing.Point(261, 108)
        Me.lblCommonCount.Name = "lblCommonCount"
        Me.lblCommonCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCommonCount.Size = New System.Drawing.Size(94, 21)
        Me.lblCommonCount.TabIndex = 23
        Me.lblCommonCount.Text = "0"
        '
        'lblDupecount
        '
        Me.lblDupecount.BackColor = System.Drawing.Color.White
        Me.lblDupecount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDupecount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDupecount.Location = New System.Drawing.Point(261, 79)
        Me.lblDupecount.Name = "lblDupecount"
        Me.lblDupecount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDupecount.Size = New System.Drawing.Size(94, 21)
        Me.lblDupecount.TabIndex = 22
        Me.lblDupecount.Text = "0"
        '
        'lblRecCount
        '
        Me.lblRecCount.BackColor = System.Drawing.Color.White
        Me.lblRecCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecCount.Location = New System.Drawing.Point(261, 20)
        Me.lblRecCount.Name = "lblRecCount"
        Me.lblRecCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecCount.Size = New System.Drawing.Size(94, 21)
        Me.lblRecCount.TabIndex = 21
        Me.lblRecCount.Text = "0"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(929, 479)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 44)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(819, 479)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(104, 44)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&Process"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'shpprogress
        '
        Me.shpprogress.Location = New System.Drawing.Point(9, 450)
        Me.shpprogress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.shpprogress.Name = "shpprogress"
        Me.shpprogress.Size = New System.Drawing.Size(1025, 21)
        Me.shpprogress.TabIndex = 15
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.chkFirstName)
        Me.Frame1.Controls.Add(Me.chkLastName)
        Me.Frame1.Controls.Add(Me.chkAdd)
        Me.Frame1.Controls.Add(Me.chkAdd2)
        Me.Frame1.Controls.Add(Me.chkCity)
        Me.Frame1.Controls.Add(Me.chkNameOne)
        Me.Frame1.Controls.Add(Me.chkNameTwo)
        Me.Frame1.Controls.Add(Me.chkProvince)
        Me.Frame1.Controls.Add(Me.chkNameThree)
        Me.Frame1.Controls.Add(Me.chkPC)
        Me.Frame1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(363, 268)
        Me.Frame1.TabIndex = 17
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Criteria"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(6, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(350, 41)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Select fields to check for duplicates"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.chkDoQuickDupe)
        Me.Frame2.Controls.Add(Me.cmdIgnoreAddressLVRHelp)
        Me.Frame2.Controls.Add(Me.chkLVRNoAddress)
        Me.Frame2.Controls.Add(Me.chkDoCorrection)
        Me.Frame2.Controls.Add(Me.cmdDoubleBlankExclueHelp)
        Me.Frame2.Controls.Add(Me.chkDoubleBlankExclude)
        Me.Frame2.Controls.Add(Me.HelpButton_Renamed)
        Me.Frame2.Controls.Add(Me.cmdExplainTreatBlankAsDupe)
        Me.Frame2.Controls.Add(Me.chkBlankAsDupe)
        Me.Frame2.Controls.Add(Me.cmdWhatIsPartialName)
        Me.Frame2.Controls.Add(Me.txtPercentMatch)
        Me.Frame2.Controls.Add(Me.chkSubString)
        Me.Frame2.Controls.Add(Me.chkIgnoreRR)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(379, 0)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(356, 415)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Options"
        '
        'cmdIgnoreAddressLVRHelp
        '
        Me.cmdIgnoreAddressLVRHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdIgnoreAddressLVRHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIgnoreAddressLVRHelp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIgnoreAddressLVRHelp.ForeColor = System.Drawing.Color.White
        Me.cmdIgnoreAddressLVRHelp.Location = New System.Drawing.Point(323, 257)
        Me.cmdIgnoreAddressLVRHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdIgnoreAddressLVRHelp.Name = "cmdIgnoreAddressLVRHelp"
        Me.cmdIgnoreAddressLVRHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIgnoreAddressLVRHelp.Size = New System.Drawing.Size(29, 31)
        Me.cmdIgnoreAddressLVRHelp.TabIndex = 56
        Me.cmdIgnoreAddressLVRHelp.Text = "?"
        Me.cmdIgnoreAddressLVRHelp.UseVisualStyleBackColor = False
        '
        'chkLVRNoAddress
        '
        Me.chkLVRNoAddress.BackColor = System.Drawing.Color.White
        Me.chkLVRNoAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLVRNoAddress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLVRNoAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLVRNoAddress.Location = New System.Drawing.Point(9, 257)
        Me.chkLVRNoAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLVRNoAddress.Name = "chkLVRNoAddress"
        Me.chkLVRNoAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLVRNoAddress.Size = New System.Drawing.Size(309, 26)
        Me.chkLVRNoAddress.TabIndex = 55
        Me.chkLVRNoAddress.Text = "Ignore Address for LVR"
        Me.chkLVRNoAddress.UseVisualStyleBackColor = False
        '
        'cmdDoubleBlankExclueHelp
        '
        Me.cmdDoubleBlankExclueHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDoubleBlankExclueHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDoubleBlankExclueHelp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDoubleBlankExclueHelp.ForeColor = System.Drawing.Color.White
        Me.cmdDoubleBlankExclueHelp.Location = New System.Drawing.Point(323, 210)
        Me.cmdDoubleBlankExclueHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDoubleBlankExclueHelp.Name = "cmdDoubleBlankExclueHelp"
        Me.cmdDoubleBlankExclueHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDoubleBlankExclueHelp.Size = New System.Drawing.Size(29, 31)
        Me.cmdDoubleBlankExclueHelp.TabIndex = 53
        Me.cmdDoubleBlankExclueHelp.Text = "?"
        Me.cmdDoubleBlankExclueHelp.UseVisualStyleBackColor = False
        '
        'chkDoubleBlankExclude
        '
        Me.chkDoubleBlankExclude.BackColor = System.Drawing.Color.White
        Me.chkDoubleBlankExclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoubleBlankExclude.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoubleBlankExclude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoubleBlankExclude.Location = New System.Drawing.Point(9, 203)
        Me.chkDoubleBlankExclude.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDoubleBlankExclude.Name = "chkDoubleBlankExclude"
        Me.chkDoubleBlankExclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoubleBlankExclude.Size = New System.Drawing.Size(309, 47)
        Me.chkDoubleBlankExclude.TabIndex = 52
        Me.chkDoubleBlankExclude.Text = "Records with all blank names are not part of duplicate processing."
        Me.chkDoubleBlankExclude.UseVisualStyleBackColor = False
        '
        'HelpButton_Renamed
        '
        Me.HelpButton_Renamed.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton_Renamed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton_Renamed.ForeColor = System.Drawing.Color.White
        Me.HelpButton_Renamed.Location = New System.Drawing.Point(323, 21)
        Me.HelpButton_Renamed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HelpButton_Renamed.Name = "HelpButton_Renamed"
        Me.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton_Renamed.Size = New System.Drawing.Size(29, 31)
        Me.HelpButton_Renamed.TabIndex = 51
        Me.HelpButton_Renamed.Text = "?"
        Me.HelpButton_Renamed.UseVisualStyleBackColor = False
        '
        'cmdExplainTreatBlankAsDupe
        '
        Me.cmdExplainTreatBlankAsDupe.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExplainTreatBlankAsDupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExplainTreatBlankAsDupe.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExplainTreatBlankAsDupe.ForeColor = System.Drawing.Color.White
        Me.cmdExplainTreatBlankAsDupe.Location = New System.Drawing.Point(323, 154)
        Me.cmdExplainTreatBlankAsDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExplainTreatBlankAsDupe.Name = "cmdExplainTreatBlankAsDupe"
        Me.cmdExplainTreatBlankAsDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExplainTreatBlankAsDupe.Size = New System.Drawing.Size(29, 31)
        Me.cmdExplainTreatBlankAsDupe.TabIndex = 45
        Me.cmdExplainTreatBlankAsDupe.Text = "?"
        Me.cmdExplainTreatBlankAsDupe.UseVisualStyleBackColor = False
        '
        'chkBlankAsDupe
        '
        Me.chkBlankAsDupe.BackColor = System.Drawing.Color.White
        Me.chkBlankAsDupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBlankAsDupe.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlankAsDupe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBlankAsDupe.Location = New System.Drawing.Point(9, 144)
        Me.chkBlankAsDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBlankAsDupe.Name = "chkBlankAsDupe"
        Me.chkBlankAsDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBlankAsDupe.Size = New System.Drawing.Size(309, 52)
        Me.chkBlankAsDupe.TabIndex = 44
        Me.chkBlankAsDupe.Text = "Blank and non-blank names are duplicates"
        Me.chkBlankAsDupe.UseVisualStyleBackColor = False
        '
        'cmdWhatIsPartialName
        '
        Me.cmdWhatIsPartialName.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdWhatIsPartialName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWhatIsPartialName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhatIsPartialName.ForeColor = System.Drawing.Color.White
        Me.cmdWhatIsPartialName.Location = New System.Drawing.Point(323, 69)
        Me.cmdWhatIsPartialName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdWhatIsPartialName.Name = "cmdWhatIsPartialName"
        Me.cmdWhatIsPartialName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWhatIsPartialName.Size = New System.Drawing.Size(29, 31)
        Me.cmdWhatIsPartialName.TabIndex = 43
        Me.cmdWhatIsPartialName.Text = "?"
        Me.cmdWhatIsPartialName.UseVisualStyleBackColor = False
        '
        'txtPercentMatch
        '
        Me.txtPercentMatch.AcceptsReturn = True
        Me.txtPercentMatch.BackColor = System.Drawing.SystemColors.Window
        Me.txtPercentMatch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPercentMatch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPercentMatch.Location = New System.Drawing.Point(258, 23)
        Me.txtPercentMatch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPercentMatch.MaxLength = 0
        Me.txtPercentMatch.Name = "txtPercentMatch"
        Me.txtPercentMatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPercentMatch.Size = New System.Drawing.Size(38, 23)
        Me.txtPercentMatch.TabIndex = 12
        Me.txtPercentMatch.Text = "75"
        '
        'chkSubString
        '
        Me.chkSubString.BackColor = System.Drawing.Color.White
        Me.chkSubString.Checked = True
        Me.chkSubString.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubString.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSubString.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubString.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSubString.Location = New System.Drawing.Point(9, 70)
        Me.chkSubString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSubString.Name = "chkSubString"
        Me.chkSubString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSubString.Size = New System.Drawing.Size(181, 32)
        Me.chkSubString.TabIndex = 13
        Me.chkSubString.Text = "Partial Names"
        Me.chkSubString.UseVisualStyleBackColor = False
        '
        'chkIgnoreRR
        '
        Me.chkIgnoreRR.BackColor = System.Drawing.Color.White
        Me.chkIgnoreRR.Checked = True
        Me.chkIgnoreRR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreRR.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreRR.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreRR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreRR.Location = New System.Drawing.Point(9, 103)
        Me.chkIgnoreRR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIgnoreRR.Name = "chkIgnoreRR"
        Me.chkIgnoreRR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreRR.Size = New System.Drawing.Size(244, 33)
        Me.chkIgnoreRR.TabIndex = 14
        Me.chkIgnoreRR.Text = "Ignore Rural Addresses"
        Me.chkIgnoreRR.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(295, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(20, 21)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "%"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(14, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(237, 39)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Percent Match for Name Fields"
        '
        'lblPriorityOrder
        '
        Me.lblPriorityOrder.BackColor = System.Drawing.Color.Transparent
        Me.lblPriorityOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPriorityOrder.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriorityOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPriorityOrder.Location = New System.Drawing.Point(741, 241)
        Me.lblPriorityOrder.Name = "lblPriorityOrder"
        Me.lblPriorityOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPriorityOrder.Size = New System.Drawing.Size(178, 21)
        Me.lblPriorityOrder.TabIndex = 48
        Me.lblPriorityOrder.Text = "Priority Order"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(1072, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(234, 60)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Determines how similar two fields must be to be considered a duplicate. For exact" & _
    " matches, enter 100%."
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(9, 422)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(995, 25)
        Me.lblStatus.TabIndex = 16
        '
        'pnlPostProcessing
        '
        Me.pnlPostProcessing.Controls.Add(Me.cmdPrintCommonReport)
        Me.pnlPostProcessing.Controls.Add(Me.cmdDeleteDupes)
        Me.pnlPostProcessing.Controls.Add(Me.cmdViewCommon)
        Me.pnlPostProcessing.Controls.Add(Me.cmdViewDupes)
        Me.pnlPostProcessing.Controls.Add(Me.cmdExportCommon)
        Me.pnlPostProcessing.Controls.Add(Me.Label9)
        Me.pnlPostProcessing.Controls.Add(Me.cmdSubtract)
        Me.pnlPostProcessing.Controls.Add(Me.cmdExport)
        Me.pnlPostProcessing.Controls.Add(Me.Label8)
        Me.pnlPostProcessing.Controls.Add(Me.cmdPrintDupeReport)
        Me.pnlPostProcessing.Location = New System.Drawing.Point(740, 0)
        Me.pnlPostProcessing.Name = "pnlPostProcessing"
        Me.pnlPostProcessing.Size = New System.Drawing.Size(293, 234)
        Me.pnlPostProcessing.TabIndex = 51
        Me.pnlPostProcessing.TabStop = False
        Me.pnlPostProcessing.Text = "Post-Processing"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(11, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Common Records"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Duplicates"
        '
        'FormDupesPriorityMain2
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1039, 527)
        Me.Controls.Add(Me.pnlPostProcessing)
        Me.Controls.Add(Me.cmdSaveDupesJob)
        Me.Controls.Add(Me.cmbPriorityOrder)
        Me.Controls.Add(Me.cmdSetPriority)
        Me.Controls.Add(Me.cmdSelectKillFile)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.shpprogress)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.lblPriorityOrder)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblStatus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDupesPriorityMain2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicate Extraction"
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.pnlPostProcessing.ResumeLayout(False)
        Me.pnlPostProcessing.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPostProcessing As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
#End Region
End Class
