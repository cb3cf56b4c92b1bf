' Asks one yes/no question of the US job wizard, chosen by PromptFor, and stores the answer in the
' current job's JobFlow entry. Next closes this form, queues the follow-up form with AddNextForm
' and then calls MoveNextForm. PromptFor must be set before the form loads, because Load reads it
' to pick the question, the header step and which buttons show. Merge instead adds another input
' file to the job and queues a file-open form.
Option Strict Off
Option Explicit On
Friend Class FormPrompt
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Selects the question: 0 is correction/validation, 2 is NCOA move update and 1 is sortation.
	''' Any other value leaves the labels unset, and Next then stores nothing.
	''' </summary>
	Public PromptFor As Short
	''' <summary>
	''' Values for PromptFor. FormSelectFields opens the first question, the one that also offers
	''' to merge another file into the job, with PromptForName.
	''' </summary>
	Public Enum ePromptFor As Short
		PromptForName = 0
	End Enum
	''' <summary>
	''' FormNCOAUS ends the move update step with Finish, the last question: sortation.
	''' </summary>
	Public Enum promptValue As Short
		Finish = 1
	End Enum
	' this form will be used for asking whether the user wants
    'to do correction/validation,NCOA move update and also
    'the sortation
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        MovePreviousForm()
		Me.Close()
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The form stays open when CancelWizard returns False.
        If CancelWizard() Then Me.Close()
    End Sub
	
    Private Sub CmdMerge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMerge.Click
		Dim MergeFileAfter As Form
        globalTextHeader = False
		JobFlow(JobNumber).doMerge = True
		' NumFiles and jfi each grow by one here, so a job with one input file now counts two and
		' has a fresh InputFileOptions at the end of jfi.
		JobFlow(JobNumber).NumFiles = JobFlow(JobNumber).NumFiles + 1
		JobFlow(JobNumber).jfi.Add(New InputFileOptions)
		Me.Close()
        MergeFileAfter = New FormOpenFile
        AddNextForm(MergeFileAfter)
		MoveNextForm()
	End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim correctValidate As Form
		Dim updateNCOA As Form
		Dim doSortation As Form
		If PromptFor = 0 Then
			'do correction/validation
			If optYes.Checked Then
                Me.Close()
                JobFlow(JobNumber).USCorrectionOption.DoCorrection = True
                correctValidate = New FormCorrectionValidation
                AddNextForm(correctValidate)
			ElseIf optNo.Checked Then
                ' A No on correction skips the NCOA question and queues the sortation prompt
                ' directly.
                JobFlow(JobNumber).USCorrectionOption.DoCorrection = False
                Me.Close()
                doSortation = New FormPrompt
                CType(doSortation, FormPrompt).PromptFor = 1
                AddNextForm(doSortation)
			End If
		ElseIf PromptFor = 2 Then 
			'NCOA move update
			If optYes.Checked And globalNCOAUSSubscription Then
                Me.Close()
                JobFlow(JobNumber).moveUpdateOption.NcoaDoNCOA = True
                updateNCOA = New FormNCOAUS(True)
                AddNextForm(updateNCOA)
            ElseIf optNo.Checked Then
                ' Declining NCOA also leads to the sortation prompt.
                JobFlow(JobNumber).moveUpdateOption.NcoaDoNCOA = False
                Me.Close()
                doSortation = New FormPrompt
                CType(doSortation, FormPrompt).PromptFor = 1
                AddNextForm(doSortation)
            ElseIf optYes.Checked And Not globalNCOAUSSubscription Then
                Beep()
                Return
			End If
		ElseIf PromptFor = 1 Then 
			'sortation
			If optYes.Checked Then
                Me.Close()
                JobFlow(JobNumber).USSortOptions.DoSort = True
                doSortation = New FormSortation(False)
                AddNextForm(doSortation)
            ElseIf optNo.Checked Then
                ' Declining sortation moves straight on to FormExtras.
                JobFlow(JobNumber).USSortOptions.DoSort = False
                Me.Close()
                Dim makeExtras As Form
                makeExtras = New FormExtras
                AddNextForm(makeExtras)
			End If
        End If
		' Runs after every branch except the no-subscription beep, and advances to whichever form
		' was just queued.
		MoveNextForm()
	End Sub
	
	
	Private Sub JWiz_frmPrompt_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
		lbxImportFiles.Items.Clear()
		Dim Counter As Integer = 0
		Dim importFileName As String
		' Lists every input file of the job, including entries added through Merge.
		For Each ImportFile As InputFileOptions In JobFlow(JobNumber).jfi
			importFileName = ImportFile.InputFile
			lbxImportFiles.Items.Add(importFileName)
		Next
		ChangeCaption()
		Size = New Size(500, 450)
	End Sub
	
	Private Sub ChangeCaption()
		Dim currentCaption As String
		' Both options are enabled again first, so that only the NCOA branch can disable Yes.
		optNo.Enabled = True
		optYes.Enabled = True
        If PromptFor = 0 Then
            currentCaption = "Do you want to perform a correction and validation?"
            lblInstructions.Text = Lt(currentCaption)
            ' Header steps 4, 5 and 6 follow the question order: correction, NCOA, sortation.
            Me.Text = HeaderStepText(4)
            cmdMerge.Visible = True
        ElseIf PromptFor = 2 Then
            currentCaption = "Do you want to perform an NCOA move update?"
            lblInstructions.Text = Lt(currentCaption)
            Me.Text = HeaderStepText(5)
            If globalNCOAUSSubscription Then
                optYes.Enabled = True
            Else
                ' Without a subscription, No is forced on, so Next goes straight to sortation.
                optYes.Enabled = False
                optNo.Checked = True
            End If
            cmdMerge.Visible = False
        ElseIf PromptFor = 1 Then
            currentCaption = "Do you want to perform a sortation?"
            lblInstructions.Text = Lt(currentCaption)
            Me.Text = HeaderStepText(6)
            cmdMerge.Visible = False
        End If
    End Sub
End Class
