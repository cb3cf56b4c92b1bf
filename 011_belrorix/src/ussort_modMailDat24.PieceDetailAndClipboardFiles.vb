' Builds the piece-level Mail.dat output: one fixed-width detail line per addressed piece from a
' joined query, a text clipboard summary, and the writing of every collected piece to disk. The
' detail generator appends its lines to the piece it is given and bumps that piece's RecordCount.
' The clipboard builder reads the RecordCount of each entry in the shared mailDatCollection, so it
' must run after those pieces are filled. BuildAllMailDatFilesFromPieces then writes each entry
' with records and flags it Generated. LoadString reads one saved value by key from the Save
' table.
Imports System.IO
Imports System.Text
Imports System.Data.OleDb

Partial Module ussort_modMailDat24

    ''' <summary>
    ''' Emits one line per row of the query below, in listOrder order, into pdr.Data. Each line is
    ''' the fields appended in a fixed order, so reordering any append shifts every later column.
    ''' </summary>
    Private Sub GeneratePieceDetailRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef pdr As MailDatFilePiece, ByRef sgmt As EFileOptions.Segment)
        currentSection = Lt("PDR File")
        Dim s As String
        Dim pkgid As String
        Dim imbdict As Dictionary(Of String, String)
        ' Built once per call, so the per-row IMB lookup for non-numeric barcodes needs no further
        ' query. Its keys must match what PieceStandardID produces for pallet, tray and bundle.
        imbdict = GenerateOELDictionary(db)

        ' The UNION joins each address to its QUAL_REPORT_BODY bundle and to a PQT package. The
        ' first half takes PQT rows whose RATE_CODE is 'NA' whatever the address rate; the second
        ' takes PQT rows whose RATE_CODE equals the address's. Both match the package destination
        ' to Bundle_Dest, or to Tray_DEST when Bundle_Dest is empty. UNION drops rows duplicated
        ' across the halves, addresses with a null listOrder are excluded, and the trailing ORDER
        ' BY sorts the combined result. PalletList is joined into the IN list as-is, so its
        ' entries must already be valid SQL values.
        Dim sqlpdr As String = "SELECT p.[id], a.[pallet], a.[TRAY_NUM], mid(a.[Zone],1,1) as zone2, a.[listOrder], a.[ZIP], a.[ZIP_4], a.[CARRIER_ROUTE], a.[DELIVERY_POINT], a.[ELOT], a.[WALK], a.[USPS_IMB_SERIAL], a.[barcode], a.[BundleNum] as bid, a.[RATE_CODE], q.[CQTID], IIf(q.[Bundle_Dest]='',q.[Tray_DEST],q.[Bundle_Dest]) AS PKG_DEST, q.[Group_Pack_Indicator] " &
            "FROM [addlist] a, QUAL_REPORT_BODY q, [PQT] p " &
            "WHERE NOT [listOrder] IS NULL AND a.[pallet] IN (" & String.Join(",", sgmt.PalletList) & ") AND a.[QUALID] = q.[BundlePartNum] and a.[pallet] = q.[PALLET_ID] and a.[TRAY_NUM] = q.[TRAY_NUM] and a.[BundleNum] = q.[BundleNum] and a.[pallet] = p.[pid] and a.[TRAY_NUM] = p.[tid] and a.[BundleNum] = p.[bid] and mid(a.[Zone],1,1) = p.[Zone1] and p.[RATE_CODE] = 'NA' and p.[pkg_dest] = IIf(q.[Bundle_Dest]='',q.[Tray_DEST],q.[Bundle_Dest]) GROUP BY a.[pallet], a.[TRAY_NUM], mid(a.[Zone],1,1), a.[listOrder], a.[ZIP], a.[ZIP_4], a.[CARRIER_ROUTE], a.[DELIVERY_POINT], a.[ELOT], a.[WALK], a.[USPS_IMB_SERIAL], a.[barcode], a.[BundleNum], a.[RATE_CODE], q.[CQTID], IIf([Bundle_Dest]='',[Tray_DEST],[Bundle_Dest]), q.[Group_Pack_Indicator], p.[id] Union SELECT p.[id], a.[pallet], a.[TRAY_NUM], mid(a.[Zone],1,1) as zone2, a.[listOrder], a.[ZIP], a.[ZIP_4], a.[CARRIER_ROUTE], a.[DELIVERY_POINT], a.[ELOT], a.[WALK], a.[USPS_IMB_SERIAL], a.[barcode], a.[BundleNum] as bid, a.[RATE_CODE], q.[CQTID], IIf(q.[Bundle_Dest]='',q.[Tray_DEST],q.[Bundle_Dest]) AS PKG_DEST, q.[Group_Pack_Indicator] " &
            "FROM [addlist] a, [QUAL_REPORT_BODY] q, [PQT] p " &
            "WHERE NOT [listOrder] IS NULL AND a.[pallet] IN (" & String.Join(",", sgmt.PalletList) & ") AND a.[QUALID] = q.[BundlePartNum] and a.[pallet] = q.[PALLET_ID] and a.[TRAY_NUM] = q.[TRAY_NUM] And a.[BundleNum] = q.[BundleNum] And a.[pallet] = p.[pid] And a.[TRAY_NUM] = p.[tid] And a.[BundleNum] = p.[bid] And mid(a.[Zone],1,1) = p.[Zone1] And p.[RATE_CODE] <> 'NA' and p.[RATE_CODE] = a.[RATE_CODE] and p.[pkg_dest] = IIf(q.[Bundle_Dest]='',q.[Tray_DEST],q.[Bundle_Dest]) GROUP BY a.[pallet], a.[TRAY_NUM], mid(a.[Zone],1,1), a.[listOrder], a.[ZIP], a.[ZIP_4], a.[CARRIER_ROUTE], a.[DELIVERY_POINT], a.[ELOT], a.[WALK], a.[USPS_IMB_SERIAL], a.[barcode], a.[BundleNum], a.[RATE_CODE], q.[CQTID], IIf([Bundle_Dest]='',[Tray_DEST],[Bundle_Dest]), q.[Group_Pack_Indicator], p.[id] ORDER BY a.[ListOrder]"

        Using comm As OleDbCommand = New OleDbCommand(sqlpdr, db.connection)
            Using reader As OleDbDataReader = comm.ExecuteReader
                Dim mserial As String
                ' The mailer ID is chosen once for the whole run. "MAILING_AGENT" selects the
                ' mailing agent and the second literal selects the prepared-for party; any other
                ' value, including empty, falls through to the permit holder.
                If soptions.UseWhichIMB = "MAILING_AGENT" Then
                    mserial = soptions.MailingAgent.USMailerID.MailerID
                ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
                    mserial = soptions.PreparedFor.USMailerID.MailerID
                Else
                    mserial = soptions.PermitHolder.USMailerID.MailerID
                End If
                'Here's where we will go through each record in the sql and build the record to be dropped into the file.
                'The first thing we will do is increment the record count
                Do While reader.Read
                    ' Counted before the line is built, so if a later step throws, RecordCount is
                    ' one higher than the number of lines in pdr.Data.
                    pdr.RecordCount += 1
                    'Job ID - Constant
                    '8th byte (field length 8)
                    s = ""
                    s += SpaceFix(mdo.HDR_JobId, 8)
                    'Rate Indicator - From DB - CQTID
                    '8th byte (field length 8)
                    Dim quality As String = FVS(reader, "CQTID")
                    ' Double.Parse throws on an empty or non-numeric result from GetCQTID, which
                    ' ends the whole loop.
                    s += DoubleFix(Double.Parse(GetCQTID(quality, FVS(reader, "RATE_CODE"), FVS(reader, "zone2"))), 8, 0, False)
                    'Package ID - From DB - ID
                    '6th byte (field length 6)
                    'Note: This package ID must align with what is in other files along with the package itself, so its pkgid and CQTID is unique.
                    pkgid = GetPackageID(FVI(reader, "id"))
                    ' An empty package ID aborts the file. The exception leaves both Using blocks,
                    ' which dispose the reader and command, and lines already added stay in
                    ' pdr.Data.
                    If pkgid = "" Then Throw New Exception(Lt("PDR Package ID does not fit."))
                    s += SpaceFix(pkgid, 6)
                    'Sequence Number - From DB - Listorder
                    '22nd byte (field length 22)
                    s += SpaceFix(FVS(reader, "listOrder"), 22)
                    ' The barcode column is filled only when UseIMB is off; with UseIMB on it is
                    ' 11 blanks.
                    If Not soptions.UseIMB Then
                        'IMB - From DB - barcode
                        '11th byte (field length 11)
                        s += LeftJustify(FVS(reader, "barcode"), 11)
                    Else
                        s += LeftJustify("", 11)
                    End If
                    'ELOT - From sort plan
                    '4th byte (field length 4)
                    'Last Digit of the ELOT "KK" The EOT identifier
                    '1st byte (field length 1)
                    s += SpaceFix(Left(FVS(reader, "ELOT"), 4), 4)
                    ' The first four characters and the last one come from the same ELOT value.
                    ' For "0123A" this gives "0123" and "A"; for a four-character "0123" the last
                    ' digit "3" is written a second time.
                    s += SpaceFix(Right(FVS(reader, "ELOT"), 1), 1)
                    'Barcode positioning code - From DB - WALK
                    '5th byte (field length 5)
                    s += SpaceFix(FVS(reader, "WALK"), 5)
                    'Begin CADS Update - as of 8/31/2022, we now use what version of move update we used NO winners code
                    '1st byte (field length 1)
                    s += SpaceFix("", 1)
                    ' This 34-character block and the mailer ID field below test the same
                    ' condition, so both are filled or both are blank. A numeric barcode is
                    ' zero-filled to 31 as it stands. A non-numeric one is rebuilt from a tracker
                    ' and a router. Any other case gives 34 spaces.
                    If soptions.UseIMB And Not String.IsNullOrWhiteSpace(FVS(reader, "Barcode")) Then
                        If IsNumeric(FVS(reader, "Barcode")) Then
                            'Combind Tracker Code and Router Code - from databases tracker and router fields_from the QUAL_BODY so we can get the pkg level bar codes
                            '31st byte (field length 31)
                            'append 3 spaces
                            '34 bytes total
                            s += ZeroFix(FVS(reader, "Barcode"), 31) & Space(3)
                        Else
                            'pull the number from the oel table
                            Dim IMBs As String = String.Empty
                            ' On a miss TryGetValue sets IMBs to Nothing, overwriting the
                            ' String.Empty initializer, and GetTracker receives that.
                            imbdict.TryGetValue(PieceStandardID(FVI(reader, "PALLET"), FVI(reader, "TRAY_NUM"), FVI(reader, "bid")), IMBs)
                            Dim lTracker As String = GetTracker(soptions, mdo, mserial, IMBs, FVS(reader, "RATE_CODE"), FVS(reader, "USPS_IMB_SERIAL"))
                            Dim lRouter As String = GetRouter(FVS(reader, "ZIP"), FVS(reader, "ZIP_4"), FVS(reader, "DELIVERY_POINT"))
                            If Not Len(lTracker & lRouter) = 31 Then
                                'we have a problem, we should not get a full ifmb.
                            End If
                            ' Tracker and router are joined and zero-filled to 31, then three
                            ' spaces complete the 34-character field.
                            s += ZeroFix(lTracker & lRouter, 31) & Space(3)
                        End If
                    Else
                        s += SpaceFix("", 34)

                    End If
                    'Media Indicator - static value ???
                    '4th byte (field length 4)
                    s += SpaceFix(mdo.PDR_MachineID, 4)
                    'Mailer ID - Mailer's Serial Number - we will use the same one that is listed in the SOP USPS SERIAL ID - For Packages, The Package Mailing Label barcode becomes a "Unique" Number for every single Bundle Label add this if it has an Intelligent mailbarcode RIGHT JUSTIFIED in the database
                    '9th byte (field length 9)
                    If soptions.UseIMB And Not String.IsNullOrWhiteSpace(FVS(reader, "Barcode")) Then
                        ' Uses the serial picked before the loop, so every line of one run carries
                        ' the same mailer ID.
                        s += SpaceFix(mserial, 9)
                    Else
                        s += SpaceFix("", 9)
                    End If
                    'End CADS Update 8/31/2022
                    ' End MPIN Update code
                    With soptions
                        ' For Boolean flags CShort(True) is -1, so each Math.Abs term is 1 when
                        ' set and 0 when not, and the sum counts the move-update methods in use.
                        ' With ACS and NCOA both set the sum is 2 and "6" is written. With exactly
                        ' one set, the ElseIf chain writes that method's code, and with none set
                        ' it writes "0".
                        If Math.Abs(CShort(.MoveUpdateACS)) + Math.Abs(CShort(.MoveUpdateNCOA)) + Math.Abs(CShort(.MoveUpdateFASTForward)) + Math.Abs(CShort(.MoveUpdateAlternateMethod)) + Math.Abs(CShort(.MoveUpdateASE)) +
                            Math.Abs(CShort(.MoveUpdateOneCodeACS)) + Math.Abs(CShort(.MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress)) > 1 Then
                            s += SpaceFix("6", 1)
                        ElseIf .MoveUpdateACS Then
                            s += SpaceFix("1", 1)
                        ElseIf .MoveUpdateNCOA Then
                            s += SpaceFix("2", 1)
                        ElseIf .MoveUpdateFASTForward Then
                            s += SpaceFix("3", 1)
                        ElseIf .MoveUpdateAlternateMethod Then
                            s += SpaceFix("4", 1)
                        ElseIf .MoveUpdateASE Then
                            s += SpaceFix("5", 1)
                        ' This flag is tested before MoveUpdateOneCodeACS, so the codes in the
                        ' chain are not in ascending order; each branch is reached only when
                        ' exactly one flag is set.
                        ElseIf .MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress Then
                            s += SpaceFix("7", 1)
                        ElseIf .MoveUpdateOneCodeACS Then
                            s += SpaceFix("8", 1)
                        Else
                            s += SpaceFix("0", 1)
                        End If
                    End With
                    'MPIN - Multiple
                    '16th byte (field length 16)
                    'We might have to blank this out
                    s += SpaceFix("", 16)
                    'Carrier Route - From DB - Carrier Route
                    '4th byte (field length 4)
                    s += SpaceFix(FVS(reader, "CARRIER_ROUTE"), 4)
                    'eDoc Indicator - Blank as of Now
                    '1st byte (field length 1)
                    '@79 first position
                    s += SpaceFix("", 1)
                    'Version Number - blank
                    '1st byte (field length 1)
                    '@80 first position
                    s += SpaceFix("", 1)
                    'Unique Product Code - Blank...
                    '1st byte (field length 1)
                    '@81 first position
                    s += SpaceFix("O", 1)
                    s += SpaceFix("#", 1)
                    ' Each line is the concatenation of every field above, and their width
                    ' arguments add up to 138.
                    pdr.Data.Add(s)
                Loop
            End Using
        End Using
    End Sub


    Private Sub GenerateSpclFeesChrgsRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef sfr As MailDatFilePiece)
        currentSection = Lt("SFR File")
    End Sub
    Private Sub GenerateSpecialFeeBarcodeFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef sfb As MailDatFilePiece)
        currentSection = Lt("SFB File")
    End Sub
    Private Sub GeneratePostageAdjustmentRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef par As MailDatFilePiece)
        currentSection = Lt("PAR File")
    End Sub
    Private Sub GenerateUncodedParcelAddress(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef upa As MailDatFilePiece)
        currentSection = Lt("UPA File")
    End Sub
    Private Sub GenerateExtraPieceDetail(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef epd As MailDatFilePiece)
        currentSection = Lt("EPD File")
    End Sub
    Private Sub GenerateReferenceableMailFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef rmr As MailDatFilePiece)
        currentSection = Lt("RMR File")
    End Sub
    Private Sub GenerateReferenceableMailSummaryRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef rms As MailDatFilePiece)
        currentSection = Lt("RMS File")
    End Sub
    Private Sub GenerateReferenceableMailBarcodeRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef rmb As MailDatFilePiece)
        currentSection = Lt("RMB File")
    End Sub
    Private Sub GenerateCertificateMailingHeaderRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef chr As MailDatFilePiece)
        currentSection = Lt("CHR File")
    End Sub
    Private Sub GenerateCertificateMailingBulkRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef cbr As MailDatFilePiece)
        currentSection = Lt("CBR File")
    End Sub
    Private Sub GenerateCertificateMailingDetailRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef cdr As MailDatFilePiece)
        currentSection = Lt("CDR File")
    End Sub
    Private Sub GenerateCertificateMailingSpecialFeeRecord(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef cfr As MailDatFilePiece)
        currentSection = Lt("CFR File")
    End Sub

    ''' <summary>
    ''' Returns a new piece that is not added to mailDatCollection here. It always holds the header
    ''' section, then one section per non-empty piece in the fixed order below; the trailing numbers
    ''' count those 27 checks.
    ''' </summary>
    Private Function GenerateClipboardFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As MailDatFilePiece
        currentSection = Lt("Clipboard File")
        GenerateClipboardFile = New MailDatFilePiece(mdo.UniqueCode, "TXT")
        GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "hdr"))
        ' Each check indexes mailDatCollection by key, so every one of these keys must already be
        ' present for the lookup to succeed.
        If mailDatCollection("SEG").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "seg")) '1
        If mailDatCollection("MPU").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "mpu")) '2
        If mailDatCollection("MCR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "mcr")) '3
        If mailDatCollection("MPA").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "mpa")) '4
        If mailDatCollection("CPT").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "cpt")) '5
        If mailDatCollection("CCR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "ccr")) '6
        If mailDatCollection("CSM").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "csm")) '7
        If mailDatCollection("CQT").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "cqt")) '8
        If mailDatCollection("PQT").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "pqt")) '9
        If mailDatCollection("WSR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "wsr")) '10
        If mailDatCollection("SNR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "snr")) '11
        If mailDatCollection("ICR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "icr")) '12
        If mailDatCollection("PDR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "pdr")) '13
        If mailDatCollection("PBC").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "pbc")) '14
        If mailDatCollection("SFR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "sfr")) '15
        If mailDatCollection("SFB").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "sfb")) '16
        If mailDatCollection("PAR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "par")) '17
        If mailDatCollection("OCI").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "oci")) '18
        If mailDatCollection("UPA").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "upa")) '19
        If mailDatCollection("EPD").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "epd")) '20
        If mailDatCollection("RMR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "rmr")) '21
        If mailDatCollection("RMB").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "rmb")) '22
        If mailDatCollection("RMS").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "rms")) '23
        If mailDatCollection("CHR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "chr")) '24
        If mailDatCollection("CBR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "cbr")) '25
        If mailDatCollection("CDR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "cdr")) '26
        If mailDatCollection("CFR").RecordCount <> 0 Then GenerateClipboardFile.Data.Add(ClipboardSection(soptions, mdo, "cfr")) '27
        ' RecordCount here is the number of sections, not of text lines; it is at least 1 because
        ' the header is always added.
        GenerateClipboardFile.RecordCount = GenerateClipboardFile.Data.Count
    End Function

    ''' <summary>
    ''' Returns an empty string on success and the exception message on any failure, so callers must
    ''' test the result instead of catching.
    ''' </summary>
    Public Function BuildAllMailDatFilesFromPieces() As String
        Try
            Dim no As KeyValuePair(Of String, MailDatFilePiece)
            For Each no In mailDatCollection
                ' Pieces with no records are skipped, leaving their Generated flag as it was and
                ' any earlier file on disk untouched.
                If no.Value.RecordCount > 0 Then
                    ' False makes each file overwrite rather than append. ASCII encoding writes
                    ' "?" in place of any non-ASCII character in the data.
                    Using txt As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(no.Value.Filename, False, System.Text.Encoding.ASCII)
                        For Each i As String In no.Value.Data
                            ' WriteLine adds the platform line ending after each record, so
                            ' records must not carry their own.
                            txt.WriteLine(i)
                        Next
                    End Using
                    ' Set only after the writer is closed. If a later piece fails, files already
                    ' written remain on disk and stay flagged Generated.
                    no.Value.Generated = True
                End If
            Next
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Produces three text lines, each holding two 25-character columns and ending in
    ''' Environment.NewLine, so several sections can be joined into one clipboard text.
    ''' </summary>
    Private Function ClipboardSection(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef EXT As String) As String
        'Relative Byte 1 converted to absolute byte
        ClipboardSection = ""
        ' The file name is "I216", then the four-wide UniqueCode, then "." and the extension
        ' passed in, such as "seg".
        ClipboardSection += SpaceFix("File Name: I216" & DoubleFix(mdo.UniqueCode, 4, 0, False) & "." & EXT, 25)
        ClipboardSection += SpaceFix("Job Name: " & soptions.Tablename, 25)
        ClipboardSection += Environment.NewLine
        ClipboardSection += SpaceFix("User License Code: I216", 25)
        ClipboardSection += SpaceFix("Job ID: " & mdo.HDR_JobId, 25)
        ClipboardSection += Environment.NewLine
        ' Uses the local date at the moment the section is built, so sections of one clipboard
        ' normally share a date.
        ClipboardSection += SpaceFix("Transmitted: " & DateTime.Now.ToString("MM/dd/yyyy"), 25)
        ClipboardSection += SpaceFix("Description: " & mdo.Dat_Submision_Description, 25)
        ClipboardSection += Environment.NewLine
        'End Clipboard Stuff
    End Function
    ''' <summary>
    ''' Returns the Value of the first Save row whose Idx matches, or String.Empty when none
    ''' matches. Further matching rows are ignored.
    ''' </summary>
    Private Function LoadString(ByRef db As DBOLE, ByRef pIdx As String) As String
        Using comm As OleDbCommand = New OleDbCommand("select Value from Save where Idx=?", db.connection)
            ' OleDb binds parameters by position, so the "@Idx" name only labels the value filling
            ' the single "?". A Nothing key is sent as an empty string instead of a null.
            comm.Parameters.AddWithValue("@Idx", If(pIdx, String.Empty))
            Using reader As OleDbDataReader = comm.ExecuteReader
                If reader.Read Then
                    Return FVS(reader, "Value")
                Else
                    Return String.Empty
                End If
            End Using
        End Using
    End Function
End Module
