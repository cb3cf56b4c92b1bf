''' <summary>
''' Modal picker: SelectItem fills the combo box with each item's text, shows the form, and after it
''' closes maps the chosen combo index back to the original itemList object. The OK and Cancel
''' handlers only decide what that lookup sees.
''' </summary>
Public Class FormSimpleSelect

    Public Function SelectItem(ByRef message As String,
                               ByRef title As String,
                               ByRef itemList() As Object) As Object

        'Configure the popup window
        Me.lblMessage.Text = message
        Me.Text = title
        Me.cmbItemSelect.Items.Clear()
        For Each item As Object In itemList
            Me.cmbItemSelect.Items.Add(item.ToString)
        Next
        If Me.cmbItemSelect.Items.Count > 0 Then
            Me.cmbItemSelect.SelectedIndex = 0
        End If

        'Show the dialog and wait for it to be closed.
        Dim result As DialogResult = Me.ShowDialog()

        'Test for Cancel happen, else get the selected item
        Dim selectedItem As Object
        If result = DialogResult.OK AndAlso Me.cmbItemSelect.SelectedIndex > -1 Then
            ' Combo positions match itemList positions because items were added in the same order,
            ' so the original object is returned, not its string.
            selectedItem = itemList(Me.cmbItemSelect.SelectedIndex)
        Else
            selectedItem = Nothing
        End If

        Return selectedItem

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Clearing the selection makes SelectItem return Nothing after Cancel.
        Me.cmbItemSelect.SelectedIndex = -1
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
