''' <summary>
''' Serializable holder for correction, casing and report file settings.
''' </summary>
<Serializable()>
Public Class InternationalOptions
    Public Property DoCorrection As Boolean = False
    Public Property UpperLowerCase As Boolean = False
    Public Property ReportFile As String = ""
End Class
