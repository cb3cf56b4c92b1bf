''' <summary>
''' Serializable record of three string properties for one seed group.
''' </summary>
<Serializable()> Public Class JSONSeedGroup
    Public Property seedgroupid As String
    Public Property groupname As String
    Public Property customerserial As String

End Class
