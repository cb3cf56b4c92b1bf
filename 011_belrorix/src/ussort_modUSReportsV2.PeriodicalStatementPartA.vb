' Builds the in-county (Zone 'IC') part of a periodicals postage statement by querying the address
' list in an OLE DB database and writing labeled values into a background report. A first grouped
' query prices copies by weight (pound rate) per entry level and subscriber status. A second
' grouped query prices copies by piece per rate code. Each pass checks the computed amount against
' the price stored on the records and stops with a message on the first mismatch. Totals from both
' passes then feed the DDU and intelligent-mail discounts, the ride-along postage and the Part A
' total, which is returned through the ByRef argument while the function returns an error string
' that is empty on success.
Partial Module ussort_modUSReportsV2
#Region "Periodicals Section"

    ''' <summary>
    ''' Calculates print for Periodicals StatementTable
    ''' </summary>
    Private Function PeriodicalClassPostageStatementTablePartA(ByRef PartATotal As Double, ByRef postageTables As modUSPostage.PerPostageTables, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport, ByVal isFullService As Boolean) As String

        ' TotalCount first sums all copies in the pound pass, then is reset and reused for the
        ' piece pass, where it also sets the ride-along copy count; DDUCount sums copies whose
        ' entry level resolves to DDU and later drives the DDU discount.
        Dim TotalCount, CurrentCount, DDUCount As Integer
        Dim entryLevel As String
        Dim RetPounds As String
        ' RetPoundPrice holds the table pound rate in the first pass but the piece price stored on
        ' the records in the second pass.
        Dim RetPoundPrice, RetPostage, AccurateDisplayRetPostage As Double
        Dim RoundPoundPrice As Double
        Dim AccurateDisplayPoundPrice, TempRetPostage As Double
        ' ImbCurrentCount sums pieces whose rate codes add to the intelligent-mail discount count
        ' in the piece pass.
        Dim CountyUnknownPostageQuantity, ImbCurrentCount As Integer
        Dim InCountyClassDiscount, DDUDiscountTotal, PoundPriceTotal As Double
        Dim TempImbDiscount, ImbDiscount, ImbPostage As Double

        ' Returned to the caller; an empty string means the statement values were written without
        ' a mismatch or exception.
        Dim errorstring As String

        ' Weight of one copy in pounds, including ride-along weight, rounded to 4 places; for
        ' example a 3 oz piece plus a 1 oz ride-along gives 0.25.
        RoundPoundPrice = SciRound(modUSUtility.ConvertOuncesToPounds(soptions.PieceWeight + soptions.PubRAWeight), 4)

        ' Both counters accumulate across the loops below, so they must start at zero.
        ImbCurrentCount = 0
        DDUCount = 0

        Try

            Dim query As String
            Dim showSubscriber As Boolean

            'If there is a subscriber field then add the count of it. It may not be used
            'in the query.
            If Not String.IsNullOrWhiteSpace(soptions.SubscriberField) AndAlso
                    db.DoesFieldExist("addlist", soptions.SubscriberField) AndAlso (Not String.IsNullOrWhiteSpace(soptions.SubscriberNo) OrElse Not String.IsNullOrWhiteSpace(soptions.SubscriberYes)) Then
                ' Adds the subscriber field to the select list and the grouping, so each row is
                ' one pound price, entry code and subscriber value combination; the entry code
                ' comes from the tray and falls back to the pallet when the tray code is null or
                ' no tray row joins.
                query =
                    "SELECT [addlist].[Pound_Price], [addlist].[" & soptions.SubscriberField & "] as subs, Count(*) AS cnt, " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] " _
                    & "FROM ([addlist] LEFT JOIN [TRAY] ON ([addlist].[PALLET] = [TRAY].[Pallet_ID]) AND ([addlist].[TRAY_NUM] = [TRAY].[TRAY_NUM])) " _
                    & "LEFT JOIN [Pallet] ON [addlist].[PALLET] = [Pallet].[Pallet_ID] " _
                    & "WHERE [addlist].[ListOrder] Is Not Null AND [addlist].[Zone]='IC'" _
                    & "GROUP BY [addlist].[Pound_Price], [addlist].[Zone], IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]), [addlist].[" & soptions.SubscriberField & "]"
                ' Tells the loop to split copies by the subs column instead of counting them all
                ' as subscriber copies.
                showSubscriber = True
            Else
                ' Selects an empty string as subs so the reader has the same columns in both
                ' branches.
                query =
                    "SELECT [addlist].[Pound_Price], '' as subs, Count(*) AS cnt, " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] " _
                    & "FROM ([addlist] LEFT JOIN [TRAY] ON ([addlist].[PALLET] = [TRAY].[Pallet_ID]) AND ([addlist].[TRAY_NUM] = [TRAY].[TRAY_NUM])) " _
                    & "LEFT JOIN [Pallet] ON [addlist].[PALLET] = [Pallet].[Pallet_ID] " _
                    & "WHERE [addlist].[ListOrder] Is Not Null AND [addlist].[Zone]='IC'" _
                    & "GROUP BY [addlist].[Pound_Price], [addlist].[Zone], IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode])"
                showSubscriber = False
            End If

            ' The Using blocks dispose the command and reader on every exit, including the GoTo
            ' jumps out of the loops.
            Using oleDbCommand As New OleDb.OleDbCommand(query, db.connection)

                Using reader As OleDb.OleDbDataReader = oleDbCommand.ExecuteReader

                    While reader.Read
                        CurrentCount = FVI(reader, "cnt")

                        ' The raw entry code is mapped to an entry level that decides both the
                        ' pound rate and the report key prefix.
                        entryLevel = FVS(reader, "entryCode")
                        entryLevel = modUSUtility.EntryCodeToLevel(entryLevel)

                        ' Only DDU is kept as a level; any other level becomes "NONE", so for
                        ' example an SCF entry is priced and reported under NONE, while a DDU row
                        ' adds its copies to DDUCount.
                        If entryLevel = "DDU" Then DDUCount += CurrentCount Else entryLevel = "NONE"

                        TotalCount += CurrentCount
                        ' Pounds for the group are copies times per-copy weight rounded to whole
                        ' pounds; for example 120 copies at 0.25 lb give "30".
                        RetPounds = SciRound(CurrentCount * RoundPoundPrice, 0)

                        CountyUnknownPostageQuantity = Floor(SciRound(TotalCount * (soptions.PercentAdvertising / 100), 0))

                        ' A group with copies whose weight rounds to zero is billed one pound, for
                        ' example a single 0.25 lb copy.
                        If RetPounds = "0" And CurrentCount > 0 Then
                            RetPounds = "1"
                        End If

                        ' Looks up the in-county pound rate for DDU or NONE; the CStr then CDbl
                        ' round trip converts the result through text.
                        RetPoundPrice = CDbl(CStr(GetInCountyPoundPrice(postageTables, entryLevel, soptions)))


                        ' Group pound postage is pounds times the rate rounded to 4 places, for
                        ' example 30 lb at 0.20 gives 6.
                        RetPostage = CDbl(CStr(SciRound(CDbl(RetPounds) * RetPoundPrice, 4)))

                        ' Summed for the pound total line and for the Part A total.
                        PoundPriceTotal += RetPostage

                        ' Every value written for this row shares this prefix, for example
                        ' IN_COUNTRY_POUND_RATE_DDU_ for DDU rows.
                        Dim prefix As String = "IN_COUNTRY_POUND_RATE_" & entryLevel & "_"

                        ' Rows matching SubscriberNo go to nonsubscriber copies; rows matching
                        ' SubscriberYes and rows with any other value go to subscriber copies.
                        If showSubscriber Then
                            If FVS(reader, "subs") = soptions.SubscriberYes Then
                                report.InsertValue(db, prefix & "SUBSCRIBER_COPIES",
                                              CStr(CurrentCount), True)
                            ElseIf FVS(reader, "subs") = soptions.SubscriberNo Then
                                report.InsertValue(db, prefix & "NONSUBSCRIBER_COPIES",
                                              CStr(CurrentCount), True)
                            Else
                                report.InsertValue(db, prefix & "SUBSCRIBER_COPIES",
                                              CStr(CurrentCount), True)
                            End If
                        Else
                            ' Without usable subscriber data every copy is reported as a
                            ' subscriber copy and nonsubscriber copies as zero.
                            report.InsertValue(db, prefix & "SUBSCRIBER_COPIES",
                                          CStr(CurrentCount), True)
                            report.InsertValue(db, prefix & "NONSUBSCRIBER_COPIES",
                                          0, True)

                        End If

                        report.InsertValue(db, prefix & "TOTAL_COPIES",
                                              CStr(CurrentCount), True)
                        report.InsertValue(db, prefix &
                                              "TOTAL_POUNDS", RetPounds, True)
                        report.InsertValue(db, prefix & "TOTAL_POSTAGE",
                                              CStr(RetPostage), True)


                        ' Recomputes postage per copy rather than per rounded pound: pound rate
                        ' times ounces divided by 16, rounded to 6 places, times copies, then
                        ' rounded to 4; for example 0.20 per pound at 4 oz gives 0.05 per copy and
                        ' 6.0000 for 120 copies.
                        AccurateDisplayPoundPrice = RetPoundPrice * (soptions.PieceWeight + soptions.PubRAWeight) / 16
                        AccurateDisplayRetPostage =
                            CurrentCount * SciRound(AccurateDisplayPoundPrice, 6)

                        AccurateDisplayRetPostage = SciRound(AccurateDisplayRetPostage, 4)

                        ' The amount listed on the records is the stored Pound_Price per copy
                        ' times the copy count, rounded the same way so the two can be compared
                        ' exactly.
                        TempRetPostage = SciRound(FVD(reader, "pound_price") * CurrentCount, 4)

                        ' A mismatch jumps straight to the return with the message; values already
                        ' written for earlier groups stay in the report and the piece pass never
                        ' runs.
                        If Not AccurateDisplayRetPostage = TempRetPostage Then
                            errorstring = Le("Inside County pound price mismatch.(rounded to 4 decimal places) Expected: ") & RetPoundPrice & " * " & CurrentCount & " * " & ConvertOuncesToPounds(soptions.PieceWeight + soptions.PubRAWeight) & " = " & AccurateDisplayRetPostage & "  Listed: " & TempRetPostage
                            GoTo getf_out
                        End If

                    End While
                End Using
            End Using

            'Calculate InCounty Pound price total
            If Not 0 = PoundPriceTotal Then
                ' The pound price total line is written only when some pound postage was found.
                report.InsertValue(db, "IN_COUNTY_POUND_PRICE_TOTAL", CStr(PoundPriceTotal), False)
            End If

            Dim inCountyTotal As Double
            Dim inCountyClass As String
            Dim ModeofTransportation As String
            Dim rawCategory As String

            ' Counts in-county records per rate code and stored piece price, skipping 'FB' and
            ' null rate codes and records without a list order.
            Using cmd As New OleDb.OleDbCommand(
                               "SELECT count(*) as cnt, [a].[zone], [a].[RATE_CODE], [a].[piece_price] " _
                               & "FROM [addlist] [a] " _
                               & "WHERE [a].[zone] = 'IC' " _
                               & "and [a].[Rate_Code] <> 'FB' and not [a].[Rate_Code] is null and not [listOrder] is null " _
                               & "GROUP BY [a].[zone], [a].[Rate_Code], [a].[piece_price]",
                                   db.connection)

                ' Reset so the piece pass counts only its own records and inCountyTotal holds only
                ' piece postage.
                TotalCount = 0
                inCountyTotal = 0

                Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader

                    While reader.Read
                        ' The price stored on the records, compared below with the table price for
                        ' the rate code.
                        RetPoundPrice = FVD(reader, "piece_price")
                        CurrentCount = FVI(reader, "cnt")
                        'calculate the total count of records counted to be sure that not more than the total number of records is reported
                        TotalCount += FVI(reader, "cnt")

                        ' Uppercased so stored codes match the Case labels whatever their case.
                        ModeofTransportation = FVS(reader, "Rate_Code").ToUpper

                        ' Each rate code picks a price class, an automation category and a piece
                        ' type for the piece price lookup, and a set of report keys; automation
                        ' codes use the job's piece type, non-automation codes use ALL_TYPES.
                        Select Case ModeofTransportation
                            ' For automation codes the report keys depend on the piece type; when
                            ' it is neither FLAT nor LETTER the price is still looked up and
                            ' totaled, but no copy lines are written.
                            Case "AB", "MB", "BB" ' this will be if it is a periodical basic category automation

                                ' AB, MB and BB add to the intelligent-mail count, as do 3B, 5B,
                                ' CR, HD, HDP and WS; MD, BS, AD, 3D and 5D do not.
                                ImbCurrentCount += CurrentCount

                                inCountyClass = "BASICADC"
                                rawCategory = "AUTOMATION"
                                ModeofTransportation = soptions.PieceType


                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)

                                If soptions.PieceType = "FLAT" Then
                                    report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_AUTO_FLATS_COPIES",
                                              CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_AUTO_FLATS_PIECES",
                                                  CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_AUTO_FLATS_TOTAL",
                                                  SciRound(CurrentCount * RetPostage, 4), True)
                                ElseIf soptions.PieceType = "LETTER" Then
                                    report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_AUTO_LETTERS_COPIES",
                                        CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_AUTO_LETTERS_PIECES",
                                                  CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_AUTO_LETTERS_TOTAL",
                                                  SciRound(CurrentCount * RetPostage, 4), True)
                                End If

                            ' Non-automation basic pieces are priced with ALL_TYPES, so the report
                            ' has one line set for them regardless of piece type.
                            Case "MD", "BS", "AD"
                                inCountyClass = "BASICADC"
                                rawCategory = "NONAUTOMATION"
                                ModeofTransportation = "ALL_TYPES"

                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)
                                report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_NONAUTO_COPIES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_BASIC_NONAUTO_PIECES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db,
                                                   "IN_COUNTY_PIECE_BASIC_NONAUTO_TOTAL",
                                                   SciRound(CurrentCount * RetPostage, 4), True)

                            Case "3B"
                                ImbCurrentCount += CurrentCount

                                inCountyClass = "3DG"
                                rawCategory = "AUTOMATION"
                                ModeofTransportation = soptions.PieceType

                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)

                                If soptions.PieceType = "FLAT" Then
                                    report.InsertValue(db, "IN_COUNTY_PIECE_3DG_AUTO_FLATS_COPIES",
                                              CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_3DG_AUTO_FLATS_PIECES",
                                                  CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_3DG_AUTO_FLATS_TOTAL",
                                                  SciRound(CurrentCount * RetPostage, 4), True)
                                ElseIf soptions.PieceType = "LETTER" Then
                                    report.InsertValue(db, "IN_COUNTY_PIECE_3DG_AUTO_LETTERS_COPIES",
                                                  CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_3DG_AUTO_LETTERS_PIECES",
                                                  CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_3DG_AUTO_LETTERS_TOTAL",
                                                  SciRound(CurrentCount * RetPostage, 4), True)
                                End If

                            Case "3D"
                                inCountyClass = "3DG"
                                rawCategory = "NONAUTOMATION"
                                ModeofTransportation = "ALL_TYPES"

                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)
                                report.InsertValue(db, "IN_COUNTY_PIECE_3DG_NONAUTO_COPIES",
                                                   CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_3DG_NONAUTO_PIECES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_3DG_NONAUTO_TOTAL",
                                               SciRound(CurrentCount * RetPostage, 4), True)

                            Case "5B" ' this will be if it is an automation
                                ImbCurrentCount += CurrentCount

                                inCountyClass = "5DG"
                                rawCategory = "AUTOMATION"
                                ModeofTransportation = soptions.PieceType

                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)

                                If soptions.PieceType = "FLAT" Then
                                    report.InsertValue(db, "IN_COUNTY_PIECE_5DG_AUTO_FLATS_COPIES",
                                                       CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_5DG_AUTO_FLATS_PIECES",
                                                       CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_5DG_AUTO_FLATS_TOTAL",
                                                   SciRound(CurrentCount * RetPostage, 4), True)
                                ElseIf soptions.PieceType = "LETTER" Then
                                    report.InsertValue(db, "IN_COUNTY_PIECE_5DG_AUTO_LETTERS_COPIES",
                                                  CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_5DG_AUTO_LETTERS_PIECES",
                                                       CStr(CurrentCount), True)
                                    report.InsertValue(db, "IN_COUNTY_PIECE_5DG_AUTO_LETTERS_TOTAL",
                                                      SciRound(CurrentCount * RetPostage, 4), True)
                                End If

                            Case "5D" ' this will be if it is a non automation
                                inCountyClass = "5DG"
                                rawCategory = "NONAUTOMATION"
                                ModeofTransportation = "ALL_TYPES"

                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)
                                report.InsertValue(db, "IN_COUNTY_PIECE_5DG_NONAUTO_COPIES",
                                                   CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_5DG_NONAUTO_PIECES",
                                                   CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_5DG_NONAUTO_TOTAL",
                                                   SciRound(CurrentCount * RetPostage, 4), True)

                            ' Carrier route basic is priced as non-automation but its pieces still
                            ' add to the intelligent-mail count.
                            Case "CR"
                                ImbCurrentCount += CurrentCount

                                inCountyClass = "BASICCR"
                                rawCategory = "NONAUTOMATION"
                                ModeofTransportation = "ALL_TYPES"


                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)

                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_BASIC_COPIES",
                                                   CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_BASIC_PIECES",
                                                   CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_BASIC_TOTAL",
                                                   SciRound(CurrentCount * RetPostage, 4), True)


                            Case "HD", "HDP"
                                ImbCurrentCount += CurrentCount

                                inCountyClass = "HIGH_DENSITY"
                                rawCategory = "NONAUTOMATION"
                                ModeofTransportation = "ALL_TYPES"

                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_HIGHDENSITY_COPIES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_HIGHDENSITY_PIECES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_HIGHDENSITY_TOTAL",
                                               SciRound(CurrentCount * RetPostage, 4), True)


                            Case "WS"
                                ImbCurrentCount += CurrentCount

                                inCountyClass = "SATURATION"
                                rawCategory = "NONAUTOMATION"
                                ModeofTransportation = "ALL_TYPES"


                                RetPostage = GetPeriodicalPiecePostageInside(postageTables, inCountyClass, rawCategory, ModeofTransportation, soptions)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_SATURATION_COPIES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db, "IN_COUNTY_PIECE_CR_SATURATION_PIECES",
                                               CStr(CurrentCount), True)
                                report.InsertValue(db,
                                                   "IN_COUNTY_PIECE_CR_SATURATION_TOTAL",
                                                   SciRound(CurrentCount * RetPostage, 4), True)

                        End Select

                        ' Piece postage is summed unrounded; rounding is applied only where values
                        ' are written.
                        inCountyTotal += (CurrentCount * RetPostage)

                        ' The stored price must equal the table price exactly; for example a
                        ' stored 0.123 against a table 0.124 returns the mismatch message and
                        ' skips every later step.
                        If Not RetPoundPrice = RetPostage Then
                            errorstring = Le("Inside County piece price mismatch. Expected: ") & RetPostage & Le("  Listed: ") & RetPoundPrice
                            GoTo getf_out
                        End If
                    End While
                End Using

            End Using

            ' Copies and pieces are written with the same count because each record is one piece.
            If TotalCount <> 0 Then
                report.InsertValue(db, "IN_COUNTY_PIECE_COPIES_SUBTOTAL", CStr(TotalCount), False)
                report.InsertValue(db, "IN_COUNTY_PIECE_PIECES_SUBTOTAL", CStr(TotalCount), False)
            End If

            If Not 0 = inCountyTotal Then

                ' The DDU discount is a per-piece amount times the DDU copies counted in the pound
                ' pass; for example 40 copies at 0.01 gives 0.40 taken off the piece subtotal.
                InCountyClassDiscount = GetPeriodicalDiscount(postageTables, "DDUDISCOUNT", soptions)
                DDUDiscountTotal = DDUCount * InCountyClassDiscount

                report.InsertValue(db, "IN_COUNTY_PIECE_POSTAGE_SUBTOTAL", SciRound(inCountyTotal, 4), False)

                report.InsertValue(db, "IN_COUNTY_PIECE_PIECES_DDU_TOTAL", CStr(DDUCount), False)
                report.InsertValue(db, "IN_COUNTY_PIECE_POSTAGE_DDU_TOTAL", SciRound(DDUDiscountTotal, 4), False)

                report.InsertValue(db, "IN_COUNTY_PIECE_SUBTOTAL", SciRound(inCountyTotal - DDUDiscountTotal, 4), False)
            End If

            ' The intelligent-mail discount is applied only for full-service jobs, as the
            ' per-piece discount times the qualifying piece count.
            If isFullService Then
                ImbDiscount = GetPeriodicalDiscount(postageTables, "IMBDISCOUNT", soptions)

                TempImbDiscount = ImbCurrentCount * ImbDiscount

                'print the Imb number and dollars if they exist
                If TempImbDiscount <> 0 Then
                    report.InsertValue(db, "IN_COUNTY_INTELLEGENT_MAIL_PIECES", CStr(ImbCurrentCount), False)
                    report.InsertValue(db, "IN_COUNTY_INTELLEGENT_MAIL_TOTAL", SciRound(TempImbDiscount, 4), False)

                    report.InsertValue(db, "PERIODICALS_INCOUNTY_SUBTOTAL", SciRound(inCountyTotal - TempImbDiscount, 4), False)
                End If
            End If

            ' Part A starts as pound postage plus piece postage; ride-along postage is added only
            ' when that sum is positive.
            PartATotal = PoundPriceTotal + inCountyTotal
            If PartATotal > 0 Then

                ' Ride-along postage is a per-copy ride-along price times the piece-pass copy
                ' count, and the amount is kept in ImbPostage.
                If soptions.PubRideAlong = 1 Then
                    report.InsertValue(db, "IN_COUNTY_RIDE_ALONG_COPIES", CStr(TotalCount), True)

                    RetPostage = GetPeriodicalPiecePostage(postageTables, "NONE", False, "NONE", "RIDE-ALONG", soptions)

                    ImbPostage = RetPostage * TotalCount

                    report.InsertValue(db, "IN_COUNTY_RIDE_ALONG_TOTAL_POSTAGE", SciRound(ImbPostage, 4), False)
                End If

            End If

            ' The final Part A total subtracts the intelligent-mail discount and adds ride-along
            ' postage; for example 120.50 - 2.00 + 3.00 gives 121.50.
            PartATotal = PartATotal - TempImbDiscount + ImbPostage

            ' The other-charges subtotal appears only when ride-along postage was charged.
            If Not 0 = ImbPostage Then report.InsertValue(db, "IN_COUNTY_OTHER_SUBTOTAL", SciRound(ImbPostage, 4), False)


            ' The Part A marker, total and product line are written only when the section has a
            ' non-zero total; the CR# suffix is added only when a customer reference number is
            ' set.
            If Not 0 = PartATotal Then
                report.InsertValue(db, "SECTION_PART_A", "X", False)
                report.InsertValue(db, "IN_COUNTY_PART_A_TOTAL", CStr(PartATotal), False)

                report.InsertValue(db, "PRODUCT_AND_VERSION_2",
                                      soptions.SoftwareCompany & ", " &
                                      soptions.SoftwareName & " " &
                                      soptions.SoftwareVersion & " Facsimile" &
                                      If(soptions.CustomerReferenceNumber = "", "",
                                         " CR# " & soptions.CustomerReferenceNumber), False)
            End If

            ' Reached only when both passes finished without a mismatch, so the caller gets an
            ' empty string.
            errorstring = String.Empty
        Catch ex As Exception
            ' Any exception returns one generic message, and the exception details are not passed
            ' on.
            errorstring = Le("Failed in periodical part A")
        End Try

' Both the normal path and the mismatch jumps land here, so each path returns errorstring.
getf_out:
        Return errorstring

    End Function

#End Region
End Module
