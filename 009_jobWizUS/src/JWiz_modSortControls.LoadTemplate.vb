' Fills a sort-options object and an e-file options object from a saved generic template, looked
' up by name for the sortation form. LoadTemplate walks every template field once, upper-cases the
' key and sends its string value through a Select Case to the matching property, converting yes/no
' text, numbers and codes with shared helpers. Numbered customs item keys are split into a base
' key and a one-digit index, so each item lands in its own package content entry. Customer names
' and their mailer ID and permit strings are only collected during the walk and are matched to
' each other afterwards, because template keys can arrive in any order. Once all fields are
' applied, the template name is recorded as the last one loaded.
Partial Module JWiz_modSortControls

    ''' <summary>
    ''' Both option objects are changed in place. Any property whose key is absent from the template
    ''' keeps its current value, and keys that match no Case are ignored without error.
    ''' </summary>
    Public Sub LoadTemplate(ByRef sortOptions As USSortOptions, ByRef mdo As EFileOptions, ByVal templateName As String)
        Dim template As Template = New Template()

        ' If no template with this name and type is found, the sub returns before touching either
        ' options object, so lastTemplateNameLoaded also keeps its previous value.
        If template.SetTemplateByTemplateName(templateName, "JWiz_frmSortation", Template.TemplateType.Generic) = False Then
            Exit Sub
        End If

        'stuff from json template
        Dim curTempValue As String
        Dim curTempKey As String

        ' Persists across loop iterations: it holds the digit suffix of the most recent indexed
        ' customs item key and starts at 0.
        Dim packageContentIndex As Int16 = 0
        Dim packageContentEntry As ParcelContent

        'local dims for using when loading "picker-populated" values, make it easy to link back to eFile, also deals with permits that are now stored as Customer.USpermitInfo objects
        Dim permitHolderCustomer As Customer = Nothing 'create a customer to hold the tag-along stuff and match later to the picker
        Dim permitHolderCustomerMailerId As Customer.USMailerIDInfo = Nothing
        Dim permitHolderCustomerPermitInfo As Customer.USPermitInfo = Nothing
        Dim mailingAgentCustomer As Customer = Nothing
        Dim mailingAgentMailerID As Customer.USMailerIDInfo = Nothing
        Dim preparedForCustomer As Customer = Nothing
        Dim preparedForMailerID As Customer.USMailerIDInfo = Nothing

        With sortOptions
            ' Every value arrives as a string, and each property assignment below does its own
            ' conversion.
            For Each kvp In template.jsonGenericTemplate.Fields
                curTempValue = kvp.Value
                ' Upper-casing makes the key matching below case-insensitive.
                curTempKey = kvp.Key.ToUpper

                ' Tests the key minus its last character against the four customs item prefixes.
                ' For example, "ssfItemValue2" becomes "SSFITEMVALUE2", and its prefix
                ' "SSFITEMVALUE" matches. The index then comes from "2", and the key is cut back
                ' to the prefix so the second Select handles it. Only a single trailing character
                ' is read as the index. A bare "SSFITEMVALUE" fails this test and then matches in
                ' the second Select, reusing whatever index was set last.
                Select Case Left(curTempKey, curTempKey.Length - 1)
                    Case "SSFITEMCUSTOMSCATEGORYARTICLE", "SSFITEMCUSTOMSDESCRIPTION", "SSFITEMVALUE", "SSFITEMOUNCES"
                        packageContentIndex = GetAnyShort(Right(curTempKey, 1))
                        curTempKey = Left(curTempKey, curTempKey.Length - 1)
                End Select


                Select Case curTempKey
                    ' Matched but nothing is assigned, so a mailing date in the template has no
                    ' effect here.
                    Case "MAILINGDATE"
                    Case "USPERMITHOLDER"
                        ' The customer is loaded by name now, but choosing its mailer ID and
                        ' permit waits until after the loop.
                        permitHolderCustomer = New Customer()
                        permitHolderCustomer.SetCustomerByCustomerName(curTempValue)
                    Case "USMAILINGAGENT"
                        mailingAgentCustomer = New Customer()
                        mailingAgentCustomer.SetCustomerByCustomerName(curTempValue)
                    Case "USPREPAREDFOR"
                        preparedForCustomer = New Customer()
                        preparedForCustomer.SetCustomerByCustomerName(curTempValue)


                    Case "USUSEIMB"
                        .UseIMB = YesNoToBoolean(curTempValue)
                    Case "USUSEWHICHIMB"
                        .UseWhichIMB = curTempValue

                    Case "USPERMITHOLDERMAILERID"
                        ' Built only so its ToString can be compared later against the mailer IDs
                        ' in the customer's own list. The customer's matching instance is used,
                        ' not this object.
                        permitHolderCustomerMailerId = New Customer.USMailerIDInfo(curTempValue)
                    Case "USMAILINGAGENTMAILERID"
                        mailingAgentMailerID = New Customer.USMailerIDInfo(curTempValue)
                    Case "USPREPAREDFORMAILERID"
                        preparedForMailerID = New Customer.USMailerIDInfo(curTempValue)
                    Case "USPERMITHOLDERPERMIT"
                        ' Same pattern for the permit: only its text form is used, to select the
                        ' customer's matching permit.
                        permitHolderCustomerPermitInfo = New Customer.USPermitInfo(curTempValue)

                    Case "USMAILCLASS"
                        ' The stored mail class name or code is converted to the class number used
                        ' by the sort options.
                        .MailClass = GetMailClassNumber(curTempValue)
                    Case "USPIECETYPE"
                        .PieceType = curTempValue

                    Case "USCONTAINERTYPECODE"
                        .USContainerTypeCode = curTempValue

                    ' All three pallet flags are cleared first so earlier settings do not survive.
                    ' "2" turns on bundles on pallets only, "1" turns on both pallet flags, and
                    ' any other code leaves all three False.
                    Case "USPALLETTYPECODE"
                        .BundlesOnPallets = False
                        .Pallets = False
                        .USMakePallets = False
                        If "2" = curTempValue Then
                            .BundlesOnPallets = True
                        ElseIf "1" = curTempValue Then
                            .Pallets = True
                            .USMakePallets = True
                        End If

                    ' The Simple* flags and the other Yes/No options below all go through
                    ' YesNoToBoolean.
                    Case "USSIMPLEMACHINABLE"
                        .SimpleMachinable = YesNoToBoolean(curTempValue)
                    Case "USSIMPLENONMACHINABLE"
                        .SimpleNonMachinable = YesNoToBoolean(curTempValue)
                    Case "USSIMPLEAUTOMATION"
                        .SimpleAutomation = YesNoToBoolean(curTempValue)
                    Case "USSIMPLENONAUTOMATION"
                        .SimpleNonAutomation = YesNoToBoolean(curTempValue)
                    Case "USSIMPLEPRESORT"
                        .SimplePresort = YesNoToBoolean(curTempValue)
                    Case "USSIMPLECARRIERROUTE"
                        .SimpleCarrierRoute = YesNoToBoolean(curTempValue)
                    Case "USSIMPLECOTRAYED"
                        .SimpleCotrayed = YesNoToBoolean(curTempValue)

                    Case "USFLATDOESNTQUALIFYMACHINABLE"
                        .FlatDoesntQualifyMachinable = YesNoToBoolean(curTempValue)

                    Case "USMERGED"
                        .Merged = YesNoToBoolean(curTempValue)

                    Case "USUNCODEDASSINGLEPIECE"
                        .UncodedAsSinglePiece = YesNoToBoolean(curTempValue)

                    Case "USINCOUNTY"
                        .UsInCounty = YesNoToBoolean(curTempValue)
                    Case "CONTENTMARKETING"
                        .ContentMarketing = YesNoToBoolean(curTempValue)

                    Case "USPIECEWEIGHT"
                        ' Piece dimensions and weight are parsed with GetAnyNumber rather than a
                        ' direct conversion.
                        .PieceWeight = GetAnyNumber(curTempValue)
                    Case "USPIECELENGTH"
                        .PieceLength = GetAnyNumber(curTempValue)
                    Case "USPIECEHEIGHT"
                        .PieceHeight = GetAnyNumber(curTempValue)
                    Case "USPIECETHICKNESS"
                        .PieceThickness = GetAnyNumber(curTempValue)

                    Case "USDFTENTRYZIP"
                        .OrigZip = curTempValue
                    Case "USENTRYCOUNTY"
                        .OrigCity = curTempValue
                    Case "USENTRYSTATE"
                        .OrigState = curTempValue
                    Case "USENTRYLOCALE"
                        .OrigLocale = curTempValue
                    Case "USENTRYDADC"
                        .USDADC = curTempValue
                    Case "USENTRYDNDC"
                        .USDNDC = curTempValue
                    Case "USENTRYDSCF"
                        .USDSCF = curTempValue
                    Case "USENTRYDDU"
                        .USDDU = curTempValue


                    Case "USPOSTAGETYPE"
                        .PostageType = curTempValue
                    Case "USSTAMPPRICE"
                        .StampPrice = GetAnyNumber(curTempValue)
                    Case "USMETERSERIALNUMBER"
                        .MeterSerialNumber = curTempValue

                    Case "USCHARGEBACKCODE"
                        .ChargebackCode = curTempValue
                    Case "MDPAYMENTMETHOD"
                        ' The payment method is kept on the e-file options, not the sort options.
                        mdo.PostagePaymentMethod = curTempValue
                    Case "USPROFITNONPROFIT"
                        ' A yes value selects "PROFIT" and a no value selects "NON_PROFIT". The
                        ' chosen text is passed through Le before it is stored.
                        .Profit_nonProfit = Le(If(YesNoToBoolean(curTempValue), "PROFIT", "NON_PROFIT"))
                    Case "USNONPROFITNUMBER"
                        .NonProfitNumber = curTempValue
                    Case "USCAPSACCOUNTNUMBER"
                        .CAPSAccountNumber = curTempValue

                    Case "USPUBTITLE"
                        .PubTitle = curTempValue
                    Case "USEDCODE"
                        .PubEditionCode = curTempValue
                    Case "USISSUEDATE"
                        .PubIssueDate = curTempValue
                    Case "USPERIODICALNEWS"
                        .News = YesNoToBoolean(curTempValue)
                    Case "USSCIENCEANDAGRICULTURE"
                        .ScienceOfAgriculture = curTempValue
                    Case "USLIMITEDCIRCULATION"
                        .LimitedCirculation = curTempValue
                    Case "USCLASSROOM"
                        .Classroom = curTempValue
                    Case "USADVERTISEMENT"
                        .PercentAdvertising = GetAnyNumber(curTempValue)
                    Case "USPUBRIDEALONG"
                        ' Unlike its neighbours, this value is converted with CType, so it must be
                        ' a numeric string that fits in Int16.
                        .PubRideAlong = CType(curTempValue, Int16)
                    Case "USRAPIECEHEIGHT"
                        .PubRAHeight = GetAnyNumber(curTempValue)
                    Case "USRAPIECELENGTH"
                        .PubRALength = GetAnyNumber(curTempValue)
                    Case "USRAPIECETHICKNESS"
                        .PubRAThickness = GetAnyNumber(curTempValue)
                    Case "USRAPIECEWEIGHT"
                        .PubRAWeight = GetAnyNumber(curTempValue)

                    ' The two firm bundle keys work together: one switches firm bundles on, the
                    ' other sets their minimum as a short.
                    Case "USPERDOFIRM"
                        .FirmBundleMake = YesNoToBoolean(curTempValue)
                    Case "USPERFIRMMIN"
                        .FirmBundleMin = GetAnyShort(curTempValue)

                    Case "USNOMINPALLETMIN"
                        .NoMinPalletMin = GetAnyInteger(curTempValue)

                    Case "USMERGEDCITYSTATE"
                        .CityState = YesNoToBoolean(curTempValue)
                    Case "USMERGEDFIVEPERCENT"
                        .FivePercent = YesNoToBoolean(curTempValue)
                    Case "USSUPPRESS3DG"
                        .SuppressOptional3DGPallet = YesNoToBoolean(curTempValue)
                    Case "USREALLOCATESCF"
                        .PalletReallocationToSCF = YesNoToBoolean(curTempValue)
                    Case "USREALLOCATEADC"
                        .PalletReallocationToADC = YesNoToBoolean(curTempValue)
                    Case "USREALLOCATEASFNDC"
                        .PalletReallocationToASFBMC = YesNoToBoolean(curTempValue)

                    Case "USTWOFOOTTRAYMAX"
                        ' Group slots used here: 0 is the bundle, 1 the one-foot tray, 2 the
                        ' two-foot tray and 3 the pallet. Maximums are floored, so "12.7" stores
                        ' 12. Pallet linear feet stays fractional.
                        .Groups(2).Max = Floor(GetAnyNumber(curTempValue))
                    Case "USONEFOOTTRAYMAX"
                        .Groups(1).Max = Floor(GetAnyNumber(curTempValue))
                    Case "USPALLETMAXWEIGHT"
                        .Groups(3).Max = Floor(GetAnyNumber(curTempValue))
                    Case "USPALLETMAXLINEARFEET"
                        .Groups(3).LinearFeet = GetAnyNumber(curTempValue)
                    Case "USMAXBUNDLESIZE"
                        .Groups(0).Max = Floor(GetAnyNumber(curTempValue))

                    Case "USALLOWOVERFLOW"
                        .AllowOverFlow = YesNoToBoolean(curTempValue)


                    Case "DOMAILDAT"
                        .DoMailDat = YesNoToBoolean(curTempValue)

                    Case "DOSHIPPINGSERVICES"
                        .DoShippingServicesFile = YesNoToBoolean(curTempValue)

                    Case "MDFULLSERVICEOPTION"
                        ' Full-service and move-update options are segment settings on the e-file
                        ' options.
                        mdo.SEG_FullService = curTempValue

                    Case "MDMOVEUPDATE"
                        mdo.SEG_MoveUpdateMethod = curTempValue

                    Case "MDSERVICETYPECODEF"
                        ' Although these keys carry the MD prefix, the service type codes are
                        ' stored on the sort options.
                        .ServiceTypeCodeF = curTempValue
                    Case "MDSERVICETYPECODEB"
                        .ServiceTypeCodeB = curTempValue

                    Case "ESINSURANCE"
                        .EsInsurance = GetAnyNumber(curTempValue)
                    Case "ESSIGNATURECONFIRMATION"
                        .EsSignatureConfirmation = YesNoToBoolean(curTempValue)
                    Case "ESUSPSTRACKING"
                        .EsUSPSTracking = YesNoToBoolean(curTempValue)

                    Case "MDSAVEPATH"
                        ' Both MDSAVEPATH and SSFSAVEPATH write mdo.Path, so whichever of the two
                        ' is read later wins.
                        mdo.Path = curTempValue

                    Case "MDTRANSACTIONID"
                        mdo.TransactionID = curTempValue

                    Case "MDBARCODEPRINTER"
                        mdo.PDR_MachineID = curTempValue 'this is the var name in eFile

                    Case "MDCSAAGREEMENTID"
                        mdo.CSAAgreementID = curTempValue

                    Case "MDTRANSPORTATIONCARRIERID"
                        mdo.CSM_TransportationCarrierID = curTempValue 'this is the var name in eFile

                    Case "MDTRUCKDISPATCHNUMBER"
                        mdo.Truck_DispatchNumber = curTempValue 'this is the var name in eFile

                        'USPS_UI_Simple:
                    Case "CUSTOMERREFERENCE"
                        ' Customer reference comes from the simple UI keys and goes on the sort
                        ' options.
                        .CustomerReferenceNumber = curTempValue

                    Case "SSFSAVEPATH"
                        mdo.Path = curTempValue 'this is the var name in eFile

                        '4th party:
                    Case "SSFFOURTHPARTYCUSTOMERNAME"
                        mdo.FourthPartyCustomerName = curTempValue
                    Case "SSFFOURTHPARTYMAILERID"
                        mdo.FourthPartyMailerID = curTempValue

                        'PFF:
                    Case "SSFINCLUDEPREPAREDFORMAILERINFORMATION"
                        ' The remaining SSF keys fill the e-file options' customs and package
                        ' details. Flags are converted from yes/no text, and the other values are
                        ' stored as given.
                        mdo.IncludePreparedForMailerInformation = YesNoToBoolean(curTempValue)
                    Case "SSFDOINTERNATIONALCUSTOMS"
                        mdo.DoInternationalCustoms = YesNoToBoolean(curTempValue)
                    Case "SSFTOTALPACKAGEVALUE"
                        mdo.TotalPackageValue = curTempValue
                    Case "SSFSENDERCUSTOMSREFERENCENUMBER"
                        mdo.SenderCustomsReferenceNumber = curTempValue
                    Case "SSFCERTIFICATENUMBER"
                        mdo.CertificateNumber = curTempValue
                    Case "SSFINVOICENUMBER"
                        mdo.InvoiceNumber = curTempValue
                    Case "SSFPFC"
                        mdo.PFC = curTempValue
                    Case "SSFDESCRIPTIONOFPACKAGE"
                        mdo.DescriptionOfPackage = curTempValue
                    Case "SSFCONTENTCOMMENTS"
                        mdo.ContentComments = curTempValue
                    Case "SSFPACKAGERESTRICTIONS"
                        mdo.PackageRestrictions = curTempValue
                    Case "SSFPACKAGERESTRICTIONCOMMENTS"
                        mdo.PackageRestrictionComments = curTempValue
                    Case "SSFIMPORTERSREFERENCETYPE"
                        mdo.ImportersReferenceType = curTempValue
                    Case "SSFIMPORTERSREFERENCE"
                        mdo.ImportersReference = curTempValue
                    Case "SSFIMPORTERSTELEPHONENUMBER"
                        mdo.ImportersTelephoneNumber = curTempValue
                    Case "SSFIMPORTERSFAXNUMBER"
                        mdo.ImportersFaxNumber = curTempValue
                    Case "SSFIMPORTERSEMAILADDRESS"
                        mdo.ImportersEmailAddress = curTempValue
                    Case "SSFITEMCUSTOMSCATEGORYARTICLE"
                        ' Reuses the existing entry at this index if the list already reaches it,
                        ' otherwise starts a new one. For example, with Count 1 and index 2, a new
                        ' entry is made. SetPackageContent then stores it at the index, so the
                        ' four item keys with the same digit build up one entry.
                        If mdo.PackageContent.Count > packageContentIndex Then
                            packageContentEntry = mdo.PackageContent(packageContentIndex)
                        Else
                            packageContentEntry = New ParcelContent
                        End If
                        packageContentEntry.CustomsCategoryArticle = curTempValue
                        mdo.SetPackageContent(packageContentEntry, packageContentIndex)
                    Case "SSFITEMCUSTOMSDESCRIPTION"
                        If mdo.PackageContent.Count > packageContentIndex Then
                            packageContentEntry = mdo.PackageContent(packageContentIndex)
                        Else
                            packageContentEntry = New ParcelContent
                        End If
                        packageContentEntry.CustomsDescription = curTempValue
                        mdo.SetPackageContent(packageContentEntry, packageContentIndex)
                    Case "SSFITEMVALUE"
                        If mdo.PackageContent.Count > packageContentIndex Then
                            packageContentEntry = mdo.PackageContent(packageContentIndex)
                        Else
                            packageContentEntry = New ParcelContent
                        End If
                        ' Item value and ounces are parsed as numbers. Category and description
                        ' are stored as text.
                        packageContentEntry.Value = GetAnyNumber(curTempValue)
                        mdo.SetPackageContent(packageContentEntry, packageContentIndex)
                    Case "SSFITEMOUNCES"
                        If mdo.PackageContent.Count > packageContentIndex Then
                            packageContentEntry = mdo.PackageContent(packageContentIndex)
                        Else
                            packageContentEntry = New ParcelContent
                        End If
                        packageContentEntry.Ounces = GetAnyNumber(curTempValue)
                        mdo.SetPackageContent(packageContentEntry, packageContentIndex)

                End Select
            Next
        End With

        ' The customer is assigned to the sort options even when no mailer ID or permit key was
        ' present or none matched. In those cases the customer's own selection is left as loaded.
        If permitHolderCustomer IsNot Nothing Then
            'was it an old school permit or mailer id (strings now)
            If permitHolderCustomerMailerId IsNot Nothing Then
                'select the item out of the customer list that matches the template version
                For Each mailerId As Customer.USMailerIDInfo In permitHolderCustomer.USMailerIDs
                    ' Matching is by text form. The first entry in the customer's list whose
                    ' ToString equals the template's string is selected, and the search stops
                    ' there.
                    If mailerId.ToString = permitHolderCustomerMailerId.ToString Then
                        permitHolderCustomer.USMailerID = mailerId
                        Exit For 'we have a winner!
                    End If
                Next
            End If
            ' Permits are resolved the same way as mailer IDs, against the customer's permit list.
            If permitHolderCustomerPermitInfo IsNot Nothing Then
                'select the item out of the customer list that matches the template version
                For Each permitInfo As Customer.USPermitInfo In permitHolderCustomer.USPermits
                    If permitInfo.ToString = permitHolderCustomerPermitInfo.ToString Then
                        permitHolderCustomer.USPermit = permitInfo
                        Exit For 'we have a winner!
                    End If
                Next
            End If
            ' The whole customer object, including any mailer ID or permit selected above, becomes
            ' the permit holder.
            sortOptions.PermitHolder = permitHolderCustomer
        End If


        'figure out mailer ids and such
        If mailingAgentCustomer IsNot Nothing Then
            ' The mailing agent uses the same text-match selection as the permit holder, but it
            ' has no permit step.
            If mailingAgentMailerID IsNot Nothing Then
                'select the item out of the customer list that matches the template version
                For Each mailerId As Customer.USMailerIDInfo In mailingAgentCustomer.USMailerIDs
                    If mailerId.ToString = mailingAgentMailerID.ToString Then
                        mailingAgentCustomer.USMailerID = mailerId
                        Exit For 'we have a winner!
                    End If
                Next
            End If
            ' Assigned whether or not a mailer ID was matched.
            sortOptions.MailingAgent = mailingAgentCustomer
        End If

        If preparedForCustomer IsNot Nothing Then
            ' The prepared-for customer uses the same mailer ID text matching. Its customer object
            ' is assigned below whether or not a match was found.
            If preparedForMailerID IsNot Nothing Then
                'select the item out of the customer list that matches the template version
                For Each mailerId As Customer.USMailerIDInfo In preparedForCustomer.USMailerIDs
                    If mailerId.ToString = preparedForMailerID.ToString Then
                        preparedForCustomer.USMailerID = mailerId
                        Exit For 'we have a winner!
                    End If
                Next
            End If
            sortOptions.PreparedFor = preparedForCustomer
        End If

        'set the global variable so we know we did load this TemplateName
        lastTemplateNameLoaded = templateName
    End Sub

End Module
