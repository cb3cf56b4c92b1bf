' Classifies configuration parameter names into legacy, edge, import and export groups, with one
' Boolean test per group that returns True when the name is in that group's fixed list. Each test
' is a single Select Case over string literals and shares no state with the others, so callers may
' run them in any order. The legacy and edge tests uppercase the name before matching, while the
' import and export tests compare the name exactly as given.
Partial Module ModConfigFile


    ''' <summary>
    ''' The name is passed ByRef but only read, so the caller's string is left unchanged; UCase lets
    ''' a name such as "us_dndc" match "US_DNDC" and return True.
    ''' </summary>
    Private Function IsLegacyParameter(ByRef value As String) As Boolean
        'check for parameter usage
        Select Case UCase(value)
            'US Parameters
            Case "US_MAILDAT_HDR_USERLICENCECODE",
             "INPUT_FILE_TYPE",
             "DO_EXPORT",
             "PRINT_ALL_REPORTS",
             "DO_EVENT_MANAGER",
             "SOM_ID",
             "EVENT_MANAGER_FILE_PATH",
             "EVENT_MANAGER_CPC_NUMBER",
             "EVENT_MANAGER_CONTRACT_NUMBER",
             "EVENT_MANAGER_REFERENCE_NUMBER",
             "CREATE_MAILING_PLAN",
             "EVENT_MANAGER_PRINT_LABELS",
             "EVENT_MANAGER_PRINTER_NAME",
             "EVENT_MANAGER_PRINTER_TRAY",
             "EVENT_MANAGER_PRINT_PALLET",
             "USE_REPORT_STYLE_LABELS",
             "US_ENTRY_DISCOUNT",
             "US_SIMPLE_CARRIERROUTE",
             "DIMENSIONAL_SIZE",
             "NEW_LARGE_MAILBAG_FORMAT",
             "NEW_LARGE_MAILBAGE_FORMAT",
             "US_MAILDAT_SEG_CRID",
             "CUSTOMER_USPS_MAILERID",
             "US_MAILDAT_MAILERID",
             "US_PALLET_MAX",
             "US_PALLET_MIN",
             "USPERMITNUMBER",
             "US_MAILDAT_HDR_JOBID",
             "APPLYADDRESSCASING",
             "MACHINEABLE",
             "US_CARRIERROUTE",
             "PCT_MODE",
             "PCS_BAG_MIN",
             "US_SERVICE_TYPE_CODE",
             "US_DNDC",
             "US_PIECEMEETSDEFLECTIONSTANDARDS"
                ' Both spellings, NEW_LARGE_MAILBAG_FORMAT and NEW_LARGE_MAILBAGE_FORMAT, are
                ' counted as legacy names.
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Uppercasing with ToUpper gives a case-insensitive match, but a Nothing argument raises a
    ''' NullReferenceException here instead of returning False.
    ''' </summary>
    Private Function IsEdgeParameter(value As String) As Boolean
        'check for parameter usage
        Select Case value.ToUpper
            'edge parameters
            Case "EDGE_INPUT_FILE", "EDGE_BUNDLE_PDF",
             "EDGE_CONTAINER_BAG_PDF", "EDGE_MONOTAINER_PALLET_PDF", "EDGE_NCOA_EXPORT_FILENAME",
             "EDGE_SAVE_FILE_COMPLETE", "EDGE_SAVE_REPORT_CORRECTED_TO_FILE", "EDGE_SAVE_FILE_CORRECTED",
             "EDGE_SAVE_FILE_SORTED", "EDGE_SAVE_PERIODICAL_REPORTS", "EDGE_SAVE_POSTAGE_FAX", "EDGE_SAVE_PRODUCTION_REPORT_TO_FILE",
             "EDGE_SAVE_QUALIFICATION_REPORT_TO_FILE", "EDGE_SAVE_MANIFEST_REPORT_TO_FILE",
             "EDGE_SAVE_REPORT_CONTAINER_TO_FILE", "EDGE_SAVE_DELIVERY_TO_FILE",
             "EDGE_SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE", "EDGE_SAVE_STATEMENT_OF_MAILING_TO_FILE", "EDGE_SAVE_VALIDATION_REPORT_TO_FILE",
             "EDGE_SAVE_REPORT_UNCORRECTABLE_TO_FILE", "EDGE_US_EXPORT_FILE_NAME", "EDGE_PALLET_PLACARD_PDF", "EDGE_MAILING_PLAN_FILE",
             "EDGE_DEMOGRAPHIC_FILE_NAME", "EDGE_DUPES_SAVE_COMMON_REPORT", "EDGE_DUPES_SAVE_DUPE_REPORT", "EDGE_SAVE_CASS",
             "EDGE_SAVE_VALIDATION_REPORT_TO_PDF_FILE", "EDGE_NCOA_PRINT_TRANSACTION_FILENAME", "EDGE_SQL_EXPORT_FILE_NAME",
             "EDGE_EXPORT_FILE_NAME"
                ' Several names here are the EDGE_-prefixed forms of names tested by
                ' IsImportParameter and IsExportParameter, for example EDGE_INPUT_FILE for
                ' INPUT_FILE and EDGE_SAVE_CASS for SAVE_CASS.
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' The value is not uppercased first, so it must be written exactly as INPUT_FILE to match
    ''' under the comparison in effect.
    ''' </summary>
    Public Function IsImportParameter(value As String) As Boolean
        Select Case value
            Case "INPUT_FILE"
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Function IsExportParameter(value As String) As Boolean
        Select Case value
            ' As with the import test, names are matched as written, without uppercasing.
            Case "US_EXPORT_FILE_NAME", "SAVE_PERIODICAL_REPORTS", "SAVE_POSTAGE_FAX",
                 "SAVE_PRODUCTION_REPORT_TO_FILE", "SAVE_QUALIFICATION_REPORT_TO_FILE", "SAVE_MANIFEST_REPORT_TO_FILE",
                 "SAVE_CASS", "PALLET_PLACARD_PDF", "CONTAINER_BAG_PDF", "PACKAGE_TAG_PDF", "BUNDLE_PDF",
                 "MONOTAINER_PALLET_PDF", "MAILING_PLAN_FILE", "SAVE_REPORT_CORRECTED_TO_FILE", "SAVE_REPORT_CONTAINER_TO_FILE",
                 "SAVE_DELIVERY_TO_FILE", "SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE", "SAVE_STATEMENT_OF_MAILING_TO_FILE", "SAVE_VALIDATION_REPORT_TO_PDF_FILE",
                 "SAVE_REPORT_UNCORRECTABLE_TO_FILE", "NCOA_EXPORT_FILENAME", "NCOA_PRINT_TRANSACTION_FILENAME", "DEMOGRAPHIC_FILE_NAME",
                 "DUPES_SAVE_COMMON_REPORT", "DUPES_SAVE_DUPE_REPORT", "EXPORT_FILE_NAME", "PCT_EXPORT_FILENAME", "PCT_REPORT_FILENAME",
                 "SAVE_FILE_CORRECTED", "SAVE_FILE_SORTED", "US_RPT", "REPORT_FILE", "US_MAILDAT_SAVEPATH", "US_ELECTRONIC_SAVEPATH"
                ' Names that reach this return are the output file and report path settings listed
                ' above.
                Return True
            ' Any other name returns False, including the EDGE_-prefixed forms, which only
            ' IsEdgeParameter recognises.
            Case Else
                Return False
        End Select
    End Function
End Module
