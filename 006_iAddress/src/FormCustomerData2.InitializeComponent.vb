' InitializeComponent of FormCustomerData2: each control that the
' form's designer pieces declare is created, named, placed and added to its parent; each menu item
' is added to its menu with the text that its name gives. The code sets the rest (captions by
' language, visibility, data) at run time.
Partial Class FormCustomerData2

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.cmdCompanyIDs = New System.Windows.Forms.Button()
        Me.txtMainContactName = New System.Windows.Forms.TextBox()
        Me.cmbMainPafIDs = New System.Windows.Forms.ComboBox()
        Me.txtMainContractNumber = New System.Windows.Forms.TextBox()
        Me.txtMainTOUID = New System.Windows.Forms.TextBox()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.cmdEditCustomer = New System.Windows.Forms.Button()
        Me.cmdDeleteCustomer = New System.Windows.Forms.Button()
        Me.cmdAddCustomer = New System.Windows.Forms.Button()
        Me.grdCustomer = New System.Windows.Forms.DataGridView()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.grdPublication = New System.Windows.Forms.DataGridView()
        Me.cmdRemoveFromPubs = New System.Windows.Forms.Button()
        Me.cmdAddToPubs = New System.Windows.Forms.Button()
        Me.txtIssueFrequency = New System.Windows.Forms.TextBox()
        Me.txtPubNumber = New System.Windows.Forms.TextBox()
        Me.cmbPubOwner = New System.Windows.Forms.ComboBox()
        Me.txtPubTitle = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.SeedRecordGrid = New System.Windows.Forms.DataGridView()
        Me.cmdAddToFile = New System.Windows.Forms.Button()
        Me.cmdDeleteSeed = New System.Windows.Forms.Button()
        Me.cmdSaveSeed = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.SeedRecordGrid2 = New System.Windows.Forms.DataGridView()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.lstGroups = New System.Windows.Forms.TreeView()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdCreate = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.txtOriginZip = New System.Windows.Forms.TextBox()
        Me.txtOriginState = New System.Windows.Forms.TextBox()
        Me.txtOriginCity = New System.Windows.Forms.TextBox()
        Me.lblOriginZip = New System.Windows.Forms.Label()
        Me.lblORiginState = New System.Windows.Forms.Label()
        Me.lblOriginCity = New System.Windows.Forms.Label()
        Me.FrameUS = New System.Windows.Forms.GroupBox()
        Me.txtOfficeOfDepositSiteNumber = New System.Windows.Forms.TextBox()
        Me.txtofficeof = New System.Windows.Forms.TextBox()
        Me.txtOfficeOfDepPC = New System.Windows.Forms.TextBox()
        Me.cmdListOffices = New System.Windows.Forms.Button()
        Me.txtTaxRate = New System.Windows.Forms.TextBox()
        Me.txtDMDSerial = New System.Windows.Forms.MaskedTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmdEditSeed = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblIDsUpdated = New System.Windows.Forms.Label()
        Me.txttele = New System.Windows.Forms.MaskedTextBox()
        Me.txtcustomeradd = New System.Windows.Forms.TextBox()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.txtcustomernum = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtProv = New System.Windows.Forms.TextBox()
        Me.txtPC = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtUSPSPermit = New System.Windows.Forms.TextBox()
        Me.cmbMailerID = New System.Windows.Forms.ComboBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FramCanadian = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage5 = New System.Windows.Forms.TabPage()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblSecureInformation = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCountry = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkTelephoneInternational = New System.Windows.Forms.CheckBox()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me.FrameUS.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me.FramCanadian.SuspendLayout()
        Me._SSTab1_TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCountry
        '
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Location = New System.Drawing.Point(150, 8)
        Me.txtCountry.Size = New System.Drawing.Size(40, 22)
        Me.txtCountry.TabIndex = 0
        '
        'cmdCompanyIDs
        '
        Me.cmdCompanyIDs.Name = "cmdCompanyIDs"
        Me.cmdCompanyIDs.Location = New System.Drawing.Point(8, 72)
        Me.cmdCompanyIDs.Size = New System.Drawing.Size(130, 26)
        Me.cmdCompanyIDs.Text = "Company IDs"
        Me.cmdCompanyIDs.TabIndex = 1
        '
        'txtMainContactName
        '
        Me.txtMainContactName.Name = "txtMainContactName"
        Me.txtMainContactName.Location = New System.Drawing.Point(150, 40)
        Me.txtMainContactName.Size = New System.Drawing.Size(240, 22)
        Me.txtMainContactName.TabIndex = 2
        '
        'cmbMainPafIDs
        '
        Me.cmbMainPafIDs.Name = "cmbMainPafIDs"
        Me.cmbMainPafIDs.Location = New System.Drawing.Point(150, 74)
        Me.cmbMainPafIDs.Size = New System.Drawing.Size(240, 22)
        Me.cmbMainPafIDs.TabIndex = 3
        '
        'txtMainContractNumber
        '
        Me.txtMainContractNumber.Name = "txtMainContractNumber"
        Me.txtMainContractNumber.Location = New System.Drawing.Point(150, 148)
        Me.txtMainContractNumber.Size = New System.Drawing.Size(240, 22)
        Me.txtMainContractNumber.TabIndex = 4
        '
        'txtMainTOUID
        '
        Me.txtMainTOUID.Name = "txtMainTOUID"
        Me.txtMainTOUID.Location = New System.Drawing.Point(150, 180)
        Me.txtMainTOUID.Size = New System.Drawing.Size(240, 22)
        Me.txtMainTOUID.TabIndex = 5
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(802, 414)
        Me._SSTab1_TabPage0.Text = "Company IDs"
        Me._SSTab1_TabPage0.Controls.Add(Me.txtCountry)
        Me._SSTab1_TabPage0.Controls.Add(Me.cmdCompanyIDs)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtMainContactName)
        Me._SSTab1_TabPage0.Controls.Add(Me.cmbMainPafIDs)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtMainContractNumber)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtMainTOUID)
        Me._SSTab1_TabPage0.Controls.Add(Me.label6)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label7)
        Me._SSTab1_TabPage0.Controls.Add(Me.lblIDsUpdated)
        Me._SSTab1_TabPage0.Controls.Add(Me.lblSecureInformation)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label13)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label17)
        '
        'cmdEditCustomer
        '
        Me.cmdEditCustomer.Name = "cmdEditCustomer"
        Me.cmdEditCustomer.Location = New System.Drawing.Point(8, 8)
        Me.cmdEditCustomer.Size = New System.Drawing.Size(115, 26)
        Me.cmdEditCustomer.Text = "Edit Customer"
        Me.cmdEditCustomer.TabIndex = 6
        '
        'cmdDeleteCustomer
        '
        Me.cmdDeleteCustomer.Name = "cmdDeleteCustomer"
        Me.cmdDeleteCustomer.Location = New System.Drawing.Point(133, 8)
        Me.cmdDeleteCustomer.Size = New System.Drawing.Size(129, 26)
        Me.cmdDeleteCustomer.Text = "Delete Customer"
        Me.cmdDeleteCustomer.TabIndex = 7
        '
        'cmdAddCustomer
        '
        Me.cmdAddCustomer.Name = "cmdAddCustomer"
        Me.cmdAddCustomer.Location = New System.Drawing.Point(272, 8)
        Me.cmdAddCustomer.Size = New System.Drawing.Size(108, 26)
        Me.cmdAddCustomer.Text = "Add Customer"
        Me.cmdAddCustomer.TabIndex = 8
        '
        'grdCustomer
        '
        Me.grdCustomer.Name = "grdCustomer"
        Me.grdCustomer.Location = New System.Drawing.Point(8, 42)
        Me.grdCustomer.Size = New System.Drawing.Size(700, 160)
        Me.grdCustomer.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.clmCountry})
        Me.grdCustomer.TabIndex = 9
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(802, 414)
        Me._SSTab1_TabPage1.Text = "Customers"
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdEditCustomer)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdDeleteCustomer)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmdAddCustomer)
        Me._SSTab1_TabPage1.Controls.Add(Me.grdCustomer)
        '
        'grdPublication
        '
        Me.grdPublication.Name = "grdPublication"
        Me.grdPublication.Location = New System.Drawing.Point(8, 20)
        Me.grdPublication.Size = New System.Drawing.Size(700, 160)
        Me.grdPublication.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column14, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column19})
        Me.grdPublication.TabIndex = 10
        '
        'cmdRemoveFromPubs
        '
        Me.cmdRemoveFromPubs.Name = "cmdRemoveFromPubs"
        Me.cmdRemoveFromPubs.Location = New System.Drawing.Point(8, 188)
        Me.cmdRemoveFromPubs.Size = New System.Drawing.Size(136, 26)
        Me.cmdRemoveFromPubs.Text = "Remove From Pubs"
        Me.cmdRemoveFromPubs.TabIndex = 11
        '
        'cmdAddToPubs
        '
        Me.cmdAddToPubs.Name = "cmdAddToPubs"
        Me.cmdAddToPubs.Location = New System.Drawing.Point(154, 188)
        Me.cmdAddToPubs.Size = New System.Drawing.Size(101, 26)
        Me.cmdAddToPubs.Text = "Add To Pubs"
        Me.cmdAddToPubs.TabIndex = 12
        '
        'txtIssueFrequency
        '
        Me.txtIssueFrequency.Name = "txtIssueFrequency"
        Me.txtIssueFrequency.Location = New System.Drawing.Point(265, 188)
        Me.txtIssueFrequency.Size = New System.Drawing.Size(180, 22)
        Me.txtIssueFrequency.TabIndex = 13
        '
        'txtPubNumber
        '
        Me.txtPubNumber.Name = "txtPubNumber"
        Me.txtPubNumber.Location = New System.Drawing.Point(455, 188)
        Me.txtPubNumber.Size = New System.Drawing.Size(180, 22)
        Me.txtPubNumber.TabIndex = 14
        '
        'cmbPubOwner
        '
        Me.cmbPubOwner.Name = "cmbPubOwner"
        Me.cmbPubOwner.Location = New System.Drawing.Point(8, 222)
        Me.cmbPubOwner.Size = New System.Drawing.Size(180, 22)
        Me.cmbPubOwner.TabIndex = 15
        '
        'txtPubTitle
        '
        Me.txtPubTitle.Name = "txtPubTitle"
        Me.txtPubTitle.Location = New System.Drawing.Point(198, 222)
        Me.txtPubTitle.Size = New System.Drawing.Size(180, 22)
        Me.txtPubTitle.TabIndex = 16
        '
        'Label23
        '
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(388, 222)
        Me.Label23.Size = New System.Drawing.Size(60, 20)
        Me.Label23.Text = ""
        Me.Label23.AutoSize = True
        Me.Label23.TabIndex = 17
        '
        'Label22
        '
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(458, 222)
        Me.Label22.Size = New System.Drawing.Size(60, 20)
        Me.Label22.Text = ""
        Me.Label22.AutoSize = True
        Me.Label22.TabIndex = 18
        '
        'Label21
        '
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New System.Drawing.Point(528, 222)
        Me.Label21.Size = New System.Drawing.Size(60, 20)
        Me.Label21.Text = ""
        Me.Label21.AutoSize = True
        Me.Label21.TabIndex = 19
        '
        'Label20
        '
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(598, 222)
        Me.Label20.Size = New System.Drawing.Size(60, 20)
        Me.Label20.Text = ""
        Me.Label20.AutoSize = True
        Me.Label20.TabIndex = 20
        '
        'Frame2
        '
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Location = New System.Drawing.Point(8, 8)
        Me.Frame2.Size = New System.Drawing.Size(726, 256)
        Me.Frame2.Text = ""
        Me.Frame2.TabIndex = 21
        Me.Frame2.Controls.Add(Me.grdPublication)
        Me.Frame2.Controls.Add(Me.cmdRemoveFromPubs)
        Me.Frame2.Controls.Add(Me.cmdAddToPubs)
        Me.Frame2.Controls.Add(Me.txtIssueFrequency)
        Me.Frame2.Controls.Add(Me.txtPubNumber)
        Me.Frame2.Controls.Add(Me.cmbPubOwner)
        Me.Frame2.Controls.Add(Me.txtPubTitle)
        Me.Frame2.Controls.Add(Me.Label23)
        Me.Frame2.Controls.Add(Me.Label22)
        Me.Frame2.Controls.Add(Me.Label21)
        Me.Frame2.Controls.Add(Me.Label20)
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(802, 414)
        Me._SSTab1_TabPage2.Text = "Publications"
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame2)
        '
        'SeedRecordGrid
        '
        Me.SeedRecordGrid.Name = "SeedRecordGrid"
        Me.SeedRecordGrid.Location = New System.Drawing.Point(8, 8)
        Me.SeedRecordGrid.Size = New System.Drawing.Size(700, 160)
        Me.SeedRecordGrid.TabIndex = 22
        '
        'cmdAddToFile
        '
        Me.cmdAddToFile.Name = "cmdAddToFile"
        Me.cmdAddToFile.Location = New System.Drawing.Point(8, 176)
        Me.cmdAddToFile.Size = New System.Drawing.Size(101, 26)
        Me.cmdAddToFile.Text = "Add To File"
        Me.cmdAddToFile.TabIndex = 23
        '
        'cmdDeleteSeed
        '
        Me.cmdDeleteSeed.Name = "cmdDeleteSeed"
        Me.cmdDeleteSeed.Location = New System.Drawing.Point(119, 176)
        Me.cmdDeleteSeed.Size = New System.Drawing.Size(101, 26)
        Me.cmdDeleteSeed.Text = "Delete Seed"
        Me.cmdDeleteSeed.TabIndex = 24
        '
        'cmdSaveSeed
        '
        Me.cmdSaveSeed.Name = "cmdSaveSeed"
        Me.cmdSaveSeed.Location = New System.Drawing.Point(230, 176)
        Me.cmdSaveSeed.Size = New System.Drawing.Size(90, 26)
        Me.cmdSaveSeed.Text = "Save Seed"
        Me.cmdSaveSeed.TabIndex = 25
        '
        'Frame4
        '
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Location = New System.Drawing.Point(8, 8)
        Me.Frame4.Size = New System.Drawing.Size(726, 214)
        Me.Frame4.TabIndex = 26
        Me.Frame4.Controls.Add(Me.SeedRecordGrid)
        Me.Frame4.Controls.Add(Me.cmdAddToFile)
        Me.Frame4.Controls.Add(Me.cmdDeleteSeed)
        Me.Frame4.Controls.Add(Me.cmdSaveSeed)
        Me.Frame4.Controls.Add(Me.cmdEditSeed)
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(802, 414)
        Me._SSTab1_TabPage3.Text = "Seed Records"
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame4)
        '
        'SeedRecordGrid2
        '
        Me.SeedRecordGrid2.Name = "SeedRecordGrid2"
        Me.SeedRecordGrid2.Location = New System.Drawing.Point(8, 20)
        Me.SeedRecordGrid2.Size = New System.Drawing.Size(700, 160)
        Me.SeedRecordGrid2.TabIndex = 27
        '
        'cmdAdd
        '
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Location = New System.Drawing.Point(8, 188)
        Me.cmdAdd.Size = New System.Drawing.Size(90, 26)
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.TabIndex = 28
        '
        'cmdRemove
        '
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Location = New System.Drawing.Point(108, 188)
        Me.cmdRemove.Size = New System.Drawing.Size(90, 26)
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.TabIndex = 29
        '
        'cmdEdit
        '
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Location = New System.Drawing.Point(208, 188)
        Me.cmdEdit.Size = New System.Drawing.Size(90, 26)
        Me.cmdEdit.Text = "Edit"
        Me.cmdEdit.TabIndex = 30
        '
        'lstGroups
        '
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Location = New System.Drawing.Point(308, 188)
        Me.lstGroups.Size = New System.Drawing.Size(260, 160)
        Me.lstGroups.TabIndex = 31
        '
        'cmdDelete
        '
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Location = New System.Drawing.Point(578, 188)
        Me.cmdDelete.Size = New System.Drawing.Size(90, 26)
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.TabIndex = 32
        '
        'cmdCreate
        '
        Me.cmdCreate.Name = "cmdCreate"
        Me.cmdCreate.Location = New System.Drawing.Point(8, 356)
        Me.cmdCreate.Size = New System.Drawing.Size(90, 26)
        Me.cmdCreate.Text = "Create"
        Me.cmdCreate.TabIndex = 33
        '
        'Label19
        '
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New System.Drawing.Point(108, 356)
        Me.Label19.Size = New System.Drawing.Size(60, 20)
        Me.Label19.Text = ""
        Me.Label19.AutoSize = True
        Me.Label19.TabIndex = 34
        '
        'Label18
        '
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(178, 356)
        Me.Label18.Size = New System.Drawing.Size(60, 20)
        Me.Label18.Text = ""
        Me.Label18.AutoSize = True
        Me.Label18.TabIndex = 35
        '
        'Frame1
        '
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Size = New System.Drawing.Size(726, 394)
        Me.Frame1.Text = ""
        Me.Frame1.TabIndex = 36
        Me.Frame1.Controls.Add(Me.SeedRecordGrid2)
        Me.Frame1.Controls.Add(Me.cmdAdd)
        Me.Frame1.Controls.Add(Me.cmdRemove)
        Me.Frame1.Controls.Add(Me.cmdEdit)
        Me.Frame1.Controls.Add(Me.lstGroups)
        Me.Frame1.Controls.Add(Me.cmdDelete)
        Me.Frame1.Controls.Add(Me.cmdCreate)
        Me.Frame1.Controls.Add(Me.Label19)
        Me.Frame1.Controls.Add(Me.Label18)
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(802, 414)
        Me._SSTab1_TabPage4.Text = "Seed Groups"
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame1)
        '
        'txtOriginZip
        '
        Me.txtOriginZip.Name = "txtOriginZip"
        Me.txtOriginZip.Location = New System.Drawing.Point(8, 20)
        Me.txtOriginZip.Size = New System.Drawing.Size(180, 22)
        Me.txtOriginZip.TabIndex = 37
        '
        'txtOriginState
        '
        Me.txtOriginState.Name = "txtOriginState"
        Me.txtOriginState.Location = New System.Drawing.Point(198, 20)
        Me.txtOriginState.Size = New System.Drawing.Size(180, 22)
        Me.txtOriginState.TabIndex = 38
        '
        'txtOriginCity
        '
        Me.txtOriginCity.Name = "txtOriginCity"
        Me.txtOriginCity.Location = New System.Drawing.Point(388, 20)
        Me.txtOriginCity.Size = New System.Drawing.Size(180, 22)
        Me.txtOriginCity.TabIndex = 39
        '
        'lblOriginZip
        '
        Me.lblOriginZip.Name = "lblOriginZip"
        Me.lblOriginZip.Location = New System.Drawing.Point(578, 20)
        Me.lblOriginZip.Size = New System.Drawing.Size(82, 20)
        Me.lblOriginZip.Text = "Origin Zip"
        Me.lblOriginZip.AutoSize = True
        Me.lblOriginZip.TabIndex = 40
        '
        'lblORiginState
        '
        Me.lblORiginState.Name = "lblORiginState"
        Me.lblORiginState.Location = New System.Drawing.Point(8, 50)
        Me.lblORiginState.Size = New System.Drawing.Size(103, 20)
        Me.lblORiginState.Text = "O Rigin State"
        Me.lblORiginState.AutoSize = True
        Me.lblORiginState.TabIndex = 41
        '
        'lblOriginCity
        '
        Me.lblOriginCity.Name = "lblOriginCity"
        Me.lblOriginCity.Location = New System.Drawing.Point(121, 50)
        Me.lblOriginCity.Size = New System.Drawing.Size(89, 20)
        Me.lblOriginCity.Text = "Origin City"
        Me.lblOriginCity.AutoSize = True
        Me.lblOriginCity.TabIndex = 42
        '
        'FrameUS
        '
        Me.FrameUS.Name = "FrameUS"
        Me.FrameUS.Location = New System.Drawing.Point(8, 8)
        Me.FrameUS.Size = New System.Drawing.Size(678, 82)
        Me.FrameUS.Text = "US"
        Me.FrameUS.TabIndex = 43
        Me.FrameUS.Controls.Add(Me.txtOriginZip)
        Me.FrameUS.Controls.Add(Me.txtOriginState)
        Me.FrameUS.Controls.Add(Me.txtOriginCity)
        Me.FrameUS.Controls.Add(Me.lblOriginZip)
        Me.FrameUS.Controls.Add(Me.lblORiginState)
        Me.FrameUS.Controls.Add(Me.lblOriginCity)
        '
        'txtOfficeOfDepositSiteNumber
        '
        Me.txtOfficeOfDepositSiteNumber.Name = "txtOfficeOfDepositSiteNumber"
        Me.txtOfficeOfDepositSiteNumber.Location = New System.Drawing.Point(209, 20)
        Me.txtOfficeOfDepositSiteNumber.Size = New System.Drawing.Size(180, 22)
        Me.txtOfficeOfDepositSiteNumber.TabIndex = 44
        '
        'txtofficeof
        '
        Me.txtofficeof.Name = "txtofficeof"
        Me.txtofficeof.Location = New System.Drawing.Point(399, 20)
        Me.txtofficeof.Size = New System.Drawing.Size(180, 22)
        Me.txtofficeof.TabIndex = 45
        '
        'txtOfficeOfDepPC
        '
        Me.txtOfficeOfDepPC.Name = "txtOfficeOfDepPC"
        Me.txtOfficeOfDepPC.Location = New System.Drawing.Point(8, 50)
        Me.txtOfficeOfDepPC.Size = New System.Drawing.Size(180, 22)
        Me.txtOfficeOfDepPC.TabIndex = 46
        '
        'cmdListOffices
        '
        Me.cmdListOffices.Name = "cmdListOffices"
        Me.cmdListOffices.Location = New System.Drawing.Point(198, 50)
        Me.cmdListOffices.Size = New System.Drawing.Size(108, 26)
        Me.cmdListOffices.Text = "List Offices"
        Me.cmdListOffices.TabIndex = 47
        '
        'txtTaxRate
        '
        Me.txtTaxRate.Name = "txtTaxRate"
        Me.txtTaxRate.Location = New System.Drawing.Point(316, 50)
        Me.txtTaxRate.Size = New System.Drawing.Size(180, 22)
        Me.txtTaxRate.TabIndex = 48
        '
        'txtDMDSerial
        '
        Me.txtDMDSerial.Name = "txtDMDSerial"
        Me.txtDMDSerial.Location = New System.Drawing.Point(506, 50)
        Me.txtDMDSerial.Size = New System.Drawing.Size(180, 22)
        Me.txtDMDSerial.TabIndex = 49
        '
        'Label24
        '
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New System.Drawing.Point(696, 50)
        Me.Label24.Size = New System.Drawing.Size(60, 20)
        Me.Label24.Text = ""
        Me.Label24.AutoSize = True
        Me.Label24.TabIndex = 50
        '
        'Label16
        '
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(8, 84)
        Me.Label16.Size = New System.Drawing.Size(60, 20)
        Me.Label16.Text = ""
        Me.Label16.AutoSize = True
        Me.Label16.TabIndex = 51
        '
        'Label9
        '
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(78, 84)
        Me.Label9.Size = New System.Drawing.Size(60, 20)
        Me.Label9.Text = ""
        Me.Label9.AutoSize = True
        Me.Label9.TabIndex = 52
        '
        'Label8
        '
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(148, 84)
        Me.Label8.Size = New System.Drawing.Size(60, 20)
        Me.Label8.Text = ""
        Me.Label8.AutoSize = True
        Me.Label8.TabIndex = 53
        '
        'Label15
        '
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(218, 84)
        Me.Label15.Size = New System.Drawing.Size(60, 20)
        Me.Label15.Text = ""
        Me.Label15.AutoSize = True
        Me.Label15.TabIndex = 54
        '
        'cmdEditSeed
        '
        Me.cmdEditSeed.Name = "cmdEditSeed"
        Me.cmdEditSeed.Location = New System.Drawing.Point(330, 176)
        Me.cmdEditSeed.Size = New System.Drawing.Size(90, 26)
        Me.cmdEditSeed.Text = "Edit Seed"
        Me.cmdEditSeed.TabIndex = 55
        '
        'SSTab1
        '
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.Location = New System.Drawing.Point(8, 8)
        Me.SSTab1.Size = New System.Drawing.Size(818, 444)
        Me.SSTab1.TabIndex = 56
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(288, 84)
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.Text = ""
        Me.Label2.AutoSize = True
        Me.Label2.TabIndex = 57
        '
        'Label5
        '
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(358, 84)
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.Label5.Text = ""
        Me.Label5.AutoSize = True
        Me.Label5.TabIndex = 58
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(428, 84)
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = ""
        Me.Label1.AutoSize = True
        Me.Label1.TabIndex = 59
        '
        'Label10
        '
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(498, 84)
        Me.Label10.Size = New System.Drawing.Size(60, 20)
        Me.Label10.Text = ""
        Me.Label10.AutoSize = True
        Me.Label10.TabIndex = 60
        '
        'Label11
        '
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(568, 84)
        Me.Label11.Size = New System.Drawing.Size(60, 20)
        Me.Label11.Text = ""
        Me.Label11.AutoSize = True
        Me.Label11.TabIndex = 61
        '
        'Label12
        '
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(638, 84)
        Me.Label12.Size = New System.Drawing.Size(60, 20)
        Me.Label12.Text = ""
        Me.Label12.AutoSize = True
        Me.Label12.TabIndex = 62
        '
        'lblEmail
        '
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Location = New System.Drawing.Point(8, 112)
        Me.lblEmail.Size = New System.Drawing.Size(60, 20)
        Me.lblEmail.Text = "Email"
        Me.lblEmail.AutoSize = True
        Me.lblEmail.TabIndex = 63
        '
        'Label28
        '
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New System.Drawing.Point(78, 112)
        Me.Label28.Size = New System.Drawing.Size(60, 20)
        Me.Label28.Text = ""
        Me.Label28.AutoSize = True
        Me.Label28.TabIndex = 64
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(148, 112)
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.Text = ""
        Me.Label3.AutoSize = True
        Me.Label3.TabIndex = 65
        '
        'lblIDsUpdated
        '
        Me.lblIDsUpdated.Name = "lblIDsUpdated"
        Me.lblIDsUpdated.Location = New System.Drawing.Point(400, 77)
        Me.lblIDsUpdated.Size = New System.Drawing.Size(96, 20)
        Me.lblIDsUpdated.Text = "IDs Updated"
        Me.lblIDsUpdated.AutoSize = True
        Me.lblIDsUpdated.TabIndex = 66
        Me.lblIDsUpdated.Visible = False
        '
        'txttele
        '
        Me.txttele.Name = "txttele"
        Me.txttele.Location = New System.Drawing.Point(324, 112)
        Me.txttele.Size = New System.Drawing.Size(180, 22)
        Me.txttele.TabIndex = 67
        '
        'txtcustomeradd
        '
        Me.txtcustomeradd.Name = "txtcustomeradd"
        Me.txtcustomeradd.Location = New System.Drawing.Point(514, 112)
        Me.txtcustomeradd.Size = New System.Drawing.Size(180, 22)
        Me.txtcustomeradd.TabIndex = 68
        '
        'txtname
        '
        Me.txtname.Name = "txtname"
        Me.txtname.Location = New System.Drawing.Point(8, 142)
        Me.txtname.Size = New System.Drawing.Size(180, 22)
        Me.txtname.TabIndex = 69
        '
        'txtcustomernum
        '
        Me.txtcustomernum.Name = "txtcustomernum"
        Me.txtcustomernum.Location = New System.Drawing.Point(198, 142)
        Me.txtcustomernum.Size = New System.Drawing.Size(180, 22)
        Me.txtcustomernum.TabIndex = 70
        '
        'txtCity
        '
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Location = New System.Drawing.Point(388, 142)
        Me.txtCity.Size = New System.Drawing.Size(180, 22)
        Me.txtCity.TabIndex = 71
        '
        'txtProv
        '
        Me.txtProv.Name = "txtProv"
        Me.txtProv.Location = New System.Drawing.Point(578, 142)
        Me.txtProv.Size = New System.Drawing.Size(180, 22)
        Me.txtProv.TabIndex = 72
        '
        'txtPC
        '
        Me.txtPC.Name = "txtPC"
        Me.txtPC.Location = New System.Drawing.Point(8, 172)
        Me.txtPC.Size = New System.Drawing.Size(180, 22)
        Me.txtPC.TabIndex = 73
        '
        'txtEmail
        '
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Location = New System.Drawing.Point(198, 172)
        Me.txtEmail.Size = New System.Drawing.Size(180, 22)
        Me.txtEmail.TabIndex = 74
        '
        'txtUSPSPermit
        '
        Me.txtUSPSPermit.Name = "txtUSPSPermit"
        Me.txtUSPSPermit.Location = New System.Drawing.Point(388, 172)
        Me.txtUSPSPermit.Size = New System.Drawing.Size(180, 22)
        Me.txtUSPSPermit.TabIndex = 75
        '
        'cmbMailerID
        '
        Me.cmbMailerID.Name = "cmbMailerID"
        Me.cmbMailerID.Location = New System.Drawing.Point(578, 172)
        Me.cmbMailerID.Size = New System.Drawing.Size(180, 22)
        Me.cmbMailerID.TabIndex = 76
        '
        'label6
        '
        Me.label6.Name = "label6"
        Me.label6.Location = New System.Drawing.Point(8, 11)
        Me.label6.Size = New System.Drawing.Size(60, 20)
        Me.label6.Text = "Country"
        Me.label6.AutoSize = True
        Me.label6.TabIndex = 77
        '
        'Label7
        '
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 43)
        Me.Label7.Size = New System.Drawing.Size(60, 20)
        Me.Label7.Text = "Contact Name"
        Me.Label7.AutoSize = True
        Me.Label7.TabIndex = 78
        '
        'FramCanadian
        '
        Me.FramCanadian.Name = "FramCanadian"
        Me.FramCanadian.Location = New System.Drawing.Point(8, 98)
        Me.FramCanadian.Size = New System.Drawing.Size(776, 234)
        Me.FramCanadian.Text = "Fram Canadian"
        Me.FramCanadian.TabIndex = 79
        Me.FramCanadian.Controls.Add(Me.chkTelephoneInternational)
        Me.FramCanadian.Controls.Add(Me.txtOfficeOfDepositSiteNumber)
        Me.FramCanadian.Controls.Add(Me.txtofficeof)
        Me.FramCanadian.Controls.Add(Me.txtOfficeOfDepPC)
        Me.FramCanadian.Controls.Add(Me.cmdListOffices)
        Me.FramCanadian.Controls.Add(Me.txtTaxRate)
        Me.FramCanadian.Controls.Add(Me.txtDMDSerial)
        Me.FramCanadian.Controls.Add(Me.Label24)
        Me.FramCanadian.Controls.Add(Me.Label16)
        Me.FramCanadian.Controls.Add(Me.Label9)
        Me.FramCanadian.Controls.Add(Me.Label8)
        Me.FramCanadian.Controls.Add(Me.Label15)
        Me.FramCanadian.Controls.Add(Me.Label2)
        Me.FramCanadian.Controls.Add(Me.Label5)
        Me.FramCanadian.Controls.Add(Me.Label1)
        Me.FramCanadian.Controls.Add(Me.Label10)
        Me.FramCanadian.Controls.Add(Me.Label11)
        Me.FramCanadian.Controls.Add(Me.Label12)
        Me.FramCanadian.Controls.Add(Me.lblEmail)
        Me.FramCanadian.Controls.Add(Me.Label28)
        Me.FramCanadian.Controls.Add(Me.Label3)
        Me.FramCanadian.Controls.Add(Me.txttele)
        Me.FramCanadian.Controls.Add(Me.txtcustomeradd)
        Me.FramCanadian.Controls.Add(Me.txtname)
        Me.FramCanadian.Controls.Add(Me.txtcustomernum)
        Me.FramCanadian.Controls.Add(Me.txtCity)
        Me.FramCanadian.Controls.Add(Me.txtProv)
        Me.FramCanadian.Controls.Add(Me.txtPC)
        Me.FramCanadian.Controls.Add(Me.txtEmail)
        Me.FramCanadian.Controls.Add(Me.txtUSPSPermit)
        Me.FramCanadian.Controls.Add(Me.cmbMailerID)
        '
        '_SSTab1_TabPage5
        '
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(802, 414)
        Me._SSTab1_TabPage5.Text = "Company Information"
        Me._SSTab1_TabPage5.Controls.Add(Me.FrameUS)
        Me._SSTab1_TabPage5.Controls.Add(Me.FramCanadian)
        '
        'cmdSave
        '
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Location = New System.Drawing.Point(8, 460)
        Me.cmdSave.Size = New System.Drawing.Size(90, 26)
        Me.cmdSave.Text = "Save"
        Me.cmdSave.TabIndex = 80
        '
        'cmdExit
        '
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Location = New System.Drawing.Point(108, 460)
        Me.cmdExit.Size = New System.Drawing.Size(90, 26)
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.TabIndex = 81
        '
        'Column15
        '
        Me.Column15.Name = "Column15"
        Me.Column15.HeaderText = ""
        '
        'Column19
        '
        Me.Column19.Name = "Column19"
        Me.Column19.HeaderText = ""
        '
        'Column16
        '
        Me.Column16.Name = "Column16"
        Me.Column16.HeaderText = ""
        '
        'Column17
        '
        Me.Column17.Name = "Column17"
        Me.Column17.HeaderText = ""
        '
        'Column18
        '
        Me.Column18.Name = "Column18"
        Me.Column18.HeaderText = ""
        '
        'Column14
        '
        Me.Column14.Name = "Column14"
        Me.Column14.HeaderText = ""
        '
        'lblSecureInformation
        '
        Me.lblSecureInformation.Name = "lblSecureInformation"
        Me.lblSecureInformation.Location = New System.Drawing.Point(8, 120)
        Me.lblSecureInformation.Size = New System.Drawing.Size(138, 20)
        Me.lblSecureInformation.Text = "Secure Information"
        Me.lblSecureInformation.AutoSize = True
        Me.lblSecureInformation.TabIndex = 82
        '
        'Label13
        '
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(8, 151)
        Me.Label13.Size = New System.Drawing.Size(60, 20)
        Me.Label13.Text = "Contract Number"
        Me.Label13.AutoSize = True
        Me.Label13.TabIndex = 83
        '
        'Label17
        '
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(8, 183)
        Me.Label17.Size = New System.Drawing.Size(60, 20)
        Me.Label17.Text = "Terms of Use ID"
        Me.Label17.AutoSize = True
        Me.Label17.TabIndex = 84
        '
        'Column1
        '
        Me.Column1.Name = "Column1"
        Me.Column1.HeaderText = ""
        '
        'Column2
        '
        Me.Column2.Name = "Column2"
        Me.Column2.HeaderText = ""
        '
        'Column3
        '
        Me.Column3.Name = "Column3"
        Me.Column3.HeaderText = ""
        '
        'Column4
        '
        Me.Column4.Name = "Column4"
        Me.Column4.HeaderText = ""
        '
        'Column5
        '
        Me.Column5.Name = "Column5"
        Me.Column5.HeaderText = ""
        '
        'Column6
        '
        Me.Column6.Name = "Column6"
        Me.Column6.HeaderText = ""
        '
        'Column7
        '
        Me.Column7.Name = "Column7"
        Me.Column7.HeaderText = ""
        '
        'clmCountry
        '
        Me.clmCountry.Name = "clmCountry"
        Me.clmCountry.HeaderText = "clm Country"
        '
        'chkTelephoneInternational
        '
        Me.chkTelephoneInternational.Name = "chkTelephoneInternational"
        Me.chkTelephoneInternational.Location = New System.Drawing.Point(8, 20)
        Me.chkTelephoneInternational.Size = New System.Drawing.Size(191, 22)
        Me.chkTelephoneInternational.Text = "Telephone International"
        Me.chkTelephoneInternational.TabIndex = 85
        '
        'FormCustomerData2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 560)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdExit)
        Me.Name = "FormCustomerData2"
        Me.Text = "Company Information"
        Me._SSTab1_TabPage5.ResumeLayout(False)
        Me.FramCanadian.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me.FrameUS.ResumeLayout(False)
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
