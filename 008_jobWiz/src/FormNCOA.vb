' Runs the wizard step where the user picks which columns supply NCOA name data, either as
' separate first, middle, last and suffix fields or as one combined bracketed text, plus an
' end-user customer field, and stores the choices in the job's moveUpdateOption. DoPart shows the
' dialog modally and then, when the user pressed Next, hands control to GetFormNCOAOptions.DoPart.
' If that step returns False without a global cancel, this form is shown again. The button
' handlers set wizProceed before closing, and DoPart reads it once the dialog returns. Load fills
' the combos and field list, and Shown then restores saved settings into them.
Option Strict Off
Option Explicit On

Friend Class FormNCOA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' True means move forward; set by the Next, Back and Cancel handlers and read by DoPart after
	''' the dialog closes.
	''' </summary>
	Private wizProceed As Boolean
	''' <summary>
	''' Set only by FormClosed; FormHandler waits on it after ShowDialog returns.
	''' </summary>
	Private formComplete As Boolean

	''' <summary>
	''' Returns True only when this step and the steps after it completed forward; False means Back
	''' or Cancel left this step.
	''' </summary>
	Public Function DoPart(ByVal fromNext As Boolean) As Boolean
		wizProceed = True
		' With fromNext True the form is not shown; control goes straight to the next step with
		' wizProceed already True.
		If fromNext Then GoTo DoMoveUpdate
Reshow: 
		fromNext = False
		' Cleared before showing, so closing the form by any path other than Next leaves it False.
		wizProceed = False
		FormHandler()
DoMoveUpdate: 
		If wizProceed Then
            wizProceed = GetFormNCOAOptions.DoPart(fromNext)
			' A False from the next step without globalJwizCancel means its Back was pressed, so
			' this form is shown again and the next step is later called with fromNext False.
			If Not globalJwizCancel And Not wizProceed Then GoTo Reshow
		End If
		DoPart = wizProceed
	End Function

	Private Sub FormHandler()
		formComplete = False
		Me.ShowDialog()
		' ShowDialog blocks until closing, so FormClosed has normally already set formComplete and
		' this loop ends at once.
		Do While Not formComplete
			Application.DoEvents()
		Loop 
	End Sub

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		' DoPart then returns False to its caller, which moves the wizard back.
		wizProceed = False
		Me.Close()
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' The form stays open unless CancelWizard returns True.
		If CancelWizard() Then
			wizProceed = False
			Me.Close()
		End If
	End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim strMessage As String

		' In separate mode the last-name combo (index 2) is required, and an empty first-name
		' combo (index 0) needs confirmation; in combined mode the names text must be non-blank.
		If optSeperate.Checked Then
			If String.IsNullOrWhiteSpace(CmbNcoaCombos(2).Text) Then
                strMessage = "NCOA cannot be processed without a last name field."
                MsgBox(Lt(strMessage), MsgBoxStyle.Information, Me.Text)
                Exit Sub
            Else
                If String.IsNullOrWhiteSpace(CmbNcoaCombos(0).Text) Then
                    strMessage = "Without a first name no individual matches are possible, continue?"
                    If MsgBox(Lt(strMessage), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Me.Text) = System.Windows.Forms.DialogResult.No Then Exit Sub
                End If
            End If
        Else
            If Trim(txtNames.Text) = "" Then
                strMessage = "You must add fields to process your job with NCOA"
                MsgBox(Lt(strMessage), MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If
        End If
        ' The selections are saved before closing so they are in place when DoPart continues.
        GrabInfo()
        wizProceed = True
        Me.Close()
    End Sub

	Private Sub FormNCOA_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub

	Private Sub FormNCOA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		Dim newone As Boolean
		Dim alreadyFnam, alreadyLnam, alreadyname1, alreadyname2, alreadyname3 As Boolean
		Dim fullname, gridFieldName, extraControlFields As String

		alreadyFnam = False
		alreadyLnam = False
		alreadyname1 = False
		alreadyname2 = False
		alreadyname3 = False
		fullname = ""
		' Gathers every name column mapped in any of the job's files; each is wrapped as "|col|"
		' so later InStr checks match whole names only, e.g. FN and LN give "|FN||LN|", and "|FN|"
		' does not match a column FNX.
		For i As Integer = 0 To JobFlow(JobNumber).numFiles - 1
			If JobFlow(JobNumber).jfi(i).fNameColumn <> "" Then
				alreadyFnam = True
				fullname = fullname & "|" & JobFlow(JobNumber).jfi(i).fNameColumn & "|"
			End If
			If JobFlow(JobNumber).jfi(i).lNameColumn <> "" Then
				alreadyLnam = True
				fullname = fullname & "|" & JobFlow(JobNumber).jfi(i).lNameColumn & "|"
			End If
			If JobFlow(JobNumber).jfi(i).name1Column <> "" Then
				alreadyname1 = True
				fullname = fullname & "|" & JobFlow(JobNumber).jfi(i).name1Column & "|"
			End If
			If JobFlow(JobNumber).jfi(i).name2Column <> "" Then
				alreadyname2 = True
				fullname = fullname & "|" & JobFlow(JobNumber).jfi(i).name2Column & "|"
			End If
			If JobFlow(JobNumber).jfi(i).name3Column <> "" Then
				alreadyname3 = True
				fullname = fullname & "|" & JobFlow(JobNumber).jfi(i).name3Column & "|"
			End If
		Next

        '########## Universal #########
        Try
            Dim strsql As String
            strsql = JobFlow(JobNumber).selectedTable
            ' The special value ADDLIST becomes a query for up to 100 rows; any other value is
            ' passed to GetDataTable unchanged.
            If strsql = "ADDLIST" Then
                strsql = "SELECT TOP 100 * FROM addlist"
            End If
            Using dtTemp As DataTable = dbJobWiz.GetDataTable(strsql)
                '######  Removed non-Required fields from NCOA process. Not needed,
                '######  but it displayed the ADDRESS2 and DPBC_NO and they could
                '######  select it and try to move it if they were careless.
                For t As Integer = dtTemp.Columns.Count - 1 To 0 Step -1
                    Dim dc As DataColumn = dtTemp.Columns(t)
                    If IsFieldiAddressInternal(dc.ColumnName) OrElse
                    IsFieldiAddressControlColumnCan(dc.ColumnName) OrElse
                    IsFieldiAddressSortCan(dc.ColumnName, True) OrElse
                    IsFieldiAddressMoveUpdate(dc.ColumnName) OrElse
                    IsFieldiAddressCMACA(dc.ColumnName) OrElse
                    IsFieldiAddressNCOACA(dc.ColumnName) OrElse
                    IsFieldiAddressOrig(dc.ColumnName) OrElse
                    IsFieldCorrected(dc.ColumnName) OrElse
                    IsFieldAddressNoName(dc.ColumnName) OrElse
                    IsFieldiAddressControlColumnUS(dc.ColumnName) OrElse
                    IsFieldiAddressSortUS(dc.ColumnName) OrElse
                    IsFieldStatusComment(dc.ColumnName) OrElse
                    IsFieldComponent(dc.ColumnName) OrElse
                    IsFieldGeoCode(dc.ColumnName) OrElse
                    IsFieldDemographicsColumn(dc.ColumnName) Then
                        dtTemp.Columns.RemoveAt(t)
                    End If
                Next

			' Each of the five combos gets a blank first item for no selection, then the FNAM to
			' NAME3 entries for name sources found, then every remaining column that is not itself
			' one of those mapped name columns.
			For j As Integer = 0 To 4
				cmbNcoaCombos(j).Items.Add("")
				If alreadyFnam Then cmbNcoaCombos(j).Items.Add("FNAM")
				If alreadyLnam Then cmbNcoaCombos(j).Items.Add("LNAM")
				If alreadyname1 Then cmbNcoaCombos(j).Items.Add("NAME1")
				If alreadyname2 Then cmbNcoaCombos(j).Items.Add("NAME2")
				If alreadyname3 Then cmbNcoaCombos(j).Items.Add("NAME3")
				For i As Integer = 0 To dtTemp.Columns.Count - 1
					If InStr(fullname, "|" & dtTemp.Columns(i).ColumnName & "|") = 0 Then
						cmbNcoaCombos(j).Items.Add(dtTemp.Columns(i).ColumnName)
					End If
				Next
			Next 


				' The grid previews the sample rows with the filtered columns.
				gridView.DataSource = dtTemp
				' Default picks; SetupForm may replace them with saved values when Shown fires.
				If alreadyFnam Then
					SetCombo(0, "FNAM")
				End If
				If alreadyLnam Then
					SetCombo(2, "LNAM")
				End If
				lstAllFields.Items.Clear()

				' The extra control fields depend on the country mode and are kept out of the
				' combined-names list below.
				If ImpFile.currentCountryMode = "CA_DB" Then
                    extraControlFields = GetExportExtraFields()
                Else
                    extraControlFields = GetExportExtraFieldsUS()
                End If

                If alreadyFnam Then
                    lstAllFields.Items.Add("FNAM")
                End If
                If alreadyLnam Then
                    lstAllFields.Items.Add("LNAM")
                End If
                If alreadyname1 Then
                    lstAllFields.Items.Add("NAME1")
                End If
                If alreadyname2 Then
                    lstAllFields.Items.Add("NAME2")
                End If
                If alreadyname3 Then
                    lstAllFields.Items.Add("NAME3")
                End If

				' The click-to-add list omits address, sort, status, control and similar columns,
				' and raw name columns, which appear above as FNAM to NAME3.
				For i As Integer = 0 To dtTemp.Columns.Count - 1
					gridFieldName = dtTemp.Columns(i).ColumnName

					'Build alist of fields to check in this form against.
					If Not IsFieldiAddress(gridFieldName, True) AndAlso
						   Not IsFieldComponent(gridFieldName) AndAlso
						   Not IsFieldiAddressSortUS(gridFieldName) AndAlso
                           Not IsFieldiAddressSortCan(gridFieldName, True) AndAlso
						   Not IsFieldAddress(gridFieldName) AndAlso
						   Not IsFieldStatusComment(gridFieldName) AndAlso
						   Not IsFieldiAddressOrig(gridFieldName) AndAlso
						   Not IsFieldDBaseZeros(gridFieldName) AndAlso
						   Not IsFieldCorrected(gridFieldName) AndAlso
						   Not IsFieldiAddressControlColumnUS(gridFieldName) AndAlso
						   Not IsFieldSelectedExtraControl(gridFieldName, extraControlFields) Then
						newone = (InStr(fullname, "|" & dtTemp.Columns(i).ColumnName & "|") = 0)
					Else
						newone = False
					End If

					If newone Then
						lstAllFields.Items.Add(dtTemp.Columns(i).ColumnName)
					End If
				Next
			End Using
		Catch ex As Exception
			' A load failure is reported, but the form still opens with whatever was filled.
			MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
		End Try
	End Sub

	''' <summary>
	''' Index 0 is first name, 1 middle, 2 last, 3 suffix and 4 end-user customer, as GrabInfo reads
	''' them; other indexes return Nothing.
	''' </summary>
	Private Function CmbNcoaCombos(ByVal i As Integer) As ComboBox
		Select Case i
			Case 0
				CmbNcoaCombos = _cmbNcoaCombos_0
			Case 1
				CmbNcoaCombos = _cmbNcoaCombos_1
			Case 2
				CmbNcoaCombos = _cmbNcoaCombos_2
			Case 3
				CmbNcoaCombos = _cmbNcoaCombos_3
			Case 4
				CmbNcoaCombos = _cmbNcoaCombos_4
			Case Else
				Return Nothing
		End Select
	End Function

	''' <summary>
	''' Selects the first item whose text equals fieldname exactly; without a match the selection is
	''' left unchanged.
	''' </summary>
	Private Sub SetCombo(ByVal index As Integer, ByVal fieldname As String)
		Dim j As Integer
		For j = 0 To CmbNcoaCombos(index).Items().Count - 1
			If CmbNcoaCombos(index).Items(j).ToString() = fieldname Then
				CmbNcoaCombos(index).SelectedIndex = j
				Exit For
			End If
		Next j
	End Sub

	Private Sub FormNCOA_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		formComplete = True
	End Sub


	Private Sub lstAllFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAllFields.SelectedIndexChanged
		' Guards the event raised when the selection is cleared.
		If lstAllFields.SelectedIndex = -1 Then Exit Sub
		AddToNames(lstAllFields.SelectedItem.ToString())
	End Sub

	''' <summary>
	''' Combined mode hides combos 0 to 3 but keeps combo 4, the end-user customer, and reuses
	''' lblFirstName as the label of txtNames.
	''' </summary>
	Private Sub OptCombined_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCombined.CheckedChanged
		If DirectCast(eventSender, RadioButton).Checked Then
			txtNames.Visible = True
			lblFirstName.Text = Lt("Combined Names") & ":"
			Dim i As Integer
			For i = 0 To 3
				CmbNcoaCombos(i).Visible = False
			Next i
			Label2.Visible = False
			Label3.Visible = False
			Label4.Visible = False
			' The wider layout fits txtNames; separate mode sets the width back to 374.
			Me.Width = 668
		End If
	End Sub

	Private Sub OptSeperate_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSeperate.CheckedChanged
		If DirectCast(eventSender, RadioButton).Checked Then
			txtNames.Visible = False
            lblFirstName.Text = Lt("First Name") & ":"
            Dim i As Integer
			For i = 0 To 3
				CmbNcoaCombos(i).Visible = True
			Next i
			Label2.Visible = True
			Label3.Visible = True
			Label4.Visible = True
			Me.Width = 374
		End If
	End Sub

	''' <summary>
	''' Toggles a bracketed field in txtNames, removing it if present and appending it otherwise;
	''' e.g. removing FNAM from "[FNAM] [LNAM]" keeps text from position 1+4+3=8, leaving "[LNAM]".
	''' </summary>
	Private Sub AddToNames(ByVal fieldname As String)
		Dim intPosition As Integer
		Dim fieldFound As String
		Dim workName As String
		workName = txtNames.Text
		Dim alreadyThere As Boolean
		alreadyThere = False
		If Trim(workName) = "" Then
			txtNames.Text = "[" & fieldname & "]"
		Else
			Do While Len(workName) > 0
				' Each token runs up to the next "]", and any leading space was trimmed, so a
				' match needs the exact "[name]".
				intPosition = InStr(workName, "]")
				If intPosition = 0 Then Exit Do
				fieldFound = Mid(workName, 1, intPosition)
				If fieldFound = "[" & fieldname & "]" Then
					intPosition = InStr(txtNames.Text, "[" & fieldname & "]")
					' Len+3 drops both brackets plus the one character after them, normally the
					' separating space; Trim and the Replace of double spaces tidy what is left.
					txtNames.Text = Mid(txtNames.Text, 1, intPosition - 1) & Mid(txtNames.Text, intPosition + Len(fieldname) + 3)
					txtNames.Text = Trim(Replace(txtNames.Text, "  ", " "))
					alreadyThere = True
					Exit Do
				End If
				workName = Trim(Mid(workName, intPosition + 1))
			Loop 
			If Not alreadyThere Then
				' The leading space keeps tokens apart, so the token scan above can split them
				' again.
				txtNames.Text = txtNames.Text & " [" & fieldname & "]"
			End If
		End If
	End Sub

	Private Sub GrabInfo()
		' Combined mode leaves the separate-name fields as they were, and with neither option
		' checked NcoaFieldsCombined is not changed; the end-user customer is written in both
		' modes.
		With typeAutomate.JobFlow(JobNumber).moveUpdateOption
			If optSeperate.Checked Then
				.NcoaFieldsCombined = False
				.NcoaFirstName = cmbNcoaCombos(0).Text
				.NcoaMiddleName = cmbNcoaCombos(1).Text
				.NcoaLastName = cmbNcoaCombos(2).Text
				.NcoaNameSuffix = cmbNcoaCombos(3).Text
			Else
				If optCombined.Checked Then
					.NcoaFieldsCombined = True
					.NcoaCombinedText = Me.txtNames.Text
				End If
			End If
			.NcoaEndUserCustomer = cmbNcoaCombos(4).Text
		End With
	End Sub


	Public Sub SetupForm()
		With typeAutomate.JobFlow(JobNumber).moveUpdateOption
			' Saved choices are restored only when NCOA is enabled for the job; otherwise the
			' defaults from Load remain.
			If .NcoaDoNcoa = True Then
				optCombined.Checked = .NcoaFieldsCombined
				' Setting the radios raises their CheckedChanged handlers, which switch the layout
				' to match.
				optSeperate.Checked = Not .NcoaFieldsCombined
				txtNames.Text = .NcoaCombinedText
				If .NcoaFirstName <> "" Then cmbNcoaCombos(0).SelectedIndex = SetListCombo(cmbNcoaCombos(0), .NcoaFirstName)
				If .NcoaMiddleName <> "" Then cmbNcoaCombos(1).SelectedIndex = SetListCombo(cmbNcoaCombos(1), .NcoaMiddleName)
				If .NcoaLastName <> "" Then cmbNcoaCombos(2).SelectedIndex = SetListCombo(cmbNcoaCombos(2), .NcoaLastName)
				If .NcoaNameSuffix <> "" Then cmbNcoaCombos(3).SelectedIndex = SetListCombo(cmbNcoaCombos(3), .NcoaNameSuffix)
				If .NcoaEndUserCustomer <> "" Then cmbNcoaCombos(4).SelectedIndex = SetListCombo(cmbNcoaCombos(4), .NcoaEndUserCustomer)
			End If
		End With
		' When the wizard runs a single part, Back is hidden.
		If globalRunningPart Then
			cmdBack.Visible = False
		End If
	End Sub


	Private Sub FormNCOA_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Shown runs after Load has filled the combos, so SetupForm can find the saved field names
        ' in them.
        UpdateCaptions(Me)
        SetupForm()
    End Sub


End Class
