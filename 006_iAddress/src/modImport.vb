' Prepares a mailing job's input source. DoCreateJobFile resets the shared ImpFile job settings to
' defaults unless a merge is in progress, and always records the input file's folder and name.
' SetImportDBRS then picks an opener from the connect string reported by the input options
' (Access, Excel, dBase, FoxPro, ODBC or text). The opener fills ImpFile's database, recordset and
' record count, and sets the module-wide globalTableNameVariable. Call DoCreateJobFile first,
' because the Excel and text paths read ImpFile.path and ImpFile.filename. Temporary copies go
' into FilesToBeDeleted. Option Compare Text makes every = string test in this module
' case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Imports iAddress.modUtility
Imports iAddress.modStandardUtils
Imports iAddress.modIAddGlobals
Imports iAddress.modFieldNames
Imports iAddress.modIAddressMessage
Imports iAddress.modIaddressFileUtilities

Module modImport

    Public Function DoCreateJobFile(ByRef inFileOption As InputFileOptions) As Boolean

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DoCreateJobFile:")
        Dim SW As System.Diagnostics.Stopwatch = Stopwatch.StartNew()
        SW.Reset()
        SW.Start()
        ' The unsaved-job prompt appears only for a new job, not for a merge. The input options
        ' are replaced only in this branch, with a one-element array holding the new file's
        ' options.
        If SAVED = False And MergeFlag = False Then
            If Ask_Save_Job_Info() = DialogResult.Cancel Then
                DoCreateJobFile = False
                Exit Function
            End If
            ImpFile.inputFileOptions = {inFileOption}


        End If
        If MergeFlag = False Then
            ' Close_Job runs before any defaults are written, so the fresh values below are not
            ' overwritten by closing the old job.
            Close_Job()
            If ImpFile.jobLoaded = True Then
                excelSpecialFieldLoaded = False
            End If
            ImpFile.JOBNAME = ""
            ' Office-of-deposit details and the tax rate come from the company's customer record,
            ' so every new job starts from the customer defaults.
            ImpFile.CASortOptions.officeOfDeposit = ImpFile.company.jsonCustomer.officeofdeposit
            ImpFile.CASortOptions.officeOfDepositPC = ImpFile.company.jsonCustomer.officepc
            ImpFile.CASortOptions.officeOfDepositSiteNumber = ImpFile.company.jsonCustomer.officesitenumber
            ImpFile.CASortOptions.taxRate = CSng(ImpFile.company.jsonCustomer.taxrate)
            ImpFile.QRCampaignID = 0
            ImpFile.mailingDate = Now
            ImpFile.containerPrintFileName = True
            ImpFile.containerPrintJobName = False
            ImpFile.CASortOptions.timeCommitted = False
            ImpFile.CASortOptions.restructure = False
            ' Upper/lower case is on only when the stored option equals exactly 1. Any other
            ' number turns it off.
            ImpFile.USCorrectionOptions.Upper_lower_case = (1 = GetUSCorrectionOption("UpperLowerCase"))
            ImpFile.USCorrectionOptions.Lengthen_address = GetUSCorrectionOptionBoolean("LengthenAddress", False)
            ' Maps the stored TwoLine number to two flags: 0 sets neither, 1 sets two-line output
            ' and 2 forces one line. Any other value, for example 3, behaves like 0.
            Select Case GetUSCorrectionOption("TwoLine")
                Case 0
                    ImpFile.USCorrectionOptions.Force_one_line = False
                    ImpFile.USCorrectionOptions.Two_line_output = False
                Case 1
                    ImpFile.USCorrectionOptions.Force_one_line = False
                    ImpFile.USCorrectionOptions.Two_line_output = True
                Case 2
                    ImpFile.USCorrectionOptions.Force_one_line = True
                    ImpFile.USCorrectionOptions.Two_line_output = False
                Case Else
                    ImpFile.USCorrectionOptions.Force_one_line = False
                    ImpFile.USCorrectionOptions.Two_line_output = False
            End Select
            ImpFile.USCorrectionOptions.Do_walk_sequence = GetUSCorrectionOptionBoolean("DoWalkSequence", False)
            ' Marks the job as not loaded and drops the merged-file list, so the new job starts
            ' with no merged inputs.
            ImpFile.jobLoaded = False
            ImpFile.mergedFiles.clear()
        End If
        ' Runs for both new jobs and merges. ImpFile.path and ImpFile.filename are read later by
        ' the Excel signature check and the tab-schema step in this module.
        ImpFile.path = StripFileName(inFileOption.InputFile)
        ImpFile.filename = System.IO.Path.GetFileName(inFileOption.InputFile)
        ' These per-file settings are cleared even during a merge, unlike the job-wide defaults
        ' above.
        ImpFile.addressFields = String.Empty
        ImpFile.CASortOptions.phantomMail = False
        ImpFile.CASortOptions.timeCommitted = False

        SW.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit  DoCreateJobFile:" & SW.Elapsed.ToString)
        Return True

    End Function

    ''' <summary>
    ''' Returns True only when a source opened and at least one record was counted. There is no
    ''' Catch, so an exception propagates, but the Finally still runs with ReturnValue False and
    ''' calls ImpFile.CloseADO.
    ''' </summary>
    Public Function SetImportDBRS(ByRef parent As System.Windows.Forms.Form, ByRef inFileOption As InputFileOptions, schemeFile As String) As Boolean
        Dim ReturnValue As Boolean = False
        Try
            'Use a temporary copy
            Dim fileName As String

            ' A base name containing "." or "#" is copied to the temp folder with those characters
            ' replaced by "_". For example, "list.v2#a.xls" becomes "list_v2_a.xls" in the temp
            ' folder, and InputFile then points at the copy.
            If System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile).Contains(".") _
                OrElse System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile).Contains("#") Then

                ' originalInputFile is set only while it is blank, so repeated calls keep the
                ' user's real path instead of a temp copy.
                If String.IsNullOrWhiteSpace(inFileOption.originalInputFile) Then
                    inFileOption.originalInputFile = inFileOption.InputFile
                End If
                fileName = AddDirSep(My.Computer.FileSystem.SpecialDirectories.Temp) _
                    & System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile).Replace(".", "_").Replace("#", "_") _
                    & System.IO.Path.GetExtension(inFileOption.InputFile)
                FileCopy(inFileOption.InputFile, fileName)
                inFileOption.InputFile = fileName

                MyExtensions.add(FilesToBeDeleted, fileName)
            End If

            ' A blank connect string is treated as an Access database.
            If String.IsNullOrWhiteSpace(inFileOption.GetSConnect) Then
                If SetImportDBAccess(inFileOption) = True Then
                    ReturnValue = SetImportRSAccessExcel(parent, inFileOption)
                    ' The "no tables" message is shown only when opening the table failed and no
                    ' table name had been supplied.
                    If ReturnValue = False And String.IsNullOrWhiteSpace(inFileOption.tableName) Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("The input file has no tables. Operation aborted."), Lt("No Tables Found"))
                        ReturnValue = False
                    End If
                Else
                    ReturnValue = False
                End If
            ElseIf inFileOption.GetSConnect = "Excel 4.0;" Or inFileOption.GetSConnect = "Excel 3.0;" Then
                If SetImportDBExcel(4, inFileOption) = True Then
                    ReturnValue = SetImportRSAccessExcel(parent, inFileOption)
                ElseIf inFileOption.GetSConnect = "Text;" Then
                    ReturnValue = SetImportDBRS(parent, inFileOption, schemeFile)
                Else
                    ReturnValue = False
                End If
            ElseIf inFileOption.GetSConnect = "Excel 5.0;" Then
                If SetImportDBExcel(5, inFileOption) = True Then
                    ReturnValue = SetImportRSAccessExcel(parent, inFileOption)
                ElseIf inFileOption.GetSConnect = "Text;" Or inFileOption.sConnectReTry = "Text;" Then
                    ReturnValue = SetImportDBRS(parent, inFileOption, schemeFile)
                Else
                    ReturnValue = False
                End If
            ElseIf inFileOption.GetSConnect = "Excel 12.0;" Then
                If SetImportDBExcel(12, inFileOption) = True Then
                    ReturnValue = SetImportRSAccessExcel(parent, inFileOption)
                ElseIf inFileOption.GetSConnect = "Text;" Then
                    ReturnValue = SetImportDBRS(parent, inFileOption, schemeFile)
                    If ReturnValue = False Then
                        ' This message is shown only when an Excel 12.0 file failed both as Excel
                        ' and as text.
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("The input file cannot be opened as excel.") & Environment.NewLine & Lt("It may be an invalid excel file or password protected."), Lt("Invalid File"))
                    End If
                Else
                    ReturnValue = False
                End If
            ElseIf inFileOption.GetSConnect = "Dbase 5.0;" Then
                ReturnValue = SetImportDBRSdBase(inFileOption)
            ElseIf inFileOption.GetSConnect = "FoxPro 3.0;" Then
                ReturnValue = SetImportDBRSVisualFoxPro(inFileOption)
            ElseIf inFileOption.GetSConnect = "DSN;" OrElse inFileOption.GetSConnect.StartsWith("ODBC") Then
                ReturnValue = SetImportDBDSN(inFileOption)
            Else
                ' Any other connect string is handled as text. GetTextFileFormat must succeed
                ' (settle the format, possibly through a dialog) before the file is opened.
                ReturnValue = GetTextFileFormat(inFileOption, schemeFile)
                If ReturnValue = True Then
                    ReturnValue = SetImportDBRSText(inFileOption)
                End If
            End If
            ' A successful open with zero records still counts as failure. For example, a CSV
            ' holding only a header row gives recordcount 0, so the message is shown and False is
            ' returned.
            If ReturnValue = True And ImpFile.recordcount < 1 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The input file or table has no records or the data is unreadable. Operation aborted."), Lt("No Records Found"))
                ReturnValue = False
            End If
        Finally
            ' Any False result, including one from an exception, closes the ADO objects. The
            ' caller therefore gets either an open source or a closed one, never a half-opened
            ' one.
            If ReturnValue = False Then
                ImpFile.CloseADO()
            End If
        End Try
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Closes any earlier recordset and database, ignoring errors while closing, then opens the
    ''' file. Returns True when a database object was obtained; every failure path leaves the
    ''' default False.
    ''' </summary>
    Private Function SetImportDBAccess(inFileOption As InputFileOptions) As Boolean
        Try
            If ImpFile.rsADO IsNot Nothing AndAlso ImpFile.rsADO.State <> ADODB.ObjectStateEnum.adStateClosed Then
                ImpFile.rsADO.Close()
                ImpFile.rsADO = Nothing
            End If
        Catch ex As Exception
            'ignore error closing recordset
        End Try
        Try
            If ImpFile.dbADO IsNot Nothing Then
                ImpFile.dbADO.Close()
                ImpFile.dbADO = Nothing
            End If
        Catch ex As Exception
            'do nothing
        End Try
        Try
            ' Only a name ending in ACCDB, in any case, uses the Accdb type. Every other
            ' extension, such as .mdb, is opened as Access2000.
            If inFileOption.InputFile.ToUpper.EndsWith("ACCDB") Then
                ImpFile.dbADO = DBADO.OpenDatabase(inFileOption.InputFile, DBADO.DatabaseTypeEnum.Accdb, False, "")
            Else
                ImpFile.dbADO = DBADO.OpenDatabase(inFileOption.InputFile, DBADO.DatabaseTypeEnum.Access2000, False, "")
            End If
            SetImportDBAccess = (ImpFile.dbADO IsNot Nothing)
        Catch ex As Exception
            Dim password As String
            ' Err.Number is filled from the caught exception, so the branches pick a message by
            ' error number. The messages show which condition each number stands for.
            If Err.Number = 3051 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The file selected is opened exclusively by another user."), Lt("Database Locked"))
            ElseIf Err.Number = 3021 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The Database Selected contains no records."), Lt("Database Access Error"))
            ElseIf Err.Number = 3031 Then
                'Password Protected
                If Automation_ON = True And iAddSettings.quietMode = True Then
                    ' Quiet automation cannot prompt, so a password-protected database is reported
                    ' and the function returns False.
                    IAddressMessage(Err, MessageType.mtFatal, Lt("This database is password protected."), Lt("Database Access Error"))
                    Exit Function
                End If
                ' InputBox returns an empty string when the user cancels as well as when nothing
                ' is typed, and both cases return False.
                password = InputBox(Lt("This database is password protected, enter it now."), Lt("Protected"))
                If password = "" Then
                    Exit Function
                End If
                ImpFile.dbADO = DBADO.OpenDatabase(inFileOption.InputFile, DBADO.DatabaseTypeEnum.Access2000, False, password)
                SetImportDBAccess = ImpFile.dbADO.Connected
            Else
                'Unexpected Error
                IAddressMessageException(ex, MessageType.mtFatal, Lt("Unexpected Error.") & Environment.NewLine & ex.Message, Lt("Incorrect Database"))
                Exit Function
            End If
        End Try
    End Function

    Private Function SetImportDBExcel(ByRef Version As Short, ByRef inFileOption As InputFileOptions) As Boolean
        Dim fileName As String
        ' The path is lowercased, so the extension tests match in any case, and the lowercased
        ' path is the one opened.
        fileName = inFileOption.InputFile.ToLower()

        Dim isXlsxEnforcer As Boolean = True


        ' A name with a space just before its Excel extension is opened from a temporary copy
        ' instead. The copy is queued for deletion.
        If fileName.EndsWith(" .xls") OrElse fileName.EndsWith(" .xlsx") OrElse fileName.EndsWith(" .xlsb") OrElse fileName.EndsWith(" .xlsm") Then
            fileName = CopyToTemporaryFile(fileName)
            MyExtensions.add(FilesToBeDeleted, fileName)
        End If

        Try

            If Version = 3 Or Version = 4 Or Version = 5 Then
                ImpFile.dbADO = DBADO.OpenDatabase(fileName, DBADO.DatabaseTypeEnum.ExcelOld, inFileOption.isHeaderRow, "")
            ElseIf Version = 12 Or isXlsxEnforcer Then
                ' The extension picks the driver type, and an unrecognised extension is opened as
                ' XLSX.
                If fileName.EndsWith(".xlsb") Then
                    ImpFile.dbADO = DBADO.OpenDatabase(fileName, DBADO.DatabaseTypeEnum.ExcelXLSB, inFileOption.isHeaderRow, "")
                ElseIf fileName.EndsWith(".xlsx") Then
                    ImpFile.dbADO = DBADO.OpenDatabase(fileName, DBADO.DatabaseTypeEnum.ExcelXLSX, inFileOption.isHeaderRow, "")
                ElseIf fileName.EndsWith(".xlsm") Then
                    ImpFile.dbADO = DBADO.OpenDatabase(fileName, DBADO.DatabaseTypeEnum.ExcelXLSM, inFileOption.isHeaderRow, "")
                Else
                    ImpFile.dbADO = DBADO.OpenDatabase(fileName, DBADO.DatabaseTypeEnum.ExcelXLSX, inFileOption.isHeaderRow, "")
                End If

            End If
            If Not ImpFile.dbADO Is Nothing Then
                SetImportDBExcel = True

                Exit Function
            End If
        Catch ex As Exception
            Dim str As String
            str = "(" & CStr(ex.HResult) & ")" & ex.Message
            ' While isXlsxEnforcer is True, the three listed HResult values produce no message and
            ' simply fall through to return False.
            If Not ((ex.HResult = 91 Or ex.HResult = 4099 Or ex.HResult = -2147417848) And isXlsxEnforcer = True) Then 'when an error occurs
                ' For these two HResult values the user is offered the driver installer. If it is
                ' not in the application folder, a web search is offered instead. Either way this
                ' attempt still returns False.
                If ex.HResult = 429 Or ex.HResult = 48 Then
                    Dim response As Integer
                    response = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("iAddress couldn't find the Microsoft Office drivers. Would you like to run the installer?"), Lt("Microsoft Office Drivers Missing"))
                    If response = MsgBoxResult.Yes Then
                        If System.IO.File.Exists(AddDirSep(GetIAddressPath()) _
                                                 & "AccessDatabaseEngine.exe") = False Then
                            If IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Unable to find the Access Database Engine installer. Would you like to be directed to the installer?"),
                                         Lt("Unable to Find Microsoft Office Drivers Installer")) Then
                                LaunchBrowser("https://www.google.ca/search?q=access+database+engine&oq=access+database+engine&aqs=chrome.0.69i57j0l3j69i62l2.3923j0&sourceid=chrome&ie=UTF-8#bav=on.2,or.r_cp.r_qf.&fp=c79ffe694d8ab3c6&q=access+database+engine+site:microsoft.com")
                            End If
                        Else
                            ' Runs the installer elevated and passively, waiting on it with the
                            ' main menu form as owner. DoEvents lets the UI repaint before the
                            ' confirmation box.
                            ShellAndWaitAdmin(GetIAddressPath(), "AccessDatabaseEngine.exe", "/passive", modFormControl.GetFormMainMenu().Handle.ToInt32())
                            Application.DoEvents()

                            MsgBox(Lt("Microsoft Office drivers should now be installed."), MsgBoxStyle.OkOnly, "iAddress™")
                        End If
                    End If
                ElseIf ex.HResult = &HC59 Or (Version = 12 And ex.HResult = 3274) Then  ' Microsoft Database protected
                    IAddressMessageException(ex, MessageType.mtFatal, Lt("The Excel file you are trying to open is password protected. Please unprotect the file in Excel and try again."), "Password Protected Excel File")
                    Return False
                ElseIf ex.HResult = 3274 OrElse ex.HResult = -2147467259 OrElse Err.Description = "Not the Expected Format" Then
                    inFileOption.sConnectReTry = "Text;"

                    Dim newfileName As String
                    newfileName = GenerateUniqueFileName(GetWorkPath(""), "pjf64", ".txt")
                    If System.IO.File.Exists(newfileName) Then
                        Kill(newfileName)
                    End If
                    FileCopy(inFileOption.InputFile, newfileName)
                    SetAttr(newfileName, vbNormal)
                    ImpFile.filename = StripPathName(newfileName)
                    ImpFile.path = StripFileName(newfileName)
                    inFileOption.InputFile = newfileName

                    CreateSpecifySchema(ImpFile.filename, ImpFile.path, inFileOption.GetHeaderString = "HDR=yes;", ",", True, "", inFileOption.textDelimiter)
                ElseIf Version < 12 Then
                    ' For pre-12 versions the real file signature is read from ImpFile.path and
                    ' filename, as set by DoCreateJobFile. A newer workbook saved with an old
                    ' extension is reopened as version 12, and sConnectReTry records the signature
                    ' when that open succeeds.
                    Dim s As String
                    Dim ss As String
                    ss = AddDirSep(ImpFile.path) & ImpFile.filename
                    s = getFileSignature(ss)

                    If s = "Excel 12.0;" Then
                        SetImportDBExcel = SetImportDBExcel(12, inFileOption)
                        If SetImportDBExcel Then
                            inFileOption.sConnectReTry = s
                        End If
                    ElseIf s = "Text;" Then
                        ' A file whose signature is text only gets the retry flag here.
                        ' SetImportDBRS performs the actual text reopen.
                        inFileOption.sConnectReTry = "Text;"
                    Else
                        IAddressMessageException(ex, MessageType.mtFatal, Lt("There was a problem opening this Excel file. It may be password protected.") & Environment.NewLine & Lt("Reported: ") & str & Environment.NewLine & "IADD:2328", "")
                    End If
                Else
                    IAddressMessageException(ex, MessageType.mtFatal, Lt("There was a problem opening this Excel file.") & Environment.NewLine & Lt("Reported: ") & str & Environment.NewLine & "Version:" & Version & Environment.NewLine & "IADD:2226", "")
                End If
            End If
        End Try

        ' Reached after any caught exception or when no database object was produced.
        SetImportDBExcel = False
    End Function

    ''' <summary>
    ''' Settles the table name in globalTableNameVariable, writes it back to the options, opens
    ''' rsADO on it and counts rows with a separate COUNT query through DbTemp.
    ''' </summary>
    Private Function SetImportRSAccessExcel(ByRef parent As System.Windows.Forms.Form, ByRef inFileOption As InputFileOptions) As Boolean
        Dim ItemList As String
        Dim isXlsxEnforcer As Boolean = False
        Dim iTables As Short = 0
        ItemList = inFileOption.GetSConnect

        ' If the given name is not a table but the name plus "$" is one (Excel's sheet-table
        ' form), that form is used and saved. For example, "Sheet1" becomes "Sheet1$".
        If Not String.IsNullOrWhiteSpace(inFileOption.tableName) Then
            globalTableNameVariable = inFileOption.tableName
            If ImpFile.dbADO.DoesTableExist(globalTableNameVariable) = False AndAlso ImpFile.dbADO.DoesTableExist(globalTableNameVariable & "$") Then
                globalTableNameVariable &= "$"
                inFileOption.tableName = globalTableNameVariable
            End If
        Else
            ' Without a given name, every table whose name does not start with MSYS is counted.
            ' The last one listed is kept as the current choice.
            For Each tableName2 As String In ImpFile.dbADO.GetTableList()
                If (tableName2.StartsWith("MSYS", StringComparison.OrdinalIgnoreCase) = False) Then
                    globalTableNameVariable = tableName2

                    If (ItemList = "Excel 5.0;" Or ItemList = "Excel 4.0;" Or ItemList = "Excel 3.0;" Or ItemList = "Excel 12.0;") Then
                        ' Excel table names arrive with doubled apostrophes, which are collapsed.
                        ' For example, "O''Brien$" becomes "O'Brien$".
                        globalTableNameVariable = Replace(globalTableNameVariable, "''", "'")
                    End If
                    iTables = iTables + 1
                End If
            Next

        End If

        ' No usable table name means nothing can be imported, so the function reports it and
        ' returns False.
        If String.IsNullOrWhiteSpace(globalTableNameVariable) Then
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Unable to retrieve sheet names from the Excel file."), Lt("No sheets found"))
            Return False
        End If

        ' The choice is needed only when several tables were counted. Automation uses the given
        ' name or the first listed table. Interactive use shows a picker, and its choice is read
        ' back from globalTableNameVariable, with "NOTSELECTED" treated as cancel.
        If iTables > 1 Then
            If Automation_ON = True Then
                If inFileOption.tableName.Trim.Length > 0 Then
                    globalTableNameVariable = inFileOption.tableName
                Else
                    globalTableNameVariable = ImpFile.dbADO.GetTableList()(0)
                End If
            Else
                If inFileOption.tableName.Trim.Length > 0 Then
                    globalTableNameVariable = inFileOption.tableName
                Else
                    'this is only run when not automation
                    Using FormSlctTable = New FormSelectTable2
                        FormSlctTable.RunFields(parent, ImpFile.DbTemp)
                    End Using
                    If globalTableNameVariable = "NOTSELECTED" Then
                        globalTableNameVariable = String.Empty
                        Return False
                    End If
                End If

            End If
        End If


        ' Writing the final name back lets later steps and reruns reuse it without asking again.
        inFileOption.tableName = globalTableNameVariable
        'Common section
        If inFileOption.tableName <> "" And ItemList <> "" And ItemList = Nothing And isXlsxEnforcer = True And globalTableNameVariable <> "NOTSELECTED" Then

            If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet(globalTableNameVariable)
            Else
                ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * From " & globalTableNameVariable & " ORDER BY " & inFileOption.ImportOrderField)
            End If
        Else
            ' Old-format Excel is scanned for special fields once per job, gated by
            ' excelSpecialFieldLoaded, which DoCreateJobFile resets. When special fields are
            ' found, the workbook is reopened as ExcelOld before its recordset is opened.
            If ItemList = "Excel 4.0;" Or ItemList = "Excel 3.0;" Or ItemList = "Excel 5.0;" Then
                'Check the Inputfile for special names
                'check if it contains the "CASS", "MOVE", "ZIPSORT" and other special field name lists
                'also checks if the fields might be IAadress default added

                'Load the excel special field (item names) 
                If Not excelSpecialFieldLoaded Then
                    SetMainCaption(Lt("Checking Excel table for special fields..."))
                    excelSpecialFieldLoaded = GetSpecialFields(inFileOption)
                    If excelSpecialFieldLoaded Then
                        'reopen to ensure proper type assignment
                        If Not ImpFile.dbADO Is Nothing Then
                            ImpFile.dbADO.Close()
                            ImpFile.dbADO = Nothing
                        End If
                        ImpFile.dbADO = DBADO.OpenDatabase(inFileOption.InputFile, DBADO.DatabaseTypeEnum.ExcelOld, inFileOption.isHeaderRow, "")
                    End If

                    UnsetPBar()
                End If
                If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                    ' Brackets let sheet names containing spaces or "$" be queried. With an order
                    ' field, the name is used unbracketed with doubled apostrophes collapsed.
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & globalTableNameVariable & "]", ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, 512)
                Else
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM " & Replace(globalTableNameVariable, "''", "'") & " ORDER BY " & inFileOption.ImportOrderField, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, 512)
                End If
            Else
                If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & globalTableNameVariable & "]", ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, 512)
                Else
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM " & globalTableNameVariable & " ORDER BY " & inFileOption.ImportOrderField, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, 512)
                End If
            End If
        End If

        ' The record count comes from a COUNT(*) query run through DbTemp, not from the recordset
        ' just opened.
        ImpFile.recordcount = ImpFile.DbTemp.getCountFromSSQL("SELECT COUNT(*) FROM  [" & globalTableNameVariable & "]")

        Return True

    End Function

    ''' <summary>
    ''' dBase tables are opened by pointing the driver at the file's folder and using the file's
    ''' base name as the table name.
    ''' </summary>
    Private Function SetImportDBRSdBase(ByRef inFileOption As InputFileOptions) As Boolean
        inFileOption.GetSConnect()

        globalTableNameVariable = System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile)

        ' A base name longer than 8 characters with a dBase III signature is read from a temporary
        ' copy, and the table name is then taken from the copy's name.
        If globalTableNameVariable.Length > 8 Then
            If getFileSignature(inFileOption.InputFile) = "Dbase III;" Then
                inFileOption.InputFile = CopyToTemporaryFile(inFileOption.InputFile)
                MyExtensions.add(FilesToBeDeleted, inFileOption.InputFile)
                globalTableNameVariable = System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile)
            End If
        End If

        ImpFile.dbADO = DBADO.OpenDatabase(System.IO.Path.GetDirectoryName(inFileOption.InputFile), DBADO.DatabaseTypeEnum.DBase5, inFileOption.isHeaderRow, "")
        ' A database left in the closed state is reported and False is returned before any query
        ' is run.
        If ImpFile.dbADO.State = ADODB.ObjectStateEnum.adStateClosed Then
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed to open database"), Lt("Failed to open database"))
            ImpFile.dbADO.Close()
            Return False

        End If
        If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
            ' Without an order field, rows are sorted by the first column ascending. For columns
            ' ID and NAME the query ends "ORDER BY ID ASC;".
            ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & globalTableNameVariable & "] ORDER BY " & ImpFile.dbADO.GetColumnNames(globalTableNameVariable)(0) & " ASC;", ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        Else
            ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & globalTableNameVariable & "] ORDER BY " & inFileOption.ImportOrderField & " ASC;", ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        End If
        ImpFile.recordcount = DBADO.RecordCount(ImpFile.rsADO, ImpFile.DbTemp)
        Return True
    End Function

    ''' <summary>
    ''' Works like the dBase opener, treating the folder as the database and the base name as the
    ''' table, but without ordering. The table name is also saved back to the options.
    ''' </summary>
    Private Function SetImportDBRSVisualFoxPro(ByRef inFileOption As InputFileOptions) As Boolean

        inFileOption.tableName = System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile)
        globalTableNameVariable = inFileOption.tableName

        ImpFile.dbADO = DBADO.OpenDatabase(System.IO.Path.GetDirectoryName(inFileOption.InputFile), DBADO.DatabaseTypeEnum.VisualFoxPro, inFileOption.isHeaderRow, "")
        If ImpFile.dbADO.State = ADODB.ObjectStateEnum.adStateClosed Then
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed to open database"), Lt("Failed to open database"))
            ImpFile.dbADO.Close()
            Return False
        End If
        ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & globalTableNameVariable & "]", ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly, -1)
        ImpFile.recordcount = DBADO.RecordCount(ImpFile.rsADO, ImpFile.DbTemp)
        Return True
    End Function

    ''' <summary>
    ''' For DSN and ODBC sources, InputFile holds a connection string, not a path. The source is
    ''' kept in DbTemp and Rstemp, not in dbADO and rsADO. Any exception is reported and the
    ''' function returns False.
    ''' </summary>
    Private Function SetImportDBDSN(ByRef inFileOption As InputFileOptions) As Boolean
        Dim BracketPath As String
        Dim ConnectionString As String
        Try
            BracketPath = "[" & inFileOption.tableName & "]"
            ConnectionString = inFileOption.InputFile
            ImpFile.DbTemp = DBADO.OpenODBCDatabase(ConnectionString)
            If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                ImpFile.Rstemp = ImpFile.DbTemp.OpenTable(BracketPath, False, False)
            Else
                ' An order field switches from opening the table directly to a sorted SELECT. The
                ' bracketed name guards table names containing spaces.
                ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet("SELECT * FROM " & BracketPath & " ORDER BY " & inFileOption.ImportOrderField, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
            End If
            ImpFile.recordcount = DBADO.RecordCount(ImpFile.Rstemp, ImpFile.DbTemp)

        Catch ex As Exception
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed to open DSN File.") & System.Environment.NewLine & ex.Message, "")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Closes any earlier ADO objects, then opens the file's folder with the text driver. The
    ''' driver is the delimited one when CSV, tab or a custom delimiter is set, and the fixed-width
    ''' one otherwise.
    ''' </summary>
    Private Function SetImportDBRSText(ByRef inFileOption As InputFileOptions) As Boolean
        Dim tableName As String
        Dim strSql As String

        Dim sConnect As String
        'we are just translating a text file to ADO table/recordset using the proper text driver

        sConnect = inFileOption.GetSConnect
        Try

            ImpFile.CloseADO()
            If inFileOption.csvDelimited = True Or inFileOption.tabDelimited = True Or "" <> inFileOption.specifyDelimiter Then

                ImpFile.dbADO = DBADO.OpenDatabase(System.IO.Path.GetDirectoryName(inFileOption.InputFile), DBADO.DatabaseTypeEnum.TextDelimited, inFileOption.isHeaderRow, "")
            Else
                ImpFile.dbADO = DBADO.OpenDatabase(System.IO.Path.GetDirectoryName(inFileOption.InputFile), DBADO.DatabaseTypeEnum.TextFixed, inFileOption.isHeaderRow, "")
            End If

            ' A "Text;" source uses the full file name, extension included, as the table name and
            ' is ordered only when an order field is given. Other sources use the base name,
            ' ordered by the first column or by the order field.
            If sConnect = "Text;" Then
                strSql = "SELECT * FROM [" & System.IO.Path.GetFileName(inFileOption.InputFile) & "]"
                If Not String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                    strSql = strSql & Space(1) & "ORDER BY " & inFileOption.ImportOrderField
                End If
                ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet(strSql, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, -1)
                ImpFile.recordcount = DBADO.RecordCount(ImpFile.rsADO, ImpFile.DbTemp)
                Return True
            Else
                tableName = System.IO.Path.GetFileNameWithoutExtension(inFileOption.InputFile)
                If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & tableName & "] ORDER BY [" & ImpFile.dbADO.GetColumnNames(tableName)(0) & "] ASC;", ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, -1)
                Else
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("SELECT * FROM [" & tableName & "] ORDER BY [" & inFileOption.ImportOrderField & "] ASC;", ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, -1)

                End If

            End If
            ImpFile.recordcount = DBADO.RecordCount(ImpFile.rsADO, ImpFile.DbTemp)

            Return True
        Catch ex As Exception
            Dim oError As Exception = ex
            IAddressMessageException(oError, MessageType.mtFatal, Lt("The input text file cannot be loaded, please check the file.") & System.Environment.NewLine & "IADD:2227", "")
            Exit Function
        End Try
    End Function

    'This procedure tries to determine if the text file is of a reasonable format or not
    Private Function GetTextFileFormat(ByRef inFileOption As InputFileOptions, schemeFile As String) As Boolean
        ' fileExtension is assigned only for text sources. After a temporary copy is made it holds
        ' the copy's full path, not an extension.
        Dim fileExtension As String
        Dim schemeFileSb As Text.StringBuilder
        If inFileOption.GetSConnect = "Text;" Then
            fileExtension = System.IO.Path.GetExtension(inFileOption.InputFile).ToLower()
            ' A file whose extension is not .txt, .csv, .tab, .tsv or .asc is copied to a temp
            ' .txt file the driver can read. For example, "list.dat" becomes a temporary ".txt"
            ' copy.
            If fileExtension <> ".txt" And fileExtension <> ".csv" And fileExtension <> ".tab" And fileExtension <> ".tsv" And fileExtension <> ".asc" Then
                'Not good just copy this file as text for now
                fileExtension = CopyToTemporaryFile(inFileOption.InputFile, ".txt")
                MyExtensions.add(FilesToBeDeleted, fileExtension)
                inFileOption.InputFile = fileExtension
                ImpFile.filename = System.IO.Path.GetFileName(fileExtension)
                ' In automation, the caller's schema file is rewritten next to the copy. Its first
                ' line is replaced by a section header naming the copy, and every later line is
                ' kept as is, which is why the loop starts at index 1.
                If Automation_ON AndAlso Not String.IsNullOrWhiteSpace(schemeFile) Then
                    schemeFileSb = New Text.StringBuilder("[" & System.IO.Path.GetFileName(inFileOption.InputFile) & "]" & Environment.NewLine)
                    Dim schemeFileLns As String() = System.IO.File.ReadAllLines(schemeFile)
                    For i = 1 To schemeFileLns.Length - 1
                        schemeFileSb.AppendLine(schemeFileLns(i))
                    Next
                    System.IO.File.WriteAllText(AddDirSep(System.IO.Path.GetDirectoryName(inFileOption.InputFile)) & Le("schema.ini"), schemeFileSb.ToString(), Text.Encoding.Default)
                End If
            End If

            ' Interactive use guesses the character set and shows the format dialog with a guessed
            ' header row. Cancelling the dialog returns False.
            If Automation_ON = False Then

                inFileOption.characterSet = GuessFileCharacterSet(inFileOption.InputFile)
                Using FormSelectTextFormat = New FormSelectTextFormat2
                    FormSelectTextFormat.SetCharacterSet(inFileOption.characterSet)
                    If FormSelectTextFormat.DoSelectTextFormat(inFileOption, FormSelectTextFormat.GuessHeader(inFileOption.InputFile, inFileOption.characterSet), inFileOption.characterSet) = False Then
                        Return False
                    End If
                End Using

            ElseIf fileExtension = ".tab" AndAlso String.IsNullOrWhiteSpace(schemeFile) Then
                ' A .tab list that the caller wrote no schema for is read as tab delimited. If the
                ' job folder is not writable, the file is copied to the work folder and the schema
                ' is created there.
                If CanWriteToPath(ImpFile.path) = False Then
                    'copy the file over to the work directory
                    FileCopy(AddDirSep(ImpFile.path) & ImpFile.filename, GetWorkPath(ImpFile.filename))
                    ' vbNormal clears attributes the copy inherited, such as read-only, and
                    ' ImpFile.path is then pointed at the work folder, which is where the tab
                    ' schema is written.
                    SetAttr(GetWorkPath(ImpFile.filename), vbNormal)
                    ImpFile.path = GetWorkPath("")
                End If
                ' The header flag is True when the header string contains "yes" in any case. For
                ' example, "HDR=yes;" turns the header on.
                CreateTabSchema(ImpFile.filename, ImpFile.path, Not (InStr(1, inFileOption.GetHeaderString, "yes", vbTextCompare) = 0), inFileOption.allFieldsAsText, inFileOption.characterSet, inFileOption.textDelimiter)
            End If

        End If

        ' Non-text sources, and automation runs needing no schema, pass through unchanged and
        ' return True.
        Return True
    End Function
End Module
