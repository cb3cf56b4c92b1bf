' Handles the main form's Tools, label-printing, validation and job-create/merge menu items,
' passing each request to shared job state on ImpFile and to helper routines. Several handlers
' close ImpFile's ADO connection before opening the work database some other way. They reopen it
' in a Finally block only if CloseADO reported that it was the one to close it. A new job runs
' CreateProjectStart, then ClearJobInformationForNewStart, then DoCreateJobFile_UI and finally
' FinalizeCreate. A merge appends an InputFileOptions entry and removes it again if creation
' fails. Option Compare Text makes every string "=" test in this file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports iAddress.D
Imports iAddress.MyExtensions

Partial Friend Class FormMainMenu2
    Inherits System.Windows.Forms.Form

#Region "Menus"

    ''' <summary>
    ''' The stackable variant passes True; pallet labels ignore this flag.
    ''' </summary>
    Public Sub MnuPrintAllLabelsNewLablesStackable_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuPrintAllLabelsNewLablesStackable.Click
        DoPrintAllLabelsNewLabels(True)
    End Sub

    ''' <summary>
    ''' Builds one temporary PDF by appending container, bundle and pallet label PDFs in that order,
    ''' then shows it. Each partial file is deleted right after it is appended. A blank name means
    ''' that label type produced nothing, so it is skipped.
    ''' </summary>
    Private Sub DoPrintAllLabelsNewLabels(ByRef stackable As Boolean)
        Try
            Dim workingName = modStandardUtils.GenerateUniqueFileInTempFolder(Lt("AllLabels"), Le(".pdf"))
            ' The file is registered for later deletion before anything is written, so the cleanup
            ' list holds it even if a later step throws.
            FilesToBeDeleted.Add(workingName)

            ' Kill raises an error when the earlier file is still open in a viewer, and the Catch
            ' below handles that case.
            If System.IO.File.Exists(workingName) Then
                Kill(workingName)
            End If

            Using outputPdf = New PDFSharpW(workingName)

                ' Only the stackable choice varies here; the other container-label arguments are
                ' passed as fixed values.
                Dim partialFilename As String = CreateCAContainerLabels(stackable, False, False, "", False) 'Container Labels first
                If Not String.IsNullOrWhiteSpace(partialFilename) Then
                    outputPdf.AppendPDF(partialFilename)
                    System.IO.File.Delete(partialFilename)
                End If

                partialFilename = CreateCABundleLabels(stackable, False) 'Bundle Labels second
                If Not String.IsNullOrWhiteSpace(partialFilename) Then
                    outputPdf.AppendPDF(partialFilename)
                    System.IO.File.Delete(partialFilename)
                End If

                ' Pallet labels take no stackable flag, only the fixed Short value 1.
                partialFilename = CreateCAPalletLabels(False, CType(1, Short)) 'Pallet Labels third
                If Not String.IsNullOrWhiteSpace(partialFilename) Then
                    outputPdf.AppendPDF(partialFilename)
                    System.IO.File.Delete(partialFilename)
                End If

                ' EndDoc completes the combined document before the Using block disposes the
                ' writer and before ShowPDF opens the file.
                outputPdf.EndDoc()

            End Using

            ShowPDF(workingName)

        Catch ex As Exception
            ' Error 70 is the case the message treats as a previous label file still being open.
            ' Every other failure gets the generic critical message.
            If Err.Number = 70 Then
                 MsgBox(Lt("Cannot generate a new label file as a previous label file is still open.") + Environment.NewLine + Lt("Please close the labels or save them as a different filename."), MsgBoxStyle.Information, Text)
            Else
                 MsgBox(Lt("Unable to generate a label file."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Text)
            End If

        End Try

    End Sub

    Public Sub MnuPriorityDupe_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuPriorityDupe.Click
        ' DupePriorityCheckMode is True only while the dialog is open. State is restored before
        ' the flag is cleared.
        DupePriorityCheckMode = True
        Using form = New FormDupesPriorityMain2()
            form.ShowDialog(Me)
        End Using
        Setup_RestoreState()
        DupePriorityCheckMode = False
    End Sub

    Public Sub MnuSortMailingPlanXML_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSortMailingPlanXML.Click
        ' In machineable sorts, both mailing-plan menus produce a ".txt" plan. Otherwise this item
        ' produces the XML plan.
        Dim sort As String = GetIntMailType(ImpFile.CASortOptions.sortType)

        If isMachineable(sort) Then
            InternalMailingPlan(".txt", Lt("Machineable Mailing Plan"), ProgressBar, lblAutoView)
        Else
            InternalMailingPlan(Le(".xml"), Lt("Mailing Plan"), ProgressBar, lblAutoView)
        End If

    End Sub

    Public Sub MnuSortMailingPlanZip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSortMailingPlanZip.Click

        ' Same decision as the XML item, except that non-machineable sorts produce the ".zip"
        ' plan.
        Dim sort As String = GetIntMailType(ImpFile.CASortOptions.sortType)

        If isMachineable(sort) Then
            InternalMailingPlan(".txt", Lt("Machineable Mailing Plan"), ProgressBar, lblAutoView)
        Else
            InternalMailingPlan(".zip", Lt("Mailing Plan"), ProgressBar, lblAutoView)
        End If

    End Sub

    Public Sub MnuSplitDatabase_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuSplitDatabase.Click
        GetFormSplitDatabase().StartSplitDatabase(Me)
    End Sub

    Public Sub MnuTools_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuTools.Click
        ' Recomputed on every Tools click. The item stays disabled unless the mode is US_DB, a job
        ' is loaded, a sort exists and the piece type is LETTER, FLAT or CARD. Because of Option
        ' Compare Text, "letter" also matches, while "PARCEL" leaves it disabled.
        mnuToolsEDIMB.Enabled = False

        If ImpFile.currentCountryMode = "US_DB" Then
            With ImpFile.soptions
                mnuToolsEDIMB.Enabled = ImpFile.jobLoaded And ImpFile.hasSort And ((.PieceType = "LETTER") Or (.PieceType = "FLAT") Or (.PieceType = "CARD"))
            End With
        End If
    End Sub

    Public Sub MnuToolsAcronyms_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsAcronyms.Click
        Using form = New FormViewAcronyms2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuToolsEDIMB_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsEDIMB.Click
        Dim bClosedAdo = False
        Try
            ' The ADO connection is closed so DBOLE can open the work database read-write. It is
            ' reopened only if this call closed it, so a connection that was already closed stays
            ' closed.
            bClosedAdo = ImpFile.CloseADO()

            Using db = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                CheckIMBEncodingAndRun(Me, db, ImpFile.jobLoaded, ImpFile.currentCountryMode, ImpFile.hasSort, ImpFile.soptions, ImpFile.mdo)
            End Using
        Finally
            If bClosedAdo Then ImpFile.OpenADO()

        End Try

    End Sub

    Public Sub MnuToolsGender_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsGender.Click
        Using form = New FormViewGender2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuToolsiFuse_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsiFuse.Click
        Dim fusePath As String

        ' The form is disabled for the license and file checks. Every branch falls through to
        ' Setup_RestoreState at the end.
        Setup_Disable()
        If Subscription.VerifyProductSub(Subscription.ProductCodes.iFuse) Then

            If System.IO.File.Exists(AddDirSep(GetApplicationPath) & "iFuse64.exe") Then
                If ImpFile.jobLoaded Then
                    ' On Yes, the job is saved first and its path is passed after /f, wrapped in
                    ' Chr(34) quotes so spaces in the path survive.
                    If MsgBox("Would you like to add this job to the beginning of the list?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress") = MsgBoxResult.Yes Then
                        fusePath = Save_Job_Filename(ImpFile.JOBNAME, True)
                        Call Shell(AddDirSep(GetApplicationPath) & "iFuse64.exe" + Le(" /s /f " & Chr(34) & fusePath & Chr(34)), AppWinStyle.NormalFocus)
                    Else
                        Call Shell(AddDirSep(GetApplicationPath) & "iFuse64.exe" + Le(" /s "), AppWinStyle.NormalFocus)
                    End If
                Else
                    Call Shell(AddDirSep(GetApplicationPath) & "iFuse64.exe" + Le(" /s "), AppWinStyle.NormalFocus)
                End If
            Else
                Call MsgBox(Lt("Unable to locate ") + AddDirSep(GetApplicationPath) + "iFuse64.exe", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Download"))
            End If
        Else
            Call MsgBox(Lt("Unable to verify iFuse license. Please contact Flagship Support"), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Error"))
        End If
        Setup_RestoreState()
    End Sub

    Private Sub MnuToolsQRC_DropDownOpened(sender As Object, e As EventArgs) Handles mnuToolsQRC.DropDownOpened
        ' Creating a campaign needs only a loaded job. The encoder and reports also need a nonzero
        ' QRCampaignID, and the all-reports item is not toggled here.
        mnuToolsQRCCreate.Enabled = ImpFile.jobLoaded
        mnuToolsQRCEncoder.Enabled = ImpFile.jobLoaded And ImpFile.QRCampaignID <> 0
        mnuToolsQRCReports.Enabled = ImpFile.jobLoaded And ImpFile.QRCampaignID <> 0
    End Sub

    Public Sub MnuToolsQRCCreate_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsQRCCreate.Click
        ' Each QR handler builds its own QRCc from the user input and output paths and disposes it
        ' when the action returns.
        Using rco = New QRCc(GetUserInputPath(), GetUserOutputPath())
            rco.StartCampaign()
        End Using
    End Sub

    Public Sub MnuToolsQRCEncoder_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsQRCEncoder.Click
        Using rcc = New QRCc(GetUserInputPath(), GetUserOutputPath())
            rcc.DoQRSaveQRCodesToDisk(ImpFile.QRCampaignID)
        End Using
    End Sub

    Public Sub MnuToolsQRCReports_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsQRCReports.Click

        Using qst = New QRCc(GetUserInputPath(), GetUserOutputPath())
            qst.ViewReports()
        End Using

    End Sub

    Private Sub MnuToolsQRCAllReports_Click(sender As Object, e As EventArgs) Handles mnuToolsQRCAllReports.Click
        ' The Finally block restores the cursor and form state even if loading the reports throws.
        Try
            Cursor = Cursors.WaitCursor
            Setup_Disable()
            Using qst = New QRCc(GetUserInputPath(), GetUserOutputPath())
                qst.ViewAllReports()
            End Using
        Finally
            Cursor = Cursors.Default
            Setup_RestoreState()
        End Try
    End Sub

    Public Sub MnuToolsUserAcronyms_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsUserAcronyms.Click
        Using form = New FormUserAcronym2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuUnSort_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuUnSort.Click
        Cursor = Cursors.WaitCursor

        ' CA_DB unsorts only Canadian data and US_DB only US data. Any other mode, including an
        ' empty one, runs both unsorts.
        Select Case ImpFile.currentCountryMode
            Case "CA_DB"
                CA_Unsort(False)
            Case "US_DB"
                US_Unsort()
            Case Else
                Call US_Unsort()
                Call CA_Unsort(False)
        End Select

        'refresh record count display
        SetRecordCountADO(False)

        ' This handler has no Try block, so an exception from either unsort leaves the wait cursor
        ' showing.
        Cursor = Cursors.Default
    End Sub

    Public Sub MnuUpperLower_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuUpperLower.Click
        Using form = New FormFieldFormatting()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuUSContainer_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuUSContainer.Click

        Dim labelInfo As USLabelOptions
        Dim adoClosed = False
        Dim mailPlanFile As String

        labelInfo = New USLabelOptions()

        Try

            ' Outside US_DB nothing is generated, but the Finally block still calls UnsetPBar even
            ' though SetPBar never ran.
            If (ImpFile.currentCountryMode = "US_DB") Then

                adoClosed = ImpFile.CloseADO()

                SetPBar(Lt("Generating US Tray/Sack Labels"))

                ' Tray labels get every input file separated by spaces. The package handler passes
                ' only the first file's name with its path stripped.
                labelInfo.ImportFileName = ImpFile.GetAllInputFilesSeperatedByASpace
                labelInfo.JobName = ImpFile.JOBNAME
                labelInfo.PDFFileName = String.Empty
                labelInfo.Workname = ImpFile.WorkName


                Using lab = New LCPUSLabels()

                    ' The options are serialised to XML for the label component. A non-blank
                    ' return is shown to the user as an information message.
                    mailPlanFile = lab.PrintTrayLabel(labelInfo.ToXML, False)

                    If Not String.IsNullOrWhiteSpace(mailPlanFile) Then
                        IAddressMessage(Nothing, MessageType.mtInformation, mailPlanFile, Lt("iAddress US Labels"))
                    End If

                End Using

                labelInfo = Nothing
            End If

        Catch ex As Exception
            Call GenericException(ex, Le("IADD:2067"), Lt("US Tray/Sack Labels"))

        Finally
            If adoClosed Then
                ImpFile.OpenADO()
            End If
            UnsetPBar()
        End Try

    End Sub

    Public Sub MnuUserGender_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuUserGender.Click
        Using form = New FormUserGender2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuUSPackageLabel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuUSPackageLabel.Click

        Dim labelInfo As USLabelOptions
        Dim adoClosed As Boolean = False
        Dim mailPlanFile As String

        labelInfo = New USLabelOptions()

        Try

            If (ImpFile.currentCountryMode = "US_DB") Then

                adoClosed = ImpFile.CloseADO()

                ' Reads inputFileOptions(0), which relies on at least one entry existing.
                ' ClearJobInformationForNewStart guarantees one.
                labelInfo.ImportFileName = StripPathName(ImpFile.inputFileOptions(0).originalInputFile)
                labelInfo.JobName = ImpFile.JOBNAME
                labelInfo.PDFFileName = String.Empty
                labelInfo.Workname = ImpFile.WorkName

                SetPBar(Lt("Generating US Package Labels"))

                Using lab = New LCPUSLabels()
                    ' Unlike tray labels, a non-blank result here is shown as an OK-only warning.
                    mailPlanFile = lab.PrintPackageLabel(labelInfo.ToXML, False)

                    If Not String.IsNullOrWhiteSpace(mailPlanFile) Then
                        IAddressMessage(mailPlanFile, MessageType.mtWarningOKOnly)
                    End If

                End Using

            End If

        Catch ex As Exception
            Call GenericException(ex, Le("IADD:2067"), "US Package Labels")

        Finally
            If adoClosed Then
                ImpFile.OpenADO()
            End If
            UnsetPBar()
        End Try

    End Sub

    Public Sub MnuValidation_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuValidation.Click
        ' Overwrites the job's Canadian correction options with a fixed set before validating.
        ' These values stay on ImpFile after the call and are not restored.
        ImpFile.caCorrectionOptions.UseAccents = False
        ImpFile.caCorrectionOptions.ShortenStreet = True
        ImpFile.caCorrectionOptions.TwoLine = True
        ImpFile.caCorrectionOptions.ForceOneLine = False
        ImpFile.caCorrectionOptions.UpperLowerCase = True
        ImpFile.caCorrectionOptions.WesternStyle = False
        ImpFile.caCorrectionOptions.UpdateValid = False
        ImpFile.caCorrectionOptions.UpdateLVR = False
        ImpFile.caCorrectionOptions.StandardizeCity = False
        ImpFile.caCorrectionOptions.SpacePostalCode = True
        ImpFile.caCorrectionOptions.MinSERPRural = False
        ImpFile.caCorrectionOptions.LanguageCode = "3"
        CorrectionValidationCommon(ImpFile.caCorrectionOptions, False)
    End Sub

    Public Sub MnuValidationReport2_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuValidationReport2.Click
        ' Forwards to the main validation-report handler, passing mnuValidationReport as the
        ' sender in place of this item.
        Call MnuValidationReport_Click(mnuValidationReport, New EventArgs())
    End Sub

    Public Sub MnuValidGenderization_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuValidGenderization.Click
        Using form = New FormRealGenderization2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuVersion_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuVersion.Click
        Using form = New FormVersionDetails2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Public Sub MnuViewPostalRatesUS_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuViewPostalRatesUS.Click
        LaunchBrowser("http://pe.usps.gov/text/dmm300/Notice123.htm")
    End Sub

    Public Sub MnuWindowsPrint_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuWindowsPrint.Click
        Using form = New FormWindowsLabels2()
            form.ShowDialog(Me)
        End Using
    End Sub

#End Region

    Public Sub MnuMergeJob_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuMergeJob.Click
        ' MergeFlag stays True while the merge UI runs and is cleared on both exits. The filename
        ' and path are saved so a failed merge can restore them.
        MergeFlag = True
        Dim fn As String = ImpFile.filename
        Dim path As String = ImpFile.path
        Dim ok As Boolean

        ' The temporary recordset is closed before its database so the work file is not held open
        ' during job creation.
        If Not ImpFile.Rstemp Is Nothing Then
            ImpFile.Rstemp.Close()
            ImpFile.Rstemp = Nothing
        End If

        If Not ImpFile.DbTemp Is Nothing Then
            ImpFile.DbTemp.Close()
            ImpFile.DbTemp = Nothing
        End If

        Dim inp As New InputFileOptions
        ' The new entry is appended before the UI runs. On failure, Take(Length - 1) removes only
        ' that last entry; for example, 2 entries grow to 3 and return to 2.
        ImpFile.inputFileOptions.Add(inp)
        ok = DoCreateJobFile_UI(inp)
        If ok = False Then
            ImpFile.inputFileOptions = ImpFile.inputFileOptions.Take(ImpFile.inputFileOptions.Length - 1).ToArray()

            If Not ImpFile.Rstemp Is Nothing Then
                ImpFile.Rstemp.Close()
                ImpFile.Rstemp = Nothing
            End If

            If Not ImpFile.DbTemp Is Nothing Then
                ImpFile.DbTemp.Close()
                ImpFile.DbTemp = Nothing
            End If

            ' After a failed merge, the work database and its addlist table are reopened so the
            ' existing job is usable again.
            ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)

            ImpFile.filename = fn
            ImpFile.path = path
            MergeFlag = False
            Setup_Before_Validation()

            Exit Sub
        End If
        ' On success, FinalizeCreate is called with isMerge True, which skips rewriting the save
        ' and merge tables.
        MergeFlag = False
        Setup_RestoreState()
        Call FinalizeCreate("MergeJob", True)
    End Sub

    Public Sub MnuCreateJob_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuCreateJob.Click
        CreateProjectStart()
    End Sub

    ''' <summary>
    ''' Asks before abandoning a loaded job; No leaves it untouched. Job state is reset before the
    ''' create UI runs, and FinalizeCreate and the exit log entry run only when creation succeeds.
    ''' </summary>
    Public Sub CreateProjectStart()
        FileLog(LOG_FILE_STOPWATCH, "Enter CreateProjectStart")
        Dim sw = Stopwatch.StartNew()
        sw.Reset()
        sw.Start()

        If ImpFile.jobLoaded Then
            If MsgBox(Lt("Do you want to abandon your open job?") & vbNewLine & Le("[") & ImpFile.JOBNAME & Le("]") & vbNewLine & Lt("Unsaved changes will be lost."), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Abandon")) = MsgBoxResult.No Then
                Exit Sub
            Else
                Close_Job()
            End If
        End If

        ClearJobInformationForNewStart()

        If DoCreateJobFile_UI(ImpFile.inputFileOptions(0)) Then
            Call FinalizeCreate("CreateJob", False)
            sw.Stop()
            FileLog(LOG_FILE_STOPWATCH, "Exit CreateProjectStart:" & sw.Elapsed.ToString())
        End If
    End Sub

    ''' <summary>
    ''' ReDim to bound 0 leaves exactly one fresh InputFileOptions. The merge list, country mode and
    ''' loaded flag are also reset, so no earlier job data carries into the new one.
    ''' </summary>
    Private Sub ClearJobInformationForNewStart()

        MergeFlag = False
        ImpFile.mergedFiles.clear()
        ReDim ImpFile.inputFileOptions(0)
        ImpFile.inputFileOptions(0) = New InputFileOptions()
        ImpFile.currentCountryMode = String.Empty
        ImpFile.jobLoaded = False
        Setup_Before_Job()

    End Sub

    ''' <summary>
    ''' Runs in this order: refresh the record count, show the flag, save the tables (loaded
    ''' non-merge jobs only), clear the global table name, close the schema, then auto-save under
    ''' autoSaveJobName.
    ''' </summary>
    Public Sub FinalizeCreate(autoSaveJobName As String, isMerge As Boolean)
        FileLog(LOG_FILE_STOPWATCH, "Enter FinalizeCreate")
        Dim sw = Stopwatch.StartNew()
        sw.Reset()
        sw.Start()

        SetRecordCountADO(False)

        ShowFlag()

        ' And evaluates both operands, which is harmless here because both are plain Boolean
        ' values.
        If (ImpFile.jobLoaded And Not isMerge) Then
            fieldsLoaded = False
            Call WriteSaveTable(ImpFile)
            WriteMergeFileTable(ImpFile.DbTemp, ImpFile.mergedFiles)
        End If
        modGlobal.globalTableNameVariable = ""

        CloseSchema()

        Call Auto_Save_Job(autoSaveJobName, True, False, False)
        sw.Stop()
        FileLog(LOG_FILE_STOPWATCH, "Exit FinalizeCreate:" & sw.Elapsed.ToString())
    End Sub

End Class
