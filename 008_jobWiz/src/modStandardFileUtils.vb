Option Explicit On
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Threading

Module modStandardFileUtils

    ''' <summary>
    ''' Read a number of bytes from a text file in a given character set and convert them to a string
    ''' </summary>
    ''' <param name="filename">Text file to read</param>
    ''' <param name="bytesToLoad">Maximum number of bytes to return</param>
    ''' <param name="CharacterSet">String representation of character set</param>
    ''' <returns></returns>

    Public Function ReadBytesFromTextFile(filename As String, bytesToLoad As Int32, CharacterSet As String) As String

        ' If the file is shorter than bytesToLoad, only the bytes actually read are decoded.
        Dim tempArray(0 To bytesToLoad - 1) As Byte
        Dim Encoder As System.Text.Encoding
        Dim retString As String = ""
        ' Only "65001", "1252" and "437" are recognised; any other value returns "" without
        ' opening the file.
        Select Case CharacterSet

            Case "65001"
                ' Assume UTF8
                Encoder = System.Text.UTF8Encoding.UTF8

            Case "1252" ' Windows Western European
                Encoder = System.Text.Encoding.GetEncoding(1252)

            Case "437"  ' DOS North American
                Encoder = System.Text.Encoding.GetEncoding(437)

            Case Else
                Return ""

        End Select

        'Load bytes from text file
        Using testStream As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.None)
            Dim bytesRead As Integer = testStream.Read(tempArray, 0, tempArray.Length)
            ReDim Preserve tempArray(bytesRead - 1)
            ' Only a mark belonging to Encoder is stripped, so a UTF-8 mark is kept and decoded
            ' when reading as 1252 or 437.
            tempArray = RemoveByteOrderMark(tempArray, Encoder)

            ' Convert bytes to string in given character set
            retString = Encoder.GetString(tempArray)

        End Using

        ' vbCr followed by NewLine is CR CR LF; this collapses it to one CRLF.
        Return Replace(retString, vbCr & Environment.NewLine, Environment.NewLine)

    End Function


    ''' <summary>
    ''' Copy source file to destination, removing any byte order mark at beginning of file
    ''' UnicodeEncoding (UTF16) reader sometimes fails with byte mark in file
    ''' </summary>
    ''' <param name="originalFilename"></param>
    ''' <param name="newFilename"></param>
    ''' <param name="overwrite"></param>
    Public Sub CopyTextFileNoBOM(originalFilename As String, newFilename As String, overwrite As Boolean)

        ' An IOException while deleting is passed on to the caller.
        If IO.File.Exists(newFilename) AndAlso overwrite Then
            IO.File.Delete(newFilename)
        End If

        Const CHUNK_SIZE As Int32 = 1000
        Dim tempArray(0 To CHUNK_SIZE - 1) As Byte

        'Load bytes from text file
        Using copyOrigStream As New FileStream(originalFilename, FileMode.Open, FileAccess.Read, FileShare.None)
            Using copyNewStream As New FileStream(newFilename, If(overwrite, FileMode.Create, FileMode.CreateNew), FileAccess.ReadWrite, FileShare.None)

                ' Example: a 2500-byte file gives Ceiling(2.5) = 3 chunks of 1000, 1000 and 500
                ' bytes; an empty file gives 0 chunks and an empty output.
                Dim CHUNK_COUNT As Int32 = CInt(Math.Ceiling(copyOrigStream.Length / CHUNK_SIZE))
                For chunkLoop = 0 To CHUNK_COUNT - 1

                    ' Get chunk of original text
                    Dim bytesRead As Integer = copyOrigStream.Read(tempArray, 0, tempArray.Length)

                    ' Handle removing BOM on first chunk
                    If chunkLoop = 0 Then

                        ' Copying to the exact length keeps zero bytes left from the buffer out of
                        ' the mark check and the output.
                        Dim readArray(bytesRead - 1) As Byte
                        Array.Copy(tempArray, readArray, bytesRead)
                        ' No encoding is passed, so any recognised mark is stripped; marks are
                        ' only looked for in the first chunk.
                        Dim trimmedArray() As Byte = RemoveByteOrderMark(readArray)
                        copyNewStream.Write(trimmedArray, 0, trimmedArray.Length)

                    Else

                        ' Write chunk to new file
                        copyNewStream.Write(tempArray, 0, bytesRead)

                    End If

                Next

            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Create a directory, does not fault if directory exists
    ''' </summary>
    ''' <param name="strPathName">Desired directory</param>
	Public Sub MakeDirectory(ByRef strPathName As String)

        ' Nothing, empty or whitespace-only paths are ignored.
        If String.IsNullOrWhiteSpace(strPathName) Then
            Return
        End If

        If Not Directory.Exists(strPathName) Then
            ' Creation failures are swallowed; callers must check that the directory exists.
            Try
                Directory.CreateDirectory(strPathName)

            Catch ex As Exception
            End Try
        End If
	End Sub

    Public Function DirectoryExists(sDirName As String) As Boolean
        ' Throws on Nothing because Trim is called before the check.
        Return Directory.Exists(sDirName.Trim())
    End Function

    ''' <summary>
    ''' Delete Directory
    ''' </summary>
    ''' <param name="sDirName">Directory name, with dir separator</param>
    Public Sub DeleteDirectory(ByRef sDirName As String)
        ' The parameter is ByRef, so the caller's variable receives the AddDirSep result.
        sDirName = AddDirSep(sDirName)
        If Directory.Exists(sDirName) Then
            ' The delete is recursive and removes all contents; it throws if any entry cannot be
            ' deleted.
            Directory.Delete(sDirName, True)
        End If
    End Sub

    ''' <summary>
    ''' Writability is proven by creating and deleting a test file; any exception, even from the
    ''' delete, yields False.
    ''' </summary>
    Function IsPathWritable(ByVal FolderPath As String) As Boolean
        Try
            If Not IO.Directory.Exists(FolderPath) Then
                Return False
            End If

            Dim FullPath As String

            ' Repeats until the name is not already present, so no existing file is overwritten by
            ' the test.
            Do
                FullPath = AddDirSep(FolderPath) & RandomAlphaNumString(12) & ".txt"
            Loop Until Not IO.File.Exists(FullPath)

            My.Computer.FileSystem.WriteAllText(FullPath, "Test String", False)
            IO.File.Delete(FullPath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Given a file, test it's contents
    'against a list of known file signatures
    '(kind of primitive)
    Public Function getFileSignature(ByRef filename As String) As String
        Try
            Const knownSigsCount = 11
            Dim knownSigs(0 To knownSigsCount - 1) As String
            Dim byteSigs(0 To knownSigsCount - 1)() As Byte
            Dim offsets(0 To knownSigsCount - 1) As Integer

            Const maxBytes As Integer = 42
            Dim readBytes(0 To maxBytes - 1) As Byte
            Dim readFile(0 To maxBytes - 1) As Byte

            knownSigs(0) = "Microsoft Access"
            offsets(0) = 0
            byteSigs(0) = {0, 1, 0, 0, &H53, &H74, &H61, &H6E, &H64, &H61, &H72, &H64, &H20, &H4A, &H65, &H74, &H20, &H44, &H42, 0, 1, 0, 0, 0}

            knownSigs(1) = "Excel 5.0;"
            offsets(1) = 0
            byteSigs(1) = {&HD0, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1}

            knownSigs(2) = "Dbase III;"
            offsets(2) = 0
            byteSigs(2) = {&H3}

            knownSigs(3) = "Dbase IV;"
            offsets(3) = 0
            byteSigs(3) = {&H4}

            knownSigs(4) = "Dbase 5.0;"
            offsets(4) = 0
            byteSigs(4) = {&H8}

            knownSigs(5) = "Paradox 5.X;"
            offsets(5) = 38
            byteSigs(5) = {&HFF, 0, &HFF}

            knownSigs(6) = "Excel 12.0;"
            offsets(6) = 0
            byteSigs(6) = {&H50, &H4B, &H3, &H4, &H14, 0, &H6, 0}

            knownSigs(7) = "FoxPro 2.0;"
            offsets(7) = 0
            byteSigs(7) = {&HF5}

            knownSigs(8) = "FoxPro 3.0;"
            offsets(8) = 0
            byteSigs(8) = {&H30}

            knownSigs(9) = "Microsoft Access 2007"
            offsets(9) = 0
            byteSigs(9) = {0, 1, 0, 0, &H53, &H74, &H61, &H6E, &H64, &H61, &H72, &H64, &H20, &H4A, &H65, &H74, &H20, &H44, &H42, 0, 2, 0, 0, 0}

            knownSigs(10) = "Microsoft Access 97"
            offsets(10) = 0
            byteSigs(10) = {0, 1, 0, 0, &H53, &H74, &H61, &H6E, &H64, &H61, &H72, &H64, &H20, &H4A, &H65, &H74, &H20, &H44, &H42, 0, 0, 0, 0, 0}


            Using readFileStream = New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using readFileReader As BinaryReader = New BinaryReader(readFileStream)
                    ' Only 41 bytes are read; the Paradox check at offset 38 needs bytes 38 to 40,
                    ' and a shorter file leaves the rest of the buffer zero.
                    Dim bytesRead As Integer = readFileReader.Read(readBytes, 0, 41)
                End Using
            End Using
            Dim sigFound As Boolean
            Dim s As Integer
            ' look through our signatures....
            For s = LBound(byteSigs) To UBound(byteSigs)
                If FileSigsAreEqual(byteSigs(s), readBytes, offsets(s)) Then
                    sigFound = True
                    Exit For
                End If
            Next s
            If sigFound Then
                ' After Exit For, s still holds the index of the matching entry.
                Return knownSigs(s)
            Else
                Return "Text;"  ' Default for unknown signatures
            End If

        Catch
            Return "Text;"  ' Default for unknown signatures

        End Try
    End Function

    ''' <summary>
    ''' Remove byte order mark at front of byte array based on given encoding
    ''' </summary>
    ''' <param name="byteLine"></param>
    ''' <param name="encoding">optional encoding check</param>
    ''' <returns></returns>
    Public Function RemoveByteOrderMark(byteLine() As Byte, Optional encoding As Text.Encoding = Nothing) As Byte()

        ' Check 4 byte marks first, overlaps with 2 byte marks
        If byteLine.Length > 4 Then
            ' Mark checks compare encodings with Is, so only the shared Encoding instances match;
            ' a newly constructed encoding object keeps the mark. Arrays must be longer than the
            ' mark, so an array that is only a mark comes back unchanged.
            If byteLine(0) = 0 AndAlso byteLine(1) = 0 AndAlso byteLine(2) = 254 AndAlso byteLine(3) = 255 Then
                If encoding Is Nothing OrElse encoding Is Text.Encoding.UTF32 Then
                    Return ClipByteArrayStart(byteLine, 4)
                End If
            End If
            If byteLine(0) = 255 AndAlso byteLine(1) = 254 AndAlso byteLine(2) = 0 AndAlso byteLine(3) = 0 Then
                If encoding Is Nothing OrElse encoding Is Text.Encoding.UTF32 Then
                    Return ClipByteArrayStart(byteLine, 4)
                End If
            End If
        End If

        ' Check 3 byte marks
        If byteLine.Length > 3 Then
            If byteLine(0) = 239 AndAlso byteLine(1) = 187 AndAlso byteLine(2) = 191 Then
                If encoding Is Nothing OrElse encoding Is Text.Encoding.UTF8 Then
                    Return ClipByteArrayStart(byteLine, 3)
                End If
            End If
            If byteLine(0) = 43 AndAlso byteLine(1) = 47 AndAlso byteLine(2) = 118 Then
                If encoding Is Nothing OrElse encoding Is Text.Encoding.UTF7 Then
                    Return ClipByteArrayStart(byteLine, 3)
                End If
            End If
        End If

        ' Check 2 byte marks
        If byteLine.Length > 2 Then
            If byteLine(0) = 254 AndAlso byteLine(1) = 255 Then
                If encoding Is Nothing OrElse encoding Is Text.Encoding.BigEndianUnicode Then
                    Return ClipByteArrayStart(byteLine, 2)
                End If
            End If
            If byteLine(0) = 255 AndAlso byteLine(1) = 254 Then
                If encoding Is Nothing OrElse encoding Is Text.Encoding.Unicode Then
                    Return ClipByteArrayStart(byteLine, 2)
                End If
            End If
        End If

        ' No marks, return original array
        Return byteLine
    End Function

    ''' <summary>
    ''' Create new array of bytes starting at the clipping point
    ''' </summary>
    ''' <param name="byteLine"></param>
    ''' <param name="clipNumber"></param>
    ''' <returns></returns>
    Private Function ClipByteArrayStart(byteLine() As Byte, clipNumber As Integer) As Byte()
        ' Example: a 10-byte array clipped by 3 gives a 7-byte array holding bytes 3 to 9; callers
        ' ensure the length exceeds clipNumber.
        Dim clippedArray() As Byte = New Byte(byteLine.Length - clipNumber - 1) {}
        Array.Copy(byteLine, clipNumber, clippedArray, 0, clippedArray.Length)

        Return clippedArray
    End Function

    ''' <summary>
    ''' Retries opening the file 100 times before failing
    ''' </summary>
    ''' <param name="fullPath">Path to open.</param>
    ''' <param name="mode">FileMode</param>
    ''' <param name="access">FileAccess</param>
    ''' <param name="share">FileShare</param>
    ''' <returns></returns>
    Public Function GetWriteStream(fullPath As String, mode As FileMode, access As FileAccess, share As FileShare) As FileStream

        Dim retStream As FileStream = Nothing
        Dim resourceStream As FileStream = Nothing

        ' 0 To 100 is 101 attempts, about 5 seconds of 50 ms pauses; all failing returns Nothing.
        ' Only IOException is retried, and the caller owns the returned stream.
        For i = 0 To 100

            Try
                ' Open stream
                resourceStream = New FileStream(fullPath, mode, access, share)

                ' Wait for success
                retStream = resourceStream
                Exit For

            Catch ex As IOException
                ' Wait & retry
                If resourceStream IsNot Nothing Then
                    resourceStream.Dispose()
                End If
                Thread.Sleep(50)
            End Try
        Next

        Return retStream
    End Function


    ''' <summary>
    ''' Read first line of text file
    ''' </summary>
    ''' <param name="fullFileName"></param>
    ''' <returns></returns>
    Public Function ReadFirstLineOfTextFile(fullFileName As String, encoding As Text.Encoding) As String

        Dim retString As String = ""
        Try
            ' ReadWrite sharing allows reading while another process writes; any error yields "",
            ' and an empty file yields Nothing from ReadLine.
            Using outputStream As New FileStream(fullFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using outputReader As New StreamReader(outputStream, encoding)
                    retString = outputReader.ReadLine()
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return retString
    End Function

    ''' <summary>
    ''' Returns file binary contents if no lock, retries on IO exception
    ''' </summary>
    ''' <param name="fullPath">File path</param>
    ''' <param name="numTries">Number of tries</param>
    ''' <param name="waitMilliseconds">Milliseconds to pause between tries</param>
    ''' <returns></returns>
    Public Function ReadAllBinaryFileAndWait(fullPath As String, numTries As Integer, waitMilliseconds As Integer) As Byte()

        Dim tries As Integer
        Dim retArray() As Byte = New Byte() {}
        ' 0 To numTries is numTries + 1 attempts, with a pause even after the last; all failing
        ' returns an empty array. A missing file is an IOException and is retried too.
        For tries = 0 To numTries
            Try
                ' Read the file
                retArray = IO.File.ReadAllBytes(fullPath)
                Return retArray

            Catch ex As IOException
                ' Handle lock with short wait
                Thread.Sleep(waitMilliseconds)
            End Try
        Next
        Return retArray
    End Function

    ''' <summary>
    ''' Returns file string contents if no lock, retries on IO exception
    ''' </summary>
    ''' <param name="fullPath">File path</param>
    ''' <param name="numTries">Number of tries</param>
    ''' <param name="waitMilliseconds">Milliseconds to pause between tries</param>
    ''' <returns></returns>
    Public Function ReadAllTextFileAndWait(fullPath As String, numTries As Integer, waitMilliseconds As Integer) As String

        Dim tries As Integer
        Dim retString As String = ""
        ' Same attempt count as ReadAllBinaryFileAndWait; returns "" if every attempt fails.
        For tries = 0 To numTries
            Try
                ' Read the file
                retString = IO.File.ReadAllText(fullPath)

            Catch ex As IOException
                ' Handle lock with short wait
                Thread.Sleep(waitMilliseconds)
                Continue For

            End Try
            Exit For
        Next
        Return retString

    End Function


    ''' <summary>
    ''' Reads at most numBytes and decodes them as ASCII, so bytes above 127 come back as "?".
    ''' </summary>
    Public Function ReadBinaryFileAndWait(fullPath As String, numBytes As Int32, numTries As Integer, waitMilliseconds As Integer) As String

        Dim tries As Integer
        Dim retString As String = ""
        For tries = 0 To numTries
            Try
                ' Read sharing fails while another process holds the file open for writing, which
                ' triggers the retry.
                Using binReader As New BinaryReader(File.Open(fullPath, FileMode.Open, FileAccess.Read, FileShare.Read))
                    Dim bytes As Byte() = binReader.ReadBytes(numBytes)
                    ' Convert to String 
                    retString = System.Text.Encoding.ASCII.GetString(bytes)
                End Using

            Catch ex As IOException
                ' Handle lock with short wait
                Thread.Sleep(waitMilliseconds)
                Continue For

            End Try
            Exit For
        Next
        Return retString

    End Function
    ''' <summary>
    ''' Moves file to a new location, over writing the destination file if it exists. If the move fails it is retried the given number of times
    ''' </summary>
    ''' <param name="srcFileName">Full path of the file to be moved</param>
    ''' <param name="destFileName">Full path of the new file</param> 
    ''' <param name="numOfRetries">Number of times to retry the action</param>
    ''' <returns>True if move is successful or false if all move tries fail</returns>
    Public Function ReplaceFileWithRetry(ByVal srcFileName As String, ByVal destFileName As String, ByVal numOfRetries As Short) As Boolean
        Dim IsSuccessful As Boolean = False
        Dim NumberOfTries As Integer = 0

        ' numOfRetries is the total number of attempts; 0 or less makes no attempt and returns
        ' False. Attempts follow each other without a pause, and each failure is logged.
        Do While NumberOfTries < numOfRetries
            Try
                ' The source is copied over the destination and then removed, so the old
                ' destination stays in place if the source cannot be read.
                File.Copy(srcFileName, destFileName, True)
                File.Delete(srcFileName)
                IsSuccessful = True
                ' Setting the counter to the limit ends the loop after success.
                NumberOfTries = numOfRetries
            Catch ex As Exception
                D.FileLog("Reg.log", "In ReplaceFileWithRetry exception:" & ex.Message)
                NumberOfTries += 1
            End Try
        Loop
        Return IsSuccessful
    End Function

    ''' <summary>
    ''' Attempts to delete the specified file, retries the give number of times. If the delete fails a 1 sec wait is given before the next try
    ''' </summary>
    ''' <param name="fullPath">Path of the file</param>
    ''' <param name="numOfRetries">Number of times to retry the delete</param>
    ''' <returns>Returns true of the file was successfully deleted. False if all tries fail</returns>
    Public Function DeleteFileWithRetry(ByVal fullPath As String, ByVal numOfRetries As Integer) As Boolean
        Dim IsSuccess As Boolean = False

        ' numOfRetries of 0 or less returns False without trying. Each failure waits 1 second,
        ' including the last, so 3 failed tries cost 3 seconds.
        Do Until IsSuccess OrElse numOfRetries <= 0
            IsSuccess = TryFileDelete(fullPath)
            If Not IsSuccess Then
                Thread.Sleep(1000)
            End If
            numOfRetries -= 1
        Loop
        Return IsSuccess
    End Function

    Private Function TryFileDelete(ByVal fullPath As String) As Boolean
        Try
            ' A file that does not exist counts as deleted.
            If File.Exists(fullPath) Then
                File.Delete(fullPath)
                Return True
            Else
                'The file doesn't exist return true
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    'check to see if we have any errors about the file
    'let's wrap this
    Public Sub extractToDirectory(ByVal srcZIP As String, ByVal destDir As String)
        ' Both handlers rethrow the original exception. ExtractToDirectory throws if a file being
        ' extracted already exists in destDir.
        Try
            ' lets make sure we get a destination directory we can extract to.
            If Not Directory.Exists(destDir) Then
                Directory.CreateDirectory(destDir)
            End If
            ' extract to the directory.
            ZipFile.ExtractToDirectory(srcZIP, destDir)
        Catch ex As System.IO.InvalidDataException
            Throw
        Catch ex2nd As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns only "65001" or "1252"; any error reading the file yields "1252".
    ''' </summary>
    Public Function GuessFileCharacterSet(filename As String) As String
        Dim MAX_LOOK_BYTES As Integer = 4096
        Dim validUTF8 As Boolean = True

        Dim hintFileInfo As FileInfo = New FileInfo(filename)
        Try
            '
            ' Open the hint file and check beginning of file for valid UTF8
            ' Assume CP 65001 if true
            '
            If hintFileInfo.Length < MAX_LOOK_BYTES Then
                ' Example: a 100-byte file gives a 100-byte buffer; an empty file gives an empty
                ' buffer, skips the loop and returns "65001".
                MAX_LOOK_BYTES = CInt(hintFileInfo.Length)
            End If
            Dim tempArray(0 To MAX_LOOK_BYTES - 1) As Byte

            ' Read text
            Using testStream As New FileStream(hintFileInfo.FullName, FileMode.Open, FileAccess.Read, FileShare.None)
                testStream.Read(tempArray, 0, tempArray.Length)
            End Using

            ' OK, check for UTF8 BOM 239 187 191
            If tempArray.Length >= 3 AndAlso tempArray(0) = 239 AndAlso tempArray(1) = 187 AndAlso tempArray(2) = 191 Then
                Return "65001"
            End If

            ' Loop through bytes to see if valid UTF8
            Dim byteCount As Int32 = 0
            Dim byteLoad As Byte
            While byteCount < tempArray.Length

                byteLoad = tempArray(byteCount)
                If byteLoad <= 127 Then
                    byteCount += 1 ' Increment on each byte

                ElseIf byteLoad >= 194 AndAlso byteLoad <= 223 Then

                    ' At last byte in loop, valid sufficient
                    If byteCount + 1 >= tempArray.Length Then
                        Exit While
                    End If

                    ' Check for continuation byte
                    If (tempArray(byteCount + 1) And 192) <> 128 Then
                        validUTF8 = False
                        Exit While
                    Else
                        ' Increment twice for 2 byte character
                        byteCount += 2
                    End If

                ElseIf byteLoad >= 224 AndAlso byteLoad <= 239 Then

                    ' At last byte in loop, valid sufficient
                    If byteCount + 2 >= tempArray.Length Then
                        Exit While
                    End If

                    ' Check for continuation bytes
                    If (tempArray(byteCount + 1) And 192) <> 128 OrElse (tempArray(byteCount + 2) And 192) <> 128 Then
                        validUTF8 = False
                        Exit While
                    Else
                        ' Increment 3 times for 3 byte character
                        byteCount += 3
                    End If

                ElseIf byteLoad >= 240 AndAlso byteLoad <= 244 Then

                    ' At last byte in loop, valid sufficient
                    If byteCount + 3 >= tempArray.Length Then
                        Exit While
                    End If

                    ' Check for continuation bytes
                    If (tempArray(byteCount + 1) And 192) <> 128 OrElse (tempArray(byteCount + 2) And 192) <> 128 OrElse (tempArray(byteCount + 3) And 192) <> 128 Then
                        validUTF8 = False
                        Exit While
                    Else
                        ' Increment 4 times for 4 byte character
                        byteCount += 4
                    End If


                Else
                    ' Invalid UTF8 byte
                    validUTF8 = False
                    Exit While

                End If

            End While

            ' Pure ASCII passes the loop too, so plain ASCII files are reported as "65001".
            If validUTF8 Then
                Return "65001"
            End If

        Catch ex As Exception
            Return "1252"

        End Try
        Return "1252"

    End Function
End Module
