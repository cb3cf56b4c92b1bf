' Builds Part C of a periodical postage statement by counting address and firm bundle records,
' pricing each rate category, and writing counts and postage into a background report. One
' function runs three database reads in order: per-rate-code counts from addlist, a narrower count
' of the carrier-route codes CR, HD and WS, and grouped firm bundle totals from BUNDLE. Each
' priced row adds to a running postage total and to volume, piece and bundle counters that are
' local to the call. These counters then drive the full-service discount, the nonadvertising
' discount and the subtotal and total fields. The final total goes back through a ByRef argument,
' and the copy volume is stored in the module-level periodicalPieceCount.
Partial Module ussort_modUSReportsV2
    ''' <summary>
    ''' Returns String.Empty when the statement is written, and the Le message when a retired
    ''' category is met or any exception is thrown. PartCTotal is assigned only on the success path,
    ''' so after either failure it keeps whatever the caller passed in. Report values inserted
    ''' before a failure stay in the report. Every command runs on db.connection, so that connection
    ''' has to be open before the call.
    ''' </summary>
    Private Function PeriodicalClassPostageStatementTablePartC(ByRef PartCTotal As Double, ByRef postageTables As PerPostageTables, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport, ByVal isFullService As Boolean) As String

        ' One handler covers all three queries, the rate lookups and the summary writes, so a
        ' failure at any step ends the whole part with one generic message.
        Try

            ' Holds the sum of unrounded count-times-rate products and is rounded only when
            ' written. Each POSTAGE field is rounded to four places on its own, so the displayed
            ' lines can differ from PART_C_SUBTOTAL_POSTAGE in the last digit.
            Dim total As Double
            ' Written as PART_C_SUBTOTAL_PIECES and multiplied into the nonadvertising discount.
            ' In the firm bundle loop it grows by the grouped record count, not by the summed
            ' presort pieces.
            Dim processingPieces As Integer
            ' Grows only in the B branches and in the CR, HD and WS cases, never in D branches or
            ' the firm loop. It is the count the full-service discount is charged on.
            Dim processingBundles As Integer
            ' Written as PART_C_SUBTOTAL_COPIES and copied into periodicalPieceCount. In the firm
            ' loop it takes the summed presort pieces rather than the record count.
            Dim processingVolume As Integer

            ' Rows with zone IC or ICD, or with a null listOrder, are left out, and grouping by
            ' Rate_Code gives one row per code with cnt as its record count. This query has no
            ' rate filter, so CR, HD and WS rows come back here too. Their first letters C, H and
            ' W match no case in any block below, so they are priced only by the second query and
            ' never counted twice.
            Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cnt, [Rate_CODE] FROM [addlist] WHERE [zone] <> 'IC' and [zone] <> 'ICD' and not [listOrder] is null group by [Rate_Code]", db.connection)
                ' The reader is forward-only and is shared by the three piece-type blocks below.
                ' For a single PieceType value their conditions are mutually exclusive, so only
                ' one While loop ever consumes it. A PieceType outside FLAT, PARCEL and LETTER
                ' reads no rows here, and Part C then holds only the carrier-route and firm lines.
                Using rd As OleDb.OleDbDataReader = cmd.ExecuteReader()

                    ' Marks Part C as present before any row is read, so the mark is set even when
                    ' no rows match.
                    report.InsertValue(db, "SECTION_PART_C", "X", False)

                    ' 4/6/2014 Added check for the Qual box being unchecked when choosing Machinable Flats.
                    If soptions.FlatDoesntQualifyMachinable = False And soptions.PieceType = "FLAT" Then

                        ' Machinable flat path. The first letter of each rate code picks the level
                        ' passed to the postage lookup (5DG, 3DG, ADC or MADC). The last letter
                        ' picks the rate type: B prices as AUTOMATION and D as NONAUTOMATION. A
                        ' code ending in any other letter, or starting with an unlisted letter,
                        ' passes through without being counted or priced.
                        While rd.Read()
                            ' Blank rate codes are skipped before Left and Right are applied, and
                            ' they add nothing to any counter.
                            If String.IsNullOrWhiteSpace(FVS(rd, "Rate_Code")) Then Continue While

                            ' start this destination
                            ' 8-26-2014 Removed the S ECR functionality at all
                            Select Case Left(FVS(rd, "Rate_Code"), 1)
                                ' On this path a code starting with S ends the whole function at
                                ' once. The Using blocks dispose the reader and command, the later
                                ' queries and totals never run, and PartCTotal is left unassigned.
                                Case "S" ' SCF
                                    Return Le("Postage Part C - FSS Category no longer exists.")

                                ' Example: a code starting with 5 and ending with B, with cnt 40,
                                ' takes this case and writes 40 copies, 40 pieces and 40 times the
                                ' 5DG automation rate. It also adds 40 to volume, pieces and
                                ' bundles.
                                Case "5" '5 Digit
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "5DG", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        ' COPIES and PIECES both receive the group's record count.
                                        ' The POSTAGE field gets that count times the per-piece
                                        ' rate, rounded to four places.
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_5D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_5D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_5D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        ' The running total takes the unrounded product, not the
                                        ' rounded value just written.
                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        ' On this path only automation (B) rows add to
                                        ' processingBundles, which later sets the base for the
                                        ' full-service discount.
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "5DG", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        ' Nonautomation rows count toward volume and pieces but
                                        ' leave processingBundles unchanged, so they add nothing
                                        ' to the full-service discount amount.
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_5D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_5D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_5D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        ' The total and counters move by the same cnt as in the B
                                        ' branch; only processingBundles is left out.
                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                Case "3" '3 Digit
                                    ' The B test reads only the last character, so any code
                                    ' starting with 3 and ending in B lands here, whatever its
                                    ' middle characters are.
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "3DG", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_3D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_3D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_3D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "3DG", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_3D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_3D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_3D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                ' ADC rows follow the same pattern at the ADC rate level, and the
                                ' report field names carry ADC where the cases above carry 5D or
                                ' 3D.
                                Case "A" 'ADC
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "ADC", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_ADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_ADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_ADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "ADC", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_ADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_ADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_ADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVI(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                ' M is the last first-letter case on this path; any other letter
                                ' falls through the Select without effect.
                                Case "M" 'MADC
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "MADC", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_MADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_MADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_AUTO_MADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "MADC", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_MADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_MADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "MACHINEABLE_FLATS_NONAUTO_MADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                            End Select

                        End While
                    End If

                    ' 2/21/2014 Copy & Paste of the Flat Section, with changes for PARCELS
                    If soptions.FlatDoesntQualifyMachinable = True And soptions.PieceType = "FLAT" Or soptions.PieceType = "PARCEL" Then

                        ' This loop serves two cases because VB's And binds tighter than Or: FLAT
                        ' with FlatDoesntQualifyMachinable set, and PARCEL whatever that flag
                        ' holds. It mirrors the first loop but writes NON_MACHINEABLE_FLATS
                        ' fields. It still asks the postage lookup for the FLAT shape with
                        ' soptions.Machinable. It has no S case, so codes starting with S are
                        ' skipped here instead of ending the function.
                        While rd.Read()
                            If String.IsNullOrWhiteSpace(FVS(rd, "Rate_Code")) Then Continue While

                            ' start this destination
                            ' 8-26-2014 Removed the S ECR functionality at all
                            Select Case Left(FVS(rd, "Rate_Code"), 1)

                                ' The case letters and the rate levels they choose match the first
                                ' loop exactly; only the report field names differ, so both paths
                                ' price the same codes at the same rates.
                                Case "5" '5 Digit
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "5DG", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        ' BARCODED fields go with the B suffix and the AUTOMATION
                                        ' rate, and their counts also go into processingBundles.
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_5D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_5D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_5D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "5DG", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        ' NONBARCODED fields go with the D suffix and the
                                        ' NONAUTOMATION rate, and they leave processingBundles
                                        ' unchanged.
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_5D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_5D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_5D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                Case "3" '3 Digit
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "3DG", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_3D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_3D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_3D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "3DG", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_3D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_3D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_3D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                Case "A" 'ADC
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "ADC", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_ADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_ADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_ADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "ADC", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_ADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_ADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_ADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                Case "M" 'MADC
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "MADC", soptions.Machinable, "AUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_MADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_MADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_BARCODED_MADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "MADC", soptions.Machinable, "NONAUTOMATION", "FLAT", soptions)

                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_MADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_MADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "NON_MACHINEABLE_FLATS_NONBARCODED_MADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                            End Select

                        End While
                    End If

                    ' 2/21/2014 End of new code for parcels.

                    If soptions.PieceType = "LETTER" Then

                        ' Letter path. It uses the same first-letter and last-letter decoding, but
                        ' passes False for the machinable argument and asks for the LETTER shape,
                        ' so soptions.Machinable has no effect on letter rates. There is no S
                        ' case, so such codes are skipped.
                        While rd.Read()
                            If String.IsNullOrWhiteSpace(FVS(rd, "Rate_Code")) Then Continue While

                            ' start this destination
                            Select Case Left(FVS(rd, "Rate_Code"), 1)

                                ' Letter codes use the same first-character cases as the flat
                                ' paths; the report fields are LETTERS_AUTO for B and
                                ' LETTERS_NONAUTO for D.
                                Case "5" '5 Digit
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "5DG", False, "AUTOMATION", "LETTER", soptions)

                                        ' Example: cnt 250 on a code starting with 5 and ending
                                        ' with B writes 250 to LETTERS_AUTO_5D_COPIES and
                                        ' LETTERS_AUTO_5D_PIECES, and 250 times the rate to
                                        ' LETTERS_AUTO_5D_POSTAGE.
                                        report.InsertValue(db, "LETTERS_AUTO_5D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_5D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_5D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "5DG", False, "NONAUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_NONAUTO_5D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_5D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_5D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                Case "3" '3 Digit
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "3DG", False, "AUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_AUTO_3D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_3D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_3D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "3DG", False, "NONAUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_NONAUTO_3D_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_3D_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_3D_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                Case "A" 'ADC
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "ADC", False, "AUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_AUTO_ADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_ADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_ADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then

                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "ADC", False, "NONAUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_NONAUTO_ADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_ADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_ADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                                ' As on the other paths, MADC rows ending in D leave
                                ' processingBundles untouched.
                                Case "M" 'MADC
                                    If Right(FVS(rd, "Rate_Code"), 1) = "B" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "MADC", False, "AUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_AUTO_MADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_MADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_AUTO_MADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")
                                        processingBundles += FVI(rd, "cnt")

                                    ElseIf Right(FVS(rd, "Rate_Code"), 1) = "D" Then


                                        ' get the order and meta data
                                        Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "MADC", False, "NONAUTOMATION", "LETTER", soptions)

                                        report.InsertValue(db, "LETTERS_NONAUTO_MADC_COPIES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_MADC_PIECES", FVS(rd, "cnt"), True)
                                        report.InsertValue(db, "LETTERS_NONAUTO_MADC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                        total += FVD(rd, "cnt") * _postage
                                        processingVolume += FVI(rd, "cnt")
                                        processingPieces += FVI(rd, "cnt")

                                    End If

                            End Select

                        End While
                    End If

                End Using
            End Using

            ' Prices carrier-route codes by exact match, not by first and last letter. The same
            ' zone and listOrder filters apply, so these counts cover the same address set as the
            ' first query.
            Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cnt, [Rate_CODE] FROM [addlist] WHERE [zone] <> 'IC' and [zone] <> 'ICD' and ([Rate_Code] = 'CR' or [Rate_Code] = 'HD' or [Rate_Code] = 'WS') and not [listOrder] is null GROUP BY [Rate_Code]", db.connection)

                Using rd As OleDb.OleDbDataReader = cmd.ExecuteReader()

                    ' Because of the GROUP BY, each of the three codes yields at most one row.
                    While rd.Read()
                        If String.IsNullOrWhiteSpace(FVS(rd, "Rate_Code")) Then Continue While


                        ' start this destination
                        Select Case FVS(rd, "Rate_Code")
                            ' All three carrier-route levels use the NONAUTOMATION FLAT rate with
                            ' False for machinable. All of them add to processingBundles, so they
                            ' count toward the full-service discount even though they are priced
                            ' as nonautomation.
                            Case "CR" 'Basic CR 
                                ' get the order and meta data
                                Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "BASICCR", False, "NONAUTOMATION", "FLAT", soptions)

                                ' Copies, pieces and postage for each carrier-route code come from
                                ' the single grouped row for that code.
                                report.InsertValue(db, "CARRIER_ROUTE_BASIC_COPIES", FVS(rd, "cnt"), True)
                                report.InsertValue(db, "CARRIER_ROUTE_BASIC_PIECES", FVS(rd, "cnt"), True)
                                report.InsertValue(db, "CARRIER_ROUTE_BASIC_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                total += FVD(rd, "cnt") * _postage
                                processingVolume += FVI(rd, "cnt")
                                processingPieces += FVI(rd, "cnt")
                                processingBundles += FVI(rd, "cnt")

                            Case "HD" 'High Density
                                ' get the order and meta data
                                Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "HIGH_DENSITY", False, "NONAUTOMATION", "FLAT", soptions)

                                report.InsertValue(db, "CARRIER_ROUTE_HIGH_DENSITY_COPIES", FVS(rd, "cnt"), True)
                                report.InsertValue(db, "CARRIER_ROUTE_HIGH_DENSITY_PIECES", FVS(rd, "cnt"), True)
                                report.InsertValue(db, "CARRIER_ROUTE_HIGH_DENSITY_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                total += FVD(rd, "cnt") * _postage
                                processingVolume += FVI(rd, "cnt")
                                processingPieces += FVI(rd, "cnt")
                                processingBundles += FVI(rd, "cnt")

                            ' Example: 120 WS records give 120 saturation copies, 120 pieces, and
                            ' 120 times the SATURATION rate.
                            Case "WS" ' Saturation
                                ' get the order and meta data
                                Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "SATURATION", False, "NONAUTOMATION", "FLAT", soptions)

                                report.InsertValue(db, "CARRIER_ROUTE_SATURATION_COPIES", FVS(rd, "cnt"), True)
                                report.InsertValue(db, "CARRIER_ROUTE_SATURATION_PIECES", FVS(rd, "cnt"), True)
                                report.InsertValue(db, "CARRIER_ROUTE_SATURATION_POSTAGE", SciRound(FVD(rd, "cnt") * _postage, 4), True)

                                total += FVD(rd, "cnt") * _postage
                                processingVolume += FVI(rd, "cnt")
                                processingPieces += FVI(rd, "cnt")
                                processingBundles += FVI(rd, "cnt")

                        End Select

                    End While

                End Using

            End Using


            ' Groups FIRM = 'FB' bundle records by pallet, tray and bundle number. In each group,
            ' cnt is the summed PRESORT_PIECES and bundles is the number of records. No zone or
            ' listOrder filter applies here.
            Using cmd1 As New OleDb.OleDbCommand("SELECT [Pallet_ID], [TRAY_NUM], [BundleNum], sum([PRESORT_PIECES]) as cnt, count(*) as [bundles] FROM [BUNDLE] where [FIRM] = 'FB' group by [Pallet_ID], [TRAY_NUM], [BundleNum]", db.connection)
                Using rd As OleDb.OleDbDataReader = cmd1.ExecuteReader()

                    ' The firm rate does not depend on the row, so it is looked up once before the
                    ' loop.
                    Dim _postage As Double = GetPeriodicalPiecePostage(postageTables, "FIRM", False, "NONAUTOMATION", "FLAT", soptions)

                    While rd.Read()
                        ' Each group writes its own set of values: copies come from the summed
                        ' presort pieces, while pieces and postage come from the record count.
                        ' Example: a group of 3 records with presort pieces 4, 5 and 3 gives 12
                        ' copies, 3 pieces and 3 times the FIRM rate.
                        report.InsertValue(db, "CARRIER_ROUTE_FIRM_BUNDLE_COPIES", FVS(rd, "cnt"), True)
                        report.InsertValue(db, "CARRIER_ROUTE_FIRM_BUNDLE_PIECES", FVS(rd, "bundles"), True)
                        report.InsertValue(db, "CARRIER_ROUTE_FIRM_BUNDLE_POSTAGE", SciRound(FVD(rd, "bundles") * _postage, 4), True)
                        ' Firm postage is charged per record in the group, not per presort piece,
                        ' and these rows leave processingBundles unchanged.
                        total += FVD(rd, "bundles") * _postage
                        processingVolume += FVI(rd, "cnt")
                        processingPieces += FVI(rd, "bundles")
                    End While

                End Using
            End Using

            ' Stays 0 when isFullService is False, so the later subtraction from total then
            ' changes nothing.
            Dim amount As Double
            If (isFullService) Then
                ' Example: 1,000 counted pieces in processingBundles with a discount of 0.001 give
                ' an amount of 1.0.
                Dim _discount As Double = GetPeriodicalDiscount(postageTables, "IMBDISCOUNT", soptions)

                amount = SciRound(processingBundles * _discount, 4)

                ' The outside-intelligent fields are written only for a nonzero amount, so a
                ' full-service run with nothing in processingBundles leaves them unwritten.
                If Not amount = 0.0 Then
                    report.InsertValue(db, "OUTSIDE_INTELLEGENT_PIECES", CStr(processingBundles), False)
                    report.InsertValue(db, "OUTSIDE_INTELLEGENT_TOTAL", CStr(amount), False)
                End If

            End If

            ' Stores the copy volume in a module-level field. It is set only when this function
            ' gets this far, not on the S early return or on an exception.
            periodicalPieceCount = processingVolume


            ' The subtotals are written before any discount is taken, so they show gross postage.
            report.InsertValue(db, "PART_C_SUBTOTAL_COPIES", CStr(processingVolume), True)
            report.InsertValue(db, "PART_C_SUBTOTAL_PIECES", CStr(processingPieces), True)
            report.InsertValue(db, "PART_C_SUBTOTAL_POSTAGE", CStr(SciRound(total, 4)), True)

            ' Written in whole percentage points; for example, 30 percent advertising gives 70.
            report.InsertValue(db, "NONADV_PERCENT", CStr(100.0# - soptions.PercentAdvertising), False)

            ' Multiplies in the nonadvertising share as whole points, not as a fraction, so
            ' GetNonAddDiscount's value is applied per percentage point per piece. Example: 30
            ' percent advertising, 2,000 pieces and rate r give 70 times 2,000 times r, rounded to
            ' four places.
            Dim nonadvDiscount As Double = SciRound((100.0# - soptions.PercentAdvertising) * processingPieces * GetNonAddDiscount(postageTables, soptions), 4)

            report.InsertValue(db, "NONADV_PERCENT_TOTAL", CStr(nonadvDiscount), True)

            ' The nonadvertising discount is taken and rounded first, which gives the outside
            ' total; the full-service amount comes off afterwards.
            total = SciRound(total - nonadvDiscount, 4)

            report.InsertValue(db, "PART_C_TOTAL_OUTSIDE", CStr(SciRound(total, 4)), True)

            ' amount is already rounded to four places and is 0 when isFullService is False.
            total -= amount

            ' Example: a subtotal of 500.0, a nonadvertising discount of 1.4 and a full-service
            ' amount of 1.0 give 498.6 as the outside total and 497.6 here.
            report.InsertValue(db, "PART_C_TOTAL", CStr(SciRound(total, 4)), True)

            ' Software Reports
            report.InsertValue(db, "PRODUCT_AND_VERSION_4", CStr(soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, "")), False)

            ' The caller receives the total after the last subtraction without a final rounding,
            ' while the report shows it rounded to four places.
            PartCTotal = total
            ' Success returns String.Empty; both failure paths return the Le message instead.
            Return String.Empty

        Catch ex As Exception
            ' Any exception from the queries, rate lookups or report writes lands here. The
            ' exception detail is dropped and only the fixed message goes back.
            Return Le("failed in periodical part c")
        End Try

    End Function

End Module
