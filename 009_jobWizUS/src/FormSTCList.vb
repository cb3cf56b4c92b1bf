' Shows a modal grid of service type code rows so the caller can pick one for a given piece type,
' mail class and tracing choice. GetSTCNumber stores those inputs in fields, fills the grid
' through DoLoad and RefreshGrid, and then blocks in ShowDialog. OK or a double-click runs
' PickSelectedItem, which reads two cells of the selected row into STCSSelected and clears the
' cancelled flag before closing. Any other close leaves cancelled set, so the caller gets Point(0,
' 0).
Option Strict Off
Option Explicit On
Friend Class FormSTCList
	Inherits System.Windows.Forms.Form
	
	'Flag if any item in listview has been clicked
	Private someItemHasBeenClicked As Boolean
	'Stores the sorted column of usesrs list listview
	Private sortedCol As Short

	'Columns of listView
	Private Const COL_STC As Short = 0
	Private Const COL_ADDRESSCORRECTIONNOTICETYPE As Short = 1
	Private Const COL_IMBSERVICEOPTION As Short = 2
	Private Const COL_ACSNOTICEPROVIDEDTOMAILER As Short = 3
	Private Const COL_IMBTRACING As Short = 4
	Private Const COL_MAILPIECEDISPOSITION As Short = 5
	Private Const COL_REQUIRESPRINTINGANCILLOARYENDORSEMENT As Short = 6
	Private Const COL_RECOMMENDEDASEPRINTED As Short = 7
	Private Const COL_ALLOWABLEASEPRINTEDONMAILPIECE As Short = 8
	Private Const COL_ACSOPTION As Short = 9
	Private Const COL_FEES As Short = 10
	Private Const COL_MEETSMOVEUPDATEREQUIREMENTS As Short = 11
	Private Const COL_CONSTRAINTSNOTES As Short = 12
	Private Const COL_IFINVALIDBARCODE As Short = 13

	Private STC As ServiceTypeCodes
	Private pieceType As String
	Private mailClass As Short
	Private tracing As Boolean
	Private STCSSelected As System.Drawing.Point
	Private cancelled As Boolean

    ''' <summary>
    ''' Returns X as the service type code and Y as the tracing column value of the chosen row. The
    ''' inputs must be stored before DoLoad because RefreshGrid reads them.
    ''' </summary>
    Public Function GetSTCNumber(ByRef _STC As ServiceTypeCodes, ByVal in_pieceType As String, ByVal in_mailClass As Short, ByVal in_tracing As Boolean) As System.Drawing.Point
        STC = _STC
        pieceType = in_pieceType
        mailClass = in_mailClass
        tracing = in_tracing
        ' Assumed cancelled until PickSelectedItem accepts a row, so Cancel or closing the window
        ' counts as no selection.
        cancelled = True
        DoLoad()
        ShowDialog()
        If Not cancelled Then
            GetSTCNumber = STCSSelected
        Else
            GetSTCNumber = New System.Drawing.Point(0, 0)
        End If
    End Function

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Close()
	End Sub

	Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		PickSelectedItem()
	End Sub
	
	Private Sub PickSelectedItem()
		Dim ixTracingColumn, ixSTCCol As Integer
		
		With gridSTCList
			If .SelectedRows.Count > 0 Then
				' Letter and flat rows hold the code in column 3, or column 4 when tracing, with
				' the tracing value two columns to the right. For parcel types both indices are 0,
				' so X and Y come from the same cell.
				If pieceType = "CARD" Or pieceType = "LETTER" Or pieceType = "FLAT" Then
					If Not tracing Then
						ixSTCCol = 3
						ixTracingColumn = 5
					ElseIf tracing Then 
						ixSTCCol = 4
						ixTracingColumn = 6
					End If
				ElseIf pieceType = "PARCEL" Or pieceType = "IRREGULARPARCEL" Then 
					ixTracingColumn = 0
					ixSTCCol = 0
				End If
				
				' A row is accepted when either cell reads as non-zero; if both read 0 the dialog
				' stays open with a warning.
				If GetAnyInteger((.SelectedRows.Item(0).Cells(ixTracingColumn).Value.ToString)) <> 0 OrElse GetAnyInteger((.SelectedRows.Item(0).Cells(ixSTCCol).Value.ToString)) <> 0 Then
                    STCSSelected = New Point(GetAnyInteger((.SelectedRows.Item(0).Cells(ixSTCCol).Value.ToString)), GetAnyInteger((.SelectedRows.Item(0).Cells(ixTracingColumn).Value.ToString)))
					cancelled = False
					Close()
				Else 
					MsgBox(Lt("No Service Type Code Selected"), MsgBoxStyle.Exclamation, Text)
				End If
			End If
		End With
	End Sub
	
	Private Sub DoLoad()
		someItemHasBeenClicked = False
		sortedCol = -1
		
		RefreshGrid()
	End Sub
	
	Private Sub RefreshGrid()
        Dim dv As DataView = Nothing
        Dim filterExpression As String

        Try
            ' The source table and the filter function follow pieceType; for any other piece type
            ' dv stays Nothing and the grid is bound to Nothing.
            If pieceType = "CARD" Or pieceType = "LETTER" Or pieceType = "FLAT" Then
                dv = New DataView(STC.STCLetterFlat)
                filterExpression = "[Class of Mail]"
                dv.RowFilter = JWiz_modSortControls.GetLetterFlatServiceCodeMailClass(filterExpression, mailClass)
            ElseIf pieceType = "PARCEL" Or pieceType = "IRREGULARPARCEL" Then
                dv = New DataView(STC.STCParcels)
                filterExpression = "[Class of Mail]"
                dv.RowFilter = JWiz_modSortControls.GetParcelServiceCodeMailClass(filterExpression, mailClass)
            End If

            gridSTCList.DataSource = dv
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridSTCList_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridSTCList.DoubleClick
		PickSelectedItem()
	End Sub
End Class
