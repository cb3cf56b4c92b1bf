' Describes one column by field name, size and .NET type, with one predicate per type so callers
' can branch on a column's type without comparing Type objects themselves. Equals matches a column
' against a bare field-name string. Because Option Compare Text is set, that string comparison
' ignores case.
Option Compare Text

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports AddressMiner.StringHandler
Imports AddressMiner


Public Class ColumnData


    Public Property FieldName As String
    Public Property Size As Integer
    Public Property Type As System.Type


    Public Sub New(FieldName As String, Size As Integer, type As System.Type)
        _FieldName = FieldName
        _Size = Size
        _Type = type
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean
        Try
            ' CStr works for strings and other convertible values, so a column equals "fieldname"
            ' in any letter case. When obj cannot be converted, such as another ColumnData, CStr
            ' throws and the comparison falls back to reference equality.
            Return CStr(obj) = FieldName
        Catch ex As Exception
            Return MyBase.Equals(obj)

        End Try
    End Function

    Public Function IsString() As Boolean
        ' Each predicate is an exact type match, so a Nullable or derived type makes all of them
        ' return False.
        Return Type = GetType(String)
    End Function

    Public Function IsInt32() As Boolean
        Return Type = GetType(Integer)
    End Function
     Public Function IsInt16() As Boolean
        Return Type = GetType(Int16)
    End Function

     Public Function IsInt64() As Boolean
        Return Type = GetType(Int64)
    End Function

    Public Function IsBoolean() As Boolean
        Return Type = GetType(Boolean)
    End Function

    Public Function IsDecimal() As Boolean
        Return Type = GetType(Decimal)
    End Function
    Public Function IsDouble() As Boolean
        Return Type = GetType(Double)
    End Function
    Public Function IsSingle() As Boolean
        Return Type = GetType(Single)
    End Function

    Public Function IsByteArray() As Boolean
        Return Type = GetType(Byte())
    End Function

    Public Function IsDateTime() As Boolean
        Return Type = GetType(DateTime)
    End Function

    Public Function IsGuid() As Boolean
        Return Type = GetType(Guid)
    End Function

    Public Function IsByte() As Boolean
        Return Type = GetType(Byte)
    End Function

    Public Function IsObject() As Boolean
        Return Type = GetType(Object)
    End Function

End Class
