' Edits one customer's identifiers in a modal dialog: the Canada Post numbers, a terms-of-use ID
' with its expiry, and lists of USPS permits, PAF IDs and mailer IDs. LoadIDs builds the Customer,
' DoLoad fills the controls from the settings database and the customer's JSON, and ShowDialog
' then blocks until Done or Cancel hides the form. The add and remove buttons change the list
' boxes and theCustomer at once. The Canada Post numbers and terms-of-use ID are written back only
' after Done passes CheckForValidIDS and clears Cancel. Option Compare Text makes the = and <>
' string tests here case-insensitive.
Option Compare Text

Friend Class FormCustomerIDs2
    ''' <summary>
    ''' True means the dialog was dismissed without valid input; only CmdDone_Click sets it False,
    ''' and only after validation succeeds.
    ''' </summary>
    Private Cancel As Boolean
    Dim theCustomer As Customer

    ''' <summary>
    ''' Load ID information to this form and show it.  If successful, return true and
    ''' update the customer data form appropriately.
    ''' </summary>
    Public Function LoadIDs(ByRef customerDataForm As FormCustomerData2, ByRef customerID As Integer) As Boolean
        ' A zero or negative ID both lead to New Customer(0).
        If customerID > 0 Then theCustomer = New Customer(customerID) Else theCustomer = New Customer(0)

        ' Reset before each showing, since the form is hidden rather than closed and a False left
        ' by an earlier Done would otherwise carry over.
        Cancel = True
        DoLoad()
        ShowDialog()
        If Not Cancel Then
            ' The USPS lists need no copying here because the add and remove handlers already
            ' applied them to theCustomer.
            theCustomer.SetCPCNumber(txtCPCAccountNumber.Text)
            theCustomer.SetCPPublicationNumber(txtCPCContractNumber.Text)
            ' The terms-of-use ID is copied back to the customer data form for every customer
            ' type.
            customerDataForm.txtMainTOUID.Text = txtTermsOfUseID.Text
        End If
        Return Not Cancel
    End Function

    Private Sub DoLoad()
        ' Every control is cleared first so values from a previous load of this form never remain
        ' when theCustomer is Nothing.
        txtCPCAccountNumber.Text = ""
        txtCPCContractNumber.Text = ""
        txtTermsOfUseID.Text = ""
        txtTermsOfUseIDExpiry.Text = ""
        lstPermitNumbers.Items.Clear()
        lstUSPSPAFList.Items.Clear()
        lstUSPSMailerIDList.Items.Clear()

        If theCustomer IsNot Nothing Then
            Dim p As Customer.USPermitInfo()
            Dim paf As String()
            Dim mailer As Customer.USMailerIDInfo()

            ' The database is opened read-only and only for the getter calls, and it is disposed
            ' before the list boxes are filled.
            Using ADB As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                txtCPCAccountNumber.Text = theCustomer.GetCPCNumber(ADB)
                txtCPCContractNumber.Text = theCustomer.GetCPCPublicationNumber(ADB)
                txtTermsOfUseID.Text = theCustomer.jsonCustomer.tousid
                txtTermsOfUseIDExpiry.Text = Lt(theCustomer.jsonCustomer.cpcexpiredate)
                ' For these two specific IDs the stored expiry is replaced by a date 90 days from
                ' today in yyyy-MM-dd form.
                If "EU000000000" = theCustomer.jsonCustomer.tousid Or "SP000000000" = theCustomer.jsonCustomer.tousid Then
                    txtTermsOfUseIDExpiry.Text = Date.Today.AddDays(90).ToString("yyyy-MM-dd")
                End If
                p = theCustomer.GetUSPSPermit(ADB)
                paf = theCustomer.GetUSPSPAFIDList(ADB)
                mailer = theCustomer.GetUSPSMailerID(ADB)
            End Using

            ' Repeats are dropped: permits are matched with Contains on the object itself, while
            ' mailer IDs are matched and shown by their ToString text.
            For Each permit As Customer.USPermitInfo In p
                If Not lstPermitNumbers.Items.Contains(permit) Then lstPermitNumbers.Items.Add(permit)
            Next
            For Each pafid As String In paf
                If Not lstUSPSPAFList.Items.Contains(pafid) Then lstUSPSPAFList.Items.Add(pafid)
            Next
            For Each m As Customer.USMailerIDInfo In mailer
                If Not lstUSPSMailerIDList.Items.Contains(m.ToString) Then lstUSPSMailerIDList.Items.Add(m.ToString)
            Next

            ' A shorter list means repeats were dropped, e.g. a PAF array of 3 with one repeat
            ' gives 2 entries, 2 <> 3, so UpdateCustomer runs; it also runs if any single list
            ' differs.
            If lstPermitNumbers.Items.Count <> p.Length OrElse lstUSPSPAFList.Items.Count <> paf.Length OrElse lstUSPSMailerIDList.Items.Count <> mailer.Length Then
                theCustomer.UpdateCustomer()
            End If
        End If
    End Sub

    Private Sub CmdAddMid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAddMid.Click
        If txtUSPSMailerID.Text = "" Or txtUSPSCRID.Text = "" Then
            IAddressMessage(Nothing, MessageType.mtInformation, Lt("A CRID and Mailer ID must be entered."), Lt("Missing Information"))
            Exit Sub
        End If
        If Not IsNumeric(txtUSPSMailerID.Text) Then
            IAddressMessage(Nothing, MessageType.mtInformation, Lt("Mailer ID must be numeric."), Lt("Type Mismatch"))
            Exit Sub
        End If
        ' IsNumeric has already passed, so this test only requires the text to be 6 or 9
        ' characters long.
        If txtUSPSMailerID.Text.Length <> 9 And txtUSPSMailerID.Text.Length <> 6 Then
            IAddressMessage(Nothing, MessageType.mtInformation, Lt("Mailer ID must be 6 or 9 digits in length."), Lt("Invalid MailerID"))
            Exit Sub
        End If

        ' Entries are compared as MailerID-CRID text, e.g. mailer 123456 and CRID 789 match an
        ' entry "123456-789"; a duplicate just clears both boxes without a message.
        For Each item In lstUSPSMailerIDList.Items()
            If Trim(CStr(item)) = Trim(txtUSPSMailerID.Text) & "-" & Trim(txtUSPSCRID.Text) Then
                txtUSPSMailerID.Text = ""
                txtUSPSCRID.Text = ""
                Exit Sub
            End If
        Next
        ' The list shows the ToString of the value just stored on theCustomer, which keeps it in
        ' the same form the duplicate check and CmdRemoveMid_Click expect.
        theCustomer.USMailerID = New Customer.USMailerIDInfo(txtUSPSCRID.Text.Trim, txtUSPSMailerID.Text.Trim)
        lstUSPSMailerIDList.Items.Add(theCustomer.USMailerID.ToString)
        txtUSPSMailerID.Text = String.Empty
        txtUSPSCRID.Text = String.Empty
    End Sub

    Private Sub CmdADDPaf_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAddPAF.Click
        ' With Option Compare Text, a PAF ID that differs only in letter case counts as a
        ' duplicate and is discarded silently.
        For Each item In lstUSPSPAFList.Items()
            If Trim(CStr(item)) = Trim(txtUSPSPAF.Text) Then
                txtUSPSPAF.Text = ""
                Exit Sub
            End If
        Next
        theCustomer.AddUSPSPAFID(Trim(txtUSPSPAF.Text))
        lstUSPSPAFList.Items.Add(Trim(txtUSPSPAF.Text))
        txtUSPSPAF.Text = ""
    End Sub
    Private Sub CmdAddPermitNumber_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAddPermitNumber.Click
        ' Only the trimmed length is checked here, 5 or 9 characters.
        If txtPermitZip.Text.Trim.Length <> 5 AndAlso txtPermitZip.Text.Trim.Length <> 9 Then
            MsgBox(Lt("Permit zipcode must be 5 or 9 digits."), MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        ' Duplicates are judged by permit number alone, so the same number with a different ZIP is
        ' discarded as well.
        For Each p As Customer.USPermitInfo In lstPermitNumbers.Items()
            If p.PermitNumber.Trim = txtUSPSPermitNumber.Text.Trim Then
                txtUSPSPermitNumber.Text = String.Empty
                txtPermitZip.Text = String.Empty
                Exit Sub
            End If
        Next
        theCustomer.USPermit = New Customer.USPermitInfo(txtUSPSPermitNumber.Text.Trim, txtPermitZip.Text.Trim)

        ' The list holds the USPermitInfo object itself, which lets CmdRemovePermitNumber_Click
        ' cast the selected items back.
        lstPermitNumbers.Items.Add(theCustomer.USPermit)
        txtUSPSPermitNumber.Text = String.Empty
        txtPermitZip.Text = String.Empty

    End Sub

    Private Sub CmdBCG_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBCG.Click

        ''here we launch the browser
        Dim sURL As String
        sURL = Le("https://gateway.usps.com")     'sets the website we want
        LaunchBrowser(sURL)

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        ' Cancel is still True, so LoadIDs returns False and copies nothing back.
        Hide()
    End Sub
    Private Sub CmdRemoveMid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRemoveMid.Click
        ' The loop runs backwards because removing an item from Items also removes it from
        ' SelectedItems, which would shift the later indexes.
        For i As Integer = lstUSPSMailerIDList.SelectedItems.Count - 1 To 0 Step -1
            ' The mailer info is rebuilt from the list's display text, since only that text is
            ' stored in this list.
            theCustomer.DeleteUSPSMailerID(New Customer.USMailerIDInfo(lstUSPSMailerIDList.SelectedItems.Item(i).ToString))
            lstUSPSMailerIDList.Items.Remove(lstUSPSMailerIDList.SelectedItems.Item(i))
        Next
    End Sub
    Private Sub CmdRemovePaf_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRemovePAF.Click
        For i = lstUSPSPAFList.SelectedItems.Count - 1 To 0 Step -1
            theCustomer.DeleteUSPSPAFID(lstUSPSPAFList.SelectedItems.Item(i).ToString)
            lstUSPSPAFList.Items.Remove(lstUSPSPAFList.SelectedItems.Item(i))
        Next
    End Sub
    ''' <summary>
    ''' A blank customer number passes, otherwise it must be exactly 7 characters. A blank
    ''' terms-of-use ID passes, but a non-blank ID of 1 or 2 characters fails. A longer ID must
    ''' start with SP or EU and be 11 characters long, or be SPDEMO or EUDEMO. It must also fit the
    ''' customer type.
    ''' </summary>
    Private Function CheckForValidIDS() As Boolean
        D.FileLog("NCOA.log", "CheckForVALIDids agent=" & txtTermsOfUseID.Text)
        CheckForValidIDS = True
        If txtCPCAccountNumber.Text.Length <> 7 And Not String.IsNullOrWhiteSpace(txtCPCAccountNumber.Text) Then
            MsgBox(Lt("The Canada Post Customer Number is not the correct length."), MsgBoxStyle.Information, Lt("Invalid Canada Post Customer Number"))
            CheckForValidIDS = False
        Else
            If txtTermsOfUseID.Text.Length > 2 Then
                ' The text box itself is upper-cased, so later checks and the value copied back by
                ' LoadIDs are both upper case.
                txtTermsOfUseID.Text = txtTermsOfUseID.Text.ToUpper()
                If Mid(txtTermsOfUseID.Text, 1, 2) <> "SP" And Mid(txtTermsOfUseID.Text, 1, 2) <> "EU" Then
                    MsgBox(Lt("The terms of use ID is not a valid format."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                    CheckForValidIDS = False
                    Exit Function
                ElseIf Not String.IsNullOrWhiteSpace(txtTermsOfUseID.Text) AndAlso txtTermsOfUseID.Text.Length <> 11 AndAlso
                       (txtTermsOfUseID.Text <> "SPDEMO" AndAlso txtTermsOfUseID.Text <> "EUDEMO") AndAlso
                       Not txtTermsOfUseID.Text.ToUpper.Equals("SP000000000") And Not txtTermsOfUseID.Text.ToUpper.Equals("EU000000000") Then
                    MsgBox(Lt("The terms of use ID should be ""EU"" or ""SP"" followed by 9 digits."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                    CheckForValidIDS = False
                    Exit Function
                Else
                    ' For type "I", an EU ID fails when GetAllCustomerOfCustomer returns any
                    ' entry, while an SP ID passes. For every other type, the ID must start with
                    ' EU.
                    If (txtTermsOfUseID.Text.StartsWith("EU") AndAlso theCustomer.jsonCustomer.type = "I") Then
                        If Customer.GetAllCustomerOfCustomer.Length > 0 Then
                            MsgBox(Lt("An End User terms of use ID cannot be used if you provide services to customers.") & Environment.NewLine &
                                   Lt("Please obtain a Service Provider ID and create a separate customer entry for your End User ID."),
                                   MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                            CheckForValidIDS = False
                            Exit Function
                        End If
                    ElseIf Not txtTermsOfUseID.Text.StartsWith("EU") AndAlso theCustomer.jsonCustomer.type <> "I" Then
                        MsgBox(Lt("A customer must have an end user terms of use id."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                        CheckForValidIDS = False
                        Exit Function
                    End If
                End If
            ElseIf Not String.IsNullOrWhiteSpace(txtTermsOfUseID.Text) Then
                'this is true only if there is something in the ID box but it makes no sense
                MsgBox(Lt("The terms of use user ID is not a valid format."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                CheckForValidIDS = False
                Exit Function
            End If

            CheckForValidIDS = True
        End If
    End Function
    Private Sub CmdRemovePermitNumber_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRemovePermitNumber.Click
        For i = lstPermitNumbers.SelectedItems.Count - 1 To 0 Step -1
            theCustomer.DeleteUSPSPermitNumber(CType(lstPermitNumbers.SelectedItems.Item(i), Customer.USPermitInfo))
            lstPermitNumbers.Items.Remove(lstPermitNumbers.SelectedItems.Item(i))
        Next
    End Sub
    Private Sub TxtTermsOfUseID_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtTermsOfUseID.KeyPress
        ' Lowercase ASCII letters, codes 97 to 122, are shifted down by 32 to upper case, e.g. 'e'
        ' (101) becomes 'E' (69); a character whose code is 0 is swallowed.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii > 96 And KeyAscii < 123 Then
            KeyAscii -= 32
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub FormCustomerIDs2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub CmdDone_Click(sender As Object, e As EventArgs) Handles cmdDone.Click
        ' On failure the form stays open and Cancel stays True, so the user can correct the fields
        ' and press Done again.
        If CheckForValidIDS() Then
            Cancel = False

            Me.Hide()
        End If
    End Sub

    Private Sub CmdCreatePAF_Click(sender As Object, e As EventArgs) Handles cmdCreatePAF.Click
        CreateNewPAFCustomer(Me, theCustomer)
    End Sub

    Private Sub FormCustomerIDs2_Load(sender As Object, e As EventArgs) Handles Me.Load
        If C.isProduction Then cmdCreatePAF.Visible = False Else cmdCreatePAF.Visible = True
    End Sub

End Class
