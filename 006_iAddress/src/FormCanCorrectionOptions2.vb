' Collects the Canadian address-correction settings in a modal dialog and copies them into
' ImpFile.caCorrectionOptions, which later correction code reads. Load runs first: it sets the
' allowed date range from up to two correction-database periods, fills the city-length combo,
' restores saved choices, and checks the addlist table to set SetCountry and to allow or block
' one-line output. Shown then runs: it picks the date again and sets the language radio buttons
' from IsUserLangUsed, which replaces the language restored from saved settings. Done checks the
' date, copies every control into the options, saves them, and clears the cancelled flag that
' LaunchCorrectionForm returns. Option Compare Text makes every string "=" here case-insensitive.
Option Compare Text
Friend Class FormCanCorrectionOptions2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True on each launch, and only a full pass through CmdDone_Click sets it to False.
    ''' Closing with Cancel or the window's close box therefore reports a cancel.
    ''' </summary>
    Private cancelled As Boolean
    ''' <summary>
    ''' Keys are translated display text and values are city-name lengths as strings, with "0"
    ''' meaning the imported name is kept. The entry order sets the combo indexes 0 to 3, and the
    ''' values are what gets saved under "CityLength".
    ''' </summary>
    Private ReadOnly shortenCityDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String) From
        {
        {Lt("Use imported city name"), "0"},
        {Lt("Use 13 character city name"), "13"},
        {Lt("Use 18 character city name"), "18"},
        {Lt("Use 30 character city name"), "30"}
        }


    ''' <summary>
    ''' ShowDialog blocks until the form closes. INDICATORS is then called whether or not the user
    ''' confirmed, and the result is True only when Done completed.
    ''' </summary>
    Public Function LaunchCorrectionForm(ByRef parent As Form) As Boolean
        cancelled = True
        Me.ShowDialog(parent)
        Call modMain.INDICATORS(False, False, False, "-1", -1)

        Cursor = System.Windows.Forms.Cursors.Default
        Return Not cancelled
    End Function


    ''' <summary>
    ''' Checking Machineable forces a fixed set: western style on, lower case off, shortened street
    ''' on, two-line layout, accents off, update-valid and postal-code spacing on. The first three
    ''' are locked by disabling them. Integers are converted implicitly: 0 is False or Unchecked,
    ''' and 1 is True or Checked. Unchecking re-enables the controls but does not restore their
    ''' earlier values.
    ''' </summary>
    Private Sub ChkMachineable_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMachineable.CheckStateChanged
        If (chkMachineable.CheckState = System.Windows.Forms.CheckState.Checked) Then
            chkWesternStyle.CheckState = 1
            chkWesternStyle.Enabled = 0

            chkLowerCase.CheckState = 0
            chkLowerCase.Enabled = 0

            chkShortenStreet.CheckState = 1
            chkShortenStreet.Enabled = 0

            optForce1Line.Checked = 0
            optNoPreference.Checked = 0
            opt2Line.Checked = 1

            chkUseAccents.CheckState = 0
            chkUseAccents.Enabled = 1

            chkUpdateValid.CheckState = 1
            chkUpdateValid.Enabled = 1

            chkSpacePostalCode.CheckState = 1
            chkSpacePostalCode.Enabled = 1

            chkMinSERPRural.Enabled = 1
        Else
            chkWesternStyle.Enabled = 1
            chkLowerCase.Enabled = 1
            chkShortenStreet.Enabled = 1
            opt2Line.Enabled = 1
            optForce1Line.Enabled = 1
            optNoPreference.Enabled = 1
            chkUseAccents.Enabled = 1
            chkUpdateValid.Enabled = 1
            chkSpacePostalCode.Enabled = 1
            chkMinSERPRural.Enabled = 1
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The steps run in order: store the date, confirm LVR updates, check the date, then copy the
    ''' options. Any Exit Sub leaves the dialog open with cancelled still True, so the user can fix
    ''' the input.
    ''' </summary>
    Public Sub CmdDone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDone.Click
        ImpFile.mailingDate = dtpCorrectionDate.Value.Date
        ImpFile.CorrectionDate = dtpCorrectionDate.Value.Date

        ' Under automation no prompt can be answered, so the LVR confirmation is skipped and the
        ' checkbox value is used as is.
        If chkUpdateLVR.Checked = True AndAlso Not typeAutomate.Automation_ON Then
            If modIAddressMessage.MsgBox(Lt("WARNING : You have selected to update LVR's. This option will standardize Large Volume Reciever Addresses to the Canada Post standard. Example: The street address and building information for a University will be replaced with the specific PO Box Number. ") & Environment.NewLine & Environment.NewLine & Lt("Are you sure you want to update LVR's on?"), MsgBoxStyle.YesNo, Lt("LVR Warning")) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' US mode reads its own database date, and international mode does no date check. Only
        ' Canadian mode checks the date against the installed Canada Post periods.
        If ImpFile.currentCountryMode = "US_DB" Then
            ReadUSCorrectionDBDate()
        ElseIf ImpFile.currentCountryMode = "INT_DB" Then
            'remove checking of CorrectionDBDate
        Else
            DMDLoadInfo(ImpFile.CorrectionDate)

            ' The chosen date must lie between the start and end dates that CORSDate and COREDate
            ' return for that date. Otherwise a message shows those bounds and focus moves back to
            ' the picker. mailingDate was set to the same day above, so the bounds in the message
            ' match the ones tested.
            If (ImpFile.CorrectionDate.Date < CORSDate(ImpFile.CorrectionDate).Date Or ImpFile.CorrectionDate.Date > COREDate(ImpFile.CorrectionDate)) Then

                IAddressMessage(Nothing, MessageType.mtInformation,
                    Lt("The date specified does not fall in between any of the Canada Post database(s) on your computer") & Environment.NewLine &
                    Lt("You entered") + ": " + CStr(ImpFile.mailingDate) & Environment.NewLine &
                    Lt("Valid Date Ranges") + ":" + Environment.NewLine + CStr(CORSDate(ImpFile.mailingDate)) + " - " + CStr(COREDate(ImpFile.mailingDate)), Lt("Invalid Mailing Date"))
                dtpCorrectionDate.Focus()
                Exit Sub
            End If
        End If

        ' The radio buttons map to single-letter codes. If none is checked, LanguageCode keeps
        ' whatever value it already had.
        If optAllE.Checked = True Then
            ImpFile.caCorrectionOptions.LanguageCode = "E"
        ElseIf optAllF.Checked = True Then
            ImpFile.caCorrectionOptions.LanguageCode = "F"
        ElseIf optSelField.Checked = True Then
            ImpFile.caCorrectionOptions.LanguageCode = "A"
        ElseIf optSelProv.Checked = True Then
            ImpFile.caCorrectionOptions.LanguageCode = "P"
        ElseIf optIndicator.Checked = True Then
            ImpFile.caCorrectionOptions.LanguageCode = "I"
        End If

        ImpFile.caCorrectionOptions.StandardMailingDate = ImpFile.CorrectionDate.ToString("yyyy-MM-dd")
        ImpFile.caCorrectionOptions.UpperLowerCase = chkLowerCase.Checked
        ImpFile.caCorrectionOptions.TwoLine = opt2Line.Checked
        ImpFile.caCorrectionOptions.ForceOneLine = optForce1Line.Checked
        ImpFile.caCorrectionOptions.UseAccents = chkUseAccents.Checked
        ImpFile.caCorrectionOptions.WesternStyle = chkWesternStyle.Checked
        ImpFile.caCorrectionOptions.ShortenStreet = chkShortenStreet.Checked
        ImpFile.caCorrectionOptions.UpdateLVR = chkUpdateLVR.Checked
        ImpFile.caCorrectionOptions.UpdateValid = chkUpdateValid.Checked
        ImpFile.caCorrectionOptions.StandardizeCity = chkStandardizeCity.Checked
        ImpFile.caCorrectionOptions.SpacePostalCode = chkSpacePostalCode.Checked
        ImpFile.caCorrectionOptions.MinSERPRural = chkMinSERPRural.Checked
        ' The bound items are KeyValuePair entries from shortenCityDictionary, so the value string
        ' becomes the length. For example, "Use 18 character city name" gives "18", which
        ' GetAnyInteger turns into 18.
        ImpFile.caCorrectionOptions.CityLength = GetAnyInteger(CType(cmbShortenCityName.SelectedItem, KeyValuePair(Of String, String)).Value.ToString())
        ImpFile.caCorrectionOptions.MixedCaseStreetComponents = Me.chkMixedCaseStreetComponents.Checked
        ImpFile.caCorrectionOptions.UseClusterCorrection = Me.chkClusterCorrection.Checked

        ' The Canada Post flag can be True only in automated runs, and then only when
        ' globalSERPTestMode is set. Interactive runs always send False.
        If typeAutomate.Automation_ON Then
            ImpFile.caCorrectionOptions.CanadaPost = globalSERPTestMode
        Else
            ImpFile.caCorrectionOptions.CanadaPost = False
        End If

        'Save the options in the Registry for the next iAddress execution
        Call SaveOptionsToRegistry()
        ' The flag is cleared only after saving, so an exception in SaveOptionsToRegistry leaves
        ' the call reported as cancelled.
        cancelled = False
        Me.Close()
    End Sub

    Private Sub FormCanCorrectionOptions2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call UpdateCaptions(Me)

        ' The date falls back in order: the file's mailing date if it is in range, otherwise
        ' today, otherwise MaxDate. If today is before MinDate or after MaxDate, MaxDate is shown.
        If (ImpFile.mailingDate >= dtpCorrectionDate.MinDate AndAlso ImpFile.mailingDate <= dtpCorrectionDate.MaxDate) Then
            dtpCorrectionDate.Value = ImpFile.mailingDate
        ElseIf (CDate(Now) >= dtpCorrectionDate.MinDate AndAlso CDate(Now) <= dtpCorrectionDate.MaxDate) Then
            dtpCorrectionDate.Value = Now
        Else
            dtpCorrectionDate.Value = dtpCorrectionDate.MaxDate
        End If

        ' When the temporary database uses a user language indicator, that option is enabled and
        ' selected. Otherwise it is disabled and per-field selection is used.
        If (IsUserLangUsed(ImpFile.DbTemp) = True) Then
            optAllE.Checked = False
            optAllF.Checked = False
            optSelField.Checked = False
            optSelProv.Checked = False
            optIndicator.Enabled = True
            optIndicator.Checked = True
        Else
            optAllE.Checked = False
            optAllF.Checked = False
            optSelField.Checked = True
            optSelProv.Checked = False
            optIndicator.Checked = False
            optIndicator.Enabled = False
        End If
    End Sub

    Private Sub FormCanCorrectionOptions2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim cityLength As Integer

        'set the range selector to "Calender" for Canada Post
        If (CorStartDate1asDate().Date <> CDate(Nothing)) Then
            If (CorEndDate1asDate().Date <> CDate(Nothing)) Then
                dtpCorrectionDate.MinDate = CorStartDate1asDate().Date
                dtpCorrectionDate.MaxDate = CorEndDate1asDate().Date
            End If
        End If

        If (CorStartDate2asDate().Date <> CDate(Nothing)) Then
            If (CorEndDate2asDate().Date <> CDate(Nothing)) Then
                If (CorStartDate2asDate().Date < dtpCorrectionDate.MinDate) Then
                    dtpCorrectionDate.MinDate = CorStartDate2asDate().Date
                End If

                If (CorEndDate2asDate().Date > dtpCorrectionDate.MaxDate) Then
                    dtpCorrectionDate.MaxDate = CorEndDate2asDate().Date
                End If
            End If
        End If

        If (ImpFile.mailingDate >= dtpCorrectionDate.MinDate AndAlso ImpFile.mailingDate <= dtpCorrectionDate.MaxDate) Then
            dtpCorrectionDate.Value = ImpFile.mailingDate
        ElseIf (CDate(Now) >= dtpCorrectionDate.MinDate AndAlso CDate(Now) <= dtpCorrectionDate.MaxDate) Then
            dtpCorrectionDate.Value = Now
        Else
            dtpCorrectionDate.Value = dtpCorrectionDate.MaxDate
        End If

        optAllE.Checked = False
        optAllF.Checked = False
        optSelField.Checked = True
        optSelProv.Checked = False

        ' The current index is kept across rebinding, and -1 (nothing selected yet) becomes the
        ' first entry. GetOptionsFromRegistry later replaces it with the saved length.
        cityLength = cmbShortenCityName.SelectedIndex

        ' A combo with a DataSource rejects changes to Items, so the binding is removed before
        ' clearing and then rebound to the dictionary.
        cmbShortenCityName.DataSource = Nothing
        cmbShortenCityName.Items.Clear()
        cmbShortenCityName.DataSource = New BindingSource(shortenCityDictionary, Nothing)
        cmbShortenCityName.DisplayMember = "Key"
        cmbShortenCityName.ValueMember = "Value"
        cmbShortenCityName.SelectedIndex = If(cityLength = -1, 0, cityLength)

        Call GetOptionsFromRegistry()

        ' This runs after the saved options are loaded, so a saved "ClusterCorrection" value
        ' cannot turn the feature on without the Pro product.
        If (Subscription.VerifyCAProProduct() = False) Then
            chkClusterCorrection.Enabled = False
            chkClusterCorrection.Checked = False
        End If

        Dim rs As ADODB.Recordset = Nothing
        Try
			'check if records in the database need country, use of country can make an address not machineable.
            rs = ImpFile.DbTemp.OpenRecordSet("select country from addlist where not(isnull(country))")
            ' EOF and BOF both True means the query returned no rows. SetCountry is True only when
            ' no address has a country.
            If rs.EOF And rs.BOF Then
                ImpFile.postalCACorrectionOptions.SetCountry = True
            Else
                ImpFile.postalCACorrectionOptions.SetCountry = False
            End If
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try


        Try
            ' If any address has a non-empty second original line, one-line output is unchecked
            ' and disabled, so Done reads it as False.
            rs = ImpFile.DbTemp.OpenRecordSet("select origAdd2 from addlist where origAdd2 <> '' and not (isnull(origAdd2))")
            If rs.EOF And rs.BOF Then
                optForce1Line.Enabled = True
            Else
                optForce1Line.Checked = False
                optForce1Line.Enabled = False
            End If
        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
        End Try

    End Sub

	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
      ' Opens topic id "111" of the compiled help file in the application folder.
      Help.ShowHelp(Me, AddDirSep(GetAppPath()) & "iAddress.chm", HelpNavigator.TopicId, "111")
   End Sub


    ''' <summary>
    ''' These keys must match the ones read in GetOptionsFromRegistry. Machineable is saved but is
    ''' not copied to caCorrectionOptions; it acts only through the controls it forces.
    ''' </summary>
    Private Sub SaveOptionsToRegistry()

        SaveCorrectionOptionBoolean("UpperLowerCase", chkLowerCase.Checked)
        SaveCorrectionOptionBoolean("ShortenAddress", chkShortenStreet.Checked)
        SaveCorrectionOptionBoolean("SpacePC", chkSpacePostalCode.Checked)
        SaveCorrectionOptionBoolean("TwoLine", opt2Line.Checked)
        SaveCorrectionOptionBoolean("OneLine", optForce1Line.Checked)
        SaveCorrectionOptionBoolean("UpdateLVR", chkUpdateLVR.Checked)
        SaveCorrectionOptionBoolean("UpdateValid", chkUpdateValid.Checked)
        SaveCorrectionOptionBoolean("StandardizeCity", chkStandardizeCity.Checked)
        SaveCorrectionOptionBoolean("UseAccents", chkUseAccents.Checked)
        SaveCorrectionOptionBoolean("WesternStyle", chkWesternStyle.Checked)
        SaveCorrectionOptionBoolean("Machineable", chkMachineable.Checked)
        SaveCorrectionOptionBoolean("MinSERPRural", chkMinSERPRural.Checked)
        SaveCorrectionOptionString("CityLength", CType(cmbShortenCityName.SelectedItem, KeyValuePair(Of String, String)).Value.ToString())
        SaveCorrectionOptionBoolean("ClusterCorrection", chkClusterCorrection.Checked)
        If optAllE.Checked = True Then
            Call SaveCorrectionOptionString("LanguageCode", "E")
        ElseIf optAllF.Checked = True Then
            Call SaveCorrectionOptionString("LanguageCode", "F")
        ElseIf optSelField.Checked = True Then
            Call SaveCorrectionOptionString("LanguageCode", "A")
        ElseIf optSelProv.Checked = True Then
            Call SaveCorrectionOptionString("LanguageCode", "P")
        ElseIf optIndicator.Checked = True Then
            Call SaveCorrectionOptionString("LanguageCode", "I")
        End If

    End Sub

    ''' <summary>
    ''' A missing boolean defaults to False. Machineable is read after the controls it forces, so if
    ''' it becomes checked its CheckStateChanged handler overwrites the values just restored for
    ''' those controls.
    ''' </summary>
    Private Sub GetOptionsFromRegistry()
        Dim selectedLanguageCode As String
        Dim selectedCityNameLength As String

        chkLowerCase.Checked = GetCorrectionOptionBoolean("UpperLowerCase", False)
        chkShortenStreet.Checked = GetCorrectionOptionBoolean("ShortenAddress", False)
        chkSpacePostalCode.Checked = GetCorrectionOptionBoolean("SpacePC", False)
        opt2Line.Checked = GetCorrectionOptionBoolean("TwoLine", False)
        optForce1Line.Checked = GetCorrectionOptionBoolean("OneLine", False)
        chkUpdateLVR.Checked = GetCorrectionOptionBoolean("UpdateLVR", False)
        chkUpdateValid.Checked = GetCorrectionOptionBoolean("UpdateValid", False)
        chkStandardizeCity.Checked = GetCorrectionOptionBoolean("StandardizeCity", False)
        chkUseAccents.Checked = GetCorrectionOptionBoolean("UseAccents", False)
        chkWesternStyle.Checked = GetCorrectionOptionBoolean("WesternStyle", False)
        chkMachineable.Checked = GetCorrectionOptionBoolean("Machineable", False)
        chkMinSERPRural.Checked = GetCorrectionOptionBoolean("MinSERPRural", False)
        chkClusterCorrection.Checked = GetCorrectionOptionBoolean("ClusterCorrection", False)

        selectedCityNameLength = GetCorrectionOptionString("CityLength")
        ' Index 0 is the default. For a saved "30", the loop matches the fourth entry and IndexOf
        ' finds index 3, because KeyValuePair structures compare equal by key and value. An
        ' unknown saved value keeps index 0.
        cmbShortenCityName.SelectedIndex = 0
        For Each cityEntry As KeyValuePair(Of String, String) In shortenCityDictionary
            If cityEntry.Value = selectedCityNameLength Then
                cmbShortenCityName.SelectedIndex = cmbShortenCityName.Items.IndexOf(cityEntry)
                Exit For
            End If
        Next

        If (cmbShortenCityName.SelectedIndex = -1) Then
            cmbShortenCityName.SelectedIndex = 0
        End If

        ' Per-field selection is set first as the fallback. Because comparison is
        ' case-insensitive, a saved "e" also selects all-English.
        optSelField.Checked = True
        selectedLanguageCode = GetCorrectionOptionString("LanguageCode")
        If (selectedLanguageCode = "E") Then
            optAllE.Checked = True
        ElseIf (selectedLanguageCode = "F") Then
            optAllF.Checked = True
        ElseIf (selectedLanguageCode = "I") Then
            optIndicator.Checked = True
        ElseIf (selectedLanguageCode = "P") Then
            optSelProv.Checked = True
        Else
            optSelField.Checked = True
        End If

    End Sub


End Class
