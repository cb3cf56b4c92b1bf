' Builds the bilingual Statement of Mailing report for a sorted job and returns an empty string on
' success or a translated error message on failure. It opens the job's work database and reads the
' restructure total, the address-accuracy percentage, the bundle count and, for some mail types, a
' list of per-service entries. It then fills the named fields of a BackGroundReport one by one.
' Pricing follows one of three branches: machineable, fixed-thickness PCT, or per-service entries.
' Each insert returns an error string that is collected and checked only after the database and
' report are closed. With Option Compare Text, the "" comparisons below ignore case.
Option Compare Text

Imports System.Collections.Generic
Imports CanPocadCLI
Imports CanPocadCLI2
Imports CanPocadCLI3
Imports CanPocadCLI4
Imports lormeza
Imports belrorix
Imports USZip4CLI
Imports AddressMiner.StringUtilities
Imports CanlcpCLI
Imports CANLCPRPT64
Imports System.Management
Imports AddressMiner.frmMessageBox
Imports System.IO.Compression
Imports System.Text
Imports jobWiz64
Imports jobWizUS64
Imports System.Net.Http
Imports iAddress.modAutomationDisplay
Imports PdfSharp
Imports QRC
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports ThoughtWorks.QRCode.Codec
Imports System.Drawing.Drawing2D
Imports USPaveCLI
Imports AddressMiner
Imports iAddress.modCASortUtils
Imports iAddress.modDatabase
Imports iAddress.modInternationalization
Imports iAddress.modSortDB
Imports iAddress.modCorrectionReports
Imports iAddress.modSTDRecordSetUtils
Imports iAddress.modStandardUtils
Imports iAddress.modLCPLIST
Imports iAddress.modParamConstant
Imports iAddress.modCASortPrint

Partial Module modCASort

    ''' <summary>
    ''' The caller takes an empty return as success and any other text as the message to show.
    ''' doFrench chooses the French or English report layout and the French or English service
    ''' labels. The function reads sortDetails and ImpFile but does not change them; it only changes
    ''' its local copy of the service entries.
    ''' </summary>
    Private Function GenerateSOMReportInner2016(ByRef sortDetails As CASortDetails, ByVal doFrench As Boolean) As String


        ' These running totals start at zero and are filled by whichever pricing branch runs. The
        ' tax, phantom and total fields at the end read them, so every branch must leave them set.
        Dim postageTotal As Double
        Dim totalWeight As Double
        Dim serviceCostTotal As Double
        Dim serviceWeightTotal As Double

        ' pieceCount becomes NUM_PIECES and the divisor of the average price; servicePieceCount
        ' and restructuredPieceCount feed only the per-service totals rows.
        Dim pieceCount As Integer
        Dim servicePieceCount As Integer
        Dim restructuredPieceCount As Integer

        ' Starts as an empty array rather than Nothing, so the errorStrings.Length test further
        ' down is safe when no service entries were built.
        Dim errorStrings As ServiceEntry() = New ServiceEntry() {}
        Dim pctPostalValid As Double
        Dim strBuilderErrors As New System.Text.StringBuilder

        Dim restructureCount As Integer = 0

        ' The same ID is passed as all three report identifiers, so the French and English layouts
        ' are separate report definitions.
        Dim reportID As String = If(doFrench, "CA_SOM_FR", "CA_SOM_EN")

        Try

            ' The work database is opened read-write, and every query and report insert below goes
            ' through this one connection until the Using block ends.
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")

                If ImpFile.CASortOptions.restructure Then
                    ' sum() over no bundle rows yields a single NULL row, which the DBNull test
                    ' skips, so restructureCount stays 0.
                    Dim dtRestructure As DataTable = db.GetDataTable("select sum(restructure) as t from bundle")
                    If dtRestructure.Rows.Count > 0 AndAlso Not IsDBNull(dtRestructure.Rows(0).Item("t")) Then
                        restructureCount = CInt(dtRestructure.Rows(0).Item("t"))
                    End If

                End If

                ' A negative result is treated as "not available" and replaced by the fixed
                ' fallback of 56, which is later printed as "56%" in ADDRESS_ACCURACY.
                pctPostalValid = GetPercentValid(db)
                If pctPostalValid < 0 Then
                    pctPostalValid = 56  'CanDefaultValidPct
                End If

                ' Service entries are needed only when pieces are not machineable or their
                ' thickness varies. They are skipped when the whole file is uncoded, and for
                ' fixed-thickness PCT_MAN, which is priced by its own branch below.
                If Not isMachineable(sortDetails.mailType) OrElse sortDetails.variableThickness Then
                    If Not ImpFile.allUncoded AndAlso Not (sortDetails.mailType = MailingTypeConstant.PCT_MAN AndAlso Not sortDetails.variableThickness) Then
                        errorStrings = GetSOMServiceEntries2016(db, sortDetails)


                        ' A failed build returns before the report is created, and the Using block
                        ' still disposes the database.
                        If Not IsAllocated(errorStrings) Then

                            Return Lt("Failed to generate service entries list.")
                        End If
                    End If
                End If

                ' The mailer's details are gathered in advance. Note that the numbering does not
                ' match the report fields: MAILED_BY_1 gets the customer name (entryMailedBy2),
                ' and the CPC number (entryMailedBy1) goes to MAILED_BY_CUST.
                Dim entryMailedBy1 As String = ImpFile.company.CPCNumber
                Dim entryMailedBy2 As String = ImpFile.company.CustomerName
                Dim entryMailedBy3 As String = ImpFile.company.Address
                Dim entryMailedBy4 As String = ImpFile.company.City & " " & ImpFile.company.ProvState & "  " & ImpFile.company.PCZip
                Dim entryMailedBy5 As String = PhoneFormatV2(ImpFile.company.Telephone)

                Dim intNbBundles As Integer = 0
                ' The bundle count is read before the report opens. The machineable branch later
                ' resets it to 0, so NUM_BUNDLES shows 0 for those jobs.
                Using cmd As New OleDb.OleDbCommand("SELECT count(bundle) as bundlecount from BUNDLE", db.connection)
                    Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        If reader.Read Then
                            intNbBundles = FVI(reader, "bundlecount")
                        End If
                    End Using
                End Using

                ' The report is keyed by the mailing date in SQL form. If it fails to initialize,
                ' the method returns before inserting any field.
                Using report As New BackGroundReport(db, reportID, reportID, reportID, GetDateSql(ImpFile.mailingDate))

                    If Not report.IsInitialized Then
                        Return Lt("Failed to initialize report.")
                    End If
                    ' Inside this With block, members written with a leading dot come from
                    ' sortDetails. ImpFile members are always named in full.
                    With sortDetails
                        ' Every InsertValue result is appended to strBuilderErrors. An empty
                        ' result adds nothing, so the builder holds text only when some field
                        ' could not be mapped.
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BY_1", entryMailedBy2, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BY_2", entryMailedBy3, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BY_3", entryMailedBy4, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BY_4", entryMailedBy5, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BY_CUST", entryMailedBy1, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BEHALF_1", ImpFile.mailOnBeHalf.CustomerName, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BEHALF_2", ImpFile.mailOnBeHalf.Address, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BEHALF_3", ImpFile.mailOnBeHalf.City & " " & ImpFile.mailOnBeHalf.ProvState & " " & ImpFile.mailOnBeHalf.PCZip, False))
                        strBuilderErrors.Append(report.InsertValue(db, "MAILED_BEHALF_CUST", ImpFile.mailOnBeHalf.CPCNumber, False))

                        ' The paid-by fields are always written blank.
                        strBuilderErrors.Append(report.InsertValue(db, "PAID_BY", "", False))
                        strBuilderErrors.Append(report.InsertValue(db, "PAID_BY_CUST", "", False))

                        ' Both conditions are evaluated because And is used. A SOM ID and plan
                        ' file are printed only when a mailing plan ID is set and the mail type is
                        ' not an NDG sort.
                        If Not ImpFile.CASortOptions.mailingPlanID = "" And Not IsNDGSort(CStr(.mailType)) Then
                            ' This tests the sort type in the options, not .mailType. A
                            ' machineable sort type prints N/A even when a plan is present.
                            If isMachineable(ImpFile.CASortOptions.sortType) Then
                                strBuilderErrors.Append(report.InsertValue(db, "SOM_ID", Lt("N/A"), False))
                            Else
                                strBuilderErrors.Append(report.InsertValue(db, "SOM_ID", ImpFile.SOMId, False))
                            End If

                            strBuilderErrors.Append(report.InsertValue(db, "MAILING_PLAN_FILE", .MailingPlanFile, False))
                        Else
                            strBuilderErrors.Append(report.InsertValue(db, "SOM_ID", Lt("N/A"), False))
                            strBuilderErrors.Append(report.InsertValue(db, "MAILING_PLAN_FILE", Lt("N/A"), False))
                        End If

                        strBuilderErrors.Append(report.InsertValue(db, "OUTLET", .CityOfDeposit & " " & .ProvinceOfDeposit & " " & .PCOfDeposit & " " & .SiteNumberOfDeposit, False))

                        strBuilderErrors.Append(report.InsertValue(db, "CONTRACT_NUMBER", ImpFile.mailOnBeHalf.ContractCPCNumber, False))
                        strBuilderErrors.Append(report.InsertValue(db, "CUSTOMER_REFERENCE", ImpFile.JOBNAME, False))
                        strBuilderErrors.Append(report.InsertValue(db, "DATE_OF_MAILING", FormatDateTimeString(.mailingDate, "yyyy-MM-dd"), False))
                        strBuilderErrors.Append(report.InsertValue(db, "RUN_DATE_OF_MAILING", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), False))
                        ' The version line and the serial on the next line are fixed text in this
                        ' method, so changing them means editing these literals.
                        strBuilderErrors.Append(report.InsertValue(db, "SOFTWARE_VERSION", "iAddress  - " & C.SERPVersionTextOnStatementOfMailing & " SERP Recognized / Reconnu du PERL Expires 2026-01-09", False))
                        strBuilderErrors.Append(report.InsertValue(db, "DMD_SERIAL", "P3102025561101", False))
                        strBuilderErrors.Append(report.InsertValue(db, "FILE_NAME", .InputFileName, False))

                        If Not isMachineable(CStr(.mailType)) Then
                            ' The DMC code and the database validity range apply only to
                            ' non-machineable mail; machineable jobs get N/A in all three fields.
                            strBuilderErrors.Append(report.InsertValue(db, "DMC", DMDDMACcode(.mailingDate, .Restructure), False))
                            strBuilderErrors.Append(report.InsertValue(db, "DB_VALID_FROM", GetStandardDateTextFromDate(ImpFile.dmdValidFrom), False))
                            strBuilderErrors.Append(report.InsertValue(db, "DB_VALID_TO", GetStandardDateTextFromDate(ImpFile.dmdValidTo), False))
                        Else
                            strBuilderErrors.Append(report.InsertValue(db, "DMC", Lt("N/A"), False))
                            strBuilderErrors.Append(report.InsertValue(db, "DB_VALID_FROM", Lt("N/A"), False))
                            strBuilderErrors.Append(report.InsertValue(db, "DB_VALID_TO", Lt("N/A"), False))
                        End If

                        ' MOD: MCIT-234 CO 2021 Changes
                        If Not ImpFile.hasCorrection Then
                            strBuilderErrors.Append(report.InsertValue(db, "ADDRESS_ACCURACY_EXPIRY_DATE", Lt("N/A"), False))
                            strBuilderErrors.Append(report.InsertValue(db, "ADDRESS_ACCURACY", Lt("N/A"), False))
                        Else
                            ' The accuracy expiry is one year after the correction date stored in
                            ' the database, formatted as yyyy-MM-dd. The percentage comes from
                            ' pctPostalValid, possibly the 56 fallback.
                            Dim dtAddressValidated = LoadDate(db, "CACorrectionDate").AddYears(1)
                            strBuilderErrors.Append(report.InsertValue(db, "ADDRESS_ACCURACY_EXPIRY_DATE", dtAddressValidated.ToString("yyyy-MM-dd"), False))
                            strBuilderErrors.Append(report.InsertValue(db, "ADDRESS_ACCURACY", pctPostalValid & "%", False))
                        End If
                        ' End of MCIT-234

                        Dim mailTypeField As String
                        ' Exactly one mail-type checkbox field is marked with "x". PCT_MAN shares
                        ' the Admail special-handling box with the smartmail type, and an unlisted
                        ' type marks none.
                        Select Case .mailType
                            Case MailingTypeConstant.INNOVAPOST_SMARTMAIL, MailingTypeConstant.PCT_MAN : mailTypeField = "MT_ADMAIL_SH"
                            Case MailingTypeConstant.INNOVAPOST_MACHINEABLE : mailTypeField = "MT_ADMAIL_MACHINEABLE"
                            Case MailingTypeConstant.SERPbilingual : mailTypeField = "MT_LM_MACHINEABLE"
                            Case MailingTypeConstant.PUBLICOMMUNICATION_LCP : mailTypeField = "MT_PUB_LCP"
                            Case MailingTypeConstant.PUBLICOMMUNICATION_NDG : mailTypeField = "MT_PUB_NDG"
                            Case MailingTypeConstant.PUBLICOMMUNICATION_MACHINEABLE : mailTypeField = "MT_PUB_MACHINEABLE"
                            Case MailingTypeConstant.PCT_SH : mailTypeField = "MT_PCT_SH"
                            Case MailingTypeConstant.PCT_MACHINEABLE : mailTypeField = "MT_PCT_MACHINEABLE"
                            Case Else : mailTypeField = "" ' end of Mod: 2023 FR 
                        End Select

                        If Not mailTypeField = "" Then strBuilderErrors.Append(report.InsertValue(db, mailTypeField, "x", False))

                        Dim mailSizeField As String
                        ' Size, container and pallet checkboxes follow the same pattern: a
                        ' matching constant marks one field with "x", and anything else leaves
                        ' them all blank.
                        Select Case .mailSize
                            Case MailingSizeConstant.SL : mailSizeField = "PC_TYPE_SL"
                            Case MailingSizeConstant.Open_Size : mailSizeField = "PC_TYPE_OS"
                            Case MailingSizeConstant.Dimension_Mail : mailSizeField = "PC_TYPE_DIM"
                            Case Else : mailSizeField = ""
                        End Select
                        If Not mailSizeField = "" Then
                            strBuilderErrors.Append(report.InsertValue(db, mailSizeField, "x", False))
                        End If

                        Dim contTypeField As String
                        Select Case .ContainerTypeID
                            Case ContainerConstant.FLAT_TUB : contTypeField = "CON_TYPE_FLATTUB"
                            Case ContainerConstant.LETTER_FLATAINER : contTypeField = "CON_TYPE_LETTERFLATAINER"
                            Case Else : contTypeField = ""
                        End Select
                        If Not contTypeField = "" Then
                            strBuilderErrors.Append(report.InsertValue(db, contTypeField, "x", False))
                        End If

                        ' The pallet checkbox is chosen by an If chain. Any value other than
                        ' MonoTray or Rack marks no pallet box.
                        If .Pallet = PalletConstant.MonoTray Then
                            strBuilderErrors.Append(report.InsertValue(db, "PAL_TYPE_MONO", "x", False))
                        ElseIf .Pallet = PalletConstant.Rack Then
                            strBuilderErrors.Append(report.InsertValue(db, "PAL_TYPE_PAL", "x", False))
                        End If
                        ' The brick-pile and access-level flags are independent, so any
                        ' combination of these four boxes can be marked.
                        If .brickPile Then
                            strBuilderErrors.Append(report.InsertValue(db, "BRICK_PILE", "x", False))
                        End If
                        If .AccessLevel3 Then
                            strBuilderErrors.Append(report.InsertValue(db, "BRICK_LVL3", "x", False))
                        End If
                        If .AccessLevel4 Then
                            strBuilderErrors.Append(report.InsertValue(db, "BRICK_LVL4", "x", False))
                        End If
                        If .AccessLevelResidue Then
                            strBuilderErrors.Append(report.InsertValue(db, "BRICK_RESIDUE", "x", False))
                        End If

                        Dim contQtyField As String
                        ' The container is checked a second time to pick the quantity field. The
                        ' count always comes from Number_of_Containers, whichever container type
                        ' is set.
                        Select Case .ContainerTypeID
                            Case ContainerConstant.FLAT_TUB : contQtyField = "NUM_FLATTUBS"
                            Case ContainerConstant.LETTER_FLATAINER : contQtyField = "NUM_LETTERFLATAINERS"
                            Case Else : contQtyField = ""
                        End Select

                        If Not contQtyField = "" Then
                            strBuilderErrors.Append(report.InsertValue(db, contQtyField, CStr(ImpFile.CASortResults.Number_of_Containers), False))
                        End If

                        Dim palQtyField As String
                        Dim palBrickQtyField As String
                        ' Each pallet type has a regular-count field and a brick-piled-count
                        ' field. Both are written together from the sort results, and neither is
                        ' written when the pallet type is unknown.
                        Select Case .Pallet
                            Case PalletConstant.Rack : palQtyField = "NUM_PAL_REG" : palBrickQtyField = "NUM_PAL_BRICK"
                            Case PalletConstant.MonoTray : palQtyField = "NUM_MONO_REG" : palBrickQtyField = "NUM_MONO_BRICK"
                            Case Else : palQtyField = "" : palBrickQtyField = ""
                        End Select
                        If Not palQtyField = "" Then
                            strBuilderErrors.Append(report.InsertValue(db, palQtyField, CStr(ImpFile.CASortResults.RegPalletCount), False))
                        End If
                        If Not palBrickQtyField = "" Then
                            strBuilderErrors.Append(report.InsertValue(db, palBrickQtyField, CStr(ImpFile.CASortResults.BrickPiledPalletCount), False))
                        End If

                        strBuilderErrors.Append(report.InsertValue(db, "MAX_LET_PER_BAG", CStr(.MaxContainer), False))
                        ' Bundle size is meaningless for machineable mail, so that case prints NA
                        ' (different text from the N/A used elsewhere).
                        If isMachineable(sortDetails.mailType) Then
                            strBuilderErrors.Append(report.InsertValue(db, "MAX_LET_PER_BUN", Lt("NA"), False))
                        Else
                            strBuilderErrors.Append(report.InsertValue(db, "MAX_LET_PER_BUN", CStr(.MaxBundle), False))
                        End If

                        ' Variable-thickness jobs print VARIABLE instead of a single weight and
                        ' thickness.
                        If sortDetails.variableThickness Then
                            strBuilderErrors.Append(report.InsertValue(db, "PC_WEIGHT", "VARIABLE", False))
                            strBuilderErrors.Append(report.InsertValue(db, "PC_THICK", "VARIABLE", False))
                        Else
                            strBuilderErrors.Append(report.InsertValue(db, "PC_WEIGHT", CStr(.PieceWeightGrams) & " g", False))
                            strBuilderErrors.Append(report.InsertValue(db, "PC_THICK", CStr(.pieceThickness) & " mm", False))
                        End If
                        strBuilderErrors.Append(report.InsertValue(db, "PC_LEN", CStr(.pieceLength) & " mm", False))
                        ' The report's width field takes the piece height.
                        strBuilderErrors.Append(report.InsertValue(db, "PC_WIDTH", CStr(.pieceHeight) & " mm", False))

                        ' pageCnt starts at 1 and is passed to every InsertFullValuePage call. The
                        ' closing loop stamps PAGE_NUMBER on pages 1 through its final value.
                        Dim pageCnt = 1
                        ' Fixed-thickness machineable jobs are priced as a single row, using the
                        ' piece count stored under GroupResidueCnt.
                        If isMachineable(CStr(.mailType)) And Not sortDetails.variableThickness Then
                            pieceCount = LoadInteger(db, "GroupResidueCnt")
                            intNbBundles = 0

                            ' Cost and weight are pieces times unit values. For example, 5000
                            ' pieces at 0.25 give a postageTotal of 1250, and at 30 g give 150000
                            ' g.
                            Dim prix As Decimal = GetCAPrice(GetTextMailingType(sortDetails.mailType), sortDetails.mailingDate, getStringMailSize2016(CStr(sortDetails.mailType), sortDetails.mailSize), sortDetails.PieceWeightGrams, "ALL", db)
                            postageTotal = CDbl(pieceCount * prix)
                            totalWeight = CDbl(pieceCount * .PieceWeightGrams)

                            ' The third TextPrice argument is true only when restructuring is on
                            ' and some bundles were restructured. The same expression recurs on
                            ' every total below.
                            strBuilderErrors.Append(report.InsertValue(db, "AVERAGE_PIECE_PRICE", TextPrice(CDbl(prix), True, ImpFile.CASortOptions.restructure And restructureCount > 0), False))

                            Dim decPrice, decKG As Decimal

                            ' decPrice and decKG get no other assignment here, so the per-piece
                            ' and per-kilogram cells of this row come from this call.
                            GetCAPriceBrokenDown(GetTextMailingType(sortDetails.mailType), sortDetails.mailingDate, getStringMailSize2016(CStr(sortDetails.mailType), sortDetails.mailSize), sortDetails.PieceWeightGrams, "ALL", db, decPrice, decKG)

                            ' doFrench picks the French service label. Otherwise the label goes
                            ' through Le.
                            If doFrench Then
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_SVC_1", ToFrench("Machineable", False), False, pageCnt))
                            Else
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_SVC_1", Le("Machineable"), False, pageCnt))
                            End If

                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECES_1", CStr(pieceCount), False, pageCnt))
                            ' The single machineable row shows the whole restructure count from
                            ' the bundle table.
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_RESTRUCTURE_1", CStr(restructureCount), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_WEIGHT_1", .PieceWeightGrams.ToString, False, pageCnt))

                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_1", TextUnitPrice(decPrice, True, False), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_KG_PRICE_1", TextUnitPrice(decKG, True, False), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_TOTAL_1", TextUnitPrice(prix, True, False), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_COST_TOTAL_1", TextPrice(postageTotal, False, False), True, pageCnt))

                        ElseIf (sortDetails.mailType = MailingTypeConstant.PCT_MAN And Not sortDetails.variableThickness) Or
                               (sortDetails.mailType = MailingTypeConstant.PCT_SH And Not sortDetails.variableThickness) Then

                            pieceCount = 0
                            Dim prix As Decimal

                            ' count(*) always returns one row, giving 0 when no record has a list
                            ' order. With 0 pieces, postageTotal stays 0.
                            Dim dtPc As DataTable = db.GetDataTable("Select count(*) as cc from addlist where listorder is not null")
                            If dtPc.Rows.Count > 0 Then
                                pieceCount = CType(dtPc.Rows(0).Item("cc"), Integer)

                                prix = GetCAPrice(GetTextMailingType(sortDetails.mailType), sortDetails.mailingDate, getStringMailSize2016(CStr(sortDetails.mailType), sortDetails.mailSize), sortDetails.PieceWeightGrams, "ALL", db)
                                postageTotal = CDbl(pieceCount * prix)
                                strBuilderErrors.Append(report.InsertValue(db, "AVERAGE_PIECE_PRICE", TextPrice(CDbl(prix), True, ImpFile.CASortOptions.restructure And restructureCount > 0), False))
                            End If

                            ' Weight is computed outside the If, so it is set even if the count
                            ' query returned no rows.
                            totalWeight = CDbl(pieceCount * .PieceWeightGrams)

                            Dim decPrice, decKg As Decimal

                            GetCAPriceBrokenDown(GetTextMailingType(sortDetails.mailType), sortDetails.mailingDate, getStringMailSize2016(CStr(sortDetails.mailType), sortDetails.mailSize), sortDetails.PieceWeightGrams, "ALL", db, decPrice, decKg)

                            If doFrench Then
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_SVC_1", modInternationalization.ToFrench("Special Handling", False), False, pageCnt))
                            Else
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_SVC_1", Le("Special Handling"), False, pageCnt))
                            End If

                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECES_1", CStr(pieceCount), False, pageCnt))

                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_RESTRUCTURE_1", restructureCount.ToString(), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_WEIGHT_1", .PieceWeightGrams.ToString, False, pageCnt))

                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_1", TextUnitPrice(decPrice, True, False), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_KG_PRICE_1", TextUnitPrice(decKg, True, False), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_TOTAL_1", TextUnitPrice(prix, True, False), False, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_COST_TOTAL_1", TextPrice(postageTotal, False, False), True, pageCnt))

                        ElseIf errorStrings.Length > 0 Then
                            totalWeight = 0
                            ' nCnt is kept apart from jj because an entry with restructured pieces
                            ' uses two numbered rows.
                            Dim nCnt As Integer = 1
                            For jj = 0 To errorStrings.Length - 1
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_SVC_" & nCnt, errorStrings(jj).Service, False, pageCnt))
                                ' The first row for an entry shows only its non-restructured
                                ' pieces and costs them at the full per-piece total. For example,
                                ' 100 pieces with 30 restructured print 70 pieces at 70 times
                                ' piecePriceTotal.
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECES_" & nCnt, CStr(errorStrings(jj).pieces - errorStrings(jj).restructuredPieces), False, pageCnt))
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_WEIGHT_" & nCnt, CStr(errorStrings(jj).pieceWeight), False, pageCnt))
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_" & nCnt, TextUnitPrice(errorStrings(jj).piecePrice, True, False), False, pageCnt))
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_KG_PRICE_" & nCnt, TextUnitPrice(errorStrings(jj).kgPrice, True, False), False, pageCnt))
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_TOTAL_" & nCnt, TextUnitPrice(errorStrings(jj).piecePriceTotal, True, False), False, pageCnt))
                                strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_COST_TOTAL_" & nCnt, TextPrice(CDec(errorStrings(jj).pieces - errorStrings(jj).restructuredPieces) * errorStrings(jj).piecePriceTotal, False, False), True, pageCnt))

                                ' For restructured pieces, the next numbered fields are written
                                ' with the restructured count and zero prices.
                                If ImpFile.CASortOptions.restructure And errorStrings(jj).restructuredPieces > 0 Then
                                    nCnt += 1
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECES_" & nCnt, CStr(errorStrings(jj).restructuredPieces), False, pageCnt))
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_RESTRUCTURE_" & nCnt, CStr(errorStrings(jj).restructuredPieces), False, pageCnt))
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_WEIGHT_" & nCnt, CStr(errorStrings(jj).pieceWeight), False, pageCnt))
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_" & nCnt, TextUnitPrice(Decimal.Zero, True, True), False, pageCnt))
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_KG_PRICE_" & nCnt, TextUnitPrice(errorStrings(jj).kgPrice, True, True), False, pageCnt))
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_PIECE_PRICE_TOTAL_" & nCnt, TextUnitPrice(Decimal.Zero, True, True), False, pageCnt))
                                    strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_COST_TOTAL_" & nCnt, TextPrice(Decimal.Zero, True, True), False, pageCnt))

                                End If

                                ' totalCost is rounded to two decimals and written back before it
                                ' is summed, so the totals equal the sum of the rounded
                                ' per-service costs.
                                errorStrings(jj).totalCost = SciRound(CDbl(errorStrings(jj).totalCost), 2)
                                serviceCostTotal += CDbl(errorStrings(jj).totalCost)
                                postageTotal += CDbl(errorStrings(jj).totalCost)
                                ' These totals add each entry's full pieces, restructured ones
                                ' included, whereas the per-row SORT_PIECES cells above exclude
                                ' them.
                                servicePieceCount += errorStrings(jj).pieces
                                pieceCount += errorStrings(jj).pieces
                                serviceWeightTotal += CDbl(errorStrings(jj).pieceWeight * errorStrings(jj).pieces)
                                totalWeight += CDbl(errorStrings(jj).pieceWeight * errorStrings(jj).pieces)
                                restructuredPieceCount += errorStrings(jj).restructuredPieces
                                nCnt += 1
                            Next
                            ' The totals row uses the same numbered-field page insert and is
                            ' written once, after all entries.
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_TOTAL_PIECES", CStr(servicePieceCount), True, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_TOTAL_RESTRUCTURE", CStr(restructuredPieceCount), True, pageCnt))
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "SORT_TOTAL_COST_TOTAL", TextPrice(CDbl(serviceCostTotal), True, ImpFile.CASortOptions.restructure And restructureCount > 0), True, pageCnt))

                            Dim avgP As Double

                            ' The average is the summed service cost over all pieces. For example,
                            ' 1250 over 5000 pieces gives 0.25, printed as AVERAGE_PIECE_PRICE.
                            avgP = postageTotal / pieceCount

                            strBuilderErrors.Append(report.InsertValue(db, "AVERAGE_PIECE_PRICE", TextPrice(CDbl(avgP), True, False), False))
                        End If
                        'Insert the totals.
                        strBuilderErrors.Append(report.InsertValue(db, "NUM_PIECES", CStr(pieceCount), False))
                        ' The values that follow are written for every branch from the shared
                        ' totals. If none of the three pricing branches ran, they all show zero.
                        strBuilderErrors.Append(report.InsertValue(db, "NUM_BUNDLES", CStr(intNbBundles), False))
                        ' Weight is always reported in grams as a plain number.
                        strBuilderErrors.Append(report.InsertValue(db, "TOTAL_WEIGHT", CStr(CDbl(totalWeight)) & " g", False))
                        strBuilderErrors.Append(report.InsertValue(db, "TOTAL_COST", TextPrice(postageTotal, True, ImpFile.CASortOptions.restructure And restructureCount > 0), False))
                        ' This field prints the imported record count minus the sorted piece
                        ' count, formatted through TextPrice.
                        strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_UNCODED", TextPrice(ImpFile.recordcount - pieceCount, False, ImpFile.CASortOptions.restructure And restructureCount > 0), False))
                        ' POSTAGE_COST is written before the phantom adjustment and tax are added.
                        ' POSTAGE_COST_TOTAL and POSTAGE_TOTAL below are written afterwards.
                        strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_COST", TextPrice(postageTotal, True, ImpFile.CASortOptions.restructure And restructureCount > 0), False))

                        ' With phantom mail on, a deposit below the minimum is charged for the
                        ' shortfall. For example, a minimum of 1000 with 800 pieces adds 200
                        ' phantom pieces at the phantom price to postageTotal.
                        If ImpFile.CASortOptions.phantomMail And pieceCount < ImpFile.CASortOptions.minVolumePerDeposit Then
                            Dim phantomps As Decimal = CDec(ImpFile.CASortOptions.minVolumePerDeposit - pieceCount)
                            Dim price As Decimal = GetPhantomPrice(GetTextMailingType(sortDetails.mailType), sortDetails.mailingDate, getIntMailSize(ImpFile.CASortOptions.mailSize), ImpFile.CASortOptions.pieceWeight, db)
                            Dim dTempPrice As Double = CDbl(phantomps * price)
                            postageTotal += dTempPrice
                            ' The adjustment is printed through CStr rather than TextPrice, so it
                            ' has no currency formatting.
                            strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_PHANTOM_ADJ", CStr(dTempPrice), False))
                            strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_PHANTOM_PIECES", CStr(ImpFile.CASortOptions.minVolumePerDeposit - pieceCount), False))
                        Else
                            strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_PHANTOM_ADJ", Lt("N/A"), False))
                            strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_PHANTOM_PIECES", Lt("N/A"), False))
                        End If

                        If (ImpFile.CASortOptions.restructure) Then
                            ' The restructure count is right-justified to 10 characters after its
                            ' label.
                            strBuilderErrors.Append(report.InsertValue(db, "MAIL_PREP_EXTRA_1", Lt("Restr. Count:") & RightJustify(CStr(restructureCount), 10), False))
                        End If

                        ' This total includes any phantom adjustment but not tax.
                        strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_COST_TOTAL", TextPrice(postageTotal, True, ImpFile.CASortOptions.restructure And restructureCount > 0), False))

                        ' Tax is a percentage of the pre-tax total. For example, a rate of 13 on
                        ' 200.00 gives about 26, and the grand total becomes about 226.
                        Dim dTax As Double = (postageTotal * (ImpFile.CASortOptions.taxRate / 100.0F))
                        strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_TAX_RATE", ImpFile.CASortOptions.taxRate.ToString & "%", False))
                        ' When restructured bundles exist, the tax cell shows placeholder dashes
                        ' instead of a number. The tax is still added to the total below.
                        If ImpFile.CASortOptions.restructure And restructureCount > 0 Then
                            strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_TAXES", "--.--", False))
                        Else
                            strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_TAXES", CStr(dTax), False))
                        End If

                        ' Tax is added only after POSTAGE_COST_TOTAL has been written, so that
                        ' field and POSTAGE_TOTAL differ by exactly dTax.
                        postageTotal += dTax
                        strBuilderErrors.Append(report.InsertValue(db, "POSTAGE_TOTAL", TextPrice(postageTotal, True, ImpFile.CASortOptions.restructure And restructureCount > 0), False))

                        ' Insert the number of pages.
                        For pageNumber As Integer = 1 To pageCnt
                            ' Each page gets its own PAGE_NUMBER text through the page-specific
                            ' insert.
                            strBuilderErrors.Append(report.InsertFullValuePage(db, "PAGE_NUMBER", "PAGE " & pageNumber, False, pageNumber))
                        Next

                    End With
                End Using 'report

            End Using


            ' Mapping errors are checked only after the report and database have been disposed.
            ' Any collected text is logged and turned into a single generic failure message.
            If strBuilderErrors.Length > 0 Then
                LogIt(strBuilderErrors.ToString, LogType.LogType_Both, False)

                Return Lt("Failed to generate the Statement of Mailing. An expected field was not mapped.")
            End If

        Catch ex As Exception
            ' Any exception, including one from the database or the report, becomes a message with
            ' the Err number, the description and a fixed location tag.
            Return Lt("Failed to generate the Statement of Mailing due to an error: ") & Environment.NewLine & Err.Number & Environment.NewLine & Err.Description & Environment.NewLine & "IADD:2122"
        End Try

        ' An empty string tells the caller the statement was generated with every field mapped.
        Return ""

    End Function
End Module
