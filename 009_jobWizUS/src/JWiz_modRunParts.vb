' Runs single parts of the US job wizard, either NCOA move update or US sortation, against a
' database the caller names, and turns the resulting job settings into automation configuration
' text. DoJobWizPart picks the part. Each runner opens the shared dbJobWiz connection through
' LoadDatabaseStuff, shows its form or wizard while globalRunningPart is raised, and closes the
' connection in a Finally block. The user's outcome comes back through globalJwizCancel and
' globalSpecialExit. The runner stores it in the current job's NcoaDoNcoa or DoSort flag and
' returns "0", "E2" or an "S" code. On success the field columns are reset to fixed names and
' GetAutomationInformation writes every JobFlow entry from 0 through JobNumber as key=value lines.
Imports System.Text

Module JWiz_modRunParts
  ''' <summary>
  ''' Runs one wizard part. When the part succeeds it returns the full automation configuration
  ''' text. Otherwise it returns the runner's status code ("E2" for a failure or cancel, "S" plus
  ''' the special-exit value) or the invalid-part text. "0" is never returned from here, because a
  ''' "0" from a runner is always replaced by the generated text.
  ''' </summary>
  Public Function DoJobWizPart(part As Short, ByRef ioptions As Input_Options, parentCentreLocation As Point) As String
    ' Result starts as the invalid-part text, so any part number other than 2 or 3 falls through
    ' the Select and is returned unchanged.
    Dim Result As String = Lt("Invalid part")
    ' Clears any cancel left from an earlier run. RunNcoaUSPart reads this flag after its form
    ' closes and does not reset it, so a stale True could otherwise turn the next NCOA run into
    ' "E2".
    globalJwizCancel = False

    ' Part 2 runs the NCOA form and part 3 runs the sortation wizard; each returns "0" only when
    ' the user finishes normally.
    Select Case part
      Case 2 : Result = RunNcoaUSPart(ioptions, parentCentreLocation)
      Case 3 : Result = RunUSSortPart(ioptions, parentCentreLocation)
    End Select
    ' Only on success are the column names of job 0 overwritten with fixed names before
    ' serialising. False selects normal output: the real input file, no certification cycle line
    ' and no default complete-job path.
    If Result = "0" Then
      LoadFieldOptions()
      Return GetAutomationInformation(False)
    Else : Return Result
    End If
  End Function
  ''' <summary>
  ''' Runs the NCOA form for the current job and records whether NCOA is to be done. If the database
  ''' cannot be loaded, "E2" is returned before the form is shown, and neither globalRunningPart nor
  ''' NcoaDoNcoa is changed.
  ''' </summary>
  Private Function RunNcoaUSPart(ByRef ioptions As Input_Options, parentCentreLocation As Point) As String
    If Not LoadDatabaseStuff(ioptions) Then Return "E2"

    Try
      ' Raised only for the life of the form and lowered in the Finally block, even when the form
      ' throws.
      globalRunningPart = True
      ' The cancel flag is read only after this Using block has ended and disposed the form, so
      ' its value at that point decides the outcome.
      Using NCOA As New FormNCOAUS(False)
        NCOA.DoPart(True, parentCentreLocation)
      End Using
    Finally
      '  Close Databases objects
      CloseDatabaseStuff()
      globalRunningPart = False
    End Try

    ' A cancel turns NCOA off for this job, so the generated text says NCOA_DO_NCOA=N; otherwise
    ' it says Y and lists all NCOA options. The cancel flag stays set here and is cleared by the
    ' next DoJobWizPart call.
    If globalJwizCancel Then
      JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa = False
      Return "E2"
    Else
      JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa = True
      Return "0"
    End If
  End Function
  ''' <summary>
  ''' Runs the US sortation wizard for the current job and records in USSortOptions.DoSort whether
  ''' sortation is wanted. Unlike the NCOA part, the database load sits inside the Try, so a load
  ''' failure still passes through the Finally block before "E2" reaches the caller.
  ''' </summary>
  Private Function RunUSSortPart(ByRef ioptions As Input_Options, parentCentreLocation As Point) As String
    Try

      '  open database objects
      If Not LoadDatabaseStuff(ioptions) Then
        ' On a load failure, sortation is switched off and the cancel flag cleared. The Finally
        ' block then closes dbJobWiz if one is still open and lowers globalRunningPart.
        JobFlow(JobNumber).USSortOptions.DoSort = False
        globalJwizCancel = False
        Return "E2"
      End If
      ' Defaults are applied after the database is loaded and before FormSortation is created, so
      ' the first form starts from them.
      JobFlow(JobNumber).USSortOptions.SetWizardDefaults()
      globalRunningPart = True

      '  start wizard by adding and starting first form
      Dim formUSSort As Form = New FormSortation(True)
      AddNextForm(formUSSort)
      ' Top-left corner that centres the wizard on the parent: the centre minus half the current
      ' form size, using integer division. Example: a centre of (800, 600) with a 640 x 480 form
      ' gives (480, 360); a width of 641 still gives 320 for the half.
      Dim PUCentreLocation As New Drawing.Point(parentCentreLocation.X - CurrentFormSize.Width \ 2,
        parentCentreLocation.Y - CurrentFormSize.Height \ 2)

      ' The outcome is read from globalSpecialExit and globalJwizCancel once this returns.
      StartJobWiz(PUCentreLocation)

    Finally

      '  Close Databases objects
      CloseDatabaseStuff()
      ' Runs on the early "E2" return and on exceptions as well, so the connection is closed and
      ' the running flag cleared on every path.
      globalRunningPart = False

    End Try


    ' A special exit takes precedence over a cancel. Sortation is turned off and "S" is prefixed
    ' to the exit value, so an exit value of X returns "SX". Neither global is cleared in this
    ' branch.
    If Not String.IsNullOrWhiteSpace(globalSpecialExit) Then
      JobFlow(JobNumber).USSortOptions.DoSort = False
      Return "S" & globalSpecialExit
    ElseIf globalJwizCancel Then
      ' On a cancel, sortation is turned off and the flag reset here so it does not carry into the
      ' next run.
      JobFlow(JobNumber).USSortOptions.DoSort = False
      globalJwizCancel = False
      Return "E2"
    Else
      ' On a normal finish, DoSort makes GetAutomationInformation write the full sortation section
      ' instead of the single SORT=N line.
      JobFlow(JobNumber).USSortOptions.DoSort = True
      Return "0"
    End If
  End Function
  ''' <summary>
  ''' Overwrites the column mapping of every file in JobFlow(0) with fixed column names, whatever
  ''' was mapped before. It always works on job 0, while the run functions write into
  ''' JobFlow(JobNumber).
  ''' </summary>
  Private Sub LoadFieldOptions()
    With JobFlow(0)
      For iJwizFile As Integer = 0 To .jfi.Count - 1


        ' SEPARATE_FIELDS makes GetAutomationInformation write CITY_COLUMN, STATE_COLUMN and
        ' ZIP_COLUMN from the names set below. US_AddressUrbanizationColumn is not set here, so
        ' whether ADD is written as ADD_COLUMN or as US_ADDRESS_URBANIZATION still depends on its
        ' existing value.
        .jfi(iJwizFile).cityStateZipFormat = "SEPARATE_FIELDS"
        .jfi(iJwizFile).add1Column = "ADD"
        .jfi(iJwizFile).add2Column = "ADD2"
        .jfi(iJwizFile).US_Urbanization = "URBANIZATION"
        .jfi(iJwizFile).cityColumn = "CITY"
        .jfi(iJwizFile).stateColumn = "STATE"
        .jfi(iJwizFile).zipCodeColumn = "ZIP"
        .jfi(iJwizFile).US_FirmName = "FIRM_NAME"
        .jfi(iJwizFile).US_ZipPlus4 = "ZIP_4"
        .jfi(iJwizFile).US_DeliveryPoint = "DELIVERY_POINT"
        .jfi(iJwizFile).US_CarrierRoute = "CARRIER_ROUTE"
      Next
    End With
  End Sub
  ''' <summary>
  ''' Copies the caller's input options into the current job and opens dbJobWiz on the named
  ''' database. Any failure returns False rather than throwing. Precondition: the current job has at
  ''' least one file, because the last file (numFiles - 1) receives the input file, type and table;
  ''' with numFiles = 0 the index is -1, the access throws and the result is False.
  ''' </summary>
  Private Function LoadDatabaseStuff(ByRef ioptions As Input_Options) As Boolean
    Try
      '  open database objects
      If String.IsNullOrWhiteSpace(ioptions.DatabaseName) OrElse
      String.IsNullOrWhiteSpace(ioptions.TableName) Then
        ' A database name and a table name are both required. A blank or whitespace-only value
        ' fails before any job state is changed.
        Return False
      End If
      ' Written before the database is opened, so if the open fails the job still holds the new
      ' input file and type even though False is returned.
      JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile = ioptions.DatabaseName
      JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = ioptions.InputFileType
      ' Any connection left from an earlier run is closed first, so only one dbJobWiz connection
      ' exists at a time.
      If dbJobWiz IsNot Nothing Then
        dbJobWiz.Close()
        dbJobWiz = Nothing
      End If
      ' Opened as an Access 2000 database in SHARE_EXCLUSIVE mode. It stays open until
      ' CloseDatabaseStuff, which both run functions call in their Finally blocks.
      dbJobWiz = New DBOLE(ioptions.DatabaseName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
      ' These fields are set only after the open succeeds. currentTableName, JOBNAME and
      ' CustomerName later appear as CURRENTABLENAME, JOB_NAME and CUSTOMERNAME; loadFile becomes
      ' INPUT_FILE in test output; MailingDate feeds MAILING_DATE and SORTATION_DATE.
      JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).currentTableName = ioptions.TableName
      JobFlow(JobNumber).selectedTable = ioptions.TableName
      JobFlow(JobNumber).loadFile = ioptions.LoadFile
      JobFlow(JobNumber).JOBNAME = ioptions.JobName
      JobFlow(JobNumber).company.CustomerName = ioptions.Company
      JobFlow(JobNumber).MailingDate = ioptions.JobDate
      Return True
    Catch ex As Exception
      ' Any exception, from the open or from a bad file index, is reported only as False, which
      ' both callers turn into "E2".
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Does nothing when no connection is open, so it can run in Finally blocks whether or not
  ''' LoadDatabaseStuff got as far as opening dbJobWiz.
  ''' </summary>
  Private Sub CloseDatabaseStuff()
    '  Close Databases objects

    If dbJobWiz IsNot Nothing Then
      dbJobWiz.Close()
      dbJobWiz = Nothing
    End If

  End Sub
  ''' <summary>
  ''' Writes every job from 0 through JobNumber as automation configuration text. A commented header
  ''' comes first. Each job then gets a START=n ... END=n block holding its file, correction, NCOA,
  ''' sortation, gender, case, filter, customer, validation, export, duplicate, label, save-file and
  ''' report settings, and a final keep-open line follows. isTest uses loadFile as the input, pins a
  ''' certification cycle and supplies a default complete-job file. On any exception it reports
  ''' through GenericException and returns an empty string instead of partial text.
  ''' </summary>
  Public Function GetAutomationInformation(ByRef isTest As Boolean) As String
    Dim sb As New StringBuilder(String.Empty)
    Try
      ' Lines starting with # are comments in the generated file; this header lists accepted
      ' values for several keys.
      sb.AppendLine("# This automation config file was generated by the iAddress US Job Wizard")
      sb.AppendLine()
      sb.AppendLine("#" & New String("'"c, 60))
      sb.AppendLine("#STANDARD_MAILING_DATE=YYYY-MM-DD")
      sb.AppendLine("#IS_HEADER_ROW=(Y,N)")
      sb.AppendLine("#CORRECT=(Y,N)")
      sb.AppendLine("#CITY_PROV_COLUMN=<fieldname> for City and Province in one field, ")
      sb.AppendLine("#  CITY_PROV_PC_COLUMN=<fieldname> for all in one field")
      sb.AppendLine("#LANGUAGE=(AUTOMATIC, ALL_ENGLISH, ALL_FRENCH, BY_PROVINCE)")
      sb.AppendLine("#SORT=(Y,N)")
      sb.AppendLine("#MAIL_TYPE=(INCENTIVE_HIGH,INCENTIVE_LOW,PUBLICATION_LCP,PUBLICATION_NDG,ADDRESSED_LCP,ADDRESSED_NDG,DIMENSIONAL,CATALOGUE,BOOK)")
      sb.AppendLine("#MAIL_SIZE=(SHORT,OVERSIZED)")
      sb.AppendLine("#CONTAINER_TYPE=(LETTERTAINER,FLAT_TUB,LARGE_MAILBAG,SMALL_MAILBAG)")
      sb.AppendLine("#DIMENSIONAL_SIZE=(SMALL,MEDIUM,LARGE)")
      sb.AppendLine("#MONOPAL_TYPE=(MONOTAINER,PALLET)")
      sb.AppendLine("#" & New String("'"c, 60))
      sb.AppendLine()
      ' The upper bound is inclusive, so JobNumber = 1 writes two blocks, START=0 and START=1.
      For iJob As Integer = 0 To JobNumber
        sb.AppendLine(New String("#"c, 50))
        sb.AppendLine("# Start of Job Number: " & iJob)
        sb.AppendLine("START=" & iJob)
        sb.AppendLine("JOB_NAME=" & JobFlow(iJob).JOBNAME)
        ' The mailing date here is always the literal NOW; the job's own MailingDate is written
        ' only in the sortation section.
        sb.AppendLine("STANDARD_MAILING_DATE=NOW")
        sb.AppendLine()
        sb.AppendLine()
        ' NUMFILES comes from numFiles, while the loop below runs over jfi.Count, so the number of
        ' FILE blocks follows the list and not this value.
        sb.AppendLine("NUMFILES=" & JobFlow(iJob).numFiles)
        For iFile As Integer = 0 To JobFlow(iJob).jfi.Count - 1
          sb.AppendLine("FILE=" & iFile)
          ' Test output points every file at the job's loadFile. Otherwise originalInputFile is
          ' used, with InputFile (set by LoadDatabaseStuff for the last file) as the fallback when
          ' it is empty or Nothing; Len returns 0 in both cases.
          If isTest Then
            sb.AppendLine("INPUT_FILE=" & JobFlow(iJob).loadFile)
          Else
            If Len(JobFlow(iJob).jfi(iFile).originalInputFile) > 0 Then
              sb.AppendLine("INPUT_FILE=" & JobFlow(iJob).jfi(iFile).originalInputFile)
            Else
              sb.AppendLine("INPUT_FILE=" & JobFlow(iJob).jfi(iFile).InputFile)
            End If
          End If
          sb.AppendLine("CURRENTABLENAME=" & JobFlow(iJob).jfi(iFile).currentTableName)
          ' Delimiter keys are written only for text input, chosen in order: tab, then
          ' fixed-length template, then an explicit delimiter, then a comma default. Example:
          ' tabDelimited False, no template and specifyDelimiter "|" give SPECIFY_DELIMITED=|.
          If JobFlow(iJob).jfi(iFile).inputFileType = "TXT" Then
            If JobFlow(iJob).jfi(iFile).tabDelimited Then
              sb.AppendLine("TAB_DELIMITED=Y")
            ElseIf JobFlow(iJob).jfi(iFile).fixedLengthTemplate <> "" Then
              sb.AppendLine("FIXED_LENGTH_TEMPLATE=" & JobFlow(iJob).jfi(iFile).fixedLengthTemplate)
            ElseIf JobFlow(iJob).jfi(iFile).specifyDelimiter <> "" Then
              sb.AppendLine("SPECIFY_DELIMITED=" & JobFlow(iJob).jfi(iFile).specifyDelimiter)
            Else
              sb.AppendLine("SPECIFY_DELIMITED=,")
            End If
            ' TEXT_DELIMITER is written for every TXT file, whichever delimiter branch was taken.
            sb.AppendLine("TEXT_DELIMITER=" & JobFlow(iJob).jfi(iFile).textDelimiter)
          End If
          sb.AppendLine()
          sb.AppendLine("# Field options")
          sb.AppendLine("IS_HEADER_ROW=" & BooleanToYesNo(JobFlow(iJob).jfi(iFile).isHeaderRow))
          ' With ONE_FIELD the address column goes out as US_ADDRESS_URBANIZATION, and no
          ' ADD_COLUMN or US_URBANIZATION line is written.
          If JobFlow(iJob).jfi(iFile).US_AddressUrbanizationColumn = "ONE_FIELD" Then
            sb.AppendLine("US_ADDRESS_URBANIZATION=" & JobFlow(iJob).jfi(iFile).add1Column)
          Else
            sb.AppendLine("ADD_COLUMN=" & JobFlow(iJob).jfi(iFile).add1Column)
            sb.AppendLine("US_URBANIZATION=" & JobFlow(iJob).jfi(iFile).US_Urbanization)
          End If
          sb.AppendLine("ADD2_COLUMN=" & JobFlow(iJob).jfi(iFile).add2Column)
          ' One of three column layouts is written. Any other cityStateZipFormat value writes no
          ' city, state or zip keys at all. For job 0 after LoadFieldOptions the format is
          ' SEPARATE_FIELDS.
          If JobFlow(iJob).jfi(iFile).cityStateZipFormat = "SEPARATE_FIELDS" Then
            sb.AppendLine("CITY_COLUMN=" & JobFlow(iJob).jfi(iFile).cityColumn)
            sb.AppendLine("STATE_COLUMN=" & JobFlow(iJob).jfi(iFile).stateColumn)
            sb.AppendLine("ZIP_COLUMN=" & JobFlow(iJob).jfi(iFile).zipCodeColumn)
          ElseIf JobFlow(iJob).jfi(iFile).cityStateZipFormat = "CITY_STATE" Then
            sb.AppendLine("CITY_STATE_COLUMN=" & JobFlow(iJob).jfi(iFile).cityStateColumn)
            sb.AppendLine("ZIP_COLUMN=" & JobFlow(iJob).jfi(iFile).zipCodeColumn)
          ElseIf JobFlow(iJob).jfi(iFile).cityStateZipFormat = "ONE_FIELD" Then
            sb.AppendLine("CITY_STATE_ZIP_COLUMN=" & JobFlow(iJob).jfi(iFile).cityStateZipColumn)
          End If
          sb.AppendLine("US_FIRM_NAME=" & JobFlow(iJob).jfi(iFile).US_FirmName)
          sb.AppendLine("US_FIRMCOUNT=" & JobFlow(iJob).jfi(iFile).US_FirmCount)
          sb.AppendLine("US_ZIP_PLUS_4=" & JobFlow(iJob).jfi(iFile).US_ZipPlus4)
          sb.AppendLine("US_DELIVERY_POINT=" & JobFlow(iJob).jfi(iFile).US_DeliveryPoint)
          sb.AppendLine("US_CARRIER_ROUTE=" & JobFlow(iJob).jfi(iFile).US_CarrierRoute)
          sb.AppendLine("FNAME_COLUMN=" & JobFlow(iJob).jfi(iFile).fNameColumn)
          sb.AppendLine("LNAME_COLUMN=" & JobFlow(iJob).jfi(iFile).lNameColumn)
          sb.AppendLine("NAME1_COLUMN=" & JobFlow(iJob).jfi(iFile).name1Column)
          sb.AppendLine("NAME2_COLUMN=" & JobFlow(iJob).jfi(iFile).name2Column)
          sb.AppendLine("NAME3_COLUMN=" & JobFlow(iJob).jfi(iFile).name3Column)
          sb.AppendLine("#END OF FILE " & iFile)
          sb.AppendLine()
        Next
        sb.AppendLine("# Correction Options")
        ' The correction options follow only when correction is on; otherwise the single line is
        ' CORRECT=N. LANGUAGE is fixed to ALL_ENGLISH.
        If JobFlow(iJob).usCorrectionOption.DoCorrection Then
          sb.AppendLine("CORRECT=Y")
          sb.AppendLine("UPPER_LOWER_CASE=" & BooleanToYesNo(JobFlow(iJob).usCorrectionOption.Upper_lower_case))
          sb.AppendLine("USE_PREFERRED_CITY_NAME=" & BooleanToYesNo(JobFlow(iJob).usCorrectionOption.Use_preferred_city_name))
          sb.AppendLine("LENGTHEN_ADDRESS=" & BooleanToYesNo(JobFlow(iJob).usCorrectionOption.Lengthen_address))
          sb.AppendLine("TWO_LINE_OUTPUT=" & BooleanToYesNo(JobFlow(iJob).usCorrectionOption.Two_line_output))
          sb.AppendLine("FORCE_ONE_LINE=" & BooleanToYesNo(JobFlow(iJob).usCorrectionOption.Force_one_line))
          sb.AppendLine("DO_WALK_SEQUENCE=" & BooleanToYesNo(JobFlow(iJob).usCorrectionOption.Do_walk_sequence))
          sb.AppendLine("LANGUAGE=ALL_ENGLISH")
        Else
          sb.AppendLine("CORRECT=N")
        End If
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("# NCOA options")
        ' When NCOA is on, the entry state, county and zip from USSortOptions are written here
        ' too. They are written again in the sortation section when sorting is on, so a job with
        ' both gets each of these keys twice.
        If JobFlow(iJob).moveUpdateOption.NcoaDoNcoa Then
          sb.AppendLine("NCOA_DO_NCOA=Y")
          sb.AppendLine("NCOA_APPLY_MATCHES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaApplyMatches))
          sb.AppendLine("NCOA_PURGE_NIXIES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaPurgeNixies))
          sb.AppendLine("NCOA_FIELDS_COMBINED=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaFieldsCombined))
          sb.AppendLine("NCOA_COMBINED_TEXT=" & JobFlow(iJob).moveUpdateOption.NcoaCombinedText)
          sb.AppendLine("NCOA_FIRST_NAME=" & JobFlow(iJob).moveUpdateOption.NcoaFirstName)
          sb.AppendLine("NCOA_MIDDLE_NAME=" & JobFlow(iJob).moveUpdateOption.NcoaMiddleName)
          sb.AppendLine("NCOA_LAST_NAME=" & JobFlow(iJob).moveUpdateOption.NcoaLastName)
          sb.AppendLine("NCOA_NAME_SUFFIX=" & JobFlow(iJob).moveUpdateOption.NcoaNameSuffix)
          sb.AppendLine("NCOA_COMPANY_NAME=" & JobFlow(iJob).moveUpdateOption.NcoaCompanyName)
          sb.AppendLine("NCOA_US_CUSTOMERNAME=" & JobFlow(iJob).moveUpdateOption.NcoaUSCustomerName)
          sb.AppendLine("NCOA_US_PAFID=" & JobFlow(iJob).moveUpdateOption.NcoaUSPAFID)
          sb.AppendLine("NCOA_REPORT_DATETIME=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaReportDateTime))
          sb.AppendLine("NCOA_RUN_CASS=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaRunCassFirst))
          sb.AppendLine("NCOA_MATCH_I=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaMatchIndividual))
          sb.AppendLine("NCOA_MATCH_F=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaMatchFamily))
          sb.AppendLine("NCOA_MATCH_B=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaMatchBusiness))
          sb.AppendLine("NCOA_PRINT_TRANSACTION_REPORT=" & JobFlow(iJob).moveUpdateOption.NcoaPrintTransactionReport)
          sb.AppendLine("NCOA_PRINT_PRINTER_NAME=" & JobFlow(iJob).moveUpdateOption.NcoaPrintPrinterName)
          sb.AppendLine("NCOA_PRINT_BIN_NUMBER=" & JobFlow(iJob).moveUpdateOption.NcoaPrintBinNumber)
          sb.AppendLine("NCOA_PRINT_TRANSACTION_FILENAME=" & JobFlow(iJob).moveUpdateOption.NcoaPrintTransactionFilename)
          sb.AppendLine("NCOA_EXPORT_WHICH_EXPORT=" & JobFlow(iJob).moveUpdateOption.NcoaExportWhichExport)
          sb.AppendLine("NCOA_EXPORT_NCOA_VALUES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaExportNCOAvalues))
          sb.AppendLine("NCOA_EXPORT_ORIG_VALUES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaExportORIGvalues))
          sb.AppendLine("NCOA_EXPORT_CORR_VALUES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaExportCORRvalues))
          sb.AppendLine("NCOA_EXPORT_CMA_VALUES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaExportCMAvalues))
          sb.AppendLine("NCOA_EXPORT_FILENAME=" & JobFlow(iJob).moveUpdateOption.NcoaExportFilename)
          sb.AppendLine("NCOA_EXPORT_TYPE=" & JobFlow(iJob).moveUpdateOption.NcoaExportType)
          sb.AppendLine("NCOA_EXPORT_HEADER_ROW=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaExportHeaderRow))
          sb.AppendLine("NCOA_EXPORT_QUOTES=" & BooleanToYesNo(JobFlow(iJob).moveUpdateOption.NcoaExportQuotes))
          sb.AppendLine("NCOA_EXPORT_DELIMITER=" & JobFlow(iJob).moveUpdateOption.NcoaExportDelimiter)
          sb.AppendLine("US_ENTRY_STATE = " & JobFlow(iJob).USSortOptions.OrigState)
          sb.AppendLine("US_ENTRY_COUNTY = " & JobFlow(iJob).USSortOptions.OrigCity)
          sb.AppendLine("US_DFT_ENTY_POINT_ZIP = " & JobFlow(iJob).USSortOptions.OrigZip)
        Else
          sb.AppendLine("NCOA_DO_NCOA=N")
        End If
        sb.AppendLine("# Sortation Options")
        ' The sortation section is written only when DoSort is set; otherwise only SORT=N appears.
        ' The off key is SORT, while the on keys are US_SORT and US_NEW_C_SORT.
        If JobFlow(iJob).USSortOptions.DoSort Then
          sb.AppendLine("US_SORT=Y")
          sb.AppendLine("US_NEW_C_SORT=Y")
          ' Only test output pins the sort certification cycle.
          If isTest Then sb.AppendLine("USE_SORT_CERTIFICATION_CYCLE=S2018")
          ' The one MailingDate serves as both the mailing date and the sortation date.
          sb.AppendLine("MAILING_DATE = " & JobFlow(iJob).MailingDate)
          sb.AppendLine("SORTATION_DATE = " & JobFlow(iJob).MailingDate)
          sb.AppendLine("US_POSTAGE_TYPE = " & JobFlow(iJob).USSortOptions.PostageType)
          sb.AppendLine("US_STAMP_PRICE = " & JobFlow(iJob).USSortOptions.StampPrice)
          sb.AppendLine("US_METER_SERIAL_NUMBER = " & JobFlow(iJob).USSortOptions.MeterSerialNumber)
          sb.AppendLine("US_CHARGEBACK_CODE = " & JobFlow(iJob).USSortOptions.ChargebackCode)
          sb.AppendLine("US_SIMPLE_COTRAYED = " & JobFlow(iJob).USSortOptions.SimpleCotrayed)
          sb.AppendLine("US_SIMPLE_CARRIERROUTE_AUTOMATION = " & JobFlow(iJob).USSortOptions.SimpleCarrierRouteAutomation)
          sb.AppendLine("US_SIMPLE_CARRIERROUTE_MACHINABLE = " & JobFlow(iJob).USSortOptions.SimpleCarrierRouteMachinable)
          sb.AppendLine("US_SIMPLE_CARRIERROUTE_NONMACHINABLE = " & JobFlow(iJob).USSortOptions.SimpleCarrierRouteNonMachinable)
          sb.AppendLine("US_CARRIERROUTE_SEQUENCE = " & JobFlow(iJob).USSortOptions.CarrierRouteSequence)
          sb.AppendLine("US_SIMPLE_AUTOMATION = " & JobFlow(iJob).USSortOptions.SimpleAutomation)
          sb.AppendLine("US_SIMPLE_PRESORT = " & JobFlow(iJob).USSortOptions.SimplePresort)
          sb.AppendLine("US_SIMPLE_MACHINABLE = " & JobFlow(iJob).USSortOptions.SimpleMachinable)
          sb.AppendLine("US_SIMPLE_NONMACHINABLE = " & JobFlow(iJob).USSortOptions.SimpleNonMachinable)
          sb.AppendLine("US_IN_COUNTY = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.UsInCounty))
          sb.AppendLine("US_ES_INSURANCE = " & JobFlow(iJob).USSortOptions.EsInsurance)
          sb.AppendLine("US_ES_SIGNATURECONFIRMATION = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.EsSignatureConfirmation))
          sb.AppendLine("US_ES_USPSTRACKING = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.EsUSPSTracking))
          ' Each party block gets its own key prefix, and the text returned for it is appended as
          ' it is.
          sb.AppendLine(JobFlow(iJob).USSortOptions.PermitHolder.WriteConfigFileUSString("US_PERMIT_HOLDER_"))
          sb.AppendLine(JobFlow(iJob).USSortOptions.MailingAgent.WriteConfigFileUSString("US_MAILING_AGENT_"))
          sb.AppendLine(JobFlow(iJob).USSortOptions.PreparedFor.WriteConfigFileUSString("US_PREPARED_FOR_"))
          sb.AppendLine("US_PIECE_WEIGHT = " & JobFlow(iJob).USSortOptions.PieceWeight)
          sb.AppendLine("US_PIECE_LENGTH = " & JobFlow(iJob).USSortOptions.PieceLength)
          sb.AppendLine("US_PIECE_HEIGHT = " & JobFlow(iJob).USSortOptions.PieceHeight)
          sb.AppendLine("US_PIECE_THICKNESS = " & JobFlow(iJob).USSortOptions.PieceThickness)
          sb.AppendLine("US_USEIMB = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.UseIMB))
          sb.AppendLine("US_USEWHICHIMB = " & JobFlow(iJob).USSortOptions.UseWhichIMB)
          sb.AppendLine("US_RA_TYPE = " & JobFlow(iJob).USSortOptions.PubRideAlong)
          sb.AppendLine("US_RA_PIECE_WEIGHT = " & JobFlow(iJob).USSortOptions.PubRAWeight)
          sb.AppendLine("US_RA_PIECE_LENGTH = " & JobFlow(iJob).USSortOptions.PubRALength)
          sb.AppendLine("US_RA_PIECE_HEIGHT = " & JobFlow(iJob).USSortOptions.PubRAHeight)
          sb.AppendLine("US_RA_PIECE_THICKNESS = " & JobFlow(iJob).USSortOptions.PubRAThickness)
          sb.AppendLine("US_ENTRY_STATE = " & JobFlow(iJob).USSortOptions.OrigState)
          sb.AppendLine("US_ENTRY_COUNTY = " & JobFlow(iJob).USSortOptions.OrigCity)
          sb.AppendLine("US_DFT_ENTY_POINT_ZIP = " & JobFlow(iJob).USSortOptions.OrigZip)
          sb.AppendLine("US_ENTRY_LOCALE = " & JobFlow(iJob).USSortOptions.OrigLocale)
          sb.AppendLine("US_DADC=" & JobFlow(iJob).USSortOptions.USDADC)
          sb.AppendLine("US_DSCF=" & JobFlow(iJob).USSortOptions.USDSCF)
          sb.AppendLine("US_DDU=" & JobFlow(iJob).USSortOptions.USDDU)
          sb.AppendLine("US_PUB_TITLE=" & JobFlow(iJob).USSortOptions.PubTitle)
          sb.AppendLine("US_PUB_NUMBER=" & JobFlow(iJob).USSortOptions.PubNumber)
          sb.AppendLine("US_PUB_OWNER=" & JobFlow(iJob).USSortOptions.PubOwner)
          sb.AppendLine("US_ED_CODE=" & JobFlow(iJob).USSortOptions.PubEditionCode)
          sb.AppendLine("US_ISSUE_DATE=" & JobFlow(iJob).USSortOptions.PubIssueDate)
          sb.AppendLine("US_SCIENCE_AND_AGRICULTURE = " & YtoYes(JobFlow(iJob).USSortOptions.ScienceOfAgriculture))
          sb.AppendLine("US_LIMITED_CIRCULATION = " & YtoYes(JobFlow(iJob).USSortOptions.LimitedCirculation))
          sb.AppendLine("US_PERIODICAL_NEWS = " & JobFlow(iJob).USSortOptions.News)
          sb.AppendLine("US_CLASSROOM = " & JobFlow(iJob).USSortOptions.Classroom)
          sb.AppendLine("US_PIECE_TYPE = " & JobFlow(iJob).USSortOptions.PieceType)
          sb.AppendLine("US_PARCEL_TYPE = " & JobFlow(iJob).USSortOptions.ParcelType)
          ' US_PROFIT is Y only when Profit_nonProfit equals Le("PROFIT") exactly; any other
          ' value, including empty, gives N.
          sb.AppendLine("US_PROFIT = " & If(JobFlow(iJob).USSortOptions.Profit_nonProfit = Le("PROFIT"), "Y", "N"))
          sb.AppendLine("US_NON_PROFIT_NUMBER = " & JobFlow(iJob).USSortOptions.NonProfitNumber)
          sb.AppendLine("US_MACHINE = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.Machinable))
          sb.AppendLine("US_PRESORT = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.Presorted))
          sb.AppendLine("US_COTRAYED = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.CoTraying))
          sb.AppendLine("US_COBUNDLED = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.SimpleCotrayed))
          sb.AppendLine("US_MERGED = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.Merged))
          sb.AppendLine("US_CITYSTATE = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.CityState))
          sb.AppendLine("US_FIVEPERCENT = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.FivePercent))
          sb.AppendLine("US_BUNDLESONPALLETS = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.BundlesOnPallets))
          sb.AppendLine("US_PALLETREALLOCATIONTOSCF = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.PalletReallocationToSCF))
          sb.AppendLine("US_PALLETREALLOCATIONTOADC = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.PalletReallocationToADC))
          sb.AppendLine("US_PALLETREALLOCATIONTOASFNDC = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.PalletReallocationToASFBMC))
          sb.AppendLine("US_FORCE_SORT_TYPE = " & JobFlow(iJob).USSortOptions.ForceSortType)
          sb.AppendLine("US_SURPRESS_OPTIONAL_3DG_PALLET = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.SuppressOptional3DGPallet))
          sb.AppendLine("US_MAKE_PALLETS = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.USMakePallets))
          sb.AppendLine("US_MAKE_FSF_PALLETS = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.MakeFSFPallets))
          sb.AppendLine("US_ADVERTISEMENT = " & JobFlow(iJob).USSortOptions.PercentAdvertising)
          sb.AppendLine("US_SUBSCRIBERFIELD = " & JobFlow(iJob).USSortOptions.SubscriberField)
          sb.AppendLine("US_SUBSCRIBERYES = " & JobFlow(iJob).USSortOptions.SubscriberYes)
          sb.AppendLine("US_SUBSCRIBERNO = " & JobFlow(iJob).USSortOptions.SubscriberNo)
          sb.AppendLine("US_CONTAINER_TYPE_CODE = " & JobFlow(iJob).USSortOptions.USContainerTypeCode)
          sb.AppendLine("US_NOMINPALLETMIN = " & JobFlow(iJob).USSortOptions.NoMinPalletMin)
          ' Always Y; it is not taken from USSortOptions.
          sb.AppendLine("US_CONVERTSMALLPALLETSTOSACKS = Y")
          ' Groups is indexed by container level, as the key names show: 0 bundle, 1 one-foot
          ' tray, 2 two-foot tray, 3 pallet. It must hold at least four entries, or this section
          ' throws and the whole result becomes an empty string.
          sb.AppendLine("US_PALLETMAXWEIGHT = " & JobFlow(iJob).USSortOptions.Groups(3).Max)
          sb.AppendLine("US_PALLETMAXLINEARFEET = " & JobFlow(iJob).USSortOptions.Groups(3).LinearFeet)
          sb.AppendLine("US_BUNDLEFSSMAXTHICKNESS = " & JobFlow(iJob).USSortOptions.BundleFSSMaxThickness)
          sb.AppendLine("US_BUNDLECRMAXTHICKNESS = " & JobFlow(iJob).USSortOptions.BundleCRMaxThickness)
          sb.AppendLine("US_BUNDLEOTHERMAXTHICKNESS = " & JobFlow(iJob).USSortOptions.BundleOtherMaxThickness)
          sb.AppendLine("US_TWO_FOOT_TRAY_MAX = " & JobFlow(iJob).USSortOptions.Groups(2).Max)
          sb.AppendLine("US_TWO_FOOT_TRAY_MIN = " & JobFlow(iJob).USSortOptions.Groups(2).Min)
          sb.AppendLine("US_ONE_FOOT_TRAY_MAX = " & JobFlow(iJob).USSortOptions.Groups(1).Max)
          sb.AppendLine("US_ONE_FOOT_TRAY_MIN = " & JobFlow(iJob).USSortOptions.Groups(1).Min)
          sb.AppendLine("US_MAX_BUNDLE_SIZE = " & JobFlow(iJob).USSortOptions.Groups(0).Max)
          sb.AppendLine("US_MIN_BUNDLE_SIZE = " & JobFlow(iJob).USSortOptions.Groups(0).Min)
          sb.AppendLine("US_FIRM_BUNDLE_MIN = " & JobFlow(iJob).USSortOptions.FirmBundleMin)
          sb.AppendLine("US_ALLOW_OVERFLOW = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.AllowOverFlow))
          sb.AppendLine("US_EMM_TRAY1 = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.EmmTray1))
          sb.AppendLine("US_EMM_TRAY2 = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.EmmTray2))
          sb.AppendLine("US_MAIL_CLASS = " & JobFlow(iJob).USSortOptions.MailClass)
          sb.AppendLine("US_UNCODED_AS_SINGLE_PIECE = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.UncodedAsSinglePiece))
          sb.AppendLine("US_CONTENT_MARKETING = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.ContentMarketing))
          sb.AppendLine("US_MAILSPLITS = " & JobFlow(iJob).USSortOptions.MailSplits)
          sb.AppendLine("US_FLATDOESNTQUALIFYMACHINABLE = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.FlatDoesntQualifyMachinable))
          sb.AppendLine("#Electronic Files")
          ' The save path and most electronic-file values come from mdo. The customer reference,
          ' the service type codes and the shipping-services flag come from USSortOptions.
          sb.AppendLine("US_ELECTRONIC_SAVEPATH = " & JobFlow(iJob).mdo.Path)
          sb.AppendLine("CUSTOMER_REFERENCE = " & JobFlow(iJob).USSortOptions.CustomerReferenceNumber)
          sb.AppendLine("US_SERVICE_TYPE_CODEF = " & JobFlow(iJob).USSortOptions.ServiceTypeCodeF)
          sb.AppendLine("US_SERVICE_TYPE_CODEB = " & JobFlow(iJob).USSortOptions.ServiceTypeCodeB)
          sb.AppendLine("US_ELECTRONIC_DOSSF = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.DoShippingServicesFile))
          sb.AppendLine("US_ELECTRONIC_INCLUDEPREPAREDFOR = " & BooleanToYesNo(JobFlow(iJob).mdo.IncludePreparedForMailerInformation))
          sb.AppendLine("US_ELECTRONIC_FOURTH_CUSTOMERNAME = " & JobFlow(iJob).mdo.FourthPartyCustomerName)
          sb.AppendLine("US_ELECTRONIC_FOURTH_MAILERID = " & JobFlow(iJob).mdo.FourthPartyMailerID)
          sb.AppendLine("US_ELECTRONIC_DO_CUSTOMS = " & BooleanToYesNo(JobFlow(iJob).mdo.DoInternationalCustoms))
          sb.AppendLine("US_ELECTRONIC_IMPORTERSREFERENCETYPE = " & JobFlow(iJob).mdo.ImportersReferenceType)
          sb.AppendLine("US_ELECTRONIC_IMPORTERSREFERENCE = " & JobFlow(iJob).mdo.ImportersReference)
          sb.AppendLine("US_ELECTRONIC_IMPORTERSTELEPHONENUMBER = " & JobFlow(iJob).mdo.ImportersTelephoneNumber)
          sb.AppendLine("US_ELECTRONIC_IMPORTERSFAXNUMBER = " & JobFlow(iJob).mdo.ImportersFaxNumber)
          sb.AppendLine("US_ELECTRONIC_IMPORTERSEMAILADDRESS = " & JobFlow(iJob).mdo.ImportersEmailAddress)
          sb.AppendLine("US_ELECTRONIC_TOTALPACKAGEVALUE = " & JobFlow(iJob).mdo.TotalPackageValue)
          sb.AppendLine("US_ELECTRONIC_DESCRIPTIONOFPACKAGE = " & JobFlow(iJob).mdo.DescriptionOfPackage)
          sb.AppendLine("US_ELECTRONIC_CONTENTCOMMENTS = " & JobFlow(iJob).mdo.ContentComments)
          sb.AppendLine("US_ELECTRONIC_PACKAGERESTRICTIONS = " & JobFlow(iJob).mdo.PackageRestrictions)
          sb.AppendLine("US_ELECTRONIC_PACKAGERESTRICTIONCOMMENTS = " & JobFlow(iJob).mdo.PackageRestrictionComments)
          sb.AppendLine("US_ELECTRONIC_CERTIFICATENUMBER = " & JobFlow(iJob).mdo.CertificateNumber)
          sb.AppendLine("US_ELECTRONIC_INVOICENUMBER = " & JobFlow(iJob).mdo.InvoiceNumber)
          sb.AppendLine("US_ELECTRONIC_PFC = " & JobFlow(iJob).mdo.PFC)
          sb.AppendLine("US_ELECTRONIC_SENDERCUSTOMSREFERENCENUMBER = " & JobFlow(iJob).mdo.SenderCustomsReferenceNumber)
          ' Runs from 0 through PackageContentSize() inclusive, so that value is used as the last
          ' index. Each item starts with PARCEL_CONTENT=index, followed by its four customs lines.
          For iContent As Integer = 0 To JobFlow(iJob).mdo.PackageContentSize()
            Dim content As ParcelContent = JobFlow(iJob).mdo.PackageContent(iContent)
            sb.AppendLine("PARCEL_CONTENT=" & iContent)
            sb.AppendLine("US_ELECTRONIC_ITEM_CUSTOMSCATEGORYARTICLE = " & content.CustomsCategoryArticle)
            sb.AppendLine("US_ELECTRONIC_ITEM_CUSTOMSDESCRIPTION = " & content.CustomsDescription)
            sb.AppendLine("US_ELECTRONIC_ITEM_VALUE = " & content.Value)
            sb.AppendLine("US_ELECTRONIC_ITEM_OUNCES = " & content.Ounces)
          Next
          ' The Mail.dat values come from mdo, except DoMailDat and the CAPS account number, which
          ' come from USSortOptions.
          sb.AppendLine("US_MAILDAT_DOMAILDAT = " & BooleanToYesNo(JobFlow(iJob).USSortOptions.DoMailDat))
          sb.AppendLine("US_MAILDAT_HDR_LICENSEDUSEREMAIL = " & JobFlow(iJob).mdo.HDR_LicensedUserEmail)
          sb.AppendLine("US_MAILDAT_HDR_LICENSEDUSERJOBNUMBER = " & JobFlow(iJob).mdo.HDR_LicensedUsersJobNumber)
          sb.AppendLine("US_MAILDAT_HDR_SEGMENTINGCRITERIA = " & JobFlow(iJob).mdo.HDR_SegmentingCriteria)
          sb.AppendLine("US_MAILDAT_HDR_ZAPAGENTCODE = " & JobFlow(iJob).mdo.HDR_ZapAgentCode)
          sb.AppendLine("US_MAILDAT_CPT_DESCRIPTION = " & JobFlow(iJob).mdo.CPT_Description)
          sb.AppendLine("US_MAILDAT_CSM_TRANSPORTATIONCARRIERID = " & JobFlow(iJob).mdo.CSM_TransportationCarrierID)
          sb.AppendLine("US_MAILDAT_MPA_PAYMENTMETHOD = " & JobFlow(iJob).mdo.MPA_PaymentMethod)
          sb.AppendLine("US_CAPS_ACCOUNT_NUMBER = " & JobFlow(iJob).USSortOptions.CAPSAccountNumber)
          sb.AppendLine("US_MAILDAT_MPU_DESCRIPTOR = " & JobFlow(iJob).mdo.MPU_Descriptor)
          sb.AppendLine("US_MAILDAT_PDR_MACHINEID = " & JobFlow(iJob).mdo.PDR_MachineID)
          sb.AppendLine("US_MAILDAT_TRANSACTIONID = " & JobFlow(iJob).mdo.TransactionID)
          sb.AppendLine("US_MAILDAT_SEG_DESCRIPTION = " & JobFlow(iJob).mdo.SEG_Description)
          sb.AppendLine("US_MAILDAT_SEG_FULLSERVICE = " & JobFlow(iJob).mdo.SEG_FullService)
          sb.AppendLine("US_MAILDAT_SEG_MOVEUPDATEMETHOD = " & JobFlow(iJob).mdo.SEG_MoveUpdateMethod)
          sb.AppendLine("US_MAILDAT_CSAAGREEMENTID = " & JobFlow(iJob).mdo.CSAAgreementID)
          sb.AppendLine("US_MAILDAT_DATSUBMISSIONDESCRIPTION = " & JobFlow(iJob).mdo.Dat_Submision_Description)
          sb.AppendLine("US_MAILDAT_DELSTATDATE = " & JobFlow(iJob).mdo.DelStatDate)
          sb.AppendLine("US_MAILDAT_FASTCONTENTID = " & JobFlow(iJob).mdo.FAST_ContentID)
          sb.AppendLine("US_MAILDAT_FASTSCHEDULERID = " & JobFlow(iJob).mdo.FAST_SchedulerID)
          sb.AppendLine("US_MAILDAT_MAILOWNERIDENTIFIER = " & JobFlow(iJob).mdo.Mail_Owner_Identifier)
          sb.AppendLine("US_MAILDAT_POSTAGEPAYMENTMETHOD = " & JobFlow(iJob).mdo.PostagePaymentMethod)
          sb.AppendLine("US_MAILDAT_TRUCKDISPATCHNUMBER = " & JobFlow(iJob).mdo.Truck_DispatchNumber)
          sb.AppendLine("US_MAILDAT_UNIQUECODE = " & JobFlow(iJob).mdo.UniqueCode)
        Else
          sb.AppendLine("SORT=N")
        End If
        sb.AppendLine()
        sb.AppendLine("# Gender Options")
        ' Gender options follow only when genderize is on, and their flags use TrueOrFalse text
        ' (True/False) rather than Y/N.
        If JobFlow(iJob).genderOption.genderize Then
          sb.AppendLine("GENDERIZE=Y")
          sb.AppendLine("COLUMNTOGENDERIZE=" & JobFlow(iJob).genderOption.columntoGenderize)
          sb.AppendLine("COLUMNUPDATEDWITHVALUE=" & JobFlow(iJob).genderOption.columnUpdatedWithValue)
          sb.AppendLine("AllENGLISH=" & TrueOrFalse(JobFlow(iJob).genderOption.allEnglish))
          sb.AppendLine("ALLFRENCH=" & TrueOrFalse(JobFlow(iJob).genderOption.allFrench))
          sb.AppendLine("BASEDONADDRESS=" & JobFlow(iJob).genderOption.basedonAddress)
          sb.AppendLine("ENGLISHMASCULIN=" & JobFlow(iJob).genderOption.englishMasculin)
          sb.AppendLine("FRENCHMASCULIN=" & JobFlow(iJob).genderOption.frenchMasculin)
          sb.AppendLine("ENGLISHFEMININE=" & JobFlow(iJob).genderOption.englishFeminine)
          sb.AppendLine("FRENCHFEMININE=" & JobFlow(iJob).genderOption.frenchFeminine)
          sb.AppendLine("ENGLISHANDROGYNOUS=" & JobFlow(iJob).genderOption.englishAndrogynous)
          sb.AppendLine("FRENCHANDROGYNOUS=" & JobFlow(iJob).genderOption.frenchAndrogynous)
          sb.AppendLine("ENGLISHNOMATCH=" & JobFlow(iJob).genderOption.englishNoMatch)
          sb.AppendLine("FRENCHNOMATCH=" & JobFlow(iJob).genderOption.frenchNoMatch)
        Else
          sb.AppendLine("GENDERIZE=N")
        End If
        sb.AppendLine()
        sb.AppendLine("# Case Options")
        If JobFlow(iJob).fieldFormattingOption.doUpperLower Then
          sb.AppendLine("UPPERLOWER=Y")
          sb.AppendLine("ALLUPPERCASE=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.allUpperCase))
          sb.AppendLine("ALLLOWERCASE=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.allLowerCase))
          sb.AppendLine("CAPITALIZEFIRSTLETTER=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.capitalizeFirst))
          sb.AppendLine("DOUBLECAPITALIZATION=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.ruleCapitalization))
          sb.AppendLine("CASEACRONYMS=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.caseAcronyms))
          sb.AppendLine("SHORTHENACRONYMS=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.shortenAcronyms))
          sb.AppendLine("LENGTHENACRONYMS=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.lengthenAcronyms))
          sb.AppendLine("ADDRESSCASINGRULES=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.addressCasingRules))
          sb.AppendLine("UPPERLOWER_BUSINESS=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.upperLower_Business))
          sb.AppendLine("UPPERLOWER_FRENCHCAPS=" & TrueOrFalse(JobFlow(iJob).fieldFormattingOption.upperLower_FrenchCaps))
          sb.AppendLine("NUMBEROFFIELDSSELECTED=" & JobFlow(iJob).fieldFormattingOption.numFieldsSelected)
          ' Blank entries are skipped but keep their index in the key. Example: fieldsSelected =
          ' {"NAME", "", "CITY"} writes FIELD NUMBER0=NAME and FIELD NUMBER2=CITY.
          ' NUMBEROFFIELDSSELECTED comes from numFieldsSelected, not from this loop.
          For iField As Integer = 0 To JobFlow(iJob).fieldFormattingOption.fieldsSelected.Count - 1
            If JobFlow(iJob).fieldFormattingOption.fieldsSelected(iField) <> "" Then
              sb.AppendLine("FIELD NUMBER" & iField & "=" & JobFlow(iJob).fieldFormattingOption.fieldsSelected(iField))
            End If
          Next
        Else
          sb.AppendLine("UPPERLOWER=N")
        End If
        sb.AppendLine()
        sb.AppendLine("# Filter Mailing Options")
        ' Only the first entry of filterOptionsList is written, whatever the list's length.
        If JobFlow(iJob).anyFilterOptions() Then
          sb.AppendLine("DOFILTERIZATION=Y")
          sb.AppendLine()
          sb.AppendLine("PROVINCEFIELDS=" & JobFlow(iJob).filterOptionsList(0).stateFields)
          sb.AppendLine("CITIES FIELDS=" & JobFlow(iJob).filterOptionsList(0).getCitiesForCfg())
          sb.AppendLine("FSA FIELDS=" & JobFlow(iJob).filterOptionsList(0).getFSAsForCfg())
          sb.AppendLine("HASSTAR=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).hasAStar))
          sb.AppendLine("ADDTYPE_APARTMENT=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypeApartment))
          sb.AppendLine("ADDTYPE_GENERAL_DELIVERY=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypeGeneralDelivery))
          sb.AppendLine("ADDTYPE_GOVERNMENT=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypeGovernment))
          sb.AppendLine("ADDTYPE_RESIDENCE=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypeResidence))
          sb.AppendLine("ADDTYPE_RURAL_ROUTE=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypeRuralRoute))
          sb.AppendLine("ADDTYPE_PO_BOX=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypePOBox))
          sb.AppendLine("ADDTYPE_UNKNOWN=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).addTypeUnknown))
          sb.AppendLine("EXPERT_FIELD=" & JobFlow(iJob).filterOptionsList(0).expertField)
          sb.AppendLine("EXPERT_OPERATOR=" & JobFlow(iJob).filterOptionsList(0).expertOperator)
          sb.AppendLine("EXPERT_TEXT=" & JobFlow(iJob).filterOptionsList(0).expertText)
          sb.AppendLine("RANDOM_TEXT=" & JobFlow(iJob).filterOptionsList(0).random)
          sb.AppendLine("TAB=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).tabChar))
          sb.AppendLine("LINEFEED=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).lineFeedChar))
          sb.AppendLine("FORMFEED=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).formFeedChar))
          sb.AppendLine("CARRIAGERETURN=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).carriageReturnChar))
          sb.AppendLine("WINDOWSNEWLINEFEED=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).windowsNewLineFeedChar))
          sb.AppendLine("BLANKLINEADDRESS1=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).blankLineAddress1))
          sb.AppendLine("BLANKLINEADDRESS2=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).blankLineAddress2))
          sb.AppendLine("BLANKLINECITY=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).blankLineCity))
          sb.AppendLine("BLANKLINEPROV=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).blankLineState))
          sb.AppendLine("BLANKLINEPOSTALCODE=" & TrueOrFalse(JobFlow(iJob).filterOptionsList(0).blankLineZipCode))
        Else
          sb.AppendLine("DOFILTERIZATION=N")
        End If
        sb.AppendLine()
        sb.AppendLine("#Customer Options")
        sb.AppendLine("CUSTOMERNAME=" & JobFlow(iJob).company.CustomerName)
        ' The settings database is opened read-only for each job and closed by Using at the end of
        ' that iteration. CUSTOMERNUMBER is the first USPS permit's number, or empty when
        ' GetUSPSPermit returns none; the permit list is fetched a second time to read it.
        Using settingsDb As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
          If JobFlow(iJob).company.GetUSPSPermit(settingsDb).Length > 0 Then
            sb.AppendLine("CUSTOMERNUMBER=" & JobFlow(iJob).company.GetUSPSPermit(settingsDb)(0).PermitNumber)
          Else
            sb.AppendLine("CUSTOMERNUMBER=")
          End If
        End Using
        sb.AppendLine("CUSTOMER_ADDRESS=" & JobFlow(iJob).company.Address)
        sb.AppendLine("CUSTOMER_CITY=" & JobFlow(iJob).company.City)
        sb.AppendLine("CUSTOMER_PROV_STATE=" & JobFlow(iJob).company.ProvState)
        sb.AppendLine("CUSTOMER_PC_ZIP=" & JobFlow(iJob).company.PCZip)
        sb.AppendLine("CUSTOMER_COUNTRY=" & JobFlow(iJob).company.Country)
        sb.AppendLine("CUSTOMER_TELEPHONE=" & JobFlow(iJob).company.Telephone)
        sb.AppendLine()
        sb.AppendLine("#Email Validation options")
        With JobFlow(iJob).emailOption
          sb.AppendLine("EMAIL_VALIDATION_DO=" & BooleanToYesNo(.DoEmailValidation))
          ' A non-blank column name is wrapped in square brackets, so Email becomes [Email]; a
          ' blank or Nothing name gives an empty value.
          sb.AppendLine("EMAIL_VALIDATION_EMAIL_COLUMN_NAME=" & If(String.IsNullOrWhiteSpace(.EmailColumnName), "", "[" & .EmailColumnName & "]"))
          sb.AppendLine("EMAIL_VALIDATION_REPORT_FILE=" & .ReportFile)
        End With
        sb.AppendLine()
        sb.AppendLine("#Phone Validation options")
        With JobFlow(iJob).phoneOption
          sb.AppendLine("PHONE_VALIDATION_DO=" & BooleanToYesNo(.DoPhoneValidation))
          ' Both phone columns follow the same bracket rule as the email column.
          sb.AppendLine("PHONE_VALIDATION_PHONE_COLUMN_NAME=" & If(String.IsNullOrWhiteSpace(.PhoneColumnName), "", "[" & .PhoneColumnName & "]"))
          sb.AppendLine("PHONE_VALIDATION_COUNTRY_COLUMN_NAME=" & If(String.IsNullOrWhiteSpace(.CountryColumnName), "", "[" & .CountryColumnName & "]"))
          sb.AppendLine("PHONE_VALIDATION_REPORT_FILE=" & .ReportFile)
        End With
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("#Export Options")
        ' Export entries are written only when DoExport is set. In each of the three lists,
        ' entries with a blank exportFile are skipped, but the written index is the entry's
        ' position in its list, so the indexes can have gaps. Example: RegularExport files at
        ' positions 0 and 2 write NORMAL_EXPORT=0 and NORMAL_EXPORT=2.
        If JobFlow(iJob).automationExportOption.DoExport Then
          For iExport As Integer = 0 To JobFlow(iJob).automationExportOption.RegularExport.Count - 1
            If Not String.IsNullOrWhiteSpace(JobFlow(iJob).automationExportOption.RegularExport(iExport).exportFile) Then
              sb.AppendLine("NORMAL_EXPORT=" & iExport.ToString())
              ' GetExportOptionsForAutomation already ends with a blank line, and AppendLine adds
              ' one more line break after it.
              sb.AppendLine(GetExportOptionsForAutomation(JobFlow(iJob).automationExportOption.RegularExport(iExport)))
            End If
          Next
          For iExport As Integer = 0 To JobFlow(iJob).automationExportOption.DupeExport.Count - 1
            If Not String.IsNullOrWhiteSpace(JobFlow(iJob).automationExportOption.DupeExport(iExport).exportFile) Then
              sb.AppendLine("DUPLICATE_EXPORT=" & iExport.ToString())
              sb.AppendLine(GetExportOptionsForAutomation(JobFlow(iJob).automationExportOption.DupeExport(iExport)))
            End If
          Next
          For iExport As Integer = 0 To JobFlow(iJob).automationExportOption.CommonExport.Count - 1
            If Not String.IsNullOrWhiteSpace(JobFlow(iJob).automationExportOption.CommonExport(iExport).exportFile) Then
              sb.AppendLine("COMMON_RECORDS_EXPORT=" & iExport.ToString())
              sb.AppendLine(GetExportOptionsForAutomation(JobFlow(iJob).automationExportOption.CommonExport(iExport)))
            End If
          Next
        End If
        ' US_RPT is written whether or not exports are enabled.
        sb.AppendLine("US_RPT=" & JobFlow(iJob).USExportRPTFile)
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("#Duplicate Options")
        ' DO_DUPES uses True/False text rather than Y/N. With duplicates off, only that one line
        ' of this section is written.
        If JobFlow(iJob).dupeOption.doDupe Then
          sb.AppendLine("DO_DUPES=" & TrueOrFalse(True))
          sb.AppendLine("DUPES_ADD1=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkAddress1))
          sb.AppendLine("DUPES_ADD2=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkAddress2))
          sb.AppendLine("DUPES_FNAME=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkFname))
          sb.AppendLine("DUPES_LNAME=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkLname))
          sb.AppendLine("DUPES_CITY=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkCity))
          sb.AppendLine("DUPES_PROV=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkProv))
          sb.AppendLine("DUPES_PC=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkPC))
          sb.AppendLine("DUPES_NAME1=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkName1))
          sb.AppendLine("DUPES_NAME2=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkName2))
          sb.AppendLine("DUPES_NAME3=" & TrueOrFalse(JobFlow(iJob).dupeOption.checkName3))
          sb.AppendLine("DUPES_PERCENT_MATCH=" & JobFlow(iJob).dupeOption.percentMatch)
          sb.AppendLine("DUPES_PARTIAL_NAME=" & TrueOrFalse(JobFlow(iJob).dupeOption.partialName))
          sb.AppendLine("DUPES_IGNORE_RURAL=" & TrueOrFalse(JobFlow(iJob).dupeOption.ignoreRural))
          sb.AppendLine("DUPES_DELETE_DUPES=" & TrueOrFalse(JobFlow(iJob).dupeOption.deleteDupes))
          sb.AppendLine("DUPES_SAVE_DUPE_REPORT=" & JobFlow(iJob).dupeOption.dupeReportFilename)
          sb.AppendLine("DUPES_SAVE_COMMON_REPORT=" & JobFlow(iJob).dupeOption.commonReportFilename)
          sb.AppendLine("DUPES_EXPORT_DUPLICATES=" & TrueOrFalse(JobFlow(iJob).dupeOption.exportDuplicate))
          sb.AppendLine("DUPES_EXPORT_COMMON=" & TrueOrFalse(JobFlow(iJob).dupeOption.exportCommon))
          sb.AppendLine("DUPES_EXPORT_DUPES=" & TrueOrFalse(JobFlow(iJob).dupeOption.exportDupes))
          sb.AppendLine("DUPES_EXPORT_DUPES_PLUS_ORIGINAL=" & TrueOrFalse(JobFlow(iJob).dupeOption.exportDupesPlusOriginal))
          sb.AppendLine("DUPES_SUBTRACT=" & TrueOrFalse(JobFlow(iJob).dupeOption.subtract))
          sb.AppendLine("DUPES_KILL_FILE=" & JobFlow(iJob).dupeOption.killFile)
          sb.AppendLine("DUPES_BLANK_AS_DUPE=" & TrueOrFalse(JobFlow(iJob).dupeOption.blankNamesAreDupes))
        Else
          sb.AppendLine("DO_DUPES=" & TrueOrFalse(False))
        End If
        sb.AppendLine()
        sb.AppendLine("#Labels Options")
        sb.AppendLine()
        ' With PrintAllLabels every label key is written. Otherwise each PDF is written only if it
        ' is set, and the tray size and margin keys go only with a container bag PDF.
        If JobFlow(iJob).printLabelsOptionUS.PrintAllLabels Then
          sb.AppendLine("PRINT_ALL_LABELS=TRUE")
          sb.AppendLine("CONTAINER_BAG_PDF=" & JobFlow(iJob).printLabelsOptionUS.ContainerBagPDF)
          sb.AppendLine("PALLET_PLACARD_PDF=" & JobFlow(iJob).printLabelsOptionUS.PalletPlacardPDF)
          sb.AppendLine("US_TRAY_LABEL_HEIGHT=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Label_Height)
          sb.AppendLine("US_TRAY_LABEL_WIDTH=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Label_Width)
          sb.AppendLine("US_TRAY_MARGIN_LEFT=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Margin_Left)
          sb.AppendLine("US_TRAY_MARGIN_TOP=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Margin_Top)
        Else
          sb.AppendLine("PRINT_ALL_LABELS=FALSE")
          If JobFlow(iJob).printLabelsOptionUS.PalletPlacardPDF <> "" Then
            sb.AppendLine("PALLET_PLACARD_PDF=" & JobFlow(iJob).printLabelsOptionUS.PalletPlacardPDF)
          End If
          If JobFlow(iJob).printLabelsOptionUS.ContainerBagPDF <> "" Then
            sb.AppendLine("CONTAINER_BAG_PDF=" & JobFlow(iJob).printLabelsOptionUS.ContainerBagPDF)
            sb.AppendLine("US_TRAY_LABEL_HEIGHT=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Label_Height)
            sb.AppendLine("US_TRAY_LABEL_WIDTH=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Label_Width)
            sb.AppendLine("US_TRAY_MARGIN_LEFT=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Margin_Left)
            sb.AppendLine("US_TRAY_MARGIN_TOP=" & JobFlow(iJob).printLabelsOptionUS.US_Tray_Margin_Top)
          End If
        End If
        sb.AppendLine()
        sb.AppendLine("SAVE_FILE_CORRECTED=" & JobFlow(iJob).saveFileCorrect)
        sb.AppendLine("SAVE_FILE_SORTED=" & JobFlow(iJob).saveFileSort)
        ' In test mode a blank or whitespace saveCompleteJob is replaced with output.pjf in the
        ' folder produced from loadFile by StripFileName and AddDirSep. Otherwise saveCompleteJob
        ' is written as it is, even when empty.
        If isTest And Trim(JobFlow(iJob).saveCompleteJob) = "" Then
          sb.AppendLine("SAVE_FILE_COMPLETE=" & AddDirSep(StripFileName(JobFlow(iJob).loadFile)) & "output.pjf")
        Else
          sb.AppendLine("SAVE_FILE_COMPLETE=" & JobFlow(iJob).saveCompleteJob)
        End If
        With JobFlow(iJob).printReportsOptionUS
          sb.AppendLine()
          sb.AppendLine("#Report Options")
          sb.AppendLine()
          sb.AppendLine("PRINT_ALL_REPORTS_TO=" & .printAllReportsTo)
          sb.AppendLine("DO_QUALIFICATION_REPORT=" & BooleanToYesNo(.DoQualificationReport))
          sb.AppendLine("NUM_QUALIFICATION_REPORT_COPIES=" & .QualificationReportCopies)
          sb.AppendLine("SAVE_QUALIFICATION_REPORT_TO_FILE=" & .QualificationReportSave)
          sb.AppendLine("DO_PRODUCTION_REPORT=" & BooleanToYesNo(.doProductionReport))
          sb.AppendLine("NUM_PRODUCTION_REPORT_COPIES=" & .ProductionReportCopies)
          sb.AppendLine("SAVE_PRODUCTION_REPORT_TO_FILE=" & .ProductionReportSave)
          sb.AppendLine("DO_MANIFEST_REPORT=" & BooleanToYesNo(.doManifestReport))
          sb.AppendLine("NUM_MANIFEST_REPORT_COPIES=" & .ManifestReportCopies)
          sb.AppendLine("SAVE_MANIFEST_REPORT_TO_FILE=" & .ManifestReportSave)
          sb.AppendLine("DO_STATEMENT_OF_MAILING=" & BooleanToYesNo(.doStatementMailingReport))
          sb.AppendLine("NUM_STATEMENT_OF_MAILING_COPIES=" & .StatementOfMailingReportCopies)
          sb.AppendLine("NUM_STATEMENT_OF_MAILING_PDF_COPIES=" & .StatementOfMailingReportCopiesPDF)
          sb.AppendLine("SAVE_STATEMENT_OF_MAILING_TO_FILE=" & .StatementOfMailingReportSave)
          sb.AppendLine("SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE=" & .StatementOfMailingReportSavePDF)
          sb.AppendLine("DO_POSTAGE_STATEMENTS=" & BooleanToYesNo(.doPostageStatements))
          sb.AppendLine("NUM_POSTAGE_STATEMENTS_COPIES=" & .PostageStatementCopies)
          sb.AppendLine("SAVE_POSTAGE_FAX=" & .PostageStatementSave)
          sb.AppendLine("DO_PERIODICAL_REPORT=" & BooleanToYesNo(.doPeriodicalReport))
          sb.AppendLine("NUM_PERIODICAL_REPORT_COPIES=" & .PeriodicalReportCopies)
          sb.AppendLine("SAVE_PERIODICAL_REPORTS=" & .PeriodicalReportSave)
          ' The four drop-ship keys appear only when doDropShipReport is on, and no DO_ key is
          ' written for that report.
          If .doDropShipReport Then
            sb.AppendLine("NUM_DROP_SHIP=" & .DropShipReportCopies)
            sb.AppendLine("SAVE_DROP_SHIP=" & .DropShipReportSave)
            sb.AppendLine("NUM_DROP_SHIP_EVALUATION=" & .DropShipEvaluationCopies)
            sb.AppendLine("SAVE_DROP_SHIP_EVALUATION=" & .DropShipEvaluationSave)
          End If
          sb.AppendLine("DO_VALIDATION_REPORT=" & BooleanToYesNo(.doValidationReport))
          sb.AppendLine("NUM_VALIDATION_REPORT_COPIES=" & .ValidationReportCopies)
          sb.AppendLine("SAVE_VALIDATION_REPORT_TO_FILE=" & .ValidationReportSave)
          sb.AppendLine("SAVE_VALIDATION_REPORT_TO_PDF_FILE=" & .ValidationReportPDFSave)
          sb.AppendLine("DO_CASS_3553=" & BooleanToYesNo(.doCass3553Report))
          sb.AppendLine("NUM_CASS_3553_COPIES=" & .Cass3553ReportCopies)
          sb.AppendLine("SAVE_CASS=" & .Cass3553ReportSave)
        End With
        ' Each job block is marked as a US database job before END closes it with its index.
        sb.AppendLine("JOB_COUNTRY_IS=US_DB")
        sb.AppendLine()
        sb.AppendLine("END=" & iJob)
        sb.AppendLine()
      Next
      ' Written once after all job blocks, not per job.
      sb.AppendLine("KEEP_IADDRESS_OPEN=Y")
      Return sb.ToString()
    Catch ex As Exception
      ' On failure the exception goes to GenericException with Le("IADD:2020") and the failure
      ' text, and execution falls through to the empty-string return. DoJobWizPart then passes
      ' that empty string on to its caller.
      GenericException(ex, Le("IADD:2020"), Lt("Failed to build automation information."))
    End Try
    Return String.Empty
  End Function
  ''' <summary>
  ''' Formats one export definition as key=value lines, with flags as True/False. The template and
  ''' delimiter lines are left out when empty, and the text always ends with a blank line.
  ''' ExportOptions is passed ByRef but only read.
  ''' </summary>
  Public Function GetExportOptionsForAutomation(ByRef ExportOptions As ExportOptions) As String
    Dim sb As New StringBuilder()
    With ExportOptions
      sb.AppendLine("EXPORT_FILE_NAME=" & .exportFile)
      sb.AppendLine("EXPORT_FILE_TYPE=" & .exportFileType)
      sb.AppendLine("EXPORT_UNCODED_ADDRESS_ONLY=" & TrueOrFalse(.exportUncodedAddress))
      sb.AppendLine("EXPORT_UNCORRECTED=" & TrueOrFalse(.exportUncorrectable))
      sb.AppendLine("EXPORT_FOREIGN=" & TrueOrFalse(.exportForeign))
      sb.AppendLine("EXPORT_EXTRACONTROLFIELDS=" & TrueOrFalse(.exportExtraControlFields))
      sb.AppendLine("ADD_ORIGINAL=" & TrueOrFalse(.exportAddOriginal))
      sb.AppendLine("EXPORT_ADD_ADDRESS_COMPONENTS=" & TrueOrFalse(.exportAddAddressComponents))
      sb.AppendLine("EXPORT_ADD_STATUS=" & TrueOrFalse(.exportAddStatus))
      sb.AppendLine("INCLUDE_ALL_FIELDS=" & TrueOrFalse(.exportIncludeAllFields))
      sb.AppendLine("LEADING_ZEROS=" & TrueOrFalse(.exportLeadingZeros))
      sb.AppendLine("ONLY_SORTED_RECORDS=" & TrueOrFalse(.exportOnlySortedRecords))
      sb.AppendLine("UNSORTED_RECORDS_AT_END=" & TrueOrFalse(.exportUnsortedAtEnd))
      sb.AppendLine("REVERSE_SORT_ORDER=" & TrueOrFalse(.exportReverseSortOrder))
      sb.AppendLine("CORRECTED_ADDRESS=" & TrueOrFalse(.exportCorrectedAddress))
      sb.AppendLine("VALID_ADDRESS=" & TrueOrFalse(.exportValidAddress))
      sb.AppendLine("ORIGINAL_ORDER=" & TrueOrFalse(.exportOriginalOrder))
      sb.AppendLine("EXPORT_COLUMN_HEADER=" & TrueOrFalse(.exportColumnHeader))
      sb.AppendLine("EXPORT_UNCODED_AMERICAN_ADDRESS=" & TrueOrFalse(.exportAmerican))
      If .exportTemplate <> "" Then sb.AppendLine("EXPORT_TEMPLATE=" & .exportTemplate)
      If .exportSpecifyDelimiter <> "" Then sb.AppendLine("EXPORT_SPECIFY_DELIMITER=" & .exportSpecifyDelimiter)
      sb.AppendLine("EXPORT_SURROUND_WITH_QUOTES=" & TrueOrFalse(.exportSurroundWithQuotes))
    End With
    sb.AppendLine()
    Return sb.ToString()
  End Function
  ''' <summary>
  ''' Builds the wizard title for a step number. For steps 1 to 3 the file count is added when the
  ''' current job has more than one file, so two files at step 3 give the Mapping Fields text
  ''' followed by (File 2). Steps outside 1 to 7 return only the wizard prefix.
  ''' </summary>
  Public Function HeaderStepText(currentStep As Short) As String
    Dim header As String = Lt("Job Wizard -") & Space(1)
    Dim fileText As String = String.Empty
    If JobFlow(JobNumber).jfi.Count > 1 Then
      fileText = Space(1) & Lt("(File") & Space(1) & CStr(JobFlow(JobNumber).jfi.Count) & Le(")")
    End If

    Select Case currentStep
      Case 1 : header = header & Lt("Select File") & fileText
      Case 2 : header = header & Lt("Job Information") & fileText
      Case 3 : header = header & Lt("Mapping Fields") & fileText
      Case 4 : header = header & Lt("Correction")
      Case 5 : header = header & Lt("NCOALink")
      Case 6 : header = header & Lt("Sort")
      Case 7 : header = header & Lt("Export")
    End Select
    Return header
  End Function

  ''' <summary>
  ''' The "True"/"False" text that GetAutomationInformation writes for a flag in the configuration.
  ''' </summary>
  Public Function TrueOrFalse(ByRef value As Boolean) As String
    Return If(value, "True", "False")
  End Function
End Module
