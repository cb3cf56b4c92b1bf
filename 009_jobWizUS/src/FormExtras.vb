Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Friend Class FormExtras
	Inherits System.Windows.Forms.Form
    'This Form is for the SCREEN 3 in the Output Wizard
    'This screen allows the user to pick the desired Output options like Export, Print All Labels, Print Reports.
    'This screen also has Next and Cancel buttons.
    'Next goes to the next screen.
    'Cancel sets the Global variable globalJwizCancel to True so that the wizard will stop when it comes back to the program.
    'Previous Button goes to Screen 2.

    'Use this sub to initialize the form, set any values of the form fields, etc.
    Sub New()
        MyBase.New()
        InitializeComponent()
        'Turn the checkboxes off
        chkUpperLowerCase.Checked = False
        chkGender.Checked = False
        chkFilter.Checked = False
        chkDupes.Checked = False
        chkEmailValiation.Checked = False
        chkPhoneValidation.Checked = False
		chkExport.Checked = False
		chkPrintAllLAbels.Checked = False
		chkPrintReports.Checked = False
	End Sub


	Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
		'Main Cancel button for the whole Wizard. Sets a global variable and 
		'closes the form so it doesn't move through screens anymore.
		Dim answer As Short
		answer = modGenericError.MsgBox(modInternationalization.Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, modInternationalization.Lt("Cancel"))
		' If so, then ...
		If answer = MsgBoxResult.Yes Then

			' Clears every job in JobFlow, not just the one at JobNumber.
			Array.Clear(typeAutomate.JobFlow, 0, typeAutomate.JobFlow.Length)
			Me.Close()

			modJWiz_GlobalsUS.globalJwizCancel = True
		Else
			' Reset on No so an earlier cancel flag does not stay set.
			modJWiz_GlobalsUS.globalJwizCancel = False
		End If
	End Sub

	Private Sub JWiz_frmExtras_Shown(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Shown
		'Update any internationalzation caption
		modInternationalization.UpdateCaptions(Me) 'this is the form to internationalize

		' Shown runs after Load, so the checkboxes keep the values Load copied while the job's
		' flags are cleared here. Only SetVariables on Next writes them back, and Previous leaves
		' them cleared.
		SetFalse()
		' The labels box is only hidden, not unchecked, so its Checked value still counts in Next
		' and is still saved.
		If JobFlow(modJWiz_GlobalsUS.JobNumber).USSortOptions.DoSort Then
			chkPrintAllLAbels.Visible = True
		Else
			chkPrintAllLAbels.Visible = False
		End If
	End Sub

	Private Sub JWiz_frmExtras_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

		'set the screen size.
		Dim ScreenSize = New Size(500, 450)
		Me.Size = ScreenSize

		Dim j = typeAutomate.JobFlow(JobNumber)


		If j.USSortOptions.DoSort Then
			chkPrintAllLAbels.Visible = True
		Else
			chkPrintAllLAbels.Visible = False
		End If


		chkDupes.Checked = j.dupeOption.doDupe
		' Only the first filter entry is read, so filterOptionsList must hold at least one item.
		chkFilter.Checked = j.filterOptionsList(0).doFilterMailing
		chkGender.Checked = j.genderOption.genderize
		chkUpperLowerCase.Checked = j.fieldFormattingOption.doUpperLower

		' The subscription check only enables or disables the box. The Checked state below is
		' still loaded and saved while the box is disabled.
		If Subscription.VerifyProductSub(91) Then
			chkEmailValiation.Enabled = True
		Else
			chkEmailValiation.Enabled = False
		End If
		chkEmailValiation.Checked = j.emailOption.DoEmailValidation

		chkPhoneValidation.Checked = j.phoneOption.DoPhoneValidation
		If Subscription.VerifyProductSub(92) Then
			chkPhoneValidation.Enabled = True
		Else
			chkPhoneValidation.Enabled = False
		End If

		' One checkbox covers two export flags. It shows checked if either flag is set, and
		' SetVariables writes both to the same value.
		chkExport.Checked = j.automationExportOption.DoNormalExport Or j.automationExportOption.DoExport
		chkPrintReports.Checked = j.printReportsOptionUS.doPrintReports
		chkPrintAllLAbels.Checked = j.printLabelsOptionUS.PrintAllLabels
		j = Nothing
	End Sub

	Private Sub CmdNext_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdNext.Click

		Try
			'If none of the checkboxes are checked
			'Then don't set variables, just show next screen
			If chkGender.Checked = False AndAlso chkFilter.Checked = False AndAlso chkUpperLowerCase.Checked = False AndAlso chkExport.Checked = False _
			 AndAlso chkDupes.Checked = False AndAlso chkPrintAllLAbels.Checked = False AndAlso chkEmailValiation.Checked = False AndAlso chkPhoneValidation.Checked = False AndAlso chkPrintReports.Checked = False Then
				' With nothing checked, the job's flags are cleared and the wizard skips to
				' FormComplete in regular or professional mode, otherwise to FormSaveJob.
				SetFalse()
				If regularMode = True Or professionalMode = True Then
					AddNextForm(New FormComplete)
				Else
					AddNextForm(New FormSaveJob)
				End If
				MoveNextForm()
			Else
				SetVariables()
				GotoNextScreenWiz("EXTRAS")
			End If
		Finally


			' The form closes even if navigation throws, and the exception still propagates.
			Me.Close()
		End Try
	End Sub

	Private Sub Previous_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdPrevious.Click
		'Go back to screen 2
		MovePreviousForm()

		Me.Close()
	End Sub
	Sub SetVariables()
		'Set the Global variables for every CheckBox. Set them to True if they are checked, set them to
		'False if they are NOT checked.
		JobFlow(modJWiz_GlobalsUS.JobNumber).filterOptionsList(0).doFilterMailing = chkFilter.Checked
		JobFlow(modJWiz_GlobalsUS.JobNumber).genderOption.genderize = chkGender.Checked
		JobFlow(modJWiz_GlobalsUS.JobNumber).FieldFormattingOption.doUpperLower = chkUpperLowerCase.Checked
		JobFlow(modJWiz_GlobalsUS.JobNumber).automationExportOption.DoNormalExport = chkExport.Checked

		JobFlow(modJWiz_GlobalsUS.JobNumber).automationExportOption.DoExport = chkExport.Checked

		JobFlow(modJWiz_GlobalsUS.JobNumber).dupeOption.doDupe = chkDupes.Checked
		JobFlow(modJWiz_GlobalsUS.JobNumber).printLabelsOptionUS.PrintAllLabels = chkPrintAllLAbels.Checked
		JobFlow(modJWiz_GlobalsUS.JobNumber).printReportsOptionUS.doPrintReports = chkPrintReports.Checked

		JobFlow(modJWiz_GlobalsUS.JobNumber).emailOption.DoEmailValidation = chkEmailValiation.Checked
		JobFlow(modJWiz_GlobalsUS.JobNumber).phoneOption.DoPhoneValidation = chkPhoneValidation.Checked
	End Sub
	Sub SetFalse()
		'set everything that runs through this screen to false.
		JobFlow(modJWiz_GlobalsUS.JobNumber).fieldFormattingOption.doUpperLower = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).genderOption.genderize = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).filterOptionsList(0).doFilterMailing = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).automationExportOption.DoExport = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).automationExportOption.DoNormalExport = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).dupeOption.doDupe = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).printLabelsOptionUS.PrintAllLabels = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).printReportsOptionUS.doPrintReports = False
		' No checkbox here sets demographic, so leaving through this screen always leaves it
		' False.
		JobFlow(modJWiz_GlobalsUS.JobNumber).demographicOption.demographic = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).emailOption.DoEmailValidation = False
		JobFlow(modJWiz_GlobalsUS.JobNumber).phoneOption.DoPhoneValidation = False
	End Sub

End Class
