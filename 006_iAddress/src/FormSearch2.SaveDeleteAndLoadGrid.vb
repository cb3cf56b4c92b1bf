' Handles the save, delete and clear buttons of an address search form and fills its lookup grid
' from postal data. Saving either corrects and adds a new record, or updates the current row of
' viewForm's grid and the addlist table together, writing audit rows first when the audit trail is
' on. Deleting removes the row from addlist and the grid, then loads the next current row into the
' edit fields. LoadGrid scores postal rows by how their street name words match a filter text,
' formats each into display columns and sorts best matches to the top. Option Compare Text makes
' every =, <>, Select Case and default InStr comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When checked, a delete also reruns SetSearchFields and DoPCLookup for the record that
    ''' becomes current.
    ''' </summary>
    Public WithEvents chkAutoSearch As CheckBox
    Public WithEvents txtCorrectMessage As TextBox
    ''' <summary>
    ''' These boxes hold the address being edited; the add path copies them into a new record and
    ''' the update path writes them to both the grid row and the table.
    ''' </summary>
    Public WithEvents txtPC As TextBox
    Public WithEvents txtProv As TextBox
    Public WithEvents txtCity As TextBox
    Public WithEvents txtAdd As TextBox
    Public WithEvents txtAdd2 As TextBox

    ''' <summary>
    ''' Appends one row to the audit table in DbTemp by opening it, calling AddNew and Update.
    ''' Nothing is written when the audit trail is off or the values match. Errors go to
    ''' GenericException and the recordset is closed in Finally either way.
    ''' </summary>
    Public Sub AuditLog(ByRef id As String, ByRef fieldname As String, ByRef oldValue As String, ByRef newValue As String, ByVal actionTaken As String)
        Dim rs As ADODB.Recordset = Nothing
        Dim sql As String
        If Not GetAuditTrail() Then
            Exit Sub
        End If
        ' Under Option Compare Text a change of letter case only, such as "Main St" to "MAIN ST",
        ' counts as no change and is not logged.
        If oldValue = newValue Then Exit Sub 'do not audit if no change
        Try
            sql = "SELECT *  FROM audit"
            rs = ImpFile.DbTemp.OpenRecordSet(sql)
            rs.AddNew()
            rs.Fields("id").Value = id 'iAddressID is from the database
            ' Environ reads the UserName variable of the process environment.
            rs.Fields("User").Value = Environ("UserName") 'who
            rs.Fields("field").Value = fieldname 'which field changed
            rs.Fields("oldValue").Value = oldValue 'old value
            rs.Fields("newValue").Value = newValue 'new value
            rs.Fields("actionTaken").Value = actionTaken
            rs.Update()
        Catch ex As Exception
            GenericException(ex, Le("IADD:2139"))
        Finally
            If rs IsNot Nothing Then rs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Two paths: with optAddRecord checked the typed address is corrected and inserted as a new
    ''' record; otherwise the current grid row in viewForm is overwritten and saved to addlist.
    ''' </summary>
    Private Sub CmdAddressSave_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdAddressSave.Click
        Dim correctionResult, seperate, SQL As String
        Dim result As MsgBoxResult
        Dim Record As AddRecordsFields
        Dim errorMessage As String
        Try
            Cursor = Cursors.WaitCursor
            ' Exit Sub inside Try still runs Finally, so the wait cursor is restored.
            If viewForm Is Nothing Then Exit Sub
            ' An empty comment becomes "Manual Save" before either path reads it, so a comment is
            ' always stored.
            If txtComment.Text = "" Then
                txtComment.Text = Lt("Manual Save")
            End If
            Record = Nothing
            If optAddRecord.Checked Then
                Record.ADD = txtAdd.Text.Trim
                Record.add2 = txtAdd2.Text.Trim
                Record.city = txtCity.Text.Trim
                Record.PROV_STATE = txtProv.Text.Trim
                Record.PC_ZIP = txtPC.Text.Trim
                Record.FNAM = txtFirstName.Text.Trim
                Record.LNAM = txtLastName.Text.Trim
                Record.NAME1 = txtName1.Text.Trim
                Record.name2 = txtName2.Text.Trim
                Record.name3 = txtName3.Text.Trim
                Record.Status = txtStatus.Text.Trim
                Record.Comment = txtComment.Text.Trim
                ' The typed fields are only input to the correction; ParseAddressResult then
                ' overwrites the address fields and Status of Record, so the saved record holds
                ' the corrected address rather than what was typed.
                correctionResult = caPCAD.DoSingleCorrection(ImpFile.postalCACorrectionOptions, Record.ADD, Record.add2, Record.city, Record.PROV_STATE, Record.PC_ZIP, "", GetDataPath(), GetAddCorrectDBPath(ImpFile.mailingDate, True))
                seperate = ""
                caPCAD.ParseAddressResult(correctionResult, Record.ADD, Record.add2, Record.city, Record.PROV_STATE, Record.PC_ZIP, Record.Status, seperate)
                ' A non-empty result lists oversized fields; answering No leaves without saving,
                ' Yes goes on to AddSingleRecord.
                errorMessage = CheckNewRecordSizes(Record)
                If errorMessage <> "" Then
                    result = MsgBox(Lt("The field(s) ") & vbNewLine & errorMessage & vbNewLine & Lt("contains data that is longer than the maxium length for the field(s). ") & vbNewLine & Lt("Press YES to truncate the field(s) to the length of the column(s) in the database ") & vbNewLine & Lt("Press NO to Skip this record entirely"), MsgBoxStyle.YesNo, "iAddress™")
                    If result = MsgBoxResult.No Then Exit Sub

                End If
                AddSingleRecord(Record)
                viewForm.ViewWhich() : txtPC.Focus()
                MsgBox(Lt("Record Saved"), MsgBoxStyle.OkOnly, "iAddress™")
                ' DoClear empties the form for the next entry, and the Exit Sub below keeps the
                ' add path from also running the update path.
                DoClear()
                ChangeFonts(1, False, False, False, False)
                Exit Sub 'done with this option
            End If

            'must be updating old record
            With viewForm
                ' Auditing must come before the CellValue writes below, because the old values are
                ' read from the grid's current row; done afterwards it would compare the new text
                ' with itself and log nothing.
                If GetAuditTrail() Then 'track changes
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "ADD", CellValue(.grdDataGrid.CurrentRow, "ADD"), txtAdd.Text, "Record Updated")
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "ADD2", CellValue(.grdDataGrid.CurrentRow, "ADD2"), txtAdd2.Text, "Record Updated")
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "CITY", CellValue(.grdDataGrid.CurrentRow, "CITY"), txtCity.Text, "Record Updated")
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "PROV", CellValue(.grdDataGrid.CurrentRow, "PROV"), txtProv.Text, "Record Updated")
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "PC", CellValue(.grdDataGrid.CurrentRow, "PC"), txtPC.Text, "Record Updated")
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "STATUS", CellValue(.grdDataGrid.CurrentRow, "STATUS"), txtStatus.Text, "Record Updated")
                    AuditLog(CellValue(.grdDataGrid.CurrentRow, "ID"), "COMMENT", CellValue(.grdDataGrid.CurrentRow, "COMMENT"), txtComment.Text, "Record Updated")
                End If
                ' Each value has its single quotes doubled so an apostrophe, as in O'BRIEN, stays
                ' inside the SQL string literal.
                SQL = "UPDATE addlist SET [ADD]='" & txtAdd.Text.Replace("'", "''") & "',[ADD2]='" & txtAdd2.Text.Replace("'", "''") & "',[CITY]='" & txtCity.Text.Replace("'", "''") & "',[PROV]='" & txtProv.Text.Replace("'", "''") & "',[PC]='" & txtPC.Text.Replace("'", "''") & "'"
                ' The grid cells are updated alongside the SQL so the view matches the table
                ' without reloading.
                CellValue(.grdDataGrid.CurrentRow, "ADD", txtAdd.Text)
                CellValue(.grdDataGrid.CurrentRow, "ADD2", txtAdd2.Text)
                CellValue(.grdDataGrid.CurrentRow, "CITY", txtCity.Text)
                CellValue(.grdDataGrid.CurrentRow, "PROV", txtProv.Text)
                CellValue(.grdDataGrid.CurrentRow, "PC", txtPC.Text)
                ' A status of "Address Valid" is changed to "Address Corrected"; the label shows
                ' the translated text while the table and grid receive the English literal.
                If Lt("Address Valid") = txtStatus.Text Then
                    lblStatus.Text = Lt("Address Corrected")
                    SQL &= ",[Status]='Address Corrected'"
                    CellValue(.grdDataGrid.CurrentRow, "Status", "Address Corrected")
                End If
                SQL &= ",[comment]='" & txtComment.Text.Replace("'", "''") & "'"
                CellValue(.grdDataGrid.CurrentRow, "comment", txtComment.Text)
                ' If all five fields equal the ORIG columns (case-insensitive), the address was
                ' left as imported, so VALID becomes U; any difference marks it M for manual.
                If txtAdd.Text = CellValue(.grdDataGrid.CurrentRow, "ORIGADD") And
           txtAdd2.Text = CellValue(.grdDataGrid.CurrentRow, "ORIGADD2") And
           txtCity.Text = CellValue(.grdDataGrid.CurrentRow, "ORIGCITY") And
           txtProv.Text = CellValue(.grdDataGrid.CurrentRow, "ORIGPROV") And
           txtPC.Text = CellValue(.grdDataGrid.CurrentRow, "ORIGPC") Then
                    SQL &= ",[VALID]='U'"
                    txtComment.Text = Lt("Manual Uncorrectable")
                    CellValue(.grdDataGrid.CurrentRow, "VALID", "U")
                Else
                    SQL &= ",[VALID]='M'"
                    CellValue(.grdDataGrid.CurrentRow, "VALID", "M")
                End If
                ' The WHERE clause takes the grid's ID cell, so the row updated is whichever row
                ' is current in viewForm.
                SQL = SQL & " WHERE [iAddressID]=" & CellValue(.grdDataGrid.CurrentRow, "ID")
                ImpFile.DbTemp.Execute(SQL)
                SAVED = False
                txtStatus.Text = Lt("Address Saved")
            End With
            ChangeFonts(1, False, False, False, False)
        Catch ex As Exception
            ' Any failure in either path is shown here instead of being raised.
            MsgBox(Lt("Unable To save address : ") & ex.Message, MsgBoxStyle.OkOnly, "iAddress™")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub CmdClear_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdClear.Click
        DoClear()
    End Sub
    ''' <summary>
    ''' Resets the edit fields, search inputs, result lists and DisplayGrid; it runs after an added
    ''' record is saved, from the Clear and Exit buttons, and when a delete finds an empty grid.
    ''' </summary>
    Sub DoClear()
        txtAdd.Text = ""
        txtAdd2.Text = ""
        txtCity.Text = ""
        txtPC.Text = ""
        txtProv.Text = ""
        lblStatus.Text = ""
        txtNumber.Text = ""
        txtName1.Text = ""
        txtName2.Text = ""
        txtName3.Text = ""
        txtFirstName.Text = ""
        txtLastName.Text = ""
        txtStatus.Text = ""
        txtComment.Text = ""
        txtLongitude.Text = ""
        txtLatitude.Text = ""
        DisplayGrid.Rows.Clear()
        txtCitySearch.Text = ""
        cmbProvince.Text = ""
        lstCity.Items.Clear()
        lstStreets.Items.Clear()
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        ListView3.Items.Clear()
        txtCorrectMessage.Text = ""
        ChangeFonts(1, False, False, False, False)
    End Sub
    ''' <summary>
    ''' Asks for confirmation, deletes the current row's record from addlist by ID, removes it from
    ''' the grid, then loads the new current row into the edit fields.
    ''' </summary>
    Private Sub CmdDeleteRecord_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDeleteRecord.Click
        Dim Response As String
        If viewForm Is Nothing Then Exit Sub
        ' With no rows there is no current row whose ID could be read, so the form is just
        ' cleared.
        If viewForm.grdDataGrid.Rows.Count = 0 Then
            DoClear()
            Exit Sub
        End If
        Response = Lt("Are you sure you want to delete this record?")
        With viewForm
            If MsgBox(Response, MsgBoxStyle.YesNo, Lt("Confirm")) = MsgBoxResult.Yes Then
                ImpFile.DbTemp.Execute("DELETE FROM addlist WHERE iAddressID=" & CellValue(.grdDataGrid.CurrentRow, "ID"))
                If .grdDataGrid.Rows.Count = 0 Then
                    DoClear()
                    Exit Sub
                End If
                ' After the current row is removed the grid may have no current row; MoveFirst
                ' then selects one before the count is refreshed and GetRecord reads it.
                .grdDataGrid.Rows.Remove(.grdDataGrid.CurrentRow)
                If .grdDataGrid.CurrentRow Is Nothing Then .MoveFirst()
                .SetRecordCount()
                GetRecord(.grdDataGrid.CurrentRow, .grdDataGrid.Columns)
                If chkAutoSearch.Checked Then
                    SetSearchFields()
                    DoPCLookup()
                End If
            End If
        End With
        ChangeFonts(1, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Closes the form and then empties its fields.
    ''' </summary>
    Private Sub CmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        Me.Close()
        DoClear()
    End Sub

    ''' <summary>
    ''' Runs SQL against PostalDB and adds one DisplayGrid row per record whose street name matches
    ''' filterText. Slots 0 to 5 of each row hold number range, suite range, street or delivery
    ''' description, municipality, postal code, and box plus department; slot 6 holds the match
    ''' score.
    ''' </summary>
    Private Sub LoadGrid(ByVal SQL As String, Optional ByVal filterText As String = "")
        Dim rs, rs2 As ADODB.Recordset
        Dim arrData() As String
        Dim HighestSortValue As Integer
        Dim spaceLocation As Integer
        Dim SubString As String
        Dim currentName As String
        Dim showFlag As Boolean
        Dim Type1, Station As String
        Dim NumberSfx As String
        Dim msg2 As String
        Dim DepartmentData As String
        Dim RecordType As String
        rs = Nothing
        rs2 = Nothing
        Try
            rs = PostalDB.OpenRecordSet(SQL)
            ' Accents are stripped from the filter before matching.
            filterText = RemoveAccents(filterText)
            ' The grid is reset before rows are added, so each call replaces the previous results.
            ResetGrid()
            While Not rs.EOF
                showFlag = False
                HighestSortValue = 0
                ' With an empty filter every row is shown. The loop below still sets the score to
                ' the length of the longest non-article word, so the score stays 0 only when the name
                ' is empty or only articles.
                If filterText = "" Then
                    HighestSortValue = 0
                    showFlag = True
                End If
                ' A space is added after each apostrophe so the name splits there too; L'ACADIE
                ' becomes the words L' and ACADIE.
                currentName = Replace(FVSADODB(rs.Fields("StreetName")), "'", "' ")
                While currentName <> ""
                    spaceLocation = InStr(currentName, Space(1))
                    If spaceLocation = 0 Then
                        SubString = currentName : currentName = ""
                    Else
                        SubString = Mid(currentName, 1, spaceLocation - 1)
                        currentName = Mid(currentName, spaceLocation + 1)
                    End If
                    If WordIsArticle(SubString) Then 'make sure it is not just an artical (a,an,the,)
                    ElseIf (InStr(filterText, SubString, CompareMethod.Text) > 0) Or Trim(filterText) = "" Then
                        If SubString.Length > HighestSortValue Then HighestSortValue = SubString.Length
                        showFlag = True
                    End If
                End While

                If showFlag Then
                    'prepare all rows.
                    ReDim arrData(7)
                    ' Two digits make the text sort agree with numeric order: "09" sorts below
                    ' "10", whereas "9" would sort above it. This holds for scores 0 to 99.
                    arrData(6) = HighestSortValue.ToString("00")
                    ' The number column is filled when either end of the range is present. From
                    ' 100, suffix 2, to 198 and sequence 2 gives "100(½) to 198 Even"; suffix
                    ' codes 1 to 3 become fractions and any other suffix is shown as is.
                    If Len(FVSADODB(rs.Fields("StreetAddressFromNumber")) & FVSADODB(rs.Fields("StreetAddressToNumber"))) > 0 Then
                        arrData(0) = FVSADODB(rs.Fields("StreetAddressFromNumber"))
                        If FVSADODB(rs.Fields("StreetAddressNumberSuffixFrom")) <> "" Then
                            NumberSfx = FVSADODB(rs.Fields("StreetAddressNumberSuffixFrom"))
                            If NumberSfx = "1" Then 'use fractions 
                                arrData(0) &= "(" & "¼" & ")" 'one quarter
                            ElseIf NumberSfx = "2" Then
                                arrData(0) &= "(" & "½" & ")" 'one half
                            ElseIf NumberSfx = "3" Then
                                arrData(0) &= "(" & "¾" & ")" 'three quarters
                            Else
                                arrData(0) &= "(" & FVSADODB(rs.Fields("StreetAddressNumberSuffixFrom")) & ")"
                            End If
                        End If
                        arrData(0) &= Lt(" to ") & FVSADODB(rs.Fields("StreetAddressToNumber"))
                        If FVSADODB(rs.Fields("StreetAddressNumberSuffixTo")) <> "" Then
                            NumberSfx = FVSADODB(rs.Fields("StreetAddressNumberSuffixTo"))
                            If NumberSfx = "1" Then 'use fractions 
                                arrData(0) &= "(" & "¼" & ")" 'one quarter
                            ElseIf NumberSfx = "2" Then
                                arrData(0) &= "(" & "½" & ")" 'one half
                            ElseIf NumberSfx = "3" Then
                                arrData(0) &= "(" & "¾" & ")" 'three quarters
                            Else
                                arrData(0) &= "(" & FVSADODB(rs.Fields("StreetAddressNumberSuffixTo")) & ")"
                            End If
                        End If
                        ' Sequence 1 appends Odd and 2 appends Even; any other value, or a missing
                        ' one read as 0, appends nothing.
                        If FVIADODB(rs.Fields("StreetAddressSequence"), 0) = 1 Then
                            arrData(0) &= Space(1) & Lt("Odd")
                        ElseIf FVIADODB(rs.Fields("StreetAddressSequence"), 0) = 2 Then
                            arrData(0) &= Space(1) & Lt("Even")
                        End If
                    Else
                        arrData(0) = ""
                    End If
                    ' A suite range with only one end present still shows both parts, for example
                    ' "5 to ".
                    If Len(FVSADODB(rs.Fields("SuiteFromNumber")) & FVSADODB(rs.Fields("SuiteToNumber"))) > 0 Then arrData(1) = FVSADODB(rs.Fields("SuiteFromNumber")) & Lt(" to ") & FVSADODB(rs.Fields("SuiteToNumber")) Else arrData(1) = ""

                    ' RecordType picks the description: 5 and F are general delivery prefixed GD,
                    ' 4 is a route service, 3, D and E are delivery installations, and anything
                    ' else is a street address.
                    Select Case FVSADODB(rs.Fields("RecordType"))
                        Case "5", "F"
                            arrData(2) = "GD " & FVSADODB(rs.Fields("DelInstAreaName")) & Space(1) & FVSADODB(rs.Fields("DelInstType")) & Space(1) & FVSADODB(rs.Fields("DelInstQualifier"))

                        Case "4"
                            arrData(2) = FVSADODB(rs.Fields("RouteServiceType")) & Space(1) & FVSADODB(rs.Fields("RouteServiceNumber"))
                        Case "3", "D", "E"
                            arrData(2) = FVSADODB(rs.Fields("DelInstAreaName")) & Space(1) & FVSADODB(rs.Fields("DelInstType")) & Space(1) & FVSADODB(rs.Fields("DelInstQualifier"))

                        Case Else
                            Type1 = FVSADODB(rs.Fields("StreetTypeCode"))
                            Type1 = Type1.Trim()
                            Station = FVSADODB(rs.Fields("StreetName"))
                            ' French street types go before the name, for example RUE PRINCIPALE.
                            ' An empty StreetName gives an empty first character, which is not
                            ' numeric.
                            If IsFrench(Type1) And (IsNumeric(Mid(Station, 1, 1)) = False) Then
                                arrData(2) = Type1 & Space(1) & Trim(Station & Space(1) & FVSADODB(rs.Fields("StreetDirCode")))
                            Else
                                ' Otherwise the type follows the name: MAIN, ST and direction N
                                ' give "MAIN ST N"; Trim drops the trailing space when the
                                ' direction is empty.
                                arrData(2) = Station & Space(1) & Trim(Type1 & Space(1) & FVSADODB(rs.Fields("StreetDirCode")))
                            End If
                    End Select

                    arrData(3) = FVSADODB(rs.Fields("MunicipalityName"))
                    arrData(4) = FVSADODB(rs.Fields("PostalCode"))
                    ' One box number gives "PO Box 12 ", a range gives "PO Boxes 12 - 40 "; the
                    ' trailing space separates any department text appended below.
                    If FVBADODB(rs.Fields("LockBox")) = True Then
                        If FVSADODB(rs.Fields("LockBoxBagFromNumber")) = FVSADODB(rs.Fields("LockBoxBagToNumber")) Then
                            arrData(5) = Lt("PO Box") & Space(1) & FVSADODB(rs.Fields("LockBoxBagFromNumber")) & Space(1)
                        Else
                            arrData(5) = Lt("PO Boxes") & Space(1) & FVSADODB(rs.Fields("LockBoxBagFromNumber")) & Le(" - ") & FVSADODB(rs.Fields("LockBoxBagToNumber")) & Space(1)
                        End If
                    End If
                    DepartmentData = String.Empty
                    msg2 = FVSADODB(rs.Fields("RecordType"))
                    ' Department and branch names are read only for record types B to F; any other
                    ' type jumps past that read with DepartmentData still empty.
                    If msg2 <> Le("B") AndAlso
                       msg2 <> Le("C") AndAlso
                       msg2 <> Le("D") AndAlso
                       msg2 <> Le("E") AndAlso
                       msg2 <> Le("F") Then
                        GoTo nextstep
                    End If
                    ' FieldExistsGeneric lets queries whose result has no DepartmentName column
                    ' still load.
                    If Not (rs.EOF And rs.BOF) And FieldExistsGeneric("DepartmentName", rs) Then
                        DepartmentData = FVSADODB(rs.Fields("DepartmentName")) & Space(1) & FVSADODB(rs.Fields("BranchName"))
                    End If
nextstep:
                    RecordType = FVSADODB(rs.Fields("RecordType"))
                    ' Each type adds a label: A becomes "Building" and F "GD", replacing any
                    ' department text, B and D prefix "LVR:", C and E prefix "Gov:", and other
                    ' types add nothing.
                    Select Case RecordType
                        Case Le("A")
                            msg2 = "Building"
                            DepartmentData = Lt(msg2)
                        Case Le("B"), Le("D")
                            msg2 = "LVR:"
                            DepartmentData = Lt(msg2) & Space(1) & DepartmentData
                        Case Le("C"), Le("E")
                            msg2 = "Gov:"
                            DepartmentData = Lt(msg2) & Space(1) & DepartmentData
                        Case Le("F")
                            msg2 = "GD"
                            DepartmentData = Lt(msg2)
                    End Select
                    arrData(5) &= DepartmentData
                    DisplayGrid.Rows.Add(arrData)
                End If
                rs.MoveNext()
            End While
            ' Column 6 holds the score and stays hidden; a descending sort on it puts the rows
            ' with the longest matching word first.
            DisplayGrid.Columns(6).Visible = False 'hide the hidden ordering column
            DisplayGrid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            'sort this column descending
            DisplayGrid.Sort(DisplayGrid.Columns(6), System.ComponentModel.ListSortDirection.Descending)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2140"))
        Finally
            ' Both recordsets are closed even when an exception was reported.
            If rs IsNot Nothing Then rs.Close()
            If rs2 IsNot Nothing Then rs2.Close()
        End Try

    End Sub

End Class
