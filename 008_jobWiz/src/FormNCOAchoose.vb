' Runs one step of a job wizard in which the user picks whether the current job's NCOA move-update
' gets an export and a transaction report. When an option is ticked, Next runs that option's
' sub-step; when it is not, Next clears the matching setting. DoPart shows the form modally and
' returns wizProceed. That value is True only when Next gets through both choices.
Option Strict Off
Option Explicit On
Friend Class FormNCOAchoose
	Inherits System.Windows.Forms.Form
	Dim wizProceed As Boolean
	Dim formComplete As Boolean
	
	Public Function DoPart() As Boolean
		
		formHandler()
		
		DoPart = wizProceed
		
	End Function
	
	Private Sub formHandler()
		
		formComplete = False
		Me.ShowDialog()
		' ShowDialog returns only after the form closes, and FormClosed has already set
		' formComplete by then, so this loop normally ends at once.
		While formComplete = False
			System.Windows.Forms.Application.DoEvents()
		End While
		
	End Sub
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		
		wizProceed = False
		Me.Close()
		
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		If CancelWizard() = True Then
			wizProceed = False
			Me.Close()
		End If
		
	End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim report As Short
		
		' The form is hidden while the sub-forms run, and both exit labels show it again.
		Me.Visible = False
		
		'check exports.
		If chkExport.Checked Then
			Select Case GetFormNCOAExport.JobWizNCOAExport
				Case -1 'cancel
					GoTo err_Renamed
				Case 1 'back
					GoTo backout
				Case Else
					'do nothing
			End Select
		Else
			JobFlow(JobNumber).moveUpdateOption.NcoaExportFilename = ""
		End If
		
		'check printing / report
		If chkReports.Checked Then
			report = GetFormNCOAReports.jobWizNCOAReport
			Select Case report
				Case -1
					GoTo err_Renamed
				Case 1
					GoTo backout
			End Select
		Else
			JobFlow(JobNumber).moveUpdateOption.NcoaPrintTransactionReport = 0
		End If
		
		wizProceed = True
		Me.Close()
		Exit Sub
		
backout: 
		Me.Visible = True
		Exit Sub
		
err_Renamed: 
		Me.Visible = True
		' This goes through the normal cancel path, so the confirmation still applies. If the user
		' declines, the form stays open.
		CmdCancel_Click(cmdCancel, New System.EventArgs())
		
	End Sub
	
	
	Private Sub FormNCOAchoose_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		chkExport.Checked = Not (JobFlow(JobNumber).moveUpdateOption.NcoaExportFilename = "") ' setup options here
		' Under Option Strict Off, any nonzero report setting ticks the box.
		chkReports.Checked = JobFlow(JobNumber).moveUpdateOption.NcoaPrintTransactionReport
		
	End Sub
	
	Private Sub FormNCOAchoose_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		formComplete = True
		
	End Sub
	
	Private Sub FormNCOAchoose_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		UpdateCaptions(Me)
	End Sub
	
End Class
