' Handles the events and setup of a form that lays out fixed-width text labels from the rows of
' the shared table dt. Twenty-seven left and nine right combo boxes choose which column prints in
' each slot, text boxes set the label geometry, and nearly every change calls
' DisplayLabelCheckField to redraw the preview for the current row. LaunchDOSLabels must run
' first: it builds the record set, fills every combo with dt's column names, places default
' fields, scales the scroll bar and then shows the form modally. CurrentPosition and dtCurrentRow
' are kept in step by the scroll bar and the single-step buttons. Templates are saved and loaded
' as name/value fields under the form name DosLabelTemplate.
Option Compare Text
Option Strict On
Option Explicit On

Partial Friend Class FormDOSLabels2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Key used both when saving a template and when loading one, so the stored name and the read
    ''' name cannot drift apart.
    ''' </summary>
    Private Const DOS_LABEL_WIDTH As String = "LabelWidth"
    ''' <summary>
    ''' Option key read by GetOptionCheck in LaunchDOSLabels to restore the include-uncoded box once
    ''' the program has reached the sorted state.
    ''' </summary>
    Private Const DOS_LABEL_INCLUDE_UNCODED As String = "IncludeUncoded"

	''' <summary>
	''' Ten label lines, indexes 0 to 9; InsertLine writes into one of these by index.
	''' </summary>
	Private ReadOnly LabelBuff(9) As String
	''' <summary>
	''' Six entries, indexes 0 to 5, matching the six SetSortOrder slots filled in LaunchDOSLabels.
	''' </summary>
	Private ReadOnly SortOrder(5) As String
    ''' <summary>
    ''' Shared by both print buttons, which set PrintStart and/or PrintEnd on it before calling
    ''' PrintCommon.
    ''' </summary>
    Private printOptions As New DosPrintOptions

    ''' <summary>
    ''' True only while LaunchDOSLabels fills the form, so the template combo's change handler does
    ''' not overwrite the default fields being placed.
    ''' </summary>
    Dim initialLoad As Boolean = False

    Public Sub New()

        MyBase.New()
    'This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Must follow InitializeComponent, because the designer controls exist only after it; indexes
    ' 0 to 3 match the template keys Label1Start to Label4Start.
    ReDim txtLabelPos(3)
    txtLabelPos(0) = _txtLabelPos_0
    txtLabelPos(1) = _txtLabelPos_1
    txtLabelPos(2) = _txtLabelPos_2
    txtLabelPos(3) = _txtLabelPos_3

    End Sub
    'Dos Label Routine
    Private Function AutoSel(ByRef cmb As ComboBox, searchText As String) As Boolean
        ' Searches forward from the item after the current selection for the first item starting
        ' with the search text. It compares upper-cased strings. Example: items "", "ADD", "ADD2",
        ' "CITY" with index 0 selected and text "": typing "c" finds "CITY" at index 3 and returns
        ' True. A second key at index 3 finds no later item, so it returns False. With nothing
        ' selected, cpos is -1 and the search starts at item 0.
        Dim cpos, i As Integer
        cpos = cmb.SelectedIndex
        ' When the selection is already the last item, no later item can match, so the keystroke
        ' is left to the combo's normal typing.
        If cmb.Items.Count <= cpos + 1 Then
            'Nothing left in list, do not match
            AutoSel = False
        Else
            'Have we just typed a character, or are we searching in midstream
            If cmb.Items.Contains(cmb.Text) Then
                'Searching in midstream
                searchText = searchText.ToUpper
            Else
                'Just typed character
                searchText = cmb.Text.ToUpper & searchText.ToUpper
            End If
            'Test to see if there is a match on text from cpos+1
            For i = cpos + 1 To cmb.Items.Count - 1
                'if a match then select it and return true
                If cmb.Items(i).ToString.ToUpper.StartsWith(searchText) Then
                    ' Selecting the item replaces the combo text, and the caller marks the key
                    ' handled so the typed character is not added on top.
                    cmb.SelectedIndex = i
                    AutoSel = True
                    Exit Function
                End If
            Next i
            'No match found, return false.
            AutoSel = False
        End If
    End Function

    Private Sub ChkIgnoreBlankLines_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkIgnoreBlankLines.CheckStateChanged
        DisplayLabelCheckField()
	End Sub
    ''' <summary>
    ''' One handler serves all 27 left combos, so any slot edit redraws the preview.
    ''' </summary>
    Private Sub CmbLeft_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles _cmbLeft_26.TextChanged, _cmbLeft_25.TextChanged, _cmbLeft_24.TextChanged, _cmbLeft_23.TextChanged, _cmbLeft_22.TextChanged, _cmbLeft_21.TextChanged, _cmbLeft_20.TextChanged, _cmbLeft_19.TextChanged, _cmbLeft_18.TextChanged, _cmbLeft_17.TextChanged, _cmbLeft_16.TextChanged, _cmbLeft_15.TextChanged, _cmbLeft_14.TextChanged, _cmbLeft_13.TextChanged, _cmbLeft_12.TextChanged, _cmbLeft_11.TextChanged, _cmbLeft_10.TextChanged, _cmbLeft_9.TextChanged, _cmbLeft_8.TextChanged, _cmbLeft_7.TextChanged, _cmbLeft_6.TextChanged, _cmbLeft_5.TextChanged, _cmbLeft_4.TextChanged, _cmbLeft_3.TextChanged, _cmbLeft_2.TextChanged, _cmbLeft_1.TextChanged, _cmbLeft_0.TextChanged
        DisplayLabelCheckField()
    End Sub
    ''' <summary>
    ''' A matched keystroke is consumed; an unmatched one falls through to ordinary text entry,
    ''' which the Leave handler later checks against dt's columns.
    ''' </summary>
    Private Sub CmbLeft_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _cmbLeft_26.KeyPress, _cmbLeft_25.KeyPress, _cmbLeft_24.KeyPress, _cmbLeft_23.KeyPress, _cmbLeft_22.KeyPress, _cmbLeft_21.KeyPress, _cmbLeft_20.KeyPress, _cmbLeft_19.KeyPress, _cmbLeft_18.KeyPress, _cmbLeft_17.KeyPress, _cmbLeft_16.KeyPress, _cmbLeft_15.KeyPress, _cmbLeft_14.KeyPress, _cmbLeft_13.KeyPress, _cmbLeft_12.KeyPress, _cmbLeft_11.KeyPress, _cmbLeft_10.KeyPress, _cmbLeft_9.KeyPress, _cmbLeft_8.KeyPress, _cmbLeft_7.KeyPress, _cmbLeft_6.KeyPress, _cmbLeft_5.KeyPress, _cmbLeft_4.KeyPress, _cmbLeft_3.KeyPress, _cmbLeft_2.KeyPress, _cmbLeft_1.KeyPress, _cmbLeft_0.KeyPress
        Dim cmb = CType(eventSender, ComboBox)
        If AutoSel(cmb, CStr(eventArgs.KeyChar)) Then eventArgs.Handled = True
    End Sub
    Private Sub CmbRight_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _cmbRight_8.KeyPress, _cmbRight_7.KeyPress, _cmbRight_6.KeyPress, _cmbRight_5.KeyPress, _cmbRight_4.KeyPress, _cmbRight_3.KeyPress, _cmbRight_2.KeyPress, _cmbRight_1.KeyPress, _cmbRight_0.KeyPress
        Dim cmb = CType(eventSender, ComboBox)
        If AutoSel(cmb, CStr(eventArgs.KeyChar)) Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the record set and puts both the position counter and the scroll bar back on the
    ''' first record.
    ''' </summary>
    Private Sub ShowChanges()
        DOSLablesSetRecordSet()
        CurrentPosition = 0
        DBPos.Value = 0
        DOSLablesSetRecordSet()
    End Sub

    Private Sub ChkDoubleSpace_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkDoubleSpace.CheckStateChanged
        DisplayLabelCheckField()
	End Sub

    Private Sub ChkIncludeUncoded_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkIncludeUncoded.CheckStateChanged
        ' A False result means the current filter leaves no rows. The box is forced back to
        ' checked, which includes uncoded records, and the set is rebuilt with that setting.
        If Not DOSLablesSetRecordSet() Then
            Dim msg As String = "No records remain."
            MsgBox(Lt(msg), MsgBoxStyle.Exclamation, GetFormMainMenu.Text)
            chkIncludeUncoded.CheckState = System.Windows.Forms.CheckState.Checked
            DOSLablesSetRecordSet()
        End If

        ' The record set may have changed size, so navigation starts again from the first record.
        DBPos.Value = 0
        DisplayLabelCheckField()
    End Sub

    Private Sub CmbLeft_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles _cmbLeft_26.SelectedIndexChanged, _cmbLeft_25.SelectedIndexChanged, _cmbLeft_24.SelectedIndexChanged, _cmbLeft_23.SelectedIndexChanged, _cmbLeft_22.SelectedIndexChanged, _cmbLeft_21.SelectedIndexChanged, _cmbLeft_20.SelectedIndexChanged, _cmbLeft_19.SelectedIndexChanged, _cmbLeft_18.SelectedIndexChanged, _cmbLeft_17.SelectedIndexChanged, _cmbLeft_16.SelectedIndexChanged, _cmbLeft_15.SelectedIndexChanged, _cmbLeft_14.SelectedIndexChanged, _cmbLeft_13.SelectedIndexChanged, _cmbLeft_12.SelectedIndexChanged, _cmbLeft_11.SelectedIndexChanged, _cmbLeft_10.SelectedIndexChanged, _cmbLeft_9.SelectedIndexChanged, _cmbLeft_8.SelectedIndexChanged, _cmbLeft_7.SelectedIndexChanged, _cmbLeft_6.SelectedIndexChanged, _cmbLeft_5.SelectedIndexChanged, _cmbLeft_4.SelectedIndexChanged, _cmbLeft_3.SelectedIndexChanged, _cmbLeft_2.SelectedIndexChanged, _cmbLeft_1.SelectedIndexChanged, _cmbLeft_0.SelectedIndexChanged
        DisplayLabelCheckField()
    End Sub
    Private Sub CmbLeft_Leave(eventSender As Object, eventArgs As EventArgs) Handles _cmbLeft_26.Leave, _cmbLeft_25.Leave, _cmbLeft_24.Leave, _cmbLeft_23.Leave, _cmbLeft_22.Leave, _cmbLeft_21.Leave, _cmbLeft_20.Leave, _cmbLeft_19.Leave, _cmbLeft_18.Leave, _cmbLeft_17.Leave, _cmbLeft_16.Leave, _cmbLeft_15.Leave, _cmbLeft_14.Leave, _cmbLeft_13.Leave, _cmbLeft_12.Leave, _cmbLeft_11.Leave, _cmbLeft_10.Leave, _cmbLeft_9.Leave, _cmbLeft_8.Leave, _cmbLeft_7.Leave, _cmbLeft_6.Leave, _cmbLeft_5.Leave, _cmbLeft_4.Leave, _cmbLeft_3.Leave, _cmbLeft_2.Leave, _cmbLeft_1.Leave, _cmbLeft_0.Leave
        ' Validates a free-typed left slot when focus leaves it. Surrounding spaces are trimmed
        ' first.
        Dim cmb As ComboBox = CType(eventSender, ComboBox)
        cmb.Text = cmb.Text.Trim

        ' Blank is accepted as an unused slot. Any other text must be a column name in dt, or it
        ' is cleared and focus is returned so the user must correct it.
        If Not String.IsNullOrWhiteSpace(cmb.Text) AndAlso (dt.Columns.Contains(cmb.Text) = False) Then
            MsgBox(cmb.Text & Lt(" is not a valid field."), MsgBoxStyle.OkOnly, "iAddress™")
            cmb.Text = String.Empty
            cmb.Focus()
        End If

        DisplayLabelCheckField()
    End Sub

    Private Sub CmbRight_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles _cmbRight_8.SelectedIndexChanged, _cmbRight_7.SelectedIndexChanged, _cmbRight_6.SelectedIndexChanged, _cmbRight_5.SelectedIndexChanged, _cmbRight_4.SelectedIndexChanged, _cmbRight_3.SelectedIndexChanged, _cmbRight_2.SelectedIndexChanged, _cmbRight_1.SelectedIndexChanged, _cmbRight_0.SelectedIndexChanged
        DisplayLabelCheckField()
    End Sub
    Private Sub CmbRight_Leave(eventSender As Object, eventArgs As EventArgs) Handles _cmbRight_8.Leave, _cmbRight_7.Leave, _cmbRight_6.Leave, _cmbRight_5.Leave, _cmbRight_4.Leave, _cmbRight_3.Leave, _cmbRight_2.Leave, _cmbRight_1.Leave, _cmbRight_0.Leave

        ' Applies the same trim-and-validate rule as the left slots: blank or a column of dt,
        ' nothing else.
        Dim cmb As ComboBox = CType(eventSender, ComboBox)
        cmb.Text = cmb.Text.Trim

        If Not String.IsNullOrWhiteSpace(cmb.Text) AndAlso (dt.Columns.Contains(cmb.Text) = False) Then
            MsgBox(cmb.Text & Lt(" is not a valid field."), MsgBoxStyle.OkOnly, "iAddress™")
            cmb.Text = String.Empty
            cmb.Focus()
        End If

        DisplayLabelCheckField()
    End Sub

    Private Sub CmbTemplates_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbTemplates.SelectedIndexChanged

        ' LaunchDOSLabels sets the template list while this flag is on; without the guard that
        ' selection would load defaults or a template over the fields just placed.
        If initialLoad = True Then Exit Sub

        DBPos.Value = 0

        ' Option Compare Text makes this comparison case-insensitive, so any casing of the
        ' new-template placeholder selects the defaults.
        If cmbTemplates.Text = Template.STR_NEW_TEMPLATE Then
            DefaultFields()
        Else
            LoadDOSTemplate(cmbTemplates.Text)
        End If
    End Sub

    ''' <summary>
    ''' Copies a stored template's fields into the controls. Each key is optional, and a missing key
    ''' leaves the control's current value in place. If no template of that name is found, nothing
    ''' changes.
    ''' </summary>
    Private Sub LoadDOSTemplate(ByVal templateName As String)

        Dim dosTemplate As New Template
        If dosTemplate.SetTemplateByTemplateName(templateName, "DosLabelTemplate", Template.TemplateType.Generic) Then
            Dim jsonGenTemplate As JSONGenericTemplate = dosTemplate.jsonGenericTemplate
            With jsonGenTemplate
                ' Numeric settings pass through GetAnyInteger before reaching their setters; the
                ' other text boxes take the stored text as is.
                If .Fields.ContainsKey("linesPerInch") Then SetLinesPerInch(GetAnyInteger(.Fields("linesPerInch")))
                If .Fields.ContainsKey("charPerInch") Then SetCharsPerInch(GetAnyInteger(.Fields("charPerInch")))
                If .Fields.ContainsKey("LabelAcross") Then txtLabelAcross.Text = .Fields("LabelAcross")
                If .Fields.ContainsKey(DOS_LABEL_WIDTH) Then txtLabelWidth.Text = .Fields(DOS_LABEL_WIDTH)
                If .Fields.ContainsKey("linesPerLabel") Then txtLinesPerLabel.Text = .Fields("linesPerLabel")
                If .Fields.ContainsKey("topMargin") Then txtTopMargin.Text = .Fields("topMargin")
                If .Fields.ContainsKey("Label1Start") Then txtLabelPos(0).Text = .Fields("Label1Start")
                If .Fields.ContainsKey("Label2Start") Then txtLabelPos(1).Text = .Fields("Label2Start")
                If .Fields.ContainsKey("Label3Start") Then txtLabelPos(2).Text = .Fields("Label3Start")
                If .Fields.ContainsKey("Label4Start") Then txtLabelPos(3).Text = .Fields("Label4Start")

                ' Each prefix matches a family of keys written by CmdSave_Click, where the
                ' suffixes "one" to "nine" select the label line.
                SetComboFieldText(dosTemplate, "DosLabelRightFields")
                SetComboFieldText(dosTemplate, "DosLabelLeft1Fields")
                SetComboFieldText(dosTemplate, "DosLabelLeft2Fields")
                SetComboFieldText(dosTemplate, "DosLabelLeft3Fields")

                ' These flags are stored as Yes/No text, the same form BooleanToYesNo writes when
                ' saving.
                If .Fields.ContainsKey("dblSpcProvPc") Then chkDoubleSpace.Checked = YesNoToBoolean(.Fields("dblSpcProvPc"))
                If .Fields.ContainsKey("includeUncoded") Then chkIncludeUncoded.Checked = YesNoToBoolean(.Fields("includeUncoded"))
                If .Fields.ContainsKey("ignoreBlankLines") Then chkIgnoreBlankLines.Checked = YesNoToBoolean(.Fields("ignoreBlankLines"))

                ' Refreshes the preview once after all fields are set.
                DisplayLabelCheckField()
            End With
        End If

    End Sub

    Private Sub CmdDelete_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDelete.Click

        Dim dosTemplate As New Template, result As MsgBoxResult
        ' Acts only when a template with the shown name exists, so the placeholder entry or an
        ' unknown name does nothing.
        If dosTemplate.SetTemplateByTemplateName(cmbTemplates.Text, "DosLabelTemplate", Template.TemplateType.Generic) Then
            result = MsgBox(Lt("Delete template") & Space(1) & cmbTemplates.Text & Le("?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™")
            If Not result = MsgBoxResult.Yes Then Exit Sub
            dosTemplate.DeleteTemplateOnServer()
            ' After deletion the list is reloaded with the new-template placeholder selected.
            SetTemplateList(Template.STR_NEW_TEMPLATE)
        End If
    End Sub
    Private Sub CmdDefaultFields_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDefaultFields.Click
        DefaultFields()
    End Sub
    Private Sub CmdlClearAll_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdlClearAll.Click
        ClearAll()
    End Sub
    ''' <summary>
    ''' Blanks all 9 right and 27 left slots and returns to the first record.
    ''' </summary>
    Private Sub ClearAll()
        Dim i As Integer
        For i = 0 To 8
            CmbRight(i).Text = ""
        Next i
        For i = 0 To 26
            CmbLeft(i).Text = ""
        Next i
        DBPos.Value = 0
        DisplayLabelCheckField()
    End Sub

    Private Sub CmdLeft_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdLeft.Click
        With Me
            ' Steps back one record without going below row 0. The buttons are shown only when the
            ' scroll bar is scaled, because each scroll step then skips several rows.
            If CurrentPosition - 1 >= 0 Then
                CurrentPosition -= 1
                .dtCurrentRow = CurrentPosition

                Call DisplayLabelCheckField()
            End If

        End With
    End Sub

    Private Sub CmdPrintCurrent_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdPrintCurrent.Click
        ' CheckComboBoxes must pass before printing; on failure nothing prints.
        If CheckComboBoxes() = False Then Exit Sub

        ' Start and end are both set to the shown record number, so exactly one label prints.
        printOptions.PrintStart = GetAnyInteger(lblRecordNumber.Text)
        printOptions.PrintEnd = GetAnyInteger(lblRecordNumber.Text)
        'Manage the Current Position Pointer after print is complete.
        absolutePositionAtPrintTime = dtCurrentRow - 1
        PrintCommon()
    End Sub

    Private Sub CmdRight_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdRight.Click

        With Me
            ' Steps forward one record and stops at the last row, Rows.Count - 1.
            If CurrentPosition + 1 < dt.Rows.Count Then
                CurrentPosition += 1
                .dtCurrentRow = CurrentPosition
                DisplayLabelCheckField()
            End If
        End With

    End Sub

    Private Sub CmdSave_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSave.Click
        Dim charsPerInch As Integer
        Dim linesPerInch As Integer
        Dim localError As String
        Dim genericTemplateFields As JSONGenericTemplate

        ' The name comes from the template combo. A blank name or the new-template placeholder
        ' starts a prompt for a new name.
        Dim templateName As String = cmbTemplates.Text
        ' Repeats until the name is neither blank nor the placeholder. Cancel leaves without
        ' saving.
        Do While String.IsNullOrWhiteSpace(templateName) OrElse templateName = Template.STR_NEW_TEMPLATE
            Using t As New FormInputBox
                If t.InputBox(templateName, Lt("Please Enter a name for the new Template"), Lt("Name Template"), "") = MsgBoxResult.Cancel Then Exit Sub
            End Using

            'Ensure the name is unique
            Dim existingTemplate As New Template
            ' If the chosen name already exists, No clears the name and the loop asks again. Yes
            ' deletes the stored template so the new one replaces it.
            If existingTemplate.SetTemplateByTemplateName(templateName, "DosLabelTemplate", Template.TemplateType.Generic) Then
                Dim result = MsgBox(Lt("Are you sure you want to update this template? "), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™")
                If result = MsgBoxResult.No Then
                    templateName = String.Empty
                Else
                    'Delete the old template
                    existingTemplate.DeleteTemplateOnServer()
                End If
            End If

        Loop

        ' Builds the fields to store. The key names must stay in step with the keys
        ' LoadDOSTemplate and SetComboFieldText read.
        genericTemplateFields = New JSONGenericTemplate
        With genericTemplateFields
            .TemplateName = templateName
            .FormName = "DosLabelTemplate"

            charsPerInch = GetCharsPerInch()
            linesPerInch = GetLinesPerInch()

            ' Settings are stored as text; check boxes become Yes/No.
            .AddToFields("charPerInch", charsPerInch.ToString)
            .AddToFields("linesPerInch", linesPerInch.ToString)
            .AddToFields("topMargin", txtTopMargin.Text)
            .AddToFields(DOS_LABEL_WIDTH, txtLabelWidth.Text)
            .AddToFields("LabelAcross", txtLabelAcross.Text)
            .AddToFields("Label1Start", txtLabelPos(0).Text)
            .AddToFields("Label2Start", txtLabelPos(1).Text)
            .AddToFields("Label3Start", txtLabelPos(2).Text)
            .AddToFields("Label4Start", txtLabelPos(3).Text)
            .AddToFields("linesPerLabel", txtLinesPerLabel.Text)

            .AddToFields("includeUncoded", BooleanToYesNo(chkIncludeUncoded.Checked))
            .AddToFields("dblSpcProvPc", BooleanToYesNo(chkDoubleSpace.Checked))
            .AddToFields("ignoreBlankLines", BooleanToYesNo(chkIgnoreBlankLines.Checked))

            ' Right slots 0 to 8 map in order to the suffixes "one" to "nine".
            .AddToFields("DosLabelRightFieldsone", CmbRight(0).Text)
            .AddToFields("DosLabelRightFieldstwo", CmbRight(1).Text)
            .AddToFields("DosLabelRightFieldsthree", CmbRight(2).Text)
            .AddToFields("DosLabelRightFieldsfour", CmbRight(3).Text)
            .AddToFields("DosLabelRightFieldsfive", CmbRight(4).Text)
            .AddToFields("DosLabelRightFieldssix", CmbRight(5).Text)
            .AddToFields("DosLabelRightFieldsseven", CmbRight(6).Text)
            .AddToFields("DosLabelRightFieldseight", CmbRight(7).Text)
            .AddToFields("DosLabelRightFieldsnine", CmbRight(8).Text)

            .AddToFields("DosLabelLeft1Fieldsone", CmbLeft(0).Text)
            .AddToFields("DosLabelLeft1Fieldstwo", CmbLeft(3).Text)
            .AddToFields("DosLabelLeft1Fieldsthree", CmbLeft(6).Text)
            .AddToFields("DosLabelLeft1Fieldsfour", CmbLeft(9).Text)
            .AddToFields("DosLabelLeft1Fieldsfive", CmbLeft(12).Text)
            .AddToFields("DosLabelLeft1Fieldssix", CmbLeft(15).Text)
            .AddToFields("DosLabelLeft1Fieldsseven", CmbLeft(18).Text)
            .AddToFields("DosLabelLeft1Fieldseight", CmbLeft(21).Text)
            .AddToFields("DosLabelLeft1Fieldsnine", CmbLeft(24).Text)

            .AddToFields("DosLabelLeft2Fieldsone", CmbLeft(1).Text)
            .AddToFields("DosLabelLeft2Fieldstwo", CmbLeft(4).Text)
            .AddToFields("DosLabelLeft2Fieldsthree", CmbLeft(7).Text)
            .AddToFields("DosLabelLeft2Fieldsfour", CmbLeft(10).Text)
            .AddToFields("DosLabelLeft2Fieldsfive", CmbLeft(13).Text)
            .AddToFields("DosLabelLeft2Fieldssix", CmbLeft(16).Text)
            .AddToFields("DosLabelLeft2Fieldsseven", CmbLeft(19).Text)
            .AddToFields("DosLabelLeft2Fieldseight", CmbLeft(22).Text)
            .AddToFields("DosLabelLeft2Fieldsnine", CmbLeft(25).Text)

            .AddToFields("DosLabelLeft3Fieldsone", CmbLeft(2).Text)
            .AddToFields("DosLabelLeft3Fieldstwo", CmbLeft(5).Text)
            .AddToFields("DosLabelLeft3Fieldsthree", CmbLeft(8).Text)
            .AddToFields("DosLabelLeft3Fieldsfour", CmbLeft(11).Text)
            .AddToFields("DosLabelLeft3Fieldsfive", CmbLeft(14).Text)
            .AddToFields("DosLabelLeft3Fieldssix", CmbLeft(17).Text)
            .AddToFields("DosLabelLeft3Fieldsseven", CmbLeft(20).Text)
            .AddToFields("DosLabelLeft3Fieldseight", CmbLeft(23).Text)
            .AddToFields("DosLabelLeft3Fieldsnine", CmbLeft(26).Text)
        End With

        Dim saveTemplate As New Template(genericTemplateFields)
        ' A non-blank result is an error message; blank means the save succeeded.
        localError = saveTemplate.UpdateTemplate(True)
        If Not String.IsNullOrWhiteSpace(localError) Then
            MsgBox(Lt("Failed to save template") & vbNewLine & localError, MsgBoxStyle.Exclamation, "iAddress™")
        Else
            MsgBox(Lt("Template saved"), MsgBoxStyle.OkOnly, "iAddress™")
        End If
        ' Reloads the template list with the saved name selected, even when the save failed.
        SetTemplateList(templateName)

    End Sub

    Private Sub CmdSearch_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSearch.Click

        ' Search needs valid slot fields, as printing does.
        If CheckComboBoxes() = False Then Exit Sub

        Using FrmDosSearch As New FormDOSSearch
            FrmDosSearch.DoDosSearch(Me)
        End Using
        ' Redraws the preview after the search form returns, since it may have moved the current
        ' record.
        DisplayLabelCheckField()
    End Sub

	Private Sub CmdSortOrder_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSortOrder.Click
        ' The order form runs modally before the old data is dropped.
        Using FrmDosOrder As New FormDOSOrder
            FrmDosOrder.Startup(Me)
        End Using

        'remove existing recordset from memory.
        Try
            ' Errors from clearing are ignored so that dt is always reset to Nothing before it is
            ' rebuilt in the new order.
            If dt IsNot Nothing Then dt.Clear()
        Catch ex As Exception
            'ignore
        Finally
            dt = Nothing
        End Try

		' Rebuilds the record set, then returns the position and the scroll bar to the first
		' record.
		DOSLablesSetRecordSet()

        dtCurrentRow = 0
        DBPos.Value = 0

	End Sub

	''' <summary>
	''' Maps a scroll value to a row by multiplying by ScrollScale. A product past the last row is
	''' clamped to Rows.Count - 1. Example: 70000 rows give ScrollScale 3, so value 30000 becomes
	''' row 90000 and is clamped to row 69999.
	''' </summary>
	Private Sub DBPos_Change(newScrollValue As Integer)

        If CheckComboBoxes() = False Then Exit Sub

		If (newScrollValue * ScrollScale) < dt.Rows.Count Then
            CurrentPosition = newScrollValue * ScrollScale
            dtCurrentRow = CurrentPosition
            DisplayLabelCheckField()
        Else
            CurrentPosition = dt.Rows.Count - 1
            dtCurrentRow = CurrentPosition
            DisplayLabelCheckField()
        End If
    End Sub

    Private Sub FormDOSLabels2_FormClosed(eventSender As Object, eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears the table only if LaunchDOSLabels got far enough to load it.
        If RSLoaded = False Then Exit Sub
        dt.Clear()
        RSLoaded = False
    End Sub

    'UPGRADE_WARNING: Event txtLabelAcross.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub TxtLabelAcross_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtLabelAcross.TextChanged
        DisplayLabelCheckField()
    End Sub
    ''' <summary>
    ''' Refreshes the preview again when focus leaves the box, so column positions follow the final
    ''' value.
    ''' </summary>
    Private Sub TxtLabelAcross_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtLabelAcross.Leave
        'Called on loosing focus...to adjust column positions
        DisplayLabelCheckField()
    End Sub
    'UPGRADE_WARNING: Event txtLabelPos.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub TxtLabelPos_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles _txtLabelPos_3.TextChanged, _txtLabelPos_2.TextChanged, _txtLabelPos_1.TextChanged, _txtLabelPos_0.TextChanged
        DisplayLabelCheckField()
    End Sub
    'UPGRADE_WARNING: Event txtLabelPos.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub TxtLabelPos_Leave(eventSender As Object, eventArgs As EventArgs) Handles _txtLabelPos_3.Leave, _txtLabelPos_2.Leave, _txtLabelPos_1.Leave, _txtLabelPos_0.Leave
        'If the textbox is set to nothing, convert this to a zero.
        Dim txt As System.Windows.Forms.TextBox
        ' A blank label position becomes "0", so later reads of the field always find a number.
        txt = CType(eventSender, System.Windows.Forms.TextBox)
        If Trim(txt.Text) = "" Then
            txt.Text = CStr(0)
        End If
    End Sub

    'UPGRADE_WARNING: Event txtLabelWidth.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub TxtLabelWidth_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtLabelWidth.TextChanged
        DisplayLabelCheckField()
    End Sub
	Private Sub CmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        Close()
    End Sub
	Private Sub CmdPrint_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdPrint.Click

        ' Prints from the stored start through the last row. If CheckComboBoxes fails, nothing
        ' prints.
        If CheckComboBoxes() Then
            printOptions.PrintEnd = dt.Rows.Count
            PrintCommon()
        End If
        'Manage the Current Position Pointer after print is complete.
        absolutePositionAtPrintTime = dtCurrentRow - 1
    End Sub
    ''' <summary>
    ''' Entry point for the form; it prepares data and controls and then blocks in ShowDialog until
    ''' the form closes. Every early exit still runs the Finally block but skips showing the form.
    ''' </summary>
    Public Sub LaunchDOSLabels(ByRef parent As System.Windows.Forms.Form)
        ' Begin specific initializations
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Before the sorted state, the include-uncoded box is locked on, so the record set
            ' always includes uncoded records. From that state on, it is enabled and restored from
            ' the saved option.
            If ImpFile.LastState >= modSetProgramState.StateAfterSort Then
                chkIncludeUncoded.Enabled = True
                GetOptionCheck(DOS_LABEL_INCLUDE_UNCODED, chkIncludeUncoded)
            Else
                chkIncludeUncoded.Enabled = False
                chkIncludeUncoded.CheckState = System.Windows.Forms.CheckState.Checked
            End If
            ' Default order: listorder first, then iAddressid, with the other four slots empty.
            SetSortOrder(0, "listorder")
            SetSortOrder(1, "iAddressid")
            SetSortOrder(2, "")
            SetSortOrder(3, "")
            SetSortOrder(4, "")
            SetSortOrder(5, "")
            ' If nothing is printable, the user may include uncoded records. Declining, or still
            ' finding no rows, leaves without showing the form.
            If Not DOSLablesSetRecordSet() Then
                Dim response = MsgBox(Lt("There are no records available for printing.") & Environment.NewLine + Lt("Do you wish to include Unsorted/Uncoded records?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Lt("No Printable Records"))
                If response = MsgBoxResult.Yes Then
                    chkIncludeUncoded.CheckState = CheckState.Checked
                    chkIncludeUncoded.Enabled = False
                    If Not DOSLablesSetRecordSet() Then
                        MsgBox(Lt("There are still no available records"), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Lt("No records"))
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' A WinForms scroll bar can only be dragged to Maximum - LargeChange + 1, so adding
            ' LargeChange - 1 lets the top value reach the last step. Example: 100 rows and
            ' LargeChange 10 give Maximum 108, and the reachable top value is 99.
            DBPos.Maximum = If(dt.Rows.Count < 32767, dt.Rows.Count - 1, 32767) + DBPos.LargeChange - 1
            ' Scroll values are capped at 32767, so larger tables are scaled. Example: 70000 rows
            ' give 70000 / 32767 + 1, about 3.14, and CShort rounds that to 3. The single-step
            ' buttons then reach the rows in between.
            If dt.Rows.Count > 32767 Then
                ScrollScale = CShort(dt.Rows.Count / 32767 + 1)
                cmdLeft.Visible = True
                cmdRight.Visible = True
            Else
                ScrollScale = 1
                cmdLeft.Visible = False
                cmdRight.Visible = False
            End If

            CurrentPosition = 0
            RSLoaded = True

            ' The flag stays on until Finally, covering SetTemplateList below.
            initialLoad = True

            Dim i As Integer
            ' Each combo's list starts with an empty item, so a slot can be chosen as unused,
            ' followed by every column of dt.
            For i = 0 To 8
                CmbRight(i).Items.Clear()
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbRight().Items. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CmbRight(i).Items.Add("")
            Next i

            For i = 0 To 26
                CmbLeft(i).Items.Clear()
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Items. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CmbLeft(i).Items.Add("")
            Next i

            Dim j As Integer
            With dt
                For i = 0 To dt.Columns.Count - 1
                    For j = 0 To 8
                        CmbRight(j).Items.Add(dt.Columns(i).ColumnName)
                    Next j
                    For j = 0 To 26
                        CmbLeft(j).Items.Add(dt.Columns(i).ColumnName)
                    Next j
                Next i

                dtCurrentRow = 0
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Dim Column As Integer = 0
                ' Default layout, three left slots per line: adding 1 moves to the next slot on
                ' the same line, and adding 3 from a line's first slot moves to the next line.
                ' Example with FNAM, LNAM and NAME1: FNAM at 0, LNAM at 1, NAME1 at 3, ADD at 6,
                ' ADD2 at 9, CITY at 12.
                If .Columns.Contains("FNAM") And .Columns.Contains("LNAM") Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CmbLeft(Column).Text = "FNAM"
                    Column += 1
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CmbLeft(Column).Text = "LNAM"
                    ' LNAM sits in the line's second slot, so adding 2 reaches the first slot of
                    ' the next line.
                    Column += 2
                End If
                If .Columns.Contains("NAME1") Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CmbLeft(Column).Text = "NAME1"
                    Column += 3
                End If
                If .Columns.Contains("NAME2") Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CmbLeft(Column).Text = "NAME2"
                    Column += 3
                End If
                If .Columns.Contains("NAME3") Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CmbLeft(Column).Text = "NAME3"
                    Column += 3
                End If
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CmbLeft(Column).Text = "ADD"
                Column += 3
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CmbLeft(Column).Text = "ADD2"
                Column += 3
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                CmbLeft(Column).Text = "CITY"
                ' US mode puts STATE and ZIP after CITY on the same line. Any other mode puts PROV
                ' and PC there and also fills the first two right slots.
                Select Case ImpFile.currentCountryMode
                    Case "US_DB"
                        Column += 1
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CmbLeft(Column).Text = "STATE"
                        Column += 1
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CmbLeft(Column).Text = "ZIP"
                    Case Else
                        Column += 1
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CmbLeft(Column).Text = "PROV"
                        Column += 1
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbLeft().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CmbLeft(Column).Text = "PC"
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbRight(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbRight().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CmbRight(0).Text = "BAGBUN"
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbRight(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object CmbRight().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CmbRight(1).Text = "DMC"
                End Select
                ' Runs after the defaults, so the saved form options are applied on top of them.
                SetFormOptions()
            End With
            SetTemplateList(Template.STR_NEW_TEMPLATE)

        Finally
            ' Clearing the flag and redrawing happen even if an early exit or an exception left
            ' the setup incomplete.
            initialLoad = False
            DisplayLabelCheckField()
            Me.Cursor = Cursors.Default
        End Try
        ' Shown modally over the caller only after all setup succeeded.
        Me.ShowDialog(parent)
    End Sub
    ''' <summary>
    ''' Overwrites part of one label line in place. lineText is written starting at 1-based
    ''' column LPos of LabelBuff(pLine). Text before that column is kept, padded with spaces if the
    ''' line is shorter. Text after the written span is also kept, and trailing blanks are trimmed.
    ''' pLine must be 0 to 9, and lineText must not be Nothing because its Length is read.
    ''' </summary>
    Public Sub InsertLine(ByRef pLine As Integer, ByRef LPos As Integer, ByRef lineText As String)

        ' Columns start at 1, so zero or a negative column writes nothing.
        If LPos <= 0 Then Exit Sub

        ' The leading space makes Substring keep exactly LPos - 1 characters of the old line,
        ' padded with spaces if it is short. The extra space is removed again by Mid(..., 2).
        Dim tstr As String = (" " & LabelBuff(pLine) & Space(LPos)).Substring(0, LPos)
        ' Example: line "ABCDEF", LPos 3, text "xy". tstr is " AB", the tail taken from column 5
        ' is "EF", and the result is "ABxyEF", so the text overwrote columns 3 and 4. The 250
        ' added spaces are removed by RTrim.
        LabelBuff(pLine) = RTrim(Mid(tstr & lineText & Mid(LabelBuff(pLine) & Space(250), LPos + lineText.Length), 2))
    End Sub
End Class
