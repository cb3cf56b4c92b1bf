' Shows a modal dialog that lists the saved sortation templates and either picks a name to save
' under or removes the selected templates, depending on the mode. ManageTemplates sets the mode
' and active name, fills the list, shows the dialog and, once it closes, acts on the cancel flag.
' Only CompleteAction clears that flag, after the mode's check passes; it runs from the action
' button or from Enter in either control. Selecting list items rebuilds an RTF summary of every
' selected template and copies the selected name into the name box.
Imports System.Data.OleDb
Imports System.Text

Public Class FormTemplateList

    ''' <summary>
    ''' Set True at the start of each ManageTemplates call, so closing through Cancel or the
    ''' window's close box returns an empty string.
    ''' </summary>
    Private cancel As Boolean
    Private ActiveTemplate As String
    Private saving As Boolean

    ''' <summary>
    ''' Removal runs only after the dialog has closed, so it reads the list selection as the user
    ''' left it. The returned name is whatever the text box holds, even in remove mode.
    ''' </summary>
    Public Function ManageTemplates(ByRef parent As Form, ActiveTemplate As String, saving As Boolean) As String
        cancel = True
        Me.ActiveTemplate = ActiveTemplate
        Me.saving = saving
        LoadTemplateList()
        lblSaveTemplate.Visible = saving
        txtSaveTemplate.Visible = saving
        ' Loading the list selects an item and fires SelectedIndexChanged, which fills this box.
        ' This line overwrites that value, so the box shows the passed-in name even when that name
        ' is not in the list.
        txtSaveTemplate.Text = Me.ActiveTemplate
        If saving Then
            cmdActionExit.Text = Lt("Save Template")
        Else
            cmdActionExit.Text = Lt("Remove Template(s)")
        End If
        ShowDialog(parent)
        If Not cancel Then
            If Not saving Then RemoveTemplates()
            Me.ActiveTemplate = txtSaveTemplate.Text
            Return Me.ActiveTemplate
        Else
            Return String.Empty
        End If
    End Function

    Private Sub LoadTemplateList()
        lsvTemplates.Items.Clear()
        ' Stays 0 when no row equals ActiveTemplate, so the first template gets selected.
        Dim iterator As Int32 = 0
        Using settings As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using CMD As OleDbCommand = New OleDbCommand("SELECT DISTINCT Templatename FROM GenericTemplate WHERE Formname='JWiz_frmSortation'", settings.connection)
                Using rst As OleDbDataReader = CMD.ExecuteReader
                    Do While rst.Read
                        lsvTemplates.Items.Add(FVS(rst, "Templatename"))
                        If FVS(rst, "Templatename") = ActiveTemplate Then iterator = lsvTemplates.Items.Count - 1
                    Loop
                End Using
            End Using
        End Using
        ' Setting SelectedIndex fires SelectedIndexChanged, which builds the summary. An empty
        ' list fires no event, so the header-and-footer summary is built here instead. In save
        ' mode, the TextChanged handler can enable the button again once a name is present.
        If lsvTemplates.Items.Count > 0 Then
            lsvTemplates.SelectedIndex = iterator
        Else
            SummarizeSelectedTemplates()
            cmdActionExit.Enabled = False
        End If
    End Sub

    Private Sub SummarizeSelectedTemplates()
        Dim summary As New StringBuilder
        summary.Append(JWiz_modSortControls.LoadSummaryHeader)
        For Each template As String In lsvTemplates.SelectedItems
            Dim sortoptions As New USSortOptions
            Dim eFileOptions As New EFileOptions
            JWiz_modSortControls.LoadTemplate(sortoptions, eFileOptions, template)
            ' Backslash and braces are RTF control characters, so they are escaped; for example,
            ' "a{b}" becomes "**** a\{b\} ****".
            summary.Append(New String("*"c, 4) + Space(1) + template.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") + Space(1) + New String("*"c, 4))
            summary.Append("\line ")
            summary.Append(JWiz_modSortControls.LoadSummaryText(sortoptions, eFileOptions))
            summary.Append("\line ")
        Next
        summary.Append(JWiz_modSortControls.LoadSummaryFooter)
        rtbSortSummary.Clear()
        rtbSortSummary.Rtf = summary.ToString
    End Sub

    Private Sub RemoveTemplates()
        For Each templateName As String In lsvTemplates.SelectedItems
            Dim tmpt As New Template
            ' A template is deleted only when the lookup by name, form and generic type succeeds.
            ' Names that are not found are skipped without notice.
            If tmpt.SetTemplateByTemplateName(templateName, "JWiz_frmSortation", Template.TemplateType.Generic) Then tmpt.DeleteTemplateOnServer()
        Next
    End Sub

    Private Function DoRemoveCheck() As Boolean
        Dim templatelist As String = String.Empty
        For Each template As String In lsvTemplates.SelectedItems
            templatelist += template + Environment.NewLine
            ' Asks once for each selected item that equals a non-blank active name. A single No
            ' cancels the whole removal.
            If template = ActiveTemplate And Not String.IsNullOrWhiteSpace(ActiveTemplate) Then
                If MsgBox(Lt("Currently active template is selected to be deleted.") + Environment.NewLine + Lt("Are you sure?"), vbYesNo + vbQuestion, Lt("Remove Active Template?")) = vbNo Then Return False
            End If
        Next
        ' Runs even when nothing is selected, and then lists no names.
        If MsgBox(Lt("Removing the following templates:") + Environment.NewLine + templatelist + Lt("Proceed?"), vbYesNo + vbQuestion, Lt("Remove tmeplates?")) = vbNo Then Return False
        Return True
    End Function

    Private Function DoSaveCheck() As Boolean
        If String.IsNullOrWhiteSpace(txtSaveTemplate.Text) Then
            MsgBox(Lt("No template name is selected to be saved."), vbOKOnly + vbExclamation, Lt("Invalid Template Name"))
            Return False
        Else
            ' Items.Contains is an exact, case-sensitive string match. On confirmation, the
            ' existing server template is deleted here, before the dialog closes.
            If lsvTemplates.Items.Contains(txtSaveTemplate.Text) Then
                If MsgBox(Lt("The selected template name already exists in the list.") + Environment.NewLine + Lt("Overwrite?"), vbYesNo + vbQuestion, Lt("Overwrite?")) = vbNo Then Return False
                Dim tmpt As New Template
                If tmpt.SetTemplateByTemplateName(txtSaveTemplate.Text, "JWiz_frmSortation", Template.TemplateType.Generic) Then tmpt.DeleteTemplateOnServer()
            End If
        End If
        Return True
    End Function

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdRemoveTemplate_Click(sender As Object, e As EventArgs) Handles cmdActionExit.Click
        CompleteAction()
    End Sub

    Private Sub CompleteAction()
        If saving Then
            If Not DoSaveCheck() Then Exit Sub
        Else
            If Not DoRemoveCheck() Then Exit Sub
        End If
        cancel = False
        Close()
    End Sub

    Private Sub LsvTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lsvTemplates.SelectedIndexChanged
        SummarizeSelectedTemplates()
        ' With several items selected, SelectedItem gives only the first, so only that name is
        ' copied.
        If lsvTemplates.SelectedIndex <> -1 Then txtSaveTemplate.Text = lsvTemplates.SelectedItem.ToString
    End Sub

    Private Sub TxtSaveTemplate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSaveTemplate.KeyDown
        If e.KeyCode = Keys.Enter Then CompleteAction()
    End Sub

    Private Sub LsvTemplates_KeyDown(sender As Object, e As KeyEventArgs) Handles lsvTemplates.KeyDown
        If e.KeyCode = Keys.Enter Then CompleteAction()
    End Sub

    Private Sub TxtSaveTemplate_TextChanged(sender As Object, e As EventArgs) Handles txtSaveTemplate.TextChanged
        ' Applies only in save mode. In remove mode the button keeps the state that loading gave
        ' it.
        If saving Then cmdActionExit.Enabled = Not String.IsNullOrWhiteSpace(txtSaveTemplate.Text)
    End Sub
End Class
