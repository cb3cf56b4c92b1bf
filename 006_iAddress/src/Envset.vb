' Creates, upgrades and cleans an Access settings database (.mdb) that is opened through DBOLE.
' The constructor makes sure the file exists: it copies an envset.mdb from the same folder, or
' else it writes the EmptyMDB resource and builds the base tables. CheckForUpdates then reads the
' number kept in the Version table, and ApplyEnvsetUpdates runs each numbered step above that
' number in ascending order; every step that finishes without an exception records its own number
' through SetEnvsetVersion. The shared SynchronizeEnvset reads TemplateSyncDate, a column that
' step 42 adds, to pick the direction passed to Customer and Template synchronization. Option
' Compare Text makes the = and <> string tests in this file case-insensitive, while String.Equals
' calls stay ordinal.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO
Imports iAddress.modIAddressMessage
Imports iAddress.modInternationalization
Imports iAddress.modSTDRecordSetUtils
Imports iAddress.modStandardUtils


''' <summary>
''' Holds only the settings path. Each method opens its own DBOLE connection inside a Using block
''' and disposes it before returning, so no connection outlives a call. Create the object first,
''' which guarantees the file, and then call CheckForUpdates, which assumes the file exists.
''' </summary>
Public Class Envset
    Implements IDisposable

    ''' <summary>
    ''' This is the highest step number that ApplyEnvsetUpdates knows. CheckForUpdates starts the
    ''' chain only when the stored version is below it. A new step needs both a new If line in
    ''' ApplyEnvsetUpdates and a higher value here; otherwise databases already at 44 never run the
    ''' new step.
    ''' </summary>
    Private Const ENVSET_CURRENT_VERSION As Int16 = 44
    ''' <summary>
    ''' Set once, in the constructor, and used by CreateEnvsetDB and CheckForUpdates. ValidateAndFix
    ''' and the shared SynchronizeEnvset open the file that GetSettingsFile returns, not this field.
    ''' </summary>
    Private ReadOnly settingsPath As String

    ''' <summary>
    ''' An existing file at settingsPath is left untouched; upgrading it is the job of
    ''' CheckForUpdates. Exceptions from File.Copy or File.WriteAllBytes are not caught here and
    ''' reach the caller.
    ''' </summary>
    Public Sub New(settingsPath As String)

        Me.settingsPath = settingsPath

        ' A database produced by either branch may lack a Version table. GetEnvsetVersion then
        ' treats it as version 1, so CheckForUpdates runs every step from 2 up on it.
        If Not File.Exists(settingsPath) Then
            ' CopyEnvset reports whether the file exists after the attempt. False means there was
            ' nothing to copy, so an empty database is built instead.
            If CopyEnvset(settingsPath) = False Then
                CreateEnvsetDB()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the source path from settingsPath's folder with StripFileName and AddDirSep, then
    ''' appends envset.mdb. The result depends only on whether settingsPath exists afterwards, not
    ''' on whether a copy took place.
    ''' </summary>
    Private Function CopyEnvset(settingsPath As String) As Boolean
        ' Skips the copy when settingsPath is that envset.mdb itself, because File.Copy with the
        ' same source and target throws. Under Option Compare Text the test ignores case, so
        ' ENVSET.MDB also counts as the same name.
        If settingsPath <> AddDirSep(StripFileName(settingsPath)) & "envset.mdb" Then
            If File.Exists(AddDirSep(StripFileName(settingsPath)) & "envset.mdb") Then
                ' File.Copy is called without overwrite. The constructor calls this only when the
                ' target is absent, so the copy is not blocked by an existing file.
                File.Copy(AddDirSep(StripFileName(settingsPath)) & "envset.mdb", settingsPath)
            End If
        End If
        ' Returns False when settingsPath is envset.mdb itself or when no envset.mdb sits beside
        ' it. In both cases the constructor falls back to CreateEnvsetDB.
        Return File.Exists(settingsPath)
    End Function

    ''' <summary>
    ''' Builds a fresh database at settingsPath: it writes the empty .mdb bytes and then adds four
    ''' tables. No Version row is written here. Errors while creating the tables are shown and then
    ''' reported, and they do not reach the constructor; file write errors do.
    ''' </summary>
    Private Sub CreateEnvsetDB()

        ' Removes any file at the path before writing. Calling this on an existing settings file
        ' would discard its contents; the constructor calls it only after File.Exists has returned
        ' False.
        If File.Exists(settingsPath) Then File.Delete(settingsPath)

        ' EmptyMDB supplies a blank Access database, which DBOLE must be able to open before the
        ' CREATE TABLE statements below can run.
        File.WriteAllBytes(settingsPath, My.Resources.EmptyMDB)

        Try

            ' Opened read-write as Access2000, the same arguments that every other method in this
            ' file passes to DBOLE.
            Using db As New DBOLE(settingsPath, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                ' Uses the same helper as step 11, so a new database and an upgraded one get an
                ' identical PublicationList layout.
                If Not db.DoesTableExist("PublicationList") Then CreatePublicationListTable(db)

                ' Created here with all three columns. Step 5 creates the table with MAILER_ID
                ' only, but it runs only when the table is absent, so it leaves this one alone.
                If Not db.DoesTableExist("USPS_IMB_SERVICES_TABLE") Then
                    db.Execute("CREATE TABLE USPS_IMB_SERVICES_TABLE (MAILER_ID VARCHAR(9), ownerID INTEGER, CRID VARCHAR(15))")
                End If

                ' The layout below already contains OneFieldPCList, so step 26 finds the column
                ' and skips it. FirmCount, CustomerOwnerID, TemplateID and the step 39 columns are
                ' not in it; steps 16, 38 and 39 add them when CheckForUpdates runs.
                If Not db.DoesTableExist("TemplateTable") Then
                    db.Execute("CREATE TABLE TemplateTable (TemplateName text (255), firstName TEXT (255), LastName TEXT (255), [Language] TEXT (50), Address1 TEXT (255), Address2 TEXT (255), City TEXT (50), Province TEXT (50), PostalCode TEXT (50), Country TEXT (50), BagBun TEXT (50), DMC TEXT (50), OneFieldCityProvPC TEXT (50), OneFieldCityProv TEXT (10), FilesCharacterSet TEXT (10), RemoveHeader TEXT (50), Name1 TEXT (255), Name2 TEXT (255), Name3 TEXT (255), isMergedName TEXT (10), isMergedAddress TEXT (10), fieldMapNum Long, Name2Merge TEXT (10), Name3Merge TEXT (10), add2Merge TEXT (10), English TEXT(40), French TEXT(40), OneFieldPCList TEXT (50) ) ")
                End If

                ' The type column is already present, so step 8's ALTER is skipped. TemplateID and
                ' CustomerOwnerID come later from step 40.
                If Not db.DoesTableExist("GenericTemplate") Then
                    db.Execute("CREATE TABLE GenericTemplate (Templatename text (75), Formname text (75), Fieldname text (75), theValue MEMO, type INTEGER ) ")
                End If

            End Using

        Catch ex As Exception
            ' Inside this Catch the VB Err object describes the caught exception. The user sees a
            ' message box first, and GenericException then reports the same failure with code
            ' IADD:2211.
            MsgBox(Err.Number.ToString & " " & Err.Description, MsgBoxStyle.OkOnly, "iAddress™")
            GenericException(ex, "IADD:2211", Lt("Customer Information tables failed To be created properly."))
        End Try

    End Sub

    ''' <summary>
    ''' Decides the direction of template synchronization from the stored TemplateSyncDate, then
    ''' runs the overload below. The SELECT names TemplateSyncDate, so step 42 must already have
    ''' run. No Try surrounds this, so a reader or update failure propagates to the caller.
    ''' </summary>
    Public Shared Sub SynchronizeEnvset()

        ' DateTime(0) is the zero-tick value and serves as the "never synchronized" marker. It
        ' stays in place when Version has no row, and also when FVDate yields that same value for
        ' the column.
        Dim LastSyncDate As New DateTime(0)
        Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
            Using cmd As New OleDbCommand("SELECT TemplateSyncDate FROM Version", db.Connection)
                Using dbread As OleDbDataReader = cmd.ExecuteReader()
                    If dbread.Read() Then
                        LastSyncDate = FVDate(dbread, "TemplateSyncDate")
                    End If
                End Using
            End Using
            ' Only the first synchronization stamps the current time. Later calls read a non-zero
            ' date and pass False. If Version has no row, the UPDATE changes nothing, and every
            ' call keeps passing True.
            If (New DateTime(0) = LastSyncDate) Then
                Using cmd As New OleDbCommand("UPDATE Version SET TemplateSyncDate=@value", db.Connection)
                    ' Passed as a typed OleDbType.Date parameter, so no date text formatting is
                    ' involved.
                    cmd.Parameters.Add("@value", OleDbType.Date).Value = Date.Now
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Using
        ' The flag comes from the value read before the stamp was written. The database is closed
        ' before the Customer and Template work starts. Example: a first run reads DateTime(0),
        ' writes Now and passes True; the next run reads that Now and passes False.
        SynchronizeEnvset(New DateTime(0) = LastSyncDate)

    End Sub

    ''' <summary>
    ''' Customer synchronization runs first and the template pass second. SyncLocalToServer reaches
    ''' only SynchronizeTemplates; the customer step takes no flag.
    ''' </summary>
    Public Shared Sub SynchronizeEnvset(ByVal SyncLocalToServer As Boolean)

        Dim CST_Customer As New Customer()
        Dim CST_Template As New Template()

        CST_Customer.SynchronizeEnvset()
        CST_Template.SynchronizeTemplates(SyncLocalToServer)

    End Sub

    ''' <summary>
    ''' Opens settingsPath, reads its version, and applies the pending steps. Any exception from
    ''' opening, from GetEnvsetVersion or from a step without its own Try (step 37) lands in the
    ''' Catch, which stops the remaining steps for this call.
    ''' </summary>
    Public Sub CheckForUpdates()

        Try

            ' The missing-file message does not return. Execution still goes on to open the path,
            ' and a failure there is handled by the Catch.
            If Not File.Exists(settingsPath) Then MsgBox("Settings file does Not exits. =" & settingsPath, MsgBoxStyle.OkOnly, "iAddress™")

            Using db As New DBOLE(settingsPath, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' GetEnvsetVersion may create the Version table and write 1 into it as a side
                ' effect.
                Dim envsetVersion = GetEnvsetVersion(db)
                ' Example: stored version 40 is below 44, so ApplyEnvsetUpdates runs steps 41, 42,
                ' 43 and 44 in that order. A stored 44 skips the chain entirely.
                If envsetVersion < ENVSET_CURRENT_VERSION Then
                    ApplyEnvsetUpdates(db, envsetVersion)
                End If
            End Using

        Catch ex As Exception
            GenericException(ex, "IADD 2249")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows of type 'N' from wlcustomerlistmailinginfo whose value holds nothing but
    ''' hyphens and whitespace. It uses GetSettingsFile() rather than this instance's settingsPath,
    ''' and any database error propagates to the caller.
    ''' </summary>
    Public Sub ValidateAndFix()
        Dim PublicationIDList As HashSet(Of String) = New HashSet(Of String)
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
            ' type is text(1), so only rows whose type is exactly N are read; other types are
            ' never examined.
            Dim sql = "Select id, Type, value FROM wlcustomerlistmailinginfo WHERE type='N'"
            Using cmd As New OleDbCommand(sql, db.Connection)
                Using dbreader As OleDbDataReader = cmd.ExecuteReader()
                    While dbreader.Read()
                        ' Hyphens are stripped before the blank test. "---" and "  -  " count as
                        ' blank and are queued; "12-34" becomes "1234" and is kept. The HashSet
                        ' stops a repeated id from being listed twice.
                        If String.IsNullOrWhiteSpace(FVS(dbreader, "value").Replace("-", String.Empty)) Then PublicationIDList.Add(FVS(dbreader, "id"))
                    End While
                End Using
            End Using

            ' Skipped when nothing matched, because "IN ()" is not valid SQL.
            If PublicationIDList.Count > 0 Then
                ' The ids are joined without quotes. That suits the id column, which steps 35 and
                ' 36 create as long. Example: ids 4 and 9 give "DELETE FROM
                ' wlcustomerlistmailinginfo WHERE id IN (4,9)".
                sql = "DELETE FROM wlcustomerlistmailinginfo WHERE id IN (" & String.Join(",", PublicationIDList) & ")"
                db.Execute(sql)
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Returns the stored version, with 1 as the fallback. That fallback covers a missing table
    ''' (created here holding 1), a table with no rows, and any exception, which is reported first.
    ''' A DBNull Version also throws in Convert.ToInt16, lands in the Catch, and yields 1.
    ''' </summary>
    Private Function GetEnvsetVersion(db As DBOLE) As Int16

        Try
            If Not db.DoesTableExist("Version") Then
                ' Recording 1 means a database without a Version table goes through every step
                ' from 2 up.
                SetEnvsetVersion(db, 1)
                Return 1
            Else
                Dim tble = db.GetDataTable("SELECT Version FROM Version")
                ' Only the first row is read. If the table is empty, execution falls through to
                ' the final Return 1.
                If tble.Rows.Count > 0 Then Return Convert.ToInt16(tble.Rows(0).Item("Version"))
            End If
        Catch ex As Exception
            GenericException(ex, "iAdd:", "Unable to get settings file version", "Settings File")
        End Try

        ' A result of 1 makes every step run. Steps that test for a table or column first skip
        ' what already exists, while steps 2 and 8 delete and re-insert their preset rows.
        Return 1
    End Function


    ''' <summary>
    ''' db is only read, never reassigned, despite ByRef. A failure is reported with code
    ''' IADD:2045-1 and swallowed, so callers carry on as if the table had been made.
    ''' </summary>
    Private Sub CreatePublicationListTable(ByRef db As DBOLE)
        Try
            ' PubID is an AUTOINCREMENT column, so inserts may leave it out and Access numbers it.
            db.Execute("CREATE TABLE PublicationList (PubID AUTOINCREMENT , CustomerID INTEGER, PublicationTitle TEXT (100), PublicationOwner TEXT (255), PublicationNumber TEXT (25), IssueFrequency TEXT (100) ) ")
        Catch ex As Exception
            GenericException(ex, "IADD:2045-1", Lt("Unable to create Publication table"))
        End Try
    End Sub

    ''' <summary>
    ''' Updates the Version row in place, so TemplateSyncDate is kept once step 42 has added that
    ''' column; a row is inserted only when the table has none. The table is created when missing.
    ''' </summary>
    Private Sub SetEnvsetVersion(db As DBOLE, ver As Int16)

        Using ocmd As New OleDbCommand
            ocmd.Connection = db.connection
            ' A table created here has only the Version column. TemplateSyncDate appears only
            ' after step 42 adds it.
            If Not db.DoesTableExist("Version") Then
                ocmd.CommandText = "CREATE TABLE Version (Version number)"
                ocmd.ExecuteNonQuery()
            End If
            ' The count that db.Execute returns decides the branch. Example: one existing row with
            ' ver 36 gives 1, so nothing is inserted. An empty table gives 0 and gets one row. The
            ' UPDATE has no WHERE, so it rewrites every row.
            If db.Execute("UPDATE Version SET Version=?", ver) = 0 Then
                ' ver is an Int16, so concatenating it can only put digits and a sign into the
                ' statement.
                ocmd.CommandText = "INSERT INTO Version (Version) VALUES (" & ver & ")"
                ocmd.ExecuteNonQuery()
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Uses separate Ifs, not ElseIf, so every step above the stored number runs, lowest first.
    ''' Example: stored 7 runs 8, 9, 11, 16, and so on up to 44. Numbers with no step (3, 4, 6, 7,
    ''' ...) are simply absent. Step results are ignored: when a step fails, a later successful step
    ''' still records its own higher number, and the failed step does not run again.
    ''' </summary>
    Private Sub ApplyEnvsetUpdates(db As DBOLE, envsetVersion As Int16)

        ' A database at version 1, whether new or one whose version could not be read, enters here
        ' and passes through all 21 steps.
        If envsetVersion < 2 Then ApplyEnvsetUpdateVersion2(db)
        If envsetVersion < 5 Then ApplyEnvsetUpdateVersion5(db)
        If envsetVersion < 8 Then ApplyEnvsetUpdateVersion8(db)
        If envsetVersion < 9 Then ApplyEnvsetUpdateVersion9(db)
        If envsetVersion < 11 Then ApplyEnvsetUpdateVersion11(db)
        If envsetVersion < 16 Then ApplyEnvsetUpdateVersion16(db)
        If envsetVersion < 18 Then ApplyEnvsetUpdateVersion18(db)
        If envsetVersion < 25 Then ApplyEnvsetUpdateVersion25(db)
        If envsetVersion < 26 Then ApplyEnvsetUpdateVersion26(db)
        If envsetVersion < 28 Then ApplyEnvsetUpdateVersion28(db)
        If envsetVersion < 34 Then ApplyEnvsetUpdateVersion34(db)
        If envsetVersion < 35 Then ApplyEnvsetUpdateVersion35(db)
        If envsetVersion < 36 Then ApplyEnvsetUpdateVersion36(db)
        If envsetVersion < 37 Then ApplyEnvsetUpdateVersion37(db)
        If envsetVersion < 38 Then ApplyEnvsetUpdateVersion38(db)
        If envsetVersion < 39 Then ApplyEnvsetUpdateVersion39(db)
        If envsetVersion < 40 Then ApplyEnvsetUpdateVersion40(db)
        If envsetVersion < 41 Then ApplyEnvsetUpdateVersion41(db)
        If envsetVersion < 42 Then ApplyEnvsetUpdateVersion42(db)
        If envsetVersion < 43 Then ApplyEnvsetUpdateVersion43(db)
        ' The last step must equal ENVSET_CURRENT_VERSION, or CheckForUpdates would keep calling
        ' this method on every run.
        If envsetVersion < 44 Then ApplyEnvsetUpdateVersion44(db)
    End Sub

    ''' <summary>
    ''' Ensures PublicationList exists for databases built before it was added. Because
    ''' CreatePublicationListTable swallows its own errors, version 11 is recorded even if the table
    ''' could not be made.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion11(db As DBOLE) As Boolean
        Try
            If Not db.DoesTableExist("PublicationList") Then CreatePublicationListTable(db)
            SetEnvsetVersion(db, 11)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a literal INSERT by wrapping each text value in single quotes, with no escaping, and
    ''' appending the type as a number. Example: ("SAVE
    ''' ALL","FormLabelOptions","chkPathDefault","Y",1) gives "... VALUES ('SAVE
    ''' ALL','FormLabelOptions','chkPathDefault','Y',1);". Step 9 passes stored names and values
    ''' through SQLDoubleQuote before calling this.
    ''' </summary>
    Private Function GetTemplateInsertSQL(templateName As String, formName As String, fieldname As String, theValue As String, templateType As Int16) As String
        Return "INSERT INTO GenericTemplate (templateName, FormName, FieldName, theValue, type) VALUES ('" & templateName & "','" & formName & "','" & fieldname & "','" & theValue & "'," & templateType & ");"
    End Function

    ''' <summary>
    ''' Writes the built-in presets of type 1: four for FormReportOptions and seven for
    ''' FormLabelOptions. Each preset is first deleted by template name and form and then inserted,
    ''' so running the step again replaces rows instead of duplicating them. The inserts need the
    ''' GenericTemplate type column; if it is missing, the Catch returns False and version 2 is not
    ''' recorded.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion2(db As DBOLE) As Boolean
        Try

            Dim templateName As String

            ' The result is set to True at the start and changed only by the Catch. No Return
            ' statement follows the last insert, so success is reported through this assignment.
            ApplyEnvsetUpdateVersion2 = True

            ' This preset name goes through Le, whereas every other preset name in this step is
            ' used as written.
            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            ' One row with an empty field name and value, so the preset exists but sets nothing on
            ' the form.
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "", "", 1))

            ' Report slots 0 to 5 each get a print flag of Y and a copy count of 1, together with
            ' printer and tray defaults.
            templateName = "PRINT(x1) ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", 1))

            ' Save flags for the same six report slots plus chkPathDefault; no copy counts are
            ' written.
            templateName = "SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", 1))

            ' Combines the two previous presets: print and copies for slots 0 to 5, save flags,
            ' and all three default flags.
            templateName = "PRINT(x1) & SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", 1))

            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "", "", 1))

            ' Label presets cover three levels, Bundle, Container and Pallet, with separate Print
            ' and Save flags.
            templateName = "PRINT ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))

            templateName = "SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            templateName = "PRINT & SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            ' The STACKABLE variants add Stackable flags for Bundle and Container only; no pallet
            ' stackable flag is written.
            templateName = "PRINT ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))

            templateName = "SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            templateName = "PRINT & SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            ' Reached only if every statement above succeeded. There is no transaction, so if an
            ' Execute throws, the rows written before it stay and version 2 is not recorded.
            SetEnvsetVersion(db, 2)

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the single-column USPS table only when it is absent. A database from CreateEnvsetDB
    ''' already has the three-column version, so nothing happens to it here.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion5(db As DBOLE) As Boolean

        Try
            If Not db.DoesTableExist("USPS_IMB_SERVICES_TABLE") Then
                ' Only MAILER_ID is defined; this step adds no ownerID or CRID.
                Dim sql = "CREATE TABLE USPS_IMB_SERVICES_TABLE (MAILER_ID varchar(9))"
                db.Execute(sql)
            End If
            SetEnvsetVersion(db, 5)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds the GenericTemplate type column when it is absent, then rewrites the same presets as
    ''' step 2. This lets databases where step 2's inserts could not store type end up with the
    ''' presets.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion8(db As DBOLE) As Boolean
        Dim rtnValue As Boolean = True

        Try

            ' The column is added as INTEGER NOT NULL. Whether this succeeds on a table that
            ' already has rows depends on the Access engine; a failure goes to the Catch and
            ' leaves version 8 unrecorded.
            If Not db.DoesFieldExist("GenericTemplate", "Type") Then
                db.Execute("ALTER TABLE GenericTemplate ADD COLUMN type INTEGER NOT NULL;")
            End If

            Dim templateName As String

            ' The preset blocks below match step 2 field for field. Because each one deletes
            ' before inserting, a copy that step 2 already wrote is replaced rather than doubled.
            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "", "", 1))

            templateName = "PRINT(x1) ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", 1))

            templateName = "SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", 1))

            templateName = "PRINT(x1) & SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", 1))

            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "", "", 1))

            templateName = "PRINT ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))

            templateName = "SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            templateName = "PRINT & SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            templateName = "PRINT ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))

            templateName = "SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            templateName = "PRINT & SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", 1))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", 1))

            ' Recorded only when the column change and every preset write succeeded; otherwise
            ' rtnValue becomes False.
            SetEnvsetVersion(db, 8)
        Catch ex As Exception
            rtnValue = False
        End Try

        Return rtnValue
    End Function

    ''' <summary>
    ''' Copies every template stored under JWiz_frmSortation2009 to JWiz_frmSortation2011, skipping
    ''' any template name that already has 2011 rows. Example: template A with three 2009 rows and
    ''' no 2011 rows gets all three copied; template B that already exists under 2011 gets none.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion9(db As DBOLE) As Boolean
        Try

            ' Sorting by TemplateName keeps one template's rows together. The loop therefore runs
            ' the 2011 count once per name, before any of that name's rows are copied, so its own
            ' inserts cannot make it skip the rest of the template.
            Dim rec As DataTable = db.GetDataTable("SELECT * from GenericTemplate WHERE FormName='JWiz_frmSortation2009' ORDER BY TemplateName ASC")
            Dim templateName As String = ""
            Dim lookForSortOrder2011 As Boolean
            Dim sql As String

            For Each row As DataRow In rec.Rows
                ' String.Equals is ordinal and ignores Option Compare Text, so names that differ
                ' only in case are treated as separate templates.
                If Not row("TemplateName").ToString.Equals(templateName) Then
                    lookForSortOrder2011 = False
                    templateName = row("TemplateName").ToString
                    ' The name is passed through SQLDoubleQuote before it goes between quotes.
                    ' COUNT(*) always returns one row, so Rows(0) exists.
                    sql = "SELECT COUNT(*) AS CC FROM GenericTemplate WHERE FormName='JWiz_frmSortation2011' AND TemplateName='" & SQLDoubleQuote(templateName) & "'"
                    If Convert.ToInt32(db.GetDataTable(sql).Rows(0)("CC")) > 0 Then lookForSortOrder2011 = True
                End If
                    If Not lookForSortOrder2011 Then
                        ' TemplateName and theValue go through SQLDoubleQuote, but FieldName is
                        ' passed as read. A DBNull Type turns into "" through ToString and is
                        ' stored as 0; "1" becomes 1.
                        sql = GetTemplateInsertSQL(SQLDoubleQuote(row("TemplateName").ToString), "JWiz_frmSortation2011", row("FieldName").ToString, SQLDoubleQuote(row("theValue").ToString), If(row("Type").ToString = "", 0S, Convert.ToInt16(row("Type").ToString)))
                        db.Execute(sql)
                    End If
            Next
            SetEnvsetVersion(db, 9)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds FirmCount as varchar(255) when it is absent. Unlike most steps, a failure here is
    ''' reported, with code IADD:2340, before False is returned.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion16(db As DBOLE) As Boolean
        Try
            If Not db.DoesFieldExist("templateTable", "FirmCount") Then
                Dim sql = "ALTER TABLE templateTable ADD FirmCount varchar(255)"
                db.Execute(sql)
            End If
            SetEnvsetVersion(db, 16)
            Return True
        Catch ex As Exception
            GenericException(ex, Le("IADD:2340"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Renames the field optAddLcp to optAdMailSpecialHandling in JWiz_frmSortation2011 templates,
    ''' but only in rows whose value is 'Y'. Rows holding any other value keep the old field name.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion18(db As DBOLE) As Boolean
        Try
            Dim sql = "update generictemplate Set fieldname='optAdMailSpecialHandling' where formname='JWiz_frmSortation2011' and fieldname='optAddLcp' and theValue='Y'"
            db.Execute(sql)
            SetEnvsetVersion(db, 18)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Changes each of the five name columns that exists to varchar(255). The ALTERs run one after
    ''' another, so a failure stops at that column, skips the rest, and leaves version 25
    ''' unrecorded.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion25(db As DBOLE) As Boolean
        Try
            Dim sql As String
            If db.DoesFieldExist("TemplateTable", "firstName") Then
                sql = "ALTER TABLE TemplateTable Alter column firstName varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("TemplateTable", "LastName") Then
                sql = "ALTER TABLE TemplateTable Alter column LastName varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("TemplateTable", "Name1") Then
                sql = "ALTER TABLE TemplateTable Alter column Name1 varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("TemplateTable", "Name2") Then
                sql = "ALTER TABLE TemplateTable Alter column Name2 varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("TemplateTable", "Name3") Then
                sql = "ALTER TABLE TemplateTable Alter column Name3 varchar(255)"
                db.Execute(sql)
            End If

            SetEnvsetVersion(db, 25)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds OneFieldPCList as text(50) when it is absent. The Return True after End Try is reached
    ''' only when no exception occurred.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion26(db As DBOLE) As Boolean
        Try
            If Not db.DoesFieldExist("TemplateTable", "OneFieldPCList") Then
                Dim sql As String = "ALTER TABLE TemplateTable ADD column OneFieldPCList text(50)"
                db.Execute(sql)
            End If
            SetEnvsetVersion(db, 26)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Copies rows whose form is frmReportOptions or frmLabelOptions under FormReportOptions or
    ''' FormLabelOptions and keeps the originals. Step 40 later deletes or renames the originals.
    ''' The rows are loaded into a DataTable first, so rows inserted during the loop are not visited
    ''' again.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion28(db As DBOLE) As Boolean

        Try
            Dim formName As String
            Dim rec As DataTable = db.GetDataTable("Select templatename, Formname, Fieldname, theValue, type FROM GenericTemplate")
            For i As Integer = 0 To rec.Rows.Count - 1
                formName = rec.Rows(i)("Formname").ToString
                ' The comparison ignores case under Option Compare Text, so FRMREPORTOPTIONS is
                ' copied as well.
                If formName = "frmReportOptions" Then
                    ' The ? placeholders are filled by position: template name, field name, value,
                    ' type. The new form name is a literal. type is passed as the raw cell object
                    ' rather than as a string.
                    db.Execute("INSERT INTO GenericTemplate (templatename, Formname, Fieldname, theValue, type) VALUES (?, 'FormReportOptions', ?, ?, ?)", rec.Rows(i)("templateName").ToString, rec.Rows(i)("Fieldname").ToString, rec.Rows(i)("theValue").ToString, rec.Rows(i)("type"))
                ElseIf formName = "frmLabelOptions" Then
                    db.Execute("INSERT INTO GenericTemplate (templatename, Formname, Fieldname, theValue, type) VALUES (?, 'FormLabelOptions', ?, ?, ?)", rec.Rows(i)("templateName").ToString, rec.Rows(i)("Fieldname").ToString, rec.Rows(i)("theValue").ToString, rec.Rows(i)("type"))
                End If
            Next

            SetEnvsetVersion(db, 28)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If DoesIndexExist finds no index named TemplateIndex on GenericTemplate, CreateIndex is
    ''' called with the formName and templateName columns. Failures are reported with code IADD:2339
    ''' and version 34 is then not recorded.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion34(db As DBOLE)
        Try
            If Not db.DoesIndexExist("GenericTemplate", "TemplateIndex") Then
                db.CreateIndex("GenericTemplate", "formName", "templateName", False)
            End If
            SetEnvsetVersion(db, 34)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2339"))
        End Try
    End Sub

    ''' <summary>
    ''' Creates four tables, wlcustomer, wlcustomerlistmailinginfo, wlseedrecords and wlseedgroup,
    ''' each only when absent. Step 36 checks these same layouts, and steps 37, 43 and 44 change
    ''' them further.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion35(db As DBOLE)
        Try
            Dim sql As String

            If Not db.DoesTableExist("wlcustomer") Then
                sql = "CREATE TABLE wlcustomer (wlcustomerid long, xcustomerid long, type text(1), customername varchar(50),`contactname` varchar(50), `address` varchar(50), `city` varchar(50), `prov` varchar(50), `pc` varchar(50), `country` varchar(50),`telephonenum` varchar(50), `email` varchar(255), `taxrate` Single,  `officeofdeposit` varchar(50), `officepc` varchar(10),`officesitenumber` varchar(10),`tousid` varchar(50), `UpdateDate` varchar(30))"
                db.Execute(sql)
            End If

            If Not db.DoesTableExist("wlcustomerlistmailinginfo") Then
                ' id is declared long here, which ValidateAndFix depends on when it builds an
                ' unquoted IN list.
                sql = "CREATE TABLE wlcustomerlistmailinginfo (id long, wlcustomerid long, type text(1), [value] varchar(32), pubtitle varchar(255), issuefrequency varchar(100),  UpdateDate varchar(30))"
                db.Execute(sql)
            End If

            If Not db.DoesTableExist("wlseedrecords") Then
                sql = "CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)"
                db.Execute(sql)
            End If

            If Not db.DoesTableExist("wlseedgroup") Then
                sql = "CREATE TABLE `wlseedgroup` (  `seedGroupId` Long,  `groupName` varchar(100),  `CustomerSerial` varchar(64))"
                db.Execute(sql)
            End If

            SetEnvsetVersion(db, 35)
        Catch ex As Exception
            ' Any failure here is reported with code IADD:2235. The tables already created stay,
            ' and version 35 is not recorded.
            GenericException(ex, "IADD:2235")
        End Try
    End Sub

    ''' <summary>
    ''' For each of the four tables from step 35 that exists, compares its columns with an expected
    ''' list. If any column is missing, the table is dropped and recreated in the step 35 layout,
    ''' and all its rows are lost. A table that is absent is left absent.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion36(db As DBOLE)
        Try
            Dim sql As String

            If db.DoesTableExist("wlcustomer") Then
                Dim mustReCreate = False
                Try
                    Dim columnNames = db.GetTableColumnNames("wlcustomer")
                    ' telephonenum is in the CREATE statement but not in this list, so its absence
                    ' alone does not trigger a rebuild. Or evaluates every test; any single
                    ' missing name sets the flag.
                    If Not columnNames.Contains("wlcustomerid") Or
                       Not columnNames.Contains("xcustomerid") Or
                       Not columnNames.Contains("type") Or
                       Not columnNames.Contains("customername") Or
                       Not columnNames.Contains("contactname") Or
                       Not columnNames.Contains("address") Or
                       Not columnNames.Contains("city") Or
                       Not columnNames.Contains("prov") Or
                       Not columnNames.Contains("pc") Or
                       Not columnNames.Contains("country") Or
                       Not columnNames.Contains("email") Or
                       Not columnNames.Contains("taxrate") Or
                       Not columnNames.Contains("officeofdeposit") Or
                       Not columnNames.Contains("officepc") Or
                       Not columnNames.Contains("officesitenumber") Or
                       Not columnNames.Contains("tousid") Or
                       Not columnNames.Contains("UpdateDate") Then
                        ' If reading the column names throws, the empty Catch leaves mustReCreate
                        ' False and the table is kept as it is.
                        mustReCreate = True
                    End If
                Catch ex As Exception
                End Try
                If mustReCreate Then
                    ' DROP followed by CREATE discards every existing customer row; nothing is
                    ' copied across.
                    sql = "DROP TABLE wlcustomer"
                    db.Execute(sql)
                    sql = "CREATE TABLE wlcustomer (wlcustomerid long, xcustomerid long, type text(1), customername varchar(50),`contactname` varchar(50), `address` varchar(50), `city` varchar(50), `prov` varchar(50), `pc` varchar(50), `country` varchar(50),`telephonenum` varchar(50), `email` varchar(255), `taxrate` Single,  `officeofdeposit` varchar(50), `officepc` varchar(10),`officesitenumber` varchar(10),`tousid` varchar(50), `UpdateDate` varchar(30))"
                    db.Execute(sql)
                End If
            End If


            If db.DoesTableExist("wlcustomerlistmailinginfo") Then
                Dim mustReCreate = False
                Try
                    Dim columnNames = db.GetTableColumnNames("wlcustomerlistmailinginfo")
                    ' Checks the seven columns of the step 35 layout, including value, which the
                    ' CREATE statement writes in brackets.
                    If Not columnNames.Contains("id") Or
                       Not columnNames.Contains("wlcustomerid") Or
                       Not columnNames.Contains("type") Or
                       Not columnNames.Contains("value") Or
                       Not columnNames.Contains("pubtitle") Or
                       Not columnNames.Contains("issuefrequency") Or
                       Not columnNames.Contains("UpdateDate") Then
                        mustReCreate = True
                    End If
                Catch ex As Exception
                End Try
                If mustReCreate Then
                    sql = "DROP TABLE wlcustomerlistmailinginfo"
                    db.Execute(sql)
                    sql = "CREATE TABLE wlcustomerlistmailinginfo (id long, wlcustomerid long, type text(1), [value] varchar(32), pubtitle varchar(255), issuefrequency varchar(100),  UpdateDate varchar(30))"
                    db.Execute(sql)
                End If
            End If

            If db.DoesTableExist("wlseedrecords") Then
                Dim mustReCreate = False
                Try
                    Dim columnNames = db.GetTableColumnNames("wlseedrecords")
                    ' All fourteen columns of the step 35 layout are checked, so any one missing
                    ' rebuilds the seed record table.
                    If Not columnNames.Contains("id") Or
                       Not columnNames.Contains("firstName") Or
                       Not columnNames.Contains("lastName") Or
                       Not columnNames.Contains("companyName") Or
                       Not columnNames.Contains("address1") Or
                       Not columnNames.Contains("address2") Or
                       Not columnNames.Contains("city") Or
                       Not columnNames.Contains("province") Or
                       Not columnNames.Contains("postalZip") Or
                       Not columnNames.Contains("name1") Or
                       Not columnNames.Contains("name2") Or
                       Not columnNames.Contains("name3") Or
                       Not columnNames.Contains("CustomerSerial") Or
                       Not columnNames.Contains("groupId") Then
                        mustReCreate = True
                    End If
                Catch ex As Exception
                End Try
                If mustReCreate Then
                    sql = "DROP TABLE wlseedrecords"
                    db.Execute(sql)
                    sql = "CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)"
                    db.Execute(sql)
                End If
            End If

            If db.DoesTableExist("wlseedgroup") Then
                Dim mustReCreate = False
                Try
                    Dim columnNames = db.GetTableColumnNames("wlseedgroup")
                    ' Checks the three columns of the step 35 seed group layout.
                    If Not columnNames.Contains("seedGroupId") Or
                       Not columnNames.Contains("groupName") Or
                       Not columnNames.Contains("CustomerSerial") Then
                        mustReCreate = True
                    End If
                Catch ex As Exception
                End Try
                If mustReCreate Then
                    sql = "DROP TABLE wlseedgroup"
                    db.Execute(sql)
                    sql = "CREATE TABLE `wlseedgroup` (  `seedGroupId` Long,  `groupName` varchar(100),  `CustomerSerial` varchar(64))"
                    db.Execute(sql)
                End If
            End If
            ' Recorded only if every rebuild succeeded; a failure is reported with code IADD:2239
            ' instead.
            SetEnvsetVersion(db, 36)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2239"))
        End Try
    End Sub

    ''' <summary>
    ''' Drops and recreates wlseedrecords whenever it exists, whatever its columns, and so discards
    ''' every seed record. No Try surrounds this, so an exception reaches CheckForUpdates: steps 38
    ''' to 44 do not run on that call, and the version stays at 36, so step 37 runs again next time.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion37(db As DBOLE)
        If db.DoesTableExist("wlseedrecords") Then
            db.Execute("DROP TABLE wlseedrecords")
            db.Execute("CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)")
        End If
        SetEnvsetVersion(db, 37)
    End Sub

    ''' <summary>
    ''' Add new field 'CustomerOwnerID' in table TemplateTable.
    ''' </summary>
    ''' <param name="db"></param>
    Private Sub ApplyEnvsetUpdateVersion38(db As DBOLE)
        Try
            Dim sql As String
            ' Each column has its own existence test, so running the step again after a partial
            ' failure adds only what is still missing.
            If Not db.DoesFieldExist("TemplateTable", "CustomerOwnerID") Then
                sql = "ALTER TABLE TemplateTable ADD column CustomerOwnerID integer"
                db.Execute(sql)
            End If
            ' Add auto number column
            If Not db.DoesFieldExist("TemplateTable", "TemplateID") Then
                ' COUNTER is Access's auto-number type. CreateEnvsetDB's TemplateTable has no
                ' TemplateID, so new databases receive it here.
                sql = "ALTER TABLE TemplateTable ADD COLUMN TemplateID COUNTER"
                db.Execute(sql)
            End If
            ' The empty Catch below hides failures. Version 38 is then not recorded, but later
            ' steps still record higher numbers.
            SetEnvsetVersion(db, 38)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Add new fields in templateTable
    ''' </summary>
    ''' <param name="db"></param>
    Private Sub ApplyEnvsetUpdateVersion39(db As DBOLE)
        ' Adds eleven optional columns to templateTable, each guarded by its own existence test,
        ' so the step can be run again after a partial failure. Errors are swallowed, as in step
        ' 38.
        Try
            Dim sql As String
            If Not db.DoesFieldExist("templateTable", "Zip_4") Then
                sql = "ALTER TABLE templateTable ADD zip_4 varchar(255)"
                db.Execute(sql)
            End If
            ' Add ELOT column
            If Not db.DoesFieldExist("templateTable", "ELOT") Then
                sql = "ALTER TABLE templateTable ADD ELOT varchar(10)"
                db.Execute(sql)
            End If
            ' Add Walk column
            If Not db.DoesFieldExist("templateTable", "WALK") Then
                sql = "ALTER TABLE templateTable ADD WALK varchar(10)"
                db.Execute(sql)
            End If
            ' Add WEIGHT column
            If Not db.DoesFieldExist("templateTable", "WEIGHT") Then
                sql = "ALTER TABLE templateTable ADD WEIGHT varchar(10)"
                db.Execute(sql)
            End If
            ' Add THICKNESS column
            If Not db.DoesFieldExist("templateTable", "THICKNESS") Then
                sql = "ALTER TABLE templateTable ADD THICKNESS varchar(10)"
                db.Execute(sql)
            End If
            ' Add Delivery_Point column
            If Not db.DoesFieldExist("templateTable", "Delivery_Point") Then
                sql = "ALTER TABLE templateTable ADD Delivery_Point varchar(255)"
                db.Execute(sql)
            End If
            ' Add Carrier_Route column
            If Not db.DoesFieldExist("templateTable", "Carrier_Route") Then
                sql = "ALTER TABLE templateTable ADD Carrier_Route varchar(255)"
                db.Execute(sql)
            End If
            ' Add Urbanization column
            If Not db.DoesFieldExist("templateTable", "Urbanization") Then
                sql = "ALTER TABLE templateTable ADD Urbanization varchar(255)"
                db.Execute(sql)
            End If
            ' Add OrigFirm_Name column
            If Not db.DoesFieldExist("templateTable", "OrigFirm_Name") Then
                sql = "ALTER TABLE templateTable ADD OrigFirm_Name varchar(255)"
                db.Execute(sql)
            End If
            ' Add Firm_Name column
            If Not db.DoesFieldExist("templateTable", "Firm_Name") Then
                sql = "ALTER TABLE templateTable ADD Firm_Name varchar(255)"
                db.Execute(sql)
            End If
            ' WhichCountry is varchar(50), not 10 or 255 like the other columns in this step.
            If Not db.DoesFieldExist("templateTable", "WhichCountry") Then
                sql = "ALTER TABLE templateTable ADD WhichCountry varchar(50)"
                db.Execute(sql)
            End If
            SetEnvsetVersion(db, 39)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure GenericTemplate exists, gives it CustomerOwnerID and a TemplateID shared by every
    ''' row of one template, and then moves rows off the old frm form names. Errors are swallowed
    ''' and version 40 is then not recorded.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion40(db As DBOLE)
        Try
            If Not db.DoesTableExist("GenericTemplate") Then
                ' When the table is created here, TemplateID is a COUNTER, so the numbering branch
                ' below finds the column and is skipped.
                db.Execute("CREATE TABLE GenericTemplate (TemplateID COUNTER, Templatename varchar(75), Formname varchar(75), Fieldname varchar(75), theValue MEMO, type INTEGER ) ")
            End If

            If Not db.DoesFieldExist("GenericTemplate", "CustomerOwnerID") Then
                Dim sql As String = "ALTER TABLE GenericTemplate ADD column CustomerOwnerID integer"
                db.Execute(sql)
            End If

            ' Added as integer NOT NULL and then filled, rather than as a counter, because all
            ' rows of one template must share one number.
            If Not db.DoesFieldExist("GenericTemplate", "TemplateID") Then
                Dim sql = "ALTER TABLE GenericTemplate ADD COLUMN TemplateID integer NOT NULL"
                db.Execute(sql)
                ' Fill TemplateID
                Dim index = 1
                ' Numbers each distinct (Formname, Templatename) pair from 1 in the order that
                ' GROUP BY returns them. Example: (FormLabelOptions, PRINT ALL),
                ' (FormLabelOptions, SAVE ALL) and (FormReportOptions, SAVE ALL) get 1, 2 and 3,
                ' and every row of a pair receives its number.
                Using ocmd As New OleDbCommand("SELECT Formname, Templatename FROM GenericTemplate GROUP BY Formname, Templatename", db.Connection)
                    Using dbread As OleDbDataReader = ocmd.ExecuteReader()
                        Do While dbread.Read()
                            ' The UPDATEs run on the same connection while this reader is still
                            ' open. The form and template names are bound as ? parameters in that
                            ' order; only the integer index is concatenated.
                            db.Execute("UPDATE GenericTemplate SET TemplateID=" & index & " WHERE Formname=? AND Templatename=?", FVS(dbread, "Formname"), FVS(dbread, "Templatename"))
                            index += 1
                        Loop
                    End Using
                End Using
            End If

            ' After these updates, no row keeps the frmLabelOptions or frmReportOptions form
            ' names. A row that update 28 already copied under the Form name is dropped instead.
            Dim sql2 = "DELETE FROM GenericTemplate WHERE Formname='frmLabelOptions' AND EXISTS (SELECT * FROM GenericTemplate AS g WHERE g.Formname='FormLabelOptions' AND g.Templatename=GenericTemplate.Templatename AND g.Fieldname=GenericTemplate.Fieldname)"
            db.Execute(sql2)
            ' The DELETE must come before this rename. Renaming first would turn the frm rows into
            ' duplicates of step 28's copies, and the EXISTS test could no longer tell them apart.
            sql2 = "UPDATE GenericTemplate SET Formname='FormLabelOptions' WHERE Formname='frmLabelOptions'"
            db.Execute(sql2)

            sql2 = "DELETE FROM GenericTemplate WHERE Formname='frmReportOptions' AND EXISTS (SELECT * FROM GenericTemplate AS g WHERE g.Formname='FormReportOptions' AND g.Templatename=GenericTemplate.Templatename AND g.Fieldname=GenericTemplate.Fieldname)"
            db.Execute(sql2)
            sql2 = "UPDATE GenericTemplate SET Formname='FormReportOptions' WHERE Formname='frmReportOptions'"
            db.Execute(sql2)

            SetEnvsetVersion(db, 40)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Marks the built-in preset names on their forms as type 1, then sets every other row to 0.
    ''' Example: a user template MY LABELS on FormLabelOptions becomes 0, while SAVE ALL on
    ''' FormReportOptions becomes 1.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion41(db As DBOLE)
        Try
            Dim sql = "UPDATE GenericTemplate set type = 1 WHERE Templatename in ('SAVE ALL STACKABLE','SAVE ALL','PRINT ALL STACKABLE','PRINT ALL','PRINT & SAVE ALL STACKABLE','PRINT & SAVE ALL','DO NOTHING') and Formname='FormLabelOptions'"
            db.Execute(sql)

            ' DO NOTHING is not in this list, so a DO NOTHING row under FormReportOptions is set
            ' to 0 by the next statement.
            sql = "UPDATE GenericTemplate set type = 1 WHERE Templatename in ('SAVE ALL','PRINT(x1) ALL','PRINT(x1) & SAVE ALL') and Formname='FormReportOptions'"
            db.Execute(sql)

            ' Under SQL null logic, type<>1 is not true for NULL, so rows with a NULL type keep
            ' NULL.
            sql = "UPDATE GenericTemplate set type = 0 WHERE type<>1"
            db.Execute(sql)

            SetEnvsetVersion(db, 41)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Adds the TemplateSyncDate column that SynchronizeEnvset reads. No existence test is made: if
    ''' the column already exists, the ALTER throws, the empty Catch hides it, and version 42 is not
    ''' recorded, although step 43 will then record 43.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion42(db As DBOLE)
        Try
            Dim sql = "ALTER TABLE Version ADD COLUMN TemplateSyncDate Date"
            db.Execute(sql)

            SetEnvsetVersion(db, 42)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Adds cpcExpireDate to wlcustomer without an existence test. If the column already exists,
    ''' the ALTER throws and the step records nothing, as in step 42.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion43(db As DBOLE)
        Try
            Dim sql = "ALTER TABLE wlcustomer ADD COLUMN cpcExpireDate varchar(30)"
            db.Execute(sql)

            SetEnvsetVersion(db, 43)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Converts wlseedrecords.groupId to integer only when GetColumnType reports it as
    ''' System.String. The layouts from steps 35 to 37 already declare it integer, so those tables
    ''' are left unchanged.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion44(db As DBOLE)
        Try
            If db.DoesTableExist("wlseedrecords") Then
                ' Equals compares ordinally against the .NET type name, so the exact text
                ' "System.String" is required.
                If db.GetColumnType("wlseedrecords", "groupId").Equals("System.String") Then
                    Dim sql = "ALTER TABLE wlseedrecords ALTER COLUMN groupid integer"
                    db.Execute(sql)
                End If
            End If
            ' 44 equals ENVSET_CURRENT_VERSION, so a database that reaches this point is skipped
            ' by later CheckForUpdates calls.
            SetEnvsetVersion(db, 44)

        Catch ex As Exception
        End Try

    End Sub


#Region "IDisposable Support"

    ''' <summary>
    ''' Has nothing to release, because the class keeps no open connection between calls. Placing an
    ''' Envset in a Using block therefore only ends that block.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

    End Sub
#End Region

End Class
