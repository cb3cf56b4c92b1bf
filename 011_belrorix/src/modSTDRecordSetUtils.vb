' Reads single column values from OleDb data readers and DataRows and converts them to String,
' Double, Single, Integer, Short, Long, DateTime or Boolean, turning failures into a neutral
' default instead of an exception. Every reader overload goes through FV, which catches lookup and
' read errors and returns Nothing. The typed wrappers then map Nothing to "", 0, False or a
' tick-zero DateTime, and most pass the value's ToString text to GetAny helpers for parsing.
' DataRow overloads test IsNull first and catch their own exceptions. Callers cannot tell a
' missing column, a null and an unparseable value apart from a genuine zero or empty value.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports belrorix.modStandardFileUtils

Module modSTDRecordSetUtils
    ''' <summary>
    ''' GetOrdinal throws for an unknown column name, and the catch turns that into Nothing. A
    ''' database null comes back as DBNull.Value, not Nothing, so the wrappers below see its empty
    ''' ToString text rather than taking their Nothing branch.
    ''' </summary>
    Function FV(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Object
        Try
            Return reader.GetValue(reader.GetOrdinal(fieldOrdinal))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' An out-of-range index or a read on a closed reader is caught and becomes Nothing.
    ''' </summary>
    Function FV(ByRef reader As OleDbDataReader, fieldIndex As Integer) As Object
        Try
            Return reader.GetValue(fieldIndex)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A missing column and a DBNull column both end up as "": the first through the Nothing
    ''' branch, the second through DBNull's empty ToString.
    ''' </summary>
    Function FVS(ByRef reader As OleDbDataReader, fieldOrdinal As String) As String
        Dim val As Object = FV(reader, fieldOrdinal)
        If (val Is Nothing) Then
            Return ""
        Else
            Return val.ToString
        End If

    End Function
    Function FVS(ByRef reader As OleDbDataReader, fieldIndex As Integer) As String
        Dim val As Object = FV(reader, fieldIndex)
        If (val Is Nothing) Then
            Return ""
        Else
            Return val.ToString
        End If

    End Function
    ''' <summary>
    ''' IsNull throws for an unknown column name, so the catch also covers a misspelt column and
    ''' returns "".
    ''' </summary>
    Function FVS(ByRef dr As DataRow, fieldOrdinal As String) As String
        Try
            If dr.IsNull(fieldOrdinal) Then Return ""
            Return dr(fieldOrdinal).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Function FVS(ByRef dr As DataRow, fieldIndex As Integer) As String
        Try
            If dr.IsNull(fieldIndex) Then Return ""
            Return dr(fieldIndex).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The Nothing branch is taken only when FV failed. A DBNull value still reaches GetAnyNumber,
    ''' as "".
    ''' </summary>
    Function FVD(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Double
        Dim val As Object = FV(reader, fieldOrdinal)
        If (val Is Nothing) Then
            Return 0
        Else
            Return GetAnyNumber(val.ToString)
        End If
    End Function
    ''' <summary>
    ''' A null column, an unknown column and an exception from GetAnyNumber all fall through to the
    ''' final 0.
    ''' </summary>
    Function FVD(ByRef dr As DataRow, fieldOrdinal As String) As Double
        Try
            If Not dr.IsNull(fieldOrdinal) Then
                Return GetAnyNumber(dr(fieldOrdinal).ToString)
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function
    Function FVD(ByRef dr As DataRow, fieldIndex As Integer) As Double
        Try
            If Not dr.IsNull(fieldIndex) Then
                Return GetAnyNumber(dr(fieldIndex).ToString)
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function


    Function FVSingle(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Single
        Dim val As Object = FV(reader, fieldOrdinal)
        If (val Is Nothing) Then
            Return 0
        Else
            Return GetAnySingle(val.ToString)
        End If
    End Function
    Function FVSingle(ByRef dr As DataRow, fieldOrdinal As String) As Single
        Try
            If Not dr.IsNull(fieldOrdinal) Then
                Return GetAnySingle(dr(fieldOrdinal).ToString)
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' There is no IsNull test here. DBNull text "" makes Convert.ToInt32 throw, so the result is
    ''' 0. "12.5" and values above Int32 range such as "3000000000" also throw and return 0.
    ''' </summary>
    Function FVI(ByRef row As DataRow, colNumber As Integer) As Integer
        Try
            Return Convert.ToInt32(row(colNumber).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The TryParse result is ignored because a failed parse sets ret_val to 0. For example, "42"
    ''' gives 42 and "12.5" gives 0.
    ''' </summary>
    Function FVI(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Integer
        Dim val As Object = FV(reader, fieldOrdinal)
        Dim ret_val As Integer
        If (val IsNot Nothing) Then
            Integer.TryParse(val.ToString, ret_val)
        End If
        Return ret_val
    End Function
    Function FVI(ByRef reader As OleDbDataReader, fieldIndex As Integer) As Integer
        Dim val As Object = FV(reader, fieldIndex)
        Dim ret_val As Integer
        If (val IsNot Nothing) Then
            Integer.TryParse(val.ToString, ret_val)
        End If
        Return ret_val
    End Function
    ''' <summary>
    ''' TryParse with default settings accepts leading and trailing spaces, so " 7 " gives 7.
    ''' Decimals and out-of-range text give 0.
    ''' </summary>
    Function FVI(ByRef dr As DataRow, fieldOrdinal As String) As Integer
        Try
            If dr.IsNull(fieldOrdinal) Then
                Return 0
            End If
            Dim result As Integer
            If (Integer.TryParse(dr(fieldOrdinal).ToString, result)) Then
                Return result
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

    Function FVShort(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Short
        Dim val As Object = FV(reader, fieldOrdinal)
        If (val Is Nothing) Then
            Return 0
        Else
            Return GetAnyShort(val.ToString)
        End If
    End Function
    ''' <summary>
    ''' Only text within Short range parses. "40000" fails and returns 0.
    ''' </summary>
    Function FVShort(ByRef dr As DataRow, fieldOrdinal As String) As Short
        Try
            If dr.IsNull(fieldOrdinal) Then
                Return 0
            End If
            Dim result As Short
            If (Short.TryParse(dr(fieldOrdinal).ToString, result)) Then
                Return result
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Nothing, DBNull (text "") and text outside Long range all leave ret_val at 0.
    ''' </summary>
    Function FVL(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Long
        Dim val As Object = FV(reader, fieldOrdinal)
        Dim ret_val As Long
        If (val IsNot Nothing) Then
            Long.TryParse(val.ToString, ret_val)
        End If
        Return ret_val
    End Function

    ''' <summary>
    ''' DateTime(0) equals DateTime.MinValue and is the "no date" result. TryParse uses the current
    ''' culture, so the same text can parse differently on machines with different regional
    ''' settings.
    ''' </summary>
    Function FVDate(ByRef reader As OleDbDataReader, fieldOrdinal As String) As System.DateTime
        Dim val As Object = FV(reader, fieldOrdinal)
        Dim ret_val As DateTime = New DateTime(0)
        If (val IsNot Nothing) Then
            If (DateTime.TryParse(val.ToString, ret_val)) Then
                Return ret_val
            End If
        End If
        Return New DateTime(0)
    End Function

    ''' <summary>
    ''' Only a failed read gives False directly. Every other value, including DBNull's "", is
    ''' interpreted by GetAnyBoolean.
    ''' </summary>
    Function FVB(ByRef reader As OleDbDataReader, fieldOrdinal As String) As Boolean
        Dim val As Object = FV(reader, fieldOrdinal)
        If (val IsNot Nothing) Then
            Return GetAnyBoolean(val.ToString)
        Else
            Return False
        End If
    End Function
    Function FVB(ByRef reader As OleDbDataReader, fieldIndex As Integer) As Boolean
        Dim val As Object = FV(reader, fieldIndex)
        If (val IsNot Nothing) Then
            Return GetAnyBoolean(val.ToString)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' A null column, an unknown column and a GetAnyBoolean exception all return False.
    ''' </summary>
    Function FVB(ByRef dr As DataRow, fieldOrdinal As String) As Boolean
        Try
            If dr.IsNull(fieldOrdinal) Then
                Return False
            End If
            Return GetAnyBoolean(dr(fieldOrdinal).ToString)
        Catch ex As Exception

        End Try
        Return False
    End Function
End Module
