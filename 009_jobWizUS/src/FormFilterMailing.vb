' Collects a mailing-filter definition for the current wizard job and stores it in
' JobFlow(JobNumber).filterOptionsList(filterIndex). The definition covers excluded states, city
' and zip patterns, address types, blank-line and special-character flags, a random value and an
' optional expert condition. Users copy states from the full list into the exclusion list and type
' cities and zips that may end in a star. Among the event handlers, only Exclude fills the filter
' entry: it validates in a fixed order, calls the Grab routines to copy control state, closes the
' form and advances the wizard. Cancel wipes the whole JobFlow array, and Previous steps back.
Option Explicit On

Friend Class FormFilterMailing
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Index of the filter entry that every Grab routine and MakeDoubleQuotes writes into. Load
	''' resets it to 0, so this form always edits the first entry.
	''' </summary>
	Private filterIndex As Integer
	
	Private Sub CmdAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAll.Click
		
		' Emptying the exclusion list means no state is excluded. This is the only way to reach a
		' zero count in one step.
		lstFilterStates.Items.Clear()
		
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Dim Response As DialogResult
		
		' Answering Yes discards everything entered in the whole wizard, not just on this form.
		Response = modGenericError.MsgBox(modInternationalization.Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, modInternationalization.Lt("Cancel"))
		If Response = System.Windows.Forms.DialogResult.Yes Then
			'reset the array to clear out values entered when canceling
			Array.Clear(JobFlow, 0, JobFlow.Length)
			Me.Close()
			' The flag is set after Close, so handlers that run during closing still see its
			' earlier value.
			globalJwizCancel = True
		Else
			globalJwizCancel = False
			Exit Sub
		End If
		
	End Sub
	
	Private Sub CmdDeclude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeclude.Click
		
		Dim Idx As Integer
		
		' Walks backwards so that removing an item does not shift the indexes of items still to be
		' checked.
		For Idx = lstFilterStates.Items.Count - 1 To 0 Step -1
			If lstFilterStates.GetSelected(Idx) Then lstFilterStates.Items.RemoveAt(Idx)
		Next 
		
	End Sub
	
	Private Sub CmdInclude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInclude.Click
		
		DoFilterStateAdd()
		
	End Sub
	
	Private Function InList(ByRef item As String) As Boolean
		
		Dim Idx As Integer
		
		For Idx = 0 To lstFilterStates.Items.Count - 1
			If lstFilterStates.Items(Idx).ToString = item Then Return True
		Next 
		Return False
	End Function
	
	Private Sub Exclude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exclude.Click
		
		Dim response As DialogResult
		Dim obj As Object
		' All writes in this handler go to the same filter entry that the Grab routines later
		' fill.
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			' A blank random box leaves the stored random value as it was. A non-numeric entry is
			' cleared and the whole exclusion is abandoned.
			If txtRandom.Text <> "" Then
				If Not IsNumeric(txtRandom.Text) Then
					modGenericError.MsgBox(modInternationalization.Lt("The Random number must be entered in numeric form"), MsgBoxStyle.Exclamation, "iAddress™")
					txtRandom.Text = ""
					Exit Sub
				End If
				.random = txtRandom.Text
			End If
			
			' Excluding every state would leave no records, so the user gets a message and the
			' form stays open.
			If AreAllStateFieldsSelected() Then
				obj = modGenericError.MsgBox(modInternationalization.Lt("You can not exclude every State"), MsgBoxStyle.OkOnly, "iAddress™")
			Else
				'Expert search options
				If ExpertCheck = True Then
					.expertField = ComboFields.Text
					.expertOperator = ComboOperators.Text
					.expertText = txtExpertValue.Text
				Else
					obj = modGenericError.MsgBox(modInternationalization.Lt("Field(s) in the Expert Filter is/are not filled in. Or the value(s) entered are not valid"), MsgBoxStyle.Exclamation, "iAddress™")
					Exit Sub
				End If
				
				response = modGenericError.MsgBox(modInternationalization.Lt("Are you sure you want to exclude these records"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, modInternationalization.Lt("Exclude"))
				If response = System.Windows.Forms.DialogResult.No Then
					Exit Sub
				End If
				
				' Copies the rest of the form into the filter entry. This happens only after every
				' check has passed and the user has confirmed.
				GrabAddressType()
				GrabStates()
				GrabCityZipStrings()
				GrabExtraCharaters()
				GrabBlankLines()
				
				'close form and go to the next one
				Me.Close()
				' Runs after Close, so the next wizard screen opens once this form is gone.
				GotoNextScreenWiz("FILTER")
			End If
			
		End With
	End Sub
	
	Private Sub Jwiz_frmFilterMailing_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		UpdateCaptions(Me)
		
		Dim strFieldNames() As String
		Dim i As Integer
		
		' Fixed client size applied on every load, overriding the designer size.
		Size = New System.Drawing.Size(500, 450)
		
		'always point to the first item in the filter list
		filterIndex = 0
		
		' Fills the source list that AreAllStateFieldsSelected compares against.
		FillStates(Me.lstStates)
		
		' These operator strings and field names go into the expert filter exactly as shown.
		' ExpertCheck only accepts a choice picked from these lists.
		ComboOperators.Items.Clear()
		ComboOperators.Items.Add("=")
		ComboOperators.Items.Add(">")
		ComboOperators.Items.Add("<")
		ComboOperators.Items.Add("<>")
		ComboOperators.Items.Add("like")
		ComboOperators.Items.Add("is null")
		ComboOperators.Items.Add("is not null")
		
		ComboFields.Items.Clear()
		ComboFields.Items.Add("ORIGADD")
		ComboFields.Items.Add("ORIGADD2")
		ComboFields.Items.Add("ADD")
		ComboFields.Items.Add("ADD2")
		ComboFields.Items.Add("CITY")
		ComboFields.Items.Add("ORIGCITY")
		ComboFields.Items.Add("STATE")
		ComboFields.Items.Add("ORIGSTATE")
		ComboFields.Items.Add("ZIP")
		ComboFields.Items.Add("ORIGZIP")
		ComboFields.Items.Add("COUNTRY")
		ComboFields.Items.Add("LANG")
		
		strFieldNames = GetFieldNames()
		
		' Adds name-like columns from the input to the expert field list. VB runs only the first
		' matching Case, so city, state, zip and address-like names are skipped. Any name matching
		' none of the cases is ignored.
		For	Each item As String in strFieldNames
			Select Case UCase(item)
				Case "CITY", "CITI", "CITIES", "STATE", "ZIP"
					'These columns are already in our list
				Case Le("ADDRESS"), "ADDR", "ADD", "AD", "ADDRE", "ADDRES"
					'These columns are already in our list
					Continue For
				Case "FIRSTNAME", "LASTNAME", "FIRST_NAME", "LAST_NAME", "FNAME", "LNAME", "F_NAME", "L_NAME", "FNAM", "LNAM", "F_NAM", "L_NAM"
					ComboFields.Items.Add(item)
			End Select
		Next item
	End Sub
	
	Private Function AreAllStateFieldsSelected() As Boolean
		' Relies on the exclusion list holding only unique entries taken from lstStates. With 62
		' states, a filter count of 62 means every state is excluded.
		Return lstStates.Items.Count = lstFilterStates.Items.Count
	End Function
	
	Private Sub LstFilterStates_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstFilterStates.DoubleClick
		
		If lstFilterStates.SelectedIndex <> -1 Then
			lstFilterStates.Items.RemoveAt(lstFilterStates.SelectedIndex)
		End If
		
	End Sub
	
	Private Sub LstStates_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStates.DoubleClick
		
		DoFilterStateAdd()
		
	End Sub
	
	Private Sub DoFilterStateAdd()
		Dim state As String
		' Handles multi-selection. Duplicates are skipped, which keeps the count comparison in
		' AreAllStateFieldsSelected meaningful.
		For Each state In lstStates.SelectedItems
			If Not lstFilterStates.Items.Contains(state) Then
				lstFilterStates.Items.Add(state)
			End If
		Next 
	End Sub
	
	Private Sub Previous_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Previous.Click
		
		' The previous form is requested before this one closes.
		MovePreviousForm()
		Me.Close()
		
	End Sub
	
	'This sub changes any single apostrophe to a pair
	'A city name such as OKONG'O would otherwise break the filter, as would a name like O'Malley
	Public Sub MakeDoubleQuotes()
		
		Dim doubleQuote As String = String.Empty
		Dim firstChr As String
		Dim secondChr As String
		Dim CityStr As String
		Dim i As Integer = 0
		
		' Walks cityFields until the first empty entry, with a cap of 200 entries.
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			While .cityFields(i) <> "" And i < 200
				CityStr = .cityFields(i)
				doubleQuote = String.Empty
				
				' Runs one step past the end. There Mid returns an empty string, so nothing extra
				' is appended. An existing pair is kept as one pair, and j is bumped to skip its
				' second quote. For example, O'MALLEY becomes O''MALLEY, and O''MALLEY stays
				' unchanged.
				For j As Integer = 1 To Len(CityStr) + 1
					firstChr = Mid(CityStr, j, 1)
					secondChr = Mid(CityStr, j + 1, 1)
					
					If firstChr = "'" And secondChr = "'" Then
						doubleQuote = doubleQuote & "''"
						j = j + 1
					ElseIf firstChr = "'" Then
						doubleQuote = doubleQuote & "''"
					Else
						doubleQuote = doubleQuote & firstChr
					End If
				Next
				
				.cityFields(i) = doubleQuote
				
				i = i + 1
			End While
		End With
	End Sub
	
	Private Sub GrabCityZipStrings()
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			' Rebuilds both strings from scratch. hasAStar covers cities and zips together, so one
			' wildcard in either list sets it.
			.strCities = String.Empty
			.hasAStar = False
			
			' Build the cities list as the filter will require
			For Each item As String In lstCities.Items
				' Joins with commas and no trailing separator. For example, AUSTIN and SAN* give
				' "AUSTIN,SAN*", and hasAStar becomes True.
				.strCities &= If(.strCities.Length = 0, String.Empty, ",") & item
					.hasAStar = .hasAStar Or item.Contains("*")
			Next

			.strFsa = String.Empty
			For Each zip As String In lstZipCodes.Items
				.strFsa &= If(.strFsa.Length = 0, String.Empty, ",") & zip
					.hasAStar = .hasAStar Or zip.Contains("*")
			Next
		End With
	End Sub
	
	Private Function ExpertCheck() As Boolean
		
		'if any field is empty - clear everything and dont use
		If ComboFields.Text = "" And ComboOperators.Text = "" And txtExpertValue.Text = "" Then
			'Everything is left blank - Return true as this is fine for not using the filter
			ExpertCheck = True
			
		ElseIf ComboFields.Text <> "" And ComboOperators.Text <> "" And txtExpertValue.Text <> "" Then
			'every field filled in - Set it to true - this will check our combo boxes for valid input
			ExpertCheck = True
			'Lets make sure the two combos have valid entries as well
			If ComboFields.SelectedIndex < 0 Then
				ExpertCheck = False
			End If
			If ComboOperators.SelectedIndex < 0 Then
				ExpertCheck = False
			End If
		Else
			'something isn't right - signal to exit early (dont exclude)
			ExpertCheck = False
		End If
		
		' On success, a value such as abc becomes 'abc'. On failure, or when all three fields are
		' blank, the three fields are emptied.
		If ExpertCheck And txtExpertValue.Text <> "" Then
			'make sure there are quotations for strings
			If Microsoft.VisualBasic.Left(txtExpertValue.Text, 1) <> "'" Then
				txtExpertValue.Text = "'" & txtExpertValue.Text
			End If
			If Microsoft.VisualBasic.Right(txtExpertValue.Text, 1) <> "'" Then
				txtExpertValue.Text = txtExpertValue.Text & "'"
			End If
		Else
			txtExpertValue.Text = ""
			ComboFields.Text = ""
			ComboOperators.Text = ""
		End If
	End Function
	
	Private Function GrabExtraCharaters() As Boolean
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			' Copies each checkbox state as it stands when Exclude runs.
			.tabChar = chkTab.Checked
			.lineFeedChar = chkLineFeed.Checked
			.formFeedChar = chkFormFeed.Checked
			.carriageReturnChar = chkCarriageReturn.Checked
			.windowsNewLineFeedChar = chkWindowsNewLine.Checked
		End With
	End Function
	
	Private Sub GrabBlankLines()
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			' One flag per address line, copied straight from its checkbox.
			.blankLineAddress1 = chkAddress1.Checked
			.blankLineAddress2 = chkAddress2.Checked
			.blankLineCity = chkCity.Checked
			.blankLineState = chkState.Checked
			.blankLineZipCode = chkZipCode.Checked
		End With
	End Sub
	
	Private Sub GrabAddressType()
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			' One flag per address type, copied straight from its checkbox.
			.addTypePOBox = chkPOBox.Checked
			.addTypeUnknown = chkUnknown.Checked
			.addTypeGovernment = chkGovernment.Checked
			.addTypeApartment = chkApartment.Checked
			.addTypeGeneralDelivery = chkGeneralDelivery.Checked
			.addTypeResidence = chkResidence.Checked
			.addTypeRuralRoute = chkRuralRoute.Checked
		End With
	End Sub
	
	Private Sub FillStates(ByRef lstB As System.Windows.Forms.ListBox)
		
		' The list is cleared first, so repeated loads do not duplicate entries. These 62 names
		' are the set AreAllStateFieldsSelected counts against.
		lstB.Items.Clear()
		
		lstB.Items.Add("ALABAMA")
		lstB.Items.Add("ALASKA")
		lstB.Items.Add("AMERICAN SAMOA")
		lstB.Items.Add("ARIZONA")
		lstB.Items.Add("ARKANSAS")
		lstB.Items.Add("CALIFORNIA")
		lstB.Items.Add("COLORADO")
		lstB.Items.Add("CONNECTICUT")
		lstB.Items.Add("DELAWARE")
		lstB.Items.Add("DISTRICT OF COLUMBIA")
		lstB.Items.Add("FEDERATED STATES OF MICRONESIA")
		lstB.Items.Add("FLORIDA")
		lstB.Items.Add("GEORGIA")
		lstB.Items.Add("GUAM")
		lstB.Items.Add("HAWAII")
		lstB.Items.Add("IDAHO")
		lstB.Items.Add("ILLINOIS")
		lstB.Items.Add("INDIANA")
		lstB.Items.Add("IOWA")
		lstB.Items.Add("KANSAS")
		lstB.Items.Add("KENTUCKY")
		lstB.Items.Add("LOUISIANA")
		lstB.Items.Add("MAINE")
		lstB.Items.Add("MARSHALL ISLANDS")
		lstB.Items.Add("MARYLAND")
		lstB.Items.Add("MASSACHUSETTS")
		lstB.Items.Add("MICHIGAN")
		lstB.Items.Add("MINNESOTA")
		lstB.Items.Add("MISSISSIPPI")
		lstB.Items.Add("MISSOURI")
		lstB.Items.Add("MONTANA")
		lstB.Items.Add("NEBRASKA")
		lstB.Items.Add("NEVADA")
		lstB.Items.Add("NEW HAMPSHIRE")
		lstB.Items.Add("NEW JERSEY")
		lstB.Items.Add("NEW MEXICO")
		lstB.Items.Add("NEW YORK")
		lstB.Items.Add("NORTH CAROLINA")
		lstB.Items.Add("NORTH DAKOTA")
		lstB.Items.Add("NORTHERN MARIANA ISLANDS")
		lstB.Items.Add("OHIO")
		lstB.Items.Add("OKLAHOMA")
		lstB.Items.Add("OREGON")
		lstB.Items.Add("PALAU")
		lstB.Items.Add("PENNSYLVANIA")
		lstB.Items.Add("PURETO RICO")
		lstB.Items.Add("RHODE ISLAND")
		lstB.Items.Add("SOUTH CAROLINA")
		lstB.Items.Add("SOUTH DAKOTA")
		lstB.Items.Add("TENNESSEE")
		lstB.Items.Add("TEXAS")
		lstB.Items.Add("UTAH")
		lstB.Items.Add("VERMONT")
		lstB.Items.Add("VIRGIN ISLANDS")
		lstB.Items.Add("VIRGINA")
		lstB.Items.Add("WASHINGTON")
		lstB.Items.Add("WEST VIRGINIA")
		lstB.Items.Add("WISCONSIN")
		lstB.Items.Add("WYOMING")
		lstB.Items.Add("ARMED FORCES EUROPE")
		lstB.Items.Add("ARMED FORCES PACIFIC")
		lstB.Items.Add("ARMED FORCES AMERICAS")
	End Sub
	
	Private Sub GrabStates()
		Dim stateLength As Integer
		Dim loopSize As Integer
		
		With JobFlow(JobNumber).filterOptionsList(filterIndex)
			
			' Builds a quoted, comma-separated list from what GetAbbrv returns for each state
			' name, e.g. 'X','Y'. The trailing comma is then trimmed. An empty exclusion list
			' leaves an empty string.
			.stateFields = String.Empty
			loopSize = lstFilterStates.Items.Count - 1
			For i As Integer = 0 To loopSize
				.stateFields = .stateFields & "'" & GetAbbrv(lstFilterStates.Items(i).ToString) & "',"
			Next
			stateLength = Len(.stateFields)
			If stateLength > 0 Then
				.stateFields = Microsoft.VisualBasic.Left(.stateFields, stateLength - 1)
			End If
		End With
	End Sub

	Private Sub BtnAddZip_Click(sender As Object, e As EventArgs) Handles btnAddZip.Click
		AddZipCodeToList()
	End Sub

	Private Sub AddZipCodeToList()
		Dim entry As String = txtZipEntry.Text
		' Whitespace-only input is cleared silently and not added.
		If String.IsNullOrWhiteSpace(entry) Then
			txtZipEntry.Text = String.Empty
			Return
		End If

		' Check the digits for numeric, allowing a trailing *
		If Not IsNumericDigitsOnly(entry) Then
			' A value that is not all digits passes only if it ends in a star and the part before
			' the star is all digits, as in 12*.
			If Not entry.EndsWith("*") OrElse Not IsNumericDigitsOnly(entry.Substring(0, entry.Length - 1)) Then
				modGenericError.MsgBox(Lt("Zipcodes must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
				Exit Sub
			End If
			
		End If

		' Length includes any star, so 12345* is rejected as too long. The text box keeps its
		' value after this error and after the numeric error, so the user can fix it.
		If entry.Length > 5 Then
			modGenericError.MsgBox(Lt("Only 5-digit zipcodes are allowed"), MsgBoxStyle.OkOnly, "iAddress™")

		Else
			' Short entries become prefix wildcards, e.g. 123 becomes 123*. A five-digit entry is
			' kept as an exact zip.
			If entry.Length < 5 AndAlso Not entry.EndsWith("*") Then
				entry &= "*"
			End If


			' The duplicate check is exact text matching, done after the star has been added.
			If lstZipCodes.Items.Contains(entry) Then
				modGenericError.MsgBox(Lt("Zipcode is already in the list"), MsgBoxStyle.OkOnly, "iAddress™")
				txtZipEntry.Text = String.Empty

			Else
				lstZipCodes.Items.Add(entry)
				txtZipEntry.Text = String.Empty
			End If

		End If

	End Sub

	Private Sub BtnAddCity_Click(sender As Object, e As EventArgs) Handles btnAddCity.Click
		AddCityToList()
	End Sub

	Private Sub AddCityToList()
		If String.IsNullOrWhiteSpace(txtCityEntry.Text) Then
			txtCityEntry.Text = String.Empty
			Exit Sub
		End If

		' Clean up any extra * that might not be last
		If txtCityEntry.Text.Contains("*") Then
			' Cuts the text at its first star and appends Le("*"). For example, SAN*ANT* keeps
			' SAN, and Le("*") is added after it.
			txtCityEntry.Text = txtCityEntry.Text.Substring(0, txtCityEntry.Text.IndexOf("*")) & Le("*")
		End If

		' The duplicate check compares exact text, so entries differing only in letter case count
		' as different cities.
		If lstCities.Items.Contains(txtCityEntry.Text) Then
			modGenericError.MsgBox(Lt("City is already in the list"), MsgBoxStyle.OkOnly, "iAddress™")
			txtCityEntry.Text = String.Empty
		Else
			lstCities.Items.Add(txtCityEntry.Text)
			txtCityEntry.Text = String.Empty

		End If

	End Sub
	Private Sub BtnSubtractZip_Click(sender As Object, e As EventArgs) Handles btnSubtractZip.Click
		' Removes only the focused item, and does nothing when no item is selected.
		If lstZipCodes.SelectedIndex <> -1 Then
			lstZipCodes.Items.RemoveAt(lstZipCodes.SelectedIndex)
		End If
	End Sub

	Private Sub BtnCitySubtract_Click(sender As Object, e As EventArgs) Handles btnCitySubtract.Click
		' Removes only the focused item, and does nothing when no item is selected.
		If lstCities.SelectedIndex <> -1 Then
			lstCities.Items.RemoveAt(lstCities.SelectedIndex)
		End If
	End Sub

	Private Sub TxtCityEntry_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCityEntry.KeyDown
		' With an empty box, every key, including Enter, is passed through untouched.
		If String.IsNullOrWhiteSpace(txtCityEntry.Text) Then
			Return
		End If

		Select Case e.KeyCode
			Case Keys.Back, Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Delete
				'User might need these keys - just ignore them
				Exit Select
			' Enter adds the entry through the same path as the Add button.
			Case Keys.Enter, Keys.Return
				AddCityToList()
			Case Else
				'Most keys
				If txtCityEntry.SelectionStart = txtCityEntry.Text.Length Then
					' Stop the user from typing past a star
					If txtCityEntry.Text.EndsWith("*") Then
						e.Handled = True
						' SuppressKeyPress stops the character from reaching the box as well as
						' marking the key handled.
						e.SuppressKeyPress = True

					End If
				End If
		End Select
	End Sub

	Private Sub TxtZipEntry_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZipEntry.KeyDown
		' With an empty box, every key, including Enter, is passed through untouched.
		If String.IsNullOrWhiteSpace(txtZipEntry.Text) Then
			Return
		End If

		Select Case e.KeyCode
			Case Keys.Back, Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Delete
				'User might need these keys - just ignore them
				Exit Select
			' Enter adds the entry through the same path as the Add button.
			Case Keys.Enter, Keys.Return
				AddZipCodeToList()
			Case Else
				'Most keys
				If txtZipEntry.SelectionStart = txtZipEntry.Text.Length Then
					' Stop the user from typing past a star
					If txtZipEntry.Text.EndsWith("*") Then
						e.Handled = True
						e.SuppressKeyPress = True

					End If
				End If
		End Select
	End Sub

End Class
