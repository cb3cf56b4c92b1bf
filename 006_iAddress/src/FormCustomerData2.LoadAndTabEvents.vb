' Runs the customer data form's startup, tab switching and seed record actions, and builds a
' one-line address summary for a seed record read from the settings database. Load sets the first
' enabled state of the add-to-file button, and Shown runs after it: it selects the stored page,
' loads seed records, the grids, the owner combo and the origin defaults, then may disable the
' delete and add buttons again. Switching tabs reloads either the owner combo or the seed records,
' each time through a new database connection.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Globalization

Partial Friend Class FormCustomerData2
    Inherits System.Windows.Forms.Form

    'Variable to store the Input Mask for the Customer Company Information Entry Telephone Number.
    'WARNING The string MUST match the telephone masks in the Customer Form.

    Public WithEvents SSTab1 As System.Windows.Forms.TabControl


    ''' <summary>
    ''' Returns each address part in brackets and upper case, e.g. address1 "12 main st", city
    ''' "ottawa", province "on", postalZip "k1a" gives "  [12 MAIN ST]  [OTTAWA, ON  K1A]".
    ''' </summary>
    Private Function GetFormattedNodeInfo(ByRef seedID As String) As String

        Dim infoReturned As String = ""

        Dim seedNumber As Long
        ' A non-numeric ID returns the empty string before any query runs, and only the parsed
        ' number, in invariant format, goes into the SQL text.
        If Not Long.TryParse(seedID, seedNumber) Then Return infoReturned

        'Access version ceases supporting Seed Sets.
        Dim sql As String = "SELECT firstName, lastName, name1, name2, name3, address1, address2, city, " &
            "province, postalZip FROM wlseedrecords WHERE ID = " & seedNumber.ToString(CultureInfo.InvariantCulture)

        Dim dtSeed As DataTable = DBOLE.GetDataTable(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "", sql)
        Dim cntRecs As Integer = dtSeed.Rows.Count
        If cntRecs = 0 Then Return infoReturned
        Dim row As DataRow
        ' This reads the first row only. An ID that matches no record returns an empty string.
        row = dtSeed.Rows(0)

        If Not String.IsNullOrWhiteSpace(row.Item("address1").ToString) Then infoReturned = infoReturned & "  [" & row.Item("address1").ToString.Trim.ToUpper & "]"
        If Not String.IsNullOrWhiteSpace(row.Item("address2").ToString) Then infoReturned = infoReturned & "  [" & row.Item("address2").ToString.Trim.ToUpper & "]"
        ' The city group is added if any one of its three parts has text, so the others show as
        ' blanks: city "Ottawa" alone gives "  [OTTAWA,   ]".
        If Not String.IsNullOrWhiteSpace(row.Item("city").ToString) OrElse Not String.IsNullOrWhiteSpace(row.Item("province").ToString) OrElse Not String.IsNullOrWhiteSpace(row.Item("postalZip").ToString) _
                Then infoReturned = infoReturned & "  [" & row.Item("city").ToString.Trim.ToUpper & ", " & row.Item("province").ToString.Trim.ToUpper & Space(2) & row.Item("postalZip").ToString.Trim.ToUpper & "]"

        row = Nothing
        Return infoReturned
    End Function

    Private Sub SSTab1_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles SSTab1.SelectedIndexChanged

        ' The test is on the selected page's TabIndex property, not on SelectedIndex.
        If SSTab1.SelectedTab.TabIndex = 1 Then
        ElseIf SSTab1.SelectedTab.TabIndex = 2 Then
            LoadCustomersToCombo(cmbPubOwner)
        ElseIf SSTab1.SelectedTab.TabIndex = 4 Then
            ' The connection is opened for this tab visit only and disposed when SetupSeedRecords
            ' returns.
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                SetupSeedRecords(db)
            End Using
        End If
    End Sub

    Private Sub TxtCountry_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtCountry.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Once the box holds two characters, every key except backspace (8) becomes character 0
        ' and is marked handled, so it never reaches the text.
        If txtCountry.Text.Length = 2 And KeyAscii <> 8 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub


    Private Sub FormCustomerData2_Shown(sender As Object, ev As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
        Dim stepCode As String = ""

        grdCustomer.ClearSelection()
        grdCustomer.Rows.Clear()


        ' The page is selected before any data is loaded, so a tab change handled above may run
        ' first.
        SSTab1.SelectedIndex = shownPage

        SetMainCustomerInformation()

        Try
            ' stepCode records the last step reached, so the error code shows which step failed,
            ' for example "IADD:2152_2_5" for the customer combo.
            stepCode = "_1"

            stepCode = "_2"
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                SetupSeedRecords(db)
            End Using

            stepCode = "_3"
            Call RefreshCustomerDataGrid()

            stepCode = "_4"
            Call RefreshPublicationGrid()

            stepCode = "_5"
            LoadCustomersToCombo(cmbPubOwner)

            stepCode = "_6"
            txtOriginCity.Text = modUSSettings.GetDefaultOriginCity
            stepCode = "_7"
            txtOriginState.Text = modUSSettings.GetDefaultOriginState
            stepCode = "_8"
            txtOriginZip.Text = modUSSettings.GetDefaultOriginZip
            stepCode = "_9"

            ' With no seed rows there is no row for delete or add to act on.
            If SeedRecordGrid.Rows.Count = 0 Then
                cmdDeleteSeed.Enabled = False
                cmdAddToFile.Enabled = False
            End If

            ' This runs after Load, so the sort state can switch off a button that Load enabled.
            If modStartUp.ImpFile.LastState = modSetProgramState.StateAfterSort Or modStartUp.ImpFile.LastState = modSetProgramState.StateAfterSort Then
                cmdAddToFile.Enabled = False
            End If
        Catch myException As Exception
            GenericException(myException, "IADD:2152_2" & stepCode)
        End Try

    End Sub


    Private Sub SeedRecordGrid2_DoubleClick(sender As Object, e As System.EventArgs) Handles SeedRecordGrid2.DoubleClick

        ' The next steps need exactly one selected row.
        If SeedRecordGrid2.SelectedRows.Count <> 1 Then Exit Sub

        SSTab1.SelectedIndex = 3
        SeedRecordGrid.ClearSelection()
        ' The row is picked by position, so this relies on both grids holding the same seed
        ' records in the same order.
        SeedRecordGrid.Rows(SeedRecordGrid2.SelectedRows(0).Index).Selected = True

    End Sub


    Private Sub CmdDeleteSeed_Click(sender As Object, e As System.EventArgs) Handles cmdDeleteSeed.Click
        If SeedRecordGrid.SelectedRows.Count <> 1 Then Exit Sub

        DeleteSeedRecordJSON()

        ' After the delete removes the last row, the buttons are disabled as they are at startup.
        If SeedRecordGrid.Rows.Count = 0 Then
            cmdDeleteSeed.Enabled = False
            cmdAddToFile.Enabled = False
        End If

        MsgBox(Lt("Record Deleted"), MsgBoxStyle.Information, "iAddress™")
    End Sub



    Private Sub ChkTelephoneInternational_CheckedChanged(sender As Object, e As EventArgs) Handles chkTelephoneInternational.CheckedChanged
        If chkTelephoneInternational.Checked Then
            ' An empty mask lets international numbers be typed freely; unchecking restores
            ' telephoneMask, whose text the entry must then fit.
            txttele.Mask = ""
        Else
            txttele.Mask = telephoneMask
        End If


    End Sub


    Private Sub FormCustomerData2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Adding to the file is enabled only when a job is loaded and its last state is not the
        ' after-sort state.
        If modStartUp.ImpFile.jobLoaded AndAlso modStartUp.ImpFile.LastState <> modSetProgramState.StateAfterSort AndAlso modStartUp.ImpFile.LastState <> modSetProgramState.StateAfterSort Then
            cmdAddToFile.Enabled = True
        Else
            cmdAddToFile.Enabled = False
        End If
    End Sub
End Class
