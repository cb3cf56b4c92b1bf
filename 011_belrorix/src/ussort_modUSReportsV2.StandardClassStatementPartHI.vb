Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2

    Public Function StandardClassPostageStatementTablePartHI(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef partHItotal As Double) As String
        Try

            ' Groups pieces by rate code, stored piece and pound price, and entry code. The entry
            ' code is the tray's DEntryCode, or the pallet's when the tray has none. Only records
            ' with a non-empty rate code, a listOrder and a matching SubSortDetails row are
            ' counted.
            Using entryKindCMD As OleDbCommand = New OleDbCommand("SELECT Count(*) AS pieceCount, a.RATE_CODE AS sLevel, a.Piece_Price, a.Pound_Price, IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) as entryCode FROM ((addlist AS a INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber) LEFT JOIN Pallet ON a.PALLET = Pallet.Pallet_ID) LEFT JOIN TRAY ON (a.TRAY_NUM = TRAY.TRAY_NUM) AND (a.PALLET = TRAY.Pallet_ID) WHERE ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null) AND not listOrder is null GROUP BY a.RATE_CODE, a.Piece_Price, a.Pound_Price, IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) ORDER BY a.RATE_CODE", db.connection)
                Dim piecesPerTray As Integer
                Dim sLevel As String
                Dim totalPieces As Double
                Dim rsSTandard As Double
                Dim rsNSA As Double
                Dim partHTotal As Double
                Dim partITotal As Double
                Dim LocationProfitBasic As Double
                Dim costPerPound As Double
                'Minimum weight of piece for standard and NSA
                Const m_minimum_weights_per_piece = 3.3
                ' Weight of one piece in pounds, shared by every group because all pieces use
                ' soptions.PieceWeight.
                Dim Lbs As Double = 0
                Dim totalstandard As Double = 0
                Dim AllTemp As Double
                Dim NDCTemp As Double
                Dim sPricingParam As String
                Dim sEntryCode As String
                Dim sCategory As String
                Using entryKindRS As OleDbDataReader = entryKindCMD.ExecuteReader()
                    ' With no rows nothing is written, partHItotal is left untouched and the
                    ' function still returns "".
                    If entryKindRS.HasRows Then
                        Lbs = OunceToPound(soptions.PieceWeight, 6)
                        While entryKindRS.Read()  'Gets all of the STANDARD postage
                            piecesPerTray = FVI(entryKindRS, "pieceCount")
                            ' Stored piece price plus stored pound price, multiplied by the count
                            ' below. This gives the expected total that the recomputed figure must
                            ' match.
                            LocationProfitBasic = FVD(entryKindRS, "piece_price") + FVD(entryKindRS, "pound_price")
                            totalPieces = LocationProfitBasic * piecesPerTray
                            sEntryCode = FVS(entryKindRS, "EntryCode")
                            ' The entry level picks both the report field prefix and the level
                            ' used for the pound-price lookup.
                            sLevel = EntryCodeToLevel(sEntryCode)
                            partITotal = 0

                            ' Compared in the same units that OunceToPound receives. Pieces at or
                            ' under 3.3 skip pricing, so partITotal stays 0.
                            If soptions.PieceWeight > m_minimum_weights_per_piece Then
                                sPricingParam = "MACH_PARCEL_OVER_" & sLevel & "_"
                                ' Uppercased so the rate code matches the Case labels regardless
                                ' of its stored case. A code outside these labels leaves
                                ' partITotal at 0.
                                sCategory = FVS(entryKindRS, "slevel").ToUpper
                                Select Case sCategory
                                    Case "5D", "5B"
                                        ' The piece price is looked up at level "ALL", while the
                                        ' pound price uses the entry level. The same pattern
                                        ' repeats for NDC and MNDC with only the sort code
                                        ' changed.
                                        AllTemp = GetStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "MACH", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        NDCTemp = GetStandardPoundPriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "MACH", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                        'Pieces
                                        rsSTandard = AllTemp * piecesPerTray
                                        ' Worked example: 100 pieces, piece price 0.20, Lbs 0.25
                                        ' and pound price 0.60 give 20 for pieces and 25 lbs. That
                                        ' is 25 × 0.60 = 15 for pounds, so the group total is 35.
                                        rsNSA = Lbs * piecesPerTray
                                        costPerPound = rsNSA * NDCTemp
                                        partITotal = rsSTandard + costPerPound
                                        ' Field names take the form
                                        ' MACH_PARCEL_OVER_<level>_5DG_<item>, and SUB_TOTAL and
                                        ' TOTAL receive the same value. A later group with the
                                        ' same level and category writes to the same field names.
                                        report.InsertValue(db, sPricingParam & "5DG_NO_PIECES", Str(piecesPerTray))
                                        report.InsertValue(db, sPricingParam & "5DG_PIECES_SUB_TOTAL", Str(rsSTandard))
                                        report.InsertValue(db, sPricingParam & "5DG_POUNDS", Str(rsNSA))
                                        report.InsertValue(db, sPricingParam & "5DG_POUNDS_SUB_TOTAL", Str(costPerPound))
                                        report.InsertValue(db, sPricingParam & "5DG_SUB_TOTAL", Str(partITotal))
                                        report.InsertValue(db, sPricingParam & "5DG_TOTAL", Str(partITotal))
                                        totalstandard = totalstandard + partITotal

                                    Case "NDC"
                                        AllTemp = GetStandardPiecePriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "MACH", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        NDCTemp = GetStandardPoundPriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "MACH", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                        'Pieces
                                        rsSTandard = AllTemp * piecesPerTray
                                        rsNSA = Lbs * piecesPerTray
                                        costPerPound = rsNSA * NDCTemp
                                        partITotal = rsSTandard + costPerPound
                                        report.InsertValue(db, sPricingParam & "NDC_NO_PIECES", Str(piecesPerTray))
                                        report.InsertValue(db, sPricingParam & "NDC_PIECES_SUB_TOTAL", Str(rsSTandard))
                                        report.InsertValue(db, sPricingParam & "NDC_POUNDS", Str(rsNSA))
                                        report.InsertValue(db, sPricingParam & "NDC_POUNDS_SUB_TOTAL", Str(costPerPound))
                                        report.InsertValue(db, sPricingParam & "NDC_SUB_TOTAL", Str(partITotal))
                                        report.InsertValue(db, sPricingParam & "NDC_TOTAL", Str(partITotal))
                                        totalstandard = totalstandard + partITotal
                                    Case "MNDC"
                                        AllTemp = GetStandardPiecePriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "MACH", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        NDCTemp = GetStandardPoundPriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "MACH", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                        'Pieces
                                        rsSTandard = AllTemp * piecesPerTray
                                        rsNSA = Lbs * piecesPerTray
                                        costPerPound = rsNSA * NDCTemp
                                        partITotal = rsSTandard + costPerPound
                                        report.InsertValue(db, sPricingParam & "MNDC_NO_PIECES", Str(piecesPerTray))
                                        report.InsertValue(db, sPricingParam & "MNDC_PIECES_SUB_TOTAL", Str(rsSTandard))
                                        report.InsertValue(db, sPricingParam & "MNDC_POUNDS", Str(rsNSA))
                                        report.InsertValue(db, sPricingParam & "MNDC_POUNDS_SUB_TOTAL", Str(costPerPound))
                                        report.InsertValue(db, sPricingParam & "MNDC_SUB_TOTAL", Str(partITotal))
                                        report.InsertValue(db, sPricingParam & "MNDC_TOTAL", Str(partITotal))
                                        totalstandard = totalstandard + partITotal

                                End Select
                            End If

                            ' Both sides are rounded to two places and compared as strings. Any
                            ' mismatch ends the whole statement with this message, and no part
                            ' totals are written. A group that was not priced passes only when its
                            ' stored total also rounds to 0.
                            If CStr(SciRound(partITotal, 2)) <> CStr(SciRound(totalPieces, 2)) Then
                                Return ("Postage Statement part H Or I does Not match data!" + Environment.NewLine)
                            End If
                            partITotal = 0
                        End While
                        If partHTotal > 0 Then
                            Call report.InsertValue(db, "PART_H", "X")
                            Call report.InsertValue(db, "PAGE_PART_H", "X")
                            Call report.InsertValue(db, "PART_H_TOTAL", Str(SciRound(partHTotal, 3)), True)
                        End If
                        If totalstandard > 0 Then
                            Call report.InsertValue(db, "PART_I", "X")
                            Call report.InsertValue(db, "PAGE_PART_I", "X")
                            Call report.InsertValue(db, "PART_I_TOTAL", Str(SciRound((totalstandard), 3)), True)
                        End If
                        ' Returned to the caller by reference, so it is set only when the query
                        ' returned rows.
                        partHItotal = totalstandard + partHTotal
                        ' The facsimile line appends " CR# " and the reference number only when a
                        ' customer reference number is given.
                        Call report.InsertValue(db, "PRODUCT_AND_VERSION_11", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""))
                    End If
                End Using
            End Using

            ' An empty string tells the caller the statement was filled without error.
            Return ""

        Catch e As Exception
            ' Any failure in the query or the report writes returns this message from Le instead
            ' of throwing.
            Return Le("standardClassPostageStatementTablePartHI Failed")
        End Try

    End Function
End Module
