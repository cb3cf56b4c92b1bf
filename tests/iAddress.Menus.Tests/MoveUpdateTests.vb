' Tests the Canadian move update from the service's reply pages through to the job's outputs. A
' loopback HttpListener serves scripted reply pages, which WebClientArray reads, writing each
' record's code into addlist through a prepared UPDATE. The View changes form and the transaction
' report are then checked against those codes. A second test exports prefilled NCOAupdate rows
' through the export form as Access and dBase files and reads them back. A third points
' AutoSetupNcoaProcessing at a server that fails page requests and checks that the run stops after
' one resend.
Imports System.IO
Imports System.Net
Imports iAddress
Imports Xunit

''' <summary>
''' The Canadian move update behind its service's subscription check: reply pages of the service
''' (served here) read by the program's client (WebClientArray of type NCOA and UpdateNCOA, as the CA
''' run joins them), then the job's View changes and transaction report; and the move results
''' exported as Access and dBase databases from the Move update menu.
''' </summary>
Public Class MoveUpdateTests
    Inherits MenuJob

    ''' <summary>
    ''' The job's address table; its NCOA column receives each record's code from the reply pages.
    ''' </summary>
    Private Const AddList As String = "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [NAME1] varchar(60), [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), [COUNTRY] varchar(20), [NCOA] varchar(4))"
    ''' <summary>
    ''' The move rows read by View changes and the export; the export test expects the first three
    ''' columns written to be the record's id, its code and its first new address line.
    ''' </summary>
    Private Const NcoaTable As String = "CREATE TABLE NCOAupdate ([Update] varchar(1), [IAddressID] integer, [NCOA] varchar(4), [Ncoa_add1] varchar(40), [Ncoa_add2] varchar(40), [Ncoa_City] varchar(40), [Ncoa_Prov] varchar(2), [Ncoa_PC] varchar(7), [Ncoa_Cntry] varchar(15), [ORIGADD] varchar(100), [CORRADD] varchar(100))"

    <Fact>
    Public Sub ReplyPagesFillTheChangesViewAndTheTransactionReport()
        Dim main = OpenJob("CA_DB", AddList, NcoaTable, "CREATE TABLE Save ([Idx] varchar(60), [Value] varchar(255))",
                           "INSERT INTO addlist ([NAME1], [ADD], [CITY], [PROV], [PC]) VALUES ('ANN LEE', '150 MAIN ST', 'OTTAWA', 'ON', 'K1A 0B1')",
                           "INSERT INTO addlist ([NAME1], [ADD], [CITY], [PROV], [PC]) VALUES ('BOB RAY', '12 KING ST', 'TORONTO', 'ON', 'M5V 2T6')",
                           "INSERT INTO addlist ([NAME1], [ADD], [CITY], [PROV], [PC]) VALUES ('CY DOE', '1 NOWHERE RD', 'REGINA', 'SK', 'S4P 9Z9')")
        ' The service: a page with a family move, then (its continuation) a nixie and a no-match.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        ' Binding port 0 lets the system pick a free loopback port, whose number the HttpListener
        ' prefix then names.
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim asked As New List(Of String)
        Using service As New HttpListener()
            service.Prefixes.Add("http://127.0.0.1:" & port & "/NCOA/")
            service.Start()
            Dim serve = Threading.Tasks.Task.Run(Sub()
                                                     ' A page's first line is the next continuation
                                                     ' number, or -1 on the last page; each further line
                                                     ' is tab-separated: record id, code, then the new
                                                     ' address fields. So page one moves record 1 to 77
                                                     ' BANK ST, K1P 5N2, and its "2" makes the second
                                                     ' request "jobID=7&continuation=2".
                                                     For Each page In {"2" & vbLf & "1" & vbTab & "UFY" & vbTab & vbTab & vbTab & "77 BANK ST" & vbTab & vbTab & "OTTAWA" & vbTab & "ON" & vbTab & "K1P 5N2" & vbTab & "CANADA",
                                                                       "-1" & vbLf & "2" & vbTab & "UN" & vbLf & "3" & vbTab & "NM"}
                                                         ' GetContext blocks until a request arrives; the
                                                         ' loop answers exactly two requests and then the
                                                         ' task ends.
                                                         Dim ctx = service.GetContext()
                                                         ' Each request body is kept so the continuation
                                                         ' request can be checked below.
                                                         asked.Add(New StreamReader(ctx.Request.InputStream).ReadToEnd())
                                                         Dim bytes = Text.Encoding.UTF8.GetBytes(page)
                                                         ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                                         ctx.Response.Close()
                                                     Next
                                                 End Sub)
            Dim url As String = "http://127.0.0.1:" & port & "/NCOA/NCOA"
            ' Filled by the client, one entry per record; the wait below stops at three.
            Dim results As New Dictionary(Of String, UpdateLineResult)
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE),
                  update = db.connection.CreateCommand(),
                  pages As New WebClientArray(1, WebClientArray.PROCESS_TYPE.NCOA)
                ' The command of the CA run: the job's code columns, then the record's id.
                update.CommandText = "UPDATE addlist SET [NCOA] = ? WHERE iAddressID = ?"
                ' The ? placeholders are positional, so the parameters must be added in
                ' SET-then-WHERE order; these values are only initial.
                update.Parameters.AddWithValue("NCOA", "")
                update.Parameters.AddWithValue("iAddressID", 0)
                ' The last argument is the prefix that the continuation request carries before its
                ' page number.
                pages.WaitResult(url, "jobID=7&batch=1&records=1", Nothing, update, results, "jobID=7")
                ' Polls for up to 30 seconds, letting the client finish outstanding requests and
                ' process their pages.
                Dim until As Date = Now.AddSeconds(30)
                While results.Count < 3 AndAlso Now < until
                    pages.RequestsStillExecuting(url, Nothing, update, results, "jobID=7")
                    Threading.Thread.Sleep(50)
                End While
            End Using
            ' Both pages must have been served within 5 seconds.
            Assert.True(serve.Wait(5000))
        End Using
        Assert.Equal("jobID=7&continuation=2", asked(1))
        ' Codes in id order: family move, nixie, no-match.
        Assert.Equal({"UFY", "UN", "NM"}, Rows("SELECT [NCOA] FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))

        ' View changes lists the move with its new address.
        Dim listed As DataTable = Nothing
        ' The grid's table is captured and the form closed, so the Click can return.
        Script = Function(f)
                     Dim view = TryCast(f, FormNCOAview2)
                     If view Is Nothing Then Return False
                     listed = DirectCast(view.ncoaGrid.DataSource, DataTable)
                     view.Close()
                     Return True
                 End Function
        Click(main.mnuMoveUpdateview)
        ' Only record 1 is expected, with its new street and postal code.
        Assert.Equal("1|77 BANK ST|K1P 5N2", String.Join(" ; ", listed.Rows.Cast(Of DataRow).Select(Function(r) r("IAddressID").ToString() & "|" & r("Ncoa_add1").ToString() & "|" & r("Ncoa_PC").ToString())))

        ' The transaction report counts the unapplied move, the nixie and the no-match.
        ImpFile.hasNCOA = True
        InitAutomation()
        Click(main.mnuMoveUpdateReportsTransaction)
        Dim report As String
        ' The report's PDF is the last file queued for deletion; -layout keeps its columns on one
        ' line, so the patterns below allow any run of spaces between counts.
        Using pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & CStr(FilesToBeDeleted(FilesToBeDeleted.Count - 1)) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            report = pdftotext.StandardOutput.ReadToEnd()
        End Using
        Assert.Matches("Family Match +0 +1 +0 +1", report)
        Assert.Matches("Nixies +1 +0 +1", report)
        Assert.Matches("Non-Matched +0 +1", report)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ExportAsAccessAndDBaseWritesTheMoves()
        Dim main = OpenJob("CA_DB", AddList, NcoaTable,
                           "INSERT INTO NCOAupdate VALUES ('Y', 1, 'UFY', '77 BANK ST', '', 'OTTAWA', 'ON', 'K1P 5N2', 'CANADA', '150 MAIN ST', '150 MAIN ST')",
                           "INSERT INTO NCOAupdate VALUES ('Y', 2, 'UN', '', '', '', '', '', '', '12 KING ST', '12 KING ST')")
        ' The same export runs once for each database type the form offers.
        For Each type In {"Access 2000", "DBase III"}
            Dim target As String = Path.Combine(Root, If(type = "Access 2000", "moves.mdb", "moves.dbf"))
            ' Queued as the answer to the file dialog the export opens.
            Paths.Enqueue(target)
            Dim started As Boolean = False
            Script = Function(f)
                         Dim export = TryCast(f, FormNCOAexport2)
                         ' Returns True for the export form without acting again after the first
                         ' time, and False for any other window.
                         If export Is Nothing OrElse started Then Return export IsNot Nothing
                         started = True
                         export.DBType.SelectedItem = type
                         ' BeginInvoke runs the click after Script has returned, not from inside
                         ' the handler that found the form.
                         export.BeginInvoke(New Action(AddressOf export.cmdExport.PerformClick))
                         Return True
                     End Function
            Click(main.mnuMoveUpdateExportDatabase)
            Dim written As DataTable
            If type = "Access 2000" Then
                written = Rows("SELECT * FROM addlist", target)
            Else
                ' dBase is opened on the folder, and the table is named after the file, moves.
                Using dbf As New DBOLE(Root, DBOLE.DatabaseTypeEnum.DBase3, DBOLE.OpenModeEnum.READ)
                    written = dbf.GetDataTable("SELECT * FROM [moves]")
                End Using
            End If
            ' Both moves are written; record 2, a nixie, has no new address.
            Assert.Equal("1|UFY|77 BANK ST ; 2|UN|", String.Join(" ; ", written.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString() & "|" & r(1).ToString() & "|" & r(2).ToString())))
        Next
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' The CA run (AutoSetupNcoaProcessing) against a service that opens the job and then fails the
    ''' records' page: the page is sent once more, and when that fails too the run stops with the
    ''' failure in its message instead of resending the page without end.
    ''' </summary>
    <Fact>
    Public Sub APageThatFailsAgainEndsTheRunWithItsError()
        ' No NcoaTable here: this run only has to reach its page requests.
        OpenJob("CA_DB", AddList, "CREATE TABLE Save ([Idx] varchar(60), [Value] varchar(255))",
                "INSERT INTO addlist ([NAME1], [ADD], [CITY], [PROV], [PC]) VALUES ('ANN LEE', '150 MAIN ST', 'OTTAWA', 'ON', 'K1A 0B1')")
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' Counts only page requests, those whose path ends in /NCOA; other requests get "7", the
        ' job's number.
        Dim pages As Integer = 0
        Dim shown As String = ""
        Using service As New HttpListener()
            service.Prefixes.Add("http://127.0.0.1:" & port & "/NCOA/")
            service.Start()
            ' The job opens (its number), each page request fails, the third one would be the last page.
            Dim serve = Threading.Tasks.Task.Run(Sub()
                                                     Try
                                                         Do
                                                             Dim ctx = service.GetContext()
                                                             Dim reply As String = "7"
                                                             If ctx.Request.Url.AbsolutePath.EndsWith("/NCOA") Then
                                                                 pages += 1
                                                                 reply = "-1" & vbLf & "1" & vbTab & "NM"
                                                                 ' The first two page requests return status 500; the
                                                                 ' third would succeed with the last page, so a count
                                                                 ' of exactly 2 shows the run stopped after one
                                                                 ' resend.
                                                                 If pages <= 2 Then ctx.Response.StatusCode = 500
                                                             End If
                                                             Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
                                                             ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                                             ctx.Response.Close()
                                                         Loop
                                                     Catch ex As HttpListenerException
                                                     Catch ex As ObjectDisposedException
                                                     End Try
                                                 End Sub)
            ' Sends the run's requests to the local listener; it is cleared in the Finally so
            ' later tests are not affected.
            ncoaServerOverride = "127.0.0.1:" & port
            ' The run's message is read; any other window that the run opens is closed.
            Script = Function(f)
                         ' The information form's message is kept before it is closed like every
                         ' other window.
                         Dim info = TryCast(f, FormNCOAinformation)
                         If info IsNot Nothing Then shown = info.rtbMessage.Text
                         f.Close()
                         Return True
                     End Function
            Try
                Answering(Sub() AutoSetupNcoaProcessing(New NcoaNameInfo, True, False, False, 0, "menujob", "", "", "", "N", "", ""))
            Finally
                ncoaServerOverride = ""
                service.Stop()
            End Try
        End Using
        ' The failed page was sent twice: once, then one resend.
        Assert.Equal(2, pages)
        Assert.Contains("FAILED", shown)
    End Sub

End Class
