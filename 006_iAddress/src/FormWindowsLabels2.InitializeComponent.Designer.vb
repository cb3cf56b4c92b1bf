Partial Class FormWindowsLabels2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cmdFont = New System.Windows.Forms.Button()
        Me.chkTestForTruncation = New System.Windows.Forms.CheckBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.txtIndiciaHeight = New System.Windows.Forms.TextBox()
        Me.txtIndiciaWidth = New System.Windows.Forms.TextBox()
        Me.cmdDeletePicture = New System.Windows.Forms.Button()
        Me.cmdInsertPicture = New System.Windows.Forms.Button()
        Me.txtPicWidth = New System.Windows.Forms.TextBox()
        Me.txtPicHeight = New System.Windows.Forms.TextBox()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdFirstRecord = New System.Windows.Forms.Button()
        Me.cmdLastRecord = New System.Windows.Forms.Button()
        Me.cmdPrevious10PercentRecords = New System.Windows.Forms.Button()
        Me.txtGotoRecordNumber = New System.Windows.Forms.TextBox()
        Me.cmdPreviousRecord = New System.Windows.Forms.Button()
        Me.cmdNextRecord = New System.Windows.Forms.Button()
        Me.picBoxOneLabel = New System.Windows.Forms.PictureBox()
        Me.FrameTabData = New System.Windows.Forms.Panel()
        Me.txtLabelTemplate = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.txtTop = New System.Windows.Forms.TextBox()
        Me.txtLeft = New System.Windows.Forms.TextBox()
        Me.cmdAddField = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTopunits = New System.Windows.Forms.Label()
        Me.lblLeftUnits = New System.Windows.Forms.Label()
        Me.framWindowsTemplates = New System.Windows.Forms.Panel()
        Me.cmbWindowsTemplate = New System.Windows.Forms.ComboBox()
        Me.tabTextBoxes = New System.Windows.Forms.TabControl()
        Me._tabTextBoxes_TabPage0 = New System.Windows.Forms.TabPage()
        Me._tabTextBoxes_TabPage1 = New System.Windows.Forms.TabPage()
        Me._tabTextBoxes_TabPage2 = New System.Windows.Forms.TabPage()
        Me._tabTextBoxes_TabPage3 = New System.Windows.Forms.TabPage()
        Me._tabTextBoxes_TabPage4 = New System.Windows.Forms.TabPage()
        Me._tabTextBoxes_TabPage5 = New System.Windows.Forms.TabPage()
        Me.FrameIndicia = New System.Windows.Forms.GroupBox()
        Me.chkAspect = New System.Windows.Forms.CheckBox()
        Me.optFrench = New System.Windows.Forms.RadioButton()
        Me.optEnglish = New System.Windows.Forms.RadioButton()
        Me.cmdIndiciaFont = New System.Windows.Forms.Button()
        Me.cmdDeleteIndicia = New System.Windows.Forms.Button()
        Me.picIndiciaPreview = New System.Windows.Forms.PictureBox()
        Me.txtCPCNumber = New System.Windows.Forms.TextBox()
        Me.cmbMailingType = New System.Windows.Forms.ComboBox()
        Me.txtIndiciaTop = New System.Windows.Forms.TextBox()
        Me.txtIndicaLeft = New System.Windows.Forms.TextBox()
        Me.lblMailingType = New System.Windows.Forms.Label()
        Me.lblCPCNumbuer = New System.Windows.Forms.Label()
        Me.lblIndiciaWidth = New System.Windows.Forms.Label()
        Me.lblIndiciaHeight = New System.Windows.Forms.Label()
        Me.lblIndiciaTop = New System.Windows.Forms.Label()
        Me.lblIndiciaLeft = New System.Windows.Forms.Label()
        Me._tabTextBoxes_TabPage6 = New System.Windows.Forms.TabPage()
        Me.FramePicture = New System.Windows.Forms.GroupBox()
        Me.tpic = New System.Windows.Forms.PictureBox()
        Me.txtPicLeft = New System.Windows.Forms.TextBox()
        Me.txtPicTop = New System.Windows.Forms.TextBox()
        Me.lblPicWidth = New System.Windows.Forms.Label()
        Me.lblPicHeight = New System.Windows.Forms.Label()
        Me.lblPicTop = New System.Windows.Forms.Label()
        Me.lblPicLeft = New System.Windows.Forms.Label()
        Me._tabTextBoxes_TabPage7 = New System.Windows.Forms.TabPage()
        Me.frameBarcode = New System.Windows.Forms.GroupBox()
        Me.lblBarcode = New System.Windows.Forms.Label()
        Me.chkIncludeBarcode = New System.Windows.Forms.CheckBox()
        Me.txtBarLeft = New System.Windows.Forms.TextBox()
        Me.txtBarTop = New System.Windows.Forms.TextBox()
        Me.lblUSPSIMBImage = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._tabTextBoxes_TabPage8 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.txtMachineableBarcodeTop = New System.Windows.Forms.TextBox()
        Me.txtMachineableBarcodeLeft = New System.Windows.Forms.TextBox()
        Me.chkIncludeMachineableBarcode = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._tabTextBoxes_TabPage9 = New System.Windows.Forms.TabPage()
        Me.picQRCodeSample = New System.Windows.Forms.PictureBox()
        Me.chkIncludeQRCode = New System.Windows.Forms.CheckBox()
        Me.txtQRCWidth = New System.Windows.Forms.TextBox()
        Me.txtQRCLeft = New System.Windows.Forms.TextBox()
        Me.txtQRCTop = New System.Windows.Forms.TextBox()
        Me.lblQRWarning = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.frameIncludeUncoded = New System.Windows.Forms.Panel()
        Me.optNoUncoded = New System.Windows.Forms.RadioButton()
        Me.optIncludeUncoded = New System.Windows.Forms.RadioButton()
        Me.cmdProperties = New System.Windows.Forms.Button()
        Me.cmbLabelForms = New System.Windows.Forms.ComboBox()
        Me.cmbTemplates = New System.Windows.Forms.ComboBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.panelPagePreview = New System.Windows.Forms.Panel()
        Me.picBoxPreview = New System.Windows.Forms.PictureBox()
        Me.framePrintPreviewButtons = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPreviewPageNumber = New System.Windows.Forms.TextBox()
        Me.cmdFirstPage = New System.Windows.Forms.Button()
        Me.cmdMovePrevious10Percent = New System.Windows.Forms.Button()
        Me.cmdPreviousPage = New System.Windows.Forms.Button()
        Me.cmbZoom = New System.Windows.Forms.ComboBox()
        Me.cmdNextPage = New System.Windows.Forms.Button()
        Me.cmdMoveForward10Percent = New System.Windows.Forms.Button()
        Me.cmdMoveLast = New System.Windows.Forms.Button()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.HScrollOneLabel = New System.Windows.Forms.HScrollBar()
        Me.VScrollOneLabel = New System.Windows.Forms.VScrollBar()
        Me.cmdForward10PercentRecords = New System.Windows.Forms.Button()
        Me.lblOneLabelTooBig = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        CType(Me.picBoxOneLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameTabData.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.framWindowsTemplates.SuspendLayout()
        Me.tabTextBoxes.SuspendLayout()
        Me._tabTextBoxes_TabPage0.SuspendLayout()
        Me._tabTextBoxes_TabPage5.SuspendLayout()
        Me.FrameIndicia.SuspendLayout()
        CType(Me.picIndiciaPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabTextBoxes_TabPage6.SuspendLayout()
        Me.FramePicture.SuspendLayout()
        CType(Me.tpic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabTextBoxes_TabPage7.SuspendLayout()
        Me.frameBarcode.SuspendLayout()
        Me._tabTextBoxes_TabPage8.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._tabTextBoxes_TabPage9.SuspendLayout()
        CType(Me.picQRCodeSample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameIncludeUncoded.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.panelPagePreview.SuspendLayout()
        CType(Me.picBoxPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framePrintPreviewButtons.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFont
        '
        Me.cmdFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFont.Font = New System.Drawing.Font("Georgia", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFont.ForeColor = System.Drawing.Color.White
        Me.cmdFont.Location = New System.Drawing.Point(368, 7)
        Me.cmdFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFont.Size = New System.Drawing.Size(38, 25)
        Me.cmdFont.TabIndex = 49
        Me.cmdFont.Text = "A"
        Me.cmdFont.UseVisualStyleBackColor = False
        '
        'chkTestForTruncation
        '
        Me.chkTestForTruncation.BackColor = System.Drawing.Color.White
        Me.chkTestForTruncation.Checked = True
        Me.chkTestForTruncation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTestForTruncation.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTestForTruncation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTestForTruncation.Location = New System.Drawing.Point(343, 5)
        Me.chkTestForTruncation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTestForTruncation.Name = "chkTestForTruncation"
        Me.chkTestForTruncation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTestForTruncation.Size = New System.Drawing.Size(250, 40)
        Me.chkTestForTruncation.TabIndex = 89
        Me.chkTestForTruncation.Text = "Test for Truncation on print."
        Me.chkTestForTruncation.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(170, 12)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(82, 26)
        Me.cmdSave.TabIndex = 86
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(258, 12)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(79, 26)
        Me.cmdDelete.TabIndex = 85
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'txtIndiciaHeight
        '
        Me.txtIndiciaHeight.AcceptsReturn = True
        Me.txtIndiciaHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtIndiciaHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIndiciaHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIndiciaHeight.Location = New System.Drawing.Point(185, 75)
        Me.txtIndiciaHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtIndiciaHeight.MaxLength = 0
        Me.txtIndiciaHeight.Name = "txtIndiciaHeight"
        Me.txtIndiciaHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIndiciaHeight.Size = New System.Drawing.Size(38, 23)
        Me.txtIndiciaHeight.TabIndex = 65
        Me.txtIndiciaHeight.Text = "1.2"
        '
        'txtIndiciaWidth
        '
        Me.txtIndiciaWidth.AcceptsReturn = True
        Me.txtIndiciaWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtIndiciaWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIndiciaWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIndiciaWidth.Location = New System.Drawing.Point(293, 75)
        Me.txtIndiciaWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtIndiciaWidth.MaxLength = 0
        Me.txtIndiciaWidth.Name = "txtIndiciaWidth"
        Me.txtIndiciaWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIndiciaWidth.Size = New System.Drawing.Size(38, 23)
        Me.txtIndiciaWidth.TabIndex = 64
        Me.txtIndiciaWidth.Text = "2.1"
        '
        'cmdDeletePicture
        '
        Me.cmdDeletePicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeletePicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeletePicture.ForeColor = System.Drawing.Color.White
        Me.cmdDeletePicture.Location = New System.Drawing.Point(279, 49)
        Me.cmdDeletePicture.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeletePicture.Name = "cmdDeletePicture"
        Me.cmdDeletePicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeletePicture.Size = New System.Drawing.Size(122, 25)
        Me.cmdDeletePicture.TabIndex = 79
        Me.cmdDeletePicture.Text = "Delete Picture"
        Me.cmdDeletePicture.UseVisualStyleBackColor = False
        '
        'cmdInsertPicture
        '
        Me.cmdInsertPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdInsertPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInsertPicture.ForeColor = System.Drawing.Color.White
        Me.cmdInsertPicture.Location = New System.Drawing.Point(279, 20)
        Me.cmdInsertPicture.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdInsertPicture.Name = "cmdInsertPicture"
        Me.cmdInsertPicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInsertPicture.Size = New System.Drawing.Size(122, 25)
        Me.cmdInsertPicture.TabIndex = 78
        Me.cmdInsertPicture.Text = "Insert Picture"
        Me.cmdInsertPicture.UseVisualStyleBackColor = False
        '
        'txtPicWidth
        '
        Me.txtPicWidth.AcceptsReturn = True
        Me.txtPicWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtPicWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPicWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPicWidth.Location = New System.Drawing.Point(219, 20)
        Me.txtPicWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPicWidth.MaxLength = 0
        Me.txtPicWidth.Name = "txtPicWidth"
        Me.txtPicWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPicWidth.Size = New System.Drawing.Size(28, 23)
        Me.txtPicWidth.TabIndex = 77
        Me.txtPicWidth.Text = "1"
        '
        'txtPicHeight
        '
        Me.txtPicHeight.AcceptsReturn = True
        Me.txtPicHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtPicHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPicHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPicHeight.Location = New System.Drawing.Point(94, 20)
        Me.txtPicHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPicHeight.MaxLength = 0
        Me.txtPicHeight.Name = "txtPicHeight"
        Me.txtPicHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPicHeight.Size = New System.Drawing.Size(28, 23)
        Me.txtPicHeight.TabIndex = 76
        Me.txtPicHeight.Text = "1"
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(809, 580)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdFirstRecord
        '
        Me.cmdFirstRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFirstRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFirstRecord.ForeColor = System.Drawing.Color.White
        Me.cmdFirstRecord.Location = New System.Drawing.Point(19, 10)
        Me.cmdFirstRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFirstRecord.Name = "cmdFirstRecord"
        Me.cmdFirstRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFirstRecord.Size = New System.Drawing.Size(48, 26)
        Me.cmdFirstRecord.TabIndex = 31
        Me.cmdFirstRecord.Text = "|<<"
        Me.cmdFirstRecord.UseVisualStyleBackColor = False
        '
        'cmdLastRecord
        '
        Me.cmdLastRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLastRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLastRecord.ForeColor = System.Drawing.Color.White
        Me.cmdLastRecord.Location = New System.Drawing.Point(288, 10)
        Me.cmdLastRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdLastRecord.Name = "cmdLastRecord"
        Me.cmdLastRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLastRecord.Size = New System.Drawing.Size(48, 26)
        Me.cmdLastRecord.TabIndex = 30
        Me.cmdLastRecord.Text = ">>|"
        Me.cmdLastRecord.UseVisualStyleBackColor = False
        '
        'cmdPrevious10PercentRecords
        '
        Me.cmdPrevious10PercentRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrevious10PercentRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrevious10PercentRecords.ForeColor = System.Drawing.Color.White
        Me.cmdPrevious10PercentRecords.Location = New System.Drawing.Point(75, 10)
        Me.cmdPrevious10PercentRecords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrevious10PercentRecords.Name = "cmdPrevious10PercentRecords"
        Me.cmdPrevious10PercentRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrevious10PercentRecords.Size = New System.Drawing.Size(37, 26)
        Me.cmdPrevious10PercentRecords.TabIndex = 28
        Me.cmdPrevious10PercentRecords.Text = "<<"
        Me.cmdPrevious10PercentRecords.UseVisualStyleBackColor = False
        '
        'txtGotoRecordNumber
        '
        Me.txtGotoRecordNumber.AcceptsReturn = True
        Me.txtGotoRecordNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtGotoRecordNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGotoRecordNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGotoRecordNumber.Location = New System.Drawing.Point(154, 10)
        Me.txtGotoRecordNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGotoRecordNumber.MaxLength = 0
        Me.txtGotoRecordNumber.Name = "txtGotoRecordNumber"
        Me.txtGotoRecordNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGotoRecordNumber.Size = New System.Drawing.Size(47, 23)
        Me.txtGotoRecordNumber.TabIndex = 27
        '
        'cmdPreviousRecord
        '
        Me.cmdPreviousRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPreviousRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPreviousRecord.ForeColor = System.Drawing.Color.White
        Me.cmdPreviousRecord.Location = New System.Drawing.Point(120, 10)
        Me.cmdPreviousRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPreviousRecord.Name = "cmdPreviousRecord"
        Me.cmdPreviousRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPreviousRecord.Size = New System.Drawing.Size(26, 26)
        Me.cmdPreviousRecord.TabIndex = 26
        Me.cmdPreviousRecord.Text = "<"
        Me.cmdPreviousRecord.UseVisualStyleBackColor = False
        '
        'cmdNextRecord
        '
        Me.cmdNextRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNextRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextRecord.ForeColor = System.Drawing.Color.White
        Me.cmdNextRecord.Location = New System.Drawing.Point(209, 10)
        Me.cmdNextRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNextRecord.Name = "cmdNextRecord"
        Me.cmdNextRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNextRecord.Size = New System.Drawing.Size(26, 26)
        Me.cmdNextRecord.TabIndex = 25
        Me.cmdNextRecord.Text = ">"
        Me.cmdNextRecord.UseVisualStyleBackColor = False
        '
        'picBoxOneLabel
        '
        Me.picBoxOneLabel.BackColor = System.Drawing.Color.White
        Me.picBoxOneLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBoxOneLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBoxOneLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picBoxOneLabel.InitialImage = Nothing
        Me.picBoxOneLabel.Location = New System.Drawing.Point(3, 39)
        Me.picBoxOneLabel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picBoxOneLabel.Name = "picBoxOneLabel"
        Me.picBoxOneLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBoxOneLabel.Size = New System.Drawing.Size(435, 203)
        Me.picBoxOneLabel.TabIndex = 24
        Me.picBoxOneLabel.TabStop = False
        '
        'FrameTabData
        '
        Me.FrameTabData.BackColor = System.Drawing.SystemColors.Control
        Me.FrameTabData.Controls.Add(Me.txtLabelTemplate)
        Me.FrameTabData.Controls.Add(Me.Frame1)
        Me.FrameTabData.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameTabData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTabData.Location = New System.Drawing.Point(0, 0)
        Me.FrameTabData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameTabData.Name = "FrameTabData"
        Me.FrameTabData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTabData.Size = New System.Drawing.Size(416, 450)
        Me.FrameTabData.TabIndex = 46
        '
        'txtLabelTemplate
        '
        Me.txtLabelTemplate.AcceptsReturn = True
        Me.txtLabelTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.txtLabelTemplate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLabelTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabelTemplate.Location = New System.Drawing.Point(0, 69)
        Me.txtLabelTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLabelTemplate.MaxLength = 0
        Me.txtLabelTemplate.Multiline = True
        Me.txtLabelTemplate.Name = "txtLabelTemplate"
        Me.txtLabelTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLabelTemplate.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLabelTemplate.Size = New System.Drawing.Size(414, 377)
        Me.txtLabelTemplate.TabIndex = 56
        Me.txtLabelTemplate.WordWrap = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.txtTop)
        Me.Frame1.Controls.Add(Me.txtLeft)
        Me.Frame1.Controls.Add(Me.cmdFont)
        Me.Frame1.Controls.Add(Me.cmdAddField)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.lblTopunits)
        Me.Frame1.Controls.Add(Me.lblLeftUnits)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(413, 66)
        Me.Frame1.TabIndex = 47
        Me.Frame1.Text = " "
        '
        'txtTop
        '
        Me.txtTop.AcceptsReturn = True
        Me.txtTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTop.Location = New System.Drawing.Point(189, 38)
        Me.txtTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTop.MaxLength = 0
        Me.txtTop.Name = "txtTop"
        Me.txtTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTop.Size = New System.Drawing.Size(47, 23)
        Me.txtTop.TabIndex = 51
        '
        'txtLeft
        '
        Me.txtLeft.AcceptsReturn = True
        Me.txtLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLeft.Location = New System.Drawing.Point(189, 9)
        Me.txtLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLeft.MaxLength = 0
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLeft.Size = New System.Drawing.Size(47, 23)
        Me.txtLeft.TabIndex = 50
        '
        'cmdAddField
        '
        Me.cmdAddField.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddField.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddField.ForeColor = System.Drawing.Color.White
        Me.cmdAddField.Location = New System.Drawing.Point(6, 10)
        Me.cmdAddField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddField.Name = "cmdAddField"
        Me.cmdAddField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddField.Size = New System.Drawing.Size(94, 44)
        Me.cmdAddField.TabIndex = 48
        Me.cmdAddField.Text = "Add Field"
        Me.cmdAddField.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(118, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 21)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "Left :"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(118, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 21)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Top :"
        '
        'lblTopunits
        '
        Me.lblTopunits.BackColor = System.Drawing.Color.White
        Me.lblTopunits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTopunits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTopunits.Location = New System.Drawing.Point(242, 39)
        Me.lblTopunits.Name = "lblTopunits"
        Me.lblTopunits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTopunits.Size = New System.Drawing.Size(73, 21)
        Me.lblTopunits.TabIndex = 53
        Me.lblTopunits.Text = "in"
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLeftUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLeftUnits.Location = New System.Drawing.Point(242, 10)
        Me.lblLeftUnits.Name = "lblLeftUnits"
        Me.lblLeftUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLeftUnits.Size = New System.Drawing.Size(73, 21)
        Me.lblLeftUnits.TabIndex = 52
        Me.lblLeftUnits.Text = "in"
        '
        'framWindowsTemplates
        '
        Me.framWindowsTemplates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.framWindowsTemplates.BackColor = System.Drawing.Color.White
        Me.framWindowsTemplates.Controls.Add(Me.chkTestForTruncation)
        Me.framWindowsTemplates.Controls.Add(Me.cmbWindowsTemplate)
        Me.framWindowsTemplates.Controls.Add(Me.cmdSave)
        Me.framWindowsTemplates.Controls.Add(Me.cmdDelete)
        Me.framWindowsTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.framWindowsTemplates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framWindowsTemplates.Location = New System.Drawing.Point(4, 567)
        Me.framWindowsTemplates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.framWindowsTemplates.Name = "framWindowsTemplates"
        Me.framWindowsTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framWindowsTemplates.Size = New System.Drawing.Size(596, 49)
        Me.framWindowsTemplates.TabIndex = 84
        Me.framWindowsTemplates.Text = "Frame2"
        '
        'cmbWindowsTemplate
        '
        Me.cmbWindowsTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWindowsTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbWindowsTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbWindowsTemplate.Location = New System.Drawing.Point(7, 13)
        Me.cmbWindowsTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbWindowsTemplate.Name = "cmbWindowsTemplate"
        Me.cmbWindowsTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbWindowsTemplate.Size = New System.Drawing.Size(150, 24)
        Me.cmbWindowsTemplate.TabIndex = 87
        '
        'tabTextBoxes
        '
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage0)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage1)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage2)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage3)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage4)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage5)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage6)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage7)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage8)
        Me.tabTextBoxes.Controls.Add(Me._tabTextBoxes_TabPage9)
        Me.tabTextBoxes.ItemSize = New System.Drawing.Size(42, 18)
        Me.tabTextBoxes.Location = New System.Drawing.Point(4, 62)
        Me.tabTextBoxes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabTextBoxes.Name = "tabTextBoxes"
        Me.tabTextBoxes.SelectedIndex = 5
        Me.tabTextBoxes.Size = New System.Drawing.Size(427, 472)
        Me.tabTextBoxes.TabIndex = 35
        '
        '_tabTextBoxes_TabPage0
        '
        Me._tabTextBoxes_TabPage0.Controls.Add(Me.FrameTabData)
        Me._tabTextBoxes_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage0.Name = "_tabTextBoxes_TabPage0"
        Me._tabTextBoxes_TabPage0.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage0.TabIndex = 0
        Me._tabTextBoxes_TabPage0.Text = "Text1"
        '
        '_tabTextBoxes_TabPage1
        '
        Me._tabTextBoxes_TabPage1.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage1.Name = "_tabTextBoxes_TabPage1"
        Me._tabTextBoxes_TabPage1.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage1.TabIndex = 1
        Me._tabTextBoxes_TabPage1.Text = "Text2"
        '
        '_tabTextBoxes_TabPage2
        '
        Me._tabTextBoxes_TabPage2.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage2.Name = "_tabTextBoxes_TabPage2"
        Me._tabTextBoxes_TabPage2.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage2.TabIndex = 2
        Me._tabTextBoxes_TabPage2.Text = "Text3"
        '
        '_tabTextBoxes_TabPage3
        '
        Me._tabTextBoxes_TabPage3.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage3.Name = "_tabTextBoxes_TabPage3"
        Me._tabTextBoxes_TabPage3.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage3.TabIndex = 3
        Me._tabTextBoxes_TabPage3.Text = "Text4"
        '
        '_tabTextBoxes_TabPage4
        '
        Me._tabTextBoxes_TabPage4.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage4.Name = "_tabTextBoxes_TabPage4"
        Me._tabTextBoxes_TabPage4.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage4.TabIndex = 4
        Me._tabTextBoxes_TabPage4.Text = "Text5"
        '
        '_tabTextBoxes_TabPage5
        '
        Me._tabTextBoxes_TabPage5.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage5.Controls.Add(Me.FrameIndicia)
        Me._tabTextBoxes_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage5.Name = "_tabTextBoxes_TabPage5"
        Me._tabTextBoxes_TabPage5.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage5.TabIndex = 5
        Me._tabTextBoxes_TabPage5.Text = "Indicia"
        '
        'FrameIndicia
        '
        Me.FrameIndicia.BackColor = System.Drawing.Color.White
        Me.FrameIndicia.Controls.Add(Me.chkAspect)
        Me.FrameIndicia.Controls.Add(Me.optFrench)
        Me.FrameIndicia.Controls.Add(Me.optEnglish)
        Me.FrameIndicia.Controls.Add(Me.cmdIndiciaFont)
        Me.FrameIndicia.Controls.Add(Me.txtIndiciaHeight)
        Me.FrameIndicia.Controls.Add(Me.txtIndiciaWidth)
        Me.FrameIndicia.Controls.Add(Me.cmdDeleteIndicia)
        Me.FrameIndicia.Controls.Add(Me.picIndiciaPreview)
        Me.FrameIndicia.Controls.Add(Me.txtCPCNumber)
        Me.FrameIndicia.Controls.Add(Me.cmbMailingType)
        Me.FrameIndicia.Controls.Add(Me.txtIndiciaTop)
        Me.FrameIndicia.Controls.Add(Me.txtIndicaLeft)
        Me.FrameIndicia.Controls.Add(Me.lblMailingType)
        Me.FrameIndicia.Controls.Add(Me.lblCPCNumbuer)
        Me.FrameIndicia.Controls.Add(Me.lblIndiciaWidth)
        Me.FrameIndicia.Controls.Add(Me.lblIndiciaHeight)
        Me.FrameIndicia.Controls.Add(Me.lblIndiciaTop)
        Me.FrameIndicia.Controls.Add(Me.lblIndiciaLeft)
        Me.FrameIndicia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameIndicia.Location = New System.Drawing.Point(0, 0)
        Me.FrameIndicia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameIndicia.Name = "FrameIndicia"
        Me.FrameIndicia.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameIndicia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameIndicia.Size = New System.Drawing.Size(419, 449)
        Me.FrameIndicia.TabIndex = 57
        Me.FrameIndicia.TabStop = False
        '
        'chkAspect
        '
        Me.chkAspect.BackColor = System.Drawing.Color.White
        Me.chkAspect.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAspect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAspect.Location = New System.Drawing.Point(111, 9)
        Me.chkAspect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAspect.Name = "chkAspect"
        Me.chkAspect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAspect.Size = New System.Drawing.Size(199, 39)
        Me.chkAspect.TabIndex = 93
        Me.chkAspect.Text = "Maintain Aspect Ratio"
        Me.chkAspect.UseVisualStyleBackColor = False
        '
        'optFrench
        '
        Me.optFrench.BackColor = System.Drawing.Color.White
        Me.optFrench.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFrench.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFrench.Location = New System.Drawing.Point(338, 49)
        Me.optFrench.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optFrench.Name = "optFrench"
        Me.optFrench.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFrench.Size = New System.Drawing.Size(76, 29)
        Me.optFrench.TabIndex = 92
        Me.optFrench.TabStop = True
        Me.optFrench.Text = "French"
        Me.optFrench.UseVisualStyleBackColor = False
        '
        'optEnglish
        '
        Me.optEnglish.BackColor = System.Drawing.Color.White
        Me.optEnglish.Checked = True
        Me.optEnglish.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEnglish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEnglish.Location = New System.Drawing.Point(337, 16)
        Me.optEnglish.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEnglish.Size = New System.Drawing.Size(76, 29)
        Me.optEnglish.TabIndex = 91
        Me.optEnglish.TabStop = True
        Me.optEnglish.Text = "English"
        Me.optEnglish.UseVisualStyleBackColor = False
        '
        'cmdIndiciaFont
        '
        Me.cmdIndiciaFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdIndiciaFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIndiciaFont.ForeColor = System.Drawing.Color.White
        Me.cmdIndiciaFont.Location = New System.Drawing.Point(6, 12)
        Me.cmdIndiciaFont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdIndiciaFont.Name = "cmdIndiciaFont"
        Me.cmdIndiciaFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIndiciaFont.Size = New System.Drawing.Size(101, 36)
        Me.cmdIndiciaFont.TabIndex = 88
        Me.cmdIndiciaFont.Text = "Indicia Font"
        Me.cmdIndiciaFont.UseVisualStyleBackColor = False
        '
        'cmdDeleteIndicia
        '
        Me.cmdDeleteIndicia.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeleteIndicia.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteIndicia.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteIndicia.Location = New System.Drawing.Point(5, 49)
        Me.cmdDeleteIndicia.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeleteIndicia.Name = "cmdDeleteIndicia"
        Me.cmdDeleteIndicia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteIndicia.Size = New System.Drawing.Size(101, 37)
        Me.cmdDeleteIndicia.TabIndex = 63
        Me.cmdDeleteIndicia.Text = "Delete Indicia"
        Me.cmdDeleteIndicia.UseVisualStyleBackColor = False
        '
        'picIndiciaPreview
        '
        Me.picIndiciaPreview.BackColor = System.Drawing.Color.White
        Me.picIndiciaPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picIndiciaPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.picIndiciaPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picIndiciaPreview.InitialImage = Nothing
        Me.picIndiciaPreview.Location = New System.Drawing.Point(41, 227)
        Me.picIndiciaPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picIndiciaPreview.Name = "picIndiciaPreview"
        Me.picIndiciaPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picIndiciaPreview.Size = New System.Drawing.Size(336, 167)
        Me.picIndiciaPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIndiciaPreview.TabIndex = 62
        Me.picIndiciaPreview.TabStop = False
        '
        'txtCPCNumber
        '
        Me.txtCPCNumber.AcceptsReturn = True
        Me.txtCPCNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtCPCNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCPCNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCPCNumber.Location = New System.Drawing.Point(41, 196)
        Me.txtCPCNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCPCNumber.MaxLength = 0
        Me.txtCPCNumber.Name = "txtCPCNumber"
        Me.txtCPCNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCPCNumber.Size = New System.Drawing.Size(336, 23)
        Me.txtCPCNumber.TabIndex = 61
        '
        'cmbMailingType
        '
        Me.cmbMailingType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMailingType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMailingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailingType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMailingType.Items.AddRange(New Object() {"", ""})
        Me.cmbMailingType.Location = New System.Drawing.Point(41, 146)
        Me.cmbMailingType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbMailingType.Name = "cmbMailingType"
        Me.cmbMailingType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMailingType.Size = New System.Drawing.Size(336, 24)
        Me.cmbMailingType.TabIndex = 60
        '
        'txtIndiciaTop
        '
        Me.txtIndiciaTop.AcceptsReturn = True
        Me.txtIndiciaTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtIndiciaTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIndiciaTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIndiciaTop.Location = New System.Drawing.Point(293, 107)
        Me.txtIndiciaTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtIndiciaTop.MaxLength = 0
        Me.txtIndiciaTop.Name = "txtIndiciaTop"
        Me.txtIndiciaTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIndiciaTop.Size = New System.Drawing.Size(38, 23)
        Me.txtIndiciaTop.TabIndex = 59
        Me.txtIndiciaTop.Text = "0"
        '
        'txtIndicaLeft
        '
        Me.txtIndicaLeft.AcceptsReturn = True
        Me.txtIndicaLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtIndicaLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIndicaLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIndicaLeft.Location = New System.Drawing.Point(185, 107)
        Me.txtIndicaLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtIndicaLeft.MaxLength = 0
        Me.txtIndicaLeft.Name = "txtIndicaLeft"
        Me.txtIndicaLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIndicaLeft.Size = New System.Drawing.Size(38, 23)
        Me.txtIndicaLeft.TabIndex = 58
        Me.txtIndicaLeft.Text = "0"
        '
        'lblMailingType
        '
        Me.lblMailingType.BackColor = System.Drawing.Color.White
        Me.lblMailingType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMailingType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMailingType.Location = New System.Drawing.Point(38, 128)
        Me.lblMailingType.Name = "lblMailingType"
        Me.lblMailingType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMailingType.Size = New System.Drawing.Size(101, 21)
        Me.lblMailingType.TabIndex = 71
        Me.lblMailingType.Text = "Mailing Type"
        '
        'lblCPCNumbuer
        '
        Me.lblCPCNumbuer.BackColor = System.Drawing.Color.White
        Me.lblCPCNumbuer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCPCNumbuer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCPCNumbuer.Location = New System.Drawing.Point(115, 176)
        Me.lblCPCNumbuer.Name = "lblCPCNumbuer"
        Me.lblCPCNumbuer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCPCNumbuer.Size = New System.Drawing.Size(188, 21)
        Me.lblCPCNumbuer.TabIndex = 70
        Me.lblCPCNumbuer.Text = "Canada Post Customer Number"
        '
        'lblIndiciaWidth
        '
        Me.lblIndiciaWidth.BackColor = System.Drawing.Color.White
        Me.lblIndiciaWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIndiciaWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIndiciaWidth.Location = New System.Drawing.Point(229, 75)
        Me.lblIndiciaWidth.Name = "lblIndiciaWidth"
        Me.lblIndiciaWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIndiciaWidth.Size = New System.Drawing.Size(58, 23)
        Me.lblIndiciaWidth.TabIndex = 69
        Me.lblIndiciaWidth.Text = "Width"
        '
        'lblIndiciaHeight
        '
        Me.lblIndiciaHeight.BackColor = System.Drawing.Color.White
        Me.lblIndiciaHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIndiciaHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIndiciaHeight.Location = New System.Drawing.Point(108, 75)
        Me.lblIndiciaHeight.Name = "lblIndiciaHeight"
        Me.lblIndiciaHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIndiciaHeight.Size = New System.Drawing.Size(71, 23)
        Me.lblIndiciaHeight.TabIndex = 68
        Me.lblIndiciaHeight.Text = "Height"
        '
        'lblIndiciaTop
        '
        Me.lblIndiciaTop.BackColor = System.Drawing.Color.White
        Me.lblIndiciaTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIndiciaTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIndiciaTop.Location = New System.Drawing.Point(229, 108)
        Me.lblIndiciaTop.Name = "lblIndiciaTop"
        Me.lblIndiciaTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIndiciaTop.Size = New System.Drawing.Size(58, 21)
        Me.lblIndiciaTop.TabIndex = 67
        Me.lblIndiciaTop.Text = "Top"
        '
        'lblIndiciaLeft
        '
        Me.lblIndiciaLeft.BackColor = System.Drawing.Color.White
        Me.lblIndiciaLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIndiciaLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIndiciaLeft.Location = New System.Drawing.Point(108, 108)
        Me.lblIndiciaLeft.Name = "lblIndiciaLeft"
        Me.lblIndiciaLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIndiciaLeft.Size = New System.Drawing.Size(71, 21)
        Me.lblIndiciaLeft.TabIndex = 66
        Me.lblIndiciaLeft.Text = "Left"
        '
        '_tabTextBoxes_TabPage6
        '
        Me._tabTextBoxes_TabPage6.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage6.Controls.Add(Me.FramePicture)
        Me._tabTextBoxes_TabPage6.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage6.Name = "_tabTextBoxes_TabPage6"
        Me._tabTextBoxes_TabPage6.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage6.TabIndex = 6
        Me._tabTextBoxes_TabPage6.Text = "Picture"
        '
        'FramePicture
        '
        Me.FramePicture.BackColor = System.Drawing.Color.White
        Me.FramePicture.Controls.Add(Me.cmdDeletePicture)
        Me.FramePicture.Controls.Add(Me.cmdInsertPicture)
        Me.FramePicture.Controls.Add(Me.txtPicWidth)
        Me.FramePicture.Controls.Add(Me.txtPicHeight)
        Me.FramePicture.Controls.Add(Me.tpic)
        Me.FramePicture.Controls.Add(Me.txtPicLeft)
        Me.FramePicture.Controls.Add(Me.txtPicTop)
        Me.FramePicture.Controls.Add(Me.lblPicWidth)
        Me.FramePicture.Controls.Add(Me.lblPicHeight)
        Me.FramePicture.Controls.Add(Me.lblPicTop)
        Me.FramePicture.Controls.Add(Me.lblPicLeft)
        Me.FramePicture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePicture.Location = New System.Drawing.Point(0, 0)
        Me.FramePicture.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FramePicture.Name = "FramePicture"
        Me.FramePicture.Padding = New System.Windows.Forms.Padding(0)
        Me.FramePicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePicture.Size = New System.Drawing.Size(416, 449)
        Me.FramePicture.TabIndex = 72
        Me.FramePicture.TabStop = False
        '
        'tpic
        '
        Me.tpic.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.tpic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpic.Cursor = System.Windows.Forms.Cursors.Default
        Me.tpic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tpic.Location = New System.Drawing.Point(9, 108)
        Me.tpic.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tpic.Name = "tpic"
        Me.tpic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tpic.Size = New System.Drawing.Size(392, 306)
        Me.tpic.TabIndex = 75
        Me.tpic.TabStop = False
        '
        'txtPicLeft
        '
        Me.txtPicLeft.AcceptsReturn = True
        Me.txtPicLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtPicLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPicLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPicLeft.Location = New System.Drawing.Point(94, 49)
        Me.txtPicLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPicLeft.MaxLength = 0
        Me.txtPicLeft.Name = "txtPicLeft"
        Me.txtPicLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPicLeft.Size = New System.Drawing.Size(28, 23)
        Me.txtPicLeft.TabIndex = 74
        Me.txtPicLeft.Text = "0"
        '
        'txtPicTop
        '
        Me.txtPicTop.AcceptsReturn = True
        Me.txtPicTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtPicTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPicTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPicTop.Location = New System.Drawing.Point(219, 49)
        Me.txtPicTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPicTop.MaxLength = 0
        Me.txtPicTop.Name = "txtPicTop"
        Me.txtPicTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPicTop.Size = New System.Drawing.Size(28, 23)
        Me.txtPicTop.TabIndex = 73
        Me.txtPicTop.Text = "0"
        '
        'lblPicWidth
        '
        Me.lblPicWidth.BackColor = System.Drawing.Color.White
        Me.lblPicWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPicWidth.Location = New System.Drawing.Point(163, 21)
        Me.lblPicWidth.Name = "lblPicWidth"
        Me.lblPicWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicWidth.Size = New System.Drawing.Size(57, 21)
        Me.lblPicWidth.TabIndex = 83
        Me.lblPicWidth.Text = "Width"
        '
        'lblPicHeight
        '
        Me.lblPicHeight.BackColor = System.Drawing.Color.White
        Me.lblPicHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPicHeight.Location = New System.Drawing.Point(28, 21)
        Me.lblPicHeight.Name = "lblPicHeight"
        Me.lblPicHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicHeight.Size = New System.Drawing.Size(66, 21)
        Me.lblPicHeight.TabIndex = 82
        Me.lblPicHeight.Text = "Height"
        '
        'lblPicTop
        '
        Me.lblPicTop.BackColor = System.Drawing.Color.White
        Me.lblPicTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPicTop.Location = New System.Drawing.Point(163, 50)
        Me.lblPicTop.Name = "lblPicTop"
        Me.lblPicTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicTop.Size = New System.Drawing.Size(57, 21)
        Me.lblPicTop.TabIndex = 81
        Me.lblPicTop.Text = "Top"
        '
        'lblPicLeft
        '
        Me.lblPicLeft.BackColor = System.Drawing.Color.White
        Me.lblPicLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPicLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPicLeft.Location = New System.Drawing.Point(28, 50)
        Me.lblPicLeft.Name = "lblPicLeft"
        Me.lblPicLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPicLeft.Size = New System.Drawing.Size(57, 21)
        Me.lblPicLeft.TabIndex = 80
        Me.lblPicLeft.Text = "Left"
        '
        '_tabTextBoxes_TabPage7
        '
        Me._tabTextBoxes_TabPage7.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage7.Controls.Add(Me.frameBarcode)
        Me._tabTextBoxes_TabPage7.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage7.Name = "_tabTextBoxes_TabPage7"
        Me._tabTextBoxes_TabPage7.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage7.TabIndex = 7
        Me._tabTextBoxes_TabPage7.Text = "IMB"
        '
        'frameBarcode
        '
        Me.frameBarcode.BackColor = System.Drawing.Color.White
        Me.frameBarcode.Controls.Add(Me.lblBarcode)
        Me.frameBarcode.Controls.Add(Me.chkIncludeBarcode)
        Me.frameBarcode.Controls.Add(Me.txtBarLeft)
        Me.frameBarcode.Controls.Add(Me.txtBarTop)
        Me.frameBarcode.Controls.Add(Me.lblUSPSIMBImage)
        Me.frameBarcode.Controls.Add(Me.Label6)
        Me.frameBarcode.Controls.Add(Me.Label7)
        Me.frameBarcode.Controls.Add(Me.Label5)
        Me.frameBarcode.Controls.Add(Me.Label4)
        Me.frameBarcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameBarcode.Location = New System.Drawing.Point(0, 0)
        Me.frameBarcode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameBarcode.Name = "frameBarcode"
        Me.frameBarcode.Padding = New System.Windows.Forms.Padding(0)
        Me.frameBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBarcode.Size = New System.Drawing.Size(416, 442)
        Me.frameBarcode.TabIndex = 98
        Me.frameBarcode.TabStop = False
        '
        'lblBarcode
        '
        Me.lblBarcode.BackColor = System.Drawing.Color.White
        Me.lblBarcode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBarcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBarcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBarcode.Location = New System.Drawing.Point(9, 125)
        Me.lblBarcode.Name = "lblBarcode"
        Me.lblBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBarcode.Size = New System.Drawing.Size(400, 31)
        Me.lblBarcode.TabIndex = 105
        '
        'chkIncludeBarcode
        '
        Me.chkIncludeBarcode.BackColor = System.Drawing.Color.White
        Me.chkIncludeBarcode.Checked = True
        Me.chkIncludeBarcode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeBarcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeBarcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeBarcode.Location = New System.Drawing.Point(9, 20)
        Me.chkIncludeBarcode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIncludeBarcode.Name = "chkIncludeBarcode"
        Me.chkIncludeBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeBarcode.Size = New System.Drawing.Size(309, 25)
        Me.chkIncludeBarcode.TabIndex = 104
        Me.chkIncludeBarcode.Text = "Include Intelligent Mail Barcode"
        Me.chkIncludeBarcode.UseVisualStyleBackColor = False
        '
        'txtBarLeft
        '
        Me.txtBarLeft.AcceptsReturn = True
        Me.txtBarLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtBarLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBarLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBarLeft.Location = New System.Drawing.Point(154, 53)
        Me.txtBarLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBarLeft.MaxLength = 0
        Me.txtBarLeft.Name = "txtBarLeft"
        Me.txtBarLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBarLeft.Size = New System.Drawing.Size(38, 23)
        Me.txtBarLeft.TabIndex = 100
        Me.txtBarLeft.Text = "0"
        '
        'txtBarTop
        '
        Me.txtBarTop.AcceptsReturn = True
        Me.txtBarTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtBarTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBarTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBarTop.Location = New System.Drawing.Point(269, 53)
        Me.txtBarTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBarTop.MaxLength = 0
        Me.txtBarTop.Name = "txtBarTop"
        Me.txtBarTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBarTop.Size = New System.Drawing.Size(38, 23)
        Me.txtBarTop.TabIndex = 99
        Me.txtBarTop.Text = "0"
        '
        'lblUSPSIMBImage
        '
        Me.lblUSPSIMBImage.BackColor = System.Drawing.Color.White
        Me.lblUSPSIMBImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUSPSIMBImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUSPSIMBImage.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUSPSIMBImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUSPSIMBImage.Location = New System.Drawing.Point(9, 204)
        Me.lblUSPSIMBImage.Name = "lblUSPSIMBImage"
        Me.lblUSPSIMBImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUSPSIMBImage.Size = New System.Drawing.Size(400, 50)
        Me.lblUSPSIMBImage.TabIndex = 107
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(188, 21)
        Me.Label6.TabIndex = 106
        Me.Label6.Text = "Barcode Text"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(160, 21)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Barcode Image"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(91, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(57, 21)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = "Left"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(198, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 21)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Top"
        '
        '_tabTextBoxes_TabPage8
        '
        Me._tabTextBoxes_TabPage8.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage8.Controls.Add(Me.Frame2)
        Me._tabTextBoxes_TabPage8.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage8.Name = "_tabTextBoxes_TabPage8"
        Me._tabTextBoxes_TabPage8.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage8.TabIndex = 8
        Me._tabTextBoxes_TabPage8.Text = "Barcode"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.txtMachineableBarcodeTop)
        Me.Frame2.Controls.Add(Me.txtMachineableBarcodeLeft)
        Me.Frame2.Controls.Add(Me.chkIncludeMachineableBarcode)
        Me.Frame2.Controls.Add(Me.Label13)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(416, 445)
        Me.Frame2.TabIndex = 108
        '
        'txtMachineableBarcodeTop
        '
        Me.txtMachineableBarcodeTop.AcceptsReturn = True
        Me.txtMachineableBarcodeTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtMachineableBarcodeTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMachineableBarcodeTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMachineableBarcodeTop.Location = New System.Drawing.Point(300, 54)
        Me.txtMachineableBarcodeTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMachineableBarcodeTop.MaxLength = 0
        Me.txtMachineableBarcodeTop.Name = "txtMachineableBarcodeTop"
        Me.txtMachineableBarcodeTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMachineableBarcodeTop.Size = New System.Drawing.Size(38, 23)
        Me.txtMachineableBarcodeTop.TabIndex = 114
        Me.txtMachineableBarcodeTop.Text = "0"
        '
        'txtMachineableBarcodeLeft
        '
        Me.txtMachineableBarcodeLeft.AcceptsReturn = True
        Me.txtMachineableBarcodeLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtMachineableBarcodeLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMachineableBarcodeLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMachineableBarcodeLeft.Location = New System.Drawing.Point(104, 54)
        Me.txtMachineableBarcodeLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMachineableBarcodeLeft.MaxLength = 0
        Me.txtMachineableBarcodeLeft.Name = "txtMachineableBarcodeLeft"
        Me.txtMachineableBarcodeLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMachineableBarcodeLeft.Size = New System.Drawing.Size(38, 23)
        Me.txtMachineableBarcodeLeft.TabIndex = 111
        Me.txtMachineableBarcodeLeft.Text = "0"
        '
        'chkIncludeMachineableBarcode
        '
        Me.chkIncludeMachineableBarcode.BackColor = System.Drawing.Color.White
        Me.chkIncludeMachineableBarcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeMachineableBarcode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeMachineableBarcode.Location = New System.Drawing.Point(9, 20)
        Me.chkIncludeMachineableBarcode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIncludeMachineableBarcode.Name = "chkIncludeMachineableBarcode"
        Me.chkIncludeMachineableBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeMachineableBarcode.Size = New System.Drawing.Size(328, 31)
        Me.chkIncludeMachineableBarcode.TabIndex = 109
        Me.chkIncludeMachineableBarcode.Text = "Include Machineable Barcode"
        Me.chkIncludeMachineableBarcode.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(337, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(76, 21)
        Me.Label13.TabIndex = 115
        Me.Label13.Text = "in"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(222, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(72, 21)
        Me.Label12.TabIndex = 113
        Me.Label12.Text = "Top"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(141, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(75, 21)
        Me.Label9.TabIndex = 112
        Me.Label9.Text = "in"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(30, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(68, 21)
        Me.Label8.TabIndex = 110
        Me.Label8.Text = "Left"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_tabTextBoxes_TabPage9
        '
        Me._tabTextBoxes_TabPage9.BackColor = System.Drawing.Color.White
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.picQRCodeSample)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.chkIncludeQRCode)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.txtQRCWidth)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.txtQRCLeft)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.txtQRCTop)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.lblQRWarning)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.Label22)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.Label21)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.Label17)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.Label16)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.Label15)
        Me._tabTextBoxes_TabPage9.Controls.Add(Me.Label14)
        Me._tabTextBoxes_TabPage9.Location = New System.Drawing.Point(4, 22)
        Me._tabTextBoxes_TabPage9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._tabTextBoxes_TabPage9.Name = "_tabTextBoxes_TabPage9"
        Me._tabTextBoxes_TabPage9.Size = New System.Drawing.Size(419, 446)
        Me._tabTextBoxes_TabPage9.TabIndex = 9
        Me._tabTextBoxes_TabPage9.Text = "QR Code"
        '
        'picQRCodeSample
        '
        Me.picQRCodeSample.BackColor = System.Drawing.Color.White
        Me.picQRCodeSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picQRCodeSample.Cursor = System.Windows.Forms.Cursors.Default
        Me.picQRCodeSample.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picQRCodeSample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picQRCodeSample.Location = New System.Drawing.Point(12, 104)
        Me.picQRCodeSample.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picQRCodeSample.Name = "picQRCodeSample"
        Me.picQRCodeSample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picQRCodeSample.Size = New System.Drawing.Size(395, 328)
        Me.picQRCodeSample.TabIndex = TAB_FORM_HEIGHT_DIFFERENTIAL
        Me.picQRCodeSample.TabStop = False
        '
        'chkIncludeQRCode
        '
        Me.chkIncludeQRCode.BackColor = System.Drawing.Color.White
        Me.chkIncludeQRCode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeQRCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeQRCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeQRCode.Location = New System.Drawing.Point(166, 85)
        Me.chkIncludeQRCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIncludeQRCode.Name = "chkIncludeQRCode"
        Me.chkIncludeQRCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeQRCode.Size = New System.Drawing.Size(241, 21)
        Me.chkIncludeQRCode.TabIndex = 127
        Me.chkIncludeQRCode.Text = "Include QR Code"
        Me.chkIncludeQRCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeQRCode.UseVisualStyleBackColor = False
        '
        'txtQRCWidth
        '
        Me.txtQRCWidth.AcceptsReturn = True
        Me.txtQRCWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtQRCWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQRCWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQRCWidth.Location = New System.Drawing.Point(91, 62)
        Me.txtQRCWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtQRCWidth.MaxLength = 0
        Me.txtQRCWidth.Name = "txtQRCWidth"
        Me.txtQRCWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQRCWidth.Size = New System.Drawing.Size(66, 23)
        Me.txtQRCWidth.TabIndex = 124
        Me.txtQRCWidth.Text = "1"
        '
        'txtQRCLeft
        '
        Me.txtQRCLeft.AcceptsReturn = True
        Me.txtQRCLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtQRCLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQRCLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQRCLeft.Location = New System.Drawing.Point(91, 35)
        Me.txtQRCLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtQRCLeft.MaxLength = 0
        Me.txtQRCLeft.Name = "txtQRCLeft"
        Me.txtQRCLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQRCLeft.Size = New System.Drawing.Size(66, 23)
        Me.txtQRCLeft.TabIndex = 121
        Me.txtQRCLeft.Text = "0"
        '
        'txtQRCTop
        '
        Me.txtQRCTop.AcceptsReturn = True
        Me.txtQRCTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtQRCTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQRCTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQRCTop.Location = New System.Drawing.Point(91, 8)
        Me.txtQRCTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtQRCTop.MaxLength = 0
        Me.txtQRCTop.Name = "txtQRCTop"
        Me.txtQRCTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQRCTop.Size = New System.Drawing.Size(66, 23)
        Me.txtQRCTop.TabIndex = 118
        Me.txtQRCTop.Text = "0"
        '
        'lblQRWarning
        '
        Me.lblQRWarning.BackColor = System.Drawing.Color.White
        Me.lblQRWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQRWarning.ForeColor = System.Drawing.Color.Red
        Me.lblQRWarning.Location = New System.Drawing.Point(230, 9)
        Me.lblQRWarning.Name = "lblQRWarning"
        Me.lblQRWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQRWarning.Size = New System.Drawing.Size(177, 70)
        Me.lblQRWarning.TabIndex = 126
        Me.lblQRWarning.Text = "The width of a QR Code determines its scannability.  Larger is better."
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(163, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(61, 21)
        Me.Label22.TabIndex = 125
        Me.Label22.Text = "In"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(20, 63)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(65, 21)
        Me.Label21.TabIndex = 123
        Me.Label21.Text = "Width"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(163, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(61, 21)
        Me.Label17.TabIndex = 122
        Me.Label17.Text = "In"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(20, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(65, 21)
        Me.Label16.TabIndex = 120
        Me.Label16.Text = "Left"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(163, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(61, 21)
        Me.Label15.TabIndex = 119
        Me.Label15.Text = "In"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(20, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(65, 21)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Top"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameIncludeUncoded
        '
        Me.frameIncludeUncoded.BackColor = System.Drawing.Color.White
        Me.frameIncludeUncoded.Controls.Add(Me.optNoUncoded)
        Me.frameIncludeUncoded.Controls.Add(Me.optIncludeUncoded)
        Me.frameIncludeUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameIncludeUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameIncludeUncoded.Location = New System.Drawing.Point(4, 538)
        Me.frameIncludeUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameIncludeUncoded.Name = "frameIncludeUncoded"
        Me.frameIncludeUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameIncludeUncoded.Size = New System.Drawing.Size(427, 25)
        Me.frameIncludeUncoded.TabIndex = 7
        '
        'optNoUncoded
        '
        Me.optNoUncoded.BackColor = System.Drawing.Color.White
        Me.optNoUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNoUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNoUncoded.Location = New System.Drawing.Point(10, 2)
        Me.optNoUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNoUncoded.Name = "optNoUncoded"
        Me.optNoUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNoUncoded.Size = New System.Drawing.Size(195, 21)
        Me.optNoUncoded.TabIndex = 9
        Me.optNoUncoded.TabStop = True
        Me.optNoUncoded.Text = "Don't Include Uncoded"
        Me.optNoUncoded.UseVisualStyleBackColor = False
        '
        'optIncludeUncoded
        '
        Me.optIncludeUncoded.BackColor = System.Drawing.Color.White
        Me.optIncludeUncoded.Checked = True
        Me.optIncludeUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIncludeUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIncludeUncoded.Location = New System.Drawing.Point(211, 2)
        Me.optIncludeUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIncludeUncoded.Name = "optIncludeUncoded"
        Me.optIncludeUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIncludeUncoded.Size = New System.Drawing.Size(206, 21)
        Me.optIncludeUncoded.TabIndex = 8
        Me.optIncludeUncoded.TabStop = True
        Me.optIncludeUncoded.Text = "Include Uncoded"
        Me.optIncludeUncoded.UseVisualStyleBackColor = False
        '
        'cmdProperties
        '
        Me.cmdProperties.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProperties.ForeColor = System.Drawing.Color.White
        Me.cmdProperties.Location = New System.Drawing.Point(346, 1)
        Me.cmdProperties.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdProperties.Name = "cmdProperties"
        Me.cmdProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProperties.Size = New System.Drawing.Size(85, 26)
        Me.cmdProperties.TabIndex = 11
        Me.cmdProperties.Text = "Properties"
        Me.cmdProperties.UseVisualStyleBackColor = False
        '
        'cmbLabelForms
        '
        Me.cmbLabelForms.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLabelForms.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLabelForms.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLabelForms.Location = New System.Drawing.Point(177, 1)
        Me.cmbLabelForms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbLabelForms.Name = "cmbLabelForms"
        Me.cmbLabelForms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLabelForms.Size = New System.Drawing.Size(163, 24)
        Me.cmbLabelForms.TabIndex = 10
        '
        'cmbTemplates
        '
        Me.cmbTemplates.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemplates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemplates.Location = New System.Drawing.Point(7, 35)
        Me.cmbTemplates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbTemplates.Name = "cmbTemplates"
        Me.cmbTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemplates.Size = New System.Drawing.Size(424, 24)
        Me.cmbTemplates.TabIndex = 2
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.ForeColor = System.Drawing.Color.White
        Me.cmdExit.Location = New System.Drawing.Point(909, 580)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(94, 36)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "&Cancel"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(438, 3)
        Me.SSTab1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SSTab1.MinimumSize = New System.Drawing.Size(370, 504)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(564, 531)
        Me.SSTab1.TabIndex = 12
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.BackColor = System.Drawing.Color.White
        Me._SSTab1_TabPage0.Controls.Add(Me.panelPagePreview)
        Me._SSTab1_TabPage0.Controls.Add(Me.framePrintPreviewButtons)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(556, 505)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Preview"
        '
        'panelPagePreview
        '
        Me.panelPagePreview.AutoScroll = True
        Me.panelPagePreview.Controls.Add(Me.picBoxPreview)
        Me.panelPagePreview.Location = New System.Drawing.Point(5, 48)
        Me.panelPagePreview.Name = "panelPagePreview"
        Me.panelPagePreview.Size = New System.Drawing.Size(548, 454)
        Me.panelPagePreview.TabIndex = 96
        '
        'picBoxPreview
        '
        Me.picBoxPreview.BackColor = System.Drawing.Color.White
        Me.picBoxPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBoxPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBoxPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picBoxPreview.InitialImage = Nothing
        Me.picBoxPreview.Location = New System.Drawing.Point(0, 0)
        Me.picBoxPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picBoxPreview.Name = "picBoxPreview"
        Me.picBoxPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBoxPreview.Size = New System.Drawing.Size(1100, 850)
        Me.picBoxPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBoxPreview.TabIndex = 97
        Me.picBoxPreview.TabStop = False
        '
        'framePrintPreviewButtons
        '
        Me.framePrintPreviewButtons.AutoScroll = True
        Me.framePrintPreviewButtons.AutoSize = True
        Me.framePrintPreviewButtons.BackColor = System.Drawing.Color.White
        Me.framePrintPreviewButtons.Controls.Add(Me.Label10)
        Me.framePrintPreviewButtons.Controls.Add(Me.txtPreviewPageNumber)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmdFirstPage)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmdMovePrevious10Percent)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmdPreviousPage)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmbZoom)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmdNextPage)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmdMoveForward10Percent)
        Me.framePrintPreviewButtons.Controls.Add(Me.cmdMoveLast)
        Me.framePrintPreviewButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.framePrintPreviewButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framePrintPreviewButtons.Location = New System.Drawing.Point(0, 0)
        Me.framePrintPreviewButtons.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.framePrintPreviewButtons.MinimumSize = New System.Drawing.Size(358, 41)
        Me.framePrintPreviewButtons.Name = "framePrintPreviewButtons"
        Me.framePrintPreviewButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePrintPreviewButtons.Size = New System.Drawing.Size(553, 41)
        Me.framePrintPreviewButtons.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 16)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Zoom"
        '
        'txtPreviewPageNumber
        '
        Me.txtPreviewPageNumber.Location = New System.Drawing.Point(315, 10)
        Me.txtPreviewPageNumber.Name = "txtPreviewPageNumber"
        Me.txtPreviewPageNumber.Size = New System.Drawing.Size(51, 23)
        Me.txtPreviewPageNumber.TabIndex = 22
        '
        'cmdFirstPage
        '
        Me.cmdFirstPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFirstPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFirstPage.ForeColor = System.Drawing.Color.White
        Me.cmdFirstPage.Location = New System.Drawing.Point(198, 8)
        Me.cmdFirstPage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFirstPage.Name = "cmdFirstPage"
        Me.cmdFirstPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFirstPage.Size = New System.Drawing.Size(48, 26)
        Me.cmdFirstPage.TabIndex = 21
        Me.cmdFirstPage.Text = "|<<"
        Me.cmdFirstPage.UseVisualStyleBackColor = False
        '
        'cmdMovePrevious10Percent
        '
        Me.cmdMovePrevious10Percent.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMovePrevious10Percent.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMovePrevious10Percent.ForeColor = System.Drawing.Color.White
        Me.cmdMovePrevious10Percent.Location = New System.Drawing.Point(248, 8)
        Me.cmdMovePrevious10Percent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdMovePrevious10Percent.Name = "cmdMovePrevious10Percent"
        Me.cmdMovePrevious10Percent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMovePrevious10Percent.Size = New System.Drawing.Size(37, 26)
        Me.cmdMovePrevious10Percent.TabIndex = 20
        Me.cmdMovePrevious10Percent.Text = "<<"
        Me.cmdMovePrevious10Percent.UseVisualStyleBackColor = False
        '
        'cmdPreviousPage
        '
        Me.cmdPreviousPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPreviousPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPreviousPage.ForeColor = System.Drawing.Color.White
        Me.cmdPreviousPage.Location = New System.Drawing.Point(287, 8)
        Me.cmdPreviousPage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPreviousPage.Name = "cmdPreviousPage"
        Me.cmdPreviousPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPreviousPage.Size = New System.Drawing.Size(26, 26)
        Me.cmdPreviousPage.TabIndex = 19
        Me.cmdPreviousPage.Text = "<"
        Me.cmdPreviousPage.UseVisualStyleBackColor = False
        '
        'cmbZoom
        '
        Me.cmbZoom.BackColor = System.Drawing.SystemColors.Window
        Me.cmbZoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbZoom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbZoom.Location = New System.Drawing.Point(77, 10)
        Me.cmbZoom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbZoom.Name = "cmbZoom"
        Me.cmbZoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbZoom.Size = New System.Drawing.Size(56, 24)
        Me.cmbZoom.TabIndex = 18
        '
        'cmdNextPage
        '
        Me.cmdNextPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNextPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextPage.ForeColor = System.Drawing.Color.White
        Me.cmdNextPage.Location = New System.Drawing.Point(368, 8)
        Me.cmdNextPage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNextPage.Name = "cmdNextPage"
        Me.cmdNextPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNextPage.Size = New System.Drawing.Size(26, 26)
        Me.cmdNextPage.TabIndex = 17
        Me.cmdNextPage.Text = ">"
        Me.cmdNextPage.UseVisualStyleBackColor = False
        '
        'cmdMoveForward10Percent
        '
        Me.cmdMoveForward10Percent.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMoveForward10Percent.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMoveForward10Percent.ForeColor = System.Drawing.Color.White
        Me.cmdMoveForward10Percent.Location = New System.Drawing.Point(396, 8)
        Me.cmdMoveForward10Percent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdMoveForward10Percent.Name = "cmdMoveForward10Percent"
        Me.cmdMoveForward10Percent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMoveForward10Percent.Size = New System.Drawing.Size(37, 26)
        Me.cmdMoveForward10Percent.TabIndex = 16
        Me.cmdMoveForward10Percent.Text = ">>"
        Me.cmdMoveForward10Percent.UseVisualStyleBackColor = False
        '
        'cmdMoveLast
        '
        Me.cmdMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMoveLast.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMoveLast.ForeColor = System.Drawing.Color.White
        Me.cmdMoveLast.Location = New System.Drawing.Point(435, 8)
        Me.cmdMoveLast.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdMoveLast.Name = "cmdMoveLast"
        Me.cmdMoveLast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMoveLast.Size = New System.Drawing.Size(48, 26)
        Me.cmdMoveLast.TabIndex = 15
        Me.cmdMoveLast.Text = ">>|"
        Me.cmdMoveLast.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.BackColor = System.Drawing.Color.White
        Me._SSTab1_TabPage1.Controls.Add(Me.HScrollOneLabel)
        Me._SSTab1_TabPage1.Controls.Add(Me.VScrollOneLabel)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdFirstRecord)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdLastRecord)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdForward10PercentRecords)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdPrevious10PercentRecords)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtGotoRecordNumber)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdPreviousRecord)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdNextRecord)
        Me._SSTab1_TabPage1.Controls.Add(Me.picBoxOneLabel)
        Me._SSTab1_TabPage1.Controls.Add(Me.lblOneLabelTooBig)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(556, 505)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "One Label"
        '
        'HScrollOneLabel
        '
        Me.HScrollOneLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScrollOneLabel.LargeChange = 1
        Me.HScrollOneLabel.Location = New System.Drawing.Point(3, 246)
        Me.HScrollOneLabel.Maximum = 32767
        Me.HScrollOneLabel.Name = "HScrollOneLabel"
        Me.HScrollOneLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScrollOneLabel.Size = New System.Drawing.Size(435, 16)
        Me.HScrollOneLabel.TabIndex = 33
        Me.HScrollOneLabel.TabStop = True
        Me.HScrollOneLabel.Visible = False
        '
        'VScrollOneLabel
        '
        Me.VScrollOneLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScrollOneLabel.LargeChange = 1
        Me.VScrollOneLabel.Location = New System.Drawing.Point(440, 39)
        Me.VScrollOneLabel.Maximum = 32767
        Me.VScrollOneLabel.Name = "VScrollOneLabel"
        Me.VScrollOneLabel.Size = New System.Drawing.Size(17, 203)
        Me.VScrollOneLabel.TabIndex = 32
        Me.VScrollOneLabel.TabStop = True
        Me.VScrollOneLabel.Visible = False
        '
        'cmdForward10PercentRecords
        '
        Me.cmdForward10PercentRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdForward10PercentRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdForward10PercentRecords.ForeColor = System.Drawing.Color.White
        Me.cmdForward10PercentRecords.Location = New System.Drawing.Point(243, 10)
        Me.cmdForward10PercentRecords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdForward10PercentRecords.Name = "cmdForward10PercentRecords"
        Me.cmdForward10PercentRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdForward10PercentRecords.Size = New System.Drawing.Size(37, 26)
        Me.cmdForward10PercentRecords.TabIndex = 29
        Me.cmdForward10PercentRecords.Text = ">>"
        Me.cmdForward10PercentRecords.UseVisualStyleBackColor = False
        '
        'lblOneLabelTooBig
        '
        Me.lblOneLabelTooBig.BackColor = System.Drawing.Color.Transparent
        Me.lblOneLabelTooBig.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOneLabelTooBig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOneLabelTooBig.Location = New System.Drawing.Point(3, 364)
        Me.lblOneLabelTooBig.Name = "lblOneLabelTooBig"
        Me.lblOneLabelTooBig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOneLabelTooBig.Size = New System.Drawing.Size(354, 100)
        Me.lblOneLabelTooBig.TabIndex = 34
        Me.lblOneLabelTooBig.Text = "This label is too big to be displayed on the screen at its actual size. Use the s" &
    "croll bars to get an approximate description."
        Me.lblOneLabelTooBig.Visible = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(0, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(178, 21)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "Label Forms"
        '
        'FormWindowsLabels2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(1014, 620)
        Me.Controls.Add(Me.framWindowsTemplates)
        Me.Controls.Add(Me.tabTextBoxes)
        Me.Controls.Add(Me.frameIncludeUncoded)
        Me.Controls.Add(Me.cmdProperties)
        Me.Controls.Add(Me.cmbLabelForms)
        Me.Controls.Add(Me.cmbTemplates)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.Label20)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(827, 620)
        Me.Name = "FormWindowsLabels2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Windows Print"
        CType(Me.picBoxOneLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameTabData.ResumeLayout(False)
        Me.FrameTabData.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.framWindowsTemplates.ResumeLayout(False)
        Me.tabTextBoxes.ResumeLayout(False)
        Me._tabTextBoxes_TabPage0.ResumeLayout(False)
        Me._tabTextBoxes_TabPage5.ResumeLayout(False)
        Me.FrameIndicia.ResumeLayout(False)
        Me.FrameIndicia.PerformLayout()
        CType(Me.picIndiciaPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabTextBoxes_TabPage6.ResumeLayout(False)
        Me.FramePicture.ResumeLayout(False)
        Me.FramePicture.PerformLayout()
        CType(Me.tpic, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabTextBoxes_TabPage7.ResumeLayout(False)
        Me.frameBarcode.ResumeLayout(False)
        Me.frameBarcode.PerformLayout()
        Me._tabTextBoxes_TabPage8.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._tabTextBoxes_TabPage9.ResumeLayout(False)
        Me._tabTextBoxes_TabPage9.PerformLayout()
        CType(Me.picQRCodeSample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameIncludeUncoded.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage0.PerformLayout()
        Me.panelPagePreview.ResumeLayout(False)
        Me.panelPagePreview.PerformLayout()
        CType(Me.picBoxPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framePrintPreviewButtons.ResumeLayout(False)
        Me.framePrintPreviewButtons.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
