' Checks the label printing of CANLCPRPT.DoCAReports. Each test builds a small sorted job in its
' own temp folder, with one pallet, one container and two bundles, and passes its details as XML.
' It then opens the PDF that was written with PdfPig and checks the page count and the printed
' postal codes. A separate test calls modCALCPreportUtil.SetMailTypeLabels directly and checks the
' process-stream fields it fills in for a given province.
Imports System.IO
Imports UglyToad.PdfPig
Imports Xunit

Public Class LabelTests

    ' A small presorted job as the sort leaves it in the job file: one pallet, one container
    ' (bag) and two bundles (tables as 006 CaSort.vb creates them).
    Private Shared Function NewSortedJob() As CASortDetails
        ' A GUID folder per job keeps the database and PDFs of each test apart.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pritest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim pjf As String = Path.Combine(folder, "job.pjf64")
        DBOLE.CreateDatabase(pjf, New Byte() {})
        Using db As New DBOLE(pjf, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
            ' Both bundle rows have MONOPAL 1 and CONTAIN 1, so they sit in the same container on
            ' the same pallet. Their unique_bundle values 1 and 2 keep them apart.
            db.Execute("create table BUNDLE(MONOPAL int, CONTAIN int, bundle int, unique_bundle int PRIMARY KEY, [count] int, THICKNESS double, BUNTYPE varchar(10), WALK varchar(4), PC varchar(6), CITY varchar(60), PROV varchar(2), DFN varchar(28), RATE_CODE char(1), SERV_DESCRIPT varchar(5), SERVICE_OPTION varchar(60), LINE1 varchar(60), LINE2 varchar(60), BAGBUN varchar(60), restructure int)")
            db.Execute("insert into BUNDLE values ('1','1','1','1','12','60','LCD','','M5V2T6','TORONTO','ON','STN A','1','LCD','Letter Carrier Direct','','','','0')")
            db.Execute("insert into BUNDLE values ('1','1','2','2','9','45','FSA','','M4C','TORONTO','ON','','1','FSA','Forward Sortation Area','','','','0')")
            db.Execute("create table BAG (CONTAIN int, MONOPAL int, FieldType varchar(10), PROV varchar(20), PC varchar(6), line1 varchar(60), line2 varchar(60), line3 varchar(60), TotalBundle int, TotalPieces int, TotalWeight double, percentFull double, Mailing int, DepositDate datetime, Sequence int, BARCODE varchar(29),ServiceOptionEN varchar(60), ServiceOptionFR varchar(60), DEPOTPC varchar(6), BARCODE2D varchar(64), FIRSTPC varchar(6), LASTPC varchar(6))")
            ' The container totals match the bundle rows: 2 bundles and 21 pieces, which is 12
            ' plus 9.
            db.Execute("insert into BAG values ('1','1','LCD','ON','M5V1J0','TORONTO STN A','TORONTO ON','','2','21','0.6','40','1','2026-12-15','1','0000123456789012345678901','Letter Carrier Direct','Facteur direct','M5V1J0','0000123456789012345678901','M4C1A1','M5V2T6')")
            db.Execute("create table PALLET(MONOPAL int, FieldType varchar(10), Prov varchar(20), PC varchar(6), RoutingInfo varchar(60), Mailing int, DepositDate datetime, Sequence int, BARCODE varchar(29), TotalContainers int, TotalBundles int, TotalPieces int, ServiceOption varchar(60), ServiceName varchar(60), ServiceOptionFR varchar(60), ServiceNameFR varchar(60), BARCODE2D varchar(64), Line2 varchar(60), Line3 varchar(60), FirstPC varchar(6), LastPC varchar(6))")
            ' The pallet totals agree with the rows above: 1 container, 2 bundles and 21 pieces.
            db.Execute("insert into PALLET values ('1','LCD','ON','M5V1J0','TORONTO','1','2026-12-15','1','0000123456789012345678902','1','2','21','LCD','Letter Carrier Direct','FD','Facteur direct','0000123456789012345678902','TORONTO STN A','TORONTO ON','M4C1A1','M5V2T6')")
        End Using
        ' The label file properties stay unset here, so each test sets only the label PDF it goes
        ' on to open.
        Dim sortDetails As New CASortDetails
        sortDetails.PJFFile = pjf
        sortDetails.JOBNAME = "labeltest"
        sortDetails.InputFileName = "list.csv"
        sortDetails.mailType = 11
        sortDetails.mailSize = 1001
        sortDetails.CityOfDeposit = "TORONTO"
        sortDetails.ProvinceOfDeposit = "ON"
        sortDetails.PCOfDeposit = "M5V1J0"
        Return sortDetails
    End Function

    ''' <summary>
    ''' The expected postal code follows the table rows. Container and pallet labels carry M5V1J0,
    ''' the PC of the BAG and PALLET rows. Bundle labels carry M5V2T6, the PC of the first bundle.
    ''' </summary>
    <Theory>
    <InlineData("container", 1, "M5V1J0")>
    <InlineData("bundle", 1, "M5V2T6")>
    <InlineData("pallet", 2, "M5V1J0")>
    Public Sub DoCAReportsWritesTheLabelsTheDetailsAskFor(kind As String, pages As Integer, postalCode As String)
        Dim sortDetails As CASortDetails = NewSortedJob()
        Dim pdf As String = Path.Combine(Path.GetDirectoryName(sortDetails.PJFFile), kind & ".pdf")
        Select Case kind
            Case "container" : sortDetails.ContainerLabelFile = pdf
            Case "bundle" : sortDetails.BundleLabelFile = pdf
            Case "pallet" : sortDetails.PalletLabelFile = pdf
        End Select
        Dim report As New CANLCPRPT
        Dim statusTitles As New List(Of String)
        ' The ByRef parameters match the event's signature. Each raised status adds its title, so
        ' the NotEmpty check proves that progress was reported at least once.
        AddHandler report.CurrentStatus, Sub(ByRef title As String, ByRef percent As Double) statusTitles.Add(title)

        ' The details reach the report as XML through ToXml. The test expects an empty string
        ' back.
        Assert.Equal("", report.DoCAReports(sortDetails.ToXml))

        Assert.NotEmpty(statusTitles)
        Using doc As PdfDocument = PdfDocument.Open(pdf)
            ' Six bundle or four container labels go on a page; each pallet label is printed twice.
            Assert.Equal(pages, doc.NumberOfPages)
            Dim text As String = String.Join(" ", doc.GetPages().Select(Function(p) p.Text))
            ' Spaces are stripped from the extracted text, so the match does not depend on how the
            ' text is spaced.
            Assert.Contains(postalCode, text.Replace(" ", ""))
            ' The text 1/1/2 lines up with the second bundle row's MONOPAL, CONTAIN and bundle
            ' values of 1, 1 and 2.
            If kind = "bundle" Then Assert.Contains("1/1/2", text.Replace(" ", ""))
        End Using
    End Sub

    <Fact>
    Public Sub SimpleMachineableContainerLabelsPrintOneLabelPerContainer()
        Dim sortDetails As CASortDetails = NewSortedJob()
        sortDetails.ContainerLabelFile = Path.Combine(Path.GetDirectoryName(sortDetails.PJFFile), "simple.pdf")
        ' Five containers are asked for, even though the job holds a single BAG row. The page
        ' count checked below follows the five.
        sortDetails.MachineableLabelsOnly = True
        sortDetails.MachineableLabelsOnlyNumberOfContainers = 5

        Assert.Equal("", New CANLCPRPT().DoCAReports(sortDetails.ToXml))

        ' Four labels go on a letter page, so the second page holds the fifth container only.
        Using doc As PdfDocument = PdfDocument.Open(sortDetails.ContainerLabelFile)
            Assert.Equal(2, doc.NumberOfPages)
            Dim text As String = doc.GetPage(2).Text.Replace(" ", "")
            ' This counts the matches by how much shorter the text gets when they are removed. For
            ' example, "xDestinationPlanty" has length 18 and drops to 2, and (18 - 2) \ 16 gives
            ' 1.
            Assert.Equal(1, (text.Length - text.Replace("DestinationPlant", "").Length) \ "DestinationPlant".Length)
        End Using
    End Sub

    <Fact>
    Public Sub SetMailTypeLabelsPutsFrenchFirstInQuebecAndWhiteTextForOversize()
        Dim sortDetails As New CASortDetails
        sortDetails.mailType = 11
        sortDetails.mailSize = 1002
        Dim details As New modContainerLabels.LabelDetails
        ' With QC the call puts GF in processStream1 and OS in processStream2.
        modCALCPreportUtil.SetMailTypeLabels(sortDetails, details, "QC")
        Assert.Equal("GF", details.processStream1)
        Assert.Equal("OS", details.processStream2)
        Assert.True(details.processStreamMachineable)
        ' The expected value is the white colour converted to its OLE integer form.
        Assert.Equal(ColorTranslator.ToOle(Color.White), details.processStreamFontColor)
        ' The same details object is reused, so this call overwrites processStream1, which now
        ' holds OS for ON.
        modCALCPreportUtil.SetMailTypeLabels(sortDetails, details, "ON")
        Assert.Equal("OS", details.processStream1)
    End Sub

End Class
