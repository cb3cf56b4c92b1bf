' Builds Part D of a standard-class postage statement from the sorted address list. A grouped
' query counts priced pieces per rate code, pallet level, listed prices and drop-entry code. Each
' group is priced from the marketing rate table and written to the background report under keys
' built from the weight class, entry level and rate tier. Each group's total is added to the
' caller's running partDTotal, and each group's listed prices are checked against the table
' prices. Finally, the optional full-service discount and the Part D totals are written.
Option Explicit On

Imports System.Data.OleDb
Imports belrorix.modSTDRecordSetUtils

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Returns an empty string on success, or a message on a price mismatch or any exception.
    ''' partDTotal is ByRef and only ever added to, so the caller must pass its starting value
    ''' (normally zero). That value also decides whether the Part D markers are written at the end.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartD(ByRef soptions As USSortOptions,
                                                            ByRef db As DBOLE,
                                                            ByRef marketingTable As DataTable,
                                                            ByRef report As BackGroundReport,
                                                            ByRef partDTotal As Double,
                                                            ByVal isFullService As Boolean) As String
        Try
            Dim piecePrice As Double
            Dim poundPrice As Double
            Dim FADC_Discount As Double
            Dim totalPieces As Integer
            Dim pieceTotal As Double
            Dim poundTotal As Double
            Dim total As Double


            Dim totalCount As Integer
            Dim p_level As String
            Dim EntryCode As String
            Dim EntryLevel As String
            Dim reportKey As String
            Dim searchCriteria As String


            Dim totalPoundsTotal As Double

            Dim pieceWeight As Double

            ' Only rows with a piece price, a non-empty rate code, a listOrder and a sort type of
            ' 2, 5 or 6 count. Requiring a.PALLET = p.Pallet_ID in WHERE drops rows without a
            ' matching pallet despite the LEFT JOIN. The entry code is the tray's DEntryCode when
            ' present, otherwise the pallet's. Because listed prices and pallet level are grouped
            ' too, one rate code can yield several rows.
            Using cmmd As New OleDbCommand("SELECT Count(*) AS pieceCount, a.RATE_CODE AS sLevel, p.Pallet_Level, a.Piece_Price, a.Pound_Price, IIF(isnull(TRAY.DEntryCode), p.DEntryCode, TRAY.DEntryCode) as entryCode " &
                    "FROM ((addlist AS a INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber) LEFT JOIN Pallet AS p ON a.PALLET = p.Pallet_ID) LEFT JOIN TRAY ON (a.TRAY_NUM = TRAY.TRAY_NUM) AND (a.PALLET = TRAY.Pallet_ID)" &
                    " WHERE ((Not (a.Piece_Price) Is Null) AND ((s.sortType)=2 Or (s.sortType)=5 Or (s.sortType)=6) AND ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null) AND ((a.PALLET)=[p].[Pallet_ID]))" &
                    " AND not listOrder is null" &
                    " GROUP BY a.RATE_CODE, p.Pallet_Level, a.Piece_Price, a.Pound_Price," &
                    " IIF(isnull(TRAY.DEntryCode), p.DEntryCode, TRAY.DEntryCode)", db.connection)

                ' Pound weight used for the pound totals. The pound-price check below divides
                ' PieceWeight by 16 instead, so PieceWeight is taken in ounces.
                pieceWeight = OunceToPound(soptions.PieceWeight, 4)

                Using myRecords As OleDbDataReader = cmmd.ExecuteReader()


                    ' totalPieces sums counts only for recognised rate codes, and it later drives
                    ' the full-service discount.
                    totalPieces = 0

                    totalCount = 0

                    While myRecords.Read

                        ' Each row is one group, so totalCount is that group's piece count, not a
                        ' running sum.
                        totalCount = FVI(myRecords, "pieceCount")
                        p_level = FVS(myRecords, "Pallet_Level")
                        EntryCode = FVS(myRecords, "EntryCode")
                        ' "NONE" means no entry-level segment is added to the report key below.
                        EntryLevel = EntryCodeToLevel(EntryCode)
                        ' Reset per row so that a rate code outside the four handled cases leaves
                        ' total at 0. That row then skips the price checks and adds nothing to
                        ' partDTotal or totalPieces.
                        total = 0

                        ' Pieces over 4 ounces are charged per piece plus per pound and use the
                        ' AUTO_FLATS_OVER_ keys. Pieces of 4 ounces or less are charged per piece
                        ' only.
                        If soptions.PieceWeight > 4 Then

                            ' With entry level "NONE", the 5B case below writes to keys such as
                            ' AUTO_FLATS_OVER_5DG_TOTAL.
                            reportKey = "AUTO_FLATS_OVER_" & If(EntryLevel <> "NONE", EntryLevel + "_", "")
                            searchCriteria = FVS(myRecords, "slevel").ToUpper

                            ' The rate code maps to the rate-table tier and key segment: 5B to
                            ' 5DG, 3B to 3DG, AB to ADC, MB to MADC.
                            Select Case searchCriteria

                                Case "5B"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "5DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "AUTOMATION", "5DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)

                                    ' Worked example: 100 pieces at 6 oz, piece price 0.20 and
                                    ' pound price 1.50. pieceTotal = 20, poundTotal = 100 × 0.375
                                    ' = 37.5 lb, totalPoundsTotal = 56.25 and total = 76.25. Each
                                    ' step is rounded to 4 places.
                                    pieceTotal = SciRound(piecePrice * totalCount, 4)
                                    poundTotal = SciRound(pieceWeight * totalCount, 4)
                                    totalPoundsTotal = SciRound(poundTotal * poundPrice, 4)
                                    total = SciRound(pieceTotal + totalPoundsTotal, 4)
                                    totalPieces = totalPieces + totalCount
                                    ' If a rate code spans several grouped rows, the same key is
                                    ' written once per row. How repeats combine depends on
                                    ' InsertValue and its True argument. Str gives a leading space
                                    ' for positive numbers.
                                    report.InsertValue(db, reportKey & "5DG" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "5DG" & "_PIECES_SUB_TOTAL", Str(pieceTotal), True)
                                    report.InsertValue(db, reportKey & "5DG" & "_POUNDS", Str(poundTotal), True)
                                    report.InsertValue(db, reportKey & "5DG" & "_POUNDS_SUB_TOTAL", Str(totalPoundsTotal), True)
                                    report.InsertValue(db, reportKey & "5DG" & "_TOTAL", Str(total), True)

                                Case "3B"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "3DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "AUTOMATION", "3DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)

                                    pieceTotal = SciRound(piecePrice * totalCount, 4)
                                    poundTotal = SciRound(pieceWeight * totalCount, 4)
                                    totalPoundsTotal = SciRound(poundTotal * poundPrice, 4)
                                    total = SciRound(pieceTotal + totalPoundsTotal, 4)
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "3DG" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "3DG" & "_PIECES_SUB_TOTAL", Str(pieceTotal), True)
                                    report.InsertValue(db, reportKey & "3DG" & "_POUNDS", Str(poundTotal), True)
                                    report.InsertValue(db, reportKey & "3DG" & "_POUNDS_SUB_TOTAL", Str(totalPoundsTotal), True)
                                    report.InsertValue(db, reportKey & "3DG" & "_TOTAL", Str(total), True)

                                Case "AB"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "ADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "AUTOMATION", "ADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)

                                    pieceTotal = SciRound(piecePrice * totalCount, 4)
                                    poundTotal = SciRound(pieceWeight * totalCount, 4)
                                    totalPoundsTotal = SciRound(poundTotal * poundPrice, 4)
                                    total = SciRound(pieceTotal + totalPoundsTotal, 4)
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "ADC" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "ADC" & "_PIECES_SUB_TOTAL", Str(pieceTotal), True)
                                    report.InsertValue(db, reportKey & "ADC" & "_POUNDS", Str(poundTotal), True)
                                    report.InsertValue(db, reportKey & "ADC" & "_POUNDS_SUB_TOTAL", Str(totalPoundsTotal), True)
                                    report.InsertValue(db, reportKey & "ADC" & "_TOTAL", Str(total), True)

                                Case "MB"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "MADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    poundPrice = GetStandardPoundPriceNew(marketingTable, "AUTOMATION", "MADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)

                                    pieceTotal = SciRound(piecePrice * totalCount, 4)
                                    poundTotal = SciRound(pieceWeight * totalCount, 4)
                                    totalPoundsTotal = SciRound(poundTotal * poundPrice, 4)
                                    total = SciRound(pieceTotal + totalPoundsTotal, 4)
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "MADC" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "MADC" & "_PIECES_SUB_TOTAL", Str(pieceTotal), True)
                                    report.InsertValue(db, reportKey & "MADC" & "_POUNDS", Str(poundTotal), True)
                                    report.InsertValue(db, reportKey & "MADC" & "_POUNDS_SUB_TOTAL", Str(totalPoundsTotal), True)
                                    report.InsertValue(db, reportKey & "MADC" & "_TOTAL", Str(total), True)

                            End Select
                        Else


                            ' Light pieces use piece price only. poundPrice is not looked up here
                            ' and keeps its value from an earlier heavy row, or 0.
                            reportKey = "AUTO_FLATS_" & If(EntryLevel <> "NONE", EntryLevel + "_", "")
                            searchCriteria = FVS(myRecords, "slevel").ToUpper

                            Select Case searchCriteria

                                Case "5B"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "5DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    ' This product is not rounded, unlike the heavy branch. For
                                    ' example, 250 pieces at 0.30 gives 75.
                                    total = piecePrice * totalCount
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "5DG" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "5DG" & "_TOTAL", Str(total), True)


                                Case "3B"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "3DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    total = piecePrice * totalCount
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "3DG" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "3DG" & "_TOTAL", Str(total), True)

                                Case "AB"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "ADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    total = piecePrice * totalCount
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "ADC" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "ADC" & "_TOTAL", Str(total), True)

                                Case "MB"
                                    piecePrice = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "MADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, EntryLevel)
                                    total = piecePrice * totalCount
                                    totalPieces = totalPieces + totalCount
                                    report.InsertValue(db, reportKey & "MADC" & "_NO_PIECES", Str(totalCount), True)
                                    report.InsertValue(db, reportKey & "MADC" & "_TOTAL", Str(total), True)

                            End Select

                        End If
                        ' The checks run only for priced groups. A mismatch returns at once, after
                        ' this group's report values are written and after earlier groups have
                        ' already been added to partDTotal.
                        If total > 0 Then
                            ' Compares the listed piece price with the table price to 6 places.
                            If Not SafeCompare(FVD(myRecords, "piece_price"), piecePrice, 6) Then
                                Return Le("Postage Statement part D piece price does not match. (RC: ") & FVS(myRecords, "slevel").ToUpper & Le(") expected: ") & SciRound(piecePrice, 6) & Le("  listed: (") & SciRound(FVD(myRecords, "piece_price"), 6) & Le(")") & Environment.NewLine
                            End If
                            ' The listed pound_price is compared with a per-piece pound charge:
                            ' table pound price × ounces / 16. In the 6 oz example that is 1.50 ×
                            ' 0.375 = 0.5625. The message shows the same product using the rounded
                            ' pieceWeight.
                            If Not SafeCompare(FVD(myRecords, "pound_price"), poundPrice * (soptions.PieceWeight / 16), 6) Then
                                Return Le("Postage Statement part D pound price does not match. (RC: ") & FVS(myRecords, "slevel").ToUpper & Le(") expected: ") & SciRound(poundPrice * pieceWeight, 6) & Le("  listed: (") & SciRound(FVD(myRecords, "pound_price"), 6) & Le(")") & Environment.NewLine
                            End If
                        End If
                        ' Runs for every row. Unmatched rate codes add 0.
                        partDTotal = partDTotal + total

                    End While

                End Using
            End Using

            ' For full service, a per-piece discount from the IMBDISCOUNT entry is applied to all
            ' counted pieces. It is reported separately and not subtracted from partDTotal.
            If isFullService Then
                FADC_Discount = GetStandardDiscount(marketingTable, "IMBDISCOUNT", soptions)
                ' discountTotal is not declared in this function. It is a running total kept
                ' outside it, and this call only adds to it.
                discountTotal = discountTotal + totalPieces * FADC_Discount
                report.InsertValue(db, "AUTO_FLATS_INTELLEGENT_PIECES", Str(totalPieces), False)
                report.InsertValue(db, "AUTO_FLATS_INTELLEGENT_TOTAL", Str(totalPieces * FADC_Discount), False)
            End If

            ' Uses the accumulated ByRef total. A non-zero starting value from the caller
            ' therefore also sets the Part D markers, even when no rows matched.
            If partDTotal <> 0 Then
                report.InsertValue(db, "PART_D", "X", False)
                report.InsertValue(db, "PAGE_PART_D", "X", False)
                ' The report totals are rounded to 3 places, while the per-group values above are
                ' rounded to 4.
                report.InsertValue(db, "AUTO_FLATS_SUBTOTAL", Str(SciRound(partDTotal, 3)), True)
                report.InsertValue(db, "PART_D_TOTAL", Str(SciRound(partDTotal, 3)), True)
                ' The facsimile identification line, with the customer reference appended only
                ' when one is set.
                report.InsertValue(db, "PRODUCT_AND_VERSION_6", (soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, "")), False)
            End If

            ' An empty string signals success to the caller.
            Return ""

        Catch ex As Exception
            ' Any failure, whether in the query, a price lookup or a report insert, collapses to
            ' this one message. The exception detail is discarded, and partDTotal may already be
            ' partly updated.
            Return Le("standardClassPostageStatementTablePartD Failed")
        End Try

    End Function


End Module
