' Stand-in for System.Data.OleDb.OleDbDataReader: reads the rows of an SQLite statement
' (Mono.Data.Sqlite) and gives each column the .NET type that Jet gives its declared type
' (LONG/INTEGER/COUNTER as Int32, SHORT as Int16, SINGLE as Single, YESNO as Boolean ...).
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbDataReader
#Else
    Public NotInheritable Class OleDbDataReader
#End If
        Inherits DbDataReader

        Private ReadOnly _inner As SqliteDataReader
        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _closeConnection As OleDbConnection
        Private ReadOnly _schemaOnly As Boolean
        Private _types As Type()
        Private _closed As Boolean
        ''' <summary>CommandBehavior.KeyInfo was asked for.</summary>
        Friend KeyInfo As Boolean

        Friend Sub New(inner As SqliteDataReader, command As SqliteCommand, closeConnection As OleDbConnection, schemaOnly As Boolean)
            _inner = inner
            _command = command
            _closeConnection = closeConnection
            _schemaOnly = schemaOnly
        End Sub

        Private Function Types() As Type()
            If _types Is Nothing Then
                Dim t(_inner.FieldCount - 1) As Type
                For i As Integer = 0 To t.Length - 1
                    Dim decl As String = ""
                    Try
                        decl = _inner.GetDataTypeName(i)
                    Catch
                    End Try
                    t(i) = JetSql.NetTypeOfDeclared(decl)
                    If t(i) Is Nothing Then
                        ' An expression (Count(*), a sum of whole numbers ...) is a Long in Jet: Int32.
                        t(i) = _inner.GetFieldType(i)
                        If t(i) Is GetType(Long) Then t(i) = GetType(Integer)
                    End If
                Next
                _types = t
            End If
            Return _types
        End Function

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _inner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Not _schemaOnly AndAlso _inner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _inner.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Sub Close()
            If _closed Then Return
            _closed = True
            _inner.Close()
            _command.Dispose()
            If _closeConnection IsNot Nothing Then _closeConnection.Close()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function Read() As Boolean
            If _schemaOnly Then Return False
            Return _inner.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return False
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _inner.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            For i As Integer = 0 To _inner.FieldCount - 1
                If String.Equals(_inner.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return Types()(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return JetSql.OleDbTypeName(GetFieldType(ordinal))
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Dim raw As Object
            If _inner.IsDBNull(ordinal) Then Return DBNull.Value
            Try
                raw = _inner.GetValue(ordinal)
            Catch ex As FormatException
                ' A value that its column's declared type can't hold (SQLite keeps it anyway).
                raw = _inner.GetString(ordinal)
            End Try
            Return JetSql.Coerce(raw, Types()(ordinal))
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return TypeOf GetValue(ordinal) Is DBNull
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return _inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return _inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return New Guid(Convert.ToString(GetValue(ordinal)))
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        ''' <summary>Like OLE DB, GetString takes only text: another type throws InvalidCastException.</summary>
        Public Overrides Function GetString(ordinal As Integer) As String
            Dim v = GetValue(ordinal)
            If TypeOf v Is String Then Return CStr(v)
            If TypeOf v Is DBNull Then Throw New InvalidCastException("Unable to cast object of type 'System.DBNull' to type 'System.String'.")
            Return CType(v, String)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me, False)
        End Function

        Private Function DeclaredNotNull(table As String, column As String) As Boolean
            If table = "" OrElse _command.Connection Is Nothing Then Return False
            Try
                Using cmd As New SqliteCommand("PRAGMA table_info(" & JetSql.Quote(table) & ")", _command.Connection)
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            If Convert.ToString(rd("name")).Equals(column, StringComparison.OrdinalIgnoreCase) Then Return Convert.ToString(rd("notnull")) = "1"
                        End While
                    End Using
                End Using
            Catch ex As SqliteException
            End Try
            Return False
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Dim st As DataTable = _inner.GetSchemaTable()
            If st Is Nothing Then Return Nothing
            Dim t = Types()
            If st.Columns.Contains("DataType") Then
                st.Columns("DataType").ReadOnly = False
                For i As Integer = 0 To Math.Min(st.Rows.Count, t.Length) - 1
                    st.Rows(i)("DataType") = t(i)
                Next
            End If
            If st.Columns.Contains("ColumnSize") Then
                st.Columns("ColumnSize").ReadOnly = False
                For i As Integer = 0 To Math.Min(st.Rows.Count, t.Length) - 1
                    Dim size As Integer = 0
                    Dim decl As String = ""
                    Try
                        decl = _inner.GetDataTypeName(i)
                    Catch
                    End Try
                    JetSql.OleDbTypeOfDeclared(decl, size)
                    If size > 0 Then
                        st.Rows(i)("ColumnSize") = size
                    ElseIf t(i) Is GetType(String) Then
                        st.Rows(i)("ColumnSize") = 536870910
                    End If
                Next
            End If
            If Not KeyInfo AndAlso st.Columns.Contains("IsKey") Then
                ' Without KeyInfo Jet reports no key: a key column is not unique, and it takes Null unless declared NOT NULL.
                For Each c As String In {"IsKey", "IsUnique", "AllowDBNull"}
                    st.Columns(c).ReadOnly = False
                Next
                For Each r As DataRow In st.Rows
                    If Not (TypeOf r("IsKey") Is Boolean AndAlso CBool(r("IsKey"))) Then Continue For
                    r("IsKey") = False
                    r("IsUnique") = False
                    r("AllowDBNull") = Not DeclaredNotNull(Convert.ToString(r("BaseTableName")), Convert.ToString(r("BaseColumnName")))
                Next
            End If
            Return st
        End Function

    End Class

End Namespace
