' Steps for WizardDriver on FormSortation2011. VisibleScreen names the screen on show by the first
' visible frame in a fixed order, and Answer fills that screen and moves on, so calling Answer on
' every tick walks the page through to Finish.
Imports W = jobWiz.Tests.WizardDriver

''' <summary>The user's answers on the Canadian sortation page, screen by screen.</summary>
Public Module SortPage
    Public Function VisibleScreen(f As Form) As String
        For Each name As String In {"FrameMailType", "FrameMailingDate", "fraOfficeOfDeposit", "frameContainers", "frameMaximums", "framePalletDetails", "fraExtraOptions", "fraAdditionalOptions", "frmSimplemachineable"}
            ' Find throws when a frame name is missing, so a renamed frame fails the test here
            ' instead of being skipped.
            If W.Find(Of Control)(f, name).Visible Then Return name
        Next
        Return ""
    End Function

    ''' <summary>Personalized mail (SH), short/long in letterflatainers on pallets, labels and reports saved.</summary>
    Public Sub Answer(f As Form)
        ' A screen with no case below, or the empty name when no listed frame is visible, only
        ' gets the Next click, with its defaults kept.
        Select Case VisibleScreen(f)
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
                W.Find(Of ComboBox)(f, "cmbLabelTemplate").SelectedItem = "SAVE ALL"
                W.Find(Of ComboBox)(f, "cmbReportTemplate").SelectedItem = "SAVE ALL"
                ' The last screen finishes instead, and Exit Sub keeps the Next click below from
                ' also being posted.
                W.Click(f, "cmdFinish")
                Exit Sub
        End Select
        W.Click(f, "cmdNext")
    End Sub
End Module
