' Part of the main menu form. It reverses a presort in the working job database, answers menu and
' icon clicks, and runs a periodic session check. US_Unsort works on the shared ImpFile state
' (DbTemp, Rstemp, hasSort, PreviousState). It restores rows before it drops tables or clears
' columns, then reopens addlist and sets the screen back up. DoTickCheck is driven by tmrTimeout
' and tracks activity through oldMouseLocation, lastActive and lastLogin. It either asks the
' server to compare or reset the session, or forces a relogin. Option Compare Text makes plain
' string comparisons here, such as the "FAILED" test, case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Web.Script.Serialization
Imports iAddress.FormWLResourceDownload
Imports USZip4CLI.BSJCASS
Imports iAddress.modCustom

Partial Class FormMainMenu2
    Inherits Form

#Region "NCOA Code"


    ''' <summary>
    ''' This undoes a presort. It restores the secondary mailing rows, drops the sort tables, clears
    ''' the sort columns in addlist, and then brings the screen back to its state before the sort.
    ''' isRetry marks the one rerun after a locked table (error 3211).
    ''' </summary>
    Public Sub US_Unsort(Optional ByVal isRetry As Boolean = False)

        ' In debug mode no handler is installed, so a failure is raised directly and never reaches
        ' bad_error or the 3211 retry.
        If Not C.isDebugMode() Then
            On Error GoTo bad_error
        End If

        Dim fileOut As String
        Dim SQL As String
        Dim msg As String
        Dim lngOrigHasSort As Boolean

        ' This runs on every call and deletes nothing when no Secondary_Mailing row exists in
        ' Save, so it is safe to repeat.
        SQL = "DELETE FROM Save " & _
              "WHERE idx = 'Secondary_Mailing'"
        ImpFile.DbTemp.Execute(SQL)

        'Change the has secondary mailing to no
        If ImpFile.DbTemp.DoesTableExist("Secondary_Mailing") Then
            ' Rows that were split off into Secondary_Mailing are copied back into addlist before
            ' that table is dropped. Reversing this order would lose them. SELECT * only works
            ' while both tables have the same column layout. The copied rows are then deleted
            ' there, so a rerun after a failed drop does not copy them again.
            SQL = "insert into addlist select * FROM Secondary_Mailing"
            ImpFile.DbTemp.Execute(SQL)
            ImpFile.DbTemp.Execute("DELETE FROM Secondary_Mailing")
            ' This walks the recordset to the end and back to the start after the insert, so it
            ' sees the restored rows.
            ImpFile.Rstemp.MoveLast()
            ImpFile.Rstemp.MoveFirst()
            ' The flag is saved as NO before the table is dropped. A failed drop then still leaves
            ' the job marked as having no secondary mailing.
            SaveField("HAS_SECONDARY_MAILING", "NO")
            ImpFile.DbTemp.Execute("DROP TABLE SECONDARY_MAILING")
        End If

        'If the file has things like pallets, other tables displaying other "bundles, trays and pallets" remove them
        If ImpFile.DbTemp.DoesTableExist("BUNDLE") Then ImpFile.DbTemp.Execute("DROP TABLE BUNDLE")
        If ImpFile.DbTemp.DoesTableExist("TRAY") Then ImpFile.DbTemp.Execute("DROP TABLE TRAY")
        If ImpFile.DbTemp.DoesTableExist(("JOB_SORT_DETAILS")) Then ImpFile.DbTemp.Execute("DROP TABLE JOB_SORT_DETAILS")
        If ImpFile.DbTemp.DoesTableExist(("Postage_Statement_Table")) Then ImpFile.DbTemp.Execute(String.Format("DROP TABLE {0}", "Postage_Statement_Table"))
        If ImpFile.DbTemp.DoesTableExist(("Drop_Shipment_Table")) Then ImpFile.DbTemp.Execute(String.Format("DROP TABLE {0}", "Drop_Shipment_Table"))
        If ImpFile.DbTemp.DoesTableExist(("PALLET")) Then ImpFile.DbTemp.Execute("DROP TABLE PALLET")
        If ImpFile.DbTemp.DoesTableExist(("L002A")) Then ImpFile.DbTemp.Execute("DROP TABLE L002A")
        If ImpFile.DbTemp.DoesTableExist(("L002C")) Then ImpFile.DbTemp.Execute("DROP TABLE L002C")
        If ImpFile.DbTemp.DoesTableExist(("L004A")) Then ImpFile.DbTemp.Execute("DROP TABLE L004A")
        If ImpFile.DbTemp.DoesTableExist(("L005A")) Then ImpFile.DbTemp.Execute("DROP TABLE L005A")
        If ImpFile.DbTemp.DoesTableExist(("L801B")) Then ImpFile.DbTemp.Execute("DROP TABLE L801B")

        'Now remove the info for the "Address list" portion of the file
        lngOrigHasSort = ImpFile.hasSort
        ImpFile.hasSort = False
        ' The SET list holds only the columns that exist in addlist. For example, if only Tray_Num
        ' and Price exist, the statement becomes "Update addlist set  [Tray_Num]=NULL,
        ' [Price]=NULL, " before the trailing separator is trimmed.
        SQL = "Update addlist set  "
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Tray_Num"), "[Tray_Num]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "BundleNum"), "[BundleNum]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "listorder"), "[listorder]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "USPS_IMB_SERIAL"), "[USPS_IMB_SERIAL]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "RATE_CODE"), "[RATE_CODE]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Rate_Code_Entry_Point"), "[Rate_Code_Entry_Point]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Rate_Level"), "[Rate_Level]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Price"), "[Price]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Zone"), "[Zone]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "BAGBUN"), "[BAGBUN]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Barcode"), "[Barcode]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Piece_Price"), "[Piece_Price]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "Pound_Price"), "[Pound_Price]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "QUALID"), "[QUALID]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "PALLET"), "[PALLET]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "bundleSortNumber"), "[bundleSortNumber]=NULL, ", String.Empty)).ToString
        SQL += (If(ImpFile.DbTemp.DoesFieldExist("addlist", "containerSortNumber"), "[containerSortNumber]=NULL, ", String.Empty)).ToString
        ' Mid is 1-based, so keeping Len-2 characters drops the final comma and space that the
        ' last present column left behind.
        If SQL.EndsWith(", ") Then
            SQL = Mid(SQL, 1, Len(SQL) - 2)
        End If
        ImpFile.DbTemp.Execute(SQL)

        'Now give a nice success message
        If typeAutomate.Automation_ON Then
            LogIt("*********************", 2, False)
            LogIt(Space(3) & Lt("Unsort Complete"), 2, False)
            LogIt("*********************", 2, False)
        Else
            MsgBox(Lt("Unsort Complete"), MsgBoxStyle.OkOnly, "iAddress™")
        End If

        ' addlist is reopened so Rstemp reflects the restored rows and the cleared sort columns,
        ' with the cursor left on the first record.
        ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
        ImpFile.Rstemp.MoveLast()
        ImpFile.Rstemp.MoveFirst()

        ' PreviousState 0 and 3 both lead to the after-validation setup. Any other value leaves
        ' the screen as it is.
        If lngOrigHasSort Then
            Select Case ImpFile.PreviousState
                Case 1
                    Setup_Before_Job()
                Case 2
                    Setup_Before_Validation()
                Case 3
                    Setup_After_Validation()
                Case 0
                    Setup_After_Validation()
            End Select
        End If

        Exit Sub

bad_error:
        ' The error path also reopens addlist, so the form keeps a usable recordset even when the
        ' unsort stopped partway.
        ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
        ImpFile.Rstemp.MoveLast()
        ImpFile.Rstemp.MoveFirst()
        ' Error 3211 reruns the whole unsort once; a second 3211 is reported. A second pass is
        ' harmless because every DROP and the restore from Secondary_Mailing check that the table
        ' exists, the restore finds no row that it copied before, and the Save delete and the
        ' column reset give the same result when repeated.
        If Err.Number = 3211 AndAlso Not isRetry Then
            US_Unsort(True)
        Else
            msg = Err.Description
            ' fileOut is reused here only to hold the error number for the message.
            fileOut = Err.Number
            MsgBox(Lt("Error: ") & msg & Environment.NewLine & Lt("Error Number: ") & fileOut, MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub

    ''' <summary>
    ''' Help content is off in French and on in English. Any other language leaves the menu item as
    ''' it was.
    ''' </summary>
    Private Sub DisableOptions()
        If GetWhatIsCurrentLanguage() = FRENCH Then
            mnuHelpContent.Enabled = False
        ElseIf GetWhatIsCurrentLanguage() = ENGLISH Then
            mnuHelpContent.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each price-sheet handler opens the English sheet only for English. Every other language gets
    ''' the French sheet.
    ''' </summary>
    Private Sub PublicationMailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PublicationMailToolStripMenuItem.Click
        If currentLanguage = ENGLISH Then
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/pm_pricesheet-e.pdf")
        Else
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/pm_pricesheet-f.pdf")
        End If
    End Sub

    Private Sub ALLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ALLToolStripMenuItem.Click
        If currentLanguage = ENGLISH Then
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/CPprices-e.pdf")
        Else
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/CPprices-f.pdf")
        End If
    End Sub

    Private Sub PersonalizedMailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersonalizedMailToolStripMenuItem.Click
        If currentLanguage = ENGLISH Then
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/cppm_pricesheet-e.pdf")
        Else
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/cppm_pricesheet-f.pdf")
        End If
    End Sub

    Private Sub LetterMailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LetterMailToolStripMenuItem.Click
        If currentLanguage = ENGLISH Then
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/lm_pricesheet-e.pdf")
        Else
            LaunchBrowser("https://www.canadapost.ca/tools/pg/prices/lm_pricesheet-f.pdf")
        End If
    End Sub

    ''' <summary>
    ''' Controls are disabled while the job is saved under its current name. Finally restores them
    ''' even if the save throws.
    ''' </summary>
    Private Sub MnuSaveAsOldJob_Click(sender As Object, e As EventArgs) Handles mnuSaveAsOldJob.Click
        Try
            Setup_Disable()
            Save_Job_Filename(ImpFile.JOBNAME, False)
        Finally
            Setup_RestoreState()
        End Try
    End Sub

    Sub UpdateMainMenuCaptions()
        UpdateCaptions(Me)
    End Sub

    Private Sub MnuIconGear_Click(sender As Object, e As EventArgs) Handles mnuIconGear.Click
        ' Using disposes the settings dialog once its modal display closes.
        Using formSettings As New FormSettings2
            formSettings.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MnuIconQuestion_Click(sender As Object, e As EventArgs) Handles mnuIconQuestion.Click
        LaunchBrowser("https://docs.vendor.example/iaddress-manual-v5/")
    End Sub

    Private Sub MnuIconEN_Click(sender As Object, e As EventArgs) Handles mnuIconEN.Click
        ' The EN item is disabled at once so a second click cannot start another switch while it
        ' runs. Afterwards EN is hidden and FR shown, so only the other language is offered.
        Cursor = Cursors.WaitCursor

        mnuIconEN.Enabled = False
        ToLanguage(ENGLISH, GetFormMainMenu())
        SetWhatIsCurrentLanguage(ENGLISH)
        DisplayNewsFeed()
        DisplayReleaseNotes()
        SetCopyright()
        ForceReLoadDates()
        Cursor = Cursors.Default
        mnuIconEN.Visible = False
        mnuIconFR.Visible = True
        mnuIconFR.Enabled = True
    End Sub

    Private Sub MnuIconFR_Click(sender As Object, e As EventArgs) Handles mnuIconFR.Click
        ' This mirrors the English handler. FR is disabled during the switch, then hidden, while
        ' EN is shown and enabled again.
        Cursor = Cursors.WaitCursor

        mnuIconFR.Enabled = False
        ToLanguage(FRENCH, GetFormMainMenu())
        SetWhatIsCurrentLanguage(FRENCH)
        DisplayNewsFeed()
        DisplayReleaseNotes()
        SetCopyright()
        ForceReLoadDates()
        Cursor = Cursors.Default
        mnuIconEN.Visible = True
        mnuIconEN.Enabled = True
        mnuIconFR.Visible = False
    End Sub

    Private Sub MnuHideNewsFeed_Click(sender As Object, e As EventArgs) Handles mnuHideNewsFeed.Click
        ' The news panel shows only when the item is unchecked. The same checked state is written
        ' to the registry as yes/no, so it persists across runs.
        NewsPanel.Visible = Not mnuHideNewsFeed.Checked
        DisplayNewsFeed()
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Hide News Feed", CStr(BooleanToYesNo(mnuHideNewsFeed.Checked)))
    End Sub

    Private Sub LogoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogoutToolStripMenuItem.Click
        ' If the exit routine reports False, logout is cancelled before the user is asked. On Yes,
        ' the stored login key is removed before the form closes.
        If DoExitRoutine(False) = False Then Exit Sub
        If MsgBoxResult.Yes = MsgBox(Lt("Are you sure you want to log out?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) Then
            RemoveLoggedInUserKey()
            Me.Close()
        End If

    End Sub

    Private Sub MnuDemographics_Click(sender As Object, e As EventArgs) Handles mnuDemographics.Click
        GetFormGenerateGAReport().ShowDialog(Me)
    End Sub

    Private Sub DownloadOnlineJobToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadOnlineJobToolStripMenuItem.Click
        Using wlDownload As New FormWLDownload
            wlDownload.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Returns True only when unapplied NCOA rows exist and the user declines to proceed, so the
    ''' caller can stop the sort. The ADO link is closed so the job file can be opened read-only
    ''' through DBOLE. The CloseADO result is kept and, when True, ADO is reopened in Finally,
    ''' including after the early Return inside Using.
    ''' </summary>
    Private Function CheckUnappliedNCOA() As Boolean
        Dim unappliedNCOA As Boolean = False

        Try
            unappliedNCOA = ImpFile.CloseADO()
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

                If db.DoesTableExist(("NCOAupdate")) Then
                    ' A row counts as unapplied when its NCOA value starts with U. With one or
                    ' more such rows the user is asked whether to go on.
                    If db.getCountFromSSQL(("select count(*) as cnt from NCOAupdate where left(NCOA,1)='U'")) > 0 Then
                        Return MsgBox(Lt("There are unapplied NCOA records. Sorting at this point may not be using up to date addresses.") & Environment.NewLine & Lt("Proceed?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo, Lt("Unapplied NCOA")) <> MsgBoxResult.Yes
                    End If
                End If
            End Using

            Return False
        Catch ex As Exception
            Return False
        Finally
            If unappliedNCOA Then
                ImpFile.OpenADO()
            End If
        End Try
    End Function

    Private Sub FormMainMenu2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter FormMainMenu2_Shown")
        ' The stopwatch times this handler, and the elapsed time is logged on exit.
        Dim st As Stopwatch = Stopwatch.StartNew()
        st.Reset()
        st.Start()
        UpdateCaptions(Me)
        ' The flag for the language already in use is hidden, leaving only the one that switches
        ' away from it.
        If currentLanguage = ENGLISH Then
            mnuIconEN.Visible = False
            mnuIconFR.Visible = True
        ElseIf currentLanguage = FRENCH Then
            mnuIconEN.Visible = True
            mnuIconFR.Visible = False
        End If

        ' The startup screen is shown only in interactive mode and only when no job is loaded yet.
        If Not typeAutomate.Automation_ON Then
            If Not ImpFile.jobLoaded Then
                Using s As New FormStartupScreen2
                    s.ShowDialog(Me)
                End Using
            End If
        End If
        st.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit FormMainMenu2_Shown:" & st.Elapsed.ToString)
    End Sub

    Private Sub TmrTimeout_Tick(sender As Object, e As EventArgs) Handles tmrTimeout.Tick
        ' Timer ticks pass False, so the server is asked to COMPARE the session rather than reset
        ' it.
        DoTickCheck(False)
    End Sub

    Private Sub DoTickCheck(ByVal updateSession As Boolean)
        If typeAutomate.Automation_ON Then
            Return
        End If

        ' The timer is stopped for the whole check, so ticks cannot stack up behind a login
        ' dialog. It is re-enabled at the end, but the Exit Sub paths return with it still off.
        Dim _IsActive As Boolean = True
        tmrTimeout.Enabled = False

        Dim _Response As Integer = Nothing
        Dim digest As String = ""

        ' Activity is detected by comparing the cursor position, stored as "x,y", with the
        ' previous tick. For example, "100,200" on two ticks in a row counts as idle. The first
        ' tick and any change count as active.
        If oldMouseLocation Is Nothing Then
            oldMouseLocation = Cursor.Position.X & "," & Cursor.Position.Y
        ElseIf oldMouseLocation.Equals(Cursor.Position.X & "," & Cursor.Position.Y) Then
            oldMouseLocation = Cursor.Position.X & "," & Cursor.Position.Y
            _IsActive = False
        Else
            oldMouseLocation = Cursor.Position.X & "," & Cursor.Position.Y
            _IsActive = True
        End If

        If _IsActive Then lastActive = Date.Now()

        'if we haven't seen activity in 2 hours
        If Date.Now().Subtract(lastActive).TotalHours() > 2 Then
            digest = "FAILED"
            If DialogResult.Yes = MessageBox.Show(Lt("Logged out due to inactivity, please log in again.") & vbCrLf,
                                                      Le("iAddress"), MessageBoxButtons.OK, MessageBoxIcon.Warning) Then
                System.Threading.Thread.Sleep(1000)
            End If

            GoTo end_routin
        End If

        'if we are past 24 hours, reauthorize
        If Date.Now().Subtract(lastLogin).TotalHours() > 24 Then
            digest = "FAILED"

            GoTo end_routin
        End If

        ' The stored key is decrypted and split. Its first element is sent to the server as the
        ' user.
        Dim a_stored As String() = DecryptCipher(GetLoggedInUserKey.ToCharArray()).Split(CChar(vbNullString))

        Using WC As New WebClientEx()
            ' action is RESET when updateSession is True and COMPARE otherwise. The server reply
            ' becomes digest, and a reply of FAILED leads to the relogin below.
            WC.AddParameters("action=" & If(updateSession, "RESET", "COMPARE"),
                             "user=" & a_stored(0),
                             "sessionid=" & iAddSettings.GeneratedSessionID)
            digest = WC.Post(C.SERVER_SASWL_URL(), "SessionManagerDesktop", WC.GetParameters(), False)
        End Using

end_routin:
        If "FAILED" = digest Then
            ' This loops until the login form returns a nonzero response. A missing stored key
            ' ends the program at once.
            While _Response = 0
                a_stored = DecryptCipher(GetLoggedInUserKey.ToCharArray()).Split(CChar(vbNullString))

                'not stored -> bail (god help us)
                If a_stored.Length = 0 Then : DoExitRoutine(True) : Exit Sub
                End If

                Using _l As New FormLogin(C)
                    _Response = _l.DoActiveLoginOnly(a_stored(0))
                End Using

                If _Response = 0 Then
                    If DialogResult.Yes = MessageBox.Show(Lt("Login failed, credentials invalid.") & Environment.NewLine & Lt("Retry?"),
                                                          Le("iAddress"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                        ' Declining the retry runs the exit routine. The loop is left only if the
                        ' form is no longer visible; otherwise the login prompt appears again.
                        System.Threading.Thread.Sleep(1000)
                    Else
                        DoExitRoutine(True)
                        If Not Me.Visible Then Exit Sub
                    End If
                End If
            End While

            ' A successful relogin restarts the 24-hour clock.
            lastLogin = Date.Now()
        Else
            ' On a RESET the server's reply becomes the new session ID that later COMPARE calls
            ' send.
            If updateSession Then iAddSettings.GeneratedSessionID = digest
        End If
        tmrTimeout.Enabled = True
    End Sub

    Private Sub ManageSerialNumbersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageSerialNumbersToolStripMenuItem.Click
        Using ff As New FormSerialManagement
            ' If permissions cannot be loaded from the server, the dialog is never shown. Using
            ' still disposes it on Exit Sub.
            If Not ff.LoadFromServer() Then
                MsgBox(Lt("Permissions were not granted for this feature."), MsgBoxStyle.Exclamation, "iAddress™")
                Exit Sub
            End If
            ff.ShowDialog(Me)
        End Using
    End Sub

    Private Sub Standard3UpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Standard3UpToolStripMenuItem.Click
        CreateCAContainerLabels(False, False, True, "", True)
    End Sub

    Private Sub MainMenu1_MenuActivate(sender As Object, e As EventArgs) Handles LeftVMenu.MenuActivate
        ' The left menu's text turns black while it is active. MenuDeactivate sets it back to
        ' white.
        LeftVMenu.ForeColor = Color.Black
    End Sub

#End Region

    ''' <summary>
    ''' This one handler serves both the RemoteSupport item and mnuEmailSupport, showing the support
    ''' suggestion dialog.
    ''' </summary>
    Private Sub RemoteSupportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoteSupportToolStripMenuItem.Click, mnuEmailSupport.Click
        Using ff As New FormEmailSupport2
            ff.DisplaySupportSuggestion(Me, True)
        End Using
    End Sub

    Private Sub EmailSupportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailSupportToolStripMenuItem.Click, mnuHelpRemoteSupport.Click
        ' This handler serves both EmailSupportToolStripMenuItem and mnuHelpRemoteSupport, and
        ' starts remote support.
        DoRemoteSupport()
    End Sub

    Private Sub MnuMoveUpdateOrderCA_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateOrderCA.Click
        ' There are two gates. First, any Canadian data subscription is needed. Then, CA NCOA
        ' ordering must be allowed before the order form opens on its NCOA tab.
        If Subscription.VerifyAnyCADataProduct() = False Then
            MsgBox(Lt("To access Canadian Move Update, you need to have an active Canadian subscription."), MsgBoxStyle.OkOnly, "iAddress™")
        Else
            If Subscription.VerifyProductCANCOAOrderAllowed() Then
                Using f As New FormSelfOrder
                    f.OpenOrderForm(Me, FormSelfOrder.TAB_NCOA)
                End Using
            Else
                MsgBox(Lt("This feature is not currently enabled on your account.") & Environment.NewLine & Lt("Please contact Flagship Software administration to enable the feature."), MsgBoxStyle.OkOnly, "iAddress™")
            End If
        End If

    End Sub

    Private Sub MnuMoveUpdateProcess_Paint(sender As Object, e As PaintEventArgs)
        ' Each drop-down item is invalidated so it repaints along with the parent menu item.
        For Each item As ToolStripDropDownItem In mnuMoveUpdateProcess.DropDownItems
            item.Invalidate()
        Next
    End Sub

    Private Sub MnuPresortFilter_Click(sender As Object, e As EventArgs) Handles mnuPresortFilter.Click
        Using f As New FormFilterMailing2
            ' The filter dialog opens on the tab named by this string.
            f.StartFilterWithOptions(Me, "_SSTab1_TabPage8")
        End Using
    End Sub

    Private Sub MnuMoveUpdateOrderUS_Click(sender As Object, e As EventArgs) Handles mnuMoveUpdateManagePAF.Click
        ManagePAFCustomers(Me)
    End Sub

    Private Sub LeftVMenu_MenuDeactivate(sender As Object, e As EventArgs) Handles LeftVMenu.MenuDeactivate
        LeftVMenu.ForeColor = Color.White
    End Sub

    Private Sub FormMainMenu2_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' The exit routine always runs with True when the form closes, including after a logout's
        ' Me.Close.
        DoExitRoutine(True)
    End Sub
End Class
