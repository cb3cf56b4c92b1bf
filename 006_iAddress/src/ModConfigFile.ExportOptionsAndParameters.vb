' Turns key/value pairs from a configuration file into automation job settings held in
' typeAutomate.JobFlow, and classifies parameter names as legacy, EDGE_-prefixed, import or
' export. ReadExtendedExportOptions and ReadSQLExportOptions each apply one pair per call to an
' option object. ResetExport takes the Clone of a stored regular, dupe or common export for
' editing, and SetExport appends a Clone back to the matching list. SetAutomationDefaults swaps in
' a new JobFlowClass for an index, so it has to run before any ResetExport or SetExport call for
' that index, or the exports already stored there are dropped. With Option Compare Text, every =,
' <> and Select Case string test here ignores case.
Option Compare Text

Imports iAddress.modCASS
Imports System.Data.SqlClient
Imports System.IO
Imports iAddress.frmAddressVerifyCASS
Imports System.Environment

Partial Module ModConfigFile

    ''' <summary>
    ''' Returns True only if the customer names match (ignoring case, because of Option Compare
    ''' Text), the data record's USMailerIDs list holds the config's single USMailerID, and its
    ''' USPermits list holds the config's USPermit. Neither ByRef argument is reassigned.
    ''' </summary>
    Private Function USCustomerRecordLoadedProperly(ByRef custFromData As Customer, ByRef custFromCfg As Customer) As Boolean
        If custFromData.CustomerName <> custFromCfg.CustomerName Then
            Return False
        End If

        If custFromData.USMailerIDs.Contains(custFromCfg.USMailerID) = False Then
            Return False
        End If

        If custFromData.USPermits.Contains(custFromCfg.USPermit) = False Then
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Marks the job's export option for export and loads currentExport with the Clone of the
    ''' chosen list entry, or with a new ExportOptions when the list is too short. Whatever
    ''' ExportIterator holds on entry is ignored: the position is 0 for a blank legacyValue,
    ''' otherwise GetAnyShort(legacyValue), and that position is returned. Example: legacyValue "2",
    ''' exportType 0 and a RegularExport list with two entries gives 2 &gt; 2 False, so
    ''' currentExport becomes a new ExportOptions and 2 is returned. Only type 0 sets
    ''' DoNormalExport. Any type other than 0, 1 or 2 leaves currentExport as it was.
    ''' </summary>
    Private Function ResetExport(ByRef currentExport As ExportOptions, Index As Integer, exportType As Integer, legacyValue As String, ExportIterator As Integer) As Integer
        typeAutomate.JobFlow(Index).automationExportOption.DoExport = True
        If String.IsNullOrWhiteSpace(legacyValue) Then
            ExportIterator = 0
        Else
            ExportIterator = GetAnyShort(legacyValue)

        End If
        Select Case exportType
            Case 0
                typeAutomate.JobFlow(Index).automationExportOption.DoNormalExport = True
                With typeAutomate.JobFlow(Index).automationExportOption
                    ' Count must be strictly greater than the position. For a list of length n,
                    ' the valid positions are 0 to n-1.
                    If .RegularExport.Count > ExportIterator Then
                        currentExport = typeAutomate.JobFlow(Index).automationExportOption.RegularExport(ExportIterator).Clone
                    Else
                        currentExport = New ExportOptions

                    End If
                End With
            Case 1
                With typeAutomate.JobFlow(Index).automationExportOption
                    If .DupeExport.Count > ExportIterator Then
                        ' The count check and the copy both use ExportIterator as the position
                        ' in the dupe list.
                        currentExport = typeAutomate.JobFlow(Index).automationExportOption.DupeExport(ExportIterator).Clone
                    Else
                        currentExport = New ExportOptions
                    End If
                End With
            Case 2
                With typeAutomate.JobFlow(Index).automationExportOption
                    If .CommonExport.Count > ExportIterator Then
                        ' The count check and the copy both use ExportIterator as the position
                        ' in the common list.
                        currentExport = typeAutomate.JobFlow(Index).automationExportOption.CommonExport(ExportIterator).Clone
                    Else
                        currentExport = New ExportOptions
                    End If
                End With
        End Select

        Return ExportIterator
    End Function

    ''' <summary>
    ''' Puts a new JobFlowClass in this slot, which discards its export lists and every other
    ''' setting loaded so far. Only the CA sort tax rate, taken from ImpFile, and renameFields =
    ''' True are set afterwards.
    ''' </summary>
    Private Sub SetAutomationDefaults(ByRef index As Integer)

        typeAutomate.JobFlow(index) = New JobFlowClass
        typeAutomate.JobFlow(index).caSortOptions.taxRate = ImpFile.CASortOptions.taxRate
        typeAutomate.JobFlow(index).renameFields = True
    End Sub


    ''' <summary>
    ''' Applies one configuration key/value to the extended export options. Keys that are not listed
    ''' are ignored. Key matching ignores case because of Option Compare Text.
    ''' </summary>
    Private Sub ReadExtendedExportOptions(ByRef ExtendedExportOptions As ExtendedExportOptions, var As String, value As String)
        'reads custom exports from the configuration file
        With ExtendedExportOptions
            Select Case var

                Case "EXT_EXPORT_DO_EXPORT"
                    .doExport = GetAnyBoolean(value)
                Case "EXT_EXPORT_FILE_NAME"
                    .fileName = value
                Case "EXT_EXPORT_FILE_TYPE"
                    ' String.Equals is ordinal and case-sensitive, so Option Compare Text does not
                    ' apply here. Only these exact spellings are mapped to "Excel 2007 (XLSX)".
                    ' Any other value is stored as given.
                    If value.Equals("Excel 2007X") Then value = "Excel 2007 (XLSX)"
                    If value.Equals("Excel 2007B") Then value = "Excel 2007 (XLSX)"
                    .exportType = value

                Case "EXT_EXPORT_SELECT_QR_CODE"
                    .selectQRcodes = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_QR_CODE_HIT"
                    .selectQRcodeHit = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_QR_CODE_MISS"
                    .selectQRcodeMiss = GetAnyBoolean(value)

                Case "EXT_EXPORT_SELECT_VALID"
                    .selectValid = GetAnyBoolean(value)
                ' This key and "EXT_EXPORT_ORDER_" below both write .order, so whichever comes
                ' later in the file wins.
                Case "EXT_EXPORT_ORDER"
                    .order = GetAnyShort(value)
                Case "EXT_EXPORT_SELECT_CORRECTED"
                    .selectCorrected = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_UNCORRECTABLE"
                    .selectUncorrectable = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_FOREIGN"
                    .selectForeign = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_QUESTIONABLE"
                    .selectQuestionable = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES"
                    .selectNCOAMatches = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES_INDIVIDUAL"
                    .selectNCOAMatchesIndividual = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES_BUSINESS"
                    .selectNCOAMatchesBusiness = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES_FAMILY"
                    .selectNCOAMatchesFamily = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_NONMATCHES"
                    .selectNCOANonmatches = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_UNMATCHEABLES"
                    .selectNCOAUnmatcheables = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_NIXIES"
                    .selectNCOANixies = GetAnyBoolean(value)
                ' The DNM key sets selectCMA; the key name and the property name differ.
                Case "EXT_EXPORT_SELECT_NCOA_DNM"
                    .selectCMA = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_CDL"
                    .selectCDL = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_SORTED"
                    .selectSorted = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_UNCODED"
                    .selectUncoded = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_UNCODED_CA_ONLY"
                    .selectUncodedCAOnly = GetAnyBoolean(value)
                Case "EXT_EXPORT_ORDER_"
                    .order = GetAnyShort(value)
                Case "EXT_EXPORT_ORDER_REVERSE_BUNDLES"
                    .orderReverseInBundles = GetAnyBoolean(value)
                Case "EXT_EXPORT_ORDER_BY_FIELD_ASCENDING"
                    .orderByField_Ascending = GetAnyBoolean(value)
                Case "EXT_EXPORT_ORDER_BY_FIELD_FIELD_NAME"
                    .orderByField_FieldName = value
                Case "EXT_EXPORT_UNCODED_AT_END"
                    .uncodedAtEnd = GetAnyBoolean(value)
                Case "EXT_EXPORT_INCLUDE_AUDIT_LOG"
                    .includeAuditLog = GetAnyBoolean(value)
                Case "EXT_EXPORT_TEXTFILE_ADD_QUOTES"
                    .txtFieldQuotes = GetAnyBoolean(value)
                Case "EXT_EXPORT_TEXTFILE_HEADERS"
                    .txtHeaders = GetAnyBoolean(value)
                Case "EXT_EXPORT_TEXTFILE_SPECIFY_DELIMITER"
                    .txtSpecifyDelimiter = value
                Case "EXT_EXPORT_TEXTFILE_ACCENT_DOS_MODE"
                    .accentModeDOS = GetAnyBoolean(value)
                Case "EXT_EXPORT_LISTORDER_LEADING_ZERO"
                    .listorderLeadingZeros = GetAnyBoolean(value)
                Case "EXT_EXPORT_ACCESS_APPEND"
                    .accessAppendTable = GetAnyBoolean(value)
                Case "EXT_EXPORT_ACCESS_APPEND_TABLENAME"
                    .accessAppendTablename = value
                Case "EXT_EXPORT_FIXEDLENGTH_TEMPLATE"
                    .fixedLengthTemplate = value
                Case "EXT_EXPORT_CHARACTER_SET"
                    .characterSet = value
                Case "EXT_EXPORT_FIELDS"
                    ' Clearing first means the value replaces the field list instead of adding to
                    ' it, so a repeated key keeps only its last list. Example: "Name,City" leaves
                    ' two entries, Name and City.
                    .selectedFields.Clear()
                    .selectedFields.AddRange(Split(value, ",", , CompareMethod.Text))
            End Select

        End With


    End Sub

    ''' <summary>
    ''' Applies one SQL export key/value. The six field keys go into fixed mappedFields positions: 0
    ''' unique ID, 1 address 1, 2 address 2, 3 city, 4 province, 5 postal code. mappedFields must
    ''' therefore already have at least six slots. Keys that are not listed are ignored.
    ''' </summary>
    Private Sub ReadSQLExportOptions(ByRef inExportSQLOptions As ExportSQLOptions, var As String, val_Renamed As String)
        With inExportSQLOptions
            Select Case var
                Case "SQL_EXPORT_DO_EXPORT"
                    .doExport = GetAnyBoolean(val_Renamed)
                Case "SQL_EXPORT_FILE_NAME"
                    .fileName = val_Renamed
                Case "SQL_EXPORT_USE_DOUBLE_QUOTE"
                    .doubleQuote = GetAnyBoolean(val_Renamed)
                Case "SQL_EXPORT_FIELD_UNIQUE_ID"
                    .mappedFields(0) = val_Renamed
                Case "SQL_EXPORT_FIELD_ADDRESS1"
                    .mappedFields(1) = val_Renamed
                Case "SQL_EXPORT_FIELD_ADDRESS2"
                    .mappedFields(2) = val_Renamed
                Case "SQL_EXPORT_FIELD_CITY"
                    .mappedFields(3) = val_Renamed
                Case "SQL_EXPORT_FIELD_PROVINCE"
                    .mappedFields(4) = val_Renamed
                Case "SQL_EXPORT_FIELD_POSTAL_CODE"
                    .mappedFields(5) = val_Renamed
                Case "SQL_EXPORT_FIELD_UNIQUE_ID_TYPE"
                    .uniqueIDFileType = val_Renamed
                Case "SQL_EXPORT_AUDIT_LOG"
                    .auditLog = GetAnyBoolean(val_Renamed)
            End Select

        End With

    End Sub


    ''' <summary>
    ''' Appends a Clone of exportData to the job's dupe list (type 1), common list (type 2) or
    ''' regular list (any other type). Nothing is stored when exportData is Nothing or its
    ''' exportFile is blank. Each call adds a new entry, so list positions follow the order of
    ''' calls, and ResetExport later reads them back by those positions.
    ''' </summary>
    Private Sub SetExport(index As Integer, exportType As Integer, exportNum As Integer, ByRef exportData As ExportOptions)
        ' AndAlso short-circuits, so exportFile is never read when exportData is Nothing.
        If exportData IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(exportData.exportFile) Then
            With typeAutomate.JobFlow(index).automationExportOption
                Select Case exportType
                    Case 1
                        .DupeExport.Add(exportData.Clone)
                    Case 2
                        .CommonExport.Add(exportData.Clone)
                    Case Else
                        .RegularExport.Add(exportData.Clone)
                End Select

            End With
        End If
    End Sub


    ''' <summary>
    ''' Maps True to the key "PROFIT" and False to "NON_PROFIT", and returns whatever Le gives for
    ''' that key.
    ''' </summary>
    Private Function BooleanToProfit(ByRef value As Boolean) As String
        '  Get non-profit strings
        Dim strTemp As String
        Dim strResult As String
        If value = True Then
            strTemp = "PROFIT"
            strResult = Le(strTemp)
        Else
            strTemp = "NON_PROFIT"
            strResult = Le(strTemp)
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Case-insensitive membership test against a fixed list of names. Both
    ''' "NEW_LARGE_MAILBAG_FORMAT" and "NEW_LARGE_MAILBAGE_FORMAT" are accepted.
    ''' </summary>
    Private Function IsLegacyParameter(ByRef value As String) As Boolean
        Dim vbl = UCase(value)
        Select Case vbl
            Case "US_MAILDAT_HDR_USERLICENCECODE", "INPUT_FILE_TYPE", "DO_EXPORT", "PRINT_ALL_REPORTS", "DO_EVENT_MANAGER", "SOM_ID", "EVENT_MANAGER_FILE_PATH", "EVENT_MANAGER_CPC_NUMBER", "EVENT_MANAGER_CONTRACT_NUMBER", "EVENT_MANAGER_REFERENCE_NUMBER", "CREATE_MAILING_PLAN", "EVENT_MANAGER_PRINT_LABELS", "EVENT_MANAGER_PRINTER_NAME", "EVENT_MANAGER_PRINTER_TRAY", "EVENT_MANAGER_PRINT_PALLET", "USE_REPORT_STYLE_LABELS", "US_ENTRY_DISCOUNT", "US_SIMPLE_CARRIERROUTE", "DIMENSIONAL_SIZE", "NEW_LARGE_MAILBAG_FORMAT", "NEW_LARGE_MAILBAGE_FORMAT", "US_MAILDAT_SEG_CRID", "CUSTOMER_USPS_MAILERID", "US_MAILDAT_MAILERID", "US_PALLET_MAX", "US_PALLET_MIN", "USPERMITNUMBER", "US_MAILDAT_HDR_JOBID", "APPLYADDRESSCASING", "MACHINEABLE", "US_CARRIERROUTE", "PCT_MODE", "PCS_BAG_MIN", "US_SERVICE_TYPE_CODE", "US_DNDC", "US_PIECEMEETSDEFLECTIONSTANDARDS"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Calls ToUpper on value, so value must not be Nothing. Many of the names match entries in
    ''' IsExportParameter with an EDGE_ prefix, but the two sets differ. EDGE_INPUT_FILE and
    ''' EDGE_SQL_EXPORT_FILE_NAME have no unprefixed entry there, and PACKAGE_TAG_PDF and the PCT
    ''' names have no EDGE_ form here.
    ''' </summary>
    Private Function IsEdgeParameter(ByVal value As String) As Boolean
        Select Case value.ToUpper()
            Case "EDGE_INPUT_FILE",
                 "EDGE_BUNDLE_PDF",
                 "EDGE_CONTAINER_BAG_PDF",
                 "EDGE_MONOTAINER_PALLET_PDF",
                 "EDGE_NCOA_EXPORT_FILENAME",
                 "EDGE_SAVE_FILE_COMPLETE",
                 "EDGE_SAVE_REPORT_CORRECTED_TO_FILE",
                 "EDGE_SAVE_FILE_CORRECTED",
                 "EDGE_SAVE_FILE_SORTED",
                 "EDGE_SAVE_PERIODICAL_REPORTS",
                 "EDGE_SAVE_POSTAGE_FAX",
                 "EDGE_SAVE_PRODUCTION_REPORT_TO_FILE",
                 "EDGE_SAVE_QUALIFICATION_REPORT_TO_FILE",
                 "EDGE_SAVE_MANIFEST_REPORT_TO_FILE",
                 "EDGE_SAVE_REPORT_CONTAINER_TO_FILE",
                 "EDGE_SAVE_DELIVERY_TO_FILE",
                 "EDGE_SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE",
                 "EDGE_SAVE_STATEMENT_OF_MAILING_TO_FILE",
                 "EDGE_SAVE_VALIDATION_REPORT_TO_FILE",
                 "EDGE_SAVE_REPORT_UNCORRECTABLE_TO_FILE",
                 "EDGE_US_EXPORT_FILE_NAME",
                 "EDGE_PALLET_PLACARD_PDF",
                 "EDGE_MAILING_PLAN_FILE",
                 "EDGE_DEMOGRAPHIC_FILE_NAME",
                 "EDGE_DUPES_SAVE_COMMON_REPORT",
                 "EDGE_DUPES_SAVE_DUPE_REPORT",
                 "EDGE_SAVE_CASS",
                 "EDGE_SAVE_VALIDATION_REPORT_TO_PDF_FILE",
                 "EDGE_NCOA_PRINT_TRANSACTION_FILENAME",
                 "EDGE_SQL_EXPORT_FILE_NAME",
                 "EDGE_EXPORT_FILE_NAME"
                Return True

            Case Else
                Return False


        End Select


    End Function

    ''' <summary>
    ''' Only "INPUT_FILE" counts as an import parameter. Because of Option Compare Text,
    ''' "input_file" also matches.
    ''' </summary>
    Function IsImportParameter(ByVal value As String) As Boolean
        If value = "INPUT_FILE" Then

            Return True

        End If

        Return False
    End Function
    ''' <summary>
    ''' The value is not uppercased first, but Select Case still ignores case because of Option
    ''' Compare Text. The list names output files and paths for reports, PDFs, NCOA, dupes, PCT and
    ''' Mail.dat saves.
    ''' </summary>
    Function IsExportParameter(ByVal value As String) As Boolean

        Select Case value
            Case "US_EXPORT_FILE_NAME", "SAVE_PERIODICAL_REPORTS", "SAVE_POSTAGE_FAX", "SAVE_PRODUCTION_REPORT_TO_FILE", "SAVE_QUALIFICATION_REPORT_TO_FILE", "SAVE_MANIFEST_REPORT_TO_FILE", "SAVE_CASS", "PALLET_PLACARD_PDF", "CONTAINER_BAG_PDF", "PACKAGE_TAG_PDF", "BUNDLE_PDF", "MONOTAINER_PALLET_PDF", "MAILING_PLAN_FILE", "SAVE_REPORT_CORRECTED_TO_FILE", "SAVE_REPORT_CONTAINER_TO_FILE", "SAVE_DELIVERY_TO_FILE", "SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE", "SAVE_STATEMENT_OF_MAILING_TO_FILE", "SAVE_VALIDATION_REPORT_TO_PDF_FILE", "SAVE_REPORT_UNCORRECTABLE_TO_FILE", "SAVE_VALIDATION_REPORT_TO_FILE", "NCOA_EXPORT_FILENAME", "NCOA_PRINT_TRANSACTION_FILENAME", "DEMOGRAPHIC_FILE_NAME", "DUPES_SAVE_COMMON_REPORT", "DUPES_SAVE_DUPE_REPORT", "EXPORT_FILE_NAME", "PCT_EXPORT_FILENAME", "PCT_REPORT_FILENAME", "SAVE_FILE_CORRECTED", "SAVE_FILE_SORTED", "US_RPT", "REPORT_FILE", "US_MAILDAT_SAVEPATH", "US_ELECTRONIC_SAVEPATH"
                Return True
            Case Else
                Return False

        End Select

    End Function


End Module
