Option Compare Text
Partial Friend Class FormWindowsLabels2
	Inherits System.Windows.Forms.Form
	
	Private Sub TabTextBoxes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabTextBoxes.SelectedIndexChanged
		
		' Skipped during loading, so values filled in then are not written to the current text box
		' and do not cause a redraw.
		If formLoading Then
			Exit Sub
		End If
		
		' This local has the same name as the form's tab control, so the field is reached with Me.
		' and the sender with the bare name.
		Dim tabTextBoxes As System.Windows.Forms.TabControl = eventSender
		'This call needs to be here because it is being called when the tab control is being created c
		currTextBox = Me.tabTextBoxes.SelectedIndex
		
		' Only tabs 0 to 4 carry the shared frame. On tabs 5 to 9 it is just hidden and
		' PreviousTab keeps the last text tab, so the next switch back moves the frame from that
		' page.
		If Me.tabTextBoxes.SelectedIndex = 0 Or Me.tabTextBoxes.SelectedIndex = 1 Or Me.tabTextBoxes.SelectedIndex = 2 Or Me.tabTextBoxes.SelectedIndex = 3 Or Me.tabTextBoxes.SelectedIndex = 4 Then
			
			'UPGRADE_WARNING: Couldn't resolve default property of object FrameTabData.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			FrameTabData.Visible = True
			' FrameTabData is a single frame shared by the first five tab pages. It is taken off
			' the page it currently sits on, put on the newly selected one, and only then is
			' PreviousTab updated. If PreviousTab were updated first, the next switch would remove
			' the frame from the wrong page.
			TextTabPage(PreviousTab).Controls.Remove(FrameTabData)
			TextTabPage(tabTextBoxes.SelectedIndex).Controls.Add(FrameTabData)
			PreviousTab = tabTextBoxes.SelectedIndex
			
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object FrameTabData.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			FrameTabData.Visible = False
			
		End If
		
		' Redraws after every tab switch, including tabs that hide the frame.
		Call DisplayLabel()
	End Sub
	
	''' <summary>
	''' Maps tab indexes 0 to 9 to their pages. Any other index matches no case and returns Nothing.
	''' </summary>
	Private Function TextTabPage(ByVal index As Integer) As System.Windows.Forms.TabPage
		Select Case index
			Case 0
				TextTabPage = _tabTextBoxes_TabPage0
			Case 1
				TextTabPage = _tabTextBoxes_TabPage1
			Case 2
				TextTabPage = _tabTextBoxes_TabPage2
			Case 3
				TextTabPage = _tabTextBoxes_TabPage3
			Case 4
				TextTabPage = _tabTextBoxes_TabPage4
			Case 5
				TextTabPage = _tabTextBoxes_TabPage5
			Case 6
				TextTabPage = _tabTextBoxes_TabPage6
			Case 7
				TextTabPage = _tabTextBoxes_TabPage7
			Case 8
				TextTabPage = _tabTextBoxes_TabPage8
			Case 9
				TextTabPage = _tabTextBoxes_TabPage9
		End Select
	End Function
	
	
	''' <summary>
	''' The position is stored on every keystroke, but the preview is redrawn only on Return or on
	''' leaving the box.
	''' </summary>
	Private Sub TxtBarLeft_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBarLeft.TextChanged
		If formLoading Then
			Exit Sub
		End If
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtBarLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtBarLeft.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtBarLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.X = CDbl(txtBarLeft.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtBarLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.X = CDbl(txtBarLeft.Text)
		Else
			' Empty or non-numeric text stores 0 in both topCorner and topCornerZoom, so the two
			' always hold the same value after an edit.
			currTextBoxStructure.topCorner.X = 0
			currTextBoxStructure.topCornerZoom.X = 0
		End If
		
		currTextBoxStructure = Nothing
		
	End Sub
	
	Private Sub TxtBarLeft_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBarLeft.KeyPress
		' Every key is passed through unchanged. Return also redraws. Only a key code of 0 is
		' marked handled.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtBarLeft_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBarLeft.Leave
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtBarTop_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBarTop.TextChanged
		If formLoading Then
			Exit Sub
		End If
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtBarTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtBarTop.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtBarTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.Y = CDbl(txtBarTop.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtBarTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.Y = CDbl(txtBarTop.Text)
		Else
			currTextBoxStructure.topCorner.Y = 0
			currTextBoxStructure.topCornerZoom.Y = 0
		End If
		
		currTextBoxStructure = Nothing
		
	End Sub
	
	Private Sub TxtBarTop_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBarTop.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtBarTop_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBarTop.Leave
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtGotoRecordNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGotoRecordNumber.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtGotoRecordNumber.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Not IsNumeric(txtGotoRecordNumber.Text) Then
				' A non-numeric entry is reset to 1 and focus goes back to the box, but no record
				' change is made.
				Call MsgBox(Lt("The Record number must be numeric"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
				txtGotoRecordNumber.Focus()
				'UPGRADE_WARNING: Couldn't resolve default property of object txtGotoRecordNumber.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				txtGotoRecordNumber.Text = CStr(1)
				' A rejected entry jumps past TrapInvalidKey, so the Return key is passed on
				' unchanged.
				GoTo EventExitSub
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object txtGotoRecordNumber.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			txtGotoRecordNumber.Text = CStr(Math.Round(CDbl(txtGotoRecordNumber.Text), 0))
			'UPGRADE_WARNING: Couldn't resolve default property of object txtGotoRecordNumber.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If CDbl(txtGotoRecordNumber.Text) > dt.Rows.Count - 1 Then
				Call MsgBox(Lt("The record number entered is larger than the number of records"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
				GoTo EventExitSub
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object txtGotoRecordNumber.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If CDbl(txtGotoRecordNumber.Text) < 0 Then
				Call MsgBox(Lt("The record number must be positive"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
				GoTo EventExitSub
			End If
			'UPGRADE_WARNING: Couldn't resolve default property of object txtGotoRecordNumber.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			CurrentPosition = CInt(txtGotoRecordNumber.Text) + 1
			Call DisplayLabel()
		End If
		' This runs for every key, including an accepted Return. Only the rejected-entry branches
		' skip it.
		KeyAscii = TrapInvalidKey(KeyAscii)
EventExitSub: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtIndicaLeft_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIndicaLeft.TextChanged
		
		If formLoading Then
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object txtIndicaLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtIndicaLeft.Text) > Val(CStr(formInfo.labelwidth)) Then
			MsgBox(Lt("This value is larger than the size of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtIndicaLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtIndicaLeft.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndicaLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.X = CSng(txtIndicaLeft.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndicaLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.X = CSng(txtIndicaLeft.Text)
		Else
			currTextBoxStructure.topCorner.X = 0
			currTextBoxStructure.topCornerZoom.X = 0
		End If
		
		currTextBoxStructure = Nothing
		
	End Sub
	
	Private Sub TxtIndicaLeft_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIndicaLeft.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtIndicaLeft_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIndicaLeft.Leave
		
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtIndiciaHeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIndiciaHeight.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaHeight.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			txtIndiciaWidth.Text = SetIndiciaImageAspect(txtIndiciaHeight.Text, True)
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtIndiciaHeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIndiciaHeight.Leave
		' An empty, zero or non-numeric height is replaced with 0.1 so CDbl below cannot fail. 0.1
		' then falls under the minimum and brings up the message.
		If txtIndiciaHeight.Text = "0" Or txtIndiciaHeight.Text = "" Or Not IsNumeric(txtIndiciaHeight.Text) Then
			txtIndiciaHeight.Text = "0.1"
		End If
		
		Dim indiciaheightMM As Double
		
		'UPGRADE_WARNING: Couldn't resolve default property of object measurementSystem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If measurementSystem = "Imperial" Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaHeight.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			indiciaheightMM = InchesTOmillimeters(CDbl(txtIndiciaHeight.Text))
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaHeight.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			indiciaheightMM = CDbl(txtIndiciaHeight.Text)
		End If
		' The height is rounded to whole millimetres before the inclusive 19 to 39 check.
		' Math.Round rounds halves to even: 18.6 becomes 19 and passes, 18.5 becomes 18 and fails,
		' 39.5 becomes 40 and fails.
		If (Math.Round(indiciaheightMM, 0) < 19 Or Math.Round(indiciaheightMM, 0) > 39) Then
			' The limits are shown in millimetres, or converted to inches when measurementSystem
			' is Imperial.
			MsgBox(Lt("This height does not conform to CanadaPost standards.") & System.Environment.NewLine & Lt("CanadaPost requires a minimum height of") & " " & If("Imperial" <> measurementSystem, Le("19mm"), CStr(MillimetersTOinches(19)) & Lt("in")) & ", " & Lt("and a maximum height of") & " " & If("Imperial" <> measurementSystem, Le("39mm"), CStr(MillimetersTOinches(39)) & "in"), MsgBoxStyle.Information, Le("iAddress"))
			txtIndiciaHeight.SelectionStart = 0
			txtIndiciaHeight.SelectionLength = Len(txtIndiciaHeight.Text)
		Else
			' Only an in-range height replays a Return key press. That recomputes the width from
			' the aspect and redraws. An out-of-range height is left selected with the width
			' unchanged.
			Call TxtIndiciaHeight_KeyPress(txtIndiciaHeight, New System.Windows.Forms.KeyPressEventArgs(Chr(System.Windows.Forms.Keys.Return)))
		End If
	End Sub
	
	Private Sub TxtIndiciaTop_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIndiciaTop.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtIndiciaTop_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIndiciaTop.TextChanged
		If formLoading Then
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtIndiciaTop.Text) > Val(CStr(formInfo.labelheight)) Then
			MsgBox(Lt("The value entered is outside the bounds of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtIndiciaTop.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.Y = CSng(txtIndiciaTop.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.Y = CSng(txtIndiciaTop.Text)
		Else
			currTextBoxStructure.topCorner.Y = 0
			currTextBoxStructure.topCornerZoom.Y = 0
		End If
		
		currTextBoxStructure = Nothing
		
	End Sub
	
	Private Sub TxtIndiciaTop_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIndiciaTop.Leave
		
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtIndiciaWidth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIndiciaWidth.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaWidth.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			txtIndiciaHeight.Text = SetIndiciaImageAspect(txtIndiciaWidth.Text, False)
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtIndiciaWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIndiciaWidth.Leave
		If txtIndiciaWidth.Text = "0" Or txtIndiciaWidth.Text = "" Or Not IsNumeric(txtIndiciaWidth.Text) Then
			txtIndiciaWidth.Text = "0.1"
		End If
		
		Dim indiciawidthMM As Double
		
		'UPGRADE_WARNING: Couldn't resolve default property of object measurementSystem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If "Imperial" = measurementSystem Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaWidth.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			indiciawidthMM = InchesTOmillimeters(CDbl(txtIndiciaWidth.Text))
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object txtIndiciaWidth.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			indiciawidthMM = CDbl(txtIndiciaWidth.Text)
		End If
		' Same rule as the height: whole millimetres after rounding, inclusive 36 to 73. 35.5
		' rounds to 36 and passes, 73.5 rounds to 74 and fails.
		If (Math.Round(indiciawidthMM, 0) < 36 Or Math.Round(indiciawidthMM, 0) > 73) Then
			MsgBox(Lt("This width does not conform to CanadaPost standards.") & System.Environment.NewLine & Lt("CanadaPost requires a minimum width of") & " " & If("Imperial" <> measurementSystem, Le("36mm"), CStr(MillimetersTOinches(36)) & Lt("in")) & ", " & Lt("and a maximum width of") & " " & If("Imperial" <> measurementSystem, Le("73mm"), CStr(MillimetersTOinches(73)) & "in"), MsgBoxStyle.Information, Le("iAddress"))
			txtIndiciaWidth.SelectionStart = 0
			txtIndiciaWidth.SelectionLength = Len(txtIndiciaWidth.Text)
		Else
			' A valid width replays Return, so the height is recomputed from the aspect and the
			' preview redrawn.
			Call TxtIndiciaWidth_KeyPress(txtIndiciaWidth, New System.Windows.Forms.KeyPressEventArgs(Chr(System.Windows.Forms.Keys.Return)))
		End If
	End Sub
	
	Private Sub TxtLabelTemplate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabelTemplate.TextChanged
		' Skipped while displayingLabel is True, so text written during a redraw does not start
		' another redraw or overwrite the template values.
		If Not (formLoading Or displayingLabel) Then
			Call SetCurrentTextBoxTemplateValues()
			Call DisplayLabel()
			
			Dim tempRemainingString As String = txtLabelTemplate.Text
			Dim numRows As Integer
			
			' Counts line breaks, which is one fewer than the number of lines. Mid skips only the
			' CR, and the leftover LF cannot match the next CRLF search, so each break is counted
			' once. "a", CRLF, "b", CRLF, "c" gives 2.
			Do While InStr(tempRemainingString, System.Environment.NewLine)
				tempRemainingString = Mid(tempRemainingString, InStr(tempRemainingString, System.Environment.NewLine) + 1)
				numRows = numRows + 1
			Loop 
			
			' The buffer only ever grows. When its upper bound is below the break count, it is
			' resized to break count + 2 and WINDOWS_NUMROWS follows. For example, 4 breaks (5
			' lines) with upper bound 3 gives upper bound 6 and WINDOWS_NUMROWS = 6.
			If (WindowsLabelBuff.Length - 1 < numRows) Then
				ReDim Preserve WindowsLabelBuff(numRows + 2)
				WINDOWS_NUMROWS = numRows + 2
			End If
		End If
	End Sub
	
	Private Sub TxtLeft_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLeft.TextChanged
		' Unlike the other position boxes, this one also ignores changes made while a label is
		' being drawn.
		If formLoading Or displayingLabel Then
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtLeft.Text) > Val(CStr(formInfo.labelwidth)) Then
			MsgBox(Lt("This value is larger than the size of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtLeft.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.X = CDbl(txtLeft.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.X = CDbl(txtLeft.Text)
		Else
			currTextBoxStructure.topCorner.X = 0
			currTextBoxStructure.topCornerZoom.X = 0
		End If
		
		currTextBoxStructure = Nothing
		
	End Sub
	
	Private Sub TxtLeft_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLeft.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtLeft_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLeft.Leave
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtMachineableBarcodeLeft_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMachineableBarcodeLeft.TextChanged
		
		If formLoading Then
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtMachineableBarcodeLeft.Text) > Val(CStr(formInfo.labelwidth)) Then
			MsgBox(Lt("This value is larger than the width of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtMachineableBarcodeLeft.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.X = CDbl(txtMachineableBarcodeLeft.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.X = CDbl(txtMachineableBarcodeLeft.Text)
		Else
			currTextBoxStructure.topCorner.X = 0
			currTextBoxStructure.topCornerZoom.X = 0
		End If
		
		currTextBoxStructure = Nothing
		' The machineable barcode boxes redraw on every change instead of waiting for Return or
		' Leave.
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtMachineableBarcodeTop_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMachineableBarcodeTop.TextChanged
		
		If formLoading Then
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtMachineableBarcodeTop.Text) > Val(CStr(formInfo.labelheight)) Then
			MsgBox(Lt("This value is larger than the height of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If IsNumeric(txtMachineableBarcodeTop.Text) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.Y = CDbl(txtMachineableBarcodeTop.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtMachineableBarcodeTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.Y = CDbl(txtMachineableBarcodeTop.Text)
		Else
			currTextBoxStructure.topCorner.Y = 0
			currTextBoxStructure.topCornerZoom.Y = 0
		End If
		
		currTextBoxStructure = Nothing
		' Redraws on every change, like the left box.
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtPicHeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPicHeight.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtPicHeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPicHeight.Leave
		
		Const MSGBOXTITLE As String = "Error"

		' Empty or non-numeric text, zero or a negative value is rejected and focus returned
		' to the box.
		If (Not IsNumeric(txtPicHeight.Text) OrElse CDbl(txtPicHeight.Text) <= 0) Then
			MsgBox(Lt("Picture height cannot be 0."), MsgBoxStyle.Critical, Lt(MSGBOXTITLE))
			txtPicHeight.Focus()
		Else
			' Redraws only when the entry differs from the kept value. That value is stored
			' through CShort, which rounds to a whole number with halves to even, so 2.5 is kept
			' as 2.
			If (txtPicHeight.Text <> prevTxtPicHeight) Then
				prevTxtPicHeight = CShort(txtPicHeight.Text)
				Call DisplayLabel()
			End If
		End If
	End Sub
	
	Private Sub TxtPicLeft_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPicLeft.TextChanged
		If formLoading Then
			Exit Sub
		End If
		Dim dblString As String
		'UPGRADE_WARNING: Couldn't resolve default property of object txtPicLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtPicLeft.Text) > Val(CStr(formInfo.labelwidth)) Then
			MsgBox(Lt("This value is larger than the size of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		
		'UPGRADE_WARNING: Couldn't resolve default property of object txtPicLeft.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dblString = CStr(GetAnyNumber(txtPicLeft.Text))
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		If IsNumeric(dblString) Then
			currTextBoxStructure.topCorner.X = GetAnyNumber(dblString)
			currTextBoxStructure.topCornerZoom.X = GetAnyNumber(dblString)
		Else
			currTextBoxStructure.topCorner.X = 0
			currTextBoxStructure.topCornerZoom.X = 0
		End If
		
		currTextBoxStructure = Nothing
	End Sub
	
	Private Sub TxtPicLeft_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPicLeft.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtPicLeft_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPicLeft.Leave
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtPicTop_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPicTop.TextChanged
		If formLoading Then
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object txtPicTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Val(txtPicTop.Text) > Val(CStr(formInfo.labelheight)) Then
			MsgBox(Lt("The value entered is outside the bounds of the label"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
			Exit Sub
		End If
		Dim dblString As String
		'UPGRADE_WARNING: Couldn't resolve default property of object txtPicTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dblString = CStr(GetAnyNumber(txtPicTop.Text))
		
		Dim currTextBoxStructure As IADD_WINDOWS_PRINT_TEXT_BOX = windowsPrintOptions.TextBox(currTextBox)
		
		If IsNumeric(dblString) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object txtPicTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCorner.Y = GetAnyNumber(txtPicTop.Text)
			'UPGRADE_WARNING: Couldn't resolve default property of object txtPicTop.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			currTextBoxStructure.topCornerZoom.Y = GetAnyNumber(txtPicTop.Text)
		Else
			currTextBoxStructure.topCorner.Y = 0
			currTextBoxStructure.topCornerZoom.Y = 0
		End If
		
		currTextBoxStructure = Nothing
	End Sub
	
	Private Sub TxtPicTop_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPicTop.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtPicTop_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPicTop.Leave
		Call DisplayLabel()
	End Sub
	
	Private Sub TxtPicWidth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPicWidth.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		Else
			KeyAscii = TrapInvalidKey(KeyAscii)
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtPicWidth_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPicWidth.Leave
		Const MSGBOXTITLE As String = "Error"
		
		' Zero or a negative width is rejected and focus returned to the box.
		If (Not IsNumeric(txtPicWidth.Text) OrElse CDbl(txtPicWidth.Text) <= 0) Then
			MsgBox(Lt("Picture width cannot be 0."), MsgBoxStyle.Critical, Lt(MSGBOXTITLE))
			txtPicWidth.Focus()
		Else
			If (txtPicWidth.Text <> prevTxtPicWidth) Then
				' The kept width is a whole number after CShort rounding.
				prevTxtPicWidth = CShort(txtPicWidth.Text)
				Call DisplayLabel()
			End If
		End If
	End Sub
	
	Private Sub TxtQRCLeft_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtQRCLeft.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		' Every key is passed through. Return also redraws.
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub TxtQRCLeft_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtQRCLeft.Validating
		' Cancel is read and written back unchanged, so this check never keeps focus in the box.
		' It only redraws.
		Dim Cancel As Boolean = eventArgs.Cancel
		
		Call DisplayLabel()
		
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub TxtQRCTop_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtQRCTop.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			Call DisplayLabel()
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
End Class
