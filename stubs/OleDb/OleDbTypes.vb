' Stand-in for System.Data.OleDb (the Jet/ACE OLE DB provider of Windows): the OleDbType enum,
' OleDbSchemaGuid, OleDbException, OleDbError(s) and OleDbTransaction. Compiled into each project
' that imports stubs/OleDb.props; the work is done by SQLite (Mono.Data.Sqlite), see OleDbConnection.vb.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

#If OLEDB_FRIEND Then
    Friend Enum OleDbType
#Else
    Public Enum OleDbType
#End If
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        BSTR = 8
        IDispatch = 9
        [Error] = 10
        [Boolean] = 11
        [Variant] = 12
        IUnknown = 13
        [Decimal] = 14
        TinyInt = 16
        UnsignedTinyInt = 17
        UnsignedSmallInt = 18
        UnsignedInt = 19
        BigInt = 20
        UnsignedBigInt = 21
        Filetime = 64
        Guid = 72
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTime = 134
        DBTimeStamp = 135
        PropVariant = 138
        VarNumeric = 139
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbSchemaGuid
#Else
    Public NotInheritable Class OleDbSchemaGuid
#End If
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Indexes As New Guid("c8b5221e-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Primary_Keys As New Guid("c8b5224a-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Views As New Guid("c8b5222d-5cf3-11ce-ade5-00aa0044773d")
    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbError
#Else
    Public NotInheritable Class OleDbError
#End If
        Private ReadOnly _message As String
        Friend Sub New(message As String)
            _message = message
        End Sub
        Public ReadOnly Property Message As String
            Get
                Return _message
            End Get
        End Property
        Public ReadOnly Property NativeError As Integer
            Get
                Return 0
            End Get
        End Property
        Public ReadOnly Property Source As String
            Get
                Return "SQLite"
            End Get
        End Property
        Public ReadOnly Property SQLState As String
            Get
                Return "3000"
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return _message
        End Function
    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbErrorCollection
#Else
    Public NotInheritable Class OleDbErrorCollection
#End If
        Implements IEnumerable
        Private ReadOnly _list As New List(Of OleDbError)
        Friend Sub New(message As String)
            _list.Add(New OleDbError(message))
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As OleDbError
            Get
                Return _list(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>The error that the engine raised, with Jet's general error code (E_FAIL).</summary>
#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbException
#Else
    Public NotInheritable Class OleDbException
#End If
        Inherits DbException
        Private ReadOnly _errors As OleDbErrorCollection
        Friend Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
            HResult = -2147467259
            _errors = New OleDbErrorCollection(message)
        End Sub
        Public ReadOnly Property Errors As OleDbErrorCollection
            Get
                Return _errors
            End Get
        End Property
        Public Overrides ReadOnly Property ErrorCode As Integer
            Get
                Return HResult
            End Get
        End Property
    End Class

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbTransaction
#Else
    Public NotInheritable Class OleDbTransaction
#End If
        Inherits DbTransaction
        Private ReadOnly _conn As OleDbConnection
        Friend ReadOnly Inner As Mono.Data.Sqlite.SqliteTransaction
        Friend Sub New(conn As OleDbConnection, inner As Mono.Data.Sqlite.SqliteTransaction)
            _conn = conn
            Me.Inner = inner
        End Sub
        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _conn
            End Get
        End Property
        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
        End Property
        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return IsolationLevel.ReadCommitted
            End Get
        End Property
        Public Overrides Sub Commit()
            Inner.Commit()
            _conn.CurrentTransaction = Nothing
        End Sub
        Public Overrides Sub Rollback()
            Inner.Rollback()
            _conn.CurrentTransaction = Nothing
        End Sub
    End Class

End Namespace
