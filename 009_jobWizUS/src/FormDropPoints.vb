' Runs as a modal dialog where the user picks drop-ship entry points for a job. SelectDropPoints
' runs the drop-ship count and fills the grid from the delimited result, keeping only rows found
' in the drop-point set. It then pre-fills the chosen list from the incoming entries and shows the
' form. Rows move into the list by double-click or Add, and each one asks for a ZIP through a
' second dialog. OK turns the list into a space-separated string; any other close makes the caller
' get "-".
Option Strict Off
Option Explicit On

Friend Class FormDropPoints
	Inherits System.Windows.Forms.Form

	Private ret As String
	Private htmlReport As String
	''' <summary>
	''' Starts True so that closing by Cancel or the window box returns "-". Only CmdOk_Click clears
	''' it.
	''' </summary>
	Private Cancel As Boolean = True

	''' <summary>
	''' Returns "-" when the grid fails to load or the user does not press OK. Otherwise it returns
	''' the string built by CmdOk_Click, which is empty if the list is empty.
	''' </summary>
	Public Function SelectDropPoints(ByRef dropShip As DropShip, zipColName As String, zipTableName As String, ByRef sortOptions As USSortOptions, IncomingDrops As List(Of String)) As String
		ret = String.Empty
		Try
			Cursor = System.Windows.Forms.Cursors.WaitCursor

			If LoadDropPointGrid(dropShip, zipColName, zipTableName, sortOptions) Then
				LoadListFromIncoming(IncomingDrops)
				Cursor = System.Windows.Forms.Cursors.Default
				Me.ShowDialog()
			End If

			If Not Cancel Then
				Return ret
			End If
		Finally
			Cursor = System.Windows.Forms.Cursors.Default
		End Try

		Return "-"
	End Function

	Private Sub LoadListFromIncoming(IncomingDrops As List(Of String))

		Dim match As Boolean
		Dim i As Integer
		Dim dpkey As String
		Dim dpValue As String

		For i = 0 To IncomingDrops.Count - 1
			match = False
			' The key is the first space-separated token with its parentheses removed, and the
			' value is the second token. For example, "(SCF) 12345" gives key SCF and value 12345.
			dpkey = IncomingDrops.Item(i).Trim.Split(" ")(0).Replace("(", "").Replace(")", "").Trim
			dpValue = IncomingDrops.Item(i).Trim.Split(" ")(1).Trim

			For Each row As System.Windows.Forms.DataGridViewRow In grdDropPoints.Rows
				' The first grid row whose Entry equals the key and whose ZIP Area begins the
				' value supplies the facility name. Entries with no matching row are listed as
				' "Destination".
				If row.Cells(0).Value.ToString = dpkey AndAlso dpValue.StartsWith(row.Cells(2).Value.ToString, StringComparison.Ordinal) Then
					lstDropPoints.Items.Add("(" & row.Cells(0).Value.ToString & ") " & row.Cells(1).Value.ToString & " " & dpValue)
					match = True
					Exit For
				End If
			Next
			If Not match Then
				lstDropPoints.Items.Add("(" & dpkey & ") Destination " & dpValue)
			End If

		Next

	End Sub

	Private Function LoadDropPointGrid(ByRef dropShip As DropShip, zipColName As String, zipTableName As String, ByRef sortOptions As USSortOptions) As Boolean

		Dim retValue As String
		Dim dropInfo() As String
		Dim asf As String = String.Empty
		Dim ndc As String = String.Empty
		Dim adc As String = String.Empty
		Dim scf As String = String.Empty
		Dim dropPointHash As HashSet(Of String)

		Try
			retValue = dropShip.CountDropShip(modJWiz_GlobalsUS.dbJobWiz, zipColName, zipTableName, sortOptions)
		Catch ex As Exception
			GenericException(ex, Le("IADDUS:3055"), Lt("Failed in drop point sort"))
			Return False
		End Try

		' The first character of the count result is a status code. "F" means failure, with the
		' message starting at the fifth character, and "P" means counts are present from the third
		' character on.
		If Strings.Left(retValue, 1) = "F" Then
			IAddressMessage(Nothing, MessageType.mtError, Lt("Error loading drop points for job.") & Environment.NewLine() & Mid(retValue, 5), Lt("Drop Point Failure"), False)
			Return False
		End If

		Try
			dropPointHash = LoadDropPoints()
			grdDropPoints.Rows.Clear()
			grdDropPoints.Columns(0).HeaderText = Lt("Entry")
			grdDropPoints.Columns(1).HeaderText = Lt("Facility")
			grdDropPoints.Columns(2).HeaderText = Lt("ZIP Area")
			grdDropPoints.Columns(3).HeaderText = Lt("Potential Drop Ship Pieces")

			'Get the counts from the data
			If Mid(retValue, 1, 1) = "P" Then
				' The payload alternates tag and value around "|", as in "NDC|x|SCF|y", so it is
				' read in steps of two. Tags outside the four known ones are ignored.
				dropInfo = Split(Mid(retValue, 3), "|")
				For j As Integer = 0 To dropInfo.Length - 1 Step 2
					Select Case dropInfo(j)
						Case "ASF"
							asf = dropInfo(j + 1)
						Case "NDC"
							ndc = dropInfo(j + 1)
						Case "ADC"
							adc = dropInfo(j + 1)
						Case "SCF"
							scf = dropInfo(j + 1)

					End Select

				Next

				' Flat mail classes list ADC destinations, while other classes list NDC and ASF
				' destinations. SCF rows are added in every case.
				If sortOptions.MailClass = eMailClassUSA.Flat OrElse sortOptions.MailClass = eMailClassUSA.EveratsFlat Then
					LoadGridFromSort("ADC", adc, dropPointHash)
				Else
					LoadGridFromSort("NDC", ndc, dropPointHash)
					LoadGridFromSort("ASF", asf, dropPointHash)
				End If
				LoadGridFromSort("SCF", scf, dropPointHash)
			Else
				grdDropPoints.Rows.Add(New String() {Lt("N/A"), Lt("Not Loaded"), Lt("Not Loaded "), Lt("Unknown")})
				lblInfo.Text = Lt("Data is not yet loaded, drop point analysis is not available.")
			End If

			' The report is built from the raw result even when no counts were present.
			htmlReport = modUSSortSpecifics.GenerateHTMLReport(retValue)

			Return True

		Catch ex As Exception
			IAddressMessage(Err, MessageType.mtError, ex.Message, Lt("Drop Point Failure"), False)
			Return False
		End Try
	End Function

	Private Sub LoadGridFromSort(ByRef entry As String, values As String, ByRef dropPointHash As HashSet(Of String))

		Dim parentPlant As String
		Dim dropdata() As String
		Dim destinationInfo() As String

		' The prefix joined to the ZIP forms the lookup key for the drop-point set.
		Select Case entry
			Case "SCF"
				parentPlant = "S"
			Case "ADC", "NDC", "ASF"
				parentPlant = "B"
			Case Else
				parentPlant = "D"
		End Select

		Try
			' Records are separated by "*" and each one is "zip,facility,pieces". Only records
			' with exactly three fields whose prefixed ZIP is in the set become rows. For example,
			' with entry SCF, "123,Plant,40" is looked up as "S123" and becomes the row {SCF,
			' Plant, 123, 40}.
			dropdata = Split(values, "*")

			For i As Integer = 0 To dropdata.Length - 1
				If Not dropdata(i) = "" Then
					destinationInfo = Split(dropdata(i), ",")
					'Break this down to see if an acceptable drop point, if not, don't show
					If destinationInfo.Length - 1 = 2 Then
						If dropPointHash.Contains(parentPlant & destinationInfo(0)) Then
							grdDropPoints.Rows.Add(New String() {entry, destinationInfo(1), destinationInfo(0), destinationInfo(2)})
						End If
					End If
				End If

			Next
		Catch ex As Exception
			GenericException(ex, Le("IADDUS:3039"), Lt("Unable to load drop point destinations."))
		End Try

	End Sub

	Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		AddItem()
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		ret = "-"
		Me.Close()
	End Sub

	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim i As Integer

		ret = String.Empty
		For i = 0 To lstDropPoints.Items.Count - 1
			' Each item keeps only its first and last tokens, so "(SCF) Some Plant 12345" becomes
			' "(SCF) 12345". LoadListFromIncoming strips the parentheses again when this string
			' comes back in.
			ret = ret & If(ret <> "", " ", "") & Mid(lstDropPoints.Items(i).ToString, 1, InStr(lstDropPoints.Items(i).ToString, " ") - 1) & " " & Mid(lstDropPoints.Items(i).ToString, InStrRev(lstDropPoints.Items(i).ToString, " ") + 1)
		Next

		Cancel = False
		Me.Close()
	End Sub

	Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
		Dim i As Integer

		lblInfo.Text = ""
		If lstDropPoints.SelectedItems.Count > 0 Then
			' Walks backward so that removing an item does not shift the indexes still to be
			' checked.
			For i = lstDropPoints.Items.Count - 1 To 0 Step -1
				If lstDropPoints.GetSelected(i) Then
					lstDropPoints.Items.RemoveAt(i)
				End If
			Next i
		End If
	End Sub

	Private Sub CmdReports_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReports.Click
		Using frmReport As New FormHTMLReport2
			frmReport.RequestReportShow(htmlReport, Lt("Drop Point Evaluation"), Nothing, False)
		End Using
	End Sub

	Private Sub GrdDropPoints_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdDropPoints.DoubleClick
		AddItem()
	End Sub

	Private Sub AddItem()

		Dim itm As String
		Dim zip As String = String.Empty
		Dim exists As Boolean = False

		lblInfo.Text = ""

		With grdDropPoints
			If .SelectedRows.Count = 0 Then
				Exit Sub
			End If

			itm = "(" & .SelectedRows.Item(0).Cells(0).Value.ToString & ") " & .SelectedRows.Item(0).Cells(1).Value.ToString & " "
			' The ZIP Area cell seeds the second dialog. A blank or whitespace answer cancels the
			' add.
			zip = GetDropPointZip(.SelectedRows.Item(0).Cells(2).Value.ToString)

			If String.IsNullOrWhiteSpace(zip) Then
				Exit Sub
			Else
				itm = itm & zip
			End If

			' The duplicate check compares the full item text, so the same entry and facility with
			' a different ZIP is still allowed.
			If lstDropPoints.Items.Count > 0 Then
				For i As Integer = 0 To lstDropPoints.Items.Count - 1
					If lstDropPoints.Items.Item(i).ToString = itm Then
						exists = True
						Exit For
					End If
				Next
			End If

			If Not exists Then
				lstDropPoints.Items.Add(itm)
			Else
				lblInfo.Text = Lt("Item is already in the list.")
			End If
		End With
	End Sub

	Private Function GetDropPointZip(ByRef zip As String) As String
		Using frmZip As New FormUserDropPoint
			Return frmZip.AskUserDropPoint(zip)
		End Using
	End Function

	Private Sub GrdDropPoints_SortCompare(sender As Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles grdDropPoints.SortCompare
		' The ZIP Area and pieces columns compare as integers. The Entry and Facility columns keep
		' the grid's default text sort.
		If e.Column.Index > 1 Then
			e.SortResult = CInt(e.CellValue1).CompareTo(CInt(e.CellValue2))
			e.Handled = True
		End If
	End Sub

End Class
