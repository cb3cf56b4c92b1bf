Option Compare Text

Imports System.Data.OleDb

Public Class FormMergeFromDupes
    ' =========================================================
    '  GLOBALS
    ' =========================================================
    Dim fields As String
    ''' <summary>
    ''' The names are pipe-delimited so that Contains("|NAME|") matches whole column names only.
    ''' These columns are never highlighted or copied into the new record.
    ''' </summary>
    Private Const RESTRICTEDFIELDS = "|IADDRESSID|ISDUPE|DUPES|"
    ''' <summary>
    ''' ResetDataSet moves to the next higher dupes number for NEXT_RECORD and reloads the same
    ''' number for CURRENT_RECORD.
    ''' </summary>
    Const NEXT_RECORD = "Next Record"
    Const CURRENT_RECORD = "Current Record"

    Private startingDupe As Long
    Private db As DBOLE
    ''' <summary>
    ''' This holds one colour per DupesGrid cell, with rows as the first dimension. Red marks the
    ''' value chosen for the new record, and White marks every other cell.
    ''' </summary>
    Private ColorArray As Color(,)
    ' =========================================================
    '  METHODS
    ' =========================================================
    ''' <summary>
    ''' Loads the duplicate records and shows this dialog.
    ''' </summary>
    ''' <param name="parent">The parent form</param>
    ''' <param name="_db">The database object</param>
    ''' <param name="_startingDupe">The Dupe to start displaying</param>
    ''' <remarks></remarks>
    Public Sub DoDupeMerge(ByRef parent As Form, ByRef _db As DBOLE, _startingDupe As Integer)
        db = _db
        startingDupe = _startingDupe
        Dim theTable As DataTable
        Dim query As String
        'get & load Dupes & with the intial parameter, do the following
        fields = "[iAddressID], [DUPES], [ISDUPE], "
        If db.DoesFieldExist("addlist", "FNAM") Then fields &= "[FNAM],"
        If db.DoesFieldExist("addlist", "LNAM") Then fields &= "[LNAM],"
        If db.DoesFieldExist("addlist", "NAME1") Then fields &= "[NAME1],"
        If db.DoesFieldExist("addlist", "NAME2") Then fields &= "[NAME2],"
        If db.DoesFieldExist("addlist", "NAME3") Then fields &= "[NAME3],"
        ' Each optional name field adds its own trailing comma. The country pair adds none,
        ' because the loop below prefixes every column with a comma.
        fields &= "[ADD],[ADD2],[CITY],"
        ' US files use STATE/ZIP and all other files use PROV/PC.
        If "US_DB" = ImpFile.currentCountryMode Then
            fields &= "[STATE],[ZIP]"
        Else
            fields &= "[PROV],[PC]"
        End If

        ' get our starting dupe
        If startingDupe <> 0 Then
            ' A starting number with no matching rows falls back to 0, so the lowest set is used
            ' instead.
            query = "SELECT [dupes] FROM [addlist] WHERE [dupes] = " & startingDupe.ToString & " GROUP BY [dupes]"
            Using cmd = New OleDbCommand(query, db.connection)
                Using rs = cmd.ExecuteReader
                    If rs.Read = False Then startingDupe = 0
                End Using
            End Using
        End If

        ' if nothing was found above then find the lowest Dupe Number to start with
        If startingDupe = 0 Then
            ' The aggregate always returns a row, so only a zero startingDupe below shows that no
            ' set was found.
            query = "SELECT min([Dupes]) as minDupe FROM [addlist] WHERE ([dupes] > 0)"
            Using cmd = New OleDbCommand(query, db.connection)
                Using rs = cmd.ExecuteReader
                    If rs.Read Then startingDupe = FVI(rs, "minDupe")
                End Using
            End Using
        End If
        ' if the 2 methods to find the starting Dupe didn't work then there are no 
        ' dupes on this file and we leave 
        If startingDupe = 0 Then
            MsgBox(Lt("The are no Duplicates in this file"), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If

        ' In the For Each loop we build the sql string that will retrieve Dupes
        Dim fieldData As Dictionary(Of String, ColumnData) =
            db.GetFieldData("addlist")
        For Each element As KeyValuePair(Of String, ColumnData) In fieldData
            Dim col As String = element.Key.ToUpper
            ' Each of these functions identify fields that should not
            ' be returned in the Dupes.
            ' We only add fields that none of these functions identify
            If IsFieldAddress(col) Then Continue For
            If IsFieldiAddressSort(col, True) OrElse
                IsFieldiAddressOrig(col) OrElse
                IsFieldComponent(col) OrElse
                IsFieldiAddressInternal(col) Then Continue For
            fields &= ",[" & col & "]"
        Next
        ' ORDER BY [isdupe] desc puts the merged record (isdupe 0) ahead of the rows marked -1, so
        ' after an add it becomes row 0. Row 0 is what CreateNewRecordGrid copies and
        ' SetFirstRowSelected highlights.
        query = "SELECT " & fields & " FROM [addlist] WHERE [dupes] = " & startingDupe & " ORDER BY [dupes], [isdupe] desc, [iaddressid]"
        theTable = New DataTable
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(theTable)
        End Using

        ' The grid must be bound before DisableSorting and SetFirstRowSelected, because its
        ' columns and rows only exist once it is bound.
        DupesGrid.DataSource = theTable
        DisableSorting(DupesGrid)
        CreateNewRecordGrid(fields)
        SetFirstRowSelected()
        EnableDisableButtons(True)
        ' The dialog is shown only after the first set is loaded, and the call blocks until the
        ' dialog closes.
        Me.ShowDialog(parent)
    End Sub
    ''' <summary>
    ''' This turns of sorting on all of the columns
    ''' </summary>
    ''' <param name="dgv">The data grid you are changing</param>
    Private Sub DisableSorting(ByRef dgv As DataGridView)
        For Each column As DataGridViewColumn In dgv.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    Private Sub CmdAddAndDelete_Click(sender As Object, e As EventArgs) Handles cmdAddAndDelete.Click
        If dupesGrid.SelectedCells.Count = 0 Then Exit Sub
        Dim currentDupeNumber As Integer = GetAnyInteger(dupesGrid.Rows(dupesGrid.SelectedCells(0).RowIndex).Cells("Dupes").Value.ToString)
        Dim deleteRecordsArray As New List(Of String)

        If CheckToSeeIfAnyDupesLeft() = False Then
            Dim query = "DELETE * FROM [addlist] WHERE [dupes] = " & currentDupeNumber & " And [isdupe]=-1"
            db.Execute(query)
            CleanUp()
            Exit Sub
        End If

        If AddRecordToAddlist() = True Then
            If GetAuditTrail() Then
                ' The audit rows are read before the DELETE below, while the records still exist.
                PopulateDeletedIDArray(deleteRecordsArray, currentDupeNumber)
                WriteDeletedRecordsToAuditLog(deleteRecordsArray)
            End If
            ' AddRecordToAddlist marked every existing row of the set -1 and inserted the merged
            ' row with 0, so this removes only the rows it replaces.
            Dim query = "DELETE * FROM [addlist] WHERE [dupes] = " & currentDupeNumber & " And [isdupe]=-1"
            db.Execute(query)
            MsgBox(Lt("Record added"), MsgBoxStyle.OkOnly, "iAddress™")
        End If

        If CheckToSeeIfAnyDupesLeft() = False Then
            CleanUp()
            Exit Sub
        End If

        ' When no higher set exists, ResetDataSet leaves DupesGrid unbound.
        ResetDataSet(currentDupeNumber, NEXT_RECORD)

        If DupesGrid.Rows.Count = 0 Then
            Exit Sub
        End If
        CreateNewRecordGrid(fields)
        SetFirstRowSelected()
    End Sub
    Private Sub PopulateDeletedIDArray(ByRef arrayList As List(Of String), currentDupeNumber As Integer)
        arrayList.Clear()
        ' Leaving out the highest iAddressID excludes the record just inserted, on the assumption
        ' that the newest row holds the maximum id.
        Dim query = "SELECT [iAddressID] FROM [addlist] WHERE [dupes] = " & currentDupeNumber & " AND [iaddressID] <> " & GetMaxIaddressID()
        Using cmd = New OleDbCommand(query, db.connection)
            Using rs As OleDbDataReader = cmd.ExecuteReader
                While rs.Read
                    arrayList.Add(FVS(rs, "iAddressID"))
                End While
            End Using
        End Using
    End Sub

    Private Sub CmdAddRecord_Click(sender As Object, e As EventArgs) Handles cmdAddRecord.Click
        If CheckForEmptyGrid() = True Then Exit Sub
        If dupesGrid.SelectedCells.Count = 0 Then Exit Sub
        If AddRecordToAddlist() = True Then
            ' Reloading the same set shows the merged record first, because its isdupe is 0.
            ResetDataSet(GetAnyInteger(dupesGrid.Rows(dupesGrid.SelectedCells(0).RowIndex).Cells("Dupes").Value.ToString), CURRENT_RECORD)
            SetFirstRowSelected()
            ' The DataSource is cleared first because Rows.Clear throws on a data-bound grid.
            ' Afterwards CheckForEmptyGrid returns True.
            gridNewRecord.DataSource = Nothing
            GridNewRecord.Rows.Clear()
            MsgBox(Lt("Record added"), MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clicking the First button loads the first Dupe records
    ''' and loads the rest of the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CmdFirstDupeSet_Click(sender As Object, e As EventArgs) Handles cmdFirstDupeSet.Click

        If CheckToSeeIfAnyDupesLeft() = False Then
            CleanUp()
            Exit Sub
        End If
        ' get first Dupe
        Dim theData As DataTable,
            query = "SELECT " & fields & " FROM [addlist] WHERE [dupes]=(SELECT min([dupes]) FROM [addlist] WHERE [dupes]>0) ORDER BY [dupes], [isdupe] desc, [iaddressid]"
        theData = New DataTable
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(theData)
        End Using
        DupesGrid.DataSource = Nothing
        GC.Collect()
        DupesGrid.DataSource = theData
        If theData.Rows.Count = 0 Then
            MsgBox(Lt("There are no more Dupes in the file."), MsgBoxStyle.OkOnly, "iAddress™")
        End If
        DisableSorting(DupesGrid)
        CreateNewRecordGrid(fields)
        SetFirstRowSelected()
    End Sub
    ''' <summary>
    ''' Clicking the Last button loads the last Dupe records
    ''' and loads the rest of the form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CmdLastDupeSet_Click(sender As Object, e As EventArgs) Handles cmdLastDupeSet.Click
        If CheckToSeeIfAnyDupesLeft() = False Then
            CleanUp()
            Exit Sub
        End If
        Dim theData As DataTable, query = "SELECT " & fields & " FROM [addlist] WHERE [dupes]=(SELECT max([dupes]) FROM [addlist] WHERE [dupes]>0) ORDER BY [dupes], [isdupe] desc, [iaddressid]"
        theData = New DataTable
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(theData)
        End Using
        DupesGrid.DataSource = Nothing
        GC.Collect()
        DupesGrid.DataSource = theData
        If theData.Rows.Count = 0 Then
            MsgBox(Lt("There are no more Dupes in the file."), MsgBoxStyle.OkOnly, "iAddress™")
        End If
        DisableSorting(DupesGrid)
        CreateNewRecordGrid(fields)
        SetFirstRowSelected()
    End Sub
    ''' <summary>
    ''' Clicking the next button will move you to the next
    ''' set of Dupes and the rest of the form will be
    ''' loaded accordingly.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CmdNextSetOfDupes_Click(sender As Object, e As EventArgs) Handles cmdNextSetOfDupes.Click
        If CheckToSeeIfAnyDupesLeft() = False Then
            CleanUp()
            Exit Sub
        End If
        If GotoNextSetOfDupes() = False Then
            MsgBox(Lt("This is the last set of dupes in the file."), MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub
    ''' <summary>
    ''' Clicking the previous button will move you to the prior
    ''' set of Dupes and the rest of the form will be
    ''' loaded accordingly.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CmdPreviousSetOfDupes_Click(sender As Object, e As EventArgs) Handles cmdPreviousSetOfDupes.Click
        If CheckToSeeIfAnyDupesLeft() = False Then
            CleanUp()
            Exit Sub
        End If
        If GotoPreviousSetOfDupes() = False Then
            MsgBox(Lt("This is the first set of Dupes in the file"), MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub

    ' When a cell is clicked on it is transfered to the lower form and displayed in RED.
    ' Any time a cell is transfered to the lower form all of the other colored cells in 
    ' the column at the top form are turned back into white.
    Private Sub DupesGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DupesGrid.CellClick
        Dim ctr As Integer
        ' Only one cell can be selected, because MultiSelect is off and the grid uses cell
        ' selection.
        Dim row As Integer = DupesGrid.SelectedCells(0).RowIndex
        Dim column As Integer = DupesGrid.SelectedCells(0).ColumnIndex
        Dim upperBoundRows As Integer = ColorArray.GetUpperBound(0)
        ' The whole column is reset first, so each field keeps at most one red cell, which is the
        ' single value taken for that field.
        For ctr = 0 To upperBoundRows
            ColorArray(ctr, column) = Color.White
        Next

        If RESTRICTEDFIELDS.Contains("|" & Ucase(DupesGrid.Columns(column).Name) & "|") Then Exit Sub
        ' After Add Record clears the new-record grid, it is rebuilt from the first row before the
        ' clicked value is copied in.
        If CheckForEmptyGrid() Then
            CreateNewRecordGrid(fields)
        End If
        ' Both grids are filled from the same fields list, so a column name in DupesGrid always
        ' exists in GridNewRecord.
        gridNewRecord.Rows(0).Cells(DupesGrid.Columns(column).Name).Value = DupesGrid.SelectedCells(0).Value
        ColorArray(row, column) = Color.Red
        RedrawCellStyles()
        AdjustCellDimensions()
    End Sub
    ' column width is getting messed up so I needed to realign column widths.
    Private Sub DupesGrid_Leave(sender As Object, e As EventArgs) Handles DupesGrid.Leave
        AdjustCellDimensions()
    End Sub
    ' adjust the column width after we scroll sideways
    Private Sub DupesGrid_Scroll(sender As Object, e As ScrollEventArgs) Handles DupesGrid.Scroll
        AdjustCellDimensions()
    End Sub
    Private Sub FormMergeFromDupes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
    ''' <summary>
    ''' Create the new record grid.
    ''' </summary>
    ''' <param name="fields"></param>
    Private Sub CreateNewRecordGrid(fields As String)
        Dim theTable As DataTable
        Dim query As String

        ' Cells(0) is iAddressID only because fields always starts with [iAddressID]. The
        ' new-record grid begins as a copy of the first row of the set.
        query = "SELECT " & fields & " FROM [addlist] WHERE [iaddressid] = " & DupesGrid.Rows(0).Cells(0).Value.ToString
        theTable = New DataTable
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(theTable)
        End Using

        GridNewRecord.DataSource = theTable

        DisableSorting(GridNewRecord)
    End Sub
    ''' <summary>
    ''' I'll sync the colors of the data grids by utilizing 
    ''' this array. Instead of the color of the cell I'll 
    ''' have the array hold the color of the cell. If the 
    ''' color red I set it in the array. If I change the 
    ''' color I also change it in the array.
    ''' </summary>
    Private Sub SetFirstRowSelected()
        ' With no rows, the first dimension is empty with an upper bound of -1, which still
        ' matches the check in RedrawCellStyles.
        ReDim ColorArray(DupesGrid.Rows.Count - 1, DupesGrid.Columns.Count - 1)
        For i As Integer = 0 To DupesGrid.Rows.Count - 1
            For j As Integer = 0 To DupesGrid.Columns.Count - 1
                ' This mirrors CreateNewRecordGrid: the first row is preselected except for the
                ' columns that cannot be copied.
                If i = 0 AndAlso Not RESTRICTEDFIELDS.Contains("|" & Ucase(DupesGrid.Columns(j).Name) & "|") Then
                    ColorArray(i, j) = Color.Red
                Else
                    ColorArray(i, j) = Color.White
                End If
            Next
        Next
        RedrawCellStyles()
    End Sub
    ''' <summary>
    ''' So if you change the background color of the DupesGrid cells
    ''' and then reload the form the color of the cell does not 
    ''' automatically change so I need to go back and reset.
    ''' </summary>
    Private Sub RedrawCellStyles()
        ' -----------------------------
        ' Color all of the cells
        ' -----------------------------

        ' The array must have the same number of rows & columns as the grid
        If DupesGrid.Rows.Count - 1 <> ColorArray.GetUpperBound(0) OrElse DupesGrid.Columns.Count - 1 <> ColorArray.GetUpperBound(1) Then
            Exit Sub
        End If
        Dim style As System.Windows.Forms.DataGridViewCell
        For i As Integer = 0 To DupesGrid.Rows.Count - 1
            For j As Integer = 0 To DupesGrid.Columns.Count - 1
                style = DupesGrid.Rows(i).Cells(j)
                If ColorArray(i, j) = Color.White Then
                    style.Style.BackColor = Color.White
                    style.Style.ForeColor = Color.Black

                    style.Style.Font = New Font(DupesGrid.DefaultCellStyle.Font, FontStyle.Regular)
                ElseIf ColorArray(i, j) = Color.Red Then
                    style.Style.BackColor = Color.Red
                    style.Style.ForeColor = Color.White
                    style.Style.Font = New Font(DupesGrid.DefaultCellStyle.Font, FontStyle.Bold)
                End If
                style = Nothing
            Next
        Next

    End Sub

    Private Function GotoNextSetOfDupes() As Boolean
        Dim query As String, dupeNumber As String = String.Empty, currentDupe As Integer
        Dim gridNewDupes As DataTable
        If DupesGrid.Rows.Count = 0 Then
            currentDupe = 0
        Else
            ' Every row in a set shares the same dupes number, so the selected row gives the same
            ' result as the first row.
            currentDupe = GetAnyInteger(DupesGrid.Rows(DupesGrid.SelectedCells(0).RowIndex).Cells("DUPES").Value.ToString)
        End If
        'Get the next higher dupe number
        query = "SELECT min([addlist].[Dupes]) as nextMinDupe FROM [addlist] WHERE [addlist].[dupes] > " & currentDupe
        Using cmd = New OleDbCommand(query, db.connection)
            Using rs As OleDbDataReader = cmd.ExecuteReader
                If rs.Read Then dupeNumber = FVS(rs, "nextMinDupe")
            End Using
        End Using
        ' Returning before the DataSource is cleared keeps the current set on screen.
        If String.IsNullOrWhiteSpace(dupeNumber) Then
            Return False 'last dupe record
        End If
        DupesGrid.DataSource = Nothing
        ' dupeNumber has value if we get here
        gridNewDupes = New DataTable
        query = "SELECT " & fields & " FROM [addlist] WHERE [dupes] = " & dupeNumber & " ORDER BY [dupes], [isdupe] desc, [iaddressid]"
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(gridNewDupes)
        End Using
        DupesGrid.DataSource = gridNewDupes
        DisableSorting(DupesGrid)

        CreateNewRecordGrid(fields)
        SetFirstRowSelected()
        Return True
    End Function

    Private Function GotoPreviousSetOfDupes() As Boolean
        Dim query As String, dupeNumber As String = String.Empty, currentDupe As Integer
        Dim gridNewDupes As DataTable

        If DupesGrid.Rows.Count = 0 Then
            currentDupe = 0
        Else
            currentDupe = GetAnyInteger(DupesGrid.Rows(0).Cells("DUPES").Value.ToString)
        End If
        'Get next lower dupe number
        query = "SELECT max([addlist].[Dupes]) as nextMaxDupe FROM [addlist] WHERE [addlist].[dupes] < " & currentDupe & " AND [addlist].[dupes]<>0"
        Using cmd = New OleDbCommand(query, db.connection)
            Using rs As OleDbDataReader = cmd.ExecuteReader
                If rs.Read Then dupeNumber = FVS(rs, "nextMaxDupe")
            End Using
        End Using
        If String.IsNullOrWhiteSpace(dupeNumber) Then
            Return False 'first dupe record
        End If
        DupesGrid.DataSource = Nothing
        ' dupeNumber has value if we get here
        gridNewDupes = New DataTable
        query = "SELECT " & fields & " FROM [addlist] WHERE [dupes] = " & dupeNumber & " ORDER BY [dupes], [isdupe] desc, [iaddressid]"
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(gridNewDupes)
        End Using
        DupesGrid.DataSource = gridNewDupes
        DisableSorting(DupesGrid)
        CreateNewRecordGrid(fields)
        SetFirstRowSelected()
        Return True
    End Function
    ''' <summary>
    ''' RESPONSIBILITIES <br/>
    '''   ADD NEW RECORD <br/>
    '''   MARK RECORDS ISDUPE <br/>
    ''' All records of the current set are marked as ISDUPE
    ''' and the new record is added to the set.
    ''' </summary>
    ''' <returns>True if the record was added</returns>
    Private Function AddRecordToAddlist() As Boolean
        Dim query As String
        If DupesGrid.Rows.Count = 0 OrElse GridNewRecord.Rows.Count = 0 Then Return False
        ' if we get here there is a record in the add manipulation and we 
        ' save that record with the data in all of the rows marked as isDupe
        Dim dupeNumber As Integer = GetAnyInteger(DupesGrid.Rows(0).Cells("DUPES").Value.ToString)
        ' Mark all of the records of the same dupe as dupe
        query = "UPDATE [addlist] SET [isdupe]=-1 WHERE [dupes]=" & dupeNumber.ToString
        db.Execute(query)


        Dim keys As New List(Of String), valuesList As New List(Of String),
            fieldData As Dictionary(Of String, ColumnData) =
                (db.GetFieldData("addlist"))
        For Each element As KeyValuePair(Of String, ColumnData) In fieldData
            Select Case UCase(element.Key)
                ' GetMaxIaddressID and the audit code rely on the inserted row receiving the
                ' highest iAddressID.
                Case "IADDRESSID" : Continue For
                Case "ID" : Continue For
                Case "[ISDUPE]", "ISDUPE"
                    keys.Add("[ISDUPE]")
                    valuesList.Add("0")
                Case "[DUPES]", "DUPES"
                    keys.Add("[DUPES]")
                    valuesList.Add(dupeNumber.ToString)
                Case "[FIRM_NAME]", "FIRM_NAME"
                    keys.Add("[FIRM_NAME]")
                    ' Each name and address value is also written to its ORIG column, so the new
                    ' record's original and current values start out equal.
                    valuesList.Add(FirstRow("FIRM_NAME", True))
                    keys.Add("[ORIGFIRM_NAME]")
                    valuesList.Add(FirstRow("FIRM_NAME", True))
                Case "[FNAM]", "FNAM"
                    keys.Add("[FNAM]")
                    valuesList.Add(FirstRow("FNAM", True))
                    keys.Add("[ORIGFNAM]")
                    valuesList.Add(FirstRow("FNAM", True))
                Case "[LNAM]", "LNAM"
                    keys.Add("[LNAM]")
                    valuesList.Add(FirstRow("LNAM", True))
                    keys.Add("[ORIGLNAM]")
                    valuesList.Add(FirstRow("LNAM", True))
                Case "[NAME1]", "NAME1"
                    keys.Add("[NAME1]")
                    valuesList.Add(FirstRow("NAME1", True))
                    keys.Add("[ORIGNAME1]")
                    valuesList.Add(FirstRow("NAME1", True))
                Case "[NAME2]", "NAME2"
                    keys.Add("[NAME2]")
                    valuesList.Add(FirstRow("NAME2", True))
                    keys.Add("[ORIGNAME2]")
                    valuesList.Add(FirstRow("NAME2", True))
                Case "[NAME3]", "NAME3"
                    keys.Add("[NAME3]")
                    valuesList.Add(FirstRow("NAME3", True))
                    keys.Add("[ORIGNAME3]")
                    valuesList.Add(FirstRow("NAME3", True))
                Case "[ORIGADD]", "ADD"
                    keys.Add("[ADD]")
                    valuesList.Add(FirstRow("ADD", True))
                    keys.Add("[ORIGADD]")
                    valuesList.Add(FirstRow("ADD", True))
                Case "[ADD2]", "ADD2"
                    keys.Add("[ADD2]")
                    valuesList.Add(FirstRow("ADD2", True))
                    keys.Add("[ORIGADD2]")
                    valuesList.Add(FirstRow("ADD2", True))
                Case "[CITY]", "CITY"
                    keys.Add("[CITY]")
                    valuesList.Add(FirstRow("CITY", True))
                    keys.Add("[ORIGCITY]")
                    valuesList.Add(FirstRow("CITY", True))
                Case "[PROV]", "PROV"
                    keys.Add("[PROV]")
                    valuesList.Add(FirstRow("PROV", True))
                    keys.Add("[ORIGPROV]")
                    valuesList.Add(FirstRow("PROV", True))
                Case "[STATE]", "STATE"
                    keys.Add("[STATE]")
                    valuesList.Add(FirstRow("STATE", True))
                    keys.Add("[ORIGSTATE]")
                    valuesList.Add(FirstRow("STATE", True))
                Case "[PC]", "PC"
                    keys.Add("[PC]")
                    valuesList.Add(FirstRow("PC", True))
                    keys.Add("[ORIGPC]")
                    valuesList.Add(FirstRow("PC", True))
                Case "[ZIP]", "ZIP"
                    keys.Add("[ZIP]")
                    valuesList.Add(FirstRow("ZIP", True))
                    keys.Add("[ORIGZIP]")
                    valuesList.Add(FirstRow("ZIP", True))
                Case Else
                    If IsFieldAddress(element.Key) Then
                        ' we already handled it
                        Continue For
                    End If
                    ' Skip all of the internal columns
                    If IsFieldiAddressSort(element.Key, True) OrElse
                        IsFieldiAddressOrig(element.Key) OrElse
                        IsFieldComponent(element.Key) OrElse
                        IsFieldiAddressInternal(element.Key) Then
                        Continue For
                    End If
                    keys.Add("[" & element.Key & "]")
                    ' Strings and dates are quoted and other types go in raw. For example, O'Neil
                    ' becomes 'O''Neil', and a blank number becomes null.
                    valuesList.Add(FirstRow(element.Key, element.Value.IsString Or element.Value.IsDateTime))
            End Select
        Next
        Try
            ' keys and valuesList are filled in pairs, so every branch above must add to both
            ' lists the same number of times.
            query = "INSERT INTO [addlist] (" & String.Join(",", keys.ToArray) & ") VALUES (" & String.Join(",", valuesList.ToArray) & ")"
            db.Execute(query)
        Catch ex As Exception
            GenericException(ex, Lt("Failed to add record"))
            Return False
        End Try
        ' The audit entry is written after the INSERT because it reads the new row back from
        ' addlist.
        If GetAuditTrail() Then
            WriteNewRecordToAuditLog()
        End If
        Return True
    End Function

    Private Function FirstRow(columnName As String, needsQuotes As Boolean) As String
        ' A DBNull cell gives an empty string here, so an empty string column is saved as ''
        ' rather than null.
        Dim val As String = GridNewRecord.Rows(0).Cells(columnName).Value.ToString
        If needsQuotes Then
            Return "'" & val.Replace("'", "''") & "'"
        Else
            If String.IsNullOrWhiteSpace(val) Then
                Return "null"
            Else
                Return val
            End If
        End If
    End Function
    ''' <summary>
    ''' AS things change the column widths can get mixed up.
    ''' Just realigning after a change and this corrects it.
    ''' </summary>
    Private Sub AdjustCellDimensions()
        For i As Integer = 0 To Math.Min(DupesGrid.Columns.Count, GridNewRecord.Columns.Count) - 1
            ' Columns are matched by position. This holds because both grids are bound to a query
            ' on the same fields.
            GridNewRecord.Columns(i).Width = DupesGrid.Columns(i).Width
        Next
    End Sub
    ''' <summary>
    ''' Count the number of dupes in the addlist
    ''' </summary>
    ''' <returns></returns>
    Private Function CheckToSeeIfAnyDupesLeft() As Boolean
        ' This counts flagged rows across the whole addlist, not only in the current set.
        Using cmd = New OleDbCommand("SELECT count(*) as cnt FROM addlist WHERE isDupe<>0", db.connection)
            Using rs As OleDbDataReader = cmd.ExecuteReader()
                If rs.Read Then Return FVI(rs, "cnt") <> 0
            End Using
        End Using
        Return False
    End Function
    ''' <summary>
    ''' Clean up the display when there are no more duplicate 
    ''' records in the addlist
    ''' </summary>
    Private Sub CleanUp()
        Dim msg As String
        GridNewRecord.DataSource = Nothing
        DupesGrid.DataSource = Nothing
        GC.Collect()
        ' The buttons and grids are enabled again only in DoDupeMerge, so they stay disabled for
        ' the rest of this dialog.
        EnableDisableButtons(False)
        msg = "There are no more duplicates left in this file"
        MsgBox(Lt(msg), MsgBoxStyle.Exclamation, "iAddress™")
    End Sub
    ''' <summary>
    ''' Reset the datasource for the current dupe records
    ''' </summary>
    ''' <param name="currentDupeNumber">The current dupe number</param>
    ''' <param name="nextCurrent">Next or current record</param>
    Private Sub ResetDataSet(currentDupeNumber As Integer, nextCurrent As String)
        Dim query As String
        Dim gridData As DataTable

        DupesGrid.DataSource = Nothing
        GC.Collect()

        If nextCurrent = NEXT_RECORD Then
            query = "SELECT min([addlist].[Dupes]) as nextval FROM [addlist] WHERE [addlist].[dupes] > " & currentDupeNumber
            Using cmd = New OleDbCommand(query, db.connection)
                Using rs As OleDbDataReader = cmd.ExecuteReader
                    If rs.Read Then
                        currentDupeNumber = FVI(rs, "nextval")
                    Else
                        Exit Sub
                    End If
                End Using
            End Using
        End If

        ' A zero number, whether passed in or read above, leaves DupesGrid unbound because its
        ' DataSource was already cleared.
        If currentDupeNumber = 0 Then Exit Sub

        query = "SELECT " & fields & " FROM [addlist] WHERE [dupes] = " & currentDupeNumber & " ORDER BY [dupes], [isdupe] desc, [iaddressid]"
        gridData = New DataTable
        Using da = New OleDbDataAdapter(query, db.connection)
            da.Fill(gridData)
        End Using
        DupesGrid.DataSource = gridData
        DisableSorting(DupesGrid)
    End Sub

    Private Sub EnableDisableButtons(enableDisable As Boolean)
        cmdAddAndDelete.Enabled = enableDisable
        cmdAddRecord.Enabled = enableDisable
        cmdFirstDupeSet.Enabled = enableDisable
        cmdLastDupeSet.Enabled = enableDisable
        cmdNextSetOfDupes.Enabled = enableDisable
        cmdPreviousSetOfDupes.Enabled = enableDisable
        DupesGrid.Enabled = enableDisable
        GridNewRecord.Enabled = enableDisable
    End Sub
    ''' <summary>
    ''' Just calling this function should determine
    ''' if the GridNewRecord is empty. If it is empty,
    ''' it's because we just did an add and the screen
    ''' needs to be refreshed.
    ''' </summary>
    ''' <returns>True if the GridNewRecord is empty.</returns>
    ''' <remarks></remarks>
    Private Function CheckForEmptyGrid() As Boolean
        For Each column As DataGridViewColumn In GridNewRecord.Columns
            ' DBNull gives an empty string here. Any cell with text makes the grid non-empty, and
            ' a grid with no columns counts as empty.
            If String.IsNullOrWhiteSpace(GridNewRecord.Rows(0).Cells(column.Index).Value.ToString) Then Continue For
            Return False
        Next
        Return True
    End Function

    Private Function CreateAuditLogField() As Boolean
        Try
            ' Any exception returns False, and callers then skip the audit rows without showing a
            ' message.
            If db.DoesFieldExist("Audit", "ActionTaken") = False Then
                db.Execute("ALTER TABLE [Audit] ADD COLUMN [ActionTaken] varchar(55)")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub WriteNewRecordToAuditLog()
        If CreateAuditLogField() = False Then Exit Sub

        ' This runs right after the INSERT and takes the newest record to be the one with the
        ' highest iAddressID.
        Dim IAddressID As Integer = GetMaxIaddressID()
        Dim query As String = "SELECT * FROM [addlist] WHERE [addlist].[iAddressID] = " & IAddressID

        Using tbNewRecord As DataTable = New DataTable
            Using tbAdapt = New OleDbDataAdapter(query, db.connection)
                tbAdapt.Fill(tbNewRecord)
            End Using
            If tbNewRecord.Rows.Count = 0 Then Exit Sub
            ' OLE DB binds these parameters by position, not by name, so the Add calls below must
            ' stay in the order of the VALUES list. All field rows for the record are committed
            ' together.
            Using trans = db.connection.BeginTransaction
                query = "INSERT INTO [audit] ([id], [user], [Field], [oldvalue], [NewValue], [ActionTaken]) " &
                    "VALUES (@fid, @fuser, @fField, @foldvalue, @fNewValue, @fActionTaken)"
                Using insertIntoAudit = New OleDbCommand(query, db.connection, trans)
                    For Each column As DataColumn In tbNewRecord.Columns
                        insertIntoAudit.Parameters.Clear()
                        insertIntoAudit.Parameters.Add("@fid", OleDbType.Integer).Value = IAddressID
                        ' This is the Windows user name taken from the environment.
                        insertIntoAudit.Parameters.Add("@fuser", OleDbType.VarWChar).Value = Environ("USERNAME")
                        insertIntoAudit.Parameters.Add("@fField", OleDbType.VarWChar).Value = column.ColumnName
                        ' An added record has no old value. For deleted records the new value is
                        ' left empty instead.
                        insertIntoAudit.Parameters.Add("@foldvalue", OleDbType.VarWChar).Value = String.Empty
                        insertIntoAudit.Parameters.Add("@fNewValue", OleDbType.VarWChar).Value = FVS(tbNewRecord.Rows(0), column.ColumnName)
                        insertIntoAudit.Parameters.Add("@fActionTaken", OleDbType.VarWChar).Value = Lt("Record Added")
                        insertIntoAudit.ExecuteNonQuery()
                    Next
                End Using
                trans.Commit()
            End Using
        End Using
    End Sub

    Private Function GetMaxIaddressID() As Integer
        Dim query As String = "SELECT max([addlist].[iAddressID]) AS maxID FROM [addlist]"
        Using cmd = New OleDbCommand(query, db.connection)
            Using rs As OleDbDataReader = cmd.ExecuteReader
                If rs.Read Then Return FVI(rs, "maxID")
            End Using
        End Using
        Return 0
    End Function

    Private Sub WriteDeletedRecordsToAuditLog(ByRef deleteRecordsArray As List(Of String))
        If CreateAuditLogField() = False OrElse deleteRecordsArray.Count = 0 Then Exit Sub

        ' An empty ID list is stopped above, because "IN ()" is not valid SQL.
        Dim query As String = "SELECT * FROM [addlist] WHERE [addlist].[iAddressID] in (" & Join(deleteRecordsArray.ToArray, ",") & ")"

        Dim tbDeletedRecords As New DataTable
        Using tbAdapt = New OleDbDataAdapter(query, db.connection)
            tbAdapt.Fill(tbDeletedRecords)
        End Using

        If tbDeletedRecords.Rows.Count = 0 Then Exit Sub

        Dim trans As OleDbTransaction = db.connection.BeginTransaction

        query = "INSERT INTO [audit] ([id], [user], [Field], [oldvalue], [NewValue], [ActionTaken]) " &
            "VALUES (@fid, @fuser, @fField, @foldvalue, @fNewValue, @fActionTaken)"
        Using insertIntoAudit = New OleDbCommand(query, db.connection, trans)
            For Each row As DataRow In tbDeletedRecords.Rows
                For Each column As DataColumn In tbDeletedRecords.Columns
                    insertIntoAudit.Parameters.Clear()
                    insertIntoAudit.Parameters.Add("@fid", OleDbType.Integer).Value = FVI(row, "iAddressID")
                    insertIntoAudit.Parameters.Add("@fuser", OleDbType.VarWChar).Value = Environ("USERNAME")
                    insertIntoAudit.Parameters.Add("@fField", OleDbType.VarWChar).Value = column.ColumnName
                    insertIntoAudit.Parameters.Add("@foldvalue", OleDbType.VarWChar).Value = FVS(row, column.ColumnName)
                    insertIntoAudit.Parameters.Add("@fNewValue", OleDbType.VarWChar).Value = String.Empty
                    insertIntoAudit.Parameters.Add("@fActionTaken", OleDbType.VarWChar).Value = Lt("Record Deleted")
                    insertIntoAudit.ExecuteNonQuery()
                Next
            Next
        End Using
        trans.Commit()
    End Sub

    ''' <summary>
    ''' This reapplies the colours set in DoDupeMerge once the grid is actually displayed.
    ''' </summary>
    Private Sub FormMergeFromDupes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RedrawCellStyles()
    End Sub
End Class
