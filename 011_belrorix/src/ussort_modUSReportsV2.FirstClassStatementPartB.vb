' Fills the nonautomation part of a First-Class postage statement for a sorted mailing. It first
' collects the sort numbers of every crate, tray and sack container into a comma-separated list.
' It then queries the address list for pieces in those containers, grouped by rate code and zone.
' For each group it prices the pieces either at the list's own piece price or at a looked-up
' single-piece price, and writes labeled values into the report. The grand total is passed back
' through PartBTotal, and the function returns an empty string on success or the result of Le on
' failure.
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2
#Region "Helper Functions"
#Region "Table Creation functions"

    ''' <summary>
    ''' presortedCount selects between single-piece and presorted pricing, with 500 as the
    ''' threshold. PartBTotal is reset to zero only when the piece query returns rows. Otherwise it
    ''' keeps the caller's value, which also decides whether the Part B markers are written. Piece
    ''' types other than FLAT, LETTER and CARD still run the container query but then return ""
    ''' without touching the report.
    ''' </summary>
    Private Function FirstClassPostageStatementTablePartB(presortedCount As Integer, ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef firstClassTable As DataTable, ByRef report As BackGroundReport, ByRef PartBTotal As Double) As String
        Dim sp As String = String.Empty
        Try
            ' The enum members are concatenated as their numeric values, so the filter compares
            ' sortType against integers.
            Using cmdQ As New OleDbCommand("SELECT sortNumber FROM SubSortDetails WHERE sortType = " & USSortContainerType.Crate & " OR sortType = " & USSortContainerType.Tray & " OR sortType = " & USSortContainerType.sack, db.connection)
                Using rsA As OleDbDataReader = cmdQ.ExecuteReader()
                    While rsA.Read()
                        ' Each sort number is followed by ", ". For example, containers 12 and 15
                        ' give "12, 15, " before trimming.
                        sp = sp & FVS(rsA, "sortNumber") & ", "
                    End While
                End Using
            End Using
            ' Drops the trailing ", ", so "12, 15, " becomes "12, 15". With no containers, sp
            ' stays empty and every piece query below is replaced by an empty one.
            If Len(sp) > 2 Then sp = Mid(sp, 1, Len(sp) - 2)

        Catch ex As Exception
            ' A failure here returns before any report value is written and leaves PartBTotal
            ' unchanged.
            Return Le("firstClassPostageStatementTablePartB Failed")
        End Try

        If (soptions.PieceType = "FLAT" Or soptions.PieceType = "LETTER" Or soptions.PieceType = "CARD") Then
            Dim sql As String
            Try
                ' SimpleVariablePiece is checked before CoBundling. Because prices differ per
                ' piece, this query averages the price per rate and zone instead of grouping by
                ' price.
                If soptions.SimpleVariablePiece And sp <> "" Then
                    sql = "SELECT [Rate_Code] as Rate, avg([piece_Price]) as avgPrice, [zone], Count([iAddressID]) AS total From [addlist] WHERE [containerSortNumber] IN (" & sp & ") And Not [listOrder] Is null GROUP BY [Rate_Code], [zone] order by [zone], min([ListOrder])"
                ElseIf soptions.CoBundling And sp <> "" Then
                    ' Co-bundled mail is matched on bundleSortNumber, not containerSortNumber.
                    ' Only pieces missing a ZIP+4 or a delivery point are counted.
                    sql = "SELECT [Rate_Code] as Rate, [piece_Price] as price, [zone], count([iAddressID]) AS total From [addlist] WHERE [bundleSortNumber] IN (" & sp & ") And Not [listOrder] Is null And ([ZIP_4] Is null Or [ZIP_4] = '' or [DELIVERY_POINT] is null or [DELIVERY_POINT]='') GROUP BY [Rate_Code], [piece_Price], [zone] order by [zone], min([ListOrder])"
                ElseIf sp <> "" Then
                    ' Groups are ordered by zone, then by the earliest list position in each
                    ' group, so report values follow list order.
                    sql = "SELECT [Rate_Code] as Rate, [piece_Price] as price, [zone], Count([iAddressID]) AS total From [addlist] WHERE [containerSortNumber] IN (" & sp & ") And Not [listOrder] Is null GROUP BY [Rate_Code], [piece_Price], [zone] order by [zone], min([ListOrder])"
                Else
                    ' When no containers exist, this query returns no rows, so HasRows is False
                    ' and the loop is skipped.
                    sql = "SELECT 1 FROM addlist WHERE 1=0"
                End If

                Using cmdQ As New OleDbCommand(sql, db.connection)
                    Using rsC As OleDbDataReader = cmdQ.ExecuteReader()
                        If rsC.HasRows = True Then
                            Dim rate As String
                            PartBTotal = 0.0#
                            While (rsC.Read())

                                Dim rsPrice As Double
                                Dim fccPrice As Double
                                Dim subTotal As Double
                                Dim listTotal As Double
                                Dim surchargePrice As Double
                                ' The price column name depends on which query ran: avgPrice
                                ' exists only in the variable-piece query.
                                If soptions.SimpleVariablePiece = True Then
                                    rsPrice = FVD(rsC, "avgPrice")
                                Else
                                    rsPrice = FVD(rsC, "price")
                                End If
                                ' The weight is formatted with the invariant culture so the lookup
                                ' key uses "." as the decimal separator whatever the machine
                                ' locale.
                                fccPrice = GetUSFirstClassPostagePrice(firstClassTable, "Nonautomation", "SP", soptions.PieceWeight.ToString(System.Globalization.CultureInfo.InvariantCulture), FVS(rsC, "zone"), soptions.pieceType, soptions.MailingDate)
                                ' Prices the group at the looked-up price. For example, 120 pieces
                                ' at 0.63 gives 75.6, rounded to 4 places.
                                listTotal = SciRound(FVD(rsC, "total") * fccPrice, 4)
                                subTotal = 0.0#
                                subTotal = SciRound(FVD(rsC, "total") * rsPrice, 4)
                                ' The surcharge is looked up with a weight of "0". It is used only
                                ' by the nonmachinable letter lines.
                                surchargePrice = GetUSFirstClassPostagePrice(firstClassTable, "Nonautomation", "SURCHARGE", "0", FVS(rsC, "zone"), soptions.pieceType, soptions.MailingDate)
                                If soptions.PieceType = "LETTER" Then
                                    If soptions.SimpleMachinable Then
                                        ' Below 500 presorted pieces, a group counts only if
                                        ' UncodedAsSinglePiece is set, and then at the
                                        ' single-piece price. Otherwise its subtotal becomes 0 and
                                        ' it adds nothing to the total.
                                        If presortedCount < 500 Then
                                            If soptions.UncodedAsSinglePiece Then
                                                subTotal = listTotal
                                                If soptions.SimpleVariablePiece Then
                                                    report.InsertValue(db, "NONAUTO_LETTERS_SINGLE_PIECE_RATE", "VARIES")
                                                Else
                                                    report.InsertValue(db, "NONAUTO_LETTERS_SINGLE_PIECE_RATE", CStr(fccPrice))
                                                End If
                                                report.InsertValue(db, "NONAUTO_LETTERS_SINGLE_PIECE_NO_PIECES", FVS(rsC, "total"))
                                                report.InsertValue(db, "NONAUTO_LETTERS_SINGLE_PIECE_SUB_TOTAL", CStr(listTotal))
                                                report.InsertValue(db, "NONAUTO_LETTERS_SINGLE_PIECE_TOTAL", CStr(listTotal))
                                            Else
                                                subTotal = 0
                                            End If
                                        Else
                                            ' rate is a String, so the Double price is converted
                                            ' to text on assignment.
                                            If soptions.SimpleVariablePiece Then
                                                rate = "VARIES"
                                            Else
                                                rate = rsPrice
                                            End If
                                            ' Only AB and MB codes produce report lines. Groups
                                            ' with any other code still add their subtotal to
                                            ' PartBTotal at the end of the loop.
                                            Select Case FVS(rsC, "Rate").ToUpper
                                                Case "AB"
                                                    report.InsertValue(db, "NONAUTO_LETTERS_AB_RATE", rate)
                                                    report.InsertValue(db, "NONAUTO_LETTERS_AB_NO_PIECE", FVS(rsC, "total"))
                                                    report.InsertValue(db, "NONAUTO_LETTERS_AB_SUB_TOTAL", CStr(subTotal))
                                                    report.InsertValue(db, "NONAUTO_LETTERS_AB_TOTAL", CStr(subTotal))
                                                Case "MB"
                                                    report.InsertValue(db, "NONAUTO_LETTERS_MB_RATE", rate)
                                                    report.InsertValue(db, "NONAUTO_LETTERS_MB_NO_PIECE", FVS(rsC, "total"))
                                                    report.InsertValue(db, "NONAUTO_LETTERS_MB_SUB_TOTAL", CStr(subTotal))
                                                    report.InsertValue(db, "NONAUTO_LETTERS_MB_TOTAL", CStr(subTotal))
                                            End Select
                                        End If
                                    Else
                                        If soptions.SimpleVariablePiece Then
                                            rate = "VARIES"
                                        Else
                                            ' The shown rate excludes the surcharge.
                                            rate = rsPrice - surchargePrice
                                        End If
                                        Select Case FVS(rsC, "Rate").ToUpper
                                            Case "5D"
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_5D_RATE", rate)
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_5D_NO_PIECE", FVS(rsC, "total"))
                                                ' These lines use price minus surcharge, while
                                                ' subTotal added to PartBTotal uses the full price.
                                                ' For example, 10 pieces at 0.80 with a 0.30
                                                ' surcharge show 5.0 here but add 8.0 to the total.
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_5D_SUB_TOTAL", SciRound(FVD(rsC, "total") * (rsPrice - surchargePrice), 4))
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_5D_TOTAL", SciRound(FVD(rsC, "total") * (rsPrice - surchargePrice), 4))
                                            Case "3D"
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_3D_RATE", rate)
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_3D_NO_PIECE", FVS(rsC, "total"))
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_3D_SUB_TOTAL", SciRound(FVD(rsC, "total") * (rsPrice - surchargePrice), 4))
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_3D_TOTAL", SciRound(FVD(rsC, "total") * (rsPrice - surchargePrice), 4))
                                            Case "MD"
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_MD_RATE", rate)
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_MD_NO_PIECE", FVS(rsC, "total"))
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_MD_SUB_TOTAL", SciRound(FVD(rsC, "total") * (rsPrice - surchargePrice), 4))
                                                report.InsertValue(db, "NONAUTO_NONMACH_LETTERS_MD_TOTAL", SciRound(FVD(rsC, "total") * (rsPrice - surchargePrice), 4))
                                        End Select
                                    End If
                                ElseIf soptions.PieceType = "CARD" Then
                                    ' Cards below 500 are charged at the single-piece price only
                                    ' when UncodedAsSinglePiece is set. At 500 or more they use
                                    ' the list price. Below 500 without the option they contribute
                                    ' 0.
                                    If presortedCount < 500 And soptions.UncodedAsSinglePiece Then
                                        subTotal = listTotal
                                        report.InsertValue(db, "NONAUTO_CARDS_SINGLE_PIECE_RATE", CStr(fccPrice))
                                        report.InsertValue(db, "NONAUTO_CARDS_SINGLE_PIECE_NO_PIECES", FVS(rsC, "total"))
                                        report.InsertValue(db, "NONAUTO_CARDS_SINGLE_PIECE_SUB_TOTAL", CStr(listTotal))
                                        report.InsertValue(db, "NONAUTO_CARDS_SINGLE_PIECE_TOTAL", CStr(listTotal))
                                    ElseIf presortedCount >= 500 Then
                                        report.InsertValue(db, "NONAUTO_CARDS_PRESORTED_RATE", CStr(rsPrice))
                                        report.InsertValue(db, "NONAUTO_CARDS_PRESORTED_NO_PIECES", FVS(rsC, "total"))
                                        report.InsertValue(db, "NONAUTO_CARDS_PRESORTED_SUB_TOTAL", CStr(subTotal))
                                        report.InsertValue(db, "NONAUTO_CARDS_PRESORTED_TOTAL", CStr(subTotal))
                                    Else
                                        subTotal = 0
                                    End If
                                ElseIf soptions.PieceType = "FLAT" Then
                                    ' Flats below 500 always switch to the single-piece price,
                                    ' with no check of UncodedAsSinglePiece.
                                    If presortedCount < 500 Then
                                        subTotal = listTotal
                                        report.InsertValue(db, "NONAUTO_FLATS_SINGLE_PIECE_RATE", CStr(fccPrice))
                                        report.InsertValue(db, "NONAUTO_FLATS_SINGLE_PIECE_NO_PIECE", FVS(rsC, "total"))
                                        report.InsertValue(db, "NONAUTO_FLATS_SINGLE_PIECE_SUB_TOTAL", CStr(listTotal))
                                        report.InsertValue(db, "NONAUTO_FLATS_SINGLE_PIECE_TOTAL", CStr(listTotal))
                                    Else
                                        report.InsertValue(db, "NONAUTO_FLATS_PRESORTED_RATE", CStr(rsPrice))
                                        report.InsertValue(db, "NONAUTO_FLATS_PRESORTED_NO_PIECE", FVS(rsC, "total"))
                                        report.InsertValue(db, "NONAUTO_FLATS_PRESORTED_SUB_TOTAL", CStr(subTotal))
                                        report.InsertValue(db, "NONAUTO_FLATS_PRESORTED_TOTAL", CStr(subTotal))
                                    End If
                                End If
                                ' Accumulates each group's rounded subtotal. This includes groups
                                ' that wrote no report lines.
                                PartBTotal = SciRound(subTotal, 4) + PartBTotal
                            End While
                        End If
                        ' The Part B total and its section markers are written only when the total
                        ' is nonzero, so a Part B with nothing to charge stays blank.
                        If (PartBTotal <> 0) Then
                            report.InsertValue(db, "NONAUTO_PART_B_TOTAL", CStr(PartBTotal))
                            report.InsertValue(db, "PART_B", "X")
                            report.InsertValue(db, "PAGE_PART_B", "X")
                            ' The " CR# " reference suffix is appended only when a customer
                            ' reference number is set.
                            report.InsertValue(db, "PRODUCT_AND_VERSION_3", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & (If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, "")))
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' Any failure while reading or reporting returns here. Values already inserted
                ' stay in the report, and PartBTotal may hold a partial sum.
                Return Le("firstClassPostageStatementTablePartB Failed")
            End Try
        End If
        ' Reached both after a normal run and when the piece type is not one of the three handled
        ' types.
        Return ""
    End Function

#End Region
#End Region
End Module
