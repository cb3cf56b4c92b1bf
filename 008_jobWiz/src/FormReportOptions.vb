' Runs a modal dialog for per-report save, print and copy-count options, plus the output folder,
' printer and tray, and returns the resulting ReportTemplate to the caller. SetActivetemplate
' fills the form from the caller's template and shows it; the template combo, delete and edit
' buttons load, remove and store named templates. All of these paths pass through the shared
' loadedTemplate field: loadTemplateToForm copies it onto the controls and SetLoadedTemplate
' copies the controls back into it. Six report rows, numbered 0 to 5, are split by mode: rows 0–2
' follow enableSort and rows 3–5 follow enableCorrection. DoStateSave and DoStatePrint then enable
' the folder and printer controls from the row checkboxes.
Option Strict Off
Option Explicit On
#Region "UsingStatements"
#End Region
Friend Class FormReportOptions
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Enables rows 3–5 (labels, checkboxes and copy boxes) when ApplyMode runs.
    ''' </summary>
    Private enableCorrection As Boolean
    ''' <summary>
    ''' Enables rows 0–2 when ApplyMode runs.
    ''' </summary>
    Private enableSort As Boolean
    ''' <summary>
    ''' Working template that the controls are copied to and from; on OK it becomes the dialog's
    ''' result.
    ''' </summary>
    Private loadedTemplate As ReportTemplate
    ''' <summary>
    ''' Copy of a caller template named as user specified, so that choosing that combo entry again
    ''' restores it.
    ''' </summary>
    Private userTemplate As ReportTemplate
    ''' <summary>
    ''' Starts True so that any close other than OK counts as a cancel.
    ''' </summary>
    Private canceled As Boolean = True

    ''' <summary>
    ''' Resets the form, copies tpl into loadedTemplate, applies the two modes and shows the dialog
    ''' modally over parent. It returns after the dialog closes: tpl itself if canceled, otherwise
    ''' loadedTemplate as CmdOK_Click left it.
    ''' </summary>
    Public Function SetActivetemplate(ByRef parent As Form, ByRef tpl As ReportTemplate, ByVal modeCorrection As Boolean, ByVal modeSort As Boolean) As ReportTemplate
        Dim matchTemplate As ReportTemplate = Nothing
        ' LoadComboTemplates sets SelectedIndex after clearing the list, so its
        ' SelectedIndexChanged handler runs and replaces loadedTemplate; the caller's copy is made
        ' only after this.
        ClearForm()
        LoadComboTemplates(String.Empty)

        If tpl IsNot Nothing Then
            loadedTemplate = New ReportTemplate
            'keep reversible copy for det of equality
            loadedTemplate.CopyFrom(tpl)

            ' was it a user template?
            If tpl.Name = Li("<USER SPECIFIED>") Then
                userTemplate = New ReportTemplate
                userTemplate.CopyFrom(tpl)
                ' The user-specified entry exists only while such a template is loaded; inserting
                ' it at 0 pushes the new-template entry to index 1.
                cmbTemplatesList.Items.Insert(0, Li("<USER SPECIFIED>"))
                ' The index changes from 0 to 0 here only if the entry already moved, so the
                ' handler runs and copies userTemplate into loadedTemplate and onto the form.
                cmbTemplatesList.SelectedIndex = 0
            End If

            loadTemplateToForm()
            ' see if it matches anything
            matchTemplate = ScanTemplates(tpl)
            ' present in list: make it current
            If matchTemplate IsNot Nothing Then
                ' Selects the stored template of the same name in the combo, which can again raise
                ' SelectedIndexChanged and reload it.
                cmbTemplatesList.Text = tpl.Name
            End If
        End If

        enableCorrection = modeCorrection
        enableSort = modeSort
        ' Must follow the field assignments; the Activated handler applies the mode again each
        ' time the dialog is activated.
        ApplyMode()

        canceled = True
        Me.ShowDialog(parent)
        ' canceled is True at each showing and only CmdOK_Click sets it False. Closing the dialog any other
        ' way hands the caller back its own tpl.
        If canceled Then
            Return tpl
        Else
            Return loadedTemplate
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the combo with the new-template entry first, then the generic templates stored for
    ''' this form's name. holdName is kept selected if present; otherwise index 0 is chosen, and
    ''' that selection change loads the matching template.
    ''' </summary>
    Private Sub LoadComboTemplates(ByVal holdName As String)

        cmbTemplatesList.Items.Clear()
        cmbTemplatesList.Items.Add(Template.STR_NEW_TEMPLATE)
        For Each gtpl As JSONGenericTemplate In Template.GetGenericTemplateList(Me.Name)
            cmbTemplatesList.Items.Add(gtpl.TemplateName)
        Next

        ' attempt to put back the currently selected template
        If cmbTemplatesList.Items.Contains(holdName) Then
            cmbTemplatesList.Text = holdName
        Else
            cmbTemplatesList.SelectedIndex = 0
        End If

    End Sub

    Private Sub DoStateSave()

        Dim save As Boolean

        ' A row counts only if it is both checked and enabled, so a checked row hidden by the
        ' current mode does not turn on the folder controls.
        If _chkReportSave_0.CheckState = CheckState.Checked And _chkReportSave_0.Enabled Then save = True
        If _chkReportSave_1.CheckState = CheckState.Checked And _chkReportSave_1.Enabled Then save = True
        If _chkReportSave_2.CheckState = CheckState.Checked And _chkReportSave_2.Enabled Then save = True
        If _chkReportSave_3.CheckState = CheckState.Checked And _chkReportSave_3.Enabled Then save = True
        If _chkReportSave_4.CheckState = CheckState.Checked And _chkReportSave_4.Enabled Then save = True
        If _chkReportSave_5.CheckState = CheckState.Checked And _chkReportSave_5.Enabled Then save = True
        ' The path box and browse button also need chkPathDefault cleared; the default checkbox
        ' itself only needs some row saving.
        chkPathDefault.Enabled = save
        txtReportsPath.Enabled = save And chkPathDefault.CheckState = CheckState.Unchecked
        cmdBrowse.Enabled = save And chkPathDefault.CheckState = CheckState.Unchecked
        lblReportsSave.Enabled = save

    End Sub

    Private Sub DoStatePrint()

        Dim print As Boolean

        ' Same rule as DoStateSave: only checked, enabled print rows count.
        If _chkReportPrint_0.CheckState = CheckState.Checked And _chkReportPrint_0.Enabled Then print = True
        If _chkReportPrint_1.CheckState = CheckState.Checked And _chkReportPrint_1.Enabled Then print = True
        If _chkReportPrint_2.CheckState = CheckState.Checked And _chkReportPrint_2.Enabled Then print = True
        If _chkReportPrint_3.CheckState = CheckState.Checked And _chkReportPrint_3.Enabled Then print = True
        If _chkReportPrint_4.CheckState = CheckState.Checked And _chkReportPrint_4.Enabled Then print = True
        If _chkReportPrint_5.CheckState = CheckState.Checked And _chkReportPrint_5.Enabled Then print = True
        lblReportsPrint.Enabled = print
        lblReportTray.Enabled = print
        chkPrinterDefault.Enabled = print
        chkTrayDefault.Enabled = print
        cmbReportPrinter.Enabled = print And chkPrinterDefault.CheckState = CheckState.Unchecked
        ' The tray combo needs printing on and both default boxes cleared. For example, printing
        ' with chkTrayDefault checked leaves the printer combo usable but the tray combo disabled.
        cmbReportTray.Enabled = print And chkPrinterDefault.CheckState = CheckState.Unchecked And chkTrayDefault.CheckState = CheckState.Unchecked

    End Sub

    ''' <summary>
    ''' The three default checkboxes all refresh both groups, because each group's enabling reads
    ''' them.
    ''' </summary>
    Private Sub ChkPrinterDefault_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkPrinterDefault.CheckStateChanged

        DoStateSave()
        DoStatePrint()

    End Sub

    Private Sub ChkTrayDefault_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTrayDefault.CheckStateChanged

        DoStateSave()
        DoStatePrint()

    End Sub

    Private Sub ChkPathDefault_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkPathDefault.CheckStateChanged

        DoStateSave()
        DoStatePrint()

    End Sub

    ''' <summary>
    ''' Maps a row number to its print checkbox; outside 0–5 it returns Nothing instead of throwing.
    ''' </summary>
    Private Function ChkReportPrint(ByVal index As Integer) As CheckBox
        Select Case index
            Case 0
                Return _chkReportPrint_0
            Case 1
                Return _chkReportPrint_1
            Case 2
                Return _chkReportPrint_2
            Case 3
                Return _chkReportPrint_3
            Case 4
                Return _chkReportPrint_4
            Case 5
                Return _chkReportPrint_5
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Maps a row number to its copy-count box; unlike ChkReportPrint it throws outside 0–5.
    ''' </summary>
    Private Function TxtReportCopies(ByVal index As Integer) As NumericUpDown
        Select Case index
            Case 0
                Return txtReportCopies0
            Case 1
                Return txtReportCopies1
            Case 2
                Return txtReportCopies2
            Case 3
                Return txtReportCopies3
            Case 4
                Return txtReportCopies4
            Case 5
                Return txtReportCopies5
            Case Else
                Throw New IndexOutOfRangeException("txtReportCopies does not have an " & index & " element.")
        End Select
    End Function

    ''' <summary>
    ''' Reverse of TxtReportCopies, used by the shared key and leave handlers to find the row of the
    ''' sender.
    ''' </summary>
    Private Function TxtReportCopiesIndex(ByRef obj As Object) As Short
        If obj Is txtReportCopies0 Then Return 0
        If obj Is txtReportCopies1 Then Return 1
        If obj Is txtReportCopies2 Then Return 2
        If obj Is txtReportCopies3 Then Return 3
        If obj Is txtReportCopies4 Then Return 4
        If obj Is txtReportCopies5 Then Return 5
        Throw New InvalidCastException("Object does not match report copies.")
    End Function

    Private Sub CmdBrowse_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBrowse.Click
        Dim selectedPath As String
        selectedPath = GetFolder(Me.Handle.ToInt32, (txtReportsPath.Text), Lt("Select a folder for the report files"), False, True)
        ' An empty result from GetFolder keeps the old path; otherwise a directory separator is
        ' added.
        txtReportsPath.Text = If(Len(selectedPath) > 0, AddDirSep(selectedPath), txtReportsPath.Text)
        ' Called directly so the error label is refreshed at once; the cancel result is discarded.
        TxtReportsPath_Validating(txtReportsPath, New System.ComponentModel.CancelEventArgs(False))
    End Sub

    ''' <summary>
    ''' Any selection change discards the controls' current values and reloads: the user-specified
    ''' entry from userTemplate, any other name from the settings database opened read-only.
    ''' </summary>
    Private Sub CmbTemplatesList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbTemplatesList.SelectedIndexChanged
        ClearForm()
        loadedTemplate = New ReportTemplate
        If cmbTemplatesList.Text = Li("<USER SPECIFIED>") Then
            loadedTemplate.CopyFrom(userTemplate)
        Else
            Using dbl As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                loadedTemplate.LoadTemplate(cmbTemplatesList.Text, dbl)
            End Using
        End If
        loadTemplateToForm()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Deletes the server copy of the template named in the combo, then resets the form and list to
    ''' the new-template entry.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdDelete.Click
        Dim t As New Template()

        t.SetTemplateByTemplateName(cmbTemplatesList.Text, "FormReportOptions", Template.TemplateType.Generic)
        t.DeleteTemplateOnServer()

        ClearForm()
        loadedTemplate = New ReportTemplate
        LoadComboTemplates(String.Empty)
        cmbTemplatesList.SelectedIndex = 0

    End Sub

    Private Sub CmdEdit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdEdit.Click

        Dim tpln As String

        ' Captures the controls first, so the saved template holds the current settings under the
        ' confirmed name.
        SetLoadedTemplate()
        tpln = cmbTemplatesList.Text
        ' The name and save are applied only when SetGenericTemplateName returns True; tpln is
        ' passed ByRef and is read back for the name.
        If Template.SetGenericTemplateName(tpln, "FormReportOptions") Then
            loadedTemplate.Name = tpln
            loadedTemplate.Save()
        End If

        ' Reselects by name, which reloads the saved template from the database through
        ' SelectedIndexChanged.
        LoadComboTemplates(loadedTemplate.Name)

    End Sub

    Private Sub CmbReportPrinter_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbReportPrinter.SelectedIndexChanged

        Dim prntr As Printing.PrinterSettings

        ' Both combos need a selection, because the current tray text is passed on as the one to
        ' keep after the tray list is rebuilt for the new printer.
        If cmbReportPrinter.SelectedIndex = -1 OrElse cmbReportTray.SelectedIndex = -1 Then Exit Sub
        prntr = SetPrinterByName(cmbReportPrinter.SelectedItem.ToString)
        SetPaperBinList(prntr, cmbReportTray, cmbReportTray.SelectedItem.ToString)

    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOk.Click

        Dim matching As ReportTemplate

        SetLoadedTemplate()
        ' Refreshes the path error label only; its cancel flag is not read, so OK is never blocked
        ' by the path.
        TxtReportsPath_Validating(txtReportsPath, New System.ComponentModel.CancelEventArgs(False))

        ' see if it matches anything
        matching = ScanTemplates(loadedTemplate)
        If matching IsNot Nothing Then
            loadedTemplate = matching
        Else
            loadedTemplate.Name = Li("<USER SPECIFIED>")
        End If

        canceled = False
        Close()

    End Sub

    Private Sub FormReportOptions_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated

        ' Runs on every activation, so the mode also overrides the copy boxes that the print
        ' checkbox handlers enabled.
        ApplyMode()

    End Sub

    Private Sub FormReportOptions_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Load

        ' Gives loadedTemplate an instance before ClearForm and the combo's selection handler use
        ' it.
        loadedTemplate = New ReportTemplate
        ClearForm()
        LoadComboTemplates(String.Empty)

    End Sub

    Private Sub TxtReportCopies_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtReportCopies5.KeyPress, txtReportCopies4.KeyPress, txtReportCopies3.KeyPress, txtReportCopies2.KeyPress, txtReportCopies1.KeyPress, txtReportCopies0.KeyPress

        Dim KeyAscii As Integer
        Dim txti As Short

        KeyAscii = Asc(eventArgs.KeyChar)
        txti = TxtReportCopiesIndex(eventSender)

        ' A result of 0 marks the key as rejected, as the Handled check below shows.
        KeyAscii = ValidateAllowOnlyDigits(KeyAscii)
        ' Normalises the existing text before its length is measured.
        TxtReportCopies(txti).Text = TrimLeadingZero(Trim(TxtReportCopies(txti).Text))

        ' Caps the count at three characters: with "120" showing, typing 5 is dropped, while
        ' backspace (8) still works.
        If Len(TxtReportCopies(txti).Text) >= 3 And KeyAscii <> 8 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub


    Private Sub TxtReportCopies_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtReportCopies5.Leave, txtReportCopies4.Leave, txtReportCopies3.Leave, txtReportCopies2.Leave, txtReportCopies1.Leave, txtReportCopies0.Leave

        Dim txti As Short

        txti = TxtReportCopiesIndex(eventSender)
        TxtReportCopies(txti).Text = TrimLeadingZero(Trim(TxtReportCopies(txti).Text))

        ' An empty or zero count is reset to 1 and the row's printing is turned off, so "0" or
        ' "000" never reach the template as a count.
        If TxtReportCopies(txti).Text = "" OrElse CShort(TxtReportCopies(txti).Text) = 0 Then
            TxtReportCopies(txti).Text = 1
            ChkReportPrint(txti).Checked = False
        End If

    End Sub

    Private Sub TxtReportsPath_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtReportsPath.Validating

        ' Starts from the incoming flag and only ever raises it, so an earlier cancel is never
        ' cleared here.
        Dim Cancel As Boolean = eventArgs.Cancel

        'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC7"'
        If Dir(txtReportsPath.Text, FileAttribute.Directory) = "" Then
            lblReportPathError.Text = Lt("Directory doesn't exist!")
            Cancel = True
        ElseIf CanWriteToPath((txtReportsPath.Text)) = False Then
            lblReportPathError.Text = Lt("Cannot write to this directory!")
            Cancel = True
        Else
            lblReportPathError.Text = ""
        End If

        ' A True flag keeps focus in the path box until the folder exists and is writable.
        eventArgs.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Resets every row to one copy with save and print off. Unchecking the print boxes raises
    ''' their handlers, which hide the copy boxes and refresh printing.
    ''' </summary>
    Private Sub ClearForm()

        Dim index As Short

        For index = 0 To 5
            TxtReportCopies(index).Text = 1
        Next

        _chkReportSave_0.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportSave_1.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportSave_2.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportSave_3.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportSave_4.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportSave_5.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportPrint_0.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportPrint_1.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportPrint_2.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportPrint_3.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportPrint_4.CheckState = System.Windows.Forms.CheckState.Unchecked
        _chkReportPrint_5.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkPrinterDefault.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkTrayDefault.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkPathDefault.CheckState = System.Windows.Forms.CheckState.Unchecked

        SetPrinterList(cmbReportPrinter, "")
        If cmbReportPrinter.SelectedIndex <> -1 Then
            ' The tray list is filled only when the printer list ended up with a selected printer.
            SetPaperBinList(SetPrinterByName(cmbReportPrinter.SelectedItem.ToString), cmbReportTray, String.Empty)
        End If

        ' The path falls back to the user's output path, not to the template's.
        txtReportsPath.Text = GetUserOutputPath()

    End Sub

    ''' <summary>
    ''' Rows 0–2 (the first three report rows) follow enableSort; rows 3–5 follow enableCorrection.
    ''' </summary>
    Private Sub ApplyMode()

        _lblReportCopies_0.Enabled = enableSort
        _lblReportCopies_1.Enabled = enableSort
        _lblReportCopies_2.Enabled = enableSort
        _lblReportCopies_3.Enabled = enableCorrection
        _lblReportCopies_4.Enabled = enableCorrection
        _lblReportCopies_5.Enabled = enableCorrection

        _lblReport_0.Enabled = enableSort
        _lblReport_1.Enabled = enableSort
        _lblReport_2.Enabled = enableSort
        _lblReport_3.Enabled = enableCorrection
        _lblReport_4.Enabled = enableCorrection
        _lblReport_5.Enabled = enableCorrection

        _chkReportPrint_0.Enabled = enableSort
        _chkReportPrint_1.Enabled = enableSort
        _chkReportPrint_2.Enabled = enableSort
        _chkReportPrint_3.Enabled = enableCorrection
        _chkReportPrint_4.Enabled = enableCorrection
        _chkReportPrint_5.Enabled = enableCorrection

        _chkReportSave_0.Enabled = enableSort
        _chkReportSave_1.Enabled = enableSort
        _chkReportSave_2.Enabled = enableSort
        _chkReportSave_3.Enabled = enableCorrection
        _chkReportSave_4.Enabled = enableCorrection
        _chkReportSave_5.Enabled = enableCorrection

        For index As Short = 0 To 2
            TxtReportCopies(index).Enabled = enableSort
        Next

        For index As Short = 3 To 5
            TxtReportCopies(index).Enabled = enableCorrection
        Next

    End Sub

    ''' <summary>
    ''' Copies every control into loadedTemplate in row order: rows 0–5 map to the Som, Bagbun, Del,
    ''' Val, Cor and Unc fields.
    ''' </summary>
    Private Sub SetLoadedTemplate()

        With loadedTemplate
            .Name = cmbTemplatesList.Text
            .SomSave = _chkReportSave_0.Checked
            .SomPrint = _chkReportPrint_0.Checked
            ' Copy counts are read as text and converted by GetAnyShort.
            .SomCopies = GetAnyShort(TxtReportCopies(0).Text)

            .BagbunSave = _chkReportSave_1.Checked
            .BagbunPrint = _chkReportPrint_1.Checked
            .BagbunCopies = GetAnyShort(TxtReportCopies(1).Text)

            .DelSave = _chkReportSave_2.Checked
            .DelPrint = _chkReportPrint_2.Checked
            .DelCopies = GetAnyShort(TxtReportCopies(2).Text)

            .ValSave = _chkReportSave_3.Checked
            .ValPrint = _chkReportPrint_3.Checked
            .ValCopies = GetAnyShort(TxtReportCopies(3).Text)

            .CorSave = _chkReportSave_4.Checked
            .CorPrint = _chkReportPrint_4.Checked
            .CorCopies = GetAnyShort(TxtReportCopies(4).Text)

            .UncSave = _chkReportSave_5.Checked
            .UncPrint = _chkReportPrint_5.Checked
            .UncCopies = GetAnyShort(TxtReportCopies(5).Text)

            .DefaultPath = chkPathDefault.Checked
            .DefaultPrinter = chkPrinterDefault.Checked
            .DefaultTray = chkTrayDefault.Checked

            ' The path always ends in a directory separator, as in CmdBrowse_Click.
            .ReportPath = modStandardUtils.AddDirSep(txtReportsPath.Text)
            .ReportPrinter = cmbReportPrinter.Text
            ' The tray is stored one-based: the first tray is 1, and no selection (-1) is stored
            ' as 0.
            .ReportTray = cmbReportTray.SelectedIndex + 1
        End With

    End Sub

    ''' <summary>
    ''' Inverse of SetLoadedTemplate. Setting checkboxes raises their handlers, so the copy boxes
    ''' and printer controls update as each row is filled.
    ''' </summary>
    Private Sub loadTemplateToForm()

        With loadedTemplate
            _chkReportSave_0.Checked = .SomSave
            _chkReportPrint_0.Checked = .SomPrint
            TxtReportCopies(0).Text = .SomCopies

            _chkReportSave_1.Checked = .BagbunSave
            _chkReportPrint_1.Checked = .BagbunPrint
            TxtReportCopies(1).Text = .BagbunCopies

            _chkReportSave_2.Checked = .DelSave
            _chkReportPrint_2.Checked = .DelPrint
            TxtReportCopies(2).Text = .DelCopies

            _chkReportSave_3.Checked = .ValSave
            _chkReportPrint_3.Checked = .ValPrint
            TxtReportCopies(3).Text = .ValCopies

            _chkReportSave_4.Checked = .CorSave
            _chkReportPrint_4.Checked = .CorPrint
            TxtReportCopies(4).Text = .CorCopies

            _chkReportSave_5.Checked = .UncSave
            _chkReportPrint_5.Checked = .UncPrint
            TxtReportCopies(5).Text = .UncCopies

            chkPathDefault.Checked = .DefaultPath
            chkPrinterDefault.Checked = .DefaultPrinter
            chkTrayDefault.Checked = .DefaultTray

            txtReportsPath.Text = .ReportPath
            ' Changing the printer index can rebuild the tray list through
            ' CmbReportPrinter_SelectedIndexChanged before the tray is chosen below.
            cmbReportPrinter.SelectedIndex = FindCBIndex(cmbReportPrinter, .ReportPrinter)
            ' The one-based tray is used only if the list has that many entries. For example,
            ' ReportTray 3 with two trays keeps the current tray, and ReportTray 0 gives index -1,
            ' which clears the selection.
            If .ReportTray - 1 < cmbReportTray.Items.Count Then
                cmbReportTray.SelectedIndex = .ReportTray - 1
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns the first template from tpl.GetTemplates that tpl.Equals, skipping Nothing entries.
    ''' Any exception while listing or comparing gives Nothing, the same result as no match.
    ''' </summary>
    Private Function ScanTemplates(ByVal tpl As ReportTemplate) As ReportTemplate

        Dim templateList As List(Of ReportTemplate)

        Try
            templateList = tpl.GetTemplates
            For Each testTpl As ReportTemplate In templateList
                If testTpl IsNot Nothing AndAlso tpl.Equals(testTpl) Then
                    Return testTpl
                End If
            Next
        Catch ex As Exception
        End Try

        Return Nothing

    End Function

    Private Sub FormReportOptions_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub

    ''' <summary>
    ''' Each print checkbox shows and enables its label and copy box only while checked, then
    ''' recomputes the printer controls. The other five handlers do the same for their rows.
    ''' </summary>
    Private Sub _chkReportPrint_0_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _chkReportPrint_0.CheckedChanged
        _lblReportCopies_0.Visible = _chkReportPrint_0.Checked
        _lblReportCopies_0.Enabled = _chkReportPrint_0.Checked
        txtReportCopies0.Enabled = _chkReportPrint_0.Checked
        txtReportCopies0.Visible = _chkReportPrint_0.Checked
        DoStatePrint()
    End Sub

    Private Sub _chkReportPrint_1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _chkReportPrint_1.CheckedChanged
        _lblReportCopies_1.Visible = _chkReportPrint_1.Checked
        _lblReportCopies_1.Enabled = _chkReportPrint_1.Checked
        txtReportCopies1.Enabled = _chkReportPrint_1.Checked
        txtReportCopies1.Visible = _chkReportPrint_1.Checked
        DoStatePrint()
    End Sub

    Private Sub _chkReportPrint_2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _chkReportPrint_2.CheckedChanged
        _lblReportCopies_2.Visible = _chkReportPrint_2.Checked
        _lblReportCopies_2.Enabled = _chkReportPrint_2.Checked
        txtReportCopies2.Enabled = _chkReportPrint_2.Checked
        txtReportCopies2.Visible = _chkReportPrint_2.Checked
        DoStatePrint()
    End Sub

    Private Sub _chkReportPrint_3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _chkReportPrint_3.CheckedChanged
        _lblReportCopies_3.Visible = _chkReportPrint_3.Checked
        _lblReportCopies_3.Enabled = _chkReportPrint_3.Checked
        txtReportCopies3.Enabled = _chkReportPrint_3.Checked
        txtReportCopies3.Visible = _chkReportPrint_3.Checked
        DoStatePrint()
    End Sub

    Private Sub _chkReportPrint_4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _chkReportPrint_4.CheckedChanged
        _lblReportCopies_4.Visible = _chkReportPrint_4.Checked
        _lblReportCopies_4.Enabled = _chkReportPrint_4.Checked
        txtReportCopies4.Enabled = _chkReportPrint_4.Checked
        txtReportCopies4.Visible = _chkReportPrint_4.Checked
        DoStatePrint()
    End Sub

    Private Sub _chkReportPrint_5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles _chkReportPrint_5.CheckedChanged
        _lblReportCopies_5.Visible = _chkReportPrint_5.Checked
        _lblReportCopies_5.Enabled = _chkReportPrint_5.Checked
        txtReportCopies5.Enabled = _chkReportPrint_5.Checked
        txtReportCopies5.Visible = _chkReportPrint_5.Checked
        DoStatePrint()
    End Sub

    ''' <summary>
    ''' All six save checkboxes share this handler; only the folder controls depend on them.
    ''' </summary>
    Private Sub ChkReportSave_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkReportSave_0.CheckedChanged, _chkReportSave_1.CheckedChanged, _chkReportSave_2.CheckedChanged, _chkReportSave_3.CheckedChanged, _chkReportSave_4.CheckedChanged, _chkReportSave_5.CheckedChanged
        DoStateSave()
    End Sub

End Class
