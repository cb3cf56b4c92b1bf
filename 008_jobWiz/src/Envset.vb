' Keeps a local Access settings database present and brings its schema up to date. The constructor
' makes sure the file exists, either by copying a sibling envset.mdb or by writing an embedded
' empty database and creating its base tables. CheckForUpdates reads the stored version, and
' ApplyEnvsetUpdates then runs each numbered step above it in ascending order; each step alters
' tables or rows and records its own number through SetEnvsetVersion. ValidateAndFix prunes empty
' type N mailing rows. The shared SynchronizeEnvset reads or stamps the template sync date, then
' hands off to the customer and template synchronizers. Connections are opened in Using blocks and
' passed down to the private steps, so no connection outlives a call.
Imports System.Data.OleDb
''' <summary>
''' Holds only the settings file path, and the per-version steps are private and reached only
''' through CheckForUpdates. Code that relies on later columns, such as Version.TemplateSyncDate,
''' needs CheckForUpdates to have run on the file first.
''' </summary>
Public Class Envset
    Implements IDisposable
    ''' <summary>
    ''' Path of the database this instance creates and upgrades. ValidateAndFix and the shared
    ''' SynchronizeEnvset open GetSettingsFile() instead, so they act on this same file only when
    ''' the two paths agree.
    ''' </summary>
    Private ReadOnly settingsPath As String
    ''' <summary>
    ''' Equals the highest step number in ApplyEnvsetUpdates. A new step needs a new block there and
    ''' this constant raised to its number; otherwise CheckForUpdates skips files already stored at
    ''' the old value.
    ''' </summary>
    Private Const ENVSET_CURRENT_VERSION As Int16 = 44
    ''' <summary>
    ''' An existing file is left untouched here, and only a missing one is seeded. Seeding tries the
    ''' sibling envset.mdb first and falls back to the embedded empty database when that leaves no
    ''' file. Schema upgrades are not applied by the constructor.
    ''' </summary>
    Public Sub New(settingsPath As String)
        Me.settingsPath = settingsPath
        If Not IO.File.Exists(settingsPath) Then
            ' CopyEnvset reports success by checking for the file afterwards, so CreateEnvsetDB
            ' runs only when no copy could be made.
            If (Not CopyEnvset(settingsPath)) Then
                CreateEnvsetDB()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the envset.mdb beside settingsPath onto settingsPath and returns whether settingsPath
    ''' now exists. When settingsPath already names that envset.mdb, the copy is skipped, because
    ''' source and target would be the same file.
    ''' </summary>
    Private Function CopyEnvset(settingsPath As String) As Boolean
        If settingsPath <> AddDirSep(StripFileName(settingsPath)) & "envset.mdb" Then
            If IO.File.Exists(AddDirSep(StripFileName(settingsPath)) & "envset.mdb") Then
                ' The constructor calls here only after File.Exists returned False for the target,
                ' so the non-overwriting Copy overload has no existing file to collide with.
                IO.File.Copy(AddDirSep(StripFileName(settingsPath)) & "envset.mdb", settingsPath)
            End If
        End If
        ' Returns False when there is no sibling envset.mdb or when the path is that file itself,
        ' which sends the constructor on to CreateEnvsetDB.
        Return IO.File.Exists(settingsPath)
    End Function

    ''' <summary>
    ''' Builds a new settings file from scratch: any file at the path is replaced by the EmptyMDB
    ''' resource bytes, then four base tables are created. No Version table is made here, so a later
    ''' CheckForUpdates finds none, records version 1 and runs every step. Most steps check for a
    ''' table or column before creating it, so the tables made here are not created a second time.
    ''' </summary>
    Private Sub CreateEnvsetDB()
        If IO.File.Exists(Me.settingsPath) Then
            IO.File.Delete(Me.settingsPath)
        End If
        ' The resource supplies an empty Access database file, which the OleDb connection below
        ' needs in order to open anything.
        IO.File.WriteAllBytes(Me.settingsPath, My.Resources.EmptyMDB)
        Try
            ' Opened read-write as an Access 2000 database with an empty password argument. Each
            ' table is created only when missing, so running this against a file that already
            ' holds some of them still completes the set.
            Using db As New DBOLE(Me.settingsPath, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' PublicationList goes through the shared helper, which reports its own failure
                ' and does not rethrow, so the remaining tables are still attempted.
                If Not db.DoesTableExist("PublicationList") Then
                    CreatePublicationListTable(db)
                End If
                If Not db.DoesTableExist("USPS_IMB_SERVICES_TABLE") Then
                    ' New files get this three-column form. Update 5 creates the table with
                    ' MAILER_ID alone, but only when it is absent, so a new file keeps all three
                    ' columns.
                    db.Execute("CREATE TABLE USPS_IMB_SERVICES_TABLE (MAILER_ID VARCHAR(9), ownerID INTEGER, CRID VARCHAR(15))")
                End If
                If Not db.DoesTableExist("TemplateTable") Then
                    ' This definition already includes OneFieldPCList, which update 26 adds to
                    ' older files. It lacks FirmCount and the columns from updates 38 and 39,
                    ' which arrive when CheckForUpdates runs.
                    db.Execute("CREATE TABLE TemplateTable (TemplateName text (255), firstName TEXT (255), LastName TEXT (255), [Language] TEXT (50), Address1 TEXT (255), Address2 TEXT (255), City TEXT (50), Province TEXT (50), PostalCode TEXT (50), Country TEXT (50), BagBun TEXT (50), DMC TEXT (50), OneFieldCityProvPC TEXT (50), OneFieldCityProv TEXT (10), FilesCharacterSet TEXT (10), RemoveHeader TEXT (50), Name1 TEXT (255), Name2 TEXT (255), Name3 TEXT (255), isMergedName TEXT (10), isMergedAddress TEXT (10), fieldMapNum Long, Name2Merge TEXT (10), Name3Merge TEXT (10), add2Merge TEXT (10), English TEXT(40), French TEXT(40), OneFieldPCList TEXT (50) ) ")
                End If
                If Not db.DoesTableExist("GenericTemplate") Then
                    ' Created with its type column but without CustomerOwnerID or TemplateID;
                    ' update 40 adds both and numbers the templates.
                    db.Execute("CREATE TABLE GenericTemplate (Templatename text (75), Formname text (75), Fieldname text (75), theValue MEMO, type INTEGER ) ")
                End If
            End Using

        Catch ex As Exception
            ' Err is filled by the Catch, so the box shows the legacy error number and text before
            ' GenericException reports the same exception under its code.
            MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.OkOnly, "iAddress™")
            ' Not rethrown, so the constructor completes even when table creation fails, leaving a
            ' file that may lack some base tables.
            GenericException(ex, "IADD:2211", Lt("Customer Information tables failed To be created properly."))
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for synchronizing with the server. A sync date still equal to New DateTime(0)
    ''' marks a file that has never synced: the date is stamped with the current time and the sync
    ''' runs with SyncLocalToServer True, while any other stored date gives False. If Version holds
    ''' no row, the read leaves the sentinel and the UPDATE touches nothing, so every call keeps
    ''' passing True.
    ''' </summary>
    Public Shared Sub SynchronizeEnvset()

        ' Zero ticks is the not-yet-synced sentinel compared below.
        Dim templateSyncDate As DateTime = New DateTime(0)
        ' Requires the Version.TemplateSyncDate column added by update 42. There is no Try here,
        ' so a missing column or file raises to the caller.
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
            Using cmd As New OleDbCommand("SELECT TemplateSyncDate FROM Version", db.connection)
                Using rs As OleDbDataReader = cmd.ExecuteReader()
                    ' Only the first row is read; SetEnvsetVersion keeps Version to a single row
                    ' by updating it in place.
                    If rs.Read Then
                        templateSyncDate = FVDate(rs, "TemplateSyncDate")
                    End If
                End Using
            End Using
            ' The date is stamped before the sync runs, so the next call sees a real date and
            ' passes False even if this sync fails partway.
            If (New DateTime(0) = templateSyncDate) Then
                Using cmd As New OleDbCommand("UPDATE Version SET TemplateSyncDate=@value", db.connection)
                    ' OleDb binds parameters by position, so the named parameter fills the
                    ' statement's single marker.
                    cmd.Parameters.Add("@value", OleDbType.Date).Value = DateTime.Now
                    cmd.ExecuteNonQuery()
                End Using

            End If
        End Using
        ' The flag comes from the value read before the stamp, so this first-time call still
        ' passes True.
        SynchronizeEnvset((New DateTime(0) = templateSyncDate))

    End Sub
    ''' <summary>
    ''' Customer synchronization runs before template synchronization, and SyncLocalToServer affects
    ''' only the template pass.
    ''' </summary>
    Public Shared Sub SynchronizeEnvset(SyncLocalToServer As Boolean)
        Dim cust As New Customer
        Dim templates As New Template

        cust.SynchronizeEnvset()
        templates.SynchronizeTemplates(SyncLocalToServer)
    End Sub
    ''' <summary>
    ''' Brings the file at settingsPath up to ENVSET_CURRENT_VERSION. A file stored at 30, for
    ''' example, is below 44, so steps 34 through 44 run; a file at 44 or above is left as it is.
    ''' Every error, including a failure to open the file, goes to GenericException rather than to
    ''' the caller.
    ''' </summary>
    Public Sub CheckForUpdates()
        Try
            ' The missing-file message does not stop the method. The open below is still
            ' attempted, and any exception it raises is handled by the Catch.
            If Not IO.File.Exists(Me.settingsPath) Then
                MsgBox("Settings file does Not exits. =" & Me.settingsPath, MsgBoxStyle.OkOnly, "iAddress™")
            End If
            Using db As New DBOLE(Me.settingsPath, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' On files without a Version table, GetEnvsetVersion creates it and stores 1 as a
                ' side effect before returning.
                Dim envSetVersion As Int16 = GetEnvsetVersion(db)
                If envSetVersion < ENVSET_CURRENT_VERSION Then
                    ' Receives the open connection, so every step in the chain works within this
                    ' one Using block.
                    ApplyEnvsetUpdates(db, envSetVersion)
                End If

            End Using
        Catch ex As Exception
            GenericException(ex, "IADD 2249")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes type N rows of wlcustomerlistmailinginfo whose value holds nothing but hyphens and
    ''' whitespace. For example "--" becomes an empty string and "- -" becomes a single space, so
    ''' both rows go, while "12-34" becomes "1234" and stays. Matching ids are gathered while
    ''' reading and removed afterwards in one statement.
    ''' </summary>
    Public Sub ValidateAndFix()
        ' A HashSet, so an id read more than once appears a single time in the IN list.
        Dim idsToDelete As New HashSet(Of String)()
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
            ' Only type N rows are examined; rows of other types are never checked or deleted.
            Dim sql As String = "Select id, Type, value FROM wlcustomerlistmailinginfo WHERE type='N'"
            Using cmd As New OleDbCommand(sql, db.connection)
                ' The reader is disposed before the DELETE runs, so the delete never overlaps an
                ' open reader on the same connection.
                Using rs As OleDbDataReader = cmd.ExecuteReader()
                    While rs.Read()
                        ' Only hyphens are stripped before the test, so IsNullOrWhiteSpace judges
                        ' whatever remains, spaces included.
                        Dim value As String = FVS(rs, "value").Replace("-", String.Empty)
                        If (String.IsNullOrWhiteSpace(value)) Then
                            idsToDelete.Add(FVS(rs, "id"))
                        End If
                    End While
                End Using
            End Using
            ' Skipped when nothing matched, since an empty IN () list is not valid SQL.
            If idsToDelete.Count > 0 Then
                ' The ids are joined with commas and placed without quotes, so they are read as
                ' numbers, matching the long id column from update 35.
                sql = "DELETE FROM wlcustomerlistmailinginfo WHERE id IN (" & String.Join(",", idsToDelete) & ")"
                db.Execute(sql)
            End If
        End Using


    End Sub

    ''' <summary>
    ''' Returns the stored version and treats three cases as 1: no Version table (which is then
    ''' created holding 1), a Version table with no rows, and any error while reading. A Null
    ''' version counts as an error, because Convert.ToInt16 cannot convert DBNull.
    ''' </summary>
    Private Function GetEnvsetVersion(db As DBOLE) As Int16
        Try
            If Not db.DoesTableExist("Version") Then
                'Original version of the jobwiz envset.mdb did not have a Version table or version info
                SetEnvsetVersion(db, 1)
                Return 1
            End If

            Dim dt As DataTable = db.GetDataTable("SELECT Version FROM Version")
            If dt.Rows.Count > 0 Then
                ' A stored value outside the Int16 range raises OverflowException, which the Catch
                ' also turns into 1.
                Return Convert.ToInt16(dt.Rows(0)("Version"))
            End If

        Catch ex As Exception
            GenericException(ex, "iAdd:", "Unable to get settings file version", "Settings File")
        End Try
        'Return original version that had no version in the file
        Return 1
    End Function

    ''' <summary>
    ''' Failures are reported through GenericException and not rethrown, so CreateEnvsetDB and
    ''' update 11 carry on whether or not the table was made.
    ''' </summary>
    Private Sub CreatePublicationListTable(ByRef db As DBOLE)
        Try
            ' PubID is an AutoNumber, so rows inserted later get their key from the database.
            db.Execute("CREATE TABLE PublicationList (PubID AUTOINCREMENT , CustomerID INTEGER, PublicationTitle TEXT (100), PublicationOwner TEXT (255), PublicationNumber TEXT (25), IssueFrequency TEXT (100) ) ")
        Catch ex As Exception
            GenericException(ex, "IADD:2045-1", Lt("Unable to create Publication table"))
        End Try
    End Sub

    ''' <summary>
    ''' Writes ver as the file's single version row, creating the Version table with one number
    ''' column when it is absent. With no Catch, an exception goes to the calling step, whose own
    ''' handler decides whether it is reported, swallowed or passed up. Example: with no Version
    ''' table, ver 1 creates the table, the UPDATE changes 0 rows, and one row holding 1 is
    ''' inserted; a later call with 11 changes that row and inserts nothing.
    ''' </summary>
    Private Sub SetEnvsetVersion(db As DBOLE, ver As Int16)
        Try
            Using cmd As New OleDbCommand
                cmd.Connection = db.connection
                If Not db.DoesTableExist("Version") Then
                    ' The table holds only Version at first; update 42 adds TemplateSyncDate to
                    ' it.
                    cmd.CommandText = "CREATE TABLE Version (Version number)"
                    cmd.ExecuteNonQuery()
                End If

                ' Updating the existing row in place keeps TemplateSyncDate once update 42 has
                ' added that column; a row is inserted only when Version has none.
                If db.Execute("UPDATE Version SET Version=?", ver) = 0 Then
                    ' ver is an Int16, so concatenating it puts only digits into the statement.
                    cmd.CommandText = "INSERT INTO Version (Version) VALUES (" & ver & ")"
                    cmd.ExecuteNonQuery()
                End If

            End Using
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs, in ascending order, each step whose number is above envsetVersion. The order matters
    ''' because later steps build on earlier ones; for example, 28 and 41 read or set the type
    ''' column that 8 adds. Return values are not checked, so a failed step does not stop the later
    ''' ones, and the stored version ends at the last step that reached SetEnvsetVersion. An
    ''' exception escaping a step, as step 37 allows, ends the sequence and reaches CheckForUpdates.
    ''' </summary>
    Private Sub ApplyEnvsetUpdates(db As DBOLE, envsetVersion As Int16)

        ' A file just made by CreateEnvsetDB arrives here with 1 from GetEnvsetVersion, so all 21
        ' steps run against it.
        If envsetVersion < 2 Then
            ApplyEnvsetUpdateVersion2(db)
        End If

        If envsetVersion < 5 Then
            ApplyEnvsetUpdateVersion5(db)
        End If

        If (envsetVersion < 8) Then
            ApplyEnvsetUpdateVersion8(db)
        End If

        If (envsetVersion < 9) Then
            ApplyEnvsetUpdateVersion9(db)
        End If

        If (envsetVersion < 11) Then
            ApplyEnvsetUpdateVersion11(db)
        End If

        If (envsetVersion < 16) Then
            ApplyEnvsetUpdateVersion16(db)
        End If

        If (envsetVersion < 18) Then
            ApplyEnvsetUpdateVersion18(db)
        End If

        If (envsetVersion < 25) Then
            ApplyEnvsetUpdateVersion25(db)
        End If
        If (envsetVersion < 26) Then
            ApplyEnvsetUpdateVersion26(db)
        End If
        If (envsetVersion < 28) Then
            ApplyEnvsetUpdateVersion28(db)
        End If

        If (envsetVersion < 34) Then
            ApplyEnvsetUpdateVersion34(db)
        End If
        If (envsetVersion < 35) Then
            ApplyEnvsetUpdateVersion35(db)
        End If
        If (envsetVersion < 36) Then
            ApplyEnvsetUpdateVersion36(db)
        End If
        If (envsetVersion < 37) Then
            ApplyEnvsetUpdateVersion37(db)
        End If
        If (envsetVersion < 38) Then
            ApplyEnvsetUpdateVersion38(db)
        End If
        If (envsetVersion < 39) Then
            ApplyEnvsetUpdateVersion39(db)
        End If
        If (envsetVersion < 40) Then
            ApplyEnvsetUpdateVersion40(db)
        End If
        If (envsetVersion < 41) Then
            ApplyEnvsetUpdateVersion41(db)
        End If
        If (envsetVersion < 42) Then
            ApplyEnvsetUpdateVersion42(db)
        End If
        If (envsetVersion < 43) Then
            ApplyEnvsetUpdateVersion43(db)
        End If
        ' Step 44 is the only step that writes ENVSET_CURRENT_VERSION, so a file reaches the
        ' current version only when this last step succeeds.
        If (envsetVersion < 44) Then
            ApplyEnvsetUpdateVersion44(db)
        End If
    End Sub

    ''' <summary>
    ''' Adds PublicationList to files that predate it. Returns True even when
    ''' CreatePublicationListTable reports a failure, because that helper does not rethrow. False
    ''' comes only from DoesTableExist or SetEnvsetVersion throwing.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion11(db As DBOLE) As Boolean
        Try

            'Create the publication list table
            If Not db.DoesTableExist("PublicationList") Then
                CreatePublicationListTable(db)
            End If
            SetEnvsetVersion(db, 11)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one GenericTemplate INSERT, wrapping the four text values in single quotes exactly as
    ''' given and adding the type as a bare number. Text that may contain an apostrophe has to pass
    ''' through SQLDoubleQuote before it reaches here, as update 9 does. The literal names in
    ''' updates 2 and 8 contain none.
    ''' </summary>
    Private Function GetTemplateInsertSQL(templateName As String, formName As String, fieldname As String, theValue As String, templateType As Int16) As String
        Return "INSERT INTO GenericTemplate (templateName, FormName, FieldName, theValue, type) VALUES ('" & templateName & "','" & formName & "','" & fieldname & "','" & theValue & "'," & templateType & ");"
    End Function
    ''' <summary>
    ''' Seeds the built-in type 1 templates for FormReportOptions and FormLabelOptions. Each
    ''' template is deleted by name and form, then reinserted field by field, so running the step
    ''' again replaces its rows rather than duplicating them. If GenericTemplate has no type column
    ''' yet, the first INSERT fails, the Catch returns False and version 2 is not written; update 8
    ''' later adds the column and seeds the same set.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion2(db As DBOLE) As Boolean

        Try


            Dim templateName As String
            ' Type 1 marks these rows as built-in; update 41 later forces the same names to 1 and
            ' sets all other typed rows to 0.
            Dim templateType As Int16 = 1

            ' Only this name passes through Le, while the others are literal. The same Le value is
            ' used in both the DELETE and the INSERT, so they address the same rows.
            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            ' An empty field and value give the template one row, so it exists and can be chosen
            ' while setting nothing.
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "", "", templateType))


            templateName = "PRINT(x1) ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")

            ' Each report index from 0 to 5 gets a print flag Y and a copies value of 1. They are
            ' inserted in the order 1, 4, 2, 0, 5, 3, which has no effect on the stored rows.
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", templateType))
            ' The default printer and tray flags finish the print template; the save template
            ' below takes the default path flag instead.
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", templateType))


            templateName = "SAVE ALL"

            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", templateType))


            ' This template combines the two above and carries all three default flags.
            templateName = "PRINT(x1) & SAVE ALL"

            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", templateType))

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", templateType))

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", templateType))

            'LABEL PREFS 
            templateName = Le("DO NOTHING")
            ' The label templates repeat the pattern for FormLabelOptions. Deletes are scoped to
            ' this form, so same-named report templates such as SAVE ALL are untouched.
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "", "", templateType))

            templateName = "PRINT ALL"

            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            ' Label print templates cover bundle, container and pallet.
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))


            templateName = "SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))


            templateName = "PRINT & SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))


            ' The STACKABLE variants add stackable flags for bundle and container only; pallet has
            ' none.
            templateName = "PRINT ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))

            templateName = "SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))

            templateName = "PRINT & SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))



            ' Reached only when every statement above succeeded; any failure skips it and returns
            ' False.
            SetEnvsetVersion(db, 2)
            Return True
        Catch ex As Exception
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Creates the IMB services table with MAILER_ID alone when it is absent. Files made by
    ''' CreateEnvsetDB already have it with ownerID and CRID, so for them this step only writes the
    ''' version.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion5(db As DBOLE) As Boolean
        Try

            If Not db.DoesTableExist("USPS_IMB_SERVICES_TABLE") Then
                Dim sql As String = "CREATE TABLE USPS_IMB_SERVICES_TABLE (MAILER_ID varchar(9))"
                db.Execute(sql)
            End If

            SetEnvsetVersion(db, 5)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Adds the type column when missing, then reseeds the same built-in templates as update 2.
    ''' Files where update 2 failed for lack of that column therefore receive the templates here.
    ''' success stays True unless an exception occurs, so True means SetEnvsetVersion was reached.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion8(db As DBOLE) As Boolean
        Dim success As Boolean = True
        Try
            ' Checked first because ALTER TABLE ADD COLUMN raises an error when the column already
            ' exists, which would abort the reseeding below.
            If Not (db.DoesFieldExist("GenericTemplate", "Type")) Then
                db.Execute("ALTER TABLE GenericTemplate ADD COLUMN type INTEGER NOT NULL;")
            End If

            Dim templateName As String

            Dim templateType As Int16 = 1
            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "", "", templateType))

            templateName = "PRINT(x1) ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", templateType))


            templateName = "SAVE ALL"

            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", templateType))


            templateName = "PRINT(x1) & SAVE ALL"

            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormReportOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.1", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.4", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.2", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.0", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.5", "1", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportPrint.3", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "txtReportCopies.3", "1", templateType))

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.1", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.4", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.2", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.0", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.5", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkReportSave.3", "Y", templateType))

            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkTrayDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormReportOptions", "chkPathDefault", "Y", templateType))

            'LABEL PREFS 
            templateName = Le("DO NOTHING")
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "", "", templateType))

            templateName = "PRINT ALL"

            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))

            templateName = "SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))

            templateName = "PRINT & SAVE ALL"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))


            templateName = "PRINT ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))

            templateName = "SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))

            templateName = "PRINT & SAVE ALL STACKABLE"
            db.Execute("DELETE FROM GenericTemplate WHERE templatename = '" & templateName & "' and formname='FormLabelOptions';")

            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundlePrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletPrint", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPalletSave", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkBundleStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkContainerStackable", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPrinterDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkTrayDefault", "Y", templateType))
            db.Execute(GetTemplateInsertSQL(templateName, "FormLabelOptions", "chkPathDefault", "Y", templateType))


            ' Written only after all the deletes and inserts above have succeeded.
            SetEnvsetVersion(db, 8)
        Catch ex As Exception
            success = False
        End Try
        Return success
    End Function
    ''' <summary>
    ''' Copies every template saved under JWiz_frmSortation2009 to JWiz_frmSortation2011, one whole
    ''' template at a time. Rows come sorted by TemplateName, so each template's rows are
    ''' consecutive and the existence check runs once per change of name. Example: template A has
    ''' three rows and template B has two, and B already has 2011 rows; two count queries run, A's
    ''' three rows are inserted and B's are skipped.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion9(db As DBOLE) As Boolean
        'Change the envset file for job sortation template to meet the new requirements. 
        Try
            Dim dt As DataTable = db.GetDataTable("SELECT * from GenericTemplate WHERE FormName='JWiz_frmSortation2009' ORDER BY TemplateName ASC")
            Dim sql As String
            Dim prevTemplateName As String = ""
            Dim bSkip As Boolean
            For Each rs As DataRow In dt.Rows
                ' The first row is compared with the empty starting name. A template whose name
                ' reads as an empty string therefore skips the count check and keeps bSkip's
                ' initial False.
                If Not rs("TemplateName").ToString.Equals(prevTemplateName) Then
                    bSkip = False
                    prevTemplateName = rs("TemplateName").ToString()
                    sql = "SELECT COUNT(*) AS CC FROM GenericTemplate WHERE FormName='JWiz_frmSortation2011' AND TemplateName='" & SQLDoubleQuote(prevTemplateName) & "'"
                    Dim dt2 As DataTable = db.GetDataTable(sql)
                    ' A template with any row already under the 2011 form is skipped whole, so
                    ' running the step again does not duplicate it or merge partial sets.
                    If Convert.ToInt32(dt2.Rows(0)("CC")) > 0 Then
                        bSkip = True
                    End If
                End If
                If Not bSkip Then
                    ' Name, field and value are quote-doubled because GetTemplateInsertSQL places
                    ' them between single quotes. An empty type becomes 0.
                    sql = GetTemplateInsertSQL(SQLDoubleQuote(rs("TemplateName").ToString), "JWiz_frmSortation2011",
                        SQLDoubleQuote(rs("FieldName").ToString), SQLDoubleQuote(rs("theValue").ToString),
                        If(rs("Type").ToString = "", 0S, Convert.ToInt16(rs("Type").ToString)))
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
    ''' Adds FirmCount to TemplateTable when missing. A failure here is reported through
    ''' GenericException before the step returns False.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion16(db As DBOLE) As Boolean
        Try
            'add the FirmCount in the templateTable
            If Not db.DoesFieldExist("templateTable", "FirmCount") Then
                Dim sql As String = "ALTER TABLE templateTable ADD FirmCount varchar(255)"
                db.Execute(sql)
            End If
            SetEnvsetVersion(db, 16)
            Return True
        Catch ex As Exception
            GenericException(ex, Le("IADD:2340"))
            Return False
        End Try

    End Function
    Private Function ApplyEnvsetUpdateVersion18(db As DBOLE) As Boolean
        Try
            ' Renames only rows set to Y in the 2011 sortation form; optAddLcp rows with any other
            ' value keep the old field name.
            Dim sql As String = "update generictemplate Set fieldname='optAdMailSpecialHandling' where formname='JWiz_frmSortation2011' and fieldname='optAddLcp' and theValue='Y'"
            db.Execute(sql)
            SetEnvsetVersion(db, 18)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Changes five name columns of TemplateTable to varchar(255), skipping any that do not exist.
    ''' Columns altered before a failure keep their new type, but version 25 is written only when
    ''' all of them succeed.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion25(db As DBOLE) As Boolean
        Try
            Dim sql As String
            If (db.DoesFieldExist("TemplateTable", "firstName")) Then
                sql = "ALTER TABLE TemplateTable Alter column firstName varchar(255)"
                db.Execute(sql)
            End If
            If (db.DoesFieldExist("TemplateTable", "LastName")) Then
                sql = "ALTER TABLE TemplateTable Alter column LastName varchar(255)"
                db.Execute(sql)
            End If
            If (db.DoesFieldExist("TemplateTable", "Name1")) Then
                sql = "ALTER TABLE TemplateTable Alter column Name1 varchar(255)"
                db.Execute(sql)
            End If
            If (db.DoesFieldExist("TemplateTable", "Name2")) Then
                sql = "ALTER TABLE TemplateTable Alter column Name2 varchar(255)"
                db.Execute(sql)
            End If
            If (db.DoesFieldExist("TemplateTable", "Name3")) Then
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
    ''' Files built by CreateEnvsetDB already have OneFieldPCList, so for them this step only writes
    ''' the version.
    ''' </summary>
    Private Function ApplyEnvsetUpdateVersion26(db As DBOLE) As Boolean
        Try
            'add the OneFieldPCList in the templateTable
            If Not db.DoesFieldExist("TemplateTable", "OneFieldPCList") Then
                Dim sql As String = "ALTER TABLE TemplateTable ADD column OneFieldPCList text(50)"
                db.Execute(sql)
            End If
            SetEnvsetVersion(db, 26)
        Catch ex As Exception
            ' Only a thrown exception gives False; every path that completes the Try falls through
            ' to the True below.
            Return False
        End Try
        Return True
    End Function
    Private Function ApplyEnvsetUpdateVersion28(db As DBOLE) As Boolean
        Try
            Dim sql As String
            ' The rows are loaded into a DataTable first, so rows inserted by this loop are not
            ' read back. The frm-named rows are left in place; update 40 later drops them.
            Dim Dt As DataTable = db.GetDataTable("Select templatename, Formname, Fieldname, theValue, type FROM GenericTemplate")
            Dim Max As Int32 = Dt.Rows.Count
            Dim FormName As String
            For i As Int32 = 0 To Max - 1
                FormName = Dt.Rows(i)("Formname").ToString
                ' Only these two old form names are copied; rows of every other form are read but
                ' ignored.
                If (FormName = "frmReportOptions") Then
                    ' The three text values are passed as parameters in the order of the ?
                    ' markers, so quotes in them need no doubling. The type is inlined as its
                    ' text.
                    sql = "INSERT INTO GenericTemplate (templatename, Formname, Fieldname, theValue, type) VALUES (?, 'FormReportOptions', ?, ?, " & Dt.Rows(i)("type").ToString & ")"
                    db.Execute(sql, Dt.Rows(i)("templateName").ToString, Dt.Rows(i)("Fieldname").ToString, Dt.Rows(i)("theValue").ToString)
                ElseIf (FormName = "frmLabelOptions") Then
                    sql = "INSERT INTO GenericTemplate (templatename, Formname, Fieldname, theValue, type) VALUES (?, 'FormLabelOptions', ?, ?, " & Dt.Rows(i)("type").ToString & ")"
                    db.Execute(sql, Dt.Rows(i)("templateName").ToString, Dt.Rows(i)("Fieldname").ToString, Dt.Rows(i)("theValue").ToString)
                End If
            Next
            SetEnvsetVersion(db, 28)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds a GenericTemplate index on formName and templateName when none named TemplateIndex is
    ''' found. A failure is reported, and this step then writes no version.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion34(db As DBOLE)
        Try

            'add the TemplateIndex for generictemplate table
            If Not db.DoesIndexExist("GenericTemplate", "TemplateIndex") Then
                db.CreateIndex("GenericTemplate", "formName", "templateName", False)
            End If

            SetEnvsetVersion(db, 34)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2339"))
        End Try

    End Sub
    ''' <summary>
    ''' Creates the four customer and seed tables, each only when absent. Identifiers are wrapped in
    ''' backquotes or brackets so that names such as value are read as columns.
    ''' wlcustomerlistmailinginfo is the table that ValidateAndFix later cleans.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion35(db As DBOLE)
        Try
            'add the new tables
            Dim sql As String
            If Not db.DoesTableExist("wlcustomer") Then
                sql = "CREATE TABLE wlcustomer (wlcustomerid long, xcustomerid long, type text(1), customername varchar(50),`contactname` varchar(50), `address` varchar(50), `city` varchar(50), `prov` varchar(50), `pc` varchar(50), `country` varchar(50),`telephonenum` varchar(50), `email` varchar(255), `taxrate` Single,  `officeofdeposit` varchar(50), `officepc` varchar(10),`officesitenumber` varchar(10),`tousid` varchar(50), `UpdateDate` varchar(30))"
                db.Execute(sql)
            End If
            If Not db.DoesTableExist("wlcustomerlistmailinginfo") Then
                sql = "CREATE TABLE wlcustomerlistmailinginfo (id long, wlcustomerid long, type text(1), [value] varchar(32), pubtitle varchar(255), issuefrequency varchar(100),  UpdateDate varchar(30))"
                db.Execute(sql)
            End If
            If Not db.DoesTableExist("wlseedrecords") Then
                ' id is an AutoNumber here, while wlcustomer and wlseedgroup use plain long keys
                ' that the database does not fill.
                sql = "CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)"
                db.Execute(sql)
            End If
            If Not db.DoesTableExist("wlseedgroup") Then
                sql = "CREATE TABLE `wlseedgroup` (  `seedGroupId` Long,  `groupName` varchar(100),  `CustomerSerial` varchar(64))"
                db.Execute(sql)
            End If
            ' Written only after all four checks and any creations have succeeded.
            SetEnvsetVersion(db, 35)
        Catch ex As Exception
            GenericException(ex, "IADD:2235")
        End Try

    End Sub

    ''' <summary>
    ''' For each of the four tables from update 35 that exists, reads its column names and, when any
    ''' expected column is missing, drops and recreates the table empty, discarding its rows. If
    ''' reading the names throws, dropTable stays False and the table is kept as it is. A table that
    ''' does not exist is not created by this step.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion36(db As DBOLE)
        'Normalize Customer tables.
        Try
            Dim sql As String
            Dim dropTable As Boolean
            If db.DoesTableExist("wlcustomer") Then
                dropTable = False
                Try
                    Dim cols As String() = db.GetTableColumnNames("wlcustomer")
                    ' Contains on a String array compares ordinally, so each name's case must
                    ' match what GetTableColumnNames returns. telephonenum is created but not
                    ' checked, so its absence alone does not trigger a rebuild.
                    If Not cols.Contains("wlcustomerid") _
                    Or Not cols.Contains("xcustomerid") _
                    Or Not cols.Contains("type") _
                    Or Not cols.Contains("customername") _
                    Or Not cols.Contains("contactname") _
                    Or Not cols.Contains("address") _
                    Or Not cols.Contains("city") _
                    Or Not cols.Contains("prov") _
                    Or Not cols.Contains("pc") _
                    Or Not cols.Contains("country") _
                    Or Not cols.Contains("email") _
                    Or Not cols.Contains("taxrate") _
                    Or Not cols.Contains("officeofdeposit") _
                    Or Not cols.Contains("officepc") _
                    Or Not cols.Contains("officesitenumber") _
                    Or Not cols.Contains("tousid") _
                    Or Not cols.Contains("UpdateDate") Then
                        dropTable = True
                    End If

                Catch ex As Exception
                End Try
                ' The rebuild uses the same definition as update 35, so a recreated table has
                ' every checked column.
                If dropTable Then
                    sql = "DROP TABLE wlcustomer"
                    db.Execute(sql)
                    sql = "CREATE TABLE wlcustomer (wlcustomerid long, xcustomerid long, type text(1), customername varchar(50),`contactname` varchar(50), `address` varchar(50), `city` varchar(50), `prov` varchar(50), `pc` varchar(50), `country` varchar(50),`telephonenum` varchar(50), `email` varchar(255), `taxrate` Single,  `officeofdeposit` varchar(50), `officepc` varchar(10),`officesitenumber` varchar(10),`tousid` varchar(50), `UpdateDate` varchar(30))"
                    db.Execute(sql)
                End If
            End If
            If db.DoesTableExist("wlcustomerlistmailinginfo") Then
                ' Reset for each table, so a rebuild decided for one table never carries over to
                ' the next.
                dropTable = False
                Try
                    Dim cols As String() = db.GetTableColumnNames("wlcustomerlistmailinginfo")
                    If Not cols.Contains("id") _
                    Or Not cols.Contains("wlcustomerid") _
                    Or Not cols.Contains("type") _
                    Or Not cols.Contains("value") _
                    Or Not cols.Contains("pubtitle") _
                    Or Not cols.Contains("issuefrequency") _
                    Or Not cols.Contains("UpdateDate") Then
                        dropTable = True

                    End If
                Catch ex As Exception
                End Try
                If dropTable Then
                    sql = "DROP TABLE wlcustomerlistmailinginfo"
                    db.Execute(sql)
                    sql = "CREATE TABLE wlcustomerlistmailinginfo (id long, wlcustomerid long, type text(1), [value] varchar(32), pubtitle varchar(255), issuefrequency varchar(100),  UpdateDate varchar(30))"
                    db.Execute(sql)
                End If
            End If
            If db.DoesTableExist("wlseedrecords") Then
                dropTable = False

                Try
                    Dim cols As String() = db.GetTableColumnNames("wlseedrecords")
                    If Not cols.Contains("id") _
                    Or Not cols.Contains("firstName") _
                    Or Not cols.Contains("lastName") _
                    Or Not cols.Contains("companyName") _
                    Or Not cols.Contains("address1") _
                    Or Not cols.Contains("address2") _
                    Or Not cols.Contains("city") _
                    Or Not cols.Contains("province") _
                    Or Not cols.Contains("postalZip") _
                    Or Not cols.Contains("name1") _
                    Or Not cols.Contains("name2") _
                    Or Not cols.Contains("name3") _
                    Or Not cols.Contains("CustomerSerial") _
                    Or Not cols.Contains("groupId") Then
                        dropTable = True

                    End If
                Catch ex As Exception
                End Try
                If dropTable Then
                    sql = "DROP TABLE wlseedrecords"
                    db.Execute(sql)
                    sql = "CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)"
                    db.Execute(sql)
                End If

            End If
            If db.DoesTableExist("wlseedgroup") Then
                dropTable = False
                Try
                    Dim cols As String() = db.GetTableColumnNames("wlseedgroup")
                    If Not cols.Contains("seedGroupId") _
                        Or Not cols.Contains("groupName") _
                        Or Not cols.Contains("CustomerSerial") Then
                        dropTable = True
                    End If
                Catch ex As Exception
                End Try
                If dropTable Then
                    sql = "DROP TABLE wlseedgroup"
                    db.Execute(sql)
                    sql = "CREATE TABLE `wlseedgroup` (  `seedGroupId` Long,  `groupName` varchar(100),  `CustomerSerial` varchar(64))"
                    db.Execute(sql)
                End If
            End If
            ' Written even when tables were rebuilt; rows removed by DROP TABLE are not restored.
            SetEnvsetVersion(db, 36)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2239"))
        End Try
    End Sub
    ''' <summary>
    ''' Drops and recreates wlseedrecords whenever it exists, so every seed record is removed
    ''' regardless of its columns. With Try and Finally but no Catch, an error leaves the method and
    ''' ends ApplyEnvsetUpdates at CheckForUpdates, so steps 38 to 44 do not run in that call.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion37(db As DBOLE)
        Try
            If db.DoesTableExist("wlseedrecords") Then
                db.Execute("DROP TABLE wlseedrecords")
                db.Execute("CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)")
            End If
            SetEnvsetVersion(db, 37)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Adds CustomerOwnerID and TemplateID to TemplateTable when missing. Any error is swallowed
    ''' without a report, and this step then writes no version.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion38(db As DBOLE)
        'Added the owner ID for Templates
        Try
            If db.DoesFieldExist("TemplateTable", "CustomerOwnerID") = False Then
                Dim sql As String = "ALTER TABLE TemplateTable ADD column CustomerOwnerID integer"
                db.Execute(sql)
            End If
            'Adding the AutoIncrement template ID
            If db.DoesFieldExist("TemplateTable", "TemplateID") = False Then
                ' COUNTER makes TemplateID an AutoNumber column, so its values are assigned by the
                ' database rather than by the code.
                Dim sql As String = "ALTER TABLE TemplateTable ADD COLUMN TemplateID COUNTER"
                db.Execute(sql)
            End If

            SetEnvsetVersion(db, 38)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds eleven TemplateTable columns one by one, each only when missing, so a file that already
    ''' has some of them does not fail on those. Errors are swallowed, and version 39 is written
    ''' only after all eleven checks and additions succeed.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion39(db As DBOLE)
        Try
            If db.DoesFieldExist("templateTable", "Zip_4") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD zip_4 varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "ELOT") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD ELOT varchar(10)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "WALK") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD WALK varchar(10)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "WEIGHT") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD WEIGHT varchar(10)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "THICKNESS") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD THICKNESS varchar(10)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "Delivery_Point") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD Delivery_Point varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "Carrier_Route") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD Carrier_Route varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "Urbanization") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD Urbanization varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "OrigFirm_Name") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD OrigFirm_Name varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "Firm_Name") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD Firm_Name varchar(255)"
                db.Execute(sql)
            End If
            If db.DoesFieldExist("templateTable", "WhichCountry") = False Then
                Dim sql As String = "ALTER TABLE templateTable ADD WhichCountry varchar(50)"
                db.Execute(sql)
            End If

            SetEnvsetVersion(db, 39)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates GenericTemplate if absent, adds owner and template IDs, then drops the rows under
    ''' frmLabelOptions and frmReportOptions that update 28 copied to the Form names and moves the
    ''' rest there.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion40(db As DBOLE)
        Try
            ' Created here with TemplateID as an AutoNumber, so the numbering block below is
            ' skipped for a table made at this point.
            If Not db.DoesTableExist("GenericTemplate") Then
                db.Execute("CREATE TABLE GenericTemplate (TemplateID COUNTER, Templatename varchar(75), Formname varchar(75), Fieldname varchar(75), theValue MEMO, type INTEGER ) ")
            End If
            Dim sql As String
            If Not db.DoesFieldExist("GenericTemplate", "CustomerOwnerID") Then
                sql = "ALTER TABLE GenericTemplate ADD column CustomerOwnerID integer"
                db.Execute(sql)
            End If
            ' When TemplateID is added to an existing table, every row of one form and template
            ' pair receives the same number, counted from 1 in the order the reader returns the
            ' pairs. Example: pairs (FormLabelOptions, PRINT ALL), (FormLabelOptions, SAVE ALL)
            ' and (frmReportOptions, X) get 1, 2 and 3, and all rows of each pair share that
            ' number.
            If Not db.DoesFieldExist("GenericTemplate", "TemplateID") Then
                sql = "ALTER TABLE GenericTemplate ADD COLUMN TemplateID integer NOT NULL"
                db.Execute(sql)
                Dim iCount As Integer = 1
                Using cmd As New OleDbCommand("SELECT Formname, Templatename FROM GenericTemplate GROUP BY Formname, Templatename", db.connection)
                    Using rs As OleDbDataReader = cmd.ExecuteReader
                        Do While rs.Read
                            ' Form and template names go in as parameters; only the counter is
                            ' inlined.
                            db.Execute("UPDATE GenericTemplate SET TemplateID=" & iCount & " WHERE Formname=? AND Templatename=?", FVS(rs, "Formname"), FVS(rs, "Templatename"))
                            iCount += 1
                        Loop
                    End Using
                End Using
            End If
            ' Renaming happens after numbering, so the IDs above were assigned under the old form
            ' names. A row that update 28 already copied under the Form name is dropped instead.
            sql = "DELETE FROM GenericTemplate WHERE Formname='frmLabelOptions' AND EXISTS (SELECT * FROM GenericTemplate AS g WHERE g.Formname='FormLabelOptions' AND g.Templatename=GenericTemplate.Templatename AND g.Fieldname=GenericTemplate.Fieldname)"
            ' Rows are matched on template and field but not on value, so where both copies exist,
            ' the Form copy's value is the one kept.
            db.Execute(sql)
            ' After the delete, only frm rows without a Form counterpart remain; they are renamed
            ' in place and keep their TemplateID.
            sql = "UPDATE GenericTemplate SET Formname='FormLabelOptions' WHERE Formname='frmLabelOptions'"
            db.Execute(sql)
            sql = "DELETE FROM GenericTemplate WHERE Formname='frmReportOptions' AND EXISTS (SELECT * FROM GenericTemplate AS g WHERE g.Formname='FormReportOptions' AND g.Templatename=GenericTemplate.Templatename AND g.Fieldname=GenericTemplate.Fieldname)"
            db.Execute(sql)
            sql = "UPDATE GenericTemplate SET Formname='FormReportOptions' WHERE Formname='frmReportOptions'"
            db.Execute(sql)
            SetEnvsetVersion(db, 40)
        Catch ex As Exception
            ' Any failure returns silently without writing version 40, and statements already
            ' executed stay applied.
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Sets type 1 on the built-in label and report template names and 0 on every other row whose
    ''' type is not 1. Rows with a Null type are not matched by type&lt;&gt;1 and stay Null.
    ''' Example: a user template of type 2 becomes 0, while SAVE ALL under FormReportOptions becomes
    ''' or stays 1.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion41(db As DBOLE)

        Try
            Dim sql As String
            sql = "UPDATE GenericTemplate set type = 1 WHERE Templatename in ('SAVE ALL STACKABLE','SAVE ALL','PRINT ALL STACKABLE','PRINT ALL','PRINT & SAVE ALL STACKABLE','PRINT & SAVE ALL','DO NOTHING') and Formname='FormLabelOptions'"
            db.Execute(sql)
            sql = "UPDATE GenericTemplate set type = 1 WHERE Templatename in ('SAVE ALL','PRINT(x1) ALL','PRINT(x1) & SAVE ALL') and Formname='FormReportOptions'"
            db.Execute(sql)
            ' Runs after the two lists, and since it skips rows already at 1, the built-in names
            ' set above keep their 1.
            sql = "UPDATE GenericTemplate set type = 0 WHERE type<>1"
            db.Execute(sql)
            SetEnvsetVersion(db, 41)

        Catch ex As Exception
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Adds the TemplateSyncDate column that SynchronizeEnvset reads and stamps. There is no
    ''' existence check, so on a file that already has the column the ALTER throws and the step
    ''' returns without writing 42.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion42(db As DBOLE)
        Try
            Dim sql As String
            sql = "ALTER TABLE Version ADD COLUMN TemplateSyncDate Date"
            db.Execute(sql)
            SetEnvsetVersion(db, 42)

        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Adds cpcExpireDate to wlcustomer without checking for the table or column first. If the
    ''' ALTER fails for either reason, the step returns without writing 43.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion43(db As DBOLE)
        'put the license expire date in settings from wlcustomer table
        Try
            Dim sql As String
            sql = "ALTER TABLE wlcustomer ADD COLUMN cpcExpireDate varchar(30)"
            db.Execute(sql)
            SetEnvsetVersion(db, 43)
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Converts wlseedrecords.groupId to integer when GetColumnType reports it as System.String.
    ''' Tables created by updates 35 to 37 already declare it integer and are left alone. Errors are
    ''' swallowed without a report.
    ''' </summary>
    Private Sub ApplyEnvsetUpdateVersion44(db As DBOLE)
        Try
            If db.DoesTableExist("wlseedrecords") Then
                If db.GetColumnType("wlseedrecords", "groupId").Equals("System.String") Then
                    db.Execute("ALTER TABLE wlseedrecords ALTER COLUMN groupid integer")
                End If
            End If
            SetEnvsetVersion(db, 44)
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Nothing is held between calls: each DBOLE this class opens is disposed in its own Using
    ''' block, so Dispose has no work to do.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
