' FormAuthenticate: the second-factor dialog of FormLogin.TryLogin ("xxxx" answer of the login
' server: the account asks for the code from its QR authenticator). Authenticate shows the user name
' and the previous attempt's message, and returns the code that the user types, or "" when the user
' cancels (FormLogin then returns to the login).
Public Class FormAuthenticate

    Private ReadOnly username As String
    Private code As String = String.Empty

    Public Sub New(ByVal username As String)
        InitializeComponent()
        Me.username = username
    End Sub

    Public Function Authenticate(ByVal owner As IWin32Window, ByVal previousMessage As String) As String
        lblUser.Text = username
        lblMessage.Text = If(previousMessage, String.Empty)
        txtCode.Text = String.Empty
        code = String.Empty
        UpdateCaptions(Me)
        ShowDialog(owner)
        Return code
    End Function

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        code = txtCode.Text.Trim
        Close()
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        code = String.Empty
        Close()
    End Sub
End Class
