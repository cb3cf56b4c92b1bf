''' <summary>
''' Lists table names for the user to pick one, storing the choice as currentTableName on the last
''' file entry of the current job's flow and then closing. Double-clicking a row acts like the
''' select button, and a separate check matches names while ignoring one trailing "$".
''' </summary>
Friend Class FormMoreThanOneTable
    Inherits System.Windows.Forms.Form

	Private Sub CmdSelectTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectTable.Click
        ' With no row selected nothing is stored and the form stays open.
        If lstTables.SelectedItems.Count > 0 Then
            ' Index numFiles - 1 is the most recently added file entry, so at least one must
            ' exist.
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).currentTableName = lstTables.SelectedItems.Item(0).SubItems.Item(0).Text
            Me.Close()
        End If
	End Sub

	Private Sub lstTables_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstTables.DoubleClick
		Call CmdSelectTable_Click(eventSender, New System.EventArgs())
	End Sub

	Private Sub FormMoreThanOneTable_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		UpdateCaptions(Me)
	End Sub

	Public Function CheckTableNameExistsAlready(ByVal tablename As String) As Boolean
		Dim i As Short

        For i = 0 To lstTables.Items.Count - 1
            ' For example, "Sheet1" matches a listed "Sheet1$", and "Sheet1$" matches a listed
            ' "Sheet1".
            If (tablename = lstTables.Items.Item(i).SubItems.Item(0).Text) Or (tablename = lstTables.Items.Item(i).SubItems.Item(0).Text & "$") Or (lstTables.Items.Item(i).SubItems.Item(0).Text = tablename & "$") Then
                Return True
            End If
        Next i

        Return False
	End Function

End Class
