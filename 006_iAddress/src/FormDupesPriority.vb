' Lets the user rank the rules used to choose among duplicate records and set each rule's options,
' then writes the choices back to a DupeOptions object and its parent form. ShowDupePriority
' drives the flow: LoadDupeOptions fills the lists and option buttons from the stored priorities
' and from ImpFile (merged files, Rstemp columns, country mode), the form runs modally, and only
' an accepted dialog leads to RetrieveDupePriorities. Each editable list has a "removed" companion
' list; RemoveFromList, RestoreUnit and RestoreValues move entries between the two. An option left
' in lstPriorityOptionsRemoved has its settings skipped on save. Selecting a priority shows its
' settings frame at a slot whose position is captured during loading.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class FormDupesPriority
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Together with rightLeft, this holds the slot where the selected priority's settings frame is
	''' shown. LoadDupeOptions copies it from FrameFieldLength before any frame is moved.
	''' </summary>
	Dim rightTop As Integer
	Dim rightLeft As Integer
	''' <summary>
	''' Together with bottomTop, this holds the parking spot, taken from FrameLanguage's designed
	''' position, where MoveFrames hides every frame that is not selected.
	''' </summary>
	Dim bottomLeft As Integer
	Dim bottomTop As Integer

	''' <summary>
	''' Kept by LoadDupeOptions so that RestoreValues can rebuild the merged-file list later from
	''' the same stored priorities.
	''' </summary>
	Private _dupeOptions As DupeOptions
	Public Sub ShowDupePriority(ByRef parent As FormDupesPriorityMain2, ByRef dupeOptions As DupeOptions)

		LoadDupeOptions(dupeOptions)
		If Me.ShowDialog(parent) = System.Windows.Forms.DialogResult.OK Then
			' Only Ok sets the dialog result to OK, so choices are written back only then.
			RetrieveDupePriorities(parent, dupeOptions)
		End If
        ' Runs whatever the dialog result, so the form closes after both Ok and Cancel.
        Me.Close()
	End Sub
	''' <summary>
	''' Order matters here: captions first, then the frame positions are captured, then the lists
	''' are filled, then the option buttons are set from the stored codes. Last comes the priority
	''' list, whose first selection raises SelectedIndexChanged and moves frames. A stored code that
	''' matches no branch leaves those buttons as they were designed.
	''' </summary>
	Public Sub LoadDupeOptions(ByRef dupeOptions As DupeOptions)
		Dim index As Integer
		Call modInternationalization.UpdateCaptions(Me)
        _dupeOptions = dupeOptions
        ' These must be read before the final SetSelected triggers MoveFrames, which relocates
        ' FrameFieldLength to the bottom slot.
        rightTop = Me.FrameFieldLength.Top
		rightLeft = Me.FrameFieldLength.Left
		bottomLeft = Me.FrameLanguage.Left
		bottomTop = Me.FrameLanguage.Top
		PopulateFilesMergeList(dupeOptions)
		PopulateFieldNamesList(dupeOptions)
		' The combo has to be filled before the stored sequential field is matched against its
		' items below.
		PopulateSequentialFieldNamesList()
		With dupeOptions.priorities
			' Under Option Compare Text these comparisons ignore case, so "c" also checks
			' optCorrect; an empty or unknown code checks nothing.
			If .correctValid = "C" Then
				Me.optCorrect.Checked = True
			ElseIf .correctValid = "V" Then
				Me.optValid.Checked = True
			ElseIf .correctValid = "U" Then
				Me.optUnCorrectable.Checked = True
			End If
			If .frenchEnglish = "E" Then
				Me.optEnglish.Checked = True
			ElseIf .frenchEnglish = "F" Then
				Me.optFrench.Checked = True
            ElseIf .frenchEnglish = "NONE" Then
                Me.optNone.Checked = True
            End If
            ' Each item is uppercased before comparison, and the field is saved uppercased. For
            ' example, a stored "LNAM" matches an item "lnam", and the combo shows "lnam" in the
            ' item's own casing. When nothing matches, the combo keeps the blank default set when
            ' it was filled.
            If .SequentialField <> vbNullString Then
                For index = 0 To Me.cmbColumnNames.Items.Count - 1
                    If .SequentialField = Me.cmbColumnNames.Items(index).ToUpper() Then
                        Me.cmbColumnNames.Text = Me.cmbColumnNames.Items(index)
                        Exit For
                    End If
                Next
            End If
            If .SequentialAsceDesc = "A" Then
                Me.optAscending.Checked = True
                Me.optDescending.Checked = False
            ElseIf .SequentialAsceDesc = "D" Then
                Me.optAscending.Checked = False
                Me.optDescending.Checked = True
            End If

            ' Any value other than Binary or Text falls back to a text comparison.
            If .SequenceTypeOfCompare = CompareMethod.Binary Then
                Me.optBinary.Checked = True
            ElseIf .SequenceTypeOfCompare = CompareMethod.Text Then
                Me.optText.Checked = True
            Else
                Me.optText.Checked = True
            End If

		End With

		'populate the priorities
		PopulatePriorityList()
		' Assumes PopulatePriorityList produced at least one entry. The selection shows that
		' entry's settings frame.
		Me.lstPriorityOptions.SetSelected(0, True)
	End Sub

    ''' <summary>
    ''' Each settings group is written only when its priority option is not in the removed list, so
    ''' a removed option keeps its previously stored values. The priority order and the parent's
    ''' combo are rebuilt every time.
    ''' </summary>
    Public Sub RetrieveDupePriorities(ByRef dupesForm As FormDupesPriorityMain2, ByRef dupeOptions As DupeOptions)
        Dim index As Short
        Dim x As Short

        With dupeOptions.priorities

            'remove file_order 
            If Not StringInObjectListBox(Me.lstPriorityOptionsRemoved, DUPE_OPTIONS_FILE_ORDER.ToString) Then

                ' Display position becomes the priority. For example, a list showing "b.txt" then
                ' "a.txt" gives b's MergeId priority 0 and a's priority 1. A name with no matching
                ' merged file maps to ID 0.
                For index = 0 To CShort(Me.lstFilesMerged.Items.Count - 1)
                    x = Me.GetMergeFileID(Me.lstFilesMerged.Items(index))
                    dupesForm.SetDupeMergeFilePriority(dupeOptions, x, index)
                Next
            End If
            'remove by length
            If Not StringInObjectListBox(Me.lstPriorityOptionsRemoved, DUPE_OPTIONS_BY_LENGTH.ToString) Then
                x = 0
                ' Clearing first ensures that fields dropped from the list do not survive; x and
                ' index advance together, so fields are stored at 0..n-1 in display order.
                dupesForm.ClearlengthFieldsArray(dupeOptions)
                For index = 0 To CShort(Me.lstFieldLength.Items.Count - 1)
                    dupesForm.SetLengthFields(dupeOptions, x, lstFieldLength.Items(index))
                    x = CShort((x + 1))
                Next
            End If

            'Correct or valid
            If Not StringInObjectListBox(Me.lstPriorityOptionsRemoved, DUPE_OPTIONS_CORRECT_OR_VALID.ToString) Then
                ' If none of the three buttons is checked, correctValid keeps its old value.
                If Me.optCorrect.Checked Then
                    .correctValid = "C"
                ElseIf Me.optValid.Checked Then 
                    .correctValid = "V"
                ElseIf Me.optUnCorrectable.Checked Then 
                    .correctValid = "U"
                End If
            End If

            'Langauge
            If Not StringInObjectListBox(Me.lstPriorityOptionsRemoved, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString) Then
                If Me.optEnglish.Checked Then
                    .frenchEnglish = "E"
                ElseIf Me.optFrench.Checked Then 
                    .frenchEnglish = "F"
                ElseIf Me.optNone.Checked Then
                    .frenchEnglish = "NONE"
                End If
            End If

            'sequential
            If Not StringInObjectListBox(Me.lstPriorityOptionsRemoved, Le("SEQUENTIAL")) Then
                ' The value is stored trimmed and uppercased once it is validated. The blank
                ' first combo entry therefore saves as an empty string.
                If Trim(Me.cmbColumnNames.Text) <> "" AndAlso Not StringInObjectComboBox(Me.cmbColumnNames, Me.cmbColumnNames.Text) Then
                    Call MsgBox(Lt("The Field you entered for sequential Order is not a valid field"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "iAddress™")
                Else
                    .SequentialField = Trim(Me.cmbColumnNames.Text).ToUpper
                End If

                If Me.optAscending.Checked Then
                    .SequentialAsceDesc = "A"
                ElseIf Me.optDescending.Checked Then 
                    .SequentialAsceDesc = "D"
                End If
            End If


            'Reload priorities
            Call ImpFile.dupeOptions.priorities.priorityOrderArray.Clear()
            ' Rebuilt from the visible priority list, so options the user removed drop out of the
            ' saved order, and the parent's combo mirrors that order.
            .priorityOrderArray.Clear()
            Call dupesForm.cmbPriorityOrder.Items.Clear()
            For index = 0 To CShort(Me.lstPriorityOptions.Items.Count - 1)
                .priorityOrderArray.Add(Me.lstPriorityOptions.Items(index))
                Call dupesForm.cmbPriorityOrder.Items.Add(Me.lstPriorityOptions.Items(index))
            Next

            If Me.optText.Checked Then
                .SequenceTypeOfCompare = CompareMethod.Text
            ElseIf Me.optBinary.Checked Then 
                .SequenceTypeOfCompare = CompareMethod.Binary
            End If
        End With
        ' The parent's combo shows the top priority; this needs at least one priority left in the
        ' list.
        dupesForm.cmbPriorityOrder.Text = dupesForm.cmbPriorityOrder.Items(0)
	End Sub
	''' <summary>
	''' Closing without setting DialogResult OK ends ShowDialog with another result, so nothing is
	''' written back.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()

	End Sub
	''' <summary>
	''' Informational only; it changes no setting.
	''' </summary>
	Private Sub CmdExplain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExplain.Click
		With Me
			Call MsgBox(Lt("A binary comparison will consider casing. Meaning in ascending order 'AAA' will get priority over 'aaa'"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Type of Comparison"))
		End With
	End Sub
	Private Sub CmdFieldLengthDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldLengthDown.Click
		Call MoveDown(Me.lstFieldLength)
	End Sub
	''' <summary>
	''' The arguments run from removed list to active list, so the selected removed field goes back
	''' into lstFieldLength, the reverse of CmdRemoveFieldLength_Click.
	''' </summary>
	Private Sub CmdFieldLengthRestoreUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldLengthRestoreUnit.Click
		Call RestoreUnit(Me.lstFieldLengthRemoved, Me.lstFieldLength)
	End Sub
	Private Sub CmdFieldLengthUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldLengthUp.Click
		Call MoveUp(Me.lstFieldLength)
	End Sub
	Private Sub CmdFilesMergedDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilesMergedDown.Click
		Call MoveDown(Me.lstFilesMerged)
	End Sub
	Private Sub CmdFilesMergedResotreUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilesMergedResotreUnit.Click
		Call RestoreUnit(Me.lstFilesMergedRemoved, Me.lstFilesMerged)
	End Sub
	Private Sub CmdFilesMergedUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilesMergedUp.Click
		Call MoveUp(Me.lstFilesMerged)
	End Sub
	''' <summary>
	''' The dialog stays open while the typed sequential field is invalid, unless the sequential
	''' option itself has been removed.
	''' </summary>
	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		If Not StringInObjectListBox(Me.lstPriorityOptionsRemoved, Le("SEQUENTIAL")) Then
			If Trim(Me.cmbColumnNames.Text) <> "" AndAlso Not StringInObjectComboBox(Me.cmbColumnNames, Me.cmbColumnNames.Text) Then
				Call MsgBox(Lt("The Field you entered for sequential Order is not a valid field"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "iAddress™")
				Exit Sub
			End If
		End If
		' Setting DialogResult OK ends the modal ShowDialog, which is what lets ShowDupePriority
		' save the choices.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Hide()
	End Sub
	Private Sub CmdpriorityDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdpriorityDown.Click
		Call MoveDown(Me.lstPriorityOptions)
	End Sub
	Private Sub CmdPriorityOptionsRestoreUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPriorityOptionsRestoreUnit.Click
		Call RestoreUnit(Me.lstPriorityOptionsRemoved, Me.lstPriorityOptions)
	End Sub
	Private Sub CmdPriorityUP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPriorityUP.Click
		Call MoveUp(Me.lstPriorityOptions)
	End Sub
	Private Sub CmdRemoveFieldLength_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveFieldLength.Click
		Call RemoveFromList(Me.lstFieldLength, Me.lstFieldLengthRemoved)
	End Sub
	Private Sub CmdRemoveFilesMerged_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveFilesMerged.Click
		Call RemoveFromList(Me.lstFilesMerged, Me.lstFilesMergedRemoved)
	End Sub
	Private Sub CmdRemovePriority_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemovePriority.Click
		Call RemoveFromList(Me.lstPriorityOptions, Me.lstPriorityOptionsRemoved)
		' Reselecting raises SelectedIndexChanged, so the visible settings frame follows the new
		' first priority.
		Me.lstPriorityOptions.SetSelected(0, True)
	End Sub
	Private Sub CmdRestoreFieldLength_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestoreFieldLength.Click

		' Restoring everything only makes sense when something was removed; RestoreValues re-adds
		' the defaults and empties the removed list.
		If Me.lstFieldLengthRemoved.Items.Count >= 1 Then
			Call RestoreValues(Me.lstFieldLength.Name)
		End If

	End Sub
	''' <summary>
	''' Builds the active merged-file list from ImpFile.mergedFiles, showing names without their
	''' path, and selects the first entry when there is one.
	''' </summary>
	Private Sub PopulateFilesMergeList(ByRef dupeOptions As DupeOptions)
		Dim index As Short
		'I can make this global
		Me.lstFilesMerged.Items.Clear()
		Me.lstFilesMerged.Items.Clear()
		' With no stored file priorities, every merged file is listed in merge order. Otherwise
		' only files whose MergeId is stored are listed, in stored priority order.
		If dupeOptions.priorities.dupeMergeFilePriorityArray.Count = 0 Then
			For Each merge As MergedFileDetails In ImpFile.mergedFiles.getList()
				lstFilesMerged.Items.Add(StripPathName(merge.FileName))
			Next

		Else 
			' The outer loop walks the stored IDs, so the display follows the stored order. For
			' example, stored [3, 1] lists file 3 then file 1; a stored ID with no merged file
			' adds nothing.
			For Each mergeId As Object In dupeOptions.priorities.dupeMergeFilePriorityArray
				For Each merge As MergedFileDetails In ImpFile.mergedFiles.getList()
					If merge.MergeId = mergeId Then

						Me.lstFilesMerged.Items.Add(StripPathName(merge.FileName))
					End If
				Next
			Next

		End If
		' Count is used as a Boolean here: any nonzero count counts as true.
		If Me.lstFilesMerged.Items.Count Then
			Me.lstFilesMerged.SetSelected(0, True)
		End If
	End Sub

	''' <summary>
	''' The active list comes from the stored length fields, trimmed, with blanks and repeats
	''' skipped. Candidate fields not already in either list are then offered in the removed list.
	''' Which candidates appear depends on the country mode and on the columns present in
	''' ImpFile.Rstemp.
	''' </summary>
	Private Sub PopulateFieldNamesList(ByRef dupeOptions As DupeOptions)
        Dim field As String
        'I can make this global
        Dim index As Integer
        Me.lstFieldLength.Items.Clear()
        For index = 0 To dupeOptions.priorities.lengthFields.Count - 1
            field = dupeOptions.priorities.lengthFields(index).Trim
            If Not String.IsNullOrWhiteSpace(field) Then
                If Not StringInObjectListBox(lstFieldLength, field) Then
                    Me.lstFieldLength.Items.Add(field)
                End If
            End If
        Next

        If Me.lstFieldLength.Items.Count <> 0 Then
            Me.lstFieldLength.SetSelected(0, True)
        End If
		'add all fields not Current
		If Not StringInObjectListBox(lstFieldLength, "ADD") And Not StringInObjectListBox(lstFieldLengthRemoved, "ADD") Then
			Me.lstFieldLengthRemoved.Items.Add("ADD")
		End If
		If Not StringInObjectListBox(lstFieldLength, "ADD2") And Not StringInObjectListBox(lstFieldLengthRemoved, "ADD2") Then
			Me.lstFieldLengthRemoved.Items.Add("ADD2")
		End If
		' "US_DB" mode offers STATE and ZIP; any other mode offers PROV and PC. CITY is not
		' offered here, only by RestoreValues.
		If ImpFile.currentCountryMode = "US_DB" Then
			If Not StringInObjectListBox(lstFieldLength, "STATE") Then
				If Not StringInObjectListBox(lstFieldLengthRemoved, "STATE") Then
					Me.lstFieldLengthRemoved.Items.Add("STATE")
				End If
			End If
			If Not StringInObjectListBox(lstFieldLength, "ZIP") Then
				If Not StringInObjectListBox(lstFieldLengthRemoved, "ZIP") Then
					Me.lstFieldLengthRemoved.Items.Add("ZIP")
				End If
			End If
		Else
			If Not StringInObjectListBox(lstFieldLength, "PROV") And Not StringInObjectListBox(lstFieldLengthRemoved, "PROV") Then
				Me.lstFieldLengthRemoved.Items.Add("PROV")
			End If
			If Not StringInObjectListBox(lstFieldLength, "PC") And Not StringInObjectListBox(lstFieldLengthRemoved, "PC") Then
				Me.lstFieldLengthRemoved.Items.Add("PC")
			End If
		End If
		' Name fields are offered only when the column exists in the working recordset.
		If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") = True Then
			If Not StringInObjectListBox(lstFieldLength, "FNAM") And Not StringInObjectListBox(lstFieldLengthRemoved, "FNAM") Then
				Me.lstFieldLengthRemoved.Items.Add("FNAM")
			End If
		End If
		If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") = True Then
			If Not StringInObjectListBox(lstFieldLength, "LNAM") And Not StringInObjectListBox(lstFieldLengthRemoved, "LNAM") Then
				Me.lstFieldLengthRemoved.Items.Add("LNAM")
			End If
		End If
		If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") = True Then
			If Not StringInObjectListBox(lstFieldLength, "NAME1") And Not StringInObjectListBox(lstFieldLengthRemoved, "NAME1") Then
				Me.lstFieldLengthRemoved.Items.Add("NAME1")
			End If
		End If
		If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") = True Then
			If Not StringInObjectListBox(lstFieldLength, "NAME2") And Not StringInObjectListBox(lstFieldLengthRemoved, "NAME2") Then
				Me.lstFieldLengthRemoved.Items.Add("NAME2")
			End If
		End If
		If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") = True Then
			If Not StringInObjectListBox(lstFieldLength, "NAME3") And Not StringInObjectListBox(lstFieldLengthRemoved, "NAME3") Then
				Me.lstFieldLengthRemoved.Items.Add("NAME3")
			End If
		End If
	End Sub

	''' <summary>
	''' Puts a blank first entry, meaning no sequential field, ahead of every Rstemp column that
	''' IsFieldiAddressSort does not flag. The blank entry becomes the default text.
	''' </summary>
	Private Sub PopulateSequentialFieldNamesList()
		Dim index As Short
		'add default first to minimize errors
		cmbColumnNames.Items.Clear()
		cmbColumnNames.Items.Add(" ")
		With ImpFile.Rstemp
			For index = 0 To CShort(.Fields.Count - 1)
				If Not IsFieldiAddressSort(.Fields(index).Name, True) Then
					cmbColumnNames.Items.Add(.Fields(index).Name)
				End If
			Next
		End With
		If Not IsDBNull(cmbColumnNames.Items(0)) Then
			cmbColumnNames.Text = cmbColumnNames.Items(0)
		End If
	End Sub

	''' <summary>
	''' The default order used when the user restores all priorities. The language option appears
	''' only when a USER_LANG column exists, and the random option always comes last.
	''' </summary>
	Private Sub DefaultPopulatePriorityList()
		Me.lstPriorityOptions.Items.Clear()
		Me.lstPriorityOptions.Items.Add(DUPE_OPTIONS_BY_LENGTH.ToString)
		Me.lstPriorityOptions.Items.Add(DUPE_OPTIONS_FILE_ORDER.ToString())
		If DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") Then
			Me.lstPriorityOptions.Items.Add(DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString())
		End If
		Me.lstPriorityOptions.Items.Add(DUPE_OPTIONS_CORRECT_OR_VALID.ToString())
		Me.lstPriorityOptions.Items.Add(DUPE_OPTIONS_SEQUENTIAL.ToString)
        Me.lstPriorityOptions.Items.Add(DUPE_OPTIONS_RANDOM_DUPE.ToString)
    End Sub

    ''' <summary>
    ''' Reads the order from ImpFile.dupeOptions rather than from the options passed to
    ''' LoadDupeOptions. It then puts every core option absent from both lists into the removed
    ''' list, so each can be restored one by one. The random option is not among those offered.
    ''' </summary>
    Private Sub PopulatePriorityList()
		Dim index As Short
		Dim Value As String
		With ImpFile.dupeOptions.priorities
            Me.lstPriorityOptions.Items.Clear()
            For index = 0 To CShort(.priorityOrderArray.Count - 1)
                Value = .priorityOrderArray(index)
                ' The empty branch drops the language entry when there is no USER_LANG column. For
                ' example, a stored [BY_LENGTH, LANGUAGE, ""] shows only by-length; language then
                ' lands in the removed list below, where RestoreUnit refuses it.
                If Value = DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString _
                    And DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") = False Then
                ElseIf Trim(Value) <> vbNullString Then
                    Me.lstPriorityOptions.Items.Add(Value)
                End If
            Next
        End With
        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_FILE_ORDER.ToString) And Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_FILE_ORDER.ToString) Then
            Me.lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_FILE_ORDER.ToString)
        End If
        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_BY_LENGTH.ToString) And Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_BY_LENGTH.ToString) Then
            Me.lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_BY_LENGTH.ToString)
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString) And Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString) Then
            Me.lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString)
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_CORRECT_OR_VALID.ToString) And Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_CORRECT_OR_VALID.ToString) Then
            Me.lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_CORRECT_OR_VALID.ToString)
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_SEQUENTIAL.ToString) And Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_SEQUENTIAL.ToString) Then
            Me.lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_SEQUENTIAL.ToString)
        End If

    End Sub

    Private Sub CmdRestoreFilesMerged_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestoreFilesMerged.Click

		If Me.lstFilesMergedRemoved.Items.Count >= 1 Then
			Call RestoreValues(Me.lstFilesMerged.Name)
		End If

	End Sub
	Private Sub CmdRestorePriority_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestorePriority.Click

        If Me.lstPriorityOptionsRemoved.Items.Count >= 1 Then
            Call RestoreValues(Me.lstPriorityOptions.Name)
            ' Selecting again refreshes the settings frame for the restored first priority.
            Me.lstPriorityOptions.SetSelected(0, True)
        End If
	End Sub

	''' <summary>
	''' Parks every settings frame at the bottom slot and hides it, so that the selection handler
	''' can reveal just one frame.
	''' </summary>
	Private Sub MoveFrames()
		'move all other frames to bottom
		Me.FrameCorrect.Top = Me.bottomTop
		Me.FrameCorrect.Left = Me.bottomLeft
		Me.FrameCorrect.Visible = False

		Me.FrameFieldLength.Top = Me.bottomTop
		Me.FrameFieldLength.Left = Me.bottomLeft
		Me.FrameFieldLength.Visible = False

		Me.FrameFilesMerged.Top = Me.bottomTop
		Me.FrameFilesMerged.Left = Me.bottomLeft
		Me.FrameFieldLength.Visible = False

		Me.FrameFilesMerged.Top = Me.bottomTop
		Me.FrameFilesMerged.Left = Me.bottomTop
		Me.FrameFilesMerged.Visible = False

		Me.FrameLanguage.Top = Me.bottomTop
		Me.FrameLanguage.Left = Me.bottomLeft
		Me.FrameLanguage.Visible = False

		Me.frameSequentialOrder.Top = Me.bottomTop
		Me.frameSequentialOrder.Left = Me.bottomLeft
		Me.frameSequentialOrder.Visible = False
    End Sub

    ''' <summary>
    ''' Maps a displayed file name back to its MergeId by stripping the path from each merged file's
    ''' name. String.Equals is case-sensitive, unlike = under Option Compare Text. An empty or
    ''' unmatched name yields 0, and when two files share a stripped name the first one wins.
    ''' </summary>
    Private Function GetMergeFileID(ByRef mergeFileName As String) As Short
        If mergeFileName = vbNullString Then
            GetMergeFileID = 0
            Exit Function
        End If
        Dim fullName, strippedName As String
        For Each Mfile As MergedFileDetails In ImpFile.mergedFiles.getList()
            fullName = Mfile.FileName
            strippedName = StripPathName(fullName)
            If mergeFileName.Equals(strippedName) Then
                GetMergeFileID = CShort(Mfile.MergeId)
                Exit Function
            End If
        Next
        GetMergeFileID = 0
    End Function

    ''' <summary>
    ''' Swaps the selected item with the one above it and moves the selection along. For example,
    ''' ["A","B","C"] with index 2 selected becomes ["A","C","B"] with index 1 selected. An empty
    ''' list, no selection, or the top item does nothing.
    ''' </summary>
    Private Sub MoveUp(ByRef lst As System.Windows.Forms.ListBox)
        Dim startIndex, EndIndex As Short
        Dim startValue, lastValue As String

        If lst.Items.Count = 0 Then
            Exit Sub
        End If
        If lst.SelectedIndex < 0 Then
            Exit Sub
        End If

        If lst.SelectedIndex() = 0 Then
            Exit Sub
        End If
        startIndex = lst.SelectedIndex
        EndIndex = startIndex - 1
        If EndIndex < 0 Then
            EndIndex = 0
        End If
        startValue = lst.Items(startIndex)
        lastValue = lst.Items(EndIndex)

        lst.Items(EndIndex) = startValue
        lst.Items(startIndex) = lastValue
        lst.SelectedIndex = EndIndex
    End Sub

    ''' <summary>
    ''' The mirror of MoveUp. For example, ["A","B","C"] with index 0 selected becomes ["B","A","C"]
    ''' with index 1 selected; the last item cannot move down.
    ''' </summary>
    Private Sub MoveDown(ByRef lst As System.Windows.Forms.ListBox)
        Dim startIndex, EndIndex As Short
        Dim startValue, lastValue As String

        If lst.Items.Count = 0 Then
            Exit Sub
        End If
        If lst.SelectedIndex < 0 Then
            Exit Sub
        End If

        If lst.SelectedIndex() = lst.Items.Count - 1 Then
            Exit Sub
        End If
        startIndex = lst.SelectedIndex
        EndIndex = startIndex + 1
        If EndIndex < 0 Then
            EndIndex = 0
        End If
        If (EndIndex > lst.Items.Count - 1) Then
            EndIndex = lst.Items.Count - 1
        End If
        startValue = lst.Items(startIndex)
        lastValue = lst.Items(EndIndex)

        lst.Items(EndIndex) = startValue
        lst.Items(startIndex) = lastValue
        lst.SelectedIndex = EndIndex
    End Sub

    ''' <summary>
    ''' Runs on every selection change, including the programmatic SetSelected calls. It shows the
    ''' matching frame at the right-hand slot; the random option or any other entry leaves every
    ''' frame hidden.
    ''' </summary>
    Private Sub LstPriorityOptions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPriorityOptions.SelectedIndexChanged
        Dim selection As String
        'this is a priority changed now load 
        'a frame and allow options
        'hide all the other ones in the bottom row

        Call MoveFrames()
        If Me.lstPriorityOptions.SelectedIndex < 0 Then
            Exit Sub
        End If
        selection = lstPriorityOptions.Items(lstPriorityOptions.SelectedIndex).ToString
        If selection = DUPE_OPTIONS_FILE_ORDER.ToString Then
            Me.FrameFilesMerged.Visible = True
            Me.FrameFilesMerged.Top = rightTop
            Me.FrameFilesMerged.Left = rightLeft
            Exit Sub
        End If
        If selection = DUPE_OPTIONS_BY_LENGTH.ToString Then
            Me.FrameFieldLength.Top = rightTop
            Me.FrameFieldLength.Left = rightLeft
            Me.FrameFieldLength.Visible = True

            Exit Sub
        End If
        If selection = DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString Then
            Me.FrameLanguage.Top = rightTop
            Me.FrameLanguage.Left = rightLeft
            Me.FrameLanguage.Visible = True
            Exit Sub
        End If
        If selection = DUPE_OPTIONS_CORRECT_OR_VALID.ToString Then
            Me.FrameCorrect.Top = rightTop
            Me.FrameCorrect.Left = rightLeft
            Me.FrameCorrect.Visible = True
            Exit Sub
        End If
        If selection = DUPE_OPTIONS_SEQUENTIAL.ToString Then
            Me.frameSequentialOrder.Top = rightTop
            Me.frameSequentialOrder.Left = rightLeft
            Me.frameSequentialOrder.Visible = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Snapshots the items, finds the selected one, rebuilds the list without it, and passes it to
    ''' lstBox when one is given. When several items are selected, the last one wins. For example,
    ''' ["A","B","C"] with index 1 selected leaves ["A","C"], and lstBox gains "B". An empty string
    ''' in removeIndex means nothing was selected.
    ''' </summary>
    Private Sub RemoveFromList(ByRef lst As System.Windows.Forms.ListBox, Optional ByRef lstBox As System.Windows.Forms.ListBox = Nothing)
        Dim removeIndex As String
        Dim index, index2 As Short
        Dim last As Short
        Dim Value() As String
        removeIndex = ""
        last = CShort(lst.Items.Count - 1)
        If last < 0 Then
            Exit Sub
        End If
        ReDim Value(last)
        For index = 0 To last

            Value(index) = lst.Items(index)
            If lst.SelectedIndices.Contains(index) = True Then
                ' Checked while scanning, before anything changes, so the whole action is
                ' cancelled with the list untouched.
                If lst.Items(index).ToString = DUPE_OPTIONS_RANDOM_DUPE.ToString Then
                    MsgBox(Lt("Cannot remove random priority"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If
                removeIndex = CStr(index)
            End If
        Next
        If removeIndex = vbNullString Then
            'we have trouble cancel the action
            Exit Sub
        End If
        lst.Items.Clear()
        For index = 0 To last


            If index <> CDbl(removeIndex) Then
                lst.Items.Add(Value(index))
            ElseIf Not lstBox Is Nothing Then
                lstBox.Items.Add(Value(index))
            End If
        Next
        If lst.Items.Count > 0 Then
            lst.SelectedIndices.Add(0)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same snapshot-and-rebuild pattern as RemoveFromList, here moving the selected entry
    ''' out of a removed list and back into the active list given as lstBox.
    ''' </summary>
    Private Sub RestoreUnit(ByRef lst As System.Windows.Forms.ListBox, Optional ByRef lstBox As System.Windows.Forms.ListBox = Nothing)
        Dim removeIndex As String
        Dim index, index2 As Short
        Dim last As Short
        Dim Value() As String
        removeIndex = ""
        last = CShort(lst.Items.Count - 1)
        If last < 0 Then
            Exit Sub
        End If
        ReDim Value(last)

        For index = 0 To last
            Value(index) = lst.Items(index)
            If lst.SelectedIndices.Contains(index) = True Then
                ' Matches either the plain "LANGUAGE" in any case or its translated caption.
                ' Restoring is refused when the database has no USER_LANG column.
                If Value(index).ToUpper.Equals("LANGUAGE") Or Value(index).ToUpper.Equals(Lt("LANGUAGE").ToUpper) Then
                    'check to see if language is an option
                    If DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") = False Then
                        MsgBox(Lt("There is no language field in this database"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "iAddress™")
                        Exit Sub
                    End If
                End If
                removeIndex = CStr(index)
            End If
        Next
        If removeIndex = vbNullString Then
            Exit Sub
        End If
        lst.Items.Clear()
        For index = 0 To last
            If index <> CDbl(removeIndex) Then
                lst.Items.Add(Value(index))
            ElseIf Not lstBox Is Nothing Then
                lstBox.Items.Add(Value(index))
            End If
        Next
        If lst.Items.Count > 0 Then
            lst.SelectedIndices.Add(0)
        End If
    End Sub

    ''' <summary>
    ''' Restores all entries of the box named by whichBox, matched against each control's Name.
    ''' Field lengths get every candidate that is missing, CITY included. Merged files are rebuilt
    ''' from _dupeOptions' stored order rather than the current one. Priorities reset to the default
    ''' order. In each case the matching removed list is emptied.
    ''' </summary>
    Private Sub RestoreValues(ByRef whichBox As String)
        Select Case whichBox
            Case lstFieldLength.Name
                If Not StringInObjectListBox(lstFieldLength, "ADD") Then
                    Me.lstFieldLength.Items.Add("ADD")
                End If
                If Not StringInObjectListBox(lstFieldLength, "ADD2") Then
                    Me.lstFieldLength.Items.Add("ADD2")
                End If
                If Not StringInObjectListBox(lstFieldLength, "CITY") Then
                    Me.lstFieldLength.Items.Add("CITY")
                End If
                If ImpFile.currentCountryMode = "US_DB" Then
                    If Not StringInObjectListBox(lstFieldLength, "STATE") Then
                        Me.lstFieldLength.Items.Add("STATE")
                    End If
                    If Not StringInObjectListBox(lstFieldLength, "ZIP") Then
                        Me.lstFieldLength.Items.Add("ZIP")
                    End If
                Else
                    If Not StringInObjectListBox(lstFieldLength, "PROV") Then
                        Me.lstFieldLength.Items.Add("PROV")
                    End If
                    If Not StringInObjectListBox(lstFieldLength, "PC") Then
                        Me.lstFieldLength.Items.Add("PC")
                    End If
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") = True Then
                    If Not StringInObjectListBox(lstFieldLength, "FNAM") Then
                        Me.lstFieldLength.Items.Add("FNAM")
                    End If
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") = True Then
                    If Not StringInObjectListBox(lstFieldLength, "LNAM") Then
                        Me.lstFieldLength.Items.Add("LNAM")
                    End If
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") = True Then
                    If Not StringInObjectListBox(lstFieldLength, "NAME1") Then
                        Me.lstFieldLength.Items.Add("NAME1")
                    End If
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") = True Then
                    If Not StringInObjectListBox(lstFieldLength, "NAME2") Then
                        Me.lstFieldLength.Items.Add("NAME2")
                    End If
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") = True Then
                    If Not StringInObjectListBox(lstFieldLength, "NAME3") Then
                        Me.lstFieldLength.Items.Add("NAME3")
                    End If
                End If
                Me.lstFieldLengthRemoved.Items.Clear()
            Case lstFilesMerged.Name
                Call PopulateFilesMergeList(_dupeOptions)
                Me.lstFilesMergedRemoved.Items.Clear()
            Case lstPriorityOptions.Name
                Call DefaultPopulatePriorityList()
                Me.lstPriorityOptionsRemoved.Items.Clear()
                ' When the default list has no "LANGUAGE" entry, a "Language" entry is offered in
                ' the removed list, and RestoreUnit lets it back only if USER_LANG exists.
                If Not StringInObjectListBox(lstPriorityOptions, "LANGUAGE") And Not StringInObjectListBox(lstPriorityOptionsRemoved, "LANGUAGE") Then
                    Me.lstPriorityOptionsRemoved.Items.Add("Language")
                End If
        End Select
	End Sub

    ''' <summary>
    ''' Captions are refreshed once more after the form becomes visible, on top of the update in
    ''' LoadDupeOptions.
    ''' </summary>
    Private Sub FormDupesPriority_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call modInternationalization.UpdateCaptions(Me)
    End Sub
End Class
