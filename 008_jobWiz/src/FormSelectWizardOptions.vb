' Lets the user choose which processing steps apply to the current job entry,
' typeAutomate.JobFlow(JWiz_modGlobals.JobNumber), in one modal wizard step. DoPart copies the
' job's settings into the checkboxes, sets which boxes are enabled from the subscription flags,
' and then blocks in ShowDialog until Next, Back or Cancel hides or closes the form. Next writes
' the boxes back into the job through GrabInfo. Back leaves the job untouched, and a confirmed
' Cancel clears the whole job flow. Every option checkbox change reruns EnableOptions, so
' dependent boxes follow their parents.
Option Explicit On
Imports CanPocadCLI
Public Class FormSelectWizardOptions

    ''' <summary>
    ''' DoPart returns this value; it starts True and becomes False only through Back or a confirmed
    ''' Cancel.
    ''' </summary>
    Dim wizProceed As Boolean
    ''' <summary>
    ''' LoadFromJob must run before EnableOptions, because the enabled states are computed from the
    ''' loaded checked states.
    ''' </summary>
    Public Function DoPart() As Boolean
        wizProceed = True
        LoadFromJob()
        EnableOptions()
        ' Hide in the Next and Back handlers ends the modal loop, so control returns here.
        ShowDialog()
        Close()
        Return wizProceed
    End Function
    ''' <summary>
    ''' Each Checked assignment fires that box's CheckedChanged handler, which reruns EnableOptions.
    ''' Checking Correction first can therefore enable geocoding before the Enabled test further
    ''' down reads it.
    ''' </summary>
    Private Sub CmdAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAll.Click

        chkFieldFormatting.Checked = True
        chkCorrection.Checked = True
        chkDuplicates.Checked = True
        ' Move update and DNM-only are kept exclusive: an already checked DNM-only keeps that
        ' path, and otherwise the move-update path with its post-filter is chosen.
        If chkDNMOnly.Checked Then
            chkPostFilterDNM.Checked = True
            chkMoveUpdate.Checked = False
            chkPostFilterNCOA.Checked = False
        Else
            chkDNMOnly.Checked = False
            chkPostFilterDNM.Checked = False
            chkMoveUpdate.Checked = True
            chkPostFilterNCOA.Checked = True
        End If
        ' Geocoding, email and phone are only ticked when enabled, so options without a
        ' subscription stay off.
        If chkGeocoding.Enabled = True Then chkGeocoding.Checked = True
        chkFilterMailing.Checked = True
        chkSort.Checked = True
        chkGenderize.Checked = True
        chkExport.Checked = True
        If chkEmail.Enabled = True Then chkEmail.Checked = True
        If chkPhone.Enabled = True Then chkPhone.Checked = True

    End Sub

    ''' <summary>
    ''' Unlike All, this also clears sort-if-95, and each cleared parent disables its dependents
    ''' through EnableOptions.
    ''' </summary>
    Private Sub CmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click

        chkFieldFormatting.Checked = False
        chkCorrection.Checked = False
        chkDuplicates.Checked = False
        chkMoveUpdate.Checked = False
        chkPostFilterNCOA.Checked = False
        chkDNMOnly.Checked = False
        chkPostFilterDNM.Checked = False
        chkGeocoding.Checked = False
        chkFilterMailing.Checked = False
        chkSort.Checked = False
        chkSortIf95.Checked = False
        chkGenderize.Checked = False
        chkExport.Checked = False
        chkEmail.Checked = False
        chkPhone.Checked = False
    End Sub

    ''' <summary>
    ''' A loaded value that differs from the current box fires CheckedChanged, so EnableOptions may
    ''' already have run by the geocoding line, which makes geocoding's Enabled reflect the loaded
    ''' correction value.
    ''' </summary>
    Private Sub LoadFromJob()

        chkFieldFormatting.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).fieldFormattingOption.doUpperLower
        chkCorrection.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).caCorrectionOption.DoCorrection
        chkDuplicates.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).dupeOption.doDupe
        chkMoveUpdate.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).moveUpdateOption.NcoaDoNcoa
        chkDNMOnly.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).moveUpdateOption.NcoaOnlyCMA
        If chkGeocoding.Enabled = True Then chkGeocoding.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).geocodingOption.geoDoGeocode
        ' The filter box shows checked whenever anyFilterOptions reports any filter on the job.
        chkFilterMailing.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).anyFilterOptions()
        chkSort.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).caSortOptions.doSortation
        chkSortIf95.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).caSortOptions.sortOnlyIf95Percent
        chkGenderize.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).genderOption.genderize
        chkExport.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).automationExportOption.DoNormalExport
        chkEmail.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).emailOption.DoEmailValidation
        chkPhone.Checked = typeAutomate.JobFlow(JWiz_modGlobals.JobNumber).phoneOption.DoPhoneValidation
    End Sub
    ''' <summary>
    ''' Derives Enabled and captions from the subscription flags in JWiz_modGlobals and the current
    ''' checked states. For example, with Correction checked, DNM-only unchecked and the move-update
    ''' subscription present, move update is enabled. Once move update is checked, DNM-only is
    ''' disabled because it needs move update unchecked.
    ''' </summary>
    Private Sub EnableOptions()
        If JWiz_modGlobals.globalCACorrectionSub = True Then
            chkCorrection.Enabled = True
            chkCorrection.Text = modInternationalization.Lt("Correction")
            If JWiz_modGlobals.globalCANcoaSub = True Then
                chkMoveUpdate.Enabled = chkCorrection.Checked And Not chkDNMOnly.Checked
                chkPostFilterNCOA.Enabled = chkCorrection.Checked And Not chkDNMOnly.Checked And chkMoveUpdate.Checked
            Else
                chkMoveUpdate.Enabled = False
                chkPostFilterNCOA.Enabled = False
                chkMoveUpdate.Text = modInternationalization.Lt("NCOA") & " (" & modInternationalization.Lt("No NCOA subscription or records") & ")"
            End If
            ' Clearing a post-filter whenever its parent is unchecked stops a stale post-filter
            ' from surviving into GrabInfo.
            If chkMoveUpdate.Checked = False Then chkPostFilterNCOA.Checked = False
            If JWiz_modGlobals.globalCACMAOnlySub = True Then
                chkDNMOnly.Enabled = chkCorrection.Checked And Not chkMoveUpdate.Checked
                chkPostFilterDNM.Enabled = chkCorrection.Checked And Not chkMoveUpdate.Checked And chkDNMOnly.Checked
            Else
                chkDNMOnly.Enabled = False
                chkPostFilterDNM.Enabled = False
            End If
            If chkDNMOnly.Checked = False Then chkPostFilterDNM.Checked = False
            If JWiz_modGlobals.globalCAGeocodeSub = True Then
                chkGeocoding.Enabled = chkCorrection.Checked
                chkGeocoding.Text = modInternationalization.Lt("Geocoding")
            Else
                chkGeocoding.Enabled = False
                chkGeocoding.Text = modInternationalization.Lt("Geocoding") & " (" & modInternationalization.Lt("No Geocoding subscription") & ")"
            End If
        Else
            ' Move update and geocoding both depend on correction, so they are disabled together
            ' with it.
            chkCorrection.Enabled = False
            chkCorrection.Text = modInternationalization.Lt("Correction") & " (" & modInternationalization.Lt("No Correction subscription") & ")"
            chkMoveUpdate.Enabled = False
            chkGeocoding.Enabled = False
        End If
        If JWiz_modGlobals.globalCASortSub = True Then
            chkSort.Enabled = True
            chkSort.Text = modInternationalization.Lt("Sortation")
            ' Sort-if-95 needs both correction and sortation checked.
            chkSortIf95.Enabled = chkCorrection.Checked And chkSort.Checked
        Else
            chkSort.Enabled = False
            chkSort.Text = modInternationalization.Lt("Sortation") & " (" & modInternationalization.Lt("No Sort subscription") & ")"
            chkSortIf95.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Commits the choices to the job before hiding, so DoPart returns True with the job updated.
    ''' </summary>
    Private Sub CmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        wizProceed = True
        GrabInfo()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Nothing is written back, so changes made on the form are discarded.
    ''' </summary>
    Private Sub CmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        wizProceed = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The filterOptionsList slots are ordered. Index 0 holds the main filter-mailing choice, and
    ''' index 1 holds the post-filter after move update or DNM-only. For example, with an empty
    ''' list, filter mailing unchecked and the NCOA post-filter checked, the first test is skipped
    ''' and the loop adds two entries. Index 0 then gets doFilterMailing False and index 1 gets
    ''' True.
    ''' </summary>
    Private Sub GrabInfo()
        With typeAutomate.JobFlow(JWiz_modGlobals.JobNumber)
            If .filterOptionsList.Count = 0 And chkFilterMailing.Checked Then
                .filterOptionsList.Add(New FilterOptions())
            End If
            While .filterOptionsList.Count < 2 And (chkPostFilterDNM.Checked Or chkPostFilterNCOA.Checked)
                .filterOptionsList.Add(New FilterOptions())
            End While
            ' These flags are reset first, so only the guarded branches below can turn them back
            ' on.
            .moveUpdateOption.NcoaDoNcoa = False
            .moveUpdateOption.NcoaOnlyCMA = False
            .geocodingOption.geoDoGeocode = False
            .caSortOptions.doSortation = False
            .caSortOptions.sortOnlyIf95Percent = False

            .fieldFormattingOption.doUpperLower = chkFieldFormatting.Checked
            .caCorrectionOption.DoCorrection = chkCorrection.Checked

            .dupeOption.doDupe = chkDuplicates.Checked

            If .filterOptionsList.Count > 0 Then .filterOptionsList(0).doFilterMailing = chkFilterMailing.Checked

            ' A box counts only when it is both checked and enabled, since a disabled box can keep
            ' a Checked state from loading or from All. When both qualify, move update takes
            ' precedence over DNM-only.
            If chkCorrection.Checked And chkCorrection.Enabled Then
                If chkMoveUpdate.Checked And chkMoveUpdate.Enabled Then
                    .moveUpdateOption.NcoaDoNcoa = True
                    ' Index 1 exists here because the loop above adds it whenever a post-filter
                    ' box is checked.
                    If chkPostFilterNCOA.Checked Then .filterOptionsList(1).doFilterMailing = True
                ElseIf chkDNMOnly.Checked And chkDNMOnly.Enabled Then
                    .moveUpdateOption.NcoaOnlyCMA = True
                    If chkPostFilterDNM.Checked Then .filterOptionsList(1).doFilterMailing = True
                End If
            End If
            ' Geocoding is stored only if correction is also checked and enabled.
            .geocodingOption.geoDoGeocode = chkGeocoding.Checked And chkGeocoding.Enabled And chkCorrection.Checked And chkCorrection.Enabled
            .caSortOptions.doSortation = chkSort.Checked And chkSort.Enabled
            If chkSort.Checked And chkSort.Enabled Then
                ' Comparing CheckState with Checked excludes an Indeterminate state.
                If chkSortIf95.CheckState = CheckState.Checked And chkSortIf95.Enabled Then
                    .caSortOptions.sortOnlyIf95Percent = True
                End If
            End If
            .genderOption.genderize = chkGenderize.Checked
            ' SetDefaults runs on the form from GetFormGenderize every time Next is pressed with
            ' genderize checked.
            If chkGenderize.Checked Then modFormControlJWiz.GetFormGenderize().SetDefaults()
            .emailOption.DoEmailValidation = chkEmail.Checked
            .phoneOption.DoPhoneValidation = chkPhone.Checked
            .automationExportOption.DoNormalExport = chkExport.Checked
        End With
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Yes clears the job flow, closes the form and raises the global cancel flag. No keeps the
        ' wizard open.
        If modGenericError.MsgBox(modInternationalization.Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, modInternationalization.Lt("Cancel")) = MsgBoxResult.Yes Then
            wizProceed = False
            typeAutomate.clearJobFlow()
            Me.Close()
            JWiz_modGlobals.globalJwizCancel = True
        Else
            JWiz_modGlobals.globalJwizCancel = False
            ' Resetting DialogResult to None keeps the modal dialog from closing after a declined
            ' cancel.
            Me.DialogResult = DialogResult.None
        End If

    End Sub

    ''' <summary>
    ''' This and the following checkbox handlers only rerun EnableOptions, so Enabled states follow
    ''' every change.
    ''' </summary>
    Private Sub ChkMoveUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMoveUpdate.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub ChkDNMOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDNMOnly.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub ChkGeocoding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGeocoding.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub ChkCorrection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorrection.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub ChkSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSort.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub ChkSortIf95_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSortIf95.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub FormSelectWizardOptions_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Captions are refreshed each time the form is shown.
        modInternationalization.UpdateCaptions(Me)
    End Sub

    Private Sub chkEmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmail.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub chkPhone_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPhone.CheckedChanged
        EnableOptions()
    End Sub

    Private Sub FormSelectWizardOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Load is raised before the form is first displayed, so on a first DoPart call it runs
        ' after LoadFromJob and EnableOptions. Email and phone are disabled when VerifyProductSub
        ' returns False for their product numbers.
        If Not Subscription.VerifyProductSub(91) Then chkEmail.Enabled = False
        If Not Subscription.VerifyProductSub(92) Then chkPhone.Enabled = False
    End Sub
End Class
