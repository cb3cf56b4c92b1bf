#Region "Directives"

Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports System.IO
Imports jobWizUS.JWiz_modOCX
Imports jobWizUS.modInternationalization
Imports jobWizUS.modGenericError
Imports jobWizUS.modGenericErrorVB6
Imports jobWizUS.typeAutomate

#End Region

Friend Class FormComplete
	Inherits System.Windows.Forms.Form
	
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        MovePreviousForm()
		Me.Close()
    End Sub
	
	Private Sub CmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
		' The job number is raised before the next form is added, so that form already sees the
		' new job.
		JobNumber = JobNumber + 1
		
		AddNextForm(New FormOpenFile())
		MoveNextForm()
		Me.Close()
	End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		
        ' With no file picked through Save, Finish writes to JobWizard.cfg in the work path, so a
        ' saved file name is reused here.
        If String.IsNullOrWhiteSpace(wizFileName) Then
            wizFileName = GetWorkPath("JobWizard.cfg")
        End If
        ' WriteConfigFile reports its own errors and does not rethrow, so the result is checked
        ' before the run flag is set.
        If Not WriteConfigFile() Then Exit Sub
        shouldRunAutomation = True

        MoveNextForm()
        Me.Close()
	End Sub
	
	'*******************************************************************************
	'* This procedure takes all the settings from the the wizard and puts them
	'* into a config file, so that the job can be run later from the saved file.
	'*******************************************************************************
    Private Function WriteConfigFile() As Boolean
        Try
            Dim configFile As String = wizFileName
            File.WriteAllText(configFile, GetAutomationInformation(False))
            Return True
        Catch ex As Exception
            ' Errors are shown here and swallowed; callers check the result before moving on.
            GenericException(ex, Le("IADD:2020"), Lt("Failed to summarize settings"))
            Return False
        End Try
    End Function
	Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		Try
			
			'Make a new save file dialog for when the user wants to save the file
            Using dlg As New SaveFileDialog
                With dlg
                    .InitialDirectory = GetUserOutputPath()
                    .Filter = "iAddress Config File (*.cfg)|*.cfg"
                    ' The suggested name comes from the current job's entry, so JobNumber must
                    ' index a valid JobFlow element.
                    .FileName = JobFlow(JobNumber).JOBNAME & Le(".cfg")
                    ' Cancel leaves wizFileName as it was and writes nothing.
                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        wizFileName = .FileName
                    End If
                End With
            End Using

            If Not WriteConfigFile() Then Exit Sub
			shouldRunAutomation = (MsgBox(Lt("Would you like to run your job now?"), MsgBoxStyle.YesNo, Lt("Job Wizard")) = MsgBoxResult.Yes)
            MoveNextForm()
            Me.Close()
        Catch
            GenericError(Err, "IADD:2021", MessageType.mtFatal, False)
		End Try
		
	End Sub
	
	Private Sub JWiz_frmComplete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
		
		'Set the necessary size for this screen
		Me.Size = New Size(500, 450)
		
		'If they are in pro mode or regular mode, then only show finish and back buttons
		If (regularMode Or professionalMode) Then
			cmdContinue.Visible = False
			cmdSave.Visible = False
		End If
	End Sub
	
	'*******************************************************************************
    'Opens the config file dialog
    'Returns: Success of operation
	'*******************************************************************************
	Private Function OpenConfigFile() As Boolean
		Dim configDialog As New OpenFileDialog
		Try
			With configDialog
				.Filter = "iAddress Config File (*.cfg)|*.cfg"
				.InitialDirectory = GetUserInputPath()
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
				If (System.IO.File.Exists(.FileName)) Then
                    If (MsgBox(Lt("This file already exists, overwrite?"), MsgBoxStyle.YesNo, Lt("Overwrite")) = MsgBoxResult.Yes) Then
                        ' The existing file is deleted at once, before any new settings are
                        ' written.
                        Kill(.FileName)
                    Else
                        ' Declining the overwrite reopens the dialog recursively until the user
                        ' cancels, picks a new file, or accepts.
                        Return OpenConfigFile()
                    End If
                End If
                wizFileName = .FileName
            End With
            Return True
		Catch
			GenericError(Err, "IADD:2022", MessageType.mtFatal, False)
            Return False
		End Try
	End Function
	
End Class
