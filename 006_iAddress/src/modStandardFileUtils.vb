Option Compare Text
Option Explicit On

Imports System.Web.Util.HttpEncoder
Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.IO.File
Imports System.Security.Permissions
Imports System.IO.Compression
Imports System.IO.Compression.ZipFile


Module modStandardFileUtils

    Public Function ReadBytesFromTextFile(ByVal filename As String, ByVal bytesToLoad As Integer, ByVal CharacterSet As String) As String
        ' read in no more than bytesToLoad bytes from beginning of file
        ' uses FileStream.Read to minimize time the file is open (and locked)
        ' this function also removes Carriage Retuns from file
        Dim fileBytes(0 To bytesToLoad - 1) As Byte
        Dim fileText As String = ""
        Dim ourEncoding As Text.Encoding
        Select Case CharacterSet
            Case "65001"
                ourEncoding = Text.Encoding.UTF8
            Case "1252"
                ourEncoding = Text.Encoding.GetEncoding(1252)
            Case "437"
                ourEncoding = Text.Encoding.GetEncoding(437)
            Case Else
                ' An unsupported code page returns "" without opening the file.
                Return ""
        End Select
        ' FileShare.None makes this throw IOException while another process holds the file open,
        ' and the exception is not caught here.
        Using readStream As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.None)
            Dim bytesRead As Integer = readStream.Read(fileBytes, 0, fileBytes.Length)
            Array.Resize(fileBytes, bytesRead)
            fileBytes = RemoveByteOrderMark(fileBytes, ourEncoding)
            fileText = ourEncoding.GetString(fileBytes)
        End Using
        ' This collapses a doubled carriage return before the line break, so "a" & vbCr & vbCrLf &
        ' "b" becomes "a" & vbCrLf & "b".
        Return Strings.Replace(fileText, vbCr & Environment.NewLine, Environment.NewLine)
    End Function

    Public Sub CopyTextFileNoBOM(ByVal originalFilename As String, ByVal newFilename As String, ByVal overwrite As Boolean)
        ' copy file and strip UTF8 BOM if exists on UTF8 file
        ' assumes no BOM for other formats
        Const bytesPerReadWrite As Int32 = 1000
        Dim fileBytes(0 To bytesPerReadWrite - 1) As Byte
        ' make sure conditions are right
        Try
            If IO.File.Exists(newFilename) Then
                If overwrite Then
                    IO.File.Delete(newFilename)
                End If
            End If
        Catch caught As IO.IOException
            ' If the existing target cannot be deleted, nothing is copied and the error reaches the
            ' caller.
            Throw
        End Try
        ' now read file and write to new file,
        '      don't copy first 3 bytes if UTF8 BOM exists
        Using oldFileStream As New IO.FileStream(originalFilename, FileMode.Open, FileAccess.Read, FileShare.None)
            Using newFileStream As New IO.FileStream(newFilename, FileMode.CreateNew, FileAccess.ReadWrite, FileShare.None)
                ' There is one pass per 1000-byte chunk: a 2500-byte file takes 3 reads and an
                ' empty file takes none.
                For readCount As Int32 = 0 To CInt(Math.Ceiling(oldFileStream.Length / bytesPerReadWrite)) - 1
                    Dim bytesRead As Int32 = oldFileStream.Read(fileBytes, 0, fileBytes.Length)
                    If readCount = 0 Then
                        Dim readBytes(0 To bytesRead - 1) As Byte
                        Array.Copy(fileBytes, readBytes, bytesRead)
                        ' Only the first chunk can hold a mark. No encoding is passed, so any mark
                        ' RemoveByteOrderMark recognises is dropped, not only the UTF-8 one.
                        Dim shrunkenArray() As Byte = RemoveByteOrderMark(readBytes)
                        newFileStream.Write(shrunkenArray, 0, shrunkenArray.Length)
                    Else
                        newFileStream.Write(fileBytes, 0, bytesRead)
                    End If
                Next
            End Using
        End Using
    End Sub

    Public Sub MakeDirectory(ByRef strPathName As String)
        If String.IsNullOrWhiteSpace(strPathName) Then
            ' * why not just send them back the flat root?
            Exit Sub
        ElseIf Not IO.Directory.Exists(strPathName) Then
            Try
                ' Failures are swallowed, so callers must check that the folder exists before
                ' using it.
                IO.Directory.CreateDirectory(strPathName)
            Catch caught As Exception
                ' * if it just exists, it is no big deal - don't report
            End Try
        End If
    End Sub

    Public Function DirectoryExists(ByVal sDirName As String) As Boolean
        ' Trim throws NullReferenceException when sDirName is Nothing.
        Return IO.Directory.Exists(sDirName.Trim)
    End Function

    Public Sub DeleteDirectory(ByRef sDirName As String)
        ' Because the parameter is ByRef, the caller's variable is replaced with the AddDirSep
        ' result.
        sDirName = AddDirSep(sDirName)
        If IO.Directory.Exists(sDirName) Then
            ' The delete is recursive, so everything inside the folder is removed too.
            IO.Directory.Delete(sDirName, True)
        End If
    End Sub

    Public Function IsPathWritable(ByVal FolderPath As String) As Boolean
        Try
            If Not IO.Directory.Exists(FolderPath) Then
                Return False
            End If
            Dim FileForCheck As String
            Do
                ' The probe picks a name not already present, so it never overwrites or deletes an
                ' existing file.
                FileForCheck = AddDirSep(FolderPath) & RandomAlphaNumString(12) & ".txt"
            Loop Until Not IO.File.Exists(FileForCheck)
            My.Computer.FileSystem.WriteAllText(FileForCheck, "Test String", False)
            IO.File.Delete(FileForCheck)
            Return True
        Catch ex As Exception
            ' Any failure, including access denied, counts as not writable.
            Return False
        End Try
    End Function

    'if no match return "Text;"
    Public Function getFileSignature(ByRef filename As String) As String
        Dim sigsMatch As Boolean
        Try
            Dim counterFileSignatures As Integer
            Dim fileSignatureNames(0 To 10) As String
            Dim fileSignaturesByteArray(0 To 10)() As Byte
            Dim fileSignaturesLocation(0 To 10) As Integer
            Dim fromFileByteArray(0 To 41), fromFileSignatureArray(0 To 41) As Byte
            '
            fileSignatureNames(0) = "Microsoft Access"
            fileSignaturesLocation(0) = 0
            fileSignaturesByteArray(0) = New Byte() {0, 1, 0, 0, 83, 116, 97, 110, 100, 97, 114, 100, 32, 74, 101, 116, 32, 68, 66, 0, 1, 0, 0, 0}
            '
            fileSignatureNames(1) = "Excel 5.0;"
            fileSignaturesLocation(1) = 0
            fileSignaturesByteArray(1) = New Byte() {208, 207, 17, 224, 161, 177, 26, 225}
            '
            fileSignatureNames(2) = "Dbase III;"
            fileSignaturesLocation(2) = 0
            fileSignaturesByteArray(2) = New Byte() {3}
            '
            fileSignatureNames(3) = "Dbase IV;"
            fileSignaturesLocation(3) = 0
            fileSignaturesByteArray(3) = New Byte() {4}
            '
            fileSignatureNames(4) = "Dbase 5.0;"
            fileSignaturesLocation(4) = 0
            fileSignaturesByteArray(4) = New Byte() {8}
            '
            fileSignatureNames(5) = "Paradox 5.X;"
            fileSignaturesLocation(5) = 38
            fileSignaturesByteArray(5) = New Byte() {255, 0, 255}
            '
            fileSignatureNames(6) = "Excel 12.0;"
            fileSignaturesLocation(6) = 0
            fileSignaturesByteArray(6) = New Byte() {80, 75, 3, 4, 20, 0, 6, 0}
            '
            fileSignatureNames(7) = "FoxPro 2.0;"
            fileSignaturesLocation(7) = 0
            fileSignaturesByteArray(7) = New Byte() {245}
            '
            fileSignatureNames(8) = "FoxPro 3.0;"
            fileSignaturesLocation(8) = 0
            fileSignaturesByteArray(8) = New Byte() {48}
            '
            fileSignatureNames(9) = "Microsoft Access 2007"
            fileSignaturesLocation(9) = 0
            fileSignaturesByteArray(9) = New Byte() {0, 1, 0, 0, 83, 116, 97, 110, 100, 97, 114, 100, 32, 74, 101, 116, 32, 68, 66, 0, 2, 0, 0, 0}
            '
            fileSignatureNames(10) = "Microsoft Access 97"
            fileSignaturesLocation(10) = 0
            fileSignaturesByteArray(10) = New Byte() {0, 1, 0, 0, 83, 116, 97, 110, 100, 97, 114, 100, 32, 74, 101, 116, 32, 68, 66, 0, 0, 0, 0, 0}
            '
            'file information
            Using fileStream As New IO.FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using streamSubReader As New BinaryReader(fileStream)
                    ' Only bytes 0-40 are filled, so a signature's location plus its length must
                    ' stay within 41. Paradox at 38 with 3 bytes uses the last of them. Bytes past
                    ' the end of a shorter file stay zero.
                    streamSubReader.Read(fromFileByteArray, 0, 41)
                End Using
            End Using
            '
            'file signature information
            For counterFileSignatures = LBound(fileSignaturesByteArray) To fileSignaturesByteArray.Length - 1
                ' The first match in index order wins. The one-byte dBase and FoxPro entries match
                ' any file starting with that byte, so a new entry whose first byte equals one of
                ' them must come before it.
                If FileSigsAreEqual(fileSignaturesByteArray(counterFileSignatures), fromFileByteArray, fileSignaturesLocation(counterFileSignatures)) Then
                    sigsMatch = True
                    Exit For
                End If
            Next
            '
            If sigsMatch Then
                Return fileSignatureNames(counterFileSignatures)
            Else
                Return "Text;"
            End If
            '
        Catch ex As Exception
            ' Missing, locked or unreadable files are reported as "Text;", the same result as an
            ' unrecognised signature.
            Return "Text;"
        End Try
        '
    End Function

    Public Function RemoveByteOrderMark( _
                ByVal byteLine() As Byte, _
                Optional ByVal encoding As Encoding = Nothing _
            ) As Byte()
        ' remove first 3 bytes (if first 3 bytes equal UTF8 BOM)
        ' now will handle UTF16, but will return 2 byte pairs - not a big deal in the end 3/0/2023
        If byteLine.Length > 4 Then
            ' The four-byte checks need at least five bytes and the three-byte checks at least
            ' four, so an array holding only a mark is returned unchanged.
            If byteLine(0) = 0 AndAlso byteLine(1) = 0 AndAlso byteLine(2) = &HFE AndAlso byteLine(3) = &HFF Then
                ' Encodings are compared by reference with Is, so a mark is only clipped when the
                ' caller passes Nothing or that same shared instance. ReadBytesFromTextFile passes
                ' Encoding.UTF8 for 65001, but its 1252 and 437 encodings never match, so any mark
                ' bytes are kept for them.
                If ((encoding Is Nothing) OrElse (encoding Is Encoding.UTF32)) Then
                    Return ClipByteArrayStart(byteLine, 4)
                End If
            End If
            If byteLine(0) = &HFF AndAlso byteLine(1) = &HFE AndAlso byteLine(2) = 0 AndAlso byteLine(3) = 0 Then
                If ((encoding Is Nothing) OrElse (encoding Is Encoding.UTF32)) Then
                    Return ClipByteArrayStart(byteLine, 4)
                End If
            End If
        End If
        If byteLine.Length > 3 Then
            If byteLine(0) = &HEF AndAlso byteLine(1) = &HBB AndAlso byteLine(2) = &HBF Then
                If ((encoding Is Nothing) OrElse (encoding Is Encoding.UTF8)) Then
                    Return ClipByteArrayStart(byteLine, 3)
                End If
            End If
            If byteLine(0) = &H2B AndAlso byteLine(1) = &H2F AndAlso byteLine(2) = &H76 Then
                If ((encoding Is Nothing) OrElse (encoding Is Encoding.UTF7)) Then
                    Return ClipByteArrayStart(byteLine, 3)
                End If
            End If
        End If
        Return byteLine
    End Function

    Private Function ClipByteArrayStart(ByVal byteLine() As Byte, ByVal clipNumber As Integer) As Byte()
        Dim returnByteArray(0 To byteLine.Length - clipNumber - 1) As Byte
        Array.Copy(byteLine, clipNumber, returnByteArray, 0, returnByteArray.Length)
        Return returnByteArray
    End Function

    Public Function GetWriteStream(ByVal fullPath As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare) As FileStream
        Dim returnStream As FileStream = Nothing
        Dim counter As Integer
        Dim testFileStream As FileStream = Nothing
        ' This makes up to 101 attempts 50 ms apart, about 5 seconds in all. It returns Nothing if
        ' every attempt hits an IOException, and other exceptions propagate. The caller owns and
        ' must dispose the returned stream.
        For counter = 0 To 100
            Try
                testFileStream = New FileStream(fullPath, mode, access, share)
                returnStream = testFileStream
            Catch ex As IO.IOException
                If testFileStream IsNot Nothing Then
                    testFileStream.Dispose()
                End If
                Threading.Thread.Sleep(50)
                Continue For
            End Try
            Exit For
        Next
        Return returnStream
    End Function

    Public Function ReadFirstLineOfTextFile(ByVal fullFileName As String, ByVal encoding As Encoding) As String
        Dim returnString As String = ""
        Try
            ' FileShare.ReadWrite allows reading a file that another process still has open for
            ' writing.
            Using fileStream As New FileStream(fullFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using fileStreamReader As New IO.StreamReader(fileStream, encoding)
                    ' ReadLine returns Nothing for an empty file, and any exception leaves "".
                    returnString = fileStreamReader.ReadLine
                End Using
            End Using
        Catch ex As Exception

        End Try
        Return returnString
    End Function

    Public Function ReadAllBinaryFileAndWait(ByVal fullPath As String, ByVal numTries As Integer, ByVal waitMilliseconds As Integer) As Byte()
        Dim returnByteArray(-1) As Byte
        Dim counter As Integer
        ' The loop runs numTries + 1 times, so numTries 3 with waitMilliseconds 200 gives 4
        ' attempts and up to 800 ms of sleep. After the last failure an empty array is returned.
        For counter = 0 To numTries
            Try
                returnByteArray = IO.File.ReadAllBytes(fullPath)
                Return returnByteArray
            Catch ex As IO.IOException
                Threading.Thread.Sleep(waitMilliseconds)
                Continue For
            End Try
        Next
        Return returnByteArray
    End Function

    Public Function ReadAllTextFileAndWait(ByVal fullPath As String, ByVal numTries As Integer, ByVal waitMilliseconds As Integer) As String
        Dim returnString As String = ""
        Dim counter As Integer
        ' The retry count matches ReadAllBinaryFileAndWait. A failed read returns "", which looks
        ' the same as an empty file.
        For counter = 0 To numTries
            Try
                returnString = IO.File.ReadAllText(fullPath)
            Catch ex As IO.IOException
                Threading.Thread.Sleep(waitMilliseconds)
                Continue For
            End Try
            Exit For
        Next
        Return returnString
    End Function

    Public Function ReadBinaryFileAndWait(ByVal fullPath As String, ByVal numBytes As Integer, ByVal numTries As Integer, ByVal waitMilliseconds As Integer) As String
        Dim returnString As String = ""
        Dim counter As Integer
        For counter = 0 To numTries
            Try
                Using reader As New BinaryReader(IO.File.Open(fullPath, FileMode.Open, FileAccess.Read, System.IO.FileShare.Read))
                    Dim byteRead() As Byte = reader.ReadBytes(numBytes)
                    ' ASCII decoding turns every byte above &H7F into "?".
                    returnString = System.Text.Encoding.ASCII.GetString(byteRead)
                End Using
            Catch ex As IO.IOException
                Threading.Thread.Sleep(waitMilliseconds)
                Continue For
            End Try
            Exit For
        Next
        Return returnString
    End Function

    Public Function ReplaceFileWithRetry(ByVal srcFileName As String, ByVal destFileName As String, ByVal numOfRetries As Short) As Boolean
        '
        ' replaces destFile with srcFile (move) if destFile exists
        '
        Dim moveSuccessful As Boolean = False
        Dim counter As Integer = 0
        ' Each failed attempt is followed by a one-second wait. A numOfRetries of zero or less
        ' returns False without trying.
        While counter < numOfRetries
            Try
                '
                IO.File.Copy(srcFileName, destFileName, True)
                IO.File.Delete(srcFileName)
                moveSuccessful = True
                ' Setting counter to the limit ends the loop after a successful move.
                counter = numOfRetries
                '
            Catch ex As Exception
                D.FileLog("Reg.log", "In ReplaceFileWithRetry exception:" & ex.Message)
                counter += 1
                Threading.Thread.Sleep(1000)
            End Try
        End While
        Return moveSuccessful
    End Function

    Public Function DeleteFileWithRetry(ByVal fullPath As String, ByVal numOfRetries As Integer) As Boolean
        ' this function uses the input value of numOfRetries to try to delete a file
        '   it will delay 1000 milliseconds and then try again numOfRetries times
        ' this function will return False if unsuccessful
        ' if there is no file to delete, the function will return True
        Dim returnBoolean As Boolean = False
        ' With numOfRetries zero or less no attempt is made and False is returned, even when there
        ' is no file.
        While returnBoolean = False AndAlso 0 < numOfRetries
            returnBoolean = TryFileDelete(fullPath)
            If returnBoolean = False Then
                ' The one-second wait also happens after the last failed attempt.
                Threading.Thread.Sleep(1000)
            End If
            numOfRetries -= 1
        End While
        Return returnBoolean
    End Function

    Private Function TryFileDelete(ByVal fullPath As String) As Boolean
        Try
            If IO.File.Exists(fullPath) Then
                IO.File.Delete(fullPath)
                Return True
            Else
                ' * return True if no file because this function should not penalize for not having a file
                Return True
            End If
        Catch ex As Exception
            ' * unsuccessful delete falls through
        End Try
        Return False
    End Function

    Public Sub extractToDirectory(ByVal srcZIP As String, ByVal destDir As String)
        Try
            If Not IO.Directory.Exists(destDir) Then
                IO.Directory.CreateDirectory(destDir)
            End If
            ' This throws IOException if a file to be extracted already exists in destDir. Both
            ' handlers rethrow it unchanged.
            ZipFile.ExtractToDirectory(srcZIP, destDir)
        Catch ex As IO.InvalidDataException
            Throw
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function GuessFileCharacterSet(ByVal filename As String) As String
        ' read in maximum of 4096 bytes or full file
        ' if UTF8, return 65001
        ' if not UTF8, return 1252
        Dim bytesToSample As Integer = 4096
        Dim isUTF8 As Boolean = True
        Dim fileInfo As New IO.FileInfo(filename)
        Try
            ' Reading Length throws for a missing file, and the Catch turns that into "1252". CInt
            ' cannot overflow here because the value is below 4096.
            If fileInfo.Length < bytesToSample Then bytesToSample = CInt(fileInfo.Length)
            Dim sampleBytes(0 To bytesToSample - 1) As Byte
            Using fileStream As New FileStream(fileInfo.FullName, FileMode.Open, FileAccess.Read, FileShare.None)
                fileStream.Read(sampleBytes, 0, sampleBytes.Length)
            End Using
            ' code additionally designed to check for UTF-8 BOM and return UTF-8 encoding 
            ' if it exists. (BOM doubles as an encoding signature.) The outer detection
            ' loop should, in theory, handle this situation on it's own in the manner 
            ' described above, but this code is left here for now with that job in mind
            ' and for safety.
            If sampleBytes.Length >= 3 AndAlso
               sampleBytes(0) = &HEF AndAlso
               sampleBytes(1) = &HBB AndAlso
               sampleBytes(2) = &HBF Then
                Return "65001"
            End If
            Dim counter As Integer = 0
            ' Lead bytes C2-DF, E0-EF and F0-F4 start sequences of 2, 3 and 4 bytes, and each
            ' following byte must pass (b And &HC0) = &H80. For example, E2 82 AC passes and moves
            ' counter by 3. Bytes 80-C1 and F5-FF in lead position mark the file as not UTF-8.
            While counter < sampleBytes.Length
                ' if byte < 127, then 1 Byte Character
                ' if byte > 194 and byte < 223, then need to look for 2 byte UTF-8 character
                ' if byte > 224 and byte < 239, then need to look for 3 byte UTF-8 character
                ' if byte > 240 and byte < 244, then need to look for 4 byte UTF-8 character
                Dim b As Byte = sampleBytes(counter)
                If b <= &H7F Then
                    counter += 1
                ElseIf Not b < &HC2 AndAlso Not b > &HDF Then
                    ' we are looking for a two byte character
                    If counter + 1 >= sampleBytes.Length Then Exit While
                    If Not (sampleBytes(counter + 1) And &HC0) = &H80 Then
                        isUTF8 = False
                        Exit While
                    End If
                    counter += 2
                ElseIf Not b < &HE0 AndAlso Not b > &HEF Then
                    ' we are looking for a three byte character
                    If counter + 2 >= sampleBytes.Length Then Exit While
                    If Not (sampleBytes(counter + 1) And &HC0) = &H80 OrElse Not (sampleBytes(counter + 2) And &HC0) = &H80 Then
                        isUTF8 = False
                        Exit While
                    End If
                    counter += 3
                ElseIf Not b < &HF0 AndAlso Not b > &HF4 Then
                    ' we are looking for a four byte character
                    If counter + 3 >= sampleBytes.Length Then Exit While
                    If Not (sampleBytes(counter + 1) And &HC0) = &H80 OrElse Not (sampleBytes(counter + 2) And &HC0) = &H80 OrElse Not (sampleBytes(counter + 3) And &HC0) = &H80 Then
                        isUTF8 = False
                        Exit While
                    Else
                        counter += 4
                    End If
                Else
                    isUTF8 = False
                    Exit While
                End If
            End While
            ' A sequence cut off by the end of the sample still leaves isUTF8 True, because the
            ' 4096-byte limit can split a character. A file holding only bytes below &H80, or an
            ' empty file, also gets "65001".
            If isUTF8 Then Return "65001"
        Catch ex As Exception
            Return "1252"
        End Try
        Return "1252"
    End Function

End Module
