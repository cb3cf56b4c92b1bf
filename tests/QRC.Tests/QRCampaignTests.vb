' Runs QR campaign jobs through QRC.Controller from start to finish. Each test instance gets a
' temp folder with a three-row SQLite job at the .accdb path. It also gets a local web server
' whose URL goes into IADDRESS_SERVER, and a sign-in value in the registry. The server's Received
' event collects the request paths, which the tests then inspect. Campaigns are created with
' RunAutomation, their links are fetched like a phone's scan, and LoadQRCTable pulls the hits into
' QRResponse. Tests that open modal windows drive them with a WinForms timer that clicks buttons
' and answers message boxes. xUnit builds a new instance for each test, so the constructor and
' Dispose run around every test.
Imports System.IO
Imports System.Net
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The QR campaign jobs as the program runs them through QRC.Controller, on a small job database
''' (an SQLite file at the .accdb path, as the OleDb stand-in reads it) and against the program's
''' web-services stand-in (stubs/WebServices) on 127.0.0.1, reached through the IADDRESS_SERVER setting.
''' </summary>
Public Class QRCampaignTests
    Implements IDisposable

    ''' <summary>
    ''' The folder is per instance, so every test starts from a fresh job database.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "qrc_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly dbPath As String
    Private ReadOnly server As New WebServices.StandInServer()
    ''' <summary>
    ''' The list is filled from the server's event handler, which may run on another thread. For
    ''' this reason both adding to it here and the test's reads share the lock below.
    ''' </summary>
    Private ReadOnly requests As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(dir)
        dbPath = Path.Combine(dir, "job.accdb")
        Using cn As New SqliteConnection("Data Source=" & dbPath)
            cn.Open()
            Using cmd = cn.CreateCommand()
                ' Three records make the denominator the reports show, as in "Responded: 2 of 3".
                ' Record 2's city, BOISE, is the one the link check looks for.
                cmd.CommandText = "CREATE TABLE ADDLIST (iAddressID INTEGER, NAME1 TEXT, CITY TEXT);" &
                    "INSERT INTO ADDLIST VALUES (1, 'ANN LEE', 'DENVER');" &
                    "INSERT INTO ADDLIST VALUES (2, 'BOB KAY', 'BOISE');" &
                    "INSERT INTO ADDLIST VALUES (3, 'CY DOE', 'TULSA');"
                cmd.ExecuteNonQuery()
            End Using
        End Using
        AddHandler server.Received, Sub(r)
                                        SyncLock requests
                                            requests.Add(r)
                                        End SyncLock
                                    End Sub
        server.Start(0)
        ' The variable is set before any test builds its Controller, so the campaign calls go to
        ' the local server.
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", server.Url)
        ' The campaign calls post the signed-in user's credentials, kept in the registry at sign-in.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Flagship\iAddress\Registration").
            SetValue("loggedInKey", ("tester" & ChrW(0) & "secret").EncryptCipher())
    End Sub

    ''' <summary>
    ''' Disposes the server that this test instance created.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        server.Dispose()
    End Sub

    ''' <summary>
    ''' Each call opens its own connection and returns the first column of the first row. It also
    ''' runs UPDATE and INSERT statements, where the result is ignored. SQLite returns counts as
    ''' Int64, which is why the asserts compare against 2L.
    ''' </summary>
    Private Function Scalar(sql As String) As Object
        Using cn As New SqliteConnection("Data Source=" & dbPath)
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    <Fact>
    Public Sub CampaignWritesOneQRCodePerRecordThatDecodesToItsLink()
        Dim ctl As New Controller()
        Dim folder = Path.Combine(dir, "codes")
        Directory.CreateDirectory(folder)

        ' The bracketed field in "src=[CITY]" is filled from each record's CITY column.
        Dim id = ctl.RunAutomation(dbPath, 0, "SPRING", "example.org/offer", "src=[CITY]", True, "mail", folder)

        Assert.Equal(1, id)
        Assert.Contains(requests, Function(r) r.StartsWith("/Q/QRCreateCampaign?") AndAlso r.Contains("userDefinedID=SPRING") AndAlso r.Contains("user=tester"))
        ' There is one PNG per ADDLIST row, named with the prefix and the ID zero-padded to eight
        ' digits. ID 2 becomes mail00000002.png.
        Assert.Equal(3, Directory.GetFiles(folder, "mail*.png").Length)
        Dim stored = CStr(Scalar("SELECT QR_Code FROM ADDLIST WHERE iAddressID = 2"))
        Assert.StartsWith(server.Url & "/Q/Q?c=1&", stored)
        ' The '=' of src=BOISE appears encoded as %3d inside the stored link.
        Assert.Contains("src%3dBOISE", stored)
        Using bmp As New Drawing.Bitmap(Path.Combine(folder, "mail00000002.png"))
            Dim reader As New ZXing.BarcodeReader()
            ' ZXing decodes the image, so the PNG must hold exactly the link stored in the
            ' database.
            Assert.Equal(stored, reader.Decode(bmp).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CampaignReportPdfHoldsTheCampaignRows()
        Dim ctl As New Controller()
        Dim id = ctl.RunAutomation(dbPath, 0, "FALL", "example.org/fall", "", False, "", "")
        ' Two of the three codes scanned, one of them twice.
        For Each u In {1, 3, 3}
            Visit(CStr(Scalar("SELECT QR_Code FROM ADDLIST WHERE iAddressID = " & u)))
        Next
        ' The hits are gathered with one QRResponse row per responding record, and hitRate counts
        ' the repeats. The visits to 1, 3 and 3 give 2 rows, with a hitRate of 2 for record 3.
        ctl.LoadQRCTable(dbPath, id)
        Assert.Equal(2L, Scalar("SELECT count(*) FROM QRResponse"))
        Assert.Equal(2L, Scalar("SELECT hitRate FROM QRResponse WHERE id = 3"))

        Dim reports As New List(Of QRReport) From {
            New QRReport With {.ReportName = "Full Response Rate", .ReportSQL = "select count(*) as cnt from QRResponse"}}
        ' The report goes to the work folder under the user's application data.
        Dim started = DateTime.Now.AddSeconds(-2)
        Using form As New FormQRCReports(), pic As New Windows.Forms.PictureBox()
            form.LoadQRCTable(dbPath)
            ' The 3 matches the three ADDLIST rows behind the expected text "Responded: 2 of 3".
            modQRCReport.DoPrintQRToPDF(dbPath, form, 3, reports, pic)
        End Using

        Dim pdf = Directory.GetFiles(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "iAddress"), "QRReport*.pdf", SearchOption.AllDirectories).
            Where(Function(f) File.GetLastWriteTime(f) >= started).Single()
        Using doc = UglyToad.PdfPig.PdfDocument.Open(pdf)
            Dim text = String.Join(" ", doc.GetPages().Select(Function(p) p.Text))
            Assert.Contains("Full Response Rate", text)
            Assert.Contains("Responded: 2 of 3", text)
        End Using
    End Sub

    <Fact>
    Public Sub SavingACampaignsReportsKeepsTheOtherCampaignsReports()
        Dim ctl As New Controller()
        Dim id = ctl.RunAutomation(dbPath, 0, "WINTER", "example.org/winter", "", False, "", "")
        Visit(CStr(Scalar("SELECT QR_Code FROM ADDLIST WHERE iAddressID = 1")))
        ctl.LoadQRCTable(dbPath, id)
        ' Another campaign of the same job has its own saved report.
        Scalar("INSERT INTO QRReports (CampaignID, ReportOrder, ReportName, ReportSQL, MakePieChart) VALUES (" & (id + 1) & ", 0, 'Hits', 'select count(*) as cnt from QRResponse', 1)")

        ' The user views this campaign's reports, opens Add Report, presses OK, then closes.
        Dim stage = 0
        ' A WinForms timer ticks on the UI thread while the modal windows pump messages, so it can
        ' act on them. stage moves from 0 to 3, one step per button clicked.
        Using ticks As New Timer With {.Interval = 200}
            AddHandler ticks.Tick, Sub()
                                       ' The open forms are copied first, because a click can open
                                       ' or close forms while the loop is running.
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Not f.Visible Then Continue For
                                           Dim button As String = Nothing
                                           If f.GetType.Name = "MessageBoxForm" Then
                                               ' Message boxes are accepted whenever they appear,
                                               ' and they do not move stage.
                                               f.AcceptButton.PerformClick()
                                           ElseIf stage = 0 AndAlso f.GetType.Name = "FormQRCReports" Then
                                               button = "cmdReportAdd"
                                           ElseIf stage = 1 AndAlso f.GetType.Name = "FormQRAddReport" Then
                                               button = "cmdOK"
                                           ElseIf stage = 2 AndAlso f.GetType.Name = "FormQRCReports" Then
                                               button = "cmdClose"
                                           End If
                                           If button IsNot Nothing Then
                                               stage += 1
                                               ' Clicked after this tick returns, so the timer goes on answering the dialog it opens.
                                               f.BeginInvoke(New Action(AddressOf DirectCast(f.Controls.Find(button, True)(0), Button).PerformClick))
                                               ' Only one button is clicked per tick, so the window
                                               ' that opens is handled on a later tick.
                                               Return
                                           End If
                                       Next
                                   End Sub
            ticks.Start()
            ' The test relies on ViewReports returning once cmdClose has closed the reports
            ' window.
            ctl.ViewReports(dbPath, id)
        End Using

        Assert.Equal(3, stage)
        ' After OK, this campaign holds exactly one saved report.
        Assert.Equal(1L, Scalar("SELECT count(*) FROM QRReports WHERE CampaignID = " & id))
        ' The other campaign's "Hits" report must survive this campaign's save.
        Assert.Equal("Hits", Scalar("SELECT ReportName FROM QRReports WHERE CampaignID = " & (id + 1)))
    End Sub

    <Fact>
    Public Sub CampaignReportCsvKeepsANameWithQuotesInItsColumn()
        ' The record 1 name gets embedded double quotes. Inside the single-quoted SQL literal they
        ' are plain characters.
        Scalar("UPDATE ADDLIST SET NAME1 = 'ANN ""ANNIE"" LEE' WHERE iAddressID = 1")
        Dim ctl As New Controller()
        Dim id = ctl.RunAutomation(dbPath, 0, "SUMMER", "example.org/summer", "", False, "", "")
        Visit(CStr(Scalar("SELECT QR_Code FROM ADDLIST WHERE iAddressID = 1")))
        ctl.LoadQRCTable(dbPath, id)
        ' Responses counted by name and city.
        Dim reports As New List(Of QRReport) From {
            New QRReport With {.ReportName = "By name", .ReportSQL = "SELECT count(*) as cnt, a.NAME1, a.CITY FROM addlist a, QRResponse q WHERE a.iAddressID = q.id GROUP BY a.NAME1, a.CITY"}}
        Dim csv = Path.Combine(dir, "report.csv")

        ' "Report export complete" is answered with OK.
        Using ticks As New Timer With {.Interval = 200}
            ' The timer only accepts message boxes, such as the export-complete notice, so the
            ' export call can return.
            AddHandler ticks.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.Visible AndAlso f.GetType.Name = "MessageBoxForm" Then f.AcceptButton.PerformClick()
                                       Next
                                   End Sub
            ticks.Start()
            modQRCReport.DoPrintQRToCSV(dbPath, 1, csv, 3, reports)
        End Using

        ' With quoted fields enabled the parser undoes the CSV quote doubling. The first
        ' ReadFields skips the header row.
        Using parser As New FileIO.TextFieldParser(csv) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}
            parser.ReadFields()
            Assert.Equal({"1", "100%", "ANN ""ANNIE"" LEE", "DENVER"}, parser.ReadFields())
        End Using
    End Sub

    <Fact>
    Public Sub CampaignSearchPostsTheIDToTheCampaignService()
        ' The component is entered through its Controller, which reads the service settings.
        Dim ctl As New Controller()
        ' The user types an ID into the search window and presses Search.
        Dim search = DirectCast(Activator.CreateInstance(GetType(Controller).Assembly.GetType("QRC.FormQRSearch")), Form)
        ' The flag makes sure the ID is typed and Search is pressed only once, even though the
        ' timer keeps ticking.
        Dim pressed = False
        Using ticks As New Timer With {.Interval = 200}
            AddHandler ticks.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.Visible AndAlso f.GetType.Name = "MessageBoxForm" Then
                                               f.AcceptButton.PerformClick()
                                           ElseIf f Is search AndAlso f.Visible AndAlso Not pressed Then
                                               pressed = True
                                               f.Controls.Find("txtUserDefinedID", True)(0).Text = "SPRING"
                                               ' The click is posted to run after the tick, so the
                                               ' timer can still answer any message box the search
                                               ' raises.
                                               f.BeginInvoke(New Action(AddressOf DirectCast(f.Controls.Find("cmdSearch", True)(0), Button).PerformClick))
                                           End If
                                       Next
                                   End Sub
            ticks.Start()
            ' openSearch is invoked through reflection with Nothing as its one argument. It shows
            ' the window that the timer then fills in.
            search.GetType.GetMethod("openSearch").Invoke(search, {Nothing})
        End Using

        Assert.Contains(requests, Function(r) r.StartsWith("/Q/QRCampaignIDLookup?") AndAlso r.Contains("userDefinedID=SPRING"))
    End Sub

    ' A page fetched as a phone's browser fetches the code's link.
    Private Shared Function Visit(url As String) As String
        Using wc As New WebClient()
            wc.Headers.Add("User-Agent", "Mozilla/5.0 (iPhone)")
            ' DownloadString throws on an error status, so a broken link fails the test at this
            ' point.
            Return wc.DownloadString(url)
        End Using
    End Function

    <Fact>
    Public Sub AGetRequestCarriesValuesWithAnAmpersandSpacesAndAHashWhole()
        Dim wc As New WebClientEx()
        ' GetMethod is a non-public instance method, so it is reached through reflection with
        ' these binding flags.
        Dim getMethod = GetType(WebClientEx).GetMethod("GetMethod", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The values hold characters that break an unescaped query string: '&' would split a
        ' parameter, and '#' would begin a fragment that is never sent.
        wc.AddParameters({"user=tester", "userDefinedID=FALL & WINTER #2", "urlLink=example.org"})
        ' The first call creates the campaign, and the server's reply is taken as its ID.
        Dim id = CStr(getMethod.Invoke(wc, {server.Url & "/Q", "QRCreateCampaign", wc.GetParameters, True}))
        wc.ClearParameters()
        wc.AddParameters({"campaignID=" & id})
        ' The reply joins the stored ID and link with "|". Getting the full text back shows that
        ' every character of the value arrived.
        Assert.Equal("FALL & WINTER #2|example.org", getMethod.Invoke(wc, {server.Url & "/Q", "QRCampaignInfo", wc.GetParameters, True}))
    End Sub

End Class
