' Runs a modal dialog where the user builds a postal-code targeting job and then previews an
' estimate, exports it to a text file or converts it into a new mailing job. The targets, seeds,
' suppressions, filters and demographic categories come from field values or merged files. OpenPCT
' hides tabs that do not apply, fills the lists from the open job and shows the dialog. After it
' closes, OpenPCT restores the tabs and drops the PCT_TEMP work table. The report, export and
' conversion handlers collect the controls into a PCTFormChoices through SetFormChoices and pass
' it to shared routines. The private cancel flag reports the outcome, and Option Compare Text
' makes every string = and <> in this file case-insensitive.
Option Compare Text
Partial Class FormPCT2

    Private Const MAX_INET_CONTROLS As Short = 3
    ''' <summary>
    ''' Widths of the tab control: the SMALL value is used while the demographic panel is closed and
    ''' the LARGE value while it is open.
    ''' </summary>
    Private Const TAB_CONTROL_SMALL As Short = 402
    Private Const TAB_CONTROL_LARGE As Short = 651
    ''' <summary>
    ''' Form widths: SMALL goes with the collapsed tab view, LARGE with the demographic panel and
    ''' WEB with the estimate view. All three share one height.
    ''' </summary>
    Private Const SIZE_TAB_CONTROL_WIDTH_SMALL As Short = 424
    Private Const SIZE_TAB_CONTROL_WIDTH_LARGE As Short = 665
    Private Const SIZE_TAB_CONTROL_WIDTH_WEB As Short = 740
    Private Const SIZE_TAB_CONTROL_HEIGHT As Short = 568
    Public dumpALL, turnOffSSL, SSLError As Boolean
    ''' <summary>
    ''' Re-entrancy guard for TrvItems_AfterCheck. Checking child nodes in code raises AfterCheck
    ''' again, and this flag stops the nested calls.
    ''' </summary>
    Private doingMassSelection As Boolean = False
    ''' <summary>
    ''' OpenPCT returns Not cancel. Only a completed export or a successful conversion sets it to
    ''' False, so closing any other way reports a cancel.
    ''' </summary>
    Private cancel As Boolean = True

    ''' <summary>
    ''' These must equal the TabPage.Name values. Pages are looked up by name through FindPageIndex
    ''' because their indices shift as pages are removed and re-added.
    ''' </summary>
    Public Shared PCT_PAGE_PCLIST As String = "tabPagePCList"
    Public Shared PCT_PAGE_SEEDLIST As String = "tabPageSeedList"
    Public Shared PCT_PAGE_SUPPRESSLIST As String = "tabPageSuppressList"
    Public Shared PCT_PAGE_FILTERS As String = "tabPageFilters"

    ''' <summary>
    ''' Shows the dialog with every optional tab offered. The seed and suppress tabs can still be
    ''' hidden when the job has no correction.
    ''' </summary>
    Public Function OpenPCT(ByRef parent As Form) As Boolean
        Return (OpenPCT(parent, True, True, True))
    End Function

    Public Function OpenPCT(ByRef parent As Form, ByVal showPCList As Boolean, ByVal showSeedTab As Boolean, ByVal showSuppressTab As Boolean) As Boolean
        ' Reset on every call, because pages are restored at the end and the same instance can be
        ' opened again.
        cancel = True
        SetInformationCaptions()    ' Set words on tabs
        ' All three pages are fetched before any removal, since each Remove shifts the indices of
        ' the pages after it.
        Dim PCListTab As TabPage = Me.tabPCT.TabPages(FindPageIndex(PCT_PAGE_PCLIST))
        Dim SeedListTab As TabPage = Me.tabPCT.TabPages(FindPageIndex(PCT_PAGE_SEEDLIST))
        Dim SuppressListTab As TabPage = Me.tabPCT.TabPages(FindPageIndex(PCT_PAGE_SUPPRESSLIST))

        If Not showPCList Then
            Me.tabPCT.TabPages.Remove(PCListTab)
        End If

        ' The parameter is overwritten with the combined condition so the restore step below
        ' re-adds exactly the pages removed here, including those removed only because
        ' hasCorrection is False.
        showSeedTab = showSeedTab And ImpFile.hasCorrection
        If Not showSeedTab Then
            Me.tabPCT.TabPages.Remove(SeedListTab)
        End If

        showSuppressTab = showSuppressTab And ImpFile.hasCorrection
        If Not showSuppressTab Then
            Me.tabPCT.TabPages.Remove(SuppressListTab)
        End If

        cmdExport.Enabled = False
        LoadFieldsToCombo()
        LoadCompanyValues()
        LoadMergeFilesList()
        ' Blocks until the form closes, either through a button handler's Close or the user
        ' closing the window.
        Me.ShowDialog(parent)

        ' Runs after the modal dialog returns, whether the user cancelled, exported or converted.
        ' A conversion whose new job could not be created leaves no job open, so nothing to drop.
        If ImpFile.DbTemp IsNot Nothing AndAlso ImpFile.DbTemp.DoesTableExist("PCT_TEMP") Then
            ImpFile.DbTemp.Execute("DROP TABLE PCT_TEMP")
        End If

        ' Pages are re-added so a later call can find them by name. Add appends, so re-added pages
        ' land at the end, after Filters.
        If Not showPCList Then
            Me.tabPCT.TabPages.Add(PCListTab)
        End If

        If Not showSeedTab Then
            Me.tabPCT.TabPages.Add(SeedListTab)
        End If

        If Not showSuppressTab Then
            Me.tabPCT.TabPages.Add(SuppressListTab)

        End If
        ' Keeps Filters as the last page. Example: hiding seed and suppress leaves PCList,
        ' Filters. Re-adding gives PCList, Filters, Seed, Suppress, where Filters is at 1, not 3,
        ' so it is moved to get PCList, Seed, Suppress, Filters.
        If FindPageIndex(PCT_PAGE_FILTERS) <> Me.tabPCT.TabPages.Count - 1 Then
            Dim tpFilters As TabPage = Me.tabPCT.TabPages(FindPageIndex(PCT_PAGE_FILTERS))
            Me.tabPCT.TabPages.Remove(tpFilters)
            Me.tabPCT.TabPages.Add(tpFilters)
        End If

        Return Not cancel
    End Function

    ''' <summary>
    ''' Linear search on TabPage.Name, so the match is case-insensitive under Option Compare Text.
    ''' Returns -1 when the page is currently removed, and indexing TabPages with that value throws.
    ''' </summary>
    Public Function FindPageIndex(ByVal pageName As String) As Integer
        For i = 0 To Me.tabPCT.TabPages.Count - 1
            If Me.tabPCT.TabPages(i).Name = pageName Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Fills the explanatory labels at the top of the PCList, seed, suppress and filter tabs.
    ''' </summary>
    Private Sub SetInformationCaptions()
        Me.lblListInfo.Text = Lt("The list of postal codes you would like to target.")

        Me.lblSeedInfo.Text = Lt("Choose specific addresses that you would like included in your mailing.") + Environment.NewLine + Lt("Uncorrectables not included")

        Me.lblSuppressInfo.Text = Lt("Choose specific addresses that you would like excluded from your mailing") + Environment.NewLine + Lt("Uncorrectables not included")

        Me.lblFilterInfo.Text = Lt("Choose the customer to whom this mailing belongs, as well as any filters you wish to narrow your targets.") + Environment.NewLine + Lt("The filters will apply to the final list, including the addresses added in the ""Seed List"" tab.")
    End Sub

    Private Sub ChkFilterHouseholder_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFilterHouseholder.CheckStateChanged
        ' The householder sub-type boxes are usable only when the main box is fully Checked.
        ' Indeterminate counts as off.
        chkHHHouses.Enabled = (chkFilterHouseholder.CheckState = CheckState.Checked)
        chkHHApartments.Enabled = (chkFilterHouseholder.CheckState = CheckState.Checked)
        chkHHFarms.Enabled = (chkFilterHouseholder.CheckState = CheckState.Checked)
        chkHHBusiness.Enabled = (chkFilterHouseholder.CheckState = CheckState.Checked)
    End Sub

    Private Sub ChkLimitResults_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLimitResults.CheckStateChanged
        txtLimitRecords.Enabled = (chkLimitResults.CheckState = CheckState.Checked)
    End Sub

    Private Sub CmbCustomer_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        ' Export stays unavailable until a customer is chosen. OpenPCT also disables it before the
        ' dialog appears.
        cmdExport.Enabled = (cmbCustomer.SelectedIndex <> -1)
    End Sub

    ''' <summary>
    ''' Leaves the estimate view and returns to the tab view at the collapsed size. The export and
    ''' demographic-order buttons call this too, to restore the layout.
    ''' </summary>
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        frameEstimate.Visible = False
        Me.tabPCT.Visible = True
        Me.cmdCancel.Visible = True
        Me.cmdGenerateReport.Visible = True
        Me.Width = SIZE_TAB_CONTROL_WIDTH_SMALL
        Me.Height = SIZE_TAB_CONTROL_HEIGHT
    End Sub

    ''' <summary>
    ''' Toggles the demographic panel. Categories are loaded only the first time, while the list is
    ''' still empty, and the tree is built only if that load produced items.
    ''' </summary>
    Private Sub CmdDemographicFilter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemographicFilter.Click
        If frameDemographics.Visible = True Then
            ShowDemographics(False)
        Else
            ShowDemographics(True)
            If lstCategories.Items.Count = 0 Then
                If LoadDemographics() Then
                    SetupCategoriesTree(trvItems)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When hidden, the panel is parked at Left 600, to the right of the 424-wide collapsed form,
    ''' and the tab control is shrunk to match. Both branches force the same height.
    ''' </summary>
    Private Sub ShowDemographics(ByRef doShow As Boolean)
        If doShow Then
            frameDemographics.Top = 22
            frameDemographics.Left = 0
            tabPCT.Width = TAB_CONTROL_LARGE
            Me.Width = SIZE_TAB_CONTROL_WIDTH_LARGE
            cmdDemographicFilter.Text = Lt("Close Demographic Filter")
        Else
            frameDemographics.Top = 22
            frameDemographics.Left = 600
            tabPCT.Width = TAB_CONTROL_SMALL
            Me.Width = SIZE_TAB_CONTROL_WIDTH_SMALL
            cmdDemographicFilter.Text = Lt("Open Demographic Filter")
        End If
        Me.Height = SIZE_TAB_CONTROL_HEIGHT
        frameDemographics.Visible = doShow
    End Sub

    ''' <summary>
    ''' Returns True whenever the list holds any item, because a nonzero Count converts to True. The
    ''' loading label is hidden and the controls enabled only when fillCategories reports success.
    ''' </summary>
    Private Function LoadDemographics() As Boolean
        If fillCategories(lstCategories) Then
            txtLoading.Visible = False
            lstCategories.Enabled = True
            trvItems.Enabled = True
        End If
        LoadDemographics = lstCategories.Items.Count
    End Function

    Private Sub CmdDemoOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemoOrder.Click
        ' The demographic-order button on the estimate view just returns to the tabs so the user
        ' can adjust demographic settings.
        CmdBack_Click(cmdBack, New System.EventArgs())  ' Same thing as Back Button on Estimate Screen
    End Sub

    ''' <summary>
    ''' Validates the choices, asks for an output file, runs the export and closes the dialog with
    ''' cancel cleared. Every path, including the early Exit Sub inside the Using, passes through
    ''' the Finally that re-enables the form.
    ''' </summary>
    Private Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        Dim i As Integer
        Dim choices As New PCTFormChoices
        Dim newMailFileName As String
        Dim thisSafeForm As FormPCT2
        Dim demoSql As String = ""

        Try
            Me.txtEstimate.Text = String.Empty

            thisSafeForm = Me
            ' VerifyPCT returns -1 when the choices are acceptable; otherwise it returns the tab
            ' index to show, and the export stops there.
            i = VerifyPCT(thisSafeForm, choices)
            If i <> -1 Then
                Me.tabPCT.SelectedIndex = i
            Else
                ' The choices are rebuilt from the controls after verification, replacing whatever
                ' VerifyPCT left in the object.
                choices = SetFormChoices()

                EnableForm(False)

                Using SaveDialog As New SaveFileDialog()
                    SaveDialog.Filter = "(*.txt)|*.txt"
                    ' The dialog's own overwrite prompt is off because the existing-file check
                    ' below asks and then deletes the file itself.
                    SaveDialog.OverwritePrompt = False
                    SaveDialog.InitialDirectory = GetUserOutputPath()
                    If SaveDialog.ShowDialog(Me) <> DialogResult.OK Then
                        Exit Sub
                    End If
                    newMailFileName = SaveDialog.FileName
                End Using
                ' The chosen folder is remembered even if the user declines to overwrite next.
                SaveUserOutputPath(StripFileName(newMailFileName))

                If System.IO.File.Exists(newMailFileName) Then
                    Select Case MsgBox(Lt("File already exists, overwrite?"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Lt("Overwrite?"))
                        Case MsgBoxResult.No
                            EnableForm(True)
                            Exit Sub
                        Case Else
                            ' The old file is deleted before export, so the export writes a fresh
                            ' file.
                            Kill(newMailFileName)
                    End Select
                End If
                ' The layout is restored before the long export so the tab view is what stays on
                ' screen.
                CmdBack_Click(cmdBack, New System.EventArgs())   ' Same thing as Back Button on Estimate Screen
                thisSafeForm = Me
                DoPCTExport(GetFormMainMenu, thisSafeForm, choices, newMailFileName, demoSql)
                ' cancel is cleared before Close so OpenPCT reports success.
                cancel = False
                ' EnableForm(False) left the wait cursor set, and FormClosing treats a wait cursor
                ' as work in progress. Resetting it here lets Close run without the force-close
                ' prompt.
                Me.Cursor = Me.DefaultCursor
                Me.Close()
            End If
        Catch ex As Exception
            ' Failures are logged and shown, and the dialog stays open so the user can retry.
            LogIt(ex.Message, 2, False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "iAddress™")
        Finally
            EnableForm(True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the estimate and shows it in the embedded browser in place of the tabs. Verification
    ''' and filter checks can stop it before any work starts.
    ''' </summary>
    Private Sub CmdGenerateReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGenerateReport.Click
        Dim i As Integer
        Dim thisSafeForm As FormPCT2
        Dim choices As New PCTFormChoices
        Dim msg As String


        ' The demographic panel is collapsed first so the form is at its normal size before any
        ' page switch or estimate view.
        ShowDemographics(False)
        thisSafeForm = Me
        i = VerifyPCT(thisSafeForm, choices)
        If i <> -1 Then
            Me.tabPCT.SelectedIndex = i
            Exit Sub
        End If
        choices = SetFormChoices()

        ' Excluding both residential and business leaves nothing to count, so the user is sent to
        ' the Filters tab instead.
        If choices.filterExcludeBusiness = True And choices.filterExcludeResidential = True Then
            MsgBox(Lt("Residential and business addresses have been filtered, there will be no results."), _
                MsgBoxStyle.OkOnly, Lt("No Results"))
            Me.tabPCT.SelectedIndex = FindPageIndex(PCT_PAGE_FILTERS)
            Exit Sub

        End If
        If choices.includeDemographics Then
            ' Demographics need a numeric record limit with the limit box checked. The user must
            ' agree twice to drop them, and then includeDemographics is cleared for this run only;
            ' the tree keeps its checks.
            If Not IsNumeric(txtLimitRecords.Text) Or chkLimitResults.CheckState = CheckState.Unchecked Then

                If MsgBox(Lt("Demographic filtering cannot be done without a record limit selected, continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Lt("No Demographic Filter?")) = MsgBoxResult.No Then
                    Exit Sub
                End If
                If MsgBox(Lt("All demographic settings will be removed for this PCT mailing, Continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Lt("No Demographic Filter?")) = MsgBoxResult.No Then
                    Exit Sub
                End If
                choices.includeDemographics = False
            End If
            ' An empty message means the chosen demographic categories are valid; any text is
            ' shown as a warning and stops the report.
            msg = CheckValidDemographicCategories()
            If msg <> "" Then
                IAddressMessage(Nothing, MessageType.mtWarningOKOnly, msg, Lt("Invalid Demographic Filter"))
                Exit Sub

            End If
        End If
        Try
            EnableForm(False)
            Dim thisForm As FormMainMenu2 = GetFormMainMenu()
            thisSafeForm = Me
            ' An empty result means there is no estimate to show, and the form stays on the tabs.
            Dim estimate As String = GeneratePCTEstimate(thisForm, thisSafeForm, choices)

            If estimate <> "" Then
                Me.cmdDemoOrder.Visible = choices.includeDemographics
                Me.tabPCT.Visible = False
                Me.cmdCancel.Visible = False
                Me.cmdGenerateReport.Visible = False
                Me.frameEstimate.Top = 0
                Me.frameEstimate.Left = 0
                Me.frameEstimate.Visible = True
                Me.Width = SIZE_TAB_CONTROL_WIDTH_WEB
                ' Sets the client area to exactly the frame's height by adding the border and
                ' title bar height. Example: with Height 568 and client height 530, the extra is
                ' 38, so a 500-high frame gives Height 538.
                Me.Height = Me.frameEstimate.Height + (Me.Height - Me.ClientRectangle.Height)
                WwwEstimate.Navigate(New Uri(Le("about:blank")))
                ' Pumps pending messages so the browser can progress with the blank-page
                ' navigation before its Document is written to.
                System.Windows.Forms.Application.DoEvents()
                WwwEstimate.Document.Write(estimate)
            End If
        Finally
            EnableForm(True)
        End Try

    End Sub

    ''' <summary>
    ''' Each showing starts on the first tab in the collapsed tab view with the estimate frame
    ''' hidden. The page count is checked so an empty tab control is not given index 0.
    ''' </summary>
    Private Sub FormPCT2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
        frameEstimate.Visible = False
        Me.Width = SIZE_TAB_CONTROL_WIDTH_SMALL
        Me.Height = SIZE_TAB_CONTROL_HEIGHT
        Me.tabPCT.Visible = True
        If Me.tabPCT.TabPages.Count > 0 Then
            Me.tabPCT.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' EnableForm(False) sets a wait cursor while work runs, so a wait cursor here means generation
    ''' is in progress. Answering No cancels the close and puts the wait cursor back.
    ''' </summary>
    Private Sub FormPCT2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.Cursor = Cursors.WaitCursor Then
            Me.Cursor = Cursors.Default
            If MsgBox(Lt("The postal code targeting list is still being generated.") + Environment.NewLine + _
                Lt("Are you sure you wish to exit?"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Lt("Force Close?")) = MsgBoxResult.No Then
                eventArgs.Cancel = True
                Me.Cursor = Cursors.WaitCursor
            End If
        End If

    End Sub

    ''' <summary>
    ''' SelectCategory may refuse a check, and then the new state is forced to unchecked. The item
    ''' colour is refreshed from the category's OLE nodeColor, and the tree is rebuilt after every
    ''' change.
    ''' </summary>
    Private Sub LstCategories_ItemCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ItemCheckEventArgs) Handles lstCategories.ItemCheck
        Dim result As Boolean
        With lstCategories.Items(eventArgs.Index)
            result = SelectCategory(.Text, eventArgs.NewValue = CheckState.Checked)
            If Not result Then
                eventArgs.NewValue = CheckState.Unchecked
            End If
            .ForeColor = ColorTranslator.FromOle(GetDemographicCategory(.Text).nodeColor)
        End With
        SetupCategoriesTree(trvItems)
        ' Clearing the focused item after each check or click removes the focus rectangle from the
        ' list.
        lstCategories.FocusedItem = Nothing
    End Sub


    Private Sub LstCategories_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstCategories.Click
        lstCategories.FocusedItem = Nothing
    End Sub
    Private Sub LstCategories_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstCategories.MouseMove
        Dim hoveredItem As ListViewItem
        Me.Font = lstCategories.Font

        ' The tooltip follows the item under the pointer and is cleared when the pointer is over
        ' empty space.
        hoveredItem = lstCategories.GetItemAt(eventArgs.X, eventArgs.Y)

        If Not hoveredItem Is Nothing Then
            ToolTip1.SetToolTip(lstCategories, hoveredItem.Text)
        Else
            ToolTip1.SetToolTip(lstCategories, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Double-click on a chosen filter removes it; the key handlers below do the same for Delete,
    ''' Enter, Backspace and Space.
    ''' </summary>
    Private Sub LstListFieldChoice_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstListFieldChoice.DoubleClick
        DeselectListItem(lstListFieldChoice)
    End Sub

    Private Sub LstListFieldChoice_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstListFieldChoice.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Enter _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Back _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space _
            Then
            DeselectListItem(lstListFieldChoice)
        End If
    End Sub

    ''' <summary>
    ''' Double-click on a field, or Enter or Space, asks for values and adds a "Field IN values"
    ''' entry to the matching choice list. The seed and suppress handlers below do the same for
    ''' their lists.
    ''' </summary>
    Private Sub LstListFieldList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstListFieldList.DoubleClick
        SelectListItem(lstListFieldList, lstListFieldChoice)
    End Sub

    Private Sub LstListFieldList_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstListFieldList.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space _
            Then
            SelectListItem(lstListFieldList, lstListFieldChoice)
        End If
    End Sub

    Private Sub LstSeedFieldChoice_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSeedFieldChoice.DoubleClick
        DeselectListItem(lstSeedFieldChoice)
    End Sub

    Private Sub LstSeedFieldChoice_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSeedFieldChoice.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Enter _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Back _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space _
            Then
            DeselectListItem(lstSeedFieldChoice)
        End If
    End Sub

    Private Sub LstSeedFieldList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSeedFieldList.DoubleClick
        SelectListItem(lstSeedFieldList, lstSeedFieldChoice)
    End Sub

    Private Sub LstSeedFieldList_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSeedFieldList.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space _
            Then
            SelectListItem(lstSeedFieldList, lstSeedFieldChoice)
        End If
    End Sub

    Private Sub LstSuppressFieldChoice_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSuppressFieldChoice.DoubleClick
        DeselectListItem(lstSuppressFieldChoice)
    End Sub

    Private Sub LstSuppressFieldChoice_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSuppressFieldChoice.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Enter _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Back _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space _
            Then
            DeselectListItem(lstSuppressFieldChoice)
        End If
    End Sub

    Private Sub LstSuppressFieldList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSuppressFieldList.DoubleClick
        SelectListItem(lstSuppressFieldList, lstSuppressFieldChoice)
    End Sub

    Private Sub LstSuppressFieldList_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSuppressFieldList.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Space _
            Then
            SelectListItem(lstSuppressFieldList, lstSuppressFieldChoice)
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the button losing its check as well as the one gaining it. Acting
    ''' only for the checked one runs each Enable routine once per change, and they read every
    ''' button anyway.
    ''' </summary>
    Private Sub OptListByField_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optListByField.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableList()
        End If
    End Sub

    Private Sub OptListByFile_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optListByFile.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableList()
        End If
    End Sub

    Private Sub OptListSelectAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optListSelectAll.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableList()
        End If
    End Sub

    Private Sub OptSeedByField_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSeedByField.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSeed()
        End If
    End Sub

    Private Sub OptSeedByFile_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSeedByFile.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSeed()
        End If
    End Sub

    Private Sub OptSeedSelectNone_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSeedSelectNone.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSeed()
        End If
    End Sub

    Private Sub OptSuppressByField_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSuppressByField.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSuppress()
        End If
    End Sub

    Private Sub OptSuppressByFile_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSuppressByFile.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSuppress()
        End If
    End Sub

    Private Sub OptSuppressSelectAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSuppressSelectAll.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSuppress()
        End If
    End Sub

    Private Sub OptSuppressSelectNone_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSuppressSelectNone.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            EnableSuppress()
        End If
    End Sub

    Private Sub TabPCT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabPCT.SelectedIndexChanged

        ' Moving to the Filters tab collapses the demographic panel back to the normal layout.
        If tabPCT.SelectedIndex = FindPageIndex(PCT_PAGE_FILTERS) Then
            ShowDemographics(False)
        End If

    End Sub

    Private Sub TrvItems_AfterCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles trvItems.AfterCheck
        ' Checks made by SelectAllNodes raise this event again, and these nested calls return at
        ' once. The Finally clears the flag even if SelectAllNodes throws.
        If doingMassSelection Then Exit Sub
        Dim Node As TreeNode = eventArgs.Node

        Try
            doingMassSelection = True
            SelectAllNodes(Node, Node.Checked)
        Finally
            doingMassSelection = False
        End Try
    End Sub

    Private Sub TxtLimitRecords_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLimitRecords.KeyPress
        ' TrapInvalidKeyInteger returns 0 for a rejected key. A zero result is marked Handled, so
        ' the character never reaches the box.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyInteger(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each field list is cleared first so reopening the dialog does not duplicate entries. All
    ''' three lists get the job's record-set field names in record-set order.
    ''' </summary>
    Private Sub LoadFieldsToCombo()
        Dim i As Integer ' counter variable

        lstListFieldList.Items.Clear()
        lstSeedFieldList.Items.Clear()
        lstSuppressFieldList.Items.Clear()
        For i = 0 To ImpFile.Rstemp.Fields.Count - 1
            lstListFieldList.Items.Add(ImpFile.Rstemp.Fields(i).Name)
            lstSeedFieldList.Items.Add(ImpFile.Rstemp.Fields(i).Name)
            lstSuppressFieldList.Items.Add(ImpFile.Rstemp.Fields(i).Name)
        Next i
    End Sub

    Private Sub LoadCompanyValues()
        Customer.FillComboBoxCompanyAndCustomer(cmbCustomer, True)
    End Sub

    ''' <summary>
    ''' Besides toggling the controls, it sets the wait cursor that FormClosing checks. DoEvents
    ''' lets the change repaint before long work blocks the UI thread.
    ''' </summary>
    Private Sub EnableForm(ByRef onoff As Boolean)
        Me.Cursor = If(onoff, Cursors.Default, Cursors.WaitCursor)
        Me.tabPCT.Enabled = onoff
        Me.cmdGenerateReport.Enabled = onoff

        Me.cmdExport.Enabled = onoff

        Me.cmdCancel.Enabled = onoff
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The lists show "MergeId - file name" in the order mergedFiles.getList returns.
    ''' SetFormChoices sends list positions, not MergeId values, so this order must match what the
    ''' export code expects.
    ''' </summary>
    Private Sub LoadMergeFilesList()
        lstListMergeFiles.Items.Clear()
        lstSeedMergeFiles.Items.Clear()
        lstSuppressMergeFiles.Items.Clear()
        For Each mf As MergedFileDetails In ImpFile.mergedFiles.getList
            lstListMergeFiles.Items.Add(mf.MergeId & " - " & StripPathName(mf.FileName))
            lstSeedMergeFiles.Items.Add(mf.MergeId & " - " & StripPathName(mf.FileName))
            lstSuppressMergeFiles.Items.Add(mf.MergeId & " - " & StripPathName(mf.FileName))
        Next
    End Sub

    ''' <summary>
    ''' Adds at most one "Field IN values" entry per field. Example: for "Zip", the prefix "Zip IN "
    ''' is 7 characters, so an existing "Zip4 IN 1234" starts with "Zip4 IN" and does not block it.
    ''' An empty answer from the input dialog adds nothing.
    ''' </summary>
    Private Sub SelectListItem(ByRef Source As ListBox, ByRef target As ListBox)
        If Source.SelectedIndex <> -1 Then
            Dim fieldChoice As String
            Dim i As Integer
            For i = target.Items.Count - 1 To 0 Step -1
                ' Existing entries read "Field IN choice", so a prefix match finds a field that
                ' already has a filter. The prefix includes " IN ", so picking "Zip" is not refused
                ' when "Zip4 IN ..." exists. Option Compare Text makes the comparison
                ' case-insensitive.
                If target.Items.Item(i).ToString.Length >= Len(Source.Items.Item(Source.SelectedIndex).ToString & " IN ") _
                    AndAlso target.Items.Item(i).ToString.Substring(0, Len(Source.Items.Item(Source.SelectedIndex).ToString & " IN ")) = Source.Items.Item(Source.SelectedIndex).ToString & " IN " Then
                    MsgBox(Lt("Field already being filtered.") + Environment.NewLine + _
                       Lt("Update or Remove the existing filter criterias"), MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If
            Next
            fieldChoice = GetFormPCTDialog.fieldInput(Me, Source.Items.Item(Source.SelectedIndex).ToString)
            If fieldChoice.Length > 0 Then
                target.Items.Add(Source.Items.Item(Source.SelectedIndex).ToString & " IN " & fieldChoice)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected entry; with nothing selected it does nothing.
    ''' </summary>
    Private Sub DeselectListItem(ByRef Source As ListBox)
        If Source.SelectedIndex <> -1 Then
            Source.Items.RemoveAt(Source.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Only the controls for the checked option are enabled. With neither "by file" nor "by field"
    ''' checked, all three are disabled.
    ''' </summary>
    Private Sub EnableList()
        lstListMergeFiles.Enabled = optListByFile.Checked
        lstListFieldList.Enabled = optListByField.Checked
        lstListFieldChoice.Enabled = optListByField.Checked
    End Sub

    Private Sub EnableSeed()
        lstSeedMergeFiles.Enabled = optSeedByFile.Checked
        lstSeedFieldList.Enabled = optSeedByField.Checked
        lstSeedFieldChoice.Enabled = optSeedByField.Checked
    End Sub

    Private Sub EnableSuppress()
        lstSuppressMergeFiles.Enabled = optSuppressByFile.Checked
        lstSuppressFieldList.Enabled = optSuppressByField.Checked
        lstSuppressFieldChoice.Enabled = optSuppressByField.Checked
    End Sub

    Private Sub TxtTruncationLength_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyInteger(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the whole dialog state into a new PCTFormChoices. Merge-file arrays hold 1-based
    ''' positions of the selected rows, and field-choice arrays hold every entry in the choice list,
    ''' selected or not.
    ''' </summary>
    Private Function SetFormChoices() As PCTFormChoices
        Dim i, x As Integer
        SetFormChoices = New PCTFormChoices
        With SetFormChoices
            .seedSelectNone = Me.optSeedSelectNone.Checked
            .suppressSelectNone = Me.optSuppressSelectNone.Checked
            .filterExcludeResidential = Not Me.chkResidentialInlcude.Checked
            .filterExcludeBusiness = Not Me.chkBusinessInclude.Checked
            .filterHouseholder = (Me.chkFilterHouseholder.CheckState = CheckState.Checked)
            .HHApartments = (Me.chkHHApartments.CheckState = CheckState.Checked)
            .HHBusiness = (Me.chkHHBusiness.CheckState = CheckState.Checked)
            .HHFarms = (Me.chkHHFarms.CheckState = CheckState.Checked)
            .HHHouses = (Me.chkHHHouses.CheckState = CheckState.Checked)
            .multiUnitOnly = Me.OptMultiUnitOnly.Checked
            .multiUnitNo = Me.OptMultiUnitNo.Checked
            .listByFile = Me.optListByFile.Checked
            .listByField = Me.optListByField.Checked
            x = 0
            ' Example: with rows 0 and 2 selected, listMergeFiles becomes {1, 3}. When nothing is
            ' selected the array is never ReDimmed and keeps the value PCTFormChoices gives it.
            For i = 0 To Me.lstListMergeFiles.Items.Count - 1
                If Me.lstListMergeFiles.GetSelected(i) Then
                    ReDim Preserve .listMergeFiles(x)
                    .listMergeFiles(x) = i + 1
                    x += 1
                End If
            Next
            x = 0
            For i = 0 To Me.lstListFieldChoice.Items.Count - 1
                ReDim Preserve .listFieldChoice(x)
                .listFieldChoice(x) = Me.lstListFieldChoice.Items(i).ToString
                x += 1
            Next
            .seedByFile = Me.optSeedByFile.Checked
            .seedByField = Me.optSeedByField.Checked
            x = 0
            For i = 0 To Me.lstSeedMergeFiles.Items.Count - 1
                If Me.lstSeedMergeFiles.GetSelected(i) Then
                    ReDim Preserve .seedMergeFiles(x)
                    .seedMergeFiles(x) = i + 1
                    x += 1
                End If
            Next
            x = 0
            For i = 0 To Me.lstSeedFieldChoice.Items.Count - 1
                ReDim Preserve .seedFieldChoice(x)
                .seedFieldChoice(x) = Me.lstSeedFieldChoice.Items(i).ToString
                x += 1
            Next
            .suppByFile = Me.optSuppressByFile.Checked
            .suppByField = Me.optSuppressByField.Checked
            x = 0
            For i = 0 To Me.lstSuppressMergeFiles.Items.Count - 1
                If Me.lstSuppressMergeFiles.GetSelected(i) Then
                    ReDim Preserve .suppMergeFiles(x)
                    .suppMergeFiles(x) = i + 1
                    x += 1
                End If
            Next
            x = 0
            For i = 0 To Me.lstSuppressFieldChoice.Items.Count - 1
                ReDim Preserve .suppFieldChoice(x)
                .suppFieldChoice(x) = Me.lstSuppressFieldChoice.Items(i).ToString
                x += 1
            Next
            ' The truncation length is always 100 here; no control feeds it.
            .truncationLength = 100

            .limitResults = Me.chkLimitResults.CheckState = CheckState.Checked
            ' The absolute value turns a negative entry into a positive limit. The count is read
            ' even when the limit box is unchecked, so limitResults must be checked alongside it.
            .limitResultsCount = Math.Abs(GetAnyInteger(Me.txtLimitRecords.Text))
            .includeDemographics = False
            ' Only top-level tree nodes are inspected; one checked root is enough to turn
            ' demographics on.
            For i = 0 To trvItems.Nodes.Count - 1
                If trvItems.Nodes(i).Checked = True Then
                    .includeDemographics = True
                    Exit For
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Turns the PCT results into a new mailing job. It warns about lost demographic data and
    ''' confirms, then keeps only PCT_TEMP in the work database and compacts it into a new file. The
    ''' current job is closed and a job is created from that file.
    ''' </summary>
    Private Sub CmdConvertToList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConvertToList.Click
        Dim targetTable As String
        Dim newWork As String
        Dim currentWP = ImpFile.WorkName
        Dim rsTempModified As ADODB.Recordset = Nothing
        Dim newInputOptions As InputFileOptions


        Try


            ' Rows with a demographicOrder value hold demographic results that the new list will
            ' not carry.
            rsTempModified = ImpFile.DbTemp.OpenRecordSet("SELECT count(*) as cnt FROM PCT_TEMP WHERE not demographicOrder is null")
            If Not rsTempModified.EOF Then
                If FVIADODB(rsTempModified.Fields("cnt"), 0) > 0 Then


                    If MsgBox(Lt("Demographic results will be lost if you convert this PCT job to a mailing list.") + Environment.NewLine + Lt("Proceed anyway?"), vbYesNo + vbQuestion, Lt("Data Loss")) = MsgBoxResult.No Then

                        Exit Sub
                    End If

                End If
            End If
        Finally
            rsTempModified.Close()
            rsTempModified = Nothing
        End Try

        If MsgBox(Lt("Any current data will be lost and the PCT results will be used as a new mailing list.") + Environment.NewLine + Lt("Proceed anyway?"), vbYesNo + vbQuestion, Lt("Data Loss")) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' The job's record set is closed before its database is closed and compacted.
        If Not ImpFile.Rstemp Is Nothing Then
            ImpFile.Rstemp.Close()
            ImpFile.Rstemp = Nothing
        End If
        With ImpFile.DbTemp
            For Each targetTable In .GetTableList()
                ' Every table except PCT_TEMP and Access system tables (names starting "MSYS", any
                ' case) is dropped, so the compacted file holds only the PCT results.
                If targetTable <> "PCT_TEMP" AndAlso Not targetTable.StartsWith("MSYS", StringComparison.OrdinalIgnoreCase) Then
                    Try
                        .Execute($"DROP TABLE [{targetTable}]")

                    Catch althoughWeAreDoneTheJobFileIsCreatedXmitCouldStillFailThusTheCleanupIssue As Exception
                        ' A table that cannot be dropped is logged and left in place, and the
                        ' conversion continues.
                        LogIt(Lt("Failed to drop table:") & Space(1) & targetTable, 2, False)
                    End Try


                End If
            Next

        End With
        ' The database must be closed before CompactMDB copies WorkName into the new uniquely
        ' named work file.
        ImpFile.DbTemp.Close()
        newWork = GenerateUniqueFileName(GetWorkPath(String.Empty), "PCT_DATA", ".mdb")
        CompactMDB(currentWP, newWork)

        ' The old job is closed only after the new file exists, so the data survives into newWork.
        Close_Job()

        newInputOptions = New InputFileOptions With {
            .InputFile = newWork,
            .tableName = "PCT_TEMP"
        }

        ' The shared table name is set before job creation so it reads PCT_TEMP instead of the
        ' user's table.
        globalTableNameVariable = newInputOptions.tableName
        If GetFormMainMenu.DoCreateJobFile_UI(newInputOptions) Then
            GetFormMainMenu.FinalizeCreate("CreateJob", False)
            ' cancel is cleared so OpenPCT reports success, and PCTMode marks the new job as
            ' coming from a PCT run.
            cancel = False
            ImpFile.PCTMode = True
            Me.Close()
        Else
            ' The old job is already closed and the converted data stays in newWork; the dialog
            ' closes and leaves no job open.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closing here leaves cancel True, so OpenPCT returns False.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
