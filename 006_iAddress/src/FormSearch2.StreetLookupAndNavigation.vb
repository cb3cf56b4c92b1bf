' Builds address searches against the Common_Address table from the form's text boxes, the city
' and street lists and the province combo box, and passes each query to LoadGrid, sometimes with
' an uppercased address string as the second argument. It also steps viewForm's grid to the next
' or previous row and copies that row into the search fields through GetRecord, optionally running
' DoPCLookup right after. The street, PO box and route searches first read the selected city and
' take whatever GetCityAndFSA leaves in strFSASql, stripping "and" from it so it can stand
' directly after WHERE. Option Compare Text makes the string comparisons and Like tests in this
' file case-insensitive.
Option Compare Text

Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on CmdLookupStreet_Click can attach to its
    ''' Click event.
    ''' </summary>
    Public WithEvents cmdLookupStreet As System.Windows.Forms.Button

    Private Sub CmdLookupStreet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookupStreet.Click
        Try
            Cursor = Cursors.WaitCursor
            cmdLookupStreet.Enabled = False
            ' Writes the normalized province back into txtProv, so the box shows the code the
            ' queries below actually filter on.
            txtProv.Text = GetProvinceSymbol(Trim(RemoveAccents(txtProv.Text)))
            ' Tries the most specific filter first: city, province and address. It then falls back
            ' to province with address, then city with address. If there is no address, or only an
            ' address, it asks for confirmation before running a broad query.
            If Trim(txtCity.Text) <> "" And Trim(txtProv.Text) <> "" And (Trim(txtAdd.Text) <> "" Or Trim(txtAdd2.Text) <> "") Then
                ' The second LoadGrid argument joins both address lines with a space and
                ' uppercases them, e.g. "12 Main St" and "" give "12 MAIN ST " with a trailing
                ' space.
                LoadGrid("select * from Common_Address where MunicipalityName=""" & SQLDoubleQuote(Trim(RemoveAccents(txtCity.Text))) & """ and ProvinceCode=""" & SQLDoubleQuote(Trim(txtProv.Text)) & """ ORDER BY STREETNAME, StreetTypeCode, StreetDirCode, StreetAddressFromNumber, SuiteFromNumber, RouteServiceType, RouteServiceNumber, DelInstAreaName, DelInstType, DelInstQualifier", UCase(txtAdd.Text & " " & txtAdd2.Text))
            Else
                If Trim(txtProv.Text) <> "" And (Trim(txtAdd.Text) <> "" Or Trim(txtAdd2.Text) <> "") Then
                    LoadGrid("select * from Common_Address where ProvinceCode=""" & SQLDoubleQuote(Trim(txtProv.Text)) & """", UCase(txtAdd.Text & " " & txtAdd2.Text))
                Else
                    If Trim(RemoveAccents(txtCity.Text)) <> "" And (Trim(txtAdd.Text) <> "" Or Trim(txtAdd2.Text) <> "") Then
                        LoadGrid("select * from Common_Address where MunicipalityName=""" & SQLDoubleQuote(Trim(RemoveAccents(txtCity.Text))) & """ ORDER BY STREETNAME, StreetTypeCode, StreetDirCode, StreetAddressFromNumber, SuiteFromNumber, RouteServiceType, RouteServiceNumber, DelInstAreaName, DelInstType, DelInstQualifier", UCase(txtAdd.Text & " " & txtAdd2.Text))
                    Else
                        If Trim(txtAdd.Text) = "" And Trim(txtAdd2.Text) = "" Then
                            ' If the user answers No, nothing is loaded, but the Finally block
                            ' still re-enables the button.
                            If MsgBox(Lt("The operation will take a long time") & Environment.NewLine & Lt("Entering an address in address fields is the preferred method of searching efficiently") & Environment.NewLine & Environment.NewLine & Lt("Would you like to continue? "), MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.Yes Then
                                ' Reached only with both address lines empty, so each query here
                                ' passes "" as the address string. If city and province are also
                                ' empty, no query runs.
                                If Trim(txtProv.Text) <> "" And Trim(RemoveAccents(txtCity.Text)) <> "" Then
                                    LoadGrid("select * from Common_Address where MunicipalityName=""" & SQLDoubleQuote(Trim(RemoveAccents(txtCity.Text))) & """ and ProvinceCode=""" & SQLDoubleQuote(Trim(txtProv.Text)) & """", "")
                                ElseIf Trim(txtProv.Text) <> "" Then
                                    LoadGrid("select * from Common_Address where ProvinceCode=""" & SQLDoubleQuote(Trim(txtProv.Text)) & """", "")
                                ElseIf Trim(txtCity.Text) <> "" Then
                                    LoadGrid("select * from Common_Address where MunicipalityName=""" & SQLDoubleQuote(Trim(RemoveAccents(txtCity.Text))) & """", "")
                                End If
                            End If
                        Else
                            If MsgBox(Lt("This operation will take a long time") & Environment.NewLine & Lt(" Entering the province and/or City are preferred methods of searching efficiently") & Environment.NewLine & Environment.NewLine & Lt("Would you like to continue? "), MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.Yes Then
                                ' Address given but neither city nor province: searches the whole
                                ' table, filtered only by the address string.
                                LoadGrid("select * from Common_Address", UCase(txtAdd.Text & " " & txtAdd2.Text))
                            End If
                        End If
                    End If
                End If
            End If
            ' The Finally block re-enables the button and restores the cursor and fonts, even
            ' when an exception occurs.
        Finally
            cmdLookupStreet.Enabled = True
            Cursor = Cursors.Default
            ChangeFonts(1)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the grid with the rows for the selected street in the selected city and province. It
    ''' shows a message instead when no street is selected. If no city is selected, municipality
    ''' stays empty and the queries compare MunicipalityName to an empty string.
    ''' </summary>
    Private Sub DoLookupStreets()
        Dim strCitySql, strFSASql As String
        Dim municipality As String

        strFSASql = String.Empty
        strCitySql = String.Empty
        municipality = String.Empty
        If (Not lstCity.SelectedItem Is Nothing) Then
            municipality = lstCity.SelectedItem.ToString
            GetCityAndFSA(municipality, strCitySql, strFSASql)
            ' Removes every "and" from the FSA clause so it can follow WHERE directly; each query
            ' below supplies its own " and" joins.
            strFSASql = Replace(strFSASql, "and", "")
        End If
        If (Not lstStreets.SelectedItem Is Nothing) Then
            ' Without a house number, the FSA clause is used when present and every row for the
            ' street is returned.
            If Trim(txtNumber.Text) = "" Then
                If Trim(strFSASql) <> "" Then
                    Call LoadGrid("SELECT * FROM Common_Address WHERE " & strFSASql & " and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and  MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and streetname = """ & SQLDoubleQuote(lstStreets.SelectedItem.ToString) & """ order by StreetName, StreetAddressFromNumber ", "")
                Else ' street search is only using the city and ignoring the FSA
                    Call LoadGrid("SELECT * FROM Common_Address WHERE ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and streetname = """ & SQLDoubleQuote(lstStreets.SelectedItem.ToString) & """ order by StreetName, StreetAddressFromNumber ", "")
                End If
            Else
                ' With a house number, the FSA clause is not used. The parity from GetAnyNumber
                ' picks the StreetAddressSequence values: even numbers match '2' or '3', odd
                ' numbers match '1' or '3'. For example, 124 is even, so only '2' and '3' rows are
                ' kept.
                If GetAnyNumber(txtNumber.Text) Mod 2 = 0 Then
                    ' The number must fall inside the row's range: for "124",
                    ' StreetAddressFromNumber<=124 and StreetAddressToNumber>=124, using Val of
                    ' the trimmed text.
                    Call LoadGrid("SELECT * FROM Common_Address WHERE ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and streetname = """ & SQLDoubleQuote(lstStreets.SelectedItem.ToString) & """ and StreetAddressFromNumber<=" & Val(Trim(txtNumber.Text)) & " and StreetAddressToNumber>=" & Val(Trim(txtNumber.Text)) & " and (StreetAddressSequence='2' or StreetAddressSequence='3') order by StreetName, StreetAddressFromNumber ", "")
                Else
                    Call LoadGrid("SELECT * FROM Common_Address WHERE ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and streetname = """ & SQLDoubleQuote(lstStreets.SelectedItem.ToString) & """ and StreetAddressFromNumber<=" & Val(Trim(txtNumber.Text)) & " and StreetAddressToNumber>=" & Val(Trim(txtNumber.Text)) & " and (StreetAddressSequence='1' or StreetAddressSequence='3') order by StreetName, StreetAddressFromNumber ", "")
                End If
            End If
        Else
            MsgBox(Lt("No street selected"), MsgBoxStyle.OkOnly, Text)
        End If
    End Sub

    ''' <summary>
    ''' Buttons stay disabled while the grid moves and the fields are refilled, so a second click
    ''' cannot start another move mid-update. txtNumber is cleared because it belongs to the
    ''' previous record.
    ''' </summary>
    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdNext.Click
        If Not viewForm Is Nothing Then
            If Not viewForm.grdDataGrid.CurrentRow Is Nothing Then
                EnableDisableButtons(False)
                lblStatus.Text = ""
                txtNumber.Text = ""
                With viewForm
                    .MoveNext()
                    GetRecord(.grdDataGrid.CurrentRow, .grdDataGrid.Columns)
                End With
                ChangeFonts(1)
                ' With auto-search on, the freshly loaded record is copied into the search fields
                ' and looked up at once.
                If chkAutoSearch.Checked Then
                    SetSearchFields()
                    DoPCLookup()
                End If
                EnableDisableButtons(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CmdNext_Click but moves to the previous grid row before GetRecord copies it into the
    ''' fields.
    ''' </summary>
    Private Sub CmdPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdPrev.Click
        If Not viewForm Is Nothing Then
            If Not viewForm.grdDataGrid.CurrentRow Is Nothing Then
                EnableDisableButtons(False)
                lblStatus.Text = ""
                txtNumber.Text = ""
                With viewForm
                    .MovePrevious()
                    GetRecord(.grdDataGrid.CurrentRow, .grdDataGrid.Columns)
                End With
                ChangeFonts(1)
                If chkAutoSearch.Checked Then
                    SetSearchFields()
                    DoPCLookup()
                End If
                EnableDisableButtons(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the input boxes from the ORIG* columns of the current grid row. It only does so
    ''' when ImpFile.jobLoaded is set, and it neither reloads the grid nor runs a search.
    ''' </summary>
    Private Sub CmdRevert_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdRevert.Click
        If Not viewForm Is Nothing Then
            If Not viewForm.grdDataGrid.CurrentRow Is Nothing Then
                If ImpFile.jobLoaded Then
                    With viewForm.grdDataGrid
                        txtAdd.Text = CellValue(.CurrentRow, "ORIGADD")
                        txtAdd2.Text = CellValue(.CurrentRow, "ORIGADD2")
                        txtCity.Text = CellValue(.CurrentRow, "ORIGCITY")
                        txtProv.Text = CellValue(.CurrentRow, "ORIGPROV")
                        txtPC.Text = CellValue(.CurrentRow, "ORIGPC")
                    End With
                End If
            End If
        End If
    End Sub

    Private Sub CmdSearchPOBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearchPOBox.Click
        Dim strCitySql, strFSASql As String
        Dim municipality As String

        strFSASql = String.Empty
        strCitySql = String.Empty
        municipality = String.Empty

        ' The city selection is read before the PO box number is validated, so GetCityAndFSA runs
        ' even when the method then exits early.
        If Not lstCity.SelectedItem Is Nothing Then
            municipality = lstCity.SelectedItem.ToString
            GetCityAndFSA(municipality, strCitySql, strFSASql)
            strFSASql = Replace(strFSASql, "and", "")
        End If
        If Trim(txtPOBoxNum.Text) = "" Then
            MsgBox(Lt("You must enter a PO Box number to search for"), MsgBoxStyle.OkOnly, "iAddress™")
            txtPOBoxNum.Focus()
            Exit Sub
        End If
        ' Needs both a selected city and a province. Only RecordType '3' rows whose
        ' LockBoxBagFromNumber..LockBoxBagToNumber range contains the box number are returned.
        If Not lstCity.SelectedItem Is Nothing And cmbProvince.SelectedIndex >= 0 Then
            If Trim(strFSASql) <> "" Then
                ' Here the box number is converted with GetAnyNumber, while the branch without an
                ' FSA clause uses Val of the raw text.
                Call LoadGrid("SELECT * FROM Common_Address WHERE " & strFSASql & " and MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and RecordType='3' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and LockBoxBagFromNumber<=" & GetAnyNumber(txtPOBoxNum.Text).ToString & " and LockBoxBagToNumber>=" & GetAnyNumber(txtPOBoxNum.Text).ToString, "")
            Else
                Call LoadGrid("SELECT * FROM Common_Address WHERE MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and RecordType='3' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and LockBoxBagFromNumber<=" & Val(Me.txtPOBoxNum.Text) & " and LockBoxBagToNumber>=" & Val(Me.txtPOBoxNum.Text), "")
            End If
        Else
            MsgBox(Lt("No city or province selected"), MsgBoxStyle.OkOnly, Text)
        End If
    End Sub

    Private Sub CmdSearchRouteNum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearchRouteNum.Click
        Dim strCitySql, strFSASql As String
        Dim municipality As String

        strFSASql = String.Empty
        strCitySql = String.Empty
        municipality = String.Empty

        If Not lstCity.SelectedItem Is Nothing Then
            municipality = lstCity.SelectedItem.ToString
            GetCityAndFSA(municipality, strCitySql, strFSASql)
            strFSASql = Replace(strFSASql, "and", "")
        End If
        If Trim(txtRouteNum.Text) = "" Then
            MsgBox(Lt("You must enter a Rural Route Number to search for"), MsgBoxStyle.OkOnly, "iAddress™")
            txtRouteNum.Focus()
            Exit Sub
        End If
        ' Checks the city with SelectedIndex rather than SelectedItem as the PO box search does.
        ' Only RecordType '4' rows whose RouteServiceNumber equals the GetAnyNumber value of
        ' txtRouteNum are returned.
        If lstCity.SelectedIndex >= 0 And cmbProvince.SelectedIndex >= 0 Then
            If Trim(strFSASql) <> "" Then
                LoadGrid("SELECT * FROM Common_Address WHERE " & strFSASql & " and MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and RecordType='4' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and RouteServiceNumber=" & GetAnyNumber(Me.txtRouteNum.Text).ToString, "")
            Else
                LoadGrid("SELECT * FROM Common_Address WHERE MunicipalityName = """ & SQLDoubleQuote(municipality) & """ and RecordType='4' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "' and RouteServiceNumber=" & GetAnyNumber(Me.txtRouteNum.Text).ToString, "")
            End If

        Else
            MsgBox(Lt("No city or province selected"), MsgBoxStyle.OkOnly, Text)
        End If
    End Sub

    Private Sub CmdSetOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetOptions.Click
        Try
            ' Shows the options dialog modally; Using disposes it once it closes. Any exception
            ' goes to GenericException, and fonts are reset either way.
            Using f As FormCanCorrectionOptionsLookup = New FormCanCorrectionOptionsLookup
                f.ShowDialog(Me)
            End Using

        Catch ex As Exception
            GenericException(ex, Le("IADD:2003"))
        Finally
            ChangeFonts(1)
        End Try
    End Sub

    ''' <summary>
    ''' Searches circularly for the next street containing txtStreetSearch, starting just after the
    ''' current selection. With 5 items and index 3 selected, it checks 4, then 0 through 3. When
    ''' the last item is selected, idx wraps to 0. When nothing is selected, SelectedIndex is -1, so
    ''' idx becomes 0 and the whole list is scanned once.
    ''' </summary>
    Private Sub CmdStreetNameNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdStreetNameNext.Click
        Dim idx As Integer : idx = lstStreets.SelectedIndex + 1
        If idx > lstStreets.Items.Count - 1 Then
            idx = 0
        End If
        For i As Integer = idx To lstStreets.Items.Count - 1
            ' Under Option Compare Text, Like ignores case. Any ? or # in the search text acts as a
            ' wildcard, while [ is matched literally.
            If lstStreets.Items.Item(i).ToString Like "*" & Replace(Me.txtStreetSearch.Text.Trim.ToUpper, "[", "[[]") & "*" Then
                lstStreets.SetSelected(i, True)
                Exit Sub
            End If
        Next
        ' The second pass runs from the top up to and including the current item, so the selection
        ' stays put when only it matches. With no selection, the range 0 To -1 is empty and the
        ' loop is skipped.
        idx = lstStreets.SelectedIndex
        For i As Integer = 0 To idx
            If lstStreets.Items.Item(i).ToString Like "*" & Replace(Me.txtStreetSearch.Text.Trim.ToUpper, "[", "[[]") & "*" Then
                lstStreets.SetSelected(i, True)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub CmdValid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdValid.Click
        Call DoValidationCheck()
        ' Reads validValue after DoValidationCheck. Only "U" leads to DoPrediction; any other
        ' value clears the grid.
        If validValue = "U" Then
            Call DoPrediction()
        Else
            Call ClearGrid()
        End If
    End Sub
End Class
