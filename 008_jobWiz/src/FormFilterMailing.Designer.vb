<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormFilterMailing
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents chkFilterSeeds As System.Windows.Forms.CheckBox
    Public WithEvents lblProvinces As System.Windows.Forms.Label
    Public WithEvents lstProvinces As System.Windows.Forms.CheckedListBox
    Public WithEvents lblFSA As System.Windows.Forms.Label
    Public WithEvents txtFSA As System.Windows.Forms.TextBox
    Public WithEvents lblCities As System.Windows.Forms.Label
    Public WithEvents txtCities As System.Windows.Forms.TextBox
    Public WithEvents lblAddType As System.Windows.Forms.Label
    Public WithEvents chkApartment As System.Windows.Forms.CheckBox
    Public WithEvents chkGeneralDelivery As System.Windows.Forms.CheckBox
    Public WithEvents chkGovernment As System.Windows.Forms.CheckBox
    Public WithEvents chkLVR As System.Windows.Forms.CheckBox
    Public WithEvents chkResidence As System.Windows.Forms.CheckBox
    Public WithEvents chkRuralRoute As System.Windows.Forms.CheckBox
    Public WithEvents chkPOBox As System.Windows.Forms.CheckBox
    Public WithEvents chkUnknown As System.Windows.Forms.CheckBox
    Public WithEvents lblExpert As System.Windows.Forms.Label
    Public WithEvents cmbExpertField As System.Windows.Forms.ComboBox
    Public WithEvents cmbExpertOperator As System.Windows.Forms.ComboBox
    Public WithEvents txtExpertValue As System.Windows.Forms.TextBox
    Public WithEvents lblRandom As System.Windows.Forms.Label
    Public WithEvents txtRandom As System.Windows.Forms.TextBox
    Public WithEvents lblExtra As System.Windows.Forms.Label
    Public WithEvents chkTab As System.Windows.Forms.CheckBox
    Public WithEvents chkLineFeed As System.Windows.Forms.CheckBox
    Public WithEvents chkFormFeed As System.Windows.Forms.CheckBox
    Public WithEvents chkCarriageRet As System.Windows.Forms.CheckBox
    Public WithEvents chkWinNewLine As System.Windows.Forms.CheckBox
    Public WithEvents lblBlank As System.Windows.Forms.Label
    Public WithEvents chkBlankAdd1 As System.Windows.Forms.CheckBox
    Public WithEvents chkBlankAdd2 As System.Windows.Forms.CheckBox
    Public WithEvents chkBlankCity As System.Windows.Forms.CheckBox
    Public WithEvents chkBlankProv As System.Windows.Forms.CheckBox
    Public WithEvents chkBlankPC As System.Windows.Forms.CheckBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkFilterSeeds = New System.Windows.Forms.CheckBox
        Me.lblProvinces = New System.Windows.Forms.Label
        Me.lstProvinces = New System.Windows.Forms.CheckedListBox
        Me.lblFSA = New System.Windows.Forms.Label
        Me.txtFSA = New System.Windows.Forms.TextBox
        Me.lblCities = New System.Windows.Forms.Label
        Me.txtCities = New System.Windows.Forms.TextBox
        Me.lblAddType = New System.Windows.Forms.Label
        Me.chkApartment = New System.Windows.Forms.CheckBox
        Me.chkGeneralDelivery = New System.Windows.Forms.CheckBox
        Me.chkGovernment = New System.Windows.Forms.CheckBox
        Me.chkLVR = New System.Windows.Forms.CheckBox
        Me.chkResidence = New System.Windows.Forms.CheckBox
        Me.chkRuralRoute = New System.Windows.Forms.CheckBox
        Me.chkPOBox = New System.Windows.Forms.CheckBox
        Me.chkUnknown = New System.Windows.Forms.CheckBox
        Me.lblExpert = New System.Windows.Forms.Label
        Me.cmbExpertField = New System.Windows.Forms.ComboBox
        Me.cmbExpertOperator = New System.Windows.Forms.ComboBox
        Me.txtExpertValue = New System.Windows.Forms.TextBox
        Me.lblRandom = New System.Windows.Forms.Label
        Me.txtRandom = New System.Windows.Forms.TextBox
        Me.lblExtra = New System.Windows.Forms.Label
        Me.chkTab = New System.Windows.Forms.CheckBox
        Me.chkLineFeed = New System.Windows.Forms.CheckBox
        Me.chkFormFeed = New System.Windows.Forms.CheckBox
        Me.chkCarriageRet = New System.Windows.Forms.CheckBox
        Me.chkWinNewLine = New System.Windows.Forms.CheckBox
        Me.lblBlank = New System.Windows.Forms.Label
        Me.chkBlankAdd1 = New System.Windows.Forms.CheckBox
        Me.chkBlankAdd2 = New System.Windows.Forms.CheckBox
        Me.chkBlankCity = New System.Windows.Forms.CheckBox
        Me.chkBlankProv = New System.Windows.Forms.CheckBox
        Me.chkBlankPC = New System.Windows.Forms.CheckBox
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.chkFilterSeeds.Location = New System.Drawing.Point(16, 12)
        Me.chkFilterSeeds.Size = New System.Drawing.Size(300, 20)
        Me.chkFilterSeeds.Name = "chkFilterSeeds"
        Me.chkFilterSeeds.Text = "Filter seed records too"
        Me.Controls.Add(Me.chkFilterSeeds)
        Me.lblProvinces.Location = New System.Drawing.Point(16, 40)
        Me.lblProvinces.Size = New System.Drawing.Size(150, 18)
        Me.lblProvinces.Name = "lblProvinces"
        Me.lblProvinces.Text = "Exclude provinces:"
        Me.Controls.Add(Me.lblProvinces)
        Me.lstProvinces.Location = New System.Drawing.Point(16, 60)
        Me.lstProvinces.Size = New System.Drawing.Size(150, 200)
        Me.lstProvinces.Name = "lstProvinces"
        Me.lstProvinces.CheckOnClick = True
        Me.Controls.Add(Me.lstProvinces)
        Me.lblFSA.Location = New System.Drawing.Point(180, 40)
        Me.lblFSA.Size = New System.Drawing.Size(300, 18)
        Me.lblFSA.Name = "lblFSA"
        Me.lblFSA.Text = "Exclude FSAs (comma separated, * allowed):"
        Me.Controls.Add(Me.lblFSA)
        Me.txtFSA.Location = New System.Drawing.Point(180, 60)
        Me.txtFSA.Size = New System.Drawing.Size(300, 20)
        Me.txtFSA.Name = "txtFSA"
        Me.Controls.Add(Me.txtFSA)
        Me.lblCities.Location = New System.Drawing.Point(180, 88)
        Me.lblCities.Size = New System.Drawing.Size(300, 18)
        Me.lblCities.Name = "lblCities"
        Me.lblCities.Text = "Exclude cities (comma separated, * allowed):"
        Me.Controls.Add(Me.lblCities)
        Me.txtCities.Location = New System.Drawing.Point(180, 108)
        Me.txtCities.Size = New System.Drawing.Size(300, 20)
        Me.txtCities.Name = "txtCities"
        Me.Controls.Add(Me.txtCities)
        Me.lblAddType.Location = New System.Drawing.Point(180, 136)
        Me.lblAddType.Size = New System.Drawing.Size(300, 18)
        Me.lblAddType.Name = "lblAddType"
        Me.lblAddType.Text = "Exclude address types:"
        Me.Controls.Add(Me.lblAddType)
        Me.chkApartment.Location = New System.Drawing.Point(180, 156)
        Me.chkApartment.Size = New System.Drawing.Size(140, 20)
        Me.chkApartment.Name = "chkApartment"
        Me.chkApartment.Text = "Apartment"
        Me.Controls.Add(Me.chkApartment)
        Me.chkGeneralDelivery.Location = New System.Drawing.Point(330, 156)
        Me.chkGeneralDelivery.Size = New System.Drawing.Size(150, 20)
        Me.chkGeneralDelivery.Name = "chkGeneralDelivery"
        Me.chkGeneralDelivery.Text = "General delivery"
        Me.Controls.Add(Me.chkGeneralDelivery)
        Me.chkGovernment.Location = New System.Drawing.Point(180, 178)
        Me.chkGovernment.Size = New System.Drawing.Size(140, 20)
        Me.chkGovernment.Name = "chkGovernment"
        Me.chkGovernment.Text = "Government"
        Me.Controls.Add(Me.chkGovernment)
        Me.chkLVR.Location = New System.Drawing.Point(330, 178)
        Me.chkLVR.Size = New System.Drawing.Size(150, 20)
        Me.chkLVR.Name = "chkLVR"
        Me.chkLVR.Text = "Large volume receiver"
        Me.Controls.Add(Me.chkLVR)
        Me.chkResidence.Location = New System.Drawing.Point(180, 200)
        Me.chkResidence.Size = New System.Drawing.Size(140, 20)
        Me.chkResidence.Name = "chkResidence"
        Me.chkResidence.Text = "Residence"
        Me.Controls.Add(Me.chkResidence)
        Me.chkRuralRoute.Location = New System.Drawing.Point(330, 200)
        Me.chkRuralRoute.Size = New System.Drawing.Size(150, 20)
        Me.chkRuralRoute.Name = "chkRuralRoute"
        Me.chkRuralRoute.Text = "Rural route"
        Me.Controls.Add(Me.chkRuralRoute)
        Me.chkPOBox.Location = New System.Drawing.Point(180, 222)
        Me.chkPOBox.Size = New System.Drawing.Size(140, 20)
        Me.chkPOBox.Name = "chkPOBox"
        Me.chkPOBox.Text = "PO box"
        Me.Controls.Add(Me.chkPOBox)
        Me.chkUnknown.Location = New System.Drawing.Point(330, 222)
        Me.chkUnknown.Size = New System.Drawing.Size(150, 20)
        Me.chkUnknown.Name = "chkUnknown"
        Me.chkUnknown.Text = "Unknown"
        Me.Controls.Add(Me.chkUnknown)
        Me.lblExpert.Location = New System.Drawing.Point(16, 272)
        Me.lblExpert.Size = New System.Drawing.Size(100, 18)
        Me.lblExpert.Name = "lblExpert"
        Me.lblExpert.Text = "Expert filter:"
        Me.Controls.Add(Me.lblExpert)
        Me.cmbExpertField.Location = New System.Drawing.Point(120, 270)
        Me.cmbExpertField.Size = New System.Drawing.Size(130, 21)
        Me.cmbExpertField.Name = "cmbExpertField"
        Me.Controls.Add(Me.cmbExpertField)
        Me.cmbExpertOperator.Location = New System.Drawing.Point(256, 270)
        Me.cmbExpertOperator.Size = New System.Drawing.Size(70, 21)
        Me.cmbExpertOperator.Name = "cmbExpertOperator"
        Me.Controls.Add(Me.cmbExpertOperator)
        Me.txtExpertValue.Location = New System.Drawing.Point(332, 270)
        Me.txtExpertValue.Size = New System.Drawing.Size(148, 20)
        Me.txtExpertValue.Name = "txtExpertValue"
        Me.Controls.Add(Me.txtExpertValue)
        Me.lblRandom.Location = New System.Drawing.Point(16, 302)
        Me.lblRandom.Size = New System.Drawing.Size(200, 18)
        Me.lblRandom.Name = "lblRandom"
        Me.lblRandom.Text = "Random selection (records):"
        Me.Controls.Add(Me.lblRandom)
        Me.txtRandom.Location = New System.Drawing.Point(220, 300)
        Me.txtRandom.Size = New System.Drawing.Size(100, 20)
        Me.txtRandom.Name = "txtRandom"
        Me.Controls.Add(Me.txtRandom)
        Me.lblExtra.Location = New System.Drawing.Point(16, 332)
        Me.lblExtra.Size = New System.Drawing.Size(150, 18)
        Me.lblExtra.Name = "lblExtra"
        Me.lblExtra.Text = "Remove characters:"
        Me.Controls.Add(Me.lblExtra)
        Me.chkTab.Location = New System.Drawing.Point(16, 352)
        Me.chkTab.Size = New System.Drawing.Size(90, 20)
        Me.chkTab.Name = "chkTab"
        Me.chkTab.Text = "Tab"
        Me.Controls.Add(Me.chkTab)
        Me.chkLineFeed.Location = New System.Drawing.Point(110, 352)
        Me.chkLineFeed.Size = New System.Drawing.Size(90, 20)
        Me.chkLineFeed.Name = "chkLineFeed"
        Me.chkLineFeed.Text = "Line feed"
        Me.Controls.Add(Me.chkLineFeed)
        Me.chkFormFeed.Location = New System.Drawing.Point(204, 352)
        Me.chkFormFeed.Size = New System.Drawing.Size(90, 20)
        Me.chkFormFeed.Name = "chkFormFeed"
        Me.chkFormFeed.Text = "Form feed"
        Me.Controls.Add(Me.chkFormFeed)
        Me.chkCarriageRet.Location = New System.Drawing.Point(298, 352)
        Me.chkCarriageRet.Size = New System.Drawing.Size(110, 20)
        Me.chkCarriageRet.Name = "chkCarriageRet"
        Me.chkCarriageRet.Text = "Carriage return"
        Me.Controls.Add(Me.chkCarriageRet)
        Me.chkWinNewLine.Location = New System.Drawing.Point(16, 374)
        Me.chkWinNewLine.Size = New System.Drawing.Size(130, 20)
        Me.chkWinNewLine.Name = "chkWinNewLine"
        Me.chkWinNewLine.Text = "Windows new line"
        Me.Controls.Add(Me.chkWinNewLine)
        Me.lblBlank.Location = New System.Drawing.Point(16, 404)
        Me.lblBlank.Size = New System.Drawing.Size(150, 18)
        Me.lblBlank.Name = "lblBlank"
        Me.lblBlank.Text = "Exclude blank:"
        Me.Controls.Add(Me.lblBlank)
        Me.chkBlankAdd1.Location = New System.Drawing.Point(16, 424)
        Me.chkBlankAdd1.Size = New System.Drawing.Size(90, 20)
        Me.chkBlankAdd1.Name = "chkBlankAdd1"
        Me.chkBlankAdd1.Text = "Address 1"
        Me.Controls.Add(Me.chkBlankAdd1)
        Me.chkBlankAdd2.Location = New System.Drawing.Point(110, 424)
        Me.chkBlankAdd2.Size = New System.Drawing.Size(90, 20)
        Me.chkBlankAdd2.Name = "chkBlankAdd2"
        Me.chkBlankAdd2.Text = "Address 2"
        Me.Controls.Add(Me.chkBlankAdd2)
        Me.chkBlankCity.Location = New System.Drawing.Point(204, 424)
        Me.chkBlankCity.Size = New System.Drawing.Size(90, 20)
        Me.chkBlankCity.Name = "chkBlankCity"
        Me.chkBlankCity.Text = "City"
        Me.Controls.Add(Me.chkBlankCity)
        Me.chkBlankProv.Location = New System.Drawing.Point(298, 424)
        Me.chkBlankProv.Size = New System.Drawing.Size(90, 20)
        Me.chkBlankProv.Name = "chkBlankProv"
        Me.chkBlankProv.Text = "Province"
        Me.Controls.Add(Me.chkBlankProv)
        Me.chkBlankPC.Location = New System.Drawing.Point(392, 424)
        Me.chkBlankPC.Size = New System.Drawing.Size(90, 20)
        Me.chkBlankPC.Name = "chkBlankPC"
        Me.chkBlankPC.Text = "Postal code"
        Me.Controls.Add(Me.chkBlankPC)
        Me.cmdBack.Location = New System.Drawing.Point(240, 460)
        Me.cmdBack.Size = New System.Drawing.Size(75, 25)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Text = "< Back"
        Me.Controls.Add(Me.cmdBack)
        Me.cmdNext.Location = New System.Drawing.Point(322, 460)
        Me.cmdNext.Size = New System.Drawing.Size(75, 25)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Text = "Next >"
        Me.Controls.Add(Me.cmdNext)
        Me.cmdCancel.Location = New System.Drawing.Point(405, 460)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Text = "Cancel"
        Me.Controls.Add(Me.cmdCancel)
        Me.AcceptButton = Me.cmdNext
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "FormFilterMailing"
        Me.Text = "Job Wizard - Filter Mailing"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
