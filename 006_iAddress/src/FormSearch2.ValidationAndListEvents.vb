' Validates the address typed into the form's boxes, reports the result through status labels and
' the shared validValue and isValidCorrect fields, and fills latitude and longitude from a
' postal-code geocode lookup. A grid double-click copies a street, city and postal-code row into
' the edit boxes, opening the street-number dialog when a number range does not settle the
' address. Load opens PostalDB and prepares the province and geocode controls, and FormClosed
' closes that database and saves the degree-format choice. The list and option handlers feed
' selections into the search boxes and restart the city timer. Option Compare Text makes the plain
' = and <> string tests here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CanPocadCLI4
Imports CanlcpCLI
Imports jobWiz64
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports ThoughtWorks.QRCode.Codec

Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Corrects the current box values and sets validValue to "U", "V", "C" or "G" from the first
    ''' character of the result. For "C" or "V" it may write the corrected parts back into the boxes
    ''' and then look up the geocode. In edit mode it first corrects both the edited address and the
    ''' row's original address under one fixed option set, and the two results decide PostalMatch.
    ''' </summary>
    Private Sub DoValidationCheck()

        Dim nutritionFacts As String = String.Empty
        Dim upsResult, postalResult As String
        Dim streetAddress, streetAddress2, city, provstate, postalcode As String
        Dim streetNum, unitNum, addTo, addFrom, RecID As String
        Dim prevValidValue As String
        Dim PostalMatch As Boolean
        ' row is Nothing when viewForm is Nothing or the grid has no current row, and then the
        ' edit-mode comparison is skipped.
        Dim row As DataGridViewRow = viewForm?.grdDataGrid.CurrentRow

        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            ' txtAdd is locked while the check runs and is unlocked again both on the normal exit
            ' and in Finally.
            txtAdd.Enabled = False

            streetAddress = txtAdd.Text
            streetAddress2 = txtAdd2.Text
            city = txtCity.Text
            provstate = txtProv.Text
            postalcode = txtPC.Text

            ' Keeps the status from before this check, so the mismatch branch can tell whether the
            ' record was already uncorrectable.
            prevValidValue = validValue

            ' Starts True, so in add mode or without a grid row any "C" or "V" result is accepted.
            PostalMatch = True

            If editMode AndAlso row IsNot Nothing Then
                ' The options object on ImpFile is shared, and the later correction uses the
                ' user's settings, so every field changed below is saved here and put back after
                ' the two comparison calls.
                Dim saveWesternStyle As Boolean = ImpFile.postalCACorrectionOptions.WesternStyle
                Dim saveCityLength As Integer = ImpFile.postalCACorrectionOptions.CityLength
                Dim saveLanguage As String = ImpFile.postalCACorrectionOptions.LanguageCode
                Dim saveupperLower As Boolean = ImpFile.postalCACorrectionOptions.UpperLowerCase
                Dim saveshortenStreet As Boolean = ImpFile.postalCACorrectionOptions.ShortenStreet
                Dim saveMinSERPRural As Boolean = ImpFile.postalCACorrectionOptions.MinSERPRural
                Dim saveSpacePostalCode As Boolean = ImpFile.postalCACorrectionOptions.SpacePostalCode
                Dim saveTwoLine As Boolean = ImpFile.postalCACorrectionOptions.TwoLine
                Dim saveForceOneLine As Boolean = ImpFile.postalCACorrectionOptions.ForceOneLine
                Dim saveUpdateLVR As Boolean = ImpFile.postalCACorrectionOptions.UpdateLVR
                Dim saveUpdateValid As Boolean = ImpFile.postalCACorrectionOptions.UpdateValid
                Dim saveaccents As Boolean = ImpFile.postalCACorrectionOptions.UseAccents
                Dim StandardizeCity As Boolean = ImpFile.postalCACorrectionOptions.StandardizeCity


                ' A fixed profile makes the corrected edited address and the corrected original
                ' address comparable, whatever the user has configured.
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

                upsResult = caPCAD.DoSingleCorrection(ImpFile.postalCACorrectionOptions, streetAddress, streetAddress2, city, provstate, postalcode, "", modSettings.GetDataPath(), modDatabase.GetAddCorrectDBPath(ImpFile.mailingDate, True))
                ' The original address comes from the ORIG* columns of the current grid row.
                postalResult = caPCAD.DoSingleCorrection(ImpFile.postalCACorrectionOptions, CellValue(row, "ORIGADD"), CellValue(row, "ORIGADD2"), CellValue(row, "ORIGCITY"), CellValue(row, "ORIGPROV"), CellValue(row, "ORIGPC"), "", modSettings.GetDataPath(), modDatabase.GetAddCorrectDBPath(ImpFile.mailingDate, True))


                ImpFile.postalCACorrectionOptions.WesternStyle = saveWesternStyle
                ImpFile.postalCACorrectionOptions.CityLength = saveCityLength
                ImpFile.postalCACorrectionOptions.LanguageCode = saveLanguage
                ImpFile.postalCACorrectionOptions.UpperLowerCase = saveupperLower
                ImpFile.postalCACorrectionOptions.ShortenStreet = saveshortenStreet
                ImpFile.postalCACorrectionOptions.MinSERPRural = saveMinSERPRural
                ImpFile.postalCACorrectionOptions.SpacePostalCode = saveSpacePostalCode
                ImpFile.postalCACorrectionOptions.TwoLine = saveTwoLine
                ImpFile.postalCACorrectionOptions.ForceOneLine = saveForceOneLine
                ImpFile.postalCACorrectionOptions.UpdateLVR = saveUpdateLVR
                ImpFile.postalCACorrectionOptions.UpdateValid = saveUpdateValid
                ImpFile.postalCACorrectionOptions.StandardizeCity = StandardizeCity
                ImpFile.postalCACorrectionOptions.UseAccents = saveaccents

                ' PostalMatch turns False when CompareAddressResults returns True for the pair,
                ' which sends a "C" or "V" result into the mismatch branch further down.
                PostalMatch = Not CompareAddressResults(postalResult, upsResult)
            End If

            ' A second correction of the edited address, this time with the user's restored
            ' options. This result drives the labels and the box updates.
            upsResult = caPCAD.DoSingleCorrection(ImpFile.postalCACorrectionOptions, streetAddress, streetAddress2, city, provstate, postalcode, "", modSettings.GetDataPath(), modDatabase.GetAddCorrectDBPath(ImpFile.mailingDate, True))
            lblStatus.Visible = True

            streetNum = ""
            unitNum = ""
            addTo = ""
            addFrom = ""
            RecID = ""
            ' The result is split on "+". The message is shown only when there are at least eight
            ' fields; for example "V+a+b+c+d+e+m+f" gives eight and shows "m".
            Dim arrNewResult() As String = Split(upsResult, "+")
            If arrNewResult.Length > 7 Then
                txtCorrectMessage.Text = arrNewResult(6)
            End If

            ' Check if the address is invalid
            If upsResult = "" OrElse upsResult.Substring(0, 1) = "U" Then
                lblStatus.Text = Lt("Address not Valid")
                validValue = "U"

            ElseIf upsResult.Substring(0, 1) = "C" Or upsResult.Substring(0, 1) = "V" Then
                If PostalMatch Then
                    txtStatus.Text = "Correct"
                    ' Additional logic for valid or corrected addresses
                    If upsResult.Substring(0, 1) = "V" Then
                        lblStatus.Text = Lt("Address Valid, subject to PoCAD verification")
                        ' A "V" result does not lower a status that is already "C".
                        If validValue <> "C" Then
                            validValue = "V"
                        End If
                        ' isValidCorrect is only ever set in this method and never cleared, so a
                        ' True left by an earlier check also lets the boxes below be rewritten.
                        isValidCorrect = True
                    Else
                        lblStatus.Text = Lt("Address Corrected, subject to PoCAD verification")
                        validValue = "C"
                        isValidCorrect = True
                    End If

                Else
                    ' On a mismatch the record is marked uncorrectable only when it was already
                    ' "U". Otherwise the labels and validValue stay as they were.
                    If prevValidValue = "U" Then
                        txtStatus.Text = "UnCorrectable"
                        lblStatus.Text = Lt("Address not valid, Unit or Street Number invalid")
                        validValue = "U"

                    End If
                End If
                If isValidCorrect Then
                    ' The parsed parts are read back from the same local variables and written
                    ' into the boxes below.
                    caPCAD.ParseAddressResult(upsResult, streetAddress, streetAddress2, city, provstate, postalcode, streetNum, nutritionFacts)
                    ' With ForceOneLine set, line two is placed in front of line one: txtAdd2 "B"
                    ' and txtAdd "A" become "B A", and txtAdd2 is emptied.
                    If ImpFile.postalCACorrectionOptions.ForceOneLine And streetAddress2 <> "" Then
                        txtAdd.Text = streetAddress2 + " " + streetAddress
                        txtAdd2.Text = ""
                    Else
                        txtAdd.Text = streetAddress
                        txtAdd2.Text = streetAddress2
                    End If
                    txtCity.Text = city
                    txtProv.Text = provstate
                    txtPC.Text = postalcode
                End If
                ' A non-blank streetNum from the parse replaces the "Correct" text in txtStatus.
                If Not String.IsNullOrWhiteSpace(streetNum) Then
                    txtStatus.Text = streetNum
                End If


                ' Check the geocode

                txtLongitude.Text = ""
                txtLatitude.Text = ""
                ' Runs only when VerifyGeocodeSub allows it. Spaces are removed from the postal
                ' code first, so "A1A 1A1" is looked up as "A1A1A1".
                If VerifyGeocodeSub() Then
                    Dim geoResult As String
                    geoResult = caGEO.DoLookupGeocode(Replace(txtPC.Text, " ", ""), addFrom, addTo, RecID, unitNum)
                    ' A blank return means success. Longitude then arrives in RecID and latitude
                    ' in addTo, and both must be non-blank before they are shown. A non-blank
                    ' return is shown to the user as a message.
                    If String.IsNullOrWhiteSpace(geoResult) Then
                        If Not String.IsNullOrWhiteSpace(addTo) AndAlso Not String.IsNullOrWhiteSpace(RecID) Then
                            ' In unsigned mode, ToMinutesSeconds converts the decimal degrees to
                            ' text, with True marking latitude. CDbl throws on non-numeric text,
                            ' and the outer Catch reports that.
                            If optUnsigned.Checked Then
                                Dim longitude As Double
                                longitude = CDbl(RecID)
                                RecID = ToMinutesSeconds(longitude, False)
                                Dim latitude As Double
                                latitude = CDbl(addTo)
                                addTo = ToMinutesSeconds(latitude, True)
                            End If
                            txtLongitude.Text = RecID
                            txtLatitude.Text = addTo
                        End If
                    Else
                        IAddressMessage(Nothing, MessageType.mtInformation, geoResult, "Geo Code")
                    End If
                End If
            ElseIf upsResult.Substring(0, 1) = "G" Then
                ' Foreign
                lblStatus.Text = Lt("Address Foreign")
                txtStatus.Text = Lt("Foreign")
                validValue = "G"
                isValidCorrect = True

            End If

            'apply fonts after correct for best hope of seeing changed stuff
            modifiedAfterValidCorrect = False
            ' Fonts are applied after the correction so that the rewritten fields are the ones
            ' shown.
            ChangeFonts(1, False, False, False, False)

            txtAdd.Enabled = True
            Exit Sub

        Catch ex As Exception

            ' Any exception is reported with this code. Finally then unlocks txtAdd and restores
            ' the cursor.
            GenericException(ex, Le("IADD:2356"))

        Finally
            txtAdd.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub Cmdselectcity_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSelectCity.Click
        SelectCity()
    End Sub

    ''' <summary>
    ''' Copies the double-clicked grid row into the edit boxes. Column 0 holds a street-number range
    ''' written with "to", column 1 a second range, column 2 the street name, column 3 the city and
    ''' column 4 the postal code. Column 5 holds other text that may contain PO Box, LVR, Building,
    ''' Gov or GD markers.
    ''' </summary>
    Private Sub DisplayGrid_DblClick(eventSender As Object, eventArgs As EventArgs) Handles DisplayGrid.DoubleClick
        Dim row, col As Integer
        Dim PostalCode, city, addto, addFROM, formattedPC, Streetnumber, start, eend, StreetName, ProvString As String
        Dim GotDir As Boolean
        Dim st, en, lenstr As Integer
        Dim lvrtype As String
        ' While cmdNext is visible and the status already reads valid or correct, the double-click
        ' is ignored so the validated address stays as it is.
        If cmdNext.Visible Then
            If UCase(lblStatus.Text) = UCase(Lt("ADDRESS VALID")) Or UCase(lblStatus.Text) = UCase(Lt("ADDRESS CORRECT")) Then
                Exit Sub
            End If
        End If

        row = DisplayGrid.CurrentCell.RowIndex
        col = DisplayGrid.CurrentCell.ColumnIndex
        city = DisplayGrid.Rows(row).Cells(3).Value.ToString
        PostalCode = DisplayGrid.Rows(row).Cells(4).Value.ToString
        StreetName = DisplayGrid.Rows(row).Cells(2).Value.ToString()
        If PostalCode IsNot Nothing Then
            ' The province is derived from the postal code by GetProvFromPc.
            ProvString = GetProvFromPc(PostalCode)

            ' When columns 0, 1 and 5 are all blank, only the street name is known. It is placed
            ' in red with line two emptied.
            If String.IsNullOrWhiteSpace(DisplayGrid.Rows(row).Cells(0).Value.ToString()) AndAlso String.IsNullOrWhiteSpace(DisplayGrid.Rows(row).Cells(1).Value.ToString()) AndAlso String.IsNullOrWhiteSpace(DisplayGrid.Rows(row).Cells(5).Value.ToString()) Then
                txtAdd.Text = DisplayGrid.Rows(row).Cells(2).Value.ToString
                txtAdd.ForeColor = Color.Red
                txtAdd2.Text = ""
            Else
                Dim fmGetStreetNumber As New FormSearchGetStreetNumber
                Try
                    addFROM = DisplayGrid.Rows(row).Cells(0).Value.ToString()
                    Streetnumber = addFROM
                    ' InStr is 1-based and returns 0 when "to" is absent. For "10 to 20 (E)", st =
                    ' 4, start = "10", the remainder becomes "20 (E)", and the text before its
                    ' first space gives "20". If the remainder has no space, en is 0 and the
                    ' number becomes empty.
                    st = InStr(Streetnumber, Lt("to"), CompareMethod.Text)
                    If st Then
                        start = Trim(Streetnumber.Substring(0, st - 1))
                        Streetnumber = Trim(Mid(Streetnumber, st + 2, Len(Streetnumber)))
                        en = InStr(Streetnumber, " ", CompareMethod.Text)
                        Streetnumber = Trim(Streetnumber.Substring(0, en))
                        ' Equal ends such as "12 to 12" give "12 " plus the street name directly.
                        ' Unequal ends open the street-number dialog.
                        If start = Streetnumber Then
                            txtAdd.Text = Streetnumber + Space(1) + StreetName
                            txtAdd.ForeColor = Color.Red
                            GotDir = True
                        Else
                            fmGetStreetNumber.SetStreetName(StreetName)
                            fmGetStreetNumber.StartupStreet(Me)
                            ' A cancelled dialog ends the whole handler. Finally still disposes
                            ' the dialog.
                            If fmGetStreetNumber.completeAddress <> Le("CANCEL") Then
                                GotDir = True
                                txtAdd.Text = ""
                                txtAdd2.Text = ""
                                txtAdd.Text = fmGetStreetNumber.completeAddress
                            Else
                                GotDir = False
                                Exit Sub
                            End If
                        End If
                    End If
                    If GotDir Then
                        addto = DisplayGrid.Rows(row).Cells(1).Value.ToString()
                        ' Mid takes as many characters after "to " as the start has. "5 to 5"
                        ' gives start "5" and eend "5", so " 5" is appended and also placed in the
                        ' dialog's unit box. "5 to 9" appends nothing.
                        lenstr = InStr(addto, Lt("to"), CompareMethod.Text)
                        If lenstr Then
                            start = Trim(addto.Substring(0, lenstr - 1))
                            eend = Trim(Mid(addto, lenstr + 3, Len(start)))
                            If start = eend Then
                                txtAdd.Text = txtAdd.Text + Space(1) + start
                                fmGetStreetNumber.txtAptPOUnit.Text = start
                                txtAdd.ForeColor = Color.Black
                            End If
                            ' If no dialog address exists yet, the dialog is opened with the
                            ' street number prefilled and its parentheses removed, so "(12)"
                            ' becomes "12".
                            If String.IsNullOrWhiteSpace(fmGetStreetNumber.completeAddress) Then
                                fmGetStreetNumber.txtStreetNumber.Text = Replace(Replace(Streetnumber, "(", ""), ")", "")
                                fmGetStreetNumber.SetStreetName(StreetName)
                                fmGetStreetNumber.StartupStreet(Me)
                                If fmGetStreetNumber.completeAddress <> Le("CANCEL") Then
                                    txtAdd.Text = ""
                                    txtAdd2.Text = ""
                                    txtAdd.Text = fmGetStreetNumber.completeAddress
                                    txtAdd.ForeColor = Color.Red
                                Else
                                    txtAdd.ForeColor = Color.Black
                                End If
                            End If
                        End If
                    End If

                    ' Reached only when column 0 had no "to" range, because GotDir stays False
                    ' otherwise. Column 5 then supplies the number.
                    If String.IsNullOrWhiteSpace(fmGetStreetNumber.completeAddress) AndAlso Not GotDir Then
                        txtAdd.Text = ""
                        txtAdd2.Text = ""
                        Streetnumber = DisplayGrid.Rows(row).Cells(5).Value.ToString()
                        lvrtype = ""
                        If Streetnumber.Contains(Lt("LVR:")) Then
                            lvrtype = Lt("LVR:")
                        ElseIf (Streetnumber.Contains(Lt("Building"))) Then
                            lvrtype = Lt("Building")
                        ElseIf (Streetnumber.Contains(Lt("Gov:"))) Then
                            lvrtype = Lt("Gov:")
                        ElseIf (Streetnumber.Contains(Lt("GD"))) Then
                            lvrtype = Lt("GD")
                        End If
                        If Not String.IsNullOrWhiteSpace(lvrtype) Then
                            ' Cuts the text at the marker and drops the character before it.
                            ' Assuming the Lt texts are unchanged, "PO Box 7 - 7 LVR: x" becomes
                            ' "PO Box 7 - 7".
                            Streetnumber = Streetnumber.Substring(0, Streetnumber.IndexOf(lvrtype) - 1).Trim()
                        End If
                        If InStr(Streetnumber, Lt("PO Box")) <> 0 OrElse InStr(Streetnumber, Lt("PO Boxes")) <> 0 Then 'PO Box or other

                            fmGetStreetNumber.txtAptPOUnit.Text = Lt("PO BOX")
                            ' Skips past the space after "PO Box". "PO Box 7 - 7" becomes "7 - 7",
                            ' which then splits at the dash into "7" and "7" and gives "PO Box 7".
                            ' Unequal ends such as "1 - 50" put "1" into the dialog's unit box
                            ' instead.
                            Streetnumber = Streetnumber.Substring(Streetnumber.IndexOf(Space(1), Streetnumber.IndexOf(Lt("PO Box")) + 3) + 1)
                            Dim idx As Integer = Streetnumber.IndexOf("-")
                            Dim StreetN As String = String.Empty

                            If -1 <> idx Then
                                Dim box1 = Streetnumber.Substring(0, idx - 1).Trim()
                                Dim box2 = Streetnumber.Substring(idx + 1).Trim()
                                If box1 = box2 Then
                                    StreetN = box1
                                Else
                                    fmGetStreetNumber.txtAptPOUnit.Text = box1
                                End If
                            Else
                                StreetN = Streetnumber
                            End If

                            If Not String.IsNullOrWhiteSpace(StreetN) Then
                                txtAdd.Text = Lt("PO Box") + Space(1) + StreetN
                                txtAdd.ForeColor = Color.Red
                            End If

                            ' txtAdd was emptied above, so it is still blank unless a single box
                            ' number was found. In that case the PO Box dialog supplies line one,
                            ' and the street name becomes line two.
                            If String.IsNullOrWhiteSpace(txtAdd.Text) Then
                                fmGetStreetNumber.SetStreetName(StreetName)
                                fmGetStreetNumber.StartupPOBox(Me)
                                txtAdd.Text = fmGetStreetNumber.completeAddress
                                txtAdd2.Text = StreetName
                                txtAdd.ForeColor = Color.Black
                            End If
                        Else
                            ' Any other column-5 text goes through the street-number dialog, and
                            ' its result replaces txtAdd.
                            fmGetStreetNumber.SetStreetName(StreetName)
                            fmGetStreetNumber.StartupStreet(Me)
                            txtAdd.Text = fmGetStreetNumber.completeAddress
                            txtAdd.ForeColor = Color.Black
                        End If
                    End If
                Finally
                    ' The dialog is disposed on every path, including the cancel exit.
                    fmGetStreetNumber.Dispose()
                End Try

            End If

            ' The comparison ignores case under Option Compare Text. A new city also refreshes the
            ' city search by calling its TextChanged handler directly, and ChangeFonts marks the
            ' city slot.
            If UCase(txtCity.Text) <> city Then
                txtCity.Text = city
                txtCitySearch.Text = txtCity.Text
                TxtCitySearch_TextChanged(txtCitySearch, New System.EventArgs())
                ChangeFonts(2, True, False, False, False)
            End If


            ' Accepts the grid code either raw or spaced. "A1A1A1" is formatted as "A1A 1A1", and
            ' the box is replaced only when it matches neither form.
            formattedPC = PostalCode.Substring(0, 3) + " " + Strings.Right(PostalCode, 3)
            If txtPC.Text <> PostalCode And txtPC.Text <> formattedPC Then
                PostalCode = PostalCode.Substring(0, 3) + " " + Strings.Right(PostalCode, 3)
                txtPC.Text = PostalCode
                ChangeFonts(2, False, True, False, False)
            End If
            If UCase(txtProv.Text) <> ProvString Then
                txtProv.Text = ProvString
                ChangeFonts(2, False, False, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Load first sets up the record through AddEditRecord, then opens PostalDB, fills the
    ''' provinces and sets the geocode controls. Any runtime error jumps to Err_Handler and skips
    ''' the remaining steps.
    ''' </summary>
    Private Sub FormSearch2_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Path As String

        disableUnloadToPreventCrash = False
        TimerCity.Enabled = False

        On Error GoTo Err_Handler


        AddEditRecord()

        Me.SSTab2.SelectedIndex = 0 'always start in the manual correction tab
        '''''''''''''''''''''''''''''''''''''' Open Postal Code Table
        If Not String.IsNullOrWhiteSpace(modDatabase.GetAddCorrectDBFullName(ImpFile.mailingDate)) Then
            Path = modDatabase.GetAddCorrectDBFullName(ImpFile.mailingDate)
        ElseIf Not String.IsNullOrWhiteSpace(modDatabase.GetCorrectDBFullNameCurrent()) AndAlso File.Exists(modDatabase.GetCorrectDBFullNameCurrent()) Then
            Path = modDatabase.GetCorrectDBFullNameCurrent()
        ElseIf Not String.IsNullOrWhiteSpace(modDatabase.GetCorrectDBFullNameFuture()) AndAlso File.Exists(modDatabase.GetCorrectDBFullNameFuture()) Then
            Path = modDatabase.GetCorrectDBFullNameFuture()
        Else
            ' With no database found, the form shows a message and stops before the province list
            ' and geocode controls are set up, leaving PostalDB unset.
            MsgBox(Lt("No data exists for ") & ImpFile.mailingDate, MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If
        ' PostalDB stays open for the life of the form and is closed in FormClosed.
        PostalDB = DBADO.OpenDatabase(Path, DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)

        ' Thirteen province names are added, each passed through Lt and then upper-cased.
        cmbProvince.Items.Clear()
        cmbProvince.Items.Add(Lt("ALBERTA").ToUpper)
        cmbProvince.Items.Add(Lt("BRITISH COLUMBIA").ToUpper)
        cmbProvince.Items.Add(Lt("QUEBEC").ToUpper)
        cmbProvince.Items.Add(Lt("MANITOBA").ToUpper)
        cmbProvince.Items.Add(Lt("NEW BRUNSWICK").ToUpper)
        cmbProvince.Items.Add(Lt("NEWFOUNDLAND").ToUpper)
        cmbProvince.Items.Add(Lt("N.W. TERRITORIES").ToUpper)
        cmbProvince.Items.Add(Lt("NOVA SCOTIA").ToUpper)
        cmbProvince.Items.Add(Lt("NUNAVUT").ToUpper)
        cmbProvince.Items.Add(Lt("ONTARIO").ToUpper)
        cmbProvince.Items.Add(Lt("PRINCE EDWARD ISLAND").ToUpper)
        cmbProvince.Items.Add(Lt("SASKATCHEWAN").ToUpper)
        cmbProvince.Items.Add(Lt("YUKON TERRITORY").ToUpper)

        ' Latitude, longitude, their labels and both format options are usable only when
        ' VerifyGeocodeSub allows geocoding.
        If VerifyGeocodeSub() Then
            txtLatitude.Enabled = True
            txtLongitude.Enabled = True
            Label13.Enabled = True
            Label14.Enabled = True
            optSignedDegrees.Enabled = True
            optUnsigned.Enabled = True
        Else
            txtLatitude.Enabled = False
            txtLongitude.Enabled = False
            Label13.Enabled = False
            Label14.Enabled = False
            optSignedDegrees.Enabled = False
            optUnsigned.Enabled = False
        End If
        ' Setting Checked raises CheckedChanged, so the saved format is applied through
        ' ChangeGeocodingFormat.
        If GetUseSignedDegrees() Then
            optSignedDegrees.Checked = True
        Else
            optUnsigned.Checked = True
        End If

        Exit Sub
Err_Handler:
        GenericError(Err(), "IADD:2142")

    End Sub

    ''' <summary>
    ''' Clears the form, closes the database opened in Load, and saves the format choice that
    ''' GetUseSignedDegrees reads back on the next Load.
    ''' </summary>
    Private Sub FormSearch2_FormClosed(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Call DoClear()

        If Not PostalDB Is Nothing Then
            PostalDB.Close()
            PostalDB = Nothing
        End If

        modSettings.SetUseSignedDegrees(optSignedDegrees.Checked)

    End Sub

    ''' <summary>
    ''' A double-click runs the alternates lookup with the item's text, which the selection handler
    ''' below has just copied into txtSearchAlternates.
    ''' </summary>
    Private Sub ListView1_DblClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles ListView1.DoubleClick
        CmdLookupAlts_Click(eventSender, eventArgs)
    End Sub

    Private Sub ListView1_ItemClick(eventSender As Object, eventArgs As ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        ' ItemSelectionChanged also fires on deselection, so the text of the item being deselected
        ' is copied too.
        txtSearchAlternates.Text = eventArgs.Item.Text
    End Sub

    Private Sub ListView2_DblClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles ListView2.DoubleClick
        ' A double-click runs the LVR lookup on the text copied into txtSearchLVR by the selection
        ' handler.
        CmdLookupLVR_Click(eventSender, eventArgs)
    End Sub

    Private Sub ListView2_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListView2.ItemSelectionChanged
        txtSearchLVR.Text = e.Item.Text
    End Sub

    Private Sub LstCity_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstCity.KeyDown
        Call SetCitySearchStuff()
    End Sub

    Private Sub Lstcity_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstCity.MouseDown
        Try

            ' feedbackLock is held only for the duration of the call and is released in Finally
            ' even if the call throws.
            Me.feedbackLock = True ' prevent the double change of cursor

            Call SetCitySearchStuff()


        Finally
            'reset the lock flag
            Me.feedbackLock = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen city into the search box, clears the street, alternate and LVR lists and
    ''' their search boxes, and re-enables TimerCity, which Load left disabled.
    ''' </summary>
    Sub SetCitySearchStuff()

        If lstCity.SelectedItem IsNot Nothing Then
            Me.txtCitySearch.Text = lstCity.SelectedItem.ToString
        End If

        Me.lstStreets.Items.Clear()

        txtStreetSearch.Text = String.Empty

        Me.ListView1.Items.Clear()

        txtSearchAlternates.Text = String.Empty

        Me.ListView2.Items.Clear()

        txtSearchLVR.Text = String.Empty

        Me.TimerCity.Enabled = True
    End Sub

    Private Sub LstStreets_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles lstStreets.DoubleClick

        DoLookupStreets()

    End Sub

    Private Sub LstStreets_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstStreets.MouseDown

        ' Copies the selected street into the search box, where the double-click lookup can use
        ' it.
        If lstStreets.SelectedItem IsNot Nothing Then
            Me.txtStreetSearch.Text = lstStreets.SelectedItem.ToString
        End If


    End Sub

    Private Sub OptAddRecord_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles optAddRecord.CheckedChanged

        ' CheckedChanged fires for the button losing its check as well, so only the newly checked
        ' button acts. Add mode clears the form before AddEditRecord and focuses the postal code.
        If CType(eventSender, RadioButton).Checked Then
            If ImpFile.jobLoaded Then

                Call DoClear()

                Call AddEditRecord()

                txtPC.Focus()
            End If
        End If

    End Sub

    Private Sub OptEditRecord_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optEditRecord.CheckedChanged

        ' Edit mode calls AddEditRecord without clearing the form first, and only when a job is
        ' loaded.
        If CType(eventSender, RadioButton).Checked Then
            If ImpFile.jobLoaded Then
                Call AddEditRecord()
            End If
        End If


    End Sub

    Private Sub OptSignedDegrees_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles optSignedDegrees.CheckedChanged
        ' Both format options share ChangeGeocodingFormat, and only the newly checked option
        ' triggers it.
        If CType(eventSender, RadioButton).Checked Then
            Call ChangeGeocodingFormat()
        End If
    End Sub

    Private Sub OptUnsigned_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles optUnsigned.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            Call ChangeGeocodingFormat()
        End If
    End Sub

End Class
