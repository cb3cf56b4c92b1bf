' Builds one fixed-layout text record each for a segment, a mail piece unit and, per existing CPT
' record, a relationship line, appending it to the passed MailDatFilePiece's Data and raising its
' RecordCount. Each method first sets the shared currentSection label, then concatenates fields
' from the sort options, the file options and the segment ID in a fixed order ending with "#", so
' adding or dropping any append shifts every later field. The segment and unit methods first query
' the open OleDb connection: one reads sortType values from subSortDetails, the other counts
' addlist rows that have a ListOrder. The segment method also reads the module-level
' presortedCount. The relationship method takes its record count from the CPT entry in
' mailDatCollection, so the CPT records must already be built when it runs.
Partial Module ussort_modMailDat24

    Private Sub GenerateSegmentFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef seg As MailDatFilePiece, ByRef sgmt As EFileOptions.Segment)
        currentSection = Lt("SEG File")
        Dim o As String = ""
        Dim containsFull As Boolean = False
        Dim containsMini As Boolean = False
        ' Threshold for deciding whether a correction date was entered: anything on or before 1
        ' Jan 2000, including an unset Date, counts as absent.
        Dim hasStartDate As Date = #1/1/2000#

        'Find the full/mini service line
        Using cmd As New OleDb.OleDbCommand("SELECT * FROM [subSortDetails]", db.connection)
            Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader
                While reader.Read
                    ' Flags accumulate over every row, so a single full-service row anywhere is
                    ' enough; other sortType values set neither flag, and an empty table leaves
                    ' both False.
                    Select Case FVI(reader, "sortType")
                        Case 1, 2
                            containsFull = True
                        Case 3, 4
                            containsMini = True
                        Case 5, 6
                            containsFull = True
                            containsMini = True
                    End Select
                End While
            End Using
        End Using

        'Increment our piece counter
        seg.RecordCount += 1

        'Begin to construct the line
        o &= SpaceFix(mdo.HDR_JobId, 8)
        o &= ZeroPad(sgmt.ID, 4)
        o &= SpaceFix(mdo.SEG_Description, 60)
        ' If MailClass is not 100 to 103, nothing is appended here, so the record is one character
        ' shorter from this point on.
        If soptions.MailClass = 100 Then
            o &= SpaceFix("1", 1)
        ElseIf soptions.MailClass = 101 Then
            o &= SpaceFix("3", 1)
        ElseIf soptions.MailClass = 102 Then
            o &= SpaceFix("2", 1)
        ElseIf soptions.MailClass = 103 Then
            o &= SpaceFix("4", 1)
        End If
        ' PARCEL writes PF only for MailClass 100 and MP for any other class; an unmatched
        ' PieceType appends nothing.
        If soptions.PieceType = "LETTER" Then o &= SpaceFix("LT", 2) Else If soptions.PieceType = "FLAT" Then o &= SpaceFix("FL", 2) Else If soptions.PieceType = "PARCEL" Then If soptions.MailClass = 100 Then o &= SpaceFix("PF", 2) Else o &= SpaceFix("MP", 2) Else If soptions.PieceType = "CARD" Then o &= SpaceFix("CD", 2) Else If soptions.PieceType = "IRREGULARPARCEL" Then o &= SpaceFix("IR", 2)

        o &= Space(1)
        ' The News flag is written only for MailClass 102; every other class gets a blank in this
        ' position.
        If soptions.MailClass = 102 Then o &= If(soptions.News = True, "Y", "N") Else o &= Space(1)
        o &= "P"
        o &= "P"
        o &= "00010101"
        o &= SpaceFix(soptions.OrigCity & " " & soptions.OrigState, 30)
        o &= SpaceFix(soptions.OrigZip & "0000", 9)
        o &= SpaceFix("F", 1)
        o &= SpaceFix("N", 1)
        If soptions.MailClass = 103 Then
            ' With fewer than 300 presorted pieces the code is PD, otherwise CB, e.g. 299 gives PD
            ' and 300 gives CB; classes other than 103 get two blanks.
            If presortedCount < 300 Then o &= SpaceFix("PD", 2) Else o &= SpaceFix("CB", 2)
        Else
            o &= SpaceFix("", 2)
        End If
        ' The comparison is strict, so a date of exactly 1 Jan 2000 also writes placeholders. The
        ' sortation date is written only when a correction date is present.
        If soptions.CorrectionDate > hasStartDate Then
            o &= SpaceFix(Replace(SetStandardDate(soptions.CorrectionDate), "-", ""), 8)
            o &= SpaceFix(Replace(SetStandardDate(soptions.CorrectionDate), "-", ""), 8)
            o &= SpaceFix(Replace(SetStandardDate(soptions.SortationDate), "-", ""), 8)
        Else
            o &= SpaceFix("00010101", 8)
            o &= SpaceFix("00010101", 8)
            o &= SpaceFix("00010101", 8)
        End If
        ' This field reuses CorrectionDate and does not check it against the threshold above, so
        ' it is formatted even when no correction date was entered.
        If soptions.MoveUpdateNCOA = True Then
            o &= SpaceFix(Replace(SetStandardDate(soptions.CorrectionDate), "-", ""), 8)
        Else
            o &= SpaceFix("00010101", 8)
        End If
        o &= SpaceFix("", 1)
        o &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12)
        If soptions.MailClass = 102 Then
            If soptions.MailingAgent.CustomerName <> soptions.PermitHolder.CustomerName And soptions.MailingAgent.CustomerName <> "" Then o &= SpaceFix("3", 1) Else o &= SpaceFix("3", 1)
            o &= SpaceFix("1", 10)
        Else
            o &= SpaceFix("0", 1)
            o &= SpaceFix("", 10)
        End If
        If soptions.MailClass = 102 Then o &= SpaceFix("Y", 1) Else o &= SpaceFix("N", 1)
        ' An empty SEG_FullService blanks the flag whatever the database held; otherwise both
        ' kinds give M, full only gives F, and mini only or neither gives a blank.
        If mdo.SEG_FullService = "" Then
            o &= SpaceFix("", 1)
        ElseIf containsFull = True And containsMini = True Then
            o &= SpaceFix("M", 1)
        ElseIf containsFull = True Then
            o &= SpaceFix("F", 1)
        ElseIf containsMini = True Then
            o &= SpaceFix("", 1)
        Else
            o &= SpaceFix("", 1)
        End If

        o &= SpaceFix(mdo.SEG_MoveUpdateMethod.ToString, 1)
        ' DelStatDate is emitted only when a full-service sortType row was found.
        If containsFull Then o &= SpaceFix(Replace(SetStandardDate(mdo.DelStatDate), "-", ""), 8) Else o &= SpaceFix("00010101", 8)
        o &= SpaceFix("N", 1)
        o &= SpaceFix("00010101", 8)
        o &= SpaceFix("", 20)
        o &= SpaceFix("", 20)
        o &= SpaceFix("", 1)
        o &= SpaceFix("", 1)
        o &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12)
        o &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12)
        o &= SpaceFix("O", 1)
        o &= SpaceFix("", 3)
        o &= SpaceFix("#", 1)

        ' Each call adds exactly one segment record.
        seg.Data.Add(o)
    End Sub

    Private Sub GenerateMailPieceUnitFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef mpu As MailDatFilePiece, ByRef sgmt As EFileOptions.Segment)
        currentSection = Lt("MPU File")
        Dim o As String = ""
        Dim MPU_Count As Integer = 0

        Dim usesSimpleIsApplicable As Boolean = False
        ' Only addlist rows with a non-null ListOrder are counted. With MailClass 103 and 250 such
        ' rows the flag becomes True, with 300 it stays False, and it also stays False if no row
        ' is read.
        Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cnt FROM [addlist] WHERE NOT [ListOrder] IS NULL", db.connection)
            Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader
                If reader.Read Then
                    usesSimpleIsApplicable = (soptions.MailClass = 103 AndAlso FVI(reader, "cnt") < 300)
                End If
            End Using
        End Using

        'Increment our piece counter
        mpu.RecordCount += 1
        MPU_Count += 1

        o &= SpaceFix(mdo.HDR_JobId, 8)
        o &= ZeroPad(sgmt.ID, 4)
        o &= ZeroPad(sgmt.ID, 5)
        ' Prefixing nine zeros and keeping the rightmost nine characters left-pads the edition
        ' code, e.g. "123" becomes "E000000123_O"; longer codes keep only their last nine
        ' characters.
        o &= SpaceFix("E" & Right("000000000" & soptions.PubEditionCode, 9) & "_O", 12)
        o &= SpaceFix(mdo.MPU_Descriptor, 30)
        ' PieceWeight is divided by 16 and rounded to four decimals before formatting, e.g. 3
        ' becomes 0.1875.
        o &= DoubleFix(Math.Round(soptions.PieceWeight / 16, 4), 2, 4, False)
        o &= SpaceFix("C", 1)
        o &= SpaceFix("F", 1)
        o &= DoubleFix(soptions.PieceLength, 3, 4, False)
        o &= DoubleFix(soptions.PieceHeight, 2, 4, False)
        o &= DoubleFix(soptions.PieceThickness, 2, 4, False)
        ' Unlike the segment record, an unmatched class writes "9" here, so the field width is
        ' kept.
        If soptions.MailClass = 100 Then o &= SpaceFix("1", 1) Else If soptions.MailClass = 101 Then o &= SpaceFix("3", 1) Else If soptions.MailClass = 102 Then o &= SpaceFix("2", 1) Else If soptions.MailClass = 103 Then o &= SpaceFix("4", 1) Else o &= SpaceFix("9", 1)
        ' The first matching test wins: class 103, then the agriculture flag, then PARCEL, then
        ' profit or class 100 gives R, and any other profit value gives N.
        If soptions.MailClass = 103 Then o &= SpaceFix("B", 2) Else If YesToBoolean(soptions.ScienceOfAgriculture) = True Then o &= SpaceFix("S", 2) Else If soptions.PieceType = "PARCEL" Then o &= SpaceFix("P", 2) Else If soptions.Profit_nonProfit = "PROFIT" Or soptions.Profit_nonProfit = "Y" Or soptions.MailClass = 100 Then o &= SpaceFix("R", 2) Else If soptions.Profit_nonProfit <> "PROFIT" And soptions.Profit_nonProfit <> "Y" Then o &= SpaceFix("N", 2) Else o &= SpaceFix("", 2)
        o &= SpaceFix("", 1)
        If soptions.PieceType = "LETTER" Then o &= SpaceFix("LT", 2) Else If soptions.PieceType = "CARD" Then o &= SpaceFix("CD", 2) Else If soptions.PieceType = "FLAT" Then o &= SpaceFix("FL", 2) Else If soptions.PieceType = "IRREGULARPARCEL" Then o &= SpaceFix("IR", 2) Else If soptions.PieceType = "PARCEL" Then If soptions.MailClass = 100 Then o &= SpaceFix("PF", 2) Else o &= SpaceFix("MP", 2)

        ' The first three branches each require a class from 100 to 103, so any other class falls
        ' into the Else branch and throws there.
        If soptions.MailClass = 100 And soptions.PieceType = "LETTER" And soptions.Machinable = False Then
            o &= SpaceFix("R", 1)
        ElseIf (soptions.MailClass = 102 Or soptions.MailClass = 101) And soptions.PieceType = "FLAT" And soptions.FlatDoesntQualifyMachinable = True Then
            o &= SpaceFix("R", 1)
        ElseIf soptions.MailClass = 103 And soptions.PieceType = "FLAT" And usesSimpleIsApplicable Then
            o &= SpaceFix("N", 1)
        Else
            If soptions.MailClass <> 100 And soptions.MailClass <> 102 And soptions.MailClass <> 101 And soptions.MailClass <> 103 Then Throw New Exception(Lt("Invalid mail class for MPU non-machinable surcharge"))
            o &= SpaceFix("N", 1)
        End If
        o &= SpaceFix("01", 2)
        If soptions.PieceType = "FLAT" Then
            ' A flat that does not qualify writes U for class 102 and N for other classes, and a
            ' qualifying flat writes Y; non-flat pieces get Y if any one of the four Simple
            ' options is set.
            If soptions.FlatDoesntQualifyMachinable = True Then If soptions.MailClass = 102 Then o &= SpaceFix("U", 1) Else o &= SpaceFix("N", 1) Else o &= SpaceFix("Y", 1)
        Else
            If soptions.SimpleMachinable = True Or soptions.SimpleAutomation = True Or soptions.SimpleCarrierRouteAutomation = True Or soptions.SimpleCarrierRouteMachinable = True Then o &= SpaceFix("Y", 1) Else o &= SpaceFix("N", 1)
        End If
        If soptions.PostageType = "PRECANCELED STAMPS" Or soptions.PostageType = "METERED" Then
            ' StampPrice is converted to cents before formatting, e.g. 0.25 becomes 25.
            Dim stampPriceCents As Double = soptions.StampPrice * 100
            o &= SpaceFix(DoubleFix(stampPriceCents, 4, 1, False), 5)
        Else
            o &= SpaceFix("00000", 5)
        End If
        ' Permit imprint and any unrecognised postage type both leave this position blank.
        If soptions.PostageType = "PERMIT IMPRINT" Then
            o &= SpaceFix("", 1)
        ElseIf soptions.PostageType = "PRECANCELED STAMPS" Then
            o &= SpaceFix("S", 1)
        ElseIf soptions.PostageType = "METERED" Then
            o &= SpaceFix("M", 1)
        Else
            o &= SpaceFix("", 1)
        End If
        If soptions.MailClass = 101 And soptions.PieceType = "PARCEL" Then o &= SpaceFix("F", 1) Else o &= SpaceFix("", 1)
        o &= SpaceFix("", 20)
        o &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12)
        o &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12)
        o &= SpaceFix("O", 1)
        o &= SpaceFix("B", 1)
        ' For parcels, UseWhichIMB picks whose mailer ID is checked: a nine-character ID writes C,
        ' any other length G, and a value matching none of the three choices appends nothing.
        If soptions.PieceType = "PARCEL" OrElse soptions.PieceType = "IRREGULARPARCEL" Then
            o &= SpaceFix("", 34)
            If soptions.UseWhichIMB = "PERMIT_HOLDER" Then
                If Len(soptions.PermitHolder.USMailerID.MailerID) = 9 Then o &= SpaceFix("C", 1) Else o &= SpaceFix("G", 1)
            ElseIf soptions.UseWhichIMB = "MAILING_AGENT" Then
                If Len(soptions.MailingAgent.USMailerID.MailerID) = 9 Then o &= SpaceFix("C", 1) Else o &= SpaceFix("G", 1)
            ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
                If Len(soptions.PreparedFor.USMailerID.MailerID) = 9 Then o &= SpaceFix("C", 1) Else o &= SpaceFix("G", 1)
            End If
        Else
            o &= SpaceFix("", 34)
            o &= SpaceFix("", 1)
        End If
        o &= SpaceFix("", 8)
        o &= SpaceFix("#", 1)

        mpu.Data.Add(o)
    End Sub

    Private Sub GenerateMPUCRelationshipFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef mcr As MailDatFilePiece, ByRef sgmt As EFileOptions.Segment)
        currentSection = Lt("MCR File")
        Dim o As String = ""
        ' When the CPT count is zero the loop does not run and no relationship records are
        ' produced.
        Dim CPT_Count As Integer = mailDatCollection("CPT").RecordCount

        For i = 1 To CPT_Count
            mcr.RecordCount += 1
            o = ""
            o &= SpaceFix(mdo.HDR_JobId, 8)
            o &= ZeroPad(sgmt.ID, 4)
            o &= ZeroPad(sgmt.ID, 5)
            ' i numbers the records 1 to CPT_Count, while the following numeric fields are always
            ' 1.
            o &= DoubleFix(i, 8, 0, False)
            o &= DoubleFix(1, 10, 0, False)
            o &= DoubleFix(1, 10, 0, False)
            o &= DoubleFix(1, 8, 0, False)
            o &= SpaceFix("", 1)
            o &= SpaceFix("0000000000", 10)
            o &= SpaceFix("O", 1)
            o &= SpaceFix("", 34)
            o &= "#"

            mcr.Data.Add(o)
        Next
    End Sub

End Module
