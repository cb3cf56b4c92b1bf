' Modal yes/no dialog that returns a text answer. GetResult fills in the title, the checkbox label
' and the message, then blocks in ShowDialog until the form closes. It then builds the answer from
' whether the yes button set its flag and whether the checkbox was ticked.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Friend Class FormYesNoApplyToAll
    Inherits System.Windows.Forms.Form

    Private yesClicked As Boolean = False
    Private noClicked As Boolean = False

    Public Function GetResult(ByRef parent As Form, ByVal message As String, ByVal applyText As String, Optional ByVal title As String = "") As String
        Text = If(Not String.IsNullOrWhiteSpace(title), title, Lt("YES/NO"))
        chkApplyToAll.Text = If(Not String.IsNullOrWhiteSpace(applyText), applyText, Lt("Apply to all"))
        txtmessage.Text = message
        ShowDialog()
        ' Closing the form any other way leaves yesClicked false, so that counts as NO. The
        ' apply-to-all suffix is only ever added to a YES answer.
        If yesClicked Then
            Return Le("YES") & If(Not chkApplyToAll.Checked, String.Empty, Le("+APPLYTOALL"))
        Else
            Return Le("NO")
        End If
    End Function

    Private Sub CmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
        noClicked = True
        Close()
    End Sub

    Private Sub cmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        yesClicked = True
        Close()
    End Sub


    Private Sub FormYesNoApplyToAll_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
End Class
