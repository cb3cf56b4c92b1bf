Partial Class FormSortation2011
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtMailingPlanFile = New System.Windows.Forms.TextBox
		Me.chkVariableWeightThickness = New System.Windows.Forms.CheckBox
		Me.frmSimplemachineable = New System.Windows.Forms.Panel
		Me.txtNumberOfContainerLables = New System.Windows.Forms.TextBox
		Me.ChkFillLabelPage = New System.Windows.Forms.CheckBox
		Me.frmOrderLabels = New System.Windows.Forms.GroupBox
		Me.cmbOrderLabels = New System.Windows.Forms.Button
		Me._optPrePrintedQty_3 = New System.Windows.Forms.RadioButton
		Me._optPrePrintedQty_2 = New System.Windows.Forms.RadioButton
		Me._optPrePrintedQty_1 = New System.Windows.Forms.RadioButton
		Me._optPrePrintedQty_0 = New System.Windows.Forms.RadioButton
		Me._optPrePrintedQty_4 = New System.Windows.Forms.RadioButton
		Me.Label8 = New System.Windows.Forms.Label
		Me.txtNumberOfPalletLables = New System.Windows.Forms.TextBox
		Me.chkOrderPrePerfed = New System.Windows.Forms.CheckBox
		Me.lblNumberOfLabels = New System.Windows.Forms.Label
		Me.lblNumberOfPallets = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.fraOfficeOfDeposit = New System.Windows.Forms.Panel
		Me.cmdShowOffices = New System.Windows.Forms.Button
		Me.txtOfficeOfDepositPC = New System.Windows.Forms.TextBox
		Me.txtOfficeOfDeposit = New System.Windows.Forms.TextBox
		Me.txtOfficeOfDepositSiteNumber = New System.Windows.Forms.TextBox
		Me.lblOfficeOfDepositPC = New System.Windows.Forms.Label
		Me.lblOfficeOfDeposit = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.fraAdditionalOptions = New System.Windows.Forms.GroupBox
		Me.cmdResetDefaults = New System.Windows.Forms.Button
		Me.txtOelNumStars = New System.Windows.Forms.TextBox
		Me.chkOelFrontAndEnd = New System.Windows.Forms.CheckBox
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me.chkSeperateBundleBreakColumn = New System.Windows.Forms.CheckBox
		Me.chkBagBunWithBreak = New System.Windows.Forms.CheckBox
		Me.txtPalletBreakString = New System.Windows.Forms.TextBox
		Me.txtContainerBreakString = New System.Windows.Forms.TextBox
		Me.txtBundleBreakString = New System.Windows.Forms.TextBox
		Me.cmbStarsFirst = New System.Windows.Forms.ComboBox
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.lblOelNumStars = New System.Windows.Forms.Label
		Me.fraExtraOptions = New System.Windows.Forms.Panel
		Me.cmdSave2 = New System.Windows.Forms.Button
		Me.chkDoMailingPlan = New System.Windows.Forms.CheckBox
		Me.cmdMailingPlanBrowse = New System.Windows.Forms.Button
		Me.fraAllReports = New System.Windows.Forms.GroupBox
		Me.txtReportsPrefix = New System.Windows.Forms.TextBox
		Me.cmdReportTemplateManage = New System.Windows.Forms.Button
		Me.cmbReportTemplate = New System.Windows.Forms.ComboBox
		Me.lblReportSummary = New System.Windows.Forms.Label
		Me.lblReportsPrefix = New System.Windows.Forms.Label
		Me.lblReportsPrefixOptional = New System.Windows.Forms.Label
		Me.fraAllLabels = New System.Windows.Forms.GroupBox
		Me.txtLabelPrefix = New System.Windows.Forms.TextBox
		Me.cmdLabelTemplateManage = New System.Windows.Forms.Button
		Me.cmbLabelTemplate = New System.Windows.Forms.ComboBox
		Me.lblLabelSummary = New System.Windows.Forms.Label
		Me.lblLabelPrefixOptional = New System.Windows.Forms.Label
		Me.lblLabelPrefix = New System.Windows.Forms.Label
		Me.lblMailingPlanFileError = New System.Windows.Forms.Label
		Me.cmdFinish = New System.Windows.Forms.Button
		Me.framePalletDetails = New System.Windows.Forms.Panel
		Me.lblMinPiecesPerPalletInProv = New System.Windows.Forms.Label
		Me.lblMinPiecesPerPalletOutProv = New System.Windows.Forms.Label
		Me.txtMinPiecesPerPalletInProv = New System.Windows.Forms.TextBox
		Me.txtMinPiecesPerPalletOutProv = New System.Windows.Forms.TextBox
		Me.cmdSave3 = New System.Windows.Forms.Button
		Me.txtMaxPiecesPerPallet = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblPalletInfo = New System.Windows.Forms.Label
		Me.FrameMailType = New System.Windows.Forms.Panel
		Me.optPCTMachineableLabelsOnly = New System.Windows.Forms.RadioButton
		Me.optPubMachineableLabelsOnly = New System.Windows.Forms.RadioButton
		Me.optPCTMachineable = New System.Windows.Forms.RadioButton
		Me.optPCTSpecialHandling = New System.Windows.Forms.RadioButton
		Me.optPubSpecialHandling = New System.Windows.Forms.RadioButton
		Me.optPubDeliveryFacilityPresort = New System.Windows.Forms.RadioButton
		Me.optLetterMachineableLabelsOnly = New System.Windows.Forms.RadioButton
		Me.optAdMailSpecialHandling = New System.Windows.Forms.RadioButton
		Me.optAdMachineableLabelsOnly = New System.Windows.Forms.RadioButton
		Me.optLetterMachineable = New System.Windows.Forms.RadioButton
		Me.optPubMachineable = New System.Windows.Forms.RadioButton
		Me.optAdMachineable = New System.Windows.Forms.RadioButton
		Me.FrameMailingDate = New System.Windows.Forms.Panel
		Me.dateTime = New System.Windows.Forms.DateTimePicker()
		Me.cmdAdvancedOptions = New System.Windows.Forms.Button
		Me.txtCustomerReference = New System.Windows.Forms.TextBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.chkUncodedAsResidue = New System.Windows.Forms.CheckBox
		Me.chkIncludeQuestionable = New System.Windows.Forms.CheckBox
		Me.chkUseRetiredPC = New System.Windows.Forms.CheckBox
		Me.chkIncludeUncorrectable = New System.Windows.Forms.CheckBox
		Me.txtClientInformation = New System.Windows.Forms.TextBox
		Me.cmbCPCCustomer = New System.Windows.Forms.ComboBox
		Me.chkPhantomMail = New System.Windows.Forms.CheckBox
		Me.chkSplitLargeBundles = New System.Windows.Forms.CheckBox
		Me.txtTaxRate = New System.Windows.Forms.TextBox
		Me.cmdDelete = New System.Windows.Forms.Button
		Me.cmbSortTemplate = New System.Windows.Forms.ComboBox
		Me.lblReference = New System.Windows.Forms.Label
		Me.lblClientInfo = New System.Windows.Forms.Label
		Me.lblCustomer = New System.Windows.Forms.Label
		Me.lblUsingDelMode = New System.Windows.Forms.Label
		Me.lblTaxRate = New System.Windows.Forms.Label
		Me.lblTemplate = New System.Windows.Forms.Label
		Me.lblMailingDate = New System.Windows.Forms.Label
		Me.frameMaximums = New System.Windows.Forms.Panel
		Me.cmdSave = New System.Windows.Forms.Button
		Me.chkTimeCommitted = New System.Windows.Forms.CheckBox
		Me.txtMaxBundle = New System.Windows.Forms.TextBox
		Me.txtMaxContainer = New System.Windows.Forms.TextBox
		Me.FrameCharacteristics = New System.Windows.Forms.GroupBox
		Me.picVariableQuestionMark = New System.Windows.Forms.PictureBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.txtPieceHeight = New System.Windows.Forms.TextBox
		Me.lblmm3 = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtPieceLength = New System.Windows.Forms.TextBox
		Me.lblmm2 = New System.Windows.Forms.Label
		Me.FrameWeight = New System.Windows.Forms.GroupBox
		Me.txtPieceWeight = New System.Windows.Forms.TextBox
		Me.lblgram = New System.Windows.Forms.Label
		Me.FrameThickness = New System.Windows.Forms.GroupBox
		Me.txtPieceThickness = New System.Windows.Forms.TextBox
		Me.lblmm = New System.Windows.Forms.Label
		Me.lblInfo = New System.Windows.Forms.Label
		Me.lblTimeComiitedWarning = New System.Windows.Forms.Label
		Me.lblMaxPieceBun = New System.Windows.Forms.Label
		Me.lblMaxPieceContainer = New System.Windows.Forms.Label
		Me.frameContainers = New System.Windows.Forms.Panel
		Me.frameMailSize = New System.Windows.Forms.GroupBox
		Me.chkRigid = New System.Windows.Forms.CheckBox
		Me.optDimensional = New System.Windows.Forms.RadioButton
		Me.optOver = New System.Windows.Forms.RadioButton
		Me.optShort = New System.Windows.Forms.RadioButton
		Me.FrameContainerType = New System.Windows.Forms.GroupBox
		Me.optLetterFlatainer = New System.Windows.Forms.RadioButton
		Me.optFlatTub = New System.Windows.Forms.RadioButton
		Me.FrameBrickPILE = New System.Windows.Forms.GroupBox
		Me.chkResidue = New System.Windows.Forms.CheckBox
		Me.chkLevel4 = New System.Windows.Forms.CheckBox
		Me.chkLevel3 = New System.Windows.Forms.CheckBox
		Me.chkBrickPile = New System.Windows.Forms.CheckBox
		Me.FramePallet = New System.Windows.Forms.GroupBox
		Me.optMonotainer = New System.Windows.Forms.RadioButton
		Me.optPallet = New System.Windows.Forms.RadioButton
		Me.optNoMonoPallet = New System.Windows.Forms.RadioButton
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdBack = New System.Windows.Forms.Button
		Me.lblInstructions = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.frmSimplemachineable.SuspendLayout()
		Me.frmOrderLabels.SuspendLayout()
		Me.fraOfficeOfDeposit.SuspendLayout()
		Me.fraAdditionalOptions.SuspendLayout()
		Me.Frame9.SuspendLayout()
		Me.fraExtraOptions.SuspendLayout()
		Me.fraAllReports.SuspendLayout()
		Me.fraAllLabels.SuspendLayout()
		Me.framePalletDetails.SuspendLayout()
		Me.FrameMailType.SuspendLayout()
		Me.FrameMailingDate.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.frameMaximums.SuspendLayout()
		Me.FrameCharacteristics.SuspendLayout()
		CType(Me.picVariableQuestionMark, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame3.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.FrameWeight.SuspendLayout()
		Me.FrameThickness.SuspendLayout()
		Me.frameContainers.SuspendLayout()
		Me.frameMailSize.SuspendLayout()
		Me.FrameContainerType.SuspendLayout()
		Me.FrameBrickPILE.SuspendLayout()
		Me.FramePallet.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtMailingPlanFile
		'
		Me.txtMailingPlanFile.AcceptsReturn = True
		Me.txtMailingPlanFile.BackColor = System.Drawing.SystemColors.Window
		Me.txtMailingPlanFile.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMailingPlanFile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMailingPlanFile.Location = New System.Drawing.Point(14, 30)
		Me.txtMailingPlanFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMailingPlanFile.MaxLength = 0
		Me.txtMailingPlanFile.Name = "txtMailingPlanFile"
		Me.txtMailingPlanFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMailingPlanFile.Size = New System.Drawing.Size(290, 23)
		Me.txtMailingPlanFile.TabIndex = 74
		Me.txtMailingPlanFile.Text = "<Click to change>"
		Me.ToolTip1.SetToolTip(Me.txtMailingPlanFile, "Folder and Filename to export mailing plan to")
		'
		'chkVariableWeightThickness
		'
		Me.chkVariableWeightThickness.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkVariableWeightThickness.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkVariableWeightThickness.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkVariableWeightThickness.Location = New System.Drawing.Point(34, 20)
		Me.chkVariableWeightThickness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkVariableWeightThickness.Name = "chkVariableWeightThickness"
		Me.chkVariableWeightThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkVariableWeightThickness.Size = New System.Drawing.Size(188, 21)
		Me.chkVariableWeightThickness.TabIndex = 22
		Me.chkVariableWeightThickness.Text = "Variable Weight/Thickness"
		Me.ToolTip1.SetToolTip(Me.chkVariableWeightThickness, "The weight or thickness column must be mapped.")
		Me.chkVariableWeightThickness.UseVisualStyleBackColor = False
		'
		'frmSimplemachineable
		'
		Me.frmSimplemachineable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmSimplemachineable.Controls.Add(Me.txtNumberOfContainerLables)
		Me.frmSimplemachineable.Controls.Add(Me.ChkFillLabelPage)
		Me.frmSimplemachineable.Controls.Add(Me.frmOrderLabels)
		Me.frmSimplemachineable.Controls.Add(Me.txtNumberOfPalletLables)
		Me.frmSimplemachineable.Controls.Add(Me.chkOrderPrePerfed)
		Me.frmSimplemachineable.Controls.Add(Me.lblNumberOfLabels)
		Me.frmSimplemachineable.Controls.Add(Me.lblNumberOfPallets)
		Me.frmSimplemachineable.Controls.Add(Me.Label7)
		Me.frmSimplemachineable.Cursor = System.Windows.Forms.Cursors.Default
		Me.frmSimplemachineable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmSimplemachineable.Location = New System.Drawing.Point(1662, 403)
		Me.frmSimplemachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmSimplemachineable.Name = "frmSimplemachineable"
		Me.frmSimplemachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmSimplemachineable.Size = New System.Drawing.Size(387, 370)
		Me.frmSimplemachineable.TabIndex = 127
		'
		'txtNumberOfContainerLables
		'
		Me.txtNumberOfContainerLables.AcceptsReturn = True
		Me.txtNumberOfContainerLables.BackColor = System.Drawing.SystemColors.Window
		Me.txtNumberOfContainerLables.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNumberOfContainerLables.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNumberOfContainerLables.Location = New System.Drawing.Point(303, 21)
		Me.txtNumberOfContainerLables.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtNumberOfContainerLables.MaxLength = 0
		Me.txtNumberOfContainerLables.Name = "txtNumberOfContainerLables"
		Me.txtNumberOfContainerLables.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNumberOfContainerLables.Size = New System.Drawing.Size(47, 23)
		Me.txtNumberOfContainerLables.TabIndex = 140
		Me.txtNumberOfContainerLables.Text = "4"
		'
		'ChkFillLabelPage
		'
		Me.ChkFillLabelPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ChkFillLabelPage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkFillLabelPage.Checked = True
		Me.ChkFillLabelPage.CheckState = System.Windows.Forms.CheckState.Checked
		Me.ChkFillLabelPage.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkFillLabelPage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkFillLabelPage.Location = New System.Drawing.Point(241, 64)
		Me.ChkFillLabelPage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ChkFillLabelPage.Name = "ChkFillLabelPage"
		Me.ChkFillLabelPage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkFillLabelPage.Size = New System.Drawing.Size(109, 24)
		Me.ChkFillLabelPage.TabIndex = 138
		Me.ChkFillLabelPage.Text = "Fill page"
		Me.ChkFillLabelPage.UseVisualStyleBackColor = False
		'
		'frmOrderLabels
		'
		Me.frmOrderLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmOrderLabels.Controls.Add(Me.cmbOrderLabels)
		Me.frmOrderLabels.Controls.Add(Me._optPrePrintedQty_3)
		Me.frmOrderLabels.Controls.Add(Me._optPrePrintedQty_2)
		Me.frmOrderLabels.Controls.Add(Me._optPrePrintedQty_1)
		Me.frmOrderLabels.Controls.Add(Me._optPrePrintedQty_0)
		Me.frmOrderLabels.Controls.Add(Me._optPrePrintedQty_4)
		Me.frmOrderLabels.Controls.Add(Me.Label8)
		Me.frmOrderLabels.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmOrderLabels.Location = New System.Drawing.Point(0, 143)
		Me.frmOrderLabels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmOrderLabels.Name = "frmOrderLabels"
		Me.frmOrderLabels.Padding = New System.Windows.Forms.Padding(0)
		Me.frmOrderLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmOrderLabels.Size = New System.Drawing.Size(384, 226)
		Me.frmOrderLabels.TabIndex = 130
		Me.frmOrderLabels.TabStop = False
		'
		'cmbOrderLabels
		'
		Me.cmbOrderLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmbOrderLabels.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbOrderLabels.ForeColor = System.Drawing.Color.White
		Me.cmbOrderLabels.Location = New System.Drawing.Point(109, 186)
		Me.cmbOrderLabels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbOrderLabels.Name = "cmbOrderLabels"
		Me.cmbOrderLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbOrderLabels.Size = New System.Drawing.Size(169, 25)
		Me.cmbOrderLabels.TabIndex = 136
		Me.cmbOrderLabels.Text = "Order"
		Me.cmbOrderLabels.UseVisualStyleBackColor = False
		'
		'_optPrePrintedQty_3
		'
		Me._optPrePrintedQty_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me._optPrePrintedQty_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrePrintedQty_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPrePrintedQty_3.Location = New System.Drawing.Point(84, 79)
		Me._optPrePrintedQty_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._optPrePrintedQty_3.Name = "_optPrePrintedQty_3"
		Me._optPrePrintedQty_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrePrintedQty_3.Size = New System.Drawing.Size(169, 23)
		Me._optPrePrintedQty_3.TabIndex = 135
		Me._optPrePrintedQty_3.TabStop = True
		Me._optPrePrintedQty_3.Text = "750 Sheets $ 165"
		Me._optPrePrintedQty_3.UseVisualStyleBackColor = False
		'
		'_optPrePrintedQty_2
		'
		Me._optPrePrintedQty_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me._optPrePrintedQty_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrePrintedQty_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPrePrintedQty_2.Location = New System.Drawing.Point(84, 56)
		Me._optPrePrintedQty_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._optPrePrintedQty_2.Name = "_optPrePrintedQty_2"
		Me._optPrePrintedQty_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrePrintedQty_2.Size = New System.Drawing.Size(169, 23)
		Me._optPrePrintedQty_2.TabIndex = 134
		Me._optPrePrintedQty_2.TabStop = True
		Me._optPrePrintedQty_2.Text = "500 Sheets $ 115"
		Me._optPrePrintedQty_2.UseVisualStyleBackColor = False
		'
		'_optPrePrintedQty_1
		'
		Me._optPrePrintedQty_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me._optPrePrintedQty_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrePrintedQty_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPrePrintedQty_1.Location = New System.Drawing.Point(84, 33)
		Me._optPrePrintedQty_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._optPrePrintedQty_1.Name = "_optPrePrintedQty_1"
		Me._optPrePrintedQty_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrePrintedQty_1.Size = New System.Drawing.Size(169, 23)
		Me._optPrePrintedQty_1.TabIndex = 133
		Me._optPrePrintedQty_1.TabStop = True
		Me._optPrePrintedQty_1.Text = "250 Sheets $ 61"
		Me._optPrePrintedQty_1.UseVisualStyleBackColor = False
		'
		'_optPrePrintedQty_0
		'
		Me._optPrePrintedQty_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me._optPrePrintedQty_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrePrintedQty_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPrePrintedQty_0.Location = New System.Drawing.Point(84, 10)
		Me._optPrePrintedQty_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._optPrePrintedQty_0.Name = "_optPrePrintedQty_0"
		Me._optPrePrintedQty_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrePrintedQty_0.Size = New System.Drawing.Size(169, 23)
		Me._optPrePrintedQty_0.TabIndex = 132
		Me._optPrePrintedQty_0.TabStop = True
		Me._optPrePrintedQty_0.Text = "100 Sheets $ 32"
		Me._optPrePrintedQty_0.UseVisualStyleBackColor = False
		'
		'_optPrePrintedQty_4
		'
		Me._optPrePrintedQty_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me._optPrePrintedQty_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPrePrintedQty_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPrePrintedQty_4.Location = New System.Drawing.Point(84, 102)
		Me._optPrePrintedQty_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._optPrePrintedQty_4.Name = "_optPrePrintedQty_4"
		Me._optPrePrintedQty_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPrePrintedQty_4.Size = New System.Drawing.Size(169, 23)
		Me._optPrePrintedQty_4.TabIndex = 131
		Me._optPrePrintedQty_4.TabStop = True
		Me._optPrePrintedQty_4.Text = "1500 Sheets $ 260"
		Me._optPrePrintedQty_4.UseVisualStyleBackColor = False
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(8, 132)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(365, 50)
		Me.Label8.TabIndex = 137
		Me.Label8.Text = "Shipping is $15 by FedEx Ground. For Express shipping or to use your own account," & _
		    " please contact admin@vendor.example."
		'
		'txtNumberOfPalletLables
		'
		Me.txtNumberOfPalletLables.AcceptsReturn = True
		Me.txtNumberOfPalletLables.BackColor = System.Drawing.SystemColors.Window
		Me.txtNumberOfPalletLables.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNumberOfPalletLables.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNumberOfPalletLables.Location = New System.Drawing.Point(303, 92)
		Me.txtNumberOfPalletLables.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtNumberOfPalletLables.MaxLength = 0
		Me.txtNumberOfPalletLables.Name = "txtNumberOfPalletLables"
		Me.txtNumberOfPalletLables.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNumberOfPalletLables.Size = New System.Drawing.Size(47, 23)
		Me.txtNumberOfPalletLables.TabIndex = 129
		Me.txtNumberOfPalletLables.Text = "1"
		'
		'chkOrderPrePerfed
		'
		Me.chkOrderPrePerfed.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkOrderPrePerfed.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkOrderPrePerfed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOrderPrePerfed.Location = New System.Drawing.Point(10, 124)
		Me.chkOrderPrePerfed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkOrderPrePerfed.Name = "chkOrderPrePerfed"
		Me.chkOrderPrePerfed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkOrderPrePerfed.Size = New System.Drawing.Size(373, 21)
		Me.chkOrderPrePerfed.TabIndex = 128
		Me.chkOrderPrePerfed.Text = "Order pre-perfed labels for laser printers"
		Me.chkOrderPrePerfed.UseVisualStyleBackColor = False
		'
		'lblNumberOfLabels
		'
		Me.lblNumberOfLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblNumberOfLabels.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumberOfLabels.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNumberOfLabels.Location = New System.Drawing.Point(16, 22)
		Me.lblNumberOfLabels.Name = "lblNumberOfLabels"
		Me.lblNumberOfLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumberOfLabels.Size = New System.Drawing.Size(281, 21)
		Me.lblNumberOfLabels.TabIndex = 145
		Me.lblNumberOfLabels.Text = "Number of Container Labels required:"
		Me.lblNumberOfLabels.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblNumberOfPallets
		'
		Me.lblNumberOfPallets.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblNumberOfPallets.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumberOfPallets.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNumberOfPallets.Location = New System.Drawing.Point(38, 93)
		Me.lblNumberOfPallets.Name = "lblNumberOfPallets"
		Me.lblNumberOfPallets.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumberOfPallets.Size = New System.Drawing.Size(259, 21)
		Me.lblNumberOfPallets.TabIndex = 143
		Me.lblNumberOfPallets.Text = "Number of Pallet Labels required:"
		Me.lblNumberOfPallets.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(165, 43)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(132, 21)
		Me.Label7.TabIndex = 142
		Me.Label7.Text = "(4 labels per page)"
		'
		'fraOfficeOfDeposit
		'
		Me.fraOfficeOfDeposit.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.fraOfficeOfDeposit.Controls.Add(Me.cmdShowOffices)
		Me.fraOfficeOfDeposit.Controls.Add(Me.txtOfficeOfDepositPC)
		Me.fraOfficeOfDeposit.Controls.Add(Me.txtOfficeOfDeposit)
		Me.fraOfficeOfDeposit.Controls.Add(Me.txtOfficeOfDepositSiteNumber)
		Me.fraOfficeOfDeposit.Controls.Add(Me.lblOfficeOfDepositPC)
		Me.fraOfficeOfDeposit.Controls.Add(Me.lblOfficeOfDeposit)
		Me.fraOfficeOfDeposit.Controls.Add(Me.Label4)
		Me.fraOfficeOfDeposit.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraOfficeOfDeposit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraOfficeOfDeposit.Location = New System.Drawing.Point(437, 403)
		Me.fraOfficeOfDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.fraOfficeOfDeposit.Name = "fraOfficeOfDeposit"
		Me.fraOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraOfficeOfDeposit.Size = New System.Drawing.Size(387, 370)
		Me.fraOfficeOfDeposit.TabIndex = 111
		'
		'cmdShowOffices
		'
		Me.cmdShowOffices.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdShowOffices.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdShowOffices.ForeColor = System.Drawing.Color.White
		Me.cmdShowOffices.Location = New System.Drawing.Point(131, 137)
		Me.cmdShowOffices.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdShowOffices.Name = "cmdShowOffices"
		Me.cmdShowOffices.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdShowOffices.Size = New System.Drawing.Size(57, 25)
		Me.cmdShowOffices.TabIndex = 115
		Me.cmdShowOffices.Text = "List"
		Me.cmdShowOffices.UseVisualStyleBackColor = False
		'
		'txtOfficeOfDepositPC
		'
		Me.txtOfficeOfDepositPC.AcceptsReturn = True
		Me.txtOfficeOfDepositPC.BackColor = System.Drawing.SystemColors.Window
		Me.txtOfficeOfDepositPC.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOfficeOfDepositPC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOfficeOfDepositPC.Location = New System.Drawing.Point(302, 70)
		Me.txtOfficeOfDepositPC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtOfficeOfDepositPC.MaxLength = 0
		Me.txtOfficeOfDepositPC.Name = "txtOfficeOfDepositPC"
		Me.txtOfficeOfDepositPC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOfficeOfDepositPC.Size = New System.Drawing.Size(66, 23)
		Me.txtOfficeOfDepositPC.TabIndex = 114
		'
		'txtOfficeOfDeposit
		'
		Me.txtOfficeOfDeposit.AcceptsReturn = True
		Me.txtOfficeOfDeposit.BackColor = System.Drawing.SystemColors.Window
		Me.txtOfficeOfDeposit.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOfficeOfDeposit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOfficeOfDeposit.Location = New System.Drawing.Point(131, 41)
		Me.txtOfficeOfDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtOfficeOfDeposit.MaxLength = 0
		Me.txtOfficeOfDeposit.Name = "txtOfficeOfDeposit"
		Me.txtOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOfficeOfDeposit.Size = New System.Drawing.Size(236, 23)
		Me.txtOfficeOfDeposit.TabIndex = 113
		'
		'txtOfficeOfDepositSiteNumber
		'
		Me.txtOfficeOfDepositSiteNumber.AcceptsReturn = True
		Me.txtOfficeOfDepositSiteNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtOfficeOfDepositSiteNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOfficeOfDepositSiteNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOfficeOfDepositSiteNumber.Location = New System.Drawing.Point(302, 98)
		Me.txtOfficeOfDepositSiteNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtOfficeOfDepositSiteNumber.MaxLength = 0
		Me.txtOfficeOfDepositSiteNumber.Name = "txtOfficeOfDepositSiteNumber"
		Me.txtOfficeOfDepositSiteNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOfficeOfDepositSiteNumber.Size = New System.Drawing.Size(66, 23)
		Me.txtOfficeOfDepositSiteNumber.TabIndex = 112
		'
		'lblOfficeOfDepositPC
		'
		Me.lblOfficeOfDepositPC.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblOfficeOfDepositPC.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOfficeOfDepositPC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOfficeOfDepositPC.Location = New System.Drawing.Point(9, 71)
		Me.lblOfficeOfDepositPC.Name = "lblOfficeOfDepositPC"
		Me.lblOfficeOfDepositPC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOfficeOfDepositPC.Size = New System.Drawing.Size(288, 21)
		Me.lblOfficeOfDepositPC.TabIndex = 118
		Me.lblOfficeOfDepositPC.Text = "Office of Deposit Postal Code"
		'
		'lblOfficeOfDeposit
		'
		Me.lblOfficeOfDeposit.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblOfficeOfDeposit.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOfficeOfDeposit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOfficeOfDeposit.Location = New System.Drawing.Point(9, 43)
		Me.lblOfficeOfDeposit.Name = "lblOfficeOfDeposit"
		Me.lblOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOfficeOfDeposit.Size = New System.Drawing.Size(116, 21)
		Me.lblOfficeOfDeposit.TabIndex = 117
		Me.lblOfficeOfDeposit.Text = "Office of Deposit"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(9, 98)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(288, 42)
		Me.Label4.TabIndex = 116
		Me.Label4.Text = "Office of Deposit Site Number"
		'
		'fraAdditionalOptions
		'
		Me.fraAdditionalOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.fraAdditionalOptions.Controls.Add(Me.cmdResetDefaults)
		Me.fraAdditionalOptions.Controls.Add(Me.txtOelNumStars)
		Me.fraAdditionalOptions.Controls.Add(Me.chkOelFrontAndEnd)
		Me.fraAdditionalOptions.Controls.Add(Me.Frame9)
		Me.fraAdditionalOptions.Controls.Add(Me.lblOelNumStars)
		Me.fraAdditionalOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraAdditionalOptions.Location = New System.Drawing.Point(1259, 11)
		Me.fraAdditionalOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.fraAdditionalOptions.Name = "fraAdditionalOptions"
		Me.fraAdditionalOptions.Padding = New System.Windows.Forms.Padding(0)
		Me.fraAdditionalOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraAdditionalOptions.Size = New System.Drawing.Size(387, 370)
		Me.fraAdditionalOptions.TabIndex = 75
		Me.fraAdditionalOptions.TabStop = False
		'
		'cmdResetDefaults
		'
		Me.cmdResetDefaults.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdResetDefaults.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdResetDefaults.ForeColor = System.Drawing.Color.White
		Me.cmdResetDefaults.Location = New System.Drawing.Point(216, 291)
		Me.cmdResetDefaults.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdResetDefaults.Name = "cmdResetDefaults"
		Me.cmdResetDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdResetDefaults.Size = New System.Drawing.Size(163, 31)
		Me.cmdResetDefaults.TabIndex = 91
		Me.cmdResetDefaults.Text = "Reset Defaults"
		Me.cmdResetDefaults.UseVisualStyleBackColor = False
		'
		'txtOelNumStars
		'
		Me.txtOelNumStars.AcceptsReturn = True
		Me.txtOelNumStars.BackColor = System.Drawing.SystemColors.Window
		Me.txtOelNumStars.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOelNumStars.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOelNumStars.Location = New System.Drawing.Point(203, 29)
		Me.txtOelNumStars.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtOelNumStars.MaxLength = 0
		Me.txtOelNumStars.Name = "txtOelNumStars"
		Me.txtOelNumStars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOelNumStars.Size = New System.Drawing.Size(28, 23)
		Me.txtOelNumStars.TabIndex = 90
		'
		'chkOelFrontAndEnd
		'
		Me.chkOelFrontAndEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkOelFrontAndEnd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkOelFrontAndEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkOelFrontAndEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOelFrontAndEnd.Location = New System.Drawing.Point(9, 63)
		Me.chkOelFrontAndEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkOelFrontAndEnd.Name = "chkOelFrontAndEnd"
		Me.chkOelFrontAndEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkOelFrontAndEnd.Size = New System.Drawing.Size(222, 21)
		Me.chkOelFrontAndEnd.TabIndex = 88
		Me.chkOelFrontAndEnd.Text = "OEL on Front and End:"
		Me.chkOelFrontAndEnd.UseVisualStyleBackColor = False
		'
		'Frame9
		'
		Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame9.Controls.Add(Me.chkSeperateBundleBreakColumn)
		Me.Frame9.Controls.Add(Me.chkBagBunWithBreak)
		Me.Frame9.Controls.Add(Me.txtPalletBreakString)
		Me.Frame9.Controls.Add(Me.txtContainerBreakString)
		Me.Frame9.Controls.Add(Me.txtBundleBreakString)
		Me.Frame9.Controls.Add(Me.cmbStarsFirst)
		Me.Frame9.Controls.Add(Me.Label25)
		Me.Frame9.Controls.Add(Me.Label19)
		Me.Frame9.Controls.Add(Me.Label20)
		Me.Frame9.Controls.Add(Me.Label6)
		Me.Frame9.Controls.Add(Me.Label13)
		Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame9.Location = New System.Drawing.Point(5, 92)
		Me.Frame9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame9.Name = "Frame9"
		Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame9.Size = New System.Drawing.Size(374, 185)
		Me.Frame9.TabIndex = 76
		Me.Frame9.TabStop = False
		Me.Frame9.Text = "Bundle Breaks"
		'
		'chkSeperateBundleBreakColumn
		'
		Me.chkSeperateBundleBreakColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSeperateBundleBreakColumn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkSeperateBundleBreakColumn.Checked = True
		Me.chkSeperateBundleBreakColumn.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSeperateBundleBreakColumn.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSeperateBundleBreakColumn.Enabled = False
		Me.chkSeperateBundleBreakColumn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSeperateBundleBreakColumn.Location = New System.Drawing.Point(181, 117)
		Me.chkSeperateBundleBreakColumn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSeperateBundleBreakColumn.Name = "chkSeperateBundleBreakColumn"
		Me.chkSeperateBundleBreakColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSeperateBundleBreakColumn.Size = New System.Drawing.Size(184, 36)
		Me.chkSeperateBundleBreakColumn.TabIndex = 82
		Me.chkSeperateBundleBreakColumn.Text = "Bundle Breaks in separate column"
		Me.chkSeperateBundleBreakColumn.UseVisualStyleBackColor = False
		'
		'chkBagBunWithBreak
		'
		Me.chkBagBunWithBreak.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkBagBunWithBreak.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkBagBunWithBreak.Checked = True
		Me.chkBagBunWithBreak.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBagBunWithBreak.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBagBunWithBreak.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBagBunWithBreak.Location = New System.Drawing.Point(181, 68)
		Me.chkBagBunWithBreak.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkBagBunWithBreak.Name = "chkBagBunWithBreak"
		Me.chkBagBunWithBreak.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBagBunWithBreak.Size = New System.Drawing.Size(184, 46)
		Me.chkBagBunWithBreak.TabIndex = 81
		Me.chkBagBunWithBreak.Text = "Bag/Bun column add bundle break"
		Me.chkBagBunWithBreak.UseVisualStyleBackColor = False
		Me.chkBagBunWithBreak.Visible = False
		'
		'txtPalletBreakString
		'
		Me.txtPalletBreakString.AcceptsReturn = True
		Me.txtPalletBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletBreakString.Location = New System.Drawing.Point(144, 122)
		Me.txtPalletBreakString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPalletBreakString.MaxLength = 0
		Me.txtPalletBreakString.Name = "txtPalletBreakString"
		Me.txtPalletBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletBreakString.Size = New System.Drawing.Size(38, 23)
		Me.txtPalletBreakString.TabIndex = 80
		Me.txtPalletBreakString.Text = "P"
		'
		'txtContainerBreakString
		'
		Me.txtContainerBreakString.AcceptsReturn = True
		Me.txtContainerBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtContainerBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContainerBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContainerBreakString.Location = New System.Drawing.Point(144, 98)
		Me.txtContainerBreakString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtContainerBreakString.MaxLength = 0
		Me.txtContainerBreakString.Name = "txtContainerBreakString"
		Me.txtContainerBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContainerBreakString.Size = New System.Drawing.Size(38, 23)
		Me.txtContainerBreakString.TabIndex = 79
		Me.txtContainerBreakString.Text = "*"
		'
		'txtBundleBreakString
		'
		Me.txtBundleBreakString.AcceptsReturn = True
		Me.txtBundleBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtBundleBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBundleBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBundleBreakString.Location = New System.Drawing.Point(144, 73)
		Me.txtBundleBreakString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtBundleBreakString.MaxLength = 0
		Me.txtBundleBreakString.Name = "txtBundleBreakString"
		Me.txtBundleBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBundleBreakString.Size = New System.Drawing.Size(38, 23)
		Me.txtBundleBreakString.TabIndex = 78
		Me.txtBundleBreakString.Text = "*"
		'
		'cmbStarsFirst
		'
		Me.cmbStarsFirst.BackColor = System.Drawing.SystemColors.Window
		Me.cmbStarsFirst.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbStarsFirst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbStarsFirst.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbStarsFirst.Items.AddRange(New Object() {"Last", "First", "First & Last"})
		Me.cmbStarsFirst.Location = New System.Drawing.Point(121, 20)
		Me.cmbStarsFirst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbStarsFirst.Name = "cmbStarsFirst"
		Me.cmbStarsFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbStarsFirst.Size = New System.Drawing.Size(103, 24)
		Me.cmbStarsFirst.TabIndex = 77
		'
		'Label25
		'
		Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label25.Location = New System.Drawing.Point(6, 122)
		Me.Label25.Name = "Label25"
		Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label25.Size = New System.Drawing.Size(135, 23)
		Me.Label25.TabIndex = 87
		Me.Label25.Text = "Pallet string"
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(6, 98)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(135, 23)
		Me.Label19.TabIndex = 86
		Me.Label19.Text = "Container string"
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(6, 74)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(135, 23)
		Me.Label20.TabIndex = 85
		Me.Label20.Text = "Bundle string"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(6, 20)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(109, 40)
		Me.Label6.TabIndex = 84
		Me.Label6.Text = "Break string on"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(230, 20)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(135, 52)
		Me.Label13.TabIndex = 83
		Me.Label13.Text = "piece of the bundle / container / pallet"
		'
		'lblOelNumStars
		'
		Me.lblOelNumStars.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblOelNumStars.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOelNumStars.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOelNumStars.Location = New System.Drawing.Point(9, 30)
		Me.lblOelNumStars.Name = "lblOelNumStars"
		Me.lblOelNumStars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOelNumStars.Size = New System.Drawing.Size(191, 21)
		Me.lblOelNumStars.TabIndex = 89
		Me.lblOelNumStars.Text = "OEL Number of Stars:"
		'
		'fraExtraOptions
		'
		Me.fraExtraOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.fraExtraOptions.Controls.Add(Me.cmdSave2)
		Me.fraExtraOptions.Controls.Add(Me.chkDoMailingPlan)
		Me.fraExtraOptions.Controls.Add(Me.cmdMailingPlanBrowse)
		Me.fraExtraOptions.Controls.Add(Me.fraAllReports)
		Me.fraExtraOptions.Controls.Add(Me.fraAllLabels)
		Me.fraExtraOptions.Controls.Add(Me.txtMailingPlanFile)
		Me.fraExtraOptions.Controls.Add(Me.lblMailingPlanFileError)
		Me.fraExtraOptions.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraExtraOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraExtraOptions.Location = New System.Drawing.Point(1259, 403)
		Me.fraExtraOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.fraExtraOptions.Name = "fraExtraOptions"
		Me.fraExtraOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraExtraOptions.Size = New System.Drawing.Size(387, 370)
		Me.fraExtraOptions.TabIndex = 73
		'
		'cmdSave2
		'
		Me.cmdSave2.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSave2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave2.ForeColor = System.Drawing.Color.White
		Me.cmdSave2.Location = New System.Drawing.Point(126, 304)
		Me.cmdSave2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSave2.Name = "cmdSave2"
		Me.cmdSave2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave2.Size = New System.Drawing.Size(125, 25)
		Me.cmdSave2.TabIndex = 109
		Me.cmdSave2.Text = "Save template"
		Me.cmdSave2.UseVisualStyleBackColor = False
		'
		'chkDoMailingPlan
		'
		Me.chkDoMailingPlan.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkDoMailingPlan.Checked = True
		Me.chkDoMailingPlan.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDoMailingPlan.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDoMailingPlan.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDoMailingPlan.Location = New System.Drawing.Point(14, 8)
		Me.chkDoMailingPlan.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDoMailingPlan.Name = "chkDoMailingPlan"
		Me.chkDoMailingPlan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDoMailingPlan.Size = New System.Drawing.Size(132, 21)
		Me.chkDoMailingPlan.TabIndex = 119
		Me.chkDoMailingPlan.Text = "Mailing Plan File"
		Me.chkDoMailingPlan.UseVisualStyleBackColor = False
		'
		'cmdMailingPlanBrowse
		'
		Me.cmdMailingPlanBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdMailingPlanBrowse.CausesValidation = False
		Me.cmdMailingPlanBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMailingPlanBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdMailingPlanBrowse.Location = New System.Drawing.Point(313, 30)
		Me.cmdMailingPlanBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdMailingPlanBrowse.Name = "cmdMailingPlanBrowse"
		Me.cmdMailingPlanBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMailingPlanBrowse.Size = New System.Drawing.Size(66, 24)
		Me.cmdMailingPlanBrowse.TabIndex = 107
		Me.cmdMailingPlanBrowse.Text = "Browse"
		Me.cmdMailingPlanBrowse.UseVisualStyleBackColor = False
		'
		'fraAllReports
		'
		Me.fraAllReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.fraAllReports.Controls.Add(Me.txtReportsPrefix)
		Me.fraAllReports.Controls.Add(Me.cmdReportTemplateManage)
		Me.fraAllReports.Controls.Add(Me.cmbReportTemplate)
		Me.fraAllReports.Controls.Add(Me.lblReportSummary)
		Me.fraAllReports.Controls.Add(Me.lblReportsPrefix)
		Me.fraAllReports.Controls.Add(Me.lblReportsPrefixOptional)
		Me.fraAllReports.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraAllReports.Location = New System.Drawing.Point(14, 181)
		Me.fraAllReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.fraAllReports.Name = "fraAllReports"
		Me.fraAllReports.Padding = New System.Windows.Forms.Padding(0)
		Me.fraAllReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraAllReports.Size = New System.Drawing.Size(365, 116)
		Me.fraAllReports.TabIndex = 93
		Me.fraAllReports.TabStop = False
		Me.fraAllReports.Text = "Reports"
		'
		'txtReportsPrefix
		'
		Me.txtReportsPrefix.AcceptsReturn = True
		Me.txtReportsPrefix.BackColor = System.Drawing.SystemColors.Window
		Me.txtReportsPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtReportsPrefix.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtReportsPrefix.Location = New System.Drawing.Point(129, 89)
		Me.txtReportsPrefix.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtReportsPrefix.MaxLength = 0
		Me.txtReportsPrefix.Name = "txtReportsPrefix"
		Me.txtReportsPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtReportsPrefix.Size = New System.Drawing.Size(103, 23)
		Me.txtReportsPrefix.TabIndex = 102
		'
		'cmdReportTemplateManage
		'
		Me.cmdReportTemplateManage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdReportTemplateManage.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReportTemplateManage.ForeColor = System.Drawing.Color.White
		Me.cmdReportTemplateManage.Location = New System.Drawing.Point(271, 20)
		Me.cmdReportTemplateManage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdReportTemplateManage.Name = "cmdReportTemplateManage"
		Me.cmdReportTemplateManage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReportTemplateManage.Size = New System.Drawing.Size(85, 31)
		Me.cmdReportTemplateManage.TabIndex = 98
		Me.cmdReportTemplateManage.Text = "Options"
		Me.cmdReportTemplateManage.UseVisualStyleBackColor = False
		'
		'cmbReportTemplate
		'
		Me.cmbReportTemplate.BackColor = System.Drawing.SystemColors.Window
		Me.cmbReportTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbReportTemplate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbReportTemplate.Location = New System.Drawing.Point(9, 20)
		Me.cmbReportTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbReportTemplate.Name = "cmbReportTemplate"
		Me.cmbReportTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbReportTemplate.Size = New System.Drawing.Size(252, 24)
		Me.cmbReportTemplate.TabIndex = 97
		Me.cmbReportTemplate.Text = "cmbReportTemplate"
		'
		'lblReportSummary
		'
		Me.lblReportSummary.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblReportSummary.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblReportSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblReportSummary.Location = New System.Drawing.Point(9, 49)
		Me.lblReportSummary.Name = "lblReportSummary"
		Me.lblReportSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblReportSummary.Size = New System.Drawing.Size(315, 33)
		Me.lblReportSummary.TabIndex = 106
		'
		'lblReportsPrefix
		'
		Me.lblReportsPrefix.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblReportsPrefix.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblReportsPrefix.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblReportsPrefix.Location = New System.Drawing.Point(9, 91)
		Me.lblReportsPrefix.Name = "lblReportsPrefix"
		Me.lblReportsPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblReportsPrefix.Size = New System.Drawing.Size(118, 21)
		Me.lblReportsPrefix.TabIndex = 104
		Me.lblReportsPrefix.Text = "Prefix files with"
		'
		'lblReportsPrefixOptional
		'
		Me.lblReportsPrefixOptional.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblReportsPrefixOptional.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblReportsPrefixOptional.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblReportsPrefixOptional.Location = New System.Drawing.Point(243, 89)
		Me.lblReportsPrefixOptional.Name = "lblReportsPrefixOptional"
		Me.lblReportsPrefixOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblReportsPrefixOptional.Size = New System.Drawing.Size(115, 21)
		Me.lblReportsPrefixOptional.TabIndex = 103
		Me.lblReportsPrefixOptional.Text = "(optional)"
		'
		'fraAllLabels
		'
		Me.fraAllLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.fraAllLabels.Controls.Add(Me.txtLabelPrefix)
		Me.fraAllLabels.Controls.Add(Me.cmdLabelTemplateManage)
		Me.fraAllLabels.Controls.Add(Me.cmbLabelTemplate)
		Me.fraAllLabels.Controls.Add(Me.lblLabelSummary)
		Me.fraAllLabels.Controls.Add(Me.lblLabelPrefixOptional)
		Me.fraAllLabels.Controls.Add(Me.lblLabelPrefix)
		Me.fraAllLabels.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraAllLabels.Location = New System.Drawing.Point(14, 60)
		Me.fraAllLabels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.fraAllLabels.Name = "fraAllLabels"
		Me.fraAllLabels.Padding = New System.Windows.Forms.Padding(0)
		Me.fraAllLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraAllLabels.Size = New System.Drawing.Size(365, 116)
		Me.fraAllLabels.TabIndex = 92
		Me.fraAllLabels.TabStop = False
		Me.fraAllLabels.Text = "Labels"
		'
		'txtLabelPrefix
		'
		Me.txtLabelPrefix.AcceptsReturn = True
		Me.txtLabelPrefix.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelPrefix.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelPrefix.Location = New System.Drawing.Point(131, 89)
		Me.txtLabelPrefix.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelPrefix.MaxLength = 0
		Me.txtLabelPrefix.Name = "txtLabelPrefix"
		Me.txtLabelPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelPrefix.Size = New System.Drawing.Size(103, 23)
		Me.txtLabelPrefix.TabIndex = 99
		Me.txtLabelPrefix.Tag = "excludefromtemplate"
		'
		'cmdLabelTemplateManage
		'
		Me.cmdLabelTemplateManage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdLabelTemplateManage.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLabelTemplateManage.ForeColor = System.Drawing.Color.White
		Me.cmdLabelTemplateManage.Location = New System.Drawing.Point(271, 20)
		Me.cmdLabelTemplateManage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdLabelTemplateManage.Name = "cmdLabelTemplateManage"
		Me.cmdLabelTemplateManage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLabelTemplateManage.Size = New System.Drawing.Size(85, 31)
		Me.cmdLabelTemplateManage.TabIndex = 96
		Me.cmdLabelTemplateManage.Text = "Options"
		Me.cmdLabelTemplateManage.UseVisualStyleBackColor = False
		'
		'cmbLabelTemplate
		'
		Me.cmbLabelTemplate.BackColor = System.Drawing.SystemColors.Window
		Me.cmbLabelTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbLabelTemplate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbLabelTemplate.Location = New System.Drawing.Point(9, 20)
		Me.cmbLabelTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbLabelTemplate.Name = "cmbLabelTemplate"
		Me.cmbLabelTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbLabelTemplate.Size = New System.Drawing.Size(252, 24)
		Me.cmbLabelTemplate.TabIndex = 95
		Me.cmbLabelTemplate.Text = "cmbLabelTemplate"
		'
		'lblLabelSummary
		'
		Me.lblLabelSummary.BackColor = System.Drawing.Color.Transparent
		Me.lblLabelSummary.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLabelSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLabelSummary.Location = New System.Drawing.Point(9, 49)
		Me.lblLabelSummary.Name = "lblLabelSummary"
		Me.lblLabelSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLabelSummary.Size = New System.Drawing.Size(315, 33)
		Me.lblLabelSummary.TabIndex = 105
		'
		'lblLabelPrefixOptional
		'
		Me.lblLabelPrefixOptional.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblLabelPrefixOptional.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLabelPrefixOptional.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLabelPrefixOptional.Location = New System.Drawing.Point(243, 90)
		Me.lblLabelPrefixOptional.Name = "lblLabelPrefixOptional"
		Me.lblLabelPrefixOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLabelPrefixOptional.Size = New System.Drawing.Size(113, 21)
		Me.lblLabelPrefixOptional.TabIndex = 101
		Me.lblLabelPrefixOptional.Text = "(optional)"
		'
		'lblLabelPrefix
		'
		Me.lblLabelPrefix.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblLabelPrefix.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLabelPrefix.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLabelPrefix.Location = New System.Drawing.Point(9, 90)
		Me.lblLabelPrefix.Name = "lblLabelPrefix"
		Me.lblLabelPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLabelPrefix.Size = New System.Drawing.Size(113, 21)
		Me.lblLabelPrefix.TabIndex = 100
		Me.lblLabelPrefix.Text = "Prefix files with"
		'
		'lblMailingPlanFileError
		'
		Me.lblMailingPlanFileError.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblMailingPlanFileError.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMailingPlanFileError.ForeColor = System.Drawing.Color.Red
		Me.lblMailingPlanFileError.Location = New System.Drawing.Point(164, 8)
		Me.lblMailingPlanFileError.Name = "lblMailingPlanFileError"
		Me.lblMailingPlanFileError.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMailingPlanFileError.Size = New System.Drawing.Size(188, 21)
		Me.lblMailingPlanFileError.TabIndex = 108
		'
		'cmdFinish
		'
		Me.cmdFinish.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdFinish.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFinish.Enabled = False
		Me.cmdFinish.ForeColor = System.Drawing.Color.White
		Me.cmdFinish.Location = New System.Drawing.Point(212, 9)
		Me.cmdFinish.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdFinish.Name = "cmdFinish"
		Me.cmdFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFinish.Size = New System.Drawing.Size(85, 31)
		Me.cmdFinish.TabIndex = 144
		Me.cmdFinish.Text = "Process"
		Me.cmdFinish.UseVisualStyleBackColor = False
		'
		'framePalletDetails
		'
		Me.framePalletDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.framePalletDetails.Controls.Add(Me.lblMinPiecesPerPalletInProv)
		Me.framePalletDetails.Controls.Add(Me.lblMinPiecesPerPalletOutProv)
		Me.framePalletDetails.Controls.Add(Me.txtMinPiecesPerPalletInProv)
		Me.framePalletDetails.Controls.Add(Me.txtMinPiecesPerPalletOutProv)
		Me.framePalletDetails.Controls.Add(Me.cmdSave3)
		Me.framePalletDetails.Controls.Add(Me.txtMaxPiecesPerPallet)
		Me.framePalletDetails.Controls.Add(Me.Label3)
		Me.framePalletDetails.Controls.Add(Me.lblPalletInfo)
		Me.framePalletDetails.Cursor = System.Windows.Forms.Cursors.Default
		Me.framePalletDetails.ForeColor = System.Drawing.SystemColors.ControlText
		Me.framePalletDetails.Location = New System.Drawing.Point(843, 403)
		Me.framePalletDetails.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.framePalletDetails.Name = "framePalletDetails"
		Me.framePalletDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.framePalletDetails.Size = New System.Drawing.Size(387, 370)
		Me.framePalletDetails.TabIndex = 65
		Me.framePalletDetails.Text = "Pallet Details"
		'
		'lblMinPiecesPerPalletInProv
		'
		Me.lblMinPiecesPerPalletInProv.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblMinPiecesPerPalletInProv.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMinPiecesPerPalletInProv.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMinPiecesPerPalletInProv.Location = New System.Drawing.Point(18, 217)
		Me.lblMinPiecesPerPalletInProv.Name = "lblMinPiecesPerPalletInProv"
		Me.lblMinPiecesPerPalletInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMinPiecesPerPalletInProv.Size = New System.Drawing.Size(300, 21)
		Me.lblMinPiecesPerPalletInProv.TabIndex = 125
		Me.lblMinPiecesPerPalletInProv.Text = "Minimum pieces per pallet in Province"
		'
		'lblMinPiecesPerPalletOutProv
		'
		Me.lblMinPiecesPerPalletOutProv.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblMinPiecesPerPalletOutProv.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMinPiecesPerPalletOutProv.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMinPiecesPerPalletOutProv.Location = New System.Drawing.Point(18, 244)
		Me.lblMinPiecesPerPalletOutProv.Name = "lblMinPiecesPerPalletOutProv"
		Me.lblMinPiecesPerPalletOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMinPiecesPerPalletOutProv.Size = New System.Drawing.Size(300, 21)
		Me.lblMinPiecesPerPalletOutProv.TabIndex = 124
		Me.lblMinPiecesPerPalletOutProv.Text = "Minimum pieces per pallet out of Province"
		'
		'txtMinPiecesPerPalletInProv
		'
		Me.txtMinPiecesPerPalletInProv.AcceptsReturn = True
		Me.txtMinPiecesPerPalletInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMinPiecesPerPalletInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMinPiecesPerPalletInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMinPiecesPerPalletInProv.Location = New System.Drawing.Point(324, 217)
		Me.txtMinPiecesPerPalletInProv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMinPiecesPerPalletInProv.MaxLength = 0
		Me.txtMinPiecesPerPalletInProv.Name = "txtMinPiecesPerPalletInProv"
		Me.txtMinPiecesPerPalletInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMinPiecesPerPalletInProv.Size = New System.Drawing.Size(47, 23)
		Me.txtMinPiecesPerPalletInProv.TabIndex = 123
		'
		'txtMinPiecesPerPalletOutProv
		'
		Me.txtMinPiecesPerPalletOutProv.AcceptsReturn = True
		Me.txtMinPiecesPerPalletOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMinPiecesPerPalletOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMinPiecesPerPalletOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMinPiecesPerPalletOutProv.Location = New System.Drawing.Point(324, 243)
		Me.txtMinPiecesPerPalletOutProv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMinPiecesPerPalletOutProv.MaxLength = 0
		Me.txtMinPiecesPerPalletOutProv.Name = "txtMinPiecesPerPalletOutProv"
		Me.txtMinPiecesPerPalletOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMinPiecesPerPalletOutProv.Size = New System.Drawing.Size(47, 23)
		Me.txtMinPiecesPerPalletOutProv.TabIndex = 122
		'
		'cmdSave3
		'
		Me.cmdSave3.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSave3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave3.ForeColor = System.Drawing.Color.White
		Me.cmdSave3.Location = New System.Drawing.Point(113, 298)
		Me.cmdSave3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSave3.Name = "cmdSave3"
		Me.cmdSave3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave3.Size = New System.Drawing.Size(153, 27)
		Me.cmdSave3.TabIndex = 121
		Me.cmdSave3.Text = "Save template"
		Me.cmdSave3.UseVisualStyleBackColor = False
		'
		'txtMaxPiecesPerPallet
		'
		Me.txtMaxPiecesPerPallet.AcceptsReturn = True
		Me.txtMaxPiecesPerPallet.BackColor = System.Drawing.SystemColors.Window
		Me.txtMaxPiecesPerPallet.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMaxPiecesPerPallet.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMaxPiecesPerPallet.Location = New System.Drawing.Point(324, 270)
		Me.txtMaxPiecesPerPallet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMaxPiecesPerPallet.MaxLength = 0
		Me.txtMaxPiecesPerPallet.Name = "txtMaxPiecesPerPallet"
		Me.txtMaxPiecesPerPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMaxPiecesPerPallet.Size = New System.Drawing.Size(47, 23)
		Me.txtMaxPiecesPerPallet.TabIndex = 70
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(16, 270)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(300, 21)
		Me.Label3.TabIndex = 68
		Me.Label3.Text = "Maximum pieces per pallet"
		'
		'lblPalletInfo
		'
		Me.lblPalletInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblPalletInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPalletInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPalletInfo.Location = New System.Drawing.Point(3, 3)
		Me.lblPalletInfo.Name = "lblPalletInfo"
		Me.lblPalletInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPalletInfo.Size = New System.Drawing.Size(378, 198)
		Me.lblPalletInfo.TabIndex = 66
		'
		'FrameMailType
		'
		Me.FrameMailType.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameMailType.Controls.Add(Me.optPCTMachineableLabelsOnly)
		Me.FrameMailType.Controls.Add(Me.optPubMachineableLabelsOnly)
		Me.FrameMailType.Controls.Add(Me.optPCTMachineable)
		Me.FrameMailType.Controls.Add(Me.optPCTSpecialHandling)
		Me.FrameMailType.Controls.Add(Me.optPubSpecialHandling)
		Me.FrameMailType.Controls.Add(Me.optPubDeliveryFacilityPresort)
		Me.FrameMailType.Controls.Add(Me.optLetterMachineableLabelsOnly)
		Me.FrameMailType.Controls.Add(Me.optAdMailSpecialHandling)
		Me.FrameMailType.Controls.Add(Me.optAdMachineableLabelsOnly)
		Me.FrameMailType.Controls.Add(Me.optLetterMachineable)
		Me.FrameMailType.Controls.Add(Me.optPubMachineable)
		Me.FrameMailType.Controls.Add(Me.optAdMachineable)
		Me.FrameMailType.Cursor = System.Windows.Forms.Cursors.Default
		Me.FrameMailType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameMailType.Location = New System.Drawing.Point(843, 17)
		Me.FrameMailType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameMailType.Name = "FrameMailType"
		Me.FrameMailType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameMailType.Size = New System.Drawing.Size(387, 370)
		Me.FrameMailType.TabIndex = 50
		Me.FrameMailType.Text = "FrameMailType"
		'
		'optPCTMachineableLabelsOnly
		'
		Me.optPCTMachineableLabelsOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPCTMachineableLabelsOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPCTMachineableLabelsOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPCTMachineableLabelsOnly.Location = New System.Drawing.Point(3, 349)
		Me.optPCTMachineableLabelsOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPCTMachineableLabelsOnly.Name = "optPCTMachineableLabelsOnly"
		Me.optPCTMachineableLabelsOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPCTMachineableLabelsOnly.Size = New System.Drawing.Size(378, 31)
		Me.optPCTMachineableLabelsOnly.TabIndex = 152
		Me.optPCTMachineableLabelsOnly.TabStop = True
		Me.optPCTMachineableLabelsOnly.Text = "Postal Code Targeting Machineable Lables Only"
		Me.optPCTMachineableLabelsOnly.UseVisualStyleBackColor = False
		'
		'optPubMachineableLabelsOnly
		'
		Me.optPubMachineableLabelsOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPubMachineableLabelsOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPubMachineableLabelsOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPubMachineableLabelsOnly.Location = New System.Drawing.Point(3, 194)
		Me.optPubMachineableLabelsOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPubMachineableLabelsOnly.Name = "optPubMachineableLabelsOnly"
		Me.optPubMachineableLabelsOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPubMachineableLabelsOnly.Size = New System.Drawing.Size(378, 31)
		Me.optPubMachineableLabelsOnly.TabIndex = 151
		Me.optPubMachineableLabelsOnly.TabStop = True
		Me.optPubMachineableLabelsOnly.Text = "Publication Mail Machineable Labels Only"
		Me.optPubMachineableLabelsOnly.UseVisualStyleBackColor = False
		'
		'optPCTMachineable
		'
		Me.optPCTMachineable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPCTMachineable.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPCTMachineable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPCTMachineable.Location = New System.Drawing.Point(3, 318)
		Me.optPCTMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPCTMachineable.Name = "optPCTMachineable"
		Me.optPCTMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPCTMachineable.Size = New System.Drawing.Size(378, 31)
		Me.optPCTMachineable.TabIndex = 150
		Me.optPCTMachineable.TabStop = True
		Me.optPCTMachineable.Text = "Postal Code Targeting Machineable"
		Me.optPCTMachineable.UseVisualStyleBackColor = False
		'
		'optPCTSpecialHandling
		'
		Me.optPCTSpecialHandling.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPCTSpecialHandling.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPCTSpecialHandling.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPCTSpecialHandling.Location = New System.Drawing.Point(3, 287)
		Me.optPCTSpecialHandling.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPCTSpecialHandling.Name = "optPCTSpecialHandling"
		Me.optPCTSpecialHandling.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPCTSpecialHandling.Size = New System.Drawing.Size(378, 31)
		Me.optPCTSpecialHandling.TabIndex = 149
		Me.optPCTSpecialHandling.TabStop = True
		Me.optPCTSpecialHandling.Text = "Postal Code Targeting (SH)"
		Me.optPCTSpecialHandling.UseVisualStyleBackColor = False
		'
		'optPubSpecialHandling
		'
		Me.optPubSpecialHandling.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPubSpecialHandling.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPubSpecialHandling.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPubSpecialHandling.Location = New System.Drawing.Point(3, 101)
		Me.optPubSpecialHandling.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPubSpecialHandling.Name = "optPubSpecialHandling"
		Me.optPubSpecialHandling.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPubSpecialHandling.Size = New System.Drawing.Size(378, 31)
		Me.optPubSpecialHandling.TabIndex = 17
		Me.optPubSpecialHandling.Text = "&Publication Mail (SH) (Formerly LCP)"
		Me.optPubSpecialHandling.UseVisualStyleBackColor = False
		'
		'optPubDeliveryFacilityPresort
		'
		Me.optPubDeliveryFacilityPresort.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPubDeliveryFacilityPresort.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPubDeliveryFacilityPresort.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPubDeliveryFacilityPresort.Location = New System.Drawing.Point(3, 132)
		Me.optPubDeliveryFacilityPresort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPubDeliveryFacilityPresort.Name = "optPubDeliveryFacilityPresort"
		Me.optPubDeliveryFacilityPresort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPubDeliveryFacilityPresort.Size = New System.Drawing.Size(378, 31)
		Me.optPubDeliveryFacilityPresort.TabIndex = 18
		Me.optPubDeliveryFacilityPresort.Text = "Publication &Delivery Facility Presort (Formerly NDG)"
		Me.optPubDeliveryFacilityPresort.UseVisualStyleBackColor = False
		'
		'optLetterMachineableLabelsOnly
		'
		Me.optLetterMachineableLabelsOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optLetterMachineableLabelsOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optLetterMachineableLabelsOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optLetterMachineableLabelsOnly.Location = New System.Drawing.Point(3, 256)
		Me.optLetterMachineableLabelsOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optLetterMachineableLabelsOnly.Name = "optLetterMachineableLabelsOnly"
		Me.optLetterMachineableLabelsOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optLetterMachineableLabelsOnly.Size = New System.Drawing.Size(378, 31)
		Me.optLetterMachineableLabelsOnly.TabIndex = 21
		Me.optLetterMachineableLabelsOnly.TabStop = True
		Me.optLetterMachineableLabelsOnly.Text = "Incentive Lettermail Machineable Labels Only"
		Me.optLetterMachineableLabelsOnly.UseVisualStyleBackColor = False
		'
		'optAdMailSpecialHandling
		'
		Me.optAdMailSpecialHandling.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optAdMailSpecialHandling.Checked = True
		Me.optAdMailSpecialHandling.Cursor = System.Windows.Forms.Cursors.Default
		Me.optAdMailSpecialHandling.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optAdMailSpecialHandling.Location = New System.Drawing.Point(3, 8)
		Me.optAdMailSpecialHandling.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optAdMailSpecialHandling.Name = "optAdMailSpecialHandling"
		Me.optAdMailSpecialHandling.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optAdMailSpecialHandling.Size = New System.Drawing.Size(378, 31)
		Me.optAdMailSpecialHandling.TabIndex = 14
		Me.optAdMailSpecialHandling.TabStop = True
		Me.optAdMailSpecialHandling.Text = "&Personalized Mail (SH) (Formerly Addressed Admail LCP)"
		Me.optAdMailSpecialHandling.UseVisualStyleBackColor = False
		'
		'optAdMachineableLabelsOnly
		'
		Me.optAdMachineableLabelsOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optAdMachineableLabelsOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optAdMachineableLabelsOnly.Enabled = False
		Me.optAdMachineableLabelsOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optAdMachineableLabelsOnly.Location = New System.Drawing.Point(3, 70)
		Me.optAdMachineableLabelsOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optAdMachineableLabelsOnly.Name = "optAdMachineableLabelsOnly"
		Me.optAdMachineableLabelsOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optAdMachineableLabelsOnly.Size = New System.Drawing.Size(378, 31)
		Me.optAdMachineableLabelsOnly.TabIndex = 16
		Me.optAdMachineableLabelsOnly.TabStop = True
		Me.optAdMachineableLabelsOnly.Text = "Personalized Mail Machineable Labels Only"
		Me.optAdMachineableLabelsOnly.UseVisualStyleBackColor = False
		'
		'optLetterMachineable
		'
		Me.optLetterMachineable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optLetterMachineable.Cursor = System.Windows.Forms.Cursors.Default
		Me.optLetterMachineable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optLetterMachineable.Location = New System.Drawing.Point(3, 225)
		Me.optLetterMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optLetterMachineable.Name = "optLetterMachineable"
		Me.optLetterMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optLetterMachineable.Size = New System.Drawing.Size(378, 31)
		Me.optLetterMachineable.TabIndex = 20
		Me.optLetterMachineable.TabStop = True
		Me.optLetterMachineable.Text = "Incentive Lettermail Machineable"
		Me.optLetterMachineable.UseVisualStyleBackColor = False
		'
		'optPubMachineable
		'
		Me.optPubMachineable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPubMachineable.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPubMachineable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPubMachineable.Location = New System.Drawing.Point(3, 163)
		Me.optPubMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPubMachineable.Name = "optPubMachineable"
		Me.optPubMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPubMachineable.Size = New System.Drawing.Size(378, 31)
		Me.optPubMachineable.TabIndex = 19
		Me.optPubMachineable.TabStop = True
		Me.optPubMachineable.Text = "Publication Mail Machineable"
		Me.optPubMachineable.UseVisualStyleBackColor = False
		'
		'optAdMachineable
		'
		Me.optAdMachineable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optAdMachineable.Cursor = System.Windows.Forms.Cursors.Default
		Me.optAdMachineable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optAdMachineable.Location = New System.Drawing.Point(3, 39)
		Me.optAdMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optAdMachineable.Name = "optAdMachineable"
		Me.optAdMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optAdMachineable.Size = New System.Drawing.Size(378, 31)
		Me.optAdMachineable.TabIndex = 15
		Me.optAdMachineable.TabStop = True
		Me.optAdMachineable.Text = "Personalized Mail Machineable"
		Me.optAdMachineable.UseVisualStyleBackColor = False
		'
		'FrameMailingDate
		'
		Me.FrameMailingDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameMailingDate.Controls.Add(Me.dateTime)
		Me.FrameMailingDate.Controls.Add(Me.cmdAdvancedOptions)
		Me.FrameMailingDate.Controls.Add(Me.txtCustomerReference)
		Me.FrameMailingDate.Controls.Add(Me.Frame1)
		Me.FrameMailingDate.Controls.Add(Me.txtClientInformation)
		Me.FrameMailingDate.Controls.Add(Me.cmbCPCCustomer)
		Me.FrameMailingDate.Controls.Add(Me.chkPhantomMail)
		Me.FrameMailingDate.Controls.Add(Me.chkSplitLargeBundles)
		Me.FrameMailingDate.Controls.Add(Me.txtTaxRate)
		Me.FrameMailingDate.Controls.Add(Me.cmdDelete)
		Me.FrameMailingDate.Controls.Add(Me.cmbSortTemplate)
		Me.FrameMailingDate.Controls.Add(Me.lblReference)
		Me.FrameMailingDate.Controls.Add(Me.lblClientInfo)
		Me.FrameMailingDate.Controls.Add(Me.lblCustomer)
		Me.FrameMailingDate.Controls.Add(Me.lblUsingDelMode)
		Me.FrameMailingDate.Controls.Add(Me.lblTaxRate)
		Me.FrameMailingDate.Controls.Add(Me.lblTemplate)
		Me.FrameMailingDate.Controls.Add(Me.lblMailingDate)
		Me.FrameMailingDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.FrameMailingDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameMailingDate.Location = New System.Drawing.Point(437, 17)
		Me.FrameMailingDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameMailingDate.Name = "FrameMailingDate"
		Me.FrameMailingDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameMailingDate.Size = New System.Drawing.Size(387, 370)
		Me.FrameMailingDate.TabIndex = 48
		Me.FrameMailingDate.Text = "Frame1"
		'
		'dateTime
		'
		Me.dateTime.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.dateTime.Location = New System.Drawing.Point(153, 4)
		Me.dateTime.Name = "dateTime"
		Me.dateTime.Size = New System.Drawing.Size(138, 23)
		Me.dateTime.TabIndex = 127
		'
		'cmdAdvancedOptions
		'
		Me.cmdAdvancedOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdAdvancedOptions.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdvancedOptions.ForeColor = System.Drawing.Color.White
		Me.cmdAdvancedOptions.Location = New System.Drawing.Point(244, 327)
		Me.cmdAdvancedOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdAdvancedOptions.Name = "cmdAdvancedOptions"
		Me.cmdAdvancedOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdvancedOptions.Size = New System.Drawing.Size(122, 24)
		Me.cmdAdvancedOptions.TabIndex = 13
		Me.cmdAdvancedOptions.Text = "Advanced Options"
		Me.cmdAdvancedOptions.UseVisualStyleBackColor = False
		'
		'txtCustomerReference
		'
		Me.txtCustomerReference.AcceptsReturn = True
		Me.txtCustomerReference.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustomerReference.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustomerReference.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustomerReference.Location = New System.Drawing.Point(273, 151)
		Me.txtCustomerReference.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCustomerReference.MaxLength = 12
		Me.txtCustomerReference.Name = "txtCustomerReference"
		Me.txtCustomerReference.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustomerReference.Size = New System.Drawing.Size(101, 23)
		Me.txtCustomerReference.TabIndex = 6
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame1.Controls.Add(Me.chkUncodedAsResidue)
		Me.Frame1.Controls.Add(Me.chkIncludeQuestionable)
		Me.Frame1.Controls.Add(Me.chkUseRetiredPC)
		Me.Frame1.Controls.Add(Me.chkIncludeUncorrectable)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(1, 177)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(384, 94)
		Me.Frame1.TabIndex = 125
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Addresses Included in Sort"
		'
		'chkUncodedAsResidue
		'
		Me.chkUncodedAsResidue.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkUncodedAsResidue.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUncodedAsResidue.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUncodedAsResidue.Location = New System.Drawing.Point(196, 53)
		Me.chkUncodedAsResidue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkUncodedAsResidue.Name = "chkUncodedAsResidue"
		Me.chkUncodedAsResidue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUncodedAsResidue.Size = New System.Drawing.Size(178, 36)
		Me.chkUncodedAsResidue.TabIndex = 10
		Me.chkUncodedAsResidue.Text = "Uncoded as residue"
		Me.chkUncodedAsResidue.UseVisualStyleBackColor = False
		'
		'chkIncludeQuestionable
		'
		Me.chkIncludeQuestionable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkIncludeQuestionable.Checked = True
		Me.chkIncludeQuestionable.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIncludeQuestionable.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIncludeQuestionable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIncludeQuestionable.Location = New System.Drawing.Point(9, 53)
		Me.chkIncludeQuestionable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkIncludeQuestionable.Name = "chkIncludeQuestionable"
		Me.chkIncludeQuestionable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIncludeQuestionable.Size = New System.Drawing.Size(178, 36)
		Me.chkIncludeQuestionable.TabIndex = 8
		Me.chkIncludeQuestionable.Text = "Questionable"
		Me.chkIncludeQuestionable.UseVisualStyleBackColor = False
		'
		'chkUseRetiredPC
		'
		Me.chkUseRetiredPC.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkUseRetiredPC.Checked = True
		Me.chkUseRetiredPC.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkUseRetiredPC.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUseRetiredPC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUseRetiredPC.Location = New System.Drawing.Point(196, 17)
		Me.chkUseRetiredPC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkUseRetiredPC.Name = "chkUseRetiredPC"
		Me.chkUseRetiredPC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUseRetiredPC.Size = New System.Drawing.Size(178, 36)
		Me.chkUseRetiredPC.TabIndex = 9
		Me.chkUseRetiredPC.Text = "Retired Postal Code"
		Me.chkUseRetiredPC.UseVisualStyleBackColor = False
		'
		'chkIncludeUncorrectable
		'
		Me.chkIncludeUncorrectable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkIncludeUncorrectable.Checked = True
		Me.chkIncludeUncorrectable.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIncludeUncorrectable.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIncludeUncorrectable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIncludeUncorrectable.Location = New System.Drawing.Point(9, 17)
		Me.chkIncludeUncorrectable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkIncludeUncorrectable.Name = "chkIncludeUncorrectable"
		Me.chkIncludeUncorrectable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIncludeUncorrectable.Size = New System.Drawing.Size(178, 36)
		Me.chkIncludeUncorrectable.TabIndex = 7
		Me.chkIncludeUncorrectable.Text = "Uncorrectable"
		Me.chkIncludeUncorrectable.UseVisualStyleBackColor = False
		'
		'txtClientInformation
		'
		Me.txtClientInformation.AcceptsReturn = True
		Me.txtClientInformation.BackColor = System.Drawing.SystemColors.Window
		Me.txtClientInformation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtClientInformation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtClientInformation.Location = New System.Drawing.Point(121, 127)
		Me.txtClientInformation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtClientInformation.MaxLength = 0
		Me.txtClientInformation.Name = "txtClientInformation"
		Me.txtClientInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtClientInformation.Size = New System.Drawing.Size(252, 23)
		Me.txtClientInformation.TabIndex = 4
		'
		'cmbCPCCustomer
		'
		Me.cmbCPCCustomer.BackColor = System.Drawing.SystemColors.Window
		Me.cmbCPCCustomer.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbCPCCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbCPCCustomer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbCPCCustomer.Location = New System.Drawing.Point(121, 96)
		Me.cmbCPCCustomer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbCPCCustomer.Name = "cmbCPCCustomer"
		Me.cmbCPCCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbCPCCustomer.Size = New System.Drawing.Size(252, 24)
		Me.cmbCPCCustomer.TabIndex = 3
		'
		'chkPhantomMail
		'
		Me.chkPhantomMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkPhantomMail.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPhantomMail.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPhantomMail.Location = New System.Drawing.Point(10, 317)
		Me.chkPhantomMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPhantomMail.Name = "chkPhantomMail"
		Me.chkPhantomMail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPhantomMail.Size = New System.Drawing.Size(224, 30)
		Me.chkPhantomMail.TabIndex = 12
		Me.chkPhantomMail.Text = "Do Phantom Mailing"
		Me.chkPhantomMail.UseVisualStyleBackColor = False
		'
		'chkSplitLargeBundles
		'
		Me.chkSplitLargeBundles.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSplitLargeBundles.Checked = True
		Me.chkSplitLargeBundles.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSplitLargeBundles.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSplitLargeBundles.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSplitLargeBundles.Location = New System.Drawing.Point(10, 281)
		Me.chkSplitLargeBundles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSplitLargeBundles.Name = "chkSplitLargeBundles"
		Me.chkSplitLargeBundles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSplitLargeBundles.Size = New System.Drawing.Size(370, 41)
		Me.chkSplitLargeBundles.TabIndex = 11
		Me.chkSplitLargeBundles.Text = "Split large bundles (S/L > 100 mm and O/S > 200 mm)"
		Me.chkSplitLargeBundles.UseVisualStyleBackColor = False
		'
		'txtTaxRate
		'
		Me.txtTaxRate.AcceptsReturn = True
		Me.txtTaxRate.BackColor = System.Drawing.SystemColors.Window
		Me.txtTaxRate.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTaxRate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTaxRate.Location = New System.Drawing.Point(121, 151)
		Me.txtTaxRate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTaxRate.MaxLength = 0
		Me.txtTaxRate.Name = "txtTaxRate"
		Me.txtTaxRate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTaxRate.Size = New System.Drawing.Size(47, 23)
		Me.txtTaxRate.TabIndex = 5
		'
		'cmdDelete
		'
		Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete.ForeColor = System.Drawing.Color.White
		Me.cmdDelete.Location = New System.Drawing.Point(308, 65)
		Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete.Size = New System.Drawing.Size(75, 24)
		Me.cmdDelete.TabIndex = 2
		Me.cmdDelete.Text = "Delete"
		Me.cmdDelete.UseVisualStyleBackColor = False
		'
		'cmbSortTemplate
		'
		Me.cmbSortTemplate.BackColor = System.Drawing.SystemColors.Window
		Me.cmbSortTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbSortTemplate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbSortTemplate.Location = New System.Drawing.Point(121, 65)
		Me.cmbSortTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbSortTemplate.Name = "cmbSortTemplate"
		Me.cmbSortTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbSortTemplate.Size = New System.Drawing.Size(179, 24)
		Me.cmbSortTemplate.TabIndex = 1
		Me.cmbSortTemplate.Text = "Combo1"
		'
		'lblReference
		'
		Me.lblReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblReference.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblReference.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblReference.Location = New System.Drawing.Point(187, 151)
		Me.lblReference.Name = "lblReference"
		Me.lblReference.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblReference.Size = New System.Drawing.Size(76, 18)
		Me.lblReference.TabIndex = 126
		Me.lblReference.Text = "Reference"
		'
		'lblClientInfo
		'
		Me.lblClientInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblClientInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblClientInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblClientInfo.Location = New System.Drawing.Point(8, 128)
		Me.lblClientInfo.Name = "lblClientInfo"
		Me.lblClientInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblClientInfo.Size = New System.Drawing.Size(113, 21)
		Me.lblClientInfo.TabIndex = 123
		Me.lblClientInfo.Text = "Client Info."
		'
		'lblCustomer
		'
		Me.lblCustomer.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCustomer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCustomer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCustomer.Location = New System.Drawing.Point(8, 98)
		Me.lblCustomer.Name = "lblCustomer"
		Me.lblCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCustomer.Size = New System.Drawing.Size(113, 21)
		Me.lblCustomer.TabIndex = 122
		Me.lblCustomer.Text = "Customer"
		'
		'lblUsingDelMode
		'
		Me.lblUsingDelMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblUsingDelMode.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUsingDelMode.ForeColor = System.Drawing.Color.Red
		Me.lblUsingDelMode.Location = New System.Drawing.Point(9, 30)
		Me.lblUsingDelMode.Name = "lblUsingDelMode"
		Me.lblUsingDelMode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUsingDelMode.Size = New System.Drawing.Size(374, 31)
		Me.lblUsingDelMode.TabIndex = 110
		'
		'lblTaxRate
		'
		Me.lblTaxRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblTaxRate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTaxRate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTaxRate.Location = New System.Drawing.Point(8, 151)
		Me.lblTaxRate.Name = "lblTaxRate"
		Me.lblTaxRate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTaxRate.Size = New System.Drawing.Size(113, 21)
		Me.lblTaxRate.TabIndex = 94
		Me.lblTaxRate.Text = "Tax Rate"
		'
		'lblTemplate
		'
		Me.lblTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTemplate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTemplate.Location = New System.Drawing.Point(8, 69)
		Me.lblTemplate.Name = "lblTemplate"
		Me.lblTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTemplate.Size = New System.Drawing.Size(114, 18)
		Me.lblTemplate.TabIndex = 54
		Me.lblTemplate.Text = "Template"
		'
		'lblMailingDate
		'
		Me.lblMailingDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblMailingDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMailingDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMailingDate.Location = New System.Drawing.Point(8, 4)
		Me.lblMailingDate.Name = "lblMailingDate"
		Me.lblMailingDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMailingDate.Size = New System.Drawing.Size(142, 17)
		Me.lblMailingDate.TabIndex = 49
		Me.lblMailingDate.Text = "Mailing Date"
		Me.lblMailingDate.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'frameMaximums
		'
		Me.frameMaximums.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frameMaximums.Controls.Add(Me.cmdSave)
		Me.frameMaximums.Controls.Add(Me.chkTimeCommitted)
		Me.frameMaximums.Controls.Add(Me.txtMaxBundle)
		Me.frameMaximums.Controls.Add(Me.txtMaxContainer)
		Me.frameMaximums.Controls.Add(Me.FrameCharacteristics)
		Me.frameMaximums.Controls.Add(Me.lblInfo)
		Me.frameMaximums.Controls.Add(Me.lblTimeComiitedWarning)
		Me.frameMaximums.Controls.Add(Me.lblMaxPieceBun)
		Me.frameMaximums.Controls.Add(Me.lblMaxPieceContainer)
		Me.frameMaximums.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameMaximums.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameMaximums.Location = New System.Drawing.Point(2058, 17)
		Me.frameMaximums.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameMaximums.Name = "frameMaximums"
		Me.frameMaximums.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameMaximums.Size = New System.Drawing.Size(387, 370)
		Me.frameMaximums.TabIndex = 45
		Me.frameMaximums.Text = "Frame4"
		'
		'cmdSave
		'
		Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.ForeColor = System.Drawing.Color.White
		Me.cmdSave.Location = New System.Drawing.Point(220, 302)
		Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(155, 31)
		Me.cmdSave.TabIndex = 42
		Me.cmdSave.Text = "Save template"
		Me.cmdSave.UseVisualStyleBackColor = False
		'
		'chkTimeCommitted
		'
		Me.chkTimeCommitted.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkTimeCommitted.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTimeCommitted.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTimeCommitted.Location = New System.Drawing.Point(19, 276)
		Me.chkTimeCommitted.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkTimeCommitted.Name = "chkTimeCommitted"
		Me.chkTimeCommitted.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTimeCommitted.Size = New System.Drawing.Size(230, 21)
		Me.chkTimeCommitted.TabIndex = 41
		Me.chkTimeCommitted.Text = "Time Committed"
		Me.chkTimeCommitted.UseVisualStyleBackColor = False
		'
		'txtMaxBundle
		'
		Me.txtMaxBundle.AcceptsReturn = True
		Me.txtMaxBundle.BackColor = System.Drawing.SystemColors.Window
		Me.txtMaxBundle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMaxBundle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMaxBundle.Location = New System.Drawing.Point(271, 177)
		Me.txtMaxBundle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMaxBundle.MaxLength = 0
		Me.txtMaxBundle.Name = "txtMaxBundle"
		Me.txtMaxBundle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMaxBundle.Size = New System.Drawing.Size(75, 23)
		Me.txtMaxBundle.TabIndex = 39
		'
		'txtMaxContainer
		'
		Me.txtMaxContainer.AcceptsReturn = True
		Me.txtMaxContainer.BackColor = System.Drawing.SystemColors.Window
		Me.txtMaxContainer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMaxContainer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMaxContainer.Location = New System.Drawing.Point(271, 206)
		Me.txtMaxContainer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMaxContainer.MaxLength = 0
		Me.txtMaxContainer.Name = "txtMaxContainer"
		Me.txtMaxContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMaxContainer.Size = New System.Drawing.Size(75, 23)
		Me.txtMaxContainer.TabIndex = 40
		'
		'FrameCharacteristics
		'
		Me.FrameCharacteristics.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameCharacteristics.Controls.Add(Me.picVariableQuestionMark)
		Me.FrameCharacteristics.Controls.Add(Me.chkVariableWeightThickness)
		Me.FrameCharacteristics.Controls.Add(Me.Frame3)
		Me.FrameCharacteristics.Controls.Add(Me.Frame2)
		Me.FrameCharacteristics.Controls.Add(Me.FrameWeight)
		Me.FrameCharacteristics.Controls.Add(Me.FrameThickness)
		Me.FrameCharacteristics.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameCharacteristics.Location = New System.Drawing.Point(19, 8)
		Me.FrameCharacteristics.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameCharacteristics.Name = "FrameCharacteristics"
		Me.FrameCharacteristics.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameCharacteristics.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameCharacteristics.Size = New System.Drawing.Size(356, 155)
		Me.FrameCharacteristics.TabIndex = 22
		Me.FrameCharacteristics.TabStop = False
		Me.FrameCharacteristics.Text = "Mail Characteristics"
		'
		'picVariableQuestionMark
		'
		Me.picVariableQuestionMark.Image = My.Resources.Resources.Question
		Me.picVariableQuestionMark.InitialImage = My.Resources.Resources.Question
		Me.picVariableQuestionMark.Location = New System.Drawing.Point(306, 21)
		Me.picVariableQuestionMark.Name = "picVariableQuestionMark"
		Me.picVariableQuestionMark.Size = New System.Drawing.Size(21, 20)
		Me.picVariableQuestionMark.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.picVariableQuestionMark.TabIndex = 64
		Me.picVariableQuestionMark.TabStop = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame3.Controls.Add(Me.txtPieceHeight)
		Me.Frame3.Controls.Add(Me.lblmm3)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(207, 95)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(112, 50)
		Me.Frame3.TabIndex = 63
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Height"
		'
		'txtPieceHeight
		'
		Me.txtPieceHeight.AcceptsReturn = True
		Me.txtPieceHeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtPieceHeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPieceHeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPieceHeight.Location = New System.Drawing.Point(8, 20)
		Me.txtPieceHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPieceHeight.MaxLength = 0
		Me.txtPieceHeight.Name = "txtPieceHeight"
		Me.txtPieceHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPieceHeight.Size = New System.Drawing.Size(47, 23)
		Me.txtPieceHeight.TabIndex = 38
		'
		'lblmm3
		'
		Me.lblmm3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblmm3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblmm3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblmm3.Location = New System.Drawing.Point(56, 22)
		Me.lblmm3.Name = "lblmm3"
		Me.lblmm3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblmm3.Size = New System.Drawing.Size(53, 21)
		Me.lblmm3.TabIndex = 64
		Me.lblmm3.Text = "mm"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame2.Controls.Add(Me.txtPieceLength)
		Me.Frame2.Controls.Add(Me.lblmm2)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(34, 96)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(112, 50)
		Me.Frame2.TabIndex = 61
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Length"
		'
		'txtPieceLength
		'
		Me.txtPieceLength.AcceptsReturn = True
		Me.txtPieceLength.BackColor = System.Drawing.SystemColors.Window
		Me.txtPieceLength.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPieceLength.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPieceLength.Location = New System.Drawing.Point(9, 20)
		Me.txtPieceLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPieceLength.MaxLength = 0
		Me.txtPieceLength.Name = "txtPieceLength"
		Me.txtPieceLength.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPieceLength.Size = New System.Drawing.Size(47, 23)
		Me.txtPieceLength.TabIndex = 37
		'
		'lblmm2
		'
		Me.lblmm2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblmm2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblmm2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblmm2.Location = New System.Drawing.Point(57, 22)
		Me.lblmm2.Name = "lblmm2"
		Me.lblmm2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblmm2.Size = New System.Drawing.Size(53, 21)
		Me.lblmm2.TabIndex = 62
		Me.lblmm2.Text = "mm"
		'
		'FrameWeight
		'
		Me.FrameWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameWeight.Controls.Add(Me.txtPieceWeight)
		Me.FrameWeight.Controls.Add(Me.lblgram)
		Me.FrameWeight.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameWeight.Location = New System.Drawing.Point(207, 46)
		Me.FrameWeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameWeight.Name = "FrameWeight"
		Me.FrameWeight.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameWeight.Size = New System.Drawing.Size(112, 50)
		Me.FrameWeight.TabIndex = 59
		Me.FrameWeight.TabStop = False
		Me.FrameWeight.Text = "Weight*"
		'
		'txtPieceWeight
		'
		Me.txtPieceWeight.AcceptsReturn = True
		Me.txtPieceWeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtPieceWeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPieceWeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPieceWeight.Location = New System.Drawing.Point(9, 20)
		Me.txtPieceWeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPieceWeight.MaxLength = 0
		Me.txtPieceWeight.Name = "txtPieceWeight"
		Me.txtPieceWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPieceWeight.Size = New System.Drawing.Size(47, 23)
		Me.txtPieceWeight.TabIndex = 36
		'
		'lblgram
		'
		Me.lblgram.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblgram.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblgram.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblgram.Location = New System.Drawing.Point(56, 22)
		Me.lblgram.Name = "lblgram"
		Me.lblgram.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblgram.Size = New System.Drawing.Size(53, 21)
		Me.lblgram.TabIndex = 60
		Me.lblgram.Text = "g"
		'
		'FrameThickness
		'
		Me.FrameThickness.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameThickness.Controls.Add(Me.txtPieceThickness)
		Me.FrameThickness.Controls.Add(Me.lblmm)
		Me.FrameThickness.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameThickness.Location = New System.Drawing.Point(34, 46)
		Me.FrameThickness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameThickness.Name = "FrameThickness"
		Me.FrameThickness.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameThickness.Size = New System.Drawing.Size(112, 50)
		Me.FrameThickness.TabIndex = 57
		Me.FrameThickness.TabStop = False
		Me.FrameThickness.Text = "Thickness"
		'
		'txtPieceThickness
		'
		Me.txtPieceThickness.AcceptsReturn = True
		Me.txtPieceThickness.BackColor = System.Drawing.Color.White
		Me.txtPieceThickness.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPieceThickness.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPieceThickness.Location = New System.Drawing.Point(8, 20)
		Me.txtPieceThickness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPieceThickness.MaxLength = 0
		Me.txtPieceThickness.Name = "txtPieceThickness"
		Me.txtPieceThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPieceThickness.Size = New System.Drawing.Size(47, 23)
		Me.txtPieceThickness.TabIndex = 35
		'
		'lblmm
		'
		Me.lblmm.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblmm.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblmm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblmm.Location = New System.Drawing.Point(56, 22)
		Me.lblmm.Name = "lblmm"
		Me.lblmm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblmm.Size = New System.Drawing.Size(53, 21)
		Me.lblmm.TabIndex = 58
		Me.lblmm.Text = "mm"
		'
		'lblInfo
		'
		Me.lblInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lblInfo.Location = New System.Drawing.Point(9, 0)
		Me.lblInfo.Name = "lblInfo"
		Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInfo.Size = New System.Drawing.Size(374, 41)
		Me.lblInfo.TabIndex = 120
		Me.lblInfo.Visible = False
		'
		'lblTimeComiitedWarning
		'
		Me.lblTimeComiitedWarning.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblTimeComiitedWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTimeComiitedWarning.ForeColor = System.Drawing.Color.Red
		Me.lblTimeComiitedWarning.Location = New System.Drawing.Point(19, 256)
		Me.lblTimeComiitedWarning.Name = "lblTimeComiitedWarning"
		Me.lblTimeComiitedWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTimeComiitedWarning.Size = New System.Drawing.Size(356, 21)
		Me.lblTimeComiitedWarning.TabIndex = 124
		Me.lblTimeComiitedWarning.Text = "Must be deposited a minimum of 20 times per year."
		'
		'lblMaxPieceBun
		'
		Me.lblMaxPieceBun.BackColor = System.Drawing.Color.Transparent
		Me.lblMaxPieceBun.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMaxPieceBun.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMaxPieceBun.Location = New System.Drawing.Point(22, 182)
		Me.lblMaxPieceBun.Name = "lblMaxPieceBun"
		Me.lblMaxPieceBun.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMaxPieceBun.Size = New System.Drawing.Size(244, 21)
		Me.lblMaxPieceBun.TabIndex = 47
		Me.lblMaxPieceBun.Text = "Max. # of Pieces in a Bundle:"
		'
		'lblMaxPieceContainer
		'
		Me.lblMaxPieceContainer.BackColor = System.Drawing.Color.Transparent
		Me.lblMaxPieceContainer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMaxPieceContainer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMaxPieceContainer.Location = New System.Drawing.Point(22, 207)
		Me.lblMaxPieceContainer.Name = "lblMaxPieceContainer"
		Me.lblMaxPieceContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMaxPieceContainer.Size = New System.Drawing.Size(244, 21)
		Me.lblMaxPieceContainer.TabIndex = 46
		Me.lblMaxPieceContainer.Text = "Max. # of Pieces in a Container:"
		'
		'frameContainers
		'
		Me.frameContainers.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frameContainers.Controls.Add(Me.frameMailSize)
		Me.frameContainers.Controls.Add(Me.FrameContainerType)
		Me.frameContainers.Controls.Add(Me.FrameBrickPILE)
		Me.frameContainers.Controls.Add(Me.FramePallet)
		Me.frameContainers.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameContainers.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameContainers.Location = New System.Drawing.Point(1662, 17)
		Me.frameContainers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameContainers.Name = "frameContainers"
		Me.frameContainers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameContainers.Size = New System.Drawing.Size(387, 370)
		Me.frameContainers.TabIndex = 44
		Me.frameContainers.Text = "Container Type"
		'
		'frameMailSize
		'
		Me.frameMailSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frameMailSize.Controls.Add(Me.chkRigid)
		Me.frameMailSize.Controls.Add(Me.optDimensional)
		Me.frameMailSize.Controls.Add(Me.optOver)
		Me.frameMailSize.Controls.Add(Me.optShort)
		Me.frameMailSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameMailSize.Location = New System.Drawing.Point(3, 8)
		Me.frameMailSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameMailSize.Name = "frameMailSize"
		Me.frameMailSize.Padding = New System.Windows.Forms.Padding(0)
		Me.frameMailSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameMailSize.Size = New System.Drawing.Size(379, 79)
		Me.frameMailSize.TabIndex = 55
		Me.frameMailSize.TabStop = False
		Me.frameMailSize.Text = "Mail Size"
		'
		'chkRigid
		'
		Me.chkRigid.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkRigid.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRigid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRigid.Location = New System.Drawing.Point(203, 49)
		Me.chkRigid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkRigid.Name = "chkRigid"
		Me.chkRigid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRigid.Size = New System.Drawing.Size(168, 25)
		Me.chkRigid.TabIndex = 147
		Me.chkRigid.Text = "Rigid"
		Me.chkRigid.UseVisualStyleBackColor = False
		Me.chkRigid.Visible = False
		'
		'optDimensional
		'
		Me.optDimensional.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optDimensional.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDimensional.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDimensional.Location = New System.Drawing.Point(8, 49)
		Me.optDimensional.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optDimensional.Name = "optDimensional"
		Me.optDimensional.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDimensional.Size = New System.Drawing.Size(190, 25)
		Me.optDimensional.TabIndex = 25
		Me.optDimensional.Text = "&Dimensional"
		Me.optDimensional.UseVisualStyleBackColor = False
		'
		'optOver
		'
		Me.optOver.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optOver.Cursor = System.Windows.Forms.Cursors.Default
		Me.optOver.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optOver.Location = New System.Drawing.Point(203, 21)
		Me.optOver.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optOver.Name = "optOver"
		Me.optOver.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optOver.Size = New System.Drawing.Size(168, 25)
		Me.optOver.TabIndex = 24
		Me.optOver.Text = "&Oversized"
		Me.optOver.UseVisualStyleBackColor = False
		'
		'optShort
		'
		Me.optShort.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optShort.Cursor = System.Windows.Forms.Cursors.Default
		Me.optShort.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optShort.Location = New System.Drawing.Point(7, 21)
		Me.optShort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optShort.Name = "optShort"
		Me.optShort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optShort.Size = New System.Drawing.Size(190, 25)
		Me.optShort.TabIndex = 23
		Me.optShort.Text = "&Short Long"
		Me.optShort.UseVisualStyleBackColor = False
		'
		'FrameContainerType
		'
		Me.FrameContainerType.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameContainerType.Controls.Add(Me.optLetterFlatainer)
		Me.FrameContainerType.Controls.Add(Me.optFlatTub)
		Me.FrameContainerType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameContainerType.Location = New System.Drawing.Point(3, 99)
		Me.FrameContainerType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameContainerType.Name = "FrameContainerType"
		Me.FrameContainerType.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameContainerType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameContainerType.Size = New System.Drawing.Size(379, 84)
		Me.FrameContainerType.TabIndex = 53
		Me.FrameContainerType.TabStop = False
		Me.FrameContainerType.Text = "Container Type"
		'
		'optLetterFlatainer
		'
		Me.optLetterFlatainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optLetterFlatainer.Cursor = System.Windows.Forms.Cursors.Default
		Me.optLetterFlatainer.Enabled = False
		Me.optLetterFlatainer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optLetterFlatainer.Location = New System.Drawing.Point(9, 15)
		Me.optLetterFlatainer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optLetterFlatainer.Name = "optLetterFlatainer"
		Me.optLetterFlatainer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optLetterFlatainer.Size = New System.Drawing.Size(204, 52)
		Me.optLetterFlatainer.TabIndex = 26
		Me.optLetterFlatainer.Text = "&Letterflatainer - LFT"
		Me.optLetterFlatainer.UseVisualStyleBackColor = False
		'
		'optFlatTub
		'
		Me.optFlatTub.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optFlatTub.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFlatTub.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFlatTub.Location = New System.Drawing.Point(224, 15)
		Me.optFlatTub.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optFlatTub.Name = "optFlatTub"
		Me.optFlatTub.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFlatTub.Size = New System.Drawing.Size(149, 52)
		Me.optFlatTub.TabIndex = 27
		Me.optFlatTub.Text = "&Flat Tub"
		Me.optFlatTub.UseVisualStyleBackColor = False
		'
		'FrameBrickPILE
		'
		Me.FrameBrickPILE.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FrameBrickPILE.Controls.Add(Me.chkResidue)
		Me.FrameBrickPILE.Controls.Add(Me.chkLevel4)
		Me.FrameBrickPILE.Controls.Add(Me.chkLevel3)
		Me.FrameBrickPILE.Controls.Add(Me.chkBrickPile)
		Me.FrameBrickPILE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameBrickPILE.Location = New System.Drawing.Point(3, 252)
		Me.FrameBrickPILE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameBrickPILE.Name = "FrameBrickPILE"
		Me.FrameBrickPILE.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameBrickPILE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameBrickPILE.Size = New System.Drawing.Size(379, 95)
		Me.FrameBrickPILE.TabIndex = 52
		Me.FrameBrickPILE.TabStop = False
		Me.FrameBrickPILE.Text = "Brick Piling"
		'
		'chkResidue
		'
		Me.chkResidue.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkResidue.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkResidue.Enabled = False
		Me.chkResidue.ForeColor = System.Drawing.Color.Red
		Me.chkResidue.Location = New System.Drawing.Point(5, 39)
		Me.chkResidue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkResidue.Name = "chkResidue"
		Me.chkResidue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkResidue.Size = New System.Drawing.Size(230, 50)
		Me.chkResidue.TabIndex = 32
		Me.chkResidue.Text = "Residue (Special Permission is required)"
		Me.chkResidue.UseVisualStyleBackColor = False
		'
		'chkLevel4
		'
		Me.chkLevel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkLevel4.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLevel4.Enabled = False
		Me.chkLevel4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkLevel4.Location = New System.Drawing.Point(247, 39)
		Me.chkLevel4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkLevel4.Name = "chkLevel4"
		Me.chkLevel4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLevel4.Size = New System.Drawing.Size(127, 21)
		Me.chkLevel4.TabIndex = 34
		Me.chkLevel4.Text = "Level 4 (FCP)"
		Me.chkLevel4.UseVisualStyleBackColor = False
		'
		'chkLevel3
		'
		Me.chkLevel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkLevel3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLevel3.Enabled = False
		Me.chkLevel3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkLevel3.Location = New System.Drawing.Point(247, 18)
		Me.chkLevel3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkLevel3.Name = "chkLevel3"
		Me.chkLevel3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLevel3.Size = New System.Drawing.Size(124, 21)
		Me.chkLevel3.TabIndex = 33
		Me.chkLevel3.Text = "Level 3 (DCF)"
		Me.chkLevel3.UseVisualStyleBackColor = False
		'
		'chkBrickPile
		'
		Me.chkBrickPile.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkBrickPile.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBrickPile.Enabled = False
		Me.chkBrickPile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBrickPile.Location = New System.Drawing.Point(5, 17)
		Me.chkBrickPile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkBrickPile.Name = "chkBrickPile"
		Me.chkBrickPile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBrickPile.Size = New System.Drawing.Size(230, 31)
		Me.chkBrickPile.TabIndex = 31
		Me.chkBrickPile.Text = "Brick Pile"
		Me.chkBrickPile.UseVisualStyleBackColor = False
		'
		'FramePallet
		'
		Me.FramePallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.FramePallet.Controls.Add(Me.optMonotainer)
		Me.FramePallet.Controls.Add(Me.optPallet)
		Me.FramePallet.Controls.Add(Me.optNoMonoPallet)
		Me.FramePallet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FramePallet.Location = New System.Drawing.Point(3, 186)
		Me.FramePallet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FramePallet.Name = "FramePallet"
		Me.FramePallet.Padding = New System.Windows.Forms.Padding(0)
		Me.FramePallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FramePallet.Size = New System.Drawing.Size(379, 58)
		Me.FramePallet.TabIndex = 51
		Me.FramePallet.TabStop = False
		Me.FramePallet.Text = "Pallets"
		'
		'optMonotainer
		'
		Me.optMonotainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMonotainer.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMonotainer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMonotainer.Location = New System.Drawing.Point(227, 17)
		Me.optMonotainer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMonotainer.Name = "optMonotainer"
		Me.optMonotainer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMonotainer.Size = New System.Drawing.Size(94, 31)
		Me.optMonotainer.TabIndex = 30
		Me.optMonotainer.TabStop = True
		Me.optMonotainer.Text = "Monotainer"
		Me.optMonotainer.UseVisualStyleBackColor = False
		'
		'optPallet
		'
		Me.optPallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optPallet.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPallet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPallet.Location = New System.Drawing.Point(107, 17)
		Me.optPallet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optPallet.Name = "optPallet"
		Me.optPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPallet.Size = New System.Drawing.Size(90, 31)
		Me.optPallet.TabIndex = 29
		Me.optPallet.TabStop = True
		Me.optPallet.Text = "Pallet"
		Me.optPallet.UseVisualStyleBackColor = False
		'
		'optNoMonoPallet
		'
		Me.optNoMonoPallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optNoMonoPallet.Checked = True
		Me.optNoMonoPallet.Cursor = System.Windows.Forms.Cursors.Default
		Me.optNoMonoPallet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optNoMonoPallet.Location = New System.Drawing.Point(9, 20)
		Me.optNoMonoPallet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optNoMonoPallet.Name = "optNoMonoPallet"
		Me.optNoMonoPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optNoMonoPallet.Size = New System.Drawing.Size(76, 31)
		Me.optNoMonoPallet.TabIndex = 28
		Me.optNoMonoPallet.TabStop = True
		Me.optNoMonoPallet.Text = "None"
		Me.optNoMonoPallet.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.CausesValidation = False
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(305, 9)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 146
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(100, 9)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 141
		Me.cmdNext.Text = "&Next >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdBack
		'
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(6, 9)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 139
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'lblInstructions
		'
		Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
		Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblInstructions.Location = New System.Drawing.Point(9, 10)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInstructions.Size = New System.Drawing.Size(387, 60)
		Me.lblInstructions.TabIndex = 43
		Me.lblInstructions.Text = "Select the type of sortation for this job"
		Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Panel1
		'
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(Me.cmdBack)
		Me.Panel1.Controls.Add(Me.cmdNext)
		Me.Panel1.Controls.Add(Me.cmdCancel)
		Me.Panel1.Controls.Add(Me.cmdFinish)
		Me.Panel1.Location = New System.Drawing.Point(0, 457)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(404, 50)
		Me.Panel1.TabIndex = 148
		'
		'FormSortation2011
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(2473, 814)
		Me.ControlBox = False
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.frmSimplemachineable)
		Me.Controls.Add(Me.fraOfficeOfDeposit)
		Me.Controls.Add(Me.fraAdditionalOptions)
		Me.Controls.Add(Me.fraExtraOptions)
		Me.Controls.Add(Me.framePalletDetails)
		Me.Controls.Add(Me.FrameMailType)
		Me.Controls.Add(Me.FrameMailingDate)
		Me.Controls.Add(Me.frameMaximums)
		Me.Controls.Add(Me.frameContainers)
		Me.Controls.Add(Me.lblInstructions)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 299)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormSortation2011"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = " "
		Me.frmSimplemachineable.ResumeLayout(False)
		Me.frmSimplemachineable.PerformLayout()
		Me.frmOrderLabels.ResumeLayout(False)
		Me.fraOfficeOfDeposit.ResumeLayout(False)
		Me.fraOfficeOfDeposit.PerformLayout()
		Me.fraAdditionalOptions.ResumeLayout(False)
		Me.fraAdditionalOptions.PerformLayout()
		Me.Frame9.ResumeLayout(False)
		Me.Frame9.PerformLayout()
		Me.fraExtraOptions.ResumeLayout(False)
		Me.fraExtraOptions.PerformLayout()
		Me.fraAllReports.ResumeLayout(False)
		Me.fraAllReports.PerformLayout()
		Me.fraAllLabels.ResumeLayout(False)
		Me.fraAllLabels.PerformLayout()
		Me.framePalletDetails.ResumeLayout(False)
		Me.framePalletDetails.PerformLayout()
		Me.FrameMailType.ResumeLayout(False)
		Me.FrameMailingDate.ResumeLayout(False)
		Me.FrameMailingDate.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.frameMaximums.ResumeLayout(False)
		Me.frameMaximums.PerformLayout()
		Me.FrameCharacteristics.ResumeLayout(False)
		CType(Me.picVariableQuestionMark, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.FrameWeight.ResumeLayout(False)
		Me.FrameWeight.PerformLayout()
		Me.FrameThickness.ResumeLayout(False)
		Me.FrameThickness.PerformLayout()
		Me.frameContainers.ResumeLayout(False)
		Me.frameMailSize.ResumeLayout(False)
		Me.FrameContainerType.ResumeLayout(False)
		Me.FrameBrickPILE.ResumeLayout(False)
		Me.FramePallet.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
