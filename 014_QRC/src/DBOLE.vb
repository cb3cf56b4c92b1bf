Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports System.Data

Public Class DBOLE

    Implements IDisposable

    Const LOG_FILE_DBOLE_ERROR As String = "oleError.log"

    Public Sub New(fileName As String, dbtype As DatabaseTypeEnum, openMode As OpenModeEnum, Optional header As Boolean = False, Optional password As String = "")
        _Filename = fileName
        _RecordsAffected = 0
        Dim conn1 As String
        Dim conn2 As String = ""
        Dim hdr As String = If(header = True, "YES", "NO")

        ' see https://www.connectionstrings.com/ms-access/ ;  https://www.connectionstrings.com/excel/

        If dbtype = DatabaseTypeEnum.Accdb OrElse fileName.ToUpper.EndsWith(".PJF64") Then ' Access 2007 or 2010 or 2013 or 2016
            ' mdb|accdb.  Jet.4.0 only connects to MDB
            ' Jet.OLE provider is 2010 while Ace version is 2010.
            conn1 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Jet OLEDB:Database password = " & password & ";"
        ElseIf dbtype = DatabaseTypeEnum.Access2000 OrElse fileName.ToUpper.EndsWith(".PJF") OrElse
            fileName.ToUpper.EndsWith(".MDB") Then
            conn1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Jet OLEDB:Database Password=" & password & ";"
            ' if MDB then try ACE after FAIL in case there is a MDB file but app is using ACCDB setup!
            conn2 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Jet OLEDB:Database Password=" & password & ";"
        ElseIf dbtype = DBOLE.DatabaseTypeEnum.TextDelimited Then
            ' Text sources connect to the folder that holds the file, not to the file itself. The
            ' file is then named as the table in the SQL.
            conn1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.GetDirectoryName(fileName) & ";Extended Properties='text'"
        ElseIf dbtype = DBOLE.DatabaseTypeEnum.TextFixed Then
            conn1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.GetDirectoryName(fileName) & ";Extended Properties='text;FMT=Fixed;HDR=" & hdr & "'"
        ElseIf dbtype = DatabaseTypeEnum.ExcelXLSX Then
            ' Excel 2010 Extended Properties='Excel 14.0; HDR={0}; IMEX={1}; ACCDB=YES';"
            conn1 = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties ='Excel 12.0 Xml;HDR=" & hdr '  'Excel 2010 Extended Properties='Excel 14.0; HDR={0}; IMEX={1}; 
        ElseIf dbtype = DatabaseTypeEnum.ExcelXLSB Then
            ' Excel 2010 
            conn1 = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties ='Excel 12.0;HDR=" & hdr '  'Excel 2010 Extended Properties='Excel 14.0; HDR={0}; IMEX={1}; 
        ElseIf dbtype = DatabaseTypeEnum.ExcelOld Then
            ' Excel 2000/1997  Extended Properties="Excel 8.0;HDR=Yes;IMEX=1";	Extended Properties="Excel 5.0;HDR={0}; IMEX={1}"';
            conn1 = "Provider = Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties='Excel 8.0;HDR=" & hdr & ";IMEX=1"
            ' not sure what value this adds...  if xls plus accdb then try this ACE instead.
            conn2 = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties='Excel 8.0;HDR=" & hdr & ";IMEX=1"
        ElseIf dbtype = DatabaseTypeEnum.DBase3 Or dbtype = DatabaseTypeEnum.DBase4 Or dbtype = DatabaseTypeEnum.DBase5 Then
            ' use IV style for all as both IV and ACE12 DBase4 databases work on these so far from a review of the registry
            ' we infer that Microsoft.Jet.OLEDB.4.0 is used to open ACE "Excel 12.0 Xml" data.
            ' redirect and use current version DBASE 4 as is said to be the best format 3:limit on records 5:flaw on deleted record handling
            conn1 = $"Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=DBase IV;Data Source=""{fileName}"""
            conn2 = $"Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties=DBase IV;Data Source=""{fileName}"""
        ElseIf dbtype = DatabaseTypeEnum.ExcelXLSM Then
            conn1 = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties ='Excel 12.0 Macro;HDR=" & hdr
        Else
            conn1 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName
        End If

        Dim om As String = ""
        Select Case openMode
            Case OpenModeEnum.READ
                om = ";Mode=READ"
            ' WRITE appends no Mode setting, so the provider's default mode applies.
            Case OpenModeEnum.WRITE
            Case OpenModeEnum.READWRITE
                om = ";Mode=ReadWrite"
            Case OpenModeEnum.SHARE_DENY_READ
                om = ";Mode=Share Deny Read"
            Case OpenModeEnum.SHARE_DENY_WRITE
                om = ";Mode=Share Deny Write"
            Case OpenModeEnum.SHARE_EXCLUSIVE
                om = ";Mode=Share Exclusive"
            Case OpenModeEnum.SHARE_DENY_NONE
                om = ";Mode=Share Deny None"
        End Select
        ' The Excel strings leave the Extended Properties quote open, and it is closed here. This
        ' must stay before the mode suffix is appended below, because the two steps depend on each
        ' other's order.
        Select Case dbtype
            Case DatabaseTypeEnum.ExcelXLSX, DatabaseTypeEnum.ExcelXLSB, DatabaseTypeEnum.ExcelOld, DatabaseTypeEnum.ExcelXLSM
                conn1 &= "'"
                If Not String.IsNullOrWhiteSpace(conn2) Then conn2 &= "'"
        End Select

        If Not String.IsNullOrWhiteSpace(conn1) Then conn1 &= om
        If Not String.IsNullOrWhiteSpace(conn2) Then conn2 &= om

        ' Ensure we get the connection for files with VERY short busy windows
        ' Try ACE first in case ACCDB with MDB file
        Try
            Dim retry As Boolean
            Dim cnt As Integer = 0
            Do
                retry = False
                Try
                    connection = New OleDbConnection(conn1)
                    connection.Open()
                Catch ex As OleDb.OleDbException
                    ' Only this provider error code is retried, at most 3 times, sleeping 1, 2 and
                    ' then 3 seconds (6 seconds in all) before the fourth attempt. Any other
                    ' OleDbException goes straight to the conn2 fallback.
                    If ex.ErrorCode = -2147467259 AndAlso cnt < 3 Then
                        ' wait for file to release lock.	
                        ' ERROR: [Microsoft JET Database Engine] Could not start session because database file is in use by another user.	System.Data.OleDb.OleDbException
                        ' This example shows how to test for a primary error code from a database-specific error code list.
                        retry = True
                        cnt += 1
                        Thread.Sleep(1000 * cnt)
                    Else
                        ' The password is masked before the connection string is written to the
                        ' log.
                        D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE First connection attempt conn=[" & HidePassword(conn1, password) & "] Data Source='" & fileName & "'")
                        D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString())
                        D.FileLog(LOG_FILE_DBOLE_ERROR, New Diagnostics.StackTrace(True).ToString())
                        ' A Connection must try an alternative before aborting
                        If "" <> conn2 Then
                            ' ex. use ACE after failing on JET OLE
                            connection = New OleDbConnection(conn2)
                            ' The fallback connection is opened once with no retry. If it fails,
                            ' the outer Catch logs the error, closes and rethrows.
                            connection.Open()
                        Else
                            Throw
                        End If
                    End If
                Catch ex As Exception
                    ' Non-OleDb failures are not retried by the loop. They sleep once, then use
                    ' the same one-shot fallback as above.
                    cnt += 1
                    Thread.Sleep(1000 * cnt)
                    D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE First connection attempt conn=[" & HidePassword(conn1, password) & "] Data Source='" & fileName & "'")
                    D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString())
                    D.FileLog(LOG_FILE_DBOLE_ERROR, New Diagnostics.StackTrace(True).ToString())
                    ' A Connection must try an alternative before aborting
                    If "" <> conn2 Then
                        ' ex. use ACE after failing on JET OLE
                        connection = New OleDbConnection(conn2)
                        connection.Open()
                    Else
                        Throw
                    End If
                End Try
            Loop Until retry = False
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE Second connection attempt conn=[" & HidePassword(conn1, password) & "] Data Source='" & fileName & "'")
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString())
            D.FileLog(LOG_FILE_DBOLE_ERROR, New Diagnostics.StackTrace(True).ToString())
            Close()
            Throw
        End Try


    End Sub

    Private Shared Function HidePassword(text As String, password As String) As String
        ' Nothing is replaced when either the text or the password is empty. In that case the text
        ' is logged as is.
        If String.IsNullOrEmpty(text) OrElse String.IsNullOrEmpty(password) Then Return text
        Return text.Replace(password, "****")
    End Function


    Public Sub Close()
        Try

            ' NOTE: Avoid a DBCONNTROL.DBCLOSEALL Thattests Isopen then closes in a single call
            If (connection IsNot Nothing) AndAlso connection.State.HasFlag(ConnectionState.Open) Then
                connection.Close()
                ' not sure if we need dispose and if not then need to remove from dbCollection in any case
                connection.Dispose()
            End If
        Catch ex As Exception
            ' ignore
        Finally
            ' This runs even when Close throws, so after Close, IsOpen is always False and
            ' connection is always Nothing.
            connection = Nothing
            GC.Collect()
            ' if the database file is not closed then you can not delete it
        End Try

    End Sub


    Public Sub ResetConnection()
        ' This needs a live connection object. Calling it after Close throws because connection is
        ' Nothing.
        Dim s As String = connection.ConnectionString
        connection.Close()
        connection = New OleDbConnection(s)
        connection.Open()
    End Sub

    Public Function IsOpen() As Boolean
        Return connection IsNot Nothing AndAlso connection.State = ConnectionState.Open
    End Function


    Public Function CopyTableFromMDB(fromDBFileName As String, remoteTableName As String, remotePassword As String, newTableName As String) As Boolean
        If Not File.Exists(fromDBFileName) Then Return False
        If connection.State <> ConnectionState.Open Then Return False

        Try
            ' The target is dropped first because SELECT INTO creates the table and needs the name
            ' to be free. Any existing data in newTableName is lost.
            If DoesTableExist(newTableName) Then Execute("DROP TABLE " & newTableName)
            Execute("SELECT * INTO " & newTableName & " FROM [MS Access;DATABASE=" & fromDBFileName & ";Pwd=" & remotePassword & ";].[" & remoteTableName & "] ")
            Return True
        Catch ex As Exception
            ' Any failure is logged and reported as False, and the exception is not rethrown.
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception in CopyCDNPriceList")
        End Try
        Return False
    End Function


    Public Shared Sub CreateDatabase(filename As String, resourceFile As Byte())
        ' An existing file at filename is deleted and replaced by the resource bytes.
        If File.Exists(filename) Then
            File.Delete(filename)
        End If
        'Create database from resource file
        File.WriteAllBytes(filename, resourceFile)
    End Sub

    ' Throws exceptions
    Friend Function GetDataTable(sql As String) As DataTable
        Try
            Dim dt_InputData As New DataTable
            Using command As New OleDbCommand(sql, connection)
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader()
                    dt_InputData = New DataTable
                    dt_InputData.Load(reader)
                    Return dt_InputData

                End Using
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In getDataTable sql=" & sql)
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString())
            Throw
        End Try
    End Function


    Friend Function getCountFromSSQL(sql As String) As Long
        Try
            Dim dt_v As DataTable = GetDataTable(sql)
            ' A result with any row count other than 1 returns 0, and so does an error. A 0
            ' therefore does not tell an empty count apart from a failure.
            If dt_v.Rows.Count = 1 Then
                ' if SELECT Count..  there is just one row returned.

                Return Convert.ToInt64(dt_v.Rows(0).Item(0).ToString())
            End If
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In getCountFromSSQL sql=" & sql)
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString())
            ' swallow
        End Try
        Return 0
    End Function
    ' Throws exceptions
    Public Shared Function GetDataTable(fileName As String, dbtype As DatabaseTypeEnum, openMode As DBOLE.OpenModeEnum, header As Boolean, password As String, sql As String) As DataTable
        Dim dt_InputData As New DataTable
        Try
            ' Each call opens and disposes its own DBOLE. The DataTable is fully loaded before the
            ' connection closes, so it stays usable afterwards.
            Using db As New DBOLE(fileName, dbtype, openMode, header, password)
                Using command As New OleDbCommand(sql, db.connection)
                    Using reader As OleDb.OleDbDataReader = command.ExecuteReader()
                        dt_InputData = New DataTable
                        dt_InputData.Load(reader)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In getDataTable sql=" & sql)
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString())
            Throw
        End Try
        Return dt_InputData
    End Function

    ' Throws exceptions
    Public Shared Function GetDataTableTextDelimited(folderName As String, fileName As String, delimiter As String, header As Boolean, sql As String) As DataTable
        ' Only a tab delimiter writes schema.ini. Other delimiters rely on whatever schema.ini
        ' already exists in the folder, or on the provider defaults.
        If vbTab = delimiter Then CreateTabSchema(folderName, fileName, header)
        Return GetDataTable(Path.Combine(folderName, fileName), DatabaseTypeEnum.TextDelimited, OpenModeEnum.READ, header, "", sql)
    End Function


    ''' <summary>
    ''' Return record count else -1 for error
    ''' </summary>
    Public Function RecordCount(SQL As String) As Long
        If connection Is Nothing Then Return -1
        Try
            ' The count is taken by loading every returned row into memory, so the cost grows with
            ' the size of the result. Any error returns -1.
            Using da As New OleDbDataAdapter(SQL, connection)
                Dim ds As New DataSet()
                da.Fill(ds, "Recordcount Table")
                Return ds.Tables(0).Rows.Count
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function


    Public Shared Sub CreateTabSchema(Filepath As String, FileName As String, header As Boolean)
        Try

            ' Append is False, so this overwrites the whole schema.ini in the folder and drops
            ' sections written for other files. ASCII encoding turns any non-ASCII character in
            ' FileName into "?".
            Dim sw As New StreamWriter(Filepath + "\schema.ini", False, System.Text.Encoding.ASCII)

            sw.WriteLine("[" + FileName + "]")
            sw.WriteLine("Format=TabDelimited")
            ' MaxScanRows=0 makes the text driver scan every row when it guesses column types.
            sw.WriteLine("MaxScanRows=0")
            If header Then
                sw.WriteLine("ColNameHeader=True")
            Else
                sw.WriteLine("ColNameHeader=False")
            End If

            sw.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function getTablesList() As String()
        Dim l As List(Of String) = New List(Of String)
        Dim table As DataTable
        Dim tableName As String
        'Get schema of all tables (output all tables)
        table = connection.GetSchema("Tables")
        'Show all tables
        For i As Integer = 0 To table.Rows.Count - 1
            ' Names are returned in upper case, and tables starting with MSYS are left out.
            ' Callers must therefore compare names case-insensitively.
            tableName = table.Rows(i)("TABLE_NAME").ToString.ToUpper()
            If Not tableName.StartsWith("MSYS") Then l.Add(tableName)
        Next
        Return l.ToArray
    End Function

    Public Function DoesTableExist(tablename As String) As Boolean
        ' source of following logic surrounding case nuances and access 2003 bug hidden $indicator https://stackoverflow.com/a/20749822/5764836
        tablename = tablename.ToUpper()
        Dim tabName As String
        'Check all tables
        For i As Integer = 0 To connection.GetSchema("Tables").Rows.Count - 1
            tabName = connection.GetSchema("Tables").Rows(i)("TABLE_NAME").ToString.ToUpper()
            While tabName.EndsWith("$")
                ' remove trailing $ which is probably caused by an access 2003 bug.
                tabName = tabName.Substring(0, tabName.Length - 1)
            End While
            If tablename.Equals(tabName) Then Return True
        Next
        Return False
    End Function


    ' https://www.connectionstrings.com/excel/#p5
    Public Function DoesFieldExist(tableName As String, columnName As String) As Boolean
        ' "FieldsTest", "FieldsTest2"
        Dim restrictions As Object() = Nothing
        restrictions = New Object(3) {}
        ' 4 restrictions:  TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME	
        restrictions(2) = tableName
        restrictions(3) = columnName
        Dim st As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, restrictions)

        If st.Rows.Count = 0 Then ' No records found in database
            Return False
        Else
            Return True
        End If

    End Function

    Public Function GetTableColumnNames(tableName As String) As String()


        '	OleDbMetaDataKinds.Columns 
        '	OleDbMetaDataKinds.ForeignKeys 
        '	OleDbMetaDataKinds.Indexes 
        '	OleDbMetaDataKinds.IndexColumns 
        '	OleDbMetaDataKinds.PrimaryKeys 
        '	OleDbMetaDataKinds.Reserved 
        '	OleDbMetaDataKinds.SchemaGuids 
        '	OleDbMetaDataKinds.Tables 
        '	OleDbMetaDataKinds.UserDefinedTypes 
        '	OleDbMetaDataKinds.Views 
        ' TABLE_CATALOG	System.String		'TABLE_CATALOG | TABLE_SCHEMA | TABLE_NAME | COLUMN_NAME | COLUMN_GUID | COLUMN_PROPID

        Dim restrictions As Object() = {Nothing, Nothing, tableName, Nothing}
        Dim dTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, restrictions)
        Dim cols As New List(Of String)
        ' An unknown table gives an empty array rather than an error.
        If dTable Is Nothing Then
            Return cols.ToArray
        End If
        For Each row As DataRow In dTable.Rows
            cols.Add(row("COLUMN_NAME").ToString)
        Next
        Return cols.ToArray
    End Function
    Public Function DoesIndexExist(tableName As String, indexName As String) As Boolean
        Dim restrictions As String() = Nothing
        restrictions = New String(4) {}
        ' 5 restrictions:  TABLE_CATALOG, TABLE_SCHEMA, INDEX_NAME, TYPE, TABLE_NAME	
        restrictions(2) = indexName
        restrictions(4) = tableName
        Dim st As DataTable = connection.GetSchema("Indexes", restrictions)

        Return st.Rows.Count <> 0

    End Function

    ''' <summary>
    ''' Copy index to table if not already exists
    ''' Note primary key case is ignored given this application
    ''' </summary>
    ''' <param name="dbOld">DB for reading current table structure from</param>
    ''' <param name="tableName">Table to verify and/or create</param>
    Public Sub CopyIndexes(ByRef dbOld As DBOLE, tableName As String)
        ' Structure is read from dbOld and written to this connection. The Indexes schema returns
        ' one row per index column.
        Dim indexes As DataTable = dbOld.connection.GetSchema("Indexes")
        Dim handled As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each row As DataRow In indexes.Rows
            If row("TABLE_NAME").ToString().Equals(tableName, StringComparison.OrdinalIgnoreCase) AndAlso
                handled.Add(row("INDEX_NAME").ToString()) Then
                Dim primaryKey As Boolean = False
                If row.Table.Columns.Contains("PRIMARY_KEY") AndAlso Not IsDBNull(row("PRIMARY_KEY")) Then
                    primaryKey = Convert.ToBoolean(row("PRIMARY_KEY"))
                End If
                ' Each index is handled once with all its columns. Primary keys are added with no
                ' existence check, so an exception from Execute reaches the caller. Non-key indexes
                ' are skipped when the name already exists on this table.
                If primaryKey Then
                    Execute(String.Format("ALTER TABLE [{0}] ADD CONSTRAINT {1} PRIMARY KEY ({2})", tableName, row("INDEX_NAME").ToString(), IndexColumnList(indexes, tableName, row("INDEX_NAME").ToString())))
                Else
                    If Not DoesIndexExist(tableName, row("INDEX_NAME").ToString()) Then
                        CreateIndex(tableName, IndexColumnList(indexes, tableName, row("INDEX_NAME").ToString()), row("INDEX_NAME").ToString(), modStandardUtils.GetAnyBoolean(row("UNIQUE").ToString()))
                    End If
                End If
            End If
        Next
    End Sub

    Private Shared Function IndexColumnList(indexes As DataTable, tableName As String, indexName As String) As String
        Dim cols As IEnumerable(Of DataRow) = indexes.Rows.Cast(Of DataRow)().Where(Function(r) r("TABLE_NAME").ToString().Equals(tableName, StringComparison.OrdinalIgnoreCase) AndAlso r("INDEX_NAME").ToString().Equals(indexName, StringComparison.OrdinalIgnoreCase))
        If indexes.Columns.Contains("ORDINAL_POSITION") Then
            cols = cols.OrderBy(Function(r) If(IsDBNull(r("ORDINAL_POSITION")), 0L, Convert.ToInt64(r("ORDINAL_POSITION"))))
        End If
        Return String.Join(", ", cols.Select(Function(r) "[" & r("COLUMN_NAME").ToString() & "]"))
    End Function

    Public Function GetColumnType(tablename As String, ColumnName As String) As String
        Dim FieldData As Dictionary(Of String, ColumnData) = GetFieldData(tablename)
        ' The key lookup is case-sensitive. A missing column, or a table GetFieldData could not
        ' read, returns "". Otherwise the result is a .NET type name such as "System.String".
        If FieldData.ContainsKey(ColumnName) Then
            Return FieldData(ColumnName).Type.ToString()
        End If
        Return ""
    End Function

    Public Function GetFieldData(tableName As String) As Dictionary(Of String, ColumnData)
        Dim dataDictionary As New Dictionary(Of String, ColumnData)
        Try
            ' WHERE 1=0 returns no rows but still exposes the column schema. tableName is inserted
            ' unbracketed, so names with spaces must already carry brackets.
            Using cmd As New OleDbCommand("SELECT * FROM " & tableName & " WHERE 1=0", connection)
                Using rdr As OleDbDataReader = cmd.ExecuteReader()
                    Using schemaTable As DataTable = rdr.GetSchemaTable()
                        For Each row As DataRow In schemaTable.Rows
                            dataDictionary.Add(Convert.ToString(row("ColumnName")), New ColumnData(Convert.ToString(row("ColumnName")), Convert.ToInt32(row("ColumnSize")), DirectCast(row("DataType"), Type)))
                        Next
                    End Using
                End Using
            End Using
            Return dataDictionary
        Catch
            ' Any failure, including a duplicate column name rejected by Dictionary.Add, gives an
            ' empty dictionary.
            Return New Dictionary(Of String, ColumnData)
        End Try

    End Function

    ''' <summary>
    ''' Apply the SQL
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <returns>Record Affected which will be -1 for select statements (i.e. any not updated or inserted count)
    ''' </returns>
    Public Function Execute(SQL As String) As Integer
        Using command As New OleDbCommand(SQL, connection)
            ' Exceptions are not caught here and go to the caller. The count is also kept in
            ' RecordsAffected.
            _RecordsAffected = command.ExecuteNonQuery()
            Return _RecordsAffected
        End Using
    End Function


    ''' <summary>
    ''' Values array can leave any values blank which at this time translates to default values
    ''' Values of type string, integer, short, double, singel, boolean, date, and binary are supported.
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <param name="inputValues"></param>
    ''' <returns>-1 unless successfully update or insert in which case records affected value</returns>
    Public Function Execute(SQL As String, ParamArray inputValues As Object()) As Integer
        Using command As New OleDbCommand(SQL, connection)
            ' see https://www.connectionstrings.com/access-2007/#p7
            command.Parameters.Clear()
            ' if no values then field is not added (preferred used of blank)
            For Each obj As Object In inputValues
                ' OLE DB parameters are positional, so inputValues must follow the order of the ?
                ' placeholders in SQL. The "?" names are not used for matching.
                If TypeOf obj Is String Then
                    command.Parameters.Add("?", OleDbType.VarWChar).Value = CStr(obj)
                ElseIf TypeOf obj Is Integer Then
                    command.Parameters.Add("?", OleDbType.Integer).Value = CInt(obj)
                ElseIf TypeOf obj Is Short Then
                    command.Parameters.Add("?", OleDbType.SmallInt).Value = CShort(obj)
                ElseIf TypeOf obj Is Double Then
                    command.Parameters.Add("?", OleDbType.Double).Value = CDbl(obj) ' after single this is the largest.
                ElseIf TypeOf obj Is Single Then
                    command.Parameters.Add("?", OleDbType.Single).Value = CSng(obj)
                ElseIf TypeOf obj Is Boolean Then
                    command.Parameters.Add("?", OleDbType.Boolean).Value = CBool(obj)
                ElseIf TypeOf obj Is DateTime Then
                    command.Parameters.Add("?", OleDbType.Date).Value = CDate(obj)
                ElseIf TypeOf obj Is Long Then
                    command.Parameters.Add("?", OleDbType.BigInt).Value = CLng(obj)
                ElseIf TypeOf obj Is Decimal Then
                    command.Parameters.Add("?", OleDbType.Decimal).Value = CDec(obj)
                ElseIf obj Is Nothing Then
                    command.Parameters.Add("?", OleDbType.Variant).Value = DBNull.Value
                Else
                    command.Parameters.Add("?", OleDbType.Binary).Value = obj
                End If
            Next
            _RecordsAffected = command.ExecuteNonQuery()
            Return _RecordsAffected
        End Using
    End Function

    ''' <summary>
    ''' Used to add a field to a database
    ''' </summary>
    ''' <param name="tablename"></param>
    ''' <param name="newField"></param>
    ''' <param name="newSize"></param>
    ''' <param name="def">default text value if any</param>
    Public Function AddDatabaseField(ByRef tablename As String, ByRef newField As String, ByRef newSize As Integer, def As String) As Boolean
        ' https://stackoverflow.com/questions/29201688/add-column-to-access-database


        Try
            ' Nothing means no DEFAULT clause. Single quotes in the default are doubled so the SQL
            ' literal stays closed, for example O'Neil becomes 'O''Neil'.
            If def Is Nothing Then
                def = ""
            Else
                def = " DEFAULT  '" & def.Replace("'", "''") & "'"
            End If
            ' If the field already exists, nothing is run and True is still returned. False means
            ' only that an exception occurred.
            If Not DoesFieldExist(tablename, newField) Then
                Dim sql As String
                ' Sizes up to 255 become Text(n), and anything larger becomes MEMO. For example,
                ' 255 gives Text(255) and 300 gives MEMO.
                If newSize <= 255 Then
                    sql = "ALTER TABLE [" + tablename + "] Add Column [" + newField + "] Text(" & newSize & ")  " + def
                Else
                    sql = "ALTER TABLE [" + tablename + "] Add Column [" + newField + "] MEMO " + def
                End If
                Using cmd As New OleDbCommand(sql, connection)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            Return False
        Finally
        End Try
        Return True
    End Function

    Friend Sub DropTable(tableName As String)
        ' A missing table is a no-op rather than an error.
        If DoesTableExist(tableName) Then
            Dim acom As New OleDbCommand("DROP TABLE [" + tableName + "]", connection)
            acom.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' Drops a column from the table if they exist
    ''' Note requires that the table is already in the database (i.e. does not work on recently
    ''' created columns)
    ''' </summary>
    ''' <param name="tablename"></param>
    ''' <param name="Column"></param>
    Friend Sub DropColumn(ByRef tablename As String, ByRef Column As String)
        ' Both checks must pass, otherwise nothing runs. The column name is not bracketed, unlike
        ' the table name.
        If DoesTableExist(tablename) Then
            If DoesFieldExist(tablename, Column) Then
                Execute("ALTER TABLE [" + tablename + "] DROP COLUMN " + Column)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates a database index
    ''' </summary>
    ''' <param name="tableName"></param>
    ''' <param name="columns">Column or space or comma delimited list of columns</param>
    ''' <param name="indexName">If name is blank generates index_(column names) i.e </param>
    ''' <param name="unique"></param>
    Public Sub CreateIndex(tableName As String, columns As String, indexName As String, unique As Boolean)
        'CREATE [ UNIQUE ] INDEX index ON table ( column [ , ... ] ) 
        'CREATE [ UNIQUE ] [ CLUSTERED ] INDEX index
        '  ON table ( column [ , ... ] ) 
        ' CLUSTERED: Optional. Creates an index in which the physical order of the rows in the table is the same as the logical (indexed) order of the key values.
        '  A table can contain only one CLUSTERED index.
        ' If this clause is omitted, a non-clustered index is created. A table can contain many non-clustered indexes.
        If String.IsNullOrWhiteSpace(indexName) Then indexName = columns.Replace(",", "_")
        Dim sql As String = "CREATE "
        Try
            If unique Then sql &= "UNIQUE "
            ' The bare name INDEX, in any case, gets the table name appended, so "Index" on Config
            ' becomes "IndexConfig".
            If indexName.ToUpper.Equals("INDEX") Then indexName &= tableName
            sql &= "INDEX [" & indexName & "] ON " & tableName & "(" & columns & ")"

            Using acom As New OleDbCommand(sql, connection)
                acom.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, ex.Message & Environment.NewLine & "sql=" & sql)
        End Try
    End Sub

    Public Sub CreateTable(tableName As String, ByRef fieldList As List(Of ADOField), primaryKey As String)
        ' This check gives a clear error after Close instead of a null reference inside Execute.
        If connection Is Nothing Then
            Throw New ObjectDisposedException("OLE connection is closed.")
        End If
        Dim sql As String = String.Join(", ", fieldList.Select(Function(f) f.ToSQL()))

        ' primaryKey serves as both the constraint name and the single key column. For example,
        ' "ID" gives ", CONSTRAINT ID PRIMARY KEY (ID)".
        If primaryKey IsNot Nothing Then sql &= String.Format(", CONSTRAINT {0} PRIMARY KEY ({1})", primaryKey, primaryKey)
        Execute(String.Format("CREATE TABLE {0} ({1})", tableName, sql))
    End Sub

    Public Sub DebugIndexes(tableName As String)
        ' Another way to get Indexes and PrimaryKeys based on OleDbSchemaGuid class
        ' https://msdn.microsoft.com/en-us/library/ms130236(v=sql.110).aspx
        Using dt As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Primary_Keys, New Object() {Nothing, Nothing, tableName})
            For Each row As DataRow In dt.Rows

            Next row
        End Using

        Using dt As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, New Object() {Nothing, Nothing, Nothing, Nothing, tableName})
            For Each row As DataRow In dt.Rows
                Dim indexName As String = row("INDEX_NAME").ToString()
                Dim col As String = row("COLUMN_NAME").ToString()
                Dim unique As Boolean = CBool(row("UNIQUE"))
                Dim primary As Boolean = CBool(row("PRIMARY_KEY"))
            Next row
        End Using

        ' CREATE TABLE Config(Bin INT Not NULL, Cfg INT Not NULL, Val TEXT(255), CONSTRAINT IndexName UNIQUE (Bin, Cfg), CONSTRAINT PK_App PRIMARY KEY (Bin, Cfg));
        ' CREATE INDEX BINCFG On Config(Bin, Cfg)

    End Sub
    Public Sub DropIndex(tableName As String, indexName As String)
        Dim sql As String = "DROP INDEX " & indexName & " ON " & tableName
        Try
            Using acom As New OleDbCommand(sql, connection)
                acom.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, ex.Message & Environment.NewLine & "sql=" & sql)
        End Try
    End Sub

    Public Shared Function GetOleDBType(NetType As System.Type) As System.Data.OleDb.OleDbType
        Dim t As System.Data.OleDb.OleDbType
        Select Case NetType
            Case GetType(System.Boolean) : t = OleDbType.Boolean
            Case GetType(System.Byte) : t = OleDbType.UnsignedTinyInt
            Case GetType(System.Char), GetType(System.String) : t = OleDbType.VarWChar
            Case GetType(System.DateTime) : t = OleDbType.Date
            Case GetType(System.Decimal) : t = OleDbType.Decimal 'Reference: https://docs.microsoft.com/en-us/dotnet/api/system.data.oledb.oledbcommand.execute
            Case GetType(System.Double) : t = OleDbType.Double
            Case GetType(System.Int32), GetType(System.Int32) : t = OleDbType.Integer
            Case GetType(System.Int64) : t = OleDbType.BigInt
            Case GetType(System.SByte) : t = OleDbType.TinyInt
            Case GetType(System.Int16), GetType(System.Int16) : t = OleDbType.SmallInt
            Case GetType(System.Single) : t = OleDbType.Single
            Case GetType(System.UInt32), GetType(System.UInt32) : t = OleDbType.UnsignedInt
            Case GetType(System.UInt64), GetType(System.UInt64) : t = OleDbType.UnsignedBigInt
            Case GetType(System.UInt16), GetType(System.UInt16) : t = OleDbType.UnsignedSmallInt
            ' Types with no mapping fall back to PropVariant.
            Case Else
                t = OleDbType.PropVariant
        End Select : Return t
    End Function

    Public Enum OpenModeEnum
        READ
        WRITE
        READWRITE
        SHARE_DENY_READ
        SHARE_DENY_WRITE
        SHARE_EXCLUSIVE
        SHARE_DENY_NONE
    End Enum

    Public Const DBPWD As String = "<database-password>"
    Public Const ULFPWD As String = "<database-password>"
    Public Const PJFPWD As String = ""
    Public Const ENVPWD As String = ""
    Public Const USPWD As String = ""
    Public Const NOPWD As String = ""
    Public Enum DatabaseTypeEnum
        Invalid = -1
        Accdb   ' Access 2007/2010/2013 accdb and Access 2003 MDB. 
        DBase3
        DBase4
        DBase5
        Access97
        Access2000
        ExcelOld
        ExcelXLSX
        ExcelXLSB
        ExcelXLSM
        TextDelimited
        TextFixed
        Paradox
        ODBC
        ''' <summary>
        ''' PJF shares the value 0 with Accdb, so the two compare equal everywhere, including the
        ''' Accdb test in the constructor.
        ''' </summary>
        PJF = 0
    End Enum


    Public ReadOnly Property Filename As String
    Public ReadOnly Property RecordsAffected As Integer
    Public connection As System.Data.OleDb.OleDbConnection

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Repeated Dispose calls do nothing after the first one.
        If Not Me.disposedValue Then
            If disposing Then
                Close()
            End If
            Me.disposedValue = True
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
