' Reads single fields from an OleDbDataReader or a DataRow and converts them to String, Double,
' Single, Integer, Short, Long, Date or Boolean without throwing. Every reader-based converter
' goes through FV, turns the value into text with ToString and then parses that text. Lookup, null
' and parse failures all become a default: "" for strings, or zero, False or the default Date for
' value types. As a result, callers cannot tell a missing column from a stored zero.
#If DEBUG Then
#Else
#If RELEASE Then
#Else
#Const RELEASE = False
#End If
#End If
Imports System.Data.OleDb
Module modSTDRecordSetUtils
    'used to create a recordset field value
    'reader MUST have been opened with sequential access option set
    'there is no way to reset it and to reread the value 
    'in the field
    Public Function FV(ByRef reader As OleDbDataReader, _
                       ByVal fieldOrdinal As String) As Object
        'Return Nothing if there is any problem at all
        Try
            ' GetOrdinal throws when no column has that name, and on a sequential reader GetValue
            ' throws if this column has already been passed; both cases land in the Catch. A
            ' database null comes back as DBNull.Value, not Nothing, so the callers below still
            ' see it as a value.
            Return reader.GetValue(reader.GetOrdinal(fieldOrdinal))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Positional form of FV, where an index past the last column yields Nothing instead of an
    ''' exception.
    ''' </summary>
    Public Function FV(ByRef reader As OleDbDataReader, _
                       ByVal fieldIndex As Integer) As Object
        Try
            Return reader.GetValue(fieldIndex)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    'used to create a recordset field value
    'reader MUST have been opened with sequential access option set
    'there is no way to reset it and to reread the value
    'in the field
    <System.Runtime.CompilerServices.Extension()> Public Function FVS(ByRef reader As _
                OleDbDataReader, _
                       ByVal fieldOrdinal As _
                             String) As String
        Dim value As Object

        value = FV(reader, fieldOrdinal)
        ' DBNull.Value is not Nothing, but its ToString gives "", so null fields and failed reads
        ' both come out as an empty string.
        If value Is Nothing Then Return "" Else Return value.ToString
    End Function

    ''' <summary>
    ''' The Extension attribute lets callers write reader.FVS(1) as well as FVS(reader, 1); both
    ''' forms reach the same code.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Public Function FVS(ByRef reader As _
                          OleDbDataReader, _
                         ByVal fieldIndex As _
                               Integer) As String
        Dim value As Object

        value = FV(reader, fieldIndex)
        If value Is Nothing Then Return "" Else Return value.ToString
    End Function
    'this version is for those times when the recordset is not read sequentially.
    Public Function FVS(ByRef dr As DataRow, _
                        ByVal fieldOrdinal As _
                              String) As String

        Try
            ' IsNull throws for an unknown column name, and indexing throws when the row is
            ' Nothing; the Catch turns both into "".
            If dr.IsNull(fieldOrdinal) Then Return ""
            Return dr(fieldOrdinal).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function FVS(ByRef dr As DataRow, _
                        ByVal fieldIndex As _
                              Integer) As String

        Try
            If dr.IsNull(fieldIndex) Then Return ""
            Return dr(fieldIndex).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function FVD(ByRef reader As _
                               OleDbDataReader, _
                      ByVal fieldOrdinal As String) As Double
        Dim value As Object
        value = FV(reader, fieldOrdinal)
        ' Return Nothing in a Double function returns 0.0, so a failed read and a stored 0 look
        ' the same; a DBNull value is not Nothing here, and its "" text goes on to GetAnyNumber.
        If Not (value Is Nothing) Then _
            Return GetAnyNumber(value.ToString) Else Return Nothing
    End Function

    Public Function FVD(ByRef dr As DataRow, _
                        ByVal fieldOrdinal As _
                              String) As Double
        Try
            ' IsNull is tested first, so only non-null text reaches GetAnyNumber; an unknown
            ' column gives 0.0 through the Catch.
            If Not dr.IsNull(fieldOrdinal) Then _
                Return GetAnyNumber(dr(fieldOrdinal).ToString) Else _
                    Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function FVD(ByRef dr As DataRow, _
                        ByVal fieldIndex As _
                              Integer) As Double
        Try
            If Not dr.IsNull(fieldIndex) Then _
                Return GetAnyNumber(dr(fieldIndex).ToString) Else _
                    Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function FVSingle(ByRef reader As _
                               OleDbDataReader, _
                      ByVal fieldOrdinal As String) As Single
        Dim value As Object
        value = FV(reader, fieldOrdinal)
        If Not (value Is Nothing) Then _
            Return GetAnySingle(value.ToString) Else Return Nothing
    End Function

    Public Function FVSingle(ByRef dr As DataRow, _
                        ByVal fieldOrdinal As _
                              String) As Single
        Try
            If Not dr.IsNull(fieldOrdinal) Then _
                Return GetAnySingle(dr(fieldOrdinal).ToString) Else _
                    Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' A row's field value as text, "" for a null field (USSortVerify reads the PRESORT codes with
    ''' it).
    ''' </summary>
    Public Function EFI(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
        Return value.ToString
    End Function
    Public Function FVI(ByRef row As DataRow, _
                        ByVal colNumber As Integer) As Integer
        Try
            ' Convert.ToInt32 on text is strict: "42" gives 42, but "42.0", "" from a DBNull
            ' field, or "3000000000" throw, and the Catch returns 0.
            Return Convert.ToInt32(row(colNumber).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function FVI(ByRef reader As _
                           OleDbDataReader, _
                    ByVal fieldOrdinal As String) As Integer
        Dim value As Object
        Dim valueInt As Integer
        value = FV(reader, fieldOrdinal)
        If Not (value Is Nothing) Then
            ' Integer.TryParse with its default style accepts surrounding spaces and a sign but no
            ' decimal point or thousands separator. So " -7 " gives -7, while "7.5" or "1,000"
            ' give 0.
            If Integer.TryParse(value.ToString, valueInt) Then
                Return valueInt
            End If
            Return 0
        Else
            Return 0
        End If
    End Function
    Public Function FVI(ByRef reader As _
                           OleDbDataReader, _
                    ByVal fieldIndex As Integer) As Integer
        Dim value As Object
        Dim valueInt As Integer
        value = FV(reader, fieldIndex)
        If Not (value Is Nothing) Then
            If Integer.TryParse(value.ToString, valueInt) Then
                Return valueInt
            End If
            Return 0
        Else
            Return 0
        End If
    End Function

    Public Function FVI(ByRef dr As DataRow, _
                        ByVal fieldOrdinal As String) As Integer
        Dim valueInt As Integer
        Try
            If Not dr.IsNull(fieldOrdinal) Then
                ' IsNull is tested first so DBNull never reaches TryParse; the Catch covers only
                ' an unknown column name or a Nothing row.
                If Integer.TryParse(dr(fieldOrdinal).ToString, valueInt) Then
                    Return valueInt
                End If
                Return 0
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function FVShort(ByRef reader As _
                           OleDbDataReader, _
                    ByVal fieldOrdinal As String) As Short
        Dim value As Object
        value = FV(reader, fieldOrdinal)
        ' Reader text goes through GetAnyShort, while the DataRow overload below uses
        ' Short.TryParse, so the two can treat the same text differently.
        If value Is Nothing Then
            Return 0
        End If
        Return GetAnyShort(value.ToString)
    End Function

    Public Function FVShort(ByRef dr As DataRow, _
                        ByVal fieldOrdinal As String) As Short
        Dim valueShort As Short
        Try
            If Not dr.IsNull(fieldOrdinal) Then
                ' Short.TryParse rejects values outside -32768 to 32767, so "40000" returns 0
                ' instead of overflowing.
                If Short.TryParse(dr(fieldOrdinal).ToString, valueShort) Then
                    Return valueShort
                End If
                Return 0
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


    Public Function FVL(ByRef reader As _
                            OleDbDataReader, _
                     ByVal fieldOrdinal As String) As Long
        Dim value As Object
        Dim valueInt As Long

        value = FV(reader, fieldOrdinal)
        If Not (value Is Nothing) Then
            ' Same rules as FVI but with the Int64 range, so "3000000000" parses here where FVI
            ' returns 0.
            If Long.TryParse(value.ToString, valueInt) Then
                Return valueInt
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    Public Function FVDate(ByRef reader As _
                               OleDbDataReader, _
                      ByVal fieldOrdinal As String) As Date
        Dim value As Object
        Dim valueDate As Date
        value = FV(reader, fieldOrdinal)
        If Not (value Is Nothing) Then
            ' The value round-trips through text in the current culture, which drops fractional
            ' seconds. On failure, Return Nothing yields the default Date, midnight on 1 January
            ' 0001, equal to Date.MinValue.
            If Date.TryParse(value.ToString, valueDate) Then
                Return valueDate
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Public Function FVB(ByRef reader As _
                           OleDbDataReader, _
                    ByVal fieldOrdinal As String) As Boolean
        Dim value As Object

        value = FV(reader, fieldOrdinal)
        ' Return 0 in a Boolean function converts to False, so a missing column or failed read
        ' gives False.
        If Not (value Is Nothing) Then _
        Return GetAnyBoolean(value.ToString) Else Return 0
    End Function
    Public Function FVB(ByRef reader As _
                           OleDbDataReader, _
                    ByVal fieldIndex As Integer) As Boolean
        Dim value As Object
        value = FV(reader, fieldIndex)
        If Not (value Is Nothing) Then _
        Return GetAnyBoolean(value.ToString) Else Return 0
    End Function

    Public Function FVB(ByRef dr As DataRow, _
                       ByVal fieldOrdinal As _
                             String) As Boolean
        Try
            ' The empty Catch falls through to the final Return 0, so an unknown column also gives
            ' False.
            If dr.IsNull(fieldOrdinal) Then Return 0
            Return GetAnyBoolean(dr(fieldOrdinal).ToString)
        Catch ex As Exception
        End Try
        Return 0
    End Function

End Module
#Const RELEASE = True
