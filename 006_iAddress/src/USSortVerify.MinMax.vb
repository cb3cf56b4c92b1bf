' Checks a presorted mail job's bundle sizes against minimum and maximum piece counts and returns
' every problem found as text, one message per line. Limits come from piece thickness, piece
' weight and mail class. Destination totals are summed from tray rows with no bundle number.
' Bundles are then walked in bundle-type and destination order. Each bundle is checked for size,
' and when the destination changes, and once more after the loop, CheckDestinationMinimum checks
' the total of the destination just finished. With Option Compare Text, literal tests such as
' "FSS" or "Y" ignore case.
Option Compare Text
Imports System.Text
Partial Module USSortVerify

    ''' <summary>
    ''' When SimpleVariablePiece is set, all checking is handed to IsValidMinMaxVariable and nothing
    ''' below runs.
    ''' </summary>
    Private Function IsValidMinMax(ByRef dtm As DTManager, ByRef soptions As USSortOptions) As String

        If soptions.SimpleVariablePiece = True Then
            Return IsValidMinMaxVariable(dtm, soptions)
        End If
        Dim results As New StringBuilder("")
        Dim bunMin As Integer = 0
        Dim parMin As Integer = 0
        Dim palMin As Integer = 0
        Dim palMinVar As Integer = 0
        Dim fssMin As Integer = 0
        Dim fssMax As Integer = 0
        Dim bunMax As Integer = 0
        Dim parMax As Integer = 0

        Dim palLetterMax As Double = 0

        ' Pieces that fit in 4 units of thickness; at thickness 0.25 this is 16.
        Dim firmMax As Integer = Math.Floor(4 / soptions.PieceThickness)

        Dim firmMaxLetter As Integer = Math.Floor(8 / soptions.PieceThickness)
        ' Dividing by 16 converts the ounce weight of a full tray to pounds. For example,
        ' thickness 0.04 gives 200 pieces, and at weight 2 that is 25 pounds, so the cap becomes
        ' 320 / 2 = 160 pieces.
        If ((firmMaxLetter * soptions.PieceWeight) / 16) > 20 Then
            palLetterMax = 320 / soptions.PieceWeight 'don't exceed 20 pounds per firmTray
        Else
            palLetterMax = firmMaxLetter
        End If

        Dim firmMaxVar As Integer = 0
        ' Caps the count at 10, or fewer when 10 pieces would pass 160 ounces; weight 20 gives
        ' floor(8) = 8.
        If (160 / soptions.PieceWeight) < 10 Then
            firmMaxVar = Math.Floor(160 / soptions.PieceWeight)
        Else
            firmMaxVar = 10
        End If

        ' Rounds up, so thickness 0.3 gives ceiling(10) = 10 and thickness 0.25 gives 12.
        Dim firmMinBOP As Integer = Math.Ceiling(3 / soptions.PieceThickness)

        ' Only classes 101 to 104 set FSS limits; any other class leaves fssMin and fssMax at 0.
        If soptions.MailClass = 102 OrElse soptions.MailClass = 104 Then
            fssMin = 6
            fssMax = Math.Ceiling(6.5 / soptions.PieceThickness)
        ElseIf soptions.MailClass = 101 Then
            fssMin = 10
            fssMax = Math.Ceiling(6.5 / soptions.PieceThickness)
        ElseIf soptions.MailClass = 103 Then
            fssMin = firmMaxVar
            fssMax = Math.Ceiling(6.5 / soptions.PieceThickness)
        End If

        ' The FSS bundle minimum never exceeds the FSS destination minimum, so a class that leaves
        ' fssMin at 0 also drops firmMinBOP to 0.
        If fssMin < firmMinBOP Then firmMinBOP = fssMin

        ' Class 100 is not listed here, so its bundle limits stay 0 and every pallet bundle it has
        ' with pieces is reported as oversize.
        If soptions.MailClass = 102 OrElse soptions.MailClass = 104 Then
            bunMin = 6
            bunMax = Math.Floor(palLetterMax)
        ElseIf soptions.MailClass = 101 Then
            bunMin = 10
            bunMax = Math.Floor(palLetterMax)
        ElseIf soptions.MailClass = 103 Then
            bunMin = firmMaxVar
            bunMax = Math.Floor(palLetterMax)
        End If

        ' Class 100 shares the 101 bundle limits here but has none for FSS or pallet bundles.
        If soptions.MailClass = 100 Then
            parMin = 10
            parMax = Math.Floor(palLetterMax)
        ElseIf soptions.MailClass = 102 OrElse soptions.MailClass = 104 Then
            parMin = 6
            parMax = Math.Floor(palLetterMax)
        ElseIf soptions.MailClass = 101 Then
            parMin = 10
            parMax = Math.Floor(palLetterMax)
        ElseIf soptions.MailClass = 103 Then
            parMin = firmMaxVar
            parMax = Math.Floor(palLetterMax)
        End If

        ' Keeps each minimum at or below its maximum; parMin 10 with parMax 8 becomes 8.
        If parMin > parMax Then parMin = parMax
        If bunMin > bunMax Then bunMin = bunMax
        If firmMinBOP > fssMax Then firmMinBOP = fssMax

        'Sum Dest Piece Combinations.
        Dim destPkgSum As New Dictionary(Of String, Integer)

        ' Sums tray Presort_Pieces per tray level and destination, using only trays that match a
        ' qualification row with BundleNum 0 and dropping the listed mixed and firm levels.
        Dim destPieces = From t In dtm.Tray
                Join q In dtm.QualReportBody
                    On New With {Key .PalletID = t.Field(Of Int32)("Pallet_ID"), Key .TrayNum = t.Field(Of Int32)("TRAY_NUM")} _
                    Equals New With {Key .PalletID = q.Field(Of Int32)("Pallet_ID"), Key .TrayNum = q.Field(Of Int32)("TRAY_NUM")}
                Where q.Field(Of Int32)("BundleNum") = 0 _
                     AndAlso t.Field(Of String)("TRAY_LEVEL") <> "OMX" _
                     AndAlso t.Field(Of String)("TRAY_LEVEL") <> "MADC" _
                     AndAlso t.Field(Of String)("TRAY_LEVEL") <> "MNDC" _
                     AndAlso t.Field(Of String)("TRAY_LEVEL") <> "MAAD" _
                     AndAlso t.Field(Of String)("TRAY_LEVEL") <> "FIRM"
                Group By trayLevel = t.Field(Of String)("TRAY_LEVEL"),
                    pkgDest = t.Field(Of String)("PKG_DEST") Into Group
                Order By trayLevel, pkgDest
                Select New TrayDestPieces With {
                    .TrayLevel = trayLevel,
                    .PkgDest = pkgDest,
                    .PresortPieces = Group.Sum(Function(g) g.t.Field(Of Int32)("Presort_Pieces"))
                }

        For Each p In destPieces
            'Key = PkgDest-TrayLevel(3)
            Dim key As String = p.PkgDest & "-" & p.TrayLevel.Substring(0, 3)
            ' Levels that share their first three characters and a destination map to one key;
            ' since levels are sorted, the first one keeps the key and later ones are dropped.
            If Not destPkgSum.ContainsKey(key) Then
                destPkgSum.Add(key, p.PresortPieces)
            End If
        Next

        ' Gathers bundles to check, leaving out group-pack "C", firm and mixed types. The sort
        ' keeps each type and destination together with the largest bundles first.
        Dim i = From b In dtm.Bundle
                Join p In dtm.Pallet
                    On b.Field(Of Int32)("Pallet_ID") _
                    Equals p.Field(Of Int32)("Pallet_ID")
                Where (b.Field(Of String)("group_Pack_Indicator") <> "C") _
                    AndAlso (b.IsNull("FIRM") OrElse b.Field(Of String)("FIRM") <> "Y") _
                    AndAlso b.Field(Of String)("BunType") <> "OMX" _
                    AndAlso b.Field(Of String)("BunType") <> "MADC" _
                    AndAlso b.Field(Of String)("BunType") <> "MNDC" _
                    AndAlso b.Field(Of String)("BunType") <> "MAAD" _
                    AndAlso b.Field(Of String)("BunType") <> "FIRM"
                Order By b.Field(Of String)("BunType"),
                         b.Field(Of String)("PKG_DEST"),
                         b.Field(Of Int32)("Presort_Pieces") Descending,
                         b.Field(Of Int32)("Pallet_ID"),
                         b.Field(Of Int32)("TRAY_NUM"),
                         b.Field(Of Int32)("BundleNum")
                Select New ValidMinMaxResult With {
                    .PalletID = b.Field(Of Int32)("PALLET_ID"),
                    .TrayNum = b.Field(Of Int32)("TRAY_NUM"),
                    .BundleNum = b.Field(Of Int32)("BundleNum"),
                    .BunType = b.Field(Of String)("BunType"),
                    .PkgDest = b.Field(Of String)("PKG_DEST"),
                    .PresortPieces = b.Field(Of Int32)("Presort_Pieces"),
                    .Courtesy = p.Field(Of String)("Courtesy")
                    }

        ' These values carry across iterations. The empty starting destination makes the first
        ' bundle trigger a destination check with firmOpen 0, which adds nothing.
        Dim lastPkgDest As String = String.Empty
        Dim lastBunType As String = String.Empty
        Dim lastCourtesy As String = String.Empty
        Dim headerPrinted As Boolean = False
        Dim firmOpen As Long = 0

        For Each p In i
            Dim pkgDest As String = p.PkgDest
            Dim bunType As String = p.BunType
            Dim presortPieces As Integer = p.PresortPieces

            'Add Dest Piece Total.
            Dim bundleCount As Integer = presortPieces

            'Account for all bundles less than min in dest
            'Post office has no minimum it's OK to mail 1 piece
            Dim min As Integer = 0
            Dim max As Integer = 0
            ' Uses the same key format as destPkgSum. On a match, bundleCount becomes the tray
            ' total; otherwise it stays this bundle's own count, so the minimum checks below apply
            ' only when that value is 0.
            Dim destBunType As String = pkgDest & "-" & bunType.Substring(0, 3)

            If destPkgSum.ContainsKey(destBunType) Then
                bundleCount = destPkgSum(destBunType)
            End If

            ' Class 101 flats of type 5DG or 5DGS weighing 5 or less get a minimum of 15 in place
            ' of parMin, while keeping parMax.
            If soptions.MailClass = 101 AndAlso soptions.PieceType = "FLAT" Then
                If bunType = "5DG" OrElse bunType = "5DGS" Then
                    If soptions.PieceWeight <= 5 Then
                        min = 15
                        max = parMax
                        GoTo assignMin
                    End If
                End If
            End If

            min = parMin
            max = parMax

assignMin:
            ' Clamps again, because the 15 set above can exceed parMax.
            If max < min Then min = max
            palMin = min

            ' A new type and destination run starts with no small bundle seen yet.
            If lastPkgDest <> pkgDest OrElse lastBunType <> bunType Then
                headerPrinted = False
            End If

            'FSS Bundles
            If bunType = "FSS" Then
                ' Among undersized bundles in a run, the first one only sets headerPrinted; each
                ' later one is reported.
                If presortPieces > fssMax Then
                    results.AppendLine($"Bundle exceeds the maximum FSS size of {fssMax}.")
                ElseIf presortPieces < firmMinBOP Then
                    If headerPrinted = True Then
                        results.AppendLine(
                            $"An FSS bundle that is less than the minimum of {firmMinBOP} " &
                            $"but not the last bundle in the destination. [Dest: {pkgDest}] [Type: {bunType}]")
                    Else headerPrinted = True
                    End If
                End If

            ElseIf p.Courtesy = "Y" OrElse soptions.BundlesOnPallets = False Then
                'OTHER BOP BUNDLES
                If bunType = "CRD" AndAlso soptions.PieceType = "LETTER" AndAlso presortPieces > firmMax Then
                    ' For carrier-route letters the firmMax cap is tested first, and when it trips
                    ' the general maximum message is not added.
                    results.AppendLine($"CR Bundle exceeds maximum size of {firmMax}.")
                ElseIf presortPieces > max Then
                    results.AppendLine($"Bundle exceeds maximum size of {max} ({pkgDest}).")
                End If

                If presortPieces < min AndAlso bundleCount = 0 Then
                    If headerPrinted = True Then
                        results.AppendLine(
                            $"A bundle that is less than the minimum of {min} " &
                            $"but not the last bundle in the destination. [Dest: {pkgDest}] [Type: {bunType}]")
                    Else headerPrinted = True
                    End If
                End If

            Else
                'OTHER Pallet
                If (bunType = "CRD" AndAlso soptions.PieceType = "LETTER" AndAlso presortPieces > firmMax) _
                     OrElse presortPieces > bunMax Then
                    ' Either condition gives this message, which quotes bunMax in both cases.
                    results.AppendLine($"Carrier Route Bundle exceeds maximum size of {bunMax}.")
                End If

                ' Uses the pallet bundle minimum, with the same rule of staying silent on the
                ' first undersized bundle.
                If presortPieces < bunMin AndAlso bundleCount = 0 Then
                    If headerPrinted = True Then
                        results.AppendLine(
                            $"A bundle that is less than the minimum of {bunMin} " &
                            $"but not the last bundle in the destination. [Dest: {pkgDest}] [Type: {bunType}]")
                    Else headerPrinted = True
                    End If
                End If
            End If

            If lastPkgDest <> pkgDest Then
                ' Passes the finished destination's total, its last bundle type and its courtesy
                ' flag. palMinVar holds the minimum recorded for that destination, and it fills
                ' the courtesy/off-pallet slot, while bunMin fills the pallet slot.
                CheckDestinationMinimum(results, firmOpen, lastBunType, lastCourtesy, soptions.BundlesOnPallets, fssMin, palMinVar, bunMin, lastPkgDest)

                ' Starts the new total from bundleCount. For example, with no tray match, bundles
                ' of 8 and 5 give 8 and then 13.
                firmOpen = bundleCount
                lastPkgDest = pkgDest
                lastCourtesy = p.Courtesy

                'Set last bundle size conditions
                palMinVar = palMin

            Else
                ' Only a destination change closes a total, so if consecutive bundle types share a
                ' destination, their pieces run into one total.
                firmOpen += presortPieces
            End If
            ' Updated for every bundle, so the destination check uses the type of its last bundle.
            lastBunType = bunType

        Next

        ' Checks the last destination, which no later change would close; with no bundles,
        ' firmOpen is 0 and nothing is added.
        CheckDestinationMinimum(results, firmOpen, lastBunType, lastCourtesy, soptions.BundlesOnPallets, fssMin, palMinVar, bunMin, lastPkgDest)

        ' An empty string means no limits were broken.
        Return results.ToString
    End Function

    ''' <summary>
    ''' Checks the pieces gathered for destination dest against its minimum: fssMin for FSS bundles,
    ''' courtesyMin for courtesy bundles or bundles not on pallets, else palletMin. Nothing is checked
    ''' before a destination has pieces.
    ''' </summary>
    Private Sub CheckDestinationMinimum(results As StringBuilder, pieces As Long, bunType As String, courtesy As String, bundlesOnPallets As Boolean,
                                        fssMin As Integer, courtesyMin As Integer, palletMin As Integer, dest As String)
        ' Skips empty totals, such as the first call, made before any destination has been seen.
        If pieces <= 0 Then Return
        ' The branch order matches the per-bundle checks: FSS first, then courtesy or off-pallet
        ' bundles, then pallet bundles.
        If bunType = "FSS" Then
            If pieces < fssMin Then
                results.AppendLine($"Destination FSS pieces are less than the minimum of {fssMin}. [Dest: {dest}] [Type: {bunType}]")
            End If
        ElseIf courtesy = "Y" OrElse bundlesOnPallets = False Then
            If pieces < courtesyMin Then
                results.AppendLine($"Destination pieces are less than the minimum of {courtesyMin}. [Dest: {dest}] [Type: {bunType}]")
            End If
        ElseIf pieces < palletMin Then
            results.AppendLine($"Destination pallet pieces are less than the minimum of {palletMin}. [Dest: {dest}] [Type: {bunType}]")
        End If
    End Sub


End Module
