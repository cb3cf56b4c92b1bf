''' <summary>
''' Serializable flat form of a generic template; Fields holds JSON object text that a
''' JSONGenericTemplate constructor turns into a dictionary.
''' </summary>
<Serializable()> Public Class JSONGenericTemplateShell
    Public Property TemplateID As Integer
    Public Property TemplateName As String
    Public Property CustomerOwnerID As Integer
    Public Property FormName As String
    Public Property Fields As String
    Public Property WlLoginID As Integer
    Public Property Modified As Date
End Class
