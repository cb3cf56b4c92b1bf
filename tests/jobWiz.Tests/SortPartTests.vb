Imports Xunit
Imports W = jobWiz.Tests.WizardDriver

Public Class SortPartTests
    Public Shared Function VisiblePanel(f As Form) As String
        For Each name As String In {"FrameMailType", "FrameMailingDate", "fraOfficeOfDeposit", "frameContainers", "frameMaximums", "framePalletDetails", "fraExtraOptions", "fraAdditionalOptions", "frmSimplemachineable"}
            If W.Find(Of Control)(f, name).Visible Then Return name
        Next
        Return ""
    End Function

    <Fact>
    Public Sub Probe()
        JobFixture.PrepareSettings()
        Dim db As String = JobFixture.CreateJobDatabase(IO.Path.GetTempPath())
        Dim driver As New WizardDriver
        Dim result As String = Nothing
        driver.OnForm("FormSortation2011", Sub(f)
                                               Select Case VisiblePanel(f)
                                                   Case "FrameMailType"
                                                       W.Find(Of RadioButton)(f, "optAdMailSpecialHandling").Checked = True
                                                   Case "fraOfficeOfDeposit"
                                                       W.Find(Of TextBox)(f, "txtOfficeOfDeposit").Text = "OTTAWA ON"
                                                       W.Find(Of TextBox)(f, "txtOfficeOfDepositPC").Text = "K1A 0B1"
                                                   Case "frameContainers"
                                                       W.Find(Of RadioButton)(f, "optShort").Checked = True
                                                       W.Find(Of RadioButton)(f, "optLetterFlatainer").Checked = True
                                                       W.Find(Of RadioButton)(f, "optPallet").Checked = True
                                                   Case "frameMaximums"
                                                       W.Find(Of TextBox)(f, "txtPieceWeight").Text = "20"
                                                       W.Find(Of TextBox)(f, "txtPieceLength").Text = "240"
                                                       W.Find(Of TextBox)(f, "txtPieceHeight").Text = "150"
                                                       W.Find(Of TextBox)(f, "txtPieceThickness").Text = "2"
                                                   Case "fraExtraOptions"
                                                       W.Find(Of CheckBox)(f, "chkDoMailingPlan").Checked = False
                                                       W.Click(f, "cmdFinish")
                                                       Exit Sub
                                               End Select
                                               W.Click(f, "cmdNext")
                                           End Sub)
        driver.Run(Sub()
                       Dim m As New jobWiz.member
                       result = m.ExecutePart(3, 0, "<MAIN><DATABASE>" & db & "</DATABASE><TABLE>addlist</TABLE><JOBNAME>Spring</JOBNAME></MAIN>")
                   End Sub, 60)
        IO.File.WriteAllText("/tmp/jw/out.txt", result & vbLf & String.Join(",", driver.Seen) & vbLf & String.Join(vbLf, driver.Messages))
    End Sub
End Class
