' Wraps one ADODB Connection so the rest of the program can open Access, Excel, dBase, text,
' Paradox, Visual FoxPro and ODBC sources through a single object, then run SQL, open recordsets
' and query schema metadata over it. The shared OpenDatabase factories create an instance and call
' OpenADODB, which picks the connection mode and a Jet or ACE provider string from the file
' extension and DatabaseTypeEnum. It falls back to a second provider or the ODBC path on failure,
' and records the type, header flag and password only after a successful open. Every later call
' goes through _adoConn; most methods throw ObjectDisposedException once Close has set it to
' Nothing. Recordsets returned by OpenRecordSet and OpenTable belong to the caller, who must close
' them. The schema helpers, Execute and CopyIndexes combine in CopyDatabaseTable to clone a
' table's columns and indexes.
Imports System.Data.OleDb
Imports System.IO
Imports ADODB

''' <summary>
''' An instance is usable only after one of the shared Open* factories has opened it. Close returns
''' it to the unopened state: empty Name, Connect = Invalid and, if the connection was open, a
''' Nothing connection.
''' </summary>
Public Class DBADO
    ''' <summary>
    ''' File-log target for routine open and copy tracing; the companion constant collects failure
    ''' details from OpenADODB, OpenADODBODBC and getCountFromSSQL.
    ''' </summary>
    Private Const LOG_FILE_DAO As String = "Dao.log"
    Private Const LOG_FILE_DAO_ERROR As String = "daoError.log"

    Private Enum DBPROP_JETOLEDB_ENGINE
        JET_ENGINETYPE_UNKNOWN = 0
        JET_ENGINETYPE_JET10 = 1
        JET_ENGINETYPE_JET11 = 2
        JET_ENGINETYPE_JET2X = 3
        JET_ENGINETYPE_JET3X = 4
        JET_ENGINETYPE_JET4X = 5
        JET_ENGINETYPE_DBASE3 = 10
        JET_ENGINETYPE_DBASE4 = 11
        JET_ENGINETYPE_DBASE5 = 12
        JET_ENGINETYPE_EXCEL30 = 20
        JET_ENGINETYPE_EXCEL40 = 21
        JET_ENGINETYPE_EXCEL50 = 22
        JET_ENGINETYPE_EXCEL80 = 23
        JET_ENGINETYPE_EXCEL90 = 24
        JET_ENGINETYPE_EXCHANGE4 = 30
        JET_ENGINETYPE_LOTUSWK1 = 40
        JET_ENGINETYPE_LOTUSWK3 = 41
        JET_ENGINETYPE_LOTUSWK4 = 42
        JET_ENGINETYPE_PARADOX3X = 50
        JET_ENGINETYPE_PARADOX4X = 51
        JET_ENGINETYPE_PARADOX5X = 52
        JET_ENGINETYPE_PARADOX7X = 53
        JET_ENGINETYPE_TEXT1X = 60
        JET_ENGINETYPE_HTML1X = 70
    End Enum
    ''' <summary>
    ''' Several values reuse the codes of the Jet engine-type enum above: the dBase entries match
    ''' JET_ENGINETYPE_DBASE3 to 5, Access97 and Access2000 match JET3X and JET4X, ExcelOld matches
    ''' EXCEL80 and Paradox matches PARADOX7X.
    ''' </summary>
    Public Enum DatabaseTypeEnum
        Invalid = -1
        Accdb = 0
        DBase3 = 10
        DBase4 = 11
        DBase5 = 12
        Access97 = 4
        Access2000 = 5
        ExcelOld = 23
        ExcelXLSX = 107
        ExcelXLSB = 108
        ExcelXLSM = 109
        TextDelimited = 110
        TextFixed = 111
        Paradox = 53
        ODBC = 13
        VisualFoxPro = 14
        ''' <summary>
        ''' PJF has the same value as Access2000, so the two cannot be told apart at run time. In
        ''' OpenADODB's Select Case, the Access97/Access2000 branch comes first and receives any PJF
        ''' value.
        ''' </summary>
        PJF = 5
    End Enum

    ''' <summary>
    ''' LENIENT lets OpenADODB override the data type and connection mode from the file extension;
    ''' STRICT skips that block and uses the caller's type with whatever Mode the connection already
    ''' has.
    ''' </summary>
    Public Enum OpenTypeEnum
        LENIENT = 0
        [STRICT] = 1
    End Enum
    ''' <summary>
    ''' Taken from the shared counter each time an open succeeds, so two instances opened in the
    ''' same process get different ids.
    ''' </summary>
    Private uniqueID As String

    ''' <summary>
    ''' Shared by all instances and incremented once per successful OpenADODB or OpenADODBODBC.
    ''' </summary>
    Public Shared nextUnique As Integer = 0
    Private _databaseName As String = ""
    ''' <summary>
    ''' Stays Invalid until an open finishes its bookkeeping, and goes back to Invalid in Close.
    ''' </summary>
    Private _connectionType As DatabaseTypeEnum = DatabaseTypeEnum.Invalid
    Private _header As Boolean
    ''' <summary>
    ''' Holds the whole "Jet OLEDB:Database Password=...;" fragment built in OpenADODB, or the full
    ''' connection string after an ODBC open, not the bare password.
    ''' </summary>
    Private _password As String
    Private _readMode As ConnectModeEnum
    ''' <summary>
    ''' Nothing means closed. The guard at the top of most public methods tests this reference, not
    ''' the connection's State.
    ''' </summary>
    Private _adoConn As Connection = Nothing
    ''' <summary>
    ''' Row count reported by the provider for the most recent Execute call; opening recordsets does
    ''' not change it.
    ''' </summary>
    Private _lastRecordsAffected As Long

    ''' <summary>
    ''' Shared password strings for other code to use; nothing in this class reads them.
    ''' </summary>
    Public Shared DBPWD As String = "DB_PASSWORD_PLACEHOLDER"
    Public Shared ULFPWD As String = "DB_PASSWORD_PLACEHOLDER"

    ''' <summary>
    ''' Clears the name and type after SoftClose, so Name returns "" and Connect returns Invalid
    ''' even when the connection object is kept.
    ''' </summary>
    Public Sub Close()
        'This needs to remain as it allows use to transition and not fully close the connection
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DBADO.Close")
        Dim s As Stopwatch = Stopwatch.StartNew()
        s.Reset()
        s.Start()
        Me.SoftClose()
        _databaseName = ""
        _connectionType = DatabaseTypeEnum.Invalid
        s.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DBADO.Close:" + s.Elapsed.ToString)
    End Sub

    ''' <summary>
    ''' The connection is closed and dropped only when its State is not adStateClosed (0). An object
    ''' that was never opened, or was already closed, stays assigned, so Connected stays True and a
    ''' later OpenADODB reuses it.
    ''' </summary>
    Private Sub SoftClose()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DBADO.SoftClose")
        Dim s As Stopwatch = Stopwatch.StartNew()
        s.Reset()
        s.Start()
        Try
            'this closes out collison on locked files
            If _adoConn Is Nothing = False Then
                If _adoConn.State <> 0 Then
                    _adoConn.Close()
                    _adoConn = Nothing
                End If
            End If
        Catch ex As Exception
            ' Even when Close throws, the reference is dropped so later guards treat the instance
            ' as closed.
            _adoConn = Nothing
        End Try
        s.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DBADO.SoftClose:" + s.Elapsed.ToString)
    End Sub

    ''' <summary>
    ''' Builds a CREATE TABLE from the fields' own SQL fragments; primaryKey only changes their
    ''' order, and this method adds no constraint clause itself.
    ''' </summary>
    Public Sub CreateTable(tableName As String, ByRef fieldList As List(Of ADOField), primaryKey As String)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim values As String
        ' Moves the key field to the front. For fields A, B, C with primaryKey "B" the column list
        ' becomes B, A, C. If no field carries that name the order is unchanged. If several do,
        ' only the first is kept, because the second loop skips every field with that name.
        If primaryKey IsNot Nothing Then
            Dim klist As New List(Of ADOField)
            For Each k In fieldList
                If k.Name = primaryKey Then
                    klist.Add(k)
                    Exit For
                End If
            Next
            For Each f In fieldList
                If f.Name <> primaryKey Then
                    klist.Add(f)
                End If
            Next
            values = String.Join(", ", klist.Select(Function(f) f.ToSQL()))
        Else
            values = String.Join(", ", fieldList.Select(Function(f) f.ToSQL()))
        End If
        ' The table name goes into the statement unbracketed, so names with spaces or reserved
        ' words must arrive already bracketed.
        Execute(String.Format("CREATE TABLE {0} ({1})", tableName, values))
    End Sub

    ''' <summary>
    ''' Create a new field in an existing table with a default value
    ''' </summary>
    ''' <param name="tableName"></param>
    ''' <param name="fieldName"></param>
    ''' <param name="fieldType"></param>
    ''' <param name="size"></param>
    ''' <param name="defaultValue"></param>
    Public Sub CreateFieldInTable(tableName As String, fieldName As String, fieldType As DataTypeEnum, size As Integer, defaultValue As String)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim field As New ADOField(fieldName, fieldType, size, defaultValue)
        Dim sql = String.Format("ALTER TABLE {0} ADD COLUMN {1}", tableName, field.ToSQL)
        ' Text types get a quoted default. Other types get one only when IsNumeric accepts it:
        ' adVarWChar with "N" gives DEFAULT 'N', adInteger with "5" gives DEFAULT 5, and adInteger
        ' with "abc" adds no DEFAULT clause at all.
        If defaultValue IsNot Nothing Then
            Select Case fieldType
                Case DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adVarWChar
                    sql &= String.Format(" DEFAULT '{0}'", defaultValue)
                Case Else
                    If IsNumeric(defaultValue) Then
                        sql &= String.Format(" DEFAULT {0}", defaultValue)
                    End If
            End Select
        End If
        Execute(sql)
    End Sub

    ''' <summary>
    ''' Returns False when the source table is missing or any step throws, and True otherwise. That
    ''' includes the case where the target exists and updateIfExists is False, which changes
    ''' nothing. No path copies data rows.
    ''' </summary>
    Public Function CopyDatabaseTable(sourceTable As String, targetTable As String, updateIfExists As Boolean) As Boolean
        ' only new fields will be added to the targetTable if updateIfExists is true.
        If Not DoesTableExist(sourceTable) Then Return False

        Dim rsOld As Recordset = Nothing
        Dim rsNew As Recordset = Nothing
        Try
            rsOld = OpenRecordSet(sourceTable)
            If Not DoesTableExist(targetTable) Then
                ' WHERE 1=2 matches no row, so SELECT INTO creates the target with the source's
                ' columns but no data; indexes follow separately through CopyIndexes on this same
                ' database.
                Me.Execute("SELECT * INTO " & targetTable & " FROM " & sourceTable & " WHERE 1=2")
                CopyIndexes(Me, sourceTable, targetTable)
            Else
                If updateIfExists Then
                    rsNew = OpenRecordSet(targetTable)
                    ' the target field exists so loop through the source and add new fields to the target
                    Dim fieldList As String() = New String(rsNew.Fields.Count - 1) {}
                    Dim Index As Integer
                    For Index = 0 To rsNew.Fields.Count - 1
                        fieldList(Index) = rsNew.Fields(Index).Name
                    Next
                    rsNew.Close()
                    rsNew = Nothing
                    For i = 0 To rsOld.Fields.Count - 1
                        If Not Me.IsFieldInList(rsOld.Fields(i).Name, fieldList) Then
                            ' Each added column takes the source column's ADO type and DefinedSize
                            ' and no default value.
                            Dim field As ADOField = New ADOField(rsOld.Fields(i).Name, rsOld.Fields(i).Type, rsOld.Fields(i).DefinedSize, Nothing)
                            Me.Execute(String.Format("ALTER TABLE {0} ADD COLUMN {1}", targetTable, field.ToSQL))
                        End If
                    Next

                End If
            End If
            Return True
        Catch ex As Exception
            ' Errors are passed to GenericError with the "IADD:2158" code, and the method reports
            ' failure as False instead of rethrowing.
            GenericError(Err, "IADD:2158", MessageType.mtFatal, False)
            Return False
        Finally
            If rsNew IsNot Nothing Then
                rsNew.Close()
                rsNew = Nothing
            End If
            If rsOld IsNot Nothing Then
                rsOld.Close()
                rsOld = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Linear scan using the language's string equality; an empty array gives False.
    ''' </summary>
    Public Function IsFieldInList(ByRef fieldName As String, ByRef list As String()) As Boolean
        Dim index As Integer
        For index = 0 To list.Length - 1
            If list(index) = fieldName Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Replaces newTableName with a full copy of a table from another Access file, using the
    ''' external-database syntax in the FROM clause, so rows and columns arrive but indexes do not.
    ''' A missing file or any error gives False.
    ''' </summary>
    Public Function CopyTableFromMDB(fromDBFileName As String, remoteTableName As String, remotePassword As String, newTableName As String) As Boolean
        If Not File.Exists(fromDBFileName) Then Return False
        D.FileLog(LOG_FILE_DAO, "Enter DBADO.LinkTables")
        Try
            D.FileLog(LOG_FILE_DAO, "before drop")
            ' DoesTableExist sits inside the Try, so its ObjectDisposedException on a closed
            ' instance is caught and the method returns False instead of throwing.
            If DoesTableExist(newTableName) Then _adoConn.Execute("DROP TABLE " & newTableName)
            D.FileLog(LOG_FILE_DAO, "after drop")
            ' The remote path, password and table name are concatenated into the bracketed connect
            ' string as given.
            _adoConn.Execute("SELECT * INTO " & newTableName & " FROM [MS Access;DATABASE=" & fromDBFileName & ";Pwd=" & remotePassword & ";]." & "[" & remoteTableName & "] ")
            D.FileLog(LOG_FILE_DAO, "after select")
            Return True
        Catch ex As Exception
            D.FileLog(LOG_FILE_DAO, "Exception in CopyCDNPriceList")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Polls every 100 ms while the connection is open and still executing or fetching, with no
    ''' time limit. It returns at once when the connection is Nothing or closed.
    ''' </summary>
    Private Sub WaitForConnection()
        If _adoConn Is Nothing Then Return
        While (_adoConn.State And ObjectStateEnum.adStateOpen) = ObjectStateEnum.adStateOpen And
                ((_adoConn.State And ObjectStateEnum.adStateExecuting) = ObjectStateEnum.adStateExecuting Or (_adoConn.State And ObjectStateEnum.adStateFetching) = ObjectStateEnum.adStateFetching)
            Threading.Thread.Sleep(100)
        End While
    End Sub
    ''' <summary>
    ''' fieldName is upper-cased before the Try, so a Nothing name throws NullReferenceException to
    ''' the caller instead of returning False.
    ''' </summary>
    Public Function DoesFieldExist(tablename As String, fieldName As String) As Boolean
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim rs As Recordset = Nothing
        fieldName = fieldName.ToUpper
        Try
            ' The third restriction is TABLE_NAME, so only that table's column rows come back. The
            ' name match is case-insensitive, and any schema error, such as an unknown table,
            ' yields False.
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, tablename})

            While Not rs.EOF
                If FVSADODB(rs.Fields.Item("COLUMN_NAME")).ToUpper() = fieldName Then
                    ' Closing here and setting the variable to Nothing keeps the Finally block
                    ' from closing the recordset a second time.
                    rs.Close()
                    rs = Nothing
                    Return True
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            Return False
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Reads the unrestricted table schema, so views, saved queries and system tables match as well
    ''' as user tables. Names are compared upper-cased, and any exception yields False.
    ''' </summary>
    Public Function DoesTableExist(tablename As String) As Boolean
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        tablename = tablename.ToUpper
        Dim rs As Recordset = Nothing
        Try
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaTables)
            While Not rs.EOF
                If rs.Fields.Item("TABLE_NAME").Value.ToString().ToUpper = tablename Then
                    ' Returning from inside the Try still runs the Finally block, which closes the
                    ' schema recordset.
                    Return True
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            Return False
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        Return False
    End Function

    Public Function DoesQueryExist(queryName As String) As Boolean
        ' Works only because DoesTableExist reads schema rows of every TABLE_TYPE.
        Return DoesTableExist(queryName)
    End Function

    ''' <summary>
    ''' Reads the whole index schema without restrictions and matches both table and index name
    ''' case-insensitively; any error yields False.
    ''' </summary>
    Public Function DoesIndexExist(tablename As String, indexName As String) As Boolean
        'Determine if the given table has an index with the given name
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim rs As Recordset = Nothing
        tablename = tablename.ToUpper()
        indexName = indexName.ToUpper()

        Try
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaIndexes)
            While Not rs.EOF
                If rs.Fields("TABLE_NAME").Value.ToString.ToUpper.Equals(tablename) And rs.Fields("INDEX_NAME").Value.ToString.ToUpper.Equals(indexName) Then
                    Return True
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            Return False
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the primary-key and index schema rows for one table into locals that are then
    ''' discarded. Errors are swallowed, so the only effect is opening and closing the two schema
    ''' recordsets.
    ''' </summary>
    Public Sub DebugIndexes(tableName As String)
        Dim r As Recordset = Nothing
        Try
            r = Me.Connection.OpenSchema(SchemaEnum.adSchemaPrimaryKeys, New Object() {Nothing, Nothing, tableName})
            While Not r.EOF
                Dim columnName As String = r.Fields("COLUMN_NAME").Value.ToString
                r.MoveNext()
            End While
        Catch ex As Exception
        Finally
            If r IsNot Nothing Then
                r.Close()
            End If
            r = Nothing
        End Try

        Try
            ' For adSchemaIndexes the table name is the fifth restriction, hence the four Nothings
            ' before it.
            r = Me.Connection.OpenSchema(SchemaEnum.adSchemaIndexes, New Object() {Nothing, Nothing, Nothing, Nothing, tableName})
            While Not r.EOF
                Dim indexName As String = r.Fields("INDEX_NAME").Value.ToString
                Dim columnName As String = r.Fields("COLUMN_NAME").Value.ToString
                Dim is_unique As Boolean = r.Fields("UNIQUE").Value
                Dim primaryKey As Boolean = r.Fields("PRIMARY_KEY").Value
                r.MoveNext()
            End While
        Catch ex As Exception
        Finally
            If r IsNot Nothing Then
                r.Close()
            End If
            r = Nothing
        End Try
    End Sub

    Public Sub CopyIndexes(ByRef dbOld As DBADO, sourceTable As String)
        ' Used when dbOld is another database that holds a table of the same name as this one's
        ' target.
        CopyIndexes(dbOld, sourceTable, sourceTable)
    End Sub

    ''' <summary>
    ''' Index definitions are read from dbOld but created on Me, so source and target may be
    ''' different databases. Exceptions from the schema read or from Execute propagate to the
    ''' caller; only the schema recordset is cleaned up.
    ''' </summary>
    Public Sub CopyIndexes(ByRef dbOld As DBADO, sourceTable As String, targetTable As String)
        Dim rsIndex As Recordset = Nothing
        Try
            rsIndex = dbOld.Connection.OpenSchema(SchemaEnum.adSchemaIndexes, New Object() {Nothing, Nothing, Nothing, Nothing, sourceTable})
            Dim indexColumns As New Dictionary(Of String, List(Of String))
            Dim indexUnique As New Dictionary(Of String, Boolean)
            Dim indexPrimary As New Dictionary(Of String, Boolean)
            ' The schema returns one row per indexed column. Rows are grouped by INDEX_NAME, and
            ' the unique and primary flags are taken from each index's first row, so rows (IX_A,
            ' Col1) and (IX_A, Col2) become one entry with columns Col1 and Col2.
            While Not rsIndex.EOF
                Dim indexName As String = rsIndex.Fields("INDEX_NAME").Value.ToString
                Dim columnName As String = rsIndex.Fields("COLUMN_NAME").Value.ToString
                Dim is_unique As Boolean = rsIndex.Fields("UNIQUE").Value
                Dim primaryKey As Boolean = rsIndex.Fields("PRIMARY_KEY").Value
                If Not indexColumns.ContainsKey(indexName) Then
                    indexColumns.Add(indexName, New List(Of String))
                    indexUnique.Add(indexName, is_unique)
                    indexPrimary.Add(indexName, primaryKey)
                End If
                indexColumns(indexName).Add(columnName)
                rsIndex.MoveNext()
            End While
            For Each indexName As String In indexColumns.Keys
                ' Brackets every column, so the list for IX_A above becomes "[Col1], [Col2]".
                Dim columnList As String = "[" + String.Join("], [", indexColumns(indexName)) + "]"
                ' Primary keys are added as a named constraint without the DoesIndexExist test
                ' used for ordinary indexes below.
                If indexPrimary(indexName) Then
                    Me.Execute(String.Format("ALTER TABLE [{0}] ADD CONSTRAINT {1} PRIMARY KEY ({2})", targetTable, indexName, columnList))
                Else
                    If Not Me.DoesIndexExist(targetTable, indexName) Then
                        Dim sql = "CREATE " + If(indexUnique(indexName), "UNIQUE ", "") +
                         "INDEX [" + indexName + "] " +
                         "ON [" + targetTable + "] (" + columnList + ")"
                        Me.Execute(sql)
                    End If
                End If
            Next
        Finally
            If rsIndex IsNot Nothing Then
                rsIndex.Close()
            End If
            rsIndex = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Names the index after its columns: a single column yields an index named like the column,
    ''' and two columns are joined with "_". CreateIndex("Orders", "Zip", "City", False) issues
    ''' CREATE INDEX Zip_City ON [Orders] ([Zip],[City]). The method returns without action when
    ''' that name already exists.
    ''' </summary>
    Public Sub CreateIndex(tableName As String, indexName As String, IndexName2 As String, unique As Boolean)
        Dim sql As String
        If unique Then
            sql = "CREATE UNIQUE INDEX"
        Else
            sql = "CREATE INDEX"
        End If
        If Not String.IsNullOrWhiteSpace(IndexName2) Then
            If Me.DoesIndexExist(tableName, indexName + "_" + IndexName2) Then Exit Sub
            sql = String.Format("{0} {1} ON [{2}] ([{3}],[{4}])", sql, indexName & "_" & IndexName2, tableName, indexName, IndexName2)
        Else
            If Me.DoesIndexExist(tableName, indexName) Then Exit Sub
            sql = String.Format("{0} {1} ON [{2}] ([{3}])", sql, indexName, tableName, indexName)
        End If
        Me.Execute(sql)
    End Sub
    ''' <summary>
    ''' Tries the column schema first, in table order. If that yields no names or fails, it falls
    ''' back to the field list of a SELECT * on the table; errors in either step are ignored, so an
    ''' unreadable table gives an empty list.
    ''' </summary>
    Public Function GetColumnNames(tablename As String) As List(Of String)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim columnNameList = New List(Of String)()

        Dim rs As Recordset = Nothing
        Try
            ' The third restriction is TABLE_NAME; the first two, catalog and schema, are left
            ' open.
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaColumns, New String() {vbNullString, Nothing, tablename})
            ' The schema rowset is not guaranteed to be in column order, so sorting on
            ' ORDINAL_POSITION makes the list follow the table's column order.
            rs.Sort = "ORDINAL_POSITION"
            While Not rs.EOF
                columnNameList.Add(FVSADODB(rs.Fields.Item("COLUMN_NAME")))
                rs.MoveNext()
            End While
            ' didn't find any columns... try a select with * resultset
            If columnNameList.Count > 0 Then Return columnNameList
        Catch ex As Exception
            ' ignore
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try

        Dim rsSelect As Recordset = Nothing
        Try
            ' A forward-only, read-only cursor is enough because only the Fields metadata is read,
            ' never the rows.
            rsSelect = OpenRecordSet($"SELECT * FROM [{tablename}]", CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            For index = 0 To rsSelect.Fields.Count - 1
                columnNameList.Add(rsSelect.Fields.Item(index).Name)
            Next
        Catch ex As Exception
            ' ignore
        Finally
            If rsSelect IsNot Nothing Then
                rsSelect.Close()
                rsSelect = Nothing
            End If
        End Try
        Return columnNameList
    End Function

    ''' <summary>
    ''' Lists user tables only when the provider honours the TABLE_TYPE restriction. Otherwise the
    ''' fallback lists every schema row, with names de-duplicated through a HashSet whose
    ''' enumeration order is not defined. Errors in the fallback are swallowed.
    ''' </summary>
    Public Function GetTableList() As List(Of String)
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException("ADO connection is closed.")
        End If

        Dim tableList = New List(Of String)

        Dim rs As Recordset = Nothing
        Try
            ' Restrictions are catalog, schema, table name and table type; "TABLE" excludes views
            ' and system tables.
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaTables, New String() {vbNullString, Nothing, Nothing, "TABLE"})
            While Not rs.EOF
                tableList.Add(rs.Fields.Item("TABLE_NAME").Value)
                rs.MoveNext()
            End While
        Catch ex As Exception
            Try
                rs = _adoConn.OpenSchema(SchemaEnum.adSchemaTables)
                Dim uset = New HashSet(Of String)()
                Dim tableName As String
                While Not rs.EOF
                    tableName = rs.Fields.Item("TABLE_NAME").Value
                    uset.Add(tableName)
                    rs.MoveNext()
                End While
                tableList.AddRange(uset)
            Catch
            End Try
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try

        Return tableList
    End Function

    Public Sub Execute(sql As String)
        ' Synchronous form, so the statement has finished when this returns.
        Execute(sql, False)
    End Sub

    ''' <summary>
    ''' Runs a statement that returns no rows and stores the affected-row count in RecordsAffected.
    ''' Even with async True, WaitForConnection polls until the executing flag clears, so the caller
    ''' is still blocked until the statement ends. Timing is logged only for runs longer than one
    ''' second.
    ''' </summary>
    Public Sub Execute(sql As String, async As Boolean)
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        ' Declared as an Object holding a Long so the COM call can write the affected-row count
        ' back through it.
        Dim rows As Object = 0L
        Dim st As DateTime = DateTime.Now
        If async Then
            _adoConn.Execute(sql, rows, ADODB.ExecuteOptionEnum.adAsyncExecute Or ADODB.ExecuteOptionEnum.adExecuteNoRecords)
        Else
            _adoConn.Execute(sql, rows, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
        End If
        WaitForConnection()
        _lastRecordsAffected = rows
        doDebugTiming(st, sql, "Execute", CursorTypeEnum.adOpenForwardOnly, CType(0, LockTypeEnum), 0)
    End Sub

    ' Write a file to the file system from a resource string, used to extract bundled databases and DLLs out of the application into the runtime file system
    Public Shared Sub CreateDatabase(databaseName As String, resourceFile As Byte(), Optional preserve As Boolean = False)
        ' With preserve False an existing file is deleted and rewritten from the bytes; with
        ' preserve True an existing file is left alone and only a missing one is written.
        If File.Exists(databaseName) Then
            ' if preserve is true, then do not create if already exists
            If Not preserve Then File.Delete(databaseName)
        End If
        If Not File.Exists(databaseName) Then File.WriteAllBytes(databaseName, resourceFile)
    End Sub
    ''' <summary>
    ''' Makes up to three attempts, sleeping one second after each of the first two failures. The
    ''' third failure throws a new exception that carries the last message and wraps the original.
    ''' </summary>
    Public Shared Function OpenDatabaseRetry(databaseName As String) As DBADO
        Dim retryCount As Integer = 0
        Dim success As Boolean = False
        Do
            retryCount += 1
            Try
                Return OpenDatabase(databaseName)
            Catch ex As Exception
                If 3 = retryCount Then Throw New Exception(ex.Message, ex)
                Threading.Thread.Sleep(1000)
            End Try
        Loop While Not success And retryCount < 3
        Return Nothing
    End Function
    ''' <summary>
    ''' Picks the type from the extension. ".PJF64" does not end with ".PJF", so it reaches its own
    ''' branch as Accdb; every other name opens as Access2000. All three branches use LENIENT, no
    ''' header and no password.
    ''' </summary>
    Public Shared Function OpenDatabase(databaseName As String) As DBADO
        Dim db As New DBADO
        Try
            If databaseName.ToUpper.EndsWith(".PJF") Then
                db.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
            ElseIf databaseName.ToUpper.EndsWith(".PJF64") Then
                db.OpenADODB(databaseName, DatabaseTypeEnum.Accdb, False, "", OpenTypeEnum.LENIENT)
            Else
                db.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
            End If
            Return db
        Catch ex As Exception
            ' Adds the file name to the message and keeps the original exception as
            ' InnerException.
            Throw New Exception(Le(" - ") + Lt("Failed on:") & Space(1) & databaseName & vbCrLf & vbTab & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Header defaults to True here; envset is False, so under LENIENT a name with no project
    ''' extension is opened read-only and exclusive.
    ''' </summary>
    Public Shared Function OpenDatabase(databaseName As String, dataType As DatabaseTypeEnum, Optional header As Boolean = True, Optional password As String = "") As DBADO
        Dim db As New DBADO
        db.OpenADODB(databaseName, dataType, header, password, False, OpenTypeEnum.LENIENT)
        Return db
    End Function

    Public Shared Function OpenDatabase(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, strict As OpenTypeEnum) As DBADO
        Dim db As New DBADO
        db.OpenADODB(databaseName, dataType, header, password, strict)
        Return db
    End Function

    ''' <summary>
    ''' envset True makes LENIENT choose read-write mode for a settings file that does not end in a
    ''' project extension.
    ''' </summary>
    Public Shared Function OpenDatabaseSettings() As DBADO
        Dim db As New DBADO
        db.OpenADODB(GetSettingsFile(), DatabaseTypeEnum.Access2000, False, "", True, OpenTypeEnum.LENIENT)
        Return db
    End Function

    Public Shared Function OpenODBCDatabase(odbcConnectionString As String) As DBADO
        Dim db As New DBADO
        db.OpenADODBODBC(odbcConnectionString)
        Return db
    End Function
    ''' <summary>
    ''' Convenience overload that passes envset as False.
    ''' </summary>
    Private Sub OpenADODB(databasename As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, strict As OpenTypeEnum)
        OpenADODB(databasename, dataType, header, password, False, strict)
    End Sub

    ''' <summary>
    ''' Resolves the mode and provider string, opens the connection with a fallback provider where
    ''' one exists, and records the open's metadata only on success. The VisualFoxPro and ODBC
    ''' branches hand off to OpenADODBODBC, which does its own bookkeeping.
    ''' </summary>
    Private Sub OpenADODB(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, envset As Boolean, strict As OpenTypeEnum)
        ' The password appears in the log only as "***" or an empty field, never as its value.
        D.FileLog(LOG_FILE_DAO, "Enter openADODB (" & databaseName & "," & dataType & "," & header & "," & If(String.IsNullOrEmpty(password), "", "***") & "," & envset & "," & strict & ")")
        Dim connection As String = ""
        Dim connection2 As String = ""
        Dim hdr As String = If(header, "YES", "NO")
        Dim lcaseDataBasename As String = databaseName.ToLower
        Dim connctCounter As Integer = 0
        ' Set before the open is attempted; the failure path calls Close, which clears it again.
        _databaseName = databaseName
        ' An existing connection object is reused, so Mode must be assigned again below before
        ' Open.
        If _adoConn Is Nothing Then
            'open up the adoConnection Object

            _adoConn = New Connection
        End If

        'NOTE: the move to the new source control with changing from PJF to PJF64 broke the current source database. for this reason we are being strict in this scenario ONLY
        If strict = OpenTypeEnum.LENIENT Then
            ' Under LENIENT the extension decides the mode. ".pjf" and ".pjf64" files get
            ' exclusive sharing, settings files (envset) get read-write, and anything else gets
            ' read plus exclusive. A ".pjf" file passed as ExcelOld is also coerced to Access2000
            ' here.
            If lcaseDataBasename.EndsWith(".pjf") Then
                'this coerces the database to be PJF regardless of what is stored in the propertyList
                If Not dataType = DatabaseTypeEnum.Access2000 And dataType <> DatabaseTypeEnum.Accdb Then
                    dataType = DatabaseTypeEnum.Access2000
                End If
                _adoConn.Mode = ConnectModeEnum.adModeShareExclusive
            ElseIf lcaseDataBasename.EndsWith(".pjf64") Then
                'this coerces the database to be PJF regardless of what is stored in the propertyList
                If dataType <> DatabaseTypeEnum.Accdb Then
                    dataType = DatabaseTypeEnum.Accdb
                End If
                _adoConn.Mode = ConnectModeEnum.adModeShareExclusive
            ElseIf envset Then
                _adoConn.Mode = ConnectModeEnum.adModeReadWrite
            Else
                _adoConn.Mode = ConnectModeEnum.adModeRead Or ConnectModeEnum.adModeShareExclusive
            End If
        End If


        ' An empty password stays "" and adds nothing to the connection string; any other value
        ' becomes the provider's database-password property.
        If Not "" = password Then
            password = "Jet OLEDB:Database Password=" & password & ";"
        End If
        ' connection is the first provider string to try. connection2, set only for ExcelOld,
        ' dBase and the Access types, is the ACE fallback used when the first open fails.
        Select Case dataType
            Case DatabaseTypeEnum.ExcelOld
                connection = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Excel 8.0;IMEX=1;HDR=" & hdr & "';"
                connection2 = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 8.0;IMEX=1;HDR=" & hdr & "';"
            Case DatabaseTypeEnum.ExcelXLSX ' 107
                connection = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Xml;IMEX=1;HDR=" & hdr & "';"
                databaseName = StripExtension(databaseName) ' fix to ensure that if there's a .xlsx on it the extension is stripped.
            Case DatabaseTypeEnum.ExcelXLSB '108
                connection = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0;IMEX=1;HDR=" & hdr & "';"
                databaseName = StripExtension(databaseName) ' fix to ensure that if there's a .xlsx on it the extension is stripped.
            Case DatabaseTypeEnum.ExcelXLSM '109
                connection = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Macro;HDR=" & hdr & "';"
                databaseName = StripExtension(databaseName) ' fix to ensure that if there's a .xlsx on it the extension is stripped.
            Case DatabaseTypeEnum.DBase3, DatabaseTypeEnum.DBase4, DatabaseTypeEnum.DBase5 'dbase
                connection = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=DBase IV;"
                connection2 = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties=DBase IV;"
            Case DatabaseTypeEnum.VisualFoxPro 'Visual FOx
                ' Exit Sub skips the bookkeeping below; OpenADODBODBC records the type as ODBC,
                ' not VisualFoxPro.
                OpenADODBODBC("Driver={Microsoft Visual FoxPro Driver};SourceType = DBF;SourceDB = " & databaseName & ";Exclusive=Yes")
                Exit Sub
            Case DatabaseTypeEnum.Access97, DatabaseTypeEnum.Access2000
                ' This overrides the mode chosen in the LENIENT block, so Access97/Access2000
                ' files, including ".pjf" names, open read-write rather than exclusive; exclusive
                ' sharing survives only for the Accdb case.
                _adoConn.Mode = ConnectModeEnum.adModeReadWrite
                connection = "Provider=Microsoft.Jet.OLEDB.4.0;"
                connection2 = "Provider=Microsoft.ACE.OLEDB.12.0;"
            Case DatabaseTypeEnum.Accdb, DatabaseTypeEnum.PJF
                connection = "Provider=Microsoft.ACE.OLEDB.12.0;"
            Case DatabaseTypeEnum.TextDelimited 'textfile
                connection = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='text;HDR=" & hdr & ";FMT=Delimited';"
            Case DatabaseTypeEnum.TextFixed 'textfile
                connection = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='text;HDR=" & hdr & ";FMT=Fixed';"
            Case DatabaseTypeEnum.Paradox 'paradox
                connection = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Paradox 5.x';"
            Case DatabaseTypeEnum.ODBC ' ODBC
                ' For the ODBC type, databaseName is a connection string or a path to a .dsn file
                ' rather than a database file.
                OpenADODBODBC(databaseName)
                'open the odbc driver
                Exit Sub
            Case Else
                ' Thrown before the Try below, so this error reaches the caller without the Close
                ' cleanup.
                Throw New ArgumentException(Lt("Invalid data type for database open:") & Space(1) & dataType)
        End Select
        Try
            D.FileLog(LOG_FILE_DAO, "In openADODB conn=" & connection & "Data Source='" & databaseName & "';")
            If Not "" = connection Then
                connctCounter += 1
                Try
                    ' The path is wrapped in double quotes so spaces or semicolons in it stay part
                    ' of the Data Source value.
                    _adoConn.Open(ConnectionString:=connection & "Data Source=" & Chr(34) & databaseName & Chr(34) & ";" & password)
                Catch ex As Exception
                    Select Case dataType
                        ' The newer Excel formats have no fallback provider, so any open failure
                        ' is reported as a corrupt or protected workbook and the provider's own
                        ' message is dropped.
                        Case DatabaseTypeEnum.ExcelXLSX, DatabaseTypeEnum.ExcelXLSM, DatabaseTypeEnum.ExcelXLSB
                            Throw New ArgumentException(Lt("Excel workbook might be corrupt or password protected, remove the password to use."))
                    End Select
                    If Not "" = connection2 Then
                        Try
                            _adoConn.Open(ConnectionString:=connection2 & "Data Source=" & Chr(34) & databaseName & Chr(34) & ";" & password)
                        Catch ex2 As Exception
                            ' dBase files get a third attempt through the Visual FoxPro ODBC
                            ' driver. OpenADODBODBC swallows its own errors, so a failure here
                            ' returns normally with the connection closed instead of throwing.
                            If dataType = DatabaseTypeEnum.DBase3 Or dataType = DatabaseTypeEnum.DBase4 Or dataType = DatabaseTypeEnum.DBase5 Then
                                OpenADODBODBC("Driver={Microsoft Visual FoxPro Driver};SourceType = DBF;SourceDB = " & databaseName & ";Exclusive=Yes")
                            Else
                                ' Rethrown into the outer Catch, which logs, calls Close and
                                ' throws again.
                                Throw ex2
                            End If
                            Exit Sub
                        End Try
                    End If
                End Try
            End If
            ' Reached only after a successful Open; each open consumes one value of the shared
            ' counter.
            uniqueID = CStr(nextUnique)
            nextUnique = nextUnique + 1
            _connectionType = dataType
            _header = header
            _password = password
            ' Records the mode the connection actually opened with.
            _readMode = _adoConn.Mode
        Catch ex As Exception
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB conn=" & connection & "Data Source='" & databaseName & "';")
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB Exception= " & ex.StackTrace & Environment.NewLine & ex.ToString)
            ' Resets the instance to the closed state before the exception leaves, so a failed
            ' open never leaves a half-open connection behind.
            Close()
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Accepts either a connection string or a path to an existing file ending in ".dsn". Errors
    ''' are logged, may prompt for a driver install, and end in Close without being rethrown, so
    ''' callers see failure only as Connected False or a closed State.
    ''' </summary>
    Public Sub OpenADODBODBC(odbcConnectionString As String)
        If _adoConn Is Nothing Then
            'open up the adoConnection Object
            _adoConn = New Connection
        End If
        ' EndsWith is case-sensitive here, so "X.DSN" is treated as a connection string, not a DSN
        ' file.
        Dim path = File.Exists(odbcConnectionString) And odbcConnectionString.EndsWith(".dsn")
        If path Then
            odbcConnectionString = getDSNConnectionString(odbcConnectionString)
        End If
        Try
            'Hit this once
            If Not "" = odbcConnectionString Then
                ' ODBC connections are always requested read-only.
                _adoConn.Mode = ConnectModeEnum.adModeRead
                _adoConn.Open(ConnectionString:=odbcConnectionString)
            End If
            ' Also runs when the string is empty, which marks the instance as ODBC without opening
            ' anything.
            uniqueID = CStr(nextUnique)
            nextUnique = nextUnique + 1
            _connectionType = DatabaseTypeEnum.ODBC
            _header = False
            _password = odbcConnectionString
            _readMode = _adoConn.Mode
        Catch ex As Exception
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODBODBC conn=" & odbcConnectionString)
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODBODBC Exception= " & ex.StackTrace & Environment.NewLine & ex.ToString)
            ' The driver prompt appears only for the provider's "no default driver specified"
            ' message or for errors raised by the ODBC provider itself; other failures go straight
            ' to Close.
            If ex.Message.Contains("no default driver specified") OrElse ex.Source.Equals("Microsoft OLE DB Provider for ODBC Drivers") Then
                If IAddressMessage(Nothing, MessageType.mtInformation, Lt("iAddress couldn't find the Visual Fox Pro driver. Would you like to install the Visual Fox Pro Drivers?"), Lt("Visual Fox Pro Drivers Missing"), False) = DialogResult.Yes Then
                    ' Runs an installer kept next to the application and waits for it to finish.
                    ' When that file is missing, a second prompt offers to open a web search for
                    ' it.
                    If File.Exists(AddDirSep(GetApplicationPath()) + "VFPODBC.msi") = False Then
                        'there's probably a better way to link the installers
                        If DialogResult.Yes = IAddressMessage(Nothing, MessageType.mtInformation, Lt("Unable to find the Visual Fox Pro driver installer. Would you like to be directed to the installer?"), Lt("Unable to Find Visual Fox Pro driver"), False) Then
                            Process.Start(Le("https://www.google.com/search?q=" + Chr(34) + "vfpodbc.msi" + Chr(34) + "+download"))
                        End If
                    Else
                        Dim p As Process = Process.Start(AddDirSep(GetApplicationPath()) + "VFPODBC.msi", "")
                        p.WaitForExit()
                    End If
                End If
            End If
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a connection string from six keys read from the .dsn file; only Exclusive has a
    ''' default, "0".
    ''' </summary>
    Private Function getDSNConnectionString(dsnFile As String) As String
        Dim dsn As New Properties()
        Using reader As New StreamReader(dsnFile)
            dsn.load(reader)
            reader.Close()
        End Using
        Return "DBQ=" + dsn.GetProperty("DBQ") + ";" +
        "DefaultDir=" + dsn.GetProperty("DefaultDir") + ";" +
        "DRIVER=" + dsn.GetProperty("DRIVER") + ";" +
        "DriverId=" + dsn.GetProperty("DriverId") + ";" +
        "Exclusive=" + dsn.GetProperty("Exclusive", "0") + ";" +
        "FIL=" + dsn.GetProperty("FIL") + ";"
    End Function

    ''' <summary>
    ''' Copies every row of an ADO recordset into a new DataTable through OleDbDataAdapter.Fill; a
    ''' Nothing recordset gives Nothing.
    ''' </summary>
    Function OpenDataTable(ByRef rs As Recordset) As DataTable
        If rs Is Nothing Then
            Return Nothing
        Else
            Dim data As New OleDbDataAdapter
            Dim table As New DataTable
            data.Fill(table, rs)
            OpenDataTable = table
        End If
    End Function

    ''' <summary>
    ''' Opens a whole table directly (adCmdTableDirect). The default is a keyset cursor with
    ''' optimistic locking; _dynamic switches to a dynamic cursor and _readOnly to a read-only lock.
    ''' A blank name or a schema error gives Nothing.
    ''' </summary>
    Public Function OpenTable(tablename As String, Optional _dynamic As Boolean = False, Optional _readOnly As Boolean = False) As Recordset
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        If String.IsNullOrWhiteSpace(tablename) Then Return Nothing
        ' let ADO deterime the best cursor lock given both parameters
        Dim _cursorType As CursorTypeEnum = CursorTypeEnum.adOpenKeyset
        Dim _lockType As LockTypeEnum = LockTypeEnum.adLockOptimistic
        Dim _schemaTablename As String = ""

        If _dynamic Then _cursorType = CursorTypeEnum.adOpenDynamic
        If _readOnly Then _lockType = LockTypeEnum.adLockReadOnly

        Dim rs As Recordset = Nothing
        Try
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaTables)
            While Not rs.EOF
                ' '$' and single quotes are ignored on both sides, so "Sheet1" finds Excel's
                ' "Sheet1$" entry and the schema's own spelling is used for the open. With no
                ' match, the caller's name is used unchanged.
                If FVSADODB(rs.Fields.Item("TABLE_NAME")).Replace("$", "").Replace("'", "").Trim = tablename.Replace("$", "").Replace("'", "").Trim Then
                    _schemaTablename = FVSADODB(rs.Fields.Item("TABLE_NAME"))
                    Exit While
                End If
                rs.MoveNext()
            End While
        Catch
            Return Nothing
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        If String.IsNullOrWhiteSpace(_schemaTablename) Then
            _schemaTablename = tablename
        End If
        Return OpenRecordSet(_schemaTablename, _cursorType, _lockType, CommandTypeEnum.adCmdTableDirect)
    End Function

    Function OpenForwardOnly(sql As String) As Recordset
        Return OpenRecordSet(sql, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
    End Function

    ''' <summary>
    ''' The default form is updatable (keyset cursor, optimistic locks).
    ''' </summary>
    Public Function OpenRecordSet(sql As String) As Recordset
        Return OpenRecordSet(sql, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
    End Function

    ''' <summary>
    ''' Makes up to three attempts, reusing the same Recordset object and waiting for the connection
    ''' before each. The exact message "Syntax error in FROM clause." stops retrying at once and
    ''' returns Nothing rather than throwing. Other errors pause after the first two failures and
    ''' rethrow on the third.
    ''' </summary>
    Public Function OpenRecordSet(sql As String, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Optional Options As Integer = CommandTypeEnum.adCmdUnspecified) As Recordset
        Dim attempts As Integer = 3
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim _rs As Recordset = New Recordset
        While attempts > 0
            Try
                WaitForConnection()
                _rs.Open(sql, _adoConn, CursorType, LockType, Options)
                Return _rs
            Catch ex As Exception
                attempts -= 1
                ' Compared by exact text, so a provider that words this error differently goes
                ' down the retry path.
                If ex.Message.Equals("Syntax error in FROM clause.") Then
                    attempts = 0
                    D.FileLog(LOG_FILE_DAO, "SQL=" & sql & Environment.NewLine & ex.Message)
                ElseIf attempts > 0 Then
                    ' on an error wait 500 milliseconds and GC collect (that'll release the MSAccess locks if it's been idle)
                    GC.Collect()
                    ' DoEvents processes pending window messages during the pause, so UI event
                    ' handlers can run while the call is retrying.
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(500)
                Else
                    Throw
                End If
            End Try
        End While
        Return Nothing
    End Function
    ''' <summary>
    ''' The result is a percentage of the 1-based position: record 25 of 200 gives 12.5. RecordCount
    ''' runs twice, and each call may scan the recordset.
    ''' </summary>
    Public Shared Function PercentPosition(ByRef rs As Recordset, ByRef db As DBADO) As Single
        If RecordCount(rs, db) = 0 Then Return 0
        Return (rs.AbsolutePosition / RecordCount(rs, db)) * 100
    End Function
    ''' <summary>
    ''' Returns a Command bound to this connection with Prepared set, so the provider compiles it on
    ''' first execution and reuses it; the caller adds parameters and executes it.
    ''' </summary>
    Public Function PrepareStatement(sql As String) As Command
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim cmd As Command = New Command
        cmd.ActiveConnection = _adoConn
        cmd.CommandText = sql
        cmd.Prepared = True ' adPrepared
        PrepareStatement = cmd
    End Function

    ''' <summary>
    ''' The recordset is filled into a DataTable named "temp" through OleDbDataAdapter; the caller
    ''' still owns rs.
    ''' </summary>
    Public Function GetDataTable(ByRef rs As Recordset) As DataTable
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))


        Dim dt As New DataTable("temp")
        Using da As New System.Data.OleDb.OleDbDataAdapter
            da.Fill(dt, rs)
        End Using
        Return dt
    End Function
    ''' <summary>
    ''' Opens the SQL with the default keyset/optimistic cursor, fills a DataTable named "SQL" and
    ''' then closes the recordset.
    ''' </summary>
    Public Function GetDataTable(sql As String) As DataTable
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim rs As Recordset = Me.OpenRecordSet(sql)
        Dim dt As New DataTable("SQL")
        Using da As New System.Data.OleDb.OleDbDataAdapter
            da.Fill(dt, rs)
        End Using
        If rs IsNot Nothing Then rs.Close()
        Return dt
    End Function
    ''' <summary>
    ''' Returns the first column of the first row as a Long, or 0 when there are no rows. A DBNull
    ''' value or any other error is logged and also yields 0.
    ''' </summary>
    Friend Function getCountFromSSQL(sql As String) As Long
        Dim rs As Recordset = Nothing
        Try
            rs = Me.OpenRecordSet(sql)
            If Not rs.EOF Then
                ' The Finally block still closes the recordset after this early return.
                Return Convert.ToInt64(rs.Fields(0).Value)
            End If
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            D.FileLog(LOG_FILE_DAO_ERROR, "In getCountFromSSQL sql=" & sql)
            D.FileLog(LOG_FILE_DAO_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
        Finally
            If rs IsNot Nothing Then rs.Close() : rs = Nothing
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Set by OpenADODB and cleared by Close; OpenADODBODBC never sets it, so a direct ODBC open
    ''' reports "".
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return _databaseName
        End Get
    End Property
    ''' <summary>
    ''' The connection's integer State is turned into text and parsed back, so 1 becomes adStateOpen
    ''' and a combined value such as 5 keeps both flag bits. A failed parse leaves 0, adStateClosed.
    ''' </summary>
    Public ReadOnly Property State As ObjectStateEnum
        Get
            If _adoConn Is Nothing Then Return ObjectStateEnum.adStateClosed
            Dim t As ObjectStateEnum
            [System].Enum.TryParse(_adoConn.State.ToString(), t)
            Return t
        End Get
    End Property

    ''' <summary>
    ''' True only means a connection object exists, not that it is open; use State to tell open from
    ''' closed.
    ''' </summary>
    Public ReadOnly Property Connected As Boolean
        Get
            Return _adoConn IsNot Nothing
        End Get
    End Property
    Public ReadOnly Property Connection As Connection
        Get
            Return _adoConn
        End Get
    End Property

    ''' <summary>
    ''' For Visual FoxPro and for dBase files opened through the ODBC fallback this reports ODBC,
    ''' because OpenADODBODBC sets it.
    ''' </summary>
    Public ReadOnly Property Connect As DatabaseTypeEnum
        Get
            Return _connectionType
        End Get
    End Property

    Public ReadOnly Property RecordsAffected As Long
        Get
            Return _lastRecordsAffected
        End Get
    End Property

    ''' <summary>
    ''' True for the types whose branch in OpenADODB sets only an ACE provider string, with no Jet
    ''' string and no fallback.
    ''' </summary>
    Public ReadOnly Property IsACEOnly As Boolean
        Get
            Return _connectionType = DatabaseTypeEnum.Accdb Or _connectionType = DatabaseTypeEnum.ExcelXLSB Or _connectionType = DatabaseTypeEnum.ExcelXLSM Or _connectionType = DatabaseTypeEnum.ExcelXLSX
        End Get
    End Property

#Region "STDRecordSetUtilsAdodb"
    ''' <summary>
    ''' Counts every character type as a string, including the long memo types that
    ''' IsColumnLargeString singles out.
    ''' </summary>
    Public Shared Function IsColumnString(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            Case DataTypeEnum.adBSTR, DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adVarWChar, DataTypeEnum.adLongVarWChar
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnLargeString(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            Case DataTypeEnum.adLongVarChar, DataTypeEnum.adLongVarWChar
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnNumeric(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            ' Excludes adTinyInt, which IsColumnBoolean claims, and the unsigned types, which
            ' ToValidType maps to signed ones.
            Case DataTypeEnum.adSmallInt, DataTypeEnum.adInteger, DataTypeEnum.adSingle,
                DataTypeEnum.adDouble, DataTypeEnum.adCurrency, DataTypeEnum.adDecimal, DataTypeEnum.adBigInt, DataTypeEnum.adNumeric, DataTypeEnum.adVarNumeric
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnBoolean(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            ' adTinyInt is classed as boolean here, so a one-byte integer column is treated like a
            ' yes/no field.
            Case DataTypeEnum.adBoolean, DataTypeEnum.adTinyInt
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnDate(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp
                Return True
        End Select
        Return False
    End Function

    '// hopefully fast way to get recordcount of a resultset - when jet minds

    Public Shared Function RecordCount(ByRef rs As Recordset, ByRef db As DBADO) As Integer
        ' Tries three ways in turn: a count(*) query over rs.Source when RecordCount equals the
        ' marker value in the test below, then the provider's own RecordCount when it is known,
        ' and finally a full scan. A Nothing recordset or database returns 0 before any timing is
        ' logged.
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DBADO.RecordCount:")
        Dim s As Stopwatch = Stopwatch.StartNew()
        s.Reset()
        s.Start()

        Dim rCount As Integer = 0

        If rs Is Nothing OrElse db Is Nothing Then
            Return rCount
        End If

        ' if the Jet provider hasn't defined a recordcount... they define it as 4294967295 (huge number)
        If 4294967295 = rs.RecordCount And db IsNot Nothing Then
            ' the rs.RecordCount is unknown so let's create a count(*) recordset and see if we can figure it out
            Dim rsCount As Recordset = Nothing
            Try
                D.FileLog(D.LOG_FILE_STOPWATCH, "OpenRecordSet(" + Chr(34) + "Select count(*) FROM " & rs.Source.ToString() & ")")
                rsCount = db.OpenRecordSet("Select count(*) FROM " & rs.Source.ToString)
                If rsCount IsNot Nothing AndAlso Not rsCount.BOF AndAlso Not rsCount.EOF Then
                    rCount = FVIADODB(rsCount.Fields(0), 0)
                    Return rCount
                End If
            Catch ex As Exception
                ' on error let's try this:
                ' sometimes when querying a table using select * from tablename and an iRILL query.xls records exist, 
                ' the queries count* syntax fails upon counting, so we need to drop the '$' from the xls and query again
                If rs.Source.ToString.EndsWith("$") Then
                    Try
                        D.FileLog(D.LOG_FILE_STOPWATCH, "OpenRecordSet(" + Chr(34) + "Select count(*) FROM " & rs.Source.ToString.Replace("$", "") & ")")
                        rsCount = db.OpenRecordSet("select count(*) from " & rs.Source.ToString.Replace("$", ""))
                        If Not rsCount.BOF AndAlso Not rsCount.EOF Then
                            Return FVIADODB(rsCount.Fields(0), 0)
                        End If
                    Catch
                        ' ignore
                    End Try
                End If
            Finally
                If rsCount IsNot Nothing Then rsCount.Close()
            End Try
        End If

        ' a known number is avilable (common for most ISAM indexed tables)
        If Not -1 = rs.RecordCount And Not 4294967295 = rs.RecordCount Then
            ' -1 is ADO's value for an unknown count. A known count at or above 2147483647 comes
            ' back as 0 through MaximumInteger.
            Return MaximumInteger(rs.RecordCount)
        End If
        ' we can't get a reply to the count(*) select, so cut bait and start linear scan count.
        ' if we are already BOF and EOF (no records), we don't need to spend the cycles to check.
        If rs.BOF And rs.EOF Then
            ' the recordset has ZERO records or is not initiailzed, return zilch., you have to scan the entire table - slow, but just have to have it?
            Return 0
        End If
        ' The scan moves the cursor. Afterwards it returns to the first record and moves forward
        ' to the 1-based position saved here.
        Dim r As Integer = MaximumInteger(rs.AbsolutePosition)
        rs.MoveFirst()
        While Not rs.EOF
            rCount += 1
            rs.MoveNext()
        End While
        rs.MoveFirst()
        If r > 0 Then rs.Move(r - 1)
        s.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DBADO.RecordCount:" + s.Elapsed.ToString)
        Return rCount
    End Function

    ''' <summary>
    ''' Values below Int32.MaxValue pass through, and anything larger, including 2147483647 itself,
    ''' becomes 0; 3,000,000,000 returns 0.
    ''' </summary>
    Private Shared Function MaximumInteger(value As Long) As Integer
        If value < 2147483647 Then Return CInt(value)
        Return 0
    End Function

    ''' <summary>
    ''' Narrows column types before reuse: adVarChar and adIUnknown become adVarWChar, adDBDate
    ''' becomes adDate, and each unsigned integer maps to the signed type of the same width, so
    ''' adUnsignedInt gives adInteger. Every other type is returned unchanged.
    ''' </summary>
    Public Shared Function ToValidType(fieldType As DataTypeEnum) As DataTypeEnum
        If fieldType = DataTypeEnum.adVarChar Then
            Return DataTypeEnum.adVarWChar
        ElseIf fieldType = DataTypeEnum.adDBDate Then
            Return DataTypeEnum.adDate
        ElseIf fieldType = DataTypeEnum.adUnsignedBigInt Then
            Return DataTypeEnum.adBigInt
        ElseIf fieldType = DataTypeEnum.adUnsignedInt Then
            Return DataTypeEnum.adInteger
        ElseIf fieldType = DataTypeEnum.adUnsignedSmallInt Then
            Return DataTypeEnum.adSmallInt
        ElseIf fieldType = DataTypeEnum.adUnsignedTinyInt Then
            Return DataTypeEnum.adTinyInt
        ElseIf fieldType = DataTypeEnum.adIUnknown Then
            Return DataTypeEnum.adVarWChar
        Else
            Return fieldType
        End If
    End Function

#End Region
    ''' <summary>
    ''' Returns the schema's CHARACTER_MAXIMUM_LENGTH for a column, matched case-insensitively. A
    ''' missing column, a missing table or a value CInt cannot convert leaves the result at 0,
    ''' because all exceptions are swallowed.
    ''' </summary>
    Public Function GetColumnWidth(tablename As String, fieldName As String) As Integer
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim rs As Recordset = Nothing
        fieldName = fieldName.ToUpper
        Dim fieldWidth As Integer = 0
        Try
            rs = _adoConn.OpenSchema(SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, tablename})

            While Not rs.EOF
                If FVSADODB(rs.Fields.Item("COLUMN_NAME")).ToUpper() = fieldName Then
                    fieldWidth = CInt(FVSADODB(rs.Fields.Item("CHARACTER_MAXIMUM_LENGTH")))
                    rs.Close()
                    rs = Nothing
                    Return fieldWidth
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        Return fieldWidth
    End Function

    Public Shared Sub doDebugTiming(ByRef starttime As Date, executeType As String)
        ' Logs through the Execute branch of the main overload, with an empty SQL text.
        doDebugTiming(starttime, executeType, "", CursorTypeEnum.adOpenForwardOnly, CType(0, LockTypeEnum), 0)
    End Sub

    ''' <summary>
    ''' Nothing is logged under one second: 250 ms writes nothing, and an Execute taking 1500 ms
    ''' writes "Execute - (Time spent: 1500 ms sql=...)". Only executeType "OpenRecordset" also logs
    ''' the cursor, lock and options.
    ''' </summary>
    Public Shared Sub doDebugTiming(ByRef starttime As Date,
                                    ByRef sql As String,
                                    executeType As String,
                                    CursorType As CursorTypeEnum,
                                    LockType As LockTypeEnum,
                                    Options As Integer)
        Dim timeDiff As Long = CLng((Date.Now - starttime).TotalMilliseconds)
        ' Every line written below needs more than 1000 ms, so this outer 100 ms test never
        ' decides anything by itself.
        If timeDiff > 100 Then
            If "OpenRecordset" = executeType Then
                If timeDiff > 1000 Then
                    D.FileLog(D.LOG_FILE_STOPWATCH, "OpenRecordset - (Time spent: " + CStr(timeDiff) + " ms) Cursor: (" + CStr(CursorType) + ") LockType: (" + CStr(LockType) + ")  Options: (" + CStr(Options) + ")  sql=" + sql)
                End If
            Else
                If timeDiff > 1000 Then
                    D.FileLog(D.LOG_FILE_STOPWATCH, "Execute - (Time spent: " + CStr(timeDiff) + " ms sql=" + sql + ")")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on the db argument, not on Me; the name is bracketed, and a missing table is skipped.
    ''' </summary>
    Public Sub DropTable(ByRef db As DBADO, ByRef tablename As String)
        If db.DoesTableExist(tablename) Then db.Execute("DROP TABLE [" & tablename & "]")
    End Sub

    ''' <summary>
    ''' Adds a DOUBLE column with default 0 to db's table when DoesFieldExist reports it absent,
    ''' which it also does on schema errors. Returns True when the field already existed or was
    ''' added, and False only when Execute or the check throws.
    ''' </summary>
    Public Function AddDatabaseFieldOpenDouble(ByRef db As DBADO, ByRef tablename As String, ByRef newField As String) As Boolean
        Try
            If Not db.DoesFieldExist(tablename, newField) Then db.Execute(String.Format("ALTER TABLE {0} ADD COLUMN {1} DOUBLE DEFAULT 0", tablename, newField))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class
