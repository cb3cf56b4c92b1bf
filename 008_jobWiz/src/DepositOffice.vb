''' <summary>
''' Holds one deposit office record: six text fields and two flags, each behind a plain read/write
''' property. The constructor sets every text field to an empty string and both flags to False, so a
''' new instance never returns Nothing from a text property. The shared helper tests an array of
''' these records before the array is read.
''' </summary>
Friend Class DepositOffice
	Private m_outlet As String 'Not usually needed except for display purposes
	Private m_address As String   'Address is really needed for automation
	Private m_city As String 'City is not really needed for automation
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
			pc = m_pc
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
	Public Property oversize As Boolean
		Set
			m_oversize = value
		End Set
		Get
			Return m_oversize
		End Get
	End Property

	Private Sub Class_Initialize_Renamed()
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
	''' Returns False for Nothing or a zero-length array; otherwise only element 0 is checked.
	''' Example: a four-slot array with nothing assigned gives False, and once slot 0 holds a record
	''' it gives True even though slots 1 to 3 stay Nothing.
	''' </summary>
	Public Shared Function IsArrayInitialized(ByRef inArray() As DepositOffice) As Boolean
		If inArray Is Nothing OrElse inArray.Length = 0 Then
			Return False
		End If
		Return (inArray.GetValue(0) IsNot Nothing)
	End Function
End Class
