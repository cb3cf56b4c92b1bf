' Fills the filter form's four list boxes with per-value record counts from the addlist table, and
' removes the rows picked in the province/state and postal-code lists. PopulateList runs grouped
' queries on ImpFile.DbTemp; for the province, postal and city lists each query is paired with a
' second query limited to mergefile = -1 rows, and FillListBox receives both. The Exclude routines
' read the selected list items back, cut off the record-count suffix, copy the matching rows into
' excludelist and then delete them from addlist, adding the values returned by db.Execute to the
' shared ExcludeResults. Unless filterSeeds is set, rows with mergefile = -1 are kept. Option
' Compare Text makes every VB string comparison here case-insensitive, including the "Empty"
' tests.
Option Compare Text

Imports iAddress.FNC_CLS
Imports iAddress.modSTDRecordSetUtilsADODB


Partial Friend Class FormFilterMailing2
    Inherits System.Windows.Forms.Form

    '=======================================================
    '
    '                 Local Variables and Classes
    '
    '=======================================================

    Private Sub CmdSaveExportJob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveExportJob.Click
        Dim outfile As String = "FilterSave"
        ' The message text depends only on the Boolean that SavePartialjob returns for the fixed
        ' name "FilterSave".
        If SavePartialjob(Me, outfile) = True Then
            MsgBox(Lt("Job Saved"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Saved"))
        Else
            MsgBox(Lt("Job not Saved"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job not Saved"))
        End If
    End Sub

    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdView.Click
        ' The viewer opens already set to its filtered option. The Using block disposes it before
        ' the random-select label is refreshed.
        Using viewDatabase As New FormViewDatabase2

            viewDatabase.optFiltered.Checked = True
            viewDatabase.ShowDialog(Me)

        End Using
        SetRandomSelectLabel()

    End Sub

    Private Sub ComboColumnNames_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboColumnNames.DoubleClick
        ' When nothing is selected, SelectedIndex is -1 and Items(-1) throws; the handler jumps
        ' straight to the exit, so a stray double-click does nothing.
        On Error GoTo PROC_EXIT

        ' Assigning SelectedText replaces any highlighted text in the expert box, or inserts the
        ' column name at the caret if nothing is highlighted.
        Me.TxtExpertValue.SelectedText = Me.ComboColumnNames.Items(Me.ComboColumnNames.SelectedIndex).ToString

PROC_EXIT:
        Exit Sub
    End Sub

    Public Sub StartFilterWithOptions(ByRef parent As Form, ByVal startTab As String)
        ' The start tab is stored before ShowDialog, so it is already set while the dialog runs.
        ' Close runs only after the modal dialog returns.
        holdPageName = startTab
        ShowDialog(parent)
        Me.Close()
    End Sub

    Private Sub RemovePage(ByVal pageName As String)
        ' IndexOfKey returns -1 for an unknown key, so removing a page that is absent or already
        ' removed does nothing.
        If SSTab1.TabPages.IndexOfKey(pageName) > -1 Then
            ' The page object is kept in removedPagesList before it leaves the tab control, so a
            ' reference to it survives the removal.
            removedPagesList.Add(SSTab1.TabPages(pageName))
            SSTab1.TabPages.RemoveAt(SSTab1.TabPages.IndexOfKey(pageName))
        End If
    End Sub

    Public Sub PopulateList()

        Dim rsTemp As ADODB.Recordset
        rsTemp = Nothing

        ' Skips the rebuild when no job is loaded, automation is running, there is no temp
        ' database, or a rebuild is already in progress. The last test stops re-entry from control
        ' events raised while the lists are cleared and refilled.
        If Not ImpFile.jobLoaded Or typeAutomate.Automation_ON Or ImpFile.DbTemp Is Nothing Or currentlyPopulating Then
            Exit Sub
        End If

        Try

            ' The flag is set inside the outer Try and cleared in its Finally, so an exception in
            ' any query still lets later calls run.
            currentlyPopulating = True

            Dim provName As String
            Dim sizeLimit As String
            Dim selectStr1 As String
            Dim zipChar As String
            Dim addressCode, zipPadded As String

            Try
                lstAddress.Items.Clear()
                lstProvince.Items.Clear()
                lstFSA.Items.Clear()
                lstCity.Items.Clear()

                ' Gives one row per address-type code with its row count; field 1 is the unnamed
                ' count column.
                rsTemp = ImpFile.DbTemp.OpenRecordSet("select addType, count(*) from addlist group by addType")
                If Not rsTemp.EOF Then
                    rsTemp.MoveFirst()

                    Do While Not rsTemp.EOF

                        ' The default stays in place for country modes other than CA_DB and US_DB,
                        ' for example INT_DB, because no inner Select Case runs for them.
                        provName = "Empty"

                        addressCode = FVSADODB(rsTemp.Fields("addtype"))
                        Select Case ImpFile.currentCountryMode
                            Case "CA_DB"
                                Select Case addressCode
                                    Case "A"
                                        provName = Lt("Apartment")
                                    Case "L"
                                        provName = Lt("LVR")
                                    Case "N"
                                        provName = Lt("Residence")
                                    Case "P"
                                        provName = Lt("PO Box")
                                    Case "R"
                                        provName = Lt("Rural Route")
                                    Case "D"
                                        provName = Lt("General Delivery")
                                    Case "G"
                                        provName = Lt("Government")
                                    Case Else
                                        provName = Lt("Unknown")
                                End Select
                            Case "US_DB"
                                Select Case addressCode
                                    Case "H"
                                        provName = Lt("Highrise")
                                    Case "G"
                                        provName = Lt("General Delivery")
                                    Case "S"
                                        provName = Lt("Street")
                                    Case "P"
                                        provName = Lt("P.O. Box")
                                    Case "R"
                                        provName = Lt("Rural Route")
                                    Case "F"
                                        provName = Lt("Firm/Building")
                                    Case Else
                                        provName = Lt("Unknown")
                                End Select
                        End Select

                        ' This is a string comparison under Option Compare Text, not a numeric
                        ' one: "12" > "0" is true, so only a count that reads exactly "0" or sorts
                        ' below it is left out.
                        If FVSADODB(rsTemp.Fields(1)) > "0" Then
                            lstAddress.Items.Add(provName + Li("   (Records ") + FVSADODB(rsTemp.Fields(1)) + ")")
                        End If

                        rsTemp.MoveNext()
                    Loop
                End If

            Finally
                ' The inner Finally closes the address-type recordset before the other lists are
                ' built, even when reading it fails.
                If rsTemp IsNot Nothing Then
                    rsTemp.Close()
                    rsTemp = Nothing
                End If
            End Try

            Select Case ImpFile.currentCountryMode
                Case "CA_DB", "INT_DB"
                    ' zipChar is a string that defaults to "3"; the expression zipChar - 3
                    ' converts it to a number. Example: with "5" the key is left(pc,3) plus
                    ' mid(...,2), so "A1B 2C3" and "A1B2C3" both group under "A1B2C". With "3" the
                    ' mid length is 0 and only the first three characters count.
                    zipChar = "3"
                    If Opt3Char.Checked = True Then
                        zipChar = "3"
                    ElseIf opt4Char.Checked = True Then
                        zipChar = "4"
                    ElseIf opt5Char.Checked = True Then
                        zipChar = "5"
                    ElseIf opt6Char.Checked = True Then
                        zipChar = "6"
                    End If

                    ' The iif skips a space in position 4, so postal codes stored with and without
                    ' the space fall into the same group.
                    selectStr1 = "select left(pc,3) & iif(mid(pc,4,1) = ' ', mid(pc,5, " _
                    & zipChar - 3 & "), mid(pc,4," & zipChar - 3 & ")) as tpc, count(tpc) from addlist" _
                    + " group by left(pc,3) & iif(mid(pc,4,1) = ' ', mid(pc,5, " & zipChar - 3 & "), mid(pc,4," & zipChar - 3 & ")) order by "

                    'Sort List
                    If cmbSort.SelectedIndex = 0 Or cmbSort.SelectedIndex = 1 Then
                        ' Sort indexes 0 and 1 sort by the key itself; other indexes sort by
                        ' count, then by key. The last four characters of cmbSort.Text, trimmed,
                        ' are appended as the sort direction, so each combo entry must end with
                        ' the SQL direction word.
                        selectStr1 = selectStr1 + "left(pc,3) & iif(mid(pc,4,1) = ' ', mid(pc,5, " & zipChar - 3 & "), mid(pc,4," & zipChar - 3 & ")) " + Trim(Strings.Right(cmbSort.Text, 4))
                    Else
                        selectStr1 = selectStr1 + "count(left(pc,3) & iif(mid(pc,4,1) = ' ', mid(pc,5, " & zipChar - 3 _
                                  & "), mid(pc,4," & zipChar - 3 & "))) " + Trim(Strings.Right(cmbSort.Text, 4)) _
                                  + ", left(pc,3) & iif(mid(pc,4,1) = ' ', mid(pc,5, " & zipChar - 3 & "), mid(pc,4," & zipChar - 3 & ")) " _
                                  + Trim(Strings.Right(cmbSort.Text, 4))
                    End If

                    'Selected List
                    sizeLimit = "select left(pc,3) & iif(mid(pc,4,1) = ' ', mid(pc,5, " & zipChar - 3 & "), mid(pc,4," & zipChar - 3 & "))" _
                             + ", count(mergefile) from addlist where mergefile = -1 group by left(pc,3) & " _
                             + "iif(mid(pc,4,1) = ' ', mid(pc,5, " & zipChar - 3 & "), mid(pc,4," & zipChar - 3 & "))"

                    ' The companion query uses the same key expression, limited to mergefile = -1
                    ' rows, so its groups line up with the full list's groups.
                    FillListBox(selectStr1, sizeLimit, lstFSA)

                    'FSA to Provinces
                    'Sort lstProvince
                    If cmbSort.SelectedIndex = 0 Or cmbSort.SelectedIndex = 1 Then
                        ' UCASE only changes the displayed value. Grouping still uses the raw prov
                        ' column, so the same code stored in different letter cases can appear as
                        ' separate lines.
                        selectStr1 = "select UCASE(prov), count(prov) from addlist group by prov order by prov " + Trim(Strings.Right(cmbSort.Text, 4))

                        sizeLimit = "select  UCASE(prov), count(prov) from addlist where mergefile = -1" _
                        + " group by prov order by prov " + Trim(Strings.Right(cmbSort.Text, 4))
                    Else
                        selectStr1 = "select  UCASE(prov), count(prov) from addlist group by prov" _
                         + " order by count(prov) " + Trim(Strings.Right(cmbSort.Text, 4)) + ", prov " + Trim(Strings.Right(cmbSort.Text, 4))

                        ' In the count-sorted branch the mergefile query has no ORDER BY; only the
                        ' full list's order is set.
                        sizeLimit = "select  UCASE(prov), count(prov) from addlist where mergefile = -1" _
                        + " group by prov"
                    End If

                    FillListBox(selectStr1, sizeLimit, lstProvince)

                Case "US_DB"

                    If opt3Digits.Checked = True Then
                        ' zipPadded is a String, so these numbers become "3" or "5" and are joined
                        ' straight into left(ZIP, n).
                        zipPadded = 3
                    Else
                        zipPadded = 5
                    End If

                    ' In US mode an unselected sort combo is forced to its first entry before any
                    ' query is built. If a handler of that change calls PopulateList, the
                    ' currentlyPopulating flag makes it return at once.
                    If cmbSort.SelectedIndex = -1 Then cmbSort.SelectedIndex = 0

                    If cmbSort.SelectedIndex = 0 Or cmbSort.SelectedIndex = 1 Then
                        selectStr1 = "select left(ZIP," & zipPadded & ") as tzip, count(tzip) from addlist" _
                              + " group by left(ZIP," & zipPadded & ")" _
                              + " order by left(ZIP," & zipPadded & ") " + Trim(Strings.Right(cmbSort.Text, 4))

                    Else
                        selectStr1 = "select left(ZIP," & zipPadded & ") as tzip, count(tzip) from addlist" _
                              + " group by left(ZIP," & zipPadded & ")" _
                              + " order by count(ZIP) " + Trim(Strings.Right(cmbSort.Text, 4)) + ", left(ZIP," & zipPadded & ") " _
                              + Trim(Strings.Right(cmbSort.Text, 4))
                    End If

                    ' This count query groups by the full ZIP value, unlike the prefix grouping of
                    ' the main query.
                    sizeLimit = "select ZIP, count(mergefile) from addlist" _
                            + " where mergefile = -1 group by ZIP"


                    FillListBox(selectStr1, sizeLimit, lstFSA)

                    'FSA to Provinces
                    'Sort lstProvince 
                    If cmbSort.SelectedIndex = 0 Or cmbSort.SelectedIndex = 1 Then
                        ' Same two-query pattern as the province list, keyed on the state column.
                        selectStr1 = "select state, count(state) from addlist group by state order by state " + Trim(Strings.Right(cmbSort.Text, 4))
                        sizeLimit = "select state, count(state) from addlist where mergefile = -1 group by state " _
                        + "order by state " + Trim(Strings.Right(cmbSort.Text, 4))
                    Else
                        selectStr1 = "select state, count(state) from addlist group by state" _
                         + " order by count(state) " + Trim(Strings.Right(cmbSort.Text, 4)) + ", state " + Trim(Strings.Right(cmbSort.Text, 4))
                        sizeLimit = "select state, count(state) from addlist where mergefile = -1 group by state"
                    End If


                    FillListBox(selectStr1, sizeLimit, lstProvince)
            End Select

            If cmbSort.SelectedIndex = 0 Or cmbSort.SelectedIndex = 1 Then
                ' The city list is built the same way in every country mode, after the
                ' mode-specific lists.
                selectStr1 = "select city, count(city) from addlist group by city order by city " + Trim(Strings.Right(cmbSort.Text, 4))
                sizeLimit = "select city, count(city) from addlist where mergefile = -1 group by city " _
                    + " order by city " + Trim(Strings.Right(cmbSort.Text, 4))
            Else
                selectStr1 = "Select city, count(city) from addlist group by city" _
                     + " order by count(city) " + Trim(Strings.Right(cmbSort.Text, 4)) + ", city " + Trim(Strings.Right(cmbSort.Text, 4))
                sizeLimit = "Select city, count(city) from addlist where mergefile = -1 group by city"
            End If


            FillListBox(selectStr1, sizeLimit, lstCity)

            ' Reached only if every query succeeded, so an exception leaves dataChanged unchanged.
            dataChanged = False

        Finally
            currentlyPopulating = False
        End Try

    End Sub

    Private Sub ExcludeProvinces(ByRef db As DBOLE, ByRef results As ExcludeResults)


        Dim provName As String
        Dim prov As String
        ' The same selection logic serves both modes; only the column name changes between STATE
        ' and PROV.
        Dim fName As String = If("US_DB" = ImpFile.currentCountryMode, "STATE", "PROV")

        If Me.lstProvince.SelectedItems.Count > 0 Then

            For Each item As String In lstProvince.SelectedItems

                ' InStr gives the 1-based start of the count marker, so Left keeps the name plus
                ' one trailing space, which Trim drops. If the marker is missing, InStr returns 0,
                ' Left returns an empty string, and the item is skipped.
                provName = Trim(Strings.Left(item, InStr(item, Li(" (Records"), CompareMethod.Text)))

                ' "Empty" stands for rows whose field is null, an empty string, or a single space;
                ' all three are matched.
                If provName = "Empty" Then
                    If filterSeeds Then
                        ' Rows are copied into excludelist before they are deleted from addlist.
                        ' Reversing the two statements would delete the rows before they could be
                        ' copied.
                        results.RecordsInserted += db.Execute("insert into excludelist Select * from addlist where " _
                             + fName + " Is null Or " + fName + " = '' or " + fName + " = ' '")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " is null or " _
                           + fName + " = '' or " + fName + " = ' '")
                    Else
                        ' Without filterSeeds, every condition is bracketed and joined to
                        ' mergefile <> -1, so rows flagged -1 stay in addlist.
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where (" _
                             + fName + " is null or " + fName + " = '' or " + fName + " = ' ') and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where (" + fName + " is null or " _
                           + fName + " = '' or " + fName + " = ' ') and mergefile <> -1")
                    End If

                ElseIf provName <> "" Then
                    ' Single quotes are doubled so a name such as O'Brien stays inside the SQL
                    ' string literal.
                    prov = provName.Replace("'", "''")

                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " ='" + prov + "'")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " ='" + prov + "'")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " ='" + prov + "' and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " ='" + prov + "' and mergefile <> -1")
                    End If

                End If

            Next item
        End If

    End Sub


    Private Sub ExcludePCZip(ByRef db As DBOLE, ByRef results As ExcludeResults)

        Dim fsaName As String
        Dim pcCode As String
        Dim fName As String = If("US_DB" = ImpFile.currentCountryMode, "ZIP", "PC")


        If Me.lstFSA.SelectedItems.Count > 0 Then

            For Each item As String In lstFSA.SelectedItems

                ' Same name parsing as ExcludeProvinces: text before the count marker, trimmed; if
                ' the marker is missing, the item becomes empty and is ignored.
                fsaName = Trim(Strings.Left(item, InStr(item, Li(" (Records"), CompareMethod.Text)))

                If fsaName = "Empty" Then
                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " is null or " + fName + " = '' or " + fName + " = ' '")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " is null or " _
                           + fName + " = '' or " + fName + " = ' '")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where (" _
                             + fName + " is null or " + fName + " = '' or " + fName + " = ' ') and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where (" + fName + " is null or " _
                           + fName + " = '' or " + fName + " = ' ') and mergefile <> -1")
                    End If

                ElseIf fsaName <> "" Then
                    ' The LIKE pattern adds a trailing %, so every code that begins with the
                    ' selected prefix is matched, not just exact values.
                    pcCode = fsaName.Replace("'", "''")

                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " like '" + pcCode + "%'")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " like '" + pcCode + "%'")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " like '" + pcCode + "%' and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " like '" + pcCode + "%' and mergefile <> -1")
                    End If

                End If
            Next item
        End If


    End Sub

    Private Sub ExcludeFSA(ByRef db As DBOLE, ByRef results As ExcludeResults)

        Dim fsaName As String
        Dim pcCode As String
        Dim fName As String = If("US_DB" = ImpFile.currentCountryMode, "ZIP", "PC")

        If Me.lstFSA.SelectedItems.Count > 0 Then

            Dim sPc As String

            For Each item As String In lstFSA.SelectedItems

                fsaName = item
                ' Unlike the InStr parsing above, this uses the last occurrence of the marker, and
                ' it only cuts when the marker is not at index 0.
                Dim ind = fsaName.LastIndexOf(Li(" (Records"))
                If (ind > 0) Then
                    fsaName = fsaName.Substring(0, ind)
                End If
                ' Upper-casing does not break the "Empty" test: under Option Compare Text, "EMPTY"
                ' still equals "Empty".
                fsaName = fsaName.Trim.ToUpper

                If fsaName = "Empty" Then
                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " is null or " + fName + " = '' or " + fName + " = ' '")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " is null or " _
                           + fName + " = '' or " + fName + " = ' '")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where (" _
                             + fName + " is null or " + fName + " = '' or " + fName + " = ' ') and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where (" + fName + " is null or " _
                           + fName + " = '' or " + fName + " = ' ') and mergefile <> -1")
                    End If

                ElseIf fsaName <> "" And fsaName.Length > 3 Then

                    pcCode = fsaName.Replace("'", "''")
                    ' Mid with no length takes everything from the fourth character on, so the
                    ' space is inserted after the first three characters.
                    sPc = (Mid(fsaName, 1, 3) + " " + Mid(fsaName, 4)).Replace("'", "''")
                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " like '" + pcCode + "%' or " + fName + " like '" + sPc + "%'")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " like '" + pcCode + "%' or " + fName + " like '" + sPc + "%'")
                    Else
                        ' The two LIKE tests are bracketed so that mergefile <> -1 applies to
                        ' both, not only to the second.
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where (" _
                             + fName + " like '" + pcCode + "%' or " + fName + " like '" + sPc + "%') and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where (" + fName + " like '" + pcCode + "%' or " + fName + " like '" + sPc + "%') and mergefile <> -1")
                    End If

                ElseIf fsaName <> "" And fsaName.Length = 3 Then
                    ' A three-character key is a plain prefix, matching the values that begin with
                    ' it, for example all codes starting with "A1B".
                    pcCode = fsaName.Replace("'", "''")
                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " like '" + pcCode + "%'")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " like '" + pcCode + "%'")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " like '" + pcCode + "%' and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " like '" + pcCode + "%' and mergefile <> -1")
                    End If
                ElseIf fsaName <> "" And fsaName.Length < 3 Then
                    ' Keys shorter than three characters use exact equality instead of LIKE, so
                    ' "A1" removes only rows whose field is exactly "A1".
                    pcCode = fsaName.Replace("'", "''")
                    If filterSeeds Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                   + fName + " ='" + pcCode + "'")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " ='" + pcCode + "'")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where " _
                             + fName + " ='" + pcCode + "' and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where " + fName + " ='" + pcCode + "' and mergefile <> -1")
                    End If

                End If

            Next item
        End If

    End Sub


End Class
