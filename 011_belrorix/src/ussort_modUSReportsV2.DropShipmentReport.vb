' Builds a drop shipment report. One query groups addressed records by sort number, entry level,
' entry ZIP and joined destination entries, and merges the rows into a list of drop-ship entries
' with summed pallet and piece counts. For each entry it gathers the matching sort numbers. It
' then writes mailer, origin, weight, class, category, container counts and a facility address
' into a BackGroundReport, using a running page counter. Container counts come from the TRAY,
' Bundle or addlist tables, depending on the pallet options. FixRound pads a decimal string with
' trailing zeros.
Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Returns an empty string when the report was built or there was nothing to report, and an
    ''' error message otherwise, so callers detect success by an empty result.
    ''' </summary>
    Private Function CreateDropShipmentReport(ByRef soptions As USSortOptions, ByRef db As DBOLE) As String
        CreateDropShipmentReport = String.Empty
        ' Holds one entry per distinct combination as judged by DropShipEntry's equality; counts
        ' from rows that compare equal are added into the first such entry.
        Dim dseList As New List(Of DropShipEntry)
        ' Running page number; it only advances for entries that have sort numbers, so skipped
        ' entries leave no gap in the numbering.
        Dim j As Integer
        Try
            'Find all the count of permit/destination numbers
            Using com As New OleDb.OleDbCommand("SELECT s.[sortNumber], s.[EntryLevel], s.[EntryZip], s.[DEntryDDU] & s.[DEntrySCF] & s.[DEntryADC] & s.[DEntryASF] & s.[DEntryNDC] as [DestinationEntries], p.[pallets], count(*) as totalRecords FROM [addlist] a, [SubSortDetails] s, (SELECT [sortNumber], count(*) as pallets FROM [pallet] GROUP BY [sortNumber]) p WHERE a.[containerSortNumber] = p.[sortNumber] AND p.[sortNumber] = s.[sortNumber] AND NOT a.[listOrder] IS NULL GROUP BY s.[sortNumber], s.[entryLevel], s.[EntryZip], s.[DEntryDDU] & s.[DEntrySCF] & s.[DEntryADC] & s.[DEntryASF] & s.[DEntryNDC], p.[pallets]", db.connection)
                ' Each row is one sort number with its entry level, entry ZIP, its five
                ' destination entry columns joined end to end, its pallet count and the number of
                ' addlist records with a list order. Sort numbers with no pallet rows drop out of
                ' the join.
                Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                    While dr.Read()
                        ' The joined destination text is split on both '|' and ',', and only the
                        ' first token is kept; for example 'A,B|C' gives A, B and C, and A is
                        ' used.
                        Dim parts() As String = FVS(dr, "DestinationEntries").Split("|"c, ","c)
                        ' A row is skipped only when the split gives a single blank token; a value
                        ' such as '|X' still passes, with an empty first token.
                        If parts.Length > 1 OrElse Not String.IsNullOrWhiteSpace(parts(0)) Then
                            Dim dse As New DropShipEntry(FVS(dr, "EntryLevel"), FVS(dr, "EntryZip"), parts(0), FVI(dr, "pallets"), FVI(dr, "totalRecords"))
                            ' Merging example: two equal rows with 2 and 3 pallets and 100 and 150
                            ' pieces become one entry with 5 pallets and 250 pieces.
                            If dseList.Contains(dse) Then
                                dseList(dseList.IndexOf(dse)).PalletCount += dse.PalletCount
                                dseList(dseList.IndexOf(dse)).PieceCount += dse.PieceCount
                            Else
                                dseList.Add(dse)
                            End If
                        End If
                    End While
                End Using
            End Using
            ' Returning here, before the report object exists, means an empty selection produces
            ' no report and still reports success.
            If dseList.Count = 0 Then Return String.Empty
            'Create the report
            'First initialize all the values for the report
            Using bg As New BackGroundReport(db, "Drop_Shipment_Table", "Drop_Shipment_Table", "DropShip", GetDateSql(soptions.MailingDate))
                ' On an initialization failure the function ends with a message naming the report
                ' and the mailing date in yyyy-MM-dd form; the Using block still disposes bg.
                If Not bg.IsInitialized Then Return Le("Failed to initialize report:" & "Drop Ship Report - ") & "DropShip" & Space(1) & soptions.MailingDate.ToString("yyyy-MM-dd")
                Dim mListOfSubsortNumbers As String
                j = 0
                For Each de In dseList
                    mListOfSubsortNumbers = String.Empty
                    ' Collects every sort number whose entry level and entry ZIP match this entry,
                    ' so the container queries below cover all sort numbers merged into it. A
                    ' Nothing level or ZIP is sent as an empty string.
                    Using com As New OleDb.OleDbCommand("select sortNumber from SUBSORTDETAILS where EntryLevel=? and EntryZip=?", db.connection)
                        com.Parameters.AddWithValue("@EntryLevel", If(de.EntryLevel, String.Empty))
                        com.Parameters.AddWithValue("@EntryZip", If(de.EntryZip, String.Empty))
                        Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                            Dim all As New List(Of String)
                            While dr.Read()
                                all.Add(FVS(dr, "sortNumber"))
                            End While
                            ' Produces a comma list such as '12,15,20' that is pasted directly
                            ' into the IN clauses below.
                            mListOfSubsortNumbers = String.Join(",", all.ToArray)
                        End Using
                    End Using
                    ' An empty list would leave an empty IN list in those queries, so such entries
                    ' are skipped before j advances.
                    If String.IsNullOrWhiteSpace(mListOfSubsortNumbers) Then
                        Continue For
                    End If
                    j += 1
                    ' The three mailer fields come from the mailing agent when it has a customer
                    ' name, and otherwise from the permit holder, so they always come from the
                    ' same party.
                    If soptions.MailingAgent.CustomerName <> "" Then
                        bg.InsertFullValuePage(db, "MAILER_NAME", soptions.MailingAgent.CustomerName, False, j)
                        bg.InsertFullValuePage(db, "MAILER_CONTACT_NAME", soptions.MailingAgent.ContactName, False, j)
                        bg.InsertFullValuePage(db, "MAILER_CONTACT_TELEPHONE", soptions.MailingAgent.Telephone, False, j)
                    Else
                        bg.InsertFullValuePage(db, "MAILER_NAME", soptions.PermitHolder.CustomerName, False, j)
                        bg.InsertFullValuePage(db, "MAILER_CONTACT_NAME", soptions.PermitHolder.ContactName, False, j)
                        bg.InsertFullValuePage(db, "MAILER_CONTACT_TELEPHONE", soptions.PermitHolder.Telephone, False, j)
                    End If
                    bg.InsertFullValuePage(db, "ORIGIN_CITYSTATE", soptions.OrigCity & " " & soptions.OrigState, False, j)
                    bg.InsertFullValuePage(db, "ORIGIN_ZIP", soptions.OrigZip, False, j)
                    ' Variable-weight mailings only tick the non-identical box. Identical-weight
                    ' mailings also get a single-piece weight: PieceWeight divided by 16 and
                    ' passed to SciRound with 4, so 8 gives 0.5.
                    If soptions.SimpleVariablePiece Then
                        bg.InsertFullValuePage(db, "CHECK_NONIDENTICAL_WEIGHT", "X", False, j)
                    Else
                        bg.InsertFullValuePage(db, "CHECK_IDENTICAL_WEIGHT", "X", False, j)
                        bg.InsertFullValuePage(db, "SINGLE_PIECE_POUNDS", SciRound((soptions.PieceWeight / 16),
                                                                                                 4), False, j)
                    End If
                    ' Only these class values tick a class box, and 102 also prints the
                    ' publication title; a value matching none of the branches leaves every class
                    ' box blank.
                    If soptions.MailClass = 102 Then
                        bg.InsertFullValuePage(db, "CHECK_MAILCLASS_PER", "X", False, j)
                        bg.InsertFullValuePage(db, "PUBBOX_LINE1", soptions.PubTitle, False, j)
                    ElseIf soptions.MailClass = 101 Then
                        bg.InsertFullValuePage(db, "CHECK_MAILCLASS_MKT", "X", False, j)
                    ElseIf soptions.MailClass = 103 Then
                        bg.InsertFullValuePage(db, "CHECK_MAILCLASS_PKG", "X", False, j)
                    ElseIf CStr(soptions.MailClass) = "international" Then
                        bg.InsertFullValuePage(db, "CHECK_MAILCLASS_INT", "X", False, j)
                    End If
                    ' Multiplies the already-rounded single-piece value by the entry's piece
                    ' count, so 0.5 per piece over 250 pieces gives 125; rounding is applied per
                    ' piece, not to the total.
                    bg.InsertFullValuePage(db, "TOTAL_GROSS_WEIGHT",
                                           SciRound(
                                           soptions.PieceWeight / 16, 4) * de.PieceCount,
                                           False, j)
                    ' At most one category box is ticked from PieceType; parcels split on
                    ' SimpleMachinable, and unrecognized types tick none.
                    If soptions.PieceType = "LETTER" Then
                        bg.InsertFullValuePage(db, "CHECK_CAT_LETTERS", "X", False, j)
                    ElseIf soptions.PieceType = "FLAT" Then
                        bg.InsertFullValuePage(db, "CHECK_CAT_FLAT", "X", False, j)
                    ElseIf soptions.PieceType = "PARCEL" Then
                        If soptions.SimpleMachinable Then
                            bg.InsertFullValuePage(db, "CHECK_CAT_MACH_PRCL", "X", False, j)
                        Else
                            bg.InsertFullValuePage(db, "CHECK_CAT_NONMACH_PRCL", "X", False, j)
                        End If
                    ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                        bg.InsertFullValuePage(db, "CHECK_CAT_IRRG", "X", False, j)
                    End If
                    ' The automation box is ticked in addition to the category box when any of the
                    ' three flags is set.
                    If soptions.SimpleAutomation Or soptions.SimpleCotrayed Or soptions.Merged Then
                        bg.InsertFullValuePage(db, "CHECK_CAT_AUTO", "X", False, j)
                    End If

                    'total pallets
                    If soptions.Pallets = True And soptions.BundlesOnPallets = False Then
                        Dim labelPallets As String
                        Dim label5DG As String
                        Dim label5DGS As String
                        Dim label5CR As String
                        Dim label5CRS As String
                        Dim label3DG As String
                        Dim labelOther As String
                        ' The seven field names are chosen once so the tray-level loop below can
                        ' be shared. Parcel types take precedence over the container code;
                        ' container codes S or R mean sacks, and any other code means trays.
                        If soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                            labelPallets = "NUM_PALLETS_OF_PARCELS"
                            label5DG = "PALLETS_PARCELS_5DG"
                            label5DGS = "PALLETS_PARCELS_5DGS"
                            label5CR = "PALLETS_PARCELS_CR5"
                            label5CRS = "PALLETS_PARCELS_CR5S"
                            label3DG = "PALLETS_PARCELS_3DG"
                            labelOther = "PALLETS_PARCELS_OTHER"
                        ElseIf soptions.USContainerTypeCode = "S" OrElse soptions.USContainerTypeCode = "R" Then
                            labelPallets = "NUM_PALLETS_OF_SACKS"
                            label5DG = "PALLETS_SACKS_5DG"
                            label5DGS = "PALLETS_SACKS_5DGS"
                            label5CR = "PALLETS_SACKS_CR5"
                            label5CRS = "PALLETS_SACKS_CR5S"
                            label3DG = "PALLETS_SACKS_3DG"
                            labelOther = "PALLETS_SACKS_OTHER"
                        Else
                            labelPallets = "NUM_PALLETS_OF_TRAYS"
                            label5DG = "PALLETS_TRAYS_5DG"
                            label5DGS = "PALLETS_TRAYS_5DGS"
                            label5CR = "PALLETS_TRAYS_CR5"
                            label5CRS = "PALLETS_TRAYS_CR5S"
                            label3DG = "PALLETS_TRAYS_3DG"
                            labelOther = "PALLETS_TRAYS_OTHER"
                        End If
                        ' Sums presort pieces per tray level over all of the entry's sort numbers.
                        ' Each level's total goes to its own field; 3DG and 3DGS share one field,
                        ' and unrecognized levels go to the other field.
                        Using com As New OleDb.OleDbCommand("SELECT sum([PRESORT_PIECES]) as total, [TRAY_LEVEL] FROM [TRAY] WHERE [sortNumber] in (" & mListOfSubsortNumbers & ") GROUP BY [TRAY_LEVEL]", db.connection)
                            Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                                While dr.Read()
                                    Dim palletType As String
                                    palletType = FVS(dr, "TRAY_LEVEL")
                                    If palletType = "5DG" Then
                                        bg.InsertFullValuePage(db, label5DG, FVS(dr, "total"),
                                                               True, j)
                                    ElseIf palletType = "5DGS" Then
                                        bg.InsertFullValuePage(db, label5DGS,
                                                               FVS(dr, "total"), True, j)
                                    ElseIf palletType = "5CR" Then
                                        bg.InsertFullValuePage(db, label5CR, FVS(dr, "total"),
                                                               True, j)
                                    ElseIf palletType = "5CRS" Then
                                        bg.InsertFullValuePage(db, label5CRS,
                                                               FVS(dr, "total"), True, j)
                                    ElseIf palletType = "3DG" Or palletType = "3DGS" Then
                                        bg.InsertFullValuePage(db, label3DG, FVS(dr, "total"),
                                                               True, j)
                                    Else
                                        bg.InsertFullValuePage(db, labelOther,
                                                               FVS(dr, "total"), True, j)
                                    End If
                                End While
                                ' Written after the loop, so the pallet count appears even when
                                ' the tray query returns no rows; it is the merged count from the
                                ' first query, not a count taken from TRAY.
                                bg.InsertFullValuePage(db, labelPallets,
                                                       de.PalletCount.ToString(), True, j)
                            End Using
                        End Using
                    ElseIf soptions.BundlesOnPallets Then
                        ' Follows the tray branch's pattern, but reads the Bundle table keyed by
                        ' bundleSortNumber, groups by bundle type and uses fixed bundle field
                        ' names.
                        Using com As New OleDb.OleDbCommand("SELECT sum([PRESORT_PIECES]) as total, [BunType] FROM [Bundle] WHERE [bundleSortNumber] in (" & mListOfSubsortNumbers & ") GROUP BY [BunType]", db.connection)
                            Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                                While dr.Read()
                                    Dim bundletype As String
                                    bundletype = FVS(dr, "BunType")
                                    If bundletype = "5DG" Then
                                        bg.InsertFullValuePage(db, "PALLETS_BUNDLES_5DG", FVS(dr, "total"),
                                                               True, j)
                                    ElseIf bundletype = "5DGS" Then
                                        bg.InsertFullValuePage(db, "PALLETS_BUNDLES_5DGS",
                                                               FVS(dr, "total"), True, j)
                                    ElseIf bundletype = "5CR" Then
                                        bg.InsertFullValuePage(db, "PALLETS_BUNDLES_CR5", FVS(dr, "total"),
                                                               True, j)
                                    ElseIf bundletype = "5CRS" Then
                                        bg.InsertFullValuePage(db, "PALLETS_BUNDLES_CR5S",
                                                               FVS(dr, "total"), True, j)
                                    ElseIf bundletype = "3DG" Or bundletype = "3DGS" Then
                                        bg.InsertFullValuePage(db, "PALLETS_BUINDLES_3DG", FVS(dr, "total"),
                                                               True, j)
                                    Else
                                        bg.InsertFullValuePage(db, "PALLETS_BUNDLES_OTHER",
                                                               FVS(dr, "total"), True, j)
                                    End If
                                End While
                                ' As in the tray branch, the pallet count is the merged count from
                                ' the first query and is written even when no bundle rows come
                                ' back.
                                bg.InsertFullValuePage(db, "NUM_PALLETS_OF_BUNDLES",
                                                       de.PalletCount.ToString(), True, j)
                            End Using
                        End Using
                    Else
                        ' Without pallets, parcels are counted as addressed records with a list
                        ' order, while other pieces get both a bundle count and a tray count.
                        If soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                            Using com As New OleDb.OleDbCommand("SELECT count(*) as total FROM [addlist] WHERE [containerSortNumber] in (" & mListOfSubsortNumbers & ") AND NOT [ListOrder] IS NULL", db.connection)
                                Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                                    If dr.Read Then
                                        bg.InsertFullValuePage(db, "NO_PARCELS",
                                                               FVS(dr, "total"), True, j)
                                    End If
                                End Using
                            End Using
                        Else
                            Using com As New OleDb.OleDbCommand("SELECT count(*) as total FROM [BUNDLE] WHERE [bundleSortNumber] in (" & mListOfSubsortNumbers & ")", db.connection)
                                Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                                    If dr.Read Then
                                        bg.InsertFullValuePage(db, "NUM_OF_BUNDLES",
                                                               FVS(dr, "total"), True, j)
                                    End If
                                End Using
                            End Using
                            Using com As New OleDb.OleDbCommand("SELECT count(*) as total FROM [TRAY] WHERE [sortNumber] in (" & mListOfSubsortNumbers & ")", db.connection)
                                Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                                    If dr.Read Then
                                        ' The same TRAY row count is labelled as sacks for
                                        ' container codes S or R, and as trays otherwise.
                                        If soptions.USContainerTypeCode = "S" Or soptions.USContainerTypeCode = "R" Then
                                            bg.InsertFullValuePage(db, "NUM_OF_SACKS",
                                                                   FVS(dr, "total"), True, j)
                                        Else
                                            bg.InsertFullValuePage(db, "NUM_OF_TRAYS",
                                                                   FVS(dr, "total"), True, j)
                                        End If
                                    End If
                                End Using
                            End Using
                        End If
                    End If
                    Dim destinationZip As String
                    destinationZip = String.Empty
                    ' For a level other than NONE, the comment shows the level without its first
                    ' character plus the first five characters of the entry ZIP; for example,
                    ' 'XABC' and '123456789' print 'ABC 12345'. A shorter level or ZIP makes
                    ' Substring throw, and the Catch then returns the message. NONE uses the
                    ' entry's destination ZIP instead.
                    If de.EntryLevel <> "NONE" Then
                        bg.InsertFullValuePage(db, "COMMENTS1", de.EntryLevel.Substring(1) & Space(1) & de.EntryZip.Substring(0, 5), False, j)
                        destinationZip = de.EntryZip
                    Else
                        destinationZip = de.DestinationZip
                    End If
                    'find address
                    If Not String.IsNullOrWhiteSpace(destinationZip) Then
                        Using pdb As New DBOLE(AddDirSep(GetUSDataCurrentPath) & "PAVE.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER")
                            Using com As New OleDb.OleDbCommand("SELECT [name], [address], [city], [state] FROM [DROP_SHIP_ADDRESS] WHERE [zip]=?", pdb.connection)
                                com.Parameters.AddWithValue("@zip", destinationZip)
                                Using dr As OleDb.OleDbDataReader = com.ExecuteReader()
                                    If dr.Read Then
                                        bg.InsertFullValuePage(db, "FACILITY_NAME",
                                                               FVS(dr, "name"), False, j)
                                        bg.InsertFullValuePage(db, "FACILITY_ADDRESS",
                                                               FVS(dr, "address"), False, j)
                                        bg.InsertFullValuePage(db, "FACILITY_CITY_STATE_ZIP",
                                        FVS(dr, "city") & " " & FVS(dr, "state") & "  " & destinationZip,
                                               False, j)
                                    End If
                                End Using
                            End Using
                        End Using
                    End If
                    ' A fixed product string is written for every entry that reaches this point,
                    ' as the last value on its page.
                    bg.InsertFullValuePage(db, "PRODUCT_AND_VERSION_1",
                                          "Northwind Mail Systems", False, j)
                Next
            End Using
            ' Success is signalled by an empty string, the same value returned when there were no
            ' entries.
            Return String.Empty
        Catch ex As Exception
            ' Any failure, including those from BackGroundReport or the address lookup, is logged
            ' through GenericException with a fixed code and a label passed through Lt. Its
            ' message becomes the return value, and values inserted before the failure are left in
            ' place.
            GenericException(ex, "IADD:2312", Lt("Drop Shipment report creation."))
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Pads a numeric string with trailing zeros up to four digits after its first decimal point.
    ''' For '1.5', the length is 3 and the point is at position 2, so 4-(3-2)=3 zeros give '1.5000'.
    ''' A string with four or more decimals gets no zeros, because the loop count is zero or
    ''' negative.
    ''' </summary>
    Private Function FixRound(ByRef Value As String, ByRef decimals As Short) As String
        Dim mDec As Integer
        Dim dpos As Integer
        Dim mRst As String
        mRst = Value
        dpos = InStr(mRst, ".")
        ' InStr returns 0 when there is no point, which converts to False, so a string without a
        ' point comes back unchanged; any found position converts to True.
        If dpos Then
            mDec = (4 - (Len(mRst) - InStr(mRst, ".")))
            For i = 1 To mDec
                mRst = mRst & "0"
            Next i
        End If

        Return mRst
    End Function
End Module
