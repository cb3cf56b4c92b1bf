Option Strict Off
Option Explicit On
''' <summary>
''' Wizard step 4 of the US wizard, reached when the correction question is answered Yes: the
''' options of the US address correction (usCorrectionOption) that the configuration carries.
''' Next asks the NCOA move update question, as FormPrompt does for a No.
''' </summary>
Friend Class FormCorrectionValidation
	Inherits System.Windows.Forms.Form

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		MovePreviousForm()
		Me.Close()
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		If CancelWizard() Then Me.Close()
	End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		With JobFlow(JobNumber).usCorrectionOption
			.DoCorrection = True
			.Upper_lower_case = chkUpperLowerCase.Checked
			.Lengthen_address = chkLengthenAddress.Checked
			.Two_line_output = chkTwoLineOutput.Checked
			.Force_one_line = chkForceOneLine.Checked
			.Do_walk_sequence = chkWalkSequence.Checked
			.Use_preferred_city_name = chkPreferredCityName.Checked
		End With
		Me.Close()
		Dim updateNCOA As New FormPrompt
		updateNCOA.PromptFor = 2
		AddNextForm(updateNCOA)
		MoveNextForm()
	End Sub

	Private Sub ChkTwoLineOutput_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTwoLineOutput.CheckedChanged
		' The two layouts exclude each other.
		If chkTwoLineOutput.Checked Then chkForceOneLine.Checked = False
	End Sub

	Private Sub ChkForceOneLine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkForceOneLine.CheckedChanged
		If chkForceOneLine.Checked Then chkTwoLineOutput.Checked = False
	End Sub

	Private Sub FormCorrectionValidation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Size = New System.Drawing.Size(500, 450)
		Me.Text = HeaderStepText(4)
		UpdateCaptions(Me)
		With JobFlow(JobNumber).usCorrectionOption
			chkUpperLowerCase.Checked = .Upper_lower_case
			chkLengthenAddress.Checked = .Lengthen_address
			chkTwoLineOutput.Checked = .Two_line_output
			chkForceOneLine.Checked = .Force_one_line
			chkWalkSequence.Checked = .Do_walk_sequence
			chkPreferredCityName.Checked = .Use_preferred_city_name
		End With
	End Sub
End Class
