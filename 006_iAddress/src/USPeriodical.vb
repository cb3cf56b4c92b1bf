''' <summary>
''' Holds one periodical record's id, customer id, title, value and issue frequency. The JSON
''' constructor copies each field and builds Owner from the same customer id, and ToString shows
''' only the title.
''' </summary>
Public Class USPeriodical
    Property ID As Integer = -1
    Property WlCustomerID As Integer = -1
    Property PubTitle As String = String.Empty
    Property Owner As Customer = Nothing
    Property value As String = String.Empty
    Property IssueFrequency As String = String.Empty

    Public Sub New() : End Sub

    Public Sub New(ByVal info As JSONCustomerMailingInfo)
        ID = info.id
        WlCustomerID = info.wlcustomerid
        PubTitle = info.pubtitle
        Owner = New Customer(info.wlcustomerid)
        value = info.value
        IssueFrequency = info.issuefrequency
    End Sub

    Public Overrides Function ToString() As String
        Return PubTitle
    End Function
End Class
