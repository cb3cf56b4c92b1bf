Imports System.IO
Imports System.Reflection
Imports belrorix
Imports Xunit
Public Class ZDebug
    <Fact>
    Public Sub Probe()
        Using job As New USSortJob
            Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "job.zip"), .MailDatPath = job.MailDatFolder, .HDR_JobId = "JOB1"}
            Dim s = New USSortOptions(), e2 = New EFileOptions()
            Dim asm = GetType(USSortRep).Assembly
            Dim x = job.Xml(job.Options("LETTER"), e)
            Dim inp = asm.GetType("belrorix.ussort_modXMLInput").GetMethod("Input_From_Xml")
            Dim args As Object() = {x, s, e2}
            Console.WriteLine("input " & inp.Invoke(Nothing, args).ToString)
            s = args(1) : e2 = args(2)
            Using db As New DBOLE(s.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                For Each step1 In {"modReportQualification.CreateQualReportFromQualReportTable"}
                    Dim m = asm.GetType("belrorix.modReportQualification").GetMethod("CreateQualReportFromQualReportTable", BindingFlags.NonPublic Or BindingFlags.Static)
                    Console.WriteLine("QUAL: " & CStr(m.Invoke(Nothing, {db, s, e2, "Qualification_Report_Table", New String() {"5D", "3D"}})))
                Next
            End Using
        End Using
    End Sub
End Class
