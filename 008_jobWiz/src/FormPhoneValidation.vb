' Collects phone validation settings for the current job and stores them in
' typeAutomate.JobFlow(JobNumber).phoneOption. DoPart shows the form modally and returns
' wizProceed, which only the Process button sets to True. On Load both combo boxes are filled from
' currentFieldList, and on Shown SetupForm sets captions and restores saved values when validation
' was already on. Process copies the selections through GrabInfo, derives DoPhoneValidation,
' deletes a report file whose overwrite was confirmed, then calls GotoNextScreenWiz before
' closing.
Option Strict Off
Option Explicit On

Friend Class FormPhoneValidation
    Inherits System.Windows.Forms.Form

    Private wizProceed As Boolean
    ''' <summary>
    ''' Path the user agreed to overwrite in txtReportFile_Validating; empty means no confirmation,
    ''' and it is compared with the box text again at Process time.
    ''' </summary>
    Private overwriteConfirmedPath As String = ""
    Function DoPart() As Boolean
        UpdateCaptions(Me)
        Me.ShowDialog()

        ' Stays False unless Process was clicked, because wizProceed starts False and Back and a
        ' confirmed Cancel set it False.
        DoPart = wizProceed
    End Function

    Private Sub CmdBack_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdBack.Click
        wizProceed = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Always returns True; a combo with no selection (index -1) stores an empty name instead of
    ''' reading Items(-1).
    ''' </summary>
    Private Function GrabInfo() As Boolean
        With typeAutomate.JobFlow(JobNumber).phoneOption
            If cmbColumnName.SelectedIndex >= 0 Then
                .PhoneColumnName = cmbColumnName.Items(cmbColumnName.SelectedIndex).ToString
            Else
                .PhoneColumnName = ""
            End If
            If cmbCountry.SelectedIndex >= 0 Then
                .CountryColumnName = cmbCountry.Items(cmbCountry.SelectedIndex).ToString
            Else
                .CountryColumnName = ""
            End If
            .ReportFile = txtReportFile.Text
        End With

        Return True
    End Function

    Sub SetupForm()
        Me.Height = 482
        Me.Width = 423
        ' globalRunningPart selects the standalone wording with no Back button or the wizard-step
        ' wording.
        If globalRunningPart = True Then
            Me.Text = Lt("iAddress Phone validation")
            cmdProcess.Text = Lt("Process")
            cmdBack.Visible = False
        Else
            Me.Text = Lt("Job Wizard - Phone validation")
            cmdProcess.Text = Lt("&Next >")
            cmdBack.Visible = True
        End If

        With typeAutomate.JobFlow(JobNumber).phoneOption
            If .DoPhoneValidation = True Then
                ' FindStringExact returns -1 when the saved name is not in the list, which leaves
                ' the combo unselected.
                cmbColumnName.SelectedIndex = cmbColumnName.FindStringExact(.PhoneColumnName)
                cmbCountry.SelectedIndex = cmbColumnName.FindStringExact(.CountryColumnName)
                txtReportFile.Text = .ReportFile
            End If

        End With
    End Sub

    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Dim answer As Integer
        Dim msg As String
        If globalRunningPart = True Then
            msg = Lt("Are you sure you wish to cancel Phone Validation?")
        Else
            msg = Lt("Are you sure you want to cancel the job wizard?")
        End If


        answer = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Cancel"))

        ' Only Yes clears the job flow and marks the wizard cancelled; wizProceed is set first so
        ' DoPart returns False once the dialog closes.
        If answer = MsgBoxResult.Yes Then
            wizProceed = False
            clearJobFlow()
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If

    End Sub

    Private Sub CmdProcess_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdProcess.Click
        If GrabInfo() Then

            ' A blank phone column turns DoPhoneValidation off, and a selected column turns it on.
            JobFlow(JobNumber).phoneOption.DoPhoneValidation = Not String.IsNullOrWhiteSpace(JobFlow(JobNumber).phoneOption.PhoneColumnName)
            ' Deletion needs the path to still match the confirmed one, so confirming a.pdf and
            ' then retyping b.pdf skips the delete.
            If overwriteConfirmedPath <> "" AndAlso overwriteConfirmedPath = txtReportFile.Text AndAlso IO.File.Exists(txtReportFile.Text) Then
                IO.File.Delete(txtReportFile.Text)
            End If

            wizProceed = True
            GotoNextScreenWiz("PHONE_VALIDATION")
            Me.Close()
        End If
    End Sub

    Private Sub FormPhoneValidation_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
        SetupForm()
    End Sub

    Private Sub cmdAddFromFile_Click(sender As Object, e As EventArgs) Handles cmdAddFromFile.Click
        Try
            Using ofd As New OpenFileDialog
                ofd.InitialDirectory = GetUserOutputPath()
                ofd.Title = Lt("Select a file for the report file")
                ofd.Filter = Le("PDF File (*.pdf)|*.pdf")
                ofd.CheckFileExists = False
                ofd.CheckPathExists = True
                ofd.DefaultExt = ".pdf"

                If ofd.ShowDialog = DialogResult.OK Then
                    txtReportFile.Text = ofd.FileName
                    ' Setting Text does not raise Validating, so the handler is called directly to
                    ' give picked files the same overwrite prompt.
                    txtReportFile_Validating(txtReportFile, New System.ComponentModel.CancelEventArgs(False))
                End If

            End Using
        Catch ex As Exception
            LogIt(ex.Message, 0, False, False)
        End Try
    End Sub

    Private Sub txtReportFile_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtReportFile.Validating
        ' The overwrite prompt only appears when the part runs on its own, not inside the wizard.
        If globalRunningPart = True Then
            If IO.File.Exists(txtReportFile.Text) Then
                Dim answer As DialogResult = MsgBox(Lt("File already exists.") & Environment.NewLine &
                                                                Lt("Overwrite?"),
                                                                vbYesNoCancel + vbQuestion, Lt("Overwrite"))
                ' No clears the path; Cancel keeps it but records no confirmation.
                If answer = vbNo Then
                    txtReportFile.Text = ""
                    Exit Sub
                ElseIf answer = vbCancel Then
                    Exit Sub
                End If

                ' The existing file is deleted only when Process is clicked with this same path.
                ' e.Cancel is never set, so focus can leave the box after any answer.
                overwriteConfirmedPath = txtReportFile.Text
            End If
        End If

    End Sub

    Private Sub FormPhoneValidation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Populate column list
        For Each ColumnName As String In currentFieldList.ToArray
            cmbColumnName.Items.Add(ColumnName)
            cmbCountry.Items.Add(ColumnName)
        Next

        cmbColumnName.Update()
        cmbCountry.Update()
    End Sub
End Class
