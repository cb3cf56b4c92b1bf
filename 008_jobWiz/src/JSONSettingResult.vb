' Reply of the settings servlet to an upload of templates (Template.vb). The class stands in the
' other parts' JSON files beside classes this part holds itself, so it is written here once more.
''' <summary>
''' Either message may be Nothing when the response omits it.
''' </summary>
<Serializable()> Public Class JSONSettingResult
    Public Property errormessage As String
    Public Property successmessage As String
End Class
