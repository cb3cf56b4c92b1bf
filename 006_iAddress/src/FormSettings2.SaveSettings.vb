' Saves the settings form. DoSettingsSave reads each control and writes its value straight away,
' mostly through gReg.WriteRegistryKey under the Options and UserPath keys, and otherwise through
' setter helpers from the imported modules. Validation is mixed into the same sequence, so when a
' check fails, the settings written before it stay written and those after it are skipped. The
' result is True only when every check passes; a failure shows a localized message, may correct
' the offending control, focuses it and yields False. Option Compare Text makes the string
' comparisons in this file case-insensitive.
Option Compare Text

Imports iAddress.modFormControl
Imports iAddress.modIAddressMessage
Imports iAddress.modInternationalization
Imports iAddress.modSettings
Imports iAddress.modStandardUtils
Imports iAddress.modUSSettings

Partial Friend Class FormSettings2
    Inherits Form

    ''' <summary>
    ''' Returns False at the first failed check and True when everything was written. There is no
    ''' rollback: writes made before a failure are not undone.
    ''' </summary>
    Private Function DoSettingsSave() As Boolean

        ' Result flag. It becomes False on the NCOA check, which returns at once, and on the
        ' break-string checks, which fall through to the final Return instead of leaving early.
        Dim ok As Boolean
        Dim message As String

        ' Starts True, so a pass in which no check fails reaches the final Return with True.
        ok = True

        '
        ' LINE SPACING - PRINTING VERTICAL SPACING
        '
        If optSpacing100.Checked = True Then
            ' Spacing is stored as a two-decimal string. If none of the four options is checked,
            ' nothing is written and the stored value is kept.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PrintingVerticalSpacing", "1.00")
        ElseIf optSpacing125.Checked = True Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PrintingVerticalSpacing", "1.25")
        ElseIf optSpacing150.Checked = True Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PrintingVerticalSpacing", "1.50")
        ElseIf optSpacing200.Checked = True Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PrintingVerticalSpacing", "2.00")
        End If

        '
        ' US bundle/container/pallet sort setting (First, Last, or Both)
        '
        If cmbUSStarsFirst.SelectedIndex = 2 Then
            ' Combo index 2 sets both flags to 1 and index 0 gives First 0 / Last 1. Any other
            ' index, including 1, or -1 with nothing selected, falls to the Else branch and gives
            ' First 1 / Last 0.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "1")
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "1")
        ElseIf cmbUSStarsFirst.SelectedIndex = 0 Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "0")
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "1")
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirstUS", "1")
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLastUS", "0")
        End If

        '
        ' Break mark settings
        '
        If chkBundleBreak.CheckState = CheckState.Checked Then
            ' An unchecked box writes an empty string instead of the typed mark, so the text in
            ' the mark box is dropped; the container and pallet marks below follow the same rule.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", txtBundleBreakMark.Text)
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_BUNDLE", "")
        End If

        If chkContainerBreak.CheckState = CheckState.Checked Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", txtContainerBreakMark.Text)
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_CONTAINER", "")
        End If

        If chkPalletMark.CheckState = CheckState.Checked Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", txtPalletBreakMark.Text)
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "BREAK_MARK_PALLET", "")
        End If


        If chkEncodeIMB.CheckState = CheckState.Checked Then
            ' Stored as the words YES or NO, unlike the 0/1 digits used for the stars settings.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "YES")
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "NO")
        End If

        ' set NCOA server
        If txtNCOAServer.Text <> "" And chkNCOAserver.CheckState = CheckState.Checked Then

            ' Only emptiness is tested here; any non-empty text is stored exactly as typed.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", txtNCOAServer.Text)
        Else
            ' Reached when the box is unchecked or the server text is empty; only the
            ' checked-and-empty case is an error.
            If chkNCOAserver.CheckState = CheckState.Checked Then
                message = Lt("The IP address for the NCOA server is incorrect.")
                MsgBox(message, MsgBoxStyle.Exclamation, GetFormMainMenu().Text)
                txtNCOAServer.Focus()
                ok = False
                ' Returning here leaves spacing, stars, break marks and IMB already written, while
                ' SSL, paths and everything after them are not saved.
                Return ok
            Else
                gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "")
            End If
        End If
        ' Passes the combo's displayed text, not its index.
        SetSSLSetting(cmbSecureTransfer.Text)

        ' ####### PATHS ##############################################
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", WinRegistry.MEM_INPUT_PATH, BooleanToYesNo(chkRememberImport.Checked))
        ' The fixed and the current input path both receive the same text box value. The output,
        ' printing and download paths below repeat this order: remember flag, fixed path, current
        ' path.
        gReg.SaveUserInputPathFixed(txtSpecifyImport.Text)
        gReg.SaveUserInputPath(txtSpecifyImport.Text)

        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", WinRegistry.MEM_OUTPUT_PATH, BooleanToYesNo(chkRememberExport.Checked))
        gReg.SaveUserOutputPathFixed(txtSpecifyExport.Text)
        gReg.SaveUserOutputPath(txtSpecifyExport.Text)

        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", WinRegistry.MEM_EXPORT_PRINT_PATH, BooleanToYesNo(chkRememberPrint.Checked))
        gReg.SaveUserPrintingPathFixed(txtSpecifyPrint.Text)
        gReg.SaveUserPrintingPath(txtSpecifyPrint.Text)

        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", WinRegistry.MEM_DOWNLOAD_PATH, BooleanToYesNo(chkRememberDownload.Checked))
        gReg.SaveUserDownloadPathFixed(txtSpecifyDownload.Text)
        gReg.SaveUserDownloadPath(txtSpecifyDownload.Text)


        ' Use AUTO Sort for OEL barcodes
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Use_AUTO_on_automation_oel_lines", If(chkOELAuto.Checked = True, "YES", "NO"))

        ' Force Code 128 for Tray at Post Office bar
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "US_Tray_Labels_Barcode_Code_128", If(chkUSBarcodeC128.Checked = True, "YES", "NO"))

        'stars first or last
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "FastSort", "1")
        ' FastSort is forced to 1 on every save. The stars flags use the same index mapping as the
        ' US combo above.
        If cmbStarsFirst.SelectedIndex = 2 Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "1")
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "1")
        ElseIf cmbStarsFirst.SelectedIndex = 0 Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "0")
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "1")
        Else
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "1")
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "0")
        End If
        ' The OEL stars text is stored without any check; only the Canadian star count further
        ' down is validated.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsOnOEL", txtOELstars.Text)

        'autosave
        If cmbAutoSave.SelectedIndex = 1 Then
            ' Only index 1 enables autosave; index 0 and no selection (-1) both store 0.
            SaveAutoSave("1")
        Else
            SaveAutoSave("0")
        End If

        ' Save to Cloud - NONE/AUTO/ASK
        If cmbSaveToCloud.SelectedIndex = 0 Then
            ' Indices 0, 1 and 2 are stored as the same digit. With no selection (-1), nothing is
            ' written and the previous value remains.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "SaveToCloud", "0")
        ElseIf cmbSaveToCloud.SelectedIndex = 1 Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "SaveToCloud", "1")
        ElseIf cmbSaveToCloud.SelectedIndex = 2 Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "SaveToCloud", "2")
        End If

        If cmbAutoCheckUpdates.SelectedIndex = 1 Then
            ' Same mapping as autosave: index 1 stores 1, and anything else stores 0.
            SaveAutoCheckUpdates("1")
        Else
            SaveAutoCheckUpdates("0")
        End If

        ' iAddress work path
        If txtSpecifyLocation.Text <> GetWorkPath("") Then
            ' Written only when the text differs from the current work path. Under Option Compare
            ' Text, a change only in letter case, e.g. C:\Work to c:\work, counts as equal and is
            ' not saved.
            SaveWorkPath(txtSpecifyLocation.Text)
        End If

        '######## Enterprise Options / Sort Options

        If Trim(txtCANumOfStars.Text) <> "" And IsNumeric(txtCANumOfStars.Text) AndAlso CDbl(txtCANumOfStars.Text) >= 2 Then
            ' The condition above accepts text that is non-blank, numeric and at least 2, and
            ' AndAlso keeps CDbl from running on non-numeric text. For example, 7 passes that test
            ' but fails this one, while 3.5 passes both and is later saved as typed.
            If CDbl(txtCANumOfStars.Text) > 5 Then
                MsgBox(Lt("There is a 5 star maximum for the OEL."), MsgBoxStyle.OkOnly, "iAddress™")
                ' Assigning the number 5 puts the text 5 in the box before focus returns to it.
                txtCANumOfStars.Text = 5
                txtCANumOfStars.Focus()
                ok = False
                ' Exit Function returns the function's implicit result, which is never assigned
                ' here, so the caller gets False whatever ok holds.
                Exit Function
            End If
        Else
            MsgBox(Lt("Two or more asterisks are required in the OEL."), MsgBoxStyle.OkOnly, "iAddress™")
            ' Blank, non-numeric or below-2 input lands here, e.g. 1 or abc, and the box is reset
            ' to 2.
            txtCANumOfStars.Text = 2
            txtCANumOfStars.Focus()
            ok = False
            Exit Function
        End If

        If Trim(txtReportMargin.Text) = "" Or Not IsNumeric(txtReportMargin.Text) Then
            ' A blank or non-numeric margin becomes 0 instead of failing; it is saved with the
            ' other Canadian options further down.
            txtReportMargin.Text = 0
        End If

        ' Check the input fields on the caledonian sort options before saving

        If txtBundleBreakString.Text.Trim.Length > 1 Then
            ' Lengths are checked on trimmed text, so one character with spaces around it passes
            ' and is stored trimmed. Only the first failing field is reported: its text is cut to
            ' the allowed length, tab index 2 is selected and the field is focused.
            MsgBox(Lt("The Bundle Break String can not be more than one character"), MsgBoxStyle.OkOnly, "iAddress™")
            txtBundleBreakString.Text = txtBundleBreakString.Text.Substring(0, 1)
            SSTab1.SelectedIndex = 2
            txtBundleBreakString.Focus()
            ' ok is set to False but the function does not return, so none of the Canadian options
            ' below are saved and the final Return gives False.
            ok = False
        ElseIf txtContainerBreakString.Text.Trim.Length > 1 Then
            MsgBox(Lt("The Container Break String can not be more than one character"), MsgBoxStyle.OkOnly, "iAddress™")
            txtContainerBreakString.Text = txtContainerBreakString.Text.Substring(0, 1)
            SSTab1.SelectedIndex = 2
            txtContainerBreakString.Focus()
            ok = False
        ElseIf txtPalletBreakString.Text.Trim.Length > 1 Then
            MsgBox(Lt("The Pallet Break String can not be more than one character"), MsgBoxStyle.OkOnly, "iAddress™")
            txtPalletBreakString.Text = txtPalletBreakString.Text.Substring(0, 1)
            SSTab1.SelectedIndex = 2
            txtPalletBreakString.Focus()
            ok = False
        ElseIf txtCityBreakString.Text.Trim.Length > 2 Then
            ' The city string allows two characters; e.g. ABC is cut to AB.
            MsgBox(Lt("The City Break String can not be more than two character"), MsgBoxStyle.OkOnly, "iAddress™")
            txtCityBreakString.Text = txtCityBreakString.Text.Substring(0, 2)
            SSTab1.SelectedIndex = 2
            txtCityBreakString.Focus()
            ok = False
        Else
            ' Reached only when all four break strings fit; everything from here to the OEL
            ' position belongs to this branch.
            SaveCASortOptionCheckBox("CABagBunAddBundleBreak", chkBagBunWithBreak)
            SaveCASortOptionCheckBox("CAOELFrontAndEnd", chkOELFrontAndEnd)
            SaveCASortOptionString("CABundleBreakString", Trim(txtBundleBreakString.Text))
            SaveCASortOptionString("CAContainerBreakString", Trim(txtContainerBreakString.Text))
            SaveCASortOptionString("CAPalletBreakString", Trim(txtPalletBreakString.Text))
            SaveCASortOptionString("CACityBreakString", Trim(txtCityBreakString.Text))
            ' Saved as typed text, already limited to 2 through 5 by the check above.
            SaveCASortOptionString("CAOELNumberOfStars", txtCANumOfStars.Text)
            SaveCASortOptionString("CATextReportMargin", txtReportMargin.Text)
            SetContainerLeftMarginOffset(txtContainerLeftMarginOffset.Text)
            SetContainerTopMarginOffset(txtContainerTopMarginOffset.Text)
            ' CStr of the CheckState enum yields its numeric value, so Checked is stored as 1,
            ' Unchecked as 0 and Indeterminate as 2.
            SetAuditTrail(CStr(chkAuditTrail.CheckState))
            ' Data Field CHAR Reading
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "DataFieldAsText", BooleanToYesNo(chkFieldsAlwaysAsText.Checked))
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "RememberSeedsOnImport", BooleanToYesNo(chkRememberSeeds.Checked))
            SaveDataPath(Trim(txtDataPath.Text))
            SaveDataCurrentPath(Trim(txtCurrentData.Text))
            SaveDataFuturePath(Trim(txtFutureData.Text))
            SaveDataCurrentPathUS(Trim(txtUSdata.Text))

            ' Any state other than optANSI checked saves OEM.
            If optANSI.Checked Then
                gReg.SaveXBaseCodePage("ANSI")

            Else
                gReg.SaveXBaseCodePage("OEM")
            End If

            ' Each limit follows one pattern: CheckEnteredValue gets the box, a localized label
            ' and the numeric pair shown, and the value is saved as soon as it is accepted.
            ' Otherwise, the field is focused and False is returned, leaving the later limits
            ' unsaved.
            If CheckEnteredValue(txtPalletMaxWeight, Lt("Pallet weight"), 0, 875) Then
                SaveCASortOptionString("Pallet Weight kg Max", txtPalletMaxWeight.Text)
            Else
                txtPalletMaxWeight.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMinLetterflatainersInProv, Lt("Pallet letterflatainer minimums in province"), 24, 64) Then
                SaveCASortOptionString("Pallet Letterflatainer Min in Prov", txtPalletMinLetterflatainersInProv.Text)
            Else
                txtPalletMinLetterflatainersInProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMinLetterflatainersOutProv, Lt("Pallet letterflatainer minimums out of province"), 32, 64) Then
                SaveCASortOptionString("Pallet Letterflatainer Min out Prov", txtPalletMinLetterflatainersOutProv.Text)
            Else
                txtPalletMinLetterflatainersOutProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMaxLetterflatainers, Lt("Pallet letterflatainer maximums"), 32, 64) Then
                SaveCASortOptionString("Pallet Letterflatainer Max", txtPalletMaxLetterflatainers.Text)
            Else
                txtPalletMaxLetterflatainers.Focus()
                Return False
            End If

            ' This min/max cross check runs after all three values have already been saved, so a
            ' rejected pair is still written. For example, in-province min 40, out-of-province min
            ' 32 and max 36 fail because 40 > 36, and the max box is set to 40.
            If CShort(txtPalletMinLetterflatainersInProv.Text) > CShort(txtPalletMaxLetterflatainers.Text) Or CShort(txtPalletMinLetterflatainersOutProv.Text) > CShort(txtPalletMaxLetterflatainers.Text) Then
                MsgBox(Lt("The maximum letterflatainers on a pallet can not be less than the minimum"), MsgBoxStyle.OkOnly, "iAddress™")
                ' The max is always refilled from the in-province minimum, even when the
                ' out-of-province minimum caused the failure.
                txtPalletMaxLetterflatainers.Text = txtPalletMinLetterflatainersInProv.Text
                txtPalletMaxLetterflatainers.Focus()
                ' The second Focus call wins, so focus ends on the in-province minimum rather than
                ' on the maximum.
                txtPalletMinLetterflatainersInProv.Focus()
                Return False
            End If

            If CheckEnteredValue(txtPalletMinFlatTubsInProv, Lt("Pallet flat tubs minimums in Province"), 12, 32) Then
                SaveCASortOptionString("Pallet Flat Tub Min in Prov", txtPalletMinFlatTubsInProv.Text)
            Else
                txtPalletMinFlatTubsInProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMinFlatTubsOutProv, Lt("Pallet flat tubs minimums out of Province"), 18, 32) Then
                SaveCASortOptionString("Pallet Flat Tub Min out Prov", txtPalletMinFlatTubsOutProv.Text)
            Else
                txtPalletMinFlatTubsOutProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMaxFlatTubs, Lt("Pallet flat tubs maximums"), 18, 32) Then
                SaveCASortOptionString("Pallet Flat Tub Max", txtPalletMaxFlatTubs.Text)
            Else
                txtPalletMaxFlatTubs.Focus()
                Return False
            End If

            ' Same cross check for flat tubs, but here focus stays on the maximum.
            If CShort(txtPalletMinFlatTubsInProv.Text) > CShort(txtPalletMaxFlatTubs.Text) Or CShort(txtPalletMinFlatTubsOutProv.Text) > CShort(txtPalletMaxFlatTubs.Text) Then
                MsgBox(Lt("The maximum Flat Tubs on a pallet can not be less than the minimum"), MsgBoxStyle.OkOnly, "iAddress™")
                txtPalletMaxFlatTubs.Text = txtPalletMinFlatTubsInProv.Text
                txtPalletMaxFlatTubs.Focus()
                Return False
            End If

            ' The in-province minimum is passed 150 as its first number, while the out-of-province
            ' minimum and the maximum are passed 300.
            If CheckEnteredValue(txtPalletMinHeightInProv, Lt("Pallet height minimums"), 150, 1300) Then
                SaveCASortOptionString("Pallet Height mm Min in Prov", txtPalletMinHeightInProv.Text)
            Else
                txtPalletMinHeightInProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMinHeightOutProv, Lt("Pallet height minimums"), 300, 1300) Then
                SaveCASortOptionString("Pallet Height mm Min out Prov", txtPalletMinHeightOutProv.Text)
            Else
                txtPalletMinHeightOutProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtPalletMaxHeight, Lt("Pallet height maximums"), 300, 1300) Then
                SaveCASortOptionString("Pallet Height mm Max", txtPalletMaxHeight.Text)
            Else
                txtPalletMaxHeight.Focus()
                Return False
            End If
            If CShort(txtPalletMinHeightInProv.Text) > CShort(txtPalletMaxHeight.Text) Or CShort(txtPalletMinHeightOutProv.Text) > CShort(txtPalletMaxHeight.Text) Then
                MsgBox(Lt("The maximum height of a pallet can not be less than the minimum"), MsgBoxStyle.OkOnly, "iAddress™")
                txtPalletMaxHeight.Text = txtPalletMinHeightInProv.Text
                txtPalletMaxHeight.Focus()
                Return False
            End If

            ' The monotainer limits repeat the pallet sequence of weight, letterflatainers, flat
            ' tubs and height, each group with its own numbers and its own cross check.
            If CheckEnteredValue(txtMonotainerMaxWeight, Lt("Monotainer weight"), 0, 803) Then
                SaveCASortOptionString("Monotainer Weight kg Max", txtMonotainerMaxWeight.Text)
            Else
                txtMonotainerMaxWeight.Focus()
                Return False
            End If

            If CheckEnteredValue(txtMonotainerMinLetterflatainersInProv, Lt("Monotainer letterflatainer minimums in province"), 24, 48) Then
                SaveCASortOptionString("Monotainer Letterflatainer Min in Prov", txtMonotainerMinLetterflatainersInProv.Text)
            Else
                txtMonotainerMinLetterflatainersInProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtMonotainerMinLetterflatainersOutProv, Lt("Monotainer letterflatainer minimums out of province"), 32, 48) Then
                SaveCASortOptionString("Monotainer Letterflatainer Min out Prov", txtMonotainerMinLetterflatainersOutProv.Text)
            Else
                txtMonotainerMinLetterflatainersOutProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtMonotainerMaxLetterflatainers, Lt("Monotainer letterflatainer maximums"), 32, 48) Then
                SaveCASortOptionString("Monotainer Letterflatainer Max", txtMonotainerMaxLetterflatainers.Text)
            Else
                txtMonotainerMaxLetterflatainers.Focus()
                Return False
            End If

            If CShort(txtMonotainerMinLetterflatainersInProv.Text) > CShort(txtMonotainerMaxLetterflatainers.Text) Or CShort(txtMonotainerMinLetterflatainersOutProv.Text) > CShort(txtMonotainerMaxLetterflatainers.Text) Then
                MsgBox(Lt("The maximum Letterflatainer on a monotainer can not be less than the minimum"), MsgBoxStyle.OkOnly, "iAddress™")
                txtMonotainerMaxLetterflatainers.Text = txtMonotainerMinLetterflatainersInProv.Text
                txtMonotainerMaxLetterflatainers.Focus()
                Return False
            End If

            If CheckEnteredValue(txtMonotainerMinFlatTubsInProv, Lt("Monotainer flat tubs minimums in province"), 12, 24) Then
                SaveCASortOptionString("Monotainer Flat Tub Min in Prov", txtMonotainerMinFlatTubsInProv.Text)
            Else
                txtMonotainerMinFlatTubsInProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtMonotainerMinFlatTubsOutProv, Lt("Monotainer flat tubs minimums out of province"), 18, 24) Then
                SaveCASortOptionString("Monotainer Flat Tub Min out Prov", txtMonotainerMinFlatTubsOutProv.Text)
            Else
                txtMonotainerMinFlatTubsOutProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtMonotainerMaxFlatTubs, Lt("Monotainer flat tubs maximums"), 18, 24) Then
                SaveCASortOptionString("Monotainer Flat Tub Max", txtMonotainerMaxFlatTubs.Text)
            Else
                txtMonotainerMaxFlatTubs.Focus()
                Return False
            End If

            If CShort(txtMonotainerMinFlatTubsInProv.Text) > CShort(txtMonotainerMaxFlatTubs.Text) Or CShort(txtMonotainerMinFlatTubsOutProv.Text) > CShort(txtMonotainerMaxFlatTubs.Text) Then
                MsgBox(Lt("The maximum Flat Tub on a monotainer can not be less than the minimum"), MsgBoxStyle.OkOnly, "iAddress™")
                txtMonotainerMaxFlatTubs.Text = txtMonotainerMinFlatTubsInProv.Text
                txtMonotainerMaxFlatTubs.Focus()
                Return False
            End If

            If CheckEnteredValue(txtMonotainerMinHeightInProv, Lt("Monotainer height minimums"), 500, 990) Then
                SaveCASortOptionString("Monotainer Height mm Min in Prov", txtMonotainerMinHeightInProv.Text)
            Else
                txtMonotainerMinHeightInProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtMonotainerMinHeightOutProv, Lt("Monotainer height minimums"), 750, 990) Then
                SaveCASortOptionString("Monotainer Height mm Min out Prov", txtMonotainerMinHeightOutProv.Text)
            Else
                txtMonotainerMinHeightOutProv.Focus()
                Return False
            End If
            If CheckEnteredValue(txtMonotainerMaxHeight, Lt("Monotainer height maximums"), 750, 990) Then
                SaveCASortOptionString("Monotainer Height mm Max", txtMonotainerMaxHeight.Text)
            Else
                txtMonotainerMaxHeight.Focus()
                Return False
            End If
            ' Both minimums are compared with the maximum here.
            If CShort(txtMonotainerMinHeightInProv.Text) > CShort(txtMonotainerMaxHeight.Text) Or CShort(txtMonotainerMinHeightOutProv.Text) > CShort(txtMonotainerMaxHeight.Text) Then
                MsgBox(Lt("The maximum height of a monotainer can not be less than the minimum"), MsgBoxStyle.OkOnly, "iAddress™")
                txtMonotainerMaxHeight.Text = txtMonotainerMinHeightInProv.Text
                txtMonotainerMaxHeight.Focus()
                Return False
            End If

            ' An invalid day count shows a message and the save reports failure; neither delete
            ' setting is written, so the earlier values remain.
            If chkAutoSaveDelete.CheckState = CheckState.Checked Then
                ' Uses And, so IsNumeric is evaluated even for empty text; both conditions must
                ' hold.
                If txtDays.Text <> "" And IsNumeric(txtDays.Text) Then
                    Dim numDays As Short
                    ' CShort rounds to the nearest even whole number, so 2.5 becomes 2 and 3.5
                    ' becomes 4, and a value above 32767 throws an overflow exception instead of
                    ' showing the message.
                    numDays = CShort(txtDays.Text)
                    ' The enable flag is written before the day count, which is stored as the
                    ' converted whole number.
                    SetDeleteAutoSave("True")
                    SetAutoSaveDeleteNumberDays(CStr(numDays))
                Else
                    MsgBox(Lt("Number of days entered is invalid"), MsgBoxStyle.OkOnly, "iAddress™")
                    txtDays.Focus()
                    Return False
                End If
            Else
                ' When the box is unchecked, only the flag is cleared; the stored day count is
                ' left as it was.
                SetDeleteAutoSave("False")
            End If

            ' Units are set to Metric on every pass through this branch; no control is read for
            ' it.
            SetDefaultUnits("Metric")

            If optEnglish.Checked = True Then
                ' ToLanguage runs only when the language actually changes, e.g. English selected
                ' while French is current; selecting the current language does nothing.
                If GetWhatIsCurrentLanguage() = FRENCH Then
                    ToLanguage(ENGLISH, GetFormMainMenu())
                    SetWhatIsCurrentLanguage(ENGLISH)
                End If
            ElseIf optFrench.Checked = True Then
                If GetWhatIsCurrentLanguage() = ENGLISH Then
                    ToLanguage(FRENCH, GetFormMainMenu())
                    SetWhatIsCurrentLanguage(FRENCH)
                End If
            Else
                ' With neither option checked, the language is recorded as English without calling
                ' ToLanguage.
                SetWhatIsCurrentLanguage(ENGLISH)
            End If

            ' US Check add OEL Position setting (First, Last or Both)
            If optBundleFirstOnly.Checked Then
                ' The OEL position is always written with the BUNDLE scope. FIRST is both the
                ' first option and the fallback when no option is checked.
                SetOELPosition("FIRST", "BUNDLE")
            ElseIf optBundleLastOnly.Checked Then
                SetOELPosition("LAST", "BUNDLE")
            ElseIf optBundleFirstLast.Checked Then
                SetOELPosition("FIRSTLAST", "BUNDLE")
            ElseIf optBundleALL.Checked Then
                SetOELPosition("ALL", "BUNDLE")
            Else
                SetOELPosition("FIRST", "BUNDLE")
            End If
        End If

        ' True unless a break-string check failed; every other failure has already returned.
        Return ok
    End Function

End Class
