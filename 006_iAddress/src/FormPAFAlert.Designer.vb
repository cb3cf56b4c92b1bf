<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPAFAlert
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
        Me.txtContactName = New System.Windows.Forms.TextBox()
        Me.lblContactName = New System.Windows.Forms.Label()
        Me.txtContactTitle = New System.Windows.Forms.TextBox()
        Me.lblContactTitle = New System.Windows.Forms.Label()
        Me.txtContactEmail = New System.Windows.Forms.TextBox()
        Me.lblContactEmail = New System.Windows.Forms.Label()
        Me.txtContactPhone = New System.Windows.Forms.TextBox()
        Me.lblContactPhone = New System.Windows.Forms.Label()
        Me.grpCompanyInformation = New System.Windows.Forms.GroupBox()
        Me.txtCompanyEmail = New System.Windows.Forms.TextBox()
        Me.lblCompanyEmail = New System.Windows.Forms.Label()
        Me.txtNAICS = New System.Windows.Forms.TextBox()
        Me.cmbCompanyCountry = New System.Windows.Forms.ComboBox()
        Me.lblCompanyCountry = New System.Windows.Forms.Label()
        Me.lblNAICS = New System.Windows.Forms.Label()
        Me.txtCompanyPostalZip = New System.Windows.Forms.TextBox()
        Me.lblPostalZip = New System.Windows.Forms.Label()
        Me.txtCompanyUrbanization = New System.Windows.Forms.TextBox()
        Me.txtCompanyProvinceState = New System.Windows.Forms.TextBox()
        Me.txtCompanyCity = New System.Windows.Forms.TextBox()
        Me.txtCompanyAddress = New System.Windows.Forms.TextBox()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.lblCompanyUrbanization = New System.Windows.Forms.Label()
        Me.lblCompanyProvinceState = New System.Windows.Forms.Label()
        Me.lblCompanyCity = New System.Windows.Forms.Label()
        Me.lblCompanyAddress = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.grpContactInformation = New System.Windows.Forms.GroupBox()
        Me.grpEndUser = New System.Windows.Forms.GroupBox()
        Me.cmbPermitNumber = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtParentCompany = New System.Windows.Forms.TextBox()
        Me.lblParentCompany = New System.Windows.Forms.Label()
        Me.txtMarketingCompany = New System.Windows.Forms.TextBox()
        Me.lblMarketingCompany = New System.Windows.Forms.Label()
        Me.cmbMailerID = New System.Windows.Forms.ComboBox()
        Me.txtWebsite = New System.Windows.Forms.TextBox()
        Me.lblWebsite = New System.Windows.Forms.Label()
        Me.lblMailerID = New System.Windows.Forms.Label()
        Me.lnkLookupNAICS = New System.Windows.Forms.LinkLabel()
        Me.grpCompanyInformation.SuspendLayout()
        Me.grpContactInformation.SuspendLayout()
        Me.grpEndUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(462, 577)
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
        Me.btnCancel.Location = New System.Drawing.Point(553, 577)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 31)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtContactName
        '
        Me.txtContactName.Location = New System.Drawing.Point(6, 38)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(297, 23)
        Me.txtContactName.TabIndex = 16
        '
        'lblContactName
        '
        Me.lblContactName.AutoSize = True
        Me.lblContactName.Location = New System.Drawing.Point(6, 19)
        Me.lblContactName.Name = "lblContactName"
        Me.lblContactName.Size = New System.Drawing.Size(40, 16)
        Me.lblContactName.TabIndex = 14
        Me.lblContactName.Text = "Name"
        '
        'txtContactTitle
        '
        Me.txtContactTitle.Location = New System.Drawing.Point(315, 38)
        Me.txtContactTitle.Name = "txtContactTitle"
        Me.txtContactTitle.Size = New System.Drawing.Size(297, 23)
        Me.txtContactTitle.TabIndex = 17
        '
        'lblContactTitle
        '
        Me.lblContactTitle.AutoSize = True
        Me.lblContactTitle.Location = New System.Drawing.Point(315, 19)
        Me.lblContactTitle.Name = "lblContactTitle"
        Me.lblContactTitle.Size = New System.Drawing.Size(32, 16)
        Me.lblContactTitle.TabIndex = 16
        Me.lblContactTitle.Text = "Title"
        '
        'txtContactEmail
        '
        Me.txtContactEmail.Location = New System.Drawing.Point(8, 83)
        Me.txtContactEmail.Name = "txtContactEmail"
        Me.txtContactEmail.Size = New System.Drawing.Size(297, 23)
        Me.txtContactEmail.TabIndex = 18
        '
        'lblContactEmail
        '
        Me.lblContactEmail.AutoSize = True
        Me.lblContactEmail.Location = New System.Drawing.Point(8, 64)
        Me.lblContactEmail.Name = "lblContactEmail"
        Me.lblContactEmail.Size = New System.Drawing.Size(38, 16)
        Me.lblContactEmail.TabIndex = 18
        Me.lblContactEmail.Text = "Email"
        '
        'txtContactPhone
        '
        Me.txtContactPhone.Location = New System.Drawing.Point(315, 83)
        Me.txtContactPhone.Name = "txtContactPhone"
        Me.txtContactPhone.Size = New System.Drawing.Size(297, 23)
        Me.txtContactPhone.TabIndex = 19
        '
        'lblContactPhone
        '
        Me.lblContactPhone.AutoSize = True
        Me.lblContactPhone.Location = New System.Drawing.Point(315, 64)
        Me.lblContactPhone.Name = "lblContactPhone"
        Me.lblContactPhone.Size = New System.Drawing.Size(91, 16)
        Me.lblContactPhone.TabIndex = 20
        Me.lblContactPhone.Text = "Phone Number"
        '
        'grpCompanyInformation
        '
        Me.grpCompanyInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyEmail)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyEmail)
        Me.grpCompanyInformation.Controls.Add(Me.txtNAICS)
        Me.grpCompanyInformation.Controls.Add(Me.cmbCompanyCountry)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyCountry)
        Me.grpCompanyInformation.Controls.Add(Me.lblNAICS)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyPostalZip)
        Me.grpCompanyInformation.Controls.Add(Me.lblPostalZip)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyUrbanization)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyProvinceState)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyCity)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyAddress)
        Me.grpCompanyInformation.Controls.Add(Me.txtCompanyName)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyUrbanization)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyProvinceState)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyCity)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyAddress)
        Me.grpCompanyInformation.Controls.Add(Me.lblCompanyName)
        Me.grpCompanyInformation.Location = New System.Drawing.Point(10, 10)
        Me.grpCompanyInformation.Name = "grpCompanyInformation"
        Me.grpCompanyInformation.Size = New System.Drawing.Size(624, 249)
        Me.grpCompanyInformation.TabIndex = 32
        Me.grpCompanyInformation.TabStop = False
        Me.grpCompanyInformation.Text = "Company Information"
        '
        'txtCompanyEmail
        '
        Me.txtCompanyEmail.Location = New System.Drawing.Point(6, 218)
        Me.txtCompanyEmail.Name = "txtCompanyEmail"
        Me.txtCompanyEmail.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyEmail.TabIndex = 9
        '
        'lblCompanyEmail
        '
        Me.lblCompanyEmail.AutoSize = True
        Me.lblCompanyEmail.Location = New System.Drawing.Point(6, 199)
        Me.lblCompanyEmail.Name = "lblCompanyEmail"
        Me.lblCompanyEmail.Size = New System.Drawing.Size(95, 16)
        Me.lblCompanyEmail.TabIndex = 52
        Me.lblCompanyEmail.Text = "Company Email"
        '
        'txtNAICS
        '
        Me.txtNAICS.Location = New System.Drawing.Point(318, 218)
        Me.txtNAICS.MaxLength = 6
        Me.txtNAICS.Name = "txtNAICS"
        Me.txtNAICS.Size = New System.Drawing.Size(297, 23)
        Me.txtNAICS.TabIndex = 10
        '
        'cmbCompanyCountry
        '
        Me.cmbCompanyCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanyCountry.FormattingEnabled = True
        Me.cmbCompanyCountry.Location = New System.Drawing.Point(318, 38)
        Me.cmbCompanyCountry.Name = "cmbCompanyCountry"
        Me.cmbCompanyCountry.Size = New System.Drawing.Size(294, 24)
        Me.cmbCompanyCountry.TabIndex = 2
        '
        'lblCompanyCountry
        '
        Me.lblCompanyCountry.AutoSize = True
        Me.lblCompanyCountry.Location = New System.Drawing.Point(318, 19)
        Me.lblCompanyCountry.Name = "lblCompanyCountry"
        Me.lblCompanyCountry.Size = New System.Drawing.Size(51, 16)
        Me.lblCompanyCountry.TabIndex = 50
        Me.lblCompanyCountry.Text = "Country"
        '
        'lblNAICS
        '
        Me.lblNAICS.AutoSize = True
        Me.lblNAICS.Location = New System.Drawing.Point(318, 199)
        Me.lblNAICS.Name = "lblNAICS"
        Me.lblNAICS.Size = New System.Drawing.Size(92, 16)
        Me.lblNAICS.TabIndex = 24
        Me.lblNAICS.Text = "NAICS Number"
        '
        'txtCompanyPostalZip
        '
        Me.txtCompanyPostalZip.Location = New System.Drawing.Point(318, 173)
        Me.txtCompanyPostalZip.Name = "txtCompanyPostalZip"
        Me.txtCompanyPostalZip.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyPostalZip.TabIndex = 8
        '
        'lblPostalZip
        '
        Me.lblPostalZip.AutoSize = True
        Me.lblPostalZip.Location = New System.Drawing.Point(318, 154)
        Me.lblPostalZip.Name = "lblPostalZip"
        Me.lblPostalZip.Size = New System.Drawing.Size(71, 16)
        Me.lblPostalZip.TabIndex = 48
        Me.lblPostalZip.Text = "Postal / Zip"
        '
        'txtCompanyUrbanization
        '
        Me.txtCompanyUrbanization.Enabled = False
        Me.txtCompanyUrbanization.Location = New System.Drawing.Point(6, 173)
        Me.txtCompanyUrbanization.Name = "txtCompanyUrbanization"
        Me.txtCompanyUrbanization.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyUrbanization.TabIndex = 7
        '
        'txtCompanyProvinceState
        '
        Me.txtCompanyProvinceState.Location = New System.Drawing.Point(318, 128)
        Me.txtCompanyProvinceState.Name = "txtCompanyProvinceState"
        Me.txtCompanyProvinceState.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyProvinceState.TabIndex = 6
        '
        'txtCompanyCity
        '
        Me.txtCompanyCity.Location = New System.Drawing.Point(6, 128)
        Me.txtCompanyCity.Name = "txtCompanyCity"
        Me.txtCompanyCity.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyCity.TabIndex = 5
        '
        'txtCompanyAddress
        '
        Me.txtCompanyAddress.Location = New System.Drawing.Point(6, 83)
        Me.txtCompanyAddress.Name = "txtCompanyAddress"
        Me.txtCompanyAddress.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyAddress.TabIndex = 3
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Location = New System.Drawing.Point(6, 38)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(297, 23)
        Me.txtCompanyName.TabIndex = 1
        '
        'lblCompanyUrbanization
        '
        Me.lblCompanyUrbanization.AutoSize = True
        Me.lblCompanyUrbanization.Enabled = False
        Me.lblCompanyUrbanization.Location = New System.Drawing.Point(6, 154)
        Me.lblCompanyUrbanization.Name = "lblCompanyUrbanization"
        Me.lblCompanyUrbanization.Size = New System.Drawing.Size(78, 16)
        Me.lblCompanyUrbanization.TabIndex = 44
        Me.lblCompanyUrbanization.Text = "Urbanization"
        '
        'lblCompanyProvinceState
        '
        Me.lblCompanyProvinceState.AutoSize = True
        Me.lblCompanyProvinceState.Location = New System.Drawing.Point(318, 109)
        Me.lblCompanyProvinceState.Name = "lblCompanyProvinceState"
        Me.lblCompanyProvinceState.Size = New System.Drawing.Size(90, 16)
        Me.lblCompanyProvinceState.TabIndex = 42
        Me.lblCompanyProvinceState.Text = "Province/State"
        '
        'lblCompanyCity
        '
        Me.lblCompanyCity.AutoSize = True
        Me.lblCompanyCity.Location = New System.Drawing.Point(6, 109)
        Me.lblCompanyCity.Name = "lblCompanyCity"
        Me.lblCompanyCity.Size = New System.Drawing.Size(28, 16)
        Me.lblCompanyCity.TabIndex = 40
        Me.lblCompanyCity.Text = "City"
        '
        'lblCompanyAddress
        '
        Me.lblCompanyAddress.AutoSize = True
        Me.lblCompanyAddress.Location = New System.Drawing.Point(6, 64)
        Me.lblCompanyAddress.Name = "lblCompanyAddress"
        Me.lblCompanyAddress.Size = New System.Drawing.Size(57, 16)
        Me.lblCompanyAddress.TabIndex = 36
        Me.lblCompanyAddress.Text = "Address "
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(6, 19)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(40, 16)
        Me.lblCompanyName.TabIndex = 34
        Me.lblCompanyName.Text = "Name"
        '
        'grpContactInformation
        '
        Me.grpContactInformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpContactInformation.Controls.Add(Me.txtContactName)
        Me.grpContactInformation.Controls.Add(Me.txtContactTitle)
        Me.grpContactInformation.Controls.Add(Me.txtContactEmail)
        Me.grpContactInformation.Controls.Add(Me.txtContactPhone)
        Me.grpContactInformation.Controls.Add(Me.lblContactName)
        Me.grpContactInformation.Controls.Add(Me.lblContactTitle)
        Me.grpContactInformation.Controls.Add(Me.lblContactEmail)
        Me.grpContactInformation.Controls.Add(Me.lblContactPhone)
        Me.grpContactInformation.Location = New System.Drawing.Point(10, 448)
        Me.grpContactInformation.Name = "grpContactInformation"
        Me.grpContactInformation.Size = New System.Drawing.Size(624, 120)
        Me.grpContactInformation.TabIndex = 34
        Me.grpContactInformation.TabStop = False
        Me.grpContactInformation.Text = "Contact Information"
        '
        'grpEndUser
        '
        Me.grpEndUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpEndUser.Controls.Add(Me.cmbPermitNumber)
        Me.grpEndUser.Controls.Add(Me.Label1)
        Me.grpEndUser.Controls.Add(Me.txtParentCompany)
        Me.grpEndUser.Controls.Add(Me.lblParentCompany)
        Me.grpEndUser.Controls.Add(Me.txtMarketingCompany)
        Me.grpEndUser.Controls.Add(Me.lblMarketingCompany)
        Me.grpEndUser.Controls.Add(Me.cmbMailerID)
        Me.grpEndUser.Controls.Add(Me.txtWebsite)
        Me.grpEndUser.Controls.Add(Me.lblWebsite)
        Me.grpEndUser.Controls.Add(Me.lblMailerID)
        Me.grpEndUser.Location = New System.Drawing.Point(10, 265)
        Me.grpEndUser.Name = "grpEndUser"
        Me.grpEndUser.Size = New System.Drawing.Size(624, 177)
        Me.grpEndUser.TabIndex = 33
        Me.grpEndUser.TabStop = False
        Me.grpEndUser.Text = "Additional End User Information (if available)"
        '
        'cmbPermitNumber
        '
        Me.cmbPermitNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbPermitNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitNumber.FormattingEnabled = True
        Me.cmbPermitNumber.Location = New System.Drawing.Point(315, 140)
        Me.cmbPermitNumber.Name = "cmbPermitNumber"
        Me.cmbPermitNumber.Size = New System.Drawing.Size(294, 24)
        Me.cmbPermitNumber.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(315, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Permit Number"
        '
        'txtParentCompany
        '
        Me.txtParentCompany.Location = New System.Drawing.Point(6, 47)
        Me.txtParentCompany.MaxLength = 100
        Me.txtParentCompany.Name = "txtParentCompany"
        Me.txtParentCompany.Size = New System.Drawing.Size(297, 23)
        Me.txtParentCompany.TabIndex = 11
        '
        'lblParentCompany
        '
        Me.lblParentCompany.AutoSize = True
        Me.lblParentCompany.Location = New System.Drawing.Point(6, 28)
        Me.lblParentCompany.Name = "lblParentCompany"
        Me.lblParentCompany.Size = New System.Drawing.Size(101, 16)
        Me.lblParentCompany.TabIndex = 56
        Me.lblParentCompany.Text = "Parent Company"
        '
        'txtMarketingCompany
        '
        Me.txtMarketingCompany.Location = New System.Drawing.Point(318, 47)
        Me.txtMarketingCompany.MaxLength = 100
        Me.txtMarketingCompany.Name = "txtMarketingCompany"
        Me.txtMarketingCompany.Size = New System.Drawing.Size(297, 23)
        Me.txtMarketingCompany.TabIndex = 12
        '
        'lblMarketingCompany
        '
        Me.lblMarketingCompany.AutoSize = True
        Me.lblMarketingCompany.Location = New System.Drawing.Point(318, 28)
        Me.lblMarketingCompany.Name = "lblMarketingCompany"
        Me.lblMarketingCompany.Size = New System.Drawing.Size(173, 16)
        Me.lblMarketingCompany.TabIndex = 55
        Me.lblMarketingCompany.Text = "Marketing or ""DBA"" Company"
        '
        'cmbMailerID
        '
        Me.cmbMailerID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailerID.FormattingEnabled = True
        Me.cmbMailerID.Location = New System.Drawing.Point(6, 140)
        Me.cmbMailerID.Name = "cmbMailerID"
        Me.cmbMailerID.Size = New System.Drawing.Size(294, 24)
        Me.cmbMailerID.TabIndex = 14
        '
        'txtWebsite
        '
        Me.txtWebsite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtWebsite.Location = New System.Drawing.Point(6, 95)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(609, 23)
        Me.txtWebsite.TabIndex = 13
        '
        'lblWebsite
        '
        Me.lblWebsite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWebsite.AutoSize = True
        Me.lblWebsite.Location = New System.Drawing.Point(6, 76)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(110, 16)
        Me.lblWebsite.TabIndex = 22
        Me.lblWebsite.Text = "Company Website"
        '
        'lblMailerID
        '
        Me.lblMailerID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMailerID.AutoSize = True
        Me.lblMailerID.Location = New System.Drawing.Point(6, 121)
        Me.lblMailerID.Name = "lblMailerID"
        Me.lblMailerID.Size = New System.Drawing.Size(58, 16)
        Me.lblMailerID.TabIndex = 28
        Me.lblMailerID.Text = "Mailer ID"
        '
        'lnkLookupNAICS
        '
        Me.lnkLookupNAICS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkLookupNAICS.AutoSize = True
        Me.lnkLookupNAICS.Location = New System.Drawing.Point(12, 582)
        Me.lnkLookupNAICS.Name = "lnkLookupNAICS"
        Me.lnkLookupNAICS.Size = New System.Drawing.Size(225, 16)
        Me.lnkLookupNAICS.TabIndex = 20
        Me.lnkLookupNAICS.TabStop = True
        Me.lnkLookupNAICS.Text = "Lookup NAICS on government website"
        '
        'FormPAFAlert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(643, 614)
        Me.Controls.Add(Me.lnkLookupNAICS)
        Me.Controls.Add(Me.grpEndUser)
        Me.Controls.Add(Me.grpContactInformation)
        Me.Controls.Add(Me.grpCompanyInformation)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPAFAlert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create PAF ID"
        Me.grpCompanyInformation.ResumeLayout(False)
        Me.grpCompanyInformation.PerformLayout()
        Me.grpContactInformation.ResumeLayout(False)
        Me.grpContactInformation.PerformLayout()
        Me.grpEndUser.ResumeLayout(False)
        Me.grpEndUser.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtContactName As System.Windows.Forms.TextBox
    Friend WithEvents lblContactName As System.Windows.Forms.Label
    Friend WithEvents txtContactTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblContactTitle As System.Windows.Forms.Label
    Friend WithEvents txtContactEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblContactEmail As System.Windows.Forms.Label
    Friend WithEvents txtContactPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblContactPhone As System.Windows.Forms.Label
    Friend WithEvents grpCompanyInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtCompanyUrbanization As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyUrbanization As System.Windows.Forms.Label
    Friend WithEvents txtCompanyProvinceState As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyProvinceState As System.Windows.Forms.Label
    Friend WithEvents txtCompanyCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyCity As System.Windows.Forms.Label
    Friend WithEvents txtCompanyAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyAddress As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents grpContactInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtCompanyPostalZip As System.Windows.Forms.TextBox
    Friend WithEvents lblPostalZip As System.Windows.Forms.Label
    Friend WithEvents cmbCompanyCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblCompanyCountry As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblCompanyEmail As System.Windows.Forms.Label
    Friend WithEvents grpEndUser As System.Windows.Forms.GroupBox
    Friend WithEvents txtWebsite As System.Windows.Forms.TextBox
    Friend WithEvents txtNAICS As System.Windows.Forms.TextBox
    Friend WithEvents lblWebsite As System.Windows.Forms.Label
    Friend WithEvents lblNAICS As System.Windows.Forms.Label
    Friend WithEvents lblMailerID As System.Windows.Forms.Label
    Friend WithEvents cmbMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents lnkLookupNAICS As System.Windows.Forms.LinkLabel
    Friend WithEvents txtParentCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblParentCompany As System.Windows.Forms.Label
    Friend WithEvents txtMarketingCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblMarketingCompany As System.Windows.Forms.Label
    Friend WithEvents cmbPermitNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
