<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPAFAlert2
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
    Me.btnOK = New System.Windows.Forms.Button()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.txtListOwnerContactName = New System.Windows.Forms.TextBox()
    Me.lblListOwnerContactName = New System.Windows.Forms.Label()
    Me.txtListOwnerContactTitle = New System.Windows.Forms.TextBox()
    Me.lblListOwnerContactTitle = New System.Windows.Forms.Label()
    Me.txtListOwnerContactEmail = New System.Windows.Forms.TextBox()
    Me.lblListOwnerContactEmail = New System.Windows.Forms.Label()
    Me.txtListOwnerContactPhone = New System.Windows.Forms.TextBox()
    Me.lblListOwnerContactPhone = New System.Windows.Forms.Label()
    Me.grpListOwnerInformation = New System.Windows.Forms.GroupBox()
    Me.txtListOwnerEmail = New System.Windows.Forms.TextBox()
    Me.lblListOwnerEmail = New System.Windows.Forms.Label()
    Me.txtListOwnerNAICS = New System.Windows.Forms.TextBox()
    Me.cmbListOwnerCountry = New System.Windows.Forms.ComboBox()
    Me.lblListOwnerCountry = New System.Windows.Forms.Label()
    Me.lblListOwnerNAICS = New System.Windows.Forms.Label()
    Me.txtListOwnerPostalZip = New System.Windows.Forms.TextBox()
    Me.lblListOwnerPostalZip = New System.Windows.Forms.Label()
    Me.txtListOwnerUrbanization = New System.Windows.Forms.TextBox()
    Me.txtListOwnerProvinceState = New System.Windows.Forms.TextBox()
    Me.txtListOwnerCity = New System.Windows.Forms.TextBox()
    Me.txtListOwnerAddress = New System.Windows.Forms.TextBox()
    Me.txtListOwnerName = New System.Windows.Forms.TextBox()
    Me.lblListOwnerUrbanization = New System.Windows.Forms.Label()
    Me.lblListOwnerProvinceState = New System.Windows.Forms.Label()
    Me.lblListOwnerCity = New System.Windows.Forms.Label()
    Me.lblListOwnerAddress = New System.Windows.Forms.Label()
    Me.lblListOwnerName = New System.Windows.Forms.Label()
    Me.grpListOwnerContactInformation = New System.Windows.Forms.GroupBox()
    Me.grpListOwnerAdditionalInformation = New System.Windows.Forms.GroupBox()
    Me.cmbListOwnerPermitNumber = New System.Windows.Forms.ComboBox()
    Me.lblListOwnerPermitNumber = New System.Windows.Forms.Label()
    Me.txtListOwnerParentCompany = New System.Windows.Forms.TextBox()
    Me.lblListOwnerParentCompany = New System.Windows.Forms.Label()
    Me.txtListOwnerMarketingCompany = New System.Windows.Forms.TextBox()
    Me.lblListOwnerMarketingCompany = New System.Windows.Forms.Label()
    Me.cmbListOwnerMailerID = New System.Windows.Forms.ComboBox()
    Me.txtListOwnerWebsite = New System.Windows.Forms.TextBox()
    Me.lblListOwnerWebsite = New System.Windows.Forms.Label()
    Me.lblListOwnerMailerID = New System.Windows.Forms.Label()
    Me.lnkLookupNAICS = New System.Windows.Forms.LinkLabel()
    Me.grpBrokerInformation = New System.Windows.Forms.GroupBox()
    Me.txtBrokerEmail = New System.Windows.Forms.TextBox()
    Me.lblBrokerEmail = New System.Windows.Forms.Label()
    Me.txtBrokerNAICS = New System.Windows.Forms.TextBox()
    Me.cmbBrokerCountry = New System.Windows.Forms.ComboBox()
    Me.lblBrokerCountry = New System.Windows.Forms.Label()
    Me.lblBrokerNAICS = New System.Windows.Forms.Label()
    Me.txtBrokerPostalZip = New System.Windows.Forms.TextBox()
    Me.lblBrokerPostalZip = New System.Windows.Forms.Label()
    Me.txtBrokerUrbanization = New System.Windows.Forms.TextBox()
    Me.txtBrokerProvinceState = New System.Windows.Forms.TextBox()
    Me.txtBrokerCity = New System.Windows.Forms.TextBox()
    Me.txtBrokerAddress = New System.Windows.Forms.TextBox()
    Me.txtBrokerName = New System.Windows.Forms.TextBox()
    Me.lblBrokerUrbanization = New System.Windows.Forms.Label()
    Me.lblBrokerProvinceState = New System.Windows.Forms.Label()
    Me.lblBrokerCity = New System.Windows.Forms.Label()
    Me.lblBrokerAddress = New System.Windows.Forms.Label()
    Me.lblBrokerName = New System.Windows.Forms.Label()
    Me.grpBrokerContactInformation = New System.Windows.Forms.GroupBox()
    Me.txtBrokerContactName = New System.Windows.Forms.TextBox()
    Me.txtBrokerContactTitle = New System.Windows.Forms.TextBox()
    Me.txtBrokerContactEmail = New System.Windows.Forms.TextBox()
    Me.txtBrokerContactPhone = New System.Windows.Forms.TextBox()
    Me.lblBrokerContactName = New System.Windows.Forms.Label()
    Me.lblBrokerContactTitle = New System.Windows.Forms.Label()
    Me.lblBrokerContactEmail = New System.Windows.Forms.Label()
    Me.lblBrokerContactPhone = New System.Windows.Forms.Label()
    Me.grpListOwnerInformation.SuspendLayout()
    Me.grpListOwnerContactInformation.SuspendLayout()
    Me.grpListOwnerAdditionalInformation.SuspendLayout()
    Me.grpBrokerInformation.SuspendLayout()
    Me.grpBrokerContactInformation.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
    Me.btnOK.ForeColor = System.Drawing.Color.White
    Me.btnOK.Location = New System.Drawing.Point(1079, 533)
    Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(83, 31)
    Me.btnOK.TabIndex = 21
    Me.btnOK.Text = "OK"
    Me.btnOK.UseVisualStyleBackColor = False
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
    Me.btnCancel.ForeColor = System.Drawing.Color.White
    Me.btnCancel.Location = New System.Drawing.Point(1180, 533)
    Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(83, 31)
    Me.btnCancel.TabIndex = 22
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'txtListOwnerContactName
    '
    Me.txtListOwnerContactName.Location = New System.Drawing.Point(6, 38)
    Me.txtListOwnerContactName.Name = "txtListOwnerContactName"
    Me.txtListOwnerContactName.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerContactName.TabIndex = 16
    '
    'lblListOwnerContactName
    '
    Me.lblListOwnerContactName.AutoSize = True
    Me.lblListOwnerContactName.Location = New System.Drawing.Point(6, 19)
    Me.lblListOwnerContactName.Name = "lblListOwnerContactName"
    Me.lblListOwnerContactName.Size = New System.Drawing.Size(40, 16)
    Me.lblListOwnerContactName.TabIndex = 14
    Me.lblListOwnerContactName.Text = "Name"
    '
    'txtListOwnerContactTitle
    '
    Me.txtListOwnerContactTitle.Location = New System.Drawing.Point(315, 38)
    Me.txtListOwnerContactTitle.Name = "txtListOwnerContactTitle"
    Me.txtListOwnerContactTitle.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerContactTitle.TabIndex = 17
    '
    'lblListOwnerContactTitle
    '
    Me.lblListOwnerContactTitle.AutoSize = True
    Me.lblListOwnerContactTitle.Location = New System.Drawing.Point(315, 19)
    Me.lblListOwnerContactTitle.Name = "lblListOwnerContactTitle"
    Me.lblListOwnerContactTitle.Size = New System.Drawing.Size(32, 16)
    Me.lblListOwnerContactTitle.TabIndex = 16
    Me.lblListOwnerContactTitle.Text = "Title"
    '
    'txtListOwnerContactEmail
    '
    Me.txtListOwnerContactEmail.Location = New System.Drawing.Point(8, 83)
    Me.txtListOwnerContactEmail.Name = "txtListOwnerContactEmail"
    Me.txtListOwnerContactEmail.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerContactEmail.TabIndex = 18
    '
    'lblListOwnerContactEmail
    '
    Me.lblListOwnerContactEmail.AutoSize = True
    Me.lblListOwnerContactEmail.Location = New System.Drawing.Point(8, 64)
    Me.lblListOwnerContactEmail.Name = "lblListOwnerContactEmail"
    Me.lblListOwnerContactEmail.Size = New System.Drawing.Size(38, 16)
    Me.lblListOwnerContactEmail.TabIndex = 18
    Me.lblListOwnerContactEmail.Text = "Email"
    '
    'txtListOwnerContactPhone
    '
    Me.txtListOwnerContactPhone.Location = New System.Drawing.Point(315, 83)
    Me.txtListOwnerContactPhone.Name = "txtListOwnerContactPhone"
    Me.txtListOwnerContactPhone.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerContactPhone.TabIndex = 19
    '
    'lblListOwnerContactPhone
    '
    Me.lblListOwnerContactPhone.AutoSize = True
    Me.lblListOwnerContactPhone.Location = New System.Drawing.Point(315, 64)
    Me.lblListOwnerContactPhone.Name = "lblListOwnerContactPhone"
    Me.lblListOwnerContactPhone.Size = New System.Drawing.Size(91, 16)
    Me.lblListOwnerContactPhone.TabIndex = 20
    Me.lblListOwnerContactPhone.Text = "Phone Number"
    '
    'grpListOwnerInformation
    '
    Me.grpListOwnerInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerEmail)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerEmail)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerNAICS)
    Me.grpListOwnerInformation.Controls.Add(Me.cmbListOwnerCountry)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerCountry)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerNAICS)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerPostalZip)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerPostalZip)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerUrbanization)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerProvinceState)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerCity)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerAddress)
    Me.grpListOwnerInformation.Controls.Add(Me.txtListOwnerName)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerUrbanization)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerProvinceState)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerCity)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerAddress)
    Me.grpListOwnerInformation.Controls.Add(Me.lblListOwnerName)
    Me.grpListOwnerInformation.Location = New System.Drawing.Point(9, 12)
    Me.grpListOwnerInformation.Name = "grpListOwnerInformation"
    Me.grpListOwnerInformation.Size = New System.Drawing.Size(624, 249)
    Me.grpListOwnerInformation.TabIndex = 32
    Me.grpListOwnerInformation.TabStop = False
    Me.grpListOwnerInformation.Text = "List Owner Information"
    '
    'txtListOwnerEmail
    '
    Me.txtListOwnerEmail.Location = New System.Drawing.Point(6, 218)
    Me.txtListOwnerEmail.Name = "txtListOwnerEmail"
    Me.txtListOwnerEmail.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerEmail.TabIndex = 9
    '
    'lblListOwnerEmail
    '
    Me.lblListOwnerEmail.AutoSize = True
    Me.lblListOwnerEmail.Location = New System.Drawing.Point(6, 199)
    Me.lblListOwnerEmail.Name = "lblListOwnerEmail"
    Me.lblListOwnerEmail.Size = New System.Drawing.Size(95, 16)
    Me.lblListOwnerEmail.TabIndex = 52
    Me.lblListOwnerEmail.Text = "Company Email"
    '
    'txtListOwnerNAICS
    '
    Me.txtListOwnerNAICS.Location = New System.Drawing.Point(318, 218)
    Me.txtListOwnerNAICS.MaxLength = 6
    Me.txtListOwnerNAICS.Name = "txtListOwnerNAICS"
    Me.txtListOwnerNAICS.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerNAICS.TabIndex = 10
    '
    'cmbListOwnerCountry
    '
    Me.cmbListOwnerCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbListOwnerCountry.FormattingEnabled = True
    Me.cmbListOwnerCountry.Location = New System.Drawing.Point(318, 38)
    Me.cmbListOwnerCountry.Name = "cmbListOwnerCountry"
    Me.cmbListOwnerCountry.Size = New System.Drawing.Size(294, 24)
    Me.cmbListOwnerCountry.TabIndex = 2
    '
    'lblListOwnerCountry
    '
    Me.lblListOwnerCountry.AutoSize = True
    Me.lblListOwnerCountry.Location = New System.Drawing.Point(318, 19)
    Me.lblListOwnerCountry.Name = "lblListOwnerCountry"
    Me.lblListOwnerCountry.Size = New System.Drawing.Size(51, 16)
    Me.lblListOwnerCountry.TabIndex = 50
    Me.lblListOwnerCountry.Text = "Country"
    '
    'lblListOwnerNAICS
    '
    Me.lblListOwnerNAICS.AutoSize = True
    Me.lblListOwnerNAICS.Location = New System.Drawing.Point(318, 199)
    Me.lblListOwnerNAICS.Name = "lblListOwnerNAICS"
    Me.lblListOwnerNAICS.Size = New System.Drawing.Size(92, 16)
    Me.lblListOwnerNAICS.TabIndex = 24
    Me.lblListOwnerNAICS.Text = "NAICS Number"
    '
    'txtListOwnerPostalZip
    '
    Me.txtListOwnerPostalZip.Location = New System.Drawing.Point(318, 173)
    Me.txtListOwnerPostalZip.Name = "txtListOwnerPostalZip"
    Me.txtListOwnerPostalZip.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerPostalZip.TabIndex = 8
    '
    'lblListOwnerPostalZip
    '
    Me.lblListOwnerPostalZip.AutoSize = True
    Me.lblListOwnerPostalZip.Location = New System.Drawing.Point(318, 154)
    Me.lblListOwnerPostalZip.Name = "lblListOwnerPostalZip"
    Me.lblListOwnerPostalZip.Size = New System.Drawing.Size(71, 16)
    Me.lblListOwnerPostalZip.TabIndex = 48
    Me.lblListOwnerPostalZip.Text = "Postal / Zip"
    '
    'txtListOwnerUrbanization
    '
    Me.txtListOwnerUrbanization.Enabled = False
    Me.txtListOwnerUrbanization.Location = New System.Drawing.Point(6, 173)
    Me.txtListOwnerUrbanization.Name = "txtListOwnerUrbanization"
    Me.txtListOwnerUrbanization.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerUrbanization.TabIndex = 7
    '
    'txtListOwnerProvinceState
    '
    Me.txtListOwnerProvinceState.Location = New System.Drawing.Point(318, 128)
    Me.txtListOwnerProvinceState.Name = "txtListOwnerProvinceState"
    Me.txtListOwnerProvinceState.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerProvinceState.TabIndex = 6
    '
    'txtListOwnerCity
    '
    Me.txtListOwnerCity.Location = New System.Drawing.Point(6, 128)
    Me.txtListOwnerCity.Name = "txtListOwnerCity"
    Me.txtListOwnerCity.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerCity.TabIndex = 5
    '
    'txtListOwnerAddress
    '
    Me.txtListOwnerAddress.Location = New System.Drawing.Point(6, 83)
    Me.txtListOwnerAddress.Name = "txtListOwnerAddress"
    Me.txtListOwnerAddress.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerAddress.TabIndex = 3
    '
    'txtListOwnerName
    '
    Me.txtListOwnerName.Location = New System.Drawing.Point(6, 38)
    Me.txtListOwnerName.Name = "txtListOwnerName"
    Me.txtListOwnerName.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerName.TabIndex = 1
    '
    'lblListOwnerUrbanization
    '
    Me.lblListOwnerUrbanization.AutoSize = True
    Me.lblListOwnerUrbanization.Enabled = False
    Me.lblListOwnerUrbanization.Location = New System.Drawing.Point(6, 154)
    Me.lblListOwnerUrbanization.Name = "lblListOwnerUrbanization"
    Me.lblListOwnerUrbanization.Size = New System.Drawing.Size(78, 16)
    Me.lblListOwnerUrbanization.TabIndex = 44
    Me.lblListOwnerUrbanization.Text = "Urbanization"
    '
    'lblListOwnerProvinceState
    '
    Me.lblListOwnerProvinceState.AutoSize = True
    Me.lblListOwnerProvinceState.Location = New System.Drawing.Point(318, 109)
    Me.lblListOwnerProvinceState.Name = "lblListOwnerProvinceState"
    Me.lblListOwnerProvinceState.Size = New System.Drawing.Size(90, 16)
    Me.lblListOwnerProvinceState.TabIndex = 42
    Me.lblListOwnerProvinceState.Text = "Province/State"
    '
    'lblListOwnerCity
    '
    Me.lblListOwnerCity.AutoSize = True
    Me.lblListOwnerCity.Location = New System.Drawing.Point(6, 109)
    Me.lblListOwnerCity.Name = "lblListOwnerCity"
    Me.lblListOwnerCity.Size = New System.Drawing.Size(28, 16)
    Me.lblListOwnerCity.TabIndex = 40
    Me.lblListOwnerCity.Text = "City"
    '
    'lblListOwnerAddress
    '
    Me.lblListOwnerAddress.AutoSize = True
    Me.lblListOwnerAddress.Location = New System.Drawing.Point(6, 64)
    Me.lblListOwnerAddress.Name = "lblListOwnerAddress"
    Me.lblListOwnerAddress.Size = New System.Drawing.Size(57, 16)
    Me.lblListOwnerAddress.TabIndex = 36
    Me.lblListOwnerAddress.Text = "Address "
    '
    'lblListOwnerName
    '
    Me.lblListOwnerName.AutoSize = True
    Me.lblListOwnerName.Location = New System.Drawing.Point(6, 19)
    Me.lblListOwnerName.Name = "lblListOwnerName"
    Me.lblListOwnerName.Size = New System.Drawing.Size(40, 16)
    Me.lblListOwnerName.TabIndex = 34
    Me.lblListOwnerName.Text = "Name"
    '
    'grpListOwnerContactInformation
    '
    Me.grpListOwnerContactInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpListOwnerContactInformation.Controls.Add(Me.txtListOwnerContactName)
    Me.grpListOwnerContactInformation.Controls.Add(Me.txtListOwnerContactTitle)
    Me.grpListOwnerContactInformation.Controls.Add(Me.txtListOwnerContactEmail)
    Me.grpListOwnerContactInformation.Controls.Add(Me.txtListOwnerContactPhone)
    Me.grpListOwnerContactInformation.Controls.Add(Me.lblListOwnerContactName)
    Me.grpListOwnerContactInformation.Controls.Add(Me.lblListOwnerContactTitle)
    Me.grpListOwnerContactInformation.Controls.Add(Me.lblListOwnerContactEmail)
    Me.grpListOwnerContactInformation.Controls.Add(Me.lblListOwnerContactPhone)
    Me.grpListOwnerContactInformation.Location = New System.Drawing.Point(9, 450)
    Me.grpListOwnerContactInformation.Name = "grpListOwnerContactInformation"
    Me.grpListOwnerContactInformation.Size = New System.Drawing.Size(624, 120)
    Me.grpListOwnerContactInformation.TabIndex = 34
    Me.grpListOwnerContactInformation.TabStop = False
    Me.grpListOwnerContactInformation.Text = "List Owner Contact Information"
    '
    'grpListOwnerAdditionalInformation
    '
    Me.grpListOwnerAdditionalInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.cmbListOwnerPermitNumber)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.lblListOwnerPermitNumber)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.txtListOwnerParentCompany)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.lblListOwnerParentCompany)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.txtListOwnerMarketingCompany)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.lblListOwnerMarketingCompany)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.cmbListOwnerMailerID)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.txtListOwnerWebsite)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.lblListOwnerWebsite)
    Me.grpListOwnerAdditionalInformation.Controls.Add(Me.lblListOwnerMailerID)
    Me.grpListOwnerAdditionalInformation.Location = New System.Drawing.Point(9, 267)
    Me.grpListOwnerAdditionalInformation.Name = "grpListOwnerAdditionalInformation"
    Me.grpListOwnerAdditionalInformation.Size = New System.Drawing.Size(624, 177)
    Me.grpListOwnerAdditionalInformation.TabIndex = 33
    Me.grpListOwnerAdditionalInformation.TabStop = False
    Me.grpListOwnerAdditionalInformation.Text = "Additional List Owner Information (if available)"
    '
    'cmbListOwnerPermitNumber
    '
    Me.cmbListOwnerPermitNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.cmbListOwnerPermitNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbListOwnerPermitNumber.FormattingEnabled = True
    Me.cmbListOwnerPermitNumber.Location = New System.Drawing.Point(315, 140)
    Me.cmbListOwnerPermitNumber.Name = "cmbListOwnerPermitNumber"
    Me.cmbListOwnerPermitNumber.Size = New System.Drawing.Size(294, 24)
    Me.cmbListOwnerPermitNumber.TabIndex = 15
    '
    'lblListOwnerPermitNumber
    '
    Me.lblListOwnerPermitNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblListOwnerPermitNumber.AutoSize = True
    Me.lblListOwnerPermitNumber.Location = New System.Drawing.Point(315, 121)
    Me.lblListOwnerPermitNumber.Name = "lblListOwnerPermitNumber"
    Me.lblListOwnerPermitNumber.Size = New System.Drawing.Size(93, 16)
    Me.lblListOwnerPermitNumber.TabIndex = 58
    Me.lblListOwnerPermitNumber.Text = "Permit Number"
    '
    'txtListOwnerParentCompany
    '
    Me.txtListOwnerParentCompany.Location = New System.Drawing.Point(6, 47)
    Me.txtListOwnerParentCompany.MaxLength = 100
    Me.txtListOwnerParentCompany.Name = "txtListOwnerParentCompany"
    Me.txtListOwnerParentCompany.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerParentCompany.TabIndex = 11
    '
    'lblListOwnerParentCompany
    '
    Me.lblListOwnerParentCompany.AutoSize = True
    Me.lblListOwnerParentCompany.Location = New System.Drawing.Point(6, 28)
    Me.lblListOwnerParentCompany.Name = "lblListOwnerParentCompany"
    Me.lblListOwnerParentCompany.Size = New System.Drawing.Size(101, 16)
    Me.lblListOwnerParentCompany.TabIndex = 56
    Me.lblListOwnerParentCompany.Text = "Parent Company"
    '
    'txtListOwnerMarketingCompany
    '
    Me.txtListOwnerMarketingCompany.Location = New System.Drawing.Point(318, 47)
    Me.txtListOwnerMarketingCompany.MaxLength = 100
    Me.txtListOwnerMarketingCompany.Name = "txtListOwnerMarketingCompany"
    Me.txtListOwnerMarketingCompany.Size = New System.Drawing.Size(297, 23)
    Me.txtListOwnerMarketingCompany.TabIndex = 12
    '
    'lblListOwnerMarketingCompany
    '
    Me.lblListOwnerMarketingCompany.AutoSize = True
    Me.lblListOwnerMarketingCompany.Location = New System.Drawing.Point(318, 28)
    Me.lblListOwnerMarketingCompany.Name = "lblListOwnerMarketingCompany"
    Me.lblListOwnerMarketingCompany.Size = New System.Drawing.Size(173, 16)
    Me.lblListOwnerMarketingCompany.TabIndex = 55
    Me.lblListOwnerMarketingCompany.Text = "Marketing or ""DBA"" Company"
    '
    'cmbListOwnerMailerID
    '
    Me.cmbListOwnerMailerID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.cmbListOwnerMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbListOwnerMailerID.FormattingEnabled = True
    Me.cmbListOwnerMailerID.Location = New System.Drawing.Point(6, 140)
    Me.cmbListOwnerMailerID.Name = "cmbListOwnerMailerID"
    Me.cmbListOwnerMailerID.Size = New System.Drawing.Size(294, 24)
    Me.cmbListOwnerMailerID.TabIndex = 14
    '
    'txtListOwnerWebsite
    '
    Me.txtListOwnerWebsite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.txtListOwnerWebsite.Location = New System.Drawing.Point(6, 95)
    Me.txtListOwnerWebsite.Name = "txtListOwnerWebsite"
    Me.txtListOwnerWebsite.Size = New System.Drawing.Size(609, 23)
    Me.txtListOwnerWebsite.TabIndex = 13
    '
    'lblListOwnerWebsite
    '
    Me.lblListOwnerWebsite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblListOwnerWebsite.AutoSize = True
    Me.lblListOwnerWebsite.Location = New System.Drawing.Point(6, 76)
    Me.lblListOwnerWebsite.Name = "lblListOwnerWebsite"
    Me.lblListOwnerWebsite.Size = New System.Drawing.Size(110, 16)
    Me.lblListOwnerWebsite.TabIndex = 22
    Me.lblListOwnerWebsite.Text = "Company Website"
    '
    'lblListOwnerMailerID
    '
    Me.lblListOwnerMailerID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblListOwnerMailerID.AutoSize = True
    Me.lblListOwnerMailerID.Location = New System.Drawing.Point(6, 121)
    Me.lblListOwnerMailerID.Name = "lblListOwnerMailerID"
    Me.lblListOwnerMailerID.Size = New System.Drawing.Size(58, 16)
    Me.lblListOwnerMailerID.TabIndex = 28
    Me.lblListOwnerMailerID.Text = "Mailer ID"
    '
    'lnkLookupNAICS
    '
    Me.lnkLookupNAICS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lnkLookupNAICS.AutoSize = True
    Me.lnkLookupNAICS.Location = New System.Drawing.Point(639, 540)
    Me.lnkLookupNAICS.Name = "lnkLookupNAICS"
    Me.lnkLookupNAICS.Size = New System.Drawing.Size(225, 16)
    Me.lnkLookupNAICS.TabIndex = 20
    Me.lnkLookupNAICS.TabStop = True
    Me.lnkLookupNAICS.Text = "Lookup NAICS on government website"
    '
    'grpBrokerInformation
    '
    Me.grpBrokerInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerEmail)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerEmail)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerNAICS)
    Me.grpBrokerInformation.Controls.Add(Me.cmbBrokerCountry)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerCountry)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerNAICS)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerPostalZip)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerPostalZip)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerUrbanization)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerProvinceState)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerCity)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerAddress)
    Me.grpBrokerInformation.Controls.Add(Me.txtBrokerName)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerUrbanization)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerProvinceState)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerCity)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerAddress)
    Me.grpBrokerInformation.Controls.Add(Me.lblBrokerName)
    Me.grpBrokerInformation.Location = New System.Drawing.Point(639, 12)
    Me.grpBrokerInformation.Name = "grpBrokerInformation"
    Me.grpBrokerInformation.Size = New System.Drawing.Size(624, 249)
    Me.grpBrokerInformation.TabIndex = 53
    Me.grpBrokerInformation.TabStop = False
    Me.grpBrokerInformation.Text = "Broker Company Information"
    '
    'txtBrokerEmail
    '
    Me.txtBrokerEmail.Location = New System.Drawing.Point(6, 218)
    Me.txtBrokerEmail.Name = "txtBrokerEmail"
    Me.txtBrokerEmail.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerEmail.TabIndex = 9
    '
    'lblBrokerEmail
    '
    Me.lblBrokerEmail.AutoSize = True
    Me.lblBrokerEmail.Location = New System.Drawing.Point(6, 199)
    Me.lblBrokerEmail.Name = "lblBrokerEmail"
    Me.lblBrokerEmail.Size = New System.Drawing.Size(95, 16)
    Me.lblBrokerEmail.TabIndex = 52
    Me.lblBrokerEmail.Text = "Company Email"
    '
    'txtBrokerNAICS
    '
    Me.txtBrokerNAICS.Location = New System.Drawing.Point(318, 218)
    Me.txtBrokerNAICS.MaxLength = 6
    Me.txtBrokerNAICS.Name = "txtBrokerNAICS"
    Me.txtBrokerNAICS.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerNAICS.TabIndex = 10
    '
    'cmbBrokerCountry
    '
    Me.cmbBrokerCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbBrokerCountry.FormattingEnabled = True
    Me.cmbBrokerCountry.Location = New System.Drawing.Point(318, 38)
    Me.cmbBrokerCountry.Name = "cmbBrokerCountry"
    Me.cmbBrokerCountry.Size = New System.Drawing.Size(294, 24)
    Me.cmbBrokerCountry.TabIndex = 2
    '
    'lblBrokerCountry
    '
    Me.lblBrokerCountry.AutoSize = True
    Me.lblBrokerCountry.Location = New System.Drawing.Point(318, 19)
    Me.lblBrokerCountry.Name = "lblBrokerCountry"
    Me.lblBrokerCountry.Size = New System.Drawing.Size(51, 16)
    Me.lblBrokerCountry.TabIndex = 50
    Me.lblBrokerCountry.Text = "Country"
    '
    'lblBrokerNAICS
    '
    Me.lblBrokerNAICS.AutoSize = True
    Me.lblBrokerNAICS.Location = New System.Drawing.Point(318, 199)
    Me.lblBrokerNAICS.Name = "lblBrokerNAICS"
    Me.lblBrokerNAICS.Size = New System.Drawing.Size(92, 16)
    Me.lblBrokerNAICS.TabIndex = 24
    Me.lblBrokerNAICS.Text = "NAICS Number"
    '
    'txtBrokerPostalZip
    '
    Me.txtBrokerPostalZip.Location = New System.Drawing.Point(318, 173)
    Me.txtBrokerPostalZip.Name = "txtBrokerPostalZip"
    Me.txtBrokerPostalZip.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerPostalZip.TabIndex = 8
    '
    'lblBrokerPostalZip
    '
    Me.lblBrokerPostalZip.AutoSize = True
    Me.lblBrokerPostalZip.Location = New System.Drawing.Point(318, 154)
    Me.lblBrokerPostalZip.Name = "lblBrokerPostalZip"
    Me.lblBrokerPostalZip.Size = New System.Drawing.Size(71, 16)
    Me.lblBrokerPostalZip.TabIndex = 48
    Me.lblBrokerPostalZip.Text = "Postal / Zip"
    '
    'txtBrokerUrbanization
    '
    Me.txtBrokerUrbanization.Enabled = False
    Me.txtBrokerUrbanization.Location = New System.Drawing.Point(6, 173)
    Me.txtBrokerUrbanization.Name = "txtBrokerUrbanization"
    Me.txtBrokerUrbanization.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerUrbanization.TabIndex = 7
    '
    'txtBrokerProvinceState
    '
    Me.txtBrokerProvinceState.Location = New System.Drawing.Point(318, 128)
    Me.txtBrokerProvinceState.Name = "txtBrokerProvinceState"
    Me.txtBrokerProvinceState.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerProvinceState.TabIndex = 6
    '
    'txtBrokerCity
    '
    Me.txtBrokerCity.Location = New System.Drawing.Point(6, 128)
    Me.txtBrokerCity.Name = "txtBrokerCity"
    Me.txtBrokerCity.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerCity.TabIndex = 5
    '
    'txtBrokerAddress
    '
    Me.txtBrokerAddress.Location = New System.Drawing.Point(6, 83)
    Me.txtBrokerAddress.Name = "txtBrokerAddress"
    Me.txtBrokerAddress.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerAddress.TabIndex = 3
    '
    'txtBrokerName
    '
    Me.txtBrokerName.Location = New System.Drawing.Point(6, 38)
    Me.txtBrokerName.Name = "txtBrokerName"
    Me.txtBrokerName.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerName.TabIndex = 1
    '
    'lblBrokerUrbanization
    '
    Me.lblBrokerUrbanization.AutoSize = True
    Me.lblBrokerUrbanization.Enabled = False
    Me.lblBrokerUrbanization.Location = New System.Drawing.Point(6, 154)
    Me.lblBrokerUrbanization.Name = "lblBrokerUrbanization"
    Me.lblBrokerUrbanization.Size = New System.Drawing.Size(78, 16)
    Me.lblBrokerUrbanization.TabIndex = 44
    Me.lblBrokerUrbanization.Text = "Urbanization"
    '
    'lblBrokerProvinceState
    '
    Me.lblBrokerProvinceState.AutoSize = True
    Me.lblBrokerProvinceState.Location = New System.Drawing.Point(318, 109)
    Me.lblBrokerProvinceState.Name = "lblBrokerProvinceState"
    Me.lblBrokerProvinceState.Size = New System.Drawing.Size(90, 16)
    Me.lblBrokerProvinceState.TabIndex = 42
    Me.lblBrokerProvinceState.Text = "Province/State"
    '
    'lblBrokerCity
    '
    Me.lblBrokerCity.AutoSize = True
    Me.lblBrokerCity.Location = New System.Drawing.Point(6, 109)
    Me.lblBrokerCity.Name = "lblBrokerCity"
    Me.lblBrokerCity.Size = New System.Drawing.Size(28, 16)
    Me.lblBrokerCity.TabIndex = 40
    Me.lblBrokerCity.Text = "City"
    '
    'lblBrokerAddress
    '
    Me.lblBrokerAddress.AutoSize = True
    Me.lblBrokerAddress.Location = New System.Drawing.Point(6, 64)
    Me.lblBrokerAddress.Name = "lblBrokerAddress"
    Me.lblBrokerAddress.Size = New System.Drawing.Size(57, 16)
    Me.lblBrokerAddress.TabIndex = 36
    Me.lblBrokerAddress.Text = "Address "
    '
    'lblBrokerName
    '
    Me.lblBrokerName.AutoSize = True
    Me.lblBrokerName.Location = New System.Drawing.Point(6, 19)
    Me.lblBrokerName.Name = "lblBrokerName"
    Me.lblBrokerName.Size = New System.Drawing.Size(40, 16)
    Me.lblBrokerName.TabIndex = 34
    Me.lblBrokerName.Text = "Name"
    '
    'grpBrokerContactInformation
    '
    Me.grpBrokerContactInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpBrokerContactInformation.Controls.Add(Me.txtBrokerContactName)
    Me.grpBrokerContactInformation.Controls.Add(Me.txtBrokerContactTitle)
    Me.grpBrokerContactInformation.Controls.Add(Me.txtBrokerContactEmail)
    Me.grpBrokerContactInformation.Controls.Add(Me.txtBrokerContactPhone)
    Me.grpBrokerContactInformation.Controls.Add(Me.lblBrokerContactName)
    Me.grpBrokerContactInformation.Controls.Add(Me.lblBrokerContactTitle)
    Me.grpBrokerContactInformation.Controls.Add(Me.lblBrokerContactEmail)
    Me.grpBrokerContactInformation.Controls.Add(Me.lblBrokerContactPhone)
    Me.grpBrokerContactInformation.Location = New System.Drawing.Point(639, 267)
    Me.grpBrokerContactInformation.Name = "grpBrokerContactInformation"
    Me.grpBrokerContactInformation.Size = New System.Drawing.Size(624, 120)
    Me.grpBrokerContactInformation.TabIndex = 35
    Me.grpBrokerContactInformation.TabStop = False
    Me.grpBrokerContactInformation.Text = "Broker Contact Information"
    '
    'txtBrokerContactName
    '
    Me.txtBrokerContactName.Location = New System.Drawing.Point(6, 38)
    Me.txtBrokerContactName.Name = "txtBrokerContactName"
    Me.txtBrokerContactName.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerContactName.TabIndex = 16
    '
    'txtBrokerContactTitle
    '
    Me.txtBrokerContactTitle.Location = New System.Drawing.Point(315, 38)
    Me.txtBrokerContactTitle.Name = "txtBrokerContactTitle"
    Me.txtBrokerContactTitle.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerContactTitle.TabIndex = 17
    '
    'txtBrokerContactEmail
    '
    Me.txtBrokerContactEmail.Location = New System.Drawing.Point(8, 83)
    Me.txtBrokerContactEmail.Name = "txtBrokerContactEmail"
    Me.txtBrokerContactEmail.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerContactEmail.TabIndex = 18
    '
    'txtBrokerContactPhone
    '
    Me.txtBrokerContactPhone.Location = New System.Drawing.Point(315, 83)
    Me.txtBrokerContactPhone.Name = "txtBrokerContactPhone"
    Me.txtBrokerContactPhone.Size = New System.Drawing.Size(297, 23)
    Me.txtBrokerContactPhone.TabIndex = 19
    '
    'lblBrokerContactName
    '
    Me.lblBrokerContactName.AutoSize = True
    Me.lblBrokerContactName.Location = New System.Drawing.Point(6, 19)
    Me.lblBrokerContactName.Name = "lblBrokerContactName"
    Me.lblBrokerContactName.Size = New System.Drawing.Size(40, 16)
    Me.lblBrokerContactName.TabIndex = 14
    Me.lblBrokerContactName.Text = "Name"
    '
    'lblBrokerContactTitle
    '
    Me.lblBrokerContactTitle.AutoSize = True
    Me.lblBrokerContactTitle.Location = New System.Drawing.Point(315, 19)
    Me.lblBrokerContactTitle.Name = "lblBrokerContactTitle"
    Me.lblBrokerContactTitle.Size = New System.Drawing.Size(32, 16)
    Me.lblBrokerContactTitle.TabIndex = 16
    Me.lblBrokerContactTitle.Text = "Title"
    '
    'lblBrokerContactEmail
    '
    Me.lblBrokerContactEmail.AutoSize = True
    Me.lblBrokerContactEmail.Location = New System.Drawing.Point(8, 64)
    Me.lblBrokerContactEmail.Name = "lblBrokerContactEmail"
    Me.lblBrokerContactEmail.Size = New System.Drawing.Size(38, 16)
    Me.lblBrokerContactEmail.TabIndex = 18
    Me.lblBrokerContactEmail.Text = "Email"
    '
    'lblBrokerContactPhone
    '
    Me.lblBrokerContactPhone.AutoSize = True
    Me.lblBrokerContactPhone.Location = New System.Drawing.Point(315, 64)
    Me.lblBrokerContactPhone.Name = "lblBrokerContactPhone"
    Me.lblBrokerContactPhone.Size = New System.Drawing.Size(91, 16)
    Me.lblBrokerContactPhone.TabIndex = 20
    Me.lblBrokerContactPhone.Text = "Phone Number"
    '
    'FormPAFAlert2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(1277, 577)
    Me.Controls.Add(Me.grpBrokerContactInformation)
    Me.Controls.Add(Me.grpBrokerInformation)
    Me.Controls.Add(Me.lnkLookupNAICS)
    Me.Controls.Add(Me.grpListOwnerAdditionalInformation)
    Me.Controls.Add(Me.grpListOwnerContactInformation)
    Me.Controls.Add(Me.grpListOwnerInformation)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = My.Resources.Resources.IAFormIcon
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormPAFAlert2"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Create Users For PAF System"
    Me.grpListOwnerInformation.ResumeLayout(False)
    Me.grpListOwnerInformation.PerformLayout()
    Me.grpListOwnerContactInformation.ResumeLayout(False)
    Me.grpListOwnerContactInformation.PerformLayout()
    Me.grpListOwnerAdditionalInformation.ResumeLayout(False)
    Me.grpListOwnerAdditionalInformation.PerformLayout()
    Me.grpBrokerInformation.ResumeLayout(False)
    Me.grpBrokerInformation.PerformLayout()
    Me.grpBrokerContactInformation.ResumeLayout(False)
    Me.grpBrokerContactInformation.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout

End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtListOwnerContactName As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerContactName As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerContactTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerContactTitle As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerContactEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerContactEmail As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerContactPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerContactPhone As System.Windows.Forms.Label
    Friend WithEvents grpListOwnerInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtListOwnerUrbanization As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerUrbanization As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerProvinceState As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerProvinceState As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerCity As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerCity As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerAddress As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerName As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerName As System.Windows.Forms.Label
    Friend WithEvents grpListOwnerContactInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtListOwnerPostalZip As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerPostalZip As System.Windows.Forms.Label
    Friend WithEvents cmbListOwnerCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblListOwnerCountry As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerEmail As System.Windows.Forms.Label
    Friend WithEvents grpListOwnerAdditionalInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtListOwnerWebsite As System.Windows.Forms.TextBox
    Friend WithEvents txtListOwnerNAICS As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerWebsite As System.Windows.Forms.Label
    Friend WithEvents lblListOwnerNAICS As System.Windows.Forms.Label
    Friend WithEvents lblListOwnerMailerID As System.Windows.Forms.Label
    Friend WithEvents cmbListOwnerMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents lnkLookupNAICS As System.Windows.Forms.LinkLabel
    Friend WithEvents txtListOwnerParentCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerParentCompany As System.Windows.Forms.Label
    Friend WithEvents txtListOwnerMarketingCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblListOwnerMarketingCompany As System.Windows.Forms.Label
    Friend WithEvents cmbListOwnerPermitNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblListOwnerPermitNumber As System.Windows.Forms.Label
    Friend WithEvents grpBrokerInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtBrokerEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblBrokerEmail As System.Windows.Forms.Label
    Friend WithEvents txtBrokerNAICS As System.Windows.Forms.TextBox
    Friend WithEvents cmbBrokerCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblBrokerCountry As System.Windows.Forms.Label
    Friend WithEvents lblBrokerNAICS As System.Windows.Forms.Label
    Friend WithEvents txtBrokerPostalZip As System.Windows.Forms.TextBox
    Friend WithEvents lblBrokerPostalZip As System.Windows.Forms.Label
    Friend WithEvents txtBrokerUrbanization As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerProvinceState As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerCity As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerName As System.Windows.Forms.TextBox
    Friend WithEvents lblBrokerUrbanization As System.Windows.Forms.Label
    Friend WithEvents lblBrokerProvinceState As System.Windows.Forms.Label
    Friend WithEvents lblBrokerCity As System.Windows.Forms.Label
    Friend WithEvents lblBrokerAddress As System.Windows.Forms.Label
    Friend WithEvents lblBrokerName As System.Windows.Forms.Label
    Friend WithEvents grpBrokerContactInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtBrokerContactName As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerContactTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerContactEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtBrokerContactPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblBrokerContactName As System.Windows.Forms.Label
    Friend WithEvents lblBrokerContactTitle As System.Windows.Forms.Label
    Friend WithEvents lblBrokerContactEmail As System.Windows.Forms.Label
    Friend WithEvents lblBrokerContactPhone As System.Windows.Forms.Label
End Class
