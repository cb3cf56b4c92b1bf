' Edits US postal addresses against a lookup service: a zip or state fills city and street lists,
' a chosen street or the GD, PO box and rural route buttons fill a grid of address ranges, and
' double-clicking a grid row writes the address into the edit fields. It can also browse, save,
' delete and revert rows of an import DataTable that is kept in step with the Access table
' addlist. GetRecord must run before UsLookupStart, because UsLookupStart enables the record
' buttons only when ViewTable is set and then blocks in ShowDialog. ViewTable and RecordIndex are
' shared by every record handler, currentZip by every grid lookup, and StreetsList and
' AltStreetsList must stay index-aligned with their list boxes.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Xml

Friend Class FormUSSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raw "~"-separated street entries (prefix, name, suffix, postfix), in the same order as the
    ''' readable text in lstStreets; DoStreetsLookup indexes this list with
    ''' lstStreets.SelectedIndex, so both must be filled together as PopulateStreets does.
    ''' </summary>
    Dim StreetsList As New List(Of String)
    ''' <summary>
    ''' Raw alternate street entries, index-aligned with lstAltStreet in the same way;
    ''' AlternateStreetLookup indexes this list with lstAltStreet.SelectedIndex.
    ''' </summary>
    Dim AltStreetsList As New List(Of String)
    ''' <summary>
    ''' Zip whose street list is loaded; the GD, PO box and rural route buttons and PopulateGrid
    ''' query this zip. It is assigned only when a street lookup returns a non-blank list, so after
    ''' a failed lookup it keeps the previous zip.
    ''' </summary>
    Dim currentZip As String
    ''' <summary>
    ''' Zip that lstCity was last filled from by PopulateCity; CmbState_SelectedValueChanged sets it
    ''' to Nothing, which tells Cmdselectcity_Click to take the zip from the end of the selected
    ''' city item instead.
    ''' </summary>
    Dim cityListZip As String
    ''' <summary>
    ''' Validity code taken from the record's VALID column or from the correction XML;
    ''' SetDataFromRecord maps V, C, U and G to status texts and CmdValid_Click maps U, V and C.
    ''' </summary>
    Dim valid As String

    ''' <summary>
    ''' Never assigned in this form, so the caller must set it before any lookup or validation
    ''' button is used.
    ''' </summary>
    Public USPostal As USAZip4
    ''' <summary>
    ''' Refreshed from ImpFile when the dialog starts and again after the options dialog closes.
    ''' </summary>
    Dim usCorOptions As USCorrectionOptions

    ''' <summary>
    ''' -1 means no record; every record handler checks this against ViewTable.Rows.Count before
    ''' indexing.
    ''' </summary>
    Dim RecordIndex As Integer = -1
    ''' <summary>
    ''' Holds the reference passed to GetRecord, so saves and deletes change the rows of the
    ''' caller's own table object.
    ''' </summary>
    Dim ViewTable As DataTable = Nothing

    ''' <summary>
    ''' Writes to the database first and mirrors the values into the in-memory row only after the
    ''' update succeeds, so a failed save leaves the row as it was; the database gets VALID='M', but
    ''' the row's VALID column is left unchanged.
    ''' </summary>
    Private Sub CmdAddressSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddressSave.Click
        If ViewTable Is Nothing OrElse RecordIndex < 0 OrElse RecordIndex >= ViewTable.Rows.Count Then
            Status.Text = Lt("No Input Record")
            Return
        End If

        'Update the database
        Try

            ' OleDb parameters bind by position, not by name, so the Add calls below must stay in
            ' the same order as the placeholders in this statement.
            Const updateStatement As String = "UPDATE [addlist] SET [ADD]=@add, [ADD2]=@add2, [CITY]=@city, [STATE]=@state, [ZIP]=@zip, [VALID]='M', [CARRIER_ROUTE]=@crroute WHERE [iAddressID]=@id"

            Using conn As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                Using updateCommand As New Data.OleDb.OleDbCommand(updateStatement, conn.connection)
                    updateCommand.Parameters.Add("@add", Data.OleDb.OleDbType.VarWChar).Value = txtAdd.Text
                    updateCommand.Parameters.Add("@add2", Data.OleDb.OleDbType.VarWChar).Value = txtAdd2.Text
                    updateCommand.Parameters.Add("@city", Data.OleDb.OleDbType.VarWChar).Value = txtCity.Text
                    updateCommand.Parameters.Add("@state", Data.OleDb.OleDbType.VarWChar).Value = txtState.Text
                    updateCommand.Parameters.Add("@zip", Data.OleDb.OleDbType.VarWChar).Value = txtZip.Text
                    updateCommand.Parameters.Add("@crroute", Data.OleDb.OleDbType.VarWChar).Value = lblCarrierRoute.Text
                    ' The WHERE clause matches on iAddressID, while the value is read from the
                    ' row's "ID" column.
                    updateCommand.Parameters.Add("@id", Data.OleDb.OleDbType.Integer).Value = FVI(ViewTable.Rows(RecordIndex), "ID")
                    updateCommand.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, "IADD:2201", Lt("Failed to save address"))
            Status.Text = Lt("Save Failed")
            Exit Sub
        End Try

        'Update the row
        Try
            ' Keeps the displayed row in line with the database so that CheckDPV and the
            ' navigation buttons see the saved text.
            With ViewTable.Rows(RecordIndex)
                .Item("ADD") = txtAdd.Text
                .Item("ADD2") = txtAdd2.Text
                .Item("CITY") = txtCity.Text
                .Item("STATE") = txtState.Text
                .Item("ZIP") = txtZip.Text
                .Item("CARRIER_ROUTE") = lblCarrierRoute.Text
            End With
        Catch ex As Exception
            GenericException(ex, "IADD:2201", Lt("Failed to update table"))
            Status.Text = Lt("Update Failed")
            Exit Sub
        End Try

        Status.Text = Lt("Address Saved")
    End Sub

    Private Sub CmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        DoClear()
    End Sub

    ''' <summary>
    ''' Clear the contents of the form
    ''' </summary>
    Public Sub DoClear()
        ' Leaves txtFirmName, txtStreetSearch, cmbState, currentZip and the street lists
        ' untouched, so later GD, PO box and rural route lookups still use the last zip.
        txtAdd.Text = String.Empty
        txtAdd2.Text = String.Empty
        txtCity.Text = String.Empty
        txtZip.Text = String.Empty
        txtState.Text = String.Empty
        Status.Text = String.Empty
        DisplayGrid.Rows.Clear()
        txtCitySearch.Text = String.Empty
        lstCity.Items.Clear()
        lstStreets.Items.Clear()
        lstAltStreet.Items.Clear()
        txtCorrectMessage.Text = String.Empty
        ' Each cleared text box raises TextChanged and runs CheckDPV, which may write lblZip4, so
        ' the label is cleared only after the text boxes.
        lblZip4.Text = String.Empty
        lblDP.Text = String.Empty
        lblCarrierRoute.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Deletes the current record from addlist and the table, then moves to the row that now sits
    ''' at the same index, or steps back one row if the last row was removed. With 3 rows, deleting
    ''' index 2 leaves 2 rows and index 1. Deleting the only row leaves index -1, and the form is
    ''' cleared.
    ''' </summary>
    Private Sub CmdDeleteRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteRecord.Click
        Try
            If ViewTable Is Nothing OrElse RecordIndex < 0 OrElse RecordIndex >= ViewTable.Rows.Count Then
                DoClear()
                Exit Sub
            End If

            If MsgBox(Lt("Are you sure you want to delete this record?"), MsgBoxStyle.YesNo, Lt("Confirm")) = MsgBoxResult.Yes Then

                'Delete from database
                Using conn As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                    Using deleteCommand As New Data.OleDb.OleDbCommand("DELETE FROM addlist WHERE iAddressID=@id", conn.connection)
                        deleteCommand.Parameters.Add("@id", Data.OleDb.OleDbType.Integer).Value = FVI(ViewTable.Rows(RecordIndex), "ID")
                        ' The row is removed from the table only after ExecuteNonQuery returns, so
                        ' a database error reaches the Catch with the table still intact.
                        deleteCommand.ExecuteNonQuery()
                    End Using
                    'Delete from table
                    ViewTable.Rows.RemoveAt(RecordIndex)
                    If RecordIndex >= ViewTable.Rows.Count Then
                        RecordIndex -= 1
                    End If
                    If RecordIndex < 0 Then
                        DoClear()
                    Else
                        SetDataFromRecord(ViewTable.Rows(RecordIndex))
                    End If
                End Using
            End If
        Catch ex As Exception
            GenericException(ex, "IADD:2202", Lt("Failed to delete record"))
        End Try
    End Sub

    ''' <summary>
    ''' Like the PO box and rural route buttons, clears the grid first, so an empty result leaves
    ''' the grid empty. The list is "|"-separated records of six "~" fields that go through
    ''' AddToGrid.
    ''' </summary>
    Private Sub CmdListGD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListGD.Click
        ResetGrid()
        Dim list As String

        'Retrieve Gd list for the current zip
        list = USPostal.getGD(currentZip)

        If Not String.IsNullOrWhiteSpace(list) Then
            PopulateGridCommon(list)
        End If
    End Sub

    Private Sub CmdListPOBoxes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListPOBoxes.Click
        ResetGrid()
        Dim list As String

        'Retrieve POBox list for the current zip
        list = USPostal.getPoBoxes(currentZip)

        If Not String.IsNullOrWhiteSpace(list) Then
            PopulateGridCommon(list)
        End If
    End Sub

    Private Sub CmdListRoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListRoute.Click
        ResetGrid()
        Dim list As String

        'Retrieve RR List for current zip
        list = USPostal.getRR(currentZip)

        If Not String.IsNullOrWhiteSpace(list) Then
            PopulateGridCommon(list)
        End If
    End Sub

    Private Sub CmdLookupStreets_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookupStreets.Click
        DoStreetsLookup()
    End Sub

    ''' <summary>
    ''' Loads the grid for the street selected in lstStreets by splitting its raw entry into the
    ''' four parts PopulateGrid expects. An entry that does not split into exactly four parts adds
    ''' nothing, and the grid stays cleared.
    ''' </summary>
    Private Sub DoStreetsLookup()
        ResetGrid()
        Dim streetname As String
        Dim preDir As String
        Dim postDir As String
        Dim suffix As String
        Dim indexSelected As Integer

        ' Check if we have a item selected
        indexSelected = lstStreets.SelectedIndex

        ' Validate the selected Index
        If indexSelected < 0 OrElse StreetsList Is Nothing OrElse String.IsNullOrWhiteSpace(StreetsList(indexSelected)) Then
            Exit Sub
        End If

        Dim parts() As String
        ' Empty fields are kept, so "~MAIN~ST~" gives four parts with an empty prefix and an empty
        ' postfix.
        parts = StreetsList(indexSelected).Split("~")
        If parts.Length = 4 Then
            'parts(0) = prefix
            preDir = parts(0)
            'parts(1) = street name
            streetname = parts(1)
            'parts(2) = suffix
            suffix = parts(2)
            'parts(3) = postfix
            postDir = parts(3)

            PopulateGrid(preDir, streetname, suffix, postDir)
        End If
    End Sub

    ''' <summary>
    ''' Loads streets, cities and the first street's addresses for the typed zip; a blank zip does
    ''' nothing.
    ''' </summary>
    Private Sub CmdLookupZipCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookupZipCode.Click
        Dim list As String

        'If Gotta zipcode, do a zipcode search
        If Trim(txtZip.Text) = "" Then
            Exit Sub
        End If

        SSTab2.SelectedIndex = 0
        list = USPostal.getStreets(txtZip.Text)
        'If NOT GOTTA LIST, TOO BAD BUBBAH
        If (Not String.IsNullOrWhiteSpace(list)) Then
            currentZip = txtZip.Text
            ' PopulateStreets selects index 0, so the DoStreetsLookup call below fills the grid
            ' for the first street.
            PopulateStreets(list)
            PopulateCity(txtZip.Text)
            DoStreetsLookup()
        Else
            ' Resetting the state box can raise its SelectedValueChanged handler, which refills
            ' lstCity, so lstCity is cleared after this line.
            cmbState.SelectedIndex = -1
            lstCity.Items.Clear()
            lstStreets.Items.Clear()
            txtCitySearch.Text = ""
            txtStreetSearch.Text = ""
            If DisplayGrid.SelectedRows.Count > 0 Then
                DisplayGrid.SelectedRows(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills lstCity with the "|"-separated entries for the zip and records the zip in cityListZip.
    ''' When the lookup returns a blank list, both lstCity and cityListZip keep their previous
    ''' contents.
    ''' </summary>
    Public Sub PopulateCity(ByRef zip As String)
        Dim list As String
        Dim parts() As String

        Me.Cursor = Cursors.WaitCursor

        ' get the list of cities for this zip
        list = USPostal.getCitiesByZIP(zip)
        ' Check if gotta list
        If Not String.IsNullOrWhiteSpace(list) Then
            ' Clear out the list box
            lstCity.Items.Clear()
            cityListZip = zip
            ' Break into individual cities
            parts = list.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
            For Each city In parts
                ' Add each city to the list
                lstCity.Items.Add(city)
            Next
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves forward one row; on the last row, or with no record loaded, it clears the form and
    ''' leaves RecordIndex unchanged. With 5 rows, index 3 moves to 4, and index 4 clears the form.
    ''' </summary>
    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        Try
            If ViewTable Is Nothing OrElse RecordIndex < 0 OrElse RecordIndex >= ViewTable.Rows.Count - 1 Then
                DoClear()
                Exit Sub
            End If
            RecordIndex += 1
            SetDataFromRecord(ViewTable.Rows(RecordIndex))
        Catch ex As Exception
            GenericException(ex, "IADD:2208", Lt("Failed to move to the next record"))
        End Try
    End Sub

    ''' <summary>
    ''' Moves back one row; at index 0 it clears the form instead, and RecordIndex stays 0.
    ''' </summary>
    Private Sub CmdPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrev.Click
        Try
            If ViewTable Is Nothing OrElse RecordIndex <= 0 OrElse RecordIndex >= ViewTable.Rows.Count Then
                DoClear()
                Exit Sub
            End If
            RecordIndex -= 1
            SetDataFromRecord(ViewTable.Rows(RecordIndex))
        Catch ex As Exception
            GenericException(ex, "IADD:2209", Lt("Failed to move to the previous record"))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the ORIG* columns of the current row without writing anything. The TextChanged
    ''' handlers then run CheckDPV, which blanks lblZip4 when the originals differ from the current
    ''' values; firm name, DP and carrier route are left as they were.
    ''' </summary>
    Private Sub CmdRevert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRevert.Click

        'Check file
        If Not ImpFile.jobLoaded Then
            Exit Sub
        End If

        If ViewTable Is Nothing OrElse RecordIndex < 0 OrElse RecordIndex >= ViewTable.Rows.Count Then
            DoClear()
            Exit Sub
        End If

        SetDataFromOriginalRecord(ViewTable.Rows(RecordIndex))

    End Sub

    ''' <summary>
    ''' Builds an address from the double-clicked range row: it finds the city and state, fills the
    ''' street line directly or through the street-number dialog, and then updates city, zip and
    ''' state, marking any changed field in red. Nothing happens when navigation is visible and the
    ''' status already says the address is valid or correct.
    ''' </summary>
    Private Sub DisplayGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DisplayGrid.CellDoubleClick
        If cmdNext.Visible AndAlso (UCase(Status.Text) = UCase(Lt("ADDRESS VALID")) Or UCase(Status.Text) = UCase(Lt("ADDRESS CORRECT"))) Then
            ' do nothing if address is already OK
            Exit Sub
        End If

        Dim cityState As String
        Dim row As Integer
        Dim city As String
        Dim state As String
        Dim zip5 As String
        Dim streetNo As String
        Dim streetName As String
        Dim QuestionNo As String
        Dim set_street As Boolean
        Dim pos As Integer
        Dim questionName As String
        Dim firstPart As String = ""
        Dim questionFirstPart As String
        Dim secondPart As String
        Dim length As Integer

        ' get row
        If DisplayGrid.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        row = DisplayGrid.SelectedCells(0).RowIndex

        ' Grid column layout comes from AddToGrid: 0 street number or range, 1 secondary range, 2
        ' street name, 3 zip, 5 text checked for "PO Box".
        zip5 = DisplayGrid.Item(3, row).Value.ToString
        streetName = DisplayGrid.Item(2, row).Value.ToString
        streetNo = DisplayGrid.Item(0, row).Value.ToString
        QuestionNo = DisplayGrid.Item(4, row).Value.ToString

        ' A range such as "100 to 198" is found by the localized "to". Only the number before it,
        ' "100", is sent to GetCityStateFromStreetZip, because a single address resolves to one
        ' city.
        pos = streetNo.IndexOf(Lt("to"))

        ' get city , state from street and zip
        If pos = -1 Then
            ' if it's a 1 to 1 address
            cityState = GetCityStateFromStreetZip("", streetName, zip5)
        Else
            ' if it's a range of addresses
            ' get the first number in the street range
            Dim firstStreetNo As String = streetNo.Substring(0, pos).Trim()
            ' get city and state from street, zip and firstStreetNo
            cityState = GetCityStateFromStreetZip(firstStreetNo, streetName, zip5)
        End If

        ' get the value length
        length = cityState.Length

        ' get city and state from cityState
        If length > 3 Then
            ' get state from the last 2 characters
            state = Mid(cityState, length - 1)
            ' get city from cityState
            city = Microsoft.VisualBasic.Left(cityState, length - 3)
        Else
            ' get state from zip5
            state = GetStateFromZip(zip5)
            city = cityState
        End If

        ' check if address is void then, user manually enters the address line 
        If DisplayGrid.Item(0, row).Value.ToString = "" And DisplayGrid.Item(1, row).Value.ToString = "" And DisplayGrid.Item(5, row).Value.ToString = "" Then
            ' fills only street names
            txtAdd.Text = DisplayGrid.Item(2, row).Value.ToString
            txtAdd.ForeColor = System.Drawing.Color.Red
            txtAdd2.Text = ""
        Else
            ' The street-number dialog is disposed at the end of this block, and its
            ' completeAddress is read several times inside it.
            Using getstreet_form As New FormSearchGetStreetNumber
                set_street = False
                If pos <> -1 Then
                    Dim tosearch As String = ""
                    ' get the first part of the address
                    firstPart = streetNo.Substring(0, pos).Trim()
                    ' remove the first part of the address from the street number
                    streetNo = streetNo.Substring(pos + 3).Trim()
                    ' get the second part of the address
                    pos = streetNo.IndexOf(" ")
                    If pos > -1 Then
                        tosearch = streetNo.Substring(0, pos).Trim()
                    End If
                    If firstPart = tosearch Then
                        streetNo = firstPart & " " & streetName
                        txtAdd.Text = streetNo
                        ' FromOle(255) gives red, the same highlight as Color.Red above.
                        txtAdd.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
                        set_street = True
                    Else
                        getstreet_form.SetStreetName(streetName)
                        getstreet_form.StartupStreet(Me)
                        ' don't set street again if canceling or receiving an answer from the dialog
                        If getstreet_form.completeAddress <> Le("CANCEL") Then
                            set_street = True
                            txtAdd.Text = ""
                            txtAdd2.Text = ""
                            txtAdd.Text = getstreet_form.completeAddress
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                If set_street Then
                    ' getting what is after the " to " in the street range
                    questionName = DisplayGrid.Item(1, row).Value.ToString

                    ' InStr is 1-based here. For "5 to 5", pos is 3, questionFirstPart is "5" and
                    ' Mid from 6 for one character is "5"; the two match, so the whole "5 to 5"
                    ' text is appended to the street line.
                    pos = InStr(questionName, Lt("to"), CompareMethod.Text)
                    If pos <> 0 Then
                        ' get the first part of the address
                        questionFirstPart = Trim(questionName.Substring(0, pos - 1))
                        ' get the second part of the address
                        secondPart = Trim(Mid(questionName, pos + 3, Len(questionFirstPart)))

                        If questionFirstPart = secondPart Then
                            txtAdd.Text = txtAdd.Text & " " & questionName
                            txtAdd.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
                        End If

                        ' check if the address is still void
                        If String.IsNullOrWhiteSpace(getstreet_form.completeAddress) Then
                            getstreet_form.txtStreetNumber.Text = firstPart
                            'streetname instead of  questionno
                            getstreet_form.SetStreetName(streetName)
                            txtAdd.Text = ""
                            txtAdd2.Text = ""
                            getstreet_form.StartupStreet(Me)
                            txtAdd.Text = getstreet_form.completeAddress
                            txtAdd.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
                        End If
                    End If
                End If

                ' set_street is still False only when column 0 held no range, so non-range rows
                ' always go through the dialog, with the apartment field preset when column 5
                ' mentions a PO Box.
                If String.IsNullOrWhiteSpace(getstreet_form.completeAddress) = True And set_street = False Then
                    If InStr(DisplayGrid.Item(5, row).Value.ToString, "PO Box", CompareMethod.Text) <> 0 Then
                        getstreet_form.txtAptPOUnit.Text = "PO BOX"
                    End If
                    getstreet_form.SetStreetName(streetName)
                    getstreet_form.StartupStreet(Me)
                    ' OK your transgressions are forgiven, 
                    txtAdd.Text = ""
                    txtAdd2.Text = ""
                    txtAdd.Text = getstreet_form.completeAddress
                    txtAdd.ForeColor = System.Drawing.Color.White
                End If
            End Using
        End If

        ' check if the city already exists in the cells of txtcity, txtstate, txtzip
        ' We have to do an insensitive case for city
        If UCase(txtCity.Text) <> city Then
            txtCity.Text = city
            txtCitySearch.Text = txtCity.Text
            TxtCitySearch_TextChanged(txtCitySearch, New System.EventArgs())
            ' ChangeFonts resets the other fields to black on each call, so when several of city,
            ' zip and state change, only the last one changed stays red. This also resets the red
            ' street line set above.
            ChangeFonts(System.Drawing.Color.Red, True)
        End If

        If txtZip.Text <> zip5 Then
            txtZip.Text = zip5
            ChangeFonts(System.Drawing.Color.Red, , True)
        End If

        If UCase(txtState.Text) <> state Then
            txtState.Text = state
            ChangeFonts(System.Drawing.Color.Red, , , True)
        End If

    End Sub

    ''' <summary>
    ''' Returns the state given a zip code.
    ''' </summary>
    ''' <param name="zip">A string zip code.</param>
    ''' <returns>Two letter state abreviation, or an empty string when the the zip isn't unique.</returns>
    Private Function GetStateFromZip(ByRef zip As String) As String
        Try
            Dim state As String = ""
            Dim parts() As String
            Dim states As String
            Me.Cursor = Cursors.WaitCursor
            states = USPostal.getStatesFromZip(zip)
            If Not String.IsNullOrWhiteSpace(states) Then
                parts = states.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                If parts.Length = 1 Then
                    state = parts(0)
                End If
            End If
            Return state
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Attempt to get a valid city/state from the street name and zip code.
    ''' </summary>
    ''' <param name="streetNumber">String address number.</param>
    ''' <param name="streetname">String street name.</param>
    ''' <param name="zip">String zip code.</param>
    ''' <returns>STring city state abbreviation or empty string when no unique match was found.</returns>
    Private Function GetCityStateFromStreetZip(ByRef streetNumber As String, ByRef streetname As String, ByRef zip As String) As String
        Try
            Me.Cursor = Cursors.WaitCursor

            'Get the city and state from the street name
            Dim citystate As String = String.Empty
            Dim xmlstring As String = String.Empty

            'Get all the cities for this zip
            Dim cities As String = USPostal.getCitiesByZIP(zip)

            If Not String.IsNullOrWhiteSpace(cities) Then
                Dim cityResults() As String = cities.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

                For Each city_cit In cityResults
                    ' For "SPRINGFIELD IL", drops the last three characters for the city and keeps
                    ' the last two for the state.
                    Dim thiscity As String = city_cit.Substring(0, city_cit.Length - 3)
                    Dim thisstate As String = city_cit.Substring(city_cit.Length - 2)

                    'Build an address using the street name and city_cit.  should result in an unambiguous answer
                    xmlstring = USPostal.DoSingleCorrection(streetNumber & " " & streetname, "", thiscity, thisstate, zip, "", "")

                    'Determine the validity of the address
                    Dim doc As New XmlDocument()
                    doc.LoadXml(xmlstring)

                    ' The absolute path matches only a root ADDRESS element; without one,
                    ' xmlstring keeps the raw XML and never equals V or C.
                    For Each node As XmlNode In doc.DocumentElement.SelectNodes("/ADDRESS")
                        xmlstring = node.SelectSingleNode("VALID").InnerText
                    Next

                    'Done.  This record will not have any more questions
                    If "V" = xmlstring OrElse "C" = xmlstring Then
                        'Return the address with the corrrected city and state
                        citystate = thiscity & " " & thisstate
                        Exit For
                    End If
                Next
            End If

            Return citystate

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Changes the cell foreground for the city, state, zip in the form.
    ''' </summary>
    ''' <param name="color">Font color.</param>
    ''' <param name="city">True to change the city.</param>
    ''' <param name="zip">True to change the zip.</param>
    ''' <param name="state">True to change the state.</param>
    ''' <param name="address">True to change the main address.</param>
    Public Sub ChangeFonts(color As Color, Optional city As Boolean = False, Optional zip As Boolean = False, Optional state As Boolean = False, Optional address As Boolean = False)
        txtCity.ForeColor = System.Drawing.Color.Black
        txtZip.ForeColor = System.Drawing.Color.Black
        txtState.ForeColor = System.Drawing.Color.Black
        txtAdd.ForeColor = System.Drawing.Color.Black

        If city Then
            txtCity.ForeColor = color
        End If

        If zip Then
            txtZip.ForeColor = color
        End If

        If state Then
            txtState.ForeColor = color
        End If

        If address Then
            txtAdd.ForeColor = color
        End If

    End Sub
    ''' <summary>
    ''' Loads streets and alternate streets for the zip of the selected city. lstCity double-clicks
    ''' also come here.
    ''' </summary>
    Private Sub Cmdselectcity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectCity.Click
        Try
            Dim list As String

            'If no item selected on the city list then take the famous goto Bangladesh
            If -1 = lstCity.SelectedIndex Then
                Exit Sub
            End If

            ' A list filled by zip holds "city ST" entries, so that zip is used instead.
            Dim cityZip As String = If(String.IsNullOrEmpty(cityListZip), Microsoft.VisualBasic.Right(lstCity.Items(lstCity.SelectedIndex).ToString(), 5), cityListZip)

            ' get the list of streets in this city
            list = USPostal.getStreets(cityZip)
            ' Check if gotta list
            If Not String.IsNullOrWhiteSpace(list) Then
                ' The city entry's zip is taken as above, and only a zip that has streets becomes
                ' currentZip.
                currentZip = cityZip
                PopulateStreets(list)
            Else
                ' otherwise, clean the street list
                lstStreets.Items.Clear()
            End If

            ' Get the Alternate Street List for this selected ZIP code
            list = USPostal.getAltStreets(cityZip)
            If Not String.IsNullOrWhiteSpace(list) Then
                ' if there are alternative street lists populate it
                PopulateAltStreets(list)
            Else
                ' otherwise, clean the street list
                lstAltStreet.Items.Clear()
            End If

        Catch ex As Exception
            GenericException(ex, "IADD:2210", Lt("Failed to load from city"))
        End Try

    End Sub

    ''' <summary>
    ''' Offers the courtesy-delivery option only when addlist holds more than one distinct ADD2
    ''' value, for example "" and "STE 2". Any query error is swallowed and leaves the flag False.
    ''' </summary>
    Private Sub CmdSetOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetOptions.Click

        Dim OffercourtesyDeliv As Boolean = False

        If ImpFile.jobLoaded Then
            Try
                'Check if there are different addresses in the input file
                Using conn As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                    Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cnt FROM (SELECT distinct [ADD2] FROM [addlist])", conn.connection)
                        Using rs As Data.OleDb.OleDbDataReader = cmd.ExecuteReader()
                            If rs.Read Then
                                OffercourtesyDeliv = (1 < FVI(rs, "cnt"))
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception

            End Try
        End If

        Using corOpt As New FormUSCorrectOptions()
            corOpt.ShowCorrectionOptions(Me, OffercourtesyDeliv)
        End Using

        ' The options dialog changes options on ImpFile, so the local copy is read again after it
        ' closes.
        usCorOptions = ImpFile.USCorrectionOptions

    End Sub

    ''' <summary>
    ''' Sends the edited fields to DoSingleCorrection and copies the corrected fields from the
    ''' returned XML back into the form. Errors jump to HERE and are reported through GenericError.
    ''' </summary>
    Private Sub CmdValid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdValid.Click
        On Error GoTo HERE

        ' The zip+4 is appended with no separator only when lblZip4 is not blank.
        Dim tempAddress As String = USPostal.DoSingleCorrection(txtAdd.Text, txtAdd2.Text, txtCity.Text, txtState.Text, txtZip.Text & If(String.IsNullOrWhiteSpace(lblZip4.Text), String.Empty, lblZip4.Text), txtFirmName.Text, String.Empty)

        'Return in the form of an XML document
        Dim doc As New XmlDocument()
        doc.LoadXml(tempAddress)

        ' Only a root ADDRESS element matches, so this loop runs at most once.
        For Each node As XmlNode In doc.DocumentElement.SelectNodes("/ADDRESS")
            valid = node.SelectSingleNode("VALID").InnerText
            ' Each assignment raises TextChanged and runs CheckDPV; lblZip4 is cleared in the
            ' loop, and the CheckDPV call after it restores the row's ZIP_4 only if every field
            ' still matches the record.
            txtAdd.Text = node.SelectSingleNode("ADDRESS1").InnerText
            txtAdd2.Text = node.SelectSingleNode("ADDRESS2").InnerText
            txtState.Text = node.SelectSingleNode("STATE").InnerText
            txtCity.Text = node.SelectSingleNode("CITY").InnerText
            txtZip.Text = node.SelectSingleNode("ZIP").InnerText
            lblZip4.Text = String.Empty
            txtFirmName.Text = node.SelectSingleNode("FIRMNAME").InnerText
            lblCarrierRoute.Text = node.SelectSingleNode("CR").InnerText
            lblDP.Text = ""
        Next

        'Update the display based on the i/o record
        CheckDPV()

        ' Codes other than U, V and C leave the previous status text in place.
        If UCase(valid) = "U" Then
            Status.Text = Lt("Address not Valid")
        ElseIf UCase(valid) = "V" Then
            Status.Text = Lt("Zip Range Valid, pending DPV correction")
        ElseIf UCase(valid) = "C" Then
            Status.Text = Lt("Zip Range Corrected, pending DPV correction")
        End If
        Exit Sub
HERE:
        GenericError(Err, "IADD:3211")
    End Sub

    ''' <summary>
    ''' Startup up the form for US Lookup
    ''' </summary>
    ''' <param name="parent">Parent window.</param>
    Public Sub UsLookupStart(ByRef parent As System.Windows.Forms.Form)
        Dim closedADO As Boolean

        Try

            closedADO = ImpFile.CloseADO()

            UpdateCaptions(Me)

            ResetGrid()
            SetCorrectionOptions()

            If Not ViewTable Is Nothing Then
                If ImpFile.LastState = ImportFile.JobSourceEnum.DBclone Or ImpFile.LastState = ImportFile.JobSourceEnum.ExcelFile Then
                    'Add input form gotta customer record
                    cmdAddressSave.Enabled = True
                    cmdDeleteRecord.Enabled = True
                    cmdRevert.Enabled = True
                Else
                    cmdAddressSave.Enabled = False
                    cmdDeleteRecord.Enabled = False
                    cmdRevert.Enabled = False
                End If
                cmdNext.Enabled = True
                cmdPrev.Enabled = True
            End If

            'We will add every single state to the option.  This includes all the territories too
            cmbState.Items.Add("Alabama, AL")
            cmbState.Items.Add("Alaska, AK")
            cmbState.Items.Add("American Samoa, AS")
            cmbState.Items.Add("Arizona, AZ")
            cmbState.Items.Add("Arkansas, AR")
            cmbState.Items.Add("California, CA")
            cmbState.Items.Add("Colorado, CO")
            cmbState.Items.Add("Connecticut, CT")
            cmbState.Items.Add("Delaware, DE")
            cmbState.Items.Add("District of Columbia, DC")
            cmbState.Items.Add("Federated States of Micronesia, FM")
            cmbState.Items.Add("Florida, FL")
            cmbState.Items.Add("Georgia, GA")
            cmbState.Items.Add("Guam, GU")
            cmbState.Items.Add("Hawaii, HI")
            cmbState.Items.Add("Idaho, ID")
            cmbState.Items.Add("Illinois, IL")
            cmbState.Items.Add("Indiana, IN")
            cmbState.Items.Add("Iowa, IA")
            cmbState.Items.Add("Kansas, KS")
            cmbState.Items.Add("Kentucky, KY")
            cmbState.Items.Add("Louisiana, LA")
            cmbState.Items.Add("Maine, ME")
            cmbState.Items.Add("Marshall Islands, MH")
            cmbState.Items.Add("Maryland, MD")
            cmbState.Items.Add("Massachusetts, MA")
            cmbState.Items.Add("Michigan, MI")
            cmbState.Items.Add("Minnesota, MN")
            cmbState.Items.Add("Mississippi, MS")
            cmbState.Items.Add("Missouri, MO")
            cmbState.Items.Add("Montana, MT")
            cmbState.Items.Add("Nebraska, NE")
            cmbState.Items.Add("Nevada, NV")
            cmbState.Items.Add("New Hampshire, NH")
            cmbState.Items.Add("New Jersey, NJ")
            cmbState.Items.Add("New Mexico, NM")
            cmbState.Items.Add("New York, NY")
            cmbState.Items.Add("North Carolina, NC")
            cmbState.Items.Add("North Dakota, ND")
            cmbState.Items.Add("Northern Mariana Islands, MP")
            cmbState.Items.Add("Ohio, OH")
            cmbState.Items.Add("Oklahoma, OK")
            cmbState.Items.Add("Oregon, OR")
            cmbState.Items.Add("Palau, PW")
            cmbState.Items.Add("Pennsylvania, PA")
            cmbState.Items.Add("Puerto Rico, PR")
            cmbState.Items.Add("Rhode Island, RI")
            cmbState.Items.Add("South Carolina, SC")
            cmbState.Items.Add("South Dakota, SD")
            cmbState.Items.Add("Tennessee, TN")
            cmbState.Items.Add("Texas, TX")
            cmbState.Items.Add("Utah, UT")
            cmbState.Items.Add("Vermont, VT")
            cmbState.Items.Add("Virgin Islands, VI")
            cmbState.Items.Add("Virginia, VA")
            cmbState.Items.Add("Washington, WA")
            cmbState.Items.Add("West Virginia, WV")
            cmbState.Items.Add("Wisconsin, WI")
            cmbState.Items.Add("Wyoming, WY")
            cmbState.Items.Add("Armed Forces Americas, AA")
            cmbState.Items.Add("Armed Forces Europe, AE")
            cmbState.Items.Add("Armed Forces Pacific, AP")

            ' Blocks until the form closes, so the Finally reopens ADO only after the user is
            ' done.
            ShowDialog(parent)

            Exit Sub
        Catch ex As Exception
            GenericException(ex, "IADD:2212", "US Lookup", "US Lookup")
        Finally
            If closedADO Then
                ImpFile.OpenADO()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds a grid row only when the record splits into exactly six "~" fields; any other record is
    ''' dropped without notice.
    ''' </summary>
    Private Sub AddToGrid(ByRef addressRec As String)
        Dim parts() As String = addressRec.Split("~")
        If parts.Length = 6 Then
            DisplayGrid.Rows.Add(parts)
        End If
    End Sub

    Private Sub ResetGrid()
        DisplayGrid.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Each edit of an address field reruns CheckDPV, so lblZip4 blanks as soon as the text differs
    ''' from the loaded record.
    ''' </summary>
    Private Sub TxtAdd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAdd.TextChanged
        CheckDPV()
    End Sub

    Private Sub TxtAdd2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAdd2.TextChanged
        CheckDPV()
    End Sub

    Private Sub TxtCity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCity.TextChanged
        CheckDPV()
    End Sub

    ''' <summary>
    ''' Selects the first city that starts with the trimmed search text; Option Compare Text makes
    ''' the test case-insensitive. The length guard prevents Substring from failing on shorter
    ''' items. An empty search matches the first item.
    ''' </summary>
    Private Sub TxtCitySearch_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCitySearch.TextChanged
        Dim count As Integer

        For count = 0 To lstCity.Items.Count - 1
            If lstCity.Items(count).ToString.Length >= txtCitySearch.Text.Trim.Length AndAlso lstCity.Items(count).ToString.Substring(0, txtCitySearch.Text.Trim.Length) = txtCitySearch.Text.Trim.ToUpper Then
                lstCity.SetSelected(count, True)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces StreetsList and rebuilds lstStreets from the "|"-separated entries. The display
    ''' text turns "~" into spaces, trims, and collapses one run of double spaces, so "N~MAIN~~E"
    ''' shows as "N MAIN E" and "~MAIN~ST~" as "MAIN ST".
    ''' </summary>
    Private Sub PopulateStreets(ByRef list As String)
        Dim streets() As String
        Me.Cursor = Cursors.WaitCursor
        lstStreets.Items.Clear()

        StreetsList = New List(Of String)

        ' Break into individual streets
        streets = list.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

        For Each street In streets
            StreetsList.Add(street)
            ' Add readable street to the list
            lstStreets.Items.Add(street.Replace("~", " ").Trim.Replace("  ", " "))
        Next
        lstStreets.SelectedIndex = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Does not clear the grid, so callers reset it first.
    ''' </summary>
    Private Sub PopulateGridCommon(ByRef addressList As String)
        Dim addresses() As String

        ' Break into individual addresses
        addresses = addressList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
        For Each addrs In addresses
            'populate row with fields of temp record
            AddToGrid(addrs)
        Next
    End Sub

    Private Sub TxtFirmName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFirmName.TextChanged
        CheckDPV()
    End Sub

    Private Sub TxtState_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtState.TextChanged
        CheckDPV()
    End Sub

    ''' <summary>
    ''' Same prefix selection as the city search, applied to the readable street texts.
    ''' </summary>
    Private Sub TxtStreetSearch_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStreetSearch.TextChanged
        Dim index As Integer

        For index = 0 To lstStreets.Items.Count - 1
            If lstStreets.Items(index).ToString.Length >= txtStreetSearch.Text.Trim.Length AndAlso lstStreets.Items(index).ToString.Substring(0, txtStreetSearch.Text.Trim.Length) = txtStreetSearch.Text.Trim.ToUpper Then
                lstStreets.SetSelected(index, True)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Get the record from the address table to display.
    ''' </summary>
    ''' <param name="table">Table to pull records from.</param>
    ''' <param name="rowIndex">Index of the row to use.</param>
    ''' <returns>True when it succeeds.</returns>
    Public Function GetRecord(ByRef table As DataTable, ByVal rowIndex As Integer) As Boolean
        If table Is Nothing Then
            Return False
        End If

        ViewTable = table
        RecordIndex = rowIndex

        Try
            SetDataFromRecord(table.Rows(rowIndex))
            Return True
        Catch ex As Exception
            GenericException(ex, "IADD:2220", Lt("Failed to load record"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The text assignments each run CheckDPV, and lblZip4 is set last from ZIP_4 so the label ends
    ''' with the record's value either way. VALID codes other than V, C, U and G, such as the 'M'
    ''' written by a save, give an empty status.
    ''' </summary>
    Private Sub SetDataFromRecord(ByRef row As DataRow)
        txtAdd.Text = FVS(row, "ADD")
        txtAdd2.Text = FVS(row, "ADD2")
        txtCity.Text = FVS(row, "CITY")
        txtState.Text = FVS(row, "STATE")
        txtZip.Text = FVS(row, "ZIP")
        valid = FVS(row, "VALID")
        txtFirmName.Text = FVS(row, "FIRM_NAME")

        Select Case UCase(valid)
            Case "V"
                Status.Text = Lt("Address Valid")
            Case "C"
                Status.Text = Lt("Address Corrected")
            Case "U"
                Status.Text = Lt("Address UnCorrectable")
            Case "G"
                Status.Text = Lt("Address Foreign")
            Case Else
                Status.Text = String.Empty
        End Select

        lblZip4.Text = FVS(row, "ZIP_4")
        lblDP.Text = FVS(row, "DELIVERY_POINT")
        lblCarrierRoute.Text = FVS(row, "CARRIER_ROUTE")
    End Sub

    ''' <summary>
    ''' Only the five address fields have ORIG* columns; the status and labels are not changed here.
    ''' </summary>
    Private Sub SetDataFromOriginalRecord(ByRef row As DataRow)
        txtAdd.Text = FVS(row, "ORIGADD")
        txtAdd2.Text = FVS(row, "ORIGADD2")
        txtCity.Text = FVS(row, "ORIGCITY")
        txtState.Text = FVS(row, "ORIGSTATE")
        txtZip.Text = FVS(row, "ORIGZIP")
    End Sub

    Private Sub SetCorrectionOptions()
        'Get the correction options for the input file
        usCorOptions = ImpFile.USCorrectionOptions
    End Sub

    ''' <summary>
    ''' Same format and display rules as PopulateStreets, applied to AltStreetsList and
    ''' lstAltStreet.
    ''' </summary>
    Private Sub PopulateAltStreets(ByRef streetList As String)
        Dim streets() As String
        Me.Cursor = Cursors.WaitCursor
        lstAltStreet.Items.Clear()

        AltStreetsList = New List(Of String)

        ' Break into individual alternate streets
        streets = streetList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

        For Each street In streets
            AltStreetsList.Add(street)
            ' Add readable street to the list
            lstAltStreet.Items.Add(street.Replace("~", " ").Trim.Replace("  ", " "))
        Next
        lstAltStreet.SelectedIndex = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Get all the addresses for a given prefix,name,postfix,suffix combination with
    ''' low,high,single,odd,even values.
    ''' </summary>
    Private Sub PopulateGrid(ByRef preDir As String, ByRef streetname As String, ByRef suffix As String, ByRef postDir As String)
        On Error GoTo HERE

        Me.Cursor = Cursors.WaitCursor

        'Get the list of single family addresses
        Dim addressList As String = USPostal.getStreetExtended(preDir, streetname, suffix, postDir, currentZip, "S")

        If Not String.IsNullOrWhiteSpace(addressList) Then
            Dim addresses() As String = addressList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
            For Each addr In addresses
                'Add list to the grid
                'populate row with fields of temp record
                AddToGrid(addr)
            Next
        End If

        'Get the list of High range
        addressList = USPostal.getStreetExtended(preDir, streetname, suffix, postDir, currentZip, "H")

        If Not String.IsNullOrWhiteSpace(addressList) Then
            Dim addresses() As String = addressList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
            For Each addr In addresses
                'Add the list to the grid
                'populate row with fields of temp record
                AddToGrid(addr)
            Next
        End If

        'Get the list of Low range
        addressList = USPostal.getStreetExtended(preDir, streetname, suffix, postDir, currentZip, "F")

        If Not String.IsNullOrWhiteSpace(addressList) Then
            Dim addresses() As String = addressList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
            For Each addr In addresses
                'Add the list to the grid
                'populate row with fields of temp record
                AddToGrid(addr)
            Next
        End If

        Me.Cursor = Cursors.Default
        Exit Sub
HERE:
        GenericError(Err, "IADD:2223")
    End Sub

    ''' <summary>
    ''' Selects the combo item whose last two characters match the state code, case-insensitively.
    ''' Selecting an item raises the state box handler, which reloads lstCity.
    ''' </summary>
    Private Sub SelectState(ByRef state As String)
        Dim index As Integer

        For index = 0 To cmbState.Items.Count - 1
            If UCase(Microsoft.VisualBasic.Right(Trim(cmbState.Items(index).ToString), 2)) = UCase(state) Then
                cmbState.SelectedIndex = index
                Exit For
            End If
        Next

    End Sub

    Private Sub TxtZip_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtZip.TextChanged
        CheckDPV()
    End Sub

    ''' <summary>
    ''' Compares each trimmed field with the loaded row, case-insensitively under Option Compare
    ''' Text. If every field matches, lblZip4 shows the row's ZIP_4 again; if any differs, lblZip4
    ''' is blanked because the stored zip+4 no longer applies. With no valid record, lblZip4 is left
    ''' alone.
    ''' </summary>
    Private Sub CheckDPV()
        'Updating values on the import record?
        Dim changed As Boolean

        If ViewTable Is Nothing OrElse RecordIndex < 0 OrElse RecordIndex >= ViewTable.Rows.Count Then
            Exit Sub
        End If

        Dim row As DataRow = ViewTable.Rows(RecordIndex)

        If txtAdd.Text.Trim <> FVS(row, "ADD") Then
            changed = True
        End If

        If txtAdd2.Text.Trim <> FVS(row, "ADD2") Then
            changed = True
        End If

        If txtCity.Text.Trim <> FVS(row, "CITY") Then
            changed = True
        End If

        If txtState.Text.Trim <> FVS(row, "STATE") Then
            changed = True
        End If

        If txtZip.Text.Trim <> FVS(row, "ZIP") Then
            changed = True
        End If

        If txtFirmName.Text.Trim <> FVS(row, "FIRM_NAME") Then
            changed = True
        End If

        If Not changed Then
            lblZip4.Text = FVS(row, "ZIP_4")
            Exit Sub
        End If
        lblZip4.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Lists the cities of the selected state, read from the last two characters of the combo text.
    ''' cityListZip is set to Nothing so that city selection takes the zip from each item's last
    ''' five characters. DoEvents lets the wait cursor show before the lookup runs.
    ''' </summary>
    Private Sub CmbState_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbState.SelectedValueChanged
        Dim list() As String
        Dim city As String
        Dim state As String

        state = Microsoft.VisualBasic.Right(cmbState.Text, 2)
        lstCity.Items.Clear()
        cityListZip = Nothing
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        list = USPostal.getCities(state).Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
        For Each city In list
            lstCity.Items.Add(city)
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens on the first tab, as CmdLookupZipCode_Click also does.
    ''' </summary>
    Private Sub FormUSSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SSTab2.SelectedIndex = 0
    End Sub

    Private Sub LstStreets_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStreets.DoubleClick
        ' same as the press of the button
        DoStreetsLookup()
    End Sub

    Private Sub LstAltStreet_DoubleClick(sender As Object, e As EventArgs) Handles lstAltStreet.DoubleClick
        AlternateStreetLookup()
    End Sub

    Private Sub CmdLookupAlts_Click(sender As Object, e As EventArgs) Handles cmdLookupAlts.Click
        AlternateStreetLookup()
    End Sub

    ''' <summary>
    ''' Look up addresses for the selected alternate street
    ''' </summary>
    Private Sub AlternateStreetLookup()
        ResetGrid()
        Dim streetname As String
        Dim predir As String
        Dim postDir As String
        Dim suffix As String
        Dim itemSelected As Integer

        ' Check if we have a item selected
        If lstAltStreet.SelectedItem IsNot Nothing Then
            itemSelected = lstAltStreet.SelectedIndex
        Else
            MsgBox(Lt("No street selected"), MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        ' Validate the selected Index
        If itemSelected < 0 OrElse String.IsNullOrWhiteSpace(AltStreetsList(itemSelected)) Then
            Exit Sub
        End If

        Dim parts() As String
        parts = AltStreetsList(itemSelected).Split("~")
        If parts.Length = 4 Then
            'parts(0) = prefix
            predir = parts(0)
            'parts(1) = street name
            streetname = parts(1)
            'parts(2) = suffix
            suffix = parts(2)
            'parts(3) = postfix
            postDir = parts(3)

            PopulateGrid(predir, streetname, suffix, postDir)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a city works the same as pressing the select button.
    ''' </summary>
    Private Sub LstCity_DoubleClick(sender As Object, e As EventArgs) Handles lstCity.DoubleClick
        Cmdselectcity_Click(cmdSelectCity, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Closing ends ShowDialog in UsLookupStart, which then reopens ADO if it had closed it.
    ''' </summary>
    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub
End Class
