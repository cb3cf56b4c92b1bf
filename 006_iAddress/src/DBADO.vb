Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Threading
Imports ADODB
Imports System.Diagnostics
Imports System.Drawing

Public Class DBADO

    Private Const LOG_FILE_DAO As String = "Dao.log"
    Private Const LOG_FILE_DAO_ERROR As String = "daoError.log"

    Private uniqueID As String
    ''' <summary>
    ''' Shared by all instances, and each successful open takes the next number from this counter.
    ''' </summary>
    Public Shared nextUnique As Int32 = 0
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
    ''' LENIENT lets OpenADODB choose the connection mode from the extension. STRICT leaves the mode
    ''' alone.
    ''' </summary>
    Public Enum OpenTypeEnum
        LENIENT = 0
        STRICT = 1
    End Enum


    ''' <summary>
    ''' Several values equal the engine numbers in DBPROP_JETOLEDB_ENGINE (dBase 10-12, Access 4-5,
    ''' ExcelOld 23, Paradox 53). ODBC, VisualFoxPro and the values above 100 are not engine
    ''' numbers.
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
        ''' PJF has the same value as Access2000, so no comparison can tell the two apart.
        ''' </summary>
        PJF = Access2000 'we are going to store our candidate tables in Access databases for speed and space and shareability, but the file extensions are non-standard
    End Enum

    Private _databaseName As String = ""
    Private _connectionType As DatabaseTypeEnum = DatabaseTypeEnum.Invalid
    Private _header As Boolean
    Private _password As String
    Private _readMode As ConnectModeEnum
    Private _adoConn As ADODB.Connection = Nothing 'Handle for ADODB connection object
    Private _lastRecordsAffected As Long

    Public Shared DBPWD As String = "<DB_PASSWORD>"
    Public Shared ULFPWD As String = "<DB_PASSWORD>"
    Public Sub New()

    End Sub

    Public Sub Close()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DBADO.Close")
        Dim timer As Stopwatch = Stopwatch.StartNew 'For performance monitoring
        timer.Reset()
        timer.Start()
        SoftClose()
        ' Unlike SoftClose, Close also forgets the database name and type.
        _databaseName = ""
        _connectionType = DatabaseTypeEnum.Invalid
        timer.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DBADO.Close:" + timer.Elapsed.ToString())
    End Sub

    Private Sub SoftClose()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DBADO.SoftClose")
        Dim timer As Stopwatch = Stopwatch.StartNew 'For performance monitoring
        timer.Reset()
        timer.Start()
        Try
            ' A failure while closing still drops the reference. A connection already in the
            ' closed state keeps its reference here.
            If Not _adoConn Is Nothing AndAlso _adoConn.State <> ADODB.ObjectStateEnum.adStateClosed Then
                'called a number of times already on checkin -- don't fail on the second call, as this is not a retry situation 
                _adoConn.Close()
                _adoConn = Nothing
            End If
        Catch e As Exception
            _adoConn = Nothing
        End Try
        timer.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DBADO.SoftClose:" + timer.Elapsed.ToString())
    End Sub


    ''' <summary>
    ''' The table name is not bracketed, so names with spaces must arrive already bracketed.
    ''' </summary>
    Public Sub CreateTable(tableName As String, ByRef fieldList As List(Of ADOField), Optional primaryKey As String = Nothing)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim fieldStatement As String
        If Not primaryKey Is Nothing Then
            Dim primaryField As New List(Of ADOField)()
            ' Find the primary key field in the list
            For Each field In fieldList
                ' Option Compare Text makes this "=" case-insensitive, so "id" matches a key named
                ' "ID".
                If field.Name = primaryKey Then
                    primaryField.Add(field)
                    Exit For
                End If
            Next

            ' The key field goes first and the rest keep their order. For example [A, ID, B] with
            ' key "ID" gives "ID, A, B". Extra fields with the key's name are dropped, and a key
            ' that matches no field leaves the list unchanged. This method only orders the columns
            ' and adds no constraint of its own.
            For Each field In fieldList
                If field.Name <> primaryKey Then
                    primaryField.Add(field)
                End If
            Next
            ' Join the field definitions into a single string
            fieldStatement = String.Join(", ", primaryField.Select(Function(f) f.ToSQL()))
        Else
            ' Join the field definitions into a single string
            fieldStatement = String.Join(", ", fieldList.Select(Function(f) f.ToSQL()))
        End If
        ' Execute the SQL command to create the table
        Execute(String.Format("CREATE TABLE {0} ({1})", tableName, fieldStatement))
    End Sub
    Public Sub CreateFieldInTable(tableName As String, fieldName As String, fieldType As DataTypeEnum, size As Integer, defaultValue As String)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim newField As New ADOField(fieldName, CInt(fieldType), size, defaultValue)
        Dim createSQL As String = String.Format("ALTER TABLE {0} ADD COLUMN {1}", tableName, newField.ToSQL())
        ' Add DEFAULT clause if a default value is provided
        If Not defaultValue Is Nothing Then
            ' String defaults are quoted with embedded quotes doubled, so O'Brien becomes
            ' 'O''Brien'. adWChar is not in this list and takes the numeric path.
            Select Case fieldType
                Case DataTypeEnum.adVarWChar, DataTypeEnum.adVarChar, DataTypeEnum.adChar ' String types
                    createSQL &= String.Format(" DEFAULT '{0}'", defaultValue.Replace("'", "''"))
                Case Else
                    ' A non-numeric default for a non-string type is dropped without error.
                    If IsNumeric(defaultValue) Then
                        createSQL &= String.Format(" DEFAULT {0}", defaultValue)
                    End If
            End Select
        End If

        ' Execute the SQL command to create the field
        Execute(createSQL)
    End Sub

    Public Function CopyDatabaseTable(sourceTable As String, targetTable As String, updateIfExists As Boolean) As Boolean
        If Not DoesTableExist(sourceTable) Then Return False

        Dim rsSource As Recordset = Nothing
        Dim rsTarget As Recordset = Nothing
        Try
            rsSource = OpenRecordSet(sourceTable)

            If Not DoesTableExist(targetTable) Then
                ' Create the target table
                Execute("SELECT * INTO " & targetTable & " FROM " & sourceTable & " WHERE 1=2")
                CopyIndexes(Me, sourceTable, targetTable)

            ElseIf updateIfExists Then
                ' An existing target only gains the columns it lacks. Existing columns keep their
                ' types, and no branch copies any rows.
                rsTarget = OpenRecordSet(targetTable)

                'get a list of columns that exist in the source but not the target
                Dim fieldlist(rsTarget.Fields.Count - 1) As String
                For iField As Integer = 0 To rsTarget.Fields.Count - 1
                    fieldlist(iField) = rsTarget.Fields(iField).Name
                Next
                rsTarget.Close()
                rsTarget = Nothing

                For iField As Integer = 0 To rsSource.Fields.Count - 1
                    Dim name As String = rsSource.Fields(iField).Name
                    If Not IsFieldInList(name, fieldlist) Then
                        'column that's in the source table but isn't in the target - add it
                        Dim field As New ADOField(rsSource.Fields(iField).Name, CInt(rsSource.Fields(iField).Type), rsSource.Fields(iField).DefinedSize, Nothing)
                        Execute(String.Format("ALTER TABLE {0} ADD COLUMN {1}", targetTable, field.ToSQL()))
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            ' Every failure ends here and returns False. A table created before the failure is not
            ' removed.
            modIAddressMessage.GenericError(Err, "IADD:2158")
            Return False
        Finally
            If Not rsTarget Is Nothing Then
                rsTarget.Close()
                rsTarget = Nothing
            End If
            If Not rsSource Is Nothing Then
                rsSource.Close()
                rsSource = Nothing
            End If
        End Try

    End Function
    Public Function IsFieldInList(ByRef fieldName As String, ByRef list() As String) As Boolean
        For i As Integer = 0 To list.Length - 1
            If list(i) = fieldName Then Return True
        Next
        Return False
    End Function
    '<summary>
    ' Creates a new table in the current database by copying a table from a remote Access database
    '</summary>
    '<param name="fromDBFileName">file path of the database the table should be copied from</param>
    '<param name="remoteTableName">name of the table in the remote database</param>
    '<param name="remotePassword">remote database password</param>
    '<param name="newTableName">name of the table to create in the current database</param>
    Public Function CopyTableFromMDB(ByVal fromDBFileName As String, remoteTableName As String, remotePassword As String, newTableName As String) As Boolean
        If Not File.Exists(fromDBFileName) Then Return False
        D.FileLog(LOG_FILE_DAO, "Enter DBADO.LinkTables")
        ' A closed connection also ends as False, because DoesTableExist throws inside this Try.
        Try
            D.FileLog(LOG_FILE_DAO, "before drop")
            ' The existing target is dropped before the copy. If the copy then fails, the method
            ' returns False and the target table no longer exists.
            If DoesTableExist(newTableName) Then
                ' These statements run directly on _adoConn, so they bypass Execute's timing, the
                ' async wait and RecordsAffected.
                _adoConn.Execute("DROP TABLE " + newTableName)
            End If
            D.FileLog(LOG_FILE_DAO, "after drop")

            'create and open query
            _adoConn.Execute("SELECT * INTO " + newTableName + " FROM [MS Access;DATABASE=" + fromDBFileName + ";Pwd=" + remotePassword + ";].[" + remoteTableName + "] ")
            D.FileLog(LOG_FILE_DAO, "after select")

            Return True
        Catch e As Exception
            D.FileLog(LOG_FILE_DAO, "Exception in CopyCDNPriceList")
        End Try
        Return False

    End Function


    Private Sub WaitForConnection()
        If (_adoConn Is Nothing) Then Return
        ' The loop polls every 100 ms while the connection is open and still executing or
        ' fetching. There is no timeout.
        While (_adoConn.State And ADODB.ObjectStateEnum.adStateOpen) = ADODB.ObjectStateEnum.adStateOpen And ((_adoConn.State And ADODB.ObjectStateEnum.adStateExecuting) = ADODB.ObjectStateEnum.adStateExecuting Or (_adoConn.State And ADODB.ObjectStateEnum.adStateFetching) = ADODB.ObjectStateEnum.adStateFetching)
            Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' Check to see if field exists in table
    ''' </summary>
    ''' <param name="tablename"></param>
    ''' <param name="fieldName"></param>
    ''' <returns>Boolean</returns>
    Public Function DoesFieldExist(tablename As String, fieldName As String) As Boolean
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim adoSchema As ADODB.Recordset = Nothing
        ' Upper-casing both sides makes the match case-insensitive. Any schema error returns
        ' False, not an exception.
        fieldName = fieldName.ToUpper()
        Try
            ' The restriction array is catalog, schema, table, so only the named table's columns
            ' come back.
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaColumns,
                                              New Object() {Nothing, Nothing, tablename},
                                              System.Reflection.Missing.Value)
            While Not adoSchema.EOF
                If FVSADODB(adoSchema.Fields("COLUMN_NAME")).ToUpper() = fieldName Then
                    adoSchema.Close()
                    adoSchema = Nothing
                    Return True
                End If
                Call adoSchema.MoveNext()
            End While
        Catch e As Exception
            Return False
        Finally
            If adoSchema IsNot Nothing Then
                adoSchema.Close()
                adoSchema = Nothing
            End If
        End Try
        Return False
    End Function

    Public Function DoesTableExist(tablename As String) As Boolean
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        tablename = tablename.ToUpper()
        Dim adoSchema As ADODB.Recordset = Nothing
        Try
            ' With no restrictions this lists every TABLE_NAME row, whatever its type.
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaTables,
                                              System.Reflection.Missing.Value,
                                              System.Reflection.Missing.Value)
            While Not adoSchema.EOF
                If adoSchema.Fields("TABLE_NAME").Value.ToString().ToUpper() = tablename Then
                    Return True
                End If
                Call adoSchema.MoveNext()
            End While
        Catch e As Exception
            Return False
        Finally
            If adoSchema IsNot Nothing Then
                adoSchema.Close()
                adoSchema = Nothing
            End If
        End Try
        Return False
    End Function

    Public Function DoesQueryExist(queryName As String) As Boolean
        ' Queries are found by the same name lookup, because it ignores the row type.
        Return DoesTableExist(queryName)
    End Function

    Public Function DoesIndexExist(tablename As String, indexName As String) As Boolean
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim adoSchema As ADODB.Recordset = Nothing
        tablename = tablename.ToUpper()
        indexName = indexName.ToUpper()
        Try
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaIndexes,
                                              System.Reflection.Missing.Value,
                                              System.Reflection.Missing.Value)
            While Not adoSchema.EOF
                ' Equals is an ordinal, case-sensitive comparison that Option Compare Text does
                ' not affect, which is why both names are upper-cased first.
                If ((adoSchema.Fields("TABLE_NAME").Value.ToString().ToUpper().Equals(tablename)) And (adoSchema.Fields("INDEX_NAME").Value.ToString().ToUpper().Equals(indexName))) Then
                    Return True
                End If
                Call adoSchema.MoveNext()
            End While
        Catch e As Exception
            Return False
        Finally
            If adoSchema IsNot Nothing Then
                adoSchema.Close()
                adoSchema = Nothing
            End If
        End Try
        Return False
    End Function
    Public Sub DebugIndexes(tableName As String)
        Dim schemaTable As ADODB.Recordset = Nothing
        Try
            schemaTable = Connection.OpenSchema(ADODB.SchemaEnum.adSchemaPrimaryKeys, New Object() {Nothing, Nothing, tableName})
            While Not schemaTable.EOF
                Dim primaryKey As String = schemaTable.Fields("COLUMN_NAME").Value.ToString()
                schemaTable.MoveNext()
            End While
        Catch ex As Exception
        Finally
            If schemaTable IsNot Nothing Then schemaTable.Close()
            schemaTable = Nothing
        End Try
        Try

            schemaTable = Connection.OpenSchema(ADODB.SchemaEnum.adSchemaIndexes, New Object() {Nothing, Nothing, Nothing, Nothing, tableName})
            While Not schemaTable.EOF
                Dim indexName As String = schemaTable.Fields("INDEX_NAME").Value.ToString()
                Dim columnName As String = schemaTable.Fields("COLUMN_NAME").Value.ToString()
                Dim isUnique As Boolean = CBool(schemaTable.Fields("UNIQUE").Value)
                Dim isPrimary As Boolean = CBool(schemaTable.Fields("PRIMARY_KEY").Value)
                schemaTable.MoveNext()
            End While
        Catch ex As Exception
        Finally
            If schemaTable IsNot Nothing Then schemaTable.Close()
            schemaTable = Nothing
        End Try
    End Sub
    Public Sub CopyIndexes(ByRef dbOld As DBADO, sourceTable As String)
        CopyIndexes(dbOld, sourceTable, sourceTable)
    End Sub
    Public Sub CopyIndexes(ByRef dbOld As DBADO, sourceTable As String, targetTable As String)
        Dim schemaTable As ADODB.Recordset = Nothing
        ' There is no Catch here. The first failing statement stops the copy and propagates to the
        ' caller, and indexes created before it stay in place.
        Try
            ' The fifth restriction of the indexes schema is TABLE_NAME. Indexes are read from
            ' dbOld, but every statement runs on this connection.
            schemaTable = dbOld.Connection.OpenSchema(ADODB.SchemaEnum.adSchemaIndexes, New Object() {Nothing, Nothing, Nothing, Nothing, sourceTable})
            Dim indexColumns As New Dictionary(Of String, List(Of String))
            Dim indexUnique As New Dictionary(Of String, Boolean)
            Dim indexPrimary As New Dictionary(Of String, Boolean)
            While Not schemaTable.EOF
                Dim indexName As String = schemaTable.Fields("INDEX_NAME").Value.ToString()
                Dim columnName As String = schemaTable.Fields("COLUMN_NAME").Value.ToString()
                Dim isUnique As Boolean = CBool(schemaTable.Fields("UNIQUE").Value)

                Dim isPrimary As Boolean = CBool(schemaTable.Fields("PRIMARY_KEY").Value)

                If Not indexColumns.ContainsKey(indexName) Then
                    indexColumns.Add(indexName, New List(Of String)())
                    indexUnique.Add(indexName, isUnique)
                    indexPrimary.Add(indexName, isPrimary)
                End If
                indexColumns(indexName).Add(columnName)
                schemaTable.MoveNext()
            End While
            For Each indexName As String In indexColumns.Keys
                Dim columnList As String = "[" & String.Join("], [", indexColumns(indexName)) & "]"
                ' Primary keys are added without checking whether the target already has one. Only
                ' ordinary indexes are skipped when a same-named index exists.
                If indexPrimary(indexName) Then
                    Execute($"ALTER TABLE [{targetTable}] ADD CONSTRAINT {indexName} PRIMARY KEY ({columnList})")
                Else
                    If Not DoesIndexExist(targetTable, indexName) Then
                        Dim createIndexSQL As String = "CREATE " & If(indexUnique(indexName), "UNIQUE ", "") &
                        "INDEX [" & indexName & "] ON [" &
                        targetTable & "] (" & columnList & ")"
                        Execute(createIndexSQL)
                    End If
                End If
            Next
        Finally
            If schemaTable IsNot Nothing Then schemaTable.Close()
            schemaTable = Nothing
        End Try
    End Sub
    Public Sub CreateIndex(tableName As String, indexName As String, IndexName2 As String, unique As Boolean)
        Dim createIndexSQL As String
        If (unique) Then
            createIndexSQL = "CREATE UNIQUE INDEX"
        Else
            createIndexSQL = "CREATE INDEX"
        End If
        ' With a second name, the index is named "first_second" and covers both columns. For
        ' example ("Addr", "Zip", "City") gives CREATE INDEX Zip_City ON [Addr] ([Zip],[City]). An
        ' existing index with that name makes this a no-op.
        If Not String.IsNullOrWhiteSpace(IndexName2) Then
            If DoesIndexExist(tableName, indexName & "_" & IndexName2) Then Exit Sub
            createIndexSQL = String.Format("{0} {1} ON [{2}] ([{3}],[{4}])", createIndexSQL, indexName & "_" & IndexName2, tableName, indexName, IndexName2)
        Else
            If DoesIndexExist(tableName, indexName) Then Exit Sub
            ' The index name doubles as the column name.
            createIndexSQL = String.Format("{0} {1} ON [{2}] ([{3}])", createIndexSQL, indexName, tableName, indexName)
        End If
        Execute(createIndexSQL)
    End Sub
    Public Function GetColumnNames(tablename As String) As List(Of String)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim results As New List(Of String)()
        Dim adoSchema As ADODB.Recordset = Nothing

        Try
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaColumns,
                                              New String() {Nothing, Nothing, tablename},
                                              System.Reflection.Missing.Value)
            ' Sorting by ORDINAL_POSITION returns columns in table order, not in the order the
            ' schema lists them.
            adoSchema.Sort = "ORDINAL_POSITION"
            While Not adoSchema.EOF
                results.Add(FVSADODB(adoSchema.Fields("COLUMN_NAME")))
                Call adoSchema.MoveNext()
            End While
            ' An empty schema result or a schema error falls through to reading the field names
            ' from an actual query. If that also fails, the list comes back empty.
            If results.Count > 0 Then Return results
        Catch e As Exception
            'for those DBs that fail schema detection (I'm lookin' at you VFP)
        Finally
            If adoSchema IsNot Nothing Then

                adoSchema.Close()
            End If
            adoSchema = Nothing
        End Try

        Dim rsSource As Recordset = Nothing
        Try
            rsSource = OpenRecordSet("SELECT * FROM [" & tablename & "]", ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For iField As Integer = 0 To rsSource.Fields.Count - 1
                results.Add(rsSource.Fields(iField).Name)
            Next
        Catch ex As Exception

        Finally
            If Not rsSource Is Nothing Then rsSource.Close()
            rsSource = Nothing
        End Try
        Return results

    End Function


    ''' <summary>
    '''  Get a list of the tables in the database.
    ''' </summary>
    Public Function GetTableList() As List(Of String)
        If _adoConn Is Nothing Then Throw New ObjectDisposedException("ADO connection is closed.")

        Dim results As New List(Of String)()
        Dim adoSchema As ADODB.Recordset = Nothing

        Try
            ' The fourth restriction limits the list to user tables.
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaTables,
                                              New String() {Nothing, Nothing, Nothing, "TABLE"},
                                              System.Reflection.Missing.Value)
            While Not adoSchema.EOF
                results.Add(CType(adoSchema.Fields("TABLE_NAME").Value, String))
                Call adoSchema.MoveNext()
            End While
        Catch e As Exception
            Try
                ' If the filtered call fails, the unrestricted list is used instead. It can
                ' include views and system tables, and the HashSet removes duplicate names.
                adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaTables,
                                              System.Reflection.Missing.Value,
                                              System.Reflection.Missing.Value)

                Dim foundTables As New HashSet(Of String)
                While Not adoSchema.EOF
                    Dim tn = CType(adoSchema.Fields("TABLE_NAME").Value, String)
                    foundTables.Add(tn)
                    Call adoSchema.MoveNext()
                End While
                results.AddRange(foundTables)
            Catch ex As Exception
            End Try
        Finally
            If adoSchema IsNot Nothing Then
                adoSchema.Close()
            End If
            adoSchema = Nothing
        End Try

        Return results
    End Function
    Public Sub Execute(sql As String)
        Execute(sql, False)
    End Sub
    Public Sub Execute(sql As String, async As Boolean)
        Dim recordsAffected As Long = 0
        Dim records As Object = recordsAffected

        'For performance monitoring
        Dim starttime As System.DateTime = Date.Now

        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        If (async) Then
            ' 128 is adExecuteNoRecords and 144 adds adAsyncExecute (16). records is boxed as an
            ' Object so ADO can write the affected-row count back into it.
            _adoConn.Execute(sql, records, 144)
        Else
            _adoConn.Execute(sql, records, 128)
        End If

        'Do some performance monitoring on DB calls
        WaitForConnection()
        ' WaitForConnection above blocks until an async statement stops executing, so the count
        ' read here is final in both modes and Execute never returns before the statement is done.
        _lastRecordsAffected = CLng(records)
        doDebugTiming(starttime, sql, "Execute", CursorType:=0, LockType:=0, Options:=0)
    End Sub
    Public Shared Sub CreateDatabase(databaseName As String, resourceFile() As Byte, Optional preserve As Boolean = False)
        ' Without preserve, an existing file is replaced by the resource bytes. With preserve, an
        ' existing file is left untouched and the bytes are not written.
        If File.Exists(databaseName) AndAlso Not preserve Then
            File.Delete(databaseName)
        End If

        If Not File.Exists(databaseName) Then
            File.WriteAllBytes(databaseName, resourceFile)
        End If
    End Sub

    Public Shared Function OpenDatabaseRetry(ByVal databaseName As String) As DBADO
        Dim i As Integer = 0
        Dim complete As Boolean = False
        Do
            i += 1
            Try
                Return OpenDatabase(databaseName)
            Catch ex As Exception
                ' There are three attempts one second apart, and each attempt creates a new DBADO.
                ' The third failure is rethrown with the same message, wrapped around the original
                ' error.
                If 3 = i Then
                    Throw New Exception(ex.Message, ex)
                End If
                Thread.Sleep(1000)
            End Try
        Loop While Not complete AndAlso i < 3
        Return Nothing ' should never get here
    End Function

    ''' <summary>
    ''' Helper method. Open a database based on it's filename. 
    ''' </summary>
    ''' <param name="databaseName">The database filename.</param>
    ''' <returns>A DAO database object for the given filename.</returns>
    Public Shared Function OpenDatabase(databaseName As String) As DBADO
        Dim db As DBADO = New DBADO()

        Try
            ' ".PJF64" does not end in ".PJF", so the order of these tests does not matter. Every
            ' other extension opens as Access2000.
            If databaseName.ToUpper.EndsWith(".PJF") Then
                db.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
            ElseIf databaseName.ToUpper.EndsWith(".PJF64") Then
                db.OpenADODB(databaseName, DatabaseTypeEnum.Accdb, False, "", OpenTypeEnum.LENIENT) ' Open New 64 bit DB and Use DB version variable to select table type.
            Else
                db.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
            End If

            Return db
        Catch e As Exception
            Throw New Exception(Le(" - ") + Lt("Failed on:") + Space(1) + databaseName + vbCrLf + vbTab + e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Helper method. Open a database based on it's filename and data type.
    ''' </summary>
    ''' <param name="databaseName">The database filename.</param>
    ''' <param name="dataType">The type of database.</param>
    ''' <returns>A DAO database object for the given filename.</returns>
    Public Shared Function OpenDatabase(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String) As DBADO
        Dim db As DBADO = New DBADO()
        db.OpenADODB(databaseName, dataType, header, password, False, OpenTypeEnum.LENIENT)
        Return db
    End Function

    ''' <summary>
    ''' Helper method. Open a database based on it's filename and data type.
    ''' </summary>
    ''' <param name="databaseName">The database filename.</param>
    ''' <param name="dataType">The type of database.</param>
    ''' <param name="header">For text-type databases, indicates if the first row is a header row from the data.</param>
    ''' <returns>A DAO database object for the given filename.</returns>
    Public Shared Function OpenDatabase(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, strict As OpenTypeEnum) As DBADO
        Dim db As DBADO = New DBADO()
        db.OpenADODB(databaseName, dataType, header, password, strict)
        Return db
    End Function

    ''' <summary>
    ''' Helper method. Open the settings database.
    ''' </summary>
    ''' <returns>A DAO database object for the settings file.</returns>
    Public Shared Function OpenDatabaseSettings() As DBADO
        Dim db As DBADO = New DBADO()

        'On AddressMiner open the Settings db to test. At this point we have nothing.
        'If the drivers used does not work with the 64bit or 32bit database Engine,
        'we have to find a diff driver that does.

        db.OpenADODB(GetSettingsFile(), DatabaseTypeEnum.Access2000, False, "", True, OpenTypeEnum.LENIENT)

        Return db
    End Function

    ''' <summary>
    ''' Helper method. Open a database based on an ODBC/ADO connection string to a database.
    ''' </summary>
    ''' <param name="odbcConnectionString">An ODBC/ADO connection string</param>
    ''' <returns>A DAO database object for the given ODBC connection string, or Nothing if unable to create the connection.</returns>
    Public Shared Function OpenODBCDatabase(odbcConnectionString As String) As DBADO
        Dim db As DBADO = New DBADO()
        db.OpenADODBODBC(odbcConnectionString)
        Return db
    End Function

    Private Sub OpenADODB(databasename As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, strict As OpenTypeEnum)
        OpenADODB(databasename, dataType, header, password, False, strict)
    End Sub

    '
    '< summary >
    'Helper method. Open a database based on it's filename, data type, and password
    '</ summary >
    '< param name="databaseName">The database filename.</param>
    '< param name="dataType">The type of database.</param>
    '< param name="header">For text-type databases, indicates if the first row is a header row from the data.</param>
    '< param name="password">The database password. the password we give to open the database</param>
    '< param name="envset">true = setting file</param>
    Private Sub OpenADODB(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, envset As Boolean, strict As OpenTypeEnum)
        D.FileLog(LOG_FILE_DAO, "Enter openADODB (" + databaseName + "," & CInt(dataType) & "," & header & "," & envset & "," & strict & ")")
        'Base connection strings for Jet or ACE provider
        Dim jetConnectionString As String = ""
        Dim aceConnectionString As String = ""
        Dim hdr As String = If(header, "YES", "NO")
        Dim databaseNameLower As String = databaseName.ToLower
        Dim openAttempt As Integer = 0 'For ACE relink code, resolves certain Jet vs ACE driver stubbornness
        _databaseName = databaseName
        If _adoConn Is Nothing Then
            _adoConn = New ADODB.Connection()
        End If

        ' LENIENT picks the connection mode from the file extension and the envset flag. STRICT
        ' sets no mode here, so the connection keeps whatever Mode it already has.
        If strict = OpenTypeEnum.LENIENT Then
            ' If the database being opened is a .pjf copy then it needs special treatment.
            If databaseNameLower.EndsWith(".pjf") Then
                If dataType <> DatabaseTypeEnum.Access2000 And dataType <> DatabaseTypeEnum.Accdb Then
                    dataType = DatabaseTypeEnum.Access2000
                End If
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeShareExclusive
            ElseIf databaseNameLower.EndsWith(".pjf64") Then
                If dataType <> DatabaseTypeEnum.Accdb Then
                    dataType = DatabaseTypeEnum.Accdb
                End If
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeShareExclusive
            Else
                If envset Then
                    _adoConn.Mode = ConnectModeEnum.adModeReadWrite
                Else
                    _adoConn.Mode = ConnectModeEnum.adModeShareExclusive Or ConnectModeEnum.adModeRead
                End If
            End If
        End If

        ' An empty password adds nothing to the connection string. Otherwise the value becomes a
        ' full "Jet OLEDB:Database Password=...;" fragment, and that fragment is what _password
        ' stores.
        If "" <> password Then
            password = "Jet OLEDB:Database Password=" & password & ";"
        End If

        If dataType = DatabaseTypeEnum.ExcelOld Then
            ' IMEX=1 makes the Excel driver read mixed-type columns as text. HDR comes from the
            ' header argument.
            jetConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Excel 8.0;IMEX=1;HDR=" + hdr + "';"
            aceConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 8.0;IMEX=1;HDR=" + hdr + "';"
        ElseIf dataType = DatabaseTypeEnum.ExcelXLSX Then
            jetConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Xml;IMEX=1;HDR=" + hdr + "';"
            databaseName = StripExtension(databaseName)
        ElseIf dataType = DatabaseTypeEnum.ExcelXLSB Then
            jetConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0;IMEX=1;HDR=" + hdr + "';"
            databaseName = StripExtension(databaseName)
        ElseIf dataType = DatabaseTypeEnum.ExcelXLSM Then
            jetConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Macro;HDR=" + hdr + "';"
            databaseName = StripExtension(databaseName)
        ElseIf dataType = DatabaseTypeEnum.DBase3 Or dataType = DatabaseTypeEnum.DBase4 Or dataType = DatabaseTypeEnum.DBase5 Then
            jetConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=DBase IV;"
            aceConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties=DBase IV;"
        ElseIf dataType = DatabaseTypeEnum.VisualFoxPro Then
            ' Visual FoxPro is always opened through the ODBC driver, in exclusive mode.
            OpenADODBODBC("Driver={Microsoft Visual FoxPro Driver};SourceType = DBF;SourceDB = " + databaseName + ";Exclusive=Yes")
            Return
        ElseIf dataType = DatabaseTypeEnum.Access2000 Or dataType = DatabaseTypeEnum.Access97 Then
            ' Access97 and Access2000 always open read/write. This replaces any mode the lenient
            ' block above chose, including the exclusive mode set for .pjf files, because .pjf
            ' files are opened as Access2000.
            _adoConn.Mode = ADODB.ConnectModeEnum.adModeReadWrite
            jetConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;"

            aceConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;"
        ElseIf (dataType = DatabaseTypeEnum.Accdb Or dataType = DatabaseTypeEnum.Access2000) Then
            ' Accdb opens only through ACE; there is no Jet fallback for it.
            jetConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;"
        ElseIf dataType = DatabaseTypeEnum.TextDelimited Then
            jetConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='text;HDR=" + hdr + ";FMT=Delimited';"
        ElseIf dataType = DatabaseTypeEnum.TextFixed Then
            jetConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='text;HDR=" + hdr + ";FMT=Fixed';"
        ElseIf dataType = DatabaseTypeEnum.Paradox Then
            jetConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Paradox 5.x';"
        ElseIf dataType = DatabaseTypeEnum.ODBC Then
            OpenADODBODBC(databaseName)
            Return
        Else
            Throw New ArgumentException(Lt("Invalid data type for database open:") & Space(1) & CInt(dataType))
        End If

        Try
            D.FileLog(LOG_FILE_DAO, "In openADODB conn=" + jetConnectionString + "Data Source='" + databaseName & "';")
            If "" <> jetConnectionString Then
                openAttempt = openAttempt + 1
                Try
                    _adoConn.Open(jetConnectionString + "Data Source=""" + databaseName + """;" + password)
                Catch ex As Exception
                    ' XLSX, XLSB and XLSM have no ACE fallback string, so any open failure for
                    ' them is reported as a possibly corrupt or password-protected workbook.
                    If dataType = DatabaseTypeEnum.ExcelXLSX Or dataType = DatabaseTypeEnum.ExcelXLSM Or dataType = DatabaseTypeEnum.ExcelXLSB Then
                        Throw New ArgumentException(Lt("Excel workbook might be corrupt or password protected, remove the password to use."))
                    End If
                    If "" <> aceConnectionString Then
                        Try
                            _adoConn.Open(aceConnectionString + "Data Source=""" + databaseName + """;" + password)
                        Catch ex2 As Exception
                            ' For dBase only, a failed ACE open falls back to the Visual FoxPro
                            ' ODBC driver. After that the connection type is recorded as ODBC, not
                            ' as the dBase type.
                            If dataType = DatabaseTypeEnum.DBase3 Or dataType = DatabaseTypeEnum.DBase4 Or dataType = DatabaseTypeEnum.DBase5 Then
                                'ACE open failed, try ODBC
                                OpenADODBODBC("Driver={Microsoft Visual FoxPro Driver};SourceType = DBF;SourceDB = " + databaseName + ";Exclusive=Yes")
                            Else
                                Throw ex2
                            End If
                            ' This Return skips the bookkeeping below, which OpenADODBODBC has
                            ' already done for the fallback connection.
                            Return
                        End Try
                    End If
                End Try
            End If

            'Store our ID for the database
            uniqueID = nextUnique
            'Incrmement our next ID
            nextUnique = nextUnique + 1
            'Set our type
            _connectionType = dataType
            _header = header
            ' This is the formatted password fragment, not the raw password.
            _password = password
            _readMode = _adoConn.Mode
        Catch e As Exception
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB conn=" + jetConnectionString + "Data Source='" + databaseName + "';")
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB Exception= " + e.StackTrace + System.Environment.NewLine + e.ToString)
            ' Close clears the name and type set earlier in this method before the error is
            ' rethrown.
            Me.Close()
            Throw e
        End Try
    End Sub
    Public Sub OpenADODBODBC(ByVal odbcConnectionString As String)
        If _adoConn Is Nothing Then
            _adoConn = New ADODB.Connection()
        End If
        'Some bugs with ODBC and ADO - SO I'm doing some hacks to get around then when dealing with read-only, etc.
        'some ODBC connections must not be used anything but read only - the bug basically boils down that they throw an error
        'which prevents the connection from being read only. BUT that default could be fine. So that we he open using DAOVB
        'we can try and test that connection, adjust so we don't get the error before we use adodb. 
        'I have noted which connections we do this for!!!! (AnalyzePJLProv_ADO.vb) does in case we get "no default driver specified" next
        'time

        'evaluate if the ODBC connection string is a dsn file config
        If File.Exists(odbcConnectionString) And odbcConnectionString.EndsWith(".dsn") Then 'could also do a starts with "file=", probably not worth it
            ' EndsWith is case-sensitive regardless of Option Compare Text. Only a path ending in
            ' lowercase ".dsn" that exists on disk is read as a DSN file.
            odbcConnectionString = getDSNConnectionString(odbcConnectionString)
        End If

        Try
            ' An empty connection string skips the open but still records the object as an ODBC
            ' connection.
            If "" <> odbcConnectionString Then
                'We set to READ because file ODBC can throw random errors if there is no write access (and I don't know why).
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeRead
                _adoConn.Open(odbcConnectionString)
            End If

            'Set our unique ID
            uniqueID = nextUnique
            'Increment our next ID
            nextUnique = nextUnique + 1
            'Set our type
            _connectionType = DatabaseTypeEnum.ODBC
            _header = False 'ODBC don't have headers
            'Set our password
            _password = odbcConnectionString
            'Set our readMode
            _readMode = _adoConn.Mode
        Catch e As Exception
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODBODBC conn=" + odbcConnectionString)

            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODBODBC Exception= " + e.StackTrace + System.Environment.NewLine + e.ToString)

            ' ODBC open failures are logged and never rethrown. The caller gets the object back
            ' after Close, so it must check the connection state itself.
            If e.Message.Contains("no default driver specified") OrElse e.Source.Equals("Microsoft OLE DB Provider for ODBC Drivers") Then
                Dim ans As Integer = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt(
                                                   "iAddress couldn't find the Visual Fox Pro driver. Would you like to install the Visual Fox Pro Drivers?"), Lt("Visual Fox Pro Drivers Missing"))
                ' 6 is the Yes button result of the question box.
                If ans = 6 Then
                    If Not (File.Exists(AddDirSep(GetApplicationPath()) + "VFPODBC.msi")) Then
                        Dim msgResult As Integer = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Unable to find the Visual Fox Pro driver installer. Would you like to be directed to the installer?"), Lt("Unable to Find Visual Fox Pro driver"))
                        If msgResult = 6 Then
                            Process.Start(Le("https://www.google.com/search?q=""vfpodbc.msi""+download"))
                        End If
                    Else
                        Process.Start(AddDirSep(GetApplicationPath()) + "VFPODBC.msi", "").WaitForExit()
                    End If
                End If
            End If
            ' Close leaves a connection that is already in the closed state assigned, so Connected
            ' can still return True after a failed open.
            Me.Close()
        End Try
    End Sub
    Private Function getDSNConnectionString(ByVal dsnFile As String) As String
        Dim theProperties As New Properties()
        Using reader As StreamReader = New StreamReader(dsnFile)
            theProperties.load(reader)
            reader.Close()
        End Using
        ' Only these six keys are carried from the DSN file into the connection string; any other
        ' key in the file is dropped.
        Return "DBQ=" + theProperties.GetProperty("DBQ") +
            ";DefaultDir=" + theProperties.GetProperty("DefaultDir") +
            ";DRIVER=" + theProperties.GetProperty("DRIVER") +
            ";DriverId=" + theProperties.GetProperty("DriverId") +
            ";Exclusive=" + theProperties.GetProperty("Exclusive", "0") +
            ";FIL=" + theProperties.GetProperty("FIL") + ";"
    End Function
    Public Function OpenDataTable(ByRef rs As ADODB.Recordset) As System.Data.DataTable
        ' A null recordset yields Nothing, not an empty table.
        If rs Is Nothing Then Return Nothing
        Dim adapter As New OleDb.OleDbDataAdapter
        Dim table As New DataTable
        adapter.Fill(table, rs)
        Return table
    End Function
    Public Function OpenTable(tablename As String, Optional ByVal _dynamic As Boolean = False, Optional ByVal _readOnly As Boolean = False) As ADODB.Recordset

        'Tests to see if connection is open
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        If String.IsNullOrWhiteSpace(tablename) Then Return Nothing

        'Default to keyset type cursor
        Dim cursorType As ADODB.CursorTypeEnum = ADODB.CursorTypeEnum.adOpenKeyset
        Dim lockType As ADODB.LockTypeEnum = ADODB.LockTypeEnum.adLockOptimistic
        Dim fixedtablename As String = ""

        'Allows the default cursor type to be overwritten
        If _dynamic Then
            cursorType = ADODB.CursorTypeEnum.adOpenDynamic
        End If

        If _readOnly Then

            lockType = ADODB.LockTypeEnum.adLockReadOnly
        End If

        Dim adoSchema As ADODB.Recordset = Nothing
        Try
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaTables,
                                                System.Reflection.Missing.Value,
                                                System.Reflection.Missing.Value)
            ' Table names are compared with every $ and ' removed and the ends trimmed,
            ' case-insensitively under Option Compare Text. So "Sheet1" matches the schema name
            ' 'Sheet1$', and the real schema name is then the one opened.
            While Not adoSchema.EOF
                ' VFP tables are getting back the db name prepended to the tablename. This replace SHOULD on VFP since these aren't  allowed in SQL server table tables.
                ' If the test fails - then just opening the table should work since we provideded it.
                If FVSADODB(adoSchema.Fields("TABLE_NAME")).Replace("$", "").Replace("'", "").Trim = tablename.Replace("$", "").Replace("'", "").Trim Then
                    fixedtablename = FVSADODB(adoSchema.Fields("TABLE_NAME"))
                    Exit While
                End If
                Call adoSchema.MoveNext()
            End While
        Catch e As Exception
            Return Nothing
        Finally
            If adoSchema IsNot Nothing Then

                adoSchema.Close()
            End If
            adoSchema = Nothing
        End Try

        ' When no schema name matched, the caller's name is used as given. A failure reading the
        ' schema returns Nothing instead.
        If String.IsNullOrWhiteSpace(fixedtablename) Then fixedtablename = tablename

        ' 512 is adCmdTableDirect, so the name is opened as a table and not parsed as SQL.
        Return OpenRecordSet(fixedtablename, cursorType, lockType, 512) ' ADODB.CommandTypeEnum.adCmdTableDirect


    End Function

    ''' <summary>
    ''' -1 leaves the command type for the provider to work out.
    ''' </summary>
    Public Function OpenForwardOnly(ByVal sql As String) As ADODB.Recordset
        Return OpenRecordSet(sql, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)
    End Function
    Public Function OpenRecordSet(sql As String) As ADODB.Recordset
        Return OpenRecordSet(sql, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
    End Function

    Public Function OpenRecordSet(sql As String, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Optional Options As Int32 = -1) As ADODB.Recordset

        'The not found beta returns error code -2160487908, yes, not matter what I've tried error code -2160487908 - this is Autocommit error. A transaction can be in play though. What does 
        '  LINE: "Cannot perform the operation. The service object has an active transaction which must be either committed or rolled back before operation can be performed."&CHR(13)&"Inner message: Command text was not set for the command object."
        'MSG: Cannot perform the operation. The service object has an active transaction which must be either committed or rolled back before operation can be performed.
        'MT: System.Runtime.InteropServices.COMException (0x800706B6): Cannot perform the operation. The service object has an active transaction which must be either committed or rolled back before operation can be performed.
        '   at System.RuntimeMethodHandle.InvokeMethod(Object target, Object[] arguments, Signature sig, Boolean constructor)
        '   at System.Reflection.RuntimeMethodInfo.UnsafeInvokeInternal(Object obj, Object[] parameters, Object[] arguments)
        '   at System.Reflection.RuntimeMethodInfo.Invoke(Object obj, BindingFlags invokeAttr, Binder binder, Object[] parameters, CultureInfo culture)
        '   at System.Reflection.RuntimeMethodInfo.Invoke(Object obj, Object[] parameters)
        '   at Microsoft.VisualBasic.CallType.MethodCall(Object Instance, Type Type, String MemberName, Object[] Arguments, String[] ArgumentNames, Type[] TypeArguments, Boolean[] CopyBack, Boolean IsStatement)
        'LINE: "Cannot perform the operation. The service object has an active transaction which must be either committed or rolled back before operation can be performed."&CHR(13)&"Inner message: Command text was not set for the command object."
        'LINE: Global.Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateCall(mv_labelrecordset, GetType(Global.ADODB.Recordset), "Open", New Object() {text, mo_adoconnection,3, 3, mv_readonly}, Nothing, New String() {"Source", "ActiveConnection", "CursorType", "LockType", "Options"}, Global.Microsoft.VisualBasic.CallType.Method, True)


        'in the first case while opening the table, the active transaction has not been commited or rolled back since the active connection.begintrans might be ongoing  or 
        ' waitforconnection was not called after the end trans. in the second case. At this point ADODB is treating the queries as one big command. 
        ' The transactions are not being well managed somewhere in the code. we need to call wait for connection when starting and ending the transaction
        Dim retry As Integer = 3 'Permit three naive retries before declaring failure

        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim rs = New ADODB.Recordset()
        ' The same Recordset object is reused for up to three attempts. WaitForConnection runs
        ' before each one so a statement still executing on the connection does not collide with
        ' the open.
        While retry > 0
            Try

                WaitForConnection()
                rs.Open(sql, _adoConn, CursorType, LockType, Options)
                Return rs
            Catch ex As Exception
                retry = retry - 1
                ' Matched by exact message text. A FROM-clause syntax error is logged and the
                ' method returns Nothing without throwing, while any other error on the last
                ' attempt is rethrown.
                If ex.Message.Equals("Syntax error in FROM clause.") Then
                    retry = 0
                    'no retry, wrong syntax
                    D.FileLog(DBADO.LOG_FILE_DAO, "SQL=" + sql + System.Environment.NewLine + ex.Message)
                ElseIf retry > 0 Then
                    ' Between attempts the method forces a GC, pumps the Windows message queue and
                    ' waits 500 ms. Callers on the UI thread can therefore see other events run
                    ' during a retry.
                    System.GC.Collect()
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(500)
                Else
                    Throw
                End If
            End Try
        End While
        Return Nothing
    End Function

    Public Shared Function PercentPosition(ByRef rs As ADODB.Recordset, ByRef db As DBADO) As Single

        If DBADO.RecordCount(rs, db) = 0 Then Return 0

        ' For example position 25 of 200 gives 12.5. RecordCount is called twice, and each call
        ' may run its own count query.
        Return CSng((CInt(rs.AbsolutePosition) / DBADO.RecordCount(rs, db) * 100))
    End Function

    Public Function PrepareStatement(sql As String) As ADODB.Command
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim comm As ADODB.Command
        comm = New ADODB.Command()
        comm.ActiveConnection = _adoConn
        comm.CommandText = sql
        ' Prepared asks the provider to compile the command once for repeated execution. The
        ' caller adds parameters and executes it.
        comm.Prepared = True

        Return comm
    End Function

    ''' <summary>
    ''' Create a DataTable that is easier to work with than a recordset. 
    ''' </summary>
    ''' <param name="rs">The recordset to use as the data source.</param>
    ''' <returns>A DataTable containing the same information as the recordset.</returns>
    Public Function GetDataTable(ByRef rs As Recordset) As DataTable
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim table As New DataTable("temp")
        Using adapter As New OleDbDataAdapter()
            adapter.Fill(table, rs)
        End Using

        Return table
    End Function

    ''' <summary>
    ''' Create a DataTable that is easier to work with than a recordset. 
    ''' </summary>
    ''' <param name="sql">The SQL statement to use as the data source.</param>
    ''' <returns>A DataTable containing the same information as the recordset.</returns>
    Public Function GetDataTable(sql As String) As DataTable
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))

        Dim rs As Recordset = OpenRecordSet(sql)

        Dim table As New DataTable("SQL")
        Using adapter As New OleDbDataAdapter()
            adapter.Fill(table, rs)
        End Using
        If rs IsNot Nothing Then
            rs.Close()
        End If
        Return table
    End Function

    ''' <summary>
    ''' Returns the count from a SELECT COUNT SQL statement.
    ''' </summary>
    ''' <param name="sql">A SELECT COUNT... SQL statement</param>
    ''' <returns>The count of records in sql</returns>
    Friend Function getCountFromSSQL(sql As String) As Long
        Dim recs As Recordset = Nothing
        Try
            recs = OpenRecordSet(sql)
            ' An empty result returns 0 and so does any error, so a 0 does not tell the two apart.
            If Not recs.EOF Then
                Return Convert.ToInt64(recs.Fields(0).Value)
            Else
                recs.Close()
                recs = Nothing
            End If
        Catch e As Exception
            D.FileLog(DBADO.LOG_FILE_DAO_ERROR, "In getCountFromSSQL sql=" + sql)

            D.FileLog(DBADO.LOG_FILE_DAO_ERROR, "Exception= " + e.Message + System.Environment.NewLine + e.ToString)
        Finally
            If Not (recs Is Nothing) Then
                recs.Close()
                recs = Nothing
            End If
        End Try
        Return 0
    End Function

#Region "Properties"
    Public ReadOnly Property Name() As String
        Get
            Return _databaseName
        End Get
    End Property

    Public ReadOnly Property State() As ADODB.ObjectStateEnum
        Get
            If _adoConn Is Nothing Then
                Return ADODB.ObjectStateEnum.adStateClosed
            Else
                Dim enm As ADODB.ObjectStateEnum
                ' The state is parsed back from its name. If the parse fails, enm stays 0, which
                ' is adStateClosed.
                [Enum].TryParse(_adoConn.State.ToString, enm)
                Return enm
            End If
        End Get
    End Property


    Public ReadOnly Property Connected() As Boolean
        Get
            ' This checks only that a connection object exists, not that it is open.
            Return Not (_adoConn Is Nothing)
        End Get
    End Property

    Public ReadOnly Property Connection() As ADODB.Connection
        Get
            Return _adoConn
        End Get
    End Property

    Public ReadOnly Property Connect() As DatabaseTypeEnum
        Get
            Return _connectionType
        End Get
    End Property

    Public ReadOnly Property RecordsAffected() As Long
        Get
            Return _lastRecordsAffected
        End Get
    End Property

    ''' <summary>
    ''' If there is a ACE connect only
    ''' </summary>
    Public ReadOnly Property IsACEOnly() As Boolean
        Get
            ' These are the types OpenADODB opens through the ACE provider only, with no Jet
            ' string.
            Return _connectionType = DatabaseTypeEnum.Accdb Or _connectionType = DatabaseTypeEnum.ExcelXLSB Or _connectionType = DatabaseTypeEnum.ExcelXLSM Or _connectionType = DatabaseTypeEnum.ExcelXLSX
        End Get
    End Property

#End Region 'Properties

    Public Shared Function IsColumnString(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            Case DataTypeEnum.adBSTR, DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adWChar, DataTypeEnum.adVarWChar
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Shared Function IsColumnLargeString(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            ' adLongVarChar is also a plain string in IsColumnString, but adLongVarWChar counts
            ' only as a large string.
            Case DataTypeEnum.adLongVarChar, DataTypeEnum.adLongVarWChar
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Shared Function IsColumnNumeric(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            Case DataTypeEnum.adSmallInt, DataTypeEnum.adInteger, DataTypeEnum.adSingle, DataTypeEnum.adDouble, _
              DataTypeEnum.adCurrency, DataTypeEnum.adDecimal, DataTypeEnum.adBigInt, DataTypeEnum.adNumeric, DataTypeEnum.adVarNumeric
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsColumnBoolean(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            ' adTinyInt counts as Boolean here, and IsColumnNumeric does not include it.
            Case DataTypeEnum.adBoolean, DataTypeEnum.adTinyInt
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsColumnDate(dtype As DataTypeEnum) As Boolean
        Select Case dtype
            Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Returns 0 when either argument is null or the recordset is empty. The stopwatch exit line is
    ''' logged only when the count comes from walking the records.
    ''' </summary>
    Public Shared Function RecordCount(ByRef rs As ADODB.Recordset, ByRef db As DBADO) As Integer
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DBADO.RecordCount:")
        Dim timer As Stopwatch = Stopwatch.StartNew 'For performance monitoring
        timer.Reset()
        timer.Start()
        Dim count As Integer = 0
        If rs Is Nothing OrElse db Is Nothing Then Return 0
        'This is a workaround for non-Jet and new Odbc record reporting recordcounts
        If &HFFFFFFFFL = rs.RecordCount And db IsNot Nothing Then
            Dim rs2 As ADODB.Recordset = Nothing

            Try
                D.FileLog(D.LOG_FILE_STOPWATCH, "OpenRecordSet(""Select count(*) FROM " + rs.Source.ToString + ")")
                rs2 = db.OpenRecordSet("Select count(*) FROM " & rs.Source.ToString)
                If rs2 IsNot Nothing AndAlso Not rs2.BOF AndAlso Not rs2.EOF Then
                    count = FVIADODB(rs2.Fields(0), 0)
                    Return count
                End If
            Catch er As Exception
                ' Excel sheet sources end in $. The count is retried with every $ removed, and a
                ' failure there falls through to the checks below.
                If rs.Source.ToString.EndsWith("$") Then
                    Try
                        D.FileLog(D.LOG_FILE_STOPWATCH, "OpenRecordSet(""Select count(*) FROM " + rs.Source.ToString.Replace("$", "") + ")")
                        rs2 = db.OpenRecordSet("select count(*) from " + rs.Source.ToString.Replace("$", ""))
                        If Not rs2.BOF AndAlso Not rs2.EOF Then
                            Return FVIADODB(rs2.Fields(0), 0)
                        End If
                    Catch e As Exception
                    End Try
                End If
            Finally
                If Not (rs2 Is Nothing) Then rs2.Close()
            End Try
        End If

        ' A known count is returned directly. Otherwise, and when the count queries failed, the
        ' records are counted by walking the recordset from the first one.
        If Not (-1 = rs.RecordCount) And Not (&HFFFFFFFFL = rs.RecordCount) Then
            Return MaximumInteger(rs.RecordCount)
        End If

        If rs.BOF And rs.EOF Then Return 0

        Dim save As Integer = MaximumInteger(rs.AbsolutePosition)
        rs.MoveFirst()
        While Not rs.EOF
            count = count + 1
            rs.MoveNext()
        End While
        rs.MoveFirst()
        If save > 0 Then
            rs.Move(save - 1)
        End If
        timer.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DBADO.RecordCount:" + timer.Elapsed.ToString())
        Return count
    End Function

    ''' <summary>
    ''' Values at or above Integer.MaxValue become 0 rather than being clamped. For example
    ''' 3,000,000,000 returns 0, and negative values pass through unchanged.
    ''' </summary>
    Private Shared Function MaximumInteger(value As Long) As Integer
        If value < Integer.MaxValue Then
            Return CInt(value)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Unsigned integer types map to the signed type of the same width, and adVarChar and
    ''' adIUnknown map to adVarWChar. Every type not listed is returned unchanged.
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

    Public Function GetColumnWidth(tablename As String, fieldName As String) As Integer
        If _adoConn Is Nothing Then Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        Dim adoSchema As ADODB.Recordset = Nothing
        fieldName = fieldName.ToUpper()
        Dim width As Integer = 0
        Try
            adoSchema = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaColumns,
                                              New Object() {Nothing, Nothing, tablename},
                                              System.Reflection.Missing.Value)
            While Not adoSchema.EOF
                If FVSADODB(adoSchema.Fields("COLUMN_NAME")).ToUpper() = fieldName Then
                    ' Any failure, including a width that does not convert to Integer, ends with
                    ' the method returning 0.
                    width = CType(FVSADODB(adoSchema.Fields("CHARACTER_MAXIMUM_LENGTH")), Integer)
                    adoSchema.Close()
                    adoSchema = Nothing
                    Return width
                End If
                Call adoSchema.MoveNext()
            End While
        Catch e As Exception
        Finally
            If adoSchema IsNot Nothing Then

                adoSchema.Close()
            End If
            adoSchema = Nothing
        End Try
        Return width
    End Function
    Public Shared Sub doDebugTiming(ByRef starttime As System.DateTime, executeType As String)
        doDebugTiming(starttime, executeType, "", CursorType:=0, LockType:=0, Options:=0)
    End Sub
    'For performance monitoring
    Public Shared Sub doDebugTiming(ByRef starttime As System.DateTime, ByRef sql As String, executeType As String, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Options As Int32)
        Dim delta As Long = CLng((Date.Now - starttime).TotalMilliseconds)
        If (delta > 100) Then
            If (executeType = "OpenRecordset") Then
                If delta > 1000 Then D.FileLog(D.LOG_FILE_STOPWATCH, "OpenRecordset - (Time spent: " & delta & " ms) Cursor: (" & CursorType & ") LockType: (" & LockType & ")  Options: (" & Options & ")  sql=" & sql)
            Else
                If delta > 1000 Then D.FileLog(D.LOG_FILE_STOPWATCH, "Execute - (Time spent: " & delta & " ms sql=" & sql & ")")

            End If
        End If
    End Sub
    ''' <summary>
    ''' This works on the db argument, not on this instance.
    ''' </summary>
    Public Sub DropTable(ByRef db As DBADO, ByRef tablename As String)
        If db.DoesTableExist(tablename) Then
            db.Execute("DROP TABLE [" & tablename & "]")
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the column already existed and also when it was added. It returns False
    ''' only when an exception reaches this method.
    ''' </summary>
    Public Function AddDatabaseFieldOpenDouble(ByRef db As DBADO, ByRef tablename As String, ByRef newField As String) As Boolean
        Try
            If Not db.DoesFieldExist(tablename, newField) Then
                db.Execute(String.Format("ALTER TABLE {0} ADD COLUMN {1} DOUBLE DEFAULT 0", tablename, newField))
            End If
        Catch e As Exception
            Return False
        End Try
        Return True
    End Function
End Class
