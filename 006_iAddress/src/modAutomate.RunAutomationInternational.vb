' modAutomate: the automation of an international job (jobCountryIs "INT_DB"), which Run_automation
' calls. It follows Run_automation_ca step for step with the steps that apply to addresses outside
' Canada and the US: load, undo, duplicates, field formatting, international validation
' (InternationalValidation.process, the job's internationalOption), e-mail and phone validation,
' the exports and the save. The Canadian steps (move update, geocoding, filter, PCT, presort,
' genderize, demographics, QR) have no international counterpart and are skipped.
Option Compare Text

Partial Module modAutomate

    ''' <summary>
    ''' Runs the steps of JobFlow(index) in the order given by its ProcessOrder list. The first step
    ''' that fails makes the function return False, and any exception is reported and also returns
    ''' False. A step whose option is off is skipped, and a ProcessOrder value that matches no Case
    ''' is ignored.
    ''' </summary>
    Public Function Run_automation_international(ByVal index As Integer) As Boolean
        ' Set only when a saved job file is loaded. The undo step checks it, so undo does nothing
        ' for text inputs or when undo comes before load in ProcessOrder.
        Dim fileLoaded As Boolean = False
        Try
            Dim inputFiles As List(Of InputFileOptions) = JobFlow(index).jfi
            ConvertInputZipToFile(inputFiles)
            ' The list returned by ConvertInputZipToFile is written back before validation, so
            ' validation and loading both see the converted inputs.
            JobFlow(index).jfi = inputFiles

            ' A failed validation returns before the country mode, mailing date or language are
            ' changed.
            If Not ValidateJobINT(index, iAddSettings) Then
                Return False
            End If

            ' An empty ProcessOrder is filled with the default international order. A non-empty
            ' list is used exactly as it stands, so a step missing from it never runs.
            If JobFlow(index).automationSettings.ProcessOrder.Count = 0 Then
                GetDefaultAutomationProcessOrderINT(index)
            End If

            ImpFile.currentCountryMode = "INT_DB"
            ImpFile.mailingDate = JobFlow(index).MailingDate

            currentLanguage = GetWhatIsCurrentLanguage()
            ' reportLanguage 2 or 1 overrides the language for this run, and any other value keeps
            ' the current one. The Finally block restores the language on every exit, including
            ' each early Return.
            If JobFlow(index).automationSettings.reportLanguage = 2 Then
                currentLanguage = 2
            ElseIf JobFlow(index).automationSettings.reportLanguage = 1 Then
                currentLanguage = 1
            End If
            LogIt(Lt("Job") & " " & index + 1 & Le(" - ") & Lt("International Automation Started") & ":" & Space(1) & Today & Space(1) & TimeOfDay, 2, False)

            For Each automationPart In JobFlow(index).automationSettings.ProcessOrder
                Select Case automationPart

                    Case AutomateSettings.PROCESS_LOADFILE
                        ' LastState is reset to before-validation at load time. The correction
                        ' step moves it to after-validation only when international validation
                        ' runs and succeeds.
                        ImpFile.LastState = modSetProgramState.StateBeforeValidation
                        ' Only jfi(0) decides between loading a saved job and importing input
                        ' files. Option Compare Text makes the extension test case-insensitive.
                        If StripButExtension(JobFlow(index).jfi(0).InputFile) = ".pjf64" OrElse StripButExtension(JobFlow(index).jfi(0).InputFile) = ".pjf" Then
                            Load_Job(JobFlow(index).jfi(0).InputFile, False)
                            fileLoaded = True
                        Else
                            If Not CA_Auto_InputFile(index) Then
                                Return False
                            End If
                            ImpFile.jobLoaded = True
                        End If

                    Case AutomateSettings.PROCESS_UNDOJOB
                        ' Undo needs both a saved job loaded earlier in this run and the undo
                        ' correction option.
                        If fileLoaded AndAlso JobFlow(index).undoOptions.correction Then
                            DoUncorrect(False, False, True)
                        End If

                    Case AutomateSettings.PROCESS_DUPLICATES
                        If JobFlow(index).dupeOption.doDupe Then
                            If Not CA_Auto_Duplicates(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_FIELDFORMATTING
                        If JobFlow(index).fieldFormattingOption.doUpperLower Then
                            If Not CA_Auto_FieldFormatting(index, False) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_CORRECTION
                        currentSection = "Before International Validation Call"
                        If JobFlow(index).internationalOption.DoCorrection Then
                            LogIt(Lt("Job") & " " & index + 1 & Le(" - ") & Lt("International validation started at") & ":" & Space(1) & Today & Space(1) & TimeOfDay, 2, False)
                            ' The validator is built fresh for each run and receives the job's
                            ' internationalOption. A False result aborts the job before LastState
                            ' changes.
                            If Not New InternationalValidation().process(JobFlow(index).internationalOption, False) Then
                                Return False
                            End If
                            ImpFile.LastState = modSetProgramState.StateAfterValidation
                        End If

                    Case AutomateSettings.PROCESS_EMAIL_VALIDATION
                        If JobFlow(index).emailOption.DoEmailValidation Then
                            If Not Auto_EmailValidation(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_PHONE_VALIDATION
                        If JobFlow(index).phoneOption.DoPhoneValidation Then
                            If Not Auto_PhoneValidation(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_EXTENDEDEXPORT
                        If JobFlow(index).automationExportOption.ExtendedExport.doExport Then
                            If Not CA_Auto_ExtendedExport(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_SQLEXPORT
                        If JobFlow(index).automationExportOption.SqlExport.doExport Then
                            If Not CA_Auto_SQLExport(index) Then
                                Return False
                            End If
                        End If

                    Case AutomateSettings.PROCESS_REGULAREXPORT
                        ' Each RegularExport entry gets its own export form, which is disposed
                        ' after that entry. A Return inside Using still disposes the form, and an
                        ' empty list exports nothing.
                        For i As Integer = 0 To JobFlow(index).automationExportOption.RegularExport.Count - 1
                            Using model = New FormExportDatabase2
                                If Not CA_Auto_RegularExport(model, index, i) Then
                                    Return False
                                End If
                            End Using
                        Next

                    Case AutomateSettings.PROCESS_SAVEJOB
                        ' Setup_RestoreState runs whenever this step is reached, even when
                        ' saveCompleteJob is blank and nothing is saved.
                        Setup_RestoreState()
                        If JobFlow(index).saveCompleteJob <> "" Then
                            If Not CA_Auto_SaveJob(index) Then
                                Return False
                            End If
                        End If

                End Select
            Next

            LogIt("Automation Parts Queue Complete!", 0, False)
            Return True
        Catch ex As Exception
            GenericException(ex, Le("IADD:2067"), Lt("Failed in automation"))
            Return False
        Finally
            ' This line also runs after the Return statements above, so the language changed for
            ' reports never outlasts the call.
            currentLanguage = GetWhatIsCurrentLanguage()
        End Try
    End Function

End Module
