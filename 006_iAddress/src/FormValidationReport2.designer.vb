<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormValidationReport2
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
	Public WithEvents cmdFilterRecords As System.Windows.Forms.Button
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdSaveAllReports As System.Windows.Forms.Button
	Public WithEvents cmdPrintAllReports As System.Windows.Forms.Button
	Public WithEvents chkDisableWindow As System.Windows.Forms.CheckBox
	Public WithEvents txtcustomeradd As System.Windows.Forms.TextBox
	Public WithEvents cmdCorrectedAddresses As System.Windows.Forms.Button
	Public WithEvents cmdIncorrectable As System.Windows.Forms.Button
	Public WithEvents txtDMDSerial As System.Windows.Forms.MaskedTextBox
	Public cmnboxOpen As System.Windows.Forms.OpenFileDialog
	Public cmnboxSave As System.Windows.Forms.SaveFileDialog
	Public cmnboxFont As System.Windows.Forms.FontDialog
	Public cmnboxColor As System.Windows.Forms.ColorDialog
	Public cmnboxPrint As System.Windows.Forms.PrintDialog
	Public WithEvents txttime As System.Windows.Forms.MaskedTextBox
	Public WithEvents txttele As System.Windows.Forms.MaskedTextBox
	Public WithEvents rtbValidationReport As System.Windows.Forms.RichTextBox
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdSaveToFile As System.Windows.Forms.Button
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents rtbCorrectReport As System.Windows.Forms.RichTextBox
	Public WithEvents cmdPrintCorrectedReport As System.Windows.Forms.Button
	Public WithEvents cmdSaveCorrectedToFile As System.Windows.Forms.Button
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents rtbUncorrectReport As System.Windows.Forms.RichTextBox
	Public WithEvents cmdPrintUnCorrectableReport As System.Windows.Forms.Button
	Public WithEvents cmdSaveUncorrectableReportToFile As System.Windows.Forms.Button
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormValidationReport2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdFilterRecords = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.cmdSaveAllReports = New System.Windows.Forms.Button()
		Me.cmdPrintAllReports = New System.Windows.Forms.Button()
		Me.chkDisableWindow = New System.Windows.Forms.CheckBox()
		Me.txtcustomeradd = New System.Windows.Forms.TextBox()
		Me.cmdCorrectedAddresses = New System.Windows.Forms.Button()
		Me.cmdIncorrectable = New System.Windows.Forms.Button()
		Me.txtDMDSerial = New System.Windows.Forms.MaskedTextBox()
		Me.cmnboxOpen = New System.Windows.Forms.OpenFileDialog()
		Me.cmnboxSave = New System.Windows.Forms.SaveFileDialog()
		Me.cmnboxFont = New System.Windows.Forms.FontDialog()
		Me.cmnboxColor = New System.Windows.Forms.ColorDialog()
		Me.cmnboxPrint = New System.Windows.Forms.PrintDialog()
		Me.txttime = New System.Windows.Forms.MaskedTextBox()
		Me.txttele = New System.Windows.Forms.MaskedTextBox()
		Me.SSTab1 = New System.Windows.Forms.TabControl()
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
		Me.rtbValidationReport = New System.Windows.Forms.RichTextBox()
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.cmdSaveToFile = New System.Windows.Forms.Button()
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
		Me.rtbCorrectReport = New System.Windows.Forms.RichTextBox()
		Me.cmdPrintCorrectedReport = New System.Windows.Forms.Button()
		Me.cmdSaveCorrectedToFile = New System.Windows.Forms.Button()
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
		Me.rtbUncorrectReport = New System.Windows.Forms.RichTextBox()
		Me.cmdPrintUnCorrectableReport = New System.Windows.Forms.Button()
		Me.cmdSaveUncorrectableReportToFile = New System.Windows.Forms.Button()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.txtBehalfCustomerName = New System.Windows.Forms.TextBox()
		Me.cmbMailingOnBehalfOf = New System.Windows.Forms.ComboBox()
		Me.txtname = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.lblCustomerInformation = New System.Windows.Forms.Label()
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdFilterRecords
		'
		Me.cmdFilterRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdFilterRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdFilterRecords.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFilterRecords.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFilterRecords.ForeColor = System.Drawing.Color.White
		Me.cmdFilterRecords.Location = New System.Drawing.Point(419, 387)
		Me.cmdFilterRecords.Name = "cmdFilterRecords"
		Me.cmdFilterRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFilterRecords.Size = New System.Drawing.Size(222, 33)
		Me.cmdFilterRecords.TabIndex = 38
		Me.cmdFilterRecords.Text = "Filter Records by Correction Type"
		Me.ToolTip1.SetToolTip(Me.cmdFilterRecords, "Filter Records")
		Me.cmdFilterRecords.UseVisualStyleBackColor = False
		'
		'cmdClose
		'
		Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.Color.White
		Me.cmdClose.Location = New System.Drawing.Point(794, 443)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(128, 33)
		Me.cmdClose.TabIndex = 37
		Me.cmdClose.Text = "Close"
		Me.cmdClose.UseVisualStyleBackColor = False
		'
		'cmdSaveAllReports
		'
		Me.cmdSaveAllReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSaveAllReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveAllReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveAllReports.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveAllReports.ForeColor = System.Drawing.Color.White
		Me.cmdSaveAllReports.Location = New System.Drawing.Point(794, 387)
		Me.cmdSaveAllReports.Name = "cmdSaveAllReports"
		Me.cmdSaveAllReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveAllReports.Size = New System.Drawing.Size(128, 33)
		Me.cmdSaveAllReports.TabIndex = 36
		Me.cmdSaveAllReports.Text = "Save All"
		Me.cmdSaveAllReports.UseVisualStyleBackColor = False
		'
		'cmdPrintAllReports
		'
		Me.cmdPrintAllReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdPrintAllReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintAllReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintAllReports.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrintAllReports.ForeColor = System.Drawing.Color.White
		Me.cmdPrintAllReports.Location = New System.Drawing.Point(647, 387)
		Me.cmdPrintAllReports.Name = "cmdPrintAllReports"
		Me.cmdPrintAllReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintAllReports.Size = New System.Drawing.Size(128, 33)
		Me.cmdPrintAllReports.TabIndex = 35
		Me.cmdPrintAllReports.Text = "Print All"
		Me.cmdPrintAllReports.UseVisualStyleBackColor = False
		'
		'chkDisableWindow
		'
		Me.chkDisableWindow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkDisableWindow.BackColor = System.Drawing.Color.White
		Me.chkDisableWindow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDisableWindow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDisableWindow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDisableWindow.Location = New System.Drawing.Point(7, 443)
		Me.chkDisableWindow.Name = "chkDisableWindow"
		Me.chkDisableWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDisableWindow.Size = New System.Drawing.Size(481, 17)
		Me.chkDisableWindow.TabIndex = 24
		Me.chkDisableWindow.Text = "Do NOT display this window after the correction completes."
		Me.chkDisableWindow.UseVisualStyleBackColor = False
		'
		'txtcustomeradd
		'
		Me.txtcustomeradd.AcceptsReturn = True
		Me.txtcustomeradd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtcustomeradd.BackColor = System.Drawing.SystemColors.Window
		Me.txtcustomeradd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtcustomeradd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtcustomeradd.Location = New System.Drawing.Point(205, 582)
		Me.txtcustomeradd.MaxLength = 0
		Me.txtcustomeradd.Name = "txtcustomeradd"
		Me.txtcustomeradd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtcustomeradd.Size = New System.Drawing.Size(256, 20)
		Me.txtcustomeradd.TabIndex = 21
		Me.txtcustomeradd.Visible = False
		'
		'cmdCorrectedAddresses
		'
		Me.cmdCorrectedAddresses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdCorrectedAddresses.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCorrectedAddresses.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCorrectedAddresses.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCorrectedAddresses.ForeColor = System.Drawing.Color.White
		Me.cmdCorrectedAddresses.Location = New System.Drawing.Point(7, 387)
		Me.cmdCorrectedAddresses.Name = "cmdCorrectedAddresses"
		Me.cmdCorrectedAddresses.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCorrectedAddresses.Size = New System.Drawing.Size(195, 33)
		Me.cmdCorrectedAddresses.TabIndex = 0
		Me.cmdCorrectedAddresses.Text = "View &Corrected Addresses"
		Me.cmdCorrectedAddresses.UseVisualStyleBackColor = False
		'
		'cmdIncorrectable
		'
		Me.cmdIncorrectable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdIncorrectable.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdIncorrectable.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIncorrectable.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdIncorrectable.ForeColor = System.Drawing.Color.White
		Me.cmdIncorrectable.Location = New System.Drawing.Point(212, 387)
		Me.cmdIncorrectable.Name = "cmdIncorrectable"
		Me.cmdIncorrectable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIncorrectable.Size = New System.Drawing.Size(195, 33)
		Me.cmdIncorrectable.TabIndex = 1
		Me.cmdIncorrectable.Text = "View &Uncorrectable Addresses"
		Me.cmdIncorrectable.UseVisualStyleBackColor = False
		'
		'txtDMDSerial
		'
		Me.txtDMDSerial.AllowPromptAsInput = False
		Me.txtDMDSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtDMDSerial.Enabled = False
		Me.txtDMDSerial.Location = New System.Drawing.Point(491, 500)
		Me.txtDMDSerial.Name = "txtDMDSerial"
		Me.txtDMDSerial.Size = New System.Drawing.Size(256, 20)
		Me.txtDMDSerial.TabIndex = 7
		'
		'txttime
		'
		Me.txttime.AllowPromptAsInput = False
		Me.txttime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txttime.Enabled = False
		Me.txttime.Location = New System.Drawing.Point(469, 550)
		Me.txttime.Mask = "##:##"
		Me.txttime.Name = "txttime"
		Me.txttime.Size = New System.Drawing.Size(256, 20)
		Me.txttime.TabIndex = 14
		'
		'txttele
		'
		Me.txttele.AllowPromptAsInput = False
		Me.txttele.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txttele.Location = New System.Drawing.Point(469, 582)
		Me.txttele.Mask = "(###) ###-####"
		Me.txttele.Name = "txttele"
		Me.txttele.Size = New System.Drawing.Size(256, 20)
		Me.txttele.TabIndex = 22
		Me.txttele.Visible = False
		'
		'SSTab1
		'
		Me.SSTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
		Me.SSTab1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 24)
		Me.SSTab1.Location = New System.Drawing.Point(3, 3)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 2
		Me.SSTab1.Size = New System.Drawing.Size(638, 374)
		Me.SSTab1.TabIndex = 25
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.BackColor = System.Drawing.Color.White
		Me._SSTab1_TabPage0.Controls.Add(Me.rtbValidationReport)
		Me._SSTab1_TabPage0.Controls.Add(Me.cmdPrint)
		Me._SSTab1_TabPage0.Controls.Add(Me.cmdSaveToFile)
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 28)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(630, 342)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "Validation Report"
		'
		'rtbValidationReport
		'
		Me.rtbValidationReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.rtbValidationReport.BackColor = System.Drawing.Color.White
		Me.rtbValidationReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.rtbValidationReport.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rtbValidationReport.Location = New System.Drawing.Point(8, 24)
		Me.rtbValidationReport.Name = "rtbValidationReport"
		Me.rtbValidationReport.ReadOnly = True
		Me.rtbValidationReport.Size = New System.Drawing.Size(616, 280)
		Me.rtbValidationReport.TabIndex = 26
		Me.rtbValidationReport.Text = ""
		Me.rtbValidationReport.WordWrap = False
		'
		'cmdPrint
		'
		Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrint.ForeColor = System.Drawing.Color.White
		Me.cmdPrint.Location = New System.Drawing.Point(8, 310)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(217, 27)
		Me.cmdPrint.TabIndex = 29
		Me.cmdPrint.Text = "&Print Validation Report"
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdSaveToFile
		'
		Me.cmdSaveToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSaveToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveToFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveToFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveToFile.ForeColor = System.Drawing.Color.White
		Me.cmdSaveToFile.Location = New System.Drawing.Point(407, 310)
		Me.cmdSaveToFile.Name = "cmdSaveToFile"
		Me.cmdSaveToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveToFile.Size = New System.Drawing.Size(217, 27)
		Me.cmdSaveToFile.TabIndex = 30
		Me.cmdSaveToFile.Text = "&Save to File"
		Me.cmdSaveToFile.UseVisualStyleBackColor = False
		'
		'_SSTab1_TabPage1
		'
		Me._SSTab1_TabPage1.BackColor = System.Drawing.Color.White
		Me._SSTab1_TabPage1.Controls.Add(Me.rtbCorrectReport)
		Me._SSTab1_TabPage1.Controls.Add(Me.cmdPrintCorrectedReport)
		Me._SSTab1_TabPage1.Controls.Add(Me.cmdSaveCorrectedToFile)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 28)
		Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(630, 342)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = "Corrected Report"
		'
		'rtbCorrectReport
		'
		Me.rtbCorrectReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.rtbCorrectReport.BackColor = System.Drawing.Color.White
		Me.rtbCorrectReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.rtbCorrectReport.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rtbCorrectReport.Location = New System.Drawing.Point(8, 24)
		Me.rtbCorrectReport.Name = "rtbCorrectReport"
		Me.rtbCorrectReport.ReadOnly = True
		Me.rtbCorrectReport.Size = New System.Drawing.Size(616, 280)
		Me.rtbCorrectReport.TabIndex = 27
		Me.rtbCorrectReport.Text = ""
		Me.rtbCorrectReport.WordWrap = False
		'
		'cmdPrintCorrectedReport
		'
		Me.cmdPrintCorrectedReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdPrintCorrectedReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintCorrectedReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintCorrectedReport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrintCorrectedReport.ForeColor = System.Drawing.Color.White
		Me.cmdPrintCorrectedReport.Location = New System.Drawing.Point(8, 310)
		Me.cmdPrintCorrectedReport.Name = "cmdPrintCorrectedReport"
		Me.cmdPrintCorrectedReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintCorrectedReport.Size = New System.Drawing.Size(217, 27)
		Me.cmdPrintCorrectedReport.TabIndex = 31
		Me.cmdPrintCorrectedReport.Text = "&Print Corrected Report"
		Me.cmdPrintCorrectedReport.UseVisualStyleBackColor = False
		'
		'cmdSaveCorrectedToFile
		'
		Me.cmdSaveCorrectedToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSaveCorrectedToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveCorrectedToFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveCorrectedToFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveCorrectedToFile.ForeColor = System.Drawing.Color.White
		Me.cmdSaveCorrectedToFile.Location = New System.Drawing.Point(407, 310)
		Me.cmdSaveCorrectedToFile.Name = "cmdSaveCorrectedToFile"
		Me.cmdSaveCorrectedToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveCorrectedToFile.Size = New System.Drawing.Size(217, 27)
		Me.cmdSaveCorrectedToFile.TabIndex = 32
		Me.cmdSaveCorrectedToFile.Text = "&Save to File"
		Me.cmdSaveCorrectedToFile.UseVisualStyleBackColor = False
		'
		'_SSTab1_TabPage2
		'
		Me._SSTab1_TabPage2.BackColor = System.Drawing.Color.White
		Me._SSTab1_TabPage2.Controls.Add(Me.rtbUncorrectReport)
		Me._SSTab1_TabPage2.Controls.Add(Me.cmdPrintUnCorrectableReport)
		Me._SSTab1_TabPage2.Controls.Add(Me.cmdSaveUncorrectableReportToFile)
		Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 28)
		Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
		Me._SSTab1_TabPage2.Size = New System.Drawing.Size(630, 342)
		Me._SSTab1_TabPage2.TabIndex = 2
		Me._SSTab1_TabPage2.Text = "Uncorrectable Report"
		'
		'rtbUncorrectReport
		'
		Me.rtbUncorrectReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.rtbUncorrectReport.BackColor = System.Drawing.Color.White
		Me.rtbUncorrectReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.rtbUncorrectReport.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rtbUncorrectReport.Location = New System.Drawing.Point(8, 24)
		Me.rtbUncorrectReport.Name = "rtbUncorrectReport"
		Me.rtbUncorrectReport.ReadOnly = True
		Me.rtbUncorrectReport.Size = New System.Drawing.Size(616, 280)
		Me.rtbUncorrectReport.TabIndex = 28
		Me.rtbUncorrectReport.Text = ""
		Me.rtbUncorrectReport.WordWrap = False
		'
		'cmdPrintUnCorrectableReport
		'
		Me.cmdPrintUnCorrectableReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdPrintUnCorrectableReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintUnCorrectableReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintUnCorrectableReport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrintUnCorrectableReport.ForeColor = System.Drawing.Color.White
		Me.cmdPrintUnCorrectableReport.Location = New System.Drawing.Point(8, 310)
		Me.cmdPrintUnCorrectableReport.Name = "cmdPrintUnCorrectableReport"
		Me.cmdPrintUnCorrectableReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintUnCorrectableReport.Size = New System.Drawing.Size(217, 27)
		Me.cmdPrintUnCorrectableReport.TabIndex = 33
		Me.cmdPrintUnCorrectableReport.Text = "&Print UnCorrectable Report"
		Me.cmdPrintUnCorrectableReport.UseVisualStyleBackColor = False
		'
		'cmdSaveUncorrectableReportToFile
		'
		Me.cmdSaveUncorrectableReportToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSaveUncorrectableReportToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveUncorrectableReportToFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveUncorrectableReportToFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveUncorrectableReportToFile.ForeColor = System.Drawing.Color.White
		Me.cmdSaveUncorrectableReportToFile.Location = New System.Drawing.Point(407, 310)
		Me.cmdSaveUncorrectableReportToFile.Name = "cmdSaveUncorrectableReportToFile"
		Me.cmdSaveUncorrectableReportToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveUncorrectableReportToFile.Size = New System.Drawing.Size(217, 27)
		Me.cmdSaveUncorrectableReportToFile.TabIndex = 34
		Me.cmdSaveUncorrectableReportToFile.Text = "&Save to File"
		Me.cmdSaveUncorrectableReportToFile.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Enabled = False
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(203, 499)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(256, 17)
		Me.Label4.TabIndex = 17
		Me.Label4.Text = "Statement of Mailing Serial Number"
		'
		'Label7
		'
		Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Enabled = False
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(467, 499)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(256, 17)
		Me.Label7.TabIndex = 15
		Me.Label7.Text = "Time of Mailing"
		'
		'Label9
		'
		Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Enabled = False
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(275, 483)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(256, 17)
		Me.Label9.TabIndex = 8
		Me.Label9.Text = "Serial Number of the Delivery Mode Data CD"
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.txtBehalfCustomerName)
		Me.Panel1.Controls.Add(Me.cmbMailingOnBehalfOf)
		Me.Panel1.Controls.Add(Me.txtname)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Controls.Add(Me.Label10)
		Me.Panel1.Controls.Add(Me.lblCustomerInformation)
		Me.Panel1.Location = New System.Drawing.Point(647, 31)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(275, 346)
		Me.Panel1.TabIndex = 40
		'
		'txtBehalfCustomerName
		'
		Me.txtBehalfCustomerName.AcceptsReturn = True
		Me.txtBehalfCustomerName.BackColor = System.Drawing.SystemColors.Window
		Me.txtBehalfCustomerName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBehalfCustomerName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBehalfCustomerName.Location = New System.Drawing.Point(525, 41)
		Me.txtBehalfCustomerName.MaxLength = 0
		Me.txtBehalfCustomerName.Name = "txtBehalfCustomerName"
		Me.txtBehalfCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBehalfCustomerName.Size = New System.Drawing.Size(9, 20)
		Me.txtBehalfCustomerName.TabIndex = 36
		Me.txtBehalfCustomerName.Visible = False
		'
		'cmbMailingOnBehalfOf
		'
		Me.cmbMailingOnBehalfOf.BackColor = System.Drawing.SystemColors.Window
		Me.cmbMailingOnBehalfOf.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbMailingOnBehalfOf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMailingOnBehalfOf.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbMailingOnBehalfOf.Location = New System.Drawing.Point(7, 117)
		Me.cmbMailingOnBehalfOf.Name = "cmbMailingOnBehalfOf"
		Me.cmbMailingOnBehalfOf.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbMailingOnBehalfOf.Size = New System.Drawing.Size(257, 21)
		Me.cmbMailingOnBehalfOf.TabIndex = 35
		'
		'txtname
		'
		Me.txtname.AcceptsReturn = True
		Me.txtname.BackColor = System.Drawing.SystemColors.Window
		Me.txtname.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtname.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtname.Location = New System.Drawing.Point(8, 68)
		Me.txtname.MaxLength = 0
		Me.txtname.Name = "txtname"
		Me.txtname.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtname.Size = New System.Drawing.Size(256, 20)
		Me.txtname.TabIndex = 24
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(7, 100)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(256, 17)
		Me.Label2.TabIndex = 30
		Me.Label2.Text = "Mailing on Behalf Of"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(5, 51)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(257, 17)
		Me.Label10.TabIndex = 29
		Me.Label10.Text = "Customer Name (Your Company Name)"
		'
		'lblCustomerInformation
		'
		Me.lblCustomerInformation.AutoSize = True
		Me.lblCustomerInformation.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCustomerInformation.Location = New System.Drawing.Point(3, 6)
		Me.lblCustomerInformation.Name = "lblCustomerInformation"
		Me.lblCustomerInformation.Size = New System.Drawing.Size(218, 25)
		Me.lblCustomerInformation.TabIndex = 0
		Me.lblCustomerInformation.Text = "Customer Information"
		'
		'FormValidationReport2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(929, 480)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.cmdFilterRecords)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.cmdSaveAllReports)
		Me.Controls.Add(Me.cmdPrintAllReports)
		Me.Controls.Add(Me.chkDisableWindow)
		Me.Controls.Add(Me.txtcustomeradd)
		Me.Controls.Add(Me.cmdCorrectedAddresses)
		Me.Controls.Add(Me.cmdIncorrectable)
		Me.Controls.Add(Me.txtDMDSerial)
		Me.Controls.Add(Me.txttime)
		Me.Controls.Add(Me.txttele)
		Me.Controls.Add(Me.SSTab1)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label9)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MinimizeBox = False
		Me.Name = "FormValidationReport2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Validation Report"
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me._SSTab1_TabPage1.ResumeLayout(False)
		Me._SSTab1_TabPage2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents cmbMailingOnBehalfOf As System.Windows.Forms.ComboBox
    Public WithEvents txtname As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCustomerInformation As System.Windows.Forms.Label
    Public WithEvents txtBehalfCustomerName As System.Windows.Forms.TextBox
#End Region
End Class
