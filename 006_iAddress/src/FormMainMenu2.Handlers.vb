' Menu handlers for the main window, most of which either call a module routine or open a form
' modally inside a Using block so the form is disposed when it closes. Several handlers branch on
' ImpFile.currentCountryMode and call the US routine for "US_DB", the international form for
' "INT_DB" or a Canadian routine otherwise. Many then call SetRecordCountADO(False) so the window
' reflects the changed records. The job state in ImpFile and the options in JobFlow(0) are shared:
' a handler clears a flag, shows a jobWiz page that may set it, and acts only if the flag is set
' afterwards. Option Compare Text makes every string comparison in the file case-insensitive,
' including the country-mode tests.
Option Compare Text

Imports System.ComponentModel
Imports System.IO

' FormMainMenu2: handlers of the main window's menu items. Each hands on to the function or form of
' the program that does the item's job, as the item's name, its menu and the code around it point
' to.
Partial Friend Class FormMainMenu2

#Region "File"

    Private Sub FormMainMenu2_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Closing the window asks to save an unsaved job first; Cancel there keeps the window open.
        If Not DoExitRoutine(False) Then e.Cancel = True
    End Sub

    Private Sub MnuCreateFixedJob_Click(sender As Object, e As EventArgs) Handles mnuCreateFixedJob.Click
        ' The create dialog asks the layout of a text file; fixed length is one of its choices
        ' (FormSelectTextFormat2 -> FormFixedLength2.DoFixedLength).
        CreateProjectStart()
    End Sub

    ''' <summary>
    ''' Builds a job from an ODBC table: confirm abandoning any open job, get a connection string,
    ''' pick a table, then reset the job information and create from the first input option. Once
    ''' Yes is answered, the open job is closed even if a later dialog is cancelled.
    ''' </summary>
    Private Sub MnuCreateODBCJob_Click(sender As Object, e As EventArgs) Handles mnuCreateODBCJob.Click
        If ImpFile.jobLoaded Then
            ' Answering No keeps the open job and leaves at once. Any other answer falls through
            ' to Close_Job.
            If MsgBox(Lt("Do you want to abandon your open job?") & vbNewLine & Le("[") & ImpFile.JOBNAME & Le("]") & vbNewLine & Lt("Unsaved changes will be lost."), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Abandon")) = MsgBoxResult.No Then
                Exit Sub
            End If
            Close_Job()
        End If
        Dim connectionString As String
        Using dialog As New FormODBCConnections
            connectionString = dialog.GetConnectionString(Me)
        End Using
        ' A blank string from the connection dialog stops the handler before any job information
        ' is cleared.
        If String.IsNullOrWhiteSpace(connectionString) Then Exit Sub
        Using tables As New FormSelectTable2
            ' This call returns nothing. The chosen table is read back afterwards from
            ' globalTableNameVariable.
            tables.getTableNameFromODBC(Me, connectionString)
        End Using
        ' A blank table name also stops the handler here, so ClearJobInformationForNewStart only
        ' runs once both a connection and a table are known.
        If String.IsNullOrWhiteSpace(globalTableNameVariable) Then Exit Sub

        ClearJobInformationForNewStart()
        ' inputFileOptions(0) is read after the reset above, so the connection string and table go
        ' into the freshly cleared first input option.
        Dim inp As InputFileOptions = ImpFile.inputFileOptions(0)
        inp.InputFile = connectionString
        inp.tableName = globalTableNameVariable
        inp.SetODBC(connectionString)
        ' FinalizeCreate only runs when CreateJobFromOpenSource returned True.
        If CreateJobFromOpenSource(inp) Then FinalizeCreate("CreateJob", False)
    End Sub

    ''' <summary>
    ''' DoCreateJobFile_UI for a source that is not a file (an ODBC table): the same steps without
    ''' the file dialog.
    ''' </summary>
    Private Function CreateJobFromOpenSource(ByRef inFileOption As InputFileOptions) As Boolean
        ' result starts False, so an early Return or an exception yields False unless every step
        ' succeeds.
        Dim result As Boolean = False
        Try
            ' The menus are disabled and reset to the no-job state before the database is read.
            ' The Finally block sets them again to match whether a job ended up loaded.
            Setup_Disable()
            Setup_Before_Job()
            INDICATORS(True, True, False, Lt("Reading in Database"), 0)
            result = DoCreateJobFile(inFileOption)
            ' Both DoCreateJobFile and SetImportDBRS must succeed before the mapping dialog is
            ' shown. SetImportDBRS gets an empty third argument on this path.
            If result AndAlso SetImportDBRS(Me, inFileOption, "") Then
                ' The progress indicator is turned off before the modal mapping dialog appears.
                INDICATORS(False, False, False, "-1", -1)
                Using frmSelectAddress As New FormSelectAddress2
                    frmSelectAddress.Option_Creating = False
                    ' Returning here still runs the Finally block below, so the indicators and
                    ' menus are reset on this path too.
                    If Not frmSelectAddress.SetRecordSet(ImpFile.rsADO, inFileOption) Then Return False
                    ' A Cancel from the mapping dialog leaves the job flow as it is. Any other
                    ' result calls clearJobFlow, while result stays True either way.
                    If frmSelectAddress.DoImportFileMapping(Me) <> DialogResult.Cancel Then clearJobFlow()
                    frmSelectAddress.Option_Creating = True
                End Using
            Else
                result = False
            End If
        Catch ex As Exception
            ' Exceptions are reported through GenericException with the code IADD:2000 and are not
            ' rethrown. The method then returns False.
            GenericException(ex, Le("IADD:2000"), Lt("Unexpected Error"))
            result = False
        Finally
            ' Runs on every path: indicators off, menus chosen by ImpFile.jobLoaded, and SAVED set
            ' to False so the new job counts as unsaved.
            INDICATORS(False, False, False, "-1", -1)
            If ImpFile.jobLoaded Then Setup_Before_Validation() Else Setup_Before_Job()
            SAVED = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Address Miner: a successful Run feeds its configuration file to the automation.
    ''' AddressMinerLoad is True only while that automation call runs.
    ''' </summary>
    Public Sub MnuADM_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuADM.Click
        AddressMiner = New ADM
        If AddressMiner.Run() Then
            AddressMinerLoad = True
            Run_automation(AddressMiner.configFile, False, True)
            AddressMinerLoad = False
        ElseIf AddressMiner.errorStr <> "" Then
            MsgBox(AddressMiner.errorStr, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Lt("Address Miner"))
        End If
    End Sub

    Private Sub MnuOpenRecentJobs_Click(sender As Object, e As EventArgs) Handles mnuOpenRecentJobs.Click
        ' The start screen lists the recent (and auto-saved) jobs and opens the one chosen.
        Using s As New FormStartupScreen2
            s.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuJobWizardCanada_Click(sender As Object, e As EventArgs) Handles mnuJobWizardCanada.Click
        DoJobWiz()
    End Sub

    Private Sub MnuJobWizardUnitedStates_Click(sender As Object, e As EventArgs) Handles mnuJobWizardUnitedStates.Click
        ' The wizard gets the centre of the main window, computed with integer division. For
        ' example, a window at (100, 50) sized 800 by 601 gives (100 + 400, 50 + 300) = (500,
        ' 350).
        DoJobWizUS(New Point(Me.Location.X + Me.Size.Width \ 2, Me.Location.Y + Me.Size.Height \ 2))
    End Sub

    Private Sub MnuJobWizardRun_Click(sender As Object, e As EventArgs) Handles mnuJobWizardRun.Click
        RunJobWizJob()
    End Sub

    Private Sub MnuExportDatabase_Click(sender As Object, e As EventArgs) Handles mnuExportDatabase.Click
        Using export As New FormExportDatabase2
            export.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuFileExtendedExport_Click(sender As Object, e As EventArgs) Handles mnuFileExtendedExport.Click
        ' The wizard's export page (jobWiz part 5) fills the options; the export runs once it is
        ' accepted.
        JobFlow(0).automationExportOption.ExtendedExport.doExport = False
        ' doExport was cleared just before this call. A True left over from an earlier export
        ' therefore cannot start an export unless the page sets it again.
        DoJobWizPartCDN(5, 0, JobWizPartXml(String.Empty))
        If JobFlow(0).automationExportOption.ExtendedExport.doExport Then
            ExtendedExport(JobFlow(0).automationExportOption.ExtendedExport)
        End If
    End Sub

    Private Sub MnuCompanyInformation_Click(sender As Object, e As EventArgs) Handles mnuCompanyInformation.Click
        Using customers As New FormCustomerData2
            customers.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuPreferences_Click(sender As Object, e As EventArgs) Handles mnuPreferences.Click
        ' Preferences does exactly what the gear icon does.
        MnuIconGear_Click(sender, e)
    End Sub

    ''' <summary>The job's database, table and fields, as the jobWiz parts read them.</summary>
    Private Function JobWizPartXml(ByVal extra As String) As String
        ' Builds a MAIN element holding DATABASE, TABLE, JOBNAME, COMPANY, JOBDATE (yyyy-MM-dd),
        ' the field list from GetFieldsXML and a fixed FILETYPE of MDB, with extra appended
        ' verbatim before the closing tag. It reads ImpFile.DbTemp and ImpFile.Rstemp directly, so
        ' an open job's database and recordset must exist. Only the job name and company pass
        ' through FilterXMLCharacters.
        Return "<MAIN>" & vbCrLf &
               "<DATABASE>" & ImpFile.DbTemp.Name & "</DATABASE>" & vbCrLf &
               "<TABLE>" & ImpFile.Rstemp.Source.ToString() & "</TABLE>" & vbCrLf &
               "<JOBNAME>" & FilterXMLCharacters(ImpFile.JOBNAME) & "</JOBNAME>" & vbCrLf &
               "<COMPANY>" & FilterXMLCharacters(ImpFile.company.CustomerName) & "</COMPANY>" & vbCrLf &
               "<JOBDATE>" & ImpFile.mailingDate.ToString("yyyy-MM-dd") & "</JOBDATE>" & vbCrLf &
               GetFieldsXML(ImpFile.Rstemp) &
               "<FILETYPE>MDB</FILETYPE>" & vbCrLf & extra &
               "</MAIN>"
    End Function

#End Region

#Region "Address management and lookup"

    Private Sub MnuCorrectionValidation_Click(sender As Object, e As EventArgs) Handles mnuCorrectionValidation.Click
        ' Under Option Compare Text these cases match the mode in any letter case. Every mode
        ' other than "US_DB" and "INT_DB" takes the Canadian path.
        Select Case ImpFile.currentCountryMode
            Case "US_DB"
                Using options As New FormUSCorrectOptions
                    ' Cancelling the US options dialog exits before the correction and before the
                    ' record-count refresh at the end.
                    If options.ShowCorrectionOptions(Me, False) = DialogResult.Cancel Then Exit Sub
                End Using
                ' The US correction gets no correction customer, plus the JSON of a Customer built
                ' from "0" as the main customer.
                DoCorrectionValidation(Nothing, New Customer("0").jsonCustomer)
            Case "INT_DB"
                Using international As New FormInternationalValidation
                    international.SetupForm()
                    international.ShowDialog(Me)
                End Using
            Case Else
                CorrectionValidationCommon(ImpFile.caCorrectionOptions, True)
        End Select
        ' Reached by every branch except the cancelled US options, so the record count is
        ' refreshed after each correction run.
        SetRecordCountADO(False)
    End Sub

    Private Sub MnuAddMgtUnCorrect_Click(sender As Object, e As EventArgs) Handles mnuAddMgtUnCorrect.Click
        DoUncorrect(True, True, True)
    End Sub

    Private Sub MnuCASSForm_Click(sender As Object, e As EventArgs) Handles mnuCASSForm.Click
        ShowCassForm()
    End Sub

    Private Sub MnuAddressmanagementPCT_Click(sender As Object, e As EventArgs) Handles mnuAddressmanagementPCT.Click
        Using pct As New FormPCT2
            pct.OpenPCT(Me)
        End Using
    End Sub

    Private Sub MnuFilterMailing_Click(sender As Object, e As EventArgs) Handles mnuFilterMailing.Click
        Using f As New FormFilterMailing2
            f.StartFilterWithOptions(Me, "_SSTab1_TabPage0")
        End Using
    End Sub

    Private Sub MnuLookupAddress_Click(sender As Object, e As EventArgs) Handles mnuLookupAddress.Click
        Using lookup As New FormSearch2
            lookup.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuAddressLookUpUS_Click(sender As Object, e As EventArgs) Handles mnuAddressLookUpUS.Click
        ' The US data is opened once for the window (its USPostal) and handed to the lookup, as the
        ' database view does for its own lookup.
        If USPostal Is Nothing Then
            USPostal = New USAZip4
            ' openData returns an error text, and blank means the data opened. The options and the
            ' path come from the job's US correction settings.
            Dim returnString As String = USPostal.openData(ImpFile.USCorrectionOptions, GetUSDataCurrentPath)
            If Not String.IsNullOrWhiteSpace(returnString) Then
                MsgBox(Lt("Load Database failed:") & returnString, vbOKOnly Or vbCritical, "iAddress™")
                ' On failure the field is set back to Nothing, so the next click tries to open the
                ' data again instead of reusing a broken instance.
                USPostal = Nothing
                Exit Sub
            End If
        End If
        Using lookup As New FormUSSearch
            ' The lookup form receives the window's shared instance and does not open its own.
            lookup.USPostal = USPostal
            lookup.UsLookupStart(Me)
        End Using
    End Sub

    Private Sub MnuGeocodingRun_Click(sender As Object, e As EventArgs) Handles mnuGeocodingRun.Click
        RunAutoGeoCode()
    End Sub

#End Region

#Region "Move update"

    Private Sub MnuMoveUpdateProcess_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateProcess.Click
        If ImpFile.currentCountryMode = "US_DB" Then
            ' The US move update gets its title and the window centre, worked out as in the US job
            ' wizard handler.
            RunAutoNcoaUS(Lt("NCOAlink"), New Point(Me.Location.X + Me.Size.Width \ 2, Me.Location.Y + Me.Size.Height \ 2))
        Else
            RunMoveUpdateCA(False, False)
        End If
        ' Refreshes the record count after either country's run. The CMA-only and CDL-only
        ' handlers below do not call this.
        SetRecordCountADO(False)
    End Sub

    Private Sub MnuMoveUpdateCMAOnly_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateCMAOnly.Click
        RunMoveUpdateCA(True, False)
    End Sub

    Private Sub MnuMoveUpdateCDLOnly_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateCDLOnly.Click
        RunMoveUpdateCA(False, True)
    End Sub

    ''' <summary>
    ''' The Canadian move update: the wizard's NCOA page (jobWiz part 2, DNM/CDL only as asked),
    ''' then the run, its reports and the save, as the automation's job does them.
    ''' </summary>
    Private Sub RunMoveUpdateCA(ByVal cmaOnly As Boolean, ByVal cdlOnly As Boolean)
        ' These three flags are cleared before the wizard page, so that the page's own choices
        ' decide below whether anything runs.
        With JobFlow(0).moveUpdateOption
            .NcoaDoNcoa = False
            .NcoaOnlyCMA = False
            .NcoaOnlyCDL = False
        End With
        ' jobWiz part 2 receives the job XML with DNMONLY and CDLONLY elements built from the two
        ' arguments, converted by BooleanToYesNo.
        DoJobWizPartCDN(2, 0, JobWizPartXml("<DNMONLY>" & BooleanToYesNo(cmaOnly) & "</DNMONLY>" & vbCrLf &
                                            "<CDLONLY>" & BooleanToYesNo(cdlOnly) & "</CDLONLY>" & vbCrLf))
        With JobFlow(0).moveUpdateOption
            ' If none of the four options is set after the page, the handler ends without
            ' processing, printing or saving.
            If Not (.NcoaDoNcoa Or .NcoaDoNcoaTest Or .NcoaOnlyCMA Or .NcoaOnlyCDL) Then Exit Sub
            Dim index As Integer = 0
            ' The test option is passed as "Y" or "N". Reports are printed and the job saved under
            ' "NCOA" only when the process call returns 0.
            If Auto_part_ncoaProcess(index, If(.NcoaDoNcoaTest, "Y", "N")) = 0 Then
                Auto_part_ncoaReportPrint(index, .NcoaDoNcoaTest)
                Auto_Save_Job("NCOA", True, False)
            End If
        End With
    End Sub

    Private Sub MnuMoveUpdateundo_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateundo.Click
        ' Undo picks the US or the Canadian restore by country mode, then refreshes the record
        ' count like the other move-update actions.
        If ImpFile.currentCountryMode = "US_DB" Then RestoreNCOAUS() Else RestoreNCOA()
        SetRecordCountADO(False)
    End Sub

    Private Sub MnuMoveUpdateview_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateview.Click
        Using view As New FormNCOAview2
            view.DoView(True)
        End Using
    End Sub

    Private Sub MnuMoveUpdateExportAudit_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateExportAudit.Click
        ExportMoveUpdate(0)
    End Sub

    Private Sub MnuMoveUpdateExportDatabase_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateExportDatabase.Click
        ExportMoveUpdate(2)
    End Sub

    ''' <summary>0 exports the matches (the audit of the changes), 2 every record.</summary>
    Private Sub ExportMoveUpdate(ByVal which As Short)
        Using dialog As New FormNCOAexport2
            ' The same which value goes to the US or the Canadian export routine of the same
            ' dialog, chosen by the job's country mode.
            If ImpFile.currentCountryMode = "US_DB" Then dialog.DoNcoaExportUS(which) Else dialog.DoNcoaExport(which)
        End Using
    End Sub

    Private Sub MnuMoveUpdateAccountStatus_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateAccountStatus.Click
        Using account As New FormNCOAaccount2
            ' The US account is asked with the job's SAS accounting ID, as the US move update does.
            account.ShowAccount(GetAccountInfo(), GetAccountInfoUS(JobFlow(0).doSASAccounting))
        End Using
    End Sub

    Private Sub MnuMoveUpdateReportsTransaction_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsTransaction.Click
        ' As the job's own report print does (Auto_part_ncoaReportPrint): DNM and CDL counts when the
        ' last run asked for them.
        Dim country As String = If(ImpFile.currentCountryMode = "US_DB", "US", "CA")
        With JobFlow(0).moveUpdateOption
            ' Each count flag is the Or of the run option and the only option. For example,
            ' NcoaRunCMA False with NcoaOnlyCMA True gives True.
            LoadNcoaReports(2, 1, 0, String.Empty, country, False, .NcoaRunCMA Or .NcoaOnlyCMA, .NcoaRunCDL Or .NcoaOnlyCDL)
        End With
    End Sub

    ' Activity reports: 1 summary, 2 one month, 3 three months, 4 one year (GetActivityReport).
    Private Sub MnuMoveUpdateActivityCASummary_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActivityCASummary.Click
        LoadNcoaReports(1, 1, 1, String.Empty, "CA", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActivityCA1Month_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActivityCA1Month.Click
        LoadNcoaReports(1, 1, 2, String.Empty, "CA", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActivityCA3Month_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActivityCA3Month.Click
        LoadNcoaReports(1, 1, 3, String.Empty, "CA", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActicityCA1Year_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActicityCA1Year.Click
        LoadNcoaReports(1, 1, 4, String.Empty, "CA", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActivityUSSummary_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActivityUSSummary.Click
        LoadNcoaReports(1, 1, 1, String.Empty, "US", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActivityUS1Month_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActivityUS1Month.Click
        LoadNcoaReports(1, 1, 2, String.Empty, "US", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActivityUS3Month_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActivityUS3Month.Click
        LoadNcoaReports(1, 1, 3, String.Empty, "US", False, False, False)
    End Sub
    Private Sub MnuMoveUpdateActicityUS1Year_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateActicityUS1Year.Click
        LoadNcoaReports(1, 1, 4, String.Empty, "US", False, False, False)
    End Sub

    ' The US NCOAlink reports, stored in the job's NCOAReports table under these names
    ' (modNCOAUS.WriteReportFilesToJob).
    Private Sub MnuMoveUpdateReportsMatchessummary_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsMatchessummary.Click
        LoadHTMLReport("Matches Summary")
    End Sub
    Private Sub MnuMoveUpdateReportsCountsbykey_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsCountsbykey.Click
        LoadHTMLReport("Counts by Key")
    End Sub
    Private Sub MnuMoveUpdateReportsEffectivemovedatedistribution_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsEffectivemovedatedistribution.Click
        LoadHTMLReport("Effective Move Date Distribution")
    End Sub
    Private Sub MnuMoveUpdateReportsFootnote_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsFootnote.Click
        LoadHTMLReport("Footnote")
    End Sub
    Private Sub MnuMoveUpdateReportsMatchesbystate_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsMatchesbystate.Click
        ' Only this report name passes through Lt, so the name handed to LoadHTMLReport is
        ' whatever Lt returns in the current language. The other names are passed as written.
        LoadHTMLReport(Lt("Matches by State"))
    End Sub
    Private Sub MnuMoveUpdateReportsMovetypebymonth_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsMovetypebymonth.Click
        LoadHTMLReport("Move Type by Month")
    End Sub
    Private Sub MnuMoveUpdateReportsMovesbygenderandmonth_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsMovesbygenderandmonth.Click
        LoadHTMLReport("Moves By Gender and Month")
    End Sub
    Private Sub MnuMoveUpdateReportsMoveswithinstate_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsMoveswithinstate.Click
        LoadHTMLReport("Moves Within State")
    End Sub
    Private Sub MnuMoveUpdateReportsNationaldeliveryindex_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsNationaldeliveryindex.Click
        LoadHTMLReport("National Delivery Index")
    End Sub
    Private Sub MnuMoveUpdateReportsSummarybykey_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateReportsSummarybykey.Click
        LoadHTMLReport("Summary by Key")
    End Sub

#End Region

#Region "Presort, labels and electronic files"

    Private Sub MnuPresort_Click(sender As Object, e As EventArgs) Handles mnuPresort.Click
        ' Opening the menu sets the electronic-file items for the job's country.
        mnuPresortElectronicfiles_DropDownOpened(mnuPresortElectronicfiles, e)
    End Sub

    Private Sub MnuMachineableAddon_Click(sender As Object, e As EventArgs) Handles mnuMachineableAddon.Click
        ' The form from GetFormMachineableMailPrep is shown modally, and the record count is
        ' refreshed once it closes.
        GetFormMachineableMailPrep().ShowDialog(Me)
        SetRecordCountADO(False)
    End Sub

    Private Sub MnuPrintAllLabelsNewLables_Click(sender As Object, e As EventArgs) Handles mnuPrintAllLabelsNewLables.Click
        DoPrintAllLabelsNewLabels(False)
    End Sub
    Private Sub MnuContainersNewLabels_Click(sender As Object, e As EventArgs) Handles mnuContainersNewLabels.Click
        ' Across these four container handlers, the stackable items pass True as the first
        ' argument and the legal items pass True as the second. The remaining arguments are the
        ' same in all four.
        CreateCAContainerLabels(False, False, True, "", False)
    End Sub
    Private Sub MnuContainersNewLabelsStackable_Click(sender As Object, e As EventArgs) Handles mnuContainersNewLabelsStackable.Click
        CreateCAContainerLabels(True, False, True, "", False)
    End Sub
    Private Sub MnuPresortContainerStandardLegal_Click(sender As Object, e As EventArgs) Handles mnuPresortContainerStandardLegal.Click
        CreateCAContainerLabels(False, True, True, "", False)
    End Sub
    Private Sub MnuPresortContainerStackableLegal_Click(sender As Object, e As EventArgs) Handles mnuPresortContainerStackableLegal.Click
        CreateCAContainerLabels(True, True, True, "", False)
    End Sub
    Private Sub MnuBundleNewLabels_Click(sender As Object, e As EventArgs) Handles mnuBundleNewLabels.Click
        ' The bundle handlers differ only in the first argument, which is True for the stackable
        ' item.
        CreateCABundleLabels(False, True)
    End Sub
    Private Sub MnuBundleNewLabelsStackable_Click(sender As Object, e As EventArgs) Handles mnuBundleNewLabelsStackable.Click
        CreateCABundleLabels(True, True)
    End Sub

    ' Pallet labels: paper 1 is Letter, 5 Legal (PDFSharpW.ConvertPageSize).
    Private Sub MnuPalletStandard_Click(sender As Object, e As EventArgs) Handles mnuPalletStandard.Click
        PalletLabels(1)
    End Sub
    Private Sub MnuPalletLegalSize_Click(sender As Object, e As EventArgs) Handles mnuPalletLegalSize.Click
        PalletLabels(5)
    End Sub
    Private Sub PalletLabels(ByVal paperSize As Short)
        ' US jobs pass only the paper size. Canadian jobs also pass True as the first argument.
        If ImpFile.currentCountryMode = "US_DB" Then CreateUSPalletLabels(paperSize) Else CreateCAPalletLabels(True, paperSize)
    End Sub

    Private Sub MnuExportLabelsToDatabase_Click(sender As Object, e As EventArgs) Handles mnuExportLabelsToDatabase.Click
        exportAllLabelsToMDB()
    End Sub

    Private Sub MnuPresortElectronicfilesEST_Click(sender As Object, e As EventArgs) Handles mnuPresortElectronicfilesEST.Click
        ' The eST file is the mailing plan's electronic statement (.xml).
        MnuSortMailingPlanXML_Click(sender, e)
    End Sub

    Private Sub MnuPresortElectronicfilesPDX_Click(sender As Object, e As EventArgs) Handles mnuPresortElectronicfilesPDX.Click
        ' OpenPDX returns a message text. A blank result shows nothing, and any other text is
        ' shown as information.
        Dim answer As String = OpenPDX()
        If Not String.IsNullOrWhiteSpace(answer) Then IAddressMessage(Nothing, MessageType.mtInformation, answer, Lt("PDX"))
    End Sub

    Private Sub MnuPresortElectronicfilesSSF_Click(sender As Object, e As EventArgs) Handles mnuPresortElectronicfilesSSF.Click
        ' Uses the same pattern as PDX: the shipping services routine gets the job's sort options
        ' and mdo, and only a non-blank answer is displayed.
        Dim answer As String = GenerateShippingServicesOnly(ImpFile.soptions, ImpFile.mdo)
        If Not String.IsNullOrWhiteSpace(answer) Then IAddressMessage(Nothing, MessageType.mtInformation, answer, Lt("Shipping Services File"))
    End Sub

    Private Sub MnuPresortElectronicfilesMaildat_Click(sender As Object, e As EventArgs) Handles mnuPresortElectronicfilesMaildat.Click
        Using maildat As New FormMailDatOutput
            maildat.OpenMailDatGenerator(Me)
        End Using
    End Sub

#End Region

#Region "Reports"

    Private Sub MnuCASom_Click(sender As Object, e As EventArgs) Handles mnuCASom.Click
        ' The French flag is worked out when ShowReportPDF calls the lambda, so it follows the
        ' language at that moment.
        ShowReportPDF(Lt("StatementOfMailing"), Function(db, file) CreateCAStatementOfMailing(db, file, currentLanguage = FRENCH))
    End Sub

    Private Sub MnuCaSomOld_Click(sender As Object, e As EventArgs) Handles mnuCaSomOld.Click
        Using summary As New FormSummary2
            summary.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuPresortReportsQualification_Click(sender As Object, e As EventArgs) Handles mnuPresortReportsQualification.Click
        ShowReportPDF(Lt("Qualification"), Function(db, file) CreateUSQualicationReport(db, file))
    End Sub
    Private Sub MnuPresortReportProduction_Click(sender As Object, e As EventArgs) Handles mnuPresortReportProduction.Click
        ShowReportPDF(Lt("Production"), Function(db, file) CreateUSProductionReport(db, file))
    End Sub
    Private Sub MnuPresortOutsideCountyReports_Click(sender As Object, e As EventArgs) Handles mnuPresortOutsideCountyReports.Click
        ShowReportPDF(Lt("OutsideCounty"), Function(db, file) CreateOutsideCountyReports(db, file))
    End Sub
    Private Sub MnuPresortUSDropShipReport_Click(sender As Object, e As EventArgs) Handles mnuPresortUSDropShipReport.Click
        ShowReportPDF(Lt("DropShip"), Function(db, file) CreateDropShipReports(db, file))
    End Sub
    Private Sub MnuPresortUSManifestReport_Click(sender As Object, e As EventArgs) Handles mnuPresortUSManifestReport.Click
        ShowReportPDF(Lt("Manifest"), Function(db, file) CreateUSManifestReport(db, file))
    End Sub

    Private Sub MnuPostageStatementFax_Click(sender As Object, e As EventArgs) Handles mnuPostageStatementFax.Click
        ShowPostageStatement()
    End Sub

    ''' <summary>
    ''' Writes one report of the job to a PDF in the temp folder and shows it, as the statement of
    ''' mailing item does (MnuStatementofMailing_Click).
    ''' </summary>
    Private Sub ShowReportPDF(ByVal name As String, ByVal create As Func(Of DBOLE, String, Boolean))
        ' The unique temp file is listed in FilesToBeDeleted before it is written, so it is listed
        ' even if generation fails.
        Dim strFile As String = GenerateUniqueFileInTempFolder(name, Le(".pdf"))
        FilesToBeDeleted.Add(strFile)
        Dim blnClosedADO As Boolean = False
        Try
            ' CloseADO reports whether it closed the job's ADO connection. Only in that case is
            ' the connection reopened afterwards.
            blnClosedADO = ImpFile.CloseADO
            ' The report reads the job's work database through its own read-only Accdb connection
            ' while the ADO connection is closed.
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                ' The lambda writes the PDF. Its Boolean decides between showing the file and the
                ' failure message.
                If create(db, strFile) Then
                    ShowPDF(strFile)
                Else
                    MsgBox(Lt("Failed to generate report"), MsgBoxStyle.OkOnly, Lt("Failed to Generate Report"))
                End If
            End Using
        Finally
            ' Being in Finally, the reopen also happens when the report code throws. Without a
            ' Catch, the exception still propagates to the caller.
            If blnClosedADO Then ImpFile.OpenADO()
        End Try
    End Sub

#End Region

#Region "Print"

    Private Sub MnuLetterLables_Click(sender As Object, e As EventArgs) Handles mnuLetterLables.Click
        Using form = New FormWindowsLabels2()
            form.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuDOSPrint_Click(sender As Object, e As EventArgs) Handles mnuDOSPrint.Click
        Using labels As New FormDOSLabels2
            labels.LaunchDOSLabels(Me)
        End Using
    End Sub

    Private Sub MnuiEnvelope_Click(sender As Object, e As EventArgs) Handles mnuiEnvelope.Click
        ' The iEnvelope folder and its executable are both derived from GetIEnvelopePath.
        ' AddDirSep makes sure a separator sits between the folder and the file name.
        launchIEnvelope(GetIEnvelopePath(), AddDirSep(GetIEnvelopePath()) & "iEnvelope.exe")
    End Sub

#End Region

#Region "Tools and help"

    Private Sub MnuDownload_Click(sender As Object, e As EventArgs) Handles mnuDownload.Click
        ' Download Updates calls CheckDownloadUpdates, which asks the downloader for the full
        ' update.
        CheckDownloadUpdates()
    End Sub

    Private Sub MnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        ' The help contents exist in English only.
        DisableOptions()
    End Sub

    Private Sub MnuHelpContent_Click(sender As Object, e As EventArgs) Handles mnuHelpContent.Click
        ' The help file is looked for in the application folder under the name iAddress.chm.
        Help.ShowHelp(Me, AddDirSep(GetAppPath()) & "iAddress.chm")
    End Sub

    Private Sub MnuNewsletter_Click(sender As Object, e As EventArgs) Handles mnuNewsletter.Click
        ' The newest issue that the updater put in the newsletter folder.
        Dim folder As New DirectoryInfo(GetNewsletterPath())
        ' Any file counts, whatever its extension, and the one with the latest LastWriteTime wins.
        ' A missing or empty folder gives Nothing.
        Dim newest As FileInfo = If(folder.Exists, folder.GetFiles().OrderByDescending(Function(f) f.LastWriteTime).FirstOrDefault(), Nothing)
        If newest Is Nothing Then
            MsgBox(Lt("No newsletter is available."), MsgBoxStyle.Information, Lt("Newsletter"))
        Else
            LaunchBrowser(newest.FullName)
        End If
    End Sub

    Private Sub EmailSuggestionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailSuggestionsToolStripMenuItem.Click
        Using ff As New FormEmailSupport2
            ' This makes the same call as DoRemoteSupport: the support form without support mode.
            ff.DisplaySupportSuggestion(Me, False)
        End Using
    End Sub

    Private Sub MnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        SetCopyright()
        MsgBox("iAddress™" & Environment.NewLine & lblCopyright.Text, MsgBoxStyle.Information, Lt("About"))
    End Sub

#End Region

End Class
