' Cross-checks the tray, bundle, pallet and address-list tables held by a DTManager and gathers
' every mismatch into one warning string. First, plain join counts confirm that each tray and
' bundle row finds its parent row. Then, if address rows carry a ListOrder, those rows are grouped
' by bundle, tray and pallet and each grouping is passed to GetTableCompareError. A last query
' looks for pallets without pieces. Option Compare Text makes the PieceType comparisons below
' case-insensitive, so "parcel" is treated as "PARCEL".
Option Compare Text

Imports System.Text

Partial Module USSortVerify

    ''' <summary>
    ''' The returned string is empty when no check adds a line, and otherwise holds one or more
    ''' warning lines. The checks do not depend on each other, so their order only sets the order of
    ''' the messages.
    ''' </summary>
    Private Function IsValidTableAssociation(ByRef dtm As DTManager, ByRef soptions As USSortOptions) As String
        Dim sbWarningMessage As New StringBuilder("")
        Dim tableCompare As String = String.Empty
        Dim tableCountTray As Int64 = 0
        Dim tableCountBundle As Int64 = 0
        Dim tableCountCheck As Int64 = 0

        'TRAY
        tableCountTray = dtm.Tray.AsEnumerable.Count
        ' An empty Tray table skips this check; a count of zero is never compared.
        If tableCountTray <> 0 Then
            ' Counts the inner join of trays to pallets on Pallet_ID. With 10 trays of which 2
            ' have no matching pallet, the count is 8, which differs from 10 and adds the warning.
            ' A tray that matches two pallet rows is counted twice, so the count can also come out
            ' above the tray total. Field(Of Int32) needs Pallet_ID to be non-null in both tables.
            tableCountCheck = (From tray In dtm.Tray Join pallet In dtm.Pallet On tray.Field(Of Int32)("Pallet_ID") Equals pallet.Field(Of Int32)("Pallet_ID") Select tray).Count
            If tableCountCheck <> tableCountTray Then
                sbWarningMessage.AppendLine("The Tray information does not match the Pallet information.")
            End If
        End If

        '--BUNDLE
        tableCountCheck = 0
        ' When there are no bundles, both the bundle-to-pallet and the bundle-to-tray checks are
        ' skipped.
        tableCountBundle = dtm.Bundle.AsEnumerable.Count
        If tableCountBundle <> 0 Then
            '----Bundle to pallet
            tableCountCheck = (From bundle In dtm.Bundle Join pallet In dtm.Pallet On bundle.Field(Of Int32)("Pallet_ID") Equals pallet.Field(Of Int32)("Pallet_ID") Select bundle).Count
            If tableCountCheck <> tableCountBundle Then
                sbWarningMessage.AppendLine("The Bundle information does not match the Pallet information.")
            End If

            '----Bundle to tray
            '------If Bundles on Pallets, then filter for only Trayed Pieces. Otherwise, check all bundles.
            tableCountCheck = 0
            ' Narrows the expected total to bundles with a nonzero TRAY_NUM, while the join below
            ' still runs over all bundles. A bundle with TRAY_NUM 0 matches only a tray row whose
            ' TRAY_NUM is also 0.
            If soptions.BundlesOnPallets Then tableCountBundle = (From b In dtm.Bundle
                                                                  Where b.Field(Of Int32)("TRAY_NUM") <> 0).Count

            ' Uses a composite key joined with Key properties, so a bundle matches a tray only
            ' when Pallet_ID, TRAY_NUM and the sort number are all equal. The bundle's
            ' containerSortNumber is compared with the tray's sortNumber.
            tableCountCheck = (From bundle In dtm.Bundle Join tray In dtm.Tray
                                                            On New With {Key .Pallet_ID = bundle.Field(Of Integer)("Pallet_ID"),
                                                            Key .TRAY_NUM = bundle.Field(Of Integer)("TRAY_NUM"),
                                                            Key .sortNumber = bundle.Field(Of Integer)("containerSortNumber")} _
                                                            Equals New With {Key .Pallet_ID = tray.Field(Of Integer)("Pallet_ID"),
                                                            Key .TRAY_NUM = tray.Field(Of Integer)("TRAY_NUM"),
                                                            Key .sortNumber = tray.Field(Of Integer)("sortNumber")}
                               Select bundle).Count

            ' Compares the join count with the bundle total, which may have been narrowed. For
            ' example, with 12 bundles and 9 of them on trays, BundlesOnPallets expects 9 matches.
            If tableCountCheck <> tableCountBundle Then
                sbWarningMessage.AppendLine("The Bundle information does not match the Tray information.")
            End If
        End If

        'ADDLIST
        tableCountCheck = 0
        ' Only address rows that have a ListOrder take part. When there are none, every bundle,
        ' tray and pallet comparison below is skipped.
        tableCountCheck = (From add In dtm.Addlist
                           Where Not add.IsNull("ListOrder")).Count

        ' The query variables below run lazily. Each one is evaluated when GetTableCompareError
        ' enumerates it.
        If tableCountCheck <> 0 Then
            'Bundles/pallet
            Dim bundleResults As IEnumerable(Of VTAAddlistResults)
            ' Here rows with TRAY_NUM 0 are also left out, which matches how the bundle total was
            ' narrowed above. Both branches group-join to Bundle with DefaultIfEmpty, which gives
            ' a left outer join, so an address row with no matching bundle still appears and its
            ' PresortPieces is Nothing through the ?. operator.
            If soptions.BundlesOnPallets Then
                bundleResults = From a In dtm.Addlist
                                Where a.Field(Of Int32)("TRAY_NUM") <> 0 AndAlso
                                      Not a.IsNull("ListOrder") AndAlso
                                      a.Field(Of Int32)("BundleNum") <> 0
                                Group Join bundle In dtm.Bundle
                                On New With {Key .bundleSortNumber = a.Field(Of Integer)("bundleSortNumber"),
                                             Key .PALLET = a.Field(Of Integer)("PALLET"),
                                             Key .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM"),
                                             Key .BundleNum = a.Field(Of Integer)("BundleNum")} _
                                Equals New With {Key .bundleSortNumber = bundle.Field(Of Integer)("bundleSortNumber"),
                                                 Key .PALLET = bundle.Field(Of Integer)("Pallet_ID"),
                                                 Key .TRAY_NUM = bundle.Field(Of Integer)("TRAY_NUM"),
                                                 Key .BundleNum = bundle.Field(Of Integer)("BundleNum")}
                                Into bundleGroup = Group
                                From groupResults In bundleGroup.DefaultIfEmpty()
                                Select j = New VTAAddlistJoinedValues With {.SortNumber = a.Field(Of Int32)("bundleSortNumber"),
                                                                            .PALLET = a.Field(Of Int32)("PALLET"),
                                                                            .TRAY_NUM = a.Field(Of Int32)("TRAY_NUM"),
                                                                            .BundleNum = a.Field(Of Int32)("BundleNum"),
                                                                            .PresortPieces = groupResults?.Field(Of Int32?)("PRESORT_PIECES")}
                                Group By j.SortNumber, j.PALLET, j.TRAY_NUM, j.BundleNum Into Group
                                Select New VTAAddlistResults With {.SortNumber = SortNumber,
                                                                   .PALLET = PALLET,
                                                                   .TRAY_NUM = TRAY_NUM,
                                                                   .BundleNum = BundleNum,
                                                                   .RecordCount = Group.Count,
                                                                   .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                                                                   .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)}
            Else
                ' This query is the same as the branch above except that it drops the TRAY_NUM
                ' filter. Each address row becomes one joined value. Grouping by sort number,
                ' pallet, tray and bundle number then gives RecordCount as the number of address
                ' rows, multiplied when several bundle rows match. For example, 3 address rows
                ' whose bundle has PRESORT_PIECES 3 give RecordCount 3 and Max = Min = 3. With no
                ' matching bundle, Max and Min stay Nothing.
                bundleResults = From a In dtm.Addlist
                                Where Not a.IsNull("ListOrder") AndAlso
                                      a.Field(Of Int32)("BundleNum") <> 0
                                Group Join bundle In dtm.Bundle
                                On New With {Key .bundleSortNumber = a.Field(Of Integer)("bundleSortNumber"),
                                             Key .PALLET = a.Field(Of Integer)("PALLET"),
                                             Key .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM"),
                                             Key .BundleNum = a.Field(Of Integer)("BundleNum")} _
                                Equals New With {Key .bundleSortNumber = bundle.Field(Of Integer)("bundleSortNumber"),
                                                 Key .PALLET = bundle.Field(Of Integer)("Pallet_ID"),
                                                 Key .TRAY_NUM = bundle.Field(Of Integer)("TRAY_NUM"),
                                                 Key .BundleNum = bundle.Field(Of Integer)("BundleNum")}
                                Into bundleGroup = Group
                                From groupResults In bundleGroup.DefaultIfEmpty()
                                Select j = New VTAAddlistJoinedValues With {.SortNumber = a.Field(Of Int32)("bundleSortNumber"),
                                                                            .PALLET = a.Field(Of Int32)("PALLET"),
                                                                            .TRAY_NUM = a.Field(Of Int32)("TRAY_NUM"),
                                                                            .BundleNum = a.Field(Of Int32)("BundleNum"),
                                                                            .PresortPieces = groupResults?.Field(Of Int32?)("PRESORT_PIECES")}
                                Group By j.SortNumber, j.PALLET, j.TRAY_NUM, j.BundleNum Into Group
                                Select New VTAAddlistResults With {.SortNumber = SortNumber,
                                                                   .PALLET = PALLET,
                                                                   .TRAY_NUM = TRAY_NUM,
                                                                   .BundleNum = BundleNum,
                                                                   .RecordCount = Group.Count,
                                                                   .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                                                                   .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)}
            End If
            ' Bundling is checked only for piece types other than PARCEL and IRREGULARPARCEL. A
            ' non-blank result from GetTableCompareError is appended under a heading line.
            If soptions.PieceType <> "PARCEL" AndAlso soptions.PieceType <> "IRREGULARPARCEL" Then
                tableCompare = GetTableCompareError(bundleResults, "bundle")
                If Not String.IsNullOrWhiteSpace(tableCompare) Then
                    sbWarningMessage.AppendLine(Lt("Following Errors found While checking bundling:"))
                    sbWarningMessage.AppendLine(tableCompare)
                End If
            End If

            'Any based on the options give above. If Bundles on pallets, join on trays; else join on pallets. 
            Dim vtaresults As IEnumerable(Of VTAAddlistResults)
            Dim joinResults As IEnumerable(Of VTAAddlistJoinedValues)

            ' Left-joins address rows to trays on containerSortNumber against sortNumber, PALLET
            ' against Pallet_ID, and TRAY_NUM. An address row with no tray keeps a Nothing
            ' PresortPieces, so it still counts in its group.
            joinResults = From a In dtm.Addlist
                          Where Not a.IsNull("ListOrder")
                          Group Join tray In dtm.Tray
                          On New With {Key .SortNumber = a.Field(Of Integer)("containerSortNumber"),
                          Key .PALLET = a.Field(Of Integer)("PALLET"),
                          Key .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM")} _
                          Equals New With {Key .SortNumber = tray.Field(Of Integer)("sortNumber"),
                          Key .PALLET = tray.Field(Of Integer)("Pallet_ID"),
                          Key .TRAY_NUM = tray.Field(Of Integer)("TRAY_NUM")}
                          Into trayGroup = Group
                          From groupResults In trayGroup.DefaultIfEmpty()
                          Select New VTAAddlistJoinedValues With {.SortNumber = a.Field(Of Int32)("containerSortNumber"),
                                                                  .PALLET = a.Field(Of Int32)("PALLET"),
                                                                  .TRAY_NUM = a.Field(Of Int32)("TRAY_NUM"),
                                                                  .PresortPieces = groupResults?.Field(Of Int32?)("PRESORT_PIECES")}
            ' Wraps the earlier query in a further filter rather than copying results. With
            ' BundlesOnPallets set, rows that are not on a tray (TRAY_NUM 0) leave the tray
            ' comparison.
            If soptions.BundlesOnPallets Then
                joinResults = From j In joinResults
                              Where j.TRAY_NUM <> 0
            End If

            ' Groups by container sort number, pallet and tray. RecordCount is the number of
            ' address rows, and Max and Min give the range of the matched tray's PRESORT_PIECES.
            ' BundleNum is not set in these results.
            vtaresults = From j In joinResults
                         Group By j.SortNumber, j.PALLET, j.TRAY_NUM Into Group
                         Select New VTAAddlistResults With {.SortNumber = SortNumber,
                                                            .PALLET = PALLET,
                                                            .TRAY_NUM = TRAY_NUM,
                                                            .RecordCount = Group.Count,
                                                            .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                                                            .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)}

            ' A non-blank result is appended under the traying heading. The same tableCompare
            ' variable is reused for each level.
            tableCompare = GetTableCompareError(vtaresults, "tray")
            If Not String.IsNullOrWhiteSpace(tableCompare) Then
                sbWarningMessage.AppendLine(Lt("Follwing Errors found while checking traying:"))
                sbWarningMessage.AppendLine(tableCompare)
            End If

            'PALLET
            vtaresults = From a In dtm.Addlist
                         Where Not a.IsNull("ListOrder")
                         Group Join p In dtm.Pallet
                         On a.Field(Of Integer)("PALLET") _
                         Equals p.Field(Of Integer)("Pallet_ID")
                         Into palletGroup = Group
                         From j In palletGroup.DefaultIfEmpty
                         Select c = New VTAAddlistJoinedValues With {.PALLET = a.Field(Of Int32)("PALLET"),
                                                                     .PresortPieces = j?.Field(Of Int32?)("PRESORT_PIECES")}
                         Group By c.PALLET Into Group
                         Select New VTAAddlistResults With {.PALLET = PALLET,
                                                            .RecordCount = Group.Count,
                                                            .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                                                            .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)}

            ' The pallet level groups only by PALLET, after a left join on Pallet_ID. A pallet
            ' number missing from the Pallet table yields a group whose Max and Min are Nothing.
            tableCompare = GetTableCompareError(vtaresults, "pallet")
            If Not String.IsNullOrWhiteSpace(tableCompare) Then
                sbWarningMessage.AppendLine(Lt("Following Errors found while checking palletization:"))
                sbWarningMessage.AppendLine(tableCompare)
            End If
        End If

        ' Counts pallets with no address rows, and joined address rows on an existing pallet
        ' that have a ListOrder but no containerSortNumber. Any such row adds the warning below.
        tableCountCheck = 0
        'See if there's any pallets with no pieces on them.
        tableCountCheck = (From pallet In dtm.Pallet Group Join add In dtm.Addlist
                            On pallet.Field(Of Integer)("Pallet_ID") _
                            Equals add.Field(Of Integer)("PALLET")
                            Into addGroup = Group
                            From x In addGroup.DefaultIfEmpty()
                            Where (x Is Nothing OrElse x.IsNull("containerSortNumber")) AndAlso
                            (x Is Nothing OrElse Not x.IsNull("ListOrder"))
                            Select x).Count
        ' One warning line is added however many pallets or rows match.
        If tableCountCheck <> 0 Then sbWarningMessage.AppendLine("The pallet information shows pallets with no pieces on them.")

        ' StringBuilder starts empty, so an empty string means no check found a problem.
        Return sbWarningMessage.ToString
    End Function
End Module
