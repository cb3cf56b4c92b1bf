' Runs a batch of configured address-processing jobs from a configuration file and restores
' application state afterwards. Run_automation loads the file, then walks the shared JobFlow array
' from index 0 while entries are Active. For each job it checks subscriptions, applies overrides
' and hands the job to the US, international or CA routine, then writes an optional trigger file.
' JobFlow must hold an object in every slot before a run (InitAutomation fills it, and the Finally
' block refills it), and currentSection records the running stage for error logs. The two
' ProcessOrder helpers queue the default step sequences for international and CA jobs.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module modAutomate
    Private Const maxTestCase As Short = 400

    'Allow the form iaddress to remain open
    Public KeepIAddressOpen As Boolean
    Public useMDSort As Boolean

    ''' <summary>
    ''' Unchecks all five control-character removal options (tab, line feed, form feed, carriage
    ''' return, Windows newline) on the given filter form; only control properties change, so ByRef
    ''' has no effect on the caller's variable.
    ''' </summary>
    Private Sub SetUpRemoveExtra(ByRef frm As FormFilterMailing2)
        frm.chkTab.Checked = False
        frm.chkLineFeed.Checked = False
        frm.chkFormFeed.Checked = False
        frm.chkCarriageRet.Checked = False
        frm.chkWinNewLine.Checked = False
    End Sub

    ''' <summary>
    ''' Unchecks the blank-field checks for both address lines, city, postal code and province on
    ''' the given filter form.
    ''' </summary>
    Private Sub SetUpBlankFilter(ByRef frm As FormFilterMailing2)
        frm.chkAdd1.Checked = False
        frm.chkAdd2.Checked = False
        frm.chkCity.Checked = False
        frm.chkPC.Checked = False
        frm.chkProvince.Checked = False
    End Sub

    ''' <summary>
    ''' Set before each stage of Run_automation so that both catch handlers can name the stage that
    ''' was running when an exception was logged.
    ''' </summary>
    Public currentSection As String
    Private dupeOptionAutomation As Short

    ''' <summary>
    ''' Builds printer settings for the named printer, maps the VB6 bin number to a .NET raw
    ''' paper-source kind, and lets LoadPaperSource choose the source, passing the printer's current
    ''' default source as its third argument.
    ''' </summary>
    Private Function SetUpPrinter(ByRef printerName As String, ByRef vb6BinNumber As Short) As System.Drawing.Printing.PrinterSettings
        Dim PrintDocument As New System.Drawing.Printing.PrinterSettings
        PrintDocument.PrinterName = printerName
        PrintDocument.DefaultPageSettings.PaperSource = LoadPaperSource(PrintDocument, FindNETPrinterPaperSourceRawKind(vb6BinNumber), PrintDocument.DefaultPageSettings.PaperSource)

        Return PrintDocument
    End Function


    Private configText As String

    ''' <summary>
    ''' Fills slots 0 to 32 (33 entries) with fresh JobFlowClass objects; Run_automation reads
    ''' JobFlow(0).Active first, so this must run before the first batch.
    ''' </summary>
    Sub InitAutomation()
        Dim i As Short
        For i = 0 To 32
            JobFlow(i) = New JobFlowClass
        Next i
    End Sub

    ''' <summary>
    ''' doFast raises thread priority instead of lowering it, and doWindow shows the automation form
    ''' unless quiet mode is on. The result is only logged; several failure paths use End, which
    ''' ends the process at once without running the Finally block.
    ''' </summary>
    Sub Run_automation(ByVal inFile As String, Optional ByVal doFast As Boolean = False, Optional ByVal doWindow As Boolean = True)
        Dim finished As Boolean
        Dim jobCount As Integer

        ' Cleared again in the Finally block, so it reads True only while a batch is running.
        Automation_ON = True
        Dim jobCountry As String
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter Run_Automation")
        Dim automationTimer As Stopwatch = Stopwatch.StartNew()
        Try
            currentSection = "Starting Automation"
            ' make sure iaddress has full access to CPU, it may crash if it does not
            If doFast Then
                ' Priority applies to the calling thread only and is put back to Normal in the
                ' Finally block.
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.Highest
            Else
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.Lowest
            End If


            With GetFormMainMenu()
                .tabMainView.TabIndex = 1
            End With

            StartAutomateLog()

            SetMainCaption(Lt("Loading and Creating Job"))
            LogIt(Lt("Creating Automation Report") & ":  " & iAddSettings.logfile, 2, False)

            LogIt(Lt("Revision") & ":  " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString, 0, False)
            LogIt(Lt("Config file") & " :  " & inFile, 2, False)

            currentSection = "Reading configurations"

            ' MakeChanges may return a different path; the value "-1" ends the process.
            inFile = MakeChanges(inFile)

            If inFile = "-1" Then
                End
            End If

            'If inFile is empty then expect AddressMiner data and set up.
            If inFile <> "" Then
                ' A missing configuration file ends the process outright, even when
                ' KeepIAddressOpen is set.
                If Not System.IO.File.Exists(inFile) Then
                    LogIt(Lt("Config file") + " " + inFile + " " + Lt("does not exist"), 1, True)
                    End
                End If
                ' A load failure ends the process unless KeepIAddressOpen is set; in that case the
                ' Return still passes through the Finally block, which resets JobFlow and
                ' priority.
                If OpenConfigFile(inFile) = False Then
                    If KeepIAddressOpen = False Then
                        End
                    Else
                        LogIt(Lt("Invalid job configuration."), 1, True)
                        SetMainCaption(Nothing)
                        Return
                    End If
                End If
            End If
            If doWindow And (iAddSettings.quietMode = False) Then
                GetFormAutomation.Show()
            End If

            LogIt("iAddress™ " & Lt("Automation Log"), 2, False)
            LogIt(Lt("Batch started."), 2, False)

            currentSection = "Applying internationalization rules"
            ReinitInternationalization()

            'Force current data path only for special cases (NOT FOR NORMAL AUTOMATION)
            If forceCurrentDataPath <> "" Or forceFutureDataPath <> "" Then
                currentSection = "Loading Canadian Data"
                DMDLoadInfo(Now())
                GetFormMainMenu().ForceReLoadDates()
            End If

            ' Jobs must be contiguous from index 0: the first inactive entry ends the batch, so
            ' jobs after a gap never run.
            Do While JobFlow(jobCount).Active

                LogIt(Lt("Job name") & Le(":") & Space(1) & JobFlow(jobCount).JOBNAME, 2, False)

                ' Cleared per job so merged-file lists and the table name from the previous job do
                ' not carry into this one.
                ImpFile.mergedFiles.clear()
                globalTableNameVariable = Nothing

                ' A subscription failure stops the whole batch, not just this job; Exit Do skips
                ' the remaining jobs and goes on to the Finally block with finished False.
                If JobFlow(jobCount).jobCountryIs = "US_DB" Then
                    If Not Subscription.VerifyAnyUSDataProduct() Then
                        LogIt(Lt("US automation job with no US subscription, canceling."), 2, False)
                        finished = False
                        Exit Do
                    End If
                End If

                If JobFlow(jobCount).jobCountryIs = "CA_DB" Then
                    If Not Subscription.VerifyAnyCADataProduct() Then
                        LogIt(Lt("CA automation job with no CA subscription, canceling."), 2, False)
                        finished = False
                        Exit Do
                    End If
                End If

                If JobFlow(jobCount).jobCountryIs = "INT_DB" Then
                    If Not Subscription.VerifyAnyInternationalProduct() Then
                        LogIt(Lt("International automation job with no international subscription, canceling."), 2, False)
                        finished = False
                        Exit Do
                    End If
                End If

                ' Only jobs that request geocoding need a geocoding subscription.
                If JobFlow(jobCount).geocodingOption.geoDoGeocode Then
                    If VerifyGeocodeSub() = False Then
                        LogIt(Lt("Geocoding with no geocoding subscriptions, canceling."), 2, False)
                        finished = False
                        Exit Do
                    End If
                End If

                'Apply job configuration overrides
                AlterSettings(jobCount)

                ' Unlike the other section labels, this one is translated, so its logged text
                ' depends on the current language.
                currentSection = Lt("Starting job") & Space(1) & JobFlow(jobCount).JOBNAME
                ' Check if specific CP is desired
                If JobFlow(jobCount).checkCodePageIs <> "" Then
                    ' Compares the registry's xBase code page with the one the job requires; a
                    ' mismatch raises a fatal message and abandons the batch.
                    Dim DBFCodePage As String = (gReg.GetXBaseCodePage())
                    If Not DBFCodePage = JobFlow(jobCount).checkCodePageIs Then
                        Dim msge As String = Lt("DBF Codepage Check Failed! Codepage is set to ") + DBFCodePage + " but should be " + JobFlow(jobCount).checkCodePageIs
                        IAddressMessage(Nothing, MessageType.mtFatal, msge, "DBF Codepage Check Failed!")
                        ' Exit Sub still runs the Finally block, so priority, logging and state
                        ' reset happen even on this early exit, and the batch is logged as
                        ' unsuccessful even after an earlier job finished.
                        finished = False
                        Exit Sub
                    End If
                End If


                currentSection = ("Setting customer information")
                ' The job flag is inverted because ImpFile stores the opposite sense.
                ImpFile.dontRenameFields = Not JobFlow(jobCount).renameFields

                ' An AddressMiner job ends the loop after it runs, so no later job is processed
                ' and finished keeps whatever value the previous job left.
                If JobFlow(jobCount).addressMinerOption.admRun Then
                    'Has AddressMiner settings
                    currentSection = "Running Address Miner"
                    RunADMAutomation()
                    Exit Do
                End If


                ImpFile.wlAccountingID2 = JobFlow(jobCount).doWLAccounting2

                ' Published so the country routines and other shared code know which JobFlow entry
                ' is current.
                CurrentAutoJobNumber = jobCount

                ' Logged job numbers are one-based: index 0 appears as Job 1.
                LogIt(Lt("Job") & " " & CStr(jobCount + 1) & " - " & Lt("Started at") & " :" & Today & " " & TimeOfDay, 2, False)

                Dim returnedOutput As String
                ' An empty string means the output path is usable; any other text is the reason,
                ' and it cancels the batch through Exit Sub.
                returnedOutput = HandleExistingOutput(jobCount)

                If "" <> returnedOutput Then
                    LogIt(Lt("Job") & " " & CStr(jobCount + 1) & " - " & Lt("Invalid output path in configuration file. (Cancelling)") & " " & (returnedOutput), 2, False)
                    finished = False
                    Exit Sub
                End If

                jobCountry = JobFlow(jobCount).jobCountryIs

                ' it is no longer possible to automate using AddressMiner with XML files with more than one country
                ' all data is either US or CA.  If the configuration file doesn't specify and AM is being used then
                ' make a guess about what country to default to.  NOTE: This is rare and opens the door to breaking
                ' older configuration files.  No changes have been made to the configuration file reader to allow for less.

                If jobCountry = vbNullString Then
                    ' Only reached when the configuration gives no country; the guess is logged so
                    ' the chosen handling can be traced.
                    jobCountry = DetermineAutoJobCountry(inFile)
                    LogIt(Lt("A guess was forced on the country handling.  Result: ") & jobCountry, 2, False)
                End If

                Try
                    ' Switches the main form to its second tab and forces an immediate repaint,
                    ' because the job that follows runs on this same thread.
                    If IsFormOpen(GetFormMainMenu) Then
                        GetFormMainMenu.tabMainView.SelectedIndex = 1
                        GetFormMainMenu.tabMainView.Invalidate()
                        GetFormMainMenu.tabMainView.Update()
                    End If
                    ' Every value other than US_DB and INT_DB, including CA_DB and any guessed
                    ' value, goes to the CA routine.
                    If jobCountry = "US_DB" Then
                        currentSection = "Starting US Automation"
                        finished = Run_automation_US(jobCount)

                    ElseIf jobCountry = "INT_DB" Then
                        currentSection = "Starting International Automation"
                        finished = Run_automation_international(jobCount)
                    Else
                        currentSection = "Starting CA Automation"
                        finished = Run_automation_ca(jobCount)
                    End If

                Catch ex As Exception
                    ' An exception inside one job is contained: it is logged with the current
                    ' section and stack trace, the job counts as failed, and the loop moves on to
                    ' the next job.
                    finished = False
                    LogIt(Lt("Job") & " " & CStr(jobCount + 1) & Le("- ") & Lt("Exception") & " :" & Today & " " & TimeOfDay & ex.Message, 2, False)
                    LogIt(Le("(") & currentSection & Le("): ") & ex.StackTrace, 0, False)
                End Try

                ' A failed job shows a fatal message but does not stop the loop, so later active
                ' jobs still run.
                If finished Then
                    currentSection = "Job complete"
                    LogIt(Lt("Job") & " " & CStr(jobCount + 1) & Le(" - ") & Lt("Completed at") & " :" & Today & " " & TimeOfDay, 2, False)
                Else
                    currentSection = "Job failed"
                    LogIt(Lt("Job") & " " & CStr(jobCount + 1) & Le(" - ") & Lt("Failed Automation at :" & Today & " " & TimeOfDay), 2, False)
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed Automation"), Lt("Failed"))
                End If
                '*******************************************************************************************************
                ' If necessary add trigger file
                '*******************************************************************************************************
                If JobFlow(jobCount).makeTrigger <> "" Then
                    currentSection = "Making trigger file"
                    ' Receives the success flag and the configuration path, so the trigger is
                    ' written whether the job passed or failed.
                    Call MakeTriggerFile(jobCount, finished, inFile)
                    currentSection = "After Making trigger file"
                End If
                '--------------------------------------------

                jobCount = jobCount + 1

                ' Guards the index before JobFlow(jobCount) is read again. With 33 entries,
                ' finishing index 32 makes jobCount 33, which is past the last index of 32, so the
                ' loop exits.
                If jobCount > JobFlow.Length - 1 Then ' its at the max number of jobs
                    If Not KeepIAddressOpen Then
                        Close_Job()
                    End If
                    Exit Do
                End If

                ' Closes the job when another active job follows, or whenever the form is not kept
                ' open. With KeepIAddressOpen set and no further job, the last job stays open for
                ' the user.
                If JobFlow(jobCount).Active = True Or KeepIAddressOpen = False Then
                    Close_Job()
                End If
            Loop
        Catch ex As Exception
            ' Catches failures outside the per-job handler, such as configuration loading or the
            ' checks before dispatch, and reports them under code IADD:2107.
            LogIt(Le("(") + currentSection + Le("): ") + ex.Message, 2, False)
            IAddressMessageException(ex, MessageType.mtFatal, "IADD:2107", Lt("Error while running automation"))
        Finally

            System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.Normal
            ' finished holds only the last job attempted, so an early failure followed by a later
            ' success is logged as a completed batch.
            If finished Then
                LogIt(Lt("Batch completed."), 2, False)
            Else
                LogIt(Lt("Batch completed unsuccessfully."), 2, False)
            End If

            UnsetPBar()

            ' Only interactive runs refresh record counts; the final message box is also skipped
            ' when AddressMinerLoad is set.
            If KeepIAddressOpen Then
                SetRecordCountADO(iAddSettings.quietMode)
                'Set the record count labels.
                If AddressMinerLoad = False Then
                    If finished Then
                        MsgBox(Lt("Your Job Wizard job is now done!"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Job Wizard"))
                    Else
                        MsgBox(Lt("The Job Wizard job has terminated."), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Lt("Job Wizard"))
                    End If
                End If
            End If
            Automation_ON = False
            ' Clears the array and puts a new JobFlowClass in every slot, so the next run starts
            ' from fresh objects and never meets a Nothing entry.
            Array.Clear(JobFlow, 0, JobFlow.Length)
            Dim x As Integer
            For x = 0 To JobFlow.Length - 1
                JobFlow(x) = New JobFlowClass
            Next x
            ' File.Exists is False for an empty path, so a run without a configuration file ends
            ' the process here, and the state restore below does not run.
            If System.IO.File.Exists(inFile) = False Then
                End
            End If

            ' The forced data paths checked at the start of the batch are cleared, so a later run
            ' does not reuse them.
            Setup_RestoreState()
            forceCurrentDataPath = ""
            forceFutureDataPath = ""
            forceUSDataPath = ""
            forceRootData = ""

            ' Pairs with ReinitInternationalization near the start of the batch.
            CloseInternationalization()

        End Try

        ' The timing entry is written only on paths that reach the end; the Exit Sub cancellations
        ' skip it even though their Finally block runs.
        automationTimer.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Run_automation Time:" & automationTimer.Elapsed.ToString)
    End Sub


    ''' <summary>
    ''' Appends the default international steps to the job's queue in dequeue order. The queue is
    ''' not cleared first, so a second call adds a second copy of every step. index is never
    ''' reassigned, despite ByRef.
    ''' </summary>
    Private Sub GetDefaultAutomationProcessOrderINT(ByRef index As Integer)
        With JobFlow(index).automationSettings
            .ProcessOrder.Enqueue(AddressProcess.processFirstName)
            .ProcessOrder.Enqueue(AddressProcess.imLabelFormat)
            .ProcessOrder.Enqueue(AddressProcess.runSort)

            .ProcessOrder.Enqueue(AddressProcess.canProvincialTax)
            .ProcessOrder.Enqueue(AddressProcess.ControlZip4)
            .ProcessOrder.Enqueue(AddressProcess.postalPunctuation)
            ' When filterMailingLegacy is False, controlRemoveExtra is queued here and again on
            ' the next line, giving 17 entries; when it is True, the unconditional entry gives 16.
            If .filterMailingLegacy = False Then
                .ProcessOrder.Enqueue(AddressProcess.controlRemoveExtra)
            End If
            .ProcessOrder.Enqueue(AddressProcess.controlRemoveExtra)
            .ProcessOrder.Enqueue(AddressProcess.processCrossW_CAN)

            .ProcessOrder.Enqueue(AddressProcess.runprocessRDI)
            .ProcessOrder.Enqueue(AddressProcess.canRetailInit)

            .ProcessOrder.Enqueue(AddressProcess.runPostalCanada)
            .ProcessOrder.Enqueue(AddressProcess.runExecuteGroups)



            .ProcessOrder.Enqueue(AddressProcess.geoGeocode)
            .ProcessOrder.Enqueue(AddressProcess.runBcoa2001tb)

            .ProcessOrder.Enqueue(AddressProcess.runADDBFormat)
            .ProcessOrder.Enqueue(AddressProcess.runADDBCleanup)

        End With

    End Sub
    ''' <summary>
    ''' The CA order differs from the international one: runSort comes after ControlZip4, and
    ''' canControlMovers, processCWKeepDom_CAN and runCASS are added. That gives 20 entries when
    ''' filterMailingLegacy is False and 19 when it is True. Like the international version, it
    ''' appends without clearing the queue.
    ''' </summary>
    Private Sub GetDefaultAutomationProcessOrderCA(ByRef index As Integer)
        With JobFlow(index).automationSettings
            .ProcessOrder.Enqueue(AddressProcess.processFirstName)
            .ProcessOrder.Enqueue(AddressProcess.imLabelFormat)
            .ProcessOrder.Enqueue(AddressProcess.canProvincialTax)
            .ProcessOrder.Enqueue(AddressProcess.ControlZip4)

            .ProcessOrder.Enqueue(AddressProcess.runSort)
            .ProcessOrder.Enqueue(AddressProcess.postalPunctuation)
            If .filterMailingLegacy = False Then
                .ProcessOrder.Enqueue(AddressProcess.controlRemoveExtra)
            End If
            ' Movers handling comes between the optional and the unconditional controlRemoveExtra
            ' steps.
            .ProcessOrder.Enqueue(AddressProcess.canControlMovers)


            .ProcessOrder.Enqueue(AddressProcess.controlRemoveExtra)
            .ProcessOrder.Enqueue(AddressProcess.processCrossW_CAN)

            .ProcessOrder.Enqueue(AddressProcess.processCWKeepDom_CAN)
            ' Unlike the international order, CA jobs also queue runCASS before RDI processing.
            .ProcessOrder.Enqueue(AddressProcess.runCASS)
            .ProcessOrder.Enqueue(AddressProcess.runprocessRDI)

            .ProcessOrder.Enqueue(AddressProcess.canRetailInit)
            .ProcessOrder.Enqueue(AddressProcess.runPostalCanada)
            .ProcessOrder.Enqueue(AddressProcess.runExecuteGroups)


            .ProcessOrder.Enqueue(AddressProcess.geoGeocode)
            .ProcessOrder.Enqueue(AddressProcess.runBcoa2001tb)

            .ProcessOrder.Enqueue(AddressProcess.runADDBFormat)
            .ProcessOrder.Enqueue(AddressProcess.runADDBCleanup)

        End With
    End Sub

End Module
