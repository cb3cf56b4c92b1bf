' Runs one JobWiz step and turns the job settings into automation configuration text. DoJobWizPart
' picks a runner by part number. Each runner loads the job settings and the input database into
' JobFlow(JobNumber) through LoadDatabaseStuff, shows that step's form, closes the database with
' CloseDatabaseStuff, and reduces the outcome to 0 or -2. A -2 gives an empty string; otherwise
' GetAutomationInformation writes every JobFlow entry from 0 to JobNumber as KEY=VALUE lines,
' using the export helpers and TrueOrFalse. The runners share JobFlow, JobNumber, dbJobWiz,
' currentFieldList, globalJwizCancel and globalRunningPart, and they depend on load-before-form
' and close-after-form order.
Imports BCCASORTLib

Module JWiz_modRunParts

#Region " Public Controlling Methods "

    '=================================================================================
    ' Run one part of JobWiz, gathering up parameters from the user.
    ' To add a new part:
    '    Add a function that gets you all the parameters you need
    '    Add a case to the Select case that calls the function
    '=================================================================================
    Public Function DoJobWizPart(ByRef part As Short, ByRef subPart As Short, ByRef iOptions As Input_Options) As String
        ' err starts at 0 and only the listed cases assign it. Parts 0, 1, 6 and any number
        ' outside the Select therefore skip every form and go straight to building the
        ' configuration from whatever JobFlow already holds.
        Dim err As Short
        ' Clears the cancel flag so a cancel left over from an earlier part cannot make this
        ' part's NCOA or sortation runner report -2.
        globalJwizCancel = False
        ' Starts each part with no database handle; LoadDatabaseStuff opens a new one, and
        ' CloseDatabaseStuff closes it and sets it back to Nothing.
        dbJobWiz = Nothing
        ' Part numbers map to runners: 2 NCOA, 3 sortation, 4 geocoding, 5 extended export, 7
        ' email validation, 8 phone validation. To add a part, write a runner that returns 0 or -2
        ' and add a case here.
        Select Case part
            Case 0
            Case 1
            Case 2
                ' The runners take iOptions ByRef, but none of them assigns iOptions itself; they
                ' only read its fields into JobFlow.
                err = RunNcoaCanadianPart(iOptions)
            Case 3
                err = RunSortCanadianPart(iOptions)
            Case 4
                err = RunGeocodeCanadianPart(iOptions)
            Case 5
                err = RunExportCanadianPart(iOptions)
            Case 7
                err = RunEmailValidationPart(iOptions)
            Case 8
                err = RunPhoneValidationPart(iOptions)
        End Select

        ' -2 is the only code that suppresses output. Any other value, including the untouched 0,
        ' returns the full configuration with wlID 0, so no DO_WL_ACCOUNTING line is written.
        Return If(err = -2, "", GetAutomationInformation(0))
    End Function

#End Region

#Region " Running Canadian parts requiring a form "

    ''' <summary>
    ''' Shows the geocoding form and records in geocodingOption.geoDoGeocode whether the user
    ''' completed it. That flag decides whether GetAutomationInformation writes the full geocoding
    ''' block or only GEO_DO_GEOCODE=N.
    ''' </summary>
    Private Function RunGeocodeCanadianPart(ByRef iOptions As Input_Options) As Short
        ' A failed load returns -2, as in every part, so DoJobWizPart builds no configuration.
        If Not LoadDatabaseStuff(iOptions) Then Return -2
        ' Set only after a successful load, so a failed load returns without touching this flag.
        globalRunningPart = True
        ' The Boolean returned by the form is the only success signal here; globalJwizCancel is
        ' not consulted by this runner.
        If GetFormGeoCode.DoPart Then
            JobFlow(JobNumber).geocodingOption.geoDoGeocode = True
            RunGeocodeCanadianPart = 0
        Else
            JobFlow(JobNumber).geocodingOption.geoDoGeocode = False 'In case it was true due to some kind of mistake
            RunGeocodeCanadianPart = -2
        End If
        ' Runs on both branches, so the database opened by LoadDatabaseStuff is closed whether the
        ' form succeeded or not.
        CloseDatabaseStuff()
    End Function

    ''' <summary>
    ''' Shows the extended export form, seeded with the job's current step flags. On success it
    ''' switches those steps off, so the job's configuration keeps the export settings without also
    ''' requesting sortation, correction or NCOA.
    ''' </summary>
    Private Function RunExportCanadianPart(iOptions As Input_Options) As Short
        If Not LoadDatabaseStuff(iOptions) Then Return -2
        globalRunningPart = True

        With JobFlow(JobNumber)
            ' The current flags go in as plain Booleans. NcoaCMAMatch is reduced to True when it
            ' is non-zero, and the fifth argument is derived from sortType through isMachineable.
            If GetFormExtendedExport.DoPart(.caSortOptions.doSortation, .caCorrectionOption.DoCorrection, .moveUpdateOption.NcoaDoNcoa, .moveUpdateOption.NcoaCMAMatch <> 0, modCASortUtils.isMachineable(.caSortOptions.sortType), .moveUpdateOption.NcoaRunCDL) Then

                ' After this block, GetAutomationInformation writes SORT=N and CORRECT=N for the
                ' job, and NCOA_DO_NCOA is written as N if the other NCOA flags are also off.
                .caSortOptions.doSortation = False
                .caCorrectionOption.DoCorrection = False
                .moveUpdateOption.NcoaDoNcoa = False
                .moveUpdateOption.NcoaCMAMatch = 0
                .moveUpdateOption.NcoaRunCDL = False

                RunExportCanadianPart = 0
            Else
                RunExportCanadianPart = -2
            End If
        End With
        ' Reached on both form outcomes, so the database is always closed before returning.
        CloseDatabaseStuff()
    End Function

    '=================================================================================
    ' Run the NCOA part of JobWiz in Canada
    '=================================================================================

    Private Function RunNcoaCanadianPart(ByRef iOptions As Input_Options) As Short
        ' Fails fast with -2 when there is no database or table name, before any NCOA option is
        ' changed.
        If Not LoadDatabaseStuff(iOptions) Then Return -2
        'NCOA doesn't save columnclasses, so we set these here manually
        JobFlow(JobNumber).moveUpdateOption.NcoaOnlyCMA = iOptions.CmaOnly
        ' The CMA-only and CDL-only choices come from the caller's options rather than the form.
        ' Either one alone is enough to make GetAutomationInformation write the NCOA block.
        JobFlow(JobNumber).moveUpdateOption.NcoaOnlyCDL = iOptions.CdlOnly
        globalRunningPart = True

        ' The form's return value is ignored; whether the part succeeded is read from
        ' globalJwizCancel after the form closes.
        GetFormNCOA.DoPart(False)

        ' Closes the database before the cancel check, so it is released on both outcomes.
        CloseDatabaseStuff()
        ' On cancel, NcoaDoNcoa and NcoaOnlyCMA are cleared so a half-configured NCOA step is not
        ' reported as active.
        If globalJwizCancel = True Then
            JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa = False
            JobFlow(JobNumber).moveUpdateOption.NcoaOnlyCMA = False
            RunNcoaCanadianPart = -2
        Else
            ' Full NCOA is on only when neither restricted mode was asked for. Example: CmaOnly
            ' True, CdlOnly False gives NcoaDoNcoa False; the block is still written because
            ' NcoaOnlyCMA is True, showing NCOA_DO_NCOA=N and NCOA_DNM_ONLY=Y.
            JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa = (Not iOptions.CmaOnly And Not iOptions.CdlOnly)
            RunNcoaCanadianPart = 0
        End If
    End Function

    '=================================================================================
    ' Run the Canadian Sortation part of JobWiz
    '=================================================================================
    Private Function RunSortCanadianPart(ByRef iOptions As Input_Options) As Short
        ' w refers to the job's caSortOptions. The values set through it below are the ones the
        ' sortation form and GetAutomationInformation read.
        Dim w As CASortOptions = JobFlow(JobNumber).caSortOptions
        ' These four options are refreshed from saved checkbox settings on every run, so values
        ' left in JobFlow by an earlier run do not carry over.
        w.retiredPC = modSettings.GetCASortOptionCheckBoxBoolean("useRetiredPC", 1)
        w.includeQuestionable = modSettings.GetCASortOptionCheckBoxBoolean("sortQuestionable", 1)
        w.includeUncorrectable = modSettings.GetCASortOptionCheckBoxBoolean("sortUncorrectable", 1)
        w.uncodedAsResidue = modSettings.GetCASortOptionCheckBoxBoolean("sortUncodedAsResidue", 0)
        ' These three are forced to fixed values on every run, whatever the saved settings or the
        ' previous job held.
        w.assumeUncodedAsCanadian = False
        w.phantomMail = False
        w.splitLargeBundles = True
        ' Takes the job name as passed in, without the URLDecode that LoadDatabaseStuff applies to
        ' JOBNAME. It is written out as CA_CLIENT_INFORMATION.
        w.customerCAClientInformation = iOptions.JobName

        ' The load happens after the sort options above are set. A failed load returns -2 with
        ' those options already changed, while LoadDatabaseStuff itself later writes taxRate and
        ' pctMode into the same caSortOptions.
        If Not LoadDatabaseStuff(iOptions) Then Return -2
        globalRunningPart = True
        ' The form is shown modally and disposed when the Using block ends; its result is not
        ' read, and cancellation is seen through globalJwizCancel.
        Using formSortationCA As New FormSortation2011
            formSortationCA.ShowDialog()
        End Using

        CloseDatabaseStuff()
        ' A cancelled sort leaves doSortation as it was before this run.
        If globalJwizCancel Then Return -2

        ' Only a completed form turns sortation on, which makes GetAutomationInformation write the
        ' full sortation block instead of SORT=N.
        w.doSortation = True
        RunSortCanadianPart = 0
    End Function

#End Region

#Region "Running Email Validation"
    ''' <summary>
    ''' Run the Email Validation part of Jobwiz.
    ''' </summary>
    Private Function RunEmailValidationPart(ByRef iOptions As Input_Options) As Short
        ' A missing database or table name, or any error while loading, ends the part with -2
        ' before the form is shown.
        If Not LoadDatabaseStuff(iOptions) Then Return -2

        'Email Validation could be calculated here.
        globalRunningPart = True
        ' The form is disposed by Using; its outcome is read back from JobFlow, not from a return
        ' value.
        Using formEmailValidation As New FormEmailValidation
            formEmailValidation.DoPart()
        End Using

        CloseDatabaseStuff()
        ' Success is judged from emailOption.DoEmailValidation after the form closes. If the form
        ' leaves it False, the part reports -2 and DoJobWizPart returns an empty string.
        If Not JobFlow(JobNumber).emailOption.DoEmailValidation Then
            RunEmailValidationPart = -2
        Else
            RunEmailValidationPart = 0
        End If

    End Function
#End Region 'Running Email Validation

#Region "Running Phone Validation"
    ''' <summary>
    ''' Run the Phone Validation part of Jobwiz.
    ''' </summary>
    Private Function RunPhoneValidationPart(ByRef iOptions As Input_Options) As Short
        ' Follows the same load, form, close and check order as the email part; only the form and
        ' the option that is checked differ.
        If Not LoadDatabaseStuff(iOptions) Then Return -2

        'Phone Validation could be calculated here.
        globalRunningPart = True
        Using formPhoneValidation As New FormPhoneValidation
            formPhoneValidation.DoPart()
        End Using

        CloseDatabaseStuff()
        ' Success is judged from phoneOption.DoPhoneValidation left by the form; False yields -2.
        If Not JobFlow(JobNumber).phoneOption.DoPhoneValidation Then
            RunPhoneValidationPart = -2
        Else
            RunPhoneValidationPart = 0
        End If

    End Function
#End Region

#Region "Database stuff for JWiz parts"
    '''<summary>Loads in the settings from the iOptions</summary>
    Private Function LoadDatabaseStuff(ByRef iOptions As Input_Options) As Boolean
        ' Any runtime error after this line jumps to L0, which closes whatever was opened and
        ' reports False, so callers only ever see True or False.
        On Error GoTo L0
        ' Or evaluates both tests. Either name being empty means no input is known, and False is
        ' returned before JobFlow is modified.
        If iOptions.DatabaseName = "" Or iOptions.TableName = "" Then
            ' No database
            Return False
        End If
        ' Open the input database
        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).InputFile = iOptions.DatabaseName
        ' The first input file slot receives the database path, type and table. selectedTable
        ' mirrors the table name for other code that reads it.
        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).inputFileType = iOptions.InputFileType
        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).currentTableName = iOptions.TableName
        JobFlow(JobNumber).selectedTable = iOptions.TableName

        ' JobName, Company and MailOnBehalf arrive URL-encoded and are decoded before they are
        ' stored. The same decoded company and mail-on-behalf names are used again further down to
        ' look up the customer records.
        JobFlow(JobNumber).JOBNAME = URLDecode(iOptions.JobName)
        JobFlow(JobNumber).company.CustomerName = URLDecode(iOptions.Company)
        JobFlow(JobNumber).company.TaxRate = iOptions.TaxRate
        ' The tax rate is stored twice: unchanged on the company, and converted to Single for
        ' sortation, which is where TAX_RATE is later read from.
        JobFlow(JobNumber).caSortOptions.taxRate = CSng(iOptions.TaxRate)
        JobFlow(JobNumber).mailOnBeHalf.CustomerName = URLDecode(iOptions.MailOnBehalf)
        JobFlow(JobNumber).MailingDate = iOptions.JobDate
        ' Forcing SEPARATE_FIELDS means the configuration for this input file always takes the
        ' CITY_COLUMN, PROV_COLUMN and PC_COLUMN branch.
        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).cityProvPCFormat = "SEPARATE_FIELDS"


        JobFlow(JobNumber).caSortOptions.pctMode = iOptions.PCTMode
        ' Looks the customers up by their decoded names after the plain names have been assigned
        ' above.
        JobFlow(JobNumber).company.SetCustomerByCustomerName(URLDecode(iOptions.Company))
        JobFlow(JobNumber).mailOnBeHalf.SetCustomerByCustomerName(URLDecode(iOptions.MailOnBehalf))

        ' Create the field list
        currentFieldList = New List(Of String)
        Dim fieldData As Dictionary(Of String, ColumnData)
        ' Opens the input file read-only as an Accdb database, whatever InputFileType says. Using
        ' closes it before the main database handle is opened below.
        Using dtb As New DBOLE(JobFlow(JobNumber).jfi(FILES.INPUT_FILE).InputFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            ' Column metadata is read from the table named addlist, not from iOptions.TableName.
            fieldData = dtb.GetFieldData("addlist")
        End Using
        ' Load the field list into the global address list
        For Each kvp As KeyValuePair(Of String, ColumnData) In fieldData
            currentFieldList.Add(kvp.Key)
        Next
        ' Open the database
        dbJobWiz = DBADO.OpenDatabase(iOptions.DatabaseName)
        ' Runs last, after MailingDate has been set from iOptions.JobDate above, so it uses this
        ' job's date.
        DMDLoadInfo(JobFlow(JobNumber).MailingDate)
        Return True
        '-------------------------------------------------------------------------------
L0:
        ' Releases dbJobWiz if the error happened after it was opened; if it was never opened, the
        ' call does nothing harmful.
        CloseDatabaseStuff()
        Return False
    End Function


    ''' <summary>
    ''' Safe to call repeatedly or with no handle open: it checks for Nothing, ignores any failure
    ''' from Close, and always sets dbJobWiz back to Nothing.
    ''' </summary>
    Private Sub CloseDatabaseStuff()
        Try
            If dbJobWiz IsNot Nothing Then dbJobWiz.Close()
        Catch ex As Exception
            ' Do nothing
        Finally
            ' Clearing the handle in Finally means a failed Close still leaves dbJobWiz empty for
            ' the next LoadDatabaseStuff.
            dbJobWiz = Nothing
        End Try
    End Sub

#End Region

#Region "Automation Information"
    ''' <summary>
    ''' Builds the automation configuration text for every job in the job flow.
    ''' </summary>
    Public Function GetAutomationInformation(wlID As Integer) As String
        ' Generate the automation file based generically on the whats active in the JobFlow object
        Dim sb As New System.Text.StringBuilder
        ' Any exception while building the text is caught at the end and replaced by a one-line
        ' message starting with ##, so the caller always gets a string back.
        Try
            ' The header lines start with # and list the allowed values of the main keys.
            sb.AppendLine("# This automation config file was generated by the iAddress Job Wizard")
            sb.AppendLine()
            ' # followed by 60 apostrophes forms a divider line around the list of allowed values.
            sb.AppendLine("#" & New String("'"c, 60))
            sb.AppendLine("#STANDARD_MAILING_DATE=YYYY-MM-DD , NOW")
            sb.AppendLine("#IS_HEADER_ROW=(Y,N)")
            sb.AppendLine("#CORRECT=(Y,N)")
            sb.AppendLine("#CITY_PROV_COLUMN=<fieldname> for City and Province in one field, ")
            sb.AppendLine("#LANGUAGE=(AUTOMATIC, ALL_ENGLISH, ALL_FRENCH, BY_PROVINCE, BY_INDICATOR)")
            sb.AppendLine("#SORT=(Y,N)")
            sb.AppendLine("#MAIL_TYPE=(PERSONALIZED_SPECIAL_HANDLING,PUBLICATION_SPECIAL_HANDLING,PUBLICATION_DFP,PERSONALIZED_MACHINEABLE,PUBMAIL_MACHINEABLE,LETTERMAIL_MACHINEABLE)")
            sb.AppendLine("#MAIL_SIZE=(STANDARD,OVERSIZED,DIMENSIONAL)")
            sb.AppendLine("#CONTAINER_TYPE=(LETTERFLATAINER,FLAT_TUB)")
            sb.AppendLine("#MONOPAL_TYPE=(MONOTAINER,PALLET)")
            sb.AppendLine("#" & New String("'"c, 60))
            sb.AppendLine("#See Automation Appendix A for more information")
            sb.AppendLine()

            ' Declared outside the job loop. When a job's OELStarsPosition matches none of the
            ' three cases, that job gets the value from the previous job, or an empty string for
            ' the first job.
            Dim starsPositionString As String = ""
            ' The bound is inclusive, so JobNumber 2 produces three job sections (0, 1 and 2),
            ' each between START=j and END=j.
            For j As Short = 0 To JobNumber

                sb.AppendLine(New String("#"c, 50))
                sb.AppendLine("# Start of Job Number: " & j)
                sb.AppendLine("START=" & j)
                sb.AppendLine("JOB_NAME=" & JobFlow(j).JOBNAME)
                sb.AppendLine("STANDARD_MAILING_DATE=" & JobFlow(j).MailingDate.ToString("yyyy-MM-dd"))
                sb.AppendLine()
                sb.AppendLine()
                ' NUMFILES is followed by exactly numFiles FILE blocks numbered from 0; a count of
                ' 0 writes no FILE block at all.
                sb.AppendLine("NUMFILES=" & JobFlow(j).numFiles)

                ' One SEED_RECORD line per seed, in list order; an empty list writes none.
                For i As Integer = 0 To JobFlow(j).seedRecords.Count - 1
                    sb.AppendLine("SEED_RECORD=" & JobFlow(j).seedRecords(i))
                Next

                For f As Short = 0 To JobFlow(j).numFiles - 1
                    sb.AppendLine("FILE=" & f)
                    ' originalInputFile takes priority over InputFile whenever it holds any text.
                    If Len(JobFlow(j).jfi(f).originalInputFile) > 0 Then
                        sb.AppendLine("INPUT_FILE=" & JobFlow(j).jfi(f).originalInputFile)
                    Else
                        sb.AppendLine("INPUT_FILE=" & JobFlow(j).jfi(f).InputFile)
                    End If
                    sb.AppendLine("DONT_EXPAND_FIELDS=" & JobFlow(j).jfi(f).dontExpandFields)
                    sb.AppendLine("CURRENTABLENAME=" & JobFlow(j).jfi(f).currentTableName)
                    ' Delimiter lines are written only for TXT input, in this order: tab, then
                    ' fixed-length template, then a specified delimiter, otherwise a comma.
                    ' Example: tabDelimited False, template "" and specifyDelimiter "|" give
                    ' SPECIFY_DELIMITED=|.
                    If JobFlow(j).jfi(f).inputFileType = "TXT" Then
                        If JobFlow(j).jfi(f).tabDelimited Then
                            sb.AppendLine("TAB_DELIMITED=Y")
                        ElseIf JobFlow(j).jfi(f).fixedLengthTemplate <> "" Then
                            sb.AppendLine("FIXED_LENGTH_TEMPLATE=" & JobFlow(j).jfi(f).fixedLengthTemplate)
                        ElseIf JobFlow(j).jfi(f).specifyDelimiter <> "" Then
                            sb.AppendLine("SPECIFY_DELIMITED=" & JobFlow(j).jfi(f).specifyDelimiter)
                        Else
                            sb.AppendLine("SPECIFY_DELIMITED=,")
                        End If
                        sb.AppendLine("TEXT_DELIMITER=" & JobFlow(j).jfi(f).textDelimiter)
                    End If
                    sb.AppendLine("ALL_FIELDS_AS_TEXT=" & BooleanToYesNo(JobFlow(j).jfi(f).allFieldsAsText))
                    sb.AppendLine()
                    sb.AppendLine("# Field options")
                    sb.AppendLine("IS_HEADER_ROW=" & BooleanToYesNo(JobFlow(j).jfi(f).isHeaderRow))
                    sb.AppendLine("ADD_COLUMN=" & JobFlow(j).jfi(f).add1Column)
                    sb.AppendLine("ADD2_COLUMN=" & JobFlow(j).jfi(f).add2Column)

                    ' The column keys depend on how city, province and postal code are stored. A
                    ' format other than these three writes none of these keys.
                    If JobFlow(j).jfi(f).cityProvPCFormat = "SEPARATE_FIELDS" Then
                        sb.AppendLine("CITY_COLUMN=" & JobFlow(j).jfi(f).cityColumn)
                        sb.AppendLine("PROV_COLUMN=" & JobFlow(j).jfi(f).provinceColumn)
                        sb.AppendLine("PC_COLUMN=" & JobFlow(j).jfi(f).postalCodeColumn)
                    ElseIf JobFlow(j).jfi(f).cityProvPCFormat = "CITY_PROV" Then
                        sb.AppendLine("CITY_PROV_COLUMN=" & JobFlow(j).jfi(f).cityProvinceColumn)
                        sb.AppendLine("PC_COLUMN=" & JobFlow(j).jfi(f).postalCodeColumn)
                    ElseIf JobFlow(j).jfi(f).cityProvPCFormat = "ONE_FIELD" Then
                        sb.AppendLine("CITY_PROV_PC_COLUMN=" & JobFlow(j).jfi(f).cityProvincePcColumn)
                    End If

                    sb.AppendLine("FNAME_COLUMN=" & JobFlow(j).jfi(f).fNameColumn)
                    sb.AppendLine("LNAME_COLUMN=" & JobFlow(j).jfi(f).lNameColumn)
                    sb.AppendLine("NAME1_COLUMN=" & JobFlow(j).jfi(f).name1Column)
                    sb.AppendLine("NAME2_COLUMN=" & JobFlow(j).jfi(f).name2Column)
                    sb.AppendLine("NAME3_COLUMN=" & JobFlow(j).jfi(f).name3Column)
                    sb.AppendLine("CA_THICKNESS_MM=" & JobFlow(j).jfi(f).CA_Thickness_mm)
                    sb.AppendLine("CA_WEIGHT_G=" & JobFlow(j).jfi(f).CA_Weight_g)
                    sb.AppendLine("LANG_COLUMN=" & JobFlow(j).jfi(f).LanguageField)
                    sb.AppendLine("CHARACTER_SET=" & JobFlow(j).jfi(f).characterSet)
                    sb.AppendLine("#END OF FILE " & f)
                    sb.AppendLine()
                Next
                ' Correct
                sb.AppendLine("# Correction Options")
                With JobFlow(j).caCorrectionOption
                    ' Without correction only CORRECT=N is written, and the job's other correction
                    ' settings are left out.
                    If .DoCorrection Then
                        sb.AppendLine("CORRECT=Y")
                        sb.AppendLine("CORRECTION_CLUSTER=" & BooleanToYesNo(.UseClusterCorrection))
                        sb.AppendLine("UPPER_LOWER_CASE=" & BooleanToYesNo(.UpperLowerCase))
                        sb.AppendLine("TWO_LINE_OUTPUT=" & BooleanToYesNo(.TwoLine))
                        sb.AppendLine("FORCE_ONE_LINE=" & BooleanToYesNo(.ForceOneLine))
                        sb.AppendLine("USE_ACCENTS=" & BooleanToYesNo(.UseAccents))
                        sb.AppendLine("WESTERN_STYLE=" & BooleanToYesNo(.WesternStyle))
                        ' Both keys come from ShortenStreet, so exactly one of LENGTHEN_ADDRESS
                        ' and SHORTEN_ADDRESS is ever set.
                        sb.AppendLine("LENGTHEN_ADDRESS=" & BooleanToYesNo(Not .ShortenStreet))
                        sb.AppendLine("SHORTEN_ADDRESS=" & BooleanToYesNo(.ShortenStreet))
                        sb.AppendLine("UPDATE_LVR=" & BooleanToYesNo(.UpdateLVR))
                        sb.AppendLine("SPACE_PC=" & BooleanToYesNo(.SpacePostalCode))
                        sb.AppendLine("MIN_SERP_RURAL=" & BooleanToYesNo(.MinSERPRural))
                        sb.AppendLine("STANDARDIZE_CITY=" & BooleanToYesNo(.StandardizeCity))
                        sb.AppendLine("UPPER_LOWER_CASE_ADDRESS_COMPONENTS=" & BooleanToYesNo(.Upper_Lower_Case_Address_Components))
                        sb.AppendLine("CITY_LENGTH=" & .CityLength)
                        sb.AppendLine("LANGUAGE=" & .LanguageText)
                        ' The language column and symbols are taken from the last input file,
                        ' index numFiles - 1. They are written for BY_INDICATOR or whenever that
                        ' file names a language column.
                        If CStr(.LanguageText) = "BY_INDICATOR" Or JobFlow(j).jfi(JobFlow(j).numFiles - 1).LanguageField <> "" Then
                            sb.AppendLine("LANGUAGE_FIELD=" & JobFlow(j).jfi(JobFlow(j).numFiles - 1).LanguageField)
                            sb.AppendLine("ENGLISH_SYMBOL=" & JobFlow(j).jfi(JobFlow(j).numFiles - 1).englishSymbol)
                            sb.AppendLine("FRENCH_SYMBOL=" & JobFlow(j).jfi(JobFlow(j).numFiles - 1).frenchSymbol)
                        End If
                    Else
                        sb.AppendLine("CORRECT=N")
                    End If
                End With
                'Geocoding:
                sb.AppendLine()
                sb.AppendLine("#Geocoding options")
                With JobFlow(j).geocodingOption
                    ' Only a completed geocoding part turns geoDoGeocode on (see
                    ' RunGeocodeCanadianPart); otherwise a single N line stands for the whole
                    ' block.
                    If .geoDoGeocode Then
                        sb.AppendLine("GEO_DO_GEOCODE=Y")
                        sb.AppendLine("GEO_NUMERIC_DEGREES=" & BooleanToYesNo(.geoNumericDegrees))
                        sb.AppendLine("GEO_ALPHA_DEGREES=" & BooleanToYesNo(.geoAlphaDegrees))
                        sb.AppendLine("GEO_COMPARE_PCS=" & .geoPCCompareList)
                        sb.AppendLine("GEO_CLOSER_THAN=" & .geoCloserThan)
                        sb.AppendLine("GEO_FARTHER_THAN=" & .geoFartherThan)
                        sb.AppendLine("GEO_NUM_PIECES=" & .geoNumberOfPieces)
                        sb.AppendLine("GEO_FARTHEST=" & BooleanToYesNo(.geoFarthestClosest))
                        sb.AppendLine("GEO_EXCLUDE_UNCODED=" & BooleanToYesNo(.geoExcludeUncoded))
                    Else
                        sb.AppendLine("GEO_DO_GEOCODE=N")
                    End If
                End With

                ' NCOA
                sb.AppendLine()
                With JobFlow(j).moveUpdateOption
                    sb.AppendLine("# NCOA options")
                    ' Any one of the three flags is enough to write the full block. NCOA_DO_NCOA
                    ' then states whether full NCOA is on, separately from the restricted CMA or
                    ' CDL modes.
                    If .NcoaDoNcoa Or .NcoaOnlyCMA Or .NcoaOnlyCDL Then
                        sb.AppendLine("NCOA_DO_NCOA=" & BooleanToYesNo(.NcoaDoNcoa))
                        sb.AppendLine("NCOA_DNM_ONLY=" & BooleanToYesNo(.NcoaOnlyCMA))
                        sb.AppendLine("NCOA_CDL_ONLY=" & BooleanToYesNo(.NcoaOnlyCDL))
                        sb.AppendLine("NCOA_APPLY_MATCHES=" & BooleanToYesNo(.NcoaApplyMatches))
                        sb.AppendLine("NCOA_PURGE_NIXIES=" & BooleanToYesNo(.NcoaPurgeNixies))
                        sb.AppendLine("NCOA_PURGE_ESTATES=" & BooleanToYesNo(.NcoaEstatePurge))
                        sb.AppendLine("NCOA_RUN_CDL=" & BooleanToYesNo(.NcoaRunCDL))
                        sb.AppendLine("NCOA_PURGE_CDL=" & BooleanToYesNo(.NcoaPurgeCDL))
                        sb.AppendLine("NCOA_RUN_DNM=" & BooleanToYesNo(.NcoaRunCMA))
                        sb.AppendLine("NCOA_PURGE_DNM=" & BooleanToYesNo(.NcoaPurgeCMA))
                        sb.AppendLine("NCOA_DNM_MATCH=" & .NcoaCMAMatch)
                        sb.AppendLine("NCOA_RETURN_ALL=" & BooleanToYesNo(.NcoaReturnAll))
                        sb.AppendLine("NCOA_FIELDS_COMBINED=" & BooleanToYesNo(.NcoaFieldsCombined))
                        sb.AppendLine("NCOA_COMBINED_TEXT=" & .NcoaCombinedText)
                        sb.AppendLine("NCOA_FIRST_NAME=" & .NcoaFirstName)
                        sb.AppendLine("NCOA_MIDDLE_NAME=" & .NcoaMiddleName)
                        sb.AppendLine("NCOA_LAST_NAME=" & .NcoaLastName)
                        sb.AppendLine("NCOA_NAME_SUFFIX=" & .NcoaNameSuffix)
                        sb.AppendLine("NCOA_PRINT_TRANSACTION_REPORT=" & .NcoaPrintTransactionReport)
                        sb.AppendLine("NCOA_PRINT_PRINTER_NAME=" & .NcoaPrintPrinterName)
                        sb.AppendLine("NCOA_PRINT_BIN_NUMBER=" & .NcoaPrintBinNumber)
                        sb.AppendLine("NCOA_PRINT_TRANSACTION_FILENAME=" & .NcoaPrintTransactionFilename)
                        sb.AppendLine("NCOA_EXPORT_WHICH_EXPORT=" & .NcoaExportWhichExport)
                        sb.AppendLine("NCOA_EXPORT_NCOA_VALUES=" & BooleanToYesNo(.NcoaExportNCOAvalues))
                        sb.AppendLine("NCOA_EXPORT_ORIG_VALUES=" & BooleanToYesNo(.NcoaExportORIGvalues))
                        sb.AppendLine("NCOA_EXPORT_CORR_VALUES=" & BooleanToYesNo(.NcoaExportCORRvalues))
                        sb.AppendLine("NCOA_EXPORT_DNM_VALUES=" & BooleanToYesNo(.NcoaExportCMAvalues))
                        sb.AppendLine("NCOA_EXPORT_FILENAME=" & .NcoaExportFilename)
                        sb.AppendLine("NCOA_EXPORT_TYPE=" & .NcoaExportType)
                        sb.AppendLine("NCOA_EXPORT_HEADER_ROW=" & BooleanToYesNo(.NcoaExportHeaderRow))
                        sb.AppendLine("NCOA_EXPORT_QUOTES=" & BooleanToYesNo(.NcoaExportQuotes))
                        sb.AppendLine("NCOA_EXPORT_DELIMITER=" & .NcoaExportDelimiter)
                        sb.AppendLine("NCOA_ENDUSER=" & .NcoaEndUserCustomer)
                        ' The end-user customer's TOUSID is found by looking up the customer by
                        ' the name stored in NcoaEndUserCustomer.
                        Dim cusEndUser As Customer = New Customer()
                        cusEndUser.SetCustomerByCustomerName(.NcoaEndUserCustomer)
                        sb.AppendLine("NCOA_ENDUSER_TOUS=" & cusEndUser.TOUSID)
                        ' The service provider's TOUSID comes from a Customer constructed with 0,
                        ' not from a name lookup.
                        Dim cusVendor As Customer = New Customer(0)
                        sb.AppendLine("NCOA_SERVICEPROVIDER_TOUS=" & cusVendor.TOUSID)
                    Else
                        sb.AppendLine("NCOA_DO_NCOA=N")
                    End If

                End With
                sb.AppendLine()
                ' Sort
                sb.AppendLine("# Sortation Options")
                With JobFlow(j).caSortOptions
                    ' Set to True by RunSortCanadianPart only after an uncancelled sortation form,
                    ' and set to False by the extended export part.
                    If .doSortation Then
                        sb.AppendLine("SORT=Y")
                        sb.AppendLine("CA_VARIABLETHICKNESS=" & BooleanToYesNo(.variableThickness))
                        sb.AppendLine("SORT_ONLY_IF_95=" & BooleanToYesNo(.sortOnlyIf95Percent))
                        sb.AppendLine("MAIL_TYPE=" & .sortType)
                        sb.AppendLine("MACHINEABLE_LABELS_ONLY=" & BooleanToYesNo(.machineableLabelsOnly))
                        sb.AppendLine("MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS=" & .machineableLabelsOnlyNumberOfContainers)
                        sb.AppendLine("MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS=" & .machineableLabelsOnlyNumberOfPallets)
                        sb.AppendLine("MACHINEABLE_LABELS_ONLY_FILL_PAGE=" & BooleanToYesNo(.machineableLabelsOnlyContaiersFillPage))
                        sb.AppendLine("UNCODED_AS_MACHINEABLE=" & BooleanToYesNo(.uncodedAsMachineable))
                        ' Each of these pairs writes the same value under two keys: both weight
                        ' keys come from pieceWeight, and both thickness keys from pieceThickness.
                        sb.AppendLine("ENVELOPE_WEIGHT=" & .pieceWeight)
                        sb.AppendLine("PIECE_WEIGHT=" & .pieceWeight)
                        sb.AppendLine("ENVELOPE_THICKNESS=" & .pieceThickness)
                        sb.AppendLine("PIECE_THICKNESS=" & .pieceThickness)
                        sb.AppendLine("BUNDLE_MAX=" & .maxPerBundle)
                        sb.AppendLine("CONTAINER_MAX=" & .maxPerContainer)
                        sb.AppendLine("CONTAINER_TYPE=" & .containerType)
                        sb.AppendLine("MIN_CONTAINER_PER_PALLET_IN_PROV=" & .minContainerPerPalletInProv)
                        sb.AppendLine("MIN_CONTAINER_PER_PALLET_OUT_PROV=" & .minContainerPerPalletOutProv)
                        sb.AppendLine("BRICK_PILE_PIECES_PER_PALLET_MIN_IN_PROV=" & .minBrickPilePiecesPerPalletInProv)
                        sb.AppendLine("BRICK_PILE_PIECES_PER_PALLET_MIN_OUT_PROV=" & .minBrickPilePiecesPerPalletOutProv)
                        sb.AppendLine("BRICK_PILE_PIECES_PER_PALLET_MAX=" & .maxBrickPilePiecesPerPallet)
                        sb.AppendLine("MAIL_SIZE=" & .mailSize)
                        sb.AppendLine("MAIL_SIZE_RIGID=" & .mailSizeRigid)
                        sb.AppendLine("MONOPAL_TYPE=" & .monoPalType)
                        sb.AppendLine("PIECE_LENGTH=" & .pieceLength)
                        sb.AppendLine("PIECE_HEIGHT=" & .pieceHeight)
                        sb.AppendLine("OFFICE_OF_DEPOSIT=" & .officeOfDeposit)
                        sb.AppendLine("OFFICE_OF_DEPOSIT_PC=" & .officeOfDepositPC)
                        sb.AppendLine("OFFICE_OF_DEPOSIT_SITE_NUMBER=" & .officeOfDepositSiteNumber)
                        sb.AppendLine("PHANTOM=" & BooleanToYesNo(.phantomMail))
                        sb.AppendLine("USE_UNVERIFIED_OFFICE_OF_DEPOSIT=" & BooleanToYesNo(.useUnverifiedOfficeOfDeposit))
                        sb.AppendLine("TIME_COMMITTED=" & .timeCommitted)
                        sb.AppendLine("OEL_ON_FRONT_AND_END=" & BooleanToYesNo(.OELFrontAndEnd))
                        sb.AppendLine("PCT_MODE=" & BooleanToYesNo(.pctMode))
                        ' Translates the stored enum into the words the configuration expects:
                        ' FIRST, LAST or FIRST_AND_LAST.
                        Select Case .OELStarsPosition
                            Case CONTAINER_BAG_LABEL.FIRST_OELPOSITION
                                starsPositionString = "FIRST"
                            Case CONTAINER_BAG_LABEL.LAST_OELPOSITION
                                starsPositionString = "LAST"
                            Case CONTAINER_BAG_LABEL.BOTH_OELPOSITION
                                starsPositionString = "FIRST_AND_LAST"
                        End Select
                        sb.AppendLine("OEL_STARS_POSITION=" & starsPositionString)
                        sb.AppendLine("OEL_NUM_OF_STARS=" & .OELNumberOfStars)
                        sb.AppendLine("BUNDLE_BREAK_CHAR=" & .bundleBreakString)
                        sb.AppendLine("CONTAINER_BREAK_CHAR=" & .containerBreakString)
                        sb.AppendLine("PALLET_BREAK_CHAR=" & .palletBreakString)
                        sb.AppendLine("BREAK_IN_BAGBUN_COLUMN=" & BooleanToYesNo(.bagBunWithBreak))
                        sb.AppendLine("TAX_RATE=" & .taxRate)
                        sb.AppendLine("CA_CLIENT_INFORMATION=" & .customerCAClientInformation)
                        sb.AppendLine("CUSTOMER_REFERENCE=" & .customerReference)
                        ' From here on, Booleans are written through TrueOrFalse rather than
                        ' BooleanToYesNo. The two helpers are not interchangeable, because each
                        ' key is written in its own form.
                        sb.AppendLine("DO_BRICK_PILING=" & TrueOrFalse(.doBrickPile))
                        If .doBrickPile Then
                            sb.AppendLine("BRICKLEVEL3=" & TrueOrFalse(.level3))
                            sb.AppendLine("BRICKLEVEL4=" & TrueOrFalse(.level4))
                            sb.AppendLine("BRICKRESIDUE=" & TrueOrFalse(.residue))
                        End If
                        ' These Booleans are concatenated directly. VB turns them into True or
                        ' False, the same text TrueOrFalse produces.
                        sb.AppendLine("USE_RETIRED_PC=" & .retiredPC)
                        sb.AppendLine("SORT_UNCORRECTABLE=" & .includeUncorrectable)
                        sb.AppendLine("SORT_QUESTIONABLE=" & .includeQuestionable)
                        sb.AppendLine("SORT_UNCODED_AS_RESIDUE=" & .uncodedAsResidue)
                        sb.AppendLine("SPLIT_LARGE_BUNDLES=" & .splitLargeBundles)
                        ' The mailing plan file is written only for non-NDG sort types with a
                        ' mailing plan turned on; And evaluates both conditions.
                        If Not IsNDGSort(.sortType) And .doMailingPlan Then sb.AppendLine("MAILING_PLAN_FILE=" & .mailingPlanFile)

                    Else
                        sb.AppendLine("SORT=N")
                    End If
                End With

                ' Gender
                sb.AppendLine()
                With JobFlow(j).genderOption
                    sb.AppendLine("# Gender Options")
                    If .genderize Then
                        sb.AppendLine("GENDERIZE=Y")
                        sb.AppendLine("COLUMNTOGENDERIZE=" & .columntoGenderize)
                        sb.AppendLine("COLUMNUPDATEDWITHVALUE=" & .columnUpdatedWithValue)
                        sb.AppendLine("AllENGLISH=" & TrueOrFalse(.allEnglish))
                        sb.AppendLine("ALLFRENCH=" & TrueOrFalse(.allFrench))
                        sb.AppendLine("BASEDONADDRESS=" & .basedonAddress)
                        sb.AppendLine("ENGLISHMASCULIN=" & .englishMasculin)
                        sb.AppendLine("FRENCHMASCULIN=" & .frenchMasculin)
                        sb.AppendLine("ENGLISHFEMININE=" & .englishFeminine)
                        sb.AppendLine("FRENCHFEMININE=" & .frenchFeminine)
                        sb.AppendLine("ENGLISHANDROGYNOUS=" & .englishAndrogynous)
                        sb.AppendLine("FRENCHANDROGYNOUS=" & .frenchAndrogynous)
                        sb.AppendLine("ENGLISHNOMATCH=" & .englishNoMatch)
                        sb.AppendLine("FRENCHNOMATCH=" & .frenchNoMatch)
                    Else
                        sb.AppendLine("GENDERIZE=N")
                    End If
                End With

                ' Upper/lower
                sb.AppendLine()
                With JobFlow(j).fieldFormattingOption
                    sb.AppendLine("# Case Options")
                    If .doUpperLower Then
                        sb.AppendLine("UPPERLOWER=Y")
                        sb.AppendLine("ALLUPPERCASE=" & TrueOrFalse(.allUpperCase))
                        sb.AppendLine("ALLLOWERCASE=" & TrueOrFalse(.allLowerCase))
                        sb.AppendLine("CAPITALIZEFIRSTLETTER=" & TrueOrFalse(.capitalizeFirst))
                        sb.AppendLine("RULECAPITALIZATION=" & TrueOrFalse(.ruleCapitalization))
                        sb.AppendLine("CASEACRONYMS=" & TrueOrFalse(.caseAcronyms))
                        sb.AppendLine("SHORTENACRONYMS=" & TrueOrFalse(.shortenAcronyms))
                        sb.AppendLine("LENGTHENACRONYMS=" & TrueOrFalse(.lengthenAcronyms))
                        sb.AppendLine("SPACEPOSTALCODES=" & TrueOrFalse(.spacePostalCodes))
                        sb.AppendLine("ADDRESSCASINGRULES=" & TrueOrFalse(.addressCasingRules))
                        sb.AppendLine("UPPERLOWER_BUSINESS=" & TrueOrFalse(.upperLower_Business))
                        sb.AppendLine("UPPERLOWER_FRENCHCAPS=" & TrueOrFalse(.upperLower_FrenchCaps))
                        sb.AppendLine("REMOVE_ACCENTS=" & TrueOrFalse(.removeAccents))
                        sb.AppendLine("NUMBEROFFIELDSSELECTED=" & .numFieldsSelected)
                        ' One line per selected field, with the index appended to the key name,
                        ' for example UPPERLOWER_FIELD_NUMBER0 and UPPERLOWER_FIELD_NUMBER1.
                        ' NUMBEROFFIELDSSELECTED above comes from numFieldsSelected, not from this
                        ' list's Count.
                        For i As Integer = 0 To .fieldsSelected.Count - 1
                            sb.AppendLine("UPPERLOWER_FIELD_NUMBER" & i & "=" & .fieldsSelected(i))
                        Next
                    Else
                        sb.AppendLine("UPPERLOWER=N")
                    End If
                End With

                'Demographic / Graphic Analysis Report Options:
                sb.AppendLine()
                With JobFlow(j).demographicOption
                    sb.AppendLine("# Graphic Analysis Report Options")
                    If .demographic Then
                        sb.AppendLine("DEMOGRAPHIC=Y")
                        sb.AppendLine("DEMOGRAPHIC_FILE_NAME=" & .demoFileName)
                        For i As Integer = 0 To .demoFieldsIncluded.Count - 1
                            sb.AppendLine("DEMO_FIELD_NUMBER" & i & "=" & .demoFieldsIncluded(i))
                        Next
                    Else
                        sb.AppendLine("DEMOGRAPHIC=N")
                    End If
                End With

                sb.AppendLine()
                ' Each filter entry writes its own header and block, so the section repeats once
                ' per entry in filterOptionsList; an empty list writes nothing.
                For filterCounter As Integer = 0 To JobFlow(j).filterOptionsList.Count - 1
                    With JobFlow(j).filterOptionsList(filterCounter)
                        sb.AppendLine("# Filter Mailing Options")
                        If .doFilterMailing Then
                            ' An active filter is identified by its index. Example: two filters
                            ' with the second switched off give DOFILTERIZATION=0 followed by its
                            ' options, then DOFILTERIZATION=N.
                            sb.AppendLine("DOFILTERIZATION=" & filterCounter)
                            sb.AppendLine()
                            sb.AppendLine("FILTER_SEEDS=" & .filterSeeds)
                            sb.AppendLine("PROVINCEFIELDS=" & .provinceFields)
                            sb.AppendLine("CITIES FIELDS=" & .strCities)
                            sb.AppendLine("FSA FIELDS=" & .strFsa)
                            sb.AppendLine("HASSTAR=" & TrueOrFalse(.hasAStar))
                            sb.AppendLine("ADDTYPE_APARTMENT=" & TrueOrFalse(.addTypeApartment))
                            sb.AppendLine("ADDTYPE_GENERAL_DELIVERY=" & TrueOrFalse(.addTypeGeneralDelivery))
                            sb.AppendLine("ADDTYPE_GOVERNMENT=" & TrueOrFalse(.addTypeGovernment))
                            sb.AppendLine("ADDTYPE_LVR=" & TrueOrFalse(.addTypeLVR))
                            sb.AppendLine("ADDTYPE_RESIDENCE=" & TrueOrFalse(.addTypeResidence))
                            sb.AppendLine("ADDTYPE_RURAL_ROUTE=" & TrueOrFalse(.addTypeRuralRoute))
                            sb.AppendLine("ADDTYPE_PO_BOX=" & TrueOrFalse(.addTypePOBox))
                            sb.AppendLine("ADDTYPE_UNKNOWN=" & TrueOrFalse(.addTypeUnknown))
                            sb.AppendLine("EXPERT_FIELD=" & .expertField)
                            sb.AppendLine("EXPERT_OPERATOR=" & .expertOperator)
                            sb.AppendLine("EXPERT_TEXT=" & .expertText)
                            sb.AppendLine("RANDOM_TEXT=" & .random)
                            sb.AppendLine("TAB=" & TrueOrFalse(.tabChar))
                            sb.AppendLine("LINEFEED=" & TrueOrFalse(.lineFeedChar))
                            sb.AppendLine("FORMFEED=" & TrueOrFalse(.formFeedChar))
                            sb.AppendLine("CARRIAGERETURN=" & TrueOrFalse(.carriageReturnChar))
                            sb.AppendLine("WINDOWSNEWLINEFEED=" & TrueOrFalse(.windowsNewLineFeedChar))
                            sb.AppendLine("BLANKLINEADDRESS1=" & TrueOrFalse(.blankLineAddress1))
                            sb.AppendLine("BLANKLINEADDRESS2=" & TrueOrFalse(.blankLineAddress2))
                            sb.AppendLine("BLANKLINECITY=" & TrueOrFalse(.blankLineCity))
                            sb.AppendLine("BLANKLINEPROV=" & TrueOrFalse(.blankLineProv))
                            sb.AppendLine("BLANKLINEPOSTALCODE=" & TrueOrFalse(.blankLinePostalCode))
                        Else
                            sb.AppendLine("DOFILTERIZATION=N")
                        End If
                    End With
                Next
                sb.AppendLine()
                sb.AppendLine("#Email Validation options")
                With JobFlow(j).emailOption
                    sb.AppendLine("EMAIL_VALIDATION_DO=" & BooleanToYesNo(.DoEmailValidation))
                    ' Column names are wrapped in square brackets, for example Email becomes
                    ' [Email]. A null, empty or whitespace-only name is written as an empty value
                    ' rather than [].
                    sb.AppendLine("EMAIL_VALIDATION_EMAIL_COLUMN_NAME=" & If(String.IsNullOrWhiteSpace(.EmailColumnName), "", "[" & .EmailColumnName & "]"))
                    sb.AppendLine("EMAIL_VALIDATION_REPORT_FILE=" & .ReportFile)
                End With

                sb.AppendLine()
                sb.AppendLine("#Phone Validation options")
                With JobFlow(j).phoneOption
                    sb.AppendLine("PHONE_VALIDATION_DO=" & BooleanToYesNo(.DoPhoneValidation))
                    sb.AppendLine("PHONE_VALIDATION_PHONE_COLUMN_NAME=" & If(String.IsNullOrWhiteSpace(.PhoneColumnName), "", "[" & .PhoneColumnName & "]"))
                    sb.AppendLine("PHONE_VALIDATION_COUNTRY_COLUMN_NAME=" & If(String.IsNullOrWhiteSpace(.CountryColumnName), "", "[" & .CountryColumnName & "]"))
                    sb.AppendLine("PHONE_VALIDATION_REPORT_FILE=" & .ReportFile)
                End With

                sb.AppendLine()
                sb.AppendLine("#Customer Options")
                ' Each customer object writes its own configuration lines; the company passes
                ' False and mail-on-behalf passes True.
                sb.AppendLine(JobFlow(j).company.WriteConfigFileString(False))
                sb.AppendLine(JobFlow(j).mailOnBeHalf.WriteConfigFileString(True))
                sb.AppendLine()
                sb.AppendLine()

                ' Export
                With JobFlow(j).automationExportOption
                    sb.AppendLine("#Export Options")
                    ' DoExport controls only the three regular export lists. Extended export is
                    ' checked on its own below, so it can be written even when DoExport is False.
                    If .DoExport Then
                        For i As Integer = 0 To .RegularExport.Count - 1
                            sb.AppendLine("NORMAL_EXPORT=" & i)
                            sb.AppendLine(GetExportOptionsForAutomation(.RegularExport(i)))
                        Next
                        For i As Integer = 0 To .DupeExport.Count - 1
                            sb.AppendLine("DUPLICATE_EXPORT=" & i)
                            sb.AppendLine(GetExportOptionsForAutomation(.DupeExport(i)))
                        Next
                        For i As Integer = 0 To .CommonExport.Count - 1
                            sb.AppendLine("COMMON_RECORDS_EXPORT=" & i)
                            sb.AppendLine(GetExportOptionsForAutomation(.CommonExport(i)))
                        Next
                    End If
                    ' GetExtendedExportOptionsForAutomation is reached only when doExport is True,
                    ' so the EXT_EXPORT_DO_EXPORT line it writes is always True.
                    If .ExtendedExport.doExport Then
                        sb.AppendLine(GetExtendedExportOptionsForAutomation(.ExtendedExport))
                    End If
                End With
                'End of Extended Export Options:
                sb.AppendLine("")
                sb.AppendLine("")
                With JobFlow(j).dupeOption
                    sb.AppendLine("#Duplicate Options")
                    If .doDupe Then
                        ' This section writes True and False through TrueOrFalse, not Y and N.
                        sb.AppendLine("DO_DUPES=" & TrueOrFalse(True))
                        sb.AppendLine("DUPES_ADD1=" & TrueOrFalse(.checkAddress1))
                        sb.AppendLine("DUPES_ADD2=" & TrueOrFalse(.checkAddress2))
                        sb.AppendLine("DUPES_FNAME=" & TrueOrFalse(.checkFname))
                        sb.AppendLine("DUPES_LNAME=" & TrueOrFalse(.checkLname))
                        sb.AppendLine("DUPES_CITY=" & TrueOrFalse(.checkCity))
                        sb.AppendLine("DUPES_PC=" & TrueOrFalse(.checkPC))
                        sb.AppendLine("DUPES_PROV=" & TrueOrFalse(.checkProv))
                        sb.AppendLine("DUPES_NAME1=" & TrueOrFalse(.checkName1))
                        sb.AppendLine("DUPES_NAME2=" & TrueOrFalse(.checkName2))
                        sb.AppendLine("DUPES_NAME3=" & TrueOrFalse(.checkName3))
                        sb.AppendLine("DUPES_PERCENT_MATCH=" & .percentMatch)
                        sb.AppendLine("DUPES_PARTIAL_NAME=" & TrueOrFalse(.partialName))
                        sb.AppendLine("DUPES_IGNORE_RURAL=" & TrueOrFalse(.ignoreRural))
                        sb.AppendLine("DUPES_DELETE_DUPES=" & TrueOrFalse(.deleteDupes))
                        sb.AppendLine("DUPES_SAVE_DUPE_REPORT=" & .dupeReportFilename)
                        sb.AppendLine("DUPES_SAVE_COMMON_REPORT=" & .commonReportFilename)
                        sb.AppendLine("DUPES_EXPORT_DUPLICATES=" & TrueOrFalse(.exportDuplicate))
                        sb.AppendLine("DUPES_EXPORT_COMMON=" & TrueOrFalse(.exportCommon))
                        sb.AppendLine("DUPES_EXPORT_DUPES_ONLY=" & TrueOrFalse(.exportDupes))
                        sb.AppendLine("DUPES_EXPORT_DUPES_PLUS_ORIGINAL=" & TrueOrFalse(.exportDupesPlusOriginal))
                        sb.AppendLine("DUPES_SUBTRACT=" & TrueOrFalse(.subtract))
                        sb.AppendLine("DUPES_KILL_FILE=" & .killFile)
                        sb.AppendLine("DUPES_DO_CORRECTION=" & TrueOrFalse(.performPreCorrection))
                        sb.AppendLine("DUPES_DO_QUICK_DUPE=" & TrueOrFalse(.quickDupe))
                        sb.AppendLine("DUPES_BLANK_AS_DUPE=" & TrueOrFalse(.blankNamesAreDupes))
                        sb.AppendLine("#Dupe Priority Orders")

                        sb.AppendLine("DUPE_NO_FILES=" & .priorities.noFiles)
                        ' DUPE_NUM_FILES is always written with the array's Count, even when
                        ' noFiles suppresses the per-file lines below.
                        sb.AppendLine("DUPE_NUM_FILES=" & .priorities.dupeMergeFilePriorityArray.Count)
                        If Not .priorities.noFiles Then
                            For i As Integer = 0 To .priorities.dupeMergeFilePriorityArray.Count - 1
                                ' Priority entries are written as index;value, for example
                                ' DUPE_FILE_PRIORITY=0;<first entry>.
                                sb.AppendLine("DUPE_FILE_PRIORITY=" & i & ";" & .priorities.dupeMergeFilePriorityArray(i))
                            Next
                        End If
                        sb.AppendLine("DUPE_NO_LENGTH_FIELDS=" & .priorities.noLengthFields)
                        If Not .priorities.noLengthFields Then
                            For i As Integer = 0 To .priorities.lengthFields.Count - 1
                                sb.AppendLine("DUPE_LENGTH_FIELDS=" & i & ";" & .priorities.lengthFields(i))
                            Next
                        End If
                        For i As Integer = 0 To .priorities.priorityOrderArray.Count - 1
                            sb.AppendLine("DUPE_PRIORITY_ORDER=" & i & ";" & .priorities.priorityOrderArray(i))
                        Next
                        sb.AppendLine("DUPE_CORRECT_VALID=" & .priorities.correctValid)
                        sb.AppendLine("DUPE_FRENCH_ENGLISH=" & .priorities.frenchEnglish)
                        sb.AppendLine("DUPE_SEQUENTIAL_FIELD=" & .priorities.SequentialField)
                        sb.AppendLine("DUPE_SEQUENTIAL_ASCDESC=" & .priorities.SequentialAsceDesc)
                        sb.AppendLine("DUPE_SEQUENTIAL_COMPARE_TYPE=" & .priorities.SequenceTypeOfCompare)
                    Else
                        sb.AppendLine("DO_DUPES=" & TrueOrFalse(False))
                    End If
                End With
                With JobFlow(j).caSortOptions.printLabelsOptionCA
                    sb.AppendLine()
                    sb.AppendLine("#Labels Options")
                    sb.AppendLine()
                    sb.AppendLine("CONTAINER_BAG_PRINTER=" & .containerBagPrinter)
                    sb.AppendLine("CONTAINER_BAG_TRAY= " & .containerBagTray)
                    sb.AppendLine("CONTAINER_BAG_PDF=" & .containerBagPDF)
                    sb.AppendLine("BUNDLE_PRINTER=" & .bundleLabelsPrinter)
                    sb.AppendLine("BUNDLE_TRAY=" & .bundleLablesTray)
                    sb.AppendLine("BUNDLE_PDF=" & .bundleLablesPDF)
                    sb.AppendLine("MONOTAINER_PALLET_PRINTER=" & .monotainerPalletPrinter)
                    sb.AppendLine("MONOTAINER_PALLET_TRAY=" & .monotainerPalletTray)
                    sb.AppendLine("MONOTAINER_PALLET_PDF=" & .monotainerPalletPDF)
                    sb.AppendLine("PRINT_JOB_NAME=" & .containerPrintJobName)
                    sb.AppendLine()
                    sb.AppendLine("PRINT_BUNDLE_LABELS_STACKABLE=" & .printBundleLabelsStackable)
                    sb.AppendLine("PRINT_CONTAINER_LABELS_STACKABLE=" & .printContainerBagLabelsStackable)
                    sb.AppendLine("CONTAINER_BAG_LEGAL=" & .containerLabelsLegal)
                    sb.AppendLine("MONOTAINER_PALLET_PAPER_SIZE=" & .monotainerPalletPaperSize)

                    sb.AppendLine("SAVE_LABELS_TO=" & .saveLabelsPath)
                    sb.AppendLine("SAVE_LABELS_PREFIX=" & .saveLabelsPrefix)

                End With


                'Save ALL Files
                sb.AppendLine()
                sb.AppendLine("SAVE_FILE_CORRECTED=" & JobFlow(j).saveFileCorrect)
                sb.AppendLine("SAVE_FILE_SORTED=" & JobFlow(j).saveFileSort)
                sb.AppendLine("SAVE_FILE_COMPLETE=" & JobFlow(j).saveCompleteJob)

                With JobFlow(j).caSortOptions.PrintReportsOptionCA
                    sb.AppendLine()
                    sb.AppendLine("#Report Options")
                    sb.AppendLine()
                    ' Val turns an empty or non-numeric copy count into 0. When all six of these
                    ' counts are 0, both printer keys are written empty; the PDF statement copy
                    ' count is not part of this test. Example: a validation count of "2" with the
                    ' rest empty writes the printer name.
                    If Val(.reportValidationCopies) = 0 And Val(.reportUncorrectableCopies) = 0 _
                    And Val(.reportCorrectedCopies) = 0 And Val(.reportStatmentMailingCopies) = 0 _
                    And Val(.reportDeliveryCopies) = 0 And Val(.reportContainerCopies) = 0 Then
                        sb.AppendLine("PRINT_ALL_REPORTS_TO=")
                        sb.AppendLine("PRINT_REPORTS_TO_TRAY=")
                    Else
                        sb.AppendLine("PRINT_ALL_REPORTS_TO=" & .printReportsPrinter)
                    End If

                    sb.AppendLine("NUM_VALIDATION_REPORT_COPIES=" & .reportValidationCopies)
                    sb.AppendLine("NUM_UNCORRECTABLE_REPORT_COPIES=" & .reportUncorrectableCopies)
                    sb.AppendLine("NUM_CORRECTED_REPORT_COPIES=" & .reportCorrectedCopies)
                    sb.AppendLine("NUM_STATEMENT_OF_MAILING_COPIES=" & .reportStatmentMailingCopies)
                    sb.AppendLine("NUM_STATEMENT_OF_MAILING_PDF_COPIES=" & .reportStatementMailingCopiesPDF)
                    sb.AppendLine("NUM_DELIVERY_COPIES=" & .reportDeliveryCopies)
                    sb.AppendLine("NUM_REPORT_CONTAINER_COPIES=" & .reportContainerCopies)

                    sb.AppendLine("SAVE_VALIDATION_REPORT_TO_FILE=" & .saveReportValidation)
                    sb.AppendLine("SAVE_STATEMENT_OF_MAILING_TO_FILE=" & .saveReportStatmentMailing)
                    sb.AppendLine("SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE=" & .saveReportStatementMailingPDF)
                    sb.AppendLine("SAVE_DELIVERY_TO_FILE=" & .saveReportDelivery)
                    sb.AppendLine("SAVE_REPORT_CONTAINER_TO_FILE=" & .saveReportContainer)

                    sb.AppendLine("SAVE_REPORT_UNCORRECTABLE_TO_FILE=" & .saveUncorrectableReport)
                    sb.AppendLine("SAVE_REPORT_CORRECTED_TO_FILE=" & .saveCorrectedReport)
                    If Len(.saveReportsPath) > 0 Then
                        sb.AppendLine("SAVE_REPORTS_TO=" & .saveReportsPath)
                        sb.AppendLine("SAVE_REPORTS_PREFIX=" & .saveReportsPrefix)
                    End If
                    ' This line depends only on the printer name being non-empty, whatever the
                    ' copy counts are.
                    If Len(.printReportsPrinter) > 0 Then sb.AppendLine("PRINT_REPORTS_PRINTER=" & .printReportsPrinter)


                End With

                sb.AppendLine()
                ' Every job section carries the same fixed country value.
                sb.AppendLine("JOB_COUNTRY_IS=CA_DB")
                sb.AppendLine()
                ' Written only for a positive wlID; DoJobWizPart passes 0, so the JobWiz path
                ' never writes this line.
                If wlID > 0 Then
                    sb.AppendLine("DO_WL_ACCOUNTING=" & wlID.ToString)
                    sb.AppendLine()
                End If

                sb.AppendLine("END=" & j)
                sb.AppendLine()

            Next

            ' Written once after all job sections, outside the job loop.
            sb.AppendLine("KEEP_IADDRESS_OPEN=Y")
            Return sb.ToString
        Catch ex As Exception
            ' The partial text built so far is passed along with the exception. The returned
            ' string starts with ## so it cannot be read as a configuration key line.
            GenericException(ex, "IADD:2341")
            D.FileLog(D.LOG_FILE_GENERIC, ex, sb.ToString)
            Return "##" & Lt("Failed to generate iAddress config file.")
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Returns <c>True</c> if the value is <c>True</c>, <c>False</c> if the value is <c>False</c>
    ''' When read in Automation, the value will return <c>True</c> or <c>False</c> with the case as it is written here.
    ''' </summary>
    Public Function TrueOrFalse(ByRef value As Boolean) As String
        ' Returns exactly "True" or "False" with this casing, the same text VB produces when a
        ' Boolean is concatenated into a string.
        Return If(value, "True", "False")
    End Function


    ''' <summary>
    ''' Return the built export options to use for the export in the Automation Export
    ''' </summary>
    Private Function GetExportOptionsForAutomation(ByRef ExportOptions As ExportOptions) As String
        ' Builds the lines for one regular, duplicate or common-records export; the caller writes
        ' the NORMAL_EXPORT, DUPLICATE_EXPORT or COMMON_RECORDS_EXPORT index line before it.
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("EXPORT_FILE_NAME=" & ExportOptions.exportFile)
        sb.AppendLine("EXPORT_FILE_TYPE=" & ExportOptions.exportFileType)
        sb.AppendLine("EXPORT_UNCODED_ADDRESS_ONLY=" & TrueOrFalse(ExportOptions.exportUncodedAddress))
        sb.AppendLine("EXPORT_UNCORRECTED=" & TrueOrFalse(ExportOptions.exportUncorrectable))
        sb.AppendLine("# EXPORT_FOREIGN=True/False – Include ONLY the foreign records in the export.")
        sb.AppendLine("EXPORT_FOREIGN=" & TrueOrFalse(ExportOptions.exportForeign))
        sb.AppendLine("EXPORT_EXTRACONTROLFIELDS=" & TrueOrFalse(ExportOptions.exportExtraControlFields))
        sb.AppendLine("CA_EXPORT_CORRECTION_FIELDS=" & TrueOrFalse(ExportOptions.exportAddCorrectionFields))
        sb.AppendLine("ADD_ORIGINAL=" & TrueOrFalse(ExportOptions.exportAddOriginal))
        sb.AppendLine("EXPORT_ADD_ADDRESS_COMPONENTS=" & TrueOrFalse(ExportOptions.exportAddAddressComponents))
        sb.AppendLine("EXPORT_ADD_STATUS=" & TrueOrFalse(ExportOptions.exportAddStatus))
        sb.AppendLine("INCLUDE_ALL_FIELDS=" & TrueOrFalse(ExportOptions.exportIncludeAllFields))
        sb.AppendLine("LEADING_ZEROS=" & TrueOrFalse(ExportOptions.exportLeadingZeros))
        sb.AppendLine("ONLY_SORTED_RECORDS=" & TrueOrFalse(ExportOptions.exportOnlySortedRecords))
        sb.AppendLine("UNSORTED_RECORDS_AT_END=" & TrueOrFalse(ExportOptions.exportUnsortedAtEnd))
        sb.AppendLine("REVERSE_SORT_ORDER=" & TrueOrFalse(ExportOptions.exportReverseSortOrder))
        sb.AppendLine("CORRECTED_ADDRESS=" & TrueOrFalse(ExportOptions.exportCorrectedAddress))
        sb.AppendLine("VALID_ADDRESS=" & TrueOrFalse(ExportOptions.exportValidAddress))
        sb.AppendLine("ORIGINAL_ORDER=" & TrueOrFalse(ExportOptions.exportOriginalOrder))
        sb.AppendLine("EXPORT_COLUMN_HEADER=" & TrueOrFalse(ExportOptions.exportColumnHeader))
        ' The template and delimiter keys are left out entirely when empty, rather than being
        ' written with empty values.
        If ExportOptions.exportTemplate <> "" Then
            sb.AppendLine("EXPORT_TEMPLATE=" & ExportOptions.exportTemplate)
        End If
        If ExportOptions.exportSpecifyDelimiter <> "" Then
            sb.AppendLine("EXPORT_SPECIFY_DELIMITER=" & ExportOptions.exportSpecifyDelimiter)
        End If
        sb.AppendLine("EXPORT_SURROUND_WITH_QUOTES=" & TrueOrFalse(ExportOptions.exportSurroundWithQuotes))
        sb.AppendLine("EXPORT_CHARACTER_SET=" & ExportOptions.exportCharacterSet)
        ' The block ends with a blank line, and the caller's AppendLine adds one more line break
        ' after it.
        sb.AppendLine()

        Return sb.ToString
    End Function


    ''' <summary>
    ''' Return the built extended export options to use for the export in the Automation Export
    ''' </summary>
    Private Function GetExtendedExportOptionsForAutomation(ByRef ExportOptions As ExtendedExportOptions) As String
        ' Writes every extended export setting; only the field list needs any processing.
        Dim sb As New System.Text.StringBuilder
        Dim fieldstring As String = ""
        With ExportOptions
            Dim i As Integer
            ' Booleans here go through TrueOrFalse, so the values read True or False.
            sb.AppendLine("EXT_EXPORT_DO_EXPORT=" & TrueOrFalse(.doExport))
            sb.AppendLine("EXT_EXPORT_FILE_NAME=" & .fileName)
            sb.AppendLine("EXT_EXPORT_FILE_TYPE=" & .exportType)
            sb.AppendLine("EXT_EXPORT_SELECT_QR_CODE=" & TrueOrFalse(.selectQRcodes))
            sb.AppendLine("EXT_EXPORT_SELECT_QR_CODE_HIT=" & TrueOrFalse(.selectQRcodeHit))
            sb.AppendLine("EXT_EXPORT_SELECT_QR_CODE_MISS=" & TrueOrFalse(.selectQRcodeMiss))
            sb.AppendLine("EXT_EXPORT_SELECT_VALID=" & TrueOrFalse(.selectValid))
            sb.AppendLine("EXT_EXPORT_SELECT_CORRECTED=" & TrueOrFalse(.selectCorrected))
            sb.AppendLine("EXT_EXPORT_SELECT_UNCORRECTABLE=" & TrueOrFalse(.selectUncorrectable))
            sb.AppendLine("EXT_EXPORT_SELECT_FOREIGN=" & TrueOrFalse(.selectForeign))
            sb.AppendLine("EXT_EXPORT_SELECT_QUESTIONABLE=" & TrueOrFalse(.selectQuestionable))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_MATCHES=" & TrueOrFalse(.selectNCOAMatches))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_MATCHES_INDIVIDUAL=" & TrueOrFalse(.selectNCOAMatchesIndividual))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_MATCHES_BUSINESS=" & TrueOrFalse(.selectNCOAMatchesBusiness))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_MATCHES_FAMILY=" & TrueOrFalse(.selectNCOAMatchesFamily))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_NONMATCHES=" & TrueOrFalse(.selectNCOANonmatches))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_UNMATCHEABLES=" & TrueOrFalse(.selectNCOAUnmatcheables))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_NIXIES=" & TrueOrFalse(.selectNCOANixies))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_DNM=" & TrueOrFalse(.selectCMA))
            sb.AppendLine("EXT_EXPORT_SELECT_NCOA_CDL=" & TrueOrFalse(.selectCDL))
            sb.AppendLine("EXT_EXPORT_SELECT_SORTED=" & TrueOrFalse(.selectSorted))
            sb.AppendLine("EXT_EXPORT_SELECT_UNCODED=" & TrueOrFalse(.selectUncoded))
            sb.AppendLine("EXT_EXPORT_SELECT_UNCODED_CA_ONLY=" & TrueOrFalse(.selectUncodedCAOnly))
            sb.AppendLine("EXT_EXPORT_ORDER=" & .order)
            sb.AppendLine("EXT_EXPORT_ORDER_REVERSE_BUNDLES=" & TrueOrFalse(.orderReverseInBundles))
            sb.AppendLine("EXT_EXPORT_ORDER_BY_FIELD_ASCENDING=" & TrueOrFalse(.orderByField_Ascending))
            sb.AppendLine("EXT_EXPORT_ORDER_BY_FIELD_FIELD_NAME=" & .orderByField_FieldName)
            sb.AppendLine("EXT_EXPORT_UNCODED_AT_END=" & TrueOrFalse(.uncodedAtEnd))
            sb.AppendLine("EXT_EXPORT_INCLUDE_AUDIT_LOG=" & TrueOrFalse(.includeAuditLog))
            sb.AppendLine("EXT_EXPORT_TEXTFILE_ADD_QUOTES=" & TrueOrFalse(.txtFieldQuotes))
            sb.AppendLine("EXT_EXPORT_TEXTFILE_HEADERS=" & TrueOrFalse(.txtHeaders))
            sb.AppendLine("EXT_EXPORT_TEXTFILE_SPECIFY_DELIMITER=" & .txtSpecifyDelimiter)
            sb.AppendLine("EXT_EXPORT_TEXTFILE_ACCENT_DOS_MODE=" & TrueOrFalse(.accentModeDOS))
            sb.AppendLine("EXT_EXPORT_LISTORDER_LEADING_ZERO=" & TrueOrFalse(.listorderLeadingZeros))
            sb.AppendLine("EXT_EXPORT_ACCESS_APPEND=" & TrueOrFalse(.accessAppendTable))
            sb.AppendLine("EXT_EXPORT_ACCESS_APPEND_TABLENAME=" & .accessAppendTablename)
            sb.AppendLine("EXT_EXPORT_FIXEDLENGTH_TEMPLATE=" & .fixedLengthTemplate)
            sb.AppendLine("EXT_EXPORT_CHARACTER_SET=" & .characterSet)
            ' Every selected field is added with a leading comma, so the string always starts with
            ' one extra comma.
            For i = 0 To .selectedFields.Count - 1
                fieldstring &= "," & .selectedFields(i)
            Next
            ' Drops that first comma. Example: fields A and B build ",A,B", which becomes "A,B";
            ' an empty list stays empty and writes EXT_EXPORT_FIELDS= with no value.
            If Len(fieldstring) > 0 Then fieldstring = Mid(fieldstring, 2)
            sb.AppendLine("EXT_EXPORT_FIELDS=" & fieldstring)
        End With
        Return sb.ToString
    End Function


End Module
