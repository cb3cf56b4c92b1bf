' Presents one wizard step where the user picks the duplicate-check options for the current job,
' stored in typeAutomate.JobFlow(JobNumber).dupeOption. On load it enables controls based on the
' merge setting and the last input file's column mappings. It then reconciles the saved priority
' lists with the fields and merged files that actually exist, and only after that copies the saved
' options into the controls. Next writes the controls back through GrabInfo, asks for report paths
' and opens the shared export form for duplicates and/or common records; that form can call
' SetExportCancelled to bring this step back. DoPart shows the form modally and reports
' wizProceed, and the public index-based accessors let other forms read and rewrite the priority
' lists.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormDuplicates
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Snapshot of chkExportCommon taken in CmdNext_Click; it decides whether the common-records
	''' export form is opened.
	''' </summary>
	Private commonExport As Boolean
	Private Const NUM_PRIORITY_OPTIONS As Short = 6
	
    Const LANGUAGE_CHOSEN As String = "Language"
    ''' <summary>
    ''' Set from outside through SetExportCancelled while an export form is open; CmdNext_Click
    ''' reads it after the export dialogs return and resets it.
    ''' </summary>
    Private ExportCancelled As Boolean
	
	 ''' <summary>
	 ''' Result returned by DoPart; Cancel and Previous set it to False, and only a Next that ends
	 ''' without an export cancellation sets it to True.
	 ''' </summary>
	 Private wizProceed As Boolean
    ''' <summary>
    ''' Blocks until the form is closed, then tells the wizard whether to advance to the next step.
    ''' </summary>
    Public Function DoPart() As Boolean
        ShowDialog()
        Return wizProceed
    End Function
    ''' <summary>
    ''' On Yes the job flow is cleared and the form closed before globalJwizCancel is raised; on No
    ''' the form stays open and the flag is reset to False.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Dim responCancel As MsgBoxResult = MsgBox(modInternationalization.Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, modInternationalization.Lt("Cancel"))
        If responCancel = MsgBoxResult.Yes Then
 
            wizProceed = False
            clearJobFlow()
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If

    End Sub
	
	
	Private Sub CmdExplainTreatBlankAsDupe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExplainTreatBlankAsDupe.Click
		MsgBox(modInternationalization.Lt("The ""Blank names are NOT duplicate"" option, will treat ""John Doe"" and "" "" as NOT Duplicates. This assumes that the address fields are already a match"), MsgBoxStyle.Information, modInternationalization.Lt("Treat Blanks as Duplicates Option ?"))
	End Sub
	
	''' <summary>
	''' Mirrors GrabInfo in the other direction; report checkboxes are derived from whether a report
	''' file name is stored, because only the path is kept in the job.
	''' </summary>
	Public Sub Setfromjob()
		With typeAutomate.JobFlow(JobNumber).dupeOption
			chkAdd1.Checked = .checkAddress1
			' Load disables chkAdd2 when the last file has no second address column, so a saved
			' True cannot check a box that cannot be used.
			chkAdd2.Checked = .checkAddress2 AndAlso chkAdd2.Enabled
			chkCity.Checked = .checkCity
			chkProvince.Checked = .checkProv
			chkPostalCode.Checked = .checkPC
			chkFirstName.Checked = .checkFname
			chkLastName.Checked = .checkLname
			chkNameLine1.Checked = .checkName1
			chkNameLine2.Checked = .checkName2
			chkNameLine3.Checked = .checkName3
			txtPercent.Text = CStr(.percentMatch)
			chkPartialNames.Checked = .partialName
			chkIgnoreRuralAddress.Checked = .ignoreRural
			chkBlankAsDupe.Checked = .blankNamesAreDupes
			chkDoCorrection.Checked = .performPreCorrection
			chkDoQuickDupe.Checked = .quickDupe
			chkDelete.Checked = .deleteDupes
			If .dupeReportFileName <> "" Then
				chkSaveDuplicateReport.Checked = True
			Else
				chkSaveDuplicateReport.Checked = False
			End If
			chkExportDuplicates.Checked = .exportDuplicate
			optDupes.Checked = .exportDupes
			optDupesAndOriginal.Checked = .exportDupesPlusOriginal
			chkSubtract.Checked = .subtract
			If .commonReportFileName <> "" Then
				chkSaveCommonReport.Checked = True
			Else
				chkSaveCommonReport.Checked = False
			End If
			chkExportCommon.Checked = .exportCommon

		End With
		
		' The combo is refilled and its first entry selected only when the saved order has
		' entries; otherwise the items added in Load stay.
		With typeAutomate.JobFlow(JobNumber).dupeOption.priorities
			Dim i As Integer
			If .priorityOrderArray.Count > 0 Then
				cmbPriorityOrder.Items.Clear()

				For i = 0 To .priorityOrderArray.Count - 1
					cmbPriorityOrder.Items.Add(.priorityOrderArray.Item(i))
				Next 
				cmbPriorityOrder.SelectedIndex = 0
				
			End If
		End With
	End Sub
	
	
	''' <summary>
	''' GrabInfo runs first so the options are stored in the job before any save or export dialog is
	''' shown.
	''' </summary>
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        GrabInfo()
        Dim commonSaveDialog As System.Windows.Forms.SaveFileDialog
        Dim duplicateFileDialog As System.Windows.Forms.SaveFileDialog

        If chkSaveDuplicateReport.CheckState = CheckState.Checked Then
            duplicateFileDialog = New System.Windows.Forms.SaveFileDialog()
            duplicateFileDialog.Title = Lt("Save Duplicate Records Report")
            duplicateFileDialog.OverwritePrompt = False
            duplicateFileDialog.InitialDirectory = GetUserOutputPath()
            duplicateFileDialog.Filter = "Text Files (*.txt)|*.txt"
            Try

                ' The dialog result is not checked, so whatever FileName holds after the dialog
                ' closes is stored as the report path.
                duplicateFileDialog.ShowDialog(Me)
                typeAutomate.JobFlow(JobNumber).dupeOption.dupeReportFileName = duplicateFileDialog.FileName

            Finally
                ' Finally disposes the dialog even if showing it throws, matching the Using block
                ' used for the common report below.
                If Not duplicateFileDialog Is Nothing Then duplicateFileDialog.Dispose()
            End Try
        Else
            typeAutomate.JobFlow(JobNumber).dupeOption.dupeReportFileName = ""
        End If
        If chkSaveCommonReport.CheckState = CheckState.Checked Then
            commonSaveDialog = New System.Windows.Forms.SaveFileDialog()
            commonSaveDialog.Title = Lt("Save Common Records Report")
            commonSaveDialog.OverwritePrompt = False
            commonSaveDialog.InitialDirectory = GetUserOutputPath()
            commonSaveDialog.Filter = "Text Files (*.txt)|*.txt"
            Using commonSaveDialog
                commonSaveDialog.ShowDialog(Me)
                typeAutomate.JobFlow(JobNumber).dupeOption.commonReportFileName = commonSaveDialog.FileName
            End Using
        Else
            typeAutomate.JobFlow(JobNumber).dupeOption.commonReportFileName = ""
        End If
        commonExport = chkExportCommon.Checked
        ' The same export form instance is reused for both exports, with SetExportType(1) for
        ' duplicates and SetExportType(0) for common records; this form is hidden while it is
        ' shown, and both exports can run one after the other.
        If chkExportDuplicates.Checked Then
            typeAutomate.JobFlow(JobNumber).dupeOption.exportDuplicate = True


            Me.Hide()

            GetFormExport().SetExportType(1)
            GetFormExport().Text = Lt("Export Duplicates")
            GetFormExport.ShowDialog()
        End If
        If commonExport = True Then
            typeAutomate.JobFlow(JobNumber).dupeOption.exportCommon = True

            Me.Hide()

            GetFormExport().Text = Lt("Export Common Records")
            GetFormExport().SetExportType(0)
            GetFormExport.ShowDialog()


        End If

        ' After an export cancellation the flag is cleared so a later Next starts fresh. An export
        ' checkbox is unchecked when no export entry exists or its first entry has no file. This
        ' form is then shown again modally instead of advancing.
        If ExportCancelled = True Then
            ExportCancelled = False

            If typeAutomate.JobFlow(JobNumber).automationExportOption.DupeExport.Count = 0 OrElse
                    typeAutomate.JobFlow(JobNumber).automationExportOption.DupeExport.Item(0).exportFile = Nothing Then
                chkExportDuplicates.Checked = False

            End If
            If typeAutomate.JobFlow(JobNumber).automationExportOption.CommonExport.Count = 0 OrElse
                    typeAutomate.JobFlow(JobNumber).automationExportOption.CommonExport.Item(0).exportFile = Nothing Then
                chkExportCommon.Checked = False
            End If

            ShowDialog()

        Else
            ' Reached only when no export was cancelled, so this is the single path that lets
            ' DoPart return True.
            wizProceed = True
            Me.Close()
        End If
    End Sub
	
	''' <summary>
	''' Only records the cancellation; nothing happens until CmdNext_Click checks the flag after the
	''' export dialogs close.
	''' </summary>
	Public Sub SetExportCancelled()
		ExportCancelled = True
	End Sub
	
	''' <summary>
	''' Closes without calling GrabInfo or clearing the job flow, so control changes on this step
	''' are not stored, unlike Next and Cancel.
	''' </summary>
	Private Sub Cmdprevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
		
		wizProceed = False
		Me.Close()
	End Sub
	
	
	''' <summary>
	''' Copies the control states into the job's dupe options; report file names and priority lists
	''' are not touched here and are set elsewhere.
	''' </summary>
	Private Sub GrabInfo()
		
		With typeAutomate.JobFlow(JobNumber).dupeOption
            .priorities = CType(typeAutomate.JobFlow(JobNumber).dupeOption.priorities.Clone, DupePriorities)

            ' A killFile of 0 is replaced by 2; any other stored value is kept.
            If .killFile = 0 Then
                .killFile = 2
            End If

            .checkAddress1 = chkAdd1.Checked
			.checkAddress2 = chkAdd2.Checked
			.checkCity = chkCity.Checked
			.deleteDupes = chkDelete.Checked
			
			' When Export Duplicates is unchecked, exportDuplicate is cleared and both export
			' modes keep their previous values.
			If chkExportDuplicates.Checked Then
				.exportDuplicate = True
				If optDupes.Checked Then
					.exportDupes = True
					.exportDupesPlusOriginal = False
				ElseIf optDupesAndOriginal.Checked Then 
					.exportDupes = False
					.exportDupesPlusOriginal = True
				End If
			Else
				.exportDuplicate = False
			End If
			
			.exportCommon = chkExportCommon.Checked
			.checkFname = chkFirstName.Checked
			.ignoreRural = chkIgnoreRuralAddress.Checked
			.blankNamesAreDupes = chkBlankAsDupe.Checked
			.performPreCorrection = chkDoCorrection.Checked
			.quickDupe = chkDoQuickDupe.Checked
			.checkLname = chkLastName.Checked
			.checkName1 = chkNameLine1.Checked
			.checkName2 = chkNameLine2.Checked
			.checkName3 = chkNameLine3.Checked
			.partialName = chkPartialNames.Checked
			' percentMatch changes only when the text is numeric, so invalid input leaves the
			' previous value in place.
			If IsNumeric(txtPercent.Text) Then
				.percentMatch = GetAnyNumber(txtPercent.Text)
			End If
			.checkPC = chkPostalCode.Checked
			.checkProv = chkProvince.Checked
			.subtract = chkSubtract.Checked
		End With
		
	End Sub
	
	
    ''' <summary>
    ''' Shown modally with this form as owner, so this step is blocked until the kill-file form
    ''' closes.
    ''' </summary>
    Private Sub CmdSelectKillFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectKillFile.Click
        GetFormDupeSelectKillFile.ShowDialog(Me)

    End Sub
	
	
	''' <summary>
	''' The priority form is disposed as soon as SetDuplicatePriorities returns.
	''' </summary>
	Private Sub CmdSetPriority_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetPriority.Click
		Using priorityForm As New FormDupesPriority
            priorityForm.SetDuplicatePriorities(Me)

        End Using
    End Sub
	
	
	Private Sub CmdWhatIsPartialName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWhatIsPartialName.Click
		MsgBox(modInternationalization.Lt("The ""Partial Names"" option, will treat John Doe and Jane Doe as a dupe because Doe is in both name fields, assuming the address is the same.") & System.Environment.NewLine & System.Environment.NewLine & modInternationalization.Lt("Note: The ""Partial Names"" option only operates on the optional name fields selected.") & VB.Space(1) & modInternationalization.Lt("The address components selected for dupe check must be considered a dupe before the partial names check is performed."), MsgBoxStyle.Information, modInternationalization.Lt("What is Partial Names ?"))
	End Sub
	
	''' <summary>
	''' Controls tied to merging are enabled only when the job merges files, and each name checkbox
	''' depends on whether the last input file, jfi(numFiles - 1), maps that column.
	''' </summary>
	Private Sub FormDuplicates_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim mergeFilePreview As New List(Of Int32)
        Dim lengthFieldsPreview As New List(Of String)


        If typeAutomate.JobFlow(JobNumber).doMerge = True Then
            cmdSelectKillFile.Enabled = True
            chkSubtract.Enabled = True
            chkExportCommon.Enabled = True
            chkSaveCommonReport.Enabled = True
        Else
            cmdSelectKillFile.Enabled = False
            chkSubtract.Enabled = False
            chkExportCommon.Enabled = False
            chkSaveCommonReport.Enabled = False
        End If

        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).add2Column = "" Then
            chkAdd2.Enabled = False
            chkAdd2.CheckState = CheckState.Unchecked
        Else
            chkAdd2.Enabled = True
            ' Setfromjob runs after this and overwrites the checked state from the saved job while
            ' the box is enabled.
            chkAdd2.CheckState = CheckState.Checked
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).fNameColumn = "" Then
            chkFirstName.Enabled = False
        Else : chkFirstName.Enabled = True
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).lNameColumn = "" Then
            chkLastName.Enabled = False
        Else : chkLastName.Enabled = True
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).name1Column = "" Then
            chkNameLine1.Enabled = False
        Else
            chkNameLine1.Enabled = True
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).name2Column = "" Then
            chkNameLine2.Enabled = False
        Else
            chkNameLine2.Enabled = True
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).name3Column = "" Then
            chkNameLine3.Enabled = False
        Else
            chkNameLine3.Enabled = True
        End If
        Me.cmbPriorityOrder.Items.Clear()
        For Each priorityItem As String In typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray
            cmbPriorityOrder.Items.Add(priorityItem)
        Next
        ' Expects the priority order to hold at least one entry, because Items(0) is read without
        ' a count check.
        cmbPriorityOrder.Text = Me.cmbPriorityOrder.Items(0).ToString

        ' The order matters: the preview lists are built, then used to prune the saved priorities,
        ' and only then does Setfromjob fill the controls from the pruned data.
        SetPriorityDefaults(mergeFilePreview, lengthFieldsPreview)

        FixJobFlowToActual(mergeFilePreview, lengthFieldsPreview)

        Setfromjob()

    End Sub
    ''' <summary>
    ''' Fills the caller's lists with what can currently appear in the priorities: every merged file
    ''' ID, plus length-field tokens. Name tokens are added only for mapped columns, while address
    ''' tokens are always added. Example: with only the first-name and name-line-1 columns mapped,
    ''' the list becomes FNAM, NAME1, ADD, ADD2, CITY, PROV, PC.
    ''' </summary>
    Public Sub SetPriorityDefaults(ByRef mergeFilePreview As List(Of Int32), ByRef lengthFieldsPreview As List(Of String))
        For Each _MergeFile As MergedFileDetails In ImpFile.mergedFiles.getList
            mergeFilePreview.Add(_MergeFile.MergeId)
        Next
        'The following is a set of the defaults that can occur in the priority list.
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).fNameColumn <> "" Then
            lengthFieldsPreview.Add("FNAM")
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).lNameColumn <> "" Then
            lengthFieldsPreview.Add("LNAM")
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).name1Column <> "" Then
            lengthFieldsPreview.Add("NAME1")
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).name2Column <> "" Then
            lengthFieldsPreview.Add("NAME2")
        End If
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).name3Column <> "" Then
            lengthFieldsPreview.Add("NAME3")
        End If
        lengthFieldsPreview.Add("ADD")
        lengthFieldsPreview.Add("ADD2")
        lengthFieldsPreview.Add("CITY")
        lengthFieldsPreview.Add("PROV")
        lengthFieldsPreview.Add("PC")
    End Sub
    ''' <summary>
    ''' Reconciles the saved priorities with the preview lists and consumes those lists as it goes.
    ''' Loops run backwards so RemoveAt does not shift entries not yet visited. Example: saved merge
    ''' order [3,1,7] with preview [1,2,3] drops 7, consumes 1 and 3, then appends the leftover 2,
    ''' giving [3,1,2].
    ''' </summary>
    Public Sub FixJobFlowToActual(ByRef mergeFilePreview As List(Of Int32), ByRef lengthFieldsPreview As List(Of String))
        Dim fieldIsInform As Boolean = False
        For i As Int32 = typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray.Count - 1 To 0 Step -1
            If mergeFilePreview.Contains(typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray(i)) = False Then
                typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray.RemoveAt(i)
            Else
                mergeFilePreview.Remove(typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray(i))
            End If
        Next
        For i As Int32 = 0 To mergeFilePreview.Count - 1
            typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray.Add(mergeFilePreview(i))
        Next

        ' The language priority is removed when the last file maps no language field; Remove does
        ' nothing if the entry is absent.
        If typeAutomate.JobFlow(JobNumber).jfi(typeAutomate.JobFlow(JobNumber).numFiles - 1).LanguageField = "" Then
            typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Remove(modInternationalization.DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString)
        End If
        ' Length fields use the same pruning as merge files, but leftover preview entries are not
        ' appended here.
        For i As Int32 = typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields.Count - 1 To 0 Step -1
            If lengthFieldsPreview.Contains(typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields(i)) = False Then
                typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields.RemoveAt(i)
            Else
                lengthFieldsPreview.Remove(typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields(i))
            End If
        Next

        For Each item As String In GetFormSelectFields.GetFieldNamesNew

            ' Compared case-insensitively by upper-casing both sides; the loop stops at the first
            ' field name that matches.
            If typeAutomate.JobFlow(JobNumber).dupeOption.priorities.SequentialField.ToUpper.Equals(item.ToUpper) Then
                fieldIsInform = True
                Exit For
            End If
        Next
        ' A sequential field that no longer matches any field name is cleared rather than kept.
        If Not fieldIsInform Then
            typeAutomate.JobFlow(JobNumber).dupeOption.priorities.SequentialField = ""
        End If
    End Sub
    ''' <summary>
    ''' The index-based accessors below work directly on the current job's priority lists, so a
    ''' position must lie within the list's current count.
    ''' </summary>
    Public Sub SetDupeMergeFilePriority(ByVal value As Int32, ByVal position As Int32)
        typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray(position) = value
    End Sub
    Public Function GetDupeMergeFilePriority(ByVal position As Int32) As Int32
        Return typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray.Item(position)
    End Function
    Public Function GetDupeMergeFilePriorityCount() As Int32
        Return typeAutomate.JobFlow(JobNumber).dupeOption.priorities.dupeMergeFilePriorityArray.Count
    End Function

    Public Function GetPriorityOrder(ByVal position As Int32) As String
        Return typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Item(position)
    End Function
    Public Function GetPriorityOrderCount() As Int32
        Return typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Count
    End Function
    ''' <summary>
    ''' Stores the Option_Text of the option found by FindDupeOption for the passed string, not the
    ''' string itself.
    ''' </summary>
    Public Sub SetPriorityOrder(ByVal position As Int32, ByVal str_Renamed As String)
        typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Item(position) = DUPE_OPTION_INTERNATIONAL.FindDupeOption(str_Renamed).Option_Text
    End Sub
    ''' <summary>
    ''' Blanks every entry but keeps the count, so the lists can then be refilled position by
    ''' position with SetPriorityOrder.
    ''' </summary>
    Public Sub ClearDupePriorityArray()
        For i As Int32 = 0 To typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Count - 1
            typeAutomate.JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Item(i) = ""
        Next
    End Sub
    Public Function GetLengthFields(ByVal position As Int32) As String
        Return typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields.Item(position)

    End Function
    ''' <summary>
    ''' Same approach for the length fields: entries become empty strings and the count is kept for
    ''' SetLengthFields.
    ''' </summary>
    Public Sub ClearlengthFieldsArray()
        For i As Int32 = 0 To typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields.Count - 1
            typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields.Item(i) = String.Empty
        Next

    End Sub
    Public Sub SetLengthFields(ByVal position As Int32, ByVal value As String)

        typeAutomate.JobFlow(JobNumber).dupeOption.priorities.lengthFields.Item(position) = value
    End Sub

    ''' <summary>
    ''' Captions are updated on Shown, after Load and Setfromjob have already run.
    ''' </summary>
    Private Sub FormDuplicates_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
