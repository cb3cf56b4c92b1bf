' Builds the package quantity records for one segment's pallets by passing data through a chain of
' temporary database tables, each filled by a SELECT ... INTO that reads the one before it. Column
' lists are first assembled for whichever qualification count fields exist in Qual_Report_Body.
' CHARGEABLE then counts rows per bundle, PQTtemp merges non-mixed and mixed-zone rows with bundle
' details, and PQT regroups them under an autoID key. Each PQT row gets a package number and is
' expanded into PQT_File rows, one per rate column. Charge allocation is then split per package,
' and grouped rows are concatenated into pqt.Data.
Imports System.Data.OleDb


Partial Module ussort_modMailDat24

#Region "Generate PACKAGE QUANTITY FILE - PQT"
    ''' <summary>
    ''' Only pallets in sgmt.PalletList are read. Output goes to pqt, whose RecordCount grows by one
    ''' per record added to pqt.Data. Any failure is rethrown as a new Exception with a localized
    ''' message.
    ''' </summary>
    Private Sub GeneratePackageQuantityFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef pqt As MailDatFilePiece, ByRef sgmt As EFileOptions.Segment)

            ' Stores the localized section label in the module-level currentSection before any
            ' work starts.
            currentSection = Lt("PQT File")

            ' Four parallel lists are built in the same field order. wheres sums each field for
            ' non-mixed rows. sumqual counts rows under the same alias for mixed rows. wheres4e
            ' holds the bare aliases for the outer select. qual2sum re-sums each alias under a
            ' name ending in "t". The shared order keeps the UNION ALL columns aligned by
            ' position.
            Dim wheres As String = ""
            Dim sumqual As String = ""
            Dim qual2sum As String = ""
            Dim wheres4e As String = ""

        Try
            ' Each field is added only if the column exists, so the lists vary by database. With
            ' only WS present, wheres becomes ", sum(iif(isnull([WS]),0,[WS])) as sws" and
            ' qual2sum becomes ", sum(sws) as swst".
            If (db.DoesFieldExist("Qual_Report_Body", "WS")) Then
                wheres = wheres + ", sum(iif(isnull([WS]),0,[WS])) as sws"
                ' On the mixed branch every matching body row counts as one, whatever the field
                ' holds.
                sumqual = sumqual + ", count(*) as sws"
                wheres4e = wheres4e + ", sws"
                qual2sum = qual2sum + ", sum(sws) as swst"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "HD")) Then
                wheres = wheres + ", sum(iif(isnull([HD]),0,[HD])) as shd"
                sumqual = sumqual + ", count(*) as shd"
                wheres4e = wheres4e + ", shd"
                qual2sum = qual2sum + ", sum(shd) as shdt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "HDP")) Then
                wheres = wheres + ", sum(iif(isnull([HDP]),0,[HDP])) as shdp"
                sumqual = sumqual + ", count(*) as shdp"
                wheres4e = wheres4e + ", shdp"
                qual2sum = qual2sum + ", sum(shdp) as shdpt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "CR")) Then
                wheres = wheres + ", sum(iif(isnull([CR]),0,[CR])) as scr"
                sumqual = sumqual + ", count(*) as scr"
                wheres4e = wheres4e + ", scr"
                qual2sum = qual2sum + ", sum(scr) as scrt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "5D")) Then
                wheres = wheres + ", sum(iif(isnull([5D]),0,[5D])) as s5d"
                sumqual = sumqual + ", count(*) as s5d"
                wheres4e = wheres4e + ", s5d"
                qual2sum = qual2sum + ", sum(s5d) as s5dt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "3D")) Then
                wheres = wheres + ", sum(iif(isnull([3D]),0,[3D])) as s3d"
                sumqual = sumqual + ", count(*) as s3d"
                wheres4e = wheres4e + ", s3d"
                qual2sum = qual2sum + ", sum(s3d) as s3dt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "AD")) Then
                wheres = wheres + ", sum(iif(isnull([AD]),0,[AD])) as sad"
                sumqual = sumqual + ", count(*) as sad"
                wheres4e = wheres4e + ", sad"
                qual2sum = qual2sum + ", sum(sad) as sadt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "MD")) Then
                wheres = wheres + ", sum(iif(isnull([MD]),0,[MD])) as smd"
                sumqual = sumqual + ", count(*) as smd"
                wheres4e = wheres4e + ", smd"
                qual2sum = qual2sum + ", sum(smd) as smdt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "5B")) Then
                wheres = wheres + ", sum(iif(isnull([5B]),0,[5B])) as s5b"
                sumqual = sumqual + ", count(*) as s5b"
                wheres4e = wheres4e + ", s5b"
                qual2sum = qual2sum + ", sum(s5b) as s5bt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "3B")) Then
                wheres = wheres + ", sum(iif(isnull([3B]),0,[3B])) as s3b"
                sumqual = sumqual + ", count(*) as s3b"
                wheres4e = wheres4e + ", s3b"
                qual2sum = qual2sum + ", sum(s3b) as s3bt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "AB")) Then
                wheres = wheres + ", sum(iif(isnull([AB]),0,[AB])) as sab"
                sumqual = sumqual + ", count(*) as sab"
                wheres4e = wheres4e + ", sab"
                qual2sum = qual2sum + ", sum(sab) as sabt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "MB")) Then
                wheres = wheres + ", sum(iif(isnull([MB]),0,[MB])) as smb"
                sumqual = sumqual + ", count(*) as smb"
                wheres4e = wheres4e + ", smb"
                qual2sum = qual2sum + ", sum(smb) as smbt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "PRESORT")) Then
                wheres = wheres + ", sum(iif(isnull([PRESORT]),0,[PRESORT])) as spresort"
                sumqual = sumqual + ", count(*) as spresort"
                wheres4e = wheres4e + ", spresort"
                qual2sum = qual2sum + ", sum(spresort) as spresortt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "FB")) Then
                wheres = wheres + ", sum(iif(isnull([FB]),0,[FB])) as sfb"
                sumqual = sumqual + ", count(*) as sfb"
                wheres4e = wheres4e + ", sfb"
                qual2sum = qual2sum + ", sum(sfb) as sfbt"
            End If
            If (db.DoesFieldExist("Qual_Report_Body", "BB")) Then
                wheres = wheres + ", sum(iif(isnull([BB]),0,[BB])) as sbb"
                sumqual = sumqual + ", count(*) as sbb"
                wheres4e = wheres4e + ", sbb"
                qual2sum = qual2sum + ", sum(sbb) as sbbt"
            End If
            'BS qualification and 4E
            If (db.DoesFieldExist("Qual_Report_Body", "BS")) Then
                ' BS is handled exactly like the fields above it, adding an sbs alias and an sbst
                ' total.
                wheres = wheres + ", sum(iif(isnull([BS]),0,[BS])) as sbs"
                sumqual = sumqual + ", count(*) as sbs"
                wheres4e = wheres4e + ", sbs"
                qual2sum = qual2sum + ", sum(sbs) as sbst"
            End If
           

            ' Each list starts with ", ", so Mid(...,3) drops the first two characters. For
            ' example, ", sws, shd" becomes "sws, shd". With no qualification fields, no valid
            ' query can be built.
            If (Len(wheres) > 0) Then
                wheres = Mid(wheres, 3)
                sumqual = Mid(sumqual, 3)
                wheres4e = Mid(wheres4e, 3)
                qual2sum = Mid(qual2sum, 3)
            Else
                ' The outer Catch replaces this message with its own fixed text.
                Throw New Exception(Lt("No qual field for pqt"))
            End If

            Dim drop As String
            'CHANGE lets create the chargable information into our own little table where all mixed boxes are listed 1 time instead of mulitple so we can get an accurate count 

            If (db.DoesTableExist("CHARGEABLE")) Then
                ' SELECT ... INTO fails when the target table already exists, so a leftover table
                ' from an earlier run is dropped first.
                drop = "DROP TABLE CHARGEABLE"
                db.Execute(drop)
            End If

            ' Counts body rows per pallet, tray and bundle across all pallets. The segment filter
            ' is applied later, when PQTtemp joins CHARGEABLE on those three keys to get cnt.
            Dim chargeable As String = "SELECT [Pallet_ID], [TRAY_NUM], [BundleNum], count(*) as cnt " + _
                         "INTO CHARGEABLE " + _
                         "FROM Qual_Report_Body " + _
                         "GROUP BY [Pallet_ID], [TRAY_NUM], [BundleNum]"

            db.Execute(chargeable)


            ' Derived table q is a UNION ALL of two parts. Rows with zone other than M are marked
            ' 'N', get summed PIECE_COUNT and rate code NA. Rows with zone M are marked 'Y' and
            ' matched to addlist on pallet, tray, bundle and qualid = bundlePartNum. They take
            ' zone and rate code from addlist and get 0 actual pieces. q is left-joined to Bundle
            ' for carrier route, rate level and barcode, and to CHARGEABLE for cnt. The outer
            ' GROUP BY keeps one row per distinct combination.
            Dim sql As String = "SELECT q.[mixed], " + _
            "c.[cnt], " + _
            "q.[pid], " + _
            "q.[tid], " + _
            "q.[bid], " + _
            "q.[pkg_dest], " + _
            "b.[CARRIER_ROUTE] AS Carrier_Route, " + _
            "q.[BunType], " + _
            "b.[Rate_Level], " + _
            "b.[Barcode] AS Barcode, " + _
            "q.[Zone], " + _
            "q.[CQTID], " + _
            "q.[Group_Pack_Indicator], " + _
            "q.[RATE_CODE], " + _
            "q.[actualPieces], " + _
            wheres4e + Space(1) + _
            "INTO PQTtemp " + _
            "FROM ((SELECT 'N' as mixed, [PALLET_ID] AS pid, [TRAY_NUM] AS tid, [BundleNum] AS bid, " + _
                          "IIf([Bundle_Dest]='',[Tray_DEST],[Bundle_Dest]) AS PKG_DEST, " + _
                          "[Zone], " + _
                          "[bunType], " + _
                          "[bundleSortNumber], " + _
                          "[containerSortNumber], " + _
                          "sum([PIECE_COUNT]) as actualPieces, " + _
                         wheres + ", " + _
                          "[CQTID] , " + _
                          "[GROUP_PACK_INDICATOR], " + _
                          "'NA' as RATE_CODE " + _
                          "FROM [QUAL_REPORT_BODY] WHERE [zone]<>'M' " + _
                          "AND [PALLET_ID] IN(" + String.Join(",", sgmt.PalletList) + ") GROUP BY [PALLET_ID], [TRAY_NUM], [BundleNum], " + _
                          "IIf([Bundle_Dest]='',[Tray_DEST],[Bundle_Dest]), " + _
                          "[Zone], " + _
                          "[BunType], " + _
                          "[bundleSortNumber], " + _
                          "[containerSortNumber], " + _
                          "[CQTID], " + _
                          "[Group_Pack_Indicator] Union All " + _
            "SELECT 'Y' as mixed, q.[PALLET_ID] AS pid, " + _
                          "q.[TRAY_NUM] AS tid, " + _
                          "q.[BundleNum] AS bid, " + _
                          "IIf(q.[Bundle_Dest]='',q.[Tray_DEST],q.[Bundle_Dest]) AS PKG_DEST, " + _
                          "a.[Zone], " + _
                          "q.[bunType] , " + _
                          "q.[bundleSortNumber], " + _
                          "q.[containerSortNumber], " + _
              "0 as actualPieces, " + _
            sumqual + ", " + _
                         "mid(q.[CQTID], instr(q.[CQTID], a.[RATE_CODE] & iif(len(a.[Zone])=2, mid(a.[Zone],1,1), a.[Zone]) & '-'), instr(instr(q.[CQTID], a.[RATE_CODE] & iif(len(a.[Zone])=2, mid(a.[Zone],1,1), a.[Zone]) & '-'),q.[CQTID], '|') - instr(q.[CQTID], a.[RATE_CODE] & iif(len(a.[Zone])=2, mid(a.[Zone],1,1), a.[Zone]) & '-')+1) as CQTID, " + _
                          "q.[Group_Pack_Indicator], " + _
                          "a.[RATE_CODE] " + _
                          "FROM [QUAL_REPORT_BODY] q, " + _
                          "[addlist] a WHERE a.[Pallet] = q.[Pallet_ID] and " + _
                          "a.[Tray_num] = q.[Tray_num] and " + _
                          "a.[BundleNum] = q.[BundleNum] and " + _
                          "a.[qualid] = q.[bundlePartNum] and " + _
                          "q.[Zone] ='M' AND " + _
                          "a.[Pallet] IN (" + String.Join(",", sgmt.PalletList) + ") GROUP BY q.[PALLET_ID], q.[TRAY_NUM], q.[BundleNum], " + _
                          "IIf(q.[Bundle_Dest]='',q.[Tray_DEST],q.[Bundle_Dest]), " + _
                          "a.[Zone], " + _
                          "q.[BunType], " + _
                          "q.[bundleSortNumber], " + _
                          "q.[containerSortNumber], " + _
                          "q.[CQTID], " + _
                          "q.[Group_Pack_Indicator], " + _
                          "a.[RATE_CODE] ) " + _
                    "q LEFT JOIN [Bundle] AS b ON (q.[containerSortNumber] = b.[containerSortNumber]) " + _
                                                       "AND (q.[bundleSortNumber] = b.[bundleSortNumber]) " + _
                                                       "AND (q.[pid] = b.[Pallet_ID]) " + _
                                                       "AND (q.[tid] = b.[TRAY_NUM]) " + _
                                                       "AND (q.[bid] = b.[BundleNum])) " + _
                "LEFT JOIN [CHARGEABLE] AS c ON (q.[pid] = c.[Pallet_ID]) " + _
               "AND (q.[tid] = c.[TRAY_NUM]) " + _
               "AND (q.[bid] = c.[BundleNum]) " + _
                "WHERE q.[pid] IN (" + String.Join(",", sgmt.PalletList) + ") " + _
                "GROUP BY q.[pid], " + _
                                "q.[tid], " + _
                                "q.[bid], " + _
                                "q.[pkg_dest], " + _
                                "b.[CARRIER_ROUTE], " + _
                                "q.[BunType], " + _
                                "b.[Rate_Level], " + _
                                "b.[Barcode], " + _
                                "q.[Zone], " + _
                                "q.[CQTID], " + _
                                "q.[Group_Pack_Indicator], " + _
                "q.[mixed], " + _
                "q.[RATE_CODE], " + _
                wheres4e + ", " + _
                "c.[cnt], " + _
                "q.[actualPieces] " + _
                "ORDER BY q.[pid], " + _
                         "q.[tid], " + _
                         "q.[bid], " + _
                         "q.[pkg_dest], " + _
                         "b.[CARRIER_ROUTE], " + _
                         "q.[BunType], " + _
                         "b.[Rate_Level], " + _
                         "b.[Barcode], " + _
                         "q.[Zone], " + _
                         "q.[CQTID], " + _
                         "q.[Group_Pack_Indicator], " + _
                         wheres4e + ", " + _
                         "c.[cnt], " + _
                         "q.[actualPieces]"

            ' PQTtemp must not exist before the INTO query runs.
            If (db.DoesTableExist("PQTtemp")) Then
                drop = "DROP TABLE PQTtemp"
                db.Execute(drop)
            End If

            ' On the mixed branch, CQTID is cut out of q.CQTID. The cut starts at RATE_CODE plus
            ' the zone's first character plus '-', and runs through the next '|'. For example,
            ' with RATE_CODE X, zone 3 and CQTID 'W3-5|X3-7|', the start is 6 and the next '|' is
            ' at 10. That gives length 10-6+1=5 and the result 'X3-7|'.
            db.Execute(sql)

            'create the mixed pqt with corrosponding bundle and pallet count
            If (db.DoesTableExist("PQT")) Then
                drop = "DROP TABLE PQT"
                db.Execute(drop)
            End If

            ' id starts at 0 and is filled in per row later. Zone1 keeps only the first character
            ' of two-character zones, so grouping here merges rows that differed only in the
            ' zone's second character. Their counts are summed into the "t" columns, so sws
            ' becomes swst.
            sql = "SELECT 0 as id, [mixed], [RATE_CODE], [cnt], [pid], [tid], [bid], [pkg_dest], [Carrier_Route], [bunType], [Rate_Level], [Barcode], iif(len([Zone])=2, mid([Zone],1,1), [Zone]) as Zone1, " +
                "[CQTID], [GROUP_PACK_INDICATOR], [actualPieces], " + qual2sum + " INTO PQT From [PQTtemp] WHERE [pid] IN (" + String.Join(",", sgmt.PalletList) + ") " + _
                "GROUP BY [pid], " + _
                         "[tid], " + _
                         "[bid], " + _
                         "[pkg_dest], " + _
                         "[Carrier_Route], " + _
                         "[bunType], " + _
                         "[Rate_Level], " + _
                         "[Barcode], " + _
                         "iif(len([Zone])=2, mid([Zone],1,1), [Zone]), " + _
                         "[CQTID], " + _
                         "[GROUP_PACK_INDICATOR], " + _
                         "[cnt], " + _
             "[mixed], " + _
             "[RATE_CODE], " + _
             "[actualPieces] " + _
                         "ORDER BY [pid], " + _
                                  "[tid], " + _
                                  "[bid], " + _
                                  "[pkg_dest], " + _
                                  "[CARRIER_ROUTE], " + _
                                  "[BunType], " + _
                                  "[Rate_Level], " + _
                                  "[Barcode], " + _
                                  "iif(len([Zone])=2, mid([Zone],1,1), [Zone]), " + _
                                  "[CQTID], " + _
                                  "[GROUP_PACK_INDICATOR], [cnt], " + _
                         "[actualPieces]"

            db.Execute(sql)
            ' The counter key is added after the INTO query because SELECT ... INTO cannot create
            ' it. It gives each PQT row a unique autoID for the UPDATE inside the read loop.
            db.Execute("ALTER TABLE PQT ADD COLUMN autoID COUNTER PRIMARY KEY")

            ' CHARGEABLE and PQTtemp are no longer needed once PQT holds the merged data.
            If (db.DoesTableExist("CHARGEABLE")) Then
                drop = "DROP TABLE CHARGEABLE"
                db.Execute(drop)
            End If

            If (db.DoesTableExist("PQTtemp")) Then
                drop = "DROP TABLE PQTtemp"
                db.Execute(drop)
            End If

            If (db.DoesTableExist("PQT_File")) Then
                drop = "DROP TABLE PQT_File"
                db.Execute(drop)
            End If

            Dim code As String
            ' The column widths follow the fixed-width record layout. The columns must stay in
            ' this order, because rows are inserted with a positional VALUES list.
            sql = "CREATE TABLE PQT_File " + _
            "(Job_ID varchar(8), " + _
            "CQT_Database_ID varchar(8), " + _
            "Package_ID varchar(6), " + _
            "Package_Zip_Code varchar(6), " + _
            "Package_Carrier_Route varchar(4), " + _
            "Package_Level varchar(2), " + _
            "Package_Preparation_Type varchar(1), " + _
            "Number_of_Copies varchar(5), " + _
            "Number_of_Pieces varchar(5), " + _
            "Bundle_Charge_Allocation varchar(7), " + _
            "Combo_pack_ID varchar(6), " + _
            "PQT_Record_Status varchar(1), " + _
            "Reserve varchar(11), " + _
            "Closing_Character varchar(1))"

            db.Execute(sql)
            ' chk holds the key of the previous package and pkgid is a running counter, so the
            ' first package gets number 1.
            Dim chk As String = ""
            Dim pkgid As Integer = 0
            ' The sort keeps rows of the same package next to each other. pkgid only increases
            ' when the key changes, so a different order would split one package into several
            ' numbers.
            sql = "SELECT * FROM PQT ORDER BY [pid], [tid], [bid], [pkg_dest], [CARRIER_ROUTE], [BunType], [Rate_Level], [Barcode], [Zone1], [CQTID], [GROUP_PACK_INDICATOR], [cnt]"
            Using cmd As New OleDbCommand(sql, db.connection)
                Using rs As OleDbDataReader = cmd.ExecuteReader()
                    While (rs.Read())
                        Dim RECS As String() = Nothing
                    'change rate key for everything but mixed boxes. this fixes for 4e mixed box with mutiple destinations but only changing the routenumber not the pkg_dest
                    Dim level As Double
                    ' For rows with bundle number 0 or group pack indicator other than B, the
                    ' package key includes pkg_dest and level is 0. For B bundles, the key leaves
                    ' out pkg_dest, so destinations within one bundle share a package number, and
                    ' level is 1. For example, a bundle with pid 1, tid 2, bid 3 and destinations
                    ' 12345 and 12346 gets two numbers unless it is B.
                    If (FVI(rs, "bid") = 0 Or FVS(rs, "GROUP_PACK_INDICATOR") <> "B") Then
                        If ((FVS(rs, "pid") + FVS(rs, "tid") + FVS(rs, "bid") + FVS(rs, "pkg_dest")) <> chk) Then
                            chk = (FVS(rs, "pid") + FVS(rs, "tid") + FVS(rs, "bid") + FVS(rs, "pkg_dest"))
                            pkgid = pkgid + 1
                        End If
                        level = 0.0
                    Else
                        If ((FVS(rs, "pid") + FVS(rs, "tid") + FVS(rs, "bid")) <> chk) Then
                            chk = FVS(rs, "pid") + FVS(rs, "tid") + FVS(rs, "bid")
                            pkgid = pkgid + 1
                        End If
                        level = 1.0
                        End If
                        ' The number is written back through autoID while the reader on PQT is
                        ' still open.
                        db.Execute("UPDATE PQT set id = " & pkgid & " where autoID=" & FVS(rs, "autoID"))

                        ' A mixed row carries a single rate, so its count column name is rebuilt
                        ' from RATE_CODE. RATE_CODE 5D gives s5Dt, which names the qual2sum total
                        ' for 5D.
                        If (FVS(rs, "mixed").Equals("Y", StringComparison.OrdinalIgnoreCase)) Then
                            RECS = Split("s" & FVS(rs, "RATE_CODE") & "t", "|")
                        Else
                            ' Non-mixed rows take the '|'-separated names returned by
                            ' GetRateCodes. Each name is used below as a column name of the
                            ' current row.
                            RECS = Split(GetRateCodes(rs, wheres4e), "|")
                        End If

                        ' Each rate column yields one PQT_File row with the same package number.
                        For Each row As String In RECS


                        ' Mid(row, 2) passes the column name without its first character, so s5dt
                        ' becomes 5dt. FVS(rs, row) passes that column's value from the current
                        ' row.
                        code = InsertPackageQuantityFileRecord(mdo, soptions, FVS(rs, "CQTID"), Mid(row, 2), FVS(rs, "Zone1"), FVShort(rs, "pid"), FVShort(rs, "tid"), FVShort(rs, "bid"), FVS(rs, "PKG_DEST"), FVS(rs, "CARRIER_ROUTE"), FVS(rs, "BunType"), FVS(rs, row), level, FVS(rs, "Group_Pack_Indicator"), pkgid, FVI(rs, "actualPieces"))

                        ' A return value of "F" marks a failed record build and stops the whole
                        ' file.
                        If (code = "F") Then
                            Throw New Exception(Lt("Failed to generate a PQT ID"))
                        End If
                            ' code is placed directly between the VALUES parentheses, so it must
                            ' already be a complete, comma-separated literal list in PQT_File
                            ' column order.
                            db.Execute("INSERT INTO PQT_File VALUES(" + code + ")")

                        Next
                    End While

                        ' The index is created after all inserts and before the per-package
                        ' updates below, which look rows up by Package_ID.
                        db.Execute("CREATE INDEX PQT_PACKAGE_INDEX ON PQT_File (Package_ID)")

                End Using
            End Using


            ' 1/count(*) gives each row its share of its package. For example, a package with 4
            ' rows gets 0.25. Only rows whose allocation still reads '1000000' are overwritten
            ' with DoubleFix's text of that share.
            sql = "SELECT Package_ID, (1/ count(*)) as cnt FROM PQT_File GROUP BY Package_ID"
            Using cmd1 As New OleDbCommand(sql, db.connection)
                Using rs1 As OleDbDataReader = cmd1.ExecuteReader()
                    While (rs1.Read())
                        db.Execute("UPDATE PQT_FILE set Bundle_Charge_Allocation = '" + _
                        DoubleFix(FVD(rs1, "cnt"), 1, 6, False) + _
                        "' WHERE Package_ID='" + _
                        FVS(rs1, "Package_ID") + _
                        "' and Bundle_Charge_Allocation='1000000'")
                    End While
                End Using
            End Using
            ' Grouping on every column except copies and pieces merges rows that differ only in
            ' those counts and sums them. Ordering by package_id keeps the output in package
            ' order.
            sql = "select [job_id], [cqt_database_id], [package_id], [package_zip_code], [package_carrier_route], [package_level], [package_preparation_type], sum([number_of_copies]) as copies, sum([number_of_pieces]) as pieces, [Combo_pack_ID], [bundle_charge_allocation], [pqt_record_status], [reserve], [closing_character] From PQT_File GROUP BY [job_id], [cqt_database_id], [package_id], [package_zip_code], [package_carrier_route], [package_level], [package_preparation_type], [Combo_pack_ID], [bundle_charge_allocation], [pqt_record_status], [reserve], [closing_character] order by [package_id]"
            Using cmd3 As New OleDbCommand(sql, db.connection)
                Using rs3 As OleDbDataReader = cmd3.ExecuteReader()
                    code = ""
                    While (rs3.Read())
                        ' One record is counted for each grouped row added to pqt.Data.
                        pqt.RecordCount = pqt.RecordCount + 1
                        Dim Rows(0 To 13) As String

                        Rows(0) = FVS(rs3, "job_id")
                        Rows(1) = FVS(rs3, "cqt_database_id")
                        Rows(2) = FVS(rs3, "package_id")
                        Rows(3) = FVS(rs3, "package_zip_code")
                        Rows(4) = FVS(rs3, "package_carrier_route")
                        Rows(5) = FVS(rs3, "package_level")
                        ' Preparation type, copies and pieces pass through SpaceFix with their
                        ' column widths of 1, 5 and 5. The other fields are used as stored.
                        Rows(6) = SpaceFix(FVS(rs3, "package_preparation_type"), 1)
                        Rows(7) = SpaceFix(FVS(rs3, "copies"), 5)
                        Rows(8) = SpaceFix(FVS(rs3, "pieces"), 5)
                        Rows(9) = FVS(rs3, "bundle_charge_allocation")
                        Rows(10) = FVS(rs3, "Combo_pack_ID")
                        Rows(11) = FVS(rs3, "pqt_record_status")
                        Rows(12) = FVS(rs3, "reserve")
                        Rows(13) = FVS(rs3, "closing_character")
                        ' Fields are joined with no separator, so the record layout depends on
                        ' each field already being at its column width.
                        code = String.Concat(Rows)
                    pqt.Data.Add(code)
                End While
            End Using
            End Using

        Catch ex As NoNullAllowedException
            ' A NoNullAllowedException keeps its own message inside the rethrown text.
            Throw New Exception(Le("F - ") + Lt("Failed to generate Package Quantity") + Space(1) + Le("(") + ex.Message + Le(")"))
        Catch ex As Exception
            ' Every other error, including the two thrown inside this method, is replaced by this
            ' fixed message, and the original message is lost.
            Throw New Exception(Le("F - ") + Lt("Failed to generate Package Quantity (Referential Integrity Error)"))
        End Try
    End Sub

#End Region
End Module
