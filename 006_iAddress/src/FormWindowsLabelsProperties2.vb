' Edits the label layout held in the shared formInfo record for the parent label form, and saves
' or deletes custom templates in an Access table named custom through DBOLE. LoadPrinter shows the
' dialog modally over the parent and returns the printer settings, or Nothing after Exit. On load
' the dialog keeps the current formInfo in tempFormInfo, reads the template name out of the
' parent's combo text, copies formInfo into the text boxes, and unlocks editing only when the
' parent has the custom form selected. Each field's Leave handler checks the box and copies all
' boxes back into formInfo. Save writes the row column by column, reloads the parent list and
' closes the dialog, while Exit and OK can put tempFormInfo back.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Data.OleDb
Friend Class FormWindowsLabelsProperties2
	Inherits System.Windows.Forms.Form
	Public printRange As Short
	''' <summary>
	''' The formInfo value taken at load. Exit and OK assign it back to formInfo when a named custom
	''' template is open.
	''' </summary>
	Dim tempFormInfo As WindowsLabelInformation
	''' <summary>
	''' Set by key presses, unit switches and the label change subs, and cleared at the end of Load.
	''' When it is set, Exit asks before discarding and OK offers to save.
	''' </summary>
	Dim InfoChanged As Boolean
	''' <summary>
	''' Sheet height and width carried between formInfo and the dialog by CopyVariables, and
	''' rescaled with the text boxes by ConvertUnits.
	''' </summary>
	Public sheetHeight As Double
	Public sheetWidth As Double
	''' <summary>
	''' True only from the end of Load until FormClosed. ConvertUnits does nothing while it is
	''' False, so checking an option button during Load does not rescale the boxes just filled from
	''' formInfo.
	''' </summary>
	Dim formLoaded As Boolean
	''' <summary>
	''' Supplied by LoadPrinter, changed in place by the print dialog, and returned to the caller
	''' unless the dialog was cancelled.
	''' </summary>
	Dim printerSettings As PrinterSettings
	''' <summary>
	''' Cleared by LoadPrinter and set only by Exit.
	''' </summary>
	Dim cancelled As Boolean
	Private winPrint As FormWindowsLabels2
	''' <summary>
	''' Compared with the parent's form combo text to decide whether fields are editable and whether
	''' edits go back to formInfo.
	''' </summary>
	Const CUSTOM_FORM As String = "Custom Form"
	Const COPY_TO As String = "TO"
	Const COPY_FROM As String = "FROM"

	''' <summary>
	''' The parent is stored before InitializeComponent. LoadPrinter replaces it only if it is still
	''' Nothing.
	''' </summary>
	Public Sub New(ByRef _winPrint As FormWindowsLabels2)
		winPrint = _winPrint
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call
	End Sub
	''' <summary>
	''' ShowDialog blocks until Exit or OK hides the form, or a save or delete closes it. Only the
	''' Exit path sets cancelled, so every other path returns the same PrinterSettings object,
	''' including any changes made in the print dialog.
	''' </summary>
	Public Function LoadPrinter(ByRef _winPrint As FormWindowsLabels2, _printerSettings As PrinterSettings) As PrinterSettings
		cancelled = False
		printerSettings = _printerSettings
		If winPrint Is Nothing Then
			winPrint = _winPrint
		End If
		ShowDialog(winPrint)
		If cancelled Then
			Return Nothing
		Else
			Return printerSettings
		End If

	End Function
	''' <summary>
	''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
	''' O'Neil becomes O''Neil.
	''' </summary>
	Private Function SqlText(ByVal value As String) As String
		Return Replace(value, "'", "''")
	End Function
	''' <summary>
	''' Deletes every row with the typed name, then looks in the parent's template list for an entry
	''' in the "id (name)" form whose match comes straight after an opening parenthesis.
	''' </summary>
	Private Sub CmdDeleteTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteTemplate.Click
		Dim i As Integer
		Using ad As New DBOLE(GetUserLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DATABASE_PASSWORD")
			ad.Execute("Delete  * from Custom where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'")
		End Using
		With winPrint.cmbTemplates
			For i = 0 To .Items.Count - 1
				If InStr(winPrint.cmbTemplates.Items(i).ToString, txtTemplateName.Text, CompareMethod.Text) Then
					' InStr gives the 1-based start of the name, and Mid reads the character just
					' before it. For the entry "7 (Shelf)" and the name Shelf, InStr returns 4 and
					' Mid at 3 reads "(", so the entry matches.
					If Mid(winPrint.cmbTemplates.Items(i).ToString, InStr(winPrint.cmbTemplates.Items(i).ToString, txtTemplateName.Text, CompareMethod.Text) - 1, 1) = "(" Then
						' After the first match the whole list is cleared and reset by the parent.
						' Exit For stops the loop before it reads past the shortened list.
						.Items.RemoveAt(i)
						txtTemplateName.Text = ""
						winPrint.cmbTemplates.Items.Clear()
						winPrint.SetCustomLabelsDefault()
						Exit For
					End If
				End If
			Next
		End With
		' Resets the boxes to one label and zero offsets and unlocks them. The parent list is then
		' reloaded from the database without the deleted template.
		SetDefaults()
		winPrint.Load_AveryDataBase()
		Me.Close()

	End Sub
	''' <summary>
	''' Prompts only if something changed. For a named custom template, the option button decides
	''' the parent's measurement system and the load-time formInfo is put back before the preview
	''' redraws. Setting cancelled makes LoadPrinter return Nothing.
	''' </summary>
	Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		If InfoChanged Then
			If MsgBox(Lt("Discard Changes?"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Lt("Windows Print")) = MsgBoxResult.No Then Exit Sub
		End If
		If winPrint.cmbLabelForms.Text = CUSTOM_FORM And txtTemplateName.Text <> "" Then
			If optImperial.Checked Then
				winPrint.measurementSystem = "Imperial"
			Else
				winPrint.measurementSystem = "Metric"
			End If
			formInfo = tempFormInfo
			winPrint.DisplayLabel()
		End If
		cancelled = True
		Me.Hide()
	End Sub

	''' <summary>
	''' If the user agrees to save, the save handler runs and this handler returns. Save closes the
	''' form on success and leaves it open on failure. Otherwise a named custom template reverts to
	''' the load-time formInfo as in Exit, but cancelled stays False, so LoadPrinter returns the
	''' printer settings.
	''' </summary>
	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If InfoChanged Then
			If MsgBox(Lt("Save changes?"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, Lt("Windows Print")) = MsgBoxResult.Yes Then
				Call CmdSaveTemplate_Click(cmdSaveTemplate, eventArgs)
				Return
			End If

		End If
		If winPrint.cmbLabelForms.Text = CUSTOM_FORM And txtTemplateName.Text <> "" Then
			If optImperial.Checked Then
				winPrint.measurementSystem = "Imperial"
			Else
				winPrint.measurementSystem = "Metric"
			End If
			formInfo = tempFormInfo
			winPrint.DisplayLabel()
		End If
		Me.Hide()
	End Sub

	''' <summary>
	''' Load and Delete find the name by its parentheses, so names containing either bracket are
	''' refused before anything is written.
	''' </summary>
	Private Sub CmdSaveTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTemplate.Click
		Dim newid As Integer
		Dim convertfactor As Single

		If Trim(txtTemplateName.Text) = "" Then
			MsgBox(Lt("The form name can not be blank"), MsgBoxStyle.Exclamation, "iAddress™")
			txtTemplateName.Focus()
			Exit Sub
		End If

		If InStr(txtTemplateName.Text, ")", CompareMethod.Text) Then
			MsgBox(Lt("Brackets are not allowed in the form name"), MsgBoxStyle.Exclamation, "iAddress™")
			txtTemplateName.Focus()
			Exit Sub
		End If
		If InStr(txtTemplateName.Text, "(", CompareMethod.Text) Then
			MsgBox(Lt("Brackets are not allowed in the form name"), MsgBoxStyle.Exclamation, "iAddress™")
			txtTemplateName.Focus()
			Exit Sub
		End If
		Dim sql As String = ""
		Try
			Using ad As New DBOLE(GetUserLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "DATABASE_PASSWORD")

				sql = "Select count(*) as cc from custom where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
				Dim dt As DataTable = ad.GetDataTable(sql)
				Dim cc As Integer = 0
				If dt.Rows.Count > 0 Then
					cc = Convert.ToInt32(dt.Rows(0)("CC").ToString())
				End If
				' With Option Strict Off, any non-zero count counts as true, so one or more
				' existing rows with this name start the overwrite prompt.
				If cc Then

					If vbNo = MsgBox(Lt("This Template Name is already in the database.") & Environment.NewLine & Lt("Would you like to overide this template?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") Then
						txtTemplateName.Focus()
						Exit Sub
					Else
						' Overwriting deletes every row with this name, so after the insert below
						' exactly one row carries it.
						sql = "Delete  * from custom where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
						ad.Execute(sql)
					End If
				End If

				' The row is inserted with only its name. Each UPDATE below finds it by that name,
				' so the order insert, then update, must hold.
				ad.Execute("Insert into custom (ProductDesc) values('" & SqlText(txtTemplateName.Text) & "')")

				' The box values are stored as quoted text, exactly as typed, with quotes doubled.
				sql = "UPDATE custom SET Columns = '" & SqlText(txtLabelAcross.Text) & "' ," &
					"[Rows] = '" & SqlText(txtLabelDown.Text) & "' ," &
					"Product_Height = '" & SqlText(txtLabelHeight.Text) & "' ," &
					"Product_Width = '" & SqlText(txtLabelWidth.Text) & "' ," &
					"Margin_Top_Bottom = '" & SqlText(txtLabelStartTop.Text) & "' " &
					"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
				ad.Execute(sql)

				sql = "UPDATE custom SET Margin_Left_Right = '" & SqlText(txtLabelStartLeft.Text) & "' ," &
					"Space_Between_Hor = '" & SqlText(txtSpcHorizontal.Text) & "' ," &
					"Space_Between_Vert = '" & SqlText(txtSpcVertical.Text) & "' ," &
					"PrintOrient = '" & SqlText(lblOrientation.Text) & "' " &
					"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
				ad.Execute(sql)

				' PaperSize reports hundredths of an inch, so the factor 0.01 gives inches and
				' 0.254 gives millimetres. Letter paper at 850 by 1100 becomes 8.5 by 11 in, or
				' 215.9 by 279.4 mm.
				If optImperial.Checked Then
					sql = "UPDATE custom SET units ='IMPERIAL' " &
						"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
					ad.Execute(sql)
					convertfactor = 0.01
				Else
					sql = "UPDATE custom SET units ='METRIC' " &
						"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
					ad.Execute(sql)
					convertfactor = 0.254
				End If

				sql = "UPDATE custom SET paperSize =" & CInt(FindVB6PaperSize(printerSettings.DefaultPageSettings.PaperSize.PaperName)) & " " &
							"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
				ad.Execute(sql)
				' Besides writing the database, formInfo takes the label size from the boxes and
				' the sheet size from the printer, in the chosen units.
				With formInfo
					.labelwidth = CDbl(txtLabelWidth.Text)
					.labelheight = CDbl(txtLabelHeight.Text)
					formInfo.sheetHeight = printerSettings.DefaultPageSettings.PaperSize.Height * convertfactor
					sql = "UPDATE custom SET sheet_Height =" & DecToSql(formInfo.sheetHeight) & " " &
								"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
					ad.Execute(sql)
					formInfo.sheetWidth = printerSettings.DefaultPageSettings.PaperSize.Width * convertfactor
					sql = "UPDATE custom SET sheet_Width =" & DecToSql(formInfo.sheetWidth) & " " &
								"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
					ad.Execute(sql)
				End With

				' The new ID is one more than the table's largest ID, or 1 when that maximum is
				' blank. If the largest ID is 41, the template gets 42. newid stays 0 if the query
				' returns no row.
				dt = ad.GetDataTable("SELECT Max(Custom.ID) AS MaxOfID FROM Custom")
				If dt.Rows.Count > 0 Then
					newid = 1
					If Not String.IsNullOrWhiteSpace(dt.Rows(0)("MaxOfID").ToString()) Then
						newid = Convert.ToInt32(dt.Rows(0)("MaxOfID").ToString())
						newid += 1
					End If
					sql = "UPDATE custom SET ID = " & newid & " " &
								"Where ProductDesc = '" & SqlText(txtTemplateName.Text) & "'"
					ad.Execute(sql)
				End If
			End Using
			MsgBox(Lt("Form Saved"), vbOKOnly, "iAddress™")
		Catch ex As Exception
			' Failures are logged and reported, and the dialog stays open.
			LogIt("Exception:" + ex.Message, 1, False)
			MsgBox(Lt("The form could not be saved"), MsgBoxStyle.Exclamation, "iAddress™")
			Exit Sub
		End Try
		' The parent list is reloaded, then the new entry is selected by the same "id (name)" text
		' the list uses, for example "42 (Shelf)".
		winPrint.Load_AveryDataBase()
		winPrint.cmbTemplates.Text = newid & " (" & txtTemplateName.Text & ")"
		winPrint.DisplayLabel()
		Me.Close()
	End Sub

	''' <summary>
	''' Until formLoaded is set at the end, option button events only relabel the units. InfoChanged
	''' is cleared last because those events can set it.
	''' </summary>
	Private Sub FormWindowsLabelsProperties2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim sheetName As String
		Dim parenPos As Integer

		Call UpdateCaptions(Me)
		tempFormInfo = formInfo

		' Takes the text between the parentheses of the selected entry. For "42 (Shelf)", "(" is
		' at 4, so Right keeps 6 characters, "Shelf)". Then ")" is at 6, so Left keeps 5
		' characters, "Shelf".
		If Trim(winPrint.cmbTemplates.Text) <> "" Then
			sheetName = winPrint.cmbTemplates.Text
			parenPos = InStr(sheetName, "(")
			sheetName = VB.Right(sheetName, Len(sheetName) - parenPos)
			parenPos = InStr(sheetName, ")")
			sheetName = VB.Left(sheetName, parenPos - 1)
			txtTemplateName.Text = Trim(sheetName)
		End If


		' Fills the boxes from formInfo before the unit option is set, so a metric switch during
		' load works on the loaded values.
		Call CopyChanges(COPY_TO)

		If winPrint.measurementSystem = "Imperial" Then
			optImperial.Checked = True
		Else
			optMetric.Checked = True
		End If
		' Every field starts read-only. Only the custom form unlocks them and shows Save, Delete
		' and the unit frame.
		Call LockVariables(True)


		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			cmdSaveTemplate.Visible = True
			cmdDeleteTemplate.Visible = True
			Call LockVariables(False)
			frameUS_CAN.Visible = True
		End If

		Call SetPrinterInfo()
		InfoChanged = False
		formLoaded = True
	End Sub


	''' <summary>
	''' Each length box and both sheet sizes are scaled by 25.4 toward the unit now checked and
	''' rounded to two places. 1.25 in becomes 31.75 mm, and 31.75 mm converts back to 1.25. Val
	''' reads the leading number, so non-numeric text becomes 0. The label counts across and down
	''' are not scaled.
	''' </summary>
	Private Sub ConvertUnits()

		If formLoaded = False Then Exit Sub

		If optImperial.Checked = False Then
			txtLabelStartTop.Text = Math.Round(Val(txtLabelStartTop.Text) * 25.4, 2)
			txtLabelStartLeft.Text = Math.Round(Val(txtLabelStartLeft.Text) * 25.4, 2)
			txtLabelWidth.Text = Math.Round(Val(txtLabelWidth.Text) * 25.4, 2)
			txtLabelHeight.Text = Math.Round(Val(txtLabelHeight.Text) * 25.4, 2)
			txtSpcHorizontal.Text = Math.Round(Val(txtSpcHorizontal.Text) * 25.4, 2)
			txtSpcVertical.Text = Math.Round(Val(txtSpcVertical.Text) * 25.4, 2)
			sheetHeight = Math.Round(sheetHeight * 25.4, 2)
			sheetWidth = Math.Round(sheetWidth * 25.4, 2)
		Else
			txtLabelStartTop.Text = Math.Round(Val(txtLabelStartTop.Text) / 25.4, 2)
			txtLabelStartLeft.Text = Math.Round(Val(txtLabelStartLeft.Text) / 25.4, 2)
			txtLabelWidth.Text = Math.Round(Val(txtLabelWidth.Text) / 25.4, 2)
			txtLabelHeight.Text = Math.Round(Val(txtLabelHeight.Text) / 25.4, 2)
			txtSpcHorizontal.Text = Math.Round(Val(txtSpcHorizontal.Text) / 25.4, 2)
			txtSpcVertical.Text = Math.Round(Val(txtSpcVertical.Text) / 25.4, 2)
			sheetHeight = Math.Round(sheetHeight / 25.4, 2)
			sheetWidth = Math.Round(sheetWidth / 25.4, 2)
		End If

	End Sub

	''' <summary>
	''' Switches all nine editable boxes, including the template name, between read-only and
	''' editable. The Exit button reads Exit when locked and Cancel when editable.
	''' </summary>
	Private Sub LockVariables(ByRef doLock As Boolean)

		txtLabelAcross.ReadOnly = doLock
		txtLabelDown.ReadOnly = doLock
		txtLabelHeight.ReadOnly = doLock
		txtLabelStartLeft.ReadOnly = doLock
		txtLabelStartTop.ReadOnly = doLock
		txtLabelWidth.ReadOnly = doLock
		txtSpcHorizontal.ReadOnly = doLock
		txtSpcVertical.ReadOnly = doLock
		txtTemplateName.ReadOnly = doLock

		If doLock Then
			cmdExit.Text = Lt("Exit")
		Else
			cmdExit.Text = Lt("Cancel")
		End If

	End Sub

	''' <summary>
	''' Puts the name box, buttons and unit frame back to their locked state and clears formLoaded,
	''' so ConvertUnits stays inactive until the next load finishes.
	''' </summary>
	Private Sub FormWindowsLabelsProperties2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		txtTemplateName.ReadOnly = True
		cmdDeleteTemplate.Visible = False
		cmdSaveTemplate.Visible = False
		frameUS_CAN.Visible = False
		formLoaded = False
	End Sub

	''' <summary>
	''' Marks the dialog as edited so Exit and OK will prompt.
	''' </summary>
	Private Sub LblOrientation_Change()
		InfoChanged = True
	End Sub

	Private Sub LblPaperBn_Change()
		InfoChanged = True
	End Sub

	Private Sub LblPaperSize_Change()
		InfoChanged = True
	End Sub

	Private Sub LblPrinter_Change()
		InfoChanged = True
	End Sub

	''' <summary>
	''' Both branches set the same values. Nothing happens when neither unit option is checked.
	''' </summary>
	Private Sub SetDefaults()

		If optImperial.Checked = True Then
			txtLabelAcross.Text = 1
			txtLabelDown.Text = 1
			txtLabelStartTop.Text = 0
			txtLabelStartLeft.Text = 0
			txtLabelWidth.Text = 1
			txtLabelHeight.Text = 1
			txtSpcHorizontal.Text = 0
			txtSpcVertical.Text = 0
			Call LockVariables(False)
		ElseIf optMetric.Checked = True Then
			txtLabelAcross.Text = 1
			txtLabelDown.Text = 1
			txtLabelStartTop.Text = 0
			txtLabelStartLeft.Text = 0
			txtLabelWidth.Text = 1
			txtLabelHeight.Text = 1
			txtSpcHorizontal.Text = 0
			txtSpcVertical.Text = 0
			Call LockVariables(False)
		End If

	End Sub
	Private Sub SetUnits()

		If optImperial.Checked Then
			lblWidthUnits.Text = "in"
			lblStartTopunits.Text = "in"
			lblStartLeftUnits.Text = "in"
			lblUnitsHorizontally.Text = "in"
			lblUnitsVertical.Text = "in"
			lblLabelHeightUnits.Text = "in"
		ElseIf optMetric.Checked Then
			lblWidthUnits.Text = "mm"
			lblStartTopunits.Text = "mm"
			lblStartLeftUnits.Text = "mm"
			lblUnitsHorizontally.Text = "mm"
			lblUnitsVertical.Text = "mm"
			lblLabelHeightUnits.Text = "mm"
		End If
	End Sub
	''' <summary>
	''' TrapInvalidKey decides the key, and a result of 0 is marked handled so the character is not
	''' typed. InfoChanged is set for every key, including rejected ones. The same pattern repeats
	''' for each numeric box below.
	''' </summary>
	Private Sub TxtLabelAcross_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabelAcross.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtLabelDown_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabelDown.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtLabelHeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabelHeight.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtLabelWidth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabelWidth.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtLabelStartLeft_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabelStartLeft.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtLabelStartTop_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabelStartTop.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtSpcHorizontal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSpcHorizontal.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub TxtSpcVertical_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSpcVertical.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKey(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Only for the custom form. A numeric value copies all boxes into formInfo and redraws the
	''' parent preview. Anything else resets this box to 0 and returns focus to it. The other Leave
	''' handlers follow the same pattern.
	''' </summary>
	Private Sub TxtLabelStartTop_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelStartTop.Leave
		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtLabelStartTop.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.DisplayLabel()
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtLabelStartTop.Text = "0"
				txtLabelStartTop.Focus()
			End If
		End If
	End Sub

	Private Sub TxtLabelStartLeft_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelStartLeft.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtLabelStartLeft.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.DisplayLabel()
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtLabelStartLeft.Text = "0"
				txtLabelStartLeft.Focus()
			End If
		End If

	End Sub

	Private Sub TxtLabelWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelWidth.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtLabelWidth.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.DisplayLabel()
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtLabelWidth.Text = "0"
				txtLabelWidth.Focus()
			End If
		End If

	End Sub

	Private Sub TxtLabelHeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelHeight.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtLabelHeight.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.DisplayLabel()
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtLabelHeight.Text = "0"
				txtLabelHeight.Focus()
			End If
		End If

	End Sub

	Private Sub TxtLabelAcross_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelAcross.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtLabelAcross.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.DisplayLabel()
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtLabelAcross.Text = "0"
				txtLabelAcross.Focus()
			End If
		End If

	End Sub

	Private Sub TxtLabelDown_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelDown.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtLabelDown.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.DisplayLabel()
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtLabelDown.Text = "0"
				txtLabelDown.Focus()
			End If
		End If

	End Sub

	''' <summary>
	''' Vertical spacing is copied into formInfo without redrawing the preview.
	''' </summary>
	Private Sub TxtSpcVertical_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpcVertical.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtSpcVertical.Text) Then
				CopyChanges(COPY_FROM)
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtSpcVertical.Text = "0"
				txtSpcVertical.Focus()
			End If
		End If

	End Sub

	''' <summary>
	''' Horizontal spacing is also set directly on the parent as a Single, and the preview is not
	''' redrawn.
	''' </summary>
	Private Sub TxtSpcHorizontal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpcHorizontal.Leave

		If winPrint.cmbLabelForms.Text = CUSTOM_FORM Then
			If IsNumeric(txtSpcHorizontal.Text) Then
				CopyChanges(COPY_FROM)
				winPrint.SpaceBetweenRowsHorizontal = CSng(txtSpcHorizontal.Text)
			Else
				MsgBox(Lt("The page and label parameters must be numeric"), MsgBoxStyle.Exclamation, "iAddress™")
				txtSpcHorizontal.Text = "0"
				txtSpcHorizontal.Focus()
			End If
		End If

	End Sub
	Private Sub CopyChanges(ByRef direction As String)
		Call CopyVariables(direction)
	End Sub

	''' <summary>
	''' Brackets are filtered here for the template name, while the other boxes use TrapInvalidKey.
	''' </summary>
	Private Sub TxtTemplateName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTemplateName.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		KeyAscii = CheckAsciiForBrackets(KeyAscii)
		InfoChanged = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Returns 0 for "(" or ")" so the caller marks the key handled, and returns any other key
	''' unchanged.
	''' </summary>
	Private Function CheckAsciiForBrackets(ByRef key As Integer) As Integer
		If key <> Asc("(") And key <> Asc(")") Then
			CheckAsciiForBrackets = key
		Else
			CheckAsciiForBrackets = 0
		End If
		Exit Function
	End Function

	''' <summary>
	''' The printer labels are refreshed only when the print dialog returns OK.
	''' </summary>
	Private Sub CmdSelectPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectPrinter.Click
		If ShowPrinterSetup Then
			SetPrinterInfo()
		End If
	End Sub
	''' <summary>
	''' The dialog works on the shared printerSettings object, so its choices persist when the user
	''' clicks OK. Page range, selection and print-to-file options are turned off.
	''' </summary>
	Public Function ShowPrinterSetup() As Boolean
		Dim dlg As New Windows.Forms.PrintDialog()

		dlg.AllowCurrentPage = False
		dlg.AllowPrintToFile = False
		dlg.AllowSelection = False
		dlg.AllowSomePages = False

		dlg.PrinterSettings = printerSettings
		Return (System.Windows.Forms.DialogResult.OK = dlg.ShowDialog(Me))
	End Function
	''' <summary>
	''' The paper size label divides the hundredths-of-an-inch size by 100. A width of 850 shows as
	''' 8.5".
	''' </summary>
	Private Sub SetPrinterInfo()
		windowsPrintOptions.PrinterSettings = printerSettings
		lblPrinter.Text = printerSettings.PrinterName
		lblPaperSize.Text = printerSettings.DefaultPageSettings.PaperSize.PaperName + " (" & printerSettings.DefaultPageSettings.PaperSize.Width / 100 & """ x " & printerSettings.DefaultPageSettings.PaperSize.Height / 100 & """" & ")"
		' IIf returns Object, so ToString turns the chosen caption into text.
		lblOrientation.Text = IIf(printerSettings.DefaultPageSettings.Landscape, Lt("Landscape"), Lt("Portrait")).ToString

		lblPaperBn.Text = printerSettings.DefaultPageSettings.PaperSource.SourceName

	End Sub
	''' <summary>
	''' COPY_TO fills the boxes and sheet fields from formInfo, and COPY_FROM parses the boxes back
	''' into formInfo. Under Option Compare Text, the direction is matched without regard to case.
	''' </summary>
	Public Sub CopyVariables(ByRef toFrom As String)
		Dim direction As String = VB.UCase(toFrom)

		Select Case direction
			Case Le(COPY_TO)
				txtLabelAcross.Text = formInfo.LabelAcross
				txtLabelDown.Text = formInfo.LabelDown
				txtLabelStartTop.Text = formInfo.LabelStartTop
				txtLabelStartLeft.Text = formInfo.LabelStartLeft
				txtLabelWidth.Text = formInfo.labelwidth
				txtLabelHeight.Text = formInfo.labelheight
				txtSpcHorizontal.Text = formInfo.SpaceBetweenRowsHorizontal
				txtSpcVertical.Text = formInfo.SpaceBetweenRowsVertical
				sheetHeight = formInfo.sheetHeight
				sheetWidth = formInfo.sheetWidth

			Case COPY_FROM
				formInfo.LabelAcross = GetAnyShort(txtLabelAcross.Text)
				formInfo.LabelDown = GetAnyShort(txtLabelDown.Text)
				formInfo.LabelStartTop = GetAnyNumber(txtLabelStartTop.Text)
				formInfo.LabelStartLeft = GetAnyNumber(txtLabelStartLeft.Text)
				formInfo.labelwidth = GetAnyDouble(txtLabelWidth.Text)
				formInfo.labelheight = GetAnyDouble(txtLabelHeight.Text)
				formInfo.SpaceBetweenRowsHorizontal = GetAnyNumber(txtSpcHorizontal.Text)
				formInfo.SpaceBetweenRowsVertical = GetAnyNumber(txtSpcVertical.Text)
				formInfo.sheetHeight = sheetHeight
				formInfo.sheetWidth = sheetWidth

		End Select


	End Sub

	''' <summary>
	''' The box values for height and width go into formInfo first. ConvertFormInfo then converts
	''' formInfo from the parent's previous system to millimetres. The parent's system is updated
	''' before ConvertUnits rescales the boxes, which happens only after load.
	''' </summary>
	Private Sub optMetric_CheckedChanged(sender As Object, e As EventArgs) Handles optMetric.CheckedChanged
		If optMetric.Checked Then
			InfoChanged = True
			formInfo.labelheight = Val(txtLabelHeight.Text)
			formInfo.labelwidth = Val(txtLabelWidth.Text)
			ConvertFormInfo(If(winPrint.measurementSystem = "Imperial", VB6ScaleModeConstants.vbInches, VB6ScaleModeConstants.vbMillimeters), VB6ScaleModeConstants.vbMillimeters, formInfo)
			winPrint.measurementSystem = "Metric"
			SetUnits()
			ConvertUnits()

		End If
	End Sub

	''' <summary>
	''' Runs only when the parent is not already imperial, so setting the option during Load, or
	''' checking it again, does not convert twice. The source passed to ConvertFormInfo is always
	''' millimetres here.
	''' </summary>
	Private Sub optImperial_CheckedChanged(sender As Object, e As EventArgs) Handles optImperial.CheckedChanged
		If optImperial.Checked Then
			If winPrint.measurementSystem <> "Imperial" Then
				InfoChanged = True
				formInfo.labelheight = Val(txtLabelHeight.Text)
				formInfo.labelwidth = Val(txtLabelWidth.Text)
				ConvertFormInfo(If(winPrint.measurementSystem = "Imperial", VB6ScaleModeConstants.vbInches, VB6ScaleModeConstants.vbMillimeters), VB6ScaleModeConstants.vbInches, formInfo)
				winPrint.measurementSystem = "Imperial"
				SetUnits()
				ConvertUnits()
			End If

		End If
	End Sub
End Class
