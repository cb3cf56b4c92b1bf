''' <summary>
''' Holds records as plain mutable property bags, each record class marked Serializable so the
''' runtime serializer can write and read its private backing fields. None of these classes
''' validates, converts or refers to another, so any parsing of the text dates, codes and ids
''' happens wherever they are filled or read. Data comes in through the setters (or a serializer
''' writing the fields) and goes out through the getters unchanged. Only JSONCustomer has a
''' constructor that fills its fields, so a fresh JSONCustomer returns empty strings and zeros,
''' while the other record classes return Nothing for strings and 0 for integers until set. listItem
''' pairs a shown caption with a Decimal value for list-style controls.
''' </summary>
<Serializable()>
Public Class JSONCustomer
#Region " Properties "
    Private _customername As String
    Public Property customername() As String
        Get
            Return _customername
        End Get
        Set(ByVal Value As String)
            _customername = Value
        End Set
    End Property

    Private _contactname As String
    Public Property contactname() As String
        Get
            Return _contactname
        End Get
        Set(ByVal Value As String)
            _contactname = Value
        End Set
    End Property

    Private _address As String
    Public Property address() As String
        Get
            Return _address
        End Get
        Set(ByVal Value As String)
            _address = Value
        End Set
    End Property

    Private _city As String
    Public Property city() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            _city = Value
        End Set
    End Property

    Private _prov As String
    Public Property prov() As String
        Get
            Return _prov
        End Get
        Set(ByVal Value As String)
            _prov = Value
        End Set
    End Property

    Private _pc As String
    Public Property pc() As String
        Get
            Return _pc
        End Get
        Set(ByVal Value As String)
            _pc = Value
        End Set
    End Property

    Private _country As String
    Public Property country() As String
        Get
            Return _country
        End Get
        Set(ByVal Value As String)
            _country = Value
        End Set
    End Property

    Private _officepc As String
    Public Property officepc() As String
        Get
            Return _officepc
        End Get
        Set(ByVal Value As String)
            _officepc = Value
        End Set
    End Property

    Private _officeofdeposit As String
    Public Property officeofdeposit() As String
        Get
            Return _officeofdeposit
        End Get
        Set(ByVal Value As String)
            _officeofdeposit = Value
        End Set
    End Property

    Private _officesitenumber As String
    Public Property officesitenumber() As String
        Get
            Return _officesitenumber
        End Get
        Set(ByVal Value As String)
            _officesitenumber = Value
        End Set
    End Property

    Private _telephonenum As String
    Public Property telephonenum() As String
        Get
            Return _telephonenum
        End Get
        Set(ByVal Value As String)
            _telephonenum = Value
        End Set
    End Property

    Private _email As String
    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property

    Private _type As String
    Public Property type() As String
        Get
            Return _type
        End Get
        Set(ByVal Value As String)
            _type = Value
        End Set
    End Property

    Private _tousid As String
    Public Property tousid() As String
        Get
            Return _tousid
        End Get
        Set(ByVal Value As String)
            _tousid = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as raw text with no date parsing, so any format or an empty string is accepted and
    ''' comparisons on it are ordinal string comparisons, not date comparisons.
    ''' </summary>
    Private _cpcexpiredate As String
    Public Property cpcexpiredate() As String
        Get
            Return _cpcexpiredate
        End Get
        Set(ByVal Value As String)
            _cpcexpiredate = Value
        End Set
    End Property

    ''' <summary>
    ''' Also plain text; nothing here checks or updates it when other properties change, so it only
    ''' changes when a caller sets it.
    ''' </summary>
    Private _updatedate As String
    Public Property updatedate() As String
        Get
            Return _updatedate
        End Get
        Set(ByVal Value As String)
            _updatedate = Value
        End Set
    End Property

    ''' <summary>
    ''' A binary Double with no range check, so negative or very large rates are stored as given; a
    ''' rate such as 0.13 is not held exactly, unlike the Decimal used by listItem.
    ''' </summary>
    Private _taxrate As Double
    Public Property taxrate() As Double
        Get
            Return _taxrate
        End Get
        Set(ByVal Value As Double)
            _taxrate = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 from the constructor, so a 0 read back cannot be told apart from an id that was
    ''' never assigned.
    ''' </summary>
    Private _wlcustomerid As Integer
    Public Property wlcustomerid() As Integer
        Get
            Return _wlcustomerid
        End Get
        Set(ByVal Value As Integer)
            _wlcustomerid = Value
        End Set
    End Property

    Private _xcustomerid As Integer
    Public Property xcustomerid() As Integer
        Get
            Return _xcustomerid
        End Get
        Set(ByVal Value As Integer)
            _xcustomerid = Value
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Sets every string to String.Empty so a newly built customer never returns Nothing from a
    ''' getter; the setters still accept Nothing, so this only holds until a caller stores it. The
    ''' numeric assignments repeat the type defaults of 0.
    ''' </summary>
    Public Sub New()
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
        _taxrate = 0
        _wlcustomerid = 0
        _xcustomerid = 0
    End Sub

#End Region

End Class

''' <summary>
''' Has no constructor, so its string properties return Nothing and its integers 0 until assigned,
''' unlike JSONCustomer.
''' </summary>
<Serializable()>
Public Class JSONCustomerMailingInfo
#Region " Properties "
    Private _pubtitle As String
    Public Property pubtitle() As String
        Get
            Return _pubtitle
        End Get
        Set(ByVal Value As String)
            _pubtitle = Value
        End Set
    End Property

    Private _value As String
    Public Property value() As String
        Get
            Return _value
        End Get
        Set(ByVal newValue As String)
            _value = newValue
        End Set
    End Property

    Private _issuefrequency As String
    Public Property issuefrequency() As String
        Get
            Return _issuefrequency
        End Get
        Set(ByVal Value As String)
            _issuefrequency = Value
        End Set
    End Property

    Private _type As String
    Public Property type() As String
        Get
            Return _type
        End Get
        Set(ByVal Value As String)
            _type = Value
        End Set
    End Property

    Private _updatedate As String
    Public Property updatedate() As String
        Get
            Return _updatedate
        End Get
        Set(ByVal Value As String)
            _updatedate = Value
        End Set
    End Property

    Private _wlcustomerid As Integer
    Public Property wlcustomerid() As Integer
        Get
            Return _wlcustomerid
        End Get
        Set(ByVal Value As Integer)
            _wlcustomerid = Value
        End Set
    End Property

    ''' <summary>
    ''' Independent of wlcustomerid; nothing here ties the two together or checks that either is
    ''' non-zero.
    ''' </summary>
    Private _id As Integer
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

#End Region
End Class

''' <summary>
''' Every member is a String, including the id and serial, so no numeric conversion or check happens
''' when they are set.
''' </summary>
<Serializable()>
Public Class JSONSeedGroup

    Private _seedgroupid As String
    Public Property seedgroupid() As String
        Get
            Return _seedgroupid
        End Get
        Set(ByVal Value As String)
            _seedgroupid = Value
        End Set
    End Property

    Private _groupname As String
    Public Property groupname() As String
        Get
            Return _groupname
        End Get
        Set(ByVal Value As String)
            _groupname = Value
        End Set
    End Property
    Private _customerserial As String
    Public Property customerserial() As String
        Get
            Return _customerserial
        End Get
        Set(ByVal Value As String)
            _customerserial = Value
        End Set
    End Property

End Class
''' <summary>
''' Both messages start as Nothing and are set independently; the class does not enforce that only
''' one of them is filled, so readers must check each.
''' </summary>
<Serializable()>
Public Class JSONSettingResult
#Region " Properties "

    Private _errormessage As String
    Public Property errormessage() As String
        Get
            Return _errormessage
        End Get
        Set(ByVal Value As String)
            _errormessage = Value
        End Set
    End Property

    Private _successmessage As String
    Public Property successmessage() As String
        Get
            Return _successmessage
        End Get
        Set(ByVal Value As String)
            _successmessage = Value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Not marked Serializable and exposes public fields rather than properties, so its members can be
''' read and written directly.
''' </summary>
Public Class listItem

    Public display As String
    ''' <summary>
    ''' Decimal keeps base-ten values exact, so a value such as 0.13 is stored exactly as written.
    ''' </summary>
    Public value As Decimal

    ''' <summary>
    ''' Returning the caption makes controls that show an item's ToString text, such as a WinForms
    ''' ListBox or ComboBox without a DisplayMember, list the caption instead of the type name; if
    ''' display was never set this returns Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return display
    End Function

End Class
