' Runs a four-screen modal wizard page for address-correction options: format flags, address
' layout, language detection, and report printing. DoPart picks the starting screen, shows the
' form, and returns whether the user finished. Each Next press runs GrabInfo, which checks the
' current screen's controls and copies them into JobFlow(JobNumber); the screen advances only when
' that succeeds. Past the last screen, the report choices and all options are also written to the
' registry. On load, registry values are applied first and the job's stored options then override
' them; once the form is shown, the city-length list is rebuilt through Lt.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class FormCorrectionValidation
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Index of the visible screen, kept between SCREEN_FIRST and SCREEN_LAST while the form is
	''' open; CmdBack may push it below the range just before closing.
	''' </summary>
	Private ScreenNum As Integer
	''' <summary>
	''' Template whose summary fills lblReportSummary; it is replaced when a template is picked in
	''' the combo or returned by the management dialog.
	''' </summary>
	Public activeReportTemplate As ReportTemplate
	''' <summary>
	''' Last "&lt;USER SPECIFIED&gt;" template returned by the management dialog, restored when that
	''' entry is picked again in the combo.
	''' </summary>
	Public previousUserReportTemplate As ReportTemplate
	
	Const SCREEN_FIRST As Short = 1
	Const SCREEN_LAST As Short = 4
	''' <summary>
	''' Result handed back by DoPart; set True only when Next passes the last screen, and False on
	''' Back from the first screen or on a confirmed Cancel.
	''' </summary>
	Dim wizProceed As Boolean
    ''' <summary>
    ''' Display text maps to the city length stored as a string, e.g. "Use 18 character city name"
    ''' to "18"; the keys go through Lt, so they are the translated captions.
    ''' </summary>
    Dim shortenCityDictionary As New Dictionary(Of String, String) From
        {
            {Lt("Use imported city name"), "0"},
            {Lt("Use 13 character city name"), "13"},
            {Lt("Use 18 character city name"), "18"},
            {Lt("Use 30 character city name"), "30"}
        }

	''' <summary>
	''' Coming forward (fromNext True) opens on the reports screen, otherwise on the first screen;
	''' ShowDialog blocks until a handler closes the form, and only then is wizProceed read.
	''' </summary>
	Public Function DoPart(ByVal fromNext As Boolean) As Boolean
        If fromNext Then
            ScreenNum = SCREEN_LAST
        Else
            ScreenNum = SCREEN_FIRST
        End If

        ShowScreen()

		Me.ShowDialog()
		
		DoPart = wizProceed
	End Function
	
	Private Sub CmbReportTemplate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbReportTemplate.SelectedIndexChanged
        ' The user entry is compared in both its English and French forms, so it is recognised
        ' whatever the UI language.
        If cmbReportTemplate.Text = FrenchToEnglish("<USER SPECIFIED>") Or cmbReportTemplate.Text = ToFrench("<USER SPECIFIED>", False) Then
            ' The user-specified template exists only in memory, so it is restored from the saved
            ' copy instead of being loaded from the settings database.
            activeReportTemplate = previousUserReportTemplate
            lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
        Else
            ' Opens the settings database read-only for this lookup alone; Using disposes the
            ' connection once the template has been loaded.
            Using dbReportTemplate As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                'load template and grab lblSummary
                activeReportTemplate = New ReportTemplate
                ' The summary label is refreshed only when LoadTemplate reports success.
                If activeReportTemplate.LoadTemplate(cmbReportTemplate.Text, dbReportTemplate) Then
                    lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
                End If
            End Using
        End If
	End Sub
	
	Private Sub CmdReportTemplateManage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReportTemplateManage.Click
        Using dialogReportOptions As New FormReportOptions
            ' The dialog returns the template to use from now on, which becomes the active one.
            activeReportTemplate = dialogReportOptions.SetActivetemplate(Me, activeReportTemplate, True, False)
        End Using

        ' Refills the combo's template list after the dialog has run.
        LoadTemplateWithoutNew(cmbReportTemplate, "FormReportOptions")
        If activeReportTemplate.Name = FrenchToEnglish("<USER SPECIFIED>") Or activeReportTemplate.Name = ToFrench("<USER SPECIFIED>", False) Then
            previousUserReportTemplate = activeReportTemplate
            ' A user-specified template is put at the top of the list, so the Text set just below
            ' names an item in the list.
            cmbReportTemplate.Items.Insert(0, activeReportTemplate.Name)
        End If
        cmbReportTemplate.Text = activeReportTemplate.Name
        lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
	End Sub
	
	Private Sub ChkMachineable_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMachineable.CheckStateChanged
		
		' GrabInfo copies the current screen's controls into the job first, so when screen 1 is
		' showing, the Machinable flag read next matches the checkbox just toggled.
		GrabInfo()
		
		' A machinable setting forces a fixed set of options (western style, shortened street, the
		' third line option, the second case option, no accents, update valids, no mixed-case
		' components) and locks those controls so they cannot be changed.
		If JobFlow(JobNumber).caCorrectionOption.Machinable = True Then
			chkWesternStyle.CheckState = System.Windows.Forms.CheckState.Checked
			optShortenAddress_YES.Checked = True
			_optPreferTwoLine_0.Checked = False
			_optPreferTwoLine_1.Checked = False
			_optPreferTwoLine_2.Checked = True
			_optUpperLower_1.Checked = True
			chkUseAccents.CheckState = System.Windows.Forms.CheckState.Unchecked

			chkUpdateValids.CheckState = System.Windows.Forms.CheckState.Checked
			
			chkMixedCaseStreetComponents.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkWesternStyle.Enabled = False
			chkUseAccents.Enabled = False
			chkMixedCaseStreetComponents.Enabled = False
			chkUpdateValids.Enabled = False
			Frame1.Enabled = False
			Frame2.Enabled = False
			Frame3.Enabled = False
			Label1.Enabled = False
			Label2.Enabled = False
			Label3.Enabled = False
			optShortenAddress_YES.Enabled = False
			optShortenAddress_NO.Enabled = False
			
			_optPreferTwoLine_0.Enabled = False
			_optPreferTwoLine_1.Enabled = False
			_optPreferTwoLine_2.Enabled = False
			
			_optUpperLower_0.Enabled = False
			_optUpperLower_1.Enabled = False
			
			
		Else
			' Unchecking only unlocks the controls; the values forced while machinable stay as
			' they are until the user changes them.
			chkWesternStyle.Enabled = True
			chkUseAccents.Enabled = True
			chkUpdateValids.Enabled = True
			chkMixedCaseStreetComponents.Enabled = True
			Frame1.Enabled = True
			Frame2.Enabled = True
			Frame3.Enabled = True
			Label1.Enabled = True
			Label2.Enabled = True
			Label3.Enabled = True
			optShortenAddress_YES.Enabled = True
			optShortenAddress_NO.Enabled = True
			
			_optPreferTwoLine_0.Enabled = True
			_optPreferTwoLine_1.Enabled = True
			_optPreferTwoLine_2.Enabled = True
			
			_optUpperLower_0.Enabled = True
			_optUpperLower_1.Enabled = True
		End If
		
		' Redraws the current screen so that its panel and instruction text stay in step after the
		' change.
		ShowScreen()
	End Sub
	
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		' Stepping back from screen 1 gives 0, which is below SCREEN_FIRST, so the form closes and
		' reports that the wizard should not proceed.
		ScreenNum = ScreenNum - 1
		
		If ScreenNum < SCREEN_FIRST Then
			wizProceed = False
			Me.Close()
		Else
			ShowScreen()
		End If
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' CancelWizard decides whether the cancel goes ahead; when it returns False the form stays
		' open on the same screen.
		If CancelWizard = True Then
			wizProceed = False
			Me.Close()
		End If
	End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim newNumber As Boolean
		' GrabInfo returns False when the current screen fails validation, such as a duplicate
		' language field or a missing report template, and the screen then stays where it is.
		newNumber = GrabInfo()
		If newNumber = True Then
			ScreenNum = ScreenNum + 1
		End If
		' Only after screen 4 passes validation does ScreenNum reach 5, which commits the report
		' choices to the job, stores them and every other option in the registry, and closes with
		' success.
		If ScreenNum > SCREEN_LAST Then
            JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.reportTemplate = cmbReportTemplate.Text
            JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.saveReportsPrefix = txtReportsPrefix.Text

            ' The final True argument is passed with the current template name and prefix, under
            ' the same Sort key used for the report file prefix.
            gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", "ReportPrintSaveTemplate", cmbReportTemplate.Text, True)
            gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", "ReportFilePrefix", txtReportsPrefix.Text, True)

            SaveOptionsToRegistry()
            wizProceed = True
            Me.Close()
        Else
            ShowScreen()
        End If
	End Sub
	
	Private Sub ShowScreen()
		Dim i As Short
		' Guards against out-of-range values such as 0 or 5 while CmdBack or CmdNext is closing
		' the form.
		If ScreenNum < SCREEN_FIRST Or ScreenNum > SCREEN_LAST Then Exit Sub
		' The array holds SCREEN_LAST + 1 slots and index 0 is never used, so screen numbers index
		' it directly.
		Dim fraPanel(SCREEN_LAST) As System.Windows.Forms.Panel
		
		'build the array with the current vars
		fraPanel(1) = fraFormatOptions
		fraPanel(2) = fraAdditionalFormatOptions
		fraPanel(3) = fraLangOptions
		fraPanel(4) = fraReports
		
		'hide all the frames
        Me.Width = 379
        Me.Height = 486

		' Each hidden panel is also moved to Left 600 and disabled, so it cannot show through or
		' take focus or input.
		For i = SCREEN_FIRST To SCREEN_LAST
			fraPanel(i).Visible = False
			fraPanel(i).Left = 600
			fraPanel(i).Enabled = False
		Next 
		
		'show the appropriate frame
		With fraPanel(ScreenNum)
			.BringToFront() 
			.Left = 6
            .Top = 64
			.Enabled = True
			.Visible = True
		End With 

        ' Each screen has its own helper that sets the instruction text at the top of the form.
        Select Case ScreenNum
            Case 1
                ShowScreen1()
            Case 2
                ShowScreen2()
            Case 3
                ShowScreen3()
            Case 4
                ShowScreen4()
        End Select
    End Sub
	
	Private Sub FormCorrectionValidation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim j As Short
        
		' Starts with an empty template, which the Using block at the end of Load fills once the
		' combo text is final.
		activeReportTemplate = New ReportTemplate
		cmbReportTemplate.Text = JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.reportTemplate
		LoadTemplateWithoutNew(cmbReportTemplate, "FormReportOptions")
		txtReportsPrefix.Text = JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.saveReportsPrefix
		ShowScreen()
		cmbFields.Items.Clear()
        ' Reads field names by index until the first empty name; the loop covers indexes 0 through
        ' 256.
        For j = 0 To 256
            If GetFormSelectFields.GetFieldname(j) <> "" Then
                cmbFields.Items.Add(GetFormSelectFields.GetFieldname(j))
            Else
                Exit For
            End If
        Next
        If cmbFields.Items.Count > 1 Then
            cmbFields.Text = cmbFields.Items.Item(0).ToString
        End If

        ' Binding happens only once; Items must be cleared before a DataSource can be set on a
        ' ComboBox.
        If cmbShortenCityName.DataSource Is Nothing Then
            cmbShortenCityName.Items.Clear()
            cmbShortenCityName.DataSource = New BindingSource(shortenCityDictionary, Nothing)
            cmbShortenCityName.DisplayMember = "Key"
            cmbShortenCityName.ValueMember = "Value"
            cmbShortenCityName.SelectedIndex = 0
        End If

        ' Registry values are applied first and SetJobOptionsToForm then overwrites every control
        ' it covers with the job's stored values; chkMachineable is set only from the registry.
        GetOptionsFromRegistry()
        SetJobOptionsToForm()

        Using dbReportTemplate As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            'Load active template
            activeReportTemplate.LoadTemplate(cmbReportTemplate.Text, dbReportTemplate)
        End Using
	End Sub

    Private Sub SetJobOptionsToForm()
        With JobFlow(JobNumber).caCorrectionOption
            ' Booleans map to CheckState values 1 (Checked) and 0 (Unchecked).
            chkUseAccents.CheckState = If(.UseAccents, 1, 0)
            chkWesternStyle.CheckState = If(.WesternStyle, 1, 0)
            chkUpdateLVR.CheckState = If(.UpdateLVR, 1, 0)
            chkUpdateValids.CheckState = If(.UpdateValid, 1, 0)
            chkStandardizeCity.CheckState = If(.StandardizeCity, 1, 0)
            chkMinSERPRural.CheckState = If(.MinSERPRural, 1, 0)
            chkSpacePC.CheckState = If(.SpacePostalCode, 1, 0)
            chkMixedCaseStreetComponents.CheckState = If(.Upper_Lower_Case_Address_Components, 1, 0)
            ' Only the four lengths in shortenCityDictionary are matched; any other value leaves
            ' the selection the registry load gave.
            Select Case (.CityLength)
                Case 0
                    cmbShortenCityName.SelectedIndex = 0
                Case 13
                    cmbShortenCityName.SelectedIndex = 1
                Case 18
                    cmbShortenCityName.SelectedIndex = 2
                Case 30
                    cmbShortenCityName.SelectedIndex = 3
            End Select

            If .UpperLowerCase = True Then
                _optUpperLower_0.Checked = True
            Else
                _optUpperLower_1.Checked = True
            End If

            If .ShortenStreet = True Then
                optShortenAddress_YES.Checked = True
            Else
                optShortenAddress_NO.Checked = True
            End If

            ' The two job flags encode a three-way choice: TwoLine wins if both flags are set, and
            ' neither flag set selects the third option.
            If .TwoLine = True Then
                _optPreferTwoLine_0.Checked = True
            ElseIf .ForceOneLine = True Then
                _optPreferTwoLine_1.Checked = True
            Else
                _optPreferTwoLine_2.Checked = True

            End If

            ' An unrecognised LanguageText leaves the language radio chosen by the registry load
            ' in place.
            Select Case .LanguageText
                Case "AUTOMATIC"
                    OptSelAuto.Checked = True
                Case "ALL_ENGLISH"
                    optALLE.Checked = True
                Case "ALL_FRENCH"
                    optAllF.Checked = True
                Case "BY_PROVINCE"
                    OptSelProvince.Checked = True
                Case "BY_INDICATOR"
                    optSelInd.Checked = True
            End Select

            ' An empty template name is resolved by LoadTemplateFromValues from the job's
            ' individual report settings.
            If JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.reportTemplate <> "" Then
                cmbReportTemplate.Text = JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.reportTemplate
            Else
                cmbReportTemplate.Text = LoadTemplateFromValues(cmbReportTemplate, JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA)
            End If
            txtReportsPrefix.Text = JobFlow(JobNumber).caSortOptions.PrintReportsOptionCA.saveReportsPrefix
        End With

        With JobFlow(JobNumber)
            ' Language-indicator settings are read from the last input file of the job (index
            ' numFiles - 1).
            cmbFields.SelectedIndex = GetListIndexByText(cmbFields, .jfi(.numFiles - 1).LanguageField)
            txtEnglish.Text = .jfi(.numFiles - 1).englishSymbol
            txtFrench.Text = .jfi(.numFiles - 1).frenchSymbol
        End With
    End Sub
	
	''' <summary>
	''' Copies only the controls of the screen in ScreenNum into JobFlow(JobNumber); returns False
	''' when that screen fails validation, which stops CmdNext from advancing.
	''' </summary>
	Private Function GrabInfo() As Boolean
		Dim LangFld As String
		
		GrabInfo = True
		
		Select Case ScreenNum
			Case 1
				
				If chkUseAccents.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.UseAccents = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.UseAccents = False
                End If
				
				If chkMachineable.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.Machinable = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.Machinable = False
                End If
				
				If chkWesternStyle.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.WesternStyle = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.WesternStyle = False
                End If
				
				If chkUpdateLVR.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.UpdateLVR = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.UpdateLVR = False
                End If
				
				If chkUpdateValids.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.UpdateValid = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.UpdateValid = False
                End If

                ' This check uses Checked where the others compare CheckState with 1; both mean
                ' the box is ticked.
                If chkStandardizeCity.Checked Then
                    JobFlow(JobNumber).caCorrectionOption.StandardizeCity = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.StandardizeCity = False
                End If

                If chkSpacePC.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.SpacePostalCode = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.SpacePostalCode = False
                End If
				
				If chkMinSERPRural.CheckState = 1 Then
					JobFlow(JobNumber).caCorrectionOption.MinSERPRural = True
				Else
					JobFlow(JobNumber).caCorrectionOption.MinSERPRural = False
				End If

                If chkMixedCaseStreetComponents.CheckState = 1 Then
                    JobFlow(JobNumber).caCorrectionOption.Upper_Lower_Case_Address_Components = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.Upper_Lower_Case_Address_Components = False
                End If

                ' The combo is bound to dictionary pairs, so SelectedItem is a KeyValuePair; e.g.
                ' the 13-character entry gives Value "13", and GetAnyInteger turns that into
                ' CityLength 13.
                JobFlow(JobNumber).caCorrectionOption.CityLength = GetAnyInteger(CType(cmbShortenCityName.SelectedItem, KeyValuePair(Of String, String)).Value.ToString())
            Case 2
				
				If _optUpperLower_0.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.UpperLowerCase = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.UpperLowerCase = False
                End If
				
				' Writes both flags in each branch so they always match the three-way radio group,
				' e.g. the third option clears both.
				If _optPreferTwoLine_0.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.TwoLine = True
                    JobFlow(JobNumber).caCorrectionOption.ForceOneLine = False
                ElseIf _optPreferTwoLine_1.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.TwoLine = False
                    JobFlow(JobNumber).caCorrectionOption.ForceOneLine = True
                ElseIf _optPreferTwoLine_2.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.ForceOneLine = False
                    JobFlow(JobNumber).caCorrectionOption.TwoLine = False
                End If
				
				If optShortenAddress_YES.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.ShortenStreet = True
                Else
                    JobFlow(JobNumber).caCorrectionOption.ShortenStreet = False
                End If
			Case 3
                If OptSelAuto.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.LanguageText = "AUTOMATIC"
                ElseIf optALLE.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.LanguageText = "ALL_ENGLISH"
                ElseIf optAllF.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.LanguageText = "ALL_FRENCH"
                ElseIf OptSelProvince.Checked = True Then
                    JobFlow(JobNumber).caCorrectionOption.LanguageText = "BY_PROVINCE"
                ElseIf optSelInd.Checked = True Then
                    ' The indicator field must not be a column already mapped to name, address,
                    ' city, province, country or postal code data in the last input file.
                    With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                        LangFld = cmbFields.Text
                        If LangFld = .add1Column Or LangFld = .add2Column Or LangFld = .cityColumn Or LangFld = .cityProvinceColumn Or LangFld = .cityProvincePcColumn Or LangFld = .countryColumn Or LangFld = .name1Column Or LangFld = .name2Column Or LangFld = .name3Column Or LangFld = .fNameColumn Or LangFld = .lNameColumn Or LangFld = .provinceColumn Or LangFld = .postalCodeColumn Then
                            Call MsgBox(Lt("Two fields cannot hold the same data."), MsgBoxStyle.Critical, Lt("Error"))
                            ' The job's LanguageText and indicator settings are left unchanged
                            ' when validation fails.
                            GrabInfo = False
                        Else
                            JobFlow(JobNumber).caCorrectionOption.LanguageText = "BY_INDICATOR"
                            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).LanguageField = cmbFields.Text
                            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).englishSymbol = Trim(txtEnglish.Text)
                            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).frenchSymbol = Trim(txtFrench.Text)
                        End If
                    End With
                End If
                ' Run this section when moving from Reports
            Case 4
                ' SetReportOptionsDefault runs before the template is checked, and
                ' GetReportOptions then applies the template and prefix, after which the summary
                ' is refreshed again.
                lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
                SetReportOptionsDefault()
                If cmbReportTemplate.Items.Count > 0 Then
                    ' With a non-empty list, a typed name that does not match a known template
                    ' blocks advancing and returns focus to the combo.
                    If TemplateExists(cmbReportTemplate.Text, cmbReportTemplate) = False Then
                        Call MsgBox(Lt("Selected report template doesn't exist."), MsgBoxStyle.OkOnly, "iAddress™")
                        If cmbReportTemplate.Enabled = True Then Call cmbReportTemplate.Focus()
                        GrabInfo = False
                        ' Leaving here skips saving the cluster-correction flag along with the
                        ' report options.
                        Exit Function
                    End If
                    GetReportOptions(activeReportTemplate, txtReportsPrefix.Text)
                    lblReportSummary.Text = activeReportTemplate.GetSummary(lblReportSummary, ToolTip1)
                End If
                JobFlow(JobNumber).caCorrectionOption.UseClusterCorrection = chkClusterCorrection.Checked
        End Select
	End Function
	
	Private Sub EnableByIndicator(ByRef enable As Boolean)
		txtEnglish.Enabled = enable
		txtFrench.Enabled = enable
		cmbFields.Enabled = enable
	End Sub
	
	Private Sub OptLanguage_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLanguage.CheckedChanged
		' CheckedChanged fires for both the button being cleared and the one being set; acting
		' only on the checked sender avoids a second, opposite update.
		If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            If eventSender.Equals(optSelInd) Then
                EnableByIndicator(True)
            Else
                EnableByIndicator(False)
            End If
		End If
	End Sub
	
	''' <summary>
	''' Each boolean registry value falls back to False when absent; paired radios are set as
	''' complements, so exactly one of each pair ends up checked.
	''' </summary>
	Private Sub GetOptionsFromRegistry()
        Dim languageString As String
        Dim FilesMenuString As String

        _optUpperLower_0.Checked = GetCorrectionOptionBoolean("UpperLowerCase", False)
        _optUpperLower_1.Checked = Not (_optUpperLower_0.Checked)

        optShortenAddress_YES.Checked = GetCorrectionOptionBoolean("ShortenAddress", False)
        optShortenAddress_NO.Checked = Not (optShortenAddress_YES.Checked)

        _optPreferTwoLine_0.Checked = GetCorrectionOptionBoolean("TwoLine", False)
        _optPreferTwoLine_1.Checked = GetCorrectionOptionBoolean("OneLine", False)
        ' The third line-layout option is chosen only when neither the two-line nor the one-line
        ' flag is stored.
        _optPreferTwoLine_2.Checked = (Not (_optPreferTwoLine_0.Checked) AndAlso Not (_optPreferTwoLine_1.Checked))

        chkSpacePC.Checked = GetCorrectionOptionBoolean("SpacePC", False)
        chkMinSERPRural.Checked = GetCorrectionOptionBoolean("MinSERPRural", False)
        chkUpdateLVR.Checked = GetCorrectionOptionBoolean("UpdateLVR", False)
        chkUpdateValids.Checked = GetCorrectionOptionBoolean("UpdateValid", False)
        chkStandardizeCity.Checked = GetCorrectionOptionBoolean("StandardizeCity", False)
        chkUseAccents.Checked = GetCorrectionOptionBoolean("UseAccents", False)
        chkWesternStyle.Checked = GetCorrectionOptionBoolean("WesternStyle", False)
        chkMachineable.Checked = GetCorrectionOptionBoolean("Machineable", False)
        chkMixedCaseStreetComponents.Checked = GetCorrectionOptionBoolean("MixedCaseStreetComponents", False)

        FilesMenuString = GetCorrectionOptionString("CityLength")
        ' Defaults to the imported-name entry; a stored length such as "30" is matched to its
        ' dictionary key, then located in the combo by exact display text.
        cmbShortenCityName.SelectedIndex = 0
        For Each kvp As KeyValuePair(Of String, String) In shortenCityDictionary
            If kvp.Value = FilesMenuString Then
                cmbShortenCityName.SelectedIndex = cmbShortenCityName.FindStringExact(kvp.Key)
                Exit For
            End If
        Next
        ' FindStringExact returns -1 when the display text is missing, so the first entry is used
        ' instead.
        If cmbShortenCityName.SelectedIndex = -1 Then cmbShortenCityName.SelectedIndex = 0


        languageString = GetCorrectionOptionString("LanguageCode")

        ' Single-letter codes stored by SaveOptionsToRegistry; "A" and any unknown or empty value
        ' select automatic detection.
        Select Case languageString
            Case "E"
                optALLE.Checked = True
            Case "F"
                optAllF.Checked = True
            Case "I"
                optSelInd.Checked = True
            Case "P"
                OptSelProvince.Checked = True
            Case Else
                OptSelAuto.Checked = True
        End Select
    End Sub
	
	Private Sub ShowScreen1()
		lblInstructions.Text = Lt("Select correction options")
	End Sub
	
	Private Sub ShowScreen2()
		lblInstructions.Text = Lt("Select the way you want your addresses to be formatted:")
	End Sub
	
	Private Sub ShowScreen3()
		lblInstructions.Text = Lt("Select the method to determine the language of the addresses")
	End Sub
	
	Private Sub ShowScreen4()
		lblInstructions.Text = Lt("Select report printing options.")
	End Sub
	
	
    ''' <summary>
    ''' Stores every option from the current control states, whatever screen they were entered on,
    ''' as the defaults read back by GetOptionsFromRegistry.
    ''' </summary>
    Private Sub SaveOptionsToRegistry()
        Dim language_string As String


        SaveCorrectionOptionBoolean("UpperLowerCase", _optUpperLower_0.Checked)
        SaveCorrectionOptionBoolean("ShortenAddress", optShortenAddress_YES.Checked)
        SaveCorrectionOptionBoolean("SpacePC", chkSpacePC.Checked)
        SaveCorrectionOptionBoolean("TwoLine", _optPreferTwoLine_0.Checked)
        SaveCorrectionOptionBoolean("OneLine", _optPreferTwoLine_1.Checked)
        SaveCorrectionOptionBoolean("UpdateLVR", chkUpdateLVR.Checked)
        SaveCorrectionOptionBoolean("UpdateValid", chkUpdateValids.Checked)
        SaveCorrectionOptionBoolean("StandardizeCity", chkStandardizeCity.Checked)
        SaveCorrectionOptionBoolean("UseAccents", chkUseAccents.Checked)
        SaveCorrectionOptionBoolean("WesternStyle", chkWesternStyle.Checked)
        SaveCorrectionOptionBoolean("Machineable", chkMachineable.Checked)
        SaveCorrectionOptionBoolean("MinSERPRural", chkMinSERPRural.Checked)
        ' The combo is bound to dictionary pairs, so the selected item casts to KeyValuePair and
        ' its Value ("0", "13", "18" or "30") is what gets stored.
        Dim cityLengthKvp As KeyValuePair(Of String, String) = CType(cmbShortenCityName.SelectedItem, KeyValuePair(Of String, String))

        SaveCorrectionOptionString("CityLength", cityLengthKvp.Value.ToString())

        SaveCorrectionOptionBoolean("MixedCaseStreetComponents", chkMixedCaseStreetComponents.Checked)

        ' The order of tests matches the radio group, and anything not matched is saved as "A" for
        ' automatic.
        If optALLE.Checked = True Then
            language_string = "E"
        ElseIf optAllF.Checked = True Then
            language_string = "F"
        ElseIf optSelInd.Checked = True Then
            language_string = "I"
        ElseIf OptSelProvince.Checked = True Then
            language_string = "P"
        Else
            language_string = "A" 'auto
        End If
        SaveCorrectionOptionString("LanguageCode", language_string)
    End Sub

    Private Sub _optLanguage_4_CheckedChanged(sender As Object, e As EventArgs) Handles optSelInd.CheckedChanged
        ' The indicator settings frame is usable only while the indicator option is selected.
        frameLangInd.Enabled = optSelInd.Checked
    End Sub

    Private Sub FormCorrectionValidation_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' UpdateCaptions runs before the list is rebuilt, so the Lt calls below produce the
        ' city-length captions again after the captions have been updated.
        UpdateCaptions(Me)
        ' Rebinding the DataSource resets the selection, so the current index is saved first and
        ' restored afterwards; the four entries keep the same order, so the index still points to
        ' the same length.
        Dim cityIndex As Integer = cmbShortenCityName.SelectedIndex
        shortenCityDictionary = New Dictionary(Of String, String) From
        {
            {Lt("Use imported city name"), "0"},
            {Lt("Use 13 character city name"), "13"},
            {Lt("Use 18 character city name"), "18"},
            {Lt("Use 30 character city name"), "30"}
        }
        cmbShortenCityName.DataSource = New BindingSource(shortenCityDictionary, Nothing)
        cmbShortenCityName.SelectedIndex = cityIndex

    End Sub
End Class
