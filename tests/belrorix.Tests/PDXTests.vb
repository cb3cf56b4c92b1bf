Imports System.Net
Imports System.Windows.Forms
Imports belrorix
Imports Xunit

Public Class PDXTests

    <Fact>
    Public Sub TheUploadListComesFromThePDXServerThatIADDRESS_SERVERNames()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim asked As String = "", auth As String = ""
        Using listener As New HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Dim server = Threading.Tasks.Task.Run(
                Sub()
                    Dim ctx = listener.GetContext()
                    asked = ctx.Request.Url.AbsolutePath : auth = ctx.Request.Headers("Authorization")
                    Dim body = Text.Encoding.UTF8.GetBytes("{""manifests"":[{""id"":42,""environment"":""TEST"",""createdTime"":""x"",""filename"":""job.manifest"",""sentTime"":""""}],""totalResults"":1}")
                    ctx.Response.ContentType = "application/json"
                    ctx.Response.OutputStream.Write(body, 0, body.Length)
                    ctx.Response.Close()
                End Sub)
            Environment.SetEnvironmentVariable("IADDRESS_SERVER", "http://127.0.0.1:" & port)
            Try
                Using grid As New DataGridView
                    For i As Integer = 1 To 5 : grid.Columns.Add("c" & i, "c" & i) : Next
                    Assert.Equal("", modPDX.PdxUploadList(Nothing, grid, "user", "secret"))
                    Assert.True(server.Wait(5000))
                    Assert.Equal("/api/manifests", asked)
                    Assert.Equal("Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("user:secret")), auth)
                    Assert.Equal("job.manifest", grid.Rows(0).Cells(0).Value)
                    Assert.Equal("42", grid.Rows(0).Cells(4).Value)
                End Using
            Finally
                Environment.SetEnvironmentVariable("IADDRESS_SERVER", Nothing)
            End Try
        End Using
    End Sub

End Class
