' Collects one search condition (field, operator and value) in a modal dialog and hands it back to
' the caller as a SearchValues. DoSearch clears the shared search field, blocks in ShowDialog,
' then returns whatever the buttons left in it. The Search button fills and checks the field, and
' hides the form only when every check passes. Close clears it first. On load the operator list is
' fixed and the field list is built from the columns of ImpFile.rsADO. Single quotes in the field
' name and value are doubled.
Option Compare Text

Option Strict On
Option Explicit On
Imports iAddress.modStructures

Friend Class FormViewDatabaseSearch2
	Inherits System.Windows.Forms.Form
	
	Private search As modStructures.SearchValues
	
	'Fields available in the database
	Private tFields As String
	Private searchFromLast As String

    Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		' Clearing here means DoSearch hands back the cleared state rather than a half-entered
		' search.
		search.Clear()
		Me.Hide()
	End Sub
	
	Public Function DoSearch() As modStructures.SearchValues 'Runs the form - also returns the search fields
		'Clear up form - First
		search.Clear()
		
		' Blocks until one of the buttons hides the form.
		ShowDialog() 
		
        
		DoSearch = search
	End Function
	
	Private Sub CmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
		On Error GoTo ErrHand
		
		search.fieldName = lstFields.Text.Replace("'","''")
		
		' ID maps to iAddressID in any letter case,
		' which the field list hides under its own name.
		If search.fieldName.Equals("ID", StringComparison.OrdinalIgnoreCase) Then
			search.fieldName = "iAddressID"
		End If
		
		search.searchOperator = lstOperator.Text 'Get the operator
		
		' One wrapping quote is stripped from each end before the remaining quotes are doubled, so
		' 'O'Brien' becomes O'Brien and then O''Brien. The textbox itself is rewritten.
		If txtValue.Text.StartsWith("'") Then txtValue.Text = txtValue.Text.Substring(1)
		If txtValue.Text.EndsWith("'") Then txtValue.Text = txtValue.Text.Substring(0, txtValue.Text.Length - 1)
		
		search.fieldValue = txtValue.Text.Replace("'", "''") 'get the value
		
		If search.fieldName.Length = 0 Then
			MsgBox(Lt("Please enter the field to search in"),MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		If search.searchOperator.Length = 0 Then
			MsgBox(Lt("Please enter an operator"),MsgBoxStyle.OkOnly, "iAddress™")
			lstOperator.Focus()
			Exit Sub
		End If
		
		' Only IS NULL and IS NOT NULL, in any case, may run with an empty value.
		If search.fieldValue.Length = 0 And Not (search.searchOperator.ToUpper.Equals("IS NULL") Or search.searchOperator.ToUpper.Equals("IS NOT NULL")) Then
			MsgBox(Lt("Please enter a value to search for"),MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		'Validate
		If Not validateFieldText() Then Exit Sub
		' Besides checking, this enables or disables the value box to match the operator.
		If Not validateOperator() Then Exit Sub
		
		' Hiding rather than closing ends ShowDialog while keeping the instance, so DoSearch can
		' still read search.
		Me.Hide()
		
		Exit Sub
' Any runtime error leaves the dialog open with search possibly partly filled, so a later Close is
' what clears it.
ErrHand: 
		MsgBox(Lt("Invalid Search "),MsgBoxStyle.OkOnly, "iAddress™")
	End Sub
	
	Private Sub FormViewDatabaseSearch2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Only fields to be displayed
        lstFields.Items.Clear()

        ' Populate the lstoperator box
        lstOperator.Items.Add("=")
        lstOperator.Items.Add(">")
        lstOperator.Items.Add("<")
        lstOperator.Items.Add("<>")
        lstOperator.Items.Add("like")
        lstOperator.Items.Add("is null")
        lstOperator.Items.Add("is not null")

        ' Populate the lstFields box
        lstFields.Items.Add("ID")
        
        Dim j As Short
        ' Walks every column of the recordset by index. Hidden names are dropped, and all others,
        ' including ones not named in any case, are offered under their own name.
        For j = 0 To CShort(ImpFile.rsADO.Fields.Count - 1)
            Select Case ImpFile.rsADO.Fields.Item(j).Name.ToUpper
                Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "LISTORDER", "BUN", "BAG", "ADDTYPE", "BUNTYPE", "IADDRESSID"
                    ' do not display this field
                Case "ORIGADD", "ORIGADD2", "ORIGCITY", "ORIGPROV", "ORIGPC", "ORIGNAME1", "ORIGNAME2", "ORIGNAME3", "ORIGFNAM", "ORIGLNAM"
                    ' Always display the orig fields
                    lstFields.Items.Add(ImpFile.rsADO.Fields.Item(j).Name)
                Case "ADD", "ADD2", "CITY", "PROV", "NAME1", "NAME2", "NAME3", "FNAM", "LNAM", "BAGBUN", "DMC", "VALID", "CORRECT", "USER_LANG", "PC", "COUNTRY"
                    ' always show this field if checked
                    lstFields.Items.Add(ImpFile.rsADO.Fields.Item(j).Name)
                Case "PC"
                    ' always hide this field due to FSA
                Case Else
                    lstFields.Items.Add(ImpFile.rsADO.Fields.Item(j).Name)
            End Select
        Next
	End Sub
	
	
	Public Sub SetTfields(ByRef tFieldsinput As String)
		tFields = tFieldsinput
	End Sub
	
	''' <summary>
	''' A typed field passes only if it matches an item of the list filled at load, ignoring case.
	''' Blank text fails without a message.
	''' </summary>
	Private Function validateFieldText() As Boolean 'gives the field that the user has entered for searching
		Dim fText As String 'String that holds the text that is in the field
		
		If Trim(lstFields.Text) = "" Then
			validateFieldText = False
			Exit Function
		End If
		
		fText = lstFields.Text.ToUpper
		
		Dim sFields As String
        For Each sFields In lstFields.Items
            If (sFields.ToUpper) = fText Then
                validateFieldText = True
                Exit Function
            End If
        Next
		MsgBox(Lt("You entered a field that does Not exist in this database"), MsgBoxStyle.Exclamation, "iAddress™")
		lstFields.Focus()
		validateFieldText = False

	End Function
	
	
	Private Function validateOperator() As Boolean 
        'Validates the operator entered
        If lstOperator.Text.ToUpper.Equals("IS NULL") Or lstOperator.Text.ToUpper.Equals("IS NOT NULL") Then
            ' A null test takes no value, so the box is emptied and locked.
            txtValue.Text = ""
            txtValue.Enabled = False
        Else
            txtValue.Enabled = True
        End If

		' Accepts the listed operators plus IN STRING, in any case. Anything else shows a message,
		' refocuses the operator list and fails.
		Select Case lstOperator.Text.ToUpper
			Case "IS NULL", "IS NOT NULL", "LIKE", "<>", "<", ">", "=","IN STRING"
			Case Else
				MsgBox("(" & lstOperator.Text & Lt(" Is an invalid operator)"),MsgBoxStyle.OkOnly, "iAddress™")
				lstOperator.Focus()
                Return False
		End Select
		Return True
	End Function
	
	Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		' Enter in the value box runs the same path as the Search button.
		If KeyAscii = 13 Then
			cmdSearch_Click(cmdSearch, New System.EventArgs())
		End If
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub FormViewDatabaseSearch2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		' Runs on every showing, not just once at load.
		UpdateCaptions(Me)
	End Sub
End Class
