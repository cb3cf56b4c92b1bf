Imports System.IO
Imports System.Net
Imports System.Reflection
Imports iAddress
Imports Xunit

''' <summary>
''' The wait of the Canada Post targeting list (modPCT) for a suppression or seed selection whose query returns no rows:
''' nothing is sent, the batch list keeps only its empty first slot and no block comes back, and the wait is over.
''' And the postal-code list of a job in two chunks whose last reply is lost: that chunk is asked for again; and the seeds added to the list.
''' And the pieces that the report of an export with a record limit and suppression counts.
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
        ' A job of 101 postal codes, sent as chunks 0 (100 codes) and 1 (one code); the first reply for chunk 1 comes back empty.
        Dim asked As New List(Of String)
        RunList(Enumerable.Range(0, 101).Select(Function(n) "'K1A" & n.ToString("000") & "', '', '', '', '', ''"),
                New PCTFormChoices With {.seedSelectNone = True, .suppressSelectNone = True},
                Function(url, form)
                    asked.Add(form("chunkID"))
                    Return If(asked.FindAll(Function(c) c = "1").Count = 1 And form("chunkID") = "1", "", "*" & form("chunkID") & "*1*K1A000")
                End Function)
        Assert.Equal({"0", "1", "1"}, asked.OrderBy(Function(c) c))
    End Sub

    ''' <summary>Seeds with truncation on: each seed POCI is followed by its address, which is stored with it and is no seed of its own;
    ''' a seed that the list holds already is passed over.</summary>
    <Fact>
    Public Sub SeedsWithTheirAddressesAreAddedOnce()
        Dim stored As Integer
        Dim result As String = RunList({"'K1A0B1', '', 'A', '1', 'MAIN ST', 'C'", "'K1A0B1', '', 'A', '2', 'ELM ST', 'C'"},
                                       New PCTFormChoices With {.suppressSelectNone = True, .truncationLength = 70},
                                       Function(url, form) If(url.EndsWith("PCList"), "*0*1*K1A0B1|11111111111" & "1 MAIN ST+OTTAWA+ON",
                                                              "*0*2*K1A0B1|11111111111,1 MAIN ST+OTTAWA+ON,22222222222,2 ELM ST+OTTAWA+ON"), stored)
        Assert.Equal("", result)
        Assert.Equal(2, stored)
    End Sub

    ''' <summary>An export whose report cannot be written (its folder is missing) fails with the reason, not as a success.</summary>
    <Fact>
    Public Sub AnExportWhoseReportCannotBeWrittenFails()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pct" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim result As String = RunList({"'K1A0B1', '', 'A', '1', 'MAIN ST', 'C'"}, New PCTFormChoices With {.seedSelectNone = True, .suppressSelectNone = True},
                                       Function(url, form) If(url.EndsWith("OpenJob"), "1234*5678", "*0*1*K1A0B1|11111111111"), 0,
                                       Function(c) DoPCTExport(Nothing, Nothing, c, Path.Combine(folder, "list.txt"), Path.Combine(folder, "missing", "report.pdf")))
        Assert.NotEqual("", result)
    End Sub

    ''' <summary>An export limited to 2 records, of a list of 3 of which suppression removed 1: the report counts the 2 pieces left.</summary>
    <Fact>
    Public Sub ALimitedExportCountsTheSuppressedRowsOnce()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pct" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        RunList({"'K1A0B1', '', 'A', '1', 'MAIN ST', 'C'"}, New PCTFormChoices With {.seedSelectNone = True, .limitResults = True, .limitResultsCount = 2},
                Function(url, form) If(url.EndsWith("OpenJob"), "1234*5678", If(url.EndsWith("PCList"),
                    "*0*1*K1A0B1|11111111111A+B+ON,22222222222A+B+ON,33333333333A+B+ON", "*0*1*K1A0B1|11111111111")), 0,
                Function(c) DoPCTExport(Nothing, Nothing, c, Path.Combine(folder, "list.txt"), Path.Combine(folder, "report.pdf")))
        Using doc = UglyToad.PdfPig.PdfDocument.Open(Path.Combine(folder, "report.pdf"))
            Assert.Matches("Total Printable Barcoded Pieces: *2(?!\d)", doc.GetPage(1).Text)
        End Using
    End Sub

    ''' <summary>GetPOCIList for a job whose addlist holds rows (PC, RRNUMBER, addType, STREETNUMBER, STREETNAME, Valid), against a
    ''' service on 127.0.0.1 that answers each request (its path, its form) with reply; gives the result (of run, when given) and the rows of PCT_TEMP.</summary>
    Private Shared Function RunList(rows As IEnumerable(Of String), choices As PCTFormChoices, reply As Func(Of String, Specialized.NameValueCollection, String),
                                    Optional ByRef stored As Integer = 0, Optional run As Func(Of PCTFormChoices, String) = Nothing) As String
        Dim workFile As String = Path.Combine(Path.GetTempPath(), "pct" & Guid.NewGuid.ToString("N") & ".pjf64")
        File.WriteAllBytes(workFile, {})
        Using db As New DBOLE(workFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [PC] varchar(7), [RRNUMBER] varchar(10), [addType] varchar(1), " &
                       "[POBOXNUMBER] varchar(10), [STREETNUMBER] varchar(10), [STREETNAME] varchar(50), [SUITE] varchar(10), [Valid] varchar(1))")
            For Each row As String In rows
                db.Execute("INSERT INTO addlist ([PC], [RRNUMBER], [addType], [STREETNUMBER], [STREETNAME], [Valid]) VALUES (" & row & ")")
            Next
        End Using
        ImpFile.CloseADO()
        ImpFile.WorkName = workFile
        ImpFile.OpenADO()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim constants As Constants = modCustom.C
        Dim server As String = Environment.GetEnvironmentVariable("IADDRESS_SERVER")
        Using service As New HttpListener()
            service.Prefixes.Add("http://127.0.0.1:" & port & "/PCTargeting/")
            service.Start()
            Threading.Tasks.Task.Run(Sub()
                                         While True
                                             Dim ctx = service.GetContext()
                                             Dim bytes = Text.Encoding.UTF8.GetBytes(reply(ctx.Request.Url.AbsolutePath, Web.HttpUtility.ParseQueryString(New StreamReader(ctx.Request.InputStream).ReadToEnd())))
                                             ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                             ctx.Response.Close()
                                         End While
                                     End Sub)
            Environment.SetEnvironmentVariable("IADDRESS_SERVER", "http://127.0.0.1:" & port)
            modCustom.C = New Constants()
            iAddSettings.quietMode = True
            Try
                Dim list As MethodInfo = GetType(WebClientArray).Assembly.GetType("iAddress.modPCT").GetMethod("GetPOCIList", BindingFlags.NonPublic Or BindingFlags.Static)
                Dim result As String = Nothing
                Dim worker As New Threading.Thread(Sub() result = If(run Is Nothing, CStr(list.Invoke(Nothing, {Nothing, Nothing, New PCTInfo, choices, ""})), run(choices)))
                worker.IsBackground = True
                worker.Start()
                Assert.True(worker.Join(60000))
                Dim rs As ADODB.Recordset = ImpFile.DbTemp.OpenRecordSet("SELECT count(*) AS n FROM PCT_TEMP")
                stored = CInt(rs("n").Value)
                rs.Close()
                Return result
            Finally
                iAddSettings.quietMode = False
                modCustom.C = constants
                Environment.SetEnvironmentVariable("IADDRESS_SERVER", server)
                ImpFile.CloseADO()
                File.Delete(workFile)
            End Try
        End Using
    End Function

End Class
