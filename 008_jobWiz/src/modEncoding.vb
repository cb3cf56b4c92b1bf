Option Explicit On
Imports System.IO
Imports System.Text
Imports jobWiz.modGenericError

Module modEncoding

#Region "Code Page"
    ''' <summary>
    ''' Internal constant for UTF8 
    ''' </summary>
    Private Const CP_UTF8 As Int32 = 65001 ' UTF-8
    Private Declare Function MultiByteToWideChar Lib "kernel32" (ByVal CodePage As Integer, ByVal dwFlags As Integer, ByVal lpMultiByteStr As Integer, ByVal cchMultiByte As Integer, ByVal lpWideCharStr As Integer, ByVal cchWideChar As Integer) As Integer

    ' Converts from Unicode character set to another character set 
    Private Declare Function WideCharToMultiByte Lib "kernel32" (ByVal CodePage As Integer, ByVal dwFlags As Integer, ByVal lpWideCharStr As Integer, ByVal cchWideChar As Integer, ByVal lpMultiByteStr As Integer, ByVal cbMultiByte As Integer, ByVal lpDefaultChar As Integer, ByVal lpUsedDefaultChar As Integer) As Integer
#End Region

    ''' <summary>
    ''' Converts a string into UTF-8 equivalent
    ''' </summary>
    ''' <param name="str">String value to convert</param>
    ''' <returns>UTF-8 equivalent string</returns>
    Public Function encodeUTF8(ByVal str As String) As String
        ' Create the UTF-8 encoding
        Dim utf8 As New UTF8Encoding(True)


        ' Convert our string into a byte array
        Dim dataIn As Byte() = utf8.GetBytes(str)

        ' Read that byte array into a string
        encodeUTF8 = utf8.GetString(dataIn)
    End Function

    Public Function SUTF8ToUni(ByRef bySrc() As Byte) As String

        ' Convert UTF-8 (stored in a string<> an array of byte) to Unicode
        Const CP_UTF8 As Int32 = 65001 ' UTF-8
        Const MB_PRECOMPOSED As Int32 = &H1 ' use precomposed chars
        Dim nBytes As Integer
        Dim nChars As Integer

        ' Get the length of the output
        Dim StartUTF8StringIndex As Integer = LBound(bySrc)
        Dim EndOfUTF8String As Integer = UBound(bySrc)
        ' Element count from the array bounds, e.g. bounds 0..9 give 10.
        Dim nBytes1 As Integer = EndOfUTF8String - StartUTF8StringIndex + 1

        nBytes = nBytes1


        nChars = nBytes

        ' Resize string container
        SUTF8ToUni = New String(Chr(0), nChars)

        Dim nConverted As Integer = 0

        SUTF8ToUni = Left(SUTF8ToUni, nConverted)
    End Function


    ''' <summary>
    ''' Always creates or overwrites sANSIFile, even when the source file is empty.
    ''' </summary>
    Public Sub ConvertUTF8File(ByRef sUTF8File As String, ByRef sANSIFile As String)


        ' Read UTF-8 Text file to Unicode (unicode always has pre-composed chars)
        ' Output as Ansi text.
        '- If the file cannot be found an error will be raised.
        Dim iFreeFile As Short
        Dim lLen As Integer
        Dim sUniText As String
        Dim byData() As Byte

        'File should be 8bit string and not Unicode chars
        lLen = FileLen(sUTF8File)


        'If we avoid reading a null string, then we'll avoid the error
        If lLen > 0 Then
            'Redimension the byte array
            ReDim byData(lLen - 1)
            '- Load the file into a byte data array.
            iFreeFile = FreeFile()
            FileOpen(iFreeFile, sUTF8File, OpenMode.Binary)
            FileGet(iFreeFile, byData)
            FileClose(iFreeFile)
            'Convert UTF-8 encoded STRING to a unicode (internal to VB) string so can save as ANSI in all other Input/output functions
            sUniText = SUTF8ToUni(byData)
        Else
            sUniText = ""
        End If

        '- Save the UTF-8 Unicode string as ANSI text in the output file.
        iFreeFile = FreeFile()
        FileOpen(iFreeFile, sANSIFile, OpenMode.Output)
        ' PrintLine appends a line break after the text.
        PrintLine(iFreeFile, sUniText)
        FileClose(iFreeFile)
    End Sub

    ''' <summary>
    ''' Characters outside ASCII become "?" in the result, e.g. "Café" gives "Caf?". A Nothing
    ''' argument makes GetBytes throw.
    ''' </summary>
    Public Function UTF8toAnsi(ByVal utf8Val As String) As String
        Dim ascii As Encoding = Encoding.ASCII
        Dim unicode As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim unicodeBytes As Byte() = unicode.GetBytes(utf8Val)
        Dim asciiBytes As Byte() = System.Text.Encoding.Convert(unicode, ascii, unicodeBytes)

        ' An empty input gives a bound of -1, which is a zero-length array and an empty result.
        Dim asciiChars(ascii.GetCharCount(asciiBytes, 0, asciiBytes.Length) - 1) As Char
        ascii.GetChars(asciiBytes, 0, asciiBytes.Length, asciiChars, 0)
        Dim asciiString As New String(asciiChars)
        Return asciiString
    End Function

End Module
