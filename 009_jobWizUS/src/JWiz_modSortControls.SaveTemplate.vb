' Builds a named template for the sortation form from the current job's US sort options and its
' mail.dat and shipping-services settings, then saves it and reports the result. Values come from
' typeAutomate.JobFlow(JobNumber).USSortOptions and that job's mdo object. Each one is stored
' under a fixed upper-case key through AddToFields on a JSONGenericTemplate. That template is
' wrapped in a Template, and UpdateTemplate(True) persists it. JobNumber must index an existing
' job before the call, because every value is read through it.
Partial Module JWiz_modSortControls

#Region "Templates"
    Public Sub SaveTemplate(ByRef parent As Form,
                            templateName As String)

        ' FormName is fixed to the sortation form, so the saved template is tied to that form
        ' whatever templateName is passed.
        Dim template As New JSONGenericTemplate With {
            .TemplateName = templateName,
            .FormName = "JWiz_frmSortation"
        }

        With typeAutomate.JobFlow(JobNumber).USSortOptions
            ' The mailing date is stored as eight digits in year, month, day order, with no
            ' separators.
            template.AddToFields("MAILINGDATE", .MailingDate.ToString("yyyyMMdd"))
            ' The three parties are saved by CustomerName only; their mailer IDs and the
            ' permit-holder permit are written as separate keys below.
            template.AddToFields("USPERMITHOLDER", .PermitHolder.CustomerName)
            template.AddToFields("USMAILINGAGENT", .MailingAgent.CustomerName)
            template.AddToFields("USPREPAREDFOR", .PreparedFor.CustomerName)

            template.AddToFields("USUSEIMB", BooleanToYesNo(.UseIMB))
            template.AddToFields("USUSEWHICHIMB", .UseWhichIMB)
            template.AddToFields("USPERMITHOLDERMAILERID", .PermitHolder.USMailerID.ToString)

            template.AddToFields("USMAILINGAGENTMAILERID", .MailingAgent.USMailerID.ToString)
            template.AddToFields("USPREPAREDFORMAILERID", .PreparedFor.USMailerID.ToString)

            template.AddToFields("USPERMITHOLDERPERMIT", .PermitHolder.USPermit.ToString)

            ' MailClass is converted to its integer value, so the field holds a number rather than
            ' the enum member name.
            template.AddToFields("USMAILCLASS", CInt(.MailClass))
            template.AddToFields("USPIECETYPE", .PieceType)

            template.AddToFields("USCONTAINERTYPECODE", .USContainerTypeCode)

            ' Pallet type code precedence: if Pallets or USMakePallets is set the code is "1",
            ' even when BundlesOnPallets is also true; BundlesOnPallets alone gives "2"; with none
            ' of the three set it is "0".
            If .Pallets = True Or .USMakePallets = True Then
                template.AddToFields("USPALLETTYPECODE", "1")
            ElseIf .BundlesOnPallets = True Then
                template.AddToFields("USPALLETTYPECODE", "2")
            Else
                template.AddToFields("USPALLETTYPECODE", "0")
            End If

            ' Boolean options go through BooleanToYesNo, so they are stored as yes/no text rather
            ' than True/False.
            template.AddToFields("USSIMPLEMACHINABLE", BooleanToYesNo(.SimpleMachinable))
            template.AddToFields("USSIMPLENONMACHINABLE", BooleanToYesNo(.SimpleNonMachinable))
            template.AddToFields("USSIMPLEAUTOMATION", BooleanToYesNo(.SimpleAutomation))
            template.AddToFields("USSIMPLENONAUTOMATION", BooleanToYesNo(.SimpleNonAutomation))
            template.AddToFields("USSIMPLEPRESORT", BooleanToYesNo(.SimplePresort))

            ' The plain, non-machinable and machinable carrier-route flags collapse into one key.
            ' Any one of them set writes "Y", so the saved template cannot tell which of the three
            ' was chosen.
            If .SimpleCarrierRoute Or .SimpleCarrierRouteNonMachinable Or .SimpleCarrierRouteMachinable Then
                template.AddToFields("USSIMPLECARRIERROUTE", "Y")
            Else
                template.AddToFields("USSIMPLECARRIERROUTE", "N")
            End If
            template.AddToFields("USSIMPLECOTRAYED", BooleanToYesNo(.SimpleCotrayed))
            template.AddToFields("USFLATDOESNTQUALIFYMACHINABLE", BooleanToYesNo(.FlatDoesntQualifyMachinable))

            template.AddToFields("USMERGED", BooleanToYesNo(.Merged))
            template.AddToFields("USUNCODEDASSINGLEPIECE", BooleanToYesNo(.UncodedAsSinglePiece))

            template.AddToFields("USINCOUNTY", BooleanToYesNo(.UsInCounty))
            template.AddToFields("CONTENTMARKETING", BooleanToYesNo(.ContentMarketing))

            ' Piece dimensions and weight are passed as they stand, with no unit conversion or
            ' formatting.
            template.AddToFields("USPIECEWEIGHT", .PieceWeight)
            template.AddToFields("USPIECELENGTH", .PieceLength)
            template.AddToFields("USPIECEHEIGHT", .PieceHeight)
            template.AddToFields("USPIECETHICKNESS", .PieceThickness)

            template.AddToFields("USDFTENTRYZIP", .OrigZip)
            template.AddToFields("USENTRYCOUNTY", .OrigCity)
            template.AddToFields("USENTRYSTATE", .OrigState)
            template.AddToFields("USENTRYLOCALE", .OrigLocale)
            template.AddToFields("USENTRYDADC", .USDADC)
            template.AddToFields("USENTRYDNDC", .USDNDC)
            template.AddToFields("USENTRYDSCF", .USDSCF)
            template.AddToFields("USENTRYDDU", .USDDU)

            ' Postage and payment details; the payment method comes from the job's mdo object, not
            ' from the sort options.
            template.AddToFields("USPOSTAGETYPE", .PostageType)
            template.AddToFields("USSTAMPPRICE", .StampPrice)
            template.AddToFields("USMETERSERIALNUMBER", .MeterSerialNumber)
            template.AddToFields("USCHARGEBACKCODE", .ChargebackCode)
            template.AddToFields("MDPAYMENTMETHOD", typeAutomate.JobFlow(JobNumber).mdo.PostagePaymentMethod)

            ' Profit status is stored as "Y" only when Profit_nonProfit equals the Le("PROFIT")
            ' text exactly. Any other value, including an empty one, is stored as "N".
            template.AddToFields("USPROFITNONPROFIT", If(.Profit_nonProfit = Le("PROFIT"), "Y", "N"))
            template.AddToFields("USNONPROFITNUMBER", .NonProfitNumber)
            template.AddToFields("USCAPSACCOUNTNUMBER", .CAPSAccountNumber)

            template.AddToFields("USPUBTITLE", .PubTitle)
            template.AddToFields("USEDCODE", .PubEditionCode)
            template.AddToFields("USISSUEDATE", .PubIssueDate)
            template.AddToFields("USPERIODICALNEWS", BooleanToYesNo(.News))
            template.AddToFields("USSCIENCEANDAGRICULTURE", .ScienceOfAgriculture)
            template.AddToFields("USLIMITEDCIRCULATION", .LimitedCirculation)
            template.AddToFields("USCLASSROOM", .Classroom)
            ' PercentAdvertising is converted with ToString, so it is stored in the current
            ' culture's number format.
            template.AddToFields("USADVERTISEMENT", .PercentAdvertising.ToString)

            template.AddToFields("USPUBRIDEALONG", CInt(.PubRideAlong))
            template.AddToFields("USRAPIECEHEIGHT", .PubRAHeight)
            template.AddToFields("USRAPIECELENGTH", .PubRALength)
            template.AddToFields("USRAPIECETHICKNESS", .PubRAThickness)
            template.AddToFields("USRAPIECEWEIGHT", .PubRAWeight)

            ' USPERDOFIRM is derived from the minimum rather than from a separate flag. For
            ' example, FirmBundleMin 0 gives "Y" with USPERFIRMMIN 0, and FirmBundleMin 3 gives
            ' "N" with USPERFIRMMIN 3.
            template.AddToFields("USPERDOFIRM", BooleanToYesNo(.FirmBundleMin = 0))
            template.AddToFields("USPERFIRMMIN", CInt(.FirmBundleMin))


            template.AddToFields("USNOMINPALLETMIN", .NoMinPalletMin)

            template.AddToFields("USMERGEDCITYSTATE", BooleanToYesNo(.CityState))
            template.AddToFields("USMERGEDFIVEPERCENT", BooleanToYesNo(.FivePercent))

            template.AddToFields("USSUPPRESS3DG", BooleanToYesNo(.SuppressOptional3DGPallet))

            template.AddToFields("USREALLOCATESCF", BooleanToYesNo(.PalletReallocationToSCF))
            template.AddToFields("USREALLOCATEADC", BooleanToYesNo(.PalletReallocationToADC))
            template.AddToFields("USREALLOCATEASFNDC", BooleanToYesNo(.PalletReallocationToASFBMC))

            ' Groups is read by fixed index: 0 is the bundle size, 1 the one-foot tray, 2 the
            ' two-foot tray and 3 the pallet, which supplies both max weight and linear feet.
            ' Groups needs at least four entries, or these lines throw.
            template.AddToFields("USTWOFOOTTRAYMAX", .Groups(2).Max.ToString)
            template.AddToFields("USONEFOOTTRAYMAX", .Groups(1).Max.ToString)
            template.AddToFields("USPALLETMAXWEIGHT", .Groups(3).Max)
            template.AddToFields("USPALLETMAXLINEARFEET", .Groups(3).LinearFeet)
            template.AddToFields("USMAXBUNDLESIZE", .Groups(0).Max)

            template.AddToFields("USALLOWOVERFLOW", BooleanToYesNo(.AllowOverFlow))

            'ES Options
            template.AddToFields("DOSHIPPINGSERVICES", BooleanToYesNo(.DoShippingServicesFile))
            template.AddToFields("DOMAILDAT", BooleanToYesNo(.DoMailDat))
            template.AddToFields("MDFULLSERVICEOPTION", typeAutomate.JobFlow(JobNumber).mdo.SEG_FullService)
            ' The move-update method is an enum stored as its integer value, like MailClass and
            ' PubRideAlong.
            template.AddToFields("MDMOVEUPDATE", CInt(typeAutomate.JobFlow(JobNumber).mdo.SEG_MoveUpdateMethod))

            template.AddToFields("MDSERVICETYPECODEF", .ServiceTypeCodeF)
            template.AddToFields("MDSERVICETYPECODEB", .ServiceTypeCodeB)

            template.AddToFields("ESINSURANCE", .EsInsurance)
            template.AddToFields("ESSIGNATURECONFIRMATION", BooleanToYesNo(.EsSignatureConfirmation))
            template.AddToFields("ESUSPSTRACKING", BooleanToYesNo(.EsUSPSTracking))

            ' The same mdo.Path is saved again under SSFSAVEPATH further down, so both keys always
            ' carry the same value when saved.
            template.AddToFields("MDSAVEPATH", typeAutomate.JobFlow(JobNumber).mdo.Path)
            template.AddToFields("MDTRANSACTIONID", typeAutomate.JobFlow(JobNumber).mdo.TransactionID)
            template.AddToFields("MDBARCODEPRINTER", typeAutomate.JobFlow(JobNumber).mdo.PDR_MachineID)
            template.AddToFields("MDCSAAGREEMENTID", typeAutomate.JobFlow(JobNumber).mdo.CSAAgreementID)
            template.AddToFields("MDTRANSPORTATIONCARRIERID", typeAutomate.JobFlow(JobNumber).mdo.CSM_TransportationCarrierID)
            template.AddToFields("MDTRUCKDISPATCHNUMBER", typeAutomate.JobFlow(JobNumber).mdo.Truck_DispatchNumber)
            template.AddToFields("CUSTOMERREFERENCE", .CustomerReferenceNumber)

            template.AddToFields("SSFSAVEPATH", typeAutomate.JobFlow(JobNumber).mdo.Path)
            template.AddToFields("SSFFOURTHPARTYCUSTOMERNAME", typeAutomate.JobFlow(JobNumber).mdo.FourthPartyCustomerName)
            template.AddToFields("SSFFOURTHPARTYMAILERID", typeAutomate.JobFlow(JobNumber).mdo.FourthPartyMailerID)
            ' The shipping-services settings below all come from the job's mdo object; the two
            ' booleans among them are converted to yes/no text like the sort options.
            template.AddToFields("SSFINCLUDEPREPAREDFORMAILERINFORMATION", BooleanToYesNo(typeAutomate.JobFlow(JobNumber).mdo.IncludePreparedForMailerInformation))
            template.AddToFields("SSFDOINTERNATIONALCUSTOMS", BooleanToYesNo(typeAutomate.JobFlow(JobNumber).mdo.DoInternationalCustoms))
            template.AddToFields("SSFTOTALPACKAGEVALUE", typeAutomate.JobFlow(JobNumber).mdo.TotalPackageValue)
            template.AddToFields("SSFSENDERCUSTOMSREFERENCENUMBER", typeAutomate.JobFlow(JobNumber).mdo.SenderCustomsReferenceNumber)
            template.AddToFields("SSFCERTIFICATENUMBER", typeAutomate.JobFlow(JobNumber).mdo.CertificateNumber)
            template.AddToFields("SSFINVOICENUMBER", typeAutomate.JobFlow(JobNumber).mdo.InvoiceNumber)
            template.AddToFields("SSFPFC", typeAutomate.JobFlow(JobNumber).mdo.PFC)
            template.AddToFields("SSFDESCRIPTIONOFPACKAGE", typeAutomate.JobFlow(JobNumber).mdo.DescriptionOfPackage)
            template.AddToFields("SSFCONTENTCOMMENTS", typeAutomate.JobFlow(JobNumber).mdo.ContentComments)
            template.AddToFields("SSFPACKAGERESTRICTIONS", typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictions)
            template.AddToFields("SSFPACKAGERESTRICTIONCOMMENTS", typeAutomate.JobFlow(JobNumber).mdo.PackageRestrictionComments)
            template.AddToFields("SSFIMPORTERSREFERENCETYPE", typeAutomate.JobFlow(JobNumber).mdo.ImportersReferenceType)
            template.AddToFields("SSFIMPORTERSREFERENCE", typeAutomate.JobFlow(JobNumber).mdo.ImportersReference)
            template.AddToFields("SSFIMPORTERSTELEPHONENUMBER", typeAutomate.JobFlow(JobNumber).mdo.ImportersTelephoneNumber)
            template.AddToFields("SSFIMPORTERSFAXNUMBER", typeAutomate.JobFlow(JobNumber).mdo.ImportersFaxNumber)
            template.AddToFields("SSFIMPORTERSEMAILADDRESS", typeAutomate.JobFlow(JobNumber).mdo.ImportersEmailAddress)

            ' The loop runs from 0 through LineCount inclusive. A LineCount of 2 reads
            ' PackageContent(0), (1) and (2), so each index up to LineCount must be valid for
            ' PackageContent.
            Dim LineCount As Integer = typeAutomate.JobFlow(JobNumber).mdo.PackageContentSize()
            For int As Integer = 0 To LineCount
                Dim parcelLine As ParcelContent = typeAutomate.JobFlow(JobNumber).mdo.PackageContent(int)
                ' Each content line gets four keys with its index as a suffix, for example
                ' SSFITEMVALUE0 and SSFITEMVALUE1. Keys with the same index belong to the same
                ' parcel line.
                template.AddToFields("SSFITEMCUSTOMSCATEGORYARTICLE" & int, parcelLine.CustomsCategoryArticle)
                template.AddToFields("SSFITEMCUSTOMSDESCRIPTION" & int, parcelLine.CustomsDescription)
                template.AddToFields("SSFITEMVALUE" & int, parcelLine.Value)
                template.AddToFields("SSFITEMOUNCES" & int, parcelLine.Ounces)
            Next
        End With

        ' Nothing is persisted until the field list is complete. UpdateTemplate(True) returns an
        ' error string, and an empty or whitespace-only string is the only sign of success.
        Dim t As New Template(template)
        Dim errString = t.UpdateTemplate(True)
        If String.IsNullOrWhiteSpace(errString) Then
            ' The success text is assembled from localized pieces around the template name,
            ' separated by single spaces.
            MsgBox(Lt("Template") + Space(1) + templateName + Space(1) + Lt("saved"), vbOKOnly + vbInformation, Lt("Template Saved"))
        Else
            ' On failure the returned error text is shown on its own line under a localized
            ' message. Unlike the success box, the title here is a fixed string that is not
            ' localized.
            MsgBox(Lt("Failed to save template.") + vbCrLf + errString, vbOKOnly + vbExclamation, "iAddress™")
        End If
    End Sub

#End Region

End Module
