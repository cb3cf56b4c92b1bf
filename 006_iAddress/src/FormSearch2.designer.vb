Partial Class FormSearch2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSearch2))
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        picMapAddress = New System.Windows.Forms.PictureBox()
        cmdSetOptions = New System.Windows.Forms.Button()
        Frame1 = New System.Windows.Forms.GroupBox()
        fraGeocodingOptions = New System.Windows.Forms.Panel()
        optUnsigned = New System.Windows.Forms.RadioButton()
        optSignedDegrees = New System.Windows.Forms.RadioButton()
        txtLatitude = New System.Windows.Forms.TextBox()
        txtLongitude = New System.Windows.Forms.TextBox()
        txtComment = New System.Windows.Forms.TextBox()
        txtStatus = New System.Windows.Forms.TextBox()
        cmdRevert = New System.Windows.Forms.Button()
        optAddRecord = New System.Windows.Forms.RadioButton()
        optEditRecord = New System.Windows.Forms.RadioButton()
        chkAutoSearch = New System.Windows.Forms.CheckBox()
        cmdDeleteRecord = New System.Windows.Forms.Button()
        cmdNext = New System.Windows.Forms.Button()
        cmdPrev = New System.Windows.Forms.Button()
        txtCorrectMessage = New System.Windows.Forms.TextBox()
        cmdValid = New System.Windows.Forms.Button()
        txtPC = New System.Windows.Forms.TextBox()
        txtProv = New System.Windows.Forms.TextBox()
        txtCity = New System.Windows.Forms.TextBox()
        txtAdd = New System.Windows.Forms.TextBox()
        cmdLookupStreet = New System.Windows.Forms.Button()
        cmdLookupPostalCode = New System.Windows.Forms.Button()
        cmdAddressSave = New System.Windows.Forms.Button()
        txtAdd2 = New System.Windows.Forms.TextBox()
        cmdClear = New System.Windows.Forms.Button()
        Label14 = New System.Windows.Forms.Label()
        Label13 = New System.Windows.Forms.Label()
        Label12 = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        Label9 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        lblStatus = New System.Windows.Forms.Label()
        txtName3 = New System.Windows.Forms.TextBox()
        txtName2 = New System.Windows.Forms.TextBox()
        txtLastName = New System.Windows.Forms.TextBox()
        txtFirstName = New System.Windows.Forms.TextBox()
        txtName1 = New System.Windows.Forms.TextBox()
        lblName3 = New System.Windows.Forms.Label()
        lblName2 = New System.Windows.Forms.Label()
        lblLastName = New System.Windows.Forms.Label()
        lblFirstName = New System.Windows.Forms.Label()
        lblName1 = New System.Windows.Forms.Label()
        TimerCity = New System.Windows.Forms.Timer(components)
        cmdExit = New System.Windows.Forms.Button()
        lblDisclaimer = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        FrameNameFields = New System.Windows.Forms.Panel()
        DisplayGrid = New System.Windows.Forms.DataGridView()
        Frame2 = New System.Windows.Forms.Panel()
        SSTab2 = New System.Windows.Forms.TabControl()
        _SSTab2_TabPage0 = New System.Windows.Forms.TabPage()
        Label8 = New System.Windows.Forms.Label()
        txtNumber = New System.Windows.Forms.TextBox()
        lstStreets = New System.Windows.Forms.ListBox()
        cmdLookupStreets = New System.Windows.Forms.Button()
        txtStreetSearch = New System.Windows.Forms.TextBox()
        cmdStreetNameNext = New System.Windows.Forms.Button()
        _SSTab2_TabPage1 = New System.Windows.Forms.TabPage()
        cmdListPOBoxes = New System.Windows.Forms.Button()
        cmdListGD = New System.Windows.Forms.Button()
        cmdListRoute = New System.Windows.Forms.Button()
        txtPOBoxNum = New System.Windows.Forms.TextBox()
        txtRouteNum = New System.Windows.Forms.TextBox()
        cmdSearchPOBox = New System.Windows.Forms.Button()
        cmdSearchRouteNum = New System.Windows.Forms.Button()
        lblRouteExplanation = New System.Windows.Forms.Label()
        lblPOBox_explanation = New System.Windows.Forms.Label()
        lblGD_explanation = New System.Windows.Forms.Label()
        _SSTab2_TabPage2 = New System.Windows.Forms.TabPage()
        ListView1 = New System.Windows.Forms.ListView()
        cmdLookupAlts = New System.Windows.Forms.Button()
        txtSearchAlternates = New System.Windows.Forms.TextBox()
        _SSTab2_TabPage3 = New System.Windows.Forms.TabPage()
        cmdLookupLVR = New System.Windows.Forms.Button()
        txtSearchLVR = New System.Windows.Forms.TextBox()
        ListView2 = New System.Windows.Forms.ListView()
        _SSTab2_TabPage4 = New System.Windows.Forms.TabPage()
        ListView3 = New System.Windows.Forms.ListView()
        txtSearchAltCities = New System.Windows.Forms.TextBox()
        cmdSelectCity = New System.Windows.Forms.Button()
        lstCity = New System.Windows.Forms.ListBox()
        txtCitySearch = New System.Windows.Forms.TextBox()
        cmbProvince = New System.Windows.Forms.ComboBox()
        Label7 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        lblSearching = New System.Windows.Forms.Label()
        Label15 = New System.Windows.Forms.Label()
        cmdClose = New System.Windows.Forms.Button()
        CType(picMapAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Frame1.SuspendLayout()
        fraGeocodingOptions.SuspendLayout()
        FrameNameFields.SuspendLayout()
        CType(DisplayGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Frame2.SuspendLayout()
        SSTab2.SuspendLayout()
        _SSTab2_TabPage0.SuspendLayout()
        _SSTab2_TabPage1.SuspendLayout()
        _SSTab2_TabPage2.SuspendLayout()
        _SSTab2_TabPage3.SuspendLayout()
        _SSTab2_TabPage4.SuspendLayout()
        SuspendLayout()
        '
        'picMapAddress
        '
        picMapAddress.BackColor = System.Drawing.SystemColors.Window
        picMapAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        picMapAddress.Cursor = System.Windows.Forms.Cursors.Default
        picMapAddress.ForeColor = System.Drawing.SystemColors.WindowText
        picMapAddress.Image = CType(resources.GetObject("picMapAddress.Image"), System.Drawing.Image)
        picMapAddress.Location = New System.Drawing.Point(520, 17)
        picMapAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        picMapAddress.Name = "picMapAddress"
        picMapAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        picMapAddress.Size = New System.Drawing.Size(26, 25)
        picMapAddress.TabIndex = 78
        picMapAddress.TabStop = False
        ToolTip1.SetToolTip(picMapAddress, "Map Address")
        '
        'cmdSetOptions
        '
        cmdSetOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdSetOptions.Cursor = System.Windows.Forms.Cursors.Default
        cmdSetOptions.ForeColor = System.Drawing.Color.White
        cmdSetOptions.Location = New System.Drawing.Point(667, 120)
        cmdSetOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdSetOptions.Name = "cmdSetOptions"
        cmdSetOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSetOptions.Size = New System.Drawing.Size(158, 25)
        cmdSetOptions.TabIndex = 40
        cmdSetOptions.TabStop = False
        cmdSetOptions.Text = "Correction &Options"
        ToolTip1.SetToolTip(cmdSetOptions, "Select formatting options for corrected addresses")
        cmdSetOptions.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Frame1.BackColor = System.Drawing.Color.White
        Frame1.Controls.Add(fraGeocodingOptions)
        Frame1.Controls.Add(txtLatitude)
        Frame1.Controls.Add(txtLongitude)
        Frame1.Controls.Add(picMapAddress)
        Frame1.Controls.Add(txtComment)
        Frame1.Controls.Add(txtStatus)
        Frame1.Controls.Add(cmdRevert)
        Frame1.Controls.Add(optAddRecord)
        Frame1.Controls.Add(optEditRecord)
        Frame1.Controls.Add(chkAutoSearch)
        Frame1.Controls.Add(cmdDeleteRecord)
        Frame1.Controls.Add(cmdNext)
        Frame1.Controls.Add(cmdPrev)
        Frame1.Controls.Add(cmdSetOptions)
        Frame1.Controls.Add(txtCorrectMessage)
        Frame1.Controls.Add(cmdValid)
        Frame1.Controls.Add(txtPC)
        Frame1.Controls.Add(txtProv)
        Frame1.Controls.Add(txtCity)
        Frame1.Controls.Add(txtAdd)
        Frame1.Controls.Add(cmdLookupStreet)
        Frame1.Controls.Add(cmdLookupPostalCode)
        Frame1.Controls.Add(cmdAddressSave)
        Frame1.Controls.Add(txtAdd2)
        Frame1.Controls.Add(cmdClear)
        Frame1.Controls.Add(Label14)
        Frame1.Controls.Add(Label13)
        Frame1.Controls.Add(Label12)
        Frame1.Controls.Add(Label11)
        Frame1.Controls.Add(Label10)
        Frame1.Controls.Add(Label9)
        Frame1.Controls.Add(Label1)
        Frame1.Controls.Add(Label4)
        Frame1.Controls.Add(Label3)
        Frame1.Controls.Add(Label2)
        Frame1.Controls.Add(lblStatus)
        Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Frame1.Location = New System.Drawing.Point(3, 25)
        Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Frame1.Name = "Frame1"
        Frame1.Padding = New System.Windows.Forms.Padding(0)
        Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame1.Size = New System.Drawing.Size(825, 246)
        Frame1.TabIndex = 33
        Frame1.TabStop = False
        Frame1.Text = "Quick Search"
        '
        'fraGeocodingOptions
        '
        fraGeocodingOptions.BackColor = System.Drawing.Color.White
        fraGeocodingOptions.Controls.Add(optUnsigned)
        fraGeocodingOptions.Controls.Add(optSignedDegrees)
        fraGeocodingOptions.Cursor = System.Windows.Forms.Cursors.Default
        fraGeocodingOptions.ForeColor = System.Drawing.SystemColors.ControlText
        fraGeocodingOptions.Location = New System.Drawing.Point(189, 146)
        fraGeocodingOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        fraGeocodingOptions.Name = "fraGeocodingOptions"
        fraGeocodingOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        fraGeocodingOptions.Size = New System.Drawing.Size(177, 84)
        fraGeocodingOptions.TabIndex = 83
        '
        'optUnsigned
        '
        optUnsigned.BackColor = System.Drawing.Color.White
        optUnsigned.Cursor = System.Windows.Forms.Cursors.Default
        optUnsigned.ForeColor = System.Drawing.SystemColors.ControlText
        optUnsigned.Location = New System.Drawing.Point(12, 61)
        optUnsigned.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        optUnsigned.Name = "optUnsigned"
        optUnsigned.RightToLeft = System.Windows.Forms.RightToLeft.No
        optUnsigned.Size = New System.Drawing.Size(160, 21)
        optUnsigned.TabIndex = 85
        optUnsigned.TabStop = True
        optUnsigned.Text = "Unsigned Degrees"
        optUnsigned.UseVisualStyleBackColor = False
        '
        'optSignedDegrees
        '
        optSignedDegrees.BackColor = System.Drawing.Color.White
        optSignedDegrees.Checked = True
        optSignedDegrees.Cursor = System.Windows.Forms.Cursors.Default
        optSignedDegrees.ForeColor = System.Drawing.SystemColors.ControlText
        optSignedDegrees.Location = New System.Drawing.Point(12, 32)
        optSignedDegrees.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        optSignedDegrees.Name = "optSignedDegrees"
        optSignedDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        optSignedDegrees.Size = New System.Drawing.Size(132, 21)
        optSignedDegrees.TabIndex = 84
        optSignedDegrees.TabStop = True
        optSignedDegrees.Text = "Signed Degrees"
        optSignedDegrees.UseVisualStyleBackColor = False
        '
        'txtLatitude
        '
        txtLatitude.AcceptsReturn = True
        txtLatitude.BackColor = System.Drawing.SystemColors.Window
        txtLatitude.Cursor = System.Windows.Forms.Cursors.IBeam
        txtLatitude.ForeColor = System.Drawing.SystemColors.WindowText
        txtLatitude.Location = New System.Drawing.Point(91, 206)
        txtLatitude.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtLatitude.MaxLength = 0
        txtLatitude.Name = "txtLatitude"
        txtLatitude.ReadOnly = True
        txtLatitude.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtLatitude.Size = New System.Drawing.Size(92, 23)
        txtLatitude.TabIndex = 82
        '
        'txtLongitude
        '
        txtLongitude.AcceptsReturn = True
        txtLongitude.BackColor = System.Drawing.SystemColors.Window
        txtLongitude.Cursor = System.Windows.Forms.Cursors.IBeam
        txtLongitude.ForeColor = System.Drawing.SystemColors.WindowText
        txtLongitude.Location = New System.Drawing.Point(91, 175)
        txtLongitude.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtLongitude.MaxLength = 0
        txtLongitude.Name = "txtLongitude"
        txtLongitude.ReadOnly = True
        txtLongitude.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtLongitude.Size = New System.Drawing.Size(92, 23)
        txtLongitude.TabIndex = 81
        '
        'txtComment
        '
        txtComment.AcceptsReturn = True
        txtComment.BackColor = System.Drawing.SystemColors.Window
        txtComment.Cursor = System.Windows.Forms.Cursors.IBeam
        txtComment.ForeColor = System.Drawing.SystemColors.WindowText
        txtComment.Location = New System.Drawing.Point(495, 184)
        txtComment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtComment.MaxLength = 0
        txtComment.Name = "txtComment"
        txtComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtComment.Size = New System.Drawing.Size(160, 23)
        txtComment.TabIndex = 76
        '
        'txtStatus
        '
        txtStatus.AcceptsReturn = True
        txtStatus.BackColor = System.Drawing.SystemColors.Window
        txtStatus.Cursor = System.Windows.Forms.Cursors.IBeam
        txtStatus.ForeColor = System.Drawing.SystemColors.WindowText
        txtStatus.Location = New System.Drawing.Point(495, 215)
        txtStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtStatus.MaxLength = 0
        txtStatus.Name = "txtStatus"
        txtStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtStatus.Size = New System.Drawing.Size(160, 23)
        txtStatus.TabIndex = 74
        '
        'cmdRevert
        '
        cmdRevert.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdRevert.Cursor = System.Windows.Forms.Cursors.Default
        cmdRevert.ForeColor = System.Drawing.Color.White
        cmdRevert.Location = New System.Drawing.Point(376, 120)
        cmdRevert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdRevert.Name = "cmdRevert"
        cmdRevert.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdRevert.Size = New System.Drawing.Size(284, 25)
        cmdRevert.TabIndex = 72
        cmdRevert.Text = "Re&vert to Import"
        cmdRevert.UseVisualStyleBackColor = False
        '
        'optAddRecord
        '
        optAddRecord.BackColor = System.Drawing.Color.White
        optAddRecord.Cursor = System.Windows.Forms.Cursors.Default
        optAddRecord.ForeColor = System.Drawing.SystemColors.ControlText
        optAddRecord.Location = New System.Drawing.Point(667, 180)
        optAddRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        optAddRecord.Name = "optAddRecord"
        optAddRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        optAddRecord.Size = New System.Drawing.Size(155, 31)
        optAddRecord.TabIndex = 60
        optAddRecord.TabStop = True
        optAddRecord.Text = "Add Record"
        optAddRecord.UseVisualStyleBackColor = False
        '
        'optEditRecord
        '
        optEditRecord.BackColor = System.Drawing.Color.White
        optEditRecord.Checked = True
        optEditRecord.Cursor = System.Windows.Forms.Cursors.Default
        optEditRecord.ForeColor = System.Drawing.SystemColors.ControlText
        optEditRecord.Location = New System.Drawing.Point(667, 149)
        optEditRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        optEditRecord.Name = "optEditRecord"
        optEditRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        optEditRecord.Size = New System.Drawing.Size(155, 31)
        optEditRecord.TabIndex = 59
        optEditRecord.TabStop = True
        optEditRecord.Text = "Edit Record"
        optEditRecord.UseVisualStyleBackColor = False
        '
        'chkAutoSearch
        '
        chkAutoSearch.BackColor = System.Drawing.Color.White
        chkAutoSearch.Checked = True
        chkAutoSearch.CheckState = System.Windows.Forms.CheckState.Checked
        chkAutoSearch.Cursor = System.Windows.Forms.Cursors.Default
        chkAutoSearch.ForeColor = System.Drawing.SystemColors.ControlText
        chkAutoSearch.Location = New System.Drawing.Point(667, 208)
        chkAutoSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        chkAutoSearch.Name = "chkAutoSearch"
        chkAutoSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkAutoSearch.Size = New System.Drawing.Size(141, 31)
        chkAutoSearch.TabIndex = 58
        chkAutoSearch.Text = "Auto Search"
        chkAutoSearch.UseVisualStyleBackColor = False
        '
        'cmdDeleteRecord
        '
        cmdDeleteRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdDeleteRecord.Cursor = System.Windows.Forms.Cursors.Default
        cmdDeleteRecord.ForeColor = System.Drawing.Color.White
        cmdDeleteRecord.Location = New System.Drawing.Point(519, 88)
        cmdDeleteRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdDeleteRecord.Name = "cmdDeleteRecord"
        cmdDeleteRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdDeleteRecord.Size = New System.Drawing.Size(140, 25)
        cmdDeleteRecord.TabIndex = 44
        cmdDeleteRecord.TabStop = False
        cmdDeleteRecord.Text = "&Delete record"
        cmdDeleteRecord.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        cmdNext.ForeColor = System.Drawing.Color.White
        cmdNext.Location = New System.Drawing.Point(748, 56)
        cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdNext.Name = "cmdNext"
        cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdNext.Size = New System.Drawing.Size(77, 25)
        cmdNext.TabIndex = 42
        cmdNext.TabStop = False
        cmdNext.Text = "&Next"
        cmdNext.UseVisualStyleBackColor = False
        cmdNext.Visible = False
        '
        'cmdPrev
        '
        cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdPrev.Cursor = System.Windows.Forms.Cursors.Default
        cmdPrev.ForeColor = System.Drawing.Color.White
        cmdPrev.Location = New System.Drawing.Point(667, 56)
        cmdPrev.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdPrev.Name = "cmdPrev"
        cmdPrev.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdPrev.Size = New System.Drawing.Size(77, 25)
        cmdPrev.TabIndex = 41
        cmdPrev.TabStop = False
        cmdPrev.Text = "P&revious"
        cmdPrev.UseVisualStyleBackColor = False
        cmdPrev.Visible = False
        '
        'txtCorrectMessage
        '
        txtCorrectMessage.AcceptsReturn = True
        txtCorrectMessage.BackColor = System.Drawing.SystemColors.Window
        txtCorrectMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        txtCorrectMessage.ForeColor = System.Drawing.SystemColors.WindowText
        txtCorrectMessage.Location = New System.Drawing.Point(495, 153)
        txtCorrectMessage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtCorrectMessage.MaxLength = 0
        txtCorrectMessage.Name = "txtCorrectMessage"
        txtCorrectMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtCorrectMessage.Size = New System.Drawing.Size(160, 23)
        txtCorrectMessage.TabIndex = 46
        txtCorrectMessage.TabStop = False
        txtCorrectMessage.Visible = False
        '
        'cmdValid
        '
        cmdValid.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdValid.Cursor = System.Windows.Forms.Cursors.Default
        cmdValid.ForeColor = System.Drawing.Color.White
        cmdValid.Location = New System.Drawing.Point(376, 17)
        cmdValid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdValid.Name = "cmdValid"
        cmdValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdValid.Size = New System.Drawing.Size(140, 25)
        cmdValid.TabIndex = 6
        cmdValid.Text = "PCad S&uggestion"
        cmdValid.UseVisualStyleBackColor = False
        '
        'txtPC
        '
        txtPC.AcceptsReturn = True
        txtPC.BackColor = System.Drawing.SystemColors.Window
        txtPC.Cursor = System.Windows.Forms.Cursors.IBeam
        txtPC.ForeColor = System.Drawing.SystemColors.WindowText
        txtPC.Location = New System.Drawing.Point(91, 144)
        txtPC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtPC.MaxLength = 0
        txtPC.Name = "txtPC"
        txtPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtPC.Size = New System.Drawing.Size(92, 23)
        txtPC.TabIndex = 5
        '
        'txtProv
        '
        txtProv.AcceptsReturn = True
        txtProv.BackColor = System.Drawing.SystemColors.Window
        txtProv.Cursor = System.Windows.Forms.Cursors.IBeam
        txtProv.ForeColor = System.Drawing.SystemColors.WindowText
        txtProv.Location = New System.Drawing.Point(91, 113)
        txtProv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtProv.MaxLength = 0
        txtProv.Name = "txtProv"
        txtProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtProv.Size = New System.Drawing.Size(275, 23)
        txtProv.TabIndex = 4
        '
        'txtCity
        '
        txtCity.AcceptsReturn = True
        txtCity.BackColor = System.Drawing.SystemColors.Window
        txtCity.Cursor = System.Windows.Forms.Cursors.IBeam
        txtCity.ForeColor = System.Drawing.SystemColors.WindowText
        txtCity.Location = New System.Drawing.Point(91, 82)
        txtCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtCity.MaxLength = 0
        txtCity.Name = "txtCity"
        txtCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtCity.Size = New System.Drawing.Size(275, 23)
        txtCity.TabIndex = 3
        '
        'txtAdd
        '
        txtAdd.AcceptsReturn = True
        txtAdd.BackColor = System.Drawing.SystemColors.Window
        txtAdd.Cursor = System.Windows.Forms.Cursors.IBeam
        txtAdd.ForeColor = System.Drawing.SystemColors.WindowText
        txtAdd.Location = New System.Drawing.Point(91, 20)
        txtAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtAdd.MaxLength = 0
        txtAdd.Name = "txtAdd"
        txtAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtAdd.Size = New System.Drawing.Size(275, 23)
        txtAdd.TabIndex = 1
        '
        'cmdLookupStreet
        '
        cmdLookupStreet.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdLookupStreet.Cursor = System.Windows.Forms.Cursors.Default
        cmdLookupStreet.ForeColor = System.Drawing.Color.White
        cmdLookupStreet.Location = New System.Drawing.Point(376, 56)
        cmdLookupStreet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdLookupStreet.Name = "cmdLookupStreet"
        cmdLookupStreet.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdLookupStreet.Size = New System.Drawing.Size(140, 25)
        cmdLookupStreet.TabIndex = 7
        cmdLookupStreet.Text = "Search &Street Name"
        cmdLookupStreet.UseVisualStyleBackColor = False
        '
        'cmdLookupPostalCode
        '
        cmdLookupPostalCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdLookupPostalCode.Cursor = System.Windows.Forms.Cursors.Default
        cmdLookupPostalCode.ForeColor = System.Drawing.Color.White
        cmdLookupPostalCode.Location = New System.Drawing.Point(376, 88)
        cmdLookupPostalCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdLookupPostalCode.Name = "cmdLookupPostalCode"
        cmdLookupPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdLookupPostalCode.Size = New System.Drawing.Size(140, 25)
        cmdLookupPostalCode.TabIndex = 8
        cmdLookupPostalCode.Text = "Search &Postal Code"
        cmdLookupPostalCode.UseVisualStyleBackColor = False
        '
        'cmdAddressSave
        '
        cmdAddressSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdAddressSave.Cursor = System.Windows.Forms.Cursors.Default
        cmdAddressSave.ForeColor = System.Drawing.Color.White
        cmdAddressSave.Location = New System.Drawing.Point(520, 56)
        cmdAddressSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdAddressSave.Name = "cmdAddressSave"
        cmdAddressSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdAddressSave.Size = New System.Drawing.Size(140, 25)
        cmdAddressSave.TabIndex = 9
        cmdAddressSave.Text = "&Address Save"
        cmdAddressSave.UseVisualStyleBackColor = False
        cmdAddressSave.Visible = False
        '
        'txtAdd2
        '
        txtAdd2.AcceptsReturn = True
        txtAdd2.BackColor = System.Drawing.SystemColors.Window
        txtAdd2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtAdd2.ForeColor = System.Drawing.SystemColors.WindowText
        txtAdd2.Location = New System.Drawing.Point(91, 51)
        txtAdd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtAdd2.MaxLength = 0
        txtAdd2.Name = "txtAdd2"
        txtAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtAdd2.Size = New System.Drawing.Size(275, 23)
        txtAdd2.TabIndex = 2
        '
        'cmdClear
        '
        cmdClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        cmdClear.ForeColor = System.Drawing.Color.White
        cmdClear.Location = New System.Drawing.Point(667, 88)
        cmdClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdClear.Name = "cmdClear"
        cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdClear.Size = New System.Drawing.Size(158, 25)
        cmdClear.TabIndex = 34
        cmdClear.TabStop = False
        cmdClear.Text = "&Clear"
        cmdClear.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Label14.BackColor = System.Drawing.Color.White
        Label14.Cursor = System.Windows.Forms.Cursors.Default
        Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Label14.Location = New System.Drawing.Point(9, 207)
        Label14.Name = "Label14"
        Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label14.Size = New System.Drawing.Size(66, 21)
        Label14.TabIndex = 80
        Label14.Text = "Latitude"
        '
        'Label13
        '
        Label13.BackColor = System.Drawing.Color.White
        Label13.Cursor = System.Windows.Forms.Cursors.Default
        Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Label13.Location = New System.Drawing.Point(9, 178)
        Label13.Name = "Label13"
        Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label13.Size = New System.Drawing.Size(66, 21)
        Label13.TabIndex = 79
        Label13.Text = "Longitude"
        '
        'Label12
        '
        Label12.BackColor = System.Drawing.Color.White
        Label12.Cursor = System.Windows.Forms.Cursors.Default
        Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Label12.Location = New System.Drawing.Point(373, 187)
        Label12.Name = "Label12"
        Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label12.Size = New System.Drawing.Size(113, 21)
        Label12.TabIndex = 75
        Label12.Text = "Comment"
        '
        'Label11
        '
        Label11.BackColor = System.Drawing.Color.White
        Label11.Cursor = System.Windows.Forms.Cursors.Default
        Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Label11.Location = New System.Drawing.Point(373, 218)
        Label11.Name = "Label11"
        Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label11.Size = New System.Drawing.Size(57, 21)
        Label11.TabIndex = 73
        Label11.Text = "Status"
        '
        'Label10
        '
        Label10.BackColor = System.Drawing.Color.White
        Label10.Cursor = System.Windows.Forms.Cursors.Default
        Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Label10.Location = New System.Drawing.Point(9, 54)
        Label10.Name = "Label10"
        Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label10.Size = New System.Drawing.Size(76, 21)
        Label10.TabIndex = 55
        Label10.Text = "Address2"
        '
        'Label9
        '
        Label9.BackColor = System.Drawing.Color.Transparent
        Label9.Cursor = System.Windows.Forms.Cursors.Default
        Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Label9.Location = New System.Drawing.Point(373, 156)
        Label9.Name = "Label9"
        Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label9.Size = New System.Drawing.Size(116, 21)
        Label9.TabIndex = 45
        Label9.Text = "Possible Problem"
        Label9.Visible = False
        '
        'Label1
        '
        Label1.BackColor = System.Drawing.Color.White
        Label1.Cursor = System.Windows.Forms.Cursors.Default
        Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Label1.Location = New System.Drawing.Point(9, 23)
        Label1.Name = "Label1"
        Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label1.Size = New System.Drawing.Size(150, 21)
        Label1.TabIndex = 39
        Label1.Text = "Address1"
        '
        'Label4
        '
        Label4.BackColor = System.Drawing.Color.White
        Label4.Cursor = System.Windows.Forms.Cursors.Default
        Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Label4.Location = New System.Drawing.Point(9, 147)
        Label4.Name = "Label4"
        Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label4.Size = New System.Drawing.Size(76, 21)
        Label4.TabIndex = 38
        Label4.Text = "Postal Code"
        '
        'Label3
        '
        Label3.BackColor = System.Drawing.Color.White
        Label3.Cursor = System.Windows.Forms.Cursors.Default
        Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Label3.Location = New System.Drawing.Point(9, 116)
        Label3.Name = "Label3"
        Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label3.Size = New System.Drawing.Size(57, 21)
        Label3.TabIndex = 37
        Label3.Text = "Province"
        '
        'Label2
        '
        Label2.BackColor = System.Drawing.Color.White
        Label2.Cursor = System.Windows.Forms.Cursors.Default
        Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Label2.Location = New System.Drawing.Point(9, 85)
        Label2.Name = "Label2"
        Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label2.Size = New System.Drawing.Size(57, 21)
        Label2.TabIndex = 36
        Label2.Text = "City"
        '
        'lblStatus
        '
        lblStatus.BackColor = System.Drawing.SystemColors.Window
        lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        lblStatus.ForeColor = System.Drawing.Color.Black
        lblStatus.Location = New System.Drawing.Point(552, 12)
        lblStatus.Name = "lblStatus"
        lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblStatus.Size = New System.Drawing.Size(273, 34)
        lblStatus.TabIndex = 35
        lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        lblStatus.Visible = False
        '
        'txtName3
        '
        txtName3.AcceptsReturn = True
        txtName3.BackColor = System.Drawing.SystemColors.Window
        txtName3.Cursor = System.Windows.Forms.Cursors.IBeam
        txtName3.ForeColor = System.Drawing.SystemColors.WindowText
        txtName3.Location = New System.Drawing.Point(505, 47)
        txtName3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtName3.MaxLength = 0
        txtName3.Name = "txtName3"
        txtName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtName3.Size = New System.Drawing.Size(112, 23)
        txtName3.TabIndex = 67
        '
        'txtName2
        '
        txtName2.AcceptsReturn = True
        txtName2.BackColor = System.Drawing.SystemColors.Window
        txtName2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtName2.ForeColor = System.Drawing.SystemColors.WindowText
        txtName2.Location = New System.Drawing.Point(290, 47)
        txtName2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtName2.MaxLength = 0
        txtName2.Name = "txtName2"
        txtName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtName2.Size = New System.Drawing.Size(131, 23)
        txtName2.TabIndex = 66
        '
        'txtLastName
        '
        txtLastName.AcceptsReturn = True
        txtLastName.BackColor = System.Drawing.SystemColors.Window
        txtLastName.Cursor = System.Windows.Forms.Cursors.IBeam
        txtLastName.ForeColor = System.Drawing.SystemColors.WindowText
        txtLastName.Location = New System.Drawing.Point(290, 17)
        txtLastName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtLastName.MaxLength = 0
        txtLastName.Name = "txtLastName"
        txtLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtLastName.Size = New System.Drawing.Size(131, 23)
        txtLastName.TabIndex = 63
        '
        'txtFirstName
        '
        txtFirstName.AcceptsReturn = True
        txtFirstName.BackColor = System.Drawing.SystemColors.Window
        txtFirstName.Cursor = System.Windows.Forms.Cursors.IBeam
        txtFirstName.ForeColor = System.Drawing.SystemColors.WindowText
        txtFirstName.Location = New System.Drawing.Point(76, 17)
        txtFirstName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtFirstName.MaxLength = 0
        txtFirstName.Name = "txtFirstName"
        txtFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtFirstName.Size = New System.Drawing.Size(131, 23)
        txtFirstName.TabIndex = 62
        '
        'txtName1
        '
        txtName1.AcceptsReturn = True
        txtName1.BackColor = System.Drawing.SystemColors.Window
        txtName1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtName1.ForeColor = System.Drawing.SystemColors.WindowText
        txtName1.Location = New System.Drawing.Point(76, 47)
        txtName1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtName1.MaxLength = 0
        txtName1.Name = "txtName1"
        txtName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtName1.Size = New System.Drawing.Size(131, 23)
        txtName1.TabIndex = 65
        '
        'lblName3
        '
        lblName3.BackColor = System.Drawing.SystemColors.Control
        lblName3.Cursor = System.Windows.Forms.Cursors.Default
        lblName3.ForeColor = System.Drawing.SystemColors.ControlText
        lblName3.Location = New System.Drawing.Point(449, 47)
        lblName3.Name = "lblName3"
        lblName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblName3.Size = New System.Drawing.Size(66, 21)
        lblName3.TabIndex = 71
        lblName3.Text = "Name3"
        '
        'lblName2
        '
        lblName2.BackColor = System.Drawing.SystemColors.Control
        lblName2.Cursor = System.Windows.Forms.Cursors.Default
        lblName2.ForeColor = System.Drawing.SystemColors.ControlText
        lblName2.Location = New System.Drawing.Point(225, 47)
        lblName2.Name = "lblName2"
        lblName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblName2.Size = New System.Drawing.Size(57, 21)
        lblName2.TabIndex = 70
        lblName2.Text = "Name2"
        '
        'lblLastName
        '
        lblLastName.BackColor = System.Drawing.SystemColors.Control
        lblLastName.Cursor = System.Windows.Forms.Cursors.Default
        lblLastName.ForeColor = System.Drawing.SystemColors.ControlText
        lblLastName.Location = New System.Drawing.Point(225, 17)
        lblLastName.Name = "lblLastName"
        lblLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblLastName.Size = New System.Drawing.Size(57, 21)
        lblLastName.TabIndex = 69
        lblLastName.Text = "LastName"
        '
        'lblFirstName
        '
        lblFirstName.BackColor = System.Drawing.SystemColors.Control
        lblFirstName.Cursor = System.Windows.Forms.Cursors.Default
        lblFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        lblFirstName.Location = New System.Drawing.Point(10, 17)
        lblFirstName.Name = "lblFirstName"
        lblFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblFirstName.Size = New System.Drawing.Size(57, 21)
        lblFirstName.TabIndex = 68
        lblFirstName.Text = "FirstName"
        '
        'lblName1
        '
        lblName1.BackColor = System.Drawing.SystemColors.Control
        lblName1.Cursor = System.Windows.Forms.Cursors.Default
        lblName1.ForeColor = System.Drawing.SystemColors.ControlText
        lblName1.Location = New System.Drawing.Point(10, 47)
        lblName1.Name = "lblName1"
        lblName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblName1.Size = New System.Drawing.Size(48, 21)
        lblName1.TabIndex = 64
        lblName1.Text = "Name1"
        '
        'TimerCity
        '
        TimerCity.Interval = 1500
        '
        'cmdExit
        '
        cmdExit.BackColor = System.Drawing.SystemColors.Control
        cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        cmdExit.Location = New System.Drawing.Point(653, 639)
        cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdExit.Name = "cmdExit"
        cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdExit.Size = New System.Drawing.Size(113, 31)
        cmdExit.TabIndex = 0
        cmdExit.TabStop = False
        cmdExit.Text = "&Exit"
        cmdExit.UseVisualStyleBackColor = False
        cmdExit.Visible = False
        '
        'lblDisclaimer
        '
        lblDisclaimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lblDisclaimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        lblDisclaimer.Cursor = System.Windows.Forms.Cursors.Default
        lblDisclaimer.ForeColor = System.Drawing.Color.Black
        lblDisclaimer.Location = New System.Drawing.Point(0, 0)
        lblDisclaimer.Name = "lblDisclaimer"
        lblDisclaimer.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblDisclaimer.Size = New System.Drawing.Size(1123, 21)
        lblDisclaimer.TabIndex = 86
        lblDisclaimer.Text = "The results are based on address ranges and should not be used to validate the ex" &
    "istence of individual addresses."
        '
        'Label6
        '
        Label6.BackColor = System.Drawing.SystemColors.Control
        Label6.Cursor = System.Windows.Forms.Cursors.Default
        Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Label6.Location = New System.Drawing.Point(650, 614)
        Label6.Name = "Label6"
        Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label6.Size = New System.Drawing.Size(122, 21)
        Label6.TabIndex = 43
        Label6.Text = "Street Name"
        Label6.Visible = False
        '
        'FrameNameFields
        '
        FrameNameFields.Controls.Add(txtName3)
        FrameNameFields.Controls.Add(txtFirstName)
        FrameNameFields.Controls.Add(txtName2)
        FrameNameFields.Controls.Add(lblName1)
        FrameNameFields.Controls.Add(txtLastName)
        FrameNameFields.Controls.Add(lblFirstName)
        FrameNameFields.Controls.Add(lblLastName)
        FrameNameFields.Controls.Add(txtName1)
        FrameNameFields.Controls.Add(lblName2)
        FrameNameFields.Controls.Add(lblName3)
        FrameNameFields.Location = New System.Drawing.Point(12, 614)
        FrameNameFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        FrameNameFields.Name = "FrameNameFields"
        FrameNameFields.Size = New System.Drawing.Size(632, 90)
        FrameNameFields.TabIndex = 87
        '
        'DisplayGrid
        '
        DisplayGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DisplayGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DisplayGrid.Location = New System.Drawing.Point(6, 298)
        DisplayGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        DisplayGrid.Name = "DisplayGrid"
        DisplayGrid.ReadOnly = True
        DisplayGrid.Size = New System.Drawing.Size(825, 282)
        DisplayGrid.TabIndex = 88
        '
        'Frame2
        '
        Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Frame2.Controls.Add(SSTab2)
        Frame2.Controls.Add(cmdSelectCity)
        Frame2.Controls.Add(lstCity)
        Frame2.Controls.Add(txtCitySearch)
        Frame2.Controls.Add(cmbProvince)
        Frame2.Controls.Add(Label7)
        Frame2.Controls.Add(Label5)
        Frame2.Controls.Add(lblSearching)
        Frame2.Location = New System.Drawing.Point(833, 34)
        Frame2.Name = "Frame2"
        Frame2.Size = New System.Drawing.Size(288, 546)
        Frame2.TabIndex = 89
        '
        'SSTab2
        '
        SSTab2.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        SSTab2.Controls.Add(_SSTab2_TabPage0)
        SSTab2.Controls.Add(_SSTab2_TabPage1)
        SSTab2.Controls.Add(_SSTab2_TabPage2)
        SSTab2.Controls.Add(_SSTab2_TabPage3)
        SSTab2.Controls.Add(_SSTab2_TabPage4)
        SSTab2.ItemSize = New System.Drawing.Size(42, 18)
        SSTab2.Location = New System.Drawing.Point(6, 212)
        SSTab2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        SSTab2.Name = "SSTab2"
        SSTab2.SelectedIndex = 0
        SSTab2.Size = New System.Drawing.Size(279, 329)
        SSTab2.TabIndex = 58
        '
        '_SSTab2_TabPage0
        '
        _SSTab2_TabPage0.BackColor = System.Drawing.Color.White
        _SSTab2_TabPage0.Controls.Add(cmdClose)
        _SSTab2_TabPage0.Controls.Add(Label8)
        _SSTab2_TabPage0.Controls.Add(txtNumber)
        _SSTab2_TabPage0.Controls.Add(lstStreets)
        _SSTab2_TabPage0.Controls.Add(cmdLookupStreets)
        _SSTab2_TabPage0.Controls.Add(txtStreetSearch)
        _SSTab2_TabPage0.Controls.Add(cmdStreetNameNext)
        _SSTab2_TabPage0.Location = New System.Drawing.Point(4, 22)
        _SSTab2_TabPage0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        _SSTab2_TabPage0.Name = "_SSTab2_TabPage0"
        _SSTab2_TabPage0.Size = New System.Drawing.Size(271, 303)
        _SSTab2_TabPage0.TabIndex = 0
        _SSTab2_TabPage0.Text = "Streets"
        '
        'Label8
        '
        Label8.BackColor = System.Drawing.Color.White
        Label8.Cursor = System.Windows.Forms.Cursors.Default
        Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Label8.Location = New System.Drawing.Point(3, 219)
        Label8.Name = "Label8"
        Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label8.Size = New System.Drawing.Size(84, 40)
        Label8.TabIndex = 54
        Label8.Text = "Street # (optional)"
        '
        'txtNumber
        '
        txtNumber.AcceptsReturn = True
        txtNumber.BackColor = System.Drawing.SystemColors.Window
        txtNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        txtNumber.ForeColor = System.Drawing.SystemColors.WindowText
        txtNumber.Location = New System.Drawing.Point(94, 216)
        txtNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtNumber.MaxLength = 0
        txtNumber.Name = "txtNumber"
        txtNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtNumber.Size = New System.Drawing.Size(37, 23)
        txtNumber.TabIndex = 17
        '
        'lstStreets
        '
        lstStreets.BackColor = System.Drawing.SystemColors.Window
        lstStreets.Cursor = System.Windows.Forms.Cursors.Default
        lstStreets.ForeColor = System.Drawing.SystemColors.WindowText
        lstStreets.ItemHeight = 16
        lstStreets.Location = New System.Drawing.Point(3, 40)
        lstStreets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        lstStreets.Name = "lstStreets"
        lstStreets.RightToLeft = System.Windows.Forms.RightToLeft.No
        lstStreets.Size = New System.Drawing.Size(265, 164)
        lstStreets.TabIndex = 16
        '
        'cmdLookupStreets
        '
        cmdLookupStreets.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdLookupStreets.Cursor = System.Windows.Forms.Cursors.Default
        cmdLookupStreets.ForeColor = System.Drawing.Color.White
        cmdLookupStreets.Location = New System.Drawing.Point(141, 215)
        cmdLookupStreets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdLookupStreets.Name = "cmdLookupStreets"
        cmdLookupStreets.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdLookupStreets.Size = New System.Drawing.Size(127, 25)
        cmdLookupStreets.TabIndex = 18
        cmdLookupStreets.Text = "Lookup"
        cmdLookupStreets.UseVisualStyleBackColor = False
        '
        'txtStreetSearch
        '
        txtStreetSearch.AcceptsReturn = True
        txtStreetSearch.BackColor = System.Drawing.SystemColors.Window
        txtStreetSearch.Cursor = System.Windows.Forms.Cursors.IBeam
        txtStreetSearch.ForeColor = System.Drawing.SystemColors.WindowText
        txtStreetSearch.Location = New System.Drawing.Point(3, 7)
        txtStreetSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtStreetSearch.MaxLength = 0
        txtStreetSearch.Name = "txtStreetSearch"
        txtStreetSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtStreetSearch.Size = New System.Drawing.Size(198, 23)
        txtStreetSearch.TabIndex = 15
        '
        'cmdStreetNameNext
        '
        cmdStreetNameNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdStreetNameNext.Cursor = System.Windows.Forms.Cursors.Default
        cmdStreetNameNext.ForeColor = System.Drawing.Color.White
        cmdStreetNameNext.Location = New System.Drawing.Point(207, 7)
        cmdStreetNameNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdStreetNameNext.Name = "cmdStreetNameNext"
        cmdStreetNameNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdStreetNameNext.Size = New System.Drawing.Size(61, 25)
        cmdStreetNameNext.TabIndex = 77
        cmdStreetNameNext.Text = "Next"
        cmdStreetNameNext.UseVisualStyleBackColor = False
        '
        '_SSTab2_TabPage1
        '
        _SSTab2_TabPage1.BackColor = System.Drawing.Color.White
        _SSTab2_TabPage1.Controls.Add(cmdListPOBoxes)
        _SSTab2_TabPage1.Controls.Add(cmdListGD)
        _SSTab2_TabPage1.Controls.Add(cmdListRoute)
        _SSTab2_TabPage1.Controls.Add(txtPOBoxNum)
        _SSTab2_TabPage1.Controls.Add(txtRouteNum)
        _SSTab2_TabPage1.Controls.Add(cmdSearchPOBox)
        _SSTab2_TabPage1.Controls.Add(cmdSearchRouteNum)
        _SSTab2_TabPage1.Controls.Add(lblRouteExplanation)
        _SSTab2_TabPage1.Controls.Add(lblPOBox_explanation)
        _SSTab2_TabPage1.Controls.Add(lblGD_explanation)
        _SSTab2_TabPage1.Location = New System.Drawing.Point(4, 22)
        _SSTab2_TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        _SSTab2_TabPage1.Name = "_SSTab2_TabPage1"
        _SSTab2_TabPage1.Size = New System.Drawing.Size(271, 303)
        _SSTab2_TabPage1.TabIndex = 1
        _SSTab2_TabPage1.Text = "GD/RR/PO Boxes"
        '
        'cmdListPOBoxes
        '
        cmdListPOBoxes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdListPOBoxes.Cursor = System.Windows.Forms.Cursors.Default
        cmdListPOBoxes.ForeColor = System.Drawing.Color.White
        cmdListPOBoxes.Location = New System.Drawing.Point(9, 30)
        cmdListPOBoxes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdListPOBoxes.Name = "cmdListPOBoxes"
        cmdListPOBoxes.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdListPOBoxes.Size = New System.Drawing.Size(116, 25)
        cmdListPOBoxes.TabIndex = 19
        cmdListPOBoxes.Text = "PO Boxes"
        cmdListPOBoxes.UseVisualStyleBackColor = False
        '
        'cmdListGD
        '
        cmdListGD.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdListGD.Cursor = System.Windows.Forms.Cursors.Default
        cmdListGD.ForeColor = System.Drawing.Color.White
        cmdListGD.Location = New System.Drawing.Point(9, 141)
        cmdListGD.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdListGD.Name = "cmdListGD"
        cmdListGD.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdListGD.Size = New System.Drawing.Size(116, 25)
        cmdListGD.TabIndex = 22
        cmdListGD.Text = "GD"
        cmdListGD.UseVisualStyleBackColor = False
        '
        'cmdListRoute
        '
        cmdListRoute.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdListRoute.Cursor = System.Windows.Forms.Cursors.Default
        cmdListRoute.ForeColor = System.Drawing.Color.White
        cmdListRoute.Location = New System.Drawing.Point(9, 224)
        cmdListRoute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdListRoute.Name = "cmdListRoute"
        cmdListRoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdListRoute.Size = New System.Drawing.Size(116, 25)
        cmdListRoute.TabIndex = 23
        cmdListRoute.Text = "Route"
        cmdListRoute.UseVisualStyleBackColor = False
        '
        'txtPOBoxNum
        '
        txtPOBoxNum.AcceptsReturn = True
        txtPOBoxNum.BackColor = System.Drawing.SystemColors.Window
        txtPOBoxNum.Cursor = System.Windows.Forms.Cursors.IBeam
        txtPOBoxNum.ForeColor = System.Drawing.SystemColors.WindowText
        txtPOBoxNum.Location = New System.Drawing.Point(131, 65)
        txtPOBoxNum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtPOBoxNum.MaxLength = 0
        txtPOBoxNum.Name = "txtPOBoxNum"
        txtPOBoxNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtPOBoxNum.Size = New System.Drawing.Size(133, 23)
        txtPOBoxNum.TabIndex = 20
        '
        'txtRouteNum
        '
        txtRouteNum.AcceptsReturn = True
        txtRouteNum.BackColor = System.Drawing.SystemColors.Window
        txtRouteNum.Cursor = System.Windows.Forms.Cursors.IBeam
        txtRouteNum.ForeColor = System.Drawing.SystemColors.WindowText
        txtRouteNum.Location = New System.Drawing.Point(131, 258)
        txtRouteNum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtRouteNum.MaxLength = 0
        txtRouteNum.Name = "txtRouteNum"
        txtRouteNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtRouteNum.Size = New System.Drawing.Size(134, 23)
        txtRouteNum.TabIndex = 24
        '
        'cmdSearchPOBox
        '
        cmdSearchPOBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdSearchPOBox.Cursor = System.Windows.Forms.Cursors.Default
        cmdSearchPOBox.ForeColor = System.Drawing.Color.White
        cmdSearchPOBox.Location = New System.Drawing.Point(9, 63)
        cmdSearchPOBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdSearchPOBox.Name = "cmdSearchPOBox"
        cmdSearchPOBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSearchPOBox.Size = New System.Drawing.Size(116, 25)
        cmdSearchPOBox.TabIndex = 21
        cmdSearchPOBox.Text = "Find Box Num"
        cmdSearchPOBox.UseVisualStyleBackColor = False
        '
        'cmdSearchRouteNum
        '
        cmdSearchRouteNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdSearchRouteNum.Cursor = System.Windows.Forms.Cursors.Default
        cmdSearchRouteNum.ForeColor = System.Drawing.Color.White
        cmdSearchRouteNum.Location = New System.Drawing.Point(9, 257)
        cmdSearchRouteNum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdSearchRouteNum.Name = "cmdSearchRouteNum"
        cmdSearchRouteNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSearchRouteNum.Size = New System.Drawing.Size(116, 25)
        cmdSearchRouteNum.TabIndex = 25
        cmdSearchRouteNum.Text = "Find Route Num"
        cmdSearchRouteNum.UseVisualStyleBackColor = False
        '
        'lblRouteExplanation
        '
        lblRouteExplanation.BackColor = System.Drawing.Color.White
        lblRouteExplanation.Cursor = System.Windows.Forms.Cursors.Default
        lblRouteExplanation.ForeColor = System.Drawing.SystemColors.ControlText
        lblRouteExplanation.Location = New System.Drawing.Point(9, 204)
        lblRouteExplanation.Name = "lblRouteExplanation"
        lblRouteExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblRouteExplanation.Size = New System.Drawing.Size(259, 26)
        lblRouteExplanation.TabIndex = 32
        lblRouteExplanation.Text = "List all the Rural Routes in this city "
        '
        'lblPOBox_explanation
        '
        lblPOBox_explanation.BackColor = System.Drawing.Color.White
        lblPOBox_explanation.Cursor = System.Windows.Forms.Cursors.Default
        lblPOBox_explanation.ForeColor = System.Drawing.SystemColors.ControlText
        lblPOBox_explanation.Location = New System.Drawing.Point(9, 10)
        lblPOBox_explanation.Name = "lblPOBox_explanation"
        lblPOBox_explanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblPOBox_explanation.Size = New System.Drawing.Size(258, 22)
        lblPOBox_explanation.TabIndex = 57
        lblPOBox_explanation.Text = "List all the PO Boxes in this city"
        '
        'lblGD_explanation
        '
        lblGD_explanation.BackColor = System.Drawing.Color.White
        lblGD_explanation.Cursor = System.Windows.Forms.Cursors.Default
        lblGD_explanation.ForeColor = System.Drawing.SystemColors.ControlText
        lblGD_explanation.Location = New System.Drawing.Point(9, 123)
        lblGD_explanation.Name = "lblGD_explanation"
        lblGD_explanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblGD_explanation.Size = New System.Drawing.Size(256, 23)
        lblGD_explanation.TabIndex = 56
        lblGD_explanation.Text = "List all the General Delivery sites in this city"
        '
        '_SSTab2_TabPage2
        '
        _SSTab2_TabPage2.BackColor = System.Drawing.Color.White
        _SSTab2_TabPage2.Controls.Add(ListView1)
        _SSTab2_TabPage2.Controls.Add(cmdLookupAlts)
        _SSTab2_TabPage2.Controls.Add(txtSearchAlternates)
        _SSTab2_TabPage2.Location = New System.Drawing.Point(4, 22)
        _SSTab2_TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        _SSTab2_TabPage2.Name = "_SSTab2_TabPage2"
        _SSTab2_TabPage2.Size = New System.Drawing.Size(271, 303)
        _SSTab2_TabPage2.TabIndex = 2
        _SSTab2_TabPage2.Text = "Alternate Streets"
        '
        'ListView1
        '
        ListView1.HideSelection = False
        ListView1.Location = New System.Drawing.Point(3, 7)
        ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.Size = New System.Drawing.Size(262, 191)
        ListView1.TabIndex = 26
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = System.Windows.Forms.View.Details
        '
        'cmdLookupAlts
        '
        cmdLookupAlts.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdLookupAlts.Cursor = System.Windows.Forms.Cursors.Default
        cmdLookupAlts.ForeColor = System.Drawing.Color.White
        cmdLookupAlts.Location = New System.Drawing.Point(111, 206)
        cmdLookupAlts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdLookupAlts.Name = "cmdLookupAlts"
        cmdLookupAlts.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdLookupAlts.Size = New System.Drawing.Size(153, 25)
        cmdLookupAlts.TabIndex = 52
        cmdLookupAlts.TabStop = False
        cmdLookupAlts.Text = "Lookup"
        cmdLookupAlts.UseVisualStyleBackColor = False
        '
        'txtSearchAlternates
        '
        txtSearchAlternates.AcceptsReturn = True
        txtSearchAlternates.BackColor = System.Drawing.SystemColors.Window
        txtSearchAlternates.Cursor = System.Windows.Forms.Cursors.IBeam
        txtSearchAlternates.ForeColor = System.Drawing.SystemColors.WindowText
        txtSearchAlternates.Location = New System.Drawing.Point(77, 207)
        txtSearchAlternates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtSearchAlternates.MaxLength = 0
        txtSearchAlternates.Name = "txtSearchAlternates"
        txtSearchAlternates.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtSearchAlternates.Size = New System.Drawing.Size(28, 23)
        txtSearchAlternates.TabIndex = 53
        txtSearchAlternates.TabStop = False
        txtSearchAlternates.Visible = False
        '
        '_SSTab2_TabPage3
        '
        _SSTab2_TabPage3.BackColor = System.Drawing.Color.White
        _SSTab2_TabPage3.Controls.Add(cmdLookupLVR)
        _SSTab2_TabPage3.Controls.Add(txtSearchLVR)
        _SSTab2_TabPage3.Controls.Add(ListView2)
        _SSTab2_TabPage3.Location = New System.Drawing.Point(4, 22)
        _SSTab2_TabPage3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        _SSTab2_TabPage3.Name = "_SSTab2_TabPage3"
        _SSTab2_TabPage3.Size = New System.Drawing.Size(271, 303)
        _SSTab2_TabPage3.TabIndex = 3
        _SSTab2_TabPage3.Text = "LVRs"
        '
        'cmdLookupLVR
        '
        cmdLookupLVR.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdLookupLVR.Cursor = System.Windows.Forms.Cursors.Default
        cmdLookupLVR.ForeColor = System.Drawing.Color.White
        cmdLookupLVR.Location = New System.Drawing.Point(112, 206)
        cmdLookupLVR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdLookupLVR.Name = "cmdLookupLVR"
        cmdLookupLVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdLookupLVR.Size = New System.Drawing.Size(153, 25)
        cmdLookupLVR.TabIndex = 51
        cmdLookupLVR.TabStop = False
        cmdLookupLVR.Text = "Lookup"
        cmdLookupLVR.UseVisualStyleBackColor = False
        '
        'txtSearchLVR
        '
        txtSearchLVR.AcceptsReturn = True
        txtSearchLVR.BackColor = System.Drawing.SystemColors.Window
        txtSearchLVR.Cursor = System.Windows.Forms.Cursors.IBeam
        txtSearchLVR.ForeColor = System.Drawing.SystemColors.WindowText
        txtSearchLVR.Location = New System.Drawing.Point(3, 4)
        txtSearchLVR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtSearchLVR.MaxLength = 0
        txtSearchLVR.Name = "txtSearchLVR"
        txtSearchLVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtSearchLVR.Size = New System.Drawing.Size(261, 23)
        txtSearchLVR.TabIndex = 27
        txtSearchLVR.TabStop = False
        txtSearchLVR.Visible = False
        '
        'ListView2
        '
        ListView2.HideSelection = False
        ListView2.Location = New System.Drawing.Point(2, 35)
        ListView2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        ListView2.Name = "ListView2"
        ListView2.Size = New System.Drawing.Size(262, 163)
        ListView2.TabIndex = 28
        ListView2.UseCompatibleStateImageBehavior = False
        '
        '_SSTab2_TabPage4
        '
        _SSTab2_TabPage4.BackColor = System.Drawing.Color.White
        _SSTab2_TabPage4.Controls.Add(ListView3)
        _SSTab2_TabPage4.Controls.Add(txtSearchAltCities)
        _SSTab2_TabPage4.Location = New System.Drawing.Point(4, 22)
        _SSTab2_TabPage4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        _SSTab2_TabPage4.Name = "_SSTab2_TabPage4"
        _SSTab2_TabPage4.Size = New System.Drawing.Size(271, 303)
        _SSTab2_TabPage4.TabIndex = 4
        _SSTab2_TabPage4.Text = "Alternate Cities"
        '
        'ListView3
        '
        ListView3.HideSelection = False
        ListView3.Location = New System.Drawing.Point(2, 35)
        ListView3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        ListView3.Name = "ListView3"
        ListView3.Size = New System.Drawing.Size(262, 163)
        ListView3.TabIndex = 30
        ListView3.UseCompatibleStateImageBehavior = False
        '
        'txtSearchAltCities
        '
        txtSearchAltCities.AcceptsReturn = True
        txtSearchAltCities.BackColor = System.Drawing.SystemColors.Window
        txtSearchAltCities.Cursor = System.Windows.Forms.Cursors.IBeam
        txtSearchAltCities.ForeColor = System.Drawing.SystemColors.WindowText
        txtSearchAltCities.Location = New System.Drawing.Point(3, 4)
        txtSearchAltCities.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtSearchAltCities.MaxLength = 0
        txtSearchAltCities.Name = "txtSearchAltCities"
        txtSearchAltCities.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtSearchAltCities.Size = New System.Drawing.Size(261, 23)
        txtSearchAltCities.TabIndex = 29
        txtSearchAltCities.TabStop = False
        txtSearchAltCities.Visible = False
        '
        'cmdSelectCity
        '
        cmdSelectCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdSelectCity.Cursor = System.Windows.Forms.Cursors.Default
        cmdSelectCity.ForeColor = System.Drawing.Color.White
        cmdSelectCity.Location = New System.Drawing.Point(78, 176)
        cmdSelectCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmdSelectCity.Name = "cmdSelectCity"
        cmdSelectCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSelectCity.Size = New System.Drawing.Size(122, 25)
        cmdSelectCity.TabIndex = 54
        cmdSelectCity.Text = "Select"
        cmdSelectCity.UseVisualStyleBackColor = False
        '
        'lstCity
        '
        lstCity.BackColor = System.Drawing.SystemColors.Window
        lstCity.Cursor = System.Windows.Forms.Cursors.Default
        lstCity.ForeColor = System.Drawing.SystemColors.WindowText
        lstCity.ItemHeight = 16
        lstCity.Location = New System.Drawing.Point(3, 88)
        lstCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        lstCity.Name = "lstCity"
        lstCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        lstCity.Size = New System.Drawing.Size(271, 84)
        lstCity.Sorted = True
        lstCity.TabIndex = 53
        '
        'txtCitySearch
        '
        txtCitySearch.AcceptsReturn = True
        txtCitySearch.BackColor = System.Drawing.SystemColors.Window
        txtCitySearch.Cursor = System.Windows.Forms.Cursors.IBeam
        txtCitySearch.ForeColor = System.Drawing.SystemColors.WindowText
        txtCitySearch.Location = New System.Drawing.Point(69, 58)
        txtCitySearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        txtCitySearch.MaxLength = 0
        txtCitySearch.Name = "txtCitySearch"
        txtCitySearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtCitySearch.Size = New System.Drawing.Size(206, 23)
        txtCitySearch.TabIndex = 52
        '
        'cmbProvince
        '
        cmbProvince.BackColor = System.Drawing.SystemColors.Window
        cmbProvince.Cursor = System.Windows.Forms.Cursors.Default
        cmbProvince.ForeColor = System.Drawing.SystemColors.WindowText
        cmbProvince.Location = New System.Drawing.Point(69, 29)
        cmbProvince.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        cmbProvince.Name = "cmbProvince"
        cmbProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmbProvince.Size = New System.Drawing.Size(206, 24)
        cmbProvince.TabIndex = 51
        '
        'Label7
        '
        Label7.BackColor = System.Drawing.Color.White
        Label7.Cursor = System.Windows.Forms.Cursors.Default
        Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Label7.Location = New System.Drawing.Point(3, 58)
        Label7.Name = "Label7"
        Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label7.Size = New System.Drawing.Size(94, 21)
        Label7.TabIndex = 57
        Label7.Text = "City"
        '
        'Label5
        '
        Label5.BackColor = System.Drawing.Color.White
        Label5.Cursor = System.Windows.Forms.Cursors.Default
        Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Label5.Location = New System.Drawing.Point(3, 29)
        Label5.Name = "Label5"
        Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label5.Size = New System.Drawing.Size(66, 21)
        Label5.TabIndex = 56
        Label5.Text = "Province"
        '
        'lblSearching
        '
        lblSearching.BackColor = System.Drawing.Color.White
        lblSearching.Cursor = System.Windows.Forms.Cursors.Default
        lblSearching.ForeColor = System.Drawing.SystemColors.ControlText
        lblSearching.Location = New System.Drawing.Point(69, 9)
        lblSearching.Name = "lblSearching"
        lblSearching.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblSearching.Size = New System.Drawing.Size(216, 21)
        lblSearching.TabIndex = 55
        lblSearching.Text = "SEARCHING......"
        lblSearching.Visible = False
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.Location = New System.Drawing.Point(11, 275)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(129, 19)
        Label15.TabIndex = 90
        Label15.Text = "Search Results"
        '
        'cmdClose
        '
        cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cmdClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdClose.ForeColor = System.Drawing.Color.White
        cmdClose.Location = New System.Drawing.Point(155, 275)
        cmdClose.Name = "cmdClose"
        cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdClose.Size = New System.Drawing.Size(113, 25)
        cmdClose.TabIndex = 78
        cmdClose.Text = "&Close"
        cmdClose.UseVisualStyleBackColor = False
        '
        'FormSearch2
        '
        AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = System.Drawing.Color.White
        CancelButton = cmdClose
        ClientSize = New System.Drawing.Size(1124, 584)
        Controls.Add(DisplayGrid)
        Controls.Add(lblDisclaimer)
        Controls.Add(Label15)
        Controls.Add(Frame2)
        Controls.Add(FrameNameFields)
        Controls.Add(Frame1)
        Controls.Add(cmdExit)
        Controls.Add(Label6)
        Cursor = System.Windows.Forms.Cursors.Default
        Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Icon = My.Resources.Resources.IAFormIcon
        KeyPreview = True
        Location = New System.Drawing.Point(375, 233)
        Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        MinimizeBox = False
        Name = "FormSearch2"
        RightToLeft = System.Windows.Forms.RightToLeft.No
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Address Look-Up"
        CType(picMapAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Frame1.ResumeLayout(False)
        Frame1.PerformLayout()
        fraGeocodingOptions.ResumeLayout(False)
        FrameNameFields.ResumeLayout(False)
        FrameNameFields.PerformLayout()
        CType(DisplayGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Frame2.ResumeLayout(False)
        Frame2.PerformLayout()
        SSTab2.ResumeLayout(False)
        _SSTab2_TabPage0.ResumeLayout(False)
        _SSTab2_TabPage0.PerformLayout()
        _SSTab2_TabPage1.ResumeLayout(False)
        _SSTab2_TabPage1.PerformLayout()
        _SSTab2_TabPage2.ResumeLayout(False)
        _SSTab2_TabPage2.PerformLayout()
        _SSTab2_TabPage3.ResumeLayout(False)
        _SSTab2_TabPage3.PerformLayout()
        _SSTab2_TabPage4.ResumeLayout(False)
        _SSTab2_TabPage4.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
