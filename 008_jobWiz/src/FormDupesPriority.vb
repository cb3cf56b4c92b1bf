''' <summary>
''' A modal dialog in which the user ranks the rules used to pick among duplicate records for the
''' current job and sets the detail of each rule. SetDuplicatePriorities stores the calling
''' FormDuplicates and opens the dialog. Load then reads JobFlow(JobNumber).dupeOption.priorities
''' and the parent's arrays to fill the lists and option buttons, and hides every detail frame.
''' Picking a priority shows its frame. Arrow buttons reorder a list, and Remove/Restore buttons
''' move one item between a list and its paired "Removed" list. CmdOK_Click writes the settings of
''' each priority that is not in lstPriorityOptionsRemoved back into the job and the parent, then
''' rebuilds the parent's priority order; Cancel writes nothing.
''' </summary>
Friend Class FormDupesPriority
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds FrameLanguage's designer position, captured in Load. MoveFrames parks every detail
    ''' frame at this spot, hidden, until a priority is selected.
    ''' </summary>
    Dim bottomLeft, bottomTop As Integer
    ''' <summary>
    ''' Set by SetDuplicatePriorities before the dialog opens. Load, PopulateFilesMergeList,
    ''' PopulateFieldNamesList and CmdOK_Click all call into it, so the form must be opened through
    ''' that method.
    ''' </summary>
    Private frmDupe As FormDuplicates

    ''' <summary>
    ''' The parent is stored before ShowDialog because the Load event runs inside ShowDialog and
    ''' already reads frmDupe; the call blocks until the dialog closes.
    ''' </summary>
    Public Sub SetDuplicatePriorities(ByRef parent As FormDuplicates)

        frmDupe = parent
        ShowDialog(parent)

    End Sub

    ''' <summary>
    ''' List edits are discarded here because nothing outside the list boxes changes until
    ''' CmdOK_Click.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Close()

    End Sub

    Private Sub CmdExplain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExplain.Click

        Call MsgBox(Lt("A binary comparison will consider casing. Meaning in ascending order 'AAA' will get priority over 'aaa'"), MsgBoxStyle.Information, Lt("Type of Comparison"))

    End Sub

    ''' <summary>
    ''' The arrow handlers below delegate to MoveUp/MoveDown for their own list. The Restore*Unit
    ''' handlers pass the "Removed" list first, so the selected removed entry goes back to the end
    ''' of the active list.
    ''' </summary>
    Private Sub CmdFieldLengthDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldLengthDown.Click
        MoveDown(lstFieldLength)
    End Sub

    Private Sub CmdFieldLengthRestoreUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldLengthRestoreUnit.Click

        RestoreUnit(lstFieldLengthRemoved, lstFieldLength)
    End Sub

    Private Sub CmdFieldLengthUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldLengthUp.Click
        MoveUp(lstFieldLength)
    End Sub

    Private Sub CmdFilesMergedDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilesMergedDown.Click
        MoveDown(lstFilesMerged)
    End Sub

    Private Sub CmdFilesMergedResotreUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilesMergedResotreUnit.Click
        RestoreUnit(lstFilesMergedRemoved, lstFilesMerged)
    End Sub


    Private Sub CmdFilesMergedUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilesMergedUp.Click

        MoveUp(lstFilesMerged)
    End Sub

    ''' <summary>
    ''' Copies the dialog state back in a fixed order: the file order, field lengths, correct/valid,
    ''' language and sequential settings (each skipped when its priority is in the removed list),
    ''' then the priority order itself and the comparison type. The sequential check can exit early,
    ''' and any settings written before that point stay written.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click

        Dim position As Integer
        Dim i As Integer


        ' Each row's index i is its rank. GetMergePosition turns the displayed name into a
        ' position, so the parent receives (position, rank) pairs. For example, if the second
        ' merged file is listed first, SetDupeMergeFilePriority(2, 0) is called. A name that
        ' matches nothing gives position 0.
        If Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_FILE_ORDER.ToString) Then


            JobFlow(JobNumber).dupeOption.priorities.noFiles = False

            For i = 0 To lstFilesMerged.Items.Count - 1

                position = GetMergePosition(lstFilesMerged.Items(i).ToString())

                frmDupe.SetDupeMergeFilePriority(position, i)
            Next i


        End If
        ' The parent's length-field array is emptied and refilled in displayed order, so slot 0
        ' holds the top field; position advances in step with i.
        If Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_BY_LENGTH.ToString) Then
            position = 0
            frmDupe.ClearlengthFieldsArray()

            For i = 0 To lstFieldLength.Items.Count - 1
                frmDupe.SetLengthFields(position, lstFieldLength.Items(i).ToString())
                position += 1
            Next

        End If
        ' One letter is stored per choice; if no button is checked, the previous code remains.
        If Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_CORRECT_OR_VALID.ToString) Then

            If optCorrect.Checked Then


                JobFlow(JobNumber).dupeOption.priorities.correctValid = "C"

            ElseIf optValid.Checked Then


                JobFlow(JobNumber).dupeOption.priorities.correctValid = "V"

            ElseIf optUnCorrectable.Checked Then

                JobFlow(JobNumber).dupeOption.priorities.correctValid = "U"

            End If
        End If
        ' Stored as "E", "F" or "NONE", the same codes Load reads back to check a button.
        If Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString) Then
            If optEnglish.Checked Then

                JobFlow(JobNumber).dupeOption.priorities.frenchEnglish = "E"

            ElseIf optFrench.Checked Then

                JobFlow(JobNumber).dupeOption.priorities.frenchEnglish = "F"

            ElseIf optNone.Checked Then

                JobFlow(JobNumber).dupeOption.priorities.frenchEnglish = "NONE"

            End If

        End If

        If Not StringInObjectListBox(lstPriorityOptionsRemoved, "SEQUENTIAL") Then
            ' The field is saved trimmed and upper-cased; Load finds it again by comparing against
            ' UCase of each combo item.
            JobFlow(JobNumber).dupeOption.priorities.SequentialField = cmbColumnNames.Text.Trim.ToUpper()
            ' Blank text, including the " " placeholder item, skips the validity check.
            If Trim(cmbColumnNames.Text) <> "" Then
                ' Typed text that matches no combo item keeps the dialog open. Exit Sub returns
                ' before the parent's priority order is rebuilt.
                If Not StringInObjectComboBox(cmbColumnNames, cmbColumnNames.Text) Then

                    Dim msg As String = "The Field you entered for sequential Order is not a valid field"
                    MsgBox(Lt(msg), MsgBoxStyle.Exclamation, "iAddress™")
                    Exit Sub

                End If
            End If

            If optAscending.Checked Then

                JobFlow(JobNumber).dupeOption.priorities.SequentialAsceDesc = "A"

            ElseIf optDescending.Checked Then

                JobFlow(JobNumber).dupeOption.priorities.SequentialAsceDesc = "D"

            End If

        End If


        ' The parent's combo and priority array are cleared and rebuilt from lstPriorityOptions,
        ' so index i in both is rank i. This runs whatever is in the removed list.
        frmDupe.cmbPriorityOrder.Items.Clear()
        frmDupe.ClearDupePriorityArray()

        For i = 0 To lstPriorityOptions.Items.Count - 1
            frmDupe.SetPriorityOrder(i, lstPriorityOptions.Items(i).ToString())
            frmDupe.cmbPriorityOrder.Items.Add(lstPriorityOptions.Items(i))
        Next

        ' The comparison type is saved as a CompareMethod value. The Explain button describes the
        ' Binary choice as case-sensitive.
        If optText.Checked = True Then

            JobFlow(JobNumber).dupeOption.priorities.SequenceTypeOfCompare = CompareMethod.Text

        ElseIf optBinary.Checked = True Then

            JobFlow(JobNumber).dupeOption.priorities.SequenceTypeOfCompare = CompareMethod.Binary

        End If

        ' Index 0 exists because the random entry cannot be removed and PopulatePriorityList adds
        ' it when missing.
        frmDupe.cmbPriorityOrder.Text = frmDupe.cmbPriorityOrder.Items(0).ToString
        Me.Close()


    End Sub

    Private Sub CmdpriorityDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdpriorityDown.Click

        MoveDown(lstPriorityOptions)
    End Sub

    Private Sub CmdPriorityOptionsRestoreUnit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPriorityOptionsRestoreUnit.Click

        RestoreUnit(lstPriorityOptionsRemoved, lstPriorityOptions)
    End Sub


    Private Sub CmdPriorityUP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPriorityUP.Click

        MoveUp(lstPriorityOptions)
    End Sub


    Private Sub CmdRemoveFieldLength_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveFieldLength.Click

        RemoveFromList(lstFieldLength, lstFieldLengthRemoved)
    End Sub

    Private Sub CmdRemoveFilesMerged_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveFilesMerged.Click

        RemoveFromList(lstFilesMerged, lstFilesMergedRemoved)
    End Sub


    ''' <summary>
    ''' Index 0 is valid here because the random entry cannot be removed, so the list never becomes
    ''' empty.
    ''' </summary>
    Private Sub CmdRemovePriority_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemovePriority.Click
        RemoveFromList(lstPriorityOptions, lstPriorityOptionsRemoved)
        lstPriorityOptions.SetSelected(0, True)
    End Sub

    ''' <summary>
    ''' With nothing removed there is nothing to restore. Otherwise RestoreValues appends every
    ''' missing standard field and empties the removed list.
    ''' </summary>
    Private Sub CmdRestoreFieldLength_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestoreFieldLength.Click

        If lstFieldLengthRemoved.Items.Count < 1 Then
            Exit Sub
        End If

        RestoreValues(lstFieldLength.Name)

    End Sub

    ''' <summary>
    ''' With no saved file priorities in the parent, the merged files are listed in
    ''' ImpFile.mergedFiles order. Otherwise each saved priority is used as a one-based index into
    ''' JobFlow(JobNumber).jfi, hence the "- 1", and the matching input file names are listed in
    ''' saved order.
    ''' </summary>
    Private Sub PopulateFilesMergeList()

        lstFilesMerged.Items.Clear()
        Dim i As Integer
        lstFilesMerged.Items.Clear()

        If frmDupe.GetDupeMergeFilePriorityCount = 0 Then

            For Each file As MergedFileDetails In ImpFile.mergedFiles.getList()
                lstFilesMerged.Items.Add(StripPathName(file.FileName))
            Next

        Else

            For i = 0 To frmDupe.GetDupeMergeFilePriorityCount - 1

                Call lstFilesMerged.Items.Add(StripPathName(JobFlow(JobNumber).jfi(frmDupe.GetDupeMergeFilePriority(i) - 1).InputFile))

            Next i
        End If
        ' The selection guard exists because SetSelected(0, True) on an empty ListBox throws
        ' ArgumentOutOfRangeException.
        If lstFilesMerged.Items.Count <> 0 Then
            lstFilesMerged.SetSelected(0, True)
        End If

    End Sub


    ''' <summary>
    ''' Fills lstFieldLength from the saved length fields, skipping blanks and repeats. It then
    ''' sends every standard field not already in either list to lstFieldLengthRemoved, so each
    ''' field appears in one list at most. The loop count comes from the job's lengthFields, but the
    ''' values are read through frmDupe.GetLengthFields.
    ''' </summary>
    Private Sub PopulateFieldNamesList()
        lstFieldLength.Items.Clear()
        Dim FieldFound As String
        Dim i As Integer
        For i = 0 To JobFlow(JobNumber).dupeOption.priorities.lengthFields.Count - 1
            FieldFound = Trim(frmDupe.GetLengthFields(i))
            If FieldFound <> "" And Not StringInObjectListBox(lstFieldLength, FieldFound) Then
                lstFieldLength.Items.Add(FieldFound)
            End If
        Next

        If lstFieldLength.Items.Count() <> 0 Then
            lstFieldLength.SetSelected(0, True)
        End If

        ' Address fields are offered unconditionally; the name fields further down are offered
        ' only when the last input file has that column mapped.
        If Not StringInObjectListBox(lstFieldLength, "ADD") And Not StringInObjectListBox(lstFieldLengthRemoved, "ADD") Then
            lstFieldLengthRemoved.Items.Add("ADD")
        End If

        If Not StringInObjectListBox(lstFieldLength, "ADD2") And Not StringInObjectListBox(lstFieldLengthRemoved, "ADD2") Then
            lstFieldLengthRemoved.Items.Add("ADD2")
        End If

        If Not StringInObjectListBox(lstFieldLength, "CITY") And Not StringInObjectListBox(lstFieldLengthRemoved, "CITY") Then
            lstFieldLengthRemoved.Items.Add("CITY")
        End If

        If Not StringInObjectListBox(lstFieldLength, "PROV") And Not StringInObjectListBox(lstFieldLengthRemoved, "PROV") Then
            lstFieldLengthRemoved.Items.Add("PROV")
        End If

        If Not StringInObjectListBox(lstFieldLength, "PC") And Not StringInObjectListBox(lstFieldLengthRemoved, "PC") Then
            lstFieldLengthRemoved.Items.Add("PC")
        End If
        ' jfi(NumFiles - 1) is the last input file; its column mappings decide which name fields
        ' exist.
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).fNameColumn <> "" Then

            If Not StringInObjectListBox(lstFieldLength, "FNAM") And Not StringInObjectListBox(lstFieldLengthRemoved, "FNAM") Then
                lstFieldLengthRemoved.Items.Add("FNAM")
            End If

        End If

        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).lNameColumn <> "" Then


            If Not StringInObjectListBox(lstFieldLength, "LNAM") And Not StringInObjectListBox(lstFieldLengthRemoved, "LNAM") Then
                lstFieldLengthRemoved.Items.Add("LNAM")
            End If

        End If

        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).name1Column <> "" Then

            If Not StringInObjectListBox(lstFieldLength, "NAME1") And Not StringInObjectListBox(lstFieldLengthRemoved, "NAME1") Then
                lstFieldLengthRemoved.Items.Add("NAME1")
            End If


        End If

        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).name2Column <> "" Then

            If Not StringInObjectListBox(lstFieldLength, "NAME2") And Not StringInObjectListBox(lstFieldLengthRemoved, "NAME2") Then
                lstFieldLengthRemoved.Items.Add("NAME2")
            End If

        End If

        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).name3Column <> "" Then

            If Not StringInObjectListBox(lstFieldLength, "NAME3") And Not StringInObjectListBox(lstFieldLengthRemoved, "NAME3") Then
                lstFieldLengthRemoved.Items.Add("NAME3")
            End If

        End If

    End Sub


    ''' <summary>
    ''' The first item, " ", stands for "no sequential field". The real columns follow, minus those
    ''' for which IsFieldiAddressSort(field, True) is true.
    ''' </summary>
    Private Sub PopulateSequentialFieldNamesList()

        cmbColumnNames.Items.Clear()
        cmbColumnNames.Items.Add(" ")

        Dim fields As String() = GetFormSelectFields.getFieldNamesNew
        For Each field As String In fields

            If Not IsFieldiAddressSort(field, True) Then
                cmbColumnNames.Items.Add(field)
            End If

        Next

        ' The combo starts on the placeholder; Load replaces it if a saved field matches.
        If Not IsDBNull(cmbColumnNames.Items(0)) Then cmbColumnNames.Text = cmbColumnNames.Items(0).ToString

    End Sub

    ''' <summary>
    ''' Builds the default ranking: length, file order, language (only when the last input file has
    ''' a language field), correct/valid, sequential, and random last.
    ''' </summary>
    Private Sub DefaultPopulatePriorityList()

        lstPriorityOptions.Items.Clear()

        lstPriorityOptions.Items.Add(DUPE_OPTIONS_BY_LENGTH.ToString)
        lstPriorityOptions.Items.Add(DUPE_OPTIONS_FILE_ORDER.ToString)

        If Not JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).LanguageField = "" Then
            lstPriorityOptions.Items.Add(DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString)
        End If

        lstPriorityOptions.Items.Add(DUPE_OPTIONS_CORRECT_OR_VALID.ToString)
        lstPriorityOptions.Items.Add(DUPE_OPTIONS_SEQUENTIAL.ToString)

        lstPriorityOptions.Items.Add(DUPE_OPTIONS_RANDOM_DUPE.ToString)


    End Sub

    ''' <summary>
    ''' A saved job order takes precedence; otherwise the parent's order is used, skipping blanks
    ''' and skipping language when there is no language field. Every known option absent from both
    ''' lists then goes to the removed list, and random is appended to the active list if missing.
    ''' As a result, each option appears in one list at most, and random is on the active list.
    ''' </summary>
    Private Sub PopulatePriorityList()


        lstPriorityOptions.Items.Clear()
        lstPriorityOptionsRemoved.Items.Clear()


        If JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Count > 0 Then

            For i As Integer = 0 To JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray.Count - 1
                lstPriorityOptions.Items.Add(JobFlow(JobNumber).dupeOption.priorities.priorityOrderArray(i))
            Next

        Else
            For i As Integer = 0 To frmDupe.GetPriorityOrderCount - 1
                Dim priorityname As String = frmDupe.GetPriorityOrder(i)
                If priorityname = DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString And
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).LanguageField = "" Then
                    Continue For
                End If
                If Trim(priorityname) <> "" Then lstPriorityOptions.Items.Add(priorityname)
            Next
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_FILE_ORDER.ToString) And
            Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_FILE_ORDER.ToString) Then
            lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_FILE_ORDER.ToString)
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_BY_LENGTH.ToString) And
           Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_BY_LENGTH.ToString) Then
            lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_BY_LENGTH.ToString)
        End If

        ' Language can land in the removed list even without a language field; RestoreUnit refuses
        ' to move it back in that case.
        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString) And
           Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString) Then
            lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString)
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_CORRECT_OR_VALID.ToString) And
           Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_CORRECT_OR_VALID.ToString) Then
            lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_CORRECT_OR_VALID.ToString)
        End If

        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_SEQUENTIAL.ToString) And
                    Not StringInObjectListBox(lstPriorityOptionsRemoved, DUPE_OPTIONS_SEQUENTIAL.ToString) Then
            lstPriorityOptionsRemoved.Items.Add(DUPE_OPTIONS_SEQUENTIAL.ToString)
        End If


        If Not StringInObjectListBox(lstPriorityOptions, DUPE_OPTIONS_RANDOM_DUPE.ToString) Then lstPriorityOptions.Items.Add(DUPE_OPTIONS_RANDOM_DUPE.ToString)


    End Sub

    ''' <summary>
    ''' PopulateFilesMergeList rebuilds from the parent's saved priorities, so a restore also
    ''' discards any reordering done in this session.
    ''' </summary>
    Private Sub CmdRestoreFilesMerged_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestoreFilesMerged.Click

        If lstFilesMergedRemoved.Items.Count < 1 Then
            Exit Sub
        End If

        RestoreValues(lstFilesMerged.Name)

    End Sub

    ''' <summary>
    ''' RestoreValues resets lstPriorityOptions to the default order, so a user-defined order is
    ''' lost. The list is non-empty afterwards because random is always added.
    ''' </summary>
    Private Sub CmdRestorePriority_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestorePriority.Click

        If lstPriorityOptionsRemoved.Items.Count < 1 Then
            Exit Sub
        End If

        RestoreValues(lstPriorityOptions.Name)
        lstPriorityOptions.SetSelected(0, True)
    End Sub

    ''' <summary>
    ''' The lists are filled first, then the saved codes check the matching buttons, and
    ''' PopulatePriorityList runs. MoveFrames runs last, so no detail frame is visible until the
    ''' user selects a priority.
    ''' </summary>
    Private Sub FormDupesPriority_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' This must be read before MoveFrames moves FrameLanguage to these same values.
        bottomLeft = FrameLanguage.Left
        bottomTop = FrameLanguage.Top

        PopulateFilesMergeList()

        PopulateFieldNamesList()


        PopulateSequentialFieldNamesList()

        ' An unrecognised code leaves the buttons as the designer set them.
        If JobFlow(JobNumber).dupeOption.priorities.correctValid = "C" Then
            optCorrect.Checked = True

        ElseIf JobFlow(JobNumber).dupeOption.priorities.correctValid = "V" Then
            optValid.Checked = True

        ElseIf JobFlow(JobNumber).dupeOption.priorities.correctValid = "U" Then
            optUnCorrectable.Checked = True

        End If

        If JobFlow(JobNumber).dupeOption.priorities.frenchEnglish = "E" Then

            optEnglish.Checked = True

        ElseIf JobFlow(JobNumber).dupeOption.priorities.frenchEnglish = "F" Then

            optFrench.Checked = True

        ElseIf JobFlow(JobNumber).dupeOption.priorities.frenchEnglish = "NONE" Then

            optNone.Checked = True


        End If


        ' The match is case-insensitive because CmdOK_Click saves the field upper-cased. With no
        ' match, the combo stays on the placeholder.
        If JobFlow(JobNumber).dupeOption.priorities.SequentialField <> "" Then
            For i As Integer = 0 To cmbColumnNames.Items.Count - 1
                If JobFlow(JobNumber).dupeOption.priorities.SequentialField = UCase(cmbColumnNames.Items(i).ToString) Then
                    cmbColumnNames.Text = cmbColumnNames.Items(i).ToString
                    Exit For
                End If
            Next
        End If

        If JobFlow(JobNumber).dupeOption.priorities.SequentialAsceDesc = "A" Then
            optAscending.Checked = True
            optDescending.Checked = False

        ElseIf JobFlow(JobNumber).dupeOption.priorities.SequentialAsceDesc = "D" Then


            optAscending.Checked = False
            optDescending.Checked = True


        End If


        ' Any value other than Binary falls back to Text.
        If JobFlow(JobNumber).dupeOption.priorities.SequenceTypeOfCompare = CompareMethod.Binary Then

            optBinary.Checked = True

        ElseIf JobFlow(JobNumber).dupeOption.priorities.SequenceTypeOfCompare = CompareMethod.Text Then


            optText.Checked = True

        Else
            optText.Checked = True
        End If

        PopulatePriorityList()

        MoveFrames()

    End Sub

    ''' <summary>
    ''' Stacks the detail frames at the captured FrameLanguage position and hides them.
    ''' LstPriorityOptions_SelectedIndexChanged then reveals one at (324, 10).
    ''' </summary>
    Private Sub MoveFrames()

        FrameCorrect.Top = bottomTop
        FrameCorrect.Left = bottomLeft
        FrameCorrect.Visible = False

        FrameFieldLength.Top = bottomTop
        FrameFieldLength.Left = bottomLeft
        FrameFieldLength.Visible = False

        FrameFilesMerged.Top = bottomTop
        FrameFilesMerged.Left = bottomLeft
        FrameFieldLength.Visible = False

        FrameFilesMerged.Top = bottomTop
        FrameFilesMerged.Left = bottomLeft
        FrameFilesMerged.Visible = False

        FrameLanguage.Top = bottomTop
        FrameLanguage.Left = bottomLeft
        FrameLanguage.Visible = False

        frameSequentialOrder.Top = bottomTop
        frameSequentialOrder.Left = bottomLeft
        frameSequentialOrder.Visible = False

    End Sub

    ''' <summary>
    ''' Maps a displayed file name back to a position. Blank or unmatched text gives 0. The first
    ''' job input file's name gives 1 before the merged list is searched. Otherwise the result is
    ''' the one-based position in ImpFile.mergedFiles.
    ''' </summary>
    Private Function GetMergePosition(ByVal text As String) As Integer

        If String.IsNullOrWhiteSpace(text) Then Return 0

        ' The first input file is checked before the merged list. For example, if its stripped
        ' name is "in.csv", that text returns 1 even when a merged entry has the same name.
        If text = StripPathName(JobFlow(JobNumber).jfi(FILES.INPUT_FILE).InputFile) Then Return 1

        Dim index As Integer = 0

        For Each file As MergedFileDetails In ImpFile.mergedFiles.getList()
            If text.Equals(StripPathName(file.FileName)) Then
                Return index + 1
            End If
            index += 1
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Swaps the selected item with the one above and moves the selection with it. Items are
    ''' written back as strings, so the list ends up holding strings. With nothing selected, an
    ''' empty list, or the top row selected, nothing changes.
    ''' </summary>
    Private Sub MoveUp(ByRef lst As System.Windows.Forms.ListBox)

        Dim i As Integer
        Dim j As Integer
        Dim tmpCurrent, tmpAbove As String

        If lst.Items.Count = 0 Then
            Exit Sub
        End If

        If lst.SelectedIndex < 0 Then
            Exit Sub
        End If

        If lst.SelectedIndex = 0 Then
            Exit Sub
        End If

        i = lst.SelectedIndex
        j = i - 1
        If j < 0 Then
            j = 0
        End If

        tmpCurrent = lst.Items(i).ToString()
        tmpAbove = lst.Items(j).ToString()
        lst.Items(j) = tmpCurrent
        lst.Items(i) = tmpAbove
        ' Changing SelectedIndex raises SelectedIndexChanged; on lstPriorityOptions this re-shows
        ' the moved option's frame.
        lst.SelectedIndex = j


    End Sub

    ''' <summary>
    ''' Mirrors MoveUp one row lower. For example, with ["A", "B", "C"] and B selected, the list
    ''' becomes ["A", "C", "B"] with index 2 selected. With the bottom row selected, nothing
    ''' changes.
    ''' </summary>
    Private Sub MoveDown(ByRef lst As System.Windows.Forms.ListBox)


        Dim i As Integer, j As Integer
        Dim tmpCurrent, tmpAbove As String

        If lst.Items.Count = 0 Then
            Exit Sub
        End If

        If lst.SelectedIndex < 0 Then
            Exit Sub
        End If


        If lst.SelectedIndex = lst.Items.Count - 1 Then
            Exit Sub
        End If

        i = lst.SelectedIndex
        j = i + 1
        If j < 0 Then
            j = 0
        End If
        If j > lst.Items.Count - 1 Then
            j = lst.Items.Count - 1
        End If

        tmpCurrent = lst.Items(i).ToString()
        tmpAbove = lst.Items(j).ToString()
        lst.Items(j) = tmpCurrent
        lst.Items(i) = tmpAbove
        lst.SelectedIndex = j


    End Sub

    ''' <summary>
    ''' MoveFrames hides everything first, so at most one frame is visible. The random option has no
    ''' case and leaves all frames hidden.
    ''' </summary>
    Private Sub LstPriorityOptions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPriorityOptions.SelectedIndexChanged

        MoveFrames()
        ' The index is -1 while a list is being cleared and refilled, so there is no item to read.
        If lstPriorityOptions.SelectedIndex = -1 Then Exit Sub

        Select Case lstPriorityOptions.SelectedItem.ToString()
            Case DUPE_OPTIONS_FILE_ORDER.ToString()
                FrameFilesMerged.Visible = True
                FrameFilesMerged.Top = 10
                FrameFilesMerged.Left = 324

            Case DUPE_OPTIONS_BY_LENGTH.ToString()
                FrameFieldLength.Top = 10
                FrameFieldLength.Left = 324
                FrameFieldLength.Visible = True

            Case DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString()
                FrameLanguage.Top = 10
                FrameLanguage.Left = 324
                FrameLanguage.Visible = True

            Case DUPE_OPTIONS_CORRECT_OR_VALID.ToString()
                FrameCorrect.Top = 10
                FrameCorrect.Left = 324
                FrameCorrect.Visible = True

            Case DUPE_OPTIONS_SEQUENTIAL.ToString()
                frameSequentialOrder.Top = 10
                frameSequentialOrder.Left = 324
                frameSequentialOrder.Visible = True

        End Select

    End Sub


    ''' <summary>
    ''' Moves one selected item from lstOrg to the end of lstBox by copying all items, clearing
    ''' lstOrg and re-adding all but that index. When several rows are selected, the last one wins
    ''' because idxStr is overwritten. For example, ["A", "B", "C"] with B selected leaves ["A",
    ''' "C"] and appends "B" to lstBox.
    ''' </summary>
    Private Sub RemoveFromList(ByRef lstOrg As System.Windows.Forms.ListBox, Optional ByRef lstBox As System.Windows.Forms.ListBox = Nothing)

        Dim j, i As Integer
        Dim lstArray() As String
        Dim idxStr As String = ""

        j = lstOrg.Items.Count() - 1

        If j < 0 Then
            Exit Sub
        End If

        ReDim lstArray(j)

        For i = 0 To j
            lstArray(i) = lstOrg.Items(i).ToString()
            If lstOrg.SelectedIndices.Contains(i) Then

                ' The random entry is checked before any change, so a refused removal leaves both
                ' lists intact.
                If lstOrg.Items(i).ToString() = DUPE_OPTIONS_RANDOM_DUPE.ToString() Then
                    Dim msg As String = "Cannot remove random priority"
                    MsgBox(Lt(msg), MsgBoxStyle.Exclamation, "iAddress™")
                    Exit Sub
                End If
                ' The index is kept as text; "" means no selection, and CDbl converts it back
                ' below.
                idxStr = i

            End If

        Next i

        ' With no selected row, neither list changes.
        If idxStr = "" Then

        Else

            lstOrg.Items.Clear()
            For i = 0 To j
                If i <> CDbl(idxStr) Then
                    lstOrg.Items.Add(lstArray(i))
                Else

                    If Not lstBox Is Nothing Then
                        lstBox.Items.Add(lstArray(i))
                    End If

                End If

            Next i

            If lstOrg.Items.Count > 0 Then
                lstOrg.SelectedIndex = 0
            End If


        End If

    End Sub

    ''' <summary>
    ''' Same single-item move as RemoveFromList, but in the restore direction and with a language
    ''' guard: a "LANGUAGE" entry, matched case-insensitively, stays removed when the last input
    ''' file has no language field. The random check is not needed in this direction.
    ''' </summary>
    Private Sub RestoreUnit(ByRef lst As System.Windows.Forms.ListBox, Optional ByRef lstBox As System.Windows.Forms.ListBox = Nothing)

        Dim j, i As Integer
        Dim lstArray() As String
        Dim idxStr As String = ""

        j = lst.Items.Count() - 1
        If j < 0 Then
            Exit Sub
        End If

        ReDim lstArray(j)
        For i = 0 To j
            lstArray(i) = lst.Items(i).ToString()
            If lst.SelectedIndices.Contains(i) Then

                If UCase(lstArray(i)) = "LANGUAGE" Then
                    If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).LanguageField = "" Then
                        Dim msg As String = "There is no language field in this database"
                        MsgBox(Lt(msg), MsgBoxStyle.Exclamation, "iAddress™")
                        Exit Sub
                    End If
                End If

                idxStr = i

            End If

        Next i

        If idxStr = "" Then

        Else

            lst.Items.Clear()
            For i = 0 To j
                If i <> CDbl(idxStr) Then
                    lst.Items.Add(lstArray(i))
                Else
                    If lstBox IsNot Nothing Then lstBox.Items.Add(lstArray(i))
                End If

            Next i

            If lst.Items.Count > 0 Then
                lst.SelectedIndex = 0
            End If


        End If


    End Sub

    ''' <summary>
    ''' Dispatches on the list's Name. For lengths, missing standard fields are appended after the
    ''' current order. File order is rebuilt from saved data. Priorities reset to the default order.
    ''' In each case the matching removed list is emptied.
    ''' </summary>
    Private Sub RestoreValues(ByRef whichBox As String)

        Select Case whichBox
            Case lstFieldLength.Name
                If Not StringInObjectListBox(lstFieldLength, "ADD") Then lstFieldLength.Items.Add("ADD")
                If Not StringInObjectListBox(lstFieldLength, "ADD2") Then lstFieldLength.Items.Add("ADD2")
                If Not StringInObjectListBox(lstFieldLength, "CITY") Then lstFieldLength.Items.Add("CITY")
                If Not StringInObjectListBox(lstFieldLength, "PROV") Then lstFieldLength.Items.Add("PROV")
                If Not StringInObjectListBox(lstFieldLength, "PC") Then lstFieldLength.Items.Add("PC")

                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).fNameColumn <> "" Then
                    If Not StringInObjectListBox(lstFieldLength, "FNAM") Then lstFieldLength.Items.Add("FNAM")
                End If

                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).lNameColumn <> "" Then
                    If Not StringInObjectListBox(lstFieldLength, "LNAM") Then lstFieldLength.Items.Add("LNAM")
                End If

                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).name1Column <> "" Then
                    If Not StringInObjectListBox(lstFieldLength, "NAME1") Then lstFieldLength.Items.Add("NAME1")
                End If

                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).name2Column <> "" Then
                    If Not StringInObjectListBox(lstFieldLength, "NAME2") Then lstFieldLength.Items.Add("NAME2")
                End If

                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).NumFiles - 1).name3Column <> "" Then
                    If Not StringInObjectListBox(lstFieldLength, "NAME3") Then lstFieldLength.Items.Add("NAME3")
                End If

                lstFieldLengthRemoved.Items.Clear()

            Case lstFilesMerged.Name
                PopulateFilesMergeList()
                lstFilesMergedRemoved.Items.Clear()
            Case lstPriorityOptions.Name
                DefaultPopulatePriorityList()

                lstPriorityOptionsRemoved.Items.Clear()

                'Add LANGUAGE back in after restore
                If Not StringInObjectListBox(lstPriorityOptions, "LANGUAGE") And _
                    Not StringInObjectListBox(lstPriorityOptionsRemoved, "LANGUAGE") Then
                    lstPriorityOptionsRemoved.Items.Add("Language")
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Runs after Load, once the form is first displayed, and passes the whole form to
    ''' UpdateCaptions.
    ''' </summary>
    Private Sub FormDupesPriority_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub

End Class
