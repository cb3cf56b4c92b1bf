Imports System.Runtime.InteropServices

Module modfilefunction

#Region "Last Modified Date Calls"
    '*******************************************************************************
    '///////////////////////////////////////////////////////////////////////////////
    ' The following code is for Last Modified Date calls.
    '///////////////////////////////////////////////////////////////////////////////
    '*******************************************************************************

    ' Win32 functions required to get modified date and time of a file
    Private Declare Function FindFirstFile Lib "kernel32" Alias _
       "FindFirstFileA" (ByVal lpFilename As String, ByRef _
       lpFindFileData As WIN32_FIND_DATA) As Integer

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject _
       As Integer) As Integer

    Private Declare Function FindClose Lib "kernel32" (ByVal hFindFile _
       As Integer) As Integer

    Private Declare Function FileTimeToLocalFileTime Lib "kernel32.dll" _
       (ByRef lpFileTime As FILETIME, ByRef lpLocalFileTime As _
       FILETIME) As Integer

    Private Declare Function FileTimeToSystemTime Lib "kernel32.dll" _
       (ByRef lpFileTime As FILETIME, ByRef lpSystemTime As _
       SYSTEMTIME) As Integer

    Private Declare Function SystemTimeToVariantTime Lib "oleaut32.dll" _
       (ByRef lpSystemTime As SYSTEMTIME, ByRef pvTime As _
       DateTime) As Integer

    ' Win32 data structures
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    Private Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure

    ''' <summary>
    ''' Ansi layout with fixed 260- and 14-char name arrays matches the structure FindFirstFileA
    ''' fills; other sizes would shift the fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> Private Structure WIN32_FIND_DATA
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As FILETIME
        Dim ftLastAccessTime As FILETIME
        Dim ftLastWriteTime As FILETIME
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_PATH), VBFixedString(MAX_PATH)> Public cFileName() As Char ' VBFixedString forces right length string
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=14), VBFixedString(14)> Public cAlternate() As Char
    End Structure

    ' Win32 constants
    Private Const MAX_PATH As Integer = 260

    ' Converts a Win32 FILETIME to a VB 6 date
    Private Function FileTimeToVariantTime(ByRef ft As FILETIME) As DateTime
        Dim varResult As DateTime
        Dim st As SYSTEMTIME
        Dim vt As DateTime
        Dim lft As FILETIME
        ' The result stays at the default DateTime value if any conversion call fails.
        If FileTimeToLocalFileTime(ft, lft) <> 0 AndAlso FileTimeToSystemTime(lft, st) <> 0 Then
            If SystemTimeToVariantTime(st, vt) Then
                varResult = vt
            End If
        End If
        FileTimeToVariantTime = varResult
    End Function

    ' Returns the time when the file was created
    Public Function GetCreationTime(ByRef sfilename As String) As DateTime
        Dim filehd As Integer
        Dim wfd As WIN32_FIND_DATA

        ' FindFirstFile reports the first match, so a wildcard path yields the times of whichever
        ' file it finds first.
        filehd = FindFirstFile(sfilename, wfd)
        If filehd <> -1 Then
            GetCreationTime = FileTimeToVariantTime(wfd.ftCreationTime)
            FindClose(filehd)
        End If
    End Function

    ' Returns the time when the file was last accessed
    Public Function GetLastAccessTime(ByRef sfilename As String) As DateTime
        Dim filehd As Integer
        Dim wfd As WIN32_FIND_DATA

        filehd = FindFirstFile(sfilename, wfd)
        GetLastAccessTime = FileTimeToVariantTime(wfd.ftLastAccessTime)
        FindClose(filehd)
    End Function

    ' Returns the time when the file was last modified
    Public Function GetLastWriteTime(ByRef sfilename As String) As DateTime
        Dim filehd As Integer
        Dim wfd As WIN32_FIND_DATA

        GetLastWriteTime = Now
        filehd = FindFirstFile(sfilename, wfd)
        ' FindFirstFile returns -1 when nothing matches, so a missing file leaves the result at
        ' Now.
        If filehd > 0 Then
            GetLastWriteTime = FileTimeToVariantTime(wfd.ftLastWriteTime)
            FindClose(filehd)
        End If
    End Function
#End Region

#Region "Get Line"
    ' Character code of the break that ended the last line returned by GetLine, or 0.
    Private lastBreak As Integer = 0
    ''' <summary>
    ''' Reads one character at a time. A leading LF is skipped when a CR ended the previous line,
    ''' which swallows the LF of a CRLF; any other leading break gives an empty line. Text then stops
    ''' at the next break. For "abc" CR LF CR LF "def", successive calls return "abc", "" and "def".
    ''' At end of file it returns whatever was read, possibly empty.
    ''' </summary>
    Public Function GetLine(ByRef fi As Integer) As String
        Dim s, temp As String

        temp = ""

        While Not EOF(fi)
            s = InputString(fi, 1)
            If Asc(s) = 10 Or Asc(s) = 13 Then
                If Len(temp) = 0 And Asc(s) = 10 And lastBreak = 13 Then
                    lastBreak = 0
                Else
                    lastBreak = Asc(s)
                    Exit While
                End If
            Else
                lastBreak = 0
                temp = temp + s
            End If
        End While

        GetLine = temp

    End Function
    '*******************************************************************************
#End Region

#Region "Clean Routines"

    ''' <summary>
    ''' Strips leading and trailing CR and LF characters and keeps interior ones. For CR LF "ab" LF,
    ''' first is 3 and last is 4 + 1 - 3 = 2, giving "ab".
    ''' </summary>
    Public Function Clean(ByRef temp As String) As String
        Dim ch As String = ""
        Dim first, last As Integer
        Dim i As Integer = 0

        ' ch is set to "n" only to end the loop once Mid runs past the end; first then stays 0.
        While ch = ""
            i = i + 1
            ch = Mid(temp, i, 1)
            If ch <> vbCr And ch <> vbLf Then
                If ch = "" Then
                    ch = "n"
                Else
                    first = i
                End If
            Else
                ch = ""
            End If
        End While

        i = Len(temp) + 1
        ch = ""
        While ch = ""
            i = i - 1
            If i = 0 Then
                ch = "n"
            Else
                ch = Mid(temp, i, 1)
            End If

            If ch <> vbCr And ch <> vbLf Then
                last = i + 1 - first
            Else
                ch = ""
            End If
        End While

        ' Mid needs a start of at least 1, so an input with no non-break character starts at 1.
        If first = 0 Then last = 0
        If first = 0 Then first = 1
        If last = -1 Then last = 0

        Return Mid(temp, first, last)
    End Function

#End Region

End Module
