' Searches the record table of an owning FormDOSLabels2 for a row whose chosen column equals the
' typed text, ignoring case. DoDosSearch must be called first: it stores the owner, fills the
' field list from the table's column names and shows this form modally. Each search starts at the
' owner's current row index and leaves that index on the match, moving the owner's DBPos scrollbar
' to suit.
Option Compare Text
Friend Class FormDOSSearch
	Inherits System.Windows.Forms.Form
Dim dosLabelsForm As FormDOSLabels2
    Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub CmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
        Dim rv As Boolean
        rv = False
        ' Without a chosen column nothing runs, since the column name is used to index each row's
        ' items.
        If Not String.IsNullOrWhiteSpace(Me.cmbField.Text) Then
            Me.Cursor = Cursors.WaitCursor
            ' Both sides are upper-cased, so typing "smith" matches a cell holding "Smith".
            Me.txtSearch.Text = UCase(Me.txtSearch.Text)

            ' The scan starts at the owner's current row, not at the first row.
            While dosLabelsForm.dtCurrentRow < dosLabelsForm.dt.Rows.Count And Not rv
                If dosLabelsForm.dt.Rows(dosLabelsForm.dtCurrentRow).Item(cmbField.Text).ToString.ToUpper = Me.txtSearch.Text Then 'We found what we where looking for
                    rv = True
                Else
                    dosLabelsForm.dtCurrentRow += 1
                End If
            End While

            If Not rv Then
                MsgBox(Lt("Record not found"), MsgBoxStyle.OkOnly, "iAddress™")
                ' On a miss the position goes back to the first row, so the next search covers the
                ' whole table.
                dosLabelsForm.dtCurrentRow = 0
                dosLabelsForm.DBPos.Value = dosLabelsForm.dtCurrentRow - 1
            Else
                ' The scrollbar is only moved when the position is still below the highest value
                ' it can reach, Maximum - LargeChange + 1.
                If dosLabelsForm.DBPos.Maximum - dosLabelsForm.DBPos.LargeChange + 1 > dosLabelsForm.dtCurrentRow - 1 Then
                    dosLabelsForm.DBPos.Value = dosLabelsForm.dtCurrentRow - 1
                End If
                Me.Close()
            End If

            Me.lblSearchDetail.Text = Lt("Searching from record number") & " " & dosLabelsForm.dtCurrentRow & " " & Lt("to the last record.")
            Me.Cursor = Cursors.Default
        End If


    End Sub

	Private Sub FrmDOSSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
	End Sub
	Public Sub DoDosSearch(ByRef _dosLabelsForm As FormDOSLabels2)
        Dim cntr As Integer
		dosLabelsForm = _dosLabelsForm

		For cntr = 0 To dosLabelsForm.dt.Columns.Count - 1
			Me.cmbField.Items.Add(dosLabelsForm.dt.Columns.Item(cntr).ColumnName)
		Next cntr
		Me.cmbField.SelectedIndex = 0
        Me.lblSearchDetail.Text = Lt("Searching from record number") & " " & dosLabelsForm.dtCurrentRow & " " & Lt("to the last record.")
        Me.ShowDialog(_dosLabelsForm)
	End Sub
End Class
