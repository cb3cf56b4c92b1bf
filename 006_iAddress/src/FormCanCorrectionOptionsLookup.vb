' Edits the postal correction options held in ImpFile.postalCACorrectionOptions and persists them
' through the correction-option helpers. Load fills both combo boxes, then GetOptionsFromRegistry
' copies stored values into the controls. OK copies the controls into the shared options object
' and then saves them, while Cancel just closes. Option Compare Text makes the string comparisons
' below, such as the city-length match and the language Select Case blocks, case-insensitive.
Option Compare Text

Friend Class FormCanCorrectionOptionsLookup
    Inherits Form

    ''' <summary>
    ''' Maps translated display text to the stored city-length string; "0" stands for keeping the
    ''' imported city name, and the value string is what gets saved and turned into CityLength.
    ''' </summary>
    Private ReadOnly shortenCityDictionary As New Dictionary(Of String, String) From {
            {Lt("Use imported city name"), "0"},
            {Lt("Use 13 character city name"), "13"},
            {Lt("Use 18 character city name"), "18"},
            {Lt("Use 30 character city name"), "30"}
        }

    Private Sub CmbLanguage_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles cmbLanguage.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' Every key is discarded, so the language can only be changed by picking from the list,
        ' never by typing.
        KeyAscii = 0

        eventArgs.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub CmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
        ImpFile.postalCACorrectionOptions.UpperLowerCase = chkLowerCase.Checked
        ImpFile.postalCACorrectionOptions.ShortenStreet = chkShortenStreet.Checked
        ImpFile.postalCACorrectionOptions.SpacePostalCode = chkSpacePostalCode.Checked
        ImpFile.postalCACorrectionOptions.TwoLine = opt2Line.Checked
        ImpFile.postalCACorrectionOptions.ForceOneLine = optForce1Line.Checked
        ImpFile.postalCACorrectionOptions.UpdateLVR = chkUpdateLVR.Checked
        ImpFile.postalCACorrectionOptions.UpdateValid = chkUpdateValid.Checked
        ImpFile.postalCACorrectionOptions.StandardizeCity = chkStandardizeCity.Checked
        ImpFile.postalCACorrectionOptions.UseAccents = chkUseAccents.Checked
        ImpFile.postalCACorrectionOptions.WesternStyle = chkWesternStyle.Checked
        ImpFile.postalCACorrectionOptions.MinSERPRural = chkMinSERPRural.Checked

        ' SelectedItem is a KeyValuePair because the combo is bound to the dictionary; picking
        ' "Use 18 character city name" yields "18", which GetAnyInteger turns into CityLength.
        ImpFile.postalCACorrectionOptions.CityLength = GetAnyInteger(CType(cmbShortenCityName.SelectedItem, KeyValuePair(Of String, String)).Value.ToString)
        ImpFile.postalCACorrectionOptions.StandardizeCity = chkStandardizeCity.Checked
        ' Index 0 maps to "A", 1 to "E", 2 to "F" and 3 to "P"; index 4 ("Indicator"), and also -1
        ' when nothing is selected, fall through to "I".
        Select Case cmbLanguage.SelectedIndex
            Case 0
                ImpFile.postalCACorrectionOptions.LanguageCode = "A"
            Case 1
                ImpFile.postalCACorrectionOptions.LanguageCode = "E"
            Case 2
                ImpFile.postalCACorrectionOptions.LanguageCode = "F"
            Case 3
                ImpFile.postalCACorrectionOptions.LanguageCode = "P"
            Case Else
                ImpFile.postalCACorrectionOptions.LanguageCode = "I"
        End Select

        ' Must follow the assignments above, because SaveOptionsToRegistry reads LanguageCode back
        ' from the shared options object rather than from the combo.
        SaveOptionsToRegistry()
        Close()
    End Sub

    Private Sub GetOptionsFromRegistry()
        chkLowerCase.Checked = GetCorrectionOptionBoolean("UpperLowerCase", False)
        chkShortenStreet.Checked = GetCorrectionOptionBoolean("ShortenAddress", True)
        chkSpacePostalCode.Checked = GetCorrectionOptionBoolean("SpacePC", True)
        opt2Line.Checked = GetCorrectionOptionBoolean("TwoLine", False)
        optForce1Line.Checked = GetCorrectionOptionBoolean("OneLine", False)
        chkUpdateLVR.Checked = GetCorrectionOptionBoolean("UpdateLVR", False)
        chkUpdateValid.Checked = GetCorrectionOptionBoolean("UpdateValid", True)
        chkUseAccents.Checked = GetCorrectionOptionBoolean("UseAccents", False)
        chkWesternStyle.Checked = GetCorrectionOptionBoolean("WesternStyle", False)
        chkMinSERPRural.Checked = GetCorrectionOptionBoolean("MinSERPRural", True)
        chkStandardizeCity.Checked = GetCorrectionOptionBoolean("StandardizeCity", False)
        ' The stored string is matched against the dictionary values, so a stored "30" selects
        ' index 3; an unknown or missing value leaves the default index 0.
        Dim shortCity As String = GetCorrectionOptionString("CityLength")
        cmbShortenCityName.SelectedIndex = 0
        For Each tshortCity In shortenCityDictionary
            If tshortCity.Value = shortCity Then
                cmbShortenCityName.SelectedIndex = cmbShortenCityName.Items.IndexOf(tshortCity)
                Exit For
            End If
        Next
        ' Guards against IndexOf returning -1, so the combo never stays unselected.
        If cmbShortenCityName.SelectedIndex = -1 Then cmbShortenCityName.SelectedIndex = 0
        ' Writes straight into the shared options, so the stored language code takes effect as
        ' soon as the form loads, even if the user then cancels.
        ImpFile.postalCACorrectionOptions.LanguageCode = GetCorrectionOptionString("LanguageCode")
        Select Case ImpFile.postalCACorrectionOptions.LanguageCode
            Case "E"
                cmbLanguage.SelectedIndex = 1
            Case "F"
                cmbLanguage.SelectedIndex = 2
            Case "P"
                cmbLanguage.SelectedIndex = 3
            Case "I"
                cmbLanguage.SelectedIndex = 4
            Case Else
                ' Empty, "A" or unrecognised codes show "Automatic".
                cmbLanguage.SelectedIndex = 0
        End Select
    End Sub

    Private Sub FormLookupOptions2_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        UpdateCaptions(CType(Me, Form))
        ' The dictionary is bound only once, so a second load does not rebind it or reset its
        ' display and value members.
        If cmbShortenCityName.DataSource Is Nothing Then
            cmbShortenCityName.Items.Clear()
            cmbShortenCityName.DataSource = New BindingSource(shortenCityDictionary, Nothing)
            cmbShortenCityName.DisplayMember = "Key"
            cmbShortenCityName.ValueMember = "Value"
            cmbShortenCityName.SelectedIndex = 0
        End If
        ' The language list is rebuilt on every load in the index order that CmdOK_Click and
        ' GetOptionsFromRegistry rely on.
        With cmbLanguage.Items
            .Clear()
            .Add(Lt("Automatic"))
            .Add(Lt("All ENGLISH"))
            .Add(Lt("All FRENCH"))
            .Add(Lt("By province"))
            .Add(Lt("Indicator"))
        End With

        ' Runs only after both lists are filled, because it sets SelectedIndex on each combo.
        GetOptionsFromRegistry()

        ' Runs after GetOptionsFromRegistry, so the code from GetLanguageOption decides the
        ' displayed language and overrides the index set there; both use the same code-to-item
        ' mapping.
        Select Case GetLanguageOption()
            Case "E"
                cmbLanguage.Text = cmbLanguage.Items.Item(1).ToString
            Case "F"
                cmbLanguage.Text = cmbLanguage.Items.Item(2).ToString
            Case "P"
                cmbLanguage.Text = cmbLanguage.Items.Item(3).ToString
            Case "I"
                cmbLanguage.Text = cmbLanguage.Items.Item(4).ToString
            Case Else
                cmbLanguage.Text = cmbLanguage.Items.Item(0).ToString
        End Select
    End Sub

    ''' <summary>
    ''' The key names here must match those read in GetOptionsFromRegistry, for example
    ''' ShortenStreet is stored as "ShortenAddress" and ForceOneLine as "OneLine".
    ''' </summary>
    Private Sub SaveOptionsToRegistry()
        SaveCorrectionOptionBoolean("UpperLowerCase", chkLowerCase.Checked)
        SaveCorrectionOptionBoolean("ShortenAddress", chkShortenStreet.Checked)
        SaveCorrectionOptionBoolean("SpacePC", chkSpacePostalCode.Checked)
        SaveCorrectionOptionBoolean("TwoLine", opt2Line.Checked)
        SaveCorrectionOptionBoolean("OneLine", optForce1Line.Checked)
        SaveCorrectionOptionBoolean("UpdateLVR", chkUpdateLVR.Checked)
        SaveCorrectionOptionBoolean("UpdateValid", chkUpdateValid.Checked)
        SaveCorrectionOptionBoolean("UseAccents", chkUseAccents.Checked)
        SaveCorrectionOptionBoolean("WesternStyle", chkWesternStyle.Checked)
        SaveCorrectionOptionBoolean("MinSERPRural", chkMinSERPRural.Checked)
        SaveCorrectionOptionString("CityLength", CType(cmbShortenCityName.SelectedItem, KeyValuePair(Of String, String)).Value.ToString)
        SaveCorrectionOptionBoolean("StandardizeCity", chkStandardizeCity.Checked)
        SaveLanguageOption(ImpFile.postalCACorrectionOptions.LanguageCode)
    End Sub
End Class
