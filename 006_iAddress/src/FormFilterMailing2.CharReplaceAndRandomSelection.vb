' Option Compare Text makes the string comparisons here case-insensitive. The code cleans and
' trims the working mailing list held in the addlist table. Character replacement closes the
' shared ADO connection, loads addlist through an OleDb adapter, rewrites the selected columns and
' writes changes back in batches. The geocode, merge-file and random-selection handlers move rows
' from addlist into excludelist, either through ExcludeByQuery or by copying each row field by
' field through ADO recordsets, and restore copies them all back. The handlers share addlistCount,
' filterSeeds, ImpFile.Rstemp and ImpFile.recordcount; after rows move, SetRandomSelectLabel
' recounts and PopulateList refreshes the view.
Option Compare Text
#If lcCore = -1 Then
Imports CanPocadCLI

Imports lormeza
Imports CanlcpCLI
Imports CANLCPRPT64
Imports PrintPreview
Imports lcpusqlimport


#End If


Imports System.Data.OleDb
Imports iAddress.Common

Partial Friend Class FormFilterMailing2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleans the columns selected in lstColumns, using the replace checkboxes. With no column
    ''' selected it exits silently. With no option checked it warns, unless automation is on, and
    ''' changes nothing.
    ''' </summary>
    Public Sub DoExtraCharReplace()
        Dim recordCount As Integer = 0
        Dim obj As String
        If lstColumns.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If Not chkWinNewLine.Checked AndAlso Not chkLineFeed.Checked AndAlso Not chkTab.Checked AndAlso Not chkFormFeed.Checked AndAlso Not chkCarriageRet.Checked AndAlso Not chkDBLSpace.Checked AndAlso Not chkNonBreakingSpace.Checked AndAlso Not chkNonvisibleControlCharacters.Checked Then
            If Not typeAutomate.Automation_ON Then
                MsgBox(Lt("No replace options have been selected"), MsgBoxStyle.OkOnly, "iAddress™")
            End If
            Exit Sub
        Else
            Dim insertFields = False

            Try
                Me.Cursor = Cursors.WaitCursor
                ' CloseADO reports whether the shared ADO connection was open, so the Finally
                ' block reopens it only in that case, after the OleDb connection below has opened
                ' the same file read-write.
                insertFields = ImpFile.CloseADO()

                Using db = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                    Using adp = New OleDbDataAdapter("SELECT * FROM addlist", db.connection)
                        ' AddWithKey loads key information with the schema, which the command
                        ' builder needs to generate an UPDATE command.
                        adp.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        Using tbl = New DataTable()
                            Using updCmd = New OleDbCommandBuilder(adp)
                                ' Bracket quoting lets the generated UPDATE handle column names
                                ' that contain spaces or reserved words.
                                updCmd.QuotePrefix = "["
                                updCmd.QuoteSuffix = "]"
                                adp.Fill(tbl)
                                ' The primary key is set to iaddressID, so written-back rows are
                                ' matched on that column.
                                tbl.PrimaryKey = New DataColumn() {tbl.Columns("iaddressID")}

                                For Each dr As DataRow In tbl.Rows
                                    For Idx As Integer = 0 To lstColumns.Items.Count - 1
                                        If lstColumns.GetSelected(Idx) Then
                                            ' FVS reads the cell as a string, and null or empty
                                            ' values are skipped entirely.
                                            obj = FVS(dr, lstColumns.Items(Idx).ToString)
                                            If Not String.IsNullOrEmpty(obj) Then
                                                ' Order matters here. The two-character Windows
                                                ' newline is replaced first, so CR LF becomes one
                                                ' space. If only the separate CR and LF options are
                                                ' checked, it becomes two spaces, which the
                                                ' double-space option then collapses because that
                                                ' option runs after them.
                                                If chkWinNewLine.Checked Then
                                                    obj = StringReplace(obj, Environment.NewLine, " ")
                                                End If
                                                If chkLineFeed.Checked Then
                                                    obj = StringReplace(obj, Chr(10), " ")
                                                End If
                                                If chkTab.Checked Then
                                                    obj = StringReplace(obj, Chr(9), " ")
                                                End If
                                                If chkFormFeed.Checked Then
                                                    obj = StringReplace(obj, Chr(12), " ")
                                                End If
                                                If chkCarriageRet.Checked Then
                                                    obj = StringReplace(obj, Chr(13), " ")
                                                End If
                                                If chkNonBreakingSpace.Checked Then
                                                    obj = StringReplace(obj, Chr(160), " ")
                                                End If
                                                If chkDBLSpace.Checked Then
                                                    obj = RemoveDoubleSpace(obj)
                                                End If
                                                ' Codes 0 to 31 are deleted rather than turned into
                                                ' spaces. So with only this option checked, a line
                                                ' break joins the words on either side, while the
                                                ' tab, LF, FF and CR options, when also checked,
                                                ' have already turned those characters into spaces.
                                                ' Chr(160) is outside this range.
                                                If chkNonvisibleControlCharacters.Checked Then
                                                    obj = StringReplace(obj, Chr(0), "")
                                                    obj = StringReplace(obj, Chr(1), "")
                                                    obj = StringReplace(obj, Chr(2), "")
                                                    obj = StringReplace(obj, Chr(3), "")
                                                    obj = StringReplace(obj, Chr(4), "")
                                                    obj = StringReplace(obj, Chr(5), "")
                                                    obj = StringReplace(obj, Chr(6), "")
                                                    obj = StringReplace(obj, Chr(7), "")
                                                    obj = StringReplace(obj, Chr(8), "")
                                                    obj = StringReplace(obj, Chr(9), "")
                                                    obj = StringReplace(obj, Chr(10), "")
                                                    obj = StringReplace(obj, Chr(11), "")
                                                    obj = StringReplace(obj, Chr(12), "")
                                                    obj = StringReplace(obj, Chr(13), "")
                                                    obj = StringReplace(obj, Chr(14), "")
                                                    obj = StringReplace(obj, Chr(15), "")
                                                    obj = StringReplace(obj, Chr(16), "")
                                                    obj = StringReplace(obj, Chr(17), "")
                                                    obj = StringReplace(obj, Chr(18), "")
                                                    obj = StringReplace(obj, Chr(19), "")
                                                    obj = StringReplace(obj, Chr(20), "")
                                                    obj = StringReplace(obj, Chr(21), "")
                                                    obj = StringReplace(obj, Chr(22), "")
                                                    obj = StringReplace(obj, Chr(23), "")
                                                    obj = StringReplace(obj, Chr(24), "")
                                                    obj = StringReplace(obj, Chr(25), "")
                                                    obj = StringReplace(obj, Chr(26), "")
                                                    obj = StringReplace(obj, Chr(27), "")
                                                    obj = StringReplace(obj, Chr(28), "")
                                                    obj = StringReplace(obj, Chr(29), "")
                                                    obj = StringReplace(obj, Chr(30), "")
                                                    obj = StringReplace(obj, Chr(31), "")
                                                End If
                                                ' The cleaned value is compared with a fresh read of
                                                ' the cell, so only changed values are written and
                                                ' counted. recordCount counts changed cells, not
                                                ' rows.
                                                If obj <> FVS(dr, lstColumns.Items(Idx).ToString) Then
                                                    recordCount += 1
                                                    dr(lstColumns.Items(Idx).ToString) = obj
                                                    ' Pending changes are flushed every 1000 changed
                                                    ' values. For example, 2500 changes are written at
                                                    ' 1000 and 2000, and the remaining 500 are written
                                                    ' by the final Update after the loop.
                                                    If recordCount Mod 1000 = 0 Then
                                                        adp.UpdateCommand = updCmd.GetUpdateCommand
                                                        adp.Update(tbl)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                Next
                                adp.UpdateCommand = updCmd.GetUpdateCommand
                                adp.Update(tbl)
                            End Using
                        End Using
                    End Using
                End Using

                If Not typeAutomate.Automation_ON Then
                    MsgBox(recordCount & Lt(" values were updated.") & Environment.NewLine & Environment.NewLine & _
                           Lt("Replace completed successfully."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "iAddress™")
                End If

            Catch ex As Exception
                ' Batches already flushed before an exception stay written. Only changes made
                ' since the last Update are lost.
                GenericException(ex, "IADD:2060", Lt("Extra character replacement failed"))
            Finally
                ' Runs on success and on failure, so the ADO connection is restored whenever
                ' CloseADO had closed it.
                If insertFields = True Then ImpFile.OpenADO()
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless all four FLG_ columns exist. Then, in order, it excludes uncoded rows if
    ''' requested, then either excludes by distance range or excludes the N nearest or farthest
    ''' rows.
    ''' </summary>
    Private Sub CmdGeocodeExclude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGeocodeExclude.Click
        Dim rs As ADODB.Recordset = Nothing
        Dim strTemp As String
        Dim query As String
        If (Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_DISTANCE")) Or (Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_NEARESTPC")) Or (Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLONG")) Or (Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLAT")) Then Exit Sub
        ' Uncoded rows are the ones whose FLG_GEOLONG is '0'.
        If chkGeoUncoded.Checked Then
            query = "FLG_GEOLONG = '0'"
            ExcludeByQuery(query)
        End If
        ' When both distance and pieces are filled in, answering No aborts. Yes continues into the
        ' distance branch, which exits, so the pieces value is ignored. The uncoded exclusion
        ' above has already run either way.
        If (txtGeoCloser.Text <> "" Or txtGeoFarther.Text <> "") And txtGeoPieces.Text <> "" Then
            If MsgBox(Lt("Doing a filter by pieces and distance will have undesired results.  Filter by distance only?"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, Lt("iAddress Geocode Filter")) = MsgBoxResult.No Then Exit Sub
        End If
        If txtGeoCloser.Text <> "" Or txtGeoFarther.Text <> "" Then
            'exclude by distance
            If txtGeoCloser.Text = "" Then
                ' A blank bound is filled in and written back to its textbox. For example, closer
                ' blank and farther 25 becomes a range from 0 to 25. A blank farther bound becomes
                ' 40076.
                txtGeoCloser.Text = "0"
            ElseIf txtGeoFarther.Text = "" Then
                txtGeoFarther.Text = "40076"
            End If
            If Not IsNumeric(txtGeoFarther.Text) OrElse Not IsNumeric(txtGeoCloser.Text) Then Exit Sub
            ' Invariant culture keeps the decimal point as a dot in the SQL whatever the user's
            ' locale is. For example, a closer bound of 5 and a farther bound of 40076 produce
            ' "FLG_DISTANCE > 40076 OR FLG_DISTANCE < 5 AND FLG_GEOLONG<>'0'".
            query = "FLG_DISTANCE > " & CDbl(txtGeoFarther.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " OR FLG_DISTANCE < " & CDbl(txtGeoCloser.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND FLG_GEOLONG<>'0'"
            ExcludeByQuery(query)
            Exit Sub
        End If
        If txtGeoPieces.Text <> "" Then
            'exclude by pieces
            If Not IsNumeric(txtGeoPieces.Text) Then Exit Sub
            Try
                ' Ascending order puts the closest rows first when optGeoClose is checked, and
                ' descending order puts the farthest first. Uncoded rows are left out of the
                ' ranking.
                rs = ImpFile.DbTemp.OpenRecordSet("SELECT iAddressID FROM addlist WHERE FLG_GEOLONG<>'0' ORDER BY FLG_DISTANCE " & If(optGeoClose.Checked, "ASC", "DESC"))
                strTemp = ""
                ' Collects up to N IDs as a comma list, stopping early at the end of the
                ' recordset. For example, N=3 gives "12, 15, 20, ", and the trailing ", " is then
                ' trimmed off. CShort limits N to the Short range.
                For i As Integer = 1 To CShort(txtGeoPieces.Text)
                    If rs.EOF Then Exit For
                    strTemp = strTemp & FVSADODB(rs.Fields("iAddressID")) & ", "
                    rs.MoveNext()
                    If rs.EOF Then Exit For
                Next
                If strTemp.Length = 0 Then Exit Sub
                strTemp = Mid(strTemp, 1, strTemp.Length - 2)
            Finally
                If rs IsNot Nothing Then rs.Close()
            End Try
            ' The FLG_GEOLONG test repeats the ranking query's condition, so only the collected
            ' geocoded rows are excluded.
            query = "iAddressID in (" & strTemp & ") AND FLG_GEOLONG <> '0'"
            ExcludeByQuery(query)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Removes every row belonging to the selected merge files after a confirmation that shows the
    ''' row count. It then drops those files from ImpFile.mergedFiles and reloads the list.
    ''' </summary>
    Private Sub CmdMergeExclude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMergeExclude.Click
        Dim mergeCount As Integer = 0
        Dim removeCount As Integer
        Dim sMergeQuery As String = ""
        Dim sQuery As String
        Dim rs As ADODB.Recordset = Nothing
        ' Starts as an empty array and grows by one through ReDim Preserve for each selected file.
        Dim merges(-1) As Integer

        For idx As Integer = 0 To lstMergeFiles.Items.Count - 1
            If lstMergeFiles.GetSelected(idx) Then
                Dim item = CType(lstMergeFiles.Items(idx), listItem)
                ' Builds " or MERGEFILE=3 or MERGEFILE=5". Mid(...,4) later drops the leading "
                ' or", leaving " MERGEFILE=3 or MERGEFILE=5" for the WHERE clause.
                sMergeQuery = sMergeQuery & " or MERGEFILE=" & item.value
                ReDim Preserve merges(mergeCount)
                merges(mergeCount) = Convert.ToInt32(item.value)
                mergeCount += 1
            End If
        Next

        If String.IsNullOrWhiteSpace(sMergeQuery) Then
            Exit Sub
        Else
            Try
                sQuery = "SELECT count(*) as cnt FROM addlist WHERE " & Mid(sMergeQuery, 4)
                rs = ImpFile.DbTemp.OpenRecordSet(sQuery)
                If Not rs.EOF Then
                    removeCount = FVIADODB(rs.Fields("cnt"), 0)
                Else
                    removeCount = 0
                End If
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                End If
            End Try
            ' With zero matching rows, nothing is excluded and mergedFiles is left unchanged.
            If removeCount = 0 Then
                MsgBox(Lt("These merged files do not have any records left."), MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
            Else
                ' Any answer other than No proceeds with the exclusion.
                If MsgBoxResult.No <> MsgBox(Lt("Removing these merged files will remove ") & removeCount & Lt(" records.  Proceed?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, GetFormMainMenu.Text) Then
                    ExcludeByQuery(Mid(sMergeQuery, 4))
                    For Each merge In merges
                        ImpFile.mergedFiles.Remove(merge)
                    Next
                    LoadMergeFilesList()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The entries of sFiles are strings that VB converts to numbers, and 1 is subtracted before
    ''' comparing. For example, sFiles {"1","3"} matches num 2 but not num 3. Neither argument is
    ''' modified, despite being passed ByRef.
    ''' </summary>
    Private Function DupeIsSelectedFile(ByRef num As Short, ByRef sFiles() As String) As Boolean
        Dim i As Integer
        For i = 0 To sFiles.Length - 1
            If sFiles(i) - 1 = num Then
                DupeIsSelectedFile = True
                Exit Function
            End If
        Next
        DupeIsSelectedFile = False
    End Function

    Private Sub CmdPbarCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPbarCancel.Click
        ' Only raises the shared demographicCancel flag. It has an effect wherever that flag is
        ' read.
        demographicCancel = True
    End Sub


    Private Sub CmdRandomSelection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRandomSelection.Click
        DoRandomSelection()
    End Sub

    ''' <summary>
    ''' Keeps the requested number of rows and moves the rest from addlist to excludelist. Seed rows
    ''' (MERGEFILE = -1) are spared unless filterSeeds is set. Uncorrectable rows (VALID = 'U') go
    ''' first when chkOnlyUncorrectables is checked, followed by a random pass and then a sequential
    ''' top-up pass.
    ''' </summary>
    Sub DoRandomSelection()
        Dim recordCount As Integer
        Dim startCount As Integer = addlistCount
        Dim recordsToRemove As Long
        Dim i As Integer
        Dim temp As Single
        Dim rs2 As ADODB.Recordset = Nothing
        Dim rs As ADODB.Recordset = Nothing
        Dim rs_exc As ADODB.Recordset = Nothing

        Try
            ' The exclusion table is opened before validation. An Exit Sub inside this Try still
            ' closes it in Finally but skips the refresh code after End Try.
            rs_exc = ImpFile.DbTemp.OpenRecordSet("excludelist")

            If Not IsNumeric(txtNumberOfRecords.Text) Then
                MsgBox(Lt("Value entered must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
                txtNumberOfRecords.Focus()
                Exit Sub
            Else
                Try
                    recordCount = CInt(txtNumberOfRecords.Text)
                Catch ex As OverflowException
                    MsgBox(Lt("Value provided greater than the number of records left."), MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End Try
                If recordCount <= 0 Then
                    MsgBox(Lt("Value entered must be greater than 0"), CShort(0), Lt("Filter Mailing"))
                    Exit Sub
                End If
                If recordCount > addlistCount Then
                    MsgBox(Lt("Value provided greater than the number of records left."), MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If
                If recordCount = addlistCount Then
                    MsgBox(Lt("Value provided is the same as the number of records left."), MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If
                rs = ImpFile.DbTemp.OpenRecordSet("select count(mergefile) from addlist where mergefile = -1")
                ' Keeping fewer rows than there are seeds cannot spare every seed. Confirming sets
                ' filterSeeds and ticks chkFilterSeeds, so seeds become eligible for removal.
                If recordCount < FVIADODB(rs.Fields(0), 0) Then
                    If MsgBoxResult.Yes = MsgBox(Lt("Value provided may result in filtration of some seed records. Proceed?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "iAddress™") Then
                        chkFilterSeeds.Checked = True
                        filterSeeds = True
                    Else
                        Exit Sub
                    End If
                End If
                ' For example, with 1000 rows left and 300 to keep, 700 rows are to be removed.
                recordsToRemove = addlistCount - recordCount
                'randomly select and remove records
                If chkOnlyUncorrectables.CheckState = CheckState.Checked Then
                    rs2 = ImpFile.DbTemp.OpenRecordSet("SELECT * FROM ADDLIST WHERE VALID = 'U'")
                    If Not rs2.EOF Then rs2.MoveFirst()
                    While recordsToRemove > 0 And Not rs2.EOF
                        If FVIADODB(rs2.Fields("MERGEFILE"), 0) <> -1 Or filterSeeds = True Then
                            rs_exc.AddNew()
                            For i = 0 To rs2.Fields.Count - 1
                                rs_exc.Fields(rs2.Fields(i).Name).Value = FVADODB(rs2.Fields(i))
                            Next
                            rs_exc.Update()
                            rs2.Delete(ADODB.AffectEnum.adAffectCurrent)
                            recordsToRemove = recordsToRemove - 1
                            addlistCount -= 1
                        End If
                        rs2.MoveNext()
                    End While
                    ' Once the quota is met, the random pass is skipped. rs2 is still open at that
                    ' point and is closed in Finally.
                    If recordsToRemove = 0 Then GoTo message_0
                    rs2.Close()
                End If
                rs2 = ImpFile.DbTemp.OpenRecordSet("addlist")
                rs2.MoveLast()
                rs2.MoveFirst()
                Dim curTick = Date.Now.Ticks
                ' This is the chance of removing each row. For example, 700 to remove out of 1000
                ' gives 0.7, so Rnd() below 0.7 selects a row. Because selection is random, the
                ' pass can fall short of the quota, and the top-up pass covers the shortfall.
                temp = (1 * recordsToRemove) / addlistCount
                If temp < 1 Then
                    rs2.MoveFirst()
                    For lng As Long = 1 To addlistCount
                        ' The progress bar is redrawn only when the clock tick has changed, which
                        ' limits UI updates on large tables. Its value is the percentage of rows
                        ' scanned.
                        If curTick <> Date.Now.Ticks Then
                            pbRandom.Value = (lng / addlistCount) * 100
                            pbRandom.Update()
                            curTick = Date.Now.Ticks
                        End If
                        If Rnd() < temp Then
                            ' When a protected seed is picked, the selection slides forward to the
                            ' next non-seed row. If the table runs out, it jumps to the top-up
                            ' pass.
                            While FVIADODB(rs2.Fields("MERGEFILE"), 0) = -1 And Not filterSeeds
                                rs2.MoveNext()
                                If rs2.EOF Then GoTo message_0
                            End While
                            rs_exc.AddNew()
                            For i = 0 To rs2.Fields.Count - 1
                                rs_exc.Fields(rs2.Fields(i).Name).Value = FVADODB(rs2.Fields(i))
                            Next
                            rs_exc.Update()
                            rs2.Delete(ADODB.AffectEnum.adAffectCurrent)
                            recordsToRemove = recordsToRemove - 1
                            If recordsToRemove = 0 Then GoTo message_0
                        End If
                        rs2.MoveNext()
                    Next
                End If
message_0:
                ' The top-up pass restarts at the first record and moves forward before each
                ' removal, so it takes rows in table order starting after the first one, skipping
                ' protected seeds. It ends at message_1 when the table runs out.
                If recordsToRemove > 0 Then
                    rs2.MoveFirst()
                    For lng As Long = 1 To recordsToRemove
                        rs2.MoveNext()
                        If rs2.EOF Then GoTo message_1
                        While (FVIADODB(rs2.Fields("MERGEFILE"), 0) = -1 And Not filterSeeds)
                            rs2.MoveNext()
                            If rs2.EOF Then GoTo message_1
                        End While
                        rs_exc.AddNew()
                        For i = 0 To rs2.Fields.Count - 1
                            rs_exc.Fields(rs2.Fields(i).Name).Value = FVADODB(rs2.Fields(i))
                        Next
                        rs_exc.Update()
                        rs2.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Next
                End If
            End If
message_1:
        Finally
            If rs IsNot Nothing Then rs.Close()
            If rs_exc IsNot Nothing Then rs_exc.Close()
            If rs2 IsNot Nothing Then rs2.Close()

        End Try
        ' Rstemp is reopened so that other code reading it sees addlist after the removals.
        ImpFile.Rstemp.Close()
        ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet("addlist")

        ' This subtracts the requested removal. SetRandomSelectLabel then recounts, and
        ' GetNewAddlistCount overwrites ImpFile.recordcount with the actual row count when its
        ' count query succeeds.
        ImpFile.recordcount -= startCount - recordCount
        SetRandomSelectLabel()
        txtNumberOfRecords.Text = ""
        If Not typeAutomate.Automation_ON Then
            MsgBox(Lt("Done!"), CShort(0), Lt("Filter Mailing"))
            pbRandom.Value = 100
            pbRandom.Update()
        End If
        PopulateList()

    End Sub


    ''' <summary>
    ''' Both combos are filled with the same field names, in Rstemp's column order.
    ''' </summary>
    Private Sub ComboColumnNamesInitalize()
        'initialize combo
        ComboColumnNames.Items.Clear()
        cmbFieldNames.Items.Clear()

        For i As Integer = 0 To ImpFile.Rstemp.Fields.Count - 1
            ComboColumnNames.Items.Add(ImpFile.Rstemp.Fields.Item(i).Name)
            cmbFieldNames.Items.Add(ImpFile.Rstemp.Fields.Item(i).Name)
        Next

    End Sub

    ''' <summary>
    ''' Items are appended without clearing the list first, so each call adds another full set of
    ''' operators.
    ''' </summary>
    Private Sub OperatorInitialize()
        cmbOperators.Items.Add("=")
        cmbOperators.Items.Add(">")
        cmbOperators.Items.Add("<")
        cmbOperators.Items.Add("<>")
        cmbOperators.Items.Add("like")
        cmbOperators.Items.Add("is null")
        cmbOperators.Items.Add("is not null")

    End Sub

    ''' <summary>
    ''' Recounts addlist before showing the total, then refreshes the filtered-count label.
    ''' </summary>
    Private Sub SetRandomSelectLabel()
        GetNewAddlistCount()
        lblRandomSelection.Text = Lt("# of Records: ") & addlistCount
        SetNumFilteredLabel()
    End Sub

    ''' <summary>
    ''' Sets addlistCount to zero when no job is loaded, when there is no database, or when the
    ''' count query throws. If the query returns no row, addlistCount keeps its previous value.
    ''' ImpFile.recordcount is updated only after a successful count.
    ''' </summary>
    Private Sub GetNewAddlistCount()
        Dim rs As ADODB.Recordset = Nothing
        If Not ImpFile.jobLoaded OrElse ImpFile.DbTemp Is Nothing Then
            addlistCount = 0
            Exit Sub
        End If
        Try
            rs = ImpFile.DbTemp.OpenForwardOnly("Select count(*) as cnt FROM addlist")
            If Not rs Is Nothing AndAlso Not rs.BOF AndAlso Not rs.EOF Then
                addlistCount = FVIADODB(rs.Fields("cnt"), 0)
                ImpFile.recordcount = addlistCount
            End If
        Catch ex As Exception
            addlistCount = 0
        Finally
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts every excluded row back. The insert runs before the delete, so if the insert throws,
    ''' excludelist still holds the rows. SELECT * relies on both tables having the same column
    ''' layout.
    ''' </summary>
    Private Sub CmdRestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestore.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ImpFile.DbTemp.Execute("insert into addlist select * FROM excludelist")
            ImpFile.DbTemp.Execute("delete * from excludelist")
            PopulateList()
            SetRandomSelectLabel()

        Catch ex As Exception
            GenericException(ex, "IADD:2005")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


End Class
