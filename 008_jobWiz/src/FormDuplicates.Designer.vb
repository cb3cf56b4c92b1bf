<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDuplicates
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
	Public WithEvents cmdSetPriority As System.Windows.Forms.Button
	Public WithEvents cmbPriorityOrder As System.Windows.Forms.ComboBox
	Public WithEvents chkDoCorrection As System.Windows.Forms.CheckBox
	Public WithEvents chkExportDuplicates As System.Windows.Forms.CheckBox
	Public WithEvents optDupesAndOriginal As System.Windows.Forms.RadioButton
	Public WithEvents optDupes As System.Windows.Forms.RadioButton
	Public WithEvents chkSaveDuplicateReport As System.Windows.Forms.CheckBox
	Public WithEvents chkDelete As System.Windows.Forms.CheckBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdSelectKillFile As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdPrevious As System.Windows.Forms.Button
	Public WithEvents chkNameLine3 As System.Windows.Forms.CheckBox
	Public WithEvents chkNameLine2 As System.Windows.Forms.CheckBox
	Public WithEvents chkNameLine1 As System.Windows.Forms.CheckBox
	Public WithEvents chkPostalCode As System.Windows.Forms.CheckBox
	Public WithEvents chkProvince As System.Windows.Forms.CheckBox
	Public WithEvents chkCity As System.Windows.Forms.CheckBox
	Public WithEvents chkLastName As System.Windows.Forms.CheckBox
	Public WithEvents chkFirstName As System.Windows.Forms.CheckBox
	Public WithEvents chkAdd2 As System.Windows.Forms.CheckBox
	Public WithEvents chkAdd1 As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents chkSaveCommonReport As System.Windows.Forms.CheckBox
	Public WithEvents chkSubtract As System.Windows.Forms.CheckBox
	Public WithEvents chkExportCommon As System.Windows.Forms.CheckBox
	Public WithEvents framCommonRecords As System.Windows.Forms.GroupBox
	Public WithEvents cmdWhatIsPartialName As System.Windows.Forms.Button
	Public WithEvents chkBlankAsDupe As System.Windows.Forms.CheckBox
	Public WithEvents cmdExplainTreatBlankAsDupe As System.Windows.Forms.Button
	Public WithEvents chkIgnoreRuralAddress As System.Windows.Forms.CheckBox
	Public WithEvents chkPartialNames As System.Windows.Forms.CheckBox
	Public WithEvents txtPercent As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lblPriorityOrder As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDuplicates))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkDoQuickDupe = New System.Windows.Forms.CheckBox
		Me.cmdSetPriority = New System.Windows.Forms.Button
		Me.cmbPriorityOrder = New System.Windows.Forms.ComboBox
		Me.chkDoCorrection = New System.Windows.Forms.CheckBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.chkExportDuplicates = New System.Windows.Forms.CheckBox
		Me.optDupesAndOriginal = New System.Windows.Forms.RadioButton
		Me.optDupes = New System.Windows.Forms.RadioButton
		Me.chkSaveDuplicateReport = New System.Windows.Forms.CheckBox
		Me.chkDelete = New System.Windows.Forms.CheckBox
		Me.cmdSelectKillFile = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdPrevious = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.chkNameLine3 = New System.Windows.Forms.CheckBox
		Me.chkNameLine2 = New System.Windows.Forms.CheckBox
		Me.chkNameLine1 = New System.Windows.Forms.CheckBox
		Me.chkPostalCode = New System.Windows.Forms.CheckBox
		Me.chkProvince = New System.Windows.Forms.CheckBox
		Me.chkCity = New System.Windows.Forms.CheckBox
		Me.chkLastName = New System.Windows.Forms.CheckBox
		Me.chkFirstName = New System.Windows.Forms.CheckBox
		Me.chkAdd2 = New System.Windows.Forms.CheckBox
		Me.chkAdd1 = New System.Windows.Forms.CheckBox
		Me.framCommonRecords = New System.Windows.Forms.GroupBox
		Me.chkSaveCommonReport = New System.Windows.Forms.CheckBox
		Me.chkSubtract = New System.Windows.Forms.CheckBox
		Me.chkExportCommon = New System.Windows.Forms.CheckBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.cmdWhatIsPartialName = New System.Windows.Forms.Button
		Me.chkBlankAsDupe = New System.Windows.Forms.CheckBox
		Me.cmdExplainTreatBlankAsDupe = New System.Windows.Forms.Button
		Me.chkIgnoreRuralAddress = New System.Windows.Forms.CheckBox
		Me.chkPartialNames = New System.Windows.Forms.CheckBox
		Me.txtPercent = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblPriorityOrder = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Frame3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.framCommonRecords.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		Me.chkDoQuickDupe.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkDoQuickDupe.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDoQuickDupe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDoQuickDupe.Location = New System.Drawing.Point(9, 295)
		Me.chkDoQuickDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDoQuickDupe.Name = "chkDoQuickDupe"
		Me.chkDoQuickDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDoQuickDupe.Size = New System.Drawing.Size(337, 21)
		Me.chkDoQuickDupe.TabIndex = 38
		Me.chkDoQuickDupe.Text = "Perform Quick Dupe (faster, less extensive)"
		Me.chkDoQuickDupe.UseVisualStyleBackColor = False
		Me.cmdSetPriority.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSetPriority.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetPriority.ForeColor = System.Drawing.Color.White
		Me.cmdSetPriority.Location = New System.Drawing.Point(355, 281)
		Me.cmdSetPriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSetPriority.Name = "cmdSetPriority"
		Me.cmdSetPriority.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetPriority.Size = New System.Drawing.Size(132, 29)
		Me.cmdSetPriority.TabIndex = 36
		Me.cmdSetPriority.Text = "Set Priority"
		Me.cmdSetPriority.UseVisualStyleBackColor = False
		Me.cmbPriorityOrder.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPriorityOrder.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPriorityOrder.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPriorityOrder.Location = New System.Drawing.Point(495, 286)
		Me.cmbPriorityOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbPriorityOrder.Name = "cmbPriorityOrder"
		Me.cmbPriorityOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPriorityOrder.Size = New System.Drawing.Size(103, 24)
		Me.cmbPriorityOrder.TabIndex = 35
		Me.chkDoCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkDoCorrection.Checked = True
		Me.chkDoCorrection.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDoCorrection.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDoCorrection.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDoCorrection.Location = New System.Drawing.Point(9, 266)
		Me.chkDoCorrection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDoCorrection.Name = "chkDoCorrection"
		Me.chkDoCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDoCorrection.Size = New System.Drawing.Size(337, 21)
		Me.chkDoCorrection.TabIndex = 34
		Me.chkDoCorrection.Text = "Perform Precorrection"
		Me.chkDoCorrection.UseVisualStyleBackColor = False
		Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame3.Controls.Add(Me.chkExportDuplicates)
		Me.Frame3.Controls.Add(Me.optDupesAndOriginal)
		Me.Frame3.Controls.Add(Me.optDupes)
		Me.Frame3.Controls.Add(Me.chkSaveDuplicateReport)
		Me.Frame3.Controls.Add(Me.chkDelete)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(9, 315)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(318, 119)
		Me.Frame3.TabIndex = 21
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Duplicates"
		Me.chkExportDuplicates.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkExportDuplicates.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkExportDuplicates.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkExportDuplicates.Location = New System.Drawing.Point(9, 41)
		Me.chkExportDuplicates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkExportDuplicates.Name = "chkExportDuplicates"
		Me.chkExportDuplicates.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkExportDuplicates.Size = New System.Drawing.Size(150, 24)
		Me.chkExportDuplicates.TabIndex = 30
		Me.chkExportDuplicates.Text = "Export Duplicates"
		Me.chkExportDuplicates.UseVisualStyleBackColor = False
		Me.optDupesAndOriginal.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optDupesAndOriginal.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDupesAndOriginal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDupesAndOriginal.Location = New System.Drawing.Point(28, 90)
		Me.optDupesAndOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optDupesAndOriginal.Name = "optDupesAndOriginal"
		Me.optDupesAndOriginal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDupesAndOriginal.Size = New System.Drawing.Size(253, 21)
		Me.optDupesAndOriginal.TabIndex = 28
		Me.optDupesAndOriginal.TabStop = True
		Me.optDupesAndOriginal.Text = "Export Duplicates and the Original"
		Me.optDupesAndOriginal.UseVisualStyleBackColor = False
		Me.optDupes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optDupes.Checked = True
		Me.optDupes.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDupes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDupes.Location = New System.Drawing.Point(28, 69)
		Me.optDupes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optDupes.Name = "optDupes"
		Me.optDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDupes.Size = New System.Drawing.Size(253, 21)
		Me.optDupes.TabIndex = 27
		Me.optDupes.TabStop = True
		Me.optDupes.Text = "Export Duplicates"
		Me.optDupes.UseVisualStyleBackColor = False
		Me.chkSaveDuplicateReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSaveDuplicateReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaveDuplicateReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSaveDuplicateReport.Location = New System.Drawing.Point(159, 10)
		Me.chkSaveDuplicateReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSaveDuplicateReport.Name = "chkSaveDuplicateReport"
		Me.chkSaveDuplicateReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaveDuplicateReport.Size = New System.Drawing.Size(150, 41)
		Me.chkSaveDuplicateReport.TabIndex = 24
		Me.chkSaveDuplicateReport.Text = "Save Report"
		Me.chkSaveDuplicateReport.UseVisualStyleBackColor = False
		Me.chkDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDelete.Location = New System.Drawing.Point(9, 20)
		Me.chkDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDelete.Name = "chkDelete"
		Me.chkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDelete.Size = New System.Drawing.Size(141, 21)
		Me.chkDelete.TabIndex = 23
		Me.chkDelete.Text = "Delete"
		Me.chkDelete.UseVisualStyleBackColor = False
		Me.cmdSelectKillFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSelectKillFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectKillFile.ForeColor = System.Drawing.Color.White
		Me.cmdSelectKillFile.Location = New System.Drawing.Point(121, 69)
		Me.cmdSelectKillFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSelectKillFile.Name = "cmdSelectKillFile"
		Me.cmdSelectKillFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectKillFile.Size = New System.Drawing.Size(132, 42)
		Me.cmdSelectKillFile.TabIndex = 20
		Me.cmdSelectKillFile.Text = "Select Kill File"
		Me.cmdSelectKillFile.UseVisualStyleBackColor = False
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(433, 6)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 19
		Me.cmdNext.Text = "Next>"
		Me.cmdNext.UseVisualStyleBackColor = False
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(528, 6)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 18
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrevious.ForeColor = System.Drawing.Color.White
		Me.cmdPrevious.Location = New System.Drawing.Point(340, 6)
		Me.cmdPrevious.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrevious.Name = "cmdPrevious"
		Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrevious.Size = New System.Drawing.Size(85, 31)
		Me.cmdPrevious.TabIndex = 17
		Me.cmdPrevious.Text = "<Back"
		Me.cmdPrevious.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame1.Controls.Add(Me.chkNameLine3)
		Me.Frame1.Controls.Add(Me.chkNameLine2)
		Me.Frame1.Controls.Add(Me.chkNameLine1)
		Me.Frame1.Controls.Add(Me.chkPostalCode)
		Me.Frame1.Controls.Add(Me.chkProvince)
		Me.Frame1.Controls.Add(Me.chkCity)
		Me.Frame1.Controls.Add(Me.chkLastName)
		Me.Frame1.Controls.Add(Me.chkFirstName)
		Me.Frame1.Controls.Add(Me.chkAdd2)
		Me.Frame1.Controls.Add(Me.chkAdd1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(9, 10)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(318, 247)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Criteria"
		Me.chkNameLine3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkNameLine3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNameLine3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNameLine3.Location = New System.Drawing.Point(159, 217)
		Me.chkNameLine3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkNameLine3.Name = "chkNameLine3"
		Me.chkNameLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNameLine3.Size = New System.Drawing.Size(150, 21)
		Me.chkNameLine3.TabIndex = 11
		Me.chkNameLine3.Text = "Name Line 3"
		Me.chkNameLine3.UseVisualStyleBackColor = False
		Me.chkNameLine2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkNameLine2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNameLine2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNameLine2.Location = New System.Drawing.Point(159, 177)
		Me.chkNameLine2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkNameLine2.Name = "chkNameLine2"
		Me.chkNameLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNameLine2.Size = New System.Drawing.Size(150, 21)
		Me.chkNameLine2.TabIndex = 10
		Me.chkNameLine2.Text = "Name Line 2"
		Me.chkNameLine2.UseVisualStyleBackColor = False
		Me.chkNameLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkNameLine1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNameLine1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNameLine1.Location = New System.Drawing.Point(159, 138)
		Me.chkNameLine1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkNameLine1.Name = "chkNameLine1"
		Me.chkNameLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNameLine1.Size = New System.Drawing.Size(150, 21)
		Me.chkNameLine1.TabIndex = 9
		Me.chkNameLine1.Text = "Name Line 1"
		Me.chkNameLine1.UseVisualStyleBackColor = False
		Me.chkPostalCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkPostalCode.Checked = True
		Me.chkPostalCode.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkPostalCode.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPostalCode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPostalCode.Location = New System.Drawing.Point(159, 69)
		Me.chkPostalCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPostalCode.Name = "chkPostalCode"
		Me.chkPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPostalCode.Size = New System.Drawing.Size(150, 21)
		Me.chkPostalCode.TabIndex = 8
		Me.chkPostalCode.Text = "Postal / ZIP"
		Me.chkPostalCode.UseVisualStyleBackColor = False
		Me.chkProvince.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkProvince.Checked = True
		Me.chkProvince.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkProvince.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkProvince.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkProvince.Location = New System.Drawing.Point(159, 49)
		Me.chkProvince.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkProvince.Name = "chkProvince"
		Me.chkProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkProvince.Size = New System.Drawing.Size(150, 21)
		Me.chkProvince.TabIndex = 7
		Me.chkProvince.Text = "Province"
		Me.chkProvince.UseVisualStyleBackColor = False
		Me.chkCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCity.Location = New System.Drawing.Point(159, 30)
		Me.chkCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkCity.Name = "chkCity"
		Me.chkCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCity.Size = New System.Drawing.Size(150, 21)
		Me.chkCity.TabIndex = 6
		Me.chkCity.Text = "City"
		Me.chkCity.UseVisualStyleBackColor = False
		Me.chkLastName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkLastName.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLastName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkLastName.Location = New System.Drawing.Point(9, 177)
		Me.chkLastName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkLastName.Name = "chkLastName"
		Me.chkLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLastName.Size = New System.Drawing.Size(141, 50)
		Me.chkLastName.TabIndex = 5
		Me.chkLastName.Text = "Last Name"
		Me.chkLastName.UseVisualStyleBackColor = False
		Me.chkFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkFirstName.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFirstName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFirstName.Location = New System.Drawing.Point(9, 148)
		Me.chkFirstName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkFirstName.Name = "chkFirstName"
		Me.chkFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFirstName.Size = New System.Drawing.Size(141, 21)
		Me.chkFirstName.TabIndex = 4
		Me.chkFirstName.Text = "First Name"
		Me.chkFirstName.UseVisualStyleBackColor = False
		Me.chkAdd2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkAdd2.Checked = True
		Me.chkAdd2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAdd2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAdd2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAdd2.Location = New System.Drawing.Point(9, 79)
		Me.chkAdd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkAdd2.Name = "chkAdd2"
		Me.chkAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAdd2.Size = New System.Drawing.Size(141, 21)
		Me.chkAdd2.TabIndex = 3
		Me.chkAdd2.Text = "Address 2"
		Me.chkAdd2.UseVisualStyleBackColor = False
		Me.chkAdd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkAdd1.Checked = True
		Me.chkAdd1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAdd1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAdd1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAdd1.Location = New System.Drawing.Point(9, 30)
		Me.chkAdd1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkAdd1.Name = "chkAdd1"
		Me.chkAdd1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAdd1.Size = New System.Drawing.Size(141, 31)
		Me.chkAdd1.TabIndex = 2
		Me.chkAdd1.Text = "Address 1"
		Me.chkAdd1.UseVisualStyleBackColor = False
		Me.framCommonRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.framCommonRecords.Controls.Add(Me.chkSaveCommonReport)
		Me.framCommonRecords.Controls.Add(Me.chkSubtract)
		Me.framCommonRecords.Controls.Add(Me.chkExportCommon)
		Me.framCommonRecords.Controls.Add(Me.cmdSelectKillFile)
		Me.framCommonRecords.ForeColor = System.Drawing.SystemColors.ControlText
		Me.framCommonRecords.Location = New System.Drawing.Point(355, 315)
		Me.framCommonRecords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.framCommonRecords.Name = "framCommonRecords"
		Me.framCommonRecords.Padding = New System.Windows.Forms.Padding(0)
		Me.framCommonRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.framCommonRecords.Size = New System.Drawing.Size(262, 119)
		Me.framCommonRecords.TabIndex = 22
		Me.framCommonRecords.TabStop = False
		Me.framCommonRecords.Text = "Common Records"
		Me.chkSaveCommonReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSaveCommonReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaveCommonReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSaveCommonReport.Location = New System.Drawing.Point(121, 20)
		Me.chkSaveCommonReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSaveCommonReport.Name = "chkSaveCommonReport"
		Me.chkSaveCommonReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaveCommonReport.Size = New System.Drawing.Size(122, 41)
		Me.chkSaveCommonReport.TabIndex = 26
		Me.chkSaveCommonReport.Text = "Save Report"
		Me.chkSaveCommonReport.UseVisualStyleBackColor = False
		Me.chkSubtract.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSubtract.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSubtract.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSubtract.Location = New System.Drawing.Point(9, 20)
		Me.chkSubtract.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSubtract.Name = "chkSubtract"
		Me.chkSubtract.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSubtract.Size = New System.Drawing.Size(104, 41)
		Me.chkSubtract.TabIndex = 25
		Me.chkSubtract.Text = "Subtract"
		Me.chkSubtract.UseVisualStyleBackColor = False
		Me.chkExportCommon.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkExportCommon.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkExportCommon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkExportCommon.Location = New System.Drawing.Point(9, 59)
		Me.chkExportCommon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkExportCommon.Name = "chkExportCommon"
		Me.chkExportCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkExportCommon.Size = New System.Drawing.Size(104, 41)
		Me.chkExportCommon.TabIndex = 29
		Me.chkExportCommon.Text = "Export"
		Me.chkExportCommon.UseVisualStyleBackColor = False
		Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame2.Controls.Add(Me.cmdWhatIsPartialName)
		Me.Frame2.Controls.Add(Me.chkBlankAsDupe)
		Me.Frame2.Controls.Add(Me.cmdExplainTreatBlankAsDupe)
		Me.Frame2.Controls.Add(Me.chkIgnoreRuralAddress)
		Me.Frame2.Controls.Add(Me.chkPartialNames)
		Me.Frame2.Controls.Add(Me.txtPercent)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(355, 10)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(262, 247)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Options"
		Me.cmdWhatIsPartialName.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdWhatIsPartialName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdWhatIsPartialName.ForeColor = System.Drawing.Color.White
		Me.cmdWhatIsPartialName.Location = New System.Drawing.Point(149, 77)
		Me.cmdWhatIsPartialName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdWhatIsPartialName.Name = "cmdWhatIsPartialName"
		Me.cmdWhatIsPartialName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdWhatIsPartialName.Size = New System.Drawing.Size(22, 25)
		Me.cmdWhatIsPartialName.TabIndex = 33
		Me.cmdWhatIsPartialName.Text = "?"
		Me.cmdWhatIsPartialName.UseVisualStyleBackColor = False
		Me.chkBlankAsDupe.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkBlankAsDupe.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBlankAsDupe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBlankAsDupe.Location = New System.Drawing.Point(19, 148)
		Me.chkBlankAsDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkBlankAsDupe.Name = "chkBlankAsDupe"
		Me.chkBlankAsDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBlankAsDupe.Size = New System.Drawing.Size(208, 36)
		Me.chkBlankAsDupe.TabIndex = 32
		Me.chkBlankAsDupe.Text = "Blank names are NOT duplicate"
		Me.chkBlankAsDupe.UseVisualStyleBackColor = False
		Me.cmdExplainTreatBlankAsDupe.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdExplainTreatBlankAsDupe.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExplainTreatBlankAsDupe.ForeColor = System.Drawing.Color.White
		Me.cmdExplainTreatBlankAsDupe.Location = New System.Drawing.Point(233, 154)
		Me.cmdExplainTreatBlankAsDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdExplainTreatBlankAsDupe.Name = "cmdExplainTreatBlankAsDupe"
		Me.cmdExplainTreatBlankAsDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExplainTreatBlankAsDupe.Size = New System.Drawing.Size(22, 25)
		Me.cmdExplainTreatBlankAsDupe.TabIndex = 31
		Me.cmdExplainTreatBlankAsDupe.Text = "?"
		Me.cmdExplainTreatBlankAsDupe.UseVisualStyleBackColor = False
		Me.chkIgnoreRuralAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkIgnoreRuralAddress.Checked = True
		Me.chkIgnoreRuralAddress.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIgnoreRuralAddress.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIgnoreRuralAddress.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIgnoreRuralAddress.Location = New System.Drawing.Point(19, 98)
		Me.chkIgnoreRuralAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkIgnoreRuralAddress.Name = "chkIgnoreRuralAddress"
		Me.chkIgnoreRuralAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIgnoreRuralAddress.Size = New System.Drawing.Size(234, 50)
		Me.chkIgnoreRuralAddress.TabIndex = 16
		Me.chkIgnoreRuralAddress.Text = "Ignore Rural Address"
		Me.chkIgnoreRuralAddress.UseVisualStyleBackColor = False
		Me.chkPartialNames.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkPartialNames.Checked = True
		Me.chkPartialNames.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkPartialNames.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPartialNames.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPartialNames.Location = New System.Drawing.Point(19, 69)
		Me.chkPartialNames.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPartialNames.Name = "chkPartialNames"
		Me.chkPartialNames.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPartialNames.Size = New System.Drawing.Size(124, 41)
		Me.chkPartialNames.TabIndex = 15
		Me.chkPartialNames.Text = "Partial Names"
		Me.chkPartialNames.UseVisualStyleBackColor = False
		Me.txtPercent.AcceptsReturn = True
		Me.txtPercent.BackColor = System.Drawing.SystemColors.Window
		Me.txtPercent.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPercent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPercent.Location = New System.Drawing.Point(140, 30)
		Me.txtPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPercent.MaxLength = 0
		Me.txtPercent.Name = "txtPercent"
		Me.txtPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPercent.Size = New System.Drawing.Size(38, 23)
		Me.txtPercent.TabIndex = 13
		Me.txtPercent.Text = "75"
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(187, 30)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(21, 21)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "%"
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(122, 31)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Percent Match"
		Me.lblPriorityOrder.BackColor = System.Drawing.Color.Transparent
		Me.lblPriorityOrder.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPriorityOrder.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPriorityOrder.Location = New System.Drawing.Point(495, 266)
		Me.lblPriorityOrder.Name = "lblPriorityOrder"
		Me.lblPriorityOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPriorityOrder.Size = New System.Drawing.Size(104, 21)
		Me.lblPriorityOrder.TabIndex = 37
		Me.lblPriorityOrder.Text = "Priority Order"
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(Me.cmdPrevious)
		Me.Panel1.Controls.Add(Me.cmdCancel)
		Me.Panel1.Controls.Add(Me.cmdNext)
		Me.Panel1.Location = New System.Drawing.Point(0, 446)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(620, 44)
		Me.Panel1.TabIndex = 39
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(621, 491)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.chkDoQuickDupe)
		Me.Controls.Add(Me.cmdSetPriority)
		Me.Controls.Add(Me.cmbPriorityOrder)
		Me.Controls.Add(Me.chkDoCorrection)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.framCommonRecords)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.lblPriorityOrder)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormDuplicates"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Job Wizard - Remove Duplicates"
		Me.Frame3.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.framCommonRecords.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region 
End Class
