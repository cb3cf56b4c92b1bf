' modStandardUtils: the shared helper module that the parts import as <RootNamespace>.modStandardUtils.
' This file is linked into every project that uses it (its members take the project's root namespace).
Imports System.Globalization
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text

Public Module modStandardUtils

#Region "Paths and files"

    ''' <summary>
    ''' Returns the path with one directory separator at its end. An empty path stays empty.
    ''' </summary>
    <Extension()>
    Public Function AddDirSep(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then Return ""
        If path.EndsWith("\") OrElse path.EndsWith("/") Then Return path
        Return path & System.IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>The user's roaming application-data folder.</summary>
    Public Function GetUserAppDataPath() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    End Function

    ''' <summary>The extension of a file name with its dot (".pdf"), or "" when it has none.</summary>
    Public Function StripButExtension(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then Return ""
        Dim name As String = StripPath(fileName)
        Dim dot As Integer = name.LastIndexOf("."c)
        If dot < 0 Then Return ""
        Return name.Substring(dot)
    End Function

    ''' <summary>The file name without its folder and without its extension.</summary>
    Public Function StripPathAndExtension(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then Return ""
        Dim name As String = StripPath(fileName)
        Dim dot As Integer = name.LastIndexOf("."c)
        If dot < 0 Then Return name
        Return name.Substring(0, dot)
    End Function

    Private Function StripPath(ByVal fileName As String) As String
        Dim cut As Integer = Math.Max(fileName.LastIndexOf("\"c), fileName.LastIndexOf("/"c))
        Return fileName.Substring(cut + 1)
    End Function

    ''' <summary>
    ''' A full path in folder whose file does not exist yet: extension is appended as given (it may be
    ''' a suffix such as "_demGeo.txt"). Only the name is made; no file is created.
    ''' </summary>
    Public Function GenerateUniqueFileName(ByVal folder As String, ByVal extension As String) As String
        Return GenerateUniqueFileName(folder, "", extension, False)
    End Function

    ''' <summary>
    ''' A full path in folder named prefix + a unique part + extension that does not exist yet.
    ''' With plainName, prefix + extension is used as it is when no such file exists.
    ''' </summary>
    Public Function GenerateUniqueFileName(ByVal folder As String, ByVal prefix As String, ByVal extension As String, Optional ByVal plainName As Boolean = False) As String
        Dim dir As String = AddDirSep(folder)
        Dim safePrefix As String = SafeFileNamePart(prefix)
        If extension Is Nothing Then extension = ""
        If plainName AndAlso safePrefix <> "" Then
            Dim plain As String = dir & safePrefix & extension
            If Not File.Exists(plain) AndAlso Not Directory.Exists(plain) Then Return plain
        End If
        Dim candidate As String
        Do
            candidate = dir & safePrefix & If(safePrefix = "", "", "_") &
                Now.ToString("yyyyMMddHHmmss") & "_" & RandomAlphaNumString(6) & extension
        Loop While File.Exists(candidate) OrElse Directory.Exists(candidate)
        Return candidate
    End Function

    ''' <summary>GenerateUniqueFileName in the user's temp folder.</summary>
    Public Function GenerateUniqueFileInTempFolder(ByVal prefix As String, ByVal extension As String) As String
        Return GenerateUniqueFileName(Path.GetTempPath(), prefix, extension, False)
    End Function

    ''' <summary>The folder part of a path, without the last separator ("C:\in\list.csv" gives "C:\in").</summary>
    <Extension()>
    Public Function StripFileName(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then Return ""
        Dim cut As Integer = Math.Max(fileName.LastIndexOf("\"c), fileName.LastIndexOf("/"c))
        If cut < 0 Then Return ""
        Return fileName.Substring(0, cut)
    End Function

    ''' <summary>The file-name part of a path ("C:\in\list.csv" gives "list.csv"); without a separator, all of it.</summary>
    Public Function StripPathName(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then Return ""
        Return StripPath(fileName)
    End Function

    ''' <summary>The path without the extension of its file ("list.v2.csv" gives "list.v2").</summary>
    Public Function StripExtension(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then Return ""
        Dim ext As String = StripButExtension(fileName)
        Return fileName.Substring(0, fileName.Length - ext.Length)
    End Function

    ''' <summary>The file name without its folder and extension (as Path.GetFileNameWithoutExtension).</summary>
    Public Function GetFileNameWithoutExtension(ByVal fileName As String) As String
        Return StripPathAndExtension(fileName)
    End Function

    ''' <summary>True when the file name has an extension.</summary>
    Public Function HasExtension(ByVal fileName As String) As Boolean
        Return StripButExtension(fileName) <> ""
    End Function

    ''' <summary>
    ''' The file name with the current date and time put before its extension:
    ''' "C:\out\list.csv" gives "C:\out\list_20240301_101500.csv".
    ''' </summary>
    Public Function DatestampFile(ByVal fileName As String) As String
        Dim ext As String = StripButExtension(fileName)
        Return StripExtension(fileName) & "_" & Now.ToString("yyyyMMdd_HHmmss", CultureInfo.InvariantCulture) & ext
    End Function

    ''' <summary>A full path in folder named by the current date and time (to the millisecond) plus extension.</summary>
    Public Function GenerateFileNameWithDate(ByVal folder As String, ByVal extension As String) As String
        Return AddDirSep(folder) & Now.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture) & If(extension, "")
    End Function

    ''' <summary>A full path in parent for a folder named prefix plus a unique part that does not exist yet (not created).</summary>
    Public Function GenerateUniqueFolderName(ByVal parent As String, ByVal prefix As String) As String
        Return GenerateUniqueFileName(parent, If(String.IsNullOrEmpty(prefix), "folder", prefix), "", False)
    End Function

    ''' <summary>Deletes a file when it is there; True when no file is left. Errors give False.</summary>
    Public Function DeleteFile(ByVal fileName As String) As Boolean
        Try
            If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then Return True
            File.SetAttributes(fileName, FileAttributes.Normal)
            File.Delete(fileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Deletes the files of a folder (and of its subfolders when recursive); files that cannot go are left.</summary>
    Public Sub DeleteFilesFromFolder(ByVal folder As String, Optional ByVal recursive As Boolean = False)
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Exit Sub
        Dim options As SearchOption = If(recursive, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
        For Each f As String In Directory.GetFiles(folder, "*", options)
            DeleteFile(f)
        Next
    End Sub

    ''' <summary>True when a file can be created in the folder (a probe file is written and removed).</summary>
    Public Function CanWriteToPath(ByVal folder As String) As Boolean
        Try
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return False
            Dim probe As String = GenerateUniqueFileName(folder, "write", ".tmp")
            File.WriteAllText(probe, "")
            File.Delete(probe)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The size of the files in a folder and its subfolders, in whole megabytes; 0 for a missing folder.</summary>
    Public Function DiskSpaceMB(ByVal folder As String) As Long
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return 0
        Dim total As Long = 0
        For Each f As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
            Try
                total += New FileInfo(f).Length
            Catch ex As Exception
            End Try
        Next
        Return CLng(Math.Round(total / (1024.0 * 1024.0)))
    End Function

    ''' <summary>
    ''' The text encoding of a schema.ini CharacterSet value: a code page number ("65001", "1252"),
    ''' "ANSI", "OEM" or "UNICODE"; blank or unknown gives the system's default encoding.
    ''' </summary>
    Public Function CodePageToEncoding(ByVal characterSet As Object) As Encoding
        Dim s As String = ValueText(characterSet).ToUpperInvariant()
        Try
            Select Case s
                Case "", "ANSI"
                    Return Encoding.Default
                Case "OEM"
                    Return Encoding.GetEncoding(437)
                Case "UNICODE"
                    Return Encoding.Unicode
            End Select
            Dim codePage As Integer
            If Integer.TryParse(s, codePage) Then Return Encoding.GetEncoding(codePage)
        Catch ex As Exception
        End Try
        Return Encoding.Default
    End Function

    ''' <summary>
    ''' The full path of a program file found under the program folders (Program Files, both 64- and
    ''' 32-bit), searching their subfolders; "" when it is not there.
    ''' </summary>
    Public Function ScanWindowsPath(ByVal fileName As String) As String
        If String.IsNullOrEmpty(fileName) Then Return ""
        For Each root As String In {Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)}
            If String.IsNullOrEmpty(root) OrElse Not Directory.Exists(root) Then Continue For
            Dim pending As New Stack(Of String)
            pending.Push(root)
            Do While pending.Count > 0
                Dim dir As String = pending.Pop()
                Try
                    Dim candidate As String = Path.Combine(dir, fileName)
                    If File.Exists(candidate) Then Return candidate
                    For Each subDir As String In Directory.GetDirectories(dir)
                        pending.Push(subDir)
                    Next
                Catch ex As Exception
                End Try
            Loop
        Next
        Return ""
    End Function

    Private Function SafeFileNamePart(ByVal part As String) As String
        If String.IsNullOrEmpty(part) Then Return ""
        Dim sb As New StringBuilder(part.Length)
        Dim bad() As Char = Path.GetInvalidFileNameChars()
        For Each ch As Char In part
            If Array.IndexOf(bad, ch) >= 0 OrElse ch = "\"c OrElse ch = "/"c OrElse ch = ":"c Then
                sb.Append("_"c)
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' True when the bytes of signature appear in data starting at offset.
    ''' </summary>
    Public Function FileSigsAreEqual(ByVal signature() As Byte, ByVal data() As Byte, ByVal offset As Integer) As Boolean
        If signature Is Nothing OrElse data Is Nothing Then Return False
        If offset < 0 OrElse offset + signature.Length > data.Length Then Return False
        For i As Integer = 0 To signature.Length - 1
            If data(offset + i) <> signature(i) Then Return False
        Next
        Return True
    End Function

#End Region

#Region "Network"

    ''' <summary>
    ''' True when the server at url answers an HTTP request within timeoutMs milliseconds (any HTTP
    ''' status counts as an answer); False when it cannot be reached in time.
    ''' </summary>
    Public Function IsServerUp(ByVal url As String, Optional ByVal timeoutMs As Integer = 1000) As Boolean
        If String.IsNullOrWhiteSpace(url) Then Return False
        Try
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            request.Method = "HEAD"
            request.Timeout = timeoutMs
            request.ReadWriteTimeout = timeoutMs
            Using response As System.Net.WebResponse = request.GetResponse()
                Return True
            End Using
        Catch ex As System.Net.WebException
            Return ex.Response IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Conversions of any value"

    Private Function ValueText(ByVal value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
        Return value.ToString().Trim()
    End Function

    ''' <summary>The value as a Double; text that is not a number gives 0.</summary>
    Public Function GetAnyNumber(ByVal value As Object) As Double
        Return GetAnyDouble(value, 0)
    End Function

    ''' <summary>The value as a Double, or defaultValue when it is not a number.</summary>
    Public Function GetAnyDouble(ByVal value As Object, Optional ByVal defaultValue As Double = 0) As Double
        If value IsNot Nothing AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is DBNull Then
            If IsNumeric(value) Then Return CDbl(value)
        End If
        Dim s As String = ValueText(value)
        If s = "" OrElse Not IsNumeric(s) Then Return defaultValue
        Try
            Return CDbl(s)
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    ''' <summary>The value as a Single, or defaultValue when it is not a number.</summary>
    Public Function GetAnySingle(ByVal value As Object, Optional ByVal defaultValue As Single = 0) As Single
        Dim d As Double = GetAnyDouble(value, Double.NaN)
        If Double.IsNaN(d) OrElse d > Single.MaxValue OrElse d < Single.MinValue Then Return defaultValue
        Return CSng(d)
    End Function

    ''' <summary>The value as a Decimal, or defaultValue when it is not a number.</summary>
    Public Function GetAnyDecimal(ByVal value As Object, Optional ByVal defaultValue As Decimal = 0D) As Decimal
        Dim s As String = ValueText(value)
        If s = "" OrElse Not IsNumeric(s) Then Return defaultValue
        Try
            Return CDec(s)
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    ''' <summary>The value rounded to a Short, or defaultValue when it is not a number or too large.</summary>
    Public Function GetAnyShort(ByVal value As Object, Optional ByVal defaultValue As Short = 0) As Short
        Dim d As Double = GetAnyDouble(value, Double.NaN)
        If Double.IsNaN(d) OrElse d > Short.MaxValue OrElse d < Short.MinValue Then Return defaultValue
        Return CShort(d)
    End Function

    ''' <summary>The value rounded to an Integer, or defaultValue when it is not a number or too large.</summary>
    Public Function GetAnyInteger(ByVal value As Object, Optional ByVal defaultValue As Integer = 0) As Integer
        Dim d As Double = GetAnyDouble(value, Double.NaN)
        If Double.IsNaN(d) OrElse d > Integer.MaxValue OrElse d < Integer.MinValue Then Return defaultValue
        Return CInt(d)
    End Function

    ''' <summary>The value rounded to a Long, or defaultValue when it is not a number or too large.</summary>
    Public Function GetAnyLong(ByVal value As Object, Optional ByVal defaultValue As Long = 0) As Long
        Dim s As String = ValueText(value)
        Dim l As Long
        If Long.TryParse(s, NumberStyles.Integer, CultureInfo.CurrentCulture, l) Then Return l
        Dim d As Double = GetAnyDouble(value, Double.NaN)
        If Double.IsNaN(d) OrElse d > Long.MaxValue OrElse d < Long.MinValue Then Return defaultValue
        Return CLng(d)
    End Function

    ''' <summary>
    ''' Reads a flag: "Y", "YES", "TRUE", "T", "ON", "CHECKED" (any case) and any number other than 0
    ''' give True; "N", "NO", "FALSE", "F", "OFF", "UNCHECKED" and 0 give False; anything else
    ''' (blank included) gives defaultValue.
    ''' </summary>
    Public Function GetAnyBoolean(ByVal value As Object, Optional ByVal defaultValue As Boolean = False) As Boolean
        If value IsNot Nothing AndAlso TypeOf value Is Boolean Then Return CBool(value)
        Dim s As String = ValueText(value).ToUpperInvariant()
        Select Case s
            Case "Y", "YES", "TRUE", "T", "ON", "CHECKED"
                Return True
            Case "N", "NO", "FALSE", "F", "OFF", "UNCHECKED"
                Return False
        End Select
        If s <> "" AndAlso IsNumeric(s) Then Return CDbl(s) <> 0
        Return defaultValue
    End Function

    ''' <summary>
    ''' GetAnyBoolean on text, also callable as text.GetAnyBoolean(). (Only the String form is an
    ''' extension: one on Object would bind an unqualified call inside any class as Me.GetAnyBoolean.)
    ''' </summary>
    <Extension()>
    Public Function GetAnyBoolean(ByVal value As String, Optional ByVal defaultValue As Boolean = False) As Boolean
        Return GetAnyBoolean(CObj(value), defaultValue)
    End Function

    ''' <summary>A stored flag as a check state; blank gives defaultValue.</summary>
    Public Function GetAnyCheckState(ByVal value As Object, Optional ByVal defaultValue As CheckState = CheckState.Unchecked) As CheckState
        Dim s As String = ValueText(value)
        If s = "" Then Return defaultValue
        If s.Equals("Indeterminate", StringComparison.OrdinalIgnoreCase) OrElse s = "2" Then Return CheckState.Indeterminate
        Return If(GetAnyBoolean(s, defaultValue = CheckState.Checked), CheckState.Checked, CheckState.Unchecked)
    End Function

    ''' <summary>
    ''' The value as a Date. Text that is not a date throws FormatException (callers catch it).
    ''' </summary>
    Public Function GetAnyDate(ByVal value As Object) As Date
        If value IsNot Nothing AndAlso TypeOf value Is Date Then Return CDate(value)
        Dim s As String = ValueText(value)
        Dim d As Date
        If Date.TryParseExact(s, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Date.Parse(s, CultureInfo.CurrentCulture)
    End Function

    ''' <summary>True gives 1, False gives 0.</summary>
    Public Function BooleanToInteger(ByVal value As Boolean) As Integer
        Return If(value, 1, 0)
    End Function

    ''' <summary>True gives "YES", False gives "NO" (read back by YesToBoolean and GetAnyBoolean).</summary>
    Public Function BooleanToYesNo(ByVal value As Boolean) As String
        Return If(value, "YES", "NO")
    End Function

    ''' <summary>True when the text starts with Y or y.</summary>
    Public Function YesToBoolean(ByVal value As Object) As Boolean
        Dim s As String = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
        Return s.StartsWith("Y", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>True when the text, trimmed, starts with Y or y ("Y", "YES", "yes").</summary>
    Public Function YesNoToBoolean(ByVal value As Object) As Boolean
        Return YesToBoolean(ValueText(value))
    End Function

#End Region

#Region "Numbers"

    ''' <summary>The largest whole number not above value.</summary>
    Public Function Floor(ByVal value As Double) As Double
        Return Math.Floor(value)
    End Function

    ''' <summary>The smallest whole number not below value.</summary>
    Public Function Ceiling(ByVal value As Double) As Double
        Return Math.Ceiling(value)
    End Function

    ''' <summary>Rounds to digits places, halves away from zero (2.345 gives 2.35).</summary>
    Public Function SciRound(ByVal value As Double, ByVal digits As Integer) As Double
        If digits < 0 Then digits = 0
        If digits > 15 Then digits = 15
        Try
            Return Math.Round(CDec(value), digits, MidpointRounding.AwayFromZero)
        Catch ex As OverflowException
            Return Math.Round(value, digits, MidpointRounding.AwayFromZero)
        End Try
    End Function

    ''' <summary>Ounces to pounds, rounded to digits places.</summary>
    Public Function OunceToPound(ByVal ounces As Double, Optional ByVal digits As Integer = 4) As Double
        Return SciRound(ounces / 16.0, digits)
    End Function

    ''' <summary>True when a and b are equal once rounded to digits decimals.</summary>
    Public Function SafeCompare(ByVal a As Double, ByVal b As Double, ByVal digits As Integer) As Boolean
        Return SciRound(a, digits) = SciRound(b, digits)
    End Function

    ''' <summary>True when a and b differ by at most one unit of the last of digits decimals (0.01 for 2).</summary>
    Public Function compareWithPrecisionFlexibility(ByVal a As Double, ByVal b As Double, ByVal digits As Integer) As Boolean
        Dim unit As Double = Math.Pow(10, -Math.Max(digits, 0))
        Return Math.Abs(a - b) <= unit * (1 + 0.000000001)
    End Function

    ''' <summary>The digits after the decimal point of a number: 0.05 gives "05", 1.5 gives "5", 2 gives "".</summary>
    Public Function DecimalValues(ByVal value As Double) As String
        Dim text As String = CDec(value).ToString(CultureInfo.InvariantCulture)
        Dim dot As Integer = text.IndexOf("."c)
        If dot < 0 Then Return ""
        Return text.Substring(dot + 1)
    End Function

    ''' <summary>True when the text holds digits only (spaces around them are ignored).</summary>
    Public Function IsDecimal(ByVal value As Object) As Boolean
        Dim s As String = ValueText(value)
        If s = "" Then Return False
        For Each ch As Char In s
            If ch < "0"c OrElse ch > "9"c Then Return False
        Next
        Return True
    End Function

    ''' <summary>A number as an SQL literal: invariant culture, "." as the decimal point.</summary>
    Public Function DecToSql(ByVal value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return "0"
        If TypeOf value Is Decimal Then Return CDec(value).ToString(CultureInfo.InvariantCulture)
        If TypeOf value Is String Then Return GetAnyDouble(value).ToString(CultureInfo.InvariantCulture)
        Return Convert.ToDouble(value).ToString("R", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Swaps "," and "." in numeric text, so "15,5" becomes "15.5" and "1.234,5" becomes "1,234.5".
    ''' </summary>
    Public Function SwitchNumericFormat(ByVal value As Object) As String
        Dim s As String = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
        Dim sb As New StringBuilder(s.Length)
        For Each ch As Char In s
            If ch = ","c Then
                sb.Append("."c)
            ElseIf ch = "."c Then
                sb.Append(","c)
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' A number for display with thousands separators and the given decimals, between prefix and
    ''' suffix ("1234.5", 2, "$" gives "$1,234.50"). Text that is not a number comes back as it is.
    ''' </summary>
    Public Function DisplayNumber(ByVal value As Object, Optional ByVal decimals As Integer = 0, Optional ByVal prefix As String = "", Optional ByVal suffix As String = "") As String
        Dim s As String = ValueText(value)
        If s = "" OrElse Not IsNumeric(s) Then Return s
        If decimals < 0 Then decimals = 0
        Return prefix & CDbl(s).ToString("N" & decimals.ToString(CultureInfo.InvariantCulture)) & suffix
    End Function

    ''' <summary>
    ''' A fixed-width number: the whole part padded with zeros to intDigits, followed by decDigits
    ''' decimals. The decimal point is implied unless withDecimalPoint is set
    ''' (DoubleFix(0.5, 2, 4) gives "005000"; DoubleFix(1, 10) gives "0000000001").
    ''' </summary>
    Public Function DoubleFix(ByVal value As Double, ByVal intDigits As Integer, Optional ByVal decDigits As Integer = 0, Optional ByVal withDecimalPoint As Boolean = False) As String
        If decDigits < 0 Then decDigits = 0
        Dim negative As Boolean = value < 0
        Dim rounded As Decimal = Math.Round(CDec(Math.Abs(value)), Math.Min(decDigits, 15), MidpointRounding.AwayFromZero)
        Dim text As String = rounded.ToString("F" & decDigits.ToString(CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
        Dim whole As String = text
        Dim frac As String = ""
        Dim dot As Integer = text.IndexOf("."c)
        If dot >= 0 Then
            whole = text.Substring(0, dot)
            frac = text.Substring(dot + 1)
        End If
        whole = whole.PadLeft(intDigits, "0"c)
        Return If(negative, "-", "") & whole & If(withDecimalPoint AndAlso decDigits > 0, ".", "") & frac
    End Function

    ''' <summary>Geometry of a piece taller than the tray wall leaning back in the tray.</summary>
    ''' <returns>
    ''' The length the leaning piece takes along the tray floor: 0 when it stands within trayHeight,
    ''' Sqrt(pieceHeight² - trayHeight²) when it is taller, -1 when either height is not positive.
    ''' </returns>
    Public Function CalculateAngleBack(ByVal trayHeight As Double, ByVal pieceHeight As Double) As Double
        If trayHeight <= 0 OrElse pieceHeight <= 0 Then Return -1
        If pieceHeight <= trayHeight Then Return 0
        Return Math.Sqrt(pieceHeight * pieceHeight - trayHeight * trayHeight)
    End Function

#End Region

#Region "Text"

    Private Function AnyText(ByVal value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
        Return value.ToString()
    End Function

    ''' <summary>A fixed-width field: the text cut or padded with spaces on the right to length.</summary>
    Public Function SpaceFix(ByVal value As Object, ByVal length As Integer) As String
        Dim s As String = AnyText(value)
        If length <= 0 Then Return ""
        If s.Length >= length Then Return s.Substring(0, length)
        Return s.PadRight(length)
    End Function

    ''' <summary>The text right-aligned: spaces added on the left up to length.</summary>
    Public Function LeftSpace(ByVal value As Object, ByVal length As Integer) As String
        Return AnyText(value).PadLeft(Math.Max(length, 0))
    End Function

    ''' <summary>The text left-aligned: spaces added on the right up to length.</summary>
    Public Function RightSpace(ByVal value As Object, ByVal length As Integer) As String
        Return AnyText(value).PadRight(Math.Max(length, 0))
    End Function

    ''' <summary>The text left-justified in a column of width characters.</summary>
    Public Function LeftJustify(ByVal value As Object, ByVal width As Integer) As String
        Return AnyText(value).PadRight(Math.Max(width, 0))
    End Function

    ''' <summary>The text right-justified in a column of width characters.</summary>
    Public Function RightJustify(ByVal value As Object, ByVal width As Integer) As String
        Return AnyText(value).PadLeft(Math.Max(width, 0))
    End Function

    ''' <summary>The text padded with zeros on the left up to length.</summary>
    Public Function ZeroFix(ByVal value As Object, ByVal length As Integer) As String
        Return AnyText(value).Trim().PadLeft(Math.Max(length, 0), "0"c)
    End Function

    ''' <summary>A number padded with zeros on the left up to length.</summary>
    Public Function ZeroPad(ByVal value As Object, ByVal length As Integer) As String
        Return ZeroFix(value, length)
    End Function

    ''' <summary>The text padded with spaces on the right up to length.</summary>
    Public Function SpacePad(ByVal value As Object, ByVal length As Integer) As String
        Return AnyText(value).PadRight(Math.Max(length, 0))
    End Function

    ''' <summary>The text centred in width characters (the extra space goes to the right).</summary>
    Public Function Center(ByVal value As Object, ByVal width As Integer) As String
        Dim s As String = AnyText(value)
        If s.Length >= width Then Return s
        Dim left As Integer = (width - s.Length) \ 2
        Return s.PadLeft(s.Length + left).PadRight(width)
    End Function

    ''' <summary>The first length characters of the text.</summary>
    Public Function LimitString(ByVal value As Object, ByVal length As Integer) As String
        Dim s As String = AnyText(value)
        If length < 0 Then length = 0
        If s.Length <= length Then Return s
        Return s.Substring(0, length)
    End Function

    ''' <summary>The text without any space.</summary>
    Public Function RemoveSpace(ByVal value As Object) As String
        Return AnyText(value).Replace(" ", "")
    End Function

    ''' <summary>
    ''' The text without line breaks: each CR, LF or CRLF is dropped, or becomes one space when
    ''' withSpace is set; the result is trimmed of the breaks' spaces at its ends.
    ''' </summary>
    Public Function TrimCRLF(ByVal value As Object, Optional ByVal withSpace As Boolean = False) As String
        Dim s As String = AnyText(value)
        Dim rep As String = If(withSpace, " ", "")
        s = s.Replace(vbCrLf, rep).Replace(vbCr, rep).Replace(vbLf, rep)
        Return If(withSpace, s.Trim(" "c), s)
    End Function

    ''' <summary>Letters without their accents ("Québec" gives "Quebec").</summary>
    Public Function StripAccents(ByVal value As Object) As String
        Dim s As String = AnyText(value).Normalize(NormalizationForm.FormD)
        Dim sb As New StringBuilder(s.Length)
        For Each ch As Char In s
            If CharUnicodeInfo.GetUnicodeCategory(ch) <> UnicodeCategory.NonSpacingMark Then sb.Append(ch)
        Next
        Return sb.ToString().Normalize(NormalizationForm.FormC)
    End Function

    ''' <summary>True when the word is an English article: a, an or the (any case).</summary>
    Public Function WordIsArticle(ByVal word As Object) As Boolean
        Select Case AnyText(word).Trim().ToUpperInvariant()
            Case "A", "AN", "THE"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>Accented letters replaced by their plain letters (as StripAccents).</summary>
    Public Function ReplaceAccents1(ByVal value As Object) As String
        Return StripAccents(value)
    End Function

    ''' <summary>True when the text is not empty and holds letters only.</summary>
    Public Function IsAlpha(ByVal value As Object) As Boolean
        Dim s As String = AnyText(value)
        If s = "" Then Return False
        For Each ch As Char In s
            If Not Char.IsLetter(ch) Then Return False
        Next
        Return True
    End Function

    ''' <summary>True when the text holds at least one digit.</summary>
    Public Function ContainsNumber(ByVal value As Object) As Boolean
        For Each ch As Char In AnyText(value)
            If ch >= "0"c AndAlso ch <= "9"c Then Return True
        Next
        Return False
    End Function

    ''' <summary>True when the text is not empty and holds the digits 0-9 only (no sign, point or space).</summary>
    Public Function IsNumericDigitsOnly(ByVal value As Object) As Boolean
        Dim s As String = AnyText(value)
        If s = "" Then Return False
        For Each ch As Char In s
            If ch < "0"c OrElse ch > "9"c Then Return False
        Next
        Return True
    End Function

    ''' <summary>A flag written as text ("Y", "YES", "TRUE", "1" ...) as the word True or False.</summary>
    Public Function StringBooleanToTrueFalse(ByVal value As Object) As String
        Return If(GetAnyBoolean(value, False), "True", "False")
    End Function

    ''' <summary>
    ''' A North American telephone number as 613-555-1234 (with " x" and the extension when there are
    ''' more digits); text with fewer than ten digits comes back trimmed.
    ''' </summary>
    Public Function PhoneFormatV2(ByVal value As Object) As String
        Dim s As String = AnyText(value).Trim()
        Dim digits As New StringBuilder()
        For Each ch As Char In s
            If Char.IsDigit(ch) Then digits.Append(ch)
        Next
        Dim d As String = digits.ToString()
        If d.Length > 10 AndAlso d.StartsWith("1") Then d = d.Substring(1)
        If d.Length < 10 Then Return s
        Dim formatted As String = d.Substring(0, 3) & "-" & d.Substring(3, 3) & "-" & d.Substring(6, 4)
        If d.Length > 10 Then formatted &= " x" & d.Substring(10)
        Return formatted
    End Function

    ''' <summary>
    ''' A number written with digits 0-9 and A-Z (base 36), padded with zeros on the left to length:
    ''' a Mail.dat job ID from a numeric text.
    ''' </summary>
    Public Function NumToAlpha(ByVal value As Object, ByVal length As Integer) As String
        Const digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim n As Decimal = 0
        Decimal.TryParse(ValueText(value), NumberStyles.Integer, CultureInfo.InvariantCulture, n)
        n = Math.Abs(Decimal.Truncate(n))
        Dim sb As New StringBuilder()
        Do
            sb.Insert(0, digits(CInt(n Mod 36)))
            n = Decimal.Floor(n / 36)
        Loop While n > 0
        Return sb.ToString().PadLeft(Math.Max(length, 0), "0"c)
    End Function

    ''' <summary>The text without its leading zeros ("007" gives "7", "000" gives "").</summary>
    Public Function TrimLeadingZero(ByVal value As Object) As String
        Return AnyText(value).TrimStart("0"c)
    End Function

    ''' <summary>The letters and digits of the text, without anything else.</summary>
    Public Function AlphaOrNumericReplace(ByVal value As Object) As String
        Dim sb As New StringBuilder()
        For Each ch As Char In AnyText(value)
            If Char.IsLetterOrDigit(ch) Then sb.Append(ch)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>The letters and digits of the text (as AlphaOrNumericReplace).</summary>
    Public Function TrimNonAlphaNumeric(ByVal value As Object) As String
        Return AlphaOrNumericReplace(value)
    End Function

    ''' <summary>The first whole number (a run of digits) in the text, -1 when there is none.</summary>
    Public Function StringToLong(ByVal value As Object) As Long
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(AnyText(value), "[0-9]+")
        Dim result As Long
        If m.Success AndAlso Long.TryParse(m.Value, NumberStyles.None, CultureInfo.InvariantCulture, result) Then Return result
        Return -1
    End Function

    ''' <summary>True when the array holds the text (compared without regard to case).</summary>
    Public Function StringExistsInArray(ByVal value As String, ByVal values() As String) As Boolean
        If values Is Nothing Then Return False
        For Each v As String In values
            If String.Equals(v, value, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>A ProgId without its trailing version number ("Lib.Ctrl.1" gives "Lib.Ctrl").</summary>
    Public Function GetRidofVersion(ByVal progId As String) As String
        If String.IsNullOrEmpty(progId) Then Return ""
        Dim dot As Integer = progId.LastIndexOf("."c)
        If dot > 0 AndAlso IsNumericDigitsOnly(progId.Substring(dot + 1)) Then Return progId.Substring(0, dot)
        Return progId
    End Function

    ''' <summary>The UTF-8 text held in a base64 string.</summary>
    Public Function Base64DecodeString(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Return Encoding.UTF8.GetString(Convert.FromBase64String(value))
    End Function

    ''' <summary>A flag written as text as the word True or False (for SQL); same as StringBooleanToTrueFalse.</summary>
    Public Function StringBooleanToEnglish(ByVal value As Object) As String
        Return StringBooleanToTrueFalse(value)
    End Function

    ''' <summary>How many times find occurs in text (without overlaps).</summary>
    Public Function InStrCnt(ByVal text As String, ByVal find As String) As Integer
        If String.IsNullOrEmpty(text) OrElse String.IsNullOrEmpty(find) Then Return 0
        Dim count As Integer = 0
        Dim pos As Integer = text.IndexOf(find, StringComparison.Ordinal)
        Do While pos >= 0
            count += 1
            pos = text.IndexOf(find, pos + find.Length, StringComparison.Ordinal)
        Loop
        Return count
    End Function

    ''' <summary>Same as InStrCnt.</summary>
    Public Function InstrCount(ByVal text As String, ByVal find As String) As Integer
        Return InStrCnt(text, find)
    End Function

    ''' <summary>
    ''' Replaces find with replacement until find no longer occurs, so ReplaceAll(s, "  ", " ")
    ''' leaves no double space.
    ''' </summary>
    Public Function ReplaceAll(ByVal text As String, ByVal find As String, ByVal replacement As String) As String
        If String.IsNullOrEmpty(text) OrElse String.IsNullOrEmpty(find) Then Return If(text, "")
        If replacement Is Nothing Then replacement = ""
        If replacement.Contains(find) Then Return text.Replace(find, replacement)
        Do While text.Contains(find)
            text = text.Replace(find, replacement)
        Loop
        Return text
    End Function

    ''' <summary>Doubles every double-quote so the text can sit inside a "..." SQL literal.</summary>
    Public Function SQLDoubleQuote(ByVal value As Object) As String
        Return AnyText(value).Replace("""", """""")
    End Function

    ''' <summary>Encodes text for a URL or an XML element (spaces become "+"); URLDecode reverses it.</summary>
    Public Function URLEncode(ByVal value As Object) As String
        Return System.Web.HttpUtility.UrlEncode(AnyText(value))
    End Function

    ''' <summary>URLEncode with the given encoding for the bytes of each character.</summary>
    Public Function URLEncode(ByVal value As Object, ByVal encoding As Encoding) As String
        Return System.Web.HttpUtility.UrlEncode(AnyText(value), encoding)
    End Function

    ''' <summary>The inverse of URLEncode.</summary>
    Public Function URLDecode(ByVal value As Object) As String
        Return System.Web.HttpUtility.UrlDecode(AnyText(value))
    End Function

    ''' <summary>
    ''' Makes text safe inside an XML element: drops characters that XML cannot hold and escapes
    ''' &amp;, &lt;, &gt;, quotes and apostrophes.
    ''' </summary>
    Public Function FilterXMLCharacters(ByVal value As Object) As String
        Dim s As String = AnyText(value)
        Dim sb As New StringBuilder(s.Length)
        For Each ch As Char In s
            Select Case ch
                Case "&"c : sb.Append("&amp;")
                Case "<"c : sb.Append("&lt;")
                Case ">"c : sb.Append("&gt;")
                Case """"c : sb.Append("&quot;")
                Case "'"c : sb.Append("&apos;")
                Case Else
                    If ch = vbTab OrElse ch = vbCr OrElse ch = vbLf OrElse AscW(ch) >= 32 Then sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>A random string of length letters (A-Z, a-z) and digits, from a cryptographic source.</summary>
    Public Function RandomAlphaNumString(ByVal length As Integer) As String
        Const chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        If length <= 0 Then Return ""
        Dim bytes(length - 1) As Byte
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(bytes)
        End Using
        Dim sb As New StringBuilder(length)
        For i As Integer = 0 To length - 1
            sb.Append(chars(bytes(i) Mod chars.Length))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>A whole number in base 62 (digits 0-9, then A-Z, then a-z); 0 gives "0".</summary>
    Public Function Base62Encode(ByVal value As Long) As String
        Const digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"
        If value = 0 Then Return "0"
        Dim negative As Boolean = value < 0
        Dim n As Decimal = Math.Abs(CDec(value))
        Dim sb As New StringBuilder()
        Do While n > 0
            sb.Insert(0, digits(CInt(n Mod 62)))
            n = Decimal.Floor(n / 62)
        Loop
        Return If(negative, "-", "") & sb.ToString()
    End Function

    ''' <summary>
    ''' The two-letter code of a country written as a name or code: Canada gives "CA", the United
    ''' States gives "US". Any other text comes back trimmed and upper-cased.
    ''' </summary>
    Public Function FindCountry(ByVal country As Object) As String
        Dim s As String = AnyText(country).Trim().ToUpperInvariant()
        Dim key As String = s.Replace(".", "").Replace(" ", "")
        Select Case key
            Case "CA", "CAN", "CANADA", "CANADIAN"
                Return "CA"
            Case "US", "USA", "UNITEDSTATES", "UNITEDSTATESOFAMERICA", "AMERICA", "ETATS-UNIS", "ÉTATS-UNIS"
                Return "US"
        End Select
        Return s
    End Function

#End Region

#Region "Dates"

    ''' <summary>The standard text form of a date, "yyyy-MM-dd", which sorts as the dates do.</summary>
    <Extension()>
    Public Function SetStandardDate(ByVal value As Date) As String
        Return value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Same as SetStandardDate.</summary>
    Public Function GetStandardDateTextFromDate(ByVal value As Date) As String
        Return SetStandardDate(value)
    End Function

    ''' <summary>A date and time as "yyyy-MM-dd HH:mm:ss".</summary>
    Public Function GetStandardDateTimeTextFromDate(ByVal value As Date) As String
        Return value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reads a date written by SetStandardDate ("yyyy-MM-dd", a time after it is allowed); other
    ''' date text is read in the current culture. Text that is no date gives New Date(0).
    ''' </summary>
    Public Function GetDateFromStandardDate(ByVal value As Object) As Date
        If value IsNot Nothing AndAlso TypeOf value Is Date Then Return CDate(value)
        Dim s As String = ValueText(value)
        If s = "" Then Return New Date(0)
        Dim d As Date
        Dim formats() As String = {"yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd H:mm:ss", "yyyyMMdd", "yyyy/MM/dd"}
        If Date.TryParseExact(s, formats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        If s.Length > 10 AndAlso Date.TryParseExact(s.Substring(0, 10), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
        Return New Date(0)
    End Function

    ''' <summary>Date text in any form that GetDateFromStandardDate reads, in the standard form "yyyy-MM-dd"; "" when it is no date.</summary>
    Public Function GetStandardDateFromString(ByVal value As Object) As String
        Dim d As Date = GetDateFromStandardDate(value)
        If d = New Date(0) Then Return ""
        Return SetStandardDate(d)
    End Function

    ''' <summary>A number of seconds as a clock time: "mm:ss", or "h:mm:ss" from one hour up.</summary>
    Public Function TimeFormat(ByVal seconds As Long) As String
        If seconds < 0 Then seconds = 0
        Dim t As TimeSpan = TimeSpan.FromSeconds(seconds)
        If t.TotalHours >= 1 Then
            Return CLng(Math.Floor(t.TotalHours)).ToString(CultureInfo.InvariantCulture) & ":" & t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00")
        End If
        Return t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00")
    End Function

    ''' <summary>A number of seconds as text: "3 days 04:05:06", or "04:05:06" under a day.</summary>
    Public Function SecondsToTextTime(ByVal seconds As Long) As String
        If seconds < 0 Then seconds = 0
        Dim t As TimeSpan = TimeSpan.FromSeconds(seconds)
        Dim clock As String = t.Hours.ToString("00") & ":" & t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00")
        If t.Days = 0 Then Return clock
        Return t.Days.ToString(CultureInfo.InvariantCulture) & If(t.Days = 1, " day ", " days ") & clock
    End Function

    ''' <summary>Waits milliseconds while the windows keep answering (messages are handled meanwhile).</summary>
    Public Sub Delay(ByVal milliseconds As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            System.Threading.Thread.Sleep(CInt(Math.Min(50, Math.Max(0, milliseconds - sw.ElapsedMilliseconds))))
        Loop
    End Sub

    ''' <summary>Delay for a number of seconds.</summary>
    Public Sub SecondsDelay(ByVal seconds As Double)
        Delay(CInt(seconds * 1000))
    End Sub

    ''' <summary>
    ''' A progress percentage (0-100) for a wait of unknown length: it rises quickly at first and
    ''' slows down, reaching 100 at attempt maxAttempts.
    ''' </summary>
    Public Function LogarithmicProgress(ByVal attempt As Integer, ByVal maxAttempts As Integer) As Integer
        If attempt <= 0 OrElse maxAttempts <= 0 Then Return 0
        If attempt >= maxAttempts Then Return 100
        Return CInt(Math.Floor(100 * Math.Log(attempt + 1) / Math.Log(maxAttempts + 1)))
    End Function

    ''' <summary>A date as a quoted SQL text literal in the standard form: '2024-03-01'.</summary>
    Public Function GetDateSql(ByVal value As Date) As String
        Return "'" & SetStandardDate(value) & "'"
    End Function

    ''' <summary>A date (or date text in the standard form) written with the given format.</summary>
    Public Function FormatDateTimeString(ByVal value As Object, ByVal format As String) As String
        Dim d As Date = GetDateFromStandardDate(value)
        Return d.ToString(format, CultureInfo.InvariantCulture)
    End Function

#End Region

#Region "Windows"

    ''' <summary>Lets the windows handle their waiting messages.</summary>
    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>The text of the combo box's selected item, "" when none is selected.</summary>
    Public Function SelectedComboItem(ByVal combo As ComboBox) As String
        If combo Is Nothing OrElse combo.SelectedIndex < 0 Then Return ""
        Return combo.GetItemText(combo.SelectedItem)
    End Function

    ''' <summary>The index of the combo box item whose text is text (without regard to case), -1 when none.</summary>
    Public Function GetComboBoxIndex(ByVal combo As ComboBox, ByVal text As String) As Integer
        If combo Is Nothing Then Return -1
        For i As Integer = 0 To combo.Items.Count - 1
            If String.Equals(combo.GetItemText(combo.Items(i)), text, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Same as GetComboBoxIndex.</summary>
    Public Function SetListCombo(ByVal combo As ComboBox, ByVal text As String) As Integer
        Return GetComboBoxIndex(combo, text)
    End Function

    ''' <summary>A key typed in a digits-only box: digits and backspace (8) pass, any other key gives 0.</summary>
    Public Function ValidateAllowOnlyDigits(ByVal keyAscii As Integer) As Integer
        If keyAscii = 8 OrElse (keyAscii >= 48 AndAlso keyAscii <= 57) Then Return keyAscii
        Return 0
    End Function

    ''' <summary>
    ''' Key filter of a decimal text box: digits, control keys and one decimal point (when the text
    ''' has none outside the selection) pass; any other key is swallowed.
    ''' </summary>
    Public Sub TrapDecimalTextbox(ByVal box As TextBox, ByVal e As KeyPressEventArgs)
        If Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) Then Exit Sub
        Dim point As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If e.KeyChar.ToString() = point OrElse e.KeyChar = "."c Then
            Dim rest As String = box.Text
            If box.SelectionLength > 0 Then rest = rest.Remove(box.SelectionStart, box.SelectionLength)
            If Not rest.Contains(point) AndAlso Not rest.Contains(".") Then Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>Enables or disables a frame (group box or panel) and each control in it.</summary>
    Public Sub EnableFrame(ByVal frame As Control, ByVal enabled As Boolean)
        If frame Is Nothing Then Exit Sub
        frame.Enabled = enabled
        For Each child As Control In frame.Controls
            child.Enabled = enabled
        Next
    End Sub

#End Region

#Region "Arrays and fonts"

    ''' <summary>True when the array exists and holds at least one element.</summary>
    Public Function IsAllocated(ByVal values As Array) As Boolean
        Return values IsNot Nothing AndAlso values.Length > 0
    End Function

    ''' <summary>Same as IsAllocated.</summary>
    Public Function IsArrayInitialized(ByVal values As Array) As Boolean
        Return IsAllocated(values)
    End Function

    ''' <summary>A font of the given family, size in points and styles.</summary>
    Public Function SetFont(ByVal name As String, ByVal size As Single, Optional ByVal bold As Boolean = False, Optional ByVal italic As Boolean = False, Optional ByVal strikeout As Boolean = False, Optional ByVal underline As Boolean = False) As Font
        Dim style As FontStyle = FontStyle.Regular
        If bold Then style = style Or FontStyle.Bold
        If italic Then style = style Or FontStyle.Italic
        If strikeout Then style = style Or FontStyle.Strikeout
        If underline Then style = style Or FontStyle.Underline
        If size <= 0 Then size = 8.25F
        If String.IsNullOrEmpty(name) Then name = SystemFonts.DefaultFont.FontFamily.Name
        Return New Font(name, size, style)
    End Function

#End Region

End Module
