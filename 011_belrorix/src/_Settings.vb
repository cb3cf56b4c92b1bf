' Holds serializable print and export settings for a run of reports, one group of properties per
' report: an on switch, a copy count, often a printer name and tray, and one or more save paths.
' Every value starts at False, zero or an empty string, so a newly created object asks for no
' output. PrintAnyReports derives a single answer from the per-report switches. Settings_Options
' carries two separate string settings in the same serializable way.
Option Strict Off
Option Explicit On
<Serializable>
Public Class PrintReportsOptionsUS
    ''' <summary>
    ''' PrintAnyReports does not read this switch; only the per-report do switches feed that answer.
    ''' </summary>
    Public Property doPrintReports As Boolean = False
    Public Property printAllReportsTo As String = ""
    Public Property ExportPaveFile As Boolean = False
    Public Property ExportCassFile As Boolean = False
    Public Property CertReport As Boolean = False 'CASS Certification Report POSTPONED

    Public Property DoQualificationReport As Boolean = False
    Public Property QualificationReportCopies As Integer = 0
    Public Property QualificationReportPrinterName As String = ""
    Public Property QualificationReportPrinterTray As Integer = 0 ' obsolete
    Public Property QualificationReportSave As String = ""

    ''' <summary>
    ''' The production report switch is not among the flags PrintAnyReports combines, so turning on
    ''' only this one still leaves PrintAnyReports False.
    ''' </summary>
    Public Property doProductionReport As Boolean = False
    Public Property ProductionReportCopies As Integer = 0
    Public Property ProductionReportSave As String = ""

    Public Property doManifestReport As Boolean = False
    Public Property ManifestReportCopies As Integer = 0
    Public Property ManifestReportPrinterName As String = ""
    Public Property ManifestReportPrinterTray As Integer = 0 ' obsolete
    Public Property ManifestReportSave As String = ""

    Public Property doStatementMailingReport As Boolean = False
    Public Property StatementOfMailingReportCopies As Integer = 0
    Public Property StatementOfMailingReportPrinterName As String = ""
    Public Property StatementOfMailingReportPrinterTray As Integer = 0
    Public Property StatementOfMailingReportSave As String = ""
    Public Property StatementOfMailingReportCopiesPDF As Integer = 0
    Public Property StatementOfMailingReportSavePDF As String = ""

    ' 8485
    Public Property doPostageStatements As Boolean = False
    Public Property PostageStatementCopies As Integer = 0
    Public Property PostageStatementPrinterName As String = ""
    Public Property PostageStatementPrinterTray As Integer = 0
    Public Property PostageStatementSave As String = ""
    Public Property PostageSequenceOverride As String = ""
    Public Property PostagePrintedName As String = ""
    Public Property PostagePrintedTelephone As String = ""
    ' 8485

    Public Property doPeriodicalReport As Boolean = False
    ''' <summary>
    ''' Copy counts in this group and the next are Short, so they top out at 32767, unlike the
    ''' Integer counts above.
    ''' </summary>
    Public Property PeriodicalReportCopies As Short = 0
    Public Property PeriodicalReportSave As String = ""

    Public Property doDropShipReport As Boolean = False
    Public Property DropShipReportCopies As Short = 0
    Public Property DropShipReportSave As String = ""
    Public Property DropShipEvaluationCopies As Short = 0 ' Printer copies print at runtime
    Public Property DropShipEvaluationSave As String = "" ' Printer copies print at runtime

    Public Property doValidationReport As Boolean = False
    Public Property ValidationReportCopies As Integer = 0
    Public Property ValidationReportSave As String = ""
    Public Property ValidationReportPDFSave As String = ""

    Public Property doCass3553Report As Boolean = False 'CASS 3553 Report equivalent to 3602 or PostalOneview, same system
    Public Property Cass3553ReportCopies As Integer = 0
    Public Property Cass3553ReportSave As String = ""

    Public Property DeliveryReportCopies As Short = 0
    Public Property DeliveryReportSave As String = "" ' Printer copies print at runtime

    Public Property ContainerReportCopies As Short = 0
    Public Property ContainerReportSave As String = ""  ' Printer copies print at runtime

    ''' <summary>
    ''' Computed from eight switches on every read, so it stores nothing of its own, and a new
    ''' report's switch must be added to the expression to be counted.
    ''' </summary>
    Public ReadOnly Property PrintAnyReports As Boolean
        Get
            ' Or, not OrElse, evaluates every operand. With plain Boolean properties the result is
            ' the same: True if any listed switch is True.
            Return doCass3553Report Or doValidationReport Or doDropShipReport Or doPeriodicalReport Or
                doPostageStatements Or doStatementMailingReport Or doManifestReport Or DoQualificationReport
        End Get
    End Property

End Class ' PrintReportsOptionsUS

''' <summary>
''' A second serializable settings holder with two string values, both empty by default.
''' </summary>
<Serializable>
Public Class Settings_Options
    Public Property OELlineSetting As String = ""
    Public Property AUTOprefixAdded As String = ""
End Class
