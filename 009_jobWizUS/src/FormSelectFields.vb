' Runs one step of a column-mapping wizard. It opens the current job's latest input file, loads a
' table into a shared buffer, and lets the user assign its columns to address, urbanization,
' city/state/ZIP, postal and name roles over screens 0 to 6. Load and the header screen call
' LoadFile, which uses OpenFile to open the source. LoadFile then guesses column positions,
' rebuilds the global field list and redraws through ShowScreen. Next runs GrabInfo to check the
' current screen and store it in the file record at JobFlow(JobNumber).jfi(numFiles - 1), then
' shows the following screen. After screen 6 it records the unmapped columns and moves on to a
' prompt form.
Imports System.IO
Imports jobWizUS.typeAutomate

Friend Class FormSelectFields
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Current wizard screen. 0 is the header-row question, used only when AskForHeader is set. 1
	''' to 6 are the mapping screens, and CmdNext leaves the form once the number passes 6.
	''' </summary>
	Dim screenNum As Integer
	''' <summary>
	''' Table to query for text and dBase sources. OpenFile sets it for text files and DoDbaseCheck
	''' sets it for dBase files, and LoadFile reads it only in its TXT and DBF branches.
	''' </summary>
	Dim tableName As String
	''' <summary>
	''' Set by LoadFile on first entry from globalFilter and the file extension. It decides whether
	''' screen 0 is shown first and which number CmdBack treats as falling off the front.
	''' </summary>
	Dim AskForHeader As Boolean

	''' <summary>
	''' Zero-based column indexes guessed in LoadFile, or -1 after a collision. ShowScreen adds 1 to
	''' each because item 0 of every combo box is a blank entry.
	''' </summary>
	Dim zipcol, statecol, citycol, addcol, add2col, urbcol As Integer

	''' <summary>
	''' Set to True in LoadFile once any table passes the name filter in the multi-table loop.
	''' </summary>
	Dim LoopedOnce As Boolean

	''' <summary>
	''' Holds the current table name with each doubled single quote collapsed to one; LoadFile sets
	''' it while scanning tables and uses it in its queries.
	''' </summary>
	Dim quoteString As String

	''' <summary>
	''' Set by the caller before showing the form when the user comes back from a later step. Load
	''' then resumes at screen 6, and LoadFile skips the header decision; Load clears the flag once
	''' LoadFile has run.
	''' </summary>
	Public backButtonTriggered As Boolean = False
	''' <summary>
	''' The field count of a tab-delimited file, as FormSelectTextFormat counts it in its preview.
	''' </summary>
	Public numberOfTabs As Integer
	''' <summary>
	''' Turns the key into its character code and back, which leaves ordinary keys unchanged; a key
	''' whose code is 0 is marked handled so the combo box ignores it.
	''' </summary>
	Private Sub CmbField1_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbField1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	''' <summary>
	''' Same key filter as for cmbField1.
	''' </summary>
	Private Sub CmbField2_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbField2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	''' <summary>
	''' Same key filter as for cmbField1.
	''' </summary>
	Private Sub CmbField3_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbField3.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' Steps one screen back and redraws. When the number falls below the first screen, the form
	''' closes and returns to the previous wizard form.
	''' </summary>
	Private Sub CmdBack_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdBack.Click
		screenNum -= 1

		ShowScreen()

		' And binds tighter than Or, so this reads (below 1 without a header screen) Or (below 0
		' with one). Example: AskForHeader False and the user is on screen 1; screenNum becomes 0
		' and the form exits.
		If screenNum < 1 And Not AskForHeader Or screenNum < 0 And AskForHeader Then
			' Clears the address, city, state, ZIP and name mappings on the file record, so a
			' later visit starts again from the guessed columns; ShowScreen only proposes a guess
			' while a mapping is empty. Urbanization, firm and postal mappings are left as they
			' are.
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).add1Column = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).add2Column = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).cityColumn = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).stateColumn = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).zipCodeColumn = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).fNameColumn = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).lNameColumn = String.Empty
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).name1Column = String.Empty
			' The form closes first, then the wizard host moves to the previous form.
			Me.Close()
			jobWizUS.JWiz_modOCX.MovePreviousForm()
		Else

		End If
	End Sub

	Private Sub CmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
		' CancelWizard decides whether the wizard is abandoned; the form stays open when it
		' returns False.
		If jobWizUS.modJWiz_GlobalsUS.CancelWizard Then Me.Close()
	End Sub

	Private Sub CmdHELP_Click()
		MsgBox(Lt("Name fields are only required if you wish to genderize your job or for duplicate checking purposes"), MsgBoxStyle.Information, Lt("Help"))
	End Sub

	Private Sub CmdNext_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdNext.Click
		' GrabInfo shows its own message when a check fails, so the user simply stays on the same
		' screen.
		If Not GrabInfo Then Exit Sub

		screenNum += 1

		' Screen 6 is the name screen and the last one, so reaching 7 ends this step.
		If screenNum > 6 Then
			' Stores every loaded column not mapped to a core role into the job's nonMappedFields
			' before the form closes.
			GetNonMappedFields()
			Me.Close()
			' The next wizard step is a FormPrompt set up to ask for a name; it is queued and then
			' shown.
			Dim promptForm As Form = New FormPrompt() With {
				.PromptFor = FormPrompt.ePromptFor.PromptForName
			}
			jobWizUS.JWiz_modOCX.AddNextForm(promptForm)
			jobWizUS.JWiz_modOCX.MoveNextForm()
		Else
			ShowScreen()
		End If

	End Sub
	''' <summary>
	''' Fixes the form size and caption, picks the starting screen, loads the file and shows the
	''' file and job names.
	''' </summary>
	Private Sub JWiz_frmSelectFields_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
		Dim success As Boolean

		Me.Size = New System.Drawing.Size(500, 450)
		Me.Text = HeaderStepText(3)

		UpdateCaptions(Me)

		' Handles pending window messages, such as painting the newly sized form, before the
		' possibly slow file load begins.
		System.Windows.Forms.Application.DoEvents()
		If backButtonTriggered Then
			screenNum = 6

			' This draw uses the field list still held from the earlier visit; LoadFile redraws
			' once the file has been reopened.
			ShowScreen()
		Else
			screenNum = 1
			' A fresh entry always opens the file as having no header row first. If the header
			' question is shown, GrabInfo can switch this and reload.
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = False
		End If

		success = LoadFile()

		' Cleared only after LoadFile, because LoadFile reads the flag to skip the header-prompt
		' decision on a return visit.
		If backButtonTriggered = True Then
			backButtonTriggered = False
		End If

		lblFileName.Text = jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile
		lblJobName.Text = jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).JOBNAME
	End Sub

	''' <summary>
	''' Opens the input file, picks a table, reads it all into jobBufferDataTable, guesses the role
	''' columns and refreshes the field list, grid and screen. It returns False when the file cannot
	''' be opened, when the user declines to pick a table, or on any exception. Load calls it on
	''' entry, and GrabInfo calls it again after the header choice.
	''' </summary>
	Private Function LoadFile() As Boolean
		Dim MultiTables As Integer
		Try
			If Not OpenFile(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile) Then Return False

			' Only on a fresh entry; a return visit keeps screenNum at 6 and the earlier header
			' decision.
			If backButtonTriggered = False Then
				' globalFilter 1 means the type is judged by extension, so only spreadsheet and
				' text extensions get the header question. The codes 13 to 16 and 19 to 21 always
				' get it, and every other code skips it.
				Select Case jobWizUS.modJWiz_GlobalsUS.globalFilter
					Case 1
						Select Case LCase(StripButExtension(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).InputFile))
							Case "xls", "xlsx", "csv", "txt", "asc", "tab"

								' Makes the header question the first screen. When GrabInfo calls
								' this method from screen 0, this sets screenNum back to 0, which
								' CmdNext then increments to 1.
								screenNum = 0
								AskForHeader = True

							Case Else
								AskForHeader = False
						End Select

					Case 13, 14, 15, 16, 19, 20, 21

						screenNum = 0
						AskForHeader = True

					Case Else
						AskForHeader = False
				End Select
			End If

			' The table-choice form is used both to hold the list of table names and to let the
			' user choose among them; Using disposes it on every path out.
			Using jwizTab As New FormMoreThanOneTable()
				' Text and dBase sources expose a single table, whose name OpenFile or
				' DoDbaseCheck already stored in tableName.
				Select Case jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType
					Case "TXT"
						' Square brackets let table names with spaces or dots, such as a text
						' file's name with its extension, be used in the query.
						jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.GetDataTable("SELECT * FROM [" & tableName & "]")
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).tableName = tableName
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable = tableName

					Case "DBF"
						jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.GetDataTable("SELECT * FROM [" & tableName & "]")
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).tableName = tableName
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable = tableName

					' Access, Excel and Paradox sources can hold several tables, so the table list
					' is read from the open connection.
					Case Else
						jwizTab.lstTables.Items.Clear()
						Dim tablesArray() As String = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.getTablesList()

						' With more than one table, each one that passes the filter is added to
						' the list and loaded. Each load overwrites the buffer and the selected
						' table, so the last table added wins unless the user picks another below.
						If tablesArray.Length > 1 Then

							For Each m As String In tablesArray
								' Skips names starting with MSYS (any case, after trimming) and
								' names ending in an underscore. Example: "MSysObjects" and
								' "Orders_" are skipped, while "Orders" is kept.
								If UCase(Mid(Trim(m), 1, 4)) <> "MSYS" And Mid(m, Len(m), 1) <> "_" Then
									' Collapses doubled single quotes, so "O''Brien" becomes
									' "O'Brien". A name without them passes through unchanged,
									' which is why both branches below can query with quoteString.
									quoteString = Replace(m, "''", "'")
									' Only names that held doubled quotes are listed, stored in
									' their collapsed form, and written to currentTableName.
									If InStr(m, "''") <> 0 Then
										' A name already in the list is skipped, and MultiTables
										' counts only the names actually added.
										If Not jwizTab.CheckTableNameExistsAlready(quoteString) Then
											jwizTab.lstTables.Items.Add(quoteString)
											jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.GetDataTable("SELECT * FROM [" & quoteString & "]")
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable = quoteString
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).multiTableRS = quoteString
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).tableName = quoteString
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).currentTableName = quoteString
											MultiTables += 1
										End If
									Else
										If Not jwizTab.CheckTableNameExistsAlready(quoteString) Then
											jwizTab.lstTables.Items.Add(m)
											jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.GetDataTable("SELECT * FROM [" & quoteString & "]")
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable = m
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).multiTableRS = m
											jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).tableName = m
											MultiTables += 1
										End If
									End If

									LoopedOnce = True
								End If
							Next


						Else
							' With a single table it is used without the name filter. If the table
							' list is empty, indexing element 0 throws, and the Catch below
							' reports a load failure.
							quoteString = tablesArray(0)
							jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.GetDataTable("select * from [" & quoteString & "]")
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable = quoteString

							' Forces the count to 1 so the selection dialog below is not shown.
							MultiTables = 1
						End If
				End Select

				' The user chooses only when two or more tables were added. With fewer, the buffer
				' keeps whatever the loop last loaded.
				If MultiTables > 1 Then
					' When the user confirms, the buffer is reloaded from the table named in
					' multiTableRS, and that name becomes the selected table.
					If jwizTab.DoTableSelection(Me) Then
						jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable = jobWizUS.modJWiz_GlobalsUS.dbJobWiz.GetDataTable("SELECT * FROM [" & jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).multiTableRS & "]")
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable = jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).multiTableRS
					Else
						MsgBox(Lt("A table must be selected to use this file."), MsgBoxStyle.OkOnly, "iAddress™")
						' Without a table the step cannot go on, so the wizard goes back, this
						' form closes, and False tells the caller to stop.
						jobWizUS.JWiz_modOCX.MovePreviousForm()
						Me.Close()
						Return False
					End If
				End If
			End Using

			' Every source type ends with the file record naming the same table as the job's
			' selected table.
			jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).tableName = jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).selectedTable

			jobWizUS.modJWiz_GlobalsUS.impfile.recordcount = jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable.Rows.Count

			' The order of guesses matters: the city guess takes the ZIP index, the Address 2
			' guess takes the Address 1 and city indexes, and the urbanization guess takes the
			' state index. add2col is passed in rather than assigned from a return value.
			zipcol = jobWizUS.modGuessCodeDBTable.FindUS_ZipCodes(jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable)
			addcol = jobWizUS.modGuessCodeDBTable.FindUS_Add1(jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable)
			citycol = jobWizUS.modGuessCodeDBTable.FindUS_City(jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable, zipcol)
			jobWizUS.modGuessCodeDBTable.FindAdd2(jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable, add2col, addcol, citycol)
			statecol = jobWizUS.modGuessCodeDBTable.FindUS_State(jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable)
			urbcol = jobWizUS.modGuessCodeDBTable.FindUS_Urb(jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable, statecol)

			'Remove duplicates in order to set to -1
			Dim uniqueAssignments As New HashSet(Of Integer)
			If Not uniqueAssignments.Add(zipcol) Then zipcol = -1
			If Not uniqueAssignments.Add(addcol) Then addcol = -1
			If Not uniqueAssignments.Add(citycol) Then citycol = -1
			If Not uniqueAssignments.Add(statecol) Then statecol = -1
			If Not uniqueAssignments.Add(add2col) Then add2col = -1
			If Not uniqueAssignments.Add(urbcol) Then urbcol = -1

			' Rebuilt in the buffer's column order. ShowScreen fills the combo boxes from it and
			' GetNonMappedFields walks it.
			jobWizUS.modJWiz_GlobalsUS.currentFieldList = New List(Of String)
			For Each itm As DataColumn In jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable.Columns
				jobWizUS.modJWiz_GlobalsUS.currentFieldList.Add(itm.ColumnName)
			Next

			' Shows the loaded rows in the grid as a preview.
			MSHFlexGrid1.DataSource = jobWizUS.modJWiz_GlobalsUS.jobBufferDataTable

			' Redraws with the new field list, and with screen 0 when the header question was just
			' switched on.
			ShowScreen()

			Return True
		Catch ex As Exception
			GenericException(ex, Le("IADD:2026"), Lt("Failed to load file"))
			Return False
		End Try
	End Function

	''' <summary>
	''' Hides and clears every field control, refills the five combo boxes with a blank entry
	''' followed by the current field names, then shows only what the screen in screenNum needs. The
	''' option buttons and combo boxes are reused with different captions on each screen.
	''' </summary>
	Private Sub ShowScreen()
		cmbField1.Items.Clear()
		cmbField2.Items.Clear()
		cmbField3.Items.Clear()
		cmbName2.Items.Clear()
		cmbName3.Items.Clear()

		cmbField1.Visible = False
		cmbField2.Visible = False
		cmbField3.Visible = False
		cmbName2.Visible = False
		cmbName3.Visible = False

		lblField1.Visible = False
		lblField2.Visible = False
		lblField3.Visible = False
		lblName2.Visible = False
		lblName3.Visible = False

		optCityProvPC0.Visible = False
		optCityProvPC1.Visible = False
		optCityProvPC2.Visible = False

		Try
			' The blank first entry lets an optional role be left unmapped and shifts each field
			' name one place up from its column index.
			cmbField1.Items.Add(String.Empty)
			cmbField2.Items.Add(String.Empty)
			cmbField3.Items.Add(String.Empty)
			cmbName2.Items.Add(String.Empty)
			cmbName3.Items.Add(String.Empty)
			For Each itm In jobWizUS.modJWiz_GlobalsUS.currentFieldList
				cmbField1.Items.Add(itm)
				cmbField2.Items.Add(itm)
				cmbField3.Items.Add(itm)
				cmbName2.Items.Add(itm)
				cmbName3.Items.Add(itm)
			Next itm

			Select Case screenNum
				Case 0
					' The first two option buttons serve as Yes and No, and the stored header flag
					' picks which one starts checked.
					lblInstructions.Text = Lt("Is the first row a header row?")

					optCityProvPC0.Visible = True
					optCityProvPC0.Text = Lt("Yes")
					optCityProvPC1.Visible = True
					optCityProvPC1.Text = Lt("No")

					If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow Then
						optCityProvPC0.Checked = True
					Else
						optCityProvPC1.Checked = True
					End If

				Case 1

					lblInstructions.Text = Lt("How is your Address and Urbanization Information arranged?")
					lblField1.Visible = False
					lblField2.Visible = False
					lblField3.Visible = False
					cmbField1.Visible = False
					cmbField2.Visible = False
					cmbField3.Visible = False
					cmbName2.Visible = False
					cmbName3.Visible = False
					lblName2.Visible = False
					lblName3.Visible = False

					optCityProvPC0.Text = Lt("In separate columns")
					optCityProvPC1.Text = Lt("Address and Urbanization in one column")

					lblInstructions.Text = Lt("How is your Address and Urbanization formatted?")
					lblField1.Visible = False
					lblField2.Visible = False
					lblField3.Visible = False
					cmbField1.Visible = False
					cmbField2.Visible = False
					cmbField3.Visible = False
					cmbName2.Visible = False
					cmbName3.Visible = False
					lblName2.Visible = False
					lblName3.Visible = False

					optCityProvPC0.Text = Lt("In separate columns")
					optCityProvPC1.Text = Lt("Both in the same column")

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						' The stored layout choice is preselected; an empty or unknown value falls
						' back to separate columns.
						If .US_AddressUrbanizationColumn = "SEPARATE_FIELDS" Then
							optCityProvPC0.Checked = True
						ElseIf .US_AddressUrbanizationColumn = "ONE_FIELD" Then
							optCityProvPC1.Checked = True
						Else
							optCityProvPC0.Checked = True
						End If
					End With

					optCityProvPC0.Visible = True
					optCityProvPC1.Visible = True

				Case 2 '---------------------- Select Address, Address2 and Urbanization Fields
					' The layout chosen on screen 1 decides which roles this screen asks for.
					If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).US_AddressUrbanizationColumn = "SEPARATE_FIELDS" Then
						With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
							' A guess is proposed only while no column is stored, so a choice the
							' user already made survives moving back and forth. Example: addcol 2
							' selects item 3, the third field name.
							If .add1Column = "" And addcol >= 0 And addcol <= cmbField1.Items.Count Then
								.add1Column = cmbField1.Items(addcol + 1).ToString       'recommend field on Combo Box
							End If
							If .add2Column = "" And add2col >= 0 And add2col < cmbField2.Items.Count Then
								.add2Column = cmbField2.Items(add2col + 1).ToString       'recommend field on Combo Box
							End If
							If .US_Urbanization = "" And urbcol >= 0 And urbcol <= cmbField3.Items.Count Then
								.US_Urbanization = cmbField3.Items(urbcol + 1).ToString
							End If
							' The combo boxes show what the record holds, whether that is a stored
							' choice or a guess placed there just above.
							cmbField1.Text = .add1Column
							cmbField2.Text = .add2Column
							cmbField3.Text = .US_Urbanization
							' cmbName2 carries the firm name in the separate-columns layout.
							cmbName2.Text = .US_FirmName
						End With

						lblInstructions.Text = Lt("Select the fields which contain the Address and Urbanization Information")
						lblField1.Visible = True
						lblField2.Visible = True
						lblField3.Visible = True
						lblName2.Visible = True
						cmbField1.Visible = True
						cmbField2.Visible = True
						cmbField3.Visible = True
						cmbName2.Visible = True
						cmbName3.Visible = False
						lblName3.Visible = False

						lblField1.Text = Lt("Address 1")
						lblField2.Text = Lt("Address 2 (optional)")
						lblField3.Text = Lt("Urbanization Name (optional)")
						lblName2.Text = Lt("Firm Name (optional)")
					Else
						' Combined layout: there is no separate urbanization role, and cmbField3
						' is reused for the firm name.
						With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
							If .add1Column = "" And addcol >= 0 And addcol < cmbField1.Items.Count Then
								.add1Column = cmbField1.Items(addcol + 1).ToString      'recommend field on Combo Box
							End If
							If .add2Column = "" And add2col >= 0 And add2col < cmbField2.Items.Count Then
								.add2Column = cmbField2.Items(add2col + 1).ToString      'recommend field on Combo Box
							End If
							cmbField1.Text = .add1Column
							cmbField2.Text = .add2Column
							cmbField3.Text = .US_FirmName
						End With

						lblInstructions.Text = Lt("Select the fields which contain the Address and Urbanization Information")
						lblField1.Visible = True
						lblField2.Visible = True
						lblField3.Visible = True

						cmbField1.Visible = True
						cmbField2.Visible = True
						cmbField3.Visible = True
						cmbName3.Visible = False
						lblName3.Visible = False
						cmbName2.Visible = False
						lblName2.Visible = False

						lblField1.Text = Lt("Address 1 and Urbanization")
						lblField2.Text = Lt("Address 2 (optional)")
						lblField3.Text = Lt("Firm Name (optional)")
					End If

				Case 3

					lblInstructions.Text = Lt("How is your City, State, and Zipcode formatted?")
					lblField1.Visible = False
					lblField2.Visible = False
					lblField3.Visible = False
					cmbField1.Visible = False
					cmbField2.Visible = False
					cmbField3.Visible = False
					cmbName2.Visible = False
					cmbName3.Visible = False
					lblName2.Visible = False
					lblName3.Visible = False

					optCityProvPC0.Text = Lt("In separate columns")
					optCityProvPC1.Text = Lt("City and State in one column")
					optCityProvPC2.Text = Lt("All in the same column")

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						' Preselects the stored city/state/ZIP layout; an empty or unknown value
						' falls back to separate columns.
						If .cityStateZipFormat = "SEPARATE_FIELDS" Then
							optCityProvPC0.Checked = True
						ElseIf .cityStateZipFormat = "CITY_STATE" Then
							optCityProvPC1.Checked = True
						ElseIf .cityStateZipFormat = "ONE_FIELD" Then
							optCityProvPC2.Checked = True
						Else
							optCityProvPC0.Checked = True
						End If
					End With

					optCityProvPC0.Visible = True
					optCityProvPC1.Visible = True
					optCityProvPC2.Visible = True

				Case 4 '--------------------- Select City or Province information
					'MAYBE A BETTER WAY TO DO THIS
					lblField1.Visible = True
					cmbField1.Visible = True
					cmbName2.Visible = False
					cmbName3.Visible = False
					lblName2.Visible = False
					lblName3.Visible = False

					' All in one column: only the combined column is shown, and the separate city,
					' state and ZIP mappings are cleared so they cannot linger from an earlier
					' choice.
					If optCityProvPC2.Checked Then '--------------------- All in one
						lblInstructions.Text = Lt("Select the field which contains the City and State and Zipcode information")
						lblField1.Text = Lt("City, State, ZIP")

						With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
							cmbField1.Text = .cityStateZipColumn
							.cityColumn = ""
							.stateColumn = ""
							.zipCodeColumn = ""
						End With

						Exit Sub '"---------------------------------------------------------------------------
					End If

					' Field 2 is needed by both remaining layouts; field 3 is revealed only
					' further down, for separate columns.
					lblField2.Visible = True
					cmbField2.Visible = True

					If optCityProvPC1.Checked Then
						lblInstructions.Text = Lt("Select the fields which contain the City and State, and Zipcode information")

						lblField1.Text = Lt("City and State")
						lblField2.Text = Lt("Zipcode")

						With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
							' In this layout the ZIP guess goes to the second combo box.
							If .zipCodeColumn = "" And zipcol >= 0 And zipcol < cmbField2.Items.Count Then
								.zipCodeColumn = cmbField2.Items(zipcol + 1).ToString        'recommend field on Combo Box
							End If
							cmbField1.Text = .cityStateColumn
							cmbField2.Text = .zipCodeColumn

							' Clears the mappings that belong to the other two layouts.
							.cityStateZipColumn = ""
							.cityColumn = ""
							.stateColumn = ""
						End With


						Exit Sub '"---------------------------------------------------------------------------
					End If

					lblField3.Visible = True
					cmbField3.Visible = True

					If optCityProvPC0.Checked Then
						lblInstructions.Text = Lt("Select the fields which contain the City, State, and Zipcode information")

						lblField1.Text = Lt("City")
						lblField2.Text = Lt("State")
						lblField3.Text = Lt("Zipcode")

						With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
							' Each guess fills its role only while that role is still empty, for
							' the same reason as on the address screen.
							If .zipCodeColumn = "" And zipcol >= 0 And zipcol < cmbField3.Items.Count Then
								.zipCodeColumn = cmbField3.Items(zipcol + 1).ToString
							End If
							If .stateColumn = "" And statecol >= 0 And statecol < cmbField2.Items.Count Then
								.stateColumn = cmbField2.Items(statecol + 1).ToString
							End If
							If .cityColumn = "" And citycol >= 0 And citycol < cmbField1.Items.Count Then
								.cityColumn = cmbField1.Items(citycol + 1).ToString
							End If
							cmbField1.Text = .cityColumn
							cmbField2.Text = .stateColumn
							cmbField3.Text = .zipCodeColumn

							' Separate columns replace any combined city/state or city/state/ZIP
							' mapping.
							.cityStateZipColumn = ""
							.cityStateColumn = ""
						End With


						Exit Sub '---------------------------------------------------------------------------
					End If

				Case 5
					' The postal fields are all optional and have no guesses, so only the stored
					' values are shown.
					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						cmbField1.Text = .US_ZipPlus4
						cmbField2.Text = .US_DeliveryPoint
						cmbField3.Text = .US_CarrierRoute
						cmbName2.Text = .US_FirmCount
					End With

					lblField1.Visible = True
					lblField2.Visible = True
					lblField3.Visible = True
					lblName2.Visible = True
					cmbField1.Visible = True
					cmbField2.Visible = True
					cmbField3.Visible = True
					cmbName2.Visible = True

					lblInstructions.Text = Lt("Select the fields that contain the ZIP + 4, the Delivery Point and the Carrier Route")
					lblField1.Text = Lt("ZIP + 4 (optional)")
					lblField2.Text = Lt("Delivery Point (optional)")
					lblField3.Text = Lt("Carrier Route (optional)")
					lblName2.Text = Lt("Firm Count (optional)")

				Case 6 '---------------------- Select Name and Name2 and Name3 fields
					' The name roles have no guesses either; all five combo boxes show the stored
					' values.
					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						cmbField1.Text = .fNameColumn
						cmbField2.Text = .lNameColumn
						cmbField3.Text = .name1Column
						cmbName2.Text = .name2Column
						cmbName3.Text = .name3Column
					End With

					lblField1.Visible = True
					lblField2.Visible = True
					lblField3.Visible = True
					cmbField1.Visible = True
					cmbField2.Visible = True
					cmbField3.Visible = True
					cmbName2.Visible = True
					cmbName3.Visible = True
					lblName2.Visible = True
					lblName3.Visible = True

					lblInstructions.Text = Lt("Select the fields which contain the name information (optional, press next to skip)")
					lblField1.Text = Lt("First Name (optional)")
					lblField2.Text = Lt("Last Name (optional)")
					lblField3.Text = Lt("Name (optional)")
					lblName2.Text = Lt("Name 2 (optional)")
					lblName3.Text = Lt("Name 3 (optional)")
			End Select
		Catch ex As Exception
			' A drawing error is reported, and CenterOps still runs afterwards.
			GenericException(ex, Le("IADD:2027"), String.Empty)
		End Try
		CenterOps()
	End Sub

	''' <summary>
	''' Measures the caption of each visible option button with text, adds 20 to the widest, and
	''' gives all three buttons that width, centred in the client area. Example: client width 484
	''' and widest text 161.3 gives maxWidth 162, width 182 and Left = Floor(242 - 91) = 151.
	''' </summary>
	Private Sub CenterOps()
		Dim maxWidth As Integer = 0

		If Not String.IsNullOrWhiteSpace(optCityProvPC0.Text) AndAlso optCityProvPC0.Visible Then
			Dim stringSize As Single
			Using g As System.Drawing.Graphics = optCityProvPC0.CreateGraphics()
				stringSize = g.MeasureString(optCityProvPC0.Text, optCityProvPC0.Font).Width
			End Using
			If maxWidth < stringSize Then
				maxWidth = Ceiling(stringSize)
			End If
		End If

		If Not String.IsNullOrWhiteSpace(optCityProvPC1.Text) AndAlso optCityProvPC1.Visible Then
			Dim stringSize As Single
			Using g As System.Drawing.Graphics = optCityProvPC1.CreateGraphics()
				stringSize = g.MeasureString(optCityProvPC1.Text, optCityProvPC1.Font).Width
			End Using
			If maxWidth < stringSize Then
				maxWidth = Ceiling(stringSize)
			End If
		End If

		If Not String.IsNullOrWhiteSpace(optCityProvPC2.Text) AndAlso optCityProvPC2.Visible Then
			Dim stringSize As Single
			Using g As System.Drawing.Graphics = optCityProvPC2.CreateGraphics()
				stringSize = g.MeasureString(optCityProvPC2.Text, optCityProvPC2.Font).Width
			End Using
			If maxWidth < stringSize Then
				maxWidth = Ceiling(stringSize)
			End If
		End If

		' When no option button is visible with text, maxWidth stays 0 and nothing is moved.
		If maxWidth > 0 Then
			Dim loc As Integer = Floor(Me.ClientSize.Width / 2 - (maxWidth + 20) / 2)
			optCityProvPC0.Width = (maxWidth + 20)
			optCityProvPC0.Left = loc
			optCityProvPC1.Width = (maxWidth + 20)
			optCityProvPC1.Left = loc
			optCityProvPC2.Width = (maxWidth + 20)
			optCityProvPC2.Left = loc
		End If

	End Sub

	''' <summary>
	''' Checks the controls of the current screen and writes them to the file record. It returns
	''' False after showing a message, and CmdNext then keeps the user on the screen. Screens 1 and
	''' 3 only record a layout choice, and the screens that follow read it.
	''' </summary>
	Function GrabInfo() As Boolean
		Dim msg As String

		Select Case screenNum
			Case 0 '----------------------------------------------- First Row Is Header Row
				' The header flag is stored on the file record and in the global text-header
				' setting.
				If optCityProvPC0.Checked Then
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True
					jobWizUS.modJWiz_GlobalsUS.globalTextHeader = True
				Else
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = False
					jobWizUS.modJWiz_GlobalsUS.globalTextHeader = False
				End If

				' OpenFile builds the header option from isHeaderRow, so the file is reopened to
				' pick up header-based column names; a failed reload keeps the user on screen 0.
				If LoadFile() = False Then Return False

			Case 1 '---------------------- Select Combined or Seperate Address and Urbanization
				With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
					' When neither button is checked, the stored value is left unchanged.
					If optCityProvPC0.Checked Then
						.US_AddressUrbanizationColumn = "SEPARATE_FIELDS"
					ElseIf optCityProvPC1.Checked Then
						.US_AddressUrbanizationColumn = "ONE_FIELD"
					End If
				End With

			Case 2 '---------------------- Select Address, Address2 and Urbanization Fields
				If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).US_AddressUrbanizationColumn = "SEPARATE_FIELDS" Then
					' Address 1 is the only required field in this layout.
					If Trim(cmbField1.Text) = "" Then
						msg = "You must select an address field"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					ElseIf Trim(cmbField1.Text) = Trim(cmbField2.Text) Or Trim(cmbField1.Text) = Trim(cmbField3.Text) Or Trim(cmbField1.Text) = Trim(cmbName2.Text) Or Trim(cmbField2.Text) <> "" And (Trim(cmbField2.Text) = Trim(cmbField3.Text) Or Trim(cmbField2.Text) = Trim(cmbName2.Text)) Or Trim(cmbField3.Text) <> "" And Trim(cmbField3.Text) = Trim(cmbName2.Text) Then
						msg = "Two fields can not hold the same data"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						.add1Column = cmbField1.Text
						.add2Column = cmbField2.Text
						.US_Urbanization = cmbField3.Text
						.US_FirmName = cmbName2.Text
					End With
				Else
					If Trim(cmbField1.Text) = "" Then
						msg = "You must select an address and urbanization field"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					ElseIf Trim(cmbField1.Text) = Trim(cmbField2.Text) And Trim(cmbField1.Text) <> "" Or Trim(cmbField1.Text) = Trim(cmbField3.Text) And Trim(cmbField1.Text) <> "" Or Trim(cmbField2.Text) = Trim(cmbField3.Text) And Trim(cmbField2.Text) <> "" Then
						msg = "Two fields can not hold the same data"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						.add1Column = cmbField1.Text
						.add2Column = cmbField2.Text
						.US_FirmName = cmbField3.Text
					End With
				End If

			Case 3 '---------------------- City, Prov, Country, Zip Options
				With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
					' Only the layout is stored here; screen 4 reads the option buttons directly
					' to decide which fields to ask for.
					If optCityProvPC0.Checked Then
						.cityStateZipFormat = "SEPARATE_FIELDS"
					ElseIf optCityProvPC1.Checked Then
						.cityStateZipFormat = "CITY_STATE"
					ElseIf optCityProvPC2.Checked Then
						.cityStateZipFormat = "ONE_FIELD"
					End If
				End With

			Case 4 '---------------------- City, Prov, Country, Zip Fields
				If optCityProvPC0.Checked = True Then
					' City, state and ZIP are all required in this layout, must be distinct, and
					' may not be mapped to another role.
					If Trim(cmbField1.Text) = "" Or Trim(cmbField2.Text) = "" Or Trim(cmbField3.Text) = "" Then
						msg = "You are missing a required field"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If Trim(cmbField1.Text) = Trim(cmbField2.Text) Or Trim(cmbField1.Text) = Trim(cmbField3.Text) Or Trim(cmbField2.Text) = Trim(cmbField3.Text) Then
						msg = "Two fields cannot hold the same data."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					' The role's own name is passed so that its current stored value does not
					' count as a clash.
					If IsAlreadyUsed("CityColumn", cmbField1.Text) Then
						msg = "Field selected for City is already being used."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If IsAlreadyUsed("StateColumn", cmbField2.Text) Then
						msg = "Field selected for State is already being used."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If IsAlreadyUsed("ZipCodeColumn", cmbField3.Text) Then
						msg = "Field selected for Zipcode is already being used."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						.cityColumn = cmbField1.Text
						.stateColumn = cmbField2.Text
						.zipCodeColumn = cmbField3.Text

						' The format is stored again so that it always matches the branch whose
						' columns were just saved.
						.cityStateZipFormat = "SEPARATE_FIELDS"
					End With

				ElseIf optCityProvPC1.Checked = True Then
					' City/State and ZIP are both required, must differ, and are checked against
					' the other stored roles.
					If Trim(cmbField1.Text) = "" Or Trim(cmbField2.Text) = "" Then
						msg = "You are missing a required field"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If Trim(cmbField1.Text) = Trim(cmbField2.Text) Then
						msg = "Two fields cannot hold the same data."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If IsAlreadyUsed("CityStateColumn", cmbField1.Text) Then
						msg = "Field selected for City and State is already being used."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If IsAlreadyUsed("ZipCodeColumn", cmbField2.Text) Then
						msg = "Field selected for Zipcode is already being used."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						.cityStateColumn = cmbField1.Text
						.zipCodeColumn = cmbField2.Text
						.cityStateZipFormat = "CITY_STATE"
					End With

				ElseIf optCityProvPC2.Checked Then
					' The single combined column is required and checked against the other roles
					' under its own role name.
					If Trim(cmbField1.Text) = "" Then
						msg = "You are missing a required field"
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					If IsAlreadyUsed("CityStateZipColumn", cmbField1.Text) Then
						msg = "Field selected for City is already being used."
						MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
						Return False
					End If

					With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
						.cityStateZipColumn = cmbField1.Text
						.cityStateZipFormat = "ONE_FIELD"
					End With
				End If

			Case 5 'Select ZipPlus4, Delivery Point, Carrier Route
				' All four postal fields are optional. ZIP + 4 must differ from Delivery Point and
				' Carrier Route, and those two from each other, with blanks ignored. Firm Count is
				' checked only through IsAlreadyUsed below.
				If (Trim(cmbField1.Text) = Trim(cmbField2.Text) Or Trim(cmbField1.Text) = Trim(cmbField3.Text)) And Trim(cmbField1.Text) <> "" Or Trim(cmbField2.Text) = Trim(cmbField3.Text) And Trim(cmbField2.Text) <> "" Then
					msg = "Two fields cannot hold the same data."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("US_ZipPlus4", cmbField1.Text) Then
					msg = "Field selected for ZIP + 4 is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("US_DeliveryPoint", cmbField2.Text) Then
					msg = "Field selected for Delivery Point is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("US_CarrierRoute", cmbField3.Text) Then
					msg = "Field selected for Carrier Route is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("US_FirmCount", cmbName2.Text) Then
					msg = "Field selected for Firm Count is alrady being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
					.US_ZipPlus4 = cmbField1.Text
					.US_DeliveryPoint = cmbField2.Text
					.US_CarrierRoute = cmbField3.Text
					.US_FirmCount = cmbName2.Text
				End With


			Case 6
				' First and last name go together: either both are mapped or both are left blank.
				If Trim(cmbField1.Text) = "" And Trim(cmbField2.Text) <> "" Then
					msg = "Can not include a Last Name without a First Name"
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				ElseIf Trim(cmbField2.Text) = "" And Trim(cmbField1.Text) <> "" Then
					msg = "Can not include a First Name without a Last Name"
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				' Compares every pair of the five name fields and ignores blanks; any match
				' rejects the screen.
				Dim same As Boolean = False

				With cmbField1
					If (Trim(.Text) = Trim(cmbField2.Text) Or Trim(.Text) = Trim(cmbField3.Text) Or Trim(.Text) = Trim(cmbName2.Text) Or Trim(.Text) = Trim(cmbName3.Text)) And Trim(.Text) <> "" Then
						same = True
					End If
				End With

				With cmbField2
					If (Trim(.Text) = Trim(cmbField3.Text) Or Trim(.Text) = Trim(cmbName2.Text) Or Trim(.Text) = Trim(cmbName3.Text)) And Trim(.Text) <> "" Then
						same = True
					End If
				End With

				With cmbField3
					If (Trim(.Text) = Trim(cmbName2.Text) Or Trim(.Text) = Trim(cmbName3.Text)) And Trim(.Text) <> "" Then
						same = True
					End If
				End With

				With cmbName2
					If Trim(.Text) = Trim(cmbName3.Text) And Trim(.Text) <> "" Then
						same = True
					End If
				End With

				If same Then
					msg = "Two fields cannot hold the same information."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("FNameColumn", cmbField1.Text) Then
					msg = "The field selected for First Name is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("LNameColumn", cmbField2.Text) Then
					msg = "The field selected for Last Name is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("Name1Column", cmbField3.Text) Then
					msg = "The field selected for Name Field 1 is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("Name2Column", cmbName2.Text) Then
					msg = "The field selected for Name Field 2 is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				If IsAlreadyUsed("Name3Column", cmbName3.Text) Then
					msg = "The field selected for Name Field 3 is already being used."
					MsgBox(Lt(msg), MsgBoxStyle.Information, Lt("Job Wizard"))
					Return False
				End If

				With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
					.fNameColumn = cmbField1.Text
					.lNameColumn = cmbField2.Text
					.name1Column = cmbField3.Text
					.name2Column = cmbName2.Text
					.name3Column = cmbName3.Text

					' At most one mapped flag is set, taken in the order first name, Name, Name 2,
					' Name 3. Last name is not tested because it is always mapped together with
					' first name. Flags are never set back to False here. Example: first name
					' blank, Name and Name 2 set gives only name1FieldMapped.
					If .fNameColumn <> "" Then
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).nameFieldMapped = True
					ElseIf .name1Column <> "" Then
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).name1FieldMapped = True
					ElseIf .name2Column <> "" Then
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).name2FieldMapped = True
					ElseIf .name3Column <> "" Then
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).name3FieldMapped = True
					End If
				End With

		End Select

		Return True
	End Function

	''' <summary>
	''' Closes any open shared connection, then chooses the source type and header option from
	''' globalFilter, where 1 means choose by extension, and stores that type on the file record.
	''' Text sources get a schema built first, and the source is then opened read-only as a new
	''' DBOLE in dbJobWiz. On a failure the engine-driver prompt may be offered, and the method
	''' returns False.
	''' </summary>
	Private Function OpenFile(ByRef filename As String) As Boolean
		Dim strConstring As String = ""

		Try
			' Only one connection is held in dbJobWiz, so the previous one is closed before a new
			' one is opened.
			If jobWizUS.modJWiz_GlobalsUS.dbJobWiz IsNot Nothing Then
				jobWizUS.modJWiz_GlobalsUS.dbJobWiz.Close()
				jobWizUS.modJWiz_GlobalsUS.dbJobWiz = Nothing
			End If

			' Access, Excel and Paradox open the file itself; dBase and text sources replace this
			' with a folder below.
			Dim directoryName As String = filename

			Select Case jobWizUS.modJWiz_GlobalsUS.globalFilter
				Case 1
					' GetExtension gives ".xlsx", which trims to "xlsx". An extension not listed
					' leaves inputFileType as it was before and strConstring empty.
					Select Case LCase(Path.GetExtension(filename).TrimStart("."c))
						Case "xls"
							If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True Then
								strConstring = "Excel 5.0;HDR=yes;IMEX=1;"
							Else
								strConstring = "Excel 5.0;HDR=no;IMEX=1;"
							End If
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "XLS"
						Case "xlsx"
							If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True Then
								strConstring = "Excel 12.0;HDR=yes;IMEX=1;"
							Else
								strConstring = "Excel 12.0;HDR=no;IMEX=1;"
							End If
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "XLSX"
						Case "mdb"
							strConstring = String.Empty
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "MDB"
						Case "dbf"
							' DoDbaseCheck can redirect to a temporary copy, and it sets
							' tableName.
							directoryName = DoDbaseCheck(filename)
							strConstring = "Dbase 5.0;"
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "DBF"
						Case "txt", "csv", "asc", "tab"
							' A text file is opened through its folder, passed through AddDirSep,
							' with the file name and extension as the table. Example:
							' "C:\Data\list.csv" gives the table "list.csv".
							directoryName = AddDirSep(StripFileName(filename))

							tableName = StripPathName(filename)
							If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True Then
								strConstring = "Text;HDR=yes;"
							Else
								strConstring = "Text;HDR=no;"
							End If
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "TXT"
						Case "db"
							strConstring = "Paradox 5.X;"
							jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "DB"
					End Select
				' The numeric codes fix the source type without looking at the extension.
				Case 2, 3, 4, 5, 6, 7, 8
					directoryName = DoDbaseCheck(filename)
					strConstring = "Dbase 5.0;"
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "DBF"
				Case 9, 10, 11
					strConstring = "Paradox 5.X;"
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "DB"
				Case 12
					strConstring = String.Empty
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "MDB"
				Case 13, 14, 15
					If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True Then
						strConstring = "Excel 5.0;HDR=yes;IMEX=1;"
					Else
						strConstring = "Excel 5.0;HDR=no;IMEX=1;"
					End If
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "XLS"
				Case 16
					If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True Then
						strConstring = "Excel 12.0;HDR=yes;IMEX=1;"
					Else
						strConstring = "Excel 12.0;HDR=no;IMEX=1;"
					End If
					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "XLSX"
				Case 17, 18, 19, 20, 21
					directoryName = AddDirSep(StripFileName(filename))

					tableName = StripPathName(filename)
					If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).isHeaderRow = True Then
						strConstring = "Text;HDR=yes;"
					Else
						strConstring = "Text;HDR=no;"
					End If

					jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "TXT"
			End Select

			' The text driver reads column layout from a schema, so it is written before opening.
			' Tab-delimited files use the tab schema and other non-fixed-length files use the
			' specified delimiter; fixed-length files get neither here.
			If jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType = "TXT" Then
				'Pivot Schema
				With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
					If .tabDelimited = True Then
						Dim RsTempName As String = StripPathName(.InputFile)
						Dim strTempCleaned As String = StripFileName(.InputFile)
						jobWizUS.modSchema.CreateTabSchema(RsTempName, strTempCleaned, .isHeaderRow, .allFieldsAsText, .characterSet, .textDelimiter)
					ElseIf .isFixedLength = False Then
						Dim FilePath As String = StripPathName(.InputFile)
						Dim FolderName As String = StripFileName(.InputFile)
						jobWizUS.modSchema.CreateSpecifySchema(FilePath, FolderName, .isHeaderRow, .specifyDelimiter, .allFieldsAsText, .characterSet, .textDelimiter)
					End If
				End With
			End If

			' UCase lets a lower-case stored type still match. An unmatched type leaves dbJobWiz
			' as Nothing and still returns True, so LoadFile's first query then fails inside its
			' own Catch.
			Select Case UCase(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1).inputFileType)
				Case "DBF"
					' Only the header choice from strConstring reaches the connection, as a
					' Boolean.
					jobWizUS.modJWiz_GlobalsUS.dbJobWiz = New DBOLE(directoryName, DBOLE.DatabaseTypeEnum.DBase5, DBOLE.OpenModeEnum.READ, strConstring.Contains("HDR=yes;"), "")
				Case "DB"
					jobWizUS.modJWiz_GlobalsUS.dbJobWiz = New DBOLE(directoryName, DBOLE.DatabaseTypeEnum.Paradox, DBOLE.OpenModeEnum.READ, strConstring.Contains("HDR=yes;"), "")
				Case "MDB"
					jobWizUS.modJWiz_GlobalsUS.dbJobWiz = New DBOLE(directoryName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, strConstring.Contains("HDR=yes;"), "")
				Case "XLS"
					jobWizUS.modJWiz_GlobalsUS.dbJobWiz = New DBOLE(directoryName, DBOLE.DatabaseTypeEnum.ExcelOld, DBOLE.OpenModeEnum.READ, strConstring.Contains("HDR=yes;"), "")
				Case "XLSX"
					jobWizUS.modJWiz_GlobalsUS.dbJobWiz = New DBOLE(directoryName, DBOLE.DatabaseTypeEnum.ExcelXLSX, DBOLE.OpenModeEnum.READ, strConstring.Contains("HDR=yes;"), "")
				Case "TXT"
					jobWizUS.modJWiz_GlobalsUS.dbJobWiz = New DBOLE(directoryName, DBOLE.DatabaseTypeEnum.TextDelimited, DBOLE.OpenModeEnum.READ, strConstring.Contains("HDR=yes;"), "")
			End Select
			Return True

		Catch ex As Exception
			' VB error 429 means an ActiveX component could not create an object; here it prompts
			' the user about missing database engine drivers. An installer next to the program is
			' run in passive mode and awaited; without one, a web search can be opened.
			If Err.Number = 429 Then
				Dim result As DialogResult = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("iAddress couldn't find the Microsoft Office ACE drivers. Would you like to run the installer?"), "Office ACE Drivers Missing", False)
				If result = DialogResult.Yes Then
					Dim oldPath As String = AddDirSep(GetIAddressPath())
					If Dir(oldPath & Le("AccessDatabaseEngine.exe")) = vbNullString Then
						If DialogResult.Yes = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Unable to find the Access Database Engine installer. Would you like to be directed to the installer?"), "Unable to Find ACE Installer", False) Then
							LaunchBrowser("https://www.google.ca/search?q=access+database+engine&oq=access+database+engine&aqs=chrome.0.69i57j0l3j69i62l2.3923j0&sourceid=chrome&ie=UTF-8#bav=on.2,or.r_cp.r_qf.&fp=c79ffe694d8ab3c6&q=access+database+engine+site:microsoft.com")
						End If
					Else
						ShellAndWaitAdmin(GetIAddressPath(), Le("AccessDatabaseEngine.exe"), "/passive", Me.Handle.ToInt32())
						Application.DoEvents()
						MsgBox(Lt("Microsoft Office ACE drivers should now be installed."), MsgBoxStyle.OkOnly, "iAddress™")
					End If
				End If
			Else
				GenericException(ex, Le("IADD:2028"), Lt("Failed to open file"))
			End If

			' Returns False even after an installer ran, so opening has to be tried again.
			Return False
		End Try
	End Function

	''' <summary>
	''' Returns the folder to open as a dBase database and sets tableName to the file name without
	''' extension. A name longer than 8 characters whose signature is "Dbase III;" is copied to the
	''' work folder under a new name. The table name and folder then point at that copy.
	''' </summary>
	Private Function DoDbaseCheck(ByVal filename As String) As String
		Dim directoryName As String
		Dim tempFileName As String
		Dim tempFileSignature As String

		directoryName = StripFileName(filename)
		tableName = StripPathAndExtension(filename)

		If tableName.Length > 8 Then
			tempFileSignature = getFileSignature(filename)
			If tempFileSignature = "Dbase III;" Then
				tempFileName = CopyToTempFile(filename, GetWorkPath(String.Empty), "DBFFIX", ".DBF", False)
				Dim tempName As String = StripPathName(tempFileName)
				tableName = StripPathAndExtension(tempName)
				directoryName = GetWorkPath(String.Empty)
			End If
		End If
		Return directoryName
	End Function

	Function StripFileName(ByRef rsFilename As String) As String
		'Strip a full filename, returning only the folder part
		'without the trailing separator, for example StripFileName("C:\DBA\MY.DBF")
		'returns the string "C:\DBA"
		Dim i As Integer

		' If no backslash is found the loop ends with i = 0 and Mid raises an error on length -1.
		' Resume Next skips the assignment, so the result is Nothing.
		On Error Resume Next
		'Identify the start position of the file+ext name
		For i = Len(rsFilename) To 1 Step -1
			If Mid(rsFilename, i, 1) = "\" Then
				Exit For
			End If
		Next i

		StripFileName = Mid(rsFilename, 1, i - 1)
	End Function

	Function StripPathName(ByRef rsFilename As String) As String
		'Strip a full filename, returning only the name + extension
		'of the file, For example StripPathName("C:\DBA\MY.DBF")
		'returns the string "MY.DBF"
		'Note: returns the original string if a file name & extension
		'   part cannot be identified.
		Dim i As Integer

		' With no backslash, i ends at 0 and Mid from 1 returns the whole string; forward slashes
		' are not treated as separators.
		On Error Resume Next
		'Identify the start position of the file+ext name
		For i = Len(rsFilename) To 1 Step -1
			If Mid(rsFilename, i, 1) = "\" Then
				Exit For
			End If
		Next i

		StripPathName = Mid(rsFilename, i + 1)
	End Function

	''' <summary>
	''' Rebuilds the path with the platform separator and drops only the extension; "C:\DBA\MY.DBF"
	''' gives "C:\DBA\MY".
	''' </summary>
	Function StripExtension(ByRef rsFilename As String) As String
		Return Path.GetDirectoryName(rsFilename) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(rsFilename)
	End Function

	''' <summary>
	''' Returns the one-based position of the last match, or 0 when there is none, since LastIndexOf
	''' gives -1. Example: "a\b\c" with "\" returns 4.
	''' </summary>
	Function FindLast(ByRef inValue As String, ByRef match As String) As Integer
		Return inValue.LastIndexOf(match) + 1
	End Function

	''' <summary>
	''' Adds each loaded column that is not mapped to an address, city/state/ZIP, country or name
	''' column to the job's nonMappedFields, skipping names already listed. Columns mapped to
	''' urbanization, firm or postal roles are not in this test, so they are added too.
	''' </summary>
	Private Sub GetNonMappedFields()
		Dim same As Boolean = False

		For Each itm As String In jobWizUS.modJWiz_GlobalsUS.currentFieldList

			' Scans the existing list for this column name and stops at the first blank entry, so
			' names after a blank are not compared.
			For i As Integer = 0 To jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).nonMappedFields.Count - 1
				If itm = jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).nonMappedFields(i) Then
					same = True
					Exit For
				ElseIf String.IsNullOrWhiteSpace(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).nonMappedFields(i)) Then
					Exit For
				End If
			Next

			With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
				If itm <> .add1Column AndAlso
					itm <> .add2Column AndAlso
					itm <> .cityColumn AndAlso
					itm <> .cityStateColumn AndAlso
					itm <> .cityStateZipColumn AndAlso
					itm <> .countryColumn AndAlso
					itm <> .fNameColumn AndAlso
					itm <> .lNameColumn AndAlso
					itm <> .name1Column AndAlso
					itm <> .name2Column AndAlso
					itm <> .name3Column AndAlso
					itm <> .stateColumn AndAlso
					itm <> .zipCodeColumn Then

					If Not same Then
						jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).nonMappedFields.Add(itm)
					End If
				End If
			End With

			' Reset for each column, so an earlier match does not stop later columns from being
			' added.
			same = False
		Next
	End Sub

	''' <summary>
	''' Reports whether a column is already stored under any role other than varName. A blank value
	''' is never in use, and trimmed values are compared role by role until the first match.
	''' Example: varName "CityColumn" with "CITY" ignores cityColumn but returns True when
	''' stateColumn is "CITY". Role names must match the literals exactly, including case.
	''' </summary>
	Private Function IsAlreadyUsed(ByRef varName As String, ByRef varValue As String) As Boolean
		If String.IsNullOrWhiteSpace(varValue) Then Return False

		With jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).jfi(jobWizUS.typeAutomate.JobFlow(jobWizUS.modJWiz_GlobalsUS.JobNumber).numFiles - 1)
			If Trim(varName) <> Trim("Add1Column") And (Trim(varValue) = Trim(.add1Column)) Then
				Return True
			ElseIf Trim(varName) <> Trim("Add2Column") And (Trim(varValue) = Trim(.add2Column)) Then
				Return True
			ElseIf Trim(varName) <> Trim("CityColumn") And (Trim(varValue) = Trim(.cityColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("StateColumn") And (Trim(varValue) = Trim(.stateColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("CityStateColumn") And (Trim(varValue) = Trim(.cityStateColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("CityStateZipColumn") And (Trim(varValue) = Trim(.cityStateZipColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("CityStateZipFormat") And (Trim(varValue) = Trim(.cityStateZipFormat)) Then
				Return True
			ElseIf Trim(varName) <> Trim("ZipCodeColumn") And (Trim(varValue) = Trim(.zipCodeColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("FNameColumn") And (Trim(varValue) = Trim(.fNameColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("LNameColumn") And (Trim(varValue) = Trim(.lNameColumn)) Then
				Return True
			ElseIf Trim(varName) <> Trim("Name1Column") And (Trim(varValue) = Trim(.name1Column)) Then
				Return True
			ElseIf Trim(varName) <> Trim("Name2Column") And (Trim(varValue) = Trim(.name2Column)) Then
				Return True
			ElseIf Trim(varName) <> Trim("Name3Column") And (Trim(varValue) = Trim(.name3Column)) Then
				Return True
			ElseIf Trim(varName) <> Trim("US_FirmName") And (Trim(varValue) = Trim(.US_FirmName)) Then
				Return True
			ElseIf Trim(varName) <> Trim("US_Urbanization") And (Trim(varValue) = Trim(.US_Urbanization)) Then
				Return True
			ElseIf Trim(varName) <> Trim("US_ZipPlus4") And (Trim(varValue) = Trim(.US_ZipPlus4)) Then
				Return True
			ElseIf Trim(varName) <> Trim("US_DeliveryPoint") And (Trim(varValue) = Trim(.US_DeliveryPoint)) Then
				Return True
			ElseIf Trim(varName) <> Trim("US_CarrierRoute") And (Trim(varValue) = Trim(.US_CarrierRoute)) Then
				Return True
			ElseIf Trim(varName) <> Trim("US_FirmCount") And (Trim(varValue) = Trim(.US_FirmCount)) Then
				Return True
			End If
		End With

		Return False
	End Function
End Class
