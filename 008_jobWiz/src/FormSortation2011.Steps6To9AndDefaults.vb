' Collects wizard screens 6 to 9 into typeAutomate.JobFlow(JobNumber).caSortOptions, manages the
' mailing plan file path, recalculates bundle and container maximums as piece sizes are typed, and
' loads or resets the job's defaults. Each GrabInfoScreen function either validates the controls
' first or, with skipValidation True, copies them straight across. A False result tells the caller
' the step stopped, usually after a message and a focus change. The shared flag
' loadingSortTemplate makes the piece-size handlers ignore text set while LoadDefaultOptions runs.
' LoadDefaultOptions also fills activeLabelTemplate and activeReportTemplate, which screen 7 later
' reads and summarises.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports CASort

Partial Friend Class FormSortation2011
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Copies the three brick-pile piece counts into the options. skipValidation is not read, and
	''' the result is always True.
	''' </summary>
	Private Function GrabInfoScreen6(ByVal skipValidation As Boolean) As Boolean
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			.minBrickPilePiecesPerPalletInProv = GetAnyInteger(txtMinPiecesPerPalletInProv.Text)
			.minBrickPilePiecesPerPalletOutProv = GetAnyInteger(txtMinPiecesPerPalletOutProv.Text)
			.maxBrickPilePiecesPerPallet = GetAnyInteger(txtMaxPiecesPerPallet.Text)
		End With
		Return True
	End Function

	''' <summary>
	''' Any Exit Function leaves the implicit result at False, so the caller sees a failed step.
	''' Exits after the block starting at doSortation leave the values already written in place.
	''' </summary>
	Private Function GrabInfoScreen7(ByVal skipValidation As Boolean) As Boolean

		Dim retValue As Boolean = False

		If Not skipValidation Then
			If chkDoMailingPlan.CheckState = CheckState.Checked Then
				With typeAutomate.JobFlow(JobNumber).caSortOptions
					' The mailing plan checks run only for sort types that IsNDGSort rejects. For
					' the others, the checkbox is not validated here.
					If Not IsNDGSort(.sortType) Then
						' StripFileName removes the file name from the text box path, so the
						' existence and write checks test the target folder.
						Dim dirName As String = StripFileName(txtMailingPlanFile.Text)
						If Not System.IO.Directory.Exists(dirName) Then
							MsgBox(Lt("Directory for mailing plan doesn't exist."))
							Exit Function
						End If

						If Not CanWriteToPath(StripFileName(txtMailingPlanFile.Text)) Then
							MsgBox(Lt("Cannot write to selected mailing plan directory."))
							Exit Function
						End If

						If System.IO.File.Exists(txtMailingPlanFile.Text) Then
							' Answering No aborts the step. Yes lets it continue, and the
							' overwrite happens when the plan is written.
							If MsgBox(Lt("Mailing plan file already exists, overwrite?"), MsgBoxStyle.YesNo + MsgBoxStyle.ApplicationModal, "iAddress™") = MsgBoxResult.No Then Exit Function
						End If
					End If
				End With
			End If
			With activeLabelTemplate
				' oneTimeMessageWarning is set before the question is shown. A user who answers No
				' passes straight through on the next attempt. Or and And do not short-circuit, so
				' GetDefaultOutputPath is called on every pass.
				If (.BundleSave Or .ContainerSave Or .PalletSave) And (.GetDefaultOutputPath = .LabelPath) And Not oneTimeMessageWarning Then
					oneTimeMessageWarning = True
					If MsgBoxResult.No = MsgBox(Lt("Your save path is currently set to the default.") & Environment.NewLine & Lt("Proceed?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Valid Save Path?")) Then Exit Function
				End If
			End With
		End If

		With typeAutomate.JobFlow(JobNumber).caSortOptions
			.doSortation = True
			' The label options are reset first, so the template name and prefix written next are
			' the values that remain.
			SetLabelOptionsDefault()
			typeAutomate.JobFlow(JobNumber).caSortOptions.printLabelsOptionCA.labelTemplate = cmbLabelTemplate.Text
			typeAutomate.JobFlow(JobNumber).caSortOptions.printLabelsOptionCA.saveLabelsPrefix = txtLabelPrefix.Text
			' The template is checked only when the combo has entries and validation is on. With
			' an empty list, the typed name is stored unchecked.
			If cmbLabelTemplate.Items.Count > 0 And Not skipValidation Then
				If Not TemplateExists(cmbLabelTemplate.Text, cmbLabelTemplate) Then
					MsgBox(Lt("Selected label template doesn't exist."))
					If cmbLabelTemplate.Enabled Then cmbLabelTemplate.Focus()
					Exit Function
				Else
					' Reads the chosen template's options into activeLabelTemplate and refreshes
					' the summary label and its tooltip.
					GetLabelOptions(activeLabelTemplate, txtLabelPrefix.Text)
					lblLabelSummary.Text = activeLabelTemplate.GetSummary(lblLabelSummary, ToolTip1)
				End If
			End If

			' Same sequence as for labels: reset the defaults, store the name and prefix, then
			' verify the template and refresh its summary.
			SetReportOptionsDefault()
			typeAutomate.JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.reportTemplate = cmbReportTemplate.Text
			typeAutomate.JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.saveReportsPrefix = txtReportsPrefix.Text
			If cmbReportTemplate.Items.Count > 0 And Not skipValidation Then
				If Not TemplateExists(cmbReportTemplate.Text, cmbReportTemplate) Then
					MsgBox(Lt("Selected report template doesn't exist."))
					If cmbReportTemplate.Enabled Then cmbReportTemplate.Focus()
					Exit Function
				Else
					GetReportOptions(activeReportTemplate, txtReportsPrefix.Text)
					lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
				End If
			End If

			' Unchecking clears the plan for every sort type. Checking it for a sort type that
			' IsNDGSort accepts leaves the earlier doMailingPlan and file name as they were.
			If chkDoMailingPlan.CheckState = CheckState.Checked Then
				If Not IsNDGSort(.sortType) Then
					.doMailingPlan = True
					.mailingPlanFile = txtMailingPlanFile.Text
				End If
			Else
				.doMailingPlan = False
				.mailingPlanFile = ""
			End If

			' The checkbox state is saved under the key "CADoMailingPlan" only when no template is
			' loaded and the sort type is not one that IsNDGSort accepts.
			If Not templateLoaded Then
				If Not IsNDGSort(.sortType) Then
					SaveCASortOptionCheckBox("CADoMailingPlan", chkDoMailingPlan)
				End If
			End If
		End With

		retValue = True
		Return retValue
	End Function

	''' <summary>
	''' Validates the OEL star count, which must be numeric and from 2 to 5, and the three break
	''' strings, which may be at most one character. For example, "7" shows the maximum message,
	''' resets the box to "5" and returns False. "1" resets it to "2".
	''' </summary>
	Private Function GrabInfoScreen8(ByVal skipValidation As Boolean) As Boolean

		Dim retValue As Boolean = False

		If Not skipValidation Then
			If Not IsDecimal(txtOelNumStars.Text) Then
				MsgBox(Lt("OEL Number of Stars must be numeric."))
				txtOelNumStars.Text = "2"
				txtOelNumStars.Focus()
				Exit Function
			ElseIf CShort(txtOelNumStars.Text) < 2 Then
				MsgBox(Lt("Two or more asterisks are required in the OEL."))
				txtOelNumStars.Text = "2"
				txtOelNumStars.Focus()
				Exit Function
			ElseIf CShort(txtOelNumStars.Text) > 5 Then
				MsgBox(Lt("There is a 5 star maximum for the OEL."))
				txtOelNumStars.Text = "5"
				txtOelNumStars.Focus()
				Exit Function
			End If
			' Length is measured after trimming, so surrounding spaces do not count. A longer
			' entry is cut to its first character, and the user must confirm the step again.
			If txtBundleBreakString.Text.Trim.Length > 1 Then
				MsgBox(Lt("The Bundle Break String can not be more than one character"))
				txtBundleBreakString.Text = VB.Left(txtBundleBreakString.Text, 1)
				txtBundleBreakString.Focus()
				Exit Function
			End If
			If txtContainerBreakString.Text.Trim.Length > 1 Then
				MsgBox(Lt("The Container Break String can not be more than one character"))
				txtContainerBreakString.Text = VB.Left(txtContainerBreakString.Text, 1)
				txtContainerBreakString.Focus()
				Exit Function
			End If
			If txtPalletBreakString.Text.Trim.Length > 1 Then
				MsgBox(Lt("The Pallet Break String can not be more than one character"))
				txtPalletBreakString.Text = VB.Left(txtPalletBreakString.Text, 1)
				txtPalletBreakString.Focus()
				Exit Function
			End If
		End If

		With typeAutomate.JobFlow(JobNumber).caSortOptions
			.OELFrontAndEnd = (chkOelFrontAndEnd.CheckState = CheckState.Checked)
			.OELNumberOfStars = CShort(txtOelNumStars.Text)
			' Index 0 maps to Back, 1 to Front and 2 to NoPref. Any other index, such as -1 with
			' nothing selected, leaves OELStarsPosition unchanged.
			Select Case cmbStarsFirst.SelectedIndex
				Case 0
					.OELStarsPosition = JWiz_modGlobals.CASort.enumOELPosition.Back
				Case 1
					.OELStarsPosition = JWiz_modGlobals.CASort.enumOELPosition.Front
				Case 2
					.OELStarsPosition = JWiz_modGlobals.CASort.enumOELPosition.NoPref
			End Select
			.bundleBreakString = txtBundleBreakString.Text
			.containerBreakString = txtContainerBreakString.Text
			.palletBreakString = txtPalletBreakString.Text
			.bagBunWithBreak = (chkBagBunWithBreak.CheckState = CheckState.Checked)
		End With

		retValue = True
		Return retValue
	End Function

	''' <summary>
	''' The container and pallet label counts must be numeric and not negative, and zero is
	''' accepted. Non-numeric text resets the boxes to 4 and 1; a negative value resets them to 0.
	''' </summary>
	Private Function GrabInfoScreen9(ByVal skipValidation As Boolean) As Boolean
		Dim retValue As Boolean = False

		If Not skipValidation Then
			If Not IsDecimal(txtNumberOfContainerLables.Text) Then
				MsgBox(Lt("Number of Containers must be numeric."))
				txtNumberOfContainerLables.Text = "4"
				txtNumberOfContainerLables.Focus()
				Exit Function
			ElseIf CShort(txtNumberOfContainerLables.Text) < 0 Then
				MsgBox(Lt("Number of Containers must be positive."))
				txtNumberOfContainerLables.Text = "0"
				txtNumberOfContainerLables.Focus()
				Exit Function
			End If

			If Not IsDecimal(txtNumberOfPalletLables.Text) Then
				MsgBox(Lt("Number of Pallets must be numeric."))
				txtNumberOfPalletLables.Text = "1"
				txtNumberOfPalletLables.Focus()
				Exit Function
			ElseIf CShort(txtNumberOfPalletLables.Text) < 0 Then
				MsgBox(Lt("Number of Pallets must be positive."))
				txtNumberOfPalletLables.Text = "0"
				txtNumberOfPalletLables.Focus()
				Exit Function
			End If
		End If
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			.machineableLabelsOnlyContaiersFillPage = (ChkFillLabelPage.CheckState = CheckState.Checked)
			.machineableLabelsOnlyNumberOfContainers = CShort(txtNumberOfContainerLables.Text)
			.machineableLabelsOnlyNumberOfPallets = CShort(txtNumberOfPalletLables.Text)
		End With
		Return True
	End Function

	''' <summary>
	''' The unit captions are fixed strings and are not passed through Lt.
	''' </summary>
	Private Sub SetCaptions()
		lblgram.Text = "g"
		lblmm.Text = "mm"
		lblmm2.Text = "mm"
		lblmm3.Text = "mm"
	End Sub

	''' <summary>
	''' Lets the user pick the mailing plan file. Machineable sort types get ".txt" and the rest get
	''' ".zip". The dialog always proposes "MailingPlan.zip", so the extension step below makes the
	''' chosen name match the sort type. Any runtime error jumps to L0.
	''' </summary>
	Private Sub CmdMailingPlanBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMailingPlanBrowse.Click
		On Error GoTo L0
		Dim strFile As String = ""
		Dim dg As New SaveFileDialog
		Dim ext As String
		Dim filter As String
		If IsMachineable(typeAutomate.JobFlow(JobNumber).caSortOptions.sortType) Then
			ext = ".txt"
			filter = Lt("Machineable Mailing Plan (*.txt)|*.txt")
		Else
			ext = ".zip"
			filter = Lt("Mailing Plan (*.zip)|*.zip")
		End If
		With dg
			.Title = Lt("Mailing Plan")
			.Filter = filter
			.InitialDirectory = StripFileName(txtMailingPlanFile.Text)
			.FileName = "MailingPlan.zip"
			.CheckPathExists = True
			.OverwritePrompt = True
			.DefaultExt = ".zip"
			' Cancel leaves the text box unchanged.
			If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
			If .FileName <> "" Then
				strFile = .FileName
			End If
		End With

		dg = Nothing

		'no entension supplied
		If Len(strFile) > 4 Then
			' The last four characters are compared case-insensitively, so "PLAN.TXT" is accepted.
			' For a machineable sort, "C:\out\plan.zip" becomes "C:\out\plan.txt" by cutting at
			' the last dot. Names of four characters or fewer simply get the extension appended.
			If InStr(1, VB.Right(strFile, 4), ext, CompareMethod.Text) = 0 Then
				Dim dotPos As Integer = InStrRev(strFile, ".")
				If dotPos > 0 Then
					strFile = VB.Left(strFile, dotPos - 1) & ext
				Else
					strFile = strFile & ext
				End If
			End If
		Else
			strFile = strFile & ext
		End If

		txtMailingPlanFile.Text = strFile
		Exit Sub
' Reached only through On Error, because the normal path leaves at Exit Sub.
L0:

		' Runs the validation handler on the current text with a fresh CancelEventArgs. Any Cancel
		' it sets is discarded, so this only recolours the box, sets the error label and
		' normalises the extension.
		TxtMailingPlanFile_Validating(txtMailingPlanFile, New System.ComponentModel.CancelEventArgs(False))

	End Sub

	''' <summary>
	''' CheckedChanged also fires when the option is unchecked, so EnableBrickPile runs only when
	''' optShort becomes checked.
	''' </summary>
	Private Sub OptShort_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optShort.CheckedChanged
		If CType(eventSender, RadioButton).Checked Then
			EnableBrickPile()
		End If
	End Sub

	''' <summary>
	''' A missing folder marks the box red and asks the user. No cancels, which keeps focus in the
	''' box; Yes goes on to the write check. An unwritable folder always cancels. Otherwise the
	''' extension is normalised the same way as in the browse handler, and the error display is
	''' cleared.
	''' </summary>
	Private Sub TxtMailingPlanFile_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMailingPlanFile.Validating
		'This doesn't quite preclude a race condition, but it will check before attempting to save
		Dim Cancel As Boolean = False
		Dim dirName As String = StripFileName(txtMailingPlanFile.Text)
		Dim ext As String

		Err.Clear()
		If Not System.IO.Directory.Exists(dirName) Then
            txtMailingPlanFile.ForeColor = Drawing.Color.Red
            lblMailingPlanFileError.Text = Lt("Directory doesn't exist!")
            If MsgBoxResult.No = MsgBox(Lt("Folder cannot be accessed.") & Environment.NewLine & Lt("Using this folder may result in an error during sorting.") & Environment.NewLine & Lt("Continue anyway?"), MsgBoxStyle.YesNo, Lt("Directory doesn't exist!")) Then
                Cancel = True
                GoTo EventExitSub
            End If
        End If
		Err.Clear()
		If Not CanWriteToPath(dirName) Then
            txtMailingPlanFile.ForeColor = Drawing.Color.Red
            lblMailingPlanFileError.Text = Lt("Cannot write to this directory!")
            Cancel = True
            GoTo EventExitSub
        End If
		If IsMachineable(typeAutomate.JobFlow(JobNumber).caSortOptions.sortType) Then
			ext = ".txt"
		Else
			'zip
			ext = ".zip"
		End If
		If Len(txtMailingPlanFile.Text) > 4 Then
			If InStr(1, VB.Right(txtMailingPlanFile.Text, 4), ext, CompareMethod.Text) = 0 Then
				Dim dotPos As Integer = InStrRev(txtMailingPlanFile.Text, ".")
				If dotPos > 0 Then
					txtMailingPlanFile.Text = VB.Left(txtMailingPlanFile.Text, dotPos - 1) & ext
				Else
					txtMailingPlanFile.Text = txtMailingPlanFile.Text & ext
				End If
			End If
		Else
			txtMailingPlanFile.Text = txtMailingPlanFile.Text & ext
		End If

        txtMailingPlanFile.ForeColor = Drawing.Color.Black
        lblMailingPlanFileError.Text = ""
EventExitSub:
        ' Setting Cancel to True makes WinForms keep focus on the text box until the path passes.
        eventArgs.Cancel = Cancel
	End Sub

	''' <summary>
	''' CalculateMaxBundleMaxContainer writes this text, which runs this handler, and only then
	''' paints it red. Red therefore marks a computed value until the user edits it.
	''' </summary>
	Private Sub TxtMaxBundle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxBundle.TextChanged
		txtMaxBundle.ForeColor = Drawing.Color.Black
	End Sub

	Private Sub TxtMaxContainer_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxContainer.TextChanged
		txtMaxContainer.ForeColor = Drawing.Color.Black
	End Sub

	''' <summary>
	''' With the fill-page option checked, the count is rounded up to a multiple of 4. For example,
	''' "5" gives (Floor(1.25)+1)*4 = 8 and "-3" gives 0. Setting Text runs the handler again, and
	''' that pass finds a multiple of 4 and stops.
	''' </summary>
	Private Sub TxtNumberOfContainerLables_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNumberOfContainerLables.TextChanged
		If ChkFillLabelPage.CheckState = CheckState.Checked Then
			If Not IsNumeric(txtNumberOfContainerLables.Text) Then Exit Sub
			If CDbl(txtNumberOfContainerLables.Text) Mod 4 <> 0 Then
				txtNumberOfContainerLables.Text = CStr((Floor(CDbl(txtNumberOfContainerLables.Text) / 4) + 1) * 4)
			End If
		End If
	End Sub

	Private Sub TxtOfficeOfDepositPC_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOfficeOfDepositPC.TextChanged
		' Text is set only while it holds a space: setting Text raises this handler again (also
		' with an unchanged value on Mono), and the second pass finds no space and stops.
		If txtOfficeOfDepositPC.Text.Contains(" ") Then txtOfficeOfDepositPC.Text = Replace(txtOfficeOfDepositPC.Text, " ", "")
	End Sub

	''' <summary>
	''' Ignored while a template loads and when the text is blank or not numeric. The recalculation
	''' runs only when the stored height actually changes and the weight box is not empty.
	''' </summary>
	Private Sub TxtPieceHeight_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPieceHeight.TextChanged
		Dim blNoVal As Double
		If loadingSortTemplate Then Exit Sub
		If Trim(txtPieceHeight.Text) = "" Then Exit Sub
		If Not IsNumeric(txtPieceHeight.Text) Then Exit Sub
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			blNoVal = CDbl(Val(txtPieceHeight.Text))
			If .pieceHeight <> blNoVal Then
				.pieceHeight = blNoVal
				If txtPieceWeight.Text <> "" Then CalculateMaxBundleMaxContainer()
			End If
		End With
	End Sub

	''' <summary>
	''' Same rules as the height handler, applied to the piece length.
	''' </summary>
	Private Sub TxtPieceLength_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPieceLength.TextChanged
		Dim blNoVal As Double
		If loadingSortTemplate Then Exit Sub
		If Trim(txtPieceLength.Text) = "" Then Exit Sub
		If Not IsNumeric(txtPieceLength.Text) Then Exit Sub
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			blNoVal = CDbl(Val(txtPieceLength.Text))
			If .pieceLength <> blNoVal Then
				.pieceLength = blNoVal
				If txtPieceWeight.Text <> "" Then CalculateMaxBundleMaxContainer()
			End If
		End With
	End Sub

	''' <summary>
	''' Unlike height and length, a thickness change recalculates even when the weight box is empty.
	''' </summary>
	Private Sub TxtPieceThickness_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPieceThickness.TextChanged
		Dim blNoVal As Double
        If loadingSortTemplate Then Exit Sub
		If Trim(txtPieceThickness.Text) = "" Then Exit Sub
		If Not IsNumeric(txtPieceThickness.Text) Then Exit Sub
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			blNoVal = GetAnyNumber(txtPieceThickness.Text)
			If .pieceThickness <> blNoVal Then
				.pieceThickness = blNoVal
				CalculateMaxBundleMaxContainer()
			End If
		End With
	End Sub

	''' <summary>
	''' Weight changes always recalculate once the stored value differs.
	''' </summary>
	Private Sub TxtPieceWeight_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPieceWeight.TextChanged
		Dim blNoVal As Double
        If loadingSortTemplate Then Exit Sub
		If Trim(txtPieceWeight.Text) = "" Then Exit Sub
		If Not IsNumeric(txtPieceWeight.Text) Then Exit Sub
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			blNoVal = CDbl(Val(txtPieceWeight.Text))
			If .pieceWeight <> blNoVal Then
				.pieceWeight = blNoVal
				CalculateMaxBundleMaxContainer()
			End If
		End With
	End Sub

	''' <summary>
	''' The container maximum comes from GetContainerMax_Deprecated, and any text it leaves in
	''' lblInfo is shown. The bundle maximum is twice the minimum bundle size when thickness is 0 or
	''' less. Otherwise it is Floor(200 / thickness) for "OVERSIZED" mail or Floor(100 / thickness)
	''' for the rest. For example, thickness 3 gives 33, capped at the container maximum, so a
	''' container maximum of 25 gives 25.
	''' </summary>
	Private Sub CalculateMaxBundleMaxContainer()
		Dim minBundleSize As Integer = GetMinBunSize()
		lblInfo.Text = ""
		lblInfo.Visible = False
		With typeAutomate.JobFlow(JobNumber).caSortOptions
			Dim max_mailings As Integer
			txtMaxContainer.Text = GetContainerMax_Deprecated(typeAutomate.JobFlow(JobNumber), lblInfo.Text)
			If lblInfo.Text <> "" Then lblInfo.Visible = True
			If .pieceThickness <= 0 Then
				max_mailings = minBundleSize * 2
			ElseIf .mailSize = "OVERSIZED" Then
				max_mailings = Floor(200 / .pieceThickness)
			Else
				max_mailings = Floor(100 / .pieceThickness)
			End If
			If max_mailings > CDbl(txtMaxContainer.Text) Then
				max_mailings = CShort(txtMaxContainer.Text)
			End If
			txtMaxBundle.Text = CStr(max_mailings)
		End With
		txtMaxContainer.ForeColor = Drawing.Color.Red
		txtMaxBundle.ForeColor = Drawing.Color.Red
	End Sub

	''' <summary>
	''' Setting loadingSortTemplate stops the piece-size handlers from reacting, and Finally clears
	''' it even if loading throws. A call made while the flag is already set does nothing. The
	''' templates are read from the settings database in read-only mode, using whatever names the
	''' combos hold after LoadTemplateWithoutNew.
	''' </summary>
	Private Sub LoadDefaultOptions()
		If loadingSortTemplate Then Exit Sub 'We'll be getting to this soon enough
		Try
			loadingSortTemplate = True
			cmbLabelTemplate.Text = typeAutomate.JobFlow(JobNumber).caSortOptions.printLabelsOptionCA.labelTemplate
			cmbReportTemplate.Text = typeAutomate.JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.reportTemplate
			LoadTemplateWithoutNew(cmbLabelTemplate, "FormLabelOptions")
			LoadTemplateWithoutNew(cmbReportTemplate, "FormReportOptions")
			Using myDB As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
				activeLabelTemplate = New LabelTemplate()
				activeLabelTemplate.LoadTemplate(cmbLabelTemplate.Text, myDB)
				activeReportTemplate = New ReportTemplate()
				activeReportTemplate.LoadTemplate(cmbReportTemplate.Text, myDB)
			End Using

			' The mailing plan path is rebuilt from the user output path and the job name, which
			' replaces any path typed earlier.
			If IsMachineable(typeAutomate.JobFlow(JobNumber).caSortOptions.sortType) Then
				txtMailingPlanFile.Text = AddDirSep(GetUserOutputPath()) & typeAutomate.JobFlow(JobNumber).JOBNAME & ".txt"
			Else
				txtMailingPlanFile.Text = AddDirSep(GetUserOutputPath()) & typeAutomate.JobFlow(JobNumber).JOBNAME & ".zip"
			End If
			chkDoMailingPlan.Checked = typeAutomate.JobFlow(JobNumber).caSortOptions.doMailingPlan
			txtLabelPrefix.Text = typeAutomate.JobFlow(JobNumber).caSortOptions.printLabelsOptionCA.saveLabelsPrefix
			txtReportsPrefix.Text = typeAutomate.JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.saveReportsPrefix
		Finally
			loadingSortTemplate = False
		End Try
	End Sub

	''' <summary>
	''' Clearing the piece text boxes triggers their handlers, which exit on blank text, so stored
	''' piece sizes are neither changed nor recalculated. The label and report defaults are written
	''' to the job before LoadDefaultOptions copies them back into the combos and prefix boxes.
	''' </summary>
	Private Sub ResetJobDefaults()
		txtTaxRate.Text = CStr(typeAutomate.JobFlow(JobNumber).caSortOptions.taxRate)
		chkPhantomMail.CheckState = CheckState.Unchecked
		chkUseRetiredPC.CheckState = CheckState.Checked
		chkIncludeUncorrectable.CheckState = CheckState.Checked
		chkIncludeQuestionable.CheckState = CheckState.Checked
		chkUncodedAsResidue.CheckState = CheckState.Unchecked
		chkSplitLargeBundles.CheckState = CheckState.Checked
		txtPieceHeight.Text = ""

		txtPieceWeight.Text = ""
		txtPieceLength.Text = ""
		txtPieceThickness.Text = ""
		txtMaxBundle.Text = ""
		txtMaxContainer.Text = ""
		chkTimeCommitted.CheckState = CheckState.Unchecked
		' optShort is unchecked here, so its handler does not call EnableBrickPile.
		optShort.Checked = False
		optOver.Checked = False
		optFlatTub.Checked = False
		optNoMonoPallet.Checked = True
		chkBrickPile.Checked = False
		chkLevel3.Checked = False
		chkLevel4.Checked = False
		chkResidue.Checked = False
		optLetterFlatainer.Checked = False
		chkRigid.Checked = False
		txtClientInformation.Text = typeAutomate.JobFlow(JobNumber).JOBNAME
		SetReportAndLabelDefaultOptions(typeAutomate.JobFlow(JobNumber))
		LoadDefaultOptions()
	End Sub
End Class
