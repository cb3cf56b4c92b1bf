Option Compare Text
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.ApplicationServices

Public Class FormClaimManager
    Private cancel As Boolean = True 'Always assume cancel unless the user presses accept


    Public Function ClaimSubscriptions(Optional ByRef parent As Form = Nothing) As Boolean

        'Populate the list box, returning false if no eligible subscriptions are found
        If Not FillSubscriptionListBox(False) Then Return False

        'Show the claim dialog
        If parent IsNot Nothing Then
            ShowDialog(parent)
        Else
            ShowDialog()
        End If

        ' Closing the window any way other than Accept leaves cancel True.
        If Not cancel Then

            'Attempt to claim all selected subscriptions
            For Each selectedSubscription As String In lstSubscriptions.SelectedItems
                Dim serverResponse As String = Subscription.ClaimSubscription(Product.GetProductID(selectedSubscription))
                ' Option Compare Text makes this comparison case-insensitive. The first failure
                ' returns False at once, so earlier claims stay made and later ones are never
                ' tried.
                If Le("Success") <> serverResponse Then Return False
            Next

            'If we make it here then every subscription was claimed successfully
            Return True
        Else
            'If the user selects the cancel option return false
            Return False
        End If
    End Function

    Public Function ClaimOneSubscription() As Boolean

        'Populate the list box, returning false if no eligible subscriptions are found
        If Not FillSubscriptionListBox(True) Then Return False

        'We should have exactly one subscription in the list box
        If 1 = lstSubscriptions.Items.Count Then
            ' The list holds product names, so the ID is looked up again from the displayed name.
            Dim serverResponse As String = Subscription.ClaimSubscription(Product.GetProductID(lstSubscriptions.Items(0)))
            Return Le("Success") = serverResponse
        Else
            ' With several candidates nothing is claimed, because this path never shows the dialog
            ' for the user to pick.
            Return False
        End If
    End Function

    Private Function FillSubscriptionListBox(ByVal automated As Boolean) As Boolean
        'Query the server for the subscriptions available for the current user
        'response will be in the form of product ID followed by a product status (example 14,1)
        Dim serverResponse As String
        Using s As New WebClientEx
            s.AddParameters({"action=LIST"}, GetUserPasswordScodeArray())
            serverResponse = s.Post(C.SERVER_SASWL_URL(), "ClaimSubscription", s.GetParameters(), False)
        End Using

        'If the server responds with no subscriptions available message tell the user and cancel
        If String.IsNullOrWhiteSpace(serverResponse) Then
            ' Automated callers get no message box, only the False result.
            If Not automated Then
                MsgBox(Lt("No subscriptions are available to be claimed."), MsgBoxStyle.OkOnly, "iAddress™")
            End If
            Return False
        End If


        'Check for delimiters in the returned string ("|" and ",")
        If serverResponse.Contains("|") OrElse Regex.Match(serverResponse, "^\d+,\d+$").Success Then

            'split the server response on the pipes
            Dim subscriptions() As String = serverResponse.Split("|")

            'Populate the listbox with the available subscriptions
            lstSubscriptions.Items.Clear()
            For Each productEntry As String In subscriptions
                ' Only the product ID before the comma is used, so "14,1" lists product 14 and
                ' drops its status.
                Dim productNumber As Short = GetAnyShort(productEntry.Split(",")(0))
                lstSubscriptions.Items.Add(Product.GetProductName(productNumber))
            Next
        Else
            If Not automated Then
                MsgBox(Lt("Failed to check for available subscriptions:") & vbCrLf & serverResponse, MsgBoxStyle.OkOnly, "iAddress™")
            End If
            Return False
        End If

        Return True
    End Function

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
    'dont do anything with these values.
        Close()
    End Sub

    Private Sub CmdClaim_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClaim.Click
    'clear the cancel so the calling function knows we got it.
        cancel = False
        Close()
    End Sub

    Private Sub FormClaimManager_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
End Class
