''' <summary>
''' Holds a printer's name, driver name and port as three read/write string properties, each backed
''' by a private field that starts as String.Empty, so an unset value reads as an empty string
''' rather than Nothing.
''' </summary>
Public Class PrinterProperties
    Public Property PrinterName() As String
        Get
            Return _PrinterName
        End Get
        Set(ByVal Value As String)
            _PrinterName = Value
        End Set
    End Property
    Private _PrinterName As String = String.Empty

    Public Property DriverName() As String
        Get
            Return _DriverName
        End Get
        Set(ByVal Value As String)
            _DriverName = Value
        End Set
    End Property
    Private _DriverName As String = String.Empty

    Public Property Port() As String
        Get
            Return _Port
        End Get
        Set(ByVal Value As String)
            _Port = Value
        End Set
    End Property
    Private _Port As String = String.Empty
End Class
