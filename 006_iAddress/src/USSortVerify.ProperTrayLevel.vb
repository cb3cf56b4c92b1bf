' Checks a Parcel Post sort's tray levels against what each tray's pieces support, and returns one
' line for each tray that should have been built at another level. Piece rows are first classed
' per tray and ZIP by how their carrier routes fall. Trays holding 5DGS bundles are collected
' next. Trays with a single piece ZIP and more than 71 pieces then go through an ordered chain of
' level tests. Option Compare Text makes every string = and <> here case-insensitive, including
' those inside the queries and the tray-level tests.
Option Compare Text

Partial Module USSortVerify
    ''' <summary>
    ''' Returns an empty string when the sort options do not select this check or when no tray is
    ''' flagged. Otherwise each flagged tray adds one line ending in a line break.
    ''' </summary>
    Public Function CheckProperTrayLevel(ByRef soptions As USSortOptions, ByRef dtm As DTManager, ByRef cacheLabelList As CacheLabelList) As String
        Dim message As New System.Text.StringBuilder("")
        Dim ProperCRResults As New Dictionary(Of String, String)

        ' All five option tests must hold; any other combination skips every query below.
        If soptions.MailClass = MailClass.ParcelPost AndAlso soptions.Merged AndAlso Not soptions.BundlesOnPallets AndAlso Not soptions.Pallets AndAlso soptions.IsPaveSort Then
            ' Rows that have a carrier route but no ELOT and no WALK value are left out. The rest
            ' are counted per container, pallet, tray, ZIP and carrier route, and only
            ' combinations with at least six rows survive. A blank carrier route is tagged BLANK
            ' so the next query can count it separately.
            Dim ProperCRRecords As IEnumerable(Of ProperTrayLevelResult) = From a In dtm.Addlist
                                                                           Where Not ((Not a.IsNull("CARRIER_ROUTE") AndAlso a.Field(Of String)("CARRIER_ROUTE") <> "") AndAlso
                                                                               (a.IsNull("ELOT") OrElse a.Field(Of String)("ELOT") = "") AndAlso
                                                                               (a.IsNull("WALK") OrElse a.Field(Of String)("WALK") = ""))
                                                                           Group By ContainerSortNumber = a.Field(Of Integer)("ContainerSortNumber"), Pallet = a.Field(Of Integer)("Pallet"), TrayNum = a.Field(Of Integer)("TRAY_NUM"), Zip = a.Field(Of String)("ZIP"), CarrierRoute = a.Field(Of String)("CARRIER_ROUTE") Into grp = Group
                                                                           Let cnt = grp.Count
                                                                           Where cnt >= 6
                                                                           Select New ProperTrayLevelResult With {.ContainerSortNumber = ContainerSortNumber, .Pallet = Pallet, .TrayNum = TrayNum, .Zip = Zip, .CarrierRoute = CarrierRoute, .BlankCR = If(String.IsNullOrEmpty(CarrierRoute), "BLANK", Nothing), .Cnt = cnt}

            ' Collapses the route groups to one row per tray and ZIP. PCCount is how many route
            ' groups survived, CRCount how many had a route and BCRCount how many were blank.
            ' Example: one named route with 8 rows plus a blank route with 6 rows gives PCCount 2,
            ' CRCount 1, BCRCount 1.
            Dim ProperCRRecordsGroup As IEnumerable(Of ProperTrayLevelResult) = From a In ProperCRRecords
                                                                                Group By a.ContainerSortNumber, a.Pallet, a.TrayNum, a.Zip Into grp = Group
                                                                                Order By ContainerSortNumber, Pallet, TrayNum, Zip
                                                                                Select New ProperTrayLevelResult With {.ContainerSortNumber = ContainerSortNumber, .Pallet = Pallet, .TrayNum = TrayNum, .Zip = Zip, .CRCount = grp.Count(Function(g) Not String.IsNullOrEmpty(g.CarrierRoute)), .BCRCount = grp.Count(Function(g) g.BlankCR = "BLANK"), .PCCount = grp.Count}

            For Each PCR As ProperTrayLevelResult In ProperCRRecordsGroup
                ' The key is the fields joined with a separator, and it must be built the same
                ' way as CheckKeyZip below. Because lookups there use the tray ZIP, a tray only
                ' gets a classification where its pieces' ZIP equals the tray ZIP.
                Dim key As String = PCR.ContainerSortNumber.ToString + "|" + PCR.Pallet.ToString + "|" + PCR.TrayNum.ToString + "|" + PCR.Zip
                ' Branches are tried in order and the first that fits wins. A lone blank-route
                ' group is NO CR UNIQUE, a lone named route is ALL CR, and a mix like the 2/1/1
                ' case above falls through to MIXED.
                If PCR.CRCount = 0 AndAlso PCR.PCCount = 1 Then
                    If Not ProperCRResults.ContainsKey(key) Then
                        ProperCRResults.Add(key, "NO CR UNIQUE")
                    End If
                ElseIf PCR.CRCount = 1 AndAlso PCR.PCCount = 1 AndAlso PCR.BCRCount = 0 Then
                    If Not ProperCRResults.ContainsKey(key) Then
                        ProperCRResults.Add(key, "ALL CR")
                    End If
                ElseIf PCR.CRCount = 0 AndAlso PCR.PCCount > 1 Then
                    If Not ProperCRResults.ContainsKey(key) Then
                        ProperCRResults.Add(key, "NO CR MIXED")
                    End If
                ElseIf PCR.CRCount > 1 AndAlso PCR.PCCount = 1 AndAlso PCR.BCRCount = 0 Then
                    If Not ProperCRResults.ContainsKey(key) Then
                        ProperCRResults.Add(key, "MULTI CR UNIQUE")
                    End If
                Else
                    If Not ProperCRResults.ContainsKey(key) Then
                        ProperCRResults.Add(key, "MIXED")
                    End If
                End If
            Next

            ' Sums presort pieces over each tray's 5DGS bundles; a tray with no such bundle
            ' produces no row.
            Dim TraysForZip5DGS As IEnumerable(Of ProperTrayLevelResult) = From a In dtm.Bundle
                                                                           Where a.Field(Of String)("BunType") = "5DGS"
                                                                           Group By containerSortNumber = a.Field(Of Integer)("containerSortNumber"), palletID = a.Field(Of Integer)("Pallet_ID"), trayNum = a.Field(Of Integer)("TRAY_NUM") Into Group
                                                                           Select New ProperTrayLevelResult With {.ContainerSortNumber = containerSortNumber, .Pallet = palletID, .TrayNum = trayNum, .Cnt = Group.Sum(Function(g) g.Field(Of Integer)("PRESORT_PIECES"))}

            ' Keyed like CheckKey below, with no ZIP part. The checks only ask whether a tray's
            ' key is present, so a tray holding any 5DGS bundle is kept out of the M5DS and M5D
            ' suggestions.
            Dim TraysForZip5DGSDictionary As New Dictionary(Of String, Integer)
            For Each TFD As ProperTrayLevelResult In TraysForZip5DGS
                Dim key As String = CStr(TFD.ContainerSortNumber) + "|" + CStr(TFD.Pallet) + "|" + CStr(TFD.TrayNum)
                If Not TraysForZip5DGSDictionary.ContainsKey(key) Then
                    TraysForZip5DGSDictionary.Add(key, TFD.Cnt)
                End If
            Next

            ' Inner join of pieces to their tray row, counting pieces per tray and piece ZIP;
            ' pieces with no matching tray row are dropped from the totals.
            Dim Trays As IEnumerable(Of ProperTrayLevelTrayResults) = From a In dtm.Addlist
                                                                      Join t In dtm.Tray On a.Field(Of Integer)("containerSortNumber") Equals t.Field(Of Integer)("sortNumber") And a.Field(Of Integer)("Pallet") Equals t.Field(Of Integer)("Pallet_ID") And a.Field(Of Integer)("TRAY_NUM") Equals t.Field(Of Integer)("TRAY_NUM")
                                                                      Group By sortNumber = t.Field(Of Integer)("sortNumber"), palletID = t.Field(Of Integer)("Pallet_ID"), trayNum = t.Field(Of Integer)("TRAY_NUM"), trayZip = t.Field(Of String)("TRAY_ZIP"), trayLevel = t.Field(Of String)("TRAY_LEVEL"), pieceZip = a.Field(Of String)("ZIP") Into grp = Group
                                                                      Select New ProperTrayLevelTrayResults With {.SortNumber = sortNumber, .PalletID = palletID, .TrayNum = trayNum, .TrayZip = trayZip, .TrayLevel = trayLevel, .PieceZip = pieceZip, .ZipCount = grp.Count()}

            ' Regroups per tray. PieceCount totals the pieces, and ZipCount becomes the number of
            ' distinct piece ZIPs in the tray.
            Dim TraysGroup As IEnumerable(Of ProperTrayLevelTrayResults) = From a In Trays
                                                                           Group By a.SortNumber, a.PalletID, a.TrayNum, a.TrayZip, a.TrayLevel Into grp = Group
                                                                           Select New ProperTrayLevelTrayResults With {.SortNumber = SortNumber, .PalletID = PalletID, .TrayNum = TrayNum, .TrayZip = TrayZip, .TrayLevel = TrayLevel, .PieceCount = grp.Sum(Function(g) g.ZipCount), .ZipCount = grp.Count}

            ' Only single-ZIP trays with more than 71 pieces are checked. Example: 80 pieces in
            ' one ZIP pass; 80 pieces over two ZIPs, or 71 in one ZIP, do not.
            Dim TraysGroupResult = From g In TraysGroup Where g.ZipCount = 1 AndAlso g.PieceCount > 71

            For Each TG As ProperTrayLevelTrayResults In TraysGroupResult
                ' CheckKey matches the 5DGS dictionary. CheckKeyZip adds the tray ZIP to match the
                ' carrier-route classification keys.
                Dim CheckKey As String = CStr(TG.SortNumber) + "|" + CStr(TG.PalletID) + "|" + CStr(TG.TrayNum)
                Dim CheckKeyZip As String = CheckKey + "|" + TG.TrayZip
                ' Ascending and Descending are exact opposites, so a tray can pass only the
                ' M5DS/M5D tests or only the CR5S/CR5/5DG tests.
                Dim Ascending As Boolean = dtm.IsAorC5DG(TG.TrayZip)
                Dim Descending As Boolean = Not Ascending

                ' FSS and FSF trays are never flagged. The tests run from CRD down to 5DG, and
                ' each later test also excludes every level named before it. So a tray gets at
                ' most one message, and a tray already at a listed level can only be pointed to a
                ' level tested ahead of it.
                If TG.TrayLevel <> "FSS" AndAlso TG.TrayLevel <> "FSF" Then
                    ' Example: a 5DG tray classed ALL CR gets the CRD line. The same tray with
                    ' another class, Ascending, no 5DGS bundle and an L001 mapping gets the M5DS
                    ' line instead.
                    If TG.TrayLevel <> "CRD" AndAlso ProperCRResults.ContainsKey(CheckKeyZip) AndAlso ProperCRResults(CheckKeyZip) = "ALL CR" Then
                        message.AppendLine(String.Format("Tray {0}({1}) should have been made into a CRD tray.", TG.TrayNum, TG.TrayZip))
                    ElseIf TG.TrayLevel <> "CRD" AndAlso TG.TrayLevel <> "M5DS" AndAlso Not TraysForZip5DGSDictionary.ContainsKey(CheckKey) AndAlso Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", TG.TrayZip)) AndAlso Ascending Then
                        ' A blank or whitespace L001 mapping counts as no mapping, letting an
                        ' ascending tray fall through to the M5D test.
                        message.AppendLine(String.Format("Tray {0}({1}) should have been made into an M5DS tray.", TG.TrayNum, TG.TrayZip))
                    ElseIf TG.TrayLevel <> "CRD" AndAlso TG.TrayLevel <> "M5DS" AndAlso TG.TrayLevel <> "CR5S" AndAlso Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L001", TG.TrayZip)) AndAlso Descending AndAlso ProperCRResults.ContainsKey(CheckKeyZip) AndAlso ProperCRResults(CheckKeyZip) = "MULTI CR UNIQUE" Then
                        message.AppendLine(String.Format("Tray {0}({1}) should have been made into a CR5S tray.", TG.TrayNum, TG.TrayZip))
                    ElseIf TG.TrayLevel <> "CRD" AndAlso TG.TrayLevel <> "M5DS" AndAlso TG.TrayLevel <> "CR5S" AndAlso TG.TrayLevel <> "M5D" AndAlso Not TraysForZip5DGSDictionary.ContainsKey(CheckKey) AndAlso Ascending Then
                        ' Same as the M5DS test but with no label-list requirement, so an
                        ' ascending tray lacking the L001 mapping is pointed to M5D.
                        message.AppendLine(String.Format("Tray {0}({1}) should have been made into an M5D tray.", TG.TrayNum, TG.TrayZip))
                    ElseIf TG.TrayLevel <> "CRD" AndAlso TG.TrayLevel <> "M5DS" AndAlso TG.TrayLevel <> "CR5S" AndAlso TG.TrayLevel <> "M5D" AndAlso TG.TrayLevel <> "CR5" AndAlso Descending AndAlso ProperCRResults.ContainsKey(CheckKeyZip) AndAlso ProperCRResults(CheckKeyZip) = "MULTI CR UNIQUE" Then
                        message.AppendLine(String.Format("Tray {0}({1}) should have been made into a CR5 tray.", TG.TrayNum, TG.TrayZip))
                    ElseIf TG.TrayLevel <> "CRD" AndAlso TG.TrayLevel <> "M5DS" AndAlso TG.TrayLevel <> "CR5S" AndAlso TG.TrayLevel <> "M5D" AndAlso TG.TrayLevel <> "CR5" AndAlso TG.TrayLevel <> "5DGS" AndAlso Not String.IsNullOrWhiteSpace(cacheLabelList.FindLabelListZipMapping("L007", TG.TrayZip)) AndAlso ProperCRResults.ContainsKey(CheckKeyZip) AndAlso (ProperCRResults(CheckKeyZip) = "NO CR UNIQUE" OrElse ProperCRResults(CheckKeyZip) = "NO CR MIXED") Then
                        ' This test ignores direction but needs an L007 mapping and a class
                        ' without carrier routes. Without the mapping, such a tray falls to the
                        ' 5DG test below, which also needs Descending.
                        message.AppendLine(String.Format("Tray {0}({1}) should have been made into a 5DGS tray.", TG.TrayNum, TG.TrayZip))
                    ElseIf TG.TrayLevel <> "CRD" AndAlso TG.TrayLevel <> "M5DS" AndAlso TG.TrayLevel <> "CR5S" AndAlso TG.TrayLevel <> "M5D" AndAlso TG.TrayLevel <> "CR5" AndAlso TG.TrayLevel <> "5DGS" AndAlso TG.TrayLevel <> "5DG" Then
                        ' A tray whose key is absent from the classification gets no message here,
                        ' for example when none of its route groups reached six rows.
                        If Descending AndAlso ProperCRResults.ContainsKey(CheckKeyZip) Then
                            If ProperCRResults(CheckKeyZip) = "NO CR UNIQUE" OrElse ProperCRResults(CheckKeyZip) = "NO CR MIXED" Then
                                message.AppendLine(String.Format("Tray {0}({1}) should have been made into a 5DG tray.", TG.TrayNum, TG.TrayZip))
                            End If
                        End If
                    End If
                End If
            Next
        End If

        Return message.ToString
    End Function

End Module
