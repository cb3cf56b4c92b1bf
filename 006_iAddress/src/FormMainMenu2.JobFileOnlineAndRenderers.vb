' Handles main-menu actions for saving a job file, producing reports, validating contacts, opening
' online accounts and creating jobs from postal PCT files, and supplies the two menu renderers.
' Most handlers read and update the shared ImpFile job state and the typeAutomate flags, and call
' a Setup_* routine afterwards to match the form to that state. Save_Job_Filename asks for a path,
' then calls Save_Actual_Job, an optional cloud upload and Setup_After_Save in that order. The
' merged-files label and list box swap visibility through FlexMergedFilesList together with
' InfoVisibility. Option Compare Text makes the VB string comparisons here, such as the
' country-mode and cloud-setting checks, case-insensitive.
Option Compare Text
Imports iAddress.Subscription
Imports System.IO
Imports System.Management

Imports Color = System.Drawing.Color
Imports Point = System.Drawing.Point
Imports Size = System.Drawing.Size
Imports Bitmap = System.Drawing.Bitmap
Imports System.Data.OleDb
Imports iAddress.modStandardUtils

Partial Friend Class FormMainMenu2
    Inherits Form

    ''' <summary>
    ''' Returns the chosen path on success, or an empty string on cancel, refusal or error. SAVED
    ''' becomes True only on success. JOBNAME is only read here, as the dialog's suggested file
    ''' name.
    ''' </summary>
    Public Function Save_Job_Filename(ByRef JOBNAME As String, ByVal newFormat As Boolean) As String
        Dim strsaveChoice As String = String.Empty
        Dim message As String
        ' This guard runs before the Try, so Setup_After_Save is not called when no job is loaded.
        If Not modStartUp.ImpFile.jobLoaded Then
            Beep()
            message = Lt("No Job Has Been Loaded!")
            MsgBox(message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Lt("No Files Opened"))
            Return String.Empty
        End If

        Try
            ' In automation mode the dialog, overwrite prompt, extension check and
            ' remembered-folder updates are all skipped.
            If Not typeAutomate.Automation_ON Then
                ' The loop repeats until a path is kept; answering No to the overwrite question
                ' clears strsaveChoice and reopens the dialog.
                Do Until Not String.IsNullOrWhiteSpace(strsaveChoice)

                    ' OverwritePrompt is off because the overwrite question is asked below with a
                    ' three-way Yes/No/Cancel choice.
                    Using dlgSave As New SaveFileDialog With {
                        .FileName = RemoveSlashes(JOBNAME),
                        .InitialDirectory = GetUserOutputPath(),
                        .Title = Lt("Save As.."),
                        .CheckFileExists = False,
                        .CheckPathExists = False,
                        .OverwritePrompt = False
                    }
                        ' If the stored output folder no longer exists, the dialog starts in the
                        ' folder returned by GetUserOutputPath(False).
                        If Not Directory.Exists(dlgSave.InitialDirectory) Then
                            dlgSave.InitialDirectory = GetUserOutputPath(False)
                        End If
                        If newFormat Then
                            dlgSave.Filter = Lt("Job File (*.pjf64)|*.pjf64")
                        Else : dlgSave.Filter = Lt("Job File (*.pjf)|*.pjf")
                        End If
                        ' Returning inside the Using still disposes the dialog, and the Finally
                        ' below still runs Setup_After_Save.
                        If DialogResult.Cancel = dlgSave.ShowDialog Then Return String.Empty
                        strsaveChoice = dlgSave.FileName
                    End Using
                    If String.IsNullOrWhiteSpace(strsaveChoice) Then Return String.Empty

                    If File.Exists(strsaveChoice) Then
                        Select Case MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, Lt("OVERWRITE?"))
                            Case MsgBoxResult.No 'Try again
                                strsaveChoice = String.Empty
                            Case MsgBoxResult.Cancel
                                Return String.Empty
                            Case MsgBoxResult.Yes
                                ' The existing file is deleted before saving, so Save_Actual_Job
                                ' always writes to a path with no file on it.
                                Kill(strsaveChoice)
                        End Select
                    End If
                Loop
                ' EndsWith is a .NET method and ignores Option Compare, so it is case-sensitive; a
                ' name like "Job.PJF64" triggers the prompt.
                If newFormat Then
                    If Not strsaveChoice.EndsWith(".pjf64") Then
                        If MsgBoxResult.No = MsgBox(String.Concat(strsaveChoice, Environment.NewLine, Lt("This Is Not a valid job file."), Environment.NewLine, Lt("Continue Anyway?")), MsgBoxStyle.Information Or MsgBoxStyle.YesNo, Lt("Invalid Selection")) Then
                            Return String.Empty
                        End If
                    End If
                Else
                    ' ".pjf" is tested separately because "x.pjf64" does not end with ".pjf"; in
                    ' old-format mode that name reaches the prompt.
                    If Not strsaveChoice.EndsWith(".pjf") Then
                        If MsgBox(String.Concat(strsaveChoice, Environment.NewLine, Lt("This Is Not a valid job file."), Environment.NewLine, Lt("Continue Anyway?")), MsgBoxStyle.Information Or MsgBoxStyle.YesNo, Lt("Invalid Selection")) = MsgBoxResult.No Then
                            Return String.Empty
                        End If
                    End If
                End If
                ' The folder and recent-file list are updated only after the user has confirmed
                ' the path.
                SaveUserOutputPath(StripFileName(strsaveChoice))
                SaveRecentFile(strsaveChoice)
            End If
            lblautoview.Text = Lt("Saving job...")
            lblautoview.Visible = True
            ' DoEvents lets the "Saving job..." label paint before the save blocks the UI thread.
            Application.DoEvents()
            Save_Actual_Job(strsaveChoice, newFormat, True)
            ' Cloud upload is offered only when a Pro product is verified. A setting of "1" means
            ' ask each time; "0" means upload without asking.
            If VerifyAnyProProduct() Then
                Dim cloud As String = modSettings.GetSaveToCloud
                If cloud = "1" Then
                    ' 6 is DialogResult.Yes. Answering Yes sets the local value to "0", so this
                    ' save takes the upload branch; the stored setting is untouched.
                    If 6 = MessageBox.Show(Lt("Upload job to cloud?"), Lt("Save to Cloud"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        cloud = "0"
                    End If
                End If

                If cloud = "0" Then
                    lblautoview.Text = Lt("Uploading save job to cloud...")
                    Application.DoEvents()
                    ' The upload is followed by a refresh of the storage label so the used-space
                    ' figure matches the server.
                    UploadPJFToServer(strsaveChoice)
                    DisplayCloudStorage()
                End If
            End If
            lblautoview.Visible = False
            If typeAutomate.Automation_ON Then
                MsgBox(Lt("File Saved"), MsgBoxStyle.OkOnly, Lt("SAVED"))
            End If

            SAVED = True
            Return strsaveChoice
        Catch ex As Exception
            ' Any exception ends with the empty-string return below the Try, after
            ' Setup_After_Save has run.
            GenericException(ex, "IADD2232")
        Finally
            Setup_After_Save()
        End Try
        Return String.Empty
    End Function

    Public Sub DisplayCloudStorage()
        ' Builds text such as "120MB/500MB" from the settings values, which are read without any
        ' formatting.
        lblCloudStorage.Text = iAddSettings.CloudStorageUsed & "MB/" & iAddSettings.CloudStorageTotal & "MB"
    End Sub

    Private Sub ManageClaimedSubscriptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ManageClaimedSubscriptionsToolStripMenuItem.Click
        Using frmClaimMngr As New FormClaimManager
            ' The subscription list and main menu are reloaded only when the claim form reports a
            ' change.
            If frmClaimMngr.ClaimSubscriptions(Nothing) Then
                UpdateLocalSubscriptionsClaimed()
                LoadMainMenuForm()
            End If
        End Using
    End Sub

    Private Sub ViewSubscriptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewSubscriptionsToolStripMenuItem.Click
        Using frmInfo As New FormHTMLInformation
            frmInfo.DisplayInformation(Me, 0)
        End Using
    End Sub

    Private Sub CmdDownloadUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDownloadUpdates.Click
        CheckDownloadUpdates()
    End Sub

    Private Sub MnuOnlineLoginToCloud_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOnlineLoginToCloud.Click
        ' The stored user key is decrypted and split on null characters: element 0 is the user
        ' name and element 1 the password, posted to the login page.
        Dim credentials() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(ControlChars.NullChar)
        Dim postData As New Dictionary(Of String, String)
        postData.Add("username", credentials(0))
        postData.Add("password", credentials(1))
        postData.Add("qrKey", "")
        postData.Add("managerAccount", "")
        ' Only language code 1 maps to English; every other value sends French.
        postData.Add("lang", If(currentLanguage = 1, "en", "fr"))
        LaunchBrowserWithPost(C.SERVER_SASWL_URL() & "/Login", postData)
        DoTickCheck(False)
    End Sub

    Private Sub MnuOnlineLogintoManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOnlineLogintoManager.Click
        Dim credentials() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(ControlChars.NullChar)
        Dim postData As New Dictionary(Of String, String)
        postData.Add("username", credentials(0))
        postData.Add("password", credentials(1))
        postData.Add("qrKey", "")
        postData.Add("managerAccount", "manager")
        postData.Add("lang", If(currentLanguage = 1, "en", "fr"))
        ' The manager login differs from the cloud login by the managerAccount value and this
        ' redirect straight to the settings page.
        postData.Add("specialRedirect", "Dashboard?menu=menuClick&innerPage=Settings.jsp")
        LaunchBrowserWithPost(C.SERVER_SASWL_URL() & "/Login", postData)
        DoTickCheck(True)
    End Sub

    Private Sub ImgMergedFileExpand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgMergedFileExpand.Click
        ' Acts as a toggle: when InfoVisibility is set, the list is collapsed back to the one-line
        ' label; otherwise it is expanded.
        If InfoVisibility.IsSet Then
            FlexMergedFilesList(1)
            InfoVisibility.ClearVisibilitySet()
        Else
            DoMergeFileExpand()
        End If
    End Sub

    Private Sub TabNews_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles tabNews.Resize
        ' Splits the tab into two equal columns with margins. For a width of 500, halfWidth is
        ' 230, the feed panel covers 10–240 and the background covers 260–490.
        Dim halfWidth As Integer = tabNews.Width \ 2 - 20
        pnlNewsFeed.Left = 10
        pnlNewsFeed.Width = halfWidth
        BackGround.Left = halfWidth + 30
        BackGround.Width = halfWidth
    End Sub

    Public Sub doGeocodingReport()
        ' Errors, and a cancelled dialog, jump to herr; the quit flag tells it whether to report
        ' anything.
        On Error GoTo herr
        ' Or does not short-circuit, so GeoHasDistancePC runs even when the job has no geocodes.
        If Not ImpFile.hasGeoCode Or Not GeoHasDistancePC() Then
            MsgBox("Geocoding results only apply if a distance list is created.", MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        Dim dlgSave As New SaveFileDialog
        Dim quit As Boolean = False
        ' Overwrite is handled by the loop below, which deletes the existing file once the user
        ' agrees.
        dlgSave.OverwritePrompt = False
        dlgSave.Title = Lt("Save Report")
        dlgSave.Filter = "Adobe Acrobat *.pdf|*.pdf"
        dlgSave.InitialDirectory = GetUserOutputPath()
        dlgSave.FileName = ImpFile.JOBNAME & ".pdf"
        dlgSave.DefaultExt = "pdf"

        Do
            If DialogResult.Cancel = dlgSave.ShowDialog Then
                quit = True
                ' Cancelling jumps to herr with quit set, so no error is shown and only the dialog
                ' is disposed.
                GoTo herr
            End If
            If Not File.Exists(dlgSave.FileName) Then Exit Do
            ' Answering No reopens the dialog; Yes deletes the old file so the report is written
            ' fresh.
            If MsgBoxResult.No = MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Lt("Save File")) Then
                ' Loop back
            Else
                Kill(dlgSave.FileName)
                Exit Do
            End If
        Loop

        SaveUserOutputPath(StripFileName(dlgSave.FileName))

        ' The report is built from the job's temporary database and then opened in the PDF viewer.
        GenerateGeoReport(ImpFile.DbTemp, dlgSave.FileName)
        ShowPDF(dlgSave.FileName)

        dlgSave.Dispose()
        dlgSave = Nothing
        Exit Sub
herr:
        If Not quit Then
            ' VB runtime error 75 is a path/file access error, reported here as a permission
            ' problem.
            If Err.Number = 75 Then
                GenericError(Err, "You do not have permission to overwrite the file selected.")
            Else
                GenericError(Err, "IADD 2126: An unexpected error has occurred while trying to create or display the Geocoding report.")
            End If
        End If
        If dlgSave IsNot Nothing Then dlgSave.Dispose()
        dlgSave = Nothing
    End Sub

    Private Sub mnuEmailValidation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEmailValidation.Click
        Dim ExportXML As String = CreateExportXmlCA()
        ' The wizard call fills typeAutomate.JobFlow(0) before the email options in it are read.
        DoJobWizPartCDN(7, 0, ExportXML)
        ' AndAlso means the validator is only created and run when the option is enabled. The job
        ' is auto-saved only when Process returns True.
        If typeAutomate.JobFlow(0).emailOption.DoEmailValidation AndAlso New EmailValidation().Process(typeAutomate.JobFlow(0).emailOption, True) Then
            Auto_Save_Job("EmailValidation", True, False)
        End If
    End Sub

    Private Sub mnuPhoneValidation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPhoneValidation.Click
        Dim ExportXML As String = CreateExportXmlCA()
        DoJobWizPartCDN(8, 0, ExportXML)
        ' Same flow as email validation, using the phone options of the first job-flow step.
        If typeAutomate.JobFlow(0).phoneOption.DoPhoneValidation AndAlso New PhoneValidation().process(typeAutomate.JobFlow(0).phoneOption, True) Then
            Auto_Save_Job("PhoneValidation", True, False)
        End If
    End Sub

    Private Sub OrderTransactionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OrderTransactionsToolStripMenuItem.Click
        ' Ordering needs an active subscription; otherwise only a message is shown.
        If Not VerifyAnyiAddressProduct() Then
            MsgBox(Lt("An active subscription is required to place an order for transactions."), MsgBoxStyle.OkOnly, "iAddress™")
        Else
            Using frmOrder As New FormSelfOrder
                frmOrder.OpenOrderForm(Me, FormSelfOrder.TAB_EMAIL)
            End Using
        End If
    End Sub

    Private Sub PDFToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PDFToolStripMenuItem.Click
        ' Only CA_DB does anything; the US_DB and INT_DB cases are empty, so the menu item has no
        ' effect in those modes.
        Select Case ImpFile.currentCountryMode
            Case "CA_DB"
                Me.Cursor = Cursors.WaitCursor
                Dim tmpFile As String = GenerateUniqueFileInTempFolder(ImpFile.JOBNAME & "_" & Lt("BagBunReport"), Le(".pdf"))
                ' The temporary PDF is registered for later deletion before it is created and
                ' opened.
                FilesToBeDeleted.Add(tmpFile)
                Using frmBagBunReport As New FormBagBunReport2
                    frmBagBunReport.DoSaveBagBunReportToPDF(tmpFile)
                End Using
                ShowPDF(tmpFile)
                Me.Cursor = Cursors.Default
            Case "US_DB"
            Case "INT_DB"
        End Select
    End Sub

    Private Sub TextToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextToolStripMenuItem.Click
        Select Case ImpFile.currentCountryMode
            Case "CA_DB"
                Me.Cursor = Cursors.WaitCursor
                Using frmBagBunReport As New FormBagBunReport2
                    frmBagBunReport.ShowDialog(Me)
                End Using
                Me.Cursor = Cursors.Default
            Case "US_DB"
            Case "INT_DB"
        End Select
    End Sub

    Private Sub PDFToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PDFToolStripMenuItem1.Click
        Me.Cursor = Cursors.WaitCursor
        ' Same temporary-file pattern as the bag/bundle PDF, but without a country-mode check.
        Dim tmpFile As String = GenerateUniqueFileInTempFolder(ImpFile.JOBNAME & "_" & Lt("Volume_Summary"), Le(".pdf"))
        FilesToBeDeleted.Add(tmpFile)
        SaveCAVolumeSummaryReportPDF(tmpFile)
        ShowPDF(tmpFile)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TextToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextToolStripMenuItem1.Click
        Me.Cursor = Cursors.WaitCursor
        GetFormVolumeSummary.ShowDialog(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub RefreshSubscriptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshSubscriptionsToolStripMenuItem.Click
        UpdateLocalSubscriptionsClaimed()
    End Sub
    Private Sub ReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGeoCodingReport.Click
        doGeocodingReport()
    End Sub

    Private Sub HeatMapToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HeatMapToolStripMenuItem.Click
        Using frmHeatMap As New FormGeoHeatMap
            frmHeatMap.ShowDialog()
        End Using
    End Sub

    Private Sub mnuPCTFileCPC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPCTFileCPC.Click
        If ImpFile.jobLoaded Then
            ' Cancelling the save-changes question leaves the current job untouched.
            If DialogResult.Cancel = Ask_Save_Job_Info() Then Exit Sub
        End If

        ' Resets the input options to a single fresh entry before the loader fills the new job.
        ReDim ImpFile.inputFileOptions(0)
        ImpFile.inputFileOptions(0) = New InputFileOptions
        ImpFile.jobLoaded = LoadCanadaPostPCTFileIntoJob()


        ' A failed load returns the form to its no-job state, and nothing else below runs.
        If Not ImpFile.jobLoaded Then
            Setup_Before_Job()
            Exit Sub
        End If

        SetRecordCountADO(False)
        ShowFlag()

        ' Both customers are built with "0" and their office-of-deposit and tax values are copied
        ' into the CA sort options.
        ImpFile.company = New Customer("0")
        ImpFile.mailOnBeHalf = New Customer("0")

        ImpFile.PCTMode = True

        ImpFile.CASortOptions.officeOfDeposit = ImpFile.company.Officeofdeposit
        ImpFile.CASortOptions.officeOfDepositPC = ImpFile.company.Officepc
        ImpFile.CASortOptions.officeOfDepositSiteNumber = ImpFile.company.Officesitenumber
        ImpFile.CASortOptions.taxRate = Convert.ToSingle(ImpFile.company.TaxRate)
        ImpFile.CASortOptions.useUnverifiedOfficeOfDeposit = False

        If ImpFile.jobLoaded Then
            ImpFile.currentCountryMode = "CA_DB"
            fieldsLoaded = False
            ' The job's save table and merged-file table are written to the temporary database
            ' before the schema is closed and the job auto-saved as "CreateJob".
            WriteSaveTable(ImpFile)
            WriteMergeFileTable(ImpFile.DbTemp, ImpFile.mergedFiles)
        End If

        CloseSchema()
        Auto_Save_Job("CreateJob", True, False, False)

        If ImpFile.jobLoaded Then
            Setup_After_Validation()
        Else
            Setup_Before_Job()
        End If
    End Sub

    Private Sub MnuPCTFileWalk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPCTFileNighbourhood.Click
        If ImpFile.jobLoaded Then
            If DialogResult.Cancel = Ask_Save_Job_Info() Then Exit Sub
        End If
        ReDim ImpFile.inputFileOptions(0)
        ImpFile.inputFileOptions(0) = New InputFileOptions
        ' And does not short-circuit, so the loader always runs; the job counts as loaded only if
        ' PCTMode is also True after loading.
        ImpFile.jobLoaded = LoadNeighbourhoodPCTFileIntoJob() And ImpFile.PCTMode


        If Not ImpFile.jobLoaded Then
            Setup_Before_Job()
            Exit Sub
        End If

        SetRecordCountADO(False)
        ShowFlag()

        ImpFile.company = New Customer("0")
        ImpFile.mailOnBeHalf = New Customer("0")

        ImpFile.PCTMode = True

        ImpFile.CASortOptions.officeOfDeposit = ImpFile.company.Officeofdeposit
        ImpFile.CASortOptions.officeOfDepositPC = ImpFile.company.Officepc
        ImpFile.CASortOptions.officeOfDepositSiteNumber = ImpFile.company.Officesitenumber
        ImpFile.CASortOptions.taxRate = Convert.ToSingle(ImpFile.company.TaxRate)
        ImpFile.CASortOptions.useUnverifiedOfficeOfDeposit = False

        If ImpFile.jobLoaded Then
            ImpFile.currentCountryMode = "CA_DB"
            fieldsLoaded = False
            WriteSaveTable(ImpFile)
            WriteMergeFileTable(ImpFile.DbTemp, ImpFile.mergedFiles)
        End If

        CloseSchema()
        Auto_Save_Job("CreateJob", True, False, False)

        If ImpFile.jobLoaded Then
            Setup_After_Validation()
        Else
            Setup_Before_Job()
        End If
    End Sub
    Private Sub mnuPresortElectronicfiles_DropDownOpened(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPresortElectronicfiles.DropDownOpened
        ' An empty country mode enables both export items; otherwise only the one for the current
        ' mode is enabled. Or does not short-circuit here.
        mnuPresortElectronicfilesEST.Enabled = ImpFile.currentCountryMode = "CA_DB" Or ImpFile.currentCountryMode = ""
        mnuPresortElectronicfilesPDX.Enabled = ImpFile.currentCountryMode = "US_DB" Or ImpFile.currentCountryMode = ""
    End Sub

    Private Sub picChangeJobName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picChangeJobName.Click
        ' Renaming is ignored when no job name is shown.
        If String.IsNullOrWhiteSpace(lblJobName.Text) Then
            Exit Sub
        End If
        Using InputBox As New FormInputBox()
            InputBox.InputBox(ImpFile.JOBNAME, Lt("Enter a name for your job"), Lt("Job Name"), ImpFile.JOBNAME)
        End Using
        ' The label is reread from ImpFile.JOBNAME after the box closes, so whatever name the job
        ' now holds is shown.
        lblJobName.Text = ImpFile.JOBNAME
    End Sub

    Private Sub LblMergedFilesList_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lblImportFile.MouseEnter
        DoMergeFileExpand()
    End Sub
    Private Sub DoMergeFileExpand()
        ' Each line of the label becomes one list entry. With one name and no line break, the
        ' count is 1, so the label stays shown instead of the list.
        Dim List As String() = Split(lblImportFile.Text, vbNewLine)
        lbxMergedFilesList.Items.Clear()
        For Each file As String In List
            lbxMergedFilesList.Items.Add(file)
        Next

        FlexMergedFilesList(List.Length())
    End Sub

    Private Sub LblMergedFilesList_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblImportFile.MouseLeave
        FlexMergedFilesList(1)
        InfoVisibility.ClearVisibilitySet()
    End Sub

    ''' <summary>
    ''' With 1, the label is sized to one text line and shown; with any other count, the list box
    ''' replaces it.
    ''' </summary>
    Private Sub FlexMergedFilesList(ByVal lines As Integer)
        If 1 = lines Then
            InfoVisibility.SetVisible(Me)
            With lblImportFile
                Dim stringHeight As Single
                Using g As System.Drawing.Graphics = .CreateGraphics
                    stringHeight = g.MeasureString("X", .Font).Height
                End Using
                ' Height is lines × text height plus 3 pixels between lines. Only 1 reaches this
                ' branch, so the gap term is 0 and a 15.3-pixel line gives 15.
                .Height = CInt(lines * stringHeight) + (lines - 1) * 3
            End With
            lblImportFile.Visible = True
            lbxMergedFilesList.Visible = False
        Else
            lblImportFile.Visible = False
            lbxMergedFilesList.Visible = True
            InfoVisibility.SetInvisible(Me)
        End If
    End Sub

    Partial Private Class InfoControlsVisibility
        Private Property LblRecordCountWord As Boolean
        Private Property LblRecordCount As Boolean
        Private Property LblUnSortableCountWord As Boolean
    End Class

    ''' <summary>
    ''' Fills each menu item with the theme's menu colour, or that colour's highlight when the item
    ''' is selected.
    ''' </summary>
    Private Class MyRenderer
        Inherits ToolStripProfessionalRenderer
        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
            Dim rc As New Rectangle(Point.Empty, e.Item.Size)
            If e.Item.Selected Then
                Using b As New SolidBrush(Theme.GetHighlight(CurrentTheme.COLOR_THEME_MENUBACK)), p As New Pen(b)
                    e.Graphics.FillRectangle(b, rc)
                    ' The outline starts at x=1 and is 2 pixels narrower and 1 pixel shorter than
                    ' the item, so it stays inside the item's bounds: a 100×22 item gets a 98×21
                    ' border.
                    e.Graphics.DrawRectangle(p, CInt(1), CInt(0), rc.Width - 2, rc.Height - 1)
                End Using
            Else
                Using b As New SolidBrush(CurrentTheme.COLOR_THEME_MENUBACK), p As New Pen(b)
                    e.Graphics.FillRectangle(b, rc)
                    e.Graphics.DrawRectangle(p, CInt(1), CInt(0), rc.Width - 2, rc.Height - 1)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Same drawing as MyRenderer, except that unselected top-level items are drawn transparent so
    ''' the strip's own background shows through.
    ''' </summary>
    Private Class MyIconRenderer
        Inherits ToolStripProfessionalRenderer
        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
            Dim rc As New Rectangle(Point.Empty, e.Item.Size)
            If e.Item.Selected Then
                Using b As New SolidBrush(Theme.GetHighlight(CurrentTheme.COLOR_THEME_MENUBACK)), p As New Pen(b)
                    e.Graphics.FillRectangle(b, rc)
                    e.Graphics.DrawRectangle(p, CInt(1), CInt(0), rc.Width - 2, rc.Height - 1)
                End Using
            Else
                ' OwnerItem is Nothing for items placed directly on the strip; drop-down entries
                ' have an owner and get the solid menu colour.
                If e.Item.OwnerItem Is Nothing Then
                    Using b As New SolidBrush(Color.Transparent), p As New Pen(b)
                        e.Graphics.FillRectangle(b, rc)
                        e.Graphics.DrawRectangle(p, CInt(1), CInt(0), rc.Width - 2, rc.Height - 1)
                    End Using
                Else
                    Using b As New SolidBrush(CurrentTheme.COLOR_THEME_MENUBACK), p As New Pen(b)
                        e.Graphics.FillRectangle(b, rc)
                        e.Graphics.DrawRectangle(p, CInt(1), CInt(0), rc.Width - 2, rc.Height - 1)
                    End Using
                End If
            End If
        End Sub
    End Class

End Class
