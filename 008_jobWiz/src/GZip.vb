Imports System.IO
Imports System.IO.Compression
Imports System.Text

Public Class GZip
    ' Read Zipped String from file
    Public Function ReadFileToString(fileName As String, encoding As Encoding) As String
        ' read back the compressed data to string
        Dim gzipBytes As Byte() = File.ReadAllBytes(fileName)
        ' Both the compressed file and the whole decompressed result are held in memory at once.
        Dim decompressed As Byte() = DecompressGZip(gzipBytes)

        ' A Nothing encoding falls back to ASCII, which turns bytes above 127 into '?'.
        Return If(encoding, System.Text.Encoding.ASCII).GetString(decompressed)
    End Function

    ' Write Zipped String to file
    Public Sub WriteStringToFile(fileName As String, inVal As String, encoding As Encoding)
        ' create a zipped string in memory
        Dim compressed As Byte() = CompressGZip(inVal, encoding)

        ' write the file to disk
        Call File.WriteAllBytes(fileName, compressed)
    End Sub

    ' Read first line of a zipped file
    Public Function ReadFileHeaderToString(fileName As String, encoding As Encoding) As String
        ' just read out the first line of the file
        ' see php http://stackoverflow.com/questions/20330063/reading-first-line-of-gz-compressed-file-with-php
        Dim gzipBytes As Byte() = File.ReadAllBytes(fileName)
        ' Only a prefix is returned, not a line: at most 4096 bytes from a single Read, possibly
        ' fewer, and a multibyte character may be cut at the end.
        Dim decompressed As Byte() = DecompressGZipHeader(gzipBytes)

        Return If(encoding, System.Text.Encoding.ASCII).GetString(decompressed)
    End Function

    Public Shared Function CompressGZip(input As String, encoding As Encoding) As Byte()
        ' encoding has no fallback here and must not be Nothing.
        Dim inputBytes As Byte() = encoding.GetBytes(input)

        Using outputStream As MemoryStream = New MemoryStream()

            Using gzipStream As GZipStream = New GZipStream(outputStream, CompressionMode.Compress)
                gzipStream.Write(inputBytes, 0, inputBytes.Length)
            End Using

            ' ToArray comes after the inner Using so the gzip footer is already written; it still
            ' works although disposing the GZipStream closed outputStream.
            Return outputStream.ToArray()
        End Using
    End Function

    Private Shared Function DecompressGZip(bytesToDecompress As Byte()) As Byte()
        Using gzipStream As GZipStream = New GZipStream(New MemoryStream(bytesToDecompress), CompressionMode.Decompress)
            Dim tmpBuffer As Byte() = New Byte(4095) {}
            Using deCompress As MemoryStream = New MemoryStream()
                Dim length As Integer

                Do
                    ' A single Read may return fewer bytes than remain, so reading continues until
                    ' it returns 0.
                    length = gzipStream.Read(tmpBuffer, 0, 4096)
                    If length > 0 Then deCompress.Write(tmpBuffer, 0, length)

                Loop While length > 0

                Return deCompress.ToArray()
            End Using
        End Using
    End Function

    Private Function DecompressGZipHeader(bytesToDecompress As Byte()) As Byte()
        Using gzipStream As GZipStream = New GZipStream(New MemoryStream(bytesToDecompress), CompressionMode.Decompress)
            Dim tmpBuffer As Byte() = New Byte(4095) {}
            Using deCompress As MemoryStream = New MemoryStream()
                Dim length As Integer

                length = gzipStream.Read(tmpBuffer, 0, 4096)
                If length > 0 Then deCompress.Write(tmpBuffer, 0, length)

                Return deCompress.ToArray()
            End Using
        End Using
    End Function

    'Compression function is straight forward, you need to pass file location of the,
    'file which you want to compress and one more parameter of the location where,
    'you want to store the compressed file.
    Shared Sub CompressFile(OriginalFileName As String, CompressedFileName As String)
        Using originalFileStream As FileStream = File.Open(OriginalFileName, FileMode.Open)
            Using compressedFileStream As FileStream = File.Create(CompressedFileName)

                ' Disposing the GZipStream before the file stream writes the final block and
                ' footer; File.Create overwrites an existing target.
                Using compressionStream As GZipStream = New GZipStream(compressedFileStream, CompressionMode.Compress)
                    originalFileStream.CopyTo(compressionStream)
                End Using
            End Using
        End Using
    End Sub

    'This function is used to decompress the compressed file means file which is,
    'compressed using above subroutine. Same like above function you need to,
    'pass compressed file path and the location where you want to store,
    'the decompressed file path.
    Sub DecompressFile(CompressedFileName As String, DecompressedFileName As String)
        Using originalFileStream As FileStream = File.Open(CompressedFileName, FileMode.Open)
            Using decompressedFileStream As FileStream = File.Create(DecompressedFileName)

                Using decompressionStream As GZipStream = New GZipStream(originalFileStream, CompressionMode.Decompress)
                    decompressionStream.CopyTo(decompressedFileStream)
                End Using
            End Using
        End Using
    End Sub

End Class
