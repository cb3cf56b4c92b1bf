''' <summary>
''' Reads the start of a gzip file into a string through native zlib: open, one read of at most 1024
''' decompressed bytes into a preallocated buffer, close, then trim to the count read.
''' </summary>
Module modGZCompress
    Declare Function gzopen Lib "zlibw32.dll" (ByVal PATH As String, ByVal mode As String) As Integer
    Private Declare Function gzread Lib "zlibw32.dll" (ByVal fp As Integer, ByVal Buffer As String, ByVal bufflen As Short) As Integer
    Private Declare Function gzclose Lib "zlibw32.dll" (ByVal fp As Integer) As Short

    Function gzReadToString(ByRef filename As String) As String
        Dim gzhandle As Integer
        ' The buffer is sized to the 1024 passed to gzread, which fills it in place.
        Dim ret As String = Space(1024)
        Dim count As Integer
        gzhandle = gzopen(filename, "rb")
        count = gzread(gzhandle, ret, 1024)
        gzclose(gzhandle)
        ' A zero count (nothing read) or a negative error count gives an empty string.
        If count > 0 Then
            ret = Left(ret, count)
        Else
            ret = ""
        End If
        Return ret
    End Function
End Module
