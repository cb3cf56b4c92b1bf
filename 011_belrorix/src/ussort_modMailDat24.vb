Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Compression
Imports System.Data.OleDb

Partial Module ussort_modMailDat24

#Region "Dimensions"
    Private Const USER_LICENSE_CODE As String = "I216"
    Private originList As List(Of String)

    Private mailDatCollection As Dictionary(Of String, MailDatFilePiece)
    Private atLeastOneFullServiceTray As Boolean
    Private presortedCount As Integer

    Private currentSection As String 'stores which section of code is running for better error serialization

#End Region

    '''' <summary>
    '''' New process for after counting has been done and display of estimated mail.dat file size
    '''' </summary>
    '''' <param name="db">Connection to the database</param>
    '''' <param name="soptions">US Sort options selected by user</param>
    '''' <param name="MDops">MailDat options selected by user</param>
    '''' <remarks>Decomposed to individual modules based on file type.</remarks>
    Public Function CreateMailDatFiles24100(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef MDops As EFileOptions) As String
        'Local variable to store information from the process to end
        Dim results As String = String.Empty

        Dim workingThrough As String = "First Entry"
        currentSection = Lt(workingThrough)
        'creates the origin list
        If Not GenerateOriginList(soptions) Then
            ' This check runs outside the Try. A failure shows a fatal message and returns a
            ' non-empty message, so the caller can tell the run failed.
            IAddressMessage(Nothing, MessageType.FatalError, Lt("Failed to create Mail.Dat"), Le("Mail.dat"), False)
            Return Lt("Failed to create Mail.Dat")
        End If
        Try
            'Map out list of reports and dimension Hashtable for each report
            SetupMailDatFileCollection(MDops)

            'Delete any mail.dat.zip if it exists
            If System.IO.File.Exists(MDops.Path) Then
                Kill(MDops.Path)
            End If
            'set required counts to populate future segments properly
            If Not SetRequiredCounts(db, soptions) Then
                ' SetRequiredCounts has no Catch of its own, so a query error lands in the outer
                ' Catch here instead.
                IAddressMessage(Nothing, MessageType.FatalError, Lt("Failed to count mailing for Mail.Dat"), Le("Mail.dat"), False)
                Return String.Empty
            End If
            'generate the mailerPostageAccount.dat
            GenerateMailerPostageAccountFile(db, soptions, MDops, mailDatCollection("MPA"))
            'Generate the component pricing dat
            GenerateComponentFile(db, soptions, MDops, mailDatCollection("CPT"))

            'Iterate segments here in MDops.segmentlist 
            For Each seg As EFileOptions.Segment In MDops.SegmentList

                'GenerateContainerQuantityFile here Dictionary
                GenerateContainerQuantityFile(db, soptions, MDops, mailDatCollection("CQT"), seg)
                'GenerateSegmentFile here Dictionary
                GenerateSegmentFile(db, soptions, MDops, mailDatCollection("SEG"), seg)
                'GenerateMailPieceUnitFile here Dictionary
                GenerateMailPieceUnitFile(db, soptions, MDops, mailDatCollection("MPU"), seg)
                'GenerateContainerSummaryFile here Dictionary
                GenerateContainerSummaryFile(db, soptions, MDops, mailDatCollection("CSM"), seg)
                'GenerateMPUCRelationshipFile here Dictionary
                GenerateMPUCRelationshipFile(db, soptions, MDops, mailDatCollection("MCR"), seg)
                'GenerateComponentCharacteristicsFile here Dictionary
                GenerateComponentCharacteristicsFile(db, soptions, MDops, mailDatCollection("CCR"))
                'GenerateOriginalContainerFile here Dictionary
                GenerateOriginalContainerFile(db, soptions, MDops, mailDatCollection("OCI"))
                'GenerateWalkSequenceRecordFile here Dictionary
                GenerateWalkSequenceRecordFile(db, soptions, MDops, mailDatCollection("WSR"))
                'GenerateSeedNameRecordFile here Dictionary
                GenerateSeedNameRecordFile(db, soptions, MDops, mailDatCollection("SNR"))
                'GenerateIJCRelationRecordFile here Dictionary
                GenerateIJCRelationRecordFile(db, soptions, MDops, mailDatCollection("ICR"))
                'GenerateSpclFeesChrgsRecordFile here Dictionary
                GenerateSpclFeesChrgsRecordFile(db, soptions, MDops, mailDatCollection("SFR"))
                'GeneratePostageAdjustmentRecordFile here Dictionary
                GeneratePostageAdjustmentRecordFile(db, soptions, MDops, mailDatCollection("PAR"))
                'GenerateUncodedParcelAddress here Dictionary
                GenerateUncodedParcelAddress(db, soptions, MDops, mailDatCollection("UPA"))
                'GenerateSpecialFeeBarcodeFile here Dictionary
                GenerateSpecialFeeBarcodeFile(db, soptions, MDops, mailDatCollection("SFB"))
                'GenerateExtraPieceDetail here Dictionary
                GenerateExtraPieceDetail(db, soptions, MDops, mailDatCollection("EPD"))
                'GenerateReferenceableMailFile here Dictionary
                GenerateReferenceableMailFile(db, soptions, MDops, mailDatCollection("RMR"))
                'GenerateReferenceableMailSummaryRecord here Dictionary
                GenerateReferenceableMailSummaryRecord(db, soptions, MDops, mailDatCollection("RMS"))
                'GenerateReferenceableMailBarcodeRecord here Dictionary
                GenerateReferenceableMailBarcodeRecord(db, soptions, MDops, mailDatCollection("RMB"))
                'GenerateCertificateMailingHeaderRecord here Dictionary
                GenerateCertificateMailingHeaderRecord(db, soptions, MDops, mailDatCollection("CHR"))
                'GenerateCertificateMailingBulkRecord here Dictionary
                GenerateCertificateMailingBulkRecord(db, soptions, MDops, mailDatCollection("CBR"))
                'GenerateCertificateMailingDetailRecord here Dictionary
                GenerateCertificateMailingDetailRecord(db, soptions, MDops, mailDatCollection("CDR"))
                'GenerateCertificateMailingSpecialFeeRecord here Dictionary
                GenerateCertificateMailingSpecialFeeRecord(db, soptions, MDops, mailDatCollection("CFR"))
                'GeneratePackageQuantityFile here Dictionary
                GeneratePackageQuantityFile(db, soptions, MDops, mailDatCollection("PQT"), seg)
                'GeneratePieceDetailRecordFile here Dictionary
                GeneratePieceDetailRecordFile(db, soptions, MDops, mailDatCollection("PDR"), seg)
            Next

            'Header is last piece due to the dimension of it.
            mailDatCollection.Add("HDR", GenerateHeaderFile(db, soptions, MDops))

            'Clipboard
            mailDatCollection.Add("TXT", GenerateClipboardFile(db, soptions, MDops))


            ' A non-empty result from the build step means it failed, and it is returned before
            ' any zipping.
            results &= BuildAllMailDatFilesFromPieces()
            If Not String.IsNullOrWhiteSpace(results) Then
                Return results
            End If

#Region "Verify each file was built, Zip up the files, and delete them"
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Verify each file was built, Zip up the files, and delete them                        '
            '                                                                                     '
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'make sure there are no invalid files
            For Each item As KeyValuePair(Of String, MailDatFilePiece) In mailDatCollection
                ' Every piece is checked before the zip is created, so an invalid piece stops the
                ' run before any archive is written.
                If Not item.Value.IsValid Then
                    Return Lt("Invalid mail.dat file:") & Space(1) & item.Value.FileType
                End If
            Next

            ' Create mode fails if the zip already exists, which is why any old zip at MDops.Path
            ' is deleted before generation starts.
            Using archive As ZipArchive = ZipFile.Open(MDops.Path, ZipArchiveMode.Create)
                For Each item As KeyValuePair(Of String, MailDatFilePiece) In mailDatCollection
                    ' currentSection names the file type being zipped so the outer Catch can
                    ' report which file failed.
                    currentSection = Lt("Zipping:") & Space(1) & item.Value.FileType
                    results &= CatchError(AddToZip(archive, item.Value), item.Value.FileType)
                Next
            End Using
            'Cleanup time, delete mail.dat files once they are in the zip file above
            Using archive As ZipArchive = ZipFile.Open(MDops.Path, ZipArchiveMode.Update)
                For Each item As KeyValuePair(Of String, MailDatFilePiece) In mailDatCollection
                    'Skip if not generated
                    If Not item.Value.Generated Then Continue For
                    'Add as entry to the zip file until it is found there
                    Do While Not FileExistsInZip(archive, System.IO.Path.GetFileName(item.Value.Filename))
                        ' Each pass either adds the entry or gets an "F - " result, which
                        ' CatchError raises, so the loop ends by exception rather than spinning
                        ' when a file cannot be added.
                        results &= CatchError(AddToZip(archive, item.Value), item.Value.FileType)
                    Loop
                    'Delete the file here
                    Try
                        ' A loose file is deleted only after its entry is confirmed in the zip. An
                        ' IOException just leaves the file in place; any other exception goes to
                        ' the outer Catch.
                        If System.IO.File.Exists(item.Value.Filename) Then
                            System.IO.File.Delete(item.Value.Filename)
                        End If
                    Catch ex As IOException
                        'Could not delete the file, so skip.
                    End Try
                Next
            End Using
#End Region

            'Everything completed so finish 
            Return results
        Catch ex As Exception
            ' currentSection holds the last step that set it, so the message names the section
            ' where the failure happened.
            GenericException(ex, Le("IADDMD:0001"), Lt("Failed to generate mail.dat") & ControlChars.CrLf & Lt("Section:") & Space(1) & currentSection)
            Return Lt("Failed to generate mail.dat") & ControlChars.CrLf & Lt("Section:") & Space(1) & currentSection
        End Try
    End Function
    Private Function CatchError(ByRef checkString As String, ByRef Source As String) As String
        ' Any result starting with "F - " is raised as error 1001, which jumps to the outer Catch;
        ' only non-error text is passed back to build up results.
        If InStr(checkString, "F - ") = 1 Then 'in error
            Err.Raise(1001, Le("Mail.dat - ") & Source, Lt("An error occurred in the generation of the Mail.dat") & Space(1) &
                      Source & Space(1) & Lt("file; generation has terminated.") & ControlChars.CrLf & checkString)
        End If
        Return checkString
    End Function

    Private Sub SetupMailDatFileCollection(ByRef mdo As EFileOptions)
        currentSection = Lt("Clearing counts - setting up file pieces")
        ' A new dictionary is made on each run because HDR and TXT are added later with Add, which
        ' would throw on a duplicate key from an earlier run.
        mailDatCollection = New Dictionary(Of String, MailDatFilePiece)

        With mailDatCollection
            .Add("CQT", New MailDatFilePiece(mdo.UniqueCode, "CQT"))
            .Add("SEG", New MailDatFilePiece(mdo.UniqueCode, "SEG"))
            .Add("MPU", New MailDatFilePiece(mdo.UniqueCode, "MPU"))
            .Add("MPA", New MailDatFilePiece(mdo.UniqueCode, "MPA"))
            .Add("CPT", New MailDatFilePiece(mdo.UniqueCode, "CPT"))
            .Add("CSM", New MailDatFilePiece(mdo.UniqueCode, "CSM"))
            .Add("MCR", New MailDatFilePiece(mdo.UniqueCode, "MCR"))
            .Add("CCR", New MailDatFilePiece(mdo.UniqueCode, "CCR"))
            .Add("OCI", New MailDatFilePiece(mdo.UniqueCode, "OCI"))
            .Add("WSR", New MailDatFilePiece(mdo.UniqueCode, "WSR"))
            .Add("SNR", New MailDatFilePiece(mdo.UniqueCode, "SNR"))
            .Add("ICR", New MailDatFilePiece(mdo.UniqueCode, "ICR"))
            .Add("SFR", New MailDatFilePiece(mdo.UniqueCode, "SFR"))
            .Add("PAR", New MailDatFilePiece(mdo.UniqueCode, "PAR"))
            .Add("UPA", New MailDatFilePiece(mdo.UniqueCode, "UPA"))
            .Add("SFB", New MailDatFilePiece(mdo.UniqueCode, "SFB"))
            .Add("EPD", New MailDatFilePiece(mdo.UniqueCode, "EPD"))
            .Add("RMR", New MailDatFilePiece(mdo.UniqueCode, "RMR"))
            .Add("RMS", New MailDatFilePiece(mdo.UniqueCode, "RMS"))
            .Add("RMB", New MailDatFilePiece(mdo.UniqueCode, "RMB"))
            .Add("CHR", New MailDatFilePiece(mdo.UniqueCode, "CHR"))
            .Add("CBR", New MailDatFilePiece(mdo.UniqueCode, "CBR"))
            .Add("CDR", New MailDatFilePiece(mdo.UniqueCode, "CDR"))
            .Add("CFR", New MailDatFilePiece(mdo.UniqueCode, "CFR"))
            .Add("PQT", New MailDatFilePiece(mdo.UniqueCode, "PQT"))
            .Add("PDR", New MailDatFilePiece(mdo.UniqueCode, "PDR"))
            .Add("PBC", New MailDatFilePiece(mdo.UniqueCode, "PBC"))
        End With

    End Sub
    Private Function SetRequiredCounts(ByRef db As DBOLE, ByRef soptions As USSortOptions) As Boolean

        Dim sqlString As String

        currentSection = Lt("Setting Required Counts")

        If soptions.SimpleAutomation Then
            ' In SimpleAutomation only listed records missing a ZIP_4 or a delivery point are
            ' counted; otherwise every record with a listOrder is counted.
            sqlString = "SELECT count(*) AS totalSum FROM [addlist] WHERE not [listOrder] is null and ([ZIP_4] is null or [ZIP_4]='' or [DELIVERY_POINT] is null or [DELIVERY_POINT]='')"
        Else
            sqlString = "SELECT count(*) AS totalSum FROM [addlist] WHERE not [listOrder] is null"
        End If
        Using cmd As New OleDbCommand(sqlString, db.connection)
            Using rs As OleDbDataReader = cmd.ExecuteReader
                ' count(*) returns exactly one row, so presortedCount is always set when the query
                ' succeeds.
                If rs.Read Then
                    presortedCount = FVI(rs, "totalSum")

                End If
            End Using
        End Using

        ' This is always True; failures surface as exceptions, not as False.
        Return True
    End Function 'Counts the total number of records that are going to run for counting 
    Private Function GenerateOriginList(ByRef soptions As USSortOptions) As Boolean
        'creates the origin list
        Try
            Dim workingThrough As String = "Generating origin list"
            currentSection = Lt(workingThrough)
            Using db As New DBOLE(GetUSDataCurrentPath() & "\Pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim cmd As New OleDbCommand
                cmd.Connection = db.connection
                cmd.CommandText = "SELECT * FROM L005 where [zip] = ?"
                ' Only the first three characters of the origin ZIP are matched, so OrigZip
                ' "12345" looks up "123".
                cmd.Parameters.AddWithValue("@zip", Left$(soptions.OrigZip, 3))

                'http://www.vbforums.com/showthread.php?t=408865
                Using cmd
                    ' The list is replaced on each run, so codes from an earlier mailing are not
                    ' carried over.
                    originList = New List(Of String)
                    Using rs As OleDbDataReader = cmd.ExecuteReader
                        Do While rs.Read
                            originList.Add(FVS(rs, "label_zip"))
                        Loop
                    End Using
                End Using
            End Using

            Return True
        Catch ex As Exception
            ' Any failure, including a missing Pave.mdb, returns False, and the caller then stops
            ' generation.
            Return False
        End Try
    End Function 'puts startup (L005) codes into memory
    Private Function AddToZip(ByRef zipFile As ZipArchive, ByRef FilePiece As MailDatFilePiece) As String
        ' An empty string means the file was added, or was skipped because it was never generated.
        ' Any other result starts with "F - ".
        If String.IsNullOrWhiteSpace(FilePiece.Filename) Then
            Return Le("F - ") & Lt("No Filename") & Space(1)
        ElseIf FilePiece.Filename.StartsWith(Le("F - ")) Then
            Return FilePiece.Filename
        ElseIf Not File.Exists(FilePiece.Filename) Then
            If FilePiece.Generated Then
                Return Le("F - ") & Lt("Expected file does not exist:") & Space(1) & FilePiece.FileType
            End If
            Return String.Empty
        End If

        Try
            ' The entry is named by file name only, with no folders, so FileExistsInZip can find
            ' it by that name.
            zipFile.CreateEntryFromFile(FilePiece.Filename, Path.GetFileName(FilePiece.Filename), CompressionLevel.Fastest)
            Return String.Empty
        Catch ex As Exception
            Return "F - " & FilePiece.Filename & " failed to zip. "
        End Try
    End Function
    Private Function FileExistsInZip(ByRef zipFile As ZipArchive, ByRef FileEntry As String) As Boolean
        For Each entry As ZipArchiveEntry In zipFile.Entries
            ' The match ignores case and only checks the end of the name, so an entry inside a
            ' folder also counts.
            If entry.FullName.EndsWith(FileEntry, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        'No match found
        Return False
    End Function
    Private Function IsOrigin(ByRef zip As String) As Boolean
        'checks inbound zip code to the origin code list
        For Each it As String In originList
            ' Five-character codes must match the whole ZIP, and three-character codes match its
            ' first three digits, so "123" matches "12345". Codes of any other length never match.
            ' originList must be filled by GenerateOriginList before this is called.
            If it.Length = 5 And it = zip Then Return True
            If it.Length = 3 And it = Left$(zip, 3) Then Return True
        Next
        Return False
    End Function 'checks inbound zip code to the origin code list
End Module
