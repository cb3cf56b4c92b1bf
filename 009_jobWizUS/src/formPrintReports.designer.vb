<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrintReports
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
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lstPrinters As System.Windows.Forms.ComboBox
	Public WithEvents txtValidationCopies As System.Windows.Forms.TextBox
	Public WithEvents txtStatmentCopies As System.Windows.Forms.TextBox
	Public WithEvents txtCass3553Copies As System.Windows.Forms.TextBox
	Public WithEvents chkValidationReport As System.Windows.Forms.CheckBox
	Public WithEvents chkStatementOfMailing As System.Windows.Forms.CheckBox
	Public WithEvents cmbTray As System.Windows.Forms.ComboBox
	Public WithEvents txtQualificationCopies As System.Windows.Forms.TextBox
	Public WithEvents txtPostageStatementsCopies As System.Windows.Forms.TextBox
	Public WithEvents chkQualificationReport As System.Windows.Forms.CheckBox
	Public WithEvents chkPostageStatements As System.Windows.Forms.CheckBox
	Public WithEvents chkCass3553 As System.Windows.Forms.CheckBox
	Public WithEvents lblNumberOfCopies As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtValidation As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowseValidation As System.Windows.Forms.Button
	Public WithEvents txtQualifcation As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowseQualifcation As System.Windows.Forms.Button
	Public WithEvents txtPostage As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowsePostage As System.Windows.Forms.Button
	Public WithEvents txtStatementOfMailing As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowseStatementOfMail As System.Windows.Forms.Button
	Public WithEvents txtCASS As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowseCASS As System.Windows.Forms.Button
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents frmSavePDF As System.Windows.Forms.GroupBox
	Public WithEvents _optYesNo_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optYesNo_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optYesNo_0 As System.Windows.Forms.RadioButton
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdBack As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.Frame2 = New System.Windows.Forms.GroupBox
Me.Label8 = New System.Windows.Forms.Label
Me.lstPrinters = New System.Windows.Forms.ComboBox
Me.txtValidationCopies = New System.Windows.Forms.TextBox
Me.txtStatmentCopies = New System.Windows.Forms.TextBox
Me.txtCass3553Copies = New System.Windows.Forms.TextBox
Me.chkValidationReport = New System.Windows.Forms.CheckBox
Me.chkStatementOfMailing = New System.Windows.Forms.CheckBox
Me.cmbTray = New System.Windows.Forms.ComboBox
Me.txtQualificationCopies = New System.Windows.Forms.TextBox
Me.txtPostageStatementsCopies = New System.Windows.Forms.TextBox
Me.chkQualificationReport = New System.Windows.Forms.CheckBox
Me.chkPostageStatements = New System.Windows.Forms.CheckBox
Me.chkCass3553 = New System.Windows.Forms.CheckBox
Me.lblNumberOfCopies = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.Label1 = New System.Windows.Forms.Label
Me.frmSavePDF = New System.Windows.Forms.GroupBox
Me.txtValidation = New System.Windows.Forms.TextBox
Me.cmdBrowseValidation = New System.Windows.Forms.Button
Me.txtQualifcation = New System.Windows.Forms.TextBox
Me.cmdBrowseQualifcation = New System.Windows.Forms.Button
Me.txtPostage = New System.Windows.Forms.TextBox
Me.cmdBrowsePostage = New System.Windows.Forms.Button
Me.txtStatementOfMailing = New System.Windows.Forms.TextBox
Me.cmdBrowseStatementOfMail = New System.Windows.Forms.Button
Me.txtCASS = New System.Windows.Forms.TextBox
Me.cmdBrowseCASS = New System.Windows.Forms.Button
Me.Label7 = New System.Windows.Forms.Label
Me.Label6 = New System.Windows.Forms.Label
Me.Label5 = New System.Windows.Forms.Label
Me.Label4 = New System.Windows.Forms.Label
Me.Label3 = New System.Windows.Forms.Label
Me.Frame1 = New System.Windows.Forms.GroupBox
Me._optYesNo_1 = New System.Windows.Forms.RadioButton
Me._optYesNo_2 = New System.Windows.Forms.RadioButton
Me._optYesNo_0 = New System.Windows.Forms.RadioButton
Me.lblInstructions = New System.Windows.Forms.Label
Me.cmdNext = New System.Windows.Forms.Button
Me.cmdCancel = New System.Windows.Forms.Button
Me.cmdBack = New System.Windows.Forms.Button
Me.Frame2.SuspendLayout()
Me.frmSavePDF.SuspendLayout()
Me.Frame1.SuspendLayout()
Me.SuspendLayout()
'
'Frame2
'
Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Frame2.Controls.Add(Me.Label8)
Me.Frame2.Controls.Add(Me.lstPrinters)
Me.Frame2.Controls.Add(Me.txtValidationCopies)
Me.Frame2.Controls.Add(Me.txtStatmentCopies)
Me.Frame2.Controls.Add(Me.txtCass3553Copies)
Me.Frame2.Controls.Add(Me.chkValidationReport)
Me.Frame2.Controls.Add(Me.chkStatementOfMailing)
Me.Frame2.Controls.Add(Me.cmbTray)
Me.Frame2.Controls.Add(Me.txtQualificationCopies)
Me.Frame2.Controls.Add(Me.txtPostageStatementsCopies)
Me.Frame2.Controls.Add(Me.chkQualificationReport)
Me.Frame2.Controls.Add(Me.chkPostageStatements)
Me.Frame2.Controls.Add(Me.chkCass3553)
Me.Frame2.Controls.Add(Me.lblNumberOfCopies)
Me.Frame2.Controls.Add(Me.Label2)
Me.Frame2.Controls.Add(Me.Label1)
Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame2.Location = New System.Drawing.Point(2, 2)
Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.Frame2.Name = "Frame2"
Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame2.Size = New System.Drawing.Size(481, 184)
Me.Frame2.TabIndex = 24
Me.Frame2.TabStop = False
Me.Frame2.Text = "Print Reports"
'
'Label8
'
Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.Location = New System.Drawing.Point(395, 15)
Me.Label8.Name = "Label8"
Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label8.Size = New System.Drawing.Size(70, 20)
Me.Label8.TabIndex = 40
Me.Label8.Text = "Copies"
Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
'
'lstPrinters
'
Me.lstPrinters.BackColor = System.Drawing.SystemColors.Window
Me.lstPrinters.Cursor = System.Windows.Forms.Cursors.Default
Me.lstPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.lstPrinters.ForeColor = System.Drawing.SystemColors.WindowText
Me.lstPrinters.Location = New System.Drawing.Point(17, 151)
Me.lstPrinters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.lstPrinters.Name = "lstPrinters"
Me.lstPrinters.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lstPrinters.Size = New System.Drawing.Size(213, 24)
Me.lstPrinters.TabIndex = 36
'
'txtValidationCopies
'
Me.txtValidationCopies.AcceptsReturn = True
Me.txtValidationCopies.BackColor = System.Drawing.SystemColors.Window
Me.txtValidationCopies.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtValidationCopies.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtValidationCopies.Location = New System.Drawing.Point(202, 36)
Me.txtValidationCopies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtValidationCopies.MaxLength = 0
Me.txtValidationCopies.Name = "txtValidationCopies"
Me.txtValidationCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtValidationCopies.Size = New System.Drawing.Size(28, 23)
Me.txtValidationCopies.TabIndex = 35
Me.txtValidationCopies.Text = "1"
'
'txtStatmentCopies
'
Me.txtStatmentCopies.AcceptsReturn = True
Me.txtStatmentCopies.BackColor = System.Drawing.SystemColors.Window
Me.txtStatmentCopies.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtStatmentCopies.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtStatmentCopies.Location = New System.Drawing.Point(437, 92)
Me.txtStatmentCopies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtStatmentCopies.MaxLength = 0
Me.txtStatmentCopies.Name = "txtStatmentCopies"
Me.txtStatmentCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtStatmentCopies.Size = New System.Drawing.Size(28, 23)
Me.txtStatmentCopies.TabIndex = 34
Me.txtStatmentCopies.Text = "1"
'
'txtCass3553Copies
'
Me.txtCass3553Copies.AcceptsReturn = True
Me.txtCass3553Copies.BackColor = System.Drawing.SystemColors.Window
Me.txtCass3553Copies.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtCass3553Copies.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtCass3553Copies.Location = New System.Drawing.Point(202, 64)
Me.txtCass3553Copies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtCass3553Copies.MaxLength = 0
Me.txtCass3553Copies.Name = "txtCass3553Copies"
Me.txtCass3553Copies.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtCass3553Copies.Size = New System.Drawing.Size(28, 23)
Me.txtCass3553Copies.TabIndex = 33
Me.txtCass3553Copies.Text = "1"
'
'chkValidationReport
'
Me.chkValidationReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.chkValidationReport.Checked = True
Me.chkValidationReport.CheckState = System.Windows.Forms.CheckState.Checked
Me.chkValidationReport.Cursor = System.Windows.Forms.Cursors.Default
Me.chkValidationReport.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkValidationReport.Location = New System.Drawing.Point(17, 37)
Me.chkValidationReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.chkValidationReport.Name = "chkValidationReport"
Me.chkValidationReport.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkValidationReport.Size = New System.Drawing.Size(182, 21)
Me.chkValidationReport.TabIndex = 32
Me.chkValidationReport.Text = "Validation Report"
Me.chkValidationReport.UseVisualStyleBackColor = False
'
'chkStatementOfMailing
'
Me.chkStatementOfMailing.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.chkStatementOfMailing.Checked = True
Me.chkStatementOfMailing.CheckState = System.Windows.Forms.CheckState.Checked
Me.chkStatementOfMailing.Cursor = System.Windows.Forms.Cursors.Default
Me.chkStatementOfMailing.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkStatementOfMailing.Location = New System.Drawing.Point(252, 93)
Me.chkStatementOfMailing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.chkStatementOfMailing.Name = "chkStatementOfMailing"
Me.chkStatementOfMailing.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkStatementOfMailing.Size = New System.Drawing.Size(182, 21)
Me.chkStatementOfMailing.TabIndex = 31
Me.chkStatementOfMailing.Text = "Statement of Mailing"
Me.chkStatementOfMailing.UseVisualStyleBackColor = False
'
'cmbTray
'
Me.cmbTray.BackColor = System.Drawing.SystemColors.Window
Me.cmbTray.Cursor = System.Windows.Forms.Cursors.Default
Me.cmbTray.ForeColor = System.Drawing.SystemColors.WindowText
Me.cmbTray.Location = New System.Drawing.Point(252, 151)
Me.cmbTray.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.cmbTray.Name = "cmbTray"
Me.cmbTray.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmbTray.Size = New System.Drawing.Size(213, 24)
Me.cmbTray.TabIndex = 30
Me.cmbTray.Text = " "
'
'txtQualificationCopies
'
Me.txtQualificationCopies.AcceptsReturn = True
Me.txtQualificationCopies.BackColor = System.Drawing.SystemColors.Window
Me.txtQualificationCopies.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtQualificationCopies.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtQualificationCopies.Location = New System.Drawing.Point(437, 36)
Me.txtQualificationCopies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtQualificationCopies.MaxLength = 0
Me.txtQualificationCopies.Name = "txtQualificationCopies"
Me.txtQualificationCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtQualificationCopies.Size = New System.Drawing.Size(28, 23)
Me.txtQualificationCopies.TabIndex = 29
Me.txtQualificationCopies.Text = "1"
'
'txtPostageStatementsCopies
'
Me.txtPostageStatementsCopies.AcceptsReturn = True
Me.txtPostageStatementsCopies.BackColor = System.Drawing.SystemColors.Window
Me.txtPostageStatementsCopies.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtPostageStatementsCopies.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtPostageStatementsCopies.Location = New System.Drawing.Point(437, 64)
Me.txtPostageStatementsCopies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtPostageStatementsCopies.MaxLength = 0
Me.txtPostageStatementsCopies.Name = "txtPostageStatementsCopies"
Me.txtPostageStatementsCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtPostageStatementsCopies.Size = New System.Drawing.Size(28, 23)
Me.txtPostageStatementsCopies.TabIndex = 28
Me.txtPostageStatementsCopies.Text = "1"
'
'chkQualificationReport
'
Me.chkQualificationReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.chkQualificationReport.Checked = True
Me.chkQualificationReport.CheckState = System.Windows.Forms.CheckState.Checked
Me.chkQualificationReport.Cursor = System.Windows.Forms.Cursors.Default
Me.chkQualificationReport.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkQualificationReport.Location = New System.Drawing.Point(252, 37)
Me.chkQualificationReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.chkQualificationReport.Name = "chkQualificationReport"
Me.chkQualificationReport.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkQualificationReport.Size = New System.Drawing.Size(182, 21)
Me.chkQualificationReport.TabIndex = 27
Me.chkQualificationReport.Text = "Qualification Report"
Me.chkQualificationReport.UseVisualStyleBackColor = False
'
'chkPostageStatements
'
Me.chkPostageStatements.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.chkPostageStatements.Checked = True
Me.chkPostageStatements.CheckState = System.Windows.Forms.CheckState.Checked
Me.chkPostageStatements.Cursor = System.Windows.Forms.Cursors.Default
Me.chkPostageStatements.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkPostageStatements.Location = New System.Drawing.Point(252, 65)
Me.chkPostageStatements.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.chkPostageStatements.Name = "chkPostageStatements"
Me.chkPostageStatements.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkPostageStatements.Size = New System.Drawing.Size(182, 21)
Me.chkPostageStatements.TabIndex = 26
Me.chkPostageStatements.Text = "Postage Statements"
Me.chkPostageStatements.UseVisualStyleBackColor = False
'
'chkCass3553
'
Me.chkCass3553.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.chkCass3553.Checked = True
Me.chkCass3553.CheckState = System.Windows.Forms.CheckState.Checked
Me.chkCass3553.Cursor = System.Windows.Forms.Cursors.Default
Me.chkCass3553.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkCass3553.Location = New System.Drawing.Point(17, 65)
Me.chkCass3553.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.chkCass3553.Name = "chkCass3553"
Me.chkCass3553.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkCass3553.Size = New System.Drawing.Size(182, 21)
Me.chkCass3553.TabIndex = 25
Me.chkCass3553.Text = "CASS 3553"
Me.chkCass3553.UseVisualStyleBackColor = False
'
'lblNumberOfCopies
'
Me.lblNumberOfCopies.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.lblNumberOfCopies.Cursor = System.Windows.Forms.Cursors.Default
Me.lblNumberOfCopies.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblNumberOfCopies.Location = New System.Drawing.Point(160, 15)
Me.lblNumberOfCopies.Name = "lblNumberOfCopies"
Me.lblNumberOfCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblNumberOfCopies.Size = New System.Drawing.Size(70, 20)
Me.lblNumberOfCopies.TabIndex = 39
Me.lblNumberOfCopies.Text = "Copies"
Me.lblNumberOfCopies.TextAlign = System.Drawing.ContentAlignment.MiddleRight
'
'Label2
'
Me.Label2.BackColor = System.Drawing.Color.Transparent
Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label2.Location = New System.Drawing.Point(252, 132)
Me.Label2.Name = "Label2"
Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label2.Size = New System.Drawing.Size(213, 21)
Me.Label2.TabIndex = 38
Me.Label2.Text = "Printer Tray"
'
'Label1
'
Me.Label1.BackColor = System.Drawing.Color.Transparent
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Location = New System.Drawing.Point(17, 132)
Me.Label1.Name = "Label1"
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.Size = New System.Drawing.Size(213, 21)
Me.Label1.TabIndex = 37
Me.Label1.Text = "Select a printer to print to"
'
'frmSavePDF
'
Me.frmSavePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.frmSavePDF.Controls.Add(Me.txtValidation)
Me.frmSavePDF.Controls.Add(Me.cmdBrowseValidation)
Me.frmSavePDF.Controls.Add(Me.txtQualifcation)
Me.frmSavePDF.Controls.Add(Me.cmdBrowseQualifcation)
Me.frmSavePDF.Controls.Add(Me.txtPostage)
Me.frmSavePDF.Controls.Add(Me.cmdBrowsePostage)
Me.frmSavePDF.Controls.Add(Me.txtStatementOfMailing)
Me.frmSavePDF.Controls.Add(Me.cmdBrowseStatementOfMail)
Me.frmSavePDF.Controls.Add(Me.txtCASS)
Me.frmSavePDF.Controls.Add(Me.cmdBrowseCASS)
Me.frmSavePDF.Controls.Add(Me.Label7)
Me.frmSavePDF.Controls.Add(Me.Label6)
Me.frmSavePDF.Controls.Add(Me.Label5)
Me.frmSavePDF.Controls.Add(Me.Label4)
Me.frmSavePDF.Controls.Add(Me.Label3)
Me.frmSavePDF.ForeColor = System.Drawing.SystemColors.ControlText
Me.frmSavePDF.Location = New System.Drawing.Point(2, 194)
Me.frmSavePDF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.frmSavePDF.Name = "frmSavePDF"
Me.frmSavePDF.Padding = New System.Windows.Forms.Padding(0)
Me.frmSavePDF.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.frmSavePDF.Size = New System.Drawing.Size(481, 173)
Me.frmSavePDF.TabIndex = 8
Me.frmSavePDF.TabStop = False
Me.frmSavePDF.Text = "Save Reports to PDF"
'
'txtValidation
'
Me.txtValidation.AcceptsReturn = True
Me.txtValidation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.txtValidation.BackColor = System.Drawing.SystemColors.Window
Me.txtValidation.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtValidation.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtValidation.Location = New System.Drawing.Point(152, 31)
Me.txtValidation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtValidation.MaxLength = 0
Me.txtValidation.Name = "txtValidation"
Me.txtValidation.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtValidation.Size = New System.Drawing.Size(286, 23)
Me.txtValidation.TabIndex = 18
'
'cmdBrowseValidation
'
Me.cmdBrowseValidation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.cmdBrowseValidation.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
Me.cmdBrowseValidation.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdBrowseValidation.ForeColor = System.Drawing.Color.White
Me.cmdBrowseValidation.Location = New System.Drawing.Point(444, 31)
Me.cmdBrowseValidation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.cmdBrowseValidation.Name = "cmdBrowseValidation"
Me.cmdBrowseValidation.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdBrowseValidation.Size = New System.Drawing.Size(31, 23)
Me.cmdBrowseValidation.TabIndex = 17
Me.cmdBrowseValidation.Text = "..."
Me.cmdBrowseValidation.UseVisualStyleBackColor = False
'
'txtQualifcation
'
Me.txtQualifcation.AcceptsReturn = True
Me.txtQualifcation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.txtQualifcation.BackColor = System.Drawing.SystemColors.Window
Me.txtQualifcation.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtQualifcation.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtQualifcation.Location = New System.Drawing.Point(152, 59)
Me.txtQualifcation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtQualifcation.MaxLength = 0
Me.txtQualifcation.Name = "txtQualifcation"
Me.txtQualifcation.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtQualifcation.Size = New System.Drawing.Size(286, 23)
Me.txtQualifcation.TabIndex = 16
'
'cmdBrowseQualifcation
'
Me.cmdBrowseQualifcation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.cmdBrowseQualifcation.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
Me.cmdBrowseQualifcation.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdBrowseQualifcation.ForeColor = System.Drawing.Color.White
Me.cmdBrowseQualifcation.Location = New System.Drawing.Point(443, 59)
Me.cmdBrowseQualifcation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.cmdBrowseQualifcation.Name = "cmdBrowseQualifcation"
Me.cmdBrowseQualifcation.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdBrowseQualifcation.Size = New System.Drawing.Size(31, 23)
Me.cmdBrowseQualifcation.TabIndex = 15
Me.cmdBrowseQualifcation.Text = "..."
Me.cmdBrowseQualifcation.UseVisualStyleBackColor = False
'
'txtPostage
'
Me.txtPostage.AcceptsReturn = True
Me.txtPostage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.txtPostage.BackColor = System.Drawing.SystemColors.Window
Me.txtPostage.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtPostage.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtPostage.Location = New System.Drawing.Point(152, 87)
Me.txtPostage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtPostage.MaxLength = 0
Me.txtPostage.Name = "txtPostage"
Me.txtPostage.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtPostage.Size = New System.Drawing.Size(286, 23)
Me.txtPostage.TabIndex = 14
'
'cmdBrowsePostage
'
Me.cmdBrowsePostage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.cmdBrowsePostage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
Me.cmdBrowsePostage.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdBrowsePostage.ForeColor = System.Drawing.Color.White
Me.cmdBrowsePostage.Location = New System.Drawing.Point(443, 87)
Me.cmdBrowsePostage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.cmdBrowsePostage.Name = "cmdBrowsePostage"
Me.cmdBrowsePostage.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdBrowsePostage.Size = New System.Drawing.Size(31, 23)
Me.cmdBrowsePostage.TabIndex = 13
Me.cmdBrowsePostage.Text = "..."
Me.cmdBrowsePostage.UseVisualStyleBackColor = False
'
'txtStatementOfMailing
'
Me.txtStatementOfMailing.AcceptsReturn = True
Me.txtStatementOfMailing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.txtStatementOfMailing.BackColor = System.Drawing.SystemColors.Window
Me.txtStatementOfMailing.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtStatementOfMailing.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtStatementOfMailing.Location = New System.Drawing.Point(152, 115)
Me.txtStatementOfMailing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtStatementOfMailing.MaxLength = 0
Me.txtStatementOfMailing.Name = "txtStatementOfMailing"
Me.txtStatementOfMailing.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtStatementOfMailing.Size = New System.Drawing.Size(286, 23)
Me.txtStatementOfMailing.TabIndex = 12
'
'cmdBrowseStatementOfMail
'
Me.cmdBrowseStatementOfMail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.cmdBrowseStatementOfMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
Me.cmdBrowseStatementOfMail.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdBrowseStatementOfMail.ForeColor = System.Drawing.Color.White
Me.cmdBrowseStatementOfMail.Location = New System.Drawing.Point(443, 115)
Me.cmdBrowseStatementOfMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.cmdBrowseStatementOfMail.Name = "cmdBrowseStatementOfMail"
Me.cmdBrowseStatementOfMail.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdBrowseStatementOfMail.Size = New System.Drawing.Size(31, 23)
Me.cmdBrowseStatementOfMail.TabIndex = 11
Me.cmdBrowseStatementOfMail.Text = "..."
Me.cmdBrowseStatementOfMail.UseVisualStyleBackColor = False
'
'txtCASS
'
Me.txtCASS.AcceptsReturn = True
Me.txtCASS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.txtCASS.BackColor = System.Drawing.SystemColors.Window
Me.txtCASS.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtCASS.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtCASS.Location = New System.Drawing.Point(152, 143)
Me.txtCASS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.txtCASS.MaxLength = 0
Me.txtCASS.Name = "txtCASS"
Me.txtCASS.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtCASS.Size = New System.Drawing.Size(286, 23)
Me.txtCASS.TabIndex = 10
'
'cmdBrowseCASS
'
Me.cmdBrowseCASS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.cmdBrowseCASS.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
Me.cmdBrowseCASS.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdBrowseCASS.ForeColor = System.Drawing.Color.White
Me.cmdBrowseCASS.Location = New System.Drawing.Point(443, 143)
Me.cmdBrowseCASS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.cmdBrowseCASS.Name = "cmdBrowseCASS"
Me.cmdBrowseCASS.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdBrowseCASS.Size = New System.Drawing.Size(31, 23)
Me.cmdBrowseCASS.TabIndex = 9
Me.cmdBrowseCASS.Text = "..."
Me.cmdBrowseCASS.UseVisualStyleBackColor = False
'
'Label7
'
Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label7.Location = New System.Drawing.Point(6, 116)
Me.Label7.Name = "Label7"
Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label7.Size = New System.Drawing.Size(137, 20)
Me.Label7.TabIndex = 23
Me.Label7.Text = "Statement of Mailing"
'
'Label6
'
Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label6.Location = New System.Drawing.Point(6, 144)
Me.Label6.Name = "Label6"
Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label6.Size = New System.Drawing.Size(137, 20)
Me.Label6.TabIndex = 22
Me.Label6.Text = "CASS 3553"
'
'Label5
'
Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label5.Location = New System.Drawing.Point(6, 88)
Me.Label5.Name = "Label5"
Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label5.Size = New System.Drawing.Size(137, 20)
Me.Label5.TabIndex = 21
Me.Label5.Text = "Postage Statements"
'
'Label4
'
Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label4.Location = New System.Drawing.Point(6, 60)
Me.Label4.Name = "Label4"
Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label4.Size = New System.Drawing.Size(137, 20)
Me.Label4.TabIndex = 20
Me.Label4.Text = "Qualification Report"
'
'Label3
'
Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label3.Location = New System.Drawing.Point(7, 32)
Me.Label3.Name = "Label3"
Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label3.Size = New System.Drawing.Size(137, 20)
Me.Label3.TabIndex = 19
Me.Label3.Text = "Validation Report"
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.SystemColors.Control
Me.Frame1.Controls.Add(Me._optYesNo_1)
Me.Frame1.Controls.Add(Me._optYesNo_2)
Me.Frame1.Controls.Add(Me._optYesNo_0)
Me.Frame1.Controls.Add(Me.lblInstructions)
Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame1.Location = New System.Drawing.Point(629, 198)
Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.Frame1.Name = "Frame1"
Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(122, 31)
Me.Frame1.TabIndex = 3
Me.Frame1.TabStop = False
Me.Frame1.Text = "Frame1"
'
'_optYesNo_1
'
Me._optYesNo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
Me._optYesNo_1.Checked = True
Me._optYesNo_1.Cursor = System.Windows.Forms.Cursors.Default
Me._optYesNo_1.ForeColor = System.Drawing.SystemColors.ControlText
Me._optYesNo_1.Location = New System.Drawing.Point(56, 20)
Me._optYesNo_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me._optYesNo_1.Name = "_optYesNo_1"
Me._optYesNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._optYesNo_1.Size = New System.Drawing.Size(38, 21)
Me._optYesNo_1.TabIndex = 7
Me._optYesNo_1.TabStop = True
Me._optYesNo_1.Text = "&No"
Me._optYesNo_1.UseVisualStyleBackColor = False
Me._optYesNo_1.Visible = False
'
'_optYesNo_2
'
Me._optYesNo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
Me._optYesNo_2.Cursor = System.Windows.Forms.Cursors.Default
Me._optYesNo_2.ForeColor = System.Drawing.SystemColors.ControlText
Me._optYesNo_2.Location = New System.Drawing.Point(19, 30)
Me._optYesNo_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me._optYesNo_2.Name = "_optYesNo_2"
Me._optYesNo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._optYesNo_2.Size = New System.Drawing.Size(38, 21)
Me._optYesNo_2.TabIndex = 5
Me._optYesNo_2.TabStop = True
Me._optYesNo_2.Text = "&No"
Me._optYesNo_2.UseVisualStyleBackColor = False
Me._optYesNo_2.Visible = False
'
'_optYesNo_0
'
Me._optYesNo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
Me._optYesNo_0.Cursor = System.Windows.Forms.Cursors.Default
Me._optYesNo_0.ForeColor = System.Drawing.SystemColors.ControlText
Me._optYesNo_0.Location = New System.Drawing.Point(9, 49)
Me._optYesNo_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me._optYesNo_0.Name = "_optYesNo_0"
Me._optYesNo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._optYesNo_0.Size = New System.Drawing.Size(66, 21)
Me._optYesNo_0.TabIndex = 4
Me._optYesNo_0.TabStop = True
Me._optYesNo_0.Text = "&Yes"
Me._optYesNo_0.UseVisualStyleBackColor = False
Me._optYesNo_0.Visible = False
'
'lblInstructions
'
Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
Me.lblInstructions.Location = New System.Drawing.Point(19, 30)
Me.lblInstructions.Name = "lblInstructions"
Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblInstructions.Size = New System.Drawing.Size(38, 20)
Me.lblInstructions.TabIndex = 6
Me.lblInstructions.Text = "Would you like to print all reports?"
Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
Me.lblInstructions.Visible = False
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
Me.cmdNext.TabIndex = 2
Me.cmdNext.Text = "&Next  >"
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
Me.cmdCancel.TabIndex = 1
Me.cmdCancel.Text = "Cancel"
Me.cmdCancel.UseVisualStyleBackColor = False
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
Me.cmdBack.TabIndex = 0
Me.cmdBack.Text = "<  &Back"
Me.cmdBack.UseVisualStyleBackColor = False
'
'FormPrintReports
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
Me.CancelButton = Me.cmdCancel
Me.ClientSize = New System.Drawing.Size(484, 412)
Me.ControlBox = False
Me.Controls.Add(Me.Frame2)
Me.Controls.Add(Me.frmSavePDF)
Me.Controls.Add(Me.Frame1)
Me.Controls.Add(Me.cmdNext)
Me.Controls.Add(Me.cmdCancel)
Me.Controls.Add(Me.cmdBack)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Icon = My.Resources.Resources.IAFormIcon
Me.Location = New System.Drawing.Point(3, 22)
Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "FormPrintReports"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "Job Wizard - Print Reports"
Me.Frame2.ResumeLayout(False)
Me.Frame2.PerformLayout()
Me.frmSavePDF.ResumeLayout(False)
Me.frmSavePDF.PerformLayout()
Me.Frame1.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
	Public WithEvents Label8 As System.Windows.Forms.Label
#End Region 
End Class
