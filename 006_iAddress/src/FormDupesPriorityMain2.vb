' Runs the duplicate check and its follow-up actions for the loaded job. Process copies the
' checkbox, percent and priority settings into the shared ImpFile.dupeOptions and calls
' DupeCheckThreaded. The counts in the returned DupeResults are then shown, and the user can
' delete, export, print or view duplicates, or subtract, export, print or view common records. The
' dupeResult field carries those counts between handlers; subtraction and the two viewers refresh
' it through ResetDupeResults before the labels are rewritten. Which buttons are available is
' worked out by EnableButtons and DisableButtons from ImpFile.dupeCheckCompleted, the text of
' lblDupecount and the number of active merge files.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class FormDupesPriorityMain2
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set to True by the Cancel branch of CmdOk_Click. A second click on cmdOK while its caption
	''' reads Cancel takes that branch, and the running check then reads this flag to choose between
	''' the elapsed-time text and the "Aborted" text.
	''' </summary>
	Dim abortDupeCheck As Boolean
	''' <summary>
	''' Counts and status from the last dupe run. It is Nothing after Load and after FormClosed, and
	''' it is replaced by each run and by ResetDupeResults after subtraction or viewing. Shown tests
	''' it with IsNothing to decide whether the count labels start blank.
	''' </summary>
	Dim dupeResult As DupeResults
	
	''' <summary>
	''' Blanks the priority arrays and restores the priority defaults in ImpFile.dupeOptions before
	''' closing, so no half-edited priority order outlives the dialog.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ClearDupePriority()
        Me.Close()
    End Sub
	
    ''' <summary>
    ''' Progress callback: puts the percent, rounded up, on the bar (42.1 becomes 43) and then pumps
    ''' the message queue. Any exception, such as a value outside the bar's range, is swallowed so
    ''' that progress reporting never stops the caller.
    ''' </summary>
    Public Sub CurrentStatus(ByVal SecondsLeft As Integer, ByVal percent As Double, ByVal RecPerSec As Integer, ByVal RPos As Integer)

        Try
            shpprogress.Value = CInt(Math.Ceiling(percent))

            Dim totalSeconds As Integer = SecondsLeft
            Dim seconds As Integer
            Dim minutes As Integer
            Dim hours As Integer

            ' Splits the remaining seconds into clock parts. For example, 3725 gives seconds 5,
            ' minutes (3720 \ 60) Mod 60 = 2 and hours 62 \ 60 = 1.
            seconds = totalSeconds Mod 60
            minutes = ((totalSeconds - seconds) \ 60) Mod 60
            hours = ((totalSeconds - seconds) \ 60) \ 60
        Catch ex As Exception
        Finally
            ' This sits in Finally, so DoEvents runs even when the bar update throws. Queued
            ' clicks and repaints are handled here while the check is still running.
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub
	
    ''' <summary>
    ''' Interactive mode refuses to delete before any run or when the count is zero, asks for
    ''' confirmation, and offers an export and a report before deleteDupe removes the rows.
    ''' Automation skips every prompt and goes straight to deletion. Any runtime error jumps to L0
    ''' and is reported by number and description.
    ''' </summary>
    Public Sub CmdDeleteDupes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteDupes.Click
        On Error GoTo L0

        If Not Automation_ON Then
            ' A blank label means no run has produced counts in this session: Shown blanks it
            ' while dupeResult is Nothing, and an earlier interactive delete blanks it too.
            If Trim(lblDupecount.Text) = "" Then
                MsgBox(
                        Lt("You must first process the job before you can delete the duplicates"),
                        MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                        "iAddress™"
                        )

                Exit Sub
            End If

            ' Label text that is not numeric makes CInt raise an error, which is routed to L0.
            If CInt(lblDupecount.Text) <= 0 Then
                MsgBox(
                        Lt("There are no duplicate records to delete"),
                        MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                        "iAddress™"
                        )

                Exit Sub
            End If
        End If

        If Not Automation_ON Then

            ' The number in the prompt comes from dupeResult.DupeCount, not from the label text.
            If MsgBox(Lt("You are about to delete") & " " & dupeResult.DupeCount & " " & Lt("records, proceed?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Delete all Duplicate Records?")) = MsgBoxResult.Yes Then
                If MsgBox(Lt("Would like to export duplicate records?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Export")) = MsgBoxResult.Yes Then
                    ' The export and the report are offered before deleteDupe, so they still see
                    ' the duplicate records.
                    CmdExport_Click(eventSender, eventArgs)
                End If

                If MsgBox(Lt("Would like to print a duplicate report?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Print")) = MsgBoxResult.Yes Then
                    CmdPrintDupeReport_Click(eventSender, eventArgs)
                End If

                Call deleteDupe(dupeResult)
                ' The record count is reduced in place rather than read again from the table. For
                ' example, 1000 shown with DupeCount 37 becomes 963.
                lblRecCount.Text = CStr(CInt(lblRecCount.Text) - dupeResult.DupeCount)
                ' Blanking these labels makes a second delete attempt stop at the "process the job
                ' first" message. The automated branch writes "0" instead.
                lblDupecount.Text = ""
                lblRecordsWithDupes.Text = ""
                lblCommonCount.Text = CStr(0)

                cmdExport.Enabled = False 'disables buttons
                cmdDeleteDupes.Enabled = False
                cmdPrintDupeReport.Enabled = False
                cmdViewDupes.Enabled = False
                cmdSaveDupesJob.Enabled = False

                ' The job is auto-saved only on the interactive path, after the buttons have been
                ' disabled.
                Auto_Save_Job("Dupe", True, False)
            End If
        Else
            '*******************
            'Delete the records
            '*******************
            Call deleteDupe(dupeResult)
            lblRecCount.Text = CStr(CInt(lblRecCount.Text) - dupeResult.DupeCount)
            lblDupecount.Text = "0"
            lblRecordsWithDupes.Text = "0"

            cmdExport.Enabled = False 'disables buttons
            cmdDeleteDupes.Enabled = False
            cmdPrintDupeReport.Enabled = False
            cmdViewDupes.Enabled = False
            cmdSaveDupesJob.Enabled = False
        End If
        Exit Sub
' Error handler for the whole method. It shows Err.Number and Err.Description and then falls out
' of the Sub.
L0:
        MsgBox(
                Lt("Error Number: ") & Err.Number & Environment.NewLine &
                Lt("Error: ") & Err.Description,
                MsgBoxStyle.OkOnly + MsgBoxStyle.Information,
                "iAddress™"
                )
    End Sub
	
	Private Sub CmdDoubleBlankExclueHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDoubleBlankExclueHelp.Click
		
		
        ' Help text for the double-blank exclusion option. It only shows a message and changes no
        ' settings.
        MsgBox(
                Lt("The duplicate process is only run on records where at least one of the selected name fields {First Name, Last Name, Name1, Name2, Name3} is not empty."),
                MsgBoxStyle.Information + MsgBoxStyle.OkOnly,
                Lt("Blank Names Excluded")
                )
		
	End Sub
	
	Private Sub CmdExplainTreatBlankAsDupe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExplainTreatBlankAsDupe.Click
		
        ' Help text for the "blanks are duplicates" checkbox. It only shows a message and changes
        ' no settings.
        MsgBox(
                Lt("The 'Blank and non-blank names are duplicates' option, will treat 'John Doe' and ' ' as Duplicates when checked. This assumes that the address fields are already a match"),
                MsgBoxStyle.Information + MsgBoxStyle.OkOnly,
                Lt("Treat Blanks as Duplicates Option ?")
                )

    End Sub
	
    Public Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        ' Passes this form to the export dialog so it can do the duplicate export. Using disposes
        ' the dialog afterwards.
        Using export As New FormExportDatabase2
            export.DoDuplicatesExport(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Val returns 0 for blank or non-numeric text, so a blank label is treated as "no common
    ''' records".
    ''' </summary>
    Public Sub CmdExportCommon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExportCommon.Click
        If Val(lblCommonCount.Text) <= 0 Then
            MsgBox(
                    Lt("There are no common records to export"),
                    MsgBoxStyle.OkOnly,
                    Me.Text
                    )

            Exit Sub
        End If

        Dim SQL As String
        Using Dialog As New FormExportDupeOptions2
            If Dialog.GetExportCommonOption(Me) = CommonRecordExportClass.AllCommonRecord Then
                ' "All common" takes every row of any dupe group (dupes <> 0) that holds at least
                ' one row with iscommon set. For example, if group 7 has three rows and one is
                ' common, all three are exported.
                SQL = "select * into common from addlist where dupes <> 0 and dupes in (select dupes from addlist where iscommon<>0)"
            Else
                ' The other option adds iscommon<>0 for the row itself, so in the group-7 example
                ' only the single common row is exported.
                SQL = "select * into common from addlist where dupes <> 0 and dupes in (select dupes from addlist where iscommon<>0) and iscommon<>0"
            End If
        End Using

        ' SELECT INTO creates the common table in DbTemp, so no table by that name may exist at
        ' this point. The drop further down removes it after the export.
        ImpFile.DbTemp.Execute(SQL)

        Using Export As New FormExportDatabase2
            ' The export dialog is pointed at the temporary common table by name, so the table
            ' must exist until this call returns.
            Export.UseExportForm("common")
        End Using

        ImpFile.DbTemp.Execute("drop table common")

    End Sub
	
	Private Sub CmdIgnoreAddressLVRHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIgnoreAddressLVRHelp.Click
		
        ' Help text for the LVR option. It only shows a message and changes no settings.
        MsgBox(
                Lt("An LVR address line is not standardized and represents internal routing.") &
                Environment.NewLine &
                Lt("If matching with addresses, ignore them when dealing with a valid LVR address and match against names only."),
                MsgBoxStyle.Information + MsgBoxStyle.OkOnly,
                Lt("LVR Ignore Address")
                )
		
	End Sub
	
	''' <summary>
	''' One button serves as both Process and Cancel, depending on its caption. Process runs the
	''' check and fills the labels. Cancel only raises the abort flags, which the running call then
	''' reads.
	''' </summary>
	Public Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim Rs As ADODB.Recordset
        Rs = Nothing

        abortDupeCheck = False

        ' Start time, used after the run to report the whole minutes it took.
        Dim start As Date = Now

        ' The UI thread is raised to Highest for the length of the run. Finally puts it back to
        ' Normal on every path.
        System.Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Highest

        If Not Automation_ON Then
            ' Warns only when at least one name checkbox and Ignore Rural are both checked.
            ' Answering No leaves the method before anything is changed.
            If (chkFirstName.Checked = True Or chkLastName.Checked = True Or chkNameOne.Checked = True Or chkNameTwo.Checked = True Or chkNameThree.Checked = True) And chkIgnoreRR.Checked = True Then
                If MsgBox(
                                Lt("It's recommended that Ignore Rural Addresses is not selected when you are using name fields within your dupe check.") &
                                Environment.NewLine &
                                Environment.NewLine &
                                Lt("Would you like to continue the duplicate check with Ignore Rural Addresses ON?"),
                                MsgBoxStyle.YesNo,
                                Lt("Ingore Rural Warning")
                                ) = MsgBoxResult.No Then Exit Sub
            End If
            ' Offers to stop when the job is still before validation and pre-correction is
            ' unchecked.
            If ImpFile.LastState = modSetProgramState.StateBeforeValidation AndAlso chkDoCorrection.Checked = False Then
                If MsgBox(Lt("You are running a dupe extraction before running Correction. Do you wish to continue?"), MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If

        Try
            ' Option Compare Text makes this caption comparison case-insensitive.
            If cmdOK.Text = Lt("&Process") Then
                ImpFile.dupeOptions.checkAddress1 = chkAdd.Checked
                ImpFile.dupeOptions.checkAddress2 = chkAdd2.Checked
                ImpFile.dupeOptions.checkCity = chkCity.Checked

                ImpFile.dupeOptions.checkProv = chkProvince.Checked
                ImpFile.dupeOptions.checkPC = chkPC.Checked
                ImpFile.dupeOptions.checkFname = chkFirstName.Checked
                ImpFile.dupeOptions.checkLname = chkLastName.Checked

                ImpFile.dupeOptions.checkName1 = chkNameOne.Checked
                ImpFile.dupeOptions.checkName2 = chkNameTwo.Checked
                ImpFile.dupeOptions.checkName3 = chkNameThree.Checked

                ImpFile.dupeOptions.ignoreRural = chkIgnoreRR.Checked
                ImpFile.dupeOptions.LVRNoAddress = chkLVRNoAddress.Checked

                ImpFile.dupeOptions.partialName = chkSubString.Checked
                ImpFile.dupeOptions.performPreCorrection = chkDoCorrection.Checked

                ImpFile.dupeOptions.blankNamesAreDupes = chkBlankAsDupe.Checked

                ImpFile.dupeOptions.doubleBlankExclude = chkDoubleBlankExclude.Checked

                'quick dupe global
                ImpFile.dupeOptions.quickDupe = chkDoQuickDupe.Checked

                ' The percent box is read as a number with GetAnyNumber, not with CInt, so the
                ' method does not fail on stray characters in that box.
                ImpFile.dupeOptions.percentMatch = GetAnyNumber(txtPercentMatch.Text)

                'save the default priority order
                ImpFile.dupeOptions.priorities.priorityOrderArray.Clear()

                For z As Integer = 0 To cmbPriorityOrder.Items.Count - 1
                    ImpFile.dupeOptions.priorities.priorityOrderArray.Add(cmbPriorityOrder.Items.Item(z).ToString)
                Next

                ' The options are loaded into the priority form first, and then its priorities are
                ' retrieved back into dupeOptions, so the engine receives the priorities chosen
                ' there.
                GetFormDupesPriority.LoadDupeOptions(ImpFile.dupeOptions)
                GetFormDupesPriority.RetrieveDupePriorities(Me, ImpFile.dupeOptions)

                ' Disabling OK before the clean-up step and then re-enabling it with the Cancel
                ' caption means that only the cancel action is available during the run.
                cmdOK.Enabled = False

                DisableButtons()

                'we should kill the corrections that are still processing before the dupes are performed
                caCorrectionClearThreads()

                cmdOK.Enabled = True
                cmdOK.Text = Lt("&Cancel")

                'changed out the legacy duplicate engine with the threaded duplicate engine.
                dupeResult = DupeCheckThreaded(ImpFile.dupeOptions, shpprogress, lblStatus)

                ' A failed run shows dupeResult.ErrorMessage and leaves ImpFile.DupeDone False.
                ' Success sets DupeDone to True.
                If dupeResult.Success Then 'if no error message returned then proceed
                    ImpFile.DupeDone = True

                    Select Case ImpFile.LastState
                        ' When LastState is 2, DoUncorrect runs after the check, with the status
                        ' text showing that original values are being reset.
                        Case 2
                            lblStatus.Text = Lt("Resetting original values")
                            SetMainCaption(Lt("Processing Dupes (Resetting Original Values)"))
                            lblStatus.Refresh()
                            DoUncorrect(False, False, True) 'By the time we get here, preclean should not be run so set it to false
                    End Select

                    ' After an abort the Complete text is skipped, and the elapsed-time block
                    ' below writes "Aborted" instead.
                    If Not abortDupeCheck Then
                        lblStatus.Text = Lt("Complete")
                        SetMainCaption(Lt("Processing Dupes (Complete)"))
                    End If

                    ' All four labels come from the returned result. The common count shows
                    ' SubtractionRecords.
                    lblRecCount.Text = CStr(dupeResult.InitialRecordCount)
                    lblDupecount.Text = CStr(dupeResult.DupeCount)
                    lblRecordsWithDupes.Text = CStr(dupeResult.RecordsWithDupes)
                    lblCommonCount.Text = CStr(dupeResult.SubtractionRecords)

                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    shpprogress.Value = 100

                    EnableButtons()

                    ' With only one active merge file there are no common records between files,
                    ' so the subtraction, view, export and print buttons for common records are
                    ' turned off again.
                    If ImpFile.mergedFiles.countActive = 1 Then
                        DisableCommonRecsButtons()
                    End If

                    cmdOK.Text = Lt("&Process")

                    Dim data As String
                    data = ""

                    'If this not automated, save priority orders.
                    If (Not Automation_ON) = True Then

                        ' Joins the non-blank combo items with commas. For example, "Valid", " ",
                        ' "Length" gives "Valid,Length". The result is saved as the default order
                        ' for later Loads.
                        For l As Integer = 0 To cmbPriorityOrder.Items.Count - 1
                            If l = 0 And cmbPriorityOrder.Items.Item(l).ToString.Trim.Length > 0 Then
                                data = cmbPriorityOrder.Items.Item(l).ToString
                            ElseIf cmbPriorityOrder.Items.Item(l).ToString.Trim.Length > 0 Then
                                data = data & "," & cmbPriorityOrder.Items.Item(l).ToString
                            End If
                        Next l

                        'Saved the cmbPriorities order items, so they are set as default
                        SetDupesPriorityOrder(data)

                        'Save the Sequential Asc/Desc Value
                        SetDupesPrioritySequentialAsceDesc(ImpFile.dupeOptions.priorities.SequentialAsceDesc)

                        'Save the Sequential field name
                        SetDupesPrioritySequential(ImpFile.dupeOptions.priorities.SequentialField)

                        'Save the Sequential Compare Type
                        SetDupesPrioritySequentialCompareType(CStr(ImpFile.dupeOptions.priorities.SequenceTypeOfCompare))
                    End If

                    UnsetPBar()
                Else
                    'a error message will show on the screen with the error
                    ImpFile.DupeDone = False
                    ' The engine's own error text is shown, and the counts and labels stay as they
                    ' were before the run.
                    MsgBox(dupeResult.ErrorMessage, MsgBoxStyle.OkOnly, Lt("Duplicate Extraction"))
                End If

                cmdOK.Enabled = True

                Try

                    ' Counts the addlist rows that match the kill-file condition built from
                    ' dupeOptions and stores the number in dupes.file2count. This runs after both
                    ' a successful and a failed check.
                    Rs = ImpFile.DbTemp.OpenRecordSet("select count(*) as FILE2COUNT from addlist where " + DupeGetKillFiles("mergefile", "=", ImpFile.dupeOptions))

                    If Not Rs.EOF Then
                        dupes.file2count = FVIADODB(Rs.Fields("FILE2COUNT"), 0)
                    End If
                Finally
                    ' Closing and clearing Rs here means the outer Finally finds Nothing and does
                    ' not close it a second time.
                    If Not Rs Is Nothing Then
                        Rs.Close()
                        Rs = Nothing
                    End If
                End Try


            Else
                ' Cancel branch: sets the local abort flag and the shared correctionCACancelled
                ' flag, then reaches the status and Finally code below without running a check.
                abortDupeCheck = True
                correctionCACancelled = True
            End If

            ' Whole minutes, rounded down. For example, 59 seconds gives 0 and "less than a
            ' minute", and 150 seconds gives 2.
            Dim minsTaken = CInt(Math.Floor(Now.Subtract(start).TotalMinutes))


            If Not abortDupeCheck Then
                If minsTaken < 1 Then
                    lblStatus.Text = Lt("Dupe took less than a minute to complete.")
                Else
                    lblStatus.Text = Lt("Dupe took") & " " & minsTaken & " " & Lt("minutes to complete.")
                End If
            Else
                lblStatus.Text = Lt("Dupe Process Aborted")

            End If

        Catch e As Exception
            ' Any exception in the run is reported with a translated heading. Finally still
            ' restores the buttons, the caption and the thread priority.
            GenericException(e, Lt("Failed processing duplicates"))
        Finally
            If Not Rs Is Nothing Then
                Rs.Close()
            End If

            ' Runs on every path, including Cancel and exceptions, so the dialog always returns to
            ' the Process state with buttons enabled as far as EnableButtons allows.
            System.Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Normal

            EnableButtons()
            cmdOK.Text = Lt("&Process")
            cmdOK.Enabled = True


            UnsetPBar()


        End Try
    End Sub

    ''' <summary>
    ''' A negative ProgressPercentage leaves the bar unchanged. A non-null UserState is shown as
    ''' text in the status label and in the main caption.
    ''' </summary>
    Private Sub BW_ProgressChanged(ByVal sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
        Dim percentage As Integer = e.ProgressPercentage
        Dim message As String = Nothing
        If e.UserState IsNot Nothing Then
            message = CStr(e.UserState)
        End If
        If percentage >= 0 Then shpprogress.Value = percentage
        If message IsNot Nothing Then
            lblStatus.Text = message
            SetMainCaption(message)
        End If
    End Sub
	
	''' <summary>
	''' Prints the common-records report from the current options and dupeResult under a wait
	''' cursor. Finally restores the cursor even when the report fails.
	''' </summary>
	Private Sub CmdPrintCommonReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintCommonReport.Click

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Call DoPrintCommonReport(ImpFile.dupeOptions, dupeResult, Nothing)

        Catch ex As Exception

            GenericException(ex, "IADD:2034")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
	
	Private Sub CmdPrintDupeReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintDupeReport.Click

        Try
            'Create dupe reports
            Using reports As New FormDupesReports2
                ' The report form gets the current dupeResult before it is shown. Exit Sub on
                ' Cancel still disposes it, because Exit Sub leaves the Using block.
                reports.SetDupeResults(dupeResult)
                If reports.ShowDupeForm(Me, 0) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            End Using

        Catch ex As Exception
            GenericException(ex, "IADD:2034", Lt("Error generating duplicate reports"))
        End Try
	End Sub
	
	Private Sub CmdSaveDupesJob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveDupesJob.Click
		' Saves the job with the "DupesSave" tag and reports the outcome of SavePartialjob in a
		' message.
		If SavePartialjob(Me, "DupesSave") = True Then
            MsgBox(
                    Lt("Job Saved"),
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Information,
                    Lt("Job Saved")
                    )
        Else
            MsgBox(
                    Lt("Job not Saved"),
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Information,
                    Lt("Job not Saved")
                    )
		End If
	End Sub
	
	Private Sub CmdSelectKillFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectKillFile.Click

        Using kill As New FormSelectKillFile
            ' The selection dialog edits ImpFile.dupeOptions.killFileList, which later runs use
            ' through DupeGetKillFiles.
            kill.SelectKillFile(Me, ImpFile.dupeOptions.killFileList)
        End Using

	End Sub
	
    Private Sub CmdSetPriority_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetPriority.Click
        ' Opens the priority editor on the shared options. Process later reads the results back
        ' through RetrieveDupePriorities.
        GetFormDupesPriority.ShowDupePriority(Me, ImpFile.dupeOptions)
    End Sub
	
	''' <summary>
	''' Overwrites the entry when position is inside the list and otherwise appends, ignoring
	''' position. For example, with 2 entries and position 5, the value lands at index 2.
	''' </summary>
	Public Sub SetDupeMergeFilePriority(ByRef dupeOptions As DupeOptions, value As Short, ByRef position As Short)

        If position < dupeOptions.priorities.dupeMergeFilePriorityArray.Count Then
            dupeOptions.priorities.dupeMergeFilePriorityArray(CInt(position)) = CInt(value)
        Else
            dupeOptions.priorities.dupeMergeFilePriorityArray.Add(value)
        End If

	End Sub
	
	''' <summary>
	''' Needs ImpFile.dupeCheckCompleted. Interactive mode confirms and offers a common-record
	''' export and report before doSubtract removes those rows. Automation behaves as if Yes had
	''' been answered.
	''' </summary>
	Public Sub CmdSubtract_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSubtract.Click
		Dim result As MsgBoxResult
		
		If ImpFile.dupeCheckCompleted = False Then
			MsgBox(
                    Lt("You must first process the job before you can do subtraction"),
                    MsgBoxStyle.OkOnly,
                    Lt("Subtraction")
                    )
            Exit Sub
		End If

        If Not Automation_ON Then
            result = MsgBox(Lt("You are about to Subtract all common records, proceed?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Subtraction"))
        Else
            ' Automation behaves as if every prompt had been answered Yes, so the subtraction runs
            ' without an export or a report.
            result = MsgBoxResult.Yes
        End If


        Try
            If result = MsgBoxResult.Yes Then

                If Not Automation_ON Then
                    If MsgBox(Lt("Would like to export Common records?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Export")) = MsgBoxResult.Yes Then
                        CmdExportCommon_Click(eventSender, eventArgs)
                    End If

                    If MsgBox(Lt("Would like to print a Common records report?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Print")) = MsgBoxResult.Yes Then
                        CmdPrintCommonReport_Click(eventSender, eventArgs)
                    End If
                End If

                DisableButtons()

                lblStatus.Text = Lt("Please wait, subtracting...")
                lblStatus.Refresh()

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' The subtraction runs with the buttons disabled and a wait cursor. The
                ' common-record actions are then switched off individually.
                Call doSubtract(ImpFile.dupeOptions)

                cmdSubtract.Enabled = False
                cmdViewCommon.Enabled = False
                cmdExportCommon.Enabled = False
                cmdPrintCommonReport.Enabled = False
                cmdDeleteDupes.Enabled = False
                cmdViewDupes.Enabled = False
                cmdExport.Enabled = False
                cmdPrintDupeReport.Enabled = False
                lblCommonRecords.Enabled = False
                lblCommonCount.Enabled = False


                ' After subtraction the counts are read again from DbTemp rather than adjusted
                ' locally. The new record count is copied into ImpFile and into the main menu
                ' label.
                dupeResult = ResetDupeResults(ImpFile.DbTemp, dupeResult)

                ImpFile.recordcount = dupeResult.InitialRecordCount
                GetFormMainMenu().lblRecordCount.Text = CStr(dupeResult.InitialRecordCount)

                lblRecCount.Text = CStr(dupeResult.InitialRecordCount)
                lblDupecount.Text = CStr(dupeResult.DupeCount)
                lblRecordsWithDupes.Text = CStr(dupeResult.RecordsWithDupes)
                lblCommonCount.Text = CStr(dupeResult.SubtractionRecords)

                ' Auto-saves the job under the "Common" tag before the buttons are re-enabled.
                Auto_Save_Job("Common", True, False)

                EnableButtons()
                Me.Cursor = System.Windows.Forms.Cursors.Default

                lblStatus.Text = Lt("Complete")
                cmdSubtract.Enabled = False

                ' The matrix report is created only after a completed subtraction.
                CreateDupeMatrixReport()

            End If
        Catch ex As Exception
            ' Shows Err.Number, Err.Description and Err.Source, which VB fills from the caught
            ' exception.
            MsgBox(
                    Lt("Error occurred! ") & Environment.NewLine & Lt("Number: ") & Err.Number & Environment.NewLine & Lt("Description: ") & Err.Description & Environment.NewLine & Lt("Source: ") & Err.Source,
                    MsgBoxStyle.OkOnly,
                    "iAddress™"
                    )
        Finally
            EnableButtons()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
	
    ''' <summary>
    ''' The viewer can change records, so the counts are read again from DbTemp after it closes. On
    ''' Error jumps to L0, which only ends the Sub, so any failure here passes without a message.
    ''' </summary>
    Private Sub CmdViewCommon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewCommon.Click
        On Error GoTo L0

        Using viewer As New FormViewDatabase2
            viewer.optSelect = "COMMON"
            viewer.optCommon.Checked = True

            viewer.ShowDialog(Me)
        End Using

        ' Runs after the viewer closes, so any rows deleted in it are reflected in the four count
        ' labels.
        dupeResult = ResetDupeResults(ImpFile.DbTemp, dupeResult)

        lblRecCount.Text = CStr(dupeResult.InitialRecordCount)
        lblDupecount.Text = CStr(dupeResult.DupeCount)
        lblRecordsWithDupes.Text = CStr(dupeResult.RecordsWithDupes)
        lblCommonCount.Text = CStr(dupeResult.SubtractionRecords)

L0:
    End Sub
	
    ''' <summary>
    ''' Same flow as viewing common records, but opens the viewer in duplicates mode. Failures are
    ''' likewise ignored through L0.
    ''' </summary>
    Private Sub CmdViewDupes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewDupes.Click
        On Error GoTo L0

        Using viewer As New FormViewDatabase2
            viewer.optSelect = "DUPLICATES"
            viewer.optDuplicates.Checked = True
            viewer.ShowDialog(Me)
        End Using

        ' Runs after the viewer closes, so any rows deleted in it are reflected in the four count
        ' labels.
        dupeResult = ResetDupeResults(ImpFile.DbTemp, dupeResult)

        lblRecCount.Text = CStr(dupeResult.InitialRecordCount)
        lblDupecount.Text = CStr(dupeResult.DupeCount)
        lblRecordsWithDupes.Text = CStr(dupeResult.RecordsWithDupes)
        lblCommonCount.Text = CStr(dupeResult.SubtractionRecords)

L0:
	End Sub
	
	Private Sub CmdWhatIsPartialName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWhatIsPartialName.Click

        ' Help text for the partial-names option. It only shows a message and changes no settings.
        MsgBox(
                Lt("The ""Partial Names"" option, will treat John Doe and Jane Doe as a dupe because Doe is in both name fields, assuming the address is the same.") &
                Environment.NewLine &
                Environment.NewLine &
                Lt("Note: The ""Partial Names"" option only operates on the optional name fields selected.") &
                Space(1) &
                Lt("The address components selected for dupe check must be considered a dupe before the partial names check is performed."),
                MsgBoxStyle.Information + MsgBoxStyle.OkOnly,
                Lt("What is Partial Names ?")
                )
		
	End Sub
	
	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		
        ' Help text for the percent-match box. It only shows a message and changes no settings.
        MsgBox(
                Lt("The percent value entered in this box allows the user to determine how similar two fields must be before they are identified as duplicates. The higher the percent, the more exactly two fields must match. To find exact matches, the percent should be set at 100. Lowering the percent value will allow for spelling mistakes."),
                MsgBoxStyle.OkOnly + MsgBoxStyle.Information,
                Lt("Percent Match")
                )

    End Sub
	
    ''' <summary>
    ''' Resets the completion state and the labels and fills the name checkboxes from the columns
    ''' present. It loads the saved priority order and sequential settings, drops language
    ''' priorities when the data has no USER_LANG column, and sets country-specific captions. Its
    ''' steps depend on order: ClearDupePriority runs before the saved values are read, and
    ''' DupePriorityDefaults needs the combo to be filled first.
    ''' </summary>
    Private Sub FormDupesPriorityMain2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        Dim i, j As Integer
        Dim unusedPriorities() As String
        Dim allVisible As Boolean

        ImpFile.dupeCheckCompleted = False

        If ImpFile.jobLoaded Then
            'get record count
            ImpFile.Rstemp.MoveFirst()
            ImpFile.Rstemp.MoveLast()

            lblRecCount.Text = CStr(ImpFile.recordcount)
        Else
            lblRecCount.Text = CStr(0)
        End If

        cmdExport.Enabled = False 'disables buttons
        cmdDeleteDupes.Enabled = False
        cmdPrintDupeReport.Enabled = False
        cmdViewDupes.Enabled = False
        cmdSubtract.Enabled = False
        cmdExportCommon.Enabled = False
        cmdPrintCommonReport.Enabled = False
        cmdViewCommon.Enabled = False
        cmdSaveDupesJob.Enabled = False

        'as long as they want mergefiles and there are more then 1
        If ImpFile.mergedFiles.countActive >= 2 Then
            'if we have more then 1 merge file then use the common records lbl
            lblCommonRecords.Enabled = True
            lblCommonCount.Enabled = True
            cmdSelectKillFile.Enabled = True
        End If

        Call ListFields()

        'SET KILL FILE DEFAULT TO LAST FILE IF KILLFILE EMPTY
        If ImpFile.dupeOptions.killFileList.Count = 0 Then
            ' With no kill file chosen yet, the last merge file's ID becomes the default.
            ImpFile.dupeOptions.killFileList.Add(CShort(ImpFile.mergedFiles.GetLastMergeID))
        End If

        abortDupeCheck = False

        lblRecordsWithDupes.Text = CStr(0)

        lblDupecount.Text = CStr(0)
        lblCommonCount.Text = CStr(0)

        dupeResult = Nothing

        ' The priority arrays are cleared before the saved sequential settings are read into the
        ' same priorities object.
        ClearDupePriority()

        Dim existingPriorities As String = GetDupesPriorityOrder()

        'Make sure the retrieved sequential does still exist, otherwise, reset it
        Dim sequentialFound As Boolean = False
        ' A saved sequential field is kept only if it matches a column of Rstemp, compared without
        ' regard to case. Otherwise it is emptied.
        ImpFile.dupeOptions.priorities.SequentialField = GetDupesPrioritySequential()
        ImpFile.dupeOptions.priorities.SequentialAsceDesc = GetDupesPrioritySequentialAsceDesc()

        For l As Integer = 0 To ImpFile.Rstemp.Fields.Count - 1
            If ImpFile.dupeOptions.priorities.SequentialField.ToUpper.Equals(ImpFile.Rstemp.Fields(l).Name.ToUpper) Then
                sequentialFound = True
                Exit For
            End If
        Next
        If sequentialFound = False Then
            ImpFile.dupeOptions.priorities.SequentialField = String.Empty
        End If
        ImpFile.dupeOptions.priorities.SequenceTypeOfCompare = GetDupesPrioritySequentialCompareType()

        If Not DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") Then
            ' When there is no USER_LANG column, "Language" is removed from the saved list in
            ' either position. For example, "Valid,Language,Length" becomes "Valid,Length".
            existingPriorities = Replace(existingPriorities, "Language,", "", , , CompareMethod.Text)
            existingPriorities = Replace(existingPriorities, ",Language", "", , , CompareMethod.Text)
        End If

        BreakUpStringIntoObjectComboBox(existingPriorities, cmbPriorityOrder)

        ' Each stored item is replaced by its Lt translation, so the combo shows translated text.
        For i = 0 To cmbPriorityOrder.Items.Count - 1
            cmbPriorityOrder.Items.Item(i) = Lt(cmbPriorityOrder.Items.Item(i).ToString())
        Next

        'If not there as an option, re-add it.
        If StringInObjectComboBox(cmbPriorityOrder, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString()) And Not DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") Then
            ' Rebuilds the combo without the language entry. Skipped slots stay Nothing, and Trim
            ' turns them into "", so they are not added back.
            ReDim unusedPriorities(cmbPriorityOrder.Items.Count - 1)
            For i = 0 To unusedPriorities.Length - 1
                If cmbPriorityOrder.Items.Item(i).ToString() = DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString() Then
                Else
                    unusedPriorities(i) = cmbPriorityOrder.Items.Item(i).ToString
                End If
            Next i
            cmbPriorityOrder.Items.Clear()
            For j = 0 To unusedPriorities.Length - 1
                If Trim(unusedPriorities(j)) <> "" Then
                    cmbPriorityOrder.Items.Add(unusedPriorities(j))
                End If
            Next j
        End If

        'Will properly handle the new fields to sort by (for lengths), by default
        DupePriorityDefaults()

        ' The combo must hold at least one item here, or reading Items(0) raises an error.
        cmbPriorityOrder.Text = cmbPriorityOrder.Items.Item(0).ToString

        ' Pre-correction is offered, and checked by default, only while the job has not yet been
        ' validated.
        allVisible = ImpFile.LastState = modSetProgramState.StateBeforeValidation

        ' Changes the region captions for CA_DB, INT_DB and US_DB. Any other mode keeps the
        ' captions from the form design.
        Select Case ImpFile.currentCountryMode
            Case "CA_DB", "INT_DB"

                chkProvince.Text = Lt("Province")
                chkPC.Text = Lt("Postal Code")

            Case "US_DB"

                chkProvince.Text = Lt("State")
                chkPC.Text = Lt("Zipcode")

        End Select

        chkDoCorrection.Visible = allVisible
        chkDoCorrection.Checked = allVisible
    End Sub
	
    ''' <summary>
    ''' Resets the priority settings to their defaults: the correct/valid and language values, the
    ''' length-field list, the merge-file order and the priority order. For example, a US_DB file
    ''' with FNAM and LNAM only gets FNAM, LNAM, ADD, ADD2, CITY, STATE, ZIP.
    ''' </summary>
    Private Sub DupePriorityDefaults()
        'First, we set all default values for the priority, then we overwrite the
        'ones we can save with settings (that are automated)
        ImpFile.dupeOptions.priorities.correctValid = "V"
        ImpFile.dupeOptions.priorities.frenchEnglish = "NONE"

        ' clean the length array first.
        ImpFile.dupeOptions.priorities.lengthFields.Clear()

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then ImpFile.dupeOptions.priorities.lengthFields.Add("FNAM")
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then ImpFile.dupeOptions.priorities.lengthFields.Add("LNAM")

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then ImpFile.dupeOptions.priorities.lengthFields.Add("NAME1")
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then ImpFile.dupeOptions.priorities.lengthFields.Add("NAME2")
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then ImpFile.dupeOptions.priorities.lengthFields.Add("NAME3")

        ImpFile.dupeOptions.priorities.lengthFields.Add("ADD")
        ImpFile.dupeOptions.priorities.lengthFields.Add("ADD2")
        ImpFile.dupeOptions.priorities.lengthFields.Add("CITY")
        If "US_DB" = ImpFile.currentCountryMode Then
            ImpFile.dupeOptions.priorities.lengthFields.Add("STATE")
            ImpFile.dupeOptions.priorities.lengthFields.Add("ZIP")

        Else
            ImpFile.dupeOptions.priorities.lengthFields.Add("PROV")
            ImpFile.dupeOptions.priorities.lengthFields.Add("PC")
        End If

        ' Merge-file priority follows the order returned by getListOfMergeFileID.
        ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray.Clear()
        For Each value As Integer In ImpFile.mergedFiles.getListOfMergeFileID()
            ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray.Add(value)
        Next

        ImpFile.dupeOptions.priorities.priorityOrderArray.Clear()
        For i As Integer = 0 To cmbPriorityOrder.Items.Count - 1
            ' Both branches add the same item, so every combo item is copied in order.
            If cmbPriorityOrder.Items.Item(i).ToString = DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString() AndAlso DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") Then
                ImpFile.dupeOptions.priorities.priorityOrderArray.Add(cmbPriorityOrder.Items.Item(i).ToString)
            Else
                ImpFile.dupeOptions.priorities.priorityOrderArray.Add(cmbPriorityOrder.Items.Item(i).ToString)
            End If
        Next
    End Sub
	
    ''' <summary>
    ''' OK and Cancel are always enabled. Delete needs a completed check with a positive count. The
    ''' kill-file button needs two or more active merge files, and the common-record actions need
    ''' that and a completed check. View, export, report and save need a completed check with a
    ''' positive count.
    ''' </summary>
    Private Sub EnableButtons()

        'enable buttons depending if values are present
        cmdOK.Enabled = True
        txtPercentMatch.ReadOnly = False


        If ImpFile.dupeCheckCompleted And CInt(GetAnyNumber(lblDupecount.Text)) > 0 Then cmdDeleteDupes.Enabled = True
        cmdCancel.Enabled = True
        'as long as they want mergefiles and there are more then 1
        If ImpFile.mergedFiles.countActive >= 2 Then
            cmdSelectKillFile.Enabled = True
            If ImpFile.dupeCheckCompleted = True Then
                cmdSubtract.Enabled = True
                cmdExportCommon.Enabled = True
                cmdPrintCommonReport.Enabled = True
                cmdViewCommon.Enabled = True
            End If
        End If

        If ImpFile.dupeCheckCompleted = True And CInt(GetAnyNumber(lblDupecount.Text)) > 0 Then
            cmdViewDupes.Enabled = True
            cmdExport.Enabled = True
            cmdPrintDupeReport.Enabled = True
            cmdSaveDupesJob.Enabled = True
        End If
    End Sub
	
    ''' <summary>
    ''' cmdOK is left alone here, so during a run it stays usable as the Cancel button. The percent
    ''' box becomes read-only so it cannot be changed mid-run.
    ''' </summary>
    Public Sub DisableButtons()
        cmdDeleteDupes.Enabled = False
        cmdPrintDupeReport.Enabled = False
        cmdCancel.Enabled = False
        cmdSubtract.Enabled = False
        cmdViewDupes.Enabled = False
        cmdExport.Enabled = False
        cmdExportCommon.Enabled = False
        cmdPrintCommonReport.Enabled = False
        cmdViewCommon.Enabled = False

        cmdSelectKillFile.Enabled = False
        cmdSaveDupesJob.Enabled = False
        txtPercentMatch.ReadOnly = True
    End Sub
	
    ''' <summary>
    ''' Only turns name checkboxes on when their column exists; it never turns any off.
    ''' chkBlankAsDupe ends up enabled exactly when at least one name checkbox is enabled.
    ''' </summary>
    Private Sub ListFields()
        'checks to see if name fields exist, if so enable them

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then chkNameOne.Enabled = True

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then chkNameTwo.Enabled = True

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then chkNameThree.Enabled = True

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then chkLastName.Enabled = True

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then chkFirstName.Enabled = True


        'if all other fields not enabled then disable blank option
        If chkNameOne.Enabled = False And chkNameTwo.Enabled = False And chkNameThree.Enabled = False And chkLastName.Enabled = False And chkFirstName.Enabled = False Then
            chkBlankAsDupe.Enabled = False
        Else
            chkBlankAsDupe.Enabled = True
        End If

    End Sub
	
    ''' <summary>
    ''' Keeps a single kill file by overwriting index 0, or by adding it when the list is empty.
    ''' </summary>
    Private Sub SetKillFile(ByVal [file] As Short)
        If ImpFile.dupeOptions.killFileList.Count = 0 Then
            ImpFile.dupeOptions.killFileList.Add([file])
        Else
            ImpFile.dupeOptions.killFileList(0) = [file]
        End If
    End Sub
	
	''' <summary>
	''' Resets the labels and drops dupeResult, so a later Shown treats the form as never run.
	''' </summary>
	Private Sub FormDupesPriorityMain2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        lblRecordsWithDupes.Text = "0"
        lblDupecount.Text = "0"
        lblCommonCount.Text = "0"

        dupeResult = Nothing

	End Sub
	
    ''' <summary>
    ''' Turns off the four common-record actions.
    ''' </summary>
    Private Sub DisableCommonRecsButtons()


        cmdSubtract.Enabled = False
        cmdViewCommon.Enabled = False
        cmdExportCommon.Enabled = False
        cmdPrintCommonReport.Enabled = False

    End Sub
	
    ''' <summary>
    ''' Reads the merge-file priority at position. The position must be less than
    ''' GetDupeMergeFilePriorityCount.
    ''' </summary>
    Public Function GetDupeMergeFilePriority(ByRef position As Short) As Integer
        Return ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray(position)
	End Function
	
	Public Function GetDupeMergeFilePriorityCount() As Integer
        GetDupeMergeFilePriorityCount = ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray.Count
	End Function
	
	''' <summary>
	''' Writes by index only and never appends, so position must already exist. ClearDupePriority
	''' pre-fills blank entries for this.
	''' </summary>
	Public Sub SetPriorityOrder(ByRef dupeOptions As DupeOptions, ByRef position As Short, ByRef priority As String)
        dupeOptions.priorities.priorityOrderArray(CInt(position)) = priority
		
	End Sub
	
    ''' <summary>
    ''' Reads the length field at position. The position must be less than GetLengthFieldsCount.
    ''' </summary>
    Public Function GetLengthFields(ByRef position As Short) As String
        Return ImpFile.dupeOptions.priorities.lengthFields(position)
    End Function
	
    Public Function GetLengthFieldsCount() As Integer
        Return ImpFile.dupeOptions.priorities.lengthFields.Count
    End Function
	
    ''' <summary>
    ''' Blanks each entry in place and keeps the count. The loop length comes from
    ''' ImpFile.dupeOptions, while the blanks are written into the dupeOptions argument.
    ''' </summary>
    Public Sub ClearlengthFieldsArray(ByRef dupeOptions As DupeOptions)

        For z As Integer = 0 To ImpFile.dupeOptions.priorities.lengthFields.Count - 1
            dupeOptions.priorities.lengthFields(z) = String.Empty
        Next
    End Sub
	
    ''' <summary>
    ''' Overwrites an existing slot by index and never appends, so position must be below the list
    ''' count.
    ''' </summary>
    Public Sub SetLengthFields(ByRef dupeOptions As DupeOptions, ByVal position As Short, ByVal value As String)
        dupeOptions.priorities.lengthFields(CInt(position)) = value
    End Sub
	
    ''' <summary>
    ''' Empties the merge-file priorities and refills the order and length lists with blanks, one
    ''' more than they held before. For example, 3 entries leave 4 blanks. The sequential compare
    ''' type, direction and field, correctValid, frenchEnglish and noFiles are reset to their
    ''' defaults.
    ''' </summary>
    Private Sub ClearDupePriority()
        Dim i, unusedPriorities, unusedLengthFields As Integer

        ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray.Clear()

        unusedPriorities = ImpFile.dupeOptions.priorities.priorityOrderArray.Count
        'not really needed, but we will force it to mimic a VB 6 behaviour of resetting the array
        ImpFile.dupeOptions.priorities.priorityOrderArray.Clear()

        For i = 0 To unusedPriorities
            ImpFile.dupeOptions.priorities.priorityOrderArray.Add("")
        Next i

        unusedLengthFields = ImpFile.dupeOptions.priorities.lengthFields.Count
        ImpFile.dupeOptions.priorities.lengthFields.Clear()

        'not really needed, but we will force it to mimic a VB 6 behaviour of resetting the array
        For i = 0 To unusedLengthFields
            ImpFile.dupeOptions.priorities.lengthFields.Add("")
        Next i

        'set to default values, validor corrected
        ImpFile.dupeOptions.priorities.correctValid = "V"

        'set to default value, french or english
        ImpFile.dupeOptions.priorities.frenchEnglish = "NONE"


        'for priorities
        ImpFile.dupeOptions.priorities.noFiles = True

        'Set compare type to default.
        ImpFile.dupeOptions.priorities.SequenceTypeOfCompare = CompareMethod.Binary
        ImpFile.dupeOptions.priorities.SequentialAsceDesc = "A"
        ImpFile.dupeOptions.priorities.SequentialField = ""
    End Sub

    ''' <summary>
    ''' Captions are updated before the labels are filled. Blank counts while dupeResult is Nothing
    ''' make the delete handler ask for a run first.
    ''' </summary>
    Private Sub FormDupesPriorityMain2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)

        If IsNothing(dupeResult) Then
            lblDupecount.Text = ""
            lblRecordsWithDupes.Text = ""
        Else
            lblDupecount.Text = CStr(dupeResult.DupeCount)
            lblRecordsWithDupes.Text = CStr(dupeResult.RecordsWithDupes)
        End If

        EnableButtons()

    End Sub
End Class
