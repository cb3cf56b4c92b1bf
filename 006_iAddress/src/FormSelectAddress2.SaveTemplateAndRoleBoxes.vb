' Lets the user map the columns of an imported file or database to 28 address-role combo boxes
' (LstOptions), browse sample rows with DBScroll, and save the mapping as an address template.
' DBScroll_Change rebuilds every box and the LBFields list from fieldNames for the current row,
' then restores choices from entries (column index per box) and entriesMerged (merged text per
' box). The combo box handlers write entries, using -1 for a box that was just entered and -2 for
' one cleared with Backspace, and LeaveChecking rejects duplicate mappings when focus leaves a
' box. CmdSaveTemplate_Click copies the box texts and option controls into a JSONAddressTemplate
' and stores it through Template. flipbit, lastvalue and HasFocus are shared by the scroll
' handlers, and Option Compare Text makes every string "=" here case-insensitive.
Option Compare Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports iAddress.modStandardUtils
Imports iAddress.modSettings


Partial Class FormSelectAddress2
	Inherits System.Windows.Forms.Form

	'Flipbit used to stop two change events firing with each scroll bar event

	Private Sub CmdSaveTemplate_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSaveTemplate.Click
		Try
			' The button stays disabled while saving, and Finally re-enables it on every exit,
			' including the early Return when the name prompt is cancelled.
			cmdSaveTemplate.Enabled = False

			' Get/Set template name. Default uses the name of the template file currently loading if it exists.
			templateName = Replace(cmbTemplates.Text, "'", "''")

			' Flag is used to test this is for database use.
			lastvalue = 1

			'Go back to beg. of field list
			DBScroll.Value = 0

			' Without flipbit set, DBScroll_Change would only take focus and return. With
			' lastvalue 1 and a new value of 0, HasFocus becomes -1 during this rebuild.
			flipbit = True

			' initialize fields.
			Call DBScroll_Change(0)

			' The loop ends only once the name is neither blank nor the new-template placeholder;
			' answering No to the overwrite prompt blanks the name and asks again.
			Do While String.IsNullOrWhiteSpace(templateName) OrElse templateName = Template.STR_NEW_TEMPLATE

				Using inputBox As New FormInputBox
					' Cancel leaves through Finally only, so UpdateFromTemplate after End Try is
					' skipped and nothing is saved.
					If inputBox.InputBox(templateName, Lt("Enter a name for your Template"), Lt("Template Name"), "") = MsgBoxResult.Cancel Then
						Return
					End If
				End Using

				' Check for an existing template file
				Dim template2 As New Template
				' A template with the same name already exists. Yes removes the server copy before
				' the new one is saved below, while No blanks the name so the loop prompts again.
				If template2.SetTemplateByTemplateName(templateName, String.Empty, Template.TemplateType.AddressMapping) Then
					If (MsgBox(Lt("Are you sure you want to update this template '" & AddDirSep(modSettings.GetTemplatePath()) & templateName & ".tpl'? "), vbYesNo + vbQuestion, "iAddress™") = vbNo) Then
						'Go back and ask the user to rename the file.
						templateName = String.Empty
					Else
						' Delete version on server.
						template2.DeleteTemplateOnServer()
					End If
				End If

			Loop

			' The loop above exits only with a non-blank name, so the save block runs whenever the
			' prompt was not cancelled.
			If templateName <> "" Then

				Dim firstHeader, textChar As String

				' The template stores these flags as the strings "True" and "False", not as
				' Booleans.
				If chkFirstLineHeader.Checked = True Then
					firstHeader = "True"
				Else
					firstHeader = "False"
				End If

				' optAnsi checked saves "Windows", and any other state saves "Dos".
				If optAnsi.Checked = True Then
					textChar = "Windows"
				Else
					textChar = "Dos"
				End If

				' Get one field options from form.
				Dim firstNameOption As String = "False"
				Dim cityProvOption As String = "False"
				Dim pcListOption As String = "False"

				' At most one one-field option is saved as "True", checked in this priority order.
				' The chkOneField state goes to OnefieldCityProvPC, not to a first-name field.
				If chkOneField.Checked = True Then
					firstNameOption = "True"
				ElseIf chkCityProv.Checked = True Then
					cityProvOption = "True"
				ElseIf chkPCList.Checked = True Then
					pcListOption = "True"
				End If


				' Each box index maps to a fixed template property, for example 0 to Name3, 4 to
				' Address1 and 7 to Name1. Empty boxes leave their property unset. Text containing
				' "], [" means several bracketed columns were merged, such as "[Addr1], [Addr2]",
				' and sets the matching merge flag.
				Dim addressTemplate As New JSONAddressTemplate
				With addressTemplate
					.TemplateName = templateName
					If LstOptions(0).Text <> "" Then
						.Name3 = LstOptions(0).Text
						If LstOptions(0).Text.Contains("], [") Then
							.Name3Merge = "True"
						End If
					End If
					If LstOptions(1).Text <> "" Then
						.Address2 = LstOptions(1).Text
						If LstOptions(1).Text.Contains("], [") Then
							.Add2Merge = "True"
						End If
					End If
					If LstOptions(2).Text <> "" Then .City = LstOptions(2).Text
					If LstOptions(3).Text <> "" Then .Province = LstOptions(3).Text
					If LstOptions(4).Text <> "" Then
						.Address1 = LstOptions(4).Text
						If LstOptions(4).Text.Contains("], [") Then
							.IsMergedAddress = "True"
						End If
					End If
					If LstOptions(5).Text <> "" Then .FirstName = LstOptions(5).Text
					If LstOptions(6).Text <> "" Then .LastName = LstOptions(6).Text
					If LstOptions(7).Text <> "" Then
						.Name1 = LstOptions(7).Text
						If LstOptions(7).Text.Contains("], [") Then
							.IsMergedName = "True"
						End If
					End If
					If LstOptions(8).Text <> "" Then
						.Name2 = LstOptions(8).Text
						If LstOptions(8).Text.Contains("], [") Then
							.Name2Merge = "True"
						End If
					End If
					If LstOptions(9).Text <> "" Then .PostalCode = LstOptions(9).Text

					If LstOptions(10).Text <> "" Then .Language = LstOptions(10).Text
					If LstOptions(11).Text <> "" Then .Country = LstOptions(11).Text

					If LstOptions(12).Text <> "" Then .BagBun = LstOptions(12).Text
					If LstOptions(13).Text <> "" Then .DMC = LstOptions(13).Text
					' Boxes 24 and 25 map to Thickness and Weight. Boxes 19 to 23 and 26 are not
					' written to the template here.
					If LstOptions(24).Text <> "" Then .Thickness = LstOptions(24).Text
					If LstOptions(25).Text <> "" Then .Weight = LstOptions(25).Text

					.RemoveHeader = firstHeader
					.FilesCharacterSet = textChar
					' Adding fields to save new one field options.
					.OneFieldCityProv = cityProvOption
					.OnefieldCityProvPC = firstNameOption
					.OneFieldPCList = pcListOption


					' The US-only boxes (14 to 18 and 27) are copied even when empty, unlike the
					' boxes above, which are skipped when blank.
					If optUS.Checked = True Then
						.DeliveryPoint = LstOptions(14).Text
						.Urbanization = LstOptions(18).Text
						.CarrierRoute = LstOptions(15).Text
						.Zip4 = LstOptions(16).Text
						.FirmName = LstOptions(17).Text
						.WhichCountry = "US_DB"
						.FirmCount = LstOptions(27).Text

					ElseIf optCA.Checked = True Then
						' The English and French texts are saved only when a Language column has
						' been mapped.
						If Not String.IsNullOrWhiteSpace(.Language) Then
							.English = txtEnglish.Text
							.French = txtFrench.Text
						End If
						.WhichCountry = "CA_DB"
					ElseIf optInternational.Checked = True Then
						.WhichCountry = "INT_DB"
					End If
				End With

				' The template is built from the JSON object and written with
				' UpdateTemplate(True).
				Dim templateObject As New Template(addressTemplate)
				templateObject.UpdateTemplate(True)

			End If

			' Reloading the list makes the combo box show the template that was just saved.
			If Not String.IsNullOrWhiteSpace(templateName) Then
				Call SetTemplateList(templateName)
			End If

			' Save the Template when changed or asked.
		Finally
			cmdSaveTemplate.Enabled = True
		End Try
		' This runs only on normal completion, after Finally; an early Return skips it.
		Call UpdateFromTemplate()
	End Sub

	Private Sub DBScroll_Enter(eventSender As Object, eventArgs As EventArgs) Handles DBScroll.Enter
		flipbit = True
		DBScroll_Change(0)
	End Sub

	Private Sub DBScroll_Leave(eventSender As Object, eventArgs As EventArgs) Handles DBScroll.Leave
		HasFocus = 0
		flipbit = False
	End Sub

	Private Sub FormSelectAddress_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
		' Each country option is usable only when the subscription includes a data product for it.
		optUS.Enabled = Subscription.VerifyAnyUSDataProduct()
		optCA.Enabled = Subscription.VerifyAnyCADataProduct()
		optInternational.Enabled = Subscription.VerifyAnyInternationalProduct()
		usWeightMultiplyFactor = 1
		usThicknessMultiplyFactor = 1
		flipbit = False


		' The job name comes from the first source available: the import job name, then the file
		' name without path or extension, then a name derived from the connection string, then
		' "New Job".
		If ImpFile.JOBNAME <> "" Then
			txtJobName.Text = ImpFile.JOBNAME
		ElseIf Not String.IsNullOrWhiteSpace(m_importFileName) Then
			txtJobName.Text = StripExtension(StripPathName(m_importFileName))
		ElseIf Not String.IsNullOrWhiteSpace(m_sConnect) Then
			If m_sConnect.StartsWith("DSN=") AndAlso m_sConnect.EndsWith(";") Then
				' For example, "DSN=Sales;" (length 10) gives Substring(4, 5) = "Sales", dropping
				' both "DSN=" and the trailing ";".
				txtJobName.Text = m_sConnect.Substring(4, m_sConnect.Length - 5)
			ElseIf m_sConnect.StartsWith("ODBC") Then
				If (m_sConnect.IndexOf("=") <> -1) Then
					' For example, "ODBC;DSN=x" keeps the text after the first "=", giving "x".
					' Without "=", only the leading "ODBC" is removed.
					txtJobName.Text = m_sConnect.Substring(m_sConnect.IndexOf("=") + 1)
				Else
					txtJobName.Text = m_sConnect.Substring(4)
				End If
			Else
				txtJobName.Text = m_sConnect
			End If
		Else
			txtJobName.Text = Lt("New Job")
		End If
		GetFormMainMenu().lblJobName.Text = txtJobName.Text

		' With no settings file, the template panel is hidden and the rest of setup is skipped,
		' including the seed controls and the optAnsi default.
		If IO.File.Exists(GetSettingsFile()) = False Then
			pnlTemplate.Visible = False
			Return
		End If

		Call SetTemplateList(Template.STR_NEW_TEMPLATE)

		' Seed records apply only outside merge mode, and only when both seed tables exist in the
		' settings database.
		If Not MergeFlag Then

			'Check for the existence of the reference file.
			Using DBO As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
				'Check for reference Table.
				If DBO.DoesTableExist("wlseedrecords") AndAlso DBO.DoesTableExist("wlseedgroup") Then
					txtSeedRecords.Enabled = True
					cmdLaunchSeeds.Enabled = True
					' Seeds are prefilled only for interactive runs, and the registry option
					' defaults to "Y" when it is absent.
					If Not typeAutomate.Automation_ON Then
						If YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "RememberSeedsOnImport", "Y", True)) Then
							txtSeedRecords.Text = GetAddAllSeedRecords()
						End If
					End If
				Else
					txtSeedRecords.Enabled = False
					cmdLaunchSeeds.Enabled = False
				End If
			End Using
		Else
			'Reset when in Database mode
			txtSeedRecords.Text = ""
			txtSeedRecords.Visible = False
			cmdLaunchSeeds.Visible = False
		End If


		optAnsi.Checked = True

	End Sub


	''' <summary>
	''' Rebuilds the template combo box with the new-template placeholder first and all non-blank
	''' names after it, then selects templateName. runningSetup is raised for the whole rebuild and
	''' cleared in Finally, even if loading the list throws.
	''' </summary>
	Private Sub SetTemplateList(ByRef templateName As String)
		Dim templates As List(Of JSONAddressTemplate)

		Try
			runningSetup = True

			templates = Template.GetAddressTemplateList()

			cmbTemplates.Items.Clear()
			cmbTemplates.Items.Add(Template.STR_NEW_TEMPLATE)
			For Each tmp As JSONAddressTemplate In templates
				If Not String.IsNullOrWhiteSpace(tmp.TemplateName) Then
					cmbTemplates.Items.Add(tmp.TemplateName)
				End If
			Next
			cmbTemplates.SelectedItem = templateName

		Finally
			runningSetup = False
		End Try
	End Sub



	''' <summary>
	''' Clears the import file name on every close, and calls DoCancel unless OK was pressed.
	''' eventArgs.Cancel is written back unchanged.
	''' </summary>
	Private Sub FormSelectAddress_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles Me.FormClosing

		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As CloseReason = eventArgs.CloseReason
		m_importFileName = ""

		eventArgs.Cancel = Cancel
		If Not okHit Then
			DoCancel()
		End If
	End Sub


	Private Sub Lstoptions_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) _
	Handles _lstoptions_0.SelectedIndexChanged, _lstoptions_1.SelectedIndexChanged, _lstoptions_2.SelectedIndexChanged, _lstoptions_3.SelectedIndexChanged, _lstoptions_4.SelectedIndexChanged, _lstoptions_5.SelectedIndexChanged, _lstoptions_6.SelectedIndexChanged, _lstoptions_7.SelectedIndexChanged, _lstoptions_8.SelectedIndexChanged, _lstoptions_9.SelectedIndexChanged, _lstoptions_10.SelectedIndexChanged, _lstoptions_11.SelectedIndexChanged, _lstoptions_12.SelectedIndexChanged, _lstoptions_13.SelectedIndexChanged, _lstoptions_14.SelectedIndexChanged, _lstoptions_15.SelectedIndexChanged, _lstoptions_16.SelectedIndexChanged, _lstoptions_17.SelectedIndexChanged, _lstoptions_18.SelectedIndexChanged, _lstoptions_19.SelectedIndexChanged, _lstoptions_20.SelectedIndexChanged, _lstoptions_21.SelectedIndexChanged, _lstoptions_22.SelectedIndexChanged, _lstoptions_23.SelectedIndexChanged, _lstoptions_24.SelectedIndexChanged, _lstoptions_25.SelectedIndexChanged, _lstoptions_26.SelectedIndexChanged, _lstoptions_27.SelectedIndexChanged
		' Determine if this index has been changed by the user during set-up.
		If Not updatingTemplate Then

			' Find the entry number.
			Dim Entry As Integer
			' The box index comes from the first digit run in the control name, so
			' "_lstoptions_12" gives 12. Changes made while updatingTemplate is set are ignored.
			Dim matches As MatchCollection = Regex.Matches(CType(eventSender, ComboBox).Name, "\d+")

			If matches.Count > 0 Then
				Entry = CType(matches(0).Value, Integer)
				entries(Entry) = LstOptions.Item(Entry).SelectedIndex
			End If

		End If
	End Sub

	Private Sub Lstoptions_Enter(eventSender As Object, eventArgs As EventArgs) _
	Handles _lstoptions_0.Enter, _lstoptions_1.Enter, _lstoptions_2.Enter, _lstoptions_3.Enter, _lstoptions_4.Enter, _lstoptions_5.Enter, _lstoptions_6.Enter, _lstoptions_7.Enter, _lstoptions_8.Enter, _lstoptions_9.Enter, _lstoptions_10.Enter, _lstoptions_11.Enter, _lstoptions_12.Enter, _lstoptions_13.Enter, _lstoptions_14.Enter, _lstoptions_15.Enter, _lstoptions_16.Enter, _lstoptions_17.Enter, _lstoptions_18.Enter, _lstoptions_19.Enter, _lstoptions_20.Enter, _lstoptions_21.Enter, _lstoptions_22.Enter, _lstoptions_23.Enter, _lstoptions_24.Enter, _lstoptions_25.Enter, _lstoptions_26.Enter, _lstoptions_27.Enter
		Dim matches As MatchCollection = Regex.Matches(CType(eventSender, ComboBox).Name, "\d+")

		If matches.Count > 0 Then
			Dim Entry As Integer = CType(matches(0).Value, Integer)
			' HasSelect names the box that an LBFields double-click or Enter will fill. Setting
			' entries to -1 marks that box as not yet bound to a column.
			HasSelect = Entry
			entries(Entry) = -1
		End If

	End Sub

	''' <summary>
	''' Only boxes 0, 1 and 8 handle Delete, which clears the text and resets add2Merge.
	''' </summary>
	Private Sub Lstoptions_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) _
	Handles _lstoptions_0.KeyDown, _lstoptions_1.KeyDown, _lstoptions_8.KeyDown
		If (eventArgs.KeyCode = Keys.Delete) Then
			Dim ComboBox1 As ComboBox = DirectCast(eventSender, ComboBox)

			ComboBox1.Text = String.Empty
			add2Merge = False
		End If

	End Sub

	Private Sub Lstoptions_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) _
	Handles _lstoptions_0.KeyPress, _lstoptions_1.KeyPress, _lstoptions_8.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim matches As MatchCollection

		' In boxes 0, 1 and 8, Backspace clears the box and marks it -2 so LeaveChecking will not
		' rebind it. Every other key becomes 0 and is marked Handled, so these boxes cannot be
		' typed into.
		If KeyAscii = Keys.Back Then
			matches = Regex.Matches(CType(eventSender, ComboBox).Name, "\d+")

			If matches.Count > 0 Then
				Dim Entry As Integer = CType(matches(0).Value, Integer)
				CType(eventSender, ComboBox).Text = String.Empty
				entries(Entry) = -2
				add2Merge = False
			End If

		Else
			KeyAscii = 0
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub

	Public Sub Lstoptions_Leave(eventSender As Object, eventArgs As EventArgs) _
	Handles _lstoptions_0.Leave, _lstoptions_1.Leave, _lstoptions_2.Leave, _lstoptions_3.Leave, _lstoptions_4.Leave, _lstoptions_5.Leave, _lstoptions_6.Leave, _lstoptions_7.Leave, _lstoptions_8.Leave, _lstoptions_9.Leave, _lstoptions_10.Leave, _lstoptions_11.Leave, _lstoptions_12.Leave, _lstoptions_13.Leave, _lstoptions_14.Leave, _lstoptions_15.Leave, _lstoptions_16.Leave, _lstoptions_17.Leave, _lstoptions_18.Leave, _lstoptions_19.Leave, _lstoptions_20.Leave, _lstoptions_21.Leave, _lstoptions_22.Leave, _lstoptions_23.Leave, _lstoptions_24.Leave, _lstoptions_25.Leave, _lstoptions_26.Leave, _lstoptions_27.Leave
		Dim index As Integer = -1
		Dim matches As MatchCollection = Regex.Matches(CType(eventSender, ComboBox).Name, "\d+")

		If (matches.Count > 0) Then
			index = CType(matches(0).Value, Integer)
		End If
		LeaveChecking(index)
	End Sub

	' Need a lot of checking here for the Template Mapping conditions.
	Private Sub LeaveChecking(index As Integer)
		Dim i, c As Integer

		For i = 0 To 27
			If i <> index Then
				' Brackets and spaces are ignored, so "[City]" and "City" count as the same field,
				' and the case-insensitive compare also matches "city". Blank text never counts as
				' a duplicate.
				If LstOptions.Item(index).Text.Replace("[", "").Replace("]", "").Trim() = LstOptions.Item(i).Text.Replace("[", "").Replace("]", "").Trim() And Not String.IsNullOrWhiteSpace(LstOptions.Item(index).Text) Then
					IAddressMessage(Nothing, MessageType.mtFatal, Lt("Two fields cannot hold the same data."), Lt("Incorrect Selection"))
					LstOptions.Item(index).Text = ""
					entries(index) = -1
					entriesMerged(index) = ""
					Exit Sub
				End If
			End If
		Next i

		' When the box is empty, entries takes its SelectedIndex. When its text equals column c at
		' row DBScroll.Value - HasFocus, the text is replaced with column c's value for the
		' current row and entries is set to c. A box marked -2 is left alone.
		For c = 0 To LBFields.Items.Count - 1
			If entries(index) <> -2 Then

				If LstOptions.Item(index).Text = "" Then
					entries(index) = LstOptions.Item(index).SelectedIndex
					entriesMerged(index) = ""
				ElseIf LstOptions.Item(index).Text = fieldNames(c, DBScroll.Value - HasFocus) Then ' flipbit is true, so we may have a select
					If (HasFocus) = 1 Then
						LstOptions.Item(index).Text = fieldNames(c, DBScroll.Value - HasFocus)
					End If
					LstOptions.Item(index).Text = fieldNames(c, DBScroll.Value)
					entries(index) = c
				End If
			End If
		Next c

	End Sub

	Private Sub DBScroll_Change(newScrollValue As Integer)
		Dim tempdata As String
		Dim strarray() As String
		Dim x As Integer

		If Not flipbit Then
			If DBScroll.Visible And DBScroll.Enabled Then
				DBScroll.Focus()
			End If
			flipbit = True
			Exit Sub
		End If

		Cursor = Cursors.WaitCursor
		LBFields.Items.Clear()

		Dim counter As Integer
		Dim Line2Ins As Integer
		Dim i As Integer

		' HasFocus holds the row step of this change; for example, a move from row 1 to row 0
		' gives -1.
		HasFocus = (newScrollValue - lastvalue)

		' parse first row into each box
		For counter = 0 To 27
			' The text is saved before Items.Clear and put back if it was not empty, so a typed or
			' merged value survives the list rebuild.
			tempdata = LstOptions(counter).Text
			LstOptions(counter).Items.Clear()

			' numFields is inclusive, so each box lists numFields + 1 columns, taken from row
			' newScrollValue of fieldNames (indexed column, row).
			For i = 0 To numFields
				LstOptions(counter).Items.Add(fieldNames(i, newScrollValue))
			Next

			If tempdata <> "" Then LstOptions(counter).Text = tempdata
		Next

		' parse the position of each field into the listbox
		For Line2Ins = 0 To numFields
			' Each LBFields line is the 1-based column number, a tab and that column's value.
			' Boxes bound to the column through entries show the value for the new row.
			LBFields.Items.Insert(Line2Ins, (CType(Line2Ins + 1, String)) & Chr(9) & fieldNames(Line2Ins, newScrollValue))

			For counter = 0 To 27
				If entries(counter) = Line2Ins Then
					LstOptions(counter).Text = fieldNames(Line2Ins, newScrollValue)
				End If
			Next
		Next

		' Merged texts override any single-column text set above.
		For Line2Ins = 0 To entriesMerged.Length - 1
			If Not String.IsNullOrWhiteSpace(entriesMerged(Line2Ins)) Then
				LstOptions(Line2Ins).Text = entriesMerged(Line2Ins)
			End If
		Next

		If newScrollValue > 0 Then
			' This will only be relevant when they are merged fields.
			For counter = 0 To 27
				' On rows after the header, merged text is rebuilt from entriesMerged. For
				' example, "[City], [Prov]" splits into "[City]" and "[Prov]". Each piece longer
				' than 2 characters loses its first and last character and is matched against row
				' 0. Each match adds that column's value for the current row, joined with spaces.
				If LstOptions(counter).Text.Contains(",") And Not String.IsNullOrWhiteSpace(entriesMerged(counter)) Then
					' split a string into its different fields
					strarray = Split(entriesMerged(counter), ",")

					' place the field back into the listbox stripping out the square brackets
					LstOptions(counter).Text = ""
					For x = 0 To strarray.Length - 1
						strarray(x) = Trim(strarray(x))
						If Len(strarray(x)) > 2 Then
							For i = 0 To numFields
								If Mid(strarray(x), 2, Len(strarray(x)) - 2) = fieldNames(i, 0) Then
									LstOptions(counter).Text = Trim(LstOptions(counter).Text & " " & fieldNames(i, newScrollValue))
									Exit For
								End If
							Next
						End If
					Next
				End If
			Next
		End If

		' lastvalue lets the next change compute HasFocus.
		lastvalue = newScrollValue
		Cursor = Cursors.Arrow
	End Sub

	Private Sub LBFields_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles LBFields.DoubleClick
		Dim counter As Integer

		If LBFields.SelectedIndex = -1 Then
			Exit Sub
		End If
		' Fills the box last entered (HasSelect) with the selected column's value for the current
		' row.
		LstOptions(HasSelect).Text = fieldNames(LBFields.SelectedIndex, DBScroll.Value)


		' Only boxes 0 to 9 are checked for duplicates here. On a clash, the box gets the
		' fieldNames entry at numFields + 1 for this row, and entries is left unchanged.
		For counter = 0 To 9
			If counter <> HasSelect Then
				If LstOptions(HasSelect).Text = LstOptions(counter).Text Then

					IAddressMessage(Nothing, MessageType.mtFatal, Lt("Two fields cannot hold the same data."), Lt("Incorrect Selection"))
					LstOptions(HasSelect).Text = fieldNames(numFields + 1, DBScroll.Value)
					Exit Sub

				End If
			End If
		Next counter

		entries(HasSelect) = LBFields.SelectedIndex
	End Sub

	Private Sub LBFields_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles LBFields.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		' Enter acts as a double-click. Backspace unbinds every box whose text equals the selected
		' column's value for the current row. The key is passed on unchanged, because KeyAscii is
		' never set to 0 here.
		If KeyAscii = System.Windows.Forms.Keys.Enter Then
			LBFields_DoubleClick(LBFields, New EventArgs())
		ElseIf KeyAscii = System.Windows.Forms.Keys.Back AndAlso LBFields.SelectedIndex <> -1 Then
			Dim i As Short = 0
			Do
				If LstOptions.Item(i).Text = fieldNames(LBFields.SelectedIndex, DBScroll.Value) Then
					entries(i) = -1
					LstOptions.Item(i).Text = String.Empty
				End If

				i = CType(i + 1, Short)
			Loop Until i > 27
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub

End Class
