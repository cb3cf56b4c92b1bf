' Tests the PDX manifest calls against a local HTTP listener that the IADDRESS_SERVER variable
' names. WithPdxServer starts the listener on a free loopback port, records every request and
' answers each one with one fixed JSON reply, runs the job, then clears the variable and stops
' listening. One test reads the manifest list into a grid. The other drives the PDX window from a
' timer through credentials, file choice and upload, then checks the one POST that the window
' sent.
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports belrorix
Imports Xunit

Public Class PDXTests

    ''' <summary>
    ''' Runs the job with IADDRESS_SERVER naming a PDX server on a free port of this machine, which
    ''' answers every request with reply; returns the requests as method, path, Authorization, body.
    ''' </summary>
    Private Shared Function WithPdxServer(reply As String, job As Action) As List(Of String())
        ' Binding port 0 lets the system choose a free port, which is read back and released so
        ' that HttpListener can take it by number.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim requests As New List(Of String())
        Using listener As New HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            ' The listener loop runs on a pool thread and handles one request at a time until Stop
            ' makes GetContext throw.
            Dim server = Threading.Tasks.Task.Run(
                Sub()
                    ' The exception filter swallows only the exception that comes from stopping
                    ' the listener; any other failure faults the task instead.
                    Try
                        Do
                            Dim ctx = listener.GetContext()
                            Using r As New StreamReader(ctx.Request.InputStream)
                                SyncLock requests
                                    ' Each entry holds method, path, the Authorization header
                                    ' (Nothing when absent) and the whole body as text. The lock
                                    ' is needed because the test reads the list from another
                                    ' thread.
                                    requests.Add({ctx.Request.HttpMethod, ctx.Request.Url.AbsolutePath, ctx.Request.Headers("Authorization"), r.ReadToEnd})
                                End SyncLock
                            End Using
                            ' Every request gets the same reply, so a job that makes several calls
                            ' sees identical JSON each time.
                            Dim body = Text.Encoding.UTF8.GetBytes(reply)
                            ctx.Response.ContentType = "application/json"
                            ctx.Response.OutputStream.Write(body, 0, body.Length)
                            ctx.Response.Close()
                        Loop
                    Catch ex As Exception When Not listener.IsListening
                    End Try
                End Sub)
            ' The variable is set only while the job runs and is removed in Finally, so later
            ' tests find no leftover server address.
            Environment.SetEnvironmentVariable("IADDRESS_SERVER", "http://127.0.0.1:" & port)
            Try
                job()
            Finally
                Environment.SetEnvironmentVariable("IADDRESS_SERVER", Nothing)
                listener.Stop()
            End Try
        End Using
        ' The list is returned after the listener is disposed and holds every request made during
        ' the job.
        Return requests
    End Function

    <Fact>
    Public Sub TheUploadListComesFromThePDXServerThatIADDRESS_SERVERNames()
        ' The reply holds one manifest; its filename and its id are expected in columns 0 and 4 of
        ' the grid.
        Dim requests = WithPdxServer("{""manifests"":[{""id"":42,""environment"":""TEST"",""createdTime"":""x"",""filename"":""job.manifest"",""sentTime"":""""}],""totalResults"":1}",
            Sub()
                Using grid As New DataGridView
                    ' Five columns are added so that cell 4, where the id goes, exists.
                    For i As Integer = 1 To 5 : grid.Columns.Add("c" & i, "c" & i) : Next
                    ' An empty string is the expected result. The id arrives in the grid as the
                    ' text "42", not as a number.
                    Assert.Equal("", modPDX.PdxUploadList(Nothing, grid, "user", "secret"))
                    Assert.Equal("job.manifest", grid.Rows(0).Cells(0).Value)
                    Assert.Equal("42", grid.Rows(0).Cells(4).Value)
                End Using
            End Sub)
        ' Exactly one request is expected: a GET of /api/manifests with Basic credentials built
        ' from user:secret. Take(3) leaves the empty GET body out of the comparison.
        Assert.Equal({"GET", "/api/manifests", "Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("user:secret"))}, requests.Single.Take(3))
    End Sub

    <Fact>
    Public Sub TheWindowUploadsTheChosenManifestToThePDXServer()
        ' A unique file name in the temp folder, so runs don't collide; the file is deleted once
        ' the window has closed.
        Dim manifest As String = Path.Combine(Path.GetTempPath(), "pdx" & Guid.NewGuid.ToString("N") & ".manifest")
        File.WriteAllText(manifest, "H1 TEST MANIFEST")
        ' The settings database as the sign-in leaves it: the user's own company and its mailer ID.
        If Not File.Exists(GetSettingsFile()) Then
            ' The file is made only when missing, so a settings file that already exists is reused
            ' as it stands. The empty file is then opened as a new Access database.
            File.WriteAllBytes(GetSettingsFile(), {})
            Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                db.Execute("CREATE TABLE wlcustomer (wlcustomerid INTEGER, xcustomerid INTEGER, customername TEXT, contactname TEXT, address TEXT, city TEXT, prov TEXT, pc TEXT, country TEXT, officepc TEXT, officeofdeposit TEXT, officesitenumber TEXT, telephonenum TEXT, email TEXT, type TEXT, tousid TEXT, cpcexpiredate TEXT, updatedate TEXT, taxrate REAL)")
                db.Execute("INSERT INTO wlcustomer VALUES (1, 1, 'Acme Mailing', 'Ann', '1 Main St', 'Albany', 'NY', '12207', 'US', '', '', '', '5185550100', 'ann@acme.test', 'I', '', '', '', 0)")
                db.Execute("CREATE TABLE wlcustomerlistmailinginfo (id INTEGER, wlcustomerid INTEGER, type TEXT, value TEXT, pubtitle TEXT, issuefrequency TEXT, updatedate TEXT)")
                db.Execute("INSERT INTO wlcustomerlistmailinginfo VALUES (1, 1, 'M', '123456789-87654321', '', '', '')")
            End Using
        End If
        ' Written by the timer handler and read after the job returns.
        Dim status As String = Nothing
        ' The window as the program opens it (USSortRep.OpenPDX), driven from a timer: the user and
        ' password typed, Upload Manifest answered with the file, Start Upload, then closed.
        Dim requests = WithPdxServer("{""id"":1}",
            Sub()
                ' stage steps from 0 to 3 so that each action runs once. First come the
                ' credentials and Upload Manifest, then Start Upload once the grid has a row, then
                ' Close once the upload has finished.
                Dim stage As Integer = 0
                ' Within runs the window on an STA thread with a two-minute limit, so a window
                ' left open fails the test instead of hanging it.
                Assert.Equal("", USSortJob.Within(
                    Function()
                        ' The timer is created on the Within thread, so its ticks arrive through
                        ' that thread's message loop while OpenPDX runs.
                        Using ticks As New Timer With {.Interval = 200}
                            AddHandler ticks.Tick,
                                Sub()
                                    ' OpenForms is copied first because clicking a dialog's accept
                                    ' button can close it, which would change the collection
                                    ' during the loop.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Not f.Visible Then Continue For
                                        ' The file dialog is matched by its type name. Its file
                                        ' name box gets the manifest path, and its default button
                                        ' accepts it.
                                        If f.GetType.Name = "DialogForm" Then
                                            FileNameBox(f).Text = manifest
                                            f.AcceptButton.PerformClick()
                                        ElseIf TypeOf f Is FormPDX Then
                                            Dim w = DirectCast(f, FormPDX)
                                            If stage = 0 Then
                                                stage = 1
                                                w.txtUsername.Text = "user" : w.txtPassword.Text = "secret"
                                                ' BeginInvoke posts the click so that it runs after
                                                ' this tick handler returns, not inside it. The file
                                                ' dialog that the click opens is then handled by a
                                                ' later tick.
                                                w.BeginInvoke(New Action(AddressOf w.cmdUploadManifest.PerformClick))
                                            ElseIf stage = 1 AndAlso w.flxUploadManifest.Rows.Count > 0 Then
                                                stage = 2
                                                w.BeginInvoke(New Action(AddressOf w.cmdStartUpload.PerformClick))
                                            ElseIf stage = 2 AndAlso Not w.cmdCancelUpload.Enabled AndAlso CStr(w.flxUploadManifest.Rows(0).Cells(2).Value) <> "Not Uploaded" Then
                                                stage = 3
                                                status = CStr(w.flxUploadManifest.Rows(0).Cells(2).Value)
                                                w.BeginInvoke(New Action(AddressOf w.Close))
                                            End If
                                        End If
                                    Next
                                End Sub
                            ' Started before OpenPDX so that the first ticks can act on the window
                            ' it opens.
                            ticks.Start()
                            Return New USSortRep().OpenPDX()
                        End Using
                    End Function))
            End Sub)
        File.Delete(manifest)

        Assert.Equal("Uploaded", status)
        ' Single both requires exactly one POST and returns it; its fields are method, path,
        ' Authorization and body.
        Dim upload = requests.Single(Function(r) r(0) = "POST")
        Assert.Equal("/api/manifests", upload(1))
        Assert.Equal("Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("user:secret")), upload(2))
        Assert.Contains("H1 TEST MANIFEST", upload(3))
        ' The multipart body must carry a field named environment, with or without quotes, whose
        ' value after its header lines and blank line is TEM.
        Assert.Matches("name=""?environment""?\r\n(?:[^\r\n]*\r\n)*?\r\nTEM\r\n", upload(3))
    End Sub

    ''' <summary>The file name box of Mono's file dialog (its one editable plain combo box).</summary>
    Private Shared Function FileNameBox(c As Control) As ComboBox
        ' Depth-first search through nested controls. The first match is returned, and Nothing
        ' comes back when no control matches.
        For Each k As Control In c.Controls
            ' Comparing with GetType() Is, unlike TypeOf, rejects classes derived from ComboBox;
            ' only the DropDown style, which allows typing, qualifies.
            If k.GetType() Is GetType(ComboBox) AndAlso DirectCast(k, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return DirectCast(k, ComboBox)
            Dim found As ComboBox = FileNameBox(k)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

End Class
