' Saves a JobInformationDB to the project database in two forms. First it writes a JSON snapshot
' of the whole object into a freshly recreated JobTable. Then it makes a long run of named
' key/value writes through db.SaveField. These cover the job's own settings, CASortOptions,
' caCorrectionOptions, soptions, mdo and USCorrectionOptions. Only the JobTable step is wrapped in
' Try, so a failure there is reported and the field-by-field save still runs.
' SaveInputFileOptions, SaveGeocodingOptions and db.SaveUSCompany handle nested parts, and
' BooleanToYesNo and SetStandardDate convert selected flags and dates. A stopwatch times only the
' field writes and logs entry and exit to the stopwatch log.
Imports System.IO
Imports AddressMiner

Partial Module modProject


    ''' <summary>
    ''' jobInfo and every nested object read below must be non-null, including CASortOptions,
    ''' caCorrectionOptions, geoCodeOptions, inputFileOptions, soptions, soptions.Groups,
    ''' soptions.PermitHolder.USPermit, mdo and USCorrectionOptions. Any exception after the Try
    ''' block goes straight to the caller, and the exit timing line is then never logged.
    ''' </summary>
    Public Sub WriteSaveTableV4(ByRef db As DBOLE, jobInfo As JobInformationDB)
        'clear out what was here
        Try
            ' Dropping an existing table first lets the CREATE below succeed on every save, so
            ' JobTable holds only the row inserted on this call.
            If db.DoesTableExist("JobTable") Then
                db.Execute("DROP TABLE [JobTable] ")
            End If

            ' val is MEMO rather than TEXT because the serialized job easily exceeds the
            ' 255-character limit of a Jet TEXT column, while Version only needs the short marker
            ' inserted below.
            db.Execute("CREATE TABLE [JobTable] ([Version] TEXT(8), [val] MEMO)")

            ' Serialize will bypass issues with invalid records in the table
            'may want to build this generically in the future
            Dim serialized As String = (New System.Web.Script.Serialization.JavaScriptSerializer()).Serialize(jobInfo)
            ' Doubling each single quote keeps the JSON inside the SQL string literal, so a value
            ' such as O'Neil is sent as O''Neil and stored as O'Neil. The literal '1' goes into
            ' the Version column for this row format.
            db.Execute($"INSERT INTO [JobTable] VALUES('1','{serialized.Replace("'", "''")}')")


        Catch ex As Exception
            ' The error is reported with its code and execution carries on, so JobTable may be
            ' missing or empty while all the named fields below are still written.
            ex.GenericException("IADD:2372")
        End Try

        ' The entry line is logged after the JobTable step, so the logged timing never includes
        ' the JSON write.
        Call D.FileLog(D.LOG_FILE_STOPWATCH, "Enter WriteSaveTableV4")

        ' StartNew already starts the stopwatch; the Reset and Start that follow zero it again
        ' right before the first SaveField, so Elapsed at exit measures only the field writes.
        Dim stpw = Stopwatch.StartNew()

        stpw.Reset()
        stpw.Start()

        With jobInfo
            ' DupeDone goes through BooleanToYesNo, while flags such as the has values further
            ' down are passed unconverted, so their stored form depends on SaveField and a loader
            ' must read each key back the same way it was written.
            Call db.SaveField("DupeDone", BooleanToYesNo(.DupeDone))
            Call db.SaveField("LastState", .LastState)
            Call db.SaveField("PreviousState", .PreviousState)


            ' Input file options are numbered from 1: array element 0 is saved as file 1. With
            ' three input files, SaveInputFileOptions is called with 1, 2 and 3. An empty array
            ' writes nothing, and a Nothing array throws at Length.
            For i = 0 To .inputFileOptions.Length - 1
                SaveInputFileOptions(db, i + 1, .inputFileOptions(i))
            Next

            'CASortOptions
            Call db.SaveField("MailingType", .CASortOptions.sortType)
            ' These keys carry no prefix even though their values come from CASortOptions; every
            ' key is one flat string, so the object a value came from does not show in its name.
            Call db.SaveField("UncodedAsMachineable", .CASortOptions.uncodedAsMachineable)
            Call db.SaveField("ContainerType", .CASortOptions.containerType)
            Call db.SaveField("ContainerMaxSize", .CASortOptions.maxPerContainer)

            ' The four MachineableLabelsOnly keys are kept together here. The FillPage key takes
            ' its value from machineableLabelsOnlyContaiersFillPage, spelled as in CASortOptions.
            Call db.SaveField("MachineableLabelsOnly", .CASortOptions.machineableLabelsOnly)
            Call db.SaveField("MachineableLabelsOnlyNumberOfContainers", .CASortOptions.machineableLabelsOnlyNumberOfContainers)
            Call db.SaveField("MachineableLabelsOnlyNumberOfPallets", .CASortOptions.machineableLabelsOnlyNumberOfPallets)
            Call db.SaveField("MachineableLabelsOnlyFillPage", .CASortOptions.machineableLabelsOnlyContaiersFillPage)

            Call db.SaveField("BundleMaxSize", .CASortOptions.maxPerBundle)
            ' Values from caCorrectionOptions all use the bbr prefix, which keeps them apart from
            ' the unprefixed CASortOptions keys around them.
            Call db.SaveField("bbrUpperLower", .caCorrectionOptions.UpperLowerCase)
            Call db.SaveField("bbrTwoLine", .caCorrectionOptions.TwoLine)
            Call db.SaveField("bbrOneLine", .caCorrectionOptions.ForceOneLine)
            Call db.SaveField("bbrAccents", .caCorrectionOptions.UseAccents)
            Call db.SaveField("bbrWestern", .caCorrectionOptions.WesternStyle)
            Call db.SaveField("bbrShortenStreet", .caCorrectionOptions.ShortenStreet)
            Call db.SaveField("bbrUpdateLVR", .caCorrectionOptions.UpdateLVR)
            Call db.SaveField("bbrUpdateValid", .caCorrectionOptions.UpdateValid)

            Call db.SaveField("bbrStandardizeCity", .caCorrectionOptions.StandardizeCity)
            Call db.SaveField("bbrSpacePostalCode", .caCorrectionOptions.SpacePostalCode)
            Call db.SaveField("bbrMinSERPRural", .caCorrectionOptions.MinSERPRural)
            ' LanguageCode is stored under bbrLangOptions, so the key name does not match the
            ' property; a loader has to use this exact key.
            Call db.SaveField("bbrLangOptions", .caCorrectionOptions.LanguageCode)
            Call db.SaveField("bbrCityLength", .caCorrectionOptions.CityLength)
            'JobInformationDB
            Call db.SaveField("ImportFileName", .GetAllInputFilesSeperatedByASpace())


            'during app close the mailing date at this point is DBNULL which cannot be converted to a datetime
            Call db.SaveField("MailingDate", .mailingDate.SetStandardDate())   'this field might already exist with this case value


            ' The container print file and job names are written as held in jobInfo, with no
            ' conversion.
            Call db.SaveField("containerPrintFileName", .containerPrintFileName)
            Call db.SaveField("containerPrintJobName", .containerPrintJobName)
            ' timeCommitted comes from CASortOptions, though the keys around it come from jobInfo
            ' directly.
            Call db.SaveField("timeCommitted", .CASortOptions.timeCommitted)

            ' IsPhantomMailing takes phantomMail straight from CASortOptions with no yes/no
            ' conversion.
            Call db.SaveField("IsPhantomMailing", .CASortOptions.phantomMail)

            Call db.SaveField("MinVolumePerDeposit", .CASortOptions.minVolumePerDeposit)

            ' JobName here comes from jobInfo.JOBNAME. A separate soptions.jobName key is written
            ' later from soptions.JobName, and the two may hold different values.
            Call db.SaveField("JobName", .JOBNAME)

            ' Dotted names such as Company.CustomerName are plain key strings. Only CustomerName
            ' is saved for company and mailOnBeHalf, not the rest of those objects.
            Call db.SaveField("Company.CustomerName", .company.CustomerName)

            Call db.SaveField("MailOnBeHalf.CustomerName", .mailOnBeHalf.CustomerName)

            ' SOMid, MailingPlanID, DSF2.ID and MonoPalType come from three places: jobInfo,
            ' CASortOptions and jobInfo again.
            Call db.SaveField("SOMid", .SOMId)
            Call db.SaveField("MailingPlanID", .CASortOptions.mailingPlanID)
            Call db.SaveField("DSF2.ID", .dsf2ID)
            Call db.SaveField("MonoPalType", .CASortOptions.monoPalType)

            ' add section counts
            Call db.SaveField("LocalRuralCount", .localRuralCount)
            ' The three section counts are written as separate keys from jobInfo's own count
            ' members.
            Call db.SaveField("RegionalCount", .regionalCount)
            Call db.SaveField("NationalCount", .nationalCount)

            ' BrickPile and Restructure store CASortOptions flags as passed, not through
            ' BooleanToYesNo.
            Call db.SaveField("BrickPile", .CASortOptions.doBrickPile)

            Call db.SaveField("Restructure", .CASortOptions.restructure)

            ' The three office-of-deposit keys and TaxRate all come from CASortOptions.
            Call db.SaveField("OfficeOfDeposit", .CASortOptions.officeOfDeposit)
            Call db.SaveField("OfficeOfDepositPC", .CASortOptions.officeOfDepositPC)
            Call db.SaveField("OfficeOfDepositSiteNumber", .CASortOptions.officeOfDepositSiteNumber)
            Call db.SaveField("TaxRate", .CASortOptions.taxRate)

            ' DMD validity dates are normalized with SetStandardDate, like MailingDate above, so
            ' every date saved this way shares one textual form.
            Call db.SaveField("DMDValidFrom", .dmdValidFrom.SetStandardDate())
            Call db.SaveField("DMDValidTo", .dmdValidTo.SetStandardDate())
            ' The audit code and serial number are saved as held, next to the dates they belong
            ' with.
            Call db.SaveField("DMDAuditCode", .dmdAuditCode)
            Call db.SaveField("DMDSerialNum", .DMDSerialNum)

            ' These values are stored as their ToString text, which follows the current culture.
            ' Numeric values such as the piece dimensions may therefore be written with a
            ' culture-specific decimal separator.
            Call db.SaveField("CA_allUncoded", .allUncoded.ToString())
            Call db.SaveField("VariableThickness", .CASortOptions.variableThickness.ToString())
            Call db.SaveField("LetterWeight", .CASortOptions.pieceWeight.ToString())
            Call db.SaveField("PieceThickness", .CASortOptions.pieceThickness.ToString())
            Call db.SaveField("PieceLength", .CASortOptions.pieceLength.ToString())
            Call db.SaveField("PieceHeight", .CASortOptions.pieceHeight.ToString())
            Call db.SaveField("MailSize", .CASortOptions.mailSize.ToString())
            ' ImpFile is module-level state, not part of jobInfo, so these two keys reflect
            ' whatever ImpFile holds when this method runs, not the job passed in.
            Call db.SaveField("SORT.CustomText", ImpFile.sortCustomText)
            Call db.SaveField("SORT.CustomerReference", ImpFile.sortCustomerReference)

            'to flip between original CA projects and Foreign address project
            Call db.SaveField("currentCountryMode", .currentCountryMode.ToString())
            ' The same CorrectionDate is written under two keys, "Correction Date" with a space
            ' and "CACorrectionDate". Both use the fixed yyyy-MM-dd pattern (four-digit year,
            ' two-digit month and day), unlike the SetStandardDate values elsewhere.
            Call db.SaveField("Correction Date", .CorrectionDate.ToString("yyyy-MM-dd"))
            Call db.SaveField("CACorrectionDate", .CorrectionDate.ToString("yyyy-MM-dd"))
            ' SERPCorrectionVersion is saved as held, next to the correction dates.
            Call db.SaveField("SERPCorrectionVersion", .SERPCorrectionVersion)

            ' The has flags are passed straight to SaveField with no BooleanToYesNo conversion.
            Call db.SaveField("hasNCOA", .hasNCOA)
            ' The hasDNM key receives the hasCMA value; the key and property names differ, and a
            ' loader must map hasDNM back to hasCMA.
            Call db.SaveField("hasDNM", .hasCMA)
            Call db.SaveField("hasMUExtra", .hasMUExtra)
            Call db.SaveField("hasCDL", .hasCDL)
            Call db.SaveField("hasDSF2", .hasDSF2)
            Call db.SaveField("hasCorrection", .hasCorrection)
            Call db.SaveField("hasSort", .hasSort)
            Call db.SaveField("hasGeoCode", .hasGeoCode)

            ' PCTMode and IMpb are converted with BooleanToYesNo, unlike the has flags just above.
            Call db.SaveField("PCTMode", BooleanToYesNo(.PCTMode))

            'project save IMpb as BOOL
            Call db.SaveField("IMpb", BooleanToYesNo(.IMpb))

            ' lookupAutoSaveFileName is stored as held.
            Call db.SaveField("lookupAutoSaveFileName", .lookupAutoSaveFileName)

            ' useSignedDegrees is written here from geoCodeOptions. SaveGeocodingOptions then
            ' writes the rest of the geocoding options from the same object.
            Call db.SaveField("useSignedDegrees", .geoCodeOptions.geoNumericDegrees)
            Call db.SaveField("QRCampaignID", .QRCampaignID)

            ' The geocoding helper runs last in this block and gets the same db, so its keys go
            ' into the same store as everything above.
            SaveGeocodingOptions(db, .geoCodeOptions)

        End With

        ' The soptions block first writes every boolean flag through BooleanToYesNo under the
        ' soptions. prefix, then dates, then numbers and strings.
        With jobInfo.soptions
            Call db.SaveField("soptions.allowOverFlow", BooleanToYesNo(.AllowOverFlow))
            Call db.SaveField("soptions.AllowPeriodicalSixPieceCarrierRouteTray", BooleanToYesNo(.AllowPeriodicalSixPieceCarrierRouteTray))
            Call db.SaveField("soptions.AllowPeriodicalPresortSixPieceTray", BooleanToYesNo(.AllowPeriodicalPresortSixPieceTray))
            Call db.SaveField("soptions.Automation", BooleanToYesNo(.Automation))
            Call db.SaveField("soptions.BundlesOnPallets", BooleanToYesNo(.BundlesOnPallets))
            Call db.SaveField("soptions.coBundling", BooleanToYesNo(.CoBundling))
            Call db.SaveField("soptions.ContentMarketing", BooleanToYesNo(.ContentMarketing))
            Call db.SaveField("soptions.CoTraying", BooleanToYesNo(.CoTraying))
            Call db.SaveField("soptions.cityState", BooleanToYesNo(.CityState))
            Call db.SaveField("soptions.doMailDat", BooleanToYesNo(.DoMailDat))
            Call db.SaveField("soptions.doShippingServicesFile", BooleanToYesNo(.DoShippingServicesFile))
            Call db.SaveField("soptions.emmTray1", BooleanToYesNo(.EmmTray1))
            Call db.SaveField("soptions.emmTray2", BooleanToYesNo(.EmmTray2))
            Call db.SaveField("soptions.esSignatureConfirmation", BooleanToYesNo(.EsSignatureConfirmation))
            Call db.SaveField("soptions.esUSPSTracking", BooleanToYesNo(.EsUSPSTracking))
            Call db.SaveField("soptions.fivePercent", BooleanToYesNo(.FivePercent))
            Call db.SaveField("soptions.flatDoesntQualifyMachinable", BooleanToYesNo(.FlatDoesntQualifyMachinable))
            Call db.SaveField("soptions.ImbEncode", BooleanToYesNo(.ImbEncode))
            Call db.SaveField("soptions.isPaveSort", BooleanToYesNo(.IsPaveSort))
            ' Jobloaded is saved along with the sort settings, so the loaded state is restored as
            ' it was at save time.
            Call db.SaveField("soptions.Jobloaded", BooleanToYesNo(.Jobloaded))
            Call db.SaveField("soptions.Machinable", BooleanToYesNo(.Machinable))
            Call db.SaveField("soptions.makeFSFPallets", BooleanToYesNo(.MakeFSFPallets))
            Call db.SaveField("soptions.meetsMins", BooleanToYesNo(.MeetsMins))
            Call db.SaveField("soptions.merged", BooleanToYesNo(.Merged))
            Call db.SaveField("soptions.MetroPallets", BooleanToYesNo(.MetroPallets))

            Call db.SaveField("soptions.moveUpdateACS", BooleanToYesNo(.MoveUpdateACS))
            Call db.SaveField("soptions.moveUpdateAlternateMethod", BooleanToYesNo(.MoveUpdateAlternateMethod))
            Call db.SaveField("soptions.moveUpdateASE", BooleanToYesNo(.MoveUpdateASE))
            Call db.SaveField("soptions.moveUpdateFASTForward", BooleanToYesNo(.MoveUpdateFASTForward))
            Call db.SaveField("soptions.moveUpdateNCOA", BooleanToYesNo(.MoveUpdateNCOA))
            Call db.SaveField("soptions.moveUpdateOneCodeACS", BooleanToYesNo(.MoveUpdateOneCodeACS))
            ' This key repeats the property name exactly as spelled, so both sides must keep that
            ' spelling for the value to load.
            Call db.SaveField("soptions.moveUpdateSimplifiedOccupentExceptionalAlternativeAddress", BooleanToYesNo(.MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress))

            Call db.SaveField("soptions.News", BooleanToYesNo(.News))
            Call db.SaveField("soptions.OrigPresorted", BooleanToYesNo(.OrigPresorted))
            Call db.SaveField("soptions.palletReallocationToADC", BooleanToYesNo(.PalletReallocationToADC))
            Call db.SaveField("soptions.palletReallocationToASFBMC", BooleanToYesNo(.PalletReallocationToASFBMC))
            Call db.SaveField("soptions.palletReallocationToSCF", BooleanToYesNo(.PalletReallocationToSCF))
            Call db.SaveField("soptions.Pallets", BooleanToYesNo(.Pallets))
            Call db.SaveField("soptions.PiecesOnPallets", BooleanToYesNo(.PiecesOnPallets))
            Call db.SaveField("soptions.Presorted", BooleanToYesNo(.Presorted))
            Call db.SaveField("soptions.simpleAutomation", BooleanToYesNo(.SimpleAutomation))
            Call db.SaveField("soptions.simpleCarrierRoute", BooleanToYesNo(.SimpleCarrierRoute))
            Call db.SaveField("soptions.simpleCarrierRouteAutomation", BooleanToYesNo(.SimpleCarrierRouteAutomation))
            Call db.SaveField("soptions.simpleCarrierRouteMachinable", BooleanToYesNo(.SimpleCarrierRouteMachinable))
            Call db.SaveField("soptions.simpleCarrierRouteNonMachinable", BooleanToYesNo(.SimpleCarrierRouteNonMachinable))
            Call db.SaveField("soptions.simpleCotrayed", BooleanToYesNo(.SimpleCotrayed))
            Call db.SaveField("soptions.simpleMachinable", BooleanToYesNo(.SimpleMachinable))
            Call db.SaveField("soptions.simpleNonMachinable", BooleanToYesNo(.SimpleNonMachinable))
            Call db.SaveField("soptions.simplePresort", BooleanToYesNo(.SimplePresort))
            Call db.SaveField("soptions.simpleVariablePiece", BooleanToYesNo(.SimpleVariablePiece))
            Call db.SaveField("soptions.usInCounty", BooleanToYesNo(.UsInCounty))
            Call db.SaveField("soptions.suppressOptional3DGPallet", BooleanToYesNo(.SuppressOptional3DGPallet))
            Call db.SaveField("soptions.UncodedAsSinglePiece", BooleanToYesNo(.UncodedAsSinglePiece))
            Call db.SaveField("soptions.UseIMB", BooleanToYesNo(.UseIMB))
            Call db.SaveField("soptions.USExportPaveFile", BooleanToYesNo(.USExportPaveFile))

            ' Each soptions date goes through SetStandardDate, the same normalization as the
            ' top-level MailingDate.
            Call db.SaveField("soptions.CorrectionDate", .CorrectionDate.SetStandardDate())
            Call db.SaveField("soptions.SortationDate", .SortationDate.SetStandardDate())
            Call db.SaveField("soptions.MailingDate", .MailingDate.SetStandardDate())
            Call db.SaveField("soptions.paveStartDate", .PaveStartDate.SetStandardDate())
            Call db.SaveField("soptions.paveEndDate", .PaveEndDate.SetStandardDate())

            ' From here on, values are passed to SaveField without conversion, so their stored
            ' form depends on each property's type.
            Call db.SaveField("soptions.bundleFSSMaxThickness", .BundleFSSMaxThickness)
            Call db.SaveField("soptions.bundleCRMaxThickness", .BundleCRMaxThickness)
            Call db.SaveField("soptions.bundleOtherMaxThickness", .BundleOtherMaxThickness)
            Call db.SaveField("soptions.esInsurance", .EsInsurance)
            Call db.SaveField("soptions.palletMaxWeight", .PalletMaxWeight)
            Call db.SaveField("soptions.percentAdvertising", .PercentAdvertising)
            Call db.SaveField("soptions.pieceHeight", .PieceHeight)
            Call db.SaveField("soptions.pieceLength", .PieceLength)
            Call db.SaveField("soptions.PiecePriceThickness", .PiecePriceThickness)
            Call db.SaveField("soptions.pieceThickness", .PieceThickness)
            Call db.SaveField("soptions.pieceWeight", .PieceWeight)
            Call db.SaveField("soptions.pubRAHeight", .PubRAHeight)
            Call db.SaveField("soptions.pubRALength", .PubRALength)
            Call db.SaveField("soptions.pubRAThickness", .PubRAThickness)
            Call db.SaveField("soptions.pubRAWeight", .PubRAWeight)
            Call db.SaveField("soptions.stampPrice", .StampPrice)
            Call db.SaveField("soptions.combineMailing", .CombineMailing)
            Call db.SaveField("soptions.firmBundleMin", .FirmBundleMin)
            Call db.SaveField("soptions.MailClass", .MailClass)
            Call db.SaveField("soptions.ManifestSequence", .ManifestSequence)
            ' This key uses the prefix soption. rather than soptions., and any reader must look it
            ' up by exactly this string.
            Call db.SaveField("soption.NoMinPalletMin", .NoMinPalletMin)
            Call db.SaveField("soptions.pubRideAlong", .PubRideAlong)
            Call db.SaveField("soptions.pubRACopies", .PubRACopies)
            Call db.SaveField("soptions.listOrder", .ListOrder)
            Call db.SaveField("soptions.palletMaxLinearFeet", .PalletMaxLinearFeet)
            ' RecordCount stores the count held in soptions, not a fresh count of any table.
            Call db.SaveField("soptions.RecordCount", .RecordCount)

            ' The serial end and start are written end first; the order does not matter because
            ' each key is independent.
            Call db.SaveField("soptions.serialEnd", .SerialEnd)
            Call db.SaveField("soptions.serialStart", .SerialStart)
            Call db.SaveField("soptions.AADC_LabelList", .AADC_LabelList)
            Call db.SaveField("soptions.CAPSAccountNumber", .CAPSAccountNumber)
            Call db.SaveField("soptions.CarrierRouteSequence", .CarrierRouteSequence)
            Call db.SaveField("soptions.chargebackCode", .ChargebackCode)
            Call db.SaveField("soptions.classroom", .Classroom)
            ' The key is CustomerReference, but the value comes from CustomerReferenceNumber.
            Call db.SaveField("soptions.CustomerReference", .CustomerReferenceNumber)
            Call db.SaveField("soptions.Database", .Database)
            Call db.SaveField("soptions.USDADC", .USDADC)
            Call db.SaveField("soptions.USDNDC", .USDNDC)
            Call db.SaveField("soptions.USDSCF", .USDSCF)
            Call db.SaveField("soptions.USDDU", .USDDU)

            Call db.SaveField("soptions.DMMRef", .DMMRef)
            Call db.SaveField("soptions.ElectronicFileNumber", .ElectronicFileNumber)
            Call db.SaveField("soptions.entryDiscount", .EntryDiscount)
            ' The ForceSortCycle key takes its value from UseCertificationCycle, not from a
            ' property of the same name.
            Call db.SaveField("soptions.ForceSortCycle", .UseCertificationCycle)
            Call db.SaveField("soptions.ForceSortProduct", .ForceSortProduct)
            Call db.SaveField("soptions.ForceSortType", .ForceSortType)
            Call db.SaveField("soptions.groupOrPackage", .GroupOrPackage)
            Call db.SaveField("soptions.IMBMailerID", .IMBMailerID)
            Call db.SaveField("soptions.jobName", .JobName)
            Call db.SaveField("soptions.MailSplits", .MailSplits)
            Call db.SaveField("soptions.meterSerialNumber", .MeterSerialNumber)
            Call db.SaveField("soptions.nonProfitNumber", .NonProfitNumber)
            Call db.SaveField("soptions.oldDatabaseName", .OldDatabaseName)
            Call db.SaveField("soptions.OrigCity", .OrigCity)
            Call db.SaveField("soptions.OrigDuns", .OrigDuns)
            Call db.SaveField("soptions.OrigState", .OrigState)
            Call db.SaveField("soptions.OrigZip", .OrigZip)
            Call db.SaveField("soptions.packageHandling", .PackageHandling)
            Call db.SaveField("soptions.palletLayerMax", .PalletLayerMax)
            Call db.SaveField("soptions.parcelType", .ParcelType)
            ' Only the permit number is read here through PermitHolder.USPermit, which throws if
            ' PermitHolder or USPermit is Nothing. The whole PermitHolder is saved again by
            ' SaveUSCompany below.
            Call db.SaveField("soptions.permitNumber", .PermitHolder.USPermit.PermitNumber)
            Call db.SaveField("soptions.pieceType", .PieceType)
            Call db.SaveField("soptions.postageType", .PostageType)
            Call db.SaveField("soptions.priceByBundleOrTray", .PriceByBundleOrTray)
            Call db.SaveField("soptions.PrintedName", .PrintedName)
            Call db.SaveField("soptions.PrintedTelephone", .PrintedTelephone)
            Call db.SaveField("soptions.Profit_nonProfit", .Profit_nonProfit)
            Call db.SaveField("soptions.pubEditionCode", .PubEditionCode)
            Call db.SaveField("soptions.pubIssueDate", .PubIssueDate)
            Call db.SaveField("soptions.pubIssueFrequency", .PubIssueFrequency)
            Call db.SaveField("soptions.pubNumber", .PubNumber)
            Call db.SaveField("soptions.pubOwner", .PubOwner)
            Call db.SaveField("soptions.pubTitle", .PubTitle)
            Call db.SaveField("soptions.scienceOfAgriculture", .ScienceOfAgriculture)
            Call db.SaveField("soptions.limitedCirculation", .LimitedCirculation)
            ' SequenceOverride and the service type codes are written as held.
            Call db.SaveField("soptions.SequenceOverride", .SequenceOverride)
            Call db.SaveField("soptions.serviceTypeCodeF", .ServiceTypeCodeF)
            Call db.SaveField("soptions.serviceTypeCodeB", .ServiceTypeCodeB)
            Call db.SaveField("soptions.softwareCompany", .SoftwareCompany)
            Call db.SaveField("soptions.softwareName", .SoftwareName)
            Call db.SaveField("soptions.softwareVersion", .SoftwareVersion)
            Call db.SaveField("soptions.SortErrorMessages", .SortErrorMessages)
            ' Tablename is stored with the other soptions strings.
            Call db.SaveField("soptions.Tablename", .Tablename)

            Call db.SaveField("soptions.USContainerTypeCode", .USContainerTypeCode)

            Call db.SaveField("soptions.UseWhichIMB", .UseWhichIMB)
            Call db.SaveField("soptions.VerifyBundles", .VerifyBundles)
            Call db.SaveField("soptions.VerifyContainers", .VerifyContainers)
            Call db.SaveField("soptions.VerifyPallets", .VerifyPallets)
            ' Workname is the last single soptions key; repeating groups and companies follow in
            ' the next block.
            Call db.SaveField("soptions.Workname", .Workname)

        End With

        ' A second With on soptions handles the parts that need loops or helper calls.
        With jobInfo.soptions
            ' Group keys embed a zero-based index, unlike the 1-based input files. The third
            ' group, for example, writes soptions.Groups(2).Max, .Min and .name. An empty Groups
            ' collection writes no group keys.
            For i = 0 To .Groups.Count - 1
                Call db.SaveField("soptions.Groups(" & i & ").Max", .Groups(i).Max)
                Call db.SaveField("soptions.Groups(" & i & ").Min", .Groups(i).Min)
                ' The name key takes its value from GroupName.
                Call db.SaveField("soptions.Groups(" & i & ").name", .Groups(i).GroupName)
            Next

            ' Each company is saved through SaveUSCompany with its role string, so the three sets
            ' of keys stay apart even if the companies hold the same data.
            Call db.SaveUSCompany(.PermitHolder, "permitHolder")
            Call db.SaveUSCompany(.MailingAgent, "mailingAgent")
            Call db.SaveUSCompany(.PreparedFor, "preparedFor")

        End With

        ' Mail data options use the mdo. prefix. Several keys drop the source's HDR_ or SEG_
        ' prefix, so key and property names do not always match.
        With jobInfo.mdo
            Call db.SaveField("mdo.DelStatDate", .DelStatDate.SetStandardDate())
            ' MoveUpdateMethod comes from SEG_MoveUpdateMethod.
            Call db.SaveField("mdo.MoveUpdateMethod", .SEG_MoveUpdateMethod)
            Call db.SaveField("mdo.UniqueCode", .UniqueCode)

            ' JobId comes from HDR_JobId.
            Call db.SaveField("mdo.JobId", .HDR_JobId)

            Call db.SaveField("mdo.CPT_Description", .CPT_Description)
            Call db.SaveField("mdo.CSAAgreementID", .CSAAgreementID)
            Call db.SaveField("mdo.CSM_TransportationCarrierID", .CSM_TransportationCarrierID)
            Call db.SaveField("mdo.FAST_ContentID", .FAST_ContentID)
            Call db.SaveField("mdo.FAST_SchedulerID", .FAST_SchedulerID)
            Call db.SaveField("mdo.FAST_ReservationNumber", .FAST_ReservationNumber)
            Call db.SaveField("mdo.FAST_InductionDate", .FAST_InductionDate)
            Call db.SaveField("mdo.FAST_InductionTime", .FAST_InductionTime)
            Call db.SaveField("mdo.HDR_LicensedUserEmail", .HDR_LicensedUserEmail)
            Call db.SaveField("mdo.HDR_LicensedUsersJobNumber", .HDR_LicensedUsersJobNumber)
            Call db.SaveField("mdo.HDR_SegmentingCriteria", .HDR_SegmentingCriteria)
            Call db.SaveField("mdo.HDR_ZapAgentCode", .HDR_ZapAgentCode)
            Call db.SaveField("mdo.TransactionID", .TransactionID)
            Call db.SaveField("mdo.Mail_Owner_Identifier", .Mail_Owner_Identifier)
            Call db.SaveField("mdo.MPA_PaymentMethod", .MPA_PaymentMethod)
            Call db.SaveField("mdo.MPU_Descriptor", .MPU_Descriptor)
            Call db.SaveField("mdo.PostagePaymentMethod", .PostagePaymentMethod)
            ' SegmentDescription comes from SEG_Description.
            Call db.SaveField("mdo.SegmentDescription", .SEG_Description)
            Call db.SaveField("mdo.Truck_DispatchNumber", .Truck_DispatchNumber)
            Call db.SaveField("mdo.Dat_Submision_Description", .Dat_Submision_Description)
            Call db.SaveField("mdo.PDR_MachineID", .PDR_MachineID)
            Call db.SaveField("mdo.SEG_FullService", .SEG_FullService)
            ' The mdo path is stored as held, with no path normalization.
            Call db.SaveField("mdo.path", .Path)
            ' IncludePreparedForMailerInformation and DoInternationalCustoms are the mdo flags
            ' converted with BooleanToYesNo; the other mdo values are passed as they are.
            Call db.SaveField("mdo.IncludePreparedForMailerInformation", BooleanToYesNo(.IncludePreparedForMailerInformation))
            Call db.SaveField("mdo.FourthPartyCustomerName", .FourthPartyCustomerName)
            ' The key string ends with a space, and a reader must include that space for the
            ' lookup to match.
            Call db.SaveField("mdo.FourthPartyMailerID ", .FourthPartyMailerID)
            Call db.SaveField("mdo.ImportersReferenceType", .ImportersReferenceType)
            Call db.SaveField("mdo.ImportersReference", .ImportersReference)
            Call db.SaveField("mdo.ImportersTelephoneNumber", .ImportersTelephoneNumber)
            Call db.SaveField("mdo.ImportersFaxNumber", .ImportersFaxNumber)
            Call db.SaveField("mdo.ImportersEmailAddress", .ImportersEmailAddress)
            ' The customs and package values from here to the end of the block are saved as held,
            ' one key each.
            Call db.SaveField("mdo.TotalPackageValue", .TotalPackageValue)
            Call db.SaveField("mdo.DescriptionOfPackage", .DescriptionOfPackage)
            Call db.SaveField("mdo.ContentComments", .ContentComments)
            Call db.SaveField("mdo.PackageRestrictions", .PackageRestrictions)
            Call db.SaveField("mdo.PackageRestrictionComments", .PackageRestrictionComments)
            Call db.SaveField("mdo.CertificateNumber", .CertificateNumber)
            Call db.SaveField("mdo.InvoiceNumber", .InvoiceNumber)
            Call db.SaveField("mdo.PFC", .PFC)
            ' DoInternationalCustoms is written in yes/no form beside the customs details it goes
            ' with.
            Call db.SaveField("mdo.DoInternationalCustoms", BooleanToYesNo(.DoInternationalCustoms))
            Call db.SaveField("mdo.SenderCustomsReferenceNumber", .SenderCustomsReferenceNumber)

        End With

        ' USCorrectionOptions use the corrOptions. prefix, distinct from the bbr keys used for
        ' caCorrectionOptions, and all five are yes/no converted.
        With jobInfo.USCorrectionOptions
            Call db.SaveField("corrOptions.force_one_line", BooleanToYesNo(.Force_one_line))
            Call db.SaveField("corrOptions.lengthen_address", BooleanToYesNo(.Lengthen_address))
            Call db.SaveField("corrOptions.two_line_output", BooleanToYesNo(.Two_line_output))
            Call db.SaveField("corrOptions.upper_lower_case", BooleanToYesNo(.Upper_lower_case))
            Call db.SaveField("corrOptions.do_walk_sequence", BooleanToYesNo(.Do_walk_sequence))

        End With

        ' Stopping here leaves Elapsed covering only the SaveField sequence.
        stpw.Stop()

        ' Elapsed is logged as a TimeSpan string such as 00:00:01.2345678. The line is reached
        ' only when none of the field writes threw.
        Call D.FileLog(D.LOG_FILE_STOPWATCH, "Exit WriteSaveTableV4:" & stpw.Elapsed.ToString())
    End Sub

End Module
