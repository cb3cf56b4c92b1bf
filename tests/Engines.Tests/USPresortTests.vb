Imports System.IO
Imports System.IO.Compression
Imports Xunit
Imports iAddress

''' <summary>
''' The program's US presort (006 USSort.DoUSSort) on a small job database, through the USPaveCLI stand-in and on to
''' 011's reports (USSortRep.Doit); it checks the sort results that the program writes back into the job and the
''' qualification report, the Mail.dat container summary and the postage statement.
''' </summary>
Public Class USPresortTests

    <Fact>
    Public Sub USSortGroupsPiecesByZipIntoBundlesAndTraysWritesTheResultsBackAndReports()
        Dim zips = {"12345", "54321", "12345", "12345", "54321", "12399", "54321"}
        Dim work = NewJob("create table addlist(iAddressID integer, NAME text, [ADD] text, CITY text, STATE text, ZIP text, ZIP_4 text, DELIVERY_POINT text, CARRIER_ROUTE text, ELOT text, WALK text, BARCODE text, USPS_IMB_SERIAL text, ListOrder integer, PALLET integer, TRAY_NUM integer, BundleNum integer, QUALID integer, BAGBUN text, bundleSortNumber integer, containerSortNumber integer, RATE_CODE text, Rate_Code_Entry_Point text, Rate_Level text, Price double, Piece_Price double, Pound_Price double, Zone text, OEL text, Keyline text, JobDetailsID integer, US_WEIGHT_OZ double, US_THICKNESS_IN double)",
                          zips.Select(Function(z, i) "insert into addlist(iAddressID, NAME, [ADD], CITY, STATE, ZIP) values (" & (i + 1) & ",'P" & i & "','1 MAIN ST','TOWN','NY','" & z & "')").Append("create table ReportInfo(REPORT text, TITLE text, PDF text)"))
        ' The data folders, as the program's data download leaves them (the US rate tables without rows); the path uses
        ' the program's separator, as CreateXMLforSort expects it.
        Dim root As String = Path.GetDirectoryName(work)
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), "*", SearchOption.AllDirectories)
            Dim target As String = root & f.Substring(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data").Length)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        forceUSDataPath = root & "\us"
        ImpFile.WorkName = work
        ImpFile.recordcount = zips.Length
        Dim soptions As New USSortOptions With {.MailClass = 100, .PieceType = "LETTER", .SerialStart = 100, .Presorted = True, .SimplePresort = True,
            .PieceWeight = 1, .OrigZip = "12345", .OrigCity = "TOWN", .OrigState = "NY", .MailingDate = Today, .PostageType = "PERMIT IMPRINT"}
        soptions.PermitHolder.USPermit = New Customer.USPermitInfo("123", "12345")
        soptions.Groups(0).Min = 3
        soptions.Groups(0).Max = 2
        ImpFile.soptions = soptions
        soptions.DoMailDat = True
        Dim mdo As New EFileOptions With {.Path = Path.Combine(root, "job.zip"), .HDR_JobId = "JOB1"}
        Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            Assert.Equal("", CreateUSSortTables(db, soptions))
        End Using
        Dim xml As String = CreateXMLforSort(soptions, mdo, False, USSort.AppVersion)

        Dim result As String
        ' Quiet mode, as a batch run of the program: no main menu to restore after the reports.
        iAddSettings.quietMode = True
        Try
            Using sorter As New USSort With {.MailClass = soptions.MailClass, .PieceType = soptions.PieceType, .WorkName = work}
                result = sorter.DoUSSort(mdo, soptions, xml)
            End Using
        Finally
            iAddSettings.quietMode = False
        End Try

        ' "V": sorted, verified and reported.
        Assert.Equal("V", result)
        Assert.Equal({"1|12345|1|1|1/1|5D|100", "3|12345|2|1|1/1|5D|101", "4|12345|3|1|1/2|5D|102",
                      "2|54321|4|2|2/3|5D|103", "5|54321|5|2|2/3|5D|104", "7|54321|6|2|2/4|5D|105",
                      "6|12399|7|3|3/5|MD|106"},
                     Rows(work, "select iAddressID, ZIP, ListOrder, TRAY_NUM, BAGBUN, RATE_CODE, USPS_IMB_SERIAL from addlist order by ListOrder"))
        Assert.Equal({"1|5DG|12345|3", "2|5DG|54321|3", "3|MAAD||1"}, Rows(work, "select TRAY_NUM, TRAY_LEVEL, TRAY_ZIP, PRESORT_PIECES from TRAY order by TRAY_NUM"))
        ' The qualification report counts the 7 pieces: 6 at 5-digit, 1 mixed.
        Dim qual As String = String.Join(Environment.NewLine, Rows(work, "select Data from Qualification_Report_Table order by id"))
        Assert.Matches("Cumulative Total\s+6\s+1\s+7", qual)
        Using z = ZipFile.OpenRead(mdo.Path)
            Assert.Contains(z.Entries, Function(x) x.Name.EndsWith(".CSM"))
        End Using
        ' The postage statement (mnuPostageStatementFax), drawn on the background that its layout names: its text shows the 7 pieces.
        Dim statement As String = Path.Combine(root, "statement.pdf")
        Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            Assert.True(CreatePostageFaxReport(db, statement))
        End Using
        Using pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & statement & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Assert.Matches("(?m)^\s*7\.00\s*$", pdftotext.StandardOutput.ReadToEnd)
        End Using
    End Sub

End Class
