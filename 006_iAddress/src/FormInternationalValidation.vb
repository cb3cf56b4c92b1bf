''' <summary>
''' Collects options for international validation and runs it. Process builds InternationalOptions
''' with correction switched on, the upper/lower-case choice from the checkbox and the report file
''' path, passes them to InternationalValidation.process and closes the form once process returns.
''' Cancel closes the form only after the user confirms. The report path can be typed or picked in a
''' PDF dialog. Either way, an existing file triggers a prompt to delete it, clear the path or leave
''' both as they are.
''' </summary>
Friend Class FormInternationalValidation
    Public Sub SetupForm()
        ' Fixed size, applied on Shown after the captions are translated.
        Me.Height = 482
        Me.Width = 423
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Dim result As MsgBoxResult
        result = modIAddressMessage.MsgBox(Lt("Are you sure you wish to cancel International Validation?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Cancel"))
        If result = MsgBoxResult.Yes Then Me.Close()
    End Sub


    Private Sub CmdProcess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcess.Click
        Dim options = New InternationalOptions
        options.DoCorrection = True
        options.UpperLowerCase = chkUpperLowerCase.Checked
        options.ReportFile = txtReportFile.Text
        Call New InternationalValidation().process(options, True)
        Me.Close()
    End Sub

    Private Sub FormEmailValidation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        modInternationalization.UpdateCaptions(Me)
        SetupForm()
    End Sub

    Private Sub cmdAddFromFile_Click(sender As Object, e As EventArgs) Handles cmdAddFromFile.Click
        Try
            Using openFileDialog As New OpenFileDialog()
                openFileDialog.InitialDirectory = GetUserOutputPath()
                openFileDialog.Title = Lt("Select a file for the report file")
                openFileDialog.Filter = Le("PDF File (*.pdf)|*.pdf")
                ' Allows naming a report file that does not exist yet. An existing file is handled
                ' by the validating handler.
                openFileDialog.CheckFileExists = False
                openFileDialog.CheckPathExists = True
                openFileDialog.DefaultExt = ".pdf"
                If openFileDialog.ShowDialog() = DialogResult.OK Then
                    txtReportFile.Text = openFileDialog.FileName
                    ' Calls the handler directly, so a chosen existing file gets the overwrite
                    ' prompt at once.
                    txtReportFile_Validating(txtReportFile, New ComponentModel.CancelEventArgs(False))
                End If
            End Using
        Catch ex As Exception
            ' Errors are only logged. The user sees no message.
            LogIt(ex.Message, 0, False)
        End Try
    End Sub

    Private Sub txtReportFile_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtReportFile.Validating
        Dim answer As MsgBoxResult
        If IO.File.Exists(txtReportFile.Text) Then
            ' Yes deletes the file at once, No clears the path, and Cancel keeps both. e.Cancel is
            ' never set, so focus can always leave the box.
            answer = modIAddressMessage.MsgBox(Lt("File already exists.") & Environment.NewLine & Lt("Overwrite?"), vbYesNoCancel + vbQuestion, Lt("Overwrite"))
            If answer = vbNo Then
                txtReportFile.Text = ""
            ElseIf answer = vbCancel Then
                Return
            Else
                IO.File.Delete(txtReportFile.Text)
            End If
        End If
    End Sub

End Class
