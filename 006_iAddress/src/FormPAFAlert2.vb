' A modal dialog fills list-owner and broker fields from two Customer objects, checks them against
' NAICS codes loaded from an embedded resource, and posts them to the PAF server. NewPAFCustomers
' sets the order: load the codes, fill the controls, show the dialog, then, if the user confirmed,
' register the broker (only when none exists) and then the list owner. The cancel field is cleared
' only by a successful OK, and both posting methods check it, so nothing is sent unless the dialog
' was confirmed. Each registration post is preceded by a server-up test, and that test's reply is
' built into an encrypted security token. Option Compare Text makes the = and <> string
' comparisons below case-insensitive.
Option Compare Text

Imports System.Text.RegularExpressions

Public Class FormPAFAlert2
  ''' <summary>
  ''' Starts True, so closing the dialog any way other than a validated OK leaves it set and makes
  ''' both posting methods skip their requests.
  ''' </summary>
  Private cancel As Boolean = True
  ''' <summary>
  ''' Keyed by NAICS code. ReadOnly fixes only the reference, so LoadNAICSDictionary can still add
  ''' entries. ValidateEntries uses it only to test whether a key is present.
  ''' </summary>
  Private ReadOnly NAICS As New Dictionary(Of Integer, String)
  ''' <summary>
  ''' Copy of the caller's flag, kept so ValidateEntries can skip the broker checks while the dialog
  ''' is open.
  ''' </summary>
  Private isBrokerExists As Boolean = False

  ''' <summary>
  ''' Returns "cancel" if the dialog was not confirmed. It returns the broker reply if that reply
  ''' lacks "tempLogin.xhtml". Otherwise it returns the list-owner registration reply.
  ''' </summary>
  Public Function NewPAFCustomers(ByRef parent As Form, ByRef mainCustomer As Customer, ByRef endUserCustomer As Customer,
                                  isBrokerExists As Boolean, SendToDashboard As Boolean, isTest As Boolean) As String
    Dim newPAFBrokerResult As String = String.Empty

    ' Must be set before ShowDialog, because ValidateEntries reads the field during the dialog.
    Me.isBrokerExists = isBrokerExists

    LoadNAICSDictionary()
    SetControls(mainCustomer, endUserCustomer, isBrokerExists)
    ' Blocks until the form closes; only BtnOK_Click with passing validation clears cancel.
    ShowDialog(parent)

    If cancel Then Return "cancel"

    If Not isBrokerExists Then
      newPAFBrokerResult = NewPAFBroker(parent, mainCustomer, SendToDashboard, isTest)
      ' Only a broker reply containing this page name goes on to the list-owner step. Any other
      ' reply, including an empty one or the connection-failure message, is returned and the list
      ' owner is not registered.
      If newPAFBrokerResult.Contains("tempLogin.xhtml") Then
        newPAFBrokerResult = String.Empty
      Else
        Return newPAFBrokerResult
      End If
    End If

    Return NewPAFEndUser(parent, mainCustomer, endUserCustomer, isTest)
  End Function

  ''' <summary>
  ''' Posts nothing and returns an empty string while cancel is still True.
  ''' </summary>
  Public Function NewPAFBroker(ByRef parent As Form, ByRef mainCustomer As Customer, SendToDashboard As Boolean, isTest As Boolean) As String
    Dim response As String = String.Empty

    If Not cancel Then
      Dim Name As String
      Dim result As String

      Using client As New WebClientEx
        ' The server-up reply must be non-empty, because it is folded into the security token of
        ' the real request below.
        result = client.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_SERVERUPTEST, client.GetParameters(), False)
      End Using

      If String.IsNullOrEmpty(result) Then
        Name = "Failed to connect to the server:"
        ' The result is the translated failure text, one space, then the server URL.
        Return Lt(Name) & Space(1) & C.SERVER_PAF_URL()
      End If

      Using client As New WebClientEx

        ' Values are joined as plain name=value strings. The parent and marketing company names
        ' and address2 are sent empty. The country sent is the translated display text that
        ' SetControls put in the combo.
        client.AddParameters(
          "securityToken=" + FLGSecurity.AES_Encrypt("<TOKEN_PREFIX>" + result),
          "name=" & txtBrokerName.Text,
          "email=" & txtBrokerEmail.Text,
          "address=" & txtBrokerAddress.Text,
          "address2=" & String.Empty,
          "urbanization=" & txtBrokerUrbanization.Text,
          "city=" & txtBrokerCity.Text,
          "provincestate=" & txtBrokerProvinceState.Text,
          "postalzip=" & txtBrokerPostalZip.Text,
          "country=" & cmbBrokerCountry.SelectedItem.ToString(),
          "contact=" & txtBrokerContactName.Text,
          "contacttitle=" & txtBrokerContactTitle.Text,
          "contactemail=" & txtBrokerContactEmail.Text,
          "contactphone=" & txtBrokerContactPhone.Text,
          "naics=" & txtBrokerNAICS.Text,
          "parentcompanyname=",
          "marketingcompanyname=",
          "usercustomerid=" & mainCustomer.WLCustomerID,
          "customertype=BROKER_AGENT",
          "istest=" & If(isTest, "Y", "N")
          )

        ' The dashboard flag is only added when the caller asks for it.
        If SendToDashboard Then client.AddParameters("dashboard=Y")

        ' Copies the edited broker email back into the caller's Customer, which NewPAFEndUser
        ' later sends as mainemail. Under text comparison, a change only in letter case is not
        ' treated as a difference.
        If mainCustomer.Email <> txtBrokerEmail.Text Then
          mainCustomer.Email = txtBrokerEmail.Text
        End If

        response = client.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_REMOTEVERIFICATIONLOGIN, client.GetParameters(), False)
      End Using

    End If
    Return response
  End Function

  ''' <summary>
  ''' Runs only while the dictionary is empty, so later dialogs reuse the loaded codes. Each line is
  ''' split at its first comma: the code comes before it and the name after it, with double quotes
  ''' removed. For example, 123456,"Some Name" gives key 123456 with value Some Name. Lines with a
  ''' code of zero or less, a blank name, or a code already present are dropped.
  ''' </summary>
  Private Sub LoadNAICSDictionary()
    If NAICS.Count <= 0 Then
      Dim countryNAICS As String

      countryNAICS = My.Resources.USNAICS
      ' Splits on CRLF pairs only.
      Dim allLines() As String = Regex.Split(countryNAICS, "\r\n")
      Dim lineNumber As Integer
      Dim naicsCode As Integer
      Dim naicsName As String

      ' Starts at 1 so the first resource line is never added.
      For lineNumber = 1 To allLines.Length() - 1
        naicsCode = GetAnyInteger(allLines(lineNumber).Substring(0, allLines(lineNumber).IndexOf(",")))
        naicsName = allLines(lineNumber).Substring(allLines(lineNumber).IndexOf(",") + 1).Replace("""", String.Empty)
        If naicsCode > 0 AndAlso Not String.IsNullOrWhiteSpace(naicsName) AndAlso Not NAICS.ContainsKey(naicsCode) Then
          NAICS.Add(naicsCode, naicsName)
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' Returns "cancel" when not confirmed, the failure message when the server-up test is empty, and
  ''' otherwise the registration reply.
  ''' </summary>
  Public Function NewPAFEndUser(ByRef parent As Form, ByRef mainCustomer As Customer, ByRef endUserCustomer As Customer, isTest As Boolean) As String
    Dim result As String

    If (Not cancel) Then
      Dim Name As String

      Using client As New WebClientEx
        result = client.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_SERVERUPTEST, client.GetParameters(), False)
      End Using

      If String.IsNullOrEmpty(result) Then
        Name = "Failed to connect to the server:"
        Return Lt(Name) & Space(1) & C.SERVER_PAF_URL()
      End If

      Using client As New WebClientEx

        client.AddParameters(
          "securityToken=" + FLGSecurity.AES_Encrypt("<TOKEN_PREFIX>" + result),
          "mainemail=" & mainCustomer.Email,
          "name=" & txtListOwnerName.Text,
          "address=" & txtListOwnerAddress.Text,
          "address2=" & String.Empty,
          "urbanization=" & txtListOwnerUrbanization.Text,
          "city=" & txtListOwnerCity.Text,
          "provincestate=" & txtListOwnerProvinceState.Text,
          "postalzip=" & txtListOwnerPostalZip.Text,
          "country=" & cmbListOwnerCountry.SelectedItem.ToString(),
          "contact=" & txtListOwnerContactName.Text,
          "contacttitle=" & txtListOwnerContactTitle.Text,
          "contactemail=" & txtListOwnerContactEmail.Text,
          "contactphone=" & txtListOwnerContactPhone.Text,
          "website=" & txtListOwnerWebsite.Text,
          "naics=" & txtListOwnerNAICS.Text,
          "mailerid=" & If(cmbListOwnerMailerID.SelectedIndex = -1, String.Empty, cmbListOwnerMailerID.SelectedItem.ToString()),
          "permitnumber=" & If(cmbListOwnerPermitNumber.SelectedIndex = -1, String.Empty, cmbListOwnerPermitNumber.SelectedItem.ToString()),
          "parentcompanyname=" & txtListOwnerParentCompany.Text,
          "marketingcompanyname=" & txtListOwnerMarketingCompany.Text,
          "usercustomerid=" & endUserCustomer.WLCustomerID,
          "customertype=LIST_OWNER",
          "istest=" & If(isTest, "Y", "N")
          )

        Return client.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_REMOTEPAFREGISTRATION, client.GetParameters(), False)
      End Using
    End If

    Return "cancel"
  End Function

  ''' <summary>
  ''' Both country combos get two translated entries in a fixed order, Canada at index 0 and the
  ''' United States at index 1. The indices below and the province/state handlers depend on that
  ''' order. Assigning province/state text raises TextChanged, which may then pick the country.
  ''' </summary>
  Private Sub SetControls(ByRef mainCustomer As Customer, ByRef endUserCustomer As Customer, ByRef isBrokerExists As Boolean)
    cmbListOwnerMailerID.Items.Clear()
    cmbListOwnerPermitNumber.Items.Clear()
    cmbListOwnerCountry.Items.Clear()
    cmbListOwnerCountry.Items.Add(Lt("Canada"))
    cmbListOwnerCountry.Items.Add(Lt("United States of America"))

    txtListOwnerName.Text = endUserCustomer.CustomerName
    txtListOwnerEmail.Text = endUserCustomer.Email
    txtListOwnerAddress.Text = endUserCustomer.Address
    txtListOwnerCity.Text = endUserCustomer.City
    txtListOwnerProvinceState.Text = endUserCustomer.ProvState
    txtListOwnerUrbanization.Text = String.Empty
    txtListOwnerPostalZip.Text = endUserCustomer.PCZip
    txtListOwnerContactName.Text = endUserCustomer.ContactName
    txtListOwnerContactTitle.Text = String.Empty
    txtListOwnerContactEmail.Text = endUserCustomer.Email
    txtListOwnerContactPhone.Text = endUserCustomer.Telephone

    cmbBrokerCountry.Items.Clear()
    cmbBrokerCountry.Items.Add(Lt("Canada"))
    cmbBrokerCountry.Items.Add(Lt("United States of America"))

    ' We only need to set this after we add countries to the dropdown
    If mainCustomer.Country Is Nothing Then
      cmbBrokerCountry.SelectedIndex = 0
    Else
      ' A country that matches neither code leaves no selection unless the province/state handler
      ' picks one. Validation then reports a missing country when broker fields are checked.
      If FindCountry(mainCustomer.Country) = "CA" Then
        cmbBrokerCountry.SelectedIndex = 0
      ElseIf FindCountry(mainCustomer.Country) = "US" Then
        cmbBrokerCountry.SelectedIndex = 1
      End If
    End If

    txtBrokerName.Text = mainCustomer.CustomerName
    txtBrokerEmail.Text = mainCustomer.Email
    txtBrokerAddress.Text = mainCustomer.Address
    txtBrokerCity.Text = mainCustomer.City
    txtBrokerProvinceState.Text = mainCustomer.ProvState
    txtBrokerUrbanization.Text = String.Empty
    txtBrokerPostalZip.Text = mainCustomer.PCZip
    txtBrokerContactName.Text = mainCustomer.ContactName
    txtBrokerContactTitle.Text = String.Empty
    txtBrokerContactEmail.Text = mainCustomer.Email
    txtBrokerContactPhone.Text = mainCustomer.Telephone

    ' The prefilled broker values stay visible but cannot be edited, and ValidateEntries skips
    ' them.
    If isBrokerExists Then
      For Each ctrl As Control In grpBrokerInformation.Controls
        ctrl.Enabled = False
      Next
      For Each ctrl As Control In grpBrokerContactInformation.Controls
        ctrl.Enabled = False
      Next
    End If
  End Sub

  Private Sub FormPAFAlert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    UpdateCaptions(Me)
  End Sub

  Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    ' Closing without clearing cancel makes NewPAFCustomers return "cancel".
    Close()
  End Sub

  Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    ' Only the first failing rule is shown, and the dialog stays open until every rule passes.
    Dim validationMessage As String = ValidateEntries()
    If String.IsNullOrWhiteSpace(validationMessage) Then
      cancel = False
      Close()
    Else
      MsgBox(validationMessage, MsgBoxStyle.Exclamation, "iAddress™")
    End If
  End Sub

  Private Sub LnkLookupNAICS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkLookupNAICS.LinkClicked
    LaunchBrowser("https://www.census.gov/naics/")
  End Sub

  ''' <summary>
  ''' Checks list-owner fields first and broker fields only when no broker exists. It returns the
  ''' first failure message, or an empty string when all checks pass. A NAICS entry must be exactly
  ''' six characters, and its integer value must be a loaded key. A phone number needs at least one
  ''' digit.
  ''' </summary>
  Private Function ValidateEntries() As String
    Dim response As String = String.Empty
    If String.IsNullOrWhiteSpace(txtListOwnerName.Text) Then
      Return Lt("List Owner: A company name is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerAddress.Text) Then
      Return Lt("List Owner: A company address is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerCity.Text) Then
      Return Lt("List Owner: A company city is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerProvinceState.Text) Then
      Return Lt("List Owner: A company province/state is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerPostalZip.Text) Then
      Return Lt("List Owner: A company postal code / zipcode is required.")
    ElseIf cmbListOwnerCountry.SelectedIndex = -1 Then
      Return Lt("List Owner: A country is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerContactName.Text) Then
      Return Lt("List Owner: A contact name is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerContactEmail.Text) Then
      Return Lt("List Owner: A contact email is required.")
    ElseIf (RemoveAllNonNumbers(txtListOwnerContactPhone.Text).Length = 0) Then
      Return Lt("List Owner: A contact phone number is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerContactTitle.Text) Then
      Return Lt("List Owner: A contact title is required.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerNAICS.Text) Then
      Return Lt("List Owner: An NAICS number is required.")
    ElseIf txtListOwnerNAICS.Text.Length() <> 6 Then
      Return Lt("List Owner: An NAICS number must be 6 digits long.")
    ElseIf Not NAICS.ContainsKey(GetAnyInteger(txtListOwnerNAICS.Text)) Then
      Return Lt("List Owner: The NAICS number entered is not valid.")
    ElseIf String.IsNullOrWhiteSpace(txtListOwnerEmail.Text) Then
      Return Lt("List Owner: A company email is required.")

      ' Having validated list owner, check broker fields
    ElseIf Not isBrokerExists Then
      If String.IsNullOrWhiteSpace(txtBrokerName.Text) Then
        Return Lt("Broker: A company name is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerAddress.Text) Then
        Return Lt("Broker: A company address is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerCity.Text) Then
        Return Lt("Broker: A company city is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerProvinceState.Text) Then
        Return Lt("Broker: A company province/state is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerPostalZip.Text) Then
        Return Lt("Broker: A company postal code / zipcode is required.")
      ElseIf cmbBrokerCountry.SelectedIndex = -1 Then
        Return Lt("Broker: A country is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerContactName.Text) Then
        Return Lt("Broker: A contact name is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerContactEmail.Text) Then
        Return Lt("Broker: A contact email is required.")
      ElseIf (RemoveAllNonNumbers(txtBrokerContactPhone.Text).Length = 0) Then
        Return Lt("Broker: A contact phone number is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerContactTitle.Text) Then
        Return Lt("Broker: A contact title is required.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerNAICS.Text) Then
        Return Lt("Broker: An NAICS number is required.")
      ElseIf txtBrokerNAICS.Text.Length() <> 6 Then
        Return Lt("Broker: An NAICS number must be 6 digits long.")
      ElseIf Not NAICS.ContainsKey(GetAnyInteger(txtBrokerNAICS.Text)) Then
        Return Lt("Broker: The NAICS number entered is not valid.")
      ElseIf String.IsNullOrWhiteSpace(txtBrokerEmail.Text) Then
        Return Lt("Broker: A company email is required.")
      End If
    End If
    Return String.Empty
  End Function

  ''' <summary>
  ''' Keeps only characters with codes 48 to 57, the ASCII digits. For example, "(555) 123-4567"
  ''' becomes "5551234567".
  ''' </summary>
  Private Function RemoveAllNonNumbers(ByVal alphaNumeric As String) As String
    RemoveAllNonNumbers = String.Empty
    For Each character As Char In alphaNumeric.ToCharArray()
      If (Asc(character) >= 48 AndAlso Asc(character) <= 57) Then
        RemoveAllNonNumbers &= character.ToString()
      End If
    Next
  End Function

  ''' <summary>
  ''' Urbanization is enabled only when the text equals Le("PR"), ignoring case under Option Compare
  ''' Text. A recognised state selects the United States, and a recognised province selects Canada.
  ''' Any other text leaves the country as it was.
  ''' </summary>
  Private Sub TxtListOwnerProvinceState_TextChanged(sender As Object, e As EventArgs) Handles txtListOwnerProvinceState.TextChanged
    lblListOwnerUrbanization.Enabled = (Le("PR") = txtListOwnerProvinceState.Text)
    txtListOwnerUrbanization.Enabled = (Le("PR") = txtListOwnerProvinceState.Text)
    If IsState(txtListOwnerProvinceState.Text) Then
      cmbListOwnerCountry.SelectedItem = Lt("United States of America")
    ElseIf IsProvince(txtListOwnerProvinceState.Text) Then
      cmbListOwnerCountry.SelectedItem = Lt("Canada")
    End If
  End Sub

  ''' <summary>
  ''' Same rules as the list-owner handler, applied to the broker fields.
  ''' </summary>
  Private Sub TxtBrokerProvinceState_TextChanged(sender As Object, e As EventArgs) Handles txtBrokerProvinceState.TextChanged
    lblBrokerUrbanization.Enabled = (Le("PR") = txtBrokerProvinceState.Text)
    txtBrokerUrbanization.Enabled = (Le("PR") = txtBrokerProvinceState.Text)
    If IsState(txtBrokerProvinceState.Text) Then
      cmbBrokerCountry.SelectedItem = Lt("United States of America")
    ElseIf IsProvince(txtBrokerProvinceState.Text) Then
      cmbBrokerCountry.SelectedItem = Lt("Canada")
    End If
  End Sub

  ''' <summary>
  ''' A zero from TrapInvalidKeyInteger marks the key as rejected, and Handled stops it. Any other
  ''' value replaces the typed character.
  ''' </summary>
  Private Sub TxtListOwnerNAICS_KeyPress(sender As Object, EventArgs As KeyPressEventArgs) Handles txtListOwnerNAICS.KeyPress
    Dim keyascii As Integer = Asc(EventArgs.KeyChar)
    keyascii = TrapInvalidKeyInteger(keyascii)
    EventArgs.KeyChar = Chr(keyascii)
    If keyascii = 0 Then EventArgs.Handled = True
  End Sub

  ''' <summary>
  ''' Same key filtering as the list-owner NAICS box.
  ''' </summary>
  Private Sub TxtBrokerNAICS_KeyPress(sender As Object, EventArgs As KeyPressEventArgs) Handles txtBrokerNAICS.KeyPress
    Dim keyascii As Integer = Asc(EventArgs.KeyChar)
    keyascii = TrapInvalidKeyInteger(keyascii)
    EventArgs.KeyChar = Chr(keyascii)
    If keyascii = 0 Then EventArgs.Handled = True
  End Sub
End Class
