''' <summary>
''' Pairs a bitmap with the format to encode it in, defaulting to a 1×1 BMP, and encodes it into a
''' new memory stream on each call.
''' </summary>
Public Class ResourceImage
    Public Property ImageMap As Bitmap
    Public Property ImageFormat As Imaging.ImageFormat
    Public Sub New()
        ImageMap = New Bitmap(1, 1)
        ImageFormat = Drawing.Imaging.ImageFormat.Bmp
    End Sub
    Public Sub New(_ImageMap As Bitmap, _ImageFormat As Imaging.ImageFormat)
        ImageMap = _ImageMap
        ImageFormat = _ImageFormat
    End Sub
    Public Function ImageStream() As System.IO.MemoryStream
        Dim Result As New IO.MemoryStream
        ImageMap.Save(Result, ImageFormat)
        ' Saving moves the stream's position to the end of the written data, so reading from the
        ' start requires resetting it to zero first.
        Return Result
    End Function
End Class
