' Lets the user pick which fields of ImpFile.Rstemp go into an export, either the extra fields or
' the control fields. DoNormalSelect or DoControlSelect fills the checked list, preselects the
' saved or default fields and shows the form modally; after Done they store and return a list such
' as "[CITY], [ZIP]". Each check change passes through LstFields_ItemCheck into FieldNames, which
' keeps fields in the order they were checked, and UpdateDisplay rebuilds txtDisplay from that
' array. settingFields mutes the handler during programmatic checks, and editExports carries
' bracketed text in from a template or into SetFieldsSelected. Option Compare Text makes the = and
' <> string tests in this class case-insensitive.
Option Compare Text

Friend Class FormExportExtraFields2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selected field names in the order they were checked, packed at the front, with blank or
    ''' Nothing slots after them. Each method that fills the list redims it to Items.Count, giving
    ''' one slot more than there are items.
    ''' </summary>
    Private FieldNames() As String
    ''' <summary>
    ''' Records which of the two modes, CONTROL or NORMAL, the dialog was last opened in.
    ''' </summary>
    Private controlOrNormal As Short ' locate control fields or extra fields
    ''' <summary>
    ''' Bracketed, comma-separated field text passed between a loaded template, the default builder
    ''' and SetFieldsSelected. It is cleared whenever the form closes.
    ''' </summary>
    Public editExports As String
    Private Const CONTROL As Short = 0
    Private Const NORMAL As Short = 1
    ''' <summary>
    ''' While True, LstFields_ItemCheck ignores check changes so that code can check items and call
    ''' AddToArray itself without adding each name twice.
    ''' </summary>
    Private settingFields As Boolean = False
    ''' <summary>
    ''' Stays True unless CmdDone_Click clears it, so closing with Cancel or the window's close box
    ''' makes the callers return an empty string.
    ''' </summary>
    Private cancel As Boolean = True
    '********************************************************************************************
    'Description:  Template functions
    '
    'Parameters: TemplateName -- name of default template
    '********************************************************************************************

    '********************************************************************************************
    'Description:  To select normal fields, they are filtered first but all of them are
    '              in history. This will pop up a window with all possible normal fields selection.
    'Parameters: normal fields string
    '
    'Returns: string of selected normal fields
    '********************************************************************************************
    Public Function DoNormalSelect(ByRef parent As Form, normalFields As String) As String
        Dim NextField As Integer
        Dim StrTemp As String

        ' Reset on each call because the same form instance can be shown again after an earlier
        ' Done.
        cancel = True
        SetTemplateList(Template.STR_NEW_TEMPLATE)

        controlOrNormal = NORMAL
        If Not String.IsNullOrWhiteSpace(normalFields) Then
            editExports = normalFields
        End If
        'update the listbox with all possible normal fields
        Me.lstFields.Items.Clear()
        With ImpFile.Rstemp
            For NextField = 0 To .Fields.Count - 1
                StrTemp = .Fields(NextField).Name.ToUpper
                lstFields.Items.Add(.Fields(NextField).Name)
            Next NextField
        End With
        ' Sizing to Items.Count gives Count+1 slots, all Nothing; Nothing compares equal to "" in
        ' the blank-slot tests.
        ReDim FieldNames(lstFields.Items.Count)
        ' Loads the stored extra-field list, or the default address/sort fields if nothing is
        ' stored, and checks the matching items.
        SetFieldsSelected(True, True)
        ' The display is rebuilt from the fields SetFieldsSelected has just checked and recorded.
        UpdateDisplay()

        ' Push up the window
        Me.ShowDialog(parent)

        If cancel = True Then
            Return String.Empty
        Else
            ' Stores the result only on Done; the returned text is the same bracketed list the
            ' user saw.
            SetExportExtraFields(Me.txtDisplay.Text)
            Return Me.txtDisplay.Text
        End If
    End Function

    Private Sub SetTemplateList(templateName As String)
        Me.cmbGenericTemplate.Items.Clear()
        Me.cmbGenericTemplate.Items.Add(Template.STR_NEW_TEMPLATE)
        ' The combo holds the new-template entry at index 0, then this form's saved generic
        ' templates.
        For Each templateObj As JSONGenericTemplate In Template.GetGenericTemplateList(Me.Name)
            Me.cmbGenericTemplate.Items.Add(templateObj.TemplateName)
        Next

        ' A name not in the list, including "", falls back to index 0, which the
        ' SelectedIndexChanged handler treats as no template.
        If Me.cmbGenericTemplate.Items.Contains(templateName) Then
            Me.cmbGenericTemplate.SelectedItem = templateName
        Else
            Me.cmbGenericTemplate.SelectedIndex = 0
        End If

    End Sub

    '********************************************************************************************
    'Description:  To select control fields
    '
    'Parameters: none
    '
    'Returns: list of the selected control fields
    '********************************************************************************************
    Public Function DoControlSelect(ByRef parent As Form) As String
        Dim i As Integer

        cancel = True
        SetTemplateList(Template.STR_NEW_TEMPLATE)

        controlOrNormal = CONTROL
        'update the listbox with all control fields
        lstFields.Items.Clear()
        With ImpFile.Rstemp
            For i = 0 To .Fields.Count - 1
                ' Only fields that pass the sort-field test for the current machineable setting
                ' are offered as control fields.
                If (IsFieldiAddressSort(.Fields(i).Name.ToUpper, isMachineable(ImpFile.CASortOptions.sortType))) Then
                    lstFields.Items.Add(.Fields(i).Name)
                End If
            Next i
        End With
        ReDim FieldNames(lstFields.Items.Count)
        ' Loads the stored control-field list or the defaults; SetFieldsSelected also refreshes
        ' txtDisplay when anything was found.
        SetFieldsSelected(False, True)

        Me.ShowDialog(parent)

        If cancel = True Then
            Return String.Empty
        Else
            SetExportControlExtraFields(Me.txtDisplay.Text)
            ' Cleared so that text from this dialog does not carry into the next selection.
            editExports = ""
            Return Me.txtDisplay.Text
        End If

    End Function


    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdClearAl_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdClearAl.Click
        Call ClearAllListBox()
    End Sub

    Private Sub ClearAllListBox()
        Dim i As Integer
        ' ItemCheck fires for each item whose state changes, removing it from FieldNames and
        ' refreshing the display.
        For i = 0 To Me.lstFields.Items.Count - 1
            Me.lstFields.SetItemCheckState(i, CheckState.Unchecked)
        Next
        FieldNames = Nothing
        ' Reallocated afterwards so that the array is all blank even if some entry had no matching
        ' checked item.
        ReDim FieldNames(lstFields.Items.Count)
    End Sub

    Private Sub CmbGenericTemplate_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbGenericTemplate.SelectedIndexChanged
        Dim thisTemplate As Template
        ' Also skips the blank text the combo can report while SetTemplateList clears and refills
        ' it, so rebuilding the list never loads a template.
        If Me.cmbGenericTemplate.Text <> Template.STR_NEW_TEMPLATE AndAlso Not String.IsNullOrWhiteSpace(Me.cmbGenericTemplate.Text) Then
            thisTemplate = New Template
            ' If the name does not resolve to a saved template, the combo is reset to the
            ' new-template entry.
            If thisTemplate.SetTemplateByTemplateName(Me.cmbGenericTemplate.Text, Me.Name, Template.TemplateType.Generic) = False Then
                SetTemplateList(String.Empty)
                Exit Sub
            End If

            thisTemplate.SetGenericTemplateToForm(Me)
            ' The text in txtDisplay after the template is applied is taken as the selection. It
            ' must be captured before ClearAllListBox, because each uncheck rebuilds txtDisplay
            ' from the shrinking FieldNames.
            editExports = Me.txtDisplay.Text
            Call ClearAllListBox()
            ' loadSaved False makes SetFieldsSelected check items from editExports instead of from
            ' stored settings.
            SetFieldsSelected(True, False)

        End If
    End Sub

    Private Sub CmdDeleteTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteTemplate.Click
        Dim thisTemplate As Template = New Template
        ' Nothing is deleted unless the combo text resolves to a saved template of this form.
        If thisTemplate.SetTemplateByTemplateName(Me.cmbGenericTemplate.Text, Me.Name, Template.TemplateType.Generic) = True Then
            thisTemplate.DeleteTemplateOnServer()
            SetTemplateList("") 'revert back to "New" since we deleted this template
        End If
    End Sub

    Private Sub CmdSaveTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTemplate.Click
        Dim templateName As String

        Me.Cursor = Cursors.WaitCursor

        'This is a generic template
        templateName = Template.SaveGenericTemplate(Me.cmbGenericTemplate.Text, Me, Template.TemplateType.Generic)
        'Set my select to the current template
        If Not String.IsNullOrWhiteSpace(templateName) Then
            ' Reselecting the saved name fires SelectedIndexChanged, which reloads the template
            ' into the list.
            SetTemplateList(templateName)
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CmdDone_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDone.Click
        ' An empty selection needs confirmation; answering No leaves the dialog open with cancel
        ' still True.
        If Me.txtDisplay.Text = "" Then
            If modIAddressMessage.MsgBox(Lt("You have not selected any fields to export. Are you sure you want to do this"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™") = MsgBoxResult.No Then
                editExports = ""
                Exit Sub
            End If
        End If

        ' Must be set before Close, since the caller checks it right after ShowDialog returns.
        cancel = False
        Close()
    End Sub


    '********************************************************************************************
    'Description:  display of selected fields
    '
    'Parameters: none
    '********************************************************************************************
    Private Sub UpdateDisplay()
        Dim i As Integer

        Me.txtDisplay.Text = ""
        With Me.lstFields
            For i = 0 To .Items.Count - 1
                ' Only the first Items.Count slots are read; in ordinary use the extra last slot
                ' is left blank.
                If FieldNames(i) <> "" Then
                    If txtDisplay.Text = "" Then
                        txtDisplay.Text = "[" & FieldNames(i) & "]"
                    Else
                        txtDisplay.Text = txtDisplay.Text & ", " & "[" & FieldNames(i) & "]"
                    End If
                End If
            Next i
        End With
    End Sub
    Private Sub FormExportExtraFields2_FormClosed(eventSender As Object, eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
        editExports = ""
    End Sub

    '********************************************************************************************
    'Description:  check or uncheck fields on the listbox
    '
    'Parameters: none
    '********************************************************************************************
    Private Sub LstFields_ItemCheck(eventSender As Object, eventArgs As ItemCheckEventArgs) Handles lstFields.ItemCheck
        Dim index As Integer
        Dim displayMode As Boolean

        If settingFields = True Then
            Exit Sub
        End If

        With Me.lstFields
            For index = 0 To .Items.Count - 1
                ' The loop only looks for the clicked name anywhere in the filled slots; index is
                ' not the item's list position.
                If FieldNames(index) = .Items(eventArgs.Index).ToString Then
                    RemoveFromArray(.Items(eventArgs.Index).ToString)
                    displayMode = True
                    Exit For
                End If
            Next index
            If displayMode = True Then
                Call UpdateDisplay()
                Exit Sub
            End If
            AddToArray(.Items(eventArgs.Index).ToString)
            UpdateDisplay()
        End With
    End Sub


    '********************************************************************************************
    'Description:  remove a selected field from the selected fields array
    '
    'Parameters: name of the fields
    '********************************************************************************************
    Private Sub RemoveFromArray(ByRef fieldName As String)
        Dim i As Integer
        Dim Change() As String
        Dim count As Integer
        Dim index As Integer

        ReDim Change(Me.lstFields.Items.Count)
        count = 0
        For i = 0 To Me.lstFields.Items.Count - 1
            If FieldNames(i) = fieldName Then
                FieldNames(i) = ""
            End If
        Next i

        ' Runs through index Count inclusive to cover the extra slot; Change has the same size, so
        ' count cannot overrun it.
        For i = 0 To Me.lstFields.Items.Count
            If FieldNames(i) <> "" Then
                Change(count) = FieldNames(i)
                count = count + 1
            End If
        Next i
        ReDim FieldNames(Me.lstFields.Items.Count)
        For index = 0 To Me.lstFields.Items.Count - 1
            FieldNames(index) = Change(index)
        Next

    End Sub


    '********************************************************************************************
    'Description:  Add a selected field in the name array of selected fields
    '
    'Parameters: name of the fields
    '********************************************************************************************
    Private Sub AddToArray(ByRef fieldName As String)
        Dim i As Integer
        For i = 0 To Me.lstFields.Items.Count - 1
            If FieldNames(i) = "" Then
                FieldNames(i) = fieldName
                Exit For
            End If
        Next
    End Sub


    '********************************************************************************************
    'Description:  Set all checks in the listbox based on selected fields in in GS
    '
    'Parameters: none
    '********************************************************************************************
    Private Sub SetFieldsSelected(export As Boolean, ByRef loadSaved As Boolean)
        Dim strExprt As String
        Dim Words() As String
        Dim iLook As Integer
        Dim index As Integer

        strExprt = ""

        If loadSaved Then
            If export Then
                strExprt = GetExportExtraFields()
            Else
                strExprt = GetExportControlFields()
            End If

            ' An empty stored list falls back to the default address and sort fields.
            ' GetDefaultSelected also overwrites editExports.
            If "" = strExprt Then
                strExprt = GetDefaultSelected()
            End If
        Else
            strExprt = Me.editExports
        End If
        strExprt = Replace(strExprt, "]", "")
        strExprt = Replace(strExprt, "[", "")
        ' With nothing to apply, the checks and txtDisplay are left as they were.
        If strExprt <> "" Then
            settingFields = True
            Words = strExprt.Split(","c)
            Me.lstFields.ClearSelected()
            For index = 0 To Words.Length - 1
                iLook = Me.lstFields.Items.IndexOf(Words(index).Trim)
                If iLook <> -1 Then
                    Me.lstFields.SetItemChecked(iLook, True)
                    AddToArray(Words(index).Trim) ' Add field to the list of selected fields
                End If
            Next
            settingFields = False
            UpdateDisplay()
        End If

    End Sub


    '********************************************************************************************
    'Description:  set all checks in the listbox for the default fields
    '
    'Parameters: none
    '********************************************************************************************
    Private Sub SetDefaultSelected()
        Dim StrTemp As String
        Dim i As Integer

        editExports = ""
        settingFields = True

        With Me.lstFields
            .ClearSelected()
            For i = 0 To .Items.Count - 1
                StrTemp = .Items(i).ToString.ToUpper
                If (IsFieldAddress(StrTemp) Or IsFieldiAddressSortCan(StrTemp, isMachineable(ImpFile.CASortOptions.sortType)) Or IsFieldiAddressSortUS(StrTemp)) Then
                    .SetItemCheckState(i, CheckState.Checked)
                    If editExports <> "" Then editExports = editExports & ", "
                    editExports = editExports & "[" & .Items(i).ToString & "]"
                End If
            Next i

        End With

        settingFields = False
    End Sub


    '********************************************************************************************
    'Description:  to get a string of selected fields from the checked list
    '
    'Parameters: none
    '
    'Returns: string of selected fields
    '********************************************************************************************
    Private Function GetDefaultSelected() As String
        Dim StrTemp As String
        Dim i As Integer

        editExports = ""

        With Me.lstFields
            For i = 0 To .Items.Count - 1
                StrTemp = .Items(i).ToString.ToUpper
                If (IsFieldAddress(StrTemp) Or IsFieldiAddressSortCan(StrTemp, isMachineable(ImpFile.CASortOptions.sortType)) Or IsFieldiAddressSortUS(StrTemp)) Then
                    If editExports <> "" Then editExports = editExports & ", "
                    editExports = editExports & "[" & .Items(i).ToString & "]"
                End If
            Next i
        End With

        settingFields = False

        Return editExports

    End Function


    Private Sub FormExportExtraFields2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Applies the translated captions to the form's controls each time it loads.
        UpdateCaptions(Me)
    End Sub

    Private Sub cmdSelectAll_Click(sender As Object, e As EventArgs) Handles cmdSelectAll.Click
        Dim i As Integer
        For i = 0 To Me.lstFields.Items.Count - 1
            ' With settingFields False, each item whose state changes goes through
            ' LstFields_ItemCheck, so it is appended to FieldNames in list order and the display
            ' is rebuilt.
            Me.lstFields.SetItemCheckState(i, CheckState.Checked)
        Next
    End Sub
End Class
