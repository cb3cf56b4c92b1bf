Imports System.IO
Imports System.Net
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The QR campaign jobs as the program runs them through QRC.Controller, on a small job database
''' (an SQLite file at the .accdb path, as the OleDb stand-in reads it) and against a stand-in of
''' the QR service on 127.0.0.1, reached through the IADDRESS_SERVER setting.
''' </summary>
Public Class QRCampaignTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "qrc_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly dbPath As String
    Private ReadOnly service As New QRServiceStandIn()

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
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", service.Server)
        ' The campaign calls post the signed-in user's credentials, kept in the registry at sign-in.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Flagship\iAddress\Registration").
            SetValue("loggedInKey", ("tester" & ChrW(0) & "secret").EncryptCipher())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        service.Dispose()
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

        Assert.Equal(4242, id)
        Assert.Contains("userDefinedID=SPRING", service.Requests("QRCreateCampaign"))
        Assert.Equal(3, Directory.GetFiles(folder, "mail*.png").Length)
        Dim stored = CStr(Scalar("SELECT QR_Code FROM ADDLIST WHERE iAddressID = 2"))
        Assert.StartsWith(service.Url & "/Q?c=", stored)
        Assert.Contains("src%3dBOISE", stored)
        Using bmp As New Drawing.Bitmap(Path.Combine(folder, "mail00000002.png"))
            Dim reader As New ZXing.BarcodeReader()
            Assert.Equal(stored, reader.Decode(bmp).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CampaignReportPdfHoldsTheCampaignRows()
        Dim ctl As New Controller()
        ctl.LoadQRCTable(dbPath, 4242)
        Assert.Equal(2L, Scalar("SELECT count(*) FROM QRResponse"))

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

    ''' <summary>
    ''' Stand-in of the QR campaign service: a new campaign gets id 4242, a report gives two
    ''' responses in the "id,hits,'date','device'|" form that the code parses.
    ''' </summary>
    Private Class QRServiceStandIn
        Implements IDisposable
        Private ReadOnly listener As New HttpListener()
        Public ReadOnly Requests As New Dictionary(Of String, String)
        Public ReadOnly Server As String
        Public ReadOnly Url As String

        Public Sub New()
            Dim port = New Random().Next(20000, 40000)
            Server = "http://127.0.0.1:" & port
            Url = Server & "/Q"
            listener.Prefixes.Add(Url & "/")
            listener.Start()
            listener.BeginGetContext(AddressOf Answer, Nothing)
        End Sub

        Private Sub Answer(ar As IAsyncResult)
            If Not listener.IsListening Then Return
            Dim ctx = listener.EndGetContext(ar)
            listener.BeginGetContext(AddressOf Answer, Nothing)
            Dim servlet = ctx.Request.Url.Segments.Last()
            Using sr As New StreamReader(ctx.Request.InputStream)
                Requests(servlet) = WebUtility.UrlDecode(sr.ReadToEnd())
            End Using
            Dim reply = If(servlet = "QRCreateCampaign", "4242", If(servlet = "QRCReport", "1,3,'2026-01-05','iPhone'|2,1,'2026-01-06','Android'|", ""))
            Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

End Class
