' Lets a user pick a customer and one of its mailer IDs, enter gateway credentials, queue manifest
' files and upload them to a test or production environment, and browse and download files already
' on the server. LaunchPDX fills the customer list, and the selection change flows through
' UpdateCustomerInformation into the mailer ID list before the form is shown modally.
' RefreshCurrentGrid reloads the grid for the active tab and is reached from tab changes, mailer
' ID changes, F5 and leaving either credential box. The shared processing flag keeps an upload and
' a grid refresh from overlapping, and credentials are stored back only after a list request
' returns no error text.
Imports System.Windows.Forms
Imports System.IO
Imports System.Net
Partial Friend Class FormPDX
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Always returns an empty string, and only after the modal dialog closes. Setting
	''' SelectedIndex raises SelectedIndexChanged, which already calls UpdateCustomerInformation.
	''' The explicit call afterwards covers the case where the index does not change and no event
	''' fires. If the name is not in the list, IndexOf gives -1 and the selection is cleared.
	''' </summary>
	Public Function LaunchPDX() As String
		LaunchPDX = ""

        Dim errMsg As String = ""
        Customer.FillComboBoxCompanyAndCustomerAndSet(cmbCustomers, errMsg, True)
        cmbCustomers.SelectedIndex = cmbCustomers.Items.IndexOf(New Customer(0).CustomerName)
        UpdateCustomerInformation()
        ' Credentials are filled in after the combo boxes. RefreshCurrentGrid exits while either
        ' box is empty, so the combo changes above do not reach the server unless the boxes
        ' already held text.
        txtUsername.Text = gReg.GetBCGUsername
        txtPassword.Text = gReg.GetBCGPassword

        Me.ShowDialog()
	End Function
	Private Sub CmbCustomers_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbCustomers.SelectedIndexChanged
        UpdateCustomerInformation()
	End Sub
    ''' <summary>
    ''' Rebuilds the mailer ID list from a Customer built from the selected name. Selecting the
    ''' first entry raises CmbMailerIDs_SelectedIndexChanged, which refreshes the current grid.
    ''' </summary>
    Private Sub UpdateCustomerInformation()
        ' With no customer text, the combo is disabled but keeps its earlier items.
        If cmbCustomers.Text = "" Then
            cmbMailerIDs.Enabled = False
            Return
        End If

        cmbMailerIDs.Enabled = True
        cmbMailerIDs.Items.Clear()
        Dim cust As Customer = New Customer(Me.cmbCustomers.Text)
        cmbMailerIDs.Items.AddRange(cust.USMailerIDs.ToArray)
        If cmbMailerIDs.Items.Count > 0 Then
            Me.cmbMailerIDs.SelectedIndex = 0
        End If

    End Sub
    Private Sub CmbMailerIDs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMailerIDs.SelectedIndexChanged
        RefreshCurrentGrid()
    End Sub
    Private Sub FlxUploadList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flxUploadList.CellContentClick
        Dim FileFilterExtension As String

        ' Column 0 holds the file name that is shown and offered as the save name. Column 4 holds
        ' the value sent to the download call.
        If flxUploadList.SelectedRows.Count <= 0 Then Exit Sub
        If (MessageBox.Show(Lt("Do you wish to download:") & Environment.NewLine & _
                            flxUploadList.SelectedRows(0).Cells(0).Value.ToString & _
                            Le("?"), Lt("Download?"), _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
            Try
                Cursor = Cursors.WaitCursor
                Dim downloadStatus As WebClientEx.WebExResult = modPDX.GetDownloadUploadFile(txtUsername.Text, txtPassword.Text, _
                                                flxUploadList.SelectedRows(0).Cells(4).Value.ToString)

                ' On a non-OK status the result text is shown as the failure detail. Exit Sub
                ' inside Try still runs Finally, so the cursor is restored.
                If Not downloadStatus.statusCode = HttpStatusCode.OK Then
                    MsgBox(Lt("Failed to download file.") & vbNewLine & downloadStatus.result, MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If

                Dim saveFileName As String = CStr(flxUploadList.SelectedRows(0).Cells(0).Value)
                ' For example, "batch.manifest" gives ".manifest", which selects the SSF manifest
                ' filter for the save dialog.
                Dim saveExtension As String = System.IO.Path.GetExtension(saveFileName)
                FileFilterExtension = PutExtensionFilter(saveExtension)
                SaveToText(downloadStatus.result, saveFileName, FileFilterExtension)
            Finally
                Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the upload list handler, but for the outbound grid and its own download call.
    ''' </summary>
    Private Sub FlxOutboundList_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flxOutboundList.CellContentClick
        Dim fileFilterExtension As String

        If flxOutboundList.SelectedRows.Count <= 0 Then Exit Sub
        If (MessageBox.Show(Lt("Do you wish to download:") & Environment.NewLine &
                            flxOutboundList.SelectedRows(0).Cells(0).Value.ToString &
                            Le("?"), Lt("Download?"),
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
            Try
                Cursor = Cursors.WaitCursor
                Dim downloadStatus As WebClientEx.WebExResult = modPDX.GetDownloadOutboundFile(txtUsername.Text, txtPassword.Text,
                                                flxOutboundList.SelectedRows(0).Cells(4).Value.ToString)

                If Not downloadStatus.statusCode = HttpStatusCode.OK Then
                    MsgBox(Lt("Failed to download file.") & vbNewLine & downloadStatus.result, MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Sub
                End If

                Dim saveFileName As String = CStr(flxOutboundList.SelectedRows(0).Cells(0).Value)
                Dim saveExtension As String = System.IO.Path.GetExtension(saveFileName)
                fileFilterExtension = PutExtensionFilter(saveExtension)
                SaveToText(downloadStatus.result, saveFileName, fileFilterExtension)
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only the match is made lowercase; the fallback keeps the original case. ".CSV" gives "File
    ''' Type (*.CSV)|*.CSV|All Files (*.*)|*.*". A name with no extension gives the pattern "*".
    ''' </summary>
    Private Function PutExtensionFilter(extension As String) As String
        Select Case extension.ToLower
            Case ".txt"
                Return "Text (*.txt)|*.txt|All Files (*.*)|*.*"
            Case ".manifest"
                Return "SSF manifest (*.manifest)|*.manifest|All Files (*.*)|*.*"
            Case Else
                Return String.Format("File Type (*{0})|*{1}|All Files (*.*)|*.*", extension, extension)
        End Select
    End Function

    Private Sub FrmPDX_KeyUp(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case eventArgs.KeyCode
            Case Keys.F5
                RefreshCurrentGrid()
        End Select
    End Sub

    ''' <summary>
    ''' Only raises cancelCall. This button is enabled only between the start and end of an upload
    ''' run.
    ''' </summary>
    Private Sub CmdCancelUpload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelUpload.Click
        cancelCall = True
    End Sub
    ''' <summary>
    ''' Set for the length of an upload run or a grid refresh. Start Upload, Upload Manifest and
    ''' RefreshCurrentGrid all return at once while it is set.
    ''' </summary>
    Private processing As Boolean
    Private Sub CmdStartUpload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartUpload.Click
        If processing Then Exit Sub
        ' Nothing to send unless at least one row still has the "Not Uploaded" status.
        If Not IsManifestsToUpload() Then Exit Sub

        Dim Environment As String
        Try
            processing = True
            cmdStartUpload.Enabled = False
            cmdUploadManifest.Enabled = False
            cmdCancelUpload.Enabled = True
            cmdClearUploadList.Enabled = False
            ' The upload call below runs synchronously on this thread, so the buttons are
            ' repainted now to show their disabled state before it blocks.
            cmdStartUpload.Invalidate()
            cmdStartUpload.Update()
            cmdUploadManifest.Invalidate()
            cmdUploadManifest.Update()
            cmdCancelUpload.Invalidate()
            cmdCancelUpload.Update()
            cmdClearUploadList.Invalidate()
            cmdClearUploadList.Update()

            Dim returnStr As String = CheckAllInput()

            ' Leaving here still runs Finally, which re-enables the buttons and clears processing.
            If returnStr <> "" Then
                MsgBox(returnStr, vbInformation, Lt("Invalid Authentication"))
                Exit Sub
            End If

            ' When the test option is not checked, production is used only after a Yes. A No ends
            ' the run without uploading.
            If optEnvironmentTEM.Checked Then
                Environment = "TEM"
            Else
                If vbYes = MsgBox(Lt("Submit manifest files to production for live run?"), vbYesNo + vbQuestion, "Production?") Then
                    Environment = "PROD"
                Else
                    Exit Sub
                End If
            End If

            ' A non-empty return is shown in the info label.
            returnStr = PdxStartUpload(Me, flxUploadManifest, Environment, txtUsername.Text, txtPassword.Text)

            If returnStr <> "" Then
                lblUploadInfo.Text = returnStr
                lblUploadInfo.Visible = True
            End If

        Finally
            ' Start and Clear are enabled again only if the grid still has rows in the "Not
            ' Uploaded" status.
            cmdStartUpload.Enabled = IsManifestsToUpload()
            cmdUploadManifest.Enabled = True
            cmdCancelUpload.Enabled = False
            cmdClearUploadList.Enabled = IsManifestsToUpload()
            processing = False
        End Try
    End Sub

    ''' <summary>
    ''' Adds the chosen manifest files to the upload grid. Other buttons are disabled while the file
    ''' dialog is open and are re-evaluated in Finally.
    ''' </summary>
    Private Sub CmdUploadManifest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUploadManifest.Click
        If processing Then Exit Sub

        Try
            Dim manifestFileList() As String

            cmdStartUpload.Enabled = False
            cmdCancelUpload.Enabled = False
            cmdClearUploadList.Enabled = False

            Using openDlg As New System.Windows.Forms.OpenFileDialog() With {
                .Filter = "SSF manifest (*.manifest)|*.manifest",
                .CheckFileExists = True,
                .CheckPathExists = True,
                .Multiselect = True,
                .InitialDirectory = GetUserInputPath(),
                .FileName = String.Empty}

                ' A cancelled dialog exits through Finally, which restores the button states.
                If openDlg.ShowDialog(Me) = DialogResult.Cancel Then
                    Exit Sub
                End If
                manifestFileList = openDlg.FileNames

                If manifestFileList.Length > 0 Then
                    SaveUserInputPath(manifestFileList(0))
                End If
            End Using

            ' Check to make sure that the files are not already listed to be uploaded
            For Each manifestfname As String In manifestFileList
                ' Files are deduplicated by exact, case-sensitive comparison of full paths in
                ' column 3. A file picked twice in one selection is also skipped, because the
                ' first copy is already a row by the time the second is checked.
                Dim isListed As Boolean = False
                For Each dRow As DataGridViewRow In flxUploadManifest.Rows
                    Dim listItem As String = dRow.Cells(3).Value.ToString
                    If listItem = manifestfname Then
                        isListed = True
                        Exit For
                    End If
                Next
                If isListed Then Continue For

                ' Row layout: 0 status icon, 1 file name, 2 status text, 3 full path used as the
                ' dedupe key, 4 remove link.
                Dim dRowIndex As Integer = flxUploadManifest.Rows.Add(New DataGridViewRow())

                flxUploadManifest.Rows(dRowIndex).Cells(0).Value = My.Resources.qmarkImage
                flxUploadManifest.Rows(dRowIndex).Cells(1).Value = System.IO.Path.GetFileName(manifestfname)
                flxUploadManifest.Rows(dRowIndex).Cells(2).Value = Lt("Not Uploaded")
                flxUploadManifest.Rows(dRowIndex).Cells(3).Value = manifestfname
                flxUploadManifest.Rows(dRowIndex).Cells(4).Value = Lt("Remove")
            Next
            flxUploadManifest.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            flxUploadManifest.Invalidate()
            flxUploadManifest.Update()
        Catch ex As Exception
            ' Any failure is reported, and rows added earlier are kept.
            MsgBox(Lt("Failed to add manifest files.") & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "iAddress™")
        Finally
            Dim b As Boolean = IsManifestsToUpload()
            cmdStartUpload.Enabled = b
            ' Cancel can only be enabled while an upload is running.
            cmdCancelUpload.Enabled = b AndAlso processing
            cmdClearUploadList.Enabled = b
        End Try
    End Sub
    ''' <summary>
    ''' Scans the status column for the translated "Not Uploaded" text, skipping empty cells. An
    ''' empty grid gives False.
    ''' </summary>
    Private Function IsManifestsToUpload() As Boolean
        For Each dRow As DataGridViewRow In flxUploadManifest.Rows
            If dRow.Cells(2).Value Is Nothing Then
                Continue For
            End If
            If dRow.Cells(2).Value.ToString = Lt("Not Uploaded") Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the first missing-field message, or an empty string when both fields are filled.
    ''' Whitespace-only input counts as missing here, while RefreshCurrentGrid only checks for empty
    ''' text.
    ''' </summary>
    Private Function CheckAllInput() As String
        ' Make sure the username and password are entered before processing the request.
        If String.IsNullOrWhiteSpace(txtUsername.Text) Then
            Return Lt("Your business customer gateway user name must be entered.")
        End If
        If String.IsNullOrWhiteSpace(txtPassword.Text) Then
            Return Lt("Your business customer gateway Password must be entered.")
        End If
        Return String.Empty
    End Function
    Private Sub TabPDX_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabPDX.SelectedIndexChanged
        Static prevTab As Integer = tabPDX.SelectedIndex
        RefreshCurrentGrid()
        prevTab = tabPDX.SelectedIndex
    End Sub

    ''' <summary>
    ''' Key code 13 is Enter, which moves focus to the password box. Leaving the username box raises
    ''' its Leave handler, which refreshes the grid.
    ''' </summary>
    Private Sub TxtUsername_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtUsername.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim ShiftKey As Integer = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case 13
                txtPassword.Focus()
        End Select
    End Sub
    Private Sub TxtPassword_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim ShiftKey As Integer = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case 13
                ' Moving focus off the password box raises its Leave handler, so Enter here also
                ' triggers a refresh.
                tabPDX.Focus()
        End Select
    End Sub

    Private Sub TxtPassword_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPassword.Leave
        RefreshCurrentGrid()
    End Sub
    Private Sub TxtUsername_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUsername.Leave
        RefreshCurrentGrid()
    End Sub

    ''' <summary>
    ''' Tab index 1 loads the upload list. Tab index 2 loads the outbound list, but only when a
    ''' mailer ID is selected. Other tabs do nothing. Each grid and its info label are cleared
    ''' before the load, so no stale rows or messages remain.
    ''' </summary>
    Private Sub RefreshCurrentGrid()
        If processing Or txtUsername.Text = "" Or txtPassword.Text = "" Then Exit Sub
        Dim errMsg As String
        Try
            ' Guards against re-entry from events raised while a load is in progress. Finally
            ' always resets the flag.
            processing = True
            If tabPDX.SelectedIndex = 1 Then
                flxUploadList.Rows.Clear()
                lblUploadListInfo.Visible = False
                errMsg = PdxUploadList(Me, flxUploadList, txtUsername.Text, txtPassword.Text)

                If errMsg <> "" Then
                    lblUploadListInfo.Text = errMsg
                    lblUploadListInfo.Visible = True
                Else
                    ' Credentials are stored only after a list call succeeds, so LaunchPDX
                    ' pre-fills values that worked last time.
                    gReg.SaveBCGUsername(txtUsername.Text)
                    gReg.SaveBCGPassword(txtPassword.Text)
                End If
            ElseIf tabPDX.SelectedIndex = 2 And cmbMailerIDs.Text <> "" Then
                flxOutboundList.Rows.Clear()
                lblOutboundInfo.Visible = False
                ' The environment follows the production option: "PROD" when checked, otherwise
                ' "TEM".
                errMsg = PdxOutboundList(Me, flxOutboundList, cmbMailerIDs.Text,
                                         If(optEnvironmentProduction.Checked, "PROD", "TEM"), txtUsername.Text, txtPassword.Text)
                If Not String.IsNullOrWhiteSpace(errMsg) Then
                    lblOutboundInfo.Text = errMsg
                    lblOutboundInfo.Visible = True
                Else
                    gReg.SaveBCGUsername(txtUsername.Text)
                    gReg.SaveBCGPassword(txtPassword.Text)
                End If
            End If
        Finally
            processing = False
        End Try
    End Sub

    Private Const cell_padding As Integer = 100
    ''' <summary>
    ''' Asks for a target file, starting in the remembered output folder and proposing the server's
    ''' file name. The downloaded text is then written there. Cancel or a blank name writes nothing.
    ''' </summary>
    Private Sub SaveToText(ByVal saveText As String, ByVal originalFileName As String, ByVal saveFilter As String)
        Try

            Dim saveFilePath As String
            Using saveDlg As New System.Windows.Forms.SaveFileDialog
                saveDlg.Filter = saveFilter
                saveDlg.CheckPathExists = True
                saveDlg.OverwritePrompt = True
                saveDlg.InitialDirectory = GetUserOutputPath()
                saveDlg.FileName = originalFileName
                If saveDlg.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                If String.IsNullOrWhiteSpace(saveDlg.FileName) Then Exit Sub
                saveFilePath = saveDlg.FileName
            End Using

            SaveUserOutputPath(StripFileName(saveFilePath))
            ' The existing file is removed first, and WriteAllText with append False then creates
            ' the file fresh. Any I/O error is caught and reported in a message box.
            If System.IO.File.Exists(saveFilePath) Then
                File.Delete(saveFilePath)
            End If
            My.Computer.FileSystem.WriteAllText(saveFilePath, saveText, False)
        Catch ex As Exception
            MsgBox(Lt("Failed to save file.") & vbNewLine & ex.Message, MsgBoxStyle.OkOnly, "iAddress™")
        End Try
    End Sub

    Private Sub BtnClearUploadList_Click(sender As System.Object, e As System.EventArgs) Handles cmdClearUploadList.Click
        If vbYes = MsgBox(Lt("Are you sure you want to remove all files?"),
                          vbYesNo + vbQuestion, Lt("Confirm")) Then
            ' Removes every row, including rows already uploaded.
            flxUploadManifest.Rows.Clear()
        End If
    End Sub

    Private Sub FlxUploadManifest_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flxUploadManifest.CellContentClick
        ' Column 4 is the "Remove" link cell. Clicks on any other column are ignored.
        If e.ColumnIndex = 4 Then
            If vbYes = MsgBox(Lt("Are you sure you want to remove this file?"),
                              vbYesNo + vbQuestion, Lt("Confirm")) Then
                flxUploadManifest.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub
End Class
