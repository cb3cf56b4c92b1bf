Imports System.IO
Imports System.Reflection
Imports belrorix
Imports Xunit
Public Class ZDebug
    <Fact>
    Public Sub Probe()
        Using job As New USSortJob
            Try
                Using db As New DBOLE(Path.Combine(job.Root, "us") & "\Pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                    Console.WriteLine("ok " & db.GetDataTable("SELECT * FROM L005").Rows.Count)
                End Using
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
            End Try
        End Using
    End Sub
End Class
