' Wraps one ADO connection, and an ADOX catalog bound to it, over an Access, Excel, text, Paradox,
' dBase or ODBC source. It offers schema probes, SQL execution, recordsets, and ADOX table, field
' and index editing. The shared factories (OpenDatabase, OpenDatabaseRetry, OpenDatabaseEnvset,
' OpenODBCDatabase, CreateDatabase) each create an instance and call OpenADODB or OpenADODBODBC on
' it, which picks a provider string, opens _adoConn and binds _adoxCat. Table design shares the
' single _adoxTable slot: CreateTableDef or LoadADOXTable fills it, CreateField and CopyField add
' columns to it, and AppendTable writes it and clears it, as CreateIndex and CloseADOX also do.
' OpenRecordSet waits on WaitForConnection before each attempt and Execute waits after running,
' while Close releases everything and marks the instance Invalid.
Imports System.Data.OleDb
Imports System.IO
Imports ADODB
Imports ADOX

Public Class DBADO

    Public Shared DBPWD As String = "<DB_PASSWORD>"
    Public Shared ULFPWD As String = "<ULF_PASSWORD>"

    ''' <summary>
    ''' LOG_FILE_DAO receives CopyTableFromMDB progress lines and SQL that failed with a FROM-clause
    ''' syntax error; LOG_FILE_DAO_ERROR receives the attempted connection text and exception
    ''' details when an open fails. Both names are passed to D.FileLog.
    ''' </summary>
    Private Const LOG_FILE_DAO As String = "Dao.log"
    Private Const LOG_FILE_DAO_ERROR As String = "daoError.log"


    ''' <summary>
    ''' Engine numbers for the Jet provider, and several DatabaseTypeEnum values equal them:
    ''' Access97 = 4 is JET3X, Access2000 = 5 is JET4X, DBase3 to DBase5 = 10 to 12, ExcelOld = 23
    ''' is EXCEL80 (counting 20, 21, 22, 23) and Paradox = 53 is PARADOX7X.
    ''' </summary>
    Private Enum DBPROP_JETOLEDB_ENGINE
        ' Note: In version 4.x of DBEngine, this object has been replaced by
        ' DBPROP_JETOLEDB_DATABASELOCKING
        ' See the OLEDB Programmer's reference (msdn.microsoft.com)
        JET_ENGINETYPE_UNKNOWN
        JET_ENGINETYPE_JET10
        JET_ENGINETYPE_JET11
        JET_ENGINETYPE_JET2X ' Same as Access 2.0
        JET_ENGINETYPE_JET3X ' Same as Access 97
        JET_ENGINETYPE_JET4X ' Same as Access 2000
        JET_ENGINETYPE_DBASE3 = 10
        JET_ENGINETYPE_DBASE4
        JET_ENGINETYPE_DBASE5
        JET_ENGINETYPE_EXCEL30 = 20
        JET_ENGINETYPE_EXCEL40
        JET_ENGINETYPE_EXCEL50
        JET_ENGINETYPE_EXCEL80
        JET_ENGINETYPE_EXCEL90
        JET_ENGINETYPE_EXCHANGE4 = 30
        JET_ENGINETYPE_LOTUSWK1 = 40
        JET_ENGINETYPE_LOTUSWK3
        JET_ENGINETYPE_LOTUSWK4
        JET_ENGINETYPE_PARADOX3X = 50
        JET_ENGINETYPE_PARADOX4X
        JET_ENGINETYPE_PARADOX5X
        JET_ENGINETYPE_PARADOX7X
        JET_ENGINETYPE_TEXT1X = 60
        JET_ENGINETYPE_HTML1X = 70
    End Enum

    ''' <summary>
    ''' Selects how OpenADODB and CreateDatabase connect. CreateDatabase writes the numeric value
    ''' straight into "Jet OLEDB:Engine Type", so Access97 produces "Jet OLEDB:Engine Type=4;".
    ''' Values 107 to 111 and ODBC = 13 have no entry in the engine list and only choose a branch in
    ''' OpenADODB. Invalid marks an instance that is not open.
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
        ''' <summary>
        ''' PJF has the same value as Access2000, so the two compare equal and cannot be told apart
        ''' once assigned.
        ''' </summary>
        PJF = 5
    End Enum

    ''' <summary>
    ''' Only LENIENT lets OpenADODB choose the connection mode from the file extension and the
    ''' envset flag; with STRICT that block is skipped and the mode stays whatever the connection
    ''' already has.
    ''' </summary>
    Public Enum OpenTypeEnum
        ''' <summary>
        ''' Open the document with as few open warnings as possible.  Use this
        ''' if the assumptions of the warning were anticipated.
        ''' </summary>
        LENIENT
        ''' <summary>
        ''' Open the document with all open warnings.
        ''' </summary>
        STRICT
    End Enum

    ''' <summary>
    ''' Indexer for next unique object name.
    ''' </summary>
    Public Shared nextUnique As Integer = 0
    ''' <summary>
    ''' The index in the sequence store file
    ''' </summary>
    Private uniqueID As String

    ''' <summary>
    ''' OpenADODB sets this before it attempts the open, OpenADODBODBC leaves it unchanged, and
    ''' Close resets it to empty; Name returns it.
    ''' </summary>
    Private _databaseName As String = ""
    ''' <summary>
    ''' Recorded only after a successful open. Connect and IsACEOnly read it, and Close resets it to
    ''' Invalid.
    ''' </summary>
    Private _connectionType As DatabaseTypeEnum = DatabaseTypeEnum.Invalid
    Private _header As Boolean
    ''' <summary>
    ''' Holds the already wrapped "Jet OLEDB:Database Password=...;" fragment, or the whole
    ''' connection string after an ODBC open.
    ''' </summary>
    Private _password As String
    ''' <summary>
    ''' Copy of _adoConn.Mode taken right after a successful open.
    ''' </summary>
    Private _readMode As ADODB.ConnectModeEnum

    ''' <summary>
    ''' _adoConn is the one connection every query, schema probe and command uses. _adoxCat is bound
    ''' to it for schema edits. _adoxTable is the single table currently being designed or edited,
    ''' shared by CreateField, CopyField, CreateIndex and AppendTable.
    ''' </summary>
    Private _adoConn As ADODB.Connection = Nothing
    Private _adoxCat As ADOX.Catalog = Nothing
    Private _adoxTable As ADOX.Table = Nothing
    ''' <summary>
    ''' Rows affected by the most recent Execute, exposed through RecordsAffected.
    ''' </summary>
    Private _lastRecordsAffected As Long

    ''' <summary>
    ''' Close the current open database
    ''' </summary>
    Public Sub Close()
        ' SoftClose releases the objects. The name and type are reset only here, so Connect
        ' reports Invalid afterwards.
        SoftClose()
        _databaseName = ""
        _connectionType = DatabaseTypeEnum.Invalid
    End Sub

    ''' <summary>
    ''' Drops the ADOX references and closes the connection only if it is not already closed. A
    ''' connection object that is already closed is kept, so Connected still reports True
    ''' afterwards. GC.Collect then collects the dropped wrappers, and DoEvents processes pending
    ''' window messages before returning.
    ''' </summary>
    Private Sub SoftClose()
        If _adoxTable IsNot Nothing Then
            _adoxTable = Nothing
        End If
        If _adoxCat IsNot Nothing Then
            _adoxCat = Nothing
        End If
        If _adoConn IsNot Nothing AndAlso _adoConn.State <> ADODB.ObjectStateEnum.adStateClosed Then
            _adoConn.Close()
            _adoConn = Nothing
        End If
        GC.Collect()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Replaces newTableName in this database with a copy of remoteTableName from another Access
    ''' file, using Jet's bracketed [MS Access;DATABASE=...;Pwd=...;] source inside a SELECT INTO.
    ''' The old table is dropped first because SELECT INTO cannot write into an existing table. The
    ''' method returns False when the source file is missing or any step throws. A missing
    ''' connection also gives False, because the ObjectDisposedException from DoesTableExist is
    ''' raised inside the Try.
    ''' </summary>
    Public Function CopyTableFromMDB(fromDBFileName As String, remoteTableName As String, remotePassword As String, newTableName As String) As Boolean
        If Not File.Exists(fromDBFileName) Then Return False

        D.FileLog(LOG_FILE_DAO, "Enter DBADO.LinkTables")

        '//remove old table
        Try
            D.FileLog(LOG_FILE_DAO, "before drop")

            If DoesTableExist(newTableName) = True Then
                _adoConn.Execute("DROP TABLE " + newTableName)
            End If
            D.FileLog(LOG_FILE_DAO, "after drop")


            '//and link new table
            _adoConn.Execute("SELECT * INTO " & newTableName & " FROM [MS Access;DATABASE=" & fromDBFileName & ";Pwd=" & remotePassword & ";].[" & remoteTableName & "] ")
            D.FileLog(LOG_FILE_DAO, "after select")

            Return True

        Catch ex As Exception
            D.FileLog(LOG_FILE_DAO, "Exception in CopyCDNPriceList")
        End Try
        Return False


    End Function

    ''' <summary>
    ''' Blocks until the connection is no longer busy. ADO state is a bit set (adStateOpen 1,
    ''' adStateExecuting 4, adStateFetching 8), so State 5 or 9 keeps the loop sleeping in 100 ms
    ''' steps, while 1 or 0 ends it. There is no timeout, so a statement that never finishes keeps
    ''' the caller here.
    ''' </summary>
    Private Sub WaitForConnection()
        If _adoConn Is Nothing Then Exit Sub
        While ((((_adoConn.State) And (ADODB.ObjectStateEnum.adStateOpen)) = ADODB.ObjectStateEnum.adStateOpen) And ((((((_adoConn.State) And (ADODB.ObjectStateEnum.adStateExecuting)) = ADODB.ObjectStateEnum.adStateExecuting)) Or ((((_adoConn.State) And (ADODB.ObjectStateEnum.adStateFetching)) = ADODB.ObjectStateEnum.adStateFetching)))))
            System.Threading.Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' Does a field exist on an existing table
    ''' </summary>
    ''' <param name="tablename">The table name</param>
    ''' <param name="fieldName">The field to look for</param>
    ''' <returns>True of field exists</returns>
    Public Function DoesFieldExist(tablename As String, fieldName As String) As Boolean
        ' Scans the provider's column schema, restricted to the table through the catalog, schema,
        ' table restriction array, and compares column names case-insensitively. An error while
        ' reading the schema returns False; only a missing connection throws.
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        Dim results As ADODB.Recordset = Nothing
        fieldName = fieldName.ToUpper
        Try
            Try
                results = _adoConn.OpenSchema(ADODB.SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, tablename})
                While results.EOF = False
                    If FVSADODB(results.Fields("COLUMN_NAME")).ToUpper = fieldName Then
                        results.Close()
                        results = Nothing
                        Return True
                    End If
                    results.MoveNext()
                End While
            Catch ex As Exception
                Return False
            End Try
        Finally
            If results IsNot Nothing Then
                results.Close()
                results = Nothing
            End If
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Checks the table currently loaded in _adoxTable, and returns False when none is loaded.
    ''' </summary>
    Private Function DoesFieldExist(fieldName As String) As Boolean
        If _adoxTable Is Nothing Then Return False
        Return DoesFieldExist(_adoxTable, fieldName)
    End Function


    ''' <summary>
    ''' Walks the ADOX column list with an exact, case-sensitive name match, unlike the schema-based
    ''' public overload: "qty" is not found when the column is "Qty". CreateField and RemoveField
    ''' rely on this check.
    ''' </summary>
    Private Function DoesFieldExist(table As ADOX.Table, fieldName As String) As Boolean
        If table Is Nothing Then Return False
        For Each fld As Column In table.Columns
            If fld.Name = fieldName Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Does a table exist in the current open database
    ''' </summary>
    ''' <param name="tablename">The table to look for</param>
    ''' <returns>True if table exists</returns>
    Public Function DoesTableExist(tablename As String) As Boolean
        ' Reads the tables schema and compares TABLE_NAME case-insensitively. A schema read error
        ' returns False. Finally closes the schema recordset even on the early True return.
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        tablename = tablename.ToUpper
        Dim results As ADODB.Recordset = Nothing
        Try
            Try
                results = _adoConn.OpenSchema(SchemaEnum.adSchemaTables)
                While results.EOF = False
                    If results.Fields("TABLE_NAME").Value.ToString.ToUpper = tablename Then
                        Return True
                    End If
                    results.MoveNext()
                End While
            Catch ex As Exception
                Return False
            End Try
        Finally
            If results IsNot Nothing Then
                results.Close()
                results = Nothing
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Does a query exist in the current open database
    ''' </summary>
    ''' <param name="queryName">Existing query name</param>
    ''' <returns>True if query name exists</returns>
    Public Function DoesQueryExist(queryName As String) As Boolean
        ' Uses the same tables-schema scan, so any name the provider lists there counts as an
        ' existing query.
        Return DoesTableExist(queryName)
    End Function

    ''' <summary>
    ''' Does an indexed field exist
    ''' </summary>
    Public Function DoesIndexExist(tablename As String, indexName As String) As Boolean
        ' Unlike the other probes, this reads the whole index schema without a restriction and
        ' matches table and index name together, both case-insensitively. Because And does not
        ' short-circuit, both fields are read for every row.
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        Dim results As ADODB.Recordset = Nothing
        tablename = tablename.ToUpper
        indexName = indexName.ToUpper
        Try
            Try
                results = _adoConn.OpenSchema(SchemaEnum.adSchemaIndexes)
                While results.EOF = False
                    If results.Fields("TABLE_NAME").Value.ToString.ToUpper.Equals(tablename) And results.Fields("INDEX_NAME").Value.ToString.ToUpper.Equals(indexName) Then
                        Return True
                    End If
                    results.MoveNext()
                End While
            Catch ex As Exception
                Return False
            End Try
        Finally
            If results IsNot Nothing Then
                results.Close()
                results = Nothing
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Return the number of columns for a given table
    ''' </summary>
    Public Function GetColumnCount(tablename As String, ByRef db As DBADO) As Long
        ' Needs the catalog as well as the connection. The column schema restricted to the table
        ' is counted by RecordCount, which receives db for its count-query fallback.
        If _adoConn Is Nothing Or _adoxCat Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        Dim results As ADODB.Recordset = Nothing
        Try
            results = _adoConn.OpenSchema(SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, tablename})
            Return RecordCount(results, db)
        Finally
            If results IsNot Nothing Then
                results.Close()
                results = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Execute a SQL statement with/without results
    ''' </summary>
    ''' <param name="sql">Valid SQL only statement</param>
    Public Sub Execute(sql As String)
        Execute(sql, False)
    End Sub

    Public Sub Execute(sql As String, [async] As Boolean)
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        Dim start As Date = Date.Now
        ' rets starts as a boxed Long zero and is passed to Connection.Execute as its
        ' RecordsAffected argument, which ADO fills in.
        Dim initialCount As Long = 0
        Dim rets As Object = initialCount
        ' adExecuteNoRecords tells ADO not to build a recordset. With async, adAsyncExecute
        ' returns control at once, but WaitForConnection below still blocks until the statement
        ' finishes, so both paths return only after completion.
        If [async] Then
            _adoConn.Execute(sql, rets, ADODB.ExecuteOptionEnum.adAsyncExecute Or ADODB.ExecuteOptionEnum.adExecuteNoRecords)
        Else
            _adoConn.Execute(sql, rets, ADODB.ExecuteOptionEnum.adExecuteNoRecords)
        End If
        WaitForConnection()
        ' Read after WaitForConnection, so RecordsAffected reports the finished statement's count.
        _lastRecordsAffected = rets
        ' Labelled "Execute", so doDebugTiming writes a StopWatch.log line only when the call took
        ' over 1000 ms. A call of 1500 ms is logged; one of 800 ms is not.
        doDebugTiming(start, sql, "Execute", ADODB.CursorTypeEnum.adOpenForwardOnly, 0, 0)
    End Sub

    ''' <summary>
    ''' Create a new database
    ''' </summary>
    ''' <param name="databaseName">File name to create</param>
    ''' <param name="engineType">Engine type</param>
    ''' <param name="openIfExists">Open if alread exists (Doesn't verify engineType)</param>
    ''' <returns>Open database object</returns>
    ''' <remarks>If a database already exists, it will not be replaced.</remarks>
    Public Shared Function CreateDatabase(databaseName As String, engineType As DatabaseTypeEnum, Optional openIfExists As Boolean = False) As DBADO
        ' Creates the file through ADOX only when it is absent. Accdb uses the ACE provider with
        ' no engine type; every other type uses Jet 4.0 with its numeric value as the engine type.
        ' An existing file throws AccessViolationException unless openIfExists is True, in which
        ' case it is opened without checking its format. Access97 and Access2000 are then opened
        ' with their own types, and every other type, including dBase or Excel values, is opened
        ' as Accdb.
        Dim result As New DBADO
        Dim catalog As New ADOX.Catalog
        Dim engine As String = ""
        Dim accessOleDD As String = "Provider=Microsoft.ACE.OLEDB.12.0;"
        If Not File.Exists(databaseName) Then
            If engineType <> DatabaseTypeEnum.Accdb Then
                ' Access2000, for example, gives "Jet OLEDB:Engine Type=5;" together with the Jet
                ' 4.0 provider.
                engine = "Jet OLEDB:Engine Type=" & engineType & ";"
                accessOleDD = "Provider=Microsoft.Jet.OLEDB.4.0;"
            End If
            Try
                catalog.Create(accessOleDD & "Data Source=" & databaseName & ";" & engine)
            Catch ex As Exception
                Throw ex
            Finally
                ' The connection left by Catalog.Create is closed here, so the only connection on
                ' the new file is the one OpenADODB opens next.
                CType(catalog.ActiveConnection, ADODB.Connection).Close()
                catalog = Nothing
            End Try
        ElseIf Not openIfExists Then
            Throw New AccessViolationException(databaseName & Space(1) & Lt("already exists"))
        End If
        If engineType = DatabaseTypeEnum.Access97 Then
            result.OpenADODB(databaseName, DatabaseTypeEnum.Access97, False, "", OpenTypeEnum.LENIENT)
        ElseIf engineType = DatabaseTypeEnum.Access2000 Then
            result.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
        Else
            result.OpenADODB(databaseName, DatabaseTypeEnum.Accdb, False, "", OpenTypeEnum.LENIENT)
        End If
        Return result
    End Function

    ''' <summary>
    ''' OpenDatabase with three attempts one second apart (a work file that another step still
    ''' holds); the third failure is rethrown. JobInformationDB.OpenADO opens the job file with it.
    ''' </summary>
    Public Shared Function OpenDatabaseRetry(databaseName As String) As DBADO
        Dim retryCount As Integer = 0
        Do
            retryCount += 1
            Try
                Return OpenDatabase(databaseName)
            Catch ex As Exception
                ' The last failure is wrapped in a new Exception with the same message, with the
                ' original kept as InnerException.
                If 3 = retryCount Then Throw New Exception(ex.Message, ex)
                Threading.Thread.Sleep(1000)
            End Try
        Loop While retryCount < 3
        Return Nothing
    End Function
    ''' <summary>
    ''' Open an existing database
    ''' </summary>
    ''' <param name="databaseName">Existing file name</param>
    ''' <returns>Open database object.</returns>
    ''' <remarks>If the file does not exist, NOTHING will be returned.  To create new file, use CREATE</remarks>
    Public Shared Function OpenDatabase(databaseName As String) As DBADO
        ' Chooses the type from the extension and the global country mode. A ".pjf" name, or any
        ' name while impfile's currentCountryMode is "US_DB", opens as Access2000; otherwise
        ' ".pjf64" opens as Accdb and anything else as Access2000. "JOB.PJF64", for example, opens
        ' as Accdb, but as Access2000 when the mode is "US_DB". The test upper-cases the name, so
        ' ".Pjf" matches too. A failed open throws from OpenADODB rather than returning.
        Dim result As New DBADO
        If databaseName.ToUpper.EndsWith(".PJF") OrElse (modJWiz_GlobalsUS.impfile IsNot Nothing AndAlso modJWiz_GlobalsUS.impfile.currentCountryMode = "US_DB") Then
            result.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
        ElseIf databaseName.ToUpper.EndsWith(".PJF64") Then
            result.OpenADODB(databaseName, DatabaseTypeEnum.Accdb, False, "", OpenTypeEnum.LENIENT)
        Else
            result.OpenADODB(databaseName, DatabaseTypeEnum.Access2000, False, "", OpenTypeEnum.LENIENT)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Open the specified database
    ''' </summary>
    ''' <param name="databaseName">An existing file name or ODBC data source name</param>
    ''' <param name="dataType">ENGINE Type or ODBC</param>
    ''' <param name="header">True if the first row represents a header (used for delimited text and excel)</param>
    ''' <param name="password">Password</param>
    ''' <returns>Open database object</returns>
    ''' <remarks>Throws an ArgumentException if the database type is invalid.</remarks>
    Public Shared Function OpenDatabase(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String) As DBADO
        Dim result As New DBADO
        ' Passes envset False, so under LENIENT the connection mode comes from the extension rules
        ' in OpenADODB.
        result.OpenADODB(databaseName, dataType, header, password, False, OpenTypeEnum.LENIENT)
        Return result
    End Function

    Public Shared Function OpenDatabase(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, strict As OpenTypeEnum) As DBADO
        Dim result As New DBADO
        ' Same as the four-argument overload, but the caller may choose STRICT, which skips the
        ' extension-based mode selection.
        result.OpenADODB(databaseName, dataType, header, password, strict)
        Return result
    End Function

    ''' <summary>
    ''' Open the settings database (GetSettingsFile), which holds the generic templates
    ''' </summary>
    ''' <returns>Open database object</returns>
    Public Shared Function OpenDatabaseEnvset() As DBADO
        Dim result As New DBADO
        ' envset True gives a non-.pjf file adModeReadWrite in the lenient block, and the
        ' Access2000 branch then sets adModeReadWrite again.
        result.OpenADODB(GetSettingsFile(), DatabaseTypeEnum.Access2000, False, "", True, OpenTypeEnum.LENIENT)
        Return result
    End Function

    Public Shared Function OpenODBCDatabase(odbcConnectionString As String) As DBADO
        Dim result As New DBADO
        result.OpenADODBODBC(odbcConnectionString)
        Return result
    End Function

    ''' <summary>
    ''' Overload without envset; it always passes False for it.
    ''' </summary>
    Private Sub OpenADODB(databasename As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, strict As OpenTypeEnum)
        OpenADODB(databasename, dataType, header, password, False, strict)
    End Sub

    ''' <summary>
    ''' Picks a provider string from dataType, opens _adoConn and binds _adoxCat to it. Under
    ''' LENIENT the mode is first chosen by extension: .pjf (and .pjf64 in US_DB mode) forces an
    ''' Access type with share-exclusive, plain .pjf64 forces Accdb with share-exclusive, an envset
    ''' file gets read/write, and anything else gets share-exclusive with read. Type, header,
    ''' password and mode are stored only after the open succeeds. On any failure the error is
    ''' logged, the instance is closed and the exception is rethrown.
    ''' </summary>
    Private Sub OpenADODB(databaseName As String, dataType As DatabaseTypeEnum, header As Boolean, password As String, envset As Boolean, strict As OpenTypeEnum)
        Dim preOpen As String = ""
        Dim preOpen2 As String = ""
        ' HDR value inserted into the Excel and text extended properties; header True gives
        ' "HDR=YES".
        Dim hdr As String = If(header, "YES", "NO")

        ' Lower-cased copy used only for the extension tests; the original name goes into the
        ' connection string.
        Dim lowerName As String = databaseName.ToLower

        ' Recorded before the open, and Close in the failure path clears it again.
        _databaseName = databaseName

        ' Existing objects are reused, so a second open on the same instance keeps the same
        ' connection and catalog objects.
        If _adoConn Is Nothing Then _adoConn = New ADODB.Connection
        If _adoxCat Is Nothing Then _adoxCat = New ADOX.Catalog

        If strict = OpenTypeEnum.LENIENT Then
            If lowerName.EndsWith(".pjf") OrElse (lowerName.EndsWith(".pjf64") AndAlso modJWiz_GlobalsUS.impfile.currentCountryMode = "US_DB") Then
                ' A .pjf file passed with a non-Access type is forced to Access2000, while Accdb
                ' and Access2000 are kept. A .pjf opened as ExcelOld, for example, becomes
                ' Access2000.
                If dataType <> DatabaseTypeEnum.Access2000 And dataType <> DatabaseTypeEnum.Accdb Then dataType = DatabaseTypeEnum.Access2000
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeShareExclusive
            ElseIf lowerName.EndsWith(".pjf64") Then
                If dataType <> DatabaseTypeEnum.Accdb Then dataType = DatabaseTypeEnum.Accdb
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeShareExclusive
            ElseIf envset Then
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeReadWrite
            Else
                ' adModeUnknown is zero, so this value is share-exclusive plus read.
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeShareExclusive Or ADODB.ConnectModeEnum.adModeUnknown Or ADODB.ConnectModeEnum.adModeRead
            End If
        End If
        ' An empty password adds nothing. Otherwise it becomes a provider property appended after
        ' Data Source in the connection string.
        If "" <> password Then password = "Jet OLEDB:Database Password=" & password & ";"
        ' ExcelOld tries Jet 4.0 first and keeps an ACE string in preOpen2 as the fallback. IMEX=1
        ' makes the provider read mixed-type columns as text.
        If dataType = DatabaseTypeEnum.ExcelOld Then
            preOpen = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Excel 8.0;IMEX=1;HDR=" & hdr & "';"
            preOpen2 = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 8.0;IMEX=1;HDR=" & hdr & "';"

        ElseIf dataType = DatabaseTypeEnum.ExcelXLSX Then
            preOpen = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Xml;IMEX=1;HDR=" & hdr & "';"
            ' The three 2007-format Excel branches pass the name through StripExtension before it
            ' is placed in Data Source.
            databaseName = StripExtension(databaseName)
        ElseIf dataType = DatabaseTypeEnum.ExcelXLSB Then
            preOpen = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0;IMEX=1;HDR=" & hdr & "';"
            databaseName = StripExtension(databaseName)
        ElseIf dataType = DatabaseTypeEnum.ExcelXLSM Then
            preOpen = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Macro;HDR=" & hdr & "';"
            databaseName = StripExtension(databaseName)
        ElseIf dataType = DatabaseTypeEnum.DBase3 Or dataType = DatabaseTypeEnum.DBase4 Or dataType = DatabaseTypeEnum.DBase5 Then
            ' dBase files are opened through the Visual FoxPro ODBC driver with the path as
            ' SourceDB, so the stored type becomes ODBC rather than the dBase value.
            OpenADODBODBC("Driver={Microsoft Visual FoxPro Driver};SourceType = DBF;SourceDB = " & databaseName & ";Exclusive=Yes")
            Exit Sub
        ElseIf dataType = DatabaseTypeEnum.Access2000 Or dataType = DatabaseTypeEnum.Access97 Then
            ' Access files always get read/write here, replacing any mode the lenient block chose
            ' above, such as share-exclusive for a .pjf. Jet 4.0 is tried first, with ACE as the
            ' fallback.
            _adoConn.Mode = ADODB.ConnectModeEnum.adModeReadWrite
            preOpen = "Provider=Microsoft.Jet.OLEDB.4.0;"
            preOpen2 = "Provider=Microsoft.ACE.OLEDB.12.0;"
        ElseIf dataType = DatabaseTypeEnum.Accdb Or dataType = DatabaseTypeEnum.Access2000 Then
            ' Accdb uses ACE only, with no fallback string.
            preOpen = "Provider=Microsoft.ACE.OLEDB.12.0;"
        ElseIf dataType = DatabaseTypeEnum.TextDelimited Then
            ' Text sources use Jet with FMT=Delimited or FMT=Fixed in the extended properties.
            preOpen = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='text;HDR=" & hdr & ";FMT=Delimited';"
        ElseIf dataType = DatabaseTypeEnum.TextFixed Then
            preOpen = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='text;HDR=" & hdr & ";FMT=Fixed';"
        ElseIf dataType = DatabaseTypeEnum.Paradox Then
            preOpen = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Paradox 5.x';"
        ElseIf dataType = DatabaseTypeEnum.ODBC Then
            ' For ODBC, databaseName is treated as the connection string or a .dsn path.
            OpenADODBODBC(databaseName)
            Exit Sub
        Else
            ' Invalid and any other unlisted value end here, before any connection is attempted.
            Throw New ArgumentException(Lt("Invalid data type for database open:") & Space(1) & CInt(dataType))
        End If
        Try
            If "" <> preOpen Then
                Try
                    ' The name is quoted inside Data Source, so a path with spaces or semicolons
                    ' stays one value. The -1 is adOptionUnspecified.
                    _adoConn.Open(preOpen & "Data Source=""" & databaseName & """;" & password, "", "", -1)
                Catch ex As Exception
                    ' A failure on a 2007-format Excel file becomes a message about corruption or
                    ' password protection. Other types retry with preOpen2 when one was set.
                    If dataType = DatabaseTypeEnum.ExcelXLSX OrElse dataType = DatabaseTypeEnum.ExcelXLSM OrElse dataType = DatabaseTypeEnum.ExcelXLSB Then
                        Throw New ArgumentException(Lt("Excel workbook might be corrupt or password protected, remove the password to use."))
                    End If
                    If "" <> preOpen2 Then
                        _adoConn.Open(preOpen2 & "Data Source=""" & databaseName & """;" & password, "", "", -1)
                    End If
                End Try
            End If

            'open the catalog object and set the active connection
            uniqueID = nextUnique
            ' uniqueID takes the shared counter's current value, converted to text, and the
            ' counter advances once per successful open.
            nextUnique += 1
            ' Binding the catalog to the open connection lets TableDefs and the ADOX editing
            ' methods see this database.
            _adoxCat.ActiveConnection = _adoConn
            _connectionType = dataType
            _header = header
            _password = password
            _readMode = _adoConn.Mode
        Catch ex As Exception
            ' Logs the attempted provider and data source (the password fragment is not part of
            ' this text) and the full exception. Close then resets the instance before the
            ' original exception is rethrown.
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB conn=" & preOpen & "Data Source='" & databaseName & "';")
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB Exception= " & ex.Message & Environment.NewLine & ex.ToString)
            Me.Close()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Opens a read-only ODBC connection. A string that names an existing file ending in ".dsn" (a
    ''' case-sensitive test) is first turned into a connection string by getDSNConnectionString;
    ''' anything else is used as given. The connection string is stored in _password. The type is
    ''' always ODBC, including for dBase files routed here by OpenADODB.
    ''' </summary>
    Public Sub OpenADODBODBC(odbcConnectionString As String)
        If _adoConn Is Nothing Then _adoConn = New ADODB.Connection
        If _adoxCat Is Nothing Then _adoxCat = New ADOX.Catalog
        If File.Exists(odbcConnectionString) And odbcConnectionString.EndsWith(".dsn") Then
            odbcConnectionString = getDSNConnectionString(odbcConnectionString)
        End If
        Try
            If "" <> odbcConnectionString Then
                _adoConn.Mode = ADODB.ConnectModeEnum.adModeRead
                _adoConn.Open(odbcConnectionString, "", "", -1)
            End If

            'open the catalog object and set the active connection
            uniqueID = nextUnique
            nextUnique += 1
            _adoxCat.ActiveConnection = _adoConn
            _connectionType = DatabaseTypeEnum.ODBC
            _header = False
            _password = odbcConnectionString
            _readMode = _adoConn.Mode
        Catch ex As Exception
            ' Logs the full connection string, closes the instance and rethrows, in the same way
            ' as OpenADODB.
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODBODBC conn=" & odbcConnectionString)
            D.FileLog(LOG_FILE_DAO_ERROR, "In openADODB Exception= " & ex.Message & Environment.NewLine & ex.ToString)
            Me.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the .dsn file through Properties and rebuilds a connection string from six keys in
    ''' fixed order: DBQ, DefaultDir, DRIVER, DriverId, Exclusive and FIL, each followed by a
    ''' semicolon. Exclusive is looked up with "0" as a second argument. Other keys in the file are
    ''' not used.
    ''' </summary>
    Private Function getDSNConnectionString(dsnFile As String) As String
        Dim p As New Properties
        Using sr As New StreamReader(dsnFile)
            p.load(sr)
            sr.Close()
        End Using
        Return "DBQ=" & p.GetProperty("DBQ") & _
            ";DefaultDir=" & p.GetProperty("DefaultDir") & _
            ";DRIVER=" & p.GetProperty("DRIVER") & _
            ";DriverId=" & p.GetProperty("DriverId") & _
            ";Exclusive=" & p.GetProperty("Exclusive", "0") & _
            ";FIL=" & p.GetProperty("FIL") & ";"
    End Function


    ''' <summary>
    ''' Open table in data grid
    ''' </summary>
    ''' <param name="rs">Open recordset</param>
    ''' <returns>Data table or Nothing</returns>
    ''' <remarks>Only works with basic data-recordsets</remarks>
    Public Function OpenDataTable(ByRef rs As ADODB.Recordset) As DataTable
        ' Returns Nothing for a missing recordset. OleDbDataAdapter.Fill has an overload that
        ' reads an ADO Recordset into a DataTable, and that builds the result. Unlike
        ' GetDataTable, no connection check is made.
        If rs Is Nothing Then Return Nothing
        Dim da As New OleDbDataAdapter
        Dim tbl As New DataTable
        da.Fill(tbl, rs)
        Return tbl
    End Function

    ''' <summary>
    ''' Opens a whole table with adCmdTableDirect. The defaults are a keyset cursor with optimistic
    ''' locking; _dynamic switches to a dynamic cursor and _readOnly to read-only locking.
    ''' </summary>
    Public Function OpenTable(tablename As String, Optional _dynamic As Boolean = False, Optional _readOnly As Boolean = False) As ADODB.Recordset
        Dim cursor As ADODB.CursorTypeEnum = ADODB.CursorTypeEnum.adOpenKeyset
        Dim lock As ADODB.LockTypeEnum = ADODB.LockTypeEnum.adLockOptimistic
        Dim realName As String = ""

        If _dynamic Then cursor = ADODB.CursorTypeEnum.adOpenDynamic
        If _readOnly Then lock = ADODB.LockTypeEnum.adLockReadOnly


        'Default Excel adds a "$" on the end of the sheet so it's like Table Name$. The adox.Table does not actually have the $ on the table name.
        'Also sometimes usually when exported to Excel it will have a ' around the table name so for example name = '1$'
        'So we need to loop through all of the tables and find the real table that was requested and set the table name to be that. 
        'Otherwise the open recordset will not find anything. 
        For Each tbl As Table In _adoxCat.Tables
            ' Names are compared with every "$" and "'" removed and spaces trimmed on both sides.
            ' A request for "Sheet1" therefore matches the catalog name "'Sheet1$'", and the
            ' catalog's spelling is then used.
            If tbl.Name.Replace("$", "").Replace("'", "").Trim = tablename.Replace("$", "").Replace("'", "").Trim Then
                realName = tbl.Name
                Exit For
            End If
        Next

        ' With no match, the name as given is used, and any error comes from OpenRecordSet.
        If realName = "" Then realName = tablename

        Return OpenRecordSet(realName, cursor, lock, CInt(ADODB.CommandTypeEnum.adCmdTableDirect))

    End Function

    ''' <summary>
    ''' Return a forward only, read only recordset with the specified query
    ''' </summary>
    Public Function OpenForwardOnly(sql As String) As ADODB.Recordset
        Return OpenRecordSet(sql, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
    End Function

    ''' <summary>
    ''' Open a recordset with the specified query
    ''' </summary>
    ''' <param name="sql">Valid SQL statement that produces at least 1 output (table/query)</param>
    ''' <returns>Open Recordset</returns>
    Public Function OpenRecordSet(sql As String) As ADODB.Recordset
        Return OpenRecordSet(sql, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
    End Function

    ''' <summary>
    ''' Open a recordset with the specified query
    ''' </summary>
    ''' <param name="sql">Valid SQL statement that produces at least 1 output (table/query)</param>
    ''' <returns>Open Recordset</returns>
    Public Function OpenRecordSet(sql As String, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Optional Options As Integer = CommandTypeEnum.adCmdUnspecified) As ADODB.Recordset
        ' Opens sql on the shared connection with up to three attempts, waiting for the connection
        ' to go idle before each one.
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        Dim retries As Integer = 3
        Dim oRs As ADODB.Recordset

        ' The same Recordset object is reused for every attempt.
        oRs = New ADODB.Recordset

        Do While retries > 0
            Try
                WaitForConnection()
                oRs.Open(sql, _adoConn, CursorType, LockType, Options)
                Return oRs  ' Success
            Catch ex As Exception
                retries = retries - 1
                ' This exact message ends the retries at once: the SQL is logged, and the method
                ' returns Nothing instead of throwing.
                If (ex.Message.Equals("Syntax error in FROM clause.")) Then
                    retries = 0
                    D.FileLog(LOG_FILE_DAO, "SQL=" & sql & Environment.NewLine & ex.Message)
                Else
                    ' Other errors trigger a collection, DoEvents and a 500 ms pause before the
                    ' next attempt. If two attempts fail and the third succeeds, the recordset is
                    ' returned after about one second of sleeping. A third failure rethrows the
                    ' last error with its original stack.
                    If retries > 0 Then
                        GC.Collect()
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(500)
                    Else
                        Throw    ' This is the last retry and it failed: throw the error
                    End If
                End If
            End Try
        Loop
        Return Nothing  ' If you get here it failed.
    End Function

    ''' <summary>
    ''' Releases only the table selection; the connection and catalog stay open.
    ''' </summary>
    Public Sub CloseADOX()
        If _adoxTable IsNot Nothing Then _adoxTable = Nothing
    End Sub

    ''' <summary>
    ''' Position as a percentage: AbsolutePosition divided by RecordCount, times 100, so record 25
    ''' of 200 gives 12.5. An empty set returns 0. RecordCount runs twice, and each run may walk the
    ''' recordset or issue a count query.
    ''' </summary>
    Public Shared Function PercentPosition(ByRef rs As ADODB.Recordset, ByRef db As DBADO) As Single
        If (RecordCount(rs, db) = 0) Then
            Return 0
        End If
        Return CSng(CInt(rs.AbsolutePosition) / RecordCount(rs, db) * 100)
    End Function

    ''' <summary>
    ''' Returns an ADO Command bound to this connection with Prepared set, so the provider can
    ''' compile the statement once for repeated runs. The caller adds parameters and executes it.
    ''' </summary>
    Public Function PrepareStatement(sql As String) As ADODB.Command
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        Dim comm As New ADODB.Command
        comm.ActiveConnection = _adoConn
        comm.CommandText = sql
        comm.Prepared = True
        Return comm
    End Function

    ''' <summary>
    ''' Searches the catalog case-insensitively and makes the match the current _adoxTable. The
    ''' previous selection is cleared first, so a miss leaves no table loaded and returns False.
    ''' </summary>
    Public Function LoadADOXTable(tablename As String) As Boolean
        If _adoConn Is Nothing Or _adoxCat Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        If _adoxTable IsNot Nothing Then
            _adoxTable = Nothing
        End If
        For Each tbl As Table In _adoxCat.Tables
            If UCase(tbl.Name) = UCase(tablename) Then
                _adoxTable = tbl
                Exit For
            End If
        Next
        Return _adoxTable IsNot Nothing
    End Function

    ''' <summary>
    ''' Open table in data grid
    ''' </summary>
    ''' <param name="rs">Open recordset</param>
    ''' <returns>Data table or Nothing</returns>
    Public Function GetDataTable(ByRef rs As ADODB.Recordset) As DataTable
        ' Same conversion as OpenDataTable, but it requires an open connection and names the
        ' result "temp".
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        Dim tbl As New DataTable("temp")
        Dim da As New OleDb.OleDbDataAdapter
        da.Fill(tbl, rs)
        Return tbl
    End Function

    ''' <summary>
    ''' Starts the design of a new table. It returns False if the name already exists; otherwise it
    ''' builds an ADOX Table that is not yet in the database, discarding any table loaded earlier.
    ''' Setting ParentCatalog lets its columns use provider-specific properties before the table is
    ''' appended. The expected order is CreateTableDef, then CreateField or CopyField for each
    ''' column, then AppendTable to write it.
    ''' </summary>
    Public Function CreateTableDef(tablename As String) As Boolean
        If _adoConn Is Nothing Or _adoxCat Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        If DoesTableExist(tablename) Then
            Return False
        End If
        If _adoxTable IsNot Nothing Then
            _adoxTable = Nothing
        End If
        With Me
            Dim newTable = New ADOX.Table()
            newTable.Name = tablename
            newTable.ParentCatalog = _adoxCat
            ._adoxTable = newTable
        End With
        Return _adoxTable IsNot Nothing

    End Function

    ''' <summary>
    ''' Wraps query as a derived table: tableName "T2" with query "SELECT ID FROM T1" runs "SELECT *
    ''' INTO T2 FROM (SELECT ID FROM T1)". Any failure, including an existing target, returns False.
    ''' The ByRef arguments are not changed.
    ''' </summary>
    Public Function CreateTableFromQuery(ByRef tableName As String, ByRef query As String) As Boolean
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If
        Try
            Dim strSQL As String
            strSQL = "SELECT * INTO " + tableName + " FROM (" + query + ")"
            _adoConn.Execute(strSQL)
        Catch e As Exception
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Create a field in an adox table that was loaded by a call to CreateTableDef or LoadADOXTable
    ''' </summary>
    ''' <param name="fieldName">Field name to create</param>
    ''' <param name="fieldType">Field type to create</param>
    ''' <param name="size">text size (if needed, default 255)</param>
    ''' <param name="allowZeroLength">Default false, if true, the newly created field will allow for zero LENGTH</param>
    ''' <param name="defaultValue">Optional default value for this field</param>
    ''' <param name="autoIncrement">Auto increment this field (primary key, long integer or autonumber)</param>
    ''' <remarks>If the field already exists, nothing will happen.</remarks>
    Public Sub CreateField(fieldName As String, fieldType As ADODB.DataTypeEnum, Optional size As Integer = 255, Optional allowZeroLength As Boolean = False, Optional defaultValue As Object = Nothing, Optional autoIncrement As Boolean = False, Optional Precision As Integer = 0)
        ' ADODB-typed entry point. TryParse looks up fieldType's member name in ADOX.DataTypeEnum,
        ' so ADODB adInteger becomes ADOX adInteger. A name with no ADOX member leaves val at the
        ' enum's zero value.
        If _adoxTable Is Nothing Then
            Throw New NullReferenceException(Lt("No adox table is loaded."))
        End If
        Dim val As ADOX.DataTypeEnum
        [Enum].TryParse(fieldType.ToString, val)

        CreateField(_adoxTable, fieldName, val, size, allowZeroLength, defaultValue, autoIncrement, Precision)
    End Sub

    ''' <summary>
    ''' Create a field in the loaded adox table
    ''' </summary>
    ''' <param name="fieldName">Field name to create</param>
    ''' <param name="fieldType">Field type to create (only adBoolean,adDate,adDouble,adInteger,adLongVarWChar,adVarWChar, adCurrency are supported)</param>
    ''' <param name="size">text size (if needed, default 255)</param>
    ''' <param name="allowZeroLength">Default false, if true, the newly created field will allow for zero LENGTH</param>
    ''' <param name="defaultValue">Optional default value for this field</param>
    ''' <param name="autoIncrement">Auto increment this field (primary key, long integer or autonumber)</param>
    ''' <remarks>If the field already exists, nothing will happen.</remarks>
    Public Sub CreateField(fieldName As String, fieldType As ADOX.DataTypeEnum, Optional size As Integer = 255, Optional allowZeroLength As Boolean = False, Optional defaultValue As Object = Nothing, Optional autoIncrement As Boolean = False, Optional Precision As Integer = 0)
        If _adoxTable Is Nothing Then
            Throw New NullReferenceException(Lt("No adox table is loaded."))
        End If
        CreateField(_adoxTable, fieldName, fieldType, size, allowZeroLength, defaultValue, autoIncrement, Precision)
    End Sub

    Public Sub CreateFieldInTable(tableName As String, fieldName As String, fieldType As ADOX.DataTypeEnum, Optional size As Integer = 255, Optional allowZeroLength As Boolean = False, Optional defaultValue As Object = Nothing, Optional autoIncrement As Boolean = False, Optional Precision As Integer = 0)
        ' Adds the field directly to an existing catalog table, found case-insensitively; if no
        ' table matches, nothing happens. Appending a column to a table already in the catalog
        ' alters the stored table, so no AppendTable call is needed.
        If _adoConn Is Nothing Or _adoxCat Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        For Each tbl As Table In _adoxCat.Tables
            If UCase(tbl.Name) = UCase(tableName) Then
                CreateField(tbl, fieldName, fieldType, size, allowZeroLength, defaultValue, autoIncrement, Precision)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds and appends one column; an existing column with exactly the same name
    ''' (case-sensitive) makes this a no-op. Text types get a size and are nullable unless
    ''' zero-length strings are allowed. Other types never allow zero length and are nullable only
    ''' without a default, and adNumeric also takes Precision. adInteger with no default becomes
    ''' nullable; adBoolean with no default gets Default False and is not nullable.
    ''' </summary>
    Private Sub CreateField(ByRef adoxTable As ADOX.Table, fieldName As String, fieldType As ADOX.DataTypeEnum, size As Integer, allowZeroLength As Boolean, defaultValue As Object, autoIncrement As Boolean, Precision As Integer)
        If DoesFieldExist(adoxTable, fieldName) Then Exit Sub

        Dim null As Boolean = False

        Dim fld As New ADOX.Column
        ' The column shares the table's catalog, so the Jet provider properties set below are
        ' available on it.
        fld.ParentCatalog = adoxTable.ParentCatalog
        With fld
            If fieldType = ADOX.DataTypeEnum.adBoolean And defaultValue Is Nothing Then defaultValue = False
            ' Char and varchar types are mapped to Unicode text before the text/non-text decision,
            ' so adChar takes the text path.
            fieldType = ConvertToMSAccessFieldType(fieldType)
            If fieldType = ADOX.DataTypeEnum.adLongVarWChar Or fieldType = ADOX.DataTypeEnum.adVarWChar Then
                null = Not allowZeroLength

                .Name = fieldName
                .Type = fieldType

                ' DefinedSize is the maximum text length: 255 unless the caller gives another
                ' value.
                .DefinedSize = size


            Else
                allowZeroLength = False
                null = (defaultValue Is Nothing)
                .Name = fieldName
                .Type = fieldType
                If fieldType = ADOX.DataTypeEnum.adNumeric Then .Precision = Precision
            End If



            ' Provider properties are set by name: AutoIncrement, Jet's Allow Zero Length, Default
            ' and Nullable.
            If autoIncrement Then .Properties("AutoIncrement").Value = True
            If allowZeroLength Then .Properties("Jet OLEDB:Allow Zero Length").Value = True

            If defaultValue IsNot Nothing Then .Properties("Default").Value = defaultValue
            If null Then .Properties("Nullable").Value = True

            If defaultValue Is Nothing Then
                defaultValue = "" ' must have for append
            End If

        End With

        adoxTable.Columns.Append(fld)

    End Sub

    ''' <summary>
    ''' Remove a field from an adox table
    ''' </summary>
    ''' <param name="tableName">Existing table</param>
    ''' <param name="fieldName">Field name</param>
    ''' <remarks>If the table can not be found or the field can not be found, nothing will happen.</remarks>
    Public Sub RemoveFieldFromTable(tableName As String, fieldName As String)
        ' Case-insensitive table lookup; a missing table is ignored without error.
        If _adoConn Is Nothing Or _adoxCat Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        For Each tbl As Table In _adoxCat.Tables
            If UCase(tbl.Name) = UCase(tableName) Then
                RemoveField(tbl, fieldName)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes a column together with every index that contains it. The existence check is
    ''' case-sensitive, while the loops below compare case-insensitively, so a name that differs
    ''' only in case leaves the table untouched.
    ''' </summary>
    Private Sub RemoveField(ByRef adoxTable As ADOX.Table, fieldName As String)
        If Not DoesFieldExist(adoxTable, fieldName) Then Exit Sub
        ' Remove the field from any indexes.
        For i As Integer = adoxTable.Indexes.Count - 1 To 0 Step -1
            ' Indexes are visited from last to first, so deleting index i does not shift the ones
            ' still to be checked. An index that contains the column is deleted whole, even if it
            ' also covers other columns, so the column is referenced by no index when it is
            ' dropped.
            For Each col As ADOX.Column In adoxTable.Indexes(i).Columns
                If UCase(col.Name) = UCase(fieldName) Then
                    adoxTable.Indexes.Delete(i)
                    Exit For
                End If
            Next
        Next
        ' Remove the column.
        For Each col As ADOX.Column In adoxTable.Columns
            If UCase(col.Name) = UCase(fieldName) Then
                adoxTable.Columns.Delete(col.Name)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns an ADODB value that is stored back into an ADOX variable; the two enums use the same
    ''' numbers for these types. All four char kinds become adVarWChar and both long kinds become
    ''' adLongVarWChar, so adChar, for example, becomes variable-length Unicode text.
    ''' </summary>
    Private Function ConvertToMSAccessFieldType(fieldType As ADOX.DataTypeEnum) As ADODB.DataTypeEnum
        Select Case fieldType
            Case ADOX.DataTypeEnum.adChar, ADOX.DataTypeEnum.adWChar, ADOX.DataTypeEnum.adVarChar, ADOX.DataTypeEnum.adVarWChar
                Return ADODB.DataTypeEnum.adVarWChar
            Case ADOX.DataTypeEnum.adLongVarChar, ADOX.DataTypeEnum.adLongVarWChar
                Return ADODB.DataTypeEnum.adLongVarWChar
            Case Else
                Return fieldType
        End Select
    End Function

    ''' <summary>
    ''' Copies a column definition from sourceTablename into the table currently loaded in
    ''' _adoxTable, matching the field name case-insensitively. Only the ADO Field's Name is used;
    ''' the definition comes from the catalog. A missing table or column throws ArgumentException.
    ''' Typical use: CreateTableDef("Copy"), CopyField("Orders", rs.Fields("Price")), AppendTable.
    ''' </summary>
    Public Sub CopyField(sourceTablename As String, ByRef fld As ADODB.Field)
        If _adoxTable Is Nothing Then
            Throw New NullReferenceException(Lt("No adox table is loaded."))
        End If
        For Each tbl As Table In _adoxCat.Tables
            If UCase(tbl.Name) = UCase(sourceTablename) Then
                For Each fieldd As Column In tbl.Columns
                    If UCase(fieldd.Name) = UCase(fld.Name) Then
                        CopyField(_adoxTable, fieldd)
                        Exit Sub
                    End If
                Next
            End If
        Next
        Throw New ArgumentException(fld.Name & Space(1) & Lt("is not a valid field in") & Space(1) & sourceTablename)
    End Sub

    Public Sub CopyField(sourceTablename As String, targetTablename As String, ByRef field As ADODB.Field)
        CopyField(sourceTablename, targetTablename, field.Name)
    End Sub

    ''' <summary>
    ''' Copies a column between two catalog tables. The loop does not stop early, so both tables can
    ''' be found in one pass. A missing table throws ArgumentException naming it, and a missing
    ''' field throws after the column loop.
    ''' </summary>
    Public Sub CopyField(sourceTablename As String, targetTablename As String, fieldName As String)
        If _adoConn Is Nothing Or _adoxCat Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        Dim sourceTable As ADOX.Table = Nothing
        Dim targetTable As ADOX.Table = Nothing
        For Each tbl As Table In _adoxCat.Tables
            If UCase(tbl.Name) = UCase(sourceTablename) Then
                sourceTable = tbl
            End If
            If UCase(tbl.Name) = UCase(targetTablename) Then
                targetTable = tbl
            End If
        Next

        If sourceTable Is Nothing Then
            Throw New ArgumentException(sourceTablename & Space(1) & Lt("table does not exist."))
        End If
        If targetTable Is Nothing Then
            Throw New ArgumentException(targetTablename & Space(1) & Lt("table does not exist."))
        End If

        For Each fieldd As Column In sourceTable.Columns
            If UCase(fieldd.Name) = UCase(fieldName) Then
                CopyField(targetTable, fieldd)
                Exit Sub
            End If
        Next
        targetTable = Nothing
        sourceTable = Nothing

        Throw New ArgumentException(fieldName & Space(1) & Lt("is not a valid field in") & Space(1) & sourceTablename)
    End Sub

    ''' <summary>
    ''' Copy a field to the table [ONLY ADOX]
    ''' </summary>
    Public Sub CopyField(ByRef adoxTargetTable As ADOX.Table, fld As ADOX.Column)
        ' Copies only Name, Type and DefinedSize; nullability, defaults, precision and
        ' auto-increment are not carried over. If the target already belongs to the catalog, the
        ' append alters that table immediately.
        Dim newColumn As ADOX.Column = New ADOX.Column
        newColumn.ParentCatalog = adoxTargetTable.ParentCatalog
        newColumn.Name = fld.Name
        newColumn.Type = fld.Type
        newColumn.DefinedSize = fld.DefinedSize
        adoxTargetTable.Columns.Append(newColumn)
        newColumn = Nothing
    End Sub

    ''' <summary>
    ''' Create an index (unique or not) which allows a valid results set from the specified tablename.
    ''' </summary>
    ''' <param name="tableName">Existing table name to receive the new index</param>
    ''' <param name="indexName">Name of the index to create (will have "_" and the second column name appended to index name)</param>
    ''' <param name="unique">if True, all index values must be unique or an error will be thrown when rebuilding the index.</param>
    ''' <remarks>If the index already exists, nothing will happen.  Throws an ObjectDisposedException if the ADO connection is closed.</remarks>
    Public Sub CreateIndex(tableName As String, indexName As String, IndexName2 As String, unique As Boolean, Optional allowNulls As Boolean = False)

        ' indexName is also the first column name. With IndexName2 set, the index is named
        ' indexName_IndexName2 and covers both columns: "JobID" and "Line" give "JobID_Line" on
        ' JobID, then Line. Otherwise the index takes its single column's name. If an index with
        ' that name already exists on the table, the call ends early.
        Dim i As ADOX.Index = New ADOX.Index
        If Not IndexName2 = "" Then
            If DoesIndexExist(tableName, indexName + "_" + IndexName2) Then Return
            i.Name = indexName + "_" + IndexName2
            i.Columns.Append(indexName)
            i.Columns.Append(IndexName2)
        Else
            If DoesIndexExist(tableName, indexName) Then Return
            i.Name = indexName
            i.Columns.Append(indexName)
        End If
        i.Unique = unique
        If allowNulls Then
            i.IndexNulls = ADOX.AllowNullsEnum.adIndexNullsAllow
        End If
        ' The index is appended only if the table is found. In every case _adoxTable is cleared
        ' afterwards, so calling this between CreateTableDef and AppendTable loses the pending
        ' table.
        If LoadADOXTable(tableName) Then
            _adoxTable.Indexes.Append(i)
        End If

        _adoxTable = Nothing
    End Sub

    ''' <summary>
    ''' Append a table to the ADOX database
    ''' </summary>
    Public Sub AppendTable()
        ' Writes the table built with CreateTableDef, with its columns, into the database. It then
        ' clears the selection, so later CreateField calls need a newly loaded table.
        If _adoxTable Is Nothing Then
            Throw New NullReferenceException(Lt("No adox table is loaded."))
        End If
        _adoxCat.Tables.Append(_adoxTable)
        _adoxTable = Nothing
    End Sub

    ' This is the way you get to the tabledefs.  They are not table in all cases though.
    Public ReadOnly Property TableDefs() As ADOX.Tables
        Get
            ' Returns the catalog's live Tables collection, which needs an open instance.
            Return _adoxCat.Tables
        End Get
    End Property

    ' Returns the currently selected ADOX table, or Nothing if one doesn't exist.
    Public ReadOnly Property AdoxTable() As ADOX.Table
        Get
            Return _adoxTable
        End Get
    End Property

    'Get the current database name.
    Public ReadOnly Property Name() As String
        Get
            Return _databaseName
        End Get
    End Property
    Public ReadOnly Property State() As ADODB.ObjectStateEnum
        Get
            ' Reports closed when no connection object exists; otherwise returns the connection's
            ' own state, passed through Enum.TryParse of its text form.
            If _adoConn Is Nothing Then Return ADODB.ObjectStateEnum.adStateClosed
            Dim ret As ADODB.ObjectStateEnum
            [Enum].TryParse(_adoConn.State.ToString, ret)
            Return ret
        End Get
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            ' True whenever a connection object exists, even a closed one; State tells whether it
            ' is open.
            Return _adoConn IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Connect As DatabaseTypeEnum
        Get
            ' Type stored by the last successful open, Invalid before opening or after Close.
            ' dBase opens report ODBC.
            Return _connectionType
        End Get
    End Property

    Public ReadOnly Property RecordsAffected() As Long
        Get
            Return _lastRecordsAffected
        End Get
    End Property

    Public ReadOnly Property IsACEOnly() As Boolean
        Get
            ' These types are opened only through the ACE provider string in OpenADODB, with no
            ' Jet fallback.
            Return _connectionType = DatabaseTypeEnum.Accdb Or _connectionType = DatabaseTypeEnum.ExcelXLSB _
                Or _connectionType = DatabaseTypeEnum.ExcelXLSM Or _connectionType = DatabaseTypeEnum.ExcelXLSX
        End Get
    End Property

    ' ------------------- ADOX STATIC METHODS ------------------------ '
    Public Shared Function IsColumnString(col As ADOX.Column) As Boolean
        Return IsColumnString(col.Type)
    End Function

    Public Shared Function IsColumnString(dtype As ADOX.DataTypeEnum) As Boolean
        Dim v As ADOX.DataTypeEnum
        ' Round-trips the value's member name through Enum.TryParse on ADOX.DataTypeEnum and
        ' returns the parse result.
        Return [Enum].TryParse(dtype.ToString, v)
    End Function

    Public Shared Function IsColumnString(dtype As ADODB.DataTypeEnum) As Boolean
        Select Case dtype
            ' BSTR, the three ANSI text kinds and the Unicode varchar and long varchar kinds count
            ' as text.
            Case ADODB.DataTypeEnum.adBSTR, ADODB.DataTypeEnum.adChar, ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adLongVarWChar
                Return True
        End Select
        Return False
    End Function


    Public Shared Function IsColumnLargeString(dtype As ADODB.DataTypeEnum) As Boolean
        Select Case dtype
            ' Only the long, memo-style text kinds count.
            Case ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adLongVarWChar
                Return True
        End Select
        Return False
    End Function


    Public Shared Function IsColumnNumeric(dtype As ADOX.DataTypeEnum) As Boolean
        'This might seem backwards but checking for numeric we can just check if it exists in the enum ADOX.DataTypeEnum
        'Meaning if it's not in ADOX.DataTypes Enum it's numeric.
        Dim v As ADOX.DataTypeEnum
        Return Not [Enum].TryParse(dtype.ToString, v)
    End Function

    Public Shared Function IsColumnNumeric(dtype As ADODB.DataTypeEnum) As Boolean
        Select Case dtype
            ' Integer, floating, currency, decimal and numeric kinds count. Tiny and unsigned
            ' integers are not in the list.
            Case ADODB.DataTypeEnum.adSmallInt, ADODB.DataTypeEnum.adInteger, ADODB.DataTypeEnum.adSingle, ADODB.DataTypeEnum.adDouble, ADODB.DataTypeEnum.adCurrency, ADODB.DataTypeEnum.adDecimal, ADODB.DataTypeEnum.adBigInt, ADODB.DataTypeEnum.adNumeric, ADODB.DataTypeEnum.adVarNumeric
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnBoolean(dtype As ADODB.DataTypeEnum) As Boolean
        Select Case dtype
            ' adTinyInt counts as Boolean alongside adBoolean.
            Case ADODB.DataTypeEnum.adBoolean, ADODB.DataTypeEnum.adTinyInt
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnDate(col As ADOX.Column) As Boolean
        Return IsColumnDate(col.Type)
    End Function

    Public Shared Function IsColumnDate(dtype As ADOX.DataTypeEnum) As Boolean
        Select Case dtype
            Case ADOX.DataTypeEnum.adDate, ADOX.DataTypeEnum.adDBDate, ADOX.DataTypeEnum.adDBTime, ADOX.DataTypeEnum.adDBTimeStamp
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsColumnDate(dtype As ADODB.DataTypeEnum) As Boolean
        Select Case dtype
            Case ADODB.DataTypeEnum.adDate, ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDBTime, ADODB.DataTypeEnum.adDBTimeStamp
                Return True
        End Select
        Return False
    End Function


    ' -------------------------- Extensions to recordset -------------------------- '
    Public Shared Function RecordCount(ByRef rs As ADODB.Recordset, ByRef db As DBADO) As Integer
        ' Returns the number of records in rs. A real RecordCount is returned directly, so a
        ' keyset recordset reporting 42 gives 42 without moving the cursor. A value of -1 makes it
        ' walk the recordset and restore the position. When RecordCount equals 4294967295 and db
        ' is given, it first asks db for "Select count(*) FROM" plus rs.Source, retrying without
        ' "$" for sheet names, and walks only if that yields nothing.
        Dim count As Integer = 0
        If 4294967295 = rs.RecordCount And db IsNot Nothing Then
            Dim rs2 As ADODB.Recordset = Nothing
            Try
                rs2 = db.OpenRecordSet("Select count(*) FROM " & rs.Source.ToString)
                If rs2 IsNot Nothing AndAlso Not rs2.BOF AndAlso Not rs2.EOF Then
                    ' rs2 is closed in Finally on every path, including this early return.
                    count = FVIADODB(rs2.Fields(0))
                    Return count
                End If
            Catch ex As Exception
                'This is only an Excel Fix. Sometimes since the table has a $ at the end.... Adodb will sometimes give an error when calling select count().
                'This introduces a second fix where we actually take out the $ and call select Count statement again. 
                If rs.Source.ToString.EndsWith("$") Then
                    Try
                        ' A Source of "Sheet1$", for example, is counted again as "select count(*)
                        ' from Sheet1". A second failure is ignored, and counting falls through to
                        ' the walk below.
                        rs2 = db.OpenRecordSet("select count(*) from " & rs.Source.ToString.Replace("$", ""))
                        If Not rs2.BOF AndAlso Not rs2.EOF Then
                            Return FVIADODB(rs2.Fields(0))
                        End If
                    Catch ex2 As Exception

                    End Try
                End If
            Finally
                If rs2 IsNot Nothing Then
                    rs2.Close()
                End If
            End Try
        End If

        ' Any count other than -1 and 4294967295 is taken as real and narrowed by MaximumInteger.
        If Not (-1 = rs.RecordCount) And Not (4294967295 = rs.RecordCount) Then
            Return MaximumInteger(rs.RecordCount)
        End If
        ' BOF and EOF together mean an empty recordset, so no walk is needed.
        If rs.BOF And rs.EOF Then
            Return 0
        End If
        ' pos is the 1-based current record. Zero or a negative ADO position constant (unknown,
        ' BOF, EOF) leaves the cursor on the first record at the end. At record 3 of 10, for
        ' example, the walk counts 10, then MoveFirst and Move(2) return to record 3.
        Dim pos As Integer = MaximumInteger(rs.AbsolutePosition)
        rs.MoveFirst()
        While Not rs.EOF
            count += 1
            rs.MoveNext()
        End While
        ' The walk changes the current record, so the cursor is sent back to the first record and
        ' then moved forward to record pos again.
        rs.MoveFirst()

        ' Reposition to the original record.
        If pos > 0 Then
            rs.Move(pos - 1)
        End If
        Return count
    End Function
    ''' <summary>
    ''' Narrows a Long to Integer; values at or above Integer.MaxValue give 0, so 3000000000 gives 0
    ''' and 42 gives 42.
    ''' </summary>
    Private Shared Function MaximumInteger(ByVal value As Long) As Integer
        If value < Integer.MaxValue Then
            Return value
        Else
            Return 0
        End If
    End Function

    ' -------------------- Convert standard ADO field types to valid ADO field types --------------- '
    Public Shared Function ToValidType(fieldType As ADODB.DataTypeEnum) As ADODB.DataTypeEnum
        ' Maps ANSI char and varchar to their Unicode forms and DBDate to Date; every other type
        ' passes through unchanged.
        Select Case fieldType
            Case ADODB.DataTypeEnum.adChar
                Return ADODB.DataTypeEnum.adWChar
            Case ADODB.DataTypeEnum.adVarChar
                Return ADODB.DataTypeEnum.adVarWChar
            Case ADODB.DataTypeEnum.adDBDate
                Return ADODB.DataTypeEnum.adDate
            Case Else
                Return fieldType
        End Select
    End Function
    ''' <summary>
    ''' Returns CHARACTER_MAXIMUM_LENGTH from the column schema for the field, matched
    ''' case-insensitively, or 0 when the column is not found or the schema read throws. The value
    ''' is read as a string through FVSADODB and converted to Integer on assignment.
    ''' </summary>
    Public Function GetColumnWidth(tablename As String, fieldName As String) As Integer
        If _adoConn Is Nothing Then
            Throw New ObjectDisposedException(Lt("ADO connection is closed."))
        End If

        Dim results As ADODB.Recordset = Nothing
        fieldName = fieldName.ToUpper
        Dim len As Integer = 0
        Try
            Try
                results = _adoConn.OpenSchema(SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, tablename})
                While results.EOF = False
                    If FVSADODB(results.Fields("COLUMN_NAME")).ToUpper = fieldName Then
                        len = FVSADODB(results.Fields("CHARACTER_MAXIMUM_LENGTH"))
                        results.Close()
                        results = Nothing
                        Return len
                    End If
                    results.MoveNext()
                End While
            Catch ex As Exception
            End Try
        Finally
            If results IsNot Nothing Then
                results.Close()
                results = Nothing
            End If
        End Try
        Return len
    End Function


    ' Debugging extension
    Public Shared Sub doDebugTiming(ByRef starttime As DateTime, executeType As String)
        ' Short form: executeType is passed in the sql position and the label is empty. The call
        ' therefore takes the Execute branch and logs executeType as the SQL text.
        doDebugTiming(starttime, executeType, "", ADODB.CursorTypeEnum.adOpenForwardOnly, 0, 0)
    End Sub
    Public Shared Sub doDebugTiming(ByRef starttime As DateTime, ByRef sql As String, executeType As String, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Options As Integer)
        ' Elapsed milliseconds since starttime. Only calls over 1000 ms are written to
        ' StopWatch.log; the outer 100 ms test is covered by the inner ones. "OpenRecordset" lines
        ' include cursor, lock and option numbers, and every other label uses the Execute format.
        Dim ts As Long = CLng((Date.Now - starttime).TotalMilliseconds)
        If ts > 100 Then
            If executeType = "OpenRecordset" Then
                If ts > 1000 Then
                    D.FileLog("StopWatch.log", "OpenRecordset - (Time spent: " + CStr(ts) + " ms)" & _
                              " Cursor: (" + CStr(CursorType) + ")" & _
                              " LockType: (" + CStr(LockType) + ")" & _
                              "  Options: (" + CStr(Options) + ")" & _
                              "  sql=" + sql)
                End If
            Else
                If ts > 1000 Then
                    D.FileLog("StopWatch.log", "Execute - (Time spent: " + CStr(ts) + " ms" + " sql=" + sql + ")")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Readable name for an ADOX type, for log text. Unlisted values return "Unknown - " followed
    ''' by the value's ToString.
    ''' </summary>
    Private Function DebugADOXType(type As ADOX.DataTypeEnum) As String
        Select Case type
            Case ADOX.DataTypeEnum.adEmpty
                Return "Empty"
            Case ADOX.DataTypeEnum.adTinyInt
                Return "TinyInt"
            Case ADOX.DataTypeEnum.adSmallInt
                Return "SmallInt"
            Case ADOX.DataTypeEnum.adInteger
                Return "Integer"
            Case ADOX.DataTypeEnum.adBigInt
                Return "BigInt"
            Case ADOX.DataTypeEnum.adUnsignedTinyInt
                Return "UnsignedTinyInt"
            Case ADOX.DataTypeEnum.adUnsignedSmallInt
                Return "UnsignedSmallInt"
            Case ADOX.DataTypeEnum.adUnsignedInt
                Return "UnsignedInt"
            Case ADOX.DataTypeEnum.adUnsignedBigInt
                Return "UnsignedBigInt"
            Case ADOX.DataTypeEnum.adSingle
                Return "Single"
            Case ADOX.DataTypeEnum.adDouble
                Return "Double"
            Case ADOX.DataTypeEnum.adCurrency
                Return "Currency"
            Case ADOX.DataTypeEnum.adDecimal
                Return "Decimal"
            Case ADOX.DataTypeEnum.adNumeric
                Return "Numeric"
            Case ADOX.DataTypeEnum.adBoolean
                Return "Boolean"
            Case ADOX.DataTypeEnum.adError
                Return "Error"
            Case ADOX.DataTypeEnum.adUserDefined
                Return "UserDefined"
            Case ADOX.DataTypeEnum.adVariant
                Return "Variant"
            Case ADOX.DataTypeEnum.adIDispatch
                Return "IDispatch"
            Case ADOX.DataTypeEnum.adIUnknown
                Return "IUnknown"
            Case ADOX.DataTypeEnum.adGUID
                Return "GUID"
            Case ADOX.DataTypeEnum.adDate
                Return "Date"
            Case ADOX.DataTypeEnum.adDBDate
                Return "DBDate"
            Case ADOX.DataTypeEnum.adDBTime
                Return "DBTime"
            Case ADOX.DataTypeEnum.adDBTimeStamp
                Return "DBTimeStamp"
            Case ADOX.DataTypeEnum.adBSTR
                Return "BSTR"
            Case ADOX.DataTypeEnum.adChar
                Return "Char"
            Case ADOX.DataTypeEnum.adVarChar
                Return "VarChar"
            Case ADOX.DataTypeEnum.adLongVarChar
                Return "LongVarChar"
            Case ADOX.DataTypeEnum.adWChar
                Return "WChar"
            Case ADOX.DataTypeEnum.adVarWChar
                Return "VarWChar"
            Case ADOX.DataTypeEnum.adLongVarWChar
                Return "LongVarWChar"
            Case ADOX.DataTypeEnum.adBinary
                Return "Binary"
            Case ADOX.DataTypeEnum.adVarBinary
                Return "VarBinary"
            Case ADOX.DataTypeEnum.adLongVarBinary
                Return "LongVarBinary"
            Case ADOX.DataTypeEnum.adChapter
                Return "Chapter"
            Case ADOX.DataTypeEnum.adFileTime
                Return "FileTime"
            Case ADOX.DataTypeEnum.adPropVariant
                Return "PropVariant"
            Case ADOX.DataTypeEnum.adVarNumeric
                Return "VarNumeric"
            Case Else
                Return "Unknown - " & type.ToString()
        End Select
    End Function


End Class
