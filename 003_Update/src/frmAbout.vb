' Dialog that shows the application's version when loaded and closes when its OK button is
' clicked.
Namespace Update
Partial Friend Class frmAbout
    Inherits System.Windows.Forms.Form

    Private Sub CmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Me.lblVersion.Text = "Version: " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
    End Sub
End Class
End Namespace
