' Handles the customer-data dialog's saving, publication removal, seed-record editing and
' seed-group tree. The save path writes the form fields to the default customer, reloads them into
' the form and stores origin defaults. Seed records live in two tables of the temporary OleDb
' database, which SetupSeedRecords creates when missing and then reads to rebuild both lstGroups
' and the seed grids. Tree nodes carry their identity in Name: "key" plus the group id for groups,
' plus "-" and the record id for seed records. Every tree handler parses that scheme to tell the
' two kinds apart. Option Compare Text makes the string comparisons here, including Select Case
' and InStr, ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Microsoft.Web.WebView2.WinForms

Partial Friend Class FormCustomerData2
    Inherits System.Windows.Forms.Form

#Region "Publications"

    ''' <summary>
    ''' Column 0 holds the publication and column 1 the customer id; each selected row is removed
    ''' through its own Customer instance.
    ''' </summary>
    Private Sub CmdRemoveFromPubs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveFromPubs.Click
        For Each row As DataGridViewRow In grdPublication.SelectedRows
            Dim cust As New Customer(row.Cells.Item(1).Value.ToString)
            cust.DeleteUSPSPublication(row.Cells.Item(0).Value.ToString)
            ' Deselecting as each row is handled is purely visual; the grid is reloaded only once,
            ' after the loop.
            row.Selected = False
        Next
        RefreshPublicationGrid()
    End Sub

    ''' <summary>
    ''' Validates the name length, saves the default customer, reloads the form from storage and
    ''' stores the origin city, state and zip defaults before closing.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        Try
            ' When a job is open, its sort options take the office-of-deposit and tax fields
            ' first; Close does not leave the method, so the customer save below still runs.
            If currentJob Then
                currentJob = False
                ImpFile.CASortOptions.officeOfDeposit = (txtofficeof.Text)
                ImpFile.CASortOptions.officeOfDepositPC = (txtOfficeOfDepPC.Text)
                ImpFile.CASortOptions.officeOfDepositSiteNumber = (txtOfficeOfDepositSiteNumber.Text)
                ImpFile.CASortOptions.taxRate = GetAnySingle((txtTaxRate.Text))
                Close()
            End If

            ' The 50-character limit is checked on the trimmed name, so padding spaces do not
            ' count, while the untrimmed text is what SaveDefaultCustomer stores.
            If Trim(txtname.Text).Length > 50 Then
                MsgBox("Company Name too long.", MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If

            ' An empty or whitespace result means success; any other text is the message to show,
            ' and the form stays open.
            Dim errorMessage = SaveDefaultCustomer()
            If Not String.IsNullOrWhiteSpace(errorMessage) Then
                MsgBox(errorMessage, MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If

            ' Reloads the fields from the saved customer so they show what storage now holds, such
            ' as the phone number reduced to digits.
            SetMainCustomerInformation()

            modUSSettings.SetDefaultOriginCity(Trim(txtOriginCity.Text))
            modUSSettings.SetDefaultOriginState(Trim(txtOriginState.Text))
            modUSSettings.SetDefaultOriginZip(Trim(txtOriginZip.Text))
            Close()

        Catch ex As Exception
            GenericException(ex, "IADD:2151")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form into the customer built from 0 and returns UpdateCustomer's result, or a
    ''' message when the company name is blank.
    ''' </summary>
    Private Function SaveDefaultCustomer() As String

        Dim cust As New Customer(0)
        ' Fails before any field is copied, so a whitespace-only name never reaches
        ' UpdateCustomer.
        If (String.IsNullOrWhiteSpace(txtname.Text)) Then

            Return Lt("A company name must be entered.")
        End If

        'Fill Out the Customer Information
        cust.jsonCustomer.customername = txtname.Text
        cust.jsonCustomer.contactname = txtMainContactName.Text
        ' International numbers are stored with a leading "i"; SetMainCustomerInformation relies
        ' on that prefix to choose the unmasked display when reading them back.
        If chkTelephoneInternational.Checked Then
            cust.jsonCustomer.telephonenum = "i" & txttele.Text
        Else
            cust.jsonCustomer.telephonenum = txttele.Text
        End If
        cust.jsonCustomer.address = txtcustomeradd.Text
        cust.jsonCustomer.officeofdeposit = txtofficeof.Text
        cust.jsonCustomer.officepc = txtOfficeOfDepPC.Text
        cust.jsonCustomer.officesitenumber = txtOfficeOfDepositSiteNumber.Text

        cust.jsonCustomer.email = Trim(txtEmail.Text)
        ' The id is trimmed and upper-cased, so " ab12 " is stored as "AB12".
        cust.jsonCustomer.tousid = txtMainTOUID.Text.Trim.ToUpper
        cust.jsonCustomer.taxrate = GetAnyNumber(txtTaxRate.Text)

        cust.jsonCustomer.city = txtCity.Text
        cust.jsonCustomer.prov = txtProv.Text
        cust.jsonCustomer.pc = txtPC.Text
        cust.jsonCustomer.country = txtCountry.Text
        cust.jsonCustomer.type = "I"

        Return cust.UpdateCustomer

    End Function

    ''' <summary>
    ''' Opens the add-customer dialog for id 0; the grid is refreshed for any return value except 2.
    ''' </summary>
    Private Sub CmdAddCustomer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddCustomer.Click
        Using frmAddCust As New FormCustomerAdd
            If 2 <> frmAddCust.ViewCustomer(Me, 0) Then
                RefreshCustomerDataGrid()
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Adds a seed record: the dialog fills an empty record, and id 0 tells UpdateSeedRecordJSON to
    ''' store it as new.
    ''' </summary>
    Private Sub CmdSaveSeed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveSeed.Click
        Dim seedRecord As New AddRecordsFields

        Try

            ' The three seed buttons stay disabled while the modal dialog is open; Finally
            ' re-enables them even on the early Return.
            cmdSaveSeed.Enabled = False
            cmdEditSeed.Enabled = False
            cmdDeleteSeed.Enabled = False


            Using frmAddSeed As New FormCustomerSeedAdd
                ' A return of 2 leaves without saving; the Finally block still restores the
                ' buttons and cursor.
                If 2 = frmAddSeed.AddEditSeed(Me, seedRecord) Then
                    Return
                End If

            End Using
            UpdateSeedRecordJSON(0, seedRecord)

        Finally

            cmdSaveSeed.Enabled = True
            cmdEditSeed.Enabled = True
            cmdDeleteSeed.Enabled = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Edits the single selected seed row, loading it through LoadFromRow and saving it back under
    ''' its existing id.
    ''' </summary>
    Private Sub CmdEditSeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSeed.Click

        ' Zero or several selected rows do nothing, since one id is needed.
        If SeedRecordGrid.SelectedRows.Count <> 1 Then
            Return
        End If

        ' The id comes from the named column, so reordering the grid columns does not change which
        ' record is saved.
        Dim id As Integer = GetAnyInteger(SeedRecordGrid.SelectedRows(0).Cells("id").Value.ToString)

        Dim seedRecord As AddRecordsFields = LoadFromRow(SeedRecordGrid.SelectedRows(0))

        Try

            cmdSaveSeed.Enabled = False
            cmdEditSeed.Enabled = False
            cmdDeleteSeed.Enabled = False


            Using frmAddSeed As New FormCustomerSeedAdd
                If 2 = frmAddSeed.AddEditSeed(Me, seedRecord) Then
                    Return
                End If

            End Using
            UpdateSeedRecordJSON(id, seedRecord)

        Finally

            cmdSaveSeed.Enabled = True
            cmdEditSeed.Enabled = True
            cmdDeleteSeed.Enabled = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a seed record from a grid row's named cells, trimming each value; a DBNull cell
    ''' becomes an empty string through ToString.
    ''' </summary>
    Private Function LoadFromRow(ByRef row As DataGridViewRow) As AddRecordsFields

        Dim seedRecord As AddRecordsFields = New AddRecordsFields

        With row.Cells
            seedRecord.FNAM = .Item("firstName").Value.ToString.Trim
            seedRecord.LNAM = .Item("lastName").Value.ToString.Trim
            seedRecord.NAME1 = .Item("name1").Value.ToString.Trim
            seedRecord.name2 = .Item("name2").Value.ToString.Trim
            seedRecord.name3 = .Item("name3").Value.ToString.Trim
            seedRecord.ADD = .Item("address1").Value.ToString.Trim
            seedRecord.add2 = .Item("address2").Value.ToString.Trim
            seedRecord.city = .Item("city").Value.ToString.Trim
            seedRecord.PROV_STATE = .Item("province").Value.ToString.Trim
            seedRecord.PC_ZIP = .Item("postalZip").Value.ToString.Trim
        End With
        Return seedRecord
    End Function

    ' The page that Shown selects: the first unless FormLoadToTab asks for another.
    Private shownPage As Short

    ''' <summary>
    ''' Opens the dialog modally on the requested tab, optionally hiding every other tab when that
    ''' tab is visible.
    ''' </summary>
    Public Sub FormLoadToTab(ByRef tabNum As Short, Optional ByRef isolatePage As Boolean = False)
        Try
            ' An index at or past the page count leaves the tabs as they are, but the dialog is
            ' still shown.
            If tabNum < SSTab1.TabPages.Count Then
                If SSTab1.TabPages(tabNum).Visible Then
                    If isolatePage Then

                        ' Hides every other page so that only the requested one remains reachable.
                        For iCount = 0 To SSTab1.TabPages.Count - 1
                            If iCount <> tabNum Then
                                SSTab1.TabPages(iCount).Visible = False
                            End If
                        Next
                    End If
                    SSTab1.SelectedIndex = tabNum
                End If

                ' The page is forced visible and selected whether or not the visibility check
                ' above passed.
                SSTab1.TabPages(tabNum).Visible = True
                SSTab1.SelectedIndex = tabNum
                shownPage = tabNum
            End If
            ' ShowDialog blocks until the form closes, so the caller resumes only after the user
            ' finishes here.
            ShowDialog()

        Catch ex As Exception
            GenericException(ex, "IADD:2152", Lt("Failed to load customer data"))
        End Try
    End Sub

    ''' <summary>
    ''' Fills the main customer fields from the customer built from 0; any exception is reported
    ''' instead of passed up.
    ''' </summary>
    Private Sub SetMainCustomerInformation()
        Try
            Dim cust As New Customer(0)
            If cust Is Nothing Then Return
            If cust.jsonCustomer Is Nothing Then Return
            txtname.Text = cust.jsonCustomer.customername
            txtMainContactName.Text = cust.jsonCustomer.contactname
            ' An empty phone number leaves the phone box and its mask as they were.
            If cust.jsonCustomer.telephonenum.Length > 0 Then
                If cust.jsonCustomer.telephonenum.StartsWith("i") Then
                    ' The mask is cleared before the text is set so that an international number
                    ' is not forced into the domestic pattern.
                    txttele.Mask = ""
                    chkTelephoneInternational.Checked = True
                    txttele.Text = cust.jsonCustomer.telephonenum.Substring(1)
                Else
                    chkTelephoneInternational.Checked = False
                    txttele.Mask = telephoneMask
                    ' Domestic numbers keep only their digits before the mask is applied, e.g.
                    ' "(613) 555-0100" becomes "6135550100".
                    txttele.Text = Regex.Replace(cust.jsonCustomer.telephonenum, "[^\d]", "")
                End If
            End If
            txtcustomeradd.Text = cust.jsonCustomer.address
            txtofficeof.Text = cust.jsonCustomer.officeofdeposit
            txtOfficeOfDepPC.Text = cust.jsonCustomer.officepc
            txtOfficeOfDepositSiteNumber.Text = cust.jsonCustomer.officesitenumber
            txtCity.Text = cust.jsonCustomer.city
            txtProv.Text = cust.jsonCustomer.prov
            txtPC.Text = cust.jsonCustomer.pc
            txtCountry.Text = cust.jsonCustomer.country

            txtEmail.Text = cust.jsonCustomer.email
            txtTaxRate.Text = cust.jsonCustomer.taxrate.ToString
            txtMainTOUID.Text = cust.jsonCustomer.tousid
            txtDMDSerial.Text = "P3102025561101"
        Catch ex As Exception
            GenericException(ex, Le("IADD:2362"))
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given combo box through the shared Customer helper.
    ''' </summary>
    Private Sub LoadCustomersToCombo(ByRef cmb As ComboBox)
        Customer.FillComboBoxCompanyAndCustomer(cmb, True)
    End Sub

    ''' <summary>
    ''' Rebuilds the group tree and both seed grids from the temporary database, keeping each
    ''' group's expanded state and the selected group node across the rebuild.
    ''' </summary>
    Private Sub SetupSeedRecords(ByRef dbTemp As DBOLE)
        ' Keyed by node name; with duplicate names only the first node's expanded state is kept.
        Dim dictionary As New Dictionary(Of String, Boolean)
        Dim lastSelectedText As String = ""
        If lstGroups.SelectedNode IsNot Nothing Then
            lastSelectedText = lstGroups.SelectedNode.Name
        End If
        For Each node As TreeNode In lstGroups.Nodes
            If Not dictionary.ContainsKey(node.Name) Then
                dictionary.Add(node.Name, node.IsExpanded)
            End If
        Next
        Dim sql As String

        ' Creates the record and group tables on first use so the queries below always find them.
        If Not dbTemp.DoesTableExist("wlseedrecords") Then
            sql = "CREATE TABLE `wlseedrecords` (`id` autoincrement,`firstName` varchar(100),`lastName` varchar(100),`companyName` varchar(100),`address1` varchar(100),`address2` varchar(100),`city` varchar(100),`province` varchar(100),`postalZip` varchar(100),`name1` varchar(100),`name2` varchar(100),`name3` varchar(100),`CustomerSerial` varchar(64),`groupId` integer)"
            dbTemp.Execute(sql)
        End If

        If Not dbTemp.DoesTableExist("wlSeedGroup") Then
            sql = "CREATE TABLE `wlSeedGroup` (`seedGroupId` autoincrement,`groupName` varchar(100), CustomerSerial varchar(15))"
            dbTemp.Execute(sql)
        End If

        Using seedGroupCommand As New OleDbCommand("select * from wlseedgroup order by GroupName", dbTemp.connection)
            Using groupReader As OleDbDataReader = seedGroupCommand.ExecuteReader()

                ' Clearing after the reader opens means a failed query leaves the old tree in
                ' place.
                lstGroups.Nodes.Clear()
                Dim i As Integer = 0
                Dim nodeText As String
                While groupReader.Read
                    ' Groups are added in name order, and i tracks which top-level node the
                    ' following records attach to.
                    lstGroups.Nodes.Add("key" & FVS(groupReader, "seedGroupID"), FVS(groupReader, "GroupName"))
                    ' The record query and the increment of i run only for groups with a non-blank
                    ' id.
                    If Not String.IsNullOrWhiteSpace(FVS(groupReader, "seedGroupID")) Then
                        Using seedRecordCommand As New OleDbCommand("SELECT sr.ID, sr.firstName, sr.lastName, sr.NAME1, sr.NAME2, sr.NAME3, sr.address1, sr.address2, sr.CITY, sr.province, sr.postalZip FROM wlseedrecords as sr WHERE sr.groupID = ?", dbTemp.connection)
                            ' OleDb binds "?" placeholders by position, so the parameter name is
                            ' only a label.
                            seedRecordCommand.Parameters.AddWithValue("@groupID", CInt(FVS(groupReader, "seedGroupID")))
                            Using seedRecordReader = seedRecordCommand.ExecuteReader
                                While seedRecordReader.Read

                                    ' The label joins first name, last name and NAME1 to NAME3,
                                    ' each non-blank part followed by a space, e.g. "Ann", "",
                                    ' "Acme" gives "Ann Acme ".
                                    nodeText = String.Empty

                                    nodeText &= If(String.IsNullOrWhiteSpace(FVS(seedRecordReader, "firstName")), String.Empty, FVS(seedRecordReader, "firstName") & Space(1))

                                    nodeText &= If(String.IsNullOrWhiteSpace(FVS(seedRecordReader, "lastName")), String.Empty, FVS(seedRecordReader, "lastName") & Space(1))

                                    nodeText &= If(String.IsNullOrWhiteSpace(FVS(seedRecordReader, "NAME1")), String.Empty, FVS(seedRecordReader, "NAME1") & Space(1))

                                    nodeText &= If(String.IsNullOrWhiteSpace(FVS(seedRecordReader, "NAME2")), String.Empty, FVS(seedRecordReader, "NAME2") & Space(1))

                                    nodeText &= If(String.IsNullOrWhiteSpace(FVS(seedRecordReader, "NAME3")), String.Empty, FVS(seedRecordReader, "NAME3") & Space(1))

                                    ' With no name parts the label falls back to both address
                                    ' lines joined by a space; with those blank too the node has
                                    ' empty text.
                                    If String.IsNullOrWhiteSpace(nodeText) Then
                                        If String.IsNullOrWhiteSpace(FVS(seedRecordReader, "address1")) AndAlso String.IsNullOrWhiteSpace(FVS(seedRecordReader, "address2")) Then
                                            'leave blank
                                        Else
                                            nodeText &= FVS(seedRecordReader, "address1") & Space(1) & FVS(seedRecordReader, "address2")
                                        End If

                                    End If


                                    ' The child key joins group and record ids, e.g. "key3-17",
                                    ' which later handlers split at "-".
                                    lstGroups.Nodes.Item(i).Nodes.Add("key" & FVS(groupReader, "seedGroupID") & "-" & FVS(seedRecordReader, "ID"), nodeText)


                                End While

                            End Using
                        End Using
                        i += 1
                    End If
                End While
            End Using
        End Using
        SeedRecordGrid.DataSource = Nothing
        SeedRecordGrid2.DataSource = Nothing
        ' Both grids share one table of every seed record, regardless of group.
        Using da As New OleDbDataAdapter($"Select ID, firstName, lastName, name1, name2, name3, address1, address2, City, Province, postalZip FROM wlseedrecords", dbTemp.connection)
            Using dt As New DataTable()
                da.Fill(dt)
                SeedRecordGrid.DataSource = dt
                SeedRecordGrid2.DataSource = dt
            End Using

        End Using

        ' Re-expands groups that were expanded before, matched by node name since the node objects
        ' are new.
        For Each node As TreeNode In lstGroups.Nodes
            If dictionary.ContainsKey(node.Name) AndAlso dictionary(node.Name) = True Then
                node.Expand()
            End If
        Next

        ' Only top-level nodes are compared, so a previously selected seed record node is not
        ' reselected.
        For iCount As Integer = 0 To lstGroups.Nodes.Count - 1
            If lstGroups.Nodes(iCount).Name = lastSelectedText Then
                lstGroups.SelectedNode = lstGroups.Nodes(iCount)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects a tab on the already open form, without the visibility handling of FormLoadToTab.
    ''' </summary>
    Public Sub ChangeTab(ByRef inTab As Short)
        SSTab1.SelectedIndex = inTab
    End Sub

    ''' <summary>
    ''' Copies the one selected seed row into the open job after address correction and a size
    ''' check.
    ''' </summary>
    Private Sub CmdAddToFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddToFile.Click

        ' Nothing happens without an open job database or with other than exactly one selected
        ' row.
        If ImpFile.DbTemp Is Nothing Then Exit Sub
        If SeedRecordGrid.SelectedRows.Count <> 1 Then Exit Sub

        Dim correctError As String
        Dim recTempCust As New AddRecordsFields

        With SeedRecordGrid.SelectedRows(0).Cells

            ' A missing cell value becomes an empty string, so every field of the new record is
            ' set.
            recTempCust.FNAM = If(.Item("firstName").Value Is Nothing, String.Empty, .Item("firstName").Value.ToString)
            recTempCust.LNAM = If(.Item("lastName").Value Is Nothing, String.Empty, .Item("lastName").Value.ToString)
            recTempCust.NAME1 = If(.Item("name1").Value Is Nothing, String.Empty, .Item("name1").Value.ToString)
            recTempCust.name2 = If(.Item("name2").Value Is Nothing, String.Empty, .Item("name2").Value.ToString)

            recTempCust.name3 = If(.Item("name3").Value Is Nothing, String.Empty, .Item("name3").Value.ToString)
            recTempCust.ADD = If(.Item("address1").Value Is Nothing, String.Empty, .Item("address1").Value.ToString)
            recTempCust.add2 = If(.Item("address2").Value Is Nothing, String.Empty, .Item("address2").Value.ToString)
            recTempCust.city = If(.Item("city").Value Is Nothing, String.Empty, .Item("city").Value.ToString)
            recTempCust.PROV_STATE = If(.Item("province").Value Is Nothing, String.Empty, .Item("province").Value.ToString)
            recTempCust.PC_ZIP = If(.Item("postalZip").Value Is Nothing, String.Empty, .Item("postalZip").Value.ToString)

        End With

        ' When CorrectOneAddress returns False the record is not added.
        If Not CorrectOneAddress(recTempCust) Then
            Exit Sub
        End If

        ' A non-empty result lists the fields that exceed their column lengths.
        correctError = CheckNewRecordSizes(recTempCust)

        If (correctError <> "") Then
            ' MsgBox returning 7 is the No button, which skips the record; Yes continues and the
            ' record is added.
            If 7 = (MsgBox(Lt("The field(s) ") & Environment.NewLine & correctError & Environment.NewLine & Lt("contains data that Is longer than the maxium length For the field(s). ") & Lt(" Press Yes To truncate the field(s) To the length Of the column(s) In the database Or No To Skip this record entirely"), MsgBoxStyle.YesNo, "iAddress™")) Then
                Exit Sub
            End If
        End If
        Call AddSingleRecord(recTempCust)


        ' The main menu's count label is updated from the job after the add.
        GetFormMainMenu().lblRecordCount.Text = CStr(ImpFile.recordcount)

        MsgBox(Lt("Record added to current job"), MsgBoxStyle.Information, "iAddress™")
    End Sub

    Private Sub FormCustomerData2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Saves a renamed group; brackets, empty names and edits on seed record nodes are refused.
    ''' </summary>
    Private Sub LstGroups_AfterLabelEdit(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.NodeLabelEditEventArgs) Handles lstGroups.AfterLabelEdit
        Dim Label As String = eventArgs.Label

        ' Label is Nothing when the edit ends without a change, and then nothing is saved.
        If Not Label Is Nothing Then
            If InStr(Label, "[") <> 0 Or InStr(Label, "]") <> 0 Then
                MsgBox("""["" And ""]"" are invalid characters For group names.", MsgBoxStyle.Information, GetFormMainMenu().Text)

                eventArgs.CancelEdit = True
            ElseIf InStr(lstGroups.SelectedNode.Name, "-") <> 0 Or Label = "" Then
                eventArgs.CancelEdit = True
            Else

                'Update it
                Dim seedGroupID As String = Mid(lstGroups.SelectedNode.Name, 4)

                ' Mid from position 4 drops the "key" prefix, so "key12" gives group id "12".
                UpdateSeedGroupJSON(seedGroupID, Label)

                Dim treeNode As TreeNode

                For Each treeNode In lstGroups.Nodes
                    treeNode.EndEdit(False)
                Next treeNode
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the double-clicked seed record's grid row and switches to tab index 3; group nodes
    ''' are ignored.
    ''' </summary>
    Private Sub LstGroups_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstGroups.DoubleClick
        If lstGroups.SelectedNode Is Nothing Then
            Exit Sub
        End If

        Dim pos As Integer = InStr(lstGroups.SelectedNode.Name, "-")
        Dim id As Integer
        If pos = 0 Then Exit Sub
        ' The record id is the part after "-", so "key3-17" gives 17.
        id = GetAnyInteger(Mid(lstGroups.SelectedNode.Name, pos + 1))
        SeedRecordGrid.ClearSelection()
        For i As Integer = 0 To SeedRecordGrid.Rows.Count - 1
            ' Column 0 holds the record id; at most one row is selected because the loop stops at
            ' the first match.
            If GetAnyInteger(SeedRecordGrid.Rows(i).Cells(0).Value.ToString) = id Then
                SeedRecordGrid.Rows(i).Selected = True
                Exit For
            End If
        Next
        SSTab1.SelectedIndex = 3
    End Sub

    ''' <summary>
    ''' Moves a node into the group under the drop point; a drop on empty space only beeps.
    ''' </summary>
    Private Sub LstGroups_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstGroups.DragDrop
        Dim aNode As System.Windows.Forms.TreeNode
        If lstGroups.GetNodeAt(e.X, e.Y) Is Nothing Then
            Beep()
        Else
            ' A target without "-" is itself a group, so its own key is used.
            If InStr(lstGroups.GetNodeAt(e.X, e.Y).Name, "-") = 0 Then
                'we are dragging a record to a group
                aNode = lstGroups.SelectedNode
                ' The selected node's text is passed with the target group id; DragOver keeps the
                ' selection on the node under the pointer.
                Dim groupName As String = aNode.Text
                Dim groupNameKey As String = Mid(lstGroups.GetNodeAt(e.X, e.Y).Name, 4)
                AddToGroupJSON(groupName, groupNameKey)
                aNode.Text = groupName

            Else
                aNode = lstGroups.SelectedNode
                Dim groupName As String = aNode.Text
                ' A target that is a seed record resolves to its parent group's key.
                Dim groupNameKey As String = Mid(lstGroups.GetNodeAt(e.X, e.Y).Parent.Name, 4)
                AddToGroupJSON(groupName, groupNameKey)
                aNode.Text = groupName

            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the pointer during a drag so the node under it is selected and highlighted.
    ''' </summary>
    Private Sub LstGroups_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstGroups.DragOver
        'Get the item
        If lstGroups.GetNodeAt(e.X, e.Y) IsNot Nothing Then
            'Get focus
            lstGroups.Focus()
            'Select the node
            lstGroups.SelectedNode = lstGroups.GetNodeAt(e.X, e.Y)
        End If
    End Sub


    ''' <summary>
    ''' A right-click builds a fresh context menu, with items chosen by whether the click hit a seed
    ''' record, a group or empty space.
    ''' </summary>
    Private Sub LstGroups_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles lstGroups.MouseUp
        Dim contextMenu As ContextMenuStrip
        Dim contextItem As ToolStripItem

        If eventArgs.Button = MouseButtons.Right Then
            contextMenu = New ContextMenuStrip
            ' Disposal is posted with BeginInvoke so the menu is not disposed inside its own
            ' Closed event; each click's menu is thus freed.
            AddHandler contextMenu.Closed, Sub(s, a) BeginInvoke(New MethodInvoker(AddressOf contextMenu.Dispose))

            If lstGroups.GetNodeAt(eventArgs.X, eventArgs.Y) IsNot Nothing Then
                'if it has a -, then it is a seed record and add/remove menu to delete it from group
                'else it is a seedgroup.
                lstGroups.SelectedNode = lstGroups.GetNodeAt(eventArgs.X, eventArgs.Y)
                If InStr(lstGroups.GetNodeAt(eventArgs.X, eventArgs.Y).Name, "-") <> 0 Then
                    contextItem = contextMenu.Items.Add("Edit")
                    ' Tags, not captions, decide the action in ContextMenuClick, so the tag
                    ' strings must match its Case labels.
                    contextItem.Tag = "Seed Edit"
                    AddHandler contextItem.Click, AddressOf ContextMenuClick

                    contextItem = contextMenu.Items.Add("Remove")
                    contextItem.Tag = "Seed Remove"
                    AddHandler contextItem.Click, AddressOf ContextMenuClick
                Else
                    contextItem = contextMenu.Items.Add("Rename Group")
                    contextItem.Tag = "Group Rename Group"
                    AddHandler contextItem.Click, AddressOf ContextMenuClick

                    contextItem = contextMenu.Items.Add("Delete Group")
                    contextItem.Tag = "Group Delete Group"
                    AddHandler contextItem.Click, AddressOf ContextMenuClick
                End If
            Else
                contextItem = contextMenu.Items.Add("Add New Group")
                contextItem.Tag = "White Add New Group"
                AddHandler contextItem.Click, AddressOf ContextMenuClick

            End If
            contextMenu.Show(lstGroups, eventArgs.Location)
        End If

    End Sub

    ''' <summary>
    ''' Routes a context menu item by its tag to the seed or group action.
    ''' </summary>
    Private Sub ContextMenuClick(sender As Object, e As EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Tag.ToString
            Case "Seed Edit"
                ' Editing reuses the double-click path, which selects the record's grid row and
                ' opens the seed tab.
                LstGroups_DoubleClick(sender, e)
            Case "Seed Remove"
                RemoveRecordJSON()
            Case "Group Rename Group"
                ' Starts an in-place label edit; LstGroups_AfterLabelEdit validates and saves the
                ' new name.
                lstGroups.SelectedNode.BeginEdit()
            Case "Group Delete Group"
                DeleteGroup()
            Case "White Add New Group"
                CreateNewGroupJSON()
        End Select

    End Sub

    ''' <summary>
    ''' Sets the tree's tooltip for the hovered node: the group name, or formatted details for a
    ''' seed record.
    ''' </summary>
    Private Sub LstGroups_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstGroups.MouseMove

        'pointer position variables
        Dim X As Integer = eventArgs.X
        Dim y As Integer = eventArgs.Y

        If Not lstGroups.GetNodeAt(X, y) Is Nothing Then

            ' The tooltip is rebuilt only when the hovered node's text differs from lastToolTip,
            ' so moving within one node does no work.
            If lastToolTip <> lstGroups.GetNodeAt(X, y).Text Then
                lastToolTip = lstGroups.GetNodeAt(X, y).Text
                Dim pos As Integer = InStr(lstGroups.GetNodeAt(X, y).Name, "-")
                If pos = 0 Then
                    ToolTip1.SetToolTip(lstGroups, Lt("Group:") & "  " & lstGroups.GetNodeAt(X, y).Text)
                Else
                    ' The text after "-" is the record id passed to GetFormattedNodeInfo.
                    ToolTip1.SetToolTip(lstGroups, GetFormattedNodeInfo(Mid(lstGroups.GetNodeAt(X, y).Name, pos + 1)))
                End If
            End If
        Else
            ' Off any node the tooltip is cleared.
            ToolTip1.SetToolTip(lstGroups, "")
        End If


    End Sub

#End Region

End Class
