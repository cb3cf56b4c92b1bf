' Stand-in for System.Data.OleDb.OleDbConnection (the Jet 4.0 / ACE 12.0 OLE DB providers of
' Windows). Mono's OleDb throws on Open and in its finalizer, so this type, compiled into the
' project (namespace Global.System.Data.OleDb shadows the framework's), hands the work on to
' SQLite through Mono.Data.Sqlite:
' - an Access source (.mdb/.accdb/.pjf/... as Data Source) is an SQLite file at that path;
' - a text (csv/tab/fixed), dBase or Excel source (Extended Properties) is read into an
'   in-memory SQLite database, table by table as the statements name them (ExternalSources.vb).
' Every file name handed to SQLite is read as Windows reads it (WindowsPath): "\" as "/", as
' Mono's MONO_IOMAP maps the program's own file calls, and each part matched without case; so
' SQLite opens the file that the program made, never a new one with a literal "\" in its name.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

#If OLEDB_FRIEND Then
    Friend NotInheritable Class OleDbConnection
#Else
    Public NotInheritable Class OleDbConnection
#End If
        Inherits DbConnection
        Implements ICloneable

        Private _connectionString As String = ""
        Private _state As ConnectionState = ConnectionState.Closed
        Friend Inner As SqliteConnection
        Friend Source As ExternalSource
        Friend CurrentTransaction As OleDbTransaction
        Private _dataSource As String = ""
        Private _provider As String = ""
        Private _attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = If(value, "")
                Dim props = ParseConnectionString(_connectionString)
                _dataSource = GetProp(props, "data source")
                _provider = GetProp(props, "provider")
            End Set
        End Property

        Public ReadOnly Property Provider As String
            Get
                Return _provider
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _dataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException("ChangeDatabase")
        End Sub

        ''' <summary>Splits "a=b;c='d;e'" into lower-case keys and unquoted values.</summary>
        Friend Shared Function ParseConnectionString(s As String) As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim i As Integer = 0
            While i < s.Length
                Dim eq As Integer = s.IndexOf("="c, i)
                If eq < 0 Then Exit While
                Dim key As String = s.Substring(i, eq - i).Trim().Trim(";"c).Trim().ToLowerInvariant()
                Dim j As Integer = eq + 1
                While j < s.Length AndAlso s(j) = " "c
                    j += 1
                End While
                Dim value As String
                If j < s.Length AndAlso (s(j) = "'"c OrElse s(j) = """"c) Then
                    Dim q As Char = s(j)
                    Dim close As Integer = s.IndexOf(q, j + 1)
                    If close < 0 Then close = s.Length
                    value = s.Substring(j + 1, close - j - 1)
                    i = close + 1
                    Dim semi As Integer = If(i < s.Length, s.IndexOf(";"c, i), -1)
                    i = If(semi < 0, s.Length, semi + 1)
                Else
                    Dim semi As Integer = s.IndexOf(";"c, j)
                    If semi < 0 Then semi = s.Length
                    value = s.Substring(j, semi - j).Trim()
                    i = semi + 1
                End If
                If key <> "" Then result(key) = value
            End While
            Return result
        End Function

        Friend Shared Function GetProp(props As Dictionary(Of String, String), key As String) As String
            Dim v As String = Nothing
            If props.TryGetValue(key, v) Then Return v
            Return ""
        End Function

        Public Overrides Sub Open()
            If _state = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim props = ParseConnectionString(_connectionString)
            Dim ext As String = GetProp(props, "extended properties")
            Dim path As String = _dataSource.Trim().Trim(""""c)
            ' The keys that follow Extended Properties on the same string (DBOLE's fixed text adds
            ' ";FMT=Fixed;HDR=NO" after it) count as part of it.
            For Each k As String In New String() {"hdr", "fmt", "imex"}
                If props.ContainsKey(k) Then ext &= ";" & k & "=" & props(k)
            Next
            Try
                Source = ExternalSource.Create(ext, path)
                If Source Is Nothing Then
                    If String.IsNullOrWhiteSpace(path) Then Throw New OleDbException("No Data Source in the connection string.", Nothing)
                    path = WindowsPath(path)
                    If Not File.Exists(path) Then
                        Throw New OleDbException("Could not find file '" & path & "'.", Nothing)
                    End If
                    Inner = New SqliteConnection("Data Source=" & path & ";Version=3;")
                Else
                    Inner = New SqliteConnection("Data Source=:memory:;Version=3;")
                End If
                JetFunctions.Register()
                Inner.Open()
            Catch ex As OleDbException
                Throw
            Catch ex As Exception
                Inner = Nothing
                Throw New OleDbException(ex.Message, ex)
            End Try
            _state = ConnectionState.Open
        End Sub

        Public Overrides Sub Close()
            If _state = ConnectionState.Closed Then Return
            Try
                If Source IsNot Nothing Then Source.Flush(Me)
            Finally
                If Inner IsNot Nothing Then
                    Inner.Close()
                    Inner.Dispose()
                End If
                Inner = Nothing
                Source = Nothing
                CurrentTransaction = Nothing
                _attached.Clear()
                _targets.Clear()
                _state = ConnectionState.Closed
            End Try
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Shared Sub ReleaseObjectPool()
        End Sub

        Public Sub ResetState()
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbConnection(_connectionString)
        End Function

        Friend Sub EnsureOpen()
            If _state <> ConnectionState.Open OrElse Inner Is Nothing Then
                Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
            End If
        End Sub

        ''' <summary>Attaches another Access file (Jet's [MS Access;DATABASE=...] prefix) and returns its schema name.</summary>
        Friend Function Attach(path As String) As String
            Dim name As String = Nothing
            If _attached.TryGetValue(path, name) Then Return name
            Dim given = path
            path = WindowsPath(path)
            If Not File.Exists(path) Then Throw New OleDbException("Could not find file '" & path & "'.", Nothing)
            name = "ext" & (_attached.Count + 1).ToString()
            Using cmd As New SqliteCommand("ATTACH DATABASE @f AS " & name, Inner)
                cmd.Parameters.Add(New SqliteParameter("@f", path))
                cmd.ExecuteNonQuery()
            End Using
            _attached(given) = name
            Return name
        End Function

        ''' <summary>
        ''' A Windows path as the file system holds it: "\" as "/", and each part that is not found as
        ''' given matched without case. Parts that do not exist yet keep their names.
        ''' </summary>
        Friend Shared Function WindowsPath(path As String) As String
            If String.IsNullOrEmpty(path) Then Return path
            Dim current As String = If(path.StartsWith("/") OrElse path.StartsWith("\"), "/", "")
            For Each part As String In path.Replace("\"c, "/"c).Split("/"c)
                If part = "" Then Continue For
                Dim candidate As String = IO.Path.Combine(current, part)
                Dim folder As String = If(current = "", ".", current)
                If Not File.Exists(candidate) AndAlso Not Directory.Exists(candidate) AndAlso Directory.Exists(folder) Then
                    Dim found As String = Directory.GetFileSystemEntries(folder).FirstOrDefault(Function(e) IO.Path.GetFileName(e).Equals(part, StringComparison.OrdinalIgnoreCase))
                    If found IsNot Nothing Then candidate = IO.Path.Combine(current, IO.Path.GetFileName(found))
                End If
                current = candidate
            Next
            Return current
        End Function

        Private ReadOnly _targets As New Dictionary(Of String, ExternalSource)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' A text, dBase or Excel table named with Jet's ISAM prefix ([dBase III;DATABASE=folder].[t]):
        ''' the source is attached as an in-memory SQLite schema, and its name is returned.
        ''' </summary>
        Friend Function AttachExternal(spec As String, ByRef source As ExternalSource) As String
            If _targets.TryGetValue(spec, source) Then Return source.Schema
            Dim semi = spec.IndexOf(";"c)
            Dim props = ParseConnectionString(spec.Substring(semi + 1))
            source = ExternalSource.Create(spec, GetProp(props, "database").Trim().Trim(""""c))
            If source Is Nothing Then Throw New OleDbException("Could not find installable ISAM.", Nothing)
            source.Schema = "x" & (_targets.Count + 1).ToString()
            Using cmd As New SqliteCommand("ATTACH DATABASE ':memory:' AS " & source.Schema, Inner)
                cmd.ExecuteNonQuery()
            End Using
            _targets(spec) = source
            Return source.Schema
        End Function

        ''' <summary>Saves the text, dBase and Excel tables that a data-changing statement names.</summary>
        Friend Sub MarkWritten(sql As String)
            If Source IsNot Nothing Then Source.MarkWritten(Me, sql)
            For Each t As ExternalSource In _targets.Values
                t.MarkWritten(Me, sql)
            Next
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return BeginTransaction(IsolationLevel.ReadCommitted)
        End Function

        Public Shadows Function BeginTransaction(isolationLevel As IsolationLevel) As OleDbTransaction
            EnsureOpen()
            CurrentTransaction = New OleDbTransaction(Me, Inner.BeginTransaction())
            Return CurrentTransaction
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction(isolationLevel)
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        ' ---- schema ----

        Public Overrides Function GetSchema() As DataTable
            Return GetSchema("MetaDataCollections", Nothing)
        End Function

        Public Overrides Function GetSchema(collectionName As String) As DataTable
            Return GetSchema(collectionName, Nothing)
        End Function

        Public Overrides Function GetSchema(collectionName As String, restrictionValues() As String) As DataTable
            EnsureOpen()
            Dim r As Object() = Nothing
            If restrictionValues IsNot Nothing Then r = restrictionValues.Cast(Of Object).ToArray()
            Select Case collectionName.ToUpperInvariant()
                Case "TABLES"
                    Return SchemaTables(r)
                Case "COLUMNS"
                    Return SchemaColumns(r)
                Case "INDEXES"
                    Return SchemaIndexes(r)
                Case Else
                    Throw New ArgumentException("The requested collection (" & collectionName & ") is not defined.")
            End Select
        End Function

        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            EnsureOpen()
            If schema = OleDbSchemaGuid.Tables Then Return SchemaTables(restrictions)
            If schema = OleDbSchemaGuid.Columns Then Return SchemaColumns(restrictions)
            If schema = OleDbSchemaGuid.Indexes Then Return SchemaIndexes(restrictions)
            If schema = OleDbSchemaGuid.Primary_Keys Then Return SchemaPrimaryKeys(restrictions)
            If schema = OleDbSchemaGuid.Views Then
                Dim dt As New DataTable("Views")
                dt.Columns.Add("TABLE_CATALOG") : dt.Columns.Add("TABLE_SCHEMA") : dt.Columns.Add("TABLE_NAME")
                Return dt
            End If
            Throw New ArgumentException("The schema " & schema.ToString() & " is not supported.")
        End Function

        Private Shared Function Restriction(r As Object(), index As Integer) As String
            If r Is Nothing OrElse index >= r.Length OrElse r(index) Is Nothing OrElse TypeOf r(index) Is DBNull Then Return Nothing
            Return r(index).ToString()
        End Function

        ''' <summary>The user tables: SQLite's own, and for a text/dBase/Excel source the files or sheets too.</summary>
        Friend Function TableNames() As List(Of String)
            Dim names As New List(Of String)
            Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite_%' ORDER BY name", Inner)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        names.Add(rd.GetString(0))
                    End While
                End Using
            End Using
            If Source IsNot Nothing Then
                For Each n As String In Source.ListTables()
                    If Not names.Contains(n, StringComparer.OrdinalIgnoreCase) Then names.Add(n)
                Next
            End If
            Return names
        End Function

        Private Function SchemaTables(r As Object()) As DataTable
            Dim dt As New DataTable("Tables")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "TABLE_GUID", "DESCRIPTION", "TABLE_PROPID", "DATE_CREATED", "DATE_MODIFIED"}
                dt.Columns.Add(c)
            Next
            Dim wantName = Restriction(r, 2)
            Dim wantType = Restriction(r, 3)
            For Each n As String In TableNames()
                If wantName IsNot Nothing AndAlso Not n.Equals(wantName, StringComparison.OrdinalIgnoreCase) Then Continue For
                If wantType IsNot Nothing AndAlso Not wantType.Equals("TABLE", StringComparison.OrdinalIgnoreCase) Then Continue For
                dt.Rows.Add(Nothing, Nothing, n, "TABLE")
            Next
            Return dt
        End Function

        Friend Function TableColumns(table As String) As List(Of String())
            ' name, declared type, notnull, default, pk
            Dim cols As New List(Of String())
            If Source IsNot Nothing Then Source.EnsureLoaded(Me, table)
            Using cmd As New SqliteCommand("PRAGMA table_info(" & JetSql.Quote(table) & ")", Inner)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        cols.Add(New String() {Convert.ToString(rd("name")), Convert.ToString(rd("type")), Convert.ToString(rd("notnull")), Convert.ToString(rd("dflt_value")), Convert.ToString(rd("pk"))})
                    End While
                End Using
            End Using
            Return cols
        End Function

        Private Function SchemaColumns(r As Object()) As DataTable
            Dim dt As New DataTable("Columns")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "COLUMN_GUID", "COLUMN_PROPID"}
                dt.Columns.Add(c)
            Next
            dt.Columns.Add("ORDINAL_POSITION", GetType(Long))
            dt.Columns.Add("COLUMN_HASDEFAULT", GetType(Boolean))
            dt.Columns.Add("COLUMN_DEFAULT")
            dt.Columns.Add("COLUMN_FLAGS", GetType(Long))
            dt.Columns.Add("IS_NULLABLE", GetType(Boolean))
            dt.Columns.Add("DATA_TYPE", GetType(Integer))
            dt.Columns.Add("TYPE_GUID")
            dt.Columns.Add("CHARACTER_MAXIMUM_LENGTH", GetType(Long))
            dt.Columns.Add("CHARACTER_OCTET_LENGTH", GetType(Long))
            dt.Columns.Add("NUMERIC_PRECISION", GetType(Integer))
            dt.Columns.Add("NUMERIC_SCALE", GetType(Short))
            dt.Columns.Add("DATETIME_PRECISION", GetType(Long))
            dt.Columns.Add("DESCRIPTION")
            Dim wantTable = Restriction(r, 2)
            Dim wantCol = Restriction(r, 3)
            For Each t As String In TableNames()
                If wantTable IsNot Nothing AndAlso Not t.Equals(wantTable, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim pos As Integer = 0
                Dim cols As List(Of String())
                Try
                    cols = TableColumns(t)
                Catch ex As Exception When Source IsNot Nothing
                    ' A file of the folder that does not read as a table has no columns.
                    Continue For
                End Try
                For Each c As String() In cols
                    pos += 1
                    If wantCol IsNot Nothing AndAlso Not c(0).Equals(wantCol, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim size As Integer = 0
                    Dim type = JetSql.OleDbTypeOfDeclared(c(1), size)
                    Dim row = dt.NewRow()
                    row("TABLE_NAME") = t
                    row("COLUMN_NAME") = c(0)
                    row("ORDINAL_POSITION") = pos
                    row("COLUMN_HASDEFAULT") = c(3) <> ""
                    If c(3) <> "" Then row("COLUMN_DEFAULT") = c(3)
                    row("COLUMN_FLAGS") = 0
                    row("IS_NULLABLE") = c(2) = "0"
                    row("DATA_TYPE") = CInt(type)
                    If size > 0 Then row("CHARACTER_MAXIMUM_LENGTH") = size
                    dt.Rows.Add(row)
                Next
            Next
            Return dt
        End Function

        Private Function SchemaIndexes(r As Object()) As DataTable
            Dim dt As New DataTable("Indexes")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "INDEX_CATALOG", "INDEX_SCHEMA", "INDEX_NAME"}
                dt.Columns.Add(c)
            Next
            dt.Columns.Add("PRIMARY_KEY", GetType(Boolean))
            dt.Columns.Add("UNIQUE", GetType(Boolean))
            dt.Columns.Add("CLUSTERED", GetType(Boolean))
            dt.Columns.Add("TYPE", GetType(Integer))
            dt.Columns.Add("FILL_FACTOR", GetType(Integer))
            dt.Columns.Add("INITIAL_SIZE", GetType(Integer))
            dt.Columns.Add("NULLS", GetType(Integer))
            dt.Columns.Add("SORT_BOOKMARKS", GetType(Boolean))
            dt.Columns.Add("AUTO_UPDATE", GetType(Boolean))
            dt.Columns.Add("NULL_COLLATION", GetType(Integer))
            dt.Columns.Add("ORDINAL_POSITION", GetType(Long))
            dt.Columns.Add("COLUMN_NAME")
            dt.Columns.Add("COLUMN_GUID")
            dt.Columns.Add("COLUMN_PROPID", GetType(Long))
            dt.Columns.Add("COLLATION", GetType(Short))
            dt.Columns.Add("CARDINALITY", GetType(Decimal))
            dt.Columns.Add("PAGES", GetType(Integer))
            dt.Columns.Add("FILTER_CONDITION")
            dt.Columns.Add("INTEGRATED", GetType(Boolean))
            Dim wantIndex = Restriction(r, 2)
            Dim wantTable = Restriction(r, 4)
            For Each t As String In TableNames()
                If wantTable IsNot Nothing AndAlso Not t.Equals(wantTable, StringComparison.OrdinalIgnoreCase) Then Continue For
                For Each ix As IndexInfo In TableIndexes(t)
                    If wantIndex IsNot Nothing AndAlso Not ix.Name.Equals(wantIndex, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim pos As Integer = 0
                    For Each col As String In ix.Columns
                        pos += 1
                        Dim row = dt.NewRow()
                        row("TABLE_NAME") = t
                        row("INDEX_NAME") = ix.Name
                        row("PRIMARY_KEY") = ix.Primary
                        row("UNIQUE") = ix.Unique OrElse ix.Primary
                        row("CLUSTERED") = False
                        row("TYPE") = 1
                        row("NULLS") = 1
                        row("ORDINAL_POSITION") = pos
                        row("COLUMN_NAME") = col
                        row("COLLATION") = 1
                        dt.Rows.Add(row)
                    Next
                Next
            Next
            Return dt
        End Function

        Private Function SchemaPrimaryKeys(r As Object()) As DataTable
            Dim dt As New DataTable("Primary_Keys")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "COLUMN_GUID", "COLUMN_PROPID"}
                dt.Columns.Add(c)
            Next
            dt.Columns.Add("ORDINAL", GetType(Long))
            dt.Columns.Add("PK_NAME")
            Dim wantTable = Restriction(r, 2)
            For Each t As String In TableNames()
                If wantTable IsNot Nothing AndAlso Not t.Equals(wantTable, StringComparison.OrdinalIgnoreCase) Then Continue For
                For Each ix As IndexInfo In TableIndexes(t)
                    If Not ix.Primary Then Continue For
                    Dim pos As Integer = 0
                    For Each col As String In ix.Columns
                        pos += 1
                        Dim row = dt.NewRow()
                        row("TABLE_NAME") = t
                        row("COLUMN_NAME") = col
                        row("ORDINAL") = pos
                        row("PK_NAME") = ix.Name
                        dt.Rows.Add(row)
                    Next
                Next
            Next
            Return dt
        End Function

        Friend Class IndexInfo
            Public Name As String
            Public Unique As Boolean
            Public Primary As Boolean
            Public Columns As New List(Of String)
        End Class

        ''' <summary>
        ''' Jet names indexes per table, SQLite per database: an index that the code names is kept
        ''' in SQLite as "table|name" ("table|name|PK" for an added primary key), see JetSql.
        ''' </summary>
        Friend Function TableIndexes(table As String) As List(Of IndexInfo)
            Dim list As New List(Of IndexInfo)
            If Source IsNot Nothing AndAlso Not Source.IsLoaded(table) AndAlso Source.ListTables().Contains(table, StringComparer.OrdinalIgnoreCase) Then Return list
            Dim raw As New List(Of String())
            Using cmd As New SqliteCommand("PRAGMA index_list(" & JetSql.Quote(table) & ")", Inner)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        raw.Add(New String() {Convert.ToString(rd("name")), Convert.ToString(rd("unique")), If(rd.FieldCount > 3, Convert.ToString(rd("origin")), "c")})
                    End While
                End Using
            End Using
            For Each ix As String() In raw
                Dim info As New IndexInfo With {.Name = ix(0), .Unique = ix(1) = "1"}
                Dim parts = ix(0).Split("|"c)
                If parts.Length >= 2 AndAlso parts(0).Equals(table, StringComparison.OrdinalIgnoreCase) Then
                    info.Name = parts(1)
                    info.Primary = parts.Length >= 3 AndAlso parts(2) = "PK"
                ElseIf ix(2) = "pk" Then
                    info.Name = "PrimaryKey"
                    info.Primary = True
                End If
                Using cmd As New SqliteCommand("PRAGMA index_info(" & JetSql.Quote(ix(0)) & ")", Inner)
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            info.Columns.Add(Convert.ToString(rd("name")))
                        End While
                    End Using
                End Using
                list.Add(info)
            Next
            ' An INTEGER PRIMARY KEY column (COUNTER) has no index of its own in SQLite.
            If Not list.Any(Function(i) i.Primary) Then
                For Each c As String() In TableColumns(table)
                    If c(4) = "1" AndAlso c(1).ToUpperInvariant().StartsWith("INTEGER") Then
                        Dim info As New IndexInfo With {.Name = "PrimaryKey", .Unique = True, .Primary = True}
                        info.Columns.Add(c(0))
                        list.Add(info)
                    End If
                Next
            End If
            Return list
        End Function

        Protected Overrides Sub Finalize()
            ' Nothing native to release: SQLite's connection has its own finalizer.
        End Sub

    End Class

End Namespace
