' Runs a multi-screen sort-setup wizard that spans three forms (FormSortation,
' FormSortElectronicFiles and FormSortSummaryScreen). GetScreenNum picks the next screen number
' from the job's sort options, skipping screens the job does not need. ShowScreen hides every
' panel on the given form and hands off to a per-form routine. That routine places the chosen
' panel at 9,87, fills its lists, restores earlier input through LoadPrevValues and sets the
' instruction label. The module-level instructionInfoText and instructionErrorText are shared by
' the instruction routines, and each per-form routine clears the info text before the screen is
' shown.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO

Partial Module JWiz_modSortControls

    ''' <summary>
    ''' Returns the screen to show after moving `direction` steps from `screenInProgression`,
    ''' skipping screens that the current job's USSortOptions make unnecessary. Screens 1–4 and 12
    ''' are never skipped, and screen 99 passes through unchanged. Each pass of the loop applies the
    ''' skip rules in ascending order, and it repeats until a pass moves nothing. Forward skips can
    ''' chain within one pass, but backward skips may need several passes.
    ''' </summary>
    Public Function GetScreenNum(ByVal direction As Int16, ByVal screenInProgression As Int16, ByVal currentlyShowing As Int16) As Int16
        ' When stepping back while a side screen is showing (for example 99 while the progression
        ' is at 4), stay on the progression screen itself rather than moving one further back.
        If screenInProgression <> currentlyShowing And direction < 0 Then Return screenInProgression
        ' A result of 1 or 0 is returned at once, without the skip rules.
        If screenInProgression + direction = 1 Then Return 1
        If screenInProgression + direction = 0 Then Return 0

        Dim nextpos As Int16 = screenInProgression + direction
        Dim lastpos As Int16
        With JobFlow(jobNumber).USSortOptions
            ' Backward example, with DoMailDat true and DoShippingServicesFile false, starting at
            ' 12 and moving -1. Pass 1 turns 11 into 10, pass 2 turns 10 into 9, pass 3 turns 9
            ' into 8, and pass 4 turns 8 into 7. Pass 5 leaves 7 alone (Mail.dat is on), so the
            ' function returns 7.
            Do
                lastpos = nextpos
                ' Screen 5 is only kept for mail class 102. Each time it is skipped, its
                ' FormSortation data is cleared through ClearInfoFormSortationStuff(5).
                If nextpos = 5 And Not (.MailClass = 102) Then
                    'Complete only used for ADC mail class. We don't need to load all these screens because we skip them. 
                    nextpos = nextpos + direction
                    ClearInfoFormSortationStuff(5)
                End If
                ' Screen 6 is needed when either Mail.dat or the shipping services file is
                ' produced.
                If nextpos = 6 And Not .DoMailDat And Not .DoShippingServicesFile Then 'nondestructive:  don't load Full Service screen
                    nextpos = nextpos + direction
                End If
                If nextpos = 7 And Not .DoMailDat Then 'Mail.dat info not needed, skip this screen
                    nextpos = nextpos + direction
                End If
                If nextpos = 8 And Not .DoShippingServicesFile Then
                    nextpos = nextpos + direction
                End If
                If nextpos = 9 And Not .DoShippingServicesFile Then
                    nextpos = nextpos + direction
                End If
                ' Screens 10 and 11 need both the shipping services file and the international
                ' customs flag on the job's mdo.
                If nextpos = 10 And (Not .DoShippingServicesFile Or Not JobFlow(jobNumber).mdo.DoInternationalCustoms) Then
                    nextpos = nextpos + direction
                End If
                If nextpos = 11 And (Not .DoShippingServicesFile Or Not JobFlow(jobNumber).mdo.DoInternationalCustoms) Then
                    nextpos = nextpos + direction
                End If
            Loop Until nextpos = lastpos
        End With

        Return nextpos
    End Function

    ''' <summary>
    ''' Builds the instruction text for a screen number. It also resets the label to black on white
    ''' and hides picBack on the three known forms. Screens 1–12 and 99 have text; any other number
    ''' yields only the info text, if there is any.
    ''' </summary>
    Public Function WriteInstructions(ByRef frm As Form, ByRef currentlyShowing As Int16) As String
        Dim instructions As String = String.Empty
        ' The form type is compared exactly, so subclasses of these forms are not matched.
        If frm.GetType = GetType(FormSortation) Then
            DirectCast(frm, FormSortation).lblInstructions.ForeColor = Color.Black
            DirectCast(frm, FormSortation).lblInstructions.BackColor = Color.White
            DirectCast(frm, FormSortation).picBack.Visible = False
        ElseIf frm.GetType = GetType(FormSortElectronicFiles) Then
            DirectCast(frm, FormSortElectronicFiles).lblInstructions.ForeColor = Color.Black
            DirectCast(frm, FormSortElectronicFiles).lblInstructions.BackColor = Color.White
            DirectCast(frm, FormSortElectronicFiles).picBack.Visible = False
        ElseIf frm.GetType = GetType(FormSortSummaryScreen) Then
            DirectCast(frm, FormSortSummaryScreen).lblInstructions.ForeColor = Color.Black
            DirectCast(frm, FormSortSummaryScreen).lblInstructions.BackColor = Color.White
            DirectCast(frm, FormSortSummaryScreen).picBack.Visible = False
        End If ' add other forms here while adding advanced prep options form instructions and picture/image
        Select Case currentlyShowing
            Case 1
                instructions = Lt("Select the mailer information for your job, IMB is required") & Environment.NewLine &
                    Lt("Choose whether to produce the mail.dat or shipping services file")
            Case 2
                instructions = Lt("Select the mailing preparation information for this job")
            Case 3
                instructions = Lt("Enter the appropriate piece information and office of deposit (Drop Point)")
            Case 4
                instructions = Lt("Select the payment method, non-profit status, and") & Environment.NewLine &
                    Lt("The Sack/Tray and Pallet fill information")
            Case 5
                instructions = Lt("Enter Information about the Periodical Mailing")
            Case 6
                instructions = Lt("Move-update and service type code selection")
            Case 7
                instructions = Lt("These are USPS assigned ID's that are") & Environment.NewLine &
                    Lt("needed for processing Mail.Dat")
            Case 8
                instructions = Lt("Notification parties for Shipping Services")
            Case 9
                instructions = Lt("Select the options for your pieces") & Environment.NewLine &
                    Lt("requiring customs forms. (International)")
            Case 10
                instructions = Lt("If you are using an importer place") & Environment.NewLine &
                    Lt("their information here.")
            Case 11
                instructions = Lt("Information about each article in the package")
            Case 12
                instructions = Lt("Summary of sort parameters")
            Case 99
                instructions = Lt("Advanced Preparation Options for Pallets")
        End Select

        ' Any pending instructionInfoText is appended on its own line. A null, empty or whitespace
        ' info text adds nothing.
        Return instructions & If(String.IsNullOrWhiteSpace(instructionInfoText), String.Empty, Environment.NewLine & instructionInfoText)
    End Function

    ''' <summary>
    ''' This overload passes String.Empty, so it clears any earlier info text. Passing Nothing to
    ''' the other overload keeps it instead.
    ''' </summary>
    Public Sub SetInformationInstruction(ByRef frm As Form, ByVal currentlyShowing As Int16)
        SetInformationInstruction(frm, currentlyShowing, String.Empty)
    End Sub
    ''' <summary>
    ''' Shows the screen's instructions on the form's label. It clears any stored error text first
    ''' and stores infoText for WriteInstructions to append.
    ''' </summary>
    Public Sub SetInformationInstruction(ByRef frm As Form, ByVal currentlyShowing As Int16, ByVal infoText As String)
        instructionErrorText = String.Empty
        ' Nothing means "keep the current info text"; any other value, including an empty string,
        ' replaces it.
        If infoText IsNot Nothing Then instructionInfoText = infoText
        Dim lbl As Label, pictureBox As PictureBox

        If frm.GetType = GetType(FormSortation) Then
            lbl = DirectCast(frm, FormSortation).lblInstructions
            pictureBox = DirectCast(frm, FormSortation).picBack
        ElseIf frm.GetType = GetType(FormSortElectronicFiles) Then
            lbl = DirectCast(frm, FormSortElectronicFiles).lblInstructions
            pictureBox = DirectCast(frm, FormSortElectronicFiles).picBack
        ElseIf frm.GetType = GetType(FormSortSummaryScreen) Then
            lbl = DirectCast(frm, FormSortSummaryScreen).lblInstructions
            pictureBox = DirectCast(frm, FormSortSummaryScreen).picBack
        Else
            ' For other form types the label is left alone, but the stored error and info texts
            ' above have already been changed.
            Return
        End If
        lbl.ForeColor = Color.BlueViolet
        pictureBox.Visible = True
        ' The text is set last through WriteInstructions, which itself resets the label colours
        ' and picBack on the three known forms.
        lbl.Text = WriteInstructions(frm, currentlyShowing)
    End Sub

    ''' <summary>
    ''' Shows errorText in red in place of the screen instructions. It clears the stored info text
    ''' so that a later SetInformationInstruction call that passes Nothing does not bring back stale
    ''' info.
    ''' </summary>
    Public Sub SetErrorInstruction(ByRef frm As Form, ByVal errorText As String)
        instructionErrorText = errorText
        instructionInfoText = String.Empty
        Dim lbl As Label, pictureBox As PictureBox

        If frm.GetType = GetType(FormSortation) Then
            lbl = DirectCast(frm, FormSortation).lblInstructions
            pictureBox = DirectCast(frm, FormSortation).picBack
        ElseIf frm.GetType = GetType(FormSortElectronicFiles) Then
            lbl = DirectCast(frm, FormSortElectronicFiles).lblInstructions
            pictureBox = DirectCast(frm, FormSortElectronicFiles).picBack
        ElseIf frm.GetType = GetType(FormSortSummaryScreen) Then
            lbl = DirectCast(frm, FormSortSummaryScreen).lblInstructions
            pictureBox = DirectCast(frm, FormSortSummaryScreen).picBack
        Else
            ' For other form types only the stored error and info texts change.
            Return
        End If
        lbl.ForeColor = Color.Red
        pictureBox.Visible = True
        lbl.Text = errorText
    End Sub

    ''' <summary>
    ''' Shows screen `specifyScreen` on `frm`. It first hides every panel the form owns so that only
    ''' one is visible, then lets the per-form routine show and fill the panel it needs. Returns
    ''' Alt, which starts as the requested screen number and is passed by reference to the routines
    ''' for the first two forms.
    ''' </summary>
    Public Function ShowScreen(ByRef frm As Form, ByRef specifyScreen As Int16) As Int16
        Dim Alt As Int16 = specifyScreen

        'Starts by ensuring that all other screens aren't visible'
        If frm.GetType = GetType(FormSortation) Then
            ' Hides every FormSortation panel: mailer, class/piece, piece info, facility,
            ' periodical ads and advanced pallet (screens 1–5 and 99).
            With DirectCast(frm, FormSortation)
                .frameMailerInformation.Visible = False
                .frmClassAndPiece.Visible = False
                .frmPieceInfo.Visible = False
                .frmFacilityType.Visible = False
                .frmAds.Visible = False
                .frmAdvancedPallet.Visible = False
            End With
        ElseIf frm.GetType = GetType(FormSortElectronicFiles) Then
            ' Hides every FormSortElectronicFiles panel: screens 6–11.
            With DirectCast(frm, FormSortElectronicFiles)
                .frmMailDatID.Visible = False
                .frmElectronicOptions.Visible = False
                .frmShippingServices.Visible = False
                .frmCustomOptions.Visible = False
                .frmCustomImporters.Visible = False
                .frmCustomArticles.Visible = False
            End With
        ElseIf frm.GetType = GetType(FormSortSummaryScreen) Then
            With DirectCast(frm, FormSortSummaryScreen)
                .frmSortSummary.Visible = False
            End With
        End If

        If frm.GetType = GetType(FormSortation) Then
            ' frm is ByRef, so the caller's variable receives the form that the per-form routine
            ' returns.
            frm = ShowFormSortationStuff(DirectCast(frm, FormSortation), specifyScreen, Alt)
        ElseIf frm.GetType = GetType(FormSortElectronicFiles) Then
            frm = ShowFormSortElectronicFilesStuff(DirectCast(frm, FormSortElectronicFiles), specifyScreen, Alt)
        ElseIf frm.GetType = GetType(FormSortSummaryScreen) Then
            frm = ShowFormSortSummaryStuff(DirectCast(frm, FormSortSummaryScreen), specifyScreen)
        End If

        Return Alt
    End Function

    ''' <summary>
    ''' Shows FormSortation screens 1–5 and 99. The Back button starts hidden and each case turns it
    ''' back on. Any other screen number leaves every panel hidden and only sets the instructions.
    ''' </summary>
    Private Function ShowFormSortationStuff(ByRef frm As FormSortation, ByRef specifyScreen As Int16, ByRef alternateScreen As Int16) As Form
        ' The return value is set at the start, so the same form comes back whichever case runs.
        ShowFormSortationStuff = frm
        ' Clears extra info text so that the Nothing passed at the end to
        ' SetInformationInstruction leaves no old info from a previous screen.
        instructionInfoText = String.Empty
        frm.cmdBack.Visible = False
        frm.cmdNext.Visible = True
        frm.cmdCancel.Visible = True
        frm.lblInstructions.Visible = True
        With JobFlow(jobNumber).USSortOptions
            Select Case specifyScreen
                Case 1
                    ' Mailer Info screen
                    frm.frameMailerInformation.Left = 9
                    frm.frameMailerInformation.Top = 87
                    frm.frameMailerInformation.Visible = True
                    ' The company combos are emptied before LoadCompanyCombos, so repeat visits do
                    ' not duplicate entries. They are also filled before LoadPrevValues, so saved
                    ' selections can be matched.
                    frm.cmbPermitHolder.Items.Clear()
                    frm.cmbMailingAgent.Items.Clear()
                    frm.cmbPreparedFor.Items.Clear()
                    frm.LoadCompanyCombos()
                    ' On screen 1, Back is only offered when globalRunningPart is off.
                    If Not globalRunningPart Then frm.cmdBack.Visible = True
                    LoadPrevValues(frm, specifyScreen) 'Ensures Mailing Info is loaded up properly

                    ' ImportTemplates runs after the previous values are loaded.
                    ImportTemplates(frm)

                Case 99
                    ' Advanced prep options for pallets
                    frm.cmdBack.Visible = True
                    frm.frmAdvancedPallet.Left = 9
                    frm.frmAdvancedPallet.Top = 87
                    frm.frmAdvancedPallet.Visible = True
                    ' The three pallet-mode options are enabled, while the five reallocation
                    ' sub-options start disabled.
                    frm.optAdvPalletsNone.Enabled = True
                    frm.optAdvPalletsMerged.Enabled = True
                    frm.optAdvPalletsReallocation.Enabled = True
                    frm.chkCityState.Enabled = False
                    frm.chk5Percent.Enabled = False
                    frm.optSCFw3dg.Enabled = False
                    frm.optSCFwo3dg.Enabled = False
                    frm.optASFNDC.Enabled = False

                    ' ADC is a little different, does a pallet ADC reallocation as it enters the system
                    If .MailClass = 102 Then
                        frm.optASFNDC.Text = "ADC Pallet Reallocation"
                    Else
                        frm.optASFNDC.Text = "ASF/NDC Pallet Reallocation"
                    End If

                    frm.optAdvPalletsMerged.Enabled = .Merged
                    ' The merged option is unchecked as well as disabled when the job is not
                    ' merged, so an unavailable choice cannot stay selected.
                    If Not .Merged Then frm.optAdvPalletsMerged.Checked = False

                    LoadPrevValues(frm, specifyScreen) 'Ensures Mailing Info is loaded up properly

                Case 2
                    ' Class and Piece screen
                    frm.frmClassAndPiece.Left = 9
                    frm.frmClassAndPiece.Top = 87
                    frm.frmClassAndPiece.Visible = True
                    frm.cmdBack.Visible = True
                    LoadPrevValues(frm, specifyScreen) 'Loads all previously entered values
                    ' Validation runs after the restore, so it sees the values previously entered.
                    frm.ValidateClassAndPiece()
                Case 3
                    ' Piece Info screen
                    frm.frmPieceInfo.Left = 9
                    frm.frmPieceInfo.Top = 87
                    frm.frmPieceInfo.Visible = True
                    frm.cmdBack.Visible = True
                    ' Both captions are reset on each visit because the PARCEL relabel below would
                    ' otherwise persist when the piece type changes.
                    frm.lblPieceHeight.Text = Lt("Height (in)")
                    frm.lblPieceThickness.Text = Lt("Thickness (in)")
                    If .PieceType = "PARCEL" Then
                        frm.lblPieceThickness.Text = Lt("Width (in)")
                    End If
                    LoadPrevValues(frm, specifyScreen) 'Loads all previously entered values
                    ' Recalculates from the restored piece values.
                    frm.RecalculateALL()
                Case 4
                    ' Facility Type screen
                    frm.frmFacilityType.Left = 9
                    frm.frmFacilityType.Top = 87
                    ' Profit/non-profit availability depends on class and piece type. Class 101
                    ' parcels allow profit only with ContentMarketing. Classes 101 and 102
                    ' otherwise allow both. Every other class disables and clears both options.
                    If .MailClass = 101 And (.PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL") Then
                        frm.optProfit.Enabled = .ContentMarketing
                        frm.optNonProfit.Enabled = True
                        frm.txtNonProfitNumber.Enabled = True
                    ElseIf .MailClass = 101 Or .MailClass = 102 Then
                        frm.optProfit.Enabled = True
                        frm.optNonProfit.Enabled = True
                        frm.txtNonProfitNumber.Enabled = True
                    Else
                        frm.optProfit.Enabled = False
                        frm.optNonProfit.Enabled = False
                        frm.txtNonProfitNumber.Enabled = False
                        frm.optProfit.Checked = False
                        frm.optNonProfit.Checked = False
                    End If

                    ' For class 101, profit becomes the default when neither option is checked.
                    If Not (frm.optProfit.Checked Or frm.optNonProfit.Checked) And .MailClass = 101 Then frm.optProfit.Checked = True

                    ' Hide all labels
                    frm.lbl2pieces.Visible = False
                    frm.lbl1pieces.Visible = False
                    frm.lblPounds.Visible = False
                    frm.lblPalletWeightLinearFeet.Visible = False
                    frm.lblTwoFootTray.Visible = False
                    frm.txt2FootTrayMax.Visible = False
                    frm.lblOneFootTray.Visible = False
                    frm.txt1FootTrayMax.Visible = False
                    frm.lblMaxBagWeight.Visible = False
                    frm.txtMaxBagWeight.Visible = False
                    frm.chkOptionalOverflow.Visible = False
                    frm.cmdFindTrayMax.Visible = True
                    frm.lblPalletText.Enabled = False
                    frm.txtPalletWeightLinearFeet.Enabled = False
                    frm.lblBunMax.Enabled = True
                    frm.txtBunMax.Enabled = True

                    ' Rename text and make visible the corresponding to the Container Type selected
                    ' value can range -->  - (1 foot M tray, 2 foot M tray, combination optional)
                    '                     - (12, E1, E, N, T)
                    '                     - (not defined yet)    
                    Select Case .USContainerTypeCode
                        ' "12" and "E1" show both the 2 ft and 1 ft tray maximums and the overflow
                        ' option. "E" shows only the 2 ft field with overflow, and "T" shows only
                        ' the 2 ft field without overflow.
                        Case "12"
                            frm.lblTwoFootTray.Text = "Max 2 Ft MM Tray"
                            frm.lblOneFootTray.Text = "Max 1 Ft MM Tray"
                            frm.lblTwoFootTray.Visible = True
                            frm.lblOneFootTray.Visible = True
                            frm.txt2FootTrayMax.Visible = True
                            frm.txt1FootTrayMax.Visible = True
                            frm.lbl2pieces.Visible = True
                            frm.lbl1pieces.Visible = True
                            frm.chkOptionalOverflow.Visible = True
                            frm.lblPalletText.Enabled = True
                            frm.txtPalletWeightLinearFeet.Enabled = True
                            frm.lblPalletWeightLinearFeet.Visible = True
                            frm.lblPalletWeightLinearFeet.Text = Lt("2'MM")
                        Case "E1"
                            frm.lblTwoFootTray.Text = "Max 2 Ft EMM Tray"
                            frm.lblOneFootTray.Text = "Max 1 Ft MM Tray"
                            frm.lblTwoFootTray.Visible = True
                            frm.lblOneFootTray.Visible = True
                            frm.txt2FootTrayMax.Visible = True
                            frm.txt1FootTrayMax.Visible = True
                            frm.lbl2pieces.Visible = True
                            frm.lbl1pieces.Visible = True
                            frm.chkOptionalOverflow.Visible = True
                            frm.lblPalletText.Enabled = True
                            frm.txtPalletWeightLinearFeet.Enabled = True
                            frm.lblPalletWeightLinearFeet.Visible = True
                            frm.lblPalletWeightLinearFeet.Text = Lt("EMM")
                        Case "E"
                            frm.lblTwoFootTray.Text = "Max 2 Ft EMM Tray"
                            frm.lblTwoFootTray.Visible = True
                            frm.txt2FootTrayMax.Visible = True
                            frm.lbl2pieces.Visible = True
                            frm.chkOptionalOverflow.Visible = True
                            frm.lblPalletText.Enabled = True
                            frm.txtPalletWeightLinearFeet.Enabled = True
                            frm.lblPalletWeightLinearFeet.Visible = True
                            frm.lblPalletWeightLinearFeet.Text = Lt("EMM")
                        Case "T"
                            frm.lblTwoFootTray.Text = "Max Flat Tray"
                            frm.lblTwoFootTray.Visible = True
                            frm.txt2FootTrayMax.Visible = True
                            frm.lbl2pieces.Visible = True
                            frm.lblPalletText.Enabled = True
                            frm.txtPalletWeightLinearFeet.Enabled = True
                            frm.lblPalletWeightLinearFeet.Visible = True
                            frm.lblPalletWeightLinearFeet.Text = Lt("Trays")
                        ' Sack codes "S" and "R" show the maximum bag weight and measure the
                        ' pallet limit in lbs. "N" shows only the pallet limit in lbs.
                        Case "S", "R"
                            frm.lblPalletText.Enabled = True
                            frm.txtPalletWeightLinearFeet.Enabled = True
                            frm.lblPalletWeightLinearFeet.Visible = True
                            frm.lblPalletWeightLinearFeet.Text = Lt("lbs")
                            frm.lblMaxBagWeight.Visible = True
                            frm.lblPounds.Visible = True
                            frm.txtMaxBagWeight.Visible = True
                        Case "N"
                            frm.lblPalletText.Enabled = True
                            frm.txtPalletWeightLinearFeet.Enabled = True
                            frm.lblPalletWeightLinearFeet.Visible = True
                            frm.lblPalletWeightLinearFeet.Text = Lt("lbs")
                    End Select

                    ' When the 1 ft tray column is not in use, the pallet weight controls move
                    ' into that column. The unit label is placed 10 px right of the pallet
                    ' textbox.
                    If Not .USContainerTypeCode = "12" And Not .USContainerTypeCode = "E1" Then
                        frm.lblPalletText.Left = frm.lblOneFootTray.Left
                        frm.txtPalletWeightLinearFeet.Left = frm.txt1FootTrayMax.Left
                        frm.lblPalletWeightLinearFeet.Left = frm.txtPalletWeightLinearFeet.Left + frm.txtPalletWeightLinearFeet.Width + 10
                    End If

                    ' SetContainerMax runs after the visibility changes above.
                    frm.SetContainerMax()

                    frm.frmFacilityType.Visible = True
                    frm.cmdBack.Visible = True
                    LoadPrevValues(frm, specifyScreen) 'Loads all previously entered values
                Case 5
                    LoadPeriodicalPublicationCombo(frm.cmbPubTitle)

                    ' WHERE 1=0 returns no rows, only the columns of the job's selected table.
                    ' These columns feed the subscriber-field list. Each ] in the table name is
                    ' doubled so the name stays inside its brackets.
                    Using dt As DataTable = dbJobWiz.GetDataTable("SELECT * FROM [" & Replace(JobFlow(jobNumber).selectedTable, "]", "]]") & "] WHERE 1=0")
                        frm.cmbSubscriberField.Items.Clear()
                        frm.cmbSubscriberField.Items.AddRange(BuildFieldItemsList(dt, True).ToArray())
                    End Using

                    frm.frmAds.Left = 9
                    frm.frmAds.Top = 87
                    frm.frmAds.Visible = True
                    frm.cmdBack.Visible = True
                    LoadPrevValues(frm, specifyScreen) 'Loads all previously entered values
                    ' The ride-along size and weight fields follow optRideAlong as restored by
                    ' LoadPrevValues, so this must come after the restore.
                    frm.lblRAWeight.Enabled = frm.optRideAlong.Checked
                    frm.lblRAHeight.Enabled = frm.optRideAlong.Checked
                    frm.lblRAThickness.Enabled = frm.optRideAlong.Checked
                    frm.lblRALength.Enabled = frm.optRideAlong.Checked
                    frm.txtPubWeight.Enabled = frm.optRideAlong.Checked
                    frm.txtPubThickness.Enabled = frm.optRideAlong.Checked
                    frm.txtPubLength.Enabled = frm.optRideAlong.Checked
                    frm.txtPubHeight.Enabled = frm.optRideAlong.Checked
            End Select
        End With

        ' Nothing keeps the info text, which was already cleared above, so the label shows only
        ' the screen's instructions.
        SetInformationInstruction(frm, specifyScreen, Nothing)

    End Function

    ''' <summary>
    ''' Shows FormSortElectronicFiles screens 6–11. Unlike the FormSortation routine, it sets the
    ''' instructions before the panel is filled, and the String.Empty overload it uses clears any
    ''' info text.
    ''' </summary>
    Private Function ShowFormSortElectronicFilesStuff(ByRef frm As FormSortElectronicFiles, ByRef specifyScreen As Int16, ByRef alternateScreen As Int16) As Form
        frm.cmdBack.Visible = False
        frm.cmdNext.Visible = True
        frm.cmdCancel.Visible = True
        frm.lblInstructions.Visible = True

        SetInformationInstruction(frm, specifyScreen)

        With JobFlow(jobNumber).USSortOptions
            Select Case specifyScreen
                Case 6 ' mail.dat form
                    frm.optFSNone.Enabled = True
                    frm.optFSFullService.Enabled = True
                    frm.frmElectronicOptions.Left = 9
                    frm.frmElectronicOptions.Top = 87
                    frm.frmElectronicOptions.Visible = True
                    frm.cmdBack.Visible = True

                    ' Letter-size pieces cannot take signature confirmation or insurance. Class
                    ' 100 with UncodedAsSinglePiece also cannot use Full Service.
                    If .PieceType = "CARD" Or .PieceType = "LETTER" Or .PieceType = "FLAT" Then
                        frm.chkESSignatureConfirmation.Enabled = False
                        frm.chkESInsurance.Enabled = False
                        frm.txtInsuranceValue.Enabled = False
                        frm.optFSNone.Enabled = True
                        If .MailClass = 100 AndAlso .UncodedAsSinglePiece Then frm.optFSFullService.Enabled = False
                    ElseIf .PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL" Then
                        ' For parcels in classes 103, 100 and 111, tracking is forced on and
                        ' locked. Other parcel classes leave tracking to the user. The "none"
                        ' service option is unavailable for any parcel.
                        If .MailClass = 103 Or .MailClass = 100 Or .MailClass = 111 Then
                            frm.chkESTracking.Enabled = False
                            frm.chkESTracking.Checked = True
                        Else
                            frm.chkESTracking.Enabled = True
                        End If
                        frm.chkESSignatureConfirmation.Enabled = True
                        frm.txtInsuranceValue.Enabled = True
                        frm.optFSNone.Enabled = False
                    End If

                    LoadPrevValues(frm, specifyScreen)

                Case 7 ' mail.dat id's form
                    frm.frmMailDatID.Left = 9
                    frm.frmMailDatID.Top = 87
                    frm.frmMailDatID.Visible = True
                    frm.cmdBack.Visible = True
                    LoadPrevValues(frm, specifyScreen)

                Case 8 ' shipping services form
                    frm.frmShippingServices.Left = 9
                    frm.frmShippingServices.Top = 87
                    frm.frmShippingServices.Visible = True
                    frm.cmdBack.Visible = True

                    frm.cmbFourthPartyCustomer.Items.Clear()
                    ' The blank first entry allows no fourth-party customer to be chosen.
                    frm.cmbFourthPartyCustomer.Items.Add("")
                    Customer.FillComboBoxCompanyAndCustomer(frm.cmbFourthPartyCustomer, True)

                    LoadPrevValues(frm, specifyScreen)

                Case 9 ' customs form
                    frm.frmCustomOptions.Left = 9
                    frm.frmCustomOptions.Top = 87
                    frm.frmCustomOptions.Visible = True
                    frm.cmdBack.Visible = True

                    frm.cmbDescriptionOfPackage.Items.Clear()
                    ' The fixed customs lists are rebuilt and set to their first entry on every
                    ' visit. LoadPrevValues afterwards can then replace these defaults with the
                    ' saved choices.
                    frm.cmbDescriptionOfPackage.Items.Add("Gift")
                    frm.cmbDescriptionOfPackage.Items.Add("Document")
                    frm.cmbDescriptionOfPackage.Items.Add("Commercial Sample")
                    frm.cmbDescriptionOfPackage.Items.Add("Returned Goods")
                    frm.cmbDescriptionOfPackage.Items.Add("Other (Explain in Comments)")
                    frm.cmbDescriptionOfPackage.Items.Add("Humanitarian Donations")
                    frm.cmbDescriptionOfPackage.Items.Add("Dangerous Goods")
                    frm.cmbDescriptionOfPackage.SelectedIndex = 0
                    frm.cmbPackageRestrictions.Items.Clear()
                    frm.cmbPackageRestrictions.Items.Add(String.Empty)
                    frm.cmbPackageRestrictions.Items.Add("Quarantine")
                    frm.cmbPackageRestrictions.Items.Add("Sanitary Inspection")
                    frm.cmbPackageRestrictions.Items.Add("Phytosanitary Inspection")
                    frm.cmbPackageRestrictions.Items.Add("Other Restriction")
                    frm.cmbPackageRestrictions.SelectedIndex = 0

                    ' When LoadFieldsToCombo returns False, the PFC list is reset to a single
                    ' blank entry.
                    If Not LoadFieldsToCombo(frm.cmbPFC) Then
                        frm.cmbPFC.Items.Clear()
                        frm.cmbPFC.Items.Add("")
                    End If

                    LoadPrevValues(frm, specifyScreen)

                Case 10 ' customs importers form
                    frm.frmCustomImporters.Left = 9
                    frm.frmCustomImporters.Top = 87
                    frm.frmCustomImporters.Visible = True
                    frm.cmdBack.Visible = True
                    ' The blank first entry means no importer reference type is chosen until one
                    ' is picked or restored.
                    frm.cmbImportersReferenceType.Items.Clear()
                    frm.cmbImportersReferenceType.Items.Add("")
                    frm.cmbImportersReferenceType.Items.Add("Tax Code")
                    frm.cmbImportersReferenceType.Items.Add("VAT no.")
                    frm.cmbImportersReferenceType.Items.Add("Importer Code")
                    frm.cmbImportersReferenceType.SelectedIndex = 0
                    LoadPrevValues(frm, specifyScreen)

                Case 11 ' customs articles form
                    frm.frmCustomArticles.Left = 9
                    frm.frmCustomArticles.Top = 87
                    frm.frmCustomArticles.Visible = True
                    frm.cmdBack.Visible = True
                    LoadPrevValues(frm, specifyScreen)

            End Select
        End With

        Return frm
    End Function

    ''' <summary>
    ''' Shows summary screen 12 on FormSortSummaryScreen. Any other number leaves the summary panel
    ''' hidden and only sets the instructions.
    ''' </summary>
    Private Function ShowFormSortSummaryStuff(ByRef frm As FormSortSummaryScreen, ByRef specifyScreen As Int16) As Form
        frm.cmdBack.Visible = False
        frm.cmdNext.Visible = True
        frm.cmdCancel.Visible = True
        frm.lblInstructions.Visible = True

        SetInformationInstruction(frm, specifyScreen)

        Select Case specifyScreen
            Case 12 ' summary form
                frm.cmdCFGout.Visible = False
                'doesn't load file, makes screen refresh to keep up with user information as it is input
                'gives user chance to review and make sure everything is in correct space prior to log info gathering
                frm.rtbSortSummary.Rtf = LoadSummary(JobFlow(jobNumber).USSortOptions, JobFlow(jobNumber).mdo)


                frm.frmSortSummary.Left = 9
                frm.frmSortSummary.Top = 87
                frm.frmSortSummary.Visible = True
                frm.cmdBack.Visible = True
        End Select

        Return frm
    End Function
End Module
