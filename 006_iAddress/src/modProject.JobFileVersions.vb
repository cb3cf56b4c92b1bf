' Handles job-file persistence for the open job held in ImpFile: it writes company options as
' keyed fields, asks whether to save before closing, and writes a filtered or duplicates-only copy
' of the work database to a new job file. It also loads saved sort counters, reads and stamps the
' single-row VERSION table, and brings an older job file up to version 10. For upgrades,
' UpdateJobFile reads the stored version through GetJobVersion, then ApplyJobFileUpdates runs each
' ApplyJobFileUpdateVersionN in ascending order. Every step stamps VERSION itself when it
' succeeds, so a failed run leaves the file marked at the last step that completed. SetRecordCount
' refreshes the main form's counts and merged-file list from the work database.
Option Compare Text
Option Strict On
Option Explicit On

Imports System.Diagnostics.Eventing.Reader
Imports System.IO
Imports System.Reflection
Imports iAddress.DataMergeField
Imports jobWiz64

Partial Module modProject

    ''' <summary>
    ''' Every key is written under the prefix "soptions.&lt;companyName&gt;.". When USMailerID or
    ''' USPermit is Nothing, empty strings are written for their keys instead of skipping them, so
    ''' each key always receives a value. Address2 is always written empty.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Private Sub SaveUSCompany(ByRef db As DBOLE, ByRef company As Customer, ByRef companyName As String)
        SaveField(db, "soptions." & companyName & ".Address1", company.Address)
        SaveField(db, "soptions." & companyName & ".Address2", "")
        SaveField(db, "soptions." & companyName & ".city", company.City)
        SaveField(db, "soptions." & companyName & ".companyName", company.CustomerName)
        SaveField(db, "soptions." & companyName & ".contactName ", company.ContactName)
        SaveField(db, "soptions." & companyName & ".EMail", company.Email)
        If (Not company.USMailerID Is Nothing) Then
            SaveField(db, "soptions." & companyName & ".MailerID", company.USMailerID.MailerID)
            SaveField(db, "soptions." & companyName & ".CRID", company.USMailerID.CRID)
        Else
            SaveField(db, "soptions." & companyName & ".MailerID", String.Empty)
            SaveField(db, "soptions." & companyName & ".CRID", String.Empty)
        End If

        SaveField(db, "soptions." & companyName & ".StateProvince", company.ProvState)
        SaveField(db, "soptions." & companyName & ".telephone", company.Telephone)
        If (Not company.USPermit Is Nothing) Then
            SaveField(db, "soptions." & companyName & ".USPermitNumber", company.USPermit.PermitNumber)
            SaveField(db, "soptions." & companyName & ".USPermitZip", company.USPermit.PermitZip)
        Else
            SaveField(db, "soptions." & companyName & ".USPermitNumber", String.Empty)
            SaveField(db, "soptions." & companyName & ".USPermitZip", String.Empty)
        End If

        SaveField(db, "soptions." & companyName & ".ZipPostal", company.PCZip)

    End Sub

    ''' <summary>
    ''' Returns No when no job is open, or when nothing needs saving because a merge is running, no
    ''' job is loaded, or SAVED is set. Returns Cancel when the user cancels or the save produces no
    ''' path. Under automation the prompt is skipped, so MsgBoxResult keeps its default of 0, which
    ''' is neither Cancel nor Yes. That case takes the Else branch: Close_Job runs without saving
    ''' and No is returned.
    ''' </summary>
    Public Function Ask_Save_Job_Info() As DialogResult
        Dim MsgBoxResult As Microsoft.VisualBasic.MsgBoxResult

        Dim ret As DialogResult
        If ImpFile Is Nothing Then
            ret = DialogResult.No
            Return ret
        End If


        ' And, not AndAlso, joins jobLoaded and Not SAVED, so both operands are always evaluated.
        If (Not MergeFlag AndAlso (ImpFile.jobLoaded And Not SAVED)) Then
            If Not typeAutomate.Automation_ON Then
                MsgBoxResult = MsgBox(Lt("Do you wish to save your job file?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Lt("Save Job File"))
            End If
            If MsgBoxResult = MsgBoxResult.Cancel Then
                ret = DialogResult.Cancel
                Return ret
            ElseIf MsgBoxResult = MsgBoxResult.Yes Then
                ' A non-blank path from DoSaveJob means the save succeeded, and control falls
                ' through to return No. A blank path is treated as an aborted save.
                If Not String.IsNullOrWhiteSpace(GetFormMainMenu.DoSaveJob()) Then
                Else
                    ret = DialogResult.Cancel
                    Return ret
                End If
            Else
                Close_Job()
            End If

        End If

        ret = DialogResult.No
        Return ret

    End Function

    ''' <summary>
    ''' Creates a new job file from the empty database resource and copies tables into it with
    ''' Access SELECT INTO using the [;database=path] target syntax. Returns True only if the end of
    ''' the With block is reached. On Error sends any runtime error to the closing label, where the
    ''' function returns the value assigned so far, normally False.
    ''' </summary>
    Public Function SavePartialjob(ByRef parent As Form, ByVal typeOfSave As String) As Boolean
        Dim ExportDupeType As Short

        On Error GoTo SavePartialJobErr

        Dim PjobFilename As String
        Dim MsgBoxResult As Microsoft.VisualBasic.MsgBoxResult
        Dim fDialog As New SaveFileDialog
        fDialog.OverwritePrompt = False

        typeOfSave = Trim(typeOfSave)
        If typeOfSave = "" Then
            Return False
        End If

        ' For a duplicates save, the options dialog picks which duplicate rows to copy; a result
        ' of 2 abandons the save. The dialog is reset to an empty export/save mode before it is
        ' disposed.
        If typeOfSave = DUPES_SAVE Then
            Using FC = New FormExportDupeOptions2
                FC.updateExportOrSave("anything") 'any string other than "export" to show we do not need the export all option on save dupes
                ExportDupeType = FC.GetExportDupeOption(parent)
                If ExportDupeType = 2 Then Return False

                FC.updateExportOrSave("") 'back to initial value to avoid potential issue later
            End Using
        End If


        With fDialog
            .Title = Lt("Save ")
            .FileName = AddDirSep(GetUserOutputPath()) & typeOfSave & ".pjf64"
            .Filter = Lt("iAddress Job File") & "|*.pjf64;*.pjf"
            .FilterIndex = 1

' The label lets the overwrite prompt send control back here, so answering No reopens the file
' dialog.
oflp:       If .ShowDialog() = DialogResult.Cancel Then Exit Function

            PjobFilename = fDialog.FileName

            ' The chosen folder is remembered before the filename is checked, so the next dialog
            ' opens in the same place.
            SaveUserOutputPath(StripFileName(.FileName))

            If PjobFilename = "" Then Exit Function
            If Dir(PjobFilename) <> "" Then 'overwrite existing file?
                MsgBoxResult = MsgBox(Lt("The file selected already exists, overwrite?"), _
                                      MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, Lt("OVERWRITE?"))

                If MsgBoxResult = MsgBoxResult.No Then GoTo oflp
                If MsgBoxResult = MsgBoxResult.Cancel Then Exit Function
                ' The existing file is deleted so that CreateDatabase below writes a fresh empty
                ' database at that path.
                If MsgBoxResult = MsgBoxResult.Yes Then Kill(PjobFilename)
            End If

            Dim stmt$ = ""
            ' The third argument passed as False and the reopening of DbTemp on WorkName set up
            ' the connections that the table copy below relies on.
            DBADO.CreateDatabase(PjobFilename, My.Resources.EmptyMDB, False)
            ImpFile.dbADO.Close()

            ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)

            Select Case typeOfSave

                Case modProject.FILTER_SAVE

                    ' For a filter save, the current addlist is skipped and excludelist is copied
                    ' under the name addlist, so the new file's addlist holds the filtered rows.
                    ' MSys tables are skipped, and every other table is copied by name. Example:
                    ' tables addlist, excludelist and VERSION give a new file with addlist (from
                    ' excludelist) and VERSION.
                    For Each tableName As String In ImpFile.dbADO.GetTableList()
                        If tableName.ToUpper() = "addlist".ToUpper() Then
                            'skip the addlist. it will be handled later
                            Continue For
                        ElseIf tableName.ToUpper() = "EXCLUDELIST" Then

                            stmt = "SELECT  * INTO [;database=" & PjobFilename & "].addlist FROM excludelist  "
                            ImpFile.dbADO.Execute(stmt)
                        Else
                            If (tableName.Substring(0, 4).ToUpper() = "MSYS") Then
                                'skip any internal microsoft access tables
                                Continue For
                            End If
                            stmt = "SELECT  * INTO [;database=" & PjobFilename & "].[" & tableName & "] FROM [" & tableName & "]"
                            ImpFile.dbADO.Execute(stmt)
                        End If
                    Next
                    ' SELECT INTO creates plain tables, so the iAddressID index is rebuilt on the
                    ' new addlist. The copied VERSION row is set to workfile 'N' to mark the
                    ' output as a saved job file rather than a work file.
                    Dim dbAdoForIndex As DBADO = DBADO.OpenDatabase(PjobFilename)
                    dbAdoForIndex.Execute("CREATE INDEX iAddressID on addlist (iAddressID)")
                    dbAdoForIndex.Execute("UPDATE VERSION SET workfile='N'")
                    dbAdoForIndex.Close()
                Case modProject.DUPES_SAVE

                    For Each tableName As String In ImpFile.dbADO.GetTableList()
                        ' Under Option Compare Text this comparison ignores case, so "AddList"
                        ' also matches.
                        If tableName = "addlist" Then
                            ' 1001 copies only rows flagged IsDupe; 1002 copies every row
                            ' belonging to a duplicate group (Dupes<>0). Both order rows by group,
                            ' with the flagged duplicate first.
                            If ExportDupeType = 1001 Then
                                stmt = "SELECT  * INTO [;database=" & PjobFilename & "].addlist FROM addlist where IsDupe=True And (  Valid='V'  or Valid='C'  or (Valid not in ('C', 'V'))) ORDER BY dupes, isdupe desc, iaddressid"
                            ElseIf ExportDupeType = 1002 Then
                                stmt = "SELECT  * INTO [;database=" & PjobFilename & "].addlist FROM addlist where Dupes<>0 and (Valid='V'  or Valid='C'  or (Valid not in ('C', 'V'))) ORDER BY dupes, isdupe desc, iaddressid"
                            End If
                            ImpFile.dbADO.Execute(stmt)
                        Else
                            'do not save msys tables and do not save excludelist.
                            If (UCase(Left(tableName, 4)) = "MSYS") Then
                                'skip any internal microsoft access tables
                                Continue For
                            End If
                            ' excludelist is left out of a duplicates save, unlike the filter
                            ' save, which turns it into addlist.
                            If tableName = "excludelist" Then Continue For
                            stmt = "SELECT  * INTO [;database=" & PjobFilename & "]." & tableName & " FROM " & tableName
                            ImpFile.dbADO.Execute(stmt)
                        End If
                    Next
                    ' Same finishing steps as the filter save: rebuild the iAddressID index and
                    ' mark the copy as a non-work file.
                    Dim dbAdoForIndex As DBADO = DBADO.OpenDatabase(PjobFilename)

                    dbAdoForIndex.Execute("CREATE INDEX iAddressID on addlist (iAddressID)")
                    dbAdoForIndex.Execute("UPDATE VERSION SET workfile='N'")
                    dbAdoForIndex.Close()
            End Select
            SavePartialjob = True

        End With
SavePartialJobErr:

    End Function

    ''' <summary>
    ''' Copies saved counters from the keyed save table into ImpFile.CASortResults.
    ''' Number_of_Containers is read from the key "Bags_Containers"; every other member is read from
    ''' a key with its own name.
    ''' </summary>
    Public Sub LoadSortResultsFromSaveTable(ByVal db As DBOLE)
        With ImpFile.CASortResults

            .RuralRR = LoadInteger(db, "RuralRR")
            .RuralDF = LoadInteger(db, "RuralDF")
            .UrbanDMD = LoadInteger(db, "UrbanDMD")
            .UrbanDF = LoadInteger(db, "UrbanDF")
            .GroupDCF = LoadInteger(db, "GroupDCF")
            .GroupFCP = LoadInteger(db, "GroupFCP")
            .GroupResidue = LoadInteger(db, "GroupResidue")
            .UrbanDMDCnt = LoadInteger(db, "UrbanDMDCnt")
            .RuralRRCnt = LoadInteger(db, "RuralRRCnt")
            .UrbanDFCnt = LoadInteger(db, "UrbanDFCnt")
            .RuralDFCnt = LoadInteger(db, "RuralDFCnt")
            .GroupDCFCnt = LoadInteger(db, "GroupDCFCnt")
            .GroupResidueCnt = LoadInteger(db, "GroupResidueCnt")
            .GroupResidue = LoadInteger(db, "GroupResidue")
            .GroupFCPCnt = LoadInteger(db, "GroupFCPCnt")

            .Number_of_Containers = LoadInteger(db, "Bags_Containers")
            .CurrentBundle = LoadInteger(db, "CurrentBundle")
            .CurrentMonoPallet = LoadInteger(db, "CurrentMonoPallet")
            .RegPalletCount = LoadInteger(db, "RegPalletCount")
            .BrickPiledPalletCount = LoadInteger(db, "BrickPiledPalletCount")
            .MechanizedCount = LoadInteger(db, "MechanizedCount")
        End With
    End Sub

    ''' <summary>
    ''' Stamps the current work database in ImpFile.dbADO as version 10.
    ''' </summary>
    Public Sub CreateCurrentVersionTable()
        SetJobFileVersion(VERSION_10)
    End Sub

    ''' <summary>
    ''' Creates the VERSION table if it is missing, then deletes all rows before inserting, so the
    ''' table always ends with exactly one row. That row has workfile 'Y', marking a working file.
    ''' </summary>
    Private Sub SetJobFileVersion(ByVal ver As Short)

        If Not ImpFile.dbADO.DoesTableExist(TABLE_NAME_VERSION) Then
            ImpFile.dbADO.Execute("CREATE TABLE [" & TABLE_NAME_VERSION & "] ([" & FLD_NAME_VERSION_VERSION & "] TEXT(10), [" & FLD_NAME_VERSION_WORKFILE & "] TEXT(1))")
        End If

        ImpFile.dbADO.Execute("DELETE * FROM [" & TABLE_NAME_VERSION & "]")
        ImpFile.dbADO.Execute("INSERT INTO [VERSION] ([" & FLD_NAME_VERSION_VERSION & "], [" & FLD_NAME_VERSION_WORKFILE & "]) VALUES (" & ver & ", 'Y');")
    End Sub

    ''' <summary>
    ''' Same stamping as the overload above, but on the given DBOLE connection, with the version
    ''' written as a quoted string and the elapsed time logged.
    ''' </summary>
    Private Sub SetJobFileVersion(ByRef db As DBOLE, ByVal ver As Short)

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter SetJobVersionOLE")

        Dim stpw As Stopwatch = Stopwatch.StartNew()
        stpw.Reset()
        stpw.Start()

        If Not db.DoesTableExist(TABLE_NAME_VERSION) Then
            db.Execute("CREATE TABLE [" & TABLE_NAME_VERSION & "] ([" & FLD_NAME_VERSION_VERSION & "] TEXT(10), [" & FLD_NAME_VERSION_WORKFILE & "] TEXT(1))")
        End If

        db.Execute("DELETE * FROM [" & TABLE_NAME_VERSION & "]")
        db.Execute("INSERT INTO [VERSION] ([" & FLD_NAME_VERSION_VERSION & "], [" & FLD_NAME_VERSION_WORKFILE & "]) VALUES ('" & ver.ToString() & "', 'Y');")
        stpw.Stop()

        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit SetJobFileVersionOle:" & stpw.Elapsed.ToString())
    End Sub

    ''' <summary>
    ''' A missing VERSION table is treated as version 0, and as a side effect a VERSION table
    ''' stamped 0 is created. An existing table with no rows yields INVALID_VERSION. Otherwise the
    ''' first row's text is converted with GetAnyShort.
    ''' </summary>
    Private Function GetJobVersion(ByVal db As DBOLE) As Short
        Dim ver As Short

        If db.DoesTableExist(TABLE_NAME_VERSION) Then
            Dim dt As DataTable = db.GetDataTable("SELECT " & FLD_NAME_VERSION_VERSION & " FROM " & TABLE_NAME_VERSION)

            If dt.Rows.Count > 0 Then
                ver = GetAnyShort(dt.Rows(0)(FLD_NAME_VERSION_VERSION).ToString())
            Else
                ver = INVALID_VERSION
            End If
        Else
            'If the table is not there implies, version is 0
            SetJobFileVersion(db, VERSION_0)
            ver = VERSION_0
        End If

        Return ver
    End Function

    ''' <summary>
    ''' Runs the upgrade chain only when the stored version is below 10. Failures are reported
    ''' through GenericException and not rethrown, so the caller continues with the file as it is.
    ''' </summary>
    Private Sub UpdateJobFile(ByVal db As DBOLE)
        Try
            Dim version As Short = GetJobVersion(db)
            If version < VERSION_10 Then
                ApplyJobFileUpdates(db, version)

            End If
        Catch exp As Exception
            GenericException(exp, Lt("Failed to update job file to latest version"))
        End Try
    End Sub

    ''' <summary>
    ''' Each step runs when the original version is below that step's target, and the version is not
    ''' re-read between steps. Example: a file at version 5 runs steps 6, 7, 8, 9 and 10 in that
    ''' order. There is no step for version 3, so a version-2 file goes straight to step 4. The
    ''' first failed step throws, which skips all later steps.
    ''' </summary>
    Private Sub ApplyJobFileUpdates(ByVal db As DBOLE, ByVal jobVersion As Short)
        Try

            If (jobVersion < VERSION_1) Then
                If Not ApplyJobFileUpdateVersion1(db) Then Throw New Exception("Job file update to version 1 failed")
            End If

            If (jobVersion < VERSION_2) Then
                If Not ApplyJobFileUpdateVersion2(db) Then Throw New Exception("Job file update to version 2 failed")
            End If
            If (jobVersion < VERSION_4) Then
                If Not ApplyJobFileUpdateVersion4(db) Then Throw New Exception("Job file update to version 4 failed")
            End If
            If (jobVersion < VERSION_5) Then
                If Not ApplyJobFileUpdateVersion5(db) Then Throw New Exception("Job file update to version 5 failed")
            End If
            If (jobVersion < VERSION_6) Then
                If Not ApplyJobFileUpdateVersion6(db) Then Throw New Exception("Job file update to version 6 failed")
            End If
            If (jobVersion < VERSION_7) Then
                If Not ApplyJobFileUpdateVersion7(db) Then Throw New Exception("Job file update to version 7 failed")
            End If

            If (jobVersion < VERSION_8) Then
                If Not ApplyJobFileUpdateVersion8(db) Then Throw New Exception("Job file update to version 8 failed")
            End If
            If (jobVersion < VERSION_9) Then
                If Not ApplyJobFileUpdateVersion9(db) Then Throw New Exception("Job file update to version 9 failed")
            End If

            If (jobVersion < VERSION_10) Then
                If Not ApplyJobFileUpdateVersion10(db) Then Throw New Exception("Job file update to version 10 failed")
            End If
        Catch exp As Exception
            GenericException(exp, Lt("Failed to update job file to latest version"))
        End Try
    End Sub

    ''' <summary>
    ''' Adds 30-character Status and Comment fields to addlist when they are absent. Returns False
    ''' if any call throws; version 1 is then not stamped.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion1(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean
        Try

            If Not db.DoesFieldExist("addlist", "status") Then
                db.AddDatabaseField("addlist", "Status", 30, "")
            End If

            If Not db.DoesFieldExist("addlist", "Comment") Then
                db.AddDatabaseField("addlist", "Comment", 30, "")
            End If
            SetJobFileVersion(db, VERSION_1)
            IUpdated = True
        Catch ex As Exception
            IUpdated = False
        End Try
        Return IUpdated
    End Function

    ''' <summary>
    ''' The summary table is created only in US mode, but version 2 is stamped in every mode, so the
    ''' step is not retried for other modes.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion2(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean = True
        Try
            If ImpFile.currentCountryMode = "US_DB" Then

                If Not db.DoesTableExist("USSortSummary") Then
                    db.Execute("CREATE TABLE [USSortSummary] ([Summary] MEMO)")
                End If
            End If
            SetJobFileVersion(db, VERSION_2)
            IUpdated = True
        Catch ex As Exception
            IUpdated = False
        End Try

        Return IUpdated
    End Function

    ''' <summary>
    ''' Price columns are added only in US mode. Each column is checked separately, so a file that
    ''' already has one of them gains only the other.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion4(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean = True
        Try
            If ImpFile.currentCountryMode = "US_DB" Then

                If Not db.DoesFieldExist("addlist", "Piece_Price") Then
                    db.Execute("ALTER TABLE [addlist] Add Column [Piece_Price] double")
                End If
                If Not db.DoesFieldExist("addlist", "Pound_Price") Then
                    db.Execute("ALTER TABLE [addlist] Add Column [Pound_Price] double DEFAULT 0")
                End If
            End If
            SetJobFileVersion(db, VERSION_4)
            IUpdated = True
        Catch ex As Exception
            IUpdated = False
        End Try

        Return IUpdated
    End Function


    ''' <summary>
    ''' Adds the MVUP_CODES field only for Canadian jobs; version 5 is stamped regardless of mode.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion5(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean = True
        Try
            If (ImpFile.currentCountryMode = "CA_DB" AndAlso (Not db.DoesFieldExist(ADDLIST_TABLE, "MVUP_CODES"))) Then
                db.AddDatabaseField(ADDLIST_TABLE, "MVUP_CODES", 30, "")
            End If
            SetJobFileVersion(db, VERSION_5)
            IUpdated = True
        Catch ex As Exception
            IUpdated = False
        End Try
        Return IUpdated
    End Function

    ''' <summary>
    ''' Creates the NCOA statistics table in every mode when it is missing.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion6(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean

        Try

            If Not db.DoesTableExist("NCOAStatistics") Then
                db.Execute("CREATE TABLE [NCOAStatistics] ([FileID] INTEGER, [Matches] INTEGER, [Nixies] INTEGER, [NonMatches] INTEGER, [UnMatchables] INTEGER, [RunDate] INTEGER)")
            End If

            Call SetJobFileVersion(db, VERSION_6)
            IUpdated = True

        Catch ex As Exception
            IUpdated = False
        End Try

        Return IUpdated

    End Function

    ''' <summary>
    ''' Order matters here. DNM_CODES must exist before the copy, and the copy must finish before
    ''' CMA_CODES is dropped, or its data would be lost. If DNM_CODES already exists while CMA_CODES
    ''' remains, the copy still runs and overwrites DNM_CODES.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion7(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean

        Try
            'Rename CMA_CODES to DNM_CODES
            If db.DoesFieldExist(ADDLIST_TABLE, "DNM_CODES") = False Then
                db.Execute($"ALTER TABLE {ADDLIST_TABLE} ADD COLUMN [DNM_CODES] TEXT(2)")
            End If

            If db.DoesFieldExist(ADDLIST_TABLE, "CMA_CODES") Then
                db.Execute($"UPDATE {ADDLIST_TABLE} SET [DNM_CODES]=[CMA_CODES]")
                db.Execute($"ALTER TABLE {ADDLIST_TABLE} DROP COLUMN [CMA_CODES]")
            End If

            SetJobFileVersion(db, VERSION_7)
            IUpdated = True

        Catch exp As Exception
            IUpdated = False
        End Try

        Return IUpdated

    End Function
    ''' <summary>
    ''' In US mode, renames Canadian-style columns through AlterDatabaseField, where a blank return
    ''' means success. ZIP becomes ZIP_9 first, which frees the name ZIP for the old PC column.
    ''' Example: ZIP, PROV and PC become ZIP_9, STATE and ZIP, and ZIP is then indexed.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion8(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean
        Dim success As Boolean = True

        Try

            If ("US_DB" = ImpFile.currentCountryMode) Then
                If (Not db.DoesFieldExist(ADDLIST_TABLE, "ZIP_9") AndAlso db.DoesFieldExist(ADDLIST_TABLE, "ZIP")) Then
                    ' ZIP is renamed only when ZIP_9 is not already present. Once success turns
                    ' False, each later rename is skipped by its AndAlso guard.
                    success = success And String.IsNullOrWhiteSpace(AlterDatabaseField(db, ADDLIST_TABLE, "ZIP", "ZIP_9", "varchar(10)"))
                End If

                If (success AndAlso db.DoesFieldExist(ADDLIST_TABLE, "PROV")) Then
                    success = success And String.IsNullOrWhiteSpace(AlterDatabaseField(db, ADDLIST_TABLE, "PROV", "STATE", "varchar(30)"))
                End If

                If (success AndAlso db.DoesFieldExist(ADDLIST_TABLE, "ORIGPROV")) Then
                    success = success And String.IsNullOrWhiteSpace(AlterDatabaseField(db, ADDLIST_TABLE, "ORIGPROV", "ORIGSTATE", "varchar(30)"))
                End If

                If (success AndAlso db.DoesFieldExist(ADDLIST_TABLE, "PC")) Then
                    success = success And String.IsNullOrWhiteSpace(AlterDatabaseField(db, ADDLIST_TABLE, "PC", "ZIP", "varchar(12)"))
                    If (success) Then
                        db.Execute($"CREATE INDEX [ZIP] ON {ADDLIST_TABLE} (ZIP)")
                    End If
                End If

                If (success AndAlso db.DoesFieldExist(ADDLIST_TABLE, "ORIGPC")) Then
                    success = success And String.IsNullOrWhiteSpace(AlterDatabaseField(db, ADDLIST_TABLE, "ORIGPC", "ORIGZIP", "varchar(12)"))
                End If

            End If

            ' A failed rename returns False before version 8 is stamped, so the chain in
            ' ApplyJobFileUpdates stops here.
            If Not success Then
                Return False
            End If

            SetJobFileVersion(db, VERSION_8)
            IUpdated = True
        Catch ex As Exception
            IUpdated = False
        End Try

        Return IUpdated
    End Function

    Public Function ApplyJobFileUpdateVersion9(ByVal db As DBOLE) As Boolean
        Dim IUpdated As Boolean

        Try
            ' Older VERSION tables may lack the workfile column that SetJobFileVersion and the
            ' partial-save updates write to, so it is added here when missing.
            If Not db.DoesFieldExist("version", FLD_NAME_VERSION_WORKFILE) Then
                'Alter the structure
                db.Execute("ALTER TABLE VERSION ADD COLUMN workfile text(1)")
            End If
            SetJobFileVersion(db, VERSION_9)
            IUpdated = True
        Catch exp As Exception
            IUpdated = False
        End Try

        Return IUpdated

    End Function

    ''' <summary>
    ''' Adds EntryFacility only when SubSortDetails exists; a file without that table is still
    ''' stamped as version 10.
    ''' </summary>
    Public Function ApplyJobFileUpdateVersion10(ByVal db As DBOLE) As Boolean
        Dim success As Boolean

        Try
            If db.DoesTableExist("SubSortDetails") Then
                If db.DoesFieldExist("SubSortDetails", "EntryFacility") = False Then
                    db.Execute($"ALTER TABLE SubSortDetails ADD COLUMN EntryFacility varchar(100)")
                End If
            End If
            SetJobFileVersion(db, VERSION_10)
            success = True
        Catch exp As Exception
            success = False
        End Try

        Return success
    End Function


    ''' <summary>
    ''' Copies addlist into excludelist in the DbTemp database. A failed copy is reported as a fatal
    ''' message.
    ''' </summary>
    Public Sub CreateExcludeTable()
        If Not ImpFile.DbTemp.CopyDatabaseTable("addlist", "excludelist", True) Then
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed to generate or update the filter table."), Lt("Failed"))
        End If
    End Sub


    ''' <summary>
    ''' A count of -1 means the value was not computed; the unsortable and sorted counts stay hidden
    ''' unless a count is obtained. quietMode skips the count labels but still updates the
    ''' merged-file list.
    ''' </summary>
    Public Sub SetRecordCount(ByRef frm As FormMainMenu2, ByRef db As DBOLE, ByVal quietMode As Boolean)

        Dim countz As Long = -1 'ignore search count >0 if there is records from search
        Dim countz2 As Long = -1 'ignore countblank >0 if there is records from countblank
        If Not quietMode Then
            frm.lblUnSortableRecordCount.Visible = True
            frm.lblUnSortableCountWord.Visible = True
            frm.lblUnSortableRecordCount.Text = CStr(countz2)
            frm.lblUnSortableRecordCount.Visible = False
            frm.lblUnSortableCountWord.Visible = False
            frm.lblUnSortableRecordCount.Text = "0"
            frm.lblSortedRecordCount.Visible = False
            frm.lblSortedCountWord.Visible = False
            frm.lblSortedRecordCount.Text = "0"
        End If

        Try
            If Not db Is Nothing Then
                ' Counts are taken only from the current work database; any other file returns
                ' without updating ImpFile.recordcount.
                If db.Filename <> ImpFile.WorkName Then
                    Return
                End If
                Dim SQL$ = "SELECT count(*) as CC FROM ADDLIST"
                countz = db.getCountFromSSQL(SQL)

                'when countz2=-1 the search buttons are assumed not displayed, otherwise,
                'countz2<1 indicates there is no records to process, buttons disabled
                If ImpFile.LastState >= 4 Then
                    SQL = "SELECT count(*) as CC FROM ADDLIST WHERE listorder is null"
                    countz2 = db.getCountFromSSQL(SQL)
                End If

                ' recordcount is reset first, so it stays 0 if the total count is not obtained.
                ImpFile.recordcount = 0
                If countz > -1 Then
                    If Not quietMode Then
                        frm.lblRecordCount.Visible = True
                        frm.lblRecordCountWord.Visible = True
                        frm.lblRecordCount.Text = CStr(countz)
                    End If

                    ImpFile.recordcount = countz
                End If

                If (countz2 > -1) Then
                    If Not quietMode Then
                        frm.lblUnSortableRecordCount.Visible = True
                        frm.lblUnSortableCountWord.Visible = True
                        frm.lblUnSortableRecordCount.Text = countz2.ToString()
                        frm.lblSortedRecordCount.Visible = True
                        frm.lblSortedCountWord.Visible = True
                        frm.lblSortedRecordCount.Text = (countz - countz2).ToString()
                    End If
                End If

                frm.lblImportFile.Text = String.Empty
                ' Builds a newline-separated list of merged file names without their paths; the
                ' header is shown only when the list is not blank.
                For Each file As MergedFileDetails In ImpFile.mergedFiles.getList()

                    frm.lblImportFile.Text &= If(String.IsNullOrWhiteSpace(frm.lblImportFile.Text), String.Empty, ControlChars.NewLine) & StripPathName(file.FileName)
                Next
                frm.lblImportFile.Visible = Not String.IsNullOrWhiteSpace(frm.lblImportFile.Text)
                frm.lblMergedFilesHeader.Visible = Not String.IsNullOrWhiteSpace(frm.lblImportFile.Text)

                ' The expand image appears only when more than one merged file is active.
                frm.imgMergedFileExpand.Visible = ImpFile.mergedFiles.countActive() > 1

            End If

            ' Any exception in the block is swallowed, leaving the labels as far as they had been
            ' updated.
            Exit Sub

        Catch er As Exception
        End Try
    End Sub

End Module
