' Shows a DSF2 walk-sequencing summary and asks whether to charge the user's account. DoQuote
' posts the user's credentials to the DSF2 service for the account status. It then builds an HTML
' page comparing the eligible record count with the account's record count and shows the form
' modally. The Yes and No buttons set response and close the form; any answer other than YES is
' returned as CANCEL and sets dsf2Cancel to 1. The order button hides the form, may open an order
' dialog and then shows this form again.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class FormDSF2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Only the Yes and No handlers set this; if the form is closed any other way, DoQuote treats
	''' the answer as CANCEL.
	''' </summary>
	Private response As String 
	
    Public Function DoQuote(ByRef parent As Form, ByRef dsfEligibleRecords As String) As String
        Dim resultText As String

        cmdNo.Text = "NO" & Environment.NewLine & "I will not be using walk sequencing"
        cmdYes.Text = "YES" & Environment.NewLine & "Charge my account"
        Using wc As New WebClientEx()
            ' Set up parameters
            wc.AddParameters(GetUserPasswordScodeArray())
            ' The reply text is shown as the account's record count and is also parsed into a
            ' number by SetupHtml.
            resultText = wc.Post(C.DSF2URL(), "AccountStatus", wc.GetParameters, False)
            SetupHtml(dsfEligibleRecords, resultText)
        End Using
        Me.ShowDialog(parent)

        'Listen for response
        If response <> "YES" Then
            response = "CANCEL"
            dsf2Cancel = 1
        End If

        Return response
    End Function

    Private Sub SetupHtml(ByVal dsfEligibleRecords As String, dsfAccountRecords As String)
        Dim html As String
        html = ""
        Dim dsfNo As Int32
        ' The numbers parsed here only pick colours and enable Yes; the page shows the original
        ' strings unchanged.
        dsfNo = GetAnyInteger(dsfEligibleRecords)

        Dim dsfAccNo As Int32
        dsfAccNo = GetAnyInteger(dsfAccountRecords)

        html &= "<span style=""font-size:24px;font-weight:bold"">" & Lt("DSF Walk Sequencing Summary") & "</span>"

        html &= "<table style=""border:none"">"
        ' The eligible count shows in red below 100 and in green otherwise; 80 is red and 150 is
        ' green.
        html &= "<tr><td>" & Lt("Records available for DSF2 walk sequencing:") & "</td><td style=""font-weight:bold;font-size:18px;color:" & If(dsfNo < 100, "red", "green") & """>" & dsfEligibleRecords & "</td></tr>"
        ' The account count shows in red when it is smaller than the eligible count; 50 against
        ' 120 is red.
        html &= "<tr><td>" & Lt("Records in your account:") & "</td><td style=""font-weight:bold;font-size:18px;color:" & If(dsfAccNo < dsfNo, "red", "green") & """>" & dsfAccountRecords & "</td></tr>"
        html &= "</table>"
        html &= "<br />"
        ' Below 100 eligible records Yes is disabled, so the dialog can only end as CANCEL.
        If dsfNo < 100 Then
            html &= "<span style=""background:black;color:orange"">" & "You need at least 100 records to process for DSF2 walk sequence." & "</span>"

            Me.cmdYes.Enabled = False
        Else
            html &= "<span style=""font-weight:bold"">" & "Would you like to process these records for DSF2 walk sequence?" & "</span>"
            Me.cmdYes.Enabled = True
        End If


        html &= "</div></body></html>"

        ' Document is not available until the blank page loads, and DoEvents is pumped until it
        ' loads before Write.
        Me.wwwQuote.Navigate(New System.Uri(Le("about:blank")))
        Do While Me.wwwQuote.Document Is Nothing OrElse Me.wwwQuote.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop
        Me.wwwQuote.Document.Write(html)
    End Sub

    Private Sub CmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
        response = "CANCEL"
        Me.Close()
    End Sub

    Private Sub CmdOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOrder.Click
        Me.Hide()
        ' An order is only allowed when the subscription permits it and the first six characters
        ' of the serial are absent from ProductAllowlist, because InStr returns 0 when a string is
        ' not found.
        If Subscription.VerifyProductDSFOrderAllowed() And InStr(ProductAllowlist, Strings.Left(GetSerial(), 6)) <= 0 Then
            Using frm As New FormDSFOrder
                frm.ShowDialog(Me)
            End Using
        Else
            MsgBox(Lt("This feature is not currently enabled on your account.") & Environment.NewLine & Lt("Please contact Contoso Labs administration to enable the feature."), MsgBoxStyle.OkOnly, "iAddress™")
        End If
        ' The form is shown modally again so the user can still answer Yes or No.
        Me.ShowDialog()
    End Sub

    Private Sub CmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        response = "YES"
        Me.Close()
    End Sub
End Class
