' Opens a saved job file and makes it the current job. A path that is blank or missing is replaced
' by the user's pick from a file dialog. Older .pjf files are first converted into .pjf64 files in
' the work folder. The file is then checked and the current job is closed. The job is copied to a
' new dated work file, and the global ImpFile is filled from that copy, either from one JSON row
' in JobTable or from many keyed values in the Save table. The subscription for the job's country
' mode is then checked, the ADO connection is opened, missing dates are filled in, and the screen
' setup for the job's LastState is run. Option Compare Text makes every string `=` test below
' ignore case, so "ca_db" matches "CA_DB".
Option Compare Text

Imports System.Data.OleDb

Partial Module modProject


    ''' <summary>
    ''' Every early exit before the job copy calls Setup_RestoreState and leaves the job that is
    ''' already open untouched; saveToRegistry only decides whether the path goes on the
    ''' recent-files list.
    ''' </summary>
    Public Sub Load_Job(filename As String, saveToRegistry As Boolean)

        ' A caller may pass an empty or stale path, for example from a recent-files list, and
        ' still gets a dialog. An existing path skips the dialog.
        If String.IsNullOrWhiteSpace(filename) OrElse Not IO.File.Exists(filename) Then
            ' The Using block disposes the dialog once the chosen name has been copied out.
            Using ofd As New OpenFileDialog()
                ' Opens in the folder that SaveUserInputPath records below, so each load starts
                ' where the last one was picked.
                ofd.InitialDirectory = GetUserInputPath()
                ofd.Title = Lt("Load Job..")
                ' The .pjf64 pair comes first in the filter, so it is the type the dialog shows by
                ' default. The V4 .pjf type is still offered for conversion.
                ofd.Filter = Lt("Job File (*.pjf64)|*.pjf64") & "|" & Lt("Job File V4 (*.pjf)|*.pjf")
                Dim dlgresult As DialogResult = ofd.ShowDialog()
                ' Cancel is the only result that aborts. Any other result takes the chosen
                ' FileName.
                If dlgresult = Windows.Forms.DialogResult.Cancel Then
                    Setup_RestoreState()
                    Exit Sub
                End If
                ' The dialog's path replaces the argument from here on.
                filename = ofd.FileName
            End Using
        End If


        ' A path kept here can later come back through the blank-or-missing route above if the
        ' file has since been moved.
        If saveToRegistry = True Then
            SaveRecentFile(filename)
        End If

        ' The folder is saved before the existence check, so even a path that fails below changes
        ' where the next dialog opens.
        SaveUserInputPath(StripFileName(filename))

        ' Checks both routes, the passed path and the dialog pick, before any job state changes.
        If Not IO.File.Exists(filename) Then
            MsgBox(Lt("The file selected does not exist"), , "iAddress™")
            Setup_RestoreState()
            Exit Sub
        End If

        Dim workFileToLoad As String
        ' EndsWith is case-sensitive by default, so lowering first lets "JOB.PJF" and "job.pjf"
        ' take the same branch. ".pjf64" does not end in ".pjf", so the two tests cannot both
        ' match.
        If filename.ToLower.EndsWith(".pjf") Then

            ' The V4 path is kept so that Compact can read it while `filename` is moved to the
            ' converted target.
            Dim filenameV4 As String = filename
            ' For example, a picked "Spring.PJF" becomes "spring.pjf64" inside the work folder.
            ' From here on `filename` names that converted file, so the state check,
            ' OriginalFileName and the copy below all use it.
            filename = GetWorkPath(StripPathName(filename).ToLower.Replace(".pjf", ".pjf64"))

            ' Writes the V4 database out as an Accdb database at the new .pjf64 path. The job is
            ' then read through the same Accdb code as a native file.
            Compact(filenameV4, filename, DBOLE.DatabaseTypeEnum.Accdb, True, False)

            ' Runs the V4-specific repairs on the converted file before its state is checked.
            FixJobLoadFromV4(filename)

        ElseIf filename.ToLower.EndsWith(".pjf64") Then

            ' carry on

        Else
            ' Any other extension is refused before anything is opened or closed.
            MsgBox(Lt("This is not a valid job file."), , Lt("Invalid Selection"))
            Setup_RestoreState()
            Exit Sub
        End If

        ' The check runs before Close_Job, so a file in a bad state leaves the current job open.
        If Not checkIfPJFStateIsValid(filename) Then
            MsgBox(Lt("Job file is in an invalid state."), , "iAddress™")
            Setup_RestoreState()
            Exit Sub
        End If

        ' The current job is closed only once every check has passed. The fresh sort options are
        ' set after the close, so they are on the state that Close_Job leaves.
        Close_Job()

        ' OriginalFileName holds the chosen file, or its converted .pjf64, not the work copy
        ' created next.
        ImpFile.soptions = New USSortOptions With {.OriginalFileName = filename}
        ' All work happens on a new, date-named copy in the work folder. The chosen file is only
        ' read, and that is done by the copy.
        workFileToLoad = GenerateFileNameWithDate(GetWorkPath(String.Empty), ".pjf64")

        Try
            ' quietMode suppresses every visible effect in this method (cursor, flag, record-count
            ' display), so the load can run without the main form reacting.
            If iAddSettings.quietMode = False Then GetFormMainMenu.Cursor = Cursors.WaitCursor

            ' File.Copy without an overwrite flag throws if the target already exists. That
            ' exception, like any other, ends in the outer Catch, which restores state.
            IO.File.Copy(filename, workFileToLoad)

            Dim fi As New IO.FileInfo(workFileToLoad)
            ' A copied read-only file keeps its attribute. Clearing it lets the READWRITE open
            ' below and the later update statements write to the copy.
            fi.IsReadOnly = False

            ' These three fields point ImpFile at the work copy. The JSON branch copies them back
            ' over the stored values because the stored ones describe wherever the job was last
            ' saved.
            ImpFile.WorkName = workFileToLoad
            ImpFile.path = GetWorkPath(String.Empty)
            ImpFile.filename = StripPathName(workFileToLoad)

            Dim _filename As String = workFileToLoad

            ' Both customer objects are recreated for the new job. A failure while reading the
            ' saved customer info is swallowed, so the load goes on with blank customers.
            Try
                ImpFile.company = New Customer
                ImpFile.mailOnBeHalf = New Customer
                ImpFile.company.LoadCASaveInfoFromJob(_filename)
            Catch ex As Exception

            End Try

            ' The database is opened read-write on the work copy and is disposed at the end of the
            ' Using block, before OpenADO opens its own connection below.
            Using accessDB As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")

                ' Any exception while reading settings is reported under its own code, and then
                ' the job load goes on: the job file update and the work-file flag below still
                ' run.
                Try

                    ' The presence of JobTable picks the storage format. With it, the whole job is
                    ' one JSON value. Without it, each setting is a separate keyed row read by the
                    ' Load helpers.
                    Dim newversion As Boolean = accessDB.DoesTableExist("JobTable")

                    If newversion = True Then

                        ' Only the row whose version is '1' is read. The table name is formatted
                        ' in with brackets, as a literal.
                        Dim version As System.Data.DataTable = accessDB.GetDataTable(String.Format("SELECT version,val from [{0}] where version = '1'", "JobTable"))

                        ' Exactly one matching row is required. With zero or several rows, ImpFile
                        ' keeps the fresh sort options and customers set above and nothing else is
                        ' loaded.
                        If version.Rows.Count = 1 Then
                            Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
                            ' JavaScriptSerializer fills a JobInformationDB from the stored JSON
                            ' text. Members missing from the JSON keep the values the
                            ' JobInformationDB constructor gives them.
                            Dim data As JobInformationDB = serializer.Deserialize(Of JobInformationDB)(version.Rows.Item(0).Item("val").ToString)

                            ' add whatever variables are not in the database here
                            data.WorkName = ImpFile.WorkName
                            ' Path and name come from the current session, not from the JSON, so
                            ' that the job refers to this work copy.
                            data.filename = ImpFile.filename
                            data.path = ImpFile.path
                            ' jobLoaded keeps its in-memory value here; it is set to True only
                            ' after the ADO connection is open.
                            data.jobLoaded = ImpFile.jobLoaded

                            ' ImpFile is replaced whole, so in this branch every other field,
                            ' including soptions and both customer objects, comes from the stored
                            ' JSON.
                            ImpFile = data
                        End If
                    Else

                        ' tmp holds optional strings that are applied only when they are not
                        ' blank, so that a missing key does not wipe a value already set.
                        Dim tmp As String

                        With ImpFile
                            ' The keyed format: each Load helper takes a key from the Save table
                            ' and converts it to the named type. The key text must match what the
                            ' save code wrote, character for character apart from case.
                            .sortCustomText = LoadString(accessDB, "SORT.CustomText")
                            .sortCustomerReference = LoadString(accessDB, "SORT.CustomerReference")

                            .DupeDone = LoadBoolean(accessDB, "DupeDone")

                            ' Both states are read early because the legacy hasCorrection and
                            ' hasSort fallbacks below, and the screen setup at the end of the
                            ' method, depend on them.
                            .LastState = LoadShort(accessDB, "LastState")
                            .PreviousState = LoadShort(accessDB, "PreviousState")

                            With .CASortResults
                                .RuralRR = LoadShort(accessDB, "RuralRR")
                                .RuralDF = LoadInteger(accessDB, "RuralDF")

                                .UrbanDMD = LoadInteger(accessDB, "UrbanDMD")
                                .UrbanDF = LoadInteger(accessDB, "UrbanDF")

                                .GroupDCF = LoadInteger(accessDB, "GroupDCF")
                                .GroupFCP = LoadInteger(accessDB, "GroupFCP")
                                .GroupResidue = LoadInteger(accessDB, "GroupResidue")

                                .UrbanDMDCnt = LoadInteger(accessDB, "UrbanDMDCnt")
                                .UrbanDFCnt = LoadInteger(accessDB, "UrbanDFCnt")
                                .RuralRRCnt = LoadInteger(accessDB, "RuralRRCnt")
                                .RuralDFCnt = LoadInteger(accessDB, "RuralDFCnt")
                                .GroupDCFCnt = LoadInteger(accessDB, "GroupDCFCnt")
                                .GroupResidueCnt = LoadInteger(accessDB, "GroupResidueCnt")
                                .GroupResidue = LoadInteger(accessDB, "GroupResidue")
                                .GroupFCPCnt = LoadInteger(accessDB, "GroupFCPCnt")
                                .CurrentBundle = LoadInteger(accessDB, "CurrentBundle")
                                ' The stored key "Bags_Containers" fills Number_of_Containers, so
                                ' the key and the field name differ.
                                .Number_of_Containers = LoadInteger(accessDB, "Bags_Containers")
                                .RegPalletCount = LoadInteger(accessDB, "RegPalletCount")
                                .BrickPiledPalletCount = LoadInteger(accessDB, "BrickPiledPalletCount")
                                .MechanizedCount = LoadInteger(accessDB, "MechanizedCount")
                            End With

                            With .CASortOptions
                                .splitLargeBundles = LoadYesNoBoolean(accessDB, "SplitLargeBundles")

                                .sortType = LoadString(accessDB, "MailingType")
                                ' The value is stored as text and turned into a Boolean by
                                ' GetAnyBoolean.
                                .uncodedAsMachineable = GetAnyBoolean(LoadString(accessDB, "UncodedAsMachineable"))

                                .mailingPlanID = LoadString(accessDB, "MailingPlanID")
                            End With

                            .dsf2ID = LoadString(accessDB, "DSF2.ID")

                            With .CASortOptions
                                ' UCase normalizes the stored container type to upper case, so
                                ' later code sees one spelling.
                                .containerType = UCase(LoadString(accessDB, "ContainerType"))
                                .maxPerContainer = LoadShort(accessDB, "ContainerMaxSize")
                                .machineableLabelsOnly = LoadBoolean(accessDB, "MachineableLabelsOnly")
                                .machineableLabelsOnlyNumberOfContainers = LoadShort(accessDB, "MachineableLabelsOnlyNumberOfContainers")
                                .machineableLabelsOnlyNumberOfPallets = LoadShort(accessDB, "MachineableLabelsOnlyNumberOfPallets")
                                .machineableLabelsOnlyContaiersFillPage = LoadBoolean(accessDB, "MachineableLabelsOnlyFillPage")
                                .maxPerBundle = LoadShort(accessDB, "BundleMaxSize")

                                .minContainerPerPalletInProv = LoadShort(accessDB, "sortdetails.minContainerPerPalletInProv")
                                .minContainerPerPalletOutProv = LoadShort(accessDB, "sortdetails.minContainerPerPalletOutProv")
                                .minBrickPilePiecesPerPalletInProv = LoadInteger(accessDB, "sortdetails.minBrickPilePiecesPerPalletInProv")
                                .minBrickPilePiecesPerPalletOutProv = LoadInteger(accessDB, "sortdetails.minBrickPilePiecesPerPalletOutProv")
                                .maxBrickPilePiecesPerPallet = LoadInteger(accessDB, "sortdetails.BrickPilePalletPiecesMax")
                            End With

                            With .caCorrectionOptions

                                .UpperLowerCase = LoadBoolean(accessDB, "bbrUpperLower")
                                .TwoLine = LoadBoolean(accessDB, "bbrTwoLine")
                                .ForceOneLine = LoadBoolean(accessDB, "bbrOneLine")
                                .UseAccents = LoadBoolean(accessDB, "bbrAccents")
                                .WesternStyle = LoadBoolean(accessDB, "bbrWestern")
                                .ShortenStreet = LoadBoolean(accessDB, "bbrShortenStreet")
                                .UpdateLVR = LoadBoolean(accessDB, "bbrUpdateLVR")
                                .UpdateValid = LoadBoolean(accessDB, "bbrUpdateValid")
                                .StandardizeCity = LoadBoolean(accessDB, "bbrStandardizeCity")
                                .SpacePostalCode = LoadBoolean(accessDB, "bbrSpacePostalCode")
                                .MinSERPRural = LoadBoolean(accessDB, "bbrMinSERPRural")
                                .LanguageCode = LoadString(accessDB, "bbrLangOptions")
                                .CityLength = LoadInteger(accessDB, "bbrCityLength")
                            End With

                            .mailingDate = LoadDate(accessDB, "MailingDate")
                            .containerPrintFileName = LoadBoolean(accessDB, "containerPrintFileName")
                            .containerPrintJobName = LoadBoolean(accessDB, "containerPrintJobName")

                            With .CASortOptions
                                .timeCommitted = LoadBoolean(accessDB, "timeCommitted")
                                .phantomMail = LoadBoolean(accessDB, "IsPhantomMailing")
                                .minVolumePerDeposit = LoadShort(accessDB, "MinVolumePerDeposit")
                            End With

                            .JOBNAME = LoadString(accessDB, "JobName")

                            ' The company is looked up by name only when a name was saved.
                            ' Otherwise the blank Customer created above stays.
                            tmp = LoadString(accessDB, "Company.CustomerName")
                            If (String.IsNullOrWhiteSpace(tmp) = False) Then
                                ImpFile.company.SetCustomerByCustomerName(tmp)
                            End If

                            ' Newer files save the mail-on-behalf name separately. Older files
                            ' have only "Cust.CustomerName", which then fills both customers and
                            ' overrides the company set just above. For example, with no
                            ' MailOnBeHalf key and Cust = "Acme", both customers are set to
                            ' "Acme".
                            tmp = LoadString(accessDB, "MailOnBeHalf.CustomerName")
                            If (String.IsNullOrWhiteSpace(tmp) = False) Then
                                ImpFile.mailOnBeHalf.SetCustomerByCustomerName(tmp)
                            Else
                                tmp = LoadString(accessDB, "Cust.CustomerName")
                                If (String.IsNullOrWhiteSpace(tmp) = False) Then
                                    ImpFile.company.SetCustomerByCustomerName(tmp)
                                    ImpFile.mailOnBeHalf.SetCustomerByCustomerName(tmp)
                                End If
                            End If

                            With .CASortOptions
                                .officeOfDeposit = LoadString(accessDB, "OfficeOfDeposit")
                                .officeOfDepositPC = LoadString(accessDB, "OfficeOfDepositPC")
                                .officeOfDepositSiteNumber = LoadString(accessDB, "OfficeOfDepositSiteNumber")
                                .taxRate = LoadSingle(accessDB, "TaxRate")
                            End With

                            .SOMId = LoadString(accessDB, "SOMid")

                            With .CASortOptions
                                .monoPalType = LoadString(accessDB, "MonoPalType")

                            End With

                            ' One set was saved per input file, each under its own "N-OP_" keys.
                            ReDim .inputFileOptions(CInt(accessDB.getCountFromSSQL("SELECT count(*) FROM Save WHERE Idx LIKE '%-OP_INPUT_FILE'")) - 1)
                            ' The size comes from the count of keys ending in "-OP_INPUT_FILE". A
                            ' count of 2 gives slots 0 and 1, loaded from key prefixes 1 and 2
                            ' because the stored numbering starts at 1. A count of 0 gives ReDim
                            ' to -1, which is an empty array.
                            For r As Integer = 0 To .inputFileOptions.Length - 1
                                .inputFileOptions(r) = New InputFileOptions
                                LoadInputFileOptions(accessDB, r + 1, .inputFileOptions(r))
                            Next

                            ' An empty array here means that no numbered option sets were found.
                            ' One slot is then built from the single legacy import file name, so
                            ' later code can rely on at least one entry.
                            If ImpFile.inputFileOptions.Length = 0 Then
                                ' old V3 jobs don't have input file options, so use the import file name
                                ReDim .inputFileOptions(0)
                                .inputFileOptions(0) = New InputFileOptions With {.InputFile = LoadString(accessDB, "ImportFileName")}
                            End If

                            .localRuralCount = LoadInteger(accessDB, "LocalRuralCount")
                            .regionalCount = LoadInteger(accessDB, "RegionalCount")
                            .nationalCount = LoadInteger(accessDB, "NationalCount")

                            With .CASortOptions
                                .doBrickPile = LoadBoolean(accessDB, "BrickPile")
                                .restructure = LoadBoolean(accessDB, "Restructure")
                                .splitLargeBundles = LoadYesNoBoolean(accessDB, "SplitLargeBundles")
                            End With

                            .dmdValidFrom = LoadDate(accessDB, "DMDValidFrom")
                            .dmdValidTo = LoadDate(accessDB, "DMDValidTo")

                            .dmdAuditCode = LoadString(accessDB, "DMDAuditCode")
                            .DMDSerialNum = LoadString(accessDB, "DMDSerialNum")

                            .allUncoded = LoadBoolean(accessDB, "CA_allUncoded")
                            With .CASortOptions
                                .variableThickness = LoadBoolean(accessDB, "VariableThickness")
                            End With

                            ' A blank value, or one that was never saved, falls back to "CA_DB".
                            ' Under VB string equality a Nothing string also equals "", so both
                            ' cases take the inner default.
                            If IsDBNull(LoadString(accessDB, "currentCountryMode")) = False Then
                                .currentCountryMode = LoadString(accessDB, "currentCountryMode")

                                If .currentCountryMode = "" Then
                                    .currentCountryMode = "CA_DB"
                                End If
                            Else
                                .currentCountryMode = "CA_DB"
                            End If

                            With .CASortOptions
                                .pieceWeight = LoadDouble(accessDB, "LetterWeight")
                                .pieceThickness = LoadDouble(accessDB, "PieceThickness")
                                .pieceLength = LoadDouble(accessDB, "PieceLength")
                                .pieceHeight = LoadDouble(accessDB, "PieceHeight")
                                .mailSize = LoadString(accessDB, "MailSize")
                            End With

                            ' Each flag below follows the same rule. If its key was saved, that
                            ' value is used. Otherwise the flag is inferred from whether the
                            ' matching column exists in the addlist table.
                            If DoesSaveFieldExist(accessDB, "hasNCOA") Then
                                .hasNCOA = LoadBoolean(accessDB, "hasNCOA")
                            Else
                                ' old files don't have a column to designate if the file has been NCOA processed
                                .hasNCOA = accessDB.DoesFieldExist("addlist", "NCOA")
                            End If

                            If DoesSaveFieldExist(accessDB, "hasDNM") Then
                                ' hasCMA is True when either the older "hasDNM" key or the
                                ' "hasCMA" key was saved as True.
                                .hasCMA = LoadBoolean(accessDB, "hasDNM") Or LoadBoolean(accessDB, "hasCMA")
                            Else
                                ' old files don't have a column to designate if the file has been DNM processed
                                .hasCMA = accessDB.DoesFieldExist("addlist", "DNM_CODES")
                            End If

                            If DoesSaveFieldExist(accessDB, "hasMUExtra") Then
                                .hasMUExtra = LoadBoolean(accessDB, "hasMUExtra")
                            Else
                                ' old files don't have a column to designate if the file has been MUExtra processed
                                .hasMUExtra = accessDB.DoesFieldExist("addlist", "MVUP_CODES")
                            End If

                            ' should be false.. here for backwards compat
                            If DoesSaveFieldExist(accessDB, "hasCDL") Then
                                .hasCDL = LoadBoolean(accessDB, "hasCDL")
                            Else
                                ' old files don't have a column to designate if the file has been CDL processed
                                .hasCDL = accessDB.DoesFieldExist("addlist", "MVUP_CODES")
                            End If

                            If DoesSaveFieldExist(accessDB, "hasDSF2") Then
                                .hasDSF2 = LoadBoolean(accessDB, "hasDSF2")
                            Else
                                ' old files don't have a column to designate if the file has been DS2 processed
                                .hasDSF2 = False
                            End If

                            ' Files without the key infer the flag from the saved states.
                            If DoesSaveFieldExist(accessDB, "hasCorrection") Then
                                .hasCorrection = LoadBoolean(accessDB, "hasCorrection")
                            Else
                                ' v4 which had correction but no hasCorrection variable
                                .hasCorrection = (.LastState = 3 Or .LastState = 4 And .PreviousState = 3)
                            End If

                            If DoesSaveFieldExist(accessDB, "hasSort") Then
                                .hasSort = LoadBoolean(accessDB, "hasSort")
                            Else
                                ' v4 which had sort but no hasSort variable
                                .hasSort = (.LastState = 4)
                            End If

                            .hasGeoCode = LoadBoolean(accessDB, "hasGeoCode")
                            .PCTMode = LoadBoolean(accessDB, "PCTMode")

                            ' When the key is absent, IMpb is not assigned here and keeps whatever
                            ' value it already had.
                            If DoesSaveFieldExist(accessDB, "IMpb") Then
                                .IMpb = YesToBoolean(LoadString(accessDB, "IMpb"))
                            End If

                            .lookupAutoSaveFileName = LoadString(accessDB, "lookupAutoSaveFileName")

                            ' Geocoding options are loaded first so that the optional
                            ' "useSignedDegrees" key below can override them.
                            LoadGeocodeingOptions(accessDB, .geoCodeOptions)

                            tmp = LoadString(accessDB, "useSignedDegrees")
                            If (String.IsNullOrWhiteSpace(tmp) = False) Then
                                ' The two degree formats are always set as opposites, so exactly
                                ' one is on. With no key saved, both keep the loaded values.
                                .geoCodeOptions.geoNumericDegrees = GetAnyBoolean(tmp)
                                .geoCodeOptions.geoAlphaDegrees = Not .geoCodeOptions.geoNumericDegrees
                            End If

                            .QRCampaignID = LoadInteger(accessDB, "QRCampaignID")

                            ' The sort-option keys all carry the "soptions." prefix to keep them
                            ' apart from the top-level keys of the same name, such as MailingDate
                            ' and JobName.
                            With .soptions
                                .AllowOverFlow = LoadBoolean(accessDB, "soptions.allowOverFlow")
                                .AllowPeriodicalSixPieceCarrierRouteTray = LoadBoolean(accessDB, "soptions.AllowPeriodicalSixPieceCarrierRouteTray")
                                .AllowPeriodicalPresortSixPieceTray = LoadBoolean(accessDB, "soptions.AllowPeriodicalPresortSixPieceTray")
                                .Automation = LoadBoolean(accessDB, "soptions.Automation")
                                .BundlesOnPallets = LoadBoolean(accessDB, "soptions.BundlesOnPallets")
                                .CoBundling = LoadBoolean(accessDB, "soptions.coBundling")
                                .ContentMarketing = LoadBoolean(accessDB, "soptions.ContentMarketing")
                                .CoTraying = LoadBoolean(accessDB, "soptions.CoTraying")
                                .CityState = LoadBoolean(accessDB, "soptions.cityState")
                                .DoMailDat = LoadBoolean(accessDB, "soptions.doMailDat")
                                .DoShippingServicesFile = LoadBoolean(accessDB, "soptions.doShippingServicesFile")
                                .EmmTray1 = LoadBoolean(accessDB, "soptions.emmTray1")
                                .EmmTray2 = LoadBoolean(accessDB, "soptions.emmTray2")
                                .EsSignatureConfirmation = LoadBoolean(accessDB, "soptions.esSignatureConfirmation")
                                .EsUSPSTracking = LoadBoolean(accessDB, "soptions.esUSPSTracking")
                                .FivePercent = LoadBoolean(accessDB, "soptions.fivePercent")
                                .FlatDoesntQualifyMachinable = LoadBoolean(accessDB, "soptions.flatDoesntQualifyMachinable")
                                .ImbEncode = LoadBoolean(accessDB, "soptions.ImbEncode")
                                .IsPaveSort = LoadBoolean(accessDB, "soptions.isPaveSort")
                                .Jobloaded = LoadBoolean(accessDB, "soptions.Jobloaded")
                                .Machinable = LoadBoolean(accessDB, "soptions.Machinable")
                                .MakeFSFPallets = LoadBoolean(accessDB, "soptions.MakeFSFPallets")
                                .MeetsMins = LoadBoolean(accessDB, "soptions.meetsMins")
                                .Merged = LoadBoolean(accessDB, "soptions.merged")
                                .MetroPallets = LoadBoolean(accessDB, "soptions.MetroPallets")
                                .MoveUpdateACS = LoadBoolean(accessDB, "soptions.moveUpdateACS")
                                .MoveUpdateAlternateMethod = LoadBoolean(accessDB, "soptions.moveUpdateAlternateMethod")
                                .MoveUpdateASE = LoadBoolean(accessDB, "soptions.moveUpdateASE")
                                .MoveUpdateFASTForward = LoadBoolean(accessDB, "soptions.moveUpdateFASTForward")
                                .MoveUpdateNCOA = LoadBoolean(accessDB, "soptions.moveUpdateNCOA")
                                .MoveUpdateOneCodeACS = LoadBoolean(accessDB, "soptions.moveUpdateOneCodeACS")
                                .MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress = LoadBoolean(accessDB, "soptions.moveUpdateSimplifiedOccupentExceptionalAlternativeAddress")
                                .News = LoadBoolean(accessDB, "soptions.News")
                                .OrigPresorted = LoadBoolean(accessDB, "soptions.OrigPresorted")
                                .PalletReallocationToADC = LoadBoolean(accessDB, "soptions.palletReallocationToADC")
                                .PalletReallocationToASFBMC = LoadBoolean(accessDB, "soptions.palletReallocationToASFBMC")
                                .PalletReallocationToSCF = LoadBoolean(accessDB, "soptions.palletReallocationToSCF")
                                .Pallets = LoadBoolean(accessDB, "soptions.Pallets")
                                .PiecesOnPallets = LoadBoolean(accessDB, "soptions.PiecesOnPallets")
                                .Presorted = LoadBoolean(accessDB, "soptions.Presorted")
                                .SimpleAutomation = LoadBoolean(accessDB, "soptions.simpleAutomation")
                                .SimpleCarrierRoute = LoadBoolean(accessDB, "soptions.simpleCarrierRoute")
                                .SimpleCarrierRouteAutomation = LoadBoolean(accessDB, "soptions.simpleCarrierRouteAutomation")
                                .SimpleCarrierRouteMachinable = LoadBoolean(accessDB, "soptions.simpleCarrierRouteMachinable")
                                .SimpleCarrierRouteNonMachinable = LoadBoolean(accessDB, "soptions.simpleCarrierRouteNonMachinable")
                                .SimpleCotrayed = LoadBoolean(accessDB, "soptions.simpleCotrayed")
                                .SimpleMachinable = LoadBoolean(accessDB, "soptions.simpleMachinable")
                                .SimpleNonMachinable = LoadBoolean(accessDB, "soptions.simpleNonMachinable")
                                .SimplePresort = LoadBoolean(accessDB, "soptions.simplePresort")
                                .SimpleVariablePiece = LoadBoolean(accessDB, "soptions.simpleVariablePiece")
                                .SuppressOptional3DGPallet = LoadBoolean(accessDB, "soptions.suppressOptional3DGPallet")
                                .UncodedAsSinglePiece = LoadBoolean(accessDB, "soptions.UncodedAsSinglePiece")
                                .UseIMB = LoadBoolean(accessDB, "soptions.UseIMB")
                                .USExportPaveFile = LoadBoolean(accessDB, "soptions.USExportPaveFile")
                                .UsInCounty = LoadBoolean(accessDB, "soptions.usInCounty")

                                .CorrectionDate = LoadDate(accessDB, "soptions.CorrectionDate")
                                .SortationDate = LoadDate(accessDB, "soptions.SortationDate")
                                .MailingDate = LoadDate(accessDB, "soptions.MailingDate")
                                .PaveStartDate = LoadDate(accessDB, "soptions.paveStartDate")
                                .PaveEndDate = LoadDate(accessDB, "soptions.paveEndDate")

                                .BundleFSSMaxThickness = LoadDouble(accessDB, "soptions.bundleFSSMaxThickness")
                                .BundleCRMaxThickness = LoadDouble(accessDB, "soptions.bundleCRMaxThickness")
                                .BundleOtherMaxThickness = LoadDouble(accessDB, "soptions.bundleOtherMaxThickness")
                                .EsInsurance = LoadDouble(accessDB, "soptions.esInsurance")


                                .PalletMaxWeight = LoadInteger(accessDB, "soptions.palletMaxWeight")

                                .PercentAdvertising = LoadDouble(accessDB, "soptions.percentAdvertising")
                                .PieceHeight = LoadDouble(accessDB, "soptions.pieceHeight")
                                .PieceLength = LoadDouble(accessDB, "soptions.pieceLength")
                                .PiecePriceThickness = LoadDouble(accessDB, "soptions.PiecePriceThickness")
                                .PieceThickness = LoadDouble(accessDB, "soptions.pieceThickness")
                                .PieceWeight = LoadDouble(accessDB, "soptions.pieceWeight")
                                .PubRAHeight = LoadDouble(accessDB, "soptions.pubRAHeight")
                                .PubRALength = LoadDouble(accessDB, "soptions.pubRALength")
                                .PubRAThickness = LoadDouble(accessDB, "soptions.pubRAThickness")
                                .PubRAWeight = LoadDouble(accessDB, "soptions.pubRAWeight")
                                .StampPrice = LoadDouble(accessDB, "soptions.stampPrice")

                                ' These counts are saved as numbers and read back as Double.
                                ' Math.Round uses banker's rounding by default, so 2.5 becomes 2
                                ' and 3.5 becomes 4. A value outside Int16 range makes Convert
                                ' throw, and the settings Catch above reports it.
                                .CombineMailing = Convert.ToInt16(Math.Round(LoadDouble(accessDB, "soptions.combineMailing"), 0))
                                .FirmBundleMin = Convert.ToInt16(Math.Round(LoadDouble(accessDB, "soptions.FirmBundleMin"), 0))
                                .MailClass = Convert.ToInt16(Math.Round(LoadDouble(accessDB, "soptions.MailClass"), 0))
                                ' Kept as text of the rounded number, so a stored 12 becomes "12".
                                .ManifestSequence = CStr(Math.Round(LoadDouble(accessDB, "soptions.ManifestSequence"), 0))
                                .NoMinPalletMin = Convert.ToInt16(Math.Round(LoadDouble(accessDB, "soption.NoMinPalletMin"), 0))
                                .PubRideAlong = Convert.ToInt16(Math.Round(LoadDouble(accessDB, "soptions.pubRideAlong"), 0))
                                .PubRACopies = Convert.ToInt32(Math.Round(LoadDouble(accessDB, "soptions.pubRACopies"), 0))
                                .ListOrder = Convert.ToInt32(Math.Round(LoadDouble(accessDB, "soptions.listOrder"), 0))
                                ' Math.Round without a digits argument also rounds to a whole
                                ' number, the same as the explicit 0 used on the lines around it.
                                .PalletMaxLinearFeet = Convert.ToInt32(Math.Round(LoadDouble(accessDB, "soptions.palletMaxLinearFeet")))
                                .RecordCount = Convert.ToInt32(Math.Round(LoadDouble(accessDB, "soptions.RecordCount"), 0))
                                .SerialEnd = Convert.ToInt32(Math.Round(LoadDouble(accessDB, "soptions.serialEnd"), 0))
                                .SerialStart = Convert.ToInt32(Math.Round(LoadDouble(accessDB, "soptions.serialStart"), 0))

                                .AADC_LabelList = LoadString(accessDB, "soptions.AADC_LabelList")
                                .CAPSAccountNumber = LoadString(accessDB, "soptions.CAPSAccountNumber")
                                .CarrierRouteSequence = LoadString(accessDB, "soptions.CarrierRouteSequence")
                                .ChargebackCode = LoadString(accessDB, "soptions.chargebackCode")
                                .Classroom = LoadString(accessDB, "soptions.classroom")
                                .CustomerReferenceNumber = LoadString(accessDB, "soptions.CustomerReference")
                                .Database = LoadString(accessDB, "soptions.Database")
                                .USDADC = LoadString(accessDB, "soptions.USDADC")
                                .USDNDC = LoadString(accessDB, "soptions.USDNDC")
                                .USDSCF = LoadString(accessDB, "soptions.USDSCF")
                                .USDDU = LoadString(accessDB, "soptions.USDDU")
                                .DMMRef = LoadString(accessDB, "soptions.DMMRef")
                                .ElectronicFileNumber = LoadString(accessDB, "soptions.ElectronicFileNumber")
                                .EntryDiscount = LoadString(accessDB, "soptions.entryDiscount")
                                .UseCertificationCycle = LoadString(accessDB, "soptions.ForceSortCycle")
                                .ForceSortProduct = LoadString(accessDB, "soptions.ForceSortProduct")
                                .ForceSortType = LoadString(accessDB, "soptions.ForceSortType")
                                .GroupOrPackage = LoadString(accessDB, "soptions.groupOrPackage")
                                .IMBMailerID = LoadString(accessDB, "soptions.IMBMailerID")
                                .JobName = LoadString(accessDB, "soptions.JobName")
                                .MailSplits = LoadString(accessDB, "soptions.MailSplits")
                                .MeterSerialNumber = LoadString(accessDB, "soptions.meterSerialNumber")
                                .NonProfitNumber = LoadString(accessDB, "soptions.nonProfitNumber")
                                .OldDatabaseName = LoadString(accessDB, "soptions.oldDatabaseName")
                                .OrigCity = LoadString(accessDB, "soptions.OrigCity")
                                .OrigDuns = LoadString(accessDB, "soptions.OrigDuns")
                                .OrigState = LoadString(accessDB, "soptions.OrigState")
                                .OrigZip = LoadString(accessDB, "soptions.OrigZip")
                                .PackageHandling = LoadString(accessDB, "soptions.PackageHandling")
                                .PalletLayerMax = LoadString(accessDB, "soptions.palletLayerMax")
                                .ParcelType = LoadString(accessDB, "soptions.parcelType")
                                .PermitHolder.USPermit.PermitNumber = LoadString(accessDB, "soptions.permitNumber")
                                .PieceType = LoadString(accessDB, "soptions.pieceType")
                                .PostageType = LoadString(accessDB, "soptions.postageType")
                                .PriceByBundleOrTray = LoadString(accessDB, "soptions.priceByBundleOrTray")
                                .PrintedName = LoadString(accessDB, "soptions.PrintedName")
                                .PrintedTelephone = LoadString(accessDB, "soptions.PrintedTelephone")
                                .Profit_nonProfit = LoadString(accessDB, "soptions.Profit_nonProfit")
                                .PubEditionCode = LoadString(accessDB, "soptions.pubEditionCode")
                                .PubIssueDate = LoadString(accessDB, "soptions.pubIssueDate")
                                .PubIssueFrequency = LoadString(accessDB, "soptions.pubIssueFrequency")
                                .PubNumber = LoadString(accessDB, "soptions.pubNumber")
                                .PubOwner = LoadString(accessDB, "soptions.pubOwner")
                                .PubTitle = LoadString(accessDB, "soptions.pubTitle")
                                .ScienceOfAgriculture = LoadString(accessDB, "soptions.scienceOfAgriculture")
                                .LimitedCirculation = LoadString(accessDB, "soptions.limitedCirculation")
                                .SequenceOverride = LoadString(accessDB, "soptions.SequenceOverride")

                                ' The older single "serviceTypeCode" key seeds both codes, and
                                ' then the F and B keys override each one separately. For example,
                                ' "X" for the single key and "Y" for B gives F = "X" and B = "Y".
                                tmp = LoadString(accessDB, "soptions.serviceTypeCode")
                                If (String.IsNullOrWhiteSpace(tmp) = False) Then
                                    .ServiceTypeCodeF = tmp
                                    .ServiceTypeCodeB = tmp
                                End If
                                tmp = LoadString(accessDB, "soptions.serviceTypeCodeF")
                                If (String.IsNullOrWhiteSpace(tmp) = False) Then .ServiceTypeCodeF = tmp
                                tmp = LoadString(accessDB, "soptions.serviceTypeCodeB")
                                If (String.IsNullOrWhiteSpace(tmp) = False) Then .ServiceTypeCodeB = tmp

                                .SoftwareCompany = LoadString(accessDB, "soptions.softwareCompany")
                                .SoftwareName = LoadString(accessDB, "soptions.softwareName")
                                .SoftwareVersion = LoadString(accessDB, "soptions.softwareVersion")
                                .SortErrorMessages = LoadString(accessDB, "soptions.SortErrorMessages")
                                .Tablename = LoadString(accessDB, "soptions.Tablename")
                                .USContainerTypeCode = LoadString(accessDB, "soptions.USContainerTypeCode")
                                .UseWhichIMB = LoadString(accessDB, "soptions.UseWhichIMB")
                                .VerifyBundles = LoadString(accessDB, "soptions.VerifyBundles")
                                .VerifyContainers = LoadString(accessDB, "soptions.VerifyContainers")
                                .VerifyPallets = LoadString(accessDB, "soptions.VerifyPallets")
                                .Workname = LoadString(accessDB, "soptions.Workname")

                                ' The loop runs over the groups that the in-memory sort options
                                ' already hold, not over the saved keys. Keys look like
                                ' "soptions.Groups(0).Max", and a saved group with no matching
                                ' slot in memory is never read.
                                For U As Integer = 0 To ImpFile.soptions.Groups.Count - 1
                                    .Groups(U).Max = LoadInteger(accessDB, "soptions.Groups(" & U & ").Max")
                                    .Groups(U).Min = LoadInteger(accessDB, "soptions.Groups(" & U & ").Min")
                                    .Groups(U).GroupName = LoadString(accessDB, "soptions.Groups(" & U & ").name")
                                Next


                                ' Each US company is rebuilt from its own group of keys, named by
                                ' the given prefix.
                                .PermitHolder = LoadUSCompany(accessDB, "permitHolder")

                                .MailingAgent = LoadUSCompany(accessDB, "mailingAgent")
                                .PreparedFor = LoadUSCompany(accessDB, "preparedFor")

                            End With


                            ' Keys carry the "mdo." prefix. Several stored key names differ from
                            ' their fields, for example "mdo.JobId" fills HDR_JobId and
                            ' "mdo.MoveUpdateMethod" fills SEG_MoveUpdateMethod.
                            With .mdo
                                .DelStatDate = LoadDate(accessDB, "mdo.DelStatDate")
                                .SEG_MoveUpdateMethod = LoadShort(accessDB, "mdo.MoveUpdateMethod")

                                .UniqueCode = LoadShort(accessDB, "mdo.UniqueCode")
                                .HDR_JobId = LoadString(accessDB, "mdo.JobId")
                                .CPT_Description = LoadString(accessDB, "mdo.CPT_Description")
                                .CSAAgreementID = LoadString(accessDB, "mdo.CSAAgreementID")
                                .CSM_TransportationCarrierID = LoadString(accessDB, "mdo.CSM_TransportationCarrierID")
                                .FAST_ContentID = LoadString(accessDB, "mdo.FAST_ContentID")
                                .FAST_SchedulerID = LoadString(accessDB, "mdo.FAST_SchedulerID")
                                .FAST_ReservationNumber = LoadString(accessDB, "mdo.FAST_ReservationNumber")
                                .FAST_InductionDate = LoadString(accessDB, "mdo.FAST_InductionDate")
                                .FAST_InductionTime = LoadString(accessDB, "mdo.FAST_InductionTime")
                                .HDR_LicensedUserEmail = LoadString(accessDB, "mdo.HDR_LicensedUserEmail")
                                .HDR_LicensedUsersJobNumber = LoadString(accessDB, "mdo.HDR_LicensedUsersJobNumber")
                                .HDR_SegmentingCriteria = LoadString(accessDB, "mdo.HDR_SegmentingCriteria")
                                .HDR_ZapAgentCode = LoadString(accessDB, "mdo.HDR_ZapAgentCode")
                                .TransactionID = LoadString(accessDB, "mdo.TransactionID")
                                .Mail_Owner_Identifier = LoadString(accessDB, "mdo.Mail_Owner_Identifier")
                                .MPA_PaymentMethod = LoadString(accessDB, "mdo.MPA_PaymentMethod")
                                .MPU_Descriptor = LoadString(accessDB, "mdo.MPU_Descriptor")
                                .PostagePaymentMethod = LoadString(accessDB, "mdo.PostagePaymentMethod")
                                .SEG_Description = LoadString(accessDB, "mdo.SegmentDescription")
                                .Truck_DispatchNumber = LoadString(accessDB, "mdo.Truck_DispatchNumber")
                                .Dat_Submision_Description = LoadString(accessDB, "mdo.Dat_Submision_Description")
                                .PDR_MachineID = LoadString(accessDB, "mdo.PDR_MachineID")
                                .SEG_FullService = LoadString(accessDB, "mdo.SEG_FullService")
                                .Path = LoadString(accessDB, "mdo.path")
                                ' Stored as text and converted with GetAnyBoolean, like the other
                                ' text-stored flags.
                                .IncludePreparedForMailerInformation = GetAnyBoolean(LoadString(accessDB, "mdo.IncludePreparedForMailerInformation"))

                                .FourthPartyCustomerName = LoadString(accessDB, "mdo.FourthPartyCustomerName")
                                .FourthPartyMailerID = LoadString(accessDB, "mdo.FourthPartyMailerID")

                                .ImportersReferenceType = LoadString(accessDB, "mdo.ImportersReferenceType")
                                .ImportersReference = LoadString(accessDB, "mdo.ImportersReference")
                                .ImportersTelephoneNumber = LoadString(accessDB, "mdo.ImportersTelephoneNumber")
                                .ImportersFaxNumber = LoadString(accessDB, "mdo.ImportersFaxNumber")
                                .ImportersEmailAddress = LoadString(accessDB, "mdo.ImportersEmailAddress")

                                ' AdditionalInformationforCustoms is not saved on purpose
                                .TotalPackageValue = LoadString(accessDB, "mdo.TotalPackageValue")
                                .DescriptionOfPackage = LoadString(accessDB, "mdo.DescriptionOfPackage")
                                .ContentComments = LoadString(accessDB, "mdo.ContentComments")
                                .PackageRestrictions = LoadString(accessDB, "mdo.PackageRestrictions")
                                .PackageRestrictionComments = LoadString(accessDB, "mdo.PackageRestrictionComments")
                                .CertificateNumber = LoadString(accessDB, "mdo.CertificateNumber")
                                .InvoiceNumber = LoadString(accessDB, "mdo.InvoiceNumber")
                                .PFC = LoadString(accessDB, "mdo.PFC")

                                .DoInternationalCustoms = LoadBoolean(accessDB, "mdo.DoInternationalCustoms")
                                .SenderCustomsReferenceNumber = LoadString(accessDB, "mdo.SenderCustomsReferenceNumber")
                            End With

                            ' The US correction flags are stored under the "corrOptions." prefix.
                            With .USCorrectionOptions
                                .Force_one_line = LoadBoolean(accessDB, "corrOptions.force_one_line")
                                .Lengthen_address = LoadBoolean(accessDB, "corrOptions.lengthen_address")
                                .Two_line_output = LoadBoolean(accessDB, "corrOptions.two_line_output")
                                .Upper_lower_case = LoadBoolean(accessDB, "corrOptions.upper_lower_case")
                                .Do_walk_sequence = LoadBoolean(accessDB, "corrOptions.do_walk_sequence")
                            End With


                            ' This value is adjusted after the load if it is more than 50 years
                            ' old.
                            .CorrectionDate = LoadDate(accessDB, "CACorrectionDate")

                            .SERPCorrectionVersion = LoadString(accessDB, "SERPCorrectionVersion")


                            ' The table is optional. Rows with an empty fileName are skipped, and
                            ' the rest are kept in FileNumber order. The list is cleared before
                            ' loading, so rows are never appended to a previous job's list.
                            If accessDB.DoesTableExist("mergeFileNames") Then
                                Dim q As System.Data.DataTable = accessDB.GetDataTable("Select * FROM mergeFileNames where fileName<>'' ORDER BY FileNumber")
                                .mergedFiles.clear()
                                .mergedFiles.load(q)
                            End If

                        End With

                    End If

                Catch ex As Exception
                    GenericException(ex, "IADD:2370")
                End Try

                ' Runs after both read formats, on the same open connection, so it sees the work
                ' copy whichever branch was taken.
                UpdateJobFile(accessDB)

                ' The statement has no WHERE clause, so every row in VERSION is flagged.
                accessDB.Execute("UPDATE VERSION SET workfile='Y'")

            End Using

            ' The check runs after the work copy is open and loaded, because only then is the
            ' country mode known. A failure closes the job again. A mode other than the three
            ' listed skips every subscription check.
            If ImpFile.currentCountryMode = "CA_DB" AndAlso Subscription.VerifyAnyCADataProduct = False Then
                MsgBox(Lt("Your login has not claimed a V5 Canadian subscription of the product. Please have the local manager log in to Manager Hub and assign you a subscription."), , "iAddress™")
                Close_Job()
                Return
            ElseIf ImpFile.currentCountryMode = "US_DB" AndAlso Subscription.VerifyAnyUSDataProduct = False Then
                MsgBox(Lt("Your login has not claimed a V5 US subscription of the product. Please have the local manager log in to Manager Hub and assign you a subscription."), , "iAddress™")
                Close_Job()
                Return
            ElseIf ImpFile.currentCountryMode = "INT_DB" AndAlso Subscription.VerifyAnyInternationalProduct = False Then
                MsgBox(Lt("Your account does not have international transactions."), , "iAddress™")
                Close_Job()
                Return
            End If

            ' The job's own connection is opened only after the DBOLE connection has been disposed
            ' at the end of the Using block.
            ImpFile.OpenADO()

            ' recordcount is the number of rows in addlist.
            ImpFile.recordcount = ImpFile.dbADO.getCountFromSSQL("SELECT count(*) from addlist")
            ImpFile.jobLoaded = True

            ' #12:00:00 AM# has the default date part, so this catches a SortationDate that was
            ' never set and falls back to the mailing date.
            If ImpFile.soptions.SortationDate = #12:00:00 AM# Then
                ImpFile.soptions.SortationDate = ImpFile.soptions.MailingDate
            End If

            ' DateDiff by year counts calendar-year boundaries, and an unset Date lies far more
            ' than 50 years back. An unset correction date takes the mailing date, or today if the
            ' mailing date is also unset.
            If DateDiff(DateInterval.Year, ImpFile.CorrectionDate, Now()) > 50 Then
                If DateDiff(DateInterval.Year, ImpFile.mailingDate, Now()) > 50 Then
                    ImpFile.CorrectionDate = Today()
                Else
                    ImpFile.CorrectionDate = ImpFile.mailingDate
                End If
            End If

            ' ShowFlag is called only when not in quiet mode.
            If iAddSettings.quietMode = False Then ShowFlag()

            ' Refreshes the record count, passing quietMode on to the helper.
            SetRecordCountADO(iAddSettings.quietMode)
            ' DMDLoadInfo is called with the current time.
            DMDLoadInfo(Now())


            ' LastState 2, 3 and 4 each pick a screen setup. Any other value leaves the screen as
            ' Close_Job left it.
            If ImpFile.LastState = 2 Then
                Setup_Before_Validation()
            ElseIf ImpFile.LastState = 3 Then
                Setup_After_Validation()
            ElseIf ImpFile.LastState = 4 Then
                Setup_After_Sort()
            End If

            If iAddSettings.quietMode = False Then GetFormMainMenu.Cursor = Cursors.Default
        Catch ex As Exception
            ' Error 52 gets a message about network locations, 32755 is silent, and any other
            ' error is reported under its own code. In all three cases the earlier screen state is
            ' restored.
            If Err.Number = 52 Then
                MsgBox(Lt("The file could Not be located, If it Is On a network drive make sure your computer Is connected To the network And the network computer Is turned On."), MsgBoxStyle.Information, "iAddress")
            ElseIf Err.Number = 32755 Then
                ' they hit cancel button
            Else
                GenericException(ex, "IADD:1051")
            End If
            Setup_RestoreState()
        End Try
    End Sub

End Module
