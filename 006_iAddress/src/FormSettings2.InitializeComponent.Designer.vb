Partial Class FormSettings2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdImportSettings = New System.Windows.Forms.Button
		Me.cmdExportSettings = New System.Windows.Forms.Button
		Me.cmdSave = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.Label11 = New System.Windows.Forms.Label
		Me.tabPageUSSort = New System.Windows.Forms.TabPage
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.cmbUSStarsFirst = New System.Windows.Forms.ComboBox
		Me.txtPalletBreakMark = New System.Windows.Forms.TextBox
		Me.txtContainerBreakMark = New System.Windows.Forms.TextBox
		Me.txtBundleBreakMark = New System.Windows.Forms.TextBox
		Me.chkPalletMark = New System.Windows.Forms.CheckBox
		Me.chkContainerBreak = New System.Windows.Forms.CheckBox
		Me.chkBundleBreak = New System.Windows.Forms.CheckBox
		Me._Label13_1 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.chkEncodeIMB = New System.Windows.Forms.CheckBox
		Me.txtOELstars = New System.Windows.Forms.TextBox
		Me.chkUSBarcodeC128 = New System.Windows.Forms.CheckBox
		Me.chkOELAuto = New System.Windows.Forms.CheckBox
		Me.lblOELstars = New System.Windows.Forms.Label
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.optBundleFirstOnly = New System.Windows.Forms.RadioButton
		Me.optBundleLastOnly = New System.Windows.Forms.RadioButton
		Me.optBundleFirstLast = New System.Windows.Forms.RadioButton
		Me.optBundleALL = New System.Windows.Forms.RadioButton
		Me.tabPageCASort = New System.Windows.Forms.TabPage
		Me.grpTrayPresets = New System.Windows.Forms.GroupBox
		Me.cmdLidsMonoPallet = New System.Windows.Forms.Button
		Me.cmdMaximumMonoPallet = New System.Windows.Forms.Button
		Me.cmdDefaultMonoPallet = New System.Windows.Forms.Button
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.frmPalletDefaults = New System.Windows.Forms.GroupBox
		Me.txtMonotainerMinHeightOutProv = New System.Windows.Forms.TextBox
		Me.txtPalletMinHeightOutProv = New System.Windows.Forms.TextBox
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.txtPalletMinLetterflatainersOutProv = New System.Windows.Forms.TextBox
		Me.txtMonotainerMinLetterflatainersOutProv = New System.Windows.Forms.TextBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.txtPalletMinFlatTubsOutProv = New System.Windows.Forms.TextBox
		Me.txtMonotainerMinFlatTubsOutProv = New System.Windows.Forms.TextBox
		Me.txtPalletMinLetterflatainersInProv = New System.Windows.Forms.TextBox
		Me.txtMonotainerMinLetterflatainersInProv = New System.Windows.Forms.TextBox
		Me.txtPalletMaxLetterflatainers = New System.Windows.Forms.TextBox
		Me.txtMonotainerMaxLetterflatainers = New System.Windows.Forms.TextBox
		Me.txtPalletMaxHeight = New System.Windows.Forms.TextBox
		Me.txtMonotainerMaxHeight = New System.Windows.Forms.TextBox
		Me.txtMonotainerMaxWeight = New System.Windows.Forms.TextBox
		Me.txtPalletMaxWeight = New System.Windows.Forms.TextBox
		Me.txtMonotainerMinHeightInProv = New System.Windows.Forms.TextBox
		Me.txtPalletMinHeightInProv = New System.Windows.Forms.TextBox
		Me.txtMonotainerMaxFlatTubs = New System.Windows.Forms.TextBox
		Me.txtPalletMaxFlatTubs = New System.Windows.Forms.TextBox
		Me.txtMonotainerMinFlatTubsInProv = New System.Windows.Forms.TextBox
		Me.txtPalletMinFlatTubsInProv = New System.Windows.Forms.TextBox
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me._Label10_1 = New System.Windows.Forms.Label
		Me._Label10_0 = New System.Windows.Forms.Label
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me.txtCityBreakString = New System.Windows.Forms.TextBox
		Me.chkSeperateBundleBreakColumn = New System.Windows.Forms.CheckBox
		Me.chkBagBunWithBreak = New System.Windows.Forms.CheckBox
		Me.txtPalletBreakString = New System.Windows.Forms.TextBox
		Me.txtContainerBreakString = New System.Windows.Forms.TextBox
		Me.txtBundleBreakString = New System.Windows.Forms.TextBox
		Me.cmbStarsFirst = New System.Windows.Forms.ComboBox
		Me.Label35 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me._Label13_0 = New System.Windows.Forms.Label
		Me.txtCANumOfStars = New System.Windows.Forms.TextBox
		Me.txtReportMargin = New System.Windows.Forms.TextBox
		Me.chkOELFrontAndEnd = New System.Windows.Forms.CheckBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.txtContainerLeftMarginOffset = New System.Windows.Forms.TextBox
		Me.txtContainerTopMarginOffset = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.tabPageDatapaths = New System.Windows.Forms.TabPage
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.optOEM = New System.Windows.Forms.RadioButton
		Me.optANSI = New System.Windows.Forms.RadioButton
		Me.Frame8 = New System.Windows.Forms.GroupBox
		Me.chkRememberDownload = New System.Windows.Forms.CheckBox
		Me.txtSpecifyDownload = New System.Windows.Forms.TextBox
		Me.cmdBrowseDownload = New System.Windows.Forms.Button
		Me.Label10 = New System.Windows.Forms.Label
		Me.chkRememberImport = New System.Windows.Forms.CheckBox
		Me.txtSpecifyImport = New System.Windows.Forms.TextBox
		Me.cmdBrowseImport = New System.Windows.Forms.Button
		Me.chkRememberExport = New System.Windows.Forms.CheckBox
		Me.txtSpecifyExport = New System.Windows.Forms.TextBox
		Me.cmdBrowseExport = New System.Windows.Forms.Button
		Me.chkRememberPrint = New System.Windows.Forms.CheckBox
		Me.txtSpecifyPrint = New System.Windows.Forms.TextBox
		Me.cmdBrowsePrinting = New System.Windows.Forms.Button
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Frame7 = New System.Windows.Forms.GroupBox
		Me.txtDataPath = New System.Windows.Forms.TextBox
		Me.cmdDataBrowse = New System.Windows.Forms.Button
		Me.txtCurrentData = New System.Windows.Forms.TextBox
		Me.cmdCurrentBrowse = New System.Windows.Forms.Button
		Me.txtFutureData = New System.Windows.Forms.TextBox
		Me.cmdFutureBrowse = New System.Windows.Forms.Button
		Me.txtUSdata = New System.Windows.Forms.TextBox
		Me.cmdBrowseUSData = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.lblUsData = New System.Windows.Forms.Label
		Me.tabPagePreferences = New System.Windows.Forms.TabPage
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.optSpacing200 = New System.Windows.Forms.RadioButton
		Me.optSpacing150 = New System.Windows.Forms.RadioButton
		Me.optSpacing125 = New System.Windows.Forms.RadioButton
		Me.optSpacing100 = New System.Windows.Forms.RadioButton
		Me.Label38 = New System.Windows.Forms.Label
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.chkRememberSeeds = New System.Windows.Forms.CheckBox
		Me.chkFieldsAlwaysAsText = New System.Windows.Forms.CheckBox
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.cmbSaveToCloud = New System.Windows.Forms.ComboBox
		Me.lblUploadToCloud = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.cmbAutoSave = New System.Windows.Forms.ComboBox
		Me.cmbAutoCheckUpdates = New System.Windows.Forms.ComboBox
		Me.cmbSecureTransfer = New System.Windows.Forms.ComboBox
		Me.chkNCOAserver = New System.Windows.Forms.CheckBox
		Me.txtNCOAServer = New System.Windows.Forms.TextBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.cmdGotoAutoSave = New System.Windows.Forms.Button
		Me.chkAutoSaveDelete = New System.Windows.Forms.CheckBox
		Me.txtDays = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.lblAutoSaveDiskSpace = New System.Windows.Forms.Label
		Me.chkAuditTrail = New System.Windows.Forms.CheckBox
		Me.frmLanguage = New System.Windows.Forms.GroupBox
		Me.optFrench = New System.Windows.Forms.RadioButton
		Me.optEnglish = New System.Windows.Forms.RadioButton
		Me.fraWorkPath = New System.Windows.Forms.GroupBox
		Me.cmdSpecifyBrowse = New System.Windows.Forms.Button
		Me.txtSpecifyLocation = New System.Windows.Forms.TextBox
		Me.optWorkPathSpecify = New System.Windows.Forms.RadioButton
		Me.optWorkPathDefault = New System.Windows.Forms.RadioButton
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me.tabPageUSSort.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.tabPageCASort.SuspendLayout()
		Me.grpTrayPresets.SuspendLayout()
		Me.frmPalletDefaults.SuspendLayout()
		Me.Frame9.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.tabPageDatapaths.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame8.SuspendLayout()
		Me.Frame7.SuspendLayout()
		Me.tabPagePreferences.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.frmLanguage.SuspendLayout()
		Me.fraWorkPath.SuspendLayout()
		Me.SSTab1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdImportSettings
		'
		Me.cmdImportSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdImportSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdImportSettings.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdImportSettings.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdImportSettings.ForeColor = System.Drawing.Color.White
		Me.cmdImportSettings.Location = New System.Drawing.Point(134, 405)
		Me.cmdImportSettings.Name = "cmdImportSettings"
		Me.cmdImportSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdImportSettings.Size = New System.Drawing.Size(121, 39)
		Me.cmdImportSettings.TabIndex = 149
		Me.cmdImportSettings.Text = "Import Settings"
		Me.cmdImportSettings.UseVisualStyleBackColor = False
		'
		'cmdExportSettings
		'
		Me.cmdExportSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdExportSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdExportSettings.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExportSettings.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExportSettings.ForeColor = System.Drawing.Color.White
		Me.cmdExportSettings.Location = New System.Drawing.Point(5, 405)
		Me.cmdExportSettings.Name = "cmdExportSettings"
		Me.cmdExportSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExportSettings.Size = New System.Drawing.Size(121, 39)
		Me.cmdExportSettings.TabIndex = 148
		Me.cmdExportSettings.Text = "Export Settings"
		Me.cmdExportSettings.UseVisualStyleBackColor = False
		'
		'cmdSave
		'
		Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSave.ForeColor = System.Drawing.Color.White
		Me.cmdSave.Location = New System.Drawing.Point(263, 405)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(79, 39)
		Me.cmdSave.TabIndex = 150
		Me.cmdSave.Text = "&Save"
		Me.cmdSave.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(350, 405)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(79, 39)
		Me.cmdCancel.TabIndex = 151
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(11, 59)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(81, 25)
		Me.Label11.TabIndex = 73
		Me.Label11.Text = "Stars on the "
		'
		'tabPageUSSort
		'
		Me.tabPageUSSort.BackColor = System.Drawing.Color.White
		Me.tabPageUSSort.Controls.Add(Me.Frame5)
		Me.tabPageUSSort.Controls.Add(Me.Frame4)
		Me.tabPageUSSort.Controls.Add(Me.Frame6)
		Me.tabPageUSSort.Location = New System.Drawing.Point(4, 28)
		Me.tabPageUSSort.Name = "tabPageUSSort"
		Me.tabPageUSSort.Size = New System.Drawing.Size(809, 358)
		Me.tabPageUSSort.TabIndex = 3
		Me.tabPageUSSort.Text = "US Sort"
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.Color.White
		Me.Frame5.Controls.Add(Me.cmbUSStarsFirst)
		Me.Frame5.Controls.Add(Me.txtPalletBreakMark)
		Me.Frame5.Controls.Add(Me.txtContainerBreakMark)
		Me.Frame5.Controls.Add(Me.txtBundleBreakMark)
		Me.Frame5.Controls.Add(Me.chkPalletMark)
		Me.Frame5.Controls.Add(Me.chkContainerBreak)
		Me.Frame5.Controls.Add(Me.chkBundleBreak)
		Me.Frame5.Controls.Add(Me._Label13_1)
		Me.Frame5.Controls.Add(Me.Label34)
		Me.Frame5.Controls.Add(Me.Label33)
		Me.Frame5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(7, 145)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(397, 157)
		Me.Frame5.TabIndex = 106
		Me.Frame5.TabStop = False
		Me.Frame5.Text = "Container / Bundle Markings"
		'
		'cmbUSStarsFirst
		'
		Me.cmbUSStarsFirst.BackColor = System.Drawing.SystemColors.Window
		Me.cmbUSStarsFirst.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbUSStarsFirst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbUSStarsFirst.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbUSStarsFirst.Items.AddRange(New Object() {"Last", "First", "First & Last"})
		Me.cmbUSStarsFirst.Location = New System.Drawing.Point(104, 24)
		Me.cmbUSStarsFirst.Name = "cmbUSStarsFirst"
		Me.cmbUSStarsFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbUSStarsFirst.Size = New System.Drawing.Size(73, 24)
		Me.cmbUSStarsFirst.TabIndex = 116
		'
		'txtPalletBreakMark
		'
		Me.txtPalletBreakMark.AcceptsReturn = True
		Me.txtPalletBreakMark.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletBreakMark.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletBreakMark.Enabled = False
		Me.txtPalletBreakMark.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletBreakMark.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletBreakMark.Location = New System.Drawing.Point(249, 125)
		Me.txtPalletBreakMark.MaxLength = 0
		Me.txtPalletBreakMark.Name = "txtPalletBreakMark"
		Me.txtPalletBreakMark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletBreakMark.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletBreakMark.TabIndex = 113
		'
		'txtContainerBreakMark
		'
		Me.txtContainerBreakMark.AcceptsReturn = True
		Me.txtContainerBreakMark.BackColor = System.Drawing.SystemColors.Window
		Me.txtContainerBreakMark.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContainerBreakMark.Enabled = False
		Me.txtContainerBreakMark.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtContainerBreakMark.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContainerBreakMark.Location = New System.Drawing.Point(249, 99)
		Me.txtContainerBreakMark.MaxLength = 0
		Me.txtContainerBreakMark.Name = "txtContainerBreakMark"
		Me.txtContainerBreakMark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContainerBreakMark.Size = New System.Drawing.Size(41, 21)
		Me.txtContainerBreakMark.TabIndex = 112
		'
		'txtBundleBreakMark
		'
		Me.txtBundleBreakMark.AcceptsReturn = True
		Me.txtBundleBreakMark.BackColor = System.Drawing.SystemColors.Window
		Me.txtBundleBreakMark.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBundleBreakMark.Enabled = False
		Me.txtBundleBreakMark.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBundleBreakMark.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBundleBreakMark.Location = New System.Drawing.Point(249, 75)
		Me.txtBundleBreakMark.MaxLength = 0
		Me.txtBundleBreakMark.Name = "txtBundleBreakMark"
		Me.txtBundleBreakMark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBundleBreakMark.Size = New System.Drawing.Size(41, 21)
		Me.txtBundleBreakMark.TabIndex = 111
		'
		'chkPalletMark
		'
		Me.chkPalletMark.BackColor = System.Drawing.Color.White
		Me.chkPalletMark.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPalletMark.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPalletMark.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPalletMark.Location = New System.Drawing.Point(3, 124)
		Me.chkPalletMark.Name = "chkPalletMark"
		Me.chkPalletMark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPalletMark.Size = New System.Drawing.Size(237, 22)
		Me.chkPalletMark.TabIndex = 109
		Me.chkPalletMark.Text = "Include Pallet Break Mark"
		Me.chkPalletMark.UseVisualStyleBackColor = False
		'
		'chkContainerBreak
		'
		Me.chkContainerBreak.BackColor = System.Drawing.Color.White
		Me.chkContainerBreak.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkContainerBreak.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkContainerBreak.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkContainerBreak.Location = New System.Drawing.Point(3, 99)
		Me.chkContainerBreak.Name = "chkContainerBreak"
		Me.chkContainerBreak.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkContainerBreak.Size = New System.Drawing.Size(237, 20)
		Me.chkContainerBreak.TabIndex = 108
		Me.chkContainerBreak.Text = "Include Container Break Mark"
		Me.chkContainerBreak.UseVisualStyleBackColor = False
		'
		'chkBundleBreak
		'
		Me.chkBundleBreak.BackColor = System.Drawing.Color.White
		Me.chkBundleBreak.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBundleBreak.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBundleBreak.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBundleBreak.Location = New System.Drawing.Point(3, 75)
		Me.chkBundleBreak.Name = "chkBundleBreak"
		Me.chkBundleBreak.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBundleBreak.Size = New System.Drawing.Size(237, 20)
		Me.chkBundleBreak.TabIndex = 107
		Me.chkBundleBreak.Text = "Include Bundle Break Mark"
		Me.chkBundleBreak.UseVisualStyleBackColor = False
		'
		'_Label13_1
		'
		Me._Label13_1.BackColor = System.Drawing.Color.White
		Me._Label13_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label13_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label13_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label13_1.Location = New System.Drawing.Point(183, 23)
		Me._Label13_1.Name = "_Label13_1"
		Me._Label13_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label13_1.Size = New System.Drawing.Size(188, 25)
		Me._Label13_1.TabIndex = 115
		Me._Label13_1.Text = "piece of the bundle/container/pallet"
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.Color.White
		Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label34.Location = New System.Drawing.Point(16, 24)
		Me.Label34.Name = "Label34"
		Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label34.Size = New System.Drawing.Size(81, 25)
		Me.Label34.TabIndex = 114
		Me.Label34.Text = "Break string on "
		'
		'Label33
		'
		Me.Label33.BackColor = System.Drawing.Color.White
		Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label33.Location = New System.Drawing.Point(246, 59)
		Me.Label33.Name = "Label33"
		Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label33.Size = New System.Drawing.Size(148, 17)
		Me.Label33.TabIndex = 110
		Me.Label33.Text = "Mark Indicators"
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.Color.White
		Me.Frame4.Controls.Add(Me.chkEncodeIMB)
		Me.Frame4.Controls.Add(Me.txtOELstars)
		Me.Frame4.Controls.Add(Me.chkUSBarcodeC128)
		Me.Frame4.Controls.Add(Me.chkOELAuto)
		Me.Frame4.Controls.Add(Me.lblOELstars)
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(5, 26)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(399, 113)
		Me.Frame4.TabIndex = 75
		Me.Frame4.TabStop = False
		'
		'chkEncodeIMB
		'
		Me.chkEncodeIMB.BackColor = System.Drawing.Color.White
		Me.chkEncodeIMB.Checked = True
		Me.chkEncodeIMB.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkEncodeIMB.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEncodeIMB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEncodeIMB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEncodeIMB.Location = New System.Drawing.Point(3, 93)
		Me.chkEncodeIMB.Name = "chkEncodeIMB"
		Me.chkEncodeIMB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEncodeIMB.Size = New System.Drawing.Size(289, 17)
		Me.chkEncodeIMB.TabIndex = 9
		Me.chkEncodeIMB.Text = "Save the IMB Barcode as an ENCODED field"
		Me.chkEncodeIMB.UseVisualStyleBackColor = False
		'
		'txtOELstars
		'
		Me.txtOELstars.AcceptsReturn = True
		Me.txtOELstars.BackColor = System.Drawing.SystemColors.Window
		Me.txtOELstars.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOELstars.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOELstars.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOELstars.Location = New System.Drawing.Point(3, 16)
		Me.txtOELstars.MaxLength = 0
		Me.txtOELstars.Name = "txtOELstars"
		Me.txtOELstars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOELstars.Size = New System.Drawing.Size(25, 23)
		Me.txtOELstars.TabIndex = 77
		'
		'chkUSBarcodeC128
		'
		Me.chkUSBarcodeC128.BackColor = System.Drawing.Color.White
		Me.chkUSBarcodeC128.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUSBarcodeC128.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUSBarcodeC128.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUSBarcodeC128.Location = New System.Drawing.Point(3, 69)
		Me.chkUSBarcodeC128.Name = "chkUSBarcodeC128"
		Me.chkUSBarcodeC128.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUSBarcodeC128.Size = New System.Drawing.Size(337, 17)
		Me.chkUSBarcodeC128.TabIndex = 54
		Me.chkUSBarcodeC128.Text = "Use Code 128 Barcodes for Tray Labels"
		Me.chkUSBarcodeC128.UseVisualStyleBackColor = False
		'
		'chkOELAuto
		'
		Me.chkOELAuto.BackColor = System.Drawing.Color.White
		Me.chkOELAuto.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkOELAuto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkOELAuto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOELAuto.Location = New System.Drawing.Point(3, 45)
		Me.chkOELAuto.Name = "chkOELAuto"
		Me.chkOELAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkOELAuto.Size = New System.Drawing.Size(337, 18)
		Me.chkOELAuto.TabIndex = 53
		Me.chkOELAuto.Text = "Include **AUTO at the beginning of automation OEL lines"
		Me.chkOELAuto.UseVisualStyleBackColor = False
		'
		'lblOELstars
		'
		Me.lblOELstars.BackColor = System.Drawing.Color.White
		Me.lblOELstars.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOELstars.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOELstars.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOELstars.Location = New System.Drawing.Point(35, 16)
		Me.lblOELstars.Name = "lblOELstars"
		Me.lblOELstars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOELstars.Size = New System.Drawing.Size(337, 17)
		Me.lblOELstars.TabIndex = 52
		Me.lblOELstars.Text = "Number of Stars in front of the Optional Endorsement Line"
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.Color.White
		Me.Frame6.Controls.Add(Me.optBundleFirstOnly)
		Me.Frame6.Controls.Add(Me.optBundleLastOnly)
		Me.Frame6.Controls.Add(Me.optBundleFirstLast)
		Me.Frame6.Controls.Add(Me.optBundleALL)
		Me.Frame6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame6.Location = New System.Drawing.Point(410, 26)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(378, 120)
		Me.Frame6.TabIndex = 76
		Me.Frame6.TabStop = False
		Me.Frame6.Text = "Optional Endorsement Line on Bundles"
		'
		'optBundleFirstOnly
		'
		Me.optBundleFirstOnly.BackColor = System.Drawing.Color.White
		Me.optBundleFirstOnly.Checked = True
		Me.optBundleFirstOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBundleFirstOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optBundleFirstOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBundleFirstOnly.Location = New System.Drawing.Point(8, 16)
		Me.optBundleFirstOnly.Name = "optBundleFirstOnly"
		Me.optBundleFirstOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBundleFirstOnly.Size = New System.Drawing.Size(345, 25)
		Me.optBundleFirstOnly.TabIndex = 55
		Me.optBundleFirstOnly.TabStop = True
		Me.optBundleFirstOnly.Text = "Place on the First Piece of every Bundle"
		Me.optBundleFirstOnly.UseVisualStyleBackColor = False
		'
		'optBundleLastOnly
		'
		Me.optBundleLastOnly.BackColor = System.Drawing.Color.White
		Me.optBundleLastOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBundleLastOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optBundleLastOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBundleLastOnly.Location = New System.Drawing.Point(8, 40)
		Me.optBundleLastOnly.Name = "optBundleLastOnly"
		Me.optBundleLastOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBundleLastOnly.Size = New System.Drawing.Size(345, 25)
		Me.optBundleLastOnly.TabIndex = 56
		Me.optBundleLastOnly.TabStop = True
		Me.optBundleLastOnly.Text = "Place on the Last Piece of every Bundle"
		Me.optBundleLastOnly.UseVisualStyleBackColor = False
		'
		'optBundleFirstLast
		'
		Me.optBundleFirstLast.BackColor = System.Drawing.Color.White
		Me.optBundleFirstLast.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBundleFirstLast.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optBundleFirstLast.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBundleFirstLast.Location = New System.Drawing.Point(8, 64)
		Me.optBundleFirstLast.Name = "optBundleFirstLast"
		Me.optBundleFirstLast.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBundleFirstLast.Size = New System.Drawing.Size(361, 25)
		Me.optBundleFirstLast.TabIndex = 57
		Me.optBundleFirstLast.TabStop = True
		Me.optBundleFirstLast.Text = "Place on the First and the Last Piece of every Bundle"
		Me.optBundleFirstLast.UseVisualStyleBackColor = False
		'
		'optBundleALL
		'
		Me.optBundleALL.BackColor = System.Drawing.Color.White
		Me.optBundleALL.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBundleALL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optBundleALL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBundleALL.Location = New System.Drawing.Point(8, 88)
		Me.optBundleALL.Name = "optBundleALL"
		Me.optBundleALL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBundleALL.Size = New System.Drawing.Size(345, 25)
		Me.optBundleALL.TabIndex = 58
		Me.optBundleALL.TabStop = True
		Me.optBundleALL.Text = "Place on every Piece in the Bundle"
		Me.optBundleALL.UseVisualStyleBackColor = False
		'
		'tabPageCASort
		'
		Me.tabPageCASort.BackColor = System.Drawing.Color.White
		Me.tabPageCASort.Controls.Add(Me.grpTrayPresets)
		Me.tabPageCASort.Controls.Add(Me.Label17)
		Me.tabPageCASort.Controls.Add(Me.Label36)
		Me.tabPageCASort.Controls.Add(Me.frmPalletDefaults)
		Me.tabPageCASort.Controls.Add(Me.Frame9)
		Me.tabPageCASort.Controls.Add(Me.txtCANumOfStars)
		Me.tabPageCASort.Controls.Add(Me.txtReportMargin)
		Me.tabPageCASort.Controls.Add(Me.chkOELFrontAndEnd)
		Me.tabPageCASort.Controls.Add(Me.Frame1)
		Me.tabPageCASort.Location = New System.Drawing.Point(4, 28)
		Me.tabPageCASort.Name = "tabPageCASort"
		Me.tabPageCASort.Size = New System.Drawing.Size(809, 358)
		Me.tabPageCASort.TabIndex = 2
		Me.tabPageCASort.Text = "CA Sort"
		'
		'grpTrayPresets
		'
		Me.grpTrayPresets.Controls.Add(Me.cmdLidsMonoPallet)
		Me.grpTrayPresets.Controls.Add(Me.cmdMaximumMonoPallet)
		Me.grpTrayPresets.Controls.Add(Me.cmdDefaultMonoPallet)
		Me.grpTrayPresets.Location = New System.Drawing.Point(409, 302)
		Me.grpTrayPresets.Name = "grpTrayPresets"
		Me.grpTrayPresets.Size = New System.Drawing.Size(384, 53)
		Me.grpTrayPresets.TabIndex = 147
		Me.grpTrayPresets.TabStop = False
		Me.grpTrayPresets.Text = "Presets"
		'
		'cmdLidsMonoPallet
		'
		Me.cmdLidsMonoPallet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdLidsMonoPallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdLidsMonoPallet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLidsMonoPallet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdLidsMonoPallet.ForeColor = System.Drawing.Color.White
		Me.cmdLidsMonoPallet.Location = New System.Drawing.Point(4, 19)
		Me.cmdLidsMonoPallet.Name = "cmdLidsMonoPallet"
		Me.cmdLidsMonoPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLidsMonoPallet.Size = New System.Drawing.Size(121, 28)
		Me.cmdLidsMonoPallet.TabIndex = 147
		Me.cmdLidsMonoPallet.Text = "With Lids"
		Me.cmdLidsMonoPallet.UseVisualStyleBackColor = False
		'
		'cmdMaximumMonoPallet
		'
		Me.cmdMaximumMonoPallet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdMaximumMonoPallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdMaximumMonoPallet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMaximumMonoPallet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdMaximumMonoPallet.ForeColor = System.Drawing.Color.White
		Me.cmdMaximumMonoPallet.Location = New System.Drawing.Point(258, 19)
		Me.cmdMaximumMonoPallet.Name = "cmdMaximumMonoPallet"
		Me.cmdMaximumMonoPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMaximumMonoPallet.Size = New System.Drawing.Size(121, 28)
		Me.cmdMaximumMonoPallet.TabIndex = 149
		Me.cmdMaximumMonoPallet.Text = "Maximum"
		Me.cmdMaximumMonoPallet.UseVisualStyleBackColor = False
		'
		'cmdDefaultMonoPallet
		'
		Me.cmdDefaultMonoPallet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdDefaultMonoPallet.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDefaultMonoPallet.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDefaultMonoPallet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDefaultMonoPallet.ForeColor = System.Drawing.Color.White
		Me.cmdDefaultMonoPallet.Location = New System.Drawing.Point(131, 19)
		Me.cmdDefaultMonoPallet.Name = "cmdDefaultMonoPallet"
		Me.cmdDefaultMonoPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDefaultMonoPallet.Size = New System.Drawing.Size(121, 28)
		Me.cmdDefaultMonoPallet.TabIndex = 148
		Me.cmdDefaultMonoPallet.Text = "Default"
		Me.cmdDefaultMonoPallet.UseVisualStyleBackColor = False
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.White
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(20, 176)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(156, 18)
		Me.Label17.TabIndex = 86
		Me.Label17.Text = "OEL Number of stars"
		'
		'Label36
		'
		Me.Label36.BackColor = System.Drawing.Color.White
		Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label36.Location = New System.Drawing.Point(20, 206)
		Me.Label36.Name = "Label36"
		Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label36.Size = New System.Drawing.Size(156, 17)
		Me.Label36.TabIndex = 94
		Me.Label36.Text = "Text Report Margin "
		'
		'frmPalletDefaults
		'
		Me.frmPalletDefaults.BackColor = System.Drawing.Color.White
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMinHeightOutProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMinHeightOutProv)
		Me.frmPalletDefaults.Controls.Add(Me.Label37)
		Me.frmPalletDefaults.Controls.Add(Me.Label29)
		Me.frmPalletDefaults.Controls.Add(Me.Label13)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMinLetterflatainersOutProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMinLetterflatainersOutProv)
		Me.frmPalletDefaults.Controls.Add(Me.Label12)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMinFlatTubsOutProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMinFlatTubsOutProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMinLetterflatainersInProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMinLetterflatainersInProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMaxLetterflatainers)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMaxLetterflatainers)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMaxHeight)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMaxHeight)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMaxWeight)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMaxWeight)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMinHeightInProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMinHeightInProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMaxFlatTubs)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMaxFlatTubs)
		Me.frmPalletDefaults.Controls.Add(Me.txtMonotainerMinFlatTubsInProv)
		Me.frmPalletDefaults.Controls.Add(Me.txtPalletMinFlatTubsInProv)
		Me.frmPalletDefaults.Controls.Add(Me.Label23)
		Me.frmPalletDefaults.Controls.Add(Me.Label22)
		Me.frmPalletDefaults.Controls.Add(Me.Label24)
		Me.frmPalletDefaults.Controls.Add(Me.Label32)
		Me.frmPalletDefaults.Controls.Add(Me.Label31)
		Me.frmPalletDefaults.Controls.Add(Me.Label30)
		Me.frmPalletDefaults.Controls.Add(Me.Label28)
		Me.frmPalletDefaults.Controls.Add(Me.Label27)
		Me.frmPalletDefaults.Controls.Add(Me.Label26)
		Me.frmPalletDefaults.Controls.Add(Me.Label18)
		Me.frmPalletDefaults.Controls.Add(Me._Label10_1)
		Me.frmPalletDefaults.Controls.Add(Me._Label10_0)
		Me.frmPalletDefaults.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frmPalletDefaults.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmPalletDefaults.Location = New System.Drawing.Point(409, 3)
		Me.frmPalletDefaults.Name = "frmPalletDefaults"
		Me.frmPalletDefaults.Padding = New System.Windows.Forms.Padding(0)
		Me.frmPalletDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmPalletDefaults.Size = New System.Drawing.Size(384, 293)
		Me.frmPalletDefaults.TabIndex = 78
		Me.frmPalletDefaults.TabStop = False
		Me.frmPalletDefaults.Text = "Pallet/Monotainer Defaults"
		'
		'txtMonotainerMinHeightOutProv
		'
		Me.txtMonotainerMinHeightOutProv.AcceptsReturn = True
		Me.txtMonotainerMinHeightOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMinHeightOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMinHeightOutProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMinHeightOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMinHeightOutProv.Location = New System.Drawing.Point(292, 214)
		Me.txtMonotainerMinHeightOutProv.MaxLength = 0
		Me.txtMonotainerMinHeightOutProv.Name = "txtMonotainerMinHeightOutProv"
		Me.txtMonotainerMinHeightOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMinHeightOutProv.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMinHeightOutProv.TabIndex = 139
		'
		'txtPalletMinHeightOutProv
		'
		Me.txtPalletMinHeightOutProv.AcceptsReturn = True
		Me.txtPalletMinHeightOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMinHeightOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMinHeightOutProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMinHeightOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMinHeightOutProv.Location = New System.Drawing.Point(224, 214)
		Me.txtPalletMinHeightOutProv.MaxLength = 0
		Me.txtPalletMinHeightOutProv.Name = "txtPalletMinHeightOutProv"
		Me.txtPalletMinHeightOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMinHeightOutProv.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMinHeightOutProv.TabIndex = 138
		'
		'Label37
		'
		Me.Label37.BackColor = System.Drawing.Color.White
		Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label37.Location = New System.Drawing.Point(3, 218)
		Me.Label37.Name = "Label37"
		Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label37.Size = New System.Drawing.Size(215, 13)
		Me.Label37.TabIndex = 134
		Me.Label37.Text = "Minimum Height non-Local (Brick Pile)"
		Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label29
		'
		Me.Label29.BackColor = System.Drawing.Color.White
		Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label29.Location = New System.Drawing.Point(339, 243)
		Me.Label29.Name = "Label29"
		Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label29.Size = New System.Drawing.Size(26, 13)
		Me.Label29.TabIndex = 133
		Me.Label29.Text = "mm"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.White
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(3, 68)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(215, 13)
		Me.Label13.TabIndex = 132
		Me.Label13.Text = "Minimum Letterflatainers out of Province"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtPalletMinLetterflatainersOutProv
		'
		Me.txtPalletMinLetterflatainersOutProv.AcceptsReturn = True
		Me.txtPalletMinLetterflatainersOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMinLetterflatainersOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMinLetterflatainersOutProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMinLetterflatainersOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMinLetterflatainersOutProv.Location = New System.Drawing.Point(225, 64)
		Me.txtPalletMinLetterflatainersOutProv.MaxLength = 0
		Me.txtPalletMinLetterflatainersOutProv.Name = "txtPalletMinLetterflatainersOutProv"
		Me.txtPalletMinLetterflatainersOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMinLetterflatainersOutProv.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMinLetterflatainersOutProv.TabIndex = 125
		'
		'txtMonotainerMinLetterflatainersOutProv
		'
		Me.txtMonotainerMinLetterflatainersOutProv.AcceptsReturn = True
		Me.txtMonotainerMinLetterflatainersOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMinLetterflatainersOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMinLetterflatainersOutProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMinLetterflatainersOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMinLetterflatainersOutProv.Location = New System.Drawing.Point(292, 64)
		Me.txtMonotainerMinLetterflatainersOutProv.MaxLength = 0
		Me.txtMonotainerMinLetterflatainersOutProv.Name = "txtMonotainerMinLetterflatainersOutProv"
		Me.txtMonotainerMinLetterflatainersOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMinLetterflatainersOutProv.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMinLetterflatainersOutProv.TabIndex = 126
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.White
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(3, 143)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(215, 13)
		Me.Label12.TabIndex = 129
		Me.Label12.Text = "Minimum Flat Tubs out of Province"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtPalletMinFlatTubsOutProv
		'
		Me.txtPalletMinFlatTubsOutProv.AcceptsReturn = True
		Me.txtPalletMinFlatTubsOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMinFlatTubsOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMinFlatTubsOutProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMinFlatTubsOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMinFlatTubsOutProv.Location = New System.Drawing.Point(224, 139)
		Me.txtPalletMinFlatTubsOutProv.MaxLength = 0
		Me.txtPalletMinFlatTubsOutProv.Name = "txtPalletMinFlatTubsOutProv"
		Me.txtPalletMinFlatTubsOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMinFlatTubsOutProv.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMinFlatTubsOutProv.TabIndex = 131
		'
		'txtMonotainerMinFlatTubsOutProv
		'
		Me.txtMonotainerMinFlatTubsOutProv.AcceptsReturn = True
		Me.txtMonotainerMinFlatTubsOutProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMinFlatTubsOutProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMinFlatTubsOutProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMinFlatTubsOutProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMinFlatTubsOutProv.Location = New System.Drawing.Point(292, 139)
		Me.txtMonotainerMinFlatTubsOutProv.MaxLength = 0
		Me.txtMonotainerMinFlatTubsOutProv.Name = "txtMonotainerMinFlatTubsOutProv"
		Me.txtMonotainerMinFlatTubsOutProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMinFlatTubsOutProv.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMinFlatTubsOutProv.TabIndex = 132
		'
		'txtPalletMinLetterflatainersInProv
		'
		Me.txtPalletMinLetterflatainersInProv.AcceptsReturn = True
		Me.txtPalletMinLetterflatainersInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMinLetterflatainersInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMinLetterflatainersInProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMinLetterflatainersInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMinLetterflatainersInProv.Location = New System.Drawing.Point(225, 39)
		Me.txtPalletMinLetterflatainersInProv.MaxLength = 0
		Me.txtPalletMinLetterflatainersInProv.Name = "txtPalletMinLetterflatainersInProv"
		Me.txtPalletMinLetterflatainersInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMinLetterflatainersInProv.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMinLetterflatainersInProv.TabIndex = 123
		'
		'txtMonotainerMinLetterflatainersInProv
		'
		Me.txtMonotainerMinLetterflatainersInProv.AcceptsReturn = True
		Me.txtMonotainerMinLetterflatainersInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMinLetterflatainersInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMinLetterflatainersInProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMinLetterflatainersInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMinLetterflatainersInProv.Location = New System.Drawing.Point(292, 39)
		Me.txtMonotainerMinLetterflatainersInProv.MaxLength = 0
		Me.txtMonotainerMinLetterflatainersInProv.Name = "txtMonotainerMinLetterflatainersInProv"
		Me.txtMonotainerMinLetterflatainersInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMinLetterflatainersInProv.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMinLetterflatainersInProv.TabIndex = 124
		'
		'txtPalletMaxLetterflatainers
		'
		Me.txtPalletMaxLetterflatainers.AcceptsReturn = True
		Me.txtPalletMaxLetterflatainers.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMaxLetterflatainers.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMaxLetterflatainers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMaxLetterflatainers.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMaxLetterflatainers.Location = New System.Drawing.Point(225, 89)
		Me.txtPalletMaxLetterflatainers.MaxLength = 0
		Me.txtPalletMaxLetterflatainers.Name = "txtPalletMaxLetterflatainers"
		Me.txtPalletMaxLetterflatainers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMaxLetterflatainers.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMaxLetterflatainers.TabIndex = 127
		'
		'txtMonotainerMaxLetterflatainers
		'
		Me.txtMonotainerMaxLetterflatainers.AcceptsReturn = True
		Me.txtMonotainerMaxLetterflatainers.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMaxLetterflatainers.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMaxLetterflatainers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMaxLetterflatainers.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMaxLetterflatainers.Location = New System.Drawing.Point(292, 89)
		Me.txtMonotainerMaxLetterflatainers.MaxLength = 0
		Me.txtMonotainerMaxLetterflatainers.Name = "txtMonotainerMaxLetterflatainers"
		Me.txtMonotainerMaxLetterflatainers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMaxLetterflatainers.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMaxLetterflatainers.TabIndex = 128
		'
		'txtPalletMaxHeight
		'
		Me.txtPalletMaxHeight.AcceptsReturn = True
		Me.txtPalletMaxHeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMaxHeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMaxHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMaxHeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMaxHeight.Location = New System.Drawing.Point(224, 239)
		Me.txtPalletMaxHeight.MaxLength = 0
		Me.txtPalletMaxHeight.Name = "txtPalletMaxHeight"
		Me.txtPalletMaxHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMaxHeight.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMaxHeight.TabIndex = 140
		'
		'txtMonotainerMaxHeight
		'
		Me.txtMonotainerMaxHeight.AcceptsReturn = True
		Me.txtMonotainerMaxHeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMaxHeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMaxHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMaxHeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMaxHeight.Location = New System.Drawing.Point(292, 239)
		Me.txtMonotainerMaxHeight.MaxLength = 0
		Me.txtMonotainerMaxHeight.Name = "txtMonotainerMaxHeight"
		Me.txtMonotainerMaxHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMaxHeight.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMaxHeight.TabIndex = 141
		'
		'txtMonotainerMaxWeight
		'
		Me.txtMonotainerMaxWeight.AcceptsReturn = True
		Me.txtMonotainerMaxWeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMaxWeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMaxWeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMaxWeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMaxWeight.Location = New System.Drawing.Point(292, 264)
		Me.txtMonotainerMaxWeight.MaxLength = 0
		Me.txtMonotainerMaxWeight.Name = "txtMonotainerMaxWeight"
		Me.txtMonotainerMaxWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMaxWeight.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMaxWeight.TabIndex = 143
		'
		'txtPalletMaxWeight
		'
		Me.txtPalletMaxWeight.AcceptsReturn = True
		Me.txtPalletMaxWeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMaxWeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMaxWeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMaxWeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMaxWeight.Location = New System.Drawing.Point(224, 264)
		Me.txtPalletMaxWeight.MaxLength = 0
		Me.txtPalletMaxWeight.Name = "txtPalletMaxWeight"
		Me.txtPalletMaxWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMaxWeight.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMaxWeight.TabIndex = 142
		'
		'txtMonotainerMinHeightInProv
		'
		Me.txtMonotainerMinHeightInProv.AcceptsReturn = True
		Me.txtMonotainerMinHeightInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMinHeightInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMinHeightInProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMinHeightInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMinHeightInProv.Location = New System.Drawing.Point(292, 189)
		Me.txtMonotainerMinHeightInProv.MaxLength = 0
		Me.txtMonotainerMinHeightInProv.Name = "txtMonotainerMinHeightInProv"
		Me.txtMonotainerMinHeightInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMinHeightInProv.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMinHeightInProv.TabIndex = 137
		'
		'txtPalletMinHeightInProv
		'
		Me.txtPalletMinHeightInProv.AcceptsReturn = True
		Me.txtPalletMinHeightInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMinHeightInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMinHeightInProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMinHeightInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMinHeightInProv.Location = New System.Drawing.Point(225, 189)
		Me.txtPalletMinHeightInProv.MaxLength = 0
		Me.txtPalletMinHeightInProv.Name = "txtPalletMinHeightInProv"
		Me.txtPalletMinHeightInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMinHeightInProv.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMinHeightInProv.TabIndex = 136
		'
		'txtMonotainerMaxFlatTubs
		'
		Me.txtMonotainerMaxFlatTubs.AcceptsReturn = True
		Me.txtMonotainerMaxFlatTubs.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMaxFlatTubs.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMaxFlatTubs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMaxFlatTubs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMaxFlatTubs.Location = New System.Drawing.Point(292, 164)
		Me.txtMonotainerMaxFlatTubs.MaxLength = 0
		Me.txtMonotainerMaxFlatTubs.Name = "txtMonotainerMaxFlatTubs"
		Me.txtMonotainerMaxFlatTubs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMaxFlatTubs.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMaxFlatTubs.TabIndex = 135
		'
		'txtPalletMaxFlatTubs
		'
		Me.txtPalletMaxFlatTubs.AcceptsReturn = True
		Me.txtPalletMaxFlatTubs.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMaxFlatTubs.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMaxFlatTubs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMaxFlatTubs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMaxFlatTubs.Location = New System.Drawing.Point(225, 164)
		Me.txtPalletMaxFlatTubs.MaxLength = 0
		Me.txtPalletMaxFlatTubs.Name = "txtPalletMaxFlatTubs"
		Me.txtPalletMaxFlatTubs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMaxFlatTubs.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMaxFlatTubs.TabIndex = 134
		'
		'txtMonotainerMinFlatTubsInProv
		'
		Me.txtMonotainerMinFlatTubsInProv.AcceptsReturn = True
		Me.txtMonotainerMinFlatTubsInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtMonotainerMinFlatTubsInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMonotainerMinFlatTubsInProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMonotainerMinFlatTubsInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMonotainerMinFlatTubsInProv.Location = New System.Drawing.Point(292, 114)
		Me.txtMonotainerMinFlatTubsInProv.MaxLength = 0
		Me.txtMonotainerMinFlatTubsInProv.Name = "txtMonotainerMinFlatTubsInProv"
		Me.txtMonotainerMinFlatTubsInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMonotainerMinFlatTubsInProv.Size = New System.Drawing.Size(41, 21)
		Me.txtMonotainerMinFlatTubsInProv.TabIndex = 130
		'
		'txtPalletMinFlatTubsInProv
		'
		Me.txtPalletMinFlatTubsInProv.AcceptsReturn = True
		Me.txtPalletMinFlatTubsInProv.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletMinFlatTubsInProv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletMinFlatTubsInProv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletMinFlatTubsInProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletMinFlatTubsInProv.Location = New System.Drawing.Point(225, 114)
		Me.txtPalletMinFlatTubsInProv.MaxLength = 0
		Me.txtPalletMinFlatTubsInProv.Name = "txtPalletMinFlatTubsInProv"
		Me.txtPalletMinFlatTubsInProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletMinFlatTubsInProv.Size = New System.Drawing.Size(41, 21)
		Me.txtPalletMinFlatTubsInProv.TabIndex = 129
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.Color.White
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label23.Location = New System.Drawing.Point(3, 43)
		Me.Label23.Name = "Label23"
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(215, 13)
		Me.Label23.TabIndex = 126
		Me.Label23.Text = "Minimum Letterflatainers in Province"
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.Color.White
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.Location = New System.Drawing.Point(3, 93)
		Me.Label22.Name = "Label22"
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(215, 13)
		Me.Label22.TabIndex = 125
		Me.Label22.Text = "Maximum Letterflatainers"
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label24
		'
		Me.Label24.BackColor = System.Drawing.Color.White
		Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label24.Location = New System.Drawing.Point(3, 243)
		Me.Label24.Name = "Label24"
		Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label24.Size = New System.Drawing.Size(215, 13)
		Me.Label24.TabIndex = 119
		Me.Label24.Text = "Maximum Height (Brick Pile)"
		Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.Color.White
		Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label32.Location = New System.Drawing.Point(339, 218)
		Me.Label32.Name = "Label32"
		Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label32.Size = New System.Drawing.Size(26, 13)
		Me.Label32.TabIndex = 97
		Me.Label32.Text = "mm"
		'
		'Label31
		'
		Me.Label31.BackColor = System.Drawing.Color.White
		Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label31.Location = New System.Drawing.Point(339, 193)
		Me.Label31.Name = "Label31"
		Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label31.Size = New System.Drawing.Size(26, 13)
		Me.Label31.TabIndex = 96
		Me.Label31.Text = "mm"
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.Color.White
		Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label30.Location = New System.Drawing.Point(339, 268)
		Me.Label30.Name = "Label30"
		Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label30.Size = New System.Drawing.Size(20, 16)
		Me.Label30.TabIndex = 95
		Me.Label30.Text = "Kg"
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.Color.White
		Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label28.Location = New System.Drawing.Point(3, 118)
		Me.Label28.Name = "Label28"
		Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label28.Size = New System.Drawing.Size(215, 13)
		Me.Label28.TabIndex = 93
		Me.Label28.Text = "Minimum Flat Tubs in Province"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label27
		'
		Me.Label27.BackColor = System.Drawing.Color.White
		Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label27.Location = New System.Drawing.Point(3, 168)
		Me.Label27.Name = "Label27"
		Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label27.Size = New System.Drawing.Size(215, 13)
		Me.Label27.TabIndex = 92
		Me.Label27.Text = "Maximum Flat Tubs"
		Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label26
		'
		Me.Label26.BackColor = System.Drawing.Color.White
		Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label26.Location = New System.Drawing.Point(3, 193)
		Me.Label26.Name = "Label26"
		Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label26.Size = New System.Drawing.Size(215, 13)
		Me.Label26.TabIndex = 91
		Me.Label26.Text = "Minimum Height Local (Brick Pile)"
		Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.White
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(3, 268)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(215, 13)
		Me.Label18.TabIndex = 90
		Me.Label18.Text = "Maximum Weight"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label10_1
		'
		Me._Label10_1.BackColor = System.Drawing.Color.White
		Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_1.Location = New System.Drawing.Point(292, 18)
		Me._Label10_1.Name = "_Label10_1"
		Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_1.Size = New System.Drawing.Size(73, 13)
		Me._Label10_1.TabIndex = 88
		Me._Label10_1.Text = "Monotainer"
		'
		'_Label10_0
		'
		Me._Label10_0.BackColor = System.Drawing.Color.White
		Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_0.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_0.Location = New System.Drawing.Point(221, 18)
		Me._Label10_0.Name = "_Label10_0"
		Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_0.Size = New System.Drawing.Size(53, 13)
		Me._Label10_0.TabIndex = 87
		Me._Label10_0.Text = "Pallets"
		'
		'Frame9
		'
		Me.Frame9.BackColor = System.Drawing.Color.White
		Me.Frame9.Controls.Add(Me.txtCityBreakString)
		Me.Frame9.Controls.Add(Me.chkSeperateBundleBreakColumn)
		Me.Frame9.Controls.Add(Me.chkBagBunWithBreak)
		Me.Frame9.Controls.Add(Me.txtPalletBreakString)
		Me.Frame9.Controls.Add(Me.txtContainerBreakString)
		Me.Frame9.Controls.Add(Me.txtBundleBreakString)
		Me.Frame9.Controls.Add(Me.cmbStarsFirst)
		Me.Frame9.Controls.Add(Me.Label35)
		Me.Frame9.Controls.Add(Me.Label25)
		Me.Frame9.Controls.Add(Me.Label19)
		Me.Frame9.Controls.Add(Me.Label20)
		Me.Frame9.Controls.Add(Me.Label1)
		Me.Frame9.Controls.Add(Me._Label13_0)
		Me.Frame9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame9.Location = New System.Drawing.Point(10, 3)
		Me.Frame9.Name = "Frame9"
		Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame9.Size = New System.Drawing.Size(397, 153)
		Me.Frame9.TabIndex = 80
		Me.Frame9.TabStop = False
		Me.Frame9.Text = "Bundle Breaks"
		'
		'txtCityBreakString
		'
		Me.txtCityBreakString.AcceptsReturn = True
		Me.txtCityBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtCityBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCityBreakString.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCityBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCityBreakString.Location = New System.Drawing.Point(123, 116)
		Me.txtCityBreakString.MaxLength = 0
		Me.txtCityBreakString.Name = "txtCityBreakString"
		Me.txtCityBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCityBreakString.Size = New System.Drawing.Size(33, 21)
		Me.txtCityBreakString.TabIndex = 127
		Me.txtCityBreakString.Text = "!!"
		'
		'chkSeperateBundleBreakColumn
		'
		Me.chkSeperateBundleBreakColumn.BackColor = System.Drawing.Color.White
		Me.chkSeperateBundleBreakColumn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkSeperateBundleBreakColumn.Checked = True
		Me.chkSeperateBundleBreakColumn.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSeperateBundleBreakColumn.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSeperateBundleBreakColumn.Enabled = False
		Me.chkSeperateBundleBreakColumn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSeperateBundleBreakColumn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSeperateBundleBreakColumn.Location = New System.Drawing.Point(162, 87)
		Me.chkSeperateBundleBreakColumn.Name = "chkSeperateBundleBreakColumn"
		Me.chkSeperateBundleBreakColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSeperateBundleBreakColumn.Size = New System.Drawing.Size(231, 29)
		Me.chkSeperateBundleBreakColumn.TabIndex = 6
		Me.chkSeperateBundleBreakColumn.Text = "Bundle Breaks in seperate column"
		Me.chkSeperateBundleBreakColumn.UseVisualStyleBackColor = False
		'
		'chkBagBunWithBreak
		'
		Me.chkBagBunWithBreak.BackColor = System.Drawing.Color.White
		Me.chkBagBunWithBreak.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkBagBunWithBreak.Checked = True
		Me.chkBagBunWithBreak.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBagBunWithBreak.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBagBunWithBreak.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBagBunWithBreak.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBagBunWithBreak.Location = New System.Drawing.Point(162, 55)
		Me.chkBagBunWithBreak.Name = "chkBagBunWithBreak"
		Me.chkBagBunWithBreak.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBagBunWithBreak.Size = New System.Drawing.Size(231, 29)
		Me.chkBagBunWithBreak.TabIndex = 3
		Me.chkBagBunWithBreak.Text = "Container/Bun column add bundle break"
		Me.chkBagBunWithBreak.UseVisualStyleBackColor = False
		'
		'txtPalletBreakString
		'
		Me.txtPalletBreakString.AcceptsReturn = True
		Me.txtPalletBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtPalletBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPalletBreakString.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPalletBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPalletBreakString.Location = New System.Drawing.Point(123, 95)
		Me.txtPalletBreakString.MaxLength = 0
		Me.txtPalletBreakString.Name = "txtPalletBreakString"
		Me.txtPalletBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPalletBreakString.Size = New System.Drawing.Size(33, 21)
		Me.txtPalletBreakString.TabIndex = 5
		Me.txtPalletBreakString.Text = "P"
		'
		'txtContainerBreakString
		'
		Me.txtContainerBreakString.AcceptsReturn = True
		Me.txtContainerBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtContainerBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContainerBreakString.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtContainerBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContainerBreakString.Location = New System.Drawing.Point(123, 75)
		Me.txtContainerBreakString.MaxLength = 0
		Me.txtContainerBreakString.Name = "txtContainerBreakString"
		Me.txtContainerBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContainerBreakString.Size = New System.Drawing.Size(33, 21)
		Me.txtContainerBreakString.TabIndex = 4
		Me.txtContainerBreakString.Text = "*"
		'
		'txtBundleBreakString
		'
		Me.txtBundleBreakString.AcceptsReturn = True
		Me.txtBundleBreakString.BackColor = System.Drawing.SystemColors.Window
		Me.txtBundleBreakString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBundleBreakString.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBundleBreakString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBundleBreakString.Location = New System.Drawing.Point(123, 55)
		Me.txtBundleBreakString.MaxLength = 0
		Me.txtBundleBreakString.Name = "txtBundleBreakString"
		Me.txtBundleBreakString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBundleBreakString.Size = New System.Drawing.Size(33, 21)
		Me.txtBundleBreakString.TabIndex = 2
		Me.txtBundleBreakString.Text = "*"
		'
		'cmbStarsFirst
		'
		Me.cmbStarsFirst.BackColor = System.Drawing.SystemColors.Window
		Me.cmbStarsFirst.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbStarsFirst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbStarsFirst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbStarsFirst.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbStarsFirst.Items.AddRange(New Object() {"First", "First & Last", "Last"})
		Me.cmbStarsFirst.Location = New System.Drawing.Point(122, 19)
		Me.cmbStarsFirst.Name = "cmbStarsFirst"
		Me.cmbStarsFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbStarsFirst.Size = New System.Drawing.Size(89, 21)
		Me.cmbStarsFirst.TabIndex = 1
		'
		'Label35
		'
		Me.Label35.BackColor = System.Drawing.Color.White
		Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label35.Location = New System.Drawing.Point(8, 115)
		Me.Label35.Name = "Label35"
		Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label35.Size = New System.Drawing.Size(109, 16)
		Me.Label35.TabIndex = 128
		Me.Label35.Text = "City string"
		'
		'Label25
		'
		Me.Label25.BackColor = System.Drawing.Color.White
		Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label25.Location = New System.Drawing.Point(8, 94)
		Me.Label25.Name = "Label25"
		Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label25.Size = New System.Drawing.Size(109, 16)
		Me.Label25.TabIndex = 85
		Me.Label25.Text = "Pallet string"
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.White
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(8, 74)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(109, 19)
		Me.Label19.TabIndex = 84
		Me.Label19.Text = "Container string"
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.White
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(8, 55)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(109, 19)
		Me.Label20.TabIndex = 83
		Me.Label20.Text = "Bundle string"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 22)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(108, 14)
		Me.Label1.TabIndex = 82
		Me.Label1.Text = "Break string on"
		'
		'_Label13_0
		'
		Me._Label13_0.BackColor = System.Drawing.Color.White
		Me._Label13_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label13_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label13_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label13_0.Location = New System.Drawing.Point(218, 19)
		Me._Label13_0.Name = "_Label13_0"
		Me._Label13_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label13_0.Size = New System.Drawing.Size(164, 33)
		Me._Label13_0.TabIndex = 81
		Me._Label13_0.Text = "piece of the bundle/container/pallet"
		'
		'txtCANumOfStars
		'
		Me.txtCANumOfStars.AcceptsReturn = True
		Me.txtCANumOfStars.BackColor = System.Drawing.SystemColors.Window
		Me.txtCANumOfStars.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCANumOfStars.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCANumOfStars.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCANumOfStars.Location = New System.Drawing.Point(180, 175)
		Me.txtCANumOfStars.MaxLength = 0
		Me.txtCANumOfStars.Name = "txtCANumOfStars"
		Me.txtCANumOfStars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCANumOfStars.Size = New System.Drawing.Size(27, 21)
		Me.txtCANumOfStars.TabIndex = 7
		Me.txtCANumOfStars.Text = "2"
		'
		'txtReportMargin
		'
		Me.txtReportMargin.AcceptsReturn = True
		Me.txtReportMargin.BackColor = System.Drawing.SystemColors.Window
		Me.txtReportMargin.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtReportMargin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtReportMargin.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtReportMargin.Location = New System.Drawing.Point(181, 204)
		Me.txtReportMargin.MaxLength = 0
		Me.txtReportMargin.Name = "txtReportMargin"
		Me.txtReportMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtReportMargin.Size = New System.Drawing.Size(25, 21)
		Me.txtReportMargin.TabIndex = 9
		Me.txtReportMargin.Text = "0"
		'
		'chkOELFrontAndEnd
		'
		Me.chkOELFrontAndEnd.BackColor = System.Drawing.Color.White
		Me.chkOELFrontAndEnd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkOELFrontAndEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkOELFrontAndEnd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkOELFrontAndEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOELFrontAndEnd.Location = New System.Drawing.Point(213, 176)
		Me.chkOELFrontAndEnd.Name = "chkOELFrontAndEnd"
		Me.chkOELFrontAndEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkOELFrontAndEnd.Size = New System.Drawing.Size(179, 18)
		Me.chkOELFrontAndEnd.TabIndex = 8
		Me.chkOELFrontAndEnd.Text = "OEL stars on front and end"
		Me.chkOELFrontAndEnd.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.White
		Me.Frame1.Controls.Add(Me.txtContainerLeftMarginOffset)
		Me.Frame1.Controls.Add(Me.txtContainerTopMarginOffset)
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(10, 240)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(397, 56)
		Me.Frame1.TabIndex = 120
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Container Label"
		'
		'txtContainerLeftMarginOffset
		'
		Me.txtContainerLeftMarginOffset.AcceptsReturn = True
		Me.txtContainerLeftMarginOffset.BackColor = System.Drawing.SystemColors.Window
		Me.txtContainerLeftMarginOffset.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContainerLeftMarginOffset.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContainerLeftMarginOffset.Location = New System.Drawing.Point(145, 23)
		Me.txtContainerLeftMarginOffset.MaxLength = 0
		Me.txtContainerLeftMarginOffset.Name = "txtContainerLeftMarginOffset"
		Me.txtContainerLeftMarginOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContainerLeftMarginOffset.Size = New System.Drawing.Size(41, 23)
		Me.txtContainerLeftMarginOffset.TabIndex = 10
		Me.txtContainerLeftMarginOffset.Text = "0"
		'
		'txtContainerTopMarginOffset
		'
		Me.txtContainerTopMarginOffset.AcceptsReturn = True
		Me.txtContainerTopMarginOffset.BackColor = System.Drawing.SystemColors.Window
		Me.txtContainerTopMarginOffset.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContainerTopMarginOffset.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContainerTopMarginOffset.Location = New System.Drawing.Point(352, 23)
		Me.txtContainerTopMarginOffset.MaxLength = 0
		Me.txtContainerTopMarginOffset.Name = "txtContainerTopMarginOffset"
		Me.txtContainerTopMarginOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContainerTopMarginOffset.Size = New System.Drawing.Size(41, 23)
		Me.txtContainerTopMarginOffset.TabIndex = 11
		Me.txtContainerTopMarginOffset.Text = "0"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.White
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(10, 26)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(129, 17)
		Me.Label7.TabIndex = 43
		Me.Label7.Text = "Left Margin Offset"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.White
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(192, 26)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(154, 17)
		Me.Label8.TabIndex = 89
		Me.Label8.Text = "Top Margin Offset"
		'
		'tabPageDatapaths
		'
		Me.tabPageDatapaths.BackColor = System.Drawing.Color.White
		Me.tabPageDatapaths.Controls.Add(Me.Frame3)
		Me.tabPageDatapaths.Controls.Add(Me.Frame8)
		Me.tabPageDatapaths.Controls.Add(Me.Frame7)
		Me.tabPageDatapaths.Location = New System.Drawing.Point(4, 28)
		Me.tabPageDatapaths.Name = "tabPageDatapaths"
		Me.tabPageDatapaths.Size = New System.Drawing.Size(809, 358)
		Me.tabPageDatapaths.TabIndex = 1
		Me.tabPageDatapaths.Text = "Data Paths"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.White
		Me.Frame3.Controls.Add(Me.optOEM)
		Me.Frame3.Controls.Add(Me.optANSI)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(7, 244)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(397, 79)
		Me.Frame3.TabIndex = 79
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "DBF Code Page"
		'
		'optOEM
		'
		Me.optOEM.BackColor = System.Drawing.Color.White
		Me.optOEM.Cursor = System.Windows.Forms.Cursors.Default
		Me.optOEM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optOEM.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optOEM.Location = New System.Drawing.Point(8, 23)
		Me.optOEM.Name = "optOEM"
		Me.optOEM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optOEM.Size = New System.Drawing.Size(379, 25)
		Me.optOEM.TabIndex = 30
		Me.optOEM.TabStop = True
		Me.optOEM.Text = "OEM (DOS) (Code Page 437)"
		Me.optOEM.UseVisualStyleBackColor = False
		'
		'optANSI
		'
		Me.optANSI.BackColor = System.Drawing.Color.White
		Me.optANSI.Cursor = System.Windows.Forms.Cursors.Default
		Me.optANSI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optANSI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optANSI.Location = New System.Drawing.Point(7, 48)
		Me.optANSI.Name = "optANSI"
		Me.optANSI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optANSI.Size = New System.Drawing.Size(379, 25)
		Me.optANSI.TabIndex = 32
		Me.optANSI.TabStop = True
		Me.optANSI.Text = "ANSI (Windows) (Code Page 1252)"
		Me.optANSI.UseVisualStyleBackColor = False
		'
		'Frame8
		'
		Me.Frame8.BackColor = System.Drawing.Color.White
		Me.Frame8.Controls.Add(Me.chkRememberDownload)
		Me.Frame8.Controls.Add(Me.txtSpecifyDownload)
		Me.Frame8.Controls.Add(Me.cmdBrowseDownload)
		Me.Frame8.Controls.Add(Me.Label10)
		Me.Frame8.Controls.Add(Me.chkRememberImport)
		Me.Frame8.Controls.Add(Me.txtSpecifyImport)
		Me.Frame8.Controls.Add(Me.cmdBrowseImport)
		Me.Frame8.Controls.Add(Me.chkRememberExport)
		Me.Frame8.Controls.Add(Me.txtSpecifyExport)
		Me.Frame8.Controls.Add(Me.cmdBrowseExport)
		Me.Frame8.Controls.Add(Me.chkRememberPrint)
		Me.Frame8.Controls.Add(Me.txtSpecifyPrint)
		Me.Frame8.Controls.Add(Me.cmdBrowsePrinting)
		Me.Frame8.Controls.Add(Me.Label16)
		Me.Frame8.Controls.Add(Me.Label15)
		Me.Frame8.Controls.Add(Me.Label14)
		Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame8.Location = New System.Drawing.Point(7, 13)
		Me.Frame8.Name = "Frame8"
		Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame8.Size = New System.Drawing.Size(396, 225)
		Me.Frame8.TabIndex = 69
		Me.Frame8.TabStop = False
		Me.Frame8.Text = "Default Paths"
		'
		'chkRememberDownload
		'
		Me.chkRememberDownload.BackColor = System.Drawing.Color.White
		Me.chkRememberDownload.Checked = True
		Me.chkRememberDownload.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkRememberDownload.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRememberDownload.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRememberDownload.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRememberDownload.Location = New System.Drawing.Point(229, 171)
		Me.chkRememberDownload.Name = "chkRememberDownload"
		Me.chkRememberDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRememberDownload.Size = New System.Drawing.Size(166, 20)
		Me.chkRememberDownload.TabIndex = 73
		Me.chkRememberDownload.Text = "Remember Last Path"
		Me.chkRememberDownload.UseVisualStyleBackColor = False
		'
		'txtSpecifyDownload
		'
		Me.txtSpecifyDownload.AcceptsReturn = True
		Me.txtSpecifyDownload.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpecifyDownload.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpecifyDownload.Enabled = False
		Me.txtSpecifyDownload.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSpecifyDownload.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpecifyDownload.Location = New System.Drawing.Point(6, 195)
		Me.txtSpecifyDownload.MaxLength = 0
		Me.txtSpecifyDownload.Name = "txtSpecifyDownload"
		Me.txtSpecifyDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpecifyDownload.Size = New System.Drawing.Size(310, 23)
		Me.txtSpecifyDownload.TabIndex = 74
		'
		'cmdBrowseDownload
		'
		Me.cmdBrowseDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBrowseDownload.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowseDownload.Enabled = False
		Me.cmdBrowseDownload.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBrowseDownload.ForeColor = System.Drawing.Color.White
		Me.cmdBrowseDownload.Location = New System.Drawing.Point(317, 193)
		Me.cmdBrowseDownload.Name = "cmdBrowseDownload"
		Me.cmdBrowseDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowseDownload.Size = New System.Drawing.Size(79, 27)
		Me.cmdBrowseDownload.TabIndex = 75
		Me.cmdBrowseDownload.Text = "&Browse"
		Me.cmdBrowseDownload.UseVisualStyleBackColor = False
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(4, 174)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(231, 17)
		Me.Label10.TabIndex = 76
		Me.Label10.Text = "Download Folder"
		'
		'chkRememberImport
		'
		Me.chkRememberImport.BackColor = System.Drawing.Color.White
		Me.chkRememberImport.Checked = True
		Me.chkRememberImport.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkRememberImport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRememberImport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRememberImport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRememberImport.Location = New System.Drawing.Point(230, 21)
		Me.chkRememberImport.Name = "chkRememberImport"
		Me.chkRememberImport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRememberImport.Size = New System.Drawing.Size(166, 20)
		Me.chkRememberImport.TabIndex = 13
		Me.chkRememberImport.Text = "Remember Last Path"
		Me.chkRememberImport.UseVisualStyleBackColor = False
		'
		'txtSpecifyImport
		'
		Me.txtSpecifyImport.AcceptsReturn = True
		Me.txtSpecifyImport.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpecifyImport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpecifyImport.Enabled = False
		Me.txtSpecifyImport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSpecifyImport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpecifyImport.Location = New System.Drawing.Point(7, 45)
		Me.txtSpecifyImport.MaxLength = 0
		Me.txtSpecifyImport.Name = "txtSpecifyImport"
		Me.txtSpecifyImport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpecifyImport.Size = New System.Drawing.Size(310, 23)
		Me.txtSpecifyImport.TabIndex = 14
		'
		'cmdBrowseImport
		'
		Me.cmdBrowseImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBrowseImport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowseImport.Enabled = False
		Me.cmdBrowseImport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBrowseImport.ForeColor = System.Drawing.Color.White
		Me.cmdBrowseImport.Location = New System.Drawing.Point(322, 43)
		Me.cmdBrowseImport.Name = "cmdBrowseImport"
		Me.cmdBrowseImport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowseImport.Size = New System.Drawing.Size(75, 27)
		Me.cmdBrowseImport.TabIndex = 15
		Me.cmdBrowseImport.Text = "&Browse"
		Me.cmdBrowseImport.UseVisualStyleBackColor = False
		'
		'chkRememberExport
		'
		Me.chkRememberExport.BackColor = System.Drawing.Color.White
		Me.chkRememberExport.Checked = True
		Me.chkRememberExport.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkRememberExport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRememberExport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRememberExport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRememberExport.Location = New System.Drawing.Point(230, 71)
		Me.chkRememberExport.Name = "chkRememberExport"
		Me.chkRememberExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRememberExport.Size = New System.Drawing.Size(166, 20)
		Me.chkRememberExport.TabIndex = 16
		Me.chkRememberExport.Text = "Remember Last Path"
		Me.chkRememberExport.UseVisualStyleBackColor = False
		'
		'txtSpecifyExport
		'
		Me.txtSpecifyExport.AcceptsReturn = True
		Me.txtSpecifyExport.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpecifyExport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpecifyExport.Enabled = False
		Me.txtSpecifyExport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSpecifyExport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpecifyExport.Location = New System.Drawing.Point(7, 95)
		Me.txtSpecifyExport.MaxLength = 0
		Me.txtSpecifyExport.Name = "txtSpecifyExport"
		Me.txtSpecifyExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpecifyExport.Size = New System.Drawing.Size(310, 23)
		Me.txtSpecifyExport.TabIndex = 17
		'
		'cmdBrowseExport
		'
		Me.cmdBrowseExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBrowseExport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowseExport.Enabled = False
		Me.cmdBrowseExport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBrowseExport.ForeColor = System.Drawing.Color.White
		Me.cmdBrowseExport.Location = New System.Drawing.Point(321, 93)
		Me.cmdBrowseExport.Name = "cmdBrowseExport"
		Me.cmdBrowseExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowseExport.Size = New System.Drawing.Size(76, 27)
		Me.cmdBrowseExport.TabIndex = 18
		Me.cmdBrowseExport.Text = "&Browse"
		Me.cmdBrowseExport.UseVisualStyleBackColor = False
		'
		'chkRememberPrint
		'
		Me.chkRememberPrint.BackColor = System.Drawing.Color.White
		Me.chkRememberPrint.Checked = True
		Me.chkRememberPrint.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkRememberPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRememberPrint.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRememberPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRememberPrint.Location = New System.Drawing.Point(230, 121)
		Me.chkRememberPrint.Name = "chkRememberPrint"
		Me.chkRememberPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRememberPrint.Size = New System.Drawing.Size(166, 20)
		Me.chkRememberPrint.TabIndex = 19
		Me.chkRememberPrint.Text = "Remember Last Path"
		Me.chkRememberPrint.UseVisualStyleBackColor = False
		'
		'txtSpecifyPrint
		'
		Me.txtSpecifyPrint.AcceptsReturn = True
		Me.txtSpecifyPrint.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpecifyPrint.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpecifyPrint.Enabled = False
		Me.txtSpecifyPrint.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSpecifyPrint.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpecifyPrint.Location = New System.Drawing.Point(7, 145)
		Me.txtSpecifyPrint.MaxLength = 0
		Me.txtSpecifyPrint.Name = "txtSpecifyPrint"
		Me.txtSpecifyPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpecifyPrint.Size = New System.Drawing.Size(310, 23)
		Me.txtSpecifyPrint.TabIndex = 20
		'
		'cmdBrowsePrinting
		'
		Me.cmdBrowsePrinting.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBrowsePrinting.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowsePrinting.Enabled = False
		Me.cmdBrowsePrinting.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBrowsePrinting.ForeColor = System.Drawing.Color.White
		Me.cmdBrowsePrinting.Location = New System.Drawing.Point(318, 143)
		Me.cmdBrowsePrinting.Name = "cmdBrowsePrinting"
		Me.cmdBrowsePrinting.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowsePrinting.Size = New System.Drawing.Size(79, 27)
		Me.cmdBrowsePrinting.TabIndex = 21
		Me.cmdBrowsePrinting.Text = "&Browse"
		Me.cmdBrowsePrinting.UseVisualStyleBackColor = False
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.White
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(4, 24)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(227, 17)
		Me.Label16.TabIndex = 72
		Me.Label16.Text = "Import Folder"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.White
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(4, 74)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(218, 18)
		Me.Label15.TabIndex = 71
		Me.Label15.Text = "Export and Save Folder"
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.White
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(4, 124)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(231, 17)
		Me.Label14.TabIndex = 70
		Me.Label14.Text = "Export for Printing Folder"
		'
		'Frame7
		'
		Me.Frame7.BackColor = System.Drawing.Color.White
		Me.Frame7.Controls.Add(Me.txtDataPath)
		Me.Frame7.Controls.Add(Me.cmdDataBrowse)
		Me.Frame7.Controls.Add(Me.txtCurrentData)
		Me.Frame7.Controls.Add(Me.cmdCurrentBrowse)
		Me.Frame7.Controls.Add(Me.txtFutureData)
		Me.Frame7.Controls.Add(Me.cmdFutureBrowse)
		Me.Frame7.Controls.Add(Me.txtUSdata)
		Me.Frame7.Controls.Add(Me.cmdBrowseUSData)
		Me.Frame7.Controls.Add(Me.Label4)
		Me.Frame7.Controls.Add(Me.Label5)
		Me.Frame7.Controls.Add(Me.Label6)
		Me.Frame7.Controls.Add(Me.lblUsData)
		Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame7.Location = New System.Drawing.Point(406, 13)
		Me.Frame7.Name = "Frame7"
		Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame7.Size = New System.Drawing.Size(397, 218)
		Me.Frame7.TabIndex = 64
		Me.Frame7.TabStop = False
		Me.Frame7.Text = "Postal Data Location"
		'
		'txtDataPath
		'
		Me.txtDataPath.AcceptsReturn = True
		Me.txtDataPath.BackColor = System.Drawing.SystemColors.Window
		Me.txtDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDataPath.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDataPath.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDataPath.Location = New System.Drawing.Point(3, 40)
		Me.txtDataPath.MaxLength = 0
		Me.txtDataPath.Name = "txtDataPath"
		Me.txtDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDataPath.Size = New System.Drawing.Size(311, 23)
		Me.txtDataPath.TabIndex = 22
		'
		'cmdDataBrowse
		'
		Me.cmdDataBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDataBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDataBrowse.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDataBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdDataBrowse.Location = New System.Drawing.Point(318, 40)
		Me.cmdDataBrowse.Name = "cmdDataBrowse"
		Me.cmdDataBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDataBrowse.Size = New System.Drawing.Size(72, 25)
		Me.cmdDataBrowse.TabIndex = 23
		Me.cmdDataBrowse.Text = "&Browse"
		Me.cmdDataBrowse.UseVisualStyleBackColor = False
		'
		'txtCurrentData
		'
		Me.txtCurrentData.AcceptsReturn = True
		Me.txtCurrentData.BackColor = System.Drawing.SystemColors.Window
		Me.txtCurrentData.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCurrentData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCurrentData.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCurrentData.Location = New System.Drawing.Point(4, 84)
		Me.txtCurrentData.MaxLength = 0
		Me.txtCurrentData.Name = "txtCurrentData"
		Me.txtCurrentData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCurrentData.Size = New System.Drawing.Size(311, 23)
		Me.txtCurrentData.TabIndex = 24
		'
		'cmdCurrentBrowse
		'
		Me.cmdCurrentBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCurrentBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCurrentBrowse.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCurrentBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdCurrentBrowse.Location = New System.Drawing.Point(318, 84)
		Me.cmdCurrentBrowse.Name = "cmdCurrentBrowse"
		Me.cmdCurrentBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCurrentBrowse.Size = New System.Drawing.Size(72, 25)
		Me.cmdCurrentBrowse.TabIndex = 25
		Me.cmdCurrentBrowse.Text = "&Browse"
		Me.cmdCurrentBrowse.UseVisualStyleBackColor = False
		'
		'txtFutureData
		'
		Me.txtFutureData.AcceptsReturn = True
		Me.txtFutureData.BackColor = System.Drawing.SystemColors.Window
		Me.txtFutureData.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFutureData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFutureData.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFutureData.Location = New System.Drawing.Point(4, 128)
		Me.txtFutureData.MaxLength = 0
		Me.txtFutureData.Name = "txtFutureData"
		Me.txtFutureData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFutureData.Size = New System.Drawing.Size(311, 23)
		Me.txtFutureData.TabIndex = 26
		'
		'cmdFutureBrowse
		'
		Me.cmdFutureBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdFutureBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFutureBrowse.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFutureBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdFutureBrowse.Location = New System.Drawing.Point(318, 128)
		Me.cmdFutureBrowse.Name = "cmdFutureBrowse"
		Me.cmdFutureBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFutureBrowse.Size = New System.Drawing.Size(75, 25)
		Me.cmdFutureBrowse.TabIndex = 27
		Me.cmdFutureBrowse.Text = "&Browse"
		Me.cmdFutureBrowse.UseVisualStyleBackColor = False
		'
		'txtUSdata
		'
		Me.txtUSdata.AcceptsReturn = True
		Me.txtUSdata.BackColor = System.Drawing.SystemColors.Window
		Me.txtUSdata.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUSdata.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtUSdata.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtUSdata.Location = New System.Drawing.Point(4, 172)
		Me.txtUSdata.MaxLength = 0
		Me.txtUSdata.Name = "txtUSdata"
		Me.txtUSdata.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUSdata.Size = New System.Drawing.Size(311, 23)
		Me.txtUSdata.TabIndex = 28
		'
		'cmdBrowseUSData
		'
		Me.cmdBrowseUSData.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBrowseUSData.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowseUSData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBrowseUSData.ForeColor = System.Drawing.Color.White
		Me.cmdBrowseUSData.Location = New System.Drawing.Point(318, 172)
		Me.cmdBrowseUSData.Name = "cmdBrowseUSData"
		Me.cmdBrowseUSData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowseUSData.Size = New System.Drawing.Size(72, 25)
		Me.cmdBrowseUSData.TabIndex = 29
		Me.cmdBrowseUSData.Text = "Browse"
		Me.cmdBrowseUSData.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.White
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(4, 23)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(281, 17)
		Me.Label4.TabIndex = 68
		Me.Label4.Text = "Data Files"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.White
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(4, 67)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(281, 17)
		Me.Label5.TabIndex = 67
		Me.Label5.Text = "Current Data"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.White
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(4, 111)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(281, 17)
		Me.Label6.TabIndex = 66
		Me.Label6.Text = "Future Data"
		'
		'lblUsData
		'
		Me.lblUsData.BackColor = System.Drawing.Color.White
		Me.lblUsData.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUsData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUsData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUsData.Location = New System.Drawing.Point(4, 155)
		Me.lblUsData.Name = "lblUsData"
		Me.lblUsData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUsData.Size = New System.Drawing.Size(281, 17)
		Me.lblUsData.TabIndex = 65
		Me.lblUsData.Text = "US Data"
		'
		'tabPagePreferences
		'
		Me.tabPagePreferences.BackColor = System.Drawing.Color.White
		Me.tabPagePreferences.Controls.Add(Me.GroupBox3)
		Me.tabPagePreferences.Controls.Add(Me.GroupBox2)
		Me.tabPagePreferences.Controls.Add(Me.GroupBox1)
		Me.tabPagePreferences.Controls.Add(Me.Frame2)
		Me.tabPagePreferences.Controls.Add(Me.chkAuditTrail)
		Me.tabPagePreferences.Controls.Add(Me.frmLanguage)
		Me.tabPagePreferences.Controls.Add(Me.fraWorkPath)
		Me.tabPagePreferences.Location = New System.Drawing.Point(4, 28)
		Me.tabPagePreferences.Name = "tabPagePreferences"
		Me.tabPagePreferences.Size = New System.Drawing.Size(809, 366)
		Me.tabPagePreferences.TabIndex = 0
		Me.tabPagePreferences.Text = "Preferences"
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.Color.White
		Me.GroupBox3.Controls.Add(Me.optSpacing200)
		Me.GroupBox3.Controls.Add(Me.optSpacing150)
		Me.GroupBox3.Controls.Add(Me.optSpacing125)
		Me.GroupBox3.Controls.Add(Me.optSpacing100)
		Me.GroupBox3.Controls.Add(Me.Label38)
		Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox3.Location = New System.Drawing.Point(9, 296)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox3.Size = New System.Drawing.Size(371, 67)
		Me.GroupBox3.TabIndex = 105
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Print Settings"
		'
		'optSpacing200
		'
		Me.optSpacing200.AutoSize = True
		Me.optSpacing200.Location = New System.Drawing.Point(269, 39)
		Me.optSpacing200.Name = "optSpacing200"
		Me.optSpacing200.Size = New System.Drawing.Size(90, 17)
		Me.optSpacing200.TabIndex = 111
		Me.optSpacing200.Text = "Double Space"
		Me.optSpacing200.UseVisualStyleBackColor = True
		'
		'optSpacing150
		'
		Me.optSpacing150.AutoSize = True
		Me.optSpacing150.Location = New System.Drawing.Point(172, 39)
		Me.optSpacing150.Name = "optSpacing150"
		Me.optSpacing150.Size = New System.Drawing.Size(79, 17)
		Me.optSpacing150.TabIndex = 110
		Me.optSpacing150.Text = "1.5x Space"
		Me.optSpacing150.UseVisualStyleBackColor = True
		'
		'optSpacing125
		'
		Me.optSpacing125.AutoSize = True
		Me.optSpacing125.Location = New System.Drawing.Point(269, 17)
		Me.optSpacing125.Name = "optSpacing125"
		Me.optSpacing125.Size = New System.Drawing.Size(85, 17)
		Me.optSpacing125.TabIndex = 109
		Me.optSpacing125.Text = "1.25x Space"
		Me.optSpacing125.UseVisualStyleBackColor = True
		'
		'optSpacing100
		'
		Me.optSpacing100.AutoSize = True
		Me.optSpacing100.Checked = True
		Me.optSpacing100.Location = New System.Drawing.Point(172, 17)
		Me.optSpacing100.Name = "optSpacing100"
		Me.optSpacing100.Size = New System.Drawing.Size(85, 17)
		Me.optSpacing100.TabIndex = 108
		Me.optSpacing100.TabStop = True
		Me.optSpacing100.Text = "Single Space"
		Me.optSpacing100.UseVisualStyleBackColor = True
		'
		'Label38
		'
		Me.Label38.BackColor = System.Drawing.Color.White
		Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label38.Location = New System.Drawing.Point(6, 25)
		Me.Label38.Name = "Label38"
		Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label38.Size = New System.Drawing.Size(160, 21)
		Me.Label38.TabIndex = 107
		Me.Label38.Text = "Vertical Line Spacing"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.chkRememberSeeds)
		Me.GroupBox2.Controls.Add(Me.chkFieldsAlwaysAsText)
		Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(386, 250)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(413, 75)
		Me.GroupBox2.TabIndex = 104
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "File Import"
		'
		'chkRememberSeeds
		'
		Me.chkRememberSeeds.AutoSize = True
		Me.chkRememberSeeds.Location = New System.Drawing.Point(11, 46)
		Me.chkRememberSeeds.Name = "chkRememberSeeds"
		Me.chkRememberSeeds.Size = New System.Drawing.Size(277, 20)
		Me.chkRememberSeeds.TabIndex = 1
		Me.chkRememberSeeds.Text = "Remember last used seed groups on import"
		Me.chkRememberSeeds.UseVisualStyleBackColor = True
		'
		'chkFieldsAlwaysAsText
		'
		Me.chkFieldsAlwaysAsText.AutoSize = True
		Me.chkFieldsAlwaysAsText.Location = New System.Drawing.Point(11, 22)
		Me.chkFieldsAlwaysAsText.Name = "chkFieldsAlwaysAsText"
		Me.chkFieldsAlwaysAsText.Size = New System.Drawing.Size(199, 20)
		Me.chkFieldsAlwaysAsText.TabIndex = 0
		Me.chkFieldsAlwaysAsText.Text = "Always load data fields as text"
		Me.chkFieldsAlwaysAsText.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.cmbSaveToCloud)
		Me.GroupBox1.Controls.Add(Me.lblUploadToCloud)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Label21)
		Me.GroupBox1.Controls.Add(Me.cmbAutoSave)
		Me.GroupBox1.Controls.Add(Me.cmbAutoCheckUpdates)
		Me.GroupBox1.Controls.Add(Me.cmbSecureTransfer)
		Me.GroupBox1.Controls.Add(Me.chkNCOAserver)
		Me.GroupBox1.Controls.Add(Me.txtNCOAServer)
		Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(9, 93)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(371, 197)
		Me.GroupBox1.TabIndex = 103
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Internet Options"
		'
		'cmbSaveToCloud
		'
		Me.cmbSaveToCloud.BackColor = System.Drawing.SystemColors.Window
		Me.cmbSaveToCloud.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbSaveToCloud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSaveToCloud.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbSaveToCloud.Items.AddRange(New Object() {"Always", "Ask me", "Never"})
		Me.cmbSaveToCloud.Location = New System.Drawing.Point(256, 165)
		Me.cmbSaveToCloud.Name = "cmbSaveToCloud"
		Me.cmbSaveToCloud.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbSaveToCloud.Size = New System.Drawing.Size(98, 24)
		Me.cmbSaveToCloud.TabIndex = 112
		'
		'lblUploadToCloud
		'
		Me.lblUploadToCloud.AutoSize = True
		Me.lblUploadToCloud.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUploadToCloud.Location = New System.Drawing.Point(7, 168)
		Me.lblUploadToCloud.Name = "lblUploadToCloud"
		Me.lblUploadToCloud.Size = New System.Drawing.Size(130, 13)
		Me.lblUploadToCloud.TabIndex = 111
		Me.lblUploadToCloud.Text = "Upload save jobs to cloud"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(7, 133)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(232, 21)
		Me.Label3.TabIndex = 106
		Me.Label3.Text = "Auto Save"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(7, 96)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(232, 21)
		Me.Label2.TabIndex = 107
		Me.Label2.Text = "Check for Updates on Startup"
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.Color.White
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(7, 59)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(231, 21)
		Me.Label21.TabIndex = 108
		Me.Label21.Text = "(SSL) Secure Transfer"
		'
		'cmbAutoSave
		'
		Me.cmbAutoSave.BackColor = System.Drawing.SystemColors.Window
		Me.cmbAutoSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAutoSave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbAutoSave.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAutoSave.Items.AddRange(New Object() {"OFF", "ON"})
		Me.cmbAutoSave.Location = New System.Drawing.Point(256, 128)
		Me.cmbAutoSave.Name = "cmbAutoSave"
		Me.cmbAutoSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAutoSave.Size = New System.Drawing.Size(98, 24)
		Me.cmbAutoSave.TabIndex = 105
		'
		'cmbAutoCheckUpdates
		'
		Me.cmbAutoCheckUpdates.BackColor = System.Drawing.SystemColors.Window
		Me.cmbAutoCheckUpdates.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAutoCheckUpdates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbAutoCheckUpdates.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAutoCheckUpdates.Items.AddRange(New Object() {"OFF", "ON"})
		Me.cmbAutoCheckUpdates.Location = New System.Drawing.Point(256, 91)
		Me.cmbAutoCheckUpdates.Name = "cmbAutoCheckUpdates"
		Me.cmbAutoCheckUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAutoCheckUpdates.Size = New System.Drawing.Size(98, 24)
		Me.cmbAutoCheckUpdates.TabIndex = 104
		'
		'cmbSecureTransfer
		'
		Me.cmbSecureTransfer.BackColor = System.Drawing.SystemColors.Window
		Me.cmbSecureTransfer.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbSecureTransfer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSecureTransfer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbSecureTransfer.Items.AddRange(New Object() {"ON", "OFF"})
		Me.cmbSecureTransfer.Location = New System.Drawing.Point(254, 54)
		Me.cmbSecureTransfer.Name = "cmbSecureTransfer"
		Me.cmbSecureTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbSecureTransfer.Size = New System.Drawing.Size(98, 24)
		Me.cmbSecureTransfer.TabIndex = 103
		'
		'chkNCOAserver
		'
		Me.chkNCOAserver.BackColor = System.Drawing.Color.White
		Me.chkNCOAserver.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNCOAserver.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNCOAserver.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNCOAserver.Location = New System.Drawing.Point(7, 22)
		Me.chkNCOAserver.Name = "chkNCOAserver"
		Me.chkNCOAserver.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNCOAserver.Size = New System.Drawing.Size(177, 21)
		Me.chkNCOAserver.TabIndex = 109
		Me.chkNCOAserver.Text = "Specify NCOA server"
		Me.chkNCOAserver.UseVisualStyleBackColor = False
		'
		'txtNCOAServer
		'
		Me.txtNCOAServer.AcceptsReturn = True
		Me.txtNCOAServer.BackColor = System.Drawing.SystemColors.Window
		Me.txtNCOAServer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNCOAServer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNCOAServer.Location = New System.Drawing.Point(201, 20)
		Me.txtNCOAServer.MaxLength = 0
		Me.txtNCOAServer.Name = "txtNCOAServer"
		Me.txtNCOAServer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNCOAServer.Size = New System.Drawing.Size(153, 23)
		Me.txtNCOAServer.TabIndex = 110
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.White
		Me.Frame2.Controls.Add(Me.cmdGotoAutoSave)
		Me.Frame2.Controls.Add(Me.chkAutoSaveDelete)
		Me.Frame2.Controls.Add(Me.txtDays)
		Me.Frame2.Controls.Add(Me.Label9)
		Me.Frame2.Controls.Add(Me.lblAutoSaveDiskSpace)
		Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(386, 30)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(416, 106)
		Me.Frame2.TabIndex = 60
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Auto Save"
		'
		'cmdGotoAutoSave
		'
		Me.cmdGotoAutoSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdGotoAutoSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGotoAutoSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdGotoAutoSave.ForeColor = System.Drawing.Color.White
		Me.cmdGotoAutoSave.Location = New System.Drawing.Point(240, 17)
		Me.cmdGotoAutoSave.Name = "cmdGotoAutoSave"
		Me.cmdGotoAutoSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGotoAutoSave.Size = New System.Drawing.Size(173, 41)
		Me.cmdGotoAutoSave.TabIndex = 6
		Me.cmdGotoAutoSave.Text = "Go to AutoSaves"
		Me.cmdGotoAutoSave.UseVisualStyleBackColor = False
		'
		'chkAutoSaveDelete
		'
		Me.chkAutoSaveDelete.BackColor = System.Drawing.Color.White
		Me.chkAutoSaveDelete.Checked = True
		Me.chkAutoSaveDelete.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAutoSaveDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAutoSaveDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAutoSaveDelete.Location = New System.Drawing.Point(8, 67)
		Me.chkAutoSaveDelete.Name = "chkAutoSaveDelete"
		Me.chkAutoSaveDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAutoSaveDelete.Size = New System.Drawing.Size(226, 32)
		Me.chkAutoSaveDelete.TabIndex = 7
		Me.chkAutoSaveDelete.Text = "Delete auto save files after:"
		Me.chkAutoSaveDelete.UseVisualStyleBackColor = False
		'
		'txtDays
		'
		Me.txtDays.AcceptsReturn = True
		Me.txtDays.BackColor = System.Drawing.SystemColors.Window
		Me.txtDays.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDays.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDays.Location = New System.Drawing.Point(256, 74)
		Me.txtDays.MaxLength = 0
		Me.txtDays.Name = "txtDays"
		Me.txtDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDays.Size = New System.Drawing.Size(41, 21)
		Me.txtDays.TabIndex = 8
		Me.txtDays.Text = "30"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.White
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(303, 76)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(33, 17)
		Me.Label9.TabIndex = 62
		Me.Label9.Text = "days."
		'
		'lblAutoSaveDiskSpace
		'
		Me.lblAutoSaveDiskSpace.BackColor = System.Drawing.Color.Transparent
		Me.lblAutoSaveDiskSpace.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAutoSaveDiskSpace.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAutoSaveDiskSpace.Location = New System.Drawing.Point(8, 16)
		Me.lblAutoSaveDiskSpace.Name = "lblAutoSaveDiskSpace"
		Me.lblAutoSaveDiskSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAutoSaveDiskSpace.Size = New System.Drawing.Size(226, 41)
		Me.lblAutoSaveDiskSpace.TabIndex = 61
		Me.lblAutoSaveDiskSpace.Text = "AutoSave directory size:"
		'
		'chkAuditTrail
		'
		Me.chkAuditTrail.BackColor = System.Drawing.Color.White
		Me.chkAuditTrail.Checked = True
		Me.chkAuditTrail.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAuditTrail.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAuditTrail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAuditTrail.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAuditTrail.Location = New System.Drawing.Point(242, 36)
		Me.chkAuditTrail.Name = "chkAuditTrail"
		Me.chkAuditTrail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAuditTrail.Size = New System.Drawing.Size(151, 39)
		Me.chkAuditTrail.TabIndex = 2
		Me.chkAuditTrail.Text = "Enable Audit Trailing"
		Me.chkAuditTrail.UseVisualStyleBackColor = False
		'
		'frmLanguage
		'
		Me.frmLanguage.BackColor = System.Drawing.Color.White
		Me.frmLanguage.Controls.Add(Me.optFrench)
		Me.frmLanguage.Controls.Add(Me.optEnglish)
		Me.frmLanguage.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frmLanguage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmLanguage.Location = New System.Drawing.Point(9, 30)
		Me.frmLanguage.Name = "frmLanguage"
		Me.frmLanguage.Padding = New System.Windows.Forms.Padding(0)
		Me.frmLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmLanguage.Size = New System.Drawing.Size(220, 45)
		Me.frmLanguage.TabIndex = 63
		Me.frmLanguage.TabStop = False
		Me.frmLanguage.Text = "Language"
		'
		'optFrench
		'
		Me.optFrench.BackColor = System.Drawing.Color.White
		Me.optFrench.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFrench.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optFrench.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFrench.Location = New System.Drawing.Point(116, 18)
		Me.optFrench.Name = "optFrench"
		Me.optFrench.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFrench.Size = New System.Drawing.Size(77, 24)
		Me.optFrench.TabIndex = 1
		Me.optFrench.TabStop = True
		Me.optFrench.Text = "French"
		Me.optFrench.UseVisualStyleBackColor = False
		'
		'optEnglish
		'
		Me.optEnglish.BackColor = System.Drawing.Color.White
		Me.optEnglish.Checked = True
		Me.optEnglish.Cursor = System.Windows.Forms.Cursors.Default
		Me.optEnglish.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optEnglish.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optEnglish.Location = New System.Drawing.Point(5, 19)
		Me.optEnglish.Name = "optEnglish"
		Me.optEnglish.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optEnglish.Size = New System.Drawing.Size(110, 23)
		Me.optEnglish.TabIndex = 0
		Me.optEnglish.TabStop = True
		Me.optEnglish.Text = "English"
		Me.optEnglish.UseVisualStyleBackColor = False
		'
		'fraWorkPath
		'
		Me.fraWorkPath.BackColor = System.Drawing.Color.White
		Me.fraWorkPath.Controls.Add(Me.cmdSpecifyBrowse)
		Me.fraWorkPath.Controls.Add(Me.txtSpecifyLocation)
		Me.fraWorkPath.Controls.Add(Me.optWorkPathSpecify)
		Me.fraWorkPath.Controls.Add(Me.optWorkPathDefault)
		Me.fraWorkPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraWorkPath.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraWorkPath.Location = New System.Drawing.Point(386, 142)
		Me.fraWorkPath.Name = "fraWorkPath"
		Me.fraWorkPath.Padding = New System.Windows.Forms.Padding(0)
		Me.fraWorkPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraWorkPath.Size = New System.Drawing.Size(413, 102)
		Me.fraWorkPath.TabIndex = 99
		Me.fraWorkPath.TabStop = False
		Me.fraWorkPath.Text = "Work Folder"
		'
		'cmdSpecifyBrowse
		'
		Me.cmdSpecifyBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSpecifyBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSpecifyBrowse.Enabled = False
		Me.cmdSpecifyBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdSpecifyBrowse.Location = New System.Drawing.Point(380, 73)
		Me.cmdSpecifyBrowse.Name = "cmdSpecifyBrowse"
		Me.cmdSpecifyBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSpecifyBrowse.Size = New System.Drawing.Size(30, 26)
		Me.cmdSpecifyBrowse.TabIndex = 105
		Me.cmdSpecifyBrowse.Text = "..."
		Me.cmdSpecifyBrowse.UseVisualStyleBackColor = False
		'
		'txtSpecifyLocation
		'
		Me.txtSpecifyLocation.AcceptsReturn = True
		Me.txtSpecifyLocation.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpecifyLocation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpecifyLocation.Enabled = False
		Me.txtSpecifyLocation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpecifyLocation.Location = New System.Drawing.Point(34, 74)
		Me.txtSpecifyLocation.MaxLength = 0
		Me.txtSpecifyLocation.Name = "txtSpecifyLocation"
		Me.txtSpecifyLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpecifyLocation.Size = New System.Drawing.Size(340, 21)
		Me.txtSpecifyLocation.TabIndex = 104
		'
		'optWorkPathSpecify
		'
		Me.optWorkPathSpecify.BackColor = System.Drawing.Color.White
		Me.optWorkPathSpecify.Cursor = System.Windows.Forms.Cursors.Default
		Me.optWorkPathSpecify.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optWorkPathSpecify.Location = New System.Drawing.Point(8, 47)
		Me.optWorkPathSpecify.Name = "optWorkPathSpecify"
		Me.optWorkPathSpecify.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optWorkPathSpecify.Size = New System.Drawing.Size(151, 21)
		Me.optWorkPathSpecify.TabIndex = 103
		Me.optWorkPathSpecify.TabStop = True
		Me.optWorkPathSpecify.Text = "Specify Location"
		Me.optWorkPathSpecify.UseVisualStyleBackColor = False
		'
		'optWorkPathDefault
		'
		Me.optWorkPathDefault.BackColor = System.Drawing.Color.White
		Me.optWorkPathDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.optWorkPathDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optWorkPathDefault.Location = New System.Drawing.Point(8, 22)
		Me.optWorkPathDefault.Name = "optWorkPathDefault"
		Me.optWorkPathDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optWorkPathDefault.Size = New System.Drawing.Size(185, 17)
		Me.optWorkPathDefault.TabIndex = 100
		Me.optWorkPathDefault.TabStop = True
		Me.optWorkPathDefault.Text = "Default Location"
		Me.optWorkPathDefault.UseVisualStyleBackColor = False
		'
		'SSTab1
		'
		Me.SSTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.SSTab1.Controls.Add(Me.tabPagePreferences)
		Me.SSTab1.Controls.Add(Me.tabPageDatapaths)
		Me.SSTab1.Controls.Add(Me.tabPageCASort)
		Me.SSTab1.Controls.Add(Me.tabPageUSSort)
		Me.SSTab1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 24)
		Me.SSTab1.Location = New System.Drawing.Point(1, 1)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 0
		Me.SSTab1.Size = New System.Drawing.Size(817, 398)
		Me.SSTab1.TabIndex = 12
		'
		'FormSettings2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(819, 450)
		Me.Controls.Add(Me.cmdImportSettings)
		Me.Controls.Add(Me.cmdExportSettings)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.SSTab1)
		Me.Controls.Add(Me.Label11)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormSettings2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Settings"
		Me.tabPageUSSort.ResumeLayout(False)
		Me.Frame5.ResumeLayout(False)
		Me.Frame5.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.Frame6.ResumeLayout(False)
		Me.tabPageCASort.ResumeLayout(False)
		Me.tabPageCASort.PerformLayout()
		Me.grpTrayPresets.ResumeLayout(False)
		Me.frmPalletDefaults.ResumeLayout(False)
		Me.frmPalletDefaults.PerformLayout()
		Me.Frame9.ResumeLayout(False)
		Me.Frame9.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.tabPageDatapaths.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame8.ResumeLayout(False)
		Me.Frame8.PerformLayout()
		Me.Frame7.ResumeLayout(False)
		Me.Frame7.PerformLayout()
		Me.tabPagePreferences.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.frmLanguage.ResumeLayout(False)
		Me.fraWorkPath.ResumeLayout(False)
		Me.fraWorkPath.PerformLayout()
		Me.SSTab1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
