' Turns automation sort options into a filled sortDetails, checks them against the installed
' postal databases, and saves a normalized copy in the shared ImpFile. Defaults are applied first.
' Then the mail type is mapped to a numeric code, and the mailing date is checked against the
' restructure window or the presort database dates, which picks the data path. Container and
' pallet limits and the label, break and deposit settings follow, and last ImpFile.CASortOptions
' is rebuilt from the result. Option Compare Text makes every = and Select Case string test below
' case-insensitive, so "pallet" matches "PALLET".
Option Compare Text
Imports CANLCPRPT64
Partial Module modCASort
    ''' <summary>
    ''' Maps automation sort options onto sortDetails and saves the result in ImpFile. Returns False
    ''' when the mail type is blank or unknown, when no database covers the mailing date, when a
    ''' restructure cannot be done, or when an exception occurs. Otherwise returns True.
    ''' caSortOption is changed in place.
    ''' </summary>
    Public Function SetSortDetailsFromAutomation(ByRef caSortOption As CASortOptions, ByRef sortDetails As CASortDetails, _
                                                 ByRef mailOnBeHalf As Customer, ByRef company As Customer, _
                                                 ByRef mailingDate As Date, ByVal UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN As Boolean) As Boolean
        ' Every way out, including each early False return, passes through Finally. Any exception
        ' is reported with a fixed tag and gives False.
        Try
            ' Only the PUBLICATION_NDG and PUBLICATION_DFP types clear this, which keeps them out
            ' of the restructure branch whatever the mailing date is.
            Dim restructureTest As Boolean = True

            'be aware of frm_MainMenu_Initialize
            SetSortDetailsDefaultSettings(sortDetails)

            'get sort file information from the ipm file
            sortDetails.PJFFile = ImpFile.WorkName
            ' Job name, work name and input files are read from ImpFile, so ImpFile must already
            ' be loaded before this is called.
            sortDetails.JOBNAME = ImpFile.JOBNAME
            sortDetails.InputFileName = ImpFile.GetAllInputFilesSeperatedByASpace

            ' The date is kept as standard text and parsed back later with CDate and
            ' GetDateFromStandardDate. A text those cannot parse ends in the Catch and a False
            ' return.
            sortDetails.mailingDate = GetStandardDateTextFromDate(mailingDate)

            sortDetails.UseRetiredPC = [caSortOption].retiredPC
            sortDetails.IncludeQuestionable = [caSortOption].includeQuestionable
            sortDetails.IncludeUncorrectable = [caSortOption].includeUncorrectable
            sortDetails.UncodedAsResidue = [caSortOption].uncodedAsResidue

            sortDetails.AssumeUncodedAsCanadian = [caSortOption].assumeUncodedAsCanadian
            sortDetails.SplitLargeBundles = [caSortOption].splitLargeBundles
            sortDetails.SpaceInPC = [caSortOption].sortSpaceInPC

            sortDetails.timeCommitted = [caSortOption].timeCommitted
            sortDetails.timeCommittedIfEligible = [caSortOption].timeCommittedIfEligible

            '180813 IAF-216
            If (String.IsNullOrWhiteSpace(mailOnBeHalf.CustomerName)) Then
                ' An on-behalf name that is Nothing, empty or only spaces counts as missing, so
                ' the company's CPC number is used instead. The same test chooses the customer
                ' stored in ImpFile further down.
                sortDetails.CPCCustomerNumber = company.CPCNumber
            Else
                sortDetails.CPCCustomerNumber = mailOnBeHalf.CPCNumber
            End If

            sortDetails.CustomText = [caSortOption].customerCAClientInformation
            sortDetails.customerReference = [caSortOption].customerReference

            'mailtype
            Select Case [caSortOption].sortType
                ' Because of Option Compare Text, "lettermail_machineable" also gives 13. Several
                ' input names share one code, for example PUBLICATION_LCP and
                ' PUBLICATION_SPECIAL_HANDLING both give 2.
                Case "LETTERMAIL_MACHINEABLE"
                    sortDetails.mailType = 13
                Case "PUBLICATION_LCP", "PUBLICATION_SPECIAL_HANDLING"
                    sortDetails.mailType = 2
                Case "PUBLICATION_NDG", "PUBLICATION_DFP"
                    sortDetails.mailType = 7
                    ' Code 7 turns off the restructure test, so these mailings always take the
                    ' presort date checks.
                    restructureTest = False
                Case "PUBMAIL_MACHINEABLE"
                    sortDetails.mailType = 12
                Case "PERSONALIZED_MACHINEABLE"
                    sortDetails.mailType = 11
                Case "ADDRESSED_LCP", "ADMAIL_SPECIAL_HANDLING", "PERSONALIZED_SPECIAL_HANDLING"
                    sortDetails.mailType = 15
                Case "PCT_MACHINEABLE"
                    sortDetails.mailType = 18
                Case "PCT_SPECIAL_HANDLING"
                    sortDetails.mailType = 17
                Case Else
                    ' A blank type shows a message box even under automation. A Nothing sortType
                    ' fails in Trim, and the Catch handles that with the same False result.
                    If [caSortOption].sortType.Trim.Length = 0 Then
                        MsgBox(Lt("A Mail Type must be specified"), vbOKOnly, "iAddress™")
                    Else
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("The mail type specified is invalid") & " " & [caSortOption].sortType, Lt("Invalid Mail Type"))
                    End If
                    ' This leaves before ImpFile is touched, but sortDetails has already been
                    ' partly filled by then.
                    Return False
            End Select

            'get customer data from the ipm file
            ImpFile.company = DirectCast(company.Clone, Customer)

            ' When the on-behalf name is blank, the company is stored as the on-behalf customer
            ' too, matching the CPC number choice above.
            ImpFile.mailOnBeHalf = DirectCast(mailOnBeHalf.Clone, Customer)
            If (String.IsNullOrWhiteSpace(mailOnBeHalf.CustomerName)) Then
                ImpFile.mailOnBeHalf = DirectCast(company.Clone, Customer)
            End If

            ' This writes back into the caller's caSortOption through ByRef. It needs the mail
            ' type code, so it must come after the Select Case.
            [caSortOption].minVolumePerDeposit = GetSortMinVolumePerDeposit(sortDetails.mailType, CDate(sortDetails.mailingDate))

            ImpFile.UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN = UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN

            Dim lngStartDate As Date
            Dim lngEndDate As Date
            ' The first argument receives the end date and the second the start date. The test
            ' below takes the restructure path when the mailing date lies from lngEndDate through
            ' lngStartDate, inclusive.
            GetRestructureDates(lngEndDate, lngStartDate)

            ' And does not short-circuit, so both conversions always run. Example: lngEndDate 1
            ' June, lngStartDate 15 June, mailing 10 June, with restructureTest True, enters the
            ' restructure branch.
            If GetDateFromStandardDate(sortDetails.mailingDate) <= lngStartDate And _
             GetDateFromStandardDate(sortDetails.mailingDate) >= lngEndDate And restructureTest = True Then

                ' mailing is done between current and future db
                Dim strErrString As String

                ' can only do a PreSort if both databases are concurrent
                If DateDiff(DateInterval.Day, DMDEndDate1asDate, DMDEndDate2asDate) = 0 Then
                    '*Unable to preform a Restructure sort.
                    '*The date specified(XX/XX/XXXX)does not fall between any of the Canada Post datbase(s) on your computer
                    '*Mailing Date must be between XX/XX/XXXX and XX/XX/XXXX or X/X/XXXX and X/X/XXXX for the current databases installed
                    '*
                    '*To preform a restructure sort the current and future data needs to be concurrent. (In essence they are the same)
                    '*The current and future data are identical.


                    strErrString = Lt("The date specified") & Space(1) _
                        & "(" & FormatDateTimeString(sortDetails.mailingDate, "M/d/yyyy") & ") " _
                        & Lt("does not fall in between any of the Canada Post database(s) on your computer") _
                         & vbNewLine & vbNewLine _
                        & Lt("Mailing Date must be between") & Space(1) & FormatDateTimeString(DMDStartDate1, "M/d/yyyy") _
                        & Space(1) & Lt("and") & Space(1) & FormatDateTimeString(DMDEndDate1, "M/d/yyyy") & " or " & FormatDateTimeString(DMDStartDate2, "M/d/yyyy") _
                        & " and " & FormatDateTimeString(DMDEndDate2, "M/d/yyyy") & Space(1) & Lt("for the current databases installed") _
                        & vbNewLine & vbNewLine _
                        & Lt("To preform a restructure sort the current and future data needs to be concurrent.") & Space(1) & Lt("The current and future data are identical.")

                    ' Under automation the error is logged rather than shown, so no dialog blocks
                    ' the run.
                    If Automation_ON Then
                        LogIt(strErrString, 0, False)
                    Else
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, strErrString, Lt("Invalid Mailing Date"))
                    End If
                    Return False
                Else
                    ' Both flags are set, but ImpFile.CASortOptions is replaced by a clone further
                    ' down, and its restructure value is then copied from sortDetails. So the
                    ' sortDetails flag is what ends up saved.
                    ImpFile.CASortOptions.restructure = True
                    sortDetails.Restructure = True
                End If

            Else
                ImpFile.CASortOptions.restructure = False
                sortDetails.Restructure = False

                ImpFile.CASortOptions.restructure = sortDetails.Restructure

                ' Or evaluates both lookups. Either one coming back empty stops the presort with
                ' False.
                If DMDStartDate(CDate(sortDetails.mailingDate)) = "" _
                 Or DMDEndDate(CDate(sortDetails.mailingDate)) = "" Then
                    ' mailing dtae cannot be found in the current database or the path is not set

                    '*Unable to preform a PreSort.
                    '*Unable to locate the  PreSort Canada Post database(s) on your computer.
                    '*
                    '*Please update your Canada Post database(s)

                    Dim strErrString As String = Lt("Unable to preform a PreSort.") & vbNewLine _
                              & Lt("Unable to locate the PreSort Canada Post database(s) on your computer") & vbNewLine & vbNewLine _
                              & Lt("Please update your Canada Post database(s)")

                    If Automation_ON Then
                        LogIt(strErrString, 0, False)
                    Else
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, strErrString, Lt("Invalid Mailing Date"))
                    End If
                    Return False
                End If
                ' A positive first difference means the database starts after the mailing date. A
                ' negative second one means it ends before it. Mailing 10 March against 1–31 March
                ' gives -9 and 21 and passes; mailing 5 April gives -5 for the end and is
                ' rejected.
                If DateDiff(DateInterval.Day, CDate(sortDetails.mailingDate), DMDSDate(CDate(sortDetails.mailingDate))) > 0 _
                 Or DateDiff(DateInterval.Day, CDate(sortDetails.mailingDate), DMDEDate(CDate(sortDetails.mailingDate))) < 0 Then
                    '*The date specified(XX/XX/XXXX)does not fall between any of the Canada Post database(s) on your computer.
                    '*Mailing Date must be between XX/XX/XXXX and XX/XX/XXXX or X/X/XXXX and X/X/XXXX for the current databases installed
                    Dim strErrString As String = Lt("The date specified") & Space(1) _
                        & "(" & FormatDateTimeString(sortDetails.mailingDate, "M/d/yyyy") & ") " _
                        & Lt("does not fall in between any of the Canada Post database(s) on your computer") _
                         & vbNewLine & vbNewLine _
                        & Lt("Mailing Date must be between") & Space(1) & FormatDateTimeString(DMDStartDate1, "M/d/yyyy") _
                        & Space(1) & Lt("and") & Space(1) & FormatDateTimeString(DMDEndDate1, "M/d/yyyy") & Lt(" or ") & FormatDateTimeString(DMDStartDate2, "M/d/yyyy") _
                        & Lt(" and ") & FormatDateTimeString(DMDEndDate2, "M/d/yyyy") & Space(1) & Lt("for the current databases installed")

                    If Automation_ON Then
                        LogIt(strErrString, 0, False)
                    Else
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, strErrString, Lt("Invalid Mailing Date"))
                    End If
                    Return False
                End If
            End If

            'path to the presort database
            If sortDetails.Restructure = False Then
                ' A presort takes the database path for the mailing date. A restructure takes the
                ' future data path instead.
                sortDetails.DMDPath = GetLCPDBPath(CDate(sortDetails.mailingDate))
            Else
                'Not pull the RestructureDataPath from the definedSortFile
                sortDetails.DMDPath = GetDataFuturePath()
            End If

            'large mail
            If UCase(caSortOption.mailSize) = "STANDARD" Then
                ' A mailSize matching none of the three names leaves sortDetails.mailSize as it
                ' was before this block.
                sortDetails.mailSize = 1001
            ElseIf UCase(caSortOption.mailSize) = "OVERSIZED" Then
                sortDetails.mailSize = 1002
            ElseIf UCase(caSortOption.mailSize) = "DIMENSIONAL" Then
                sortDetails.mailSize = 1007
            End If

            ' Both spellings of flat tub map to 2004. Anything else, blank included, gives 0, and
            ' the limits step below treats 0 as flat tub.
            If caSortOption.containerType = "LETTERFLATAINER" Then
                sortDetails.ContainerTypeID = 2005
            ElseIf caSortOption.containerType = "FLAT_TUB" Or caSortOption.containerType = "FLATTUB" Then
                sortDetails.ContainerTypeID = 2004
            Else
                sortDetails.ContainerTypeID = 0
            End If

            'monotainer, monoflat, pallet, default


            If caSortOption.monoPalType = "MONOTAINER" Then
                ' The weight setting is in kilograms and is stored in grams, so 803 becomes
                ' 803000.
                sortDetails.Pallet = 3004
                sortDetails.MaxPalletWeightGrams = GetCASortOptionInt("Monotainer Weight kg Max", 803) * 1000

                sortDetails.PalletLetterflatainerMinInProv = GetCASortOptionString("Monotainer Letterflatainer Min in Prov", 24)


                sortDetails.PalletLetterflatainerMinOutProv = GetCASortOptionString("Monotainer Letterflatainer Min out Prov", 32)

                sortDetails.PalletLetterflatainerMax = GetCASortOptionString("Monotainer Letterflatainer Max", 40)

                sortDetails.PalletFlatTubMinInProv = GetCASortOptionString("Monotainer Flat Tub Min in Prov", 24)

                sortDetails.PalletFlatTubMinOutProv = GetCASortOptionString("Monotainer Flat Tub Min out Prov", 24)

                sortDetails.PalletFlatTubMax = GetCASortOptionString("Monotainer Flat Tub Max", 24)

            ElseIf caSortOption.monoPalType = "PALLET" Then
                ' Same conversion as for monotainers: 875 kg becomes 875000 g. The default branch
                ' below sets no weight or container limits, so those keep the values they had
                ' before this block.
                sortDetails.Pallet = 3002
                sortDetails.MaxPalletWeightGrams = GetCASortOptionInt("Pallet Weight kg Max", 875) * 1000

                sortDetails.PalletLetterflatainerMinInProv = GetCASortOptionString("Pallet Letterflatainer Min in Prov", 24)
                sortDetails.PalletLetterflatainerMinOutProv = GetCASortOptionString("Pallet Letterflatainer Min out Prov", 32)
                sortDetails.PalletLetterflatainerMax = GetCASortOptionString("Pallet Letterflatainer Max", 56)

                sortDetails.PalletFlatTubMinInProv = GetCASortOptionString("Pallet Flat Tub Min in Prov", 32)
                sortDetails.PalletFlatTubMinOutProv = GetCASortOptionString("Pallet Flat Tub Min out Prov", 32)
                sortDetails.PalletFlatTubMax = GetCASortOptionString("Pallet Flat Tub Max", 32)


            Else
                'DEFAULT
                sortDetails.Pallet = 3001
            End If

            ' The per-pallet container limits chosen by container type are written back into the
            ' caller's caSortOption. They are copied into ImpFile from there further down.
            If caSortOption.containerType = "LETTERFLATAINER" Then
                caSortOption.minContainerPerPalletInProv = sortDetails.PalletLetterflatainerMinInProv
                caSortOption.minContainerPerPalletOutProv = sortDetails.PalletLetterflatainerMinOutProv
                caSortOption.maxContainerPerPallet = sortDetails.PalletLetterflatainerMax
            Else
                caSortOption.minContainerPerPalletInProv = sortDetails.PalletFlatTubMinInProv
                caSortOption.minContainerPerPalletOutProv = sortDetails.PalletFlatTubMinOutProv
                caSortOption.maxContainerPerPallet = sortDetails.PalletFlatTubMax
            End If

            'machineable only
            sortDetails.MachineableLabelsOnly = [caSortOption].machineableLabelsOnly
            ' Machineable-only settings are read from here later and copied back into
            ' ImpFile.CASortOptions.
            sortDetails.MachineableLabelsOnlyFillPage = [caSortOption].machineableLabelsOnlyContaiersFillPage
            sortDetails.MachineableLabelsOnlyNumberOfContainers = [caSortOption].machineableLabelsOnlyNumberOfContainers
            sortDetails.MachineableLabelsOnlyNumberOfPallets = [caSortOption].machineableLabelsOnlyNumberOfPallets

            'Uncodeds as Machineable
            sortDetails.UncodedAsMachineable = [caSortOption].uncodedAsMachineable

            sortDetails.pieceHeight = [caSortOption].pieceHeight
            sortDetails.pieceLength = [caSortOption].pieceLength
            sortDetails.pieceThickness = [caSortOption].pieceThickness
            sortDetails.variableThickness = [caSortOption].variableThickness
            ' The weight goes to Decimal here and back to Double when it is saved, so a value too
            ' large for Decimal raises an exception and gives False.
            sortDetails.PieceWeightGrams = CDec([caSortOption].pieceWeight)
            'bricks piling
            sortDetails.brickPile = [caSortOption].doBrickPile

            'RESIDUES AND DEFAULT RETIREMENTS LEVELS
            sortDetails.AccessLevel3 = [caSortOption].level3
            ' Access levels and the residue level are passed through as given, without checks.
            sortDetails.AccessLevel4 = [caSortOption].level4

            sortDetails.AccessLevelResidue = [caSortOption].residue

            'Ten percent of the minimum value pallets are not allowed
            sortDetails.TenPCTMinPallet = [caSortOption].tenPCTMinPallet

            sortDetails.MaxContainer = [caSortOption].maxPerContainer
            sortDetails.MaxBundle = [caSortOption].maxPerBundle

            sortDetails.MaxContainerWeightGrams = [caSortOption].maxContainerWeightGrams

            ' The caller's pallet weight overrides the monotainer or pallet figure only when it is
            ' positive. Zero or a negative value keeps the figure set above.
            If [caSortOption].maxPalletWeightGrams > 0 Then
                sortDetails.MaxPalletWeightGrams = [caSortOption].maxPalletWeightGrams
            End If

            ' This upper-cases the office name in the caller's object as well.
            [caSortOption].officeOfDeposit = UCase([caSortOption].officeOfDeposit)
            sortDetails.ProvinceOfDeposit = SearchStringProvSymbol([caSortOption].officeOfDeposit)
            ' Padding both strings with spaces removes the province only as a whole word. For
            ' "OTTAWA ON" with province "ON", " OTTAWA ON " becomes " OTTAWA", which trims to
            ' "OTTAWA".
            sortDetails.CityOfDeposit = Trim(Replace(" " & [caSortOption].officeOfDeposit & " ", " " & sortDetails.ProvinceOfDeposit & " ", ""))
            sortDetails.PCOfDeposit = [caSortOption].officeOfDepositPC
            sortDetails.SiteNumberOfDeposit = [caSortOption].officeOfDepositSiteNumber

            sortDetails.UseUnverifiedOfficeOfDeposit = [caSortOption].useUnverifiedOfficeOfDeposit

            'output labels paths
            sortDetails.PalletLabelFile = [caSortOption].printLabelsOptionCA.monotainerPalletPDF
            sortDetails.PalletLabelPrinterName = [caSortOption].printLabelsOptionCA.monotainerPalletPrinter
            ' Trays go through GetAnyShort. Paper size uses Convert.ToInt16, so a value it cannot
            ' convert raises an exception and the function returns False.
            sortDetails.PalletLabelPrinterTray = GetAnyShort([caSortOption].printLabelsOptionCA.monotainerPalletTray)
            sortDetails.PalletPaperSize = Convert.ToInt16([caSortOption].printLabelsOptionCA.monotainerPalletPaperSize)

            sortDetails.ContainerLabelFile = [caSortOption].printLabelsOptionCA.containerBagPDF
            sortDetails.ContainerLabelPrinterName = [caSortOption].printLabelsOptionCA.containerBagPrinter
            sortDetails.ContainerLabelPrinterTray = GetAnyShort([caSortOption].printLabelsOptionCA.containerBagTray)
            sortDetails.ContainerLabelsStackable = [caSortOption].printLabelsOptionCA.printContainerBagLabelsStackable
            sortDetails.ContainerLabelsLegal = [caSortOption].printLabelsOptionCA.containerLabelsLegal

            sortDetails.BundleLabelFile = [caSortOption].printLabelsOptionCA.bundleLablesPDF
            sortDetails.BundleLabelPrinterName = [caSortOption].printLabelsOptionCA.bundleLabelsPrinter
            sortDetails.BundleLabelPrinterTray = GetAnyShort([caSortOption].printLabelsOptionCA.bundleLablesTray)
            sortDetails.BundleLabelsStackable = [caSortOption].printLabelsOptionCA.printBundleLabelsStackable

            'bricks piling
            sortDetails.BrickPilePalletPiecesMinInProv = [caSortOption].minBrickPilePiecesPerPalletInProv
            sortDetails.BrickPilePalletPiecesMinOutProv = [caSortOption].minBrickPilePiecesPerPalletOutProv
            sortDetails.BrickPilePalletPiecesMax = [caSortOption].maxBrickPilePiecesPerPallet

            ' The SOM ID is used only when it is exactly 8 characters. Len of Nothing is 0, so
            ' otherwise mailingPlanID and hasIAddressSOMID keep their earlier values.
            If Len([caSortOption].iAddressSOMID) = 8 Then
                sortDetails.mailingPlanID = [caSortOption].iAddressSOMID
                sortDetails.hasIAddressSOMID = True
            End If
            sortDetails.MailingPlanFile = [caSortOption].mailingPlanFile

            sortDetails.CAExportAllLabelsToMDB = [caSortOption].printLabelsOptionCA.CAExportAllLabelsToMDB

            ' The OEL star settings and the break strings below are copied straight across,
            ' without checks.
            sortDetails.OELFrontAndEnd = [caSortOption].OELFrontAndEnd
            sortDetails.OELNumberOfStars = [caSortOption].OELNumberOfStars
            sortDetails.Stars = [caSortOption].OELStarsPosition


            sortDetails.BundleBreakString = [caSortOption].bundleBreakString
            sortDetails.BagBunWithBreaks = [caSortOption].bagBunWithBreak
            sortDetails.ContainerBreakString = [caSortOption].containerBreakString
            sortDetails.PalletBreakString = [caSortOption].palletBreakString
            sortDetails.CityBreakString = [caSortOption].cityBreakString


            'mailing
            ImpFile.mailingDate = CDate(sortDetails.mailingDate)


            'sort settings only
            ImpFile.CASortOptions = DirectCast([caSortOption].Clone, CASortOptions)
            ' ImpFile.CASortOptions has just been replaced by a clone of caSortOption. Its fields
            ' are now rewritten from the codes in sortDetails, so text inputs come back as the
            ' names for those codes. Since codes are shared, PUBLICATION_SPECIAL_HANDLING and
            ' PUBLICATION_LCP both come back as whatever name GetTextMailingType gives for 2.
            ImpFile.CASortOptions.restructure = sortDetails.Restructure
            ImpFile.CASortOptions.sortType = GetTextMailingType(sortDetails.mailType)
            ImpFile.CASortOptions.machineableLabelsOnly = sortDetails.MachineableLabelsOnly
            ImpFile.CASortOptions.machineableLabelsOnlyContaiersFillPage = sortDetails.MachineableLabelsOnlyFillPage
            ImpFile.CASortOptions.machineableLabelsOnlyNumberOfContainers = sortDetails.MachineableLabelsOnlyNumberOfContainers
            ImpFile.CASortOptions.machineableLabelsOnlyNumberOfPallets = sortDetails.MachineableLabelsOnlyNumberOfPallets

            ImpFile.CASortOptions.uncodedAsMachineable = sortDetails.UncodedAsMachineable
            ImpFile.CASortOptions.containerType = GetTextContainerType(sortDetails.ContainerTypeID)
            ImpFile.CASortOptions.monoPalType = getTextMonoPalletType(sortDetails.Pallet)
            ImpFile.CASortOptions.doBrickPile = sortDetails.brickPile

            ImpFile.CASortOptions.officeOfDepositPC = sortDetails.PCOfDeposit
            ' The office is rebuilt as the city, a space, then the province taken from it above.
            ImpFile.CASortOptions.officeOfDeposit = sortDetails.CityOfDeposit & " " & sortDetails.ProvinceOfDeposit
            ImpFile.CASortOptions.officeOfDepositSiteNumber = sortDetails.SiteNumberOfDeposit
            ImpFile.CASortOptions.useUnverifiedOfficeOfDeposit = sortDetails.UseUnverifiedOfficeOfDeposit

            ' The stored mail size is the code as text, for example "1001" rather than "STANDARD".
            ' It is Nothing's string form only if the code was never set.
            ImpFile.CASortOptions.mailSize = sortDetails.mailSize.ToString
            ImpFile.CASortOptions.pieceWeight = CDbl(sortDetails.PieceWeightGrams)
            ImpFile.CASortOptions.pieceHeight = sortDetails.pieceHeight
            ImpFile.CASortOptions.pieceLength = sortDetails.pieceLength
            ImpFile.CASortOptions.pieceThickness = sortDetails.pieceThickness
            ImpFile.CASortOptions.variableThickness = sortDetails.variableThickness

            ImpFile.CASortOptions.maxPerBundle = sortDetails.MaxBundle
            ImpFile.CASortOptions.maxPerContainer = sortDetails.MaxContainer
            ' These come from the values copied into caSortOption earlier. maxContainerPerPallet
            ' is not reassigned here because the clone already carries the value written earlier.
            ImpFile.CASortOptions.minContainerPerPalletInProv = caSortOption.minContainerPerPalletInProv
            ImpFile.CASortOptions.minContainerPerPalletOutProv = caSortOption.minContainerPerPalletOutProv
            ImpFile.CASortOptions.minBrickPilePiecesPerPalletInProv = sortDetails.BrickPilePalletPiecesMinInProv
            ImpFile.CASortOptions.minBrickPilePiecesPerPalletOutProv = sortDetails.BrickPilePalletPiecesMinOutProv
            ImpFile.CASortOptions.maxBrickPilePiecesPerPallet = sortDetails.BrickPilePalletPiecesMax

            ImpFile.CASortOptions.timeCommitted = sortDetails.timeCommitted
            ' Tax rate and time-committed flag are the last fields saved. Nothing after this step
            ' can fail apart from the Finally.
            ImpFile.CASortOptions.taxRate = caSortOption.taxRate

            Return True
        Catch ex As Exception
            ' The fixed tag passed here identifies this failure point in the generic exception
            ' report.
            GenericException(ex, "IADD:2116")
            Return False
        Finally
            ' The wait cursor is reset on every return, success or failure, because this runs in
            ' Finally.
            Cursor.Current = Cursors.Default
        End Try
    End Function

End Module
