' Shows a modal dialog whose browser control reports the demographic account's remaining
' transactions and subscription status. ShowAccount writes a loading page into the browser and
' opens the dialog. The Activated handler then fetches the account data once per showing through
' loadAccountingInformation, which builds the report into htmlData and sets dataLoaded. The OK
' button only hides the form, which returns control to ShowAccount. ShowAccount then clears
' dataLoaded and closes the form, so the next call fetches fresh data.
Option Compare Text

Friend Class FormDemographicAccount2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Report page built by loadAccountingInformation; once it has content, it is rewritten into
    ''' the browser on every activation.
    ''' </summary>
    Private htmlData As String

    ''' <summary>
    ''' True once the report has been fetched for the current showing, so reactivating the form does
    ''' not send another web request.
    ''' </summary>
    Private dataLoaded As Boolean

    Public Sub ShowAccount(ByRef parent As Form)

        Dim html As String

        html = Le("<html><body style='background-color:#132F5D;'>")
        html += Le("<head><meta name='viewport' content='width=device-width, initial-scale=1'><style>")

        html += Le(".loader {") 'show a spinner
        html += Le("border: 16px solid #f3f3f3;") 'Light grey
        html += Le("border-radius: 50%;")
        html += Le("border-top: 16px solid #3498db;") 'Blue
        html += Le("width: 120px;")
        html += Le("height: 120px;")
        html += Le("-webkit-animation: spin 2s linear infinite; /* Safari */")
        html += Le("animation: spin 2s linear infinite;}")


        html += Le("@-webkit-keyframes spin {") 'Safari
        html += Le("0% { -webkit-transform: rotate(0deg); }")
        html += Le("100% { -webkit-transform: rotate(360deg); }")
        html += Le("}")

        html += Le("@keyframes spin {")
        html += Le("0% { transform: rotate(0deg); }")
        html += Le("100% { transform: rotate(360deg); }")
        html += Le("}")

        html += Le("</style></head>")

        html += Le("<span style='color:white;'>") + Lt("Loading...") + Le("</span>")


        html += Le("</body></html>")


        ' Navigating to a blank page and pumping messages with DoEvents gives the browser a
        ' document before its DomDocument is written to; the Activated handler repeats this
        ' sequence.
        wwwReport.Navigate(New Uri(Le("about:blank")))
        Application.DoEvents()
        wwwReport.Document.DomDocument.Write(html)

        ' Blocks until the OK button hides the dialog.
        Me.ShowDialog(parent)


        ' Clearing the flag makes the next ShowAccount call reload the figures.
        dataLoaded = False
        Me.Close()

    End Sub

    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Hide()

    End Sub

    Private Sub FormDemographicAccount2_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated

        If Not dataLoaded Then

            loadAccountingInformation()


        End If

        If htmlData <> "" Then

            wwwReport.Navigate(New Uri(Le("about:blank")))
            Application.DoEvents()
            wwwReport.Document.DomDocument.Write(htmlData)

        End If


    End Sub

    Private Sub FormDemographicAccount2_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load



    End Sub
    Private Sub loadAccountingInformation()

        Dim resp As String

        Cursor.Current = Cursors.WaitCursor

        htmlData = Le("<html><body style='background-color:#132F5D;color:white;'>")
        htmlData += Le("<head><style>")
        htmlData += Le("table{border:none;}")
        htmlData += Le("td{padding:5px 10px;margin:10px;}")
        htmlData += Le("</style></head>")
        htmlData += Le("<h1>") + Lt("Demographic Accounting") + Le("</h1>")
        ' The reply is expected to be the number of records remaining; anything non-numeric falls
        ' through to the fallback table.
        resp = GetFormDemographicData().webProcess("AccountInfo", GetUserPasswordScode() & Le("&data=RecordsRemaining"))


        If IsNumeric(resp) Then

            htmlData += Le("<table>")
            htmlData += Le("<tr><td>") + Lt("Transactions Remaining:") + Le("</td><td style='color:#66ff66;'>") & DisplayNumber(resp, 0, "", "") & Le("</td></tr>")
            htmlData += Le("<tr><td>") + Lt("Subscription Status:") + Le("</td>")

            ' The subscription is only checked when the server returned a number.
            If Subscription.VerifyProductSub(eProductAccess.IADDRRESS_DEMOGRAPHIC) Then

                htmlData += Le("<td style='color:#66ff66;'>") + Lt("VALID") + Le("</td>")

            Else

                htmlData += Le("<td style='color:red;'>") + Lt("INVALID") + Le("</td>")

            End If
            htmlData += Le("</tr></table>")

        Else

            ' The fallback shows zero transactions and an INVALID status without checking the
            ' subscription.
            htmlData += Le("<table>")
            htmlData += Le("<tr><td>") + Lt("Transactions Remaining:") + Le("</td><td style='color:#66ff66;'>0</td></tr>")
            htmlData += Le("<tr><td>") + Lt("Subscription Status:") + Le("</td>")
            htmlData += Le("<td style='color:red;'>") + Lt("INVALID") + Le("</td>")
            htmlData += Le("</tr></table>")

        End If

        htmlData += Le("</body></html>")

        Cursor.Current = Cursors.Default

        dataLoaded = True

    End Sub


    Private Sub FormDemographicAccount2_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)

    End Sub
End Class
