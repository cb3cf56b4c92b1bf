' Drives the main window's job lifecycle menu commands: exiting, opening, creating (importing) a
' job, sorting, saving and producing reports, plus painting the menu panel. Creating a job runs
' DoCreateJobFile_UI, which gets a file and connect string from GetFilename, builds the job,
' checks the extension against that connect string with CheckExtension, opens the import recordset
' and then shows FormSelectAddress2 for field mapping. The handlers share state through ImpFile
' (jobLoaded, currentCountryMode, LastState), the SAVED flag, MergeFlag and Automation_ON. Most
' commands call Setup_Disable first and later restore the menu state through Setup_RestoreState or
' a Setup_Before_* call. Option Compare Text makes every string comparison here case-insensitive,
' so ".DBF" and ".dbf" match alike.
Option Compare Text

#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Security
Imports iAddress.iAddressLocalization.LanguageProvider
Imports iAddress.iADD64

#End Region

Partial Friend Class FormMainMenu2
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ' ***************************************************************************
    Public Sub MnuExit_Click(eventSender As Object, eventArgs As EventArgs) Handles _
        mnuExit.Click

        DoExitRoutine()
    End Sub

    ' ***************************************************************************
    Public Function DoExitRoutine(Optional closeProgram As Boolean = True) As Boolean

        ' Unsaved work prompts first; choosing Cancel returns False so the caller knows the exit
        ' was abandoned and nothing has been closed.
        If Not SAVED Then
            Activate()
            If DialogResult.Cancel = Ask_Save_Job_Info() Then
                Return False
            End If
        End If

        ' The job is closed whether or not the save prompt appeared, so a caller passing
        ' closeProgram False still ends up with no job open.
        Close_Job()

        If POCAD IsNot Nothing Then
            POCAD = Nothing
        End If

        ' With closeProgram False only the job is released; the form and application stay running.
        If closeProgram Then
            Me.Hide()
            Close()
            ' Pending finalizers are allowed to run before Application.Exit ends the message loop.
            GC.WaitForPendingFinalizers()
            Application.Exit()
        End If

        Return True
    End Function

    Public Sub MnuOpenJob_Click(eventSender As Object, eventArgs As EventArgs) Handles _
        mnuOpenJob.Click

        OpenJobStart()
    End Sub

    ' ***************************************************************************
    Public Sub OpenJobStart()

        ' Controls are disabled up front; the declining branch below restores them before leaving.
        Setup_Disable()

        If ImpFile.jobLoaded Then
            ' A loaded job must be explicitly abandoned; answering No keeps the current job
            ' untouched.
            If MsgBox(Lt("Do you want to abandon your open job?") & vbCrLf & Le("[") & ImpFile.JOBNAME & Le("]") & vbCrLf & Lt("Unsaved changes will be lost."), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Abandon")) = MsgBoxResult.Yes Then
                Close_Job()
                ' An empty name with True is passed to Load_Job, the same call used when no job
                ' was loaded.
                Load_Job(String.Empty, True)
            Else
                Setup_RestoreState()
                Exit Sub
            End If
        Else
            Load_Job(String.Empty, True)
        End If

        SetRecordCountADO(False)
        ' Clearing fieldsLoaded makes the field list be rebuilt for the newly opened job.
        fieldsLoaded = False
        lblJobName.Text = ImpFile.JOBNAME
    End Sub

#End Region

#Region "Create Job"

    ' ***************************************************************************
    Public Function DoCreateJobFile_UI(ByRef inFileOption As InputFileOptions) As Boolean

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DoCreateJobFile_UI")

        ' StartNew followed by Reset and Start leaves the watch running from zero; each log line
        ' below records elapsed time since here.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        sw.Reset()
        sw.Start()

        Dim blnResult As Boolean = False
        Dim strImportParam As String = ""
        Dim strSConnect As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ' During a merge the current job name stays on the label because the existing job is
            ' kept.
            If Not MergeFlag Then
                GetFormMainMenu().lblJobName.Text = ""
            End If

            D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DoCreateJobFile_UI_Before Setup_disable:" & sw.Elapsed.ToString())
            Setup_Disable()

            D.FileLog(D.LOG_FILE_STOPWATCH, "Enter GetFileName:" & sw.Elapsed.ToString())
            ' The same InputFile is passed as the suggested name and as the ByRef result, so
            ' GetFilename can replace it with a temp copy; strSConnect receives the connect string
            ' chosen from the dialog filter.
            If Not GetFilename(MergeFlag, inFileOption.InputFile, inFileOption.InputFile, strSConnect) Then
                Me.Cursor = Cursors.Default
                ' Returning here still runs the Finally block, which resets the menu state and
                ' sets SAVED to False.
                Return False
            End If

            D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DoCreateJobFile_UI_Before Setup_Before_Job:" & sw.Elapsed.ToString())
            Setup_Before_Job()

            D.FileLog(D.LOG_FILE_STOPWATCH, "Enter DoCreateJobFile_UI_Before INDICATORS:" & sw.Elapsed.ToString())
            ' Every later exit path, including the Catch, repeats INDICATORS with False flags and
            ' -1 values to clear what this call showed.
            INDICATORS(True, True, False, Lt("Reading in Database"), 0)

            ' The job is built before the extension check, and this result is what the function
            ' finally returns when no early exit happens.
            blnResult = DoCreateJobFile(inFileOption)

            ' The connect string from GetFilename, not the one recomputed below, is what the
            ' extension is checked against.
            If Not CheckExtension(inFileOption.InputFile, strSConnect) Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("This file does not have the correct extension."), Lt("Error"))
                INDICATORS(False, False, False, "-1", -1)
                Return False
            End If

            strSConnect = inFileOption.GetSConnect()

            ' SetImportDBRS fills ImpFile.rsADO from the file options; that recordset is handed to
            ' the mapping form below.
            If Not SetImportDBRS(Me, inFileOption, strImportParam) Then
                INDICATORS(False, False, False, "-1", -1)
                Return False
            End If

            INDICATORS(False, False, False, "-1", -1)

            Using frmSelectAddress As New FormSelectAddress2
                Dim dlgResult As DialogResult = DialogResult.OK

                ' Option_Creating is False while mapping runs and set back to True before the form
                ' is disposed.
                frmSelectAddress.Option_Creating = False

                If Not frmSelectAddress.SetRecordSet(ImpFile.rsADO, inFileOption) Then
                    Return False
                End If

                ' An already visible form is only refreshed; otherwise the mapping dialog is shown
                ' unless automation is on, in which case dlgResult stays OK.
                If frmSelectAddress.Visible Then
                    frmSelectAddress.Refresh()
                ElseIf Not Automation_ON Then
                    dlgResult = frmSelectAddress.DoImportFileMapping(Me)
                End If

                ' Only a cancelled mapping skips clearJobFlow; the automated path always reaches
                ' it.
                If DialogResult.Cancel <> dlgResult Then
                    clearJobFlow()
                End If

                frmSelectAddress.Option_Creating = True
            End Using

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            ' The exception HResult selects the message shown; an HResult of 0 shows nothing, and
            ' any other unlisted value goes to GenericException.
            If ex.HResult = 3066 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Database file does not contain any records"), Lt("Database Empty"))
            ElseIf ex.HResult = 3441 Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The delimited file selected has identical field separator and decimal indicator."), Lt("Language Compliance Error"))
            ElseIf ex.HResult = 287 Then
                ShowWindow(GetFormMainMenu().Handle.ToInt32(), 9)
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The file you are trying to open is password protected. If you entered a password, it was incorrect. Please try again or remove the password from the file."), Lt("Password Protected File"))
            ElseIf ex.HResult <> 0 Then
                GenericException(ex, Le("IADD:2000"), Lt("Unexpected Error"))
            End If

            INDICATORS(False, False, False, "-1", -1)

        Finally
            ' Runs on every exit: a loaded job puts the menus into the validation stage, otherwise
            ' back to the pre-job stage, and SAVED is always cleared.
            If ImpFile.jobLoaded Then
                Setup_Before_Validation()
            Else
                Setup_Before_Job()
            End If

            Cursor.Current = Cursors.Default
            Me.Cursor = Cursors.Default
            SAVED = False
        End Try

        sw.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit DoCreateJobFile_UI:" & sw.Elapsed.ToString())

        Return blnResult
    End Function

    ' ***************************************************************************
    Private Function GetFilename(doMerge As Boolean, fname As String, ByRef retFilename As String, ByRef retSConnect As String) As Boolean

        ' Any runtime error jumps to ErrorHandler, which returns False.
        On Error GoTo ErrorHandler

        Dim dlgOpen As New OpenFileDialog
        Dim strTempFile As String

        If doMerge Then
            dlgOpen.Title = Lt("Merge File")
        Else
            dlgOpen.Title = Lt("Create Job")
        End If

        ' The filter index picked here decides the connect string in the Select Case below; index
        ' 1 is the combined data-file entry.
        dlgOpen.Filter = "All Data Files |*.xls;*.xlsx;*.xlsb;*.dbf;*.db;*.mdb;*.accdb;*.txt;*.asc;*.tab;*.csv|Dbase III (*.dbf)|*.dbf|Dbase VI (*.dbf)|*.dbf|Dbase 5.0 (*.dbf)|*.dbf|FoxPro 2.0 (*.dbf)|*.dbf|FoxPro 2.5 (*.dbf)|*.dbf|FoxPro 2.6 (*.dbf)|*.dbf|FoxPro 3.0 (*.dbf)|*.dbf|Paradox 3.X (*.db)|*.db|Paradox 4.X (*.db)|*.db|Paradox 5.X (*.db)|*.db|Access Files (*.mdb)|*.mdb|Access Files (*.accdb)|*.accdb|Excel 97 (*.xls)|*.xls|Excel 2007 (*.xlsx, *.xlsb)|*.xlsx;*.xlsb|Text Files (*.txt)|*.txt|Ascii Files (*.txt)|*.asc|Tab Delimited (*.tab)|*.tab|Comma Separated (*.csv)|*.csv|All Files [Handled as Text] (*.*)|*.*"
        dlgOpen.FilterIndex = 1

        ' An existing suggested file skips the dialog entirely, and FilterIndex 1 makes the
        ' connect string come from the file itself.
        If fname <> "" AndAlso File.Exists(fname) Then
            dlgOpen.FileName = fname
            dlgOpen.FilterIndex = 1
        Else
            ' Under automation a missing file cannot be chosen interactively, so the function
            ' reports it and returns its default False.
            If Not File.Exists(fname) And Automation_ON Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The following files does not exist.") & " " & fname, Lt("Create job"))
                Exit Function
            End If

            dlgOpen.InitialDirectory = GetUserInputPath()
            dlgOpen.FileName = ""

            If dlgOpen.ShowDialog() = DialogResult.Cancel Then
                Return False
            End If

            ' The user may retry until the file is no longer locked; anything other than Retry
            ' returns False.
            Do While FileLocked(dlgOpen.FileName)
                If MsgBoxResult.Retry <> MsgBox(dlgOpen.FileName & Environment.NewLine & Lt("The file is currently open by another application. The file can not be loaded while it's open in another application.") & Environment.NewLine & Lt("Please close the file to continue."), MsgBoxStyle.RetryCancel, "iAddress™") Then
                    Exit Function
                End If
            Loop

            ' The chosen folder is remembered so the next dialog opens there via GetUserInputPath.
            SaveUserInputPath(StripFileName(dlgOpen.FileName))
        End If

        retFilename = dlgOpen.FileName
        GetFilename = True

        Cursor.Current = Cursors.WaitCursor

        ' Maps the dialog filter to a connect string; for example FilterIndex 9 (Paradox 3.X)
        ' gives "Paradox 3.X;", while indexes 4 to 8, including the FoxPro entries, all give
        ' "Dbase 5.0;".
        Select Case dlgOpen.FilterIndex
            Case 1
                ' For the combined filter InputFileOptions derives the connect string from the
                ' file name.
                Dim inFileOpt As New InputFileOptions With {.InputFile = dlgOpen.FileName}
                retSConnect = inFileOpt.GetSConnect()
            Case 2
                retSConnect = "Dbase III;"
            Case 3
                retSConnect = "Dbase IV;"
            Case 4
                retSConnect = "Dbase 5.0;"
            Case 5
                retSConnect = "Dbase 5.0;"
            Case 6
                retSConnect = "Dbase 5.0;"
            Case 7
                retSConnect = "Dbase 5.0;"
            Case 8
                retSConnect = "Dbase 5.0;"
            Case 9
                retSConnect = "Paradox 3.X;"
            Case 10
                retSConnect = "Paradox 4.X;"
            Case 11
                retSConnect = "Paradox 5.X;"
            Case 12, 13
                ' Access files use no connect string, which CheckExtension requires for ".mdb".
                retSConnect = Nothing
            Case 14
                retSConnect = "Excel 5.0;"
            Case 15
                retSConnect = "Excel 12.0;"
            Case 16
                retSConnect = "Text;"
            Case 17
                retSConnect = "Text;"
            Case 18
                retSConnect = "Text;"
            Case 19
                retSConnect = "Text;"
            Case 20
                retSConnect = "Text;"

                ' The "handled as text" entry copies the file to a unique .txt file in the work
                ' folder so it can be read with the Text connect string.
                If StripPathName(dlgOpen.FileName) <> ".txt" Then
                    strTempFile = GenerateUniqueFileName(GetWorkPath(String.Empty), "pjf64", ".txt")

                    If File.Exists(strTempFile) Then
                        Kill(strTempFile)
                    End If

                    ' If the target is still present after Kill, the copy is abandoned with a
                    ' message.
                    If File.Exists(strTempFile) Then
                        MsgBox(Lt("Can not open unknown file type"), MsgBoxStyle.OkOnly, "iAddress™")
                        Exit Function
                    End If

                    FileCopy(retFilename, strTempFile)
                    ' Attributes are reset so a read-only source does not produce a read-only
                    ' working copy.
                    SetAttr(strTempFile, FileAttribute.Normal)
                    retFilename = strTempFile
                End If
        End Select

        ' A zero-length file is rejected here, after any temp copy, so the check applies to the
        ' file that will actually be imported.
        If FileLen(retFilename) = 0 Then
            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("The file chosen is either 0-bytes or has an invalid filename.") & Environment.NewLine & Lt("Please rename the file before importing to iAddress."), Lt("Invalid Filename"))
            Return False
        End If

        ' A file name longer than 64 characters is replaced by a temporary copy, which is queued
        ' in FilesToBeDeleted.
        If Len(StripPathName(retFilename)) > 64 Then
            retFilename = CopyToTemporaryFile(retFilename)
            FilesToBeDeleted.Add(retFilename)
        End If

        Exit Function

ErrorHandler:
        GetFilename = False

        ' Error 32755 returns False without a message; every other error is reported under
        ' IADD:2225.
        If Err.Number <> 32755 Then
            IAddressMessage(Err, MessageType.mtFatal, "IADD:2225", "")
        End If
    End Function

    ' ***************************************************************************
    Private Function CheckExtension(filename As String, sConnect As String) As Boolean

        ' Extensions compare case-insensitively; an extension not listed, such as ".csv" or
        ' ".xlsx", always passes.
        Dim strExtension As String = StripButExtension(filename)

        If strExtension = ".dbf" Then
            ' For example "data.DBF" with "Dbase 5.0;" passes, while the same file with "Text;"
            ' returns False.
            If sConnect <> "Dbase III;" And sConnect <> "Dbase IV;" And sConnect <> "Dbase 5.0;" And sConnect <> "FoxPro 2.0;" And sConnect <> "FoxPro 2.5;" And sConnect <> "FoxPro 2.6;" And sConnect <> "FoxPro 3.0;" Then
                Return False
            End If
        ElseIf strExtension = ".db" Then
            If sConnect <> "Paradox 3.X;" And sConnect <> "Paradox 4.X;" And sConnect <> "Paradox 5.X;" Then
                Return False
            End If
        ElseIf strExtension = ".mdb" Then
            ' Comparing a String with Nothing treats Nothing as an empty string, so both Nothing
            ' and "" are accepted for ".mdb".
            If sConnect <> Nothing Then
                Return False
            End If
        ElseIf strExtension = ".xls" Then
            If sConnect <> "Excel 3.0;" And sConnect <> "Excel 4.0;" And sConnect <> "Excel 5.0;" Then
                Return False
            End If
        ElseIf strExtension = ".txt" Then
            If sConnect <> "Text;" Then
                Return False
            End If
        ElseIf strExtension = ".XXX" Then
            If sConnect <> "Text;" Then
                Return False
            End If
        End If

        Return True
    End Function

#End Region

#Region "Reports"

    ' ***************************************************************************
    Public Sub MnuPrintAllReports_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _
        mnuPrintAllReports.Click

        Dim PFType As PrintFileType = New PrintFileType

        Try
            ' Only CA_DB and US_DB print anything; other country modes fall through silently.
            Select Case ImpFile.currentCountryMode
                Case "CA_DB"
                    If Not Automation_ON Then
                        ' Backing out of printer selection ends the command before any report is
                        ' printed.
                        If Not GetFormPrinterSelect.SelectPrinter(PFType) Then Exit Sub
                    End If

                    ' Print All After-Sort / Before-Correction Reports

                    DoCAVolumeSummaryReportPrint(PFType)
                    DoCASOMTextPrint(PFType)

                    ' Print All After-Sort / After-Correction Reports

                    If (ImpFile.PreviousState = modSetProgramState.StateAfterValidation And ImpFile.LastState = modSetProgramState.StateAfterSort) Then

                        ' These reports are printed only when the job went from validation
                        ' straight into sort, i.e. correction results exist for the sorted data.
                        DoValidationPrint(PFType)

                        ' The settings value must be exactly 1 for the optional report to be
                        ' included.
                        If (GetPrintUncorrectableReport = 1) Then
                            DoUnCorrectedReportPrint(PFType)
                        End If

                        If (GetPrintCorrectedReport = 1) Then
                            DoCorrectedReportPrint(PFType)
                        End If
                    End If

                    ' The bag/bundle report is printed through a temporary form that is closed and
                    ' disposed right after.
                    Using objFormBagBunReport As New FormBagBunReport2
                        objFormBagBunReport.doBagBunReportPrint(PFType)
                        objFormBagBunReport.Close()
                    End Using

                Case "US_DB"

                    Using objFormUSAfterSort As New FormUSAfterSort
                        ' All report selections are passed as 1, so every US after-sort report is
                        ' requested.
                        objFormUSAfterSort.LaunchUSAfterSort(Me, 1, 1, 1, 1, 1, 1, 1, 1)
                    End Using
            End Select

        Catch ex As Exception
            ' Error 2 shows a cancel notice; every code except 32755 then also goes to
            ' GenericException.
            If (Err.Number = 2) Then
                MsgBox(Lt("Print Cancelled"), MsgBoxStyle.OkOnly, "iAddress™")
            End If

            If (Err.Number = 32755) Then
                Exit Sub
            Else
                GenericException(ex, "IADD:2311")
                Exit Sub
            End If
        End Try
    End Sub

    ' ***************************************************************************
    Public Sub MnuStatementofMailing_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _
        mnuStatementofMailing.Click
        Dim blnClosedADO As Boolean = False
        Dim strFile As String

        Select Case ImpFile.currentCountryMode

            Case "CA_DB"
                ' Canada
                Using frmCASummary As New FormSummary2
                    frmCASummary.ShowDialog(Me)
                End Using

            Case "US_DB"
                ' US
                strFile = GenerateUniqueFileInTempFolder(Lt("StatementOfMailing"), Le(".pdf"))
                FilesToBeDeleted.Add(strFile)

                Try
                    ' CloseADO reports whether the job's ADO connection was open and closed; only
                    ' then is it reopened in Finally, even if report creation throws.
                    blnClosedADO = ImpFile.CloseADO

                    ' The job's work file is opened read-only as an Accdb database for the report
                    ' query.
                    Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)

                        If CreateUSStatementOfMailing(db, strFile) Then
                            ShowPDF(strFile)
                        Else
                            MsgBox(Lt("Failed to generate Parameter Report"), MsgBoxStyle.OkOnly, Lt("Failed to Generate Report"))
                        End If
                    End Using
                Finally
                    If blnClosedADO Then
                        ImpFile.OpenADO()
                    End If
                End Try


        End Select

    End Sub

    ' ***************************************************************************
    Public Sub MnuValidationReport_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _
        mnuValidationReport.Click
        Dim blnClosedADO As Boolean = False
        Dim strFile As String

        Select Case ImpFile.currentCountryMode

            Case "CA_DB"
                ' Canada

                Using frmValidationReport As New FormValidationReport2
                    frmValidationReport.ShowDialog(Me)
                End Using

            Case "US_DB"
                ' US

                If ImpFile.DbTemp.DoesTableExist("ValidationReport") Then
                    strFile = GenerateUniqueFileInTempFolder(Lt("Validation"), Le(".pdf"))
                    FilesToBeDeleted.Add(strFile)

                    Try
                        blnClosedADO = ImpFile.CloseADO

                        ' Same close, read and reopen pattern as the Statement of Mailing report.
                        Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)

                            If CreateUSValidationReport(db, strFile) Then
                                ShowPDF(strFile)
                            Else
                                MsgBox(Lt("Failed to generate Validation Report"), MsgBoxStyle.OkOnly, Lt("Failed to Generate Report"))
                            End If
                        End Using
                    Finally
                        If blnClosedADO Then
                            ImpFile.OpenADO()
                        End If
                    End Try
                Else
                    MsgBox(Lt("No validation report exists for this job"), MsgBoxStyle.Exclamation, "iAddress™")
                End If

            Case "INT_DB"
                ' International
                Dim objOptions As New InternationalOptions
                ' The international report file name starts with the job name and is queued for
                ' deletion like the other PDFs.
                objOptions.ReportFile = GenerateUniqueFileInTempFolder(ImpFile.JOBNAME & "_" & Lt("Validation"), Le(".pdf"))
                FilesToBeDeleted.Add(objOptions.ReportFile)
                Dim objIV As New InternationalValidation
                objIV.DoReport(objOptions, True)
        End Select

    End Sub

    ' ***************************************************************************
    Public Sub MnuViewDatabase_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _
        mnuViewDatabase.Click

        ' Create and Setup (Show) "View Database" form
        Using objFormViewDatabase As New FormViewDatabase2
            ' The form opens with the "all records" option selected.
            objFormViewDatabase.optAll.Checked = True

            objFormViewDatabase.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "Sort"

    ' ***************************************************************************
    Public Sub MnuSort_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _
        mnuSort.Click

        ' Sorting from the menu is interactive, so the handler does nothing under automation.
        If Automation_ON Then Exit Sub

        Try

            Select Case ImpFile.currentCountryMode

                Case "CA_DB"

                    ' Unapplied NCOA results stop the sort before any other check.
                    If CheckUnappliedNCOA() Then
                        Exit Sub
                    End If

                    ' The accuracy warning applies only to jobs over 5000 records outside PCT
                    ' mode; for example 90% valid with 6000 records asks, while 90% with 4000
                    ' records sorts without asking.
                    If (GetPercentValid < 95 And ImpFile.recordcount > 5000L And Not ImpFile.PCTMode) Then
                        If (MsgBox(Lt("Database is under the 95% Address Accuracy standard.") & vbNewLine & Lt("This mailing will be subject to a surcharge.") & vbNewLine & Lt("Do you wish to cancel this operation?"), MsgBoxStyle.YesNo, Lt("ADDRESS ACCURACY NOT AT OR ABOVE 95%")) = MsgBoxResult.Yes) Then
                            Exit Sub
                        End If
                    End If

                    Setup_Disable()
                    RunAutoCASort()
                    'This is done by the new Sort window but not from automation so this needs to be done here.
                    SetRecordCountADO(False)

                    ' A completed sort leaves the after-sort state in place; any other outcome
                    ' restores the previous menu state.
                    If ImpFile.LastState <> modSetProgramState.StateAfterSort Then
                        Setup_RestoreState()
                    End If

                Case "US_DB"

                    Setup_Disable()
                    ' The options window is centred on this form; a form at (100, 50) sized 800 by
                    ' 600 gives the point (500, 350).
                    RunAutoUSSort(Lt("US Presort Options"), New Point(Me.Location.X + Me.Size.Width \ 2, Me.Location.Y + Me.Size.Height \ 2))
                    ' The count and state are touched only if a job is still loaded after the US
                    ' sort.
                    If (ImpFile.jobLoaded) Then
                        SetRecordCountADO(False)

                        If ImpFile.LastState <> modSetProgramState.StateAfterSort Then
                            Setup_RestoreState()
                        End If
                    End If

            End Select

        Catch ex As Exception
            GenericException(ex, String.Empty, Lt("Failed to load the sort form"))
            ' A failure restores the menu state so the window is not left disabled.
            Setup_RestoreState()
        End Try
    End Sub


#End Region

#Region "Save"

    ' ***************************************************************************
    Public Sub MnuSaveJob_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _
        mnuSaveJob.Click

        DoSaveJob()
    End Sub

    ' ***************************************************************************
    Public Function DoSaveJob() As String
        Try
            Setup_Disable()
            ' Returns whatever Save_Job_Filename returns for the current job name; Finally
            ' re-enables the menus even if saving throws.
            Return Save_Job_Filename(ImpFile.JOBNAME, True)
        Finally
            Setup_RestoreState()
        End Try
    End Function


#End Region

#Region "Paint"

    ' ***************************************************************************
    Private Sub PnlMenu_Paint(sender As Object, e As PaintEventArgs)
        Dim ctlPanel As Control = CType(sender, Control)
        Dim rectArea As New Rectangle(0, 0, ctlPanel.Width, ctlPanel.Height)
        ' A vertical gradient between two fixed blues fills the panel's full client size on every
        ' paint.
        Dim brGradient As Brush = New LinearGradientBrush(rectArea, Color.FromArgb(81, 128, 255), Color.FromArgb(37, 71, 173), LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(brGradient, rectArea)
        ' The brush is created per paint and disposed right after filling.
        brGradient.Dispose()
    End Sub

#End Region

End Class
