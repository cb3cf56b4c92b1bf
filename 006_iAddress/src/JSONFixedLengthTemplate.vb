Option Compare Text

Imports System.IO

<Serializable()>
Public Class JSONFixedLengthTemplate
    ''' <summary>
    ''' Holds field/value data for one line in the fixed length file.
    ''' </summary>
    Private Class FixedLine
        ''' <summary>
        ''' The field name from this line.
        ''' </summary>
        Public Property FieldName As String

        ''' <summary>
        ''' The starting position of this field in the record.
        ''' </summary>
        Public Property FieldStart As Integer

        Public Sub New()

        End Sub

        Public Overrides Function ToString() As String
            Return Me.FieldName & Space(1) & Me.FieldStart
        End Function
    End Class

    ''' <summary>
    ''' JSON property name: TemplateID
    ''' DB Field name: TemplateID
    ''' The unique ID that identifies this Fixed Length Template.
    ''' </summary>
    Public Property TemplateID As Integer

    ''' <summary>
    ''' JSON property name: TemplateName
    ''' DB Field name: TemplateName
    ''' The name of this template.
    ''' </summary>
    Public Property TemplateName As String

    ''' <summary>
    '''  JSON property name: CustomerOwnerID
    '''  DB Field name: CustomerOwnerID
    '''  The ID of the User that created this template.
    ''' </summary>
    Public Property CustomerOwnerID As Integer

    ''' <summary>
    ''' JSON property name: WlLoginId
    ''' DB Field name: None
    ''' The ID of the splash screen currently being used.
    ''' </summary>
    Public Property WlLoginId As Integer

    ''' <summary>
    ''' JSON property name: Modified
    ''' The date/time that this template was last modified on.
    ''' </summary>
    Public Property Modified As DateTime

    ''' <summary>
    ''' JSON property name: Values
    ''' 
    ''' The lines of this template, each as name,start,end,length.
    ''' </summary>
    Public Property Values As List(Of String)

    ''' <summary>
    ''' The contents of a TXT file encoded as UTF8 bytes, one byte per element.
    ''' </summary>
    Public Property Value As String()
        Get
            ' Returns the stored lines themselves, one per element, not the byte values the setter
            ' takes.
            Return Values.ToArray
        End Get
        Set(ByVal newValue As String())
            ' Every element must parse as a whole number from 0 to 255 or Byte.Parse throws.
            ' Values is cleared only after all elements parse, so a bad element leaves Values
            ' unchanged.
            Dim bytes(newValue.Length - 1) As Byte
            Dim lines() As String
            For i As Integer = 0 To newValue.Length - 1
                bytes(i) = Byte.Parse(newValue(i))
            Next
            ' The text is split where a carriage return is followed by a line feed. An empty
            ' array still leaves one empty entry in Values.
            lines = Split(System.Text.Encoding.UTF8.GetString(bytes), vbCrLf)
            Values.Clear()
            For j As Integer = 0 To lines.Length - 1
                Values.Add(lines(j))
            Next
        End Set
    End Property

    Public Sub New()
        Me.TemplateID = 0
        Me.TemplateName = String.Empty
        Me.CustomerOwnerID = 0
        Me.WlLoginId = 0
        Me.Modified = Nothing
        Me.Values = New List(Of String)
    End Sub

    ''' <summary>
    ''' Attempts to load File path into a fixed length template object.
    ''' If any errors occur, the template returned should be considered invalid.
    ''' </summary>
    ''' <param name="filename">Fixed length template file to load.</param>
    Public Sub New(ByVal filename As String)
        ' Runs the parameterless constructor first so Values exists before lines are added.
        Me.New()
        ' The name comes from the file name even when the file is missing, in which case Values
        ' stays empty and IsValid is False.
        Me.TemplateName = IO.Path.GetFileNameWithoutExtension(filename)

        If IO.File.Exists(filename) Then
            Using inFile As New IO.StreamReader(filename)
                Dim fixedLines As New List(Of FixedLine)
                Dim LineNum As Integer = 0
                Dim LongestLine As Integer = 0

                While inFile.Peek >= 0
                    Dim lineText As String = inFile.ReadLine
                    If LongestLine < lineText.Length Then LongestLine = lineText.Length
                    ' Counts blank lines too, so a generated field name follows the physical line
                    ' number.
                    LineNum += 1
                    If Not String.IsNullOrWhiteSpace(lineText) Then
                        Dim pieces() As String = lineText.Split(New Char() {","c})
                        Dim thisLine As New FixedLine
                        ' With two or more pieces the first is the name and the last is the start;
                        ' any middle pieces are ignored. For example "Zip,45" is Zip starting at
                        ' 45.
                        If pieces.Length > 1 Then
                            thisLine.FieldName = pieces(0)
                            thisLine.FieldStart = GetAnyInteger(pieces(pieces.Length - 1))
                        Else
                            thisLine.FieldName = Le("F") & LineNum.ToString
                            thisLine.FieldStart = GetAnyInteger(pieces(0))
                        End If

                        'the FixedLine data class will hold field position data, but does not really mean position until FIXED BASED VALUES are known
                        If thisLine.FieldStart = 0 Then
                            'if there's no field start position then this is not valid.
                            Return
                        End If
                        ' A zero start on any line returns before Values is built, leaving it
                        ' empty.
                        fixedLines.Add(thisLine)
                    End If
                End While

                ' Each field's end and length come from the next line's start, so the last line
                ' only closes the field before it. Starts 1, 11, 31 give "A,1,10,10" and
                ' "B,11,30,20". Starts that do not ascend give zero or negative lengths.
                If fixedLines.Count > 1 Then
                    For i = 0 To fixedLines.Count - 2
                        Me.Values.Add(fixedLines(i).FieldName & "," & fixedLines(i).FieldStart & "," & (fixedLines(i + 1).FieldStart - 1) & "," & (fixedLines(i + 1).FieldStart - fixedLines(i).FieldStart))
                    Next
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Parses text the same way as the file constructor, but splits only on CRLF and appends to
    ''' Values without clearing it.
    ''' </summary>
    Public Sub ValuesFromFile(ByVal fileText As String)
        Dim fixedLines As New List(Of FixedLine)
        Dim LineNum As Integer = 0

        Dim lines As String() = Split(fileText, vbCrLf)
        For Each lineText As String In lines
            LineNum += 1
            If Not String.IsNullOrWhiteSpace(lineText) Then
                Dim pieces() As String = lineText.Split(New Char() {","c})
                Dim thisLine As New FixedLine
                If pieces.Length > 1 Then
                    thisLine.FieldName = pieces(0)
                    thisLine.FieldStart = GetAnyInteger(pieces(pieces.Length - 1))
                Else
                    thisLine.FieldName = Le("F") & LineNum.ToString
                    thisLine.FieldStart = GetAnyInteger(pieces(0))
                End If

                'the FixedLine data class will hold field position data, but does not really mean position until FIXED BASED VALUES are known
                If thisLine.FieldStart = 0 Then
                    'if there's no field start position then this is not valid.
                    Return
                End If
                fixedLines.Add(thisLine)
            End If
        Next

        If fixedLines.Count > 1 Then
            For i = 0 To fixedLines.Count - 2
                Me.Values.Add(fixedLines(i).FieldName & "," & fixedLines(i).FieldStart & "," & (fixedLines(i + 1).FieldStart - 1) & "," & (fixedLines(i + 1).FieldStart - fixedLines(i).FieldStart))
            Next
        End If
    End Sub

    Public Overrides Function ToString() As String
        If String.IsNullOrWhiteSpace(Me.TemplateName) Then
            Return Lt("Blank Fixed Length Template Name")
        Else
            Return Me.TemplateName
        End If
    End Function

    Public Function GetCacheFile() As String
        ' TemplateName is used unchanged as the file name.
        Return AddDirSep(GetTemplatePath()) & Me.TemplateName & ".tpl"
    End Function

    ''' <summary>
    ''' Rebuilds the "name,start" lines the file constructor reads. Entries without exactly four
    ''' parts are skipped.
    ''' </summary>
    Public Function GetTemplateFileValues() As List(Of String)
        Dim retList As New List(Of String)

        If Values.Count = 0 Then Return retList

        Dim lineVals() As String
        For i As Integer = 0 To Values.Count - 1
            lineVals = Values.Item(i).Split(New Char() {","c})
            If lineVals.Length = 4 Then
                retList.Add(lineVals(0) & "," & lineVals(1))
            End If
        Next

        ' Adds the closing start that the last field's end implies: "B,11,30,20" gives 11 + 20 =
        ' 31.
        lineVals = Values.Item(Values.Count - 1).Split(New Char() {","c})
        If lineVals.Length = 4 Then retList.Add((GetAnyInteger(lineVals(1)) + GetAnyInteger(lineVals(3))).ToString)

        Return retList
    End Function

    Public Function IsValid() As Boolean
        Return (Not String.IsNullOrWhiteSpace(Me.TemplateName) AndAlso Me.Values.Count > 0)
    End Function
End Class
