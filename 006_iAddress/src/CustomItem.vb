''' <summary>
''' Holds one item's settings, three independent True/False flags and a SQL text, each defaulting to
''' False or empty, with properties that store and return values without checks.
''' </summary>
Public Class CustomItem
    Private _header As Boolean = False
    Public Property header() As Boolean
        Get
            Return _header
        End Get
        Set(ByVal value As Boolean)
            _header = value
        End Set
    End Property
    Private _tabFile As Boolean = False
    Public Property tabFile() As Boolean
        Get
            Return _tabFile
        End Get
        Set(ByVal value As Boolean)
            _tabFile = value
        End Set
    End Property
    ''' <summary>
    ''' Kept separately from the tab flag, so setting one leaves the other unchanged.
    ''' </summary>
    Private _fixedLengthFile As Boolean = False
    Public Property fixedLengthFile() As Boolean
        Get
            Return _fixedLengthFile
        End Get
        Set(ByVal value As Boolean)
            _fixedLengthFile = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so reading it before any assignment yields
    ''' "".
    ''' </summary>
    Private _reportSQL As String = ""
    Public Property reportSQL() As String
        Get
            Return _reportSQL
        End Get
        Set(ByVal value As String)
            _reportSQL = value
        End Set
    End Property
  
End Class
