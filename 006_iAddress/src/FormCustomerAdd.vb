' Runs a modal dialog that adds or edits one customer. ViewCustomer builds the Customer,
' LoadAllValues fills the controls, and the form is then shown. The Save button runs
' CheckForValidIDS and then DoValidationCheck, and clears the cancelled flag only when both pass;
' after the dialog closes, SaveToCustomer copies the controls back and persists them. The permit,
' mailer ID and PAF buttons change both the list box and editCustomer at once. Option Compare Text
' makes every = and <> string test below case-insensitive; StartsWith, IndexOf and Contains are
' not affected.
Option Compare Text

Public Class FormCustomerAdd
    ''' <summary>
    ''' Corrects single Canadian addresses and parses their results in DoValidationCheck.
    ''' </summary>
    Private ReadOnly caPCAD As New CAPcad
    ''' <summary>
    ''' Index 0 (Canada) is the default country: LoadAllValues uses it for a blank country, and
    ''' SaveToCustomer uses it for text starting with "-".
    ''' </summary>
    Private ReadOnly AllCountries() As String = {Lt("Canada"), Lt("United States of America")}
    Private editCustomer As Customer
    ''' <summary>
    ''' Starts True, so closing the dialog any way other than a successful Save makes ViewCustomer
    ''' return Cancel without saving.
    ''' </summary>
    Private cancelled As Boolean = True
    ''' <summary>
    ''' In this mask each # is a digit slot. The mask is removed while the International box is
    ''' checked.
    ''' </summary>
    Private telephoneMask As String = "(###) ###-#### x####"
    ''' <summary>
    ''' An ID of 0 creates a new customer; any other ID loads that customer. ShowDialog blocks until
    ''' the form closes, so saving happens only after the user is done.
    ''' </summary>
    Function ViewCustomer(ByRef parent As Form, ByVal wlCustomerID As Integer) As DialogResult
		If wlCustomerID = 0 Then
			editCustomer = New Customer
		Else
			editCustomer = New Customer(wlCustomerID)
		End If
		' Must run before ShowDialog so the controls show the customer's values.
		LoadAllValues()
        Me.ShowDialog(parent)
        If Not cancelled Then
            ' The controls can still be read here because a form shown with ShowDialog is hidden,
            ' not disposed, when it closes.
            SaveToCustomer()
            Return DialogResult.OK
        Else
            Return DialogResult.Cancel
        End If
    End Function


    ''' <summary>
    ''' Returns True to let Save close the dialog and False to keep it open. AQFound ends up as
    ''' "BLANK", a result code from the Canadian corrector, or the VALID text from the US corrector.
    ''' </summary>
    Private Function DoValidationCheck() As Boolean
        Dim AQErrorString As String = String.Empty
        Dim AQOutput As String
        Dim AQLowQualScore As String = String.Empty
        Dim AQFound As String = String.Empty
        Dim AQvarStreetNumber As String
        Dim AQAddress1 As String
        Dim AQAddress2 As String
        Dim AQvarCity As String
        Dim AQvarProv As String
        Dim AQvarCountries As String
        Dim VarUpperLowerCase As Boolean
        Dim VarLanguage As String
        Dim varUpdateValid As Boolean = True
        Dim VarWesternStyle As Boolean = True
        Dim varCityLength As Integer = 30
        Dim VarShortenStreet As Boolean
        Dim VarStandardizeCity As Boolean
        Dim VarMinSERPRural As Boolean
        Dim VarSpacePostalCode As Boolean
        Dim VarTwoLine As Boolean
        Dim VarForceOneLine As Boolean
        Dim VarUpdateLVR As Boolean
        Dim VarUseAccents As Boolean
        Dim VarTelephony As String = ""
        Dim vars As String() = {}
        Try
            Cursor = Cursors.WaitCursor

            ' The variable names do not match their contents. AQvarStreetNumber holds the address
            ' line, AQAddress2 the city, AQvarCity the province or state, and AQvarProv the postal
            ' code, while AQAddress1 starts empty. The corrected values come back in the same
            ' slots and are written back with the same mapping.
            AQvarStreetNumber = txtAddress.Text
            AQAddress1 = String.Empty
            AQAddress2 = txtCustCity.Text
            AQvarCity = txtProvState.Text
            AQvarProv = txtPCZip.Text
            AQvarCountries = cmbCountries.Text

            ' The country is left out, so an address with only a country counts as blank.
            If String.IsNullOrWhiteSpace(AQvarStreetNumber & AQAddress1 & AQAddress2 & AQvarCity & AQvarProv) Then
                AQFound = "BLANK"
            Else
                If cmbCountries.Text = Lt("Canada") Then
                    ' Saves the shared correction options so they can be restored after this call
                    ' forces its own fixed profile.
                    VarWesternStyle = ImpFile.postalCACorrectionOptions.WesternStyle
                    varCityLength = ImpFile.postalCACorrectionOptions.CityLength
                    VarLanguage = ImpFile.postalCACorrectionOptions.LanguageCode
                    VarUpperLowerCase = ImpFile.postalCACorrectionOptions.UpperLowerCase
                    VarShortenStreet = ImpFile.postalCACorrectionOptions.ShortenStreet
                    VarMinSERPRural = ImpFile.postalCACorrectionOptions.MinSERPRural
                    VarSpacePostalCode = ImpFile.postalCACorrectionOptions.SpacePostalCode
                    VarTwoLine = ImpFile.postalCACorrectionOptions.TwoLine
                    VarForceOneLine = ImpFile.postalCACorrectionOptions.ForceOneLine
                    VarUpdateLVR = ImpFile.postalCACorrectionOptions.UpdateLVR
                    varUpdateValid = ImpFile.postalCACorrectionOptions.UpdateValid
                    VarUseAccents = ImpFile.postalCACorrectionOptions.UseAccents
                    VarStandardizeCity = ImpFile.postalCACorrectionOptions.StandardizeCity

                    ' Fixed profile for one interactive correction: English, a 30-character city
                    ' and a spaced postal code, among others.
                    ImpFile.postalCACorrectionOptions.WesternStyle = True
                    ImpFile.postalCACorrectionOptions.CityLength = 30
                    ImpFile.postalCACorrectionOptions.LanguageCode = "E"
                    ImpFile.postalCACorrectionOptions.UpperLowerCase = False
                    ImpFile.postalCACorrectionOptions.ShortenStreet = True
                    ImpFile.postalCACorrectionOptions.MinSERPRural = True
                    ImpFile.postalCACorrectionOptions.SpacePostalCode = True
                    ImpFile.postalCACorrectionOptions.TwoLine = False
                    ImpFile.postalCACorrectionOptions.ForceOneLine = False
                    ImpFile.postalCACorrectionOptions.UpdateLVR = False
                    ImpFile.postalCACorrectionOptions.UpdateValid = True
                    ImpFile.postalCACorrectionOptions.StandardizeCity = False
                    ImpFile.postalCACorrectionOptions.UseAccents = False
                    ' The Finally puts the shared options back even if the correction throws; the
                    ' exception then reaches the outer Catch.
                    Try
                    AQOutput = caPCAD.DoSingleCorrection(ImpFile.postalCACorrectionOptions, AQvarStreetNumber, AQAddress1, AQAddress2, AQvarCity, AQvarProv, AQvarCountries, GetDataPath, GetAddCorrectDBPath(ImpFile.mailingDate, True))
                    Finally

                    ImpFile.postalCACorrectionOptions.WesternStyle = VarWesternStyle
                    ImpFile.postalCACorrectionOptions.CityLength = varCityLength
                    ImpFile.postalCACorrectionOptions.LanguageCode = VarLanguage
                    ImpFile.postalCACorrectionOptions.UpperLowerCase = VarUpperLowerCase
                    ImpFile.postalCACorrectionOptions.ShortenStreet = VarShortenStreet
                    ImpFile.postalCACorrectionOptions.MinSERPRural = VarMinSERPRural
                    ImpFile.postalCACorrectionOptions.SpacePostalCode = VarSpacePostalCode
                    ImpFile.postalCACorrectionOptions.TwoLine = VarTwoLine
                    ImpFile.postalCACorrectionOptions.ForceOneLine = VarForceOneLine
                    ImpFile.postalCACorrectionOptions.UpdateLVR = VarUpdateLVR
                    ImpFile.postalCACorrectionOptions.UpdateValid = varUpdateValid
                    ImpFile.postalCACorrectionOptions.StandardizeCity = VarStandardizeCity
                    ImpFile.postalCACorrectionOptions.UseAccents = VarUseAccents
                    End Try
                    ' Output fields are separated by ChrW(1). The field at index 6 is read only
                    ' when there are more than seven fields.
                    vars = Split(AQOutput, ChrW(1))
                    If vars.Length > 7 Then VarTelephony = vars(6)

                    ' An empty output, or output starting with "U", is treated as invalid.
                    ' Otherwise the first character is the result code; for example, output
                    ' starting with "C" gives AQFound = "C".
                    If AQOutput = "" OrElse AQOutput.Substring(0, 1) = "U" Then
                        AQFound = "U"
                    Else
                        AQFound = AQOutput.Substring(0, 1)
                        ' For the C and V codes the output is parsed, together with the same
                        ' address variables that the C prompt later shows.
                        If AQFound = "C" Or AQFound = "V" Then caPCAD.ParseAddressResult(AQOutput, AQvarStreetNumber, AQAddress1, AQAddress2, AQvarCity, AQvarProv, AQLowQualScore, AQErrorString)
                    End If
                ElseIf cmbCountries.Text = Lt("United States of America") Then
                    Dim varPrevRecordFound As String = ""
                    Dim varZip4Found As String = ""
                    ' The US database is opened for each check and closed right after the
                    ' correction.
                    Dim usAddress = New USAZip4
                    Dim loadError = usAddress.openData(ImpFile.USCorrectionOptions, GetUSDataCurrentPath())
                    ' If the database fails to load, the error is shown and True is returned, so
                    ' the save goes ahead without a US check.
                    If Not String.IsNullOrWhiteSpace(loadError) Then
                        modIAddressMessage.MsgBox(Lt("Load Database failed:") & Environment.NewLine & "* " & loadError & " *", MsgBoxStyle.Critical, "iAddress™")
                        usAddress = Nothing
                        Return True
                    End If
                    AQOutput = usAddress.DoSingleCorrection(AQvarStreetNumber,
                                                             AQAddress1,
                                                             AQAddress2,
                                                             AQvarCity,
                                                             AQvarProv,
                                                             varPrevRecordFound,
                                                             varZip4Found)
                    If Not usAddress Is Nothing Then
                        usAddress.closeData()
                        usAddress = Nothing
                    End If
                    ' The result is an XML document. "/ADDRESS" selects the root element only when
                    ' it is named ADDRESS, and the loop keeps the values of the last match.
                    Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
                    doc.LoadXml(AQOutput)
                    Dim xmlrecords As System.Xml.XmlNodeList = doc.DocumentElement.SelectNodes("/ADDRESS")
                    For Each fixRecord As System.Xml.XmlNode In xmlrecords
                        ' VALID goes straight into AQFound, so only the texts BLANK, U or C
                        ' trigger a prompt below. STATE fills the province slot and CITY the city
                        ' slot, matching the control mapping above.
                        AQFound = fixRecord.SelectSingleNode("VALID").InnerText
                        AQvarStreetNumber = fixRecord.SelectSingleNode("ADDRESS1").InnerText
                        AQAddress1 = fixRecord.SelectSingleNode("ADDRESS2").InnerText
                        AQvarCity = fixRecord.SelectSingleNode("STATE").InnerText
                        AQAddress2 = fixRecord.SelectSingleNode("CITY").InnerText
                        AQvarProv = fixRecord.SelectSingleNode("ZIP").InnerText
                    Next
                End If
            End If


            If AQFound = "BLANK" Then
                ' Yes saves the blank address; No keeps the dialog open.
                If vbNo = modIAddressMessage.MsgBox(Lt("The address is blank, continue anyway?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™") Then
                    Return False
                Else
                    Return True
                End If
            End If

            If AQFound = "U" Then
                ' Same choice for an invalid address: Yes keeps it as typed, No returns to the
                ' form.
                If vbNo = modIAddressMessage.MsgBox(Lt("This address is invalid, would you like to keep it?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™") Then
                    Return False
                Else
                    Return True
                End If
            End If

            If AQFound = "C" Then
                ' Shows the corrected lines. AQAddress1 is trimmed onto the street line; for
                ' example, "" and "123 MAIN ST" give "123 MAIN ST". The save proceeds whether or
                ' not the correction is accepted.
                If vbYes = modIAddressMessage.MsgBox(Lt("Address can be corrected to:") & vbCrLf & Trim$(AQAddress1 & Space$(1) & AQvarStreetNumber) & vbCrLf & AQAddress2 & Space$(1) & AQvarCity & Space$(2) & AQvarProv & vbCrLf & Lt("Would you like to update your address?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™") Then
                    txtAddress.Text = Trim(AQAddress1 & " " & AQvarStreetNumber)
                    txtCustCity.Text = AQAddress2
                    txtProvState.Text = AQvarCity
                    txtPCZip.Text = AQvarProv
                End If
                Return True
            End If
            ' A V result, or any other code, saves without a prompt.
            Return True

        Catch ex As Exception
			' Any failure is reported and returns False, so the dialog stays open. The Finally
			' restores the cursor on every return path, including the early ones.
			GenericException(ex, Le("IADD:2141"))
            Return False
        Finally
            Cursor = Cursors.Default

        End Try
    End Function

    Private Sub LoadAllValues()
        ' Guard for a form used before ViewCustomer has set a customer.
        If editCustomer Is Nothing Then Exit Sub
        ' The settings database is opened read-only for the CPC and USPS lookups below and is
        ' closed at End Using.
        Using settingFile As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            cmbCountries.Items.AddRange(AllCountries)
            txtBehalfCustomerName.Text = editCustomer.jsonCustomer.customername
            ' The name can be edited only for a new customer. CheckForValidIDS also rejects a
            ' renamed existing customer.
            txtBehalfCustomerName.Enabled = editCustomer.WLCustomerID Is Nothing
            txtAddress.Text = editCustomer.jsonCustomer.address
            txtCustCity.Text = editCustomer.jsonCustomer.city
            txtProvState.Text = editCustomer.jsonCustomer.prov
            txtPCZip.Text = editCustomer.jsonCustomer.pc

            ' A country found in the list by exact match is selected. A blank country selects
            ' Canada. Any other value is appended and selected, so it survives a save.
            If Not editCustomer.jsonCustomer.country Is Nothing AndAlso (-1 <> cmbCountries.Items.IndexOf(editCustomer.jsonCustomer.country)) Then
                cmbCountries.SelectedIndex = cmbCountries.Items.IndexOf(editCustomer.jsonCustomer.country)
            ElseIf String.IsNullOrWhiteSpace(editCustomer.jsonCustomer.country) Then
                cmbCountries.SelectedIndex = 0
            Else
                cmbCountries.Items.Add(editCustomer.jsonCustomer.country)
                cmbCountries.SelectedItem = editCustomer.jsonCustomer.country

            End If

            txtCustEmail.Text = editCustomer.jsonCustomer.email

            txtContactName.Text = editCustomer.jsonCustomer.contactname
            ' A leading "i" (or "I") marks an international number. The appended space keeps
            ' Substring from failing on an empty number. For example, "i+44 20" checks the box,
            ' clears the mask and shows "+44 20".
            If "i" = (editCustomer.jsonCustomer.telephonenum & " ").Substring(0, 1) Then
                chkInternational.Checked = True
                ' The mask is set before the text so the number is read under the right mask.
                txtContactPhone.Mask = ""
                txtContactPhone.Text = editCustomer.jsonCustomer.telephonenum.Substring(1)
            Else
                chkInternational.Checked = False
                txtContactPhone.Mask = telephoneMask
                txtContactPhone.Text = editCustomer.jsonCustomer.telephonenum
            End If
            txtCPCAccountNumber.Text = editCustomer.GetCPCNumber(settingFile)
            txtCPCContractNumber.Text = editCustomer.GetCPCPublicationNumber(settingFile)
            txtTermsOfUseID.Text = editCustomer.jsonCustomer.tousid
            txtTermsOfUseIDExpiry.Text = Lt(editCustomer.jsonCustomer.cpcexpiredate)
            ' For these two IDs the expiry shown is today plus 90 days in yyyy-MM-dd form, instead
            ' of the stored expiry.
            If editCustomer.jsonCustomer.tousid = "EU000000000" OrElse editCustomer.jsonCustomer.tousid = "SP000000000" Then
                txtTermsOfUseIDExpiry.Text = Date.Today.AddDays(90).ToString("yyyy-MM-dd")
            End If

            Dim varPermits = editCustomer.GetUSPSPermit(settingFile)
            lstPermitNumbers.Items.Clear()
            ' Duplicates are skipped. The permit list holds USPermitInfo objects, while the mailer
            ' ID and PAF lists hold strings.
            For Each aPermit As Customer.USPermitInfo In varPermits
                If Not lstPermitNumbers.Items.Contains(aPermit) Then
                    lstPermitNumbers.Items.Add(aPermit)
                End If
            Next
            Dim varMailerID = editCustomer.GetUSPSMailerID(settingFile)
            lstUSPSMailerIDList.Items.Clear()
            For Each aMailer As Customer.USMailerIDInfo In varMailerID
                If Not lstUSPSMailerIDList.Items.Contains(aMailer.ToString) Then
                    lstUSPSMailerIDList.Items.Add(aMailer.ToString)
                End If
            Next
            Dim varPAFList = editCustomer.GetUSPSPAFIDList(settingFile)
            lstUSPSPAFList.Items.Clear()
            For Each aMailer As String In varPAFList
                If Not lstUSPSPAFList.Items.Contains(aMailer) Then
                    lstUSPSPAFList.Items.Add(aMailer)
                End If
            Next
            ' Older data may be readable, but is not synchronized. Attempt to do it.
            If lstPermitNumbers.Items.Count <> varPermits.Length OrElse lstUSPSPAFList.Items.Count <> varPAFList.Length OrElse lstUSPSMailerIDList.Items.Count <> varMailerID.Length Then
                editCustomer.UpdateCustomer
            End If

            txtPAFContactName.Text = ""
            txtPAFContactTitle.Text = ""
            txtPAFContactEmail.Text = ""
            txtPAFContactPhone.Text = ""
            txtParentCompany.Text = ""
            txtMarketinDBACompany.Text = ""
            txtCompanyWebsite.Text = ""
            cmbPAFMailerID.Items.Clear()
            ' ArrayList.Adapter wraps the list box items so ToArray can copy them; the PAF combo
            ' boxes get the de-duplicated entries.
            cmbPAFMailerID.Items.AddRange(ArrayList.Adapter(lstUSPSMailerIDList.Items).ToArray)
            cmbPAFPermit.Items.Clear()
            cmbPAFPermit.Items.AddRange(ArrayList.Adapter(lstPermitNumbers.Items).ToArray)
            txtNAICSnumber.Text = ""
        End Using
    End Sub


    Private Sub SaveToCustomer()
        editCustomer.jsonCustomer.customername = txtBehalfCustomerName.Text
        editCustomer.jsonCustomer.address = txtAddress.Text
        editCustomer.jsonCustomer.city = txtCustCity.Text
        editCustomer.jsonCustomer.prov = txtProvState.Text
        editCustomer.jsonCustomer.pc = txtPCZip.Text
        ' Text starting with "-" is replaced by the first country before it is stored.
        If cmbCountries.Text.StartsWith("-") Then
            cmbCountries.SelectedIndex = 0
        End If
        editCustomer.jsonCustomer.country = cmbCountries.Text
        editCustomer.jsonCustomer.email = txtCustEmail.Text

        editCustomer.jsonCustomer.contactname = txtContactName.Text
        editCustomer.jsonCustomer.telephonenum = txtContactPhone.Text
        If chkInternational.Checked Then
            ' Puts back the "i" marker that LoadAllValues strips off.
            editCustomer.jsonCustomer.telephonenum = "i" & editCustomer.jsonCustomer.telephonenum
        End If
        ' The contact fields are saved before the CPC numbers are set. A second UpdateCustomer
        ' after the ID and lists below stores the rest.
        editCustomer.UpdateCustomer
        editCustomer.SetCPCNumber(txtCPCAccountNumber.Text)
        editCustomer.SetCPPublicationNumber(txtCPCContractNumber.Text)

        editCustomer.jsonCustomer.tousid = txtTermsOfUseID.Text
        ' We do not need to save the UseID Expiry date, it is looked up each time.

        For Each aPermit As Customer.USPermitInfo In lstPermitNumbers.Items
            ' Each list entry is assigned back to the customer. Mailer IDs are rebuilt from the
            ' string form shown in the list.
            editCustomer.USPermit = aPermit
        Next
        For Each aMailer As String In lstUSPSMailerIDList.Items
            editCustomer.USMailerID = New Customer.USMailerIDInfo(aMailer)
        Next
        For Each aPAFID As String In lstUSPSPAFList.Items
            editCustomer.AddUSPSPAFID(aPAFID)
        Next
        editCustomer.UpdateCustomer()
        ' Runs after the final update so it sees the saved values.
        editCustomer.SynchronizeEnvset
    End Sub


    Private Sub CmdAddPermitNumber_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAddPermitNumber.Click
        Dim permitInfo As Customer.USPermitInfo
		' Only the trimmed length is checked, 5 or 9 characters; digits are not checked.
		If txtPermitZip.Text.Trim.Length <> 5 AndAlso txtPermitZip.Text.Trim.Length <> 9 Then
			modIAddressMessage.MsgBox(Lt("Permit zipcode must be 5 or 9 digits."), MsgBoxStyle.Information, Text)
			Exit Sub
		End If
		' A permit number already listed (trimmed, case-insensitive) just clears the inputs
		' without adding anything.
		For Each permitInfo In lstPermitNumbers.Items
			If permitInfo.PermitNumber.Trim = txtUSPSPermitNumber.Text.Trim Then
				txtUSPSPermitNumber.Text = String.Empty
				txtPermitZip.Text = String.Empty
				Exit Sub
			End If
		Next
		' The permit is stored on the customer at once. The list gets the value read back from
		' editCustomer.USPermit.
		editCustomer.USPermit = New Customer.USPermitInfo(txtUSPSPermitNumber.Text.Trim, txtPermitZip.Text.Trim)
		lstPermitNumbers.Items.Add(editCustomer.USPermit)
		txtUSPSPermitNumber.Text = String.Empty
		txtPermitZip.Text = String.Empty
    End Sub

    Private Sub CmdRemovePermitNumber_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRemovePermitNumber.Click
        ' Runs from the last selected index down, because each removal shrinks SelectedItems and
        ' would shift the later indexes.
        For V = (lstPermitNumbers.SelectedItems.Count - 1) To 0 Step -1
            editCustomer.DeleteUSPSPermitNumber(DirectCast(lstPermitNumbers.SelectedItems(V), Customer.USPermitInfo))
            lstPermitNumbers.Items.Remove(lstPermitNumbers.SelectedItems(V))
        Next
    End Sub

    Private Sub CmdAddMid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAddMid.Click
		' Or evaluates both tests. Either field being empty stops the add.
		If txtUSPSMailerID.Text = "" Or txtUSPSCRID.Text = "" Then
			IAddressMessage(Nothing, modIAddressMessage.MessageType.mtInformation, Lt("A CRID and Mailer ID must be entered."), Lt("Missing Information"))
			Exit Sub
		ElseIf Not IsNumeric(txtUSPSMailerID.Text) Then
			IAddressMessage(Nothing, modIAddressMessage.MessageType.mtInformation, Lt("Mailer ID must be numeric."), Lt("Type Mismatch"))
			Exit Sub
		ElseIf txtUSPSMailerID.Text.Length <> 9 And txtUSPSMailerID.Text.Length <> 6 Then
			IAddressMessage(Nothing, modIAddressMessage.MessageType.mtInformation, Lt("Mailer ID must be 6 or 9 digits in length."), Lt("Invalid MailerID"))
			Exit Sub
		Else
			For Each item In lstUSPSMailerIDList.Items
				' The duplicate test compares against "MailerID-CRID". For example, mailer 123456
				' and CRID 789 are compared to "123456-789". The constructor takes the CRID first.
				If Trim(item) = Trim(txtUSPSMailerID.Text) & "-" & Trim(txtUSPSCRID.Text) Then
					txtUSPSMailerID.Text = ""
					txtUSPSCRID.Text = ""
					Exit Sub
				End If
			Next
			editCustomer.USMailerID = New Customer.USMailerIDInfo(txtUSPSCRID.Text.Trim, txtUSPSMailerID.Text.Trim)
			lstUSPSMailerIDList.Items.Add(editCustomer.USMailerID.ToString)
			txtUSPSMailerID.Text = String.Empty
			txtUSPSCRID.Text = String.Empty
			Exit Sub
		End If
    End Sub

    Private Sub CmdRemoveMid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRemoveMid.Click
        For V = (lstUSPSMailerIDList.SelectedItems.Count - 1) To 0 Step -1
            ' The list holds strings, so the info object is rebuilt from the selected text for
            ' deletion.
            editCustomer.DeleteUSPSMailerID(New Customer.USMailerIDInfo(lstUSPSMailerIDList.SelectedItems(V).ToString))
            lstUSPSMailerIDList.Items.Remove(lstUSPSMailerIDList.SelectedItems(V))
        Next
    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' AndAlso runs the slower address check only after the ID checks pass. cancelled is
        ' cleared before Close so ViewCustomer saves.
        If CheckForValidIDS() AndAlso DoValidationCheck() Then
            cancelled = False
            Me.Close()
        End If
    End Sub

    Private Function CheckForValidIDS() As Boolean
        If String.IsNullOrWhiteSpace(txtBehalfCustomerName.Text) Then
            modIAddressMessage.MsgBox(Lt("A customer name is required."), MsgBoxStyle.Information, "iAddress™")
            Return False
        End If
        ' A new customer may not reuse an existing name. An existing customer may not change its
        ' name, compared case-insensitively.
        If editCustomer.WLCustomerID Is Nothing Then
            Dim existingCustomer = New Customer
            If existingCustomer.SetCustomerByCustomerName(txtBehalfCustomerName.Text) Then
                modIAddressMessage.MsgBox(Lt("Customer by this name already exists."), MsgBoxStyle.Information, "iAddress™")
                Return False
            End If
        Else
            If txtBehalfCustomerName.Text <> editCustomer.jsonCustomer.customername Then
                modIAddressMessage.MsgBox(Lt("Cannot change customer name while editing."), MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            End If
        End If
		' The Canada Post number must be blank or exactly 7 characters.
		If txtCPCAccountNumber.Text.Length <> 7 AndAlso Not String.IsNullOrWhiteSpace(txtCPCAccountNumber.Text) Then
			modIAddressMessage.MsgBox(Lt("The Canada Post Customer Number is not the correct length."), MsgBoxStyle.Information, Lt("Invalid Canada Post Customer Number"))
			Return False
		End If
		' IDs longer than 2 characters are uppercased in the box and must start with SP or EU; Mid
		' is 1-based. For example, "sp12345678" becomes "SP12345678", but at 10 characters it
		' fails the 11-character rule below unless it is one of the listed exceptions.
		If txtTermsOfUseID.Text.Length > 2 Then
			txtTermsOfUseID.Text = txtTermsOfUseID.Text.ToUpper
			If Mid(txtTermsOfUseID.Text, 1, 2) <> "SP" And Mid(txtTermsOfUseID.Text, 1, 2) <> "EU" Then
				modIAddressMessage.MsgBox(Lt("The terms of use ID is not a valid format."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
				Return False
			ElseIf (Not String.IsNullOrWhiteSpace(txtTermsOfUseID.Text) AndAlso txtTermsOfUseID.Text.Length <> 11 AndAlso txtTermsOfUseID.Text <> "SPDEMO" AndAlso txtTermsOfUseID.Text <> "EUDEMO" AndAlso Not txtTermsOfUseID.Text.ToUpper.Equals("SP000000000")) And Not txtTermsOfUseID.Text.ToUpper.Equals("EU000000000") Then
                modIAddressMessage.MsgBox(Lt("The terms of use ID should be ""EU"" or ""SP"" followed by 9 digits."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                Return False
			ElseIf txtTermsOfUseID.Text.StartsWith("EU") AndAlso editCustomer.jsonCustomer.type = "I" Then
                If Customer.GetAllCustomerOfCustomer.Length > 0 Then
                    modIAddressMessage.MsgBox(Lt("An End User terms of use ID cannot be used if you provide services to customers.") & Environment.NewLine & Lt("Please obtain a Service Provider ID and create a separate customer entry for your End User ID."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                    Return False
                End If
            ElseIf txtTermsOfUseID.Text.StartsWith("EU") OrElse editCustomer.jsonCustomer.type = "I" Then
                ' An end user with not customers, or a seller with any terms of use
            Else
                modIAddressMessage.MsgBox(Lt("A customer must have an end user terms of use id."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
                Return False
            End If
		ElseIf Not String.IsNullOrWhiteSpace(txtTermsOfUseID.Text) Then
			modIAddressMessage.MsgBox(Lt("The terms of use user ID is not a valid format."), MsgBoxStyle.Information, Lt("Invalid Terms of Use ID"))
			Return False
		End If
        Return True
    End Function

    Private Sub CmdBCG_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBCG.Click
        ' Opens the USPS gateway in the browser after passing the address through Le.
        LaunchBrowser(Le("https://gateway.usps.com"))

    End Sub

    Private Sub ChkPAFSameAsCustomer_CheckedChanged(sender As Object, e As EventArgs) Handles chkPAFSameAsCustomer.CheckedChanged
        ' Copies the contact fields on every toggle, both when the box is checked and when it is
        ' unchecked.
        txtPAFContactName.Text = txtContactName.Text
        txtPAFContactTitle.Text = txtContactTitle.Text
        txtPAFContactEmail.Text = txtContactEmail.Text
        txtPAFContactPhone.Text = txtContactPhone.Text

    End Sub


    Private Sub CmdAddPAF_Click(sender As Object, e As EventArgs) Handles cmdAddPAF.Click
        ' A trimmed PAF ID already in the list just clears the input.
        For Each item In lstUSPSPAFList.Items
            If Trim(item) = Trim(txtUSPSPAF.Text) Then
                txtUSPSPAF.Text = ""
                Exit Sub
            End If
        Next
        ' Stored on the customer at once, as well as in the list.
        editCustomer.AddUSPSPAFID(Trim(txtUSPSPAF.Text))
        lstUSPSPAFList.Items.Add(Trim(txtUSPSPAF.Text))
        txtUSPSPAF.Text = ""
    End Sub

    Private Sub CmdRemovePAF_Click(sender As Object, e As EventArgs) Handles cmdRemovePAF.Click
        For V = (lstUSPSPAFList.SelectedItems.Count - 1) To 0 Step -1
            editCustomer.DeleteUSPSPAFID(lstUSPSPAFList.SelectedItems(V).ToString)
            lstUSPSPAFList.Items.Remove(lstUSPSPAFList.SelectedItems(V))
        Next
    End Sub

    Private Sub CmdCreatePAF_Click(sender As Object, e As EventArgs) Handles cmdCreatePAF.Click
        ' Passes this form and the customer being edited to CreateNewPAFCustomer.
        CreateNewPAFCustomer(Me, editCustomer)
    End Sub

    Private Sub FormCustomerAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' UpdateCaptions runs before the tab removal. RemoveAt(2) drops the third tab page, so it
        ' depends on the designer's tab order.
        UpdateCaptions(Me)
        ' Do not display the PAF tab in this release.
        tabCustomerInformation.TabPages.RemoveAt(2)

	End Sub

	Private Sub chkInternational_CheckedChanged(sender As Object, e As EventArgs) Handles chkInternational.CheckedChanged
		' Only the mask changes here; the text already typed is kept.
		If chkInternational.Checked Then
			txtContactPhone.Mask = ""
		Else
			txtContactPhone.Mask = telephoneMask
		End If
	End Sub

	Private Sub cmdCheckExpiry_Click(sender As Object, e As EventArgs) Handles cmdCheckExpiry.Click
		' StartsWith is case-sensitive regardless of Option Compare. Any result not starting with
		' "F" marks the ID as active and synchronizes first.
		If CheckEUTOUS(txtTermsOfUseID.Text).StartsWith("F") Then
			txtTermsOfUseIDExpiry.Text = "Inactive"
		Else
			editCustomer.SynchronizeEnvset()
			txtTermsOfUseIDExpiry.Text = "Active"
		End If
	End Sub
End Class
