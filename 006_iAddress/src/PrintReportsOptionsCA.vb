''' <summary>
''' Holds report printing and saving settings as plain auto-properties with no logic of their own,
''' so callers read and write each value directly. The Serializable attribute lets an instance be
''' persisted and restored through .NET serialization, carrying every property value with it.
''' </summary>
<Serializable>
Public Class PrintReportsOptionsCA

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string calls on an untouched instance do
    ''' not throw a null reference error.
    ''' </summary>
    Public Property reportTemplate As String = ""

    ''' <summary>
    ''' Copy counts are Short and start at 0; nothing here bounds them, so negative values are
    ''' accepted.
    ''' </summary>
    Public Property reportValidationCopies As Short = 0
    Public Property reportUncorrectableCopies As Short = 0
    Public Property reportCorrectedCopies As Short = 0
    Public Property reportStatmentMailingCopies As Short = 0
    Public Property reportStatementMailingCopiesPDF As Short = 0
    Public Property reportContainerCopies As Short = 0
    Public Property reportDeliveryCopies As Short = 0

    ''' <summary>
    ''' Each do flag is independent of its matching copy count, and this class does not keep the two
    ''' consistent.
    ''' </summary>
    Public Property doValidationReport As Boolean = False
    Public Property doUncorrectableReport As Boolean = False
    Public Property doCorrectedReport As Boolean = False
    Public Property doStatementMailingReport As Boolean = False
    Public Property doContainerReport As Boolean = False
    Public Property doDeliveryReport As Boolean = False

    Public Property reportQualificationCopies As Short = 0
    Public Property reportProductionCopies As Short = 0
    Public Property reportManifestCopies As Short = 0
    Public Property reportPostageStatementsCopies As Short = 0
    Public Property reportPeriodicalReportCopies As Short = 0
    Public Property reportCass3553Copies As Short = 0
    ''' <summary>
    ''' These two drop ship counts are Integer, unlike the Short counts around them, so changing
    ''' either type changes the shape of serialized data.
    ''' </summary>
    Public Property reportDropShipCopies As Integer = 0
    Public Property reportDropShipEvaluationCopies As Integer = 0

    Public Property doQualificationReport As Boolean = False
    Public Property doProductionReport As Boolean = False
    Public Property doManifestReport As Boolean = False
    Public Property doPostageStatementsReport As Boolean = False
    Public Property doPeriodicalReport As Boolean = False
    Public Property doCass3553Report As Boolean = False
    Public Property doDropShipForms As Boolean = False
    Public Property doDropShipEvaluation As Boolean = False


    Public Property saveReportValidation As String = ""
    Public Property saveReportValidationPDF As String = ""
    Public Property saveUncorrectableReport As String = ""
    Public Property saveCorrectedReport As String = ""
    Public Property saveReportStatmentMailing As String = ""
    Public Property saveReportStatementMailingPDF As String = ""
    Public Property saveReportContainer As String = ""
    Public Property saveReportDelivery As String = ""

    Public Property saveReportsPrefix As String = ""
    Public Property saveReportsPath As String = ""

    Public Property printReportsPrinter As String = ""

    ''' <summary>
    ''' Has no initializer, so it takes Integer's default of 0, like the other numeric properties.
    ''' </summary>
    Public Property printReportsTray As Integer

End Class
