<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCustomerAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
	Me.tabCustomerInformation = New System.Windows.Forms.TabControl
	Me.tabBasic = New System.Windows.Forms.TabPage
	Me.grpContact = New System.Windows.Forms.GroupBox
	Me.chkInternational = New System.Windows.Forms.CheckBox
	Me.txtContactPhone = New System.Windows.Forms.MaskedTextBox
	Me.Label4 = New System.Windows.Forms.Label
	Me.Label3 = New System.Windows.Forms.Label
	Me.txtContactEmail = New System.Windows.Forms.TextBox
	Me.Label2 = New System.Windows.Forms.Label
	Me.txtContactTitle = New System.Windows.Forms.TextBox
	Me.Label1 = New System.Windows.Forms.Label
	Me.txtContactName = New System.Windows.Forms.TextBox
	Me.grpCompanyInformation = New System.Windows.Forms.GroupBox
	Me.cmbCountries = New System.Windows.Forms.ComboBox
	Me.lblCustCountry = New System.Windows.Forms.Label
	Me.Label14 = New System.Windows.Forms.Label
	Me.lblAddress = New System.Windows.Forms.Label
	Me.lblCustCity = New System.Windows.Forms.Label
	Me.lblStateProv = New System.Windows.Forms.Label
	Me.lblPCZip = New System.Windows.Forms.Label
	Me.lblCustEmail = New System.Windows.Forms.Label
	Me.txtBehalfCustomerName = New System.Windows.Forms.TextBox
	Me.txtAddress = New System.Windows.Forms.TextBox
	Me.txtCustCity = New System.Windows.Forms.TextBox
	Me.txtProvState = New System.Windows.Forms.TextBox
	Me.txtPCZip = New System.Windows.Forms.TextBox
	Me.txtCustEmail = New System.Windows.Forms.TextBox
	Me.tabIDS = New System.Windows.Forms.TabPage
	Me.Frame2 = New System.Windows.Forms.GroupBox
	Me.cmdCreatePAF = New System.Windows.Forms.Button
	Me.cmdRemovePAF = New System.Windows.Forms.Button
	Me.cmdAddPAF = New System.Windows.Forms.Button
	Me.txtUSPSPAF = New System.Windows.Forms.TextBox
	Me.lstUSPSPAFList = New System.Windows.Forms.ListBox
	Me.Label26 = New System.Windows.Forms.Label
	Me.txtPermitZip = New System.Windows.Forms.TextBox
	Me.Label8 = New System.Windows.Forms.Label
	Me.lstPermitNumbers = New System.Windows.Forms.ListBox
	Me.cmdAddPermitNumber = New System.Windows.Forms.Button
	Me.cmdRemovePermitNumber = New System.Windows.Forms.Button
	Me.txtUSPSCRID = New System.Windows.Forms.TextBox
	Me.cmdRemoveMid = New System.Windows.Forms.Button
	Me.cmdAddMid = New System.Windows.Forms.Button
	Me.txtUSPSMailerID = New System.Windows.Forms.TextBox
	Me.lstUSPSMailerIDList = New System.Windows.Forms.ListBox
	Me.txtUSPSPermitNumber = New System.Windows.Forms.TextBox
	Me.Label6 = New System.Windows.Forms.Label
	Me.Label5 = New System.Windows.Forms.Label
	Me.Label9 = New System.Windows.Forms.Label
	Me.Frame1 = New System.Windows.Forms.GroupBox
	Me.cmdCheckExpiry = New System.Windows.Forms.Button
	Me.txtTermsOfUseIDExpiry = New System.Windows.Forms.TextBox
	Me.Label10 = New System.Windows.Forms.Label
	Me.txtTermsOfUseID = New System.Windows.Forms.TextBox
	Me.txtCPCContractNumber = New System.Windows.Forms.TextBox
	Me.txtCPCAccountNumber = New System.Windows.Forms.TextBox
	Me.Label11 = New System.Windows.Forms.Label
	Me.Label12 = New System.Windows.Forms.Label
	Me.Label13 = New System.Windows.Forms.Label
	Me.cmdBCG = New System.Windows.Forms.Button
	Me.tabPAF = New System.Windows.Forms.TabPage
	Me.grpAdditionalEndUserInformation = New System.Windows.Forms.GroupBox
	Me.cmbPAFPermit = New System.Windows.Forms.ComboBox
	Me.cmbPAFMailerID = New System.Windows.Forms.ComboBox
	Me.txtNAICSnumber = New System.Windows.Forms.TextBox
	Me.Label7 = New System.Windows.Forms.Label
	Me.Label24 = New System.Windows.Forms.Label
	Me.Label25 = New System.Windows.Forms.Label
	Me.txtCompanyWebsite = New System.Windows.Forms.TextBox
	Me.txtMarketinDBACompany = New System.Windows.Forms.TextBox
	Me.Label23 = New System.Windows.Forms.Label
	Me.Label22 = New System.Windows.Forms.Label
	Me.Label21 = New System.Windows.Forms.Label
	Me.txtParentCompany = New System.Windows.Forms.TextBox
	Me.grpPAFConactInformation = New System.Windows.Forms.GroupBox
	Me.Label19 = New System.Windows.Forms.Label
	Me.Label20 = New System.Windows.Forms.Label
	Me.Label17 = New System.Windows.Forms.Label
	Me.txtPAFContactPhone = New System.Windows.Forms.TextBox
	Me.Label18 = New System.Windows.Forms.Label
	Me.txtPAFContactEmail = New System.Windows.Forms.TextBox
	Me.Label16 = New System.Windows.Forms.Label
	Me.txtPAFContactTitle = New System.Windows.Forms.TextBox
	Me.Label15 = New System.Windows.Forms.Label
	Me.txtPAFContactName = New System.Windows.Forms.TextBox
	Me.chkPAFSameAsCustomer = New System.Windows.Forms.CheckBox
	Me.cmdCreatePAFRedacted = New System.Windows.Forms.Button
	Me.cmdSave = New System.Windows.Forms.Button
	Me.cmdExit = New System.Windows.Forms.Button
	Me.tabCustomerInformation.SuspendLayout()
	Me.tabBasic.SuspendLayout()
	Me.grpContact.SuspendLayout()
	Me.grpCompanyInformation.SuspendLayout()
	Me.tabIDS.SuspendLayout()
	Me.Frame2.SuspendLayout()
	Me.Frame1.SuspendLayout()
	Me.tabPAF.SuspendLayout()
	Me.grpAdditionalEndUserInformation.SuspendLayout()
	Me.grpPAFConactInformation.SuspendLayout()
	Me.SuspendLayout()
	'
	'tabCustomerInformation
	'
	Me.tabCustomerInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
	Me.tabCustomerInformation.Controls.Add(Me.tabBasic)
	Me.tabCustomerInformation.Controls.Add(Me.tabIDS)
	Me.tabCustomerInformation.Controls.Add(Me.tabPAF)
	Me.tabCustomerInformation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
	Me.tabCustomerInformation.Location = New System.Drawing.Point(0, 0)
	Me.tabCustomerInformation.Name = "tabCustomerInformation"
	Me.tabCustomerInformation.SelectedIndex = 0
	Me.tabCustomerInformation.Size = New System.Drawing.Size(795, 381)
	Me.tabCustomerInformation.TabIndex = 0
	'
	'tabBasic
	'
	Me.tabBasic.BackColor = System.Drawing.Color.White
	Me.tabBasic.Controls.Add(Me.grpContact)
	Me.tabBasic.Controls.Add(Me.grpCompanyInformation)
	Me.tabBasic.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
	Me.tabBasic.Location = New System.Drawing.Point(4, 25)
	Me.tabBasic.Name = "tabBasic"
	Me.tabBasic.Padding = New System.Windows.Forms.Padding(3)
	Me.tabBasic.Size = New System.Drawing.Size(787, 352)
	Me.tabBasic.TabIndex = 0
	Me.tabBasic.Text = "Basic Information"
	'
	'grpContact
	'
	Me.grpContact.Controls.Add(Me.chkInternational)
	Me.grpContact.Controls.Add(Me.txtContactPhone)
	Me.grpContact.Controls.Add(Me.Label4)
	Me.grpContact.Controls.Add(Me.Label3)
	Me.grpContact.Controls.Add(Me.txtContactEmail)
	Me.grpContact.Controls.Add(Me.Label2)
	Me.grpContact.Controls.Add(Me.txtContactTitle)
	Me.grpContact.Controls.Add(Me.Label1)
	Me.grpContact.Controls.Add(Me.txtContactName)
	Me.grpContact.Location = New System.Drawing.Point(18, 223)
	Me.grpContact.Name = "grpContact"
	Me.grpContact.Size = New System.Drawing.Size(754, 110)
	Me.grpContact.TabIndex = 1
	Me.grpContact.TabStop = False
	Me.grpContact.Text = "Contact Information"
	'
	'chkInternational
	'
	Me.chkInternational.AutoSize = True
	Me.chkInternational.Location = New System.Drawing.Point(553, 45)
	Me.chkInternational.Name = "chkInternational"
	Me.chkInternational.Size = New System.Drawing.Size(98, 20)
	Me.chkInternational.TabIndex = 136
	Me.chkInternational.Text = "International"
	Me.chkInternational.UseVisualStyleBackColor = True
	'
	'txtContactPhone
	'
	Me.txtContactPhone.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
	Me.txtContactPhone.Location = New System.Drawing.Point(553, 19)
	Me.txtContactPhone.Mask = "(999) 000-0000 x####"
	Me.txtContactPhone.Name = "txtContactPhone"
	Me.txtContactPhone.Size = New System.Drawing.Size(183, 23)
	Me.txtContactPhone.TabIndex = 135
	Me.txtContactPhone.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
	'
	'Label4
	'
	Me.Label4.BackColor = System.Drawing.Color.White
	Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label4.Location = New System.Drawing.Point(438, 20)
	Me.Label4.Name = "Label4"
	Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label4.Size = New System.Drawing.Size(99, 21)
	Me.Label4.TabIndex = 134
	Me.Label4.Text = "Phone"
	Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label3
	'
	Me.Label3.BackColor = System.Drawing.Color.White
	Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label3.Enabled = False
	Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label3.Location = New System.Drawing.Point(41, 81)
	Me.Label3.Name = "Label3"
	Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label3.Size = New System.Drawing.Size(99, 21)
	Me.Label3.TabIndex = 132
	Me.Label3.Text = "Email"
	Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	Me.Label3.Visible = False
	'
	'txtContactEmail
	'
	Me.txtContactEmail.AcceptsReturn = True
	Me.txtContactEmail.BackColor = System.Drawing.SystemColors.Window
	Me.txtContactEmail.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtContactEmail.Enabled = False
	Me.txtContactEmail.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtContactEmail.Location = New System.Drawing.Point(158, 80)
	Me.txtContactEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtContactEmail.MaxLength = 50
	Me.txtContactEmail.Name = "txtContactEmail"
	Me.txtContactEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtContactEmail.Size = New System.Drawing.Size(261, 23)
	Me.txtContactEmail.TabIndex = 129
	Me.txtContactEmail.Visible = False
	'
	'Label2
	'
	Me.Label2.BackColor = System.Drawing.Color.White
	Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label2.Enabled = False
	Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label2.Location = New System.Drawing.Point(438, 81)
	Me.Label2.Name = "Label2"
	Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label2.Size = New System.Drawing.Size(99, 21)
	Me.Label2.TabIndex = 130
	Me.Label2.Text = "Title"
	Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	Me.Label2.Visible = False
	'
	'txtContactTitle
	'
	Me.txtContactTitle.AcceptsReturn = True
	Me.txtContactTitle.BackColor = System.Drawing.SystemColors.Window
	Me.txtContactTitle.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtContactTitle.Enabled = False
	Me.txtContactTitle.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtContactTitle.Location = New System.Drawing.Point(553, 80)
	Me.txtContactTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtContactTitle.MaxLength = 50
	Me.txtContactTitle.Name = "txtContactTitle"
	Me.txtContactTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtContactTitle.Size = New System.Drawing.Size(183, 23)
	Me.txtContactTitle.TabIndex = 128
	Me.txtContactTitle.Visible = False
	'
	'Label1
	'
	Me.Label1.BackColor = System.Drawing.Color.White
	Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label1.Location = New System.Drawing.Point(41, 20)
	Me.Label1.Name = "Label1"
	Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label1.Size = New System.Drawing.Size(99, 21)
	Me.Label1.TabIndex = 128
	Me.Label1.Text = "Name"
	Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtContactName
	'
	Me.txtContactName.AcceptsReturn = True
	Me.txtContactName.BackColor = System.Drawing.SystemColors.Window
	Me.txtContactName.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtContactName.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtContactName.Location = New System.Drawing.Point(158, 19)
	Me.txtContactName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtContactName.MaxLength = 50
	Me.txtContactName.Name = "txtContactName"
	Me.txtContactName.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtContactName.Size = New System.Drawing.Size(261, 23)
	Me.txtContactName.TabIndex = 127
	'
	'grpCompanyInformation
	'
	Me.grpCompanyInformation.Controls.Add(Me.cmbCountries)
	Me.grpCompanyInformation.Controls.Add(Me.lblCustCountry)
	Me.grpCompanyInformation.Controls.Add(Me.Label14)
	Me.grpCompanyInformation.Controls.Add(Me.lblAddress)
	Me.grpCompanyInformation.Controls.Add(Me.lblCustCity)
	Me.grpCompanyInformation.Controls.Add(Me.lblStateProv)
	Me.grpCompanyInformation.Controls.Add(Me.lblPCZip)
	Me.grpCompanyInformation.Controls.Add(Me.lblCustEmail)
	Me.grpCompanyInformation.Controls.Add(Me.txtBehalfCustomerName)
	Me.grpCompanyInformation.Controls.Add(Me.txtAddress)
	Me.grpCompanyInformation.Controls.Add(Me.txtCustCity)
	Me.grpCompanyInformation.Controls.Add(Me.txtProvState)
	Me.grpCompanyInformation.Controls.Add(Me.txtPCZip)
	Me.grpCompanyInformation.Controls.Add(Me.txtCustEmail)
	Me.grpCompanyInformation.Location = New System.Drawing.Point(18, 6)
	Me.grpCompanyInformation.Name = "grpCompanyInformation"
	Me.grpCompanyInformation.Size = New System.Drawing.Size(754, 211)
	Me.grpCompanyInformation.TabIndex = 0
	Me.grpCompanyInformation.TabStop = False
	Me.grpCompanyInformation.Text = "Company Information"
	'
	'cmbCountries
	'
	Me.cmbCountries.FormattingEnabled = True
	Me.cmbCountries.Location = New System.Drawing.Point(158, 137)
	Me.cmbCountries.Name = "cmbCountries"
	Me.cmbCountries.Size = New System.Drawing.Size(261, 24)
	Me.cmbCountries.TabIndex = 124
	'
	'lblCustCountry
	'
	Me.lblCustCountry.BackColor = System.Drawing.Color.White
	Me.lblCustCountry.Cursor = System.Windows.Forms.Cursors.Default
	Me.lblCustCountry.ForeColor = System.Drawing.SystemColors.ControlText
	Me.lblCustCountry.Location = New System.Drawing.Point(41, 139)
	Me.lblCustCountry.Name = "lblCustCountry"
	Me.lblCustCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lblCustCountry.Size = New System.Drawing.Size(99, 21)
	Me.lblCustCountry.TabIndex = 132
	Me.lblCustCountry.Text = "Country"
	Me.lblCustCountry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label14
	'
	Me.Label14.BackColor = System.Drawing.Color.White
	Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label14.Location = New System.Drawing.Point(41, 45)
	Me.Label14.Name = "Label14"
	Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label14.Size = New System.Drawing.Size(99, 21)
	Me.Label14.TabIndex = 126
	Me.Label14.Text = "Name"
	Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'lblAddress
	'
	Me.lblAddress.BackColor = System.Drawing.Color.White
	Me.lblAddress.Cursor = System.Windows.Forms.Cursors.Default
	Me.lblAddress.ForeColor = System.Drawing.SystemColors.ControlText
	Me.lblAddress.Location = New System.Drawing.Point(41, 80)
	Me.lblAddress.Name = "lblAddress"
	Me.lblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lblAddress.Size = New System.Drawing.Size(99, 21)
	Me.lblAddress.TabIndex = 127
	Me.lblAddress.Text = "Address"
	Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'lblCustCity
	'
	Me.lblCustCity.BackColor = System.Drawing.Color.White
	Me.lblCustCity.Cursor = System.Windows.Forms.Cursors.Default
	Me.lblCustCity.ForeColor = System.Drawing.SystemColors.ControlText
	Me.lblCustCity.Location = New System.Drawing.Point(41, 109)
	Me.lblCustCity.Name = "lblCustCity"
	Me.lblCustCity.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lblCustCity.Size = New System.Drawing.Size(99, 21)
	Me.lblCustCity.TabIndex = 128
	Me.lblCustCity.Text = "City"
	Me.lblCustCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'lblStateProv
	'
	Me.lblStateProv.BackColor = System.Drawing.Color.White
	Me.lblStateProv.Cursor = System.Windows.Forms.Cursors.Default
	Me.lblStateProv.ForeColor = System.Drawing.SystemColors.ControlText
	Me.lblStateProv.Location = New System.Drawing.Point(425, 109)
	Me.lblStateProv.Name = "lblStateProv"
	Me.lblStateProv.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lblStateProv.Size = New System.Drawing.Size(112, 21)
	Me.lblStateProv.TabIndex = 129
	Me.lblStateProv.Text = "Prov/State"
	Me.lblStateProv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'lblPCZip
	'
	Me.lblPCZip.BackColor = System.Drawing.Color.White
	Me.lblPCZip.Cursor = System.Windows.Forms.Cursors.Default
	Me.lblPCZip.ForeColor = System.Drawing.SystemColors.ControlText
	Me.lblPCZip.Location = New System.Drawing.Point(425, 139)
	Me.lblPCZip.Name = "lblPCZip"
	Me.lblPCZip.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lblPCZip.Size = New System.Drawing.Size(112, 21)
	Me.lblPCZip.TabIndex = 130
	Me.lblPCZip.Text = "Postal / Zipcode"
	Me.lblPCZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'lblCustEmail
	'
	Me.lblCustEmail.BackColor = System.Drawing.Color.White
	Me.lblCustEmail.Cursor = System.Windows.Forms.Cursors.Default
	Me.lblCustEmail.ForeColor = System.Drawing.SystemColors.ControlText
	Me.lblCustEmail.Location = New System.Drawing.Point(41, 169)
	Me.lblCustEmail.Name = "lblCustEmail"
	Me.lblCustEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lblCustEmail.Size = New System.Drawing.Size(99, 21)
	Me.lblCustEmail.TabIndex = 131
	Me.lblCustEmail.Text = "Email"
	Me.lblCustEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtBehalfCustomerName
	'
	Me.txtBehalfCustomerName.AcceptsReturn = True
	Me.txtBehalfCustomerName.BackColor = System.Drawing.SystemColors.Window
	Me.txtBehalfCustomerName.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtBehalfCustomerName.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtBehalfCustomerName.Location = New System.Drawing.Point(158, 44)
	Me.txtBehalfCustomerName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtBehalfCustomerName.MaxLength = 50
	Me.txtBehalfCustomerName.Name = "txtBehalfCustomerName"
	Me.txtBehalfCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtBehalfCustomerName.Size = New System.Drawing.Size(578, 23)
	Me.txtBehalfCustomerName.TabIndex = 120
	'
	'txtAddress
	'
	Me.txtAddress.AcceptsReturn = True
	Me.txtAddress.BackColor = System.Drawing.SystemColors.Window
	Me.txtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtAddress.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtAddress.Location = New System.Drawing.Point(158, 79)
	Me.txtAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtAddress.MaxLength = 50
	Me.txtAddress.Name = "txtAddress"
	Me.txtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtAddress.Size = New System.Drawing.Size(578, 23)
	Me.txtAddress.TabIndex = 121
	'
	'txtCustCity
	'
	Me.txtCustCity.AcceptsReturn = True
	Me.txtCustCity.BackColor = System.Drawing.SystemColors.Window
	Me.txtCustCity.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtCustCity.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtCustCity.Location = New System.Drawing.Point(158, 108)
	Me.txtCustCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtCustCity.MaxLength = 50
	Me.txtCustCity.Name = "txtCustCity"
	Me.txtCustCity.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtCustCity.Size = New System.Drawing.Size(261, 23)
	Me.txtCustCity.TabIndex = 122
	'
	'txtProvState
	'
	Me.txtProvState.AcceptsReturn = True
	Me.txtProvState.BackColor = System.Drawing.SystemColors.Window
	Me.txtProvState.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtProvState.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtProvState.Location = New System.Drawing.Point(553, 108)
	Me.txtProvState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtProvState.MaxLength = 50
	Me.txtProvState.Name = "txtProvState"
	Me.txtProvState.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtProvState.Size = New System.Drawing.Size(183, 23)
	Me.txtProvState.TabIndex = 123
	'
	'txtPCZip
	'
	Me.txtPCZip.AcceptsReturn = True
	Me.txtPCZip.BackColor = System.Drawing.SystemColors.Window
	Me.txtPCZip.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtPCZip.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtPCZip.Location = New System.Drawing.Point(553, 138)
	Me.txtPCZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtPCZip.MaxLength = 50
	Me.txtPCZip.Name = "txtPCZip"
	Me.txtPCZip.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtPCZip.Size = New System.Drawing.Size(183, 23)
	Me.txtPCZip.TabIndex = 125
	'
	'txtCustEmail
	'
	Me.txtCustEmail.AcceptsReturn = True
	Me.txtCustEmail.BackColor = System.Drawing.SystemColors.Window
	Me.txtCustEmail.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtCustEmail.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtCustEmail.Location = New System.Drawing.Point(158, 168)
	Me.txtCustEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtCustEmail.MaxLength = 0
	Me.txtCustEmail.Name = "txtCustEmail"
	Me.txtCustEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtCustEmail.Size = New System.Drawing.Size(578, 23)
	Me.txtCustEmail.TabIndex = 126
	'
	'tabIDS
	'
	Me.tabIDS.Controls.Add(Me.Frame2)
	Me.tabIDS.Controls.Add(Me.Frame1)
	Me.tabIDS.Controls.Add(Me.cmdBCG)
	Me.tabIDS.Location = New System.Drawing.Point(4, 25)
	Me.tabIDS.Name = "tabIDS"
	Me.tabIDS.Padding = New System.Windows.Forms.Padding(3)
	Me.tabIDS.Size = New System.Drawing.Size(787, 352)
	Me.tabIDS.TabIndex = 1
	Me.tabIDS.Text = "CPC & USPS ID Numbers"
	Me.tabIDS.UseVisualStyleBackColor = True
	'
	'Frame2
	'
	Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.Frame2.BackColor = System.Drawing.Color.White
	Me.Frame2.Controls.Add(Me.cmdCreatePAF)
	Me.Frame2.Controls.Add(Me.cmdRemovePAF)
	Me.Frame2.Controls.Add(Me.cmdAddPAF)
	Me.Frame2.Controls.Add(Me.txtUSPSPAF)
	Me.Frame2.Controls.Add(Me.lstUSPSPAFList)
	Me.Frame2.Controls.Add(Me.Label26)
	Me.Frame2.Controls.Add(Me.txtPermitZip)
	Me.Frame2.Controls.Add(Me.Label8)
	Me.Frame2.Controls.Add(Me.lstPermitNumbers)
	Me.Frame2.Controls.Add(Me.cmdAddPermitNumber)
	Me.Frame2.Controls.Add(Me.cmdRemovePermitNumber)
	Me.Frame2.Controls.Add(Me.txtUSPSCRID)
	Me.Frame2.Controls.Add(Me.cmdRemoveMid)
	Me.Frame2.Controls.Add(Me.cmdAddMid)
	Me.Frame2.Controls.Add(Me.txtUSPSMailerID)
	Me.Frame2.Controls.Add(Me.lstUSPSMailerIDList)
	Me.Frame2.Controls.Add(Me.txtUSPSPermitNumber)
	Me.Frame2.Controls.Add(Me.Label6)
	Me.Frame2.Controls.Add(Me.Label5)
	Me.Frame2.Controls.Add(Me.Label9)
	Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Frame2.Location = New System.Drawing.Point(8, 135)
	Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.Frame2.Name = "Frame2"
	Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
	Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Frame2.Size = New System.Drawing.Size(772, 174)
	Me.Frame2.TabIndex = 25
	Me.Frame2.TabStop = False
	Me.Frame2.Text = "Unites States Postal Service"
	'
	'cmdCreatePAF
	'
	Me.cmdCreatePAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdCreatePAF.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdCreatePAF.ForeColor = System.Drawing.Color.White
	Me.cmdCreatePAF.Location = New System.Drawing.Point(695, 126)
	Me.cmdCreatePAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdCreatePAF.Name = "cmdCreatePAF"
	Me.cmdCreatePAF.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdCreatePAF.Size = New System.Drawing.Size(66, 31)
	Me.cmdCreatePAF.TabIndex = 36
	Me.cmdCreatePAF.Text = "Create"
	Me.cmdCreatePAF.UseVisualStyleBackColor = False
	'
	'cmdRemovePAF
	'
	Me.cmdRemovePAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdRemovePAF.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdRemovePAF.ForeColor = System.Drawing.Color.White
	Me.cmdRemovePAF.Location = New System.Drawing.Point(695, 87)
	Me.cmdRemovePAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdRemovePAF.Name = "cmdRemovePAF"
	Me.cmdRemovePAF.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdRemovePAF.Size = New System.Drawing.Size(66, 31)
	Me.cmdRemovePAF.TabIndex = 33
	Me.cmdRemovePAF.Text = "Remove"
	Me.cmdRemovePAF.UseVisualStyleBackColor = False
	'
	'cmdAddPAF
	'
	Me.cmdAddPAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdAddPAF.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdAddPAF.ForeColor = System.Drawing.Color.White
	Me.cmdAddPAF.Location = New System.Drawing.Point(695, 48)
	Me.cmdAddPAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdAddPAF.Name = "cmdAddPAF"
	Me.cmdAddPAF.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdAddPAF.Size = New System.Drawing.Size(66, 31)
	Me.cmdAddPAF.TabIndex = 32
	Me.cmdAddPAF.Text = "Add"
	Me.cmdAddPAF.UseVisualStyleBackColor = False
	'
	'txtUSPSPAF
	'
	Me.txtUSPSPAF.AcceptsReturn = True
	Me.txtUSPSPAF.BackColor = System.Drawing.SystemColors.Window
	Me.txtUSPSPAF.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtUSPSPAF.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtUSPSPAF.Location = New System.Drawing.Point(514, 48)
	Me.txtUSPSPAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtUSPSPAF.MaxLength = 0
	Me.txtUSPSPAF.Name = "txtUSPSPAF"
	Me.txtUSPSPAF.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtUSPSPAF.Size = New System.Drawing.Size(172, 23)
	Me.txtUSPSPAF.TabIndex = 9
	'
	'lstUSPSPAFList
	'
	Me.lstUSPSPAFList.BackColor = System.Drawing.SystemColors.Window
	Me.lstUSPSPAFList.Cursor = System.Windows.Forms.Cursors.Default
	Me.lstUSPSPAFList.ForeColor = System.Drawing.SystemColors.WindowText
	Me.lstUSPSPAFList.ItemHeight = 16
	Me.lstUSPSPAFList.Location = New System.Drawing.Point(514, 77)
	Me.lstUSPSPAFList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.lstUSPSPAFList.Name = "lstUSPSPAFList"
	Me.lstUSPSPAFList.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lstUSPSPAFList.Size = New System.Drawing.Size(172, 84)
	Me.lstUSPSPAFList.TabIndex = 35
	Me.lstUSPSPAFList.TabStop = False
	'
	'Label26
	'
	Me.Label26.BackColor = System.Drawing.Color.White
	Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label26.Location = New System.Drawing.Point(514, 28)
	Me.Label26.Name = "Label26"
	Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label26.Size = New System.Drawing.Size(172, 21)
	Me.Label26.TabIndex = 34
	Me.Label26.Text = "PAF ID"
	Me.Label26.TextAlign = System.Drawing.ContentAlignment.BottomLeft
	'
	'txtPermitZip
	'
	Me.txtPermitZip.AcceptsReturn = True
	Me.txtPermitZip.BackColor = System.Drawing.SystemColors.Window
	Me.txtPermitZip.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtPermitZip.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtPermitZip.Location = New System.Drawing.Point(119, 48)
	Me.txtPermitZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtPermitZip.MaxLength = 0
	Me.txtPermitZip.Name = "txtPermitZip"
	Me.txtPermitZip.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtPermitZip.Size = New System.Drawing.Size(62, 23)
	Me.txtPermitZip.TabIndex = 6
	'
	'Label8
	'
	Me.Label8.Location = New System.Drawing.Point(116, 28)
	Me.Label8.Name = "Label8"
	Me.Label8.Size = New System.Drawing.Size(95, 21)
	Me.Label8.TabIndex = 28
	Me.Label8.Text = "Permit Zip+4"
	Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
	'
	'lstPermitNumbers
	'
	Me.lstPermitNumbers.BackColor = System.Drawing.SystemColors.Window
	Me.lstPermitNumbers.Cursor = System.Windows.Forms.Cursors.Default
	Me.lstPermitNumbers.ForeColor = System.Drawing.SystemColors.WindowText
	Me.lstPermitNumbers.ItemHeight = 16
	Me.lstPermitNumbers.Location = New System.Drawing.Point(9, 77)
	Me.lstPermitNumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.lstPermitNumbers.Name = "lstPermitNumbers"
	Me.lstPermitNumbers.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lstPermitNumbers.Size = New System.Drawing.Size(172, 84)
	Me.lstPermitNumbers.TabIndex = 27
	'
	'cmdAddPermitNumber
	'
	Me.cmdAddPermitNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdAddPermitNumber.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdAddPermitNumber.ForeColor = System.Drawing.Color.White
	Me.cmdAddPermitNumber.Location = New System.Drawing.Point(187, 48)
	Me.cmdAddPermitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdAddPermitNumber.Name = "cmdAddPermitNumber"
	Me.cmdAddPermitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdAddPermitNumber.Size = New System.Drawing.Size(66, 31)
	Me.cmdAddPermitNumber.TabIndex = 26
	Me.cmdAddPermitNumber.Text = "Add"
	Me.cmdAddPermitNumber.UseVisualStyleBackColor = False
	'
	'cmdRemovePermitNumber
	'
	Me.cmdRemovePermitNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdRemovePermitNumber.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdRemovePermitNumber.ForeColor = System.Drawing.Color.White
	Me.cmdRemovePermitNumber.Location = New System.Drawing.Point(187, 87)
	Me.cmdRemovePermitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdRemovePermitNumber.Name = "cmdRemovePermitNumber"
	Me.cmdRemovePermitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdRemovePermitNumber.Size = New System.Drawing.Size(66, 31)
	Me.cmdRemovePermitNumber.TabIndex = 25
	Me.cmdRemovePermitNumber.Text = "Remove"
	Me.cmdRemovePermitNumber.UseVisualStyleBackColor = False
	'
	'txtUSPSCRID
	'
	Me.txtUSPSCRID.AcceptsReturn = True
	Me.txtUSPSCRID.BackColor = System.Drawing.SystemColors.Window
	Me.txtUSPSCRID.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtUSPSCRID.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtUSPSCRID.Location = New System.Drawing.Point(350, 48)
	Me.txtUSPSCRID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtUSPSCRID.MaxLength = 0
	Me.txtUSPSCRID.Name = "txtUSPSCRID"
	Me.txtUSPSCRID.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtUSPSCRID.Size = New System.Drawing.Size(81, 23)
	Me.txtUSPSCRID.TabIndex = 8
	'
	'cmdRemoveMid
	'
	Me.cmdRemoveMid.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdRemoveMid.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdRemoveMid.ForeColor = System.Drawing.Color.White
	Me.cmdRemoveMid.Location = New System.Drawing.Point(442, 87)
	Me.cmdRemoveMid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdRemoveMid.Name = "cmdRemoveMid"
	Me.cmdRemoveMid.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdRemoveMid.Size = New System.Drawing.Size(66, 31)
	Me.cmdRemoveMid.TabIndex = 11
	Me.cmdRemoveMid.Text = "Remove"
	Me.cmdRemoveMid.UseVisualStyleBackColor = False
	'
	'cmdAddMid
	'
	Me.cmdAddMid.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdAddMid.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdAddMid.ForeColor = System.Drawing.Color.White
	Me.cmdAddMid.Location = New System.Drawing.Point(442, 48)
	Me.cmdAddMid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdAddMid.Name = "cmdAddMid"
	Me.cmdAddMid.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdAddMid.Size = New System.Drawing.Size(66, 31)
	Me.cmdAddMid.TabIndex = 10
	Me.cmdAddMid.Text = "Add"
	Me.cmdAddMid.UseVisualStyleBackColor = False
	'
	'txtUSPSMailerID
	'
	Me.txtUSPSMailerID.AcceptsReturn = True
	Me.txtUSPSMailerID.BackColor = System.Drawing.SystemColors.Window
	Me.txtUSPSMailerID.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtUSPSMailerID.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtUSPSMailerID.Location = New System.Drawing.Point(259, 48)
	Me.txtUSPSMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtUSPSMailerID.MaxLength = 0
	Me.txtUSPSMailerID.Name = "txtUSPSMailerID"
	Me.txtUSPSMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtUSPSMailerID.Size = New System.Drawing.Size(79, 23)
	Me.txtUSPSMailerID.TabIndex = 7
	'
	'lstUSPSMailerIDList
	'
	Me.lstUSPSMailerIDList.BackColor = System.Drawing.SystemColors.Window
	Me.lstUSPSMailerIDList.Cursor = System.Windows.Forms.Cursors.Default
	Me.lstUSPSMailerIDList.ForeColor = System.Drawing.SystemColors.WindowText
	Me.lstUSPSMailerIDList.ItemHeight = 16
	Me.lstUSPSMailerIDList.Location = New System.Drawing.Point(259, 77)
	Me.lstUSPSMailerIDList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.lstUSPSMailerIDList.Name = "lstUSPSMailerIDList"
	Me.lstUSPSMailerIDList.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.lstUSPSMailerIDList.Size = New System.Drawing.Size(172, 84)
	Me.lstUSPSMailerIDList.TabIndex = 20
	Me.lstUSPSMailerIDList.TabStop = False
	'
	'txtUSPSPermitNumber
	'
	Me.txtUSPSPermitNumber.AcceptsReturn = True
	Me.txtUSPSPermitNumber.BackColor = System.Drawing.SystemColors.Window
	Me.txtUSPSPermitNumber.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtUSPSPermitNumber.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtUSPSPermitNumber.Location = New System.Drawing.Point(9, 47)
	Me.txtUSPSPermitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtUSPSPermitNumber.MaxLength = 0
	Me.txtUSPSPermitNumber.Name = "txtUSPSPermitNumber"
	Me.txtUSPSPermitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtUSPSPermitNumber.Size = New System.Drawing.Size(101, 23)
	Me.txtUSPSPermitNumber.TabIndex = 5
	'
	'Label6
	'
	Me.Label6.BackColor = System.Drawing.Color.White
	Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label6.Location = New System.Drawing.Point(347, 28)
	Me.Label6.Name = "Label6"
	Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label6.Size = New System.Drawing.Size(84, 21)
	Me.Label6.TabIndex = 22
	Me.Label6.Text = "CRID"
	Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
	'
	'Label5
	'
	Me.Label5.BackColor = System.Drawing.Color.White
	Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label5.Location = New System.Drawing.Point(259, 16)
	Me.Label5.Name = "Label5"
	Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label5.Size = New System.Drawing.Size(82, 33)
	Me.Label5.TabIndex = 21
	Me.Label5.Text = "Mailer ID"
	Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
	'
	'Label9
	'
	Me.Label9.BackColor = System.Drawing.Color.White
	Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label9.Location = New System.Drawing.Point(9, 16)
	Me.Label9.Name = "Label9"
	Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label9.Size = New System.Drawing.Size(101, 33)
	Me.Label9.TabIndex = 17
	Me.Label9.Text = "Permit Number"
	Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
	'
	'Frame1
	'
	Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.Frame1.BackColor = System.Drawing.Color.White
	Me.Frame1.Controls.Add(Me.cmdCheckExpiry)
	Me.Frame1.Controls.Add(Me.txtTermsOfUseIDExpiry)
	Me.Frame1.Controls.Add(Me.Label10)
	Me.Frame1.Controls.Add(Me.txtTermsOfUseID)
	Me.Frame1.Controls.Add(Me.txtCPCContractNumber)
	Me.Frame1.Controls.Add(Me.txtCPCAccountNumber)
	Me.Frame1.Controls.Add(Me.Label11)
	Me.Frame1.Controls.Add(Me.Label12)
	Me.Frame1.Controls.Add(Me.Label13)
	Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Frame1.Location = New System.Drawing.Point(8, 8)
	Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.Frame1.Name = "Frame1"
	Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
	Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Frame1.Size = New System.Drawing.Size(772, 119)
	Me.Frame1.TabIndex = 24
	Me.Frame1.TabStop = False
	Me.Frame1.Text = "Canada Post"
	'
	'cmdCheckExpiry
	'
	Me.cmdCheckExpiry.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdCheckExpiry.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdCheckExpiry.ForeColor = System.Drawing.Color.White
	Me.cmdCheckExpiry.Location = New System.Drawing.Point(672, 77)
	Me.cmdCheckExpiry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdCheckExpiry.Name = "cmdCheckExpiry"
	Me.cmdCheckExpiry.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdCheckExpiry.Size = New System.Drawing.Size(89, 31)
	Me.cmdCheckExpiry.TabIndex = 28
	Me.cmdCheckExpiry.Text = "Refresh"
	Me.cmdCheckExpiry.UseVisualStyleBackColor = False
	'
	'txtTermsOfUseIDExpiry
	'
	Me.txtTermsOfUseIDExpiry.AcceptsReturn = True
	Me.txtTermsOfUseIDExpiry.BackColor = System.Drawing.SystemColors.Window
	Me.txtTermsOfUseIDExpiry.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtTermsOfUseIDExpiry.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtTermsOfUseIDExpiry.Location = New System.Drawing.Point(514, 82)
	Me.txtTermsOfUseIDExpiry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtTermsOfUseIDExpiry.MaxLength = 0
	Me.txtTermsOfUseIDExpiry.Name = "txtTermsOfUseIDExpiry"
	Me.txtTermsOfUseIDExpiry.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtTermsOfUseIDExpiry.Size = New System.Drawing.Size(152, 23)
	Me.txtTermsOfUseIDExpiry.TabIndex = 4
	'
	'Label10
	'
	Me.Label10.BackColor = System.Drawing.Color.White
	Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label10.Location = New System.Drawing.Point(367, 77)
	Me.Label10.Name = "Label10"
	Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label10.Size = New System.Drawing.Size(141, 30)
	Me.Label10.TabIndex = 25
	Me.Label10.Text = "ID Expiry Date"
	Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtTermsOfUseID
	'
	Me.txtTermsOfUseID.AcceptsReturn = True
	Me.txtTermsOfUseID.BackColor = System.Drawing.SystemColors.Window
	Me.txtTermsOfUseID.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtTermsOfUseID.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtTermsOfUseID.Location = New System.Drawing.Point(126, 77)
	Me.txtTermsOfUseID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtTermsOfUseID.MaxLength = 0
	Me.txtTermsOfUseID.Name = "txtTermsOfUseID"
	Me.txtTermsOfUseID.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtTermsOfUseID.Size = New System.Drawing.Size(234, 23)
	Me.txtTermsOfUseID.TabIndex = 3
	'
	'txtCPCContractNumber
	'
	Me.txtCPCContractNumber.AcceptsReturn = True
	Me.txtCPCContractNumber.BackColor = System.Drawing.SystemColors.Window
	Me.txtCPCContractNumber.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtCPCContractNumber.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtCPCContractNumber.Location = New System.Drawing.Point(514, 32)
	Me.txtCPCContractNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtCPCContractNumber.MaxLength = 0
	Me.txtCPCContractNumber.Name = "txtCPCContractNumber"
	Me.txtCPCContractNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtCPCContractNumber.Size = New System.Drawing.Size(247, 23)
	Me.txtCPCContractNumber.TabIndex = 2
	'
	'txtCPCAccountNumber
	'
	Me.txtCPCAccountNumber.AcceptsReturn = True
	Me.txtCPCAccountNumber.BackColor = System.Drawing.SystemColors.Window
	Me.txtCPCAccountNumber.Cursor = System.Windows.Forms.Cursors.IBeam
	Me.txtCPCAccountNumber.ForeColor = System.Drawing.SystemColors.WindowText
	Me.txtCPCAccountNumber.Location = New System.Drawing.Point(126, 32)
	Me.txtCPCAccountNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.txtCPCAccountNumber.MaxLength = 0
	Me.txtCPCAccountNumber.Name = "txtCPCAccountNumber"
	Me.txtCPCAccountNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.txtCPCAccountNumber.Size = New System.Drawing.Size(234, 23)
	Me.txtCPCAccountNumber.TabIndex = 1
	'
	'Label11
	'
	Me.Label11.BackColor = System.Drawing.Color.White
	Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label11.Location = New System.Drawing.Point(9, 69)
	Me.Label11.Name = "Label11"
	Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label11.Size = New System.Drawing.Size(111, 38)
	Me.Label11.TabIndex = 24
	Me.Label11.Text = "NCOA Terms of use ID"
	Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label12
	'
	Me.Label12.BackColor = System.Drawing.Color.White
	Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label12.Location = New System.Drawing.Point(367, 33)
	Me.Label12.Name = "Label12"
	Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label12.Size = New System.Drawing.Size(141, 21)
	Me.Label12.TabIndex = 16
	Me.Label12.Text = "Contract Number"
	Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label13
	'
	Me.Label13.BackColor = System.Drawing.Color.White
	Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
	Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
	Me.Label13.Location = New System.Drawing.Point(9, 24)
	Me.Label13.Name = "Label13"
	Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.Label13.Size = New System.Drawing.Size(111, 38)
	Me.Label13.TabIndex = 15
	Me.Label13.Text = "Account Number"
	Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'cmdBCG
	'
	Me.cmdBCG.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdBCG.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdBCG.ForeColor = System.Drawing.Color.White
	Me.cmdBCG.Location = New System.Drawing.Point(8, 317)
	Me.cmdBCG.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdBCG.Name = "cmdBCG"
	Me.cmdBCG.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdBCG.Size = New System.Drawing.Size(338, 31)
	Me.cmdBCG.TabIndex = 26
	Me.cmdBCG.TabStop = False
	Me.cmdBCG.Text = "Go to Business Customer Gateway"
	Me.cmdBCG.UseVisualStyleBackColor = False
	'
	'tabPAF
	'
	Me.tabPAF.Controls.Add(Me.grpAdditionalEndUserInformation)
	Me.tabPAF.Controls.Add(Me.grpPAFConactInformation)
	Me.tabPAF.Controls.Add(Me.cmdCreatePAFRedacted)
	Me.tabPAF.Location = New System.Drawing.Point(4, 25)
	Me.tabPAF.Name = "tabPAF"
	Me.tabPAF.Size = New System.Drawing.Size(787, 352)
	Me.tabPAF.TabIndex = 2
	Me.tabPAF.Text = "PAF Information"
	Me.tabPAF.UseVisualStyleBackColor = True
	'
	'grpAdditionalEndUserInformation
	'
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.cmbPAFPermit)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.cmbPAFMailerID)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.txtNAICSnumber)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.Label7)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.Label24)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.Label25)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.txtCompanyWebsite)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.txtMarketinDBACompany)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.Label23)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.Label22)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.Label21)
	Me.grpAdditionalEndUserInformation.Controls.Add(Me.txtParentCompany)
	Me.grpAdditionalEndUserInformation.Location = New System.Drawing.Point(21, 151)
	Me.grpAdditionalEndUserInformation.Name = "grpAdditionalEndUserInformation"
	Me.grpAdditionalEndUserInformation.Size = New System.Drawing.Size(744, 148)
	Me.grpAdditionalEndUserInformation.TabIndex = 38
	Me.grpAdditionalEndUserInformation.TabStop = False
	Me.grpAdditionalEndUserInformation.Text = "Additional End User Information"
	'
	'cmbPAFPermit
	'
	Me.cmbPAFPermit.FormattingEnabled = True
	Me.cmbPAFPermit.Location = New System.Drawing.Point(553, 57)
	Me.cmbPAFPermit.Name = "cmbPAFPermit"
	Me.cmbPAFPermit.Size = New System.Drawing.Size(185, 24)
	Me.cmbPAFPermit.TabIndex = 42
	'
	'cmbPAFMailerID
	'
	Me.cmbPAFMailerID.FormattingEnabled = True
	Me.cmbPAFMailerID.Location = New System.Drawing.Point(553, 18)
	Me.cmbPAFMailerID.Name = "cmbPAFMailerID"
	Me.cmbPAFMailerID.Size = New System.Drawing.Size(185, 24)
	Me.cmbPAFMailerID.TabIndex = 41
	'
	'txtNAICSnumber
	'
	Me.txtNAICSnumber.Location = New System.Drawing.Point(595, 97)
	Me.txtNAICSnumber.Name = "txtNAICSnumber"
	Me.txtNAICSnumber.Size = New System.Drawing.Size(143, 23)
	Me.txtNAICSnumber.TabIndex = 40
	'
	'Label7
	'
	Me.Label7.Location = New System.Drawing.Point(399, 97)
	Me.Label7.Name = "Label7"
	Me.Label7.Size = New System.Drawing.Size(190, 23)
	Me.Label7.TabIndex = 39
	Me.Label7.Text = "NAICS Number (required)"
	Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label24
	'
	Me.Label24.Location = New System.Drawing.Point(399, 58)
	Me.Label24.Name = "Label24"
	Me.Label24.Size = New System.Drawing.Size(148, 23)
	Me.Label24.TabIndex = 38
	Me.Label24.Text = "Permit Number"
	Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label25
	'
	Me.Label25.Location = New System.Drawing.Point(399, 19)
	Me.Label25.Name = "Label25"
	Me.Label25.Size = New System.Drawing.Size(148, 23)
	Me.Label25.TabIndex = 37
	Me.Label25.Text = "Mailer ID"
	Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtCompanyWebsite
	'
	Me.txtCompanyWebsite.Location = New System.Drawing.Point(201, 97)
	Me.txtCompanyWebsite.Name = "txtCompanyWebsite"
	Me.txtCompanyWebsite.Size = New System.Drawing.Size(192, 23)
	Me.txtCompanyWebsite.TabIndex = 16
	'
	'txtMarketinDBACompany
	'
	Me.txtMarketinDBACompany.Location = New System.Drawing.Point(201, 58)
	Me.txtMarketinDBACompany.Name = "txtMarketinDBACompany"
	Me.txtMarketinDBACompany.Size = New System.Drawing.Size(192, 23)
	Me.txtMarketinDBACompany.TabIndex = 15
	'
	'Label23
	'
	Me.Label23.Location = New System.Drawing.Point(6, 97)
	Me.Label23.Name = "Label23"
	Me.Label23.Size = New System.Drawing.Size(189, 23)
	Me.Label23.TabIndex = 14
	Me.Label23.Text = "Company Website"
	Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label22
	'
	Me.Label22.Location = New System.Drawing.Point(6, 58)
	Me.Label22.Name = "Label22"
	Me.Label22.Size = New System.Drawing.Size(189, 23)
	Me.Label22.TabIndex = 13
	Me.Label22.Text = "Marketing or ""DBA"" Company"
	Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label21
	'
	Me.Label21.Location = New System.Drawing.Point(6, 19)
	Me.Label21.Name = "Label21"
	Me.Label21.Size = New System.Drawing.Size(189, 23)
	Me.Label21.TabIndex = 12
	Me.Label21.Text = "Parent Company"
	Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtParentCompany
	'
	Me.txtParentCompany.Location = New System.Drawing.Point(201, 19)
	Me.txtParentCompany.Name = "txtParentCompany"
	Me.txtParentCompany.Size = New System.Drawing.Size(192, 23)
	Me.txtParentCompany.TabIndex = 11
	'
	'grpPAFConactInformation
	'
	Me.grpPAFConactInformation.Controls.Add(Me.Label19)
	Me.grpPAFConactInformation.Controls.Add(Me.Label20)
	Me.grpPAFConactInformation.Controls.Add(Me.Label17)
	Me.grpPAFConactInformation.Controls.Add(Me.txtPAFContactPhone)
	Me.grpPAFConactInformation.Controls.Add(Me.Label18)
	Me.grpPAFConactInformation.Controls.Add(Me.txtPAFContactEmail)
	Me.grpPAFConactInformation.Controls.Add(Me.Label16)
	Me.grpPAFConactInformation.Controls.Add(Me.txtPAFContactTitle)
	Me.grpPAFConactInformation.Controls.Add(Me.Label15)
	Me.grpPAFConactInformation.Controls.Add(Me.txtPAFContactName)
	Me.grpPAFConactInformation.Controls.Add(Me.chkPAFSameAsCustomer)
	Me.grpPAFConactInformation.Location = New System.Drawing.Point(21, 13)
	Me.grpPAFConactInformation.Name = "grpPAFConactInformation"
	Me.grpPAFConactInformation.Size = New System.Drawing.Size(744, 132)
	Me.grpPAFConactInformation.TabIndex = 37
	Me.grpPAFConactInformation.TabStop = False
	Me.grpPAFConactInformation.Text = "PAF Contact Information"
	'
	'Label19
	'
	Me.Label19.Location = New System.Drawing.Point(383, 55)
	Me.Label19.Name = "Label19"
	Me.Label19.Size = New System.Drawing.Size(63, 23)
	Me.Label19.TabIndex = 12
	Me.Label19.Text = "Title"
	Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label20
	'
	Me.Label20.Location = New System.Drawing.Point(29, 55)
	Me.Label20.Name = "Label20"
	Me.Label20.Size = New System.Drawing.Size(63, 23)
	Me.Label20.TabIndex = 10
	Me.Label20.Text = "Name"
	Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'Label17
	'
	Me.Label17.Location = New System.Drawing.Point(379, 90)
	Me.Label17.Name = "Label17"
	Me.Label17.Size = New System.Drawing.Size(63, 23)
	Me.Label17.TabIndex = 8
	Me.Label17.Text = "Phone"
	Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtPAFContactPhone
	'
	Me.txtPAFContactPhone.Location = New System.Drawing.Point(447, 90)
	Me.txtPAFContactPhone.Name = "txtPAFContactPhone"
	Me.txtPAFContactPhone.Size = New System.Drawing.Size(264, 23)
	Me.txtPAFContactPhone.TabIndex = 7
	'
	'Label18
	'
	Me.Label18.Location = New System.Drawing.Point(25, 90)
	Me.Label18.Name = "Label18"
	Me.Label18.Size = New System.Drawing.Size(63, 23)
	Me.Label18.TabIndex = 6
	Me.Label18.Text = "Email"
	Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtPAFContactEmail
	'
	Me.txtPAFContactEmail.Location = New System.Drawing.Point(93, 90)
	Me.txtPAFContactEmail.Name = "txtPAFContactEmail"
	Me.txtPAFContactEmail.Size = New System.Drawing.Size(264, 23)
	Me.txtPAFContactEmail.TabIndex = 5
	'
	'Label16
	'
	Me.Label16.Location = New System.Drawing.Point(379, 61)
	Me.Label16.Name = "Label16"
	Me.Label16.Size = New System.Drawing.Size(63, 23)
	Me.Label16.TabIndex = 4
	Me.Label16.Text = "Title"
	Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtPAFContactTitle
	'
	Me.txtPAFContactTitle.Location = New System.Drawing.Point(447, 55)
	Me.txtPAFContactTitle.Name = "txtPAFContactTitle"
	Me.txtPAFContactTitle.Size = New System.Drawing.Size(264, 23)
	Me.txtPAFContactTitle.TabIndex = 3
	'
	'Label15
	'
	Me.Label15.Location = New System.Drawing.Point(25, 61)
	Me.Label15.Name = "Label15"
	Me.Label15.Size = New System.Drawing.Size(63, 23)
	Me.Label15.TabIndex = 2
	Me.Label15.Text = "Name"
	Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'txtPAFContactName
	'
	Me.txtPAFContactName.Location = New System.Drawing.Point(93, 55)
	Me.txtPAFContactName.Name = "txtPAFContactName"
	Me.txtPAFContactName.Size = New System.Drawing.Size(264, 23)
	Me.txtPAFContactName.TabIndex = 1
	'
	'chkPAFSameAsCustomer
	'
	Me.chkPAFSameAsCustomer.AutoSize = True
	Me.chkPAFSameAsCustomer.Location = New System.Drawing.Point(28, 31)
	Me.chkPAFSameAsCustomer.Name = "chkPAFSameAsCustomer"
	Me.chkPAFSameAsCustomer.Size = New System.Drawing.Size(182, 20)
	Me.chkPAFSameAsCustomer.TabIndex = 0
	Me.chkPAFSameAsCustomer.Text = "Same as Customer Contact"
	Me.chkPAFSameAsCustomer.UseVisualStyleBackColor = True
	'
	'cmdCreatePAFRedacted
	'
	Me.cmdCreatePAFRedacted.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdCreatePAFRedacted.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdCreatePAFRedacted.ForeColor = System.Drawing.Color.White
	Me.cmdCreatePAFRedacted.Location = New System.Drawing.Point(656, 306)
	Me.cmdCreatePAFRedacted.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdCreatePAFRedacted.Name = "cmdCreatePAFRedacted"
	Me.cmdCreatePAFRedacted.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdCreatePAFRedacted.Size = New System.Drawing.Size(109, 31)
	Me.cmdCreatePAFRedacted.TabIndex = 36
	Me.cmdCreatePAFRedacted.Text = "Create PAF"
	Me.cmdCreatePAFRedacted.UseVisualStyleBackColor = False
	'
	'cmdSave
	'
	Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdSave.ForeColor = System.Drawing.Color.White
	Me.cmdSave.Location = New System.Drawing.Point(541, 384)
	Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdSave.Name = "cmdSave"
	Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdSave.Size = New System.Drawing.Size(122, 31)
	Me.cmdSave.TabIndex = 2
	Me.cmdSave.Text = "&OK"
	Me.cmdSave.UseVisualStyleBackColor = False
	'
	'cmdExit
	'
	Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
	Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
	Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
	Me.cmdExit.ForeColor = System.Drawing.Color.White
	Me.cmdExit.Location = New System.Drawing.Point(669, 384)
	Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
	Me.cmdExit.Name = "cmdExit"
	Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
	Me.cmdExit.Size = New System.Drawing.Size(122, 31)
	Me.cmdExit.TabIndex = 3
	Me.cmdExit.Text = "&Cancel"
	Me.cmdExit.UseVisualStyleBackColor = False
	'
	'FormCustomerAdd
	'
	Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
	Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
	Me.ClientSize = New System.Drawing.Size(796, 418)
	Me.Controls.Add(Me.cmdSave)
	Me.Controls.Add(Me.cmdExit)
	Me.Controls.Add(Me.tabCustomerInformation)
	Me.Icon = Global.iAddress.My.Resources.Resources.IAFormIcon
	Me.MaximizeBox = False
	Me.MinimizeBox = False
	Me.Name = "FormCustomerAdd"
	Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
	Me.Text = "Customer Information"
	Me.tabCustomerInformation.ResumeLayout(False)
	Me.tabBasic.ResumeLayout(False)
	Me.grpContact.ResumeLayout(False)
	Me.grpContact.PerformLayout()
	Me.grpCompanyInformation.ResumeLayout(False)
	Me.grpCompanyInformation.PerformLayout()
	Me.tabIDS.ResumeLayout(False)
	Me.Frame2.ResumeLayout(False)
	Me.Frame2.PerformLayout()
	Me.Frame1.ResumeLayout(False)
	Me.Frame1.PerformLayout()
	Me.tabPAF.ResumeLayout(False)
	Me.grpAdditionalEndUserInformation.ResumeLayout(False)
	Me.grpAdditionalEndUserInformation.PerformLayout()
	Me.grpPAFConactInformation.ResumeLayout(False)
	Me.grpPAFConactInformation.PerformLayout()
	Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabCustomerInformation As System.Windows.Forms.TabControl
    Friend WithEvents tabBasic As System.Windows.Forms.TabPage
    Friend WithEvents tabIDS As System.Windows.Forms.TabPage
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents tabPAF As System.Windows.Forms.TabPage
    Friend WithEvents grpCompanyInformation As System.Windows.Forms.GroupBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents lblAddress As System.Windows.Forms.Label
    Public WithEvents lblCustCity As System.Windows.Forms.Label
    Public WithEvents lblStateProv As System.Windows.Forms.Label
    Public WithEvents lblPCZip As System.Windows.Forms.Label
    Public WithEvents lblCustEmail As System.Windows.Forms.Label
    Public WithEvents txtBehalfCustomerName As System.Windows.Forms.TextBox
    Public WithEvents txtAddress As System.Windows.Forms.TextBox
    Public WithEvents txtCustCity As System.Windows.Forms.TextBox
    Public WithEvents txtProvState As System.Windows.Forms.TextBox
    Public WithEvents txtPCZip As System.Windows.Forms.TextBox
    Public WithEvents txtCustEmail As System.Windows.Forms.TextBox
    Friend WithEvents cmbCountries As System.Windows.Forms.ComboBox
    Public WithEvents lblCustCountry As System.Windows.Forms.Label
    Friend WithEvents grpContact As System.Windows.Forms.GroupBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtContactEmail As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtContactTitle As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtContactName As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtPermitZip As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lstPermitNumbers As System.Windows.Forms.ListBox
    Public WithEvents cmdAddPermitNumber As System.Windows.Forms.Button
    Public WithEvents cmdRemovePermitNumber As System.Windows.Forms.Button
    Public WithEvents txtUSPSCRID As System.Windows.Forms.TextBox
    Public WithEvents cmdRemoveMid As System.Windows.Forms.Button
    Public WithEvents cmdAddMid As System.Windows.Forms.Button
    Public WithEvents txtUSPSMailerID As System.Windows.Forms.TextBox
    Public WithEvents lstUSPSMailerIDList As System.Windows.Forms.ListBox
    Public WithEvents txtUSPSPermitNumber As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtTermsOfUseIDExpiry As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtTermsOfUseID As System.Windows.Forms.TextBox
    Public WithEvents txtCPCContractNumber As System.Windows.Forms.TextBox
    Public WithEvents txtCPCAccountNumber As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents cmdBCG As System.Windows.Forms.Button
    Friend WithEvents grpPAFConactInformation As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPAFContactPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtPAFContactEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPAFContactTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPAFContactName As System.Windows.Forms.TextBox
    Friend WithEvents chkPAFSameAsCustomer As System.Windows.Forms.CheckBox
    Friend WithEvents grpAdditionalEndUserInformation As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPAFPermit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPAFMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents txtNAICSnumber As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyWebsite As System.Windows.Forms.TextBox
    Friend WithEvents txtMarketinDBACompany As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtParentCompany As System.Windows.Forms.TextBox
    Public WithEvents cmdCreatePAFRedacted As System.Windows.Forms.Button
    Public WithEvents cmdCreatePAF As System.Windows.Forms.Button
    Public WithEvents cmdRemovePAF As System.Windows.Forms.Button
    Public WithEvents cmdAddPAF As System.Windows.Forms.Button
    Public WithEvents txtUSPSPAF As System.Windows.Forms.TextBox
    Public WithEvents lstUSPSPAFList As System.Windows.Forms.ListBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtContactPhone As MaskedTextBox
    Friend WithEvents chkInternational As CheckBox
    Public WithEvents cmdCheckExpiry As System.Windows.Forms.Button
End Class
