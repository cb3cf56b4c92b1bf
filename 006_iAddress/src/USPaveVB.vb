' Sorts and prices a mailing for USPS Ground Advantage when the mail class is 111, and passes
' every other job to a wrapped USPave engine. The ground path first loads zone exception ranges, a
' three-digit zone matrix and a valid ZIP list from the US data folder. It then queries per-zone
' prices and extra fees from the postage database. Next it reads the work database's addlist,
' gives each valid address a zone, and packs pieces for zones 1 through 8 onto weight-limited
' pallets. Finally it writes pallet rows, addlist updates with barcodes and prices, and
' qualification report rows.
Option Compare Text

Imports USPaveCLI


Public Class USPaveVB : Implements IDisposable


    ''' <summary>
    ''' One valid addlist address, carried through zoning, palletizing and the database updates.
    ''' </summary>
    Private Class sortAddlistRecord

        Public iAddressID As Long

        ''' <summary>
        ''' Zone text from zoneMatrixLookup. Only "1" through "8" get a pallet, so any other value
        ''' leaves ListOrder at zero.
        ''' </summary>
        Public zone As String

        Public ZIP As String

        Public pallet As Long

        ''' <summary>
        ''' Running piece number across the whole sort, starting at 1. Zero means the record was
        ''' never placed, and both later writes skip it.
        ''' </summary>
        Public ListOrder As Long

        ''' <summary>
        ''' Position of the piece within its pallet, restarting at 1 on each new pallet.
        ''' </summary>
        Public bundleID As Long

    End Class

    ''' <summary>
    ''' Totals for one closed pallet, written as one pallet table row.
    ''' </summary>
    Private Class palletInfo

        Public palletID As Long

        ''' <summary>
        ''' Space-separated zone digits on the pallet, e.g. " 1 2" before trimming.
        ''' </summary>
        Public zones As String

        Public pieces As Long

    End Class

    ''' <summary>
    ''' One fixed-width line of the zone exception file: origin and destination ZIP ranges compared
    ''' as text, and the zone to use when both match.
    ''' </summary>
    Private Class ZoneExeptionRecord
        Public ozRangeStart As String
        Public ozRangeEnd As String
        Public dzRangeStart As String
        Public dzRangeEnd As String
        Public zone As Integer

    End Class

    ''' <summary>
    ''' Rebuilt on each Ground Advantage sort, which clears both lists at its start.
    ''' </summary>
    Private sortRecords As New List(Of sortAddlistRecord)
    Private palletRecords As New List(Of palletInfo)

    Dim disposedValue As Boolean
    Dim usp As USPave

    Private Const zoneMatrixMax As Integer = 1000
    ''' <summary>
    ''' Keyed by the destination's three-digit ZIP prefix. Each value holds two characters per
    ''' origin prefix, so origin prefix n sits at offset n*2-2.
    ''' </summary>
    Private zoneMatrix As New Dictionary(Of String, String)
    ''' <summary>
    ''' These exception lists are appended on each load. They keep only rows whose origin range
    ''' contained the origin ZIP passed to zoneMatrixLoad.
    ''' </summary>
    Private zoneMailOutboundFAS As New List(Of ZoneExeptionRecord)
    Private zoneMailOutboundMilitary As New List(Of ZoneExeptionRecord)
    Private zoneMailInboundMilitary As New List(Of ZoneExeptionRecord)
    ''' <summary>
    ''' Date line of the exception file; the full matrix file must start with the same line.
    ''' </summary>
    Private zoneMatrixDate As String
    ''' <summary>
    ''' Keyed by the numeric five-digit ZIP; only presence is checked.
    ''' </summary>
    Private validZipList As New Dictionary(Of Integer, Boolean)

    ''' <summary>
    ''' Fills the exception lists, then the matrix and ZIP list. Returns an empty string on success
    ''' or an error message; file or database failures throw to the caller.
    ''' </summary>
    Private Function zoneMatrixLoad(OODZip As String) As String
        Dim d() As String
        Dim zeer As ZoneExeptionRecord

        'zone Exeption file
        d = System.IO.File.ReadAllLines(GetUSDataCurrentPath() & "\ZMException.txt")
        zoneMatrixDate = d(0).Trim
        For i As Integer = 1 To d.Length - 1
            If d(i).Trim.Length > 10 Then
                ' Columns: origin start 0-4, origin end 5-9, destination start 10-14, destination
                ' end 15-19, zone 20-21, sort type 22-23.
                Dim sortType = d(i).Substring(22, 2)
                zeer = New ZoneExeptionRecord With {.ozRangeStart = d(i).Substring(0, 5), .ozRangeEnd = d(i).Substring(5, 5), .dzRangeStart = d(i).Substring(10, 5), .dzRangeEnd = d(i).Substring(15, 5), .zone = CInt(d(i).Substring(20, 2))}
                If sortType = "00" And zeer.ozRangeStart <= OODZip And zeer.ozRangeEnd >= OODZip Then zoneMailOutboundFAS.Add(zeer)
                If sortType = "01" And zeer.ozRangeStart <= OODZip And zeer.ozRangeEnd >= OODZip Then zoneMailOutboundMilitary.Add(zeer)
                If sortType = "99" And zeer.ozRangeStart <= OODZip And zeer.ozRangeEnd >= OODZip Then zoneMailInboundMilitary.Add(zeer)
            End If
        Next

        ' Once the matrix is loaded, this early return also skips the ZIP query. That matters
        ' because Dictionary.Add throws on a ZIP already present.
        If zoneMatrix.Count > 10 Then Return ""


        'fullzone file 
        d = System.IO.File.ReadAllLines(GetUSDataCurrentPath() & "\ZMFull.txt")
        ' Both files must carry the same date line, so a mismatched matrix is rejected before the
        ' existing one is cleared.
        If d(0).Trim <> zoneMatrixDate Then Return "Zone matrix date failure."

        zoneMatrix.Clear()
        For i As Integer = 1 To d.Length - 1
            If d(i).Trim.Length > 10 Then
                ' The key is the first three characters and the rest of the line is the row of
                ' two-character cells. A repeated prefix makes Add throw.
                zoneMatrix.Add(d(i).Substring(0, 3), d(i).Substring(3))
            End If
        Next

        Dim q As String = "select zip FROM Distinct_Zipcodes"
        Using cdb As New DBOLE(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using sCMD As New OleDb.OleDbCommand(q, cdb.connection)
                Using dr As OleDb.OleDbDataReader = sCMD.ExecuteReader
                    Dim zip As String
                    While dr.Read
                        zip = FVS(dr, "zip")
                        ' CInt turns text like "01234" into 1234, matching the Convert.ToInt32 key
                        ' used when filtering addlist.
                        validZipList.Add(CInt(zip), True)
                    End While
                End Using
            End Using
        End Using

        Return String.Empty

    End Function

    ''' <summary>
    ''' Returns the zone for destination zip from origin OODZip. Exception ranges are tried first
    ''' (outbound FAS, outbound military, inbound military), then the matrix cell. A short ZIP or a
    ''' missing matrix row gives "8".
    ''' </summary>
    Public Function zoneMatrixLookup(zip As String, OODZip As String, mailService As Int16, mailWeight As Double, entryZone As String) As String
        Dim x As String

        FindZMException:

        ' The FAS ranges are skipped only when the origin lies in 96200-96999 and the destination
        ' starts with 969.
        If OODZip < "96200" Or OODZip > "96999" Or Not zip.StartsWith("969") Then
            Dim y As ZoneExeptionRecord = zoneMailOutboundFAS.Find(Function(p) p.ozRangeStart <= OODZip And p.ozRangeEnd >= OODZip And p.dzRangeStart <= zip And p.dzRangeEnd >= zip)
            If Not IsNothing(y) Then Return y.zone & ""
        End If


        ' The military outbound ranges apply to service 106, or to 111 under 16 ounces.
        If mailService = 106 Or (mailService = 111 And mailWeight < 16) Then
            Dim y As ZoneExeptionRecord = zoneMailOutboundMilitary.Find(Function(p) p.ozRangeStart <= OODZip And p.ozRangeEnd >= OODZip And p.dzRangeStart <= zip And p.dzRangeEnd >= zip)
            If Not IsNothing(y) Then Return y.zone & ""
        End If

        ' The inbound military list is consulted only for origins starting 09, 340 or 96.
        If OODZip.StartsWith("09") Or OODZip.StartsWith("340") Or OODZip.StartsWith("96") Then
            Dim y As ZoneExeptionRecord = zoneMailInboundMilitary.Find(Function(p) p.ozRangeStart <= OODZip And p.ozRangeEnd >= OODZip And p.dzRangeStart <= zip And p.dzRangeEnd >= zip)
            If Not IsNothing(y) Then Return y.zone & ""
        End If

        If zip.Length < 3 Then Return "8"
        If OODZip.Length < 3 Then Return "8"

        If zoneMatrix.ContainsKey(zip.Substring(0, 3)) Then
            ' Example: origin "10001" gives column 100, so characters 198-199 of the destination's
            ' row are read.
            x = zoneMatrix(zip.Substring(0, 3)).Substring(Convert.ToInt32(OODZip.Substring(0, 3)) * 2 - 2, 2)
            Dim y As String = x.Substring(1)
            ' When the second character is one of these markers only the first is kept, so "5*"
            ' returns "5". A trailing space is removed by Trim instead.
            If y = "*" OrElse y = "1" OrElse y = "a" OrElse y = "e" OrElse y = "b" Then x = x.Substring(0, 1)
            Return x.Trim
        End If
        Return "8"

    End Function

    ''' <summary>
    ''' Builds the package barcode: a two-digit prefix, three-digit service type, mailer ID, one
    ''' period digit and serial, 21 characters before GetIMPbCheckDigit's digit is appended.
    ''' soptions is ByRef, so the pave-sort mailer ID assignment persists for the caller.
    ''' </summary>
    Private Function packageBarcode(listOrder As Long, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, rateCode As String) As String
        Dim imb As String = ""
        If soptions.IsPaveSort Then
            soptions.IMBMailerID = "123456789"
        End If

        ' A six-character mailer ID selects prefix 93 and a nine-digit serial. Any other length
        ' pads the ID to nine and leaves six serial digits, so the length stays the same.
        Dim mailer9 As Boolean = soptions.IMBMailerID.Length = 6
        If mailer9 Then imb = imb & "93" Else imb = imb & "92"
        imb = imb & Right("000" & GetIMBServiceTypeIdentifier(soptions, mdo, rateCode), 3)
        ' Day of year divided by 45 gives 0 to 8, e.g. day 100 gives 2. Pave sorts fix it at 0.
        Dim day3 As Integer = Date.Now.DayOfYear \ 45
        If soptions.IsPaveSort Then day3 = 0
        If mailer9 Then
            imb = imb & Right("000000" & soptions.IMBMailerID, 6)
            imb = imb & day3
            ' Serial is list order plus SerialStart minus one; Right keeps only the low digits if
            ' it grows too long.
            imb = imb & Right("000000000" & (listOrder + soptions.SerialStart - 1).ToString, 9)
        Else
            imb = imb & Right("000000000" & soptions.IMBMailerID, 9)
            imb = imb & day3
            imb = imb & Right("000000" & (listOrder + soptions.SerialStart - 1).ToString, 6)
        End If

        imb = imb & GetIMPbCheckDigit(imb)
        Return imb

    End Function

    ''' <summary>
    ''' Builds a 21-character pallet label: "99M", the mailer ID, the last three digits of the
    ''' mailing year ("024" for 2024), and a serial from the pallet number. Mailer ID and serial
    ''' take 6+9 or 9+6 digits, as in the package barcode.
    ''' </summary>
    Private Function palletBarcode(palletID As Long, soptions As USSortOptions) As String
        If soptions.IsPaveSort Then
            soptions.IMBMailerID = "123456789"
        End If

        Dim mailer9 As Boolean = soptions.IMBMailerID.Length = 6

        palletBarcode = "99M" _
                         & Right("000000000" & soptions.IMBMailerID, IIf(mailer9, 6, 9)) _
                         & Right("000" & soptions.MailingDate.ToString("yyyy").Substring(1, 3), 3) _
                         & Right("00000000000" & Convert.ToString(palletID + soptions.SerialStart - 1), IIf(mailer9, 9, 6))
    End Function

    ''' <summary>
    ''' vbCallback is set through the type, so it is shared by every USPave and points at the parent
    ''' of the most recently created wrapper.
    ''' </summary>
    Public Sub New(ByRef parent As USSort)
        usp = New USPave
        USPave.vbCallback = AddressOf parent.DelegatePBarSub
    End Sub

    ''' <summary>
    ''' Returns prices indexed by zone 0-10 for the piece in soptions; zones the query doesn't
    ''' return stay 0. Also sets feePrice to the sum of any length and volume fees valid on the
    ''' mailing date.
    ''' </summary>
    Public Function groundAdvantagePrice(ByRef soptions As USSortOptions, ByRef feePrice As Double) As Double()
        Dim q As String = "select [Zone], price from GroundAdvantage where Sort_Level='NONPRESORTED'"
        Dim cubic As Boolean = False

        ' Each dimension is rounded down to a quarter inch before the volume is taken. Example:
        ' 10.3 x 8.1 x 6 becomes 10.25 x 8 x 6 = 492 cubic inches, about 0.285 cubic feet.
        Dim cuFoot As Double = Fix(soptions.PieceHeight * 4) / 4 _
                                * Fix(soptions.PieceThickness * 4) / 4 _
                                * Fix(soptions.PieceLength * 4) / 4 _
                                / 12 / 12 / 12

        Dim oz As Double = soptions.PieceWeight

        ' Unlike cuFoot, this volume rounds each dimension to the nearest whole inch.
        Dim cuInches As Double = CLng(soptions.PieceHeight) * CLng(soptions.PieceLength) * CLng(soptions.PieceThickness)

        Dim girth As Double = soptions.PieceLength + 2 * (soptions.PieceThickness + soptions.PieceHeight)

        If soptions.ParcelType = "TUBEROLL" Then girth = soptions.PieceLength * soptions.PieceThickness

        If soptions.ParcelType = "NONRECTANGULAR" Then cuInches = cuInches * 0.785

        ' Over one cubic foot, dimensional weight is one pound per 166 cubic inches, rounded up.
        ' Example: 14x14x14 = 2744 gives 17 pounds (272 ounces), used if heavier than actual and
        ' capped at 70 pounds.
        If cuInches > 1728 Then
            Dim ozByVolume As Double = 16 * Math.Ceiling(cuInches / 166)
            If ozByVolume > oz Then oz = ozByVolume
            If oz > (16 * 70) Then
                oz = 16 * 70
            End If
        End If

        ' Cubic pricing needs no side over 18 inches, weight up to 320 ounces and volume up to one
        ' cubic foot. A parcel tube or roll never qualifies.
        If soptions.PieceType = "PARCEL" And soptions.ParcelType = "TUBEROLL" Then  'USE IF CONDITION TO HANDLE PARCEL TUBEROLL SCENARIO
            cubic = False
        ElseIf soptions.PieceHeight > 18 Or soptions.PieceThickness > 18 Or soptions.PieceLength > 18 Then
            cubic = False
        ElseIf soptions.PieceWeight > 320 Then
            cubic = False
        ElseIf cuFoot <= 1 Then             'cubic
            cubic = True
            If cuFoot <= 0.1 Then cuFoot = 0.1          'at least 0.1 cu ft is required to make it cubic. 
        End If

        If cubic Then
            ' Units is the quarter-inch volume rounded up to a tenth, so 0.285 becomes 0.3.
            q = q & " and Pricing_Type='CUBIC' and Units=" & (CLng(CInt(Math.Ceiling(cuFoot * 10))) / 10)
        ElseIf girth > 108 And girth <= 130 Then
            q = q & " and Pricing_Type='OVERSIZED'"
        ElseIf oz <= 4.0001 Then
            q = q & " and Pricing_Type='OUNCES' and Units=4"
        ElseIf oz <= 8.0001 Then
            q = q & " and Pricing_Type='OUNCES' and Units=8"
        ElseIf oz <= 12.0001 Then
            q = q & " and Pricing_Type='OUNCES' and Units=12"
        ElseIf oz < 16 Then
            q = q & " and Pricing_Type='OUNCES' and Units=15.999"
        ElseIf oz < (16 * 70) Then
            ' Pounds round up, e.g. 17.2 ounces gives 2. At 1120 ounces or more the 70 pound row
            ' is used.
            q = q & " and Pricing_Type='POUNDS' and Units=" & Math.Ceiling(oz / 16)
        Else
            q = q & " and Pricing_Type='POUNDS' and Units=70"
        End If

        q = q & " and validFrom<='" & soptions.MailingDate.ToString("yyyy-MM-dd") & "' and validTo >='" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"

        Dim q1 As String = ""
        ' At most one length fee applies: over 30 inches takes the 30 inch fee, otherwise over 22
        ' takes the 22 inch fee.
        If soptions.PieceLength > 30 Then
            q1 = "select price from GroundAdvantage where Sort_Level='NONSTANDARD_LENGTH_FEE_30IN' and Pricing_Type='FEE'"
        ElseIf soptions.PieceLength > 22 Then
            q1 = "select price from GroundAdvantage where Sort_Level='NONSTANDARD_LENGTH_FEE_22IN' and Pricing_Type='FEE'"
        End If
        If q1 <> "" Then
            q1 = q1 & " and validFrom<='" & soptions.MailingDate.ToString("yyyy-MM-dd") & "' and validTo >='" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"
        End If

        Dim q2 As String = ""
        ' The volume fee is added on top of any length fee once the quarter-inch volume reaches
        ' two cubic feet.
        If cuFoot >= 2 Then
            q2 = "select price from GroundAdvantage where Sort_Level='NONSTANDARD_VOLUME_FEE_2FT' and Pricing_Type='FEE'"
            q2 = q2 & " and validFrom<='" & soptions.MailingDate.ToString("yyyy-MM-dd") & "' and validTo >='" & soptions.MailingDate.ToString("yyyy-MM-dd") & "'"
        End If

        'additional charges
        feePrice = 0
        Dim zPrice(0 To 10) As Double

        Using xdb As New DBOLE(GetUSDataCurrentPath() & "\US_Postage.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using sCMD As New OleDb.OleDbCommand(q, xdb.connection)
                Using dr As OleDb.OleDbDataReader = sCMD.ExecuteReader
                    While dr.Read
                        Dim zone As Integer = FVI(dr, "zone")
                        ' Each row fills its zone's slot; the array covers only zones 0 through
                        ' 10.
                        zPrice(zone) = FVD(dr, "price")
                    End While
                End Using
            End Using

            If q1 <> "" Then
                Using sCMD As New OleDb.OleDbCommand(q1, xdb.connection)
                    Using dr As OleDb.OleDbDataReader = sCMD.ExecuteReader
                        ' Each fee query is read once and its price added to feePrice.
                        dr.Read()
                        feePrice += FVD(dr, "price")
                    End Using
                End Using
            End If

            If q2 <> "" Then
                Using sCMD As New OleDb.OleDbCommand(q2, xdb.connection)
                    Using dr As OleDb.OleDbDataReader = sCMD.ExecuteReader
                        dr.Read()
                        feePrice += FVD(dr, "price")
                    End Using
                End Using
            End If
        End Using


        Return zPrice
    End Function

    ''' <summary>
    ''' Runs the whole Ground Advantage sort on the work database, returning an empty string on
    ''' success or a message. A zone mismatch returns after the SubSortDetails row is already
    ''' written.
    ''' </summary>
    Private Function groundAdvantageSort(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String
        Dim palletBaseFee As Double
        Dim zPrice() As Double
        sortRecords.Clear()
        palletRecords.Clear()

        If soptions.IsPaveSort Then
            ' Pave sorts start serials at zero, so a piece's serial is its list order minus one.
            soptions.SerialStart = 0
        End If


        ' Any exception while loading zone data or pricing becomes the pricing message below.
        Try
            Dim zoneMatrixLoadReturn As String = zoneMatrixLoad(soptions.OrigZip)
            If Not String.IsNullOrWhiteSpace(zoneMatrixLoadReturn) Then Return zoneMatrixLoadReturn

            zPrice = groundAdvantagePrice(soptions, palletBaseFee)
        Catch ex As Exception
            Return Lt("Pricing contingency failed. Please updated your software for newest USPS Ground Advantage pricing.")
        End Try


        'search the customer database
        Using idb As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")

            Dim x As String

            ' A single sub-sort row is recorded for the whole job.
            x = "insert into SubSortDetails (sortNumber, mailClass, sortType, pieceType, BundleMin, BundleMax, EntryLevel, EntryZip) values "
            x = x & " (0,'999',1, @pt, 1, 1,'NONE', @ez)"
            Using subSortCmd As New OleDb.OleDbCommand(x, idb.connection)
                subSortCmd.Parameters.AddWithValue("@pt", If(soptions.PieceType, ""))
                subSortCmd.Parameters.AddWithValue("@ez", If(soptions.OrigZip, ""))
                subSortCmd.ExecuteNonQuery()
            End Using

            ' This ordering sets the sequence in which pieces are numbered within each zone.
            Using p1 As New OleDb.OleDbCommand("select iAddressID, ZIP from addlist order by ZIP, ZIP_4, CITY, ADD", idb.connection)
                Using dr As OleDb.OleDbDataReader = p1.ExecuteReader
                    While dr.Read()
                        Dim add As New sortAddlistRecord
                        With add
                            add.ZIP = FVS(dr, "ZIP")

                            'filtering invalid zips in addlist: treat them as blank zips

                            If .ZIP.Length = 5 And IsNumeric(.ZIP) Then
                                ' An address failing either check gets no sort record, so its
                                ' addlist row is never updated.
                                If validZipList.ContainsKey(Convert.ToInt32(.ZIP)) Then
                                    add.iAddressID = FVL(dr, "iAddressID")
                                    .zone = zoneMatrixLookup(.ZIP, soptions.OrigZip, soptions.MailClass, soptions.PieceWeight, "")

                                    ' Unless either end starts with 96, the zone is looked up in
                                    ' both directions and must agree. An asymmetric matrix cell or
                                    ' exception stops the sort with a message.
                                    If soptions.OrigZip.StartsWith("96") = False And (.ZIP.StartsWith("96") = False) Then
                                        Dim tzone As String = zoneMatrixLookup(soptions.OrigZip, .ZIP, soptions.MailClass, soptions.PieceWeight, "")
                                        If tzone <> .zone Then
                                            Return "Zone Lookup failure (" & soptions.OrigZip & "," & .ZIP & "," & tzone & "," & .zone & ")."
                                        End If
                                    End If

                                    sortRecords.Add(add)
                                End If
                            End If
                        End With
                    End While
                End Using
            End Using

            Dim listOrder As Long = 0
            Dim pallet As Long = 1
            Dim bundle As Long = 0
            Dim pZones As String = ""

            ' Zones are taken 1 through 8 in turn, each pass walking all records. This groups
            ' pieces by zone, in addlist order within each zone.
            For z = 1 To 8
                For Each s As sortAddlistRecord In sortRecords
                    If z.ToString.Equals(s.zone) Then
                        listOrder = listOrder + 1
                        bundle = bundle + 1
                        ' Pallets carry on across zones, so one pallet can list several zones.
                        If Not pZones.Contains(z.ToString) Then
                            pZones = pZones & " " & z.ToString
                        End If

                        s.pallet = pallet
                        s.ListOrder = listOrder
                        s.bundleID = bundle

                        ' A pallet closes when its weight reaches the maximum less one piece.
                        ' Example: 16 ounce pieces with a 2000 limit close at 124 pieces, since
                        ' 16*124 = 1984.
                        If soptions.PieceWeight * bundle >= soptions.PalletMaxWeight - soptions.PieceWeight Then
                            Dim p As New palletInfo With {.palletID = pallet, .zones = pZones, .pieces = bundle}
                            pallet = pallet + 1
                            pZones = ""
                            bundle = 0
                            palletRecords.Add(p)
                        End If
                    End If
                Next
            Next
            ' The last, partly filled pallet is closed here.
            If bundle > 0 Then
                Dim p As New palletInfo With {.palletID = pallet, .zones = pZones, .pieces = bundle}
                pallet = pallet + 1
                pZones = ""
                bundle = 0
                palletRecords.Add(p)
            End If

            Dim palletLine1 As String = "MNDC GROUND ADVANTAGE"
            ' Each pallet row's destination is the origin ZIP, and its second label line lists its
            ' zones.
            For Each p As palletInfo In palletRecords
                x = "insert into pallet (Pallet_ID, Pallet_line1, Pallet_line2, MailStreamSplitIndicator, Pallet_Level, Pallet_Level_Code, Pallet_Dest, PRESORT_PIECES, ORIGIN, Barcode, Courtesy, DEntryCode) values " _
                        & " (" & p.palletID & ", @l1, @l2,'XX','MNDC',11, @dest," & p.pieces & ",'N', @bc,'Y','N')"
                Using palletCmd As New OleDb.OleDbCommand(x, idb.connection)
                    palletCmd.Parameters.AddWithValue("@l1", palletLine1)
                    palletCmd.Parameters.AddWithValue("@l2", "Zones: " & p.zones.Trim)
                    palletCmd.Parameters.AddWithValue("@dest", If(soptions.OrigZip, ""))
                    palletCmd.Parameters.AddWithValue("@bc", palletBarcode(p.palletID, soptions))
                    palletCmd.ExecuteNonQuery()
                End Using
            Next

            ' One command is reused for every piece, its parameters rebuilt each time.
            Using updateAddlist As New OleDb.OleDbCommand("update addlist set ListOrder=@lo, PALLET=@pa, [Tray_Num]=0, BAGBUN=@bb, bundleNum=@bn, QualID=@bn, " _
                                                        & "containerSortNumber=0, BARCODE=@ba, USPS_IMB_SERIAL=@se, [Zone]=@zo, Price=@pr, RATE_CODE=@rc, " _
                                                        & "Rate_Code_Entry_Point=@rc, Rate_Level=@rl " _
                                                        & "where iAddressID=@id", idb.connection)

                For Each s As sortAddlistRecord In sortRecords
                    If s.ListOrder > 0 Then
                        With updateAddlist
                            .Parameters.Clear()
                            .Parameters.Add("@lo", OleDb.OleDbType.Integer).Value = s.ListOrder
                            .Parameters.Add("@pa", OleDb.OleDbType.Integer).Value = s.pallet
                            .Parameters.Add("@bb", OleDb.OleDbType.VarChar, 20).Value = s.pallet.ToString
                            .Parameters.Add("@bn", OleDb.OleDbType.Integer).Value = s.bundleID
                            ' The barcode serial and USPS_IMB_SERIAL both come from list order
                            ' plus SerialStart minus one.
                            .Parameters.Add("@ba", OleDb.OleDbType.VarChar, 65).Value = packageBarcode(s.ListOrder, soptions, mdo, "PRESORT")
                            .Parameters.Add("@se", OleDb.OleDbType.VarChar, 9).Value = (s.ListOrder + soptions.SerialStart - 1).ToString
                            .Parameters.Add("@zo", OleDb.OleDbType.VarChar, 5).Value = s.zone
                            ' The stored price is the zone price plus the summed fees from
                            ' groundAdvantagePrice.
                            .Parameters.Add("@pr", OleDb.OleDbType.Double).Value = (zPrice(CInt(s.zone)) + palletBaseFee)
                            .Parameters.Add("@rc", OleDb.OleDbType.VarChar, 55).Value = "PRESORT"
                            .Parameters.Add("@rl", OleDb.OleDbType.VarChar, 55).Value = "MADC"
                            .Parameters.Add("@id", OleDb.OleDbType.Integer).Value = s.iAddressID
                            .ExecuteNonQuery()
                        End With
                    End If
                Next
            End Using

            ' One report row per piece, with first and last piece both set to its list order.
            x = "insert into Qual_Report_Body (PALLET_ID, Tray_Num, containerSortNumber, BundleNum, BundlePartNum, PIECE_FIRST_ID, PIECE_LAST_ID, Bundle_Dest, Piece_Dest, Piece_Zip, [PRESORT], PRICE_SUM) " _
                  & "values (@pa, 0, 0, @bn, @bn, @fpid, @lpid, @bdest, @pdest, @pz, 1, @pr)  "

            Using setQualReportDetail = New OleDb.OleDbCommand(x, idb.connection)
                For Each s As sortAddlistRecord In sortRecords
                    If s.ListOrder > 0 Then
                        With setQualReportDetail
                            .Parameters.Clear()
                            .Parameters.Add("@pa", OleDb.OleDbType.Integer).Value = s.pallet
                            .Parameters.Add("@bn", OleDb.OleDbType.Integer).Value = s.bundleID
                            .Parameters.Add("@fpid", OleDb.OleDbType.Integer).Value = s.ListOrder
                            .Parameters.Add("@lpid", OleDb.OleDbType.Integer).Value = s.ListOrder
                            .Parameters.Add("@bdest", OleDb.OleDbType.VarChar, 100).Value = s.ZIP
                            .Parameters.Add("@pdest", OleDb.OleDbType.VarChar, 100).Value = s.ZIP
                            .Parameters.Add("@pz", OleDb.OleDbType.VarChar, 100).Value = s.ZIP
                            ' The report price is the zone price alone, without the fees.
                            .Parameters.Add("@pr", OleDb.OleDbType.Double).Value = zPrice(CInt(s.zone))
                            .ExecuteNonQuery()
                        End With
                    End If
                Next

            End Using
        End Using


        Return String.Empty

    End Function

    ''' <summary>
    ''' Mail class 111 runs the Ground Advantage sort from soptions and ignores xmlString. Every
    ''' other class passes the XML to the wrapped engine.
    ''' </summary>
    Public Function doExecute(xmlString As String, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String

        If soptions.MailClass = 111 Then
            Return groundAdvantageSort(soptions, mdo)
        End If

        Return usp.doExecute(xmlString)
    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The flag makes repeated Dispose calls dispose the wrapped engine only once.
        If Not Me.disposedValue Then
            If disposing Then
                usp.Dispose()

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
