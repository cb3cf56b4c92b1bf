' Loads the layout of a named report from BackGroundReport.mdb, using the ReportIndex row whose
' validity window covers the given date, and writes positioned field values into a table of the
' caller's database. The constructor finds the report, refreshes ReportInfo when that table
' exists, caches the ReportDetails rows keyed by name, and creates the write table if it is
' missing. Callers should check IsInitialized before calling InsertValue, InsertFullValuePage,
' InsertFullValuePageCompare or PrintAllDefault, because those methods read the cached layout and
' the write table. Option Compare Text makes the = and <> string tests case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Friend Class BackGroundReport
	Implements IDisposable

	Dim disposedValue As Boolean = False        ' To detect redundant calls

	''' <summary>
	''' Name of the ReportIndex entry; it also appears in the "not found" messages returned by the
	''' insert methods.
	''' </summary>
	Private ReadOnly reportName As String
	Private ReadOnly writeTable As String
	''' <summary>
	''' Layout rows for this report (name, x, y, font settings, PageNumber, DecimalPlaces), keyed on
	''' "name" so that Rows.Find can look up a field.
	''' </summary>
	Private ReadOnly reportDetails As DataTable
	''' <summary>
	''' Empty string means initialization failed; IsInitialized tests only this field.
	''' </summary>
	Private ReadOnly reportID As String

	''' <summary>
	''' Never throws: every failure sets reportID to "", so the caller must use IsInitialized to
	''' learn whether the report can be used.
	''' </summary>
	Public Sub New(ByRef db As DBOLE, ByRef inWriteTable As String, ByRef inReportType As String, ByRef inReportName As String, ByRef dDate As String)

		Try

			reportName = inReportName
			writeTable = inWriteTable

			' The source database is opened read-only and closed at End Using, so all layout data
			' has to be copied into reportDetails before that point.
			Using dbSource As DBOLE = New DBOLE(AddDirSep(GetDataPath()) & "BackGroundReport.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

				' Single quotes in reportName are doubled, but in dDate they are removed; dDate is
				' placed between the two validity bounds as a quoted literal.
				Dim tmptable As DataTable = dbSource.GetDataTable("SELECT * FROM ReportIndex WHERE ReportName='" & Replace(reportName, "'", "''") & "' AND (validToDate >= '" & dDate.Replace("'", "") & "') AND (validFromDate <= '" & dDate.Replace("'", "") & "')")

				' No valid report for this date exits before reportDetails is loaded, so it stays
				' Nothing and the insert methods cannot be used.
				If tmptable.Rows.Count = 0 Then
					reportID = ""
					Exit Sub
				Else
					' When several index rows overlap the date, only the first returned row is
					' used.
					reportID = tmptable.Rows(0).Item("ID").ToString
					' Delete-then-insert leaves one ReportInfo row per report type, holding the
					' title and background PDF of the matched report.
					If db.DoesTableExist("ReportInfo") Then
						db.Execute("DELETE FROM ReportInfo WHERE report='" & Replace(inReportType, "'", "''") & "'")
						db.Execute("INSERT INTO ReportInfo VALUES('" & Replace(inReportType, "'", "''") & "','" & Replace(tmptable.Rows(0).Item("Title").ToString, "'", "''") & "','" & Replace(tmptable.Rows(0).Item("BackGroundPDF").ToString, "'", "''") & "')")
					End If
				End If

				' ReportID is concatenated without quotes, so the ID column is used as a number
				' here.
				reportDetails = dbSource.GetDataTable("SELECT * FROM ReportDetails WHERE ReportID=" & reportID & "")
				' A duplicate name in the layout would make this key assignment throw; the Catch
				' then marks the object uninitialized.
				reportDetails.PrimaryKey = New DataColumn() {reportDetails.Columns("name")}

			End Using

			' Failing to create the write table also leaves the object uninitialized.
			If Not CreateReportTable(db) Then reportID = ""

		Catch ex As Exception
			reportID = ""
		End Try



	End Sub

	''' <summary>
	''' Releases the cached layout and ignores any error; Dispose(True) calls this.
	''' </summary>
	Public Sub Close()
		Try
			If reportDetails IsNot Nothing Then
				reportDetails.Dispose()
			End If
		Catch ex As Exception
		End Try
	End Sub
	Public Function IsInitialized() As Boolean
		Return reportID <> ""
	End Function
	''' <summary>
	''' An existing table is accepted as it is, without checking its columns.
	''' </summary>
	Private Function CreateReportTable(ByRef db As DBOLE) As Boolean

		If Not IsInitialized() Then
			Return False
		End If

		If db.DoesTableExist(writeTable) Then Return True

		Try

			' Each row is one piece of text placed at (xCor, yCor) on a page; the insert methods
			' find rows by Description or by page and coordinates.
			db.Execute("CREATE TABLE " & writeTable & _
					   " (Data VarChar(255), " &
					   "xCor Double, " &
					   "yCor Double, " &
					   "fontName VarChar(50) DEFAULT 'COUR', " &
					   "fontSize Integer DEFAULT 10, " &
					   "fontBold VarChar(10) DEFAULT 'FALSE', " &
					   "pageNumber Integer DEFAULT 1, " &
					   "fontJustify VarChar(10) DEFAULT 'LEFT' NOT NULL, " &
					   "Description VarChar(255), " &
					   "printField VarChar(5) DEFAULT 'TRUE' NOT NULL)")

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Blank values are ignored and return "". With addValue, the value is combined with the row
	''' already stored for this field on the page; forcePage -1 means the layout page. addValue is
	''' ByRef, so the caller's variable becomes False when no stored row exists.
	''' </summary>
	Public Function InsertFullValuePage(ByRef dbWriteReport As DBOLE, ByRef fieldname As String, ByRef FieldValue As String, ByRef addValue As Boolean, ByRef forcePage As Integer) As String
		If String.IsNullOrWhiteSpace(FieldValue) Then Return ""

		Dim row As DataRow = reportDetails.Rows.Find(fieldname)

		If row Is Nothing Then
			' The message ends with a newline so that callers can join several messages.
			Return Lt("FieldName=") & fieldname & " " & Lt("not found in") & " " & reportName & " " & Lt("report") & Environment.NewLine
		End If

		If addValue Then

			Using command As OleDbCommand = New OleDbCommand("SELECT pageNumber, xCor, yCor, data FROM " & writeTable & " WHERE Description=@Description AND PageNumber=" & If(forcePage = -1, Convert.ToInt32(row("PageNumber")), forcePage), dbWriteReport.connection)
				command.Parameters.AddWithValue("@Description", fieldname)
				Using reader As OleDbDataReader = command.ExecuteReader
					If reader.Read Then

						' The incoming text is normalised to a number, first as written and then
						' in its SwitchNumericFormat form; text that is not numeric in either form
						' is kept as it is.
						Dim no As String
						If IsNumeric(FieldValue) Then
							no = GetAnyNumber(FieldValue)
						Else
							If IsNumeric(SwitchNumericFormat(FieldValue)) Then
								no = GetAnyNumber(SwitchNumericFormat(FieldValue))
							Else
								no = FieldValue
							End If
						End If

						Dim data As String

						' When both values are numeric they are summed, e.g. a stored "10" plus an
						' incoming "2.5" gives 12.5; otherwise the incoming value replaces the
						' stored one.
						If (IsNumeric(FVS(reader, "DATA")) And IsNumeric(no)) Then
							data = FVD(reader, "DATA") + GetAnyNumber(no)
						Else
							If (IsNumeric(SwitchNumericFormat(FVS(reader, "DATA"))) And IsNumeric(no)) Then
								data = GetAnyNumber(SwitchNumericFormat(FVS(reader, "DATA"))) + GetAnyNumber(no)
							Else
								data = no
							End If
						End If

						Dim decimalPlaces As Short = FVShort(row, "DecimalPlaces")
						' With no decimal places the combined value is written without formatting,
						' truncated to the 255-character column.
						If decimalPlaces = 0 Then

							UpdateValue(dbWriteReport, reader, "DATA", Left(data, 255))

							Return String.Empty
						End If

						If (IsNumeric(FVS(reader, "DATA")) Or IsNumeric(SwitchNumericFormat(FVS(reader, "DATA")))) And IsNumeric(data) Then
							Dim no2 As Double = GetAnyNumber(data)
							' The pattern "#0." plus decimalPlaces zeros fixes the precision, e.g.
							' 12.5 with 2 places gives "12.50". Replacing "," with "." keeps a dot
							' as the separator whatever the culture.
							UpdateValue(dbWriteReport, reader, "DATA", Left(Replace(Format(no2, "#0." & New String("0"c, decimalPlaces)), ",", "."), 255))
						Else
							UpdateValue(dbWriteReport, reader, "DATA", Left(data, 255))
						End If


						Return String.Empty
					Else
						' No stored row to add to, so control falls through and a new row is
						' inserted.
						addValue = False
					End If
				End Using
			End Using
		End If

		If Not addValue Then
			Dim decimalPlaces As Short = FVShort(row, "DecimalPlaces")

			Dim tmpValue As String
			If decimalPlaces = 0 Then
				tmpValue = Left(FieldValue, 255)
			Else
				If IsNumeric(FieldValue) Or IsNumeric(SwitchNumericFormat(FieldValue)) Then
					Dim no As Double = GetAnyNumber(FieldValue)
					tmpValue = Left(Replace(Format(no, "#0." & New String("0"c, decimalPlaces)), ",", "."), 255)
				Else
					tmpValue = Left(FieldValue, 255)
				End If
			End If

			' The Description is set to the field name so that later add or compare calls can find
			' this row; InsertValues writes nothing if the coordinates are already taken.
			InsertValues(dbWriteReport, tmpValue, Convert.ToDouble(row("x")), Convert.ToDouble(row("y")), row("fontName").ToString, Convert.ToInt32(row("fontSize")), row("fontBold").ToString, If(forcePage = -1, Convert.ToInt32(row("PageNumber")), forcePage), row("fontJustify").ToString, fieldname, "-1")

		End If
		Return String.Empty
	End Function
	''' <summary>
	''' Like InsertFullValuePage, but the stored value is merged by comparison: Compare 1 keeps the
	''' larger number, Compare 2 keeps the smaller, and 0 inserts. Compare is ByRef and becomes 0
	''' when no stored row exists. The not-found message has no trailing newline.
	''' </summary>
	Public Function InsertFullValuePageCompare(ByRef dbWriteReport As DBOLE, ByRef fieldname As String, ByRef FieldValue As String, ByRef Compare As Short, ByRef forcePage As Integer) As String
		If String.IsNullOrWhiteSpace(FieldValue) Then Return ""
		Dim no2 As String = ""
		Dim decimalPlaces As Short

		Dim row As DataRow = reportDetails.Rows.Find(fieldname)

		If row Is Nothing Then
			Return Lt("FieldName=") & fieldname & " " & Lt("not found in") & " " & reportName & " " & Lt("report")
		End If

		If Compare <> 0 Then
			Dim cmdReadWriteReport As OleDbCommand = New OleDbCommand()
			cmdReadWriteReport.Connection = dbWriteReport.connection
			' Without a forced page, the first row for this field on any page is read.
			cmdReadWriteReport.CommandText = "SELECT pageNumber, xCor, yCor, data FROM " & writeTable & " WHERE Description=@Description" & If(forcePage <> -1, " AND PageNumber=" & forcePage, "")
			cmdReadWriteReport.Parameters.AddWithValue("@Description", fieldname)
			Using readerWriteReport As OleDbDataReader = cmdReadWriteReport.ExecuteReader
				If readerWriteReport.Read Then
					Dim no As String
					If IsNumeric(FieldValue) Then
						no = GetAnyNumber(FieldValue)
					Else
						If IsNumeric(SwitchNumericFormat(FieldValue)) Then
							no = GetAnyNumber(SwitchNumericFormat(FieldValue))
						Else
							no = FieldValue
						End If
					End If
					' Example for Compare 1: stored 7 and incoming 9 gives 9; for Compare 2 the
					' same values give 7.
					If (IsNumeric(FVS(readerWriteReport, "DATA")) And IsNumeric(no)) Then
						If Compare = 1 Then
							If GetAnyNumber(FVS(readerWriteReport, "DATA")) > GetAnyNumber(no) Then
								no2 = GetAnyNumber(FVS(readerWriteReport, "DATA"))
							Else
								no2 = GetAnyNumber(no)
							End If
						ElseIf Compare = 2 Then
							If GetAnyNumber(FVS(readerWriteReport, "DATA")) > GetAnyNumber(no) Then
								no2 = GetAnyNumber(FieldValue)
							Else
								no2 = GetAnyNumber(FVS(readerWriteReport, "DATA"))
							End If
						End If
					Else
						' Here the stored text is numeric only in its SwitchNumericFormat form.
						If (IsNumeric(SwitchNumericFormat(FVS(readerWriteReport, "DATA"))) And IsNumeric(no)) Then
							If Compare = 1 Then
								If GetAnyNumber(FVS(readerWriteReport, "DATA")) > GetAnyNumber(no) Then
									no2 = GetAnyNumber(SwitchNumericFormat(FVS(readerWriteReport, "DATA")))
								Else
									no2 = GetAnyNumber(no)
								End If
							ElseIf Compare = 2 Then
								If GetAnyNumber(FVS(readerWriteReport, "DATA")) > GetAnyNumber(no) Then
									no2 = GetAnyNumber(no)
								Else
									no2 = GetAnyNumber(SwitchNumericFormat(FVS(readerWriteReport, "DATA")))
								End If
							End If
						Else
							' If either side is not numeric, the incoming value simply replaces
							' the stored one.
							no2 = no
						End If
					End If
					' DecimalPlaces is parsed from its text form, so a null value would throw
					' here.
					decimalPlaces = Convert.ToInt16(row("DecimalPlaces").ToString)
					If decimalPlaces = 0 Then
						' Without a forced page, the update matches on Description only, so every
						' row for this field changes.
						dbWriteReport.Execute("update " & writeTable & " set DATA='" & Replace(LimitString(no2, 255), "'", "''") & "' where Description='" & Replace(fieldname, "'", "''") & "'" & If(forcePage <> -1, " AND PageNumber=" & forcePage, ""))
						Return ""
					End If
					If (IsNumeric(FVS(readerWriteReport, "DATA")) Or IsNumeric(SwitchNumericFormat(FVS(readerWriteReport, "DATA")))) And IsNumeric(no2) Then
						GetAnyNumber(no2)
						' Formatted like InsertFullValuePage, e.g. 9 with 1 decimal place gives
						' "9.0".
						dbWriteReport.Execute("update " & writeTable & " set DATA='" & Left(Replace(Format(GetAnyNumber(no2), "#0." & New String("0"c, decimalPlaces)), ",", "."), 255) & "' where Description='" & Replace(fieldname, "'", "''") & "'" & If(forcePage <> -1, " AND PageNumber=" & forcePage, ""))
					Else
						dbWriteReport.Execute("update " & writeTable & " set DATA='" & Replace(Left(no2, 255), "'", "''") & "' where Description='" & Replace(fieldname, "'", "''") & "'" & If(forcePage <> -1, " AND PageNumber=" & forcePage, ""))
					End If
					Return ""
				Else
					' Nothing is stored for this field yet, so the insert branch below runs.
					Compare = 0

				End If
			End Using
		End If
		If Compare = 0 Then
			Dim tmpValue As String
			Dim cmdReadWriteReport As OleDbCommand = New OleDbCommand
			cmdReadWriteReport.Connection = dbWriteReport.connection
			cmdReadWriteReport.CommandText = "SELECT DATA, xCor, yCor, fontName, fontsize, fontBold, fontJustify, PageNumber, Description FROM " & writeTable
			Using readWriteReport As OleDbDataReader = cmdReadWriteReport.ExecuteReader
				If Not readWriteReport.IsClosed Then
					decimalPlaces = Convert.ToInt16(row("DecimalPlaces").ToString)
					If decimalPlaces = 0 Then
						tmpValue = Left(FieldValue, 255)
					Else
						If IsNumeric(FieldValue) Or IsNumeric(SwitchNumericFormat(FieldValue)) Then
							tmpValue = Left(Replace(Format(GetAnyNumber(FieldValue), "#0." & New String("0"c, decimalPlaces)), ",", "."), 255)
						Else
							tmpValue = Left(FieldValue, 255)
						End If
					End If

					' Inserts at the layout coordinates, or at the forced page; an occupied
					' position leaves the stored value unchanged.
					InsertValues(dbWriteReport, tmpValue, Convert.ToDouble(row("x").ToString), Convert.ToDouble(row("y").ToString), row("fontName").ToString, Convert.ToInt32(row("fontSize").ToString), row("fontBold").ToString, If(forcePage = -1, Convert.ToInt32(row("PageNumber").ToString), forcePage), row("fontJustify").ToString, fieldname, "-1")
				End If
			End Using
		End If
		Return ""
	End Function
	''' <summary>
	''' Places a value on the layout page of the field. The optional addValue is ByRef, so a
	''' variable passed by the caller can be reset to False.
	''' </summary>
	Public Function InsertValue(ByRef dbWriteReport As DBOLE, ByRef fieldname As String, ByRef FieldValue As String, Optional ByRef addValue As Boolean = False) As String
		Return InsertFullValuePage(dbWriteReport, fieldname, FieldValue, addValue, -1)
	End Function
	''' <summary>
	''' Updates every row that shares the reader's page and coordinates. fieldOrdinal is a column
	''' name joined into the SQL. OleDb binds parameters by position, so they must be added in the
	''' same order as the placeholders.
	''' </summary>
	Private Sub UpdateValue(ByRef db As DBOLE, ByRef reader As OleDbDataReader, fieldOrdinal As String, fieldValue As Object)
		Using command As OleDbCommand = New OleDbCommand("UPDATE " & writeTable & " SET " & fieldOrdinal & "=@Val1 WHERE pageNumber=@Val2 AND xCor=@Val3 AND yCor=@Val4", db.connection)
			command.Parameters.Clear()
			command.Parameters.AddWithValue("@Val1", fieldValue)
			command.Parameters.AddWithValue("@Val2", reader.GetValue(reader.GetOrdinal("pageNumber")))
			command.Parameters.AddWithValue("@Val3", reader.GetValue(reader.GetOrdinal("xCor")))
			command.Parameters.AddWithValue("@Val4", reader.GetValue(reader.GetOrdinal("yCor")))
			command.ExecuteNonQuery()
		End Using
	End Sub
	''' <summary>
	''' The first write wins: if any row already occupies these coordinates on this page, the method
	''' returns without inserting or updating.
	''' </summary>
	Private Sub InsertValues(ByRef db As DBOLE, Data As String, xCor As Double, yCor As Double, fontName As String, fontSize As Integer, fontBold As String, pageNumber As Integer, fontJustify As String, Description As String, printField As String)
		Dim sqlstatement As String
		sqlstatement = "SELECT data FROM " & writeTable & " WHERE xCor=@xCor and yCor=@yCor and pageNumber=@pageNumber"
		Using cmd As OleDbCommand = New OleDbCommand(sqlstatement, db.connection)
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@xCor", xCor)
			cmd.Parameters.AddWithValue("@yCor", yCor)
			cmd.Parameters.AddWithValue("@pageNumber", pageNumber)
			Using reader As OleDbDataReader = cmd.ExecuteReader
				If reader.Read Then
					Exit Sub
				End If
			End Using
		End Using
		sqlstatement = "INSERT INTO " & writeTable & _
				   " (Data, " &
				   " xCor, " &
				   " yCor, " &
				   " fontName, " &
				   " fontSize, " &
				   " fontBold, " &
				   " pageNumber, " &
				   " fontJustify, " &
				   " Description, " &
				   " printField) " &
				   "VALUES (@Data, @xCor, @yCor, @fontName, @fontSize, @fontBold, @pageNumber, @fontJustify, @Description, @printField)"

		' Parameters are added in the same order as the VALUES list, because OleDb ignores their
		' names and binds them by position.
		Using cmd As OleDbCommand = New OleDbCommand(sqlstatement, db.connection)
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@Data", Data)
			cmd.Parameters.AddWithValue("@xCor", xCor)
			cmd.Parameters.AddWithValue("@yCor", yCor)
			cmd.Parameters.AddWithValue("@fontName", fontName)
			cmd.Parameters.AddWithValue("@fontSize", fontSize)
			cmd.Parameters.AddWithValue("@fontBold", fontBold)
			cmd.Parameters.AddWithValue("@pageNumber", pageNumber)
			cmd.Parameters.AddWithValue("@fontJustify", fontJustify)
			cmd.Parameters.AddWithValue("@Description", Description)
			cmd.Parameters.AddWithValue("@printField", printField)
			cmd.ExecuteNonQuery()
		End Using
	End Sub
	''' <summary>
	''' Writes the valueField column of every layout row at its own position, with an empty
	''' Description, so later field lookups by Description do not match these rows.
	''' </summary>
	Public Sub PrintAllDefault(ByRef dbWriteReport As DBOLE, ByRef valueField As String)
		Dim decimalPlaces As Short
		Dim cmdCheckReport2 As OleDbCommand = New OleDbCommand()
		cmdCheckReport2.Connection = dbWriteReport.connection
		cmdCheckReport2.CommandText = "SELECT * FROM " & writeTable
		Using readerWriteReport As OleDbDataReader = cmdCheckReport2.ExecuteReader
			For Each row As DataRow In reportDetails.Rows
				Dim tmpValue As String
				' CShort throws if DecimalPlaces is null, which stops the loop partway through.
				decimalPlaces = CShort(row("DecimalPlaces"))
				If decimalPlaces = 0 Then
					tmpValue = Left(row(valueField).ToString, 255)
				Else
					If IsNumeric(row(valueField)) Then
						' Unlike the insert methods, this uses "#." and keeps the culture's
						' separator, so 0.5 with 2 places is formatted without a leading zero.
						tmpValue = Left(Format(Convert.ToDouble(row(valueField).ToString), "#." & New String("0"c, decimalPlaces)), 255)
					Else
						tmpValue = Left(row(valueField).ToString & Format("1", "#." & New String("0"c, decimalPlaces)), 255)
					End If
				End If

				InsertValues(dbWriteReport, tmpValue, Convert.ToDouble(row("x").ToString), Convert.ToDouble(row("y").ToString), row("fontName").ToString, Convert.ToInt32(row("fontSize").ToString), row("fontBold").ToString, Convert.ToInt32(row("PageNumber").ToString), row("fontJustify").ToString, "", "-1")
			Next
		End Using
	End Sub

#Region " IDisposable Support "

	''' <summary>
	''' Standard dispose pattern: the flag makes repeat calls do nothing, and the cached layout is
	''' released only when disposing is True.
	''' </summary>
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
				Close()
			End If
			Me.disposedValue = True
		End If
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

#End Region

End Class
