' Saves, autosaves, checks and uploads job files, which are Accdb databases produced from the
' job's work file. Auto_Save_Job builds a timestamped name and then either calls Save_Actual_Job
' or copies the work file and finishes backups on a background thread. Save_Actual_Job closes the
' shared ImpFile ADO connection, writes the save, merge-file and version tables into the work
' file, compacts it to the target and marks WORKFILE='N'. checkIfPJFStateIsValid reads that same
' flag, so a file still marked 'Y' is treated as an unfinished work file. Option Compare Text
' makes every string = and <> test in this module case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Imports iAddress.modUtilityDB
Imports iAddress.ERRORS
Imports iAddress.modStandardExports
Imports CanlcpCLI

Imports System.Threading
Imports System.Collections.Specialized

Partial Module modProject

    ''' <summary>
    ''' Brings an older job's addlist table up to the current column types and defaults by altering
    ''' columns in place through a writable OLE connection.
    ''' </summary>
    Private Sub FixJobLoadFromV4(filename As String)
        Try

            Using db As New DBOLE(filename, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                ' The valid and dupes columns are always altered, so any job reaching here must
                ' already have them; if one ALTER fails, the statements after it are skipped and
                ' control jumps to the catch.
                db.Execute("ALTER TABLE [addlist] ALTER Column [" & modCustom.C.ADDLIST_COLUMN_VALID_NAME & "] TEXT(" & modCustom.C.ADDLIST_COLUMN_VALID_SIZE & ")  DEFAULT 'U'")
                db.Execute("ALTER TABLE [addlist] ALTER Column [" & modCustom.C.ADDLIST_COLUMN_DUPES_NAME & "] integer DEFAULT 0")
                ' The locale, geo latitude, geo longitude and distance columns are only altered
                ' when the locale column exists, so a job without it keeps its other columns
                ' untouched.
                If db.DoesFieldExist("addlist", modCustom.C.ADDLIST_COLUMN_ADD_LOCALE_NAME) Then
                    db.Execute("ALTER TABLE [addlist] ALTER Column [" & modCustom.C.ADDLIST_COLUMN_ADD_LOCALE_NAME & "] TEXT(" & modCustom.C.ADDLIST_COLUMN_ADD_LOCALE_SIZE & ")   DEFAULT 'U'")
                    db.Execute("ALTER TABLE [addlist] ALTER Column [" & modCustom.C.ADDLIST_COLUMN_FLG_GEOLAT_NAME & "]  TEXT(" & modCustom.C.ADDLIST_COLUMN_FLG_GEOLAT_SIZE & ") DEFAULT '0'")
                    db.Execute("ALTER TABLE [addlist] ALTER Column [" & modCustom.C.ADDLIST_COLUMN_FLG_GEOLONG_NAME & "] TEXT(" & modCustom.C.ADDLIST_COLUMN_FLG_GEOLONG_SIZE & ") DEFAULT '0'")
                    db.Execute("ALTER TABLE [addlist] ALTER Column [" & modCustom.C.ADDLIST_COLUMN_FLG_DISTANCE_NAME & "]  float DEFAULT 0")
                End If
            End Using
        Catch ex As Exception
            ' Failures are shown as an information message instead of being rethrown, so loading
            ' continues with whatever alterations succeeded.
            IAddressMessageException(ex, MessageType.mtInformation, Lt("Error occurred loading a V4 job file."), Lt("Loading V4 Job File"))
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when a VERSION table with a workfile column exists and its first row
    ''' holds "Y" ("y" also matches under Option Compare Text). A missing table or column, or an
    ''' empty table, gives True.
    ''' </summary>
    Function checkIfPJFStateIsValid(filename As String) As Boolean
        Using db As New DBOLE(filename, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            If db.DoesTableExist("VERSION") AndAlso db.DoesFieldExist("VERSION", "workfile") Then
                Using command As OleDbCommand = New OleDbCommand("SELECT workfile FROM VERSION", db.connection)
                    Using reader As OleDbDataReader = command.ExecuteReader()
                        'reader.Read moves to the next record
                        If reader.Read Then
                            ' Save_Actual_Job sets this flag to 'N' on every file it finishes
                            ' compacting, so a 'Y' here marks a work copy that was never
                            ' finalized.
                            If ("Y" = FVS(reader, "workfile")) Then
                                Return False
                            End If
                        End If
                    End Using
                End Using
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Overload that always waits for completion, so the save runs through Save_Actual_Job on the
    ''' calling thread.
    ''' </summary>
    Public Function Auto_Save_Job(section As String, alter_states As Boolean,
                                  IgnoreUserSetting As Boolean) As String
        Return Auto_Save_Job(section, alter_states, IgnoreUserSetting, True)
    End Function
    ''' <summary>
    ''' Returns the path of the autosave file it wrote, or an empty string when autosave is off (and
    ''' not overridden) or no job is loaded.
    ''' </summary>
    Public Function Auto_Save_Job(section As String, alter_states As Boolean,
                                  IgnoreUserSetting As Boolean, waitForCompletion As Boolean) As String

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter Auto_Save_Job")
        Dim myStopWatch As Stopwatch = Stopwatch.StartNew()
        ' Reset after StartNew zeroes the timer, so the logged time is measured from the Start
        ' call just below.
        myStopWatch.Reset()

        myStopWatch.Start()

        ' The non-short-circuit And still requires a loaded job even when IgnoreUserSetting forces
        ' the save past the user's autosave setting "1".
        If ((GetAutoSave() = "1" OrElse IgnoreUserSetting) _
                And ImpFile.jobLoaded) Then
            ' Only one lookup-edit autosave is kept: the previous one is deleted before a new one
            ' is named, and lines below record the new path for the next call.
            If section = AUTO_SAVE_LOOKUPEDIT AndAlso ImpFile.lookupAutoSaveFileName <> "" AndAlso File.Exists(ImpFile.lookupAutoSaveFileName) Then
                File.Delete(ImpFile.lookupAutoSaveFileName)
            End If

            ' The section becomes a dash-prefixed suffix, so the lookup-edit comparison below must
            ' include the dash as well.
            If section <> "" Then
                section = "-" & section
            End If
            ' Path separators, "?" and square brackets in the job name become dashes, e.g. a job
            ' "Q1/West?" with section "x" gives "<timestamp>_Q1-West--x" plus the extension,
            ' inside the work path.
            Dim backfilename As String = GetWorkPath(Now.ToString("yyyy-MM-dd_HH-mm-ss") & "_" & ImpFile.JOBNAME.Replace("/", "-").Replace("\", "-").Replace("?", "-").Replace("[", "-").Replace("]", "-") & section & PJF64_EXTENSION)
            If section = "-" & AUTO_SAVE_LOOKUPEDIT Then
                ImpFile.lookupAutoSaveFileName = backfilename
            End If
            If Not waitForCompletion Then

                ' The ADO connection is closed so the work file can be copied, and it is reopened
                ' in Finally only if it had been open before.
                Dim wasOpen As Boolean = ImpFile.CloseADO()
                Try
                    ' Exceptions from the threaded save are swallowed here;
                    ' Save_Actual_Job_Threaded reports its own errors through GenericException.
                    Save_Actual_Job_Threaded(ImpFile, backfilename)

                Catch ex As Exception
                Finally
                    If wasOpen Then
                        ImpFile.OpenADO()
                    End If
                End Try

            Else

                ' The waiting path always uses the new format and passes alter_states on, so the
                ' UI may be disabled and restored around the save.
                Save_Actual_Job(backfilename, True, alter_states)
            End If
            myStopWatch.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Auto_Save_Job1:" + myStopWatch.Elapsed.ToString())

            Return backfilename
        End If

        myStopWatch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Auto_Save_Job2:" + myStopWatch.Elapsed.ToString())
        Return ""


    End Function

    ''' <summary>
    ''' Rebuilds the mergeFileNames table from scratch through an ADO connection, writing one row
    ''' per merged file including removed ones. Errors are reported under IADD:1040 and the exit
    ''' time is still logged.
    ''' </summary>
    Public Sub WriteMergeFileTable(ByRef db As DBADO, ByRef newMergedFile As MergedFiles)
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter WriteMergeFileTable")
        Dim myStopWatch As Stopwatch = Stopwatch.StartNew()
        myStopWatch.Reset()

        myStopWatch.Start()
        Try
            ' Dropping and recreating the table means rows from an earlier save never linger
            ' alongside the current list.
            If db.DoesTableExist("mergeFileNames") Then
                db.Execute("DROP TABLE mergeFileNames")
            End If
            db.Execute("CREATE TABLE mergeFileNames (fileNumber long, fileName varchar(255), removed BIT DEFAULT 0 NOT NULL)")

            For Each mergeFileDetail As MergedFileDetails In ImpFile.mergedFiles.getListWithRemoved()
                ' The 255 limit is checked against the escaped text, since that is what goes into
                ' the SQL literal.
                Dim filename As String = SQLDoubleQuote(mergeFileDetail.FileName)

                ' A name too long for the column falls back to the file name without its folder,
                ' and only if that is still over 255 is it cut to the first 255 characters, e.g. a
                ' 300-character escaped path with a 40-character file name stores those 40
                ' characters.
                If filename.Length > 255 Then
                    filename = SQLDoubleQuote(Path.GetFileName(mergeFileDetail.FileName))
                    If filename.Length > 255 Then
                        filename = filename.Substring(0, 255)
                    End If
                End If
                db.Execute("INSERT INTO mergeFileNames VALUES(" & mergeFileDetail.MergeId & ",'" & filename & "'," & StringBooleanToTrueFalse(mergeFileDetail.Removed) & ")")
            Next
        Catch e As Exception
            GenericException(e, "IADD:1040")
        End Try
        myStopWatch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit WriteMergeFileTable:" + myStopWatch.Elapsed.ToString())
    End Sub

    ''' <summary>
    ''' Same rebuild of mergeFileNames as WriteMergeFileTable, but over a DBOLE connection; this is
    ''' the version Save_Actual_Job calls.
    ''' </summary>
    Public Sub WriteMergeFileTableOLE(ByRef db As DBOLE, ByRef newMergedFile As MergedFiles)
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter WriteMergeFileTableOLE")
        Dim myStopWatch As Stopwatch = Stopwatch.StartNew()
        myStopWatch.Reset()

        myStopWatch.Start()
        Try
            ' Dropping first keeps the table an exact image of the current merged-file list on
            ' every save.
            If db.DoesTableExist("mergeFileNames") Then
                db.Execute("DROP TABLE mergeFileNames")
            End If
            db.Execute("CREATE TABLE mergeFileNames (fileNumber long, fileName varchar(255), removed BIT DEFAULT 0 NOT NULL)")

            For Each mergeFileDetail As MergedFileDetails In ImpFile.mergedFiles.getListWithRemoved()
                Dim filename As String = SQLDoubleQuote(mergeFileDetail.FileName)

                ' The length check runs on the escaped name; an overlong path is reduced to its
                ' file name, then truncated to 255 characters if needed.
                If filename.Length > 255 Then
                    filename = SQLDoubleQuote(Path.GetFileName(mergeFileDetail.FileName))
                    If filename.Length > 255 Then
                        filename = filename.Substring(0, 255)
                    End If
                End If
                db.Execute("INSERT INTO mergeFileNames VALUES(" & mergeFileDetail.MergeId & ",'" & filename & "'," & StringBooleanToTrueFalse(mergeFileDetail.Removed) & ")")
            Next
        Catch e As Exception
            GenericException(e, "IADD:1040")
        End Try
        myStopWatch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit WriteMergeFileTableOLE:" + myStopWatch.Elapsed.ToString())
    End Sub

    ''' <summary>
    ''' Makes the autosave copy on the calling thread, then hands the backup copy to a background
    ''' thread that is started but never joined. The caller must have closed the ADO connection so
    ''' the work file can be copied.
    ''' </summary>
    Private Sub Save_Actual_Job_Threaded(jobInfo As JobInformationDB, saveJobName As String)
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter Save_Actual_Job_Threaded")
        Dim myStopWatch As Stopwatch = Stopwatch.StartNew()
        myStopWatch.Reset()

        myStopWatch.Start()

        Try
            ' With no work file on disk there is nothing to copy, so no autosave file is produced.
            If Not File.Exists(jobInfo.WorkName) Then
                Return
            End If
            ' File.Copy without overwrite throws if the target already exists; that exception
            ' lands in the catch below and no backup thread is started.
            File.Copy(jobInfo.WorkName, saveJobName)
            Dim backupThread As System.Threading.Thread = New System.Threading.Thread(Sub()
                                                                                          D.FileLog(D.LOG_FILE_STOPWATCH, "Enter backgroundFileHandling")

                                                                                          If File.Exists(DBOLE.CreateConnectionString(saveJobName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)) Then File.Delete(DBOLE.CreateConnectionString(saveJobName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE))

                                                                                          ' Backups are skipped entirely when running from
                                                                                          ' CD-ROM.
                                                                                          If Not modStartUp.isRunningFromCdRom Then
                                                                                              Try
                                                                                                  ' The backup name combines the Backups folder under
                                                                                                  ' the programs path, the job's file name without
                                                                                                  ' extension, the UTCTimeJobEnd text and the
                                                                                                  ' extension; an existing backup with that name is
                                                                                                  ' overwritten.
                                                                                                  Dim backupFilename As String = GetProgramsPath() + "\JOBS\Backups\" + GetFileNameWithoutExtension(jobInfo.filename) + UTCTimeJobEnd(jobInfo.filename) + _
                                                                                                        PJF64_EXTENSION
                                                                                                  File.Copy(saveJobName, backupFilename, True)
                                                                                                  ' After each copy the Backups folder is cleaned
                                                                                                  ' using the configured NUMBER_OF_BACKUPS_KEPT count.
                                                                                                  modCustom.CleanDirectory(GetProgramsPath() + "\JOBS\Backups\", modCustom.C.NUMBER_OF_BACKUPS_KEPT)
                                                                                              Catch ex As Exception
                                                                                                  ' Not that important if the backup fails.
                                                                                              End Try
                                                                                          End If

                                                                                          D.FileLog(D.LOG_FILE_STOPWATCH, "Exit backgroundFileHandling")
                                                                                      End Sub)

            ' The backup runs asynchronously, so this method's logged time covers only the
            ' synchronous copy.
            backupThread.Start()
        Catch e As Exception
            GenericException(e, "IADD:2369")
        End Try

        myStopWatch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Save_Actual_Job_Threaded" + myStopWatch.Elapsed.ToString())

    End Sub

    ''' <summary>
    ''' Writes the in-memory job state into the work file, then compacts the work file into
    ''' saveJobName and marks the result as a finished job file. newFormat chooses CompactPJF or
    ''' CompactManual; alter_states controls disabling and restoring the UI around the save.
    ''' </summary>
    Sub Save_Actual_Job(ByRef saveJobName As String, newFormat As Boolean, alter_states As Boolean)
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter Save_Actual_Job")
        Dim myStopWatch As Stopwatch = Stopwatch.StartNew()
        myStopWatch.Reset()

        myStopWatch.Start()

        ' Declared outside the Try so Finally can read it; if an exception occurs before the
        ' connection is closed it stays False and nothing is reopened.
        Dim wasOpen As Boolean

        Try
            If (alter_states) Then
                Setup_Disable()
            End If
            If Not typeAutomate.Automation_ON Then
                SetMainCaption(Lt("Saving job..."))
            End If
            ' The ADO connection must be closed before the work file is opened through OLE and
            ' compacted; it is reopened in Finally.
            wasOpen = ImpFile.CloseADO()
            Using db As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, String.Empty)
                WriteSaveTableV4(db, ImpFile)
                WriteMergeFileTableOLE(db, ImpFile.mergedFiles)
                ' The version written is 10; the save and merge-file tables must be written before
                ' the file is compacted below.
                SetJobFileVersion(db, 10)
            End Using


            ' If the work file is missing, its path is rebuilt from the job file name plus the
            ' extension before the existence check that follows.
            If Not File.Exists(ImpFile.WorkName) Then
                ImpFile.WorkName = modSettings.GetWorkPath(ImpFile.filename & PJF64_EXTENSION)
            End If

            If File.Exists(ImpFile.WorkName) Then
                If newFormat Then
                    If CompactPJF(ImpFile.WorkName, saveJobName) Then
                        Using db As DBOLE = New DBOLE(saveJobName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, String.Empty)
                            ' The compacted copy carries the work file's flag, so it is set to 'N'
                            ' here; checkIfPJFStateIsValid reports False for files still marked
                            ' 'Y'.
                            db.Execute("UPDATE VERSION SET WORKFILE='N'")
                        End Using
                    Else
                        IAddressMessage(Lt("Unable to save file.") & Le(" (") & saveJobName & Le(")"), MessageType.mtInformation)
                    End If
                Else
                    Dim save_dbtype As DBOLE.DatabaseTypeEnum
                    If PJF64_EXTENSION.Equals(PJF64_EXTENSION) Then
                        save_dbtype = DBOLE.DatabaseTypeEnum.Accdb
                    Else
                        save_dbtype = DBOLE.DatabaseTypeEnum.Access2000
                    End If
                    ' CompactManual receives save_dbtype as the output type and Access2000 as the
                    ' source type, and the result is reopened as Access2000.
                    If CompactManual(ImpFile.WorkName, saveJobName, save_dbtype, DBOLE.DatabaseTypeEnum.Access2000) Then
                        ' This is just a safety check in case an empty version table was made in the output filename.
                        Using db As DBOLE = New DBOLE(saveJobName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, String.Empty)

                            db.Execute("UPDATE VERSION SET WORKFILE='N'")

                            ' In US mode the addlist columns are renamed to the names used here:
                            ' ZIP to PC, ORIGZIP to ORIGPC, STATE to PROV, ORIGSTATE to ORIGPROV,
                            ' then ZIP_9 to ZIP.
                            If "US_DB" = ImpFile.currentCountryMode Then
                                Dim fieldError As String = String.Empty

                                ' ZIP is renamed only when ZIP_9 also exists, and the ZIP index is
                                ' dropped first and recreated on PC, so the name ZIP is free
                                ' before ZIP_9 takes it at the end.
                                If db.DoesFieldExist("addlist", "ZIP_9") AndAlso db.DoesFieldExist("addlist", "ZIP") Then
                                    db.DropIndex("addlist", "ZIP")
                                    fieldError = AlterDatabaseField(db, "addlist", "ZIP", "PC", "varchar(12)")
                                    If String.IsNullOrWhiteSpace(fieldError) Then
                                        db.CreateIndex("addlist", "PC", "", False)
                                    End If
                                End If

                                ' Each rename runs only while no earlier rename returned an error,
                                ' so the first failure stops the rest of the chain.
                                If String.IsNullOrWhiteSpace(fieldError) AndAlso db.DoesFieldExist("addlist", "ORIGZIP") Then
                                    fieldError = AlterDatabaseField(db, "addlist", "ORIGZIP", "ORIGPC", "varchar(12)")
                                End If

                                If String.IsNullOrWhiteSpace(fieldError) AndAlso db.DoesFieldExist("addlist", "STATE") Then
                                    fieldError = AlterDatabaseField(db, "addlist", "STATE", "PROV", "varchar(30)")
                                End If

                                If String.IsNullOrWhiteSpace(fieldError) AndAlso db.DoesFieldExist("addlist", "ORIGSTATE") Then
                                    fieldError = AlterDatabaseField(db, "addlist", "ORIGSTATE", "ORIGPROV", "varchar(30)")
                                End If

                                ' This rename must come last: until ZIP has become PC, the name
                                ' ZIP is still taken.
                                If String.IsNullOrWhiteSpace(fieldError) AndAlso db.DoesFieldExist("addlist", "ZIP_9") Then
                                    fieldError = AlterDatabaseField(db, "addlist", "ZIP_9", "ZIP", "varchar(10)")
                                End If


                            End If

                        End Using

                    Else

                        IAddressMessage(Lt("Unable to save file.") & Le(" (") & saveJobName & Le(")"), MessageType.mtInformation)

                    End If

                End If

            End If
        Catch er As Exception
            ' Any failure is reported under IADD:2231, and the Finally block still reopens the
            ' connection, clears the progress bar and restores the UI state.
            GenericException(er, "IADD:2231")
        Finally
            If wasOpen Then
                ImpFile.OpenADO()
            End If
            UnsetPBar()
            If (alter_states) Then
                Setup_RestoreState()
            End If
        End Try

        myStopWatch.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Save_Actual_Job" + myStopWatch.Elapsed.ToString())

    End Sub

    ''' <summary>
    ''' Stores one merge file's input options as key/value fields, each key prefixed with the merge
    ''' file number, e.g. mergeFile 2 writes "2-OP_INPUT_FILE". Booleans are stored as "Y" or "N".
    ''' </summary>
    Public Sub SaveInputFileOptions(ByRef db As DBOLE, ByRef mergeFile As Integer, ByRef inputFileOptions As InputFileOptions)
        Dim sPrefix As String = mergeFile.ToString & "-OP_"
        With inputFileOptions
            SaveField(db, sPrefix & "INPUT_FIELDS_PIPED", .allInputFieldsPiped)
            SaveField(db, sPrefix & "INPUT_FILE", .InputFile)
            SaveField(db, sPrefix & "DONT_EXPAND_FIELDS", If(.dontExpandFields, "Y", "N"))
            SaveField(db, sPrefix & "CURRENTABLENAME", .currentTableName)
            SaveField(db, sPrefix & "FIXEDLENGTHSCHEMA", .fixedLengthSchema)
            SaveField(db, sPrefix & "IS_HEADER_ROW", If(.isHeaderRow, "Y", "N"))
            SaveField(db, sPrefix & "ADD_COLUMN", .add1Column)
            SaveField(db, sPrefix & "ADD2_COLUMN", .add2Column)
            ' Only the column keys for the active city/province/postal-code layout are saved:
            ' combined city-province plus postal code, one combined city-province-postal-code
            ' column, or three separate columns.
            If .IsOneFieldCityProv() Then
                SaveField(db, sPrefix & "CITY_PROV_COLUMN", .cityProvinceColumn)
                SaveField(db, sPrefix & "PC_COLUMN", .postalCodeColumn)
            ElseIf .IsOneFieldCityProvPC() Then
                SaveField(db, sPrefix & "CITY_PROV_PC_COLUMN", .cityProvincePcColumn)
            Else
                SaveField(db, sPrefix & "CITY_COLUMN", .cityColumn)
                SaveField(db, sPrefix & "PROV_COLUMN", .provinceColumn)
                SaveField(db, sPrefix & "PC_COLUMN", .postalCodeColumn)
            End If
            SaveField(db, sPrefix & "FNAME_COLUMN", .fNameColumn)
            SaveField(db, sPrefix & "LNAME_COLUMN", .lNameColumn)
            SaveField(db, sPrefix & "NAME1_COLUMN", .name1Column)
            SaveField(db, sPrefix & "NAME2_COLUMN", .name2Column)
            SaveField(db, sPrefix & "NAME3_COLUMN", .name3Column)
            SaveField(db, sPrefix & "LANG_COLUMN", .languageColumn)
            SaveField(db, sPrefix & "ENGLISHSYMBOL", .englishSymbol)
            SaveField(db, sPrefix & "FRENCHSYMBOL", .frenchSymbol)

        End With

    End Sub

    ''' <summary>
    ''' Reads back the keys written by SaveInputFileOptions using the same "&lt;mergeFile&gt;-OP_"
    ''' prefix; the names must match exactly for the options to round-trip.
    ''' </summary>
    Public Sub LoadInputFileOptions(db As DBOLE, ByRef mergeFile As Integer, ByRef inputFileOptions As InputFileOptions)
        Dim sPrefix As String = mergeFile.ToString & "-OP_"
        With inputFileOptions
            .allInputFieldsPiped = LoadString(db, sPrefix & "INPUT_FIELDS_PIPED")
            .InputFile = LoadString(db, sPrefix & "INPUT_FILE")
            ' "Y"/"N" text saved by SaveInputFileOptions is turned back into booleans through
            ' YesToBoolean.
            .dontExpandFields = YesToBoolean(LoadString(db, sPrefix & "DONT_EXPAND_FIELDS"))
            .currentTableName = LoadString(db, sPrefix & "CURRENTABLENAME")
            .fixedLengthSchema = LoadString(db, sPrefix & "FIXEDLENGTHSCHEMA")
            .isHeaderRow = YesToBoolean(LoadString(db, sPrefix & "IS_HEADER_ROW"))

            .add1Column = LoadString(db, sPrefix & "ADD_COLUMN")
            .add2Column = LoadString(db, sPrefix & "ADD2_COLUMN")
            ' Every layout key is read whatever layout was saved, so keys not written for the
            ' saved layout come back as whatever LoadString returns for them.
            .cityProvinceColumn = LoadString(db, sPrefix & "CITY_PROV_COLUMN")
            .cityProvincePcColumn = LoadString(db, sPrefix & "CITY_PROV_PC_COLUMN")
            .cityColumn = LoadString(db, sPrefix & "CITY_COLUMN")
            .provinceColumn = LoadString(db, sPrefix & "PROV_COLUMN")
            .postalCodeColumn = LoadString(db, sPrefix & "PC_COLUMN")
            .fNameColumn = LoadString(db, sPrefix & "FNAME_COLUMN")
            .lNameColumn = LoadString(db, sPrefix & "LNAME_COLUMN")
            .name1Column = LoadString(db, sPrefix & "NAME1_COLUMN")
            .name2Column = LoadString(db, sPrefix & "NAME2_COLUMN")
            .name3Column = LoadString(db, sPrefix & "NAME3_COLUMN")
            .languageColumn = LoadString(db, sPrefix & "LANG_COLUMN")
            .englishSymbol = LoadString(db, sPrefix & "ENGLISHSYMBOL")
            .frenchSymbol = LoadString(db, sPrefix & "FRENCHSYMBOL")

        End With

    End Sub

    ''' <summary>
    ''' Geocoding options are saved under fixed, unprefixed keys, so a job holds a single set;
    ''' booleans go through BooleanToYesNo and numbers are stored as their ToString text.
    ''' </summary>
    Public Sub SaveGeocodingOptions(ByRef db As DBOLE, ByRef geocodeOptions As GeocodingOptions)
        With geocodeOptions
            SaveField(db, "GEO_ALPHADEGREES", BooleanToYesNo(.geoAlphaDegrees))
            SaveField(db, "GEO_NUMERICDEGREES", BooleanToYesNo(.geoNumericDegrees))

            SaveField(db, "GEO_PCLIST", .geoPCCompareList)
            SaveField(db, "GEO_CLOSERTHAN", .geoCloserThan.ToString)
            SaveField(db, "GEO_FARTHERTHAN", .geoFartherThan.ToString)
            SaveField(db, "GEO_NUMBEROFPIECES", .geoNumberOfPieces.ToString)

            SaveField(db, "GEO_FARTHESTCLOSEST", BooleanToYesNo(.geoFarthestClosest))
            SaveField(db, "GEO_EXCLUDEUNCODED", BooleanToYesNo(.geoExcludeUncoded))
        End With
    End Sub

    ''' <summary>
    ''' Reverses SaveGeocodingOptions key for key, reading the numeric values with LoadInteger and
    ''' the Yes/No values with LoadBoolean.
    ''' </summary>
    Public Sub LoadGeocodeingOptions(ByRef db As DBOLE, ByRef geocodeOptions As GeocodingOptions)
        With geocodeOptions
            .geoAlphaDegrees = LoadBoolean(db, "GEO_ALPHADEGREES")
            .geoNumericDegrees = LoadBoolean(db, "GEO_NUMERICDEGREES")

            .geoPCCompareList = LoadString(db, "GEO_PCLIST")
            .geoCloserThan = LoadInteger(db, "GEO_CLOSERTHAN")
            .geoFartherThan = LoadInteger(db, "GEO_FARTHERTHAN")
            .geoNumberOfPieces = LoadInteger(db, "GEO_NUMBEROFPIECES")

            .geoFarthestClosest = LoadBoolean(db, "GEO_FARTHESTCLOSEST")
            .geoExcludeUncoded = LoadBoolean(db, "GEO_EXCLUDEUNCODED")
        End With
    End Sub


    ''' <summary>
    ''' Zips the job file together with a generated config file, checks the cloud storage quota,
    ''' then uploads the zip with the job details as query values. The quota is charged only when
    ''' the server answers OK.
    ''' </summary>
    Public Sub UploadPJFToServer(filename As String)
        Dim configFile As String = modSAS.WriteWLQuickConfigFile(modStartUp.ImpFile)

        Dim filePaths As ArrayList = New ArrayList
        Dim fileNames As ArrayList = New ArrayList

        Dim customerSerial As String = modRegistration.GetSerial()

        ' The customer serial plus a second-resolution timestamp forms the base name shared by
        ' both zipped entries and the trigger file name sent to the server.
        Dim pjf64FileNameForServer As String = customerSerial & "-" & System.DateTime.Now.ToString("yyyyMMddHHmmss")
        ' Sample values:
        '  1000003940-Z-20151113113752project.pjf64
        '  1000003940-Z-20151113113752.cfg

        filePaths.AddRange(New String() {filename, configFile})
        fileNames.AddRange(New String() {pjf64FileNameForServer & "project.pjf64", pjf64FileNameForServer & ".cfg"})

        Dim zipFilename As String = ZipFiles(filePaths, fileNames)

        ' The used and total storage values are refreshed before the quota check so it compares
        ' against current figures.
        LoadCloudStorageValues(modStartUp.iAddSettings.CloudStorageUsed, modStartUp.iAddSettings.CloudStorageTotal)

        Dim fileInfo As FileInfo = New FileInfo(filename)
        ' The quota is measured on the unzipped job file, and assigning the Double result to
        ' Integer rounds half to even, e.g. 3.5 MB counts as 4 and 2.5 MB as 2.
        Dim sizeMegs As Integer = fileInfo.Length / (1024 ^ 2)
        If iAddSettings.CloudStorageUsed + sizeMegs > iAddSettings.CloudStorageTotal Then
            IAddressMessage(Nothing, MessageType.mtInformation, Lt("Cloud storage is full, cancelling upload to server."), Lt("Storage Full"))
            Exit Sub
        End If

        Using client As New WebClientEx()
            ' The decrypted user key is split on whitespace (an empty separator array), and its
            ' first two parts become the user and password values below.
            Dim aUsers As String() = DecryptCipher(GetLoggedInUserKey().ToCharArray).Split(New Char(0) {})

            Dim queryString As New NameValueCollection From {
                {"user", aUsers(0)},
                {"password", aUsers(1)},
                {"scode", "WL"},
                {"jobname", ImpFile.JOBNAME},
                {"triggertext", pjf64FileNameForServer & "_trigger.txt"},
                {"totalrecords", ImpFile.recordcount.ToString},
                {"wizardstate", FindWLState(ImpFile.hasNCOA)},
                {"customerlistid", ImpFile.company.WLCustomerID}}
            ' The filename value is the job file's name without path or extension plus ".zip".
            queryString.Add("filename", StripExtension(StripPathName(filename)) & ".zip")

            Dim statusonsever As Net.HttpStatusCode = client.HttpUploadFile(modCustom.C.SERVER_SASWL_URL() & "UploadPartialRun", zipFilename, StripPathName(zipFilename), queryString, Nothing, Nothing)
            If statusonsever = Net.HttpStatusCode.OK Then
                ' The local used-storage figure grows only after a successful upload; any other
                ' status only shows a message.
                iAddSettings.CloudStorageUsed += sizeMegs
            Else
                IAddressMessage(Nothing, MessageType.mtInformation, Lt("Wizard file was not uploaded to online profile."), Lt("Upload Failed"))
            End If

        End Using

    End Sub


End Module
