' Collects company and contact details and registers a customer with a remote PAF service, either
' as a broker/agent or as a list owner. Each public entry point sets the caption and mode flag,
' loads the NAICS table, fills the controls from a Customer and shows the form modally. OK closes
' the form with the cancel flag cleared only after ValidateEntries passes. The entry point then
' posts a server-up test, folds its reply into an encrypted token and posts the form fields to a
' second servlet, returning the server's reply or an error string. Option Compare Text makes the
' string equality checks here case-insensitive.
Option Compare Text

Public Class FormPAFAlert
    ''' <summary>
    ''' Only BtnOK_Click sets this to False, so closing through Cancel or the window's close box
    ''' leaves it True; each entry point resets it before ShowDialog so an earlier OK cannot carry
    ''' over.
    ''' </summary>
    Private cancel As Boolean = True
    ''' <summary>
    ''' SetControls reads this to choose the layout, so each entry point must set it before calling
    ''' SetControls.
    ''' </summary>
    Private isEndUser As Boolean
    ''' <summary>
    ''' Maps NAICS code to description; ValidateEntries accepts a code only if it is a key here.
    ''' </summary>
    Private ReadOnly NAICS As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Returns an empty string when the dialog is cancelled, unlike NewPAFEndUser, which returns
    ''' "cancel". Otherwise it returns a connection-failure message or the servlet's reply.
    ''' </summary>
    Public Function NewPAFBroker(ByRef parent As Form, ByRef mainCustomer As Customer, _
                          ByVal SendToDashboard As Boolean, ByVal isTest As Boolean) As String

        Dim returnVal As String = String.Empty

        Text = Lt("Create Primary User (As Broker/Agent) for PAF System")
        isEndUser = False
        LoadNAICSDictionary()
        SetControls(mainCustomer)
        cancel = True
        ShowDialog(parent)

        If Not cancel Then

            Dim response As String

            Using w As New WebClientEx
                ' The server-up reply is both the connectivity check and the seed for the security
                ' token sent with the real request.
                response = w.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_SERVERUPTEST, w.GetParameters, False)
            End Using

            ' An empty reply stops here, and no registration post is made.
            If String.IsNullOrEmpty(response) Then
                Return Lt("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL
            End If

            Using w As New WebClientEx
                ' The token encrypts "FLAGSHIP" followed by the server-up reply. For a broker,
                ' address2, parent company and marketing company go out empty. The country value
                ' is safe to read because validation requires a selection.
                w.AddParameters("securityToken=" & FLGSecurity.AES_Encrypt("FLAGSHIP" & response), _
                "name=" & txtCompanyName.Text, "email=" & txtCompanyEmail.Text, _
                "address=" & txtCompanyAddress.Text, "address2=" & String.Empty, _
                "urbanization=" & txtCompanyUrbanization.Text, "city=" & txtCompanyCity.Text, _
                "provincestate=" & txtCompanyProvinceState.Text, "postalzip=" & txtCompanyPostalZip.Text, _
                "country=" & cmbCompanyCountry.SelectedItem.ToString, "contact=" & txtContactName.Text, _
                "contacttitle=" & txtContactTitle.Text, "contactemail=" & txtContactEmail.Text, _
                "contactphone=" & txtContactPhone.Text, "naics=" & txtNAICS.Text, _
                "parentcompanyname=", "marketingcompanyname=", "usercustomerid=" & mainCustomer.WLCustomerID, _
                "customertype=BROKER_AGENT", "istest=" & If(isTest, "Y", "N"))

                If SendToDashboard Then w.AddParameters("dashboard=Y")

                ' Writes the edited company email back onto the caller's Customer before the post,
                ' whatever the server then answers.
                If mainCustomer.Email <> txtCompanyEmail.Text Then mainCustomer.Email = txtCompanyEmail.Text

                returnVal = w.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_REMOTEVERIFICATIONLOGIN, w.GetParameters, False)
            End Using
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' Runs at most once per form instance: the Count guard skips reloading. The loop starts at 1,
    ''' so the first resource line is skipped. Each line is split at its first comma; for example,
    ''' 123456,"Some text" gives key 123456 and description Some text. Entries with a non-positive
    ''' number or a blank description are dropped, and a duplicate code keeps its first description.
    ''' </summary>
    Private Sub LoadNAICSDictionary()
        If NAICS.Count > 0 Then Exit Sub
        Dim lines As String() = System.Text.RegularExpressions.Regex.Split(My.Resources.USNAICS, "\r\n")
        For i As Integer = 1 To lines.Length - 1
            Dim number As Integer = GetAnyInteger(lines(i).Substring(0, lines(i).IndexOf(",")))
            Dim Desc As String = lines(i).Substring(lines(i).IndexOf(",") + 1).Replace("""", String.Empty)
            If number > 0 AndAlso Not String.IsNullOrWhiteSpace(Desc) Then
                If Not NAICS.ContainsKey(number) Then NAICS.Add(number, Desc)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Registers a list owner for the main customer. It returns "cancel" when the dialog is
    ''' dismissed, a failure message when the server-up test is empty, and otherwise the
    ''' registration servlet's reply.
    ''' </summary>
    Public Function NewPAFEndUser(ByRef parent As Form, ByRef mainCustomer As Customer, ByRef endUserCustomer As Customer, _
                                  ByVal isTest As Boolean) As String

        Text = Lt("Create List Owner for PAF System")
        isEndUser = True
        LoadNAICSDictionary()
        SetControls(endUserCustomer)
        cancel = True
        ShowDialog(parent)

        If Not cancel Then

            Dim response As String

            Using w As New WebClientEx
                response = w.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_SERVERUPTEST, w.GetParameters, False)
            End Using

            If String.IsNullOrEmpty(response) Then
                Return Lt("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL
            Else
                Dim returnVal As String = String.Empty

                Using w As New WebClientEx
                    ' Unlike the broker request, this sends the main customer's email, website,
                    ' mailer ID and permit number, plus the parent and marketing company names. An
                    ' unselected mailer ID or permit combo sends an empty value.
                    w.AddParameters("securityToken=" & FLGSecurity.AES_Encrypt("FLAGSHIP" & response), _
                    "mainemail=" & mainCustomer.Email, "name=" & txtCompanyName.Text, _
                    "address=" & txtCompanyAddress.Text, "address2=" & String.Empty, _
                    "urbanization=" & txtCompanyUrbanization.Text, "city=" & txtCompanyCity.Text, _
                    "provincestate=" & txtCompanyProvinceState.Text, "postalzip=" & txtCompanyPostalZip.Text, _
                    "country=" & cmbCompanyCountry.SelectedItem.ToString, "contact=" & txtContactName.Text, _
                    "contacttitle=" & txtContactTitle.Text, "contactemail=" & txtContactEmail.Text, _
                    "contactphone=" & txtContactPhone.Text, "website=" & txtWebsite.Text, _
                    "naics=" & txtNAICS.Text, _
                    "mailerid=" & If(cmbMailerID.SelectedIndex = -1, String.Empty, cmbMailerID.SelectedItem.ToString), _
                    "permitnumber=" & If(cmbPermitNumber.SelectedIndex = -1, String.Empty, cmbPermitNumber.SelectedItem.ToString), _
                    "parentcompanyname=" & txtParentCompany.Text, _
                    "marketingcompanyname=" & txtMarketingCompany.Text, "usercustomerid=" & endUserCustomer.WLCustomerID, _
                    "customertype=LIST_OWNER", "istest=" & If(isTest, "Y", "N"))
                    returnVal = w.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_REMOTEPAFREGISTRATION, w.GetParameters, False)
                End Using

                Return returnVal
            End If
        Else
            ' Callers can tell a user cancel apart from an empty server reply by this literal.
            Return "cancel"
        End If
    End Function

    ''' <summary>
    ''' Rebuilds every combo from scratch on each call, so repeated use of the form does not pile up
    ''' items.
    ''' </summary>
    Private Sub SetControls(ByRef cust As Customer)

        cmbMailerID.Items.Clear()

        cmbPermitNumber.Items.Clear()

        If isEndUser Then

            grpEndUser.Visible = True
            ' The end-user group only fits in the taller form, so the size goes with its
            ' visibility.
            Me.Size = New Size(659, 652)

            Dim uspMailer As Customer.USMailerIDInfo
            Dim uspPermit As Customer.USPermitInfo

            ' The settings database is opened read-only and closed by the Using block once the
            ' mailer IDs and permits are loaded.
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

                For Each uspMailer In cust.GetUSPSMailerID(db)
                    cmbMailerID.Items.Add(uspMailer.ToString)
                Next

                For Each uspPermit In cust.GetUSPSPermit(db)
                    cmbPermitNumber.Items.Add(uspPermit.PermitNumber)
                Next


            End Using

        Else
            grpEndUser.Visible = False
            Me.Size = New Size(659, 469)
        End If


        cmbCompanyCountry.Items.Clear()
        cmbCompanyCountry.Items.Add(Lt("Canada"))
        cmbCompanyCountry.Items.Add(Lt("United States of America"))

        ' A null country defaults to Canada. A country that FindCountry maps to neither "CA" nor
        ' "US" leaves the index at -1 after Clear, so validation forces the user to choose.
        If cust.Country Is Nothing Then
            cmbCompanyCountry.SelectedIndex = 0
        ElseIf FindCountry(cust.Country) = "CA" Then
            cmbCompanyCountry.SelectedIndex = 0
        ElseIf FindCountry(cust.Country) = "US" Then
            cmbCompanyCountry.SelectedIndex = 1
        End If

        txtCompanyName.Text = cust.CustomerName
        txtCompanyEmail.Text = cust.Email
        txtCompanyAddress.Text = cust.Address
        txtCompanyCity.Text = cust.City
        ' Setting this text raises TxtCompanyProvinceState_TextChanged, which can override the
        ' country just chosen above when the value is a recognized state or province.
        txtCompanyProvinceState.Text = cust.ProvState
        txtCompanyUrbanization.Text = String.Empty
        txtCompanyPostalZip.Text = cust.PCZip

        txtContactName.Text = cust.ContactName
        ' The title starts blank, but ValidateEntries requires it, so the user must always type
        ' one.
        txtContactTitle.Text = String.Empty
        ' The contact email defaults to the customer's email, the same value as the company email
        ' field.
        txtContactEmail.Text = cust.Email
        txtContactPhone.Text = cust.Telephone

    End Sub

    Private Sub FormPAFAlert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form stays open on invalid input; only a clean validation clears cancel and closes it.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click


        Dim v As String = ValidateEntries()

        If String.IsNullOrWhiteSpace(v) Then
            cancel = False
            Me.Close()
            Exit Sub
        End If

        MsgBox(v, MsgBoxStyle.Exclamation, "iAddress™")
    End Sub

    Private Sub LnkLookupNAICS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLookupNAICS.LinkClicked
        LaunchBrowser("https://www.census.gov/naics/")
    End Sub

    ''' <summary>
    ''' Returns the first failing rule's message in the fixed order below, or an empty string when
    ''' every check passes.
    ''' </summary>
    Private Function ValidateEntries() As String
        If String.IsNullOrWhiteSpace(txtCompanyName.Text) Then
            Return Lt("A company name is required.")
        End If

        If String.IsNullOrWhiteSpace(txtCompanyAddress.Text) Then
            Return Lt("A company address is required.")
        End If

        If String.IsNullOrWhiteSpace(txtCompanyCity.Text) Then
            Return Lt("A company city is required.")
        End If

        If String.IsNullOrWhiteSpace(txtCompanyProvinceState.Text) Then
            Return Lt("A company province/state is required.")
        End If

        If String.IsNullOrWhiteSpace(txtCompanyPostalZip.Text) Then
            Return Lt("A company postal code / zipcode is required.")
        End If

        If cmbCompanyCountry.SelectedIndex = -1 Then
            Return Lt("A country is required.")
        End If

        If String.IsNullOrWhiteSpace(txtContactName.Text) Then
            Return Lt("A contact name is required.")
        End If

        If String.IsNullOrWhiteSpace(txtContactEmail.Text) Then
            Return Lt("A contact email is required.")
        End If

        ' Only digits count: "(---)" fails, while "ext 5" passes.
        If RemoveAllNonNumbers(txtContactPhone.Text).Length = 0 Then
            Return Lt("A contact phone number is required.")
        End If

        If String.IsNullOrWhiteSpace(txtContactTitle.Text) Then
            Return Lt("A contact title is required.")
        End If

        If String.IsNullOrWhiteSpace(txtNAICS.Text) Then
            Return Lt("An NAICS number is required.")
        End If

        ' The length check counts characters, not digits; the dictionary lookup below then rejects
        ' any six-character value that does not match a loaded code.
        If txtNAICS.Text.Length <> 6 Then
            Return Lt("An NAICS number must be 6 digits long.")
        End If

        If Not NAICS.ContainsKey(GetAnyInteger(txtNAICS.Text)) Then
            Return Lt("The NAICS number entered is not valid.")
        End If

        If String.IsNullOrWhiteSpace(txtCompanyEmail.Text) Then
            Return Lt("A company email is required.")
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Keeps only the characters '0' through '9'; for example, "(555) 123-4567" becomes
    ''' "5551234567", and text with no digits returns an empty string.
    ''' </summary>
    Private Function RemoveAllNonNumbers(ByVal alphaNumeric As String) As String

        Dim numAlphaNumeric As String = String.Empty

        For Each character As Char In alphaNumeric.ToCharArray()
            If Asc(character) >= Asc("0"c) AndAlso Asc(character) <= Asc("9"c) Then
                numAlphaNumeric &= character.ToString()
            End If
        Next

        Return numAlphaNumeric
    End Function

    Private Sub TxtCompanyProvinceState_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyProvinceState.TextChanged
        ' Urbanization is enabled only when the field equals the localized "PR"; Option Compare
        ' Text makes "pr" match too.
        lblCompanyUrbanization.Enabled = (Le("PR") = txtCompanyProvinceState.Text)
        txtCompanyUrbanization.Enabled = (Le("PR") = txtCompanyProvinceState.Text)

        ' Leaves the country unchanged when the text is neither a recognized state nor a
        ' recognized province.
        If IsState(txtCompanyProvinceState.Text) Then
            cmbCompanyCountry.SelectedItem = Lt("United States of America")
        ElseIf IsProvince(txtCompanyProvinceState.Text) Then
            cmbCompanyCountry.SelectedItem = Lt("Canada")
        End If
    End Sub

    Private Sub TxtNAICS_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNAICS.KeyPress
        Dim Key As Integer = Asc(EventArgs.KeyChar)
        ' TrapInvalidKeyInteger's result replaces the typed character; a result of zero marks the
        ' key handled, so nothing is inserted.
        Dim Results As Integer = TrapInvalidKeyInteger(Key)
        EventArgs.KeyChar = Chr(Results)
        If Results = 0 Then EventArgs.Handled = True
    End Sub
End Class
