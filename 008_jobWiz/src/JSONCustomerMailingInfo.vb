''' <summary>
''' Serializable record of string and integer properties for one customer mailing entry, with no
''' behavior of its own.
''' </summary>
<Serializable()> Public Class JSONCustomerMailingInfo
    Public Property pubtitle As String
    Public Property value As String
    Public Property issuefrequency As String
    Public Property type As String
    Public Property updatedate As String
    Public Property wlcustomerid As Integer
    Public Property id As Integer
End Class
