' Builds a throwaway SQLite job database in a fresh temp folder, then passes USPrint the XML job
' words that point at it along with a target PDF path. PdfPig then reads the PDF text back so the
' tests can check what was printed. Words embeds dbPath, so the constructor must run first. xUnit
' makes a new instance for each test, so each test gets its own folder, which Dispose removes. The
' label forms database is created under the application data folder and is left in place.
Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The US label jobs as the program runs them through lormeza.USPrint, on the words that it sends
''' (006 USLabelOptions.ToXML) and a small sorted US job: two trays on one pallet, one package
''' with an IMpb tracking number.
''' </summary>
Public Class USPrintTests
    Implements IDisposable

    ''' <summary>
    ''' The "N" format gives 32 hex digits with no hyphens, so each instance gets a distinct folder
    ''' name.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "lormeza_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly dbPath As String

    Public Sub New()
        Directory.CreateDirectory(dir)
        dbPath = Path.Combine(dir, "job.pjf64")
        ' Both trays sit on pallet 1, and the pallet's 240 presort pieces equal the trays' 150 +
        ' 90; the one address row carries a 22-digit tracking barcode.
        Run(dbPath, "CREATE TABLE Job_Sort_Details (MailClass TEXT, Presort_Automation TEXT, OriginCity TEXT, OriginState TEXT);" &
            "INSERT INTO Job_Sort_Details VALUES ('100', 'AUTOMATION', 'DENVER', 'CO');" &
            "CREATE TABLE TRAY (Pallet_ID INTEGER, TRAY_NUM INTEGER, Order_Report INTEGER, CONTAINER_TYPE TEXT, TRAY_LINE1 TEXT, CIN_Verbiage TEXT," &
            " PRESORT_PIECES INTEGER, BUNDLES_PER_TRAY INTEGER, PKG_DEST TEXT, Automation_or_Presort TEXT, Barcode TEXT);" &
            "INSERT INTO TRAY VALUES (1, 1, 1, 'T', 'DENVER CO 802', 'FCM LTR 5D BC', 150, 0, '80202', 'AUTOMATION', '80202123100123456789');" &
            "INSERT INTO TRAY VALUES (1, 2, 2, 'T', 'BOISE ID 837', 'FCM LTR 3D BC', 90, 0, '83702', 'AUTOMATION', '83702123100123456790');" &
            "CREATE TABLE ADDLIST (iAddressID INTEGER, listorder INTEGER, NAME1 TEXT, [ADD] TEXT, ADD2 TEXT, CITY TEXT, STATE TEXT, ZIP TEXT, ZIP_4 TEXT," &
            " CARRIER_ROUTE TEXT, BARCODE TEXT, BAGBUN TEXT, ZONE TEXT);" &
            "INSERT INTO ADDLIST VALUES (1, 1, 'ANN LEE', '1 MAIN ST', '', 'DENVER', 'CO', '80202', '1234', 'C001', '9205590123456789012345', '', '1');" &
            "CREATE TABLE Pallet (Pallet_ID INTEGER, Pallet_line1 TEXT, Pallet_line2 TEXT, Pallet_Level TEXT, Pallet_Dest TEXT, PRESORT_PIECES INTEGER, Barcode TEXT, sortNumber INTEGER);" &
            "INSERT INTO Pallet VALUES (1, 'NDC DENVER CO 80266 X', 'FCM LTR MACH', 'NDC', 'NDC', 240, '', 1);" &
            "CREATE TABLE BUNDLE (Pallet_ID INTEGER, TRAY_NUM INTEGER, BundleNum INTEGER);" &
            "CREATE TABLE SubSortDetails (sortNumber INTEGER, EntryLevel TEXT, EntryZip TEXT, EntryFacility TEXT);" &
            "INSERT INTO SubSortDetails VALUES (1, 'NONE', '', '');")
        ' The package label layouts come from the label forms database in the program's data folder.
        Dim data = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "iAddress", "data")
        ' This folder lies outside dir, so Dispose never deletes it; IF NOT EXISTS lets later runs
        ' reuse the file, and both tables start empty.
        Directory.CreateDirectory(data)
        Run(Path.Combine(data, "LaserForms.mdb"), "CREATE TABLE IF NOT EXISTS Custom (ID INTEGER, AveryProductCategory TEXT, ProductDesc TEXT);" &
            "CREATE TABLE IF NOT EXISTS US_Labels (ID INTEGER, UniqueProductID TEXT, ProductDesc TEXT, Product_Height DOUBLE, Product_Width DOUBLE);")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Any failure, such as a file still held open, is swallowed so cleanup cannot fail a
            ' test.
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The whole semicolon-separated script goes through one command, and opening the connection
    ''' creates the database file if it is not there.
    ''' </summary>
    Private Shared Sub Run(db As String, sql As String)
        Using cn As New SqliteConnection("Data Source=" & db)
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The words in the form the program writes them (006 USLabelOptions.ToXML).</summary>
    Private Function Words(pdf As String) As String
        ' MailClass 100 and the origin match the single Job_Sort_Details row.
        Dim sort As New USSortOptions With {.MailClass = 100, .OrigCity = "DENVER", .OrigState = "CO"}
        ' Paths are percent-encoded, e.g. "C:\a" becomes "C%3A%5Ca", and all label sizes and
        ' ranges are zero.
        Return "<?xml version=""1.0""?>" & vbCrLf & "<main>" & vbCrLf &
            "<DATABASE>" & vbCrLf & "<DATABASE1>" & Uri.EscapeDataString(dbPath) & "</DATABASE1>" & vbCrLf &
            "<JOBNAME>SPRINGJOB</JOBNAME>" & vbCrLf & "<INPUT_FILE>list.csv</INPUT_FILE>" & vbCrLf &
            "<PDFFILENAME>" & Uri.EscapeDataString(pdf) & "</PDFFILENAME>" & vbCrLf & "<ZEBRANAME></ZEBRANAME>" & vbCrLf & "</DATABASE>" & vbCrLf &
            "<LABELINFO>" & vbCrLf & "<LABELWIDTH>0</LABELWIDTH>" & vbCrLf & "<LABELHEIGHT>0</LABELHEIGHT>" & vbCrLf &
            "<LABELSTART>0</LABELSTART>" & vbCrLf & "<LABELEND>0</LABELEND>" & vbCrLf & "<PAGESIZE>1</PAGESIZE>" & vbCrLf & "</LABELINFO>" & vbCrLf &
            sort.ToXml(False) & New EFileOptions().ToXml() & "</main>"
    End Function

    Private Shared Function PdfText(pdf As String) As String
        Using doc = UglyToad.PdfPig.PdfDocument.Open(pdf)
            ' Page texts are joined with spaces so a search can cover every page at once.
            Return String.Join(" ", doc.GetPages().Select(Function(p) p.Text))
        End Using
    End Function

    <Fact>
    Public Sub TrayLabelsComeOutForEachTray()
        Dim pdf = Path.Combine(dir, "trays.pdf")
        ' An empty return string counts as success here.
        Assert.Equal("", New USPrint().PrintTrayLabel(Words(pdf), True))
        Dim text = PdfText(pdf)
        Assert.Contains("DENVER CO 802", text)
        Assert.Contains("BOISE ID 837", text)
        Assert.Contains("80202123100123456789", text)
    End Sub

    <Fact>
    Public Sub PackageLabelCarriesTheAddressAndItsIMpb()
        Dim pdf = Path.Combine(dir, "packages.pdf")
        Assert.Equal("", New USPrint().PrintPackageLabel(Words(pdf), True))
        Dim text = PdfText(pdf)
        Assert.Contains("ANN LEE", text)
        ' The 22-digit tracking number is expected in groups of four, with the last group holding
        ' two digits.
        Assert.Contains("9205 5901 2345 6789 0123 45", text)
    End Sub

    <Fact>
    Public Sub PackageLabelsStopAtTheLabelEndOfALabelInfoGroupWithOneChild()
        ' A second address with listorder 2 is added, which only this test's instance sees.
        Run(dbPath, "INSERT INTO ADDLIST VALUES (2, 2, 'BOB RAY', '2 OAK ST', '', 'DENVER', 'CO', '80203', '5678', 'C002', '9205590123456789012352', '', '1');")
        Dim pdf = Path.Combine(dir, "first.pdf")
        Dim w = Words(pdf)
        ' The whole LABELINFO block is replaced by one holding only LABELEND 1, so only the first
        ' address should print.
        w = w.Substring(0, w.IndexOf("<LABELINFO>")) & "<LABELINFO><LABELEND>1</LABELEND></LABELINFO>" & w.Substring(w.IndexOf("</LABELINFO>") + "</LABELINFO>".Length)
        Assert.Equal("", New USPrint().PrintPackageLabel(w, True))
        Dim text = PdfText(pdf)
        Assert.Contains("ANN LEE", text)
        Assert.DoesNotContain("BOB RAY", text)
    End Sub

    <Fact>
    Public Sub PalletLabelsNameThePdfAndHoldThePallet()
        Dim pdf = Path.Combine(dir, "pallets.pdf")
        ' Pallet printing returns the PDF path rather than an empty string; with one pallet the
        ' label reads 1/1.
        Assert.Equal(pdf, New USPrint().PrintPalletLabel(Words(pdf), 5S, True))
        Dim text = PdfText(pdf)
        Assert.Contains("FCM LTR MACH", text)
        Assert.Contains("Pallet: 1/1", text)
    End Sub

    <Fact>
    Public Sub EncodeIMpbGivesCode128CharactersWithTheCheckCharacter()
        Dim bars = New USPrint().EncodeIMpb("80202", "9205590123456789012345")
        ' Start B, FNC1, "42080202" as 4 digit pairs, FNC1, 11 pairs, check, stop.
        Assert.Equal(20, bars.Length)
        ' Splits a digit string into two-digit values; integer division drops an odd trailing
        ' digit.
        Dim pairs = Function(digits As String) Enumerable.Range(0, digits.Length \ 2).Select(Function(i) CInt(digits.Substring(2 * i, 2)))
        Dim values = {102}.Concat(pairs("42080202")).Concat({102}).Concat(pairs("9205590123456789012345")).ToList()
        ' The sum starts at 105, weights each value by its position from 1, and takes the result
        ' mod 103; here it is 6228 mod 103 = 48.
        Dim check = (105 + values.Select(Function(v, k) v * (k + 1)).Sum()) Mod 103
        ' Values 0 map to Chr(194), 1 to 94 map to value+32, and 95 and up map to value+100, so 48
        ' gives "P".
        Dim expected = If(check >= 95, Chr(check + 100), If(check = 0, Chr(194), Chr(check + 32)))
        Assert.Equal(expected, bars.Substring(18, 1))
        Assert.Equal(Chr(206), bars.Substring(19, 1))
        ' Too short a ZIP and tracking number give an empty string instead of bars.
        Assert.Equal("", New USPrint().EncodeIMpb("8020", "92055901"))
    End Sub

End Class
