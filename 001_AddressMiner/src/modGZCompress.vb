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
    ' At most 1024 bytes are read into this space-filled buffer, so only the start of a longer
    ' file is returned.
    returnString = Space(1024)
    fileNumber = gzopen(filename, "rb")
    tempString = returnString
    gzread(fileNumber, tempString, 1024)
    gzclose(fileNumber)
    gzReadToString = tempString
End Function

End Module
