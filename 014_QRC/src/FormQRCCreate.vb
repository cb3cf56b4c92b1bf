' Drives a dialog that creates or edits a QR campaign. The user types a target URL containing
' [field] placeholders and extra query parameters; the form checks them, creates or updates the
' campaign, saves the parameters to the database and populates the list. StartCampaign must run
' first, because it stores the database path, resets state and loads the screen before showing the
' form modally. SplitURLData divides the URL into a fixed part and a trailing placeholder part,
' and GrabSampleURL, both validation functions and the create handler all depend on that split.
' The changed flags, set by TextChanged handlers and cleared after loading, decide whether an
' existing campaign is updated and whether closing warns about unsaved edits.
Imports System.Data.OleDb
Imports System.Web

Friend Class FormQRCCreate
    ''' <summary>
    ''' Set when the URL box text changes; for an existing campaign it triggers the server update on
    ''' Create and the unsaved-data prompt on Close.
    ''' </summary>
    Private changedURL As Boolean
    ''' <summary>
    ''' Set when the additional parameters change; read only by the Close handler's unsaved-data
    ''' check.
    ''' </summary>
    Private changedParams As Boolean
    ''' <summary>
    ''' Name of the text box that last received focus, either the URL box or the additional
    ''' parameters box; while empty, double-clicking a field inserts nothing.
    ''' </summary>
    Private lastControl As String
    ''' <summary>
    ''' Database path from StartCampaign; every database open in this form uses it, and
    ''' GrabSampleURL skips the row lookup when it is blank.
    ''' </summary>
    Private dbPath As String

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the caller resumes only after the campaign was
    ''' created or the user left.
    ''' </summary>
    Public Sub StartCampaign(_dbPath As String)
        dbPath = _dbPath
        changedURL = False
        changedParams = False
        lastControl = ""

        Me.Width = 610

        Call ShowScreen()

        txtUserDefined.Select()
        Me.ShowDialog()
    End Sub

    Private Sub ShowScreen()
        Dim campaignInfo As String

        ' Once a campaign exists (ID above 0), its user-defined ID is fixed and can be typed only
        ' for a new campaign.
        txtUserDefined.ReadOnly = QRCampaignID > 0

        chkSaveToDisk.Visible = True
        lblQRImagePrefix.Visible = True
        txtQRImagePrefix.Visible = True

        grdFields.Items.Clear()
        Using workDb As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            ' WHERE 1=0 returns no rows but still exposes ADDLIST's column names, which become the
            ' list of insertable fields.
            Using rs As New OleDbCommand("SELECT * FROM ADDLIST WHERE 1=0", workDb.connection)
                Using rd As OleDbDataReader = rs.ExecuteReader()
                    For i As Integer = 0 To rd.FieldCount - 1
                        grdFields.Items.Add(rd.GetName(i))
                    Next i
                End Using
            End Using

            txtAdditionalParameters.Text = LoadStringSpecific(Le("QRPARAMETERS"), workDb)
            txtQRImagePrefix.Text = LoadStringSpecific(Le("QRIMAGEPREFIX"), workDb)
        End Using

        If QRCampaignID = 0 Then
            txtURLManage.Text = String.Empty
        Else
            Using cli As New WebClientEx()
                ' Posts the credential array plus the campaign ID; the reply is treated as text in
                ' which everything after the first '|' is the URL-encoded campaign URL.
                cli.AddParameters(GetUserPasswordScodeArray(), {"campaignID=" & QRCampaignID})
                campaignInfo = cli.Post(C.QR_URL, Le("QRCampaignInfo"), cli.GetParameters(), False)
            End Using
            ' For a reply "x|abc", InStr gives 2 and Mid starts at 3, giving "abc"; with no '|',
            ' InStr gives 0, Mid starts at 1 and the whole reply is decoded.
            txtURLManage.Text = URLDecode(Mid(campaignInfo, InStr(campaignInfo, "|") + 1))
        End If

        ' Setting the text boxes above fires TextChanged, so the flags are cleared after loading
        ' and then track only the user's edits.
        changedURL = False
        changedParams = False
    End Sub

    ''' <summary>
    ''' Returns the first blocking error as a message, or an empty string when all checks pass, so
    ''' Create stops on the first failure found.
    ''' </summary>
    Private Function CheckStrictValues(ByVal staticUrl As String, ByVal dynamicUrl As String) As String
        If String.IsNullOrWhiteSpace(txtURLManage.Text) Then
            Return Lt("The URL needs to be filled for a campaign. The QR code will load to this URL.")
        ElseIf (txtURLManage.Text.Length > 255) Then
            Return Lt("The URL cannot exceed 255 characters.")
        ElseIf (txtUserDefined.Text.Length > 100) Then
            Return Lt("The user defined ID field cannot exceed 100 characters.")
        ElseIf (Not (Not String.IsNullOrWhiteSpace(staticUrl) AndAlso staticUrl.ToUpper <> "HTTP://") OrElse staticUrl.ToUpper = "HTTPS://") Then
            Return Lt("The URL must contain some fixed website.")
        Else
            ' Check for multiple "?" signs:
            Dim aValue As String = staticUrl & dynamicUrl & txtAdditionalParameters.Text
            ' Splitting gives one more piece than there are '?' characters, so "a?b?c" yields 3
            ' pieces and is rejected, while a single '?' yields 2.
            If aValue.Split(New Char() {"?"}).Length > 2 Then
                Return Lt("Only one question mark is permitted for the url + additional parameters.")
            End If
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Collects non-blocking warnings about the query string's shape; the caller shows them
    ''' together with a sample URL and lets the user proceed anyway.
    ''' </summary>
    Private Function CheckWarningValues(ByVal staticUrl As String, ByVal dynamicUrl As String) As List(Of String)
        Dim currentParams As String = String.Empty
        Dim questionMarkPos As Integer = txtURLManage.Text.IndexOf("?")
        Dim completeString As String = staticUrl & dynamicUrl & txtAdditionalParameters.Text
        Dim resultLst As New List(Of String)

        ' currentParams is the text after the first '?' in the URL box, or empty when there is
        ' none.
        If Not (questionMarkPos = -1) Then currentParams = txtURLManage.Text.Substring(questionMarkPos + 1)

        ' For name=value pairs joined by '&', the '=' count must be one more than the '&' count
        ' across URL and additional parameters; "a=1&b=2" has 2 and 1. The additional box must
        ' also hold at least one '='.
        If Not String.IsNullOrWhiteSpace(txtAdditionalParameters.Text) Then
            ' If the additional parameters don't follow the format name=value&name=value...:
            If ((InStrCnt(currentParams & txtAdditionalParameters.Text, "=") <> (InStrCnt(currentParams & txtAdditionalParameters.Text, "&") + 1)) _
                    Or (InStrCnt(txtAdditionalParameters.Text, "=") = 0)) Then
                resultLst.Add(Lt("Additional parameters should be in the format name=value, separated by &") & vbNewLine &
                              vbTab & Lt("i.e.") & Space(1) & _
                                Lt("?param1=value1&param2=value2..."))
            End If
        End If

        'Check if there is no "?" in the string:
        If InStrCnt(completeString, "?") = 0 AndAlso Not String.IsNullOrWhiteSpace(txtAdditionalParameters.Text) Then
            ' Warns only when parameters were supplied but no '?' appears anywhere in the combined
            ' text.
            resultLst.Add(Lt("A ? character should precede the parameters in either the URL or the additional parameters box.") & vbNewLine & _
                          vbTab & Lt("i.e.") & Space(1) & _
                          Lt("?param1=value1&param2=value2..."))
        End If
        ' Check for multiple "?" signs:
        If InStrCnt(completeString, "?") > 1 Then
            resultLst.Add(Lt("Use only one ? character in either the URL or the additional parameters.") & vbNewLine & _
                          vbTab & Lt("i.e.") & Space(1) & _
                          Lt("?param1=value1&param2=value2..."))
        End If

        'Check if there is a "?" and no "&" or if they are in any other order than "?val1&val2":
        If InStr(completeString, "?") <> 0 Then
            ' InStr is 1-based and 0 when absent. "a=1?b" has '=' at 2 and '?' at 4, so it warns;
            ' with no '=' at all, any '?' also warns.
            If (InStr(completeString, "?") > InStr(completeString, "&")) AndAlso (InStr(completeString, "&") <> 0) _
                OrElse (InStr(completeString, "?") > InStr(completeString, "=")) Then

                resultLst.Add(Lt("The combination of the URL and the parameters is causing an inconsistent URL.") & vbNewLine & _
                              vbTab & Lt("i.e.") & Space(1) & _
                              Lt("http:\\www.website.com?param1=value1&param2=value2..."))
            End If
        End If

        Return resultLst
    End Function

    Private Sub CmdCloseScreen_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' An existing campaign with edited URL or parameters gets the warning that the list was
        ' not updated; every other case gets the generic exit prompt. The form closes only on Yes.
        If (Not (QRCampaignID = 0) AndAlso (changedURL OrElse changedParams)) Then
            If MsgBoxResult.Yes = MsgBox(Lt("Your QR code data hasn't been updated to your list.") & Environment.NewLine &
                           Lt("You can populate your list later by selecting Manage your QR campaign from the tools menu.") & Environment.NewLine & _
                           Lt("Leave Campaign?"), _
                        MsgBoxStyle.Information + MsgBoxStyle.YesNo, _
                        Lt("Leave Campaign?")) Then
                Me.Close()
            End If
        Else
            If MsgBoxResult.Yes = MsgBox(Lt("No campaign has been setup.") & Environment.NewLine & _
                        Lt("Exit Anyway?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                        Lt("Exit?")) Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates, creates or updates the campaign, optionally picks an image folder, saves prefix
    ''' and parameters, then populates the list; the form closes only after population succeeds.
    ''' </summary>
    Private Sub CmdCreate_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCreate.Click
        Dim msg As String
        Dim populated As Boolean
        Dim imageDirectory As String = String.Empty
        Dim staticUrl As String = String.Empty
        Dim dynamicUrl As String = String.Empty

        ' The split is done once, and its parts are reused by validation, saving and population.
        SplitURLData(txtURLManage.Text, staticUrl, dynamicUrl)

        Try
            ' Each Exit Sub inside the Try still runs the Finally block, so controls are
            ' re-enabled and the cursor restored on every path.
            EnableAll(False)
            Cursor = Cursors.WaitCursor
            Dim sampleUrl As String = GrabSampleURL()

            ' An empty sample stops creation; GrabSampleURL shows its own message for a '?' in the
            ' fixed part or an empty table.
            If String.IsNullOrWhiteSpace(sampleUrl) Then
                Exit Sub
            Else
                msg = CheckStrictValues(staticUrl, dynamicUrl)
                If Not String.IsNullOrWhiteSpace(msg) Then
                    iAddressMessage(Nothing, modGenericError.MessageType.Alert, msg, Lt("Invalid Information"))
                    Exit Sub
                End If

                Dim warningMessages As List(Of String) = CheckWarningValues(staticUrl, dynamicUrl)
                ' Warnings are joined with blank lines and followed by the resolved sample;
                ' answering No aborts before anything is sent.
                If warningMessages.Count > 0 AndAlso _
                        (MsgBoxResult.No = MsgBox(String.Join(ControlChars.NewLine & ControlChars.NewLine, warningMessages.ToArray) & ControlChars.NewLine & _
                                    ControlChars.NewLine & Lt("Sample: ") & sampleUrl & ControlChars.NewLine & Lt("Proceed Anyway?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™")) Then
                    Exit Sub
                End If
            End If

            ' After this branch, only a nonzero QRCampaignID lets saving and population proceed;
            ' if it is still 0, the handler just re-enables the form.
            If QRCampaignID = 0 Then
                msg = CreateCampaign(txtUserDefined.Text, staticUrl)

                If Not String.IsNullOrWhiteSpace(msg) Then
                    iAddressMessage(Nothing, modGenericError.MessageType.Alert, msg, Lt("Campaign Failed"))
                End If
            Else
                ' An existing campaign is sent to the server only when its URL was edited;
                ' parameter changes are stored locally below.
                If changedURL Then
                    msg = UpdateCampaign(staticUrl)
                    If msg <> "" Then iAddressMessage(Nothing, modGenericError.MessageType.Alert, msg, Lt("Campaign Update Failed"))
                End If
            End If
            'Check for success and if the settings need to be stored to disk:
            If QRCampaignID <> 0 Then
                If chkSaveToDisk.Checked Then
                    Dim fbdSelectFolder As New FolderBrowserDialog With {
                        .Description = Lt("Choose the folder in which to save the QR code images"),
                        .SelectedPath = DefaultOutputPath
                    }
                    Using fbdSelectFolder
                        ' Cancelling the folder picker abandons the operation before the database
                        ' is written.
                        If (DialogResult.Cancel = fbdSelectFolder.ShowDialog(Me)) Then Exit Sub
                        imageDirectory = fbdSelectFolder.SelectedPath
                    End Using
                End If

                Using workDb As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                    SaveField(workDb, Le("QRIMAGEPREFIX"), txtQRImagePrefix.Text)
                    ' The stored parameters are the placeholder tail plus the additional box, the
                    ' same string PopulateList receives.
                    SaveField(workDb, Le("QRPARAMETERS"), dynamicUrl & txtAdditionalParameters.Text)
                End Using

                ' imageDirectory stays empty when saving to disk is off.
                populated = PopulateList(dbPath, Nothing, Me, dynamicUrl & txtAdditionalParameters.Text, _
                                         chkSaveToDisk.Checked, txtQRImagePrefix.Text, imageDirectory)

                If Not populated Then
                    iAddressMessage(Nothing, modGenericError.MessageType.Error, Lt("Failed to populate list."), Lt("Error"))
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADD:QR0001"), Lt("Failed to populate list"))
        Finally
            EnableAll(True)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Splits on '/' and walks from the end: trailing segments with '[' before ']' form dynamicUrl
    ''' until the first one that does not, after which every earlier segment goes to staticUrl. A
    ''' segment with ']' but no '[' also counts, since -1 is below its index.
    ''' </summary>
    Private Sub SplitURLData(ByVal urlData As String, ByRef staticUrl As String, ByRef dynamicUrl As String)
        Dim urlParts() As String = urlData.Split(New Char() {"/"})
        Dim isDynamic As Boolean = True

        'The dynamic URL contains the parameters in the form [field]. Get all parts of the url that contain [and] chars in the dynamic url variable.
        'Traverse the name from the last part to the beginning:
        For i As Integer = (urlParts.Length - 1) To 0 Step -1
            'If the name contains [ BEFORE ] and it's still identified as dynamic, store that part in the dynamic URL variable. Otherwise, add it to the static part of the URL.
            If Not ((urlParts(i).IndexOf("[") < urlParts(i).IndexOf("]")) AndAlso (isDynamic)) Then
                isDynamic = False
                staticUrl = urlParts(i) & If(String.IsNullOrWhiteSpace(staticUrl) AndAlso String.IsNullOrWhiteSpace(dynamicUrl), "", "/") & staticUrl
            Else
                dynamicUrl = urlParts(i) & If(String.IsNullOrWhiteSpace(dynamicUrl), "", "/") & dynamicUrl
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the resolved sample in the browser; nothing happens when GrabSampleURL returns empty.
    ''' </summary>
    Private Sub CmdTestURL_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdTestURLManage.Click
        Dim sampleURL As String = GrabSampleURL()

        If Not String.IsNullOrWhiteSpace(sampleURL) Then LaunchBrowser(sampleURL)
    End Sub

    ''' <summary>
    ''' Resolves the placeholder tail plus additional parameters against the first ADDLIST row and
    ''' prefixes the fixed part, returning empty on failure so callers stop.
    ''' </summary>
    Private Function GrabSampleURL() As String
        Dim staticUrl As String = String.Empty
        Dim dynamicUrl As String = String.Empty
        Dim additionalParameters As String = String.Empty

        SplitURLData(txtURLManage.Text, staticUrl, dynamicUrl)
        dynamicUrl &= txtAdditionalParameters.Text

        ' A '?' in the fixed part means parameters sit before the placeholders; it is refused so
        ' the split stays meaningful.
        If (staticUrl.Contains("?")) Then
            MsgBox(Lt("All additional parameters should be in the additional parameters box and not the URL for Campaign box."), MsgBoxStyle.OkOnly, "iAddress™")
            Return String.Empty
        End If

        ' Without dynamic text or a database path no lookup runs, and the result is just the fixed
        ' part.
        If Not (String.IsNullOrWhiteSpace(dynamicUrl) OrElse String.IsNullOrWhiteSpace(dbPath)) Then
            Using workDb As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                Using rs As New OleDbCommand("SELECT * FROM ADDLIST", workDb.connection)
                    Using rd As OleDbDataReader = rs.ExecuteReader
                        If rd.Read Then
                            ' Only the first row is read; the reader is passed positioned on it,
                            ' and the result is URL-decoded for display.
                            additionalParameters = HttpUtility.UrlDecode(ProcessAditionalParameters(rd, dynamicUrl))
                        Else
                            MsgBox(Lt("There is no data in your job."), MsgBoxStyle.Exclamation, "iAddress™")
                            ' Returning inside the Using blocks still disposes the reader, command
                            ' and connection.
                            Return String.Empty
                        End If
                    End Using
                End Using
            End Using
        End If

        Return staticUrl & additionalParameters
    End Function

    Private Sub GrdFields_DblClick(eventSender As Object, eventArgs As EventArgs) Handles grdFields.DoubleClick
        Dim contrl As TextBox

        ' Inserts "[column]" at the caret, replacing any selection, in whichever box last had
        ' focus, then returns focus there.
        If grdFields.SelectedIndex < 0 Then Return

        If lastControl = "txtAdditionalParameters" Then
            contrl = Me.txtAdditionalParameters
        ElseIf lastControl = "txtURLManage" Then
            contrl = Me.txtURLManage
        Else
            Return
        End If

        contrl.SelectedText = "[" & grdFields.SelectedItem.ToString() & "]"
        contrl.Focus()
    End Sub

    Private Sub TxtAdditionalParameters_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtAdditionalParameters.TextChanged
        changedParams = True
    End Sub

    Private Sub TxtURL_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtURLManage.TextChanged
        Dim obj As TextBox = eventSender

        ' Past 255 characters the text turns dark red, otherwise black; the color is reassigned
        ' only when it differs.
        If obj.Text.Length > 255 Then
            If Not (ColorTranslator.ToOle(obj.ForeColor) = RGB(180, 0, 0)) Then obj.ForeColor = ColorTranslator.FromOle(RGB(180, 0, 0))
        Else
            If Not (ColorTranslator.ToOle(obj.ForeColor) = RGB(0, 0, 0)) Then obj.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
        End If

        ' Goes negative beyond the limit, so 260 characters shows (-5).
        lblCharactersRemainingManage.Text = Lt("Characters Remaining") & " (" & (255 - obj.Text.Length) & ")"
        changedURL = True
    End Sub

    Private Sub TxtURL_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtURLManage.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim obj As TextBox = eventSender

        If obj.Text.Length > 255 Then
            MsgBox(Lt("URL cannot exceed 255 characters.") & Environment.NewLine & _
                   Lt("This URL is") & Space(1) & obj.Text.Length & Space(1) & _
                   Lt("characters"), MsgBoxStyle.Information, Lt("URL Exceeds Maximum"))
            ' Cancelling keeps focus in the URL box until it is 255 characters or fewer.
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Editing and navigation keys and Ctrl combinations always pass; other keys are suppressed at
    ''' 100 characters. Pasted text can still exceed the limit, which Validating handles.
    ''' </summary>
    Private Sub TxtUserDefined_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles txtUserDefined.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Back, Keys.Delete, Keys.Left, Keys.Right, Keys.Home, Keys.End
                Return
        End Select
        If eventArgs.Control Then Return
        If txtUserDefined.Text.Length >= 100 Then eventArgs.SuppressKeyPress = True
    End Sub

    Private Sub TxtUserDefined_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtUserDefined.Validating
        ' Truncates to the first 100 characters instead of cancelling focus.
        If txtUserDefined.Text.Length > 100 Then txtUserDefined.Text = Microsoft.VisualBasic.Left(txtUserDefined.Text, 100)
    End Sub

    ''' <summary>
    ''' Called with False before Create's work and True in its Finally block, so these controls
    ''' toggle together.
    ''' </summary>
    Private Sub EnableAll(ByVal e As Boolean)
        chkSaveToDisk.Enabled = e
        cmdClose.Enabled = e
        cmdCreate.Enabled = e
        frmManage.Enabled = e
        lblQRImagePrefix.Enabled = e
        txtQRImagePrefix.Enabled = e
    End Sub

    ''' <summary>
    ''' Recorded because double-clicking the field list moves focus away, yet the insert must still
    ''' target this box.
    ''' </summary>
    Private Sub TxtAdditionalParameters_GotFocus(sender As Object, e As EventArgs) Handles txtAdditionalParameters.GotFocus
        lastControl = "txtAdditionalParameters"
    End Sub

    Private Sub TxtURLManage_GotFocus(sender As Object, e As EventArgs) Handles txtURLManage.GotFocus
        lastControl = "txtURLManage"
    End Sub
End Class
