''' <summary>
''' Plain data holders, each marked Serializable and made only of public auto-properties with no
''' behaviour, so callers or a serializer fill and read them field by field. Only JSONCustomer gives
''' its properties starting values.
''' </summary>
<Serializable()> Public Class JSONSeedGroup
  Public Property seedgroupid As String
  Public Property groupname As String
  Public Property customerserial As String


End Class



''' <summary>
''' Dates such as updatedate are held as text rather than as dates, so any parsing is left to
''' callers.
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

''' <summary>
''' Every string starts as an empty string rather than Nothing, so an unset field can be compared or
''' joined without a null check; the numeric fields start at zero.
''' </summary>
<Serializable()> Public Class JSONCustomer

  Public Property customername As String = String.Empty
  Public Property contactname As String = String.Empty
  Public Property address As String = String.Empty
  Public Property city As String = String.Empty
  Public Property prov As String = String.Empty
  Public Property pc As String = String.Empty
  Public Property country As String = String.Empty
  Public Property officepc As String = String.Empty
  Public Property officeofdeposit As String = String.Empty
  Public Property officesitenumber As String = String.Empty
  Public Property telephonenum As String = String.Empty
  Public Property email As String = String.Empty
  Public Property type As String = String.Empty
  Public Property tousid As String = String.Empty
  Public Property cpcexpiredate As String = String.Empty
  Public Property updatedate As String = String.Empty
  Public Property taxrate As Double = 0
  Public Property wlcustomerid As Integer = 0
  Public Property xcustomerid As Integer = 0

End Class


''' <summary>
''' Neither message has a default, so an unset one reads as Nothing.
''' </summary>
<Serializable()> Public Class JSONSettingResult
  Public Property errormessage As String
  Public Property successmessage As String
End Class
