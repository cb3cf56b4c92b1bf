''' <summary>
''' Describes one column by its field name, size and .NET type, lets a column be matched directly
''' against a field-name string through Equals, and offers one predicate per supported type so
''' callers can test the column's type.
''' </summary>
Public Class ColumnData
  Public Property FieldName As String
  Public Property Size As Integer
  Public Property Type As Type
  Sub New(FieldName As String, Size As Integer, type As Type)
    Me.FieldName = FieldName
    Me.Size = Size
    Me.Type = type
  End Sub
  Public Overrides Function Equals(obj As Object) As Boolean
    Try
      ' Any value CStr can convert is compared as text, so a column named "5" equals the integer
      ' 5; comparison uses VB string equality.
      Dim s As String = CStr(obj)
      Return (s = Me.FieldName)
    Catch ex As Exception
      ' Objects CStr cannot convert, such as another ColumnData, throw and fall back to reference
      ' equality.
      Return MyBase.Equals(obj)
    End Try
  End Function
  Public Function IsString() As Boolean
    ' Each predicate is an exact Type match, so a nullable or derived type matches none of them.
    Return Type = GetType(String)
  End Function
  Public Function IsInt32() As Boolean
    Return Type = GetType(Integer)
  End Function
  Public Function IsInt16() As Boolean
    Return Type = GetType(Short)
  End Function
  Public Function IsInt64() As Boolean
    Return Type = GetType(Long)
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
    Return Type = GetType(Date)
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
