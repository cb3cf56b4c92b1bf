' Shows a modal lookup dialog and turns the typed user-defined ID into a campaign ID by posting it
' to the QR service; an empty string comes back on cancel, on blank input or on any non-numeric
' reply.
Option Strict Off
Option Explicit On
Friend Class FormQRSearch
	Inherits System.Windows.Forms.Form
    Private canceled As Boolean

    Public Function openSearch(ByRef parent As Form) As String
        ' Assumed canceled until the search button clears it, so closing the dialog any other way
        ' returns an empty string.
        canceled = True
        ShowDialog(parent)
        If canceled Then
            Return ""
        Else
            Return getCampaignID((txtUserDefinedID.Text))
        End If
    End Function

    Private Sub cmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
        canceled = False
        Me.Close()
    End Sub
    Private Function getCampaignID(ByRef ud As String) As String
        If ud = "" Then Return ""
        Dim retStr As String

        Using wc As New WebClientEx
            Dim postParams() As String = {"userDefinedID=" & URLEncode(ud)}
            wc.AddParameters(postParams, GetUserPasswordScodeArray())
            retStr = wc.Post(C.QR_URL, "QRCampaignIDLookup", wc.GetParameters)
        End Using

        ' The reply is either the ID or an error text, and only a numeric reply is passed on.
        If IsNumeric(retStr) Then
            Return retStr
        End If
        'Returns an error message: or the ID.
        Return ""

    End Function

End Class
