' Builds part C of a postage statement for parcels. Only when the options select mail class 111
' and parcel pieces, it works out the pricing category from the piece's dimensions and weight,
' prices each zone found in the address list, and writes rate, piece count, subtotal, fee and
' total entries into the background report. FirstClassPostageStatementTablePartC drives the work.
' For non-cubic pricing only, it first calls FindGroundAdvantageAdditionalInfo, which fills the
' dimensional, oversize and nonstandard-fee flags through ByRef arguments. Each zone's computed
' rate plus fee is checked against the average listed price in the data, and the grand total goes
' back to the caller through PartCTotal.
Partial Module ussort_modUSReportsV2


    ''' <summary>
    ''' Returns a mismatch message on the first zone whose computed price disagrees with the data, a
    ''' failure text on any exception, and an empty string otherwise. PartCTotal is only reset once
    ''' the query runs, so on the early return or an earlier failure it keeps the caller's value.
    ''' </summary>
    Private Function FirstClassPostageStatementTablePartC(ByRef soptions As USSortOptions, ByRef db As DBOLE,
                                                          ByRef groundAdvantageTable As DataTable, ByRef report As BackGroundReport, ByRef PartCTotal As Double) As String
        If soptions.MailClass <> 111 OrElse soptions.PieceType <> "PARCEL" Then
            Return ""
        End If
        Dim IsDimensional As Boolean = False
        Dim DimensionalWeight As Double = 0.0
        Dim IsOversized As Boolean = False
        Dim NSFeeLength As Integer = 0
        Dim NSFeeVolume As Boolean = False
        Dim WeightType As String
        Dim totalPP As Double = 0
        Dim totalArgamount As Double = 0
        Dim total As Double = 0
        Dim Fee As Double = 0
        Dim sql As String
        ' Cubic tier used in report keys, e.g. a CubicType of 0.5 gives "50"; a CubicType of 0
        ' selects weight and dimension pricing instead.
        Dim ThetaCubic As String = Floor(GetAnyNumber(soptions.CubicType) * 100).ToString
        ' Dimension data is only gathered for non-cubic pricing; in the cubic case
        ' DimensionalWeight stays 0 and every flag stays False.
        If GetAnyNumber(soptions.CubicType) = 0 Then
            FindGroundAdvantageAdditionalInfo(soptions, IsDimensional, DimensionalWeight, IsOversized, NSFeeLength, NSFeeVolume)
        End If
        ' The helper only yields 1 from actual weight, since any volume above 1728 gives at least
        ' 11. Pieces under 16 ounces are then priced by the ounce, e.g. PieceWeight 9.3 becomes
        ' OUNCES with lookup weight Ceiling(9.3)=10.
        If DimensionalWeight = 1 And soptions.PieceWeight < 16 Then
            If IsOversized Then
                WeightType = "OVERSIZED"
                DimensionalWeight = 0
            Else
                WeightType = "OUNCES"

                DimensionalWeight = Ceiling(soptions.PieceWeight)

                ' A weight such as 15.4 rounds up to 16; 15.99 keeps the lookup value under 16, in
                ' line with this branch's condition.
                If DimensionalWeight = 16 Then DimensionalWeight = 15.99
            End If

            ' Ounce-priced pieces are reported under the UNDER keys rather than the DIMENSIONAL
            ' ones.
            IsDimensional = False
        Else
            If IsOversized Then
                WeightType = "OVERSIZED"
                ' Oversized pieces are priced by zone alone, so the weight passed to the lookup is
                ' 0.
                DimensionalWeight = 0
            Else
                ' DimensionalWeight keeps the pound figure from the helper, or 0 when cubic
                ' pricing skipped it.
                WeightType = "POUNDS"
            End If
        End If

        Try
            ' Fees are per piece and the same in every zone, so they are summed once before the
            ' zone loop; at most one length fee applies because NSFeeLength is only ever 0, 22 or
            ' 30.
            If NSFeeLength = 22 Then
                Fee += GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONSTANDARD_LENGTH_FEE_22IN"),
                                                        Le("FEE"), Le("0"), 0, soptions.MailingDate)
            ElseIf NSFeeLength = 30 Then
                Fee += GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONSTANDARD_LENGTH_FEE_30IN"),
                                                        Le("FEE"), Le("0"), 0, soptions.MailingDate)
            End If
            If NSFeeVolume Then
                Fee += GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONSTANDARD_VOLUME_FEE_2FT"),
                                                        Le("FEE"), Le("0"), 0, soptions.MailingDate)
            End If
            ' Only rows with a listOrder count. Each result row gives a zone, the sum of its
            ' listed prices and its piece count, and COUNT(*) is at least 1 per group, so the
            ' average below never divides by zero.
            sql = "SELECT [zone], sum([Price]) as totalPrice, count(*) as total FROM [addlist] WHERE NOT [listOrder] IS NULL GROUP BY [zone]"
            Using zcmd = New OleDb.OleDbCommand(sql, db.connection), zrs = zcmd.ExecuteReader
                PartCTotal = 0
                Dim nbrPiecesTotal As Integer = 0
                While zrs.Read
                    Dim zone As String = FVS(zrs, "zone")
                    Dim nbrPieces As Integer = FVI(zrs, "total")
                    nbrPiecesTotal += nbrPieces

                    ' Average listed price per piece in the zone, e.g. 4 pieces totalling 30.80
                    ' give 7.70.
                    totalArgamount = FVD(zrs, "totalPrice") / nbrPieces
                    ' The three non-cubic branches differ only in the report key prefix. Oversized
                    ' takes precedence over dimensional, and ounce-priced pieces fall to the last
                    ' branch because IsDimensional was cleared above.
                    If GetAnyNumber(soptions.CubicType) = 0 Then
                        If IsOversized Then
                            totalPP = GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONPRESORTED"), Le("OVERSIZED"), zone, 0,
                                                                       soptions.MailingDate)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_OVERSIZED_ZONE") & zone & Le("_RATE"), totalPP.ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_OVERSIZED_ZONE") & zone & Le("_NO_PIECE"), nbrPieces.ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_OVERSIZED_ZONE") & zone & Le("_SUB_TOTAL"), (totalPP * nbrPieces).ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_OVERSIZED_ZONE") & zone & Le("_DISCOUNT"), "0", False)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_OVERSIZED_ZONE") & zone & Le("_FEE"), (Fee * nbrPieces).ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_OVERSIZED_ZONE") & zone & Le("_TOTAL"), ((totalPP + Fee) * nbrPieces).ToString, True)
                        ElseIf IsDimensional Then
                            totalPP = GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONPRESORTED"), WeightType,
                                                                       zone, DimensionalWeight, soptions.MailingDate)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_DIMENSIONAL_ZONE") & zone & Le("_RATE"), totalPP.ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_DIMENSIONAL_ZONE") & zone & Le("_NO_PIECE"), nbrPieces.ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_DIMENSIONAL_ZONE") & zone & Le("_SUB_TOTAL"), (totalPP * nbrPieces).ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_DIMENSIONAL_ZONE") & zone & Le("_DISCOUNT"), "0", False)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_DIMENSIONAL_ZONE") & zone & Le("_FEE"), (Fee * nbrPieces).ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_DIMENSIONAL_ZONE") & zone & Le("_TOTAL"), ((totalPP + Fee) * nbrPieces).ToString, True)
                        Else
                            totalPP = GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONPRESORTED"), WeightType,
                                                                       zone, DimensionalWeight, soptions.MailingDate)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_UNDER_ZONE") & zone & Le("_RATE"), totalPP.ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_UNDER_ZONE") & zone & Le("_NO_PIECE"), nbrPieces.ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_UNDER_ZONE") & zone & Le("_SUB_TOTAL"), (totalPP * nbrPieces).ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_UNDER_ZONE") & zone & Le("_DISCOUNT"), "0", False)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_UNDER_ZONE") & zone & Le("_FEE"), (Fee * nbrPieces).ToString, True)
                            report.InsertValue(db, Le("COMMERCIAL_PARCELS_UNDER_ZONE") & zone & Le("_TOTAL"), ((totalPP + Fee) * nbrPieces).ToString, True)
                        End If
                    Else
                        ' Cubic pricing looks up the rate by the cubic value itself, and its keys
                        ' combine the cubic tier with the zone.
                        totalPP = GetUSGroundAdvantagePostagePrice(groundAdvantageTable, Le("NONPRESORTED"), Le("CUBIC"), zone,
                                                                   GetAnyNumber(soptions.CubicType), soptions.MailingDate)
                        report.InsertValue(db, Le("COMMERCIAL_PARCELS_CUBIC_") & ThetaCubic & Le("_ZONE") & zone & Le("_RATE"), totalPP.ToString, True)
                        report.InsertValue(db, Le("COMMERCIAL_PARCELS_CUBIC_") & ThetaCubic & Le("_ZONE") & zone & Le("_NO_PIECE"), nbrPieces.ToString, True)
                        report.InsertValue(db, Le("COMMERCIAL_PARCELS_CUBIC_") & ThetaCubic & Le("_ZONE") & zone & Le("_SUB_TOTAL"), (totalPP * nbrPieces).ToString, True)
                        report.InsertValue(db, Le("COMMERCIAL_PARCELS_CUBIC_") & ThetaCubic & Le("_ZONE") & zone & Le("_DISCOUNT"), "0", False)
                        report.InsertValue(db, Le("COMMERCIAL_PARCELS_CUBIC_") & ThetaCubic & Le("_ZONE") & zone & Le("_FEE"), (Fee * nbrPieces).ToString, True)
                        report.InsertValue(db, Le("COMMERCIAL_PARCELS_CUBIC_") & ThetaCubic & Le("_ZONE") & zone & Le("_TOTAL"), ((totalPP + Fee) * nbrPieces).ToString, True)
                    End If
                    ' Example: rate 7.20 and fee 0.50 for 4 pieces give 30.80 for the zone.
                    total = nbrPieces * (totalPP + Fee)
                    ' The check runs after the zone's entries were inserted. A mismatch therefore
                    ' leaves that zone's values in the report, skips the remaining zones, and
                    ' leaves PartCTotal holding only the earlier zones.
                    If SciRound(totalPP + Fee, 2) <> SciRound(totalArgamount, 2) Then
                        Return Lt("Postage Statement part C does not match data!") & Environment.NewLine & vbTab & Lt("Price:") & Space(1) & SciRound(totalPP, 2).ToString _
                            & Environment.NewLine & vbTab & Lt("Fee:") & Space(3) & SciRound(Fee, 2).ToString _
                            & Environment.NewLine & vbTab & Lt("Listed Price:") & Space(1) & SciRound(totalArgamount, 2).ToString _
                            & Environment.NewLine
                    End If
                    PartCTotal += total
                End While
                ' SciRound to 4 places is applied before the zero test, so leftover floating-point
                ' residue from the sums does not count as an amount.
                PartCTotal = SciRound(PartCTotal, 4)
                ' Summary entries are written only when the zones added a nonzero amount; the
                ' subtotal key depends on cubic versus weight pricing.
                If PartCTotal <> 0 Then
                    If GetAnyNumber(soptions.CubicType) = 0 Then
                        report.InsertValue(db, "COMMERCIAL_PARCELS_SUBTOTAL", CStr(PartCTotal), False)
                    Else
                        report.InsertValue(db, "COMMERICAL_CUBIC_PARTC_SUBTOTAL", CStr(PartCTotal), False)
                    End If
                    report.InsertValue(db, "COMMERCIAL_PART_C_TOTAL", CStr(PartCTotal), False)
                    ' The customer reference is appended only when one is set.
                    report.InsertValue(db, "PRODUCT_AND_VERSION_4", soptions.SoftwareCompany & ", " _
                                        & soptions.SoftwareName & " " & soptions.SoftwareVersion _
                                       & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
                End If
            End Using
            Return ""
        Catch ex As Exception
            ' Any exception from the fee lookups, the query or the report writes ends here; values
            ' already written stay in the report.
            Return Le("firstClassPostageStatementTablePartC Failed")
        End Try
    End Function
    ''' <summary>
    ''' Derives the billable pound weight from the piece's dimensions and ounce weight. It also sets
    ''' whether dimensional weight governs, whether girth plus longest side is oversized, and which
    ''' nonstandard length and volume fees apply; results leave only through the ByRef parameters.
    ''' </summary>
    Private Sub FindGroundAdvantageAdditionalInfo(ByRef soptions As USSortOptions,
                                                  ByRef IsDimensional As Boolean, ByRef DimensionalWeight As Double, ByRef IsOversized As Boolean, ByRef NSFeeLength As Integer, ByRef NSFeeVolume As Boolean)
        With soptions
            ' Rounded dimensions feed only the volume. The longest side and girth use raw values,
            ' so a length of 22.4 rounds to 22 here but still exceeds 22 for the length fee.
            Dim Length As Double = Math.Round(.PieceLength, 0)
            Dim Height As Double = Math.Round(.PieceHeight, 0)
            Dim thickness As Double = Math.Round(.PieceThickness, 0)
            Dim girth As Double
            Dim GreatestSide As Double = .PieceLength
            Dim VolumeInches As Double
            If .ParcelType = "RECTANGULAR" Then
                VolumeInches = Length * thickness * Height
            Else
                ' Non-rectangular shapes scale the box volume by 0.785.
                VolumeInches = Length * thickness * Height * 0.785
            End If

            ' Length starts as the longest side; each later check swaps in a larger side and
            ' rebuilds girth from the other two.
            If .ParcelType = "TUBEROLL" Then
                girth = .PieceThickness * Math.PI 'this defines the girth of a tuberolled article
            Else
                girth = 2 * (.PieceHeight + .PieceThickness) ' this first defines the girth of a normal parcel.
                If GreatestSide < .PieceHeight Then 'in this situation the greatest side is the height.
                    GreatestSide = .PieceHeight 'a new value for greatest side is defined.
                    girth = 2 * (.PieceLength + .PieceThickness) 'the girth is recalculated
                End If
                If GreatestSide < .PieceThickness Then ' in this situation the greatest side is the thickness
                    GreatestSide = .PieceThickness 'a new value for greatest side is defined
                    girth = 2 * (.PieceLength + .PieceHeight) 'the girth is recalculated.
                End If
                'at this point the greatest side and 2 times the other sides are defined. If greatest side is length then girth is 2 x height plus 2 x thickness.
            End If

            ' Starts as dimensional and is cleared below whenever actual weight governs.
            IsDimensional = True


            ' Example: a 20x12x10 rectangular piece has volume 2400, above 1728, giving
            ' Ceiling(2400/166)=15 pounds. An 80-ounce piece weighs Ceiling(80/16)=5, so 15 stands
            ' and the piece stays dimensional.
            If VolumeInches > 1728 Then
                DimensionalWeight = Ceiling(VolumeInches / 166)

                If DimensionalWeight < Ceiling(.PieceWeight / 16) Then
                    DimensionalWeight = Ceiling(.PieceWeight / 16)
                    IsDimensional = False
                End If
            Else
                ' Volumes up to 1728 always use actual weight rounded up to whole pounds, e.g. 9.3
                ' ounces gives 1.
                DimensionalWeight = Ceiling(.PieceWeight / 16)
                IsDimensional = False
            End If

            ' Caps at 70 whichever weight won.
            If DimensionalWeight > 70 Then DimensionalWeight = 70

            ' A longest side over 30 takes the 30 fee, and over 22 up to 30 the 22 fee; exactly 22
            ' gets none.
            If GreatestSide > 30 Then
                NSFeeLength = 30
            ElseIf GreatestSide > 22 Then
                NSFeeLength = 22
            Else : NSFeeLength = 0
            End If

            ' Volume above 3456 sets the volume fee; the 2400 example does not.
            NSFeeVolume = VolumeInches > 3456


            ' For the example, girth 2*(12+10)=44 plus 20 is 64, not over 108.
            IsOversized = girth + GreatestSide > 108
        End With

    End Sub


End Module
