' Startup dialog that offers four ways to begin: create a job, open a job file, run the wizard, or
' reopen a job picked from the recent, local, remote or autosave lists. On load, ShowJobs fills
' the first three lists from the nine local recent-file slots and a "RecentJobs" server post, and
' ShowAutoSavedJobs lists job files found in the work folder. Picking a list row checks
' optOpenRecentJob, and checking any other option clears the row selections, so OK knows which
' path to take. OK and double-clicks reach OpenRecentAuto, which picks the file from the active
' tab, downloads remote jobs, confirms abandoning an open job and loads it. Option Compare Text
' makes the string "=" comparisons here case-insensitive.
Option Compare Text
#Region "UsingDirectives"
Imports System.Collections.Generic
Imports System.IO
#End Region

Friend Class FormStartupScreen2
    Inherits System.Windows.Forms.Form

    Dim startPoint As Integer
    ''' <summary>
    ''' Rebuilt as fresh lists on every ShowJobs call; each remote entry's jobID becomes its list
    ''' rows' Tag.
    ''' </summary>
    Private localJobs As List(Of RecentJob)
    Private remoteJobs As List(Of RecentJob)

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles cmdCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Controls stay disabled while a choice runs; the Finally block re-enables them only if the
    ''' dialog is still visible, which happens when a branch backs out without closing it.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles cmdOK.Click
        Try
            EnableControls(False)
            If optCreateNewJob.Checked Then
                ' The dialog is hidden and closed before the long-running main-menu call so it is
                ' gone from the screen first; Invalidate and Update push an immediate repaint.
                Hide()
                Close() 'try to bring down this dialog first, don't want it covering MainMenuForm
                Invalidate()
                Update()
                GetFormMainMenu().CreateProjectStart()
            ElseIf optOpenJob.Checked Then
                Hide()
                Close() 'try to bring down this dialog first, don't want it covering MainMenuForm
                Invalidate()
                Update()
                'Open a PJF file...
                GetFormMainMenu().OpenJobStart()

            ElseIf optOpenRecentJob.Checked Then
                ' Unlike the other branches this does not close the dialog here; OpenRecentAuto
                ' closes it only once a job is actually loaded.
                OpenRecentAuto()
                Invalidate()
                Update()
            ElseIf optWizard.Checked Then
                ' Answering No keeps the current job, restores state and leaves the dialog open
                ' with controls re-enabled by Finally; Yes closes the job before the wizard
                ' starts.
                If ImpFile.jobLoaded Then
                    'THERE IS ALREADY AN OPEN JOB - I'N ASKING IF THEY WANT
                    'TO CLOSE IT TO START A NEW JOB
                    If modIAddressMessage.MsgBox(Lt("Do you want to abandon your open job?") & vbCrLf & _
                        Le("[") & ImpFile.JOBNAME & Le("]") & vbCrLf & _
                        Lt("Unsaved changes will be lost."), _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Question, Text) = MsgBoxResult.No Then
                        Setup_RestoreState()
                        Exit Sub
                    Else
                        Close_Job()
                    End If
                End If
                Hide()
                Close() 'JobWizard is about to open as a dialog...  no reasont o have this covering the MainMdeiForm
                Invalidate()
                Update()
                ' The wizard runs modally, and Using disposes it once ShowDialog returns.
                Using jobWizardForm As FormJobWizardSelection = New FormJobWizardSelection()
                    jobWizardForm.ShowDialog(Me)
                End Using
            End If
        Finally
            If Me.Visible Then  EnableControls(True)
        End Try
    End Sub
    ''' <summary>
    ''' Each control is disabled and repainted at once, and DoEvents then flushes pending messages,
    ''' because callers go straight into blocking work on the UI thread where no repaint would
    ''' otherwise happen.
    ''' </summary>
    Private Sub EnableControls(ByVal enable As Boolean)
        Me.optCreateNewJob.Enabled = enable
        Me.optCreateNewJob.Invalidate() : Me.optCreateNewJob.Update()
        Me.optWizard.Enabled = enable
        Me.optWizard.Invalidate() : Me.optWizard.Update()
        Me.optOpenJob.Enabled = enable
        Me.optOpenJob.Invalidate() : Me.optOpenJob.Update()
        Me.optOpenRecentJob.Enabled = enable
        Me.optOpenRecentJob.Invalidate() : Me.optOpenRecentJob.Update()
        Me.tabJobs.Enabled = enable
        Me.tabJobs.Invalidate() : Me.tabJobs.Update()
        Me.lstRecentJobs.Enabled = enable
        Me.lstRecentJobs.Invalidate() : Me.lstRecentJobs.Update()
        Me.lstLocalJobs.Enabled = enable
        Me.lstLocalJobs.Invalidate() : Me.lstLocalJobs.Update()
        Me.lstRemoteJobs.Enabled = enable
        Me.lstRemoteJobs.Invalidate() : Me.lstRemoteJobs.Update()
        Me.lstAutoSaveJobs.Enabled = enable
        Me.lstAutoSaveJobs.Invalidate() : Me.lstAutoSaveJobs.Update()
        Me.cmdOK.Enabled = enable
        Me.cmdOK.Invalidate() : Me.cmdOK.Update()
        Me.cmdCancel.Enabled = enable
        Me.cmdCancel.Invalidate() : Me.cmdCancel.Update()
        'ok, try to force a refresh of whole form
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub FrmStartupScreen_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles MyBase.Load
        Try
            ' Label positions are converted from form coordinates to picture-box coordinates
            ' before reparenting, so both labels keep the same screen position once the picture
            ' box becomes their parent.
            Me.lblMainTitle.Location = Me.picImageBackground.PointToClient(Me.PointToScreen(Me.lblMainTitle.Location))
            Me.lblTrademark.Location = Me.picImageBackground.PointToClient(Me.PointToScreen(Me.lblTrademark.Location))
            Me.lblTrademark.Parent = Me.picImageBackground
            Me.lblMainTitle.Parent = Me.picImageBackground
            ' ShowJobs hides lblAutoSaveDiskSpace and ShowAutoSavedJobs shows it again in its
            ' Finally, so this order leaves the label visible.
            startPoint = 1
            ShowJobs()
            ShowAutoSavedJobs()
        Catch ex As Exception
            ' An exception escaping ShowJobs, such as from its column sizing, skips
            ' ShowAutoSavedJobs entirely and leaves the autosave list empty.
            GenericException(ex, Le("IADD:2015"), Lt("Failed loading recent jobs"))
        End Try
    End Sub

#Region "JobListBoxes"
    ''' <summary>
    ''' Lists work-folder files whose extension is ".pjf64" or ".pjf", newest creation time first;
    ''' only the bare file name is shown, and the disk-space label is refreshed even if enumeration
    ''' fails.
    ''' </summary>
    Private Sub ShowAutoSavedJobs()
        Dim maxLength As String = ""

        Try
            Me.lstAutoSaveJobs.Items.Clear()

            ' Because of Option Compare Text, a file named "A.PJF" matches ".pjf" too.
            Dim foundFiles = From fileName In Directory.EnumerateFiles(GetWorkPath(String.Empty))
                             Where StripButExtension(Path.GetFileName(fileName)) = ".pjf64" Or StripButExtension(Path.GetFileName(fileName)) = ".pjf"
                             Order By File.GetCreationTime(fileName) Descending
            ' Only the Text (the name without folder) reaches the list; OpenRecentAuto later
            ' passes it back to GetWorkPath to rebuild the path.
            Dim files = From f In foundFiles Select New ListViewItem(Path.GetFileName(f), f)

            For Each fileItem As ListViewItem In files
                If fileItem.Text.Length > maxLength.Length Then
                    maxLength = fileItem.Text
                End If
                Me.lstAutoSaveJobs.Items.Add(fileItem.Text)
            Next
        Catch ex As Exception
            GenericException(ex, Le("IADD:2347"), Lt("Failed loading auto save jobs."))
        Finally
            Me.lblAutoSaveDiskSpace.Text = Lt("AutoSave directory size: ") & DiskSpaceMB(GetWorkPath(String.Empty)).ToString() & Le(" MB")
            Me.lblAutoSaveDiskSpace.Visible = True

        End Try
    End Sub
    ''' <summary>
    ''' Selecting a row switches the option to "open recent" so OK routes to OpenRecentAuto; an
    ''' empty selection during deselection changes nothing.
    ''' </summary>
    Private Sub LstRecentJobs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles lstRecentJobs.SelectedIndexChanged
        If lstRecentJobs.SelectedItems.Count > 0 Then
            Me.optCreateNewJob.Checked = False
            Me.optOpenJob.Checked = False
            Me.optWizard.Checked = False
            Me.optOpenRecentJob.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' lstAutoSaveJobs is not cleared here and keeps its selection.
    ''' </summary>
    Private Sub UnselectListBox()
        lstRecentJobs.SelectedItems.Clear()
        lstLocalJobs.SelectedItems.Clear()
        lstRemoteJobs.SelectedItems.Clear()
    End Sub
    Private Sub LstAutoSaveJobs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAutoSaveJobs.DoubleClick
        OpenRecentAuto()
    End Sub
    Private Sub LstRecentJobs_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles lstRecentJobs.DoubleClick
        OpenRecentAuto()
    End Sub
    ''' <summary>
    ''' Acts only when this option becomes checked, not on the unchecked event; clearing the
    ''' selection does not re-check optOpenRecentJob because the list handlers require a selected
    ''' row.
    ''' </summary>
    Private Sub OptCreateNewJob_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles optCreateNewJob.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then UnselectListBox()
    End Sub
    Private Sub OptOpenJob_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles optOpenJob.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then UnselectListBox()
    End Sub
    Private Sub OptWizard_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles optWizard.CheckedChanged
        If DirectCast(eventSender, RadioButton).Checked Then UnselectListBox()
    End Sub

#End Region

    ''' <summary>
    ''' Local, remote and list-building stages each have their own Try, so an unreachable server
    ''' still leaves the local list filled.
    ''' </summary>
    Private Sub ShowJobs()
        Dim jobName As String = ""
        Dim jobList As String() = Nothing
        Dim maxLengthAll As String = ""
        Dim maxLengthLocal As String = ""
        Dim maxLengthRemote As String = ""


        Me.lblAutoSaveDiskSpace.Visible = False

        lstRecentJobs.Items.Clear()
        lstLocalJobs.Items.Clear()
        lstRemoteJobs.Items.Clear()

        localJobs = New List(Of RecentJob)
        remoteJobs = New List(Of RecentJob)

        'Local
        Try
            ' Slots 1 to 9 are read; an existing file gets its timestamp, a missing but non-blank
            ' path gets DateTime.MinValue (later drawn red as 0001-01-01 00:00:00), and blank
            ' slots are skipped.
            For i As Short = 1 To 9
                Dim file As String = GetRecentFile(i)
                If System.IO.File.Exists(file) Then
                    ' jobID 0 marks a local entry; OpenRecentAuto tests for Tag "0" to tell local
                    ' rows from remote ones.
                    localJobs.Add(New RecentJob(0, file, FileDateTime(file)))
                ElseIf Not String.IsNullOrWhiteSpace(file) Then
                    localJobs.Add(New RecentJob(0, file, DateTime.MinValue))
                End If
            Next i
        Catch ex As Exception
            GenericException(ex, Le("IADD:2350"), Lt("Failed to retrieve local recent jobs."))
        End Try

        'Remote
        Try
            Using wc As New WebClientEx
                wc.AddParameters(GetUserPasswordScodeArray())
                ' The reply is split into records on "!"; if the post throws, jobList stays
                ' Nothing and the remote stage is skipped.
                jobList = wc.Post(
                    C.SERVER_SASWL_URL(),
                    "RecentJobs",
                    wc.GetParameters(), False, Nothing, Nothing).Split("!"c)
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2349"), Lt("Failed to retrieve recent jobs."))
        End Try
        Try
            If jobList IsNot Nothing Then
                ' A reply with no "!" gives one element, which is logged as a message rather than
                ' parsed as a job.
                If jobList.Length = 1 Then
                    LogIt(jobList(0), 2, False)
                ElseIf jobList.Length > 1 Then
                    ' Records end with "!", leaving an empty last element; for three records the
                    ' array has length 4 and i runs 0 to 2.
                    For i As Integer = 0 To jobList.Length - 2
                        Dim values = jobList(i).Split("|"c)
                        Dim parsedDate As DateTime
                        ' A stamp that fails the 14-digit "yyyyMMddHHmmss" parse leaves parsedDate
                        ' at DateTime.MinValue; a record with fewer than three fields or a
                        ' non-numeric ID throws, and the Catch below stops at that record, keeping
                        ' the earlier ones.
                        DateTime.TryParseExact(values(2), "yyyyMMddHHmmss", Nothing, System.Globalization.DateTimeStyles.None,
                                                      parsedDate)
                        ' Records with three fields (id, name, stamp) or four (plus an extra
                        ' value) are kept; other field counts are skipped silently.
                        If values.Length = 3 Then
                            remoteJobs.Add(New RecentJob(CInt(values(0)), values(1), parsedDate))
                        ElseIf values.Length = 4 Then
                            remoteJobs.Add(New RecentJob(CInt(values(0)), values(1), parsedDate, values(3)))
                        End If

                    Next i
                End If
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADD:2351"), Lt("Failed to retrieve remote jobs."))
        End Try

        Try
            For i As Integer = 0 To localJobs.Count - 1
                If localJobs(i).jobName.Length > maxLengthAll.Length Then
                    maxLengthAll = localJobs(i).jobName
                End If
                If localJobs(i).jobName.Length > maxLengthLocal.Length Then
                    maxLengthLocal = localJobs(i).jobName
                End If
                Dim listItem = New ListViewItem With {
                    .Text = localJobs(i).jobName,
                    .Tag = localJobs(i).jobID,
                    .ForeColor = If(localJobs(i).startDate = DateTime.MinValue, Color.Red, Color.Black)
                }
                listItem.SubItems.Add(New ListViewItem.ListViewSubItem() With {
                    .Text = localJobs(i).startDate.ToString("yyyy-MM-dd HH:mm:ss"),
                    .ForeColor = If(localJobs(i).startDate = DateTime.MinValue, Color.Red, Color.Black)
                    })
                ' Separate clones go to each ListView because one ListViewItem cannot belong to
                ' two lists at once.
                lstRecentJobs.Items.Add(DirectCast(listItem.Clone(), ListViewItem))
                lstLocalJobs.Items.Add(DirectCast(listItem.Clone(), ListViewItem))
            Next i
            For i As Integer = 0 To remoteJobs.Count - 1
                If remoteJobs(i).jobName.Length > maxLengthAll.Length Then
                    maxLengthAll = remoteJobs(i).jobName
                End If
                If remoteJobs(i).jobName.Length > maxLengthRemote.Length Then
                    maxLengthRemote = remoteJobs(i).jobName
                End If
                ' Remote rows are built twice: the remote tab row has an extra status column, and
                ' the combined list needs its own item instance.
                Dim listItem = New ListViewItem With {
                    .Text = remoteJobs(i).jobName,
                    .Tag = remoteJobs(i).jobID
                }
                listItem.SubItems.Add(New ListViewItem.ListViewSubItem() With {.Text = WLStateDescriptions()})
                listItem.SubItems.Add(New ListViewItem.ListViewSubItem() With {.Text = remoteJobs(i).startDate.ToString("yyyy-MM-dd HH:mm:ss")})
                lstRemoteJobs.Items.Add(listItem)

                listItem = New ListViewItem With {
                    .Text = remoteJobs(i).jobName,
                    .Tag = remoteJobs(i).jobID
                }

                listItem.SubItems.Add(New ListViewItem.ListViewSubItem() With {.Text = remoteJobs(i).startDate.ToString("yyyy-MM-dd HH:mm:ss")})
                lstRecentJobs.Items.Add(listItem)
            Next i
        Catch ex As Exception
            GenericException(ex, Le("IADD:2348"), Lt("Failed to retrieve recent jobs."))
        End Try


        ' Column 0 of each list is sized to the widest name measured in that list's font; this
        ' sits outside any Try, so a failure here propagates to the Load handler.
        Using g As Graphics = lstRecentJobs.CreateGraphics()
            lstRecentJobs.Columns(0).Width = Convert.ToInt32(g.MeasureString(maxLengthAll, lstRecentJobs.Font).Width)
        End Using
        Using g As Graphics = lstLocalJobs.CreateGraphics()
            lstLocalJobs.Columns(0).Width = Convert.ToInt32(g.MeasureString(maxLengthLocal, lstLocalJobs.Font).Width)
        End Using
        Using g As Graphics = lstRemoteJobs.CreateGraphics()
            lstRemoteJobs.Columns(0).Width = Convert.ToInt32(g.MeasureString(maxLengthRemote, lstRemoteJobs.Font).Width)
        End Using
    End Sub
    ''' <summary>
    ''' Returns the same fixed text for the status column of every remote row.
    ''' </summary>
    Private Function WLStateDescriptions() As String
        Return "Duplicates"
    End Function

    ''' <summary>
    ''' Chooses the file from the active tab (0 combined, 1 local, 2 remote, 3 autosave); local
    ''' paths request a pricing compute on load, downloaded and autosaved files do not.
    ''' </summary>
    Private Sub OpenRecentAuto()
        Try
            EnableControls(False)
            Dim file As String
            Dim pricingComputeNeeded As Boolean
            Dim jobID As String

            ' The combined tab mixes both kinds of rows, so Tag "0" means a local path in Text and
            ' any other Tag is a server job ID to download.
            If tabJobs.SelectedIndex = 0 And lstRecentJobs.SelectedItems.Count > 0 Then
                If lstRecentJobs.SelectedItems(0).Tag.ToString() = "0" Then
                    file = lstRecentJobs.SelectedItems(0).Text
                    pricingComputeNeeded = True
                Else
                    jobID = lstRecentJobs.SelectedItems(0).Tag.ToString()
                    ' An empty result means the download failed and the user was already told, so
                    ' nothing is loaded.
                    file = DownloadRemoteJob(jobID)
                    If String.IsNullOrEmpty(file) Then
                        Exit Sub
                    End If
                    pricingComputeNeeded = False
                End If
            ElseIf tabJobs.SelectedIndex = 1 And lstLocalJobs.SelectedItems.Count > 0 Then
                file = lstLocalJobs.SelectedItems(0).Text
                pricingComputeNeeded = True
            ElseIf tabJobs.SelectedIndex = 2 And lstRemoteJobs.SelectedItems.Count > 0 Then
                jobID = lstRemoteJobs.SelectedItems(0).Tag.ToString()
                file = DownloadRemoteJob(jobID)
                If String.IsNullOrEmpty(file) Then
                    Exit Sub
                End If
                pricingComputeNeeded = False
            ElseIf tabJobs.SelectedIndex = 3 And lstAutoSaveJobs.SelectedItems.Count > 0 Then
                file = GetWorkPath(lstAutoSaveJobs.SelectedItem.ToString())
                pricingComputeNeeded = False
            Else
                ' Reached when the active tab has no selected row; Finally then re-enables the
                ' controls.
                Exit Sub
            End If

            ' Lets the disabled controls repaint before the confirmation box or the load blocks
            ' the UI thread.
            Application.DoEvents()
            If ImpFile.jobLoaded Then
                'THERE IS ALREADY AN OPEN JOB - I'N ASKING IF THEY WANT
                'TO CLOSE IT TO START A NEW JOB
                If modIAddressMessage.MsgBox(Lt("Do you want to abandon your open job?") & vbCrLf & _
                    Le("[") & ImpFile.JOBNAME & Le("]") & vbCrLf & _
                    Lt("Unsaved changes will be lost."), _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Abandon")) = MsgBoxResult.Yes Then
                    Close_Job()
                    Load_Job(file, pricingComputeNeeded)
                Else
                    ' Declining keeps the current job; the dialog stays open for another choice.
                    Setup_RestoreState()
                    Exit Sub
                End If
            Else
                Load_Job(file, pricingComputeNeeded)
            End If

            SetRecordCountADO(False)
            GetFormMainMenu().lblJobName.Text = ImpFile.JOBNAME
            ' The dialog closes only if a job ended up loaded, so a failed load leaves it open
            ' with controls re-enabled.
            If ImpFile.jobLoaded Then Close()
        Finally
            If Me.Visible Then  EnableControls(True)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads into a new uniquely named ".pjf64" file in the work folder and returns that path,
    ''' or "" after showing a message; jobID is only read.
    ''' </summary>
    Private Function DownloadRemoteJob(ByRef jobID As String) As String
        Dim fileName As String = GenerateUniqueFileName(GetWorkPath(String.Empty), ".pjf64")

        Try
            Using wc As New WebClientEx
                wc.DownloadFile(
                    C.SERVER_SASWL_URL(),
                    "DownloadRemoteJob",
                    GetUserPasswordScode() &
                    "&jobID=" & jobID,
                    fileName)
            End Using
        Catch ex As Exception
            Call IAddressMessage(Nothing, MessageType.mtFatal, Lt("An error occurred on the server."), Lt("Server Error"))
            Return ""
        End Try

        If File.Exists(fileName) Then
            ' A reply that splits into a single line on CrLf is treated as a server error message
            ' rather than job data and shown to the user.
            Dim Text = Split(My.Computer.FileSystem.ReadAllText(fileName), vbCrLf, -1, vbTextCompare)
            If Text.Length = 1 Then
                Call IAddressMessage(Nothing, MessageType.mtFatal, Text(0), Lt("Server Error"))
                Return ""
            End If
        Else
            Call IAddressMessage(Nothing, MessageType.mtFatal, Lt("The selected file no longer exists on the server."), Lt("Server Notification"))
            Return ""
        End If

        Return fileName
    End Function

    ''' <summary>
    ''' Captions are updated after the form is first displayed, not during Load.
    ''' </summary>
    Private Sub FormStartupScreen2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    ''' <summary>
    ''' Same as the recent list: a selected row switches the option to "open recent".
    ''' </summary>
    Private Sub LstLocalJobs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLocalJobs.SelectedIndexChanged
        If lstLocalJobs.SelectedItems.Count > 0 Then
            Me.optCreateNewJob.Checked = False
            Me.optOpenJob.Checked = False
            Me.optWizard.Checked = False
            Me.optOpenRecentJob.Checked = True
        End If
    End Sub

    Private Sub LstLocalJobs_DoubleClick(sender As Object, e As EventArgs) Handles lstLocalJobs.DoubleClick
        OpenRecentAuto()
    End Sub

    ''' <summary>
    ''' Same switch for the remote list, so OK downloads and opens the selected server job.
    ''' </summary>
    Private Sub LstRemoteJobs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRemoteJobs.SelectedIndexChanged
        If lstRemoteJobs.SelectedItems.Count > 0 Then
            Me.optCreateNewJob.Checked = False
            Me.optOpenJob.Checked = False
            Me.optWizard.Checked = False
            Me.optOpenRecentJob.Checked = True
        End If
    End Sub

    Private Sub LstRemoteJobs_DoubleClick(sender As Object, e As EventArgs) Handles lstRemoteJobs.DoubleClick
        OpenRecentAuto()
    End Sub
End Class
