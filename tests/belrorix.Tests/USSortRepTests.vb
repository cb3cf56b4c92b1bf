Imports System.IO
Imports System.IO.Compression
Imports belrorix
Imports Xunit

Public Class USSortRepTests
    Implements IClassFixture(Of USSortJob)

    Private ReadOnly job As USSortJob

    Public Sub New(job As USSortJob)
        Me.job = job
    End Sub

    Private Function Table(sql As String) As DataTable
        Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            Return db.GetDataTable(sql)
        End Using
    End Function

    Private Function ReportText(name As String) As String
        Return String.Join(Environment.NewLine, Table("SELECT Data FROM " & name & " ORDER BY id").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    <Fact>
    Public Sub DoitWritesTheSortReportsThePostageStatementAndMailDat()
        Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "job.zip"), .HDR_JobId = "JOB1"}
        Dim statuses As New List(Of String)
        Dim rep As New USSortRep
        AddHandler rep.CurrentStatus, Sub(p, t) statuses.Add(t)

        Assert.Equal("", USSortJob.Within(Function() rep.Doit(job.Xml(job.Options("LETTER"), e))))

        ' Qualification report: 5 pieces at 5B, 2 at AB, 7 in all.
        Dim qual As String = ReportText("Qualification_Report_Table")
        Assert.Matches("Cumulative Total\s+5\s+2\s+7", qual)
        Assert.Matches("(?m)^5B\s+5$", qual)
        ' Production report: the pallet holds the 7 pieces, tray 1 holds 3.
        Dim prod As String = ReportText("Production_Report_Table")
        Assert.Contains("PRODUCTION REPORT", prod)
        Assert.Matches("MNDC\s+7\s+1 10001\s+5DG\s+3", prod)
        ' First-Class postage statement: 7 automation pieces at 0.50 are counted once (part A), not again in part B.
        Dim statement = Table("SELECT Description, Data FROM Postage_Statement_Table").Rows.Cast(Of DataRow).ToDictionary(Function(r) r(0).ToString, Function(r) r(1).ToString)
        Assert.Equal("7.00", statement("TOTAL_PIECES"))
        Assert.Equal("3.50", statement("TOTAL_POSTAGE"))
        ' It is drawn on the background that its layout names, on that background's one page, in centimetres.
        Assert.Equal("FirstClass2025r2.pdf", Table("SELECT PDF FROM ReportInfo WHERE REPORT = 'Postage_Statement_Table'").Rows(0)(0))
        Assert.Equal(0L, Table("SELECT count(*) FROM Postage_Statement_Table WHERE pageNumber <> 1 OR xCor > 21.59 OR yCor > 27.94").Rows(0)(0))
        ' Mail.dat: the zip holds the header record of job JOB1 beside the other files.
        Using z = ZipFile.OpenRead(e.Path)
            Dim hdr = z.Entries.Single(Function(x) x.Name.EndsWith(".HDR"))
            Using r As New StreamReader(hdr.Open)
                Assert.StartsWith("JOB1    24-1", r.ReadLine())
            End Using
            Assert.Contains(z.Entries, Function(x) x.Name.EndsWith(".CSM"))
        End Using
        Assert.Equal("Creating Reports - Mail.Dat", statuses.Last)
    End Sub

    <Fact>
    Public Sub DoOnlyMailDatOfAPalletSortListsEachTrayInTheContainerQuantityFile()
        Dim s As USSortOptions = job.Options("LETTER")
        ' On pallets, the containers' query adds by UNION ALL the pallets that hold no tray.
        s.Pallets = True
        Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "pallets.zip"), .HDR_JobId = "JOB2"}

        Assert.True(USSortJob.Within(Function() New USSortRep().DoOnlyMailDat(job.Xml(s, e))))

        Using z = ZipFile.OpenRead(e.Path)
            Using r As New StreamReader(z.Entries.Single(Function(x) x.Name.EndsWith(".CQT")).Open)
                Dim records As String() = r.ReadToEnd.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Assert.Equal(3, records.Length)
                Assert.All(records, Sub(l) Assert.StartsWith("JOB2", l))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DoShippingServicesOnlyWritesTheManifestOfAParcelJob()
        Dim s As USSortOptions = job.Options("PARCEL")
        s.MailClass = 111 : s.DoShippingServicesFile = True
        Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "parcels.ssf")}

        Assert.True(USSortJob.Within(Function() New USSortRep().DoShippingServicesOnly(job.Xml(s, e))))

        ' Named by mailing date, electronic file number (from the first piece's IMpb) and job file.
        Dim lines As String() = File.ReadAllLines(Directory.GetFiles(job.MailDatFolder, "20260601_*_parcels.manifest").Single)
        Assert.StartsWith("H19275012345600000000017", lines(0))
        Assert.Equal(USSortJob.Pieces.GetLength(0), lines.Count(Function(l) l.StartsWith("D1")))
    End Sub

    <Fact>
    Public Sub DoShippingServicesOnlyPutsTheMailerIDOfTheChosenIMBCustomerInTheManifest()
        Dim s As USSortOptions = job.Options("PARCEL")
        s.MailClass = 111 : s.DoShippingServicesFile = True
        ' The IMB choice of the sort options form: the mailing agent's mailer ID, not the permit holder's.
        s.MailingAgent.USMailerID = New Customer.USMailerIDInfo("", "987654321")
        s.UseWhichIMB = "MAILING_AGENT"
        Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "agent.ssf")}

        Assert.True(USSortJob.Within(Function() New USSortRep().DoShippingServicesOnly(job.Xml(s, e))))

        Dim header As String = File.ReadAllLines(Directory.GetFiles(job.MailDatFolder, "20260601_*_agent.manifest").Single)(0)
        Assert.Contains("987654321", header)
    End Sub

End Class
