' Audits a finished presort by returning human-readable warning lines, or an empty string when
' nothing is found. CheckReducedOverflow works out how many pieces fit in the chosen container
' from its type code and piece dimensions. It then flags 5DG/5DGS trays that could have been
' merged with a same-sort AADC tray, and reduced-overflow bundles heavy enough to fill a tray or
' tub of their own. CheckContainerSize checks the piece type against the container type. Option
' Compare Text makes every "=" and "<>" string test in the file case-insensitive.
Option Compare Text
Imports iAddress.modStandardUtils

Partial Module USSortVerify
    Private Function CheckReducedOverflow(ByRef soptions As USSortOptions, ByRef dtm As DTManager, ByRef cacheLabelList As CacheLabelList, ByRef st_sortInfo() As SortInfo) As String
        Dim maxPieces As Integer
        ' Array Contains uses ordinary equality, so this test stays case-sensitive despite Option
        ' Compare Text. Example: PieceThickness 0.25 gives Floor(84) = 84 pieces.
        If {"1", "2", "12"}.Contains(soptions.USContainerTypeCode) Then
            maxPieces = Floor(21.0 / soptions.PieceThickness)
        ElseIf soptions.USContainerTypeCode = "E" Then
            maxPieces = Floor(21.75 / soptions.PieceThickness)
        ElseIf soptions.USContainerTypeCode = "T" Then
            ' Pieces that fit either orientation get double capacity. A 9 x 6 piece that is 0.5
            ' thick gives 2 * Floor(22.5) = 44.
            If (soptions.PieceHeight <= 10.75 AndAlso soptions.PieceLength <= 7.37) OrElse (soptions.PieceHeight <= 7.37 AndAlso soptions.PieceLength <= 10.75) Then
                maxPieces = 2 * Floor(11.25 / soptions.PieceThickness)
            ElseIf (soptions.PieceHeight <= 5.375 AndAlso soptions.PieceLength <= 14.75) OrElse (soptions.PieceHeight <= 14.75 AndAlso soptions.PieceLength <= 5.375) Then
                maxPieces = 2 * Floor(11.25 / soptions.PieceThickness)
            Else
                maxPieces = Floor(11.25 / soptions.PieceThickness)
            End If
        Else
            ' Unrecognised container codes skip both checks entirely.
            Return String.Empty
        End If

        'Check 1.5 if you can form a reduced overflow with the other 5DG/S trays and make a single AADC tray

        Dim Check1point5 As String = String.Empty
        ' Both dictionaries are keyed by sort number followed by zip text and keep the smallest
        ' piece count seen for that key.
        Dim RedOverflowDict As New Dictionary(Of String, Integer)
        Dim AADCDict As New Dictionary(Of String, Integer)
        ' Only 5DG/5DGS trays under 150 pieces are considered, and PKG_DEST must be at least three
        ' characters for Substring to succeed.
        Dim reducedOverflowTrays = dtm.Tray.AsEnumerable() _
            .Where(Function(t) t.Field(Of String)("TRAY_LEVEL") = "5DG" OrElse t.Field(Of String)("TRAY_LEVEL") = "5DGS") _
            .Where(Function(t) t.Field(Of Integer)("PRESORT_PIECES") < 150) _
            .OrderBy(Function(t) t.Field(Of Integer)("sortNumber")) _
            .ThenBy(Function(t) t.Field(Of String)("PKG_DEST").Substring(0, 3)) _
            .ThenBy(Function(t) t.Field(Of Integer)("PRESORT_PIECES")) _
            .Select(Function(t) New ReducedOverflowResult With {.Zip = t.Field(Of String)("PKG_DEST").Substring(0, 3), .PresortPieces = t.Field(Of Integer)("PRESORT_PIECES"), .SortNumber = t.Field(Of Integer)("sortNumber"), .DEntryCode = t.Field(Of String)("DEntryCode")})
        For Each r In reducedOverflowTrays
            Dim labelList = GetLabelList(soptions, "AADC", "TRAY", st_sortInfo, 0, "G", r.DEntryCode)
            ' Maps the 3-digit prefix through the AADC label list for the tray's entry code, so
            ' the key can line up with an AADC tray destination.
            Dim zip = cacheLabelList.FindLabelListZipMapping(labelList, r.Zip)
            Dim aKey = r.SortNumber.ToString() & zip
            If RedOverflowDict.ContainsKey(aKey) Then
                If r.PresortPieces < RedOverflowDict(aKey) Then
                    RedOverflowDict(aKey) = r.PresortPieces
                End If
            Else
                RedOverflowDict.Add(aKey, r.PresortPieces)
            End If
        Next
        ' AADC trays are keyed on their full PKG_DEST. A match therefore needs that destination to
        ' equal the mapped zip text exactly.
        Dim aadcTrays = dtm.Tray.AsEnumerable().Where(Function(t) t.Field(Of String)("TRAY_LEVEL") = "AADC" AndAlso IsNumeric(t.Field(Of String)("PKG_DEST").Substring(0, 3))) _
            .OrderBy(Function(t) t.Field(Of Integer)("sortNumber")) _
            .ThenBy(Function(t) t.Field(Of String)("PKG_DEST")) _
            .ThenBy(Function(t) t.Field(Of Integer)("PRESORT_PIECES")) _
            .Select(Function(t) New ReducedOverflowResult With {.Zip = t.Field(Of String)("PKG_DEST"), .PresortPieces = t.Field(Of Integer)("PRESORT_PIECES"), .SortNumber = t.Field(Of Integer)("sortNumber")})
        For Each t In aadcTrays
            Dim aKey = t.SortNumber.ToString() & t.Zip
            If AADCDict.ContainsKey(aKey) Then
                If t.PresortPieces < AADCDict(aKey) Then AADCDict(aKey) = t.PresortPieces
            Else
                AADCDict(aKey) = t.PresortPieces
            End If
        Next
        For Each itm In RedOverflowDict
            If AADCDict.ContainsKey(itm.Key) Then
                ' Example: maxPieces 84, smallest 5DG tray 30 and smallest AADC tray 40 give 70 <=
                ' 84, so a line is reported.
                If itm.Value + AADCDict(itm.Key) <= maxPieces Then
                    Check1point5 &= $"Reduced overflow tray could have been made with AADC tray {itm.Key}, (5DG/S: {itm.Value} pieces, AADC: {AADCDict(itm.Key)} pieces)" & vbCrLf
                End If
            End If
        Next

        'Check2

        Dim Check2 As String = String.Empty

        'Check if RedOverflowBundle can form a 1ft tray at specified level
        Dim reducedOverflowBundles = dtm.Bundle.AsEnumerable() _
            .Where(Function(b) b.Field(Of String)("ReducedOverflow") = "Y") _
            .GroupBy(Function(b) New With {Key .pkgDest = b.Field(Of String)("PKG_DEST"), Key .rateLevel = b.Field(Of String)("Rate_Level"), Key .palletID = b.Field(Of String)("Pallet_ID"), Key .trayNum = b.Field(Of String)("TRAY_NUM")}, Function(a, b) New With {a.pkgDest, a.rateLevel, a.palletID, a.trayNum, .Group = b}) _
            .Select(Function(a) New ReducedOverflowResult2() With {.PkgDest = a.pkgDest,
                                                                    .PieceTotal = a.Group.Sum(Function(g) g.Field(Of Integer)("PRESORT_PIECES")),
                                                                    .RateLevel = a.rateLevel,
                                                                    .PalletID = CInt(a.palletID),
                                                                    .TrayNum = CInt(a.trayNum)})

        For Each bundle In reducedOverflowBundles
            If {"1", "2", "12"}.Contains(soptions.USContainerTypeCode) Then
                ' Example: 35 pieces * 0.25 = 8.75 >= 8.7125, so the bundle is flagged. Container
                ' type "E" gets no Check2 test.
                If (bundle.PieceTotal * soptions.PieceThickness) >= 8.7125 Then
                    Check2 &= $"A reduced overflow bundle on pallet: {bundle.PalletID} tray: {bundle.TrayNum} could have made a 1ft tray at it's specified level ({bundle.RateLevel})" & vbCrLf
                End If
            ElseIf soptions.USContainerTypeCode = "T" Then
                ' Example: 32 pieces * 0.25 = 8.0 meets the flat tub threshold exactly.
                If (bundle.PieceTotal * soptions.PieceThickness) >= 8.0 Then
                    Check2 &= $"A reduced overflow bundle on pallet: {bundle.PalletID} tray: {bundle.TrayNum} could have made a minimum fill flat tub at it's specified level ({bundle.RateLevel})" & vbCrLf
                End If
            End If
        Next

        ' Section 1.5 lines come before Check2 lines. Both end in vbCrLf, and the result is empty
        ' when neither check fires.
        Return Check1point5 & Check2
    End Function
    ''' <summary>
    ''' Returns one message ending in vbNewLine, or an empty string when the piece type suits the
    ''' container. The type is matched on the containerType argument, not on
    ''' soptions.USContainerTypeCode. Any code not handled below falls through to the
    ''' invalid-container message.
    ''' </summary>
    Private Function CheckContainerSize(containerType As String, ByRef soptions As USSortOptions) As String
        If {"1", "2", "12"}.Contains(containerType) Then
            If soptions.PieceType <> "LETTER" AndAlso soptions.PieceType <> "CARD" Then Return "Non-Letters found in an MM letter tray." & vbNewLine 'letter trays contain letters or cards only
            Return String.Empty
        ElseIf containerType = "E" Then
            If soptions.PieceType <> "LETTER" AndAlso soptions.PieceType <> "CARD" AndAlso soptions.PieceType <> "FLAT" Then Return "Piece types other than letters or flats were found in an EMM letter tray." & vbNewLine
            Return String.Empty
        ElseIf containerType = "T" Then
            If soptions.PieceType <> "FLAT" Then Return "Piece types other than flats were found in a flat tub." & vbNewLine 'flat tubs contain flats only
            Return String.Empty
        ElseIf containerType = "S" Then
            ' Sack types "S" and "R" reject only letters, so every other piece type passes.
            If soptions.PieceType = "LETTER" Then Return "Letters were found in a 15lbs/125 piece sack." & vbNewLine
            Return String.Empty
        ElseIf containerType = "R" Then
            If soptions.PieceType = "LETTER" Then Return "Letters were found in a 10lbs sack." & vbNewLine
            Return String.Empty
        End If
        Return "Invalid container type." & vbNewLine
    End Function
End Module
