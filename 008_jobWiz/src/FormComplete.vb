''' <summary>
''' Final page of the job wizard, shown modally by DoPart, which returns the code the clicked button
''' left in wizProceed: 0 for Back, 1 for Continue, 2 for saved without running, 3 for run now. Next
''' and Save write the automation settings through WriteConfigFile, then reset the shared job-flow
''' state and close the shared job-wizard database. Next may also upload a separate copy to the
''' server when the account has a positive WL id. Continue, Next and Save call CloseSchema before
''' closing; Back does not.
''' </summary>
Friend Class FormComplete
	Inherits System.Windows.Forms.Form

	Dim filenum As Short
	Dim wizProceed As Short
	''' <summary>
	''' Blocks until the form closes; if it closes without a button, the caller gets whatever
	''' wizProceed last held.
	''' </summary>
	Public Function DoPart() As Short
		Me.ShowDialog()
		Return wizProceed
	End Function

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		wizProceed = 0
		Me.Close()
	End Sub

	Private Sub CmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
		wizProceed = 1
		CloseSchema()
		Me.Close()
	End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim filename1 As String = GenerateUniqueFileName(GetWorkPath(String.Empty), ".cfg")
		Dim wlID As Integer = 0
		Using wc As New WebClientEx
			wc.AddParameters(GetUserPasswordScodeArray, New String() {"action=WLID"})
			' A reply that does not parse as an integer leaves wlID at 0, which skips the whole
			' upload branch below; a reply such as 42 enables it.
			If Integer.TryParse(wc.Post(C.SERVER_SASWL_URL, "AccountWL", wc.GetParameters, False), wlID) Then
			End If
		End Using

		wizProceed = -1
		If wizFileName = "" Then
			Dim appPath As String = GetApplicationPath()
			wizFileName = GetWorkPath("JobWizard.cfg")
		End If
		WriteConfigFile(wizFileName, 0)

		If wlID > 0 Then
			Dim saveToCloud As String = GetSaveToCloud()
			' A setting of 1 asks first and becomes 0 on Yes; 0 uploads without asking; a No
			' answer or any other value skips the upload.
			If "1" = saveToCloud AndAlso MessageBox.Show(Lt("Upload parameters to cloud?"), Lt("Save to Cloud"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
				saveToCloud = "0"
			End If
			If "0" = saveToCloud Then
				' The upload copy goes to a uniquely named work file written with the account id,
				' while the local wizard file above was written with 0.
				WriteConfigFile(filename1, wlID)
				Using wc As New WebClientEx
					Dim reqparm As New Specialized.NameValueCollection
					Dim username As String = ""
					username = GetLoggedInUserKey()
					Dim parseKey() As String
					' The decrypted key holds user and password separated by a null character; the
					' first two parts become the form fields.
					parseKey = DecryptCipher(username.ToCharArray).Split(ControlChars.NullChar)
					reqparm.Add("user", parseKey(0))
					reqparm.Add("password", parseKey(1))
					reqparm.Add("scode", "WL")
					If JobFlow(JobNumber).JOBNAME <> "" Then
						reqparm.Add("jobname", JobFlow(JobNumber).JOBNAME)
					Else
						reqparm.Add("jobname", ImpFile.JOBNAME)
					End If
					Dim httpstatus As Net.HttpStatusCode
					httpstatus = wc.HttpUploadFile(C.SERVER_SASWL_URL & "UploadConfig", filename1, StripPathName(filename1), reqparm, Nothing, Net.SecurityProtocolType.SystemDefault)
					' A failed upload only shows an error; the wizard still finishes and runs the
					' job.
					If httpstatus <> Net.HttpStatusCode.OK Then
						IAddressMessage(Nothing, MessageType.mtError, Lt("Wizard file was not uploaded to online profile."), Lt("Upload Failed"), False)
					End If
				End Using
			End If
		End If

		clearJobFlow()
		If Not dbJobWiz Is Nothing Then
			dbJobWiz.Close()
			dbJobWiz = Nothing
		End If
		wizProceed = 3
		CloseSchema()
		Me.Close()
		' ShowDialog returns only after this handler ends, so the flag is set before DoPart hands
		' back its code.
		shouldRunAutomation = True
	End Sub

	Private Sub WriteConfigFile(ByVal configFilename As String)
		WriteConfigFile(configFilename, 0)
	End Sub

	Private Sub WriteConfigFile(ByVal configFilename As String, ByVal wlID As Integer)
		filenum = FreeFile()
		' Output mode replaces any existing file with the single line built from the automation
		' settings.
		FileOpen(filenum, configFilename, OpenMode.Output)
		Dim autoInfo As String = GetAutomationInformation(wlID)
		PrintLine(filenum, autoInfo)
		FileClose(filenum)
	End Sub

	Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		On Error GoTo cmdSave_Click_Error

		Dim SaveDialogObj As System.Windows.Forms.SaveFileDialog
		SaveDialogObj = New System.Windows.Forms.SaveFileDialog
		SaveDialogObj.Filter = Lt("iAddress Config File") & " (*.cfg)|*.cfg"
		With SaveDialogObj
			.InitialDirectory = modiAddressSave.GetUserOutputPath()
			.OverwritePrompt = True
			If DialogResult.Cancel = .ShowDialog(Me) Then Return
		End With

		wizFileName = SaveDialogObj.FileName
		WriteConfigFile(wizFileName) 'saves this file
		Dim i As Short
		' Resets all 33 job-flow entries, indices 0 through 32.
		For i = 0 To 32
			JobFlow(i) = New JobFlowClass '3.71 blank out existing jobflow
		Next
		If Not dbJobWiz Is Nothing Then
			dbJobWiz.Close()
			dbJobWiz = Nothing
		End If
		SaveDialogObj = Nothing
		If modGenericError.MsgBox(Lt("Would you like to run your job now?"), MsgBoxStyle.YesNo, Lt("Job Wizard")) = DialogResult.Yes Then
			wizProceed = 3 'setting this will cause PROCESSING form to begin after returning to form1
			shouldRunAutomation = True
		Else
			wizProceed = 2 'in this case, setting this to 2 will prevent PROCESSING form from occurring
			shouldRunAutomation = False
		End If

		CloseSchema()
		Me.Close() 'ceases existence of this form
		Exit Sub

cmdSave_Click_Error:
		' Error 32755 ends silently; any other error is reported through GenericError.
		If Err.Number = 32755 Then Exit Sub
		GenericError(Err, "IADD:2021", MessageType.mtFatal, False)
	End Sub

	Private Sub FormComplete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' In these modes only Back and Next stay visible.
		If regularMode Or professionalMode Then
			cmdContinue.Visible = False
			cmdSave.Visible = False
		End If
	End Sub

	Private Sub FormComplete_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Dim f As Form = Me
		UpdateCaptions(f)
	End Sub
End Class
