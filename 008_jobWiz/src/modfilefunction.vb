Option Explicit On
Imports jobWiz.modGenericError

Module modfilefunction
    Private Structure WIN32_FIND_DATA
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As FILETIME
        Dim ftLastAccessTime As FILETIME
        Dim ftLastWriteTime As FILETIME
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_PATH)> <VBFixedString(MAX_PATH)> _
        Dim cFileName() As Char
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=14)> <VBFixedString(14)> _
        Dim cAlternate() As Char
    End Structure
    Private Const MAX_PATH As Integer = 260
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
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
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure
    Private Declare Function FileTimeToSystemTime Lib "kernel32.dll" (ByRef lpFileTime As FILETIME, ByRef lpSystemTime As SYSTEMTIME) As Integer
    Private Declare Function SystemTimeToVariantTime Lib "oleaut32.dll" (ByRef lpSystemTime As SYSTEMTIME, ByRef pvTime As Date) As Integer

    ' Character code of the break that ended the last line returned by GetLine, or 0.
    Private lastBreak As Integer = 0

    ''' <summary>
    ''' fi must be a file number already opened for reading by the caller. At EOF this returns
    ''' whatever text was read, or "".
    ''' </summary>
    Public Function GetLine(ByRef fi As Integer) As String
        Dim temp As String
        Dim ans As String = ""

        'loop until line ends
        Do Until EOF(fi)
            temp = InputString(fi, 1)
            ' Either CR or LF ends a line; only the break that ends the text is consumed, so the
            ' LF of a CRLF pair is left for the next call.
            If Asc(temp) = 10 Or Asc(temp) = 13 Then
                If Len(ans) > 0 Then
                    lastBreak = Asc(temp)
                    Exit Do
                End If
                ' That leftover LF is absorbed when a CR ended the previous line; any other break
                ' before text means an empty line. E.g. "abc" CRLF CRLF "d" gives "abc", then "", then "d".
                If Asc(temp) = 10 And lastBreak = 13 Then
                    lastBreak = 0
                Else
                    lastBreak = Asc(temp)
                    Exit Do
                End If
            Else
                lastBreak = 0
                ans = ans & temp
            End If
        Loop

        'return the line held in "ans"
        Return ans
    End Function

    ''' <summary>
    ''' Strips only leading and trailing CR and LF; spaces and tabs are kept.
    ''' </summary>
    Public Function Clean(ByRef temp As String) As String
        Dim lng As Integer = 0
        Dim start As Integer
        Dim fin As Integer
        Dim ch As String = ""

        'find index of first good character
        start = 0
        Do Until ch <> ""
            lng = lng + 1
            ch = Mid(temp, lng, 1)
            If ch <> Chr(13) And ch <> Chr(10) Then
                If ch = "" Then
                    ' Past the end Mid returns empty; the marker ends the loop with start still 0.
                    ch = "n" 'assign a non blank to ch to end loop
                Else
                    start = lng
                End If
            Else
                ch = ""
            End If
        Loop

        'find index of last good character
        lng = Len(temp) + 1
        ch = ""
        Do Until ch <> ""
            lng = lng - 1
            ' Mid rejects a start of 0, so the backward scan stops here.
            If lng = 0 Then
                ch = "n" 'assign a non blank to ch to end loop
            Else
                ch = Mid(temp, lng, 1)
            End If
            If ch <> Chr(13) And ch <> Chr(10) Then
                ' fin is a length, e.g. CR LF "ab" CR LF: start 3, last text at 4, fin = 4 + 1 - 3
                ' = 2, giving "ab".
                fin = lng + 1 - start
            Else
                ch = ""
            End If
        Loop

        'finish up (correct for length 0 and -1)
        If start = 0 Then fin = 0
        If start = 0 Then start = 1
        If fin = -1 Then fin = 0
        Return Mid(temp, start, fin)
    End Function
End Module
