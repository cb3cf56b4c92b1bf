' Builds throwaway job databases in a per-instance temp folder and checks three Canadian reports
' produced from them through the program's shared job, ImpFile. The constructor fills a job with a
' move update table and a bundle table, closes whatever job ImpFile still has open, and points
' ImpFile at the new file. Each report call then reads from ImpFile's work file. The bundle report
' test builds a second, sorted file and repoints ImpFile there along with its sort options.
' Dispose removes the whole folder.
Imports System.IO
Imports Xunit

''' <summary>
''' Three of the Canadian results written from a job file through the program's own code: the move
''' update export (modNCOA.ExportNCOA, with the choices of its export form), the delivery office
''' volume summary of a sorted job (modCASort.GetCAVolumeSummaryReport) and its container and
''' bundle report (modCASort.CreateBagBunReportList).
''' </summary>
Public Class CAReportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so the GUID gives every test its own folder and
    ''' files.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "iaddressrep" & Guid.NewGuid.ToString("N"))
    Private ReadOnly workFile As String

    Public Sub New()
        Directory.CreateDirectory(root)
        workFile = Path.Combine(root, "job.pjf64")
        ' DBOLE opens this zero-byte file below as an empty Accdb database, in which the tables
        ' are then created.
        File.WriteAllBytes(workFile, {})
        Using db As New iAddress.DBOLE(workFile, iAddress.DBOLE.DatabaseTypeEnum.Accdb, iAddress.DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE NCOAupdate ([Update] varchar(1), [IAddressID] integer, [NCOA] varchar(4), [Ncoa_add1] varchar(40), [Ncoa_City] varchar(40), " &
                       "[ORIGADD] varchar(100), [CORRADD] varchar(100))")
            ' Record 1 has a move code and a new address. Record 2 (UN) has none, and the export
            ' test expects only record 1 in its output.
            db.Execute("INSERT INTO NCOAupdate VALUES ('Y', 1, 'AMA', '9 NEW RD', 'OTTAWA', '1 OLD ST', '1 OLD ST')")
            db.Execute("INSERT INTO NCOAupdate VALUES ('Y', 2, 'UN', '', '', '5 GONE AVE', '5 GONE AVE')")
            db.Execute("CREATE TABLE BUNDLE ([count] integer, DFN varchar(28), PROV varchar(2), RATE_CODE char(1))")
            ' The two OTTAWA STN B rows are two bundles of one office. The summary test expects 40
            ' + 25 = 65 pieces in 2 bundles, HALIFAX 12 in 1, and a total of 77 pieces in 3
            ' bundles.
            db.Execute("INSERT INTO BUNDLE VALUES (40, 'OTTAWA STN B', 'ON', 'A')")
            db.Execute("INSERT INTO BUNDLE VALUES (25, 'OTTAWA STN B', 'ON', 'A')")
            db.Execute("INSERT INTO BUNDLE VALUES (12, 'HALIFAX', 'NS', 'B')")
        End Using
        ' The job of an earlier test may still be open in the program's shared job (ImpFile).
        iAddress.modStartUp.ImpFile.CloseADO()
        iAddress.modStartUp.ImpFile.WorkName = workFile
        iAddress.modStartUp.ImpFile.JOBNAME = "REPORTS"
    End Sub

    <Fact>
    Public Sub TheMoveUpdateExportWritesTheChosenRecordsAndColumns()
        Dim outFile As String = Path.Combine(root, "moves.csv")
        Using dialog As New iAddress.FormNCOAexport2
            ' With the original address on and the corrected one off, the expected header carries
            ' ORIGADD but not CORRADD. With optMatches, only the AMA record is expected.
            dialog.chkNCOA.Checked = True
            dialog.chkOriginal.Checked = True
            dialog.chkCorrect.Checked = False
            dialog.chkHeaderRow.Checked = True
            dialog.chkQuotes.Checked = True
            dialog.optMatches.Checked = True
            Assert.Equal("", iAddress.modNCOA.ExportNCOA(dialog, "Comma Delimited", outFile, ""))
        End Using
        Dim lines As String() = File.ReadAllLines(outFile)
        Assert.Equal(2, lines.Length)
        ' The table's column was created as IAddressID, so that spelling is changed before
        ' comparing with the expected header.
        Assert.Equal("""iAddressID"",""NCOA"",""Ncoa_add1"",""Ncoa_City"",""ORIGADD""", lines(0).Replace("IAddressID", "iAddressID"))
        Assert.Equal("""1"",""AMA"",""9 NEW RD"",""OTTAWA"",""1 OLD ST""", lines(1))
    End Sub

    <Fact>
    Public Sub TheVolumeSummaryAddsUpThePiecesOfEachDeliveryOffice()
        Dim report As String = iAddress.modCASort.GetCAVolumeSummaryReport()
        Dim lines As String() = report.Split({Environment.NewLine}, StringSplitOptions.None)
        ' Each office line ends with its piece count and then its bundle count.
        Assert.Contains(lines, Function(l) l.StartsWith("HALIFAX") AndAlso l.Contains(" NS ") AndAlso l.TrimEnd().EndsWith("12         1"))
        Assert.Contains(lines, Function(l) l.StartsWith("OTTAWA STN B") AndAlso l.TrimEnd().EndsWith("65         2"))
        Assert.Contains(lines, Function(l) l.StartsWith("Total") AndAlso l.TrimEnd().EndsWith("77         3"))
    End Sub

    <Fact>
    Public Sub TheContainerAndBundleReportListsEveryContainersBundlesAndEachBrickPiledPallet()
        ' A non-machineable sort: pallet 1 holds container 2 and pallet 2 container 1, and two bundles
        ' lie outside any container, the first on no pallet (MONOPAL 0), the second brick piled on pallet 3.
        Dim sortFile As String = Path.Combine(root, "sorted.pjf64")
        File.WriteAllBytes(sortFile, {})
        Using db As New iAddress.DBOLE(sortFile, iAddress.DBOLE.DatabaseTypeEnum.Accdb, iAddress.DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE BUNDLE (MONOPAL int, CONTAIN int, bundle int, [count] int, BUNTYPE varchar(10), WALK varchar(10), PC varchar(6), CITY varchar(60), PROV varchar(2), DFN varchar(28))")
            db.Execute("INSERT INTO BUNDLE VALUES (2, 1, 1, 10, 'LCD', '', 'K1A0B1', 'OTTAWA', 'ON', '')")
            db.Execute("INSERT INTO BUNDLE VALUES (1, 2, 2, 20, 'LCD', '', 'M5V2T6', 'TORONTO', 'ON', '')")
            db.Execute("INSERT INTO BUNDLE VALUES (0, 0, 3, 5, 'LCD', '', 'H2X1Y4', 'MONTREAL', 'QC', '')")
            ' Bundle 4 has the walk 12(A). The line checked below shows 12 in the walk column,
            ' right before the postal code.
            db.Execute("INSERT INTO BUNDLE VALUES (3, 0, 4, 7, 'LCD', '12(A)', 'B3H1A1', 'HALIFAX', 'NS', '')")
            db.Execute("CREATE TABLE BAG (CONTAIN int, MONOPAL int, FieldType varchar(10), line1 varchar(60), line2 varchar(60), line3 varchar(60), TotalBundle int, TotalPieces int, TotalWeight double, percentFull double)")
            db.Execute("INSERT INTO BAG VALUES (2, 1, 'LCD', 'TORONTO', 'ON', '', 1, 20, 1, 10)")
            db.Execute("INSERT INTO BAG VALUES (1, 2, 'LCD', 'OTTAWA', 'ON', '', 1, 10, 0.5, 5)")
            db.Execute("CREATE TABLE PALLET (MONOPAL int, FieldType varchar(10), PC varchar(6), RoutingInfo varchar(60))")
            db.Execute("INSERT INTO PALLET VALUES (1, 'LCD', 'M5V1J0', 'TORONTO')")
            db.Execute("INSERT INTO PALLET VALUES (2, 'LCD', 'K1A0B1', 'OTTAWA')")
            db.Execute("INSERT INTO PALLET VALUES (3, 'LCD', 'B3H1A1', 'HALIFAX')")
        End Using
        ' ImpFile is repointed without closing the earlier job, and the bundle report reads this
        ' sorted file from here on.
        iAddress.modStartUp.ImpFile.WorkName = sortFile
        ' doBrickPile is on, which matches the bundle that is brick piled on pallet 3 with no
        ' container.
        iAddress.modStartUp.ImpFile.CASortOptions = New iAddress.CASortOptions With {.sortType = "Addressed Admail SH", .monoPalType = "Pallet", .doBrickPile = True, .pieceWeight = 50}

        Dim report As String = iAddress.modCASort.CreateBagBunReportList().ToString()
        Dim lines As String() = report.Split({Environment.NewLine}, StringSplitOptions.None)
        ' Each container lists its own bundle, under its header and the column heads.
        Dim two As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("Container(2)"))
        Dim one As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("Container(1)"))
        ' Bundle 2 sits in container 2 with 20 pieces, and bundle 1 in container 1 with 10. Each
        ' line starts with those two numbers and the type.
        Assert.Matches("^2 +20 +LCD", lines(two + 2))
        Assert.Matches("^1 +10 +LCD", lines(one + 2))
        ' Pallet 3's brick pile: its bundle with its walk, and its own pieces in its total.
        Assert.Contains(lines, Function(l) System.Text.RegularExpressions.Regex.IsMatch(l, "^4 +7 +LCD +12 +B3H1A1"))
        Assert.Contains(lines, Function(l) System.Text.RegularExpressions.Regex.IsMatch(l, "^Total +7 +Running Total: +12"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' An IOException while deleting, such as a file still held open, is swallowed so that
            ' cleanup does not fail the test.
            Directory.Delete(root, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
