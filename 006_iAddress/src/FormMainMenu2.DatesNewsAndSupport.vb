' FormMainMenu2: the main window's members that its code calls: the Load work (LoadMainMenuForm),
' the data-date rows (ForceReLoadDates), the news feed (DisplayNewsFeed, refreshed by NewsTimer),
' the release notes tab (DisplayReleaseNotes), the Download Updates button (CheckDownloadUpdates)
' and the US correction entry that the automation calls on the form (DoCorrectionValidation).
Partial Class FormMainMenu2

    ''' <summary>
    ''' Sets up the main window when it loads (and again after the subscriptions are refreshed):
    ''' theme and menu renderers, copyright, logged-in user, the saved news-feed choice, the menus
    ''' for an empty job and the country flag, then the start-up checks of modStartUp.OnStartup,
    ''' which also fill the data-date rows.
    ''' </summary>
    Public Sub LoadMainMenuForm()
        CurrentTheme.ApplyTheme(Me)
        LeftVMenu.Renderer = New MyRenderer
        TopHMenu.Renderer = New MyIconRenderer
        SetCopyright()
        If Not String.IsNullOrWhiteSpace(GetLoggedInUserKey()) Then lblLoggedInUser.Text = GetUserV5()
        mnuHideNewsFeed.Checked = YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Hide News Feed", "NO", True))
        NewsPanel.Visible = Not mnuHideNewsFeed.Checked
        lblJobName.Text = ImpFile.JOBNAME
        If Not ImpFile.jobLoaded Then Setup_Before_Job()
        ShowFlag()
        If Not typeAutomate.Automation_ON Then
            DisplayNewsFeed()
            DisplayReleaseNotes()
            NewsTimer.Enabled = True
        End If
        OnStartup()
        tmrTimeout.Enabled = True
    End Sub

    ''' <summary>Reads the data dates again and shows them: Canadian current and future rows, then the US rows.</summary>
    Public Sub ForceReLoadDates()
        ResetReLoadDates()
        ShowCADataDates(lblDMDDates, lblDMDDatesData, Le("(O) ") & Lt("Canadian Data") & Le(":"), DMDStartDate1(), DMDEndDate1(), CORStartDate1())
        ShowCADataDates(lblDMDDatesFuture, lblDMDDatesFutureData, Le("(O) ") & Lt("Canadian Future Data") & Le(":"), DMDStartDate2(), DMDEndDate2(), CORStartDate2())
        USStartup()
    End Sub

    ''' <summary>
    ''' A row whose data is missing or unreadable is shown in red; the row's click handler then
    ''' offers the download or the settings (LblDMDDates_Click).
    ''' </summary>
    Private Sub ShowCADataDates(ByVal title As Label, ByVal data As Label, ByVal caption As String, ByVal startDate As String, ByVal endDate As String, ByVal correctionStartDate As String)
        title.Text = caption
        Dim invalid As String = String.Empty
        For Each d As String In {startDate, correctionStartDate}
            If d = "Invalid Data Files" OrElse d = "Invalid Data Path" Then invalid = d : Exit For
        Next
        If invalid <> String.Empty Then
            data.Text = Lt(invalid)
            title.ForeColor = Color.Red
            data.ForeColor = Color.Red
        Else
            data.Text = If(String.IsNullOrWhiteSpace(startDate), Lt("No Data"), startDate & Space(1) & Lt("To") & Space(1) & endDate)
            title.ForeColor = CurrentTheme.COLOR_THEME_DARKTEXT
            data.ForeColor = CurrentTheme.COLOR_THEME_DARKTEXT
        End If
    End Sub

    ''' <summary>Shows the news feed (read once from NEWSFEED_URL, again when NewsTimer fires) unless it is hidden.</summary>
    Public Sub DisplayNewsFeed()
        If mnuHideNewsFeed.Checked Then Return
        If String.IsNullOrEmpty(newsFeedHtml) Then
            Try
                Using wc As New WebClientEx()
                    newsFeedHtml = wc.DownloadPageSource(C.NEWSFEED_URL)
                End Using
            Catch ex As Exception
                D.FileLog(D.LOG_FILE_GENERIC, ex, "DisplayNewsFeed")
                newsFeedHtml = String.Empty
            End Try
        End If
        LoadNewsletterBlurbs(NewsPanel, newsFeedHtml, currentLanguage)
    End Sub

    Private Sub NewsTimer_Tick(sender As Object, e As EventArgs) Handles NewsTimer.Tick
        newsFeedHtml = String.Empty
        DisplayNewsFeed()
    End Sub

    ''' <summary>Shows the last year's release notes in the current language (as FormCheckUpdates does).</summary>
    Public Sub DisplayReleaseNotes()
        Try
            webReleaseNotes.DocumentText = LoadReleaseNotes(DateAdd(DateInterval.Year, -1, Date.Now), currentLanguage)
        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, ex, "DisplayReleaseNotes")
        End Try
    End Sub

    ''' <summary>
    ''' The Download Updates button: hands a full update (software and data) to the downloader, as
    ''' the red data-date rows do for damaged data (GetUpdates(-1)).
    ''' </summary>
    Private Sub CheckDownloadUpdates()
        GetUpdates(-1)
    End Sub

    ''' <summary>The automation's US correction of the open job (first correction, not a re-correction).</summary>
    Public Sub DoCorrectionValidation(ByVal correctionCustomer As JSONCustomer, ByVal mainCustomer As JSONCustomer)
        DoUSCorrect(Me, False, correctionCustomer, mainCustomer)
    End Sub

    ''' <summary>
    ''' The Help menu's "Email Support" item (whose handler calls this): the e-mail support form with
    ''' the version details only, as DisplaySupportSuggestion gives outside support mode. (The
    ''' "Remote Support" item opens the same form in support mode, with attachments.)
    ''' </summary>
    Private Sub DoRemoteSupport()
        Using ff As New FormEmailSupport2
            ff.DisplaySupportSuggestion(Me, False)
        End Using
    End Sub

End Class
