' Stand-in for ADODB.Connection, Command, Parameter(s), Property/Properties and Error(s) of the COM
' library ADODB. A connection opens the OleDb stand-in (stubs/OleDb, SQLite underneath) with the
' same connection string, so Jet/ACE, text, dBase and Excel sources work as they do there.
Imports System.Data.OleDb

Namespace ADODB

    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
        Public Property Type As DataTypeEnum = DataTypeEnum.adVariant
        Public Property Attributes As Integer
        Friend Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    ''' <summary>A bag of named properties; an unknown name is added on first use, as the providers' dynamic properties are.</summary>
    Public Class Properties
        Implements IEnumerable
        Private ReadOnly _items As New List(Of [Property])
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As [Property]
            Get
                If TypeOf index Is String Then
                    Dim name = CStr(index)
                    For Each p In _items
                        If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                    Next
                    ' An unknown name adds an empty property here, where ADO raises an
                    ' item-not-found error.
                    Dim np As New [Property](name, Nothing)
                    _items.Add(np)
                    Return np
                End If
                Return _items(CInt(index))
            End Get
        End Property
        Friend Function Find(name As String) As [Property]
            Return _items.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Sub Refresh()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class [Error]
        Public Property Description As String
        Public Property Number As Integer
        Public Property Source As String = "Microsoft OLE DB Provider"
        Public Property NativeError As Integer
        Public Property SQLState As String = ""
    End Class

    Public Class Errors
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of [Error])
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As [Error]
            Get
                Return Items(CInt(index))
            End Get
        End Property
        Public Sub Clear()
            Items.Clear()
        End Sub
        Public Sub Refresh()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class Connection
        Implements IDisposable

        Friend Inner As OleDbConnection
        Private _connectionString As String = ""
        Private ReadOnly _errors As New Errors()
        Private ReadOnly _properties As New Properties()
        Private _transaction As OleDbTransaction

        Public Property Mode As ConnectModeEnum = ConnectModeEnum.adModeUnknown
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CommandTimeout As Integer = 30
        Public Property ConnectionTimeout As Integer = 15
        Public Property DefaultDatabase As String = ""
        Public Property IsolationLevel As IsolationLevelEnum = IsolationLevelEnum.adXactReadCommitted
        Public Property Attributes As Integer

        Public Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores the value, unlike ADO, where setting Provider before Open picks the
        ''' provider. A string with no Provider key reports ACE here, where ADO falls back to the
        ''' OLE DB provider for ODBC.
        ''' </summary>
        Public Property Provider As String
            Get
                Dim props = OleDbConnection.ParseConnectionString(_connectionString)
                Return If(props.ContainsKey("provider"), props("provider"), "Microsoft.ACE.OLEDB.12.0")
            End Get
            Set(value As String)
            End Set
        End Property

        ''' <summary>
        ''' This is fixed text, not the version of an installed ADO library.
        ''' </summary>
        Public ReadOnly Property Version As String
            Get
                Return "6.1"
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(Inner IsNot Nothing AndAlso Inner.State = ConnectionState.Open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property Errors As Errors
            Get
                Return _errors
            End Get
        End Property

        Public ReadOnly Property Properties As Properties
            Get
                Return _properties
            End Get
        End Property

        ''' <summary>
        ''' UserID, Password and Options are ignored here; ADO passes the credentials to the
        ''' provider and honours asynchronous options.
        ''' </summary>
        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If Not String.IsNullOrEmpty(ConnectionString) Then _connectionString = ConnectionString
            If State = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim props = OleDbConnection.ParseConnectionString(_connectionString)
            If props.ContainsKey("driver") OrElse props.ContainsKey("dsn") OrElse props.ContainsKey("dbq") Then
                ' ODBC data sources: there is no ODBC driver manager here.
                Throw New NotSupportedException("ODBC data sources are not available: " & _connectionString)
            End If
            _errors.Clear()
            Dim c As New OleDbConnection(_connectionString)
            Try
                c.Open()
            Catch ex As Exception
                _errors.Items.Add(New [Error] With {.Description = ex.Message, .Number = -2147467259})
                c.Dispose()
                Throw New System.Runtime.InteropServices.COMException(ex.Message, -2147467259)
            End Try
            Inner = c
        End Sub

        Public Sub Close()
            If Inner Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Inner.Close()
            Inner.Dispose()
            Inner = Nothing
            _transaction = Nothing
        End Sub

        Friend Sub EnsureOpen()
            If State <> ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Friend Function NewCommand(sql As String) As OleDbCommand
            EnsureOpen()
            Dim cmd As New OleDbCommand(sql, Inner)
            cmd.Transaction = _transaction
            cmd.CommandTimeout = CommandTimeout
            Return cmd
        End Function

        ''' <summary>Runs a statement; a row-returning one gives an open read-only Recordset, any other a closed one.</summary>
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            EnsureOpen()
            Dim sql = CommandText
            If Options <> -1 AndAlso (Options And CommandTypeEnum.adCmdTableDirect) = CommandTypeEnum.adCmdTableDirect Then sql = "SELECT * FROM [" & CommandText.Trim("["c, "]"c) & "]"
            Dim rs As New Recordset()
            If Recordset.ReturnsRows(sql) Then
                rs.Open(sql, Me, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdText)
                RecordsAffected = 0
            Else
                Using cmd = NewCommand(sql)
                    Try
                        RecordsAffected = cmd.ExecuteNonQuery()
                    Catch ex As OleDbException
                        _errors.Items.Add(New [Error] With {.Description = ex.Message, .Number = -2147467259})
                        Throw New System.Runtime.InteropServices.COMException(ex.Message, -2147467259)
                    End Try
                End Using
            End If
            Return rs
        End Function

        ''' <summary>
        ''' Returns 1 at every depth, where ADO returns the nesting level of the new transaction.
        ''' </summary>
        Public Function BeginTrans() As Integer
            EnsureOpen()
            _transaction = Inner.BeginTransaction()
            Return 1
        End Function

        Public Sub CommitTrans()
            If _transaction IsNot Nothing Then _transaction.Commit()
            _transaction = Nothing
        End Sub

        Public Sub RollbackTrans()
            If _transaction IsNot Nothing Then _transaction.Rollback()
            _transaction = Nothing
        End Sub

        ''' <summary>
        ''' Does nothing here; ADO cancels a pending asynchronous Execute or Open.
        ''' </summary>
        Public Sub Cancel()
        End Sub

        ''' <summary>The schema rowset (tables, columns, indexes, primary keys) as a read-only Recordset.</summary>
        Public Function OpenSchema(Schema As SchemaEnum, Optional Restrictions As Object = Nothing, Optional SchemaID As Object = Nothing) As Recordset
            EnsureOpen()
            Dim r As Object() = TryCast(Restrictions, Object())
            Dim guid As Guid
            Select Case Schema
                Case SchemaEnum.adSchemaTables : guid = OleDbSchemaGuid.Tables
                Case SchemaEnum.adSchemaColumns : guid = OleDbSchemaGuid.Columns
                Case SchemaEnum.adSchemaIndexes : guid = OleDbSchemaGuid.Indexes
                Case SchemaEnum.adSchemaPrimaryKeys : guid = OleDbSchemaGuid.Primary_Keys
                Case SchemaEnum.adSchemaViews : guid = OleDbSchemaGuid.Views
                ' Only these five schemas are mapped, and SchemaID is ignored. ADO accepts every
                ' SchemaEnum value the provider supports.
                Case Else : Throw New NotSupportedException("Schema " & Schema.ToString())
            End Select
            Dim dt = Inner.GetOleDbSchemaTable(guid, r)
            Return Recordset.FromTable(dt, Me)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Inner IsNot Nothing Then Close()
        End Sub
    End Class

    Public Class Parameter
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput
        Public Property Size As Integer
        Public Property Value As Object
        Public Property Precision As Byte
        Public Property NumericScale As Byte
        Public Property Attributes As Integer
        Public Sub AppendChunk(data As Object)
            Value = Convert.ToString(Value) & Convert.ToString(data)
        End Sub
    End Class

    Public Class Parameters
        Implements IEnumerable
        Private ReadOnly _items As New List(Of Parameter)
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As Parameter
            Get
                If TypeOf index Is String Then Return _items.First(Function(p) String.Equals(p.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                Return _items(CInt(index))
            End Get
        End Property
        Public Sub Append(obj As Object)
            _items.Add(CType(obj, Parameter))
        End Sub
        Public Sub Delete(index As Object)
            _items.Remove(Item(index))
        End Sub
        ''' <summary>
        ''' Does nothing here, so the collection never fills from the provider's parameter
        ''' information as it does in ADO.
        ''' </summary>
        Public Sub Refresh()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Command
        Private _connection As Connection
        Private ReadOnly _parameters As New Parameters()
        Public Property CommandText As String = ""
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public Property CommandTimeout As Integer = 30
        Public Property Prepared As Boolean
        Public Property Name As String = ""
        Public ReadOnly Property State As Integer
            Get
                Return ObjectStateEnum.adStateClosed
            End Get
        End Property

        ''' <summary>A Connection, or a connection string that opens one.</summary>
        Public Property ActiveConnection As Object
            Get
                Return _connection
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim c As New Connection()
                    c.Open(CStr(value))
                    _connection = c
                Else
                    _connection = CType(value, Connection)
                End If
            End Set
        End Property

        Public ReadOnly Property Parameters As Parameters
            Get
                Return _parameters
            End Get
        End Property

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = DataTypeEnum.adEmpty, Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        Friend Function BuildCommand(values As Object()) As OleDbCommand
            Dim sql = CommandText
            If CommandType = CommandTypeEnum.adCmdTableDirect OrElse CommandType = CommandTypeEnum.adCmdTable Then sql = "SELECT * FROM [" & CommandText.Trim("["c, "]"c) & "]"
            Dim cmd = _connection.NewCommand(sql)
            cmd.CommandTimeout = CommandTimeout
            If values IsNot Nothing Then
                For Each v In values
                    cmd.Parameters.AddWithValue("?", If(v, DBNull.Value))
                Next
            Else
                ' Only Value is passed, by position; Direction, Type and Size are ignored. Output
                ' parameters therefore never receive values, which ADO writes back after
                ' execution.
                For Each p As Parameter In _parameters
                    cmd.Parameters.AddWithValue("?", If(p.Value, DBNull.Value))
                Next
            End If
            Return cmd
        End Function

        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
            If _connection Is Nothing Then Throw New InvalidOperationException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Dim values = TryCast(Parameters, Object())
            Dim rs As New Recordset()
            Dim sql = CommandText
            If CommandType = CommandTypeEnum.adCmdTableDirect OrElse CommandType = CommandTypeEnum.adCmdTable OrElse Recordset.ReturnsRows(sql) Then
                rs.OpenCommand(Me, values, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                RecordsAffected = 0
            Else
                Using cmd = BuildCommand(values)
                    RecordsAffected = cmd.ExecuteNonQuery()
                End Using
            End If
            Return rs
        End Function

        Public Sub Cancel()
        End Sub
    End Class

End Namespace
