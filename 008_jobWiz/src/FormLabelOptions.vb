' A modal dialog edits label output settings held in a LabelTemplate: which bundle, container and
' pallet labels are saved or printed, stacking and legal-size flags, and the printer, tray and
' folder used. SetActivetemplate is the entry point. It copies the caller's template into
' loadedTemplate, pushes it onto the controls, shows the dialog, and returns either the edited
' copy or the original. Check-box handlers route through DoStateSave and DoStatePrint so dependent
' controls stay enabled consistently. OK reads the controls back, validates the folder and matches
' the result against stored templates, while the combo box loads, saves and deletes named
' templates.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Friend Class FormLabelOptions
    ' Label Options
    ' The combo box lets label templates be saved, then loaded.

    Private loadedTemplate As LabelTemplate
    ''' <summary>
    ''' Copy of a passed-in template carrying the user-specified name, kept so that selecting that
    ''' combo entry can restore it after other templates were chosen.
    ''' </summary>
    Private userTemplate As LabelTemplate

    ' was canceled
    Private canceled As Boolean = True


    ''' <summary>
    ''' Set initial state of form based on caSortOptions value in typeAutomate. 
    ''' </summary>
    ''' <param name="parent">Form which started showing this dialog.</param>
    ''' <param name="tpl">Template to be initially set.</param>
    ''' <returns>Template to be used when printing label, or passed template if dialog was canceled</returns>
    Function SetActivetemplate(ByRef parent As System.Windows.Forms.Form, ByRef tpl As LabelTemplate) As LabelTemplate
        ' enable or disable pallet options
        Dim bEnable As Boolean

        ' Pallet controls start enabled only when the current job's sort options name a pallet
        ' type. Later check-state handlers recompute chkPalletLegalSize.Enabled from the pallet
        ' check boxes alone.
        bEnable = typeAutomate.JobFlow(JobNumber).caSortOptions.monoPalType <> ""

        lblPallet.Enabled = bEnable
        chkPalletPrint.Enabled = bEnable
        chkPalletSave.Enabled = bEnable
        chkPalletLegalSize.Enabled = bEnable

        ClearForm()
        ' Refilling the combo selects index 0, which fires the selection handler and loads the
        ' new-template entry before the passed template overwrites loadedTemplate below.
        LoadComboTemplates(String.Empty)

        If Not tpl Is Nothing Then
            loadedTemplate = New LabelTemplate
            ' Copying means edits made in the dialog never touch the caller's object, so the
            ' cancel path can return tpl as it was.
            loadedTemplate.CopyFrom(tpl)
            If tpl.Name = Li("<USER SPECIFIED>") Then
                userTemplate = New LabelTemplate
                userTemplate.CopyFrom(tpl)
                ' Inserting and selecting the entry fires the selection handler, which copies
                ' userTemplate into loadedTemplate; that is why userTemplate is filled first.
                cmbTemplatesList.Items.Insert(0, Li("<USER SPECIFIED>"))
                cmbTemplatesList.SelectedIndex = 0
            End If
            LoadTemplateToForm()
            ' When the passed settings equal a stored template, that template's name is shown;
            ' setting Text to a listed item selects it and reloads it through the handler.
            If ScanTemplates(tpl) IsNot Nothing Then
                cmbTemplatesList.Text = tpl.Name
            End If
        End If

        ' Blocks until the form closes. The Load handler runs here, but it skips its reset because
        ' loadedTemplate is already set whenever a template was passed.
        Me.ShowDialog(parent)

        ' Return loaded template, or the passed one if canceled
        If Not canceled Then
            Return loadedTemplate
        Else
            Return tpl
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the list with the new-template entry first, followed by the generic templates
    ''' stored for this form's Name. holdName is reselected if present, otherwise index 0; either
    ''' selection loads that template's settings through the handler.
    ''' </summary>
    Private Sub LoadComboTemplates(ByVal holdName As String)
        cmbTemplatesList.Items.Clear()
        cmbTemplatesList.Items.Add(Template.STR_NEW_TEMPLATE)
        For Each iterTemplate In Template.GetGenericTemplateList(Me.Name)
            cmbTemplatesList.Items.Add(iterTemplate.TemplateName)
        Next
        If cmbTemplatesList.Items.Contains(holdName) Then
            cmbTemplatesList.Text = holdName
        Else
            cmbTemplatesList.SelectedIndex = 0
        End If
    End Sub

    Private Sub ChkBundleSave_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkBundleSave.CheckStateChanged
        DoStateSave()
    End Sub

    Private Sub ChkBundlePrint_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkBundlePrint.CheckStateChanged
        DoStatePrint()
    End Sub

    Private Sub ChkContainerPrint_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkContainerPrint.CheckStateChanged
        DoStatePrint()
    End Sub

    Private Sub ChkPalletPrint_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkPalletPrint.CheckStateChanged
        DoStatePrint()
    End Sub

    Private Sub ChkContainerSave_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkContainerSave.CheckStateChanged
        DoStateSave()
    End Sub

    Private Sub ChkPalletSave_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkPalletSave.CheckStateChanged
        DoStateSave()
    End Sub

    ''' <summary>
    ''' The default check boxes call both state routines because each routine reads some of them and
    ''' also recomputes the shared stackable and legal-size enables.
    ''' </summary>
    Private Sub ChkPrinterDefault_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkPrinterDefault.CheckStateChanged
        DoStateSave()
        DoStatePrint()
    End Sub

    Private Sub ChkTrayDefault_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkTrayDefault.CheckStateChanged
        DoStateSave()
        DoStatePrint()
    End Sub

    Private Sub ChkPathDefault_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkPathDefault.CheckStateChanged
        DoStateSave()
        DoStatePrint()
    End Sub


    ''' <summary>
    ''' Refreshes the tray list for the newly chosen printer, passing the current tray selection
    ''' along. Nothing happens when either combo has no selection.
    ''' </summary>
    Private Sub CmbLabelPrinter_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbLabelPrinter.SelectedIndexChanged
        If cmbLabelPrinter.SelectedIndex = -1 Then
            Exit Sub
        End If
        If cmbLabelTray.SelectedIndex = -1 Then
            Exit Sub
        End If
        SetPaperBinList(SetPrinterByName(cmbLabelPrinter.SelectedItem.ToString), cmbLabelTray, cmbLabelTray.SelectedItem.ToString)
    End Sub


    ''' <summary>
    ''' Stackable and legal-size boxes are enabled when save or print is checked for their level.
    ''' Folder controls are enabled when any save box is checked, but the path box and Browse stay
    ''' locked while the default-path box is checked.
    ''' </summary>
    Private Sub DoStateSave()
        chkContainerStackable.Enabled = chkContainerSave.Checked Or chkContainerPrint.Checked
        chkContainerLegalSize.Enabled = chkContainerSave.Checked Or chkContainerPrint.Checked
        chkPalletLegalSize.Enabled = chkPalletSave.Checked Or chkPalletPrint.Checked
        chkBundleStackable.Enabled = chkBundleSave.Checked Or chkBundlePrint.Checked

        If chkBundleSave.Checked Or chkContainerSave.Checked Or chkPalletSave.Checked Then
            ' enable elements
            lblLabelSaveTo.Enabled = True
            chkPathDefault.Enabled = True
            txtLabelPath.Enabled = Not chkPathDefault.Checked
            cmdBrowse.Enabled = Not chkPathDefault.Checked
        Else
            ' disable elements
            lblLabelSaveTo.Enabled = False
            chkPathDefault.Enabled = False
            txtLabelPath.Enabled = False
            cmdBrowse.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Print counterpart of DoStateSave. The tray list is editable only when neither the printer
    ''' default nor the tray default is checked. For example, a checked default printer with an
    ''' unchecked tray default still locks the tray list, while the printer list depends on the
    ''' printer default alone.
    ''' </summary>
    Private Sub DoStatePrint()
        chkContainerStackable.Enabled = chkContainerSave.Checked Or chkContainerPrint.Checked
        chkContainerLegalSize.Enabled = chkContainerSave.Checked Or chkContainerPrint.Checked
        chkPalletLegalSize.Enabled = chkPalletSave.Checked Or chkPalletPrint.Checked
        chkBundleStackable.Enabled = chkBundleSave.Checked Or chkBundlePrint.Checked

        If chkBundlePrint.Checked Or chkContainerPrint.Checked Or chkPalletPrint.Checked Then
            ' enable elements
            lblPrintTo.Enabled = True
            lblLabelTray.Enabled = True
            chkPrinterDefault.Enabled = True
            chkTrayDefault.Enabled = True
            cmbLabelTray.Enabled = Not chkPrinterDefault.Checked And Not chkTrayDefault.Checked
            cmbLabelPrinter.Enabled = Not chkPrinterDefault.Checked
        Else
            ' disable elements 
            lblPrintTo.Enabled = False
            lblLabelTray.Enabled = False
            chkPrinterDefault.Enabled = False
            chkTrayDefault.Enabled = False
            cmbLabelPrinter.Enabled = False
            cmbLabelTray.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each selection discards the current control values. The user-specified entry restores
    ''' userTemplate, and any other name, including the new-template entry, is read from the Access
    ''' settings file opened read-only. Delete is disabled for built-in templates.
    ''' </summary>
    Private Sub CmbTemplatesList_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbTemplatesList.SelectedIndexChanged
        ClearForm()
        loadedTemplate = New LabelTemplate
        If cmbTemplatesList.Text = Li("<USER SPECIFIED>") Then
            loadedTemplate.CopyFrom(userTemplate)
        Else
            ' Load template
            Using dboleDb As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                loadedTemplate.LoadTemplate(cmbTemplatesList.Text, dboleDb)
            End Using
        End If
        If JSONGenericTemplate.IsInternalTemplate(cmbTemplatesList.Text, "FormLabelOptions") Then
            cmdDelete.Enabled = False
        Else
            cmdDelete.Enabled = True
        End If
        LoadTemplateToForm()
    End Sub


    Private Sub CmdBrowse_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdBrowse.Click
        Dim sNewPath As String
        sNewPath = GetFolder(Me.Handle.ToInt32, txtLabelPath.Text, Lt("Select a folder for the label files"), False, True)
        ' An empty result from the folder picker keeps the old path, while a chosen folder gets a
        ' trailing separator. Validation then runs at once so the error label updates.
        txtLabelPath.Text = If(Len(sNewPath) > 0, AddDirSep(sNewPath), txtLabelPath.Text)
        TxtLabelPath_Validating(txtLabelPath, New CancelEventArgs(False))
    End Sub

    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdDelete_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDelete.Click
        Dim LocalTemplate As Template = New Template()
        ' Built-in templates only produce a message. Otherwise the template is deleted on the
        ' server, and the list is rebuilt with the first entry selected, which reloads blank
        ' settings.
        LocalTemplate.SetTemplateByTemplateName(cmbTemplatesList.Text, "FormLabelOptions", Template.TemplateType.Generic)
        If JSONGenericTemplate.IsInternalTemplate(cmbTemplatesList.Text, "FormLabelOptions") Then
            MsgBox(Lt("You can't delete defaults."), MsgBoxStyle.OkOnly, "iAddress™")
        Else
            LocalTemplate.DeleteTemplateOnServer()
            ClearForm()
            loadedTemplate = New LabelTemplate
            LoadComboTemplates(String.Empty)
            cmbTemplatesList.SelectedIndex = 0
        End If
    End Sub


    Private Sub CmdEdit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdEdit.Click
        Dim templateName As String
        Dim isModified As Boolean = False
        ' Captures the controls into loadedTemplate before naming. It is saved only when
        ' SetGenericTemplateName reports a change, and the rebuilt list then reselects
        ' loadedTemplate.Name.
        SetLoadedTemplate()
        templateName = cmbTemplatesList.Text
        isModified = Template.SetGenericTemplateName(templateName, "FormLabelOptions")
        If isModified Then
            loadedTemplate.Name = templateName
            loadedTemplate.Save()
        End If
        LoadComboTemplates(loadedTemplate.Name)
    End Sub

    Private Sub CmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOk.Click
        SetLoadedTemplate()
        Dim pathArgs As New CancelEventArgs(False)
        ' A failing folder leaves the dialog open with the error shown. Controls were already
        ' copied into loadedTemplate, so a later cancel still returns the caller's template.
        TxtLabelPath_Validating(txtLabelPath, pathArgs)
        If pathArgs.Cancel Then
            Exit Sub
        End If
        Dim tpl = ScanTemplates(loadedTemplate)
        If tpl IsNot Nothing Then
            loadedTemplate = tpl
        Else
            ' Unmatched settings take the user-specified name, so the next SetActivetemplate call
            ' recreates that combo entry for them.
            loadedTemplate.Name = Li("<USER SPECIFIED>")
        End If
        canceled = False
        Me.Close()
    End Sub


    Private Sub FormLabelOptions_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        ' A reset happens only when the dialog is shown without SetActivetemplate having supplied
        ' a template.
        If loadedTemplate Is Nothing Then
            loadedTemplate = New LabelTemplate
            ClearForm()
            LoadComboTemplates(String.Empty)
        End If
    End Sub


    ''' <summary>
    ''' Unchecks every box, refills the printer list, fills the trays for the selected printer if
    ''' there is one, and sets the folder to the user's output path. Unchecking fires the handlers,
    ''' so the enable states follow.
    ''' </summary>
    Private Sub ClearForm()
        chkBundleSave.CheckState = CheckState.Unchecked
        chkBundlePrint.CheckState = CheckState.Unchecked
        chkBundleStackable.CheckState = CheckState.Unchecked
        chkContainerSave.CheckState = CheckState.Unchecked
        chkContainerPrint.CheckState = CheckState.Unchecked
        chkContainerStackable.CheckState = CheckState.Unchecked
        chkContainerLegalSize.CheckState = CheckState.Unchecked
        chkPalletSave.CheckState = CheckState.Unchecked
        chkPalletPrint.CheckState = CheckState.Unchecked
        chkPalletLegalSize.CheckState = CheckState.Unchecked

        chkPrinterDefault.CheckState = CheckState.Unchecked
        chkTrayDefault.CheckState = CheckState.Unchecked
        chkPathDefault.CheckState = CheckState.Unchecked

        SetPrinterList(cmbLabelPrinter, "")
        If cmbLabelPrinter.SelectedIndex <> -1 Then
            SetPaperBinList(SetPrinterByName(cmbLabelPrinter.SelectedItem.ToString), cmbLabelTray, "")
        End If
        txtLabelPath.Text = AddDirSep(GetUserOutputPath())
    End Sub

    ''' <summary>
    ''' Starts from the incoming Cancel value, so a valid folder clears the error text without
    ''' clearing a Cancel set earlier. A missing folder is reported before write access is tested.
    ''' </summary>
    Private Sub TxtLabelPath_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles txtLabelPath.Validating
        Dim cancel = eventArgs.Cancel
        If Dir(txtLabelPath.Text, FileAttribute.Directory) = "" Then
            lblLabelPathError.Text = Lt("Directory doesn't exist!")
            cancel = True
        Else
            If CanWriteToPath(txtLabelPath.Text) = False Then
                lblLabelPathError.Text = Lt("Cannot write to this directory!")
                cancel = True
            Else
                lblLabelPathError.Text = ""
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Reverse of LoadTemplateToForm. The tray is stored 1-based: SelectedIndex 2 stores 3, and no
    ''' selection (-1) stores 0.
    ''' </summary>
    Private Sub SetLoadedTemplate()
        With loadedTemplate
            .BundleSave = (chkBundleSave.CheckState = CheckState.Checked)
            .BundlePrint = (chkBundlePrint.CheckState = CheckState.Checked)
            .BundleStack = (chkBundleStackable.CheckState = CheckState.Checked)
            .ContainerSave = (chkContainerSave.CheckState = CheckState.Checked)
            .ContainerPrint = (chkContainerPrint.CheckState = CheckState.Checked)
            .ContainerStack = (chkContainerStackable.CheckState = CheckState.Checked)
            .ContainerLegal = (chkContainerLegalSize.CheckState = CheckState.Checked)
            .PalletSave = (chkPalletSave.CheckState = CheckState.Checked)
            .PalletPrint = (chkPalletPrint.CheckState = CheckState.Checked)
            .PalletLegal = (chkPalletLegalSize.CheckState = CheckState.Checked)

            .LabelPath = AddDirSep(txtLabelPath.Text)
            .LabelPrinter = cmbLabelPrinter.Text
            .LabelTray = cmbLabelTray.SelectedIndex + 1

            .DefaultPath = (chkPathDefault.CheckState = CheckState.Checked)
            .DefaultPrinter = (chkPrinterDefault.CheckState = CheckState.Checked)
            .DefaultTray = (chkTrayDefault.CheckState = CheckState.Checked)
        End With
    End Sub

    Private Sub LoadTemplateToForm()
        With loadedTemplate
            chkBundleSave.Checked = .BundleSave
            chkBundlePrint.Checked = .BundlePrint
            chkBundleStackable.Checked = .BundleStack
            chkContainerSave.Checked = .ContainerSave
            chkContainerPrint.Checked = .ContainerPrint
            chkContainerStackable.Checked = .ContainerStack
            chkContainerLegalSize.Checked = .ContainerLegal
            chkPalletSave.Checked = .PalletSave
            chkPalletPrint.Checked = .PalletPrint
            chkPalletLegalSize.Checked = .PalletLegal


            txtLabelPath.Text = .LabelPath
            ' The printer is set before the tray because its selection handler can rebuild the
            ' tray list. The tray index is applied only below the item count, so LabelTray 3 with
            ' two trays leaves the current tray. LabelTray 0 gives -1, which clears the selection.
            cmbLabelPrinter.SelectedIndex = FindCBIndex(cmbLabelPrinter, .LabelPrinter)
            If (.LabelTray - 1) < cmbLabelTray.Items.Count Then
                cmbLabelTray.SelectedIndex = .LabelTray - 1
            End If
            ' Default boxes are set last; their handlers then lock or unlock the printer, tray and
            ' folder controls to match.
            chkPrinterDefault.Checked = .DefaultPrinter
            chkTrayDefault.Checked = .DefaultTray
            chkPathDefault.Checked = .DefaultPath
        End With
    End Sub

    Private Sub FormLabelOptions_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Captions are refreshed once the form is visible.
        UpdateCaptions(Me)
    End Sub

    ''' <summary>
    ''' Linear search of the templates from tpl.GetTemplates using LabelTemplate.Equals. It returns
    ''' the first stored match or Nothing when none matches, including when the list is empty.
    ''' </summary>
    Private Function ScanTemplates(tpl As LabelTemplate) As LabelTemplate
        Dim tplList = tpl.GetTemplates()
        For Each elem In tplList
            If tpl.Equals(elem) Then
                Return elem
            End If
        Next
        Return Nothing
    End Function
End Class
