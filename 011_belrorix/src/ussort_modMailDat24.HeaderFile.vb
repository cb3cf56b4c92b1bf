' Builds the single fixed-width header record that opens a mail file set, returning it as a "HDR"
' MailDatFilePiece. GenerateHeaderFile concatenates fields in a fixed order: job and file
' identity, customer and contact details, mailing date and current time, then a zero-padded count
' and an N/O flag for each other piece type held in the module-level mailDatCollection. A software
' and vendor block, a date from GetZoneDate, the mailer CRID, blank filler and a closing "#"
' follow. The counts are read from mailDatCollection when the method is called, so every other
' piece should already be built before the header is generated. One extra count comes from a
' direct query on ADDLIST.
Imports belrorix.modUSUtility
Imports System.IO
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.ussort_modMailDat12
Imports System.Data.OleDb
Imports belrorix.modSTDFileUtils

Partial Module ussort_modMailDat24



    ''' <summary>
    ''' Returns a new piece holding exactly one record. The trailing comments give each field's
    ''' width and 1-based start column, running to column 2000. Those offsets hold only if each
    ''' SpaceFix and ZeroPad call yields exactly the width passed to it, so adding, removing or
    ''' resizing any field shifts every later field.
    ''' </summary>
    Private Function GenerateHeaderFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As MailDatFilePiece

        ' Sets the shared module-level currentSection to the label returned by Lt, so other code
        ' that reads currentSection sees the header stage.
        currentSection = Lt("HDR File")

        ' Holds the whole record, built by appending fields strictly left to right, so each
        ' field's position depends on the widths of all the fields before it.
        Dim filepieceData As String = ""
        ' Holds the number of ADDLIST rows with a null LISTORDER, which stays 0 if the query
        ' returns no row. It is written only for PARCEL jobs, further down.
        Dim chl As Integer = 0

        ' Creates the piece keyed by the job's unique code with the type tag "HDR". The record is
        ' added to it only after the full string has been built.
        Dim mfp As New MailDatFilePiece(mdo.UniqueCode, "HDR")

        ' Counts address rows that have no LISTORDER value. The count is needed only for the
        ' parcel field at column 374, but the query runs for every piece type.
        Using cmd As New OleDbCommand("SELECT count(*) as uncoded FROM [ADDLIST] WHERE [LISTORDER] IS NULL", db.connection)
            Using rs = cmd.ExecuteReader
                If rs.Read Then
                    ' Copies the "uncoded" column from the single aggregate row into chl.
                    chl = FVI(rs, "uncoded")
                End If
            End Using
        End Using

        ' Writes the job id at column 1, and writes it again in the 8-character field at column
        ' 18.
        filepieceData &= SpaceFix(mdo.HDR_JobId, 8)                                                     ' (008bytes at 0001 ) 8
        ' The next three fields are fixed literals, with no input from the options: "24-1", "9999"
        ' and "C".
        filepieceData &= SpaceFix("24-1", 4)                                                            ' (004bytes at 0009 ) 4
        filepieceData &= SpaceFix("9999", 4)                                                            ' (004bytes at 0013 ) 4
        filepieceData &= SpaceFix("C", 1)                                                               ' (001bytes at 0017 ) 1
        filepieceData &= SpaceFix(mdo.HDR_JobId, 8)                                                     ' (008bytes at 0018 ) 8
        ' Puts the licensed user's job number in a 25-character field at column 26.
        filepieceData &= SpaceFix(mdo.HDR_LicensedUsersJobNumber, 25)                                   ' (025bytes at 0026 ) 25
        ' Writes the option's Tablename into the 30-character field at column 51.
        filepieceData &= SpaceFix(soptions.Tablename, 30)                                               ' (030bytes at 0051 ) 30
        ' When no customer name is set, the company field at column 81 gets fixed fallback text,
        ' so the field always carries text rather than only padding.
        If soptions.PreparedFor.CustomerName = "" Then
            filepieceData &= SpaceFix("No Company Listed", 30)                                         ' (030bytes at 0081 ) 30
        Else
            filepieceData &= SpaceFix(soptions.PreparedFor.CustomerName, 30)                            ' (030bytes at 0081 ) 30
        End If
        ' Writes the module-level USER_LICENSE_CODE into a 4-character field at column 111.
        filepieceData &= SpaceFix(USER_LICENSE_CODE, 4)                                                 ' (004bytes at 0111 ) 4
        ' The contact field at column 115 also takes CustomerName, but uses a different fallback
        ' text when it is empty.
        If soptions.PreparedFor.CustomerName = "" Then
            filepieceData &= SpaceFix("No contact name listed", 30)                                    ' (030bytes at 0115 ) 30
        Else
            filepieceData &= SpaceFix(soptions.PreparedFor.CustomerName, 30)                            ' (030bytes at 0115 ) 30
        End If
        ' An empty telephone becomes ten 9s, which fills the 10-character field.
        If soptions.PreparedFor.Telephone = "" Then
            filepieceData &= SpaceFix("9999999999", 10)                                                 ' (010bytes at 0145 ) 10
        Else
            ' Strips dashes, parentheses and spaces before fitting the number into 10 characters,
            ' so "(212) 555-0100" becomes "2125550100". Other separators, such as dots or a
            ' leading "+1", are kept and count toward the 10 characters.
            filepieceData &= SpaceFix(Replace(Replace(Replace(Replace(soptions.PreparedFor.Telephone, "-", ""), ")", ""), "(", ""), " ", ""), 10)     ' (010bytes at 0145 ) 10
        End If
        ' Takes the mailing agent's e-mail address, in a 60-character field at column 155.
        filepieceData &= SpaceFix(soptions.MailingAgent.Email, 60)                                      ' (060bytes at 0155 ) 60
        ' Formats the mailing date with SetStandardDate, then removes its dashes so the result
        ' fits the 8-character field at column 215.
        filepieceData &= SpaceFix(Replace(SetStandardDate(soptions.MailingDate), "-", ""), 8)           ' (008bytes at 0215 ) 8
        ' Writes the current time in 24-hour HH:MM form. Right("0" & n, 2) pads single digits, so
        ' 9 becomes "09" and 14 stays "14". Hour and minute come from one Now() snapshot.
        Dim headerTime As Date = Now()
        filepieceData &= SpaceFix(Right("0" & Hour(headerTime), 2) & ":" & Right("0" & Minute(headerTime), 2), 5) ' (005bytes at 0223 ) 5
        ' Writes a fixed 5-character literal, including its two trailing spaces, at column 228.
        filepieceData &= SpaceFix("0.0  ", 5)                                                           ' (005bytes at 0228 ) 5

        ' From here, each piece type in mailDatCollection gets a ZeroPad count followed by a
        ' one-character flag: "N" when its RecordCount is 0 and "O" otherwise. For example, a
        ' count of 3 is written through ZeroPad into 6 characters and followed by "O". Count
        ' widths differ by type (6, 8 or 10 characters), so each ZeroPad width must match the
        ' column layout in the trailing comments.
        filepieceData &= ZeroPad(mailDatCollection("SEG").RecordCount, 6)                               ' (06bytes at 0233 ) 6
        If mailDatCollection("SEG").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0239 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0239 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("MPU").RecordCount, 6)                               ' (06bytes at 0240 ) 6
        If mailDatCollection("MPU").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0246 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0246 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("MCR").RecordCount, 6)                               ' (06bytes at 0247 ) 6
        If mailDatCollection("MCR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0253 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0253 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("MPA").RecordCount, 6)                               ' (06bytes at 0254 ) 6
        If mailDatCollection("MPA").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0260 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0260 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("CPT").RecordCount, 6)                               ' (06bytes at 0261 ) 6
        If mailDatCollection("CPT").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0267 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0267 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("CCR").RecordCount, 6)                               ' (06bytes at 0268 ) 6
        If mailDatCollection("CCR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0274 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0274 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("CSM").RecordCount, 6)                               ' (06bytes at 0275 ) 6
        If mailDatCollection("CSM").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0281 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0281 ) 1
        End If
        ' The CQT, PQT, WSR, SNR and ICR counts use 8-character fields, so larger counts fit here
        ' than in the 6-character fields above.
        filepieceData &= ZeroPad(mailDatCollection("CQT").RecordCount, 8)                               ' (08bytes at 0282 ) 8
        If mailDatCollection("CQT").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0290 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0290 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("PQT").RecordCount, 8)                               ' (08bytes at 0291 ) 8
        If mailDatCollection("PQT").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0299 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0299 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("WSR").RecordCount, 8)                               ' (08bytes at 0300 ) 8
        If mailDatCollection("WSR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0308 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0308 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("SNR").RecordCount, 8)                               ' (08bytes at 0309 ) 8
        If mailDatCollection("SNR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0317 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0317 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("ICR").RecordCount, 8)                               ' (08bytes at 0318 ) 8
        If mailDatCollection("ICR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0326 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0326 ) 1
        End If
        ' The PDR, PBC and SFR counts use 10-character fields.
        filepieceData &= ZeroPad(mailDatCollection("PDR").RecordCount, 10)                              ' (10bytes at 0327 ) 10
        If mailDatCollection("PDR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0337 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0337 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("PBC").RecordCount, 10)                              ' (10bytes at 0338 ) 10
        If mailDatCollection("PBC").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0348 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0348 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("SFR").RecordCount, 10)                              ' (10bytes at 0349 ) 10
        If mailDatCollection("SFR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0359 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0359 ) 1
        End If
        ' PAR and OCI go back to 6-character fields.
        filepieceData &= ZeroPad(mailDatCollection("PAR").RecordCount, 6)                               ' (06bytes at 0360 ) 6
        If mailDatCollection("PAR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0366 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0366 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("OCI").RecordCount, 6)                               ' (06bytes at 0367 ) 6
        If mailDatCollection("OCI").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0373 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0373 ) 1
        End If
        ' Only PARCEL jobs write the ADDLIST null-LISTORDER count from chl. Every other piece type
        ' writes zeros here, whatever chl holds.
        If soptions.PieceType = "PARCEL" Then
            filepieceData &= ZeroPad(chl, 6)                                                               ' (06bytes at 0374 ) 6
        Else
            filepieceData &= ZeroPad(0, 6)                                                               ' (06bytes at 0374 ) 6
        End If
        ' This flag is "N" whenever the count written above is zero.
        If chl = 0 OrElse soptions.PieceType <> "PARCEL" Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0380 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0380 ) 1
        End If
        ' After the parcel field, the count-and-flag pattern continues for SFB, EPD, RMR, RMS and
        ' RMB, with 10-character counts.
        filepieceData &= ZeroPad(mailDatCollection("SFB").RecordCount, 10)                              ' (10bytes at 0381 ) 10
        If mailDatCollection("SFB").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0391 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0391 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("EPD").RecordCount, 10)                              ' (10bytes at 0392 ) 10
        If mailDatCollection("EPD").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0402 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0402 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("RMR").RecordCount, 10)                              ' (10bytes at 0403 ) 10
        If mailDatCollection("RMR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0413 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0413 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("RMS").RecordCount, 10)                              ' (10bytes at 0414 ) 10
        If mailDatCollection("RMS").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0424 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0424 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("RMB").RecordCount, 10)                              ' (10bytes at 0425 ) 10
        If mailDatCollection("RMB").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0435 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0435 ) 1
        End If
        ' CHR takes a 6-character count, while CDR, CBR and CFR that follow take 10 characters.
        filepieceData &= ZeroPad(mailDatCollection("CHR").RecordCount, 6)                               ' (06bytes at 0436 ) 6
        If mailDatCollection("CHR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0442 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0442 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("CDR").RecordCount, 10)                              ' (10bytes at 0443 ) 10
        If mailDatCollection("CDR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0453 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0453 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("CBR").RecordCount, 10)                              ' (10bytes at 0454 ) 10
        If mailDatCollection("CBR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0464 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0464 ) 1
        End If
        filepieceData &= ZeroPad(mailDatCollection("CFR").RecordCount, 10)                              ' (10bytes at 0465 ) 10
        If mailDatCollection("CFR").RecordCount = 0 Then
            filepieceData &= SpaceFix("N", 1)                                                           ' (01bytes at 0475 ) 1
        Else
            filepieceData &= SpaceFix("O", 1)                                                           ' (01bytes at 0475 ) 1
        End If
        ' Writes a fixed "P" at column 476, just after the last count-and-flag pair.
        filepieceData &= SpaceFix("P", 1)                                                               ' (01bytes at 0476 ) 1
        ' Writes the company, software name, version and a fixed vendor e-mail as one block. The
        ' same four values are written a second time at column 607, so both groups carry identical
        ' text.
        filepieceData &= SpaceFix(soptions.SoftwareCompany, 30)                                         ' (030bytes at 0477 ) 30
        filepieceData &= SpaceFix(soptions.SoftwareName, 30)                                            ' (030bytes at 0507 ) 30
        filepieceData &= SpaceFix(soptions.SoftwareVersion, 10)                                         ' (010bytes at 0537 ) 10
        filepieceData &= SpaceFix("sales@vendor.example", 60)                                           ' (060bytes at 0547 ) 60
        filepieceData &= SpaceFix(soptions.SoftwareCompany, 30)                                         ' (030bytes at 0607 ) 30
        filepieceData &= SpaceFix(soptions.SoftwareName, 30)                                            ' (030bytes at 0637 ) 30
        filepieceData &= SpaceFix(soptions.SoftwareVersion, 10)                                         ' (010bytes at 0667 ) 10
        filepieceData &= SpaceFix("sales@vendor.example", 60)                                           ' (060bytes at 0677 ) 60

        ' Gets the date written at column 737.
        Dim dl As Date = GetZoneDate()

        ' When GetZoneDate returns the particular date compared here, a fixed placeholder string
        ' is written instead of that date, so this one value never reaches the field.
        If dl = #10/25/1985# Then
            filepieceData &= SpaceFix("00010101", 8)
        Else
            ' The "yyyyMMdd" format always produces 8 digits, so this field stays 8 wide without
            ' passing through SpaceFix.
            filepieceData &= dl.ToString("yyyyMMdd")                                       ' (008bytes at 0737 ) 8
        End If

        ' Writes the mailing agent's CRID into a 12-character field at column 745.
        filepieceData &= SpaceFix(soptions.MailingAgent.USMailerID.CRID, 12)                          ' (012bytes at 0745 ) 12
        ' A blank 20-character field follows, then 1223 characters of blank filler. Together they
        ' carry the record from column 757 through column 1999.
        filepieceData &= SpaceFix("", 20)                                                           ' (020bytes at 0757 ) 20
        filepieceData &= SpaceFix("", 1223)                                                             ' (1223bytes at 0777 ) 1223

        ' Ends the record with "#" at column 2000, which is its last character when every earlier
        ' field has its exact width.
        filepieceData &= SpaceFix("#", 1)                                                               ' (1bytes at 2000 ) 1

        ' Adds the finished string as the only entry in the piece's Data.
        mfp.Data.Add(filepieceData)
        ' Raises the piece's record count by one for the single header record just added.
        mfp.RecordCount += 1

        ' Returns the piece to the caller.
        Return mfp

    End Function


End Module
