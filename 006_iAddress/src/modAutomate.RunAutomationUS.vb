' Runs one configured U.S. automation job from start to finish against the shared ImpFile work
' database, and returns True only when no stage that can abort has failed. Run_automation_US
' either loads a saved job or imports and merges one or more text inputs into the addlist table.
' It then applies, in a fixed order and each only when the job's options ask for it: duplicate
' handling, casing, correction, filtering, move update, email and phone checks, sorting,
' genderizing, exports, reports, labels, job saving and file comparisons. Every stage reads its
' settings from typeAutomate.JobFlow(index) and works through module-level state such as ImpFile,
' MergeFlag and currentSection. Option Compare Text makes every = and <> string test below
' case-insensitive.
Option Compare Text

Imports iAddress.modCANLCPRPT64
Imports iAddress.modJWizDotNet

Partial Module modAutomate

    ''' <summary>
    ''' Processes the job at position index of typeAutomate.JobFlow. Any stage that fails hard sets
    ''' the result to False and leaves at once, so every later stage is skipped. Report and label
    ''' failures are only logged and do not change the result. The stages share ImpFile's open table
    ''' and connection, so the order of the blocks below matters: each stage sees addlist as the
    ''' previous stages left it.
    ''' </summary>
    Public Function Run_automation_US(ByVal index As Integer) As Boolean
        Dim w1 As Short
        ' Reused by every export block below to hold the target path of the export in progress.
        Dim exportfilename As String
        Dim o As System.Collections.Generic.List(Of iAddress.InputFileOptions)
        ' Receives the error text from the dupe, common and regular exports and from the sort; an
        ' empty or blank value means success everywhere except the sort check, which has its own
        ' rule.
        Dim errstring As String
        Dim schemaFile As String = ""
        Dim f As Integer
        Dim g As Integer
        ' Shared loop counter for the duplicate, common and regular export lists.
        Dim k As Integer = 0
        Dim rs As JobFlowClass
        ' rs refers to the job entry that the rest of the method reaches again through
        ' typeAutomate.JobFlow(index).
        rs = typeAutomate.JobFlow(index)

        Dim holdstring As String
        ' The input list is passed through ConvertInputZipToFile and then written back to the job,
        ' so validation and the import loop read whatever list that call leaves in o.
        o = rs.jfi
        ConvertInputZipToFile(o)
        rs.jfi = o

        ' A job that fails validation returns False before anything is logged or loaded.
        If ValidateJobUS(index, iAddSettings) = False Then
            Run_automation_US = False
            Exit Function
        End If

        ImpFile.currentCountryMode = "US_DB"
        ' Jobs are logged counting from one, so index 0 appears as "Job 1".
        LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - US Automation Started") & Today & " " & TimeOfDay)

        currentSection = "Loading a U.S. job"

        ' A saved job file, recognised only by the extension of the first input, is loaded whole
        ' through Load_Job, and the per-file import and merge loop below is skipped. The test is
        ' case-insensitive because of Option Compare Text.
        If StripButExtension(typeAutomate.JobFlow(index).jfi(0).InputFile) = ".pjf64" _
    OrElse StripButExtension(typeAutomate.JobFlow(index).jfi(0).InputFile) = ".pjf" Then

            Load_Job((typeAutomate.JobFlow(index).jfi(0).InputFile), False)

        Else      'open a text file

            ' numFiles is an inclusive upper index where -1 stands for none. It is raised to 0 so
            ' that jfi(0) is still imported: numFiles 2 imports jfi(0), jfi(1) and jfi(2).
            If typeAutomate.JobFlow(index).numFiles = -1 Then typeAutomate.JobFlow(index).numFiles = 0
            Dim file_num1 As Short
            For file_num1 = 0 To typeAutomate.JobFlow(index).numFiles
                If file_num1 = 0 Then
                    LogIt(Lt("Loading File") & Today & " " & TimeOfDay)
                Else
                    LogIt(Lt("Merging into Job  File ") & file_num1 & " : " & Today & " " & TimeOfDay)
                End If
                ' Every input after the first is a merge. MergeFlag stays set after the loop, so
                ' the restore and recount step below runs only when more than one file was
                ' imported.
                If file_num1 <> 0 Then
                    MergeFlag = True
                End If
                ' Schema precedence is fixed-length template (either field), then tab-delimited,
                ' then a specified delimiter. When none applies, schemaFile keeps the value it
                ' already holds, which is empty for the first file.
                If typeAutomate.JobFlow(index).jfi(file_num1).FixedLengthTemplate <> "" Or typeAutomate.JobFlow(index).jfi(file_num1).fixedLengthTemplateList <> "" Then
                    CreateFixedLengthSchemaFromTemplate(StripPathName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile), StripFileName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile), typeAutomate.JobFlow(index).jfi(file_num1).FixedLengthTemplate, typeAutomate.JobFlow(index).jfi(file_num1).fixedLengthTemplateList, typeAutomate.JobFlow(index).jfi(file_num1).isHeaderRow, typeAutomate.JobFlow(index).jfi(file_num1).characterSet)
                    ' The schema file is written as schema.ini in the input file's own folder, so
                    ' inputs in the same folder share that path.
                    schemaFile = AddDirSep(StripFileName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile)) & "schema.ini"
                    ' Only the fixed-length case reads the generated schema text back into the
                    ' input's settings; the tab and delimiter cases leave fixedLengthSchema
                    ' unchanged.
                    typeAutomate.JobFlow(index).jfi(file_num1).fixedLengthSchema = My.Computer.FileSystem.ReadAllText(schemaFile)
                ElseIf typeAutomate.JobFlow(index).jfi(file_num1).tabDelimited = True Then
                    CreateTabSchema(StripPathName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile), StripFileName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile), typeAutomate.JobFlow(index).jfi(file_num1).isHeaderRow, typeAutomate.JobFlow(index).jfi(file_num1).allFieldsAsText, typeAutomate.JobFlow(index).jfi(file_num1).characterSet, typeAutomate.JobFlow(index).jfi(file_num1).textDelimiter)
                    schemaFile = AddDirSep(StripFileName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile)) & "schema.ini"
                ElseIf typeAutomate.JobFlow(index).jfi(file_num1).specifyDelimiter <> "" Then
                    CreateSpecifySchema(StripPathName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile), StripFileName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile), typeAutomate.JobFlow(index).jfi(file_num1).isHeaderRow, typeAutomate.JobFlow(index).jfi(file_num1).specifyDelimiter, False, typeAutomate.JobFlow(index).jfi(file_num1).characterSet, typeAutomate.JobFlow(index).jfi(file_num1).textDelimiter)
                    schemaFile = AddDirSep(StripFileName(typeAutomate.JobFlow(index).jfi(file_num1).InputFile)) & "schema.ini"
                End If

                LogIt(Lt("Associating Fields") & " " & Today & " " & TimeOfDay)
                ' DoCreateJobFile must succeed before the input is connected; a False result ends
                ' the job.
                If (Not DoCreateJobFile(typeAutomate.JobFlow(index).jfi(file_num1))) Then
                    Run_automation_US = False
                    Exit Function
                End If

                ' SetImportDBRS connects ImpFile.Rstemp to the input using the schema chosen
                ' above; a Nothing result is treated as a failed connection and ends the job.
                SetImportDBRS(GetFormMainMenu(), typeAutomate.JobFlow(index).jfi(file_num1), schemaFile)
                If ImpFile.Rstemp Is Nothing Then
                    LogIt(Lt("Job") & " " & CStr(index + 1) & " - " & Lt("Connecting to the input File") & " " & typeAutomate.JobFlow(index).jfi(file_num1).InputFile & " " & Lt("failed") & ": " & Today & " " & TimeOfDay)
                    Run_automation_US = False
                    Exit Function
                End If

                ' Input paths are collected in import order; the labels code later reads them back
                ' through GetAllInputFilesSeperatedByASpace.
                ImpFile.mergedFiles.Add(typeAutomate.JobFlow(index).jfi(file_num1).InputFile)
                ' Copies the job's sender details into ImpFile.company field by field; the third
                ' value is passed as an empty string. The mailer, permit and PAF identifiers are
                ' converted with ToString.
                ImpFile.company.LoadValuesFromStrings _
                    (typeAutomate.JobFlow(index).company.CustomerName, typeAutomate.JobFlow(index).company.CPCNumber, String.Empty,
                     typeAutomate.JobFlow(index).company.Address, typeAutomate.JobFlow(index).company.City, typeAutomate.JobFlow(index).company.ProvState, typeAutomate.JobFlow(index).company.PCZip, typeAutomate.JobFlow(index).company.Country,
                     typeAutomate.JobFlow(index).company.USMailerID.ToString, typeAutomate.JobFlow(index).company.USPermit.ToString, typeAutomate.JobFlow(index).company.USPAFID.ToString, typeAutomate.JobFlow(index).company.TOUSID,
                     typeAutomate.JobFlow(index).company.Telephone)
                GetFormMainMenu.lblJobName.Text = typeAutomate.JobFlow(index).JOBNAME
                ImpFile.JOBNAME = typeAutomate.JobFlow(index).JOBNAME
                ImpFile.currentCountryMode = "US_DB"
                ' Each input is marked US_DB before CreateDBV5 builds the work database from it,
                ' whatever country the job file recorded.
                typeAutomate.JobFlow(index).jfi(file_num1).country = "US_DB"
                If CreateDBV5(typeAutomate.JobFlow(index).jfi(file_num1)) = False Then

                    LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Loading File ") & typeAutomate.JobFlow(index).jfi(file_num1).InputFile & " " & Lt("failed") & ": " & Today & " " & TimeOfDay)
                    Run_automation_US = False
                    Exit Function
                End If

                ' An empty company on the job is replaced by a Customer built from "0".
                ' ImpFile.company is then set from a Clone of the job's company, taking the place
                ' of the values loaded by LoadValuesFromStrings above.
                If typeAutomate.JobFlow(index).company.IsEmpty Then
                    typeAutomate.JobFlow(index).company = New Customer("0")
                End If
                ImpFile.company = typeAutomate.JobFlow(index).company.Clone

            Next

        End If    'end of opening a text file

        ' After a merge the flag is cleared first, so a later job does not inherit it. The program
        ' state is then restored and the record count rebuilt over all merged files.
        If MergeFlag Then
            MergeFlag = False

            Setup_RestoreState()

            SetRecordCountADO(iAddSettings.quietMode)
        End If

        ImpFile.mailingDate = typeAutomate.JobFlow(index).MailingDate
        ' Marks the work file as loaded but not yet validated; the code that reads LastState
        ' decides what that allows.
        ImpFile.LastState = modSetProgramState.StateBeforeValidation

        ' When automation is on and CASS export is requested, the records with the two listed
        ' iaddressid values are deleted from addlist before any other stage sees them.
        If typeAutomate.Automation_ON = True And typeAutomate.JobFlow(0).printReportsOptionUS.ExportCassFile = True Then
            ImpFile.DbTemp.Execute("DELETE FROM addlist WHERE iaddressid=1")
            ImpFile.DbTemp.Execute("DELETE FROM addlist WHERE iaddressid=150002")
        End If

        ' Duplicate stage. results from DupeCheckThreaded is used by the exports, reports and
        ' deletion below, and exists only inside this block.
        If typeAutomate.JobFlow(index).dupeOption.doDupe = True Then
            currentSection = "Duplicate Removal"
            Setup_Before_Validation()
            SetMainCaption(Lt("Processing Dupes"))
            LogIt(Lt("Processing Duplicates") & " " & Today & " " & TimeOfDay)
            ' The progress bar and the auto-view label of the main form are handed to the dupe
            ' check so that it can show its progress.
            Dim results As DupeResults = DupeCheckThreaded(typeAutomate.JobFlow(index).dupeOption, GetFormMainMenu.ProgressBar, GetFormMainMenu.lblautoview)

            If results.success = False Then
                LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Dupe Failed (") & results.errorMessage & ")" & Today & " " & TimeOfDay)
                Run_automation_US = False
                Exit Function
            End If

            If typeAutomate.JobFlow(index).dupeOption.exportDuplicate Then
                currentSection = "Exporting duplicates"
                LogIt(Lt("Exporting Duplicates") & " " & Today & " " & TimeOfDay)
                ' dupeOptionAutomation is a module value for the export code to read: 1001 when
                ' exportDupes is set, otherwise 1002.
                If typeAutomate.JobFlow(index).dupeOption.exportDupes = True Then
                    dupeOptionAutomation = 1001
                Else
                    dupeOptionAutomation = 1002
                End If
                ' Each configured duplicate export gets its own export form, which Using disposes
                ' even when the job ends early inside the loop.
                For k = 0 To typeAutomate.JobFlow(index).automationExportOption.DupeExport.Count - 1
                    Using Do_3_DB2 As New FormExportDatabase2
                        Do_3_DB2.DBType.Text = typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportFileType
                        ' The delimiter box is filled only for the "Specify Delimiter" type; the
                        ' comparison ignores case.
                        If typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportFileType = "Specify Delimiter" Then
                            Do_3_DB2.txtDelimiter.Text = typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportSpecifyDelimiter
                        End If
                        ' A non-empty field list switches the form to chosen-field export and
                        ' loads those fields; an empty list exports the form's normal field set.
                        If typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportSpecifiedFields <> "" Then
                            Do_3_DB2.ChkChooseExport.CheckState = CheckState.Checked
                            Do_3_DB2.SetNormalFields(typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportSpecifiedFields)
                        Else
                            Do_3_DB2.ChkChooseExport.CheckState = CheckState.Unchecked
                        End If
                        ' An existing target file is deleted first, so each run writes a new file.
                        If IO.File.Exists(typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportFile) Then FileSystem.Kill(typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportFile)
                        exportfilename = typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportFile
                        ' The reverse-sort flag is applied only when its value is numeric; any
                        ' other value leaves the checkbox at the form's default.
                        If IsNumeric(typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportReverseSortOrder) Then
                            Do_3_DB2.chkReverseSortOrder.Checked = typeAutomate.JobFlow(index).automationExportOption.DupeExport(k).exportReverseSortOrder
                        End If
                        ' ClearExtrasRegistry("US_DB") is called before each export, here and in
                        ' every export loop below.
                        ClearExtrasRegistry("US_DB")
                        ' The fourth argument selects the export kind as used in this method: 0
                        ' for the regular exports, 1 for duplicates and 2 for common records.
                        errstring = SetupExportAndDoExport(Do_3_DB2, index, k, 1, exportfilename)

                        ' Any non-blank error text ends the whole job, not just this export.
                        If Not String.IsNullOrWhiteSpace(errstring) Then
                            LogIt(Lt("Job") & " " & CStr(index + 1) & " - " & Lt("Exporting Duplicates failed:") & " (" & errstring & ")" & Today & " " & TimeOfDay)
                            Run_automation_US = False : Exit Function
                        End If
                    End Using
                Next
            End If 'should we export the duplicates/uniques

            If typeAutomate.JobFlow(index).dupeOption.exportCommon Then
                currentSection = "Exporting common records"
                LogIt(Lt("Exporting Common Records") & " " & Today & " " & TimeOfDay)
                k = 0
                For k = 0 To typeAutomate.JobFlow(index).automationExportOption.CommonExport.Count - 1
                    ' Builds a table named common from the addlist records that are not in
                    ' killFile but share a nonzero dupes group with a record that is. For example,
                    ' with killFile 2, a record from merge file 1 with dupes 7 is copied when file
                    ' 2 also has a record with dupes 7. killFile is inserted unquoted, so it has
                    ' to render as a number.
                    ImpFile.DbTemp.Execute("select * into common from addlist where mergefile <> " & typeAutomate.JobFlow(index).dupeOption.killFile & " And dupes <> 0 And dupes in (select dupes from addlist where mergefile =" & typeAutomate.JobFlow(index).dupeOption.killFile & ")")
                    Using Do_3_DB2 As New FormExportDatabase2
                        ' Points the form at the common table just built.
                        Do_3_DB2.UseExportForm("common")
                        Do_3_DB2.DBType.Text = typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportFileType
                        If typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportFileType = "Specify Delimiter" Then
                            Do_3_DB2.txtDelimiter.Text = typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportSpecifyDelimiter
                        End If
                        If typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportSpecifiedFields <> "" Then
                            Do_3_DB2.ChkChooseExport.Checked = True
                            Do_3_DB2.SetNormalFields(typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportSpecifiedFields)
                        Else
                            Do_3_DB2.ChkChooseExport.Checked = False
                        End If
                        If IO.File.Exists(typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportFile) Then FileSystem.Kill(typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportFile)

                        exportfilename = typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportFile

                        If IsNumeric(typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportReverseSortOrder) Then
                            Do_3_DB2.chkReverseSortOrder.Checked = typeAutomate.JobFlow(index).automationExportOption.CommonExport(k).exportReverseSortOrder
                        End If
                        ClearExtrasRegistry("US_DB")
                        ' On success the common table is dropped, so the next pass of the loop can
                        ' recreate it with SELECT INTO. When the export fails, the job ends with
                        ' the table still in place.
                        errstring = SetupExportAndDoExport(Do_3_DB2, index, k, 2, exportfilename)

                        If Not String.IsNullOrWhiteSpace(errstring) Then
                            LogIt(Lt("Job") & " " & CStr(index + 1) & " - " & Lt("Exporting Common Records failed:") & " (" & errstring & ")" & Today & " " & TimeOfDay)
                            Run_automation_US = False : Exit Function
                        Else
                            ImpFile.DbTemp.Execute("drop table common")
                        End If
                    End Using
                Next
            End If
            If typeAutomate.JobFlow(index).dupeOption.dupeReportFilename <> "" Then
                currentSection = "Saving dupe report"
                SetMainCaption(Lt("Creating Dupe Report"))
                LogIt(Lt("Saving Duplicate Report") & " " & Today & " " & TimeOfDay)
                ' Both reports are built from the dupe results before any records are removed
                ' below, so they describe the full set of duplicates.
                doJWizPrintDupeReport(typeAutomate.JobFlow(index).dupeOption, results)
            End If
            If typeAutomate.JobFlow(index).dupeOption.commonReportFilename <> "" Then
                currentSection = "Saving commong records report"
                LogIt(Lt("Saving Common Records Report") & " " & Today & " " & TimeOfDay)
                DoPrintCommonReport(typeAutomate.JobFlow(index).dupeOption, results, typeAutomate.JobFlow(index).dupeOption.commonReportFilename)
            End If

            ' Common records are removed before duplicates, and both removals come after the
            ' exports and reports above.
            If typeAutomate.JobFlow(index).dupeOption.subtract = True Then
                currentSection = "Removing common records"
                LogIt(Lt("Removing Common Records") & " " & Today & " " & TimeOfDay)
                doSubtract(typeAutomate.JobFlow(index).dupeOption)
            End If
            If typeAutomate.JobFlow(index).dupeOption.deleteDupes Then
                currentSection = "Removing duplicate records"
                LogIt(Lt("Removing Duplicate Records") & " " & Today & " " & TimeOfDay)
                deleteDupe(results)
            End If
            ' The dupe check's progress bar is released, and the main form is left showing the
            ' wait cursor for the stages that follow.
            UnsetPBar()
            GetFormMainMenu.Cursor = Cursors.WaitCursor()
            LogIt(Lt("Duplicates Processing Complete") & " " & Today & " " & TimeOfDay)
        End If

        ' Upper/lower casing is done by loading the job's settings into a FormFieldFormatting and
        ' running its formatting routine.
        If typeAutomate.JobFlow(index).fieldFormattingOption.doUpperLower Then
            currentSection = "Processing Upper/Lower Casing"
            LogIt(Lt("Processing Upper/Lower Casing") & " " & Today & " " & TimeOfDay)
            Using Calc1 As New FormFieldFormatting
                Calc1.chkCaseRecord.Checked = True
                ' Fields are appended in order and the loop stops at the first blank entry. Index
                ' f in the list box is therefore the item just added, as long as DBFields starts
                ' empty.
                For f = 0 To typeAutomate.JobFlow(index).fieldFormattingOption.fieldsSelected.Count - 1
                    If typeAutomate.JobFlow(index).fieldFormattingOption.fieldsSelected(f) <> "" Then
                        Calc1.DBFields.Items.Add(typeAutomate.JobFlow(index).fieldFormattingOption.fieldsSelected.Item(f))
                        Calc1.DBFields.SetSelected(f, True)
                    Else
                        Exit For
                    End If
                Next
                Calc1.optFirstCapital.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.capitalizeFirst
                Calc1.optUpperCase.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.allUpperCase
                Calc1.optLowerCase.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.allLowerCase
                Calc1.optRuleCapital.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.ruleCapitalization
                Calc1.chkAddressRules.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.addressCasingRules
                Calc1.chkCaseAcrony.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.caseAcronyms
                Calc1.chkFrenchMode.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.upperLower_FrenchCaps
                Calc1.optShortenAcrony.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.shortenAcronyms
                Calc1.optLenAcrony.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.lengthenAcronyms
                ' Casing style is either business or person; when upperLower_Business is False,
                ' person is selected.
                If typeAutomate.JobFlow(index).fieldFormattingOption.upperLower_Business Then
                    Calc1.optBusiness.Checked = True
                Else
                    Calc1.optPerson.Checked = True
                End If

                Calc1.chkSpacePC.Checked = typeAutomate.JobFlow(index).fieldFormattingOption.spacePostalCodes


                ' Rstemp is reopened on addlist so that formatting works on the table as the dupe
                ' stage left it.
                ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)

                Calc1.RunFormatting()
            End Using
            LogIt(Lt("Upper/Lower case processing complete") & " " & Today & " " & TimeOfDay)
        End If

        ' The correction/validation stage copies the job's correction cycle and options into
        ' shared state before DoCorrectionValidation reads them.
        If typeAutomate.JobFlow(index).usCorrectionOption.DoCorrection = True Then

            currentSection = "Setting up for correction/validation"
            LogIt(Lt("Setting up for correction/validation") & " " & Today & " " & TimeOfDay)

            DEV_US_CORRECTION_CYCLE = typeAutomate.JobFlow(index).USCorrectionCycle
            ImpFile.USCorrectionOptions = typeAutomate.JobFlow(index).usCorrectionOption
            ' Records the start time of the correction run on the work file.
            ImpFile.CorrectionDate = Now

            LogIt(Lt("Job") & " " & CStr(index + 1) & Le(" - ") & Lt("Correction started at") & ": " & Today & Space(1) & TimeOfDay)
            If ImpFile.USCorrectionOptions.Do_walk_sequence = True Then
                LogIt(Lt("Correction with walk sequencing") & Today & " " & TimeOfDay)
            End If

            ' A non-blank doWLAccounting2 value sends the job company's name and address as a
            ' JSONCustomer, together with the customer loaded from the server by that value.
            ' Otherwise no JSONCustomer is sent, and the jsonCustomer of a Customer built from "0"
            ' is used.
            If Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(index).doWLAccounting2) Then
                Dim jc As New JSONCustomer
                With typeAutomate.JobFlow(index).company
                    jc.customername = .CustomerName
                    jc.address = .Address
                    jc.city = .City
                    jc.prov = .ProvState
                    jc.pc = .PCZip
                End With
                GetFormMainMenu.DoCorrectionValidation(jc, Customer.LoadCustomerFromServer(typeAutomate.JobFlow(index).doWLAccounting2))
            Else
                GetFormMainMenu.DoCorrectionValidation(Nothing, New Customer("0").jsonCustomer)
            End If

            LogIt(Lt("Job") & " " & CStr(index + 1) & Le(" - ") & Lt("Correction completed at") & ": " & Today & Space(1) & TimeOfDay)

            ' When a path is set, the corrected job is saved there, replacing any existing file.
            If typeAutomate.JobFlow(index).saveFileCorrect <> "" Then
                currentSection = "Save correct file"
                If IO.File.Exists(typeAutomate.JobFlow(index).saveFileCorrect) Then FileSystem.Kill(typeAutomate.JobFlow(index).saveFileCorrect)
                Save_Actual_Job(typeAutomate.JobFlow(index).saveFileCorrect, True, True)
                LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Saved corrected file at") & ": " & Today & Space(1) & TimeOfDay)
            End If
        End If

        ' The corrected-file export runs whenever a path is set, whether or not correction ran in
        ' this job. The log line is written before the export starts.
        If typeAutomate.JobFlow(index).exportCorrectFile <> "" Then
            currentSection = "Exporting corrected file"
            LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Exported corrected file at") & ": " & Today & Space(1) & TimeOfDay)
            If w1 <> 0 Then PrintLine(w1, Lt("Job") & " " & index & Lt(" - Exported corrected file at") & ": " & Today & Space(1) & TimeOfDay)
            Using Do_3_DB2 As New FormExportDatabase2
                Do_3_DB2.DBType.Text = typeAutomate.JobFlow(index).exportCorrectFileType
                ' Original-order and extra-control-field settings are applied only when numeric,
                ' and are converted through GetAnyBoolean from their string form.
                If IsNumeric(typeAutomate.JobFlow(index).exportCorrectOrignalOrder) Then
                    Do_3_DB2.chkOrgOrder.Checked = GetAnyBoolean(typeAutomate.JobFlow(index).exportCorrectOrignalOrder.ToString)
                End If
                If IsNumeric(typeAutomate.JobFlow(index).exportCorrectExtraValues) Then
                    Do_3_DB2.chkExtraControlFields.Checked = GetAnyBoolean(typeAutomate.JobFlow(index).exportCorrectExtraValues.ToString)
                End If
                If IO.File.Exists(typeAutomate.JobFlow(index).exportCorrectFile) Then FileSystem.Kill(typeAutomate.JobFlow(index).exportCorrectFile)
                ClearExtrasRegistry("US_DB")

                exportfilename = typeAutomate.JobFlow(index).exportCorrectFile

                ' Exports the current work data to exportCorrectFile, passing empty strings for
                ' the other two arguments.
                Do_3_DB2.DoDatabaseExport(String.Empty, exportfilename, String.Empty)
            End Using
        End If

        ' Only the first entry of filterOptionsList is ever used.
        If typeAutomate.JobFlow(index).filterOptionsList.Count > 0 Then
            If typeAutomate.JobFlow(index).filterOptionsList(0).doFilterMailing Then 'We need to do the filtering
                currentSection = "Filtering mailing"
                LogIt(Lt("Filtering Mail") & " " & Today & " " & TimeOfDay)

                ' CreateExcludeTable prepares excludelist, which receives a copy of every record
                ' removed below, and SelectAddTypes is called with the job index and filter 0.
                CreateExcludeTable()
                SelectAddTypes(index, 0)
                Using Filter_1_DB2 As New FormFilterMailing2

                    If typeAutomate.JobFlow(index).filterOptionsList(0).provinceFields <> "" Then
                        ' provinceFields is placed directly inside IN (...), so it must already be
                        ' a quoted SQL value list. Each filter copies matching rows into
                        ' excludelist before deleting them from addlist, so the removed records
                        ' are kept.
                        ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where STATE in (" & typeAutomate.JobFlow(index).filterOptionsList(0).provinceFields & ")")
                        ImpFile.DbTemp.Execute("Delete from addlist where STATE in (" & typeAutomate.JobFlow(index).filterOptionsList(0).provinceFields & ")")

                        Filter_1_DB2.ExcludeIntelligent()
                    End If
                    ' Without a wildcard, ZIP and city lists are matched exactly with IN. With
                    ' one, BreakupString splits them into patterns that are matched with Like, one
                    ' pattern at a time.
                    If Not typeAutomate.JobFlow(index).filterOptionsList(0).hasAStar Then
                        If typeAutomate.JobFlow(index).filterOptionsList(0).strFsa <> "" Then
                            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where ZIP in (" & typeAutomate.JobFlow(index).filterOptionsList(0).strFsa & ")")
                            ImpFile.DbTemp.Execute("Delete from addlist where ZIP in (" & typeAutomate.JobFlow(index).filterOptionsList(0).strFsa & ")")
                        End If
                        If typeAutomate.JobFlow(index).filterOptionsList(0).strCities <> "" Then
                            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where CITY in (" & typeAutomate.JobFlow(index).filterOptionsList(0).strCities & ")")
                            ImpFile.DbTemp.Execute("Delete from addlist where CITY in (" & typeAutomate.JobFlow(index).filterOptionsList(0).strCities & ")")
                        End If
                    Else
                        BreakupString(index, 0) 'this will populate cityFields and strFsa
                        ' Each pattern list is processed until its first blank entry; anything
                        ' after a blank is ignored.
                        For g = 0 To typeAutomate.JobFlow(index).filterOptionsList(0).cityFields.Count - 1
                            If typeAutomate.JobFlow(index).filterOptionsList(0).cityFields.Item(g) <> "" Then
                                ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where CITY Like (" & typeAutomate.JobFlow(index).filterOptionsList(0).cityFields.Item(g) & ")")
                                ImpFile.DbTemp.Execute("Delete from addlist where CITY Like (" & typeAutomate.JobFlow(index).filterOptionsList(0).cityFields.Item(g) & ")")
                            Else
                                Exit For
                            End If
                        Next

                        For g = 0 To typeAutomate.JobFlow(index).filterOptionsList(0).FSAFields.Count - 1
                            If typeAutomate.JobFlow(index).filterOptionsList(0).FSAFields.Item(g) <> "" Then
                                ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where ZIP Like (" & typeAutomate.JobFlow(index).filterOptionsList(0).FSAFields.Item(g) & ")")
                                ImpFile.DbTemp.Execute("Delete from addlist where ZIP Like (" & typeAutomate.JobFlow(index).filterOptionsList(0).FSAFields.Item(g) & ")")
                            Else
                                Exit For
                            End If
                        Next
                    End If

                    If typeAutomate.JobFlow(index).filterOptionsList(0).expertField <> "" Then
                        LogIt(Lt("Processing Expert Filter") & " " & Today & " " & TimeOfDay)
                        ' Builds the expert condition as "[field] operator text" and trims it:
                        ' field CITY, operator = and text 'Boston' give "[CITY] = 'Boston'".
                        ' ExcludeExpert then applies it.
                        Filter_1_DB2.TxtExpertValue.Text = Trim("[" &
                                                                typeAutomate.JobFlow(index).filterOptionsList(0).expertField & "] " &
                                                                typeAutomate.JobFlow(index).filterOptionsList(0).expertOperator & " " &
                                                                typeAutomate.JobFlow(index).filterOptionsList(0).expertText)
                        Filter_1_DB2.ExcludeExpert()
                    End If
                    ' Rstemp is reopened so that the intelligent exclude and list refresh see
                    ' addlist after the deletions above.
                    ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)

                    Filter_1_DB2.ExcludeIntelligent()
                    Filter_1_DB2.PopulateList()

                    LogIt(Lt("Removing Extra Characters") & " " & Today & " " & TimeOfDay)
                    ' The extra-character replacement runs only when at least one of the five
                    ' character options is on.
                    Filter_1_DB2.chkTab.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).tabChar
                    Filter_1_DB2.chkLineFeed.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).lineFeedChar
                    Filter_1_DB2.chkFormFeed.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).formFeedChar
                    Filter_1_DB2.chkCarriageRet.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).carriageReturnChar
                    Filter_1_DB2.chkWinNewLine.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).windowsNewLineFeedChar

                    If Filter_1_DB2.chkTab.Checked = True OrElse
                        Filter_1_DB2.chkLineFeed.Checked = True OrElse
                        Filter_1_DB2.chkFormFeed.Checked = True OrElse
                        Filter_1_DB2.chkCarriageRet.Checked = True OrElse
                        Filter_1_DB2.chkWinNewLine.Checked = True Then
                        Filter_1_DB2.DoExtraCharReplace()
                    End If

                    LogIt(Lt("Processing Blank Line Filter") & " " & Today & " " & TimeOfDay)
                    ' The blank-line exclusion runs only when at least one of the five address
                    ' fields is selected.
                    Filter_1_DB2.chkAdd1.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).blankLineAddress1
                    Filter_1_DB2.chkAdd2.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).blankLineAddress2
                    Filter_1_DB2.chkCity.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).blankLineCity
                    Filter_1_DB2.chkPC.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).blankLinePostalCode
                    Filter_1_DB2.chkProvince.Checked = typeAutomate.JobFlow(index).filterOptionsList(0).blankLineProv

                    If Filter_1_DB2.chkAdd1.Checked = True OrElse
                        Filter_1_DB2.chkAdd2.Checked = True OrElse
                        Filter_1_DB2.chkCity.Checked = True OrElse
                        Filter_1_DB2.chkPC.Checked = True OrElse
                        Filter_1_DB2.chkProvince.Checked = True Then
                        Filter_1_DB2.DoExcludeBlanks()
                    End If
                    ' A non-empty random value is passed to the form as the record count for
                    ' random selection.
                    If typeAutomate.JobFlow(index).filterOptionsList(0).random <> "" Then
                        LogIt(Lt("Processing Random Filter") & " " & Today & " " & TimeOfDay)
                        Filter_1_DB2.txtNumberOfRecords.Text = typeAutomate.JobFlow(index).filterOptionsList(0).random
                        Filter_1_DB2.DoRandomSelection()
                    End If
                End Using 'frmFilterMailing
            End If
        End If

        ' Move update runs its process, report and optional export in a chain. Each step runs only
        ' while holdstring is still empty, and any non-blank message ends the job.
        If typeAutomate.JobFlow(index).moveUpdateOption.NcoaDoNcoa Then
            currentSection = "Running U.S. Move Update (NCOA)"
            holdstring = Auto_part_ncoaUSProcess(index)

            If holdstring = "" Then
                holdstring = Auto_part_ncoaUsReportPrint(index)
            End If
            If typeAutomate.JobFlow(index).moveUpdateOption.NcoaExportFilename <> "" And holdstring = String.Empty Then
                holdstring = Auto_part_ncoaExport(index)
            End If
            If Not String.IsNullOrWhiteSpace(holdstring) Then
                Run_automation_US = False : Exit Function
            End If
        End If

        '''added March 10 2025
        If typeAutomate.JobFlow(index).emailOption.DoEmailValidation Then
            ' Email and then phone validation each end the job when their routine returns False.
            If Not Auto_EmailValidation(index) Then
                Return False
            End If
        End If

        If typeAutomate.JobFlow(index).phoneOption.DoPhoneValidation Then
            If Not Auto_PhoneValidation(index) Then
                Return False
            End If
        End If


        'Run sort only if user requests
        If typeAutomate.JobFlow(index).USSortOptions.DoSort Then
            currentSection = "Sorting mailing"
            LogIt(Lt("US Sort started at:") & Space(1) & Today & Space(1) & TimeOfDay)
            ' When a PAVE file is requested, the record with iAddressid 1 is removed before
            ' sorting.
            If typeAutomate.JobFlow(index).USSortOptions.USExportPaveFile Then
                ImpFile.DbTemp.Execute("DELETE * FROM addlist WHERE iAddressid = 1")
            End If

            ImpFile.currentCountryMode = "US_DB"
            ' ImpFile.soptions is set to the job's sort options and then adjusted by SetCubicType.
            ' SetUSSortOptions must then succeed before the sort starts.
            ImpFile.soptions = typeAutomate.JobFlow(index).USSortOptions
            ImpFile.soptions.SetCubicType()
            ImpFile.mdo = typeAutomate.JobFlow(index).mdo
            If SetUSSortOptions(typeAutomate.JobFlow(index)) = False Then
                LogIt(Lt("Problem Setting up sort options. Sort Aborted") & " " & Today & " " & TimeOfDay)
                Run_automation_US = False : Exit Function
            End If

            ' The work file's save table is written before the sort reads its options.
            WriteSaveTable(ImpFile)
            errstring = StartUSSortWithOptions(ImpFile.soptions, ImpFile.mdo)

            ' The sort counts as successful when its result is empty, exactly "0", or begins with
            ' V; under Option Compare Text a leading lowercase v also counts.
            If errstring <> "" And errstring <> "0" And Left(errstring, 1) <> "V" Then
                LogIt("***************************", LogType.systemtext)
                LogIt("***************************", LogType.systemtext)
                LogIt(Lt("Problem Sorting the database. Sort Aborted"), LogType.systemtext)
                LogIt(errstring, LogType.systemtext)
                LogIt("***************************", LogType.systemtext)
                LogIt("***************************", LogType.systemtext)
                ' The error text is kept in SortErrorMessages. A PAVE sort continues with
                ' Setup_After_Sort, and the certification reports receive that text. Any other
                ' sort ends the job.
                ImpFile.soptions.SortErrorMessages = errstring
                If ImpFile.soptions.IsPaveSort Then
                    Setup_After_Sort()
                Else
                    Run_automation_US = False : Exit Function
                End If
            Else
                Setup_After_Sort()
            End If
            LogIt(Lt("US Sort completed at:") & Today & " " & TimeOfDay)
        End If

        ' Genderizing copies the job's English and French label values, column names and language
        ' mode into the form, then runs it on a freshly reopened addlist.
        If typeAutomate.JobFlow(index).genderOption.genderize = True Then
            currentSection = "Genderizing"
            LogIt(Lt("Genderizing...") & " " & Today & " " & TimeOfDay)
            Using Do_Gender_1_DB2 As New FormRealGenderization2
                Do_Gender_1_DB2._txtEnglish_0.Text = typeAutomate.JobFlow(index).genderOption.englishMasculin
                Do_Gender_1_DB2._txtEnglish_1.Text = typeAutomate.JobFlow(index).genderOption.englishFeminine
                Do_Gender_1_DB2._txtEnglish_2.Text = typeAutomate.JobFlow(index).genderOption.englishAndrogynous
                Do_Gender_1_DB2._txtEnglish_3.Text = typeAutomate.JobFlow(index).genderOption.englishNoMatch
                Do_Gender_1_DB2._txtFrench_0.Text = typeAutomate.JobFlow(index).genderOption.frenchMasculin
                Do_Gender_1_DB2._txtFrench_1.Text = typeAutomate.JobFlow(index).genderOption.frenchFeminine
                Do_Gender_1_DB2._txtFrench_2.Text = typeAutomate.JobFlow(index).genderOption.frenchAndrogynous
                Do_Gender_1_DB2._txtFrench_3.Text = typeAutomate.JobFlow(index).genderOption.frenchNoMatch
                Do_Gender_1_DB2.cmbColumn.Text = typeAutomate.JobFlow(index).genderOption.columntoGenderize
                Do_Gender_1_DB2.txtUpdateCol.Text = typeAutomate.JobFlow(index).genderOption.columnUpdatedWithValue
                Do_Gender_1_DB2.optEnglish.Checked = typeAutomate.JobFlow(index).genderOption.allEnglish
                Do_Gender_1_DB2.optFrench.Checked = typeAutomate.JobFlow(index).genderOption.allFrench
                Do_Gender_1_DB2.optAutomatic.Checked = typeAutomate.JobFlow(index).genderOption.basedonAddress
                ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
                Do_Gender_1_DB2.DoGenderization(Do_Gender_1_DB2.cmbColumn.Text, Do_Gender_1_DB2.txtUpdateCol.Text)
            End Using 'frmRealGenderization
        End If

        ' When regular exports exist and a PAVE export or a certification report is requested, the
        ' report path is the first regular export's path passed through StripExtension with ".rpt"
        ' appended.
        If typeAutomate.JobFlow(index).automationExportOption.RegularExport.Count > 0 Then
            If typeAutomate.JobFlow(index).USSortOptions.USExportPaveFile OrElse typeAutomate.JobFlow(index).printReportsOptionUS.CertReport Then

                currentSection = "Exporting PAVE file"
                With ImpFile
                    CertificationTestReport(.DbTemp, StripExtension(typeAutomate.JobFlow(index).automationExportOption.RegularExport(0).exportFile) & ".rpt", (ImpFile.soptions.SortErrorMessages))
                End With
            End If
        End If


        ' An explicit RPT path produces a second certification report; it also receives any sort
        ' error text.
        If typeAutomate.JobFlow(index).USExportRPTFile <> "" Then
            currentSection = "Exporting RPT file"
            With ImpFile
                CertificationTestReport(.DbTemp, typeAutomate.JobFlow(index).USExportRPTFile, (ImpFile.soptions.SortErrorMessages))
            End With
        End If

        If typeAutomate.JobFlow(index).qrDoQRCampaign Then
            currentSection = "QR Campaign"
            Run_automation_qr(typeAutomate.JobFlow(index))
        End If

        ' Regular exports are skipped entirely when the sort left an error message. Entries with a
        ' blank path are skipped, and an existing file is deleted before it is written.
        If ImpFile.soptions.SortErrorMessages = "" Then
            'If sort error exists we abort the export process
            For k = 0 To typeAutomate.JobFlow(index).automationExportOption.RegularExport.Count - 1
                currentSection = "Doing export " & k

                If typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFile <> "" Then

                    If IO.File.Exists(typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFile) Then
                        currentSection = "Killing File " & typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFile
                        FileSystem.Kill(typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFile)
                    End If
                    LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Exported sorted file:") & typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFile & " " & Lt("at") & " " & Today & " " & TimeOfDay)
                    Using Do_3_DB2 As New FormExportDatabase2
                        Do_3_DB2.DBType.Text = typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFileType
                        If typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFileType = "Specify Delimiter" Then
                            Do_3_DB2.txtDelimiter.Text = typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportSpecifyDelimiter
                        End If
                        If typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportSpecifiedFields <> "" Then
                            Do_3_DB2.ChkChooseExport.Checked = True
                            Do_3_DB2.SetNormalFields(typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportSpecifiedFields)
                        Else
                            Do_3_DB2.ChkChooseExport.Checked = False
                        End If

                        exportfilename = typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportFile

                        If IsNumeric(typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportReverseSortOrder) Then
                            Do_3_DB2.chkReverseSortOrder.Checked = typeAutomate.JobFlow(index).automationExportOption.RegularExport(k).exportReverseSortOrder
                        End If
                        ClearExtrasRegistry("US_DB")

                        ' A non-blank error from any regular export ends the job; exports already
                        ' written stay on disk.
                        errstring = SetupExportAndDoExport(Do_3_DB2, index, k, 0, exportfilename)

                        If Not String.IsNullOrWhiteSpace(errstring) Then
                            LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Exported sorted file:") & " (" & errstring & ")" & Today & " " & TimeOfDay)
                            Run_automation_US = False : Exit Function
                        End If

                    End Using
                End If
            Next
        End If

        ' The correction reports open the work file through a separate read-only DBOLE connection.
        ' CloseADO reports whether it closed the ADO connection, and Finally reopens it only in
        ' that case, even when a report throws.
        If typeAutomate.JobFlow(index).usCorrectionOption.DoCorrection Then

            Dim z As Boolean
            Try
                z = ImpFile.CloseADO


                Using DbExport As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)

                    If typeAutomate.JobFlow(index).printReportsOptionUS.ValidationReportSave <> "" Then
                        currentSection = "Saving validation report"
                        ' Report failures are only logged; the job continues.
                        If Not CreateUSValidationReport(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.ValidationReportSave) Then

                            LogIt(Lt("US Validation Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.Cass3553ReportSave <> "" Then
                        currentSection = "Saving CASS report"
                        If Not CreateCASSReport(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.Cass3553ReportSave) Then

                            LogIt(Lt("US CASS 3553 Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If


                End Using
            Finally
                If z Then ImpFile.OpenADO()
            End Try
        End If
        Dim pvclosed As Boolean
        ' Sort reports use the same close, read and reopen pattern with an Accdb connection. Each
        ' report is produced only when its save path is set, and a failure is logged without
        ' ending the job.
        If typeAutomate.JobFlow(index).USSortOptions.DoSort Then
            Try
                pvclosed = ImpFile.CloseADO
                Using DbExport As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)

                    ' A single printAllReportsTo value replaces the individual report printer
                    ' names.
                    If typeAutomate.JobFlow(index).printReportsOptionUS.printAllReportsTo <> "" Then
                        typeAutomate.JobFlow(index).printReportsOptionUS.StatementOfMailingReportPrinterName = typeAutomate.JobFlow(index).printReportsOptionUS.printAllReportsTo
                        typeAutomate.JobFlow(index).printReportsOptionUS.QualificationReportPrinterName = typeAutomate.JobFlow(index).printReportsOptionUS.printAllReportsTo
                        typeAutomate.JobFlow(index).printReportsOptionUS.PostageStatementPrinterName = typeAutomate.JobFlow(index).printReportsOptionUS.printAllReportsTo
                        typeAutomate.JobFlow(index).printReportsOptionUS.QualificationReportPrinterName = typeAutomate.JobFlow(index).printReportsOptionUS.printAllReportsTo
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.QualificationReportSave <> "" Then 'this is blank if user does not check allowallreports
                        currentSection = "Saving Qualification report"
                        If Not CreateUSQualicationReport(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.QualificationReportSave) Then
                            LogIt(Lt("US Qualification Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.ProductionReportSave <> "" Then
                        currentSection = "Saving production report"
                        If Not CreateUSProductionReport(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.ProductionReportSave) Then
                            LogIt(Lt("US Production Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.ManifestReportSave <> "" Then
                        currentSection = "Saving manifest report"
                        If Not CreateUSManifestReport(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.ManifestReportSave) Then
                            LogIt(Lt("US Manifest Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.StatementOfMailingReportSave <> "" Then
                        currentSection = "Saving statement of mailing"
                        If Not CreateUSStatementOfMailing(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.StatementOfMailingReportSave) Then
                            LogIt(Lt("US Statement of Mailing Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    'newer report for US
                    If typeAutomate.JobFlow(index).printReportsOptionUS.PostageStatementSave <> "" Then
                        currentSection = "Saving postage statment"
                        If Not CreatePostageFaxReport(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.PostageStatementSave) Then
                            LogIt(Lt("US Postage Statement Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.PeriodicalReportSave <> "" Then
                        currentSection = "Saving periodical report"
                        If Not CreateOutsideCountyReports(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.PeriodicalReportSave) Then
                            LogIt(Lt("US Periodical Report was unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.DropShipReportSave <> "" Then
                        currentSection = "Saving drop ship forms"
                        If Not CreateDropShipReports(DbExport, typeAutomate.JobFlow(index).printReportsOptionUS.DropShipReportSave) Then
                            LogIt(Lt("US Drop Ship forms were unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printReportsOptionUS.DropShipEvaluationSave <> "" Then
                        currentSection = "Saving drop ship evalutation"
                        ' The drop-ship evaluation builds a USSort from the job's IMB, mail class,
                        ' piece type and presort settings and the work name, and disposes it when
                        ' done.
                        Using uso As New USSort() With {.UseIMB = typeAutomate.JobFlow(index).USSortOptions.UseIMB,
                            .ImbEncode = typeAutomate.JobFlow(index).USSortOptions.ImbEncode,
                            .MailClass = typeAutomate.JobFlow(index).USSortOptions.MailClass,
                            .PieceType = typeAutomate.JobFlow(index).USSortOptions.PieceType,
                            .Presorted = typeAutomate.JobFlow(index).USSortOptions.Presorted,
                            .WorkName = ImpFile.WorkName}
                            If Not uso.CreateDropShipEvalutationReports(DbExport, typeAutomate.JobFlow(index).USSortOptions, typeAutomate.JobFlow(index).printReportsOptionUS.DropShipEvaluationSave) Then
                                LogIt(Lt("US Drop Ship evaluation were unsuccessfully created") & Space(1) & Today & Space(1) & TimeOfDay)
                            End If
                        End Using
                    End If

                End Using 'DbExport

                ' Labels are produced after the read-only connection is closed but still inside
                ' the Try, so ADO is reopened only after the labels finish.
                Using Do_Label1_DB1 As New LCPUSLabels
                    ' labs is shared by all three label kinds. Values set for package labels and
                    ' not reassigned later, such as PageColumns, are still in its XML for tray
                    ' labels and pallet placards.
                    Dim labs As New USLabelOptions
                    ' Setup for labels
                    If typeAutomate.JobFlow(index).printLabelsOptionUS.PackageTagPDF <> "" Or typeAutomate.JobFlow(index).printLabelsOptionUS.PackageZebraPrinter <> "" Then
                        currentSection = "Saving package labels"
                        LogIt(Lt("Saving Package Labels") & " " & Today & " " & TimeOfDay)
                        ' Package labels take the work name from DbTemp.Name, while tray labels
                        ' and pallet placards use ImpFile.WorkName.
                        labs.Workname = ImpFile.DbTemp.Name
                        labs.JobName = typeAutomate.JobFlow(index).JOBNAME
                        labs.ImportFileName = ImpFile.GetAllInputFilesSeperatedByASpace
                        labs.PDFFileName = typeAutomate.JobFlow(index).printLabelsOptionUS.PackageTagPDF
                        labs.ZebraName = typeAutomate.JobFlow(index).printLabelsOptionUS.PackageZebraPrinter

                        labs.LabelHeight = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_Label_Height
                        labs.LabelWidth = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_Label_Width
                        labs.LabelTemplate = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_Label_Template
                        labs.LabelStart = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_Label_Start
                        labs.LabelEnd = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_Label_End

                        labs.PageColumns = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageColumns
                        labs.PageRows = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageRows
                        labs.ColumnSpacing = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageColumnSpacing
                        labs.RowSpacing = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageRowSpacing
                        labs.LabelMarginTop = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageTopMargin
                        labs.LabelMarginLeft = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageLeftMargin
                        labs.PageOrientation = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageOrientation
                        labs.PageSize = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_PageSize
                        labs.LabelEndorsement = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Package_Label_Endorsement
                        ' PrintPackageLabel and PrintTrayLabel return blank text on success and
                        ' otherwise a message, which is logged only for package labels.
                        Dim result = Do_Label1_DB1.PrintPackageLabel(labs.ToXML, True)
                        If String.IsNullOrWhiteSpace(result) Then
                            LogIt(Lt("Package Labels saved successfully") & Space(1) & Today & Space(1) & TimeOfDay)
                        Else
                            LogIt(Lt("Package Labels Not saved:") & Space(1) & result & Space(1) & Today & Space(1) & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printLabelsOptionUS.ContainerBagPDF <> "" Then
                        currentSection = "Saving tray labels"
                        LogIt(Lt("Saving Tray Labels") & " " & Today & " " & TimeOfDay)
                        labs.Workname = ImpFile.WorkName
                        labs.JobName = typeAutomate.JobFlow(index).JOBNAME
                        labs.ImportFileName = ImpFile.GetAllInputFilesSeperatedByASpace
                        labs.PDFFileName = typeAutomate.JobFlow(index).printLabelsOptionUS.ContainerBagPDF
                        labs.LabelHeight = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Tray_Label_Height
                        labs.LabelWidth = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Tray_Label_Width
                        labs.LabelMarginLeft = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Tray_Margin_Left
                        labs.LabelMarginTop = typeAutomate.JobFlow(index).printLabelsOptionUS.US_Tray_Margin_Top

                        If String.IsNullOrWhiteSpace(Do_Label1_DB1.PrintTrayLabel(labs.ToXML, True)) Then
                            LogIt(Lt("Tray Labels saved successfully") & " " & Today & " " & TimeOfDay)
                        Else
                            LogIt(Lt("Tray Labels Not saved") & " " & Today & " " & TimeOfDay)
                        End If
                    End If

                    If typeAutomate.JobFlow(index).printLabelsOptionUS.PalletPlacardPDF <> "" Then
                        currentSection = "Saving pallet placards"
                        LogIt(Lt("Saving Pallet Placards") & " " & Today & " " & TimeOfDay)
                        labs.Workname = ImpFile.WorkName
                        labs.JobName = typeAutomate.JobFlow(index).JOBNAME
                        labs.ImportFileName = ImpFile.GetAllInputFilesSeperatedByASpace
                        labs.PDFFileName = typeAutomate.JobFlow(index).printLabelsOptionUS.PalletPlacardPDF

                        ' The pallet result counts as a success when it differs from the localized
                        ' word "Failed" returned by Le.
                        If Le("Failed") <> Do_Label1_DB1.PrintPalletLabel(labs.ToXML, Convert.ToInt16(1), True) Then
                            LogIt(Lt("Pallet placards saved successfully") & " " & Today & " " & TimeOfDay)
                        Else
                            LogIt(Lt("Pallet placards Not saved") & " " & Today & " " & TimeOfDay)
                        End If
                    End If


                End Using 'Do_Label1_DB1
            Finally
                If pvclosed Then ImpFile.OpenADO()
            End Try

        End If

        ' When a path is set, the finished job is saved there, replacing any existing file.
        If typeAutomate.JobFlow(index).saveCompleteJob <> "" Then
            currentSection = "Saving completed job"
            LogIt(Lt("Saving Completed Job") & " " & Today & " " & TimeOfDay)
            If IO.File.Exists(typeAutomate.JobFlow(index).saveCompleteJob) Then FileSystem.Kill(typeAutomate.JobFlow(index).saveCompleteJob)
            Save_Actual_Job(typeAutomate.JobFlow(index).saveCompleteJob, True, True)
            LogIt(Lt("Job") & " " & CStr(index + 1) & Le(" - ") & Lt("Saved complete file at") & Le(":") & Today & " " & TimeOfDay)
        End If

        ' Compares the first regular export with expectedFile and writes reportFile. The inner
        ' AndAlso ensures RegularExport(0) is read only when the list is non-empty; the outer And
        ' also evaluates the reportFile test.
        If (typeAutomate.JobFlow(index).automationExportOption.RegularExport.Count > 0 AndAlso typeAutomate.JobFlow(index).automationExportOption.RegularExport(0).exportFile <> "" AndAlso typeAutomate.JobFlow(index).expectedFile <> "") And typeAutomate.JobFlow(index).reportFile <> "" Then
            If w1 <> 0 Then PrintLine(w1, Lt("Compare files ") & typeAutomate.JobFlow(index).automationExportOption.RegularExport(0).exportFile & Lt(" And ") & typeAutomate.JobFlow(index).expectedFile & Lt("  produce report ") & typeAutomate.JobFlow(index).reportFile & "  " & Today & " " & TimeOfDay)
            CompareCorrectionFiles(index, typeAutomate.JobFlow(index).automationExportOption.RegularExport(0).exportFile, typeAutomate.JobFlow(index).expectedFile, typeAutomate.JobFlow(index).reportFile, typeAutomate.JobFlow(index).reportInputFile, typeAutomate.JobFlow(index).caCorrectionOption.CanadaPost)
        End If

        ' The corrected export is compared in the same way, with an empty string for the report's
        ' input-file argument.
        If typeAutomate.JobFlow(index).exportCorrectFile <> "" And typeAutomate.JobFlow(index).expectedCorrectFile <> "" And typeAutomate.JobFlow(index).reportCorrectFile <> "" Then
            If w1 <> 0 Then PrintLine(w1, Lt("Compare files ") & typeAutomate.JobFlow(index).exportCorrectFile & Lt(" And ") & typeAutomate.JobFlow(index).expectedCorrectFile & Lt("  produce report ") & typeAutomate.JobFlow(index).reportCorrectFile & "  " & Today & " " & TimeOfDay)
            CompareCorrectionFiles(index, typeAutomate.JobFlow(index).exportCorrectFile, typeAutomate.JobFlow(index).expectedCorrectFile, typeAutomate.JobFlow(index).reportCorrectFile, "", typeAutomate.JobFlow(index).caCorrectionOption.CanadaPost)
        End If

        ' Reached only when no stage ended the job early; logged report and label failures still
        ' return True.
        Run_automation_US = True
    End Function


End Module
