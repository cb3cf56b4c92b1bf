''' <summary>
''' Program-wide shared fields, and a count of running instances of this executable.
''' </summary>
Module modIAddGlobals
    Public viewColumns() As ColumnInformation

    Public excelSpecialFieldLoaded As Boolean
    Public CurrentAutoJobNumber As Integer
    Public globalSERPTestMode As Boolean

    ' JobWiz database
    Public dbJobWiz As DBADO
    Public Function CountRunningiAddressTask() As Integer
        Dim taskName As String = Application.ExecutablePath
        ' Process names carry no path or extension, so the executable path is reduced before
        ' matching.
        Dim processes As Process() = Process.GetProcessesByName(StripPathAndExtension(taskName))
        Return processes.Length
    End Function
End Module
