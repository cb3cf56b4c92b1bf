' A field picker: pressing Enter or clicking in lstFields copies the selected entry's text into
' selectedItem and closes the form, so the caller reads selectedItem once the form has closed.
Option Strict On
Option Explicit On
Friend Class FormFieldList
	Inherits System.Windows.Forms.Form
    Public selectedItem As String
	
    Private Sub FormFieldList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        modInternationalization.UpdateCaptions(Me)
        ' Reset on each load, so it stays empty if the form is closed some other way.
        selectedItem = ""
    End Sub

    Private Sub lstFields_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lstFields.KeyPress
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        ' Key code 13 is Enter.
        If KeyAscii = 13 Then
            selectedItem = CStr(lstFields.SelectedItem)
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub lstFields_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstFields.MouseDown
        selectedItem = CStr(lstFields.SelectedItem)
        Me.Close()
    End Sub
End Class
