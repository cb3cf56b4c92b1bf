Imports AddressMiner.DBOLE
Imports System.Data.OleDb
Imports System.IO
Imports AddressMiner.FileFunctions

Module modCompact

    Public Function CompactMDB(ByVal orgDB As String) As Boolean
        Dim newDB As String

        ' The compacted file is built in the temp folder, then moved over orgDB because saveFile
        ' is False.
        newDB = GenerateUniqueFileName(System.IO.Path.GetTempPath, "", StripButExtension(orgDB))
        If Path.GetExtension(orgDB).ToUpper = ".ACCDB" Then
            Return Compact(orgDB, newDB, DatabaseTypeEnum.Accdb, False, True)
        Else
            Return Compact(orgDB, newDB, DatabaseTypeEnum.Access2000, False, True)
        End If
    End Function

    ''' <summary>
    ''' The caller's newDB is kept and its contents are also copied back over orgDB.
    ''' </summary>
    Public Function CompactMDB(ByVal orgDB As String, ByVal newDB As String) As Boolean


        If Path.GetExtension(orgDB).ToUpper = ".ACCDB" Then
            Return Compact(orgDB, newDB, DatabaseTypeEnum.Accdb, True, True)
        Else
            Return Compact(orgDB, newDB, DatabaseTypeEnum.Access2000, True, True)
        End If
    End Function

    'tries to vaccum and compact 
    '1. if vaccum fails use manual method
    '@param orgDB: the database name to be vaccumed and compacted
    '@param newDB: the database name where compact database goes too
    '@param dbTypEnum: type of the database (Access2000 or Accdb)
    '@param saveFile: Is connection to the database being saved or is it being deleted
    '@ updateOriginalfile:  true if overwriting the orignal; false if it is just writing out the compact copy
    '@return true if success false otherwise
    'Note: Manual method should not be used offten as it fails when table contain more than 256 columns
    Public Function Compact(ByVal orgDB As String, ByVal newDB As String, ByVal dbTypEnum As DatabaseTypeEnum, ByVal saveFile As Boolean, ByVal updateOriginalFile As Boolean) As Boolean

        FileLog(LOG_FILE_STOPWATCH, "Enter Compact")
        Dim sw As Stopwatch = Stopwatch.StartNew
        sw.Reset()
        sw.Start()

        Dim SwitchToManual As Boolean = False

        If dbTypEnum = DatabaseTypeEnum.Access2000 AndAlso File.Exists(Application.StartupPath & "\jetcomp.exe") Then
            ' The final True makes Shell wait for jetcomp to exit, so the File.Exists check below
            ' sees its finished output.
            Call Shell("""" & Application.StartupPath & "\jetcomp.exe"" -src:""" & orgDB & """ -dest:""" & newDB & """", AppWinStyle.NormalFocus, True)

            If Not File.Exists(newDB) Then
                'jetcomp did not create the compacted file; use the manual method
                SwitchToManual = True
            End If

        End If

        '
        'If vaccumnig did not work (Or compacting does not work on ACCDB so try manual)
        'Then vacuum manually
        '
        If SwitchToManual OrElse (dbTypEnum <> DatabaseTypeEnum.Access2000 OrElse Not File.Exists(Application.StartupPath & "\jetcomp.exe")) Then
            ' The manual rebuild runs for every ACCDB, when jetcomp.exe is absent, or when jetcomp
            ' left no output. Source and target keep the same type.
            If Not CompactManual(orgDB, newDB, dbTypEnum, dbTypEnum) Then Return False
        End If

        If File.Exists(newDB) Then
            Try
                ' saveFile True leaves newDB in place. Only updateOriginalFile then copies it back
                ' over orgDB. saveFile False moves newDB, so no copy remains.
                If saveFile Then
                    'File was not compacted in place;
                    '
                    If updateOriginalFile Then
                        'New copy of database needs to be moved back to original location
                        File.Delete(orgDB)
                        Try
                            My.Computer.FileSystem.CopyFile(newDB, orgDB, True)
                        Catch ex As Exception
                            FileLog(LOG_FILE_GENERIC, "In compact and copy file (" & newDB & ") " & " to (" & orgDB & ") failed.")
                            Return False
                        End Try
                    End If
                Else
                    'Move the compacted copy over the original file
                    My.Computer.FileSystem.MoveFile(newDB, orgDB, True)
                End If
            Catch ex As Exception
                ' File errors here return False without a log entry, and the elapsed time is not
                ' logged.
                Return False
            End Try
        Else
            FileLog(LOG_FILE_GENERIC, "In compact and the new database (" & newDB & ") does not exit.")
            Return False
        End If
        sw.Stop()
        FileLog(LOG_FILE_STOPWATCH, "Exit Compact:" & sw.Elapsed.ToString)
        Return True
    End Function

    'Create a new empty database and copy over the tables and indexes
    'Parameters:
    '   database1:  No semicolons in path
    '   database2:  No semicolons in path
    '   dbTypeEnumDB1:  database type of database1
    '   dbTypeEnumDB2:  database type of database2
    Public Function CompactManual(ByVal database1 As String, ByVal database2 As String, ByVal dbTypeEnumDB1 As DatabaseTypeEnum, ByVal dbTypeEnumDB2 As DatabaseTypeEnum) As Boolean

        If String.IsNullOrWhiteSpace(database1) Then Return False
        If String.IsNullOrWhiteSpace(database2) Then Return False

        FileLog(LOG_FILE_STOPWATCH, "Enter CompactManual")
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            If File.Exists(database2) Then File.Delete(database2)

            ' The empty target is written from the resource matching dbTypeEnumDB2. Any existing
            ' database2 was deleted above.
            If dbTypeEnumDB2 = DatabaseTypeEnum.Access2000 Then
                File.WriteAllBytes(database2, My.Resources.EmptyMDB)
            Else
                File.WriteAllBytes(database2, My.Resources.EmptyACCDB)
            End If

            'Copy tables
            '
            Using sourceDB As New DBOLE(database1, dbTypeEnumDB1, DBOLE.OpenModeEnum.READ, False, "")
                Dim tableName As String

                ' The upper bound is read once. Rows are then re-read by index, so this relies on
                ' GetSchema returning the same order on every call.
                For i As Integer = 0 To sourceDB.connection.GetSchema("Tables").Rows.Count - 1
                    tableName = sourceDB.connection.GetSchema("Tables").Rows(i)("TABLE_NAME").ToString.ToUpper
                    If Not tableName.StartsWith("MSYS") Then
                        ' The [;database=path] qualifier makes SELECT INTO create the table in
                        ' database2 and not the source. A semicolon in the path would break this,
                        ' hence the parameter rule.
                        sourceDB.Execute("SELECT * INTO [;database=" & database2 & "].[" & tableName & "] FROM [" & tableName & "]")
                    End If
                Next
            End Using


            'Copy indexes
            '
            Using targetDB As New DBOLE(database2, dbTypeEnumDB2, DBOLE.OpenModeEnum.WRITE, False, "")
                ' Indexes are copied in a second pass, after every table exists in database2.
                Using sourceDB As New DBOLE(database1, dbTypeEnumDB1, DBOLE.OpenModeEnum.READ, False, "")
                    Dim tableName As String

                    For i As Integer = 0 To sourceDB.connection.GetSchema("Tables").Rows.Count - 1
                        tableName = sourceDB.connection.GetSchema("Tables").Rows(i)("TABLE_NAME").ToString.ToUpper
                        If Not tableName.StartsWith("MSYS") Then
                            targetDB.CopyIndexes(sourceDB, tableName)
                            ' tableName is upper-cased, so only a case-insensitive test can match
                            ' addlist. The copied table's VALID column gets default 'U' here.
                            If tableName.Equals("addlist", StringComparison.InvariantCultureIgnoreCase) Then targetDB.Execute("ALTER TABLE addlist ALTER COLUMN VALID SET DEFAULT 'U'")
                        End If
                    Next
                End Using
            End Using

        Catch ex As Exception
            ' On failure database2 may be left partly built, and the caller gets False.
            FileLog(LOG_FILE_GENERIC, ex, "Unable to create compact database to " & database2)
            Return False
        Finally
            FileLog(LOG_FILE_STOPWATCH, "Exit CompactManual:" & sw.Elapsed.ToString)
        End Try

        Return True
    End Function

    'vaccum only using compact
    'it will temp create an ACCDB or MDB file then move it over the original file.
    'Compact will fail if it cannot vacuum
    'this does not work for 32/64 bit mdb files as well. So ignore it.
    '
    Public Function CompactWithoutSort(ByVal orgDB As String) As Boolean
        Dim newDB As String

        newDB = GenerateUniqueFileName(System.IO.Path.GetTempPath, "", StripButExtension(orgDB))
        Dim useACCDB As Boolean = True

        If Not ".pjf64".Equals(".pjf64") Then useACCDB = False

        If String.IsNullOrWhiteSpace(orgDB) Then Return False

        Try
            Dim dbtype As DatabaseTypeEnum = DatabaseTypeEnum.Accdb
            If useACCDB Then
                File.WriteAllBytes(newDB, My.Resources.EmptyACCDB)
            Else
                File.WriteAllBytes(newDB, My.Resources.EmptyMDB)
                dbtype = DatabaseTypeEnum.Access2000
            End If

            '
            'Copy over table data to empty database file
            '
            Using sourceDB As New DBOLE(orgDB, dbtype, OpenModeEnum.SHARE_EXCLUSIVE, False, "")
                Dim tableName As String

                For i As Integer = 0 To sourceDB.connection.GetSchema("Tables").Rows.Count - 1
                    tableName = sourceDB.connection.GetSchema("Tables").Rows(i)("TABLE_NAME").ToString.ToUpper
                    ' ADDLIST is copied with WHERE 1=0, so the new file gets its columns but none
                    ' of its rows.
                    If tableName = "ADDLIST" Then
                        '
                        'this is necessary as the addlist table contains more than 255 columns
                        '
                        sourceDB.Execute("SELECT * INTO [;database=" & newDB & "].[" & tableName & "] FROM [" & tableName & "] where 1=0")
                    ElseIf Not tableName.StartsWith("MSYS") _
                        And tableName <> "BUNDLE" _
                        And tableName <> "BAG" _
                        And tableName <> "PALLET" Then
                        sourceDB.Execute("SELECT * INTO [;database=" & newDB & "].[" & tableName & "] FROM [" & tableName & "]")
                    End If
                Next
            End Using

            '
            ' Note: We error out if there are two many columns in the addlist table.
            ' Also, sorting is not a problem if the application reads this table into a dataset
            ' and writes it back out.  If sort is an issue, rewrite this piece of code.
            '
            Using targetDB As New DBOLE(newDB, dbtype, OpenModeEnum.SHARE_EXCLUSIVE, False, "")
                'Copy indexes to optimized database
                Using sourceDB As New DBOLE(orgDB, dbtype, OpenModeEnum.SHARE_EXCLUSIVE, False, "")
                    Dim tableName As String

                    For i As Integer = 0 To sourceDB.connection.GetSchema("Tables").Rows.Count - 1
                        tableName = sourceDB.connection.GetSchema("Tables").Rows(i)("TABLE_NAME").ToString.ToUpper
                        ' Index copying skips the same tables as the data copy. ADDLIST gets its
                        ' indexes and the VALID default, as in the manual compact.
                        If Not tableName.StartsWith("MSYS") And
                            tableName <> "BUNDLE" And
                            tableName <> "BAG" And
                            tableName <> "PALLET" Then
                            targetDB.CopyIndexes(sourceDB, tableName)
                            If tableName = "ADDLIST" Then targetDB.Execute("ALTER TABLE addlist ALTER COLUMN VALID SET DEFAULT 'U'")
                        End If
                    Next
                End Using
            End Using

            ' Both connections are disposed by now, so the file is free to replace orgDB.
            My.Computer.FileSystem.MoveFile(newDB, orgDB, True)
        Catch ex As Exception
            FileLog(LOG_FILE_GENERIC, ex, "Unable to create compact database to " & newDB)
            Return False
        End Try

        Return True
    End Function

    Public Sub CreateMDB(ByVal filename As String)
        ' Any existing file of that name is overwritten with the empty MDB resource.
        File.WriteAllBytes(filename, My.Resources.EmptyMDB)
    End Sub

    Public Function CreateDatabase(ByVal fileName As String, ByVal dbType As DatabaseTypeEnum) As Boolean
        ' An existing file is removed first. Errors surface as exceptions, since the function only
        ' ever returns True.
        If File.Exists(fileName) Then File.Delete(fileName)
        If dbType = DatabaseTypeEnum.Access2000 Then
            File.WriteAllBytes(fileName, My.Resources.EmptyMDB)
        Else
            File.WriteAllBytes(fileName, My.Resources.EmptyACCDB)
        End If
        Return True
    End Function

End Module
