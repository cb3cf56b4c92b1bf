Imports System.IO
Imports belrorix
Imports Xunit

Public Class USSortRepTests
    Implements IClassFixture(Of USSortJob)

    Private ReadOnly job As USSortJob

    Public Sub New(job As USSortJob)
        Me.job = job
    End Sub

    Private Function ReportText(table As String) As String
        Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            Return String.Join(Environment.NewLine, db.GetDataTable("SELECT Data FROM " & table & " ORDER BY id").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        End Using
    End Function

    <Fact>
    Public Sub DoitWritesTheQualificationAndProductionReportsAndMailDat()
        Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "job.zip"), .MailDatPath = job.MailDatFolder, .HDR_JobId = "JOB1"}
        Dim statuses As New List(Of String)
        Dim rep As New USSortRep
        AddHandler rep.CurrentStatus, Sub(p, t) statuses.Add(t)

        Assert.Equal("", rep.Doit(job.Xml(job.Options("LETTER"), e)))

        Dim qual As String = ReportText("Qualification_Report_Table")
        Console.WriteLine(qual)
        Dim prod As String = ReportText("Production_Report_Table")
        Console.WriteLine(prod)
        Console.WriteLine(String.Join("|", statuses))
        For Each f In Directory.GetFiles(job.Root, "*", SearchOption.AllDirectories)
            Console.WriteLine(f)
        Next
    End Sub

End Class
