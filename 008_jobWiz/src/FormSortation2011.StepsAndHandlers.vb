' The sortation page's steps and event handlers: what shows a screen, moves between them and
' handles the buttons and option changes, over the screens' GrabInfo functions and CASortOptions.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class FormSortation2011
    Inherits System.Windows.Forms.Form

    ''' <summary>The screens, in the order Next shows them. Screen 8 (advanced options) opens from screen 2.</summary>
    Private Const SCREEN_MAIL_TYPE As Integer = 1
    ''' <summary>
    ''' Screen numbers run from 1 to 9 with no gaps, so ShowScreen can loop over the whole range.
    ''' The helpers that switch on a screen send any number they don't list to their Case Else
    ''' branch, which is where screen 9 lands.
    ''' </summary>
    Private Const SCREEN_MAILING As Integer = 2
    Private Const SCREEN_OFFICE As Integer = 3
    Private Const SCREEN_CONTAINERS As Integer = 4
    Private Const SCREEN_PIECES As Integer = 5
    Private Const SCREEN_PALLET_DETAILS As Integer = 6
    Private Const SCREEN_LABELS_REPORTS As Integer = 7
    Private Const SCREEN_ADVANCED As Integer = 8
    ''' <summary>
    ''' SCREEN_LABELS_ONLY is the highest number, and ShowScreen uses it as the upper bound when it
    ''' hides the panels.
    ''' </summary>
    Private Const SCREEN_LABELS_ONLY As Integer = 9

    ''' <summary>Screens shown before the current one, so Back retraces the path taken.</summary>
    Private ReadOnly screenHistory As New List(Of Integer)

    ''' <summary>
    ''' Shows the sortation page modally. True when the user finished it (Process), False when the
    ''' user went back or cancelled. goingBack opens it on its last screen.
    ''' </summary>
    Public Function DoPart(ByVal goingBack As Boolean) As Boolean
        ' Cleared before the dialog opens so that a True left by an earlier showing can't be
        ' returned. Only CmdFinish_Click sets it back to True.
        wizProceed = False
        ' The Load handler reads this flag while the dialog is opening, so it must be set before
        ' ShowDialog.
        ReturnFromNextStep = goingBack
        ' ShowDialog blocks until the form closes, so the value returned below is whatever the
        ' closing button left in wizProceed.
        Me.ShowDialog()
        Return wizProceed
    End Function

#Region "Screens"

    ''' <summary>
    ''' Maps a screen number to the frame that holds its controls. Any number outside 1 to 8 gets
    ''' frmSimplemachineable, so screen 9 goes there.
    ''' </summary>
    Private Function ScreenPanel(ByVal screen As Integer) As Control
        Select Case screen
            Case SCREEN_MAIL_TYPE : Return FrameMailType
            Case SCREEN_MAILING : Return FrameMailingDate
            Case SCREEN_OFFICE : Return fraOfficeOfDeposit
            Case SCREEN_CONTAINERS : Return frameContainers
            Case SCREEN_PIECES : Return frameMaximums
            Case SCREEN_PALLET_DETAILS : Return framePalletDetails
            Case SCREEN_LABELS_REPORTS : Return fraExtraOptions
            Case SCREEN_ADVANCED : Return fraAdditionalOptions
            Case Else : Return frmSimplemachineable
        End Select
    End Function

    ''' <summary>
    ''' Gives the text shown in lblInstructions above each screen. It uses the same numbering and
    ''' the same Case Else fallback as ScreenPanel.
    ''' </summary>
    Private Function ScreenInstructions(ByVal screen As Integer) As String
        Select Case screen
            Case SCREEN_MAIL_TYPE : Return Lt("Select the type of sortation for this job")
            Case SCREEN_MAILING : Return Lt("Enter the mailing date, the customer and the addresses to include in the sort")
            Case SCREEN_OFFICE : Return Lt("Select the office where the mailing will be deposited")
            Case SCREEN_CONTAINERS : Return Lt("Select the mail size, the container and the pallet type")
            Case SCREEN_PIECES : Return Lt("Enter the characteristics of one mail piece")
            Case SCREEN_PALLET_DETAILS : Return Lt("Enter the number of pieces per brick piled pallet")
            Case SCREEN_LABELS_REPORTS : Return Lt("Select the labels, the reports and the mailing plan, then press Process")
            Case SCREEN_ADVANCED : Return Lt("Advanced options of the labels")
            Case Else : Return Lt("Enter the number of labels to print, then press Process")
        End Select
    End Function

    ''' <summary>
    ''' The screen that Next goes to from a screen: machineable labels only ends on its own screen
    ''' after the office of deposit, and the pallet details are asked only for brick piling.
    ''' 0 means the screen is the last one.
    ''' </summary>
    Private Function NextScreen(ByVal screen As Integer) As Integer
        ' The branches read the job's options, not the controls. For example,
        ' machineableLabelsOnly is written by GrabInfoScreen1 and doBrickPile by
        ' ChkBrickPile_CheckStateChanged or GrabInfoScreen4, so the path changes only once those
        ' have run.
        With typeAutomate.JobFlow(JobNumber).caSortOptions
            Select Case screen
                Case SCREEN_MAIL_TYPE : Return SCREEN_MAILING
                Case SCREEN_MAILING : Return SCREEN_OFFICE
                ' Worked example: a labels-only mail type goes 1 → 2 → 3 → 9. Screen 9 falls to
                ' Case Else and returns 0, so it ends the page.
                Case SCREEN_OFFICE : Return If(.machineableLabelsOnly, SCREEN_LABELS_ONLY, SCREEN_CONTAINERS)
                Case SCREEN_CONTAINERS : Return SCREEN_PIECES
                ' Worked example: without brick piling the path goes 5 → 7, and with it 5 → 6 → 7.
                ' Screen 7 also returns 0 through Case Else.
                Case SCREEN_PIECES : Return If(.doBrickPile, SCREEN_PALLET_DETAILS, SCREEN_LABELS_REPORTS)
                Case SCREEN_PALLET_DETAILS : Return SCREEN_LABELS_REPORTS
                ' A nonzero value here keeps Next enabled on the advanced screen. CmdNext_Click
                ' then returns to the screen taken from screenHistory rather than to this one.
                Case SCREEN_ADVANCED : Return SCREEN_MAILING
                Case Else : Return 0
            End Select
        End With
    End Function

    ''' <summary>
    ''' Every screen change goes through here, including the first one at Load, Next, Back and
    ''' Advanced. It also sets ScreenNum, which the buttons then use to read the right screen.
    ''' </summary>
    Private Sub ShowScreen(ByVal screen As Integer)
        ' Hides every frame except the chosen one, so only one screen is visible at a time.
        For s As Integer = SCREEN_MAIL_TYPE To SCREEN_LABELS_ONLY
            ScreenPanel(s).Visible = (s = screen)
        Next
        ' Every frame is placed at the same spot, just under the instructions label, and brought
        ' in front of the others.
        With ScreenPanel(screen)
            .Location = New Point(lblInstructions.Left, lblInstructions.Bottom + 8)
            .BringToFront()
        End With
        ScreenNum = screen
        lblInstructions.Text = ScreenInstructions(screen)
        ' Process ends the page on its last screen; Next has nowhere to go there.
        cmdNext.Enabled = (NextScreen(screen) <> 0)
        ' Exactly one of Next and Process is enabled on any screen, because both test the same
        ' NextScreen result.
        cmdFinish.Enabled = (NextScreen(screen) = 0)
        ' Some screens depend on choices made on earlier screens, so their controls are refreshed
        ' each time they are shown.
        Select Case screen
            Case SCREEN_CONTAINERS
                ' The mail size choices depend on the mail type picked on screen 1, so they are
                ' checked again here.
                SetMailSizeChoices()
                EnableBrickPile()
            Case SCREEN_PIECES
                CheckVariableState()
            Case SCREEN_PALLET_DETAILS
                ' The sentence names the container chosen on screen 4: "monotainer" when
                ' optMonotainer is checked, and "pallet" otherwise, which includes no container.
                lblPalletInfo.Text = Lt("Brick piled bundles are placed directly on the") & " " &
                    If(optMonotainer.Checked, Lt("monotainer"), Lt("pallet")) & "."
        End Select
    End Sub

    ''' <summary>Reads the screen's values into the job; False when a value is refused.</summary>
    Private Function GrabInfoScreen(ByVal screen As Integer, ByVal skipValidation As Boolean) As Boolean
        ' With skipValidation True, each function shown in this file returns True and stores
        ' whatever the controls hold. CmdAdvancedOptions_Click relies on this so it can leave a
        ' screen that is only partly filled.
        Select Case screen
            Case SCREEN_MAIL_TYPE : Return GrabInfoScreen1(skipValidation)
            Case SCREEN_MAILING : Return GrabInfoScreen2(skipValidation)
            Case SCREEN_OFFICE : Return GrabInfoScreen3(skipValidation)
            Case SCREEN_CONTAINERS : Return GrabInfoScreen4(skipValidation)
            Case SCREEN_PIECES : Return GrabInfoScreen5(skipValidation)
            Case SCREEN_PALLET_DETAILS : Return GrabInfoScreen6(skipValidation)
            Case SCREEN_LABELS_REPORTS : Return GrabInfoScreen7(skipValidation)
            Case SCREEN_ADVANCED : Return GrabInfoScreen8(skipValidation)
            Case Else : Return GrabInfoScreen9(skipValidation)
        End Select
    End Function

#End Region

#Region "Mail type and the rules between the options"

    ''' <summary>The mail type buttons with the MAIL_TYPE they stand for and whether only labels are made.</summary>
    Private Function MailTypeButtons() As List(Of Tuple(Of RadioButton, String, Boolean))
        ' Several buttons share a sort type and differ only in the third item. For example,
        ' optAdMachineable and optAdMachineableLabelsOnly both mean PERSONALIZED_MACHINEABLE, and
        ' JobToForm tells them apart by matching both items.
        Return New List(Of Tuple(Of RadioButton, String, Boolean)) From {
            Tuple.Create(optAdMailSpecialHandling, "PERSONALIZED_SPECIAL_HANDLING", False),
            Tuple.Create(optAdMachineable, "PERSONALIZED_MACHINEABLE", False),
            Tuple.Create(optAdMachineableLabelsOnly, "PERSONALIZED_MACHINEABLE", True),
            Tuple.Create(optPubSpecialHandling, "PUBLICATION_SPECIAL_HANDLING", False),
            Tuple.Create(optPubDeliveryFacilityPresort, "PUBLICATION_DFP", False),
            Tuple.Create(optPubMachineable, "PUBMAIL_MACHINEABLE", False),
            Tuple.Create(optPubMachineableLabelsOnly, "PUBMAIL_MACHINEABLE", True),
            Tuple.Create(optLetterMachineable, "LETTERMAIL_MACHINEABLE", False),
            Tuple.Create(optLetterMachineableLabelsOnly, "LETTERMAIL_MACHINEABLE", True),
            Tuple.Create(optPCTSpecialHandling, "PCT_SPECIAL_HANDLING", False),
            Tuple.Create(optPCTMachineable, "PCT_MACHINEABLE", False),
            Tuple.Create(optPCTMachineableLabelsOnly, "PCT_MACHINEABLE", True)}
    End Function

    ''' <summary>
    ''' Only personalized mail (SH) has a dimensional size (modCASortUtils.getStringMailSize maps
    ''' DIMENSIONAL for it alone), so the choice is offered for that type only.
    ''' </summary>
    Private Sub SetMailSizeChoices()
        ' Only the personalized special handling button makes dimensional available; every other
        ' mail type disables it.
        optDimensional.Enabled = optAdMailSpecialHandling.Checked
        ' When dimensional is checked but no longer allowed, short is checked instead.
        ' OptShortSize_CheckedChanged then writes STANDARD into the job, so the job never keeps a
        ' size the screen can't show.
        If optDimensional.Checked And Not optDimensional.Enabled Then optShort.Checked = True
    End Sub

    ''' <summary>
    ''' Brick piling puts bundles straight on a pallet or a monotainer, and only short/long mail is
    ''' brick piled. Without both, the choice is unavailable and cleared.
    ''' </summary>
    Private Sub EnableBrickPile()
        ' Worked example: short with a pallet allows brick piling, but short with no container, or
        ' oversized with a pallet, does not.
        Dim allowed As Boolean = optShort.Checked And (optPallet.Checked Or optMonotainer.Checked)
        chkBrickPile.Enabled = allowed
        ' Clearing the box raises ChkBrickPile_CheckStateChanged, which also clears the three
        ' level boxes and sets doBrickPile to False.
        If Not allowed Then chkBrickPile.CheckState = CheckState.Unchecked
    End Sub

    ''' <summary>The smallest bundle the mail type allows.</summary>
    Private Function GetMinBunSize() As Integer
        ' The minimum depends on sortType as last written to the job, which GrabInfoScreen1 and
        ' JobToForm set.
        Return GetBundleMinimum(typeAutomate.JobFlow(JobNumber).caSortOptions.sortType)
    End Function

    ''' <summary>A disabled box is greyed (clGray) so the user sees the value is not asked for.</summary>
    Private Sub EnableGreyOutTextBox(ByVal txt As TextBox, ByVal enable As Boolean)
        txt.Enabled = enable
        ' clGray is converted as an OLE colour value, and an enabled box goes back to the normal
        ' window colour.
        txt.BackColor = If(enable, SystemColors.Window, ColorTranslator.FromOle(clGray))
    End Sub

    ''' <summary>
    ''' The option handlers call this after a size or container change. It recalculates only when
    ''' the piece figures are already known.
    ''' </summary>
    Private Sub RecalculateMaximums()
        With typeAutomate.JobFlow(JobNumber).caSortOptions
            ' Skipped while a template or the job is being loaded, so filling the controls doesn't
            ' recalculate halfway through. Note that the thickness is read from the job but the
            ' weight from its text box.
            If Not loadingSortTemplate AndAlso .pieceThickness > 0 AndAlso txtPieceWeight.Text <> "" Then CalculateMaxBundleMaxContainer()
        End With
    End Sub

    Private Sub OptPubMachineable_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPubMachineable.CheckedChanged
        ' Re-runs the dimensional check on each change of this button, whether it was checked or
        ' unchecked.
        SetMailSizeChoices()
    End Sub

    Private Sub OptOver_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOver.CheckedChanged
        ' CheckedChanged also fires on the button that loses the check. Acting only when the
        ' button is checked means the newly chosen size is the one written.
        If optOver.Checked Then
            typeAutomate.JobFlow(JobNumber).caSortOptions.mailSize = "OVERSIZED"
            ' Brick piling is allowed only for short mail, so choosing oversized disables it and
            ' clears it.
            EnableBrickPile()
            RecalculateMaximums()
        End If
    End Sub

    Private Sub OptDimensional_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDimensional.CheckedChanged
        ' Dimensional also turns brick piling off through EnableBrickPile, because brick piling
        ' requires short mail.
        If optDimensional.Checked Then
            typeAutomate.JobFlow(JobNumber).caSortOptions.mailSize = "DIMENSIONAL"
            EnableBrickPile()
            RecalculateMaximums()
        End If
    End Sub

    Private Sub OptShortSize_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optShort.CheckedChanged
        If optShort.Checked Then
            typeAutomate.JobFlow(JobNumber).caSortOptions.mailSize = "STANDARD"
            RecalculateMaximums()
        End If
    End Sub

    Private Sub OptLetterFlatainer_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLetterFlatainer.CheckedChanged
        ' Only the button being checked writes the container type; its partner's unchecked event
        ' does nothing.
        If optLetterFlatainer.Checked Then
            typeAutomate.JobFlow(JobNumber).caSortOptions.containerType = "LETTERFLATAINER"
            RecalculateMaximums()
        End If
    End Sub

    Private Sub OptFlatTub_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFlatTub.CheckedChanged
        If optFlatTub.Checked Then
            typeAutomate.JobFlow(JobNumber).caSortOptions.containerType = "FLATTUB"
            RecalculateMaximums()
        End If
    End Sub

    Private Sub OptPallet_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPallet.CheckedChanged
        ' The job is written only by the checked button, but EnableBrickPile runs on both the
        ' check and the uncheck. Either way the container change is reflected in whether brick
        ' piling is allowed.
        If optPallet.Checked Then typeAutomate.JobFlow(JobNumber).caSortOptions.monoPalType = "Pallet"
        EnableBrickPile()
    End Sub

    Private Sub OptMonotainer_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMonotainer.CheckedChanged
        If optMonotainer.Checked Then typeAutomate.JobFlow(JobNumber).caSortOptions.monoPalType = "Monotainer"
        EnableBrickPile()
    End Sub

    Private Sub OptNoMonoPallet_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optNoMonoPallet.CheckedChanged
        ' No container is stored as an empty string. JobToForm and GrabInfoScreen4 use the same
        ' empty value for it.
        If optNoMonoPallet.Checked Then typeAutomate.JobFlow(JobNumber).caSortOptions.monoPalType = ""
        EnableBrickPile()
    End Sub

    ''' <summary>The brick piling levels only apply to a brick piled mailing.</summary>
    Private Sub ChkBrickPile_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBrickPile.CheckStateChanged
        ' CheckState rather than Checked: an indeterminate box counts as not brick piled.
        Dim brickPile As Boolean = (chkBrickPile.CheckState = CheckState.Checked)
        chkLevel3.Enabled = brickPile
        chkLevel4.Enabled = brickPile
        chkResidue.Enabled = brickPile
        ' Unchecking the levels as well means GrabInfoScreen4 can't store a level for a mailing
        ' that isn't brick piled.
        If Not brickPile Then
            chkLevel3.Checked = False
            chkLevel4.Checked = False
            chkResidue.Checked = False
        End If
        ' Written at once, not only when screen 4 is read, so NextScreen sees the choice as soon
        ' as it changes.
        typeAutomate.JobFlow(JobNumber).caSortOptions.doBrickPile = brickPile
    End Sub

    Private Sub ChkVariableWeightThickness_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVariableWeightThickness.CheckStateChanged
        ' The enabling of the piece fields is handled in CheckVariableState, which ShowScreen also
        ' runs when screen 5 is shown.
        CheckVariableState()
    End Sub

    Private Sub ChkTimeCommitted_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTimeCommitted.CheckStateChanged
        ' The warning is shown exactly while the box is checked. JobToForm sets both of them
        ' together from the job.
        lblTimeComiitedWarning.Visible = (chkTimeCommitted.CheckState = CheckState.Checked)
    End Sub

    Private Sub ChkDoMailingPlan_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDoMailingPlan.CheckStateChanged
        Dim doPlan As Boolean = (chkDoMailingPlan.CheckState = CheckState.Checked)
        ' The plan file box and its Browse button are usable only while a plan is requested.
        txtMailingPlanFile.Enabled = doPlan
        cmdMailingPlanBrowse.Enabled = doPlan
        ' Unchecking also removes any error left from an earlier check of the plan file.
        If Not doPlan Then lblMailingPlanFileError.Text = ""
    End Sub

    Private Sub ChkOrderPrePerfed_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOrderPrePerfed.CheckStateChanged
        ' The order labels frame is visible exactly while the pre-perfed box is checked. JobToForm
        ' does the same thing directly.
        frmOrderLabels.Visible = (chkOrderPrePerfed.CheckState = CheckState.Checked)
    End Sub

#End Region

#Region "Reading the screens"

    Private Function GrabInfoScreen1(ByVal skipValidation As Boolean) As Boolean
        ' The first checked button in the list decides. Because the buttons act as one group, at
        ' most one is expected to be checked.
        For Each t As Tuple(Of RadioButton, String, Boolean) In MailTypeButtons()
            If t.Item1.Checked Then
                With typeAutomate.JobFlow(JobNumber).caSortOptions
                    .sortType = t.Item2
                    .machineableLabelsOnly = t.Item3
                    ' Worked example: optPCTMachineableLabelsOnly stores sortType
                    ' "PCT_MACHINEABLE", machineableLabelsOnly True and pctMode True.
                    .pctMode = t.Item2.StartsWith("PCT_")
                End With
                Return True
            End If
        Next
        If Not skipValidation Then MsgBox(Lt("Mail type must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
        ' With no button checked, validation refuses the screen. With skipValidation the result is
        ' True and the job's earlier mail type is left unchanged.
        Return skipValidation
    End Function

    Private Function GrabInfoScreen2(ByVal skipValidation As Boolean) As Boolean
        ' All checks come before any write, so a refused screen leaves the job exactly as it was.
        If Not skipValidation Then
            If Not CheckCustomerNames(cmbCPCCustomer) Then
                MsgBox(Lt("Customer Name must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
                cmbCPCCustomer.Focus()
                Return False
            End If
            ' A blank tax rate passes. OrElse makes sure CDbl is called only on text IsNumeric
            ' accepted. Worked example: "-1" is refused, while "0" and "7.5" pass.
            If Trim(txtTaxRate.Text) <> "" AndAlso (Not IsNumeric(txtTaxRate.Text) OrElse CDbl(txtTaxRate.Text) < 0) Then
                MsgBox(Lt("Tax rate must be a positive number."), MsgBoxStyle.OkOnly, "iAddress™")
                txtTaxRate.Focus()
                Return False
            End If
        End If
        ' .Date keeps only the day part of the picker's value.
        typeAutomate.JobFlow(JobNumber).MailingDate = dateTime.Value.Date
        ' The customer is looked up by the name shown in the combo. A blank combo leaves
        ' mailOnBeHalf as it was.
        If cmbCPCCustomer.Text <> "" Then typeAutomate.JobFlow(JobNumber).mailOnBeHalf.SetCustomerByCustomerName(cmbCPCCustomer.Text)
        With typeAutomate.JobFlow(JobNumber).caSortOptions
            ' The rate is stored as Single, so the Double that GetAnyDouble returns is narrowed
            ' here.
            .taxRate = CSng(GetAnyDouble(txtTaxRate.Text))
            .customerCAClientInformation = txtClientInformation.Text
            .customerReference = txtCustomerReference.Text
            .retiredPC = (chkUseRetiredPC.CheckState = CheckState.Checked)
            .includeUncorrectable = (chkIncludeUncorrectable.CheckState = CheckState.Checked)
            .includeQuestionable = (chkIncludeQuestionable.CheckState = CheckState.Checked)
            .uncodedAsResidue = (chkUncodedAsResidue.CheckState = CheckState.Checked)
            .splitLargeBundles = (chkSplitLargeBundles.CheckState = CheckState.Checked)
            .phantomMail = (chkPhantomMail.CheckState = CheckState.Checked)
        End With
        ' Like the mailing plan choice, the included addresses become the user's defaults unless a
        ' template set them.
        If Not templateLoaded Then
            ' templateLoaded is set by choosing or saving a sort template and cleared by deleting
            ' one or choosing the first entry. It decides whether these four boxes are saved as
            ' the user's defaults.
            SaveCASortOptionCheckBox("useRetiredPC", chkUseRetiredPC)
            SaveCASortOptionCheckBox("sortUncorrectable", chkIncludeUncorrectable)
            SaveCASortOptionCheckBox("sortQuestionable", chkIncludeQuestionable)
            SaveCASortOptionCheckBox("sortUncodedAsResidue", chkUncodedAsResidue)
        End If
        Return True
    End Function

    Private Function GrabInfoScreen3(ByVal skipValidation As Boolean) As Boolean
        ' Only the postal code is required; the office name and site number may be blank. All
        ' three are trimmed before they are stored.
        If Not skipValidation AndAlso Trim(txtOfficeOfDepositPC.Text) = "" Then
            MsgBox(Lt("Office of Deposit must be specified"), MsgBoxStyle.OkOnly, "iAddress™")
            txtOfficeOfDepositPC.Focus()
            Return False
        End If
        With typeAutomate.JobFlow(JobNumber).caSortOptions
            .officeOfDeposit = Trim(txtOfficeOfDeposit.Text)
            .officeOfDepositPC = Trim(txtOfficeOfDepositPC.Text)
            .officeOfDepositSiteNumber = Trim(txtOfficeOfDepositSiteNumber.Text)
        End With
        Return True
    End Function

    Private Function GrabInfoScreen4(ByVal skipValidation As Boolean) As Boolean
        If Not skipValidation Then
            ' These checks only run when validation is on. If skipValidation lets an empty group
            ' through, the If chains below keep the job's previous size and container.
            If Not (optShort.Checked Or optOver.Checked Or optDimensional.Checked) Then
                MsgBox(Lt("Mail size must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            End If
            If Not (optLetterFlatainer.Checked Or optFlatTub.Checked) Then
                MsgBox(Lt("Container type must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            End If
        End If
        With typeAutomate.JobFlow(JobNumber).caSortOptions
            ' The order of the tests decides which size wins if more than one button reads as
            ' checked: oversized, then dimensional, then standard.
            .mailSize = If(optOver.Checked, "OVERSIZED", If(optDimensional.Checked, "DIMENSIONAL", If(optShort.Checked, "STANDARD", .mailSize)))
            .mailSizeRigid = chkRigid.Checked
            .containerType = If(optFlatTub.Checked, "FLATTUB", If(optLetterFlatainer.Checked, "LETTERFLATAINER", .containerType))
            ' Unlike size and container, the pallet choice has no fallback. When neither pallet
            ' nor monotainer is checked it becomes the empty string, the same value
            ' optNoMonoPallet writes.
            .monoPalType = If(optPallet.Checked, "Pallet", If(optMonotainer.Checked, "Monotainer", ""))
            ' The brick pile box has already been cleared by EnableBrickPile when brick piling
            ' isn't allowed, so this stores False in that case.
            .doBrickPile = chkBrickPile.Checked
            .level3 = chkLevel3.Checked
            .level4 = chkLevel4.Checked
            .residue = chkResidue.Checked
        End With
        Return True
    End Function

    Private Function GrabInfoScreen5(ByVal skipValidation As Boolean) As Boolean
        Dim variable As Boolean = (chkVariableWeightThickness.CheckState = CheckState.Checked)
        ' With variable weight and thickness, none of the piece values are checked, but they are
        ' still stored below from whatever the boxes hold.
        If Not skipValidation And Not variable Then
            ' Zero is refused as well as negative numbers. OrElse means CDbl only ever sees text
            ' that IsNumeric accepted.
            If Not IsNumeric(txtPieceWeight.Text) OrElse CDbl(txtPieceWeight.Text) <= 0 Then
                MsgBox(Lt("The weight is not valid."), MsgBoxStyle.OkOnly, "iAddress™")
                txtPieceWeight.Focus()
                Return False
            End If
            If Not IsNumeric(txtPieceThickness.Text) OrElse CDbl(txtPieceThickness.Text) <= 0 Then
                MsgBox(Lt("The thickness is not valid."), MsgBoxStyle.OkOnly, "iAddress™")
                txtPieceThickness.Focus()
                Return False
            End If
            ' The same message is shown when either maximum is not a number. Worked example: 50
            ' per bundle with 40 per container is refused, while 40 and 40 pass.
            If Not IsNumeric(txtMaxBundle.Text) OrElse Not IsNumeric(txtMaxContainer.Text) OrElse CDbl(txtMaxBundle.Text) > CDbl(txtMaxContainer.Text) Then
                MsgBox(Lt("A bundle cannot hold more pieces than a container."), MsgBoxStyle.OkOnly, "iAddress™")
                txtMaxBundle.Focus()
                Return False
            End If
        End If
        With typeAutomate.JobFlow(JobNumber).caSortOptions
            .variableThickness = variable
            .pieceWeight = GetAnyDouble(txtPieceWeight.Text)
            .pieceThickness = GetAnyDouble(txtPieceThickness.Text)
            .pieceLength = GetAnyDouble(txtPieceLength.Text)
            .pieceHeight = GetAnyDouble(txtPieceHeight.Text)
            ' Both maximums are stored through GetAnyShort, so they have to fit a Short.
            .maxPerBundle = GetAnyShort(txtMaxBundle.Text)
            .maxPerContainer = GetAnyShort(txtMaxContainer.Text)
            .timeCommitted = (chkTimeCommitted.CheckState = CheckState.Checked)
        End With
        Return True
    End Function

#End Region

#Region "Loading the job into the screens"

    ''' <summary>
    ''' Copies the job's options into every screen's controls at once, so the page opens showing the
    ''' job's state whichever screen comes first.
    ''' </summary>
    Private Sub JobToForm()
        Dim wasLoading As Boolean = loadingSortTemplate
        ' The loading flag makes RecalculateMaximums and CmbSortTemplate_SelectedIndexChanged do
        ' nothing while the controls are set. The earlier value is saved and put back, so a caller
        ' that already set the flag keeps it.
        loadingSortTemplate = True
        Try
            With typeAutomate.JobFlow(JobNumber).caSortOptions
                For Each t As Tuple(Of RadioButton, String, Boolean) In MailTypeButtons()
                    ' A button is checked only when both the sort type and the labels-only flag
                    ' match. Worked example: PUBMAIL_MACHINEABLE with labels-only False checks
                    ' optPubMachineable and unchecks optPubMachineableLabelsOnly.
                    t.Item1.Checked = (t.Item2 = .sortType And t.Item3 = .machineableLabelsOnly)
                Next
                ' DateTimePicker throws when given a value below its MinDate, so an earlier date,
                ' including an unset one, leaves the picker as it was.
                If typeAutomate.JobFlow(JobNumber).MailingDate >= dateTime.MinDate Then dateTime.Value = typeAutomate.JobFlow(JobNumber).MailingDate
                txtTaxRate.Text = CStr(.taxRate)
                ' When there is no stored client information, the job name is shown in its place.
                txtClientInformation.Text = If(.customerCAClientInformation <> "", .customerCAClientInformation, typeAutomate.JobFlow(JobNumber).JOBNAME)
                txtCustomerReference.Text = .customerReference
                chkUseRetiredPC.Checked = .retiredPC
                chkIncludeUncorrectable.Checked = .includeUncorrectable
                chkIncludeQuestionable.Checked = .includeQuestionable
                chkUncodedAsResidue.Checked = .uncodedAsResidue
                chkSplitLargeBundles.Checked = .splitLargeBundles
                chkPhantomMail.Checked = .phantomMail
                txtOfficeOfDeposit.Text = .officeOfDeposit
                txtOfficeOfDepositPC.Text = .officeOfDepositPC
                txtOfficeOfDepositSiteNumber.Text = .officeOfDepositSiteNumber
                ' Setting these buttons raises their CheckedChanged handlers, which write the same
                ' size, container and pallet values back into the job and re-run EnableBrickPile.
                optShort.Checked = (.mailSize = "STANDARD")
                optOver.Checked = (.mailSize = "OVERSIZED")
                optDimensional.Checked = (.mailSize = "DIMENSIONAL")
                chkRigid.Checked = .mailSizeRigid
                optLetterFlatainer.Checked = (.containerType = "LETTERFLATAINER")
                ' "FLAT_TUB" is accepted here as well as "FLATTUB", but GrabInfoScreen4 and
                ' OptFlatTub_CheckedChanged only ever store "FLATTUB".
                optFlatTub.Checked = (.containerType = "FLATTUB" Or .containerType = "FLAT_TUB")
                ' Pallet and monotainer are compared without regard to case, while no container
                ' needs an exact empty string.
                optPallet.Checked = (UCase(.monoPalType) = "PALLET")
                optMonotainer.Checked = (UCase(.monoPalType) = "MONOTAINER")
                optNoMonoPallet.Checked = (.monoPalType = "")
                ' The brick pile values are copied first because EnableBrickPile and the brick
                ' pile box's handler can clear the levels and doBrickPile in the job before they
                ' are put back.
                Dim brickPile As Boolean = .doBrickPile, level3 As Boolean = .level3, level4 As Boolean = .level4, residue As Boolean = .residue
                EnableBrickPile()
                ' CheckState, not Checked: Mono raises CheckStateChanged (which sets the levels) only for it.
                chkBrickPile.CheckState = If(brickPile And chkBrickPile.Enabled, CheckState.Checked, CheckState.Unchecked)
                ' The levels are set after the brick pile box, so the clearing done by its handler
                ' can't undo them. A level is still stored checked while its box is disabled.
                chkLevel3.Checked = level3
                chkLevel4.Checked = level4
                chkResidue.Checked = residue
                chkVariableWeightThickness.Checked = .variableThickness
                ' A zero or negative stored value shows an empty box rather than "0", which the
                ' screen 5 checks then refuse when validation is on.
                txtPieceWeight.Text = If(.pieceWeight > 0, CStr(.pieceWeight), "")
                txtPieceThickness.Text = If(.pieceThickness > 0, CStr(.pieceThickness), "")
                txtPieceLength.Text = If(.pieceLength > 0, CStr(.pieceLength), "")
                txtPieceHeight.Text = If(.pieceHeight > 0, CStr(.pieceHeight), "")
                txtMaxBundle.Text = If(.maxPerBundle > 0, CStr(.maxPerBundle), "")
                txtMaxContainer.Text = If(.maxPerContainer > 0, CStr(.maxPerContainer), "")
                chkTimeCommitted.Checked = .timeCommitted
                lblTimeComiitedWarning.Visible = .timeCommitted
                ' Unlike the piece fields, these pallet counts are shown even when they are zero.
                txtMinPiecesPerPalletInProv.Text = CStr(.minBrickPilePiecesPerPalletInProv)
                txtMinPiecesPerPalletOutProv.Text = CStr(.minBrickPilePiecesPerPalletOutProv)
                txtMaxPiecesPerPallet.Text = CStr(.maxBrickPilePiecesPerPallet)
                chkOelFrontAndEnd.Checked = .OELFrontAndEnd
                txtOelNumStars.Text = CStr(.OELNumberOfStars)
                ' A position outside these three cases leaves the combo's selection as it was.
                Select Case .OELStarsPosition
                    Case JWiz_modGlobals.CASort.enumOELPosition.Back : cmbStarsFirst.SelectedIndex = 0
                    Case JWiz_modGlobals.CASort.enumOELPosition.Front : cmbStarsFirst.SelectedIndex = 1
                    Case JWiz_modGlobals.CASort.enumOELPosition.NoPref : cmbStarsFirst.SelectedIndex = 2
                End Select
                txtBundleBreakString.Text = .bundleBreakString
                txtContainerBreakString.Text = .containerBreakString
                txtPalletBreakString.Text = .palletBreakString
                chkBagBunWithBreak.Checked = .bagBunWithBreak
                ' The label counts belong only to the labels-only types; otherwise the boxes keep
                ' what they held.
                If .machineableLabelsOnly Then
                    txtNumberOfContainerLables.Text = CStr(.machineableLabelsOnlyNumberOfContainers)
                    txtNumberOfPalletLables.Text = CStr(.machineableLabelsOnlyNumberOfPallets)
                    ChkFillLabelPage.Checked = .machineableLabelsOnlyContaiersFillPage
                End If
            End With
        Finally
            ' Finally puts the flag back even when a value fails to load, so the page's handlers
            ' don't stay switched off.
            loadingSortTemplate = wasLoading
        End Try
        ' The handler is called directly so that the plan file controls match the box even when no
        ' change event was raised.
        ChkDoMailingPlan_CheckStateChanged(chkDoMailingPlan, EventArgs.Empty)
        frmOrderLabels.Visible = chkOrderPrePerfed.Checked
    End Sub

    Private Sub FormSortation2011_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        SetCaptions()
        ' The form is first sized to Panel1 and then sized again after Panel1 moves below the
        ' instructions and the first screen's frame, so the form ends at the panel's new bottom.
        ClientSize = New Size(Panel1.Width, Panel1.Bottom)
        Panel1.Location = New Point(0, lblInstructions.Bottom + 8 + FrameMailType.Height + 4)
        ClientSize = New Size(Panel1.Width, Panel1.Bottom)

        Dim names As New List(Of String), numbers As New List(Of String)
        cmbCPCCustomer.Items.Clear()
        ' names and numbers are new lists passed to SetCustomerName; they aren't used again in
        ' this method.
        SetCustomerName(cmbCPCCustomer, names, numbers)
        ' The job's customer is selected only when the refilled list contains it; otherwise the
        ' combo keeps whatever SetCustomerName left in it.
        If typeAutomate.JobFlow(JobNumber).mailOnBeHalf.CustomerName <> "" AndAlso cmbCPCCustomer.Items.Contains(typeAutomate.JobFlow(JobNumber).mailOnBeHalf.CustomerName) Then
            cmbCPCCustomer.Text = typeAutomate.JobFlow(JobNumber).mailOnBeHalf.CustomerName
        End If

        ' The flag is held while the sort template list is refilled, so its SelectedIndexChanged
        ' handler doesn't apply a template during loading.
        loadingSortTemplate = True
        LoadTemplateWithoutNew(cmbSortTemplate, Me.Name)
        loadingSortTemplate = False
        LoadDefaultOptions()
        ' JobToForm runs after the defaults, so every control it sets ends up showing the job's
        ' value.
        JobToForm()

        ' Coming back from a later step reopens the page on its last screen, with the path to it.
        screenHistory.Clear()
        Dim screen As Integer = SCREEN_MAIL_TYPE
        ' With no stored mail type the page starts on screen 1, even when coming back. Worked
        ' example: short mail without brick piling rebuilds the history as 1, 2, 3, 4, 5 and shows
        ' screen 7.
        If ReturnFromNextStep And typeAutomate.JobFlow(JobNumber).caSortOptions.sortType <> "" Then
            ' The loop ends because every path from screen 1 reaches a screen whose NextScreen is
            ' 0. The advanced screen is never on that path.
            Do While NextScreen(screen) <> 0
                screenHistory.Add(screen)
                screen = NextScreen(screen)
            Loop
        End If
        ShowScreen(screen)
    End Sub

    ''' <summary>
    ''' Only Process sets wizProceed, so however else the page closes the controller goes back to
    ''' the previous step; the next showing starts again from the job's options.
    ''' </summary>
    Private Sub FormSortation2011_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The history is cleared here and again at the next Load, so a closed page leaves no path
        ' behind.
        ToolTip1.RemoveAll()
        screenHistory.Clear()
    End Sub

#End Region

#Region "Buttons"

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        ' The result is first used only to stop on a last screen. It is worked out again after the
        ' screen is read, because reading it can change the options NextScreen depends on.
        Dim screen As Integer = NextScreen(ScreenNum)
        ' A refused screen keeps the user where they are, with nothing added to the history.
        If screen = 0 OrElse Not GrabInfoScreen(ScreenNum, False) Then Exit Sub
        ' The advanced options return to the screen that opened them, which is already in the path.
        If ScreenNum = SCREEN_ADVANCED Then
            ' CmdAdvancedOptions_Click pushed the opening screen, so popping it here leaves the
            ' history as it was before the advanced screen opened.
            screen = screenHistory(screenHistory.Count - 1)
            screenHistory.RemoveAt(screenHistory.Count - 1)
        Else
            screen = NextScreen(ScreenNum)
            ' Only a forward move pushes the screen being left, so Back retraces exactly the
            ' screens that were shown.
            screenHistory.Add(ScreenNum)
        End If
        ShowScreen(screen)
    End Sub

    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        If screenHistory.Count = 0 Then
            ' Back on the first screen leaves the page for the wizard's previous step.
            wizProceed = False
            Me.Close()
            Exit Sub
        End If
        ' Back doesn't read the current screen into the job. Its controls keep their values until
        ' Next or Process reads that screen.
        Dim screen As Integer = screenHistory(screenHistory.Count - 1)
        screenHistory.RemoveAt(screenHistory.Count - 1)
        ShowScreen(screen)
    End Sub

    Private Sub CmdFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFinish.Click
        ' Process is enabled only on a last screen, so only that screen is read here. The earlier
        ' screens were already read by Next, or, when coming back, were loaded from the job by
        ' JobToForm.
        If Not GrabInfoScreen(ScreenNum, False) Then Exit Sub
        ' doSortation is set only after the screen is accepted.
        typeAutomate.JobFlow(JobNumber).caSortOptions.doSortation = True
        wizProceed = True
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The page closes only when CancelWizard returns True; otherwise the user stays on the
        ' same screen.
        If CancelWizard() Then
            wizProceed = False
            Me.Close()
        End If
    End Sub

    Private Sub CmdAdvancedOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdvancedOptions.Click
        ' Validation is skipped, so a partly filled screen can still open the advanced options.
        ' Its values are stored as they stand.
        If Not GrabInfoScreen(ScreenNum, True) Then Exit Sub
        ' The opening screen is pushed so that both Next and Back on the advanced screen can
        ' return to it.
        screenHistory.Add(ScreenNum)
        ShowScreen(SCREEN_ADVANCED)
    End Sub

    Private Sub CmdResetDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdResetDefaults.Click
        ResetJobDefaults()
    End Sub

    Private Sub CmdShowOffices_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowOffices.Click
        ' When the mail size maps to 0, the office list is asked for with the standard size.
        Dim size As Short = getIntMailSize(typeAutomate.JobFlow(JobNumber).caSortOptions.mailSize)
        Dim deposit As DepositOffice = GetFormOfficeOfDeposit.GetDepositOffice(Me, If(size = 0, CShort(CA_MailSize.Standard), size))
        ' The fields stay as they were when the office dialog returns Nothing.
        If deposit IsNot Nothing Then
            ' The office name is made from the city and the province with one space between them.
            txtOfficeOfDeposit.Text = deposit.city & Space(1) & deposit.prov
            txtOfficeOfDepositPC.Text = deposit.pc
            txtOfficeOfDepositSiteNumber.Text = deposit.site
        End If
    End Sub

#End Region

#Region "Templates"

    ''' <summary>Saves the page's settings as a sort template (the three Save template buttons).</summary>
    Private Sub SaveSortTemplate()
        ' The first entry isn't a saved template, so saving from it passes an empty name to
        ' SaveGenericTemplate.
        Dim name As String = If(cmbSortTemplate.SelectedIndex > 0, cmbSortTemplate.Text, "")
        name = Template.SaveGenericTemplate(name, Me, Template.TemplateType.Generic)
        ' An empty name coming back from SaveGenericTemplate means nothing was saved, so the list
        ' and the flags are left alone.
        If name = "" Then Exit Sub
        ' The list is refilled under the loading flag, so selecting the new name doesn't load the
        ' template back onto the page.
        loadingSortTemplate = True
        LoadTemplateWithoutNew(cmbSortTemplate, Me.Name)
        cmbSortTemplate.Text = name
        loadingSortTemplate = False
        activeSortTemplate = name
        ' With templateLoaded set, GrabInfoScreen2 stops saving the address checkboxes as the
        ' user's defaults.
        templateLoaded = True
    End Sub

    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        SaveSortTemplate()
    End Sub

    Private Sub CmdSave2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave2.Click
        SaveSortTemplate()
    End Sub

    Private Sub CmdSave3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave3.Click
        SaveSortTemplate()
    End Sub

    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        ' Index 0 or no selection means there is no template to delete.
        If cmbSortTemplate.SelectedIndex <= 0 Then Exit Sub
        If MsgBox(Lt("Delete the template") & " " & cmbSortTemplate.Text & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Delete")) <> MsgBoxResult.Yes Then Exit Sub
        Dim tpl As New Template
        ' The server copy is deleted only when the name can be found as a generic template for
        ' this form.
        If tpl.SetTemplateByTemplateName(cmbSortTemplate.Text, Me.Name, Template.TemplateType.Generic) Then tpl.DeleteTemplateOnServer()
        loadingSortTemplate = True
        LoadTemplateWithoutNew(cmbSortTemplate, Me.Name)
        loadingSortTemplate = False
        activeSortTemplate = ""
        ' Once the template is gone the page counts as having no template, so GrabInfoScreen2
        ' saves its defaults again.
        templateLoaded = False
    End Sub

    ''' <summary>Puts the chosen sort template's values on the page; the first entry does nothing.</summary>
    Private Sub CmbSortTemplate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSortTemplate.SelectedIndexChanged
        ' The template lists are refilled under this flag, and that refilling must not apply a
        ' template.
        If loadingSortTemplate Then Exit Sub
        If cmbSortTemplate.SelectedIndex <= 0 Then
            activeSortTemplate = ""
            templateLoaded = False
            Exit Sub
        End If
        Dim tpl As New Template
        ' A name that can't be found is ignored, and the active template stays as it was.
        If Not tpl.SetTemplateByTemplateName(cmbSortTemplate.Text, Me.Name, Template.TemplateType.Generic) Then Exit Sub
        Dim name As String = cmbSortTemplate.Text
        loadingSortTemplate = True
        Try
            ' Putting the template's values on the form can change the combo's text, so the chosen
            ' name is restored afterwards. The flag stops the template from being applied again
            ' while that happens.
            tpl.SetGenericTemplateToForm(Me)
            cmbSortTemplate.Text = name
        Finally
            loadingSortTemplate = False
        End Try
        activeSortTemplate = name
        templateLoaded = True
    End Sub

    Private Sub CmbLabelTemplate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLabelTemplate.SelectedIndexChanged
        ' The label and report handlers both check the sort template flag, so refilling during
        ' sort template loading doesn't load a label template.
        If loadingLabelTemplate Or loadingSortTemplate Then Exit Sub
        loadingLabelTemplate = True
        Try
            ' The settings file is opened read-only and is disposed by the Using block as soon as
            ' the template is loaded.
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                activeLabelTemplate = New LabelTemplate()
                activeLabelTemplate.LoadTemplate(cmbLabelTemplate.Text, db)
            End Using
            lblLabelSummary.Text = activeLabelTemplate.GetSummary(lblLabelSummary, ToolTip1)
            ' activeTemplate is also written by the report template handler, so it holds whichever
            ' of the two was chosen last.
            activeTemplate = cmbLabelTemplate.Text
        Finally
            loadingLabelTemplate = False
        End Try
    End Sub

    Private Sub CmbReportTemplate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbReportTemplate.SelectedIndexChanged
        If loadingReportTemplate Or loadingSortTemplate Then Exit Sub
        loadingReportTemplate = True
        Try
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                activeReportTemplate = New ReportTemplate()
                activeReportTemplate.LoadTemplate(cmbReportTemplate.Text, db)
            End Using
            lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
            activeTemplate = cmbReportTemplate.Text
        Finally
            loadingReportTemplate = False
        End Try
    End Sub

    ''' <summary>The template boxes take a template from their list only; typed text is refused.</summary>
    Private Sub CmbLabelTemplate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbLabelTemplate.KeyPress
        ' Marking each keystroke as handled stops it from reaching the box, so the text can only
        ' change through the list.
        eventArgs.Handled = True
    End Sub

    Private Sub CmbReportTemplate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbReportTemplate.KeyPress
        eventArgs.Handled = True
    End Sub

    Private Sub CmdLabelTemplateManage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLabelTemplateManage.Click
        Using dlg As New FormLabelOptions
            ' The current template is kept before the dialog can replace it.
            previousUserLabelTemplate = activeLabelTemplate
            activeLabelTemplate = dlg.SetActivetemplate(Me, activeLabelTemplate)
        End Using
        loadingLabelTemplate = True
        ' The refill runs with the label flag set, so CmbLabelTemplate_SelectedIndexChanged
        ' doesn't reload the template the dialog just returned.
        LoadTemplateWithoutNew(cmbLabelTemplate, "FormLabelOptions")
        If activeLabelTemplate IsNot Nothing Then
            ' A name that the refilled list doesn't contain is added, so the combo can still show
            ' it.
            If Not cmbLabelTemplate.Items.Contains(activeLabelTemplate.Name) Then cmbLabelTemplate.Items.Add(activeLabelTemplate.Name)
            cmbLabelTemplate.Text = activeLabelTemplate.Name
            lblLabelSummary.Text = activeLabelTemplate.GetSummary(lblLabelSummary, ToolTip1)
        End If
        loadingLabelTemplate = False
    End Sub

    Private Sub CmdReportTemplateManage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReportTemplateManage.Click
        Using dlg As New FormReportOptions
            previousUserReportTemplate = activeReportTemplate
            ' The report template dialog gets the two extra flags False and True.
            activeReportTemplate = dlg.SetActivetemplate(Me, activeReportTemplate, False, True)
        End Using
        loadingReportTemplate = True
        LoadTemplateWithoutNew(cmbReportTemplate, "FormReportOptions")
        If activeReportTemplate IsNot Nothing Then
            ' As with labels, a template missing from the refilled list is added so its name can
            ' be shown.
            If Not cmbReportTemplate.Items.Contains(activeReportTemplate.Name) Then cmbReportTemplate.Items.Add(activeReportTemplate.Name)
            cmbReportTemplate.Text = activeReportTemplate.Name
            lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
        End If
        loadingReportTemplate = False
    End Sub

#End Region

End Class
