' Helpers used while reading a config file into the automation job flows held in
' jobWiz.typeAutomate.JobFlow. ResetExport picks a working ExportOptions copy for one job flow.
' SetExport later appends a clone of that working copy to the matching export list. The two Read
' routines map one key/value pair at a time onto extended or SQL export settings and ignore keys
' they do not know. SetAutomationDefaults replaces a whole job flow entry, so it has to run before
' that entry's other settings are read.
Imports CanlcpCLI.libCanlcp
Imports System.Net.Mail
Imports DataSquirrel
Imports PresortSquirrel
Imports Newtonsoft

Partial Module ModConfigFile

#Region "Private helper functions"

    ''' <summary>
    ''' True only when all three checks pass: the customer names are equal, and the config's single
    ''' mailer ID and permit each appear in the loaded record's lists. The first failing check
    ''' returns False.
    ''' </summary>
    Private Function USCustomerRecordLoadedProperly(ByRef custFromData As Customer, ByRef custFromCfg As Customer) As Boolean
        If custFromData.CustomerName <> custFromCfg.CustomerName Then Return False
        If Not custFromData.USMailerIDs.Contains(custFromCfg.USMailerID) Then Return False
        If Not custFromData.USPermits.Contains(custFromCfg.USPermit) Then Return False

        Return True
    End Function

#End Region

#Region "Helper/Partial Methods"

    ''' <summary>
    ''' The returned position comes from legacyValue, not from the incoming ExportIterator: blank
    ''' gives 0, otherwise the parsed short. The caller should keep the result and pass the edited
    ''' copy on to SetExport.
    ''' </summary>
    Private Function ResetExport(ByRef currentExport As ExportOptions, ByVal Index As Integer, ByVal exportType As Integer, ByVal legacyValue As String, ByVal ExportIterator As Integer) As Integer
        Dim exportStructure As List(Of ExportOptions)

        ' DoExport is set for every exportType, including ones that fall to Case Else, but
        ' DoNormalExport is set only for type 0.
        jobWiz.typeAutomate.JobFlow(Index).automationExportOption.DoExport = True
        If String.IsNullOrWhiteSpace(legacyValue) Then
            ExportIterator = 0 ' Fix for common export index
        Else
            ExportIterator = GetAnyShort(legacyValue)
        End If
        Select Case exportType
            Case 0
                jobWiz.typeAutomate.JobFlow(Index).automationExportOption.DoNormalExport = True
                exportStructure = jobWiz.typeAutomate.JobFlow(Index).automationExportOption.RegularExport
            Case 1
                exportStructure = jobWiz.typeAutomate.JobFlow(Index).automationExportOption.DupeExport
            Case 2
                exportStructure = jobWiz.typeAutomate.JobFlow(Index).automationExportOption.CommonExport
            ' An unknown type returns before currentExport is assigned, so the caller's object is
            ' left as it was.
            Case Else
                Return ExportIterator
        End Select
        ' The size check and the copy both use ExportIterator as the position in the list.
        ' For example, a common list of one entry with legacyValue "2" gets a new ExportOptions,
        ' because 1 > 2 is false.
        If exportStructure.Count > ExportIterator Then
            ' A clone is used so that edits to the working copy do not reach the stored list entry
            ' until SetExport adds a new one.
            currentExport = exportStructure(ExportIterator).Clone
        Else
            currentExport = New ExportOptions
        End If
        Return ExportIterator
    End Function

    Private Sub SetAutomationDefaults(ByRef index As Integer)
        ' The new JobFlowClass discards anything already stored at this index. The tax rate is
        ' then copied from ImpFile, and the rename-fields step is switched on.
        jobWiz.typeAutomate.JobFlow(index) = New JobFlowClass()
        jobWiz.typeAutomate.JobFlow(index).caSortOptions.taxRate = ImpFile.CASortOptions.taxRate
        jobWiz.typeAutomate.JobFlow(index).renameFields = True ' Add Rename Fields Automation Step
    End Sub

    Private Sub ReadExtendedExportOptions(ByRef ExtendedExportOptions As ExtendedExportOptions, ByVal var As String, _
                                              ByVal value As String)
        With ExtendedExportOptions
            ' Each call sets at most one field. Keys that are not listed fall to Case Else and
            ' change nothing, so one options object can be filled by calling this for every line
            ' of a section.
            Select Case var
                Case "EXT_EXPORT_DO_EXPORT" : .doExport = GetAnyBoolean(value)
                Case "EXT_EXPORT_FILE_NAME" : .fileName = value
                Case "EXT_EXPORT_FILE_TYPE"
                    ' Both legacy Excel codes map to the same stored label, and any other value is
                    ' stored unchanged.
                    If value.Equals("Excel 2007X") Then
                        .exportType = "Excel 2007 (XLSX)"        'maintained for backwards compatibility
                    ElseIf value.Equals("Excel 2007B") Then
                        .exportType = "Excel 2007 (XLSX)"          'major change for 4.0.7 release
                    Else
                        .exportType = value
                    End If
                Case "EXT_EXPORT_SELECT_QR_CODE" : .selectQRcodes = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_QR_CODE_HIT" : .selectQRcodeHit = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_QR_CODE_MISS" : .selectQRcodeMiss = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_VALID" : .selectValid = GetAnyBoolean(value)
                ' EXT_EXPORT_ORDER and EXT_EXPORT_ORDER_ both write .order, so whichever line
                ' comes later in the file wins.
                Case "EXT_EXPORT_ORDER" : .order = GetAnyShort(value)
                Case "EXT_EXPORT_SELECT_CORRECTED" : .selectCorrected = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_UNCORRECTABLE" : .selectUncorrectable = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_FOREIGN" : .selectForeign = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_QUESTIONABLE" : .selectQuestionable = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES" : .selectNCOAMatches = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES_INDIVIDUAL" : .selectNCOAMatchesIndividual = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES_BUSINESS" : .selectNCOAMatchesBusiness = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_MATCHES_FAMILY" : .selectNCOAMatchesFamily = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_NONMATCHES" : .selectNCOANonmatches = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_UNMATCHEABLES" : .selectNCOAUnmatcheables = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_NIXIES" : .selectNCOANixies = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_DNM" : .selectCMA = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_NCOA_CDL" : .selectCDL = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_SORTED" : .selectSorted = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_UNCODED" : .selectUncoded = GetAnyBoolean(value)
                Case "EXT_EXPORT_SELECT_UNCODED_CA_ONLY" : .selectUncodedCAOnly = GetAnyBoolean(value)
                Case "EXT_EXPORT_ORDER_" : .order = GetAnyShort(value)
                Case "EXT_EXPORT_ORDER_REVERSE_BUNDLES" : .orderReverseInBundles = GetAnyBoolean(value)
                Case "EXT_EXPORT_ORDER_BY_FIELD_ASCENDING" : .orderByField_Ascending = GetAnyBoolean(value)
                Case "EXT_EXPORT_ORDER_BY_FIELD_FIELD_NAME" : .orderByField_FieldName = value
                Case "EXT_EXPORT_UNCODED_AT_END" : .uncodedAtEnd = GetAnyBoolean(value)
                Case "EXT_EXPORT_INCLUDE_AUDIT_LOG" : .includeAuditLog = GetAnyBoolean(value)
                Case "EXT_EXPORT_TEXTFILE_ADD_QUOTES" : .txtFieldQuotes = GetAnyBoolean(value)
                Case "EXT_EXPORT_TEXTFILE_HEADERS" : .txtHeaders = GetAnyBoolean(value)
                Case "EXT_EXPORT_TEXTFILE_SPECIFY_DELIMITER" : .txtSpecifyDelimiter = value
                Case "EXT_EXPORT_TEXTFILE_ACCENT_DOS_MODE" : .accentModeDOS = GetAnyBoolean(value)
                Case "EXT_EXPORT_LISTORDER_LEADING_ZERO" : .listorderLeadingZeros = GetAnyBoolean(value)
                Case "EXT_EXPORT_ACCESS_APPEND" : .accessAppendTable = GetAnyBoolean(value)
                Case "EXT_EXPORT_ACCESS_APPEND_TABLENAME" : .accessAppendTablename = value
                Case "EXT_EXPORT_FIXEDLENGTH_TEMPLATE" : .fixedLengthTemplate = value
                Case "EXT_EXPORT_CHARACTER_SET" : .characterSet = value
                Case "EXT_EXPORT_FIELDS"
                    ' The list is cleared first, so a repeated EXT_EXPORT_FIELDS line replaces the
                    ' earlier selection instead of adding to it. Split does not trim, so "A, B"
                    ' stores "A" and " B".
                    .selectedFields.Clear()
                    .selectedFields.AddRange(Split(value, ","))
                Case Else

            End Select
        End With
    End Sub

    Private Sub ReadSQLExportOptions(ByRef inExportSQLOptions As ExportSQLOptions, ByVal var As String, _
                                              ByVal val_Renamed As String)
        With inExportSQLOptions
            ' Unknown keys are ignored, the same way as in ReadExtendedExportOptions.
            Select Case var
                Case "SQL_EXPORT_DO_EXPORT" : .doExport = GetAnyBoolean(val_Renamed)
                Case "SQL_EXPORT_FILE_NAME" : .fileName = val_Renamed
                Case "SQL_EXPORT_USE_DOUBLE_QUOTE" : .doubleQuote = GetAnyBoolean(val_Renamed)
                ' mappedFields is indexed by fixed slot: 0 unique ID, 1 address 1, 2 address 2, 3
                ' city, 4 province, 5 postal code, so the array must already have at least six
                ' entries.
                Case "SQL_EXPORT_FIELD_UNIQUE_ID" : .mappedFields(0) = val_Renamed
                Case "SQL_EXPORT_FIELD_ADDRESS1" : .mappedFields(1) = val_Renamed
                Case "SQL_EXPORT_FIELD_ADDRESS2" : .mappedFields(2) = val_Renamed
                Case "SQL_EXPORT_FIELD_CITY" : .mappedFields(3) = val_Renamed
                Case "SQL_EXPORT_FIELD_PROVINCE" : .mappedFields(4) = val_Renamed
                Case "SQL_EXPORT_FIELD_POSTAL_CODE" : .mappedFields(5) = val_Renamed
                Case "SQL_EXPORT_FIELD_UNIQUE_ID_TYPE" : .uniqueIDFileType = val_Renamed
                Case "SQL_EXPORT_AUDIT_LOG" : .auditLog = GetAnyBoolean(val_Renamed)
                Case Else
            End Select
        End With
    End Sub

    Private Sub SetExport(ByVal index As Integer, ByVal exportType As Integer, ByVal exportNum As Integer, ByRef exportData As ExportOptions)
        ' An export with no output file name is dropped without being added, so a blank export
        ' section creates no list entry.
        If exportData Is Nothing OrElse String.IsNullOrWhiteSpace(exportData.exportFile) Then Return
        ' Cloning lets the caller keep reusing exportData for the next export without changing the
        ' entry that was just added.
        Dim newExport As ExportOptions = exportData.Clone
        With jobWiz.typeAutomate.JobFlow(index).automationExportOption
            Select Case exportType
                Case 1
                    .DupeExport.Add(newExport)
                Case 2
                    .CommonExport.Add(newExport)
                ' Type 0 and any other value outside 1 and 2 go to RegularExport, whereas
                ' ResetExport returns early for values outside 0 to 2.
                Case Else
                    .RegularExport.Add(newExport)
            End Select
        End With
    End Sub

    Private Function BooleanToProfit(ByRef value As Boolean) As String
        ' True passes the "PROFIT" key to Le and False passes "NON_PROFIT".
        If value Then
            Return Le("PROFIT")
        Else
            Return Le("NON_PROFIT")
        End If
    End Function

#End Region

End Module
