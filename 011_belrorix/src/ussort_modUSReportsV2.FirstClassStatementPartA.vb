' Fills Part A of a First-Class postage statement as part of a partial module. It first builds two
' comma-separated lists of sort numbers from SubSortDetails, then picks one grouped query over
' addlist based on the sorting options and walks its rows by rate code. Each row's piece count
' times price is added to one of four running subtotals and written to report fields named for the
' piece type and rate. When isFullService is set, a per-piece discount is added to the
' module-level discountTotal, which this function adds to but never resets. The function returns
' an empty string on success or a message on failure, and passes the summed postage back through
' PartATotal.
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Returns "" when it finishes, or a failure message otherwise. The string must be checked,
    ''' because PartATotal is 0.0 both for an empty mailing and for most failures. soptions chooses
    ''' the query (SimpleVariablePiece, CoBundling) and the piece-type branch, and firstClassTable
    ''' is read only for the full-service discount price.
    ''' </summary>
    Private Function FirstClassPostageStatementTablePartA(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef firstClassTable As DataTable, ByRef report As BackGroundReport, ByRef PartATotal As Double, ByRef isFullService As Boolean) As String
        Dim FClvar As Double
        Dim FClcard As Double
        Dim FClletter As Double
        Dim FClflat As Double
        ' Each list becomes the body of an SQL IN (...) clause, so it holds sort numbers joined by
        ' ", " with no trailing separator.
        Dim AADCcontainerList As String = String.Empty
        Dim NONAADCcontainerList As String = String.Empty
        ' Reset first so that every return before the final sum leaves PartATotal at 0.
        PartATotal = 0.0#
        Try
            ' Sort type 2 numbers feed the containerSortNumber filter, which is used when
            ' SimpleVariablePiece is on or CoBundling is off.
            Using cmd As New OleDbCommand("SELECT sortNumber FROM SubSortDetails WHERE sortType = " + CStr(2), db.connection)
                Using dr As OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        AADCcontainerList &= FVS(dr, "sortNumber") & ", "
                    End While
                End Using
            End Using
            ' Drops the trailing ", " left by the loop. Rows 12 and 15 give "12, 15, " (8
            ' characters), and Mid(..., 1, 6) leaves "12, 15". With no rows the string stays empty
            ' and the length test skips the cut.
            If Len(AADCcontainerList) > 2 Then
                AADCcontainerList = Mid(AADCcontainerList, 1, Len(AADCcontainerList) - 2)
            End If
        Catch ex As Exception
            Return "firstClassPostageStatementTablePartA failed"
        End Try
        Try
            ' Sort types 3, 4 and 5 are gathered together. Only the co-bundling query uses this
            ' list, and it matches it against bundleSortNumber rather than containerSortNumber.
            Using cmd As New OleDbCommand("SELECT sortNumber FROM SubSortDetails WHERE sortType = " + CStr(3) + " OR sortType = " + CStr(4) + " OR sortType = " + CStr(5), db.connection)
                Using dr As OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        NONAADCcontainerList &= FVS(dr, "sortNumber") & ", "
                    End While
                End Using
            End Using
            If Len(NONAADCcontainerList) > 2 Then
                NONAADCcontainerList = Mid(NONAADCcontainerList, 1, Len(NONAADCcontainerList) - 2)
            End If
        Catch ex As Exception
            Return "firstClassPostageStatementTablePartA failed"
        End Try

        ' This Try covers the query, the reader and every report write. An exception anywhere
        ' returns a failure message, possibly after some report fields and discountTotal have
        ' already been written.
        Try
            Dim Sql As String
            ' Exactly one of three queries runs. Each falls back to a query that returns no rows
            ' when its list is empty, so the IN clause is never built empty. An empty result skips
            ' all report output and leaves PartATotal at 0.
            If soptions.SimpleVariablePiece Then
                If AADCcontainerList <> "" Then
                    ' Grouping only by rate and zone averages piece_Price across each group, so
                    ' one row can cover pieces at different prices. In this mode the letter branch
                    ' reports its rate as "VARIES".
                    Sql = "SELECT [Rate_Code] as Rate, avg([piece_Price]) as avgPrice, [zone], Count([iAddressID]) AS total From [addlist] WHERE [containerSortNumber] IN (" + AADCcontainerList + ") and not [listOrder] is null GROUP BY [Rate_Code], [zone] order by [zone], min([ListOrder])"
                Else
                    Sql = "SELECT 1 FROM [addlist] WHERE 1=0"
                End If
            Else
                ' Co-bundling keeps only pieces with a non-null, non-empty ZIP_4 and
                ' DELIVERY_POINT, and matches on bundles rather than containers.
                If soptions.CoBundling Then
                    If NONAADCcontainerList <> "" Then
                        Sql = "SELECT [Rate_Code] as Rate, [piece_Price] as price, [zone], count([iAddressID]) AS total From [addlist] WHERE [bundleSortNumber] IN (" + NONAADCcontainerList + ") and [ZIP_4] is not null and [ZIP_4] <> '' and [DELIVERY_POINT] is not null and [DELIVERY_POINT] <> '' and not [listOrder] is null GROUP BY [Rate_Code], [piece_Price], [zone] order by [zone], min([ListOrder])"
                    Else
                        Sql = "SELECT 1 FROM [addlist] WHERE 1=0"
                    End If
                Else
                    If AADCcontainerList <> "" Then
                        ' Grouping also by piece_Price splits one rate code into several rows when
                        ' its pieces carry different prices. Each such row is then priced and
                        ' accumulated on its own.
                        Sql = "SELECT [Rate_Code] as Rate, [piece_Price] as price, [zone], Count([iAddressID]) AS total From [addlist] WHERE [containerSortNumber] IN (" + AADCcontainerList + ") and not [listOrder] is null GROUP BY [Rate_Code], [piece_Price], [zone] order by [zone], min([ListOrder])"
                    Else
                        Sql = "SELECT 1 FROM [addlist] WHERE 1=0"
                    End If
                End If
            End If
            ' Rows arrive ordered by zone and then by the first list order in each group. This
            ' order decides how same-named report fields receive their values.
            Using cmd As OleDbCommand = New OleDbCommand(Sql, db.connection)
                Using reader As OleDbDataReader = cmd.ExecuteReader
                    ' HasRows gates everything after it, including the PART_A markers and the
                    ' product line. An empty result therefore writes nothing to the report and
                    ' still returns "".
                    If reader.HasRows Then
                        Dim piecesperrate As Integer
                        Dim Rate As String, zone As Short
                        ' PieceType is compared with "CARD", "LETTER" and "FLAT". Any other value
                        ' reads no rows, yet still reaches the final block, which writes a Part A
                        ' total of 0.
                        If soptions.PieceType = "CARD" Then
                            piecesperrate = 0
                            ' piecesperrate counts the pieces of every row, including rows whose
                            ' rate code matches none of the four branches below, so the
                            ' full-service discount covers those pieces too.
                            Do Until reader.Read = False
                                ' The price column name follows the query chosen above: avgPrice
                                ' for the averaged query, price for the other two.
                                Dim price As Double = FVD(reader, If(soptions.SimpleVariablePiece, "avgPrice", "price"))
                                piecesperrate += FVI(reader, "total")
                                Rate = FVS(reader, "Rate").ToUpper
                                ' Rate codes map onto the four subtotals as 5B to FClletter, 3B to
                                ' FClcard, AB to FClvar and MB to FClflat, in every piece-type
                                ' branch.
                                If Rate = "5B" Then
                                    Dim rl_tmp As Double
                                    ' A row's postage is pieces times price, so 250 pieces at 0.5
                                    ' gives 125. zone is set to 4 only so that 4 is passed as
                                    ' SciRound's second argument. The zone column returned by the
                                    ' query is not read anywhere in this function.
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    ' The subtotal is added to, so a later row with the same rate
                                    ' code, such as another zone or price group, adds to this
                                    ' value and its report fields.
                                    FClletter += SciRound(rl_tmp, zone)

                                    report.InsertValue(db, "AUTO_CARDS_5DIGIT_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_CARDS_5DIGIT_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_CARDS_5DIGIT_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_CARDS_5DIGIT_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "3B" Then
                                    ' Card rows with rate 3B write no report fields. They only
                                    ' make FClcard non-zero, which turns the whole call into a
                                    ' failure after the loop.
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClcard += SciRound(rl_tmp, zone)
                                ElseIf Rate = "AB" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClvar += SciRound(rl_tmp, zone)

                                    report.InsertValue(db, "AUTO_CARDS_AADC_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_CARDS_AADC_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_CARDS_AADC_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_CARDS_AADC_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "MB" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClflat += SciRound(rl_tmp, zone)

                                    report.InsertValue(db, "AUTO_CARDS_MAADC_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_CARDS_MAADC_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_CARDS_MAADC_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_CARDS_MAADC_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                End If
                            Loop
                            ' The per-piece discount comes from the FULL_SERVICE_DISCOUNT
                            ' automation entry for this piece type and mailing date, multiplied by
                            ' all pieces read; 1,000 pieces at 0.003 add 3 to discountTotal. This
                            ' step runs before the 3B check, so discountTotal has already grown
                            ' even when that check then fails the call.
                            If isFullService Then
                                Dim tmppostage As Double
                                tmppostage = GetUSFirstClassPostagePrice(firstClassTable, "AUTOMATION", "FULL_SERVICE_DISCOUNT", "0", "", soptions.PieceType, soptions.MailingDate)
                                discountTotal += tmppostage * piecesperrate
                                report.InsertValue(db, "INTELLEGENT_MAIL_CARD_PIECES", CStr(piecesperrate))
                                report.InsertValue(db, "INTELLEGENT_MAIL_CARD_TOTAL", SciRound(tmppostage * piecesperrate, 4))

                            End If

                            ' Returning here skips the PartATotal sum and the Part A fields.
                            ' PartATotal stays 0, while the per-rate fields and discountTotal
                            ' already hold this run's values. A 3B row whose count or price is
                            ' zero adds 0 and does not trigger this.
                            If FClcard <> 0 Then
                                Return "Failed to match price"
                            End If
                        ElseIf soptions.PieceType = "LETTER" Then
                            piecesperrate = 0
                            Do Until reader.Read = False
                                piecesperrate += FVI(reader, "total")
                                Dim price As Double
                                ' Makes the same column choice as the card and flat branches,
                                ' written as an If block instead of an inline If.
                                If soptions.SimpleVariablePiece Then
                                    price = FVD(reader, "avgPrice")
                                Else
                                    price = FVD(reader, "price")
                                End If
                                Rate = FVS(reader, "Rate").ToUpper
                                If Rate = "5B" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClletter += SciRound(rl_tmp, zone)
                                    ' In averaged mode the rate field shows "VARIES" instead of
                                    ' the averaged price, while the subtotals still use that
                                    ' average.
                                    If soptions.SimpleVariablePiece Then
                                        report.InsertValue(db, "AUTO_LETTERS_5DIGIT_RATE", "VARIES")
                                    Else
                                        report.InsertValue(db, "AUTO_LETTERS_5DIGIT_RATE", CStr(price))
                                    End If
                                    report.InsertValue(db, "AUTO_LETTERS_5DIGIT_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_LETTERS_5DIGIT_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_LETTERS_5DIGIT_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "3B" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    ' As with cards, 3B letters are summed but never written to
                                    ' the report, and the check after the loop rejects them.
                                    FClcard += SciRound(rl_tmp, zone)
                                ElseIf Rate = "AB" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClvar += SciRound(rl_tmp, zone)
                                    If soptions.SimpleVariablePiece Then
                                        report.InsertValue(db, "AUTO_LETTERS_AADC_RATE", "VARIES")
                                    Else
                                        report.InsertValue(db, "AUTO_LETTERS_AADC_RATE", CStr(price))
                                    End If
                                    report.InsertValue(db, "AUTO_LETTERS_AADC_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_LETTERS_AADC_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_LETTERS_AADC_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "MB" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClflat += SciRound(rl_tmp, zone)
                                    If soptions.SimpleVariablePiece Then
                                        report.InsertValue(db, "AUTO_LETTERS_MAADC_RATE", "VARIES")
                                    Else
                                        report.InsertValue(db, "AUTO_LETTERS_MAADC_RATE", CStr(price))
                                    End If
                                    report.InsertValue(db, "AUTO_LETTERS_MAADC_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_LETTERS_MAADC_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_LETTERS_MAADC_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                End If
                            Loop
                            If isFullService Then
                                Dim tmppostage As Double
                                tmppostage = GetUSFirstClassPostagePrice(firstClassTable, "AUTOMATION", "FULL_SERVICE_DISCOUNT", "0", "", soptions.PieceType, soptions.MailingDate)
                                discountTotal += tmppostage * piecesperrate
                                report.InsertValue(db, "INTELLEGENT_MAIL_LETTERS_PIECES", CStr(piecesperrate))
                                report.InsertValue(db, "INTELLEGENT_MAIL_LETTERS_TOTAL", SciRound(tmppostage * piecesperrate, 4))

                            End If
                            ' Follows the same rule as for cards: any 3B letter row with a
                            ' non-zero amount fails the call before the Part A totals are written.
                            If FClcard <> 0 Then
                                Return Le("Failed to match price")
                            End If
                        ElseIf soptions.PieceType = "FLAT" Then
                            ' Flats differ from cards and letters in three ways: 3B is a reported
                            ' rate, AB and MB use ADC and MADC field names, and no failure check
                            ' follows the loop.
                            piecesperrate = 0
                            Do Until reader.Read = False
                                piecesperrate += FVI(reader, "total")
                                Dim price As Double = FVD(reader, If(soptions.SimpleVariablePiece, "avgPrice", "price"))
                                Rate = FVS(reader, "Rate").ToUpper
                                If Rate = "5B" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClletter += SciRound(rl_tmp, zone)

                                    report.InsertValue(db, "AUTO_FLATS_5DIGIT_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_FLATS_5DIGIT_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_FLATS_5DIGIT_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_FLATS_5DIGIT_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "3B" Then
                                    ' Flat 3B rows still land in FClcard, so they count toward
                                    ' PartATotal like the other rates.
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClcard += SciRound(rl_tmp, zone)
                                    report.InsertValue(db, "AUTO_FLATS_3DIGIT_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_FLATS_3DIGIT_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_FLATS_3DIGIT_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_FLATS_3DIGIT_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "AB" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClvar += SciRound(rl_tmp, zone)
                                    report.InsertValue(db, "AUTO_FLATS_ADC_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_FLATS_ADC_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_FLATS_ADC_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_FLATS_ADC_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                ElseIf Rate = "MB" Then
                                    Dim rl_tmp As Double
                                    rl_tmp = FVD(reader, "total") * price
                                    zone = 4
                                    FClflat += SciRound(rl_tmp, zone)
                                    report.InsertValue(db, "AUTO_FLATS_MADC_RATE", CStr(price))
                                    report.InsertValue(db, "AUTO_FLATS_MADC_NO_PIECES", FVS(reader, "total"), True)
                                    report.InsertValue(db, "AUTO_FLATS_MADC_SUB_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                    report.InsertValue(db, "AUTO_FLATS_MADC_TOTAL", CStr(SciRound(rl_tmp, zone)), True)
                                End If
                            Loop
                            ' Same discount step as for cards and letters, written to the flats
                            ' fields.
                            If isFullService Then
                                Dim tmppostage As Double
                                tmppostage = GetUSFirstClassPostagePrice(firstClassTable, "AUTOMATION", "FULL_SERVICE_DISCOUNT", "0", "", soptions.PieceType, soptions.MailingDate)
                                discountTotal += tmppostage * piecesperrate
                                report.InsertValue(db, "INTELLEGENT_MAIL_FLATS_PIECES", CStr(piecesperrate))
                                report.InsertValue(db, "INTELLEGENT_MAIL_FLATS_TOTAL", SciRound(tmppostage * piecesperrate, 4))

                            End If
                        End If
                        ' PartATotal is the sum of the four subtotals, each already passed through
                        ' SciRound per row, then passed through SciRound with 4 again. Rows of 125
                        ' and 37.5 give 162.5.
                        PartATotal = SciRound(FClletter + FClcard + FClvar + FClflat, 4)
                        ' The subtotal and total fields get the same value because Part A is the
                        ' only part summed here.
                        report.InsertValue(db, "AUTO_PART_A_SUBTOTAL", FixRound(CStr(PartATotal), 4))
                        report.InsertValue(db, "AUTO_PART_A_TOTAL", FixRound(CStr(PartATotal), 4))
                        ' Both markers and the product line are written for any piece type once
                        ' the query has returned rows.
                        report.InsertValue(db, "PART_A", "X")
                        report.InsertValue(db, "PAGE_PART_A", "X")
                        ' Builds "SoftwareCompany, SoftwareName SoftwareVersion Facsimile", adding
                        ' " CR# " and the reference number only when CustomerReferenceNumber is
                        ' non-empty.
                        report.InsertValue(db, "PRODUCT_AND_VERSION_2", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber = "", "", " CR# " + soptions.CustomerReferenceNumber))
                    End If
                End Using
            End Using
        Catch ex As Exception
            Return Le("firstClassPostageStatementTablePartA failed")
        End Try
        ' An empty string signals success, including when the chosen query returned no rows.
        Return ""
    End Function

End Module
