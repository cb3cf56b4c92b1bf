' Keeps a grid of short and long acronym pairs in step with the userList table of an Access file,
' creating the file and table when the file is missing. LoadData fills the grid from the table and
' removes repeated values on the way. CellBeginEdit records a cell's old value, and CellEndEdit
' passes the old and new pair to UpdateRow, putting the old value back when the update fails. A
' row the user adds first gets a blank record, which its first edit then updates; a row the user
' deletes has its matching records deleted. With Option Compare Text, the = comparisons in this
' file ignore case, while the HashSet and List lookups do not.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO

Friend Class FormUserAcronym2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid's row add/delete handlers check this flag and skip database writes while it is
    ''' True. It starts True: Mono raises UserAddedRow for the grid's new-row placeholder before
    ''' Load has made the database, and that row is no user's.
    ''' </summary>
    Private loading As Boolean = True
    ''' <summary>
    ''' Set by CellBeginEdit to the cell's text before the edit; CellEndEdit passes it to UpdateRow
    ''' as the old value and writes it back into the cell when the update fails.
    ''' </summary>
    Private editStartValue As String
    ''' <summary>True while a blank record saved for an added row waits for that row's first edit.</summary>
    Private blankSaved As Boolean
    ''' <summary>The new row's edit that Mono ended before its value was in the cell (DBGrid_CellEndEdit).</summary>
    Private pendingEdit As DataGridViewCellEventArgs

    ''' <summary>
    ''' LoadData's Finally clears the loading flag, so from then on user adds and deletes reach the
    ''' database.
    ''' </summary>
    Private Sub FormUserAcronym2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
        LoadData()
    End Sub

    Public Sub LoadData()

        ' The sets hold the first occurrence of each value, and the lists collect values seen
        ' again. For records (a,x), (a,y), (b,x): (a,x) is shown, "a" goes to removeShortList and
        ' "x" to removeLongList.
        Dim removeShortList As New List(Of String)
        Dim removeLongList As New List(Of String)
        Dim shortList As New HashSet(Of String)
        Dim longList As New HashSet(Of String)

        If Not File.Exists(GetUserAcronymDatabase()) Then
            CreateUserAcronym()
        End If

        ' Checked again because CreateUserAcronym reports its own failure and returns normally;
        ' without a file, loading is skipped.
        If File.Exists(GetUserAcronymDatabase()) Then

            Try
                ' Set here as well as at start-up because LoadData is public and may run again
                ' later, while the grid is cleared and refilled.
                loading = True
                DBGrid.ClearSelection()
                DBGrid.Rows.Clear()

                Using DBO As New DBOLE(GetUserAcronymDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "DB_PASSWORD_PLACEHOLDER")
                    Using SQLCmd As New OleDb.OleDbCommand("SELECT * FROM userList", DBO.connection)
                        Using SQLRS As OleDbDataReader = SQLCmd.ExecuteReader
                            While SQLRS.Read
                                ' A row's long value is only checked when its short value is new,
                                ' and a row is shown only when both values are first seen.
                                If Not shortList.Add(FVS(SQLRS, "short")) Then
                                    removeShortList.Add(FVS(SQLRS, "short"))
                                ElseIf Not longList.Add(FVS(SQLRS, "long")) Then
                                    removeLongList.Add(FVS(SQLRS, "long"))
                                Else
                                    DBGrid.Rows.Add(New String() {FVS(SQLRS, "short"), FVS(SQLRS, "long")})
                                End If
                            End While
                        End Using
                    End Using

                    ' Each delete removes every record with that value, including the first one,
                    ' which is still shown in the grid. In the example, both "a" records and both
                    ' "x" records go.
                    For Each removeValue In removeShortList
                        Using SQLCmd As New OleDb.OleDbCommand("DELETE FROM userList WHERE [short]=@fnewshort", DBO.connection)
                            SQLCmd.Parameters.Add("@fnewshort", OleDbType.VarWChar).Value = removeValue
                            SQLCmd.ExecuteNonQuery()
                        End Using
                    Next

                    For Each removeValue In removeLongList
                        Using SQLCmd As New OleDb.OleDbCommand("DELETE FROM userList WHERE [long]=@fnewlong", DBO.connection)
                            SQLCmd.Parameters.Add("@fnewlong", OleDbType.VarWChar).Value = removeValue
                            SQLCmd.ExecuteNonQuery()
                        End Using
                    Next

                    ' Re-inserts each shown row whose value was deleted, so the table ends up
                    ' holding exactly one record per shown pair; in the example, only (a,x)
                    ' remains. Blank records from unedited added rows collapse the same way into
                    ' one ("","") record.
                    If removeShortList.Count <> 0 OrElse removeLongList.Count <> 0 Then
                        For a As Integer = 0 To DBGrid.Rows.Count - 1
                            If removeShortList.Contains(DataCellString(DBGrid.Rows(a).Cells(0))) OrElse removeLongList.Contains(DataCellString(DBGrid.Rows(a).Cells(1))) Then
                                Using SQLCmd As New OleDb.OleDbCommand("INSERT INTO userList ([short], [long]) VALUES (@fshort, @flong)", DBO.connection)
                                    SQLCmd.Parameters.Add("@fshort", OleDbType.VarWChar).Value = DataCellString(DBGrid.Rows(a).Cells(0))
                                    SQLCmd.Parameters.Add("@flong", OleDbType.VarWChar).Value = DataCellString(DBGrid.Rows(a).Cells(1))
                                    SQLCmd.ExecuteNonQuery()
                                End Using
                            End If
                        Next
                    End If

                End Using
            Catch ex As Exception
                Dim errorDescription As String = "Failed to load user acronym data"
                GenericException(ex, Le("IADD:1036"), Lt(errorDescription))
            Finally
                ' Runs even after an error, so user adds and deletes are never left blocked.
                loading = False
            End Try
        End If
    End Sub

    Public Sub CreateUserAcronym()

        Dim errorDescription As String

        Try
            ' Writes the embedded empty database as the file, then adds the two-column table to
            ' it; both columns hold text of up to 255 characters.
            DBOLE.CreateDatabase(GetUserAcronymDatabase, My.Resources.EmptyMDB)

            Using DBO As New DBOLE(GetUserAcronymDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DB_PASSWORD_PLACEHOLDER")
                DBO.Execute("CREATE TABLE userList ([short] varchar(255), [long] varchar(255))")
            End Using
        Catch ex As Exception
            errorDescription = "Failed to create user acronym database"
            GenericException(ex, Le("IADD:1036"), Lt(errorDescription))
        End Try
    End Sub

    Private Sub DBGrid_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DBGrid.CellEndEdit
        ' Mono ends the edit of the grid's new row before the typed value is in its cell: that edit
        ' is handled once the value is there (the row is no longer the new row then).
        If e.RowIndex = DBGrid.NewRowIndex AndAlso sender IsNot Nothing Then
            pendingEdit = e
            ' Queued so that it runs once the current event is done and the typed value is in the
            ' cell. Only one deferred edit is held at a time.
            BeginInvoke(New Action(AddressOf EndPendingEdit))
            Exit Sub
        End If
        Dim currentValue As String = DataCellString(DBGrid.Rows(e.RowIndex).Cells(e.ColumnIndex))
        Dim updated As Boolean = False
        Dim errorDescription As String

        ' A blank value leaves updated False, so the old value is written back.
        If String.IsNullOrWhiteSpace(currentValue) Then
            errorDescription = "Invalid entry, value entered was blank."
            MsgBox(Lt(errorDescription), MsgBoxStyle.OkOnly, "iAddress™")

        ElseIf e.ColumnIndex = 0 Then

            ' Try update short column
            updated = UpdateRow(editStartValue, currentValue, DataCellString(DBGrid.Rows(e.RowIndex).Cells(1)), DataCellString(DBGrid.Rows(e.RowIndex).Cells(1)))

        ElseIf 1 = e.ColumnIndex Then

            ' Try update long column
            updated = UpdateRow(DataCellString(DBGrid.Rows(e.RowIndex).Cells(0)), DataCellString(DBGrid.Rows(e.RowIndex).Cells(0)), editStartValue, currentValue)

        End If

        ' Restoring the old value keeps the grid matching the database record, which UpdateRow
        ' left unchanged.
        If Not updated Then
            DBGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = editStartValue
        Else
            ' Lets the next added row save its own blank record.
            blankSaved = False
        End If
    End Sub

    Private Sub EndPendingEdit()
        ' Runs from both BeginInvoke and CellBeginEdit. Clearing the field before the call makes
        ' whichever runs second do nothing.
        If pendingEdit Is Nothing Then Exit Sub
        Dim e As DataGridViewCellEventArgs = pendingEdit
        pendingEdit = Nothing
        DBGrid_CellEndEdit(Nothing, e)
    End Sub

    Private Sub DBGrid_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DBGrid.CellBeginEdit
        ' A new row's first edit still waiting is handled before the next edit begins.
        EndPendingEdit()

        ' Save the current value for the current cell
        editStartValue = DataCellString(DBGrid.Rows(e.RowIndex).Cells(e.ColumnIndex))
    End Sub

    Private Sub SaveBlankRow()
        Dim errorDescription As String

        Try
            ' The user is manually adding a new row.  Add a 
            ' blank record to the database.
            Using DBO As New DBOLE(GetUserAcronymDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DB_PASSWORD_PLACEHOLDER")
                ' Both columns are empty so that the row's first edit can find this record with
                ' UpdateRow's WHERE clause on an old pair of ("","").
                DBO.Execute("INSERT INTO userList ([short], [long]) VALUES ('', '')")
            End Using
        Catch ex As Exception
            errorDescription = "Failed to generate a blank user acronym record"
            GenericException(ex, Le("IADD:1036"), Lt(errorDescription))
        End Try
    End Sub

    Private Sub RemoveRow(ByVal gridRow As DataGridViewRow)
        Try

            Dim SQLStr As String
            Using DBO As New DBOLE(GetUserAcronymDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DB_PASSWORD_PLACEHOLDER")
                ' Deletes every record that matches both values of the row, not only one.
                SQLStr = "DELETE FROM userList WHERE [short]=@fshort and [long]=@flong"
                Using SQLCmd As New OleDb.OleDbCommand(SQLStr, DBO.connection)
                    SQLCmd.Parameters.Add("@fshort", OleDbType.VarWChar).Value = DataCellString(gridRow.Cells(0))
                    SQLCmd.Parameters.Add("@flong", OleDbType.VarWChar).Value = DataCellString(gridRow.Cells(1))
                    SQLCmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            ' Failures are reported, and the grid row is still removed, because the event is not
            ' cancelled.
            GenericException(ex, "IADD:1036")
        End Try
    End Sub

    Private Function UpdateRow(ByVal shortOld As String, ByVal shortNew As String, ByVal longOld As String, ByVal longNew As String) As Boolean
        Dim SQLStr As String
        Dim updateKey As String = String.Empty
        Dim errorDescription As String

        ' Nothing becomes empty, so neither the comparisons nor the query parameters ever hold
        ' Nothing.
        If shortOld Is Nothing Then
            shortOld = String.Empty
        End If
        If shortNew Is Nothing Then
            shortNew = String.Empty
        End If
        If longOld Is Nothing Then
            longOld = String.Empty
        End If
        If longNew Is Nothing Then
            longNew = String.Empty
        End If

        Try

            Using DBO As New DBOLE(GetUserAcronymDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DB_PASSWORD_PLACEHOLDER")

                ' Works out which column changed. If the short value is unchanged, the new long
                ' value is the one checked for uniqueness, and the reverse. An added row from a
                ' blank record takes the second branch: ("","") → ("abc","") has the long value
                ' unchanged, so "abc" is checked against short values.
                If shortOld = shortNew AndAlso Not String.IsNullOrWhiteSpace(longNew) Then
                    SQLStr = "SELECT count(*) as cnt FROM userList WHERE [long]=@fnewValue"
                    updateKey = longNew
                ElseIf longOld = longNew AndAlso Not String.IsNullOrWhiteSpace(shortNew) Then
                    SQLStr = "SELECT count(*) as cnt FROM userList WHERE [short]=@fnewValue"
                    updateKey = shortNew
                Else
                    errorDescription = "Invalid entry, update value could not be determined."
                    MsgBox(Lt(errorDescription), MsgBoxStyle.OkOnly, "iAddress™")
                    Return False
                End If

                If String.IsNullOrWhiteSpace(updateKey) Then
                    errorDescription = "Invalid entry, no update value."
                    MsgBox(Lt(errorDescription), MsgBoxStyle.OkOnly, "iAddress™")
                    Return False
                End If

                Using SQLCmd As New OleDb.OleDbCommand(SQLStr, DBO.Connection)
                    If True Then
                        SQLCmd.Parameters.Add("@fnewValue", OleDbType.VarWChar).Value = updateKey

                        Using SQLRS As OleDbDataReader = SQLCmd.ExecuteReader
                            If SQLRS.Read Then
                                With SQLRS
                                    ' The count covers all records, including the one being
                                    ' edited, so any existing use of the value rejects the edit.
                                    If FVI(SQLRS, "cnt") <> 0 Then
                                        errorDescription = "Invalid entry, acronym value already exists."
                                        MsgBox(Lt(errorDescription), MsgBoxStyle.OkOnly, "iAddress™")
                                        Return False
                                    End If
                                End With
                            End If
                        End Using
                    End If
                End Using

                SQLStr = "UPDATE userList SET [short]=@fshortNew, [long]=@flongNew WHERE [short]=@fshortOld and [long]=@flongOld"
                Using SQLCmd As New OleDb.OleDbCommand(SQLStr, DBO.Connection)
                    SQLCmd.Parameters.Add("@fshortNew", OleDbType.VarWChar).Value = shortNew
                    SQLCmd.Parameters.Add("@flongNew", OleDbType.VarWChar).Value = longNew
                    SQLCmd.Parameters.Add("@fshortOld", OleDbType.VarWChar).Value = shortOld
                    SQLCmd.Parameters.Add("@flongOld", OleDbType.VarWChar).Value = longOld
                    ' Returns True only when exactly one record matched the old pair. Zero
                    ' matches, or several matches such as more than one blank record, fall through
                    ' to False, and the caller then restores the cell.
                    If 1 = SQLCmd.ExecuteNonQuery Then
                        Return True
                    End If
                End Using
            End Using
        Catch ex As Exception
            errorDescription = "Failed to update user acronyms"
            GenericException(ex, Le("IADD:1036"), Lt(errorDescription))
        End Try

        Return False
    End Function

    Private Sub DBGrid_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DBGrid.UserDeletingRow
        ' Runs before the row leaves the grid, while e.Row still holds the values that RemoveRow
        ' matches on.
        If Not loading Then
            RemoveRow(e.Row)
        End If
    End Sub

    Private Sub DBGrid_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DBGrid.UserAddedRow
        ' One blank record for the row being added: Mono raises this both as the user enters the
        ' new row and once its first edit ends.
        If Not loading AndAlso Not blankSaved Then
            ' Set before saving, so the second raise for the same row adds nothing. It stays True
            ' until an edit succeeds, even if the save fails.
            blankSaved = True
            SaveBlankRow()
        End If
    End Sub

    Private Function DataCellString(ByVal dataCell As DataGridViewCell) As String
        ' A cell with no value gives Nothing from CStr, and that is returned as an empty string.
        Dim cellString As String = CStr(dataCell.Value)
        If cellString Is Nothing Then
            Return String.Empty
        Else
            Return cellString
        End If
    End Function
End Class
