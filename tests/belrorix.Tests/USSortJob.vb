' Builds, under a fresh temp folder, a job that the report code can run on. The constructor copies
' the build's data files beside a new job database, then fills that database with seven pieces in
' three trays, one bundle per tray, matching qualification rows and a single pallet. Options and
' Xml describe that same database, so record counts and paths agree with the tables. A test
' creates the job, may change its tables or options, passes Xml to the code under test inside
' Within, and disposes the job to delete the folder.
Imports System.IO
Imports belrorix

''' <summary>
''' A small First-Class letter presort as the US presort leaves it in the job database (the
''' tables of 006 modUSSort.CreateUSSortTables and the addlist sort columns), and the XML that
''' 006 CreateXMLforSort hands to USSortRep, built through USSortOptions/EFileOptions.
''' </summary>
Public Class USSortJob
    Implements IDisposable

    ''' <summary>
    ''' A new Guid in the folder name keeps repeated or parallel jobs apart. Every path of the job
    ''' lies under this folder, so Dispose removes everything at once.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "belrorix" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Created by the constructor; both Options and Xml point the program at this path.
    ''' </summary>
    Public ReadOnly Property Database As String
        Get
            Return Path.Combine(Root, "job.mdb")
        End Get
    End Property
    ''' <summary>
    ''' Created empty; callers place their own output under it, as the report tests do with job.zip.
    ''' </summary>
    Public ReadOnly Property MailDatFolder As String
        Get
            Return Path.Combine(Root, "maildat")
        End Get
    End Property

    ' Automation letters: two 5-digit trays and one AADC tray, one bundle each.
    Public Shared ReadOnly Pieces As String(,) = {
        {"10001", "5B", "1"}, {"10001", "5B", "1"}, {"10001", "5B", "1"},
        {"10002", "5B", "2"}, {"10002", "5B", "2"},
        {"10103", "AB", "3"}, {"10104", "AB", "3"}}

    ''' <summary>
    ''' Order matters here: the folders must exist before files are written into them, and the empty
    ''' database file must exist before DBOLE opens it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Root, "us"))
        Directory.CreateDirectory(MailDatFolder)
        ' An empty file is an empty database to the OleDb stand-in (SQLite), as a new .mdb made by ADOX.
        File.WriteAllBytes(Database, {})
        ' The data files that the build copies beside the library.
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        ' The data files are copied rather than shared, so a test may add rows (for example to
        ' US_Postage.mdb under us) without touching the build output or other jobs. Xml sends the
        ' program to these copies through ForceDataPath and ForceRootData.
        File.Copy(Path.Combine(data, "BackGroundReport.mdb"), Path.Combine(Root, "BackGroundReport.mdb"))
        For Each f As String In Directory.GetFiles(Path.Combine(data, "us"))
            File.Copy(f, Path.Combine(Root, "us", Path.GetFileName(f)))
        Next
        ' All tables are created and filled through one read-write connection, which Using closes
        ' before any test opens its own.
        Using db As New DBOLE(Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            ' iAddressID is AUTOINCREMENT, so the pieces get ids in Pieces order. Tests count on
            ' ids 1 to 7, for example (iAddressID - 1) MOD 3 cycles 0, 1, 2 over them.
            db.Execute("CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [NAME] varchar(50), [ADD] varchar(50), [CITY] varchar(30), [STATE] varchar(2), [ZIP] varchar(5), [ZIP_4] varchar(4), [DELIVERY_POINT] varchar(3), [CARRIER_ROUTE] varchar(4), [ELOT] varchar(5), [WALK] varchar(5), [BARCODE] varchar(65), [USPS_IMB_SERIAL] varchar(9), [ListOrder] integer, [PALLET] integer, [TRAY_NUM] integer, [BundleNum] integer, [QUALID] integer, [BAGBUN] varchar(20), [bundleSortNumber] integer, [containerSortNumber] integer, [RATE_CODE] varchar(55), [Rate_Code_Entry_Point] varchar(55), [Rate_Level] varchar(55), [Price] double, [Piece_Price] double, [Pound_Price] double, [Zone] varchar(5), [OEL] varchar(254), [Keyline] varchar(50), [JobDetailsID] integer, [US_WEIGHT_OZ] double, [US_THICKNESS_IN] double)")
            db.Execute("CREATE TABLE TRAY ([id] AUTOINCREMENT PRIMARY KEY, [ENTRYSORT] integer, [sortNumber] integer, [Pallet_ID] integer, [TRAY_NUM] integer, [ORDER_REPORT] integer, [TRAY_ORIGIN] varchar(1), [TRAY_SIZE] integer, [CONTAINER_TYPE] varchar(3), [TRAY_LEVEL] varchar(6), [TRAY_LEVEL_CODE] integer, [TRAY_ZIP] varchar(5), [PKG_DEST] varchar(9), [PRESORT_PIECES] integer, [BUNDLES_PER_TRAY] integer, [TRAY_LINE1] varchar(70), [Cin_Code] integer, [CIN_Verbiage] varchar(50), [Tray_process_code] varchar(5), [Automation_or_Presort] varchar(25), [CARRIER_ROUTE] varchar(10), [Rate_Level] varchar(10), [MailStreamSplitIndicator] varchar(6), [Rate_Code] varchar(10), [Rate_Code_Entry_Point] varchar(17), [Qual_piece_postage] double, [Price] double, [Label_List_Source] varchar(10), [Dest_entry_ans] varchar(2), [Barcode] varchar(65), [convertedBOP] varchar(1), [DEntryCode] varchar(1))")
            db.Execute("CREATE TABLE BUNDLE ([ENTRYSORT] integer, [bundleSortNumber] integer, [containerSortNumber] integer, [Pallet_ID] long, [ORDER_REPORT] integer, [TRAY_NUM] integer, [BundleNum] integer, [BunSource] varchar(10), [zip] varchar(5), [PKG_DEST] varchar(9), [CARRIER_ROUTE] varchar(10), [PRESORT_PIECES] integer, [BundleNumAuto] AUTOINCREMENT, [Group_Pack_Indicator] varchar(10), [Automation_or_Presort] varchar(25), [ReducedOverflow] varchar(5), [BunType] varchar(50), [OEL] varchar(75), [Zone] varchar(2), [Rate_Level] varchar(10), [Rate_Code] varchar(10), [Rate_Code_Entry_Point] varchar(17), [Qual_piece_postage] double, [Price] double, [BMC_PRICE] double, [MailStreamSplitIndicator] varchar(5), [Dest_entry_ans] varchar(2), [Dest_entry_zips] varchar(5), [ENTRY_RATE] varchar(5), [Pallet_Realloc_Level] varchar(5), [Barcode] varchar(65), [FIRM] varchar(5))")
            db.Execute("CREATE TABLE Pallet ([ENTRYSORT] integer, [sortNumber] integer, [Pallet_ID] integer PRIMARY KEY, [Pallet_line1] varchar(100), [Pallet_line2] varchar(100), [MailStreamSplitIndicator] varchar(5), [Pallet_Level] varchar(100), [Pallet_Level_Code] integer, [Pallet_Dest] varchar(100), [PRESORT_PIECES] integer, [Price] double, [ORIGIN] varchar(5), [Barcode] varchar(65), [Courtesy] varchar(1), [DEntryCode] varchar(1))")
            ' Five report tables share one layout: an autoincrement id, the report text in Data
            ' and an orientation flag.
            For Each t As String In {"Qualification_Report_Table", "Weight_Report_Table", "Manifest_Report_Table", "Production_Report_Table", "US_Mailing_Summary_Report_Table"}
                db.Execute("CREATE TABLE " & t & "([id] AUTOINCREMENT, [Data] longtext, [PortraitOrLandscape] integer)")
            Next
            db.Execute("CREATE TABLE SubSortDetails([sortNumber] integer, [mailClass] varchar(20), [sortType] integer, [pieceType] varchar(30), [BundleMin] integer, [BundleMax] integer, [EntryLevel] varchar(20), [EntryZip] varchar(20), [EntryFacility] varchar(100), [DEntryDDU] varchar(255), [DEntrySCF] varchar(255), [DEntryADC] varchar(255), [DEntryASF] varchar(255), [DEntryNDC] varchar(255))")
            db.Execute("CREATE TABLE Job_Sort_Details([MailClass] integer, [PieceType] varchar(50), [PieceWeight] double, [PieceThick] double, [PieceLength] double, [PieceHeight] double, [OriginZip] varchar(15), [OriginCity] varchar(50), [OriginState] varchar(3), [BMCEntry] varchar(255), [ID] integer, [Presort_Automation] varchar(50), [MailingDate] varchar(10), [PieceCount] integer, [TraySize1Max] integer, [TraySize1Min] integer, [TraySize2Max] integer, [TraySize2Min] integer, [BundleMax] integer, [BundleMin] integer, [DBMC] bit, [DSCF] bit, [PercentAdvertising] double, [ScienceAndAgriculture] varchar(4), [PeriodicalNews] varchar(10), [ProfitNonProfit] varchar(15))")
            ' Every rate column such as [5B] or [AB] defaults to 0, so each row filled below
            ' counts its pieces under one rate only.
            db.Execute("CREATE TABLE Qual_Report_Body ([AUTO_ID] AUTOINCREMENT, [ENTRYSORT] integer, [bundleSortNumber] integer, [containerSortNumber] integer, [PALLET_ID] integer, [ORDER_REPORT] integer, [BundleNum] integer, [BundlePartNum] integer, [firm] varchar(100), [TRAY_NUM] integer, [TRAY_SIZE] integer, [PIECE_COUNT] integer, [PIECE_FIRST_ID] integer, [PIECE_LAST_ID] integer, [TRAY_LEVEL] varchar(100), [Tray_DEST] varchar(100), [Bundle_Dest] varchar(100), [Piece_Dest] varchar(100), [Piece_Zip] varchar(100), [BunType] varchar(100), [ReducedOverflow] varchar(100), [Zone] varchar(100), [CRPiecesBusMailed] integer, [CRPiecesResMailed] integer, [CRTotalDelivery] integer, [CRResidentialDelivery] integer, [CQTID] varchar(100), [MailStreamSplitIndicator] varchar(100), [group_Pack_Indicator] varchar(100), [5B] integer DEFAULT 0, [3B] integer DEFAULT 0, [AB] integer DEFAULT 0, [MB] integer DEFAULT 0, [5D] integer DEFAULT 0, [3D] integer DEFAULT 0, [MD] integer DEFAULT 0, [PRESORT] integer DEFAULT 0, [SP] integer DEFAULT 0, [CR] integer DEFAULT 0, [AD] integer DEFAULT 0, [SB] integer DEFAULT 0, [SD] integer DEFAULT 0, [NDC] integer DEFAULT 0, [MNDC] integer DEFAULT 0, [PRICE_SUM] double)")
            db.Execute("CREATE TABLE Label_List_Table ([Location] varchar(255), [Table_Name] varchar(255))")
            db.Execute("CREATE TABLE DeliveryStatistics ([CarrierRoute] varchar(12), [RouteResidential] integer, [RouteTotal] integer, [SortResidential] integer, [SortTotal] integer)")
            ' The reports' backgrounds, as 006 modImportFile makes the table in every job.
            db.Execute("CREATE TABLE ReportInfo ([REPORT] varchar(40), [TITLE] varchar(60), [PDF] varchar(60))")

            ' One sort, number 1, of letters for mail class 100 with bundles of 2 to 50 pieces.
            ' Its entry columns stay empty until a test sets them.
            db.Execute("INSERT INTO SubSortDetails (sortNumber, mailClass, sortType, pieceType, BundleMin, BundleMax) VALUES (?, ?, ?, ?, ?, ?)", 1, "100", 2, "LETTER", 2, 50)
            ' PieceCount is taken from Pieces, so it is 7 and always equals the number of rows
            ' inserted into addlist.
            db.Execute("INSERT INTO Job_Sort_Details (MailClass, PieceType, PieceWeight, PieceThick, PieceLength, PieceHeight, OriginZip, OriginCity, OriginState, ID, Presort_Automation, MailingDate, PieceCount, TraySize1Max, TraySize1Min, TraySize2Max, TraySize2Min, BundleMax, BundleMin, ProfitNonProfit) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                       100, "LETTER", 1.0, 0.1, 9.0, 4.0, "10001", "NEW YORK", "NY", 1, "AUTOMATION", "2026/06/01", Pieces.GetLength(0), 300, 150, 600, 300, 50, 2, "PROFIT")
            ' The trays stand on one courtesy pallet (level code 9 or more: not a postage pallet), as 006 USPaveVB writes it.
            db.Execute("INSERT INTO Pallet (ENTRYSORT, sortNumber, Pallet_ID, Pallet_line1, Pallet_Level, Pallet_Level_Code, Pallet_Dest, PRESORT_PIECES, ORIGIN, Courtesy, DEntryCode) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", 0, 1, 0, "MNDC", "MNDC", 11, "10001", Pieces.GetLength(0), "N", "Y", "N")
            ' Trays 1 and 2 are 5-digit (5DG, rate 5B, level code 1) for 10001 and 10002. Tray 3
            ' is AADC (rate AB, level code 3) for the three-digit zip 101.
            For tray As Integer = 1 To 3
                Dim lvl As String = If(tray < 3, "5DG", "AADC"), rate As String = If(tray < 3, "5B", "AB")
                Dim zip As String = If(tray = 1, "10001", If(tray = 2, "10002", "101"))
                ' Tray 1 holds three pieces and trays 2 and 3 hold two each, matching the third
                ' column of Pieces: 3 + 2 + 2 = 7.
                Dim n As Integer = If(tray = 1, 3, 2)
                ' Each tray has sort number 1, pallet 0, a report order equal to its own number
                ' and a price of 0.50 per piece.
                db.Execute("INSERT INTO TRAY (ENTRYSORT, sortNumber, Pallet_ID, TRAY_NUM, ORDER_REPORT, TRAY_ORIGIN, TRAY_SIZE, CONTAINER_TYPE, TRAY_LEVEL, TRAY_LEVEL_CODE, TRAY_ZIP, PKG_DEST, PRESORT_PIECES, BUNDLES_PER_TRAY, TRAY_LINE1, Cin_Code, Automation_or_Presort, Rate_Level, Rate_Code, Rate_Code_Entry_Point, Price) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                           0, 1, 0, tray, tray, "N", 1, "1", lvl, If(tray < 3, 1, 3), zip, zip, n, 1, "FCM LTR " & lvl & " " & zip, 201, "AUTOMATION", rate, rate, rate, 0.5)
                ' One bundle per tray, numbered like the tray, with the same zip, piece count,
                ' rate and price.
                db.Execute("INSERT INTO BUNDLE (ENTRYSORT, bundleSortNumber, containerSortNumber, Pallet_ID, ORDER_REPORT, TRAY_NUM, BundleNum, zip, PKG_DEST, PRESORT_PIECES, Automation_or_Presort, BunType, Rate_Level, Rate_Code, Rate_Code_Entry_Point, Price, FIRM) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                           0, 1, 1, 0, tray, tray, tray, zip, zip, n, "AUTOMATION", lvl, rate, rate, rate, 0.5, "")
                ' The rate name becomes a column name, so tray 1 puts 3 into [5B] and tray 3 puts
                ' 2 into [AB]. PRICE_SUM is n times 0.50, giving 1.50, 1.00 and 1.00.
                db.Execute("INSERT INTO Qual_Report_Body (ENTRYSORT, bundleSortNumber, containerSortNumber, PALLET_ID, ORDER_REPORT, BundleNum, BundlePartNum, TRAY_NUM, TRAY_SIZE, PIECE_COUNT, TRAY_LEVEL, Tray_DEST, Bundle_Dest, Piece_Dest, Piece_Zip, BunType, [" & rate & "], PRICE_SUM) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                           0, 1, 1, 0, tray, tray, tray, tray, 1, n, lvl, zip, zip, zip, zip, lvl, n, n * 0.5)
            Next
            ' Piece i, from 0 to 6, goes into the tray named in Pieces(i, 2). Its bundle and
            ' qualification id equal that tray number, and BAGBUN takes the form tray/tray, for
            ' example 3/3.
            For i As Integer = 0 To Pieces.GetLength(0) - 1
                Dim tray As Integer = CInt(Pieces(i, 2))
                ' ListOrder and USPS_IMB_SERIAL are i + 1, and the barcode ends in i + 1 as four
                ' digits followed by 0, so no two pieces share a barcode. Pallet 0 and sort
                ' numbers 1 tie each piece to the tray and bundle rows above.
                db.Execute("INSERT INTO addlist ([NAME], [ADD], CITY, STATE, ZIP, ZIP_4, DELIVERY_POINT, CARRIER_ROUTE, BARCODE, USPS_IMB_SERIAL, ListOrder, PALLET, TRAY_NUM, BundleNum, QUALID, BAGBUN, bundleSortNumber, containerSortNumber, RATE_CODE, Rate_Code_Entry_Point, Rate_Level, Price, Piece_Price, JobDetailsID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                           "PERSON " & i, (100 + i) & " MAIN ST", "NEW YORK", "NY", Pieces(i, 0), "1234", "01", "C001", "92055123456000000" & (i + 1).ToString("D4") & "0", CStr(i + 1), i + 1, 0, tray, tray, tray, tray & "/" & tray, 1, 1, Pieces(i, 1), Pieces(i, 1), Pieces(i, 1), 0.5, 0.5, 1)
            Next
        End Using
    End Sub

    ''' <summary>The options of the job, as the sort options form leaves them.</summary>
    Public Function Options(pieceType As String) As USSortOptions
        ' Database and Workname both name the job database, and the table is addlist, which the
        ' constructor filled.
        Dim s As New USSortOptions
        s.Database = Database : s.Workname = Database : s.Tablename = "addlist" : s.JobName = "TESTJOB"
        ' Taken from Pieces, like PieceCount in Job_Sort_Details, so the options and the database
        ' agree on 7 records.
        s.RecordCount = Pieces.GetLength(0)
        ' The mailing date falls inside the 2026 validity ranges that the report tests give to the
        ' rate rows they insert.
        s.MailingDate = #6/1/2026# : s.CorrectionDate = #5/1/2026#
        ' Only the piece type varies per call. Class 100 matches the SubSortDetails and
        ' Job_Sort_Details rows, and tests may change MailClass afterwards.
        s.MailClass = 100 : s.PieceType = pieceType
        s.PieceWeight = 1 : s.PieceThickness = 0.1 : s.PieceLength = 9 : s.PieceHeight = 4
        s.OrigZip = "10001" : s.OrigCity = "NEW YORK" : s.OrigState = "NY"
        s.PostageType = "PERMIT IMPRINT" : s.Profit_nonProfit = "PROFIT" : s.SimpleAutomation = True
        s.USContainerTypeCode = "1"
        ' A permit number and its zip; the zip is the same as the origin zip.
        s.PermitHolder.USPermit = New Customer.USPermitInfo("123", "10001")
        s.DoMailDat = True
        Return s
    End Function

    ''' <summary>
    ''' The jobfile element sets the program's data folder to Root/us and its root to Root, so the
    ''' copied files are the ones read. The EFileOptions XML comes next, then the sort options XML,
    ''' each on its own line inside root.
    ''' </summary>
    Public Function Xml(s As USSortOptions, e As EFileOptions) As String
        Return "<root>" & Environment.NewLine & "<jobfile>" &
            "<ForceDataPath>" & Path.Combine(Root, "us") & "</ForceDataPath>" &
            "<ForceRootData>" & Root & "</ForceRootData>" &
            "<database>" & Database & "</database>" &
            "</jobfile>" & Environment.NewLine & e.ToXml & Environment.NewLine & s.ToXml(True) & Environment.NewLine & "</root>"
    End Function

    ''' <summary>
    ''' Runs a job on a thread of its own: a job that stops on a message box (no one answers it
    ''' here) fails the test after two minutes instead of holding the run.
    ''' </summary>
    Public Shared Function Within(Of T)(job As Func(Of T)) As T
        ' result and failure are written only by the worker and read only after Join, which makes
        ' those writes visible on this thread.
        Dim result As T, failure As Exception = Nothing
        ' IsBackground lets the process end even while a timed-out worker is still blocked.
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   result = job()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub) With {.IsBackground = True}
        ' The apartment must be set before Start; STA is needed because jobs create Windows Forms
        ' windows, timers and dialogs on this thread.
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        ' After two minutes the test fails with this exception, while the worker stays blocked in
        ' the background.
        If Not worker.Join(120000) Then Throw New TimeoutException("The job waits on a message box.")
        ' The worker's exception is wrapped with its message kept and the original set as the
        ' inner exception, so its stack trace is not lost.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletion errors, for example from a file still held open, are ignored so that cleanup
        ' never fails a test; the folder then stays in the temp path.
        Try
            Directory.Delete(Root, True)
        Catch
        End Try
    End Sub
End Class
