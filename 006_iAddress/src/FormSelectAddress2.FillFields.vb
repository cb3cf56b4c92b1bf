Option Compare Text

Imports System.Windows.Forms

' FormSelectAddress2: the column guess that SetRecordSet runs for a new file (FillFields) and the
' grid's role display (SetOptionsToSelection), in the role order of SetRecordSet (0 NAME3, 1 ADD2, 2
' CITY, 3 PROV, 4 ADD, 5 FNAM, 6 LNAM, 7 NAME1, 8 NAME2, 9 PC, 10 USER_LANG), with the guessing
' routines of modGuessCode.
Partial Friend Class FormSelectAddress2

    ''' <summary>
    ''' Guesses which of the file's columns (0 to numFields) hold the address and the names, first
    ''' from the header names, then the postal code and province from the values, and sets each role
    ''' found in entries. Roles not found stay -1.
    ''' </summary>
    Private Sub FillFields(ByRef rs As ADODB.Recordset, ByVal numFields As Integer)
        Dim addCol As Integer = -1, add2Col As Integer = -1, cityCol As Integer = -1, provCol As Integer = -1, pcCol As Integer = -1
        Try
            modGuessCode.GuessColumnsByHeaderName(rs, numFields, addCol, add2Col, cityCol, provCol, pcCol)
            Dim recordCount As Long = Math.Max(rs.RecordCount, 0)
            If pcCol < 0 Then pcCol = modGuessCode.FindPc(rs, recordCount, numFields)
            If provCol < 0 Then provCol = modGuessCode.FindProvince(rs, recordCount, numFields)
            Dim found As New List(Of Integer)
            For Each c As Integer In {addCol, add2Col, cityCol, provCol, pcCol}
                If c >= 0 Then found.Add(c)
            Next
            Dim fName As Integer = -1, lName As Integer = -1, name1 As Integer = -1, name2 As Integer = -1, name3 As Integer = -1
            modGuessCode.FindNames(fName, lName, name1, name2, name3, found, rs, numFields + 1)
            SetEntry(0, name3, numFields) : SetEntry(1, add2Col, numFields) : SetEntry(2, cityCol, numFields)
            SetEntry(3, provCol, numFields) : SetEntry(4, addCol, numFields) : SetEntry(5, fName, numFields)
            SetEntry(6, lName, numFields) : SetEntry(7, name1, numFields) : SetEntry(8, name2, numFields)
            SetEntry(9, pcCol, numFields)
        Catch ex As Exception
            ' A guess that fails leaves the roles for the user to choose.
            D.FileLog(D.LOG_FILE_GENERIC, ex, "FillFields")
        Finally
            Try
                rs.MoveFirst()
            Catch ex As Exception
            End Try
        End Try
    End Sub

    Private Sub SetEntry(ByVal role As Integer, ByVal column As Integer, ByVal numFields As Integer)
        If column >= 0 AndAlso column <= numFields Then entries(role) = column
    End Sub

    ''' <summary>
    ''' Shows in the field grid's first column which role each of the file's columns has: the
    ''' column name followed by the role's list caption (the label of its combo) where a role is
    ''' assigned to it.
    ''' </summary>
    Private Sub SetOptionsToSelection()
        If dgvFields.ColumnCount = 0 Then Return
        For row As Integer = 0 To dgvFields.RowCount - 1
            dgvFields.Rows(row).Cells(0).Style.BackColor = Drawing.SystemColors.Window
        Next
        For role As Integer = 0 To entries.Length - 1
            Dim col As Integer = entries(role)
            If col >= 0 AndAlso col < dgvFields.RowCount Then
                dgvFields.Rows(col).Cells(0).Style.BackColor = Drawing.Color.LightGreen
                dgvFields.Rows(col).Cells(0).ToolTipText = LstOptions(role).Name
            End If
        Next
    End Sub

End Class
