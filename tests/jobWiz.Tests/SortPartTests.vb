' Runs the sortation step through member.ExecutePart under WizardDriver, against the job database
' that JobFixture builds. The first test lets SortPage answer every screen and reads the option
' lines that come back. The second test records the brick pile and level boxes while the container
' choices change, then cancels.
Imports Xunit
Imports W = jobWiz.Tests.WizardDriver

''' <summary>The sortation step on its own, as the program's Presort menu runs it (member.ExecutePart 3).</summary>
Public Class SortPartTests
    ''' <summary>
    ''' The job options as XML: database path, table, job name and tax rate. The first test expects
    ''' the name back as CA_CLIENT_INFORMATION=Spring and the rate as TAX_RATE=13.
    ''' </summary>
    Private Shared Function Options(db As String) As String
        Return "<MAIN><DATABASE>" & db & "</DATABASE><TABLE>addlist</TABLE><JOBNAME>Spring</JOBNAME><TAXRATE>13</TAXRATE></MAIN>"
    End Function

    <Fact>
    Public Sub SortPartReturnsTheOptionsThatTheProgramRuns()
        JobFixture.PrepareSettings()
        Dim db As String = JobFixture.CreateJobDatabase(IO.Path.GetTempPath())
        Dim driver As New WizardDriver
        ' The step runs on every driver tick while FormSortation2011 is the form on top, answering
        ' whichever screen is showing.
        driver.OnForm("FormSortation2011", AddressOf SortPage.Answer)
        Dim result As String = Nothing
        ' A comment in the options, beside the values, is passed over and the values after it still load.
        driver.Run(Sub() result = New jobWiz.member().ExecutePart(3, 0, Options(db).Replace("<JOBNAME>", "<!-- saved job --><JOBNAME>")), 60)

        ' Lines are split on either line ending and trimmed, so each expected entry has to match a
        ' whole line. vbCrLf comes first in the separators, so a CRLF is not cut into two pieces.
        Dim lines As List(Of String) = result.Split({vbCrLf, vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim).ToList
        For Each expected As String In {"SORT=Y", "MAIL_TYPE=PERSONALIZED_SPECIAL_HANDLING", "CONTAINER_TYPE=LETTERFLATAINER", "MONOPAL_TYPE=Pallet",
                                        "MAIL_SIZE=STANDARD", "TAX_RATE=13", "CA_CLIENT_INFORMATION=Spring", "OFFICE_OF_DEPOSIT=OTTAWA ON"}
            Assert.Contains(expected, lines)
        Next
    End Sub

    ''' <summary>
    ''' Brick piling needs short/long mail on a pallet or monotainer; its levels follow the brick
    ''' pile box, and leaving those conditions clears it.
    ''' </summary>
    <Fact>
    Public Sub BrickPilingFollowsThePalletAndMailSizeChoices()
        JobFixture.PrepareSettings()
        Dim db As String = JobFixture.CreateJobDatabase(IO.Path.GetTempPath())
        Dim states As New List(Of String)
        Dim driver As New WizardDriver
        driver.OnForm("FormSortation2011", Sub(f)
                                               ' Screens other than the containers screen are
                                               ' answered as in the first test, which brings the
                                               ' wizard to the containers screen.
                                               If SortPage.VisibleScreen(f) <> "frameContainers" Then
                                                   SortPage.Answer(f)
                                                   Exit Sub
                                               End If
                                                                                              Dim brick As CheckBox = W.Find(Of CheckBox)(f, "chkBrickPile")
                                               ' Each state reads as step:brick enabled/brick
                                               ' checked/level 3 enabled, so checking the box on a
                                               ' monotainer gives "brick:True/True/True".
                                               Dim state As Func(Of String, String) = Function(step_) step_ & ":" & brick.Enabled & "/" & brick.Checked & "/" & W.Find(Of CheckBox)(f, "chkLevel3").Enabled
                                               W.Find(Of RadioButton)(f, "optShort").Checked = True
                                               W.Find(Of RadioButton)(f, "optNoMonoPallet").Checked = True
                                               states.Add(state("none"))
                                               W.Find(Of RadioButton)(f, "optMonotainer").Checked = True
                                               states.Add(state("monotainer"))
                                               brick.CheckState = CheckState.Checked
                                               states.Add(state("brick"))
                                               ' Oversized mail disables and clears both the box
                                               ' and level 3, recorded as
                                               ' "oversized:False/False/False".
                                               W.Find(Of RadioButton)(f, "optOver").Checked = True
                                               states.Add(state("oversized"))
                                               W.Find(Of RadioButton)(f, "optShort").Checked = True
                                               W.Find(Of RadioButton)(f, "optPallet").Checked = True
                                               ' The box is checked again on short mail with a
                                               ' pallet, so the last state shows that moving to no
                                               ' pallet clears it rather than the box just starting
                                               ' clear.
                                               brick.CheckState = CheckState.Checked
                                               W.Find(Of RadioButton)(f, "optNoMonoPallet").Checked = True
                                               states.Add(state("no pallet"))
                                               ' Cancel ends the wizard once the states are taken;
                                               ' the ExecutePart result is not checked.
                                               W.Click(f, "cmdCancel")
                                           End Sub)
        driver.Run(Sub() Call New jobWiz.member().ExecutePart(3, 0, Options(db)), 60)

        Assert.Equal({"none:False/False/False", "monotainer:True/False/False", "brick:True/True/True",
                      "oversized:False/False/False", "no pallet:False/False/False"}, states.ToArray)
    End Sub
End Class
