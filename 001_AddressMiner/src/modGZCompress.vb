' Reads a gzip file through the zlib DLL into a string by opening it, reading once into a
' 1024-character buffer and closing it, so at most 1024 characters come back.
Option Explicit On

Module modGZCompress
'
' DLL Declarations
'
' Opening
Public Declare Function gzopen Lib "zlibw32.dll" (ByVal PATH As String, ByVal mode As String) As Integer
'
' Reading
Private Declare Function gzread Lib "zlibw32.dll" (ByVal fp As Integer, ByVal Buffer As String, ByVal bufflen As Short) As Integer
'
' Reading & Writing
Private Declare Function gzclose Lib "zlibw32.dll" (ByVal fp As Integer) As Short
'
'
Public Function gzReadToString(ByRef filename As String) As String
    Dim returnString As String
    Dim tempString As String
    Dim fileNumber As Integer
    Dim bytesRead As Integer
    returnString = Space(1024)
    fileNumber = gzopen(filename, "rb")
    If fileNumber = 0 Then
        gzReadToString = ""
        Exit Function
    End If
    tempString = returnString
    ' gzread fills the preallocated buffer in place; a negative count is clamped to zero below,
    ' which gives an empty string, the same result as a failed open.
    bytesRead = gzread(fileNumber, tempString, 1024)
    gzclose(fileNumber)
    If bytesRead < 0 Then bytesRead = 0
    gzReadToString = Left(tempString, bytesRead)
End Function

End Module
