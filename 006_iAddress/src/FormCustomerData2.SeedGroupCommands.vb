' Manages the seed-group, customer and publication commands of the customer data form. Most seed
' actions follow one pattern: EnableSeedElements(False) locks the controls, a Customer method
' changes the stored data, a fresh DBOLE connection to the settings database is passed to
' SetupSeedRecords to rebuild the views, and a Finally block unlocks the controls. The group tree
' identifies nodes by name, as "key" plus a group id, with "-" and a record id added for record
' nodes. Handlers read that id back out of the name. The customer and publication grids are
' rebuilt from scratch after each change.
Option Compare Text
Option Explicit On
Imports System.Data.OleDb

Partial Friend Class FormCustomerData2
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdEditSeed As Button

    ''' <summary>
    ''' Stores the flag in the form's currentJob field. The argument is only read, so passing it
    ''' ByRef never changes the caller's value.
    ''' </summary>
    Public Overloads Sub SetCurrentJob(ByRef job As Boolean)
        currentJob = job
    End Sub

    ''' <summary>
    ''' Rebuilds the customer grid from Customer.GetAllCustomerOfCustomer(). Each customer becomes
    ''' one row, with values in the grid's column order, starting with the id in column 0. After the
    ''' refresh only the first row, if any, is selected.
    ''' </summary>
    Private Sub RefreshCustomerDataGrid()
        grdCustomer.Rows.Clear()
        Dim customers = Customer.GetAllCustomerOfCustomer()
        For Each c As JSONCustomer In customers
            Dim row As String() = {}
            row.Add(c.wlcustomerid.ToString)
            row.Add(c.customername)
            row.Add(c.address)
            row.Add(c.city)
            row.Add(c.prov)
            row.Add(c.pc)
            row.Add(c.email)
            row.Add(c.country)
            grdCustomer.Rows.Add(row)
        Next
        grdCustomer.ClearSelection()
        grdCustomer.CurrentCell = Nothing
        If grdCustomer.Rows.Count > 0 Then grdCustomer.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Rebuilds the publication grid. The owner name in each row is looked up with a new Customer
    ''' for that row's wlcustomerid, so the grid costs one customer lookup per publication.
    ''' </summary>
    Private Sub RefreshPublicationGrid()
        Dim publications As JSONCustomerMailingInfo()
        grdPublication.ClearSelection()
        grdPublication.Rows.Clear()
        publications = Customer.GetAllUSPSPublications()

        For Each c As JSONCustomerMailingInfo In publications
            Dim row As String() = {}
            row.Add(c.id.ToString)
            row.Add(c.wlcustomerid.ToString)
            row.Add(c.pubtitle)
            row.Add(New Customer(c.wlcustomerid).CustomerName)
            row.Add(c.value)
            row.Add(c.issuefrequency)
            grdPublication.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Cuts param to at most plen characters and raises the form's clipped flag when it does.
    ''' Because param is ByRef, the caller's string is cut as well. Example: "ABCDEF" with plen 4
    ''' gives "ABCD".
    ''' </summary>
    Private Function Clip(ByRef param As String, ByRef plen As Short) As String
        If param.Length > plen Then
            param = Strings.Left(param, plen)
            clipped = True
        End If
        Return param
    End Function

    ''' <summary>
    ''' Pressing Enter in the mailer ID box runs the same add-to-group action as the Add button. The
    ''' key character is then written back unchanged.
    ''' </summary>
    Private Sub CmbMailerID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbMailerID.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            CmdAdd_Click(cmdAdd, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim groupId As String
        Dim seedId As String

        If lstGroups.SelectedNode Is Nothing Then Exit Sub

        ' The seed ids are copied from column 0 of every selected row before any add begins. With
        ' nothing selected, the array is empty and the loop does nothing.
        Dim seedIds(SeedRecordGrid2.SelectedRows.Count - 1) As String
        For r As Integer = 0 To SeedRecordGrid2.SelectedRows.Count - 1
            seedIds(r) = SeedRecordGrid2.SelectedRows(r).Cells(0).Value.ToString
        Next
        ' The group id is the node name after its three-character prefix, so "key12" gives "12".
        ' When a record node is selected, its parent group node is used instead.
        If lstGroups.SelectedNode.Parent Is Nothing Then
            groupId = Mid(lstGroups.SelectedNode.Name, 4)
        Else
            groupId = Mid(lstGroups.SelectedNode.Parent.Name, 4)
        End If
        For Each seedId In seedIds
            AddToGroupJSON(seedId, groupId)
        Next
    End Sub

    ''' <summary>
    ''' Adds one seed to the group, then reloads the seed views. Exceptions are not caught here and
    ''' reach the caller, but the Finally block still unlocks the controls.
    ''' </summary>
    Private Sub AddToGroupJSON(ByRef seedID As String, ByRef groupId As String)
        Dim oCust As New Customer
        Try

            EnableSeedElements(False)
            oCust.AddToSeedGroup(seedID, groupId)

            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

    Private Sub CmdEditCustomer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditCustomer.Click
        ' Editing works on exactly one customer. The id is parsed from column 0, and the grid is
        ' reloaded unless the edit dialog returns Cancel.
        If grdCustomer.SelectedRows.Count = 0 Then Exit Sub
        If grdCustomer.SelectedRows.Count = 1 Then
            Using customerFrm As New FormCustomerAdd
                If (DialogResult.Cancel <> customerFrm.ViewCustomer(Me, modStandardUtils.GetAnyInteger(grdCustomer.SelectedRows(0).Cells(0).Value.ToString()))) Then
                    RefreshCustomerDataGrid()
                End If
            End Using
        Else
            modIAddressMessage.MsgBox(Lt("More than one customer has been selected. Please select only one customer record."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Multiple records selected"))
        End If
    End Sub



    Private Sub CmdAddToPubs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddToPubs.Click

        ' Title, owner and frequency are required. The publication number may be left blank.
        If txtPubTitle.Text = "" Then
            modIAddressMessage.MsgBox(Lt("Please enter a title for this publication."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Missing"))
            Exit Sub
        End If
        If cmbPubOwner.Text = "" Then
            modIAddressMessage.MsgBox(Lt("Please select the customer that owns this publication."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Missing"))
            Exit Sub
        End If

        If txtIssueFrequency.Text = "" Then
            modIAddressMessage.MsgBox(Lt("Please enter the frequency of the publication."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Missing"))
            Exit Sub
        End If

        Dim oCust As New Customer
        ' The owner is found by its trimmed display name from the combo box, and the publication
        ' is added under that customer.
        oCust.SetCustomerByCustomerName(Trim(cmbPubOwner.Text))
        oCust.AddUSPSPublication(txtPubTitle.Text, txtPubNumber.Text, txtIssueFrequency.Text)
        RefreshPublicationGrid()

    End Sub

    Private Sub CmdCompanyIDs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCompanyIDs.Click
        ' The default customer must save without error before the IDs dialog opens. Any non-blank
        ' message aborts the action.
        Dim errmsg = SaveDefaultCustomer()
        If Not String.IsNullOrWhiteSpace(errmsg) Then
            modIAddressMessage.MsgBox(errmsg, MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If
        Try
            ' Save and Exit stay disabled while the IDs dialog is open and are restored in
            ' Finally, even if loading fails.
            cmdSave.Enabled = False
            cmdExit.Enabled = False
            Using companyIDsForm As New FormCustomerIDs2
                'Try to load company IDs here
                lblIDsUpdated.Visible = companyIDsForm.LoadIDs(Me, 0)
            End Using
        Catch ex As Exception
            ' When loading throws, the "updated" label is hidden.
            lblIDsUpdated.Visible = False
            GenericException(ex, Lt("Failed to load company IDs."))
        Finally
            cmdSave.Enabled = True
            cmdExit.Enabled = True
        End Try

    End Sub

    Private Sub CmdCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreate.Click
        CreateNewGroupJSON()
    End Sub

    Private Sub CreateNewGroupJSON()
        Dim groupId As Short
        Dim oCust As New Customer()
        Dim groupName As String = Le("New Group")
        Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
            Try
                EnableSeedElements(False)

                ' The environment is synchronized before the local wlSeedGroup table is read, so
                ' the name numbering sees current groups.
                oCust.SynchronizeEnvset()

                Using oCmd As New OleDbCommand("Select GroupName from wlSeedGroup where GroupName like 'New Group%' order by GroupName desc", rs.connection)
                    ' Every "New Group" name is read and the highest numeric suffix is used to
                    ' work out the next number.
                    Using dr As OleDbDataReader = oCmd.ExecuteReader
                        If Not dr.Read Then
                            groupName = Le("New Group")
                        Else
                            Dim maxNum As Integer = 0
                            Do
                                ' Skips the nine characters of "New Group" to get the numeric
                                ' suffix. A bare "New Group" counts as 1. A suffix that is not a
                                ' number is ignored.
                                Dim suffix As String = Trim(Mid(dr.FVS("GroupName"), 10))
                                Dim num As Integer = 1
                                If suffix = "" OrElse Integer.TryParse(suffix, num) Then maxNum = Math.Max(maxNum, num)
                            Loop While dr.Read
                            groupId = maxNum
                            ' Because + binds tighter than &, the number is computed before it is
                            ' joined. Example: existing "New Group" and "New Group2" give maxNum
                            ' 2, so the name becomes "New Group3". If no matching name exists, the
                            ' plain name is used.
                            groupName = Le("New Group") & groupId + 1
                        End If
                    End Using
                End Using
                'If this is a new group then create it in the JSON file
                oCust.UpdateSeedGroup(0, groupName)

            Catch ex As Exception
                GenericException(ex, Lt("Failed to create a new seed group."))
                ' After a failure the second phase is skipped, but Finally still unlocks the
                ' controls first.
                Exit Sub
            Finally
                EnableSeedElements(True)
            End Try

            Try
                EnableSeedElements(False)

                ' The tree is rebuilt before the lookup, so the new group's node already exists
                ' when it is selected.
                SetupSeedRecords(rs)

                Using oCmd As New OleDbCommand("SELECT seedGroupId FROM wlSeedGroup WHERE GroupName=?", rs.connection)
                    oCmd.Parameters.AddWithValue("@GroupName", groupName)
                    Using dr As OleDbDataReader = oCmd.ExecuteReader
                        If dr.Read Then
                            ' The id stored for the new name locates the "key" node. The node is
                            ' then put into label-edit mode so the user can rename it straight
                            ' away.
                            lstGroups.SelectedNode = lstGroups.Nodes(lstGroups.Nodes.IndexOfKey("key" & dr.FVS("seedGroupId")))
                            lstGroups.Focus()
                            lstGroups.SelectedNode.BeginEdit()
                        End If
                    End Using
                End Using

            Catch ex As Exception
                GenericException(ex, Lt("Failed to create a new seed group."))
            Finally
                EnableSeedElements(True)
            End Try
        End Using

    End Sub

    Private Sub UpdateSeedGroupJSON(ByVal keyid As String, ByVal newname As String)
        Dim oCust As New Customer()
        Try
            EnableSeedElements(False)

            ' keyid is converted to an integer with GetAnyInteger before the group is renamed.
            ' Errors reach the caller, and the controls are unlocked in Finally.
            oCust.UpdateSeedGroup(modStandardUtils.GetAnyInteger(keyid), newname)

            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

    Private Sub DeleteGroupJSON(ByVal keyid As String, ByVal groupname As String)
        Dim oCust As New Customer()
        Try

            EnableSeedElements(False)
            ' Deletes the group by its numeric id and name, then rebuilds the seed views.
            oCust.DeleteSeedGroup(modStandardUtils.GetAnyInteger(keyid), groupname)

            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

    Private Sub UpdateSeedRecordJSON(ByVal seedID As Integer, ByRef fields As AddRecordsFields)
        Dim oCust As New Customer()
        Try

            EnableSeedElements(False)

            ' The seed's name and address fields go to UpdateSeedRecord along with the
            ' registration serial. The third and last arguments are always empty strings.
            oCust.UpdateSeedRecord(seedID, fields.FNAM, fields.LNAM, String.Empty, fields.ADD, fields.add2, fields.city, fields.PROV_STATE, fields.PC_ZIP, fields.NAME1, fields.name2, fields.name3, modRegistration.GetSerial, String.Empty)

            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

    Private Sub DeleteSeedRecordJSON()
        Dim CustomerCtrl As New Customer()
        ' This uses SeedRecordGrid, not SeedRecordGrid2, and needs exactly one selected row. A row
        ' whose "id" cell parses to 0 is left alone.
        If Not SeedRecordGrid.SelectedRows.Count = 1 Then Exit Sub
        Dim seedId As Integer = modStandardUtils.GetAnyInteger(SeedRecordGrid.SelectedRows(0).Cells("id").Value.ToString)
        Dim fields As AddRecordsFields = LoadFromRow(SeedRecordGrid.SelectedRows(0))
        If seedId = 0 Then
            Exit Sub
        End If
        Try
            EnableSeedElements(False)

            CustomerCtrl.DeleteSeedRecord(seedId, fields.FNAM, fields.LNAM, String.Empty, fields.ADD, fields.add2, fields.city, fields.PROV_STATE, fields.PC_ZIP, fields.NAME1, fields.name2, fields.name3, modRegistration.GetSerial(), String.Empty)

            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the wait cursor and locks or unlocks every seed and group control together. Callers
    ''' pair False with True in Try/Finally so a failure does not leave the form locked.
    ''' </summary>
    Private Sub EnableSeedElements(ByVal enabled As Boolean)
        If enabled Then
            Me.Cursor = Cursors.Default
        Else
            Me.Cursor = Cursors.WaitCursor
        End If

        cmdSaveSeed.Enabled = enabled
        cmdDeleteSeed.Enabled = enabled
        cmdAddToFile.Enabled = enabled
        lstGroups.Enabled = enabled
        SeedRecordGrid2.Enabled = enabled

        cmdCreate.Enabled = enabled
        cmdEdit.Enabled = enabled
        cmdDelete.Enabled = enabled
        cmdAdd.Enabled = enabled
        cmdRemove.Enabled = enabled
        cmdSave.Enabled = enabled
        cmdExit.Enabled = enabled

    End Sub

    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        DeleteGroup()
    End Sub

    Private Sub DeleteGroup()
        Dim groupId As String
        Dim groupName As String
        Dim pos As Integer

        If lstGroups.SelectedNode Is Nothing Then Exit Sub

        ' Deleting is refused when only one top-level node remains, so at least one group always
        ' stays.
        If (1 = lstGroups.Nodes.Count) Then
            modIAddressMessage.MsgBox(Lt("You cannot delete every group."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, modFormControl.GetFormMainMenu.Text)
            Exit Sub
        End If

        ' Works for both node kinds. "key12" gives "12". For "key12-45" the hyphen is at position
        ' 6, so Mid(name, 4, 2) also gives "12".
        pos = InStr(lstGroups.SelectedNode.Name, "-", CompareMethod.Text)
        If pos = 0 Then
            groupId = Mid(lstGroups.SelectedNode.Name, 4)
        Else
            groupId = Mid(lstGroups.SelectedNode.Name, 4, pos - 4)
        End If

        'Check to see if this group contains any records
        If 0 < lstGroups.Nodes("key" & groupId).GetNodeCount(False) Then
            If MsgBoxResult.No = modIAddressMessage.MsgBox(Lt("This group still contains records!") & Environment.NewLine & Lt("Delete anyway?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, modFormControl.GetFormMainMenu.Text) Then
                'did not want to delete group
                Exit Sub
            End If
        End If

        'Actually delete the group
        DeleteGroupJSON(groupId, lstGroups.Nodes("key" & groupId).Text)

        ' DeleteGroupJSON has already rebuilt the views, and this reloads them once more.
        Try
            EnableSeedElements(False)
            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

    Private Sub CmdDeleteCustomer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteCustomer.Click
        If Not grdCustomer.SelectedRows.Count = 0 Then
            ' The confirmation text depends on whether one customer or several are selected.
            If grdCustomer.SelectedRows.Count = 1 Then
                If MsgBoxResult.No = modIAddressMessage.MsgBox(Lt("Are you sure you want to delete this customer?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "iAddress™") Then Exit Sub
            End If
            If grdCustomer.SelectedRows.Count > 1 Then
                If MsgBoxResult.No = modIAddressMessage.MsgBox(Lt("Are you sure you want to delete these customers?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "iAddress™") Then Exit Sub
            End If
            ' Each selected customer is deleted on the server by the id in column 0. The grid is
            ' refreshed once, after all deletions.
            For Each row As DataGridViewRow In grdCustomer.SelectedRows
                Dim c As New Customer(row.Cells(0).Value.ToString)
                c.DeleteCustomerOnServer()
                row.Selected = False
            Next
            RefreshCustomerDataGrid()
        End If
    End Sub

    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
        If lstGroups.SelectedNode Is Nothing Then Exit Sub

        lstGroups.Focus()
        lstGroups.SelectedNode.BeginEdit()
    End Sub

    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Any error raised while closing jumps to the empty handler below and is ignored.
        On Error GoTo cmdExit_ClickErr

        Me.Close()
        Exit Sub

cmdExit_ClickErr:
    End Sub

    Private Sub CmdListOffices_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListOffices.Click
        ' A Nothing result means no office was chosen, and the fields are left as they were.
        ' Otherwise city and province are joined with one space.
        Dim office As DepositOffice = modFormControl.GetFormOfficeOfDeposit().GetDepositOffice(Me, 0)
        If (office Is Nothing) Then Return
        txtofficeof.Text = office.city & Space(1) & office.prov
        txtOfficeOfDepPC.Text = office.pc
        txtOfficeOfDepositSiteNumber.Text = office.site
    End Sub

    Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
        RemoveRecordJSON()
    End Sub

    Private Sub RemoveRecordJSON()

        Dim CustomerCtrl As New Customer()
        Dim i As Integer
        Dim groupId As Integer
        Dim recordId As Integer
        If lstGroups.SelectedNode Is Nothing Then Exit Sub
        Dim name As String = lstGroups.SelectedNode.Name
        ' Only record nodes contain a hyphen. A selected group node just beeps. Example:
        ' "key12-45" has its hyphen at 6, giving group "12" (Mid from 4, length 2) and record "45"
        ' (Mid from 7).
        i = InStr(name, "-", CompareMethod.Text)
        If 0 = i Then
            Beep()
            Exit Sub
        End If
        groupId = modStandardUtils.GetAnyInteger(Mid(name, 4, i - 4))
        recordId = modStandardUtils.GetAnyInteger(Mid(name, i + 1))
        Try
            EnableSeedElements(False)
            ' Removes the record from the group, and the views are rebuilt afterwards with the
            ' controls locked.
            CustomerCtrl.RemoveSeedFromGroup(recordId.ToString, groupId.ToString)
            Using rs As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                SetupSeedRecords(rs)
            End Using
        Finally
            EnableSeedElements(True)
        End Try
    End Sub

End Class
