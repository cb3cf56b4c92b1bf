Option Compare Text
'8888888888888888888888888888888888888888888888888888888888888888888888888888888888
'
'  Module Name: modSetProgramState
'  Description: A list of all procedures as of Feb 25,2009
'     Setup_Disable();
'     Setup_RestoreState();
'     InitialState();
'     Setup_Before_Job();
'     Setup_Before_Validation();
'     Setup_After_Validation();
'     Setup_After_machineable_Sort();
'     Setup_After_Sort();
'     Setup_After_Save();
'8888888888888888888888888888888888888888888888888888888888888888888888888888888888
Option Strict Off
Option Explicit On
Imports iAddress
Imports System.IO

Namespace Global.zalbeRia
Module modSetProgramState
    ''' <summary>
    ''' Codes kept in ImpFile.LastState and ImpFile.PreviousState. Setup_RestoreState maps each one
    ''' back to its routine, and MoveUpdateEnables compares against them. A LastState outside 1 to 4
    ''' matches no case in Setup_RestoreState, which then changes no menus.
    ''' </summary>
    Public Const StateBeforeJob As Short = 1
    Public Const StateBeforeValidation As Short = 2
    Public Const StateAfterValidation As Short = 3
    Public Const StateAfterSort As Short = 4

    ''' <summary>
    ''' Has no As clause, so the constant takes the type Boolean from its True literal.
    ''' </summary>
    Public Const ODBCEnabled = True

    ''' <summary>
    ''' Greys out the six top-level menus and leaves every submenu setting and ImpFile.LastState
    ''' alone, so Setup_RestoreState can rebuild the same view afterwards.
    ''' </summary>
    Public Sub Setup_Disable()

        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()
                .mnuFileMenu.Enabled = False
                .mnuAddressmanagement.Enabled = False
                .mnuMoveUpdate.Enabled = False
                .mnuGeocoding.Enabled = False
                .mnuPresort.Enabled = False
                .mnuPrint.Enabled = False
            End With
        End If

        ' Set even in quiet mode, where no menus are touched. InitialState clears it again.
        ' Setup_Before_Job, Setup_Before_Validation, Setup_After_Validation,
        ' Setup_After_machineable_Sort, Setup_After_Sort and Setup_After_Save all call
        ' InitialState first.
        ImpFile.DisabledState = True

    End Sub
    ''' <summary>
    ''' Works as the counterpart of Setup_Disable: it reruns the Setup_ routine that matches
    ''' ImpFile.LastState. That routine finds LastState already equal to its own code, so
    ''' ImpFile.PreviousState is left as it was.
    ''' </summary>
    Public Sub Setup_RestoreState()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter Setup_RestoreState")

        ' StartNew already starts timing; the Reset and Start that follow zero the clock and start
        ' it again, so the measurement begins here.
        Dim watch As Stopwatch = Stopwatch.StartNew()
        watch.Reset()
        watch.Start()

        If Not iAddSettings.quietMode Then
            ' The cursor reset and date reload happen before the dispatch, so they apply even when
            ' LastState matches none of the four codes.
            GetFormMainMenu.Cursor = Cursors.Default
            GetFormMainMenu.ForceReLoadDates()
        End If

        ' Only the four state codes are dispatched. Setup_After_Save and
        ' Setup_After_machineable_Sort never write LastState, so a restore after either of them
        ' replays whichever of the four ran before.
        Select Case ImpFile.LastState
            Case modSetProgramState.StateBeforeJob
                Setup_Before_Job()
            Case modSetProgramState.StateBeforeValidation
                Setup_Before_Validation()
            Case modSetProgramState.StateAfterValidation
                Setup_After_Validation()
            Case modSetProgramState.StateAfterSort
                Setup_After_Sort()
        End Select

        watch.Stop()
        ' The elapsed TimeSpan is appended in its default string form, for example
        ' 00:00:00.1234567.
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Setup_RestoreState:" + watch.Elapsed.ToString())
    End Sub

    ''' <summary>
    ''' Runs at the start of each state-building Setup_ routine. It clears the disabled flag and,
    ''' outside quiet mode, sets the items that depend only on installed files, subscriptions and
    ''' manager login, so those items do not vary with the job state.
    ''' </summary>
    Public Sub InitialState()

        ImpFile.DisabledState = False

        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()
                ' Enabled only if iFuse64.exe exists in the application folder; the file system is
                ' checked again each time a state is set.
                .mnuToolsiFuse.Enabled = File.Exists(AddDirSep(GetApplicationPath()) & "iFuse64.exe")
                .mnuJobWizardCanada.Enabled = Subscription.VerifyAnyCADataProduct()
                .mnuJobWizardUnitedStates.Enabled = Subscription.VerifyAnyUSDataProduct()
                ' Both manager items follow GetLoggedInManager, which is called once for each
                ' item.
                .ManageSerialNumbersToolStripMenuItem.Enabled = GetLoggedInManager()
                .mnuOnlineLogintoManager.Enabled = GetLoggedInManager()
                .mnuOnlineLoginToCloud.Enabled = Subscription.VerifyAnyiAddressOnlineProduct()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Puts the menus into the no-job state: the commands that create and open jobs are on, and
    ''' everything that needs a job is off.
    ''' </summary>
    Public Sub Setup_Before_Job()
        Dim pString As String

        ' Called before the state bookkeeping, so DisabledState is cleared even when quiet mode
        ' skips the menu work.
        InitialState()

        ' PreviousState changes only on a real transition. Example: with LastState 3, calling this
        ' makes PreviousState 3 and LastState 1; a second call leaves PreviousState at 3 instead
        ' of overwriting it with 1.
        If ImpFile.LastState <> modSetProgramState.StateBeforeJob Then
            ImpFile.PreviousState = ImpFile.LastState
        End If

        ImpFile.LastState = modSetProgramState.StateBeforeJob
        ' DupeDone is reset only here; no other routine in this module clears it.
        ImpFile.DupeDone = False

        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()
                .lblJobName.Text = ""
                Call INDICATORS(False, False, False, "-1", -1)
                .mnuFileMenu.Enabled = True
                .mnuCreateJob.Enabled = True
                .mnuADM.Enabled = True
                .mnuCreateODBCJob.Enabled = True
                .mnuCreateFixedJob.Enabled = True
                .mnuOpenJob.Enabled = True
                .mnuSaveJob.Enabled = False
                .mnuSaveAsOldJob.Enabled = False
                .mnuSaveAsOldJob.Visible = Not C.isProduction()
                .mnuMergeJob.Enabled = False
                .mnuViewDatabase.Enabled = False
                .mnuExportDatabase.Enabled = False
                .mnuFileExtendedExport.Enabled = False
                .mnuAddressmanagement.Enabled = True
                .mnuCorrectionValidation.Enabled = False
                .mnuValidation.Enabled = False
                .mnuUpperLower.Enabled = False
                .mnuValidGenderization.Enabled = False
                .mnuAddMgtUnCorrect.Enabled = False
                .mnuValidationReport.Enabled = False
                .mnuValidationReport2.Enabled = False
                .mnuAddressmanagementPCT.Enabled = False
                .mnuPriorityDupe.Enabled = False
                .mnuFilterMailing.Enabled = False
                ' With AndAlso, the subscription check runs only when the data are on disk. The
                ' same two-part gate repeats in Setup_Before_Validation, Setup_After_Validation
                ' and Setup_After_Sort, so lookup availability does not depend on job state.
                .mnuLookupAddress.Enabled = CACorrectionDataAvailableOnTheComputer AndAlso Subscription.VerifyAnyCADataProduct()
                .mnuAddressLookUpUS.Enabled = USLookupDBPresent AndAlso Subscription.VerifyAnyUSDataProduct()
                .mnuEmailValidation.Enabled = False
                .mnuPhoneValidation.Enabled = False
                .mnuObscenityExtraction.Enabled = False

                ' Three-way split on the job's country mode: "US_DB", "INT_DB", and every other
                ' value, which gets the branch with the Container and Bundle and CA statement
                ' items. Case is ignored under Option Compare Text.
                pString = ImpFile.currentCountryMode

                ' US report and container items are shown but disabled; they become usable only in
                ' Setup_After_Sort.
                If pString = "US_DB" Then
                    .mnuDeliveryOfficeVolumeSummary.Visible = False
                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False

                    .mnuBagandBundle.Visible = False
                    .mnuPresortUSQualReports.Enabled = False
                    .mnuPresortUSQualReports.Visible = True
                    .mnuUSContainer.Visible = True
                    .mnuUSContainer.Enabled = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuUSPackageLabel.Enabled = False
                    .mnuContainerBagLabels.Visible = False
                    .mnuBundleLables.Visible = False
                    .mnuPrintAllLabels.Visible = False
                    .mnuCAStatementOfMailing.Visible = False
                    .mnuStatementofMailing.Visible = True
                    .mnuStatementofMailing.Enabled = False
                    .mnuPresortUSDropShipReport.Visible = True
                    .mnuPresortUSDropShipReport.Enabled = False

                    .mnuPresortUSManifestReport.Visible = True
                    .mnuPresortUSManifestReport.Enabled = False
                ElseIf pString = "INT_DB" Then
                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False
                    .mnuDeliveryOfficeVolumeSummary.Visible = False

                    .mnuBagandBundle.Visible = False
                    .mnuPresortUSQualReports.Visible = False
                    .mnuUSContainer.Visible = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuPresortUSDropShipReport.Visible = False
                    .mnuPresortUSManifestReport.Visible = False
                    .mnuBundleLables.Visible = False
                    .mnuBundleLables.Enabled = False
                    .mnuContainerBagLabels.Visible = False
                    .mnuContainerBagLabels.Enabled = False
                    .mnuPrintAllLabels.Visible = False
                    .mnuPrintAllLabels.Enabled = False
                    .mnuCAStatementOfMailing.Visible = False
                    .mnuCAStatementOfMailing.Enabled = False
                    .mnuStatementofMailing.Visible = False
                Else
                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False
                    .mnuDeliveryOfficeVolumeSummary.Visible = True

                    .mnuBagandBundle.Visible = True
                    .mnuBagandBundle.Text = Lt("Container and Bundle Report")
                    .mnuPresortUSQualReports.Visible = False
                    .mnuUSContainer.Visible = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuPresortUSDropShipReport.Visible = False
                    .mnuPresortUSManifestReport.Visible = False
                    .mnuBundleLables.Visible = True
                    .mnuBundleLables.Enabled = False
                    .mnuContainerBagLabels.Visible = True
                    .mnuContainerBagLabels.Enabled = False
                    .mnuPrintAllLabels.Visible = True
                    .mnuPrintAllLabels.Enabled = False
                    .mnuCAStatementOfMailing.Visible = True
                    .mnuCAStatementOfMailing.Enabled = False
                    .mnuStatementofMailing.Visible = False
                End If
                ' From here the settings apply to all three country modes. The Presort menu stays
                ' open, but every action under it is off.
                .mnuMachineableAddon.Enabled = False
                .mnuPresort.Enabled = True
                .mnuSort.Enabled = False
                .mnuPresortFilter.Enabled = False
                .mnuMonoPalletLabels.Enabled = False
                .mnuUnSort.Enabled = False
                .mnuPrintAllReports.Enabled = False
                .mnuBagandBundle.Enabled = False
                .mnuDeliveryOfficeVolumeSummary.Enabled = False
                .mnuMailingPlan.Visible = True
                .mnuMailingPlan.Enabled = False
                .mnuPresortElectronicfilesMaildat.Visible = False
                .mnuPresortElectronicfilesSSF.Visible = False

                .mnuPrint.Enabled = False
                .mnuDemographics.Enabled = False
                .mnuCASSForm.Visible = False
                .mnuCASSForm.Enabled = False
                .mnuSplitDatabase.Enabled = False

                ' mnuMoveUpdate must be enabled before MoveUpdateEnables runs, because the helper
                ' applies its state rules only when that parent item is enabled. With LastState 1,
                ' the helper ends with only account status and activity enabled, whether or not a
                ' job is loaded.
                .mnuMoveUpdate.Enabled = True
                MoveUpdateEnables(GetFormMainMenu())

                .mnuGeocoding.Enabled = False
                .mnuGeocodingRun.Enabled = False
                .mnuGeoCodingReport.Enabled = False

                .mnuEmailValidation.Enabled = False
                .mnuPhoneValidation.Enabled = False

                .mnuPresortElectronicfilesMaildat.Visible = False
                .mnuPresortElectronicfilesSSF.Visible = False
            End With
            ' DoEvents processes pending window messages, so the menu changes are painted before
            ' the caller carries on.
            System.Windows.Forms.Application.DoEvents()
        End If


    End Sub

    ''' <summary>
    ''' Sets the menus for a loaded job that has not been validated. Saving, merging, viewing and
    ''' exporting are allowed, and the validation commands depend on the country mode and on local
    ''' data.
    ''' </summary>
    Public Sub Setup_Before_Validation()
        Dim pString As String

        InitialState()

        ' Same transition guard as Setup_Before_Job, here with code 2.
        If ImpFile.LastState <> modSetProgramState.StateBeforeValidation Then
            ImpFile.PreviousState = ImpFile.LastState
        End If

        ImpFile.LastState = modSetProgramState.StateBeforeValidation

        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()
                .mnuFileMenu.Enabled = True
                .mnuCreateJob.Enabled = True
                .mnuADM.Enabled = True
                .mnuCreateODBCJob.Enabled = True
                .mnuCreateFixedJob.Enabled = True
                .mnuOpenJob.Enabled = True
                .mnuSaveJob.Enabled = True
                .mnuSaveAsOldJob.Enabled = True
                .mnuSaveAsOldJob.Visible = Not C.isProduction()

                .mnuMergeJob.Enabled = True
                .mnuViewDatabase.Enabled = True
                .mnuExportDatabase.Enabled = True
                ' Extended export is tied to the exact string "CA_DB". The country branches below
                ' work differently: they send every value that is not US or INT to the fallback.
                .mnuFileExtendedExport.Enabled = (ImpFile.currentCountryMode = "CA_DB")
                .mnuGeocoding.Enabled = False
                .mnuGeocodingRun.Enabled = False
                .mnuGeoCodingReport.Enabled = False
                .mnuLookupAddress.Enabled = CACorrectionDataAvailableOnTheComputer AndAlso Subscription.VerifyAnyCADataProduct()
                .mnuAddressLookUpUS.Enabled = USLookupDBPresent AndAlso Subscription.VerifyAnyUSDataProduct()
                .mnuEmailValidation.Enabled = True
                .mnuPhoneValidation.Enabled = True

                pString = ImpFile.currentCountryMode

                ' US correction needs USHasDPV(), and sorting needs the US sort database. The CASS
                ' form is shown but stays disabled until validation.
                If pString = "US_DB" Then
                    .mnuAddressmanagement.Enabled = True
                    .mnuCorrectionValidation.Enabled = USHasDPV()
                    .mnuValidation.Enabled = False
                    .mnuUpperLower.Enabled = True
                    .mnuValidGenderization.Enabled = True
                    .mnuAddMgtUnCorrect.Enabled = False
                    .mnuValidationReport.Enabled = False
                    .mnuValidationReport2.Enabled = False
                    .mnuAddressmanagementPCT.Enabled = False
                    .mnuPriorityDupe.Enabled = True
                    .mnuFilterMailing.Enabled = True
                    .mnuObscenityExtraction.Enabled = False
                    .mnuCASSForm.Enabled = False
                    .mnuPresort.Enabled = True
                    .mnuSort.Enabled = USSortDBPresent
                    .mnuDeliveryOfficeVolumeSummary.Visible = False
                    .mnuCASSForm.Visible = True
                    .mnuValidationReport.Visible = False
                    .mnuAddressmanagementPCT.Visible = False
                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False
                    .mnuJobWizard.Enabled = True
                    .mnuBagandBundle.Visible = False
                    .mnuPresortUSQualReports.Enabled = False
                    .mnuPresortUSQualReports.Visible = True
                    .mnuUSContainer.Visible = True
                    .mnuUSContainer.Enabled = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuUSPackageLabel.Enabled = False
                    .mnuPresortUSDropShipReport.Visible = True
                    .mnuPresortUSDropShipReport.Enabled = False
                    .mnuPresortUSManifestReport.Visible = True
                    .mnuPresortUSManifestReport.Enabled = False
                    .mnuContainerBagLabels.Visible = False
                    .mnuBundleLables.Visible = False
                    .mnuPrintAllLabels.Visible = False
                    .mnuStatementofMailing.Visible = False
                    .mnuCAStatementOfMailing.Visible = False

                ElseIf pString = "INT_DB" Then
                    .mnuAddressmanagement.Enabled = True
                    .mnuCorrectionValidation.Enabled = True
                    .mnuValidation.Enabled = False
                    .mnuUpperLower.Enabled = True
                    .mnuValidGenderization.Enabled = True
                    .mnuAddMgtUnCorrect.Enabled = False
                    .mnuValidationReport.Enabled = False
                    .mnuValidationReport2.Enabled = False
                    .mnuAddressmanagementPCT.Enabled = False
                    .mnuPriorityDupe.Enabled = False
                    .mnuAddressLookup.Enabled = False
                    .mnuFilterMailing.Enabled = True
                    .mnuObscenityExtraction.Enabled = False
                    .mnuCASSForm.Enabled = False
                    .mnuPresort.Enabled = False
                    .mnuSort.Enabled = False
                    .mnuDeliveryOfficeVolumeSummary.Visible = False
                    .mnuCASSForm.Visible = False
                    .mnuValidationReport.Visible = False
                    .mnuAddressmanagementPCT.Visible = False
                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False
                    .mnuJobWizard.Enabled = True
                    .mnuBagandBundle.Visible = False
                    .mnuPresortUSQualReports.Enabled = False
                    .mnuPresortUSQualReports.Visible = False
                    .mnuUSContainer.Visible = False
                    .mnuUSContainer.Enabled = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuUSPackageLabel.Enabled = False
                    .mnuPresortUSDropShipReport.Visible = False
                    .mnuPresortUSManifestReport.Visible = False
                    .mnuContainerBagLabels.Visible = False
                    .mnuBundleLables.Visible = False
                    .mnuPrintAllLabels.Visible = False
                    .mnuStatementofMailing.Visible = False
                    .mnuCAStatementOfMailing.Visible = False
                Else
                    .mnuAddressmanagement.Enabled = True
                    .mnuCorrectionValidation.Enabled = CACorrectionDataAvailableOnTheComputer
                    .mnuValidation.Enabled = CACorrectionDataAvailableOnTheComputer
                    .mnuUpperLower.Enabled = CACorrectionDataAvailableOnTheComputer
                    .mnuValidGenderization.Enabled = True
                    .mnuAddMgtUnCorrect.Enabled = False
                    .mnuValidationReport.Enabled = False
                    .mnuValidationReport2.Enabled = False
                    .mnuAddressmanagementPCT.Enabled = True
                    .mnuPriorityDupe.Enabled = CACorrectionDataAvailableOnTheComputer
                    .mnuFilterMailing.Enabled = True
                    .mnuObscenityExtraction.Enabled = True
                    .mnuMachineableAddon.Enabled = CASortDataAvailableOnTheComputer
                    .mnuPresort.Enabled = True
                    .mnuSort.Enabled = CASortDataAvailableOnTheComputer
                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False
                    .mnuDeliveryOfficeVolumeSummary.Visible = True
                    .mnuCASSForm.Visible = False
                    .mnuValidationReport.Visible = True
                    .mnuAddressmanagementPCT.Visible = True
                    .mnuDemographics.Enabled = True

                    .mnuJobWizard.Enabled = True
                    .mnuBagandBundle.Visible = True
                    .mnuBagandBundle.Text = Lt("Container and Bundle Report")
                    .mnuPresortUSQualReports.Visible = False
                    .mnuUSContainer.Visible = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuPrintAllLabels.Visible = True
                    .mnuPrintAllLabels.Enabled = False
                    .mnuContainerBagLabels.Visible = True
                    .mnuBundleLables.Visible = True
                    .mnuContainerBagLabels.Enabled = False
                    .mnuBundleLables.Enabled = False
                    .mnuStatementofMailing.Visible = False
                    .mnuCAStatementOfMailing.Visible = True
                End If

                ' Trace with a job loaded: LastState is 2, which the helper's third branch
                ' excludes and its fourth does not match. All processing items therefore stay off,
                ' and only account status and activity are enabled.
                .mnuMoveUpdate.Enabled = True
                MoveUpdateEnables(GetFormMainMenu())

                ' Common to all modes. The statement, bag and volume summary items are disabled
                ' here, so the branches above control only whether they are visible.
                .mnuPresortFilter.Enabled = False
                .mnuUnSort.Enabled = False
                .mnuiEnvelope.Enabled = True
                .mnuLetterLables.Enabled = False
                .mnuPrintAllReports.Enabled = False
                .mnuStatementofMailing.Enabled = False
                .mnuCAStatementOfMailing.Enabled = False
                .mnuBagandBundle.Enabled = False
                .mnuDeliveryOfficeVolumeSummary.Enabled = False

                .mnuPrint.Enabled = True


                .mnuDemographics.Enabled = False
                .mnuMailingPlan.Visible = True
                .mnuMailingPlan.Enabled = False
                .mnuPresortElectronicfilesMaildat.Visible = False
                .mnuPresortElectronicfilesSSF.Visible = False
                .mnuMonoPalletLabels.Enabled = False

                .mnuSplitDatabase.Enabled = False

                ' PCT mode overrides everything set above for these five items. MoveUpdateEnables
                ' already ran while mnuMoveUpdate was enabled, so its submenu items keep the
                ' values it gave them even though the parent is now disabled.
                If ImpFile.PCTMode Then
                    .mnuAddressmanagement.Enabled = False
                    .mnuMoveUpdate.Enabled = False
                    .mnuGeocoding.Enabled = False
                    .mnuEmailValidation.Enabled = False
                    .mnuPhoneValidation.Enabled = False
                End If
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Sets the menus once a job has been validated. Reports, the CASS form, demographics and move
    ''' update processing open up, and sorting depends on local sort data.
    ''' </summary>
    Public Sub Setup_After_Validation()

        InitialState()

        If ImpFile.LastState <> modSetProgramState.StateAfterValidation Then
            ImpFile.PreviousState = ImpFile.LastState
        End If

        ImpFile.LastState = modSetProgramState.StateAfterValidation


        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()

                ' UnsetPBar and the default cursor are applied before the menus are rebuilt;
                ' UnsetPBar is the same call UpdateBatchStatusClear makes.
                Call UnsetPBar()
                .Cursor = Cursors.Default
                .mnuFileMenu.Enabled = True
                .mnuCreateJob.Enabled = True
                .mnuADM.Enabled = True
                .mnuCreateODBCJob.Enabled = True
                .mnuCreateFixedJob.Enabled = True
                .mnuOpenJob.Enabled = True
                .mnuSaveJob.Enabled = True

                .mnuSaveAsOldJob.Enabled = True
                .mnuSaveAsOldJob.Visible = Not C.isProduction()

                .mnuMergeJob.Enabled = False
                .mnuViewDatabase.Enabled = True
                .mnuExportDatabase.Enabled = True
                .mnuFileExtendedExport.Enabled = (ImpFile.currentCountryMode = "CA_DB")
                .mnuMonoPalletLabels.Enabled = False
                ' The geocoding items start off for every mode, and only the fallback branch below
                ' turns them back on. These lines must therefore stay before the Select Case.
                .mnuGeocoding.Enabled = False
                .mnuGeocodingRun.Enabled = False
                .mnuGeoCodingReport.Enabled = False

                .mnuLookupAddress.Enabled = CACorrectionDataAvailableOnTheComputer AndAlso Subscription.VerifyAnyCADataProduct()
                .mnuAddressLookUpUS.Enabled = USLookupDBPresent AndAlso Subscription.VerifyAnyUSDataProduct()
                .mnuEmailValidation.Enabled = True
                .mnuPhoneValidation.Enabled = True

                ' The Select Case labels compare without regard to case because of Option Compare
                ' Text.
                Select Case ImpFile.currentCountryMode
                    ' For US jobs, UnCorrect depends on USHasDPV(), case conversion depends on the
                    ' US lookup database, and the validation report becomes visible and enabled.
                    Case "US_DB"
                        .mnuAddressmanagement.Enabled = True
                        .mnuCorrectionValidation.Enabled = False
                        .mnuValidation.Enabled = False
                        .mnuUpperLower.Enabled = USLookupDBPresent
                        .mnuValidGenderization.Enabled = True
                        .mnuAddMgtUnCorrect.Enabled = USHasDPV()
                        .mnuValidationReport.Enabled = False
                        .mnuValidationReport2.Enabled = False
                        .mnuAddressmanagementPCT.Enabled = False
                        .mnuPriorityDupe.Enabled = True
                        .mnuFilterMailing.Enabled = True
                        .mnuObscenityExtraction.Enabled = False

                        .mnuCASSForm.Enabled = True
                        .mnuDemographics.Enabled = True
                        .mnuSort.Enabled = USSortDBPresent

                        .mnuDeliveryOfficeVolumeSummary.Visible = False
                        .mnuCASSForm.Visible = True
                        .mnuValidationReport.Visible = True
                        .mnuValidationReport.Enabled = True
                        .mnuAddressmanagementPCT.Visible = False
                        .mnuPostageStatementFax.Visible = False
                        .mnuPresortOutsideCountyReports.Visible = False
                        .mnuJobWizard.Enabled = True
                        .mnuBagandBundle.Visible = False
                        .mnuPresortUSQualReports.Enabled = False
                        .mnuPresortUSQualReports.Visible = True
                        .mnuUSContainer.Visible = True
                        .mnuUSContainer.Enabled = False
                        .mnuUSPackageLabel.Visible = False
                        .mnuUSPackageLabel.Enabled = False
                        .mnuPresortUSDropShipReport.Visible = True
                        .mnuPresortUSDropShipReport.Enabled = False
                        .mnuPresortUSManifestReport.Visible = True
                        .mnuPresortUSManifestReport.Enabled = False

                        .mnuContainerBagLabels.Visible = False
                        .mnuBundleLables.Visible = False
                        .mnuPrintAllLabels.Visible = False
                        .mnuCAStatementOfMailing.Visible = False
                        .mnuStatementofMailing.Visible = True
                        .mnuStatementofMailing.Enabled = False
                    ' International jobs get the reports and UnCorrect, but no CASS form and no
                    ' sort.
                    Case "INT_DB"
                        .mnuAddressmanagement.Enabled = True
                        .mnuCorrectionValidation.Enabled = False
                        .mnuValidation.Enabled = False
                        .mnuUpperLower.Enabled = True
                        .mnuValidGenderization.Enabled = True
                        .mnuAddMgtUnCorrect.Enabled = True
                        .mnuValidationReport.Enabled = False
                        .mnuValidationReport2.Enabled = False
                        .mnuAddressmanagementPCT.Enabled = False
                        .mnuPriorityDupe.Enabled = False
                        .mnuAddressLookup.Enabled = False
                        .mnuFilterMailing.Enabled = True
                        .mnuObscenityExtraction.Enabled = False

                        .mnuCASSForm.Enabled = False
                        .mnuDemographics.Enabled = True
                        .mnuSort.Enabled = False

                        .mnuDeliveryOfficeVolumeSummary.Visible = False
                        .mnuCASSForm.Visible = False
                        .mnuValidationReport.Visible = True
                        .mnuValidationReport.Enabled = True
                        .mnuAddressmanagementPCT.Visible = False
                        .mnuPostageStatementFax.Visible = False
                        .mnuPresortOutsideCountyReports.Visible = False
                        .mnuJobWizard.Enabled = True
                        .mnuBagandBundle.Visible = False
                        .mnuPresortUSQualReports.Enabled = False
                        .mnuPresortUSQualReports.Visible = False
                        .mnuUSContainer.Visible = False
                        .mnuUSContainer.Enabled = False
                        .mnuUSPackageLabel.Visible = False
                        .mnuUSPackageLabel.Enabled = False
                        .mnuPresortUSDropShipReport.Visible = False
                        .mnuPresortUSManifestReport.Visible = False
                        .mnuContainerBagLabels.Visible = False
                        .mnuBundleLables.Visible = False
                        .mnuPrintAllLabels.Visible = False
                        .mnuCAStatementOfMailing.Visible = False
                        .mnuStatementofMailing.Visible = False
                        .mnuStatementofMailing.Enabled = False
                    ' In the fallback, the report and UnCorrect items follow
                    ' CACorrectionDataAvailableOnTheComputer, sort follows
                    ' CASortDataAvailableOnTheComputer, and geocoding is switched back on.
                    Case Else
                        .mnuAddressmanagement.Enabled = True
                        .mnuCorrectionValidation.Enabled = False
                        .mnuValidation.Enabled = False
                        .mnuUpperLower.Enabled = CACorrectionDataAvailableOnTheComputer
                        .mnuValidGenderization.Enabled = True
                        .mnuAddMgtUnCorrect.Enabled = CACorrectionDataAvailableOnTheComputer
                        .mnuValidationReport.Enabled = CACorrectionDataAvailableOnTheComputer
                        .mnuValidationReport2.Enabled = CACorrectionDataAvailableOnTheComputer
                        .mnuAddressmanagementPCT.Enabled = CACorrectionDataAvailableOnTheComputer
                        .mnuPriorityDupe.Enabled = True
                        .mnuFilterMailing.Enabled = True
                        .mnuObscenityExtraction.Enabled = True
                        .mnuDemographics.Enabled = True
                        .mnuSort.Enabled = CASortDataAvailableOnTheComputer
                        .mnuPostageStatementFax.Visible = False
                        .mnuPresortOutsideCountyReports.Visible = False
                        .mnuDeliveryOfficeVolumeSummary.Visible = True
                        .mnuCASSForm.Visible = False
                        .mnuValidationReport.Visible = True
                        .mnuAddressmanagementPCT.Visible = True
                        .mnuJobWizard.Enabled = True
                        .mnuBagandBundle.Visible = True
                        .mnuBagandBundle.Text = Lt("Container and Bundle Report")
                        .mnuPresortUSQualReports.Visible = False
                        .mnuUSContainer.Visible = False
                        .mnuUSPackageLabel.Visible = False
                        .mnuPresortUSDropShipReport.Visible = False
                        .mnuPresortUSManifestReport.Visible = False
                        .mnuBundleLables.Visible = True
                        .mnuBundleLables.Enabled = False
                        .mnuContainerBagLabels.Visible = True
                        .mnuContainerBagLabels.Enabled = False
                        .mnuPrintAllLabels.Visible = True
                        .mnuPrintAllLabels.Enabled = False
                        .mnuCAStatementOfMailing.Visible = True
                        .mnuCAStatementOfMailing.Enabled = False
                        .mnuStatementofMailing.Visible = False
                        ' The geocoding menu follows VerifyGeocodeSub(), and its report needs
                        ' ImpFile.hasGeoCode. The run item is enabled unconditionally in this
                        ' branch.
                        .mnuGeocoding.Enabled = VerifyGeocodeSub()
                        .mnuGeocodingRun.Enabled = True
                        .mnuGeoCodingReport.Enabled = ImpFile.hasGeoCode
                End Select

                ' Trace with LastState 3 and a job loaded: if DbTemp has an NCOAupdate table,
                ' every move update item is enabled. Without that table, only process, CMA-only
                ' and CDL-only are enabled, alongside account status and activity.
                .mnuMoveUpdate.Enabled = True
                MoveUpdateEnables(GetFormMainMenu())


                ' Machineable add-on is enabled for all three modes here, replacing the CA sort
                ' data gate used before validation.
                .mnuMachineableAddon.Enabled = True
                .mnuPresort.Enabled = True
                .mnuUnSort.Enabled = False
                .mnuiEnvelope.Enabled = True
                .mnuLetterLables.Enabled = False
                .mnuPrintAllReports.Enabled = False
                .mnuBagandBundle.Enabled = False
                .mnuDeliveryOfficeVolumeSummary.Enabled = False

                .mnuPrint.Enabled = True
                ' Split database is available from this state on. Setup_After_Sort also enables
                ' it, while Setup_Before_Job and Setup_Before_Validation turn it off.
                .mnuSplitDatabase.Enabled = True
                .mnuMailingPlan.Visible = True
                .mnuMailingPlan.Enabled = False
                .mnuPresortElectronicfilesMaildat.Visible = False
                .mnuPresortElectronicfilesSSF.Visible = False
                ' Same PCT override as before validation, applied after MoveUpdateEnables, so the
                ' move update submenu items keep the values the helper gave them.
                If ImpFile.PCTMode Then
                    .mnuAddressmanagement.Enabled = False
                    .mnuMoveUpdate.Enabled = False
                    .mnuGeocoding.Enabled = False
                    .mnuEmailValidation.Enabled = False
                    .mnuPhoneValidation.Enabled = False
                End If
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Only resets the items that InitialState owns. It writes neither LastState nor PreviousState,
    ''' so Setup_RestoreState and MoveUpdateEnables still see the state that was set before it.
    ''' </summary>
    Public Sub Setup_After_machineable_Sort()

        InitialState()

    End Sub

    ''' <summary>
    ''' Sets the menus after a presort. Label, report, statement and mailing plan items open up, a
    ''' second sort is disabled, and unsort becomes available.
    ''' </summary>
    Public Sub Setup_After_Sort()

        InitialState()

        ' Same transition guard as the other state routines, here with code 4.
        If ImpFile.LastState <> modSetProgramState.StateAfterSort Then
            ImpFile.PreviousState = ImpFile.LastState
        End If

        ImpFile.LastState = modSetProgramState.StateAfterSort
        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()

                Call UnsetPBar()
                .Cursor = Cursors.Default
                .mnuFileMenu.Enabled = True

                .mnuCreateJob.Enabled = True
                .mnuADM.Enabled = True
                .mnuCreateODBCJob.Enabled = True
                .mnuCreateFixedJob.Enabled = True
                .mnuOpenJob.Enabled = True
                .mnuSaveJob.Enabled = True

                .mnuSaveAsOldJob.Enabled = True
                .mnuSaveAsOldJob.Visible = Not C.isProduction()

                .mnuMergeJob.Enabled = False
                .mnuViewDatabase.Enabled = True
                .mnuExportDatabase.Enabled = True
                .mnuFileExtendedExport.Enabled = (ImpFile.currentCountryMode = "CA_DB")
                .mnuGeocoding.Enabled = False
                .mnuGeocodingRun.Enabled = False
                .mnuGeoCodingReport.Enabled = False

                .mnuLookupAddress.Enabled = CACorrectionDataAvailableOnTheComputer AndAlso Subscription.VerifyAnyCADataProduct()
                .mnuAddressLookUpUS.Enabled = USLookupDBPresent AndAlso Subscription.VerifyAnyUSDataProduct()
                .mnuEmailValidation.Enabled = True
                .mnuPhoneValidation.Enabled = True

                ' Only the US mode gets its own branch here, compared without regard to case. The
                ' fallback serves every other mode, "INT_DB" included.
                If ImpFile.currentCountryMode = "US_DB" Then
                    .mnuAddressmanagement.Enabled = True
                    .mnuCorrectionValidation.Enabled = False
                    .mnuValidation.Enabled = False
                    .mnuUpperLower.Enabled = USLookupDBPresent
                    .mnuValidGenderization.Enabled = False
                    .mnuAddMgtUnCorrect.Enabled = False
                    .mnuValidationReport.Enabled = True
                    .mnuValidationReport2.Enabled = True
                    .mnuAddressmanagementPCT.Enabled = False
                    .mnuPriorityDupe.Enabled = False
                    .mnuFilterMailing.Enabled = False
                    .mnuObscenityExtraction.Enabled = False

                    .mnuCASSForm.Enabled = True
                    .mnuCASSForm.Visible = True
                    .mnuDemographics.Enabled = False

                    .mnuDeliveryOfficeVolumeSummary.Visible = False
                    .mnuPostageStatementFax.Visible = True
                    .mnuPresortOutsideCountyReports.Visible = True
                    .mnuJobWizard.Enabled = True
                    .mnuBagandBundle.Visible = False
                    .mnuPresortUSQualReports.Enabled = True
                    .mnuPresortUSQualReports.Visible = True
                    .mnuPrintAllLabels.Visible = True
                    .mnuPrintAllLabelsNewLables.Visible = False

                    .mnuPrintAllLabelsNewLablesStackable.Visible = False

                    .mnuPrintAllReports.Enabled = True
                    .mnuUSContainer.Visible = True
                    .mnuUSContainer.Enabled = True
                    .mnuUSPackageLabel.Visible = True

                    ' Parcel piece types enable the package label and show the SSF electronic
                    ' file; every other type shows Maildat instead. Example: a PieceType of
                    ' "parcel" counts as a parcel under Option Compare Text.
                    If ImpFile.soptions.PieceType = "PARCEL" Or ImpFile.soptions.PieceType = "IRREGULARPARCEL" Then
                        .mnuUSPackageLabel.Enabled = True
                        .mnuPresortElectronicfilesSSF.Visible = True
                    Else
                        .mnuUSPackageLabel.Enabled = False
                        .mnuPresortElectronicfilesMaildat.Visible = True
                    End If

                    .mnuPresortUSDropShipReport.Visible = True
                    ' The drop-ship report needs at least one of the four drop-ship fields to hold
                    ' a non-blank value. For example, a USDNDC of spaces with the other three
                    ' empty leaves the report disabled.
                    .mnuPresortUSDropShipReport.Enabled = Not String.IsNullOrWhiteSpace(ImpFile.soptions.USDADC) OrElse
                            Not String.IsNullOrWhiteSpace(ImpFile.soptions.USDNDC) OrElse
                            Not String.IsNullOrWhiteSpace(ImpFile.soptions.USDSCF) OrElse
                            Not String.IsNullOrWhiteSpace(ImpFile.soptions.USDDU)
                    .mnuPresortUSManifestReport.Visible = True
                    ' The manifest report follows the SimpleVariablePiece option.
                    .mnuPresortUSManifestReport.Enabled = ImpFile.soptions.SimpleVariablePiece

                    .mnuBundleLables.Visible = False
                    .mnuContainerBagLabels.Visible = False
                    .mnuCAStatementOfMailing.Visible = False
                    .mnuStatementofMailing.Visible = True
                    ' US jobs hide the mailing plan, but the Select Case near the end of this
                    ' routine still sets its Enabled value.
                    .mnuMailingPlan.Visible = False
                Else
                    ' Fallback for every non-US mode. The validation reports follow
                    ' ImpFile.hasCorrection here rather than the local data flag.
                    .mnuAddressmanagement.Enabled = True
                    .mnuCorrectionValidation.Enabled = False
                    .mnuValidation.Enabled = False
                    .mnuAddMgtUnCorrect.Enabled = False
                    .mnuUpperLower.Enabled = CACorrectionDataAvailableOnTheComputer
                    .mnuValidGenderization.Enabled = True
                    .mnuValidationReport.Enabled = ImpFile.hasCorrection
                    .mnuValidationReport2.Enabled = ImpFile.hasCorrection
                    .mnuAddressmanagementPCT.Enabled = False
                    .mnuPriorityDupe.Enabled = False
                    .mnuFilterMailing.Enabled = False
                    .mnuObscenityExtraction.Enabled = False
                    .mnuDemographics.Enabled = True

                    .mnuPostageStatementFax.Visible = False
                    .mnuPresortOutsideCountyReports.Visible = False
                    .mnuDeliveryOfficeVolumeSummary.Visible = True
                    .mnuCASSForm.Visible = False
                    .mnuValidationReport.Visible = True
                    .mnuAddressmanagementPCT.Visible = True

                    .mnuJobWizard.Enabled = True
                    .mnuBagandBundle.Visible = True
                    .mnuBagandBundle.Text = Lt("Container and Bundle Report")
                    .mnuPresortUSQualReports.Visible = False
                    .mnuPrintAllLabels.Visible = True
                    .mnuPrintAllLabels.Enabled = True
                    .mnuPrintAllReports.Visible = True
                    .mnuPrintAllReports.Enabled = True
                    .mnuUSContainer.Visible = False
                    .mnuUSPackageLabel.Visible = False
                    .mnuPresortUSDropShipReport.Visible = False
                    .mnuPresortUSManifestReport.Visible = False
                    .mnuContainerBagLabels.Visible = True
                    .mnuContainerBagLabels.Enabled = True
                    .mnuStatementofMailing.Visible = False
                    .mnuCAStatementOfMailing.Visible = True

                    .mnuCaSomOld.Enabled = True
                    .mnuCaSomOld.Visible = True
                    .mnuCASom.Enabled = True
                    .mnuCASom.Visible = True


                    ' Machineable sort types hide bundle labels, caption the mailing plan export
                    ' as a .txt file and disable the zip item. Other sort types show bundle labels
                    ' and offer .xml plus zip.
                    If modCASortUtils.isMachineable(ImpFile.CASortOptions.sortType) Then
                        .mnuBundleLables.Visible = False

                        .mnuSortMailingPlanXML.Enabled = True
                        .mnuSortMailingPlanXML.Text = Lt("Uncompressed (.txt)")
                        .mnuSortMailingPlanZip.Enabled = False

                    Else
                        .mnuBundleLables.Visible = True
                        .mnuBundleLables.Enabled = True

                        .mnuSortMailingPlanXML.Enabled = True
                        .mnuSortMailingPlanXML.Text = Lt("Uncompressed (.xml)")
                        .mnuSortMailingPlanZip.Enabled = True

                    End If

                    .mnuPresortElectronicfilesSSF.Visible = False
                    .mnuPresortElectronicfilesMaildat.Visible = False

                    ' Whichever way this test goes, the four container label items end up visible
                    ' and enabled with the same captions: standard and stackable, letter at 4 per
                    ' page and legal at 6 per page.
                    If modCASortUtils.isLCPSort(ImpFile.CASortOptions.sortType) Or modCASortUtils.isMachineable(ImpFile.CASortOptions.sortType) Then
                        .mnuContainersNewLabels.Visible = True
                        .mnuContainersNewLabels.Enabled = True
                        .mnuContainersNewLabels.Text = Lt("Standard Letter (4/pg)")

                        .mnuContainersNewLabelsStackable.Visible = True
                        .mnuContainersNewLabelsStackable.Enabled = True
                        .mnuContainersNewLabelsStackable.Text = Lt("Stackable Letter (4/pg)")

                        .mnuPresortContainerStandardLegal.Visible = True
                        .mnuPresortContainerStandardLegal.Enabled = True
                        .mnuPresortContainerStandardLegal.Text = Lt("Standard Legal (6/pg)")

                        .mnuPresortContainerStackableLegal.Visible = True
                        .mnuPresortContainerStackableLegal.Enabled = True
                        .mnuPresortContainerStackableLegal.Text = Lt("Stackable Legal (6/pg)")
                    Else

                        .mnuContainersNewLabels.Visible = True
                        .mnuContainersNewLabels.Enabled = True
                        .mnuContainersNewLabels.Text = Lt("Standard Letter (4/pg)")

                        .mnuContainersNewLabelsStackable.Visible = True
                        .mnuContainersNewLabelsStackable.Enabled = True
                        .mnuContainersNewLabelsStackable.Text = Lt("Stackable Letter (4/pg)")

                        .mnuPresortContainerStandardLegal.Visible = True
                        .mnuPresortContainerStandardLegal.Enabled = True
                        .mnuPresortContainerStandardLegal.Text = Lt("Standard Legal (6/pg)")
                        .mnuPresortContainerStackableLegal.Visible = True
                        .mnuPresortContainerStackableLegal.Enabled = True
                        .mnuPresortContainerStackableLegal.Text = Lt("Stackable Legal (6/pg)")
                    End If

                    ' Geocoding for non-US modes is switched back on after the False set before
                    ' the branch; US jobs keep it off.
                    .mnuGeocoding.Enabled = VerifyGeocodeSub()
                    .mnuGeocodingRun.Enabled = True
                    .mnuGeoCodingReport.Enabled = ImpFile.hasGeoCode
                    .mnuMailingPlan.Visible = True
                End If

                .mnuMoveUpdate.Enabled = True
                MoveUpdateEnables(GetFormMainMenu())


                ' Common to all modes after a sort: Sort is off, and UnSort and the presort filter
                ' are on. Statement, bag and volume summary items are enabled here, while the
                ' branch above decides whether they are visible.
                .mnuPresort.Enabled = True
                .mnuSort.Enabled = False
                .mnuUnSort.Enabled = True
                .mnuPresortFilter.Enabled = True
                .mnuiEnvelope.Enabled = True
                .mnuLetterLables.Enabled = True
                .mnuMonoPalletLabels.Enabled = True
                .mnuStatementofMailing.Enabled = True
                .mnuCAStatementOfMailing.Enabled = True
                .mnuBagandBundle.Enabled = True
                .mnuDeliveryOfficeVolumeSummary.Enabled = True

                .mnuPrint.Enabled = True
                .mnuSplitDatabase.Enabled = True

                ' Mailing plan enablement reads CASortOptions.sortType for every mode, US
                ' included. Example: "Book Presort" or "Publications Mail DFP" disables it, and
                ' any other value, empty included, enables it.
                Select Case ImpFile.CASortOptions.sortType
                    Case "Book Presort", "Publications Mail DFP"
                        .mnuMailingPlan.Enabled = False
                    Case Else
                        .mnuMailingPlan.Enabled = True
                End Select

                ' PCT mode turns off only these three items here. Email and phone validation keep
                ' the True set earlier in this routine.
                If ImpFile.PCTMode Then
                    .mnuAddressmanagement.Enabled = False
                    .mnuMoveUpdate.Enabled = False
                    .mnuGeocoding.Enabled = False

                End If

            End With
            System.Windows.Forms.Application.DoEvents()
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the menus after saving without writing LastState, so MoveUpdateEnables still
    ''' applies the rules for the state the job was in. The items are set the same way for every
    ''' country mode, using the CA correction data flag.
    ''' </summary>
    Public Sub Setup_After_Save()

        InitialState()
        If Not iAddSettings.quietMode Then
            With GetFormMainMenu()
                Call UnsetPBar()
                .Cursor = Cursors.Default
                .mnuFileMenu.Enabled = True
                .mnuCreateJob.Enabled = True
                .mnuADM.Enabled = True
                .mnuCreateODBCJob.Enabled = True
                .mnuCreateFixedJob.Enabled = True
                .mnuOpenJob.Enabled = True
                ' Save and Save As Old stay off until Setup_Before_Validation,
                ' Setup_After_Validation or Setup_After_Sort enables them again.
                .mnuSaveJob.Enabled = False

                .mnuSaveAsOldJob.Enabled = False
                .mnuSaveAsOldJob.Visible = Not C.isProduction()

                .mnuMergeJob.Enabled = False
                .mnuViewDatabase.Enabled = True
                .mnuExportDatabase.Enabled = True
                .mnuFileExtendedExport.Enabled = (ImpFile.currentCountryMode = "CA_DB")


                ' Geocoding follows VerifyGeocodeSub() here, whatever the country mode.
                .mnuGeocoding.Enabled = VerifyGeocodeSub()
                .mnuAddressmanagement.Enabled = True
                .mnuCorrectionValidation.Enabled = False
                .mnuValidation.Enabled = False
                .mnuUpperLower.Enabled = CACorrectionDataAvailableOnTheComputer
                .mnuValidGenderization.Enabled = True
                .mnuAddMgtUnCorrect.Enabled = CACorrectionDataAvailableOnTheComputer
                .mnuValidationReport.Enabled = CACorrectionDataAvailableOnTheComputer
                .mnuValidationReport2.Enabled = CACorrectionDataAvailableOnTheComputer
                .mnuAddressmanagementPCT.Enabled = CACorrectionDataAvailableOnTheComputer
                .mnuPriorityDupe.Enabled = False
                .mnuFilterMailing.Enabled = False
                .mnuObscenityExtraction.Enabled = False
                ' Label, report and statement items are enabled for every mode after a save,
                ' without the sort-type and piece-type checks that Setup_After_Sort applies.
                .mnuPrintAllLabels.Enabled = True
                .mnuContainerBagLabels.Enabled = True
                .mnuBundleLables.Enabled = True
                .mnuiEnvelope.Enabled = True
                .mnuLetterLables.Enabled = True
                .mnuPrintAllReports.Enabled = True
                .mnuStatementofMailing.Enabled = True
                .mnuCAStatementOfMailing.Enabled = True
                .mnuBagandBundle.Enabled = True
                .mnuPresortUSQualReports.Enabled = True
                .mnuDeliveryOfficeVolumeSummary.Enabled = True
                .mnuPrint.Enabled = True
                .mnuDemographics.Enabled = True


                ' PCT mode is applied before MoveUpdateEnables, so when it disables mnuMoveUpdate,
                ' the helper only clears the submenu items and skips its state rules. This routine
                ' never sets mnuMoveUpdate to True, so outside PCT mode the parent keeps the value
                ' the previous state gave it.
                If ImpFile.PCTMode Then
                    .mnuAddressmanagement.Enabled = False
                    .mnuMoveUpdate.Enabled = False
                    .mnuGeocoding.Enabled = False
                    .mnuEmailValidation.Enabled = False
                    .mnuPhoneValidation.Enabled = False
                End If
                MoveUpdateEnables(GetFormMainMenu())
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Clears the progress bar unless quiet mode is on; DoEvents runs in both modes.
    ''' </summary>
    Public Sub UpdateBatchStatusClear()

        If Not iAddSettings.quietMode Then
            UnsetPBar()
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows pBarText as the main caption outside quiet mode. The ByRef argument is only read,
    ''' never assigned.
    ''' </summary>
    Public Sub UpdateBatchStatusShort(ByRef pBarText As String)

        If Not iAddSettings.quietMode Then
            SetMainCaption(pBarText)
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds a progress caption with percent done, estimated finish time, time left and records
    ''' per hour, then passes it with the percent to MovePBarCaption. Here percent runs from 0 to
    ''' 100 and seconds is the elapsed time; when both are zero, the caption is just the title.
    ''' </summary>
    Public Sub UpdateBatchStatus(ByVal title As String, ByVal percent As Double, ByVal seconds As Double, ByVal recordsProcessed As Integer, ByVal eInfo As String)
        Dim minutes As Integer, hours As Integer, etc As Integer
        Dim secondsLeft As Double, rphDouble As Double, sTemp As String

        If Not iAddSettings.quietMode Then

            If percent = 0 And seconds = 0 Then
                sTemp = title
            Else
                ' Remaining time scales the elapsed time by the part still to do. For example, 25
                ' percent after 120 seconds gives (100 - 25) * 120 / 25 = 360 seconds. At or below
                ' 0.1 percent the estimate is set to 0, which avoids dividing by a tiny value.
                If percent > 0.1 Then
                    secondsLeft = (100 - percent) * seconds / percent
                Else
                    secondsLeft = 0
                End If
                ' A percent over 100 makes the estimate negative, and very early estimates can be
                ' huge. Either case is reset to 0, which also leaves the rate below blank.
                If secondsLeft < 0 Or secondsLeft > Int32.MaxValue Then
                    secondsLeft = 0
                End If

                ' convert seconds left to ./minutes/hours
                etc = Int(secondsLeft Mod 60)

                ' subtract the seconds so we can divide by minutes
                Dim minutesWithSec As Double = (secondsLeft - etc) / 60

                ' Example: 3,725.4 seconds left gives etc = Int(5.4) = 5, minutesWithSec = 3720.4
                ' / 60 = 62.0067, minutes = 2 and hours = Int(60.0067) / 60 = 1, displayed as
                ' 01:02:05.
                minutes = Int(minutesWithSec Mod 60)

                ' The division happens after Int, which drops the fraction and leaves an exact
                ' multiple of 60, so the quotient is a whole hour count. Option Strict Off lets
                ' that Double go into the Integer.
                hours = Int(minutesWithSec - minutes) / 60

                ' Records per second is computed only when a time estimate exists. Otherwise
                ' rphDouble stays 0, which the ###,###,###,### format prints as an empty string.
                ' Example: 3,000 records in 120 seconds gives 25 per second, which the caption
                ' multiplies out to 90,000 per hour.
                If secondsLeft > 0 Then
                    ' instead of recordsPerMin * 60
                    ' changing to recodsPerSec * 3600 because 3600/1 leaves no residual but
                    ' 60/1 does and we want to be more precise
                    rphDouble = recordsProcessed / seconds
                End If
                ' The cap is applied after the estimate, so it limits only the percent that is
                ' displayed and passed on. The "###.00" format prints 25 as 25.00 and 0.5 as .50.
                If percent > 100 Then percent = 100
                sTemp = Trim$(title) & " " & [percent].ToString("###.00") & "%  ETC: " & Format(Now().AddSeconds(secondsLeft), "General date") & "  " & Lt("Left:") & " " & hours.ToString("00") & ":" & minutes.ToString("00") & ":" & etc.ToString("00") & "  " & Lt("RPH:") & " " & (rphDouble * 3600).ToString("###,###,###,###") & eInfo
            End If
            ' Receives the capped percent. When percent and seconds are both zero, it receives 0
            ' together with the bare title.
            Call MovePBarCaption(percent, sTemp)
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the move update submenu from ImpFile state. Every item is first reset to a baseline
    ''' where only account status and activity are enabled. The state rules apply only when the
    ''' parent mnuMoveUpdate is enabled, so callers must set the parent first.
    ''' </summary>
    Private Sub MoveUpdateEnables(ByRef frm As FormMainMenu2)

        With frm
            .mnuMoveUpdateProcess.Enabled = False
            .mnuMoveUpdateCMAOnly.Enabled = False
            .mnuMoveUpdateCDLOnly.Enabled = False
            .mnuMoveUpdateExport.Enabled = False
            .mnuMoveUpdateview.Enabled = False
            .mnuMoveUpdateReports.Enabled = False
            .mnuMoveUpdateundo.Enabled = False
            .mnuMoveUpdateAccountStatus.Enabled = True
            .mnuMoveUpdateActivity.Enabled = True

            ' When the parent is disabled, the baseline set above stands.
            If .mnuMoveUpdate.Enabled = True Then

                ' Checked first, so the later DoesTableExist calls never run when DbTemp is
                ' Nothing or no job is loaded.
                If ImpFile.jobLoaded = False OrElse ImpFile.DbTemp Is Nothing Then
                    .mnuMoveUpdateProcess.Enabled = False
                    .mnuMoveUpdateCMAOnly.Enabled = False
                    .mnuMoveUpdateCDLOnly.Enabled = False
                    .mnuMoveUpdateExport.Enabled = False
                    .mnuMoveUpdateview.Enabled = False
                    .mnuMoveUpdateReports.Enabled = False
                    .mnuMoveUpdateundo.Enabled = False
                    .mnuMoveUpdateAccountStatus.Enabled = True
                    .mnuMoveUpdateActivity.Enabled = True
                ElseIf ImpFile.LastState = modSetProgramState.StateAfterSort Then
                    .mnuMoveUpdateProcess.Enabled = False
                    .mnuMoveUpdateCMAOnly.Enabled = False
                    .mnuMoveUpdateCDLOnly.Enabled = False
                    .mnuMoveUpdateExport.Enabled = True
                    .mnuMoveUpdateview.Enabled = False
                    If (ImpFile.DbTemp.DoesTableExist("NCOAupdate")) Then
                        .mnuMoveUpdateReports.Enabled = True
                    Else
                        .mnuMoveUpdateReports.Enabled = False
                    End If
                    .mnuMoveUpdateundo.Enabled = False
                    .mnuMoveUpdateAccountStatus.Enabled = True
                    .mnuMoveUpdateActivity.Enabled = True
                ElseIf ImpFile.DbTemp.DoesTableExist("NCOAupdate") And
                        ImpFile.LastState <> modSetProgramState.StateBeforeValidation And
                        ImpFile.LastState <> modSetProgramState.StateBeforeJob Then
                    ' Reached when the NCOAupdate table exists and the state is neither 1 nor 2,
                    ' with 4 already handled above: every item is enabled. The And in the
                    ' condition evaluates all three tests before deciding.
                    .mnuMoveUpdateProcess.Enabled = True
                    .mnuMoveUpdateCMAOnly.Enabled = True
                    .mnuMoveUpdateCDLOnly.Enabled = True
                    .mnuMoveUpdateExport.Enabled = True
                    .mnuMoveUpdateview.Enabled = True
                    .mnuMoveUpdateReports.Enabled = True
                    .mnuMoveUpdateundo.Enabled = True
                    .mnuMoveUpdateAccountStatus.Enabled = True
                    .mnuMoveUpdateActivity.Enabled = True
                ElseIf ImpFile.LastState = modSetProgramState.StateAfterValidation Then
                    ' A validated job without the NCOAupdate table: processing may start, but
                    ' export, view, reports and undo stay off.
                    .mnuMoveUpdateProcess.Enabled = True
                    .mnuMoveUpdateCMAOnly.Enabled = True
                    .mnuMoveUpdateCDLOnly.Enabled = True
                    .mnuMoveUpdateExport.Enabled = False
                    .mnuMoveUpdateview.Enabled = False
                    .mnuMoveUpdateReports.Enabled = False
                    .mnuMoveUpdateundo.Enabled = False
                    .mnuMoveUpdateAccountStatus.Enabled = True
                    .mnuMoveUpdateActivity.Enabled = True
                Else
                    ' The before-job and before-validation states fall here, as does any other
                    ' code without the NCOAupdate table. Each gets the same settings as the
                    ' baseline.
                    .mnuMoveUpdateProcess.Enabled = False
                    .mnuMoveUpdateCMAOnly.Enabled = False
                    .mnuMoveUpdateCDLOnly.Enabled = False
                    .mnuMoveUpdateExport.Enabled = False
                    .mnuMoveUpdateview.Enabled = False
                    .mnuMoveUpdateReports.Enabled = False
                    .mnuMoveUpdateundo.Enabled = False
                    .mnuMoveUpdateAccountStatus.Enabled = True
                    .mnuMoveUpdateActivity.Enabled = True
                End If

            End If
        End With

    End Sub

End Module
End Namespace
