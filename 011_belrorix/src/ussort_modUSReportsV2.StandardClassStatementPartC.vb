' Builds Part C of a Standard class postage statement from grouped address-list rows and writes
' each value into a report through report.InsertValue. A single grouped query yields one row per
' rate code, rate level, ZIP+4 presence, piece and pound price and entry code, along with a piece
' count. Each row is priced again from marketingTable by one of three weight/automation branches,
' checked against the stored prices, and added to the caller's PartCTotal. Pallet discounts from
' CalculatePalletDiscounts are then added on top. The result is String.Empty on success, or a
' message built with Le when a row does not match or anything throws.
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Returns String.Empty when every row matches, otherwise message text. PartCTotal is ByRef and
    ''' only ever added to, so the caller decides its starting value. The shared module variable
    ''' discountTotal also grows here. Both can already hold partial sums when an error message is
    ''' returned, because rows before the failing one have been added.
    ''' </summary>
    Function StandardClassPostageStatementTablePartC(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef PartCTotal As Double, isFullService As Boolean) As String
        Dim costMultiplier As Double
        ' It starts at 0 so that the comparison for the first row works even when no pricing
        ' branch assigns it.
        Dim price_rate As Double = 0
        Dim cmd = New OleDbCommand() With {
           .Connection = db.connection
        }
        Dim sqlString As String
        Dim entryCode As String
        Dim entryLevel As String
        Dim nPieces As Integer
        Dim totalWeight As Double
        Dim totalPrice As Double
        Dim discountTotalPrice As Double
        Dim piecesSubtotal As Double
        Dim poundsSubtotal As Double
        Dim imbDiscount As Double
        Dim autoPieceCount As Double = 0
        Dim has_zip4 As Boolean
        Dim letterType As String
        Dim SimpleCarrierRoute As Double = 0

        Try

            ' Each addlist row is joined to its sort detail and, through left joins, to its tray
            ' and pallet. The entry code comes from the tray and falls back to the pallet's when
            ' TRAY.DEntryCode is null, including when no tray row matches. Rows must have sortType
            ' 1, a non-empty, non-null RATE_CODE and a non-null listOrder. The GROUP BY repeats
            ' the SELECT expressions, so pieceCount counts the addresses in each distinct
            ' combination. Anything added to the SELECT list has to be added to the GROUP BY as
            ' well.
            sqlString = "SELECT a.RATE_CODE AS sLevel, a.Rate_Level AS crType, " &
                  "IIF(a.ZIP_4='','N','Y') AS hasZip4, " &
                  "a.Piece_Price, a.Pound_Price, " &
                  "Count(*) AS pieceCount, " &
                  "s.sortType AS typeOfSort, " &
          "IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) as entryCode " &
          "FROM ((addlist AS a INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber) " &
          "LEFT JOIN TRAY ON (a.PALLET = TRAY.Pallet_ID) And (a.TRAY_NUM = TRAY.TRAY_NUM))" &
          " LEFT JOIN Pallet ON a.PALLET = Pallet.Pallet_ID WHERE (((s.sortType)=" & CStr(1) & ") And ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null)) " &
          " AND not listOrder is null GROUP BY a.RATE_CODE, a.Rate_Level, " &
                  "IIF(a.ZIP_4='','N','Y'), " &
                  "a.Piece_Price, a.Pound_Price, s.sortType, " &
          "IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode)"
            cmd.CommandText = sqlString
            ' The reader is disposed at End Using, before the pallet discount step below passes db
            ' on to CalculatePalletDiscounts.
            Using reader = cmd.ExecuteReader()
                If reader.HasRows Then
                    '   Then there are records in this Bundle Sort for entries
                    '       that are of the rate_level being evaluated here.
                    report.InsertValue(db, "PART_C", "X", False)
                    ' These page markers are written only when the query returns at least one row,
                    ' so an empty Part C leaves them unset.
                    report.InsertValue(db, "PAGE_PART_C", "X", False)
                    report.InsertValue(db, "PAGE_PART_C_CONTINUED", "X", False)
                    ' This is computed once per call from soptions.PieceWeight, so every row gets
                    ' the same value. Only the over-4 branch reads it, as the per-piece pound
                    ' figure. It is later overwritten by the pallet discount prices, which is why
                    ' the pallet section has to stay after the loop.
                    costMultiplier = OunceToPound(soptions.PieceWeight, 6)
                    While reader.Read()
                        nPieces = FVI(reader, "pieceCount")
                        ' This is the price already stored on the address rows, used as the check
                        ' value. For example, piece_price 0.15, pound_price 0.05 and 100 pieces
                        ' give (0.15 + 0.05) * 100 = 20.
                        totalPrice = (FVD(reader, "piece_price") + FVD(reader, "pound_price")) * nPieces
                        entryCode = FVS(reader, "EntryCode")
                        ' entryLevel feeds both the price lookup and the report field prefix, so a
                        ' row's entry code decides which set of fields it fills.
                        entryLevel = EntryCodeToLevel(entryCode)
                        has_zip4 = YesToBoolean(FVS(reader, "hasZip4"))
                        ' The branches are tested in order. A weight of 3.0 with automation and a
                        ' ZIP+4 takes this branch even if the machinable flags are also set. A
                        ' weight of 3.8 with automation falls through to the next test, which
                        ' needs SimpleCarrierRouteMachinable or SimpleCarrierRouteNonMachinable. A
                        ' row that fits no branch writes nothing, and price_rate stays 0.
                        If soptions.SimpleCarrierRouteAutomation And has_zip4 And soptions.PieceWeight <= 3.5 Then
                            letterType = "ECR_AUTO_LETTERS_UNDER_" & entryLevel & "_"
                            ' Only the four rate levels below are priced. Any other crType writes
                            ' no fields and leaves price_rate at 0 for the check that follows.
                            Select Case FVS(reader, "crType").ToUpper
                                Case "ECRWSS"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECR", "SATURATION", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    ' The price is piece-based only. For example, 250 pieces at a
                                    ' looked-up rate of 0.12 give 30. The automation path is the
                                    ' only one that also writes a _RATE field.
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "SATURATION_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "SATURATION_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "SATURATION_TOTAL", Str(price_rate), False)
                                    autoPieceCount = autoPieceCount + nPieces

                                Case "ECRWSHP"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECR", "HIGH_DENSITY_PLUS", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_TOTAL", Str(price_rate), False)
                                    autoPieceCount = autoPieceCount + nPieces

                                Case "ECRWSH"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECR", "HIGH_DENSITY", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "HIGHDENSITY_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_TOTAL", Str(price_rate), False)
                                    autoPieceCount = autoPieceCount + nPieces

                                Case "ECRLOT"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECR", "BASIC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "BASIC_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "BASIC_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "BASIC_TOTAL", Str(price_rate), False)
                                    autoPieceCount = autoPieceCount + nPieces
                            End Select
                        ElseIf soptions.PieceWeight <= 4 And (soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable) Then
                            ' Here the price is still piece-only, but the tables are looked up
                            ' under "ECRNONAUTO". Only the piece count and total are written, with
                            ' no _RATE field.
                            letterType = "ECR_NON_AUTO_LETTERS_UNDER_" & entryLevel & "_"
                            Select Case FVS(reader, "crType").ToUpper
                                Case "ECRWSS"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "SATURATION", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "SATURATION_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "SATURATION_TOTAL", Str(price_rate), False)
                                Case "ECRWSHP"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "HIGH_DENSITY_PLUS", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_TOTAL", Str(price_rate), False)
                                Case "ECRWSH"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "HIGH_DENSITY", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "HIGHDENSITY_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_TOTAL", Str(price_rate), False)
                                Case "ECRLOT"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "BASIC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    price_rate = nPieces * SimpleCarrierRoute
                                    report.InsertValue(db, letterType & "BASIC_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "BASIC_TOTAL", Str(price_rate), False)
                            End Select
                        ElseIf (soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable) And soptions.PieceWeight > 4 Then
                            ' Above 4 in weight, the postage is a piece part plus a pound part,
                            ' and each part and its subtotal go to separate fields.
                            letterType = "ECR_NON_AUTO_LETTERS_OVER_" & entryLevel & "_"
                            Select Case FVS(reader, "crType").ToUpper
                                Case "ECRWSS"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "SATURATION", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    ' Despite its name, totalWeight holds the pound rate returned
                                    ' by GetStandardPoundPriceNew, and it is reported as
                                    ' POUND_RATE. discountTotalPrice holds costMultiplier *
                                    ' nPieces, which is reported as POUNDS.
                                    totalWeight = GetStandardPoundPriceNew(marketingTable, "ECRNONAUTO", "SATURATION", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    piecesSubtotal = SimpleCarrierRoute * nPieces
                                    discountTotalPrice = costMultiplier * nPieces
                                    poundsSubtotal = discountTotalPrice * totalWeight
                                    ' For example, a piece rate of 0.10, 200 pieces, a
                                    ' costMultiplier of 0.3 and a pound rate of 1.0 give 20 + (60
                                    ' * 1.0) = 80.
                                    price_rate = piecesSubtotal + poundsSubtotal
                                    report.InsertValue(db, letterType & "SATURATION_AMOUNT_PIECE_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "SATURATION_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "SATURATION_PIECES_SUBTOTAL", Str(piecesSubtotal), False)
                                    report.InsertValue(db, letterType & "SATURATION_POUND_RATE", CStr(totalWeight), False)
                                    report.InsertValue(db, letterType & "SATURATION_POUNDS", Str(discountTotalPrice), False)
                                    report.InsertValue(db, letterType & "SATURATION_POUNDS_SUBTOTAL", Str(poundsSubtotal), False)
                                    report.InsertValue(db, letterType & "SATURATION_TOTAL", Str(price_rate), False)
                                Case "ECRWSHP"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "HIGH_DENSITY_PLUS", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    totalWeight = GetStandardPoundPriceNew(marketingTable, "ECRNONAUTO", "HIGH_DENSITY_PLUS", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    piecesSubtotal = SimpleCarrierRoute * nPieces
                                    discountTotalPrice = costMultiplier * nPieces
                                    poundsSubtotal = discountTotalPrice * totalWeight
                                    price_rate = piecesSubtotal + poundsSubtotal
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_AMOUNT_PIECE_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_PIECES_SUBTOTAL", Str(piecesSubtotal), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_POUND_RATE", CStr(totalWeight), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_POUNDS", Str(discountTotalPrice), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_POUNDS_SUBTOTAL", Str(poundsSubtotal), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITYPLUS_TOTAL", Str(price_rate), False)
                                Case "ECRWSH"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "HIGH_DENSITY", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    totalWeight = GetStandardPoundPriceNew(marketingTable, "ECRNONAUTO", "HIGH_DENSITY", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    piecesSubtotal = SimpleCarrierRoute * nPieces
                                    discountTotalPrice = costMultiplier * nPieces
                                    poundsSubtotal = discountTotalPrice * totalWeight
                                    price_rate = piecesSubtotal + poundsSubtotal
                                    report.InsertValue(db, letterType & "HIGHDENSITY_AMOUNT_PIECE_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_PIECES_SUBTOTAL", Str(piecesSubtotal), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_POUND_RATE", CStr(totalWeight), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_POUNDS", Str(discountTotalPrice), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_POUNDS_SUBTOTAL", Str(poundsSubtotal), False)
                                    report.InsertValue(db, letterType & "HIGHDENSITY_TOTAL", Str(price_rate), False)
                                Case "ECRLOT"
                                    SimpleCarrierRoute = GetStandardPiecePriceNew(marketingTable, "ECRNONAUTO", "BASIC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    totalWeight = GetStandardPoundPriceNew(marketingTable, "ECRNONAUTO", "BASIC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryLevel)
                                    piecesSubtotal = SimpleCarrierRoute * nPieces
                                    discountTotalPrice = costMultiplier * nPieces
                                    poundsSubtotal = discountTotalPrice * totalWeight
                                    price_rate = piecesSubtotal + poundsSubtotal
                                    report.InsertValue(db, letterType & "BASIC_AMOUNT_PIECE_RATE", CStr(SimpleCarrierRoute), False)
                                    report.InsertValue(db, letterType & "BASIC_NO_PIECES", Str(nPieces), False)
                                    report.InsertValue(db, letterType & "BASIC_PIECES_SUBTOTAL", Str(piecesSubtotal), False)
                                    report.InsertValue(db, letterType & "BASIC_POUND_RATE", CStr(totalWeight), False)
                                    report.InsertValue(db, letterType & "BASIC_POUNDS", Str(discountTotalPrice), False)
                                    report.InsertValue(db, letterType & "BASIC_POUNDS_SUBTOTAL", Str(poundsSubtotal), False)
                                    report.InsertValue(db, letterType & "BASIC_TOTAL", Str(price_rate), False)
                            End Select
                        Else

                            ' Don't appear to need anything here/***7.16.19

                        End If
                        ' The recomputed and stored amounts are compared as strings after SciRound
                        ' to 2 places, so values that round to the same text count as equal. The
                        ' first mismatching row ends the function immediately with the message.
                        ' Nothing is written for later rows, and the pallet step is skipped.
                        If CStr(SciRound(price_rate, 2)) <> CStr(SciRound(totalPrice, 2)) Then
                            Return Le("Postage Statement part C does not match data! (") & CStr(SciRound(price_rate, 2)) & Le("<>") & CStr(SciRound(totalPrice, 2)) & Le(")") & Environment.NewLine
                        Else
                            ' The reset stops one row's amount from being compared against the
                            ' next row when that row's branch assigns nothing.
                            PartCTotal = PartCTotal + price_rate
                            price_rate = 0
                        End If

                        ' make sure that part C gets accurately COUNTED so we know if there are no part c pieces/**11.26.20
                        If isFullService = True Then

                            ' This is a really hard coded solution, but *11.43
                            ' it will have to work for now.
                            imbDiscount = GetStandardDiscount(marketingTable, "IMBDISCOUNT", soptions)
                            ' The IMB amount goes into the shared discountTotal and not into
                            ' PartCTotal. It is applied to every row's pieces, whichever pricing
                            ' branch the row took.
                            discountTotal = discountTotal + (nPieces * imbDiscount)

                            ' These two fields are written once for every grouped row, with the
                            ' last argument True, unlike the per-rate fields above.
                            report.InsertValue(db, "ECR_LETTERS_INTELLIGENT_PIECES", Str(nPieces), True)
                            report.InsertValue(db, "ECR_LETTERS_INTELLIGENT_TOTAL", Str(nPieces * imbDiscount), True)

                        End If


                    End While
                End If
            End Using

            ' The subtotal covers only the row prices summed in the loop plus whatever PartCTotal
            ' held on entry. The pallet discounts are added afterwards. For example, rows summing
            ' to 80 and discounts of 5 give a PART_C_SUBTOTAL of 80 and a PART_C_TOTAL of 85.
            If PartCTotal <> 0 Then
                report.InsertValue(db, "PART_C_SUBTOTAL", Str(SciRound(PartCTotal, 4)), True)
            End If

            ' The new instance is replaced at once by the result of CalculatePalletDiscounts.
            Dim ecrCRDiscounts As New PalletDiscounts
            Dim totalECRCRDiscount As Double = 0 ' total of DIRECT_SORT discounts
            ' The automation flag passed here repeats the first branch's test on flag and weight,
            ' but without the ZIP+4 condition. The function returns piece counts per rate level,
            ' split into auto and non-auto.
            ecrCRDiscounts = CalculatePalletDiscounts(db, "SCF", CStr(1) & "," & CStr(6), soptions.SimpleCarrierRouteAutomation And soptions.PieceWeight <= 3.5, "CR")
            With ecrCRDiscounts
                ' Each of the eight blocks below follows one pattern. A positive count gets a
                ' per-piece price from GetStandardDiscountPrice for its rate level, its pieces and
                ' count * price are written, and the product is added to totalECRCRDiscount.
                ' Counts of zero or less write nothing.
                If .PiecesWSSauto > 0 Then
                    ' costMultiplier is reused here as the per-piece discount price. Its earlier
                    ' weight value is no longer needed, because the loop has finished.
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "SATURATION", soptions)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_SATURATION_PIECES", Str(.PiecesWSSauto), True)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_SATURATION_TOTAL", Str(.PiecesWSSauto * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesWSSauto * costMultiplier
                End If
                If .PiecesWSSnon > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "SATURATION", soptions)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_SATURATION_PIECES", Str(.PiecesWSSnon), True)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_SATURATION_TOTAL", Str(.PiecesWSSnon * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesWSSnon * costMultiplier
                End If
                If .PiecesEDDMauto > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "EDDM", soptions)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_EDDM_PIECES", Str(.PiecesEDDMauto), True)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_EDDM_TOTAL", Str(.PiecesEDDMauto * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesEDDMauto * costMultiplier
                End If
                If .PiecesEDDMnon > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "EDDM", soptions)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_EDDM_PIECES", Str(.PiecesEDDMnon), True)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_EDDM_TOTAL", Str(.PiecesEDDMnon * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesEDDMnon * costMultiplier
                End If
                If .PiecesHDPlusauto > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "HIGH_DENSITY_PLUS", soptions)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITYPLUS_PIECES", Str(.PiecesHDPlusauto), True)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITYPLUS_TOTAL", Str(.PiecesHDPlusauto * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesHDPlusauto * costMultiplier
                End If
                If .PiecesHDPlusnon > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "HIGH_DENSITY_PLUS", soptions)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITYPLUS_PIECES", Str(.PiecesHDPlusnon), True)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITYPLUS_TOTAL", Str(.PiecesHDPlusnon * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesHDPlusnon * costMultiplier
                End If
                If .PiecesHDauto > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "HIGH_DENSITY", soptions)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITY_PIECES", Str(.PiecesHDauto), True)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITY_TOTAL", Str(.PiecesHDauto * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesHDauto * costMultiplier
                End If
                If .PiecesHDnon > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "HIGH_DENSITY", soptions)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITY_PIECES", Str(.PiecesHDnon), True)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_HIGHDENSITY_TOTAL", Str(.PiecesHDnon * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesHDnon * costMultiplier
                End If
                If .PiecesCRauto > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "BASIC", soptions)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_BASIC_PIECES", Str(.PiecesCRauto), True)
                    report.InsertValue(db, "ECR_AUTO_LETTERS_SCF_PALLET_DISCOUNT_BASIC_TOTAL", Str(.PiecesCRauto * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesCRauto * costMultiplier
                End If
                If .PiecesCRnon > 0 Then
                    costMultiplier = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "BASIC", soptions)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_BASIC_PIECES", Str(.PiecesCRnon), True)
                    report.InsertValue(db, "ECR_NONAUTO_LETTERS_SCF_PALLET_DISCOUNT_BASIC_TOTAL", Str(.PiecesCRnon * costMultiplier), True)
                    totalECRCRDiscount = totalECRCRDiscount + .PiecesCRnon * costMultiplier
                End If
            End With

            ' I believe these two records should be included in the PartC totals
            If totalECRCRDiscount > 0 Then
                ' The amount is added exactly as returned, with its sign unchanged, to both
                ' PartCTotal and the shared discountTotal. It is only written when the sum is
                ' positive.
                report.InsertValue(db, "ECR_LETTERS_SCF_PALLET_DISCOUNT_TOTAL", Str(totalECRCRDiscount), True)
                PartCTotal = PartCTotal + totalECRCRDiscount
                discountTotal = discountTotal + totalECRCRDiscount
            End If

            ' Like the subtotal, the total and the two product lines are written only when
            ' PartCTotal is nonzero, so a Part C with no value leaves them all blank.
            If PartCTotal <> 0 Then
                report.InsertValue(db, "PART_C_TOTAL", Str(SciRound(PartCTotal, 4)), True)
                ' Both fields receive the same text. The " CR# " suffix is added only when
                ' CustomerReferenceNumber is not empty.
                report.InsertValue(db, "PRODUCT_AND_VERSION_4", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
                report.InsertValue(db, "PRODUCT_AND_VERSION_5", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
            End If

        Catch ex As Exception
            ' Any exception, whether from the query, a price lookup or a report write, is turned
            ' into this return value. Fields written before the failure stay written, and
            ' PartCTotal keeps its partial sum.
            Return Le("standardClassPostageStatementTablePartc Failed")
        End Try
        ' Reaching this line means every row passed the check above. Callers can treat the empty
        ' string as success.
        Return String.Empty
    End Function

End Module
