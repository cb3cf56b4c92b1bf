''' <summary>
''' Serializable demographic settings: an enable flag, chosen field names, and a file name.
''' </summary>
<Serializable()>
Public Class DemographicOptions
    Public Property demographic As Boolean = False
    Public Property demoFieldsIncluded As New List(Of String)
    Public Property demoFileName As String = ""

End Class
