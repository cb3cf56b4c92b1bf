''' <summary>
''' Shows a modal grid where the user enters the width of each field in a fixed-length record. The
''' widths must add up exactly to the record size passed to GetFixedLengthValues. That method seeds
''' the first row, shows the dialog, then reads every row except the last, which is the grid's
''' new-row placeholder. The cancelled flag starts True, and only a fully validated OK clears it, so
''' any other way of closing yields -1 for every field. Editing a cell or deleting a row refreshes
''' totalLength, which the OK handler checks before testing each field.
''' </summary>
Friend Class FormFixedLengthByLength
    Inherits System.Windows.Forms.Form

    Private maxLength As Integer
    Private cancelled As Boolean
    Private totalLength As Integer

    Public Function GetFixedLengthValues(ByVal lineSize As Integer) As Integer()
        cancelled = True
        maxLength = lineSize
        lblMaxRecordSizeVal.Text = CStr(maxLength)
        grdInfo.Rows(0).HeaderCell.Value = "F1"
        grdInfo.Rows(0).Cells(0).Value = "0"
        grdInfo.Rows(0).Cells(0).Selected = True
        grdInfo.Select()
        ShowDialog()
        ' With three fields plus the placeholder row, Count is 4, so the array holds indexes 0 to
        ' 2.
        Dim filters(grdInfo.Rows.Count - 2) As Integer
        For i As Integer = 0 To grdInfo.Rows.Count - 2
            ' Closing by Cancel or the window's close box leaves cancelled True.
            If cancelled = True Then
                filters(i) = -1
            Else
                filters(i) = GetAnyInteger(grdInfo.Rows(i).Cells(0).Value.ToString)
            End If
        Next
        Return filters
    End Function

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' totalLength changes only after a cell edit or a deletion, so it stays 0 until the user
        ' edits something.
        If totalLength < maxLength Then
            MsgBox(Lt("The total record size entered is shorter than the size of the actual record. Please adjust your field lengths."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Lt("Invalid Record Length"))
            Exit Sub
        ElseIf totalLength > maxLength Then
            MsgBox(Lt("The total record size entered is larger than the size of the actual record. Please adjust your field lengths."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Lt("Invalid Record Length"))
            Exit Sub
        End If
        ' Each field must parse and be above zero, and the first failure keeps the dialog open.
        For i As Integer = 0 To grdInfo.Rows.Count - 2
            Dim number As Integer
            If Integer.TryParse(grdInfo.Rows(i).Cells(0).Value.ToString, number) Then
                If number <= 0 Then
                    MsgBox(Lt("There cannot be a 0 length field. Please adjust your field lengths or delete the row with the 'Delete' key."), MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If
            Else
                MsgBox(Lt("All field lengths must be filled with numeric values."), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If
        Next
        cancelled = False
        Me.Close()
    End Sub

    Private Sub FrmFixedLengthByLength_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim box As Form = Me
        UpdateCaptions(box)
    End Sub

    Private Function CalculateTotalLength() As Integer
        Dim total As Integer = 0
        Dim d As Integer
        ' This loop includes the placeholder row, whose empty value fails TryParse and adds
        ' nothing; for example 10, 5 and "x" total 15.
        For i As Integer = 0 To grdInfo.Rows.Count - 1
            If Integer.TryParse(Convert.ToString(grdInfo.Rows(i).Cells(0).Value), d) Then
                total += d
            End If
        Next
        lblTotalRecordSizeValue.Text = total.ToString
        totalLength = total
        Return total
    End Function

    Private Sub GrdInfo_UserAddedRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grdInfo.UserAddedRow
        e.Row.HeaderCell.Value = Le("F") & CStr(grdInfo.Rows.Count)
        e.Row.Cells(0).Value = "0"
    End Sub


    Private Sub GrdInfo_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInfo.CellEndEdit
        Dim value As Integer
        ' A non-numeric entry is reset to "0", so the total ignores it and OK later rejects it as
        ' a zero-length field.
        If Integer.TryParse(grdInfo.Rows(e.RowIndex).Cells(0).Value.ToString, value) = False Then
            grdInfo.Rows(e.RowIndex).Cells(0).Value = "0"
        End If
        CalculateTotalLength()
    End Sub

    Private Sub GrdInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdInfo.KeyDown
        If e.KeyCode = Keys.Delete Then
            If grdInfo.SelectedCells.Count > 0 Then
                ' Only rows above the placeholder can be removed. The remaining headers are
                ' renumbered F1, F2 and so on, so the sequence has no gaps.
                If grdInfo.SelectedCells(0).RowIndex < grdInfo.Rows.Count - 1 Then
                    grdInfo.Rows.RemoveAt(grdInfo.SelectedCells(0).RowIndex)
                    For i As Integer = 0 To grdInfo.Rows.Count - 1
                        grdInfo.Rows(i).HeaderCell.Value = Le("F") & CStr(i + 1)
                    Next
                    CalculateTotalLength()
                End If
            End If
        End If
    End Sub
End Class
