' Partial form class for designing and previewing address labels. The Load handler sets the sort
' order, loads the address rows into dt, builds the field list, and sets the zoom, scroll bar,
' label form and tab defaults. It also sets the default templates, and sets formLoading so that
' change handlers do nothing until setup ends. AssembleLabel, AssembleLabelInkJet and
' SetCurrentLabel read the row at CurrentPosition (or a given index) from dt and replace each
' <<FIELD>> token with that row's value. DisplayLabelCheckField moves the template, position and
' font of the selected text box into the editors and formInfo. SetSortOrder must fill the sort
' slots before WindowsLabelsSetRecordSet builds its ORDER BY from them.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Drawing.Printing
Imports System.Drawing


Partial Friend Class FormWindowsLabels2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set, so only the
    ''' newly checked button acts. During load it does nothing; otherwise it applies the units,
    ''' converts values, then redraws the preview in that order.
    ''' </summary>
    Private Sub OptMetric_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        If CType(eventSender, RadioButton).Checked Then
            If formLoading Then Exit Sub
            SetUnits()
            ConvertUnits()
            DisplayLabel()
        End If

    End Sub

    ''' <summary>
    ''' The uncoded filter in WindowsLabelsSetRecordSet reads optIncludeUncoded, so a change of
    ''' option needs a full reload of dt before the label is redrawn.
    ''' </summary>
    Private Sub OptNoUncoded_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optNoUncoded.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            If formLoading Then Exit Sub

            ' WindowsLabelsSetRecordSet also resets this to 0 when the reload succeeds; this line
            ' covers the case where it returns with dt Nothing.
            CurrentPosition = 0
            WindowsLabelsSetRecordSet()

            DisplayLabel()
        End If

    End Sub

    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SSTab1.SelectedIndexChanged
        Static lastIndex As Integer = SSTab1.SelectedIndex

        ' Tab 0 shows the preview page number; any other tab shows the record number, which is
        ' 1-based while CurrentPosition is 0-based (position 0 shows "1").
        If SSTab1.SelectedIndex = 0 Then
            txtPreviewPageNumber.Text = CurrentPage.ToString
        Else
            txtGotoRecordNumber.Text = (CurrentPosition + 1).ToString
        End If

        DisplayLabel()


    End Sub


    Private Sub CmdExit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdExit.Click
        ' Cleared before the form closes.
        pictureLocation = ""
        Me.Close()
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPrint.Click
        ' When the truncation test is on, the form is hidden while TestTruncCheck runs and shown
        ' again before printing.
        If chkTestForTruncation.CheckState = CheckState.Checked Then
            Me.Hide()
            TestTruncCheck()
            Me.Show()
        End If

        ' Copies the current label geometry from formInfo into the shared print options that the
        ' print form reads.
        With windowsPrintOptions.LabelForm
            .LabelsAcross = formInfo.LabelAcross
            .LabelsDown = formInfo.LabelDown
            .Height = formInfo.labelheight
            .Width = formInfo.labelwidth
            .LeftOffset = formInfo.LabelStartLeft
            .TopOffset = formInfo.LabelStartTop
        End With

        ' The print form gets this form and the loaded rows, and the Using block disposes of it
        ' once RunWindowsPrint returns.
        Using printform As New FormWindowsPrint2
            printform.RunWindowsPrint(Me, dt)
        End Using

        ' Saves the checkbox state as 1 or 0 after printing; the Load handler restores it through
        ' GetCheckForTruncationOnPrint.
        If chkTestForTruncation.CheckState = CheckState.Checked Then
            SetCheckForTruncationOnPrint(1)
        Else
            SetCheckForTruncationOnPrint(0)
        End If

    End Sub

    Private Sub FormWindowsLabels2_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        Dim i As Integer

        Dim index As Integer
        Dim buff As String
        Dim lastLabelTemplate As String

        UpdateCaptions(Me)

        ' Cleared so that dt holds only the rows loaded by WindowsLabelsSetRecordSet below.
        dt = Nothing

        displayingLabel = False
        ' Must exist before WindowsLabelsSetRecordSet runs, because that method writes the print
        ' page range into printDocument.PrinterSettings.
        printDocument = New PrintDocument
        ' Default only; the label form chosen further down sets it again to Metric or Imperial.
        ' "Custom Form" keeps this value.
        measurementSystem = "Metric"

        If Not modPrinting.AnyPrinterExists() Then
            ' The "&" access-key marker is removed so the menu caption reads cleanly in the
            ' message.
            buff = Replace(GetFormMainMenu.mnuWindowsPrint.Text, "&", "")
            MsgBox(buff & Lt(" cannot be used without a printer.") & Environment.NewLine & _
                    Lt("Please connect a printer to your computer to continue with printing."), _
                    MsgBoxStyle.Information, GetFormMainMenu.Text)
            ' Without a printer the form is hidden and none of the setup below runs.
            Me.Hide()
            Exit Sub
        End If

        ' While this is True, the radio-button handlers return at once, so setting control values
        ' during load cannot trigger reloads or redraws.
        formLoading = True


        WINDOWS_NUMROWS = 12
        ' ReDim with upper bound 12 gives 13 elements, 0 to 12, which matches SetCurrentLabel
        ' filling rows while namePos is at most lastLine.
        ReDim WindowsLabelBuff(WINDOWS_NUMROWS)
        LoadIndicia()
        labelFormChanged = False

        ' Wait cursor on the main menu form; it is set back to Default at the end of this handler.
        GetFormMainMenu.Cursor = Cursors.WaitCursor
        tabTextBoxes.SelectedIndex = 0

        '--------------------------------------------------------------------
        '-- Drop down combo box containing line number of address ...
        '--------------------------------------------------------------------
        If addFieldList Is Nothing Then
            addFieldList = New List(Of String)
        End If
        ' The list is reused across loads, so it is cleared before it is refilled.
        addFieldList.Clear()

        If ImpFile.currentCountryMode = "US_DB" Then
            'check local option for sort order 
            If gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "USE_SORT_ORDER", "", True) = "YES" Then
                ' With the local option set, US lists sort only by list order and then id. The
                ' empty slots are skipped when the ORDER BY is built.
                SetSortOrder(0, "listorder")
                SetSortOrder(1, "iAddressid")
                SetSortOrder(2, "")
                SetSortOrder(3, "")
                SetSortOrder(4, "")
                SetSortOrder(5, "")
            Else
                ' Default US sort: container, pallet, tray, bundle, then list order and id as
                ' tie-breakers.
                SetSortOrder(0, "containerSortNumber")
                SetSortOrder(1, "PALLET")
                SetSortOrder(2, "TRAY_NUM")
                SetSortOrder(3, "BundleNum")
                SetSortOrder(4, "listOrder")
                SetSortOrder(5, "iAddressid")
            End If
        Else
            '-- all others for now are a regular uncoded sort order 
            SetSortOrder(0, "listorder")
            SetSortOrder(1, "iAddressid")
            SetSortOrder(2, "")
            SetSortOrder(3, "")
            SetSortOrder(4, "")
            SetSortOrder(5, "")
        End If

        ' Runs after all six sort slots are set, so the first query already uses this order.
        WindowsLabelsSetRecordSet()
        CurrentPosition = 0

        ' The first entry of the field drop-down is the cancel choice; the loop below adds the
        ' data columns after it.
        addFieldList.Add("--Cancel--")
        ' find column index of comments
        For i = 0 To dt.Columns.Count - 1
            ' Column names are compared in upper case against the internal names below. Each
            ' column that matches none of them is added under its original spelling.
            buff = dt.Columns(i).ColumnName.ToUpper
            If buff <> "DF" Then
                If buff <> "CITYC" Then
                    If buff <> "DCF" Then
                        If buff <> "FCP" Then
                            If buff <> "ADD_LOCALE" Then
                                If buff <> "SORTEDID" Then
                                    If buff <> "ADDTYPE" Then
                                        If buff <> "BUNTYPE" Then
                                            If buff <> "IADDRESSID" Then
                                                If buff <> "DUPES" Then
                                                    If buff <> "ISDUPE" Then
                                                        If buff <> "LANG" Then
                                                            If buff <> "MERGEFILE" Then
                                                                If buff <> "RDF" Then
                                                                    If buff <> "ISCOMMON" Then
                                                                        If buff <> "PUBLEVEL" Then
                                                                            If buff <> "VALID" Then
                                                                                If buff <> "USER_LANG" Then
                                                                                    If buff <> "DUPES" Then
                                                                                        If buff <> "ISDUPE" Then
                                                                                            If buff <> "PALLET" Then
                                                                                                If buff <> "CORRECT" Then
                                                                                                    addFieldList.Add(dt.Columns(i).ColumnName)
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        SetUnits()

        '------------------------------------------------------------------------------------------
        ' A4 Forms and Avery Inkjets are now using the Avery Standard to calculate their labels,
        ' but are using the cmbLabelForms to retrieve the form type like before
        ' so we needed to add the Avery Standard as an option to allow to circumvent the combo boxes
        ' and still allow the Avery Standard functions
        ' We will replace the A4 Labels any inkjets with Avery Standard code.
        '------------------------------------------------------------------------------------------
        cmbZoom.Items.Clear()
        ' Six zoom levels; item 3, "100%", is the default.
        cmbZoom.Items.Add("25%")
        cmbZoom.Items.Add("50%")
        cmbZoom.Items.Add("75%")
        cmbZoom.Items.Add("100%")
        cmbZoom.Items.Add("125%")
        cmbZoom.Items.Add("150%")
        cmbZoom.Text = cmbZoom.Items.Item(3).ToString

        HScrollOneLabel.Minimum = 0
        ' With any starting LargeChange L, Maximum ends at 100+L-1+10-L = 109. With LargeChange
        ' 10, the highest value a user can scroll to is 109-10+1 = 100, giving a range of 0 to
        ' 100.
        HScrollOneLabel.Maximum = 100 + HScrollOneLabel.LargeChange - 1
        index = 10
        HScrollOneLabel.Maximum = HScrollOneLabel.Maximum + index - HScrollOneLabel.LargeChange
        HScrollOneLabel.LargeChange = index
        HScrollOneLabel.SmallChange = 1

        VScrollOneLabel.Minimum = 0
        ' Same arithmetic as the horizontal bar: Maximum 109 and LargeChange 10, so values run 0
        ' to 100.
        VScrollOneLabel.Maximum = 100 + VScrollOneLabel.LargeChange - 1
        index = 10
        VScrollOneLabel.Maximum = VScrollOneLabel.Maximum + index - VScrollOneLabel.LargeChange
        VScrollOneLabel.LargeChange = index
        VScrollOneLabel.SmallChange = 1

        cmbLabelForms.Items.Add("Avery Standard")
        cmbLabelForms.Items.Add("Avery A4")
        cmbLabelForms.Items.Add("Custom Form")
        lastLabelTemplate = GetLastLabelTemplateForm()
        For i = 0 To cmbLabelForms.Items.Count - 1

            ' Selects the form that matches the saved template name. Each non-matching item sets
            ' the text to item 0 first. For example, a saved "Custom Form" passes through "Avery
            ' Standard" twice before it matches at i=2.
            If cmbLabelForms.Items(i).ToString = lastLabelTemplate Then
                cmbLabelForms.Text = lastLabelTemplate
                Exit For
            Else
                cmbLabelForms.Text = cmbLabelForms.Items(0).ToString
                If i = cmbLabelForms.Items.Count - 1 Then
                    ' Only when nothing matched does LabelFormsText get the fallback "Avery
                    ' Standard"; a match leaves LabelFormsText unchanged here.
                    LabelFormsText = cmbLabelForms.Text
                End If
            End If
        Next

        'Set global vars measurementSystem and labelFormsText
        If cmbLabelForms.Text = "Avery A4" Then
            ' A4 sheets use metric measures and Avery Standard uses imperial; this choice sets the
            ' units that the TextBox(1) offsets below are given in.
            measurementSystem = "Metric"
        ElseIf cmbLabelForms.Text = "Avery Standard" Then
            measurementSystem = "Imperial"
        End If

        CurrentPosition = 0

        'Load Avery data base
        Load_AveryDataBase()

        'CA sort 
        If ImpFile.currentCountryMode = "CA_DB" Then
            ' Canadian mode shows page 8 in place of page 7. Page 8 is enabled only for a sort
            ' type that isMachineable accepts.
            tabTextBoxes.TabPages.Item(7).Visible = False
            tabTextBoxes.TabPages.Item(8).Visible = True

            If modCASortUtils.isMachineable(ImpFile.CASortOptions.sortType) Then
                tabTextBoxes.TabPages.Item(8).Enabled = True
            Else
                tabTextBoxes.TabPages.Item(8).Enabled = False
            End If
        ElseIf ImpFile.currentCountryMode = "US_DB" Then
            tabTextBoxes.TabPages.Item(8).Visible = False
            tabTextBoxes.TabPages.Item(7).Visible = True
            ' Or evaluates both sides, so the registry value is read even when UseIMB is False.
            ' Either condition unchecks the barcode box, and that later decides the top offset of
            ' the address block.
            If ImpFile.soptions.UseIMB = False Or gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True) = "NO" Then
                chkIncludeBarcode.CheckState = CheckState.Unchecked
                tabTextBoxes.TabPages.Item(7).Enabled = False
            Else
                tabTextBoxes.TabPages.Item(7).Enabled = True
            End If
        Else
            ' Any other country mode hides both pages.
            tabTextBoxes.TabPages.Item(7).Visible = False
            tabTextBoxes.TabPages.Item(8).Visible = False
        End If

        'Check to see if the Digital Campaign Data is in the iAddressdb
        tabTextBoxes.TabPages.Item(9).Visible = (ImpFile.QRCampaignID <> 0)

        '--------------------------------------------------------------------------------------
        'REDEFINE BUFF WITH TEMPLATES
        '--------------------------------------------------------------------------------------

        'Procedure for keeping the last label selected loaded in the combo box
        For i = 0 To cmbTemplates.Items.Count - 1

            ' Uses the same saved name as the label form combo. When no template matches, the
            ' combo ends on its first item.
            If cmbTemplates.Items(i).ToString = lastLabelTemplate Then
                cmbTemplates.Text = lastLabelTemplate
                Exit For
            Else
                cmbTemplates.Text = cmbTemplates.Items(0).ToString
            End If
        Next

        UpdateTemplateValues()

        buff = ""
        ' Set before the text-box defaults below; they all write into windowsPrintOptions directly
        ' by index.
        currTextBox = 0 ' currTextBox = item number in the array. item zero is the main address.

        With windowsPrintOptions
            'Initialize the textboxes with the default setting
            With .TextBox(0)
                ' Main address block starts at 0.01 in both directions; its zoomed corner starts
                ' at the origin.
                .topCorner.X = 0.01
                .topCorner.Y = 0.01
                .topCornerZoom.X = 0.0
                .topCornerZoom.Y = 0.0
            End With

            'Copy the fname + lname to buff 
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then
                ' Name lines are added only for columns that exist in ImpFile.Rstemp, each ending
                ' in a line break. LNAM is not checked on its own, and SetCurrentLabel prints any
                ' token whose column is absent as the literal token. With FNAM and NAME1 present,
                ' buff is "<<FNAM>> <<LNAM>>", a break, "<<NAME1>>" and a break.
                buff = "<<FNAM>> <<LNAM>>" & Environment.NewLine
            End If

            'Copy the name1 , name2, name3 to buff 
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then
                buff = buff & "<<NAME1>>" & Environment.NewLine
            End If
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then
                buff = buff & "<<NAME2>>" & Environment.NewLine
            End If
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then
                buff = buff & "<<NAME3>>" & Environment.NewLine
            End If

            ' Canadian and international templates end with CITY, PROV, two spaces and PC. The US
            ' template adds an OEL line first and uses ZIP. Other modes leave
            ' TextBox(0).labelTemplate as it was.
            If ImpFile.currentCountryMode = "CA_DB" OrElse ImpFile.currentCountryMode = "INT_DB" Then
                .TextBox(0).labelTemplate = buff & "<<ADD>>" & Environment.NewLine & "<<ADD2>>" & Environment.NewLine & _
                                        "<<CITY>>" & " <<PROV>>" & "  " & "<<PC>>"
            ElseIf ImpFile.currentCountryMode = "US_DB" Then
                'need to detect if IMB is in place or not.
                If chkIncludeBarcode.Checked Then
                    ' With the barcode box checked, the address block starts at 0.3 instead of
                    ' 0.01.
                    .TextBox(0).topCorner.Y = 0.3
                Else
                    .TextBox(0).topCorner.Y = 0.01
                End If

                .TextBox(0).labelTemplate = buff & "<<OEL>>" & Environment.NewLine & "<<ADD>>" & Environment.NewLine & "<<ADD2>>" & Environment.NewLine & _
                                        "<<CITY>>" & " <<PROV>>" & "  " & "<<ZIP>>"
            End If


            If cmbLabelForms.Text = "Avery A4" Then

                ' Puts the second text box 10 units in from the label's right edge at the top, in
                ' the metric units chosen for A4.
                .TextBox(1).topCorner.X = formInfo.labelwidth - 10
                .TextBox(1).topCorner.Y = 0
                .TextBox(1).topCornerZoom.X = windowsPrintOptions.LabelForm.Width - 10
                .TextBox(1).topCornerZoom.Y = 0

                If ImpFile.currentCountryMode = "CA_DB" Then
                    ' Only Canadian mode gives the second box a template of its own, holding the
                    ' bag/bundle and DMC tokens.
                    .TextBox(1).labelTemplate = "<<bagbun>>" & Environment.NewLine & "<<DMC>>"
                End If

                .LabelForm.LabelsAcross = 3

                txtIndiciaWidth.Text = 53.34
                txtIndiciaHeight.Text = 30.48

            ElseIf cmbLabelForms.Text = "Avery Standard" Then

                ' Same corner rule for Avery Standard, with an imperial offset of 0.65 from the
                ' right edge.
                .TextBox(1).topCorner.X = formInfo.labelwidth - 0.65
                .TextBox(1).topCorner.Y = 0
                .TextBox(1).topCornerZoom.X = formInfo.labelwidth - 0.65
                .TextBox(1).topCornerZoom.Y = 0

                If ImpFile.currentCountryMode = "CA_DB" Then
                    .TextBox(1).labelTemplate = "<<bagbun>>" & Environment.NewLine & "<<DMC>>"
                End If

                .LabelForm.LabelsAcross = 3

            End If

        End With

        ' Selects the main address text box again after the per-form setup.
        currTextBox = 0

        SetTemplateList(Template.STR_NEW_TEMPLATE)

        ' The uncoded frame is shown only after a sort. When it is hidden,
        ' WindowsLabelsSetRecordSet applies no listOrder filter on later reloads.
        If ImpFile.LastState <> modSetProgramState.StateAfterSort Then
            frameIncludeUncoded.Visible = False
        End If

        CreateUserLaserSheetDb()

        ' Restores the truncation-test setting that CmdPrint_Click saved.
        chkTestForTruncation.Checked = GetCheckForTruncationOnPrint()

        prevTxtPicHeight = 1
        prevTxtPicWidth = 1
        GetFormMainMenu.Cursor = Cursors.Default
        ' Setup is done; from here the radio-button handlers react to changes.
        formLoading = False
    End Sub

    ''' <summary>
    ''' Walks txtLabelTemplate, with the text before each token collected in BuffTmp, a line at a
    ''' time. A chunk starting with CR ends the line. The finished line and that chunk go into buff
    ''' only if the line is not blank, so lines whose tokens are all empty disappear. For example,
    ''' "&lt;&lt;NAME2&gt;&gt;" CRLF "&lt;&lt;ADD&gt;&gt;" with NAME2 empty gives just the ADD
    ''' value.
    ''' </summary>
    Public Function AssembleLabel() As String
        'this function is for text in the main text box
        'FInd the tokens and replace them with their value in the address

        Dim I As Integer
        Dim j As Integer
        Dim Q As String
        Dim buff As String
        Dim BuffTmp As String
        Dim tmpTemplate As String

        buff = ""
        tmpTemplate = txtLabelTemplate.Text
        BuffTmp = ""

        While Len(tmpTemplate) > 0 'While there are tokens in the buff
            I = InStr(tmpTemplate, "<<", CompareMethod.Text)
            ' With no token left, the whole remainder is handled as literal text.
            If I = 0 Then I = Len(tmpTemplate) + 1
            If I > 1 Then  ' token is not at the beginning of the text
                ' Character 13 is CR, so this chunk begins a new line.
                If Asc(Microsoft.VisualBasic.Left(tmpTemplate, 1)) = 13 Then
                    If BuffTmp.Trim.Length > 0 Then
                        buff = buff & BuffTmp & Microsoft.VisualBasic.Left(tmpTemplate, I - 1)
                        BuffTmp = ""
                    End If
                Else
                    BuffTmp = BuffTmp & Microsoft.VisualBasic.Left(tmpTemplate, I - 1)
                End If
                ' Keeps the template from the "<<" onward; when no token is left, Mid past the end
                ' gives "" and the loop stops.
                tmpTemplate = Mid(tmpTemplate, I)
            ElseIf I = 1 Then
                'token starts at beggining of text
                'Extract the token and replace it with it's vaule 
                j = InStr(tmpTemplate, ">>", CompareMethod.Text)
                ' Q is the text between the delimiters: for "<<ADD>>", j is 6 and Mid(tmpTemplate,
                ' 3, 3) gives "ADD". A name that is not a column of dt raises an exception from
                ' Item.
                Q = Mid(tmpTemplate, I + 2, j - 3)
                BuffTmp = BuffTmp & (dt.Rows(CurrentPosition).Item(Q)).ToString
                tmpTemplate = Mid(tmpTemplate, j + 2)
            Else
                'weird problem
                MsgBox(I.ToString, MsgBoxStyle.OkOnly, "iAddress™")
            End If
        End While

        ' The loop ends with tmpTemplate empty, so Left adds nothing. Only a non-blank last line
        ' is appended.
        If BuffTmp.Trim.Length > 0 Then
            buff = buff & BuffTmp & Microsoft.VisualBasic.Left(tmpTemplate, I - 1)
        End If

        Return buff

    End Function
    ''' <summary>
    ''' Same token walk as AssembleLabel, but the current line is trimmed after each token. With
    ''' CITY "Ottawa" and PROV "ON", "&lt;&lt;CITY&gt;&gt; &lt;&lt;PROV&gt;&gt;" gives "Ottawa ON".
    ''' With PROV empty it gives "Ottawa", because the trailing space is trimmed.
    ''' </summary>
    Public Function AssembleLabelInkJet() As String
        'this function is for text in the main text box
        'FInd the tokens and replace them with their value in the address

        Dim I As Integer
        Dim j As Integer
        Dim buffQ As String
        Dim buff As String
        Dim BuffTmp As String
        Dim tmpTemplate As String

        buff = ""
        tmpTemplate = txtLabelTemplate.Text
        BuffTmp = ""

        While Len(tmpTemplate) > 0 'While there are tokens in the buff
            I = InStr(tmpTemplate, "<<", CompareMethod.Text)
            If I = 0 Then I = Len(tmpTemplate) + 1
            If I > 1 Then  ' token is not at the beginning of the text
                If Asc(Microsoft.VisualBasic.Left(tmpTemplate, 1)) = 13 Then
                    If BuffTmp.Trim.Length > 0 Then
                        buff = buff & BuffTmp & Microsoft.VisualBasic.Left(tmpTemplate, I - 1)
                        BuffTmp = ""
                    End If
                Else
                    BuffTmp = BuffTmp & Microsoft.VisualBasic.Left(tmpTemplate, I - 1)
                End If
                tmpTemplate = Mid(tmpTemplate, I)
            ElseIf I = 1 Then
                'token starts at beggining of text
                'Extract the token and replace it with it's vaule 
                j = InStr(tmpTemplate, ">>", CompareMethod.Text)
                buffQ = Mid(tmpTemplate, I + 2, j - 3)
                BuffTmp = BuffTmp & (dt.Rows(CurrentPosition).Item(buffQ)).ToString
                ' Trimming happens only after a token, so a literal space between two tokens
                ' survives until the next value is appended.
                BuffTmp = Trim(BuffTmp)
                tmpTemplate = Mid(tmpTemplate, j + 2)
            Else
                'weird problem
                MsgBox(I.ToString, MsgBoxStyle.OkOnly, "iAddress™")
            End If
        End While

        If BuffTmp.Trim.Length > 0 Then
            buff = buff & BuffTmp & Microsoft.VisualBasic.Left(tmpTemplate, I - 1)
        End If

        AssembleLabelInkJet = buff

    End Function


    ''' <summary>
    ''' Clears elements 0 to lastLine, as far as the array reaches.
    ''' </summary>
    Public Sub WindowsClearLabel(ByRef inBuff() As String, ByRef lastLine As Integer)

        'A clear label is an empty Array 

        Dim I As Integer

        ' The bound is capped at the array's upper bound, so a lastLine past the end clears the
        ' whole array, and a negative lastLine clears nothing.
        For I = 0 To Math.Min(lastLine, UBound(inBuff))
            inBuff(I) = ""
        Next

    End Sub
    '-End Method -WindowsClearLabel

    Public Sub SetSortOrder(ByRef i As Integer, ByRef sortField As String)
        ' WindowsLabelsSetRecordSet reads slots 0 to 5; an empty string leaves a slot out of the
        ' ORDER BY.
        SortOrder(i) = sortField
    End Sub
    '-End Method -SetSortOrder

    Public Function GetSortOrder(ByRef i As Integer) As String
        GetSortOrder = SortOrder(i)
    End Function


    Public Sub WindowsLabelsSetRecordSet()
        'Loads the address list in the current sort order.

        Dim sqlCmd As String
        Dim sqlOrderBy As String
        Dim I As Integer

        '-- set needed variables
        sqlCmd = "select * from addlist "

        sqlOrderBy = ""

        ' Joins the non-empty slots in order. The US default gives " Order By containerSortNumber
        ' , PALLET , TRAY_NUM , BundleNum , listOrder , iAddressid". The local sort option gives "
        ' Order By listorder , iAddressid", and all-empty slots give no ORDER BY clause.
        For I = 0 To 5
            If SortOrder(I) <> "" Then
                If sqlOrderBy = "" Then
                    sqlOrderBy = " Order By " & SortOrder(I)
                Else
                    sqlOrderBy = sqlOrderBy & " , " & SortOrder(I)
                End If
            End If
        Next

        'check for uncoded...ignore if we are formatting for the laser (list)
        If frameIncludeUncoded.Visible = True And optIncludeUncoded.Checked = False Then
            ' The filter applies only while the frame is shown and "include uncoded" is off. It
            ' drops rows whose listOrder is null, and the same sort order is kept.
            sqlCmd = "select * from addlist where not isnull(listOrder) " & sqlOrderBy
        Else
            sqlCmd = sqlCmd & " " & sqlOrderBy
        End If

        'open the sort table for this country  
        dt = ImpFile.dbADO.OpenDataTable(ImpFile.DbTemp.OpenRecordSet(sqlCmd))

        If Not dt Is Nothing Then

            ' On success the view returns to the first row, and the print range is set to run from
            ' 1 to the row count.
            CurrentPosition = 0
            txtGotoRecordNumber.Text = (CurrentPosition + 1).ToString
            txtPreviewPageNumber.Text = CurrentPage.ToString
            'setting total page to print
            printDocument.PrinterSettings.FromPage = 1
            printDocument.PrinterSettings.ToPage = dt.Rows.Count
        Else
            ' On failure dt stays Nothing and the position fields are left unchanged.
            MsgBox(Lt("No records loaded."), MsgBoxStyle.OkOnly, "iAddress™")
        End If



    End Sub

    Private Sub DisplayLabelCheckField()
        ' Fills WindowsLabelBuff with the selected text box's template expanded for the current
        ' row, before the editors are loaded from that box.
        Call SetCurrentLabel(WindowsLabelBuff, WINDOWS_NUMROWS, currTextBox, CurrentPosition)

        With windowsPrintOptions.TextBox(currTextBox)
            txtLabelTemplate.Text = .labelTemplate
            txtLeft.Text = .topCorner.X
            txtTop.Text = .topCorner.Y

            'Validate the font's properties
            If .font.name Is Nothing OrElse .font.name = "" Then
                ' A text box with no font name gets Arial 8, with no styles and OLE colour 0,
                ' which is black; the defaults are written back into the shared options.
                .font.name = "Arial"
                .font.fontSize = "8"
                .font.bold = False
                .font.italic = False
                .font.strike = False
                .font.underline = False
                .font.color = 0

            End If

            ' formInfo gets a copy of the font so that other parts of the form see the selected
            ' box's settings.
            formInfo.FontName = .font.name
            formInfo.fontSize = .font.fontSize
            formInfo.fontBold = .font.bold
            formInfo.fontItalic = .font.italic
            formInfo.fontStrike = .font.strike
            formInfo.fontUnderline = .font.underline
            formInfo.fontColor = .font.color

        End With

        With txtLabelTemplate

            Dim st As FontStyle

            ' Uses the FontStyle flag values Bold 1, Italic 2, Underline 4 and Strikeout 8; bold
            ' with underline gives 5.
            st = (If(windowsPrintOptions.TextBox(currTextBox).font.bold, 1, 0) Or If(windowsPrintOptions.TextBox(currTextBox).font.italic, 2, 0) Or If(windowsPrintOptions.TextBox(currTextBox).font.strike, 8, 0) Or If(windowsPrintOptions.TextBox(currTextBox).font.underline, 4, 0))
            .Font = New System.Drawing.Font(New FontFamily(windowsPrintOptions.TextBox(currTextBox).font.name), CSng(windowsPrintOptions.TextBox(currTextBox).font.fontSize), st)
            .ForeColor = ColorTranslator.FromOle(windowsPrintOptions.TextBox(currTextBox).font.color)
        End With

        ' Invalidate followed by Update repaints each editor at once instead of waiting for the
        ' next paint message.
        txtLabelTemplate.Invalidate()
        txtLabelTemplate.Update()

        txtLeft.Invalidate()
        txtLeft.Update()

        txtTop.Invalidate()
        txtTop.Update()

    End Sub

    ''' <summary>
    ''' Expands the template of text box textBoxIndex for row currentIndex of dt into labelArray,
    ''' one label line per element. Elements 0 to lastLine are cleared first.
    ''' </summary>
    Public Sub SetCurrentLabel(ByRef labelArray() As String, ByRef lastLine As Integer, ByRef textBoxIndex As Integer, ByVal currentIndex As Integer)

        Dim oppositeText As String
        Dim fieldName As String
        Dim fieldVal As String
        Dim indexMax As Integer
        Dim namePos As Integer
        Dim len2 As Integer

        ' Only error 3265 shows a message; any other trapped error ends the sub quietly, with the
        ' rows filled so far.
        On Error GoTo ErrorHandler

        ' indexMax is the 1-based position used with Mid; namePos is the output row being filled.
        indexMax = 1
        namePos = 0
        ' The rows are split on CR LF; a template written with Mono's line break (LF alone) gets
        ' CR LF too.
        oppositeText = Replace(Replace(windowsPrintOptions.TextBox(textBoxIndex).labelTemplate, vbCrLf, vbLf), vbLf, vbCrLf)
        ' Rows are built by appending, so each one must start empty.
        WindowsClearLabel(labelArray, lastLine)


        ' With a template that starts with CR LF, row 0 gets a line break here and the loop's CR
        ' LF case then moves on again, so the first text lands in row 2.
        If Microsoft.VisualBasic.Left(oppositeText, 1) = vbCr Then
            labelArray(namePos) = Environment.NewLine
            namePos = namePos + 1 ' skip line
        End If

        oppositeText = RTrim(oppositeText) & " "
        ' The template was right-trimmed and given one trailing space, so the two-character window
        ' Mid(..., 2) still reaches the last real character while indexMax stays below Len. Rows
        ' are filled while namePos is at most lastLine.
        Do While indexMax < Len(oppositeText) And namePos <= lastLine And _
        Len(oppositeText) >= 2

            ' Reads a two-character window so that CR LF pairs and "<<" openers can be recognised
            ' in one comparison.
            Select Case Mid(oppositeText, indexMax, 2)
                Case vbCrLf
                    ' len2 holds the position of the previous CR LF. A CR LF exactly two
                    ' characters later is an empty template line, and that row gets a line break.
                    ' For "A", CRLF, CRLF, "B", row 1 gets the break and B goes to row 2. The
                    ' value expansion below also overwrites len2, so after a token it no longer
                    ' holds a CR LF position.
                    If indexMax = len2 + 2 Then
                        labelArray(namePos) = Environment.NewLine
                    End If
                    len2 = indexMax
                    ' Together with the step at the end of the loop, this moves indexMax past both
                    ' characters of the pair.
                    indexMax = indexMax + 1 ' skip 2nd character in CR,LF combo 
                    namePos = namePos + 1 ' skip line
                Case "<<"
                    fieldName = ""
                    ' Skips past the "<<" so that the scan starts at the first character of the
                    ' name.
                    indexMax = indexMax + 2

                    ' The scan stops before the trailing space added above. On a match, indexMax
                    ' is left on the second ">", and the step at the end of the loop moves past
                    ' it. For "<<ZIP>>", the name is read from positions 3 to 5.
                    Dim foundClose As Boolean = False
                    Do While indexMax < Len(oppositeText) And Not foundClose
                        If Mid(oppositeText, indexMax, 2) <> ">>" Then
                            fieldName = fieldName & Mid(oppositeText, indexMax, 1)
                        Else
                            foundClose = True
                        End If
                        indexMax = indexMax + 1
                    Loop

                    ' An unclosed token stops expansion; the rows already filled are kept and the
                    ' rest of the template is ignored.
                    If foundClose = False Then
                        Exit Sub
                    Else
                        '-- check to see if we actually have a value in fldName
                        If fieldName.Trim.Length > 0 Then
                            ' While the value is read, an error skips to finish and leaves
                            ' the current row as it is. After the token, error trapping is turned
                            ' off for the rest of the sub.
                            On Error GoTo finish

                            '--------------------------------------------------------------------------
                            '-- check to see if column exists
                            '-- Added to solve Custom Variables not showing in the Microsoft Access Table
                            '-- The fields in the Custom Variables column were not populated in the 
                            '-- old%iaddress table, when the record/fields are moved to the newer sort record table
                            '-- "addlist". Those fields would go blank if they are not checked for Existance.
                            '--------------------------------------------------------------------------

                            If DoesColumnExistInRecordset(ImpFile.Rstemp, fieldName) AndAlso Not dt Is Nothing Then
                                ' The value comes from row currentIndex of dt, even though the
                                ' existence check looks at the columns of ImpFile.Rstemp.
                                fieldVal = dt.Rows(currentIndex).Item(fieldName).ToString

                                ' A value holding LF characters is split over successive rows, and
                                ' no part is written once namePos reaches WINDOWS_NUMROWS. At row
                                ' 3, "Suite 5", LF, "Bldg A" puts "Suite 5" on row 3 and "Bldg A"
                                ' on row 4.
                                len2 = InStr(fieldVal, vbLf)
                                Do While len2 > 0 And namePos < WINDOWS_NUMROWS

                                    labelArray(namePos) = labelArray(namePos) & Microsoft.VisualBasic.Left(fieldVal, len2 - 1)

                                    If len2 < Len(fieldVal) Then
                                        fieldVal = Mid(fieldVal, len2 + 1)
                                        len2 = InStr(fieldVal, vbLf)
                                        namePos = namePos + 1 ' go to next row
                                    ElseIf len2 = Len(fieldVal) Then

                                        ' A value that ends in LF adds no extra row: the value is
                                        ' emptied and the loop ends with namePos unchanged.
                                        fieldVal = vbNullString
                                        len2 = 0
                                    Else

                                        fieldVal = vbNullString
                                    End If
                                Loop

                                ' Appends whatever follows the last LF, or the whole value when it
                                ' had none.
                                labelArray(namePos) = labelArray(namePos) & fieldVal

finish:
                            Else
                                'set text into label 
                                labelArray(namePos) = labelArray(namePos) & "<<" & fieldName & ">>"
                            End If
                            ' Errors in later tokens are not trapped here and pass to the caller;
                            ' they do not reach ErrorHandler.
                            On Error GoTo 0
                        Else
                            ' A blank name, such as "<<>>", makes sure the row is not Nothing and
                            ' adds no text, so the token vanishes from the label.
                            If Not labelArray(namePos) Is Nothing Then
                                labelArray(namePos) = labelArray(namePos) & ""
                            Else
                                labelArray(namePos) = ""
                            End If

                        End If
                    End If

                Case Else
                    ' All other characters, spaces included, are copied one at a time onto the
                    ' current row.
                    labelArray(namePos) = labelArray(namePos) & Mid(oppositeText, indexMax, 1)
            End Select
            indexMax = indexMax + 1
        Loop

        ' Stops the normal path from falling into the error handler below.
        Exit Sub


ErrorHandler:
        If Err.Number = 3265 Then
            MsgBox(Lt("Syntax error at ") & "<<" & fieldName & ">>", MsgBoxStyle.OkOnly, "iAddress™")
        End If

    End Sub

End Class
