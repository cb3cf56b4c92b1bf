Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormDOSOrder
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' This stays Nothing until Startup sets it; the Shown handler checks for that.
	''' </summary>
	Private dosForm As FormDOSLabels2 = Nothing
	''' <summary>
	''' Startup blocks in ShowDialog until the form closes.
	''' </summary>
	Public Sub Startup(ByRef dosForm As FormDOSLabels2)
		Dim k As Integer
		Dim sCol As String
		
		' Get the sort order from the I/A app, and then populate the
		' sort combos with the database column names and select
		' the appropriate column for each field
		
		Me.dosForm = dosForm
		
		For k = 0 To 5
			sCol = dosForm.GetSortOrder(k)
			
			' Leave the first entry in the combo empty
			CmbField(k).Items.Insert(0, "")
			
			' Add the field names from the dataset column names
			Dim j As Integer
			' Item 0 is the blank entry, so column j-1 sits at item j. For example, the first
			' column is item 1.
			For j = 1 To dosForm.dt.Columns.Count
				CmbField(k).Items.Insert(j, dosForm.dt.Columns.Item(j - 1).ColumnName)
				' The match ignores case. If nothing matches, the combo keeps no selection and its
				' Text stays empty.
				If sCol.ToUpper.Equals(dosForm.dt.Columns.Item(j - 1).ColumnName.ToUpper) Then
					CmbField(k).SelectedIndex = j
				End If
			Next 
		Next k
		
		' Show this form modally
		Me.ShowDialog()
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Nothing changes...just unload this form as though nothing happened
		Me.Close()
	End Sub
	
	''' <summary>
	''' A blank entry or no selection passes an empty string for that sort position.
	''' </summary>
	Private Sub CmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.Click
		' Set each sort order in the database, and in dosForm
		dosForm.SetSortOrder(0, _cmbField_0.Text)
		dosForm.SetSortOrder(1, _cmbField_1.Text)
		dosForm.SetSortOrder(2, _cmbField_2.Text)
		dosForm.SetSortOrder(3, _cmbField_3.Text)
		dosForm.SetSortOrder(4, _cmbField_4.Text)
		dosForm.SetSortOrder(5, _cmbField_5.Text)
		Me.Close()
	End Sub
	
	Private Sub FormDOSOrder_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
	End Sub
	
	' UPGRADE_WARNING: Event FormDOSOrder.Shown may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub FormDOSOrder_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		If dosForm Is Nothing Then
			MsgBox(Lt(("Invalid use of form")), MsgBoxStyle.OkOnly, "iAddress™")
		End If
	End Sub
	
	''' <summary>
	''' This returns Object so late binding can reach Items and SelectedIndex. Any index outside 0
	''' to 5 gives Nothing.
	''' </summary>
	Private Function CmbField(ByVal j As Short) As Object
		Select Case j
			Case 0
				CmbField = _cmbField_0
			Case 1
				CmbField = _cmbField_1
			Case 2
				CmbField = _cmbField_2
			Case 3
				CmbField = _cmbField_3
			Case 4
				CmbField = _cmbField_4
			Case 5
				CmbField = _cmbField_5
			Case Else
				CmbField = Nothing
		End Select
	End Function
End Class
