''' <summary>
''' Holds one customer record as serializable properties, with dates kept as plain strings. The
''' parameterless constructor sets every string to empty and the numbers to zero, so a new instance
''' holds no Nothing strings.
''' </summary>
<Serializable()> Public Class JSONCustomer
    Property customername As String
    Property contactname As String
    Property address As String
    Property city As String
    Property prov As String
    Property pc As String
    Property country As String
    Property officepc As String
    Property officeofdeposit As String
    Property officesitenumber As String
    Property telephonenum As String
    Property email As String
    Property type As String
    Property tousid As String
    Property cpcexpiredate As String
    Property updatedate As String
    Property taxrate As Double
    Property wlcustomerid As Integer
    Property xcustomerid As Integer

    ''' <summary>
    ''' Writes the implicit underscore-prefixed backing fields of the auto-properties directly,
    ''' which stores the same values as assigning each property.
    ''' </summary>
    Sub New()
        _customername = String.Empty
        _contactname = String.Empty
        _address = String.Empty
        _city = String.Empty
        _prov = String.Empty
        _pc = String.Empty
        _country = String.Empty
        _officepc = String.Empty
        _officeofdeposit = String.Empty
        _officesitenumber = String.Empty
        _telephonenum = String.Empty
        _email = String.Empty
        _type = String.Empty
        _tousid = String.Empty
        _cpcexpiredate = String.Empty
        _updatedate = String.Empty
        ' These zeros equal the numeric defaults, so they change nothing.
        _taxrate = 0.0
        _wlcustomerid = 0
        _xcustomerid = 0
    End Sub

End Class
