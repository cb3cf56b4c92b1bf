''' <summary>
''' Holds the fields of one deposit office as plain get/set properties, with every string starting
''' empty and both flags starting False. The shared IsArrayInitialized lets callers check that an
''' array of offices has a first entry before reading it.
''' </summary>
Friend Class DepositOffice
    
    Private m_outlet As String
    Private m_address As String
    Private m_city As String
    Private m_prov As String
    Private m_site As String
    Private m_pc As String
    Private m_shortLong As Boolean
    Private m_oversize As Boolean
    
    Public Property outlet() As String
        Get
            outlet = m_outlet
        End Get
        Set(ByVal Value As String)
            m_outlet = Value
        End Set
    End Property
    
    Public Property address() As String
        Get
            address = m_address
        End Get
        Set(ByVal Value As String)
            m_address = Value
        End Set
    End Property
    
    Public Property city() As String
        Get
            city = m_city
        End Get
        Set(ByVal Value As String)
            m_city = Value
        End Set
    End Property
    
    Public Property prov() As String
        Get
            prov = m_prov
        End Get
        Set(ByVal Value As String)
            m_prov = Value
        End Set
    End Property
    
    Public Property site() As String
        Get
            site = m_site
        End Get
        Set(ByVal Value As String)
            m_site = Value
        End Set
    End Property
    
    Public Property pc() As String
        Get
            Pc = m_pc
        End Get
        Set(ByVal Value As String)
            m_pc = Value
        End Set
    End Property
    
    Public Property shortLong() As Boolean
        Get
            shortLong = m_shortLong
        End Get
        Set(ByVal Value As Boolean)
            m_shortLong = Value
        End Set
    End Property
    
    Public Property oversize() As Boolean
        Get
            oversize = m_oversize
        End Get
        Set(ByVal Value As Boolean)
            m_oversize = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Sets every string field to an empty value instead of Nothing, so callers can concatenate or
    ''' compare the fields without a null check.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' class variables
        m_city = ""
        m_address = ""
        m_outlet = ""
        m_prov = ""
        m_pc = ""
        m_shortLong = False
        m_oversize = False
        m_site = ""
    End Sub
    
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    
    ''' <summary>
    ''' Checks, in order, that the array exists, that it has a length and that element 0 is set;
    ''' AndAlso stops at the first failure, so a Nothing array never reaches GetValue. An array
    ''' whose first slot is empty returns False even if later slots hold offices.
    ''' </summary>
    Public Shared Function IsArrayInitialized(ByRef inArray() As DepositOffice) As Boolean
        ' returns true if array has at least one member, false if not
        Return (Not inArray Is Nothing) AndAlso (Not inArray.Length = 0) AndAlso (Not inArray.GetValue(0) Is Nothing)
    End Function

End Class
