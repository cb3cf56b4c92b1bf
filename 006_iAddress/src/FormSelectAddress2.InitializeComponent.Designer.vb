Partial Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdMergeNames = New System.Windows.Forms.Button()
        Me.cmdMergeAdd1 = New System.Windows.Forms.Button()
        Me.chkPCList = New System.Windows.Forms.CheckBox()
        Me.chkExpandAddressFields = New System.Windows.Forms.CheckBox()
        Me.cmdLaunchSeeds = New System.Windows.Forms.Button()
        Me.txtSeedRecords = New System.Windows.Forms.TextBox()
        Me.FrameWhichCountry = New System.Windows.Forms.GroupBox()
        Me.optInternational = New System.Windows.Forms.RadioButton()
        Me.optCA = New System.Windows.Forms.RadioButton()
        Me.optUS = New System.Windows.Forms.RadioButton()
        Me.lblOtherPercent = New System.Windows.Forms.Label()
        Me.lblUSpercent = New System.Windows.Forms.Label()
        Me.lblCANpercent = New System.Windows.Forms.Label()
        Me.cmdAddCustomer = New System.Windows.Forms.Button()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdMergeAdd2 = New System.Windows.Forms.Button()
        Me.cmdMergeName3 = New System.Windows.Forms.Button()
        Me.cmdMergeName2 = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSaveTemplate = New System.Windows.Forms.Button()
        Me.cmbTemplates = New System.Windows.Forms.ComboBox()
        Me.frameCharSet = New System.Windows.Forms.GroupBox()
        Me.optDos = New System.Windows.Forms.RadioButton()
        Me.optAnsi = New System.Windows.Forms.RadioButton()
        Me.chkFirstLineHeader = New System.Windows.Forms.CheckBox()
        Me.chkCityProv = New System.Windows.Forms.CheckBox()
        Me.chkOneField = New System.Windows.Forms.CheckBox()
        Me.optLcase = New System.Windows.Forms.RadioButton()
        Me.optUcase = New System.Windows.Forms.RadioButton()
        Me._lstoptions_27 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_26 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_25 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_24 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_23 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_22 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_21 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_20 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_19 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_18 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_17 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_16 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_15 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_14 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_13 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_12 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_11 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_10 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_9 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_8 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_7 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_6 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_5 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_4 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_3 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_2 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_1 = New System.Windows.Forms.ComboBox()
        Me._lstoptions_0 = New System.Windows.Forms.ComboBox()
        Me.DBScroll = New System.Windows.Forms.HScrollBar()
        Me.LBFields = New System.Windows.Forms.ListBox()
        Me.FrameLanguage = New System.Windows.Forms.Panel()
        Me.txtFrench = New System.Windows.Forms.TextBox()
        Me.txtEnglish = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FrameFirmNameUrnab = New System.Windows.Forms.Panel()
        Me.lblFirmName = New System.Windows.Forms.Label()
        Me.lblUrbanization = New System.Windows.Forms.Label()
        Me.lblCountyCode = New System.Windows.Forms.Label()
        Me.lblUserFirmCount = New System.Windows.Forms.Label()
        Me.frameUSOnlyColumns = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblWalk = New System.Windows.Forms.Label()
        Me.lblELot = New System.Windows.Forms.Label()
        Me.lblCarrierRoute = New System.Windows.Forms.Label()
        Me.lblDeliveryPoint = New System.Windows.Forms.Label()
        Me.lblZipPLus4 = New System.Windows.Forms.Label()
        Me.frameBagBunDMC = New System.Windows.Forms.Panel()
        Me.lblDMC = New System.Windows.Forms.Label()
        Me.lblBagBun = New System.Windows.Forms.Label()
        Me.lblCanWeight = New System.Windows.Forms.Label()
        Me.lblCanThickness = New System.Windows.Forms.Label()
        Me.lblThickness = New System.Windows.Forms.Label()
        Me.lblWeight = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblProv = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblLNAM = New System.Windows.Forms.Label()
        Me.lblfnam = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblPCode = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlJohInformation = New System.Windows.Forms.Panel()
        Me.lblJobInformation = New System.Windows.Forms.Label()
        Me.pnlTemplate = New System.Windows.Forms.Panel()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.pnlDatabaseInformation = New System.Windows.Forms.Panel()
        Me.chkLoadAllText = New System.Windows.Forms.CheckBox()
        Me.pnlUSVariableWidth = New System.Windows.Forms.Panel()
        Me.picFlag = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblDatabaseInformation = New System.Windows.Forms.Label()
        Me.frameCAVariableWidth = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.frameOkCancel = New System.Windows.Forms.Panel()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.frmborder = New System.Windows.Forms.GroupBox()
        Me.shpprogress = New System.Windows.Forms.ProgressBar()
        Me.txtinfo = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dgvFields = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hscGrid = New System.Windows.Forms.HScrollBar()
        Me.ToolTipName1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrameWhichCountry.SuspendLayout()
        Me.frameCharSet.SuspendLayout()
        Me.FrameLanguage.SuspendLayout()
        Me.FrameFirmNameUrnab.SuspendLayout()
        Me.frameUSOnlyColumns.SuspendLayout()
        Me.frameBagBunDMC.SuspendLayout()
        Me.pnlJohInformation.SuspendLayout()
        Me.pnlTemplate.SuspendLayout()
        Me.pnlDatabaseInformation.SuspendLayout()
        Me.pnlUSVariableWidth.SuspendLayout()
        CType(Me.picFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameCAVariableWidth.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.frameOkCancel.SuspendLayout()
        Me.frmborder.SuspendLayout()
        CType(Me.dgvFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdMergeNames
        '
        Me.cmdMergeNames.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMergeNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeNames.ForeColor = System.Drawing.Color.White
        Me.cmdMergeNames.Location = New System.Drawing.Point(284, 79)
        Me.cmdMergeNames.Name = "cmdMergeNames"
        Me.cmdMergeNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeNames.Size = New System.Drawing.Size(28, 21)
        Me.cmdMergeNames.TabIndex = 5
        Me.cmdMergeNames.Text = "..."
        Me.ToolTipName1.SetToolTip(Me.cmdMergeNames, "Click this button to merge name fields.")
        Me.cmdMergeNames.UseVisualStyleBackColor = False
        '
        'cmdMergeAdd1
        '
        Me.cmdMergeAdd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMergeAdd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeAdd1.ForeColor = System.Drawing.Color.White
        Me.cmdMergeAdd1.Location = New System.Drawing.Point(284, 169)
        Me.cmdMergeAdd1.Name = "cmdMergeAdd1"
        Me.cmdMergeAdd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeAdd1.Size = New System.Drawing.Size(28, 21)
        Me.cmdMergeAdd1.TabIndex = 11
        Me.cmdMergeAdd1.Text = "..."
        Me.ToolTipName1.SetToolTip(Me.cmdMergeAdd1, "If your address is more than one field click this button.")
        Me.cmdMergeAdd1.UseVisualStyleBackColor = False
        '
        'chkPCList
        '
        Me.chkPCList.BackColor = System.Drawing.Color.White
        Me.chkPCList.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPCList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPCList.Location = New System.Drawing.Point(11, 352)
        Me.chkPCList.Name = "chkPCList"
        Me.chkPCList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPCList.Size = New System.Drawing.Size(217, 18)
        Me.chkPCList.TabIndex = 104
        Me.chkPCList.Text = "Postal Code List (PCT Only)"
        Me.chkPCList.UseVisualStyleBackColor = False
        '
        'chkExpandAddressFields
        '
        Me.chkExpandAddressFields.BackColor = System.Drawing.Color.White
        Me.chkExpandAddressFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExpandAddressFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExpandAddressFields.Location = New System.Drawing.Point(11, 409)
        Me.chkExpandAddressFields.Name = "chkExpandAddressFields"
        Me.chkExpandAddressFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExpandAddressFields.Size = New System.Drawing.Size(169, 17)
        Me.chkExpandAddressFields.TabIndex = 83
        Me.chkExpandAddressFields.Text = "Expand Address Fields"
        Me.chkExpandAddressFields.UseVisualStyleBackColor = False
        '
        'cmdLaunchSeeds
        '
        Me.cmdLaunchSeeds.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLaunchSeeds.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLaunchSeeds.ForeColor = System.Drawing.Color.White
        Me.cmdLaunchSeeds.Location = New System.Drawing.Point(16, 95)
        Me.cmdLaunchSeeds.Name = "cmdLaunchSeeds"
        Me.cmdLaunchSeeds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLaunchSeeds.Size = New System.Drawing.Size(207, 24)
        Me.cmdLaunchSeeds.TabIndex = 82
        Me.cmdLaunchSeeds.Text = "Seed Records:"
        Me.cmdLaunchSeeds.UseVisualStyleBackColor = False
        '
        'txtSeedRecords
        '
        Me.txtSeedRecords.AcceptsReturn = True
        Me.txtSeedRecords.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeedRecords.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeedRecords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeedRecords.Location = New System.Drawing.Point(16, 122)
        Me.txtSeedRecords.MaxLength = 0
        Me.txtSeedRecords.Name = "txtSeedRecords"
        Me.txtSeedRecords.ReadOnly = True
        Me.txtSeedRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeedRecords.Size = New System.Drawing.Size(207, 21)
        Me.txtSeedRecords.TabIndex = 81
        '
        'FrameWhichCountry
        '
        Me.FrameWhichCountry.BackColor = System.Drawing.Color.White
        Me.FrameWhichCountry.Controls.Add(Me.optInternational)
        Me.FrameWhichCountry.Controls.Add(Me.optCA)
        Me.FrameWhichCountry.Controls.Add(Me.optUS)
        Me.FrameWhichCountry.Controls.Add(Me.lblOtherPercent)
        Me.FrameWhichCountry.Controls.Add(Me.lblUSpercent)
        Me.FrameWhichCountry.Controls.Add(Me.lblCANpercent)
        Me.FrameWhichCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameWhichCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameWhichCountry.Location = New System.Drawing.Point(3, 36)
        Me.FrameWhichCountry.Name = "FrameWhichCountry"
        Me.FrameWhichCountry.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameWhichCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameWhichCountry.Size = New System.Drawing.Size(244, 76)
        Me.FrameWhichCountry.TabIndex = 50
        Me.FrameWhichCountry.TabStop = False
        Me.FrameWhichCountry.Text = "US or Canada"
        '
        'optInternational
        '
        Me.optInternational.BackColor = System.Drawing.Color.White
        Me.optInternational.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInternational.Enabled = False
        Me.optInternational.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInternational.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInternational.Location = New System.Drawing.Point(8, 53)
        Me.optInternational.Name = "optInternational"
        Me.optInternational.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInternational.Size = New System.Drawing.Size(90, 18)
        Me.optInternational.TabIndex = 56
        Me.optInternational.TabStop = True
        Me.optInternational.Text = "International"
        Me.optInternational.UseVisualStyleBackColor = False
        '
        'optCA
        '
        Me.optCA.BackColor = System.Drawing.Color.White
        Me.optCA.Checked = True
        Me.optCA.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCA.Location = New System.Drawing.Point(8, 19)
        Me.optCA.Name = "optCA"
        Me.optCA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCA.Size = New System.Drawing.Size(49, 18)
        Me.optCA.TabIndex = 52
        Me.optCA.TabStop = True
        Me.optCA.Text = "CA"
        Me.optCA.UseVisualStyleBackColor = False
        '
        'optUS
        '
        Me.optUS.BackColor = System.Drawing.Color.White
        Me.optUS.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUS.Enabled = False
        Me.optUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUS.Location = New System.Drawing.Point(8, 35)
        Me.optUS.Name = "optUS"
        Me.optUS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUS.Size = New System.Drawing.Size(49, 18)
        Me.optUS.TabIndex = 51
        Me.optUS.TabStop = True
        Me.optUS.Text = "US"
        Me.optUS.UseVisualStyleBackColor = False
        '
        'lblOtherPercent
        '
        Me.lblOtherPercent.BackColor = System.Drawing.Color.White
        Me.lblOtherPercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOtherPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOtherPercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOtherPercent.Location = New System.Drawing.Point(SAMPLE_SIZE, 51)
        Me.lblOtherPercent.Name = "lblOtherPercent"
        Me.lblOtherPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOtherPercent.Size = New System.Drawing.Size(142, 16)
        Me.lblOtherPercent.TabIndex = 55
        Me.lblOtherPercent.Text = "Other % = "
        '
        'lblUSpercent
        '
        Me.lblUSpercent.BackColor = System.Drawing.Color.White
        Me.lblUSpercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUSpercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUSpercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUSpercent.Location = New System.Drawing.Point(SAMPLE_SIZE, 32)
        Me.lblUSpercent.Name = "lblUSpercent"
        Me.lblUSpercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUSpercent.Size = New System.Drawing.Size(93, 19)
        Me.lblUSpercent.TabIndex = 54
        Me.lblUSpercent.Text = "US % ="
        '
        'lblCANpercent
        '
        Me.lblCANpercent.BackColor = System.Drawing.Color.White
        Me.lblCANpercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCANpercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCANpercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCANpercent.Location = New System.Drawing.Point(SAMPLE_SIZE, 15)
        Me.lblCANpercent.Name = "lblCANpercent"
        Me.lblCANpercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCANpercent.Size = New System.Drawing.Size(93, 19)
        Me.lblCANpercent.TabIndex = 53
        Me.lblCANpercent.Text = "CA % = "
        '
        'cmdAddCustomer
        '
        Me.cmdAddCustomer.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddCustomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddCustomer.ForeColor = System.Drawing.Color.White
        Me.cmdAddCustomer.Location = New System.Drawing.Point(227, 69)
        Me.cmdAddCustomer.Name = "cmdAddCustomer"
        Me.cmdAddCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddCustomer.Size = New System.Drawing.Size(19, 20)
        Me.cmdAddCustomer.TabIndex = 103
        Me.cmdAddCustomer.Text = "+"
        Me.cmdAddCustomer.UseVisualStyleBackColor = False
        '
        'txtJobName
        '
        Me.txtJobName.AcceptsReturn = True
        Me.txtJobName.BackColor = System.Drawing.SystemColors.Window
        Me.txtJobName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJobName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJobName.Location = New System.Drawing.Point(78, 42)
        Me.txtJobName.MaxLength = 0
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJobName.Size = New System.Drawing.Size(145, 21)
        Me.txtJobName.TabIndex = 48
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCustomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCustomer.Location = New System.Drawing.Point(78, 68)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCustomer.Size = New System.Drawing.Size(143, 21)
        Me.cmbCustomer.TabIndex = 46
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(13, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 23)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Name"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(13, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(65, 27)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Customer:"
        '
        'cmdMergeAdd2
        '
        Me.cmdMergeAdd2.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMergeAdd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeAdd2.ForeColor = System.Drawing.Color.White
        Me.cmdMergeAdd2.Location = New System.Drawing.Point(284, 193)
        Me.cmdMergeAdd2.Name = "cmdMergeAdd2"
        Me.cmdMergeAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeAdd2.Size = New System.Drawing.Size(28, 21)
        Me.cmdMergeAdd2.TabIndex = 13
        Me.cmdMergeAdd2.Text = "..."
        Me.ToolTipName1.SetToolTip(Me.cmdMergeAdd2, "If your address is more than one field click this button.")
        Me.cmdMergeAdd2.UseVisualStyleBackColor = False
        '
        'cmdMergeName3
        '
        Me.cmdMergeName3.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMergeName3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeName3.ForeColor = System.Drawing.Color.White
        Me.cmdMergeName3.Location = New System.Drawing.Point(284, 127)
        Me.cmdMergeName3.Name = "cmdMergeName3"
        Me.cmdMergeName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeName3.Size = New System.Drawing.Size(28, 21)
        Me.cmdMergeName3.TabIndex = 9
        Me.cmdMergeName3.Text = "..."
        Me.ToolTipName1.SetToolTip(Me.cmdMergeName3, "Click this button to merge name fields.")
        Me.cmdMergeName3.UseVisualStyleBackColor = False
        '
        'cmdMergeName2
        '
        Me.cmdMergeName2.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMergeName2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeName2.ForeColor = System.Drawing.Color.White
        Me.cmdMergeName2.Location = New System.Drawing.Point(284, 103)
        Me.cmdMergeName2.Name = "cmdMergeName2"
        Me.cmdMergeName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeName2.Size = New System.Drawing.Size(28, 21)
        Me.cmdMergeName2.TabIndex = 7
        Me.cmdMergeName2.Text = "..."
        Me.ToolTipName1.SetToolTip(Me.cmdMergeName2, "Click this button to merge name fields.")
        Me.cmdMergeName2.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(149, 58)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(97, 25)
        Me.cmdDelete.TabIndex = 39
        Me.cmdDelete.TabStop = False
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(3, 58)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(97, 25)
        Me.cmdSaveTemplate.TabIndex = 38
        Me.cmdSaveTemplate.TabStop = False
        Me.cmdSaveTemplate.Text = "&Save"
        Me.cmdSaveTemplate.UseVisualStyleBackColor = False
        '
        'cmbTemplates
        '
        Me.cmbTemplates.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemplates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemplates.Location = New System.Drawing.Point(4, 31)
        Me.cmbTemplates.Name = "cmbTemplates"
        Me.cmbTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemplates.Size = New System.Drawing.Size(242, 21)
        Me.cmbTemplates.TabIndex = 1
        '
        'frameCharSet
        '
        Me.frameCharSet.BackColor = System.Drawing.Color.White
        Me.frameCharSet.Controls.Add(Me.optDos)
        Me.frameCharSet.Controls.Add(Me.optAnsi)
        Me.frameCharSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameCharSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCharSet.Location = New System.Drawing.Point(3, 117)
        Me.frameCharSet.Name = "frameCharSet"
        Me.frameCharSet.Padding = New System.Windows.Forms.Padding(0)
        Me.frameCharSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCharSet.Size = New System.Drawing.Size(244, 65)
        Me.frameCharSet.TabIndex = 36
        Me.frameCharSet.TabStop = False
        Me.frameCharSet.Text = "Files Character Set"
        '
        'optDos
        '
        Me.optDos.BackColor = System.Drawing.Color.White
        Me.optDos.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDos.Location = New System.Drawing.Point(8, 41)
        Me.optDos.Name = "optDos"
        Me.optDos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDos.Size = New System.Drawing.Size(148, 21)
        Me.optDos.TabIndex = 21
        Me.optDos.TabStop = True
        Me.optDos.Text = "Dos (OEM)"
        Me.optDos.UseVisualStyleBackColor = False
        '
        'optAnsi
        '
        Me.optAnsi.BackColor = System.Drawing.Color.White
        Me.optAnsi.Checked = True
        Me.optAnsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAnsi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAnsi.Location = New System.Drawing.Point(8, 19)
        Me.optAnsi.Name = "optAnsi"
        Me.optAnsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAnsi.Size = New System.Drawing.Size(148, 21)
        Me.optAnsi.TabIndex = 20
        Me.optAnsi.TabStop = True
        Me.optAnsi.Text = "Windows (Ansi)"
        Me.optAnsi.UseVisualStyleBackColor = False
        '
        'chkFirstLineHeader
        '
        Me.chkFirstLineHeader.BackColor = System.Drawing.Color.White
        Me.chkFirstLineHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFirstLineHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFirstLineHeader.Location = New System.Drawing.Point(11, 376)
        Me.chkFirstLineHeader.Name = "chkFirstLineHeader"
        Me.chkFirstLineHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFirstLineHeader.Size = New System.Drawing.Size(169, 17)
        Me.chkFirstLineHeader.TabIndex = 0
        Me.chkFirstLineHeader.Text = "Remove Header Row"
        Me.chkFirstLineHeader.UseVisualStyleBackColor = False
        '
        'chkCityProv
        '
        Me.chkCityProv.BackColor = System.Drawing.Color.White
        Me.chkCityProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCityProv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCityProv.Location = New System.Drawing.Point(11, 336)
        Me.chkCityProv.Name = "chkCityProv"
        Me.chkCityProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCityProv.Size = New System.Drawing.Size(217, 17)
        Me.chkCityProv.TabIndex = 19
        Me.chkCityProv.Text = "One Field: City Province"
        Me.chkCityProv.UseVisualStyleBackColor = False
        '
        'chkOneField
        '
        Me.chkOneField.BackColor = System.Drawing.Color.White
        Me.chkOneField.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOneField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOneField.Location = New System.Drawing.Point(11, 320)
        Me.chkOneField.Name = "chkOneField"
        Me.chkOneField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOneField.Size = New System.Drawing.Size(217, 17)
        Me.chkOneField.TabIndex = 18
        Me.chkOneField.Text = "One Field: City Province Postal / ZIP"
        Me.chkOneField.UseVisualStyleBackColor = False
        '
        'optLcase
        '
        Me.optLcase.BackColor = System.Drawing.Color.White
        Me.optLcase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLcase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLcase.Location = New System.Drawing.Point(11, 441)
        Me.optLcase.Name = "optLcase"
        Me.optLcase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLcase.Size = New System.Drawing.Size(260, 19)
        Me.optLcase.TabIndex = 33
        Me.optLcase.TabStop = True
        Me.optLcase.Text = "Convert all addresses to lower case"
        Me.optLcase.UseVisualStyleBackColor = False
        Me.optLcase.Visible = False
        '
        'optUcase
        '
        Me.optUcase.BackColor = System.Drawing.Color.White
        Me.optUcase.Checked = True
        Me.optUcase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUcase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUcase.Location = New System.Drawing.Point(11, 424)
        Me.optUcase.Name = "optUcase"
        Me.optUcase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUcase.Size = New System.Drawing.Size(260, 20)
        Me.optUcase.TabIndex = 32
        Me.optUcase.TabStop = True
        Me.optUcase.Text = "Convert all addresses to UPPER CASE"
        Me.optUcase.UseVisualStyleBackColor = False
        Me.optUcase.Visible = False
        '
        '_lstoptions_27
        '
        Me._lstoptions_27.BackColor = System.Drawing.Color.White
        Me._lstoptions_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_27.Location = New System.Drawing.Point(103, 87)
        Me._lstoptions_27.Name = "_lstoptions_27"
        Me._lstoptions_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_27.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_27.TabIndex = 102
        '
        '_lstoptions_26
        '
        Me._lstoptions_26.BackColor = System.Drawing.Color.White
        Me._lstoptions_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_26.Location = New System.Drawing.Point(103, 55)
        Me._lstoptions_26.Name = "_lstoptions_26"
        Me._lstoptions_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_26.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_26.TabIndex = SAMPLE_SIZE
        '
        '_lstoptions_25
        '
        Me._lstoptions_25.BackColor = System.Drawing.Color.White
        Me._lstoptions_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_25.Location = New System.Drawing.Point(103, 7)
        Me._lstoptions_25.Name = "_lstoptions_25"
        Me._lstoptions_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_25.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_25.TabIndex = 96
        '
        '_lstoptions_24
        '
        Me._lstoptions_24.BackColor = System.Drawing.Color.White
        Me._lstoptions_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_24.Location = New System.Drawing.Point(103, 31)
        Me._lstoptions_24.Name = "_lstoptions_24"
        Me._lstoptions_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_24.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_24.TabIndex = 95
        '
        '_lstoptions_23
        '
        Me._lstoptions_23.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_23.Location = New System.Drawing.Point(103, 114)
        Me._lstoptions_23.Name = "_lstoptions_23"
        Me._lstoptions_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_23.Size = New System.Drawing.Size(57, 21)
        Me._lstoptions_23.TabIndex = 91
        '
        '_lstoptions_22
        '
        Me._lstoptions_22.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_22.Location = New System.Drawing.Point(103, 7)
        Me._lstoptions_22.Name = "_lstoptions_22"
        Me._lstoptions_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_22.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_22.TabIndex = 88
        '
        '_lstoptions_21
        '
        Me._lstoptions_21.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_21.Location = New System.Drawing.Point(103, 34)
        Me._lstoptions_21.Name = "_lstoptions_21"
        Me._lstoptions_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_21.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_21.TabIndex = 90
        '
        '_lstoptions_20
        '
        Me._lstoptions_20.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_20.Location = New System.Drawing.Point(215, 91)
        Me._lstoptions_20.Name = "_lstoptions_20"
        Me._lstoptions_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_20.Size = New System.Drawing.Size(57, 21)
        Me._lstoptions_20.TabIndex = 86
        '
        '_lstoptions_19
        '
        Me._lstoptions_19.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_19.Location = New System.Drawing.Point(103, 91)
        Me._lstoptions_19.Name = "_lstoptions_19"
        Me._lstoptions_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_19.Size = New System.Drawing.Size(57, 21)
        Me._lstoptions_19.TabIndex = 84
        '
        '_lstoptions_18
        '
        Me._lstoptions_18.BackColor = System.Drawing.Color.White
        Me._lstoptions_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_18.Location = New System.Drawing.Point(103, 28)
        Me._lstoptions_18.Name = "_lstoptions_18"
        Me._lstoptions_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_18.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_18.TabIndex = 70
        '
        '_lstoptions_17
        '
        Me._lstoptions_17.BackColor = System.Drawing.Color.White
        Me._lstoptions_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_17.Location = New System.Drawing.Point(103, 3)
        Me._lstoptions_17.Name = "_lstoptions_17"
        Me._lstoptions_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_17.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_17.TabIndex = 71
        '
        '_lstoptions_16
        '
        Me._lstoptions_16.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_16.Location = New System.Drawing.Point(103, 5)
        Me._lstoptions_16.Name = "_lstoptions_16"
        Me._lstoptions_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_16.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_16.TabIndex = 57
        '
        '_lstoptions_15
        '
        Me._lstoptions_15.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_15.Location = New System.Drawing.Point(103, 55)
        Me._lstoptions_15.Name = "_lstoptions_15"
        Me._lstoptions_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_15.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_15.TabIndex = 61
        '
        '_lstoptions_14
        '
        Me._lstoptions_14.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_14.Location = New System.Drawing.Point(103, 27)
        Me._lstoptions_14.Name = "_lstoptions_14"
        Me._lstoptions_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_14.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_14.TabIndex = 59
        '
        '_lstoptions_13
        '
        Me._lstoptions_13.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_13.Location = New System.Drawing.Point(103, 34)
        Me._lstoptions_13.Name = "_lstoptions_13"
        Me._lstoptions_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_13.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_13.TabIndex = 66
        Me._lstoptions_13.Visible = False
        '
        '_lstoptions_12
        '
        Me._lstoptions_12.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_12.Location = New System.Drawing.Point(103, 7)
        Me._lstoptions_12.Name = "_lstoptions_12"
        Me._lstoptions_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_12.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_12.TabIndex = 64
        Me._lstoptions_12.Visible = False
        '
        '_lstoptions_11
        '
        Me._lstoptions_11.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_11.Location = New System.Drawing.Point(467, 183)
        Me._lstoptions_11.Name = "_lstoptions_11"
        Me._lstoptions_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_11.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_11.TabIndex = 80
        '
        '_lstoptions_10
        '
        Me._lstoptions_10.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_10.Location = New System.Drawing.Point(103, 4)
        Me._lstoptions_10.Name = "_lstoptions_10"
        Me._lstoptions_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_10.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_10.TabIndex = 74
        '
        '_lstoptions_9
        '
        Me._lstoptions_9.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_9.Location = New System.Drawing.Point(108, 292)
        Me._lstoptions_9.Name = "_lstoptions_9"
        Me._lstoptions_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_9.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_9.TabIndex = 17
        '
        '_lstoptions_8
        '
        Me._lstoptions_8.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_8.Location = New System.Drawing.Point(108, 103)
        Me._lstoptions_8.Name = "_lstoptions_8"
        Me._lstoptions_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_8.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_8.TabIndex = 6
        '
        '_lstoptions_7
        '
        Me._lstoptions_7.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_7.Location = New System.Drawing.Point(108, 79)
        Me._lstoptions_7.Name = "_lstoptions_7"
        Me._lstoptions_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_7.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_7.TabIndex = 4
        '
        '_lstoptions_6
        '
        Me._lstoptions_6.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_6.Location = New System.Drawing.Point(467, 31)
        Me._lstoptions_6.Name = "_lstoptions_6"
        Me._lstoptions_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_6.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_6.TabIndex = 3
        '
        '_lstoptions_5
        '
        Me._lstoptions_5.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_5.Location = New System.Drawing.Point(108, 36)
        Me._lstoptions_5.Name = "_lstoptions_5"
        Me._lstoptions_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_5.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_5.TabIndex = 2
        '
        '_lstoptions_4
        '
        Me._lstoptions_4.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_4.Location = New System.Drawing.Point(108, 169)
        Me._lstoptions_4.Name = "_lstoptions_4"
        Me._lstoptions_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_4.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_4.TabIndex = 10
        '
        '_lstoptions_3
        '
        Me._lstoptions_3.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_3.Location = New System.Drawing.Point(108, 261)
        Me._lstoptions_3.Name = "_lstoptions_3"
        Me._lstoptions_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_3.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_3.TabIndex = 16
        '
        '_lstoptions_2
        '
        Me._lstoptions_2.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_2.Location = New System.Drawing.Point(108, 232)
        Me._lstoptions_2.Name = "_lstoptions_2"
        Me._lstoptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_2.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_2.TabIndex = 15
        '
        '_lstoptions_1
        '
        Me._lstoptions_1.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_1.IntegralHeight = False
        Me._lstoptions_1.Location = New System.Drawing.Point(108, 193)
        Me._lstoptions_1.Name = "_lstoptions_1"
        Me._lstoptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_1.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_1.TabIndex = 12
        '
        '_lstoptions_0
        '
        Me._lstoptions_0.BackColor = System.Drawing.SystemColors.Window
        Me._lstoptions_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstoptions_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstoptions_0.Location = New System.Drawing.Point(108, 127)
        Me._lstoptions_0.Name = "_lstoptions_0"
        Me._lstoptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstoptions_0.Size = New System.Drawing.Size(169, 21)
        Me._lstoptions_0.TabIndex = 8
        '
        'DBScroll
        '
        Me.DBScroll.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBScroll.Location = New System.Drawing.Point(6, 930)
        Me.DBScroll.Maximum = 109
        Me.DBScroll.Name = "DBScroll"
        Me.DBScroll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBScroll.Size = New System.Drawing.Size(967, 19)
        Me.DBScroll.TabIndex = 23
        Me.DBScroll.TabStop = True
        Me.DBScroll.Visible = False
        '
        'LBFields
        '
        Me.LBFields.BackColor = System.Drawing.SystemColors.Window
        Me.LBFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBFields.Location = New System.Drawing.Point(6, 764)
        Me.LBFields.Name = "LBFields"
        Me.LBFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBFields.Size = New System.Drawing.Size(967, 160)
        Me.LBFields.TabIndex = 22
        Me.LBFields.Visible = False
        '
        'FrameLanguage
        '
        Me.FrameLanguage.BackColor = System.Drawing.Color.White
        Me.FrameLanguage.Controls.Add(Me.txtFrench)
        Me.FrameLanguage.Controls.Add(Me.txtEnglish)
        Me.FrameLanguage.Controls.Add(Me._lstoptions_10)
        Me.FrameLanguage.Controls.Add(Me.Label6)
        Me.FrameLanguage.Controls.Add(Me.Label5)
        Me.FrameLanguage.Controls.Add(Me.Label3)
        Me.FrameLanguage.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameLanguage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameLanguage.Location = New System.Drawing.Point(364, 63)
        Me.FrameLanguage.Name = "FrameLanguage"
        Me.FrameLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLanguage.Size = New System.Drawing.Size(285, 114)
        Me.FrameLanguage.TabIndex = 73
        '
        'txtFrench
        '
        Me.txtFrench.AcceptsReturn = True
        Me.txtFrench.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrench.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrench.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrench.Location = New System.Drawing.Point(103, 63)
        Me.txtFrench.MaxLength = 0
        Me.txtFrench.Name = "txtFrench"
        Me.txtFrench.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrench.Size = New System.Drawing.Size(89, 21)
        Me.txtFrench.TabIndex = 78
        Me.txtFrench.Text = "F"
        '
        'txtEnglish
        '
        Me.txtEnglish.AcceptsReturn = True
        Me.txtEnglish.BackColor = System.Drawing.SystemColors.Window
        Me.txtEnglish.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEnglish.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEnglish.Location = New System.Drawing.Point(103, 38)
        Me.txtEnglish.MaxLength = 0
        Me.txtEnglish.Name = "txtEnglish"
        Me.txtEnglish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEnglish.Size = New System.Drawing.Size(89, 21)
        Me.txtEnglish.TabIndex = 76
        Me.txtEnglish.Text = "E"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(3, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(94, 17)
        Me.Label6.TabIndex = 79
        Me.Label6.Text = "French"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(3, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(94, 18)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "English"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(94, 40)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Language Indicator (optional)"
        '
        'FrameFirmNameUrnab
        '
        Me.FrameFirmNameUrnab.BackColor = System.Drawing.Color.White
        Me.FrameFirmNameUrnab.Controls.Add(Me._lstoptions_27)
        Me.FrameFirmNameUrnab.Controls.Add(Me._lstoptions_17)
        Me.FrameFirmNameUrnab.Controls.Add(Me._lstoptions_26)
        Me.FrameFirmNameUrnab.Controls.Add(Me._lstoptions_18)
        Me.FrameFirmNameUrnab.Controls.Add(Me.lblFirmName)
        Me.FrameFirmNameUrnab.Controls.Add(Me.lblUrbanization)
        Me.FrameFirmNameUrnab.Controls.Add(Me.lblCountyCode)
        Me.FrameFirmNameUrnab.Controls.Add(Me.lblUserFirmCount)
        Me.FrameFirmNameUrnab.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameFirmNameUrnab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFirmNameUrnab.Location = New System.Drawing.Point(364, 63)
        Me.FrameFirmNameUrnab.Name = "FrameFirmNameUrnab"
        Me.FrameFirmNameUrnab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFirmNameUrnab.Size = New System.Drawing.Size(285, 114)
        Me.FrameFirmNameUrnab.TabIndex = 68
        '
        'lblFirmName
        '
        Me.lblFirmName.BackColor = System.Drawing.Color.White
        Me.lblFirmName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFirmName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirmName.Location = New System.Drawing.Point(3, 4)
        Me.lblFirmName.Name = "lblFirmName"
        Me.lblFirmName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFirmName.Size = New System.Drawing.Size(73, 21)
        Me.lblFirmName.TabIndex = 72
        Me.lblFirmName.Text = "Firm Name"
        '
        'lblUrbanization
        '
        Me.lblUrbanization.BackColor = System.Drawing.Color.White
        Me.lblUrbanization.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUrbanization.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUrbanization.Location = New System.Drawing.Point(3, 31)
        Me.lblUrbanization.Name = "lblUrbanization"
        Me.lblUrbanization.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUrbanization.Size = New System.Drawing.Size(73, 21)
        Me.lblUrbanization.TabIndex = 69
        Me.lblUrbanization.Text = "Urbanization"
        '
        'lblCountyCode
        '
        Me.lblCountyCode.BackColor = System.Drawing.Color.White
        Me.lblCountyCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCountyCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCountyCode.Location = New System.Drawing.Point(3, 58)
        Me.lblCountyCode.Name = "lblCountyCode"
        Me.lblCountyCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCountyCode.Size = New System.Drawing.Size(73, 23)
        Me.lblCountyCode.TabIndex = 100
        Me.lblCountyCode.Text = "County Code"
        '
        'lblUserFirmCount
        '
        Me.lblUserFirmCount.BackColor = System.Drawing.Color.White
        Me.lblUserFirmCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserFirmCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserFirmCount.Location = New System.Drawing.Point(3, 86)
        Me.lblUserFirmCount.Name = "lblUserFirmCount"
        Me.lblUserFirmCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserFirmCount.Size = New System.Drawing.Size(73, 21)
        Me.lblUserFirmCount.TabIndex = 101
        Me.lblUserFirmCount.Text = "Firm Count"
        '
        'frameUSOnlyColumns
        '
        Me.frameUSOnlyColumns.BackColor = System.Drawing.Color.White
        Me.frameUSOnlyColumns.Controls.Add(Me._lstoptions_23)
        Me.frameUSOnlyColumns.Controls.Add(Me._lstoptions_20)
        Me.frameUSOnlyColumns.Controls.Add(Me._lstoptions_19)
        Me.frameUSOnlyColumns.Controls.Add(Me._lstoptions_15)
        Me.frameUSOnlyColumns.Controls.Add(Me._lstoptions_14)
        Me.frameUSOnlyColumns.Controls.Add(Me._lstoptions_16)
        Me.frameUSOnlyColumns.Controls.Add(Me.Label1)
        Me.frameUSOnlyColumns.Controls.Add(Me.lblWalk)
        Me.frameUSOnlyColumns.Controls.Add(Me.lblELot)
        Me.frameUSOnlyColumns.Controls.Add(Me.lblCarrierRoute)
        Me.frameUSOnlyColumns.Controls.Add(Me.lblDeliveryPoint)
        Me.frameUSOnlyColumns.Controls.Add(Me.lblZipPLus4)
        Me.frameUSOnlyColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameUSOnlyColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameUSOnlyColumns.Location = New System.Drawing.Point(364, 302)
        Me.frameUSOnlyColumns.Name = "frameUSOnlyColumns"
        Me.frameUSOnlyColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameUSOnlyColumns.Size = New System.Drawing.Size(285, 142)
        Me.frameUSOnlyColumns.TabIndex = 56
        Me.frameUSOnlyColumns.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(90, 17)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Res/Bus"
        '
        'lblWalk
        '
        Me.lblWalk.BackColor = System.Drawing.Color.White
        Me.lblWalk.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWalk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWalk.Location = New System.Drawing.Point(166, 94)
        Me.lblWalk.Name = "lblWalk"
        Me.lblWalk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWalk.Size = New System.Drawing.Size(43, 17)
        Me.lblWalk.TabIndex = 87
        Me.lblWalk.Text = "Walk"
        '
        'lblELot
        '
        Me.lblELot.BackColor = System.Drawing.Color.White
        Me.lblELot.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblELot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblELot.Location = New System.Drawing.Point(6, 94)
        Me.lblELot.Name = "lblELot"
        Me.lblELot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblELot.Size = New System.Drawing.Size(91, 17)
        Me.lblELot.TabIndex = 85
        Me.lblELot.Text = "ELOT"
        '
        'lblCarrierRoute
        '
        Me.lblCarrierRoute.BackColor = System.Drawing.Color.White
        Me.lblCarrierRoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCarrierRoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCarrierRoute.Location = New System.Drawing.Point(6, 58)
        Me.lblCarrierRoute.Name = "lblCarrierRoute"
        Me.lblCarrierRoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCarrierRoute.Size = New System.Drawing.Size(91, 33)
        Me.lblCarrierRoute.TabIndex = 62
        Me.lblCarrierRoute.Text = "Carrier Route"
        '
        'lblDeliveryPoint
        '
        Me.lblDeliveryPoint.BackColor = System.Drawing.Color.White
        Me.lblDeliveryPoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeliveryPoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeliveryPoint.Location = New System.Drawing.Point(6, 27)
        Me.lblDeliveryPoint.Name = "lblDeliveryPoint"
        Me.lblDeliveryPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeliveryPoint.Size = New System.Drawing.Size(91, 30)
        Me.lblDeliveryPoint.TabIndex = 60
        Me.lblDeliveryPoint.Text = "Delivery Point"
        '
        'lblZipPLus4
        '
        Me.lblZipPLus4.BackColor = System.Drawing.Color.White
        Me.lblZipPLus4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZipPLus4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZipPLus4.Location = New System.Drawing.Point(6, 5)
        Me.lblZipPLus4.Name = "lblZipPLus4"
        Me.lblZipPLus4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZipPLus4.Size = New System.Drawing.Size(91, 20)
        Me.lblZipPLus4.TabIndex = 58
        Me.lblZipPLus4.Text = "Zip 4"
        '
        'frameBagBunDMC
        '
        Me.frameBagBunDMC.BackColor = System.Drawing.Color.White
        Me.frameBagBunDMC.Controls.Add(Me._lstoptions_13)
        Me.frameBagBunDMC.Controls.Add(Me._lstoptions_12)
        Me.frameBagBunDMC.Controls.Add(Me.lblDMC)
        Me.frameBagBunDMC.Controls.Add(Me.lblBagBun)
        Me.frameBagBunDMC.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameBagBunDMC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameBagBunDMC.Location = New System.Drawing.Point(364, 302)
        Me.frameBagBunDMC.Name = "frameBagBunDMC"
        Me.frameBagBunDMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameBagBunDMC.Size = New System.Drawing.Size(285, 63)
        Me.frameBagBunDMC.TabIndex = 63
        '
        'lblDMC
        '
        Me.lblDMC.BackColor = System.Drawing.Color.White
        Me.lblDMC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDMC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDMC.Location = New System.Drawing.Point(6, 37)
        Me.lblDMC.Name = "lblDMC"
        Me.lblDMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDMC.Size = New System.Drawing.Size(91, 18)
        Me.lblDMC.TabIndex = 67
        Me.lblDMC.Text = "DMC"
        Me.lblDMC.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDMC.Visible = False
        '
        'lblBagBun
        '
        Me.lblBagBun.BackColor = System.Drawing.Color.White
        Me.lblBagBun.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBagBun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBagBun.Location = New System.Drawing.Point(6, 7)
        Me.lblBagBun.Name = "lblBagBun"
        Me.lblBagBun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBagBun.Size = New System.Drawing.Size(91, 18)
        Me.lblBagBun.TabIndex = 65
        Me.lblBagBun.Text = "BagBun"
        Me.lblBagBun.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblBagBun.Visible = False
        '
        'lblCanWeight
        '
        Me.lblCanWeight.BackColor = System.Drawing.Color.White
        Me.lblCanWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCanWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCanWeight.Location = New System.Drawing.Point(6, 7)
        Me.lblCanWeight.Name = "lblCanWeight"
        Me.lblCanWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCanWeight.Size = New System.Drawing.Size(91, 17)
        Me.lblCanWeight.TabIndex = 98
        Me.lblCanWeight.Text = "Weight g"
        '
        'lblCanThickness
        '
        Me.lblCanThickness.BackColor = System.Drawing.Color.White
        Me.lblCanThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCanThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCanThickness.Location = New System.Drawing.Point(6, 31)
        Me.lblCanThickness.Name = "lblCanThickness"
        Me.lblCanThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCanThickness.Size = New System.Drawing.Size(91, 17)
        Me.lblCanThickness.TabIndex = 97
        Me.lblCanThickness.Text = "Thickness mm"
        '
        'lblThickness
        '
        Me.lblThickness.BackColor = System.Drawing.Color.White
        Me.lblThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblThickness.Location = New System.Drawing.Point(6, 7)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblThickness.Size = New System.Drawing.Size(91, 20)
        Me.lblThickness.TabIndex = 93
        Me.lblThickness.Text = "Thickness In"
        '
        'lblWeight
        '
        Me.lblWeight.BackColor = System.Drawing.Color.White
        Me.lblWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWeight.Location = New System.Drawing.Point(7, 37)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWeight.Size = New System.Drawing.Size(91, 17)
        Me.lblWeight.TabIndex = 92
        Me.lblWeight.Text = "Weight Oz"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(464, 208)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(230, 27)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "(Canada, CAN, CA)"
        '
        'lblProv
        '
        Me.lblProv.BackColor = System.Drawing.Color.White
        Me.lblProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProv.Location = New System.Drawing.Point(11, 264)
        Me.lblProv.Name = "lblProv"
        Me.lblProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProv.Size = New System.Drawing.Size(91, 34)
        Me.lblProv.TabIndex = 31
        Me.lblProv.Text = "Province"
        '
        'lblCity
        '
        Me.lblCity.BackColor = System.Drawing.Color.White
        Me.lblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCity.Location = New System.Drawing.Point(11, 232)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCity.Size = New System.Drawing.Size(91, 34)
        Me.lblCity.TabIndex = 30
        Me.lblCity.Text = "City"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.White
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(8, 79)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(94, 51)
        Me.lblName.TabIndex = 29
        Me.lblName.Text = "Name Fields (optional)"
        '
        'lblLNAM
        '
        Me.lblLNAM.BackColor = System.Drawing.Color.White
        Me.lblLNAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLNAM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLNAM.Location = New System.Drawing.Point(367, 32)
        Me.lblLNAM.Name = "lblLNAM"
        Me.lblLNAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLNAM.Size = New System.Drawing.Size(94, 28)
        Me.lblLNAM.TabIndex = 28
        Me.lblLNAM.Text = "Last Name (optional)"
        '
        'lblfnam
        '
        Me.lblfnam.BackColor = System.Drawing.Color.White
        Me.lblfnam.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblfnam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblfnam.Location = New System.Drawing.Point(8, 36)
        Me.lblfnam.Name = "lblfnam"
        Me.lblfnam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblfnam.Size = New System.Drawing.Size(94, 33)
        Me.lblfnam.TabIndex = 27
        Me.lblfnam.Text = "First Name (optional)"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(11, 169)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(91, 27)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Address"
        '
        'lblPCode
        '
        Me.lblPCode.BackColor = System.Drawing.Color.White
        Me.lblPCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCode.Location = New System.Drawing.Point(10, 292)
        Me.lblPCode.Name = "lblPCode"
        Me.lblPCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPCode.Size = New System.Drawing.Size(92, 34)
        Me.lblPCode.TabIndex = 25
        Me.lblPCode.Text = "Postal / ZIP"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(714, 406)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(201, 17)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Database"
        '
        'pnlJohInformation
        '
        Me.pnlJohInformation.BackColor = System.Drawing.Color.White
        Me.pnlJohInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlJohInformation.Controls.Add(Me.cmdAddCustomer)
        Me.pnlJohInformation.Controls.Add(Me.lblJobInformation)
        Me.pnlJohInformation.Controls.Add(Me.cmbCustomer)
        Me.pnlJohInformation.Controls.Add(Me.txtJobName)
        Me.pnlJohInformation.Controls.Add(Me.Label4)
        Me.pnlJohInformation.Controls.Add(Me.txtSeedRecords)
        Me.pnlJohInformation.Controls.Add(Me.cmdLaunchSeeds)
        Me.pnlJohInformation.Controls.Add(Me.Label8)
        Me.pnlJohInformation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlJohInformation.Location = New System.Drawing.Point(8, 5)
        Me.pnlJohInformation.Name = "pnlJohInformation"
        Me.pnlJohInformation.Size = New System.Drawing.Size(251, 150)
        Me.pnlJohInformation.TabIndex = 105
        '
        'lblJobInformation
        '
        Me.lblJobInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJobInformation.AutoSize = True
        Me.lblJobInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobInformation.Location = New System.Drawing.Point(4, 6)
        Me.lblJobInformation.Name = "lblJobInformation"
        Me.lblJobInformation.Size = New System.Drawing.Size(135, 20)
        Me.lblJobInformation.TabIndex = 0
        Me.lblJobInformation.Text = "Job Information"
        Me.lblJobInformation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTemplate
        '
        Me.pnlTemplate.BackColor = System.Drawing.Color.White
        Me.pnlTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTemplate.Controls.Add(Me.lblTemplate)
        Me.pnlTemplate.Controls.Add(Me.cmdDelete)
        Me.pnlTemplate.Controls.Add(Me.cmbTemplates)
        Me.pnlTemplate.Controls.Add(Me.cmdSaveTemplate)
        Me.pnlTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTemplate.Location = New System.Drawing.Point(8, 158)
        Me.pnlTemplate.Name = "pnlTemplate"
        Me.pnlTemplate.Size = New System.Drawing.Size(251, 90)
        Me.pnlTemplate.TabIndex = 106
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplate.Location = New System.Drawing.Point(3, 5)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(83, 20)
        Me.lblTemplate.TabIndex = 40
        Me.lblTemplate.Text = "Template"
        '
        'pnlDatabaseInformation
        '
        Me.pnlDatabaseInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDatabaseInformation.BackColor = System.Drawing.Color.White
        Me.pnlDatabaseInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDatabaseInformation.Controls.Add(Me.chkLoadAllText)
        Me.pnlDatabaseInformation.Controls.Add(Me.frameUSOnlyColumns)
        Me.pnlDatabaseInformation.Controls.Add(Me.pnlUSVariableWidth)
        Me.pnlDatabaseInformation.Controls.Add(Me.picFlag)
        Me.pnlDatabaseInformation.Controls.Add(Me.Label9)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_11)
        Me.pnlDatabaseInformation.Controls.Add(Me.chkExpandAddressFields)
        Me.pnlDatabaseInformation.Controls.Add(Me.chkPCList)
        Me.pnlDatabaseInformation.Controls.Add(Me.FrameLanguage)
        Me.pnlDatabaseInformation.Controls.Add(Me.FrameFirmNameUrnab)
        Me.pnlDatabaseInformation.Controls.Add(Me.optLcase)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblDatabaseInformation)
        Me.pnlDatabaseInformation.Controls.Add(Me.optUcase)
        Me.pnlDatabaseInformation.Controls.Add(Me.chkFirstLineHeader)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblfnam)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblLNAM)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblName)
        Me.pnlDatabaseInformation.Controls.Add(Me.chkCityProv)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_0)
        Me.pnlDatabaseInformation.Controls.Add(Me.chkOneField)
        Me.pnlDatabaseInformation.Controls.Add(Me.Label10)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_5)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_6)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_7)
        Me.pnlDatabaseInformation.Controls.Add(Me.cmdMergeAdd2)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_8)
        Me.pnlDatabaseInformation.Controls.Add(Me.cmdMergeName3)
        Me.pnlDatabaseInformation.Controls.Add(Me.cmdMergeNames)
        Me.pnlDatabaseInformation.Controls.Add(Me.frameCAVariableWidth)
        Me.pnlDatabaseInformation.Controls.Add(Me.frameBagBunDMC)
        Me.pnlDatabaseInformation.Controls.Add(Me.cmdMergeName2)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_1)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblPCode)
        Me.pnlDatabaseInformation.Controls.Add(Me.cmdMergeAdd1)
        Me.pnlDatabaseInformation.Controls.Add(Me.Label7)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_9)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblCity)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_4)
        Me.pnlDatabaseInformation.Controls.Add(Me.lblProv)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_3)
        Me.pnlDatabaseInformation.Controls.Add(Me._lstoptions_2)
        Me.pnlDatabaseInformation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlDatabaseInformation.Location = New System.Drawing.Point(265, 5)
        Me.pnlDatabaseInformation.Name = "pnlDatabaseInformation"
        Me.pnlDatabaseInformation.Size = New System.Drawing.Size(717, 463)
        Me.pnlDatabaseInformation.TabIndex = 107
        '
        'chkLoadAllText
        '
        Me.chkLoadAllText.BackColor = System.Drawing.Color.White
        Me.chkLoadAllText.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLoadAllText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLoadAllText.Location = New System.Drawing.Point(11, 392)
        Me.chkLoadAllText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLoadAllText.Name = "chkLoadAllText"
        Me.chkLoadAllText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLoadAllText.Size = New System.Drawing.Size(300, 17)
        Me.chkLoadAllText.TabIndex = 106
        Me.chkLoadAllText.Text = "Load all columns as text columns"
        Me.chkLoadAllText.UseVisualStyleBackColor = False
        Me.chkLoadAllText.Visible = False
        '
        'pnlUSVariableWidth
        '
        Me.pnlUSVariableWidth.BackColor = System.Drawing.Color.White
        Me.pnlUSVariableWidth.Controls.Add(Me._lstoptions_22)
        Me.pnlUSVariableWidth.Controls.Add(Me.lblWeight)
        Me.pnlUSVariableWidth.Controls.Add(Me.lblThickness)
        Me.pnlUSVariableWidth.Controls.Add(Me._lstoptions_21)
        Me.pnlUSVariableWidth.Location = New System.Drawing.Point(364, 231)
        Me.pnlUSVariableWidth.Name = "pnlUSVariableWidth"
        Me.pnlUSVariableWidth.Size = New System.Drawing.Size(285, 65)
        Me.pnlUSVariableWidth.TabIndex = 95
        '
        'picFlag
        '
        Me.picFlag.BackColor = System.Drawing.SystemColors.Control
        Me.picFlag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFlag.Cursor = System.Windows.Forms.Cursors.Default
        Me.picFlag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picFlag.Location = New System.Drawing.Point(252, 345)
        Me.picFlag.Name = "picFlag"
        Me.picFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picFlag.Size = New System.Drawing.Size(25, 25)
        Me.picFlag.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFlag.TabIndex = 105
        Me.picFlag.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(370, 183)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(91, 41)
        Me.Label9.TabIndex = 81
        Me.Label9.Text = "Country (optional)"
        '
        'lblDatabaseInformation
        '
        Me.lblDatabaseInformation.AutoSize = True
        Me.lblDatabaseInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabaseInformation.Location = New System.Drawing.Point(3, 6)
        Me.lblDatabaseInformation.Name = "lblDatabaseInformation"
        Me.lblDatabaseInformation.Size = New System.Drawing.Size(184, 20)
        Me.lblDatabaseInformation.TabIndex = 1
        Me.lblDatabaseInformation.Text = "Database Information"
        '
        'frameCAVariableWidth
        '
        Me.frameCAVariableWidth.BackColor = System.Drawing.Color.White
        Me.frameCAVariableWidth.Controls.Add(Me._lstoptions_25)
        Me.frameCAVariableWidth.Controls.Add(Me._lstoptions_24)
        Me.frameCAVariableWidth.Controls.Add(Me.lblCanWeight)
        Me.frameCAVariableWidth.Controls.Add(Me.lblCanThickness)
        Me.frameCAVariableWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameCAVariableWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCAVariableWidth.Location = New System.Drawing.Point(364, 231)
        Me.frameCAVariableWidth.Name = "frameCAVariableWidth"
        Me.frameCAVariableWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCAVariableWidth.Size = New System.Drawing.Size(285, 65)
        Me.frameCAVariableWidth.TabIndex = 94
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.FrameWhichCountry)
        Me.Panel2.Controls.Add(Me.frameCharSet)
        Me.Panel2.Location = New System.Drawing.Point(7, 252)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(252, 187)
        Me.Panel2.TabIndex = 108
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(4, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(140, 20)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "Data Formatting"
        '
        'frameOkCancel
        '
        Me.frameOkCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameOkCancel.BackColor = System.Drawing.Color.White
        Me.frameOkCancel.Controls.Add(Me.OK)
        Me.frameOkCancel.Controls.Add(Me.Cancel)
        Me.frameOkCancel.Controls.Add(Me.frmborder)
        Me.frameOkCancel.Location = New System.Drawing.Point(6, 715)
        Me.frameOkCancel.Name = "frameOkCancel"
        Me.frameOkCancel.Size = New System.Drawing.Size(974, 41)
        Me.frameOkCancel.TabIndex = 109
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.OK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK.ForeColor = System.Drawing.Color.White
        Me.OK.Location = New System.Drawing.Point(860, 7)
        Me.OK.Name = "OK"
        Me.OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OK.Size = New System.Drawing.Size(105, 25)
        Me.OK.TabIndex = 48
        Me.OK.Text = "&OK"
        Me.OK.UseVisualStyleBackColor = False
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.ForeColor = System.Drawing.Color.White
        Me.Cancel.Location = New System.Drawing.Point(741, 7)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel.Size = New System.Drawing.Size(113, 25)
        Me.Cancel.TabIndex = 47
        Me.Cancel.Text = "&Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'frmborder
        '
        Me.frmborder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmborder.BackColor = System.Drawing.Color.White
        Me.frmborder.Controls.Add(Me.shpprogress)
        Me.frmborder.Controls.Add(Me.txtinfo)
        Me.frmborder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmborder.Location = New System.Drawing.Point(6, 3)
        Me.frmborder.Name = "frmborder"
        Me.frmborder.Padding = New System.Windows.Forms.Padding(0)
        Me.frmborder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmborder.Size = New System.Drawing.Size(728, 33)
        Me.frmborder.TabIndex = 46
        Me.frmborder.TabStop = False
        Me.frmborder.Visible = False
        '
        'shpprogress
        '
        Me.shpprogress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.shpprogress.Location = New System.Drawing.Point(11, 8)
        Me.shpprogress.Name = "shpprogress"
        Me.shpprogress.Size = New System.Drawing.Size(714, 18)
        Me.shpprogress.TabIndex = 43
        '
        'txtinfo
        '
        Me.txtinfo.AcceptsReturn = True
        Me.txtinfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtinfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtinfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtinfo.Location = New System.Drawing.Point(8, 8)
        Me.txtinfo.MaxLength = 0
        Me.txtinfo.Name = "txtinfo"
        Me.txtinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtinfo.Size = New System.Drawing.Size(709, 20)
        Me.txtinfo.TabIndex = 42
        Me.txtinfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtinfo.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(7, 451)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(153, 20)
        Me.Label12.TabIndex = 110
        Me.Label12.Text = "Database Preview"
        '
        'dgvFields
        '
        Me.dgvFields.AllowUserToAddRows = False
        Me.dgvFields.AllowUserToDeleteRows = False
        Me.dgvFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFields.ColumnHeadersVisible = False
        Me.dgvFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10})
        Me.dgvFields.Location = New System.Drawing.Point(6, 474)
        Me.dgvFields.MultiSelect = False
        Me.dgvFields.Name = "dgvFields"
        Me.dgvFields.RowHeadersVisible = False
        Me.dgvFields.Size = New System.Drawing.Size(976, 214)
        Me.dgvFields.TabIndex = 111
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column10
        '
        Me.Column10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column10.HeaderText = "Column10"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        ' Set once every column is NotSortable: Mono checks the columns at once, not at EndInit.
        Me.dgvFields.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullColumnSelect
        '
        'hscGrid
        '
        Me.hscGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hscGrid.LargeChange = 1
        Me.hscGrid.Location = New System.Drawing.Point(6, 691)
        Me.hscGrid.Maximum = 10
        Me.hscGrid.Name = "hscGrid"
        Me.hscGrid.Size = New System.Drawing.Size(974, 21)
        Me.hscGrid.TabIndex = 112
        '
        'FormSelectAddress2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(985, 756)
        Me.Controls.Add(Me.hscGrid)
        Me.Controls.Add(Me.dgvFields)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.frameOkCancel)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlDatabaseInformation)
        Me.Controls.Add(Me.pnlTemplate)
        Me.Controls.Add(Me.pnlJohInformation)
        Me.Controls.Add(Me.DBScroll)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LBFields)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(72, 91)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(943, 606)
        Me.Name = "FormSelectAddress2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Address"
        Me.FrameWhichCountry.ResumeLayout(False)
        Me.frameCharSet.ResumeLayout(False)
        Me.FrameLanguage.ResumeLayout(False)
        Me.FrameLanguage.PerformLayout()
        Me.FrameFirmNameUrnab.ResumeLayout(False)
        Me.frameUSOnlyColumns.ResumeLayout(False)
        Me.frameBagBunDMC.ResumeLayout(False)
        Me.pnlJohInformation.ResumeLayout(False)
        Me.pnlJohInformation.PerformLayout()
        Me.pnlTemplate.ResumeLayout(False)
        Me.pnlTemplate.PerformLayout()
        Me.pnlDatabaseInformation.ResumeLayout(False)
        Me.pnlDatabaseInformation.PerformLayout()
        Me.pnlUSVariableWidth.ResumeLayout(False)
        CType(Me.picFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameCAVariableWidth.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.frameOkCancel.ResumeLayout(False)
        Me.frmborder.ResumeLayout(False)
        Me.frmborder.PerformLayout()
        CType(Me.dgvFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
