' Collects the gender settings for the current job. Load lists the name fields that the input
' files map and restores the saved values. Next checks the two required fields, writes everything
' into JobFlow(JobNumber).genderOption and moves on. Back and Cancel leave the settings unchanged,
' and Next sets the English flag on and the French flag off.
Option Strict Off
Option Explicit On
''' <summary>
''' Wizard step for the gender option chosen on FormExtras: which mapped name field is genderized,
''' the field that receives the result and the value written for each outcome. Next hands on to
''' GotoNextScreenWiz("GEN").
''' </summary>
Friend Class FormGenderize
	Inherits System.Windows.Forms.Form

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		MovePreviousForm()
		Me.Close()
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		If CancelWizard() Then Me.Close()
	End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		' An empty list leaves the combo text empty, so Next stays blocked until some input file
		' maps a name field; the target field is trimmed, so spaces alone count as empty.
		If cmbColumnToGenderize.Text = "" OrElse Trim(txtColumnUpdated.Text) = "" Then
			MsgBox(Lt("Please choose the name field to genderize and the field to write the gender to"), MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End If
		With JobFlow(JobNumber).genderOption
			.columntoGenderize = cmbColumnToGenderize.Text
			.columnUpdatedWithValue = Trim(txtColumnUpdated.Text)
			.allEnglish = True
			.allFrench = False
			.englishMasculin = txtMasculine.Text
			.englishFeminine = txtFeminine.Text
			.englishAndrogynous = txtAndrogynous.Text
			.englishNoMatch = txtNoMatch.Text
		End With
		Me.Close()
		GotoNextScreenWiz("GEN")
	End Sub

	Private Sub FormGenderize_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Size = New System.Drawing.Size(500, 450)
		UpdateCaptions(Me)

		' Only the name fields that an input file maps can be genderized.
		cmbColumnToGenderize.Items.Clear()
		For Each jfi As InputFileOptions In JobFlow(JobNumber).jfi
			' The Contains checks keep each field once when several input files map it, so two
			' files that both map a first name give one FNAM entry.
			If jfi.fNameColumn <> "" AndAlso Not cmbColumnToGenderize.Items.Contains("FNAM") Then cmbColumnToGenderize.Items.Add("FNAM")
			If jfi.name1Column <> "" AndAlso Not cmbColumnToGenderize.Items.Contains("NAME1") Then cmbColumnToGenderize.Items.Add("NAME1")
			If jfi.name2Column <> "" AndAlso Not cmbColumnToGenderize.Items.Contains("NAME2") Then cmbColumnToGenderize.Items.Add("NAME2")
			If jfi.name3Column <> "" AndAlso Not cmbColumnToGenderize.Items.Contains("NAME3") Then cmbColumnToGenderize.Items.Add("NAME3")
		Next

		With JobFlow(JobNumber).genderOption
			' A saved field that is no longer mapped falls back to the first entry; with no
			' entries the selection stays empty.
			If cmbColumnToGenderize.Items.Contains(.columntoGenderize) Then
				cmbColumnToGenderize.SelectedItem = .columntoGenderize
			ElseIf cmbColumnToGenderize.Items.Count > 0 Then
				cmbColumnToGenderize.SelectedIndex = 0
			End If
			txtColumnUpdated.Text = .columnUpdatedWithValue
			txtMasculine.Text = .englishMasculin
			txtFeminine.Text = .englishFeminine
			txtAndrogynous.Text = .englishAndrogynous
			txtNoMatch.Text = .englishNoMatch
		End With
	End Sub
End Class
