' Handles the OK press and the country layout of the address column-mapping form. OK_Click checks
' the columns picked in the LstOptions lists and copies them into the newest InputFileOptions
' entry. It then builds the job database through CreateDBV5, records the merged file and closes
' the form. The three country radio handlers and SetupSelectAddressScreen share the runningSetup
' flag, so setting a radio during setup re-enters the handler but not the setup. Option Compare
' Text makes every string = and <> in this file case-insensitive, so "city" matches "CITY".
Option Compare Text

Partial Friend Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button click proc
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK.Click

        Dim msg As String
        Dim fld As Integer
        Dim addFieldPos As Integer


        ' The stopwatch times the whole click for the stopwatch log. The early Exit Sub paths skip
        ' the exit log line, though the Finally block still restores the cursor.
        FileLog(LOG_FILE_STOPWATCH, "Enter FrmSelectAddress2.OK_Click")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        sw.Reset()
        sw.Start()
        Try

            Me.Cursor = Cursors.WaitCursor
            'reset dont save options

            If CheckDups() Then
                Exit Sub
            End If

            ' need to make sure have a zip or postal code or pc list checked..

            If LstOptions(9).Text.Trim.Length = 0 And (Not chkOneField.Checked) And (Not chkPCList.Checked) Then
                If optUS.Checked Then
                    msg = Lt("Warning") & Le(": ") & Lt("No zipcode field has been mapped.") & Environment.NewLine & Environment.NewLine & Lt("Would you like to continue without a zipcode field mapped?")
                Else
                    msg = Lt("Warning") & Le(": ") & Lt("No postal code field has been mapped.") & Environment.NewLine & Environment.NewLine & Lt("Would you like to continue without a Postal code field mapped?")
                End If
                If vbNo = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, msg, Lt("Warning")) Then
                    Exit Sub
                End If
            End If


            ' The form stays disabled while the database is built. Every failure path below sets
            ' Enabled back to True before leaving, unless it closes the form.
            Me.Enabled = False

            ' addressFields is rebuilt from scratch on each press, one tab-terminated entry per
            ' list from 0 to 27.
            ImpFile.addressFields = ""

            ' The preview scroller is reset to the first record before the mapping is read.
            DBScroll.Value = 0
            flipbit = True
            DBScroll_Change(0)

            ' A customer picked in the combo is stored on mailOnBeHalf. SetRecordSet is called
            ' with -1 after the name is set.
            If cmbCustomer.SelectedIndex >= 0 Then
                ImpFile.mailOnBeHalf.CustomerName = cmbCustomer.Items(cmbCustomer.SelectedIndex).ToString
                ImpFile.mailOnBeHalf.SetRecordSet(-1)
            End If

            ' An unmapped list adds "*" and a tab. A mapped one adds its Listname code, but
            ' Listname only knows indexes 0 to 10, so a mapped list from 11 to 27 adds just a tab.
            For fld = 0 To 27 'need the extra one for sort order
                If LstOptions(fld).Text = "" Then
                    ImpFile.addressFields = ImpFile.addressFields & "*" & vbTab
                Else
                    ImpFile.addressFields = ImpFile.addressFields & Listname(fld) & vbTab
                End If

                'Get rid of everything up to the tab
                'This section assumes that the tab is hidden between the actual text and the following spaces.
                If LstOptions(fld).Text <> "" Then
                    ' InStr is 1-based and returns 0 when there is no tab. For "ab" & tab & "cd"
                    ' (length 5, tab at 3), Right(text, 5 - 3) keeps "cd". With no tab the whole
                    ' text is kept, trimmed.
                    addFieldPos = InStr(LstOptions(fld).Text, Chr(9), CompareMethod.Text)
                    LstOptions(fld).Text = Trim(Microsoft.VisualBasic.Right(LstOptions(fld).Text, Len(LstOptions(fld).Text) - addFieldPos))
                End If
            Next fld

            'validation
            For fld = 0 To 9 'ignore sorts
                ' Only fields 2, 3, 4, 6 and 9 can block OK here. The other empty lists from 0 to
                ' 9 are allowed.
                If LstOptions(fld).Text = "" Then
                    msg = ""
                    Select Case fld
                        Case 2 'City
                            msg = Lt("You have not included a required field.")
                        Case 3 'Province
                            If chkOneField.CheckState = CheckState.Unchecked _
                               And chkCityProv.CheckState = CheckState.Unchecked _
                               And chkPCList.CheckState = CheckState.Unchecked Then
                                msg = Lt("You have not included a required field.")
                            End If
                        ' The street field (4) may be empty only if ADD2 (1) is mapped, or if a
                        ' postal code list is in use.
                        Case 4 'ADD
                            If chkPCList.CheckState = CheckState.Unchecked Then
                                If LstOptions(1).Text = "" Then
                                    msg = Lt("You have not included a required field.")
                                End If
                            End If
                        ' An empty last name (6) is only an error when a first name (5) has been
                        ' mapped.
                        Case 6 'LNAME
                            If LstOptions(5).Text <> "" Then
                                'Check FNAME field
                                msg = Lt("You can not include a First name without a Last name.")
                            End If
                        ' The postal code is required unless one combined field or a postal code
                        ' list supplies it.
                        Case 9 'PC
                            If chkOneField.CheckState = CheckState.Unchecked _
                               And chkPCList.CheckState = CheckState.Unchecked Then
                                msg = Lt("You have not included a required field.")
                            End If
                    End Select
                    If msg <> "" Then
                        Me.Enabled = True
                        MsgBox(msg, MsgBoxStyle.Exclamation, Lt("Missing Field"))
                        Exit Sub
                    End If
                End If
            Next fld

            picFlag.Visible = False

            ' The options object is the last element of ImpFile.inputFileOptions. It is added to
            ' that list again after CreateDBV5 succeeds.
            Dim fileOptions As InputFileOptions = ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0))

            ImpFile.JOBNAME = txtJobName.Text
            'Set all input fields piped so that if the user uses the dontExpandAddresFields then
            'we can still get the original text in the add1, add2, city, prov, pc, lang, country fields.            
            Dim s As String
            ' Every input column name, each followed by "|"; items "A" and "B" give "A|B|". The
            ' text is rebuilt on each OK press.
            fileOptions.allInputFieldsPiped = ""
            For Each s In LstOptions(0).Items
                fileOptions.allInputFieldsPiped &= s & "|"
            Next

            ' String.StartsWith is case-sensitive and is not changed by Option Compare Text. An
            ' empty ODBC string is passed for any other connection.
            If m_sConnect.StartsWith("ODBC") OrElse m_sConnect.StartsWith("DSN=") Then
                fileOptions.SetODBC(m_sConnect)
            Else
                fileOptions.SetODBC("")
            End If

            fileOptions.isHeaderRow = chkFirstLineHeader.Checked
            fileOptions.allFieldsAsText = (chkLoadAllText.Checked)
            fileOptions.PC_List = chkPCList.Checked

            fileOptions.add1Column = LstOptions(4).Text
            fileOptions.add2Column = LstOptions(1).Text
            fileOptions.cityColumn = LstOptions(2).Text


            ' Only one layout is written. One field puts the city list (2) into the combined
            ' city/province/postal column. City-province puts it into the city-province column
            ' plus the postal list (9). Otherwise province (3) and postal (9) are written
            ' separately.
            If chkOneField.CheckState = CheckState.Checked Then
                fileOptions.cityProvincePcColumn = LstOptions(2).Text
            ElseIf chkCityProv.CheckState = CheckState.Checked Then
                fileOptions.cityProvinceColumn = LstOptions(2).Text
                fileOptions.postalCodeColumn = LstOptions(9).Text
            Else
                fileOptions.provinceColumn = LstOptions(3).Text
                fileOptions.postalCodeColumn = LstOptions(9).Text
            End If

            fileOptions.fNameColumn = LstOptions(5).Text
            fileOptions.lNameColumn = LstOptions(6).Text
            fileOptions.name1Column = LstOptions(7).Text
            fileOptions.name2Column = LstOptions(8).Text
            ' List 0 feeds name3, matching LookupName where 0 is NAME3.
            fileOptions.name3Column = LstOptions(0).Text
            fileOptions.languageColumn = LstOptions(10).Text
            fileOptions.countryColumn = LstOptions(11).Text
            fileOptions.bagBunColumn = LstOptions(12).Text
            fileOptions.dmcColumn = LstOptions(13).Text
            fileOptions.US_DeliveryPoint = LstOptions(14).Text
            fileOptions.US_CarrierRoute = LstOptions(15).Text
            fileOptions.US_ZipPlus4 = LstOptions(16).Text
            fileOptions.US_FirmName = LstOptions(17).Text
            fileOptions.US_Urbanization = LstOptions(18).Text
            fileOptions.US_ELOT = LstOptions(19).Text
            fileOptions.US_Walk = LstOptions(20).Text
            fileOptions.US_Weight_Oz = LstOptions(21).Text
            fileOptions.US_Thickness_In = LstOptions(22).Text
            fileOptions.US_ResBus = LstOptions(23).Text
            fileOptions.CA_Thickness_mm = LstOptions(24).Text
            fileOptions.CA_Weight_g = LstOptions(25).Text
            fileOptions.US_CountyCode = LstOptions(26).Text
            fileOptions.US_FirmCount = LstOptions(27).Text

            ' If none of the three radios is checked, country keeps whatever value the options
            ' object already held.
            If optCA.Checked = True Then
                fileOptions.country = "CA_DB"
            ElseIf optUS.Checked = True Then
                fileOptions.country = "US_DB"
            ElseIf optInternational.Checked = True Then
                fileOptions.country = "INT_DB"
            End If


            ' The English and French symbols are only copied when a language column has been
            ' mapped.
            If String.IsNullOrEmpty(_lstoptions_10.Text) = False Then ' Language
                fileOptions.englishSymbol = txtEnglish.Text
                fileOptions.frenchSymbol = txtFrench.Text
            End If

            ' currentCountryMode is only updated when MergeFlag is False.
            If MergeFlag = False Then
                If optCA.Checked Then
                    ImpFile.currentCountryMode = "CA_DB"
                End If
                If optUS.Checked Then
                    ImpFile.currentCountryMode = "US_DB"
                End If
                If optInternational.Checked Then
                    ImpFile.currentCountryMode = "INT_DB"
                End If
            End If

            ' dontExpandFields is only ever cleared here. An unchecked box leaves the value the
            ' options object already had.
            If chkExpandAddressFields.Checked Then
                fileOptions.dontExpandFields = False
            End If

            ' On failure with no temp database, the job is cancelled, setup is rerun and the form
            ' closes. If a temp database exists, the form is re-enabled so the user can adjust the
            ' mapping.
            If CreateDBV5(fileOptions) = False Then

                If ImpFile.DbTemp Is Nothing Then
                    DoCancel()
                    Setup_Before_Job()
                    Me.Close()
                Else
                    Me.Enabled = True
                End If
                Exit Sub
            End If

            ' The input file and its options are recorded only after CreateDBV5 succeeds, so a
            ' failed build adds nothing to either list.
            ImpFile.mergedFiles.Add(fileOptions.InputFile)
            ImpFile.inputFileOptions.Add(fileOptions)

            'Auto add seed records to the input file selected by the users
            If txtSeedRecords.Text <> "" Then
                AddAllSeedRecords(Me, txtSeedRecords.Text)
            End If

            ' SetAddAllSeedRecords is called on every successful press, even when the seed text is
            ' empty.
            SetAddAllSeedRecords(txtSeedRecords.Text)

            Option_Reset = False

            Me.Enabled = True

            ' The merge table is written from the full mergedFiles list into the temp database.
            WriteMergeFileTable(ImpFile.DbTemp, ImpFile.mergedFiles)

            ' The comparison is case-insensitive, so "stop" also keeps the form open without
            ' marking the job as loaded.
            If txtinfo.Text <> "STOP" Then
                ' OK, now system is set up with merges and everything...

                ImpFile.jobLoaded = True
                ' fieldCount is the highest field index of Rstemp, one less than its field count.
                ImpFile.fieldCount = ImpFile.Rstemp.Fields.Count - 1


                ' The OEM-to-Windows conversion runs only on the last merged file, with the
                ' progress shape shown for its duration.
                If optDos.Checked = True Then
                    frmborder.Visible = True
                    shpprogress.Visible = True

                    ChangeOEMTOWindows(ImpFile.mergedFiles.GetLastMergeID, shpprogress)

                    frmborder.Visible = False
                    shpprogress.Visible = False
                End If

                ' Both flags are set before Me.Close, so they already hold the OK result when the
                ' form closes.
                cancelled = False
                okHit = True

                Me.Close()


            End If
        Catch ex As Exception
            ' The form is re-enabled before the error is reported, so the user can retry.
            Me.Enabled = True
            GenericException(ex, Le("IADD:2041"), "")

        Finally
            ' The cursor is reset on the main menu form as well as this one, whatever path left
            ' the Try.
            Me.Cursor = Cursors.Default
            GetFormMainMenu.Cursor = Cursors.Default

        End Try
        sw.Stop()
        FileLog(LOG_FILE_STOPWATCH, "Exit FormSelectAddress2.OK_CLICK: " & sw.Elapsed.ToString)
    End Sub
    ''' <summary>
    ''' Maps list indexes 0 to 27 to field codes in the same order that OK_Click uses to fill the
    ''' options. Any other index returns an empty string.
    ''' </summary>
    Private Function LookupName(ByVal fieldNumber As Integer) As String
        Dim fieldCompare As String = ""
        Select Case fieldNumber
            Case 0
                fieldCompare = "NAME3"
            Case 1
                fieldCompare = "ADD2"
            Case 2
                fieldCompare = "CITY"
            Case 3
                fieldCompare = "PROV"
            Case 4
                fieldCompare = "ADD"
            Case 5
                fieldCompare = "FNAM"
            Case 6
                fieldCompare = "LNAM"
            Case 7
                fieldCompare = "NAME1"
            Case 8
                fieldCompare = "NAME2"
            Case 9
                fieldCompare = "PC"
            Case 10
                fieldCompare = "USER_LANG"
            Case 11
                fieldCompare = "COUNTRY"
            Case 12
                fieldCompare = "BAGBUN"
            Case 13
                fieldCompare = "DMC"
            Case 14
                fieldCompare = "DELIVERY_POINT"
            Case 15
                fieldCompare = "CARRIER_ROUTE"
            Case 16
                fieldCompare = "ZIP_4"
            Case 17
                fieldCompare = "FIRM_NAME"
            Case 18
                fieldCompare = "URBANIZATION"
            Case 19
                fieldCompare = "ELOT"
            Case 20
                fieldCompare = "WALK"
            Case 21
                fieldCompare = "US_WEIGHT_OZ"
            Case 22
                fieldCompare = "US_THICKNESS_IN"
            Case 23
                fieldCompare = "RESBUS"
            Case 24
                fieldCompare = "CA_THICKNESS_MM"
            Case 25
                fieldCompare = "CA_WEIGHT_G"
            Case 26
                fieldCompare = "COUNTY_CODE"
            Case 27
                fieldCompare = "FLGFIRMCOUNT"
        End Select
        Return fieldCompare
    End Function
    ''' <summary>
    ''' Uses the same codes as LookupName but only for 0 to 10; every other index returns "". num is
    ''' passed ByRef but is never changed.
    ''' </summary>
    Function Listname(ByRef num As Integer) As String
        Dim strListname As String
        strListname = ""
        Select Case num
            Case 0
                strListname = "NAME3"
            Case 1
                strListname = "ADD2"
            Case 2
                strListname = "CITY"
            Case 3
                strListname = "PROV"
            Case 4
                strListname = "ADD"
            Case 5
                strListname = "FNAM"
            Case 6
                strListname = "LNAM"
            Case 7
                strListname = "NAME1"
            Case 8
                strListname = "NAME2"
            Case 9
                strListname = "PC"
            Case 10
                strListname = "USER_LANG"
        End Select
        Listname = strListname
    End Function
    ''' <summary>
    ''' Return True if duplicate names found in drop down lists
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CheckDups() As Boolean
        ' Each ordered pair of the 28 lists is compared after removing brackets and trimming, so
        ' "[City]" and "city " match. The first pair found stops the search. Its first index is
        ' the lowest one that has any duplicate, so the list cleared (wFld2) is always the later
        ' of the two.
        Dim wFld1 As Short
        Dim wFld2 As Short
        Dim found As Boolean
        found = False
        For wFld1 = 0 To 27
            For wFld2 = 0 To 27
                If wFld1 <> wFld2 Then
                    ' Only the text of wFld1 is checked for blanks, which is enough to skip pairs
                    ' of empty lists. Clearing entries and entriesMerged at the same index keeps
                    ' them in step with the blanked list.
                    If (LstOptions(wFld1).Text.Replace("[", "").Replace("]", "").Trim = LstOptions(wFld2).Text.Replace("[", "").Replace("]", "").Trim) And
                      Not (String.IsNullOrWhiteSpace(LstOptions(wFld1).Text)) Then
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Two fields cannot hold the same data."), Lt("Invalid Selection"))
                        LstOptions(wFld2).Text = ""
                        entries(wFld2) = -1
                        entriesMerged(wFld2) = ""
                        found = True
                        Return True
                    End If
                End If
            Next
        Next wFld1
        Return found
    End Function

    Private Sub OptCA_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCA.CheckedChanged
        ' CheckedChanged also fires when a radio is unchecked, so only the newly checked radio
        ' does the layout.
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            ' When SetupSelectAddressScreen sets radios, it re-enters these handlers. The
            ' runningSetup flag makes the nested call return at once, so only the visibility and
            ' label lines below run again.
            SetupSelectAddressScreen("CA_DB")
            FrameFirmNameUrnab.Visible = False
            FrameLanguage.Visible = True
            frameUSOnlyColumns.Visible = False
            frameCAVariableWidth.Visible = True
            pnlUSVariableWidth.Visible = False
            lblPCode.Text = Lt("Postal Code")
            lblProv.Text = Lt("Province")
            Label10.Text = Lt("(Canada, CAN, CA)")
            ' New Font objects are built from the current fonts, so only the bold style changes
            ' between the three radios.
            optCA.Font = New System.Drawing.Font(optCA.Font, FontStyle.Bold)
            optUS.Font = New System.Drawing.Font(optUS.Font, FontStyle.Regular)
            optInternational.Font = New System.Drawing.Font(optInternational.Font, FontStyle.Regular)
        End If
    End Sub

    Private Sub OptUS_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optUS.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            SetupSelectAddressScreen("US_DB")
            FrameFirmNameUrnab.Visible = True
            FrameLanguage.Visible = False
            frameUSOnlyColumns.Visible = True
            pnlUSVariableWidth.Visible = True
            frameCAVariableWidth.Visible = False

            frameBagBunDMC.Visible = False
            ' The US layout hides the BAGBUN/DMC frame and shows the US-only columns.
            lblPCode.Text = "Zipcode"
            lblProv.Text = Lt("State")
            Label10.Text = Lt("(United States, USA, US, États-Unis, É-U)")
            optUS.Font = New System.Drawing.Font(optUS.Font, FontStyle.Bold)
            optCA.Font = New System.Drawing.Font(optCA.Font, FontStyle.Regular)
            optInternational.Font = New System.Drawing.Font(optInternational.Font, FontStyle.Regular)
        End If
    End Sub
    Private Sub optInternational_CheckedChanged(sender As Object, e As EventArgs) Handles optInternational.CheckedChanged
        If CType(sender, System.Windows.Forms.RadioButton).Checked Then
            SetupSelectAddressScreen("INT_DB")
            FrameFirmNameUrnab.Visible = False
            FrameLanguage.Visible = True
            frameUSOnlyColumns.Visible = False
            frameCAVariableWidth.Visible = False
            pnlUSVariableWidth.Visible = False
            lblPCode.Text = Lt("Postal Code")
            lblProv.Text = Lt("Province")
            ' The international layout shows no country-name hint.
            Label10.Text = Lt("")
            optCA.Font = New System.Drawing.Font(optCA.Font, FontStyle.Regular)
            optUS.Font = New System.Drawing.Font(optUS.Font, FontStyle.Regular)
            optInternational.Font = New System.Drawing.Font(optInternational.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub TxtEnglish_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEnglish.Enter
        ' Selecting all the text on focus lets typing replace the whole value.
        txtEnglish.SelectionStart = 0
        txtEnglish.SelectionLength = Len(txtEnglish.Text)
    End Sub
    Private Sub TxtFrench_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFrench.Enter
        txtFrench.SelectionStart = 0
        txtFrench.SelectionLength = Len(txtFrench.Text)
    End Sub
    Private Sub TxtJobName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtJobName.Enter
        txtJobName.SelectionStart = 0
        txtJobName.SelectionLength = Len(txtJobName.Text)
    End Sub
    '********************************************************************
    '*
    '* Module Name: ValidateTemplate
    '*
    '* Purpose: To verify that the field that is stored in the user template
    '*          does still exist in the new database.
    '*
    '********************************************************************
    Private Function ValidateTemplate(ByRef txt As String) As Boolean
        Dim x As Integer

        Dim ValidateTemplateRet As Boolean = False
        txt = Trim(txt)
        For x = 0 To ImpFile.Rstemp.Fields.Count - 1
            If ImpFile.Rstemp.Fields(x).Name = txt Then
                ValidateTemplateRet = True
                Exit For
            End If
        Next x
        Return ValidateTemplateRet

    End Function
    ''' <summary>
    ''' Stores value at the given index of QueryString. No bounds check is done here.
    ''' </summary>
    Public Sub PopulateQueryString(ByRef position As Short, ByRef value As String)
        QueryString(position) = value
    End Sub
    ''' <summary>
    ''' Returns the index of the first item in list 0 whose text matches, ignoring case. No match
    ''' also returns 0, the same as a match on the first item.
    ''' </summary>
    Private Function PositionInList(ByVal itemValue As String) As Integer
        Dim i As Integer

        For i = 0 To LstOptions(0).Items.Count - 1
            If itemValue = LstOptions(0).Items(i).ToString Then
                Return i
            End If
        Next
        Return 0
    End Function

    Public Sub SetupSelectAddressScreen(ByRef DBType As String)

        ' This guard stops re-entry when the radios set below raise their CheckedChanged handlers,
        ' which call back into this method.
        If runningSetup = True Then
            Exit Sub
        End If
        Try
            runningSetup = True

            ' The Canadian layout is used when CA is asked for, or when there is neither a US nor
            ' an international product. Within it the radio follows subscriptions in the order CA,
            ' then US, then international, and defaults to CA. The rest of the branch lays out CA
            ' either way.
            If (DBType = "CA_DB") Or
           (Not Subscription.VerifyAnyUSDataProduct() And Not Subscription.VerifyAnyInternationalProduct()) Then


                ' The flag stays hidden if the resource is missing.
                picFlag.Image = CType(My.Resources.ResourceManager.GetObject("CAFlag"), System.Drawing.Image)
                picFlag.Visible = picFlag.Image IsNot Nothing

                If Subscription.VerifyAnyCADataProduct() = True Then
                    optCA.Checked = True
                    optUS.Checked = False
                    optInternational.Checked = False
                ElseIf Subscription.VerifyAnyUSDataProduct() Then
                    optCA.Checked = False
                    optUS.Checked = True
                    optInternational.Checked = False
                ElseIf Subscription.VerifyAnyInternationalProduct() Then
                    optCA.Checked = False
                    optUS.Checked = False
                    optInternational.Checked = True
                Else
                    optCA.Checked = True
                    optUS.Checked = False
                    optInternational.Checked = False
                End If

                optCA.Font = New System.Drawing.Font(optCA.Font, FontStyle.Bold)
                optUS.Font = New System.Drawing.Font(optUS.Font, FontStyle.Regular)
                optInternational.Font = New System.Drawing.Font(optInternational.Font, FontStyle.Regular)

                chkCityProv.Text = Lt("One Field: City Province")
                chkOneField.Text = Lt("One Field: City Province Postal / ZIP")
                chkPCList.Text = Lt("Postal Code List")

                frameBagBunDMC.Visible = True
                frameUSOnlyColumns.Visible = False
                pnlUSVariableWidth.Visible = False
                frameCAVariableWidth.Visible = True
                ' The BAGBUN and DMC lists (12 and 13) are shown only for fixed-length input.
                ' Otherwise they keep their current visibility.
                If ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0)).isFixedLength() = True Then
                    lblBagBun.Visible = True
                    lblDMC.Visible = True
                    If Not LstOptions Is Nothing Then
                        LstOptions(12).Visible = True
                        LstOptions(13).Visible = True
                    End If
                End If

            ElseIf DBType = "US_DB" Then

                picFlag.Image = CType(My.Resources.ResourceManager.GetObject("USFlag"), System.Drawing.Image)
                picFlag.Visible = picFlag.Image IsNot Nothing

                lblProv.Text = Lt("State")
                lblPCode.Text = Le("Zipcode")

                frameUSOnlyColumns.Visible = True
                pnlUSVariableWidth.Visible = True
                frameCAVariableWidth.Visible = False

                optCA.Checked = False
                optUS.Checked = True
                optInternational.Checked = False

                optCA.Font = New System.Drawing.Font(optCA.Font, FontStyle.Regular)
                optUS.Font = New System.Drawing.Font(optUS.Font, FontStyle.Bold)
                optInternational.Font = New System.Drawing.Font(optInternational.Font, FontStyle.Regular)

                chkCityProv.Text = Lt("One Field: City State")
                chkOneField.Text = Lt("One Field: City State Zipcode")
                chkPCList.Text = Lt("Zipcode List")


                ' For US data the BAGBUN and DMC labels and lists are always hidden, whatever the
                ' input format.
                frameBagBunDMC.Visible = False
                frameCAVariableWidth.Visible = False
                lblBagBun.Visible = False
                lblDMC.Visible = False
                LstOptions(12).Visible = False
                LstOptions(13).Visible = False

            ElseIf DBType = "INT_DB" Then

                picFlag.Image = CType(My.Resources.ResourceManager.GetObject("intFlag"), System.Drawing.Image)
                picFlag.Visible = picFlag.Image IsNot Nothing

                ' The international branch picks international, then US, and falls back to
                ' international when neither product exists.
                If Subscription.VerifyAnyInternationalProduct = True Then
                    optCA.Checked = False
                    optUS.Checked = False
                    optInternational.Checked = True
                ElseIf Subscription.VerifyAnyUSDataProduct = True Then
                    optCA.Checked = False
                    optUS.Checked = True
                    optInternational.Checked = False
                Else
                    optCA.Checked = False
                    optUS.Checked = False
                    optInternational.Checked = True
                End If

                optCA.Font = New System.Drawing.Font(optCA.Font, FontStyle.Regular)
                optUS.Font = New System.Drawing.Font(optUS.Font, FontStyle.Regular)
                optInternational.Font = New System.Drawing.Font(optInternational.Font, FontStyle.Bold)

                chkCityProv.Text = Lt("One Field: City Province")
                chkOneField.Text = Lt("One Field: City Province Postal / ZIP")
                chkPCList.Text = Lt("Postal Code List")

                frameBagBunDMC.Visible = True
                frameUSOnlyColumns.Visible = False
                pnlUSVariableWidth.Visible = False
                frameCAVariableWidth.Visible = True
                If ImpFile.inputFileOptions(ImpFile.inputFileOptions.GetUpperBound(0)).isFixedLength() = True Then
                    lblBagBun.Visible = True
                    lblDMC.Visible = True
                    LstOptions(12).Visible = True
                    LstOptions(13).Visible = True
                End If

            End If

            ' The handler of the first checked layout box is re-run, in the order one field,
            ' city-province, then postal list, so it can reapply its layout after the labels
            ' change. At most one of them is called.
            If chkOneField.Checked Then
                ChkOneField_CheckStateChanged(chkOneField, New EventArgs)
            ElseIf chkCityProv.Checked Then
                ChkCityProv_CheckStateChanged(chkCityProv, New EventArgs)
            ElseIf chkPCList.Checked Then
                ChkPCList_CheckStateChanged(chkPCList, New EventArgs)
            End If

        Finally
            ' Finally clears the guard even if setup throws, so later radio changes can run setup
            ' again.
            runningSetup = False


        End Try
    End Sub
    ''' <summary>
    ''' Splits "city province" text into its two parts and returns True only when a province is
    ''' found. When none is found, city gets the whole cleaned input and prov is empty.
    ''' </summary>
    Private Function CA_SplitCityProv(ByVal cityProv As String, ByRef city As String, ByRef prov As String) As Boolean

        cityProv = RemoveLeadingDelimiterCharatersAndNumbers(cityProv)

        ' Input that becomes empty after cleaning returns False with city and prov left unchanged.
        If Len(cityProv) = 0 Then
            Return False

        End If

        Dim loc As Integer
        Dim tmpStr As String

        tmpStr = cityProv
        prov = cityProv
        city = String.Empty

        ' split out city and prov
        loc = InStr(prov, Space(1), CompareMethod.Text)

        ' Words move to city one at a time until the remainder passes IsProvince. For "St Johns
        ' NL", " St" is moved first, then " Johns", leaving "NL". If IsProvince accepts "NL", the
        ' result is city "St Johns" and True. Substring(0, loc) includes the space, which Trim
        ' drops, and Mid from loc starts at that same space.
        Do While loc > 0 And Not IsProvince(prov)
            ' load the city name
            city = city & Space(1) & Trim(prov.Substring(0, loc))

            'load remainder into prov
            prov = Trim(Mid(prov, loc))

            loc = InStr(prov, Space(1), CompareMethod.Text)
        Loop

        ' A remainder that is still not a province, such as a single last word, is appended to
        ' city and prov becomes empty. The check below then returns False.
        If Not IsProvince(prov) Then
            city = city & Space(1) & Trim(prov)
            prov = String.Empty
        End If

        If String.IsNullOrWhiteSpace(prov) Then
            city = Trim(tmpStr)
            Return False

        Else

            city = Trim(city)
            Return True


        End If

    End Function

End Class
