''' <summary>
''' Lets the user pick one destination from a list of pipe-delimited records and returns the chosen
''' record's facility label, ZIP+4 field and locale field. GetUserDestination fills the list box
''' with a label per record and builds matching HTML address blocks, then shows the form modally.
''' While the form is open, each selection change writes the HTML of the selected rows into the
''' embedded browser. After the dialog closes, the Cancel flag set by the buttons decides whether a
''' result is returned. Row i of the list box, of locations and of destinations is the same record,
''' so the three must stay in step.
''' </summary>
Friend Class FormDestinationChoice
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' HTML address block for each list row, at the same index as the row.
    ''' </summary>
    Private locations() As String

    'Used to communicate back to GetUserDestination for "cancel"
    Private Cancel As Boolean = True

    Public Function GetUserDestination(ByRef parent As Form, ByRef destinations As List(Of String)) As List(Of String)
        Dim info() As String
        Dim fac As String
        Dim rtn As List(Of String)
        Dim entry As String

        'Reset listbox, Cancel
        lstDestinationEntries.Items.Clear()
        ' Leaves one empty slot, which the first record fills without growing the array.
        ReDim locations(0)
        If ((destinations Is Nothing) OrElse (destinations.Count = 0)) Then
            Cancel = True
            Return Nothing
        End If

        'Populate listbox
        For Each entry In destinations
            ' Fields used: 0 type code, 1 name, 2 street, 3 and 4 the address line before the ZIP,
            ' 5 ZIP+4, 6 to 8 phones, 9 a flag read only for "B", and 10 the locale. HtmlAddress
            ' reads field 10 for every record, so each record needs at least eleven fields.
            info = Split(entry, "|")

            Select Case info(0)
                Case "A"
                    fac = "(ADC)"
                Case "D"
                    fac = "(DDU)"
                Case "B"
                    ' "B" records split on field 9: "Y" gives "(ASF)", anything else "(NDC)".
                    If info(9) = "Y" Then fac = "(ASF)" Else fac = "(NDC)"
                Case "S"
                    fac = "(SCF)"
                Case Else
                    ' Unknown codes still get a row, and HtmlAddress gives them the text "Invalid
                    ' Facility".
                    fac = "(???)"
            End Select

            ' For field 5 "123456789" and code "A", the row reads "12345-6789 (ADC)".
            lstDestinationEntries.Items.Add(Strings.Left(info(5), 5) & "-" & Strings.Right(info(5), 4) & " " & fac)

            'Generate HTML for this location - save for later display
            If ((locations.Length - 1 <> 0) Or (locations(0) <> "")) Then ReDim Preserve locations(locations.Length - 1 + 1)

            ' After the first record, the array grows by one first, so this always writes the
            ' newest slot.
            locations(locations.Length - 1) = HtmlAddress(fac, info)
        Next

        'Make the first line initially selected
        lstDestinationEntries.SetSelected(0, True)
        lstDestinationEntries.SelectedIndex = 0

        DisplayEntry()

        'Allow the user to select the entry
        ShowDialog(parent)

        rtn = New List(Of String)

        'Return result
        'Pieces are facility, entrypoint, zip3
        If Not Cancel Then
            ' Only the first selected row is returned, even if several are selected.
            For i As Integer = 0 To lstDestinationEntries.Items.Count - 1
                If lstDestinationEntries.GetSelected(i) Then

                    info = Split(destinations(i), "|")

                    Select Case info(0)
                        Case "A"
                            fac = "(ADC)"
                        Case "D"
                            fac = "(DDU)"
                        Case "B"
                            If info(9) = "Y" Then fac = "(ASF)" Else fac = "(NDC)"
                        Case "S"
                            fac = "(SCF)"
                        Case Else
                            ' Unlike the list label, an unknown code is returned here as "(DDU)".
                            fac = "(DDU)"
                    End Select
                    rtn.Add(fac)
                    rtn.Add(info(5))
                    rtn.Add(info(10))
                    Return rtn
                End If
            Next
        End If
        ' Reached on cancel, or when no row is selected.
        Return Nothing
    End Function
	
	Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Cancel = True
        Me.Close()
    End Sub
	
    Private Function HtmlAddress(ByRef FacilityType As String, ByRef info() As String) As String
        Dim address As String

        Select Case FacilityType
            Case "(ADC)"
                address = "<h2>Area Distribution Center</h2>"
            Case "(DDU)"
                address = "<h2>Destination Delivery Unit</h2>"
            Case "(ASF)"
                address = "<h2>Auxiliary Service Facility<br />(NDC Entry)</h2>"
            Case "(NDC)"
                address = "<h2>Network Distribution Center</h2>"
            Case "(SCF)"
                address = "<h2>Sectional Center Facility</h2>"
            Case Else
                Return "Invalid Facility"
        End Select

        address = address & "<div>" & info(1) & "</div>"                     'Facility name
        address = address & "<div>" & info(2) & "</div>"                     'Street address 1
        address = address & "<div><span>" & info(3) & " " & info(4) & "  " & Strings.Left(info(5), 5) & "-" & Strings.Right(info(5), 4) & "</span></div>"

        address = address & "<div>" & "Locale (" & info(10) & ")" & "</div>"

        'Phone numbers
        address = address & _
        "<div style=""font-size:10pt;margin-top:10px"">" & _
        "<div>" & "Drop Site Phone#<br /><span style=""color:blue;margin-left:10px"">" & FormatPhone(info(6)) & "</span></div>" & _
        "<div>" & "Logistics Phone#<br /><span style=""color:blue;margin-left:10px"">" & FormatPhone(info(7)) & "</span></div>" & _
        "<div>" & "Commercial Phone#<br /><span style=""color:blue;margin-left:10px"">" & FormatPhone(info(8)) & "</span></div>" & _
        "</div>"

        Return address
    End Function

    Private Sub DisplayEntry()
        Dim item As String = ""
        Dim obj As Object

        ' Blanking the page and pumping messages lets it load before its document is written to.
        webInfo.Navigate(New Uri("about:blank"))
        System.Windows.Forms.Application.DoEvents()

        For i As Integer = 0 To lstDestinationEntries.Items.Count - 1
            ' With several rows selected, their HTML blocks are joined in row order.
            If lstDestinationEntries.GetSelected(i) Then item = item & locations(i)
        Next

        ' Late-bound call on the DOM document; the write appends to the blank page.
        obj = webInfo.Document.DomDocument
        obj.Write(item)
    End Sub

	Private Function FormatPhone(ByVal textValue As String) As String
		' "1234567890" becomes "(123) 456-7890", "1234567" becomes "123-4567", and other lengths
		' pass through unchanged.
		If Len(textValue) = 10 Then
            'Assume North America-looking phone number
			FormatPhone = "(" & Mid(textValue, 1, 3) & ") " & Mid(textValue, 4, 3) & "-" & Mid(textValue, 7)
		ElseIf Len(textValue) = 7 Then 
            'Assume North America-looking phone number
			FormatPhone = Mid(textValue, 1, 3) & "-" & Mid(textValue, 4)
		Else 
			'Unknown scheme.  Return string
			FormatPhone = textValue
		End If
    End Function

    Private Sub CmdSelect_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSelect.Click
        ' Closes with Cancel False only if some row is selected; otherwise a message shows and the
        ' form stays open.
        For i As Integer = 0 To lstDestinationEntries.Items.Count - 1
            If lstDestinationEntries.GetSelected(i) Then
                Cancel = False
                Me.Close()
                Return
            End If
        Next

        modGenericError.MsgBox(Lt("Please select an item or cancel"), MsgBoxStyle.Information, Lt("Select Item"))
    End Sub

    Private Sub LstDestinationEntries_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lstDestinationEntries.SelectedIndexChanged
        DisplayEntry()
    End Sub

End Class
