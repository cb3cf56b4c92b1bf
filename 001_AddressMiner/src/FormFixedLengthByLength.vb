' A modal dialog collects the field lengths that split a fixed-length record, with one length per
' grid row. GetFixedLengthValues seeds the grid with a single "0" row, shows the dialog, and reads
' each row's length into an array once the dialog closes. Editing a cell or deleting a row
' recomputes the running total, and OK checks that total against the record size before accepting.
' The cancelled flag starts True and only a valid OK clears it, so any other way of closing
' returns -1 for every row.
Option Strict Off
Option Explicit On
Friend Class FormFixedLengthByLength
    Inherits System.Windows.Forms.Form

    Private maxLength As Integer

    Private cancelled As Boolean

    Private totalLength As Integer

    Public Function GetFixedLengthValues(lineSize As Integer) As Integer()
        Dim output As Integer()
        Dim i As Integer
        Dim buff As String

        ' Assume a cancel until OK succeeds, so closing through Cancel or the window's close box
        ' leaves this True.
        cancelled = True

        maxLength = lineSize
        lblMaxRecordSizeVal.Text = maxLength

        grdInfo.Rows(0).HeaderCell.Value = "F1"
        grdInfo.Rows(0).Cells(0).Value = "0"
        grdInfo.Rows(0).Cells(0).Selected = True
        grdInfo.[Select]()

        ShowDialog()

        ' Rows.Count - 2 leaves out the grid's trailing new-row placeholder; for example, three
        ' entered rows plus the placeholder give a Count of 4 and array indexes 0 to 2.
        ReDim output(grdInfo.Rows.Count - 2)

        For i = 0 To grdInfo.Rows.Count - 2
            ' On cancel the caller still gets one slot per row, each holding -1, instead of an
            ' empty array.
            If cancelled Then
                output(i) = -1
            Else
                buff = grdInfo.Rows(i).Cells(0).Value.ToString
                output(i) = GetAnyInteger(buff)
            End If
        Next

        Return output
    End Function

    Private Sub CmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOk_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim size As Integer
        Dim buff As String

        ' totalLength is only refreshed when a cell edit ends or a row is deleted, and the sum
        ' must equal the record size exactly; for a 100-character line, 40+60 passes but 40+50 is
        ' rejected.
        If totalLength < maxLength Then
            buff = "The total record size entered is shorter than the size of the actual record. Please adjust your field lengths."
            MsgBox(Lt(buff), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Lt("Invalid Record Length"))
            Return
        ElseIf totalLength > maxLength Then
            buff = "The total record size entered is larger than the size of the actual record. Please adjust your field lengths."
            MsgBox(Lt(buff), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Lt("Invalid Record Length"))
            Return
        Else
            For i As Integer = 0 To grdInfo.Rows.Count - 2
                If Int32.TryParse(grdInfo.Rows(i).Cells(0).Value.ToString, size) = True Then
                    ' This rejects zero and negative lengths, including seeded "0" rows the user
                    ' never edited.
                    If Not 0 < size Then
                        buff = "There cannot be a 0 length field. Please adjust your field lengths or delete the row with the 'Delete' key."
                        MsgBox(Lt(buff), MsgBoxStyle.OkOnly, "iAddress™")
                        Return
                    End If
                Else
                    buff = "All field lengths must be filled with numeric values."
                    MsgBox(Lt(buff), MsgBoxStyle.OkOnly, "iAddress™")
                    Return
                End If
            Next

            ' This is the only place cancelled becomes False, so GetFixedLengthValues returns real
            ' lengths only after every check above has passed.
            Me.cancelled = False
            Me.Close()
            Return
        End If
    End Sub

    Private Sub FrmFixedLengthByLength_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub

    Private Function CalculateTotalLength() As Integer
        Dim totalLen As Integer = 0
        Dim i As Integer
        Dim result As Integer

        ' Cells that do not parse are skipped instead of failing the sum.
        For i = 0 To grdInfo.Rows.Count - 2
            If Int32.TryParse(grdInfo.Rows(i).Cells(0).Value.ToString, result) Then
                totalLen = totalLen + result
            End If
        Next

        Me.lblTotalRecordSizeValue.Text = totalLen.ToString
        Me.totalLength = totalLen

        Return totalLen
    End Function

    Private Sub GrdInfo_UserAddedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grdInfo.UserAddedRow
        e.Row.HeaderCell.Value = Le("F") & grdInfo.Rows.Count
        ' Each new row starts at "0" so that parsing and the running total always see a number.
        e.Row.Cells(0).Value = "0"
    End Sub

    Private Sub GrdInfo_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInfo.CellEndEdit
        Dim tempsize As Integer

        ' A non-numeric entry is reset to "0" before the total is recalculated.
        If Not Int32.TryParse(grdInfo.Rows(e.RowIndex).Cells(0).Value.ToString, tempsize) Then
            grdInfo.Rows(e.RowIndex).Cells(0).Value = "0"
        End If
        CalculateTotalLength()
    End Sub

    Private Sub GrdInfo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles grdInfo.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            If grdInfo.SelectedCells.Count > 0 Then
                ' The index check keeps the new-row placeholder from being removed.
                If grdInfo.SelectedCells(0).RowIndex < grdInfo.Rows.Count - 1 Then
                    grdInfo.Rows.RemoveAt(grdInfo.SelectedCells(0).RowIndex)

                    ' Headers are renumbered after a removal so the labels stay contiguous as F1,
                    ' F2 and so on.
                    For i As Integer = 0 To grdInfo.Rows.Count - 1
                        grdInfo.Rows(i).HeaderCell.Value = Le("F") & (i + 1)
                    Next

                    CalculateTotalLength()
                End If
            End If
        End If
    End Sub
End Class
