' Moves address records out of the working addlist table into the excludelist table, and keeps
' this filter form's lists, labels and buttons in step with those tables. Each exclude method
' selects rows by a different key: a chosen address type, a chosen city, a postal code not found
' in a lookup database, or a null listorder. Each copies the matching rows into excludelist before
' it deletes them from addlist. The form-level filterSeeds flag is shared by all of them: when it
' is False, rows whose mergefile is -1 stay in addlist. The tab-change handler reloads the data of
' whichever tab page is shown, and the list helpers build the "value (Records n)" entries that the
' exclude methods later parse.
Option Compare Text

Imports System.IO
Imports ADODB
Imports iAddress.CassUtil
Imports System.Web.Script.Serialization
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.Web.WebView2.Core


Partial Friend Class FormFilterMailing2
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

#Region "Excludes"
    ''' <summary>
    ''' Handles the exclusion of a record based on the addtype and inserts that record the exclude DB. 
    ''' Updates the Task Panel to show the user what has been excluded with the # of records.
    ''' </summary>
    Private Sub ExcludeAddType(ByRef db As DBOLE, ByRef results As ExcludeResults)
        Dim strSQLAddEx As String
        Dim strAddType As String

        ' With nothing selected the method runs no SQL, and results is left unchanged.
        If lstAddress.SelectedItems.Count > 0 Then
            For Each item In lstAddress.SelectedItems
                Dim listItem As String = item
                ' Keeps the item text that comes before the marker that FillListBox places after
                ' each value, then trims it. If the marker is missing, InStr returns 0,
                ' Substring(0, 0) gives "", no Case matches, and the item is skipped further down.
                strAddType = Trim(listItem.Substring(0, InStr(listItem, Li(" (Records"), CompareMethod.Text)))
                ' SQL Delete statements
                strSQLAddEx = ""
                'SQL of Exclusion
                'Get the SQL of each addtype
                If ImpFile.currentCountryMode = "CA_DB" Then
                    Select Case strAddType
                        Case Lt("Apartment")
                            strSQLAddEx = "A"
                        Case Lt("LVR")
                            strSQLAddEx = "L"
                        Case Lt("Residence")
                            strSQLAddEx = "N"
                        Case Lt("PO Box")
                            strSQLAddEx = "P"
                        Case Lt("Rural Route")
                            strSQLAddEx = "R"
                        Case Lt("General Delivery")
                            strSQLAddEx = "D"
                        Case Lt("Government")
                            strSQLAddEx = "G"
                        Case Lt("Unknown")
                            ' Unknown keeps the label itself rather than a letter, so the Select
                            ' Case below can send it to the branch that matches null, empty or
                            ' single-space addType values.
                            strSQLAddEx = Lt("Unknown")
                    End Select
                ElseIf ImpFile.currentCountryMode = "US_DB" Then
                    Select Case strAddType
                        Case Lt("Highrise")
                            strSQLAddEx = "H"
                        Case Lt("Street")
                            strSQLAddEx = "S"
                        Case Lt("P.O. Box")
                            strSQLAddEx = "P"
                        Case Lt("Rural Route")
                            strSQLAddEx = "R"
                        Case Lt("General Delivery")
                            strSQLAddEx = "G"
                        Case Lt("Firm/Building")
                            strSQLAddEx = "F"
                        Case Lt("Unknown")
                            strSQLAddEx = Lt("Unknown")
                    End Select
                End If
                ' There are three outcomes: the blank-type branch, the "" no-op for an
                ' unrecognised label, and a plain equality match on the letter code.
                Select Case strSQLAddEx
                    Case Lt("Unknown")
                        ' When filterSeeds is True, seed rows (mergefile = -1) are moved as well;
                        ' otherwise the extra condition leaves them in addlist. The insert must
                        ' run before the delete with the same condition, or the rows would be
                        ' removed without a copy.
                        If filterSeeds = True Then
                            results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where addlist.addType is null or addlist.addType = '' or addlist.addType = ' '")
                            results.RecordsDeleted += db.Execute("Delete from addlist where addType is null or addType = '' or addType = ' '")
                        Else
                            results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where (addlist.addType is null or addlist.addType = '' or addlist.addType = ' ') and mergefile <> -1")
                            results.RecordsDeleted += db.Execute("Delete from addlist where (addType is null or addType = '' or addType = ' ') and mergefile <> -1")
                        End If
                    ' An unrecognised label or country mode ends here, and no SQL runs for this
                    ' item.
                    Case ""

                    Case Else
                        If filterSeeds = True Then
                            ' strSQLAddEx here can only be one of the letters assigned above, so
                            ' the quoted literal is a fixed code and not user text. The values
                            ' Execute returns are added to the running totals in results.
                            results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where addType ='" & strSQLAddEx & "'")
                            results.RecordsDeleted += db.Execute("Delete from addlist where addType ='" & strSQLAddEx & "'")
                        Else
                            results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where addType ='" & strSQLAddEx & "' and mergefile <> -1")
                            results.RecordsDeleted += db.Execute("Delete from addlist where addType ='" & strSQLAddEx & "' and mergefile <> -1")
                        End If
                End Select
            Next
        End If
    End Sub


    ''' <summary>
    ''' Opens the export form on the excludelist table; the Using block disposes of the form once
    ''' UseExportForm returns.
    ''' </summary>
    Private Sub DoExport()
        Using F As New FormExportDatabase2
            F.UseExportForm("excludelist")
        End Using
    End Sub

    ''' <summary>
    ''' Sets the filtered-count label from the number of rows in excludelist, and enables or
    ''' disables the buttons that act on excluded records.
    ''' </summary>
    Private Sub SetNumFilteredLabel()
        'Database to hold excludes.
        Dim RsDBStats As ADODB.Recordset = Nothing
        Dim lNumRecs As Integer = 0
        'When the form first loads there is no excludeList table until the 1st record is excluded. 
        'Need to see if the table exists.
        If ImpFile.dbADO.DoesTableExist("excludelist") Then
            Try
                ' The count runs only when the table exists, because excludelist is not there
                ' until the first record is excluded; in that case lNumRecs stays 0.
                RsDBStats = ImpFile.DbTemp.OpenRecordSet("select count(*) AS ECOUNT from excludelist")

                ' EOF and BOF both True means the query returned no row, so the count stays 0.
                If Not (RsDBStats.EOF And RsDBStats.BOF) Then
                    lNumRecs = FVIADODB(RsDBStats.Fields("ECOUNT"), 0)
                End If
            Finally
                ' The recordset is closed even when the count query throws; with no Catch block,
                ' the exception still reaches the caller.
                If RsDBStats Is Nothing = False Then
                    RsDBStats.Close()
                End If
            End Try
        End If

        lblNumFiltered.Text = lNumRecs & Lt(" records have been filtered")

        ' The clear, export, restore, view and save-export-job buttons are enabled only when at
        ' least one record has been filtered.
        If lNumRecs = 0 Then
            cmdClear.Enabled = False
            cmdExport.Enabled = False
            cmdRestore.Enabled = False
            cmdView.Enabled = False
            cmdSaveExportJob.Enabled = False
        Else
            cmdClear.Enabled = True
            cmdExport.Enabled = True
            cmdRestore.Enabled = True
            cmdView.Enabled = True
            cmdSaveExportJob.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Expects strSQL to return a value in column 0 and its record count in column 1, and
    ''' strSQLSeed to return a value and its seed count. Lst is not cleared here, so the caller must
    ''' clear it first. If the main query returns no rows, the method exits before the seed query
    ''' runs. For example, a row ("Ottawa", 12) and a seed row ("OTTAWA", 2) give "Ottawa" + marker
    ''' + "12) 2 Seeds".
    ''' </summary>
    Private Sub FillListBox(ByRef strSQL As String, strSQLSeed As String, ByRef Lst As ListBox)
        Dim RecordSet As DataTable = Nothing
        Dim SeedRecordSet As DataTable = Nothing

        Dim bShowSeeds As Boolean = False

        RecordSet = ImpFile.DbTemp.GetDataTable(strSQL)
        If RecordSet.Rows.Count = 0 Then
            Exit Sub
        End If

        SeedRecordSet = ImpFile.DbTemp.GetDataTable(strSQLSeed)

        For Each row As DataRow In RecordSet.Rows
            ' Rows with a count of zero or less add no entry, and neither do rows whose value is
            ' blank.
            If FVI(row, 1) > 0 Then 'Record Count >0
                'Check if value is not null
                If Not String.IsNullOrWhiteSpace(row(0).ToString) Then
                    'Check if there are seeds
                    For Each seedRow As DataRow In SeedRecordSet.Rows

                        ' Values are compared in upper case, so the seed match ignores case; only
                        ' the first matching seed row is used.
                        If seedRow(0).ToString.ToUpper.Equals(row(0).ToString.ToUpper) Then
                            'Seed record found
                            Lst.Items.Add(row(0).ToString & Li("   (Records ") & row(1).ToString & ") " & seedRow(1).ToString & " Seeds")
                            bShowSeeds = True
                            Exit For
                        End If
                    Next 'SeedRecord
                    If Not bShowSeeds Then
                        Lst.Items.Add(row(0).ToString & Li("   (Records ") & row(1).ToString & ")")
                    End If
                End If
            End If
            ' The flag is reset for every row; without this, one seed match would stop the plain
            ' entry from being added for every row after it.
            bShowSeeds = False
        Next


    End Sub


    ''' <summary>
    ''' Excludes the rows whose city equals each selected city entry, adding the returned counts to
    ''' results. Like ExcludeAddType, it leaves seed rows alone unless filterSeeds is True.
    ''' </summary>
    Private Sub ExcludeCity(ByRef db As DBOLE, ByRef results As ExcludeResults)
        Dim strCity As String
        Dim item As String
        Dim stateOrProv As String = If("US_DB" = ImpFile.currentCountryMode, "STATE", "PROV")
        '############ Exclude City ################
        'Cycle through the list of cities to exclude
        If lstCity.SelectedItems.Count > 0 Then
            For Each item In lstCity.SelectedItems
                ' Takes the text before the marker and doubles any apostrophe, so a name such as
                ' O'Leary stays inside the single-quoted SQL literal. If the marker is missing,
                ' Left(item, 0) returns "", and the strCity <> "" test skips the entry.
                strCity = Replace(Trim(Strings.Left(item, InStr(item, Li(" (Records"), CompareMethod.Text))), "'", "''")
                ' SQL Delete statements

                'Insert it in the exclude list for cities
                If strCity = "Empty" Then
                    If filterSeeds = True Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where city is null or city = '' or city = ' '")
                        results.RecordsDeleted += db.Execute("Delete from addlist where city is null or city = '' or city = ' '")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where (city is null or city = '' or city = ' ') and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where (city is null or city = '' or city = ' ') and mergefile <> -1")
                    End If
                ElseIf strCity <> "" Then
                    If filterSeeds = True Then
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where city ='" & strCity & "'")
                        results.RecordsDeleted += db.Execute("Delete from addlist where city ='" & strCity & "'")
                    Else
                        results.RecordsInserted += db.Execute("insert into excludelist select * from addlist where city ='" & strCity & "' and mergefile <> -1")
                        results.RecordsDeleted += db.Execute("Delete from addlist where city ='" & strCity & "' and mergefile <> -1")
                    End If

                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Runs only in CA_DB mode. It walks addlist row by row and seeks each postal code in the PC
    ''' index of the dmd table, in the database chosen by the mailing date. A row whose code is not
    ''' found, or whose PC is null, is copied field by field into excludelist and then deleted from
    ''' addlist. At the end PopulateList rebuilds the lists.
    ''' </summary>
    Private Sub ExcludeInvalidPC()
        Dim rsAddlist As ADODB.Recordset = Nothing
        Dim dbDMD2 As DBADO = Nothing
        Dim rsDMD2 As ADODB.Recordset = Nothing
        Dim rsExcludelist As ADODB.Recordset = Nothing

        'Open up the exclude list
        If "CA_DB" = ImpFile.currentCountryMode Then
            Try
                rsExcludelist = ImpFile.DbTemp.OpenRecordSet("excludelist")

                'Create a database connection to the dmd_2 database to validate the SCF/PC.
                dbDMD2 = DBADO.OpenDatabase(GetLCPDBFullName(ImpFile.mailingDate), DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
                rsDMD2 = dbDMD2.OpenTable("dmd", False, False)
                ' Seek works on the current index, so the index must be set before the loop seeks
                ' on it.
                rsDMD2.Index = "PC"

                'Open up the address list
                rsAddlist = ImpFile.DbTemp.OpenRecordSet("addlist")

                'Is there anything here?
                If Not (rsAddlist.EOF And rsAddlist.BOF) Then

                    'Yes, loop thru the list
                    Do While Not rsAddlist.EOF

                        ' A null PC skips the lookup and goes straight to the Else branch, so
                        ' every such row is excluded.
                        If Not IsDBNull(rsAddlist.Fields("PC").Value) Then

                            Dim strImportedPC As String
                            strImportedPC = FVSADODB(rsAddlist.Fields("PC"))
                            Dim scfPC As String = RemoveSpace(strImportedPC)
                            'Does the PC exist in the dmd_2.mdb database
                            rsDMD2.Seek(scfPC, SeekEnum.adSeekFirstEQ)

                            ' EOF after the seek means no dmd row has this postal code.
                            If rsDMD2.EOF Then 'Nope
                                ' When seeds are protected and a seed row fails the lookup, the
                                ' user is told and the restore button's click handler is run. The
                                ' method then returns, and the Finally block still closes every
                                ' recordset and the database.
                                If FVIADODB(rsAddlist.Fields("MERGEFILE"), 0) = -1 And filterSeeds = False Then
                                    MsgBox(Lt("Error: Seed Record detected as invaild postal / ZIP"), MsgBoxStyle.OkOnly, "iAddress™")
                                    CmdRestore_Click(cmdRestore, New EventArgs())
                                    Exit Sub
                                End If
                                'copy the record form the addlist
                                'to the excludelist
                                'then delete from addlist
                                rsExcludelist.AddNew()
                                'Loop thru the fields
                                For i As Integer = 0 To rsAddlist.Fields.Count - 1
                                    ' A field is copied unless it is a string column with an empty
                                    ' value; such columns keep excludelist's own default. Because
                                    ' Or is not short-circuiting, FVSADODB is called for every
                                    ' field.
                                    If (Not DBADO.IsColumnString(rsAddlist.Fields(i).Type)) Or FVSADODB(rsAddlist.Fields(i)) <> "" Then
                                        rsExcludelist.Fields(rsAddlist.Fields(i).Name).Value = FVADODB(rsAddlist.Fields(i))
                                    End If
                                Next i
                                ' Update writes the new excludelist row before Delete removes the
                                ' source row, so the record is saved before it is taken out.
                                rsExcludelist.Update()
                                'delete from addlist
                                rsAddlist.Delete()
                            End If 'Exclude or not
                        Else
                            'add the empty/null pc to the exclude list
                            'then delete from addlist
                            rsExcludelist.AddNew()
                            'Loop thru the fields
                            For i As Integer = 0 To rsAddlist.Fields.Count - 1
                                ' This branch copies string fields as strings and other fields as
                                ' their stored value, with no empty-string skip.
                                If DBADO.IsColumnString(rsAddlist.Fields(i).Type) Then
                                    ' Unlike the branch above, this one copies every field, and
                                    ' string columns are copied even when they are empty.
                                    rsExcludelist.Fields(rsAddlist.Fields(i).Name).Value = FVSADODB(rsAddlist.Fields(i))
                                Else
                                    rsExcludelist.Fields(rsAddlist.Fields(i).Name).Value = rsAddlist.Fields(i).Value
                                End If
                            Next i
                            rsExcludelist.Update()
                            'delete from addlist
                            rsAddlist.Delete()
                        End If 'Pc is not null
                        ' MoveNext moves past the row that may just have been deleted. DoEvents
                        ' lets the form handle messages during a long walk through addlist.
                        rsAddlist.MoveNext()
                        Application.DoEvents()
                    Loop 'end of the AddList
                End If
                'Rebuild the list box.
                PopulateList()
            Finally
                ' Each object is closed only if it was opened, because any open call in the Try
                ' block may have failed before the later ones ran.
                If rsAddlist IsNot Nothing Then
                    rsAddlist.Close()
                End If
                If rsExcludelist IsNot Nothing Then
                    rsExcludelist.Close()
                End If
                If rsDMD2 IsNot Nothing Then
                    rsDMD2.Close()
                End If
                If dbDMD2 IsNot Nothing Then
                    dbDMD2.Close()
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Moves rows whose listorder is null into excludeList. The strMergefileClause suffix keeps
    ''' seed rows back unless filterSeeds is True.
    ''' </summary>
    Private Sub ExcludePostSortUncoded()
        Dim strMergefileClause As String
        If filterSeeds Then
            strMergefileClause = ""
        Else
            strMergefileClause = " and MERGEFILE<>-1"
        End If

        Try
            ' The first exclusion creates excludeList with SELECT INTO, giving it addlist's
            ' columns; later calls append to it.
            If ImpFile.DbTemp.DoesTableExist("excludeList") Then
                ImpFile.DbTemp.Execute("INSERT INTO excludeList SELECT * FROM addlist WHERE listorder is null" & strMergefileClause)
            Else
                ImpFile.DbTemp.Execute("SELECT * INTO excludeList FROM addlist WHERE listorder is null" & strMergefileClause)
            End If

            ' The delete uses the same WHERE clause as the copy, so the rows removed are the ones
            ' just copied.
            ImpFile.DbTemp.Execute("DELETE FROM addlist WHERE listorder is null" & strMergefileClause)
            PopulateList()
        Catch e As Exception
            ' Any exception in the Try block shows this message and is not rethrown.
            MsgBox(Lt("Failed to exclude uncoded"), MsgBoxStyle.OkOnly, "iAddress™")
        End Try
    End Sub


#End Region

#Region "Enable Controls/Disable Controls"
    ''' <summary>
    ''' Records the Enabled state of each top-level control on the form, then disables all of them
    ''' except the progress-bar cancel button. ReDim with Count makes one more slot than there are
    ''' controls.
    ''' </summary>
    Private Sub DisableControls()
        ReDim previousControlState(Me.Controls.Count)

        For i As Integer = 0 To Me.Controls.Count - 1
            previousControlState(i) = Me.Controls(i).Enabled
        Next

        For i As Integer = 0 To Me.Controls.Count - 1
            If Me.Controls(i).Name <> cmdPbarCancel.Name Then
                Me.Controls(i).Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores Enabled by position from the snapshot, so DisableControls must run first, and the
    ''' form's Controls collection must not change between the two calls.
    ''' </summary>
    Private Sub ReEnableControls()
        For i As Integer = 0 To Me.Controls.Count - 1
            Me.Controls(i).Enabled = previousControlState(i)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Lists the columns of ImpFile.Rstemp that neither field check rejects. The checks get the
    ''' upper-case name, but the list shows the name as it is in the recordset.
    ''' </summary>
    Private Sub PopulateColumns()
        Dim field As String

        lstColumns.Items.Clear()

        For i As Integer = 0 To ImpFile.Rstemp.Fields.Count - 1
            field = ImpFile.Rstemp.Fields(i).Name.ToUpper()
            If Not IsFieldiAddressSort(field, True) _
                And Not IsFieldiAddressOrig(field) Then
                lstColumns.Items.Add(ImpFile.Rstemp.Fields(i).Name)
            End If

        Next

    End Sub

#End Region

#Region "Helper Methods"
    ''' <summary>
    ''' Opens the master postal-code spreadsheet in the data folder through the ByRef db, so the
    ''' caller gets the open connection and must close it. It returns False when the file is missing
    ''' (db is left untouched) or when OpenDatabase returns Nothing.
    ''' </summary>
    Private Function OpenFilterExcel(ByRef db As DBADO) As Boolean
        'check if file Exists.
        If File.Exists(AddDirSep(GetDataPath()) & "master postalcodelistfinal.xls") Then
            db = DBADO.OpenDatabase(AddDirSep(GetDataPath()) & "master postalcodelistfinal.xls", DBADO.DatabaseTypeEnum.ExcelOld, True, "")
            Return If(db Is Nothing, False, True)
        Else
            Return False
        End If
    End Function

#End Region


#Region "Event Handlers"
    ''' <summary>
    ''' Writes the Cancel value back unchanged, so this handler does not affect whether the form
    ''' closes.
    ''' </summary>
    Private Sub FormFilterMailing2_FormClosing(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub FormFilterMailing2_FormClosed(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub LstMergeFiles_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles lstMergeFiles.SelectedIndexChanged
        ' SelectedIndex -1 means no item is selected; otherwise the tooltip shows the full text of
        ' the chosen entry.
        If lstMergeFiles.SelectedIndex <> -1 Then
            ToolTip1.SetToolTip(lstMergeFiles, lstMergeFiles.Items(lstMergeFiles.SelectedIndex).ToString())
        End If
    End Sub

    Private Sub Opt3Char_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Opt3Char.CheckedChanged
        ' CheckedChanged fires both on the radio button being unchecked and on the one being
        ' checked. Acting only when Checked is True rebuilds the list once per switch, not twice.
        If CType(eventSender, RadioButton).Checked Then
            PopulateList()
        End If
    End Sub

    Private Sub Opt3Digits_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles opt3Digits.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            PopulateList()
        End If
    End Sub

    Private Sub Opt4Char_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles opt4Char.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            PopulateList()
        End If
    End Sub

    Private Sub Opt5Char_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles opt5Char.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            PopulateList()
        End If
    End Sub

    Private Sub Opt5Digits_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles opt5Digits.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            PopulateList()
        End If
    End Sub

    Private Sub Opt6Char_CheckedChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles opt6Char.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            PopulateList()
        End If
    End Sub

    ''' <summary>
    ''' Each tab change goes through SwitchTabIndex, which reloads data according to the page now
    ''' shown.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        SwitchTabIndex()
    End Sub

    ''' <summary>
    ''' Chooses what to reload by the Name of the selected tab page: the custom postal and province
    ''' filters, the main list, or the merge-file and validation-status filters.
    ''' </summary>
    Private Sub SwitchTabIndex()
        Static vfLastTab As Integer = SSTab1.SelectedIndex
        Dim db As DBADO = Nothing
        Dim rs As ADODB.Recordset = Nothing

        If SSTab1.TabPages(SSTab1.SelectedIndex).Name = "_SSTab1_TabPage5" Then
            ' The Update Excludes Tab
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            lstCustomFilterPostal.Visible = False
            Try
                If OpenFilterExcel(db) Then
                    rs = db.OpenRecordSet("select * from [Sheet1$]")
                    lstCustomFilterPostal.Items.Clear()
                    Do While Not rs.EOF = True
                        lstCustomFilterPostal.Items.Add(FVADODB(rs.Fields("PostalCode")))
                        rs.MoveNext()
                    Loop
                End If
            Catch ex As Exception

            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
                If db IsNot Nothing Then
                    db.Close()
                    db = Nothing
                End If
            End Try

            ' Whether lstCustomFilterPostal is shown depends on PostalFilter.mdb existing, not on
            ' the spreadsheet having loaded. Each province entry is its count, a tab character,
            ' then the province.
            If System.IO.File.Exists(AddDirSep(GetDataPath()) & "PostalFilter.mdb") Then

                Using dbTemp As New DBOLE(AddDirSep(GetDataPath()) & "PostalFilter.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                    Using rstTemp As OleDb.OleDbCommand = New OleDb.OleDbCommand("select Province, Count from CountProvinceFilter", dbTemp.connection)
                        Using reader As OleDb.OleDbDataReader = rstTemp.ExecuteReader()

                            lstCustomFilterProvince.Items.Clear()

                            Do While reader.Read
                                lstCustomFilterProvince.Items.Add(FVS(reader, "Count") & vbTab & FVS(reader, "Province"))
                            Loop

                        End Using
                    End Using
                End Using
                lstCustomFilterPostal.Visible = True
            Else
                lstCustomFilterPostal.Visible = False
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Enabled = True

        ElseIf SSTab1.TabPages(SSTab1.SelectedIndex).Name = "_SSTab1_TabPage0" Then
            ' The List Tab
            If dataChanged = True Then
                ' The List tab rebuilds only when dataChanged is set, which avoids a reload on
                ' every visit.
                Call PopulateList()
            End If

        ElseIf SSTab1.TabPages(SSTab1.SelectedIndex).Name = "_SSTab1_TabPage3" Then

            Call LoadMergeFilesList()
            ' Before validation only the uncoded filter can be used. After validation the
            ' questionable filter is enabled only in CA_DB mode; in other modes it is also
            ' unchecked, so a selection the user cannot change is not left active.
            If ImpFile.LastState = modSetProgramState.StateBeforeValidation Then
                chkFuncorrectable.Enabled = False
                chkFquestionable.Enabled = False
                chkFCorrected.Enabled = False
                chkFvalid.Enabled = False
                chkFforeign.Enabled = False
                chkFuncoded.Enabled = True
            Else
                chkFuncorrectable.Enabled = True
                If ImpFile.currentCountryMode = "CA_DB" Then
                    chkFquestionable.Enabled = True
                Else
                    chkFquestionable.Enabled = False
                    chkFquestionable.CheckState = CheckState.Unchecked
                End If
                chkFCorrected.Enabled = True
                chkFvalid.Enabled = True
                chkFforeign.Enabled = True
                chkFuncoded.Enabled = True
            End If
        End If
        vfLastTab = SSTab1.SelectedIndex
    End Sub

    ''' <summary>
    ''' With more than one active merged file, each one is listed with its MergeId as the item
    ''' value, and the merge-exclude button is enabled. Otherwise a single placeholder item with
    ''' value 0 is shown, and the list and button are disabled.
    ''' </summary>
    Private Sub LoadMergeFilesList()
        lstMergeFiles.Items.Clear()

        If ImpFile.mergedFiles.countActive > 1 Then
            lstMergeFiles.Enabled = True
            cmdMergeExclude.Enabled = True

            For Each mfd As MergedFileDetails In ImpFile.mergedFiles.getList
                ' The display text is the full FileName, then " - ", then the result of
                ' StripPathName on the same name.
                lstMergeFiles.Items.Add(New listItem With {.display = mfd.FileName & " - " & StripPathName(mfd.FileName), _
                                                           .value = mfd.MergeId})
            Next
        Else
            lstMergeFiles.Items.Add(New listItem With {.display = Lt("Only 1 file, cannot be excluded"), _
                                                           .value = 0})
            lstMergeFiles.Enabled = False
            cmdMergeExclude.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Passes the node and its new checked state to SelectAllNodes.
    ''' </summary>
    Private Sub TrvItems_AfterCheck(eventSender As System.Object, eventArgs As System.Windows.Forms.TreeViewEventArgs)
        Dim Node As TreeNode = eventArgs.Node
        Dim Checked As Boolean = Node.Checked
        Call SelectAllNodes(Node, Checked)
    End Sub

    Private Sub TxtDemographicCount_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' The typed key code goes through TrapInvalidKeyInteger. A result of 0 marks the key as
        ' handled, so no character is entered in the box.
        KeyAscii = TrapInvalidKeyInteger(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtGeoCloser_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGeoCloser.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' The box's current text is passed along with the key, so the check can depend on what has
        ' already been typed. A result of 0 blocks the key.
        KeyAscii = TrapInvalidKeyDecimal(txtGeoCloser.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtGeoFarther_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGeoFarther.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' This is the same filter as for txtGeoCloser, applied to the farther-distance box and its
        ' own current text.
        KeyAscii = TrapInvalidKeyDecimal(txtGeoFarther.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
#End Region

End Class
