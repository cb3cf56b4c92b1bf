' Runs single automation steps for one entry of the JobFlow array, with each function taking the
' job's index and reading that job's stored options. Steps either drive a form or export routine
' directly, or fill form controls from the stored options and then call the form's worker method.
' Several steps log with the job number shown one-based (index + 1). Steps that write to a fixed
' output path delete any existing file there first. Option Compare Text makes every string
' comparison here case-insensitive, so ".TXT" passes the extension checks and "specify delimiter"
' matches the delimiter case.
Option Compare Text

#Region "Imports"

Imports System.IO
Imports AddressMiner
Imports iAddress.modCASort
Imports iAddress.modFormControl
Imports iAddress.modGlobal
Imports iAddress.modIAddressMessage
Imports iAddress.modImportExport
Imports iAddress.modInternationalization
Imports iAddress.modPbar
Imports iAddress.modSerial
Imports iAddress.modStandardUtils
Imports iAddress.modStartUp
Imports iAddress.modVerifyReg
Imports QRC.QRC

#End Region

Partial Module modAutomate


#Region "Various CASS Automation Functions"

    ''' <summary>
    ''' Always returns True, because invalid parameters or export errors are only logged at level 2,
    ''' so a bad PCT setup never stops the job.
    ''' </summary>
    Private Function CA_Auto_PCT(ByRef index As Integer) As Boolean

        Dim CAPResult As String = ""

        ' Overrides the stored truncation length with 100 before validation.
        JobFlow(index).pct.truncationLength = 100


        Dim formPct As FormPCT2 = Nothing
        ' VerifyPCT returning -1 means the parameters passed; any other value skips the step.
        If -1 <> VerifyPCT(formPct, JobFlow(index).pct) Then
            LogIt(Lt("Job") & " " & (index + 1) & Lt("- PCT skipping due to invalid parameters") & Today & " " & TimeOfDay, 2, False)
        Else
            ' The export path must be non-empty and end in .txt, and the report path must be
            ' non-empty and end in .pdf; otherwise nothing is exported.
            If "" = JobFlow(index).pctExportPath Or StripButExtension(JobFlow(index).pctExportPath) <> ".txt" Then
                LogIt(Lt("Job") & " " & (index + 1) & Lt("- PCT skipping due to invalid text file(.txt) export path ") & Today & " " & TimeOfDay, 2, False)
            ElseIf "" = JobFlow(index).pctReportPath Or StripButExtension(JobFlow(index).pctReportPath) <> ".pdf" Then
                LogIt(Lt("Job") & " " & (index + 1) & Lt("- PCT skipping due to invalid report file(.pdf) export path ") & Today & " " & TimeOfDay, 2, False)
            Else

                LogIt(Lt("Job") & " " & (index + 1) & Lt("- Starting PCT ") & CAPResult & " - " & Today & " " & TimeOfDay, 0, False)

                Dim mainMenu As FormMainMenu2 = Nothing
                formPct = Nothing
                CAPResult = DoPCTExport(mainMenu, formPct, JobFlow(index).pct, JobFlow(index).pctExportPath, JobFlow(index).pctReportPath)
                ' A non-empty string from DoPCTExport is an error description, which is logged
                ' instead of failing the job.
                If "" <> CAPResult Then
                    LogIt(Lt("Job") & " " & (index + 1) & Lt("- PCT skipping ") & CAPResult & " - " & Today & " " & TimeOfDay, 2, False)
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns False when sort details cannot be built from the job or the sort fails; otherwise it
    ''' sorts, optionally saves the sorted job, and returns True.
    ''' </summary>
    Private Function CA_Auto_Sortation(ByRef index As Integer) As Boolean

        Dim sortDetails As New CASortDetails

        If Not SetSortDetailsFromAutomation(index, sortDetails) Then
            Return False
        End If


        LogIt(Lt("Job") & " " & (index + 1) & Lt(" - CA Sort started at: ") & Today & " " & TimeOfDay, 2, False)


        Dim CAsortResult As Boolean
        ' In quiet mode no progress bar or label is passed, so the sort runs without updating the
        ' main menu.
        If iAddSettings.quietMode Then
            CAsortResult = DoCASort(sortDetails, JobFlow(index).caSortOptions, JobFlow(index).caCorrectionOption, Nothing, Nothing)
        Else
            CAsortResult = DoCASort(sortDetails, JobFlow(index).caSortOptions, JobFlow(index).caCorrectionOption, GetFormMainMenu.ProgressBar, GetFormMainMenu.lblautoview)
        End If

        If False = CAsortResult Then
            ' The fatal message is shown before returning False.
            IAddressMessage(Nothing, MessageType.mtFatal, "IADD2234 Exiting because the sort failed", "")
            Return False
        End If

        ' Runs before saving so that the saved job reflects the post-sort setup.
        Setup_After_Sort()
        LogIt(Lt("Job") & " " & (index + 1) & Le(" - ") & Lt("Sort completed at:") & Today & " " & TimeOfDay, 2, False)


        ' An empty saveFileSort skips saving the sorted job.
        If "" <> JobFlow(index).saveFileSort Then
            If File.Exists(JobFlow(index).saveFileSort) Then
                Kill(JobFlow(index).saveFileSort)
            End If

            Save_Actual_Job(JobFlow(index).saveFileSort, True, True)
            LogIt(Lt("Job") & " " & (index + 1) & Lt(" - Saved sorted file at") & Today & " " & TimeOfDay, 2, False)

        End If


        sortDetails = Nothing

        ' Setup_After_Sort runs a second time after the optional save.
        Setup_After_Sort()

        Return True

    End Function

    ''' <summary>
    ''' Copies the stored genderization labels and options into a form that is never shown, then
    ''' runs its genderization on the columns read back from those controls; the Using block
    ''' disposes the form. Always returns True.
    ''' </summary>
    Private Function CA_Auto_Genderize(ByRef index As Integer) As Boolean

        LogIt(Lt("Starting Genderization of mailing"), 2, False)

        Using formRG As New FormRealGenderization2()
            ' Suffixes _0 to _3 receive the masculine, feminine, androgynous and no-match labels,
            ' in the same order for English and French.
            formRG._txtEnglish_0.Text = JobFlow(index).genderOption.englishMasculin
            formRG._txtEnglish_1.Text = JobFlow(index).genderOption.englishFeminine
            formRG._txtEnglish_2.Text = JobFlow(index).genderOption.englishAndrogynous
            formRG._txtEnglish_3.Text = JobFlow(index).genderOption.englishNoMatch

            formRG._txtFrench_0.Text = JobFlow(index).genderOption.frenchMasculin
            formRG._txtFrench_1.Text = JobFlow(index).genderOption.frenchFeminine
            formRG._txtFrench_2.Text = JobFlow(index).genderOption.frenchAndrogynous
            formRG._txtFrench_3.Text = JobFlow(index).genderOption.frenchNoMatch
            formRG.cmbColumn.Text = JobFlow(index).genderOption.columntoGenderize

            formRG.txtUpdateCol.Text = JobFlow(index).genderOption.columnUpdatedWithValue
            formRG.optEnglish.Checked = JobFlow(index).genderOption.allEnglish
            formRG.optFrench.Checked = JobFlow(index).genderOption.allFrench

            formRG.optAutomatic.Checked = JobFlow(index).genderOption.basedonAddress
            ' Opens the "addlist" table into ImpFile.Rstemp before DoGenderization is called.
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
            formRG.DoGenderization(formRG.cmbColumn.Text, formRG.txtUpdateCol.Text)
        End Using

        LogIt(Lt("Finished Genderization of mailing") & Lt(" ") & Today & " " & TimeOfDay, 2, False)
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the report's field list from the job, generates the report, and writes its text to
    ''' demoFileName, replacing any existing file. Always returns True.
    ''' </summary>
    Private Function CA_Auto_DemographicReport(ByRef index As Integer) As Boolean
        Dim i As Integer
        SetMainCaption(Lt("Creating Demographic Report"))

        GetFormGenerateGAReport.lstInReport.Items.Clear()

        i = 0
        ' Copies field names until the first empty entry, so demoFieldsIncluded must contain an
        ' empty string after its last field.
        While Not "" = JobFlow(index).demographicOption.demoFieldsIncluded(i)
            GetFormGenerateGAReport.lstInReport.Items.Add(JobFlow(index).demographicOption.demoFieldsIncluded(i))
            i += 1
        End While
        ' The "addlist" table is opened before GenerateReport runs, as in the genderization step.
        ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)

        GetFormGenerateGAReport.GenerateReport(New CustomItem())
        If File.Exists(JobFlow(index).demographicOption.demoFileName) Then
            File.Delete(JobFlow(index).demographicOption.demoFileName)
        End If

        ' Writes the report string returned by GetJwizReportString after GenerateReport has run.
        File.WriteAllText(JobFlow(index).demographicOption.demoFileName, GetFormGenerateGAReport.GetJwizReportString)

        Return True

    End Function

    Private Function CA_Auto_QRCampaign(ByRef index As Integer) As Boolean

        Run_automation_qr(JobFlow(index))

        Return True

    End Function

    ''' <summary>
    ''' Returns the validation's own result, so a False from Process is passed straight back to the
    ''' caller.
    ''' </summary>
    Private Function Auto_EmailValidation(ByRef index As Integer) As Boolean

        Dim emailValidationProcess As New EmailValidation
        Return emailValidationProcess.Process(JobFlow(index).emailOption, False)
    End Function

    ''' <summary>
    ''' Same pattern as the email step, using the job's phone options.
    ''' </summary>
    Private Function Auto_PhoneValidation(ByRef index As Integer) As Boolean

        Dim phoneValidationProcess As New PhoneValidation
        Return phoneValidationProcess.process(JobFlow(index).phoneOption, False)
    End Function
    Private Function CA_Auto_ExtendedExport(ByRef index As Integer) As Boolean

        ExtendedExport(JobFlow(index).automationExportOption.ExtendedExport)

        Return True

    End Function

    ''' <summary>
    ''' Deletes any existing SQL file, then writes the export for the table named in
    ''' globalTableNameVariable. Always returns True.
    ''' </summary>
    Private Function CA_Auto_SQLExport(ByRef index As Integer) As Boolean
        If File.Exists(JobFlow(index).automationExportOption.SqlExport.fileName) Then
            Kill(JobFlow(index).automationExportOption.SqlExport.fileName)
        End If
        DoWriteSQLFile(JobFlow(index).automationExportOption.SqlExport, globalTableNameVariable)

        Return True

    End Function
    ''' <summary>
    ''' exportIndex selects one entry of the job's RegularExport list; the step does nothing and
    ''' returns True if the list is empty, the entry is Nothing, or its export file is empty.
    ''' </summary>
    Private Function CA_Auto_RegularExport(ByRef frmExp As FormExportDatabase2, ByRef index As Integer, ByRef exportIndex As Integer) As Boolean

        With frmExp
            If (0 < JobFlow(index).automationExportOption.RegularExport.Count) Then
                If (Not JobFlow(index).automationExportOption.RegularExport(exportIndex) Is Nothing) Then
                    If ("" <> JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFile) Then
                        LogIt(Lt("Job") & " " & (index + 1) & " - " & Lt("Exported sorted file:") & JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFile & " " & Lt("at") & " " & Today & " " & TimeOfDay, 2, False)
                        ' DBType receives the stored file type text, which is also logged.
                        .DBType.Text = JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFileType
                                LogIt(.DBType.Text, 2, False)
                        ' The delimiter text is only set for the "Specify Delimiter" type; other
                        ' types leave txtDelimiter as it was.
                        If ("Specify Delimiter" = JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFileType) Then
                            .txtDelimiter.Text = JobFlow(index).automationExportOption.RegularExport(exportIndex).exportSpecifyDelimiter
                        End If
                        ' A non-blank field list turns on chosen-field export with those fields; a
                        ' blank one exports without a chosen field list.
                        If (False = String.IsNullOrWhiteSpace(JobFlow(index).automationExportOption.RegularExport(exportIndex).exportSpecifiedFields)) Then
                            .ChkChooseExport.Checked = True
                            .SetNormalFields(JobFlow(index).automationExportOption.RegularExport(exportIndex).exportSpecifiedFields)
                        Else
                                .ChkChooseExport.Checked = False
                            End If
                        If File.Exists(JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFile) Then
                            Kill(JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFile)
                        End If
                        ' The reverse-sort checkbox is only set when the stored value is numeric;
                        ' otherwise it keeps its current state.
                        If IsNumeric(JobFlow(index).automationExportOption.RegularExport(exportIndex).exportReverseSortOrder) Then
                            .chkReverseSortOrder.Checked = JobFlow(index).automationExportOption.RegularExport(exportIndex).exportReverseSortOrder
                        End If
                        .chkExportPurged.Checked = JobFlow(index).automationExportOption.RegularExport(exportIndex).ExportPurgedNixie

                        ' Clears the "CA_DB" extras registry entry before the export is set up.
                        ClearExtrasRegistry("CA_DB")
                        Dim CAExportResult As String = SetupExportAndDoExport(frmExp, index, exportIndex, 0, JobFlow(index).automationExportOption.RegularExport(exportIndex).exportFile)

                        ' A non-blank result from SetupExportAndDoExport is an error message; it
                        ' is logged and the step returns False.
                        If (Not String.IsNullOrWhiteSpace(CAExportResult)) Then
                            LogIt(Lt("Job") & " " & (index + 1) & " - " & Lt("Exported sorted file failed:") & " (" & CAExportResult & ")" & Today & " " & TimeOfDay, 2, False)
                            Return False
                        End If

                    End If
                End If
            End If
        End With

        Return True

    End Function

    ''' <summary>
    ''' Saves the whole job to saveCompleteJob, replacing any existing file, and always returns
    ''' True.
    ''' </summary>
    Private Function CA_Auto_SaveJob(ByRef index As Integer) As Boolean

        SetMainCaption(Lt("Saving Completed Job"))
        If File.Exists(JobFlow(index).saveCompleteJob) Then
            Kill(JobFlow(index).saveCompleteJob)
        End If

        Save_Actual_Job(JobFlow(index).saveCompleteJob, True, True)

        LogIt(Lt("Job") & " " & (index + 1) & Le(" - ") & Lt("Saved complete file at") & Le(":") & Today & " " & TimeOfDay, 2, False)

        Return True

    End Function

#End Region


End Module
