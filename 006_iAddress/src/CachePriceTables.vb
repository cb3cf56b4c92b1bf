' Loads price tables from an OLE DB database into dictionaries, one per table, and answers keyed
' lookups from them. Each Load method clears its dictionary and fills it only when the sort
' options' MailClass matches that table. It then reads the rows whose validity range covers the
' mailing date. Each row becomes a price object keyed by an uppercased join of its identifying
' columns, and the matching Find method rebuilds that key from its arguments. Option Compare Text
' makes the = and Select Case string tests here case-insensitive, but Dictionary keys compare
' ordinally, which is why every key is uppercased.
Option Compare Text

''' <summary>
''' Holds ten independent caches as instance state. The caches are valid only for the sort options
''' of the last load, so a caller switching mailing date or mail class must reload before calling
''' any Find method.
''' </summary>
Public Class CachePriceTables
    ''' <summary>
    ''' Keyed by uppercase Piece_Type followed by the Weight text, with no separator. Filled only
    ''' for MailClass 103.
    ''' </summary>
    Private ReadOnly CacheBPMNonPresortPriceMap As New Dictionary(Of String, BPMNonPresortPrice)
    ''' <summary>
    ''' Keyed by uppercase Sort_Type, Piece_Type, Zone and Destination_Entry joined in that order,
    ''' with a blank entry stored as "NONE". Filled only for MailClass 103.
    ''' </summary>
    Private ReadOnly CacheBPMPresortPriceMap As New Dictionary(Of String, BPMPresortPrice)
    ''' <summary>
    ''' Keyed by uppercase piece type, weight formatted with two decimals, and zone. Filled only for
    ''' MailClass 100.
    ''' </summary>
    Private ReadOnly CacheFCPriceMap As New Dictionary(Of String, FCPrice)
    ''' <summary>
    ''' Keyed by the uppercase presort level alone. Filled only for MailClass 102, like the other
    ''' Periodical maps below.
    ''' </summary>
    Private ReadOnly CachePerInPricePieceMap As New Dictionary(Of String, PerInPricePiece)
    ''' <summary>
    ''' Keyed by the uppercase zone alone.
    ''' </summary>
    Private ReadOnly CachePerInPricePoundMap As New Dictionary(Of String, PerInPricePound)
    ''' <summary>
    ''' Keyed by the uppercase bundle level alone.
    ''' </summary>
    Private ReadOnly CachePerPriceBundleMap As New Dictionary(Of String, PerPriceBundle)
    ''' <summary>
    ''' Keyed by uppercase entry discount followed by container type. Note that this order is the
    ''' reverse of the constructor's argument order.
    ''' </summary>
    Private ReadOnly CachePerPriceContainerMap As New Dictionary(Of String, PerPriceContainer)
    ''' <summary>
    ''' Keyed by the uppercase piece type alone.
    ''' </summary>
    Private ReadOnly CachePerPricePieceMap As New Dictionary(Of String, PerPricePiece)
    ''' <summary>
    ''' Keyed by uppercase advertising value plus zone. A "1&amp;2" zone row is stored twice, under
    ''' zone 1 and under zone 2.
    ''' </summary>
    Private ReadOnly CachePerPricePoundMap As New Dictionary(Of String, PerPricePound)
    ''' <summary>
    ''' Keyed by uppercase piece type, weight, entry discount, profit and sort type. Filled only for
    ''' MailClass 101.
    ''' </summary>
    Private ReadOnly CacheSTDPriceMap As New Dictionary(Of String, STDPrice)

    ''' <summary>
    ''' Runs all ten loaders in a fixed order against the same options and connection. Each loader
    ''' clears its own map, so after a call only the maps for the current mail class hold rows and
    ''' the rest are empty. If a loader throws on a duplicate key, the loaders after it never run,
    ''' and their maps keep whatever an earlier call put there.
    ''' </summary>
    Public Sub CacheAll(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        LoadCacheBPMNonPresortPrice(soptions, priceVerifyDB)
        LoadCacheBPMPresortPrice(soptions, priceVerifyDB)
        LoadCacheFCPrice(soptions, priceVerifyDB)
        LoadCachePerInPricePiece(soptions, priceVerifyDB)
        LoadCachePerInPricePound(soptions, priceVerifyDB)
        LoadCachePerPriceBundle(soptions, priceVerifyDB)
        LoadCachePerPriceContainer(soptions, priceVerifyDB)
        LoadCachePerPricePiece(soptions, priceVerifyDB)
        LoadCachePerPricePound(soptions, priceVerifyDB)
        LoadCacheSTDPrice(soptions, priceVerifyDB)
    End Sub

    ''' <summary>
    ''' Fills the non-presorted Bound Printed Matter map, one entry per piece type and weight, each
    ''' holding prices for zones 1&amp;2 through 9.
    ''' </summary>
    Public Sub LoadCacheBPMNonPresortPrice(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        ' The map is cleared before the class check, so calling this for any other mail class
        ' leaves it empty. A Find against an empty map then fails instead of returning a price
        ' from an older load.
        CacheBPMNonPresortPriceMap.Clear()
        If soptions.MailClass = 103 Then
            Dim sqlstr As String
            ' Selects the rows whose validFrom..validTo window includes the mailing date. A row
            ' valid from one date to another matches any mailing date in between, including both
            ' end dates.
            sqlstr = "select * from BoundPrintedMatter_NonPresorted where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            ' The command runs on the connection held by priceVerifyDB. ExecuteReader requires
            ' that connection to be open already, because nothing here opens it.
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                ' The mailing date goes in as yyyy-MM-dd text. OLE DB binds parameters by
                ' position, not by name, so the first value feeds the validTo test and the second
                ' feeds validFrom. The two Add calls must stay in the same order as the
                ' placeholders in the SQL.
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim pieceType As String
                    Dim Weight As String
                    Dim key As String
                    Do While reader.Read
                        pieceType = modSTDRecordSetUtils.FVS(reader, "Piece_Type")
                        Weight = modSTDRecordSetUtils.FVS(reader, "Weight")
                        ' Weight stays as the text read from the row. For example, piece type
                        ' "Flat" with weight "1.5" gives the key "FLAT1.5", and a lookup with
                        ' "1.50" would not find it.
                        key = (pieceType & Weight).ToUpper
                        ' A second row with the same key aborts the load with an
                        ' ArgumentException. Rows added before it stay in the map, so the cache is
                        ' left partly filled.
                        If CacheBPMNonPresortPriceMap.ContainsKey(key) Then
                            Throw New System.ArgumentException(modInternationalization.Lt("Duplicate BPM non presorted price key:") & Space(1) & pieceType & "+" & Weight)
                        End If
                        ' The eight zone columns are passed positionally. The "Zone1&2" column
                        ' becomes Zone12, which FindPrice reaches with the code "12".
                        CacheBPMNonPresortPriceMap.Add(key, New BPMNonPresortPrice(pieceType, Weight,
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone1&2"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone3"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone4"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone5"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone6"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone7"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone8"),
                                                                                   modSTDRecordSetUtils.FVD(reader, "Zone9")))
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the load key from the same two values. The Dictionary indexer throws
    ''' KeyNotFoundException when the key is absent, and this includes the case where the mail class
    ''' was not 103 at load time. VB's &amp; treats a Nothing argument as an empty string, so
    ''' Nothing adds nothing to the key.
    ''' </summary>
    Public Function FindCacheBPMNonPresortPrice(ByVal pieceType As String, ByVal weight As String) As BPMNonPresortPrice
        Dim key = (pieceType & weight).ToUpper
        Return CacheBPMNonPresortPriceMap(key)
    End Function

    ''' <summary>
    ''' Fills the presorted Bound Printed Matter map. Each entry holds one per-piece price and one
    ''' per-pound price for a combination of sort type, piece type, zone and destination entry.
    ''' </summary>
    Public Sub LoadCacheBPMPresortPrice(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CacheBPMPresortPriceMap.Clear()
        If soptions.MailClass = 103 Then
            Dim sqlstr As String
            sqlstr = "select * from BoundPrintedMatter_Presorted where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim sortType As String
                    Dim pieceType As String
                    Dim zone As String
                    Dim entryDiscount As String
                    Dim key As String
                    ' Each row is checked for a duplicate and added. Continue Do skips the throw
                    ' below, so reaching the throw means the key was already present.
                    Do While reader.Read
                        sortType = modSTDRecordSetUtils.FVS(reader, "Sort_Type")
                        pieceType = modSTDRecordSetUtils.FVS(reader, "Piece_Type")
                        zone = modSTDRecordSetUtils.FVS(reader, "Zone")
                        entryDiscount = modSTDRecordSetUtils.FVS(reader, "Destination_Entry")
                        ' A blank or whitespace Destination_Entry is stored as "NONE", both in the
                        ' key and in the object's EntryPoint. FindCacheBPMPresortPrice does not do
                        ' this mapping, so callers must pass "NONE" themselves for rows without an
                        ' entry.
                        If String.IsNullOrWhiteSpace(entryDiscount) Then
                            entryDiscount = "NONE"
                        End If
                        ' Example: sort type "Basic", piece type "Flat", zone "3" and a blank
                        ' entry give the key "BASICFLAT3NONE".
                        key = (sortType & pieceType & zone & entryDiscount).ToUpper
                        If Not CacheBPMPresortPriceMap.ContainsKey(key) Then
                            CacheBPMPresortPriceMap.Add(key, New BPMPresortPrice(sortType, pieceType, zone, entryDiscount, modSTDRecordSetUtils.FVD(reader, "PricePerPiece"), modSTDRecordSetUtils.FVD(reader, "PricePerPound")))
                            Continue Do
                        End If
                        ' Reached only for a key already in the map. The message lists the four
                        ' parts separated by "+" so the row at fault can be found in the table.
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate BPM presorted price key:") & Space(1) & sortType & "+" & pieceType & "+" & zone & "+" & entryDiscount)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Joins the four arguments in the same order the loader used. The entryDiscount argument must
    ''' already be "NONE" where the table had a blank entry.
    ''' </summary>
    Public Function FindCacheBPMPresortPrice(ByVal sortType As String, ByVal pieceType As String, ByVal zone As String, ByVal entryDiscount As String) As BPMPresortPrice
        'calculate hash key
        Dim key = (sortType & pieceType & zone & entryDiscount).ToUpper
        Return CacheBPMPresortPriceMap(key)
    End Function

    ''' <summary>
    ''' Fills the First-Class map for MailClass 100. Each entry holds the rate-code prices for one
    ''' piece type, weight and zone.
    ''' </summary>
    Public Sub LoadCacheFCPrice(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CacheFCPriceMap.Clear()
        If soptions.MailClass = 100 Then
            Dim sqlstr As String
            sqlstr = "select * from FIRST_CLASS where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim pieceType As String
                    Dim weight As Single
                    Dim zone As String
                    Dim key As String
                    Do While reader.Read
                        pieceType = modSTDRecordSetUtils.FVS(reader, "PIECE_TYPE")
                        ' Weight is read as a Single so that it can be formatted uniformly below,
                        ' unlike the text weights of the other tables.
                        weight = modSTDRecordSetUtils.FVSingle(reader, "WEIGHT")
                        zone = modSTDRecordSetUtils.FVS(reader, "ZONE")
                        ' F2 rounds the weight to two decimals. For example, 3.5 becomes "3.50",
                        ' so piece type "Letter", weight 3.5 and zone "1" give the key
                        ' "LETTER3.501". Two rows whose weights round to the same two decimals
                        ' collide and raise the duplicate error. F2 follows the current culture's
                        ' decimal separator, and loads and lookups only agree when they run under
                        ' the same culture.
                        key = (pieceType & weight.ToString("F2") & zone).ToUpper
                        If Not CacheFCPriceMap.ContainsKey(key) Then
                            ' The surcharge column goes through the FCPrice constructor, which
                            ' turns a value of -1 into 0. The weight is read again here and equals
                            ' the value used for the key.
                            CacheFCPriceMap.Add(key, New FCPrice(pieceType, modSTDRecordSetUtils.FVSingle(reader, "WEIGHT"), zone, modSTDRecordSetUtils.FVD(reader, "5B"), modSTDRecordSetUtils.FVD(reader, "3B"), modSTDRecordSetUtils.FVD(reader, "AB"), modSTDRecordSetUtils.FVD(reader, "MB"), modSTDRecordSetUtils.FVD(reader, "AB_MACH"), modSTDRecordSetUtils.FVD(reader, "MB_MACH"), modSTDRecordSetUtils.FVD(reader, "5D_MAN"), modSTDRecordSetUtils.FVD(reader, "3D_MAN"), modSTDRecordSetUtils.FVD(reader, "MD_MAN"), modSTDRecordSetUtils.FVD(reader, "PRESORT_MACHINABLE"), modSTDRecordSetUtils.FVD(reader, "RSP"), modSTDRecordSetUtils.FVD(reader, "SP"), modSTDRecordSetUtils.FVD(reader, "FCPS"), modSTDRecordSetUtils.FVD(reader, "surcharge")))
                            Continue Do
                        End If
                        ' The message shows the weight in the same F2 form used in the key, so it
                        ' identifies the collided key exactly.
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate FCM price key:") & Space(1) & pieceType & "+" & weight.ToString("F2") & "+" & zone)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The weight is formatted the same way as in the loader, so a lookup with 3.499 rounds to
    ''' "3.50" and finds the row stored for 3.5.
    ''' </summary>
    Public Function FindCacheFCPrice(ByVal pieceType As String, ByVal weight As Single, ByVal zone As String) As FCPrice
        'calculate hash key
        Dim key = (pieceType & weight.ToString("F2") & zone).ToUpper
        Return CacheFCPriceMap(key)
    End Function

    ''' <summary>
    ''' Fills the Periodical in-county per-piece map for MailClass 102. Each entry holds three
    ''' prices for one presort level.
    ''' </summary>
    Public Sub LoadCachePerInPricePiece(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CachePerInPricePieceMap.Clear()
        If soptions.MailClass = 102 Then
            Dim sqlstr As String
            sqlstr = "select * from PeriodicalInCountyPiece where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim presortLevel As String
                    Dim key As String

                    Do While reader.Read
                        ' The column names contain spaces. They must match the table exactly,
                        ' because they are looked up by name.
                        presortLevel = modSTDRecordSetUtils.FVS(reader, "Presort Level")
                        key = presortLevel.ToUpper
                        If Not CachePerInPricePieceMap.ContainsKey(key) Then
                            ' The three price columns map to PriceAutoLetter, PriceAutoFlat and
                            ' PriceNonAuto in that order.
                            CachePerInPricePieceMap.Add(key, New PerInPricePiece(presortLevel, modSTDRecordSetUtils.FVD(reader, "Automation Letter Price"), modSTDRecordSetUtils.FVD(reader, "Automation Flat Price"), modSTDRecordSetUtils.FVD(reader, "Nonautomation Price")))
                            Continue Do
                        End If
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate Per in-county piece price key:") & Space(1) & presortLevel)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The presort level alone forms the key, so any letter casing the caller uses finds the same
    ''' entry.
    ''' </summary>
    Public Function FindCachePerInPricePiece(ByVal presortLevel As String) As PerInPricePiece
        'calculate hash key
        Dim key = presortLevel.ToUpper
        Return CachePerInPricePieceMap(key)
    End Function

    ''' <summary>
    ''' Fills the in-county per-pound map for MailClass 102 with a single price per zone.
    ''' </summary>
    Public Sub LoadCachePerInPricePound(ByRef sOptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CachePerInPricePoundMap.Clear()
        If sOptions.MailClass = 102 Then
            Dim sqlstr As String
            sqlstr = "select * from PeriodicalInCountyPound where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = sOptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = sOptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim zone As String
                    Dim key As String
                    Do While reader.Read
                        zone = modSTDRecordSetUtils.FVS(reader, "Zone")
                        key = zone.ToUpper
                        If Not CachePerInPricePoundMap.ContainsKey(key) Then
                            ' Only the Price column is kept per row. The stored Zone keeps its
                            ' original casing, while the key is uppercased.
                            CachePerInPricePoundMap.Add(key, New PerInPricePound(zone, modSTDRecordSetUtils.FVD(reader, "Price")))
                            Continue Do
                        End If
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate Per in-county pound price key:") & Space(1) & zone)
                    Loop
                End Using
            End Using
        End If
    End Sub

    Public Function FindCachePerInPricePound(ByVal zone As String) As PerInPricePound
        ' Passing key:= by name calls the same indexer as the other Find methods. It throws
        ' KeyNotFoundException for an unknown zone or an empty map.
        Return CachePerInPricePoundMap(key:=zone.ToUpper)
    End Function

    ''' <summary>
    ''' Fills the Periodical bundle map for MailClass 102. Each bundle level carries five prices,
    ''' one per presort column.
    ''' </summary>
    Public Sub LoadCachePerPriceBundle(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CachePerPriceBundleMap.Clear()
        If soptions.MailClass = 102 Then
            Dim sqlstr As String
            sqlstr = "select * from PeriodicalBundle where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim bundlelevel As String
                    Dim key As String
                    Do While reader.Read
                        bundlelevel = modSTDRecordSetUtils.FVS(reader, "BundleLevel")
                        key = bundlelevel.ToUpper
                        If Not CachePerPriceBundleMap.ContainsKey(key) Then
                            ' Columns CR, 5DG, 3DG, ADC and MADC go positionally into PriceCR
                            ' through PriceMADC.
                            CachePerPriceBundleMap.Add(key, New PerPriceBundle(bundlelevel, modSTDRecordSetUtils.FVD(reader, "CR"), modSTDRecordSetUtils.FVD(reader, "5DG"), modSTDRecordSetUtils.FVD(reader, "3DG"), modSTDRecordSetUtils.FVD(reader, "ADC"), modSTDRecordSetUtils.FVD(reader, "MADC")))
                            Continue Do
                        End If
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate Per price bundle key:") & Space(1) & bundlelevel)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Looks up by the uppercased bundle level. Missing levels throw KeyNotFoundException rather
    ''' than returning Nothing.
    ''' </summary>
    Public Function FindCachePerPriceBundle(ByVal bundleLevel As String) As PerPriceBundle
        Return CachePerPriceBundleMap(key:=bundleLevel.ToUpper)
    End Function

    ''' <summary>
    ''' Fills the Periodical container map for MailClass 102. Each entry is one container type at
    ''' one entry discount.
    ''' </summary>
    Public Sub LoadCachePerPriceContainer(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CachePerPriceContainerMap.Clear()
        If soptions.MailClass = 102 Then
            Dim sqlstr As String
            sqlstr = "select * from PeriodicalContainer where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim containerType As String
                    Dim entryDiscount As String
                    Dim key As String
                    Do While reader.Read
                        containerType = modSTDRecordSetUtils.FVS(reader, "ContainerType")
                        entryDiscount = modSTDRecordSetUtils.FVS(reader, "EntryDiscount")
                        ' The entry discount comes first in the key, although it is the second
                        ' constructor argument. For example, entry "DDU" and container "Pallet"
                        ' give "DDUPALLET".
                        key = (entryDiscount & containerType).ToUpper
                        If Not CachePerPriceContainerMap.ContainsKey(key) Then
                            ' The "Carrier Route" column feeds PriceCR. The rest follow the same
                            ' column order as the bundle table.
                            CachePerPriceContainerMap.Add(key, New PerPriceContainer(containerType, entryDiscount, modSTDRecordSetUtils.FVD(reader, "Carrier Route"), modSTDRecordSetUtils.FVD(reader, "5DG"), modSTDRecordSetUtils.FVD(reader, "3DG"), modSTDRecordSetUtils.FVD(reader, "ADC"), modSTDRecordSetUtils.FVD(reader, "MADC")))
                            Continue Do
                        End If
                        ' The message separates the two parts with spaces, in the same order as
                        ' the key.
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate Per price container key:") & Space(1) & entryDiscount & Space(1) & containerType)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The arguments are joined entry discount first, matching the loader's key order. Swapping
    ''' them produces a different key that is not found.
    ''' </summary>
    Public Function FindCachePerPriceContainer(ByVal entryDiscount As String, ByVal containerType As String) As PerPriceContainer
        'calculate hash key
        Dim key = (entryDiscount & containerType).ToUpper
        Return CachePerPriceContainerMap(key)
    End Function

    ''' <summary>
    ''' Fills the Periodical per-piece map for MailClass 102. Each piece type carries thirteen
    ''' rate-code prices.
    ''' </summary>
    Public Sub LoadCachePerPricePiece(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CachePerPricePieceMap.Clear()
        If soptions.MailClass = 102 Then
            Dim sqlstr As String
            sqlstr = "select * from PeriodicalPiece where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim pieceType As String
                    Dim key As String
                    Do While reader.Read
                        pieceType = modSTDRecordSetUtils.FVS(reader, "PIECE_TYPE")
                        key = pieceType.ToUpper
                        If Not CachePerPricePieceMap.ContainsKey(key) Then
                            ' Thirteen price columns are passed positionally. Their order must
                            ' match the PerPricePiece constructor exactly, because every argument
                            ' is a Double and a swap would not be caught at compile time.
                            CachePerPricePieceMap.Add(key, New PerPricePiece(pieceType, modSTDRecordSetUtils.FVD(reader, "5B"), modSTDRecordSetUtils.FVD(reader, "3B"), modSTDRecordSetUtils.FVD(reader, "AB"), modSTDRecordSetUtils.FVD(reader, "MB"), modSTDRecordSetUtils.FVD(reader, "5D"), modSTDRecordSetUtils.FVD(reader, "3D"), modSTDRecordSetUtils.FVD(reader, "AD"), modSTDRecordSetUtils.FVD(reader, "MD"), modSTDRecordSetUtils.FVD(reader, "WS"), modSTDRecordSetUtils.FVD(reader, "HDP"), modSTDRecordSetUtils.FVD(reader, "HD"), modSTDRecordSetUtils.FVD(reader, "CR"), modSTDRecordSetUtils.FVD(reader, "FB")))
                            Continue Do
                        End If
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate Per price piece key:") & Space(1) & pieceType)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Looks up by the uppercased piece type only. The result exposes its prices as properties and
    ''' has no FindPrice helper.
    ''' </summary>
    Public Function FindCachePerPricePiece(ByVal pieceType As String) As PerPricePiece
        'calculate hash key
        Dim key = pieceType.ToUpper
        Return CachePerPricePieceMap(key)
    End Function

    ''' <summary>
    ''' Fills the Periodical per-pound map for MailClass 102. A row whose zone is "1&amp;2" is
    ''' stored once for each of zones 1 and 2.
    ''' </summary>
    Public Sub LoadCachePerPricePound(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CachePerPricePoundMap.Clear()
        ' One list is reused for all rows and cleared per row, so each row adds only its own keys.
        Dim keys As New List(Of String)
        If soptions.MailClass = 102 Then
            Dim sqlstr As String
            sqlstr = "select * from PeriodicalPound where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim advertising As String
                    Dim zone As String
                    Do While reader.Read
                        advertising = modSTDRecordSetUtils.FVS(reader, "Advertising")
                        zone = modSTDRecordSetUtils.FVS(reader, "Zone")
                        keys.Clear()
                        ' With advertising "Y", a "1&2" row yields the keys "Y1" and "Y2", while
                        ' any other zone yields one key such as "Y3".
                        If zone = "1&2" Then
                            For index = 1 To 2
                                keys.Add((advertising & index.ToString).ToUpper)
                            Next
                        Else
                            keys.Add((advertising & zone).ToUpper)
                        End If

                        ' Each key gets its own PerPricePound built from the same row, and each
                        ' keeps Zone "1&2". A separate row for zone 1 or 2 with the same
                        ' advertising value therefore collides with the expanded row and raises
                        ' the duplicate error.
                        For Each key In keys
                            If Not CachePerPricePoundMap.ContainsKey(key) Then
                                CachePerPricePoundMap.Add(key, New PerPricePound(advertising, zone, modSTDRecordSetUtils.FVD(reader, "RegularPrice"), modSTDRecordSetUtils.FVD(reader, "ScienceOfAgriculture")))
                                Continue For
                            End If
                            ' Unlike the other loaders, the message shows the combined key, so an
                            ' expanded zone appears as "...1" or "...2".
                            Throw New System.ArgumentException(modInternationalization.Lt("Duplicate Per price pound key:") & Space(1) & key)
                        Next
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Accepts zone "1", "2" or "1&amp;2" for the combined row. "1&amp;2" is mapped to "1", which
    ''' holds the same prices as "2".
    ''' </summary>
    Public Function FindCachePerPricePound(ByVal advertising As String, ByVal zone As String) As PerPricePound
        'calculate hash key
        If zone = "1&2" Then
            ' The loader never stores a key ending in "1&2", so without this mapping a "1&2"
            ' lookup would throw KeyNotFoundException.
            zone = "1"
        End If
        Dim key = (advertising & zone).ToUpper
        Return CachePerPricePoundMap(key)
    End Function

    ''' <summary>
    ''' Fills the Marketing map for MailClass 101. Each entry holds eighteen rate-code prices for
    ''' one combination of piece type, weight, entry discount, profit and sort type.
    ''' </summary>
    Public Sub LoadCacheSTDPrice(ByRef soptions As USSortOptions, ByRef priceVerifyDB As DBOLE)
        CacheSTDPriceMap.Clear()
        If soptions.MailClass = 101 Then
            Dim sqlstr As String
            sqlstr = "select * from Marketing where [validTo] >= @fs1 AND [validFrom] <= @fs2"
            Using command As New OleDb.OleDbCommand(sqlstr, priceVerifyDB.connection)
                command.Parameters.Clear()
                command.Parameters.Add("@fs1", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                command.Parameters.Add("@fs2", OleDb.OleDbType.VarWChar).Value = soptions.MailingDate.ToString("yyyy-MM-dd")
                Using reader As OleDb.OleDbDataReader = command.ExecuteReader
                    Dim pieceType As String
                    Dim weight As String
                    Dim entrydiscount As String
                    Dim profit As String
                    Dim sortType As String
                    Dim key As String
                    Do While reader.Read
                        pieceType = modSTDRecordSetUtils.FVS(reader, "PIECE_TYPE")
                        weight = modSTDRecordSetUtils.FVS(reader, "WEIGHT")
                        entrydiscount = modSTDRecordSetUtils.FVS(reader, "ENTRY_DISCOUNT")
                        profit = modSTDRecordSetUtils.FVS(reader, "PROFIT")
                        sortType = modSTDRecordSetUtils.FVS(reader, "SORT_TYPE")
                        ' All five parts are kept as text and joined with no separator. Lookups
                        ' must use the same text form for weight and profit that the table holds.
                        key = (pieceType & weight & entrydiscount & profit & sortType).ToUpper
                        If Not CacheSTDPriceMap.ContainsKey(key) Then
                            ' The "HD BundlesPallets" and "CR BundlesPallets" columns become
                            ' PriceHDbp and PriceCRbp. The others map to the price of the same
                            ' rate code.
                            CacheSTDPriceMap.Add(key, New STDPrice(pieceType, weight, entrydiscount, profit, sortType, modSTDRecordSetUtils.FVD(reader, "WS"), modSTDRecordSetUtils.FVD(reader, "HDP"), modSTDRecordSetUtils.FVD(reader, "HD"), modSTDRecordSetUtils.FVD(reader, "HD BundlesPallets"), modSTDRecordSetUtils.FVD(reader, "CR"), modSTDRecordSetUtils.FVD(reader, "CR BundlesPallets"), modSTDRecordSetUtils.FVD(reader, "5B"), modSTDRecordSetUtils.FVD(reader, "3B"), modSTDRecordSetUtils.FVD(reader, "AB"), modSTDRecordSetUtils.FVD(reader, "MB"), modSTDRecordSetUtils.FVD(reader, "5D"), modSTDRecordSetUtils.FVD(reader, "3D"), modSTDRecordSetUtils.FVD(reader, "AD"), modSTDRecordSetUtils.FVD(reader, "MD"), modSTDRecordSetUtils.FVD(reader, "NDC"), modSTDRecordSetUtils.FVD(reader, "MNDC")))
                            Continue Do
                        End If
                        ' The message lists the five parts with spaces between them, in key order.
                        Throw New System.ArgumentException(modInternationalization.Lt("Duplicate mkt/std price key:") & Space(1) & pieceType & Space(1) & weight & Space(1) & entrydiscount & Space(1) & profit & Space(1) & sortType)
                    Loop
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the five-part key. A piece type of IRREGULARPARCEL is first rewritten to piece type
    ''' PARCEL with sort type IRREGULAR, so such rows are stored under that pair.
    ''' </summary>
    Public Function FindCacheSTDPrice(ByVal pieceType As String, ByVal weight As String, ByVal entryDiscount As String, ByVal profit As String, ByVal sortType As String) As STDPrice
        ' Under Option Compare Text this test ignores case, so "IrregularParcel" is also
        ' rewritten. In that case the caller's sortType argument is replaced and has no effect.
        If pieceType = "IRREGULARPARCEL" Then
            pieceType = "PARCEL"
            sortType = "IRREGULAR"
        End If
        Dim Key = (pieceType & weight & entryDiscount & profit & sortType).ToUpper
        Return CacheSTDPriceMap(Key)
    End Function

    ''' <summary>
    ''' One non-presorted Bound Printed Matter row, read-only after construction: a piece type, a
    ''' weight text and one price per zone group.
    ''' </summary>
    Public Class BPMNonPresortPrice
        Private _PieceType As String
        Public ReadOnly Property PieceType As String
            Get
                Return _PieceType
            End Get
        End Property
        Private _Weight As String
        Public ReadOnly Property Weight As String
            Get
                Return _Weight
            End Get
        End Property
        Private _Zone12 As Double
        Public ReadOnly Property Zone12 As Double
            Get
                Return _Zone12
            End Get
        End Property
        Private _Zone3 As Double
        Public ReadOnly Property Zone3 As Double
            Get
                Return _Zone3
            End Get
        End Property
        Private _Zone4 As Double
        Public ReadOnly Property Zone4 As Double
            Get
                Return _Zone4
            End Get
        End Property
        Private _Zone5 As Double
        Public ReadOnly Property Zone5 As Double
            Get
                Return _Zone5
            End Get
        End Property
        Private _Zone6 As Double
        Public ReadOnly Property Zone6 As Double
            Get
                Return _Zone6
            End Get
        End Property
        Private _Zone7 As Double
        Public ReadOnly Property Zone7 As Double
            Get
                Return _Zone7
            End Get
        End Property
        Private _Zone8 As Double
        Public ReadOnly Property Zone8 As Double
            Get
                Return _Zone8
            End Get
        End Property
        Private _Zone9 As Double
        Public ReadOnly Property Zone9 As Double
            Get
                Return _Zone9
            End Get
        End Property

        Public Sub New(pieceType As String, weight As String, zone12 As Double, zone3 As Double, zone4 As Double, zone5 As Double, zone6 As Double, zone7 As Double, zone8 As Double, zone9 As Double)
            _PieceType = pieceType
            _Weight = weight
            _Zone12 = zone12
            _Zone3 = zone3
            _Zone4 = zone4
            _Zone5 = zone5
            _Zone6 = zone6
            _Zone7 = zone7
            _Zone8 = zone8
            _Zone9 = zone9
        End Sub
        ''' <summary>
        ''' Maps a zone code to its price column. Zones 1 and 2 share the code "12", so "1", "2" and
        ''' "1&amp;2" fall to the Else branch. Any unknown code returns -1 instead of throwing, and
        ''' callers must check for it.
        ''' </summary>
        Public Function FindPrice(zone As String) As Double
            Select Case zone
                Case "12"
                    Return Zone12
                Case "3"
                    Return Zone3
                Case "4"
                    Return Zone4
                Case "5"
                    Return Zone5
                Case "6"
                    Return Zone6
                Case "7"
                    Return Zone7
                Case "8"
                    Return Zone8
                Case "9"
                    Return Zone9
                Case Else
                    Return -1
            End Select
        End Function
    End Class
    ''' <summary>
    ''' One presorted Bound Printed Matter row, read-only. EntryPoint holds the entry value after
    ''' blanks were turned into "NONE".
    ''' </summary>
    Public Class BPMPresortPrice
        Private _SortType As String
        Public ReadOnly Property SortType As String
            Get
                Return _SortType
            End Get
        End Property
        Private _PieceType As String
        Public ReadOnly Property PieceType As String
            Get
                Return _PieceType
            End Get
        End Property
        Private _Zone As String
        Public ReadOnly Property Zone As String
            Get
                Return _Zone
            End Get
        End Property
        Private _EntryPoint As String
        Public ReadOnly Property EntryPoint As String
            Get
                Return _EntryPoint
            End Get
        End Property
        Private _PricePerPiece As Double
        Public ReadOnly Property PricePerPiece As Double
            Get
                Return _PricePerPiece
            End Get
        End Property
        Private _PricePerPound As Double
        Public ReadOnly Property PricePerPound As Double
            Get
                Return _PricePerPound
            End Get
        End Property

        Public Sub New(sortType As String, pieceType As String, zone As String, entryPoint As String, perPiece As Double, perPound As Double)
            _SortType = sortType
            _PieceType = pieceType
            _Zone = zone
            _EntryPoint = entryPoint
            _PricePerPiece = perPiece
            _PricePerPound = perPound
        End Sub
        ''' <summary>
        ''' Picks one of the two prices by name. Option Compare Text makes "PERPIECE" match too, and
        ''' any other text returns -1.
        ''' </summary>
        Public Function FindPrice(perWhat As String) As Double
            Select Case perWhat
                Case "perPiece"
                    Return PricePerPiece
                Case "perPound"
                    Return PricePerPound
                Case Else
                    Return -1
            End Select
        End Function
    End Class
    ''' <summary>
    ''' One First-Class row. Its properties have setters, and the cache hands out the same instance
    ''' on every lookup, so a caller that changes a value changes it for all later lookups of that
    ''' key.
    ''' </summary>
    Public Class FCPrice
        Private _PieceType As String
        Public Property PieceType As String
            Get
                Return _PieceType
            End Get
            Set(value As String)
                _PieceType = value
            End Set
        End Property
        Private _Weight As Single
        Public Property Weight As Single
            Get
                Return _Weight
            End Get
            Set(value As Single)
                _Weight = value
            End Set
        End Property
        Private _Zone As String
        Public Property Zone As String
            Get
                Return _Zone
            End Get
            Set(value As String)
                _Zone = value
            End Set
        End Property
        Private _Price5B As Double
        Public Property Price5B As Double
            Get
                Return _Price5B
            End Get
            Set(value As Double)
                _Price5B = value
            End Set
        End Property
        Private _Price3B As Double
        Public Property Price3B As Double
            Get
                Return _Price3B
            End Get
            Set(value As Double)
                _Price3B = value
            End Set
        End Property
        Private _PriceAB As Double
        Public Property PriceAB As Double
            Get
                Return _PriceAB
            End Get
            Set(value As Double)
                _PriceAB = value
            End Set
        End Property
        Private _PriceMB As Double
        Public Property PriceMB As Double
            Get
                Return _PriceMB
            End Get
            Set(value As Double)
                _PriceMB = value
            End Set
        End Property
        Private _PriceAB_MACH As Double
        Public Property PriceAB_MACH As Double
            Get
                Return _PriceAB_MACH
            End Get
            Set(value As Double)
                _PriceAB_MACH = value
            End Set
        End Property
        Private _PriceMB_MACH As Double
        Public Property PriceMB_MACH As Double
            Get
                Return _PriceMB_MACH
            End Get
            Set(value As Double)
                _PriceMB_MACH = value
            End Set
        End Property
        Private _Price5D_MAN As Double
        Public Property Price5D_MAN As Double
            Get
                Return _Price5D_MAN
            End Get
            Set(value As Double)
                _Price5D_MAN = value
            End Set
        End Property
        Private _Price3D_MAN As Double
        Public Property Price3D_MAN As Double
            Get
                Return _Price3D_MAN
            End Get
            Set(value As Double)
                _Price3D_MAN = value
            End Set
        End Property
        Private _PriceMD_MAN As Double
        Public Property PriceMD_MAN As Double
            Get
                Return _PriceMD_MAN
            End Get
            Set(value As Double)
                _PriceMD_MAN = value
            End Set
        End Property
        Private _PricePRESORT_MACHINABLE As Double
        Public Property PricePRESORT_MACHINABLE As Double
            Get
                Return _PricePRESORT_MACHINABLE
            End Get
            Set(value As Double)
                _PricePRESORT_MACHINABLE = value
            End Set
        End Property
        Private _PriceRSP As Double
        Public Property PriceRSP As Double
            Get
                Return _PriceRSP
            End Get
            Set(value As Double)
                _PriceRSP = value
            End Set
        End Property
        Private _PriceSP As Double
        Public Property PriceSP As Double
            Get
                Return _PriceSP
            End Get
            Set(value As Double)
                _PriceSP = value
            End Set
        End Property
        Private _PriceFCPS As Double
        Public Property PriceFCPS As Double
            Get
                Return _PriceFCPS
            End Get
            Set(value As Double)
                _PriceFCPS = value
            End Set
        End Property
        Private _PriceSurcharge As Double
        Public Property PriceSurcharge As Double
            Get
                Return _PriceSurcharge
            End Get
            Set(value As Double)
                _PriceSurcharge = value
            End Set
        End Property


        ''' <summary>
        ''' The seventeen arguments must arrive in this order. The loader passes them positionally
        ''' from the matching table columns.
        ''' </summary>
        Public Sub New(pieceType As String, weight As Single, zone As String,
                       price5B As Double,
                       price3B As Double,
                       priceAB As Double,
                       PriceMB As Double,
                       PriceAB_MACH As Double,
                       PriceMB_MACH As Double,
                       Price5D_MAN As Double,
                       Price3D_MAN As Double,
                       PriceMD_MAN As Double,
                       PricePRESORT_MACHINABLE As Double,
                       PriceRSP As Double,
                       PriceSP As Double,
                       PriceFCPS As Double,
                       PriceSurcharge As Double)

            _PieceType = pieceType
            _Weight = weight
            _Zone = zone
            _Price5B = price5B
            _Price3B = price3B
            _PriceAB = priceAB
            _PriceMB = PriceMB
            _PriceAB_MACH = PriceAB_MACH
            _PriceMB_MACH = PriceMB_MACH
            _Price5D_MAN = Price5D_MAN
            _Price3D_MAN = Price3D_MAN
            _PriceMD_MAN = PriceMD_MAN
            _PricePRESORT_MACHINABLE = PricePRESORT_MACHINABLE
            _PriceRSP = PriceRSP
            _PriceSP = PriceSP
            _PriceFCPS = PriceFCPS
            ' A -1 surcharge is stored as 0, so adding PriceSurcharge to a price never subtracts
            ' one. The setter can still assign any value afterward.
            _PriceSurcharge = If(PriceSurcharge = -1, 0, PriceSurcharge)
        End Sub
        ''' <summary>
        ''' Maps a rate code to a price, choosing the machinable variant for AB and MB in one case.
        ''' "5D", "3D" and "MD" return the _MAN columns, and "PRESORT" returns PRESORT_MACHINABLE.
        ''' The surcharge is not reachable through any code, and unknown codes return -1.
        ''' </summary>
        Public Function FindPrice(soptions As USSortOptions,
                                  rateCode As String, handling As Integer) As Double
            Select Case rateCode
                Case "5B"
                    Return Price5B
                Case "3B"
                    Return Price3B
                Case "AB"
                    ' The machinable AB price applies only when handling is 3 and the options'
                    ' piece type is LETTER, compared without regard to case. Any other handling
                    ' value or piece type gets the plain AB price.
                    If handling = 3 AndAlso soptions.PieceType = "LETTER" Then
                        Return PriceAB_MACH
                    Else
                        Return PriceAB
                    End If
                Case "MB"
                    ' The same rule as for AB: handling 3 on a letter selects the machinable MB
                    ' price.
                    If handling = 3 AndAlso soptions.PieceType = "LETTER" Then
                        Return PriceMB_MACH
                    Else
                        Return PriceMB
                    End If
                Case "5D"
                    Return Price5D_MAN
                Case "3D"
                    Return Price3D_MAN
                Case "MD"
                    Return PriceMD_MAN
                Case "PRESORT"
                    Return PricePRESORT_MACHINABLE
                Case "RSP"
                    Return PriceRSP
                Case "SP"
                    Return PriceSP
                Case "FCPS"
                    Return PriceFCPS
                Case Else
                    Return -1
            End Select
        End Function
    End Class
    ''' <summary>
    ''' One in-county per-piece row with three prices for a presort level. It has no FindPrice, so
    ''' callers choose the property directly.
    ''' </summary>
    Public Class PerInPricePiece
        Private _PresortLevel As String
        Public Property PresortLevel As String
            Get
                Return _PresortLevel
            End Get
            Set(value As String)
                _PresortLevel = value
            End Set
        End Property
        Private _PriceAutoLetter As Double
        Public Property PriceAutoLetter As Double
            Get
                Return _PriceAutoLetter
            End Get
            Set(value As Double)
                _PriceAutoLetter = value
            End Set
        End Property
        Private _PriceAutoFlat As Double
        Public Property PriceAutoFlat As Double
            Get
                Return _PriceAutoFlat
            End Get
            Set(value As Double)
                _PriceAutoFlat = value
            End Set
        End Property
        Private _PriceNonAuto As Double
        Public Property PriceNonAuto As Double
            Get
                Return _PriceNonAuto
            End Get
            Set(value As Double)
                _PriceNonAuto = value
            End Set
        End Property

        Public Sub New(presortLevel As String, priceAutoLetter As Double, priceAutoFlat As Double, priceNonAuto As Double)
            _PresortLevel = presortLevel
            _PriceAutoLetter = priceAutoLetter
            _PriceAutoFlat = priceAutoFlat
            _PriceNonAuto = priceNonAuto
        End Sub
    End Class
    ''' <summary>
    ''' One in-county per-pound row: a zone and its single price, read-only.
    ''' </summary>
    Public Class PerInPricePound
        Private _Zone As String
        Public ReadOnly Property Zone As String
            Get
                Return _Zone
            End Get
        End Property
        Private _Price As Double
        Public ReadOnly Property Price As Double
            Get
                Return _Price
            End Get
        End Property

        Public Sub New(zone As String, price As Double)
            _Zone = zone
            _Price = price
        End Sub
    End Class
    ''' <summary>
    ''' One Periodical bundle row. Its prices are settable, and the cache hands the same instance to
    ''' every caller.
    ''' </summary>
    Public Class PerPriceBundle
        Private _BundleLevel As String
        Public Property BundleLevel As String
            Get
                Return _BundleLevel
            End Get
            Set(value As String)
                _BundleLevel = value
            End Set
        End Property
        Private _PriceCR As Double
        Public Property PriceCR As Double
            Get
                Return _PriceCR
            End Get
            Set(value As Double)
                _PriceCR = value
            End Set
        End Property
        Private _Price5DG As Double
        Public Property Price5DG As Double
            Get
                Return _Price5DG
            End Get
            Set(value As Double)
                _Price5DG = value
            End Set
        End Property
        Private _Price3DG As Double
        Public Property Price3DG As Double
            Get
                Return _Price3DG
            End Get
            Set(value As Double)
                _Price3DG = value
            End Set
        End Property
        Private _PriceADC As Double
        Public Property PriceADC As Double
            Get
                Return _PriceADC
            End Get
            Set(value As Double)
                _PriceADC = value
            End Set
        End Property
        Private _PriceMADC As Double
        Public Property PriceMADC As Double
            Get
                Return _PriceMADC
            End Get
            Set(value As Double)
                _PriceMADC = value
            End Set
        End Property

        Public Sub New(bundleLevel As String, priceCR As Double, price5DG As Double, price3DG As Double, priceADC As Double, priceMADC As Double)
            _BundleLevel = bundleLevel
            _PriceCR = priceCR
            _Price5DG = price5DG
            _Price3DG = price3DG
            _PriceADC = priceADC
            _PriceMADC = priceMADC
        End Sub
    End Class
    ''' <summary>
    ''' One Periodical container row, read-only. EntryDiscount and ContainerType keep the casing
    ''' read from the table.
    ''' </summary>
    Public Class PerPriceContainer
        Private _ContainerType As String
        Public ReadOnly Property ContainerType As String
            Get
                Return _ContainerType
            End Get
        End Property
        Private _EntryDiscount As String
        Public ReadOnly Property EntryDiscount As String
            Get
                Return _EntryDiscount
            End Get
        End Property
        Private _PriceCR As Double
        Public ReadOnly Property PriceCR As Double
            Get
                Return _PriceCR
            End Get
        End Property
        Private _Price5DG As Double
        Public ReadOnly Property Price5DG As Double
            Get
                Return _Price5DG
            End Get
        End Property
        Private _Price3DG As Double
        Public ReadOnly Property Price3DG As Double
            Get
                Return _Price3DG
            End Get
        End Property
        Private _PriceADC As Double
        Public ReadOnly Property PriceADC As Double
            Get
                Return _PriceADC
            End Get
        End Property
        Private _PriceMADC As Double
        Public ReadOnly Property PriceMADC As Double
            Get
                Return _PriceMADC
            End Get
        End Property

        Public Sub New(containerType As String, entryDiscount As String, priceCR As Double, price5DG As Double, price3DG As Double, priceADC As Double, priceMADC As Double)
            _ContainerType = containerType
            _EntryDiscount = entryDiscount
            _PriceCR = priceCR
            _Price5DG = price5DG
            _Price3DG = price3DG
            _PriceADC = priceADC
            _PriceMADC = priceMADC
        End Sub
    End Class
    ''' <summary>
    ''' One Periodical per-piece row with thirteen settable rate-code prices and no FindPrice
    ''' helper.
    ''' </summary>
    Public Class PerPricePiece
        Private _PieceType As String
        Public Property PieceType As String
            Get
                Return _PieceType
            End Get
            Set(value As String)
                _PieceType = value
            End Set
        End Property
        Private _Price5b As Double
        Public Property Price5b As Double
            Get
                Return _Price5b
            End Get
            Set(value As Double)
                _Price5b = value
            End Set
        End Property
        Private _Price3b As Double
        Public Property Price3b As Double
            Get
                Return _Price3b
            End Get
            Set(value As Double)
                _Price3b = value
            End Set
        End Property
        Private _PriceAb As Double
        Public Property PriceAb As Double
            Get
                Return _PriceAb
            End Get
            Set(value As Double)
                _PriceAb = value
            End Set
        End Property
        Private _PriceMb As Double
        Public Property PriceMb As Double
            Get
                Return _PriceMb
            End Get
            Set(value As Double)
                _PriceMb = value
            End Set
        End Property
        Private _Price5d As Double
        Public Property Price5d As Double
            Get
                Return _Price5d
            End Get
            Set(value As Double)
                _Price5d = value
            End Set
        End Property
        Private _Price3d As Double
        Public Property Price3d As Double
            Get
                Return _Price3d
            End Get
            Set(value As Double)
                _Price3d = value
            End Set
        End Property
        Private _PriceAd As Double
        Public Property PriceAd As Double
            Get
                Return _PriceAd
            End Get
            Set(value As Double)
                _PriceAd = value
            End Set
        End Property
        Private _PriceMd As Double
        Public Property PriceMd As Double
            Get
                Return _PriceMd
            End Get
            Set(value As Double)
                _PriceMd = value
            End Set
        End Property
        Private _PriceWS As Double
        Public Property PriceWS As Double
            Get
                Return _PriceWS
            End Get
            Set(value As Double)
                _PriceWS = value
            End Set
        End Property
        Private _PriceHDP As Double
        Public Property PriceHDP As Double
            Get
                Return _PriceHDP
            End Get
            Set(value As Double)
                _PriceHDP = value
            End Set
        End Property
        Private _PriceHD As Double
        Public Property PriceHD As Double
            Get
                Return _PriceHD
            End Get
            Set(value As Double)
                _PriceHD = value
            End Set
        End Property
        Private _PriceCR As Double
        Public Property PriceCR As Double
            Get
                Return _PriceCR
            End Get
            Set(value As Double)
                _PriceCR = value
            End Set
        End Property
        Private _PriceFB As Double
        Public Property PriceFB As Double
            Get
                Return _PriceFB
            End Get
            Set(value As Double)
                _PriceFB = value
            End Set
        End Property

        Public Sub New(pieceType As String, price5b As Double, price3b As Double, priceAb As Double, priceMb As Double, price5d As Double, price3d As Double, priceAd As Double, priceMd As Double, priceWS As Double, priceHDP As Double, priceHD As Double, priceCR As Double, priceFB As Double)
            _PieceType = pieceType
            _Price5b = price5b
            _Price3b = price3b
            _PriceAb = priceAb
            _PriceMb = priceMb
            _Price5d = price5d
            _Price3d = price3d
            _PriceAd = priceAd
            _PriceMd = priceMd
            _PriceWS = priceWS
            _PriceHDP = priceHDP
            _PriceHD = priceHD
            _PriceCR = priceCR
            _PriceFB = priceFB
        End Sub
    End Class
    ''' <summary>
    ''' One Periodical per-pound row. Zone keeps the row's original value, so entries expanded from
    ''' "1&amp;2" still report "1&amp;2" here.
    ''' </summary>
    Public Class PerPricePound
        Private _Advertising As String
        Public Property Advertising As String
            Get
                Return _Advertising
            End Get
            Set(value As String)
                _Advertising = value
            End Set
        End Property
        Private _Zone As String
        Public Property Zone As String
            Get
                Return _Zone
            End Get
            Set(value As String)
                _Zone = value
            End Set
        End Property
        Private _RegularPrice As Double
        Public Property RegularPrice As Double
            Get
                Return _RegularPrice
            End Get
            Set(value As Double)
                _RegularPrice = value
            End Set
        End Property
        Private _ScienceOfAgriculture As Double
        Public Property ScienceOfAgriculture As Double
            Get
                Return _ScienceOfAgriculture
            End Get
            Set(value As Double)
                _ScienceOfAgriculture = value
            End Set
        End Property

        Public Sub New(advertising As String, zone As String, regularPrice As Double, scienceOfAgriculture As Double)
            _Advertising = advertising
            _Zone = zone
            _RegularPrice = regularPrice
            _ScienceOfAgriculture = scienceOfAgriculture
        End Sub
    End Class
    ''' <summary>
    ''' One Marketing row, read-only, with five identifying texts and eighteen prices that FindPrice
    ''' selects by rate code.
    ''' </summary>
    Public Class STDPrice
        Private _PieceType As String
        Public ReadOnly Property PieceType As String
            Get
                Return _PieceType
            End Get
        End Property
        Private _Weight As String
        Public ReadOnly Property Weight As String
            Get
                Return _Weight
            End Get
        End Property
        Private _EntryDiscount As String
        Public ReadOnly Property EntryDiscount As String
            Get
                Return _EntryDiscount
            End Get
        End Property
        Private _Profit As String
        Public ReadOnly Property Profit As String
            Get
                Return _Profit
            End Get
        End Property
        Private _SortType As String
        Public ReadOnly Property SortType As String
            Get
                Return _SortType
            End Get
        End Property
        Private _PriceWS As Double
        Public ReadOnly Property PriceWS As Double
            Get
                Return _PriceWS
            End Get
        End Property
        Private _PriceHDP As Double
        Public ReadOnly Property PriceHDP As Double
            Get
                Return _PriceHDP
            End Get
        End Property
        Private _PriceHD As Double
        Public ReadOnly Property PriceHD As Double
            Get
                Return _PriceHD
            End Get
        End Property
        ''' <summary>
        ''' Filled from the "HD BundlesPallets" column. FindPrice reaches it with the code "HDbp".
        ''' </summary>
        Private _PriceHDbp As Double
        Public ReadOnly Property PriceHDbp As Double
            Get
                Return _PriceHDbp
            End Get
        End Property
        Private _PriceCR As Double
        Public ReadOnly Property PriceCR As Double
            Get
                Return _PriceCR
            End Get
        End Property
        ''' <summary>
        ''' Filled from the "CR BundlesPallets" column. FindPrice reaches it with the code "CRbp".
        ''' </summary>
        Private _PriceCRbp As Double
        Public ReadOnly Property PriceCRbp As Double
            Get
                Return _PriceCRbp
            End Get
        End Property
        Private _Price5b As Double
        Public ReadOnly Property Price5b As Double
            Get
                Return _Price5b
            End Get
        End Property
        Private _Price3b As Double
        Public ReadOnly Property Price3b As Double
            Get
                Return _Price3b
            End Get
        End Property
        Private _PriceAb As Double
        Public ReadOnly Property PriceAb As Double
            Get
                Return _PriceAb
            End Get
        End Property
        Private _PriceMb As Double
        Public ReadOnly Property PriceMb As Double
            Get
                Return _PriceMb
            End Get
        End Property
        Private _Price5d As Double
        Public ReadOnly Property Price5d As Double
            Get
                Return _Price5d
            End Get
        End Property
        Private _Price3d As Double
        Public ReadOnly Property Price3d As Double
            Get
                Return _Price3d
            End Get
        End Property
        Private _PriceAd As Double
        Public ReadOnly Property PriceAd As Double
            Get
                Return _PriceAd
            End Get
        End Property
        Private _PriceMd As Double
        Public ReadOnly Property PriceMd As Double
            Get
                Return _PriceMd
            End Get
        End Property
        Private _PriceNDC As Double
        Public ReadOnly Property PriceNDC As Double
            Get
                Return _PriceNDC
            End Get
        End Property
        Private _PriceMNDC As Double

        Public ReadOnly Property PriceMNDC As Double
            Get
                Return _PriceMNDC
            End Get
        End Property

        ''' <summary>
        ''' The twenty-one arguments are positional and mostly Double, so their order must match the
        ''' loader's column list exactly.
        ''' </summary>
        Public Sub New(pieceType As String, weight As String, entryDiscount As String, profit As String, sortType As String, priceWS As Double, priceHDP As Double, priceHD As Double, priceHDbp As Double, priceCR As Double, priceCRbp As Double, price5b As Double, price3b As Double, priceAb As Double, priceMb As Double, price5d As Double, price3d As Double, priceAd As Double, priceMd As Double, priceNDC As Double, priceMNDC As Double)
            _PieceType = pieceType
            _Weight = weight
            _EntryDiscount = entryDiscount
            _Profit = profit
            _SortType = sortType
            _PriceWS = priceWS
            _PriceHDP = priceHDP
            _PriceHD = priceHD
            _PriceHDbp = priceHDbp
            _PriceCR = priceCR
            _PriceCRbp = priceCRbp
            _Price5b = price5b
            _Price3b = price3b
            _PriceAb = priceAb
            _PriceMb = priceMb
            _Price5d = price5d
            _Price3d = price3d
            _PriceAd = priceAd
            _PriceMd = priceMd
            _PriceNDC = priceNDC
            _PriceMNDC = priceMNDC
        End Sub

        ''' <summary>
        ''' Returns the price for a rate code. Option Compare Text makes "hdbp" and "HDBP" both
        ''' select PriceHDbp, and any code not listed returns -1, which callers must treat as not
        ''' found.
        ''' </summary>
        Public Function FindPrice(rateCode As String, palletLevel As String) As Double
            Select Case rateCode
                Case "WS"
                    Return PriceWS
                Case "HDP"
                    Return PriceHDP
                Case "HD"
                    Return PriceHD
                Case "HDbp"
                    Return PriceHDbp
                Case "CR"
                    Return PriceCR
                Case "CRbp"
                    Return PriceCRbp
                Case "5B"
                    Return Price5b
                Case "3B"
                    Return Price3b
                Case "AB"
                    Return PriceAb
                Case "MB"
                    Return PriceMb
                Case "5D"
                    Return Price5d
                Case "3D"
                    Return Price3d
                Case "AD"
                    Return PriceAd
                Case "MD"
                    Return PriceMd
                Case "NDC"
                    Return PriceNDC
                Case "MNDC"
                    Return PriceMNDC
                Case Else
                    Return -1
            End Select
        End Function
    End Class
End Class
