' Option Compare Text makes every string comparison in this file ignore case, so registry values
' such as "no", "ansi" or "first" match the literals tested below. LoadSettings builds a new
' Preferences object in the shared field sets, filling it from registry reads and helper getters,
' and then copies each value into a control on the settings tabs. The Shown handler refreshes the
' captions once the form is on screen. Three preset buttons overwrite the monotainer and pallet
' count fields, writing the same literal into both the text box and sets so the two stay in step.
' The buttons write into sets, so they rely on LoadSettings having created it.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FormSettings2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each setting follows the same pattern: it is read into a property of sets, then a control is
    ''' set from that property. Check boxes and combo boxes are derived from the stored text by
    ''' simple comparisons, so a missing registry value (read as an empty string) lands on whichever
    ''' branch the test leaves for it.
    ''' </summary>
    Private Sub LoadSettings() 'reads settings (form entry booleans) from the registry - but defaults to checked if there is no reading

        'tab 1 settings
        Dim start As Double
        ' Only the exact values 1, 1.25, 1.5 and 2 select their matching option. Any other value,
        ' for example 1.75, falls through to the 100% option.
        start = GetPrintingVerticalSpacing()
        If start = 1 Then
            optSpacing100.Checked = True
        ElseIf start = 1.25 Then
            optSpacing125.Checked = True
        ElseIf start = 1.5 Then
            optSpacing150.Checked = True
        ElseIf start = 2 Then
            optSpacing200.Checked = True
        Else
            optSpacing100.Checked = True
        End If

        ' A fresh Preferences object replaces any earlier one on each load, so values left in sets
        ' by a previous load or by a preset button are discarded here.
        sets = New Preferences
        With sets
            'General
            .BreakMarkBundle = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "", True)
            txtBundleBreakMark.Text = sets.BreakMarkBundle

            ' The check box follows the text box. Empty or whitespace-only text leaves it
            ' unchecked, while a mark such as "*" checks it.
            If String.IsNullOrWhiteSpace(txtBundleBreakMark.Text) Then
                chkBundleBreak.Checked = False
            Else
                chkBundleBreak.Checked = True
            End If

            .BreakMarkContainer = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "", True)
            txtContainerBreakMark.Text = sets.BreakMarkContainer

            ' Same rule as the bundle mark: any non-blank container mark checks the box.
            If String.IsNullOrWhiteSpace(txtContainerBreakMark.Text) Then
                chkContainerBreak.Checked = False
            Else
                chkContainerBreak.Checked = True
            End If

            .BreakMarkPallet = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "", True)
            txtPalletBreakMark.Text = sets.BreakMarkPallet

            ' Same rule again for the pallet mark.
            If String.IsNullOrWhiteSpace(txtPalletBreakMark.Text) Then
                chkPalletMark.Checked = False
            Else
                chkPalletMark.Checked = True
            End If

            .IMBEncode = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True)

            ' Only "NO" (in any case) unchecks IMB encoding. An empty value from a missing key, or
            ' anything else, leaves it checked.
            If sets.IMBEncode = "NO" Then
                chkEncodeIMB.Checked = False
            Else
                chkEncodeIMB.Checked = True
            End If

            .NCOAServer = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True)

            ' The box is checked whenever a server name is stored, whatever that name is.
            If String.IsNullOrWhiteSpace(sets.NCOAServer) Then
                chkNCOAserver.Checked = False
            Else
                chkNCOAserver.Checked = True
            End If

            .SecureTransfer = GetSSLSetting()
            ' An empty SSL setting selects the first list entry. Otherwise the stored text is
            ' assigned to the combo box directly.
            If sets.SecureTransfer = "" Then
                cmbSecureTransfer.SelectedIndex = 0
            Else
                cmbSecureTransfer.Text = sets.SecureTransfer
            End If

            ' Four location pairs follow, for import, export, print and download. Each pair has a
            ' remember flag and a fixed path, and each feeds one check box and one text box.
            .RememberUserInputPath = gReg.GetUserInputPathRemember
            .UserInputPath = gReg.GetUserInputPathFixed
            chkRememberImport.Checked = sets.RememberUserInputPath
            txtSpecifyImport.Text = sets.UserInputPath
            .RememberUserOutputPath = gReg.GetUserOutputPathRemember
            .UserOutputPath = gReg.GetUserOutputPathFixed
            chkRememberExport.Checked = sets.RememberUserOutputPath
            txtSpecifyExport.Text = sets.UserOutputPath
            .RememberUserExportPrintPath = gReg.GetUserPrintingPathRemember
            .UserExportPrintPath = gReg.GetUserPrintingPathFixed
            chkRememberPrint.Checked = sets.RememberUserExportPrintPath
            txtSpecifyPrint.Text = sets.UserExportPrintPath
            .RememberUserDownloadPath = gReg.GetUserDownloadPathRemember
            .UserDownloadPath = gReg.GetUserDownloadPathFixed
            chkRememberDownload.Checked = sets.RememberUserDownloadPath
            txtSpecifyDownload.Text = sets.UserDownloadPath

            .CurrentLanguageIs = GetWhatIsCurrentLanguage()
            ' "1" selects English and "2" selects French. Any other value, including empty, falls
            ' back to English. Both buttons are set explicitly in every branch.
            Select Case sets.CurrentLanguageIs
                Case CStr(1)
                    optEnglish.Checked = True
                    optFrench.Checked = False
                Case CStr(2)
                    optFrench.Checked = True
                    optEnglish.Checked = False
                Case Else
                    optEnglish.Checked = True
                    optFrench.Checked = False
            End Select

            'CA tab
            .StarsFirstCA = GetAnyShort(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True))
            .StarsLastCA = GetAnyShort(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "", True))
            ' Index 2 means both first and last are "1", and index 1 means first only. Any other
            ' mix gives 0. For example, first "0" with last "1" gives 0, because a last-only
            ' choice has no index of its own.
            If sets.StarsFirstCA = "1" And sets.StarsLastCA = "1" Then
                cmbStarsFirst.SelectedIndex = 2
            ElseIf sets.StarsFirstCA = "1" Then
                cmbStarsFirst.SelectedIndex = 1
            Else
                cmbStarsFirst.SelectedIndex = 0
            End If

            'US tab
            .StarsFirstUS = GetAnyShort(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "", True))
            .StarsLastUS = GetAnyShort(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "", True))
            ' Same mapping as the CA tab, using the US registry values.
            If sets.StarsFirstUS = "1" And sets.StarsLastUS = "1" Then
                cmbUSStarsFirst.SelectedIndex = 2
            ElseIf sets.StarsFirstUS = "1" Then
                cmbUSStarsFirst.SelectedIndex = 1
            Else
                cmbUSStarsFirst.SelectedIndex = 0
            End If

            ' txtOELstars shows this StarsOnOEL value. The property it is stored in is reassigned
            ' further down.
            .CAOELNumberOfStars = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsOnOEL", "", True)
            txtOELstars.Text = sets.CAOELNumberOfStars

            .AuditTrail = GetAnyCheckState(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AuditTrail", "", True), CheckState.Unchecked)
            ' Values outside 0..1 are forced to Unchecked. For example, a stored 2
            ' (CheckState.Indeterminate) becomes 0, so the box is only ever shown as checked or
            ' unchecked.
            If sets.AuditTrail > 1 Or sets.AuditTrail < 0 Then
                sets.AuditTrail = CheckState.Unchecked
            End If
            chkAuditTrail.CheckState = sets.AuditTrail

            .AutoSave = GetAnyShort(GetAutoSave())
            ' "1" selects index 1. Anything else, including empty, selects index 0.
            If sets.AutoSave = "1" Then
                cmbAutoSave.SelectedIndex = 1
            Else
                cmbAutoSave.SelectedIndex = 0
            End If

            .SaveToCloud = GetAnyShort(GetSaveToCloud())
            ' Unlike the neighbouring settings, this value is used directly as the index, so it
            ' must be a valid position in cmbSaveToCloud's list. Option Strict Off lets the
            ' conversion happen implicitly.
            cmbSaveToCloud.SelectedIndex = sets.SaveToCloud
            .AutoCheckUpdates = GetAnyShort(GetAutoCheckUpdates())
            ' Same "1" versus anything-else mapping as AutoSave.
            If sets.AutoCheckUpdates = "1" Then
                cmbAutoCheckUpdates.SelectedIndex = 1
            Else
                cmbAutoCheckUpdates.SelectedIndex = 0
            End If

            txtSpecifyLocation.Text = GetWorkPath("")
            ' The disk-space label is only filled when a work path exists. With a blank path, the
            ' label keeps whatever text it already had.
            If Not String.IsNullOrWhiteSpace(txtSpecifyLocation.Text) Then
                lblAutoSaveDiskSpace.Text = Lt("AutoSave directory size: ") & DiskSpaceMB(GetWorkPath("")) & " MB"
            End If

            .DataPath = GetDataPath()
            .DataCurrentPath = GetDataCurrentPath()
            .DataFuturePath = GetDataFuturePath()
            txtDataPath.Text = sets.DataPath
            txtCurrentData.Text = sets.DataCurrentPath
            txtFutureData.Text = sets.DataFuturePath

            .DataCurrentPathUS = GetUSDataCurrentPath()
            txtUSdata.Text = sets.DataCurrentPathUS

            .XBaseCodePage = gReg.GetXBaseCodePage()
            ' "ANSI" in any case selects ANSI. Every other value, including empty, selects OEM.
            If sets.XBaseCodePage = "ANSI" Then
                optANSI.Checked = True
            Else
                optOEM.Checked = True
            End If

            ' The form always opens on the first tab, whatever tab was last used.
            SSTab1.SelectedIndex = 0 'settings to start on

            ' sort II options
            ' standard pallet
            .PalletWeightKgMax = GetCASortOptionString("Pallet Weight kg Max", 875)
            .PalletLetterFlatainerMinInProv = GetCASortOptionString("Pallet Letterflatainer Min in Prov", 56)
            .PalletLetterFlatainerMinOutProv = GetCASortOptionString("Pallet Letterflatainer Min out Prov", 56)
            .PalletLetterFlatainerMax = GetCASortOptionString("Pallet Letterflatainer Max", 64)
            .PalletFlatTubMinInProv = GetCASortOptionString("Pallet Flat Tub Min in Prov", 24)
            .PalletFlatTubMinOutProv = GetCASortOptionString("Pallet Flat Tub Min out Prov", 24)
            .PalletFlatTubMax = GetCASortOptionString("Pallet Flat Tub Max", 32)
            .PalletHeightMMMinInProv = GetCASortOptionString("Pallet Height mm Min in Prov", 150)
            .PalletHeightMMMinoutProv = GetCASortOptionString("Pallet Height mm Min out Prov", 300)
            .PalletHeightMMMax = GetCASortOptionString("Pallet Height mm Max", 1300)

            ' All ten pallet values are read before any text box is filled. Each box simply
            ' mirrors its property in sets.
            txtPalletMaxWeight.Text = sets.PalletWeightKgMax
            txtPalletMinLetterflatainersInProv.Text = sets.PalletLetterFlatainerMinInProv
            txtPalletMinLetterflatainersOutProv.Text = sets.PalletLetterFlatainerMinOutProv
            txtPalletMaxLetterflatainers.Text = sets.PalletLetterFlatainerMax
            txtPalletMinFlatTubsInProv.Text = sets.PalletFlatTubMinInProv
            txtPalletMinFlatTubsOutProv.Text = sets.PalletFlatTubMinOutProv
            txtPalletMaxFlatTubs.Text = sets.PalletFlatTubMax
            txtPalletMinHeightInProv.Text = sets.PalletHeightMMMinInProv
            txtPalletMinHeightOutProv.Text = sets.PalletHeightMMMinoutProv
            txtPalletMaxHeight.Text = sets.PalletHeightMMMax

            ' Monotainer option
            .MonotainerWeightKGMax = GetCASortOptionString("Monotainer Weight kg Max", 803)
            .MonotainerLetterflatainerMinInProv = GetCASortOptionString("Monotainer Letterflatainer Min in Prov", 40)
            .MonotainerLetterflatainerMinOutProv = GetCASortOptionString("Monotainer Letterflatainer Min out Prov", 40)
            .MonotainerLetterflatainerMax = GetCASortOptionString("Monotainer Letterflatainer Max", 48)
            .MonotainerFlatTubMinInProv = GetCASortOptionString("Monotainer Flat Tub Min in Prov", 24)
            .MonotainerFlatTubMinOutProv = GetCASortOptionString("Monotainer Flat Tub Min out Prov", 24)
            .MonotainerFlatTubMax = GetCASortOptionString("Monotainer Flat Tub Max", 24)
            .MonotainerHeightMMMinInProv = GetCASortOptionString("Monotainer Height mm Min in Prov", 500)
            .MonotainerHeightMMMinOutProv = GetCASortOptionString("Monotainer Height mm Min out Prov", 750)
            .MonotainerHeightMMMax = GetCASortOptionString("Monotainer Height mm Max", 990)

            ' The monotainer values are copied the same way as the pallet values.
            txtMonotainerMaxWeight.Text = sets.MonotainerWeightKGMax
            txtMonotainerMinLetterflatainersInProv.Text = sets.MonotainerLetterflatainerMinInProv
            txtMonotainerMinLetterflatainersOutProv.Text = sets.MonotainerLetterflatainerMinOutProv
            txtMonotainerMaxLetterflatainers.Text = sets.MonotainerLetterflatainerMax
            txtMonotainerMinFlatTubsInProv.Text = sets.MonotainerFlatTubMinInProv
            txtMonotainerMinFlatTubsOutProv.Text = sets.MonotainerFlatTubMinOutProv
            txtMonotainerMaxFlatTubs.Text = sets.MonotainerFlatTubMax
            txtMonotainerMinHeightInProv.Text = sets.MonotainerHeightMMMinInProv
            txtMonotainerMinHeightOutProv.Text = sets.MonotainerHeightMMMinOutProv
            txtMonotainerMaxHeight.Text = sets.MonotainerHeightMMMax

            .ContainerLeftMarginOffset = GetContainerLeftMarginOffset()
            .ContainerTopMarginOffset = GetContainerTopMarginOffset()

            txtContainerLeftMarginOffset.Text = sets.ContainerLeftMarginOffset
            txtContainerTopMarginOffset.Text = sets.ContainerTopMarginOffset

            .DeleteAutoSave = GetDeleteAutoSave()
            .NumDaysAutoDelete = GetAnyShort(GetAutoSaveDeleteNumberDays())

            ' The check box and the day count are loaded independently. The day count is shown
            ' even when automatic deletion is off.
            chkAutoSaveDelete.Checked = sets.DeleteAutoSave

            txtDays.Text = sets.NumDaysAutoDelete

            ' DefaultUnits is only stored in sets here. No control on this form is set from it.
            .DefaultUnits = GetDefaultUnits()

            .OELAuto = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Use_AUTO_on_automation_oel_lines", "", True)
            ' The raw registry string stays in sets.OELAuto. Only the control receives the Boolean
            ' conversion.
            chkOELAuto.Checked = GetAnyBoolean(.OELAuto)

            .USTrayLabels128 = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "US_Tray_Labels_Barcode_Code_128", "", True)
            ' This call passes CheckState.Checked as its second argument, where the audit trail
            ' call passed Unchecked.
            chkUSBarcodeC128.CheckState = GetAnyCheckState(sets.USTrayLabels128, CheckState.Checked)
            .OELBundlePosition = GetOELposition("BUNDLE")
            ' There is no Case Else, so an unrecognised or empty position changes none of the four
            ' option buttons. They keep their current state.
            Select Case sets.OELBundlePosition
                Case "FIRST" : optBundleFirstOnly.Checked = True
                Case "LAST" : optBundleLastOnly.Checked = True
                Case "FIRSTLAST" : optBundleFirstLast.Checked = True
                Case "ALL" : optBundleALL.Checked = True
            End Select 'end of setting bundle position

            ' The check box options take numeric second arguments, while the string options below
            ' take quoted text.
            .CABagbunAddBreak = GetCASortOptionCheckBox("CABagBunAddBundleBreak", 1)
            .CAOELFrontAndEnd = GetCASortOptionCheckBox("CAOELFrontAndEnd", 0)
            ' This reassigns CAOELNumberOfStars, so sets ends up holding this sort-option value,
            ' while txtOELstars still shows the StarsOnOEL value read earlier.
            .CAOELNumberOfStars = GetCASortOptionString("CAOELNumberOfStars", "2")
            .CABundleBreakString = GetCASortOptionString("CABundleBreakString", "*")
            .CAContainerBreakString = GetCASortOptionString("CAContainerBreakString", "*")
            .CAPalletBreakString = GetCASortOptionString("CAPalletBreakString", "P")
            .CACityBreakString = GetCASortOptionString("CACityBreakString", "!!")
            .CATextReportMargin = GetCASortOptionString("CATextReportMargin", "0")

            ' Option Strict Off lets the stored values be assigned straight to CheckState.
            chkBagBunWithBreak.CheckState = sets.CABagbunAddBreak
            chkOELFrontAndEnd.CheckState = sets.CAOELFrontAndEnd
            txtCANumOfStars.Text = sets.CAOELNumberOfStars
            txtBundleBreakString.Text = sets.CABundleBreakString
            txtContainerBreakString.Text = sets.CAContainerBreakString
            txtPalletBreakString.Text = sets.CAPalletBreakString
            txtCityBreakString.Text = sets.CACityBreakString
            txtReportMargin.Text = sets.CATextReportMargin

            ' YesNoToBoolean turns the stored Y/N text into the Boolean kept in sets and shown in
            ' the check box. The two calls pass different third arguments to ReadRegistryKey: "N"
            ' here and "Y" for the seed option.
            .DataFieldsAsText = YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "DataFieldAsText", "N", True))
            chkFieldsAlwaysAsText.Checked = sets.DataFieldsAsText
            .RememberSeedGroupsOnImport = YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "RememberSeedsOnImport", "Y", True))
            chkRememberSeeds.Checked = sets.RememberSeedGroupsOnImport


        End With

    End Sub

    Private Sub FormSettings2_Shown(sender As Object, e As EventArgs) _
            Handles MyBase.Shown
        'necessary to avoid set visible error on optLanguage items
        'form must first be shown, and then optLanguage items may be set
        UpdateCaptions(Me)

    End Sub

    ''' <summary>
    ''' This preset sets the letterflatainer and flat tub counts for both container types. Minimums
    ''' rise from in-province to out-of-province, for example monotainer letterflatainers go 24 then
    ''' 32, with a cap of 48. Weight and height fields are left as they are.
    ''' </summary>
    Private Sub cmdDefaultMonoPallet_Click(Sender As Object, e As EventArgs) _
            Handles cmdDefaultMonoPallet.Click

        txtMonotainerMinLetterflatainersInProv.Text = "24"
        txtMonotainerMinLetterflatainersOutProv.Text = "32"
        txtMonotainerMaxLetterflatainers.Text = "48"
        txtMonotainerMinFlatTubsInProv.Text = "12"
        txtMonotainerMinFlatTubsOutProv.Text = "18"
        txtMonotainerMaxFlatTubs.Text = "24"
        txtPalletMinLetterflatainersInProv.Text = "24"
        txtPalletMinLetterflatainersOutProv.Text = "32"
        txtPalletMaxLetterflatainers.Text = "64"
        txtPalletMinFlatTubsInProv.Text = "12"
        txtPalletMinFlatTubsOutProv.Text = "18"
        txtPalletMaxFlatTubs.Text = "32"

        ' The same twelve values are written into sets, so sets matches what the text boxes now
        ' show.
        sets.MonotainerLetterflatainerMinInProv = "24"
        sets.MonotainerLetterflatainerMinOutProv = "32"
        sets.MonotainerLetterflatainerMax = "48"
        sets.MonotainerFlatTubMinInProv = "12"
        sets.MonotainerFlatTubMinOutProv = "18"
        sets.MonotainerFlatTubMax = "24"
        sets.PalletLetterFlatainerMinInProv = "24"
        sets.PalletLetterFlatainerMinOutProv = "32"
        sets.PalletLetterFlatainerMax = "64"
        sets.PalletFlatTubMinInProv = "12"
        sets.PalletFlatTubMinOutProv = "18"
        sets.PalletFlatTubMax = "32"

    End Sub

    ''' <summary>
    ''' In this preset every minimum equals its maximum. For example, pallet letterflatainers are 64
    ''' in province, 64 out of province and 64 at most, so a container is only formed when it is
    ''' full.
    ''' </summary>
    Private Sub cmdMaximumMonoPallet_Click(Sender As Object, e As EventArgs) _
            Handles cmdMaximumMonoPallet.Click

        txtMonotainerMinLetterflatainersInProv.Text = "48"
        txtMonotainerMinLetterflatainersOutProv.Text = "48"
        txtMonotainerMaxLetterflatainers.Text = "48"
        txtMonotainerMinFlatTubsInProv.Text = "24"
        txtMonotainerMinFlatTubsOutProv.Text = "24"
        txtMonotainerMaxFlatTubs.Text = "24"
        txtPalletMinLetterflatainersInProv.Text = "64"
        txtPalletMinLetterflatainersOutProv.Text = "64"
        txtPalletMaxLetterflatainers.Text = "64"
        txtPalletMinFlatTubsInProv.Text = "32"
        txtPalletMinFlatTubsOutProv.Text = "32"
        txtPalletMaxFlatTubs.Text = "32"

        ' The same twelve values are written into sets so it matches the text boxes.
        sets.MonotainerLetterflatainerMinInProv = "48"
        sets.MonotainerLetterflatainerMinOutProv = "48"
        sets.MonotainerLetterflatainerMax = "48"
        sets.MonotainerFlatTubMinInProv = "24"
        sets.MonotainerFlatTubMinOutProv = "24"
        sets.MonotainerFlatTubMax = "24"
        sets.PalletLetterFlatainerMinInProv = "64"
        sets.PalletLetterFlatainerMinOutProv = "64"
        sets.PalletLetterFlatainerMax = "64"
        sets.PalletFlatTubMinInProv = "32"
        sets.PalletFlatTubMinOutProv = "32"
        sets.PalletFlatTubMax = "32"
    End Sub

    ''' <summary>
    ''' This matches the default preset except for two maximums. The monotainer letterflatainer
    ''' maximum drops from 48 to 40, and the pallet letterflatainer maximum drops from 64 to 56.
    ''' </summary>
    Private Sub cmdLidsMonoPallet_Click(Sender As Object, e As EventArgs) _
            Handles cmdLidsMonoPallet.Click

        txtMonotainerMinLetterflatainersInProv.Text = "24"
        txtMonotainerMinLetterflatainersOutProv.Text = "32"
        txtMonotainerMaxLetterflatainers.Text = "40"
        txtMonotainerMinFlatTubsInProv.Text = "12"
        txtMonotainerMinFlatTubsOutProv.Text = "18"
        txtMonotainerMaxFlatTubs.Text = "24"
        txtPalletMinLetterflatainersInProv.Text = "24"
        txtPalletMinLetterflatainersOutProv.Text = "32"
        txtPalletMaxLetterflatainers.Text = "56"
        txtPalletMinFlatTubsInProv.Text = "12"
        txtPalletMinFlatTubsOutProv.Text = "18"
        txtPalletMaxFlatTubs.Text = "32"

        ' These assignments keep sets in step with the text boxes, as the other presets do.
        sets.MonotainerLetterflatainerMinInProv = "24"
        sets.MonotainerLetterflatainerMinOutProv = "32"
        sets.MonotainerLetterflatainerMax = "40"
        sets.MonotainerFlatTubMinInProv = "12"
        sets.MonotainerFlatTubMinOutProv = "18"
        sets.MonotainerFlatTubMax = "24"
        sets.PalletLetterFlatainerMinInProv = "24"
        sets.PalletLetterFlatainerMinOutProv = "32"
        sets.PalletLetterFlatainerMax = "56"
        sets.PalletFlatTubMinInProv = "12"
        sets.PalletFlatTubMinOutProv = "18"
        sets.PalletFlatTubMax = "32"
    End Sub

End Class
