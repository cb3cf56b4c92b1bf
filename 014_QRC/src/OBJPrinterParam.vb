''' <summary>
''' Groups a file name, printer name, tray and type; the one-argument constructor sets only the
''' type.
''' </summary>
Public Class OBJPrinterParam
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
