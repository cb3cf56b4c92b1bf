<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class JWiz_frmPrintReports
	Inherits System.Windows.Forms.Form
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
	Public WithEvents chkSaveCorrectedReport As System.Windows.Forms.CheckBox
	Public WithEvents txtCorrectedReportCopies As System.Windows.Forms.TextBox
	Public WithEvents chkCorrectedReport As System.Windows.Forms.CheckBox
	Public WithEvents chkSaveUncorrectableReport As System.Windows.Forms.CheckBox
	Public WithEvents txtUncorrectableReportCopies As System.Windows.Forms.TextBox
	Public WithEvents chkUncorrectableReport As System.Windows.Forms.CheckBox
	Public WithEvents _optYesNo_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optYesNo_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optYesNo_0 As System.Windows.Forms.RadioButton
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public CommonDialog1Font As System.Windows.Forms.FontDialog
	Public CommonDialog1Color As System.Windows.Forms.ColorDialog
	Public CommonDialog1Print As System.Windows.Forms.PrintDialog
	Public WithEvents chkSaveDeliveryOfficeToFile As System.Windows.Forms.CheckBox
	Public WithEvents chkSaveContainReportToFile As System.Windows.Forms.CheckBox
	Public WithEvents chkSaveStatementToFile As System.Windows.Forms.CheckBox
	Public WithEvents chkSaveValidationToFile As System.Windows.Forms.CheckBox
	Public WithEvents cmbTray As System.Windows.Forms.ComboBox
	Public WithEvents chkDeliveryOfficeCopies As System.Windows.Forms.CheckBox
	Public WithEvents chkContainerBagBundle As System.Windows.Forms.CheckBox
	Public WithEvents chkStatementOfMailing As System.Windows.Forms.CheckBox
	Public WithEvents chkValidationReport As System.Windows.Forms.CheckBox
	Public WithEvents txtDeliveryOfficeCopies As System.Windows.Forms.TextBox
	Public WithEvents txtContainerBagBundleCopies As System.Windows.Forms.TextBox
	Public WithEvents txtStatmentCopies As System.Windows.Forms.TextBox
	Public WithEvents txtValidationCopies As System.Windows.Forms.TextBox
	Public WithEvents lstPrinters As System.Windows.Forms.ComboBox
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents lblSaveToFile As System.Windows.Forms.Label
	Public WithEvents lblPrintReports As System.Windows.Forms.Label
	Public WithEvents lblNumberOfCopies As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(JWiz_frmPrintReports))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkSaveCorrectedReport = New System.Windows.Forms.CheckBox()
        Me.txtCorrectedReportCopies = New System.Windows.Forms.TextBox()
        Me.chkCorrectedReport = New System.Windows.Forms.CheckBox()
        Me.chkSaveUncorrectableReport = New System.Windows.Forms.CheckBox()
        Me.txtUncorrectableReportCopies = New System.Windows.Forms.TextBox()
        Me.chkUncorrectableReport = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._optYesNo_1 = New System.Windows.Forms.RadioButton()
        Me._optYesNo_2 = New System.Windows.Forms.RadioButton()
        Me._optYesNo_0 = New System.Windows.Forms.RadioButton()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog()
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me.chkSaveDeliveryOfficeToFile = New System.Windows.Forms.CheckBox()
        Me.chkSaveContainReportToFile = New System.Windows.Forms.CheckBox()
        Me.chkSaveStatementToFile = New System.Windows.Forms.CheckBox()
        Me.chkSaveValidationToFile = New System.Windows.Forms.CheckBox()
        Me.cmbTray = New System.Windows.Forms.ComboBox()
        Me.chkDeliveryOfficeCopies = New System.Windows.Forms.CheckBox()
        Me.chkContainerBagBundle = New System.Windows.Forms.CheckBox()
        Me.chkStatementOfMailing = New System.Windows.Forms.CheckBox()
        Me.chkValidationReport = New System.Windows.Forms.CheckBox()
        Me.txtDeliveryOfficeCopies = New System.Windows.Forms.TextBox()
        Me.txtContainerBagBundleCopies = New System.Windows.Forms.TextBox()
        Me.txtStatmentCopies = New System.Windows.Forms.TextBox()
        Me.txtValidationCopies = New System.Windows.Forms.TextBox()
        Me.lstPrinters = New System.Windows.Forms.ComboBox()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.lblSaveToFile = New System.Windows.Forms.Label()
        Me.lblPrintReports = New System.Windows.Forms.Label()
        Me.lblNumberOfCopies = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'JWiz_frmPrintReports
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Job Wizard - Print Reports"
        Me.ClientSize = New System.Drawing.Size(426, 325)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.ControlBox = False
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "JWiz_frmPrintReports"
        '
        'chkSaveCorrectedReport
        '
        Me.chkSaveCorrectedReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSaveCorrectedReport.Size = New System.Drawing.Size(25, 17)
        Me.chkSaveCorrectedReport.Location = New System.Drawing.Point(384, 96)
        Me.chkSaveCorrectedReport.TabIndex = 31
        Me.chkSaveCorrectedReport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveCorrectedReport.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkSaveCorrectedReport.Text = ""
        Me.chkSaveCorrectedReport.CausesValidation = True
        Me.chkSaveCorrectedReport.Enabled = True
        Me.chkSaveCorrectedReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveCorrectedReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveCorrectedReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveCorrectedReport.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkSaveCorrectedReport.TabStop = True
        Me.chkSaveCorrectedReport.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSaveCorrectedReport.Visible = True
        Me.chkSaveCorrectedReport.Name = "chkSaveCorrectedReport"
        '
        'txtCorrectedReportCopies
        '
        Me.txtCorrectedReportCopies.AutoSize = False
        Me.txtCorrectedReportCopies.Size = New System.Drawing.Size(25, 19)
        Me.txtCorrectedReportCopies.Location = New System.Drawing.Point(296, 96)
        Me.txtCorrectedReportCopies.TabIndex = 30
        Me.txtCorrectedReportCopies.Text = "1"
        Me.txtCorrectedReportCopies.AcceptsReturn = True
        Me.txtCorrectedReportCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCorrectedReportCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtCorrectedReportCopies.CausesValidation = True
        Me.txtCorrectedReportCopies.Enabled = True
        Me.txtCorrectedReportCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCorrectedReportCopies.HideSelection = True
        Me.txtCorrectedReportCopies.ReadOnly = False
        Me.txtCorrectedReportCopies.MaxLength = 0
        Me.txtCorrectedReportCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCorrectedReportCopies.MultiLine = False
        Me.txtCorrectedReportCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCorrectedReportCopies.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtCorrectedReportCopies.TabStop = True
        Me.txtCorrectedReportCopies.Visible = True
        Me.txtCorrectedReportCopies.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCorrectedReportCopies.Name = "txtCorrectedReportCopies"
        '
        'chkCorrectedReport
        '
        Me.chkCorrectedReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkCorrectedReport.Text = "Corrected Summary Report"
        Me.chkCorrectedReport.Size = New System.Drawing.Size(281, 17)
        Me.chkCorrectedReport.Location = New System.Drawing.Point(8, 96)
        Me.chkCorrectedReport.TabIndex = 29
        Me.chkCorrectedReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrectedReport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCorrectedReport.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkCorrectedReport.CausesValidation = True
        Me.chkCorrectedReport.Enabled = True
        Me.chkCorrectedReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrectedReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrectedReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrectedReport.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkCorrectedReport.TabStop = True
        Me.chkCorrectedReport.Visible = True
        Me.chkCorrectedReport.Name = "chkCorrectedReport"
        '
        'chkSaveUncorrectableReport
        '
        Me.chkSaveUncorrectableReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSaveUncorrectableReport.Size = New System.Drawing.Size(25, 17)
        Me.chkSaveUncorrectableReport.Location = New System.Drawing.Point(384, 72)
        Me.chkSaveUncorrectableReport.TabIndex = 28
        Me.chkSaveUncorrectableReport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveUncorrectableReport.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkSaveUncorrectableReport.Text = ""
        Me.chkSaveUncorrectableReport.CausesValidation = True
        Me.chkSaveUncorrectableReport.Enabled = True
        Me.chkSaveUncorrectableReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveUncorrectableReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveUncorrectableReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveUncorrectableReport.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkSaveUncorrectableReport.TabStop = True
        Me.chkSaveUncorrectableReport.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSaveUncorrectableReport.Visible = True
        Me.chkSaveUncorrectableReport.Name = "chkSaveUncorrectableReport"
        '
        'txtUncorrectableReportCopies
        '
        Me.txtUncorrectableReportCopies.AutoSize = False
        Me.txtUncorrectableReportCopies.Size = New System.Drawing.Size(25, 19)
        Me.txtUncorrectableReportCopies.Location = New System.Drawing.Point(296, 72)
        Me.txtUncorrectableReportCopies.TabIndex = 27
        Me.txtUncorrectableReportCopies.Text = "1"
        Me.txtUncorrectableReportCopies.AcceptsReturn = True
        Me.txtUncorrectableReportCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUncorrectableReportCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtUncorrectableReportCopies.CausesValidation = True
        Me.txtUncorrectableReportCopies.Enabled = True
        Me.txtUncorrectableReportCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUncorrectableReportCopies.HideSelection = True
        Me.txtUncorrectableReportCopies.ReadOnly = False
        Me.txtUncorrectableReportCopies.MaxLength = 0
        Me.txtUncorrectableReportCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUncorrectableReportCopies.MultiLine = False
        Me.txtUncorrectableReportCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUncorrectableReportCopies.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtUncorrectableReportCopies.TabStop = True
        Me.txtUncorrectableReportCopies.Visible = True
        Me.txtUncorrectableReportCopies.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUncorrectableReportCopies.Name = "txtUncorrectableReportCopies"
        '
        'chkUncorrectableReport
        '
        Me.chkUncorrectableReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkUncorrectableReport.Text = "Uncorrectable Summary Report"
        Me.chkUncorrectableReport.Size = New System.Drawing.Size(281, 17)
        Me.chkUncorrectableReport.Location = New System.Drawing.Point(8, 72)
        Me.chkUncorrectableReport.TabIndex = 26
        Me.chkUncorrectableReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUncorrectableReport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncorrectableReport.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkUncorrectableReport.CausesValidation = True
        Me.chkUncorrectableReport.Enabled = True
        Me.chkUncorrectableReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncorrectableReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncorrectableReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncorrectableReport.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkUncorrectableReport.TabStop = True
        Me.chkUncorrectableReport.Visible = True
        Me.chkUncorrectableReport.Name = "chkUncorrectableReport"
        '
        'Frame1
        '
        Me.Frame1.Text = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(105, 25)
        Me.Frame1.Location = New System.Drawing.Point(440, 160)
        Me.Frame1.TabIndex = 21
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Enabled = True
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Visible = True
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.Name = "Frame1"
        '
        '_optYesNo_1
        '
        Me._optYesNo_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optYesNo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optYesNo_1.Text = "&No"
        Me._optYesNo_1.Size = New System.Drawing.Size(33, 17)
        Me._optYesNo_1.Location = New System.Drawing.Point(48, 16)
        Me._optYesNo_1.TabIndex = 25
        Me._optYesNo_1.Checked = True
        Me._optYesNo_1.Visible = False
        Me._optYesNo_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optYesNo_1.CausesValidation = True
        Me._optYesNo_1.Enabled = True
        Me._optYesNo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optYesNo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optYesNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optYesNo_1.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optYesNo_1.TabStop = True
        Me._optYesNo_1.Name = "_optYesNo_1"
        '
        '_optYesNo_2
        '
        Me._optYesNo_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optYesNo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optYesNo_2.Text = "&No"
        Me._optYesNo_2.Size = New System.Drawing.Size(33, 17)
        Me._optYesNo_2.Location = New System.Drawing.Point(16, 24)
        Me._optYesNo_2.TabIndex = 23
        Me._optYesNo_2.Visible = False
        Me._optYesNo_2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optYesNo_2.CausesValidation = True
        Me._optYesNo_2.Enabled = True
        Me._optYesNo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optYesNo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optYesNo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optYesNo_2.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optYesNo_2.TabStop = True
        Me._optYesNo_2.Checked = False
        Me._optYesNo_2.Name = "_optYesNo_2"
        '
        '_optYesNo_0
        '
        Me._optYesNo_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optYesNo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optYesNo_0.Text = "&Yes"
        Me._optYesNo_0.Size = New System.Drawing.Size(57, 17)
        Me._optYesNo_0.Location = New System.Drawing.Point(8, 40)
        Me._optYesNo_0.TabIndex = 22
        Me._optYesNo_0.Visible = False
        Me._optYesNo_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optYesNo_0.CausesValidation = True
        Me._optYesNo_0.Enabled = True
        Me._optYesNo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optYesNo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optYesNo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optYesNo_0.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optYesNo_0.TabStop = True
        Me._optYesNo_0.Checked = False
        Me._optYesNo_0.Name = "_optYesNo_0"
        '
        'lblInstructions
        '
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
        Me.lblInstructions.Text = "Would you like to print all reports?"
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Size = New System.Drawing.Size(33, 17)
        Me.lblInstructions.Location = New System.Drawing.Point(16, 24)
        Me.lblInstructions.TabIndex = 24
        Me.lblInstructions.Visible = False
        Me.lblInstructions.Enabled = True
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.UseMnemonic = True
        Me.lblInstructions.AutoSize = False
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Name = "lblInstructions"
        '
        'chkSaveDeliveryOfficeToFile
        '
        Me.chkSaveDeliveryOfficeToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSaveDeliveryOfficeToFile.Size = New System.Drawing.Size(25, 17)
        Me.chkSaveDeliveryOfficeToFile.Location = New System.Drawing.Point(384, 168)
        Me.chkSaveDeliveryOfficeToFile.TabIndex = 20
        Me.chkSaveDeliveryOfficeToFile.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveDeliveryOfficeToFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkSaveDeliveryOfficeToFile.Text = ""
        Me.chkSaveDeliveryOfficeToFile.CausesValidation = True
        Me.chkSaveDeliveryOfficeToFile.Enabled = True
        Me.chkSaveDeliveryOfficeToFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveDeliveryOfficeToFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveDeliveryOfficeToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveDeliveryOfficeToFile.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkSaveDeliveryOfficeToFile.TabStop = True
        Me.chkSaveDeliveryOfficeToFile.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSaveDeliveryOfficeToFile.Visible = True
        Me.chkSaveDeliveryOfficeToFile.Name = "chkSaveDeliveryOfficeToFile"
        '
        'chkSaveContainReportToFile
        '
        Me.chkSaveContainReportToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSaveContainReportToFile.Size = New System.Drawing.Size(25, 17)
        Me.chkSaveContainReportToFile.Location = New System.Drawing.Point(384, 144)
        Me.chkSaveContainReportToFile.TabIndex = 19
        Me.chkSaveContainReportToFile.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveContainReportToFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkSaveContainReportToFile.Text = ""
        Me.chkSaveContainReportToFile.CausesValidation = True
        Me.chkSaveContainReportToFile.Enabled = True
        Me.chkSaveContainReportToFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveContainReportToFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveContainReportToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveContainReportToFile.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkSaveContainReportToFile.TabStop = True
        Me.chkSaveContainReportToFile.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSaveContainReportToFile.Visible = True
        Me.chkSaveContainReportToFile.Name = "chkSaveContainReportToFile"
        '
        'chkSaveStatementToFile
        '
        Me.chkSaveStatementToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSaveStatementToFile.Size = New System.Drawing.Size(25, 17)
        Me.chkSaveStatementToFile.Location = New System.Drawing.Point(384, 120)
        Me.chkSaveStatementToFile.TabIndex = 18
        Me.chkSaveStatementToFile.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveStatementToFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkSaveStatementToFile.Text = ""
        Me.chkSaveStatementToFile.CausesValidation = True
        Me.chkSaveStatementToFile.Enabled = True
        Me.chkSaveStatementToFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveStatementToFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveStatementToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveStatementToFile.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkSaveStatementToFile.TabStop = True
        Me.chkSaveStatementToFile.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSaveStatementToFile.Visible = True
        Me.chkSaveStatementToFile.Name = "chkSaveStatementToFile"
        '
        'chkSaveValidationToFile
        '
        Me.chkSaveValidationToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkSaveValidationToFile.Size = New System.Drawing.Size(25, 17)
        Me.chkSaveValidationToFile.Location = New System.Drawing.Point(384, 48)
        Me.chkSaveValidationToFile.TabIndex = 16
        Me.chkSaveValidationToFile.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveValidationToFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkSaveValidationToFile.Text = ""
        Me.chkSaveValidationToFile.CausesValidation = True
        Me.chkSaveValidationToFile.Enabled = True
        Me.chkSaveValidationToFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveValidationToFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveValidationToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveValidationToFile.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkSaveValidationToFile.TabStop = True
        Me.chkSaveValidationToFile.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkSaveValidationToFile.Visible = True
        Me.chkSaveValidationToFile.Name = "chkSaveValidationToFile"
        '
        'cmbTray
        '
        Me.cmbTray.Size = New System.Drawing.Size(201, 21)
        Me.cmbTray.Location = New System.Drawing.Point(8, 256)
        Me.cmbTray.TabIndex = 15
        Me.cmbTray.Text = " "
        Me.cmbTray.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTray.CausesValidation = True
        Me.cmbTray.Enabled = True
        Me.cmbTray.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTray.IntegralHeight = True
        Me.cmbTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTray.Sorted = False
        Me.cmbTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbTray.TabStop = True
        Me.cmbTray.Visible = True
        Me.cmbTray.Name = "cmbTray"
        '
        'chkDeliveryOfficeCopies
        '
        Me.chkDeliveryOfficeCopies.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkDeliveryOfficeCopies.Text = "Delivery Office Volume Summary"
        Me.chkDeliveryOfficeCopies.Size = New System.Drawing.Size(281, 17)
        Me.chkDeliveryOfficeCopies.Location = New System.Drawing.Point(8, 168)
        Me.chkDeliveryOfficeCopies.TabIndex = 13
        Me.chkDeliveryOfficeCopies.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeliveryOfficeCopies.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeliveryOfficeCopies.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkDeliveryOfficeCopies.CausesValidation = True
        Me.chkDeliveryOfficeCopies.Enabled = True
        Me.chkDeliveryOfficeCopies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeliveryOfficeCopies.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeliveryOfficeCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeliveryOfficeCopies.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkDeliveryOfficeCopies.TabStop = True
        Me.chkDeliveryOfficeCopies.Visible = True
        Me.chkDeliveryOfficeCopies.Name = "chkDeliveryOfficeCopies"
        '
        'chkContainerBagBundle
        '
        Me.chkContainerBagBundle.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkContainerBagBundle.Text = "Container/Bag and Bundle Reports"
        Me.chkContainerBagBundle.Size = New System.Drawing.Size(281, 17)
        Me.chkContainerBagBundle.Location = New System.Drawing.Point(8, 144)
        Me.chkContainerBagBundle.TabIndex = 12
        Me.chkContainerBagBundle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContainerBagBundle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkContainerBagBundle.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkContainerBagBundle.CausesValidation = True
        Me.chkContainerBagBundle.Enabled = True
        Me.chkContainerBagBundle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContainerBagBundle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContainerBagBundle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContainerBagBundle.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkContainerBagBundle.TabStop = True
        Me.chkContainerBagBundle.Visible = True
        Me.chkContainerBagBundle.Name = "chkContainerBagBundle"
        '
        'chkStatementOfMailing
        '
        Me.chkStatementOfMailing.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkStatementOfMailing.Text = "Statement of Mailing"
        Me.chkStatementOfMailing.Size = New System.Drawing.Size(281, 17)
        Me.chkStatementOfMailing.Location = New System.Drawing.Point(8, 120)
        Me.chkStatementOfMailing.TabIndex = 11
        Me.chkStatementOfMailing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStatementOfMailing.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatementOfMailing.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkStatementOfMailing.CausesValidation = True
        Me.chkStatementOfMailing.Enabled = True
        Me.chkStatementOfMailing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStatementOfMailing.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStatementOfMailing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStatementOfMailing.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkStatementOfMailing.TabStop = True
        Me.chkStatementOfMailing.Visible = True
        Me.chkStatementOfMailing.Name = "chkStatementOfMailing"
        '
        'chkValidationReport
        '
        Me.chkValidationReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkValidationReport.Text = " Validation Report"
        Me.chkValidationReport.Size = New System.Drawing.Size(281, 17)
        Me.chkValidationReport.Location = New System.Drawing.Point(8, 48)
        Me.chkValidationReport.TabIndex = 10
        Me.chkValidationReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValidationReport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidationReport.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkValidationReport.CausesValidation = True
        Me.chkValidationReport.Enabled = True
        Me.chkValidationReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkValidationReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkValidationReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkValidationReport.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkValidationReport.TabStop = True
        Me.chkValidationReport.Visible = True
        Me.chkValidationReport.Name = "chkValidationReport"
        '
        'txtDeliveryOfficeCopies
        '
        Me.txtDeliveryOfficeCopies.AutoSize = False
        Me.txtDeliveryOfficeCopies.Size = New System.Drawing.Size(25, 19)
        Me.txtDeliveryOfficeCopies.Location = New System.Drawing.Point(296, 168)
        Me.txtDeliveryOfficeCopies.TabIndex = 9
        Me.txtDeliveryOfficeCopies.Text = "1"
        Me.txtDeliveryOfficeCopies.AcceptsReturn = True
        Me.txtDeliveryOfficeCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDeliveryOfficeCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeliveryOfficeCopies.CausesValidation = True
        Me.txtDeliveryOfficeCopies.Enabled = True
        Me.txtDeliveryOfficeCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryOfficeCopies.HideSelection = True
        Me.txtDeliveryOfficeCopies.ReadOnly = False
        Me.txtDeliveryOfficeCopies.MaxLength = 0
        Me.txtDeliveryOfficeCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryOfficeCopies.MultiLine = False
        Me.txtDeliveryOfficeCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryOfficeCopies.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDeliveryOfficeCopies.TabStop = True
        Me.txtDeliveryOfficeCopies.Visible = True
        Me.txtDeliveryOfficeCopies.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDeliveryOfficeCopies.Name = "txtDeliveryOfficeCopies"
        '
        'txtContainerBagBundleCopies
        '
        Me.txtContainerBagBundleCopies.AutoSize = False
        Me.txtContainerBagBundleCopies.Size = New System.Drawing.Size(25, 19)
        Me.txtContainerBagBundleCopies.Location = New System.Drawing.Point(296, 144)
        Me.txtContainerBagBundleCopies.TabIndex = 8
        Me.txtContainerBagBundleCopies.Text = "1"
        Me.txtContainerBagBundleCopies.AcceptsReturn = True
        Me.txtContainerBagBundleCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtContainerBagBundleCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtContainerBagBundleCopies.CausesValidation = True
        Me.txtContainerBagBundleCopies.Enabled = True
        Me.txtContainerBagBundleCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtContainerBagBundleCopies.HideSelection = True
        Me.txtContainerBagBundleCopies.ReadOnly = False
        Me.txtContainerBagBundleCopies.MaxLength = 0
        Me.txtContainerBagBundleCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtContainerBagBundleCopies.MultiLine = False
        Me.txtContainerBagBundleCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtContainerBagBundleCopies.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtContainerBagBundleCopies.TabStop = True
        Me.txtContainerBagBundleCopies.Visible = True
        Me.txtContainerBagBundleCopies.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtContainerBagBundleCopies.Name = "txtContainerBagBundleCopies"
        '
        'txtStatmentCopies
        '
        Me.txtStatmentCopies.AutoSize = False
        Me.txtStatmentCopies.Size = New System.Drawing.Size(25, 19)
        Me.txtStatmentCopies.Location = New System.Drawing.Point(296, 120)
        Me.txtStatmentCopies.TabIndex = 7
        Me.txtStatmentCopies.Text = "1"
        Me.txtStatmentCopies.AcceptsReturn = True
        Me.txtStatmentCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStatmentCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatmentCopies.CausesValidation = True
        Me.txtStatmentCopies.Enabled = True
        Me.txtStatmentCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatmentCopies.HideSelection = True
        Me.txtStatmentCopies.ReadOnly = False
        Me.txtStatmentCopies.MaxLength = 0
        Me.txtStatmentCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatmentCopies.MultiLine = False
        Me.txtStatmentCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatmentCopies.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtStatmentCopies.TabStop = True
        Me.txtStatmentCopies.Visible = True
        Me.txtStatmentCopies.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtStatmentCopies.Name = "txtStatmentCopies"
        '
        'txtValidationCopies
        '
        Me.txtValidationCopies.AutoSize = False
        Me.txtValidationCopies.Size = New System.Drawing.Size(25, 19)
        Me.txtValidationCopies.Location = New System.Drawing.Point(296, 48)
        Me.txtValidationCopies.TabIndex = 5
        Me.txtValidationCopies.Text = "1"
        Me.txtValidationCopies.AcceptsReturn = True
        Me.txtValidationCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtValidationCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtValidationCopies.CausesValidation = True
        Me.txtValidationCopies.Enabled = True
        Me.txtValidationCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtValidationCopies.HideSelection = True
        Me.txtValidationCopies.ReadOnly = False
        Me.txtValidationCopies.MaxLength = 0
        Me.txtValidationCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtValidationCopies.MultiLine = False
        Me.txtValidationCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtValidationCopies.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtValidationCopies.TabStop = True
        Me.txtValidationCopies.Visible = True
        Me.txtValidationCopies.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtValidationCopies.Name = "txtValidationCopies"
        '
        'lstPrinters
        '
        Me.lstPrinters.Size = New System.Drawing.Size(201, 21)
        Me.lstPrinters.Location = New System.Drawing.Point(8, 216)
        Me.lstPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstPrinters.TabIndex = 3
        Me.lstPrinters.BackColor = System.Drawing.SystemColors.Window
        Me.lstPrinters.CausesValidation = True
        Me.lstPrinters.Enabled = True
        Me.lstPrinters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPrinters.IntegralHeight = True
        Me.lstPrinters.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPrinters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPrinters.Sorted = False
        Me.lstPrinters.TabStop = True
        Me.lstPrinters.Visible = True
        Me.lstPrinters.Name = "lstPrinters"
        '
        'cmdNext
        '
        Me.cmdNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.Size = New System.Drawing.Size(73, 25)
        Me.cmdNext.Location = New System.Drawing.Point(272, 296)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNext.CausesValidation = True
        Me.cmdNext.Enabled = True
        Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.TabStop = True
        Me.cmdNext.Name = "cmdNext"
        '
        'cmdCancel
        '
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.cmdCancel
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.Location = New System.Drawing.Point(352, 296)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = True
        Me.cmdCancel.Enabled = True
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.TabStop = True
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdBack
        '
        Me.cmdBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.Size = New System.Drawing.Size(73, 25)
        Me.cmdBack.Location = New System.Drawing.Point(192, 296)
        Me.cmdBack.TabIndex = 0
        Me.cmdBack.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBack.CausesValidation = True
        Me.cmdBack.Enabled = True
        Me.cmdBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.TabStop = True
        Me.cmdBack.Name = "cmdBack"
        '
        'lblSaveToFile
        '
        Me.lblSaveToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSaveToFile.Text = "Save To File"
        Me.lblSaveToFile.Size = New System.Drawing.Size(73, 33)
        Me.lblSaveToFile.Location = New System.Drawing.Point(352, 8)
        Me.lblSaveToFile.TabIndex = 17
        Me.lblSaveToFile.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblSaveToFile.Enabled = True
        Me.lblSaveToFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaveToFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveToFile.UseMnemonic = True
        Me.lblSaveToFile.Visible = True
        Me.lblSaveToFile.AutoSize = False
        Me.lblSaveToFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblSaveToFile.Name = "lblSaveToFile"
        '
        'lblPrintReports
        '
        Me.lblPrintReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPrintReports.Text = "Print Reports"
        Me.lblPrintReports.Size = New System.Drawing.Size(105, 17)
        Me.lblPrintReports.Location = New System.Drawing.Point(8, 8)
        Me.lblPrintReports.TabIndex = 14
        Me.lblPrintReports.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblPrintReports.Enabled = True
        Me.lblPrintReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrintReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrintReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrintReports.UseMnemonic = True
        Me.lblPrintReports.Visible = True
        Me.lblPrintReports.AutoSize = False
        Me.lblPrintReports.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblPrintReports.Name = "lblPrintReports"
        '
        'lblNumberOfCopies
        '
        Me.lblNumberOfCopies.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNumberOfCopies.Text = "Number of Copies"
        Me.lblNumberOfCopies.Size = New System.Drawing.Size(105, 33)
        Me.lblNumberOfCopies.Location = New System.Drawing.Point(240, 8)
        Me.lblNumberOfCopies.TabIndex = 6
        Me.lblNumberOfCopies.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblNumberOfCopies.Enabled = True
        Me.lblNumberOfCopies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumberOfCopies.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumberOfCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumberOfCopies.UseMnemonic = True
        Me.lblNumberOfCopies.Visible = True
        Me.lblNumberOfCopies.AutoSize = False
        Me.lblNumberOfCopies.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblNumberOfCopies.Name = "lblNumberOfCopies"
        '
        'Label1
        '
        Me.Label1.Text = "Select a printer to print to"
        Me.Label1.Size = New System.Drawing.Size(273, 17)
        Me.Label1.Location = New System.Drawing.Point(8, 200)
        Me.Label1.TabIndex = 4
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Controls.Add(Me.chkSaveCorrectedReport)
        Me.Controls.Add(Me.txtCorrectedReportCopies)
        Me.Controls.Add(Me.chkCorrectedReport)
        Me.Controls.Add(Me.chkSaveUncorrectableReport)
        Me.Controls.Add(Me.txtUncorrectableReportCopies)
        Me.Controls.Add(Me.chkUncorrectableReport)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.chkSaveDeliveryOfficeToFile)
        Me.Controls.Add(Me.chkSaveContainReportToFile)
        Me.Controls.Add(Me.chkSaveStatementToFile)
        Me.Controls.Add(Me.chkSaveValidationToFile)
        Me.Controls.Add(Me.cmbTray)
        Me.Controls.Add(Me.chkDeliveryOfficeCopies)
        Me.Controls.Add(Me.chkContainerBagBundle)
        Me.Controls.Add(Me.chkStatementOfMailing)
        Me.Controls.Add(Me.chkValidationReport)
        Me.Controls.Add(Me.txtDeliveryOfficeCopies)
        Me.Controls.Add(Me.txtContainerBagBundleCopies)
        Me.Controls.Add(Me.txtStatmentCopies)
        Me.Controls.Add(Me.txtValidationCopies)
        Me.Controls.Add(Me.lstPrinters)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.lblSaveToFile)
        Me.Controls.Add(Me.lblPrintReports)
        Me.Controls.Add(Me.lblNumberOfCopies)
        Me.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._optYesNo_1)
        Me.Frame1.Controls.Add(Me._optYesNo_2)
        Me.Frame1.Controls.Add(Me._optYesNo_0)
        Me.Frame1.Controls.Add(Me.lblInstructions)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
