' Collects the email column and PDF report path for the current job's email validation step and
' stores them in typeAutomate.JobFlow(JobNumber).emailOption. DoPart shows the form modally. Load
' fills the column list, then Shown restores any saved choices through SetupForm. Process saves
' the choices, turns validation on or off, and moves the wizard on. globalRunningPart switches the
' form between standalone mode, with an overwrite prompt for the report, and wizard mode, which
' has a Back button.
Option Explicit On
Imports System.IO

Partial Friend Class FormEmailValidation

	''' <summary>
	''' Set True only by Process. Back and Cancel set it False, so DoPart reports whether the user
	''' went forward.
	''' </summary>
	Dim wizProceed As Boolean
	''' <summary>
	''' The report path the user agreed to overwrite. Empty means no deletion is pending.
	''' </summary>
	Dim overwriteConfirmedPath As String = ""

	''' <summary>
	''' Blocks on ShowDialog until one of the buttons closes the form, then returns the choice
	''' recorded in wizProceed.
	''' </summary>
	Public Function DoPart() As Boolean

		UpdateCaptions(Me)
		Me.ShowDialog()
		Return wizProceed

	End Function

	Private Sub CmdBack_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBack.Click

		wizProceed = False
		Me.Close()

	End Sub
    ''' <summary>
    ''' With no column selected the name is stored as empty, which Process then reads as turning
    ''' validation off. It currently always returns True.
    ''' </summary>
    Private Function GrabInfo() As Boolean

        If cmbColumnName.SelectedIndex >= 0 Then
            typeAutomate.JobFlow(JobNumber).emailOption.EmailColumnName = cmbColumnName.Items(cmbColumnName.SelectedIndex).ToString
        Else
            typeAutomate.JobFlow(JobNumber).emailOption.EmailColumnName = ""
        End If
        typeAutomate.JobFlow(JobNumber).emailOption.ReportFile = txtReportFile.Text

        Return True

    End Function
	''' <summary>
	''' Saved values are restored only if validation was already on. FindStringExact gives -1 when
	''' the saved column is not in the list, which leaves nothing selected.
	''' </summary>
	Public Sub SetupForm()

		Me.Height = 482
		Me.Width = 423

		If globalRunningPart Then
			Me.Text = Lt("iAddress Email validation")
			Me.cmdProcess.Text = Lt("Process")
			Me.cmdBack.Visible = False
		Else
			Me.Text = Lt("Job Wizard - Email validation")
			Me.cmdProcess.Text = Lt("&Next >")
			Me.cmdBack.Visible = True
        End If
        With typeAutomate.JobFlow(JobNumber).emailOption
            If .DoEmailValidation Then
                cmbColumnName.SelectedIndex = cmbColumnName.FindStringExact(.EmailColumnName)
                txtReportFile.Text = .ReportFile
            End If
        End With

    End Sub

	''' <summary>
	''' Yes clears the whole job flow and sets globalJwizCancel. No resets the flag and leaves the
	''' form open.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click

		Dim S As String

		If globalRunningPart Then
            S = Lt("Are you sure you wish to cancel Email Validation?")
        Else
            S = Lt("Are you sure you want to cancel the job wizard?")
        End If
        If vbYes = MsgBox(S, vbYesNo + vbQuestion, Lt("Cancel")) Then
            wizProceed = False
            typeAutomate.clearJobFlow()
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If
    End Sub

	Private Sub CmdProcess_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdProcess.Click

		If GrabInfo() Then
            ' A blank column turns DoEmailValidation off, and a selected column turns it on.
            typeAutomate.JobFlow(JobNumber).emailOption.DoEmailValidation = Not String.IsNullOrWhiteSpace(typeAutomate.JobFlow(JobNumber).emailOption.EmailColumnName)
            ' The path must still match the confirmed one, so editing the box after confirming
            ' skips the delete.
            If overwriteConfirmedPath <> "" AndAlso overwriteConfirmedPath = txtReportFile.Text AndAlso File.Exists(txtReportFile.Text) Then
                File.Delete(txtReportFile.Text)
            End If
            wizProceed = True
            GotoNextScreenWiz("EMAIL_VALIDATION")
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Shown fires after Load, so the combo already holds the fields when SetupForm selects one.
    ''' </summary>
    Private Sub FormEmailValidation_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

		UpdateCaptions(Me)
		SetupForm()

    End Sub

    Private Sub cmdAddFromFile_Click(sender As Object, e As EventArgs) Handles cmdAddFromFile.Click

		Try

			Using ofd As New OpenFileDialog 'create the open dialog object
                ofd.InitialDirectory = GetUserOutputPath()
                ofd.Title = Lt("Select a file for the report file")
                ofd.Filter = Le("PDF File (*.pdf)|*.pdf")
                ' A file that does not exist yet can be chosen as a new report name.
                ofd.CheckFileExists = False
                ofd.CheckPathExists = True
                ofd.DefaultExt = ".pdf"

                If ofd.ShowDialog = DialogResult.OK Then
                    Me.txtReportFile.Text = ofd.FileName
                    ' The handler is called directly so a picked file gets the same overwrite
                    ' prompt as typed text.
                    txtReportFile_Validating(txtReportFile, New ComponentModel.CancelEventArgs(False))
                End If
            End Using

        Catch ex As Exception
            LogIt(ex.Message, 0, False, False)
        End Try

    End Sub

    Private Sub txtReportFile_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtReportFile.Validating

        ' The overwrite prompt appears only in standalone mode. In wizard mode the path is
        ' accepted without any check.
        If globalRunningPart Then
            If File.Exists(txtReportFile.Text) Then
                Dim S As String = Lt("File already exists.") & Environment.NewLine & Lt("Overwrite?")
                ' 35 is vbYesNoCancel plus vbQuestion. No clears the path, Cancel keeps it, and
                ' Yes falls through to mark the file for overwrite.
                Dim DR As DialogResult = MsgBox(S, 35, Lt("Overwrite"))
                If DR = DialogResult.No Then
                    txtReportFile.Text = ""
                    Exit Sub
                ElseIf DR = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' The old report is deleted only when Process is clicked with this same path.
                overwriteConfirmedPath = txtReportFile.Text
            End If
        End If

    End Sub

    Private Sub FormEmailValidation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ToArray copies the list first, and each field becomes one combo item.
        For Each sfield In currentFieldList.ToArray
            cmbColumnName.Items.Add(sfield)
        Next
        cmbColumnName.Update()

    End Sub
End Class
