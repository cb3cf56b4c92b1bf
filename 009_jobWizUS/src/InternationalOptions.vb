''' <summary>
''' Serializable settings holder with two Boolean flags, both off by default, plus a report file
''' path.
''' </summary>
<Serializable>
Public Class InternationalOptions
    Property DoCorrection As Boolean = False
    Property UpperLowerCase As Boolean = False
    Property ReportFile As String = ""

End Class
