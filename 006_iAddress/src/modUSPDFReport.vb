''' <summary>
''' Builds PDF reports from tables in an open database, one function per report. Each function first
''' checks with db.DoesTableExist that its source table is present, and returns False without
''' building anything when it is missing. Otherwise it hands the table to one of three builders and
''' returns that builder's result. Most reports go through CreatePagePDFReport, which gets a SELECT
''' of every column plus the table name. The drop shipment, postage statement and CASS reports use
''' the background builders, which take only the table name.
''' </summary>
Module modUSPDFReport
    Function CreateOutsideCountyReports(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("Outside_County_Report") Then
            Return CreatePagePDFReport(db, filename, "SELECT * FROM Outside_County_Report", "Outside_County_Report")
        End If
        Return False
    End Function

    Function CreateDropShipReports(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("Drop_Shipment_Table") Then
            ' Drop shipment is the only report that uses the lock-page builder, and the trailing 1
            ' is passed to it unchanged.
            Return CreateBackgroundPDFReportInternalLockPage(db, "Drop_Shipment_Table", filename, 1)
        End If
        Return False
    End Function

    Function CreateUSQualicationReport(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("Qualification_Report_Table") Then
            Return CreatePagePDFReport(db, filename,
                                       "SELECT * FROM Qualification_Report_Table", "Qualification_Report_Table")
        End If
        Return False
    End Function

    Function CreateUSManifestReport(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("Manifest_Report_Table") Then
            Return CreatePagePDFReport(db, filename, "SELECT * FROM Manifest_Report_Table", "Manifest_Report_Table")
        End If
        Return False
    End Function

    Function CreateUSProductionReport(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("Production_Report_Table") Then
            Return CreatePagePDFReport(db, filename,
                                       "SELECT * FROM Production_Report_Table", "Production_Report_Table")
        End If
        Return False
    End Function

    Function CreateUSStatementOfMailing(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("US_Mailing_Summary_Report_Table") Then
            Return CreatePagePDFReport(db, filename,
                                       "SELECT * FROM US_Mailing_Summary_Report_Table",
                                       "US_Mailing_Summary_Report_Table")
        End If
        Return False
    End Function

    Function CreateUSValidationReport(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("ValidationReport") Then
            Return CreatePagePDFReport(db, filename, "SELECT * FROM ValidationReport", "ValidationReport")
        End If
        ' Only the validation report writes a log entry when its table is missing; the other
        ' functions return False without logging.
        FileLog(LOG_FILE_GENERIC, "Table does not exist ValidationReport")
        Return False
    End Function

    Function CreatePostageFaxReport(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("Postage_Statement_Table") Then
            ' The postage statement that ShowPostageStatement displays is built here by the
            ' background builder, from the table name alone.
            Return CreateBackgroundPDFReport(db, "Postage_Statement_Table", filename)
        End If
        Return False
    End Function

    Function CreateCASSReport(ByRef db As DBOLE, ByRef filename As String) As Boolean
        If db.DoesTableExist("cassreport") Then
            Return CreateBackgroundPDFReport(db, "cassreport", filename)
        End If
        Return False
    End Function

End Module
