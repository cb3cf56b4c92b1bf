Imports System.IO
Imports System.Net
Imports System.Reflection
Imports iAddress
Imports Xunit

''' <summary>
''' The wait of the Canada Post targeting list (modPCT) for a suppression or seed selection whose query returns no rows:
''' nothing is sent, the batch list keeps only its empty first slot and no block comes back, and the wait is over.
''' And the postal-code list of a job in two chunks whose last reply is lost: that chunk is asked for again.
''' </summary>
Public Class PCTTests

    <Fact>
    Public Sub ASelectionWithNoRowsHasNothingToWaitFor()
        Dim pct As Type = GetType(WebClientArray).Assembly.GetType("iAddress.modPCT")
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static
        pct.GetField("batches", flags).SetValue(Nothing, New String(0) {})
        pct.GetField("ReturnedBlocks", flags).SetValue(Nothing, New List(Of String))
        Using webArr As New WebClientArray(3, WebClientArray.PROCESS_TYPE.PCT)
            Assert.True(CBool(pct.GetMethod("WaitAndOrder", flags).Invoke(Nothing, {webArr})))
        End Using
    End Sub

    <Fact>
    Public Sub ALostReplyOfTheLastChunkIsAskedForAgain()
        ' A job of 101 postal codes, sent as chunks 0 (100 codes) and 1 (one code).
        Dim workFile As String = Path.Combine(Path.GetTempPath(), "pct" & Guid.NewGuid.ToString("N") & ".pjf64")
        File.WriteAllBytes(workFile, {})
        Using db As New DBOLE(workFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [PC] varchar(7), [RRNUMBER] varchar(10))")
            For n As Integer = 0 To 100
                db.Execute("INSERT INTO addlist ([PC], [RRNUMBER]) VALUES (?, '')", "K1A" & n.ToString("000"))
            Next
        End Using
        ImpFile.CloseADO()
        ImpFile.WorkName = workFile
        ImpFile.OpenADO()
        ' The service: the first reply for chunk 1 comes back empty.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim asked As New List(Of String)
        Dim constants As Constants = modCustom.C
        Dim server As String = Environment.GetEnvironmentVariable("IADDRESS_SERVER")
        Using service As New HttpListener()
            service.Prefixes.Add("http://127.0.0.1:" & port & "/PCTargeting/")
            service.Start()
            Threading.Tasks.Task.Run(Sub()
                                         While True
                                             Dim ctx = service.GetContext()
                                             Dim chunk As String = Web.HttpUtility.ParseQueryString(New StreamReader(ctx.Request.InputStream).ReadToEnd())("chunkID")
                                             asked.Add(chunk)
                                             Dim bytes = Text.Encoding.UTF8.GetBytes(If(asked.FindAll(Function(c) c = "1").Count = 1 And chunk = "1", "", "*" & chunk & "*1*K1A000"))
                                             ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                             ctx.Response.Close()
                                         End While
                                     End Sub)
            Environment.SetEnvironmentVariable("IADDRESS_SERVER", "http://127.0.0.1:" & port)
            modCustom.C = New Constants()
            Try
                Dim list As MethodInfo = GetType(WebClientArray).Assembly.GetType("iAddress.modPCT").GetMethod("GetPOCIList", BindingFlags.NonPublic Or BindingFlags.Static)
                Dim run As New Threading.Thread(Sub() list.Invoke(Nothing, {Nothing, Nothing, New PCTInfo, New PCTFormChoices With {.seedSelectNone = True, .suppressSelectNone = True}, ""}))
                run.IsBackground = True
                run.Start()
                Assert.True(run.Join(60000))
            Finally
                modCustom.C = constants
                Environment.SetEnvironmentVariable("IADDRESS_SERVER", server)
                ImpFile.CloseADO()
                File.Delete(workFile)
            End Try
        End Using
        Assert.Equal({"0", "1", "1"}, asked.OrderBy(Function(c) c))
    End Sub

End Class
