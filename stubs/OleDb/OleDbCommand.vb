' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter and OleDbParameterCollection.
' The command's Jet SQL is translated by JetSql.vb and run by SQLite (Mono.Data.Sqlite);
' parameters bind by position, as OLE DB binds them ("?" or "@name" placeholders in order).
Imports System.ComponentModel
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbCommand
#Else
    Public NotInheritable Class OleDbCommand
#End If
        Inherits DbCommand
        Implements ICloneable

        Private _text As String = ""
        Private _connection As OleDbConnection
        Private _transaction As OleDbTransaction
        Private ReadOnly _parameters As New OleDbParameterCollection()
        Private _timeout As Integer = 30
        Private _type As CommandType = CommandType.Text

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            _text = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            _text = cmdText
            _connection = connection
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            _text = cmdText
            _connection = connection
            _transaction = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return _timeout
            End Get
            Set(value As Integer)
                _timeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return _type
            End Get
            Set(value As CommandType)
                _type = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
            Set(value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return _transaction
            End Get
            Set(value As OleDbTransaction)
                _transaction = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(value As DbTransaction)
                _transaction = CType(value, OleDbTransaction)
            End Set
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Public Sub ResetCommandTimeout()
            _timeout = 30
        End Sub

        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return CreateParameter()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim c As New OleDbCommand(_text, _connection, _transaction)
            c.CommandType = _type
            c.CommandTimeout = _timeout
            c.UpdatedRowSource = UpdatedRowSource
            For Each p As OleDbParameter In _parameters
                c.Parameters.Add(CType(p.Clone(), OleDbParameter))
            Next
            Return c
        End Function

        ''' <summary>Builds the SQLite statements for this command: one per Jet statement, plus set-up statements.</summary>
        Private Function Prepared() As List(Of SqliteCommand)
            If _connection Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            _connection.EnsureOpen()
            Dim sql As String = _text
            If _type = CommandType.TableDirect OrElse _type = CommandType.StoredProcedure Then
                sql = "SELECT * FROM [" & _text.Trim().Trim("["c, "]"c) & "]"
            End If
            Dim translated = JetSql.Translate(sql, _connection)
            Dim list As New List(Of SqliteCommand)
            Dim tx = If(_transaction, _connection.CurrentTransaction)
            For Each st As JetStatement In translated
                Dim cmd As New SqliteCommand(st.Sql, _connection.Inner)
                If tx IsNot Nothing Then cmd.Transaction = tx.Inner
                cmd.CommandTimeout = _timeout
                For i As Integer = 0 To st.ParameterCount - 1
                    Dim value As Object = DBNull.Value
                    If i < _parameters.Count Then value = _parameters(i).SqliteValue()
                    cmd.Parameters.Add(New SqliteParameter("@p" & (st.FirstParameter + i + 1).ToString(), value))
                Next
                list.Add(cmd)
            Next
            Return list
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Try
                Dim total As Integer = 0
                Dim any As Boolean = False
                For Each cmd As SqliteCommand In Prepared()
                    Using cmd
                        Dim n = cmd.ExecuteNonQuery()
                        If n >= 0 Then total += n : any = True
                    End Using
                Next
                _connection.MarkWritten(_text)
                Return If(any, total, -1)
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message & " (SQL: " & _text & ")", ex)
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using rd = ExecuteReader()
                If rd.Read() AndAlso rd.FieldCount > 0 Then Return rd.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Try
                Dim cmds = Prepared()
                ' Set-up statements (for example the table that SELECT ... INTO fills) run first.
                For i As Integer = 0 To cmds.Count - 2
                    Using cmds(i)
                        cmds(i).ExecuteNonQuery()
                    End Using
                Next
                Dim last = cmds(cmds.Count - 1)
                Dim rd = last.ExecuteReader(behavior And Not CommandBehavior.CloseConnection And Not CommandBehavior.SchemaOnly)
                Return New OleDbDataReader(rd, last, If((behavior And CommandBehavior.CloseConnection) <> 0, _connection, Nothing), (behavior And CommandBehavior.SchemaOnly) <> 0) With {.KeyInfo = (behavior And CommandBehavior.KeyInfo) <> 0}
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message & " (SQL: " & _text & ")", ex)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbParameter
#Else
    Public NotInheritable Class OleDbParameter
#End If
        Inherits DbParameter
        Implements ICloneable

        Private _name As String = ""
        Private _type As OleDbType = OleDbType.VarWChar
        Private _typeSet As Boolean
        Private _value As Object

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            _name = name
            Me.Value = value
        End Sub

        Public Sub New(name As String, dataType As OleDbType)
            _name = name
            OleDbType = dataType
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer, sourceColumn As String)
            Me.New(name, dataType, size)
            Me.SourceColumn = sourceColumn
        End Sub

        Public Property OleDbType As OleDbType
            Get
                Return _type
            End Get
            Set(value As OleDbType)
                _type = value
                _typeSet = True
            End Set
        End Property

        Public Overrides Property DbType As DbType
            Get
                Select Case _type
                    Case OleDbType.Integer : Return DbType.Int32
                    Case OleDbType.SmallInt : Return DbType.Int16
                    Case OleDbType.BigInt : Return DbType.Int64
                    Case OleDbType.Double : Return DbType.Double
                    Case OleDbType.Single : Return DbType.Single
                    Case OleDbType.Boolean : Return DbType.Boolean
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp : Return DbType.DateTime
                    Case OleDbType.Currency, OleDbType.Decimal, OleDbType.Numeric : Return DbType.Decimal
                    Case OleDbType.Binary, OleDbType.VarBinary, OleDbType.LongVarBinary : Return DbType.Binary
                    Case OleDbType.UnsignedTinyInt : Return DbType.Byte
                    Case Else : Return DbType.String
                End Select
            End Get
            Set(value As DbType)
                Select Case value
                    Case DbType.Int32 : _type = OleDbType.Integer
                    Case DbType.Int16 : _type = OleDbType.SmallInt
                    Case DbType.Int64 : _type = OleDbType.BigInt
                    Case DbType.Double : _type = OleDbType.Double
                    Case DbType.Single : _type = OleDbType.Single
                    Case DbType.Boolean : _type = OleDbType.Boolean
                    Case DbType.Date, DbType.DateTime : _type = OleDbType.Date
                    Case DbType.Decimal, DbType.Currency : _type = OleDbType.Decimal
                    Case DbType.Binary : _type = OleDbType.Binary
                    Case DbType.Byte : _type = OleDbType.UnsignedTinyInt
                    Case Else : _type = OleDbType.VarWChar
                End Select
                _typeSet = True
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _type = OleDbType.VarWChar
            _typeSet = False
        End Sub

        Public Sub ResetOleDbType()
            ResetDbType()
        End Sub

        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean

        Public Overrides Property ParameterName As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property

        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Shadows Property Precision As Byte
        Public Shadows Property Scale As Byte

        Public Overrides Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If Not _typeSet AndAlso value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
                    Select Case Type.GetTypeCode(value.GetType())
                        Case TypeCode.Int32 : _type = OleDbType.Integer
                        Case TypeCode.Int16 : _type = OleDbType.SmallInt
                        Case TypeCode.Int64 : _type = OleDbType.BigInt
                        Case TypeCode.Double : _type = OleDbType.Double
                        Case TypeCode.Single : _type = OleDbType.Single
                        Case TypeCode.Boolean : _type = OleDbType.Boolean
                        Case TypeCode.DateTime : _type = OleDbType.Date
                        Case TypeCode.Decimal : _type = OleDbType.Decimal
                        Case TypeCode.Byte : _type = OleDbType.UnsignedTinyInt
                        Case Else
                            If TypeOf value Is Byte() Then _type = OleDbType.Binary Else _type = OleDbType.VarWChar
                    End Select
                End If
            End Set
        End Property

        ''' <summary>The value as SQLite stores it, converted to the parameter's type as OLE DB converts it.</summary>
        Friend Function SqliteValue() As Object
            Dim v As Object = _value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Try
                Select Case _type
                    Case OleDbType.Integer, OleDbType.SmallInt, OleDbType.TinyInt, OleDbType.UnsignedTinyInt, OleDbType.UnsignedSmallInt, OleDbType.UnsignedInt
                        If TypeOf v Is String Then Return Convert.ToInt64(Convert.ToDouble(v))
                        If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
                        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return Convert.ToInt64(v)
                    Case OleDbType.BigInt, OleDbType.UnsignedBigInt
                        If TypeOf v Is String Then Return Convert.ToInt64(v)
                    Case OleDbType.Double, OleDbType.Single, OleDbType.Currency, OleDbType.Decimal, OleDbType.Numeric
                        If TypeOf v Is String Then Return Convert.ToDouble(v)
                        If TypeOf v Is Decimal Then Return Convert.ToDouble(v)
                    Case OleDbType.Boolean
                        Return If(Convert.ToBoolean(v), -1L, 0L)
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp
                        If TypeOf v Is String Then Return JetSql.DateText(Convert.ToDateTime(v))
                    Case OleDbType.VarWChar, OleDbType.VarChar, OleDbType.WChar, OleDbType.Char, OleDbType.LongVarChar, OleDbType.LongVarWChar, OleDbType.BSTR
                        If Not TypeOf v Is String Then Return Convert.ToString(v)
                End Select
            Catch ex As FormatException
                Throw New OleDbException("Data type mismatch in criteria expression.", ex)
            End Try
            If TypeOf v Is DateTime Then Return JetSql.DateText(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
            If TypeOf v Is Decimal Then Return Convert.ToDouble(v)
            If TypeOf v Is Char Then Return v.ToString()
            Return v
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim p As New OleDbParameter(_name, _type, Size, SourceColumn)
            p._typeSet = _typeSet
            p._value = _value
            p.Direction = Direction
            p.IsNullable = IsNullable
            p.SourceVersion = SourceVersion
            p.SourceColumnNullMapping = SourceColumnNullMapping
            Return p
        End Function

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbParameterCollection
#Else
    Public NotInheritable Class OleDbParameterCollection
#End If
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)
        Private ReadOnly _sync As New Object

        Friend Sub New()
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _sync
            End Get
        End Property

        Default Public Shadows Property Item(index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
            Set(value As OleDbParameter)
                _items(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(name As String) As OleDbParameter
            Get
                Dim i = IndexOf(name)
                If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & name & "' is not contained by this OleDbParameterCollection.")
                Return _items(i)
            End Get
            Set(value As OleDbParameter)
                _items(IndexOf(name)) = value
            End Set
        End Property

        Public Overloads Overrides Function Add(value As Object) As Integer
            _items.Add(CType(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            _items.Add(value)
            Return value
        End Function

        Public Overloads Function Add(name As String, dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function

        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function

        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size, sourceColumn))
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Public Overloads Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overloads Sub AddRange(values As OleDbParameter())
            _items.AddRange(values)
        End Sub

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _items.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            For i As Integer = 0 To _items.Count - 1
                If String.Equals(_items(i).ParameterName, parameterName, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            _items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            _items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            _items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return _items(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _items(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

End Namespace
