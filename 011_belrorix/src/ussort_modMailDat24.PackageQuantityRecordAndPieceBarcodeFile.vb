' Builds fixed-width Mail.dat record text from the job's sort tables.
' InsertPackageQuantityFileRecord turns one package's values into a list of single-quoted, padded
' fields separated by ", ", or returns "F" when the package ID cannot be formatted.
' GeneratePieceBarcodeRecordFile reads every barcoded piece on the segment's pallets and appends
' one unseparated fixed-width line per piece to the piece's Data list, keeping RecordCount in
' step. The walk sequence, seed name and IJC relation generators only set the shared
' currentSection label.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

Partial Module ussort_modMailDat24

    ''' <summary>
    ''' Returns only the inner value list: fields are quoted and joined with ", ", with no
    ''' parentheses or column names, so the caller supplies the surrounding statement. Field order
    ''' is fixed and positional.
    ''' </summary>
    Private Function InsertPackageQuantityFileRecord(ByRef mdo As EFileOptions, _
                                                     ByRef soptions As USSortOptions, _
                                                     ByRef CQTID As String, _
                                                     ByRef rateCode As String, _
                                                     ByRef zone As String, _
                                                     ByRef pid As Int16, _
                                                     ByRef tid As Int16, _
                                                     ByRef bid As Int16, _
                                                     ByRef pkgDest As String, _
                                                     ByRef CARRIER_ROUTE As String, _
                                                     ByRef bunType As String, _
                                                     ByRef rateCodeCount As String, _
                                                     ByVal bundleChargeFraction As Double, _
                                                     ByRef gpInd As String, _
                                                     ByRef pkgID As Integer, _
                                                     ByRef actualPieces As Integer) _
                                                     As String

        Dim s As String = String.Empty

        s &= "'" & modStandardUtils.SpaceFix(mdo.HDR_JobId, 8) & "', "

        ' The weight dimension is sent back here.
        Dim tmp = GetCQTID(CQTID, Mid(rateCode, 1, Len(rateCode) - 1), zone)
        ' CDbl needs the lookup result to be numeric text; otherwise the conversion throws.
        s &= "'" & modStandardUtils.DoubleFix(CDbl(tmp), 8) & "', "

        '  Bag_Pallet_ID
        tmp = GetPackageID(pkgID)
        ' "F" replaces the whole field list, so callers must test for it rather than parse it.
        If tmp = "" Then
            'Bad pkgID.  Return a bogus filename that will make us return a null string
            Return "F"
        Else
            s &= "'" & modStandardUtils.SpaceFix(tmp, 6) & "', "
        End If


        ' The destination is padded with "00" and cut to five characters: "123" gives "12300",
        ' "12345" stays "12345", and an empty value gives "00".
        s &= "'" & modStandardUtils.SpaceFix(Left(pkgDest & "00", 5), 6) & "', "
        s &= "'" & modStandardUtils.SpaceFix(CARRIER_ROUTE, 4) & "', "

        ' Parcel pieces always get "R" here, whatever the bundle type.
        If soptions.PieceType = "PARCEL" Then
            s &= "'" & modStandardUtils.SpaceFix("R", 2) & "', "
        Else
            Select Case bunType
                Case "FIRM"
                    s &= "'" & modStandardUtils.SpaceFix("A", 2) & "', "
                Case "CRD", "CR5", "CR3"
                    s &= "'" & modStandardUtils.SpaceFix("B", 2) & "', "
                Case "FSS", "FSF"
                    s &= "'" & modStandardUtils.SpaceFix("X", 2) & "', "
                Case "5DGS"
                    s &= "'" & modStandardUtils.SpaceFix("U", 2) & "', "
                Case "5DG"
                    s &= "'" & modStandardUtils.SpaceFix("C", 2) & "', "
                Case "3DGS"
                    s &= "'" & modStandardUtils.SpaceFix("T", 2) & "', "
                Case "3DG", "SCF"
                    s &= "'" & modStandardUtils.SpaceFix("F", 2) & "', "
                Case "AADC"
                    s &= "'" & modStandardUtils.SpaceFix("I", 2) & "', "
                Case "ADC", "NDC"
                    s &= "'" & modStandardUtils.SpaceFix("H", 2) & "', "
                Case "OMX"
                    s &= "'" & modStandardUtils.SpaceFix("K", 2) & "', "
                Case "MAADC", "MAAD"
                    s &= "'" & modStandardUtils.SpaceFix("M", 2) & "', "
                Case "MADC", "MNDC"
                    s &= "'" & modStandardUtils.SpaceFix("L", 2) & "', "
                ' Bundle types not listed add no value for this field, so the returned list then
                ' has one fewer entry and later fields move up a position.
                Case Else
            End Select
        End If


        s &= "'" & modStandardUtils.SpaceFix("", 1) & "', "

        ' USE to indicate the bundle type
        If bunType = "FIRM" Then
            s &= "'" & modStandardUtils.SpaceFix(actualPieces.ToString, 5) & "', "
        Else
            s &= "'" & modStandardUtils.SpaceFix(rateCodeCount, 5) & "', "
        End If

        s &= "'" & modStandardUtils.SpaceFix(rateCodeCount, 5) & "', "

        ' Bundle Flat Charge (changed from fraction to whole)
        s &= "'" & modStandardUtils.DoubleFix(bundleChargeFraction, 1, 6) & "', "

        s &= "'" & modStandardUtils.SpaceFix("", 6) & "', "
        s &= "'" & modStandardUtils.SpaceFix("O", 1) & "', "
        s &= "'" & modStandardUtils.SpaceFix("", 10) & "', "
        ' The final field has no trailing separator, which closes the list.
        s &= "'" & modStandardUtils.SpaceFix("#", 1) & "'"

        Return s

    End Function

    Private Sub GenerateWalkSequenceRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, _
                                               ByRef mdo As EFileOptions, _
                                               ByRef wsr As MailDatFilePiece)

        ' Only the progress label is set; no lines are added to wsr and RecordCount is left as it
        ' was.
        currentSection = Lt("WSR File")

    End Sub

    Private Sub GenerateSeedNameRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, _
                                           ByRef mdo As EFileOptions, _
                                           ByRef snr As MailDatFilePiece)


        ' Only the progress label is set; snr receives no data.
        currentSection = Lt("SNR File")



    End Sub
    Private Sub GenerateIJCRelationRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, _
                                              ByRef mdo As EFileOptions, _
                                              ByRef icr As MailDatFilePiece)

        ' Only the progress label is set; icr receives no data.
        currentSection = Lt("ICR File")



    End Sub
    ''' <summary>
    ''' Each output line is built by concatenating padded fields with no delimiters, so field widths
    ''' alone define the layout.
    ''' </summary>
    Private Sub GeneratePieceBarcodeRecordFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, _
                                               ByRef mdo As EFileOptions, _
                                               ByRef pbc As MailDatFilePiece, _
                                               ByRef sgmt As EFileOptions.Segment)
        Try
            Dim q As String
            ' Pieces are matched to a qualification row by listOrder falling within its first/last
            ' piece range plus the sort numbers and zone, and to a PQT package by pallet, tray,
            ' bundle and destination, where an empty Bundle_Dest falls back to Tray_DEST. Pallet
            ' values from the segment are joined directly into the IN list.
            q = "SELECT p.id, a.pallet, a.TRAY_NUM, a.BundleNum as bid, a.zone, a.listOrder, a.ZIP, a.ZIP_4, a.CARRIER_ROUTE, a.DELIVERY_POINT, a.ELOT, a.WALK, a.OEL, a.USPS_IMB_SERIAL, a.barcode, a.RATE_CODE, IIf(q.Bundle_Dest='', q.Tray_DEST, q.Bundle_Dest) AS PKG_DEST, q.CQTID, q.Group_Pack_Indicator " & _
                "FROM addlist a, Qual_Report_Body q, PQT p " & _
                "WHERE a.barcode <> '' and not a.barcode is null and " & _
                "a.listOrder >= q.PIECE_FIRST_ID and a.listOrder <= q.PIECE_LAST_ID AND " & _
                "a.bundleSortNumber = q.bundleSortNumber AND a.containerSortNumber = q.containerSortNumber and " & _
                "a.zone = q.zone and a.pallet = p.pid and a.TRAY_NUM = p.tid and a.BundleNum = p.bid and p.pkg_dest = IIf(q.Bundle_Dest='',q.Tray_DEST,q.Bundle_Dest) AND " & _
                "a.[pallet] IN (" & String.Join(",", sgmt.PalletList) & ")"


            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(q, db.connection)

                Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    While rdr.Read
                        ' The count is raised before the line is built, so it equals the number of
                        ' added lines only when no row fails.
                        pbc.RecordCount += 1

                        Dim s As String = ""
                        s &= modStandardUtils.SpaceFix(mdo.HDR_JobId, 8)
                        ' The piece's listOrder doubles as its sequence field, nine characters
                        ' wide.
                        s &= modStandardUtils.DoubleFix(FVD(rdr, "listorder"), 9)

                        Dim CQTID As String = FVS(rdr, "CQTID")
                        Dim rateCode As String = FVS(rdr, "RATE_CODE")
                        Dim zone As String = FVS(rdr, "zone")
                        ' Unlike the package quantity builder, the full rate code goes to the
                        ' lookup and GetAnyNumber converts the result instead of CDbl.
                        Dim weightDimension As Double = GetAnyNumber(GetCQTID(CQTID, rateCode, zone))
                        s &= modStandardUtils.DoubleFix(weightDimension, 8)

                        '  Bag_Pallet_ID
                        Dim tmp As Integer = FVI(rdr, "id")
                        Dim tmp2 As String = GetPackageID(tmp)
                        If tmp2 = "" Then
                            ' Here a package ID that cannot be formatted aborts the whole file,
                            ' whereas the package quantity builder returns "F".
                            Throw New Exception(Lt("Package ID does not fit."))
                        Else
                            s &= modStandardUtils.SpaceFix(tmp2, 6)
                        End If


                        ' The barcode is written from the column that the query already requires
                        ' to be non-empty and non-null.
                        s &= modStandardUtils.SpaceFix(FVS(rdr, "Barcode"), 34)
                        s &= modStandardUtils.SpaceFix("", 1)
                        s &= modStandardUtils.SpaceFix("", 1)
                        s &= modStandardUtils.SpaceFix("", 1)
                        ' After three blank one-character fields come the "O" flag and the "#"
                        ' terminator, matching the closing fields of the package quantity record.
                        s &= modStandardUtils.SpaceFix("O", 1)
                        s &= modStandardUtils.SpaceFix("#", 1)

                        pbc.Data.Add(s)

                    End While
                End Using
            End Using

        Catch ex As Exception
            ' Every failure, including the package ID one, is rewrapped with the original
            ' exception kept as InnerException.
            Throw New Exception(Lt("Failed to generate PBC"), ex)
        End Try

    End Sub


End Module
