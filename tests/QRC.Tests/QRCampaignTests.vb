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

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "qrc_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly dbPath As String
    Private ReadOnly server As New WebServices.StandInServer()
    Private ReadOnly requests As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(dir)
        dbPath = Path.Combine(dir, "job.accdb")
        Using cn As New SqliteConnection("Data Source=" & dbPath)
            cn.Open()
            Using cmd = cn.CreateCommand()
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
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", server.Url)
        ' The campaign calls post the signed-in user's credentials, kept in the registry at sign-in.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Flagship\iAddress\Registration").
            SetValue("loggedInKey", ("tester" & ChrW(0) & "secret").EncryptCipher())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Dispose()
    End Sub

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

        Dim id = ctl.RunAutomation(dbPath, 0, "SPRING", "example.org/offer", "src=[CITY]", True, "mail", folder)

        Assert.Equal(1, id)
        Assert.Contains(requests, Function(r) r.StartsWith("/Q/QRCreateCampaign?") AndAlso r.Contains("userDefinedID=SPRING") AndAlso r.Contains("user=tester"))
        Assert.Equal(3, Directory.GetFiles(folder, "mail*.png").Length)
        Dim stored = CStr(Scalar("SELECT QR_Code FROM ADDLIST WHERE iAddressID = 2"))
        Assert.StartsWith(server.Url & "/Q/Q?c=1&", stored)
        Assert.Contains("src%3dBOISE", stored)
        Using bmp As New Drawing.Bitmap(Path.Combine(folder, "mail00000002.png"))
            Dim reader As New ZXing.BarcodeReader()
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
        ctl.LoadQRCTable(dbPath, id)
        Assert.Equal(2L, Scalar("SELECT count(*) FROM QRResponse"))
        Assert.Equal(2L, Scalar("SELECT hitRate FROM QRResponse WHERE id = 3"))

        Dim reports As New List(Of QRReport) From {
            New QRReport With {.ReportName = "Full Response Rate", .ReportSQL = "select count(*) as cnt from QRResponse"}}
        ' The report goes to the work folder under the user's application data.
        Dim started = DateTime.Now.AddSeconds(-2)
        Using form As New FormQRCReports(), pic As New Windows.Forms.PictureBox()
            form.LoadQRCTable(dbPath)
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

    ' A page fetched as a phone's browser fetches the code's link.
    Private Shared Function Visit(url As String) As String
        Using wc As New WebClient()
            wc.Headers.Add("User-Agent", "Mozilla/5.0 (iPhone)")
            Return wc.DownloadString(url)
        End Using
    End Function

End Class
