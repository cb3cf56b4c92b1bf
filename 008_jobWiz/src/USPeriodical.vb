''' <summary>
''' Holds one periodical record. The JSON constructor copies the fields from JSONCustomerMailingInfo
''' and creates a new Customer from wlcustomerid. ToString returns PubTitle, so the title is shown
''' wherever the object is displayed.
''' </summary>
Public Class USPeriodical
    Public Property ID As Integer = -1
    Public Property WlCustomerID As Integer = -1
    Public Property PubTitle As String = String.Empty
    Public Property Owner As Customer = Nothing
    Public Property value As String = String.Empty
    Public Property IssueFrequency As String = String.Empty

    Sub New()

    End Sub
    Public Sub New(info As JSONCustomerMailingInfo)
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
