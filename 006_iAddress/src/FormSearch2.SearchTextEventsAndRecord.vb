' Event handlers and record helpers for the postal-code search form. Typing in the city, street,
' alternate and LVR search boxes selects a matching list entry, and key filters on the address
' fields either block or pass characters and send Enter to validation or lookup. GetRecord copies
' one grid row into the edit boxes, maps its VALID code to a status label and, for U or C rows,
' reads the correction message from the database. The shared feedbackLock flag stops the
' TextChanged handlers from reacting while code writes the search text itself, and TimerCity
' defers SelectCity until it ticks. Option Compare Text makes the string =, Like and Select Case
' comparisons here ignore case.
Option Compare Text

Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

    '******************************************************************************************
    '*                      Form:     FORMSEARCH
    '******************************************************************************************
    '*    Comments:       called from postal code dialog.
    '******************************************************************************************

    Public WithEvents optEditRecord As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Caption over txtCorrectMessage; GetRecord shows or hides it together with the message and
    ''' may retitle it "Corrected Component".
    ''' </summary>
    Public WithEvents Label9 As System.Windows.Forms.Label

    ''' <summary>
    ''' Switches the two coordinate boxes between formats: a numeric pair goes through
    ''' ToMinutesSeconds (True for latitude, False for longitude), anything else through
    ''' ToDecimalDegrees, and the results replace the box text.
    ''' </summary>
    Private Sub ChangeGeocodingFormat()
        Dim strLat As String
        Dim strLong As String
        Dim dblTemp As Double

        strLat = Trim(txtLatitude.Text)
        strLong = Trim(txtLongitude.Text)
        ' NEW: Check for special case.
        If (strLat = "0" And strLong = "0") Or Len(strLong) = 0 Or Len(strLat) = 0 Then
            Exit Sub
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object modGeoCode.ToDecimalDegrees(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If IsNumeric(strLat) And IsNumeric(strLong) Then
            dblTemp = CDbl(strLat)
            strLat = ToMinutesSeconds(dblTemp, True)
            dblTemp = CDbl(strLong)
            strLong = ToMinutesSeconds(dblTemp, False)
        Else
            strLat = ToDecimalDegrees(strLat)
            strLong = ToDecimalDegrees(strLong)
        End If

        txtLatitude.Text = strLat
        txtLongitude.Text = strLong

    End Sub

    ''' <summary>
    ''' Joins the address parts with single spaces and opens a Google Maps query for them through
    ''' LaunchBrowser. Nothing is launched when every part is blank.
    ''' </summary>
    Private Sub PicMapAddress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picMapAddress.Click
        Dim tempAdd As String

        tempAdd = Trim(txtAdd.Text & Space(1) & txtAdd2.Text & Space(1) & txtCity.Text & Space(1) & txtProv.Text & Space(1) & txtPC.Text)

        If Len(tempAdd) > 0 Then
            ' Spaces become plus signs so the whole address travels as one query value.
            tempAdd = "http://maps.google.com/maps?f=q&hl=en&geocode=&q=" & Replace(tempAdd, Space(1), "+")
            LaunchBrowser(tempAdd)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the status label into the editable status box.
    ''' </summary>
    Private Sub Status_Change()
        txtStatus.Text = lblStatus.Text
    End Sub
    ''' <summary>
    ''' The timer turns itself off first, so SelectCity runs once per time the search handler
    ''' enables it, not on every keystroke.
    ''' </summary>
    Private Sub TimerCity_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerCity.Tick
        TimerCity.Enabled = False
        SelectCity()
    End Sub
    ''' <summary>
    ''' Selects the first city whose start matches the typed text, ignoring case. For example, "mon"
    ''' picks the first entry beginning with "MON". Empty text matches the first item, because a
    ''' zero-length substring equals "".
    ''' </summary>
    Private Sub TxtCitySearch_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCitySearch.TextChanged
        ' Set by the Leave handler while it writes the text itself, so that write does not trigger
        ' another search.
        If feedbackLock Then Exit Sub
        If lstCity.Items.Count = 0 Then Exit Sub
        Dim i As Integer ' list box index

        ' reset the index if necessary
        If lstCity.SelectedItem IsNot Nothing Then
            ' If the selection already equals the text, for example after Enter copied the item
            ' in, the handler stops before re-arming the timer.
            If lstCity.Items.Item(lstCity.SelectedIndex).ToString = txtCitySearch.Text Then
                Exit Sub
            End If
        End If
        ' Errors during matching are swallowed so typing is never interrupted; the timer is still
        ' enabled afterwards.
        Try
            For i = 0 To (lstCity.Items.Count - 1)
                If lstCity.Items.Item(i).ToString.Length >= txtCitySearch.Text.Trim.Length Then
                    If lstCity.Items.Item(i).ToString.Substring(0, txtCitySearch.Text.Trim.Length).ToUpper.Equals(txtCitySearch.Text.Trim.ToUpper) Then
                        lstCity.SelectedIndex = i
                        Exit For
                    End If
                End If
            Next i
        Catch ex As Exception

        End Try
        TimerCity.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter copies the selected city into the box and calls SelectCity at once rather than waiting
    ''' for the timer. The copy fires TextChanged, which stops early because the selection now
    ''' matches the text. Other keys pass through unchanged.
    ''' </summary>
    Private Sub TxtCitySearch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCitySearch.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            If lstCity.SelectedIndex >= 0 Then
                txtCitySearch.Text = lstCity.SelectedItem.ToString
            End If
            SelectCity()
        End If
        ' As in the other key handlers, the possibly changed code is written back, and a code of 0
        ' marks the key as handled so it never reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Try/Finally guarantees feedbackLock is cleared even if SelectCity throws. Otherwise
    ''' every later city search would be ignored.
    ''' </summary>
    Private Sub TxtCitySearch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCitySearch.Leave
        ' update the text of the city search if the city was selected from the list box before a Keypress or textchange event
        Try
            feedbackLock = True
            If lstCity.SelectedItem IsNot Nothing Then
                txtCitySearch.Text = lstCity.SelectedItem.ToString
                SelectCity()
            End If
        Finally
            feedbackLock = False
        End Try
    End Sub

    Private Sub TxtAdd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAdd.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' CheckKeyPress takes the code by value, so this handler never suppresses a key; it only
        ' records the edit and validates on Enter.
        CheckKeyPress(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TxtCity_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCity.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        CheckKeyPress(KeyAscii)
        ' Typing in the city resets the font styling through ChangeFonts with the same arguments
        ' the province and postal-code handlers use.
        ChangeFonts(1, False, False, False, False)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' TrapInvalidKey returns the code to keep, with 0 meaning the key is rejected.
        KeyAscii = TrapInvalidKey(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Postal-code keys count as edits only in edit mode. In add mode, Enter with a trimmed code of
    ''' 6 or 7 characters runs DoPCLookup.
    ''' </summary>
    Private Sub TxtPC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPC.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Try
            If optEditRecord.Checked Then
                CheckKeyPress(KeyAscii)
            End If
            ChangeFonts(1, False, False, False, False)
            KeyAscii = KeyAscii

            If (Me.txtPC.Text.Trim.Length = 6 Or Me.txtPC.Text.Trim.Length = 7) And optAddRecord.Checked And KeyAscii = 13 Then
                DoPCLookup()
                ' The lookup result is picked automatically only when the grid has exactly two
                ' rows: focus moves to cell (1,1) and the double-click handler runs as if the user
                ' chose that row. Any other count leaves the choice to the user.
                If (Not Me.DisplayGrid.Rows.Count = 2) Then
                    ' Leaving here still runs the Finally block, so the key is passed on normally.
                    Exit Sub
                End If
                Me.DisplayGrid.FirstDisplayedScrollingRowIndex = 1
                Me.DisplayGrid.FirstDisplayedScrollingColumnIndex = 1
                Me.DisplayGrid.CurrentCell = Me.DisplayGrid.Item(1, 1)
                Me.DisplayGrid_DblClick(Me.DisplayGrid, New System.EventArgs)

                ChangeFonts(1, False, False, False, False)
            End If
        Finally
            eventArgs.KeyChar = Chr(KeyAscii)
            If KeyAscii = 0 Then
                eventArgs.Handled = True
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Takes keys through TrapInvalidKey, then also rejects the period. Once the box holds more
    ''' than 7 characters, only backspace (8) gets through. For example, with 8 characters typed,
    ''' "5" is dropped but backspace still deletes.
    ''' </summary>
    Private Sub TxtPOBoxNum_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPOBoxNum.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKey(KeyAscii)

        If KeyAscii = 46 Then
            KeyAscii = 0
        End If
        If Len(txtPOBoxNum.Text) > 7 And KeyAscii <> 8 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TxtProv_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProv.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        CheckKeyPress(KeyAscii)
        ChangeFonts(1, False, False, False, False)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any key typed after a record was loaded as valid or correct sets modifiedAfterValidCorrect.
    ''' Enter (13) or line feed (10) then runs DoValidationCheck.
    ''' </summary>
    Private Sub CheckKeyPress(ByVal KeyAscii As Integer)
        If isValidCorrect Then modifiedAfterValidCorrect = True
        If KeyAscii = 13 Or KeyAscii = 10 Then
            DoValidationCheck()
        End If
    End Sub

    ''' <summary>
    ''' Stores the row's VALID code. Because of Option Compare Text, "c" or "v" also set
    ''' isValidCorrect.
    ''' </summary>
    Private Sub SetValidValue(ByVal valid As String)
        validValue = valid
        If valid = "C" Or valid = "V" Then
            isValidCorrect = True
        Else
            isValidCorrect = False
        End If
    End Sub

    ''' <summary>
    ''' Linear scan of header texts, matched without regard to case. It returns False for an empty
    ''' collection.
    ''' </summary>
    Private Function HasColumn(ByVal cols As DataGridViewColumnCollection, ByVal columnHeader As String) As Boolean
        Dim i As Integer
        Dim columnHeaderUpper As String
        columnHeaderUpper = columnHeader.ToUpper
        For i = 0 To cols.Count - 1
            If cols(i).HeaderText.ToUpper = columnHeaderUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads a cell by column name. A DBNull value gives an empty string, and an unknown column
    ''' name raises ArgumentException, which also gives an empty string. Callers can therefore read
    ''' optional columns without checking first.
    ''' </summary>
    Private Function CellValue(ByVal row As DataGridViewRow, ByVal cellHeader As String) As String
        Try
            If IsDBNull(row.Cells.Item(cellHeader).Value) Then
                Return String.Empty
            Else
                Return row.Cells.Item(cellHeader).Value.ToString
            End If
        Catch ex As ArgumentException
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Write counterpart of CellValue: a value for an unknown column name is silently dropped.
    ''' </summary>
    Private Sub CellValue(ByRef row As DataGridViewRow, ByVal cellHeader As String, ByVal newValue As String)
        Try
            row.Cells.Item(cellHeader).Value = newValue
        Catch ex As ArgumentException
        End Try
    End Sub

    ''' <summary>
    ''' Fills the edit form from one grid row and sets the status label from its VALID code. For U
    ''' and C rows it also loads the correction message from the addlist table. A Nothing row leaves
    ''' the form unchanged.
    ''' </summary>
    Sub GetRecord(ByVal row As DataGridViewRow, ByVal cols As DataGridViewColumnCollection)
        Dim currentValid As String
        Dim iaddressStatus As String
        Dim lAddressId As Integer
        Dim rs As ADODB.Recordset = Nothing
        Dim Correct As String
        If row Is Nothing Then Exit Sub
        txtLongitude.Text = String.Empty ' default to empty
        txtLatitude.Text = String.Empty  ' painting over an existing value confuses the DB updating
        Try
            ' Only the latitude header is checked; a missing FLG_GEOLONG column just yields an
            ' empty longitude through CellValue.
            If HasColumn(cols, "FLG_GEOLAT") Then
                txtLatitude.Text = CellValue(row, "FLG_GEOLAT")
                txtLongitude.Text = CellValue(row, "FLG_GEOLONG")
                ' A stored 0/0 pair is blanked here, so ChangeGeocodingFormat sees empty text and
                ' leaves the boxes empty.
                If txtLongitude.Text = "0" And txtLatitude.Text = "0" Then
                    txtLongitude.Text = ""
                    txtLatitude.Text = ""
                End If
                ChangeGeocodingFormat()
            End If

            txtAdd.Text = CellValue(row, "ADD")
            txtAdd2.Text = CellValue(row, "ADD2")
            txtCity.Text = CellValue(row, "CITY")
            txtProv.Text = CellValue(row, "PROV")
            txtPC.Text = CellValue(row, "PC")
            ' display the valid results
            currentValid = CellValue(row, "VALID")

            txtStatus.Text = CellValue(row, "STATUS")
            txtComment.Text = CellValue(row, "comment")

            iaddressStatus = ""
            If HasColumn(cols, "IADDSTATUS") Then
                iaddressStatus = CellValue(row, "IADDSTATUS")
            End If

            ' Set before the label mapping so isValidCorrect reflects the loaded row before the
            ' user types anything.
            SetValidValue(currentValid)
            ' Each known code sets the label, and it fills the status box only when the row had no
            ' STATUS text. For example, VALID "C" with an empty STATUS shows "Correct"; an unknown
            ' code clears the label.
            Select Case currentValid.ToUpper
                Case "V"
                    lblStatus.Text = Lt("Address Valid")
                    If txtStatus.Text = "" Then txtStatus.Text = "Valid"
                Case "C"
                    lblStatus.Text = Lt("Address Correct")
                    If txtStatus.Text = "" Then txtStatus.Text = "Correct"
                Case "M"
                    lblStatus.Text = Lt("Address Manually Changed")
                    If txtStatus.Text = "" Then txtStatus.Text = "Manually Changed"
                Case "U"
                    lblStatus.Text = Lt("Address UnCorrectable")
                    If txtStatus.Text = "" Then txtStatus.Text = "UnCorrectable"
                Case "G"
                    lblStatus.Text = Lt("Address Foreign")
                    If txtStatus.Text = "" Then txtStatus.Text = "Foreign"
                Case Else
                    lblStatus.Text = ""
            End Select

            ' Any non-empty IADDSTATUS value adds a suffix, for example "Address Valid /
            ' Questionable".
            If iaddressStatus <> "" Then
                lblStatus.Text = lblStatus.Text & " / " & Lt("Questionable")
            End If

            ' alternate record handling:

            If currentValid = "U" Or currentValid = "C" Then
                ' correction record handling, retrieve the correct message and correct text fields from ac_[tableName]
                lAddressId = GetAnyInteger(CellValue(row, "ID"))
                ' The ID cell goes through GetAnyInteger and is joined into the query as a number,
                ' so text in the cell cannot alter the SQL.
                rs = ImpFile.DbTemp.OpenRecordSet("select Correct,correct_Text from addlist where IADDRESSID = " & lAddressId & " order by IADDRESSID")
                rs.MoveFirst()
                ' With a CORRECT value, the message is MapToError of it. For U rows an empty
                ' mapped message falls back to CORRECT_TEXT. Without a CORRECT value, CORRECT_TEXT
                ' is shown directly.
                If Not IsDBNull(rs.Fields("CORRECT").Value) Then       'Correct is a new field
                    Correct = rs.Fields("Correct").Value.ToString
                    Label9.Visible = True
                    txtCorrectMessage.Visible = True
                    txtCorrectMessage.Text = MapToError(Correct)
                    If currentValid = "U" And txtCorrectMessage.Text = "" And Not IsDBNull(rs.Fields("CORRECT_TEXT").Value) Then
                        txtCorrectMessage.Text = rs.Fields("CORRECT_TEXT").Value.ToString
                    End If
                    ' The caption changes only when viewForm exists and its optCorrected option is
                    ' checked; otherwise Label9 keeps its current text.
                    If Not viewForm Is Nothing Then
                        If viewForm.optCorrected.Checked Then
                            Label9.Text = "Corrected Component"
                        End If
                    End If
                Else
                    Label9.Visible = True
                    txtCorrectMessage.Visible = True
                    txtCorrectMessage.Text = FVSADODB(rs.Fields("CORRECT_TEXT"))
                    If Not viewForm Is Nothing Then
                        If viewForm.optCorrected.Checked Then Label9.Text = "Corrected Component"
                    End If
                End If
            Else
                ' Rows other than U and C hide the correction area and clear its text, so a
                ' message from an earlier row does not linger.
                Label9.Visible = False
                txtCorrectMessage.Text = ""
                txtCorrectMessage.Visible = False
            End If
            Exit Sub
        Catch excep As Exception
            GenericException(excep, Le("IADD:2143"))
        Finally
            ' Runs on the Exit Sub path and after errors alike, so the recordset is closed on
            ' both.
            If rs IsNot Nothing Then
                rs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the stored correction options into ImpFile.postalCACorrectionOptions, each defaulting
    ''' to False when unset. Several stored keys differ from the field names: ShortenAddress,
    ''' SpacePC and OneLine feed ShortenStreet, SpacePostalCode and ForceOneLine.
    ''' </summary>
    Private Sub SetCorrectionOptions()
        With ImpFile.postalCACorrectionOptions
            .UpperLowerCase = GetCorrectionOptionBoolean("UpperLowerCase", False)
            .ShortenStreet = GetCorrectionOptionBoolean("ShortenAddress", False)
            .SpacePostalCode = GetCorrectionOptionBoolean("SpacePC", False)
            .TwoLine = GetCorrectionOptionBoolean("TwoLine", False)
            .ForceOneLine = GetCorrectionOptionBoolean("OneLine", False)
            .UpdateLVR = GetCorrectionOptionBoolean("UpdateLVR", False)
            .UpdateValid = GetCorrectionOptionBoolean("UpdateValid", False)
            .StandardizeCity = GetCorrectionOptionBoolean("StandardizeCity", False)
            .UseAccents = GetCorrectionOptionBoolean("UseAccents", False)
            .WesternStyle = GetCorrectionOptionBoolean("WesternStyle", False)
            ' SetCountry is always forced on and does not come from a stored option.
            .SetCountry = True
            ' CityLength is stored as a string and converted through GetAnyInteger.
            .CityLength = GetAnyInteger((GetCorrectionOptionString("CityLength")))
        End With
    End Sub

    ''' <summary>
    ''' Same filter as the PO box number: TrapInvalidKey, no period, and at most 8 characters except
    ''' for backspace.
    ''' </summary>
    Private Sub TxtRouteNum_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRouteNum.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKey(KeyAscii)

        If KeyAscii = 46 Then
            KeyAscii = 0
        End If
        If Len(txtRouteNum.Text) > 7 And KeyAscii <> 8 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Selects the first alternate whose text starts with the search text. Option Compare Text
    ''' makes the = ignore case, so the ToUpper does not narrow the match. Earlier selections are
    ''' not cleared here.
    ''' </summary>
    Private Sub TxtSearchAlternates_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearchAlternates.TextChanged
        If feedbackLock Then Exit Sub
        Dim i As Integer
        For i = 0 To (ListView1.Items.Count - 1)
            If ListView1.Items.Item(i).Text.Length >= txtSearchAlternates.Text.Trim.Length Then
                If ListView1.Items.Item(i).Text.Substring(0, txtSearchAlternates.Text.Trim.Length) = txtSearchAlternates.Text.Trim.ToUpper Then
                    ListView1.Items.Item(i).Selected = True
                    Exit For
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Matches on the first column (the LVR name) and clears the old selection first, so only one
    ''' row is highlighted.
    ''' </summary>
    Private Sub TxtSearchLVR_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearchLVR.TextChanged
        If feedbackLock Then Exit Sub
        Dim i As Integer
        For i = 0 To (ListView2.Items.Count - 1)
            If ListView2.Items(i).SubItems(0).Text.Length >= txtSearchLVR.Text.Trim.Length Then
                If ListView2.Items(i).SubItems(0).Text.Substring(0, txtSearchLVR.Text.Trim.Length) = txtSearchLVR.Text.Trim.ToUpper Then
                    ListView2.SelectedItems.Clear()
                    ListView2.Items(i).Selected = True
                    Exit For
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Two passes: first the earliest street that starts with the search text, then the earliest
    ''' that contains it anywhere. For example, "st" with only "ELM ST" in the list fails the first
    ''' pass and matches in the second. Empty text selects the first street.
    ''' </summary>
    Private Sub TxtStreetSearch_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStreetSearch.TextChanged
        If feedbackLock Then Exit Sub
        Dim i As Integer
        For i = 0 To (lstStreets.Items.Count - 1)
            If lstStreets.Items.Item(i).ToString.Length >= txtStreetSearch.Text.Trim.Length Then
                If lstStreets.Items.Item(i).ToString.Substring(0, txtStreetSearch.Text.Trim.Length) = txtStreetSearch.Text.Trim.ToUpper Then
                    lstStreets.SetSelected(i, True)
                    Exit Sub
                End If
            End If
        Next i
        ' did not find an exact match beginning with the selected character, now try any ocurrence
        For i = 0 To (lstStreets.Items.Count - 1)
            ' The search text becomes part of a Like pattern, so *, ? and # typed by the user
            ' act as wildcards while [ is matched literally; Option Compare Text makes the match ignore case.
            If lstStreets.Items.Item(i).ToString Like "*" & Replace(txtStreetSearch.Text.Trim.ToUpper, "[", "[[]") & "*" Then
                lstStreets.SetSelected(i, True)
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Enter copies the selected street into the box, which reruns the search and reselects it, and
    ''' then calls DoLookupStreets. Apostrophe, space, backspace, period and hyphen pass unchecked,
    ''' so names such as O'Neil can be typed; every other key goes through
    ''' TrapInvalidKeyAlphaNumeric.
    ''' </summary>
    Private Sub TxtStreetSearch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStreetSearch.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            If lstStreets.SelectedItem IsNot Nothing Then
                txtStreetSearch.Text = lstStreets.SelectedItem.ToString
            End If
            DoLookupStreets()
        ElseIf KeyAscii <> 39 And KeyAscii <> 32 And KeyAscii <> 8 And KeyAscii <> 46 And KeyAscii <> 45 Then
            KeyAscii = TrapInvalidKeyAlphaNumeric(KeyAscii)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Turns the province combo into a two-letter code. A selected index maps by list position, so
    ''' the codes follow the combo's item order; for example, index 9 gives "On". An index above 12
    ''' returns "" without trying the text.
    ''' </summary>
    Private Function GetProvinceSymbolFromCmb(ByRef cmb As ComboBox) As String
        ' need this because combos do not insert constants.
        If cmb.SelectedIndex > -1 Then
            Select Case cmb.SelectedIndex
                Case 0 ' Lt("ALBERTA")
                    Return "AB"
                Case 1 'Lt("BRITISH COLUMBIA")
                    Return "BC"
                Case 2 'Lt("QUEBEC")
                    Return "QC"
                Case 3 'Lt("MANITOBA")
                    Return "MB"
                Case 4 'Lt("NEW BRUNSWICK")
                    Return "NB"
                Case 5 'Lt("NEWFOUNDLAND")
                    Return "NL"
                Case 6 'Lt("N.W. TERRITORIES")
                    Return "NT"
                Case 7 'Lt("NOVA SCOTIA")
                    Return "NS"
                Case 8 'Lt("NUNAVUT")
                    Return "NU"
                Case 9 'Lt("ONTARIO")
                    Return "On"
                Case 10 'Lt("PRINCE EDWARD ISLAND")
                    Return "PE"
                Case 11 'Lt("SASKATCHEWAN")
                    Return "SK"
                Case 12 'Lt("YUKON TERRITORY")
                    Return "YT"
                Case Else
                    Return ""
            End Select

        End If
        ' if selected index is not known, return the blank string as a last resort
        Select Case cmb.Text
            Case Lt("ALBERTA")
                Return "AB"
            Case Lt("BRITISH COLUMBIA")
                Return "BC"
            Case Lt("QUEBEC")
                Return "QC"
            Case Lt("MANITOBA")
                Return "MB"
            Case Lt("New BRUNSWICK")
                Return "NB"
            Case Lt("NEWFOUNDLAND")
                Return "NL"
            Case Lt("N.W. TERRITORIES")
                Return "NT"
            Case Lt("NOVA SCOTIA")
                Return "NS"
            Case Lt("NUNAVUT")
                Return "NU"
            Case Lt("ONTARIO")
                Return "On"
            Case Lt("PRINCE EDWARD ISLAND")
                Return "PE"
            Case Lt("SASKATCHEWAN")
                Return "SK"
            Case Lt("YUKON TERRITORY")
                Return "YT"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Fills ListView2 with the name and postal code of every LVR_Build_Gov row for the chosen
    ''' province and city, excluding RecordType 'A'. A province code and a city selection are both
    ''' required first.
    ''' </summary>
    Private Sub ShowLVRs()
        'shows all the LVR's that match the value in the cmbProvince and the lstCity combo boxes

        Dim rs As ADODB.Recordset = Nothing
        Dim aitems() As String
        Dim strSelect2 As String = String.Empty
        Dim sUpperPrefix As String = String.Empty
        Dim strCity As String
        Dim strCitySql As String

        If Len(GetProvinceSymbolFromCmb(cmbProvince)) = 0 Then
            MsgBox(Lt("No province selected"), MsgBoxStyle.OkOnly, Text)
            Exit Sub
        ElseIf lstCity.SelectedIndex < 0 Then
            MsgBox(Lt("No city selected"), MsgBoxStyle.OkOnly, Text)
            Exit Sub
        End If
        Try
            strCity = lstCity.SelectedItem.ToString
            ' When GetCityAndFSA leaves sUpperPrefix blank, strSelect2 is left out of the query.
            GetCityAndFSA(strCity, sUpperPrefix, strSelect2)
            ' Double quotes in the city are doubled because the name sits inside a double-quoted
            ' SQL literal. For example, a name containing one quote gets two in the query.
            strCitySql = Replace(strCity, """", """""")
            If Trim(sUpperPrefix) = "" Then
                rs = PostalDB.OpenRecordSet("Select * from LVR_Build_Gov where (RecordType<>'A') and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and MunicipalityName=""" & strCitySql & """")
            Else
                rs = PostalDB.OpenRecordSet("select * from LVR_Build_Gov where (RecordType<>'A') " & strSelect2 & " and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and MunicipalityName=""" & strCitySql & """")
            End If

            Me.ListView2.View = View.Details
            Me.ListView2.GridLines = True
            ' Columns and items are rebuilt on every call, so results from an earlier city never
            ' mix with new ones.
            Me.ListView2.Columns.Clear()
            Me.ListView2.Items.Clear()
            ListView2.Columns.Add("LVR")
            ListView2.Columns.Add("Postal Code")
            If Not (rs.EOF And rs.BOF) Then

                Do Until rs.EOF
                    ' Rebuilt for each row with three slots; only the first two are filled, as the
                    ' LVR and postal-code columns.
                    ReDim aitems(2)
                    aitems(0) = FVSADODB(rs.Fields("Name")).Trim
                    aitems(1) = FVSADODB(rs.Fields("PostalCode")).Trim

                    Me.ListView2.Items.Add(New ListViewItem(aitems))
                    rs.MoveNext()
                Loop

                ' Columns size to their content when rows were found and to their headers for an
                ' empty result.
                Me.ListView2.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            Else
                Me.ListView2.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            End If

            Exit Sub
        Catch excep As Exception
            ' Errors, including a failed query, are reported through GenericException, and the
            ' Finally block closes any recordset that was opened.
            GenericException(excep, Le("IADD:2144"))
        Finally
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End Try
    End Sub

End Class
