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
    Public WithEvents chkExportDuplicates As System.Windows.Forms.CheckBox
    Public WithEvents optDupesAndOriginal As System.Windows.Forms.RadioButton
    Public WithEvents optDupes As System.Windows.Forms.RadioButton
    Public WithEvents chkSaveDuplicateReport As System.Windows.Forms.CheckBox
    Public WithEvents chkDelete As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.chkExportDuplicates = New System.Windows.Forms.CheckBox()
        Me.optDupesAndOriginal = New System.Windows.Forms.RadioButton()
        Me.optDupes = New System.Windows.Forms.RadioButton()
        Me.chkSaveDuplicateReport = New System.Windows.Forms.CheckBox()
        Me.chkDelete = New System.Windows.Forms.CheckBox()
        Me.cmdSelectKillFile = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.chkBlankAsDupe = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreRuralAddress = New System.Windows.Forms.CheckBox()
        Me.chkPartialNames = New System.Windows.Forms.CheckBox()
        Me.txtPercent = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkNameLine3 = New System.Windows.Forms.CheckBox()
        Me.chkNameLine2 = New System.Windows.Forms.CheckBox()
        Me.chkNameLine1 = New System.Windows.Forms.CheckBox()
        Me.chkZipCode = New System.Windows.Forms.CheckBox()
        Me.chkState = New System.Windows.Forms.CheckBox()
        Me.chkCity = New System.Windows.Forms.CheckBox()
        Me.chkLastName = New System.Windows.Forms.CheckBox()
        Me.chkFirstName = New System.Windows.Forms.CheckBox()
        Me.chkAdd2 = New System.Windows.Forms.CheckBox()
        Me.chkAdd1 = New System.Windows.Forms.CheckBox()
        Me.framCommonRecords = New System.Windows.Forms.GroupBox()
        Me.lblSelectedKillFile = New System.Windows.Forms.Label()
        Me.chkSaveCommonReport = New System.Windows.Forms.CheckBox()
        Me.chkSubtract = New System.Windows.Forms.CheckBox()
        Me.chkExportCommon = New System.Windows.Forms.CheckBox()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.framCommonRecords.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame3.Controls.Add(Me.chkExportDuplicates)
        Me.Frame3.Controls.Add(Me.optDupesAndOriginal)
        Me.Frame3.Controls.Add(Me.optDupes)
        Me.Frame3.Controls.Add(Me.chkSaveDuplicateReport)
        Me.Frame3.Controls.Add(Me.chkDelete)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(9, 218)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(265, 149)
        Me.Frame3.TabIndex = 21
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Duplicates"
        '
        'chkExportDuplicates
        '
        Me.chkExportDuplicates.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExportDuplicates.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportDuplicates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportDuplicates.Location = New System.Drawing.Point(9, 56)
        Me.chkExportDuplicates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportDuplicates.Name = "chkExportDuplicates"
        Me.chkExportDuplicates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportDuplicates.Size = New System.Drawing.Size(150, 21)
        Me.chkExportDuplicates.TabIndex = 30
        Me.chkExportDuplicates.Text = "Export Duplicates"
        Me.chkExportDuplicates.UseVisualStyleBackColor = False
        '
        'optDupesAndOriginal
        '
        Me.optDupesAndOriginal.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optDupesAndOriginal.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDupesAndOriginal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDupesAndOriginal.Location = New System.Drawing.Point(28, 98)
        Me.optDupesAndOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDupesAndOriginal.Name = "optDupesAndOriginal"
        Me.optDupesAndOriginal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDupesAndOriginal.Size = New System.Drawing.Size(219, 40)
        Me.optDupesAndOriginal.TabIndex = 28
        Me.optDupesAndOriginal.TabStop = True
        Me.optDupesAndOriginal.Text = "Export Duplicates and the Original"
        Me.optDupesAndOriginal.UseVisualStyleBackColor = False
        '
        'optDupes
        '
        Me.optDupes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optDupes.Checked = True
        Me.optDupes.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDupes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDupes.Location = New System.Drawing.Point(28, 77)
        Me.optDupes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDupes.Name = "optDupes"
        Me.optDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDupes.Size = New System.Drawing.Size(219, 21)
        Me.optDupes.TabIndex = 27
        Me.optDupes.TabStop = True
        Me.optDupes.Text = "Export Duplicates"
        Me.optDupes.UseVisualStyleBackColor = False
        '
        'chkSaveDuplicateReport
        '
        Me.chkSaveDuplicateReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSaveDuplicateReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveDuplicateReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveDuplicateReport.Location = New System.Drawing.Point(137, 20)
        Me.chkSaveDuplicateReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSaveDuplicateReport.Name = "chkSaveDuplicateReport"
        Me.chkSaveDuplicateReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveDuplicateReport.Size = New System.Drawing.Size(110, 35)
        Me.chkSaveDuplicateReport.TabIndex = 24
        Me.chkSaveDuplicateReport.Text = "Save Report"
        Me.chkSaveDuplicateReport.UseVisualStyleBackColor = False
        '
        'chkDelete
        '
        Me.chkDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDelete.Location = New System.Drawing.Point(9, 27)
        Me.chkDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDelete.Size = New System.Drawing.Size(110, 21)
        Me.chkDelete.TabIndex = 23
        Me.chkDelete.Text = "Delete"
        Me.chkDelete.UseVisualStyleBackColor = False
        '
        'cmdSelectKillFile
        '
        Me.cmdSelectKillFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectKillFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectKillFile.ForeColor = System.Drawing.Color.White
        Me.cmdSelectKillFile.Location = New System.Drawing.Point(9, 99)
        Me.cmdSelectKillFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectKillFile.Name = "cmdSelectKillFile"
        Me.cmdSelectKillFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectKillFile.Size = New System.Drawing.Size(176, 34)
        Me.cmdSelectKillFile.TabIndex = 20
        Me.cmdSelectKillFile.Text = "Select Kill File"
        Me.cmdSelectKillFile.UseVisualStyleBackColor = False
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
        Me.cmdNext.TabIndex = 19
        Me.cmdNext.Text = "Next>"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 18
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrevious.ForeColor = System.Drawing.Color.White
        Me.cmdPrevious.Location = New System.Drawing.Point(208, 375)
        Me.cmdPrevious.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrevious.Size = New System.Drawing.Size(85, 31)
        Me.cmdPrevious.TabIndex = 17
        Me.cmdPrevious.Text = "<Back"
        Me.cmdPrevious.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame2.Controls.Add(Me.chkBlankAsDupe)
        Me.Frame2.Controls.Add(Me.chkIgnoreRuralAddress)
        Me.Frame2.Controls.Add(Me.chkPartialNames)
        Me.Frame2.Controls.Add(Me.txtPercent)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(280, 4)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(195, 177)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Options"
        '
        'chkBlankAsDupe
        '
        Me.chkBlankAsDupe.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkBlankAsDupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBlankAsDupe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBlankAsDupe.Location = New System.Drawing.Point(9, 136)
        Me.chkBlankAsDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBlankAsDupe.Name = "chkBlankAsDupe"
        Me.chkBlankAsDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBlankAsDupe.Size = New System.Drawing.Size(176, 36)
        Me.chkBlankAsDupe.TabIndex = 34
        Me.chkBlankAsDupe.Text = "Blank names are NOT duplicate"
        Me.chkBlankAsDupe.UseVisualStyleBackColor = False
        '
        'chkIgnoreRuralAddress
        '
        Me.chkIgnoreRuralAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkIgnoreRuralAddress.Checked = True
        Me.chkIgnoreRuralAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreRuralAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreRuralAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreRuralAddress.Location = New System.Drawing.Point(9, 91)
        Me.chkIgnoreRuralAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIgnoreRuralAddress.Name = "chkIgnoreRuralAddress"
        Me.chkIgnoreRuralAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreRuralAddress.Size = New System.Drawing.Size(183, 50)
        Me.chkIgnoreRuralAddress.TabIndex = 16
        Me.chkIgnoreRuralAddress.Text = "Ignore Rural Address"
        Me.chkIgnoreRuralAddress.UseVisualStyleBackColor = False
        '
        'chkPartialNames
        '
        Me.chkPartialNames.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPartialNames.Checked = True
        Me.chkPartialNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPartialNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPartialNames.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPartialNames.Location = New System.Drawing.Point(9, 56)
        Me.chkPartialNames.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPartialNames.Name = "chkPartialNames"
        Me.chkPartialNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPartialNames.Size = New System.Drawing.Size(183, 41)
        Me.chkPartialNames.TabIndex = 15
        Me.chkPartialNames.Text = "Partial Names"
        Me.chkPartialNames.UseVisualStyleBackColor = False
        '
        'txtPercent
        '
        Me.txtPercent.AcceptsReturn = True
        Me.txtPercent.BackColor = System.Drawing.SystemColors.Window
        Me.txtPercent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPercent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPercent.Location = New System.Drawing.Point(137, 29)
        Me.txtPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPercent.MaxLength = 0
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPercent.Size = New System.Drawing.Size(38, 23)
        Me.txtPercent.TabIndex = 13
        Me.txtPercent.Text = "75"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(174, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(18, 21)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "%"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(122, 45)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Percent Match"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame1.Controls.Add(Me.chkNameLine3)
        Me.Frame1.Controls.Add(Me.chkNameLine2)
        Me.Frame1.Controls.Add(Me.chkNameLine1)
        Me.Frame1.Controls.Add(Me.chkZipCode)
        Me.Frame1.Controls.Add(Me.chkState)
        Me.Frame1.Controls.Add(Me.chkCity)
        Me.Frame1.Controls.Add(Me.chkLastName)
        Me.Frame1.Controls.Add(Me.chkFirstName)
        Me.Frame1.Controls.Add(Me.chkAdd2)
        Me.Frame1.Controls.Add(Me.chkAdd1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 4)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(265, 206)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Criteria"
        '
        'chkNameLine3
        '
        Me.chkNameLine3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkNameLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNameLine3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNameLine3.Location = New System.Drawing.Point(137, 182)
        Me.chkNameLine3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNameLine3.Name = "chkNameLine3"
        Me.chkNameLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNameLine3.Size = New System.Drawing.Size(110, 21)
        Me.chkNameLine3.TabIndex = 11
        Me.chkNameLine3.Text = "Name Line 3"
        Me.chkNameLine3.UseVisualStyleBackColor = False
        '
        'chkNameLine2
        '
        Me.chkNameLine2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkNameLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNameLine2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNameLine2.Location = New System.Drawing.Point(137, 151)
        Me.chkNameLine2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNameLine2.Name = "chkNameLine2"
        Me.chkNameLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNameLine2.Size = New System.Drawing.Size(110, 21)
        Me.chkNameLine2.TabIndex = 10
        Me.chkNameLine2.Text = "Name Line 2"
        Me.chkNameLine2.UseVisualStyleBackColor = False
        '
        'chkNameLine1
        '
        Me.chkNameLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkNameLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNameLine1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNameLine1.Location = New System.Drawing.Point(137, 120)
        Me.chkNameLine1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNameLine1.Name = "chkNameLine1"
        Me.chkNameLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNameLine1.Size = New System.Drawing.Size(110, 21)
        Me.chkNameLine1.TabIndex = 9
        Me.chkNameLine1.Text = "Name Line 1"
        Me.chkNameLine1.UseVisualStyleBackColor = False
        '
        'chkZipCode
        '
        Me.chkZipCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkZipCode.Checked = True
        Me.chkZipCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkZipCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkZipCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkZipCode.Location = New System.Drawing.Point(137, 77)
        Me.chkZipCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkZipCode.Name = "chkZipCode"
        Me.chkZipCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkZipCode.Size = New System.Drawing.Size(110, 21)
        Me.chkZipCode.TabIndex = 8
        Me.chkZipCode.Text = "Zipcode"
        Me.chkZipCode.UseVisualStyleBackColor = False
        '
        'chkState
        '
        Me.chkState.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkState.Checked = True
        Me.chkState.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkState.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkState.Location = New System.Drawing.Point(137, 56)
        Me.chkState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkState.Name = "chkState"
        Me.chkState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkState.Size = New System.Drawing.Size(110, 21)
        Me.chkState.TabIndex = 7
        Me.chkState.Text = "State"
        Me.chkState.UseVisualStyleBackColor = False
        '
        'chkCity
        '
        Me.chkCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCity.Location = New System.Drawing.Point(137, 35)
        Me.chkCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCity.Name = "chkCity"
        Me.chkCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCity.Size = New System.Drawing.Size(110, 21)
        Me.chkCity.TabIndex = 6
        Me.chkCity.Text = "City"
        Me.chkCity.UseVisualStyleBackColor = False
        '
        'chkLastName
        '
        Me.chkLastName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkLastName.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLastName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLastName.Location = New System.Drawing.Point(9, 146)
        Me.chkLastName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLastName.Name = "chkLastName"
        Me.chkLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLastName.Size = New System.Drawing.Size(110, 31)
        Me.chkLastName.TabIndex = 5
        Me.chkLastName.Text = "Last Name"
        Me.chkLastName.UseVisualStyleBackColor = False
        '
        'chkFirstName
        '
        Me.chkFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFirstName.Location = New System.Drawing.Point(9, 115)
        Me.chkFirstName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFirstName.Name = "chkFirstName"
        Me.chkFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFirstName.Size = New System.Drawing.Size(110, 31)
        Me.chkFirstName.TabIndex = 4
        Me.chkFirstName.Text = "First Name"
        Me.chkFirstName.UseVisualStyleBackColor = False
        '
        'chkAdd2
        '
        Me.chkAdd2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAdd2.Checked = True
        Me.chkAdd2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdd2.Location = New System.Drawing.Point(9, 69)
        Me.chkAdd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAdd2.Name = "chkAdd2"
        Me.chkAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdd2.Size = New System.Drawing.Size(110, 31)
        Me.chkAdd2.TabIndex = 3
        Me.chkAdd2.Text = "Address 2"
        Me.chkAdd2.UseVisualStyleBackColor = False
        '
        'chkAdd1
        '
        Me.chkAdd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAdd1.Checked = True
        Me.chkAdd1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdd1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdd1.Location = New System.Drawing.Point(9, 30)
        Me.chkAdd1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAdd1.Name = "chkAdd1"
        Me.chkAdd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdd1.Size = New System.Drawing.Size(110, 31)
        Me.chkAdd1.TabIndex = 2
        Me.chkAdd1.Text = "Address 1"
        Me.chkAdd1.UseVisualStyleBackColor = False
        '
        'framCommonRecords
        '
        Me.framCommonRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.framCommonRecords.Controls.Add(Me.lblSelectedKillFile)
        Me.framCommonRecords.Controls.Add(Me.chkSaveCommonReport)
        Me.framCommonRecords.Controls.Add(Me.cmdSelectKillFile)
        Me.framCommonRecords.Controls.Add(Me.chkSubtract)
        Me.framCommonRecords.Controls.Add(Me.chkExportCommon)
        Me.framCommonRecords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framCommonRecords.Location = New System.Drawing.Point(280, 189)
        Me.framCommonRecords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.framCommonRecords.Name = "framCommonRecords"
        Me.framCommonRecords.Padding = New System.Windows.Forms.Padding(0)
        Me.framCommonRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framCommonRecords.Size = New System.Drawing.Size(195, 178)
        Me.framCommonRecords.TabIndex = 22
        Me.framCommonRecords.TabStop = False
        Me.framCommonRecords.Text = "Common Records"
        '
        'lblSelectedKillFile
        '
        Me.lblSelectedKillFile.Location = New System.Drawing.Point(9, 137)
        Me.lblSelectedKillFile.Name = "lblSelectedKillFile"
        Me.lblSelectedKillFile.Size = New System.Drawing.Size(183, 35)
        Me.lblSelectedKillFile.TabIndex = 30
        '
        'chkSaveCommonReport
        '
        Me.chkSaveCommonReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSaveCommonReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveCommonReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveCommonReport.Location = New System.Drawing.Point(9, 78)
        Me.chkSaveCommonReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSaveCommonReport.Name = "chkSaveCommonReport"
        Me.chkSaveCommonReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveCommonReport.Size = New System.Drawing.Size(166, 21)
        Me.chkSaveCommonReport.TabIndex = 26
        Me.chkSaveCommonReport.Text = "Save Report"
        Me.chkSaveCommonReport.UseVisualStyleBackColor = False
        '
        'chkSubtract
        '
        Me.chkSubtract.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSubtract.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSubtract.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSubtract.Location = New System.Drawing.Point(9, 20)
        Me.chkSubtract.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSubtract.Name = "chkSubtract"
        Me.chkSubtract.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSubtract.Size = New System.Drawing.Size(166, 21)
        Me.chkSubtract.TabIndex = 25
        Me.chkSubtract.Text = "Subtract"
        Me.chkSubtract.UseVisualStyleBackColor = False
        '
        'chkExportCommon
        '
        Me.chkExportCommon.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExportCommon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportCommon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportCommon.Location = New System.Drawing.Point(9, 49)
        Me.chkExportCommon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportCommon.Name = "chkExportCommon"
        Me.chkExportCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportCommon.Size = New System.Drawing.Size(166, 21)
        Me.chkExportCommon.TabIndex = 29
        Me.chkExportCommon.Text = "Export"
        Me.chkExportCommon.UseVisualStyleBackColor = False
        '
        'FormDuplicates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(478, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.framCommonRecords)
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
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Job Wizard - Remove Duplicates"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.framCommonRecords.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdSelectKillFile As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdPrevious As System.Windows.Forms.Button
    Public WithEvents chkIgnoreRuralAddress As System.Windows.Forms.CheckBox
    Public WithEvents chkPartialNames As System.Windows.Forms.CheckBox
    Public WithEvents txtPercent As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkNameLine3 As System.Windows.Forms.CheckBox
    Public WithEvents chkNameLine2 As System.Windows.Forms.CheckBox
    Public WithEvents chkNameLine1 As System.Windows.Forms.CheckBox
    Public WithEvents chkZipCode As System.Windows.Forms.CheckBox
    Public WithEvents chkState As System.Windows.Forms.CheckBox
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
    Friend WithEvents lblSelectedKillFile As System.Windows.Forms.Label
    Public WithEvents chkBlankAsDupe As System.Windows.Forms.CheckBox
#End Region
End Class
