''' <summary>
''' Holds the serializable US report settings: for each report, whether to produce it, how many
''' copies to make, which printer name and tray to use, and where to save it. Every property starts
''' as False, 0 or an empty string. PrintAnyReports reads the per-report do flags to tell whether
''' any report is wanted, so a new instance answers False.
''' </summary>
<Serializable()> _
Public Class PrintReportsOptionsUS

    ''' <summary>
    ''' doPrintReports and printAllReportsTo are not read by PrintAnyReports, which looks only at
    ''' the per-report flags.
    ''' </summary>
    Public Property doPrintReports As Boolean = False
    Public Property printAllReportsTo As String = ""

    ''' <summary>
    ''' The two export flags are also left out of PrintAnyReports.
    ''' </summary>
    Public Property ExportPaveFile As Boolean = False
    Public Property ExportCassFile As Boolean = False

    ''' <summary>
    ''' CertReport is not part of the PrintAnyReports check.
    ''' </summary>
    Public Property CertReport As Boolean = False

    Public Property DoQualificationReport As Boolean = False
    Public Property QualificationReportCopies As Integer = 0
    Public Property QualificationReportPrinterName As String = ""
    Public Property QualificationReportPrinterTray As Integer = 0
    Public Property QualificationReportSave As String = ""

    ''' <summary>
    ''' doProductionReport is not one of the flags that PrintAnyReports combines.
    ''' </summary>
    Public Property doProductionReport As Boolean = False
    Public Property ProductionReportCopies As Integer = 0
    Public Property ProductionReportSave As String = ""

    Public Property doManifestReport As Boolean = False
    Public Property ManifestReportCopies As Integer = 0
    Public Property ManifestReportPrinterName As String = ""
    Public Property ManifestReportPrinterTray As Integer = 0
    Public Property ManifestReportSave As String = ""

    Public Property doStatementMailingReport As Boolean = False
    Public Property StatementOfMailingReportCopies As Integer = 0
    Public Property StatementOfMailingReportPrinterName As String = ""
    Public Property StatementOfMailingReportPrinterTray As Integer = 0
    Public Property StatementOfMailingReportSave As String = ""
    ''' <summary>
    ''' The PDF copy count and save path are set separately from the printed statement's own copies
    ''' and save values.
    ''' </summary>
    Public Property StatementOfMailingReportCopiesPDF As Integer = 0
    Public Property StatementOfMailingReportSavePDF As String = ""

    Public Property doPostageStatements As Boolean = False
    Public Property PostageStatementCopies As Integer = 0
    Public Property PostageStatementPrinterName As String = ""
    Public Property PostageStatementPrinterTray As Integer = 0
    Public Property PostageStatementSave As String = ""
    Public Property PostageSequenceOverride As String = ""
    Public Property PostagePrintedName As String = ""
    Public Property PostagePrintedTelephone As String = ""

    Public Property doPeriodicalReport As Boolean = False
    ''' <summary>
    ''' These copy counts are Short, not Integer like the others, so values above 32767 overflow.
    ''' </summary>
    Public Property PeriodicalReportCopies As Short = 0
    Public Property PeriodicalReportSave As String = ""

    Public Property doDropShipReport As Boolean = False
    Public Property DropShipReportCopies As Short = 0
    Public Property DropShipReportSave As String = ""

    ''' <summary>
    ''' Drop ship evaluation, delivery and container reports have no do flag here, only copies and
    ''' save paths.
    ''' </summary>
    Public Property DropShipEvaluationCopies As Short = 0
    Public Property DropShipEvaluationSave As String = ""


    Public Property doValidationReport As Boolean = False
    Public Property ValidationReportCopies As Integer = 0
    Public Property ValidationReportSave As String = ""
    Public Property ValidationReportPDFSave As String = ""

    Public Property doCass3553Report As Boolean = False
    Public Property Cass3553ReportCopies As Integer = 0
    Public Property Cass3553ReportSave As String = ""

    Public Property DeliveryReportCopies As Short = 0
    Public Property DeliveryReportSave As String = ""

    Public Property ContainerReportCopies As Short = 0
    Public Property ContainerReportSave As String = ""

    ''' <summary>
    ''' Combines eight do flags with a non-short-circuit Or. For example, setting only
    ''' doManifestReport to True makes this True, while setting only doProductionReport leaves it
    ''' False.
    ''' </summary>
    Public ReadOnly Property PrintAnyReports As Boolean
        Get
            Return doCass3553Report _
                Or doValidationReport _
                Or doDropShipReport _
                Or doPeriodicalReport _
                Or doPostageStatements _
                Or doStatementMailingReport _
                Or doManifestReport _
                Or DoQualificationReport
        End Get
    End Property

End Class
