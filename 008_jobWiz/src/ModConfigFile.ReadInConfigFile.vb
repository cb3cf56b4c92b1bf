' ModConfigFile.ReadInConfigFile: the reader of the automation configuration, which the wizard writes
' (JWiz_modRunParts.GetAutomationInformation) and the program runs (Run_automation). It reads the
' writer's keys one for one, through the helpers SetAutomationDefaults, ResetExport, SetExport,
' ReadExtendedExportOptions and ReadSQLExportOptions, with only names that every ModConfigFile copy
' holds.
Option Strict Off
Option Explicit On

Partial Module ModConfigFile

    ''' <summary>
    ''' Fills JobFlow from the text of a configuration file: each job lies between START=n and
    ''' END=n, one KEY=value a line, # starts a comment. Unknown keys are skipped. False when the
    ''' text holds no job or a value cannot be read.
    ''' </summary>
    Public Function ReadInConfigFile(ByRef externalSettings As Settings, ByVal configText As String, ByRef keepOpen As Boolean) As Boolean
        ' index is the JobFlow slot of the job being read. The value -1 means no job is open: the
        ' check after the first Select then skips every key except KEEP_IADDRESS_OPEN and START,
        ' and END only has to put it back to -1 to close the job.
        Dim index As Integer = -1
        ' Cursor into the job's jfi list, set by the last FILE key. Per-file keys such as
        ' INPUT_FILE or CITY_COLUMN write through it. It starts at -1 and START puts it back to
        ' -1, so within each job a FILE key has to come before any per-file key.
        Dim fileIndex As Integer = -1
        ' Cursor into filterOptionsList. Each DOFILTERIZATION header moves it forward by one, and
        ' the filter keys write to the entry it points at. Like fileIndex it is -1 at the start of
        ' each job, so filter keys must follow a DOFILTERIZATION line.
        Dim filterIndex As Integer = -1
        ' Kind of export being collected, numbered as ResetExport and SetExport number it: 0
        ' regular, 1 duplicate, 2 common. The value -1 means no export is open, so the flush step
        ' stores nothing when END or a header comes with no export pending.
        Dim exportType As Integer = -1
        ' Holds the position that ResetExport parsed from the export header's value. It is passed
        ' on to SetExport together with the export type.
        Dim exportNum As Integer = 0
        ' The export being built. ResetExport sets it through its ByRef parameter, either to a
        ' clone of an entry already in the chosen list or to a new ExportOptions. The EXPORT_*
        ' keys then fill it, and SetExport adds a further clone of it to the job. Nothing means no
        ' header is open, so there is no object for an EXPORT_* key to write to.
        Dim currentExport As ExportOptions = Nothing
        ' Counts START lines, not finished jobs. The result only asks whether the count is above
        ' zero, so a job with no END still counts, and a START repeated for the same slot is
        ' counted twice.
        Dim jobsRead As Integer = 0
        ' Declared outside the Try so the Catch can still show the last key and value parsed,
        ' which belong to the line that failed.
        Dim key As String = "", value As String = ""

        ' Any exception raised while a line is handled ends the whole read. Settings already
        ' written to JobFlow before that point stay there, because nothing is undone.
        Try
            ' Both CR LF and bare LF line ends are accepted. Splitting with None keeps empty
            ' pieces, and the blank test below discards them. A stray CR left at the end of a
            ' piece is removed by the Trim.
            For Each rawLine As String In configText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                Dim line As String = rawLine.Trim
                ' Trimming comes before these tests, so indented comments and lines of only
                ' whitespace are skipped too. A # starts a comment only at the start of a line, so
                ' "KEY=a#b" keeps "a#b" as its value.
                If line = "" OrElse line.StartsWith("#") Then Continue For
                Dim eq As Integer = line.IndexOf("="c)
                ' IndexOf gives -1 when a line has no '=' and 0 when it starts with '='. Both
                ' cases have no key and are skipped. Only the first '=' splits the line, so a
                ' value may contain more; "EXPORT_FILE_NAME=a=b.txt" gives the value "a=b.txt".
                If eq <= 0 Then Continue For
                ' Keys are trimmed and upper-cased, so "start = 2" and "START=2" are the same key.
                ' Values are only trimmed and keep their case, so spaces around '=' never reach
                ' the stored value.
                key = line.Substring(0, eq).Trim.ToUpper
                value = line.Substring(eq + 1).Trim

                ' Two keys are handled before the open-job check. KEEP_IADDRESS_OPEN may appear
                ' anywhere, even outside a job, and START is the key that opens a job. Both end
                ' with Continue For, so neither reaches the job keys in the second Select.
                Select Case key
                    Case "KEEP_IADDRESS_OPEN"
                        ' keepOpen is ByRef, so the caller sees the last value read. It keeps the
                        ' caller's value when the text has no such key.
                        keepOpen = GetAnyBoolean(value)
                        Continue For
                    Case "START"
                        ' The value names the slot to fill; it is not a running count. "START=3"
                        ' fills slot 3 whether or not slots 0 to 2 were read.
                        index = GetAnyInteger(value)
                        ' SetAutomationDefaults builds a fresh JobFlowClass for the slot, so this
                        ' call must come before any key of the job is applied. A second START with
                        ' the same number wipes out everything the first job set.
                        SetAutomationDefaults(index)
                        ' The job is marked active as soon as it starts. END does not change this
                        ' flag, so a job whose END is missing is still active.
                        JobFlow(index).Active = True
                        fileIndex = -1
                        filterIndex = -1
                        exportType = -1
                        ' The per-job cursors are reset so that nothing from the previous job
                        ' carries over. If an earlier job had no END, its open export is dropped
                        ' here without reaching SetExport, because only END or a new header stores
                        ' an export.
                        currentExport = Nothing
                        ' Counted at START, before any key of the job is checked. A job that later
                        ' fails still adds one here, but the Catch returns False before the count
                        ' is used.
                        jobsRead += 1
                        Continue For
                End Select
                ' Keys outside a START..END block are ignored, and so are stray END lines and
                ' export headers found there.
                If index < 0 Then Continue For

                ' An export's keys follow its header; the next header or the end of the job stores it.
                If key = "END" Or key = "NORMAL_EXPORT" Or key = "DUPLICATE_EXPORT" Or key = "COMMON_RECORDS_EXPORT" Then
                    ' An export is stored when the next boundary arrives: another export header,
                    ' or END. SetExport skips it if its file name is blank, so a header with no
                    ' EXPORT_FILE_NAME leaves no entry. For example, NORMAL_EXPORT, then
                    ' EXPORT_FILE_NAME=a.csv, then DUPLICATE_EXPORT stores a.csv in the regular
                    ' list when the DUPLICATE_EXPORT line is read.
                    If exportType >= 0 Then SetExport(index, exportType, exportNum, currentExport)
                    exportType = -1
                    ' Clearing the export here means a key such as EXPORT_FILE_NAME after END, or
                    ' after a header that failed, has no export object to write to.
                    currentExport = Nothing
                End If

                Select Case key
                    Case "END"
                        ' END's own value is never compared with the START number, so "END=9" also
                        ' closes a job opened by "START=1".
                        index = -1
                    Case "NORMAL_EXPORT", "DUPLICATE_EXPORT", "COMMON_RECORDS_EXPORT"
                        ' Turns the header into the numbers that ResetExport and SetExport share:
                        ' NORMAL_EXPORT 0, DUPLICATE_EXPORT 1, COMMON_RECORDS_EXPORT 2.
                        exportType = If(key = "NORMAL_EXPORT", 0, If(key = "DUPLICATE_EXPORT", 1, 2))
                        ' The header's value picks an entry already in the chosen list to use as a
                        ' template. ResetExport clones that entry when the position exists, starts
                        ' from a new ExportOptions when it does not, and sets the step's DoExport.
                        ' Because SetExport adds to the same lists, a second "NORMAL_EXPORT=0"
                        ' read after the first export was stored starts as a copy of it, and only
                        ' the keys after it change the copy.
                        exportNum = ResetExport(currentExport, index, exportType, value, 0)
                    Case "STANDARD_MAILING_DATE"
                        ' NOW in any case, or an empty value, takes the current time. Any other
                        ' value must be year, month and day in exactly the "yyyy-MM-dd" form under
                        ' the invariant culture. Another layout throws, and the Catch makes the
                        ' whole read return False.
                        If UCase(value) = "NOW" Or value = "" Then
                            JobFlow(index).MailingDate = Now
                        Else
                            ' MAILING_DATE further down writes the same field through GetAnyDate,
                            ' so if both keys are present the later line wins.
                            JobFlow(index).MailingDate = Date.ParseExact(value, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                        End If
                    ' Each SEED_RECORD line adds one entry, in file order. Repeated values are
                    ' kept.
                    Case "SEED_RECORD" : JobFlow(index).seedRecords.Add(value)
                    Case "FILE"
                        ' FILE moves the per-file cursor. Keys that follow it fill this entry
                        ' until the next FILE line or the end of the job.
                        fileIndex = GetAnyInteger(value)
                        ' The list is padded with new InputFileOptions until fileIndex is a valid
                        ' position. An empty list and "FILE=2" give three entries, 0 to 2;
                        ' "FILE=0" adds nothing to a list that already has one entry. Position 0
                        ' is the job's input file, FILES.INPUT_FILE.
                        While JobFlow(index).jfi.Count <= fileIndex
                            JobFlow(index).jfi.Add(New InputFileOptions)
                        End While
                    ' This key and the other per-file keys write to the entry chosen by the last
                    ' FILE key, so FILE has to come first within the job.
                    Case "INPUT_FILE" : JobFlow(index).jfi(fileIndex).InputFile = value
                    Case "TAB_DELIMITED"
                        ' Each of the three text-layout keys also marks the file as TXT. Any one
                        ' of them is enough to switch the input type, and its value plays no part
                        ' in that.
                        JobFlow(index).jfi(fileIndex).inputFileType = "TXT"
                        JobFlow(index).jfi(fileIndex).tabDelimited = GetAnyBoolean(value)
                    Case "FIXED_LENGTH_TEMPLATE"
                        JobFlow(index).jfi(fileIndex).inputFileType = "TXT"
                        JobFlow(index).jfi(fileIndex).fixedLengthTemplate = value
                    Case "SPECIFY_DELIMITED"
                        JobFlow(index).jfi(fileIndex).inputFileType = "TXT"
                        JobFlow(index).jfi(fileIndex).specifyDelimiter = value
                    Case "TEXT_DELIMITER" : JobFlow(index).jfi(fileIndex).textDelimiter = value
                    ' The language keys use the last entry of jfi, not fileIndex, and the two
                    ' differ when FILE went back to a lower number. After FILE=2 and then FILE=0,
                    ' LANGUAGE_FIELD fills entry 2 while LANG_COLUMN fills entry 0, and both write
                    ' LanguageField. With an empty list, Count - 1 is -1 and there is no entry to
                    ' write to.
                    Case "LANGUAGE_FIELD" : JobFlow(index).jfi(JobFlow(index).jfi.Count - 1).LanguageField = value
                    Case "ENGLISH_SYMBOL" : JobFlow(index).jfi(JobFlow(index).jfi.Count - 1).englishSymbol = value
                    Case "FRENCH_SYMBOL" : JobFlow(index).jfi(JobFlow(index).jfi.Count - 1).frenchSymbol = value
                    Case "CORRECT"
                        ' One key drives both the Canadian and the US correction step.
                        ' UPPER_LOWER_CASE, TWO_LINE_OUTPUT and FORCE_ONE_LINE below do the same
                        ' for their own fields.
                        JobFlow(index).caCorrectionOption.DoCorrection = GetAnyBoolean(value)
                        JobFlow(index).usCorrectionOption.DoCorrection = GetAnyBoolean(value)
                    Case "GEO_DO_GEOCODE" : JobFlow(index).geocodingOption.geoDoGeocode = GetAnyBoolean(value)
                    Case "SORT" : JobFlow(index).caSortOptions.doSortation = GetAnyBoolean(value)
                    Case "OEL_STARS_POSITION"
                        ' The text is matched in any case and turned into the CONTAINER_BAG_LABEL
                        ' codes: FIRST 4001, LAST 4002, FIRST_AND_LAST 4003. Any other text leaves
                        ' the position as SetAutomationDefaults set it.
                        Select Case UCase(value)
                            Case "FIRST" : JobFlow(index).caSortOptions.OELStarsPosition = 4001
                            Case "LAST" : JobFlow(index).caSortOptions.OELStarsPosition = 4002
                            Case "FIRST_AND_LAST" : JobFlow(index).caSortOptions.OELStarsPosition = 4003
                        End Select
                    Case "GENDERIZE" : JobFlow(index).genderOption.genderize = GetAnyBoolean(value)
                    Case "UPPERLOWER" : JobFlow(index).fieldFormattingOption.doUpperLower = GetAnyBoolean(value)
                    Case "DEMOGRAPHIC" : JobFlow(index).demographicOption.demographic = GetAnyBoolean(value)
                    Case "DOFILTERIZATION"
                        ' One header per entry of the filter list, in order; N marks an entry that is off.
                        filterIndex += 1
                        ' As with FILE, the list is padded until filterIndex exists. The first
                        ' header in a job uses position 0.
                        While JobFlow(index).filterOptionsList.Count <= filterIndex
                            JobFlow(index).filterOptionsList.Add(New FilterOptions)
                        End While
                        ' Only N, in either case, turns the entry off. Y, blank or any other text
                        ' turns it on. Headers Y, N, Y make entries 0, 1 and 2 on, off and on.
                        JobFlow(index).filterOptionsList(filterIndex).doFilterMailing = (UCase(value) <> "N")
                    ' Trim strips every leading and trailing bracket, so "[Email]" and "[[Email]]"
                    ' both give "Email". Brackets inside the name stay, and the two phone keys
                    ' below do the same.
                    Case "EMAIL_VALIDATION_EMAIL_COLUMN_NAME" : JobFlow(index).emailOption.EmailColumnName = value.Trim("["c, "]"c)
                    Case "PHONE_VALIDATION_PHONE_COLUMN_NAME" : JobFlow(index).phoneOption.PhoneColumnName = value.Trim("["c, "]"c)
                    Case "PHONE_VALIDATION_COUNTRY_COLUMN_NAME" : JobFlow(index).phoneOption.CountryColumnName = value.Trim("["c, "]"c)
                    Case "DO_DUPES" : JobFlow(index).dupeOption.doDupe = GetAnyBoolean(value)
                    Case "DUPES_KILL_FILE" : JobFlow(index).dupeOption.killFile = GetAnyShort(value)
                    ' Keeps the text after the first semicolon, so "2;5" adds 5. With no
                    ' semicolon, IndexOf gives -1, Substring starts at 0, and the whole value is
                    ' read. Each line appends, so the list follows the order of the lines.
                    Case "DUPE_FILE_PRIORITY" : JobFlow(index).dupeOption.priorities.dupeMergeFilePriorityArray.Add(GetAnyInteger(value.Substring(value.IndexOf(";"c) + 1)))
                    ' The same semicolon rule gives the text part. "1;LastName" adds "LastName",
                    ' and a value with no semicolon is added whole.
                    Case "DUPE_LENGTH_FIELDS" : JobFlow(index).dupeOption.priorities.lengthFields.Add(value.Substring(value.IndexOf(";"c) + 1))
                    Case "DUPE_PRIORITY_ORDER" : JobFlow(index).dupeOption.priorities.priorityOrderArray.Add(value.Substring(value.IndexOf(";"c) + 1))
                    ' Enum.Parse ignores case here. A name that is not a member of VB's
                    ' CompareMethod, such as anything other than Binary or Text, throws, and the
                    ' Catch ends the read.
                    Case "DUPE_SEQUENTIAL_COMPARE_TYPE" : JobFlow(index).dupeOption.priorities.SequenceTypeOfCompare = [Enum].Parse(GetType(CompareMethod), value, True)
                    ' The paper size must be a PaperKind member name, in any case, such as Letter
                    ' or Legal. Any other text throws in the same way as the compare type above.
                    Case "MONOTAINER_PALLET_PAPER_SIZE" : JobFlow(index).caSortOptions.printLabelsOptionCA.monotainerPalletPaperSize = [Enum].Parse(GetType(System.Drawing.Printing.PaperKind), value, True)
                    Case "PRINT_REPORTS_PRINTER" : JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter = value
                    ' Stored as plain text. Most US and Canadian keys fill their own option sets
                    ' no matter which country this names.
                    Case "JOB_COUNTRY_IS" : JobFlow(index).jobCountryIs = value
                    ' The AddressMiner run that the automation hands to the miner (RunADMAutomation), one key per setting of its XML.
                    Case "ADM_RUN" : JobFlow(index).addressMinerOption.admRun = GetAnyBoolean(value)
                    Case "ADM_INPUT_FILE" : JobFlow(index).addressMinerOption.admInputFile = value
                    Case "ADM_REJECT_FILE" : JobFlow(index).addressMinerOption.admRejectFile = value
                    Case "ADM_FIELDS_PRE" : JobFlow(index).addressMinerOption.admFieldsPre = GetAnyShort(value)
                    Case "ADM_FIELDS_POST" : JobFlow(index).addressMinerOption.admFieldsPost = GetAnyShort(value)
                    Case "ADM_HAS_HEADER" : JobFlow(index).addressMinerOption.admHasHeader = GetAnyBoolean(value)
                    Case "ADM_LABEL_FILE" : JobFlow(index).addressMinerOption.admLabelFile = GetAnyBoolean(value)
                    Case "ADM_LABEL_FIXED_LINES" : JobFlow(index).addressMinerOption.admLabelFixedLines = GetAnyShort(value)
                    Case "ADM_LABEL_TYPE" : JobFlow(index).addressMinerOption.admLabelType = value
                    Case "DO_WL_ACCOUNTING" : JobFlow(index).doWLAccounting2 = value
                    ' The customer block and the mail-on-behalf block that follows fill the same
                    ' ten fields, one block per key prefix: CUSTOMER and MAILONBEHALF.
                    Case "CUSTOMERNAME" : JobFlow(index).company.CustomerName = value
                    Case "CUSTOMERNUMBER" : JobFlow(index).company.CPCNumber = value
                    Case "CUSTOMER_CONTRACT_NUMBER" : JobFlow(index).company.ContractCPCNumber = value
                    Case "CUSTOMER_ADDRESS" : JobFlow(index).company.Address = value
                    Case "CUSTOMER_CITY" : JobFlow(index).company.City = value
                    Case "CUSTOMER_PROV_STATE" : JobFlow(index).company.ProvState = value
                    Case "CUSTOMER_PC_ZIP" : JobFlow(index).company.PCZip = value
                    Case "CUSTOMER_COUNTRY" : JobFlow(index).company.Country = value
                    Case "CUSTOMER_TOUSID" : JobFlow(index).company.TOUSID = value
                    Case "CUSTOMER_TELEPHONE" : JobFlow(index).company.Telephone = value
                    Case "MAILONBEHALFNAME" : JobFlow(index).mailOnBeHalf.CustomerName = value
                    Case "MAILONBEHALFNUMBER" : JobFlow(index).mailOnBeHalf.CPCNumber = value
                    Case "MAILONBEHALF_CONTRACT_NUMBER" : JobFlow(index).mailOnBeHalf.ContractCPCNumber = value
                    Case "MAILONBEHALF_ADDRESS" : JobFlow(index).mailOnBeHalf.Address = value
                    Case "MAILONBEHALF_CITY" : JobFlow(index).mailOnBeHalf.City = value
                    Case "MAILONBEHALF_PROV_STATE" : JobFlow(index).mailOnBeHalf.ProvState = value
                    Case "MAILONBEHALF_PC_ZIP" : JobFlow(index).mailOnBeHalf.PCZip = value
                    Case "MAILONBEHALF_COUNTRY" : JobFlow(index).mailOnBeHalf.Country = value
                    Case "MAILONBEHALF_TOUSID" : JobFlow(index).mailOnBeHalf.TOUSID = value
                    Case "MAILONBEHALF_TELEPHONE" : JobFlow(index).mailOnBeHalf.Telephone = value
                    Case "JOB_NAME" : JobFlow(index).JOBNAME = value
                    ' numFiles is stored exactly as read and does not size jfi. Only FILE keys
                    ' make that list longer.
                    Case "NUMFILES" : JobFlow(index).numFiles = GetAnyShort(value)
                    Case "DONT_EXPAND_FIELDS" : JobFlow(index).jfi(fileIndex).dontExpandFields = GetAnyBoolean(value)
                    Case "CURRENTABLENAME"
                        ' Both the current table name and the base table name take the same value.
                        JobFlow(index).jfi(fileIndex).currentTableName = value
                        JobFlow(index).jfi(fileIndex).tableName = value
                    Case "ALL_FIELDS_AS_TEXT" : JobFlow(index).jfi(fileIndex).allFieldsAsText = GetAnyBoolean(value)
                    Case "IS_HEADER_ROW" : JobFlow(index).jfi(fileIndex).isHeaderRow = GetAnyBoolean(value)
                    Case "ADD_COLUMN" : JobFlow(index).jfi(fileIndex).add1Column = value
                    Case "ADD2_COLUMN" : JobFlow(index).jfi(fileIndex).add2Column = value
                    Case "CITY_COLUMN" : JobFlow(index).jfi(fileIndex).cityColumn = value
                    Case "PROV_COLUMN" : JobFlow(index).jfi(fileIndex).provinceColumn = value
                    Case "PC_COLUMN" : JobFlow(index).jfi(fileIndex).postalCodeColumn = value
                    ' The US wizard's field keys; the import reads state and ZIP as the province and postal code.
                    Case "STATE_COLUMN"
                        JobFlow(index).jfi(fileIndex).stateColumn = value
                        JobFlow(index).jfi(fileIndex).provinceColumn = value
                    Case "ZIP_COLUMN"
                        JobFlow(index).jfi(fileIndex).zipCodeColumn = value
                        JobFlow(index).jfi(fileIndex).postalCodeColumn = value
                    Case "CITY_STATE_COLUMN"
                        ' Each US column key also fills the Canadian name of the field.
                        ' CITY_PROV_COLUMN or CITY_PROV_PC_COLUMN, read before or after, write the
                        ' same Canadian field, and the last line wins.
                        JobFlow(index).jfi(fileIndex).cityStateColumn = value
                        JobFlow(index).jfi(fileIndex).cityProvinceColumn = value
                    Case "CITY_STATE_ZIP_COLUMN"
                        JobFlow(index).jfi(fileIndex).cityStateZipColumn = value
                        JobFlow(index).jfi(fileIndex).cityProvincePcColumn = value
                    Case "US_ADDRESS_URBANIZATION"
                        ' The combined urbanization-and-address layout is recorded with the fixed
                        ' marker ONE_FIELD. The column name goes into add1Column, so it replaces
                        ' an ADD_COLUMN read before it and is replaced by one read after it.
                        JobFlow(index).jfi(fileIndex).US_AddressUrbanizationColumn = "ONE_FIELD"
                        JobFlow(index).jfi(fileIndex).add1Column = value
                    Case "US_URBANIZATION" : JobFlow(index).jfi(fileIndex).US_Urbanization = value
                    Case "US_FIRM_NAME" : JobFlow(index).jfi(fileIndex).US_FirmName = value
                    Case "US_FIRMCOUNT" : JobFlow(index).jfi(fileIndex).US_FirmCount = value
                    Case "US_ZIP_PLUS_4" : JobFlow(index).jfi(fileIndex).US_ZipPlus4 = value
                    Case "US_DELIVERY_POINT" : JobFlow(index).jfi(fileIndex).US_DeliveryPoint = value
                    Case "US_CARRIER_ROUTE" : JobFlow(index).jfi(fileIndex).US_CarrierRoute = value
                    Case "CITY_PROV_COLUMN" : JobFlow(index).jfi(fileIndex).cityProvinceColumn = value
                    Case "CITY_PROV_PC_COLUMN" : JobFlow(index).jfi(fileIndex).cityProvincePcColumn = value
                    Case "FNAME_COLUMN" : JobFlow(index).jfi(fileIndex).fNameColumn = value
                    Case "LNAME_COLUMN" : JobFlow(index).jfi(fileIndex).lNameColumn = value
                    Case "NAME1_COLUMN" : JobFlow(index).jfi(fileIndex).name1Column = value
                    Case "NAME2_COLUMN" : JobFlow(index).jfi(fileIndex).name2Column = value
                    Case "NAME3_COLUMN" : JobFlow(index).jfi(fileIndex).name3Column = value
                    Case "CA_THICKNESS_MM" : JobFlow(index).jfi(fileIndex).CA_Thickness_mm = value
                    Case "CA_WEIGHT_G" : JobFlow(index).jfi(fileIndex).CA_Weight_g = value
                    ' Unlike LANGUAGE_FIELD above, this key goes through fileIndex, so it follows
                    ' the last FILE key rather than the last entry of the list.
                    Case "LANG_COLUMN" : JobFlow(index).jfi(fileIndex).LanguageField = value
                    Case "CHARACTER_SET" : JobFlow(index).jfi(fileIndex).characterSet = value
                    Case "CORRECTION_CLUSTER" : JobFlow(index).caCorrectionOption.UseClusterCorrection = GetAnyBoolean(value)
                    Case "UPPER_LOWER_CASE" : JobFlow(index).caCorrectionOption.UpperLowerCase = GetAnyBoolean(value) : JobFlow(index).usCorrectionOption.Upper_lower_case = GetAnyBoolean(value)
                    Case "TWO_LINE_OUTPUT" : JobFlow(index).caCorrectionOption.TwoLine = GetAnyBoolean(value) : JobFlow(index).usCorrectionOption.Two_line_output = GetAnyBoolean(value)
                    Case "FORCE_ONE_LINE" : JobFlow(index).caCorrectionOption.ForceOneLine = GetAnyBoolean(value) : JobFlow(index).usCorrectionOption.Force_one_line = GetAnyBoolean(value)
                    Case "USE_ACCENTS" : JobFlow(index).caCorrectionOption.UseAccents = GetAnyBoolean(value)
                    Case "WESTERN_STYLE" : JobFlow(index).caCorrectionOption.WesternStyle = GetAnyBoolean(value)
                    ' The Canadian field is the opposite of the key: LENGTHEN_ADDRESS=True stores
                    ' ShortenStreet as False, while the US field takes the value as it is.
                    ' SHORTEN_ADDRESS writes the same Canadian field directly, so whichever of the
                    ' two lines comes later decides it.
                    Case "LENGTHEN_ADDRESS" : JobFlow(index).caCorrectionOption.ShortenStreet = Not GetAnyBoolean(value) : JobFlow(index).usCorrectionOption.Lengthen_address = GetAnyBoolean(value)
                    Case "SHORTEN_ADDRESS" : JobFlow(index).caCorrectionOption.ShortenStreet = GetAnyBoolean(value)
                    Case "UPDATE_LVR" : JobFlow(index).caCorrectionOption.UpdateLVR = GetAnyBoolean(value)
                    Case "SPACE_PC" : JobFlow(index).caCorrectionOption.SpacePostalCode = GetAnyBoolean(value)
                    Case "MIN_SERP_RURAL" : JobFlow(index).caCorrectionOption.MinSERPRural = GetAnyBoolean(value)
                    Case "STANDARDIZE_CITY" : JobFlow(index).caCorrectionOption.StandardizeCity = GetAnyBoolean(value)
                    Case "UPPER_LOWER_CASE_ADDRESS_COMPONENTS" : JobFlow(index).caCorrectionOption.Upper_Lower_Case_Address_Components = GetAnyBoolean(value)
                    ' Read as an integer, unlike most neighbouring correction keys, which are
                    ' booleans.
                    Case "CITY_LENGTH" : JobFlow(index).caCorrectionOption.CityLength = GetAnyInteger(value)
                    Case "LANGUAGE" : JobFlow(index).caCorrectionOption.LanguageText = value
                    Case "GEO_NUMERIC_DEGREES" : JobFlow(index).geocodingOption.geoNumericDegrees = GetAnyBoolean(value)
                    Case "GEO_ALPHA_DEGREES" : JobFlow(index).geocodingOption.geoAlphaDegrees = GetAnyBoolean(value)
                    Case "GEO_COMPARE_PCS" : JobFlow(index).geocodingOption.geoPCCompareList = value
                    Case "GEO_CLOSER_THAN" : JobFlow(index).geocodingOption.geoCloserThan = GetAnyInteger(value)
                    Case "GEO_FARTHER_THAN" : JobFlow(index).geocodingOption.geoFartherThan = GetAnyInteger(value)
                    Case "GEO_NUM_PIECES" : JobFlow(index).geocodingOption.geoNumberOfPieces = GetAnyInteger(value)
                    Case "GEO_FARTHEST" : JobFlow(index).geocodingOption.geoFarthestClosest = GetAnyBoolean(value)
                    Case "GEO_EXCLUDE_UNCODED" : JobFlow(index).geocodingOption.geoExcludeUncoded = GetAnyBoolean(value)
                    Case "NCOA_DO_NCOA" : JobFlow(index).moveUpdateOption.NcoaDoNcoa = GetAnyBoolean(value)
                    ' The DNM keys fill fields named CMA: NCOA_DNM_ONLY, NCOA_RUN_DNM,
                    ' NCOA_PURGE_DNM, NCOA_DNM_MATCH and NCOA_EXPORT_DNM_VALUES. The US key
                    ' NCOA_EXPORT_CMA_VALUES further down writes the same field as the last of
                    ' these, so the later of the two wins.
                    Case "NCOA_DNM_ONLY" : JobFlow(index).moveUpdateOption.NcoaOnlyCMA = GetAnyBoolean(value)
                    Case "NCOA_CDL_ONLY" : JobFlow(index).moveUpdateOption.NcoaOnlyCDL = GetAnyBoolean(value)
                    Case "NCOA_APPLY_MATCHES" : JobFlow(index).moveUpdateOption.NcoaApplyMatches = GetAnyBoolean(value)
                    Case "NCOA_PURGE_NIXIES" : JobFlow(index).moveUpdateOption.NcoaPurgeNixies = GetAnyBoolean(value)
                    Case "NCOA_PURGE_ESTATES" : JobFlow(index).moveUpdateOption.NcoaEstatePurge = GetAnyBoolean(value)
                    Case "NCOA_RUN_CDL" : JobFlow(index).moveUpdateOption.NcoaRunCDL = GetAnyBoolean(value)
                    Case "NCOA_PURGE_CDL" : JobFlow(index).moveUpdateOption.NcoaPurgeCDL = GetAnyBoolean(value)
                    Case "NCOA_RUN_DNM" : JobFlow(index).moveUpdateOption.NcoaRunCMA = GetAnyBoolean(value)
                    Case "NCOA_PURGE_DNM" : JobFlow(index).moveUpdateOption.NcoaPurgeCMA = GetAnyBoolean(value)
                    Case "NCOA_DNM_MATCH" : JobFlow(index).moveUpdateOption.NcoaCMAMatch = GetAnyShort(value)
                    Case "NCOA_RETURN_ALL" : JobFlow(index).moveUpdateOption.NcoaReturnAll = GetAnyBoolean(value)
                    Case "NCOA_FIELDS_COMBINED" : JobFlow(index).moveUpdateOption.NcoaFieldsCombined = GetAnyBoolean(value)
                    Case "NCOA_COMBINED_TEXT" : JobFlow(index).moveUpdateOption.NcoaCombinedText = value
                    Case "NCOA_FIRST_NAME" : JobFlow(index).moveUpdateOption.NcoaFirstName = value
                    Case "NCOA_MIDDLE_NAME" : JobFlow(index).moveUpdateOption.NcoaMiddleName = value
                    Case "NCOA_LAST_NAME" : JobFlow(index).moveUpdateOption.NcoaLastName = value
                    Case "NCOA_NAME_SUFFIX" : JobFlow(index).moveUpdateOption.NcoaNameSuffix = value
                    Case "NCOA_PRINT_TRANSACTION_REPORT" : JobFlow(index).moveUpdateOption.NcoaPrintTransactionReport = GetAnyInteger(value)
                    Case "NCOA_PRINT_PRINTER_NAME" : JobFlow(index).moveUpdateOption.NcoaPrintPrinterName = value
                    Case "NCOA_PRINT_BIN_NUMBER" : JobFlow(index).moveUpdateOption.NcoaPrintBinNumber = GetAnyShort(value)
                    Case "NCOA_PRINT_TRANSACTION_FILENAME" : JobFlow(index).moveUpdateOption.NcoaPrintTransactionFilename = value
                    ' Takes the WhichExport_Type codes: 0 all, 1 nixies, 2 matches.
                    Case "NCOA_EXPORT_WHICH_EXPORT" : JobFlow(index).moveUpdateOption.NcoaExportWhichExport = GetAnyShort(value)
                    Case "NCOA_EXPORT_NCOA_VALUES" : JobFlow(index).moveUpdateOption.NcoaExportNCOAvalues = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_ORIG_VALUES" : JobFlow(index).moveUpdateOption.NcoaExportORIGvalues = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_CORR_VALUES" : JobFlow(index).moveUpdateOption.NcoaExportCORRvalues = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_DNM_VALUES" : JobFlow(index).moveUpdateOption.NcoaExportCMAvalues = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_FILENAME" : JobFlow(index).moveUpdateOption.NcoaExportFilename = value
                    Case "NCOA_EXPORT_TYPE" : JobFlow(index).moveUpdateOption.NcoaExportType = value
                    Case "NCOA_EXPORT_HEADER_ROW" : JobFlow(index).moveUpdateOption.NcoaExportHeaderRow = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_QUOTES" : JobFlow(index).moveUpdateOption.NcoaExportQuotes = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_DELIMITER" : JobFlow(index).moveUpdateOption.NcoaExportDelimiter = value
                    Case "NCOA_ENDUSER" : JobFlow(index).moveUpdateOption.NcoaEndUserCustomer = value
                    Case "CA_VARIABLETHICKNESS" : JobFlow(index).caSortOptions.variableThickness = GetAnyBoolean(value)
                    Case "SORT_ONLY_IF_95" : JobFlow(index).caSortOptions.sortOnlyIf95Percent = GetAnyBoolean(value)
                    Case "MAIL_TYPE" : JobFlow(index).caSortOptions.sortType = value
                    Case "MACHINEABLE_LABELS_ONLY" : JobFlow(index).caSortOptions.machineableLabelsOnly = GetAnyBoolean(value)
                    Case "MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS" : JobFlow(index).caSortOptions.machineableLabelsOnlyNumberOfContainers = GetAnyShort(value)
                    Case "MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS" : JobFlow(index).caSortOptions.machineableLabelsOnlyNumberOfPallets = GetAnyShort(value)
                    Case "MACHINEABLE_LABELS_ONLY_FILL_PAGE" : JobFlow(index).caSortOptions.machineableLabelsOnlyContaiersFillPage = GetAnyBoolean(value)
                    Case "UNCODED_AS_MACHINEABLE" : JobFlow(index).caSortOptions.uncodedAsMachineable = GetAnyBoolean(value)
                    ' ENVELOPE_WEIGHT and PIECE_WEIGHT are two spellings for one field, and
                    ' ENVELOPE_THICKNESS and PIECE_THICKNESS for another. When both spellings
                    ' appear, the later line wins.
                    Case "ENVELOPE_WEIGHT" : JobFlow(index).caSortOptions.pieceWeight = GetAnyDouble(value)
                    Case "PIECE_WEIGHT" : JobFlow(index).caSortOptions.pieceWeight = GetAnyDouble(value)
                    Case "ENVELOPE_THICKNESS" : JobFlow(index).caSortOptions.pieceThickness = GetAnyDouble(value)
                    Case "PIECE_THICKNESS" : JobFlow(index).caSortOptions.pieceThickness = GetAnyDouble(value)
                    Case "BUNDLE_MAX" : JobFlow(index).caSortOptions.maxPerBundle = GetAnyShort(value)
                    Case "CONTAINER_MAX" : JobFlow(index).caSortOptions.maxPerContainer = GetAnyShort(value)
                    Case "CONTAINER_TYPE" : JobFlow(index).caSortOptions.containerType = value
                    Case "MIN_CONTAINER_PER_PALLET_IN_PROV" : JobFlow(index).caSortOptions.minContainerPerPalletInProv = GetAnyShort(value)
                    Case "MIN_CONTAINER_PER_PALLET_OUT_PROV" : JobFlow(index).caSortOptions.minContainerPerPalletOutProv = GetAnyShort(value)
                    Case "BRICK_PILE_PIECES_PER_PALLET_MIN_IN_PROV" : JobFlow(index).caSortOptions.minBrickPilePiecesPerPalletInProv = GetAnyInteger(value)
                    Case "BRICK_PILE_PIECES_PER_PALLET_MIN_OUT_PROV" : JobFlow(index).caSortOptions.minBrickPilePiecesPerPalletOutProv = GetAnyInteger(value)
                    Case "BRICK_PILE_PIECES_PER_PALLET_MAX" : JobFlow(index).caSortOptions.maxBrickPilePiecesPerPallet = GetAnyInteger(value)
                    Case "MAIL_SIZE" : JobFlow(index).caSortOptions.mailSize = value
                    Case "MAIL_SIZE_RIGID" : JobFlow(index).caSortOptions.mailSizeRigid = GetAnyBoolean(value)
                    Case "MONOPAL_TYPE" : JobFlow(index).caSortOptions.monoPalType = value
                    Case "PIECE_LENGTH" : JobFlow(index).caSortOptions.pieceLength = GetAnyDouble(value)
                    Case "PIECE_HEIGHT" : JobFlow(index).caSortOptions.pieceHeight = GetAnyDouble(value)
                    Case "OFFICE_OF_DEPOSIT" : JobFlow(index).caSortOptions.officeOfDeposit = value
                    Case "OFFICE_OF_DEPOSIT_PC" : JobFlow(index).caSortOptions.officeOfDepositPC = value
                    Case "OFFICE_OF_DEPOSIT_SITE_NUMBER" : JobFlow(index).caSortOptions.officeOfDepositSiteNumber = value
                    Case "PHANTOM" : JobFlow(index).caSortOptions.phantomMail = GetAnyBoolean(value)
                    Case "USE_UNVERIFIED_OFFICE_OF_DEPOSIT" : JobFlow(index).caSortOptions.useUnverifiedOfficeOfDeposit = GetAnyBoolean(value)
                    Case "TIME_COMMITTED" : JobFlow(index).caSortOptions.timeCommitted = GetAnyBoolean(value)
                    Case "OEL_ON_FRONT_AND_END" : JobFlow(index).caSortOptions.OELFrontAndEnd = GetAnyBoolean(value)
                    Case "PCT_MODE" : JobFlow(index).caSortOptions.pctMode = GetAnyBoolean(value)
                    Case "OEL_NUM_OF_STARS" : JobFlow(index).caSortOptions.OELNumberOfStars = GetAnyInteger(value)
                    Case "BUNDLE_BREAK_CHAR" : JobFlow(index).caSortOptions.bundleBreakString = value
                    Case "CONTAINER_BREAK_CHAR" : JobFlow(index).caSortOptions.containerBreakString = value
                    Case "PALLET_BREAK_CHAR" : JobFlow(index).caSortOptions.palletBreakString = value
                    Case "BREAK_IN_BAGBUN_COLUMN" : JobFlow(index).caSortOptions.bagBunWithBreak = GetAnyBoolean(value)
                    ' Replaces the rate that SetAutomationDefaults copied from ImpFile. A job
                    ' without this key keeps the copied rate.
                    Case "TAX_RATE" : JobFlow(index).caSortOptions.taxRate = GetAnySingle(value)
                    Case "CA_CLIENT_INFORMATION" : JobFlow(index).caSortOptions.customerCAClientInformation = value
                    Case "CUSTOMER_REFERENCE" : JobFlow(index).caSortOptions.customerReference = value
                    Case "DO_BRICK_PILING" : JobFlow(index).caSortOptions.doBrickPile = GetAnyBoolean(value)
                    Case "BRICKLEVEL3" : JobFlow(index).caSortOptions.level3 = GetAnyBoolean(value)
                    Case "BRICKLEVEL4" : JobFlow(index).caSortOptions.level4 = GetAnyBoolean(value)
                    Case "BRICKRESIDUE" : JobFlow(index).caSortOptions.residue = GetAnyBoolean(value)
                    Case "USE_RETIRED_PC" : JobFlow(index).caSortOptions.retiredPC = GetAnyBoolean(value)
                    Case "SORT_UNCORRECTABLE" : JobFlow(index).caSortOptions.includeUncorrectable = GetAnyBoolean(value)
                    Case "SORT_QUESTIONABLE" : JobFlow(index).caSortOptions.includeQuestionable = GetAnyBoolean(value)
                    Case "SORT_UNCODED_AS_RESIDUE" : JobFlow(index).caSortOptions.uncodedAsResidue = GetAnyBoolean(value)
                    Case "SPLIT_LARGE_BUNDLES" : JobFlow(index).caSortOptions.splitLargeBundles = GetAnyBoolean(value)
                    Case "COLUMNTOGENDERIZE" : JobFlow(index).genderOption.columntoGenderize = value
                    Case "COLUMNUPDATEDWITHVALUE" : JobFlow(index).genderOption.columnUpdatedWithValue = value
                    Case "ALLENGLISH" : JobFlow(index).genderOption.allEnglish = GetAnyBoolean(value)
                    Case "ALLFRENCH" : JobFlow(index).genderOption.allFrench = GetAnyBoolean(value)
                    Case "BASEDONADDRESS" : JobFlow(index).genderOption.basedonAddress = GetAnyBoolean(value)
                    Case "ENGLISHMASCULIN" : JobFlow(index).genderOption.englishMasculin = value
                    Case "FRENCHMASCULIN" : JobFlow(index).genderOption.frenchMasculin = value
                    Case "ENGLISHFEMININE" : JobFlow(index).genderOption.englishFeminine = value
                    Case "FRENCHFEMININE" : JobFlow(index).genderOption.frenchFeminine = value
                    Case "ENGLISHANDROGYNOUS" : JobFlow(index).genderOption.englishAndrogynous = value
                    Case "FRENCHANDROGYNOUS" : JobFlow(index).genderOption.frenchAndrogynous = value
                    Case "ENGLISHNOMATCH" : JobFlow(index).genderOption.englishNoMatch = value
                    Case "FRENCHNOMATCH" : JobFlow(index).genderOption.frenchNoMatch = value
                    Case "ALLUPPERCASE" : JobFlow(index).fieldFormattingOption.allUpperCase = GetAnyBoolean(value)
                    Case "ALLLOWERCASE" : JobFlow(index).fieldFormattingOption.allLowerCase = GetAnyBoolean(value)
                    Case "CAPITALIZEFIRSTLETTER" : JobFlow(index).fieldFormattingOption.capitalizeFirst = GetAnyBoolean(value)
                    Case "RULECAPITALIZATION" : JobFlow(index).fieldFormattingOption.ruleCapitalization = GetAnyBoolean(value)
                    Case "CASEACRONYMS" : JobFlow(index).fieldFormattingOption.caseAcronyms = GetAnyBoolean(value)
                    Case "SHORTENACRONYMS" : JobFlow(index).fieldFormattingOption.shortenAcronyms = GetAnyBoolean(value)
                    Case "LENGTHENACRONYMS" : JobFlow(index).fieldFormattingOption.lengthenAcronyms = GetAnyBoolean(value)
                    Case "SPACEPOSTALCODES" : JobFlow(index).fieldFormattingOption.spacePostalCodes = GetAnyBoolean(value)
                    Case "ADDRESSCASINGRULES" : JobFlow(index).fieldFormattingOption.addressCasingRules = GetAnyBoolean(value)
                    Case "UPPERLOWER_BUSINESS" : JobFlow(index).fieldFormattingOption.upperLower_Business = GetAnyBoolean(value)
                    Case "UPPERLOWER_FRENCHCAPS" : JobFlow(index).fieldFormattingOption.upperLower_FrenchCaps = GetAnyBoolean(value)
                    Case "REMOVE_ACCENTS" : JobFlow(index).fieldFormattingOption.removeAccents = GetAnyBoolean(value)
                    Case "NUMBEROFFIELDSSELECTED" : JobFlow(index).fieldFormattingOption.numFieldsSelected = GetAnyInteger(value)
                    Case "DEMOGRAPHIC_FILE_NAME" : JobFlow(index).demographicOption.demoFileName = value
                    ' The filter keys write to the entry of the last DOFILTERIZATION header, so
                    ' each filter's keys must follow its own header and come before the next one.
                    Case "FILTER_SEEDS" : JobFlow(index).filterOptionsList(filterIndex).filterSeeds = GetAnyBoolean(value)
                    Case "PROVINCEFIELDS" : JobFlow(index).filterOptionsList(filterIndex).provinceFields = value
                    ' This key and FSA FIELDS contain a space. The split on the first '=' and the
                    ' trim keep the space, so "CITIES FIELDS=..." still matches.
                    Case "CITIES FIELDS" : JobFlow(index).filterOptionsList(filterIndex).strCities = value
                    Case "FSA FIELDS" : JobFlow(index).filterOptionsList(filterIndex).strFsa = value
                    Case "HASSTAR" : JobFlow(index).filterOptionsList(filterIndex).hasAStar = GetAnyBoolean(value)
                    Case "ADDTYPE_APARTMENT" : JobFlow(index).filterOptionsList(filterIndex).addTypeApartment = GetAnyBoolean(value)
                    Case "ADDTYPE_GENERAL_DELIVERY" : JobFlow(index).filterOptionsList(filterIndex).addTypeGeneralDelivery = GetAnyBoolean(value)
                    Case "ADDTYPE_GOVERNMENT" : JobFlow(index).filterOptionsList(filterIndex).addTypeGovernment = GetAnyBoolean(value)
                    Case "ADDTYPE_LVR" : JobFlow(index).filterOptionsList(filterIndex).addTypeLVR = GetAnyBoolean(value)
                    Case "ADDTYPE_RESIDENCE" : JobFlow(index).filterOptionsList(filterIndex).addTypeResidence = GetAnyBoolean(value)
                    Case "ADDTYPE_RURAL_ROUTE" : JobFlow(index).filterOptionsList(filterIndex).addTypeRuralRoute = GetAnyBoolean(value)
                    Case "ADDTYPE_PO_BOX" : JobFlow(index).filterOptionsList(filterIndex).addTypePOBox = GetAnyBoolean(value)
                    Case "ADDTYPE_UNKNOWN" : JobFlow(index).filterOptionsList(filterIndex).addTypeUnknown = GetAnyBoolean(value)
                    Case "EXPERT_FIELD" : JobFlow(index).filterOptionsList(filterIndex).expertField = value
                    Case "EXPERT_OPERATOR" : JobFlow(index).filterOptionsList(filterIndex).expertOperator = value
                    Case "EXPERT_TEXT" : JobFlow(index).filterOptionsList(filterIndex).expertText = value
                    Case "RANDOM_TEXT" : JobFlow(index).filterOptionsList(filterIndex).random = value
                    Case "TAB" : JobFlow(index).filterOptionsList(filterIndex).tabChar = GetAnyBoolean(value)
                    Case "LINEFEED" : JobFlow(index).filterOptionsList(filterIndex).lineFeedChar = GetAnyBoolean(value)
                    Case "FORMFEED" : JobFlow(index).filterOptionsList(filterIndex).formFeedChar = GetAnyBoolean(value)
                    Case "CARRIAGERETURN" : JobFlow(index).filterOptionsList(filterIndex).carriageReturnChar = GetAnyBoolean(value)
                    Case "WINDOWSNEWLINEFEED" : JobFlow(index).filterOptionsList(filterIndex).windowsNewLineFeedChar = GetAnyBoolean(value)
                    Case "BLANKLINEADDRESS1" : JobFlow(index).filterOptionsList(filterIndex).blankLineAddress1 = GetAnyBoolean(value)
                    Case "BLANKLINEADDRESS2" : JobFlow(index).filterOptionsList(filterIndex).blankLineAddress2 = GetAnyBoolean(value)
                    Case "BLANKLINECITY" : JobFlow(index).filterOptionsList(filterIndex).blankLineCity = GetAnyBoolean(value)
                    Case "BLANKLINEPROV" : JobFlow(index).filterOptionsList(filterIndex).blankLineProv = GetAnyBoolean(value)
                    Case "BLANKLINEPOSTALCODE" : JobFlow(index).filterOptionsList(filterIndex).blankLinePostalCode = GetAnyBoolean(value)
                    Case "EMAIL_VALIDATION_DO" : JobFlow(index).emailOption.DoEmailValidation = GetAnyBoolean(value)
                    Case "EMAIL_VALIDATION_REPORT_FILE" : JobFlow(index).emailOption.ReportFile = value
                    Case "PHONE_VALIDATION_DO" : JobFlow(index).phoneOption.DoPhoneValidation = GetAnyBoolean(value)
                    Case "PHONE_VALIDATION_REPORT_FILE" : JobFlow(index).phoneOption.ReportFile = value
                    Case "DUPES_ADD1" : JobFlow(index).dupeOption.checkAddress1 = GetAnyBoolean(value)
                    Case "DUPES_ADD2" : JobFlow(index).dupeOption.checkAddress2 = GetAnyBoolean(value)
                    Case "DUPES_FNAME" : JobFlow(index).dupeOption.checkFname = GetAnyBoolean(value)
                    Case "DUPES_LNAME" : JobFlow(index).dupeOption.checkLname = GetAnyBoolean(value)
                    Case "DUPES_CITY" : JobFlow(index).dupeOption.checkCity = GetAnyBoolean(value)
                    Case "DUPES_PC" : JobFlow(index).dupeOption.checkPC = GetAnyBoolean(value)
                    Case "DUPES_PROV" : JobFlow(index).dupeOption.checkProv = GetAnyBoolean(value)
                    Case "DUPES_NAME1" : JobFlow(index).dupeOption.checkName1 = GetAnyBoolean(value)
                    Case "DUPES_NAME2" : JobFlow(index).dupeOption.checkName2 = GetAnyBoolean(value)
                    Case "DUPES_NAME3" : JobFlow(index).dupeOption.checkName3 = GetAnyBoolean(value)
                    Case "DUPES_PERCENT_MATCH" : JobFlow(index).dupeOption.percentMatch = GetAnyDouble(value)
                    Case "DUPES_PARTIAL_NAME" : JobFlow(index).dupeOption.partialName = GetAnyBoolean(value)
                    Case "DUPES_IGNORE_RURAL" : JobFlow(index).dupeOption.ignoreRural = GetAnyBoolean(value)
                    Case "DUPES_DELETE_DUPES" : JobFlow(index).dupeOption.deleteDupes = GetAnyBoolean(value)
                    Case "DUPES_SAVE_DUPE_REPORT" : JobFlow(index).dupeOption.dupeReportFilename = value
                    Case "DUPES_SAVE_COMMON_REPORT" : JobFlow(index).dupeOption.commonReportFilename = value
                    Case "DUPES_EXPORT_DUPLICATES" : JobFlow(index).dupeOption.exportDuplicate = GetAnyBoolean(value)
                    Case "DUPES_EXPORT_COMMON" : JobFlow(index).dupeOption.exportCommon = GetAnyBoolean(value)
                    Case "DUPES_EXPORT_DUPES_ONLY" : JobFlow(index).dupeOption.exportDupes = GetAnyBoolean(value)
                    Case "DUPES_EXPORT_DUPES_PLUS_ORIGINAL" : JobFlow(index).dupeOption.exportDupesPlusOriginal = GetAnyBoolean(value)
                    Case "DUPES_SUBTRACT" : JobFlow(index).dupeOption.subtract = GetAnyBoolean(value)
                    Case "DUPES_DO_CORRECTION" : JobFlow(index).dupeOption.performPreCorrection = GetAnyBoolean(value)
                    Case "DUPES_DO_QUICK_DUPE" : JobFlow(index).dupeOption.quickDupe = GetAnyBoolean(value)
                    Case "DUPES_BLANK_AS_DUPE" : JobFlow(index).dupeOption.blankNamesAreDupes = GetAnyBoolean(value)
                    Case "DUPE_NO_FILES" : JobFlow(index).dupeOption.priorities.noFiles = GetAnyBoolean(value)
                    Case "DUPE_NO_LENGTH_FIELDS" : JobFlow(index).dupeOption.priorities.noLengthFields = GetAnyBoolean(value)
                    Case "DUPE_CORRECT_VALID" : JobFlow(index).dupeOption.priorities.correctValid = value
                    Case "DUPE_FRENCH_ENGLISH" : JobFlow(index).dupeOption.priorities.frenchEnglish = value
                    Case "DUPE_SEQUENTIAL_FIELD" : JobFlow(index).dupeOption.priorities.SequentialField = value
                    Case "DUPE_SEQUENTIAL_ASCDESC" : JobFlow(index).dupeOption.priorities.SequentialAsceDesc = value
                    Case "CONTAINER_BAG_PRINTER" : JobFlow(index).caSortOptions.printLabelsOptionCA.containerBagPrinter = value
                    Case "CONTAINER_BAG_TRAY" : JobFlow(index).caSortOptions.printLabelsOptionCA.containerBagTray = value
                    ' One PDF path serves both the Canadian container and bag labels and the US
                    ' labels.
                    Case "CONTAINER_BAG_PDF" : JobFlow(index).caSortOptions.printLabelsOptionCA.containerBagPDF = value : JobFlow(index).printLabelsOptionUS.ContainerBagPDF = value
                    Case "BUNDLE_PRINTER" : JobFlow(index).caSortOptions.printLabelsOptionCA.bundleLabelsPrinter = value
                    Case "BUNDLE_TRAY" : JobFlow(index).caSortOptions.printLabelsOptionCA.bundleLablesTray = value
                    Case "BUNDLE_PDF" : JobFlow(index).caSortOptions.printLabelsOptionCA.bundleLablesPDF = value
                    Case "MONOTAINER_PALLET_PRINTER" : JobFlow(index).caSortOptions.printLabelsOptionCA.monotainerPalletPrinter = value
                    Case "MONOTAINER_PALLET_TRAY" : JobFlow(index).caSortOptions.printLabelsOptionCA.monotainerPalletTray = value
                    Case "MONOTAINER_PALLET_PDF" : JobFlow(index).caSortOptions.printLabelsOptionCA.monotainerPalletPDF = value
                    Case "PRINT_JOB_NAME" : JobFlow(index).caSortOptions.printLabelsOptionCA.containerPrintJobName = GetAnyBoolean(value)
                    Case "PRINT_BUNDLE_LABELS_STACKABLE" : JobFlow(index).caSortOptions.printLabelsOptionCA.printBundleLabelsStackable = GetAnyBoolean(value)
                    Case "PRINT_CONTAINER_LABELS_STACKABLE" : JobFlow(index).caSortOptions.printLabelsOptionCA.printContainerBagLabelsStackable = GetAnyBoolean(value)
                    Case "CONTAINER_BAG_LEGAL" : JobFlow(index).caSortOptions.printLabelsOptionCA.containerLabelsLegal = GetAnyBoolean(value)
                    Case "SAVE_LABELS_TO" : JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPath = value
                    Case "SAVE_LABELS_PREFIX" : JobFlow(index).caSortOptions.printLabelsOptionCA.saveLabelsPrefix = value
                    ' The three save paths are stored as given. Whether each step saves depends on
                    ' how the run uses these fields.
                    Case "SAVE_FILE_CORRECTED" : JobFlow(index).saveFileCorrect = value
                    Case "SAVE_FILE_SORTED" : JobFlow(index).saveFileSort = value
                    Case "SAVE_FILE_COMPLETE" : JobFlow(index).saveCompleteJob = value
                    ' Shared report keys fill the Canadian and the US settings together. Copy
                    ' counts are read with GetAnyShort for the Canadian side and GetAnyInteger for
                    ' the US side.
                    Case "PRINT_ALL_REPORTS_TO" : JobFlow(index).caSortOptions.PrintReportsOptionCA.printReportsPrinter = value : JobFlow(index).printReportsOptionUS.printAllReportsTo = value
                    Case "NUM_VALIDATION_REPORT_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportValidationCopies = GetAnyShort(value) : JobFlow(index).printReportsOptionUS.ValidationReportCopies = GetAnyInteger(value)
                    Case "NUM_UNCORRECTABLE_REPORT_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportUncorrectableCopies = GetAnyShort(value)
                    Case "NUM_CORRECTED_REPORT_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportCorrectedCopies = GetAnyShort(value)
                    Case "NUM_STATEMENT_OF_MAILING_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportStatmentMailingCopies = GetAnyShort(value) : JobFlow(index).printReportsOptionUS.StatementOfMailingReportCopies = GetAnyInteger(value)
                    Case "NUM_STATEMENT_OF_MAILING_PDF_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportStatementMailingCopiesPDF = GetAnyShort(value) : JobFlow(index).printReportsOptionUS.StatementOfMailingReportCopiesPDF = GetAnyInteger(value)
                    ' Delivery, container, uncorrectable and corrected report keys fill only the
                    ' Canadian settings.
                    Case "NUM_DELIVERY_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportDeliveryCopies = GetAnyShort(value)
                    Case "NUM_REPORT_CONTAINER_COPIES" : JobFlow(index).caSortOptions.PrintReportsOptionCA.reportContainerCopies = GetAnyShort(value)
                    Case "SAVE_VALIDATION_REPORT_TO_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportValidation = value : JobFlow(index).printReportsOptionUS.ValidationReportSave = value
                    Case "SAVE_STATEMENT_OF_MAILING_TO_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportStatmentMailing = value : JobFlow(index).printReportsOptionUS.StatementOfMailingReportSave = value
                    Case "SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportStatementMailingPDF = value : JobFlow(index).printReportsOptionUS.StatementOfMailingReportSavePDF = value
                    Case "SAVE_DELIVERY_TO_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportDelivery = value
                    Case "SAVE_REPORT_CONTAINER_TO_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportContainer = value
                    Case "SAVE_REPORT_UNCORRECTABLE_TO_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveUncorrectableReport = value
                    Case "SAVE_REPORT_CORRECTED_TO_FILE" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveCorrectedReport = value
                    Case "SAVE_REPORTS_TO" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPath = value
                    Case "SAVE_REPORTS_PREFIX" : JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportsPrefix = value
                    ' The US wizard's own keys (009 JWiz_modRunParts.GetAutomationInformation).
                    Case "USE_PREFERRED_CITY_NAME" : JobFlow(index).usCorrectionOption.Use_preferred_city_name = GetAnyBoolean(value)
                    Case "DO_WALK_SEQUENCE" : JobFlow(index).usCorrectionOption.Do_walk_sequence = GetAnyBoolean(value)
                    Case "NCOA_EXPORT_CMA_VALUES" : JobFlow(index).moveUpdateOption.NcoaExportCMAvalues = GetAnyBoolean(value)
                    Case "NCOA_COMPANY_NAME" : JobFlow(index).moveUpdateOption.NcoaCompanyName = value
                    Case "NCOA_US_CUSTOMERNAME" : JobFlow(index).moveUpdateOption.NcoaUSCustomerName = value
                    Case "NCOA_US_PAFID" : JobFlow(index).moveUpdateOption.NcoaUSPAFID = value
                    Case "NCOA_REPORT_DATETIME" : JobFlow(index).moveUpdateOption.NcoaReportDateTime = GetAnyBoolean(value)
                    Case "NCOA_RUN_CASS" : JobFlow(index).moveUpdateOption.NcoaRunCassFirst = GetAnyBoolean(value)
                    Case "NCOA_MATCH_I" : JobFlow(index).moveUpdateOption.NcoaMatchIndividual = GetAnyBoolean(value)
                    Case "NCOA_MATCH_F" : JobFlow(index).moveUpdateOption.NcoaMatchFamily = GetAnyBoolean(value)
                    Case "NCOA_MATCH_B" : JobFlow(index).moveUpdateOption.NcoaMatchBusiness = GetAnyBoolean(value)
                    Case "US_SORT" : JobFlow(index).USSortOptions.DoSort = GetAnyBoolean(value)
                    Case "USE_SORT_CERTIFICATION_CYCLE" : JobFlow(index).USSortOptions.UseCertificationCycle = value
                    Case "MAILING_DATE"
                        ' The job date and the US sort date are set together from one value.
                        ' STANDARD_MAILING_DATE sets only the job date and uses a stricter parse.
                        JobFlow(index).MailingDate = GetAnyDate(value)
                        JobFlow(index).USSortOptions.MailingDate = JobFlow(index).MailingDate
                    Case "SORTATION_DATE" : JobFlow(index).USSortOptions.SortationDate = GetAnyDate(value)
                    Case "US_POSTAGE_TYPE" : JobFlow(index).USSortOptions.PostageType = value
                    Case "US_STAMP_PRICE" : JobFlow(index).USSortOptions.StampPrice = GetAnyDouble(value)
                    Case "US_METER_SERIAL_NUMBER" : JobFlow(index).USSortOptions.MeterSerialNumber = value
                    Case "US_CHARGEBACK_CODE" : JobFlow(index).USSortOptions.ChargebackCode = value
                    ' Two key names feed SimpleCotrayed, so either spelling works and the later
                    ' line wins.
                    Case "US_SIMPLE_COTRAYED", "US_COBUNDLED" : JobFlow(index).USSortOptions.SimpleCotrayed = GetAnyBoolean(value)
                    Case "US_SIMPLE_CARRIERROUTE_AUTOMATION" : JobFlow(index).USSortOptions.SimpleCarrierRouteAutomation = GetAnyBoolean(value)
                    Case "US_SIMPLE_CARRIERROUTE_MACHINABLE" : JobFlow(index).USSortOptions.SimpleCarrierRouteMachinable = GetAnyBoolean(value)
                    Case "US_SIMPLE_CARRIERROUTE_NONMACHINABLE" : JobFlow(index).USSortOptions.SimpleCarrierRouteNonMachinable = GetAnyBoolean(value)
                    Case "US_CARRIERROUTE_SEQUENCE" : JobFlow(index).USSortOptions.CarrierRouteSequence = value
                    Case "US_SIMPLE_AUTOMATION" : JobFlow(index).USSortOptions.SimpleAutomation = GetAnyBoolean(value)
                    Case "US_SIMPLE_PRESORT" : JobFlow(index).USSortOptions.SimplePresort = GetAnyBoolean(value)
                    Case "US_SIMPLE_MACHINABLE" : JobFlow(index).USSortOptions.SimpleMachinable = GetAnyBoolean(value)
                    Case "US_SIMPLE_NONMACHINABLE" : JobFlow(index).USSortOptions.SimpleNonMachinable = GetAnyBoolean(value)
                    Case "US_IN_COUNTY" : JobFlow(index).USSortOptions.UsInCounty = GetAnyBoolean(value)
                    Case "US_ES_INSURANCE" : JobFlow(index).USSortOptions.EsInsurance = GetAnyDouble(value)
                    Case "US_ES_SIGNATURECONFIRMATION" : JobFlow(index).USSortOptions.EsSignatureConfirmation = GetAnyBoolean(value)
                    Case "US_ES_USPSTRACKING" : JobFlow(index).USSortOptions.EsUSPSTracking = GetAnyBoolean(value)
                    Case "US_PIECE_WEIGHT" : JobFlow(index).USSortOptions.PieceWeight = GetAnyDouble(value)
                    Case "US_PIECE_LENGTH" : JobFlow(index).USSortOptions.PieceLength = GetAnyDouble(value)
                    Case "US_PIECE_HEIGHT" : JobFlow(index).USSortOptions.PieceHeight = GetAnyDouble(value)
                    Case "US_PIECE_THICKNESS" : JobFlow(index).USSortOptions.PieceThickness = GetAnyDouble(value)
                    Case "US_USEIMB" : JobFlow(index).USSortOptions.UseIMB = GetAnyBoolean(value)
                    Case "US_USEWHICHIMB" : JobFlow(index).USSortOptions.UseWhichIMB = value
                    ' The ride-along type is a short code, and the four keys after it give that
                    ' piece's own weight and size.
                    Case "US_RA_TYPE" : JobFlow(index).USSortOptions.PubRideAlong = GetAnyShort(value)
                    Case "US_RA_PIECE_WEIGHT" : JobFlow(index).USSortOptions.PubRAWeight = GetAnyDouble(value)
                    Case "US_RA_PIECE_LENGTH" : JobFlow(index).USSortOptions.PubRALength = GetAnyDouble(value)
                    Case "US_RA_PIECE_HEIGHT" : JobFlow(index).USSortOptions.PubRAHeight = GetAnyDouble(value)
                    Case "US_RA_PIECE_THICKNESS" : JobFlow(index).USSortOptions.PubRAThickness = GetAnyDouble(value)
                    Case "US_ENTRY_STATE" : JobFlow(index).USSortOptions.OrigState = value
                    Case "US_ENTRY_COUNTY" : JobFlow(index).USSortOptions.OrigCity = value
                    Case "US_DFT_ENTY_POINT_ZIP" : JobFlow(index).USSortOptions.OrigZip = value
                    Case "US_ENTRY_LOCALE" : JobFlow(index).USSortOptions.OrigLocale = value
                    Case "US_DADC" : JobFlow(index).USSortOptions.USDADC = value
                    Case "US_DSCF" : JobFlow(index).USSortOptions.USDSCF = value
                    Case "US_DDU" : JobFlow(index).USSortOptions.USDDU = value
                    Case "US_PUB_TITLE" : JobFlow(index).USSortOptions.PubTitle = value
                    Case "US_PUB_NUMBER" : JobFlow(index).USSortOptions.PubNumber = value
                    Case "US_PUB_OWNER" : JobFlow(index).USSortOptions.PubOwner = value
                    Case "US_ED_CODE" : JobFlow(index).USSortOptions.PubEditionCode = value
                    Case "US_ISSUE_DATE" : JobFlow(index).USSortOptions.PubIssueDate = value
                    ' Left keeps only the first character, so "Yes" becomes "Y" and an empty value
                    ' stays empty. LIMITED_CIRCULATION below does the same.
                    Case "US_SCIENCE_AND_AGRICULTURE" : JobFlow(index).USSortOptions.ScienceOfAgriculture = Left(value, 1)
                    Case "US_LIMITED_CIRCULATION" : JobFlow(index).USSortOptions.LimitedCirculation = Left(value, 1)
                    Case "US_PERIODICAL_NEWS" : JobFlow(index).USSortOptions.News = GetAnyBoolean(value)
                    Case "US_CLASSROOM" : JobFlow(index).USSortOptions.Classroom = value
                    Case "US_PIECE_TYPE" : JobFlow(index).USSortOptions.PieceType = value
                    Case "US_PARCEL_TYPE" : JobFlow(index).USSortOptions.ParcelType = value
                    ' The boolean becomes the localized label that Le returns: PROFIT for True,
                    ' NON_PROFIT for False.
                    Case "US_PROFIT" : JobFlow(index).USSortOptions.Profit_nonProfit = BooleanToProfit(GetAnyBoolean(value))
                    Case "US_NON_PROFIT_NUMBER" : JobFlow(index).USSortOptions.NonProfitNumber = value
                    Case "US_MACHINE" : JobFlow(index).USSortOptions.Machinable = GetAnyBoolean(value)
                    Case "US_PRESORT" : JobFlow(index).USSortOptions.Presorted = GetAnyBoolean(value)
                    Case "US_COTRAYED" : JobFlow(index).USSortOptions.CoTraying = GetAnyBoolean(value)
                    Case "US_MERGED" : JobFlow(index).USSortOptions.Merged = GetAnyBoolean(value)
                    Case "US_CITYSTATE" : JobFlow(index).USSortOptions.CityState = GetAnyBoolean(value)
                    Case "US_FIVEPERCENT" : JobFlow(index).USSortOptions.FivePercent = GetAnyBoolean(value)
                    Case "US_BUNDLESONPALLETS" : JobFlow(index).USSortOptions.BundlesOnPallets = GetAnyBoolean(value)
                    Case "US_PALLETREALLOCATIONTOSCF" : JobFlow(index).USSortOptions.PalletReallocationToSCF = GetAnyBoolean(value)
                    Case "US_PALLETREALLOCATIONTOADC" : JobFlow(index).USSortOptions.PalletReallocationToADC = GetAnyBoolean(value)
                    Case "US_PALLETREALLOCATIONTOASFNDC" : JobFlow(index).USSortOptions.PalletReallocationToASFBMC = GetAnyBoolean(value)
                    Case "US_FORCE_SORT_TYPE" : JobFlow(index).USSortOptions.ForceSortType = value
                    Case "US_SURPRESS_OPTIONAL_3DG_PALLET" : JobFlow(index).USSortOptions.SuppressOptional3DGPallet = GetAnyBoolean(value)
                    Case "US_MAKE_PALLETS" : JobFlow(index).USSortOptions.USMakePallets = GetAnyBoolean(value)
                    Case "US_MAKE_FSF_PALLETS" : JobFlow(index).USSortOptions.MakeFSFPallets = GetAnyBoolean(value)
                    Case "US_ADVERTISEMENT" : JobFlow(index).USSortOptions.PercentAdvertising = GetAnyDouble(value)
                    Case "US_SUBSCRIBERFIELD" : JobFlow(index).USSortOptions.SubscriberField = value
                    Case "US_SUBSCRIBERYES" : JobFlow(index).USSortOptions.SubscriberYes = value
                    Case "US_SUBSCRIBERNO" : JobFlow(index).USSortOptions.SubscriberNo = value
                    Case "US_CONTAINER_TYPE_CODE" : JobFlow(index).USSortOptions.USContainerTypeCode = value
                    Case "US_NOMINPALLETMIN" : JobFlow(index).USSortOptions.NoMinPalletMin = GetAnyInteger(value)
                    Case "US_CONVERTSMALLPALLETSTOSACKS" : JobFlow(index).USSortOptions.ConvertSmallPalletsToSacks = GetAnyBoolean(value)
                    ' Groups is indexed by container kind. Slot 0 takes the bundle keys, 1 the
                    ' one-foot tray keys, 2 the two-foot tray keys, and 3 the pallet keys, where
                    ' Max holds the pallet's maximum weight.
                    Case "US_PALLETMAXWEIGHT" : JobFlow(index).USSortOptions.Groups(3).Max = GetAnyInteger(value)
                    Case "US_PALLETMAXLINEARFEET" : JobFlow(index).USSortOptions.Groups(3).LinearFeet = GetAnyInteger(value)
                    Case "US_BUNDLEFSSMAXTHICKNESS" : JobFlow(index).USSortOptions.BundleFSSMaxThickness = GetAnyDouble(value)
                    Case "US_BUNDLECRMAXTHICKNESS" : JobFlow(index).USSortOptions.BundleCRMaxThickness = GetAnyDouble(value)
                    Case "US_BUNDLEOTHERMAXTHICKNESS" : JobFlow(index).USSortOptions.BundleOtherMaxThickness = GetAnyDouble(value)
                    Case "US_TWO_FOOT_TRAY_MAX" : JobFlow(index).USSortOptions.Groups(2).Max = GetAnyInteger(value)
                    Case "US_TWO_FOOT_TRAY_MIN" : JobFlow(index).USSortOptions.Groups(2).Min = GetAnyInteger(value)
                    Case "US_ONE_FOOT_TRAY_MAX" : JobFlow(index).USSortOptions.Groups(1).Max = GetAnyInteger(value)
                    Case "US_ONE_FOOT_TRAY_MIN" : JobFlow(index).USSortOptions.Groups(1).Min = GetAnyInteger(value)
                    Case "US_MAX_BUNDLE_SIZE" : JobFlow(index).USSortOptions.Groups(0).Max = GetAnyInteger(value)
                    Case "US_MIN_BUNDLE_SIZE" : JobFlow(index).USSortOptions.Groups(0).Min = GetAnyInteger(value)
                    Case "US_FIRM_BUNDLE_MIN" : JobFlow(index).USSortOptions.FirmBundleMin = GetAnyShort(value)
                    Case "US_ALLOW_OVERFLOW" : JobFlow(index).USSortOptions.AllowOverFlow = GetAnyBoolean(value)
                    Case "US_EMM_TRAY1" : JobFlow(index).USSortOptions.EmmTray1 = GetAnyBoolean(value)
                    Case "US_EMM_TRAY2" : JobFlow(index).USSortOptions.EmmTray2 = GetAnyBoolean(value)
                    Case "US_MAIL_CLASS" : JobFlow(index).USSortOptions.MailClass = GetAnyShort(value)
                    Case "US_UNCODED_AS_SINGLE_PIECE" : JobFlow(index).USSortOptions.UncodedAsSinglePiece = GetAnyBoolean(value)
                    Case "US_CONTENT_MARKETING" : JobFlow(index).USSortOptions.ContentMarketing = GetAnyBoolean(value)
                    Case "US_MAILSPLITS" : JobFlow(index).USSortOptions.MailSplits = value
                    Case "US_FLATDOESNTQUALIFYMACHINABLE" : JobFlow(index).USSortOptions.FlatDoesntQualifyMachinable = GetAnyBoolean(value)
                    ' Most US_ELECTRONIC_* and US_MAILDAT_* keys fill mdo. DOSSF, DOMAILDAT and
                    ' CAPS_ACCOUNT_NUMBER go to USSortOptions instead.
                    Case "US_ELECTRONIC_SAVEPATH" : JobFlow(index).mdo.Path = value
                    Case "CUSTOMER_REFERENCE" : JobFlow(index).USSortOptions.CustomerReferenceNumber = value
                    Case "US_SERVICE_TYPE_CODEF" : JobFlow(index).USSortOptions.ServiceTypeCodeF = value
                    Case "US_SERVICE_TYPE_CODEB" : JobFlow(index).USSortOptions.ServiceTypeCodeB = value
                    Case "US_ELECTRONIC_DOSSF" : JobFlow(index).USSortOptions.DoShippingServicesFile = GetAnyBoolean(value)
                    Case "US_ELECTRONIC_INCLUDEPREPAREDFOR" : JobFlow(index).mdo.IncludePreparedForMailerInformation = GetAnyBoolean(value)
                    Case "US_ELECTRONIC_FOURTH_CUSTOMERNAME" : JobFlow(index).mdo.FourthPartyCustomerName = value
                    Case "US_ELECTRONIC_FOURTH_MAILERID" : JobFlow(index).mdo.FourthPartyMailerID = value
                    Case "US_ELECTRONIC_DO_CUSTOMS" : JobFlow(index).mdo.DoInternationalCustoms = GetAnyBoolean(value)
                    Case "US_ELECTRONIC_IMPORTERSREFERENCETYPE" : JobFlow(index).mdo.ImportersReferenceType = value
                    Case "US_ELECTRONIC_IMPORTERSREFERENCE" : JobFlow(index).mdo.ImportersReference = value
                    Case "US_ELECTRONIC_IMPORTERSTELEPHONENUMBER" : JobFlow(index).mdo.ImportersTelephoneNumber = value
                    Case "US_ELECTRONIC_IMPORTERSFAXNUMBER" : JobFlow(index).mdo.ImportersFaxNumber = value
                    Case "US_ELECTRONIC_IMPORTERSEMAILADDRESS" : JobFlow(index).mdo.ImportersEmailAddress = value
                    Case "US_ELECTRONIC_TOTALPACKAGEVALUE" : JobFlow(index).mdo.TotalPackageValue = value
                    Case "US_ELECTRONIC_DESCRIPTIONOFPACKAGE" : JobFlow(index).mdo.DescriptionOfPackage = value
                    Case "US_ELECTRONIC_CONTENTCOMMENTS" : JobFlow(index).mdo.ContentComments = value
                    Case "US_ELECTRONIC_PACKAGERESTRICTIONS" : JobFlow(index).mdo.PackageRestrictions = value
                    Case "US_ELECTRONIC_PACKAGERESTRICTIONCOMMENTS" : JobFlow(index).mdo.PackageRestrictionComments = value
                    Case "US_ELECTRONIC_CERTIFICATENUMBER" : JobFlow(index).mdo.CertificateNumber = value
                    Case "US_ELECTRONIC_INVOICENUMBER" : JobFlow(index).mdo.InvoiceNumber = value
                    Case "US_ELECTRONIC_PFC" : JobFlow(index).mdo.PFC = value
                    Case "US_ELECTRONIC_SENDERCUSTOMSREFERENCENUMBER" : JobFlow(index).mdo.SenderCustomsReferenceNumber = value
                    Case "US_MAILDAT_DOMAILDAT" : JobFlow(index).USSortOptions.DoMailDat = GetAnyBoolean(value)
                    Case "US_MAILDAT_HDR_LICENSEDUSEREMAIL" : JobFlow(index).mdo.HDR_LicensedUserEmail = value
                    Case "US_MAILDAT_HDR_LICENSEDUSERJOBNUMBER" : JobFlow(index).mdo.HDR_LicensedUsersJobNumber = value
                    Case "US_MAILDAT_HDR_SEGMENTINGCRITERIA" : JobFlow(index).mdo.HDR_SegmentingCriteria = value
                    Case "US_MAILDAT_HDR_ZAPAGENTCODE" : JobFlow(index).mdo.HDR_ZapAgentCode = value
                    Case "US_MAILDAT_CPT_DESCRIPTION" : JobFlow(index).mdo.CPT_Description = value
                    Case "US_MAILDAT_CSM_TRANSPORTATIONCARRIERID" : JobFlow(index).mdo.CSM_TransportationCarrierID = value
                    Case "US_MAILDAT_MPA_PAYMENTMETHOD" : JobFlow(index).mdo.MPA_PaymentMethod = value
                    Case "US_CAPS_ACCOUNT_NUMBER" : JobFlow(index).USSortOptions.CAPSAccountNumber = value
                    Case "US_MAILDAT_MPU_DESCRIPTOR" : JobFlow(index).mdo.MPU_Descriptor = value
                    Case "US_MAILDAT_PDR_MACHINEID" : JobFlow(index).mdo.PDR_MachineID = value
                    Case "US_MAILDAT_TRANSACTIONID" : JobFlow(index).mdo.TransactionID = value
                    Case "US_MAILDAT_SEG_DESCRIPTION" : JobFlow(index).mdo.SEG_Description = value
                    Case "US_MAILDAT_SEG_FULLSERVICE" : JobFlow(index).mdo.SEG_FullService = value
                    Case "US_MAILDAT_SEG_MOVEUPDATEMETHOD" : JobFlow(index).mdo.SEG_MoveUpdateMethod = value
                    Case "US_MAILDAT_CSAAGREEMENTID" : JobFlow(index).mdo.CSAAgreementID = value
                    Case "US_MAILDAT_DATSUBMISSIONDESCRIPTION" : JobFlow(index).mdo.Dat_Submision_Description = value
                    Case "US_MAILDAT_DELSTATDATE" : JobFlow(index).mdo.DelStatDate = value
                    Case "US_MAILDAT_FASTCONTENTID" : JobFlow(index).mdo.FAST_ContentID = value
                    Case "US_MAILDAT_FASTSCHEDULERID" : JobFlow(index).mdo.FAST_SchedulerID = value
                    Case "US_MAILDAT_MAILOWNERIDENTIFIER" : JobFlow(index).mdo.Mail_Owner_Identifier = value
                    Case "US_MAILDAT_POSTAGEPAYMENTMETHOD" : JobFlow(index).mdo.PostagePaymentMethod = value
                    Case "US_MAILDAT_TRUCKDISPATCHNUMBER" : JobFlow(index).mdo.Truck_DispatchNumber = value
                    Case "US_MAILDAT_UNIQUECODE" : JobFlow(index).mdo.UniqueCode = value
                    Case "US_RPT" : JobFlow(index).USExportRPTFile = value
                    ' The US label and report keys from here on fill printLabelsOptionUS and
                    ' printReportsOptionUS only. The shared keys above already set some of these
                    ' fields.
                    Case "PRINT_ALL_LABELS" : JobFlow(index).printLabelsOptionUS.PrintAllLabels = GetAnyBoolean(value)
                    Case "PALLET_PLACARD_PDF" : JobFlow(index).printLabelsOptionUS.PalletPlacardPDF = value
                    Case "US_TRAY_LABEL_HEIGHT" : JobFlow(index).printLabelsOptionUS.US_Tray_Label_Height = GetAnyDouble(value)
                    Case "US_TRAY_LABEL_WIDTH" : JobFlow(index).printLabelsOptionUS.US_Tray_Label_Width = GetAnyDouble(value)
                    Case "US_TRAY_MARGIN_LEFT" : JobFlow(index).printLabelsOptionUS.US_Tray_Margin_Left = GetAnyDouble(value)
                    Case "US_TRAY_MARGIN_TOP" : JobFlow(index).printLabelsOptionUS.US_Tray_Margin_Top = GetAnyDouble(value)
                    Case "DO_QUALIFICATION_REPORT" : JobFlow(index).printReportsOptionUS.DoQualificationReport = GetAnyBoolean(value)
                    Case "NUM_QUALIFICATION_REPORT_COPIES" : JobFlow(index).printReportsOptionUS.QualificationReportCopies = GetAnyInteger(value)
                    Case "SAVE_QUALIFICATION_REPORT_TO_FILE" : JobFlow(index).printReportsOptionUS.QualificationReportSave = value
                    Case "DO_PRODUCTION_REPORT" : JobFlow(index).printReportsOptionUS.doProductionReport = GetAnyBoolean(value)
                    Case "NUM_PRODUCTION_REPORT_COPIES" : JobFlow(index).printReportsOptionUS.ProductionReportCopies = GetAnyInteger(value)
                    Case "SAVE_PRODUCTION_REPORT_TO_FILE" : JobFlow(index).printReportsOptionUS.ProductionReportSave = value
                    Case "DO_MANIFEST_REPORT" : JobFlow(index).printReportsOptionUS.doManifestReport = GetAnyBoolean(value)
                    Case "NUM_MANIFEST_REPORT_COPIES" : JobFlow(index).printReportsOptionUS.ManifestReportCopies = GetAnyInteger(value)
                    Case "SAVE_MANIFEST_REPORT_TO_FILE" : JobFlow(index).printReportsOptionUS.ManifestReportSave = value
                    Case "DO_STATEMENT_OF_MAILING" : JobFlow(index).printReportsOptionUS.doStatementMailingReport = GetAnyBoolean(value)
                    Case "DO_POSTAGE_STATEMENTS" : JobFlow(index).printReportsOptionUS.doPostageStatements = GetAnyBoolean(value)
                    Case "NUM_POSTAGE_STATEMENTS_COPIES" : JobFlow(index).printReportsOptionUS.PostageStatementCopies = GetAnyInteger(value)
                    Case "SAVE_POSTAGE_FAX" : JobFlow(index).printReportsOptionUS.PostageStatementSave = value
                    Case "DO_PERIODICAL_REPORT" : JobFlow(index).printReportsOptionUS.doPeriodicalReport = GetAnyBoolean(value)
                    Case "NUM_PERIODICAL_REPORT_COPIES" : JobFlow(index).printReportsOptionUS.PeriodicalReportCopies = GetAnyShort(value)
                    Case "SAVE_PERIODICAL_REPORTS" : JobFlow(index).printReportsOptionUS.PeriodicalReportSave = value
                    Case "NUM_DROP_SHIP"
                        ' Any NUM_DROP_SHIP line turns the drop-ship report on, whatever the
                        ' count. "NUM_DROP_SHIP=0" still sets doDropShipReport to True, with zero
                        ' copies.
                        JobFlow(index).printReportsOptionUS.doDropShipReport = True
                        JobFlow(index).printReportsOptionUS.DropShipReportCopies = GetAnyShort(value)
                    Case "SAVE_DROP_SHIP" : JobFlow(index).printReportsOptionUS.DropShipReportSave = value
                    Case "NUM_DROP_SHIP_EVALUATION" : JobFlow(index).printReportsOptionUS.DropShipEvaluationCopies = GetAnyShort(value)
                    Case "SAVE_DROP_SHIP_EVALUATION" : JobFlow(index).printReportsOptionUS.DropShipEvaluationSave = value
                    Case "DO_VALIDATION_REPORT" : JobFlow(index).printReportsOptionUS.doValidationReport = GetAnyBoolean(value)
                    Case "SAVE_VALIDATION_REPORT_TO_PDF_FILE" : JobFlow(index).printReportsOptionUS.ValidationReportPDFSave = value
                    Case "DO_CASS_3553" : JobFlow(index).printReportsOptionUS.doCass3553Report = GetAnyBoolean(value)
                    Case "NUM_CASS_3553_COPIES" : JobFlow(index).printReportsOptionUS.Cass3553ReportCopies = GetAnyInteger(value)
                    Case "SAVE_CASS" : JobFlow(index).printReportsOptionUS.Cass3553ReportSave = value
                    ' Export keys write to the export opened by the last header. Before any header
                    ' in the job, currentExport is Nothing. Values are assigned as text; with
                    ' Option Strict Off, a field of another type is converted at run time, and
                    ' text that cannot be converted throws into the Catch.
                    Case "EXPORT_FILE_NAME" : currentExport.exportFile = value
                    Case "EXPORT_FILE_TYPE" : currentExport.exportFileType = value
                    Case "EXPORT_UNCODED_ADDRESS_ONLY" : currentExport.exportUncodedAddress = value
                    Case "EXPORT_UNCORRECTED" : currentExport.exportUncorrectable = value
                    Case "EXPORT_FOREIGN" : currentExport.exportForeign = value
                    Case "EXPORT_EXTRACONTROLFIELDS" : currentExport.exportExtraControlFields = value
                    Case "CA_EXPORT_CORRECTION_FIELDS" : currentExport.exportAddCorrectionFields = value
                    Case "ADD_ORIGINAL" : currentExport.exportAddOriginal = value
                    Case "EXPORT_ADD_ADDRESS_COMPONENTS" : currentExport.exportAddAddressComponents = value
                    Case "EXPORT_ADD_STATUS" : currentExport.exportAddStatus = value
                    Case "INCLUDE_ALL_FIELDS" : currentExport.exportIncludeAllFields = value
                    Case "LEADING_ZEROS" : currentExport.exportLeadingZeros = value
                    Case "ONLY_SORTED_RECORDS" : currentExport.exportOnlySortedRecords = value
                    Case "UNSORTED_RECORDS_AT_END" : currentExport.exportUnsortedAtEnd = value
                    Case "REVERSE_SORT_ORDER" : currentExport.exportReverseSortOrder = value
                    Case "CORRECTED_ADDRESS" : currentExport.exportCorrectedAddress = value
                    Case "VALID_ADDRESS" : currentExport.exportValidAddress = value
                    Case "ORIGINAL_ORDER" : currentExport.exportOriginalOrder = value
                    Case "EXPORT_COLUMN_HEADER" : currentExport.exportColumnHeader = value
                    Case "EXPORT_TEMPLATE" : currentExport.exportTemplate = value
                    Case "EXPORT_SPECIFY_DELIMITER" : currentExport.exportSpecifyDelimiter = value
                    Case "EXPORT_SURROUND_WITH_QUOTES" : currentExport.exportSurroundWithQuotes = value
                    Case "EXPORT_CHARACTER_SET" : currentExport.exportCharacterSet = value
                    Case "EXPORT_UNCODED_AMERICAN_ADDRESS" : currentExport.exportAmerican = value
                    Case Else
                        ' Prefix keys are tried only when no exact key matched. Any suffix is
                        ' accepted and ignored, so UPPERLOWER_FIELD_NUMBER1 and
                        ' UPPERLOWER_FIELD_NUMBER7 both just append their value, and the list
                        ' follows the order of the lines.
                        If key.StartsWith("UPPERLOWER_FIELD_NUMBER") Then
                            JobFlow(index).fieldFormattingOption.fieldsSelected.Add(value)
                        ElseIf key.StartsWith("DEMO_FIELD_NUMBER") Then
                            ' Same rule as the field-formatting list: each DEMO_FIELD_NUMBER line
                            ' appends its value, whatever number follows the prefix.
                            JobFlow(index).demographicOption.demoFieldsIncluded.Add(value)
                        ElseIf key.StartsWith("EXT_EXPORT_") Then
                            ' Every EXT_EXPORT_ key goes, with its full name, to the one
                            ' ExtendedExport object of the job, because ReadExtendedExportOptions
                            ' matches full key names. Keys it does not know are dropped there.
                            ReadExtendedExportOptions(JobFlow(index).automationExportOption.ExtendedExport, key, value)
                        ElseIf key.StartsWith("SQL_EXPORT_") Then
                            ' SQL export keys work the same way and fill the job's single
                            ' SqlExport object.
                            ReadSQLExportOptions(JobFlow(index).automationExportOption.SqlExport, key, value)
                        ElseIf key.StartsWith("US_PERMIT_HOLDER_") Then
                            ' The prefix is cut off before ReadUSCustomer sees the key, so
                            ' US_PERMIT_HOLDER_CITY arrives as CITY. US_MAILING_AGENT_ is also 17
                            ' characters long, and US_PREPARED_FOR_ is 16, which is why the
                            ' Substring starts differ.
                            ReadUSCustomer(JobFlow(index).USSortOptions.PermitHolder, key.Substring(17), value)
                        ElseIf key.StartsWith("US_MAILING_AGENT_") Then
                            ReadUSCustomer(JobFlow(index).USSortOptions.MailingAgent, key.Substring(17), value)
                        ElseIf key.StartsWith("US_PREPARED_FOR_") Then
                            ReadUSCustomer(JobFlow(index).USSortOptions.PreparedFor, key.Substring(16), value)
                        End If
                End Select
            Next
        Catch ex As Exception
            ' The message shows the last key and value parsed, which are the line that failed,
            ' along with the exception text. The read then returns False, and jobs or fields set
            ' before the failure stay in JobFlow.
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Invalid configuration file.") & Environment.NewLine & key & "=" & value & Environment.NewLine & ex.Message, Lt("Invalid"), False)
            Return False
        End Try

        ' True as soon as one START was read, even if that job had no END. An export still open at
        ' the end of the text is not stored, because only END or another header passes it to
        ' SetExport.
        Return jobsRead > 0
    End Function

    ''' <summary>
    ''' One key of a US sort party as Customer.WriteConfigFileUSString writes it, without its prefix.
    ''' </summary>
    Private Sub ReadUSCustomer(ByVal c As Customer, ByVal key As String, ByVal value As String)
        ' Keys are matched after the party prefix has been removed, and unknown keys are ignored.
        ' Fields are written on whichever Customer the caller passes: PermitHolder, MailingAgent
        ' or PreparedFor.
        Select Case key
            Case "COMPANY_NAME" : c.CustomerName = value
            Case "ADDRESS1" : c.Address = value
            Case "CITY" : c.City = value
            Case "STATE_PROVINCE" : c.ProvState = value
            Case "ZIP_POSTAL" : c.PCZip = value
            Case "EMAIL" : c.Email = value
            Case "TELEPHONE" : c.Telephone = value
            ' US_PERMIT_NUMBER replaces the whole permit object, while US_PERMIT_ZIP changes the
            ' current one. The number must therefore come before the zip; a zip read first is lost
            ' when the number line replaces the object.
            Case "US_PERMIT_NUMBER" : c.USPermit = New Customer.USPermitInfo(value, "")
            Case "US_PERMIT_ZIP" : c.USPermit.PermitZip = value
            ' MAILERID and CRID follow the same order rule. MAILERID builds a new mailer ID object
            ' and CRID only updates the existing one, so a CRID read before MAILERID is lost.
            Case "MAILERID" : c.USMailerID = New Customer.USMailerIDInfo("", value)
            Case "CRID" : c.USMailerID.CRID = value
            Case "PAFID" : c.USPAFID = value
        End Select
    End Sub

End Module
