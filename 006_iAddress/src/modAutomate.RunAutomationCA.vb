' Runs one Canada automation job from the jobFlow list from start to finish. The job's input is
' prepared and validated, and its settings are copied into the shared ImpFile state. Then each
' step in its ProcessOrder runs in sequence through one Select Case. Steps talk through local
' flags: loading a job file sets fileLoaded, which gates the undo step, and the correction step
' decides blDoSortation, which the sort step reads later. Any step that fails ends the run with
' False. After the queue, optional file comparisons run, and Finally resets currentLanguage on
' every exit path, including early Returns. Option Compare Text makes every string comparison here
' case-insensitive, so ".PJF" matches ".pjf".
Option Compare Text

#Region "Imports"

Imports iAddress.modInternationalization
Imports iAddress.modJobFlowGen
Imports System.IO
Imports iAddress.modStartUp
Imports System.Web.Script.Serialization
Imports jobWizard.modJobWiz
Imports System.IO.Compression

#End Region

Partial Module modAutomate
#Region "Variables"
    'Complete Automation - Canada
#End Region

#Region "Main Automation for Canada"
    ''' <summary>
    ''' Gets True only by reaching the assignment at the end of the Try. Every failed step, failed
    ''' validation or caught exception returns False, and the steps already run keep whatever
    ''' changes they made to ImpFile and the database.
    ''' </summary>
    Public Function Run_automation_ca(ByVal index As Integer) As Boolean
        'Returns false if Auto Fails
        'Uses Returns instead of GoTos so we don't accidentally skip out of a Try-Finally (currentLanguage is restored at the end)

        Dim blDoSortation As Boolean
        ' Set only when the first input is a saved job file, not a raw input file. Because of
        ' this, the undo step does something only when it comes after the load step in
        ' ProcessOrder and the job was loaded from a .pjf or .pjf64 file.
        Dim fileLoaded As Boolean = False
        ' Passed to both the correction and move-update steps. The corrected-file export in the
        ' correction step runs only while this is still empty.
        Dim correctionReport As String = ""
        Try
            Dim validationReport As String
            Dim reportFile As String
            Dim inputFiles As List(Of InputFileOptions)

            ' The input list is handed to the zip conversion and then assigned back to the job, so
            ' later steps, including the extension check on jfi(0), read it through
            ' jobFlow(index).jfi.
            inputFiles = jobFlow(index).jfi

            ConvertInputZipToFile(inputFiles)

            jobFlow(index).jfi = inputFiles

            ' Validation runs before any job value is copied into ImpFile, so a job that fails
            ' validation leaves the shared import state untouched.
            If Not ValidateJobCA(index, iAddSettings) Then
                Return False
            End If

            'Get AutomationProcess values
            If jobFlow(index).automationSettings.ProcessOrder.Count = 0 Then
                ' If the order were left empty, the loop below would run no steps at all, and the
                ' job would reach the comparisons with nothing loaded.
                GetDefaultAutomationProcessOrderCA(index)
            End If

            Dim numFiles As Integer = jobFlow(index).numFiles

            ' Fixes the country mode before any step runs, so every step below works in Canadian
            ' database mode.
            ImpFile.currentCountryMode = "CA_DB"

            ImpFile.mailingDate = jobFlow(index).MailingDate

            ImpFile.containerPrintFileName = jobFlow(index).caSortOptions.printLabelsOptionCA.containerPrintFileName
            ImpFile.containerPrintJobName = jobFlow(index).caSortOptions.printLabelsOptionCA.containerPrintJobName

            ImpFile.CASortOptions.timeCommitted = jobFlow(index).caSortOptions.timeCommitted
            ImpFile.CASortOptions.restructure = jobFlow(index).caSortOptions.restructure


            ' The three office-of-deposit values are copied only when the job supplies them. An
            ' empty job value keeps whatever ImpFile.CASortOptions already holds, and does not
            ' blank it.
            If jobFlow(index).caSortOptions.officeOfDeposit <> "" Then
                ImpFile.CASortOptions.officeOfDeposit = jobFlow(index).caSortOptions.officeOfDeposit
            End If

            If jobFlow(index).caSortOptions.officeOfDepositPC <> "" Then
                ImpFile.CASortOptions.officeOfDepositPC = jobFlow(index).caSortOptions.officeOfDepositPC
            End If

            If jobFlow(index).caSortOptions.officeOfDepositSiteNumber <> "" Then
                ImpFile.CASortOptions.officeOfDepositSiteNumber = jobFlow(index).caSortOptions.officeOfDepositSiteNumber
            End If

            'Set Language of Reports for this Job
            currentLanguage = GetWhatIsCurrentLanguage()
            ' Only report language values 1 and 2 override the current language. Any other value
            ' leaves it as it is. Finally puts back the value from GetWhatIsCurrentLanguage, so
            ' this change lasts only for this job.
            If jobFlow(index).automationSettings.reportLanguage <> currentLanguage Then
                If jobFlow(index).automationSettings.reportLanguage = 2 Then
                    currentLanguage = 2
                ElseIf jobFlow(index).automationSettings.reportLanguage = 1 Then
                    currentLanguage = 1
                End If
            End If
            LogIt(Lt("Job") & " " & index + 1 & Le(" - ") & Lt("CA Automation Started") & ":" & Space(1) & Today & Space(1) & TimeOfDay, 2, False)

            ' A single stopwatch is reset and restarted for each step, so each log line after a
            ' step shows only that step's own elapsed time, keyed by the step's numeric code.
            Dim automationStarted = Stopwatch.StartNew()

            For Each automationPart In jobFlow(index).automationSettings.ProcessOrder
                automationStarted.Reset()
                automationStarted.Start()

                Select Case automationPart

                    Case AutomateSettings.PROCESS_LOADFILE

                        ImpFile.LastState = modSetProgramState.StateBeforeValidation

                        ' Only the first input file decides the load path. With Option Compare
                        ' Text, "Job.PJF64" takes the Load_Job branch as well. Any other extension
                        ' goes through CA_Auto_InputFile and leaves fileLoaded False.
                        If StripButExtension(jobFlow(index).jfi(0).InputFile) = ".pjf64" OrElse StripButExtension(jobFlow(index).jfi(0).InputFile) = ".pjf" Then
                            Load_Job(jobFlow(index).jfi(0).InputFile, False)
                            fileLoaded = True
                        Else

                            If Not CA_Auto_InputFile(index) Then
                                Return False
                            End If

                            ImpFile.jobLoaded = True
                        End If

                        ' The flag is cleared before the restore, so a later load step in the same
                        ' order does not restore again unless something sets it anew.
                        If MergeFlag Then
                            MergeFlag = False
                            Setup_RestoreState()
                            SetRecordCountADO(iAddSettings.quietMode)
                        End If

                    Case AutomateSettings.PROCESS_UNDOJOB
                        If fileLoaded Then
                            With jobFlow(index).undoOptions
                                If .sort Then
                                    CA_Unsort(False)
                                End If
                                If .filter Then
                                    ' Excluded records are copied back into addlist before
                                    ' excludelist is emptied. Running the delete first would throw
                                    ' those records away instead of undoing the filter.
                                    ImpFile.dbADO.Execute("insert into addlist select * FROM excludelist")
                                    ImpFile.dbADO.Execute("delete * from excludelist")
                                End If
                                If .geocode Then
                                    RestoreGeocoding()
                                End If
                                If .moveUpdate Then
                                    RestoreNCOA()
                                End If
                                If .correction Then
                                    DoUncorrect(False, False, True)
                                End If
                            End With
                        End If

                    Case AutomateSettings.PROCESS_DUPLICATES
                        If jobFlow(index).dupeOption.doDupe Then
                            If Not CA_Auto_Duplicates(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_FIELDFORMATTING
                        ' A split state is moved back to the before-validation state so that field
                        ' formatting works as though validation had not yet run.
                        If ImpFile.LastState = STATE_SPLIT Then
                            ImpFile.LastState = modSetProgramState.StateBeforeValidation
                        End If

                        currentSection = "Before doUpperLower Call"
                        If jobFlow(index).fieldFormattingOption.doUpperLower Then
                            If Not CA_Auto_FieldFormatting(index, False) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_CORRECTION
                        D.FileLog(D.LOG_FILE_BATCH, "Start Automation Correction.")
                        currentSection = "Before Correction Call"
                        If jobFlow(index).caCorrectionOption.DoValidationOnly Then
                            ' Validation-only calls the main menu handler directly, with no
                            ' sender, and then marks the job as validated just as a full
                            ' correction does.
                            GetFormMainMenu().MnuValidation_Click(Nothing, New System.EventArgs())
                            ImpFile.LastState = modSetProgramState.StateAfterValidation
                        ElseIf jobFlow(index).caCorrectionOption.DoCorrection Then
                            If Not CA_Auto_Correction(index, correctionReport) Then
                                Return False
                            End If
                            ImpFile.LastState = modSetProgramState.StateAfterValidation
                        End If

                        'we run upperlower again so Validation tool reports look proper
                        currentSection = "Before doUpperLower Call 2"
                        ' A second formatting pass, with True as the second argument, runs after
                        ' correction. Without it, the values correction wrote would appear
                        ' unformatted in the validation tool reports.
                        If jobFlow(index).fieldFormattingOption.doUpperLower Then
                            If Not CA_Auto_FieldFormatting(index, True) Then
                                Return False
                            End If
                        End If

                        If jobFlow(index).exportCorrectFile <> "" And correctionReport = "" Then
                            If Not CA_Auto_ExportCorrection(index) Then
                                Return False
                            End If
                        End If

                        ' The sort decision is made here, so the sort step needs a correction step
                        ' before it in ProcessOrder. Otherwise blDoSortation stays at its default
                        ' of False and only reports are printed. Example: doSortation is False,
                        ' sortOnlyIf95Percent is True and GetPercentValid returns 94.9, so sorting
                        ' is skipped and the skip is logged.
                        If jobFlow(index).caSortOptions.doSortation Then
                            blDoSortation = True
                        ElseIf jobFlow(index).caSortOptions.sortOnlyIf95Percent Then
                            ' The check is 95 or greater, so a job at exactly 95 percent valid
                            ' is sorted.
                            If GetPercentValid() >= 95 Then
                                blDoSortation = True
                            Else
                                blDoSortation = False
                                LogIt(Lt("Job") & " " & index + 1 & Le(" - ") & Lt("Job below 95% accuracy, skipping sort") & ":" & Today & " " & TimeOfDay, 2, False)
                            End If
                        Else
                            blDoSortation = False
                        End If

                    Case AutomateSettings.PROCESS_MOVEUPDATE
                        ' Move update runs if any one of the four options is set: full, test, CMA
                        ' only or CDL only.
                        If jobFlow(index).moveUpdateOption.NcoaDoNcoa Or jobFlow(index).moveUpdateOption.NcoaDoNcoaTest Or jobFlow(index).moveUpdateOption.NcoaOnlyCMA Or jobFlow(index).moveUpdateOption.NcoaOnlyCDL Then
                            If Not CA_Auto_MoveUpdate(index, correctionReport) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_GEOCODING
                        If jobFlow(index).geocodingOption.geoDoGeocode Then
                            ' The exclude table is created before geocoding and before each
                            ' filter, since both steps can move records out of the main list.
                            CreateExcludeTable()
                            If Not CA_Auto_Geocoding(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_FILTER
                        ' Each filter step in ProcessOrder takes the next entry of
                        ' filterOptionsList. The counter is raised before the bounds check, so
                        ' filter steps beyond the list's count do nothing, and this function never
                        ' resets the counter.
                        jobFlow(index).automationSettings.filterIndex += 1
                        If jobFlow(index).filterOptionsList.Count > jobFlow(index).automationSettings.filterIndex Then
                            If jobFlow(index).filterOptionsList(jobFlow(index).automationSettings.filterIndex).doFilterMailing Then
                                CreateExcludeTable()
                                If Not CA_Auto_FilterMailing(index, jobFlow(index).automationSettings.filterIndex) Then
                                    Return False
                                End If
                            End If
                        End If

                    Case AutomateSettings.PROCESS_PCT
                        If jobFlow(index).doPCT Then
                            LogIt(Lt("Batch call PCT."), 0, False)
                            If Not CA_Auto_PCT(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_SORT
                        ' When no sort runs, PrintCAReports is still called with sorting off. Its
                        ' second argument is True when either correction or validation-only was
                        ' chosen.
                        If blDoSortation Then
                            If Not CA_Auto_Sortation(index) Then
                                Return False
                            End If
                            ImpFile.LastState = modSetProgramState.StateAfterSort
                        Else
                            'reports are printed even when no sort is run
                            PrintCAReports(jobFlow(index).caSortOptions, (jobFlow(index).caCorrectionOption.DoCorrection Or jobFlow(index).caCorrectionOption.DoValidationOnly), False)
                        End If

                    Case AutomateSettings.PROCESS_GENDERIZE
                        If jobFlow(index).genderOption.genderize Then
                            If Not CA_Auto_Genderize(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_DEMOGRAPHICSREPORT
                        If jobFlow(index).demographicOption.demographic And jobFlow(index).demographicOption.demoFileName <> "" Then
                            If Not CA_Auto_DemographicReport(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_QRCAMPAIGN
                        ' Each optional step from here on follows the same pattern. It runs only
                        ' when its job option is on, and a False result from its helper ends the
                        ' whole job.
                        If jobFlow(index).qrDoQRCampaign Then
                            If Not CA_Auto_QRCampaign(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_EMAIL_VALIDATION

                        If jobFlow(index).emailOption.DoEmailValidation Then
                            If Not Auto_EmailValidation(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_PHONE_VALIDATION
                        If jobFlow(index).phoneOption.DoPhoneValidation Then
                            If Not Auto_PhoneValidation(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_EXTENDEDEXPORT
                        If jobFlow(index).automationExportOption.ExtendedExport.doExport Then
                            If Not CA_Auto_ExtendedExport(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_SQLEXPORT
                        If jobFlow(index).automationExportOption.SqlExport.doExport Then
                            If Not CA_Auto_SQLExport(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_REGULAREXPORT
                        ' Each regular export entry gets its own FormExportDatabase2. The Using
                        ' block disposes of it even when a failed export returns False from inside
                        ' the loop.
                        For i As Integer = 0 To jobFlow(index).automationExportOption.RegularExport.Count - 1
                            Using model = New FormExportDatabase2
                                If Not CA_Auto_RegularExport(model, index, i) Then
                                    Return False
                                End If
                            End Using

                        Next

                    Case AutomateSettings.PROCESS_SAVEJOB
                        ' State is restored before every save step, even when no save file is
                        ' named and nothing is saved.
                        Setup_RestoreState()
                        If jobFlow(index).saveCompleteJob <> "" Then
                            If Not CA_Auto_SaveJob(index) Then
                                Return False
                            End If
                        End If

                End Select
                ' Reached only when a step did not return early, so a failing step leaves no
                ' timing line.
                automationStarted.Stop()
                D.FileLog(D.LOG_FILE_STOPWATCH, "Run_automation_ca Process=" & CInt(automationPart) & " Time:" & automationStarted.Elapsed.ToString)
            Next
            'End of Process Order/Queue

            LogIt("Automation Parts Queue Complete!", 0, False)

            'Compare Reports
            'only do compare if an export file name was provided in XML
            If jobFlow(index).automationExportOption.RegularExport.Count > 0 AndAlso jobFlow(index).automationExportOption.RegularExport(0) IsNot Nothing Then
                ' The regular-export comparison runs only when the first export entry, the
                ' expected file and the report file are all named. Later export entries are never
                ' compared.
                If jobFlow(index).automationExportOption.RegularExport(0).exportFile <> "" AndAlso jobFlow(index).expectedFile <> "" AndAlso jobFlow(index).reportFile <> "" Then
                    LogIt(Lt("Compare files ") & jobFlow(index).automationExportOption.RegularExport(0).exportFile & Lt(" And ") & jobFlow(index).expectedFile & Lt("  produce report ") & jobFlow(index).reportFile & "  " & Today & " " & TimeOfDay, 2, False)
                    CompareCorrectionFiles(index, jobFlow(index).automationExportOption.RegularExport(0).exportFile, jobFlow(index).expectedFile, jobFlow(index).reportFile, jobFlow(index).reportInputFile, jobFlow(index).caCorrectionOption.CanadaPost)

                    ' Both report names come from StripExtension on the expected and report paths,
                    ' with "_Validation_Report.txt" added. The comparison runs only if the
                    ' expected validation report exists on disk.
                    validationReport = StripExtension(jobFlow(index).expectedFile) & "_Validation_Report.txt"
                    reportFile = StripExtension(jobFlow(index).reportFile) & "_Validation_Report.txt"
                    'both produced and expected file should be the same

                    If jobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportValidation <> "" And File.Exists(validationReport) Then
                        ' Compares the saved validation report named in the print options with the
                        ' expected validation report, and passes the derived report name as the
                        ' third argument.
                        CompareTextFiles(jobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportValidation, validationReport, reportFile)
                    End If
                End If
            End If

            ' A second, separate comparison for the corrected-records export. It passes an empty
            ' report input file, unlike the regular-export comparison above.
            If jobFlow(index).exportCorrectFile <> "" And jobFlow(index).expectedCorrectFile <> "" And jobFlow(index).reportCorrectFile <> "" Then
                LogIt(Lt("Compare files ") & jobFlow(index).exportCorrectFile & Lt(" And ") & jobFlow(index).expectedCorrectFile & Lt("  produce report ") & jobFlow(index).reportCorrectFile & "  " & Today & " " & TimeOfDay, 2, False)
                CompareCorrectionFiles(index, jobFlow(index).exportCorrectFile, jobFlow(index).expectedCorrectFile, jobFlow(index).reportCorrectFile, "", jobFlow(index).caCorrectionOption.CanadaPost)
            End If

            ' The only place where the result is set to True. Every other path out of the Try
            ' returns False.
            Run_automation_ca = True
        Catch ex As Exception
            ' Any exception from any step or comparison is routed to GenericException and turns
            ' into a False result, so callers never see the exception itself.
            GenericException(ex, Le("IADD:2067"), Lt("Failed in automation"))
            Return False
        Finally
            ' Runs on success, on every early Return and after the Catch, so a report language set
            ' for this job never leaks into the next job.
            currentLanguage = GetWhatIsCurrentLanguage()
        End Try
    End Function
#End Region

End Module
