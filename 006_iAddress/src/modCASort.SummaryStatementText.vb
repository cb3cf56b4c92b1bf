' Builds the plain-text Statement of Mailing for a sort run, returns it as one string, and passes
' the computed grand total back through the ByRef totalCost argument. The import file's ADO link
' is closed first and reopened in the Finally block according to what CloseADO returned.
' Per-rate-code piece and restructure sums are read from the work database's BUNDLE table, and
' then the run is priced against the price database. Variable-thickness runs are priced per
' service entry, with that summary text built before the header. Fixed runs print the header first
' and then a pricing block chosen by mail type code, and a shared closing notice and optional left
' margin finish the text. Option Compare Text makes string comparisons here, such as the rate-code
' Select Case and the monotainer/pallet test, ignore case.
Option Compare Text

Partial Module modCASort


    ''' <summary>
    ''' The result is the finished statement text. totalCost is overwritten by whichever pricing
    ''' block runs, phantom pieces included when they apply. When the mail type code reaches Case
    ''' Else, the caller's totalCost value is returned unchanged.
    ''' </summary>
    Private Function DoCASummaryStatementText(ByRef totalCost As Decimal) As String
        ' Piece totals per BUNDLE rate code: this one sums code L, EconomyKgAlphaCnt sums code R
        ' and EconomyKgKatCnt sums code N. The mail type 2 block multiplies them by the LOC, REG
        ' and NAT prices in that order.
        Dim RestrictedKgKatCnt As Long
        Dim EconomyKgAlphaCnt As Long
        Dim EconomyKgKatCnt As Long
        ' Extra pieces billed to lift the sorted count up to the minimum volume per deposit; it
        ' stays zero unless phantom mail is enabled.
        Dim PhantomCnt As Long
        ' Accumulated in grams in both branches and divided by 1000 only once, after the branch,
        ' so the per-piece average printed in the variable branch is still in grams.
        Dim totalWeightKG As Double
        ' The Boolean returned by CloseADO decides whether the Finally block calls OpenADO again,
        ' so that step runs even when building the text throws.
        Dim alreadyOpen As Boolean = ImpFile.CloseADO

        Dim restrictedKgAlphaPrice, restrictedKgKatPrice, economyKgKatPrice As Decimal
        Dim restrictedAlphaTotalCost As Decimal
        Dim restrctedKgKatTotalCost As Decimal
        Dim economyKgKatTotalCost As Decimal
        Dim CANMachineableVariablePrice, CANMachineablePrice, sPhantomPrice As Decimal
        ' Restructured-piece sums for rate codes L, R and N; they only grow when the restructure
        ' option is on.
        Dim restructureTotalLetterKgAlpha As Integer
        Dim restructureTotalLetterKgKat As Integer
        Dim restructureTotalLetterKgSkg As Integer

        Dim ServiceList As ServiceEntry()
        Dim sWeight, sThickness As String
        Dim margin As Short

        'must come before service entries.
        Dim entry As New CASortDetails

        'each time we set the Variable String, it took longer
        Dim sb = New System.Text.StringBuilder()

        ' Running piece count for the totals line; each pricing block resets or reassigns it
        ' before use.
        Dim totalCount As Long = 0

        ' Restructure total across all rate codes, used to decide whether StatementTotalsSummary
        ' gets the restructure flag.
        Dim restructureTotalGroundsKg As Integer

        Try


            ' The audit code and validity dates are computed only on the first call for this
            ' import file. A start or end date is stored only when its string form is non-empty,
            ' otherwise the earlier value is kept.
            If ImpFile.dmdAuditCode = "" Then
                ImpFile.dmdAuditCode = DMDDMACcode(ImpFile.mailingDate, ImpFile.CASortOptions.restructure)
                If "" <> DMDStartDate(ImpFile.mailingDate) Then ImpFile.dmdValidFrom = DMDStartDateAsDate(ImpFile.mailingDate)
                If "" <> DMDEndDate(ImpFile.mailingDate) Then ImpFile.dmdValidTo = DMDEndDateAsDate(ImpFile.mailingDate)
            End If

            restructureTotalLetterKgAlpha = 0
            restructureTotalLetterKgKat = 0
            restructureTotalLetterKgSkg = 0
            restructureTotalGroundsKg = 0

            Dim SOMOptions As String = String.Empty


            ' The work database is opened read-only. The query returns one row per RATE_CODE with
            ' the summed piece COUNT as ss and the summed restructure column as t.
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                Using cmdGroundsPiecesCount35 = New System.Data.OleDb.OleDbCommand("select sum(COUNT) as ss, sum(restructure) as t, RATE_CODE FROM BUNDLE group by rate_Code", db.connection)
                    Using dr As System.Data.OleDb.OleDbDataReader = cmdGroundsPiecesCount35.ExecuteReader()
                        While (dr.Read())

                            ' Codes other than L, R and N add only their restructure count to the
                            ' grounds total, so their pieces appear in none of the three zone
                            ' counts.
                            Select Case FVS(dr, "RATE_CODE")
                                Case "L"
                                    If ImpFile.CASortOptions.restructure Then restructureTotalLetterKgAlpha += FVI(dr, "t")
                                    RestrictedKgKatCnt += FVI(dr, "ss")

                                Case "R"
                                    If ImpFile.CASortOptions.restructure Then restructureTotalLetterKgKat += FVI(dr, "t")
                                    EconomyKgAlphaCnt += FVI(dr, "ss")

                                Case "N"
                                    If ImpFile.CASortOptions.restructure Then restructureTotalLetterKgSkg += FVI(dr, "t")
                                    EconomyKgKatCnt += FVI(dr, "ss")

                                Case Else
                                    If ImpFile.CASortOptions.restructure Then restructureTotalGroundsKg += FVI(dr, "t")
                            End Select


                        End While
                    End Using
                    ' After the loop, the grounds total becomes the restructure sum over every
                    ' code. For example, L t=5, R t=3, N t=2 and another code t=4 give 4 + (5+3+2)
                    ' = 14.
                    If ImpFile.CASortOptions.restructure Then restructureTotalGroundsKg = restructureTotalGroundsKg + (restructureTotalLetterKgAlpha + restructureTotalLetterKgKat + restructureTotalLetterKgSkg)
                End Using
            End Using

            ' Every GetCAPrice and GetPhantomPrice call below receives this connection, so all
            ' pricing must stay inside this Using block.
            Using dbPrices As New DBOLE(GetDMDSMFullFilePath(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER")

                Dim total As Long

                'total count
                If ImpFile.CASortOptions.phantomMail Then
                    total = ImpFile.CASortResults.getTotalSortedCount()
                    ' For example, a minimum of 1,000 per deposit with 850 sorted pieces gives 150
                    ' phantom pieces, while 1,000 or more sorted pieces give none.
                    If total < ImpFile.CASortOptions.minVolumePerDeposit Then
                        PhantomCnt = ImpFile.CASortOptions.minVolumePerDeposit - total
                    Else
                        PhantomCnt = 0
                    End If
                Else
                    PhantomCnt = 0
                End If

                ' Variable-thickness runs take weights and prices from per-service entries, and
                ' the whole pricing section goes into SOMOptions before the header is written.
                If ImpFile.CASortOptions.variableThickness Then

                    ' entry is the filter passed to GetSOMServiceEntries2016. The per-piece weight
                    ' is left at zero because each service entry carries its own weight.
                    entry = New CASortDetails With {
                        .mailType = GetMailTypeCodeFromMailType(ImpFile.CASortOptions.sortType),
                        .PieceWeightGrams = 0.0,
                        .mailingDate = ImpFile.mailingDate,
                        .variableThickness = ImpFile.CASortOptions.variableThickness,
                        .mailSize = Convert.ToInt16(ImpFile.CASortOptions.mailSize),
                        .UncodedAsMachineable = ImpFile.CASortOptions.uncodedAsMachineable
                    }

                    ' The header shows the word VARIABLE in place of a thickness and weight.
                    sThickness = "VARIABLE"
                    sWeight = "VARIABLE"

                    'CA Price
                    CANMachineableVariablePrice = GetCAPrice(ImpFile.CASortOptions.sortType, ImpFile.mailingDate, getStringMailSize2016WithPriceOption(ImpFile.CASortOptions.sortType, getIntMailSize(ImpFile.CASortOptions.mailSize), True), ImpFile.CASortOptions.pieceWeight, "ALL", dbPrices)
                    ' Priced at a weight of 1.0 and used only as the per-piece phantom price in
                    ' this branch.
                    CANMachineablePrice = GetCAPrice(ImpFile.CASortOptions.sortType, ImpFile.mailingDate, getStringMailSize2016WithPriceOption(ImpFile.CASortOptions.sortType, getIntMailSize(ImpFile.CASortOptions.mailSize), True), 1.0, "ALL", dbPrices)


                    totalCount = 0
                    totalCost = 0

                    ' The Restr. column heading appears only when restructuring; otherwise nine
                    ' spaces keep the later columns aligned.
                    SOMOptions = SpaceFix(Lt("Mailing Summary"), 33) & Lt("Pieces") & If(ImpFile.CASortOptions.restructure, LeftSpace("Restr.", 9), Space(9)) & LeftSpace(Lt("Weight"), 9) & LeftSpace(Lt("Price"), 9) & LeftSpace(Lt("Total Cost"), 18) & Environment.NewLine
                    ' Unsorted records are reported as Uncoded. For example, 1,000 records with
                    ' 950 sorted prints 50.
                    If ImpFile.recordcount > ImpFile.CASortResults.getTotalSortedCount Then
                        SOMOptions = SOMOptions & LeftSpace(Lt("Uncoded"), 27) & " :" & LeftSpace(CStr(ImpFile.recordcount - ImpFile.CASortResults.getTotalSortedCount), 10) & Environment.NewLine
                        SOMOptions = SOMOptions & Space(33) & "------" & Environment.NewLine
                    End If

                    If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                        ' The price is shown to five decimals and the line total to two decimals.
                        SOMOptions = SOMOptions & LeftSpace(Lt("Phantom"), 27) & " :" & LeftSpace(CStr(PhantomCnt), 10) & "   " & LeftSpace("$" & CANMachineablePrice.ToString("##0.00000"), 20) & "   " & LeftSpace("$" & (PhantomCnt * CANMachineablePrice).ToString("#,###,###.00"), 15) & Environment.NewLine
                    End If

                    ' A second read-only connection to the work database serves both the service
                    ' list and the piece weight summary.
                    Using dbCASort As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                        ServiceList = GetSOMServiceEntries2016(dbCASort, entry)

                        For Each s In ServiceList
                            ' Each entry adds one formatted line and its pieces and cost to the
                            ' totals. Its weight adds pieceWeight × pieces, so 200 pieces at 30 g
                            ' add 6,000 g.
                            SOMOptions &= StatementFormatVariable(Lt(s.Service), s.pieces, s.pieceWeight, s.piecePriceTotal, s.totalCost, s.restructuredPieces)
                            totalCount += s.pieces
                            totalCost += s.totalCost
                            totalWeightKG += CDbl((s.pieceWeight * s.pieces))
                        Next


                        SOMOptions = SOMOptions & Space(33) & Le("------") & Space(35) & Le("----------") & Environment.NewLine


                        ' Phantom pieces join the totals only after the service lines and divider
                        ' are written, so they count in the totals line but in no service line.
                        If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                            totalCost = (PhantomCnt * CANMachineablePrice) + totalCost
                            totalCount += PhantomCnt
                        End If
                        ' The restructure flag is passed only when restructuring actually moved
                        ' pieces; the layout strings go to StatementTotalsSummary unchanged.
                        SOMOptions &= StatementTotalsSummary(ImpFile.CASortOptions.restructure And restructureTotalGroundsKg > 0, "29,10,14,31", "", "29,24,13,18", "74", "29,14,41", False, totalCost, totalCount) & Environment.NewLine

                        'VERY IMPORTANT!!!!!!
                        'THIS SECTION MUST FOLLOW EXACTLY LIKE THE SOM. 
                        'NEW COL(s) can be added. 

                        '-------------------------------------------------------------------------------------
                        SOMOptions = SOMOptions & Environment.NewLine & "Piece Weight Summary:   Number of Pieces         Weight(g)         Total Weight(g)" & Environment.NewLine
                        ' Counts the addlist rows that have a listorder, grouped by their CA
                        ' weight in grams. Each group becomes one line of the weight summary.
                        Using cmdGetStandardWeightCount = New System.Data.OleDb.OleDbCommand("select CA_WEIGHT_G, count(*) as cc FROM addlist where listorder is not null group by CA_WEIGHT_G", dbCASort.connection)

                            Using drG = cmdGetStandardWeightCount.ExecuteReader()
                                While (drG.Read())


                                    Dim count As Integer = FVI(drG, "cc")
                                    Dim weight As Double = FVD(drG, "CA_Weight_g")
                                    ' For example, a group of 120 pieces at 28.5 g prints 3,420.00
                                    ' as its total weight.
                                    Dim TotalWeight As Double = weight * count

                                    SOMOptions &= LeftSpace(CStr(count), 40) & LeftSpace(weight.ToString("#,##0.00"), 18)
                                    SOMOptions &= LeftSpace(TotalWeight.ToString("#,##0.00"), 24) & Environment.NewLine
                                End While
                            End Using

                        End Using
                    End Using

                    SOMOptions = SOMOptions & "Total / Average* :" & LeftSpace("-----------", 22) & LeftSpace("-----------", 18) & LeftSpace("-----------", 24) & Environment.NewLine
                    ' The average is the gram total divided by totalCount, which already includes
                    ' phantom pieces when they were added. For example, 10,000 g over 400 pieces
                    ' prints 25.00.
                    SOMOptions = SOMOptions & LeftSpace(CStr(totalCount), 40) & LeftSpace((totalWeightKG / totalCount).ToString("#,###,##0.00"), 18) & "*" & LeftSpace(totalWeightKG.ToString("#,###,##0.00"), 23) & Environment.NewLine
                    '-------------------------------------------------------------------------------------

                Else

                    ' Fixed thickness is printed in millimetres with its inch conversion, both to
                    ' two decimals.
                    sThickness = ImpFile.CASortOptions.pieceThickness.ToString("#,###,##0.00") &
                                Le(" mm / ") &
                                MillimetersTOinches(ImpFile.CASortOptions.pieceThickness).ToString("#,###,##0.00") & " In"
                    sWeight = ImpFile.CASortOptions.pieceWeight.ToString("#,###,##0.00") &
                            Le(" g / ") &
                            GramsTOounces(ImpFile.CASortOptions.pieceWeight).ToString("#,###,##0.00") & " oz"

                    ' For fixed runs the weight is sorted pieces × piece weight. For example,
                    ' 5,000 × 20 g = 100,000 g, which becomes 100 kg after the division below.
                    totalWeightKG = ImpFile.CASortResults.getTotalSortedCount * ImpFile.CASortOptions.pieceWeight
                End If
                ' Both branches have left grams here, and this single division turns them into
                ' kilograms for the Total Weight line.
                totalWeightKG = totalWeightKG / 1000.0

                ' Header lines are written in this fixed order, and the pricing section and the
                ' closing notice are appended after them.
                sb.AppendLine()
                sb.AppendLine(Center(Lt("Statement of Mailing"), 50)).AppendLine()
                sb.AppendLine()
                sb.AppendLine($"{Lt("Job Name")}: {ImpFile.JOBNAME}")
                sb.AppendLine($"{Lt("Input File")}: {ImpFile.GetAllInputFilesSeperatedByASpace}").AppendLine()
                sb.AppendLine($"{LeftJustify(Lt("Customer Name"), 40)}: {ImpFile.company.CustomerName}")
                sb.AppendLine($"{LeftJustify(Lt("Customer Address"), 40)}: {ImpFile.company.Address}")
                sb.AppendLine($"{LeftJustify(Lt("Customer Telephone Number"), 40)}: {PhoneFormatV2(ImpFile.company.Telephone)}")
                sb.AppendLine($"{LeftJustify(Lt("Customer Number"), 40)}: {ImpFile.company.CPCNumber}")

                ' The mailed-on-behalf-of lines appear only when that party has a non-blank
                ' customer number.
                If Not String.IsNullOrWhiteSpace(ImpFile.mailOnBeHalf.CPCNumber) Then
                    sb.AppendLine($"{LeftJustify(Lt("Mailed on Behalf Of"), 40)}: {ImpFile.mailOnBeHalf.CustomerName}")
                    sb.AppendLine($"{LeftJustify(Lt("Customer Number"), 40)}: {ImpFile.mailOnBeHalf.CPCNumber}")
                End If
                sb.AppendLine()
                sb.AppendLine($"{LeftJustify(Lt("Software & Version Number"), 40)}: {Le("iAddress  - ")}{C.SERPVersionTextOnStatementOfMailing} {Lt("SERP Recognized")}")
                sb.AppendLine($"{LeftJustify(Lt("SERP Expiry Date"), 40)}: 2026-01-09")
                sb.AppendLine($"{LeftJustify(Lt("Database Valid From"), 40)}: {GetStandardDateTextFromDate(ImpFile.dmdValidFrom)}{Lt(" To ")}{GetStandardDateTextFromDate(ImpFile.dmdValidTo)}")
                sb.AppendLine($"{LeftJustify(Lt("Delivery Mode Audit Code"), 40)}: {ImpFile.dmdAuditCode}")
                sb.AppendLine($"{LeftJustify(Lt("Serial Number of Delivery Mode Data CD"), 40)}: P3102025561101")

                sb.AppendLine($"{LeftJustify(Lt("Office of Deposit"), 40)}: {ImpFile.CASortOptions.officeOfDeposit}")
                sb.AppendLine($"{LeftJustify(Lt("Date of Mailing"), 40)}: {GetStandardDateTextFromDate(ImpFile.mailingDate)}")
                ' The timestamp is taken when the text is built, so two builds of the same run
                ' differ here.
                sb.AppendLine($"{LeftJustify(Lt("Run Date of Mailing Summary"), 40)}: {GetStandardDateTimeTextFromDate(Now())}")
                sb.AppendLine()

                ' The plan ID line shows ImpFile.SOMId, and only for sort types that are neither
                ' machineable nor NDG and have a non-empty mailingPlanID. Every other case prints
                ' N/A.
                If Not isMachineable(ImpFile.CASortOptions.sortType) And Not IsNDGSort(ImpFile.CASortOptions.sortType) And Len(ImpFile.CASortOptions.mailingPlanID) > 0 Then
                    sb.AppendLine($"{LeftJustify(Lt("Mailing Plan ID"), 40)}: {ImpFile.SOMId}")
                Else
                    sb.AppendLine($"{LeftJustify(Lt("Mailing Plan ID"), 40)}{Le(": N/A")}")
                End If

                If Not ImpFile.CASortOptions.doBrickPile Then
                    sb.AppendLine($"{LeftJustify(Lt("Mailing Type"), 40)}: {Trim(ImpFile.CASortOptions.sortType)}")
                Else
                    sb.AppendLine($"{LeftJustify(Lt("Mailing Type"), 40)}: {Trim(ImpFile.CASortOptions.sortType)}{", "}{Lt("Brick Piling")}")
                End If

                sb.AppendLine($"{LeftJustify(Lt("Piece Type"), 40)}: {getStringMailSize2016WithPriceOption(ImpFile.CASortOptions.sortType, getIntMailSize(ImpFile.CASortOptions.mailSize), False)}")
                sb.AppendLine($"{LeftJustify(Lt("Container Type"), 40)}: {GetEnglishContainerType(ImpFile.CASortOptions.containerType)}")
                ' The monotainer/pallet type is shown only when the sort produced at least one
                ' monotainer or pallet.
                If ImpFile.CASortResults.CurrentMonoPallet > 0 Then sb.AppendLine($"{LeftJustify(Lt("Monotainer/Pallet"), 40)}: {ImpFile.CASortOptions.monoPalType}")
                sb.AppendLine($"{LeftJustify(Lt("Maximum Letters per Container"), 40)}{Le(": ")}{CStr(ImpFile.CASortOptions.maxPerContainer)}")

                If isMachineable(ImpFile.CASortOptions.sortType) Then
                    sb.AppendLine($"{LeftJustify(Lt("Maximum Letters per Bundle"), 40)}{Le(": ")}{Lt("NA")}")
                Else
                    ' IIf returns an Object, hence ToString. Trim removes the leading space when
                    ' bundles are not split, leaving nothing after the number.
                    sb.AppendLine($"{LeftJustify(Lt("Maximum Letters per Bundle"), 40)}{Le(": ")}{CStr(ImpFile.CASortOptions.maxPerBundle)}{Trim(" " & IIf(ImpFile.CASortOptions.splitLargeBundles, Lt("(Bundle Split)"), "").ToString)}")
                End If

                If ImpFile.CASortOptions.doBrickPile Then
                    ' Monotainer and pallet limits appear only for these two type names. Any other
                    ' monoPalType prints no limit lines.
                    If ImpFile.CASortOptions.monoPalType = "Monotainer" Then
                        ' Ceiling rounds the fraction up. For example, a maximum of 300 pieces
                        ' prints minimums of 150 (50%) and 225 (75%).
                        sb.AppendLine($"{LeftJustify(Lt("Minimum Pieces per Monotainer 50% IP"), 40)}: {Ceiling(0.5 * ImpFile.CASortOptions.maxBrickPilePiecesPerPallet).ToString}")
                        sb.AppendLine($"{LeftJustify(Lt("Minimum Pieces per Monotainer 75% OP"), 40)}: {Ceiling(0.75 * ImpFile.CASortOptions.maxBrickPilePiecesPerPallet).ToString}")
                        sb.AppendLine($"{LeftJustify(Lt("Maximum Pieces per Monotainer"), 40)}: {CStr(ImpFile.CASortOptions.maxBrickPilePiecesPerPallet)}")
                    ElseIf ImpFile.CASortOptions.monoPalType = "Pallet" Then
                        ' The pallet minimums are also fractions of the same maximum and are
                        ' rounded up by Ceiling.
                        sb.AppendLine($"{LeftJustify(Lt("Minimum Pieces per 10% Pallet"), 40)}: {Ceiling(0.11 * ImpFile.CASortOptions.maxBrickPilePiecesPerPallet).ToString()}")
                        sb.AppendLine($"{LeftJustify(Lt("Minimum Pieces per 20% Pallet"), 40)}: {Ceiling(0.11 * 2 * ImpFile.CASortOptions.maxBrickPilePiecesPerPallet).ToString}")
                        sb.AppendLine($"{LeftJustify(Lt("Maximum Pieces per Monotainer/Pallet"), 40)}: {CStr(ImpFile.CASortOptions.maxBrickPilePiecesPerPallet)}")
                    End If
                End If
                sb.AppendLine($"{LeftJustify(Lt("Piece Length"), 40)}: {ImpFile.CASortOptions.pieceLength.ToString("#,###,##0.00")}{Le(" mm / ")}{MillimetersTOinches(ImpFile.CASortOptions.pieceLength).ToString("#,###,##0.00")} In")
                sb.AppendLine($"{LeftJustify(Lt("Piece Height"), 40)}: {ImpFile.CASortOptions.pieceHeight.ToString("#,###,##0.00")}{Le(" mm / ")}{MillimetersTOinches(ImpFile.CASortOptions.pieceHeight).ToString("#,###,##0.00")} In")

                sb.AppendLine($"{LeftJustify(Lt("Piece Thickness"), 40)}: {sThickness}")
                sb.AppendLine($"{LeftJustify(Lt("Piece Weight"), 40)}: {sWeight}")

                sb.AppendLine($"{LeftJustify(Lt("Total number of Bundles"), 40)}: {CStr(ImpFile.CASortResults.CurrentBundle)}")
                sb.AppendLine($"{LeftJustify(Lt("Total number of Containers"), 40)}: {CStr(ImpFile.CASortResults.Number_of_Containers)}")
                If ImpFile.CASortResults.CurrentMonoPallet > 0 Then sb.AppendLine($"{LeftJustify(Lt("Total number of Monotainers/Pallets"), 40)}: {CStr(ImpFile.CASortResults.CurrentMonoPallet)}")
                ' Kilograms and the pound conversion are printed to four decimals.
                sb.AppendLine($"{LeftJustify(Lt("Total Weight"), 40)}: {totalWeightKG.ToString("#,###,##0.0000")}{Le(" KG / ")}{KgTOlbs(totalWeightKG).ToString("#,###,##0.0000")} lbs")

                sb.AppendLine()

                ' Variable runs only append the section already built above. Fixed runs are priced
                ' now, by mail type code.
                If ImpFile.CASortOptions.variableThickness Then
                    sb.Append(SOMOptions)
                Else


                    ' Each listed code prints its own summary layout and sets totalCost and
                    ' totalCount. Codes not listed print the unsupported message and leave
                    ' totalCost as the caller passed it.
                    Select Case GetMailTypeCodeFromMailType(ImpFile.CASortOptions.sortType)

                        Case 15
                            CANMachineablePrice = GetCAPrice(ImpFile.CASortOptions.sortType, ImpFile.mailingDate, getStringMailSize2016WithPriceOption(ImpFile.CASortOptions.sortType, getIntMailSize(ImpFile.CASortOptions.mailSize), True), ImpFile.CASortOptions.pieceWeight, "ALL", dbPrices)
                            sPhantomPrice = GetPhantomPrice(ImpFile.CASortOptions.sortType, ImpFile.mailingDate, getIntMailSize(ImpFile.CASortOptions.mailSize), CDec(ImpFile.CASortOptions.pieceWeight), dbPrices)


                            totalCount = ImpFile.CASortResults.getTotalSortedCount()
                            ' This product is not rounded here. For example, 2,000 sorted pieces
                            ' at 0.85 gives 1,700.00.
                            totalCost = totalCount * CANMachineablePrice

                            sb.AppendLine($"{SpaceFix(Lt("Mailing Summary"), 36)}{Lt("Pieces")}{IIf(ImpFile.CASortOptions.restructure, LeftSpace("Restr.", 10), Space(10)).ToString}{"        "}{SpaceFix(Lt("Price"), 13)}{Lt("Total Cost")}")
                            ' totalCount still holds only sorted pieces here, so the Uncoded
                            ' figure is records minus sorted pieces.
                            If ImpFile.recordcount > totalCount Then
                                sb.AppendLine($"{LeftSpace(Lt("Uncoded"), 30)} :{LeftSpace(CStr(ImpFile.recordcount - totalCount), 10)}")

                                sb.AppendLine($"{Space(36)}------")
                            End If

                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                                sb.AppendLine($"{LeftSpace(Lt("Phantom"), 30)} :{LeftSpace(CStr(PhantomCnt), 10)}   {LeftSpace("$" & sPhantomPrice.ToString("##0.00000"), 20)}   {LeftSpace("$" & (PhantomCnt * sPhantomPrice).ToString("#,###,###.00"), 15)}")
                            End If

                            ' A single Special Handling line carries all sorted pieces and the
                            ' grounds restructure total from the BUNDLE read.
                            sb.AppendLine(StatementFormat(Lt("Special Handling"), totalCount, CANMachineablePrice, totalCost, restructureTotalGroundsKg))
                            sb.AppendLine($"{Space(36)}{Le("------")}{Space(31)}{Le("----------")}")

                            ' Phantom pieces are added after the Special Handling line, so that
                            ' line shows sorted pieces only while the totals include phantoms.
                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                                totalCost = (PhantomCnt * sPhantomPrice) + totalCost
                                totalCount += PhantomCnt
                            End If
                            sb.AppendLine(StatementTotalsSummary(ImpFile.CASortOptions.restructure And restructureTotalGroundsKg > 0, "32,10,10,31", "", "32,20,13,18", "73", "32,10,41", False, totalCost, totalCount))

                        Case 2

                            ' Three zone prices come from the price table at the piece weight:
                            ' LOC, REG and NAT. Phantom pieces use the LOC price at a weight of
                            ' 1.0.
                            restrictedKgAlphaPrice = GetCAPrice("Publications Mail SH", ImpFile.mailingDate, "ALL", ImpFile.CASortOptions.pieceWeight, "LOC", dbPrices)
                            restrictedKgKatPrice = GetCAPrice("Publications Mail SH", ImpFile.mailingDate, "ALL", ImpFile.CASortOptions.pieceWeight, "REG", dbPrices)
                            economyKgKatPrice = GetCAPrice("Publications Mail SH", ImpFile.mailingDate, "ALL", ImpFile.CASortOptions.pieceWeight, "NAT", dbPrices)

                            sPhantomPrice = GetCAPrice("Publications Mail SH", ImpFile.mailingDate, "ALL", 1.0, "LOC", dbPrices)

                            ' Recomputed here as the L, R and N sums only. With the earlier
                            ' example (L 5, R 3, N 2, other 4) this gives 10, not 14.
                            restructureTotalGroundsKg = restructureTotalLetterKgAlpha + restructureTotalLetterKgKat + restructureTotalLetterKgSkg
                            sb.AppendLine($"{SpaceFix(Lt("Mailing Summary"), 36)}{Lt("Pieces")}{If(ImpFile.CASortOptions.restructure, LeftSpace("Restr.", 10), Space(10))}{"        "}{SpaceFix(Lt("Price"), 13)}{Lt("Total Cost")}")
                            If ImpFile.recordcount > ImpFile.CASortResults.getTotalSortedCount Then
                                sb.AppendLine($"{LeftSpace(Lt("Uncoded"), 30)} :{LeftSpace(CStr(ImpFile.recordcount - ImpFile.CASortResults.getTotalSortedCount), 10)}")

                                sb.AppendLine($"{Space(36)}------")
                            End If

                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                                sb.AppendLine($"{LeftSpace(Lt("Phantom"), 30)} :{LeftSpace(CStr(PhantomCnt), 10)}   {LeftSpace("$" & sPhantomPrice.ToString("##0.00000"), 20)}   {LeftSpace("$" & (PhantomCnt * sPhantomPrice).ToString("#,###,###.00"), 15)}")
                            End If


                            ' Each zone cost is rounded to two decimals before summing. For
                            ' example, 1,234 pieces × 0.4567 = 563.5678 becomes 563.57.
                            restrictedAlphaTotalCost = SciRound(CDbl(RestrictedKgKatCnt * restrictedKgAlphaPrice), 2)
                            restrctedKgKatTotalCost = SciRound(CDbl(EconomyKgAlphaCnt * restrictedKgKatPrice), 2)
                            economyKgKatTotalCost = SciRound(CDbl(EconomyKgKatCnt * economyKgKatPrice), 2)

                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                                ' The phantom cost is added unrounded on top of the three rounded
                                ' zone costs.
                                totalCost = restrictedAlphaTotalCost + restrctedKgKatTotalCost + economyKgKatTotalCost + (PhantomCnt * sPhantomPrice)
                                totalCount = RestrictedKgKatCnt + EconomyKgAlphaCnt + EconomyKgKatCnt + PhantomCnt
                            Else
                                totalCost = restrictedAlphaTotalCost + restrctedKgKatTotalCost + economyKgKatTotalCost
                                totalCount = RestrictedKgKatCnt + EconomyKgAlphaCnt + EconomyKgKatCnt
                            End If

                            sb.AppendLine(StatementFormat(Lt("Special Handling Local"), RestrictedKgKatCnt, restrictedKgAlphaPrice, restrictedAlphaTotalCost, restructureTotalLetterKgAlpha))
                            sb.AppendLine(StatementFormat(Lt("Special Handling Regional"), EconomyKgAlphaCnt, restrictedKgKatPrice, restrctedKgKatTotalCost, restructureTotalLetterKgKat))
                            sb.AppendLine(StatementFormat(Lt("Special Handling National"), EconomyKgKatCnt, economyKgKatPrice, economyKgKatTotalCost, restructureTotalLetterKgSkg))

                            sb.AppendLine($"{Space(36)}------{Space(31)}----------")

                            ' Unlike the single-line layouts, this call passes an extra layout
                            ' string and True for the zone-style summary.
                            sb.AppendLine(StatementTotalsSummary(ImpFile.CASortOptions.restructure And restructureTotalGroundsKg > 0, "32,10,10,31", "32,33", "32,20,13,18", "73", "32,10,41", True, totalCost, totalCount))

                        ' Zone counts here come from the import file's local rural, regional and
                        ' national counts, not from the BUNDLE sums.
                        Case 7
                            sb.AppendLine("                                    " & Lt("Pieces") & "                  " & Lt("Price") & "        " & Lt("Total Cost"))
                            ImpFile.CASortResults.getTotalSortedCount()

                            If ImpFile.recordcount > ImpFile.CASortResults.getTotalSortedCount Then
                                sb.AppendLine($"{LeftSpace(Lt("Uncoded"), 30)} :{LeftSpace(CStr(ImpFile.recordcount - ImpFile.CASortResults.getTotalSortedCount), 10)}")
                                sb.AppendLine($"{Space(36)}------")
                            End If

                            restrictedKgAlphaPrice = GetCAPrice("Publications Mail DFP", ImpFile.mailingDate, "ALL", ImpFile.CASortOptions.pieceWeight, "LOC", dbPrices)
                            restrictedKgKatPrice = GetCAPrice("Publications Mail DFP", ImpFile.mailingDate, "ALL", ImpFile.CASortOptions.pieceWeight, "REG", dbPrices)
                            economyKgKatPrice = GetCAPrice("Publications Mail DFP", ImpFile.mailingDate, "ALL", ImpFile.CASortOptions.pieceWeight, "NAT", dbPrices)

                            ' Phantom pieces are priced at the local rate for a weight of 1.0.
                            sPhantomPrice = GetCAPrice("Publications Mail DFP", ImpFile.mailingDate, "ALL", 1.0, "LOC", dbPrices)

                            ' Zone costs are rounded to two decimals each, the same way as in the
                            ' mail type 2 block.
                            restrictedAlphaTotalCost = SciRound(CDbl(ImpFile.localRuralCount * restrictedKgAlphaPrice), 2)
                            restrctedKgKatTotalCost = SciRound(CDbl(ImpFile.regionalCount * restrictedKgKatPrice), 2)
                            economyKgKatTotalCost = SciRound(CDbl(ImpFile.nationalCount * economyKgKatPrice), 2)

                            totalCost = restrictedAlphaTotalCost + restrctedKgKatTotalCost + economyKgKatTotalCost

                            totalCount = ImpFile.nationalCount + ImpFile.regionalCount + ImpFile.localRuralCount

                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                                ' In this layout the phantom line comes before the zone lines, and
                                ' -1 is passed where the other layouts pass a restructure count.
                                sb.AppendLine(StatementFormat(Lt("Phantom"), PhantomCnt, sPhantomPrice, PhantomCnt * sPhantomPrice, -1))

                                totalCost += (PhantomCnt * sPhantomPrice)
                                totalCount += PhantomCnt
                            End If
                            sb.AppendLine(StatementFormat(Lt("Local Rural"), ImpFile.localRuralCount, restrictedKgAlphaPrice, restrictedAlphaTotalCost, -1))
                            sb.AppendLine(StatementFormat(Lt("Regional"), ImpFile.regionalCount, restrictedKgKatPrice, restrctedKgKatTotalCost, -1))
                            ' The National line gets the Reg/Loc/Rur label whenever any local
                            ' rural or regional pieces exist.
                            If 0 < ImpFile.regionalCount + ImpFile.localRuralCount Then
                                sb.AppendLine(StatementFormat(Lt("National with Reg/Loc/Rur"), ImpFile.nationalCount, economyKgKatPrice, economyKgKatTotalCost, -1))
                            Else
                                sb.AppendLine(StatementFormat(Lt("National"), ImpFile.nationalCount, economyKgKatPrice, economyKgKatTotalCost, -1))
                            End If

                            sb.AppendLine($"{Space(36)}------{Space(31)}----------")
                            ' Restructuring is never flagged for this mail type, whatever the
                            ' option says.
                            sb.AppendLine(StatementTotalsSummary(False, "31,11,0,41", "31,34", "31,0,11,41", "73", "31,0,52", True, totalCost, totalCount))

                        Case 11, 12, 13
                            'simple bitchy CA price
                            CANMachineablePrice = GetCAPrice(ImpFile.CASortOptions.sortType, ImpFile.mailingDate, getStringMailSize2016WithPriceOption(ImpFile.CASortOptions.sortType, getIntMailSize(ImpFile.CASortOptions.mailSize), True), ImpFile.CASortOptions.pieceWeight, "ALL", dbPrices)
                            ' Phantom pieces use GetPhantomPrice, while sorted pieces use the CA
                            ' price at the actual piece weight.
                            sPhantomPrice = GetPhantomPrice(ImpFile.CASortOptions.sortType, ImpFile.mailingDate, getIntMailSize(ImpFile.CASortOptions.mailSize), CDec(ImpFile.CASortOptions.pieceWeight), dbPrices)

                            totalCount = ImpFile.CASortResults.getTotalSortedCount
                            ' The cost is based on the sorted count, while the Machineable line
                            ' below shows GroupResidueCnt as its piece count.
                            totalCost = totalCount * CANMachineablePrice

                            sb.AppendLine()
                            sb.AppendLine($"{SpaceFix(Lt("Mailing Summary"), 36)}{Lt("Pieces")}{IIf(ImpFile.CASortOptions.restructure, LeftSpace("Restr.", 10), Space(10)).ToString}{"        "}{SpaceFix(Lt("Price"), 13)}{Lt("Total Cost")}")


                            ' Here Uncoded is measured against GroupResidueCnt rather than the
                            ' sorted count. For example, 1,000 records with 900 in the group
                            ' prints 100.
                            If ImpFile.recordcount > ImpFile.CASortResults.GroupResidueCnt Then
                                sb.AppendLine($"{LeftSpace("Uncoded", 30)} :{LeftSpace(CStr(ImpFile.recordcount - ImpFile.CASortResults.GroupResidueCnt), 10)}")
                                sb.AppendLine($"{Space(36)}------")
                            End If

                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then
                                sb.AppendLine(StatementFormat("Phantom", PhantomCnt, sPhantomPrice, PhantomCnt * sPhantomPrice, 0))
                            End If
                            sb.AppendLine(StatementFormat(Lt("Machineable"), ImpFile.CASortResults.GroupResidueCnt, CANMachineablePrice, totalCost, 0))
                            sb.AppendLine($"{Space(36)}------{Space(31)}----------")

                            If PhantomCnt > 0 And ImpFile.CASortOptions.phantomMail Then

                                ' The phantom cost and pieces are added only after the Machineable
                                ' line and divider are written.
                                totalCost = (PhantomCnt * sPhantomPrice) + totalCost
                                totalCount = totalCount + PhantomCnt
                            End If

                            sb.AppendLine(StatementTotalsSummary(ImpFile.CASortOptions.restructure And restructureTotalGroundsKg > 0, "32,10,10,31", "", "32,20,13,18", "73", "32,10,41", False, totalCost, totalCount))


                        Case Else
                            ' No cost or count is set here, so totalCost returns as the caller
                            ' passed it.
                            sb.AppendLine(Lt("Pricing Calculation is not supported for this sort."))
                    End Select
                End If

            End Using

            ' The notice is appended in every branch, after the price database connection has
            ' closed.
            sb.AppendLine()
            sb.AppendLine(Lt("IMPORTANT:"))
            sb.AppendLine(Lt("The amounts listed on this Statement of Mailing are based on the most"))
            sb.AppendLine(Lt("updated information provided by Canada Post. Final totals, including"))
            sb.AppendLine(Lt("applicable taxes, will be calculated by Canada Post's Electronic Shipping Tools."))

            Dim ASExtraMarginLeft As Double = 0.0
            ' Only a positive margin option indents the text. For example, "4" adds four spaces at
            ' the start and after every line break. A non-numeric value makes CDbl throw, and the
            ' Finally block still runs.
            If ASExtraMarginLeft < CDbl(GetCASortOptionString("CATextReportMargin", "0")) Then
                margin = CShort(GetCASortOptionString("CATextReportMargin", "0"))
                Return Space(margin) & Replace(sb.ToString, Environment.NewLine, Environment.NewLine & Space(margin))
            Else
                Return sb.ToString
            End If

        Finally
            ' This runs on both success and exception, so the ADO link closed at the start is
            ' reopened even when building fails.
            If alreadyOpen Then ImpFile.OpenADO()
        End Try
    End Function
End Module
