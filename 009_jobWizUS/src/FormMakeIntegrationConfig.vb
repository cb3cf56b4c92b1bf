Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.IO
Imports System.IO.Directory


''' <summary>
''' Modal dialog that points a job's output paths at the output folder matching an integration test
''' cfg file. Outputs that are left unchecked keep whatever paths the job already had; nothing is
''' cleared.
''' </summary>
Friend Class FormMakeIntegrationConfig
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Stays True until OK finishes or the user accepts a path outside a config folder, so closing
	''' any other way makes LoadExtras return an empty string.
	''' </summary>
	Dim Cancel As Boolean
	''' <summary>
	''' Index into typeAutomate.JobFlow, set by LoadExtras before the form is shown.
	''' </summary>
	Dim jNum As Integer

	' ---------------------------------------------------------------------------------
	' Subroutine: chkCompletedJob_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkCompletedJob_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkCompletedJob.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkContainerTags_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkContainerTags_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkContainerTags.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkExport_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkExport_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkExport.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkExportRPT_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkExportRPT_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkExportRPT.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkPalletPlacards_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkPalletPlacards_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkPalletPlacards.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkPeriodicalReports_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkPeriodicalReports_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkPeriodicalReports.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkPostageStatement_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkPostageStatement_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkPostageStatement.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkQualificationReport_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkQualificationReport_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkQualificationReport.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkStatementOfMailing_CheckStateChanged
	' Purpose   : Updates the state of the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkStatementOfMailing_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkStatementOfMailing.CheckStateChanged
		Call SelectAllChange()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: SelectAllChange
	' Purpose   : Logic changes for the SelectAll checkbox.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub SelectAllChange()
		' Mail.dat and the shipping file are left out, so they neither clear nor depend on Select
		' All. Setting this to False fires the Select All handler, which does nothing when
		' unchecked, so there is no loop.
		chkSelectAll.Checked = chkContainerTags.Checked AndAlso chkExport.Checked AndAlso chkExportRPT.Checked AndAlso chkPalletPlacards.Checked AndAlso chkPeriodicalReports.Checked AndAlso chkPostageStatement.Checked AndAlso chkQualificationReport.Checked AndAlso chkStatementOfMailing.Checked AndAlso chkCompletedJob.Checked
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: chkSelectAll_CheckStateChanged
	' Purpose   : Logic changes for the switch states and manage the child checkboxes.
	' Created   : 7/12/2010
	' ---------------------------------------------------------------------------------
	Private Sub ChkSelectAll_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSelectAll.CheckStateChanged

		' While the children are set one by one, this can flip to unchecked and back. The last
		' assignment restores it once all nine are true. Unchecking Select All leaves the children
		' as they are.
		If chkSelectAll.Checked Then
			chkContainerTags.Checked = True
			chkExport.Checked = True
			chkExportRPT.Checked = True
			chkPalletPlacards.Checked = True
			chkPeriodicalReports.Checked = True
			chkPostageStatement.Checked = True
			chkQualificationReport.Checked = True
			chkStatementOfMailing.Checked = True
			chkCompletedJob.Checked = True
		End If

	End Sub

	''' <summary>
	''' Shows the dialog for a job and returns the chosen cfg path, or an empty string if the user
	''' did not confirm.
	''' </summary>
	Function LoadExtras(ByVal filename As String, ByVal JobNumber As Integer) As String
		Cancel = True
		txtConfigFilePath.Text = filename

		' A disabled box can still be checked by Select All, so the OK handler checks the mail
		' class again.
		chkPeriodicalReports.Enabled = typeAutomate.JobFlow(JobNumber).USSortOptions.MailClass = ProcScr3624.MailClass.PeriodicalsMail

		jNum = JobNumber
		ShowDialog()

		If Cancel Then Return String.Empty Else Return txtConfigFilePath.Text

	End Function

	' ---------------------------------------------------------------------------------
	' Subroutine: CmdBrowse_Click
	' Purpose   : Show a dialog to let the user choose an output file.
	' Created   : 7/8/2010
	' ---------------------------------------------------------------------------------
	Private Sub CmdBrowse_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBrowse.Click
		Dim ConfigPath As String = String.Empty

		Dim Answer As DialogResult = DialogResult.No
		' Answering No to the overwrite question reopens the save dialog. Yes deletes the existing
		' file at once, before the form is confirmed. Cancel leaves the text box unchanged.
		While Answer = DialogResult.No
			' Get the file path the user wants to save the export file with.
			Using saveDialog As New SaveFileDialog

				' Load the filter for the CFG extension.
				saveDialog.Filter = "(*.cfg)|*.cfg"
				If txtConfigFilePath.Text <> "" Then
					saveDialog.InitialDirectory = StripFileName(txtConfigFilePath.Text)
					saveDialog.FileName = StripPathName(txtConfigFilePath.Text)
				Else
					saveDialog.InitialDirectory = GetUserTestingPath()
				End If

				If System.Windows.Forms.DialogResult.Cancel = saveDialog.ShowDialog(Me) Then
					Exit Sub
				End If

				If String.IsNullOrWhiteSpace(saveDialog.FileName) Then Exit Sub

				ConfigPath = saveDialog.FileName

			End Using

			Answer = DialogResult.Yes
			If File.Exists(ConfigPath) Then
				Answer = MessageBox.Show(Me, Lt("File already exists, overwrite?"), "iAddress™", MessageBoxButtons.YesNoCancel)
				If Answer = DialogResult.Cancel Then
					Exit Sub
				ElseIf Answer = DialogResult.Yes Then
					File.Delete(ConfigPath)
				End If
			End If
		End While

		txtConfigFilePath.Text = ConfigPath
		' Remembers the folder so that the next browse with an empty path starts there.
		SaveUserTestingPath(StripFileName(ConfigPath))
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: CmdCancel_Click
	' Purpose   : Close the form but keep values the same.
	' Created   : 6/30/2010
	' ---------------------------------------------------------------------------------
	Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
		Close()
	End Sub

	' ---------------------------------------------------------------------------------
	' Subroutine: CmdOk_Click
	' Purpose   : Close the form and log settings into a string.
	' Created   : 6/30/2010
	' ---------------------------------------------------------------------------------
	Private Sub CmdOk_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOK.Click
		Dim ConfigPath As String = txtConfigFilePath.Text
		Dim PathAndExtension As String = StripPathAndExtension(ConfigPath)

		' Check whether the file path is of the integration config folder. If not, warn the user that no
		' outputs will be produced. Unless the user wants to continue proceed to close the form as it would do normally.
		If (InStr(UCase(ConfigPath), "\CONFIG\") = 0) Then
			Dim prompt As DialogResult
			' 68 is Yes/No buttons plus the information icon. On Yes the path is returned, but
			' none of the job's output paths are changed.
			prompt = MsgBox((Lt("The save path for the cfg file is not an recognised integration test path for cfg files.") & System.Environment.NewLine & Lt("If you continue no outputs will be created, proceed?")), 68, Lt("Invalid Path"))
			If DialogResult.Yes = prompt Then
				Cancel = False
				Close()
			End If
			Exit Sub
		End If

		Dim backupDirectory As String = ""

		' Get the directory that we will read from and store the backup data.
		If UCase(ConfigPath).Contains("\CONFIG\") Then
			' Replaces the first "\config\" with "\output\". 8 is the length of "\CONFIG\", and
			' InStr and Mid count from 1. For example, C:\T\config\a\j.cfg becomes
			' C:\T\output\a\j.cfg, and StripFileName then leaves the folder.
			backupDirectory = Mid(ConfigPath, 1, InStr(UCase(ConfigPath), "\CONFIG\") - 1) & "\output\" & Mid(ConfigPath, InStr(UCase(ConfigPath), "\CONFIG\") + 8)
		Else
			backupDirectory = ConfigPath
		End If

		' Set the backup directory to just the folder path.
		backupDirectory = StripFileName(backupDirectory)
		If Not Exists(backupDirectory) Then
			MkDir(backupDirectory)
		End If
		' Export and RPT files are written under fixedLength and the completed job under
		' iAddressJob, so these subfolders must exist first.
		If Not Exists(AddDirSep(backupDirectory) & Le("fixedLength")) Then
			MkDir(AddDirSep(backupDirectory) & Le("fixedLength"))
		End If
		If Not Exists(AddDirSep(backupDirectory) & Le("iAddressJob")) Then
			MkDir(AddDirSep(backupDirectory) & Le("iAddressJob"))
		End If

		With typeAutomate.JobFlow(jNum).printReportsOptionUS
			If chkQualificationReport.CheckState = System.Windows.Forms.CheckState.Checked Then
				' Every output name is the PathAndExtension value followed by a fixed suffix, so
				' outputs from different cfg files in one folder stay apart.
				.QualificationReportSave = AddDirSep(backupDirectory) & PathAndExtension & "Qual.pdf"
			End If
			If chkStatementOfMailing.CheckState = System.Windows.Forms.CheckState.Checked Then
				.StatementOfMailingReportSavePDF = AddDirSep(backupDirectory) & PathAndExtension & "Parameter.pdf"
			End If
			If chkPostageStatement.CheckState = System.Windows.Forms.CheckState.Checked Then
				.PostageStatementSave = AddDirSep(backupDirectory) & PathAndExtension & "PostageFax.pdf"
			End If
			' Requires the periodicals mail class as well, matching the Enabled rule set in
			' LoadExtras.
			If chkPeriodicalReports.CheckState = System.Windows.Forms.CheckState.Checked And typeAutomate.JobFlow(jNum).USSortOptions.MailClass = ProcScr3624.MailClass.PeriodicalsMail Then
				.PeriodicalReportSave = AddDirSep(backupDirectory) & PathAndExtension & "Periodical.pdf"
			End If
		End With

		' ----------------------------------------
		With typeAutomate.JobFlow(jNum).printLabelsOptionUS
			If chkPalletPlacards.CheckState = System.Windows.Forms.CheckState.Checked Then
				.PalletPlacardPDF = AddDirSep(backupDirectory) & PathAndExtension & "Pallet.pdf"
			End If
			If chkContainerTags.CheckState = System.Windows.Forms.CheckState.Checked Then
				.ContainerBagPDF = AddDirSep(backupDirectory) & PathAndExtension & "Container.pdf"
			End If
		End With

		' ----------------------------------------

		If chkMailDat.CheckState = System.Windows.Forms.CheckState.Checked And typeAutomate.JobFlow(jNum).mdo.DoMailDat Then
			typeAutomate.JobFlow(jNum).mdo.Path = AddDirSep(backupDirectory) & PathAndExtension & "maildat.zip"
		End If

		' Mail.dat and the shipping file both write mdo.Path. When both apply, the shipping file
		' path is written last and is the one kept.
		If chkSSF.CheckState = System.Windows.Forms.CheckState.Checked And typeAutomate.JobFlow(jNum).mdo.DoSSF Then
			typeAutomate.JobFlow(jNum).mdo.Path = AddDirSep(backupDirectory) & PathAndExtension & Le("ssf.manifest")
		End If

		If chkCompletedJob.CheckState = System.Windows.Forms.CheckState.Checked Then
			typeAutomate.JobFlow(jNum).saveCompleteJob = AddDirSep(backupDirectory) & AddDirSep("iAddressJob") & PathAndExtension & "out.pjf"
		End If

		If chkExport.Checked Then
			typeAutomate.JobFlow(jNum).automationExportOption.DoExport = True
			' Only the first RegularExport entry is rewritten. With an empty list, DoExport is
			' still set but no export file path is assigned.
			If typeAutomate.JobFlow(jNum).automationExportOption.RegularExport.Count > 0 Then
				' The export file type is ONLY the Comma Delimited option(standard export). This is a legacy issue as we originally only
				' had one type of export for the Automation Checkbox. All the other types of export were customized.
				With typeAutomate.JobFlow(jNum).automationExportOption.RegularExport(0)
					.exportFile = AddDirSep(backupDirectory) & AddDirSep(Le("fixedLength")) & PathAndExtension & "export.csv"
					.exportFileType = "Comma Delimited"
					.exportUncodedAddress = True
					.exportUncorrectable = True
					.exportForeign = False
					.exportExtraControlFields = True
					.exportAddOriginal = True
					.exportAddAddressComponents = True
					.exportAddStatus = True
					.exportIncludeAllFields = True
					.exportLeadingZeros = False
					.exportOnlySortedRecords = False
					.exportUnsortedAtEnd = False
					.exportReverseSortOrder = False
					.exportCorrectedAddress = True
					.exportValidAddress = True
					.exportOriginalOrder = False
					.exportColumnHeader = False
					.exportAmerican = False
					.exportSurroundWithQuotes = True
				End With
			End If
		End If

		If chkExportRPT.CheckState = System.Windows.Forms.CheckState.Checked Then
			typeAutomate.JobFlow(jNum).USExportRPTFile = AddDirSep(backupDirectory) & AddDirSep(Le("fixedLength")) & PathAndExtension & "export.rpt"
		End If


		' ----------------------------------------

		Cancel = False

		Close()
	End Sub

End Class
