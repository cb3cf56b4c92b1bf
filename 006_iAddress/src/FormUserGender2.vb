' Shows name and sex records from an Access table in a two-column grid and writes each user edit,
' addition and deletion straight back to that table. Load creates the database file and the
' userNames table if they are missing, then fills the grid while the loading flag keeps the add
' and delete handlers from writing. Records have no key, so rows are matched by their name and sex
' values. An added row first gets a blank record, which its first edit then updates through the
' empty old values. CellBeginEdit captures each cell's old value for the WHERE clause that
' CellEndEdit builds, and a new row's end-edit is replayed through BeginInvoke once its value is
' in the cell.
Imports ADODB
Friend Class FormUserGender2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The add and delete handlers skip database writes while this is set. It starts set: Mono
    ''' raises UserAddedRow for the grid's new-row placeholder before Load has made the database.
    ''' </summary>
    Dim loading As Boolean = True
    ''' <summary>
    ''' Cell value captured at CellBeginEdit; CellEndEdit uses it as the old value of the edited
    ''' column in the UPDATE's WHERE clause.
    ''' </summary>
    Dim editStartValue As String
    ''' <summary>True while a blank record saved for an added row waits for that row's first edit.</summary>
    Dim blankSaved As Boolean
    ''' <summary>The new row's edit that Mono ended before its value was in the cell (DBGrid_CellEndEdit).</summary>
    Dim pendingEdit As DataGridViewCellEventArgs
    Private Sub FormUserGender2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        loadData()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the table with loading set, so Rows.Clear and Rows.Add cause no
    ''' inserts or deletes; Finally clears the flag even after an error. If the file still doesn't
    ''' exist after CreateUserGender, the grid and the flag are left as they were.
    ''' </summary>
    Sub loadData()
        Dim db As DBADO = Nothing
        Dim rs As Recordset = Nothing
        If Not IO.File.Exists(GetUserGenderDatabase) Then
            CreateUserGender()
        End If
        If IO.File.Exists(GetUserGenderDatabase) Then
            Try
                loading = True
                DBGrid.ClearSelection()
                DBGrid.Rows.Clear()
                db = DBADO.OpenDatabase(GetUserGenderDatabase)
                rs = db.OpenRecordSet("userNames")
                While Not rs.EOF
                    ' Name goes in column 0 and sex in column 1, the column order that the edit
                    ' and delete code reads.
                    DBGrid.Rows.Add(New String() {FVADODB(rs.Fields.Item("name")), FVADODB(rs.Fields.Item("sex"))})
                    rs.MoveNext()
                End While
            Catch ex As Exception
                GenericException(ex, "IADD:1039")
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
                If db IsNot Nothing Then
                    db.Close()
                    db = Nothing
                End If
                loading = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Creates the file from the embedded empty database only when it is absent, then the table
    ''' only when it is absent, so repeat calls leave existing data alone. It has no Catch, so
    ''' errors reach the caller.
    ''' </summary>
    Sub CreateUserGender()
        Dim db As DBADO = Nothing
        Dim sSQL As String
        Try
            If Not System.IO.File.Exists(GetUserGenderDatabase) Then
                DBADO.CreateDatabase(GetUserGenderDatabase, My.Resources.EmptyMDB, False)
            End If
            db = DBADO.OpenDatabaseRetry(GetUserGenderDatabase)
            'Main Table
            If Not db.DoesTableExist("userNames") Then
                sSQL = String.Format("CREATE TABLE [{0}] ([name] TEXT(255), [sex] TEXT(255))", "userNames")
                db.Execute(sSQL)
            End If
        Finally
            If db IsNot Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Sub
    Private Sub DBGrid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DBGrid.CellEndEdit
        ' Mono ends the edit of the grid's new row before the typed value is in its cell: that edit
        ' is handled once the value is there (the row is no longer the new row then).
        If e.RowIndex = DBGrid.NewRowIndex AndAlso sender IsNot Nothing Then
            pendingEdit = e
            BeginInvoke(New Action(AddressOf EndPendingEdit))
            Exit Sub
        End If
        Dim v As String = DBGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If e.ColumnIndex = 0 Then
            ' Example: editing the name of ("Ann","F") to "Anna" sets name Anna and sex F where
            ' name is Ann and sex is F. On a freshly added row, the old values are empty and match
            ' the blank record from SaveRow.
            updateRow(editStartValue, v, DBGrid.Rows(e.RowIndex).Cells(1).Value, DBGrid.Rows(e.RowIndex).Cells(1).Value)
        ElseIf 1 = e.ColumnIndex Then
            updateRow(DBGrid.Rows(e.RowIndex).Cells(0).Value, DBGrid.Rows(e.RowIndex).Cells(0).Value, editStartValue, v)
        End If
        ' Clearing the flag lets the next added row save its own blank record.
        blankSaved = False
    End Sub
    ''' <summary>
    ''' Clears pendingEdit before replaying it, so whichever caller comes first (the BeginInvoke
    ''' callback or CellBeginEdit) handles it and the other does nothing.
    ''' </summary>
    Private Sub EndPendingEdit()
        If pendingEdit Is Nothing Then Exit Sub
        Dim e As DataGridViewCellEventArgs = pendingEdit
        pendingEdit = Nothing
        DBGrid_CellEndEdit(Nothing, e)
    End Sub
    Private Sub DBGrid_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DBGrid.CellBeginEdit
        ' A new row's first edit still waiting is handled before the next edit begins.
        EndPendingEdit()
        ' Read before the edit changes the cell, so CellEndEdit can still find the record by its
        ' old value.
        editStartValue = DBGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
    End Sub
    ''' <summary>
    ''' Inserts a record with both columns empty, for the added row's first edit to update through
    ''' its empty old values.
    ''' </summary>
    Private Sub SaveRow()
        Dim db As DBADO = Nothing
        Try
            db = DBADO.OpenDatabase(GetUserGenderDatabase, DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
            Dim sSQL = "INSERT INTO userNames ([name], [sex]) VALUES ('', '')"
            db.Execute(sSQL)

        Catch ex As Exception
            GenericException(ex, "IADD:1036")
        Finally
            If db IsNot Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes by name and sex, with a null cell matched as an empty string. With no key, every
    ''' record holding the same pair is deleted.
    ''' </summary>
    Private Sub RemoveRow(gridRow As DataGridViewRow)
        Dim db As DBADO = Nothing
        Dim cmd As Command = Nothing
        Try
            db = DBADO.OpenDatabase(GetUserGenderDatabase, DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
            Dim sSQL = "DELETE FROM userNames WHERE [name]=? and [sex]=?"
            cmd = db.PrepareStatement(sSQL)
            cmd.Parameters.Append(cmd.CreateParameter("value1", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInputOutput, 0, If(gridRow.Cells(0).Value, "")))
            cmd.Parameters.Append(cmd.CreateParameter("value2", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInputOutput, 0, If(gridRow.Cells(1).Value, "")))
            cmd.Execute()
        Catch ex As Exception
            GenericException(ex, "IADD:1036")
        Finally
            If db IsNot Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Sub
    Private Sub updateRow(nametOld As String, nameNew As String, sexOld As String, sexNew As String)
        Dim db As DBADO = Nothing
        Dim cmd As Command = Nothing
        ' Nulls become empty strings, so an empty cell matches the blank values stored by SaveRow.
        If nametOld Is Nothing Then nametOld = ""
        If nameNew Is Nothing Then nameNew = ""
        If sexOld Is Nothing Then sexOld = ""
        If sexNew Is Nothing Then sexNew = ""
        Try
            db = DBADO.OpenDatabase(GetUserGenderDatabase, DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
            Dim sSQL = "UPDATE userNames SET [name]=?, [sex]=? WHERE [name]=? and [sex]=?"
            cmd = db.PrepareStatement(sSQL)
            ' Parameters are appended in the order of the ? marks: new name, new sex, old name,
            ' old sex.
            cmd.Parameters.Append(cmd.CreateParameter("value1", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInputOutput, 0, nameNew))
            cmd.Parameters.Append(cmd.CreateParameter("value2", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInputOutput, 0, sexNew))
            cmd.Parameters.Append(cmd.CreateParameter("where1", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInputOutput, 0, nametOld))
            cmd.Parameters.Append(cmd.CreateParameter("where2", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInputOutput, 0, sexOld))
            cmd.Execute()
        Catch ex As Exception
            GenericException(ex, "IADD:1036")
        Finally
            If db IsNot Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Sub
    Private Sub DBGrid_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DBGrid.UserDeletingRow
        ' Skips database writes while loading.
        If Not loading Then
            RemoveRow(e.Row)
        End If
    End Sub

    Private Sub DBGrid_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DBGrid.UserAddedRow
        ' One blank record for the row being added: Mono raises this both as the user enters the
        ' new row and once its first edit ends.
        If Not loading AndAlso Not blankSaved Then
            blankSaved = True
            SaveRow()
        End If
    End Sub

    Private Sub FormUserGender2_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
