''' <summary>
''' Holds a printer's name, driver name and port, each starting as empty text.
''' </summary>
Public Class PrinterProperties
    Public Property PrinterName As String = String.Empty
    Public Property DriverName As String = String.Empty
    Public Property Port As String = String.Empty

End Class
