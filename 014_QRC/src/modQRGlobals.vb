''' <summary>
''' Holds shared campaign and path settings, automation constants and helpers for the app path and
''' one-decimal text, plus a report class pairing a name and SQL with a pie-chart flag.
''' </summary>
Module modQRGlobals

    Public QRCampaignID As Integer

    Public Const Automation_ON As Boolean = False
    Public Const CurrentAutoJobNumber As Int16 = 0
    Public DefaultInputPath As String
    Public DefaultOutputPath As String

    Public Function GetAppPath() As String
        Return GetApplicationPath()
    End Function
    Public Function OneDecimal(ByRef value As Double) As String
        ' CShort rounds value times ten to an Int16 (ties to even), so 2.34 gives 23 then 2.3;
        ' magnitudes above about 3276.7 overflow.
        Dim dv = CShort(value * 10) / 10
        ' Whole results get ".0" appended, so 3 gives "3.0" rather than "3".
        If (dv = CShort(dv)) Then Return CShort(dv).ToString & ".0" Else Return dv
    End Function


End Module
Public Class QRReport

    Property ReportName As String
        Get
            Return _ReportName
        End Get
        Set(value As String)
            _ReportName = value
        End Set
    End Property
    Private _ReportName As String

    Property ReportSQL As String

    Property MakePieChart As Boolean

    Sub New()

        ReportName = String.Empty
        ReportSQL = String.Empty
        ' New reports default to producing a pie chart.
        MakePieChart = True
    End Sub


End Class
