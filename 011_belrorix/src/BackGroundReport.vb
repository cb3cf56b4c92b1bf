' Builds a positioned-text report: the constructor finds the named report valid for a date in
' BackGroundReport.mdb, records its title and background in the target database's ReportInfo,
' loads the report's field layout keyed by name, and creates the write table. Callers then place
' values by field name through InsertValue, InsertFullValuePage or InsertFullValuePageCompare,
' which take position, font and page from the layout row and either insert a row or merge with the
' one already stored. PrintAllDefault writes every layout entry at once from one chosen layout
' column. All of these depend on the layout table and write table set up by the constructor, so
' check IsInitialized first; Close or Dispose releases the layout table.
#Region "Imports"

Imports System.Data.OleDb


#End Region

Friend Class BackGroundReport
	Implements IDisposable
	''' <summary>
	''' writeTable is joined unquoted into every SQL statement in the class, so it must be a plain
	''' table name.
	''' </summary>
	Private ReadOnly reportName, writeTable As String
	''' <summary>
	''' Layout rows for the report, keyed on the name column so Rows.Find(fieldname) works; Nothing
	''' when the constructor returned early or threw before loading it.
	''' </summary>
	Private ReadOnly reportDetails As DataTable
	''' <summary>
	''' Empty when no report matched the date; stays Nothing if an exception occurred before it was
	''' assigned.
	''' </summary>
	Private ReadOnly reportID As String


#Region "New Class"

	''' <summary>
	''' Every exception is swallowed here, so a failed lookup or table creation only shows up as
	''' IsInitialized returning False or a missing write table.
	''' </summary>
	Public Sub New(ByRef db As DBOLE, ByRef inWriteTable As String, ByRef inReportType As String, ByRef inReportName As String, ByRef dDate As String)


		Try
			reportName = inReportName
			writeTable = inWriteTable


			'Get report ID
			Using db1 = New DBOLE(AddDirSep(GetDataPath) & "BackGroundReport.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

				' The date bounds are compared as text in SQL, so dDate must use the same sortable
				' format as the stored validFromDate/validToDate; if several rows match, only the
				' first is used.
				With db1.GetDataTable("SELECT * FROM ReportIndex WHERE ReportName='" & Replace(reportName, "'", "''") & "' AND (validToDate >= '" & dDate.Replace("'", "") & "') AND (validFromDate <= '" & dDate.Replace("'", "") & "')")
					If .Rows.Count = 0 Then
						' Leaving here skips the details load and table creation, leaving
						' reportDetails as Nothing.
						reportID = ""
						Exit Sub
					Else
						reportID = .Rows(0)("ID").ToString
					End If

					' Delete then insert keeps one ReportInfo row per report type; nothing is
					' written when the table does not exist.
					If db.DoesTableExist("ReportInfo") Then
						db.Execute("DELETE FROM ReportInfo WHERE report='" & Replace(inReportType, "'", "''") & "'")
						db.Execute("INSERT INTO ReportInfo VALUES('" & Replace(inReportType, "'", "''") & "','" & Replace(.Rows(0)("Title").ToString, "'", "''") & "','" & Replace(.Rows(0)("BackGroundPDF").ToString, "'", "''") & "')")
					End If
				End With

				'Get report details
				reportDetails = db1.GetDataTable("SELECT * FROM ReportDetails WHERE ReportID=" & reportID & "")
				' Setting this key needs unique names; a duplicate throws, the outer Catch takes
				' over and CreateReportTable is skipped.
				reportDetails.PrimaryKey = New Data.DataColumn() {reportDetails.Columns("name")}
			End Using

			' Runs after db1 is closed; the write table goes into the caller's database, not the
			' definition database.
			CreateReportTable(db)
		Catch ex As Exception

		End Try

	End Sub

#End Region

#Region "Close Class"

	Public Sub Close()
		Try
			If reportDetails IsNot Nothing Then
				reportDetails.Dispose()
			End If
		Catch ex As Exception

		End Try
	End Sub

#End Region

#Region "IsInitialized"

	Public Function IsInitialized() As Boolean
		' VB string comparison treats Nothing as equal to "", so this is also False when reportID
		' was never assigned.
		Return (reportID <> "")
	End Function

#End Region

#Region "CreateReportTable"

	''' <summary>
	''' Returns True when the table already exists, without checking its columns, and False when not
	''' initialized or CREATE fails.
	''' </summary>
	Private Function CreateReportTable(ByRef db As DBOLE) As Boolean
		If Not IsInitialized() Then Return False
		If db.DoesTableExist(writeTable) Then Return True

		Try
			' Columns left out by InsertValues take these defaults, e.g. a font of COUR at size
			' 10.
			db.Execute("CREATE TABLE " & writeTable & " (Data VarChar(255), xCor Double, yCor Double, fontName VarChar(50) DEFAULT 'COUR', fontSize Integer DEFAULT 10, fontBold VarChar(10) DEFAULT 'FALSE', pageNumber Integer DEFAULT 1, fontJustify VarChar(10) DEFAULT 'LEFT' NOT NULL, Description VarChar(255), printField VarChar(5) DEFAULT 'TRUE' NOT NULL)")

			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

#End Region

#Region "InsertFullValuePage"

	''' <summary>
	''' Returns "" on success or a blank value, otherwise a message ending in a newline for an
	''' unknown field. A forcePage of -1 means the layout's own page. addValue is ByRef and is set
	''' False when no stored row exists, which changes the caller's variable.
	''' </summary>
	Public Function InsertFullValuePage(ByRef dbWriteReport As DBOLE, ByRef fieldname As String, ByRef FieldValue As String, ByRef addValue As Boolean, ByRef forcePage As Integer) As String
		If String.IsNullOrWhiteSpace(FieldValue) Then Return ""

		'looks up the rec defined information from the database
		Dim drReportDetail As DataRow = reportDetails.Rows.Find(fieldname)
		If drReportDetail Is Nothing Then Return Lt("FieldName=") & fieldname & " " & Lt("not found in") & " " & reportName & " " & Lt("report") & Environment.NewLine

		Dim i As Short
		Dim updatedValue, tmpValue As String

		If addValue Then
			'Add field value onto existing value
			Using rec As New OleDbCommand("SELECT pageNumber, xCor, yCor, data FROM " & writeTable & " WHERE Description='" & Replace(fieldname, "'", "''") & "' AND PageNumber=" & If(forcePage = -1, CInt(drReportDetail("PageNumber")), forcePage), dbWriteReport.connection)
				Using reader As OleDbDataReader = rec.ExecuteReader
					If reader.Read Then

						' The value is tried as is, then in the other numeric format via
						' SwitchNumericFormat; if neither parses, it is kept as text.
						If IsNumeric(FieldValue) Then
							tmpValue = GetAnyNumber(FieldValue)
						ElseIf IsNumeric(SwitchNumericFormat(FieldValue)) Then
							tmpValue = GetAnyNumber(SwitchNumericFormat(FieldValue))
						Else
							tmpValue = FieldValue
						End If

						' Both sides numeric: the stored and new values are added; otherwise the
						' new value replaces the stored one.
						If IsNumeric(FVS(reader, "DATA")) And IsNumeric(tmpValue) Then
							updatedValue = FVD(reader, "DATA") + GetAnyNumber(tmpValue)
						ElseIf IsNumeric(SwitchNumericFormat(FVS(reader, "DATA"))) And IsNumeric(tmpValue) Then
							updatedValue = GetAnyNumber(SwitchNumericFormat(FVS(reader, "DATA"))) + GetAnyNumber(tmpValue)
						Else
							updatedValue = tmpValue
						End If

						' With DecimalPlaces of 2 the mask is "#0.00", so 3.14159 becomes "3.14",
						' and a comma decimal separator is turned into a dot.
						i = FVShort(drReportDetail, "DecimalPlaces")
						If i = 0 Then
							' UpdateValue matches on page and coordinates, so every row at that
							' spot is changed, not only the row for this field.
							UpdateValue(dbWriteReport, reader, "DATA", Left$(updatedValue, 255))
						Else
							If (IsNumeric(FVS(reader, "DATA")) Or IsNumeric(SwitchNumericFormat(FVS(reader, "DATA")))) Then
								Dim d As Double = GetAnyNumber(updatedValue)
								UpdateValue(dbWriteReport, reader, "DATA", Left$(Replace$(Format(d, "#0." & StrDup(i, "0")), ",", "."), 255))
							Else
								UpdateValue(dbWriteReport, reader, "DATA", Left$(updatedValue, 255))
							End If
						End If
					Else
						' No stored row, so fall through and insert a new one.
						addValue = False
					End If
				End Using
			End Using
		End If

		'Process updating of report 'fields'
		If Not addValue Then
			i = FVShort(drReportDetail, "DecimalPlaces")
			If i = 0 Then
				tmpValue = Left$(FieldValue, 255)
			ElseIf IsNumeric(FieldValue) Or IsNumeric(SwitchNumericFormat(FieldValue)) Then
				Dim d As Double = GetAnyNumber(FieldValue)
				tmpValue = Left$(Replace$(Format(d, "#0." & StrDup(i, "0")), ",", "."), 255)
			Else
				tmpValue = Left$(FieldValue, 255)
			End If

			'Replace details
			InsertValues(dbWriteReport, tmpValue, CDbl(drReportDetail("x")), CDbl(drReportDetail("y")), drReportDetail("fontName").ToString, CInt(drReportDetail("fontSize")), drReportDetail("fontBold").ToString, If(forcePage = -1, CInt(drReportDetail("PageNumber")), forcePage), drReportDetail("fontJustify").ToString, fieldname, "-1")
		End If

		Return String.Empty
	End Function

#End Region

#Region "InsertFullValuePageCompare"

	''' <summary>
	''' Compare 1 keeps the larger number and 2 the smaller; 0, or no stored row, inserts instead.
	''' With another value and numeric inputs, updatedValue stays "" and that empty text is written.
	''' The error message here has no trailing newline.
	''' </summary>
	Public Function InsertFullValuePageCompare(ByRef dbWriteReport As DBOLE, ByRef fieldname As String, ByRef FieldValue As String, ByRef Compare As Short, ByRef forcePage As Integer) As String
		Dim updatedValue As String = ""
		If String.IsNullOrWhiteSpace(FieldValue) Then Return ""

		Dim drReportDetail As DataRow = reportDetails.Rows.Find(fieldname)
		If drReportDetail Is Nothing Then Return Lt("FieldName=") & fieldname & " " & Lt("not found in") & " " & reportName & " " & Lt("report")

		If Compare <> 0 Then

			Dim rec As New OleDbCommand
			rec.Connection = dbWriteReport.connection
			' With forcePage -1 there is no page filter, so stored rows on any page match.
			rec.CommandText = "SELECT pageNumber, xCor, yCor, data FROM " & writeTable & " WHERE Description='" & Replace(fieldname, "'", "''") & "'" & If(forcePage <> -1, " AND PageNumber=" & forcePage, "")
			Using reader As OleDbDataReader = rec.ExecuteReader

				If reader.HasRows Then
					Dim tmpValue As String
					If IsNumeric(FieldValue) Then
						tmpValue = GetAnyNumber(FieldValue)
					ElseIf IsNumeric(SwitchNumericFormat(FieldValue)) Then
						tmpValue = GetAnyNumber(SwitchNumericFormat(FieldValue))
					Else
						tmpValue = FieldValue
					End If

					' Example for Compare 2: stored 8 and new 5 gives 5; stored 3 and new 5 gives
					' 3.
					If IsNumeric(FVS(reader, "DATA")) And IsNumeric(tmpValue) Then
						If Compare = 1 Then
							If GetAnyNumber(FVS(reader, "DATA")) > GetAnyNumber(tmpValue) Then
								updatedValue = GetAnyNumber(FVS(reader, "DATA"))
							Else
								updatedValue = GetAnyNumber(tmpValue)
							End If
						ElseIf Compare = 2 Then
							If GetAnyNumber(FVS(reader, "DATA")) > GetAnyNumber(tmpValue) Then
								updatedValue = GetAnyNumber(FieldValue)
							Else
								updatedValue = GetAnyNumber(FVS(reader, "DATA"))
							End If
						End If
					ElseIf IsNumeric(SwitchNumericFormat(FVS(reader, "DATA"))) And IsNumeric(tmpValue) Then
						If Compare = 1 Then
							If GetAnyNumber(FVS(reader, "DATA")) > GetAnyNumber(tmpValue) Then
								updatedValue = GetAnyNumber(SwitchNumericFormat(FVS(reader, "DATA")))
							Else
								updatedValue = GetAnyNumber(tmpValue)
							End If
						ElseIf Compare = 2 Then
							If GetAnyNumber(FVS(reader, "DATA")) > GetAnyNumber(tmpValue) Then
								updatedValue = GetAnyNumber(tmpValue)
							Else
								updatedValue = GetAnyNumber(SwitchNumericFormat(FVS(reader, "DATA")))
							End If
						End If
					Else
						updatedValue = tmpValue
					End If

					Dim DecimalPlaces As Short = CShort(drReportDetail("DecimalPlaces").ToString)
					If DecimalPlaces = 0 Then
						' These updates filter only on Description, so all rows for the field on
						' every page get the value.
						dbWriteReport.Execute("update " & writeTable & " set DATA='" & Replace(LimitString(updatedValue, 255), "'", "''") & "' where Description='" & Replace(fieldname, "'", "''") & "'")
					Else
						If (IsNumeric(FVS(reader, "DATA")) Or IsNumeric(SwitchNumericFormat(FVS(reader, "DATA")))) Then
							Dim d As Double = GetAnyNumber(updatedValue)
							' This path always writes two decimals whatever DecimalPlaces is, e.g.
							' 7 becomes "7.00".
							dbWriteReport.Execute("update " & writeTable & " set DATA='" & CDbl(updatedValue).ToString("####0.00") & "' where Description='" & Replace(fieldname, "'", "''") & "'")
						Else
							dbWriteReport.Execute("update " & writeTable & " set DATA='" & Replace(Left(updatedValue, 255), "'", "''") & "' where Description='" & Replace(fieldname, "'", "''") & "'")
						End If
					End If

				Else
					' Compare is ByRef, so resetting it both routes to the insert below and
					' changes the caller's variable.
					Compare = 0
				End If
			End Using
		End If

		If Compare = 0 Then
			Dim rec As New OleDbCommand
			rec.Connection = dbWriteReport.connection
			rec.CommandText = "SELECT DATA, xCor, yCor, fontName, fontsize, fontBold, fontJustify, PageNumber, Description FROM " & writeTable
			Using reader = rec.ExecuteReader

				' The insert only happens when the write table already holds at least one row; on
				' an empty table nothing is added.
				If reader.HasRows Then
					Dim DecimalPlaces As Short = CShort(drReportDetail("DecimalPlaces").ToString)
					Dim tmpValue As String
					If DecimalPlaces = 0 Then
						tmpValue = Left$(FieldValue, 255)
					Else
						If IsNumeric(FieldValue) Or IsNumeric(SwitchNumericFormat(FieldValue)) Then
							Dim d As Double = GetAnyNumber(FieldValue)
							tmpValue = Left(Replace(Format(d, "#0." & StrDup(DecimalPlaces, "0")), ",", "."), 255)
						Else
							tmpValue = Left(FieldValue, 255)
						End If
					End If

					'add the value
					InsertValues(dbWriteReport, tmpValue, CDbl(drReportDetail("x").ToString), CDbl(drReportDetail("y").ToString), drReportDetail("fontName").ToString, CInt(drReportDetail("fontSize").ToString), drReportDetail("fontBold").ToString, If(forcePage = -1, CInt(drReportDetail("PageNumber").ToString), forcePage), drReportDetail("fontJustify").ToString, fieldname, "-1")
				End If
			End Using
		End If

		Return ""
	End Function

#End Region

#Region "InsertValue"

	''' <summary>
	''' Shorthand that always uses the layout's page number.
	''' </summary>
	Public Function InsertValue(ByRef dbWriteReport As DBOLE, ByRef fieldname As String, ByRef FieldValue As String, Optional ByRef addValue As Boolean = False) As String
		Return InsertFullValuePage(dbWriteReport, fieldname, FieldValue, addValue, -1)
	End Function

#End Region

#Region "UpdateValue"

	''' <summary>
	''' OleDb binds parameters by position, not name, so the Add order must match the order of the ?
	''' slots in the SQL.
	''' </summary>
	Private Sub UpdateValue(ByRef db As DBOLE, ByRef reader As OleDbDataReader, fieldOrdinal As String, fieldValue As Object)
		Dim cmd As String = "UPDATE " & writeTable & " SET " & fieldOrdinal & "=@Val1 WHERE pageNumber=@Val2 AND xCor=@Val3 AND yCor=@Val4"
		Using insRecord As OleDbCommand = New OleDbCommand(cmd, db.connection)
			insRecord.Parameters.Clear()
			insRecord.Parameters.AddWithValue("@Val1", fieldValue)
			insRecord.Parameters.AddWithValue("@Val2", reader.GetValue(reader.GetOrdinal("pageNumber")))
			insRecord.Parameters.AddWithValue("@Val3", reader.GetValue(reader.GetOrdinal("xCor")))
			insRecord.Parameters.AddWithValue("@Val4", reader.GetValue(reader.GetOrdinal("yCor")))
			insRecord.ExecuteNonQuery()
		End Using
	End Sub


	''' <summary>
	''' The first value placed at a page and position wins; later values for the same spot are
	''' dropped silently.
	''' </summary>
	Private Sub InsertValues(ByRef db As DBOLE, Data As String, xCor As Double, yCor As Double, fontName As String, fontSize As Integer, fontBold As String, pageNumber As Integer, fontJustify As String, Description As String, printField As String)
		Dim cmd As String = "SELECT data FROM " & writeTable & " WHERE xCor=@xCor and yCor=@yCor and pageNumber=@pageNumber"
		Using rec As New OleDbCommand(cmd, db.connection)
			rec.Parameters.Clear()
			rec.Parameters.AddWithValue("@xCor", xCor)
			rec.Parameters.AddWithValue("@yCor", yCor)
			rec.Parameters.AddWithValue("@pageNumber", pageNumber)
			Using reader As OleDbDataReader = rec.ExecuteReader
				If reader.Read Then ' Duplicate record, don't insert another one.
					Exit Sub
				End If
			End Using
		End Using

		cmd = "INSERT INTO " & writeTable & " (Data,  xCor,  yCor,  fontName,  fontSize,  fontBold,  pageNumber,  fontJustify,  Description,  printField) VALUES (@Data, @xCor, @yCor, @fontName, @fontSize, @fontBold, @pageNumber, @fontJustify, @Description, @printField)"
		Using insRecord As OleDbCommand = New OleDbCommand(cmd, db.connection)
			insRecord.Parameters.Clear()
			insRecord.Parameters.AddWithValue("@Data", Data)
			insRecord.Parameters.AddWithValue("@xCor", xCor)
			insRecord.Parameters.AddWithValue("@yCor", yCor)
			insRecord.Parameters.AddWithValue("@fontName", fontName)
			insRecord.Parameters.AddWithValue("@fontSize", fontSize)
			insRecord.Parameters.AddWithValue("@fontBold", fontBold)
			insRecord.Parameters.AddWithValue("@pageNumber", pageNumber)
			insRecord.Parameters.AddWithValue("@fontJustify", fontJustify)
			insRecord.Parameters.AddWithValue("@Description", Description)
			insRecord.Parameters.AddWithValue("@printField", printField)
			insRecord.ExecuteNonQuery()
		End Using
	End Sub


	''' <summary>
	''' Writes one row per layout entry, taking the text from the layout column named by valueField,
	''' with an empty Description so the rows are not tied to any field.
	''' </summary>
	Public Sub PrintAllDefault(ByRef dbWriteReport As DBOLE, ByRef valueField As String)
		Dim DecimalPlaces As Short
		Dim rec As New OleDbCommand
		rec.Connection = dbWriteReport.connection
		rec.CommandText = writeTable
		Using reader As OleDbDataReader = rec.ExecuteReader

			For Each drReportDetail As DataRow In reportDetails.Rows

				DecimalPlaces = CShort(drReportDetail("DecimalPlaces"))
				Dim tmpValue As String
				If DecimalPlaces = 0 Then
					tmpValue = Left$(drReportDetail(valueField).ToString, 255)
				ElseIf IsNumeric(drReportDetail(valueField)) Then
					' "#." has no leading digit, so with 2 places 0.5 formats as ".50".
					tmpValue = Left$(Format(CDbl(drReportDetail(valueField).ToString), "#." & StrDup(DecimalPlaces, "0")), 255)
				Else
					tmpValue = Left$(drReportDetail(valueField).ToString & Format("1", "#." & StrDup(DecimalPlaces, "0")), 255)
				End If

				'add the value
				InsertValues(dbWriteReport, tmpValue, CDbl(drReportDetail("x").ToString), CDbl(drReportDetail("y").ToString), drReportDetail("fontName").ToString, CInt(drReportDetail("fontSize").ToString), drReportDetail("fontBold").ToString, CInt(drReportDetail("PageNumber").ToString), drReportDetail("fontJustify").ToString, "", "-1")

			Next
		End Using
	End Sub


#End Region

#Region "IDisposable Support"

	Private disposedValue As Boolean = False ' To detect redundant calls

	''' <summary>
	''' disposedValue makes repeated Dispose calls call Close only once.
	''' </summary>
	Protected Overridable Sub Dispose(disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
				Me.Close()
			End If
			Me.disposedValue = True
		End If
	End Sub

	' This code added by Visual Basic to correctly implement the disposable pattern.
	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Dispose(True)
		' Dispose(True) has already released reportDetails, so no finalizer work is left.
		GC.SuppressFinalize(Me)
	End Sub

#End Region

End Class
