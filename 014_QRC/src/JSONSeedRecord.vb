''' <summary>
''' One seed (test-mail) record as the settings service sends it. The property names are the JSON
''' keys. Written for the callers in Customer.vb (AddSeedToCache, the seed add/change calls).
''' </summary>
<Serializable()> Public Class JSONSeedRecord
  Public Property id As String
  Public Property firstname As String
  Public Property lastname As String
  Public Property companyname As String
  Public Property address1 As String
  Public Property address2 As String
  Public Property city As String
  Public Property province As String
  Public Property postalzip As String
  Public Property name1 As String
  Public Property name2 As String
  Public Property name3 As String
  Public Property customerserial As String
  Public Property groupid As String
End Class
