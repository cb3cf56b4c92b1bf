' Copies the settings entered on one page of FormSortation into the current job's USSortOptions,
' and on some pages into that job's mdo record as well. The single Sub branches on
' currentlyShowing. Page 1 stores the permit holder, mailing agent and prepared-for parties. Page
' 2 stores class, piece, container and handling choices, which become the Simple* sort flags. Page
' 3 stores piece dimensions and drop points, page 4 postage, payment and container fill limits,
' page 5 publication data, and page 99 the pallet minimum and reallocation choices. Pages read
' each other's stored results, so gathering order matters: page 4 uses values from pages 2, 3 and
' 5, page 2 reads the parties from page 1 and the reallocation flags from page 99, and pages 5 and
' 99 read the profit choice and mail class saved by pages 4 and 2.
Imports jobWizUS.USContainer
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports jobWizUS.USPSMailReportCondition
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization
Imports System.Web

Partial Module JWiz_modSortControls
    ''' <summary>
    ''' Only the page chosen by currentlyShowing is read, and fields whose control has no selection
    ''' keep the value the options already held. Neither ByRef argument is reassigned, though page 4
    ''' writes "0" into empty tray-max text boxes on frm.
    ''' </summary>
    Public Sub GrabInfoFormSortationStuff(ByRef frm As FormSortation, ByRef currentlyShowing As Short)
        Dim sortOptions As USSortOptions = typeAutomate.JobFlow(JobNumber).USSortOptions
        With sortOptions
            ' A currentlyShowing outside 1, 2, 3, 4, 5 and 99 matches no Case, so the call then
            ' changes nothing.
            Select Case currentlyShowing
                Case Is = 1 'Permit Info
                    .MailingDate = frm.DTPicker.Value
                    ' The empty Then branches mean "nothing selected". The holder is replaced only
                    ' when its combo has a selection. Its mailer ID and permit are applied only in
                    ' that case, because they are set on the newly built Customer.
                    If frm.cmbPermitHolder.SelectedIndex = -1 Then
                    Else
                        .PermitHolder = New Customer(frm.cmbPermitHolder.SelectedItem.ToString)

                        If frm.cmbPermitHolderMailerID.SelectedIndex = -1 Then
                        Else
                            .PermitHolder.USMailerID = New Customer.USMailerIDInfo(frm.cmbPermitHolderMailerID.SelectedItem.ToString)
                        End If

                        If frm.cmbPermit.SelectedIndex = -1 Then
                        Else
                            .PermitHolder.SelectPermit(frm.cmbPermit.SelectedItem.ToString)
                        End If

                    End If

                    ' The agent comes from its own combos only when both the agent and its mailer
                    ' ID are selected. Otherwise it falls back to the permit holder, with the
                    ' holder's mailer ID if one is chosen. If no holder is selected either,
                    ' MailingAgent is left as it was.
                    If frm.cmbMailingAgent.SelectedIndex <> -1 AndAlso frm.cmbMailingAgentMailerID.SelectedIndex <> -1 Then
                        .MailingAgent = New Customer(frm.cmbMailingAgent.SelectedItem.ToString)
                        If frm.cmbMailingAgentMailerID.SelectedIndex = -1 Then
                        Else
                            .MailingAgent.USMailerID = New Customer.USMailerIDInfo(frm.cmbMailingAgentMailerID.SelectedItem.ToString)
                        End If
                    Else
                        If frm.cmbPermitHolder.SelectedIndex <> -1 Then
                            .MailingAgent = New Customer(frm.cmbPermitHolder.SelectedItem.ToString)
                            If frm.cmbPermitHolderMailerID.SelectedIndex = -1 Then
                            Else
                                .MailingAgent.USMailerID = New Customer.USMailerIDInfo(frm.cmbPermitHolderMailerID.SelectedItem.ToString)
                            End If

                        End If
                    End If

                    ' Prepared-for falls back in a chain: its own combos if both name and mailer
                    ' ID are chosen, else the mailing agent combos under the same rule, else the
                    ' permit holder. For example, with only a holder and its mailer ID selected,
                    ' all three parties are built from the holder's combo text and mailer ID.
                    If frm.cmbPreparedFor.SelectedIndex <> -1 AndAlso frm.cmbPreparedForMailerID.SelectedIndex <> -1 Then
                        .PreparedFor = New Customer(frm.cmbPreparedFor.SelectedItem.ToString)
                        If frm.cmbPreparedForMailerID.SelectedIndex = -1 Then
                        Else
                            .PreparedFor.USMailerID = New Customer.USMailerIDInfo(frm.cmbPreparedForMailerID.SelectedItem.ToString)
                        End If
                    Else
                        If frm.cmbMailingAgent.SelectedIndex <> -1 AndAlso frm.cmbMailingAgentMailerID.SelectedIndex <> -1 Then
                            .PreparedFor = New Customer(frm.cmbMailingAgent.SelectedItem.ToString)
                            If frm.cmbMailingAgentMailerID.SelectedIndex = -1 Then
                            Else
                                .PreparedFor.USMailerID = New Customer.USMailerIDInfo(frm.cmbMailingAgentMailerID.SelectedItem.ToString)
                            End If
                        ElseIf frm.cmbPermitHolder.SelectedIndex <> -1 Then
                            .PreparedFor = New Customer(frm.cmbPermitHolder.SelectedItem.ToString)
                            If frm.cmbPermitHolderMailerID.SelectedIndex = -1 Then
                            Else
                                .PreparedFor.USMailerID = New Customer.USMailerIDInfo(frm.cmbPermitHolderMailerID.SelectedItem.ToString)
                            End If
                        End If
                    End If

                    ' IMB use is always switched on here; the combo index only picks the party.
                    ' Any other index, such as -1 with nothing selected, leaves UseWhichIMB
                    ' unchanged.
                    .UseIMB = True
                    Select Case frm.cmbIMBMailerID.SelectedIndex
                        Case 0
                            .UseWhichIMB = "PERMIT_HOLDER"
                        Case 1
                            .UseWhichIMB = "MAILING_AGENT"
                        Case 2
                            .UseWhichIMB = "PERPARED_FOR"
                    End Select


                    ' Both electronic-file flags simply follow the checkbox on this page; page 2
                    ' later splits them so that only one of the two is set, depending on piece
                    ' type.
                    .DoMailDat = frm.chkElectronicFiles.Checked
                    .DoShippingServicesFile = frm.chkElectronicFiles.Checked
                Case Is = 2
                    ' Each mail class display item maps to a numeric MailClass code: FCM 100, MKT
                    ' 101, PER 102, BPM 103, GRA 111. Later tests on pages 2, 4 and 99 use these
                    ' numbers. UncodedAsSinglePiece is reassigned from its checkbox further down
                    ' this page, after these assignments.
                    If SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_FCM Then
                        .MailClass = 100
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_MKT Then
                        .MailClass = 101
                        .UncodedAsSinglePiece = False
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_PER Then
                        .MailClass = 102
                        .UncodedAsSinglePiece = False
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_BPM Then
                        .MailClass = 103
                        .UncodedAsSinglePiece = False
                    ElseIf SelectedComboItem(frm.cmbMailClass) = DISPLAY_MAILCLASS_GRA Then
                        .MailClass = 111
                        .UncodedAsSinglePiece = False
                    End If
                    ' Several display items collapse into PieceType "PARCEL", and only the four
                    ' shaped-parcel items also set ParcelType. The others leave ParcelType as it
                    ' was, and an unmatched selection leaves PieceType unchanged.
                    If SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_LTR Then
                        .PieceType = "LETTER"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_CRD Then
                        .PieceType = "CARD"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_FLT Then
                        .PieceType = "FLAT"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_MPC Then
                        .PieceType = "PARCEL"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_IRG Then
                        .PieceType = "IRREGULARPARCEL"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL Then
                        .PieceType = "PARCEL"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_RECT Then
                        .PieceType = "PARCEL"
                        .ParcelType = "RECTANGULAR"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_NRECT Then
                        .PieceType = "PARCEL"
                        .ParcelType = "NONRECTANGULAR"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_SOFT Then
                        .PieceType = "PARCEL"
                        .ParcelType = "SOFTPACK"
                    ElseIf SelectedComboItem(frm.cmbPieceType) = DISPLAY_PIECETYPE_PCL_TUBE Then
                        .PieceType = "PARCEL"
                        .ParcelType = "TUBEROLL"
                    End If
                    ' ForceSortType is cleared on every pass through this page. It becomes "TRAY"
                    ' only for the DISPLAY_CONTAINERTYPE_FLT item (code "T") with a class other
                    ' than FCM.
                    .ForceSortType = ""
                    If SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_MM Then
                        .USContainerTypeCode = "12"
                    ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_EMM Then
                        .USContainerTypeCode = "E"
                    ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_EMM1 Then
                        .USContainerTypeCode = "E1"
                    ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_FLT Then
                        .USContainerTypeCode = "T"
                        If SelectedComboItem(frm.cmbMailClass) <> DISPLAY_MAILCLASS_FCM Then .ForceSortType = "TRAY"
                    ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_SCK Then
                        .USContainerTypeCode = "S"
                    ElseIf SelectedComboItem(frm.cmbContainerType) = DISPLAY_CONTAINERTYPE_NONE Then
                        .USContainerTypeCode = "N"
                    End If
                    ' Two palletization items set Pallets and the other two set BundlesOnPallets,
                    ' each clearing the other flag; any other selection leaves both flags as they
                    ' were.
                    If SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_TOP OrElse SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_SOP Then
                        .Pallets = True
                        .BundlesOnPallets = False
                    ElseIf SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_BOP OrElse SelectedComboItem(frm.cmbPalletization) = DISPLAY_PALLETIZATION_POP Then
                        .Pallets = False
                        .BundlesOnPallets = True
                    End If
                    .Machinable = frm.optMachinable.Checked


                    ' These come straight from the handling helpers, as does Machinable from its
                    ' option button, but the cotray block below may override Automation,
                    ' Presorted, Machinable and CoTraying. UsInCounty needs the box both checked
                    ' and enabled, so a checked but disabled box counts as False.
                    .Automation = IsHandlingAuto(frm.cmbMailHandling)
                    .Presorted = IsHandlingNonAuto(frm.cmbMailHandling)
                    .CoTraying = IsHandlingCotray(frm.cmbMailHandling)
                    .UsInCounty = (frm.chkInCounty.Checked And frm.chkInCounty.Enabled)

                    ' All derived sort flags are reset before being recomputed, so a flag set by
                    ' an earlier visit to this page cannot survive a changed selection.
                    .SimpleAutomation = False
                    .SimpleNonAutomation = False
                    .SimpleCarrierRoute = False
                    .SimpleCarrierRouteNonMachinable = False
                    .SimpleCarrierRouteMachinable = False
                    .SimpleCarrierRouteAutomation = False
                    .SimpleCotrayed = False
                    .SimpleMachinable = False
                    .SimpleNonMachinable = False
                    .SimplePresort = False
                    .Merged = False
                    .FlatDoesntQualifyMachinable = False

                    .ContentMarketing = frm.chkContentMarketing.Checked

                    ' A cotray-family handling other than plain cotray or cosack is stored as
                    ' automation and machinable, with CoTraying off. Class 102 then gets presort
                    ' plus automation; other classes get automation, non-automation and
                    ' machinable. Plain cotray and cosack only mark SimpleCotrayed.
                    If IsHandlingCotray(frm.cmbMailHandling) Then
                        If SelectedComboItem(frm.cmbMailHandling) <> DISPLAY_HANDLING_COTRAY AndAlso SelectedComboItem(frm.cmbMailHandling) <> DISPLAY_HANDLING_COSACK Then
                            .Automation = True
                            .Presorted = False
                            .Machinable = True
                            .CoTraying = False
                            If .MailClass = 102 Then
                                .SimplePresort = True
                                .SimpleAutomation = True
                            Else
                                .SimpleAutomation = True
                                .SimpleNonAutomation = True
                                .SimpleMachinable = True
                            End If
                        Else
                            .SimpleCotrayed = True
                        End If
                    Else
                        .SimpleAutomation = IsHandlingAuto(frm.cmbMailHandling)
                        .SimplePresort = IsHandlingNonAuto(frm.cmbMailHandling)
                        .SimpleCotrayed = False
                    End If


                    ' Any carrier-route choice other than none sets SimpleCarrierRoute, and the
                    ' subtype depends on class. Class 102 is always non-machinable and 103 always
                    ' machinable. Class 101 picks machinable for a flat with auto handling or the
                    ' machinable option; otherwise automation, machinable or non-machinable in
                    ' that order. Classes 100 and 111 get no subtype here.
                    If SelectedComboItem(frm.cmbCarrierRoute) <> DISPLAY_CARRIERROUTE_NONE Then
                        .SimpleCarrierRoute = True
                        If .MailClass = 102 Then
                            .SimpleCarrierRouteNonMachinable = True
                        ElseIf .MailClass = 101 Then
                            If .PieceType = "FLAT" And (IsHandlingAuto(frm.cmbMailHandling) OrElse frm.optMachinable.Checked) Then
                                .SimpleCarrierRouteMachinable = True
                            ElseIf IsHandlingAuto(frm.cmbMailHandling) Then
                                .SimpleCarrierRouteAutomation = True
                            ElseIf frm.optMachinable.Checked Then
                                .SimpleCarrierRouteMachinable = True
                            Else
                                .SimpleCarrierRouteNonMachinable = True
                            End If
                        ElseIf .MailClass = 103 Then
                            .SimpleCarrierRouteMachinable = True
                        End If
                    End If

                    ' Merged handling also counts as cotrayed. For class 101 or 102 mail not
                    ' marked non-machinable, CityState becomes a default only when none of the
                    ' five reallocation flags from page 99 is set, so a choice saved there is
                    ' kept.
                    If IsHandlingMerged(frm.cmbMailHandling) Then
                        .SimpleCotrayed = True
                        .Merged = True
                        If (.MailClass = 101 OrElse .MailClass = 102) AndAlso Not frm.optNon_Machinable.Checked Then
                            If .CityState = False And .FivePercent = False And .PalletReallocationToSCF = False And .PalletReallocationToADC = False And .PalletReallocationToASFBMC = False Then
                                .CityState = True
                            End If
                        End If
                    End If

                    ' Consider Carrier Route as any other type of carrier route.
                    .SimpleCarrierRoute = .SimpleCarrierRouteAutomation Or .SimpleCarrierRouteMachinable Or .SimpleCarrierRouteNonMachinable
                    ' The recalculation above drops SimpleCarrierRoute back to False when no
                    ' subtype was chosen. For example, class 100 with a walk-sequence route first
                    ' sets SimpleCarrierRoute True, gets no subtype and ends False, so
                    ' CarrierRouteSequence stays empty.
                    .CarrierRouteSequence = ""

                    ' Only the WALK and ELOT display items yield a sequence; any other
                    ' carrier-route choice keeps the empty string set just above.
                    If .SimpleCarrierRoute = True Then
                        If SelectedComboItem(frm.cmbCarrierRoute) = DISPLAY_CARRIERROUTE_WALK Then
                            .CarrierRouteSequence = "WALK"
                        ElseIf SelectedComboItem(frm.cmbCarrierRoute) = DISPLAY_CARRIERROUTE_ELOT Then
                            .CarrierRouteSequence = "ELOT"
                        End If
                    End If

                    ' Flats never keep the simple machinable flags; FlatDoesntQualifyMachinable
                    ' records the non-machinable option instead. A non-machinable flat loses
                    ' Merged even if merged handling set it above. Class 102 letters also lose
                    ' both machinable flags.
                    If .PieceType = "FLAT" Then
                        .FlatDoesntQualifyMachinable = frm.optNon_Machinable.Checked
                        .SimpleMachinable = False
                        .SimpleNonMachinable = False
                        If .FlatDoesntQualifyMachinable = True Then .Merged = False
                    ElseIf .PieceType = "LETTER" And .MailClass = 102 Then
                        .SimpleMachinable = False
                        .SimpleNonMachinable = False
                    ' For pieces other than irregular parcels, the machinable options are copied,
                    ' except for class 100 parcels, which keep the flags from the cotray block.
                    ' Letters and parcels under non-automation handling become non-automation
                    ' instead of presort, and automation letters drop SimpleMachinable. Irregular
                    ' parcels get flags only for class 101: non-machinable and not presort.
                    ElseIf .PieceType <> "IRREGULARPARCEL" Then
                        If .MailClass <> 100 Or .PieceType <> "PARCEL" Then
                            .SimpleMachinable = frm.optMachinable.Checked
                            .SimpleNonMachinable = frm.optNon_Machinable.Checked
                            If (.PieceType = "LETTER" Or .PieceType = "PARCEL") AndAlso IsHandlingNonAuto(frm.cmbMailHandling) Then
                                .SimpleNonAutomation = True
                                .SimplePresort = False
                            ElseIf .PieceType = "LETTER" AndAlso IsHandlingAuto(frm.cmbMailHandling) Then
                                .SimpleMachinable = False
                            End If
                        End If
                    ElseIf .PieceType = "IRREGULARPARCEL" And .MailClass = 101 Then ' allow non machinable on irregular parcel (non machinable or “rollcage”)
                        .SimpleNonMachinable = True
                        .SimplePresort = False
                    End If

                    ' This replaces the False values set for non-FCM classes at the top of this
                    ' page; the option only counts when its checkbox is both checked and enabled.
                    .UncodedAsSinglePiece = frm.chkUncodedAsSinglePiece.Checked And frm.chkUncodedAsSinglePiece.Enabled
                    ' With electronic files on, parcels and irregular parcels get the shipping
                    ' services file and other pieces get MailDat, never both. With files off, the
                    ' mdo segment fields, extra services, default service type codes and customer
                    ' reference are set here. This branch reads PermitHolder.USMailerID and
                    ' PreparedFor, and throws a NullReferenceException if either party is Nothing.
                    If frm.chkElectronicFiles.Checked Then
                        If .PieceType = "PARCEL" Or .PieceType = "IRREGULARPARCEL" Then
                            .DoMailDat = False
                            .DoShippingServicesFile = True
                        Else
                            .DoMailDat = True
                            .DoShippingServicesFile = False
                        End If
                    Else
                        .DoMailDat = False
                        .DoShippingServicesFile = False
                        typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod = MoveUpdateTypes.None
                        typeAutomate.JobFlow(JobNumber).mdo.SEG_FullService = ""
                        .EsInsurance = 0
                        .EsSignatureConfirmation = False
                        ' Tracking and the third argument of STC.GetDefaultSTC share the same
                        ' test, true for classes 103, 100 and 111 and false for any other class.
                        ' The two calls differ only in their second argument, giving
                        ' ServiceTypeCodeF and ServiceTypeCodeB.
                        .EsUSPSTracking = (.MailClass = 103) Or (.MailClass = 100) Or (.MailClass = 111)
                        .ServiceTypeCodeF = STC.GetDefaultSTC(typeAutomate.JobFlow(JobNumber).USSortOptions, True, ((.MailClass = 103) Or (.MailClass = 100) Or (.MailClass = 111)), False, False, "0")
                        .ServiceTypeCodeB = STC.GetDefaultSTC(typeAutomate.JobFlow(JobNumber).USSortOptions, False, ((.MailClass = 103) Or (.MailClass = 100) Or (.MailClass = 111)), False, False, "0")

                        .CustomerReferenceNumber = .PermitHolder.USMailerID.CRID

                        ' The job name fills all three mdo description fields, and the mail owner
                        ' is the prepared-for party's name.
                        typeAutomate.JobFlow(JobNumber).mdo.TransactionID = "1"
                        typeAutomate.JobFlow(JobNumber).mdo.Mail_Owner_Identifier = .PreparedFor.CustomerName
                        typeAutomate.JobFlow(JobNumber).mdo.HDR_SegmentingCriteria = typeAutomate.JobFlow(JobNumber).JOBNAME
                        typeAutomate.JobFlow(JobNumber).mdo.SEG_Description = typeAutomate.JobFlow(JobNumber).JOBNAME
                        typeAutomate.JobFlow(JobNumber).mdo.Dat_Submision_Description = typeAutomate.JobFlow(JobNumber).JOBNAME
                    End If

                ' The piece dimensions and origin fields take the raw text box contents, without
                ' the GetAnyNumber parsing used on other pages. Page 4's container limit formulas
                ' later read these stored values.
                Case Is = 3
                    .PieceWeight = frm.txtPieceWeight.Text
                    .PieceLength = frm.txtPieceLength.Text
                    .PieceHeight = frm.txtPieceHeight.Text
                    .PieceThickness = frm.txtPieceThickness.Text

                    .OrigZip = frm.txtOrigZip.Text
                    .OrigCity = frm.txtOriginCity.Text
                    .OrigState = frm.txtOrigState.Text
                    .OrigLocale = frm.txtOrigLocale.Text

                    ' Drop points are rebuilt from scratch on each call. Each entry is split on
                    ' spaces: the first token is a tag such as "(ADC)", and the second is appended
                    ' to the matching comma-separated list. "(ASF)" and "(NDC)" both go into
                    ' USDNDC. For example, "(SCF) 123" then "(SCF) 456" gives USDSCF = "123,456".
                    ' Unrecognized tags are skipped, but a recognized tag with no second token
                    ' throws IndexOutOfRangeException.
                    .USDADC = ""
                    .USDNDC = ""
                    .USDSCF = ""
                    .USDDU = ""
                    For Each point As String In frm.DropPointList
                        Dim abv As String = point.Split(" "c)(0).Trim
                        If abv = "(ADC)" Then
                            .USDADC &= If(.USDADC <> "", ",", "") & point.Split(" "c)(1).Trim
                        ElseIf abv = "(NDC)" Then
                            .USDNDC &= If(.USDNDC <> "", ",", "") & point.Split(" "c)(1).Trim
                        ElseIf abv = "(ASF)" Then
                            .USDNDC &= If(.USDNDC <> "", ",", "") & point.Split(" "c)(1).Trim
                        ElseIf abv = "(SCF)" Then
                            .USDSCF &= If(.USDSCF <> "", ",", "") & point.Split(" "c)(1).Trim
                        ElseIf abv = "(DDU)" Then
                            .USDDU &= If(.USDDU <> "", ",", "") & point.Split(" "c)(1).Trim
                        End If
                    Next
                    ' The description joins type and dimensions, with two spaces before the
                    ' weight. For example, FLAT with 11, 6, 0.25 and 3 gives "FLAT 11x6x0.25
                    ' 3oz", and the same text is copied into MPU_Descriptor.
                    typeAutomate.JobFlow(JobNumber).mdo.CPT_Description =
                        .PieceType & " " &
                        .PieceLength & "x" &
                        .PieceHeight & "x" &
                        .PieceThickness & "  " &
                        .PieceWeight & "oz"

                    typeAutomate.JobFlow(JobNumber).mdo.MPU_Descriptor = typeAutomate.JobFlow(JobNumber).mdo.CPT_Description

                    ' SetCubicType runs last on this page, after the piece type and all dimensions
                    ' have been stored on the options.
                    .SetCubicType()

                Case Is = 4
                    ' Postage Options
                    Dim sa As String = SelectedComboItem(frm.cmbPostageType)
                    ' The postage type sets both the stored name and the one-letter MPA payment
                    ' method. The shared extra box means something different per type: a stamp
                    ' price with "$" stripped before parsing ("$0.25" gives 0.25), a meter serial
                    ' number for both meter types, or a chargeback code. An unmatched choice
                    ' leaves both values unchanged.
                    Select Case sa
                        Case DISPLAY_POSTAGETYPE_PERMITIMPRINT
                            .PostageType = "PERMIT IMPRINT"
                            typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = "P"
                        Case DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP
                            .PostageType = "PRECANCELED STAMPS"
                            .StampPrice = GetAnyNumber(frm.txtPostageTypeExtra.Text.Replace("$", String.Empty))
                            typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = "S"
                        Case DISPLAY_POSTAGETYPE_METERED
                            .PostageType = "METERED"
                            typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = "C"
                            .MeterSerialNumber = frm.txtPostageTypeExtra.Text
                        Case DISPLAY_POSTAGETYPE_SMARTMETER
                            .PostageType = "SMART METER"
                            typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = "C"
                            .MeterSerialNumber = frm.txtPostageTypeExtra.Text
                        Case DISPLAY_POSTAGETYPE_FEDERALAGENCY
                            .PostageType = "FEDERAL AGENCY"
                            typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = "G"
                            .ChargebackCode = frm.txtPostageTypeExtra.Text
                        Case DISPLAY_POSTAGETYPE_PCPOSTAGE
                            .PostageType = "PC POSTAGE"
                            typeAutomate.JobFlow(JobNumber).mdo.MPA_PaymentMethod = "A"
                    End Select


                    ' Each payment choice maps to one letter code on the mdo; only EPS also reads
                    ' the extra box, storing it as the CAPS account number.
                    Dim pmtstr As String = SelectedComboItem(frm.cmbPaymentMethod)
                    Select Case pmtstr
                        Case DISPLAY_PAYMENT_COMMERCIALPLUPRICING
                            typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod = "C"
                        Case DISPLAY_PAYMENT_PLANTVERIFIEDDROPSHIPMENT
                            typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod = "V"
                        Case DISPLAY_PAYMENT_EPS
                            typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod = "T"
                            .CAPSAccountNumber = frm.txtPaymentMethodExtra.Text
                        Case DISPLAY_PAYMENT_DEBIT
                            typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod = "D"
                        Case DISPLAY_PAYMENT_OTHER
                            typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod = "O"
                        Case DISPLAY_PAYMENT_BILLING
                            typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod = "B"
                    End Select


                    ' Mailed By
                    If frm.optProfit.Checked = False Then .Profit_nonProfit = Le("NON_PROFIT") Else .Profit_nonProfit = Le("PROFIT")
                    ' The literal "Nonprofit Number" text is treated like an empty box, so that
                    ' text is never stored as a number.
                    If frm.txtNonProfitNumber.Text = "Nonprofit Number" Then
                        .NonProfitNumber = String.Empty
                    Else
                        .NonProfitNumber = frm.txtNonProfitNumber.Text
                    End If

                    ' Empty tray-max boxes are rewritten as "0" on the form itself, so the parsing
                    ' below and any later read of these boxes see a digit.
                    If frm.txt1FootTrayMax.Text = "" Then frm.txt1FootTrayMax.Text = "0"
                    If frm.txt2FootTrayMax.Text = "" Then frm.txt2FootTrayMax.Text = "0"


                    ' Overflow is allowed only when the checkbox is also visible, so a hidden
                    ' checked box has no effect.
                    .AllowOverFlow = (frm.chkOptionalOverflow.Checked And frm.chkOptionalOverflow.Visible)

                    ' Groups(1) and Groups(2) get a maximum per container code and a minimum from
                    ' GetContainerMaxMin. When the minimum reaches or passes the maximum, it is
                    ' cut to 85% of the maximum: a maximum of 500 with a computed minimum of 520
                    ' gives 425. Codes with no Case here, such as "N", leave both groups
                    ' unchanged.
                    Select Case .USContainerTypeCode
                        ' For codes "12" and "E1", the two groups read the 2-foot and 1-foot boxes
                        ' separately. Only the Groups(1) minimum passes True as the last argument
                        ' of GetContainerMaxMin.
                        Case "12"
                            .Groups(2).Max = GetAnyInteger(frm.txt2FootTrayMax.Text)
                            .Groups(1).Max = GetAnyInteger(frm.txt1FootTrayMax.Text)

                            .Groups(2).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            .Groups(1).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, True)
                            If .Groups(2).Min >= .Groups(2).Max Then .Groups(2).Min = .Groups(2).Max * 0.85
                            If .Groups(1).Min >= .Groups(1).Max Then .Groups(1).Min = .Groups(1).Max * 0.85
                        Case "E1"
                            .EmmTray1 = False
                            .EmmTray2 = True
                            .Groups(2).Max = GetAnyInteger(frm.txt2FootTrayMax.Text)
                            .Groups(1).Max = GetAnyInteger(frm.txt1FootTrayMax.Text)

                            .Groups(2).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            .Groups(1).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, True)
                            If .Groups(2).Min >= .Groups(2).Max Then .Groups(2).Min = .Groups(2).Max * 0.85
                            If .Groups(1).Min >= .Groups(1).Max Then .Groups(1).Min = .Groups(1).Max * 0.85
                        ' Code "E" sets both EmmTray flags, while "E1" above sets only the second.
                        ' Both groups take their maximum from the 2-foot box.
                        Case "E"
                            .EmmTray1 = True
                            .EmmTray2 = True
                            .Groups(2).Max = GetAnyInteger(frm.txt2FootTrayMax.Text)
                            .Groups(1).Max = GetAnyInteger(frm.txt2FootTrayMax.Text)

                            .Groups(2).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            .Groups(1).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            If .Groups(2).Min >= .Groups(2).Max Then .Groups(2).Min = .Groups(2).Max * 0.85
                            If .Groups(1).Min >= .Groups(1).Max Then .Groups(1).Min = .Groups(1).Max * 0.85
                        ' Code "T" also reads both maximums from the 2-foot box but rounds its 85%
                        ' fallback down, so a maximum of 301 gives 255.85, stored as 255.
                        Case "T"
                            .Groups(2).Max = GetAnyInteger(frm.txt2FootTrayMax.Text)
                            .Groups(1).Max = GetAnyInteger(frm.txt2FootTrayMax.Text)

                            .Groups(2).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            .Groups(1).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            If .Groups(2).Min >= .Groups(2).Max Then .Groups(2).Min = Floor(.Groups(2).Max * 0.85)
                            If .Groups(1).Min >= .Groups(1).Max Then .Groups(1).Min = Floor(.Groups(1).Max * 0.85)
                        ' Sack limits multiply the bag weight box by 16 and divide by the weight
                        ' of one piece plus its ride-along, rounding down, so a positive combined
                        ' weight is assumed. For a bag value of 35 and 3 oz pieces, 560 / 3 =
                        ' 186.67 gives 186. The fallback minimum is then 158 for Groups(2),
                        ' rounded down, and 159 for Groups(1), rounded up.
                        Case "S", "R"
                            .Groups(1).Max = _
                                Floor(GetAnyNumber(frm.txtMaxBagWeight.Text) * 16 / (.PieceWeight + .PubRAWeight))
                            .Groups(2).Max = _
                                Floor(GetAnyNumber(frm.txtMaxBagWeight.Text) * 16 / (.PieceWeight + .PubRAWeight))


                            .Groups(2).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            .Groups(1).Min = jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False)
                            If .Groups(2).Min >= .Groups(2).Max Then .Groups(2).Min = Floor(.Groups(2).Max * 0.85)
                            If .Groups(1).Min >= .Groups(1).Max Then .Groups(1).Min = Ceiling(.Groups(1).Max * 0.85)
                        ' Code "P" divides 1120 by the combined piece and ride-along weight and
                        ' rounds down, for example 1120 / 4 = 280. Its computed minimum is rounded
                        ' up, and so is the 85% fallback: 280 gives 238.
                        Case "P"
                            .Groups(2).Max = _
                                Floor(1120 / (.PieceWeight + .PubRAWeight))
                            .Groups(1).Max = _
                                Floor(1120 / (.PieceWeight + .PubRAWeight))
                            .Groups(2).Min = Ceiling(jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False))
                            .Groups(1).Min = Ceiling(jobWizUS.GetContainerMaxMin("MIN", .PieceWeight, .PubRAWeight, .PieceThickness, .PieceLength, .PieceHeight, .HasAnyAutomation, .Presorted, .SimpleCotrayed, .HasAnyCarrierRoute, .MailClass, .USContainerTypeCode, .PieceType, False))
                            If .Groups(2).Min >= .Groups(2).Max Then .Groups(2).Min = Ceiling(.Groups(2).Max * 0.85)
                            If .Groups(1).Min >= .Groups(1).Max Then .Groups(1).Min = Ceiling(.Groups(1).Max * 0.85)
                    End Select
                    ' Groups(3) ends with only one of Max or LinearFeet filled, the other left at
                    ' 0. For codes S, R, P and N the box value is stored as Max. Otherwise
                    ' ContainersToLinearfeet converts it for the container code into LinearFeet.
                    .Groups(3).Max = 0
                    .Groups(3).LinearFeet = 0
                    If .USContainerTypeCode = "S" Or .USContainerTypeCode = "R" Or .USContainerTypeCode = "P" Or .USContainerTypeCode = "N" Then
                        .Groups(3).Max = GetAnyInteger(frm.txtPalletWeightLinearFeet.Text)
                    Else
                        .Groups(3).LinearFeet = ContainersToLinearfeet(GetAnyInteger(frm.txtPalletWeightLinearFeet.Text), .USContainerTypeCode)
                    End If
                    ' Groups(0).Min is taken from mini after the GetBundleFills call, while
                    ' Groups(0).Max comes from the txtBunMax box.
                    Dim mini As Integer
                    Dim maxi As Integer
                    jobWizUS.GetBundleFills(mini, maxi)
                    .Groups(0).Max = GetAnyInteger(frm.txtBunMax.Text)


                    .Groups(0).Min = mini

                ' PubRideAlong becomes 0, 1 or 2 for none, ride-along or repositionable, and stays
                ' unchanged if no option is checked. Ride-along sizes are kept only for the
                ' ride-along option. Any other choice zeroes them, which changes the combined
                ' weight page 4 divides by.
                Case Is = 5
                    ' Publications

                    If frm.optPubNone.Checked Then
                        .PubRideAlong = 0
                    ElseIf frm.optRideAlong.Checked Then
                        .PubRideAlong = 1
                    ElseIf frm.optRepositionable.Checked Then
                        .PubRideAlong = 2
                    End If

                    If frm.optRideAlong.Checked Then
                        .PubRAHeight = GetAnyNumber(frm.txtPubHeight.Text)
                        .PubRALength = GetAnyNumber(frm.txtPubLength.Text)
                        .PubRAWeight = GetAnyNumber(frm.txtPubWeight.Text)
                        .PubRAThickness = GetAnyNumber(frm.txtPubThickness.Text)
                    Else
                        .PubRAHeight = 0
                        .PubRALength = 0
                        .PubRAWeight = 0
                        .PubRAThickness = 0
                    End If

                    ' Classroom, ScienceOfAgriculture and LimitedCirculation are stored as the
                    ' strings BooleanToYesNo returns, while News stays a Boolean.
                    .News = frm.chkNews.Checked
                    .Classroom = BooleanToYesNo(frm.chkClassroom.Checked)
                    .ScienceOfAgriculture = BooleanToYesNo(frm.chkScienceOfAgriculture.Checked)
                    .LimitedCirculation = BooleanToYesNo(frm.chkLimitedCirculation.Checked)
                    .PercentAdvertising = _
                            GetAnyNumber(frm.txtPercentAdvertising.Text)
                    ' An advertising share of 10 or less is zeroed when Classroom equals "Y" or
                    ' the mailer is not profit, as chosen on page 4. For example, 8 with a
                    ' nonprofit mailer becomes 0, while 12 is kept.
                    If .PercentAdvertising <= 10 And (.Classroom = "Y" Or .Profit_nonProfit <> Le("PROFIT")) Then .PercentAdvertising = 0

                    .SubscriberField = frm.cmbSubscriberField.Text
                    .SubscriberYes = frm.txtSubscriberYes.Text
                    .SubscriberNo = frm.txtSubscriberNo.Text
                    ' With no title selected, PubTitle becomes the empty string, which the lookup
                    ' below compares against.
                    .PubTitle = If(frm.cmbPubTitle.SelectedIndex <> -1, frm.cmbPubTitle.SelectedItem.ToString(), String.Empty)
                    .PubEditionCode = frm.txtEdCode.Text
                    .PubIssueDate = SetStandardDate(frm.dtpIssueDate.Value)

                    .FirmBundleMin = GetAnyShort(frm.txtFirmMin.Text)

                    ' Each publication from Customer.GetAllUSPSPublications is wrapped in a
                    ' USPeriodical and compared by title. On a match the owner name and number are
                    ' copied, so with several matches the last one wins. With no match, PubOwner
                    ' and PubNumber keep their earlier values.
                    For Each cmi As JSONCustomerMailingInfo In Customer.GetAllUSPSPublications
                        Dim apub As New USPeriodical(cmi)

                        If apub.PubTitle = .PubTitle Then
                            .PubOwner = apub.Owner.CustomerName
                            .PubNumber = apub.value
                        End If
                    Next

                ' A blank minimum box gives 0, a box that parses to 0 gives 1, and anything else
                ' is stored as parsed: "" gives 0, "0" gives 1 and "25" gives 25.
                Case Is = 99
                    'No Minimum
                    If String.IsNullOrWhiteSpace(frm.txtNoMinimumMinimum.Text) Then
                        .NoMinPalletMin = 0
                    ElseIf GetAnyInteger(frm.txtNoMinimumMinimum.Text) = 0 Then
                        .NoMinPalletMin = 1
                    Else
                        .NoMinPalletMin = GetAnyInteger(frm.txtNoMinimumMinimum.Text)
                    End If

                    ' Reallocation
                    .CityState = False
                    ' All reallocation flags are cleared first, so only the option chosen now
                    ' survives. The merged option takes CityState and FivePercent from their
                    ' checkboxes. The reallocation option picks SCF, with or without suppressing
                    ' the optional 3DG pallet, or the ASF/NDC choice. That choice means ADC
                    ' reallocation for class 102, ASF/BMC reallocation for class 101 and nothing
                    ' for other classes.
                    .FivePercent = False
                    .PalletReallocationToSCF = False
                    .PalletReallocationToADC = False
                    .PalletReallocationToASFBMC = False
                    .SuppressOptional3DGPallet = False
                    If frm.optAdvPalletsMerged.Checked Then
                        .CityState = frm.chkCityState.Checked
                        .FivePercent = frm.chk5Percent.Checked
                    ElseIf frm.optAdvPalletsReallocation.Checked Then
                        If frm.optSCFw3dg.Checked Then
                            .PalletReallocationToSCF = True
                            .SuppressOptional3DGPallet = False
                        ElseIf frm.optSCFwo3dg.Checked Then
                            .PalletReallocationToSCF = True
                            .SuppressOptional3DGPallet = True
                        ElseIf frm.optASFNDC.Checked And .MailClass = 102 Then
                            .PalletReallocationToADC = True
                        ElseIf frm.optASFNDC.Checked And .MailClass = 101 Then
                            .PalletReallocationToASFBMC = frm.optASFNDC.Checked
                        End If
                    End If

            End Select
        End With
    End Sub

End Module
