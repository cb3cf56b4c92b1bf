' Verifies a sorted mailing before it is submitted. Ground Advantage mailings are checked locally
' and all other classes are checked by the wrapped USPaveVerify. The local check runs in three
' steps. First it recomputes the piece's cubic category or billable weight and size flags from the
' options. Next it loads that date's fees and zone prices from US_POSTAGE_VERIFY.mdb. Last it
' walks the addlist rows in ListOrder, checking that zones never decrease and that every price
' matches. Every path returns "V" on success or a readable message, and Option Compare Text makes
' all string comparisons here case-insensitive.
Option Compare Text

Imports USPaveCLI

Public Class USPaveVerifyVB
    Implements IDisposable
    ''' <summary>
    ''' Set by the first Dispose call, whether or not disposing is True, so any later call skips
    ''' releasing uspv.
    ''' </summary>
    Private disposedValue As Boolean
    ''' <summary>
    ''' Owned by this instance: created in the constructor and released only through Dispose(True).
    ''' </summary>
    Private ReadOnly uspv As USPaveVerify

    ''' <summary>
    ''' vbCallback is reached through the type name, so it is shared: each new instance replaces the
    ''' progress delegate used by every USPaveVerify.
    ''' </summary>
    Public Sub New(ByRef _parent As USSort)
        uspv = New USPaveVerify
        USPaveVerify.vbCallback = New USPaveStatusCallback(AddressOf _parent.DelegatePBarSub)
    End Sub

    ''' <summary>
    ''' For Ground Advantage the xmlString is ignored; for any other class soptions and mdo only
    ''' pick the route.
    ''' </summary>
    Public Function DoExecute(ByVal xmlString As String, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        'Ground Advantage verification process is different and is not done on the server
        If soptions.MailClass = MailingUS.MailClass.USGroundAdvantage Then
            Return DoSortVerify(soptions, mdo)
        End If
        Return uspv.doExecute(xmlString)
    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                uspv.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only Ground Advantage has a local check; any other class returns "V" without checking
    ''' anything.
    ''' </summary>
    Private Function DoSortVerify(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        Select Case soptions.MailClass
            Case MailingUS.MailClass.USGroundAdvantage
                Return DoSortVerifyGroundAdvantage(soptions, mdo)
            Case Else
                Return "V"
        End Select
    End Function

    ''' <summary>
    '''     Verifying that the cubic category and zones are corect.
    '''     Main use of this function is to ensure nothing changed during the sort process.
    ''' </summary>

    Private Function DoSortVerifyGroundAdvantage(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        ' The piece type is checked before any progress update or database access, so other piece
        ' types fail at once.
        If soptions.PieceType <> "PARCEL" Then Return Lt("USPS Ground Advantage is applicable only for parcels")

        SetPBar(Lt("Verifying Ground Advantage - Start up"))

        ' Stays empty when the piece is not cubic-eligible; both empty and "0" send the code to
        ' the weight-based path at 133.
        Dim cubic As String = String.Empty
        ' Billable pounds, set only in the non-cubic branch and used at 246 and 255 to pick the
        ' price row.
        Dim dRoundUp As Double
        Dim iOversized As Boolean
        ' Either 0, 22 or 30; this picks which nonstandard length fee row is applied at 224 or
        ' 228.
        Dim nonStandardLength As Integer = 0
        Dim iVolume_2Cfloot As Boolean = False

        With soptions
            'Verify parcel piece dimentions for cubic and determine cubic price category
            If .ParcelType = "RECTANGULAR" OrElse .ParcelType = "NONRECTANGULAR" OrElse .ParcelType = "SOFTPACK" Then
                ' Weight is in ounces, as the division by 16 below shows, so 320 means 20 pounds,
                ' and each side must be at most 18 inches.
                If .PieceWeight <= 320 AndAlso .PieceLength <= 18 AndAlso .PieceHeight <= 18 AndAlso .PieceThickness <= 18 Then
                    ' Each side is cut down to a quarter inch: 10.3 gives Floor(41.2) = 41, then
                    ' 41 / 4 = 10.25.
                    Dim Length = Floor(.PieceLength * 4) / 4
                    Dim Thickness = Floor(.PieceThickness * 4) / 4
                    Dim Height = Floor(.PieceHeight * 4) / 4

                    If .ParcelType = "RECTANGULAR" OrElse .ParcelType = "NONRECTANGULAR" Then
                        ' Cubic inches are divided by 1728 and then rounded up to a tenth. For
                        ' example, 10.25 x 8 x 6 = 492, and 492 / 1728 = 0.2847, which gives
                        ' Ceiling(2.847) / 10 = 0.3.
                        Dim cubicFoot = Length * Thickness * Height / 1728
                        cubicFoot = Ceiling(cubicFoot * 10) / 10 'USPS rules

                        ' A result above one cubic foot sets "0", meaning the piece is not
                        ' cubic-priced.
                        If cubicFoot > 1 Then
                            cubic = "0"
                        Else
                            ' A zero result only happens when a side floors to 0, that is, when it
                            ' is under a quarter inch.
                            If cubicFoot = 0 Then cubicFoot = 0.1 '0.1 smallest allowed

                            ' InvariantCulture with F1 yields text such as "0.3" regardless of
                            ' locale; the same text is matched against the Cubic column at 261.
                            cubic = cubicFoot.ToString("F1", System.Globalization.CultureInfo.InvariantCulture)
                        End If
                    ' Soft packs are tiered on length plus thickness only, and height is ignored.
                    ' For example, 10 + 8 = 18 gives "0.2", and anything above 36 gives "0".
                    ElseIf .ParcelType = "SOFTPACK" Then
                        Dim lengthPlusThickness = Length + Thickness
                        If lengthPlusThickness <= 16 Then
                            cubic = "0.1"
                        ElseIf lengthPlusThickness <= 21 Then
                            cubic = "0.2"
                        ElseIf lengthPlusThickness <= 24 Then
                            cubic = "0.3"
                        ElseIf lengthPlusThickness <= 26 Then
                            cubic = "0.4"
                        ElseIf lengthPlusThickness <= 28 Then
                            cubic = "0.5"
                        ElseIf lengthPlusThickness <= 30 Then
                            cubic = "0.6"
                        ElseIf lengthPlusThickness <= 32 Then
                            cubic = "0.7"
                        ElseIf lengthPlusThickness <= 34 Then
                            cubic = "0.8"
                        ElseIf lengthPlusThickness <= 35 Then
                            cubic = "0.9"
                        ElseIf lengthPlusThickness <= 36 Then
                            cubic = "1.0"
                        Else
                            cubic = "0"
                        End If
                    End If
                End If
            End If
            ' The values are compared as numbers, not text; any difference from the category
            ' stored in the options stops the check.
            If GetAnyNumber(cubic) <> GetAnyNumber(.CubicType) Then
                Return Lt("USPS Ground Advantage cubic price category did not match:") &
                        vbNewLine & Lt("Expected:") & Space(1) & cubic &
                        vbNewLine & Lt("Actual:") & Space(1) & .CubicType
            End If
            ' The weight path rounds each side to a whole inch with banker's rounding, so 10.5
            ' becomes 10 and 11.5 becomes 12.
            If GetAnyNumber(cubic) = 0 OrElse String.IsNullOrWhiteSpace(cubic) Then
                cubic = String.Empty

                Dim length As Double = Math.Round(.PieceLength, 0)
                Dim Height As Double = Math.Round(.PieceHeight, 0)
                Dim Thickness As Double = Math.Round(.PieceThickness, 0)
                Dim cubicFoot As Double
                ' Despite its name, cubicFoot holds cubic inches here; non-rectangular pieces are
                ' scaled by 0.785.
                If .ParcelType = "RECTANGULAR" Then
                    cubicFoot = length * Thickness * Height
                Else
                    cubicFoot = length * Thickness * Height * 0.785
                End If
                'Calculating Cubic
                If cubicFoot > 1728 Then
                    ' Above 1728 cubic inches the billed pounds are the greater of Ceiling(volume
                    ' / 166) and actual pounds. For example, 20 x 20 x 10 = 4000 gives 25, and 80
                    ' oz gives 5, so 25 is billed.
                    dRoundUp = Ceiling(cubicFoot / 166)
                    If dRoundUp < Ceiling(.PieceWeight / 16) Then dRoundUp = Ceiling(.PieceWeight / 16)
                Else
                    ' Actual ounces are rounded up to pounds, so 17 oz bills as 2.
                    dRoundUp = Ceiling(.PieceWeight / 16)
                End If
                ' Billed pounds are capped at 70, so a single Weight_Pounds row is always looked
                ' up at 70 or below.
                If dRoundUp > 70 Then dRoundUp = 70

                Dim length_GreaterOf As Double
                Dim LengthGirth As Double

                ' The longest side is tracked and the girth is twice the sum of the other two
                ' sides. For TUBEROLL the length stays PieceLength and the girth is the
                ' circumference.
                length_GreaterOf = .PieceLength
                If soptions.ParcelType = "TUBEROLL" Then
                    'Roll
                    LengthGirth = .PieceThickness * Math.PI
                Else
                    'Square
                    'Length + Width + Height + Girth cannot be over 130
                    LengthGirth = (2 * (.PieceHeight + .PieceThickness))
                    ' Each longer side found replaces the current longest, and the girth is
                    ' recomputed from the remaining two sides.
                    If (length_GreaterOf < .PieceHeight) Then
                        length_GreaterOf = .PieceHeight
                        LengthGirth = (2 * (.PieceLength + .PieceThickness))
                    End If
                    If (length_GreaterOf < .PieceThickness) Then
                        length_GreaterOf = .PieceThickness
                        LengthGirth = (2 * (.PieceLength + .PieceHeight))
                    End If
                End If
                'Checking for greater length
                'The maximum size allowed for a parcel piece
                '108 = 36 + 2(18+18)
                'The max length  of an item can be is 36 inches.
                'The girth of the item can be no more than 108 inches.
                '130 = 22 + 2(54)
                '130 = 32 + 2(48)
                '130 = 39 + 2(39)
                '130 = 30 + 2(50)
                '130 = 29 + 2(50.5)
                '130 = 50 + 2(40)
                '130 = 45 + 2(42.5)
                '130 = 20.5 + 2(54.75)
                '130 = 31.75 + 2(49.125)
                '130 = 33.5 + 2(48.25)
                If length_GreaterOf > 30 Then
                    ' A longest side over 30 picks the 30-inch fee, and one over 22 up to 30 picks
                    ' the 22-inch fee.
                    nonStandardLength = 30
                ElseIf length_GreaterOf > 22 Then
                    nonStandardLength = 22
                End If
                ' More than 3456 cubic inches, which is twice 1728, adds the volume fee.
                If cubicFoot > 3456 Then
                    iVolume_2Cfloot = True
                End If
                ' For example, 40 + 2(20 + 20) = 120, so the piece is oversized but allowed; a
                ' total over 130 is rejected outright.
                If LengthGirth + length_GreaterOf > 130 Then
                    Return Lt("Piece is larger than what qualifies for oversized.")
                End If
                If LengthGirth + length_GreaterOf > 108 Then
                    iOversized = True
                End If
            End If
        End With

        ' The fees stay 0 unless a matching row exists and its flag was set, so pieces without the
        ' condition pay no fee.
        Dim nonStandardLengthFee = 0.0
        Dim nonStandardVolumeFee2Cf = 0.0
        ' The keys are zones 1 to 9, all filled from a single price row.
        Dim priceByDistanceZone As New Dictionary(Of Integer, Double)
        Dim sqlCmd As String

        MovePBarCaption(0, Lt("Verifying Ground Advantage - Loading Pricing Data"))

        ' Rates are limited to rows whose validFrom and validTo bracket the mailing date; the
        ' yyyy-MM-dd text sorts in the same order as dates.
        Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "US_POSTAGE_VERIFY.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            'SortType = 'NONSTANDARD_LENGTH_FEE_22IN', 'NONSTANDARD_LENGTH_FEE_30IN', 'NONSTANDARD_VOLUME_FEE_2FT' and so on ...
            'But SortType = 'OVERSIZED' is not used here
            sqlCmd = "SELECT SortType, Fee FROM GroundAdvantage WHERE Fee IS NOT NULL AND validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") &
                        "' AND validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"

            Using gcmd = New OleDb.OleDbCommand(sqlCmd, db.connection)
                Using grsData = gcmd.ExecuteReader
                    While grsData.Read
                        ' If several rows share a SortType, the last one read sets the fee.
                        Select Case FVS(grsData, "SortType")
                            Case Le("NONSTANDARD_LENGTH_FEE_22IN")
                                If nonStandardLength = 22 Then
                                    nonStandardLengthFee = FVD(grsData, "Fee")
                                End If
                            Case Le("NONSTANDARD_LENGTH_FEE_30IN")
                                If nonStandardLength = 30 Then
                                    nonStandardLengthFee = FVD(grsData, "Fee")
                                End If
                            Case Le("NONSTANDARD_VOLUME_FEE_2FT")
                                If iVolume_2Cfloot = True Then
                                    nonStandardVolumeFee2Cf = FVD(grsData, "Fee")
                                End If
                        End Select
                    End While
                End Using

            End Using

            ' The price row is picked in this order: oversized first, then the ounce table for
            ' pieces under a pound, then the pound row, and otherwise the cubic row.
            If String.IsNullOrWhiteSpace(cubic) Then
                If iOversized = True Then
                    sqlCmd = "SELECT Zone1, Zone2, Zone3, Zone4, Zone5, Zone6, Zone7, Zone8, Zone9" &
                             " FROM GroundAdvantage WHERE SortType='OVERSIZED' AND validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") &
                             "' AND validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"
                ElseIf dRoundUp = 1 And soptions.PieceWeight < 16.0 Then
                    ' The ORDER BY ASC plus a single Read takes the smallest ounce row at or above
                    ' the weight; 15.2 oz rounds to 16, which becomes 15.99.
                    Dim dWeightOz = Ceiling(soptions.PieceWeight)
                    If dWeightOz = 16 Then dWeightOz = 15.99
                    sqlCmd = "SELECT Zone1, Zone2, Zone3, Zone4, Zone5, Zone6, Zone7, Zone8, Zone9 FROM GroundAdvantage" &
                             " WHERE Val(IIF(IsNull(Weight_Ounces),'0',Weight_Ounces)) >= " & dWeightOz.ToString &
                             " AND validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") &
                             "' AND validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") &
                             "' ORDER BY Val(IIF(IsNull(Weight_Ounces),'0',Weight_Ounces)) ASC"
                Else
                    ' Weight_Pounds is compared as text, so 25 becomes '25'.
                    sqlCmd = "SELECT Zone1, Zone2, Zone3, Zone4, Zone5, Zone6, Zone7, Zone8, Zone9" &
                             " FROM GroundAdvantage WHERE Weight_Pounds = '" & dRoundUp.ToString &
                             "' AND validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") &
                             "' AND validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"
                End If
            Else
                sqlCmd = "SELECT Zone1, Zone2, Zone3, Zone4, Zone5, Zone6, Zone7, Zone8, Zone9" &
                         " FROM GroundAdvantage WHERE Cubic = '" & cubic &
                         "' AND validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") &
                         "' AND validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"
            End If

            Using gcmd = New OleDb.OleDbCommand(sqlCmd, db.connection)
                Using grsData = gcmd.ExecuteReader
                    ' Only the first row is read; if no row exists the dictionary stays empty.
                    If grsData.Read Then
                        priceByDistanceZone.Add(1, FVD(grsData, "Zone1"))
                        priceByDistanceZone.Add(2, FVD(grsData, "Zone2"))
                        priceByDistanceZone.Add(3, FVD(grsData, "Zone3"))
                        priceByDistanceZone.Add(4, FVD(grsData, "Zone4"))
                        priceByDistanceZone.Add(5, FVD(grsData, "Zone5"))
                        priceByDistanceZone.Add(6, FVD(grsData, "Zone6"))
                        priceByDistanceZone.Add(7, FVD(grsData, "Zone7"))
                        priceByDistanceZone.Add(8, FVD(grsData, "Zone8"))
                        priceByDistanceZone.Add(9, FVD(grsData, "Zone9"))
                    End If
                End Using
            End Using
        End Using

        ' currentZone holds the highest zone seen so far, and currentOrder counts the rows read so
        ' the progress bar can be updated.
        Dim currentZone = 0
        Dim currentOrder = 0
        Dim sqlcnt As Integer = 0

        Using db As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            sqlCmd = "SELECT count(*) as [cnt] FROM [addlist] WHERE [ListOrder] is not null"
            Using gcmd = New OleDb.OleDbCommand(sqlCmd, db.connection)
                Using grsData = gcmd.ExecuteReader
                    If grsData.Read Then
                        sqlcnt = FVI(grsData, "cnt")
                    End If
                End Using
            End Using
            ' An empty count stops the check here, so the division at 306 never divides by zero.
            If sqlcnt = 0 Then
                Return Lt("No sorted records to verify")
            End If

            sqlCmd = "SELECT * FROM [addlist] WHERE [ListOrder] is not null ORDER BY [ListOrder]"
            Using gcmd = New OleDb.OleDbCommand(sqlCmd, db.connection)
                Using grsData = gcmd.ExecuteReader
                    While grsData.Read
                        ' Progress is updated every 1000 rows; for example, row 2000 of 5000 shows
                        ' 40.
                        If currentOrder Mod 1000 = 0 Then
                            MovePBarCaption(Floor(CDbl(currentOrder) / CDbl(sqlcnt) * 100), Lt("Verifying Ground Advantage - Verifying:") & Space(1) & Floor(CDbl(currentOrder) / CDbl(sqlcnt) * 100).ToString)
                        End If
                        ' Zones must never decrease along ListOrder, and the first drop is
                        ' reported with its ListOrder.
                        If currentZone > FVI(grsData, "Zone") Then Return Lt("Zone is out of sequence") & vbNewLine &
                            Lt("List Order:") & Space(1) & FVS(grsData, "ListOrder")

                        If currentZone < FVI(grsData, "Zone") Then
                            currentZone = FVI(grsData, "Zone")
                        End If

                        ' The running zone only rises, so this catches leading rows whose zone is
                        ' 0.
                        If currentZone = 0 Then
                            Return Lt("Invalid zone for sorted piece") & vbNewLine &
                            Lt("List Order:") & Space(1) & FVS(grsData, "ListOrder")
                        End If

                        Dim zoneFee As Double
                        If priceByDistanceZone.ContainsKey(currentZone) Then
                            zoneFee = priceByDistanceZone(currentZone)
                        End If

                        ' The expected price is the zone price plus both fees, for example 8.5 + 4
                        ' + 0 = 12.5, compared at 4 decimals so tiny float differences are
                        ' ignored.
                        Dim actualPrice As Double = zoneFee + nonStandardLengthFee + nonStandardVolumeFee2Cf
                        If Math.Round(actualPrice, 4) <> Math.Round(FVD(grsData, "price"), 4) Then
                            Return Lt("Price does not match for piece") & vbNewLine &
                                    Lt("List Order:") & Space(1) & FVS(grsData, "ListOrder") & vbNewLine &
                                    Lt("Expected:") & Space(1) & zoneFee.ToString & Le("+") & nonStandardLengthFee.ToString & Le("+") & nonStandardVolumeFee2Cf & Le("=") & actualPrice.ToString & vbNewLine &
                                    Lt("Actual:") & Space(1) & FVD(grsData, "price")
                        End If

                        currentOrder += 1
                    End While
                End Using
            End Using
        End Using

        ' Reaching this line means every sorted row passed the zone order and price checks.
        Return "V"
    End Function
End Class
