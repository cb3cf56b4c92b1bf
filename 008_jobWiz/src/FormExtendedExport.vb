' Collects the settings for an extended export of the current job's selected table: the output
' format and file, which record categories to include, the record order, and which columns to
' write and in what order. A caller sets the capability flags through DoPart, which shows the form
' modally. Load then resets the controls from those flags, fills the template list and restores
' the last export type. DoPart returns True only when Export was pressed. Columns move between the
' available and selected lists by buttons, quick-select categories and drag-and-drop, and named
' templates can be loaded, saved and deleted.
Imports System.IO
Imports ADODB
Imports CanlcpCLI
Imports jobWiz.modGenericError
Imports jobWiz.JobAutomation
Imports System.Windows.Forms

Friend Class FormExtendedExport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result returned by DoPart. DoPart clears it before showing the form, and only
    ''' CmdExport_Click sets it True, so closing the form any other way reports no export.
    ''' </summary>
    Private proceed As Boolean
    ''' <summary>
    ''' Capability flags copied in by DoPart before ShowDialog. They must be set before Load runs,
    ''' because ResetJobDefaults and PopulateFields read them to enable controls and to choose the
    ''' default selected columns.
    ''' </summary>
    Private hasSort As Boolean
    Private hasCorrection As Boolean
    Private hasNCOA As Boolean
    Private hasCMA As Boolean
    Private hasCDL As Boolean
    Private isMachineable As Boolean

    ''' <summary>
    ''' Set True when a template named in the combo is found and applied to the form, and False when
    ''' it is not found or when the new-template entry is chosen.
    ''' </summary>
    Private templateLoaded As Boolean
    ''' <summary>
    ''' Reentrancy guard. While it is True, changing the template combo's items or selection does
    ''' not trigger another template load from CmbExtExportTemplate_SelectedIndexChanged.
    ''' </summary>
    Private loadingExtExportTemplate As Boolean
    Private activeExtExportTemplate As String

    ''' <summary>
    ''' Column categories for the quick-select buttons. They are passed around as the digit strings
    ''' produced by CStr, so DoQuickSelect callers and CheckFieldSelect must both use CStr on these
    ''' members to match.
    ''' </summary>
    Private Enum QUICK_SELECT
        ORIGINAL_ALL = 0
        ORIGINAL_ADDRESS = 1
        CORRECTION = 2
        ADDRESS_COMPONENTS = 3
        SORT = 4
    End Enum

    ''' <summary>
    ''' Value names under which the last export type and the list-order leading-zero choice are kept
    ''' between sessions.
    ''' </summary>
    Private Const OPT_EXPORT_TYPE As String = "OPT_EXPORT_TYPE"
    Private Const OPT_LISTORDER_LEADZERO As String = "OPT_LISTORDER_LEADZERO"

    Private Sub DebugAddStuff()
    End Sub

    Private Sub ChkUncoded_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUncoded.CheckStateChanged

        ' A CheckState of 1 means Checked, so the Canadian-only option can be used only while
        ' uncoded records are included.
        chkUncodedCanadian.Enabled = chkUncoded.CheckState = 1
    End Sub

    Private Sub CmbExportType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbExportType.TextChanged

        RefreshExportTypeOptions()
    End Sub

    Private Sub CmbExportType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbExportType.SelectedIndexChanged

        RefreshExportTypeOptions()
    End Sub

    Private Sub CmdAddressComponents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddressComponents.Click

        DoQuickSelect(CStr(QUICK_SELECT.ADDRESS_COMPONENTS))
    End Sub

    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        Dim filter As String
        filter = ""

        ' With no export type chosen, index 0 is forced. This also fires SelectedIndexChanged and
        ' refreshes the format-specific controls.
        If cmbExportType.SelectedIndex = -1 Then
            cmbExportType.SelectedIndex = 0
        End If
        Select Case cmbExportType.SelectedItem.ToString()
            Case "MS Access ACCDB" : filter = "Office 365 Access (*.accdb)|*.accdb"
            Case "Access 2000" : filter = "Access 2000 (*.mdb)|*.mdb"
            Case "DBase III", "DBase IV", "DBase V" : filter = "dBase/Foxpro (*.dbf)|*.dbf"
            Case "Excel 97" : filter = "Excel (*.xls)|*.xls"
            ' Each filter has one description and one pattern. The pattern after the last bar
            ' later supplies the default extension.
            Case "Excel 2007 (XLSX)" : filter = Le("Excel 2007 (*.xlsx)|*.xlsx")
            Case "Comma Delimited" : filter = "Comma Separated Values (*.csv)|*.csv"
            Case "Tab Delimited" : filter = "Tab Delimited (*.tab)|*.tab"
            Case "Fixed Length" : filter = "Text (*.txt)|*.txt"
            Case "Specify Delimiter" : filter = "Text (*.txt)|*.txt"
        End Select

        Using ofd As New SaveFileDialog
            ofd.Title = Lt("Export Filename")
            ' The text box is split into a name and a folder so the dialog opens where the
            ' previous file was. When the box holds no name, the job name of the first job flow
            ' entry is offered instead.
            Dim inFileName = StripPathName(txtFilename.Text)
            ofd.Filter = filter
            ofd.InitialDirectory = StripFileName(txtFilename.Text)
            If inFileName <> "" Then
                ofd.FileName = inFileName
            Else
                ofd.FileName = typeAutomate.JobFlow(0).JOBNAME
            End If
            ofd.CheckPathExists = True
            ofd.OverwritePrompt = True
            ' The default extension is taken from the filter's final pattern: "Excel
            ' (*.xls)|*.xls" gives "*.xls", and Path.GetExtension turns that into ".xls".
            ofd.DefaultExt = Path.GetExtension(filter.Substring(filter.LastIndexOf("|") + 1))

            ' On cancel the text box keeps its previous file name.
            If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ofd.FileName = ofd.FileName
            If ofd.FileName <> "" Then
                txtFilename.Text = ofd.FileName
            End If
        End Using


    End Sub

    Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click

        Me.Close()
    End Sub

    Private Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click

        ' A blank or all-space file name blocks the export, and the form stays open so it can be
        ' corrected.
        If Trim(txtFilename.Text) = "" Then
            IAddressMessage(Nothing, MessageType.Error_Renamed, Lt("No file name specified"), Lt("No File Name"), False)
            Exit Sub
        End If

        ' The last-used export type is stored before the job options are written, so the next time
        ' the form opens it starts on this format.
        SavePreviousExportOptions()
        SaveOptionsToJob(typeAutomate.JobFlow(JobNumber).automationExportOption.ExtendedExport)

        proceed = True
        Me.Close()
    End Sub

    Private Sub CmdFieldDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldDown.Click
        Dim retVal As Boolean
        Dim down As Integer

        ' down is the lowest index that a selected block pinned at the bottom may occupy. Selected
        ' items already at the bottom stay put instead of wrapping. For example, in [A,B,C,D] with
        ' B and D selected, D stays at index 3 and B swaps with C, giving [A,C,B,D].
        down = lstSelectedFields.Items.Count - 1

        ' Walking from the bottom up means a moved item is not met again in the same pass.
        For i As Integer = lstSelectedFields.Items.Count - 1 To 0 Step -1
            retVal = False
            If lstSelectedFields.GetSelected(i) Then
                If i = down Then retVal = True
                down = down - 1

                If Not retVal Then
                    'INSERT ONE BELOW, THEN DELETE AT TWO BELOW
                    lstSelectedFields.Items.Insert(i, lstSelectedFields.Items(i + 1)) 'ADD
                    ' Inserting the next item's copy at i shifts the original next item to i+2, so
                    ' removing that completes the swap.
                    lstSelectedFields.Items.RemoveAt(i + 2)
                    lstSelectedFields.SelectedIndex = i + 1
                    lstSelectedFields.SetSelected(i, False)
                    lstSelectedFields.SetSelected(i + 1, True)
                End If
            End If
        Next i
    End Sub

    Private Sub CmdFieldUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFieldUp.Click
        Dim i As Integer
        Dim up As Integer
        Dim retVal As Boolean

        ' up mirrors down in CmdFieldDown_Click. Selected items already packed at the top stay
        ' put. For example, in [A,B,C,D] with A and C selected, A stays and C swaps with B, giving
        ' [A,C,B,D].
        up = 0
        For i = 0 To lstSelectedFields.Items.Count - 1
            retVal = False
            If lstSelectedFields.GetSelected(i) Then
                If i = up Then retVal = True
                up = up + 1

                If Not retVal Then
                    lstSelectedFields.Items.Insert(i - 1, lstSelectedFields.Items(i)) 'ADD
                    ' After inserting a copy at i-1, the moved item itself sits at i+1, so
                    ' removing that completes the swap.
                    lstSelectedFields.Items.RemoveAt(i + 1)
                    lstSelectedFields.SelectedIndex = i - 1
                    lstSelectedFields.SetSelected(i, False)
                    lstSelectedFields.SetSelected(i - 1, True)
                End If
            End If
        Next i
    End Sub

    Private Sub CmdInputOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInputOrder.Click

        ReOrderSelectedFields()
    End Sub

    Private Sub CmdOriginalAddressFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOriginalAddressFields.Click

        DoQuickSelect(CStr(QUICK_SELECT.ORIGINAL_ADDRESS))
    End Sub

    Private Sub CmdSelectField_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectField.Click
        Dim i As Integer
        Dim up As Integer
        Dim max As Integer

        ' up tracks the lowest index that was moved, so that after the move the item now in that
        ' slot gets the selection and the user can keep moving items.
        up = -1
        i = 0
        max = lstAvailableFields.Items.Count

        While Not (i > (max - 1))
            If lstAvailableFields.GetSelected(i) Then
                If up = -1 Or i < up Then up = i
                lstSelectedFields.Items.Add(lstAvailableFields.Items(i))
                ' i is not advanced after a removal, because the next item has slid into slot i.
                ' Only max shrinks.
                lstAvailableFields.Items.RemoveAt(i)
                max = max - 1
            Else
                i = i + 1
            End If
        End While

        ' The restored selection is clamped to the last remaining item. For example, moving B and
        ' C from [A,B,C] leaves [A] with up=1, which becomes 0 and selects A. When the list is
        ' empty, up ends at -1 and nothing is selected.
        If Not up < lstAvailableFields.Items.Count Then up = lstAvailableFields.Items.Count - 1
        If Not up < 0 Then lstAvailableFields.SetSelected(up, True)
    End Sub

    ''' <summary>
    ''' Moves every available column that CheckFieldSelect accepts for the category to the end of
    ''' the selected list, keeping their relative order. Already-selected columns are not examined.
    ''' </summary>
    Private Sub DoQuickSelect(ByVal selection As String)
        Dim i As Integer
        Dim max As Integer
        Dim thisField As String

        i = 0
        max = lstAvailableFields.Items.Count
        While Not (i > (max - 1))
            thisField = lstAvailableFields.Items(i).ToString
            If CheckFieldSelect(selection, thisField) Then
                lstSelectedFields.Items.Add(thisField)
                lstAvailableFields.Items.RemoveAt(i)
                max = max - 1
            Else
                i = i + 1
            End If
        End While

    End Sub

    ''' <summary>
    ''' Rebuilds the selected list in the table's column order by scanning the table's fields and
    ''' keeping each selected name that matches one. Names that match no column are dropped. Lists
    ''' of zero or one item are left alone.
    ''' </summary>
    Private Sub ReOrderSelectedFields()
        Dim rsTemp As Recordset
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim selected() As String
        selected = {}

        If lstSelectedFields.Items.Count - 1 <= 0 Then
            Exit Sub
        End If

        rsTemp = dbJobWiz.OpenRecordSet(typeAutomate.JobFlow(JobNumber).selectedTable)
        k = 0
        For j = 0 To rsTemp.Fields.Count - 1

            For i = 0 To lstSelectedFields.Items.Count - 1
                If rsTemp.Fields(j).Name = lstSelectedFields.Items(i).ToString Then
                    ' The array grows by one per match, so its length equals the number of kept
                    ' names.
                    ReDim Preserve selected(k)
                    selected(k) = lstSelectedFields.Items(i).ToString
                    k += 1
                End If
            Next i
        Next j

        rsTemp.Close()

        ' The list is cleared only after the table is read, so it is never left empty if opening
        ' the recordset fails.
        lstSelectedFields.Items.Clear()
        For i = 0 To selected.Length - 1
            lstSelectedFields.Items.Add(selected(i))
        Next


    End Sub

    ''' <summary>
    ''' Maps a quick-select category to the matching field test. ORIGINAL_ALL takes every field that
    ''' the machineable-aware address test rejects, and SORT uses the machineable-aware sort test.
    ''' </summary>
    Private Function CheckFieldSelect(ByVal selection As String, ByVal field As String) As Boolean
        Select Case selection
            Case CStr(QUICK_SELECT.ORIGINAL_ALL) : Return Not IsFieldiAddress(field, isMachineable)
            Case CStr(QUICK_SELECT.ORIGINAL_ADDRESS) : Return IsFieldiAddressOrig(field)
            Case CStr(QUICK_SELECT.CORRECTION) : Return IsFieldCorrected(field)
            Case CStr(QUICK_SELECT.ADDRESS_COMPONENTS) : Return IsFieldComponent(field)
            Case CStr(QUICK_SELECT.SORT) : Return IsFieldiAddressSortCan(field, isMachineable)
        End Select
    End Function

    Private Sub CmdSelectInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectInput.Click

        DoQuickSelect(CStr(QUICK_SELECT.ORIGINAL_ALL))
    End Sub

    Private Sub CmdSortFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSortFields.Click

        DoQuickSelect(CStr(QUICK_SELECT.SORT))
    End Sub

    Private Sub CmdCorrectionFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCorrectionFields.Click
        DoQuickSelect(CStr(QUICK_SELECT.CORRECTION))
    End Sub

    Private Sub CmdUnselectField_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUnselectField.Click
        Dim i As Integer
        Dim up As Integer
        Dim max As Integer

        up = -1
        i = 0
        ' Same move-and-reselect logic as CmdSelectField_Click, in the opposite direction.
        ' Returned columns are appended to the end of the available list.
        max = lstSelectedFields.Items.Count

        While Not (i > (max - 1))
            If lstSelectedFields.GetSelected(i) Then
                If up = -1 Or i < up Then up = i
                lstAvailableFields.Items.Add(lstSelectedFields.Items(i))
                lstSelectedFields.Items.RemoveAt(i)
                max = max - 1
            Else
                i = i + 1
            End If
        End While

        If Not up < lstSelectedFields.Items.Count Then up = lstSelectedFields.Items.Count - 1
        If Not up < 0 Then lstSelectedFields.SetSelected(up, True)
    End Sub

    Private Sub FormExtendedExport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Order matters here. Defaults are built from the capability flags first, then the
        ' template list is filled with its reentrancy guard set so no template is applied, and
        ' then the saved export type overrides the default format.
        ResetJobDefaults()
        LoadExtExportTemplates("")

        LoadPreviousExportOptions()
        ' Sets the Canadian-only option's enabled state directly, because CheckStateChanged does
        ' not fire when the starting state is kept.
        chkUncodedCanadian.Enabled = (chkUncoded.CheckState = 1)

        DebugAddStuff()
    End Sub

    ''' <summary>
    ''' Refills the template combo with the new-template entry followed by the names returned for
    ''' this form. It selects selectedTemplate, or the combo's current text when none is given, if
    ''' that name is in the list, and index 0 otherwise.
    ''' </summary>
    Private Sub LoadExtExportTemplates(ByVal selectedTemplate As String)
        If loadingExtExportTemplate Then Exit Sub

        If String.IsNullOrWhiteSpace(selectedTemplate) AndAlso Not String.IsNullOrWhiteSpace(cmbExtExportTemplate.Text) Then
            selectedTemplate = cmbExtExportTemplate.Text
        End If

        Try
            ' While the guard is set, the selection changes made here do not load a template into
            ' the form. The Finally block ensures the guard is cleared even if fetching the list
            ' throws.
            loadingExtExportTemplate = True
            Dim ngTemplateList As List(Of JSONGenericTemplate)
            ngTemplateList = Template.GetGenericTemplateList(Me.Name)

            cmbExtExportTemplate.Items.Clear()
            cmbExtExportTemplate.Items.Add(Template.STR_NEW_TEMPLATE)
            For Each ngTemplate In ngTemplateList
                cmbExtExportTemplate.Items.Add(ngTemplate.TemplateName)
            Next

            If Not String.IsNullOrWhiteSpace(selectedTemplate) AndAlso cmbExtExportTemplate.Items.Contains(selectedTemplate) Then
                cmbExtExportTemplate.SelectedItem = selectedTemplate

            Else
                cmbExtExportTemplate.SelectedIndex = 0
            End If
        Finally
            loadingExtExportTemplate = False
        End Try

    End Sub

    ''' <summary>
    ''' Restores every control to the defaults implied by the capability flags and refills both
    ''' column lists from the job's selected table. Template loading calls it first so that a
    ''' template applies on top of a clean form.
    ''' </summary>
    Private Sub ResetJobDefaults()

        cmbExportType.Items.Clear()
        cmbExportType.Items.Add("MS Access ACCDB")
        cmbExportType.Items.Add("Access 2000")
        cmbExportType.Items.Add("DBase III")
        cmbExportType.Items.Add("DBase IV")
        cmbExportType.Items.Add("DBase V")
        cmbExportType.Items.Add("Excel 97")
        cmbExportType.Items.Add("Excel 2007 (XLSX)")
        cmbExportType.Items.Add("Comma Delimited")
        cmbExportType.Items.Add("Tab Delimited")
        cmbExportType.Items.Add("Fixed Length")
        cmbExportType.Items.Add("Specify Delimiter")
        ' Selecting index 0 fires the export-type change events, which refresh the format-specific
        ' controls.
        cmbExportType.SelectedIndex = 0

        'SET AVAILABLE RECORD TYPES FOR SELECTION
        optSortOrder.Enabled = hasSort
        optReverseSortOrder.Enabled = hasSort
        EnableFrame(fraSort, hasSort)
        cmdSortFields.Enabled = hasSort
        chkUncodedAtEnd.Enabled = hasSort
        EnableFrame(fraCorrectionTypes, hasCorrection)
        cmdCorrectionFields.Enabled = hasCorrection
        cmdAddressComponents.Enabled = hasCorrection
        EnableFrame(fraNcoaCma, hasNCOA Or hasCMA Or hasCDL)
        chkCDL.Enabled = hasCDL
        chkCMA.Enabled = hasCMA
        chkNCOAMatchBusiness.Enabled = hasNCOA
        chkNCOAMatches.Enabled = hasNCOA
        chkNCOAMatchFamily.Enabled = hasNCOA
        chkNCOAMatchIndividual.Enabled = hasNCOA
        chkNixies.Enabled = hasNCOA
        chkNonmatches.Enabled = hasNCOA
        chkUnmatcheable.Enabled = hasNCOA
        ' QR code options are available only when the import has a nonzero campaign ID. Otherwise
        ' they are also unchecked, so a template or an earlier state cannot leave them selected.
        If ImpFile.QRCampaignID <> 0 Then
            chkQRCode.Enabled = True
            chkQRCodeHit.Enabled = True
            chkQRCodeMiss.Enabled = True
        Else
            chkQRCode.Enabled = False
            chkQRCodeHit.Enabled = False
            chkQRCodeMiss.Enabled = False
            chkQRCode.Checked = False
            chkQRCodeHit.Checked = False
            chkQRCodeMiss.Checked = False
        End If

        cmbAscending.Items.Clear()
        cmbAscending.Items.Add(Lt("Ascending"))
        cmbAscending.Items.Add(Lt("Descending"))
        ' RefreshOrder below re-derives the enabled state of the label, field and direction
        ' controls from the user-defined option, so the lasting effect of these lines is on
        ' optUserDefinedField itself.
        optUserDefinedField.Enabled = Not hasSort
        cmbAscending.Enabled = Not hasSort
        cmbOrderByField_FieldName.Enabled = Not hasSort
        lblField.Enabled = Not hasSort

        'SETS ORDER DEFAULTS
        RefreshOrder()
        ' If this changes the checked state, the CheckedChanged handler runs RefreshOrder again.
        optOriginalOrder.Checked = True

        PopulateFields(True, True)

    End Sub

    ''' <summary>
    ''' Entry point for callers. It stores the capability flags, shows the form modally, and returns
    ''' True only if the user pressed Export with a file name. On True, the options have already
    ''' been written to the current job.
    ''' </summary>
    Public Function DoPart(inHasSort As Boolean, inHasCorrection As Boolean, inHasNCOA As Boolean, inHasCMA As Boolean, inIsMachineable As Boolean, inHasCDL As Boolean) As Boolean
        hasSort = inHasSort
        hasCorrection = inHasCorrection
        hasNCOA = inHasNCOA
        hasCMA = inHasCMA
        hasCDL = inHasCDL
        isMachineable = inIsMachineable

        proceed = False
        ShowDialog()

        Return proceed
    End Function

    Private Sub LoadPreviousExportOptions()

        ' A missing or blank stored value yields "0". That matches no item, so index 0 stays
        ' selected.
        Dim exportType As String = LoadPreviousExportOption(OPT_EXPORT_TYPE, CStr(0))
        cmbExportType.SelectedIndex = 0
        ' The stored export type is matched by exact item text. A stored name not in the list
        ' leaves the first format selected.
        For I = 0 To cmbExportType.Items.Count - 1
            If cmbExportType.Items.Item(I).ToString = exportType Then
                cmbExportType.SelectedIndex = I
                Exit For
            End If
        Next

        chkListorderLeadingZero.Checked = GetAnyBoolean(LoadPreviousExportOption(OPT_LISTORDER_LEADZERO, CStr(0)))

        ' Called explicitly because the selection may not have changed, in which case no change
        ' event refreshes the format controls.
        RefreshExportTypeOptions()

    End Sub

    Private Sub SavePreviousExportOptions()
        ' With no export type selected, nothing is stored, including the leading-zero option.
        If cmbExportType.SelectedIndex = -1 Then GoTo done
        SavePreviousExportOption(OPT_EXPORT_TYPE, cmbExportType.SelectedItem.ToString)
        SavePreviousExportOption(OPT_LISTORDER_LEADZERO, CStr(chkListorderLeadingZero.CheckState))
done:
    End Sub

    Private Function LoadPreviousExportOption(ByVal opt As String, ByVal default_Renamed As String) As String
        Dim answer As String
        answer = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\ExportOptions", opt, "", True)
        ' Blank and all-whitespace values count as unset and return the caller's default.
        If String.IsNullOrWhiteSpace(answer) Then
            Return default_Renamed
        Else
            Return answer
        End If
    End Function

    Private Sub SavePreviousExportOption(ByVal opt As String, ByVal val_Renamed As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\ExportOptions", opt, val_Renamed)
    End Sub

    ''' <summary>
    ''' Copies every control's state into the job's extended-export options and marks the export to
    ''' run. The caller passes the current job's options ByRef, so these values become part of the
    ''' job.
    ''' </summary>
    Private Sub SaveOptionsToJob(ByRef ExportOptions As ExtendedExportOptions)

        With ExportOptions
            .doExport = True

            .accentModeDOS = optDosOEM427.Checked

            ' Falls back to the first export type's text when nothing is selected, so exportType
            ' is never left empty.
            .exportType = If(cmbExportType.SelectedIndex = -1, cmbExportType.Items(0).ToString(), cmbExportType.SelectedItem.ToString)
            .fileName = Me.txtFilename.Text
            .includeAuditLog = (chkAuditLog.CheckState = CheckState.Checked)
            .listorderLeadingZeros = (chkListorderLeadingZero.CheckState = CheckState.Checked)
            ' An empty characterSet is left when UTF-8 is not chosen.
            .characterSet = ""
            If optUTF8.Checked Then
                .characterSet = "65001" ' Code page number for UTF-8 charset
            End If

            'SAVE ORDER
            If optOriginalOrder.Checked Then .order = 0
            If optReverseOrder.Checked Then .order = 1
            If optSortOrder.Checked Then .order = 2
            If optReverseSortOrder.Checked Then .order = 3
            If optUserDefinedField.Checked Then
                .order = 4
                .orderByField_FieldName = Me.cmbOrderByField_FieldName.Text
                Select Case Me.cmbAscending.Text
                    ' Matches against the same Lt("Ascending") text that ResetJobDefaults loads
                    ' into cmbAscending. Any other text, including an empty one, means descending.
                    Case Lt("Ascending") : .orderByField_Ascending = True
                    Case Else : .orderByField_Ascending = False
                End Select
            End If

            .orderReverseInBundles = chkReverseInBundles.CheckState = CheckState.Checked

            .selectCDL = (chkCDL.CheckState = CheckState.Checked)
            .selectCMA = (chkCMA.CheckState = CheckState.Checked)
            .selectQRcodes = (chkQRCode.CheckState = CheckState.Checked)
            .selectQRcodeHit = (chkQRCodeHit.CheckState = CheckState.Checked)
            .selectQRcodeMiss = (chkQRCodeMiss.CheckState = CheckState.Checked)
            .selectCorrected = (chkCorrected.CheckState = CheckState.Checked)
            .selectForeign = (chkForeign.CheckState = CheckState.Checked)
            .selectNCOAMatches = (chkNCOAMatches.CheckState = CheckState.Checked)
            .selectNCOAMatchesBusiness = (chkNCOAMatchBusiness.CheckState = CheckState.Checked)
            .selectNCOAMatchesFamily = (chkNCOAMatchFamily.CheckState = CheckState.Checked)
            .selectNCOAMatchesIndividual = (chkNCOAMatchIndividual.CheckState = CheckState.Checked)
            .selectNCOANixies = (chkNixies.CheckState = CheckState.Checked)
            .selectNCOANonmatches = (chkNonmatches.CheckState = CheckState.Checked)
            .selectNCOAUnmatcheables = (chkUnmatcheable.CheckState = CheckState.Checked)
            .selectQuestionable = (chkQuestionable.CheckState = CheckState.Checked)
            .selectSorted = (chkSorted.CheckState = CheckState.Checked)
            .selectUncoded = (chkUncoded.CheckState = CheckState.Checked)
            .selectUncodedCAOnly = (chkUncodedCanadian.CheckState = CheckState.Checked)
            .selectUncorrectable = (chkUncorrectable.CheckState = CheckState.Checked)
            .selectValid = (chkValid.CheckState = CheckState.Checked)
            ' The selected list is written in display order, which is the column order of the
            ' export.
            .selectedFields.Clear()
            For s As Integer = 0 To lstSelectedFields.Items.Count - 1
                .selectedFields.Add(lstSelectedFields.Items(s).ToString)
            Next
            .txtFieldQuotes = (chkAddQuotes.CheckState = CheckState.Checked)
            .txtHeaders = (chkHeaders.CheckState = CheckState.Checked)
            .txtSpecifyDelimiter = txtSpecifyDelimiter.Text
            .uncodedAtEnd = (chkUncodedAtEnd.CheckState = CheckState.Checked)

        End With

    End Sub

    ''' <summary>
    ''' Shows only the controls that apply to the chosen format. Every optional control is hidden
    ''' first, then the delimited formats reveal quotes, headers and the character options, and
    ''' "Specify Delimiter" also reveals the delimiter box.
    ''' </summary>
    Private Sub RefreshExportTypeOptions()

        If cmbExportType.SelectedIndex = -1 Then Exit Sub

        chkAddQuotes.Visible = False
        chkHeaders.Visible = False
        lblSpecifyDelimiter.Visible = False
        txtSpecifyDelimiter.Visible = False
        fraFrenchCharOptions.Visible = False

        Select Case cmbExportType.SelectedItem.ToString
            ' Database, spreadsheet and fixed-length formats keep every optional control hidden.
            Case "MS Access ACCDB", "Access 2000", "Excel 97", "Excel 2007 (XLSX)", "Fixed Length"

            Case "DBase III", "DBase IV", "DBase V"

            Case "Comma Delimited", "Tab Delimited"
                chkAddQuotes.Visible = True
                ' Choosing a delimited format re-checks field quoting each time, replacing any
                ' earlier choice.
                chkAddQuotes.CheckState = CheckState.Checked
                chkHeaders.Visible = True
                fraFrenchCharOptions.Visible = True

            Case "Specify Delimiter"
                chkAddQuotes.Visible = True
                chkAddQuotes.CheckState = CheckState.Checked
                chkHeaders.Visible = True
                lblSpecifyDelimiter.Visible = True
                txtSpecifyDelimiter.Visible = True
                fraFrenchCharOptions.Visible = True

        End Select

    End Sub

    Private Sub OptOriginalOrder_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOriginalOrder.CheckedChanged

        ' CheckedChanged fires for both the button that loses the check and the one that gains it.
        ' Acting only on the checked one refreshes once per change.
        If Not CType(eventSender, System.Windows.Forms.RadioButton).Checked Then Exit Sub
        RefreshOrder()
    End Sub

    Private Sub OptReverseOrder_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optReverseOrder.CheckedChanged

        If Not CType(eventSender, System.Windows.Forms.RadioButton).Checked Then Exit Sub
        RefreshOrder()
    End Sub

    Private Sub OptReverseSortOrder_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optReverseSortOrder.CheckedChanged

        If Not CType(eventSender, System.Windows.Forms.RadioButton).Checked Then Exit Sub
        RefreshOrder()
    End Sub

    Private Sub OptSortOrder_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSortOrder.CheckedChanged

        If Not CType(eventSender, System.Windows.Forms.RadioButton).Checked Then Exit Sub
        RefreshOrder()
    End Sub

    ''' <summary>
    ''' Reverse-in-bundles applies only to sort order, and the order-by field, direction and label
    ''' apply only to the user-defined option. Both are re-derived from the option buttons on every
    ''' call.
    ''' </summary>
    Private Sub RefreshOrder()

        If optSortOrder.Checked Then
            chkReverseInBundles.Enabled = True
        Else
            chkReverseInBundles.Enabled = False
        End If

        If optUserDefinedField.Checked Then
            lblField.Enabled = True
            cmbOrderByField_FieldName.Enabled = True
            cmbAscending.Enabled = True
        Else
            lblField.Enabled = False
            cmbOrderByField_FieldName.Enabled = False
            cmbAscending.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reads the job's selected table and fills the order-by combo with every column. Each column
    ''' goes to the selected list when it is a default for the capability flags and
    ''' populateSelectedFields is True, and to the available list otherwise, when
    ''' populateAvailableFields is True. With (False, True), every column ends up in the available
    ''' list.
    ''' </summary>
    Private Sub PopulateFields(ByVal populateSelectedFields As Boolean, ByVal populateAvailableFields As Boolean)
        Dim rsTemp As Recordset
        Dim i As Integer
        Dim max As Integer
        rsTemp = dbJobWiz.OpenRecordSet(typeAutomate.JobFlow(JobNumber).selectedTable)
        If populateAvailableFields Then lstAvailableFields.Items.Clear()
        If populateSelectedFields Then lstSelectedFields.Items.Clear()
        cmbOrderByField_FieldName.Items.Clear()
        max = rsTemp.Fields.Count - 1
        For i = 0 To max
            cmbOrderByField_FieldName.Items.Add(rsTemp.Fields(i).Name)

            'POPULATE SELECTED (MOVE) FIELDS LIST
            Select Case rsTemp.Fields(i).Name
                ' The basic name and address columns are always defaults for the selected list.
                Case "FNAM", "LNAM", "ADD", "ADD2", "CITY", "PROV", "PC", "COUNTRY"
                    'DEFAULT TO MOVE FIELDS
                    If populateSelectedFields Then
                        lstSelectedFields.Items.Add(rsTemp.Fields(i).Name) ' ADD
                    ElseIf populateAvailableFields Then
                        lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
                    End If
                ' Sort output columns are defaults only when a sort was done. With hasSort False,
                ' BAGBUN goes to the available list instead.
                Case "BAGBUN", "DMC", "ListOrder", "BREAKS", "OEL" ' FIELD ONLY VALID IF SORT DONE
                    If hasSort AndAlso populateSelectedFields Then
                        lstSelectedFields.Items.Add(rsTemp.Fields(i).Name) ' ADD
                    Else
                        If populateAvailableFields Then lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
                    End If
                ' BARCODE needs both hasSort and isMachineable to be a default.
                Case "BARCODE" ' FIELD ONLY VALID IF FIELD IS HAS SORT AND IS MACHINEABLE
                    If hasSort And
                                isMachineable AndAlso populateSelectedFields Then
                        lstSelectedFields.Items.Add(rsTemp.Fields(i).Name) ' ADD
                    Else
                        If populateAvailableFields Then lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
                    End If
                Case "NCOA" ' FIELDS ONLY VALID IF MOVE UPDATE HAS BEEN DONE
                    If hasNCOA AndAlso populateSelectedFields Then
                        lstSelectedFields.Items.Add(rsTemp.Fields(i).Name) ' ADD
                    Else
                        If populateAvailableFields Then lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
                    End If
                Case "DNM_CODES" 'ONLY VALID IF CANADIAN ADDRESSES MANAGEMENT HAS BEE DONE
                    If hasCMA AndAlso populateSelectedFields Then
                        lstSelectedFields.Items.Add(rsTemp.Fields(i).Name) ' ADD
                    Else
                        If populateAvailableFields Then lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
                    End If
                Case "MVUP_CODES" 'CDL
                    If hasCDL AndAlso populateSelectedFields Then
                        lstSelectedFields.Items.Add(rsTemp.Fields(i).Name) ' ADD
                    Else
                        If populateAvailableFields Then lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
                    End If
                Case Else
                    If populateAvailableFields Then lstAvailableFields.Items.Add(rsTemp.Fields(i).Name)
            End Select

        Next i

        ' Every column is read before the recordset is closed.
        rsTemp.Close()
    End Sub

    Private Sub OptUserDefinedField_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optUserDefinedField.CheckedChanged

        If Not CType(eventSender, System.Windows.Forms.RadioButton).Checked Then Exit Sub
        RefreshOrder()
    End Sub

    Private Sub FormExtendedExport_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Call UpdateCaptions(Me)
    End Sub

    Private Sub CmbExtExportTemplate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbExtExportTemplate.SelectedIndexChanged


        If loadingExtExportTemplate Then
            Exit Sub
        End If

        ' The caption is captured before any work, because the reset and the template application
        ' may change the combo's text. The Finally block puts it back so the chosen name stays
        ' shown.
        Dim defaultCaption As String = cmbExtExportTemplate.Text
        Try
            ' Set so that list changes made while applying the template do not trigger this
            ' handler again.
            loadingExtExportTemplate = True
            If Not Template.STR_NEW_TEMPLATE.Equals(defaultCaption) Then
                ' The form is reset to defaults first, so settings the template does not hold come
                ' from the capability flags, not from the previous template.
                ResetJobDefaults()
                Dim curTemplate As New Template
                If curTemplate.SetTemplateByTemplateName(cmbExtExportTemplate.Text, Me.Name, Template.TemplateType.Generic) Then
                    templateLoaded = True
                    curTemplate.SetGenericTemplateToForm(Me)
                Else
                    templateLoaded = False
                End If

                ' The available list is refilled with every table column, then reconciled against
                ' the selected list the template produced.
                PopulateFields(False, True)

                ' Walking backwards keeps indexes valid while removing. A selected column found in
                ' the table is removed from the available list. A selected name the table lacks is
                ' dropped, so both lists only ever hold real columns, and never the same one
                ' twice.
                For i As Integer = lstSelectedFields.Items.Count - 1 To 0 Step -1
                    If lstAvailableFields.Items.Contains(lstSelectedFields.Items(i)) Then
                        lstAvailableFields.Items.Remove(lstSelectedFields.Items(i))
                    Else
                        lstSelectedFields.Items.Remove(lstSelectedFields.Items(i))
                    End If
                Next

            Else
                templateLoaded = False
                ResetJobDefaults()
            End If

            activeExtExportTemplate = cmbExtExportTemplate.Text

        Finally
            cmbExtExportTemplate.Text = defaultCaption
            loadingExtExportTemplate = False
        End Try

    End Sub

    Private Sub CmdSaveTemplate_Click(sender As Object, e As EventArgs) Handles cmdSaveTemplate.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim selectedTemplate As String = cmbExtExportTemplate.Text
            ' SaveGenericTemplate returns the name under which the template was saved. A blank
            ' result means nothing new to select, so the list is not reloaded.
            Dim newSelectedTemplate As String = Template.SaveGenericTemplate(selectedTemplate, Me, Template.TemplateType.Generic)
            If Not String.IsNullOrWhiteSpace(newSelectedTemplate) Then LoadExtExportTemplates(newSelectedTemplate)
        Catch ex As Exception
            IAddressMessage(Nothing, MessageType.Error_Renamed, ex.Message, Lt("Save Template"), False)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CmdDeleteTemplate_Click(sender As Object, e As EventArgs) Handles cmdDeleteTemplate.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim curTemplate As New Template
            ' The delete is attempted only when the combo text resolves to an existing template.
            ' The list is reloaded either way.
            If curTemplate.SetTemplateByTemplateName(cmbExtExportTemplate.Text, Me.Name, Template.TemplateType.Generic) Then
                curTemplate.DeleteTemplateOnServer()
            End If
            ' The deleted name is no longer in the list, so the reload selects the new-template
            ' entry. Because the reload runs with the guard set, the form keeps its current
            ' settings.
            Call LoadExtExportTemplates("")

        Catch ex As Exception
            IAddressMessage(Nothing, MessageType.Error_Renamed, ex.Message, Lt("Delete Template"), False)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CmdUnselectAllFields_Click(sender As Object, e As EventArgs) Handles cmdUnselectAllFields.Click
        ' Iterating backwards appends items in reverse. For example, selected [A,B,C] is added to
        ' the available list as C, B, A. CmdSelectAllFields_Click behaves the same way in the
        ' other direction.
        For i As Integer = lstSelectedFields.Items.Count - 1 To 0 Step -1
            lstAvailableFields.Items.Add(lstSelectedFields.Items(i))
            lstSelectedFields.Items.RemoveAt(i)
        Next
    End Sub

    Private Sub CmdSelectAllFields_Click(sender As Object, e As EventArgs) Handles cmdSelectAllFields.Click
        For i As Integer = lstAvailableFields.Items.Count - 1 To 0 Step -1
            lstSelectedFields.Items.Add(lstAvailableFields.Items(i))
            lstAvailableFields.Items.RemoveAt(i)
        Next
    End Sub

    Private Sub LstSelectedFields_DragDrop(sender As Object, e As DragEventArgs) Handles lstSelectedFields.DragDrop
        ' The drop point is converted to list coordinates. IndexFromPoint returns -1 below the
        ' last item, and that is turned into an append.
        Dim iPosition As Integer = lstSelectedFields.IndexFromPoint(lstSelectedFields.PointToClient(New System.Drawing.Point(e.X, e.Y)))
        Dim selectedItems As New List(Of String)
        ' The payload is the bar-joined text built in LstSelectedFields_MouseDown. It starts with
        ' a bar, so "|A|C" splits into "", "A" and "C", and the empty first entry is removed.
        selectedItems.AddRange(Split(e.Data.GetData(DataFormats.Text), "|"))
        selectedItems.RemoveAt(0)
        If iPosition = -1 Then iPosition = lstSelectedFields.Items.Count
        For i As Integer = 0 To selectedItems.Count - 1
            ' Copies are inserted at the drop position first. Then the still-selected originals
            ' are removed from the bottom up, so the net effect is a move.
            lstSelectedFields.Items.Insert(iPosition + i, selectedItems(i))
        Next
        For i As Integer = lstSelectedFields.Items.Count - 1 To 0 Step -1
            If lstSelectedFields.GetSelected(i) Then
                lstSelectedFields.Items.RemoveAt(i)
            End If
        Next
    End Sub

    Private Sub LstSelectedFields_DragOver(sender As Object, e As DragEventArgs) Handles lstSelectedFields.DragOver
        ' Always accepts the drag as a move, which allows the reordering within the list.
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Every mouse press on the selected list starts a drag carrying the names of all selected
    ''' items, each preceded by a bar. LstSelectedFields_DragDrop expects that leading bar.
    ''' </summary>
    Private Sub LstSelectedFields_MouseDown(sender As Object, e As MouseEventArgs) Handles lstSelectedFields.MouseDown
        Dim selectedItems As String = ""

        For i As Integer = 0 To lstSelectedFields.Items.Count - 1
            If lstSelectedFields.GetSelected(i) Then
                selectedItems = selectedItems & "|" & lstSelectedFields.Items(i).ToString
            End If
        Next

        lstSelectedFields.DoDragDrop(selectedItems, DragDropEffects.All)
    End Sub

    Private Sub ChkQRCode_CheckedChanged(sender As Object, e As EventArgs) Handles chkQRCode.CheckedChanged
        ' The hit and miss filters refine the QR code selection, so they are usable only while it
        ' is checked and are cleared when it is unchecked.
        If chkQRCode.Checked Then
            chkQRCodeHit.Enabled = True
            chkQRCodeMiss.Enabled = True
        Else
            chkQRCodeHit.Enabled = False
            chkQRCodeMiss.Enabled = False
            chkQRCodeHit.Checked = False
            chkQRCodeMiss.Checked = False
        End If
    End Sub
End Class
