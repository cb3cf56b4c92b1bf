Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Threading

Module modStandardFileUtils

    Public Function ReadBytesFromTextFile(ByVal filename As String, ByVal bytesToLoad As Integer, ByVal CharacterSet As String) As String
        Dim byData(bytesToLoad - 1) As Byte
        Dim textEncoding As Encoding
        Dim outString As String = ""

        Select Case CharacterSet
            Case "65001"
                textEncoding = System.Text.Encoding.UTF8
            Case "1252"
                textEncoding = System.Text.Encoding.GetEncoding(1252)
            Case "437"
                textEncoding = System.Text.Encoding.GetEncoding(437)
            Case Else
                ' An unrecognised character set returns "" without opening the file.
                Return ""
        End Select

        ' FileShare.None makes this fail while any other handle has the file open.
        Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.None)
            Dim bytesRead As Integer = fs.Read(byData, 0, byData.Length)
            ReDim Preserve byData(bytesRead - 1)
            byData = RemoveByteOrderMark(byData, textEncoding)
            outString = textEncoding.GetString(byData)
        End Using

        ' This turns CR CR LF into a single newline.
        Return Replace(outString, vbCr + Environment.NewLine, Environment.NewLine)
    End Function

    Public Sub CopyTextFileNoBOM(ByVal originalFilename As String, ByVal newFilename As String, ByVal overwrite As Boolean)
        Dim bytes As Byte() = New Byte(999) {}
        If File.Exists(newFilename) AndAlso overwrite Then
            File.Delete(newFilename)
        End If
        Using fs As New FileStream(originalFilename, FileMode.Open, FileAccess.Read, FileShare.None)
            Using fsDest As New FileStream(newFilename, If(overwrite, FileMode.Create, FileMode.CreateNew), FileAccess.ReadWrite, FileShare.None)

                ' Reads go in 1000-byte chunks. For example, a 2500-byte file takes
                ' ceiling(2.5) = 3 reads, and an empty file takes none.
                Dim itterations As Integer = CInt(Math.Ceiling(fs.Length / 1000))

                For i As Integer = 0 To itterations - 1
                    Dim bytesRead As Integer = fs.Read(bytes, 0, bytes.Length)
                    ' A byte-order mark can only sit at the very start, so only the first
                    ' chunk is checked. With no encoding given, any of the four known marks is
                    ' removed.
                    If i = 0 Then
                        Dim firstChunk(bytesRead - 1) As Byte
                        Array.Copy(bytes, firstChunk, bytesRead)
                        Dim bytesToWrite As Byte() = RemoveByteOrderMark(firstChunk)
                        fsDest.Write(bytesToWrite, 0, bytesToWrite.Length)
                    Else
                        fsDest.Write(bytes, 0, bytesRead)
                    End If

                Next

            End Using
        End Using

    End Sub

    Public Sub MakeDirectory(ByRef strPathName As String)

        If String.IsNullOrWhiteSpace(strPathName) Then
            Exit Sub
        End If

        If Not System.IO.Directory.Exists(strPathName) Then
            ' Creation errors are swallowed, so callers must check for the folder afterwards.
            Try
                System.IO.Directory.CreateDirectory(strPathName)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Function DirectoryExists(sDirName As String) As Boolean
        Return Directory.Exists(sDirName.Trim())
    End Function

    Public Sub DeleteDirectory(ByRef sDirName As String)
        ' Because the parameter is ByRef, the caller's variable keeps the value returned by
        ' AddDirSep.
        sDirName = modStandardUtils.AddDirSep(sDirName)

        If Directory.Exists(sDirName) Then
            ' The delete is recursive and removes all contents.
            Directory.Delete(sDirName, True)
        End If

    End Sub
    Public Function IsPathWritable(ByVal FolderPath As String) As Boolean
        Dim FilePath As String
        Try
            If Directory.Exists(FolderPath) = False Then Return False
            ' A fresh random name is drawn until it matches no existing file, so the probe
            ' never overwrites or deletes a real file.
            Do
                FilePath = modStandardUtils.AddDirSep(FolderPath) + modStandardUtils.RandomAlphaNumString(12) + ".txt"
            Loop While File.Exists(FilePath)

            My.Computer.FileSystem.WriteAllText(FilePath, "Test String", False)
            File.Delete(FilePath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function getFileSignature(ByRef filename As String) As String
        Try
            Dim sigNum As Integer
            Dim sigBytes(10)() As Byte
            Dim sigNames(10) As String
            Dim Offsets(10) As Integer
            Dim sig(41) As Byte
            Dim sig2(41) As Byte
            Dim numRead As Integer
            Dim found As Boolean

            sigNames(0) = "Microsoft Access"
            Offsets(0) = 0
            sigBytes(0) = {0, 1, 0, 0, 83, 116, &H61, 110, &H64, &H61, 114, 100,
                            32, 74, &H65, 116, 32, 68, 66, 0, 1, 0, 0, 0}

            sigNames(1) = "Excel 5.0;"
            Offsets(1) = 0
            sigBytes(1) = {208, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1}

            sigNames(2) = "Dbase III;"
            Offsets(2) = 0
            sigBytes(2) = {&H3}

            sigNames(3) = "Dbase IV;"
            Offsets(3) = 0
            sigBytes(3) = {&H4}

            sigNames(4) = "Dbase 5.0;"
            Offsets(4) = 0
            sigBytes(4) = {&H8}

            sigNames(5) = "Paradox 5.X;"
            Offsets(5) = &H26
            sigBytes(5) = {255, &H0, 255}


            sigNames(6) = "Excel 12.0;"
            Offsets(6) = 0
            sigBytes(6) = {80, 75, 3, 4, &H14, &H0, &H6, &H0}

            sigNames(7) = "FoxPro 2.0;"
            Offsets(7) = 0
            sigBytes(7) = {&HF5}

            sigNames(8) = "FoxPro 3.0;"
            Offsets(8) = 0
            sigBytes(8) = {48}

            sigNames(9) = "Microsoft Access 2007"
            Offsets(9) = 0
            sigBytes(9) = {0, 1, 0, 0, 83, 116, &H61, 110, &H64, &H61, 114, 100, 32,
                            &H4A, &H65, 116, 32, 68, &H42, 0, 2, 0, 0, 0}

            sigNames(10) = "Microsoft Access 97"
            Offsets(10) = 0
            sigBytes(10) = {0, 1, 0, 0, 83, 116, &H61, 110, &H64, &H61, 114, 100, 32, &H4A, &H65, 116, 32, 68, &H42, 0, 0, 0, 0, 0}

            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using br As New BinaryReader(fs)
                    ' A file shorter than 41 bytes leaves zeros in the rest of sig, and the
                    ' comparison sees those zeros. The entry at offset &H26 (38) reads up to
                    ' byte 40, which is still inside this read.
                    numRead = br.Read(sig, 0, 41)
                End Using
            End Using

            ' The first match in table order wins. The single-byte entries match any file that
            ' merely begins with that byte, so reordering the table changes the results.
            For sigNum = LBound(sigBytes) To sigBytes.Length - 1
                If modStandardUtils.FileSigsAreEqual(sigBytes(sigNum), sig, Offsets(sigNum)) Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                Return sigNames(sigNum)
            Else
                Return "Text;"
            End If
        Catch
            ' Any failure, including a missing file, is reported the same way as plain text.
            Return "Text;"
        End Try

    End Function
    Public Function RemoveByteOrderMark(ByVal byteLine As Byte(), Optional ByVal encoding As Encoding = Nothing) As Byte()
        '>if not null and not Unicode then check to see if the BOM is actually something that should be in the file. If it is not then return the original byteLine
        '>if null or Unicode then check to see if it has a Byte Order Mark and remove it if it does.

        If byteLine.Length > 4 AndAlso byteLine(0) = 0 AndAlso byteLine(1) = 0 AndAlso byteLine(2) = &HFE AndAlso byteLine(3) = &HFF Then
            ' Encodings are compared by reference with the shared instances.
            ' ReadBytesFromTextFile passes Encoding.UTF8 for "65001", so its mark is stripped.
            ' With 1252 or 437 nothing is stripped.
            If encoding Is Nothing OrElse encoding Is System.Text.Encoding.UTF32 Then
                Return ClipByteArrayStart(byteLine, 4)
            End If
        End If
        If byteLine.Length > 4 AndAlso byteLine(0) = &HFF AndAlso byteLine(1) = &HFE AndAlso byteLine(2) = 0 AndAlso byteLine(3) = 0 Then
            If encoding Is Nothing OrElse encoding Is System.Text.Encoding.UTF32 Then
                Return ClipByteArrayStart(byteLine, 4)
            End If
        End If
        If byteLine.Length > 3 AndAlso byteLine(0) = &HEF AndAlso byteLine(1) = &HBB AndAlso byteLine(2) = &HBF Then
            If encoding Is Nothing OrElse encoding Is System.Text.Encoding.UTF8 Then
                Return ClipByteArrayStart(byteLine, 3)
            End If
        End If
        If byteLine.Length > 3 AndAlso byteLine(0) = &H2B AndAlso byteLine(1) = &H2F AndAlso byteLine(2) = &H76 Then
            If encoding Is Nothing OrElse encoding Is System.Text.Encoding.UTF7 Then
                Return ClipByteArrayStart(byteLine, 3)
            End If
        End If

        Return byteLine

    End Function

    Private Function ClipByteArrayStart(ByVal byteLine As Byte(), clipNumber As Integer) As Byte()
        ' The caller must guarantee byteLine.Length >= clipNumber. Every caller here checks
        ' for a strictly longer array.
        Dim cleanByteLine(byteLine.Length - clipNumber - 1) As Byte
        Array.Copy(byteLine, clipNumber, cleanByteLine, 0, cleanByteLine.Length)
        Return cleanByteLine
    End Function

    Public Function GetWriteStream(fullPath As String, mode As FileMode, access As FileAccess, share As FileShare) As FileStream
        Dim retStream As FileStream = Nothing
        Dim t As Integer
        Dim fs As FileStream = Nothing
        '>retry file creation _after sleep if failure. Any errors on the FileStream creation means the file is not available for writing
        For t = 0 To 100
            Try
                fs = New FileStream(fullPath, mode, access, share)
                retStream = fs
            Catch ex As System.IO.IOException
                If fs IsNot Nothing Then fs.Dispose()
                Thread.Sleep(50)
                Continue For
            End Try
            Exit For
        Next
        Return retStream

    End Function

    Public Function ReadFirstLineOfTextFile(fullFileName As String, encoding As Encoding) As String
        Dim fileLine As String = ""
        Try
            Using fs As New FileStream(fullFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                ' A byte-order mark in the file overrides the encoding passed in.
                Using sr = New StreamReader(fs, encoding)
                    ' ReadLine returns Nothing for an empty file, so the result may be Nothing
                    ' rather than "".
                    fileLine = sr.ReadLine
                End Using
            End Using
        Catch ex As Exception
            '>no file or can't read is same as empty file for me
        End Try
        Return fileLine
    End Function

    Public Function ReadAllBinaryFileAndWait(fullPath As String, numTries As Integer, waitMilliseconds As Integer) As Byte()
        Dim bytesFromFile(-1) As Byte
        Dim t As Integer
        '>retry the read _after sleep if failure
        For t = 0 To numTries
            Try
                bytesFromFile = IO.File.ReadAllBytes(fullPath)
                Return bytesFromFile
            Catch ex As System.IO.IOException
                Thread.Sleep(waitMilliseconds)
            End Try
        Next
        Return bytesFromFile
    End Function

    Public Function ReadAllTextFileAndWait(fullPath As String, numTries As Integer, waitMilliseconds As Integer) As String
        Dim fileText As String = ""
        Dim t As Integer
        '>retry the read _after sleep if failure
        For t = 0 To numTries
            Try
                fileText = IO.File.ReadAllText(fullPath)
            Catch ex As System.IO.IOException
                Thread.Sleep(waitMilliseconds)
                Continue For
            End Try
            Exit For
        Next
        Return fileText
    End Function

    Public Function ReadBinaryFileAndWait(fullPath As String, numBytes As Integer, numTries As Integer, waitMilliseconds As Integer) As String
        Dim fileText As String = ""
        Dim t As Integer
        '>retry the read _after sleep if failure
        For t = 0 To numTries
            Try
                Using reader As New BinaryReader(File.Open(fullPath, FileMode.Open, FileAccess.Read, FileShare.Read))
                    Dim bytes() As Byte = reader.ReadBytes(numBytes)
                    '>this avoid different CRLFs etc causing variations for exactly the same file
                    '>Not a problem for small chunks of bytes at the beginning. Use with care if passing larger strings.
                    fileText = Encoding.ASCII.GetString(bytes)
                End Using
            Catch ex As System.IO.IOException
                Thread.Sleep(waitMilliseconds)
                Continue For
            End Try
            Exit For
        Next
        Return fileText
    End Function

    Public Function ReplaceFileWithRetry(ByVal srcFileName As String, ByVal destFileName As String, numOfRetries As Int16) As Boolean
        '---checks if file exists and tries to replace the content. If file is accessed by other processes
        '   tries again for numOfRetries. 
        '   Return: Boolean - True if it was successful replacing.
        '                   - False, if file can not be replace after numOfRetries.
        Dim isReplaceSuccessful As Boolean = False
        Dim retryCounter As Integer = 0
        ' Each failed attempt is followed by a one-second wait. With numOfRetries of 0 or less,
        ' nothing is tried and the result is False.
        While retryCounter < numOfRetries
            Try
                ' The source is copied over the destination and then removed, so the old
                ' destination stays in place if the source cannot be read.
                System.IO.File.Copy(srcFileName, destFileName, True)
                System.IO.File.Delete(srcFileName)
                isReplaceSuccessful = True
                retryCounter = numOfRetries
            Catch ex As Exception
                D.FileLog("Reg.log", "In ReplaceFileWithRetry exception:" & ex.Message)
                retryCounter += 1
                System.Threading.Thread.Sleep(1000)
            End Try
        End While
        Return isReplaceSuccessful
    End Function
    Public Function DeleteFileWithRetry(ByVal fullPath As String, ByVal numOfRetries As Integer) As Boolean
        '---checks if file exists and tries to delete it. If file is accessed by other processes
        '   tries again for numOfRetries. 
        '   Return: Boolean - True if it was successful deleting.
        '                   - False, if file can not be deleted after numOfRetries.
        Dim isDeleteSuccessful As Boolean = False

        ' With numOfRetries of 0 or less, nothing is tried and the result is False. A failed
        ' final attempt still waits one second before returning.
        While isDeleteSuccessful = False AndAlso 0 < numOfRetries
            isDeleteSuccessful = TryFileDelete(fullPath)
            If Not isDeleteSuccessful Then
                System.Threading.Thread.Sleep(1000)
            End If
            numOfRetries -= 1
        End While

        Return isDeleteSuccessful
    End Function
    Private Function TryFileDelete(ByVal fullPath As String) As Boolean
        '---Checks if file exists and try to delete
        '   Return: Boolean - True if file deleted successfully.
        '                   - False, if deleting not successful.
        Try
            ' A file that is already gone counts as deleted.
            If System.IO.File.Exists(fullPath) Then
                System.IO.File.Delete(fullPath)
                Return True
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub extractToDirectory(ByVal srcZIP As String, ByVal destDir As String)
        Try
            If Not System.IO.Directory.Exists(destDir) Then
                System.IO.Directory.CreateDirectory(destDir)
            End If
            ' This throws if any entry would overwrite a file that already exists in destDir.
            System.IO.Compression.ZipFile.ExtractToDirectory(srcZIP, destDir)

        Catch BadZipEx As System.IO.InvalidDataException
            ' Every exception is rethrown unchanged, and nothing extracted before the failure
            ' is removed.
            Throw
        Catch ex As Exception
            ' any error when creating dir, file or extracting file abort the process and let user to handle
            Throw
        End Try
    End Sub
    '''<summary>
    '''Guess a file's character set by sampling and reading. If we read the whole file and don't see "garbage", then UTF-8. Otherwise Western(1252)
    '''</summary>
    '''<param name="filename">full path to the file</param>
    Public Function GuessFileCharacterSet(ByVal filename As String) As String
        Dim CHUNK_BYTES As Integer = 4096
        Dim encodingOK As Boolean = True

        Dim inputFileInfo As New FileInfo(filename)
        Try
            If inputFileInfo.Length < CHUNK_BYTES Then
                CHUNK_BYTES = CInt(inputFileInfo.Length)
            End If
            Dim bytes(CHUNK_BYTES - 1) As Byte

            Using fs As New FileStream(inputFileInfo.FullName, FileMode.Open, FileAccess.Read, FileShare.None)
                ' FileShare.None makes this fail while the file is open elsewhere, and that
                ' failure reports "1252".
                fs.Read(bytes, 0, bytes.Length)
            End Using

            ' Only the first 4096 bytes are sampled, so a file whose first non-UTF-8 byte lies
            ' beyond that point is still reported as "65001".
            If bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF Then
                Return "65001" ' BOM found further testing seems redundant
            End If

            '>we use an array of bytes instead or a string to be sure that we get "actual" sizes. Strings can multiple bytes underlying causing underreporting
            Dim posInChunk As Integer = 0
            ' An empty file skips this loop with encodingOK still True and is reported as
            ' "65001". Pure ASCII text is also reported as "65001".
            Do While posInChunk < bytes.Length
                Dim b As Byte = bytes(posInChunk)
                If b <= &H7F Then
                    posInChunk += 1
                ElseIf b >= &HC2 AndAlso b <= &HDF Then
                    ' A sequence cut off by the end of the sample is taken to be split by the
                    ' sample boundary, so it does not count against UTF-8.
                    If posInChunk + 1 >= bytes.Length Then
                        Exit Do 'assume invalid region at end
                    End If
                    ' A continuation byte must have the form 10xxxxxx. For example, 0xA9 And
                    ' 0xC0 = 0x80 passes. A 1252 "é" (0xE9) followed by "x" (0x78) fails
                    ' because 0x78 And 0xC0 = 0x40.
                    If (bytes(posInChunk + 1) And &HC0) <> &H80 Then
                        encodingOK = False
                        Exit Do
                    End If
                    posInChunk += 2
                ElseIf b >= &HE0 AndAlso b <= &HEF Then
                    If posInChunk + 2 >= bytes.Length Then
                        Exit Do 'assume invalid region at end
                    End If
                    If (bytes(posInChunk + 1) And &HC0) <> &H80 OrElse (bytes(posInChunk + 2) And &HC0) <> &H80 Then
                        encodingOK = False
                        Exit Do
                    End If
                    posInChunk += 3
                ElseIf b >= &HF0 AndAlso b <= &HF4 Then
                    If posInChunk + 3 >= bytes.Length Then
                        Exit Do 'assume invalid region at end
                    End If
                    If (bytes(posInChunk + 1) And &HC0) <> &H80 OrElse (bytes(posInChunk + 2) And &HC0) <> &H80 OrElse (bytes(posInChunk + 3) And &HC0) <> &H80 Then
                        encodingOK = False
                        Exit Do
                    End If
                    posInChunk += 4
                Else
                    encodingOK = False
                    Exit Do
                End If
            Loop
            If encodingOK Then
                Return "65001"
            End If

        Catch ex As Exception
            ' Any failure, such as a missing or locked file, falls back to "1252".
            Return "1252"
        End Try
        Return "1252"
    End Function
End Module
