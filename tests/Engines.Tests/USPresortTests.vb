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

    ''' <summary>A job of the ZIPs with the program's data folders, as the program's data download leaves them (the US rate tables
    ''' without rows); the path uses the program's separator, as CreateXMLforSort expects it.</summary>
    Private Shared Function NewUSJob(zips As String()) As String
        Dim work = NewJob("create table addlist(iAddressID integer, NAME text, [ADD] text, CITY text, STATE text, ZIP text, ZIP_4 text, DELIVERY_POINT text, CARRIER_ROUTE text, ELOT text, WALK text, BARCODE text, USPS_IMB_SERIAL text, ListOrder integer, PALLET integer, TRAY_NUM integer, BundleNum integer, QUALID integer, BAGBUN text, bundleSortNumber integer, containerSortNumber integer, RATE_CODE text, Rate_Code_Entry_Point text, Rate_Level text, Price double, Piece_Price double, Pound_Price double, Zone text, OEL text, Keyline text, JobDetailsID integer, US_WEIGHT_OZ double, US_THICKNESS_IN double)",
                          zips.Select(Function(z, i) "insert into addlist(iAddressID, NAME, [ADD], CITY, STATE, ZIP) values (" & (i + 1) & ",'P" & i & "','1 MAIN ST','TOWN','NY','" & z & "')").Append("create table ReportInfo(REPORT text, TITLE text, PDF text)"))
        Dim root As String = Path.GetDirectoryName(work)
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), "*", SearchOption.AllDirectories)
            Dim target As String = root & f.Substring(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data").Length)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        forceUSDataPath = root & "\us"
        ImpFile.WorkName = work
        ImpFile.recordcount = zips.Length
        Return work
    End Function

    ''' <summary>The sort of the job's pieces (USSort.DoUSSort) with the options, in quiet mode as a batch run of the program.</summary>
    Private Shared Function Sort(work As String, soptions As USSortOptions, mdo As EFileOptions) As String
        ImpFile.soptions = soptions
        Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            Assert.Equal("", CreateUSSortTables(db, soptions))
        End Using
        Dim xml As String = CreateXMLforSort(soptions, mdo, False, USSort.AppVersion)
        ' Quiet mode, as a batch run of the program: no main menu to restore after the reports.
        iAddSettings.quietMode = True
        Try
            Using sorter As New USSort With {.MailClass = soptions.MailClass, .PieceType = soptions.PieceType, .WorkName = work}
                Return sorter.DoUSSort(mdo, soptions, xml)
            End Using
        Finally
            iAddSettings.quietMode = False
        End Try
    End Function

    <Fact>
    Public Sub USSortGroupsPiecesByZipIntoBundlesAndTraysWritesTheResultsBackAndReports()
        Dim zips = {"12345", "54321", "12345", "12345", "54321", "12399", "54321"}
        Dim work = NewUSJob(zips)
        Dim root As String = Path.GetDirectoryName(work)
        Dim soptions As New USSortOptions With {.MailClass = 100, .PieceType = "LETTER", .SerialStart = 100, .Presorted = True, .SimplePresort = True,
            .PieceWeight = 1, .OrigZip = "12345", .OrigCity = "TOWN", .OrigState = "NY", .MailingDate = Today, .PostageType = "PERMIT IMPRINT"}
        soptions.PermitHolder.USPermit = New Customer.USPermitInfo("123", "12345")
        soptions.Groups(0).Min = 3
        soptions.Groups(0).Max = 2
        soptions.DoMailDat = True
        Dim mdo As New EFileOptions With {.Path = Path.Combine(root, "job.zip"), .HDR_JobId = "JOB1"}

        Dim result As String = Sort(work, soptions, mdo)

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
        Assert.Matches("(?m)^\s*7\.00\s*$", PdfText(statement))
    End Sub

    <Fact>
    Public Sub TheBreakMarksOfTheSettingsMarkTheFirstPieceOfEachBundleAndOfEachTrayInTheBreaksColumn()
        Dim work = NewUSJob({"12345", "54321", "12345", "12345", "54321", "12399", "54321"})
        Rows(work, "alter table addlist add column BREAKS text")
        Dim soptions As New USSortOptions With {.MailClass = 100, .PieceType = "LETTER", .SerialStart = 100, .Presorted = True, .SimplePresort = True,
            .PieceWeight = 1, .OrigZip = "12345", .OrigCity = "TOWN", .OrigState = "NY", .MailingDate = Today, .PostageType = "PERMIT IMPRINT"}
        soptions.PermitHolder.USPermit = New Customer.USPermitInfo("123", "12345")
        soptions.Groups(0).Min = 3
        soptions.Groups(0).Max = 2
        ' The settings window's break marks, put on the first piece of each bundle and of each tray (container).
        Dim options As String = "SOFTWARE\Flagship\iAddress\Options"
        gReg.WriteRegistryKey(options, "BREAK_MARK_BUNDLE", "B")
        gReg.WriteRegistryKey(options, "BREAK_MARK_CONTAINER", "C")
        gReg.WriteRegistryKey(options, "StarsFirstUS", "1")
        Try
            Assert.Equal("V", Sort(work, soptions, New EFileOptions With {.Path = Path.Combine(Path.GetDirectoryName(work), "job.zip")}))
        Finally
            For Each key As String In {"BREAK_MARK_BUNDLE", "BREAK_MARK_CONTAINER", "StarsFirstUS"}
                gReg.RemoveRegistryKey(options, key)
            Next
        End Try

        ' Trays 1/2/3 hold the bundles 1-2, 3-4 and 5 (as the sort above lays them out).
        Assert.Equal({"1|CB", "2|", "3|B", "4|CB", "5|", "6|B", "7|CB"}, Rows(work, "select ListOrder, BREAKS from addlist order by ListOrder"))
    End Sub

    <Fact>
    Public Sub ADropPointTakesItsAreasPiecesOnItsOwnPalletAndTheDropShipReportShowsThem()
        ' Four pieces in the SCF area 123 of the drop point, three entered at the origin.
        Dim work = NewUSJob({"12345", "54321", "12345", "12345", "54321", "12399", "54321"})
        Dim soptions As New USSortOptions With {.MailClass = 100, .PieceType = "LETTER", .SerialStart = 100, .Presorted = True, .SimplePresort = True,
            .PieceWeight = 4, .OrigZip = "54321", .OrigCity = "TOWN", .OrigState = "NY", .MailingDate = Today, .PostageType = "PERMIT IMPRINT", .Pallets = True}
        soptions.PermitHolder.USPermit = New Customer.USPermitInfo("123", "54321")
        soptions.PermitHolder.CustomerName = "ACME MAILING"
        ' The SCF as the wizard's drop point picker gives it: the facility's 9-digit ZIP.
        soptions.USDSCF = "123450001"
        soptions.Groups(0).Min = 3

        Assert.Equal("V", Sort(work, soptions, New EFileOptions With {.Path = Path.Combine(Path.GetDirectoryName(work), "job.zip")}))

        ' The drop-ship report (mnuPresortUSDropShipReport), on its background: one page, for the SCF entry.
        Dim report As String = Path.Combine(Path.GetDirectoryName(work), "dropship.pdf")
        Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            Assert.True(CreateDropShipReports(db, report))
        End Using
        Dim text As String = PdfText(report)
        Assert.Equal(1, text.Split(ChrW(12)).Count(Function(page) page.Trim <> ""))
        Assert.Contains("ACME MAILING", text)
        Assert.Contains("SCF 12345", text)
        ' 4 pieces of 4 oz: 1 pound, on the drop point's pallet: 3 in the 5-digit tray, 1 in the other.
        Assert.Contains("1.0000", text)
        Assert.Equal({"NUM_PALLETS_OF_TRAYS|1", "PALLETS_TRAYS_5DG|3", "PALLETS_TRAYS_OTHER|1"},
                     Rows(work, "select Description, Data from Drop_Shipment_Table where Description like '%PALLETS%' order by Description"))
    End Sub

    <Fact>
    Public Sub GroundAdvantageParcelsAreSortedByZoneVerifiedAndWrittenToTheShippingServicesFile()
        Dim work = NewUSJob({"12208", "12207", "12207"})
        Dim us As String = Path.Combine(Path.GetDirectoryName(work), "us")
        ' As the data download leaves them: the zone matrix (no exceptions; the destination area 122 in zone 1 from
        ' every origin) and the valid ZIP Codes.
        File.WriteAllLines(Path.Combine(us, "ZMException.txt"), {"20260101"})
        File.WriteAllLines(Path.Combine(us, "ZMFull.txt"), {"20260101", "122" & String.Concat(Enumerable.Repeat("1 ", 999))})
        File.Move(NewJob("create table Distinct_Zipcodes(zip text)", {"insert into Distinct_Zipcodes values ('12207')", "insert into Distinct_Zipcodes values ('12208')"}), Path.Combine(us, "CityState.mdb"))
        ' An 8 oz 10 x 6 x 1 in rectangular parcel, as the wizard leaves it (its cubic category too), with the electronic file.
        Dim soptions As New USSortOptions With {.MailClass = 111, .PieceType = "PARCEL", .ParcelType = "RECTANGULAR", .SerialStart = 100, .Presorted = True,
            .PieceWeight = 8, .PieceLength = 10, .PieceHeight = 6, .PieceThickness = 1, .OrigZip = "12207", .OrigCity = "ALBANY", .OrigState = "NY",
            .MailingDate = Today, .PostageType = "PERMIT IMPRINT", .DoShippingServicesFile = True}
        soptions.PermitHolder.USPermit = New Customer.USPermitInfo("123", "12207")
        soptions.SetCubicType()

        Assert.Equal("V", Sort(work, soptions, New EFileOptions With {.Path = Path.Combine(Path.GetDirectoryName(work), "job.manifest")}))

        Assert.Equal({"1|1|1", "2|1|2", "3|1|3"}, Rows(work, "select ListOrder, Zone, PALLET from addlist order by ListOrder"))
        ' The shipping services file: its header and a detail record for each piece.
        Dim lines As String() = File.ReadAllLines(Directory.GetFiles(Path.GetDirectoryName(work), "*_job.manifest").Single)
        Assert.StartsWith("H1", lines(0))
        Assert.Equal(3, lines.Count(Function(l) l.StartsWith("D1")))
    End Sub

    <Fact>
    Public Sub GroundAdvantageParcelsFromAMilitaryOriginTakeTheZoneOfTheInboundMilitaryException()
        Dim work = NewUSJob({"12208", "12207"})
        Dim us As String = Path.Combine(Path.GetDirectoryName(work), "us")
        ' The exception file holds one inbound military record (sort type 99): from the APO ZIP 96201 to 12207-12208, zone 5;
        ' the full matrix gives zone 1.
        File.WriteAllLines(Path.Combine(us, "ZMException.txt"), {"20260101", "96201962011220712208" & "05" & "99"})
        File.WriteAllLines(Path.Combine(us, "ZMFull.txt"), {"20260101", "122" & String.Concat(Enumerable.Repeat("1 ", 999))})
        File.Move(NewJob("create table Distinct_Zipcodes(zip text)", {"insert into Distinct_Zipcodes values ('12207')", "insert into Distinct_Zipcodes values ('12208')"}), Path.Combine(us, "CityState.mdb"))
        Dim soptions As New USSortOptions With {.MailClass = 111, .PieceType = "PARCEL", .ParcelType = "RECTANGULAR", .SerialStart = 100, .Presorted = True,
            .PieceWeight = 8, .PieceLength = 10, .PieceHeight = 6, .PieceThickness = 1, .OrigZip = "96201", .OrigCity = "APO", .OrigState = "AP",
            .MailingDate = Today, .PostageType = "PERMIT IMPRINT"}
        soptions.PermitHolder.USPermit = New Customer.USPermitInfo("123", "96201")
        soptions.SetCubicType()

        Assert.Equal("V", Sort(work, soptions, New EFileOptions With {.Path = Path.Combine(Path.GetDirectoryName(work), "job.manifest")}))

        Assert.Equal({"1|5", "2|5"}, Rows(work, "select ListOrder, Zone from addlist order by ListOrder"))
    End Sub

    ''' <summary>The sort's delivery statistics (delstats.txt, 21-byte records) load when the file ends in a part record.</summary>
    <Fact>
    Public Sub DeliveryStatisticsLoadTheWholeRecordsOfAFileEndingInAPartRecord()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "delstats" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, "delstats.txt"), System.Text.Encoding.ASCII.GetBytes("12207C001").Concat(New Byte(22) {}).ToArray())
        Dim stats As New DeliveryStatistics
        Assert.True(stats.LoadDelStat(folder))
        Assert.Equal("12207C001", stats.data.Single().carrierRoute)
    End Sub

End Class
