' Writes the schema.ini file that describes a text data file's layout (tab-delimited,
' custom-delimited or fixed-length) in the folder that holds it. Column names, types and widths
' come from the file's first lines, from a template, or from given boundary positions. Each writer
' first takes a lock by opening flagship.flg in that folder for exclusive writing, then writes
' schema.ini, then calls CloseSchema, which closes both handles and deletes the flag file. The
' file numbers live in module fields shared by every caller, where 0 means nothing is open, so the
' lock, write and close order must be kept on every path.
Option Strict On
Option Explicit On


Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO 'used by the Native Parser (low level)
Imports System.Threading


Module modSchema
	''' <summary>
	''' File number of the open schema.ini, 0 when none is open; LockAndWriteSchema sets it to -3
	''' while it writes, so CloseSchema's check for a positive number leaves it alone.
	''' </summary>
	Private ffSchemaSave As Integer
	''' <summary>
	''' File number of the held flag file; a nonzero value means the lock is already held, so the
	''' lock loops are skipped.
	''' </summary>
	Private ffFlagFile As Integer
	Private ffFlagFilename As String
	Private Const THREADFLAGFILE As String = "flagship.flg"

	''' <summary>
	''' One template entry: a column's start position and its name, used in list order to work out
	''' widths.
	''' </summary>
	Private Class FixedLengthTemplateElement
		Property StartPosition As Integer
		Property FieldName As String
		Public Sub New(ByRef _StartPosition As Integer, ByRef _FieldName As String)
			Me.StartPosition = _StartPosition
			Me.FieldName = _FieldName
		End Sub
	End Class

	''' <summary>
	''' Type and width chosen for one delimited column, defaulting to Text and 255.
	''' </summary>
	Private Class TextFieldData
		Dim _fieldType As String = "Text"
		Dim _fieldSize As Integer = 255

		''' <summary>
		''' Maps any value outside the listed type names to Text, so FieldType never holds an
		''' unlisted name; for example "Integer" becomes "Text".
		''' </summary>
		Private Function toValidFieldType(fieldType As String) As String
			Select Case fieldType
				Case "Bit", "Byte", "Short", "Long", "Currency", "Single", "Double", "DateTime", "Text", "Memo"
					Return fieldType 'is OK
				Case Else
					Return "Text"
			End Select
		End Function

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
			Set
				_fieldType = toValidFieldType(Value)
			End Set
		End Property
		Public Property FieldSize() As Integer
			Get
				Return _fieldSize
			End Get
			Set
				_fieldSize = Value
			End Set
		End Property
	End Class

	''' <summary>
	''' Takes the lock if it is not already held, then writes the whole prepared text to schema.ini
	''' in one call, overwriting any old file. Any failure is reported and gives False. The Finally
	''' always runs CloseSchema, so the lock is released and the flag file deleted even when the
	''' write throws.
	''' </summary>
	Private Function LockAndWriteSchema(filepath As String, ByRef schemaText As StringBuilder) As Boolean
		Try

			If ffFlagFile = 0 Then
				ffFlagFile = FreeFile()

				ffFlagFilename = AddDirSep(filepath) & THREADFLAGFILE
				'Lock the flag file
				Dim locked As Boolean = False
				Dim s As Stopwatch = System.Diagnostics.Stopwatch.StartNew
				' FileOpen with LockWrite throws IOException while another holder has the flag
				' file open, so the loop retries. If Rnd returns 0.37, the wait is 1000 * Int(4.7)
				' = 4000 ms, and any draw gives between 1000 and 10000 ms.
				Do While Not locked And s.ElapsedMilliseconds < 1800000 '30 minutes to lock flagfile
					Try
						FileOpen(ffFlagFile, ffFlagFilename, OpenMode.Output, , OpenShare.LockWrite)
						locked = True
					Catch ex As IOException
						'file in use by another thread, wait a random amount of time
						'between 1 and 10 seconds and try again
						System.Threading.Thread.Sleep(CInt(1000 * Int(10 * Rnd(System.DateTime.Now.Millisecond) + 1)))
					End Try
				Loop
				s.Stop()
			End If

			If ffSchemaSave = 0 Then
				' -3 marks that this method opened no schema file number; CloseSchema only closes
				' positive numbers, and the Finally turns -3 back into 0.
				ffSchemaSave = -3
			End If

			Dim schemaPath As String = AddDirSep(filepath) & "schema.ini"
			My.Computer.FileSystem.WriteAllText(schemaPath, schemaText.ToString, False, System.Text.Encoding.Default)

			Return True
		Catch ex As Exception
			GenericException(ex, Le("IADD:2133"), Lt("iAddress is unable to create schema.ini in") & Space(1) & filepath)
			Return False
		Finally
			If ffSchemaSave = -3 Then
				ffSchemaSave = 0
			End If

			CloseSchema()
		End Try

	End Function
	''' <summary>
	''' Takes the flag-file lock when it is not already held, then opens schema.ini for Output under
	''' a new file number, which truncates any existing file. The number is stored in ffSchemaSave
	''' and returned; the caller writes with PrintLine and must end with CloseSchema to release both
	''' files.
	''' </summary>
	Private Function OpenSchemaAndLock(ByRef filepath As String) As Integer


		Dim returnValue As Integer = 0

		Dim ffSchemaSaveName As String

		If ffFlagFile = 0 Then
			ffFlagFilename = AddDirSep(filepath) & THREADFLAGFILE
			ffFlagFile = FreeFile()
			'Lock the flag file
			Dim locked As Boolean = False
			Dim s As Stopwatch = System.Diagnostics.Stopwatch.StartNew
			Do While Not locked And s.ElapsedMilliseconds < 1800000  '30 minutes to lock flagfile
				Try
					FileOpen(ffFlagFile, ffFlagFilename, OpenMode.Output, , OpenShare.LockWrite)
					locked = True
				Catch ex As IOException
					'file in use by another thread, wait a random amount of time
					'between 1 and 10 seconds and try again
					System.Threading.Thread.Sleep(CInt(1000 * Int(10 * Rnd(System.DateTime.Now.Millisecond) + 1)))
				End Try
			Loop
			s.Stop()
		End If

		If ffSchemaSave <> 0 Then
		End If

		ffSchemaSave = FreeFile()
		ffSchemaSaveName = AddDirSep(filepath) & "schema.ini"
		FileOpen(ffSchemaSave, ffSchemaSaveName, OpenMode.Output)

		Return ffSchemaSave
	End Function

	''' <summary>
	''' Closes the flag file and deletes it, ignoring delete errors, then closes the schema file.
	''' Resetting both numbers to 0 lets the next writer take the lock afresh; with nothing open it
	''' does nothing.
	''' </summary>
	Public Sub CloseSchema()

		If ffFlagFile > 0 Then
			FileClose(ffFlagFile)
			If File.Exists(ffFlagFilename) Then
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

	''' <summary>
	''' If a file named after the data file plus ".ini" exists in the folder, its lines are copied
	''' into schema.ini unchanged; otherwise a tab-delimited section is generated. Every generated
	''' column is Text Width 255. Without a header, column lines appear only when allAsText is set,
	''' and they are named F1, F2 and so on.
	''' </summary>
	Public Sub CreateTabSchema(ByRef filename As String, ByRef filepath As String, ByRef header As Boolean, ByRef allAsText As Boolean, ByRef characterSet As String, textDelimiter As String)
		Try

			Dim temp As String
			Dim ffSchema As Integer
			Dim headerarray() As String
			Dim i As Integer
			Dim header1 As String
			Dim numFields As Integer
			Dim ffSchemaOld As Integer

			' Blank input, or anything containing NONE in any letter case, gives "none"; a single
			' character is kept; longer input such as two quotes falls back to a double quote.
			If String.IsNullOrWhiteSpace(textDelimiter) OrElse textDelimiter.ToUpper().Contains("NONE") Then
				textDelimiter = "none"
			ElseIf textDelimiter.Length <> 1 Then
				textDelimiter = DOUBLE_QUOTE
			End If

			ffSchema = OpenSchemaAndLock(filepath)
			If Dir(AddDirSep(filepath) + filename + ".ini") <> "" Then
				'file exists copy contents into schema.ini
				ffSchemaOld = FreeFile()
				FileOpen(ffSchemaOld, AddDirSep(filepath) & filename & ".ini", OpenMode.Input)
				Do Until EOF(ffSchemaOld)
					temp = LineInput(ffSchemaOld)
					PrintLine(ffSchema, temp)
				Loop
				FileClose(ffSchemaOld)
			Else
				PrintLine(ffSchema, "[" & filename & "]")
				PrintLine(ffSchema, Le("MaxScanRows=10000000"))
				PrintLine(ffSchema, "Format=TabDelimited")
				PrintLine(ffSchema, "TextDelimiter=" & textDelimiter)

				If header Then
					PrintLine(ffSchema, "ColNameHeader=True")
				Else
					PrintLine(ffSchema, "ColNameHeader=False")
				End If

				If header Then
					headerArray = GetHeaderRow(filename, filepath, vbTab, characterSet, textDelimiter)
					' A blank header in position 3 becomes F3, so every column gets a name.
					For i = 1 To headerArray.Length() - 1 + 1
						If Len(headerArray(i - 1)) = 0 Then
							header1 = "F" & CStr(i)
						Else
							header1 = headerArray(i - 1)
						End If
						PrintLine(ffSchema, "Col" & CStr(i) & "=" & DOUBLE_QUOTE & header1 & DOUBLE_QUOTE & " Text Width 255")
					Next i
				Else
					If allAsText = True Then
						'Create column formats
						numFields = GetNumberOfColumns(filename, filepath, vbTab)
						For i = 1 To numFields
							header1 = "F" & CStr(i)
							PrintLine(ffSchema, "Col" & CStr(i) & "=" & DOUBLE_QUOTE & header1 & DOUBLE_QUOTE & " Text Width 255")
						Next i
					End If
				End If
				If Trim(characterSet) <> "" Then
					PrintLine(ffSchema, "CharacterSet=" & characterSet)
				End If
			End If
			FileClose(ffSchema)
			CloseSchema()
		Catch ex As Exception
			Call CloseSchema()
			GenericException(ex, "IADD:2010", Lt("Unable to Create Tab Schema file."))

		End Try
	End Sub

	Public Sub CreateFixedLengthSchema(ByVal filename As String, ByVal filepath As String, ByRef cols As List(Of String), ByVal header As Boolean, ByRef characterSet As String)
		CreateFixedLengthSchemaWithHeaders(filename, filepath, cols, header, New String() {}, characterSet)
	End Sub

	''' <summary>
	''' cols holds column boundary positions as numeric strings, so n entries give n-1 columns, each
	''' as wide as the gap between neighbours. For example {"1","11","300"} gives Col1 Text Width 10
	''' and Col2 Memo Width 289, because gaps over 255 become Memo. The text goes through
	''' LockAndWriteSchema, whose result is not checked here, and is returned as built.
	''' </summary>
	Public Function CreateFixedLengthSchemaWithHeaders(ByRef filename As String, ByRef filepath As String, ByRef cols As List(Of String), ByVal header As Boolean, ByRef columnNames As String(), ByRef characterSet As String) As String
		Dim schemaText As New StringBuilder(String.Empty)

		Dim i As Integer
		Dim fieldName As String

		Try
			schemaText.AppendLine("[" & filename & "]")
			schemaText.AppendLine(Le("Format=FixedLength"))
			schemaText.AppendLine(Le("MaxScanRows=10000000"))

			If header Then
				schemaText.AppendLine("ColNameHeader=True")
			Else
				schemaText.AppendLine("ColNameHeader=False")
			End If

			For i = 1 To cols.Count() - 1
				fieldName = "F" & CStr(i)
				' columnNames is read at index i-1 only when IsArrayInitialized accepts it; an
				' empty entry keeps the F<i> name.
				If IsArrayInitialized(columnNames) Then
					If columnNames(i - 1) <> "" Then
						fieldName = columnNames(i - 1)
					End If
				End If
				If CInt(cols.Item(i)) - CInt(cols.Item(i - 1)) > 255 Then
					schemaText.AppendLine("Col" & CStr(i) & "=" & fieldName & " Memo Width " & CStr(CInt(cols.Item(i)) - CInt(cols.Item(i - 1))))
				Else
					schemaText.AppendLine("Col" & CStr(i) & "=" & fieldName & " Text Width " & CStr(CInt(cols.Item(i)) - CInt(cols.Item(i - 1))))
				End If
			Next i

			If Trim(characterSet) <> "" Then
				schemaText.AppendLine("CharacterSet=" & characterSet)
			End If

			LockAndWriteSchema(filepath, schemaText)

		Catch ex As Exception
			Call GenericException(ex, Le("IADD:2011"), Lt("Failed to create fixed length schema."))
		End Try

		Return schemaText.ToString
	End Function

	''' <summary>
	''' Reads column start positions from a template file, one "name,start" or "start" per line, or,
	''' when no file is given, from a comma-separated list with names F1, F2 and so on. With neither
	''' it returns False. Each column's width is the next start minus its own, so the last entry
	''' only closes the previous column and its name is never written.
	''' </summary>
	Public Function CreateFixedLengthSchemaFromTemplate(ByRef filename As String, ByRef filepath As String, ByRef templatefile As String, ByRef templateList As String, ByVal header As Boolean, ByRef characterSet As String) As Boolean
		Dim ffSchema As Integer = -1
		Dim ffTemplate As Integer = -1
		Dim lastEndPosition As Integer = 0
		Dim line As String
		Dim pos As Integer
		Dim lastFieldName As String = ""
		Dim FieldName As String
		Dim templateElements As New List(Of FixedLengthTemplateElement)
		Dim ELcount As Integer = 0
		If Not String.IsNullOrWhiteSpace(templatefile) Then
			Try
				ffTemplate = FreeFile()
				FileOpen(ffTemplate, templatefile, OpenMode.Input)
				Do While Not EOF(ffTemplate)
					line = LineInput(ffTemplate)
					FieldName = "F" & CStr(ELcount + 1)
					pos = InStr(line, ",")
					If pos > 0 Then
						' Text before the first comma is the name, and the rest must parse as an
						' integer; a line without a comma is all position.
						FieldName = Mid(line, 1, pos - 1)
						line = Mid(line, pos + 1)
					End If
					' Integer.Parse throws on a non-numeric position, which the handler reports
					' and turns into False.
					templateElements.Add(New FixedLengthTemplateElement(Integer.Parse(line), FieldName))
					ELcount += 1
				Loop
			Catch ex As Exception
				Call GenericError(Err, "IADD:2012-1", modGenericError.MessageType.mtFatal, False)
				Return False
			Finally
				If Not ffTemplate = -1 Then
					FileClose(ffTemplate)
					ffTemplate = -1
				End If
			End Try
		ElseIf Not String.IsNullOrWhiteSpace(templateList) Then
			Try
				Dim listArray() As String = templateList.Split(","c)
				For Each item In listArray
					templateElements.Add(New FixedLengthTemplateElement(Integer.Parse(item), "F" & CStr(ELcount + 1)))
					ELcount += 1
				Next
			Catch ex As Exception
				Call GenericError(Err, "IADD:2012-2", modGenericError.MessageType.mtFatal, False)
				Return False
			End Try
		Else
			'No template specified
			Return False
		End If

		Try
			ffSchema = OpenSchemaAndLock(filepath)
			PrintLine(ffSchema, "[" & filename & "]")
			PrintLine(ffSchema, Le("Format=FixedLength"))
			PrintLine(ffSchema, Le("MaxScanRows=10000000"))

			If header Then
				PrintLine(ffSchema, "ColNameHeader=True")
			Else
				PrintLine(ffSchema, "ColNameHeader=False")
			End If

			ELcount = 0
			' A column line is written one step late, once the next start is known, so ELcount
			' then equals the previous column's 1-based number. For "1,11,300": at 1 nothing is
			' written, at 11 Col1=F1 Text Width 10, and at 300 Col2=F2 Memo Width 289.
			For Each element In templateElements
				If lastEndPosition <> 0 Then
					If element.StartPosition - lastEndPosition > 255 Then
						PrintLine(ffSchema, "Col" & CStr(ELcount) & "=" & lastFieldName & " Memo Width " & CStr(element.StartPosition - lastEndPosition))
					Else
						PrintLine(ffSchema, "Col" & CStr(ELcount) & "=" & lastFieldName & " Text Width " & CStr(element.StartPosition - lastEndPosition))
					End If
				End If
				lastEndPosition = element.StartPosition
				lastFieldName = element.FieldName
				ELcount += 1
			Next
			If Trim(characterSet) <> "" Then
				PrintLine(ffSchema, "CharacterSet=" & characterSet)
			End If
		Catch ex As Exception
			Call GenericError(Err, "IADD:2012-3", modGenericError.MessageType.mtFatal, False)
			Return False
		Finally
			' The handle is closed here, and CloseSchema then releases the lock on every path,
			' including the Return False from the handler.
			If Not ffSchema = -1 Then
				FileClose(ffSchema)
				ffSchema = -1
			End If
			CloseSchema()
		End Try
		Return True
	End Function

	''' <summary>
	''' Writes a section for a file split by any given delimiter. Column lines appear only with a
	''' header or doAllAsText: their count comes from the first line, their types from
	''' lookAheadDataTypes, and their names from the header row or F&lt;i&gt;.
	''' </summary>
	Public Sub CreateSpecifySchema(ByRef filename As String, ByRef filepath As String, ByRef header As Boolean, ByRef delimiter As String, doAllAsText As Boolean, characterSet As String, textDelimiter As String)
		Dim ffSchema As Integer
		Try

			Dim i As Integer
			Dim headerName As String
			Dim headerArray() As String
			Dim numFields As Integer
			Dim lafdata() As TextFieldData

			If String.IsNullOrWhiteSpace(textDelimiter) OrElse textDelimiter.ToUpper().Contains("NONE") Then
				textDelimiter = "none"
			ElseIf textDelimiter.Length <> 1 Then
				textDelimiter = DOUBLE_QUOTE
			End If

			ffSchema = OpenSchemaAndLock(filepath)
			PrintLine(ffSchema, "[" & filename & "]")
			'The parsing of the formats below is based upon the order in the listing below not the physical listing in the documentation
			PrintLine(ffSchema, "Format=Delimited(" & delimiter & ")")
			PrintLine(ffSchema, "TextDelimiter=" & textDelimiter)
			PrintLine(ffSchema, Le("MaxScanRows=10000000"))
			If delimiter = "," Then PrintLine(ffSchema, "DecimalSymbol=.")
			If header Then
				PrintLine(ffSchema, "ColNameHeader=True")
			Else
				PrintLine(ffSchema, "ColNameHeader=False")
			End If

			If (header Or doAllAsText) Then
				numFields = GetNumberOfColumns(filename, filepath, delimiter)
				ReDim lafdata(numFields - 1)
				lookAheadDataTypes(filename, filepath, delimiter, lafdata)
				For i = 0 To numFields - 1
					' Slots the look-ahead never set get the default Text Width 255, so the loop
					' below can read every entry.
					If lafdata(i) Is Nothing Then lafdata(i) = New TextFieldData
				Next
				If header Then
					headerArray = GetHeaderRow(filename, filepath, delimiter, characterSet, textDelimiter)

				Else
					' Without a header the array holds numFields+1 empty strings, so every column
					' is named F<i>.
					ReDim headerArray(numFields)
				End If

				For i = 1 To numFields
					' The length check covers a header row with fewer fields than the counted
					' columns; the extra columns are named F<i>.
					If i > headerArray.Length OrElse Len(headerArray(i - 1)) = 0 Then
						headerName = "F" & i.ToString
					Else
						headerName = headerArray(i - 1)
					End If
					' Memo columns carry size 0, so their line leaves out Width.
					If lafdata(i - 1).FieldSize > 0 Then
						PrintLine(ffSchema, "Col" & i.ToString & "=" & DOUBLE_QUOTE & headerName & DOUBLE_QUOTE & " " & lafdata(i - 1).FieldType & " Width " & lafdata(i - 1).FieldSize.ToString)
					Else
						PrintLine(ffSchema, "Col" & i.ToString & "=" & DOUBLE_QUOTE & headerName & DOUBLE_QUOTE & " " & lafdata(i - 1).FieldType)
					End If

				Next i
			End If
			If Trim(characterSet) <> "" Then
				PrintLine(ffSchema, "CharacterSet=" & characterSet)
			End If
			FileClose(ffSchema)
			Return
		Catch ex As Exception
			GenericException(ex, Le("ENV:1004"))
		Finally
			' Runs after the Return above as well, so the lock is released on success and on
			' failure.
			CloseSchema()
		End Try

	End Sub

	''' <summary>
	''' Counts columns in the first line of the data file only.
	''' </summary>
	Public Function GetNumberOfColumns(ByRef filename As String, ByRef filepath As String, ByRef delimiter As String) As Integer
		Dim temp As String
		Dim ff As Integer
		Dim numDelim As Integer
		temp = ""
		ff = FreeFile()
		FileOpen(ff, AddDirSep(filepath) & filename, OpenMode.Input)
		If Not EOF(ff) Then
			temp = LineInput(ff)
		End If
		FileClose(ff)

		'remove the carrage return
		numDelim = InStr(temp, vbLf)
		' Keeps the text up to and including the first line feed when one appears before the last
		' character; for example "a,b" & vbLf & "c" becomes "a,b" & vbLf.
		If (numDelim > 0) And (numDelim < Len(temp)) Then temp = Strings.Left(temp, numDelim)


		'remove spaces
		temp = RemoveSpace(temp)

		'Replaced call to commonLib routine NVALS with discrete code
		'NVALS does not handle transparent strings well at all
		Return breakStringToFields(temp, delimiter)
	End Function
	''' <summary>
	''' Scans at most 51 lines. The first time a column is seen it becomes Text 255, or Memo with
	''' size 0 when its value is over 255 characters; later lines can only upgrade a column to Memo.
	''' If any line's field count differs from the array length, every entry is reset to Text 255
	''' and the scan stops. A line that throws is logged and skipped.
	''' </summary>
	Private Sub lookAheadDataTypes(ByRef filename As String, ByRef filepath As String, delimiter As String, ByRef fieldData() As TextFieldData)

		Dim index As Integer
		Dim lineFromFile As String = Nothing

		' Each line gets its own parser, so a quoted field that spans a line break is parsed as
		' separate lines.
		Using readstream As New System.IO.StreamReader(AddDirSep(filepath) & filename)
			Do While Not readstream.EndOfStream AndAlso index < 51
				Using linestream As New System.IO.StringReader(readstream.ReadLine())
					Using parser As TextFieldParser = New TextFieldParser(linestream)
						Try
							' With delimiters.
							parser.TextFieldType = FieldType.Delimited
							parser.Delimiters = New String() {delimiter}

							' Loop through fields in file. 
							' If any lines are corrupt, report an error and continue parsing. 
							parser.HasFieldsEnclosedInQuotes = True

							While Not parser.EndOfData
								Dim currentFields As String() = parser.ReadFields()

								If (currentFields.Length - 1) <> (fieldData.Length - 1) Then
									For i As Integer = 0 To fieldData.Length - 1
										fieldData(i) = New TextFieldData
									Next
									Return
								Else
									For i As Integer = 0 To currentFields.Length - 1
										If fieldData(i) Is Nothing Then
											If currentFields(i).Length > 255 Then
												fieldData(i) = New TextFieldData("Memo", 0)
											Else
												fieldData(i) = New TextFieldData("Text", 255)
											End If
										Else
											If currentFields(i).Length > 255 Then
												fieldData(i) = New TextFieldData("Memo", 0)
											End If
										End If
									Next
								End If
							End While
						Catch ex As Exception
							D.FileLog(D.LOG_FILE_GENERIC, "LookAheadDataTypes:" & ex.Message)
						End Try
					End Using
				End Using
				index += 1
			Loop
		End Using
	End Sub

	''' <summary>
	''' Counts fields by jumping from one field start to the next. A field that begins with a single
	''' or double quote ends at that quote followed by the delimiter; any other field ends at the
	''' bare delimiter. Trace "a,'b,c',d" with ",": a ends at 2, 'b,c' ends at position 7, and d has
	''' no following delimiter, giving 3. A line with no delimiter gives 1, and an unclosed quote
	''' stops the count at the fields seen so far.
	''' </summary>
	Public Function breakStringToFields(lineIn As String, ByRef d As String) As Integer
		Dim fields As Integer = 1
		Dim field As String = ""
		Dim k As Integer = InStr(lineIn, d)
		Dim i As Integer = 0
		While (k <> 0)
			field = Mid(lineIn, i + 1, 1)
			If (field <> "'") And (field <> DOUBLE_QUOTE) Then field = ""

			k = InStr(CInt(i + 1), lineIn, field & d)
			If k > (0 + Len(field)) Then
				fields = fields + 1
				i = CInt(k + Len(field))
			End If
		End While
		Return fields
	End Function

	''' <summary>
	''' Parses only the first line by copying it to a temporary UTF-8 file, which is deleted
	''' afterwards. Double quotes are stripped and commas turned into underscores, so a quoted
	''' header "Last, First" comes back as Last_ First.
	''' </summary>
	Private Function GetHeaderRow(filename As String, filepath As String, delim As String, ByRef characterSet As String, textDelimiter As String) As String()
		Dim headerText As String
		Dim textReader As StreamReader
		Dim textWriter As StreamWriter

		textReader = My.Computer.FileSystem.OpenTextFileReader(AddDirSep(filepath) & filename)
		headerText = textReader.ReadLine()
		textReader.Close()

		' Only the first line goes to the temp file, so an unbalanced quote in the header cannot
		' make the parser read on into data rows.
		Dim tmpFilePath As String = GenerateUniqueFileName(AddDirSep(IO.Path.GetTempPath), "tmpCSVHeader", ".csv")

		If IO.File.Exists(tmpFilePath) Then IO.File.Delete(tmpFilePath)

		textWriter = My.Computer.FileSystem.OpenTextFileWriter(tmpFilePath, False, System.Text.Encoding.UTF8)
		textWriter.Write(headerText)
		textWriter.Close()

		Dim headers As String() = GetHeaderRowFromDelimitedFile(tmpFilePath, delim, CodePageToEncoding(characterSet))

		If IO.File.Exists(tmpFilePath) Then IO.File.Delete(tmpFilePath)

		'TextParser returns doubleQuotes and commas but Jet schema does not support these chars in field names
		For ci As Integer = 0 To headers.Length - 1
			headers(ci) = Replace(headers(ci), DOUBLE_QUOTE, "")
			headers(ci) = Replace(headers(ci), ",", "_")
		Next

		Return headers
	End Function

	'FUnction that help in retrieving header row from the delimited file.
	Public Function GetHeaderRowFromDelimitedFile(FullFileName As String, delimited As String, enc As System.Text.Encoding) As String()

		'Defining an empty array
		Dim temparray As String() = {}

		' A malformed first line is returned whole as a single element, and an empty file gives an
		' empty array. The Using block disposes the parser before the handler reopens the file.
		Try
			' Create a TextFieldParser object, pass it a filename.
			Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(FullFileName, enc)

				'Indicating that the file type is delimited.
				MyReader.TextFieldType = FileIO.FieldType.Delimited
				' Defining the delimiter for the file.
				MyReader.SetDelimiters(delimited)

				' Loop through the file (MyReader.EndOfData will be true when we reach the end of the file), and get the fields by using the ReadFields() 
				' method that returns a string array of the fields. We actually need to read the first line, and loop through the fields.
				If Not MyReader.EndOfData Then
					'Reads from the beginning and copies fields from the line to temparray.
					temparray = MyReader.ReadFields()
				End If
			End Using

		Catch FileException As FileIO.MalformedLineException
			'Purpose: We are automatic closing the opened stream (Dispose instance with an internal close) if any exceptio occurs in the schema file.
			Using sr As New IO.StreamReader(FullFileName, enc)
				Dim line As String
				line = sr.ReadLine

				'Copy fields of the line to temparray
				temparray = {line}
			End Using

		End Try
		Return temparray
	End Function

	''' <summary>
	''' Appends one value, growing the array by one with ReDim Preserve; an array that IsAllocated
	''' rejects is replaced by a one-element array.
	''' </summary>
	Private Sub AddField(ByRef fields() As String, ByVal [field] As String)
		If Not IsAllocated(fields) Then
			ReDim fields(0)
			fields(0) = [field]
		Else
			ReDim Preserve fields(fields.Length - 1 + 1)
			fields(fields.Length - 1) = [field]
		End If
	End Sub
End Module
