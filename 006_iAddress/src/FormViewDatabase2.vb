' Shows the job's address records in a grid, filtered by whichever view option button is checked,
' and lets the user delete, look up, merge, deflag and pick keeper duplicates. Nearly every action
' ends in ViewWhich, which takes the column list from GetTFields and the query from GetSQLbuild,
' loads the result into grdDataGrid, carries column widths and order over from the previous load,
' and lets ResetAllColumns apply the viewColumns settings and scroll positions. The reloads share
' the searcher criteria and the holdCol, holdrow, optSelect and holdSelect fields. Edits go
' straight to the database through ImpFile.dbADO, except merging, which closes that connection and
' opens the job file through DBOLE. The recorrecting and RecordRecountRequired flags hold back a
' correction pass and a record recount until the form closes, and Option Compare Text makes every
' = and <> string comparison here case-insensitive, while .Equals stays case-sensitive.
Option Compare Text
#Region "Option Statements"

Option Explicit On
Imports iAddress.modIAddGlobals
#End Region ' Option Statements
Partial Friend Class FormViewDatabase2


#Region "Variables"

    ''' <summary>
    ''' Field list from the most recent ViewWhich, handed to the search form so it offers the
    ''' columns now on screen.
    ''' </summary>
    Private SearchFields As String
    ''' <summary>
    ''' First visible grid column saved before a reload; ResetAllColumns scrolls back to it. Shown
    ''' and FormClosing reset it to 0.
    ''' </summary>
    Private holdCol As Integer
    ''' <summary>
    ''' Row scroll position that ResetAllColumns restores, clamped to the last row, only when the
    ''' view has not changed since the previous reload.
    ''' </summary>
    Private holdrow As Integer

#End Region ' Variables

#Region "Global Accessors"

    ''' <summary>
    ''' Tag naming the view that ViewWhich last loaded, such as "ALL" or "DUPLICATES".
    ''' </summary>
    Private lastView As String
    ''' <summary>
    ''' Name of the current view. Load sets it to "ALL" when empty, and most option handlers
    ''' overwrite it. ResetAllColumns compares it with holdSelect to tell a view change from a
    ''' refresh.
    ''' </summary>
    Public optSelect As String
    'View on this form is the one that was selected by the user when entering from the main menu screen
    Private holdSelect As String
    ''' <summary>
    ''' Set when a lookup may have changed records. FormClosing, and CmdClose in CA_DB mode, run
    ''' Recorrect while it is True and then clear it.
    ''' </summary>
    Private recorrecting As Boolean
    ''' <summary>
    ''' True while ViewWhich is rebuilding the grid. The Finally block in ViewWhich clears it again
    ''' even when loading fails.
    ''' </summary>
    Private resettingData As Boolean
    ''' <summary>
    ''' Criteria returned by the search form. When IsEmpty is True there is no search, so optSearch
    ''' is disabled and the Search view falls back to All.
    ''' </summary>
    Private searcher As modStructures.SearchValues

#End Region ' Global Accessors

#Region "Events Handlers"

    ''' <summary>
    ''' Switching between all fields and the short field list needs a fresh query. The horizontal
    ''' scroll position is saved first so the reload can return to it.
    ''' </summary>
    Private Sub ChkAllFields_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAllFields.CheckStateChanged
        'This routine simply executes the query found below the one selected

        If Me.cmdDeflag.Visible Then 'Is on Common or Duplicates Page
            Me.cmdDeflag.Enabled = True
        End If
        holdCol = Me.grdDataGrid.FirstDisplayedScrollingColumnIndex
        ViewWhich()
    End Sub

    Private Sub CmdAddField_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddField.Click

        ' The grid's column count is checked rather than the table's. With all fields shown, the
        ' count includes the ID alias column next to the real IADDRESSID column.
        If Me.grdDataGrid.Columns.Count >= 254 Then
            MsgBox(Lt("This file already has 255 columns. iAddress can not support files with more") & Environment.NewLine & Lt("than 255 columns. You can not add a new field at this time"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lt("Too many fields"))
        Else
            ' The new field shows up only once ViewWhich requeries after the modal dialog closes.
            GetFormAddNewField.ShowDialog(Me)
            ViewWhich()
        End If

    End Sub

    Private Sub CmdDeflag_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeflag.Click


        DeflagSelectedDuplicates()


    End Sub

    ''' <summary>
    ''' Clears the duplicate or common flags of the selected rows, then tidies up the groups that
    ''' change leaves behind, then reloads and puts the cursor back near its old row. It is reached
    ''' from cmdDeflag and from the space bar, which both act only on the Duplicates or Common view.
    ''' </summary>
    Private Sub DeflagSelectedDuplicates()
        ' Each ID goes in once, so selecting the same record twice cannot repeat it in the IN
        ' list.
        Dim dupeIds As New List(Of String) From {}
        ' Saved before the reload, which rebuilds every grid row.
        Dim rowIndex As Integer = grdDataGrid.CurrentRow.Index
        Dim rowCount As Integer = grdDataGrid.Rows.Count
        Dim sql As String = ""
        Dim dupesIndex As Integer = GridHeaderIndex("Dupes")
        Dim dupeIndex As Integer = GridHeaderIndex("IsDupe")
        Dim commonIndex As Integer = GridHeaderIndex("IsCommon")
        ' GetTFields always puts IADDRESSID first under the alias ID, so this finds the record key
        ' in the short list and in the all-fields list.
        Dim idIndex As Integer = GridHeaderIndex("ID")
        Dim ID As String
        Dim rs As ADODB.Recordset = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.cmdDeflag.Enabled = False

        If Me.optDuplicates.Checked Then
            For Each row As DataGridViewRow In grdDataGrid.SelectedRows
                ID = row.Cells(idIndex).Value.ToString
                If Not dupeIds.Contains(ID) Then
                    dupeIds.Add(ID)
                End If
            Next
            ' Setting Dupes to 0 takes the record out of its duplicate group altogether, so it
            ' leaves the Duplicates view.
            sql = "UPDATE addlist SET DUPES=0, isDupe=false WHERE iAddressID IN ("
        ElseIf optCommon.Checked Then
            For Each row As DataGridViewRow In grdDataGrid.SelectedRows
                ID = row.Cells(idIndex).Value.ToString
                If Not dupeIds.Contains(ID) Then
                    dupeIds.Add(ID)
                End If
            Next
            ' On the Common view only IsCommon is cleared, so the record stays in its duplicate
            ' group.
            sql = "UPDATE addlist SET IsCommon=false WHERE iAddressID IN ("
        End If

        For Each id1 As String In dupeIds
            sql = sql & id1 & ","
        Next
        ' Removes the trailing comma and closes the list. For IDs 12 and 15 the text "...IN
        ' (12,15," becomes "...IN (12,15)".
        sql = Mid(sql, 1, sql.Length - 1) & ")"

        ImpFile.dbADO.Execute(sql)

        'Cleanup
        sql = "UPDATE addlist set Dupes=0, IsDupe=false, IsCommon=false WHERE Dupes in (SELECT Dupes FROM addlist GROUP BY Dupes HAVING Count(*)=1)"
        ' A group left with a single member is no longer a duplicate group. For example, if group
        ' 7 held records 12 and 15 and record 12 was deflagged, record 15 is alone in group 7, so
        ' its Dupes, IsDupe and IsCommon are all reset.
        ImpFile.dbADO.Execute(sql)

        sql = "UPDATE addlist SET iscommon=False WHERE dupes IN (SELECT dupes FROM (SELECT dupes, mergefile from addlist where dupes<>0 group by dupes, mergefile) group by dupes having count(*) = 1)"
        ' A group is common only while its rows come from more than one MergeFile. The inner query
        ' keeps one row per distinct (dupes, mergefile) pair, so a group with one pair has a
        ' single source file and loses IsCommon. For example, group 9 with three rows all from
        ' file A yields one pair and is cleared.
        ImpFile.dbADO.Execute(sql)

        Try
            ' Finds duplicate groups in which every row now has the same IsDupe value and that
            ' value is true, so no row in the group is marked as the keeper. The loop clears
            ' IsDupe on the first row it reads from each such group. The rows come in Dupes order,
            ' so each group's rows are read together; which of them becomes the keeper depends on
            ' the recordset order within the group.
            sql = "SELECT iAddressID, dupes FROM addlist WHERE isdupe = true AND dupes in (SELECT dupes FROM (SELECT dupes, isdupe FROM addlist WHERE dupes<>0 GROUP BY dupes, isdupe) group by dupes having count(*) = 1) ORDER BY dupes"
            ' The Try has no Catch, so a failing query or update still leaves the method, but only
            ' after the Finally has closed any open recordset.
            rs = ImpFile.dbADO.OpenRecordSet(sql)
            ' Real groups all have a nonzero Dupes value, because the subquery keeps only
            ' dupes<>0, so the starting "0" never matches and the first group read is always
            ' handled.
            Dim lastDupe As String = "0"
            Do While Not rs.EOF
                ' The rows arrive sorted by dupes, so a change in the value marks the first row of
                ' the next group, and only that row is made the keeper.
                If lastDupe <> rs.Fields("dupes").Value.ToString Then
                    sql = "UPDATE addlist SET isdupe=false WHERE iAddressID=" & FVSADODB(rs.Fields("iAddressID"))
                    ImpFile.dbADO.Execute(sql)
                    lastDupe = rs.Fields("dupes").Value.ToString
                End If
                rs.MoveNext()
            Loop

        Finally
            If Not rs Is Nothing Then
                rs.Close()
            End If
        End Try

        ' The requery picks up the cleared flags and drops rows that no longer belong in this
        ' view.
        ViewWhich()

        ' Deflagging can remove rows from the Duplicates or Common view, so the index is clamped
        ' to the last row. A view left empty has no row to select and nothing more to deflag.
        If rowIndex > grdDataGrid.Rows.Count - 1 Then rowIndex = grdDataGrid.Rows.Count - 1

        ' Cells(0) puts the current cell on the first column of the row that now sits at the saved
        ' position.
        If rowIndex >= 0 Then grdDataGrid.CurrentCell = grdDataGrid.Rows.Item(rowIndex).Cells(0)
        ' When the view is empty, the button stays disabled because there is nothing left to
        ' deflag.
        cmdDeflag.Enabled = rowIndex >= 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Scans the grid columns for one whose Name equals header, a case-insensitive match under
    ''' Option Compare Text, and returns its position. It returns -1 when no column matches.
    ''' </summary>
    Private Function GridHeaderIndex(ByVal header As String) As Integer
        For Each column As DataGridViewColumn In grdDataGrid.Columns
            If column.Name = header Then
                Return column.Index
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' The flag is raised before anything else, so FormClosed recounts records even if the delete
    ''' fails partway.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        RecordRecountRequired = True
        Try

            Dim dataRow As DataGridViewRow
            Dim ids As String = ""
            Dim recordIndex As Integer
            Dim holdDisplayedScrollingIndex As Integer

            'delete the selected records from the database
            'remove the deleted records from the grid
            '
            holdDisplayedScrollingIndex = grdDataGrid.FirstDisplayedScrollingRowIndex


            ' Builds a comma-separated list of the selected IDs, with a comma only between items.
            ' Rows 12, 15 and 20 give "12,15,20".
            For Each dataRow In Me.grdDataGrid.SelectedRows
                ids = ids & If(ids.Length = 0, "", ",") & dataRow.Cells("ID").Value.ToString
            Next
            ' The string length is converted to Boolean, so an empty selection (length 0) skips
            ' the confirmation and the delete.
            If ids.Length Then
                If vbYes = MsgBox(Lt("Delete selected records?"), MsgBoxStyle.YesNo, Me.Text) Then
                    ' Rows are deleted in the database. The grid is not edited directly but
                    ' rebuilt by the ViewWhich call below.
                    ImpFile.dbADO.Execute("DELETE FROM addlist WHERE iAddressID in (" & ids & ")")

                    'remove rows from the grid
                    '
                    recordIndex = Me.grdDataGrid.CurrentCell.RowIndex
                    ViewWhich()

                    ' Clamps the old position to the shorter grid. With 10 rows, the current row
                    ' at index 9 and two rows deleted, 8 rows remain and the index becomes 7.
                    If recordIndex >= Me.grdDataGrid.Rows.Count Then
                        recordIndex = Me.grdDataGrid.Rows.Count - 1
                    End If
                    If recordIndex >= 0 AndAlso recordIndex < Me.grdDataGrid.RowCount Then
                        Me.grdDataGrid.CurrentCell = Me.grdDataGrid.Rows(recordIndex).Cells(0)
                    End If

                End If
            End If

            ' Assigning a scroll row on an empty grid would fail, so the old position is restored
            ' only when rows remain, and is clamped to the last row.
            If grdDataGrid.Rows.Count <> 0 Then
                If holdDisplayedScrollingIndex >= grdDataGrid.Rows.Count Then
                    grdDataGrid.FirstDisplayedScrollingRowIndex = grdDataGrid.Rows.Count - 1
                Else
                    grdDataGrid.FirstDisplayedScrollingRowIndex = holdDisplayedScrollingIndex
                End If
            End If

        Catch ex As Exception
            ' Any failure is reported with this code, and the grid is left as it was when the
            ' error occurred.
            GenericException(ex, "IADD:2192", Lt("Error Deleting record"))
        End Try


    End Sub
    ''' <summary>
    ''' Opens a lookup for the current row. US_DB jobs use FormUSSearch with the US postal data, and
    ''' every other mode uses the FormSearch2 editor. The grid is always reloaded afterwards and the
    ''' cursor put back near its old row.
    ''' </summary>
    Private Sub CmdLookup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookup.Click
        Dim index As Integer
        ' Taken before any reload, because the Finally block reloads the grid and then restores
        ' this row.
        index = Me.grdDataGrid.CurrentCell.RowIndex
        Try


            If ImpFile.currentCountryMode = "US_DB" Then
                Me.Cursor = Cursors.WaitCursor

                Using usSearcher As New FormUSSearch


                    ' The lookup form gets the whole bound DataTable plus the index of the current
                    ' row within it.
                    usSearcher.GetRecord(CType(Me.grdDataGrid.DataSource, DataTable), Me.grdDataGrid.CurrentRow.Index)

                    ' The data is opened and the lookup run only when USPostal is Nothing.
                    ' Otherwise neither step runs and only the status controls below are reset.
                    If usSearcher.USPostal Is Nothing Then

                        usSearcher.USPostal = New USAZip4
                        ' openData returns error text, where an empty or blank result means
                        ' success. On failure USPostal goes back to Nothing and no lookup runs.
                        Dim returnString As String = usSearcher.USPostal.openData(ImpFile.USCorrectionOptions, GetUSDataCurrentPath)
                        If Not String.IsNullOrWhiteSpace(returnString) Then
                            MsgBox(Lt("Load Database failed:") & returnString, vbOKOnly Or vbCritical, "iAddress™")
                            usSearcher.USPostal = Nothing
                        Else

                            usSearcher.UsLookupStart(Me)

                            ' When the job already has corrections, the US correction runs at
                            ' once. recorrecting is also set, so FormClosing will call Recorrect
                            ' as well.
                            If ImpFile.hasCorrection Then
                                recorrecting = True
                                DoUSCorrect(Me, True, Nothing, Nothing)
                            End If
                        End If

                    End If

                    ' Status and navigation controls on the lookup form are hidden and cleared
                    ' once the lookup is done.
                    usSearcher.Status.Visible = False
                    usSearcher.Status.Text = ""
                    usSearcher.cmdNext.Visible = False
                    usSearcher.cmdPrev.Visible = False

                    Me.Cursor = Cursors.Default

                End Using

                ViewWhich()
            Else

                ' Set before the editor opens, whether or not anything is changed, so closing this
                ' form always runs Recorrect after a non-US lookup.
                recorrecting = True


                Using searchBox As New FormSearch2

                    searchBox.GetRecord(Me.grdDataGrid.CurrentRow, Me.grdDataGrid.Columns)

                    ' Records can be edited, saved and deleted only in the two validation states.
                    ' In any other state the editor is opened read-only.
                    If ImpFile.LastState = modSetProgramState.StateBeforeValidation Or ImpFile.LastState = modSetProgramState.StateAfterValidation Then
                        searchBox.cmdAddressSave.Visible = True
                        searchBox.cmdDeleteRecord.Enabled = True
                        searchBox.SetEditMode(True)
                    Else
                        searchBox.cmdAddressSave.Visible = False
                        searchBox.cmdDeleteRecord.Enabled = False
                        searchBox.SetEditMode(False)
                    End If
                    searchBox.ShowForm(Me, Me)
                End Using
            End If

        Catch ex As Exception
            GenericException(ex, "IADD:2132")
        Finally
            ViewWhich()
            '
            'Moved index logic to the finally block to make sure
            'it gets called which leads to recordcount whether exception
            'occured or not
            '
            If index >= Me.grdDataGrid.Rows.Count Then
                ' Clamps the saved row for the case where the lookup removed rows. For example, 5
                ' rows with index 4 and one row deleted leaves 4 rows, so the index becomes 3.
                index = Me.grdDataGrid.Rows.Count - 1
            End If
            If index >= 0 AndAlso index < Me.grdDataGrid.RowCount Then
                Me.grdDataGrid.CurrentCell = Me.grdDataGrid.Rows(index).Cells(0)
            End If


        End Try

    End Sub

    ''' <summary>
    ''' Merges the duplicate group of the first selected row. The merge form works through its own
    ''' DBOLE connection to the job file, so the shared ADO connection is closed around it.
    ''' </summary>
    Private Sub CmdMerge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMerge.Click
        Dim dbsInAppend As Boolean
        ' Set up front so FormClosed recounts records after a merge.
        RecordRecountRequired = True
        If optDuplicates.Checked = False Then
            ' Checking the button raises OptDuplicates_CheckedChanged, which already reloads. The
            ' explicit ViewWhich then loads the Duplicates view once more before the row count is
            ' checked.
            optDuplicates.Checked = True
            ViewWhich()
        End If

        If Me.grdDataGrid.Rows.Count = 0 Then
            MsgBox(Lt("There are no more duplicates in this file"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("No Duplicates"))
        Else
            If Me.grdDataGrid.SelectedRows.Count = 0 Then
                MsgBox(Lt("No selected item."), vbOKOnly, "iAddress™")
            Else
                Try
                    ' CloseADO's result decides, in the Finally block, whether the shared
                    ' connection is opened again.
                    dbsInAppend = ImpFile.CloseADO
                    Using dbs As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                        Using merger As New FormMergeFromDupes
                            ' Only the first selected row's Dupes value is passed on, so one group
                            ' is merged per click whatever else is selected.
                            merger.DoDupeMerge(Me, dbs, GetAnyInteger(Me.grdDataGrid.SelectedRows.Item(0).Cells("dupes").Value.ToString))
                        End Using
                    End Using
                Finally
                    ' Reopens the shared connection even when the merge throws, provided CloseADO
                    ' reported True.
                    If dbsInAppend Then ImpFile.OpenADO()
                End Try

                ' Reloads so merged or removed duplicates disappear from the view.
                ViewWhich()
            End If
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        MoveNext()
    End Sub
    ''' <summary>
    ''' Moves the single selected row, and the current cell, down one. It does nothing when several
    ''' rows or none are selected, or when the selection is already on the last row.
    ''' </summary>
    Public Sub MoveNext()
        Dim IndexCount As Integer


        If Me.grdDataGrid.SelectedRows.Count = 1 Then                      'there is a current record selected
            ' For example, with 5 rows the last index is 4, so a selection at index 4 does not
            ' move.
            If Me.grdDataGrid.Rows.Count - 1 <> Me.grdDataGrid.SelectedRows.Item(0).Index Then
                IndexCount = Me.grdDataGrid.SelectedRows.Item(0).Index
                Me.grdDataGrid.Rows.Item(IndexCount + 1).Selected = True
                Me.grdDataGrid.Rows.Item(IndexCount).Selected = False
                ' The current cell follows the selection, which keeps CurrentRow in step for other
                ' actions such as lookup and delete.
                Me.grdDataGrid.CurrentCell = Me.grdDataGrid.SelectedRows.Item(0).Cells(0)
            End If
        End If
    End Sub

    Private Sub Cmdprevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
        MovePrevious()
    End Sub
    ''' <summary>
    ''' Moves the single selected row and the current cell up one. It does nothing on the first row
    ''' or when the selection is not exactly one row.
    ''' </summary>
    Public Sub MovePrevious()
        Dim index As Integer

        If Me.grdDataGrid.SelectedRows.Count = 1 Then
            If Me.grdDataGrid.SelectedRows.Item(0).Index <> 0 Then
                index = Me.grdDataGrid.SelectedRows.Item(0).Index
                Me.grdDataGrid.Rows.Item(index - 1).Selected = True
                Me.grdDataGrid.Rows.Item(index).Selected = False
                Me.grdDataGrid.CurrentCell = Me.grdDataGrid.Rows.Item(index - 1).Cells(0)
            End If
        End If
    End Sub
    Private Sub CmdFirst_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFirst.Click
        MoveFirst()
    End Sub
    ''' <summary>
    ''' Jumps to the first row. A single selected row guarantees the grid is not empty, so
    ''' Rows.Item(0) exists.
    ''' </summary>
    Public Sub MoveFirst()
        If Me.grdDataGrid.SelectedRows.Count = 1 Then
            Me.grdDataGrid.SelectedRows.Item(0).Selected = False
            Me.grdDataGrid.Rows.Item(0).Selected = True
            Me.grdDataGrid.CurrentCell = Me.grdDataGrid.Rows.Item(0).Cells(0)
        End If
    End Sub
    Private Sub CmdLast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLast.Click
        MoveLast()
    End Sub
    ''' <summary>
    ''' Jumps to the last row, again only when exactly one row is selected, so Rows.Count - 1 is
    ''' never negative.
    ''' </summary>
    Public Sub MoveLast()
        If Me.grdDataGrid.SelectedRows.Count = 1 Then
            Me.grdDataGrid.SelectedRows.Item(0).Selected = False
            Me.grdDataGrid.Rows.Item(Me.grdDataGrid.Rows.Count - 1).Selected = True
            Me.grdDataGrid.CurrentCell = Me.grdDataGrid.Rows.Item(Me.grdDataGrid.Rows.Count - 1).Cells(0)
        End If
    End Sub

    Private Sub CmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click

        ' The search form is given the field list of the current view to choose from.
        GetFormViewDatabaseSearch.SetTfields(SearchFields)
        searcher = GetFormViewDatabaseSearch.DoSearch
        If Not searcher.IsEmpty Then
            optSearch.Enabled = True
            ' When optSearch is already checked, setting it again raises no CheckedChanged, so the
            ' explicit ViewWhich is what shows a second search.
            optSearch.Checked = True
            ViewWhich()
        End If

    End Sub

    Private Sub CmdSetKeepRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetKeepRecord.Click

        DoSetKeepRecords()

    End Sub
    ''' <summary>
    ''' For each selected duplicate still flagged IsDupe, makes that record the keeper of its group,
    ''' then reloads and puts the current cell back at its old row and column (clamped).
    ''' </summary>
    Private Sub DoSetKeepRecords()
        Dim strReturn As String = String.Empty
        Dim rowData As DataGridViewRow
        Dim rowIndex As Integer = Me.grdDataGrid.CurrentCell.RowIndex
        Dim colIndex As Integer = Me.grdDataGrid.CurrentCell.ColumnIndex

        Try

            If optDuplicates.Checked = True Then
                For selectedRecord As Integer = 0 To Me.grdDataGrid.SelectedRows.Count - 1
                    ' Preset on each pass so the Catch message has text even if the failure
                    ' happens before SetKeepRecord returns.
                    strReturn = "Bookmark Not in collection"
                    rowData = Me.grdDataGrid.SelectedRows.Item(selectedRecord)

                    ' Rows whose IsDupe is already False are the current keepers and are skipped.
                    If GetAnyBoolean(rowData.Cells("isDupe").Value.ToString) Then
                        ' The grid is not reloaded inside the loop. If records 12 and 15 of group
                        ' 7 are both selected and flagged, each call re-flags the whole group and
                        ' then clears its own record, so whichever row comes last in SelectedRows
                        ' ends as the keeper.
                        strReturn = SetKeepRecord(rowData.Cells("DUPES").Value.ToString, rowData.Cells("ID").Value.ToString)
                        If strReturn <> "" Then
                            MsgBox(strReturn, MsgBoxStyle.OkOnly, "iAddress™")
                        End If
                    End If
                Next selectedRecord
            End If

            ViewWhich()

            ' Clamps the old row index to the reloaded grid, which may now hold fewer rows.
            If rowIndex > Me.grdDataGrid.RowCount - 1 Then rowIndex = Me.grdDataGrid.RowCount - 1

            grdDataGrid.CurrentCell = grdDataGrid.Rows.Item(rowIndex).Cells(colIndex)


        Catch ex As Exception
            ' Failures whose Err.Number is 3021 pass without a message. Any other failure shows
            ' the last step text held in strReturn.
            If Err.Number <> 3021 Then
                MsgBox("Error set record to be kept: " & strReturn, vbInformation, GetFormMainMenu.Text)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Flags every record of group dupeID as a duplicate, then clears the flag on keeperIAddressID
    ''' alone. Reversing the two updates would leave the keeper flagged. It returns an empty string
    ''' on success, or the text naming the update that failed. Neither argument is changed, although
    ''' both are passed ByRef.
    ''' </summary>
    Private Function SetKeepRecord(ByRef dupeID As String, ByRef keeperIAddressID As String) As String

        Dim strReturn As String = String.Empty
        Try
            strReturn = Lt("Failed to delete duplicate records.")
            ' dupeID is inserted without quotes, so it must be the numeric group value read from
            ' the grid.
            ImpFile.dbADO.Execute("Update addlist set IsDupe =True where Dupes = " & dupeID)
            strReturn = Lt("Failed to set keep record")
            ImpFile.dbADO.Execute("Update addlist set IsDupe =False where iAddressID = " & keeperIAddressID)
            Return (String.Empty)
        Catch ex As Exception
            Return strReturn
        End Try
    End Function
    ''' <summary>
    ''' Sets up the form only when a job is loaded. The first grid load happens either here, through
    ''' the optAll handler, or in Shown.
    ''' </summary>
    Private Sub FormViewDatabase2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo FormLoadError
        If Not ImpFile.jobLoaded Then Exit Sub

        lastView = ""
        resettingData = False
        recorrecting = False
        ' Builds viewColumns from the addlist fields once per fieldsLoaded cycle, before any
        ' reload needs it.
        LoadViewColumns()

        ' DataGridView keeps DoubleBuffered protected, so it is switched on through reflection to
        ' cut flicker while large tables reload.
        DoubleBuffered(grdDataGrid, True)

        If Me.optSelect = "" Then
            Me.optSelect = "ALL"
            ' If optAll was not checked yet, this raises OptAll_CheckedChanged, which loads the
            ' All view and enables the buttons.
            optAll.Checked = True
        End If

        ' The Search view is offered only while criteria from an earlier search are held in
        ' searcher.
        optSearch.Enabled = Not searcher.IsEmpty
        ' The title stays blank here and is set by Shown.
        Me.Text = ""

        Exit Sub

FormLoadError:
        ' Any load error is reported with this code and the form is closed.
        GenericError(Err, "IADD:2195")
        Close()
    End Sub

    ''' <summary>
    ''' In CA_DB mode a pending correction runs with the form hidden before it closes. recorrecting
    ''' is cleared first, so FormClosing does not call Recorrect a second time.
    ''' </summary>
    Public Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click

        Try


            If ImpFile.currentCountryMode = "CA_DB" And recorrecting = True Then
                Me.Hide()
                Recorrect(Me)
                recorrecting = False
            End If
            Me.Close()

        Catch ex As Exception
            GenericException(ex, "IADD:2196")
        End Try

    End Sub

    Private Sub CmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        optAll.Checked = True
        Me.ViewWhich()
    End Sub

    ''' <summary>
    ''' Runs any pending correction with the form hidden and the main menu showing a wait cursor. It
    ''' then resets the scroll holds so the next opening starts at the top left.
    ''' </summary>
    Private Sub FormViewDatabase2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim cancel As Boolean = eventArgs.Cancel
        Dim unloadMode As Integer = CInt(eventArgs.CloseReason)
        Dim oldCursor As System.Windows.Forms.Cursor

        oldCursor = GetFormMainMenu.Cursor
        GetFormMainMenu.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Repaints the form before it is hidden and the correction starts.
        Me.Update()
        If recorrecting Then
            Me.Hide()
            Recorrect(Me)
            recorrecting = False
        End If

        GetFormMainMenu.Cursor = oldCursor
        holdrow = 0
        holdCol = 0
        ' The Cancel value read at the start is written back unchanged, so closing is never
        ' cancelled here.
        eventArgs.Cancel = cancel
    End Sub

    Private Sub FormViewDatabase2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Drops the DMD copy from the temporary database; RemoveDMDTable does nothing when the
        ' database is Nothing or the table is missing.
        RemoveDMDTable(ImpFile.DbTemp)
        If RecordRecountRequired Then
            ' Recounts only when a delete or merge happened while the form was open.
            SetRecordCountADO(False)
        End If
    End Sub

    ''' <summary>
    ''' Returns the query for the checked view option, with tFields as the select list. The buttons
    ''' are tested in a fixed order and the first checked one decides. It returns an empty string
    ''' when the Search view has no criteria or names a field that is not found.
    ''' </summary>
    Private Function GetSQLbuild(ByVal tFields As String) As String
        Dim SQL As String = ""
        'Create the SQL Query based on the current record view state

        'If calling as the default for selection (no programmatic selection), make
        'sure that the option buttons are showing the "All" record set
        If optAll.Checked Then
            SQL = "select " & tFields & " from addlist order by IADDRESSID"
        ElseIf optValids.Checked Then
            ' Valid holds a status code: "V" rows form the Valid view, "C" rows the Corrected
            ' view, and any other value the Uncorrectable view.
            SQL = "select " & tFields & " from addlist where Valid = ""V"" ORDER BY iaddressid"
        ElseIf optCorrected.Checked Then
            SQL = "select " & tFields & " from addlist where addlist.valid = ""C"" ORDER BY IADDRESSID"
        ElseIf optUncorrectable.Checked Then
            SQL = "select " & tFields & " from addlist where valid <> ""V"" And valid <> ""C"" ORDER BY IADDRESSID"
        ElseIf optQuestionable.Checked Then
            ' A row is questionable when the first or the fourth character of iAddStatus is Q,
            ' with Mid counting from 1. For example, a status whose first three characters are
            ' "VVV" followed by "Q" matches on the fourth.
            SQL = "select " & tFields & " from addlist where left(iAddStatus, 1) ='Q' or mid(iAddStatus, 4,1) ='Q' ORDER BY IADDRESSID"
        ElseIf optDuplicates.Checked Then
            ' Access stores True as -1, so sorting isdupe descending puts each group's keeper
            ' (IsDupe False, 0) ahead of its flagged rows.
            SQL = "select " & tFields & " from addlist where Dupes <> 0 order by dupes, isdupe desc, iaddressid"
        ElseIf optCommon.Checked Then
            ' Shows every row of any group that holds at least one IsCommon row, so whole groups
            ' appear together.
            SQL = "select " & tFields & " from addlist where dupes in (select dupes from addlist where IsCommon<>0) order by dupes, iaddressid"
        ElseIf optUncoded.Checked Then
            ' Before the job reaches modSetProgramState.StateAfterValidation, uncoded rows come from tmpUncoded, which
            ' ViewWhich rebuilds. From that state on, a null ListOrder marks a row as uncoded.
            If ImpFile.LastState < modSetProgramState.StateAfterValidation Then
                ' The query text is built here, and ViewWhich rebuilds tmpUncoded afterwards,
                ' before it runs the query. Without a DMD table the null ListOrder test is used
                ' instead.
                If ImportDMDTable(ImpFile.dbADO) Then
                    SQL = "select " & tFields & " from addlist WHERE addlist.iaddressid in (select * from  tmpUncoded) order by iaddressid"
                Else
                    SQL = "select " & tFields & " from addlist where ISNULL(addlist.listOrder) order by iaddressid"
                End If
            Else
                SQL = "select " & tFields & " from addlist where ISNULL(addlist.listOrder) order by iaddressid"
            End If
        ElseIf optFiltered.Checked Then
            ' The Filtered view reads excludelist rather than addlist.
            SQL = "select " & tFields & " from excludelist order by iaddressid"
        ElseIf optSwear.Checked Then
            ' No ORDER BY is given, so rows come in whatever order the database returns them.
            SQL = "SELECT " & tFields & " from addlist where SWEAR = 'T'"
        ElseIf optSearch.Checked Then
            If searcher.IsEmpty Then
                ' An empty query makes the Search branch of ViewWhich switch back to All.
                SQL = ""   'Return empty string if search is cancelled or nothing was selected in search form
            Else
                Dim delim As String = ""
                Dim columnName As String = ""
                ' The search field is looked up by name in ImpFile.rsADO's fields
                ' (case-insensitive match) and wrapped in brackets. Only adVarWChar text fields
                ' get a quote delimiter.
                With ImpFile.rsADO
                    For fieldNo As Integer = 0 To .Fields.Count - 1
                        If .Fields.Item(fieldNo).Name = searcher.fieldName Then
                            columnName = "[" & .Fields.Item(fieldNo).Name & "]"
                            If .Fields.Item(fieldNo).Type = ADODB.DataTypeEnum.adVarWChar Then
                                delim = "'"
                            End If
                            Exit For
                        End If
                    Next
                End With

                ' A field name that is not in the recordset gives an empty query.
                If columnName.Length = 0 Then
                    Return ""
                End If

                Dim searchValue As String = searcher.fieldValue
                If delim.Equals("'") Then
                    ' Text values double their quotes, so O'Neil becomes O''Neil inside the quoted
                    ' literal.
                    searchValue = Replace(searcher.fieldValue, "'", "''")
                Else
                    ' Non-text fields get a typed literal from ToSqlLiteral, which adds its own
                    ' quotes or # marks as needed.
                    searchValue = ToSqlLiteral(searcher.fieldValue)
                End If

                SQL = "select " & tFields & " from addlist WHERE " & columnName & " "
                ' .Equals is case-sensitive, so the operators must match these spellings exactly,
                ' unlike the = comparisons in this file.
                If searcher.searchOperator.Equals("IS NULL") Or searcher.searchOperator.Equals("IS NOT NULL") Then
                    SQL = SQL & searcher.searchOperator   'Operator requires no right hand side
                ElseIf searcher.searchOperator.Equals("LIKE") And delim.Equals("'") Then           'a left anchored search?
                    ' LIKE on a text field is anchored at the start: a value of Main produces LIKE
                    ' 'Main%'.
                    SQL = SQL & searcher.searchOperator & " '" & searchValue & "%'"
                ElseIf searcher.searchOperator.Equals("IN STRING") And delim.Equals("'") Then     'search string can appear anywhere in the field
                    ' IN STRING matches anywhere in the field: Main produces LIKE '%Main%'.
                    SQL = SQL & "LIKE '%" & searchValue & "%'"
                Else
                    ' Any other operator is written as given. A text field with = gives = 'Main'
                    ' and a numeric field gives = 42.
                    SQL = SQL & searcher.searchOperator & " " & delim & searchValue & delim
                End If
            End If
        End If

        Return SQL
    End Function
    ''' <summary>
    ''' Reloads the grid for the checked view. It saves the current column layout, unbinds the grid,
    ''' builds tFields and the query, runs extra setup for some views, binds the new table, restores
    ''' the layout and applies viewColumns. The Filtered, Swear and Search views switch to All and
    ''' reload again when their table, field or criteria are missing.
    ''' </summary>
    Public Sub ViewWhich()
        Dim localColumnSettings As New Dictionary(Of String, Integer)
        Dim columnHolder As New List(Of DataGridViewColumnHolder)
        Try
            Dim tFields As String                       'Holds the list of fields to edit
            Dim SQL As String                           'Holds the SQL for the grid to reflect
            Dim dt As DataTable = Nothing

            Cursor.Current = Cursors.WaitCursor         'turn on the hour glass
            resettingData = True    'don't update firstindex
            frmWait.Visible = True
            ' Lets the wait indicator paint before the query blocks the UI thread.
            Application.DoEvents()
            ' Hidden on every reload and shown again only by the Duplicates branch when it has
            ' rows.
            cmdSetKeepRecord.Visible = False

            For Each column As DataGridViewColumn In grdDataGrid.Columns
                ' Widths are kept by column name so they can be carried over even when the new
                ' view has different columns.
                localColumnSettings.Add(column.Name, column.Width)
            Next
            ' Display order is saved only when a table is bound, so the first load has nothing to
            ' compare and uses the name-based widths.
            If Not (grdDataGrid.DataSource Is Nothing) Then
                For Each column As DataGridViewColumn In grdDataGrid.Columns
                    columnHolder.Add(New DataGridViewColumnHolder(column.Name, column.Width, column.DisplayIndex))
                Next
            End If
            ' Unbinding first clears the old columns so the new table's schema builds a fresh set.
            grdDataGrid.DataSource = Nothing

            tFields = GetTFields()

            ' The query is built from tFields as it stands now, before the Duplicates or Common
            ' branches below extend it.
            SQL = GetSQLbuild(tFields)

            If optAll.Checked = True Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "ALL"
            ElseIf optValids.Checked = True Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "VALIDS"
            ElseIf optCorrected.Checked = True Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "CORRECTED"
            ElseIf optUncorrectable.Checked = True Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "UNCORRECTABLE"
            ElseIf optQuestionable.Checked Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "QUESTIONABLE"
            ElseIf optDuplicates.Checked Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "DUPLICATES"
                If chkAllFields.CheckState = CheckState.Unchecked Then
                    ' This extension comes after the query was built, so it changes only
                    ' SearchFields stored at the end, not the columns loaded.
                    tFields = tFields & ",IsDupe, Dupes"
                End If
                ' Deflag and Set Keep are shown only when the view actually has rows.
                If dt.Rows.Count > 0 Then
                    cmdDeflag.Visible = True
                    cmdSetKeepRecord.Visible = True
                End If
            ElseIf optCommon.Checked Then
                dt = ImpFile.dbADO.GetDataTable(SQL)
                lastView = "COMMON"
                If chkAllFields.CheckState = CheckState.Unchecked Then
                    tFields = tFields & ",IsDupe, Dupes, IsCommon, MergeFile"
                End If
                If dt.Rows.Count > 0 Then
                    cmdDeflag.Visible = True
                End If
            ElseIf optUncoded.Checked = True Then
                lastView = "UNCODED"
                ' tmpUncoded is rebuilt only before StateAfterValidation. From that state on,
                ' GetSQLbuild tests ListOrder for null instead.
                If ImpFile.LastState < modSetProgramState.StateAfterValidation Then
                    '
                    'XXXXXXXXXXXXISSUE:DMD dependency in CA View XXXXXXXXXXXXX
                    If "US_DB" = ImpFile.currentCountryMode Then
                        'Creating tmpUncoded for US job
                        '
                        If ImpFile.dbADO.DoesTableExist("tmpUncoded") Then
                            ImpFile.dbADO.Execute("DROP TABLE tmpUncoded")
                        End If
                        ' In US jobs a record is uncoded when ZIP is null or not exactly 5
                        ' characters long, so "1234" and "123456789" both qualify.
                        ImpFile.dbADO.Execute("SELECT iaddressid as tmpID into tmpUncoded from addlist WHERE ZIP is NULL or len(ZIP) <> 5 ORDER BY iaddressid")
                    Else
                        'Creating tmpUncoded for CA job
                        If ImportDMDTable(ImpFile.dbADO) Then
                            If ImpFile.dbADO.DoesTableExist("tmpUncoded") Then
                                ImpFile.dbADO.Execute("DROP TABLE tmpUncoded")
                            End If
                            ' In CA jobs the postal code is normalized to its first three
                            ' characters plus the trimmed rest before joining to dmd. For example,
                            ' "A1B 2C3" becomes "A1B2C3", and a code with no dmd match is uncoded.
                            ' If the DMD import fails, no table is built here.
                            ImpFile.dbADO.Execute("select iaddressid as tmpID into tmpUncoded from addlist LEFT JOIN dmd ON left(addlist.pc,3) & trim(mid(addlist.pc,4)) = dmd.pc WHERE dmd.pc is NULL order by iaddressid")
                        End If
                    End If

                    '
                    'XXXXXXXXXXXXISSUE:DMD dependency in CA View XXXXXXXXXXXXX


                End If

                dt = ImpFile.dbADO.GetDataTable(SQL)
            ElseIf optFiltered.Checked Then
                lastView = "FILTERED"
                ' Setting optAll raises its handler, which reloads the All view. The explicit call
                ' and the Exit Sub keep this pass from binding anything further, and the Finally
                ' block still runs.
                If Not ImpFile.dbADO.DoesTableExist("excludelist") Then
                    optAll.Checked = True
                    ViewWhich()
                    Exit Sub
                End If
                dt = ImpFile.dbADO.GetDataTable(SQL)
            ElseIf optSwear.Checked Then
                lastView = "SWEAR"
                If Not ImpFile.dbADO.DoesFieldExist("addlist", "SWEAR") Then
                    'No swear field for this job
                    optAll.Checked = True
                    ViewWhich()
                    Exit Sub
                End If
                dt = ImpFile.dbADO.GetDataTable(SQL)
            ElseIf optSearch.Checked Then
                lastView = "SEARCH"
                If searcher.IsEmpty Then
                    optAll.Checked = True
                    ViewWhich()
                    Exit Sub
                End If
                dt = ImpFile.dbADO.GetDataTable(SQL)
            End If

            ' Deflag belongs only to the Duplicates and Common views.
            If Not (optDuplicates.Checked Or optCommon.Checked) Then
                Me.cmdDeflag.Visible = False
            End If

            grdDataGrid.DataSource = dt

            ' When the new columns have the same names in the same order as before, a plain
            ' refresh, display order and widths come back by position. Otherwise, for instance
            ' after toggling all fields, only widths are carried over for matching names.
            If ColumnCollectionEqual(columnHolder, grdDataGrid.Columns) Then
                For Each column As DataGridViewColumn In Me.grdDataGrid.Columns
                    ' The position lookup is valid because ColumnCollectionEqual compared names
                    ' position by position.
                    Dim columnSettingsHolder As DataGridViewColumnHolder = columnHolder(column.Index)
                    column.DisplayIndex = columnSettingsHolder.displayIndex
                    column.Width = columnSettingsHolder.width
                Next
            Else
                For Each col As DataGridViewColumn In Me.grdDataGrid.Columns
                    If localColumnSettings.ContainsKey(col.Name) Then
                        col.Width = localColumnSettings.Item(col.Name)
                    End If
                Next
            End If

            ' The label shows the grid's row count, not a database count.
            SetRecordCount()
            Cursor.Current = System.Windows.Forms.Cursors.Default 'release the hour glass
            frmWait.Visible = False
            Application.DoEvents()
            SearchFields = tFields                        'Used for searching the database by form FormSearch
            ' Runs last, so a column's viewColumns width and visibility, where set, override the
            ' widths restored above.
            ResetAllColumns()


        Catch ex As Exception

            GenericException(ex, "IADD:2042")
        Finally
            Cursor.Current = Cursors.Default 'release the hour glass
            resettingData = False    'done, don't update firstindex
            Application.DoEvents()
        End Try

    End Sub


    ''' <summary>
    ''' Turns a search value for a non-text field into an Access literal, trying number, then
    ''' Boolean, then date, and quoting everything else. "42" gives 42, "1e3" gives 1000, "true"
    ''' gives True, and O'Neil gives 'O''Neil'. Nothing is treated as an empty string.
    ''' </summary>
    Private Function ToSqlLiteral(ByVal value As String) As String
        Dim text As String = If(value, "").Trim()
        Dim number As Double
        Dim flag As Boolean
        Dim stamp As DateTime
        If Double.TryParse(text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, number) Then
            ' The "R" format with the invariant culture keeps full precision and always uses a dot
            ' as the decimal separator.
            Return number.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
        End If
        If Boolean.TryParse(text, flag) Then
            Return If(flag, "True", "False")
        End If
        ' Surrounding # marks are trimmed first, so a value already typed as an Access date
        ' literal still parses. The result is rebuilt between # marks in a fixed culture-neutral
        ' layout.
        If DateTime.TryParse(text.Trim("#"c), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, stamp) Then
            Return "#" & stamp.ToString("yyyy\-MM\-dd HH\:mm\:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
        End If
        Return "'" & Replace(text, "'", "''") & "'"
    End Function

    ''' <summary>
    ''' True only when both collections have the same count and the same column name at each
    ''' position. Widths and display order are not compared.
    ''' </summary>
    Private Function ColumnCollectionEqual(ByRef savedColumnsCollection As List(Of DataGridViewColumnHolder), ByRef columns As DataGridViewColumnCollection) As Boolean
        If savedColumnsCollection.Count <> columns.Count Then Return False
        For columnIndex As Integer = 0 To savedColumnsCollection.Count - 1
            If savedColumnsCollection.Item(columnIndex).name <> columns.Item(columnIndex).Name Then Return False
        Next

        Return True
    End Function

    Private Sub OptAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAll.CheckedChanged
        ' CheckedChanged also fires on the button that is being cleared, so each handler acts only
        ' for the newly checked one.
        If DirectCast(eventSender, RadioButton).Checked Then
            optAll.Checked = True
            optSelect = "ALL"
            ViewWhich()
            ' Editing buttons are enabled on every view except Filtered.
            EnableButtons(True)
        End If

    End Sub

    Private Sub OptCommon_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCommon.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "COMMON"
            ' The Deflag caption is set before the reload so it matches the view when the button
            ' appears.
            cmdDeflag.Text = Lt("DeFla&g Common")
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub

    Private Sub OptFiltered_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFiltered.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optFiltered.Checked = True
            optSelect = "FILTERED"
            ViewWhich()
            ' The Filtered view shows excludelist, so the editing buttons are disabled there.
            EnableButtons(False)
        End If
    End Sub

    Private Sub OptQuestionable_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optQuestionable.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "QUESTIONABLE"
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub

    Private Sub OptSwear_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSwear.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            ' optSelect is not changed here, so ResetAllColumns sees the previous view name when
            ' comparing with holdSelect.
            ViewWhich()
        End If
    End Sub

    Private Sub OptSearch_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optSearch.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            ViewWhich()
        End If
    End Sub

    Private Sub OptUncoded_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optUncoded.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "UNCODED"
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub

    Private Sub OptValids_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optValids.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "VALIDS"
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub
    Private Sub OptCorrected_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCorrected.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "CORRECTED"
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub

    Private Sub OptUncorrectable_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optUncorrectable.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "UNCORRECTABLE"
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub

    Private Sub OptDuplicates_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDuplicates.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then
            optSelect = "DUPLICATES"
            Me.cmdDeflag.Text = Lt("(De)Fla&g Duplicate")
            ViewWhich()
            EnableButtons(True)
        End If
    End Sub
    ''' <summary>
    ''' Builds a comparison query that pairs each current name and address field with its ORIG
    ''' counterpart, based on the grid's column headers, and filters it by the checked view. It
    ''' returns an empty string for a view with no branch here, or for Filtered when excludeList
    ''' does not exist.
    ''' </summary>
    Private Function GetQuery() As String
        Dim strTemp As String
        Dim strFields As String = String.Empty
        Dim SQL As String = String.Empty
        Dim Fnam As Boolean = False
        Dim lNam As Boolean = False

        For i As Integer = 0 To Me.grdDataGrid.Columns.Count - 1

            strTemp = Me.grdDataGrid.Columns(i).HeaderText
            ' FNAM and LNAM are joined into one expression, added when the second of the two is
            ' seen, whatever their column order. If the grid shows FNAM then LNAM, the pair is
            ' added when LNAM is reached.
            If strTemp = "FNAM" Then
                Fnam = True
                If lNam Then
                    strFields = strFields & ",  FNAM & "" "" & LNAM ,  ORIGFNAM & "" "" & ORIGLNAM "
                End If
            ElseIf strTemp = "LNAM" Then
                lNam = True
                If Fnam Then
                    strFields = strFields & ",  FNAM & "" "" & LNAM ,  ORIGFNAM & "" "" & ORIGLNAM "
                End If
            ElseIf strTemp = "NAME1" _
                Or strTemp = "NAME2" _
                Or strTemp = "NAME3" Then
                strFields = strFields & ", " & strTemp & ", " & "ORIG" & strTemp

            End If
        Next
        If "US_DB" = ImpFile.currentCountryMode Then
            strFields = strFields & ", ADD, ORIGADD, ADD2, ORIGADD2, CITY & "" "" & STATE & "" "" &  ZIP " & ",  ORIGCITY & "" "" & ORIGSTATE & "" "" &  ORIGZIP "
        Else
            strFields = strFields & ", ADD, ORIGADD, ADD2, ORIGADD2, CITY & "" "" & PROV & "" "" &  PC " & ",  ORIGCITY & "" "" & ORIGPROV & "" "" &  ORIGPC "
        End If
        ' Drops the leading ", " left by the first appended item.
        strFields = Mid(strFields, 3)

        If optAll.Checked Then
            SQL = "select " & strFields & " from addlist ORDER BY iaddressid"
        ElseIf optValids.Checked Then
            SQL = "select " & strFields & " from addlist where Valid = """ & "V" & """ ORDER BY iaddressid"
        ElseIf optCorrected.Checked Then
            SQL = "select " & strFields & " from addlist where addlist.valid = """ & "C" & """ ORDER BY iaddressid"
        ElseIf optUncorrectable.Checked Then
            SQL = "select " & strFields & " from addlist where valid <> " & """" & "V" & """" & " and valid <> """ & "C" & """" & " ORDER BY iaddressid"
        ElseIf optDuplicates.Checked Then
            SQL = "select " & strFields & " from addlist where Dupes <> 0 ORDER BY dupes, iaddressid"
        ElseIf optCommon.Checked Then
            SQL = "select " & strFields & " from addlist where IsCommon<>0 order by dupes, iaddressid"
        ElseIf optUncoded.Checked Then
            ' Here uncoded means BAGBUN is null, unlike GetSQLbuild, which uses tmpUncoded or
            ' ListOrder.
            SQL = "select " & strFields & " from addlist where ISNULL(addlist.BAGBUN) order by iaddressid"
        ElseIf optFiltered.Checked Then
            If ImpFile.dbADO.DoesTableExist("excludeList") Then
                SQL = "select " & strFields & " from excludelist order by iaddressid"
            End If
        ElseIf optQuestionable.Checked Then
            SQL = "select " & strFields & " from addlist where left(iAddStatus, 1) ='Q' or mid(iAddStatus, 4,1) ='Q' " & " order by iaddressid"
        End If
        Return SQL
    End Function
#End Region 'Event Handlers

#Region "Methods"

    Public Sub SetRecordCount()
        ' Counts the grid rows of the current view.
        Me.lblRecordCount.Text = Me.grdDataGrid.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Drops the DMD table when it exists. Any error is ignored, so closing the form is never
    ''' stopped by this cleanup.
    ''' </summary>
    Public Sub RemoveDMDTable(ByRef db As DBADO)
        Try
            If (db Is Nothing OrElse Not db.DoesTableExist("DMD")) Then Exit Sub
            db.Execute("DROP TABLE DMD")

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure a DMD table is in db, copying it from the external database file picked by the
    ''' job's mailing date when it is missing. It returns True when the table already exists or
    ''' exists after the copy, and False when the file is missing or any step fails.
    ''' </summary>
    Public Function ImportDMDTable(ByRef db As DBADO) As Boolean
        Dim dmdFullname As String
        Try

            If db.DoesTableExist("DMD") Then
                Return True
            End If
            dmdFullname = GetLCPDBFullName(ImpFile.mailingDate)
            If System.IO.File.Exists(dmdFullname) Then
                ' Uses the bracketed external-database syntax to read the DMD table read-only from
                ' the other file into a new local DMD table.
                db.Execute("select * into DMD from [;Database=" & dmdFullname & ";ReadOnly=1;PWD=" & DBADO.DBPWD & "].[DMD]")
                Application.DoEvents()

                Return db.DoesTableExist("DMD")
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Fills viewColumns with one entry per addlist field, only while fieldsLoaded is False, so
    ''' later calls reuse the same array.
    ''' </summary>
    Public Sub LoadViewColumns()
        'This routine gets the records associated with what is to be viewed
        Dim rs As ADODB.Recordset = Nothing

        If Not (fieldsLoaded) Then
            '
            'XXXXXXXXXXXXXXXXXXX assumption XXXXXXXXXXXXXXXXXXXXXXX
            'This routine assumes that the addlist is the primary
            'table of current job
            '
            Try
                rs = ImpFile.dbADO.OpenRecordSet("select * from addlist")

                ' Sized to the field count, so entries line up one-to-one with addlist's fields.
                ReDim viewColumns(rs.Fields.Count - 1)
                For colNumber As Integer = 0 To rs.Fields.Count - 1
                    viewColumns(colNumber) = New ColumnInformation()
                    If rs.Fields.Item(colNumber).Name.ToUpper.Equals("IADDRESSID") Then
                        '
                        'Renamed Title as ID for View datagrid
                        '
                        viewColumns(colNumber).SetCaption("ID")
                    Else
                        viewColumns(colNumber).SetCaption(rs.Fields.Item(colNumber).Name.ToUpper)
                    End If
                    ' New entries are not marked as set and not visible. ResetAllColumns applies
                    ' only entries that have been set, so these leave the grid columns alone.
                    viewColumns(colNumber).SetWidth(0)
                    viewColumns(colNumber).SetCol(False)
                    viewColumns(colNumber).SetVisible(False)
                Next
                fieldsLoaded = True
            Catch e As Exception
                GenericException(e, "IADD:2148", String.Empty)
            Finally
                If (rs IsNot Nothing) Then
                    rs.Close()
                End If
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Applies width and visibility from each set viewColumns entry whose caption matches a grid
    ''' header (case-insensitive), then restores the scroll position. Errors are swallowed, so a bad
    ''' setting never stops a reload.
    ''' </summary>
    Private Sub ResetAllColumns()
        Try
            'This routine reads the array columns and sets the visibility, width and attributes for the grid
            If viewColumns Is Nothing Then
                LoadViewColumns()
            End If
            For databaseColumnIndex As Integer = 0 To grdDataGrid.Columns.Count - 1
                For viewColumnIndex As Integer = 0 To viewColumns.Length - 1
                    If grdDataGrid.Columns.Item(databaseColumnIndex).HeaderText.ToUpper.Equals(viewColumns(viewColumnIndex).GetCaption.ToUpper) And viewColumns(viewColumnIndex).IsSet Then
                        ' Floor rounds the stored width down to a whole pixel count.
                        grdDataGrid.Columns.Item(databaseColumnIndex).Width = Floor(viewColumns(viewColumnIndex).GetWidth)
                        grdDataGrid.Columns.Item(databaseColumnIndex).Visible = viewColumns(viewColumnIndex).IsVisible()
                        Exit For
                    End If
                Next viewColumnIndex
            Next databaseColumnIndex
            'Reset the scroll indexes to where they were
            grdDataGrid.FirstDisplayedScrollingColumnIndex = holdCol
            ' After a view change, holdSelect just takes the new name and the row scroll is left
            ' at the top. On a refresh of the same view, holdrow is restored, clamped to the last
            ' row.
            If optSelect <> holdSelect Then
                holdSelect = optSelect
            Else
                If holdrow > grdDataGrid.Rows.Count - 1 Then
                    grdDataGrid.FirstDisplayedScrollingRowIndex = grdDataGrid.Rows.Count - 1
                Else
                    grdDataGrid.FirstDisplayedScrollingRowIndex = holdrow
                End If
            End If


        Catch ex As Exception
        Finally
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the select list for the grid. With all fields it is the ID alias plus *. Otherwise it
    ''' is the ID alias, the name fields present in rsADO, the country's fixed address fields, and
    ''' then every remaining field in brackets. Duplicates and Common views put their group columns
    ''' first when not showing all fields.
    ''' </summary>
    Private Function GetTFields() As String
        Dim strdFld As String
        Dim tFields As String
        Dim i As Integer

        If chkAllFields.Checked Then
            tFields = "  IADDRESSID as ID,*"
        Else
            tFields = "  IADDRESSID as ID"    'We are specifying the fields to use, which greatly increases performance of the select query

            'First the several name format fields
            For i = 0 To ImpFile.rsADO.Fields.Count - 1
                strdFld = ImpFile.rsADO.Fields.Item(i).Name
                ' Only these name fields are added, and only when the table has them, so a job
                ' without NAME2, for example, simply leaves it out.
                If strdFld = "FNAM" Or strdFld = "LNAM" Or strdFld = "NAME1" Or strdFld = "NAME2" Or strdFld = "NAME3" Or strdFld = "USER_LANG" Then
                    tFields = tFields & ", " & strdFld
                End If
            Next i

            'Then the mandatory fields, whether they contain data or not
            If "US_DB" = ImpFile.currentCountryMode Then
                If optUncoded.Checked Then
                    ' In the Uncoded view the postal field is written with the addlist. table
                    ' prefix.
                    tFields = tFields & ", ADD, ADD2, CITY, STATE, addlist.ZIP, BAGBUN, DMC, Valid, LISTORDER"
                Else
                    tFields = tFields & ", ADD, ADD2, CITY, STATE, ZIP, BAGBUN, DMC, Valid, LISTORDER"
                End If
            Else
                If optUncoded.Checked Then
                    tFields = tFields & ", ADD, ADD2, CITY, PROV, addlist.PC, BAGBUN, DMC, Valid, LISTORDER"
                Else
                    tFields = tFields & ", ADD, ADD2, CITY, PROV, PC, BAGBUN, DMC, Valid, LISTORDER"
                End If
            End If
            'Then all other fields not usually associated with the name, address or zip
            For i = 0 To ImpFile.rsADO.Fields.Count - 1
                strdFld = ImpFile.rsADO.Fields.Item(i).Name
                Select Case strdFld.ToUpper
                    ' Fields already placed by the earlier steps, plus the flag and sort
                    ' bookkeeping fields, are skipped so no column appears twice.
                    Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "LISTORDER", "BUN", "BAG", "ADDTYPE", "BUNTYPE", "IADDRESSID", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "RDF", "PALLET", "ISCOMMON", "PUBLEVEL", "ADD", "ADD2", "CITY", "PROV", "STATE", "NAME1", "NAME2", "NAME3", "FNAM", "LNAM", "BAGBUN", "DMC", "VALID", "CORRECT", "CORRECT_TEXT", "USER_LANG", "PC", "ZIP"
                        'do nothing, we have already handled addressing and bag/bun
                    Case Else
                        tFields = tFields & ", [" & strdFld & "]"
                End Select
            Next i
            ' Removes the two leading spaces of the initial "  IADDRESSID as ID".
            tFields = Mid(tFields, 3)                    'Strip the extra comma and space from the beginning of tFields.
        End If
        If optDuplicates.Checked = True Then
            If chkAllFields.CheckState = CheckState.Unchecked Then
                ' With all fields shown these columns are already included by *, so they are added
                ' only to the short list.
                tFields = " IsDupe, Dupes, " & tFields
            End If
        ElseIf optCommon.Checked = True Then
            If chkAllFields.CheckState = CheckState.Unchecked Then
                tFields = "IsDupe, Dupes, IsCommon, MergeFile, " & tFields
            End If
        End If
        Return tFields
    End Function
    ''' <summary>
    ''' Sets the editing buttons together. Merge and Delete also depend on the job state, and both
    ''' are disabled whenever enable is False.
    ''' </summary>
    Private Sub EnableButtons(ByRef enable As Boolean)
        cmdRefresh.Enabled = enable
        cmdSearch.Enabled = enable
        cmdLookup.Enabled = enable
        cmdAddField.Enabled = enable
        cmdDeflag.Enabled = enable
        cmdSetKeepRecord.Enabled = enable

        If enable Then
            ' Merge is allowed only after duplicate detection, while the job is fielded. Delete is
            ' disabled from modSetProgramState.StateAfterValidation onward.
            If ImpFile.DupeDone And ImpFile.LastState = modSetProgramState.StateBeforeValidation Then
                cmdMerge.Enabled = True
            Else
                cmdMerge.Enabled = False
            End If
            If ImpFile.LastState >= modSetProgramState.StateAfterValidation Then
                cmdDelete.Enabled = False
            Else
                cmdDelete.Enabled = True
            End If
        Else
            cmdMerge.Enabled = False
            cmdDelete.Enabled = False
        End If
    End Sub

#End Region ' Methods

    Private Sub FormViewDatabase2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error GoTo FormLoadError
        ' Applies the form's captions first, then sets the window title.
        UpdateCaptions(Me)
        Me.Text = Lt("Database View")

        ' The Questionable view is offered only in CA_DB mode.
        optQuestionable.Enabled = ("CA_DB" = ImpFile.currentCountryMode)


        ' Starts with the buttons set for the current view, since Filtered allows no editing, and
        ' both scroll holds at the origin.
        EnableButtons(Not optFiltered.Checked)
        holdrow = 0
        holdCol = 0
        ViewWhich()

        SetRecordCount()
        lblJobName.Text = ImpFile.JOBNAME
        'Show list of file names that are part of this job in place of record count label under Job Information banner
        lblFileName.Text = ImpFile.GetAllInputFilesSeperatedByASpace

        ' optFiltered becomes visible only when the job has an excludelist table.
        If Not ImpFile.dbADO.DoesTableExist("excludelist") Then Exit Sub

        optFiltered.Visible = True
        Exit Sub

FormLoadError:
        ' Errors are reported with this code and the form stays open.
        GenericError(Err, "IADD:2194")
    End Sub
    Private Sub DoubleBuffered(ByVal dgv As DataGridView, ByVal setting As Boolean)
        Dim dgvType As Type = dgv.[GetType]()
        Dim pi As System.Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        pi.SetValue(dgv, setting, Nothing)
    End Sub

    ''' <summary>
    ''' The space bar deflags the selected rows on the Duplicates or Common view, the same as
    ''' cmdDeflag. The user is asked to confirm unless they chose not to be asked again.
    ''' </summary>
    Private Sub GrdDataGrid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles grdDataGrid.KeyPress
        If optDuplicates.Checked OrElse optCommon.Checked Then
            'need to deflag the record
            If grdDataGrid.SelectedRows.Count > 0 Then
                If e.KeyChar = " "c Then
                    If ConfirmDeflagCheck Then
                        Dim response As String
                        Using askMe As New FormYesNoApplyToAll
                            response = askMe.GetResult(Me, Lt("Are you sure you wish to deflag the selected records?"), Lt("Don't ask me again, for this session."), Lt("Deflag Records"))
                            ' Declining stops here. Choosing apply-to-all clears
                            ' ConfirmDeflagCheck, and since that is an instance field, the choice
                            ' lasts for the life of this form object.
                            If response.StartsWith(Le("NO")) Then Exit Sub
                            If response.EndsWith(Le("APPLYTOALL")) Then
                                ConfirmDeflagCheck = False
                            End If
                        End Using
                    End If
                    DeflagSelectedDuplicates()

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Snapshot of one grid column's name, width and display position, taken before a reload so an
    ''' unchanged layout can be restored.
    ''' </summary>
    Private Class DataGridViewColumnHolder
        Public Property name As String
        Public Property width As Integer
        Public Property displayIndex As Integer


        Public Sub New(ByVal _name As String, ByVal _width As Integer, ByVal _displayIndex As Integer)
            name = _name
            width = _width
            displayIndex = _displayIndex
        End Sub
    End Class
    ''' <summary>
    ''' While True, the space-bar deflag asks for confirmation first.
    ''' </summary>
    Private ConfirmDeflagCheck As Boolean = True
    ''' <summary>
    ''' Raised by delete and merge so that FormClosed recounts the job's records.
    ''' </summary>
    Private RecordRecountRequired As Boolean = False
End Class
