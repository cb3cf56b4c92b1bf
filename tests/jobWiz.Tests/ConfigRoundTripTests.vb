Imports Xunit
Imports W = jobWiz.Tests.WizardDriver

''' <summary>A saved configuration opened again in the wizard (its "load from config" start) and saved unchanged.</summary>
Public Class ConfigRoundTripTests
    <Fact>
    Public Sub ReopenedConfigurationIsSavedWithTheSameOptions()
        JobFixture.PrepareSettings()
        Dim db As String = JobFixture.CreateJobDatabase(IO.Path.GetTempPath())
        Dim first As String = IO.Path.Combine(IO.Path.GetTempPath(), "sortpart.cfg")
        Dim second As String = IO.Path.Combine(IO.Path.GetTempPath(), "reopened.cfg")
        If IO.File.Exists(second) Then IO.File.Delete(second)

        Dim driver As New WizardDriver
        driver.OnForm("FormSortation2011", AddressOf SortPage.Answer)
        Dim text As String = Nothing
        driver.Run(Sub() text = New jobWiz.member().ExecutePart(3, 0, "<MAIN><DATABASE>" & db & "</DATABASE><TABLE>addlist</TABLE><JOBNAME>Spring</JOBNAME></MAIN>"), 60)
        IO.File.WriteAllText(first, text)

        Dim reopen As New WizardDriver With {.FileToPick = first}
        reopen.OnForm("FormStart", Sub(f) W.Click(f, "cmdLoadFromConfig"))
        reopen.OnForm("FormSaveJob", Sub(f) W.Click(f, "cmdNext"))
        reopen.OnForm("FormComplete", Sub(f)
                                          reopen.FileToPick = second
                                          W.Click(f, "cmdSave")
                                      End Sub)
        reopen.Run(Sub() Call New jobWiz.member().Execute("", "<MAIN><CA_SORT_SUB>True</CA_SORT_SUB></MAIN>"), 60)

        Dim keyLines = Function(path As String) IO.File.ReadAllLines(path).Select(Function(l) l.Trim).Where(Function(l) l <> "" And Not l.StartsWith("#") And Not l.StartsWith("STANDARD_MAILING_DATE=")).ToList
        IO.File.WriteAllText("/tmp/jw/rt.txt", String.Join(",", reopen.Seen) & vbLf & String.Join(vbLf, reopen.Messages))
        Assert.Equal(keyLines(first), keyLines(second))
    End Sub
End Class
