' Wraps one OleDbConnection to an Access, Excel, dBase or text data source and puts query, command
' and schema helpers around it. The main constructor chooses a Jet or ACE provider string from the
' database type or file extension, appends an open mode, and opens the connection with timed
' retries. If the first string fails, it falls back to a second provider string where one exists.
' The instance methods all share that one connection, so the constructor must succeed before any
' of them is used. Close and Dispose release the connection and set it to Nothing, and several
' methods report errors through D.FileLog under the oleError.log name.
Option Compare Text

Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Public Class DBOLE : Implements IDisposable
    ''' <summary>
    ''' Log file name passed with every D.FileLog call in this class.
    ''' </summary>
    Private Const LOG_FILE_DBOLE_ERROR As String = "oleError.log"
    ''' <summary>
    ''' The constructor tests Accdb, Access2000, TextDelimited, TextFixed, the three Excel members
    ''' and the three DBase members. Any other value, such as Invalid, Access97, Paradox or ODBC,
    ''' gets a plain ACE string, unless the file name ends in .PJF64, .PJF or .MDB.
    ''' </summary>
    Public Enum DatabaseTypeEnum
        Invalid = -1
        Accdb = 0
        DBase3 = 1
        DBase4 = 2
        DBase5 = 3
        Access97 = 4
        Access2000 = 5
        ExcelOld = 6
        ExcelXLSX = 7
        ExcelXLSB = 8
        ExcelXLSM = 9
        TextDelimited = 10
        TextFixed = 11
        Paradox = 12
        ODBC = 13
        ''' <summary>
        ''' PJF has the same value as Accdb, so passing it takes the Accdb branch of the
        ''' constructor.
        ''' </summary>
        PJF = 0
    End Enum

    ''' <summary>
    ''' Each member except WRITE becomes a Mode keyword in the connection string. WRITE has no case
    ''' in the constructor, so it adds no Mode and the provider default applies.
    ''' </summary>
    Public Enum OpenModeEnum
        READ = 0
        WRITE = 1
        READWRITE = 2
        SHARE_DENY_READ = 3
        SHARE_DENY_WRITE = 4
        SHARE_EXCLUSIVE = 5
        SHARE_DENY_NONE = 6
    End Enum

    Public Const DBPWD = "YOUR_DB_PASSWORD"
    Public Const ULFPWD = "YOUR_DB_PASSWORD"
    Public Const PJFPWD = ""
    Public Const ENVPWD = ""
    Public Const USPWD = ""
    Public Const NOPWD = ""
    ''' <summary>
    ''' Shared by every instance method. It is set to Nothing by Close, so methods that use it
    ''' without a check will fail after Close or Dispose.
    ''' </summary>
    Public connection As OleDbConnection
    Private _Filename As String
    Public ReadOnly Property Filename As String
        Get
            Return _Filename
        End Get
    End Property
    ''' <summary>
    ''' Holds the count from the latest Execute call. Methods that run their own OleDbCommand, such
    ''' as AddDatabaseField, DropTable, CreateIndex and DropIndex, leave it unchanged.
    ''' </summary>
    Private _RecordsAffected As Integer
    Public ReadOnly Property RecordsAffected As Integer
        Get
            Return _RecordsAffected
        End Get
    End Property

    ''' <summary>
    ''' Builds a primary and sometimes a secondary connection string, then opens the connection. If
    ''' opening fails, it logs, closes and rethrows, so a caller never receives an instance with a
    ''' failed connection.
    ''' </summary>
    Public Sub New(fileName As String, dbtype As DatabaseTypeEnum, openMode As OpenModeEnum, Optional header As Boolean = False, Optional password As String = "")
        Me._Filename = fileName
        Me._RecordsAffected = 0
        Dim primaryString As String = Nothing
        Dim secondaryString As String = ""
        Dim hdr As String = If(header, "YES", "NO")

        ' The extension tests upper-case the name and come before the type tests. A file ending in
        ' .PJF64, .PJF or .MDB therefore gets an Access string whatever dbtype says.
        If (dbtype = DatabaseTypeEnum.Accdb OrElse fileName.ToUpper().EndsWith(".PJF64")) Then
            primaryString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Jet OLEDB:Database password = " + password + ";"
        ElseIf (dbtype = DatabaseTypeEnum.Access2000 OrElse fileName.ToUpper().EndsWith(".PJF") OrElse fileName.ToUpper().EndsWith(".MDB")) Then
            ' Jet 4.0 is tried first. The ACE string with the same password is kept as the
            ' fallback for when Jet cannot open the file.
            primaryString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Jet OLEDB:Database Password=" + password + ";"
            secondaryString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Jet OLEDB:Database Password=" + password + ";"
        ElseIf (dbtype = DatabaseTypeEnum.TextDelimited) Then
            ' Text sources connect to the containing folder rather than the file, so the file name
            ' itself must be used as the table name in SQL.
            primaryString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.GetDirectoryName(fileName) & ";Extended Properties='text'"
        ElseIf (dbtype = DatabaseTypeEnum.TextFixed) Then
            primaryString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.GetDirectoryName(fileName) & ";Extended Properties='text';FMT=Fixed;HDR=" & hdr
        ElseIf dbtype = DatabaseTypeEnum.ExcelXLSX Then
            ' The quoted Extended Properties value is left open here and closed further down,
            ' after both strings are built.
            primaryString = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties ='Excel 12.0 Xml;HDR=" & hdr
        ElseIf dbtype = DatabaseTypeEnum.ExcelXLSB Then
            primaryString = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties ='Excel 12.0;HDR=" & hdr
        ElseIf dbtype = DatabaseTypeEnum.ExcelOld Then
            ' IMEX=1 is added only for the old Excel format, and the ACE string with the same
            ' properties becomes the fallback.
            primaryString = "Provider = Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties='Excel 8.0;HDR=" & hdr & ";IMEX=1"
            secondaryString = "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=" + fileName + ";Extended Properties='Excel 8.0;HDR=" + hdr + ";IMEX=1"

        ElseIf (dbtype = DatabaseTypeEnum.DBase3 Or dbtype = DatabaseTypeEnum.DBase4 Or dbtype = DatabaseTypeEnum.DBase5) Then
            ' All three dBase members use the same DBase IV setting. The data source is wrapped in
            ' double quotes so paths containing spaces stay one value.
            primaryString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=DBase IV;Data Source=""{0}""", fileName)
            secondaryString = String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties=DBase IV;Data Source=""{0}""", fileName)
        Else
            ' This default string carries no password and has no fallback, so a failure here is
            ' rethrown after logging.
            primaryString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + fileName

        End If
        Dim Mode As String = ""
        Select Case openMode
            Case OpenModeEnum.READ
                Mode = ";Mode=READ"
            Case OpenModeEnum.READWRITE
                Mode = ";Mode=ReadWrite"
            Case OpenModeEnum.SHARE_DENY_READ
                Mode = ";Mode=Share Deny Read"
            Case OpenModeEnum.SHARE_DENY_WRITE
                Mode = ";Mode=Share Deny Write"
            Case OpenModeEnum.SHARE_EXCLUSIVE
                Mode = ";Mode=Share Exclusive"
            Case OpenModeEnum.SHARE_DENY_NONE
                Mode = ";Mode=Share Deny None"
        End Select

        ' Excel strings leave the quoted Extended Properties value open. It is closed here, before
        ' Mode is appended below, so Mode stays outside the quotes.
        If dbtype = DatabaseTypeEnum.ExcelXLSX OrElse dbtype = DatabaseTypeEnum.ExcelXLSB OrElse dbtype = DatabaseTypeEnum.ExcelOld Then
            primaryString &= "'"
            If Not String.IsNullOrWhiteSpace(secondaryString) Then secondaryString &= "'"
        End If

        ' Worked example: ExcelXLSX with header True and READ gives "...Extended Properties
        ' ='Excel 12.0 Xml;HDR=YES';Mode=READ". Mode is only appended to strings that were
        ' actually built.
        If Not String.IsNullOrWhiteSpace(primaryString) Then primaryString &= Mode
        If Not String.IsNullOrWhiteSpace(secondaryString) Then secondaryString &= Mode

        ' The inner loop retries only on an OleDbException carrying one specific error code. Any
        ' other failure goes straight to the fallback string or is rethrown to the outer handler.
        Try
            Dim retry As Boolean
            Dim NumberRetries As Integer = 0
            Do
                retry = False
                Try
                    connection = New OleDbConnection(primaryString)
                    connection.Open()
                Catch ex As OleDbException
                    ' Up to three retries, sleeping 1000 ms times the retry count. Trace: fails,
                    ' waits 1 s; fails, waits 2 s; fails, waits 3 s. On the fourth failure
                    ' NumberRetries is 3, so the else branch logs and tries the fallback after
                    ' about 6 s of waiting.
                    If (ex.ErrorCode = -2147467259 AndAlso NumberRetries < 3) Then
                        retry = True
                        NumberRetries += 1
                        System.Threading.Thread.Sleep(1000 * NumberRetries)
                    Else
                        D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE First connection attempt Data Source='" & fileName & "'")
                        D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
                        D.FileLog(LOG_FILE_DBOLE_ERROR, New System.Diagnostics.StackTrace(True).ToString())
                        ' The "<>" comparison runs under Option Compare Text. An exception thrown
                        ' by this second Open is not caught by the sibling Catch below, so it
                        ' escapes to the outer handler.
                        If "" <> secondaryString Then
                            connection = New OleDbConnection(secondaryString)
                            connection.Open()
                        Else
                            Throw
                        End If
                    End If
                Catch ex As Exception
                    ' Non-OleDb exceptions are not retried. retry stays False, so the loop ends
                    ' after one pause and a single fallback attempt.
                    NumberRetries += 1
                    System.Threading.Thread.Sleep(1000 * NumberRetries)
                    D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE First connection attempt Data Source='" & fileName & "'")
                    D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
                    D.FileLog(LOG_FILE_DBOLE_ERROR, New System.Diagnostics.StackTrace(True).ToString())
                    If "" <> secondaryString Then
                        connection = New OleDbConnection(secondaryString)
                        connection.Open()
                    Else
                        Throw
                    End If
                End Try
            Loop While retry
        Catch ex As Exception
            ' Reached when the fallback open fails or no fallback exists. Close releases any
            ' half-opened connection before the exception is rethrown to the caller.
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE Second connection attempt Data Source='" & fileName & "'")
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
            D.FileLog(LOG_FILE_DBOLE_ERROR, New System.Diagnostics.StackTrace(True).ToString())
            Me.Close()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Closes and disposes only when the state has the Open flag. Any exception is swallowed, and
    ''' the connection is always set to Nothing, so later IsOpen calls return False.
    ''' </summary>
    Public Sub Close()
        Try
            If Me.connection IsNot Nothing AndAlso Me.connection.State.HasFlag(ConnectionState.Open) Then
                Me.connection.Close()
                Me.connection.Dispose()
            End If
        Catch ex As Exception
        Finally
            Me.connection = Nothing
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Requires a non-Nothing connection, or the first line throws. The new connection is built
    ''' from the old connection's ConnectionString and opened again.
    ''' </summary>
    Public Sub ResetConnection()
        Dim conStr As String = Me.connection.ConnectionString
        Me.connection.Close()
        Me.connection = New OleDbConnection(conStr)
        Me.connection.Open()
    End Sub

    ''' <summary>
    ''' Returns False both after Close and when the connection exists but is in any state other than
    ''' Open.
    ''' </summary>
    Public Function IsOpen() As Boolean
        If Me.connection Is Nothing Then
            Return False
        End If
        Return Me.connection.State = ConnectionState.Open
    End Function


    ''' <summary>
    ''' Returns False without throwing when the source file is missing or the connection is not
    ''' open. Any existing table with the target name is dropped first so SELECT INTO can create it
    ''' again.
    ''' </summary>
    Public Function CopyTableFromMDB(fromDBFileName As String, remoteTableName As String, remotePassword As String, newTableName As String) As Boolean
        If Not File.Exists(fromDBFileName) Then Return False
        If connection.State <> ConnectionState.Open Then Return False
        Try
            If DoesTableExist(newTableName) Then
                Execute("DROP TABLE " & newTableName)
            End If
            ' The bracketed "[MS Access;DATABASE=...;Pwd=...;]" prefix makes the engine read the
            ' remote table from the other file. The new table is created and filled in one
            ' statement.
            Execute("SELECT * INTO " & newTableName & " FROM [MS Access;DATABASE=" & fromDBFileName & ";Pwd=" & remotePassword & ";].[" & remoteTableName & "] ")
            Return True
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception in CopyCDNPriceList")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Throws as soon as both names are equal, before any other work.
    ''' </summary>
    Public Sub New(fileName As String, packetFileName As String, dbtype As DatabaseTypeEnum, openMode As OpenModeEnum, header As Boolean, password As String)
        Dim tempFolder As String
        Dim MyTrace As New StackTrace
        Dim fName As String = fileName & ".551"
        If fileName.Equals(packetFileName) Then
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In New DBOLE Filename equal error connection attempt connstr to Data Source=" & packetFileName & "'")
            D.FileLog(LOG_FILE_DBOLE_ERROR, New StackTrace().ToString())
            Throw New Exception("Source and Destination File names are the same")
        End If


        ' For a .dbz packet, the name becomes a path inside a folder named after fileName with
        ' "_Temp" added. For example, fileName "C:\a\db" and packet "x.dbz" give "C:\a\db_Temp\x".
        If packetFileName.ToLower.EndsWith(".dbz") Then
            tempFolder = fileName & "_Temp"
            fileName = Path.Combine(tempFolder, IO.Path.GetFileNameWithoutExtension(packetFileName))
        End If

    End Sub
    ''' <summary>
    ''' Any existing file is deleted and then replaced by the given bytes.
    ''' </summary>
    Shared Sub CreateDatabase(filename As String, resourceFile As Byte())
        If File.Exists(filename) Then File.Delete(filename)
        File.WriteAllBytes(filename, resourceFile)
    End Sub
    ''' <summary>
    ''' Runs the query on the shared connection and loads the whole reader into a new DataTable.
    ''' Errors are logged with the SQL and rethrown.
    ''' </summary>
    Friend Function GetDataTable(sql As String) As System.Data.DataTable
        Try
            Dim dt As New DataTable

            Using command = New OleDbCommand(sql, connection)
                Using reader = command.ExecuteReader()
                    dt = New DataTable
                    dt.Load(reader)
                    Return dt

                End Using
            End Using

        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In getDataTable sql=" & sql)
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the first column of the first row only when exactly one row comes back. Zero rows,
    ''' several rows or any error give 0, so 0 cannot be told apart from a failure.
    ''' </summary>
    Friend Function getCountFromSSQL(sql As String) As Long
        Dim rtn As Long
        Try
            Dim dt As DataTable = GetDataTable(sql)
            If dt.Rows.Count = 1 Then
                ' The value goes through ToString before conversion. A COUNT result of 42 becomes
                ' "42" and then 42L, while a DBNull yields an empty string that fails conversion
                ' and returns 0.
                rtn = Convert.ToInt64(dt.Rows(0).Item(0).ToString)
                Return rtn
            End If
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In getCountFromSSQL sql=" & sql)
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Opens a temporary instance with the given settings, loads the result, and disposes the
    ''' instance on leaving the Using. The returned table is therefore detached from any open
    ''' connection.
    ''' </summary>
    Public Shared Function GetDataTable(fileName As String, dbtype As DatabaseTypeEnum, openMode As OpenModeEnum, header As Boolean, password As String, sql As String) As System.Data.DataTable
        Dim _tbl As New DataTable

        Try
            Using db = New DBOLE(fileName, dbtype, openMode, header, password)
                Using command = New OleDbCommand(sql, db.connection)
                    Using reader = command.ExecuteReader()
                        _tbl = New DataTable
                        _tbl.Load(reader)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, "In getDataTable sql=" & sql)
            D.FileLog(LOG_FILE_DBOLE_ERROR, "Exception= " & ex.Message & Environment.NewLine & ex.ToString)
            Throw
        End Try
        Return _tbl
    End Function

    Public Shared Function GetDataTableTextDelimited(folderName As String, fileName As String, delimiter As String, header As Boolean, sql As String) As System.Data.DataTable
        ' With Option Compare Text this "=" uses a text comparison. Only a tab delimiter triggers
        ' writing schema.ini; any other delimiter relies on whatever settings already apply in
        ' that folder.
        If vbTab = delimiter Then CreateTabSchema(folderName, fileName, header)

        ' folderName is passed where the constructor expects a file name. The TextDelimited branch
        ' then uses its directory part as the data source, always in READ mode and with no
        ' password.
        Return GetDataTable(folderName, DatabaseTypeEnum.TextDelimited, OpenModeEnum.READ, header, NOPWD, sql)
    End Function
    ''' <summary>
    ''' Returns -1 when there is no connection or the query fails. Otherwise all result rows are
    ''' loaded into a DataSet and counted in memory.
    ''' </summary>
    Public Function RecordCount(SQL As String) As Long
        If connection Is Nothing Then Return -1
        Try
            Using da As New OleDbDataAdapter(SQL, connection)
                Dim ds As New DataSet
                da.Fill(ds, "Recordcount Table")
                Return ds.Tables(0).Rows.Count
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The file is created with append False, so any previous schema.ini in the folder is replaced
    ''' by a single section for this file.
    ''' </summary>
    Public Shared Sub CreateTabSchema(Filepath As String, FileName As String, header As Boolean)
        Dim SRin As StreamWriter
        Try
            SRin = New StreamWriter(Filepath & "\schema.ini", False, System.Text.Encoding.ASCII)

            SRin.WriteLine("[" & FileName & "]")
            SRin.WriteLine("Format=TabDelimited")
            ' MaxScanRows=0 makes the text driver scan the whole file when it guesses column
            ' types.
            SRin.WriteLine("MaxScanRows=0")
            If header Then
                SRin.WriteLine("ColNameHeader=True")
            Else
                SRin.WriteLine("ColNameHeader=False")
            End If
            SRin.Close()
        Catch ex As Exception

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Names are returned upper-cased, and names beginning with MSYS are left out.
    ''' </summary>
    Public Function getTablesList() As String()
        Dim tableList As New List(Of String)
        Dim allTablesCaps As String
        Dim dtTablesList As DataTable = connection.GetSchema("Tables")
        For i As Integer = 0 To dtTablesList.Rows.Count - 1 Step 1
            allTablesCaps = dtTablesList.Rows(i)("TABLE_NAME").ToString.ToUpper
            If Not allTablesCaps.StartsWith("MSYS") Then tableList.Add(allTablesCaps)
        Next
        Return tableList.ToArray
    End Function

    ''' <summary>
    ''' The comparison is case-insensitive because both sides are upper-cased. Trailing "$"
    ''' characters are removed from schema names, so Excel sheet "Sheet1$" matches a request for
    ''' "sheet1".
    ''' </summary>
    Public Function DoesTableExist(tablename As String) As Boolean
        Dim allTablesCaps As String
        tablename = tablename.ToUpper
        ' Check if the table exists
        For i As Integer = 0 To connection.GetSchema("Tables").Rows.Count - 1 Step 1
            allTablesCaps = connection.GetSchema("Tables").Rows(i)("TABLE_NAME").ToString.ToUpper
            Do While allTablesCaps.EndsWith("$")
                allTablesCaps = allTablesCaps.Substring(0, allTablesCaps.Length - 1)
            Loop
            If tablename.Equals(allTablesCaps) Then Return True
        Next
        Return False
    End Function


    Public Function DoesFieldExist(tableName As String, columnName As String) As Boolean
        ' Column schema restrictions are catalog, schema, table and column. Only the last two are
        ' set, so a match in any catalog or schema counts.
        Dim Restrictions(3) As Object
        Restrictions(2) = tableName
        Restrictions(3) = columnName
        If connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, Restrictions).Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' A table that does not exist gives an empty array rather than an error. Names keep the order
    ''' of the schema rows.
    ''' </summary>
    Public Function GetTableColumnNames(tableName As String) As String()
        Dim listOfColumns As New List(Of String)
        Dim dt As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, tableName, Nothing})
        If dt Is Nothing Then Return listOfColumns.ToArray

        For Each row As DataRow In dt.Rows
            listOfColumns.Add(row("COLUMN_NAME").ToString)
        Next
        Return listOfColumns.ToArray
    End Function


    Public Function DoesIndexExist(tableName As String, indexName As String) As Boolean
        ' Index restrictions are catalog, schema, index name, type and table name. The index name
        ' and table name must both match for a True result.
        Dim Restrictions(4) As String
        Restrictions(2) = indexName
        Restrictions(4) = tableName
        Dim dt As DataTable = connection.GetSchema("Indexes", Restrictions)
        If dt.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Reads the index schema of dbOld and rebuilds on this connection each index of the named
    ''' table. The table must already exist here with the same column names.
    ''' </summary>
    Public Sub CopyIndexes(ByRef dbOld As DBOLE, tableName As String)
        Dim indexes As DataTable = dbOld.connection.GetSchema("Indexes")
        ' The index schema has one row per indexed column. This set lets only the first row of
        ' each index name through, and the full column list is gathered separately.
        Dim handled As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each row As DataRow In indexes.Rows
            If row("TABLE_NAME").ToString().Equals(tableName, StringComparison.OrdinalIgnoreCase) AndAlso
                handled.Add(row("INDEX_NAME").ToString()) Then
                Dim primary_Key As Boolean = False
                If row.Table.Columns.Contains("PRIMARY_KEY") AndAlso
                    Not IsDBNull(row("PRIMARY_KEY")) Then

                    primary_Key = Convert.ToBoolean(row("PRIMARY_KEY"))
                End If
                ' Each index is handled once with all its columns. Primary keys are added with no
                ' existence check, so an error from Execute reaches the caller. Other indexes are
                ' created only when their name is absent.
                If primary_Key Then
                    Execute($"ALTER TABLE [{tableName}] ADD CONSTRAINT {row("INDEX_NAME").ToString()} PRIMARY KEY ({IndexColumnList(indexes, tableName, row("INDEX_NAME").ToString())})")
                Else
                    If Not DoesIndexExist(tableName, row("INDEX_NAME").ToString) Then
                        CreateIndex(tableName, IndexColumnList(indexes, tableName, row("INDEX_NAME").ToString()), row("INDEX_NAME").ToString, row("UNIQUE").ToString.GetAnyBoolean)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Collects every schema row of one index of one table, matching names case-insensitively, and
    ''' joins the bracketed column names. For example, LastName at position 2 and FirstName at
    ''' position 1 give "[FirstName], [LastName]".
    ''' </summary>
    Private Shared Function IndexColumnList(indexes As DataTable, tableName As String, indexName As String) As String
        Dim cols As IEnumerable(Of DataRow) = indexes.Rows.Cast(Of DataRow)().Where(Function(r) r("TABLE_NAME").ToString().Equals(tableName, StringComparison.OrdinalIgnoreCase) AndAlso r("INDEX_NAME").ToString().Equals(indexName, StringComparison.OrdinalIgnoreCase))
        If indexes.Columns.Contains("ORDINAL_POSITION") Then
            ' Ordering happens only when the schema supplies ORDINAL_POSITION, and a null position
            ' sorts as 0. Without that column, rows keep schema order.
            cols = cols.OrderBy(Function(r) If(IsDBNull(r("ORDINAL_POSITION")), 0L, Convert.ToInt64(r("ORDINAL_POSITION"))))
        End If
        Return String.Join(", ", cols.Select(Function(r) "[" & r("COLUMN_NAME").ToString() & "]"))
    End Function

    ''' <summary>
    ''' Returns the .NET type name, such as "System.String". An empty string means the column is
    ''' missing or the field lookup failed. The dictionary lookup is case-sensitive, so ColumnName
    ''' must match the stored case.
    ''' </summary>
    Public Function GetColumnType(tablename As String, ColumnName As String) As String
        Dim dict As Dictionary(Of String, ColumnData) = GetFieldData(tablename)
        If dict.ContainsKey(ColumnName) Then
            Return dict(ColumnName).Type.ToString
        Else
            Return ""
        End If
    End Function

    Public Function GetFieldData(tableName As String) As Dictionary(Of String, ColumnData)
        Dim dict As New Dictionary(Of String, ColumnData)
        Try
            ' The WHERE 1=0 filter returns no rows but still yields the column schema, so the
            ' table's data is never read.
            Using fieldCmd As New OleDbCommand("SELECT * FROM " & tableName & " WHERE 1=0", connection)
                Using fieldReader As OleDb.OleDbDataReader = fieldCmd.ExecuteReader
                    Using fieldSchema As DataTable = fieldReader.GetSchemaTable
                        For Each row As DataRow In fieldSchema.Rows
                            dict.Add(Convert.ToString(row("ColumnName")), New ColumnData(Convert.ToString(row("ColumnName")), Convert.ToInt32(row("ColumnSize")), CType(row("DataType"), System.Type)))
                        Next
                    End Using
                End Using
            End Using
            Return dict
        Catch ex As Exception
            ' Any failure, including a bad table name or a repeated column name rejected by Add,
            ' returns an empty dictionary instead of throwing.
            Return New Dictionary(Of String, ColumnData)
        End Try
    End Function
    Public Function Execute(SQL As String) As Integer
        Using cmd = New OleDbCommand(SQL, connection)
            _RecordsAffected = cmd.ExecuteNonQuery()
            Return _RecordsAffected
        End Using
    End Function

    ''' <summary>
    ''' Binds each value, in order, to a positional "?" placeholder, so values must be listed in the
    ''' same order as the placeholders. The OLE DB type is chosen from the runtime type of the
    ''' value.
    ''' </summary>
    Public Function Execute(SQL As String, ParamArray inputValues() As [Object]) As Integer
        Using command = New OleDbCommand(SQL, connection)
            command.Parameters.Clear()
            For Each value In inputValues
                If TypeOf value Is String Then
                    command.Parameters.Add("?", OleDbType.VarWChar).Value = CStr(value)
                ElseIf TypeOf value Is Integer Then
                    command.Parameters.Add("?", OleDbType.[Integer]).Value = CInt(value)
                ElseIf TypeOf value Is Int16 Then
                    command.Parameters.Add("?", OleDbType.SmallInt).Value = CShort(value)

                ElseIf TypeOf value Is Double Then
                    command.Parameters.Add("?", OleDbType.[Double]).Value = CDbl(value)

                ElseIf TypeOf value Is Single Then
                    command.Parameters.Add("?", OleDbType.[Single]).Value = CSng(value)
                ElseIf TypeOf value Is [Boolean] Then
                    command.Parameters.Add("?", OleDbType.[Boolean]).Value = CBool(value)
                ElseIf TypeOf value Is Date Then
                    command.Parameters.Add("?", OleDbType.[Date]).Value = CDate(value)
                ElseIf TypeOf value Is Long Then
                    command.Parameters.Add("?", OleDbType.BigInt).Value = CLng(value)
                ElseIf TypeOf value Is Decimal Then
                    command.Parameters.Add("?", OleDbType.[Decimal]).Value = CDec(value)
                ElseIf value Is Nothing Then
                    command.Parameters.Add("?", OleDbType.[Variant]).Value = DBNull.Value

                Else
                    ' Any value not matched above is bound as Binary.
                    command.Parameters.Add("?", OleDbType.[Binary]).Value = value
                End If
            Next
            _RecordsAffected = command.ExecuteNonQuery()
            Return _RecordsAffected
        End Using
    End Function

    ''' <summary>
    ''' Returns True both when the column is added and when it already exists. It returns False only
    ''' when a step throws.
    ''' </summary>
    Public Function AddDatabaseField(ByRef tablename As String, ByRef newField As String, ByRef newSize As Integer, def As String) As Boolean
        Try
            If def Is Nothing Then
                def = ""
            Else
                ' Single quotes are doubled, so a default of O'Neil becomes " DEFAULT  'O''Neil'".
                ' An empty string gives a DEFAULT of ''.
                def = " DEFAULT  '" & def.Replace("'", "''") & "'"
            End If
            If Not DoesFieldExist(tablename, newField) Then
                Dim sql As String
                ' Sizes up to 255 become Text(n), and anything larger becomes MEMO with no size.
                If newSize <= 255 Then
                    sql = "ALTER TABLE [" & tablename & "] Add Column [" & newField & "] Text(" & newSize & ")  " & def
                Else
                    sql = "ALTER TABLE [" & tablename & "] Add Column [" & newField & "] MEMO " & def
                End If
                Using cmd As New OleDbCommand(sql, connection)
                    cmd.ExecuteNonQuery()
                End Using

            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Does nothing when the table does not exist. Errors from the DROP itself reach the caller.
    ''' </summary>
    Friend Sub DropTable(ByVal tableName As String)
        If DoesTableExist(tableName) Then
            Dim cmd As New OleDbCommand("DROP TABLE [" & tableName & "]", connection)
            cmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when both the table and the column exist, and goes through Execute, so
    ''' RecordsAffected is updated.
    ''' </summary>
    Friend Sub DropColumn(ByRef tablename As String, ByRef Column As String)
        If DoesTableExist(tablename) AndAlso DoesFieldExist(tablename, Column) Then
            Execute("ALTER TABLE [" & tablename & "] DROP COLUMN " & Column)
        End If
    End Sub

    ''' <summary>
    ''' Errors are logged with the SQL and swallowed, so the caller gets no signal that the index
    ''' was not created.
    ''' </summary>
    Public Sub CreateIndex(tableName As String, columns As String, indexName As String, unique As Boolean)
        If String.IsNullOrWhiteSpace(indexName) Then
            ' With no name given, the name comes from the column list: "A,B" becomes "A_B", and
            ' "A, B" becomes "A_ B".
            indexName = columns.Replace(",", "_")
        End If

        Dim SQL As String = "CREATE "
        Try
            If unique Then SQL &= "UNIQUE "
            ' A name equal to "INDEX" in any case gets the table name appended, so "index" on
            ' Orders becomes "indexOrders".
            If indexName.ToUpper.Equals("INDEX") Then
                indexName &= tableName
            End If
            SQL &= "INDEX [" & indexName & "] ON " & tableName & "(" & columns & ")"
            Using cmd As New OleDbCommand(SQL, connection)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, ex.Message & Environment.NewLine & "sql=" & SQL)
        End Try
    End Sub

    ''' <summary>
    ''' Throws ObjectDisposedException after Close, when the connection is Nothing. Column
    ''' definitions come from each field's ToSQL in list order.
    ''' </summary>
    Public Sub CreateTable(tableName As String, ByRef fieldList As List(Of ADOField), Optional primaryKey As String = Nothing)
        If connection Is Nothing Then Throw New ObjectDisposedException("OLE connection is closed.")
        Dim fields As String = String.Join(", ", fieldList.Select(Function(f) f.ToSQL()))
        If primaryKey IsNot Nothing Then
            ' The constraint is named after the key text itself, so primaryKey "ID" adds ",
            ' CONSTRAINT ID PRIMARY KEY (ID)".
            fields &= $", CONSTRAINT {primaryKey} PRIMARY KEY ({primaryKey})"
        End If
        Execute($"CREATE TABLE {tableName} ({fields})")
    End Sub
    Public Sub DebugIndexes(tableName As String)
        ' Get primary key columns
        Using pkTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Primary_Keys, New Object() {Nothing, Nothing, tableName})
            For Each row As DataRow In pkTable.Rows
            Next
        End Using
        Using indexTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, New Object() {Nothing, Nothing, Nothing, Nothing, tableName})
            For Each row As DataRow In indexTable.Rows
                Dim indexName As String = row("INDEX_NAME").ToString()
                Dim columnName As String = row("COLUMN_NAME").ToString()
                Dim isUnique As Boolean = CBool(row("UNIQUE"))
                Dim isPrimaryKey As Boolean = CBool(row("PRIMARY_KEY"))
            Next
        End Using
    End Sub
    ''' <summary>
    ''' As with CreateIndex, failures are only logged, and the caller continues.
    ''' </summary>
    Public Sub DropIndex(tableName As String, indexName As String)
        Dim SQL As String = "DROP INDEX " & indexName & " ON " & tableName
        Try
            Using cmd As New OleDbCommand(SQL, connection)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            D.FileLog(LOG_FILE_DBOLE_ERROR, ex.Message & Environment.NewLine & "sql=" & SQL)
        End Try

    End Sub

    ''' <summary>
    ''' Select Case compares Type objects for equality. Integer and Int32 name the same type, so the
    ''' paired cases match one type each, and any type not listed maps to PropVariant.
    ''' </summary>
    Public Shared Function GetOleDBType(ByVal NetType As Type) As OleDb.OleDbType
        Select Case NetType
            Case GetType(Boolean)
                Return OleDb.OleDbType.[Boolean]
            Case GetType(Byte)
                Return OleDb.OleDbType.UnsignedTinyInt
            Case GetType(Char), GetType(String)
                Return OleDb.OleDbType.VarWChar
            Case GetType(DateTime)
                Return OleDb.OleDbType.[Date]
            Case GetType(Decimal)
                Return OleDb.OleDbType.[Decimal]
            Case GetType(Double)
                Return OleDb.OleDbType.[Double]
            Case GetType(Int32), GetType(Integer)
                Return OleDb.OleDbType.[Integer]
            Case GetType(Int64)
                Return OleDb.OleDbType.BigInt
            Case GetType(SByte)
                Return OleDb.OleDbType.TinyInt
            Case GetType(Int16), GetType(Short)
                Return OleDb.OleDbType.SmallInt
            Case GetType(Single)
                Return OleDb.OleDbType.[Single]
            Case GetType(UInt32), GetType(UInteger)
                Return OleDb.OleDbType.UnsignedInt
            Case GetType(UInt64), GetType(ULong)
                Return OleDb.OleDbType.UnsignedBigInt
            Case GetType(UInt16), GetType(UShort)
                Return OleDb.OleDbType.UnsignedSmallInt
            Case Else
                Return OleDb.OleDbType.PropVariant
        End Select
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' Makes Dispose run Close at most once, however often it is called.
    ''' </summary>
    Private disposedValue As Boolean
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.Close()
            End If
            Me.disposedValue = True
        End If
    End Sub
    ''' <summary>
    ''' Calls the Dispose(Boolean) overload with True so the connection is closed, then tells the
    ''' runtime no finalization is needed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
