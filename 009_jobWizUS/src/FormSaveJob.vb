' Collects output file paths for the current job in a wizard step. Each browse button fills one
' label through a shared save-dialog routine. On Next the three label texts are copied into the
' current JobFlow entry and the wizard moves on to FormComplete. Load shows the sortation and
' correction frames only when those options are enabled for the job.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class FormSaveJob
    Inherits System.Windows.Forms.Form
	
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        JWiz_modOCX.MovePreviousForm()
        Me.Close()
    End Sub
	
	' Description: Open a save dialog box to allow the user to
	' browse the computer and specify a name for the save file.
    Private Sub CmdBrowseCorrection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseCorrection.Click
		SaveDialogBrowse(lblCorrectionJobName)
	End Sub
	
    Private Sub CmdBrowseSortation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseSortation.Click
		SaveDialogBrowse(lblSortJobName)
	End Sub
	
    Private Sub CmdBrowseCompleteJob_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseCompleteJob.Click
		SaveDialogBrowse(lblSaveCompleteJob)
	End Sub
	
	''' <summary>
	''' Writes the chosen path into the given label, and leaves it untouched when the dialog is
	''' cancelled.
	''' </summary>
	Private Sub SaveDialogBrowse(ByRef lbl As System.Windows.Forms.Label)
        Try
            Using saveDialog As SaveFileDialog = New SaveFileDialog() : With saveDialog
                    .Filter = Lt("iAddress Job File") & Space(1) & Le("(*.pjf64)|*.pjf64")
                    .InitialDirectory = GetUserOutputPath()
                    .FileName = JobFlow(JobNumber).JOBNAME & Lt("Sort")

                    If (System.Windows.Forms.DialogResult.Cancel = .ShowDialog(Me)) Then Return

                    If (File.Exists(saveDialog.FileName)) Then
                        ' When the prompt returns 7, the dialog reopens recursively and this call
                        ' returns without setting the label. Any other result falls through to
                        ' store the path.
                        If 7 = modGenericError.MsgBox(Lt("Job file already exists, ok to overwrite?"), 36, Lt("Overwrite")) Then Call SaveDialogBrowse(lbl) : Return
                    End If

                    lbl.Text = saveDialog.FileName
                End With : End Using
        Catch ex As Exception
            ' Any failure is reported with this code and is not rethrown, so the label keeps its
            ' earlier text.
            GenericException(ex, Le("IADD:2024"), String.Empty)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If CancelWizard() Then Me.Close()
    End Sub
	
    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        ' All three labels are copied even when their frame is hidden, so whatever text they hold
        ' is stored.
        JobFlow(JobNumber).saveFileSort = lblSortJobName.Text
        JobFlow(JobNumber).saveFileCorrect = lblCorrectionJobName.Text
		
		
        JobFlow(JobNumber).saveCompleteJob = lblSaveCompleteJob.Text
		
        ' The next form is queued before the move, so MoveNextForm has a target.
        Call JWiz_modOCX.AddNextForm(New FormComplete)
        Call JWiz_modOCX.MoveNextForm()
        Me.Close()
		
    End Sub

    Private Sub FormSaveJob_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = New Drawing.Size(500, 450)
        Call UpdateCaptions(Me)
        If JobFlow(JobNumber).USSortOptions.DoSort = True Then Me.frameSortation.Visible = True
        If JobFlow(JobNumber).usCorrectionOption.DoCorrection = True Then Me.frameCorrection.Visible = True
    End Sub
End Class
