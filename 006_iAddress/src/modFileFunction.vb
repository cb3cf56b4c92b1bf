Option Compare Text

Module modfilefunction
    'fileoperations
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

    Private Structure WIN32_FIND_DATA
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As FILETIME
        Dim ftLastAccessTime As FILETIME
        Dim ftLastWriteTime As FILETIME
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_PATH), VBFixedString(MAX_PATH)> Dim cFileName() As Char
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=14), VBFixedString(14)> Dim cAlternate() As Char
    End Structure

    Private Const MAX_PATH As Integer = 260

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function FileTimeToSystemTime Lib "kernel32.dll" (ByRef lpFileTime As FILETIME, ByRef lpSystemTime As SYSTEMTIME) As Integer
    Private Declare Function SystemTimeToVariantTime Lib "oleaut32.dll" (ByRef lpSystemTime As SYSTEMTIME, ByRef pvTime As Date) As Integer

    ' Character code of the break that ended the last line returned by GetLine, or 0.
    Private lastBreak As Integer = 0

    ''' <summary>
    ''' Reads one line from the file opened under number fi, one character at a time. CR and LF each
    ''' end a line. An LF met before any text is skipped when a CR ended the previous line, so the LF
    ''' of a CR LF pair is consumed at the start of the next call. Example: "ab" CR LF CR LF "cd" gives
    ''' "ab", then "", then "cd"; with LF-only endings "ab" LF LF "cd" gives the same. At end of
    ''' file it returns whatever was gathered, or "" if nothing was.
    ''' </summary>
    Public Function GetLine(ByRef fi As Integer) As String
        Dim St As String = ""
        Dim Ch As String
        Do While Not (EOF(fi))
            Ch = InputString(fi, 1)
            If ((Asc(Ch) = 10) Or (Asc(Ch) = 13)) Then
                If ((Len(St) > 0) Or (Asc(Ch) = 13) Or (lastBreak <> 13)) Then
                    lastBreak = Asc(Ch)
                    Exit Do
                Else
                    lastBreak = 0
                End If
            Else
                lastBreak = 0
                St = St & Ch
            End If
        Loop
        GetLine = St
    End Function
    ''' <summary>
    ''' Trims CR and LF from both ends of temp only; spaces, and breaks inside the text, stay.
    ''' Example: CR LF "ab" CR LF (length 6) gives Start1 = 3 and endtemp = 4 + 1 - 3 = 2, so Mid
    ''' returns "ab".
    ''' </summary>
    Public Function Clean(ByRef temp As String) As String
        Dim i, Start1, endtemp As Integer
        Dim Ch As String = ""
        Start1 = 0
        i = 0
        Do While Ch = ""
            i = i + 1
            Ch = Mid(temp, i, 1)
            If (Ch <> Chr(13) And Ch <> Chr(10)) Then
                ' Mid past the end gives "", so "n" ends the scan with Start1 still 0 when only
                ' breaks were found.
                If Ch = "" Then Ch = "n" Else Start1 = i
            Else
                Ch = ""
            End If
        Loop
        i = Len(temp) + 1
        Ch = ""
        Do While Ch = ""
            i = i - 1
            ' At i = 0 the "n" ends the loop. For an empty temp, or one of breaks only, Start1 stays
            ' 0, endtemp is then set to 0, and Mid returns "".
            If i = 0 Then Ch = "n" Else Ch = Mid(temp, i, 1)
            If (Ch <> Chr(13) And Ch <> Chr(10)) Then
                endtemp = i + 1 - Start1
            Else
                Ch = ""
            End If
        Loop
        If Start1 = 0 Then endtemp = 0
        If Start1 = 0 Then Start1 = 1
        If endtemp = -1 Then endtemp = 0
        Clean = Mid(temp, Start1, endtemp)
    End Function

End Module
