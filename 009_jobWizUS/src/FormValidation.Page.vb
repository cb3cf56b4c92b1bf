Option Strict Off
Option Explicit On
' The US wizard's part of the e-mail and phone validation steps (the forms are linked from
' 008_jobWiz, where they are dialogs): here they are pages of the wizard's page list, entered by
' GotoNextScreenWiz, so Back has to move the page pointer back as well as close the page.

Partial Friend Class FormEmailValidation
    Private Sub CmdBack_PageClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBack.Click
        MovePreviousForm()
    End Sub
End Class

Partial Friend Class FormPhoneValidation
    Private Sub CmdBack_PageClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBack.Click
        MovePreviousForm()
    End Sub
End Class
