' Generates schema.ini sections for a text driver, describing tab-delimited, fixed-length and
' character-delimited text files, and writes them in the data file's directory. Each writer first
' takes a lock by opening flagship.flg in that directory with write sharing denied, retrying with
' random pauses for up to thirty minutes. It then either opens schema.ini for PrintLine output
' through OpenSchemaAndLock or writes prepared text through LockAndWriteSchema. The held lock and
' schema file numbers live in module fields, so a writer must end with CloseSchema, which closes
' both, deletes the flag file and zeroes the fields. Option Compare Text makes string comparisons
' here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Text

Module modSchema

    ''' <summary>
    ''' These are FreeFile numbers for the open schema.ini and the held flag file, where 0 means not
    ''' held. While LockAndWriteSchema runs, ffSchemaSave is set to -3, which CloseSchema leaves
    ''' alone because it only closes positive numbers.
    ''' </summary>
    Private ffSchemaSave, ffFlagFile As Integer
    ''' <summary>
    ''' The flag file's full path is kept so CloseSchema can delete the same file it closes.
    ''' </summary>
    Private ffFlagFilename As String

    ''' <summary>
    ''' This lock file sits beside schema.ini. While one writer holds it open with LockWrite,
    ''' another writer's attempt to open it for output fails with IOException, and that writer waits
    ''' and retries.
    ''' </summary>
    Private Const THREADFLAGFILE As String = "flagship.flg"

    ''' <summary>
    ''' Takes the directory lock, then replaces schema.ini with schemaText in a single WriteAllText
    ''' call using the system default encoding. It returns False after reporting any exception. In
    ''' every outcome the Finally block calls CloseSchema, so the lock is released and the flag file
    ''' deleted before returning.
    ''' </summary>
    Private Function LockAndWriteSchema(filepath As String, ByRef schemaText As StringBuilder) As Boolean

        Try

            ' The lock is taken only when none is held; a nonzero ffFlagFile means the flag file
            ' is still open from an earlier call that has not yet reached CloseSchema.
            If 0 = ffFlagFile Then
                ffFlagFile = FreeFile()
                ffFlagFilename = AddDirSep(filepath) & THREADFLAGFILE
                Dim flagFileOpened As Boolean = False
                Dim flagSW As New Stopwatch
                flagSW.Start()
                ' Retries until the open succeeds or 1,800,000 ms (thirty minutes) have passed.
                ' After the timeout the loop simply ends, and the code carries on whether or not
                ' the open succeeded.
                While Not flagFileOpened And flagSW.ElapsedMilliseconds < 1800000    ' blocking call half hour delay
                    Try
                        FileOpen(ffFlagFile, ffFlagFilename, OpenMode.Output, OpenAccess.Default, OpenShare.LockWrite)
                        flagFileOpened = True
                    Catch ioex As IOException
                        ' Int(10 * Rnd + 1) yields a whole number of seconds from 1 to 10, so
                        ' competing writers retry at different moments rather than in step.
                        System.Threading.Thread.Sleep(1000 * CInt(Int((10 * Rnd(DateTime.Now.Millisecond)) + 1))) 'regen a sleep between 1 and 11 seconds to space threads
                    End Try
                End While
                flagSW.Stop()
            End If

            If 0 = ffSchemaSave Then
                ' Marks the schema slot as in use by this call without a real file number, so the
                ' Finally block can recognise the marker it set and clear it.
                ffSchemaSave = -3
            End If

            Dim Schema As String

            Schema = AddDirSep(filepath) & "schema.ini"

            ' Append is False, so the whole existing schema.ini, including any other sections it
            ' held, is replaced by this text.
            My.Computer.FileSystem.WriteAllText(Schema, schemaText.ToString(), False, System.Text.Encoding.Default)

            Return True

        Catch ex As Exception
            GenericException(ex, Le("IADD:2133"), Lt("iAddress is unable to create schema.ini in") & Microsoft.VisualBasic.Space(1) & filepath)
            Return False

        Finally
            ' Only the -3 marker set above is cleared; a real file number is left for CloseSchema
            ' to close.
            If (-3 = ffSchemaSave) Then
                ffSchemaSave = 0
            End If
            CloseSchema()
        End Try
    End Function

    ''' <summary>
    ''' Takes the directory lock in the same way as LockAndWriteSchema, then opens schema.ini for
    ''' Output, which truncates it. The file number is returned and also stored in ffSchemaSave. The
    ''' caller writes with PrintLine and must then call CloseSchema; until it does, the lock stays
    ''' held and other writers keep waiting.
    ''' </summary>
    Private Function OpenSchemaAndLock(ByRef filepath As String) As Integer

        Dim rc As Integer = 0

        Dim Schema As String

        If 0 = ffFlagFile Then
            ffFlagFilename = AddDirSep(filepath) & THREADFLAGFILE
            ffFlagFile = FreeFile()
            Dim flagFileOpened As Boolean = False
            Dim flagSW As New Stopwatch
            flagSW.Start()
            While Not flagFileOpened And flagSW.ElapsedMilliseconds < 1800000    ' blocking call half hour delay
                Try
                    FileOpen(ffFlagFile, ffFlagFilename, OpenMode.Output, OpenAccess.Default, OpenShare.LockWrite)
                    flagFileOpened = True
                Catch ioex As IOException
                    System.Threading.Thread.Sleep(1000 * CInt(Int((10 * Rnd(DateTime.Now.Millisecond)) + 1))) 'regen a sleep between 1 and 11 seconds to space threads
                End Try
            End While
            flagSW.Stop()
        End If

        ffSchemaSave = FreeFile()

        Schema = AddDirSep(filepath) & "schema.ini"

        ' OpenShare.Default is used here; exclusion between writers comes from the flag file, not
        ' from this open.
        FileOpen(ffSchemaSave, Schema, OpenMode.Output, OpenAccess.Default, OpenShare.Default)

        Return ffSchemaSave

    End Function

    ''' <summary>
    ''' Releases whatever the module holds: it closes and deletes the flag file, then closes
    ''' schema.ini, resetting each field to 0. When nothing is held both tests fail and nothing
    ''' happens, so callers may call it more than once.
    ''' </summary>
    Public Sub CloseSchema()

        If ffFlagFile > 0 Then
            FileClose(ffFlagFile)
            If File.Exists(ffFlagFilename) Then
                ' Delete errors are ignored, so a failed delete still lets ffFlagFile be reset to
                ' 0 below.
                On Error Resume Next
                File.Delete(ffFlagFilename)
                On Error GoTo 0
            End If
            ffFlagFile = 0
        End If

        If ffSchemaSave > 0 Then
            FileClose(ffSchemaSave)
            ffSchemaSave = 0
        End If

    End Sub

    'Create Schema.ini - Tab Delimited
    Public Sub CreateTabSchema(ByRef filename As String, ByRef filepath As String,
                               ByRef header As Boolean, ByRef allAsText As Boolean, ByRef characterSet As String, textDelimiter As String)

        Dim i, fn As Integer
        Dim la() As String
        Dim s, Col As String

        ' Writes a section for a tab-delimited file. If a file named filename plus .ini exists
        ' beside the data file, its lines are copied verbatim instead. Otherwise columns are
        ' listed only when header or allAsText is set, each as a quoted name of type Text Width
        ' 255.
        Try

            ' Normalizes the text delimiter: blank input or anything containing NONE becomes none,
            ' and a single character is kept. Any longer value becomes a double quote, so "ab"
            ' turns into ".
            If String.IsNullOrWhiteSpace(textDelimiter) OrElse textDelimiter.ToUpper.Contains("NONE") Then
                textDelimiter = "none"
            ElseIf Not textDelimiter.Length = 1 Then
                textDelimiter = """"
            End If

            ' The lock is taken and schema.ini truncated before the .ini check, so the file is
            ' emptied even when its content is then copied from that template.
            fn = OpenSchemaAndLock(filepath)
            'Check If Schema Exists
            If Dir(AddDirSep(filepath) & filename & ".ini", vbNormal) <> "" Then
                Dim z As Integer = FreeFile()
                ' No [filename] header is added in this branch; the copied file supplies
                ' everything written.
                FileOpen(z, AddDirSep(filepath) & filename & ".ini", OpenMode.Input, , OpenShare.Default)
                While Not EOF(z)
                    s = LineInput(z)
                    PrintLine(fn, s)
                End While
                FileClose(z)
            Else
                PrintLine(fn, "[" & filename & "]")
                PrintLine(fn, Le("MaxScanRows=10000000"))
                PrintLine(fn, "Format=TabDelimited")
                PrintLine(fn, "TextDelimiter=" & textDelimiter)

                If header Then
                    PrintLine(fn, "ColNameHeader=True")
                Else
                    PrintLine(fn, "ColNameHeader=False")
                End If

                If header Then

                    ' Header names come from parsing the first line with a tab delimiter, and the
                    ' number of Col lines follows that header's field count. An empty name becomes
                    ' F plus its 1-based position, so a blank third field is written as F3.
                    la = GetHeaderRow(filename, filepath, ControlChars.Tab, characterSet, textDelimiter)
                    For i = 1 To la.Length
                        If Len(la(i - 1)) = 0 Then
                            Col = "F" & i
                        Else
                            Col = la(i - 1)
                        End If
                        PrintLine(fn, "Col" & i & "=""" & Col & """ Text Width 255")
                    Next

                ElseIf allAsText Then

                    'Must get actual number of columns here too
                    Dim cCount As Integer = GetNumberOfColumns(filename, filepath, ControlChars.Tab)

                    ' Without a header, the column count comes from GetNumberOfColumns on the
                    ' first line, and the columns are named F1, F2 and so on.
                    For i = 1 To cCount
                        Col = "F" & i
                        PrintLine(fn, "Col" & i & "=""" & Col & """ Text Width 255")
                    Next
                End If

                If Trim(characterSet) <> "" Then
                    PrintLine(fn, "CharacterSet=" & characterSet)
                End If

            End If

            ' fn is closed here and CloseSchema then frees the lock. On an exception only
            ' CloseSchema runs, and it closes the schema file through ffSchemaSave.
            FileClose(fn)
            CloseSchema()

        Catch ex As Exception
            CloseSchema()
            GenericException(ex, "IADD:2010", Lt("Unable to Create Tab Schema file."))

        End Try


    End Sub

    ''' <summary>
    ''' Delegates with an empty column-name array, so no caller-supplied names are available.
    ''' </summary>
    Public Sub CreateFixedLengthSchema(ByVal filename As String, filepath As String, ByRef cols As List(Of String), ByVal header As Boolean, ByRef characterSet As String)
        Dim cn() As String = {}
        CreateFixedLengthSchemaWithHeaders(filename, filepath, cols, header, cn, characterSet)
    End Sub

    ''' <summary>
    ''' Builds a fixed-length section in memory, writes it with LockAndWriteSchema and returns the
    ''' built text. cols holds start positions as numeric strings, and each adjacent pair gives one
    ''' column, so n positions yield n - 1 columns. For cols 1, 11, 300 the result is Col1=F1 Text
    ''' Width 10 and Col2=F2 Memo Width 289. The text is returned even if the write fails, because
    ''' LockAndWriteSchema's result is not checked.
    ''' </summary>
    Public Function CreateFixedLengthSchemaWithHeaders(ByRef filename As String, ByRef filepath As String, ByRef cols As List(Of String),
                                                       ByVal header As Boolean, ByRef columnNames() As String, ByRef characterSet As String) As String

        Dim i As Integer
        Dim Col As String

        Dim toReturn As StringBuilder = New StringBuilder(String.Empty)

        Try

            toReturn.AppendLine("[" & filename & "]")
            toReturn.AppendLine(Le("Format=FixedLength"))
            toReturn.AppendLine(Le("MaxScanRows=10000000"))

            If header Then
                toReturn.AppendLine("ColNameHeader=True")
            Else
                toReturn.AppendLine("ColNameHeader=False")
            End If

            ' The loop starts at 1 so each width is cols(i) minus cols(i - 1); the last position
            ' only closes the final column.
            For i = 1 To cols.Count - 1
                Col = "F" & i
                ' A supplied non-empty name at index i - 1 replaces the F name. Unlike in the tab
                ' schema, the name is not quoted.
                If IsArrayInitialized(columnNames) Then
                    If columnNames(i - 1) <> "" Then Col = columnNames(i - 1)
                End If

                ' Widths over 255 are typed Memo and the rest Text. Because & binds more loosely
                ' than -, the width is computed before it is joined onto the line.
                If (CInt(cols.Item(i)) - CInt(cols.Item(i - 1))) > 255 Then
                    toReturn.AppendLine("Col" & i & "=" & Col & " Memo Width " & CInt(cols.Item(i)) - CInt(cols.Item(i - 1)))
                Else
                    toReturn.AppendLine("Col" & i & "=" & Col & " Text Width " & CInt(cols.Item(i)) - CInt(cols.Item(i - 1)))
                End If
            Next

            If Trim(characterSet) <> "" Then
                toReturn.AppendLine("CharacterSet=" & characterSet)
            End If

            LockAndWriteSchema(filepath, toReturn)

        Catch ex As Exception
            GenericException(ex, Le("IADD:2011"), Lt("Failed to create fixed length schema."))

        End Try

        ' If an exception occurs before the write, the partial text built so far is returned and
        ' nothing reaches disk.
        Return toReturn.ToString

    End Function

    ''' <summary>
    ''' Pairs one field's start position with its name, as read from a template.
    ''' </summary>
    Private Class FixedLengthTemplateElement

        Public Property StartPosition As Integer
        Public Property FieldName As String

        Public Sub New(ByRef _StartPosition As Integer, ByRef _FieldName As String)

            Me.StartPosition = _StartPosition
            Me.FieldName = _FieldName

        End Sub

    End Class

    ''' <summary>
    ''' Takes start positions from a template file, one per line and optionally preceded by a name
    ''' and a comma, or else from templateList, a comma-separated list of positions. Returns False
    ''' without touching schema.ini when neither is given or any position fails Integer.Parse.
    ''' Otherwise it writes the section under the lock and returns True, unless writing throws.
    ''' </summary>
    Public Function CreateFixedLengthSchemaFromTemplate(ByRef filename As String, ByRef filepath As String, ByRef templatefile As String, ByRef templateList As String, ByVal header As Boolean, ByRef characterSet As String) As Boolean

        Dim fn As Integer = -1, ftempfn As Integer = -1
        Dim Schema As String

        Dim priorStartPosition As Integer = 0
        Dim priorFieldName As String = ""
        Dim startPosition As Integer
        Dim fieldName As String

        Dim fixedLengthTemplate As List(Of FixedLengthTemplateElement) = New List(Of FixedLengthTemplateElement)

        Dim fieldNumber As Integer = 0

        If Not String.IsNullOrWhiteSpace(templatefile) Then
            Try

                ftempfn = FreeFile()
                FileOpen(ftempfn, templatefile, OpenMode.Input)

                While Not EOF(ftempfn)

                    Schema = LineInput(ftempfn)

                    ' A line without a comma is named F plus its 1-based line number. With a
                    ' comma, the text before the first comma is the name and the rest must parse
                    ' as the position, as in Name,11.
                    fieldName = "F" & (fieldNumber + 1)

                    startPosition = InStr(Schema, ",", CompareMethod.Text)
                    If startPosition > 0 Then
                        fieldName = Mid(Schema, 1, startPosition - 1)
                        Schema = Mid(Schema, startPosition + 1)
                    End If

                    fixedLengthTemplate.Add(New FixedLengthTemplateElement(Integer.Parse(Schema), fieldName))
                    fieldNumber += 1

                End While

            Catch ex As Exception
                ModIAddressMessage.GenericError(Err(), "IADD:2012-1")
                Return False

            Finally
                ' The template file is closed whether reading succeeded or failed.
                If (-1 <> ftempfn) Then
                    FileClose(ftempfn)
                    ftempfn = -1
                End If
            End Try

        ElseIf Not String.IsNullOrWhiteSpace(templateList) Then
            Try

                Dim parts() As String = templateList.Split(","c)
                For Each part As String In parts
                    ' Names from the list are always positional: F1, F2 and so on.
                    fixedLengthTemplate.Add(New FixedLengthTemplateElement(Integer.Parse(part), "F" & fieldNumber + 1))
                    fieldNumber += 1
                Next

            Catch ex As Exception
                ModIAddressMessage.GenericError(Err(), "IADD:2012-2")
                Return False

            End Try

        Else
            Return False

        End If

        Try

            ' This runs only after the whole template has parsed, so a bad template never
            ' truncates an existing schema.ini.
            fn = OpenSchemaAndLock(filepath)
            PrintLine(fn, "[" & filename & "]")
            PrintLine(fn, Le("Format=FixedLength"))
            PrintLine(fn, Le("MaxScanRows=10000000"))

            If header Then
                PrintLine(fn, "ColNameHeader=True")
            Else
                PrintLine(fn, "ColNameHeader=False")
            End If

            fieldNumber = 0

            ' Each element closes the column begun by the one before it: the width is this start
            ' minus the prior start, and the name written is the prior element's. fieldNumber is
            ' already 1 when the second element arrives, so columns number from Col1. For ID,1
            ' then Name,11 then End,41, the output is Col1=ID Text Width 10 and Col2=Name Text
            ' Width 30; the last element's name is never written.
            For Each element As FixedLengthTemplateElement In fixedLengthTemplate

                ' Zero doubles as the marker for no prior element, so a template whose first start
                ' is 0 emits no column for that first field.
                If priorStartPosition <> 0 Then
                    If (element.StartPosition - priorStartPosition) > 255 Then
                        PrintLine(fn, "Col" & fieldNumber & "=" & priorFieldName & " Memo Width " & (element.StartPosition - priorStartPosition))
                    Else
                        PrintLine(fn, "Col" & fieldNumber & "=" & priorFieldName & " Text Width " & (element.StartPosition - priorStartPosition))
                    End If
                End If

                priorStartPosition = element.StartPosition
                priorFieldName = element.FieldName
                fieldNumber += 1

            Next

            If Trim(characterSet) <> "" Then
                PrintLine(fn, "CharacterSet=" & characterSet)
            End If

        Catch ex As Exception
            ModIAddressMessage.GenericError(Err(), "IADD:2012-3")
            Return False

        Finally
            ' fn stays -1 when OpenSchemaAndLock threw, so only an opened schema file is closed
            ' here before CloseSchema frees the lock.
            If (-1 <> fn) Then
                FileClose(fn)
                fn = -1
            End If
            CloseSchema()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes a section for a file delimited by any given delimiter. Columns are listed only when
    ''' header or doAllAsText is set; their count comes from GetNumberOfColumns and their types from
    ''' lookAheadDataTypes. A column that had a value longer than 255 characters in the sampled
    ''' lines becomes Memo with no width, and every other column is Text Width 255. The outer
    ''' Finally runs CloseSchema even after the inner handler has reported an error.
    ''' </summary>
    Public Sub CreateSpecifySchema(ByRef filename As String, ByRef filepath As String, ByRef header As Boolean, ByRef delimiter As String, doAllAsText As Boolean, characterSet As String, textDelimiter As String)

        Try
            Dim i, fn As Integer
            Dim NumColumns As Integer
            Dim Col As String
            Dim la() As String
            Dim fieldData() As TextFieldData

            Try

                If String.IsNullOrWhiteSpace(textDelimiter) OrElse textDelimiter.ToUpper.Contains("NONE") Then
                    textDelimiter = "none"
                ElseIf Not textDelimiter.Length = 1 Then
                    textDelimiter = """"
                End If

                fn = OpenSchemaAndLock(filepath)
                PrintLine(fn, "[" & filename & "]")
                PrintLine(fn, "Format=Delimited(" & delimiter & ")")
                PrintLine(fn, "TextDelimiter=" & textDelimiter)

                PrintLine(fn, Le("MaxScanRows=10000000"))

                If delimiter = "," Then
                    PrintLine(fn, "DecimalSymbol=.")
                End If

                If header Then
                    PrintLine(fn, "ColNameHeader=True")
                Else
                    PrintLine(fn, "ColNameHeader=False")
                End If

                If (header Or doAllAsText) Then

                    'Must remain using this method instead of LineStringToArray fn = Str to Array
                    'Otherwise schema.ini column counts do not match Jet driver column counts
                    NumColumns = GetNumberOfColumns(filename, filepath, delimiter)

                    ' Creates one slot per column, all Nothing until lookAheadDataTypes fills
                    ' them.
                    ReDim fieldData(NumColumns - 1)

                    ' Entries left Nothing when no line is parsed get the Text 255 default.
                    lookAheadDataTypes(filename, filepath, delimiter, fieldData)
                    For i = 0 To NumColumns - 1
                        If fieldData(i) Is Nothing Then fieldData(i) = New TextFieldData()
                    Next

                    If header Then
                        ' A column with no header field is named F plus its position.
                        la = GetHeaderRow(filename, filepath, delimiter, characterSet, textDelimiter)
                    Else
                        ' Without a header, la gets NumColumns + 1 empty entries, so every column
                        ' falls through to its F name.
                        ReDim la(NumColumns)
                    End If

                    For i = 1 To NumColumns

                        ' The names and the count come from different parsers, so the header may
                        ' have fewer fields than the counted columns. Any extra column is named F
                        ' plus its position, for example F5.
                        If i > la.Length OrElse Len(la(i - 1)) = 0 Then
                            Col = "F" & i.ToString()
                        Else
                            Col = la(i - 1)
                        End If

                        ' lookAheadDataTypes gives Memo entries a FieldSize of 0, so those lines
                        ' carry no Width clause.
                        If (fieldData(i - 1).FieldSize > 0) Then
                            PrintLine(fn, "Col" & i.ToString() & "=""" & Col & """ " & fieldData(i - 1).FieldType & " Width " & fieldData(i - 1).FieldSize.ToString())
                        Else
                            PrintLine(fn, "Col" & i.ToString() & "=""" & Col & """ " & fieldData(i - 1).FieldType)
                        End If

                    Next

                End If

                If Trim(characterSet) <> "" Then
                    PrintLine(fn, "CharacterSet=" & characterSet)
                End If

                FileClose(fn)

            Catch ex As Exception
                GenericException(ex, Le("ENV:1004"))

            End Try
        Finally
            CloseSchema()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the field count of the first line of filename in filepath, using
    ''' breakStringToFields. An empty file gives an empty line, which counts as 1 field. If a line
    ''' feed appears before the last character, the line is cut just after it.
    ''' </summary>
    Public Function GetNumberOfColumns(ByRef filename As String, ByRef filepath As String, ByRef delimiter As String) As Integer
        ' Returns number of fields in a text file line.
        Dim r, rr As Integer

        Dim line As String = ""
        rr = FreeFile()
        FileOpen(rr, AddDirSep(filepath) & filename, OpenMode.Input)
        If Not EOF(rr) Then
            line = LineInput(rr)
        End If
        FileClose(rr)
        r = InStr(line, vbLf, CompareMethod.Text)
        If r > 0 And r < Len(line) Then line = Microsoft.VisualBasic.Left(line, r)

        line = RemoveSpace(line)

        GetNumberOfColumns = breakStringToFields(line, delimiter)


    End Function

    ''' <summary>
    ''' Holds the type and width of one delimited column, defaulting to Text width 255. Every type
    ''' passes through toValidFieldType, so only the listed type names can be stored.
    ''' </summary>
    Private Class TextFieldData

        Private _fieldType As String = "Text"
        Private _fieldSize As Integer = 255

        Public Sub New()


        End Sub

        Public Sub New(fieldType As String, fieldSize As Integer)

            _fieldType = toValidFieldType(fieldType)
            _fieldSize = fieldSize

        End Sub

        Public Property FieldType() As String
            Get
                Return _fieldType
            End Get
            Set(value As String)
                _fieldType = toValidFieldType(value)
            End Set
        End Property

        Public Property FieldSize() As Integer
            Get
                Return _fieldSize
            End Get
            Set(value As Integer)
                _fieldSize = value
            End Set
        End Property

        ''' <summary>
        ''' Unknown names become Text. Under Option Compare Text the match ignores case and returns
        ''' the caller's spelling, so memo stays memo.
        ''' </summary>
        Private Function toValidFieldType(fieldType As String) As String

            Select Case fieldType
                Case "Bit",
                    "Byte",
                    "Short",
                    "Long",
                    "Currency",
                    "Single",
                    "Double",
                    "DateTime",
                    "Text",
                    "Memo"
                    Return fieldType

                Case Else

                    Return "Text"

            End Select

        End Function

    End Class

    ''' <summary>
    ''' Samples up to 51 lines, including the header line, and parses each line on its own with
    ''' quoted fields allowed. The first value seen in a column sets Text 255, or Memo 0 when it
    ''' exceeds 255 characters; a later value over 255 upgrades the column to Memo, and nothing
    ''' downgrades it. Lines that throw while parsing are logged and skipped.
    ''' </summary>
    Private Sub lookAheadDataTypes(ByRef filename As String, ByRef filepath As String, delimiter As String, ByRef fieldData() As TextFieldData)

        Dim recordCount As Integer = 0
        Dim fieldDataIndex As Integer

        ' Open a file for reading.
        Using sr As New StreamReader(AddDirSep(filepath) & filename)
            ' Read lines from the file until the end of
            ' the file is reached.
            Do While Not (sr.EndOfStream) AndAlso recordCount < 51
                recordCount += 1

                Using reader As StringReader = New StringReader(sr.ReadLine)
                    Using parser As New FileIO.TextFieldParser(reader)

                        Try
                            parser.TextFieldType = FileIO.FieldType.Delimited
                            parser.Delimiters = New String() {delimiter}
                            parser.HasFieldsEnclosedInQuotes = True

                            While Not parser.EndOfData

                                Dim fields() As String = parser.ReadFields()
                                ' The check compares highest indexes, so it fires whenever a line
                                ' has more or fewer fields than the array. Every entry is reset to
                                ' Text 255 and the scan stops; Exit Sub leaves through the Using
                                ' blocks, which still dispose the readers.
                                If (UBound(fields) <> UBound(fieldData)) Then
                                    For fieldDataIndex = 0 To UBound(fieldData)
                                        fieldData(fieldDataIndex) = New TextFieldData()
                                    Next
                                    Exit Sub
                                End If

                                For fieldDataIndex = 0 To UBound(fields)

                                    If fieldData(fieldDataIndex) Is Nothing Then
                                        If (fields(fieldDataIndex).Length() > 255) Then
                                            fieldData(fieldDataIndex) = New TextFieldData("Memo", 0)
                                        Else
                                            fieldData(fieldDataIndex) = New TextFieldData("Text", 255)
                                        End If
                                    ElseIf (fields(fieldDataIndex).Length() > 255) Then
                                        fieldData(fieldDataIndex) = New TextFieldData("Memo", 0)
                                    End If

                                Next fieldDataIndex

                            End While
                        Catch ex As Exception
                            FileLog(LOG_FILE_GENERIC, "LookAheadDataTypes:" & ex.Message)
                        End Try

                    End Using
                End Using

            Loop

        End Using


    End Sub

    ''' <summary>
    ''' Counts delimiter-separated fields in lineIn, starting from 1. lb marks the position just
    ''' before the current field. If that field opens with a single or double quote, the next match
    ''' must be the same quote followed by the delimiter, so delimiters inside the quotes are
    ''' skipped. With a comma, a,"b,c",d counts 2 at the comma at position 2, then 3 at the closing
    ''' quote and comma at position 7, and ends with 3 when no later comma is found.
    ''' </summary>
    Public Function breakStringToFields(ByVal lineIn As String, ByRef d As String) As Integer


        Dim c As String
        breakStringToFields = 1
        c = ""
        Dim lc, lb, la As Integer

        la = InStr(lineIn, d, CompareMethod.Text)
        lb = 0
        While la <> 0
            c = Mid(lineIn, lb + 1, 1)
            If c <> "'" And c <> """" Then c = ""
            lc = InStr(lb + 1, lineIn, c & d, CompareMethod.Text)
            ' For an unquoted field c is empty and any match counts. For a quoted field the match
            ' must lie past the opening quote. lb then moves onto the delimiter, so the next field
            ' starts just after it.
            If lc > 0 + Len(c) Then
                breakStringToFields = breakStringToFields + 1
                lb = lc + Len(c)
            End If
            la = lc
        End While

    End Function

    ''' <summary>
    ''' Returns the header names from the data file's first line. That line is copied into a unique
    ''' UTF-8 temp file so only it is parsed, with the encoding CodePageToEncoding gives for
    ''' characterSet. The temp file is deleted after parsing.
    ''' </summary>
    Private Function GetHeaderRow(ByVal filename As String, ByVal filepath As String, ByVal delim As String, ByRef characterSet As String, textDelimiter As String) As String()

        Dim useThisLine As String

        Using sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(AddDirSep(filepath) & filename)

            useThisLine = sr.ReadLine()

            sr.Close()

        End Using

        Dim tempheaderFilename As String = GenerateUniqueFileName(AddDirSep(IO.Path.GetTempPath), "tmpCSVHeader", ".csv")

        If File.Exists(tempheaderFilename) Then File.Delete(tempheaderFilename)

        Using s As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(tempheaderFilename, False, System.Text.Encoding.UTF8)

            s.Write(useThisLine)
            s.Close()

            Dim fields() As String = GetHeaderRowFromDelimitedFile(tempheaderFilename, delim, CodePageToEncoding(characterSet))

            If File.Exists(tempheaderFilename) Then File.Delete(tempheaderFilename)

            ' Double quotes are removed and commas become underscores, so "City, State" gives
            ' City_ State; without the quote removal, a name could end the quoted name early in a
            ' Col line.
            For i As Integer = 0 To fields.Length - 1

                fields(i) = Replace(fields(i), """", "")
                fields(i) = Replace(fields(i), ",", "_")

            Next

            Return fields

        End Using

    End Function

    ''' <summary>
    ''' Returns the fields of the file's first record, parsed by TextFieldParser with the given
    ''' delimiter and encoding, or an empty array when the file has no data. If that record is
    ''' malformed, such as one with an unclosed quote, the whole raw first line is returned as a
    ''' single element. Other exceptions reach the caller.
    ''' </summary>
    Public Function GetHeaderRowFromDelimitedFile(ByVal FullFileName As String, ByVal delimited As String, ByVal enc As System.Text.Encoding) As String()

        GetHeaderRowFromDelimitedFile = {}

        Try
            Using g As FileIO.TextFieldParser = New FileIO.TextFieldParser(FullFileName, enc)

                g.TextFieldType = FileIO.FieldType.Delimited

                g.SetDelimiters(delimited)

                If Not g.EndOfData Then

                    GetHeaderRowFromDelimitedFile = g.ReadFields()

                End If

            End Using

            Return GetHeaderRowFromDelimitedFile

        Catch ex As FileIO.MalformedLineException

            Using f As StreamReader = New IO.StreamReader(FullFileName, enc)

                Dim temp = f.ReadLine()

                Return {temp}

            End Using
        End Try

    End Function

    ''' <summary>
    ''' Appends field to fields by growing the array one slot with ReDim Preserve, or creates a
    ''' one-element array when IsAllocated reports fields as unallocated.
    ''' </summary>
    Private Sub AddField(ByRef fields() As String, ByVal [field] As String)
        If Not IsAllocated(fields) Then
            ReDim fields(0)
            fields(0) = [field]
        Else
            ReDim Preserve fields(UBound(fields) + 1)
            fields(UBound(fields)) = [field]
        End If
    End Sub

End Module
