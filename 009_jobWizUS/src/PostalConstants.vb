' Sets up the job wizard's field and handling choices and gives every job in the shared JobFlow
' array its default settings. Field lists come from table columns, and each input file's mapped
' name columns appear under fixed names such as FNAM and NAME1. GetHandlingOptions asks
' GetHandlingDisplay once for each handling kind, and the IsHandling checks sort a chosen display
' string back into one of four groups. The default routines need SetJobInitialization to have
' filled slots 0 to 32 first. Their order also matters, because SetDefaultProcessingOptionsToJob
' and LoadUSSortOptions set DoSort to opposite values.
Partial Module JWiz_modSortControls

    Public Function LoadSummaryFooter() As String

        ' \par ends an RTF paragraph and the brace closes the outer RTF group, so this text comes
        ' after all other summary content.
        Dim returnString As String = "\par }"
        Return Le(returnString)

    End Function

    ''' <summary>
    ''' Fills cmb with a blank entry followed by every column of the job's selected table. Columns
    ''' that any input file maps as first name, last name, name 1 to 3 or firm name are first
    ''' renamed FNAM, LNAM, NAME1, NAME2, NAME3 and FIRM_NAME. Returns False, leaving the combo
    ''' empty, if the query or a rename fails.
    ''' </summary>
    Private Function LoadFieldsToCombo(ByRef cmb As ComboBox) As Boolean

        Dim isFnameLoaded As Boolean = False
        Dim isLNameLoaded As Boolean = False
        Dim isName1Loaded As Boolean = False
        Dim isName2Loaded As Boolean = False
        Dim isName3Loaded As Boolean = False
        Dim fnames As String = ""
        ' Cleared before the Try, so a failed load leaves no items from an earlier table.
        cmb.Items.Clear()

        Try

            ' Only the column names are used and the rows are never read, so TOP 100 just keeps
            ' the fetch small.
            Dim columnList As DataTable = dbJobWiz.GetDataTable("SELECT TOP 100 * FROM [" & JobFlow(JobNumber).selectedTable & "]")

            ' Renames change only this local DataTable, never the database. Files are applied in
            ' turn, so once a column becomes FNAM, a later file that maps the same source name no
            ' longer matches it.
            For j As Integer = 0 To JobFlow(JobNumber).jfi.Count - 1
                Dim currentFile As InputFileOptions = JobFlow(JobNumber).jfi(j)

                For Each n As DataColumn In columnList.Columns
                    ' Blank mappings are skipped so an unset option never matches a column. If the
                    ' new name already belongs to another column, the column collection raises an
                    ' error and the whole load ends in the Catch below.
                    If Not String.IsNullOrWhiteSpace(currentFile.fNameColumn) AndAlso n.ColumnName = currentFile.fNameColumn Then n.ColumnName = "FNAM"
                    If Not String.IsNullOrWhiteSpace(currentFile.lNameColumn) AndAlso n.ColumnName = currentFile.lNameColumn Then n.ColumnName = "LNAM"
                    If Not String.IsNullOrWhiteSpace(currentFile.name1Column) AndAlso n.ColumnName = currentFile.name1Column Then n.ColumnName = "NAME1"
                    If Not String.IsNullOrWhiteSpace(currentFile.name2Column) AndAlso n.ColumnName = currentFile.name2Column Then n.ColumnName = "NAME2"
                    If Not String.IsNullOrWhiteSpace(currentFile.name3Column) AndAlso n.ColumnName = currentFile.name3Column Then n.ColumnName = "NAME3"
                    If Not String.IsNullOrWhiteSpace(currentFile.US_FirmName) AndAlso n.ColumnName = currentFile.US_FirmName Then n.ColumnName = "FIRM_NAME"

                Next

            Next

            ' Index 0 stays blank, the "no citation chosen" entry that the page check expects.
            cmb.Items.Add("")
            For Each c As DataColumn In columnList.Columns
                cmb.Items.Add(c.ColumnName)
            Next
            Return True

        Catch ex As Exception
            GenericException(ex, "IADD:2014", Lt("Failed to load data fields."), Lt("Data Load Fail"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when the selected text equals the merged display string, which GetHandlingDisplay
    ''' offers only for FLT pieces in mail classes 101 and 102.
    ''' </summary>
    Friend Function IsHandlingMerged(handlingCombo As ComboBox) As Boolean
        Dim selectedItem As String = SelectedComboItem(handlingCombo)
        Return selectedItem = DISPLAY_HANDLING_MERGED
    End Function

    ''' <summary>
    ''' Covers every string GetHandlingDisplay returns for a co-tray request: co-tray, co-sack and
    ''' the combined auto/non-auto and barcode/non-barcode entries.
    ''' </summary>
    Friend Function IsHandlingCotray(handlingCombo As ComboBox) As Boolean
        Dim selectedItem As String = SelectedComboItem(handlingCombo)
        Return selectedItem = DISPLAY_HANDLING_COTRAY OrElse selectedItem = DISPLAY_HANDLING_COSACK OrElse selectedItem = DISPLAY_HANDLING_AUTONONAUTO OrElse selectedItem = DISPLAY_HANDLING_BARCODENONBARCODE
    End Function

    ''' <summary>
    ''' AUTO is what classes 100 and 101 return. BARCODE is returned where barcode wording is used,
    ''' that is LTR and FLT in class 102 and FLT in class 103.
    ''' </summary>
    Friend Function IsHandlingAuto(handlingCombo As ComboBox) As Boolean
        Dim selectedItem As String = SelectedComboItem(handlingCombo)
        Return selectedItem = DISPLAY_HANDLING_AUTO OrElse selectedItem = DISPLAY_HANDLING_BARCODE
    End Function

    ''' <summary>
    ''' PRESORT and NONPRESORT count as non-automation here. MPC and IRG pieces, which only ever get
    ''' PRESORT, therefore read as non-automation, as does the presort fallback from
    ''' GetHandlingOptions.
    ''' </summary>
    Friend Function IsHandlingNonAuto(handlingCombo As ComboBox) As Boolean
        Dim selectedItem As String = SelectedComboItem(handlingCombo)
        Return selectedItem = DISPLAY_HANDLING_NONAUTO OrElse selectedItem = DISPLAY_HANDLING_NONBARCODE OrElse selectedItem = DISPLAY_HANDLING_PRESORT OrElse selectedItem = DISPLAY_HANDLING_NONPRESORT
    End Function

    ''' <summary>
    ''' The handlings that GetHandlingDisplay names for a piece type (display text), class and tray,
    ''' in its order: merged, co-tray, automation, non-automation. Pieces it names none for (the
    ''' Ground Advantage parcels) are presorted.
    ''' </summary>
    Friend Function GetHandlingOptions(pieceType As String, mailClass As Short, trayType As String) As List(Of String)
        Dim options As New List(Of String)
        ' Example: FLT, class 102, tray "T" gives MERGED, COTRAY, BARCODE, NONBARCODE, and with
        ' any other tray the second entry is COSACK. LTR in class 102 gives BARCODENONBARCODE,
        ' BARCODE, NONBARCODE, because its merged request returns empty.
        For Each handling As String In New String() {
                GetHandlingDisplay(pieceType, mailClass, trayType, True, False, False, False),
                GetHandlingDisplay(pieceType, mailClass, trayType, False, True, False, False),
                GetHandlingDisplay(pieceType, mailClass, trayType, False, False, True, False),
                GetHandlingDisplay(pieceType, mailClass, trayType, False, False, False, True)}
            ' Empty answers are dropped and repeats collapse. MPC returns PRESORT for all four
            ' calls, which leaves a single entry.
            If handling <> String.Empty AndAlso Not options.Contains(handling) Then options.Add(handling)
        Next
        ' Reached when no call matched, for example CRD in class 101 or an unknown piece type.
        If options.Count = 0 Then options.Add(DISPLAY_HANDLING_PRESORT)
        Return options
    End Function

    ''' <summary>
    ''' Maps a piece type, a mail class and one requested handling to its display text, or to
    ''' String.Empty when that combination has no such handling. Flags are tested in the order
    ''' merged, co-tray, auto, non-auto, so if several are True the first one wins.
    ''' </summary>
    Private Function GetHandlingDisplay(pieceType As String, mailClass As Short, trayType As String, isMerged As Boolean, isCotray As Boolean, isAuto As Boolean, isNonAuto As Boolean) As String
        Select Case pieceType
            Case DISPLAY_PIECETYPE_CRD
                ' CRD is answered only for class 100; every other class falls through to
                ' String.Empty.
                If mailClass = 100 Then
                    If isCotray Then Return DISPLAY_HANDLING_AUTONONAUTO
                    If isAuto Then Return DISPLAY_HANDLING_AUTO
                    If isNonAuto Then Return DISPLAY_HANDLING_NONAUTO
                End If

            Case DISPLAY_PIECETYPE_LTR
                If mailClass = 100 Then
                    If isCotray Then Return DISPLAY_HANDLING_AUTONONAUTO
                    If isAuto Then Return DISPLAY_HANDLING_AUTO
                    If isNonAuto Then Return DISPLAY_HANDLING_NONAUTO
                ElseIf mailClass = 101 Then
                    If isCotray Then Return DISPLAY_HANDLING_AUTONONAUTO
                    If isAuto Then Return DISPLAY_HANDLING_AUTO
                    If isNonAuto Then Return DISPLAY_HANDLING_NONAUTO
                ElseIf mailClass = 102 Then
                    ' Class 102 letters use barcode wording instead of auto/non-auto.
                    If isCotray Then Return DISPLAY_HANDLING_BARCODENONBARCODE
                    If isAuto Then Return DISPLAY_HANDLING_BARCODE
                    If isNonAuto Then Return DISPLAY_HANDLING_NONBARCODE
                End If

            Case DISPLAY_PIECETYPE_FLT
                If mailClass = 100 Then
                    If isCotray Then Return DISPLAY_HANDLING_COTRAY
                    If isAuto Then Return DISPLAY_HANDLING_AUTO
                    If isNonAuto Then Return DISPLAY_HANDLING_NONAUTO
                ElseIf mailClass = 101 Then
                    ' A merged choice exists only here and for FLT class 102.
                    If isMerged Then Return DISPLAY_HANDLING_MERGED
                    If isCotray Then Return DISPLAY_HANDLING_COTRAY
                    If isAuto Then Return DISPLAY_HANDLING_AUTO
                    If isNonAuto Then Return DISPLAY_HANDLING_NONAUTO
                ElseIf mailClass = 102 Then
                    If isMerged Then Return DISPLAY_HANDLING_MERGED
                    ' trayType is consulted only in this spot. The value "T" gives co-tray, and
                    ' any other value, including Nothing, gives co-sack on the next line.
                    If isCotray AndAlso trayType = "T" Then Return DISPLAY_HANDLING_COTRAY
                    If isCotray Then Return DISPLAY_HANDLING_COSACK
                    If isAuto Then Return DISPLAY_HANDLING_BARCODE
                    If isNonAuto Then Return DISPLAY_HANDLING_NONBARCODE
                ElseIf mailClass = 103 Then
                    If isCotray Then Return DISPLAY_HANDLING_COSACK
                    If isAuto Then Return DISPLAY_HANDLING_BARCODE
                    ' Class 103 flats have no merged choice, and their non-auto request answers
                    ' PRESORT rather than NONAUTO.
                    If isNonAuto Then Return DISPLAY_HANDLING_PRESORT
                End If

            Case DISPLAY_PIECETYPE_MPC, DISPLAY_PIECETYPE_IRG
                ' Returns PRESORT whatever the flags are, even when all four are False.
                Return DISPLAY_HANDLING_PRESORT

        End Select

        Return String.Empty
    End Function

    ''' <summary>
    ''' Lists the fields of dt to offer: an optional blank first, then one fixed name for each name
    ''' role that any input file maps, then dt's other columns in table order. Columns an input file
    ''' maps and columns IsFieldAddress reports are left out. dt itself is not changed.
    ''' </summary>
    Public Function BuildFieldItemsList(ByRef dt As DataTable, IncludeBlank As Boolean) As List(Of String)
        Dim hasFNAM, hasLNAM, hasName1, hasName2, hasName3, hasFIRM_NAME As Boolean
        Dim accountedFor As String = String.Empty
        Dim fieldItems As New List(Of String)
        If IncludeBlank Then fieldItems.Add(String.Empty)

        ' Reads the first numFiles entries of jfi. Each mapped column is wrapped in pipes so the
        ' check below matches whole names only: "|City|" is not found inside "|City2|".
        For i As Integer = 0 To JobFlow(JobNumber).numFiles - 1
            Dim cInputFile As InputFileOptions = JobFlow(JobNumber).jfi(i)
            ' Name roles set a flag so their fixed name is listed once, however many files map it.
            ' The source column still goes into accountedFor so it is not listed again under its
            ' own name.
            If cInputFile.fNameColumn <> "" Then accountedFor &= "|" & cInputFile.fNameColumn & "|" : hasFNAM = True
            If cInputFile.lNameColumn <> "" Then accountedFor &= "|" & cInputFile.lNameColumn & "|" : hasLNAM = True
            If cInputFile.name1Column <> "" Then accountedFor &= "|" & cInputFile.name1Column & "|" : hasName1 = True
            If cInputFile.name2Column <> "" Then accountedFor &= "|" & cInputFile.name2Column & "|" : hasName2 = True
            If cInputFile.name3Column <> "" Then accountedFor &= "|" & cInputFile.name3Column & "|" : hasName3 = True
            If cInputFile.US_FirmName <> "" Then accountedFor &= "|" & cInputFile.US_FirmName & "|" : hasFIRM_NAME = True
            ' Address, location, language, bagBun, country and dmc columns are only recorded as
            ' taken, and nothing stands in for them in the list.
            If cInputFile.add1Column <> "" Then accountedFor &= "|" & cInputFile.add1Column & "|"
            If cInputFile.add2Column <> "" Then accountedFor &= "|" & cInputFile.add2Column & "|"
            If cInputFile.cityColumn <> "" Then accountedFor &= "|" & cInputFile.cityColumn & "|"
            If cInputFile.cityStateColumn <> "" Then accountedFor &= "|" & cInputFile.cityStateColumn & "|"
            If cInputFile.cityStateZipColumn <> "" Then accountedFor &= "|" & cInputFile.cityStateZipColumn & "|"
            If cInputFile.languageColumn <> "" Then accountedFor &= "|" & cInputFile.languageColumn & "|"
            If cInputFile.stateColumn <> "" Then accountedFor &= "|" & cInputFile.stateColumn & "|"
            If cInputFile.zipCodeColumn <> "" Then accountedFor &= "|" & cInputFile.zipCodeColumn & "|"
            If cInputFile.US_AddressUrbanizationColumn <> "" Then accountedFor &= "|" & cInputFile.US_AddressUrbanizationColumn & "|"
            If cInputFile.bagBunColumn <> "" Then accountedFor &= "|" & cInputFile.bagBunColumn & "|"
            If cInputFile.countryColumn <> "" Then accountedFor &= "|" & cInputFile.countryColumn & "|"
            If cInputFile.dmcColumn <> "" Then accountedFor &= "|" & cInputFile.dmcColumn & "|"
        Next

        ' Fixed names come in this order, ahead of the table's other columns, whatever order the
        ' files are in.
        If hasFNAM Then fieldItems.Add("FNAM")
        If hasLNAM Then fieldItems.Add("LNAM")
        If hasName1 Then fieldItems.Add("NAME1")
        If hasName2 Then fieldItems.Add("NAME2")
        If hasName3 Then fieldItems.Add("NAME3")
        If hasFIRM_NAME Then fieldItems.Add("FIRM_NAME")

        For m As Integer = 0 To dt.Columns.Count - 1
            Dim colName As String = dt.Columns(m).ColumnName
            ' InStr returns a 1-based position or 0, and any nonzero result counts as True, so a
            ' column found anywhere in accountedFor is skipped.
            If InStr(accountedFor, "|" & colName & "|") Then Continue For

            ' A column that no file maps can still be left out if IsFieldAddress reports it.
            If Not IsFieldAddress(colName) Then fieldItems.Add(colName)
        Next

        Return fieldItems

    End Function

End Module

''' <summary>
''' Field-count caps, adding fields to the work table, and the per-job defaults for every JobFlow
''' entry.
''' </summary>
Module modUSJwizUtilities

    ''' <summary>
    ''' Returns the last column index, not the count, capped at 200: 5 columns give 4 and 250 give
    ''' 200. A table with no columns gives -1, so a loop from 0 to the result does not run.
    ''' </summary>
    Public Function getMaxNumberOfFields(ByVal dataTable As DataTable) As Integer
        Dim retValue As Integer = 0

        If (dataTable.Columns.Count - 1) < 200 Then
            retValue = (dataTable.Columns.Count - 1)
        Else
            retValue = 200
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' The same cap for an open recordset (modGuessCode's column searches): the last field index,
    ''' at most 200.
    ''' </summary>
    Public Function getMaxNumberOfFields(ByRef rs As ADODB.Recordset) As Integer
        ' An empty Fields collection yields -1 here as well.
        If rs.Fields.Count - 1 < 200 Then
            Return rs.Fields.Count - 1
        Else
            Return 200
        End If
    End Function

    ''' <summary>
    ''' Adds a text field of the given size to the work table addlist unless it is there already:
    ''' the work recordset and database are closed, the field is added and addlist is opened again.
    ''' </summary>
    Public Sub CreateNewDatabaseField(ByRef newField As String, ByRef newsize As Short)
        ' Checked before anything is closed, so an existing field costs no reopen and the
        ' recordset stays open.
        If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, newField) Then Exit Sub

        ' The recordset is closed before the database it came from.
        impfile.rstemp.Close()
        impfile.dbTemp.Close()
        INDICATORS(True, True, False, Lt("Creating New Field ") & newField & "...", 0)

        ' Opened again from impfile.WorkName; the old dbTemp object is replaced rather than
        ' reused.
        impfile.dbTemp = DBADO.OpenDatabase(impfile.WorkName)
        impfile.dbTemp.CreateFieldInTable("addlist", newField, ADOX.DataTypeEnum.adVarWChar, newsize)
        ' rstemp becomes a new recordset on addlist, so any code still holding the earlier object
        ' holds a closed one. If CreateFieldInTable throws, nothing here catches it and rstemp
        ' stays closed.
        impfile.rstemp = impfile.dbTemp.OpenRecordSet("addlist")

        ' Clears the progress text shown at the start.
        INDICATORS(False, False, False, "", 0)
    End Sub

    'Set Defaults to Job
    Public Sub SetJobInitialization()
        Dim i As Short

        ' Fills indices 0 to 32 with fresh JobFlowClass objects and discards any earlier settings.
        ' The SetDefault routines below dereference these slots, so this one runs first.
        For i = 0 To 32
            JobFlow(i) = New JobFlowClass
        Next i
    End Sub

    ''' <summary>
    ''' Set default processing options for each job in JobWiz
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDefaultProcessingOptionsToJob()
        Dim i As Short

        For i = 0 To 32
            With JobFlow(i)
                ' These three start off here, but LoadUSSortOptions sets DoSort back to True.
                ' SetDefaultUSCorrectionOptionsToJob also replaces usCorrectionOption with a new
                ' object, so whichever routine runs last decides the values.
                .usCorrectionOption.DoCorrection = False
                .USSortOptions.DoSort = False
                .moveUpdateOption.NcoaDoNcoa = False
            End With
        Next i
    End Sub

    ''' <summary>
    ''' Set default corrections for each job in JobWiz
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDefaultUSCorrectionOptionsToJob()

        ' Walks the whole array by its length rather than the fixed 0 to 32 used elsewhere, and
        ' every element must be non-Nothing.
        Dim i As Integer = JobFlow.Length - 1

        For idx As Integer = 0 To i
            ' A new object per job, so no correction settings carry over from before or are shared
            ' between jobs.
            JobFlow(idx).usCorrectionOption = New USCorrectionOptions()
            LoadUSCorrectionOptions(JobFlow(idx))
        Next idx

    End Sub

    Private Sub LoadUSCorrectionOptions(ByRef job As JobFlowClass)
        ' Each flag is read through GetCorrectionOptionBoolean under its own key, with False
        ' passed as the second argument.
        job.usCorrectionOption.Upper_lower_case = GetCorrectionOptionBoolean("UpperLowerCase", False)
        job.usCorrectionOption.Two_line_output = GetCorrectionOptionBoolean("TwoLine", False)
        job.usCorrectionOption.Force_one_line = GetCorrectionOptionBoolean("OneLine", False)
        job.usCorrectionOption.Lengthen_address = GetCorrectionOptionBoolean("LengthenAddress", False)
        job.usCorrectionOption.Do_walk_sequence = GetCorrectionOptionBoolean("DoWalkSequence", False)
        job.usCorrectionOption.Use_preferred_city_name = GetCorrectionOptionBoolean("UsePrefCityName", False)
    End Sub

    'Default all settings for US Sort Options
    Public Sub SetDefaultSortOptionsToJob()
        ' For Each covers every array element, and a Nothing slot would fail on the first
        ' dereference in LoadUSSortOptions.
        For Each job As JobFlowClass In JobFlow
            LoadUSSortOptions(job)
        Next
    End Sub

    ''' <summary>
    ''' Default all settings for US Sort Options
    ''' </summary>
    ''' <param name="job"></param>
    ''' <remarks></remarks>
    Private Sub LoadUSSortOptions(ByRef job As JobFlowClass)
        'Adds a default export option to a job
        job.automationExportOption.RptExport = ""

        'Create a new 'destination' file options for the job
        job.mdo = New EFileOptions()

        ' Gives every sort setting a fixed starting value, with DoSort and NewCSort starting True.
        ' Groups(1) to Groups(3) get Max and Min of -1 while Groups(0) gets 0 further down, so
        ' Groups must have at least four elements.
        With job.USSortOptions
            .UncodedAsSinglePiece = False
            .DoSort = True
            .NewMDSort = False
            .NewCSort = True
            .UseCertificationCycle = ""
            .ForceSortProduct = ""
            .SimpleCotrayed = False
            .SimpleCarrierRoute = False
            .SimpleCarrierRouteAutomation = False
            .SimpleCarrierRouteMachinable = False
            .SimpleCarrierRouteNonMachinable = False
            .SimpleAutomation = False
            .SimplePresort = False
            .SimpleMachinable = False
            .SimpleNonMachinable = False
            .SimpleVariablePiece = False
            .SimpleNonAutomation = False
            .UsInCounty = False
            ' Each party gets its own new Customer, so no two jobs share a party object.
            .PermitHolder = New Customer
            .MailingAgent = New Customer
            .PreparedFor = New Customer
            .ManifestSequence = ""
            .PostageType = ""
            .StampPrice = 0
            .MeterSerialNumber = ""
            .ChargebackCode = ""
            .OrigCity = String.Empty
            .OrigState = String.Empty
            .OrigZip = String.Empty
            .OrigLocale = String.Empty
            .PubRideAlong = 0
            .PieceWeight = 0
            .PubRAWeight = 0
            .PieceLength = 0
            .PubRALength = 0
            .PieceHeight = 0
            .PubRAHeight = 0
            .PieceThickness = 0
            .PubRAThickness = 0
            .PieceType = ""
            .ParcelType = ""
            .UseIMB = False
            .UseWhichIMB = ""
            .ImbEncode = False
            .USContainerTypeCode = ""
            .Groups(1).Max = -1
            .Groups(1).Min = -1
            .Groups(2).Max = -1
            .Groups(2).Min = -1
            .Pallets = False
            .PalletLayerMax = ""
            .PalletMaxLinearFeet = 0
            .PalletMaxWeight = 0
            .Groups(3).Max = -1
            .Groups(3).Min = -1
            .AllowOverFlow = False
            .EmmTray1 = False
            .EmmTray2 = False
            .CoBundling = False
            .CoTraying = False
            .Merged = False
            .CityState = False
            .FivePercent = False
            .BundlesOnPallets = False
            .PiecesOnPallets = False
            .PalletReallocationToSCF = False
            .PalletReallocationToADC = False
            .PalletReallocationToASFBMC = False
            .Automation = False
            .Presorted = False
            .Machinable = False
            .MailClass = 0
            .ContentMarketing = False
            .PackageHandling = ""
            .MailSplits = ""
            .FlatDoesntQualifyMachinable = False
            .AllowPeriodicalSixPieceCarrierRouteTray = False
            .AllowPeriodicalPresortSixPieceTray = False
            .ForceSortType = ""
            .CarrierRouteSequence = ""
            .SuppressOptional3DGPallet = False
            .USPalletReallocation = ""
            .USMakePallets = False
            .MakeFSFPallets = False
            .MetroPallets = False
            .MergedFlatsInSacks = False
            .MergedBundlesOnPallets = False
            .FivePercent = False
            .PeriodicalOptionalTrayPrep = False
            .USAlternateBundleLevel = ""
            .USAlternateBundleMax = 0
            .USAlternateBundleMin = 0
            .USAlternateTrayLevel = ""
            .USAlternateTrayType = ""
            .USAlternateTrayMax = 0
            .USAlternateTrayMin = 0
            .USAlternatePalletLevel = ""
            .USAlternatePalletMax = 0
            .USAlternatePalletMin = 0
            .BundleFSSMaxThickness = 0
            .BundleCRMaxThickness = 0
            .BundleOtherMaxThickness = 0
            .NoMinPalletMin = 0
            .ConvertSmallPalletsToSacks = False
            .USDoMacSizing = False
            .USMacWeight = ""
            .USMacThickness = ""
            .USMacLength = ""
            .USMacHeight = ""
            .CAPSAccountNumber = ""
            .USExportFileName = ""
            .USExportFileType = ""
            .USExportFixedLenghtTemplate = ""
            .USExportPaveFile = False
            .Profit_nonProfit = Le("PROFIT")
            .NonProfitNumber = ""
            .Groups(0).Max = 0
            .Groups(0).Min = 0
            .FirmBundleMin = 0
            .USDADC = ""
            .USDNDC = ""
            .USDSCF = ""
            .USDDU = ""
            .DMMRef = ""
            .DoMailDat = False
            .DoShippingServicesFile = False
            .ServiceTypeCodeF = ""
            .ServiceTypeCodeB = ""
            .EsInsurance = 0
            .EsSignatureConfirmation = False
            .EsUSPSTracking = False
            .PubTitle = ""
            .PubEditionCode = ""
            .PubIssueDate = ""
            .ScienceOfAgriculture = ""
            .LimitedCirculation = ""
            .News = False
            .Classroom = ""
            .PercentAdvertising = 0
            .VerifyBundles = ""
            .VerifyContainers = ""
            .VerifyPallets = ""
        End With

        'Set the default for report production
        With job.printLabelsOptionUS
            ' All label sizes, margins and page settings start at 0 and all paths empty, except
            ' the facing slip height and width.
            .PrintAllLabels = False
            .PalletPlacardPDF = ""
            .ContainerBagPDF = ""
            .PackageTagPDF = ""
            .PackageZebraPrinter = ""
            .US_Package_Label_Height = 0
            .US_Package_Label_Width = 0
            .US_Package_Label_Template = ""
            .US_Package_Label_Start = 0
            .US_Package_Label_End = 0
            .US_Package_PageColumns = 0
            .US_Package_PageRows = 0
            .US_Package_PageColumnSpacing = 0
            .US_Package_PageRowSpacing = 0
            .US_Package_PageTopMargin = 0
            .US_Package_PageLeftMargin = 0
            .US_Package_PageOrientation = 0
            .US_Package_PageSize = 0
            .US_Package_Label_Endorsement = ""
            .US_Tray_Label_Height = 0
            .US_Tray_Label_Width = 0
            .US_Tray_Margin_Left = 0
            .US_Tray_Margin_Top = 0
            .US_Facing_Slip_Height = 5
            .US_Facing_Slip_Width = 7.5000001816079
        End With

        With job.printReportsOptionUS
            ' Every report starts switched off, with no copies, printer or save path.
            .printAllReportsTo = ""
            .ExportPaveFile = False
            .ExportCassFile = False
            .CertReport = False
            .DoQualificationReport = False
            .QualificationReportCopies = 0
            .QualificationReportPrinterName = ""
            .QualificationReportPrinterTray = 0
            .QualificationReportSave = ""
            .doProductionReport = False
            .ProductionReportCopies = 0
            .ProductionReportSave = ""
            .doManifestReport = False
            .ManifestReportCopies = 0
            .ManifestReportPrinterName = ""
            .ManifestReportPrinterTray = 0
            .ManifestReportSave = ""
            .doStatementMailingReport = False
            .StatementOfMailingReportCopies = 0
            .StatementOfMailingReportPrinterName = ""
            .StatementOfMailingReportPrinterTray = 0
            .StatementOfMailingReportSave = ""
            .StatementOfMailingReportCopiesPDF = 0
            .StatementOfMailingReportSavePDF = ""
            .doPostageStatements = False
            .PostageStatementCopies = 0
            .PostageStatementPrinterName = ""
            .PostageStatementPrinterTray = 0
            .PostageStatementSave = ""
            .PostageSequenceOverride = ""
            .PostagePrintedName = ""
            .PostagePrintedTelephone = ""
            .doPeriodicalReport = False
            .PeriodicalReportCopies = 0
            .PeriodicalReportSave = ""
            .doDropShipReport = False
            .DropShipReportCopies = 0
            .DropShipReportSave = ""
            .DropShipEvaluationCopies = 0
            .DropShipEvaluationSave = ""
            .doValidationReport = False
            .ValidationReportCopies = 0
            .ValidationReportSave = ""
            .ValidationReportPDFSave = ""
            .doCass3553Report = False
            .Cass3553ReportCopies = 0
            .Cass3553ReportSave = ""
            .DeliveryReportCopies = 0
            .DeliveryReportSave = ""
            .ContainerReportCopies = 0
            .ContainerReportSave = ""
        End With
    End Sub

    'Default duplicate, formatting and export settings for each job
    Public Sub SetDefaultExtraOptionsToJob()
        Dim i As Short

        ' Uses the fixed range 0 to 32, so SetJobInitialization must have run first.
        For i = 0 To 32
            With JobFlow(i).dupeOption
                ' Duplicate matching starts on address 1, address 2, checkProv and checkPC, and
                ' leaves city and all name fields off.
                .checkAddress1 = True
                .checkAddress2 = True
                .checkCity = False
                .checkProv = True
                .checkPC = True
                .checkFname = False
                .checkLname = False
                .checkName1 = False
                .checkName2 = False
                .checkName3 = False
                .percentMatch = 75
                .partialName = True
                .ignoreRural = True
                .blankNamesAreDupes = True
                .performPreCorrection = True
                .exportCommon = False
                .exportDupes = True
                .exportDuplicate = False
                .commonReportFilename = String.Empty
                .dupeReportFilename = String.Empty
                .quickDupe = True
            End With
            With JobFlow(i).fieldFormattingOption
                .ruleCapitalization = True
            End With
            ' Add appends, so each call adds one more all-inclusive export entry to RegularExport
            ' instead of replacing the list, and LoadUSSortOptions does not clear it.
            JobFlow(i).automationExportOption.RegularExport.Add(New ExportOptions() With {.exportIncludeAllFields = True, .exportValidAddress = True, .exportCorrectedAddress = True, .exportUncorrectable = True})
        Next i
    End Sub
End Module
