' Runs one automated job's address steps against the shared ImpFile working database: field case
' formatting, address correction with optional saving and export, NCOA move update, geocoding, and
' record filtering. Each step reads its settings from JobFlow(index), loads them into a form or
' passes them to a processing routine, and returns True to go on or False to stop. Correction
' hands its error text back through correctionReturn, and CA_Auto_MoveUpdate reads that same
' string, so correction has to run before NCOA for NCOA to proceed. Filtering moves matching rows
' from addlist into excludelist, and it keeps seed rows (mergefile -1) unless filterSeeds is set.
' Option Compare Text makes the module's VB string comparisons case-insensitive.
Option Compare Text

Imports System.IO
Imports iAddress.Automation
Imports iAddress.D
Imports iAddress.modStandardUtils
Imports iAddress.modPCFUtils
Imports iAddress.modSTDFunctions
Imports iAddress.modSTDADOUtils
Imports iAddress.modSTDSpecialRSUtilsADODB
Imports iAddress.modParseName
Imports iAddress.modSTDRecordSetUtilsADODB
Imports iAddress.modStartUp
Imports iAddress.modCheckColumnNames
Imports iAddress.modAutomationDisplay
Imports iAddress.ModFieldCaseOptions
Imports iAddress.modCASSGlobals
Imports iAddress.modCASReporting
Imports iAddress.modTabIndexes
Imports iAddress.modDatabase
Imports iAddress.modFieldUtilities
Imports System.IO.Path
Imports System.ComponentModel
Imports iAddress.modIAddressConstants

Partial Module modAutomate
#Region "CA Automation"

    ''' <summary>
    ''' Loads the job's selected fields and case options into a FormFieldFormatting and runs its
    ''' formatting. With onlyComponents True, only fields that IsFieldComponent accepts are used. It
    ''' returns False only when an exception is caught; having no qualifying field still counts as
    ''' success.
    ''' </summary>
    Private Function CA_Auto_FieldFormatting(ByRef index As Integer, ByRef onlyComponents As Boolean) As Boolean
        Try
            Using formatForm As New FormFieldFormatting
                formatForm.chkCaseRecord.Checked = True
                Dim i As Integer
                For i = 0 To JobFlow(index).fieldFormattingOption.fieldsSelected.Count - 1
                    ' The first blank entry ends the scan, so later entries are ignored. For
                    ' example, {"CITY", "", "PROV"} considers only CITY.
                    If String.IsNullOrWhiteSpace(JobFlow(index).fieldFormattingOption.fieldsSelected(i)) Then Exit For
                    ' A field is kept only if its column exists in ImpFile.Rstemp and the
                    ' component rule passes. Or does not short-circuit, so IsFieldComponent is
                    ' called even when onlyComponents is False.
                    If DoesColumnExistInRecordset(ImpFile.Rstemp, JobFlow(index).fieldFormattingOption.fieldsSelected(i)) AndAlso (Not onlyComponents Or IsFieldComponent(JobFlow(index).fieldFormattingOption.fieldsSelected(i))) Then
                        formatForm.DBFields.Items.Add(JobFlow(index).fieldFormattingOption.fieldsSelected(i))
                        ' Each field added to the list is also marked as selected in it.
                        formatForm.DBFields.SetSelected(formatForm.DBFields.Items.IndexOf(JobFlow(index).fieldFormattingOption.fieldsSelected(i)), True)
                    End If
                Next
                ' Returns before logging or setting any option, so no formatting runs and the job
                ' continues.
                If formatForm.DBFields.Items.Count = 0 Then Return True
                If onlyComponents Then
                    LogIt(Lt("Starting address component Field Formatting"), 2, False)
                Else
                    LogIt(Lt("Starting extra field Field Formatting"), 2, False)
                End If
                formatForm.optFirstCapital.Checked = JobFlow(index).fieldFormattingOption.capitalizeFirst
                formatForm.optUpperCase.Checked = JobFlow(index).fieldFormattingOption.allUpperCase
                formatForm.optLowerCase.Checked = JobFlow(index).fieldFormattingOption.allLowerCase
                formatForm.optRuleCapital.Checked = JobFlow(index).fieldFormattingOption.ruleCapitalization
                formatForm.chkAddressRules.Checked = JobFlow(index).fieldFormattingOption.addressCasingRules
                formatForm.chkCaseAcrony.Checked = JobFlow(index).fieldFormattingOption.caseAcronyms
                formatForm.optShortenAcrony.Checked = JobFlow(index).fieldFormattingOption.shortenAcronyms
                formatForm.optLenAcrony.Checked = JobFlow(index).fieldFormattingOption.lengthenAcronyms
                formatForm.chkSpacePC.Checked = JobFlow(index).fieldFormattingOption.spacePostalCodes
                formatForm.chkFrenchMode.Checked = JobFlow(index).fieldFormattingOption.upperLower_FrenchCaps
                ' Business and person are the two alternatives; when upperLower_Business is False,
                ' person is checked.
                If JobFlow(index).fieldFormattingOption.upperLower_Business = True Then
                    formatForm.optBusiness.Checked = True
                Else
                    formatForm.optPerson.Checked = True
                End If
                formatForm.chkReplaceAccents.Checked = JobFlow(index).fieldFormattingOption.removeAccents
                currentSection = "UpperLowerCase open addlist"
                ' ImpFile.Rstemp is reopened on addlist just before RunFormatting; until this
                ' point it was used only for the column-existence check above.
                ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)


                currentSection = "UpperLowerCase call function"
                formatForm.RunFormatting()
            End Using
            If onlyComponents Then
                LogIt(Lt("Finished address component Field Formatting"), 2, False)
            Else
                LogIt(Lt("Finished extra field Field Formatting"), 2, False)
            End If
        Catch ex As Exception
            ' Any exception is reported as fatal and makes the step return False. The finish
            ' message is then not logged.
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed run Upper lower case."), Lt("Upper lower Case"))
            Return False

        End Try
        Return True

    End Function

    ''' <summary>
    ''' Sets the correction date, runs cluster or batch correction, and optionally saves the
    ''' corrected job. correctionReturn receives the correction's result text, and an empty string
    ''' means success; CA_Auto_MoveUpdate checks this same value.
    ''' </summary>
    Private Function CA_Auto_Correction(ByRef index As Integer, ByRef correctionReturn As String) As Boolean
        FileLog(LOG_FILE_CORRECTION, "Enter CA_Auto_Correction")

        ' Step 3 set up correction
        ImpFile.mailingDate = JobFlow(index).MailingDate
        ' With restructure set, the correction date is COREDate of the mailing date; otherwise it
        ' is the mailing date itself. In both cases its standard text is stored back on the job's
        ' correction options.
        If ImpFile.CASortOptions.restructure = True Then
            ImpFile.CorrectionDate = COREDate(ImpFile.mailingDate)
            JobFlow(index).caCorrectionOption.StandardMailingDate = GetStandardDateTextFromDate(ImpFile.CorrectionDate)
        Else
            ImpFile.CorrectionDate = ImpFile.mailingDate
            JobFlow(index).caCorrectionOption.StandardMailingDate = GetStandardDateTextFromDate(ImpFile.CorrectionDate)
        End If
        If ImpFile.jobLoaded = True Then
            WriteSaveTable(ImpFile)
        End If
        ' This assignment comes after StandardMailingDate is set, so the options ImpFile receives
        ' already carry the date.
        ImpFile.caCorrectionOptions = JobFlow(index).caCorrectionOption
        LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Correction started at") & ": " & Today & " " & TimeOfDay, 2, False)
        FileLog(LOG_FILE_CORRECTION, Lt("Job") & " " & CStr(index + 1) & Lt(" - Correction started at") & ": " & Today & " " & TimeOfDay)

        ' Cluster correction is used only when the option is on and VerifyCAProProduct returns
        ' True. And evaluates both sides, so the product check runs even when cluster is off.
        If JobFlow(index).caCorrectionOption.UseClusterCorrection = True And Subscription.VerifyCAProProduct() Then
            FileLog(LOG_FILE_CORRECTION, "Call DoPOCADCorrectionCluster")
            correctionReturn = DoPOCADCorrectionCluster(JobFlow(index).caCorrectionOption)
        Else
            FileLog(LOG_FILE_CORRECTION, "Call DoPOCADCorrectionBatch")
            correctionReturn = DoPOCADCorrectionBatch(JobFlow(index).caCorrectionOption, False)
        End If

        ' Non-empty text is the failure reason: it is logged, hasCorrection is left as it was, and
        ' False is returned.
        If correctionReturn <> "" Then
            LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Correction Failed (") & correctionReturn & ")" & Today & " " & TimeOfDay, 2, False)
            FileLog(LOG_FILE_CORRECTION, Lt("Job") & " " & CStr(index + 1) & Lt(" - Correction Failed (") & correctionReturn & ")" & Today & " " & TimeOfDay)
            Return False
        Else
            ImpFile.hasCorrection = True
            LogIt(Lt("Job") & " " & CStr(index + 1) & Le(" - ") & Lt("Correction completed at:") & Today & " " & TimeOfDay, 2, False)
            FileLog(LOG_FILE_CORRECTION, Lt("Job") & " " & CStr(index + 1) & Le(" - ") & Lt("Correction completed at:") & Today & " " & TimeOfDay)

            'Step 5B saving correction 
            If JobFlow(index).saveFileCorrect <> "" Then
                ' Any existing file at the save path is deleted before Save_Actual_Job writes to
                ' it.
                If File.Exists(JobFlow(index).saveFileCorrect) Then
                    Kill(JobFlow(index).saveFileCorrect)
                End If
                Save_Actual_Job(JobFlow(index).saveFileCorrect, True, True)
                LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Saved corrected file at") & Today & " " & TimeOfDay, 2, False)
                FileLog(LOG_FILE_CORRECTION, Lt("Job") & " " & CStr(index + 1) & Lt(" - Saved corrected file at") & Today & " " & TimeOfDay)
            End If
            FileLog(LOG_FILE_CORRECTION, "Exit CA_Auto_Correction")
            Return True
        End If
    End Function


    ''' <summary>
    ''' Exports the corrected data using the job's file type and its original-order and extra-field
    ''' flags. It always returns True and does not check the export's outcome.
    ''' </summary>
    Private Function CA_Auto_ExportCorrection(ByRef index As Integer) As Boolean
        LogIt(Lt("Job") & " " & CStr(index + 1) & Lt(" - Exported corrected file at ") & Today & " " & TimeOfDay, 2, False)
        Using export As New FormExportDatabase2
            export.DBType.Text = JobFlow(index).exportCorrectFileType
            ' Each flag is applied only when its setting is numeric; otherwise the form's default
            ' stays.
            If IsNumeric(JobFlow(index).exportCorrectOrignalOrder) Then export.chkOrgOrder.Checked = GetAnyBoolean(JobFlow(index).exportCorrectOrignalOrder.ToString)
            If IsNumeric(JobFlow(index).exportCorrectExtraValues) Then export.chkExtraControlFields.Checked = GetAnyBoolean(JobFlow(index).exportCorrectExtraValues.ToString)
            If File.Exists(JobFlow(index).exportCorrectFile) Then
                Kill(JobFlow(index).exportCorrectFile)
            End If
            ' The CA_DB extras are cleared before exporting, the same way the dupe exports do it.
            ClearExtrasRegistry("CA_DB")
            export.DoDatabaseExport(String.Empty, JobFlow(index).exportCorrectFile, String.Empty)

        End Using
        Return True
    End Function

    ''' <summary>
    ''' Runs NCOA only after a successful correction, that is, when correctionReturn is empty.
    ''' </summary>
    Private Function CA_Auto_MoveUpdate(ByRef index As Integer, ByRef correctionReturn As String) As Boolean
        If correctionReturn = "" Then
            ' The mode argument is "Y" when NcoaDoNcoaTest is set, else "J" when NcoaForceTous is
            ' set, else "". For example, test off and force on gives "J".
            Dim ncoaReturn = Auto_part_ncoaProcess(index, If(JobFlow(index).moveUpdateOption.NcoaDoNcoaTest, "Y",
                                                             If(JobFlow(index).moveUpdateOption.NcoaForceTous, "J", "")))
            ' A return of 0 means success: the export and the transaction report run only when
            ' each is configured.
            If ncoaReturn = 0 Then
                If JobFlow(index).moveUpdateOption.NcoaExportFilename <> "" Then
                    Auto_part_ncoaExport(index)
                End If
                If JobFlow(index).moveUpdateOption.NcoaPrintTransactionReport <> 0 Then
                    Auto_part_ncoaReportPrint(index, JobFlow(index).moveUpdateOption.NcoaDoNcoaTest)
                End If
            ElseIf -100 = ncoaReturn Then
                Return True
            Else
                Return False
            End If

        Else
            ' When correction failed, NCOA is skipped and the job stops.
            LogIt(Lt("Job") & " " & CStr(index + 1) & Lt("- NCOA skipping due to correction failure") & Today & " " & TimeOfDay, 2, False)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Delegates to the shared geocoding step, passing True.
    ''' </summary>
    Private Function CA_Auto_Geocoding(ByRef index As Integer) As Boolean
        Return Auto_part_geoProcess(index, True)
    End Function

    ''' <summary>
    ''' Applies filter entry filterIndex of the job. The order is province, custom filter, FSA and
    ''' city lists or patterns, expert expression, intelligent exclusion, extra-character cleanup,
    ''' blank-line exclusion and, last, random selection. There is no Try block, so an exception
    ''' from a query or form call reaches the caller instead of returning False.
    ''' </summary>
    Private Function CA_Auto_FilterMailing(ByRef index As Integer, ByRef filterIndex As Integer) As Boolean
        LogIt(Lt("Starting Filter mailing"), 2, False)
        Using exclusion As New FormFilterMailing2
            exclusion.chkFilterSeeds.Checked = JobFlow(index).filterOptionsList(filterIndex).filterSeeds
            SelectAddTypes(index, filterIndex)
            ' provinceFields is placed inside IN (...) exactly as stored, so it has to be a ready
            ' list of SQL values.
            If JobFlow(index).filterOptionsList(filterIndex).provinceFields <> "" Then
                If JobFlow(index).filterOptionsList(filterIndex).filterSeeds = True Then
                    ' Rows are copied into excludelist before being deleted from addlist; the
                    ' reverse order would lose them. Without filterSeeds, the extra mergefile <>
                    ' -1 test in both statements leaves seed rows in addlist.
                    ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where PROV in (" & JobFlow(index).filterOptionsList(filterIndex).provinceFields & ")")
                    ImpFile.DbTemp.Execute("Delete from addlist where PROV in (" & JobFlow(index).filterOptionsList(filterIndex).provinceFields & ")")
                Else
                    ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where PROV in (" & JobFlow(index).filterOptionsList(filterIndex).provinceFields & ") And mergefile <> -1")
                    ImpFile.DbTemp.Execute("Delete from addlist where PROV in (" & JobFlow(index).filterOptionsList(filterIndex).provinceFields & ") And mergefile <> -1")
                End If
                ' Intelligent exclusion runs here only after a province filter. It runs again
                ' unconditionally later.
                exclusion.ExcludeIntelligent()
            End If
            If JobFlow(index).filterOptionsList(filterIndex).customFilter Then
                ' Tab 5 of the form is selected before NorvatraPCFilter is called.
                exclusion.SSTab1.SelectedIndex = 5
                exclusion.NorvatraPCFilter()
            End If

            ' Without a star, strFsa and strCities are exact IN lists. The FSA test compares the
            ' first three characters of pc, so "K1A0B1" matches an FSA of "K1A".
            If Not JobFlow(index).filterOptionsList(filterIndex).hasAStar Then
                If JobFlow(index).filterOptionsList(filterIndex).strFsa <> "" Then
                    If JobFlow(index).filterOptionsList(filterIndex).filterSeeds = True Then
                        ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where left(pc,3) in (" & JobFlow(index).filterOptionsList(filterIndex).strFsa & ")")
                        ImpFile.DbTemp.Execute("Delete from addlist where left(pc,3) in (" & JobFlow(index).filterOptionsList(filterIndex).strFsa & ")")
                    Else
                        ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where left(pc,3) in (" & JobFlow(index).filterOptionsList(filterIndex).strFsa & ") And mergefile <> -1")
                        ImpFile.DbTemp.Execute("Delete from addlist where left(pc,3) in (" & JobFlow(index).filterOptionsList(filterIndex).strFsa & ") And mergefile <> -1")
                    End If
                End If
                If JobFlow(index).filterOptionsList(filterIndex).strCities <> "" Then
                    If JobFlow(index).filterOptionsList(filterIndex).filterSeeds = True Then
                        ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where CITY in (" & JobFlow(index).filterOptionsList(filterIndex).strCities & ")")
                        ImpFile.DbTemp.Execute("Delete from addlist where CITY in (" & JobFlow(index).filterOptionsList(filterIndex).strCities & ")")
                    Else
                        ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where CITY in (" & JobFlow(index).filterOptionsList(filterIndex).strCities & ") And mergefile <> -1")
                        ImpFile.DbTemp.Execute("Delete from addlist where CITY in (" & JobFlow(index).filterOptionsList(filterIndex).strCities & ") And mergefile <> -1")
                    End If
                End If
            Else
                ' BreakupString runs first; the two loops below then read cityFields and FSAFields
                ' for this filter.
                BreakupString(index, filterIndex)
                Dim i As Integer
                For i = 0 To JobFlow(index).filterOptionsList(filterIndex).cityFields.Count - 1
                    ' The first blank entry ends the loop, so later patterns are ignored.
                    If String.IsNullOrWhiteSpace(JobFlow(index).filterOptionsList(filterIndex).cityFields(i)) Then Exit For
                    ' "*" becomes the SQL "%" wildcard and single quotes are dropped, so the value
                    ' fits inside the quoted literal. For example, " Ott*" becomes Ott%. An entry
                    ' that is blank after cleaning, such as "'", is skipped.
                    Dim tempString As String = JobFlow(index).filterOptionsList(filterIndex).cityFields(i).Replace("*", "%").Replace("'", "").Trim
                    If Not String.IsNullOrWhiteSpace(tempString) Then
                        If JobFlow(index).filterOptionsList(filterIndex).filterSeeds = True Then
                            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where CITY Like ('" & tempString & "')")
                            ImpFile.DbTemp.Execute("Delete from addlist where CITY Like ('" & tempString & "')")
                        Else
                            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where CITY Like ('" & tempString & "') And mergefile <> -1")
                            ImpFile.DbTemp.Execute("Delete from addlist where CITY Like ('" & tempString & "') And mergefile <> -1")
                        End If
                    End If
                Next
                For i = 0 To JobFlow(index).filterOptionsList(filterIndex).FSAFields.Count - 1
                    If String.IsNullOrWhiteSpace(JobFlow(index).filterOptionsList(filterIndex).FSAFields(i)) Then Exit For
                    ' FSA patterns are cleaned the same way as city patterns and matched against
                    ' the first three characters of pc.
                    Dim tempString As String = JobFlow(index).filterOptionsList(filterIndex).FSAFields(i).Replace("*", "%").Replace("'", "").Trim
                    If Not String.IsNullOrWhiteSpace(tempString) Then
                        If JobFlow(index).filterOptionsList(filterIndex).filterSeeds = True Then
                            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where left(pc,3) Like ('" & tempString & "')")
                            ImpFile.DbTemp.Execute("Delete from addlist where left(pc,3) Like ('" & tempString & "')")
                        Else
                            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where left(pc,3) Like ('" & tempString & "') And mergefile <> -1")
                            ImpFile.DbTemp.Execute("Delete from addlist where left(pc,3) Like ('" & tempString & "') And mergefile <> -1")
                        End If
                    End If
                Next
            End If
            If JobFlow(index).filterOptionsList(filterIndex).expertField <> "" Then
                ' Builds "[field] operator text" and trims it. For example, field POP, operator
                ' ">" and text 5 give "[POP] > 5".
                exclusion.TxtExpertValue.Text = Trim(("[" & JobFlow(index).filterOptionsList(filterIndex).expertField & "] " & JobFlow(index).filterOptionsList(filterIndex).expertOperator & " " & JobFlow(index).filterOptionsList(filterIndex).expertText))
                exclusion.ExcludeExpert()
            End If
            ' addlist is reopened after the direct SQL changes above, before the form's own
            ' exclusion and list steps run.
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
            exclusion.ExcludeIntelligent()
            exclusion.PopulateList()
            ' Extra-character cleanup runs when any of the five character flags is set, and only
            ' the flagged characters are checked.
            If JobFlow(index).filterOptionsList(filterIndex).tabChar = True Or JobFlow(index).filterOptionsList(filterIndex).lineFeedChar = True Or JobFlow(index).filterOptionsList(filterIndex).formFeedChar = True Or JobFlow(index).filterOptionsList(filterIndex).carriageReturnChar = True Or JobFlow(index).filterOptionsList(filterIndex).windowsNewLineFeedChar = True Then
                SetUpRemoveExtra(exclusion)
                If JobFlow(index).filterOptionsList(filterIndex).tabChar = True Then exclusion.chkTab.Checked = True
                If JobFlow(index).filterOptionsList(filterIndex).lineFeedChar = True Then exclusion.chkLineFeed.Checked = True
                If JobFlow(index).filterOptionsList(filterIndex).formFeedChar = True Then exclusion.chkFormFeed.Checked = True
                If JobFlow(index).filterOptionsList(filterIndex).carriageReturnChar = True Then exclusion.chkCarriageRet.Checked = True
                If JobFlow(index).filterOptionsList(filterIndex).windowsNewLineFeedChar = True Then exclusion.chkWinNewLine.Checked = True
                Dim i As Integer
                ' Every column listed on the form is selected, so the replacement covers all
                ' columns.
                For i = 0 To exclusion.lstColumns.Items.Count - 1
                    exclusion.lstColumns.SetSelected(i, True)
                Next
                exclusion.DoExtraCharReplace()
            End If
            ' The blank-filter setup always runs, but DoExcludeBlanks runs only when at least one
            ' blank-line flag is set.
            SetUpBlankFilter(exclusion)
            If JobFlow(index).filterOptionsList(filterIndex).blankLineAddress1 = True Then exclusion.chkAdd1.Checked = True
            If JobFlow(index).filterOptionsList(filterIndex).blankLineAddress2 = True Then exclusion.chkAdd2.Checked = True
            If JobFlow(index).filterOptionsList(filterIndex).blankLineCity = True Then exclusion.chkCity.Checked = True
            If JobFlow(index).filterOptionsList(filterIndex).blankLinePostalCode = True Then exclusion.chkPC.Checked = True
            If JobFlow(index).filterOptionsList(filterIndex).blankLineProv = True Then exclusion.chkProvince.Checked = True
            If JobFlow(index).filterOptionsList(filterIndex).blankLineAddress1 = True Or JobFlow(index).filterOptionsList(filterIndex).blankLineAddress2 = True Or JobFlow(index).filterOptionsList(filterIndex).blankLineCity = True Or JobFlow(index).filterOptionsList(filterIndex).blankLinePostalCode = True Or JobFlow(index).filterOptionsList(filterIndex).blankLineProv = True Then
                exclusion.DoExcludeBlanks()
            End If
            ' Random selection is last, so it draws from the rows that are left after every
            ' exclusion above.
            If JobFlow(index).filterOptionsList(filterIndex).random <> "" Then
                exclusion.txtNumberOfRecords.Text = JobFlow(index).filterOptionsList(filterIndex).random
                exclusion.DoRandomSelection()
            End If
        End Using
        LogIt(Lt("Finished Filter mailing"), 2, False)
        Return True
    End Function

#End Region

End Module
