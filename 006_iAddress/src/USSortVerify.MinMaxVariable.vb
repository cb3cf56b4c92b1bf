' Checks every bundle against piece-count size limits and lists each violation as one line of
' text. The query joins address rows to their bundle and pallet, drops excluded bundle kinds, and
' gives one row per bundle with its summed weight and thickness. Rows are sorted by bundle type,
' then destination, then pieces from most to fewest. The loop works out each bundle's limits from
' its average piece size, weight and mail class, and reports bundles that are too big or short.
' Destination totals are kept as a running sum and passed to CheckDestinationMinimum whenever the
' destination changes, and once more at the end. Option Compare Text makes every string equality
' test here ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Math
Partial Module USSortVerify
    ''' <summary>
    ''' +==========================+
    ''' | Is Piece Size In Bounds? |
    ''' +==========================+
    ''' 
    ''' Put together a LINQ statement to group the pallets by with the 
    ''' bundles under each destination, then calculate the thickness & 
    ''' pieces of each bundle to see if it meets the minimum/maximum rules.
    '''</summary>
    Private Function IsValidMinMaxVariable(ByRef dtm As DTManager, ByRef soptions As USSortOptions) As String

        ' Collects one line per violation. Each query group is one bundle, so the sums add up the
        ' weight and thickness of the address rows in that bundle.
        Dim msgFinal As New System.Text.StringBuilder("")

        'Test min/max - Group by destination
        Dim results = From a In dtm.Addlist _
                      Join b In dtm.Bundle On a.Field(Of Integer)("PALLET") Equals b.Field(Of Integer)("PALLET_ID") _
                          And a.Field(Of Integer)("TRAY_NUM") Equals b.Field(Of Integer)("TRAY_NUM") _
                          And a.Field(Of Integer)("BundleNum") Equals b.Field(Of Integer)("BundleNum") _
                      Join p In dtm.Pallet On b.Field(Of Integer)("Pallet_ID") Equals p.Field(Of Integer)("Pallet_ID") _
                      Where b.Field(Of String)("Group_Pack_Indicator") <> "C" AndAlso b.Field(Of String)("FIRM") <> "Y" _
                      AndAlso (b.Field(Of String)("BunType") <> "OMX" AndAlso b.Field(Of String)("BunType") <> "MADC" _
                      AndAlso b.Field(Of String)("BunType") <> "MNDC" AndAlso b.Field(Of String)("BunType") <> "MAAD" AndAlso b.Field(Of String)("BunType") <> "FIRM") _
                      Group By palletID = b.Field(Of Integer)("Pallet_ID"), _
                               trayNum = b.Field(Of Integer)("TRAY_NUM"), _
                               bundleNum = b.Field(Of Integer)("BundleNum"), _
                               bunType = b.Field(Of String)("BunType"), _
                               pkgDest = b.Field(Of String)("PKG_DEST"), _
                               presortPieces = b.Field(Of Integer)("Presort_Pieces"), _
                               courtesy = p.Field(Of String)("Courtesy") Into Group _
                      Order By bunType, pkgDest, presortPieces Descending, palletID, trayNum, bundleNum _
                      Select New ValidMinMaxResult With {.PalletID = palletID, .TrayNum = trayNum, .BundleNum = bundleNum,
                          .BunType = bunType, .PkgDest = pkgDest, .PresortPieces = presortPieces, .Courtesy = courtesy,
                          .BundleWeight = Group.Sum(Function(g) g.a.Field(Of Double)("US_WEIGHT_OZ")),
                          .BundleThickness = Group.Sum(Function(g) g.a.Field(Of Double)("US_THICKNESS_IN"))}

        ' Holds the destination of the run being processed, not an error. Because sorting is by
        ' type first, a destination with two bundle types forms two runs.
        Dim ErrString As String = String.Empty
        Dim lastbundleType As String = String.Empty
        ' True once a destination has had one short bundle. Only the short bundles after that one
        ' are reported.
        Dim isBadCourt As Boolean = False
        ' These carry the running piece total and the last bundle's limits for the destination
        ' being built, so it can be checked when it closes.
        Dim destPresortPieces As Long = 0
        Dim lastUsMinIn10 As Integer = 0
        Dim lastUsMin As Integer = 0
        Dim lastUsAveIn As Integer = 0
        Dim lastCourtesy As String = String.Empty

        For Each v In results
            Dim usAveIn As Integer = 0
            Dim maxFSS As Integer = 0
            Dim minFSS As Integer = 0

            Dim usMinIn As Integer = 0
            Dim usMaxIn As Integer = 0
            Dim usMinIn10 As Integer = 0
            Dim usMaxIn10 As Integer = 0
            Dim usMin As Integer = 0
            Dim bundleTotalThickness As Double = 0.0

            'Get the bundle thickness by dividing the total thickness by the number of pieces. This
            'helps us get an average piece thickness within the bundle.
            Dim piSize As Double = v.BundleThickness / v.PresortPieces
            ' Per-piece weight in ounces. Pieces and thickness must be nonzero: a zero gives
            ' Infinity or NaN, and Convert.ToInt32 throws OverflowException on those.
            Dim bundleweight As Double = v.BundleWeight / v.PresortPieces

            ' These are piece counts that fill 4, 6 and 8 inches. For example, 3.0 in over 30
            ' pieces gives piSize 0.1, so the counts are 40, 60 and 80.
            Dim maxThicknessLessThan4 As Integer = Convert.ToInt32(Floor(4 / piSize))

            Dim maxBundleIn10 As Integer = 0

            Dim maxBundleIn As Integer = Convert.ToInt32(Floor(6 / piSize))

            Dim maxThicknessLessThan8 As Integer = Convert.ToInt32(Floor(8 / piSize))


            Dim bunDest As String = v.PkgDest
            Dim bunType As String = v.BunType
            Dim bunPresort As Integer = v.PresortPieces
            ' Groups(0).Max replaces the 6-inch count only when it falls between the 6- and 8-inch
            ' counts. With 60 and 80, a value of 70 is used, while 50 or 90 leave 60.
            Dim groupMax As Integer = soptions.Groups(0).Max

            'Check max thickness.
            If groupMax >= maxBundleIn AndAlso groupMax <= maxThicknessLessThan8 Then
                maxBundleIn = groupMax
            End If

            ' Caps the bundle at 20 lb (320 oz), counted in pieces. At 8 oz per piece, 60 pieces
            ' weigh 30 lb, so the cap becomes 320/8 = 40 pieces. At 2 oz per piece, 60 pieces
            ' weigh 7.5 lb, so 60 is kept.
            If ((maxBundleIn * bundleweight) / 16) > 20 Then
                bundleTotalThickness = 320.0 / bundleweight
            Else
                bundleTotalThickness = maxBundleIn
            End If

            ' Gives the smaller of 10 and the pieces in 10 lb (160 oz). For example, 20 oz per
            ' piece gives 8, and 2 oz gives 80, so 10 is used.
            If 160.0 / bundleweight < 10.0 Then
                maxBundleIn10 = Convert.ToInt32(Floor(160 / bundleweight))
            Else
                maxBundleIn10 = 10
            End If

            ' minFSS is the piece count that fills 6.5 inches, rounded up (65 at piSize 0.1). FSS
            ' bundles above it are reported. Classes not listed here leave these values at 0.
            If soptions.MailClass = 102 OrElse soptions.MailClass = 104 Then
                usMinIn10 = 6
                usMinIn = 6
                minFSS = Convert.ToInt32(Ceiling(6.5 / piSize))
            ElseIf soptions.MailClass = 101 Then
                usMinIn10 = 10
                usMinIn = 10
                minFSS = Convert.ToInt32(Ceiling(6.5 / piSize))
            ElseIf soptions.MailClass = 103 Then
                usMinIn10 = maxBundleIn10
                usMinIn = maxBundleIn10
                minFSS = Convert.ToInt32(Ceiling(6.5 / piSize))
            End If

            ' maxFSS is the weight-capped piece count from above, truncated. It limits pallet
            ' bundles that are not courtesy bundles.
            If soptions.MailClass = 102 OrElse soptions.MailClass = 104 Then
                usAveIn = 6
                'Average FSS pieces per bundle
                maxFSS = Convert.ToInt32(Floor(bundleTotalThickness))
            ElseIf soptions.MailClass = 101 Then
                usAveIn = 10
                maxFSS = Convert.ToInt32(Floor(bundleTotalThickness))
            ElseIf soptions.MailClass = 103 Then
                usAveIn = maxBundleIn10
                maxFSS = Convert.ToInt32(Floor(bundleTotalThickness))
            End If

            If soptions.MailClass = 100 Then
                usMaxIn10 = 10
                usMaxIn = Convert.ToInt32(Floor(bundleTotalThickness))
            ElseIf soptions.MailClass = 103 OrElse soptions.MailClass = 104 Then
                usMaxIn10 = 6
                usMaxIn = Convert.ToInt32(Floor(bundleTotalThickness))
            ElseIf soptions.MailClass = 101 Then
                '1/27/2011 #118148
                'Changed the request to specify 15 instead of 10. It is important to realize
                'that Max is always specified in inches and Min might be in pieces so it does.
                'not make sense to compare it to max.
                If soptions.PieceType = "FLAT" Then
                    ' For class 101 flats, a 5DG or 5DGS bundle of pieces at most 5 oz each gets
                    ' 15. Every other case gets 10.
                    If bunType = "5DG" OrElse bunType = "5DGS" Then
                        If bundleweight <= 5.0 Then
                            usMaxIn10 = 15
                        Else
                            usMaxIn10 = 10
                        End If
                    Else
                        usMaxIn10 = 10
                    End If
                Else
                    usMaxIn10 = 10
                End If

                usMaxIn = Convert.ToInt32(Floor(bundleTotalThickness))
            ElseIf soptions.MailClass = 103 Then
                usMaxIn10 = maxBundleIn10
                usMaxIn = Convert.ToInt32(Floor(bundleTotalThickness))
            End If

            ' Keeps usMaxIn10 from before the clamp below, to be passed to the destination check.
            usMin = usMaxIn10

            'Now use Presort-specific values for min #pieces within a bundle and below, where appropriate
            If usMaxIn10 > usMaxIn Then
                ' Each minimum is clamped so it never exceeds its matching maximum. For example, a
                ' minimum of 10 with a maximum of 8 becomes 8.
                usMaxIn10 = usMaxIn
            End If

            If usAveIn > maxFSS Then
                usAveIn = maxFSS
            End If

            If usMinIn > minFSS Then
                usMinIn = minFSS
            End If

            ' Clears the short-bundle flag at a new destination. This happens before ErrString
            ' moves on at the end of the loop.
            If ErrString <> bunDest Then
                isBadCourt = False
            End If

            ' Bundles are sorted with the most pieces first, so the first short bundle flagged is
            ' the largest of the short ones. Any further short bundle in the same destination is
            ' reported.
            If bunType = "FSS" Then
                If bunPresort > minFSS Then
                    msgFinal.AppendLine(String.Format("Bundle exceeds the maximum FSS size of {0}.", minFSS))
                ElseIf bunPresort < usMinIn Then
                    If isBadCourt Then
                        msgFinal.AppendLine(String.Format("An FSS bundle that is less than the minimum of {0} but not the last bundle in the destination. [Dest: {1}] [Type: {2}]", usMinIn, bunDest, bunType))
                    Else
                        isBadCourt = True
                    End If
                End If
            Else
                ' Courtesy bundles, and all bundles when not bundling on pallets, use usMaxIn and
                ' usMaxIn10. Other pallet bundles use maxFSS and usAveIn. Letter CRD bundles are
                ' also capped at the 4-inch count.
                If v.Courtesy = "Y" OrElse soptions.BundlesOnPallets = False Then
                    'Courtesy bundles or we are not bundling on pallets
                    If bunType = "CRD" AndAlso soptions.PieceType = "LETTER" AndAlso bunPresort > maxThicknessLessThan4 Then
                        msgFinal.AppendLine(String.Format("CR Bundle exceeds maximum size of {0}.", maxThicknessLessThan4))
                    ElseIf bunPresort > usMaxIn Then
                        msgFinal.AppendLine(String.Format("Bundle exceeds maximum size of {0} ({1}).", usMaxIn, bunDest))
                    End If

                    If bunPresort < usMaxIn10 Then
                        If isBadCourt Then
                            msgFinal.AppendLine(String.Format("A bundle that is less than the minimum of {0} but not the last bundle in the destination. [Dest: {1}] [Type: {2}]", usMaxIn10, bunDest, bunType))
                        Else
                            isBadCourt = True
                        End If
                    End If
                Else
                    'Logic to produce error message for carrier route bundles.
                    If (bunType = "CRD" AndAlso soptions.PieceType = "LETTER" AndAlso bunPresort > maxThicknessLessThan4) OrElse bunPresort > maxFSS Then
                        msgFinal.AppendLine(String.Format("Carrier Route Bundle exceeds maximum size of {0}.", maxFSS))
                    End If

                    If bunPresort < usAveIn Then
                        If isBadCourt Then
                            msgFinal.AppendLine(String.Format("A bundle that is less than the minimum of {0} but not the last bundle in the destination. [Dest: {1}] [Type: {2}]", usAveIn, bunDest, bunType))
                        Else
                            isBadCourt = True
                        End If
                    End If
                End If
            End If

            ' A change of destination closes the previous one. Its total is checked against limits
            ' kept from its own last bundle.
            If ErrString <> bunDest Then 'New Dest
                ' On the first bundle this runs with an empty destination and a zero total.
                ' lastbundleType holds the first bundle type of the closing destination, while the
                ' other values come from its last bundle.
                CheckDestinationMinimum(msgFinal, destPresortPieces, lastbundleType, lastCourtesy, soptions.BundlesOnPallets, lastUsMinIn10, lastUsMin, lastUsAveIn, ErrString)

                ' Restart the running total and type for the new destination.
                destPresortPieces = bunPresort
                lastbundleType = v.BunType
                ErrString = bunDest
            Else
                destPresortPieces += bunPresort
            End If

            ' Saved after the check above so the next destination change passes this bundle's
            ' limits, not the new bundle's.
            lastUsMinIn10 = usMinIn10
            lastUsMin = usMin
            lastUsAveIn = usAveIn
            lastCourtesy = v.Courtesy
        Next

        ' Close the last destination.
        CheckDestinationMinimum(msgFinal, destPresortPieces, lastbundleType, lastCourtesy, soptions.BundlesOnPallets, lastUsMinIn10, lastUsMin, lastUsAveIn, ErrString)

        ' Returns an empty string when no bundle or destination produced a message.
        Return msgFinal.ToString
    End Function
End Module
