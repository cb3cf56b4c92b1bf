''' <summary>
''' Reads typed column values, looked up by column name, from an OleDbDataReader's current row or
''' from a DataRow. Each reader overload goes through FV, which turns a failed lookup or read into
''' Nothing. The typed wrappers then parse the value's text with TryParse and fall back to an empty
''' string, 0, False or a default Date. The DataRow overloads check IsNull first instead of catching
''' errors. The caller must already have advanced the reader onto a row.
''' </summary>
Module modSTDRecordSetUtilsOLE

#Region "getting values (OLE)"

	''' <summary>
	''' The parameter holds a column name, not an ordinal; an unknown name or a failed read is
	''' caught and yields Nothing, while a database null comes back as DBNull.Value.
	''' </summary>
	Function FV(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Object

		Try
			Return reader.GetValue(reader.GetOrdinal(fieldOrdinal))

		Catch ex As Exception
			Return Nothing
		End Try

	End Function

	<Runtime.CompilerServices.Extension>
	Function FVS(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As String

		Dim val As Object = FV(reader, fieldOrdinal)

		' DBNull passes this check, but its ToString is empty, so a null column also returns "".
		If val Is Nothing Then Return ""

		Return val.ToString

	End Function

	<Runtime.CompilerServices.Extension>
	Function FVS(ByRef dr As DataRow, ByVal fieldOrdinal As String) As String

		' Unlike the reader overloads, a name missing from the row's table is not caught here and
		' raises an exception.
		If dr.IsNull(fieldOrdinal) Then

			Return String.Empty

		Else

			Return dr(fieldOrdinal).ToString

		End If

	End Function

	Function FVS(ByRef dr As DataRow, ByVal fieldIndex As Integer) As String

		If dr.IsNull(fieldIndex) Then

			Return String.Empty

		Else

			Return dr(fieldIndex).ToString

		End If

	End Function

	Function FVD(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Double

		Dim val As Object = FV(reader, fieldOrdinal)
		Dim doubleValue As Double

		If val Is Nothing Then Return 0

		' Parsing uses the current culture, so "3.5" gives 3.5 where the decimal separator is a
		' period but fails elsewhere; any failure, including DBNull, returns 0.
		If Double.TryParse(val.ToString, doubleValue) Then

			Return doubleValue

		Else

			Return 0

		End If

	End Function

	Function FVD(ByRef dr As DataRow, ByVal fieldOrdinal As String) As Double

		Dim doubleValue As Double

		If Not dr.IsNull(fieldOrdinal) AndAlso Double.TryParse(dr(fieldOrdinal).ToString, doubleValue) Then

			Return doubleValue

		Else

			Return 0

		End If

	End Function

	Function FVDec(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Decimal

		Dim val As Object = FV(reader, fieldOrdinal)
		Dim decValue As Decimal

		If val IsNot Nothing AndAlso Decimal.TryParse(val.ToString, decValue) Then

			Return decValue

		Else

			Return Decimal.Zero

		End If

	End Function

	<Runtime.CompilerServices.Extension>
	Function FVI(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Integer

		Dim val As Object = FV(reader, fieldOrdinal)
		Dim ival As Integer

		If val Is Nothing Then Return 0

		' Text such as "12.0", or a number above Int32.MaxValue, fails to parse and returns 0
		' rather than rounding or throwing.
		If Int32.TryParse(val.ToString, ival) Then

			Return ival

		Else

			Return 0

		End If

	End Function

	<Runtime.CompilerServices.Extension>
	Function FVI(ByRef dr As DataRow, ByVal fieldOrdinal As String) As Integer

		If dr.IsNull(fieldOrdinal) Then Return 0

		Dim ival As Integer

		If Int32.TryParse(dr(fieldOrdinal).ToString, ival) Then

			Return ival

		Else

			Return 0

		End If

	End Function

	Function FVL(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Long

		Dim val As Object = FV(reader, fieldOrdinal)
		Dim ival As Long

		If val Is Nothing Then Return 0

		If Long.TryParse(val.ToString, ival) Then

			Return ival

		Else

			Return 0

		End If

	End Function

	Function FVDate(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Date

		Dim val As Object = FV(reader, fieldOrdinal)
		Dim ival As Date = New Date

		If val IsNot Nothing AndAlso Date.TryParse(val.ToString, ival) Then

			Return ival

		Else

			' New Date equals Date.MinValue, which is the result for a missing, null or
			' unparseable value.
			Return New Date

		End If

	End Function

	Function FVB(ByRef reader As OleDb.OleDbDataReader, ByVal fieldOrdinal As String) As Boolean

		Dim val As Object = FV(reader, fieldOrdinal)
		Dim boolValue As Boolean

		' Boolean.TryParse accepts only "True" or "False" in any case, so a numeric value such as
		' 1 or -1 returns False.
		If val IsNot Nothing AndAlso Boolean.TryParse(val.ToString, boolValue) Then

			Return boolValue

		Else

			Return False

		End If

	End Function

	Function FVB(ByRef dr As DataRow, ByVal fieldOrdinal As String) As Boolean

		If dr.IsNull(fieldOrdinal) Then Return False

		Dim boolValue As Boolean

		If Boolean.TryParse(dr(fieldOrdinal).ToString, boolValue) Then

			Return boolValue

		Else

			Return False

		End If

	End Function

#End Region


End Module
