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
        driver.OnForm("FormSelectFields", Sub(f)
                                              Dim screen As Integer = CInt(f.GetType.GetField("ScreenNum", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                              Select Case screen
                                                  Case 1
                                                      W.Find(Of ComboBox)(f, "cmbField1").Text = "ADD"
                                                  Case 3
                                                      W.Find(Of RadioButton)(f, "_optCityProvPC_0").Checked = True
                                                      W.Find(Of ComboBox)(f, "cmbField1").Text = "CITY"
                                                      W.Find(Of ComboBox)(f, "cmbField2").Text = "PROV"
                                                      W.Find(Of ComboBox)(f, "cmbField3").Text = "PC"
                                                  Case 4
                                                      W.Find(Of ComboBox)(f, "cmbField3").Text = "NAME1"
                                              End Select
                                              W.Click(f, "cmdNext")
                                          End Sub)
        driver.OnForm("FormSelectWizardOptions", Sub(f)
                                                     For Each c As String In {"chkFieldFormatting", "chkCorrection", "chkDuplicates", "chkMoveUpdate", "chkGeocoding", "chkFilterMailing", "chkGenderize", "chkExport", "chkEmail", "chkPhone"}
                                                         W.Find(Of CheckBox)(f, c).Checked = False
                                                     Next
                                                     W.Find(Of CheckBox)(f, "chkSort").Checked = True
                                                     W.Click(f, "cmdNext")
                                                 End Sub)
        driver.OnForm("FormSortation2011", AddressOf SortPage.Answer)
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
        IO.File.WriteAllText("/tmp/jw/out2.txt", ok & vbLf & If(IO.File.Exists(cfg), IO.File.ReadAllText(cfg), "") & vbLf & String.Join(",", driver.Seen) & vbLf & String.Join(vbLf, driver.Messages))
    End Sub
End Class
