''' <summary>
''' Shows a modal dialog that lists subscriptions as an HTML table in a web browser control. A
''' caller passes an information type to DisplayInformation. For the subscriptions type, it takes
''' Subscription.FullSubscriptionList, builds the table with DisplaySubscriptions, and then shows
''' the form as a dialog owned by the parent. Captions are updated when the form loads, and the OK
''' button closes the form.
''' </summary>
Public Class FormHTMLInformation

    Public Const INFORMATION_SUBSCRIPTIONS = 0
    Public Const INFORMATION_SUBSCRIPTIONS_USER = 1

    Public Sub DisplayInformation(ByRef parent As Form, ByVal InformationType As Integer)
        DisplayInformation(parent, InformationType, Nothing)
    End Sub

    Public Sub DisplayInformation(ByRef parent As Form, ByVal InformationType As Integer, ByVal extraInformation As Object)
        ' Any other type value returns without building or showing anything.
        If InformationType = INFORMATION_SUBSCRIPTIONS Then
            Dim subs As List(Of Subscription) = Subscription.FullSubscriptionList
            DisplaySubscriptions(Lt("Subscriptions"), subs)
            Me.ShowDialog(parent)
        End If
        Exit Sub
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Display the current list of Subscriptions
    ''' </summary>
    ''' <param name="title">The tile of the information box</param>
    ''' <param name="subs">A List of the subscriptions</param>
    Private Sub DisplaySubscriptions(ByVal title As String, ByRef subs As List(Of Subscription))
        Me.Text = title
        Dim duplicateCheck As New List(Of String)
        Dim html As String = "<HTML><BODY>"
        html += "<style type=""text/css"">td{padding:0 15px 0 15px;}</style>"
        html += "<TABLE><tr><th>" + Lt("Product") + "</th><th>" + Lt("Start Date") + "</th><th>" + Lt("End Date") + "</th></tr>"
        For Each [sub] As Subscription In subs
            ' Only subscriptions active right now become rows, with both the start and end dates
            ' counted as active. Each also needs a positive product id and a known product.
            If [sub].StartDate <= Now() AndAlso [sub].EndDate >= Now() AndAlso [sub].Productid > 0 AndAlso [sub].KnownProduct Then
                Dim newProduct As String = "<tr><td>" + [sub].ProductName + "</td><td>" + [sub].StartDate.ToString("yyyy-MM-dd") + "</td><td>" + [sub].EndDate.ToString("yyyy-MM-dd") + "</td></tr>"
                ' A row with the same name and dates appears only once, because the whole row
                ' string is compared.
                If Not duplicateCheck.Contains(newProduct) Then
                    html += newProduct
                    duplicateCheck.Add(newProduct)
                End If
            End If
        Next
        html += "</TABLE></BODY></HTML>"
        Me.webInfo.DocumentText = html
        Exit Sub
    End Sub

    Private Sub FormHTMLInformation_Load(sender As Object, e As EventArgs) Handles Me.Load
        modInternationalization.UpdateCaptions(Me)
    End Sub
End Class
