' Describes a fixed-length record layout as rows of "name,start,end,length" text held in Values,
' where each field runs up to the column before the next field starts. The rows come from a file
' of field start positions, from the same kind of text passed to ValuesFromFile, or from the Value
' property as UTF-8 bytes written as decimal strings. GetTemplateFileValues turns the rows back
' into start positions, and IsValid requires a name and at least one row.
Imports System.IO
Imports System.Text

<Serializable()> Public Class JSONFixedLengthTemplate
    ''' <summary>
    ''' One parsed input line: a field name and the column where that field starts. ToString joins
    ''' them with a space, e.g. "Zip 41".
    ''' </summary>
    Private Class FixedLine
        Public Property FieldName As String
        Public Property FieldStart As Integer
        Public Overrides Function ToString() As String
            Return FieldName & Space(1) & FieldStart
        End Function
    End Class
    Public Property TemplateID As Integer = 0
    Public Property TemplateName As String = String.Empty
    Public Property CustomerOwnerID As Integer = 0
    Public Property WlLoginId As Integer = 0
    Public Property Modified As Date = Nothing
    ''' <summary>
    ''' Each entry is one row such as "A,1,10,10". Both parsers append to this list rather than
    ''' replacing it.
    ''' </summary>
    Public Property Values As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Reading returns a new array of the current rows. Writing expects each element to be a
    ''' decimal byte from 0 to 255, so {"65","13","10","66"} decodes to "A", CR, LF, "B" and becomes
    ''' the rows "A" and "B".
    ''' </summary>
    Public Property Value As String()
        Get
            Return Values.ToArray
        End Get
        Set(value As String())
            Dim bytes As Byte() = New Byte(value.Length - 1) {}

            For i As Integer = 0 To value.Length - 1
                bytes(i) = Byte.Parse(value(i))
            Next

            Dim EncodedString As String = Encoding.UTF8.GetString(bytes)
            ' The separator is CR followed by LF. Values is replaced only after every element has
            ' parsed.
            Dim lines As String() = Split(EncodedString, vbCrLf)
            Values.Clear()
            For z As Integer = 0 To lines.Length - 1
                Values.Add(lines(z))
            Next
        End Set
    End Property

    Public Sub New()
        'default constructor
    End Sub
    ''' <summary>
    ''' Names the template after the file, so "layout.csv" gives "layout". A missing file leaves
    ''' Values empty and sets only the name.
    ''' </summary>
    Public Sub New(filename As String)
        Me.New()

        TemplateName = Path.GetFileNameWithoutExtension(filename)
        If Not File.Exists(filename) Then Return

        Using reader = New StreamReader(filename)

            ' iterate through the csv collecting the appropriate info
            Dim fixedLines As New List(Of FixedLine)
            Dim lineNumber As Integer = 0
            Dim maxLineLength As Integer = 0

            While reader.Peek() >= 0
                Dim currentLine As String = reader.ReadLine()
                If maxLineLength < currentLine.Length Then maxLineLength = currentLine.Length

                ' The count is taken before the blank-line check, so a generated name ends in the
                ' physical line number, for example 3 for the third line even when a blank line
                ' comes before it.
                lineNumber = lineNumber + 1

                If String.IsNullOrWhiteSpace(currentLine) Then
                    Continue While
                End If

                Dim tokens As String() = currentLine.Split(New Char() {","c})

                ' check for format of "fieldName, ..., fieldStart" assume "fieldStart" is the last element in tokens
                Dim fixedLine As New FixedLine
                ' With two or more comma parts, the first part is the name and the last is the
                ' start, so "Zip,x,41" gives Zip and 41. A lone value gets a generated name.
                If (tokens.Length > 1) Then
                    fixedLine.FieldName = tokens(0)
                    fixedLine.FieldStart = GetAnyInteger(tokens(tokens.Length - 1))
                Else
                    fixedLine.FieldName = Le("F") & lineNumber.ToString()
                    fixedLine.FieldStart = GetAnyInteger(tokens(0))
                End If

                ' A zero start ends the read before any row is added, so Values stays empty. The
                ' Using block still closes the reader.
                If (0 = fixedLine.FieldStart) Then
                    Return
                End If

                fixedLines.Add(fixedLine)
            End While

            ' now convert the new format (just the field start) into the old (field start and field end)
            If fixedLines.Count <= 1 Then Return

            ' Starts 1, 11 and 31 give "A,1,10,10" and "B,11,30,20". The last start only closes
            ' the field before it, so at least two starts are needed.
            For i As Integer = 0 To fixedLines.Count - 2
                Values.Add(fixedLines(i).FieldName & "," &
                    CStr(fixedLines(i).FieldStart) & "," &
                    CStr(fixedLines(i + 1).FieldStart - 1) & "," &
                    CStr(fixedLines(i + 1).FieldStart - fixedLines(i).FieldStart))
            Next

        End Using
    End Sub
    ''' <summary>
    ''' Parses the same start-position format from text already in memory. It appends to Values
    ''' without clearing it and leaves TemplateName unchanged.
    ''' </summary>
    Public Sub ValuesFromFile(fileText As String)

        ' iterate through the csv collecting the appropriate info
        Dim fixedLines As New List(Of FixedLine)
        Dim lineNumber As Integer = 0

        ' Only CR LF separates lines here, so text that uses bare LF is read as a single line.
        For Each line In Split(fileText, vbCrLf)
            Dim currentLine As String = line

            lineNumber = lineNumber + 1

            If String.IsNullOrWhiteSpace(currentLine) Then
                Continue For
            End If

            Dim tokens As String() = currentLine.Split(New Char() {","c})

            ' check for format of "fieldName, ..., fieldStart" assume "fieldStart" is the last element in tokens
            Dim fixedLine As New FixedLine
            If (tokens.Length > 1) Then
                fixedLine.FieldName = tokens(0)
                fixedLine.FieldStart = GetAnyInteger(tokens(tokens.Length - 1))
            Else
                fixedLine.FieldName = Le("F") & lineNumber.ToString()
                fixedLine.FieldStart = GetAnyInteger(tokens(0))
            End If

            ' A zero start stops parsing before anything is appended, so Values keeps its earlier
            ' contents.
            If (fixedLine.FieldStart = 0) Then
                Return
            End If
            fixedLines.Add(fixedLine)
        Next

        ' now convert the new format (just the field start) into the old (field start and field end)
        If fixedLines.Count <= 1 Then Return
        For i As Integer = 0 To fixedLines.Count - 2
            Values.Add(fixedLines(i).FieldName & "," &
                CStr(fixedLines(i).FieldStart) & "," &
                CStr(fixedLines(i + 1).FieldStart - 1) & "," &
                CStr(fixedLines(i + 1).FieldStart - fixedLines(i).FieldStart))
        Next
    End Sub
    Public Overrides Function ToString() As String
        If String.IsNullOrWhiteSpace(TemplateName) Then Return Lt("Blank Fixed Length Template Name")
        Return TemplateName
    End Function
    ''' <summary>
    ''' For example, TemplateName "layout" gives "layout.tpl" in the GetTemplatePath folder, joined
    ''' through AddDirSep.
    ''' </summary>
    Public Function GetCacheFile() As String
        Return AddDirSep(GetTemplatePath()) & TemplateName & ".tpl"
    End Function
    ''' <summary>
    ''' Reverses the conversion. Each four-part row yields "name,start", and the last row's start
    ''' plus length is appended, so "A,1,10,10" and "B,11,30,20" give "A,1", "B,11" and "31". Rows
    ''' with any other number of parts are skipped, and if the last row is not four parts no closing
    ''' value is added.
    ''' </summary>
    Public Function GetTemplateFileValues() As List(Of String)
        Dim ReturnList As New List(Of String)
        If Values.Count = 0 Then Return ReturnList

        Dim tokens As String()
        For i As Integer = 0 To Values.Count - 1
            tokens = Values(i).Split(New Char() {","c})
            If tokens.Length = 4 Then
                ReturnList.Add(tokens(0) & "," & tokens(1))
            End If
        Next

        tokens = Values(Values.Count - 1).Split(New Char() {","c})
        If tokens.Length = 4 Then ReturnList.Add((GetAnyInteger(tokens(1)) + GetAnyInteger(tokens(3))).ToString)
        Return ReturnList
    End Function
    ''' <summary>
    ''' A parse that stopped on a zero start leaves Values empty and therefore fails this check.
    ''' </summary>
    Public Function IsValid() As Boolean
        Return Not String.IsNullOrWhiteSpace(TemplateName) AndAlso Values.Count > 0
    End Function
End Class
