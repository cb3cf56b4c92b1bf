' Wizard page that collects the save paths for the current job's sort, correction and complete-job
' files, and stores them in JobFlow(JobNumber) when Next is pressed. DoPart shows the form modally
' and returns wizProceed, which Next sets True and Back and Cancel set False. On load and show,
' the sortation and correction frames appear only if the job enables those steps, and the stored
' paths are copied into the labels. Each browse button opens a save dialog and, if the user
' declines to overwrite an existing file, calls itself again to reopen the dialog.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormSaveJob
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Blocks until the form closes; closing by the title bar changes nothing, so the result stays
	''' False on a fresh form.
	''' </summary>
	Public Function DoPart() As Boolean
		Me.ShowDialog()
		DoPart = wizProceed
	End Function
	Private wizProceed As Boolean
	
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		wizProceed = False
		Me.Close()
	End Sub
	
	Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
		Dim jobArray As SaveFileDialog
		jobArray = New SaveFileDialog
		jobArray.FileName = ""
		jobArray.Filter = Lt("iAddress Job File") & "|*.pjf64;*.pjf"
		' Cancelling leaves the label and any earlier choice unchanged.
		If DialogResult.Cancel = jobArray.ShowDialog() Then
			Exit Sub
		End If
		On Error GoTo ErrorHandler
		If System.IO.File.Exists(jobArray.FileName) Then
			If MsgBoxResult.No = MsgBox(Lt("Job file already exists, ok to overwrite?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Overwrite")) Then
				' Declining the overwrite recurses to reopen the dialog, and the outer call exits
				' at once, so only the innermost accepted choice reaches the label.
				CmdBrowse_Click(cmdBrowse, New System.EventArgs())
				'new version requested, browse again
				Exit Sub
			End If
		End If
		lblSortJobName.Text = jobArray.FileName
		Exit Sub
ErrorHandler: 
		GenericError(Err, "IADD:2024", MessageType.mtFatal, False)
	End Sub
	
	Private Sub CmdBrowseCompleteJob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseCompleteJob.Click
		On Error GoTo ErrorHandler
		Dim ans As Short
		Dim jobArray As SaveFileDialog
		
		jobArray = New SaveFileDialog
		jobArray.FileName = ""
		jobArray.Filter = Lt("iAddress Job File") & "|*.pjf64;*.pjf"
		If DialogResult.Cancel = jobArray.ShowDialog() Then
			Exit Sub
		End If
		' A non-empty Dir result means the chosen file already exists, the same test the other
		' browse handlers make with File.Exists.
		If Dir(jobArray.FileName) <> "" Then
			ans = MsgBox(Lt("Job file already exists, ok to overwrite?"), MsgBoxStyle.YesNo, Lt("Overwrite"))
			If ans = MsgBoxResult.No Then
				'new version requested, browse again
				CmdBrowseCompleteJob_Click(Me.cmdBrowseCompleteJob, New System.EventArgs())
				Exit Sub
			End If
		End If
		lblSaveCompleteJob.Text = jobArray.FileName
		Exit Sub
ErrorHandler: 
		GenericError(Err, "IADD:2025", MessageType.mtFatal, False)
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' The form stays open unless CancelWizard returns True; cancelling also sets the shared
		' globalJwizCancel flag.
		If CancelWizard Then
			wizProceed = False
			globalJwizCancel = True
			Me.Close()
		End If
	End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		' All three labels are copied back whether or not their frame is visible.
		JobFlow(JobNumber).saveFileSort = lblSortJobName.Text
		JobFlow(JobNumber).saveFileCorrect = lblCorrectionJobName.Text
		JobFlow(JobNumber).saveCompleteJob = lblSaveCompleteJob.Text
		wizProceed = True
		Me.Close()
	End Sub
	
	''' <summary>
	''' Picks the correction job's save path, with the same overwrite prompt and re-browse as the
	''' other handlers.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim ans As Short
		Dim jobArray As SaveFileDialog
		jobArray = New SaveFileDialog
		jobArray.FileName = ""
		jobArray.Filter = Lt("iAddress Job File") & "|*.pjf64;*.pjf"
		If DialogResult.Cancel = jobArray.ShowDialog() Then Exit Sub
        Try
            If System.IO.File.Exists(jobArray.FileName) Then
                ans = MsgBox(Lt("Job file already exists, ok to overwrite?"), MsgBoxStyle.YesNo, Lt("Overwrite"))
                If ans = MsgBoxResult.No Then
                    'new version requested, browse again
                    Command1_Click(Command1, New System.EventArgs())
                    Exit Sub
                End If
            End If
            lblCorrectionJobName.Text = jobArray.FileName
        Catch ex As Exception
            GenericError(Err, "IADD:2025", MessageType.mtFatal, False)
        End Try
    End Sub
	
	
	''' <summary>
	''' Runs after Load, setting the same frame visibility again and filling each visible frame's
	''' label from the job's stored path.
	''' </summary>
	Private Sub FormSaveJob_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		UpdateCaptions(Me)
		
		If JobFlow(JobNumber).caSortOptions.doSortation = True Then
			
            lblSortJobName.Text = JobFlow(JobNumber).saveFileSort
            frameSortation.Visible = True
        End If
		
		If JobFlow(JobNumber).caCorrectionOption.DoCorrection = True Then
			
            lblCorrectionJobName.Text = JobFlow(JobNumber).saveFileCorrect
            frameCorrection.Visible = True
        End If
		
        lblSaveCompleteJob.Text = JobFlow(JobNumber).saveCompleteJob
    End Sub
	
	''' <summary>
	''' Only ever shows frames, so a frame stays at its designer visibility when its step is off.
	''' </summary>
	Private Sub FormSaveJob_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If JobFlow(JobNumber).caSortOptions.doSortation = True Then
			Me.frameSortation.Visible = True
		End If
		If JobFlow(JobNumber).caCorrectionOption.DoCorrection = True Then
			Me.frameCorrection.Visible = True
		End If
	End Sub
	
End Class
