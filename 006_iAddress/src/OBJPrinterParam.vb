' Holds a file name, printer name, printer tray and object type, with one constructor that sets
' only the object type.
Imports jobWiz

Friend Class OBJPrinterParam
    Public fileName As String = String.Empty
    Public printerName As String = String.Empty
    Public printerTray As Short = 0
    Public objType As Short = 0

    Public Sub New()
    End Sub

    Public Sub New(ByRef objType As Short)
        Me.objType = objType
    End Sub
End Class
