''' <summary>
''' Shows a modal yes/no prompt with an apply-to-all checkbox and turns the answer into a string.
''' GetResult sets the captions and message, blocks on ShowDialog, then reads the flag that the Yes
''' click handler sets before closing the form.
''' </summary>
Friend Class FormYesNoApplyToAll
    Inherits System.Windows.Forms.Form
    Dim yesClicked As Boolean = False
    Dim noClicked As Boolean = False

    Public Function GetResult(ByRef parent As Form, message As String, applyText As String, Optional title As String = "") As String
        Text = If(Not String.IsNullOrWhiteSpace(title), title, Lt("YES/NO"))
        chkApplyToAll.Text = If(Not String.IsNullOrWhiteSpace(applyText), applyText, Lt("Apply to all"))
        txtmessage.Text = message

        ShowDialog()

        ' Any close other than Yes, including No or the window's close box, leaves yesClicked
        ' False and returns the NO value; the checkbox is read only after Yes.
        If yesClicked Then
            Return Le("YES") & If(chkApplyToAll.Checked, Le("+APPLYTOALL"), String.Empty)
        Else
            Return Le("NO")
        End If
    End Function

    Private Sub CmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
        noClicked = True
        Close()
    End Sub
    Private Sub CmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        yesClicked = True
        Close()
    End Sub
    Private Sub FormYesNoApplyToAll_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub

End Class
