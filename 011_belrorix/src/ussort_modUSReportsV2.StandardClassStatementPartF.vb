' Fills the ECR flats section (Part F) of a standard-class postage statement from the mailing
' database. One grouped query returns piece counts per rate code, rate level, stored prices,
' pallet level and entry code. Each row is priced through the marketing price table, written into
' the report under keys built from weight band, entry-code level and rate level, and added to the
' caller's running Part F total. Pieces over four ounces also pay a pound charge, may earn a
' container discount, and are checked against the prices stored on the address rows. Summary
' marks, the optional full-service discount and the product lines are written after the loop, and
' only when the total is non-zero.
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2
#Region "Postage Statement Report"


#Region "Standard Postage Statement"

    ''' <summary>
    ''' Returns an empty string on success or a message on failure; the price-mismatch messages end
    ''' with a newline. partFtotal is ByRef and is added to, never reset, so the caller's starting
    ''' value counts in the final total and in the test that decides whether Part F is printed.
    ''' soptions.PieceWeight is treated as ounces: it is compared with 4.0 and divided by 16 in the
    ''' pound-price check.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartF(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef partFtotal As Double, ByVal isFullService As Boolean) As String
        ' Used below as the weight of one piece in pounds: multiplied by a piece count it gives
        ' the quantity reported under the POUNDS keys. It is computed once because PieceWeight is
        ' the same for every row.
        Dim standardPiecePerPound As Double = OunceToPound(soptions.PieceWeight, 6)
        ' Holds the postage of the current row only and is cleared after the row is added into
        ' partFtotal, so a row whose rate level matches no case adds nothing.
        Dim zipGroupTotal As Double = 0.0R
        Dim totalPieces As Integer
        ' Piece counts eligible for the container discount. All are reset at the start of every
        ' row, and only one Case runs per row, so at most one of them is non-zero at a time.
        Dim ecrPlusPieces As Long
        Dim ecrPlusProfitPieces As Long
        Dim ecrBasicProfitPieces As Long
        Dim pallet_level As String
        Dim ecrDiscountTotal As Double
        Dim discount As Double
        Dim price As Double
        Dim pieceSubTotal As Double
        Dim poundSubTotal As Double
        Dim pounds As Double
        Dim pptpricetype As String
        Dim poundPrice As Double
        Dim pieceCount As Integer
        ' Starts False and can only be set True, by a row read while PieceWeight is at most 4. If
        ' the query returns no rows it stays False, and the PAGE_PART_F marks are skipped.
        Dim fourOuncesOrLess As Boolean
        Dim search As String
        Dim ecrSatPieces As Long
        Try
            ' Count(*) over the grouped address rows gives the pieces per group, and the tray's
            ' entry code wins over the pallet's when the tray has one. The WHERE test a.PALLET =
            ' p.Pallet_ID drops addresses with no matching pallet, so the pallet LEFT JOIN acts as
            ' an inner join, while a missing tray only falls back to the pallet entry code.
            ' Grouping on Piece_Price and Pound_Price splits one rate level with differing stored
            ' prices into separate rows, each checked on its own below.
            Using cmd As New OleDb.OleDbCommand("SELECT a.RATE_CODE AS sLevel, a.Rate_Level AS sortType, a.Piece_Price, a.Pound_Price, Count(*) AS totalPieces, p.Pallet_Level, IIF(isnull(TRAY.DEntryCode), p.DEntryCode, TRAY.DEntryCode) as entryCode " &
" FROM ((addlist As a " &
"INNER JOIN SubSortDetails As s On a.containerSortNumber = s.sortNumber)" &
" LEFT JOIN TRAY On (a.TRAY_NUM = TRAY.TRAY_NUM) And (a.PALLET = TRAY.Pallet_ID))" &
" LEFT JOIN pallet As p On a.PALLET = p.Pallet_ID" &
" WHERE ((a.PALLET)=[p].[Pallet_ID]) And ((a.RATE_CODE)='WS' Or (a.RATE_CODE)='HDP' Or (a.RATE_CODE)='HD' Or (a.RATE_CODE)='CR')" &
" AND not listOrder is null " &
"GROUP BY a.RATE_CODE, a.Rate_Level, a.Piece_Price, a.Pound_Price, p.Pallet_Level, IIF(isnull(TRAY.DEntryCode), p.DEntryCode, TRAY.DEntryCode)", db.connection)
                Using reader = cmd.ExecuteReader

                    ' pieceCount sums the pieces of matched rows in both weight bands and later
                    ' sizes the full-service discount.
                    pieceCount = 0

                    ' Each row is one query group, and its postage is computed and added to
                    ' partFtotal within a single pass.
                    While reader.Read

                        'get the values
                        totalPieces = FVI(reader, "totalPieces")
                        pallet_level = FVS(reader, "Pallet_Level")
                        Dim entrycode As String = FVS(reader, "EntryCode")
                        ' This level is used in the report key prefix and in every price lookup.
                        ' Only the value "NONE" lets pieces count toward the container discount.
                        pptpricetype = EntryCodeToLevel(entrycode)
                        ecrSatPieces = 0
                        ecrPlusPieces = 0
                        ecrPlusProfitPieces = 0
                        ecrBasicProfitPieces = 0
                        ecrDiscountTotal = 0.0R

                        ' Both weight branches test the same soptions value, so every row of a run
                        ' takes the same branch; exactly 4.0 ounces falls in this one.
                        If soptions.PieceWeight <= 4.0R Then
                            fourOuncesOrLess = True
                            ' Key prefix: for example, pptpricetype "NONE" gives
                            ' ECR_FLATS_UNDER_NONE_, and each case appends its line name, such as
                            ' SATURATION_NO_PIECES.
                            search = "ECR_FLATS_UNDER_" & pptpricetype & "_"
                            ' The rate level is upper-cased, so matching ignores case. ECRWSS,
                            ' ECRWSHP, ECRWSH and ECRLOT select the SATURATION, HIGH_DENSITY_PLUS,
                            ' HIGH_DENSITY and BASIC price lines.
                            Select Case FVS(reader, "sortType").ToUpper
                                Case "ECRWSS"
                                    ' The discount counters are also filled in this branch, but
                                    ' the container discount is computed and applied only in the
                                    ' over-four-ounce branch below.
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrSatPieces += totalPieces
                                    End If

                                    'get piece price for pptpricetype
                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "SATURATION", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    ' Under four ounces the charge is per piece only; for example,
                                    ' 2,000 pieces at 0.15 gives 300. Unlike the over-four-ounce
                                    ' branch, no rounding is applied.
                                    zipGroupTotal = (totalPieces * price)
                                    pieceCount += totalPieces

                                    ' Str writes numbers with a period as the decimal separator
                                    ' and a leading space for non-negative values, whatever the
                                    ' machine culture.
                                    report.InsertValue(db, search & "SATURATION_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "SATURATION_TOTAL", Str(zipGroupTotal))
                                Case "ECRWSHP"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrPlusPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "HIGH_DENSITY_PLUS", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)

                                    zipGroupTotal = (totalPieces * price)
                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_TOTAL", Str(zipGroupTotal))
                                Case "ECRWSH"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrPlusProfitPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "HIGH_DENSITY", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    zipGroupTotal = (totalPieces * price)
                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "HIGHDENSITY_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "HIGHDENSITY_TOTAL", Str(zipGroupTotal))
                                Case "ECRLOT"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrBasicProfitPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "BASIC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    zipGroupTotal = (totalPieces * price)
                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "BASIC_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "BASIC_TOTAL", Str(zipGroupTotal))
                            End Select
                        End If

                        If soptions.PieceWeight > 4.0R Then
                            ' Same key scheme as the light-weight branch, under the
                            ' ECR_FLATS_OVER_ prefix, with extra lines for the pound charge.
                            search = "ECR_FLATS_OVER_" & pptpricetype & "_"
                            Select Case FVS(reader, "sortType").ToUpper
                                Case "ECRWSS"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrSatPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "SATURATION", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "ECR", "SATURATION", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)

                                    ' The piece and pound charges are each rounded to four places,
                                    ' and their sum is rounded again. Example: 1,000 pieces, piece
                                    ' price 0.10, pound price 0.50 and a converted weight of
                                    ' 0.3125 lb per piece give pieceSubTotal 100, poundSubTotal
                                    ' 312.5, pounds 156.25 and zipGroupTotal 256.25.
                                    pieceSubTotal = SciRound((price * totalPieces), 4)
                                    ' poundSubTotal is the weight in pounds, while pounds, on the
                                    ' next line, is the money charged for that weight. The report
                                    ' keys keep the same split: POUNDS holds the weight and
                                    ' POUNDS_SUBTOTAL the charge.
                                    poundSubTotal = SciRound((standardPiecePerPound * totalPieces), 4)
                                    pounds = SciRound((poundSubTotal * poundPrice), 4)
                                    zipGroupTotal = SciRound((pieceSubTotal + pounds), 4)

                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "SATURATION_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "SATURATION_PIECES_SUBTOTAL", Str(pieceSubTotal))
                                    report.InsertValue(db, search & "SATURATION_POUNDS", Str(poundSubTotal))
                                    report.InsertValue(db, search & "SATURATION_POUNDS_SUBTOTAL", Str(pounds))
                                    report.InsertValue(db, search & "SATURATION_TOTAL", Str(zipGroupTotal))
                                Case "ECRWSHP"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrPlusPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "HIGH_DENSITY_PLUS", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "ECR", "HIGH_DENSITY_PLUS", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)

                                    pieceSubTotal = SciRound((price * totalPieces), 4)
                                    poundSubTotal = SciRound((standardPiecePerPound * totalPieces), 4)
                                    pounds = SciRound((poundSubTotal * poundPrice), 4)
                                    zipGroupTotal = SciRound((pieceSubTotal + pounds), 4)

                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_PIECES_SUBTOTAL", Str(pieceSubTotal))
                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_POUNDS", Str(poundSubTotal))
                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_POUNDS_SUBTOTAL", Str(pounds))
                                    report.InsertValue(db, search & "HIGHDENSITYPLUS_TOTAL", Str(zipGroupTotal))
                                Case "ECRWSH"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrPlusProfitPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "HIGH_DENSITY", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "ECR", "HIGH_DENSITY", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)

                                    pieceSubTotal = SciRound((price * totalPieces), 4)
                                    poundSubTotal = SciRound((standardPiecePerPound * totalPieces), 4)
                                    pounds = SciRound((poundSubTotal * poundPrice), 4)
                                    zipGroupTotal = SciRound((pieceSubTotal + pounds), 4)

                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "HIGHDENSITY_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "HIGHDENSITY_PIECES_SUBTOTAL", Str(pieceSubTotal))
                                    report.InsertValue(db, search & "HIGHDENSITY_POUNDS", Str(poundSubTotal))
                                    report.InsertValue(db, search & "HIGHDENSITY_POUNDS_SUBTOTAL", Str(pounds))
                                    report.InsertValue(db, search & "HIGHDENSITY_TOTAL", Str(zipGroupTotal))
                                Case "ECRLOT"
                                    If (pallet_level = "CR5" Or pallet_level = "CR5S" Or pallet_level = "FSS") And (pptpricetype = "NONE") Then
                                        ecrBasicProfitPieces += totalPieces
                                    End If

                                    price = GetStandardPiecePriceNew(marketingTable, "ECR", "BASIC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "ECR", "BASIC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, pptpricetype)

                                    pieceSubTotal = SciRound((price * totalPieces), 4)
                                    poundSubTotal = SciRound((standardPiecePerPound * totalPieces), 4)
                                    pounds = SciRound((poundSubTotal * poundPrice), 4)
                                    zipGroupTotal = SciRound((pieceSubTotal + pounds), 4)

                                    pieceCount += totalPieces

                                    report.InsertValue(db, search & "BASIC_NO_PIECES", Str(totalPieces))
                                    report.InsertValue(db, search & "BASIC_PIECES_SUBTOTAL", Str(pieceSubTotal))
                                    report.InsertValue(db, search & "BASIC_POUNDS", Str(poundSubTotal))
                                    report.InsertValue(db, search & "BASIC_POUNDS_SUBTOTAL", Str(pounds))
                                    report.InsertValue(db, search & "BASIC_TOTAL", Str(zipGroupTotal))
                            End Select

                            ' Reset per row so a discount from an earlier row never reaches this
                            ' row's subtraction or price check.
                            discount = 0.0R
                            ecrDiscountTotal = 0.0R

                            ' A counter is non-zero only when this row's pallet level is CR5, CR5S
                            ' or FSS and its entry-code level is NONE. The amount is pieces times
                            ' the per-piece discount from the marketing table.
                            If (ecrSatPieces > 0) Then
                                discount = GetStandardDiscountPrice(marketingTable, "ECR", "SATURATION", soptions)
                                ecrDiscountTotal += (ecrSatPieces * discount)
                                report.InsertValue(db, "CONTAINER_DISCOUNT_SATURATION_PIECES", Str(ecrSatPieces))
                                report.InsertValue(db, "CONTAINER_DISCOUNT_SATURATION_TOTAL", Str(ecrSatPieces * discount))
                            End If

                            If (ecrPlusPieces > 0) Then
                                discount = GetStandardDiscountPrice(marketingTable, "ECR", "HIGH_DENSITY_PLUS", soptions)
                                ecrDiscountTotal += (ecrPlusPieces * discount)
                                report.InsertValue(db, "CONTAINER_DISCOUNT_HIGHDENSITYPLUS_PIECES", Str(ecrPlusPieces))
                                report.InsertValue(db, "CONTAINER_DISCOUNT_HIGHDENSITYPLUS_TOTAL", Str(ecrPlusPieces * discount))
                            End If

                            If (ecrPlusProfitPieces > 0) Then
                                discount = GetStandardDiscountPrice(marketingTable, "ECR", "HIGH_DENSITY", soptions)
                                ecrDiscountTotal += (ecrPlusProfitPieces * discount)
                                report.InsertValue(db, "CONTAINER_DISCOUNT_HIGHDENSITY_PIECES", Str(ecrPlusProfitPieces))
                                report.InsertValue(db, "CONTAINER_DISCOUNT_HIGHDENSITY_TOTAL", Str(ecrPlusProfitPieces * discount))
                            End If

                            If (ecrBasicProfitPieces > 0) Then
                                discount = GetStandardDiscountPrice(marketingTable, "ECR", "BASIC", soptions)
                                ecrDiscountTotal += (ecrBasicProfitPieces * discount)
                                report.InsertValue(db, "CONTAINER_DISCOUNT_BASIC_PIECES", Str(ecrBasicProfitPieces))
                                report.InsertValue(db, "CONTAINER_DISCOUNT_BASIC_TOTAL", Str(ecrBasicProfitPieces * discount))
                            End If

                            ' Written for every over-four-ounce row, with 0 when no discount
                            ' applied. The CONTAINER_DISCOUNT keys carry no weight or entry-code
                            ' prefix, so every row writes the same keys.
                            report.InsertValue(db, "CONTAINER_DISCOUNT_TOTAL", Str(ecrDiscountTotal))
                            ' The discount comes off this row's postage before it joins
                            ' partFtotal; for example, 256.25 with 1,000 pieces at a 0.002
                            ' discount becomes 254.25.
                            zipGroupTotal = zipGroupTotal - ecrDiscountTotal
                            ' price becomes the discounted per-piece price, which the stored
                            ' piece_price must equal. With no qualifying pieces, discount is 0 and
                            ' price is unchanged.
                            price = price - discount

                            ' Both sides are rounded to six places and compared as strings. A
                            ' mismatch aborts the whole statement, but earlier rows stay added
                            ' into partFtotal and written to the report. The Using blocks still
                            ' dispose the reader and command on this early return.
                            If (CStr(SciRound(price, 6)) <> CStr(SciRound(FVD(reader, "piece_price"), 6))) Then
                                Return Le("Postage Statement part F piece price does Not match data!") & Environment.NewLine
                            End If

                            ' The stored pound_price is compared per piece, as the pound price
                            ' times the weight in pounds; for example, 0.50 × 5 / 16 = 0.15625.
                            ' Only rows over four ounces get either check.
                            If (CStr(SciRound(poundPrice * (soptions.PieceWeight / 16.0R), 6)) <> CStr(SciRound(FVD(reader, "pound_price"), 6))) Then
                                Return Le("Postage Statement part F pound price does Not match data!") & Environment.NewLine
                            End If
                        End If

                        partFtotal = partFtotal + zipGroupTotal
                        ' Clearing the row total here keeps a later row that matches no case from
                        ' adding this row's postage again.
                        zipGroupTotal = 0.0R

                    End While

                End Using
            End Using

            ' The test includes whatever partFtotal held on entry. If it is zero, no Part F marks
            ' or totals are written.
            If (partFtotal <> 0) Then

                ' discountTotal is not declared in this function, so the full-service amount
                ' (pieceCount times the IMBDISCOUNT rate) accumulates into state held outside this
                ' call. It is not subtracted from partFtotal here.
                If (isFullService) Then
                    discount = GetStandardDiscount(marketingTable, "IMBDISCOUNT", soptions)
                    discountTotal += (pieceCount * discount)

                    report.InsertValue(db, "ECR_FLATS_INTELLEGENT_PIECES", Str(pieceCount), False)
                    report.InsertValue(db, "ECR_FLATS_INTELLEGENT_TOTAL", Str((pieceCount * discount)), False)
                End If

                report.InsertValue(db, "PART_F", "X", False)

                ' Only the first Part F page mark and its product line depend on the weight band.
                ' The continuation page mark, the total and the second product line are written in
                ' either case.
                If (fourOuncesOrLess) Then
                    report.InsertValue(db, "PAGE_PART_F", "X", False)
                    report.InsertValue(db, "PRODUCT_AND_VERSION_8", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber <> "", " CR# " + soptions.CustomerReferenceNumber, ""), False)
                End If

                report.InsertValue(db, "PAGE_PART_F_CONT", "X", False)
                ' Rounded to three places only for the report; partFtotal keeps full precision for
                ' the caller.
                report.InsertValue(db, "PART_F_TOTAL", Str(SciRound(partFtotal, 3)))
                ' The product line joins company, name and version, then " Facsimile", and adds "
                ' CR# " with the reference only when one is set.
                report.InsertValue(db, "PRODUCT_AND_VERSION_9", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber <> "", " CR# " + soptions.CustomerReferenceNumber, ""), False)

            End If

            ' An empty string tells the caller Part F finished without a price mismatch or
            ' exception.
            Return ""

        Catch ex As Exception
            ' Any exception, including a failed query or price lookup, ends here with a fixed
            ' message and no detail. Unlike the mismatch messages it has no trailing newline, and
            ' partFtotal may already hold a partial sum.
            Return Le("standardClassPostageStatementTablePartF Failed")
        End Try

    End Function

#End Region

#End Region

End Module
