Option Compare Text

Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Module USSortVerify

    ''' <summary>
    ''' Outer join a doubly normalised addlist table with the
    ''' VTAData table, transforming null presort pieces to zero.
    ''' </summary>
    Private Function Sort6Addlist_MergeWith_VTAData(Addlist As DataTable,
                               VTAData As DataTable)

        ' Checked eagerly so a null table fails at the call, not later when the deferred query
        ' runs.
        If Addlist Is Nothing Then Throw New ArgumentNullException("Addlist")

        ' Rows without a ListOrder are skipped before BundleNum is read, and BundleNum 0 rows
        ' are excluded before joining, so they never appear in the bundle results.
        If VTAData Is Nothing Then Throw New ArgumentNullException("VTAData")

        'Outer join at bundle level. E.g.:
        ' SELECT s.*, v.PRESORT_PIECES
        ' FROM Address6Sequence6Addlist s LEFT JOIN VTAData v
        '                                 ON s.bundleSortNumber = v.bundleSortNumber AND s.PALLET = v.Pallet_ID AND s.TRAY_NUM = v.TRAY_NUM AND s.BundleNum = v.BundleNum

        Dim bundleJoined =
                From a In Addlist
                Where Not a.IsNull("ListOrder") AndAlso a.Field(Of Integer)("BundleNum") <> 0
                Group Join b In VTAData
                    On New With {Key .bundleSortNumber = a.Field(Of Integer)("bundleSortNumber"), Key .PALLET = a.Field(Of Integer)("PALLET"), Key .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM"), Key .BundleNum = a.Field(Of Integer)("BundleNum")} _
                    Equals New With {Key .bundleSortNumber = b.Field(Of Integer)("bundleSortNumber"), Key .PALLET = b.Field(Of Integer)("Pallet_ID"), Key .TRAY_NUM = b.Field(Of Integer)("TRAY_NUM"), Key .BundleNum = b.Field(Of Integer)("BundleNum")}
                    Into bundleGroup = Group
                From b In bundleGroup.DefaultIfEmpty()
                Select New VTAAddlistJoinedValues With {.SortNumber = a.Field(Of Integer)("bundleSortNumber"), .PALLET = a.Field(Of Integer)("PALLET"), .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM"), .BundleNum = a.Field(Of Integer)("BundleNum"), .PresortPieces = If(b?.Field(Of Integer?)("PRESORT_PIECES"), 0)}

        'Post-process, grouping bundle-level results. E.g.:
        ' SELECT SortNumber, PALLET, TRAY_NUM, BundleNum, Count(*) AS RecordCount, Min(PRESORT_PIECES) AS MinPresortPieces, Max(PRESORT_PIECES) AS MaxPresortPieces
        ' FROM [<bundle rowset>]
        ' GROUP BY SortNumber, PALLET, TRAY_NUM, BundleNum

        Dim bundleResults =
                From j In bundleJoined
                Group j By j.SortNumber, j.PALLET, j.TRAY_NUM, j.BundleNum Into Group
                Select New VTAAddlistResults With {
                    .SortNumber = SortNumber,
                    .PALLET = PALLET,
                    .TRAY_NUM = TRAY_NUM,
                    .BundleNum = BundleNum,
                    .RecordCount = Group.Count(),
                    .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                    .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)
                     }

        ' The query is deferred, so neither table is read until the caller enumerates it. A
        ' null key column in either table throws InvalidCastException at that point, not here.
        ' With no As clause the result is typed Object, so callers must cast it. A Min of 0
        ' marks address rows with no VTAData match or a null PRESORT_PIECES, since the join
        ' turns both into 0.
        Return bundleResults

    End Function

    ''' <summary>
    ''' Outer join a container level sort verification with the
    ''' VTAData table, transforming null presort pieces to zero.
    ''' </summary>
    Private Function Sort5Addlist_MergeWith_VTAData(SortOutAddlist As DataTable,
                               VTAData As DataTable)

        ' Checked eagerly, before the deferred query captures the table.
        If SortOutAddlist Is Nothing Then
            Throw New ArgumentNullException("SortOutAddlist")
        End If
        If VTAData Is Nothing Then
            Throw New ArgumentNullException("VTAData")
        End If

        ' Rows with TRAY_NUM 0 still take part in this join. They are dropped only by the
        ' Where applied before grouping.
        Dim containerJoined =
                From a In SortOutAddlist
                Where Not a.IsNull("ListOrder")
                Group Join t In VTAData
                    On New With {Key .SortNumber = a.Field(Of Integer)("containerSortNumber"), Key .PALLET = a.Field(Of Integer)("PALLET"), Key .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM")} _
                    Equals New With {Key .SortNumber = t.Field(Of Integer)("sortNumber"), Key .PALLET = t.Field(Of Integer)("Pallet_ID"), Key .TRAY_NUM = t.Field(Of Integer)("TRAY_NUM")}
                    Into trayGroup = Group
                From t In trayGroup.DefaultIfEmpty()
                Select New VTAAddlistJoinedValues With {.SortNumber = a.Field(Of Integer)("containerSortNumber"), .PALLET = a.Field(Of Integer)("PALLET"), .TRAY_NUM = a.Field(Of Integer)("TRAY_NUM"), .PresortPieces = If(t?.Field(Of Integer?)("PRESORT_PIECES"), 0)}

        'Post-process, grouping container-level results. E.g.:
        '        SELECT SortNumber, PALLET, TRAY_NUM, Count(*) AS RecordCount, Min(PRESORT_PIECES) AS MinPresortPieces, Max(PRESORT_PIECES) AS MaxPresortPieces
        '        FROM [<container rowset>]
        '        WHERE TRAY_NUM <> 0
        '        GROUP BY SortNumber, PALLET, TRAY_NUM
        Dim containerResults =
            From j In containerJoined.Where(Function(x) x.TRAY_NUM <> 0)
            Group j By j.SortNumber, j.PALLET, j.TRAY_NUM Into Group
            Select New VTAAddlistResults With {
                    .SortNumber = SortNumber,
                    .PALLET = PALLET,
                    .TRAY_NUM = TRAY_NUM,
                    .RecordCount = Group.Count(),
                    .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                    .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)
                     }

        ' Deferred like the bundle query. A null containerSortNumber, PALLET or TRAY_NUM on a
        ' row with a ListOrder, or a null sortNumber, Pallet_ID or TRAY_NUM in VTAData, throws
        ' only when enumerated.
        Return containerResults

    End Function


    ''' <summary>
    ''' Outer join a pallet level sort verification with the
    ''' VTAData table, transforming null presort pieces to zero.
    ''' </summary>
    Private Function Sort7Addlist_MergeWith_VTAData(SortOutAddlist As DataTable,
                               VTAData As DataTable)

        ' Checked eagerly, before the deferred query captures the table.
        If SortOutAddlist Is Nothing Then
            Throw New ArgumentNullException("SortOutAddlist")
        End If
        If VTAData Is Nothing Then
            Throw New ArgumentNullException("VTAData")
        End If

        ' Joins on pallet alone, so each address row pairs with every VTAData row of its
        ' pallet. For example, 3 address rows and 4 VTAData rows on one pallet give a
        ' RecordCount of 12, and Min and Max span all of that pallet's bundles. An address row
        ' whose pallet is absent from VTAData counts once, with pieces 0.
        Dim palletJoined =
                From a In SortOutAddlist
                Where Not a.IsNull("ListOrder")
                Group Join p In VTAData
                    On a.Field(Of Integer)("PALLET") Equals p.Field(Of Integer)("Pallet_ID")
                    Into palletGroup = Group
                From p In palletGroup.DefaultIfEmpty()
                Select New VTAAddlistJoinedValues With {.PALLET = a.Field(Of Integer)("PALLET"), .PresortPieces = If(p?.Field(Of Integer?)("PRESORT_PIECES"), 0)}

        'Post-process, grouping pallet-level results. E.g.:
        '        SELECT PALLET, Count(*) AS RecordCount, Min(PRESORT_PIECES) AS MinPresortPieces, Max(PRESORT_PIECES) AS MaxPresortPieces
        '        FROM [<pallet rowset>]
        '        GROUP BY PALLET
        Dim palletResults =
            From j In palletJoined
            Group j By j.PALLET Into Group
            Select New VTAAddlistResults With {
                    .PALLET = PALLET,
                   .RecordCount = Group.Count(),
                   .MaxPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Max(Function(g) g.PresortPieces), Nothing),
                    .MinPresortPieces = If(Group.Any(Function(g) g.PresortPieces.HasValue), Group.Min(Function(g) g.PresortPieces), Nothing)
                     }

        ' Deferred. A Min of 0 means some address row on the pallet found no VTAData row or
        ' hit a null PRESORT_PIECES.
        Return palletResults

    End Function


    ''' <summary>
    ''' Join a doubly normalised addlist table with the
    ''' VTAData table, listing the group-pack bundles.
    ''' </summary>
    Private Function Sort8Addlist_MergeWith_VTAData(Addlist As DataTable,
                               VTAData As DataTable)

        Dim test7 = From p In VTAData
                    Group Join a In Addlist
                        On p.Field(Of Integer)("Pallet_ID") Equals a.Field(Of Integer)("PALLET")
                        Into addGroup = Group
                    From a In addGroup.DefaultIfEmpty()
                    Where a?.IsNull("containerSortNumber") AndAlso Not a?.IsNull("ListOrder")
                    Select a

        ' The second join on Pallet_ID repeats each bundle once per VTAData row on its pallet.
        ' Grouping folds those repeats into one entry, but a pallet with several Courtesy
        ' values yields one entry per value for each bundle.
        If Addlist Is Nothing Then Throw New ArgumentNullException("Addlist")

        If VTAData Is Nothing Then Throw New ArgumentNullException("VTAData")

        'Inner join at bundle level, keeping bundles that are not group packs. E.g.:
        ' SELECT DISTINCT v.Pallet_ID, v.TRAY_NUM, v.BundleNum, v.BunType, v.PKG_DEST, v.Presort_Pieces, p.Courtesy
        ' FROM (Address8Sequence7Addlist s INNER JOIN VTAData v
        '                                 ON s.PALLET = v.PALLET_ID AND s.TRAY_NUM = v.TRAY_NUM AND s.BundleNum = v.BundleNum)
        '      INNER JOIN VTAData p ON v.Pallet_ID = p.Pallet_ID
        ' ORDER BY v.BunType, v.PKG_DEST, v.Presort_Pieces, v.Pallet_ID, v.TRAY_NUM

        Dim groupPackBundles =
                From a In Addlist
                Join b In VTAData
                    On New With {Key .palletID = a.Field(Of Integer)("PALLET"), Key .trayNum = a.Field(Of Integer)("TRAY_NUM"), Key .bundleNum = a.Field(Of Integer)("BundleNum")} _
                    Equals New With {Key .palletID = b.Field(Of Integer)("PALLET_ID"), Key .trayNum = b.Field(Of Integer)("TRAY_NUM"), Key .bundleNum = b.Field(Of Integer)("BundleNum")}
                Join p In VTAData
                    On b.Field(Of Integer)("Pallet_ID") Equals p.Field(Of Integer)("Pallet_ID")
                Where b.Field(Of String)("Group_Pack_Indicator") <> "C" AndAlso b.Field(Of String)("FIRM") <> "Y" AndAlso
                      (b.Field(Of String)("BunType") <> "OMX" AndAlso b.Field(Of String)("BunType") <> "MADC" AndAlso
                       b.Field(Of String)("BunType") <> "MNDC" AndAlso b.Field(Of String)("BunType") <> "MAAD" AndAlso
                       b.Field(Of String)("BunType") <> "FIRM")
                Group By palletID = b.Field(Of Integer)("Pallet_ID"),
                         trayNum = b.Field(Of Integer)("TRAY_NUM"),
                         bundleNum = b.Field(Of Integer)("BundleNum"),
                         bunType = b.Field(Of String)("BunType"),
                         pkgDest = b.Field(Of String)("PKG_DEST"),
                         presortPieces = b.Field(Of Integer)("Presort_Pieces"),
                         courtesy = p.Field(Of String)("Courtesy") Into Group
                Order By bunType, pkgDest, presortPieces, palletID, trayNum

        ' Option Compare Text makes the "C", "Y" and BunType tests case-insensitive, so "omx"
        ' is excluded too. A null Group_Pack_Indicator, FIRM or BunType compares as an empty
        ' string and is kept. A null Presort_Pieces throws when enumerated, unlike the other
        ' joins, which map it to 0.
        Return groupPackBundles
    End Function

End Module
