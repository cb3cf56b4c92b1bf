' Wizard page "job name and mailing date", shown from JWiz_modOCX.WizScreenController, member.Execute
' and FormSelectTextFormat, over JobFlowClass.
Option Strict Off
Option Explicit On
Friend Class FormJobNameDate
    Inherits System.Windows.Forms.Form

    Private wizProceed As Boolean
    ''' <summary>
    ''' True while the controller shows the page through DoPart. Shown alone (Execute in regular or
    ''' professional mode), Next goes on with the wizard from this page.
    ''' </summary>
    Private inPart As Boolean

    Public Function DoPart() As Boolean
        wizProceed = False
        inPart = True
        Me.ShowDialog()
        inPart = False
        Return wizProceed
    End Function

    Private Sub FormJobNameDate_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        txtJobName.Text = JobFlow(JobNumber).JOBNAME
        If JobFlow(JobNumber).MailingDate > dtpMailingDate.MinDate Then dtpMailingDate.Value = JobFlow(JobNumber).MailingDate
    End Sub

    Private Sub FormJobNameDate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        wizProceed = False
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If CancelWizard() Then
            wizProceed = False
            Me.Close()
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        If Trim(txtJobName.Text) = "" Then
            MsgBox(Lt("Please enter a job name."), MsgBoxStyle.Exclamation, Lt("Job Name"))
            txtJobName.Focus()
            Exit Sub
        End If
        JobFlow(JobNumber).JOBNAME = Trim(txtJobName.Text)
        JobFlow(JobNumber).MailingDate = dtpMailingDate.Value.Date
        wizProceed = True
        If inPart Then
            Me.Close()
        Else
            Me.Hide()
            JobFlow(JobNumber).Active = True
            WizScreenController()
            Me.Close()
        End If
    End Sub
End Class
