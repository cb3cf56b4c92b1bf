''' <summary>
''' Serializable settings for automated export runs: two flags that start False, three lists of
''' ExportOptions, extended and SQL option objects, and a report string. Every list and option
''' object is created with the instance, so none starts as Nothing.
''' </summary>
<Serializable()>
Public Class AutomationExportOptions
    Public Property DoExport As Boolean = False
    Public Property DoNormalExport As Boolean = False
    Public Property RegularExport As New List(Of iAddress.ExportOptions)
    Public Property DupeExport As New List(Of iAddress.ExportOptions)
    Public Property CommonExport As New List(Of iAddress.ExportOptions)
    Public Property ExtendedExport As New ExtendedExportOptions
    Public Property SqlExport As New ExportSQLOptions
    Public Property RptExport As String = String.Empty
End Class
