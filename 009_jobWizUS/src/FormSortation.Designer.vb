Partial Class FormSortation
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSortation))
        Me.pnlInformation = New System.Windows.Forms.Panel()
        Me.picBack = New System.Windows.Forms.PictureBox()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.frmAdvancedPallet = New System.Windows.Forms.Panel()
        Me.txtNoMinimumMinimum = New System.Windows.Forms.TextBox()
        Me.optAdvPalletsReallocation = New System.Windows.Forms.RadioButton()
        Me.frmReallocation = New System.Windows.Forms.Panel()
        Me.optASFNDC = New System.Windows.Forms.RadioButton()
        Me.optSCFw3dg = New System.Windows.Forms.RadioButton()
        Me.optSCFwo3dg = New System.Windows.Forms.RadioButton()
        Me.chkCityState = New System.Windows.Forms.CheckBox()
        Me.chk5Percent = New System.Windows.Forms.CheckBox()
        Me.optAdvPalletsMerged = New System.Windows.Forms.RadioButton()
        Me.optAdvPalletsNone = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblAdvPalletsMemo = New System.Windows.Forms.Label()
        Me.frameMailerInformation = New System.Windows.Forms.Panel()
        Me.chkElectronicFiles = New System.Windows.Forms.CheckBox()
        Me.cmbIMBMailerID = New System.Windows.Forms.ComboBox()
        Me.lblIMBMailerID = New System.Windows.Forms.Label()
        Me.lblMailOwner = New System.Windows.Forms.Label()
        Me.lblMailingAgent = New System.Windows.Forms.Label()
        Me.lblPermitHolder = New System.Windows.Forms.Label()
        Me.lblMailOwnerMailerID = New System.Windows.Forms.Label()
        Me.lblMailingAgentMailerID = New System.Windows.Forms.Label()
        Me.lblPermitHolderMailerID = New System.Windows.Forms.Label()
        Me.cmbPermit = New System.Windows.Forms.ComboBox()
        Me.cmbPermitHolderMailerID = New System.Windows.Forms.ComboBox()
        Me.cmbMailingAgentMailerID = New System.Windows.Forms.ComboBox()
        Me.cmbPreparedForMailerID = New System.Windows.Forms.ComboBox()
        Me.cmdTemplateDelete = New System.Windows.Forms.Button()
        Me.cmbTemplate = New System.Windows.Forms.ComboBox()
        Me.cmbPreparedFor = New System.Windows.Forms.ComboBox()
        Me.cmbMailingAgent = New System.Windows.Forms.ComboBox()
        Me.cmbPermitHolder = New System.Windows.Forms.ComboBox()
        Me.DTPicker = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkOptionalOverflow = New System.Windows.Forms.CheckBox()
        Me.cmdFindTrayMax = New System.Windows.Forms.Button()
        Me.txtBunMax = New System.Windows.Forms.TextBox()
        Me.lblBunMax = New System.Windows.Forms.Label()
        Me.txtPalletWeightLinearFeet = New System.Windows.Forms.TextBox()
        Me.lblPalletText = New System.Windows.Forms.Label()
        Me.txt2FootTrayMax = New System.Windows.Forms.TextBox()
        Me.txt1FootTrayMax = New System.Windows.Forms.TextBox()
        Me.txtMaxBagWeight = New System.Windows.Forms.TextBox()
        Me.lblTwoFootTray = New System.Windows.Forms.Label()
        Me.lblOneFootTray = New System.Windows.Forms.Label()
        Me.lblMaxBagWeight = New System.Windows.Forms.Label()
        Me.chkContentMarketing = New System.Windows.Forms.CheckBox()
        Me.chkUncodedAsSinglePiece = New System.Windows.Forms.CheckBox()
        Me.frmAds = New System.Windows.Forms.Panel()
        Me.lblSubscriberNo = New System.Windows.Forms.Label()
        Me.lblSubscriberYes = New System.Windows.Forms.Label()
        Me.txtSubscriberNo = New System.Windows.Forms.TextBox()
        Me.txtSubscriberYes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSubscriberField = New System.Windows.Forms.ComboBox()
        Me.picSubInfo = New System.Windows.Forms.PictureBox()
        Me.chkLimitedCirculation = New System.Windows.Forms.CheckBox()
        Me.chkMakeFirmBundles = New System.Windows.Forms.CheckBox()
        Me.txtFirmMin = New System.Windows.Forms.TextBox()
        Me.chkClassroom = New System.Windows.Forms.CheckBox()
        Me.optPubNone = New System.Windows.Forms.RadioButton()
        Me.optRideAlong = New System.Windows.Forms.RadioButton()
        Me.optRepositionable = New System.Windows.Forms.RadioButton()
        Me.txtPubThickness = New System.Windows.Forms.TextBox()
        Me.txtPubHeight = New System.Windows.Forms.TextBox()
        Me.txtPubLength = New System.Windows.Forms.TextBox()
        Me.txtPubWeight = New System.Windows.Forms.TextBox()
        Me.chkNews = New System.Windows.Forms.CheckBox()
        Me.chkScienceOfAgriculture = New System.Windows.Forms.CheckBox()
        Me.txtPercentAdvertising = New System.Windows.Forms.TextBox()
        Me.cmbPubTitle = New System.Windows.Forms.ComboBox()
        Me.txtEdCode = New System.Windows.Forms.TextBox()
        Me.dtpIssueDate = New System.Windows.Forms.DateTimePicker()
        Me.lblFirmBundleMin = New System.Windows.Forms.Label()
        Me.lblRAThickness = New System.Windows.Forms.Label()
        Me.lblRAHeight = New System.Windows.Forms.Label()
        Me.lblRALength = New System.Windows.Forms.Label()
        Me.lblRAWeight = New System.Windows.Forms.Label()
        Me.lblPercentAdvertising = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.frmFacilityType = New System.Windows.Forms.Panel()
        Me.grpFillLevels = New System.Windows.Forms.GroupBox()
        Me.lblPounds = New System.Windows.Forms.Label()
        Me.lblPalletWeightLinearFeet = New System.Windows.Forms.Label()
        Me.lbl1pieces = New System.Windows.Forms.Label()
        Me.lbl2pieces = New System.Windows.Forms.Label()
        Me.lblBundlePieces = New System.Windows.Forms.Label()
        Me.lblFlatInformation = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNonProfitNumber = New System.Windows.Forms.TextBox()
        Me.lblPostageType = New System.Windows.Forms.Label()
        Me.optNonProfit = New System.Windows.Forms.RadioButton()
        Me.optProfit = New System.Windows.Forms.RadioButton()
        Me.txtPaymentMethodExtra = New System.Windows.Forms.TextBox()
        Me.cmbPaymentMethod = New System.Windows.Forms.ComboBox()
        Me.cmbPostageType = New System.Windows.Forms.ComboBox()
        Me.txtPostageTypeExtra = New System.Windows.Forms.TextBox()
        Me.lblPaymentMethod = New System.Windows.Forms.Label()
        Me.lblPaymentMethodExtra = New System.Windows.Forms.Label()
        Me.lblPostageTypeExtra = New System.Windows.Forms.Label()
        Me.frmPieceInfo = New System.Windows.Forms.Panel()
        Me.chkDestinationEntry = New System.Windows.Forms.CheckBox()
        Me.cmdViewDropPoints = New System.Windows.Forms.Button()
        Me.lstDropPointList = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.picHeightWarn = New System.Windows.Forms.PictureBox()
        Me.picThicknessWarn = New System.Windows.Forms.PictureBox()
        Me.picLengthWarn = New System.Windows.Forms.PictureBox()
        Me.txtPieceWeight = New System.Windows.Forms.TextBox()
        Me.txtPieceLength = New System.Windows.Forms.TextBox()
        Me.txtPieceThickness = New System.Windows.Forms.TextBox()
        Me.txtPieceHeight = New System.Windows.Forms.TextBox()
        Me.lblPieceLength = New System.Windows.Forms.Label()
        Me.lblPieceHeight = New System.Windows.Forms.Label()
        Me.lblPieceThickness = New System.Windows.Forms.Label()
        Me.lblPieceWeight = New System.Windows.Forms.Label()
        Me.picWeightWarn = New System.Windows.Forms.PictureBox()
        Me.frameOfficeOfDeposit = New System.Windows.Forms.GroupBox()
        Me.txtOrigLocale = New System.Windows.Forms.TextBox()
        Me.lblLocale = New System.Windows.Forms.Label()
        Me.txtOrigState = New System.Windows.Forms.TextBox()
        Me.txtOriginCity = New System.Windows.Forms.TextBox()
        Me.txtOrigZip = New System.Windows.Forms.TextBox()
        Me.lblpostOfficeAndState = New System.Windows.Forms.Label()
        Me.lblPOstOfficeOfMailing = New System.Windows.Forms.Label()
        Me.lblDefaultEntryZip = New System.Windows.Forms.Label()
        Me.frmClassAndPiece = New System.Windows.Forms.Panel()
        Me.cmbCarrierRoute = New System.Windows.Forms.ComboBox()
        Me.cmdAdvancedPallets = New System.Windows.Forms.Button()
        Me.lblCarrierRoute = New System.Windows.Forms.Label()
        Me.cmbMailHandling = New System.Windows.Forms.ComboBox()
        Me.chkInCounty = New System.Windows.Forms.CheckBox()
        Me.lblMailHandling = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.optMachinable = New System.Windows.Forms.RadioButton()
        Me.optNon_Machinable = New System.Windows.Forms.RadioButton()
        Me.cmbPalletization = New System.Windows.Forms.ComboBox()
        Me.cmbContainerType = New System.Windows.Forms.ComboBox()
        Me.cmbPieceType = New System.Windows.Forms.ComboBox()
        Me.cmbMailClass = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblContainerType = New System.Windows.Forms.Label()
        Me.lblPiecetype = New System.Windows.Forms.Label()
        Me.lblMailClass = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlInformation.SuspendLayout()
        CType(Me.picBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmAdvancedPallet.SuspendLayout()
        Me.frmReallocation.SuspendLayout()
        Me.frameMailerInformation.SuspendLayout()
        Me.frmAds.SuspendLayout()
        CType(Me.picSubInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmFacilityType.SuspendLayout()
        Me.grpFillLevels.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frmPieceInfo.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picHeightWarn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picThicknessWarn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLengthWarn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWeightWarn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameOfficeOfDeposit.SuspendLayout()
        Me.frmClassAndPiece.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlInformation
        '
        Me.pnlInformation.AutoScroll = True
        Me.pnlInformation.BackColor = System.Drawing.SystemColors.Window
        Me.pnlInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInformation.Controls.Add(Me.picBack)
        Me.pnlInformation.Controls.Add(Me.lblInstructions)
        Me.pnlInformation.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlInformation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pnlInformation.Location = New System.Drawing.Point(9, 10)
        Me.pnlInformation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlInformation.Name = "pnlInformation"
        Me.pnlInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlInformation.Size = New System.Drawing.Size(469, 73)
        Me.pnlInformation.TabIndex = 194
        Me.pnlInformation.TabStop = True
        '
        'picBack
        '
        Me.picBack.BackColor = System.Drawing.SystemColors.Window
        Me.picBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBack.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picBack.Image = CType(resources.GetObject("picBack.Image"), System.Drawing.Image)
        Me.picBack.Location = New System.Drawing.Point(-1, 23)
        Me.picBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picBack.Name = "picBack"
        Me.picBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBack.Size = New System.Drawing.Size(19, 21)
        Me.picBack.TabIndex = 196
        Me.picBack.TabStop = False
        '
        'lblInstructions
        '
        Me.lblInstructions.AutoSize = True
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInstructions.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(0, 0)
        Me.lblInstructions.MaximumSize = New System.Drawing.Size(469, 0)
        Me.lblInstructions.MinimumSize = New System.Drawing.Size(469, 0)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(469, 16)
        Me.lblInstructions.TabIndex = 197
        Me.lblInstructions.Text = "Select the type of sortation for this job"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmAdvancedPallet
        '
        Me.frmAdvancedPallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmAdvancedPallet.Controls.Add(Me.txtNoMinimumMinimum)
        Me.frmAdvancedPallet.Controls.Add(Me.optAdvPalletsReallocation)
        Me.frmAdvancedPallet.Controls.Add(Me.frmReallocation)
        Me.frmAdvancedPallet.Controls.Add(Me.chkCityState)
        Me.frmAdvancedPallet.Controls.Add(Me.chk5Percent)
        Me.frmAdvancedPallet.Controls.Add(Me.optAdvPalletsMerged)
        Me.frmAdvancedPallet.Controls.Add(Me.optAdvPalletsNone)
        Me.frmAdvancedPallet.Controls.Add(Me.Label11)
        Me.frmAdvancedPallet.Controls.Add(Me.lblAdvPalletsMemo)
        Me.frmAdvancedPallet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmAdvancedPallet.Location = New System.Drawing.Point(1012, 331)
        Me.frmAdvancedPallet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmAdvancedPallet.Name = "frmAdvancedPallet"
        Me.frmAdvancedPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmAdvancedPallet.Size = New System.Drawing.Size(469, 280)
        Me.frmAdvancedPallet.TabIndex = 165
        '
        'txtNoMinimumMinimum
        '
        Me.txtNoMinimumMinimum.AcceptsReturn = True
        Me.txtNoMinimumMinimum.BackColor = System.Drawing.SystemColors.Window
        Me.txtNoMinimumMinimum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNoMinimumMinimum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNoMinimumMinimum.Location = New System.Drawing.Point(40, 22)
        Me.txtNoMinimumMinimum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNoMinimumMinimum.MaxLength = 5
        Me.txtNoMinimumMinimum.Name = "txtNoMinimumMinimum"
        Me.txtNoMinimumMinimum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNoMinimumMinimum.Size = New System.Drawing.Size(271, 23)
        Me.txtNoMinimumMinimum.TabIndex = 68
        '
        'optAdvPalletsReallocation
        '
        Me.optAdvPalletsReallocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAdvPalletsReallocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAdvPalletsReallocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvPalletsReallocation.Location = New System.Drawing.Point(31, 133)
        Me.optAdvPalletsReallocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAdvPalletsReallocation.Name = "optAdvPalletsReallocation"
        Me.optAdvPalletsReallocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAdvPalletsReallocation.Size = New System.Drawing.Size(318, 23)
        Me.optAdvPalletsReallocation.TabIndex = 73
        Me.optAdvPalletsReallocation.TabStop = True
        Me.optAdvPalletsReallocation.Text = "Generate Reallocation Pallets"
        Me.optAdvPalletsReallocation.UseVisualStyleBackColor = False
        '
        'frmReallocation
        '
        Me.frmReallocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmReallocation.Controls.Add(Me.optASFNDC)
        Me.frmReallocation.Controls.Add(Me.optSCFw3dg)
        Me.frmReallocation.Controls.Add(Me.optSCFwo3dg)
        Me.frmReallocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReallocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmReallocation.Location = New System.Drawing.Point(49, 132)
        Me.frmReallocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmReallocation.Name = "frmReallocation"
        Me.frmReallocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmReallocation.Size = New System.Drawing.Size(328, 88)
        Me.frmReallocation.TabIndex = 171
        '
        'optASFNDC
        '
        Me.optASFNDC.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optASFNDC.Cursor = System.Windows.Forms.Cursors.Default
        Me.optASFNDC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optASFNDC.Location = New System.Drawing.Point(11, 67)
        Me.optASFNDC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optASFNDC.Name = "optASFNDC"
        Me.optASFNDC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optASFNDC.Size = New System.Drawing.Size(300, 23)
        Me.optASFNDC.TabIndex = 76
        Me.optASFNDC.TabStop = True
        Me.optASFNDC.Text = "ASF/NDC Pallet Reallocation"
        Me.optASFNDC.UseVisualStyleBackColor = False
        '
        'optSCFw3dg
        '
        Me.optSCFw3dg.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optSCFw3dg.Checked = True
        Me.optSCFw3dg.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCFw3dg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCFw3dg.Location = New System.Drawing.Point(11, 21)
        Me.optSCFw3dg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSCFw3dg.Name = "optSCFw3dg"
        Me.optSCFw3dg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSCFw3dg.Size = New System.Drawing.Size(300, 23)
        Me.optSCFw3dg.TabIndex = 74
        Me.optSCFw3dg.TabStop = True
        Me.optSCFw3dg.Text = "SCF Pallet Reallocation with 3DG pallets"
        Me.optSCFw3dg.UseVisualStyleBackColor = False
        '
        'optSCFwo3dg
        '
        Me.optSCFwo3dg.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optSCFwo3dg.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCFwo3dg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCFwo3dg.Location = New System.Drawing.Point(11, 44)
        Me.optSCFwo3dg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSCFwo3dg.Name = "optSCFwo3dg"
        Me.optSCFwo3dg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSCFwo3dg.Size = New System.Drawing.Size(300, 23)
        Me.optSCFwo3dg.TabIndex = 75
        Me.optSCFwo3dg.TabStop = True
        Me.optSCFwo3dg.Text = "SCF Pallet Reallocation without 3DG pallets"
        Me.optSCFwo3dg.UseVisualStyleBackColor = False
        '
        'chkCityState
        '
        Me.chkCityState.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCityState.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCityState.Enabled = False
        Me.chkCityState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCityState.Location = New System.Drawing.Point(68, 93)
        Me.chkCityState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCityState.Name = "chkCityState"
        Me.chkCityState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCityState.Size = New System.Drawing.Size(141, 23)
        Me.chkCityState.TabIndex = 71
        Me.chkCityState.Text = "City State"
        Me.chkCityState.UseVisualStyleBackColor = False
        '
        'chk5Percent
        '
        Me.chk5Percent.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chk5Percent.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk5Percent.Enabled = False
        Me.chk5Percent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk5Percent.Location = New System.Drawing.Point(68, 113)
        Me.chk5Percent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chk5Percent.Name = "chk5Percent"
        Me.chk5Percent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk5Percent.Size = New System.Drawing.Size(141, 23)
        Me.chk5Percent.TabIndex = 72
        Me.chk5Percent.Text = "5% Threshold"
        Me.chk5Percent.UseVisualStyleBackColor = False
        '
        'optAdvPalletsMerged
        '
        Me.optAdvPalletsMerged.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAdvPalletsMerged.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAdvPalletsMerged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvPalletsMerged.Location = New System.Drawing.Point(30, 72)
        Me.optAdvPalletsMerged.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAdvPalletsMerged.Name = "optAdvPalletsMerged"
        Me.optAdvPalletsMerged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAdvPalletsMerged.Size = New System.Drawing.Size(253, 23)
        Me.optAdvPalletsMerged.TabIndex = 70
        Me.optAdvPalletsMerged.TabStop = True
        Me.optAdvPalletsMerged.Text = "Create Merged Pallets"
        Me.optAdvPalletsMerged.UseVisualStyleBackColor = False
        '
        'optAdvPalletsNone
        '
        Me.optAdvPalletsNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAdvPalletsNone.Checked = True
        Me.optAdvPalletsNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAdvPalletsNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvPalletsNone.Location = New System.Drawing.Point(31, 47)
        Me.optAdvPalletsNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAdvPalletsNone.Name = "optAdvPalletsNone"
        Me.optAdvPalletsNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAdvPalletsNone.Size = New System.Drawing.Size(225, 23)
        Me.optAdvPalletsNone.TabIndex = 69
        Me.optAdvPalletsNone.TabStop = True
        Me.optAdvPalletsNone.Text = "Default Merging and Reallocation"
        Me.optAdvPalletsNone.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(40, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(206, 21)
        Me.Label11.TabIndex = 179
        Me.Label11.Text = "Pallet Minimum for 0 minimum pallets"
        '
        'lblAdvPalletsMemo
        '
        Me.lblAdvPalletsMemo.BackColor = System.Drawing.Color.Yellow
        Me.lblAdvPalletsMemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdvPalletsMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblAdvPalletsMemo.Location = New System.Drawing.Point(6, 224)
        Me.lblAdvPalletsMemo.Name = "lblAdvPalletsMemo"
        Me.lblAdvPalletsMemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdvPalletsMemo.Size = New System.Drawing.Size(456, 50)
        Me.lblAdvPalletsMemo.TabIndex = 172
        Me.lblAdvPalletsMemo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblAdvPalletsMemo.Visible = False
        '
        'frameMailerInformation
        '
        Me.frameMailerInformation.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameMailerInformation.Controls.Add(Me.chkElectronicFiles)
        Me.frameMailerInformation.Controls.Add(Me.cmbIMBMailerID)
        Me.frameMailerInformation.Controls.Add(Me.lblIMBMailerID)
        Me.frameMailerInformation.Controls.Add(Me.lblMailOwner)
        Me.frameMailerInformation.Controls.Add(Me.lblMailingAgent)
        Me.frameMailerInformation.Controls.Add(Me.lblPermitHolder)
        Me.frameMailerInformation.Controls.Add(Me.lblMailOwnerMailerID)
        Me.frameMailerInformation.Controls.Add(Me.lblMailingAgentMailerID)
        Me.frameMailerInformation.Controls.Add(Me.lblPermitHolderMailerID)
        Me.frameMailerInformation.Controls.Add(Me.cmbPermit)
        Me.frameMailerInformation.Controls.Add(Me.cmbPermitHolderMailerID)
        Me.frameMailerInformation.Controls.Add(Me.cmbMailingAgentMailerID)
        Me.frameMailerInformation.Controls.Add(Me.cmbPreparedForMailerID)
        Me.frameMailerInformation.Controls.Add(Me.cmdTemplateDelete)
        Me.frameMailerInformation.Controls.Add(Me.cmbTemplate)
        Me.frameMailerInformation.Controls.Add(Me.cmbPreparedFor)
        Me.frameMailerInformation.Controls.Add(Me.cmbMailingAgent)
        Me.frameMailerInformation.Controls.Add(Me.cmbPermitHolder)
        Me.frameMailerInformation.Controls.Add(Me.DTPicker)
        Me.frameMailerInformation.Controls.Add(Me.Label10)
        Me.frameMailerInformation.Controls.Add(Me.Label7)
        Me.frameMailerInformation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameMailerInformation.Location = New System.Drawing.Point(10, 87)
        Me.frameMailerInformation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameMailerInformation.Name = "frameMailerInformation"
        Me.frameMailerInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameMailerInformation.Size = New System.Drawing.Size(469, 280)
        Me.frameMailerInformation.TabIndex = 115
        Me.frameMailerInformation.Visible = False
        '
        'chkElectronicFiles
        '
        Me.chkElectronicFiles.AutoSize = True
        Me.chkElectronicFiles.Location = New System.Drawing.Point(288, 4)
        Me.chkElectronicFiles.Name = "chkElectronicFiles"
        Me.chkElectronicFiles.Size = New System.Drawing.Size(167, 20)
        Me.chkElectronicFiles.TabIndex = 204
        Me.chkElectronicFiles.Text = "Generate Electronic Files"
        Me.chkElectronicFiles.UseVisualStyleBackColor = True
        '
        'cmbIMBMailerID
        '
        Me.cmbIMBMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIMBMailerID.FormattingEnabled = True
        Me.cmbIMBMailerID.Location = New System.Drawing.Point(129, 214)
        Me.cmbIMBMailerID.Name = "cmbIMBMailerID"
        Me.cmbIMBMailerID.Size = New System.Drawing.Size(326, 24)
        Me.cmbIMBMailerID.TabIndex = 8
        '
        'lblIMBMailerID
        '
        Me.lblIMBMailerID.Location = New System.Drawing.Point(3, 214)
        Me.lblIMBMailerID.Name = "lblIMBMailerID"
        Me.lblIMBMailerID.Size = New System.Drawing.Size(120, 24)
        Me.lblIMBMailerID.TabIndex = 199
        Me.lblIMBMailerID.Text = "IMB Mailer ID"
        Me.lblIMBMailerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMailOwner
        '
        Me.lblMailOwner.Location = New System.Drawing.Point(3, 154)
        Me.lblMailOwner.Name = "lblMailOwner"
        Me.lblMailOwner.Size = New System.Drawing.Size(120, 24)
        Me.lblMailOwner.TabIndex = 198
        Me.lblMailOwner.Text = "Mail Owner"
        Me.lblMailOwner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMailingAgent
        '
        Me.lblMailingAgent.Location = New System.Drawing.Point(3, 94)
        Me.lblMailingAgent.Name = "lblMailingAgent"
        Me.lblMailingAgent.Size = New System.Drawing.Size(120, 24)
        Me.lblMailingAgent.TabIndex = 197
        Me.lblMailingAgent.Text = "Mailing Agent"
        Me.lblMailingAgent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPermitHolder
        '
        Me.lblPermitHolder.Location = New System.Drawing.Point(3, 28)
        Me.lblPermitHolder.Name = "lblPermitHolder"
        Me.lblPermitHolder.Size = New System.Drawing.Size(120, 34)
        Me.lblPermitHolder.TabIndex = 196
        Me.lblPermitHolder.Text = "Permit Holder"
        Me.lblPermitHolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMailOwnerMailerID
        '
        Me.lblMailOwnerMailerID.Location = New System.Drawing.Point(3, 184)
        Me.lblMailOwnerMailerID.Name = "lblMailOwnerMailerID"
        Me.lblMailOwnerMailerID.Size = New System.Drawing.Size(120, 24)
        Me.lblMailOwnerMailerID.TabIndex = 195
        Me.lblMailOwnerMailerID.Text = "Mailer ID"
        Me.lblMailOwnerMailerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMailingAgentMailerID
        '
        Me.lblMailingAgentMailerID.Location = New System.Drawing.Point(3, 124)
        Me.lblMailingAgentMailerID.Name = "lblMailingAgentMailerID"
        Me.lblMailingAgentMailerID.Size = New System.Drawing.Size(120, 24)
        Me.lblMailingAgentMailerID.TabIndex = 194
        Me.lblMailingAgentMailerID.Text = "Mailer ID"
        Me.lblMailingAgentMailerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPermitHolderMailerID
        '
        Me.lblPermitHolderMailerID.Location = New System.Drawing.Point(3, 64)
        Me.lblPermitHolderMailerID.Name = "lblPermitHolderMailerID"
        Me.lblPermitHolderMailerID.Size = New System.Drawing.Size(120, 24)
        Me.lblPermitHolderMailerID.TabIndex = 193
        Me.lblPermitHolderMailerID.Text = "Mailer ID"
        Me.lblPermitHolderMailerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPermit
        '
        Me.cmbPermit.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPermit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPermit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPermit.Location = New System.Drawing.Point(288, 64)
        Me.cmbPermit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPermit.Name = "cmbPermit"
        Me.cmbPermit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPermit.Size = New System.Drawing.Size(103, 24)
        Me.cmbPermit.TabIndex = 3
        '
        'cmbPermitHolderMailerID
        '
        Me.cmbPermitHolderMailerID.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPermitHolderMailerID.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPermitHolderMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitHolderMailerID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPermitHolderMailerID.Location = New System.Drawing.Point(129, 64)
        Me.cmbPermitHolderMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPermitHolderMailerID.Name = "cmbPermitHolderMailerID"
        Me.cmbPermitHolderMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPermitHolderMailerID.Size = New System.Drawing.Size(150, 24)
        Me.cmbPermitHolderMailerID.TabIndex = 2
        '
        'cmbMailingAgentMailerID
        '
        Me.cmbMailingAgentMailerID.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMailingAgentMailerID.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMailingAgentMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailingAgentMailerID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMailingAgentMailerID.Location = New System.Drawing.Point(129, 124)
        Me.cmbMailingAgentMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbMailingAgentMailerID.Name = "cmbMailingAgentMailerID"
        Me.cmbMailingAgentMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMailingAgentMailerID.Size = New System.Drawing.Size(150, 24)
        Me.cmbMailingAgentMailerID.TabIndex = 5
        '
        'cmbPreparedForMailerID
        '
        Me.cmbPreparedForMailerID.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPreparedForMailerID.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPreparedForMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreparedForMailerID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPreparedForMailerID.Location = New System.Drawing.Point(129, 184)
        Me.cmbPreparedForMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPreparedForMailerID.Name = "cmbPreparedForMailerID"
        Me.cmbPreparedForMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPreparedForMailerID.Size = New System.Drawing.Size(150, 24)
        Me.cmbPreparedForMailerID.TabIndex = 7
        '
        'cmdTemplateDelete
        '
        Me.cmdTemplateDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdTemplateDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTemplateDelete.ForeColor = System.Drawing.Color.White
        Me.cmdTemplateDelete.Location = New System.Drawing.Point(380, 244)
        Me.cmdTemplateDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdTemplateDelete.Name = "cmdTemplateDelete"
        Me.cmdTemplateDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTemplateDelete.Size = New System.Drawing.Size(75, 26)
        Me.cmdTemplateDelete.TabIndex = 12
        Me.cmdTemplateDelete.Text = "Delete"
        Me.cmdTemplateDelete.UseVisualStyleBackColor = False
        '
        'cmbTemplate
        '
        Me.cmbTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemplate.Location = New System.Drawing.Point(129, 244)
        Me.cmbTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemplate.Size = New System.Drawing.Size(245, 24)
        Me.cmbTemplate.TabIndex = 11
        '
        'cmbPreparedFor
        '
        Me.cmbPreparedFor.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPreparedFor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPreparedFor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreparedFor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPreparedFor.Location = New System.Drawing.Point(129, 154)
        Me.cmbPreparedFor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPreparedFor.Name = "cmbPreparedFor"
        Me.cmbPreparedFor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPreparedFor.Size = New System.Drawing.Size(326, 24)
        Me.cmbPreparedFor.TabIndex = 6
        '
        'cmbMailingAgent
        '
        Me.cmbMailingAgent.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMailingAgent.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMailingAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailingAgent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMailingAgent.Location = New System.Drawing.Point(129, 94)
        Me.cmbMailingAgent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbMailingAgent.Name = "cmbMailingAgent"
        Me.cmbMailingAgent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMailingAgent.Size = New System.Drawing.Size(326, 24)
        Me.cmbMailingAgent.TabIndex = 4
        '
        'cmbPermitHolder
        '
        Me.cmbPermitHolder.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPermitHolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPermitHolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitHolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPermitHolder.Location = New System.Drawing.Point(129, 34)
        Me.cmbPermitHolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPermitHolder.Name = "cmbPermitHolder"
        Me.cmbPermitHolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPermitHolder.Size = New System.Drawing.Size(326, 24)
        Me.cmbPermitHolder.TabIndex = 1
        '
        'DTPicker
        '
        Me.DTPicker.CustomFormat = "MMMM dd, yyyy"
        Me.DTPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker.Location = New System.Drawing.Point(129, 4)
        Me.DTPicker.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DTPicker.Name = "DTPicker"
        Me.DTPicker.Size = New System.Drawing.Size(150, 23)
        Me.DTPicker.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(3, 244)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(120, 24)
        Me.Label10.TabIndex = 161
        Me.Label10.Text = "Template"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(117, 21)
        Me.Label7.TabIndex = 152
        Me.Label7.Text = "Mailing Date"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkOptionalOverflow
        '
        Me.chkOptionalOverflow.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkOptionalOverflow.Checked = True
        Me.chkOptionalOverflow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOptionalOverflow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOptionalOverflow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOptionalOverflow.Location = New System.Drawing.Point(6, 100)
        Me.chkOptionalOverflow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOptionalOverflow.Name = "chkOptionalOverflow"
        Me.chkOptionalOverflow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOptionalOverflow.Size = New System.Drawing.Size(254, 21)
        Me.chkOptionalOverflow.TabIndex = 48
        Me.chkOptionalOverflow.Text = "Allow Overflow"
        Me.chkOptionalOverflow.UseVisualStyleBackColor = False
        '
        'cmdFindTrayMax
        '
        Me.cmdFindTrayMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFindTrayMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindTrayMax.ForeColor = System.Drawing.Color.White
        Me.cmdFindTrayMax.Location = New System.Drawing.Point(342, 98)
        Me.cmdFindTrayMax.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFindTrayMax.Name = "cmdFindTrayMax"
        Me.cmdFindTrayMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindTrayMax.Size = New System.Drawing.Size(104, 26)
        Me.cmdFindTrayMax.TabIndex = 49
        Me.cmdFindTrayMax.Text = " Default Values"
        Me.cmdFindTrayMax.UseVisualStyleBackColor = False
        '
        'txtBunMax
        '
        Me.txtBunMax.AcceptsReturn = True
        Me.txtBunMax.BackColor = System.Drawing.SystemColors.Window
        Me.txtBunMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBunMax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBunMax.Location = New System.Drawing.Point(6, 33)
        Me.txtBunMax.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBunMax.MaxLength = 5
        Me.txtBunMax.Name = "txtBunMax"
        Me.txtBunMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBunMax.Size = New System.Drawing.Size(50, 23)
        Me.txtBunMax.TabIndex = 45
        '
        'lblBunMax
        '
        Me.lblBunMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblBunMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBunMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBunMax.Location = New System.Drawing.Point(6, 14)
        Me.lblBunMax.Name = "lblBunMax"
        Me.lblBunMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBunMax.Size = New System.Drawing.Size(90, 16)
        Me.lblBunMax.TabIndex = 140
        Me.lblBunMax.Text = "Bundle Max"
        '
        'txtPalletWeightLinearFeet
        '
        Me.txtPalletWeightLinearFeet.AcceptsReturn = True
        Me.txtPalletWeightLinearFeet.BackColor = System.Drawing.SystemColors.Window
        Me.txtPalletWeightLinearFeet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPalletWeightLinearFeet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPalletWeightLinearFeet.Location = New System.Drawing.Point(362, 33)
        Me.txtPalletWeightLinearFeet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPalletWeightLinearFeet.MaxLength = 6
        Me.txtPalletWeightLinearFeet.Name = "txtPalletWeightLinearFeet"
        Me.txtPalletWeightLinearFeet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPalletWeightLinearFeet.Size = New System.Drawing.Size(46, 23)
        Me.txtPalletWeightLinearFeet.TabIndex = 47
        '
        'lblPalletText
        '
        Me.lblPalletText.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPalletText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPalletText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPalletText.Location = New System.Drawing.Point(362, 14)
        Me.lblPalletText.Name = "lblPalletText"
        Me.lblPalletText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPalletText.Size = New System.Drawing.Size(81, 16)
        Me.lblPalletText.TabIndex = 186
        Me.lblPalletText.Text = "Pallet Max"
        '
        'txt2FootTrayMax
        '
        Me.txt2FootTrayMax.AcceptsReturn = True
        Me.txt2FootTrayMax.BackColor = System.Drawing.SystemColors.Window
        Me.txt2FootTrayMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt2FootTrayMax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt2FootTrayMax.Location = New System.Drawing.Point(105, 33)
        Me.txt2FootTrayMax.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt2FootTrayMax.MaxLength = 6
        Me.txt2FootTrayMax.Name = "txt2FootTrayMax"
        Me.txt2FootTrayMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt2FootTrayMax.Size = New System.Drawing.Size(82, 23)
        Me.txt2FootTrayMax.TabIndex = 99
        '
        'txt1FootTrayMax
        '
        Me.txt1FootTrayMax.AcceptsReturn = True
        Me.txt1FootTrayMax.BackColor = System.Drawing.SystemColors.Window
        Me.txt1FootTrayMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt1FootTrayMax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt1FootTrayMax.Location = New System.Drawing.Point(238, 33)
        Me.txt1FootTrayMax.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt1FootTrayMax.MaxLength = 6
        Me.txt1FootTrayMax.Name = "txt1FootTrayMax"
        Me.txt1FootTrayMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt1FootTrayMax.Size = New System.Drawing.Size(82, 23)
        Me.txt1FootTrayMax.TabIndex = 100
        '
        'txtMaxBagWeight
        '
        Me.txtMaxBagWeight.AcceptsReturn = True
        Me.txtMaxBagWeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxBagWeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxBagWeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxBagWeight.Location = New System.Drawing.Point(105, 33)
        Me.txtMaxBagWeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMaxBagWeight.MaxLength = 6
        Me.txtMaxBagWeight.Name = "txtMaxBagWeight"
        Me.txtMaxBagWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxBagWeight.Size = New System.Drawing.Size(82, 23)
        Me.txtMaxBagWeight.TabIndex = 46
        Me.txtMaxBagWeight.Text = "70"
        '
        'lblTwoFootTray
        '
        Me.lblTwoFootTray.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTwoFootTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTwoFootTray.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTwoFootTray.Location = New System.Drawing.Point(102, 14)
        Me.lblTwoFootTray.Name = "lblTwoFootTray"
        Me.lblTwoFootTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTwoFootTray.Size = New System.Drawing.Size(137, 16)
        Me.lblTwoFootTray.TabIndex = 133
        Me.lblTwoFootTray.Text = "Max 2 Ft MM Tray"
        '
        'lblOneFootTray
        '
        Me.lblOneFootTray.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblOneFootTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOneFootTray.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOneFootTray.Location = New System.Drawing.Point(235, 14)
        Me.lblOneFootTray.Name = "lblOneFootTray"
        Me.lblOneFootTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOneFootTray.Size = New System.Drawing.Size(114, 16)
        Me.lblOneFootTray.TabIndex = 132
        Me.lblOneFootTray.Text = "Max 1 Ft MM Tray"
        '
        'lblMaxBagWeight
        '
        Me.lblMaxBagWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblMaxBagWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxBagWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxBagWeight.Location = New System.Drawing.Point(102, 14)
        Me.lblMaxBagWeight.Name = "lblMaxBagWeight"
        Me.lblMaxBagWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxBagWeight.Size = New System.Drawing.Size(137, 21)
        Me.lblMaxBagWeight.TabIndex = 131
        Me.lblMaxBagWeight.Text = "Max Sack Weight"
        '
        'chkContentMarketing
        '
        Me.chkContentMarketing.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkContentMarketing.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContentMarketing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContentMarketing.Location = New System.Drawing.Point(9, 216)
        Me.chkContentMarketing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkContentMarketing.Name = "chkContentMarketing"
        Me.chkContentMarketing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContentMarketing.Size = New System.Drawing.Size(337, 21)
        Me.chkContentMarketing.TabIndex = 26
        Me.chkContentMarketing.Text = "Content qualifies as marketing"
        Me.chkContentMarketing.UseVisualStyleBackColor = False
        '
        'chkUncodedAsSinglePiece
        '
        Me.chkUncodedAsSinglePiece.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUncodedAsSinglePiece.Checked = True
        Me.chkUncodedAsSinglePiece.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUncodedAsSinglePiece.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncodedAsSinglePiece.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncodedAsSinglePiece.Location = New System.Drawing.Point(9, 195)
        Me.chkUncodedAsSinglePiece.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncodedAsSinglePiece.Name = "chkUncodedAsSinglePiece"
        Me.chkUncodedAsSinglePiece.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncodedAsSinglePiece.Size = New System.Drawing.Size(356, 21)
        Me.chkUncodedAsSinglePiece.TabIndex = 25
        Me.chkUncodedAsSinglePiece.Text = "Include unqualified pieces at single piece price"
        Me.chkUncodedAsSinglePiece.UseVisualStyleBackColor = False
        '
        'frmAds
        '
        Me.frmAds.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmAds.Controls.Add(Me.lblSubscriberNo)
        Me.frmAds.Controls.Add(Me.lblSubscriberYes)
        Me.frmAds.Controls.Add(Me.txtSubscriberNo)
        Me.frmAds.Controls.Add(Me.txtSubscriberYes)
        Me.frmAds.Controls.Add(Me.Label1)
        Me.frmAds.Controls.Add(Me.cmbSubscriberField)
        Me.frmAds.Controls.Add(Me.picSubInfo)
        Me.frmAds.Controls.Add(Me.chkLimitedCirculation)
        Me.frmAds.Controls.Add(Me.chkMakeFirmBundles)
        Me.frmAds.Controls.Add(Me.txtFirmMin)
        Me.frmAds.Controls.Add(Me.chkClassroom)
        Me.frmAds.Controls.Add(Me.optPubNone)
        Me.frmAds.Controls.Add(Me.optRideAlong)
        Me.frmAds.Controls.Add(Me.optRepositionable)
        Me.frmAds.Controls.Add(Me.txtPubThickness)
        Me.frmAds.Controls.Add(Me.txtPubHeight)
        Me.frmAds.Controls.Add(Me.txtPubLength)
        Me.frmAds.Controls.Add(Me.txtPubWeight)
        Me.frmAds.Controls.Add(Me.chkNews)
        Me.frmAds.Controls.Add(Me.chkScienceOfAgriculture)
        Me.frmAds.Controls.Add(Me.txtPercentAdvertising)
        Me.frmAds.Controls.Add(Me.cmbPubTitle)
        Me.frmAds.Controls.Add(Me.txtEdCode)
        Me.frmAds.Controls.Add(Me.dtpIssueDate)
        Me.frmAds.Controls.Add(Me.lblFirmBundleMin)
        Me.frmAds.Controls.Add(Me.lblRAThickness)
        Me.frmAds.Controls.Add(Me.lblRAHeight)
        Me.frmAds.Controls.Add(Me.lblRALength)
        Me.frmAds.Controls.Add(Me.lblRAWeight)
        Me.frmAds.Controls.Add(Me.lblPercentAdvertising)
        Me.frmAds.Controls.Add(Me.Label4)
        Me.frmAds.Controls.Add(Me.Label5)
        Me.frmAds.Controls.Add(Me.Label6)
        Me.frmAds.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmAds.Location = New System.Drawing.Point(543, 331)
        Me.frmAds.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmAds.Name = "frmAds"
        Me.frmAds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmAds.Size = New System.Drawing.Size(469, 280)
        Me.frmAds.TabIndex = 112
        '
        'lblSubscriberNo
        '
        Me.lblSubscriberNo.Enabled = False
        Me.lblSubscriberNo.Location = New System.Drawing.Point(366, 184)
        Me.lblSubscriberNo.Name = "lblSubscriberNo"
        Me.lblSubscriberNo.Size = New System.Drawing.Size(50, 23)
        Me.lblSubscriberNo.TabIndex = 201
        Me.lblSubscriberNo.Text = "No"
        Me.lblSubscriberNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubscriberYes
        '
        Me.lblSubscriberYes.Enabled = False
        Me.lblSubscriberYes.Location = New System.Drawing.Point(249, 185)
        Me.lblSubscriberYes.Name = "lblSubscriberYes"
        Me.lblSubscriberYes.Size = New System.Drawing.Size(50, 21)
        Me.lblSubscriberYes.TabIndex = 200
        Me.lblSubscriberYes.Text = "Yes"
        Me.lblSubscriberYes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSubscriberNo
        '
        Me.txtSubscriberNo.Enabled = False
        Me.txtSubscriberNo.Location = New System.Drawing.Point(422, 184)
        Me.txtSubscriberNo.Name = "txtSubscriberNo"
        Me.txtSubscriberNo.Size = New System.Drawing.Size(41, 23)
        Me.txtSubscriberNo.TabIndex = 199
        '
        'txtSubscriberYes
        '
        Me.txtSubscriberYes.Enabled = False
        Me.txtSubscriberYes.Location = New System.Drawing.Point(305, 184)
        Me.txtSubscriberYes.Name = "txtSubscriberYes"
        Me.txtSubscriberYes.Size = New System.Drawing.Size(41, 23)
        Me.txtSubscriberYes.TabIndex = 198
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(227, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 24)
        Me.Label1.TabIndex = 197
        Me.Label1.Text = "Subscribers Field"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSubscriberField
        '
        Me.cmbSubscriberField.FormattingEnabled = True
        Me.cmbSubscriberField.Location = New System.Drawing.Point(343, 154)
        Me.cmbSubscriberField.Name = "cmbSubscriberField"
        Me.cmbSubscriberField.Size = New System.Drawing.Size(120, 24)
        Me.cmbSubscriberField.TabIndex = 196
        '
        'picSubInfo
        '
        Me.picSubInfo.BackgroundImage = My.Resources.Resources.question_mark_32
        Me.picSubInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picSubInfo.Location = New System.Drawing.Point(195, 101)
        Me.picSubInfo.Name = "picSubInfo"
        Me.picSubInfo.Size = New System.Drawing.Size(20, 20)
        Me.picSubInfo.TabIndex = 195
        Me.picSubInfo.TabStop = False
        '
        'chkLimitedCirculation
        '
        Me.chkLimitedCirculation.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkLimitedCirculation.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLimitedCirculation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLimitedCirculation.Location = New System.Drawing.Point(13, 169)
        Me.chkLimitedCirculation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLimitedCirculation.Name = "chkLimitedCirculation"
        Me.chkLimitedCirculation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLimitedCirculation.Size = New System.Drawing.Size(207, 23)
        Me.chkLimitedCirculation.TabIndex = 56
        Me.chkLimitedCirculation.Text = "Eligible for Limited Circulation"
        Me.chkLimitedCirculation.UseVisualStyleBackColor = False
        '
        'chkMakeFirmBundles
        '
        Me.chkMakeFirmBundles.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkMakeFirmBundles.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMakeFirmBundles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMakeFirmBundles.Location = New System.Drawing.Point(13, 147)
        Me.chkMakeFirmBundles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMakeFirmBundles.Name = "chkMakeFirmBundles"
        Me.chkMakeFirmBundles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMakeFirmBundles.Size = New System.Drawing.Size(171, 23)
        Me.chkMakeFirmBundles.TabIndex = 55
        Me.chkMakeFirmBundles.Text = "Make Firm Bundles"
        Me.chkMakeFirmBundles.UseVisualStyleBackColor = False
        '
        'txtFirmMin
        '
        Me.txtFirmMin.AcceptsReturn = True
        Me.txtFirmMin.BackColor = System.Drawing.SystemColors.Window
        Me.txtFirmMin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFirmMin.Enabled = False
        Me.txtFirmMin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFirmMin.Location = New System.Drawing.Point(388, 124)
        Me.txtFirmMin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFirmMin.MaxLength = 0
        Me.txtFirmMin.Name = "txtFirmMin"
        Me.txtFirmMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFirmMin.Size = New System.Drawing.Size(75, 23)
        Me.txtFirmMin.TabIndex = 60
        Me.txtFirmMin.Text = "0"
        '
        'chkClassroom
        '
        Me.chkClassroom.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkClassroom.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkClassroom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassroom.Location = New System.Drawing.Point(13, 101)
        Me.chkClassroom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkClassroom.Name = "chkClassroom"
        Me.chkClassroom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkClassroom.Size = New System.Drawing.Size(168, 23)
        Me.chkClassroom.TabIndex = 53
        Me.chkClassroom.Text = "Classroom"
        Me.chkClassroom.UseVisualStyleBackColor = False
        '
        'optPubNone
        '
        Me.optPubNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optPubNone.Checked = True
        Me.optPubNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPubNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPubNone.Location = New System.Drawing.Point(27, 206)
        Me.optPubNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPubNone.Name = "optPubNone"
        Me.optPubNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPubNone.Size = New System.Drawing.Size(57, 23)
        Me.optPubNone.TabIndex = 61
        Me.optPubNone.TabStop = True
        Me.optPubNone.Text = "None"
        Me.optPubNone.UseVisualStyleBackColor = False
        '
        'optRideAlong
        '
        Me.optRideAlong.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optRideAlong.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRideAlong.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRideAlong.Location = New System.Drawing.Point(116, 206)
        Me.optRideAlong.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optRideAlong.Name = "optRideAlong"
        Me.optRideAlong.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRideAlong.Size = New System.Drawing.Size(88, 23)
        Me.optRideAlong.TabIndex = 62
        Me.optRideAlong.TabStop = True
        Me.optRideAlong.Text = "Ride-Along"
        Me.optRideAlong.UseVisualStyleBackColor = False
        '
        'optRepositionable
        '
        Me.optRepositionable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optRepositionable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRepositionable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRepositionable.Location = New System.Drawing.Point(236, 206)
        Me.optRepositionable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optRepositionable.Name = "optRepositionable"
        Me.optRepositionable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRepositionable.Size = New System.Drawing.Size(206, 23)
        Me.optRepositionable.TabIndex = 63
        Me.optRepositionable.TabStop = True
        Me.optRepositionable.Text = "Repositionable Notes"
        Me.optRepositionable.UseVisualStyleBackColor = False
        '
        'txtPubThickness
        '
        Me.txtPubThickness.AcceptsReturn = True
        Me.txtPubThickness.BackColor = System.Drawing.SystemColors.Window
        Me.txtPubThickness.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPubThickness.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPubThickness.Location = New System.Drawing.Point(129, 253)
        Me.txtPubThickness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPubThickness.MaxLength = 0
        Me.txtPubThickness.Name = "txtPubThickness"
        Me.txtPubThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPubThickness.Size = New System.Drawing.Size(66, 23)
        Me.txtPubThickness.TabIndex = 66
        '
        'txtPubHeight
        '
        Me.txtPubHeight.AcceptsReturn = True
        Me.txtPubHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtPubHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPubHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPubHeight.Location = New System.Drawing.Point(388, 253)
        Me.txtPubHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPubHeight.MaxLength = 0
        Me.txtPubHeight.Name = "txtPubHeight"
        Me.txtPubHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPubHeight.Size = New System.Drawing.Size(75, 23)
        Me.txtPubHeight.TabIndex = 67
        '
        'txtPubLength
        '
        Me.txtPubLength.AcceptsReturn = True
        Me.txtPubLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtPubLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPubLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPubLength.Location = New System.Drawing.Point(388, 229)
        Me.txtPubLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPubLength.MaxLength = 0
        Me.txtPubLength.Name = "txtPubLength"
        Me.txtPubLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPubLength.Size = New System.Drawing.Size(75, 23)
        Me.txtPubLength.TabIndex = 65
        '
        'txtPubWeight
        '
        Me.txtPubWeight.AcceptsReturn = True
        Me.txtPubWeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtPubWeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPubWeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPubWeight.Location = New System.Drawing.Point(129, 229)
        Me.txtPubWeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPubWeight.MaxLength = 0
        Me.txtPubWeight.Name = "txtPubWeight"
        Me.txtPubWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPubWeight.Size = New System.Drawing.Size(66, 23)
        Me.txtPubWeight.TabIndex = 64
        '
        'chkNews
        '
        Me.chkNews.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkNews.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNews.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNews.Location = New System.Drawing.Point(13, 124)
        Me.chkNews.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNews.Name = "chkNews"
        Me.chkNews.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNews.Size = New System.Drawing.Size(168, 23)
        Me.chkNews.TabIndex = 54
        Me.chkNews.Text = "News"
        Me.chkNews.UseVisualStyleBackColor = False
        '
        'chkScienceOfAgriculture
        '
        Me.chkScienceOfAgriculture.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkScienceOfAgriculture.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScienceOfAgriculture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkScienceOfAgriculture.Location = New System.Drawing.Point(13, 189)
        Me.chkScienceOfAgriculture.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkScienceOfAgriculture.Name = "chkScienceOfAgriculture"
        Me.chkScienceOfAgriculture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScienceOfAgriculture.Size = New System.Drawing.Size(207, 23)
        Me.chkScienceOfAgriculture.TabIndex = 57
        Me.chkScienceOfAgriculture.Text = "Science of Agriculture"
        Me.chkScienceOfAgriculture.UseVisualStyleBackColor = False
        '
        'txtPercentAdvertising
        '
        Me.txtPercentAdvertising.AcceptsReturn = True
        Me.txtPercentAdvertising.BackColor = System.Drawing.Color.White
        Me.txtPercentAdvertising.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPercentAdvertising.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPercentAdvertising.Location = New System.Drawing.Point(388, 101)
        Me.txtPercentAdvertising.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPercentAdvertising.MaxLength = 0
        Me.txtPercentAdvertising.Name = "txtPercentAdvertising"
        Me.txtPercentAdvertising.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPercentAdvertising.Size = New System.Drawing.Size(75, 23)
        Me.txtPercentAdvertising.TabIndex = 59
        Me.txtPercentAdvertising.Text = "0"
        '
        'cmbPubTitle
        '
        Me.cmbPubTitle.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPubTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPubTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPubTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPubTitle.Location = New System.Drawing.Point(13, 22)
        Me.cmbPubTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPubTitle.Name = "cmbPubTitle"
        Me.cmbPubTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPubTitle.Size = New System.Drawing.Size(450, 24)
        Me.cmbPubTitle.TabIndex = 50
        '
        'txtEdCode
        '
        Me.txtEdCode.AcceptsReturn = True
        Me.txtEdCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtEdCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEdCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEdCode.Location = New System.Drawing.Point(13, 71)
        Me.txtEdCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEdCode.MaxLength = 0
        Me.txtEdCode.Name = "txtEdCode"
        Me.txtEdCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEdCode.Size = New System.Drawing.Size(168, 23)
        Me.txtEdCode.TabIndex = 51
        '
        'dtpIssueDate
        '
        Me.dtpIssueDate.Location = New System.Drawing.Point(276, 71)
        Me.dtpIssueDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpIssueDate.Name = "dtpIssueDate"
        Me.dtpIssueDate.Size = New System.Drawing.Size(187, 23)
        Me.dtpIssueDate.TabIndex = 52
        '
        'lblFirmBundleMin
        '
        Me.lblFirmBundleMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblFirmBundleMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFirmBundleMin.Enabled = False
        Me.lblFirmBundleMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirmBundleMin.Location = New System.Drawing.Point(249, 124)
        Me.lblFirmBundleMin.Name = "lblFirmBundleMin"
        Me.lblFirmBundleMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFirmBundleMin.Size = New System.Drawing.Size(133, 23)
        Me.lblFirmBundleMin.TabIndex = 170
        Me.lblFirmBundleMin.Text = "Firm Bundle Min."
        Me.lblFirmBundleMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRAThickness
        '
        Me.lblRAThickness.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblRAThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRAThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRAThickness.Location = New System.Drawing.Point(17, 254)
        Me.lblRAThickness.Name = "lblRAThickness"
        Me.lblRAThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRAThickness.Size = New System.Drawing.Size(106, 21)
        Me.lblRAThickness.TabIndex = 151
        Me.lblRAThickness.Text = "Thickness (in)"
        Me.lblRAThickness.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRAHeight
        '
        Me.lblRAHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblRAHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRAHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRAHeight.Location = New System.Drawing.Point(276, 254)
        Me.lblRAHeight.Name = "lblRAHeight"
        Me.lblRAHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRAHeight.Size = New System.Drawing.Size(106, 21)
        Me.lblRAHeight.TabIndex = 150
        Me.lblRAHeight.Text = "Height (in)"
        Me.lblRAHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRALength
        '
        Me.lblRALength.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblRALength.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRALength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRALength.Location = New System.Drawing.Point(276, 229)
        Me.lblRALength.Name = "lblRALength"
        Me.lblRALength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRALength.Size = New System.Drawing.Size(106, 21)
        Me.lblRALength.TabIndex = 149
        Me.lblRALength.Text = "Length (in)"
        Me.lblRALength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRAWeight
        '
        Me.lblRAWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblRAWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRAWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRAWeight.Location = New System.Drawing.Point(17, 230)
        Me.lblRAWeight.Name = "lblRAWeight"
        Me.lblRAWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRAWeight.Size = New System.Drawing.Size(106, 21)
        Me.lblRAWeight.TabIndex = 148
        Me.lblRAWeight.Text = "Weight (oz)"
        Me.lblRAWeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPercentAdvertising
        '
        Me.lblPercentAdvertising.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPercentAdvertising.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercentAdvertising.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercentAdvertising.Location = New System.Drawing.Point(252, 102)
        Me.lblPercentAdvertising.Name = "lblPercentAdvertising"
        Me.lblPercentAdvertising.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercentAdvertising.Size = New System.Drawing.Size(130, 21)
        Me.lblPercentAdvertising.TabIndex = 147
        Me.lblPercentAdvertising.Text = "% Advertising"
        Me.lblPercentAdvertising.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(13, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(290, 21)
        Me.Label4.TabIndex = 146
        Me.Label4.Text = "Publication Title"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(13, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(94, 21)
        Me.Label5.TabIndex = 145
        Me.Label5.Text = "Edition Code"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(221, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(150, 21)
        Me.Label6.TabIndex = 144
        Me.Label6.Text = "Issue Date"
        '
        'frmFacilityType
        '
        Me.frmFacilityType.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmFacilityType.Controls.Add(Me.grpFillLevels)
        Me.frmFacilityType.Controls.Add(Me.GroupBox1)
        Me.frmFacilityType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmFacilityType.Location = New System.Drawing.Point(1481, 10)
        Me.frmFacilityType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmFacilityType.Name = "frmFacilityType"
        Me.frmFacilityType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmFacilityType.Size = New System.Drawing.Size(469, 280)
        Me.frmFacilityType.TabIndex = 110
        '
        'grpFillLevels
        '
        Me.grpFillLevels.Controls.Add(Me.lblPounds)
        Me.grpFillLevels.Controls.Add(Me.lblPalletWeightLinearFeet)
        Me.grpFillLevels.Controls.Add(Me.lbl1pieces)
        Me.grpFillLevels.Controls.Add(Me.lbl2pieces)
        Me.grpFillLevels.Controls.Add(Me.lblBundlePieces)
        Me.grpFillLevels.Controls.Add(Me.lblFlatInformation)
        Me.grpFillLevels.Controls.Add(Me.lblBunMax)
        Me.grpFillLevels.Controls.Add(Me.cmdFindTrayMax)
        Me.grpFillLevels.Controls.Add(Me.chkOptionalOverflow)
        Me.grpFillLevels.Controls.Add(Me.lblOneFootTray)
        Me.grpFillLevels.Controls.Add(Me.txtPalletWeightLinearFeet)
        Me.grpFillLevels.Controls.Add(Me.lblTwoFootTray)
        Me.grpFillLevels.Controls.Add(Me.txtMaxBagWeight)
        Me.grpFillLevels.Controls.Add(Me.lblPalletText)
        Me.grpFillLevels.Controls.Add(Me.txtBunMax)
        Me.grpFillLevels.Controls.Add(Me.txt1FootTrayMax)
        Me.grpFillLevels.Controls.Add(Me.txt2FootTrayMax)
        Me.grpFillLevels.Controls.Add(Me.lblMaxBagWeight)
        Me.grpFillLevels.Location = New System.Drawing.Point(9, 144)
        Me.grpFillLevels.Name = "grpFillLevels"
        Me.grpFillLevels.Size = New System.Drawing.Size(452, 131)
        Me.grpFillLevels.TabIndex = 195
        Me.grpFillLevels.TabStop = False
        Me.grpFillLevels.Text = "Fill Levels"
        '
        'lblPounds
        '
        Me.lblPounds.AutoSize = True
        Me.lblPounds.Location = New System.Drawing.Point(193, 33)
        Me.lblPounds.Name = "lblPounds"
        Me.lblPounds.Size = New System.Drawing.Size(23, 16)
        Me.lblPounds.TabIndex = 194
        Me.lblPounds.Text = "lbs"
        '
        'lblPalletWeightLinearFeet
        '
        Me.lblPalletWeightLinearFeet.AutoSize = True
        Me.lblPalletWeightLinearFeet.Location = New System.Drawing.Point(412, 36)
        Me.lblPalletWeightLinearFeet.Name = "lblPalletWeightLinearFeet"
        Me.lblPalletWeightLinearFeet.Size = New System.Drawing.Size(26, 16)
        Me.lblPalletWeightLinearFeet.TabIndex = 193
        Me.lblPalletWeightLinearFeet.Text = "pcs"
        '
        'lbl1pieces
        '
        Me.lbl1pieces.AutoSize = True
        Me.lbl1pieces.Location = New System.Drawing.Point(325, 36)
        Me.lbl1pieces.Name = "lbl1pieces"
        Me.lbl1pieces.Size = New System.Drawing.Size(26, 16)
        Me.lbl1pieces.TabIndex = 192
        Me.lbl1pieces.Text = "pcs"
        '
        'lbl2pieces
        '
        Me.lbl2pieces.AutoSize = True
        Me.lbl2pieces.Location = New System.Drawing.Point(193, 33)
        Me.lbl2pieces.Name = "lbl2pieces"
        Me.lbl2pieces.Size = New System.Drawing.Size(26, 16)
        Me.lbl2pieces.TabIndex = 191
        Me.lbl2pieces.Text = "pcs"
        '
        'lblBundlePieces
        '
        Me.lblBundlePieces.AutoSize = True
        Me.lblBundlePieces.Location = New System.Drawing.Point(62, 33)
        Me.lblBundlePieces.Name = "lblBundlePieces"
        Me.lblBundlePieces.Size = New System.Drawing.Size(26, 16)
        Me.lblBundlePieces.TabIndex = 190
        Me.lblBundlePieces.Text = "pcs"
        '
        'lblFlatInformation
        '
        Me.lblFlatInformation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFlatInformation.Location = New System.Drawing.Point(6, 66)
        Me.lblFlatInformation.Name = "lblFlatInformation"
        Me.lblFlatInformation.Size = New System.Drawing.Size(437, 21)
        Me.lblFlatInformation.TabIndex = 189
        Me.lblFlatInformation.Text = "Flat Information"
        Me.lblFlatInformation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFlatInformation.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNonProfitNumber)
        Me.GroupBox1.Controls.Add(Me.lblPostageType)
        Me.GroupBox1.Controls.Add(Me.optNonProfit)
        Me.GroupBox1.Controls.Add(Me.optProfit)
        Me.GroupBox1.Controls.Add(Me.txtPaymentMethodExtra)
        Me.GroupBox1.Controls.Add(Me.cmbPaymentMethod)
        Me.GroupBox1.Controls.Add(Me.cmbPostageType)
        Me.GroupBox1.Controls.Add(Me.txtPostageTypeExtra)
        Me.GroupBox1.Controls.Add(Me.lblPaymentMethod)
        Me.GroupBox1.Controls.Add(Me.lblPaymentMethodExtra)
        Me.GroupBox1.Controls.Add(Me.lblPostageTypeExtra)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 140)
        Me.GroupBox1.TabIndex = 187
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pricing"
        '
        'txtNonProfitNumber
        '
        Me.txtNonProfitNumber.AcceptsReturn = True
        Me.txtNonProfitNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtNonProfitNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNonProfitNumber.Enabled = False
        Me.txtNonProfitNumber.ForeColor = System.Drawing.Color.Gray
        Me.txtNonProfitNumber.Location = New System.Drawing.Point(221, 112)
        Me.txtNonProfitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNonProfitNumber.MaxLength = 0
        Me.txtNonProfitNumber.Name = "txtNonProfitNumber"
        Me.txtNonProfitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNonProfitNumber.Size = New System.Drawing.Size(171, 23)
        Me.txtNonProfitNumber.TabIndex = 44
        Me.txtNonProfitNumber.Text = "NONPROFIT_PLACEHOLDER"
        '
        'lblPostageType
        '
        Me.lblPostageType.Location = New System.Drawing.Point(12, 14)
        Me.lblPostageType.Name = "lblPostageType"
        Me.lblPostageType.Size = New System.Drawing.Size(194, 16)
        Me.lblPostageType.TabIndex = 181
        Me.lblPostageType.Text = "Postage Type"
        '
        'optNonProfit
        '
        Me.optNonProfit.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optNonProfit.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNonProfit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNonProfit.Location = New System.Drawing.Point(112, 112)
        Me.optNonProfit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNonProfit.Name = "optNonProfit"
        Me.optNonProfit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNonProfit.Size = New System.Drawing.Size(94, 23)
        Me.optNonProfit.TabIndex = 43
        Me.optNonProfit.TabStop = True
        Me.optNonProfit.Text = "Nonprofit"
        Me.optNonProfit.UseVisualStyleBackColor = False
        '
        'optProfit
        '
        Me.optProfit.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optProfit.Checked = True
        Me.optProfit.Cursor = System.Windows.Forms.Cursors.Default
        Me.optProfit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProfit.Location = New System.Drawing.Point(12, 112)
        Me.optProfit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optProfit.Name = "optProfit"
        Me.optProfit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optProfit.Size = New System.Drawing.Size(76, 23)
        Me.optProfit.TabIndex = 42
        Me.optProfit.TabStop = True
        Me.optProfit.Text = "Profit"
        Me.optProfit.UseVisualStyleBackColor = False
        '
        'txtPaymentMethodExtra
        '
        Me.txtPaymentMethodExtra.Location = New System.Drawing.Point(221, 79)
        Me.txtPaymentMethodExtra.MaxLength = 10
        Me.txtPaymentMethodExtra.Name = "txtPaymentMethodExtra"
        Me.txtPaymentMethodExtra.Size = New System.Drawing.Size(171, 23)
        Me.txtPaymentMethodExtra.TabIndex = 41
        Me.txtPaymentMethodExtra.Text = "Payment Method Extra"
        Me.txtPaymentMethodExtra.Visible = False
        '
        'cmbPaymentMethod
        '
        Me.cmbPaymentMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaymentMethod.FormattingEnabled = True
        Me.cmbPaymentMethod.Location = New System.Drawing.Point(12, 78)
        Me.cmbPaymentMethod.Name = "cmbPaymentMethod"
        Me.cmbPaymentMethod.Size = New System.Drawing.Size(194, 24)
        Me.cmbPaymentMethod.TabIndex = 40
        '
        'cmbPostageType
        '
        Me.cmbPostageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPostageType.FormattingEnabled = True
        Me.cmbPostageType.Location = New System.Drawing.Point(12, 32)
        Me.cmbPostageType.Name = "cmbPostageType"
        Me.cmbPostageType.Size = New System.Drawing.Size(194, 24)
        Me.cmbPostageType.TabIndex = 38
        '
        'txtPostageTypeExtra
        '
        Me.txtPostageTypeExtra.Location = New System.Drawing.Point(221, 33)
        Me.txtPostageTypeExtra.MaxLength = 15
        Me.txtPostageTypeExtra.Name = "txtPostageTypeExtra"
        Me.txtPostageTypeExtra.Size = New System.Drawing.Size(171, 23)
        Me.txtPostageTypeExtra.TabIndex = 39
        Me.txtPostageTypeExtra.Text = "Postage Type Extra"
        Me.txtPostageTypeExtra.Visible = False
        '
        'lblPaymentMethod
        '
        Me.lblPaymentMethod.Location = New System.Drawing.Point(12, 59)
        Me.lblPaymentMethod.Name = "lblPaymentMethod"
        Me.lblPaymentMethod.Size = New System.Drawing.Size(194, 16)
        Me.lblPaymentMethod.TabIndex = 182
        Me.lblPaymentMethod.Text = "Payment Method"
        '
        'lblPaymentMethodExtra
        '
        Me.lblPaymentMethodExtra.AutoSize = True
        Me.lblPaymentMethodExtra.Location = New System.Drawing.Point(221, 59)
        Me.lblPaymentMethodExtra.Name = "lblPaymentMethodExtra"
        Me.lblPaymentMethodExtra.Size = New System.Drawing.Size(135, 16)
        Me.lblPaymentMethodExtra.TabIndex = 184
        Me.lblPaymentMethodExtra.Text = "Payment Method Extra"
        Me.lblPaymentMethodExtra.Visible = False
        '
        'lblPostageTypeExtra
        '
        Me.lblPostageTypeExtra.AutoSize = True
        Me.lblPostageTypeExtra.Location = New System.Drawing.Point(221, 14)
        Me.lblPostageTypeExtra.Name = "lblPostageTypeExtra"
        Me.lblPostageTypeExtra.Size = New System.Drawing.Size(117, 16)
        Me.lblPostageTypeExtra.TabIndex = 183
        Me.lblPostageTypeExtra.Text = "Postage Type Extra"
        Me.lblPostageTypeExtra.Visible = False
        '
        'frmPieceInfo
        '
        Me.frmPieceInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmPieceInfo.Controls.Add(Me.chkDestinationEntry)
        Me.frmPieceInfo.Controls.Add(Me.cmdViewDropPoints)
        Me.frmPieceInfo.Controls.Add(Me.lstDropPointList)
        Me.frmPieceInfo.Controls.Add(Me.GroupBox2)
        Me.frmPieceInfo.Controls.Add(Me.frameOfficeOfDeposit)
        Me.frmPieceInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPieceInfo.Location = New System.Drawing.Point(1012, 10)
        Me.frmPieceInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmPieceInfo.Name = "frmPieceInfo"
        Me.frmPieceInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPieceInfo.Size = New System.Drawing.Size(469, 280)
        Me.frmPieceInfo.TabIndex = 108
        '
        'chkDestinationEntry
        '
        Me.chkDestinationEntry.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkDestinationEntry.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDestinationEntry.Checked = True
        Me.chkDestinationEntry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDestinationEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDestinationEntry.Enabled = False
        Me.chkDestinationEntry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDestinationEntry.Location = New System.Drawing.Point(12, 115)
        Me.chkDestinationEntry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDestinationEntry.Name = "chkDestinationEntry"
        Me.chkDestinationEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDestinationEntry.Size = New System.Drawing.Size(275, 34)
        Me.chkDestinationEntry.TabIndex = 36
        Me.chkDestinationEntry.Text = "Apply Destination Entry Discount"
        Me.chkDestinationEntry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDestinationEntry.UseVisualStyleBackColor = False
        '
        'cmdViewDropPoints
        '
        Me.cmdViewDropPoints.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdViewDropPoints.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewDropPoints.ForeColor = System.Drawing.Color.White
        Me.cmdViewDropPoints.Location = New System.Drawing.Point(12, 249)
        Me.cmdViewDropPoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdViewDropPoints.Name = "cmdViewDropPoints"
        Me.cmdViewDropPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewDropPoints.Size = New System.Drawing.Size(160, 26)
        Me.cmdViewDropPoints.TabIndex = 37
        Me.cmdViewDropPoints.Text = "Select PVDS locations"
        Me.cmdViewDropPoints.UseVisualStyleBackColor = False
        '
        'lstDropPointList
        '
        Me.lstDropPointList.FormattingEnabled = True
        Me.lstDropPointList.ItemHeight = 16
        Me.lstDropPointList.Location = New System.Drawing.Point(12, 164)
        Me.lstDropPointList.Name = "lstDropPointList"
        Me.lstDropPointList.Size = New System.Drawing.Size(450, 84)
        Me.lstDropPointList.TabIndex = 204
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.picHeightWarn)
        Me.GroupBox2.Controls.Add(Me.picThicknessWarn)
        Me.GroupBox2.Controls.Add(Me.picLengthWarn)
        Me.GroupBox2.Controls.Add(Me.txtPieceWeight)
        Me.GroupBox2.Controls.Add(Me.txtPieceLength)
        Me.GroupBox2.Controls.Add(Me.txtPieceThickness)
        Me.GroupBox2.Controls.Add(Me.txtPieceHeight)
        Me.GroupBox2.Controls.Add(Me.lblPieceLength)
        Me.GroupBox2.Controls.Add(Me.lblPieceHeight)
        Me.GroupBox2.Controls.Add(Me.lblPieceThickness)
        Me.GroupBox2.Controls.Add(Me.lblPieceWeight)
        Me.GroupBox2.Controls.Add(Me.picWeightWarn)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(275, 111)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Piece Information"
        '
        'picHeightWarn
        '
        Me.picHeightWarn.BackColor = System.Drawing.SystemColors.Control
        Me.picHeightWarn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picHeightWarn.Cursor = System.Windows.Forms.Cursors.Default
        Me.picHeightWarn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picHeightWarn.Location = New System.Drawing.Point(238, 33)
        Me.picHeightWarn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picHeightWarn.Name = "picHeightWarn"
        Me.picHeightWarn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picHeightWarn.Size = New System.Drawing.Size(21, 22)
        Me.picHeightWarn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHeightWarn.TabIndex = 153
        Me.picHeightWarn.TabStop = False
        Me.picHeightWarn.Visible = False
        '
        'picThicknessWarn
        '
        Me.picThicknessWarn.BackColor = System.Drawing.SystemColors.Control
        Me.picThicknessWarn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picThicknessWarn.Cursor = System.Windows.Forms.Cursors.Default
        Me.picThicknessWarn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picThicknessWarn.Location = New System.Drawing.Point(110, 79)
        Me.picThicknessWarn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picThicknessWarn.Name = "picThicknessWarn"
        Me.picThicknessWarn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picThicknessWarn.Size = New System.Drawing.Size(21, 22)
        Me.picThicknessWarn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picThicknessWarn.TabIndex = 155
        Me.picThicknessWarn.TabStop = False
        Me.picThicknessWarn.Visible = False
        '
        'picLengthWarn
        '
        Me.picLengthWarn.BackColor = System.Drawing.SystemColors.Control
        Me.picLengthWarn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLengthWarn.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLengthWarn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picLengthWarn.Location = New System.Drawing.Point(110, 33)
        Me.picLengthWarn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picLengthWarn.Name = "picLengthWarn"
        Me.picLengthWarn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLengthWarn.Size = New System.Drawing.Size(21, 22)
        Me.picLengthWarn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLengthWarn.TabIndex = 128
        Me.picLengthWarn.TabStop = False
        Me.picLengthWarn.Visible = False
        '
        'txtPieceWeight
        '
        Me.txtPieceWeight.AcceptsReturn = True
        Me.txtPieceWeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtPieceWeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPieceWeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPieceWeight.Location = New System.Drawing.Point(137, 79)
        Me.txtPieceWeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPieceWeight.MaxLength = 0
        Me.txtPieceWeight.Name = "txtPieceWeight"
        Me.txtPieceWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPieceWeight.Size = New System.Drawing.Size(97, 23)
        Me.txtPieceWeight.TabIndex = 32
        '
        'txtPieceLength
        '
        Me.txtPieceLength.AcceptsReturn = True
        Me.txtPieceLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtPieceLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPieceLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPieceLength.Location = New System.Drawing.Point(9, 33)
        Me.txtPieceLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPieceLength.MaxLength = 0
        Me.txtPieceLength.Name = "txtPieceLength"
        Me.txtPieceLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPieceLength.Size = New System.Drawing.Size(97, 23)
        Me.txtPieceLength.TabIndex = 29
        '
        'txtPieceThickness
        '
        Me.txtPieceThickness.AcceptsReturn = True
        Me.txtPieceThickness.BackColor = System.Drawing.SystemColors.Window
        Me.txtPieceThickness.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPieceThickness.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPieceThickness.Location = New System.Drawing.Point(9, 79)
        Me.txtPieceThickness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPieceThickness.MaxLength = 0
        Me.txtPieceThickness.Name = "txtPieceThickness"
        Me.txtPieceThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPieceThickness.Size = New System.Drawing.Size(97, 23)
        Me.txtPieceThickness.TabIndex = 31
        '
        'txtPieceHeight
        '
        Me.txtPieceHeight.AcceptsReturn = True
        Me.txtPieceHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtPieceHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPieceHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPieceHeight.Location = New System.Drawing.Point(137, 33)
        Me.txtPieceHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPieceHeight.MaxLength = 0
        Me.txtPieceHeight.Name = "txtPieceHeight"
        Me.txtPieceHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPieceHeight.Size = New System.Drawing.Size(97, 23)
        Me.txtPieceHeight.TabIndex = 30
        '
        'lblPieceLength
        '
        Me.lblPieceLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPieceLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPieceLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPieceLength.Location = New System.Drawing.Point(9, 14)
        Me.lblPieceLength.Name = "lblPieceLength"
        Me.lblPieceLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPieceLength.Size = New System.Drawing.Size(122, 21)
        Me.lblPieceLength.TabIndex = 109
        Me.lblPieceLength.Text = "Length (in)"
        '
        'lblPieceHeight
        '
        Me.lblPieceHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPieceHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPieceHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPieceHeight.Location = New System.Drawing.Point(137, 14)
        Me.lblPieceHeight.Name = "lblPieceHeight"
        Me.lblPieceHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPieceHeight.Size = New System.Drawing.Size(122, 21)
        Me.lblPieceHeight.TabIndex = 154
        Me.lblPieceHeight.Text = "Height (in)"
        '
        'lblPieceThickness
        '
        Me.lblPieceThickness.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPieceThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPieceThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPieceThickness.Location = New System.Drawing.Point(9, 59)
        Me.lblPieceThickness.Name = "lblPieceThickness"
        Me.lblPieceThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPieceThickness.Size = New System.Drawing.Size(122, 21)
        Me.lblPieceThickness.TabIndex = 156
        Me.lblPieceThickness.Text = "Thickness (in)"
        '
        'lblPieceWeight
        '
        Me.lblPieceWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPieceWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPieceWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPieceWeight.Location = New System.Drawing.Point(137, 59)
        Me.lblPieceWeight.Name = "lblPieceWeight"
        Me.lblPieceWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPieceWeight.Size = New System.Drawing.Size(122, 21)
        Me.lblPieceWeight.TabIndex = 158
        Me.lblPieceWeight.Text = "Weight (oz)"
        '
        'picWeightWarn
        '
        Me.picWeightWarn.BackColor = System.Drawing.SystemColors.Control
        Me.picWeightWarn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picWeightWarn.Cursor = System.Windows.Forms.Cursors.Default
        Me.picWeightWarn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picWeightWarn.Location = New System.Drawing.Point(238, 79)
        Me.picWeightWarn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picWeightWarn.Name = "picWeightWarn"
        Me.picWeightWarn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picWeightWarn.Size = New System.Drawing.Size(21, 22)
        Me.picWeightWarn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picWeightWarn.TabIndex = 127
        Me.picWeightWarn.TabStop = False
        Me.picWeightWarn.Visible = False
        '
        'frameOfficeOfDeposit
        '
        Me.frameOfficeOfDeposit.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameOfficeOfDeposit.Controls.Add(Me.txtOrigLocale)
        Me.frameOfficeOfDeposit.Controls.Add(Me.lblLocale)
        Me.frameOfficeOfDeposit.Controls.Add(Me.txtOrigState)
        Me.frameOfficeOfDeposit.Controls.Add(Me.txtOriginCity)
        Me.frameOfficeOfDeposit.Controls.Add(Me.txtOrigZip)
        Me.frameOfficeOfDeposit.Controls.Add(Me.lblpostOfficeAndState)
        Me.frameOfficeOfDeposit.Controls.Add(Me.lblPOstOfficeOfMailing)
        Me.frameOfficeOfDeposit.Controls.Add(Me.lblDefaultEntryZip)
        Me.frameOfficeOfDeposit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameOfficeOfDeposit.Location = New System.Drawing.Point(293, 6)
        Me.frameOfficeOfDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameOfficeOfDeposit.Name = "frameOfficeOfDeposit"
        Me.frameOfficeOfDeposit.Padding = New System.Windows.Forms.Padding(0)
        Me.frameOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameOfficeOfDeposit.Size = New System.Drawing.Size(169, 155)
        Me.frameOfficeOfDeposit.TabIndex = 33
        Me.frameOfficeOfDeposit.TabStop = False
        Me.frameOfficeOfDeposit.Text = "Office of Deposit (BMEU)"
        '
        'txtOrigLocale
        '
        Me.txtOrigLocale.AcceptsReturn = True
        Me.txtOrigLocale.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrigLocale.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrigLocale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrigLocale.Location = New System.Drawing.Point(56, 122)
        Me.txtOrigLocale.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOrigLocale.MaxLength = 0
        Me.txtOrigLocale.Name = "txtOrigLocale"
        Me.txtOrigLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrigLocale.Size = New System.Drawing.Size(97, 23)
        Me.txtOrigLocale.TabIndex = 127
        '
        'lblLocale
        '
        Me.lblLocale.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblLocale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLocale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLocale.Location = New System.Drawing.Point(56, 106)
        Me.lblLocale.Name = "lblLocale"
        Me.lblLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLocale.Size = New System.Drawing.Size(86, 21)
        Me.lblLocale.TabIndex = 126
        Me.lblLocale.Text = "Locale"
        '
        'txtOrigState
        '
        Me.txtOrigState.AcceptsReturn = True
        Me.txtOrigState.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrigState.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrigState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrigState.Location = New System.Drawing.Point(9, 122)
        Me.txtOrigState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOrigState.MaxLength = 0
        Me.txtOrigState.Name = "txtOrigState"
        Me.txtOrigState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrigState.Size = New System.Drawing.Size(38, 23)
        Me.txtOrigState.TabIndex = 35
        '
        'txtOriginCity
        '
        Me.txtOriginCity.AcceptsReturn = True
        Me.txtOriginCity.BackColor = System.Drawing.SystemColors.Window
        Me.txtOriginCity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOriginCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOriginCity.Location = New System.Drawing.Point(9, 79)
        Me.txtOriginCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOriginCity.MaxLength = 0
        Me.txtOriginCity.Name = "txtOriginCity"
        Me.txtOriginCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOriginCity.Size = New System.Drawing.Size(144, 23)
        Me.txtOriginCity.TabIndex = 34
        '
        'txtOrigZip
        '
        Me.txtOrigZip.AcceptsReturn = True
        Me.txtOrigZip.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrigZip.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrigZip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrigZip.Location = New System.Drawing.Point(9, 33)
        Me.txtOrigZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOrigZip.MaxLength = 9
        Me.txtOrigZip.Name = "txtOrigZip"
        Me.txtOrigZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrigZip.Size = New System.Drawing.Size(75, 23)
        Me.txtOrigZip.TabIndex = 33
        '
        'lblpostOfficeAndState
        '
        Me.lblpostOfficeAndState.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblpostOfficeAndState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblpostOfficeAndState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpostOfficeAndState.Location = New System.Drawing.Point(9, 106)
        Me.lblpostOfficeAndState.Name = "lblpostOfficeAndState"
        Me.lblpostOfficeAndState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblpostOfficeAndState.Size = New System.Drawing.Size(38, 21)
        Me.lblpostOfficeAndState.TabIndex = 125
        Me.lblpostOfficeAndState.Text = "State"
        '
        'lblPOstOfficeOfMailing
        '
        Me.lblPOstOfficeOfMailing.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPOstOfficeOfMailing.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPOstOfficeOfMailing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPOstOfficeOfMailing.Location = New System.Drawing.Point(9, 59)
        Me.lblPOstOfficeOfMailing.Name = "lblPOstOfficeOfMailing"
        Me.lblPOstOfficeOfMailing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPOstOfficeOfMailing.Size = New System.Drawing.Size(94, 21)
        Me.lblPOstOfficeOfMailing.TabIndex = 124
        Me.lblPOstOfficeOfMailing.Text = "City"
        '
        'lblDefaultEntryZip
        '
        Me.lblDefaultEntryZip.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblDefaultEntryZip.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDefaultEntryZip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefaultEntryZip.Location = New System.Drawing.Point(9, 14)
        Me.lblDefaultEntryZip.Name = "lblDefaultEntryZip"
        Me.lblDefaultEntryZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDefaultEntryZip.Size = New System.Drawing.Size(85, 21)
        Me.lblDefaultEntryZip.TabIndex = 123
        Me.lblDefaultEntryZip.Text = "Zipcode"
        '
        'frmClassAndPiece
        '
        Me.frmClassAndPiece.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmClassAndPiece.Controls.Add(Me.cmbCarrierRoute)
        Me.frmClassAndPiece.Controls.Add(Me.cmdAdvancedPallets)
        Me.frmClassAndPiece.Controls.Add(Me.lblCarrierRoute)
        Me.frmClassAndPiece.Controls.Add(Me.cmbMailHandling)
        Me.frmClassAndPiece.Controls.Add(Me.chkInCounty)
        Me.frmClassAndPiece.Controls.Add(Me.lblMailHandling)
        Me.frmClassAndPiece.Controls.Add(Me.Frame1)
        Me.frmClassAndPiece.Controls.Add(Me.chkContentMarketing)
        Me.frmClassAndPiece.Controls.Add(Me.chkUncodedAsSinglePiece)
        Me.frmClassAndPiece.Controls.Add(Me.cmbPalletization)
        Me.frmClassAndPiece.Controls.Add(Me.cmbContainerType)
        Me.frmClassAndPiece.Controls.Add(Me.cmbPieceType)
        Me.frmClassAndPiece.Controls.Add(Me.cmbMailClass)
        Me.frmClassAndPiece.Controls.Add(Me.Label2)
        Me.frmClassAndPiece.Controls.Add(Me.lblContainerType)
        Me.frmClassAndPiece.Controls.Add(Me.lblPiecetype)
        Me.frmClassAndPiece.Controls.Add(Me.lblMailClass)
        Me.frmClassAndPiece.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmClassAndPiece.Location = New System.Drawing.Point(543, 10)
        Me.frmClassAndPiece.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmClassAndPiece.Name = "frmClassAndPiece"
        Me.frmClassAndPiece.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmClassAndPiece.Size = New System.Drawing.Size(469, 280)
        Me.frmClassAndPiece.TabIndex = 107
        Me.frmClassAndPiece.Visible = False
        '
        'cmbCarrierRoute
        '
        Me.cmbCarrierRoute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCarrierRoute.FormattingEnabled = True
        Me.cmbCarrierRoute.Location = New System.Drawing.Point(6, 111)
        Me.cmbCarrierRoute.Name = "cmbCarrierRoute"
        Me.cmbCarrierRoute.Size = New System.Drawing.Size(214, 24)
        Me.cmbCarrierRoute.TabIndex = 21
        '
        'cmdAdvancedPallets
        '
        Me.cmdAdvancedPallets.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAdvancedPallets.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdvancedPallets.ForeColor = System.Drawing.Color.White
        Me.cmdAdvancedPallets.Location = New System.Drawing.Point(282, 249)
        Me.cmdAdvancedPallets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAdvancedPallets.Name = "cmdAdvancedPallets"
        Me.cmdAdvancedPallets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdvancedPallets.Size = New System.Drawing.Size(181, 26)
        Me.cmdAdvancedPallets.TabIndex = 28
        Me.cmdAdvancedPallets.Text = "Advanced Pallet Options"
        Me.cmdAdvancedPallets.UseVisualStyleBackColor = False
        '
        'lblCarrierRoute
        '
        Me.lblCarrierRoute.Location = New System.Drawing.Point(6, 94)
        Me.lblCarrierRoute.Name = "lblCarrierRoute"
        Me.lblCarrierRoute.Size = New System.Drawing.Size(209, 16)
        Me.lblCarrierRoute.TabIndex = 200
        Me.lblCarrierRoute.Text = "Carrier Route"
        '
        'cmbMailHandling
        '
        Me.cmbMailHandling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailHandling.FormattingEnabled = True
        Me.cmbMailHandling.Location = New System.Drawing.Point(249, 111)
        Me.cmbMailHandling.Name = "cmbMailHandling"
        Me.cmbMailHandling.Size = New System.Drawing.Size(214, 24)
        Me.cmbMailHandling.TabIndex = 22
        '
        'chkInCounty
        '
        Me.chkInCounty.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkInCounty.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInCounty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInCounty.Location = New System.Drawing.Point(9, 237)
        Me.chkInCounty.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkInCounty.Name = "chkInCounty"
        Me.chkInCounty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInCounty.Size = New System.Drawing.Size(94, 21)
        Me.chkInCounty.TabIndex = 27
        Me.chkInCounty.Text = "In-County"
        Me.chkInCounty.UseVisualStyleBackColor = False
        '
        'lblMailHandling
        '
        Me.lblMailHandling.AutoSize = True
        Me.lblMailHandling.Location = New System.Drawing.Point(249, 94)
        Me.lblMailHandling.Name = "lblMailHandling"
        Me.lblMailHandling.Size = New System.Drawing.Size(83, 16)
        Me.lblMailHandling.TabIndex = 197
        Me.lblMailHandling.Text = "Mail Handling"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame1.Controls.Add(Me.optMachinable)
        Me.Frame1.Controls.Add(Me.optNon_Machinable)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 136)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(457, 52)
        Me.Frame1.TabIndex = 199
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Machinability"
        '
        'optMachinable
        '
        Me.optMachinable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optMachinable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMachinable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMachinable.Location = New System.Drawing.Point(249, 20)
        Me.optMachinable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMachinable.Name = "optMachinable"
        Me.optMachinable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMachinable.Size = New System.Drawing.Size(169, 21)
        Me.optMachinable.TabIndex = 24
        Me.optMachinable.TabStop = True
        Me.optMachinable.Text = "Machinable"
        Me.optMachinable.UseVisualStyleBackColor = False
        '
        'optNon_Machinable
        '
        Me.optNon_Machinable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optNon_Machinable.Checked = True
        Me.optNon_Machinable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNon_Machinable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNon_Machinable.Location = New System.Drawing.Point(10, 20)
        Me.optNon_Machinable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNon_Machinable.Name = "optNon_Machinable"
        Me.optNon_Machinable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNon_Machinable.Size = New System.Drawing.Size(169, 21)
        Me.optNon_Machinable.TabIndex = 23
        Me.optNon_Machinable.TabStop = True
        Me.optNon_Machinable.Text = "Non Machinable"
        Me.optNon_Machinable.UseVisualStyleBackColor = False
        '
        'cmbPalletization
        '
        Me.cmbPalletization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPalletization.FormattingEnabled = True
        Me.cmbPalletization.Location = New System.Drawing.Point(249, 66)
        Me.cmbPalletization.Name = "cmbPalletization"
        Me.cmbPalletization.Size = New System.Drawing.Size(214, 24)
        Me.cmbPalletization.TabIndex = 20
        '
        'cmbContainerType
        '
        Me.cmbContainerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContainerType.FormattingEnabled = True
        Me.cmbContainerType.Location = New System.Drawing.Point(6, 66)
        Me.cmbContainerType.Name = "cmbContainerType"
        Me.cmbContainerType.Size = New System.Drawing.Size(214, 24)
        Me.cmbContainerType.TabIndex = 19
        '
        'cmbPieceType
        '
        Me.cmbPieceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPieceType.FormattingEnabled = True
        Me.cmbPieceType.Location = New System.Drawing.Point(249, 21)
        Me.cmbPieceType.Name = "cmbPieceType"
        Me.cmbPieceType.Size = New System.Drawing.Size(214, 24)
        Me.cmbPieceType.TabIndex = 18
        '
        'cmbMailClass
        '
        Me.cmbMailClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailClass.FormattingEnabled = True
        Me.cmbMailClass.Location = New System.Drawing.Point(6, 21)
        Me.cmbMailClass.Name = "cmbMailClass"
        Me.cmbMailClass.Size = New System.Drawing.Size(214, 24)
        Me.cmbMailClass.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(249, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 16)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Palletization"
        '
        'lblContainerType
        '
        Me.lblContainerType.AutoSize = True
        Me.lblContainerType.Location = New System.Drawing.Point(6, 49)
        Me.lblContainerType.Name = "lblContainerType"
        Me.lblContainerType.Size = New System.Drawing.Size(94, 16)
        Me.lblContainerType.TabIndex = 126
        Me.lblContainerType.Text = "Container Type"
        '
        'lblPiecetype
        '
        Me.lblPiecetype.AutoSize = True
        Me.lblPiecetype.Location = New System.Drawing.Point(249, 4)
        Me.lblPiecetype.Name = "lblPiecetype"
        Me.lblPiecetype.Size = New System.Drawing.Size(69, 16)
        Me.lblPiecetype.TabIndex = 125
        Me.lblPiecetype.Text = "Piece Type"
        '
        'lblMailClass
        '
        Me.lblMailClass.AutoSize = True
        Me.lblMailClass.Location = New System.Drawing.Point(6, 4)
        Me.lblMailClass.Name = "lblMailClass"
        Me.lblMailClass.Size = New System.Drawing.Size(64, 16)
        Me.lblMailClass.TabIndex = 124
        Me.lblMailClass.Text = "Mail Class"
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
        Me.cmdCancel.TabIndex = 80
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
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
        Me.cmdNext.TabIndex = 79
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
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
        Me.cmdBack.TabIndex = 78
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'FormSortation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(484, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlInformation)
        Me.Controls.Add(Me.frmAdvancedPallet)
        Me.Controls.Add(Me.frameMailerInformation)
        Me.Controls.Add(Me.frmAds)
        Me.Controls.Add(Me.frmFacilityType)
        Me.Controls.Add(Me.frmPieceInfo)
        Me.Controls.Add(Me.frmClassAndPiece)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdBack)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSortation"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Job Wizard"
        Me.pnlInformation.ResumeLayout(False)
        Me.pnlInformation.PerformLayout()
        CType(Me.picBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmAdvancedPallet.ResumeLayout(False)
        Me.frmAdvancedPallet.PerformLayout()
        Me.frmReallocation.ResumeLayout(False)
        Me.frameMailerInformation.ResumeLayout(False)
        Me.frameMailerInformation.PerformLayout()
        Me.frmAds.ResumeLayout(False)
        Me.frmAds.PerformLayout()
        CType(Me.picSubInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmFacilityType.ResumeLayout(False)
        Me.grpFillLevels.ResumeLayout(False)
        Me.grpFillLevels.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.frmPieceInfo.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.picHeightWarn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picThicknessWarn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLengthWarn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWeightWarn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameOfficeOfDeposit.ResumeLayout(False)
        Me.frameOfficeOfDeposit.PerformLayout()
        Me.frmClassAndPiece.ResumeLayout(False)
        Me.frmClassAndPiece.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
