' Prices the Bound Printed Matter flats for part A of the postage statement and returns their
' combined postage, rounded to 4 decimals. When isNonPresorted is set, only non-presorted pieces
' are counted. Otherwise carrier-route bundles (BunType 'CRD') are priced first, then every other
' bundle type as presorted. Each group of pieces is priced from bpmPostageTable, checked against
' the prices stored on addlist, and written to the report as interim key/value rows. Any mismatch
' or database error aborts the whole part with a wrapped exception.
Partial Module ussort_modUSReportsV2
    Private Function BoundPrintedMatterPostageStatementTablePartAFlats(ByRef bpmPostageTable As DataTable, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport, ByVal isNonPresorted As Boolean) As Double
        Dim returnVal As Double

        ' Running totals for the three price groups. Only totalFlats is set explicitly; the other
        ' two start at zero because VB defaults Double locals to 0.
        Dim presortedFlatTotal As Double
        Dim carrierRouteFlatTotal As Double
        Dim totalFlats As Double = 0.0

        Try
            If isNonPresorted Then
                ' Zones 1 and 2 are merged into '12' in the grouping, and rows whose listOrder is
                ' null are left out. Each result row is one zone and stored piece price with its
                ' piece count.
                Const ratesLookupQuery As String = "select IIF(a.[Zone]='1' or a.[zone]='2','12', a.[zone]) as zonec, count(*) as No_of_Pieces, a.[piece_price] as Piece_Rate from [addlist] a where not [listOrder] is null group by IIF(a.[Zone]='1' or a.[zone]='2','12', a.[zone]), a.[piece_Price]"

                Using ratesLookupCommand As New OleDb.OleDbCommand(ratesLookupQuery, db.connection)
                    Using ratesLookReader As OleDb.OleDbDataReader = ratesLookupCommand.ExecuteReader
                        Dim actualPricePiece, pricePiece, SubTotal As Double
                        Dim noPieces As Integer
                        Dim zoneLookup As String
                        While ratesLookReader.Read
                            ' Every row is priced under zone "12", whatever zonec the query
                            ' returned.
                            zoneLookup = "12"

                            actualPricePiece = FVD(ratesLookReader, "Piece_Rate")
                            noPieces = FVI(ratesLookReader, "No_of_Pieces")

                            pricePiece = GetBPMPiecePrice(bpmPostageTable, zoneLookup, "", "NONPRESORTED", soptions)

                            ' Non-presorted flats carry only a piece charge, with no pound charge.
                            ' For example, 40 pieces at 1.25 give a SubTotal of 50.
                            SubTotal = SciRound(noPieces * pricePiece, 4)
                            totalFlats += SubTotal
                            ' The price stored on the pieces must equal the table price to 3
                            ' decimals. Otherwise the exception ends the part, and the Catch below
                            ' wraps it.
                            If SciRound(actualPricePiece, 3) <> SciRound(pricePiece, 3) Then
                                Throw New Exception(Le("BPM Flat Non-Presorted Price mismatch Expected: ") & pricePiece & Le(" actual: ") & actualPricePiece)
                            End If
                            'Insert into interim results table.
                            Dim nonprefix As String
                            nonprefix = "NONPRESORTED_FLATS_ZONE" & zoneLookup
                            ' Rates are passed with False, while counts, subtotals and totals are
                            ' passed with True.
                            report.InsertValue(db, nonprefix & "_RATE", DecToSql(pricePiece), False)
                            report.InsertValue(db, nonprefix & "_NO_OF_PIECES", DecToSql(noPieces), True)
                            report.InsertValue(db, nonprefix & "_SUBTOTAL", DecToSql(SubTotal), True)
                            report.InsertValue(db, nonprefix & "_TOTAL", DecToSql(SubTotal), True)
                        End While
                    End Using
                End Using
            Else
                ' Pieces under 16 ounces are charged as a full 16 ounces (one pound). For example,
                ' a PieceWeight of 10 becomes 16, while 24 stays 24. The pound checks in both
                ' presorted loops use this same value.
                Dim ounceWeight As Double
                If (soptions.PieceWeight / 16.0) < 1.0 Then ounceWeight = 16 Else ounceWeight = soptions.PieceWeight
                ' Only carrier-route bundles (BunType 'CRD') are included. The entry code is taken
                ' from the tray when it has one, and from the pallet otherwise. Rows are grouped
                ' by zone, piece and pound price, Qual_piece_postage and entry code, so several
                ' rows can share the same entry level.
                Const carrierRouteRatesLookupQuery As String = "SELECT IIF(a.[Zone]='1' Or a.[zone]='2','12',a.[zone]) AS zonec, Count(*) AS No_of_Pieces, a.[Piece_Price] AS Piece_Rate, a.[Pound_Price] AS Pound_Rate, IIF(isnull(TRAY.[DEntryCode]), Pallet.[DEntryCode], TRAY.[DEntryCode]) as entryCode FROM (([addlist] AS a INNER JOIN [bundle] AS b ON (a.[PALLET] = b.[Pallet_ID]) AND (a.[TRAY_NUM] = b.[TRAY_NUM]) AND (a.[BundleNum] = b.[BundleNum])) LEFT JOIN [TRAY] ON (a.[PALLET] = TRAY.[Pallet_ID]) AND (a.[TRAY_NUM] = TRAY.[TRAY_NUM])) LEFT JOIN [Pallet] ON a.[PALLET] = Pallet.[Pallet_ID] WHERE (b.[BunType])='CRD' and not [listOrder] is null GROUP BY IIF(a.[Zone]='1' Or a.[zone]='2','12',a.[zone]), a.[Piece_Price], a.[Pound_Price], b.[Qual_piece_postage], IIF(isnull(TRAY.[DEntryCode]), Pallet.[DEntryCode], TRAY.[DEntryCode])"

                Using ratesLookupCommand As New OleDb.OleDbCommand(carrierRouteRatesLookupQuery, db.connection)
                    Using ratesLookReader As OleDb.OleDbDataReader = ratesLookupCommand.ExecuteReader
                        Dim actualPricePiece, pricePiece, actualPricePound, pricePound, SubTotal As Double
                        Dim noPieces As Integer
                        Dim zoneLookup, _
                            flatPriceCategory As String
                        While ratesLookReader.Read
                            zoneLookup = "12"

                            flatPriceCategory = FVS(ratesLookReader, "entryCode")
                            ' The entry code is turned into the price category used both for the
                            ' table lookup and for the report key.
                            flatPriceCategory = EntryCodeToLevel(flatPriceCategory)

                            pricePiece = GetBPMPiecePrice(bpmPostageTable, zoneLookup, flatPriceCategory, "CARRIER_ROUTE", soptions)
                            pricePound = GetBPMPoundPrice(bpmPostageTable, zoneLookup, flatPriceCategory, "CARRIER_ROUTE", soptions)

                            noPieces = FVI(ratesLookReader, "No_of_Pieces")
                            ' The pound weight is the rounded-up per-piece weight times the piece
                            ' count.
                            Dim poundWeight As Double = OunceToPound(ounceWeight, 6) * noPieces
                            actualPricePiece = FVD(ratesLookReader, "Piece_Rate")
                            actualPricePound = FVD(ratesLookReader, "Pound_Rate")

                            ' The piece charge and the pound charge are added before rounding to 4
                            ' decimals. For example, 100 pieces at 1.20 plus 150 pounds at 0.50
                            ' gives 120 + 75 = 195.
                            SubTotal = SciRound((pricePiece * noPieces) + (pricePound * poundWeight), 4)
                            carrierRouteFlatTotal += SubTotal

                            If SciRound(actualPricePiece, 3) <> SciRound(pricePiece, 3) Then
                                Throw New Exception(Le("BPM Flat Carrier Route Piece Price mismatch Expected: ") & pricePiece & Le(" actual: ") & actualPricePiece)
                            End If
                            ' The stored pound price is per piece, so it is compared with the
                            ' table pound price scaled by the piece weight in pounds. For example,
                            ' at 24 ounces the stored value must equal 1.5 times the table price
                            ' to 3 decimals.
                            If SciRound(actualPricePound, 3) <> SciRound(pricePound * (ounceWeight / 16), 3) Then
                                Throw New Exception(Le("BPM Flat Carrier Route Pound Price mismatch Expected: ") & pricePound * (ounceWeight / 16) & Le(" actual: ") & actualPricePound)
                            End If
                            'Insert into interim results table.
                            Dim NoCRDataf As String
                            ' Only the NONE and DNDC levels get a zone suffix. Because zoneLookup
                            ' is always "12" here, the key becomes, for example,
                            ' CARRIERROUTE_FLATS_DNDC_ZONE12. Other levels are keyed by level
                            ' alone.
                            If flatPriceCategory = "NONE" Or flatPriceCategory = "DNDC" Then
                                NoCRDataf = "CARRIERROUTE_FLATS_" & flatPriceCategory & "_ZONE" & If(zoneLookup = "12", "12", Left(zoneLookup, 1))
                            Else
                                NoCRDataf = "CARRIERROUTE_FLATS_" & flatPriceCategory
                            End If
                            report.InsertValue(db, NoCRDataf & "_PIECE_RATE", DecToSql(pricePiece), False)
                            report.InsertValue(db, NoCRDataf & "_NO_OF_PIECES", DecToSql(noPieces), True)
                            ' The piece and pound subtotals are rounded separately here. Their sum
                            ' can therefore differ in the last place from _TOTAL, which was
                            ' rounded once.
                            report.InsertValue(db, NoCRDataf & "_PIECES_SUBTOTAL", DecToSql(SciRound(pricePiece * noPieces, 4)), True)
                            report.InsertValue(db, NoCRDataf & "_POUND_PRICE", DecToSql(pricePound), False)
                            report.InsertValue(db, NoCRDataf & "_POUNDS", DecToSql(poundWeight), True)
                            report.InsertValue(db, NoCRDataf & "_POUNDS_SUBTOTAL", DecToSql(SciRound(pricePound * poundWeight, 4)), True)
                            report.InsertValue(db, NoCRDataf & "_TOTAL", DecToSql(SubTotal), True)
                        End While
                    End Using
                End Using

                ' This query has the same shape as the carrier-route query but keeps every bundle
                ' type except 'CRD'. Its joins are ordered differently, but the rows selected
                ' follow the same entry-code rule.
                Const presortedFlatsRatesLookupQuery As String = "SELECT IIF(a.[Zone]='1' Or a.[zone]='2','12',a.[zone]) AS zonec, Count(*) AS No_of_Pieces, a.[Piece_Price] AS Piece_Rate, a.[Pound_Price] AS pound_rate, IIF(IsNull([TRAY].[DEntryCode]), [Pallet].[DEntryCode],[TRAY].[DEntryCode]) AS entryCode FROM (([addlist] AS a LEFT JOIN [Pallet] ON a.[PALLET] = [Pallet].[Pallet_ID]) LEFT JOIN [TRAY] ON (a.[PALLET] = TRAY.[Pallet_ID]) And (a.[TRAY_NUM] = [TRAY].[TRAY_NUM])) INNER JOIN [bundle] AS b ON (a.[PALLET] = b.[Pallet_ID]) And (a.[TRAY_NUM] = b.[TRAY_NUM]) And (a.[BundleNum] = b.[BundleNum]) WHERE b.[BunType]<>'CRD' and not [listOrder] is null GROUP BY IIF(a.[Zone]='1' Or a.[zone]='2','12',a.[zone]), a.[Piece_Price], a.[Pound_Price], IIF(IsNull([TRAY].[DEntryCode]),[Pallet].[DEntryCode],[TRAY].[DEntryCode]), b.[Qual_piece_postage]"
                Using ratesLookupCommand As New OleDb.OleDbCommand(presortedFlatsRatesLookupQuery, db.connection)
                    Using ratesLookReader As OleDb.OleDbDataReader = ratesLookupCommand.ExecuteReader
                        Dim actualPricePiece, pricePiece, actualPricePound, pricePound, SubTotal As Double
                        Dim noPieces As Integer
                        Dim zoneLookup, _
                            flatPriceCategory As String
                        While ratesLookReader.Read
                            zoneLookup = "12"

                            flatPriceCategory = FVS(ratesLookReader, "entryCode")
                            flatPriceCategory = EntryCodeToLevel(flatPriceCategory)

                            ' The lookup is the same as for carrier route, but under the "PRESORT"
                            ' group, so the same level can carry a different price.
                            pricePiece = GetBPMPiecePrice(bpmPostageTable, zoneLookup, flatPriceCategory, "PRESORT", soptions)
                            pricePound = GetBPMPoundPrice(bpmPostageTable, zoneLookup, flatPriceCategory, "PRESORT", soptions)

                            noPieces = FVI(ratesLookReader, "No_of_Pieces")
                            Dim poundWeight As Double = OunceToPound(ounceWeight, 6) * noPieces
                            actualPricePiece = FVD(ratesLookReader, "Piece_Rate")
                            actualPricePound = FVD(ratesLookReader, "Pound_Rate")

                            SubTotal = SciRound((pricePiece * noPieces) + (pricePound * poundWeight), 4)
                            presortedFlatTotal += SubTotal

                            If SciRound(actualPricePiece, 3) <> SciRound(pricePiece, 3) Then
                                Throw New Exception(Le("BPM Flat presorted Piece Price mismatch Expected: ") & pricePiece & Le(" actual: ") & actualPricePiece)
                            End If
                            ' The stored pound price is checked with the same per-piece scaling as
                            ' for carrier route. A mismatch ends the whole part.
                            If SciRound(actualPricePound, 3) <> SciRound(pricePound * (ounceWeight / 16), 3) Then
                                Throw New Exception(Le("BPM Flat presorted Pound Price mismatch Expected: ") & pricePound * (ounceWeight / 16) & Le(" actual: ") & actualPricePound)
                            End If
                            'Insert into interim results table.
                            Dim presortedFlatPrefix As String
                            If flatPriceCategory = "NONE" Or flatPriceCategory = "DNDC" Then
                                ' The zone is appended as is, giving keys such as
                                ' PRESORTED_FLATS_NONE_ZONE12.
                                presortedFlatPrefix = "PRESORTED_FLATS_" & flatPriceCategory & "_ZONE" & zoneLookup
                            Else
                                presortedFlatPrefix = "PRESORTED_FLATS_" & flatPriceCategory
                            End If
                            report.InsertValue(db, presortedFlatPrefix & "_PIECE_RATE", DecToSql(pricePiece), False)
                            report.InsertValue(db, presortedFlatPrefix & "_NO_OF_PIECES", DecToSql(noPieces), True)
                            report.InsertValue(db, presortedFlatPrefix & "_PIECES_SUBTOTAL", DecToSql(SciRound(noPieces * pricePiece, 4)), True)
                            report.InsertValue(db, presortedFlatPrefix & "_POUND_PRICE", DecToSql(pricePound), False)
                            report.InsertValue(db, presortedFlatPrefix & "_POUNDS", DecToSql(poundWeight), True)
                            report.InsertValue(db, presortedFlatPrefix & "_POUNDS_SUBTOTAL", DecToSql(SciRound(poundWeight * pricePound, 4)), True)
                            report.InsertValue(db, presortedFlatPrefix & "_TOTAL", DecToSql(SubTotal), True)
                        End While
                    End Using
                End Using
            End If
            ' The part A mark and the second product line are written only when non-presorted or
            ' carrier-route flats produced postage. Presorted flats alone do not set them.
            If totalFlats + carrierRouteFlatTotal > 0 Then
                report.InsertValue(db, "PART_A_X", "X", False)
                report.InsertValue(db, "PRODUCT_AND_VERSION_2", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber = "", "", " CR# " & soptions.CustomerReferenceNumber), False)
            End If
            ' The continuation mark, the flats total and the third product line are written
            ' whenever any of the three groups produced postage. Nothing is written when every
            ' query returned no rows.
            If totalFlats + carrierRouteFlatTotal + presortedFlatTotal > 0 Then
                ' The grand total is rounded to 4 decimals after summing subtotals that were each
                ' rounded already.
                report.InsertValue(db, "PART_A_BPM_FLATS_TOTAL", DecToSql(SciRound(totalFlats + carrierRouteFlatTotal + presortedFlatTotal, 4)), True)
                report.InsertValue(db, "PART_A_CONT", "X", False)
                report.InsertValue(db, "PRODUCT_AND_VERSION_3", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber = "", "", " CR# " & soptions.CustomerReferenceNumber), False)
            End If
            ' The same rounded sum is returned, or 0 when no rows matched. The caller can add it
            ' to the other parts.
            returnVal = SciRound(totalFlats + carrierRouteFlatTotal + presortedFlatTotal, 4)
        Catch ex As Exception
            ' The original error, including any price mismatch, is kept as the inner exception.
            ' Because the exception is rethrown, Return is never reached on failure.
            Throw New Exception(Le("An error occurred while generating part A of the Bound Printed Matter postage statement."), ex)
        End Try
        Return returnVal
    End Function


End Module
