Imports Xunit
Imports W = jobWiz.Tests.WizardDriver

Public Class ExecuteTests
    <Fact>
    Public Sub Probe()
        JobFixture.PrepareSettings()
        Dim db As String = JobFixture.CreateJobDatabase(IO.Path.GetTempPath())
        Dim cfg As String = IO.Path.Combine(IO.Path.GetTempPath(), "wizard.cfg")
        Dim driver As New WizardDriver With {.FileToPick = db}
        driver.OnForm("FormStart", Sub(f) W.Click(f, "cmdNext"))
        driver.OnForm("FormOpenFile", Sub(f)
                                          If W.Find(Of TextBox)(f, "txtFileName").Text = "" Then
                                              W.Click(f, "cmdBrowse")
                                          Else
                                              W.Click(f, "cmdNext")
                                          End If
                                      End Sub)
        driver.OnForm("FormJobNameDate", Sub(f)
                                             W.Find(Of TextBox)(f, "txtJobName").Text = "Spring"
                                             W.Click(f, "cmdNext")
                                         End Sub)
        driver.OnForm("FormSelectFields", Sub(f) W.Click(f, "cmdNext"))
        driver.OnForm("FormSelectWizardOptions", Sub(f)
                                                     For Each c As String In {"chkFieldFormatting", "chkCorrection", "chkDuplicates", "chkMoveUpdate", "chkGeocoding", "chkFilterMailing", "chkGenderize", "chkExport", "chkEmail", "chkPhone"}
                                                         W.Find(Of CheckBox)(f, c).Checked = False
                                                     Next
                                                     W.Find(Of CheckBox)(f, "chkSort").Checked = True
                                                     W.Click(f, "cmdNext")
                                                 End Sub)
        driver.OnForm("FormSaveJob", Sub(f) W.Click(f, "cmdNext"))
        driver.OnForm("FormComplete", Sub(f)
                                          driver.FileToPick = cfg
                                          W.Click(f, "cmdSave")
                                      End Sub)
        Dim ok As Boolean
        driver.Run(Sub()
                       Dim m As New jobWiz.member
                       ok = m.Execute("", "<MAIN><CA_SORT_SUB>True</CA_SORT_SUB><CA_CORRECTION_SUB>True</CA_CORRECTION_SUB></MAIN>")
                   End Sub, 40)
        IO.File.WriteAllText("/tmp/jw/out2.txt", ok & vbLf & String.Join(",", driver.Seen) & vbLf & String.Join(vbLf, driver.Messages))
    End Sub
End Class
