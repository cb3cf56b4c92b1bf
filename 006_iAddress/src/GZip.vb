' Converts between strings and gzip-compressed bytes or files. Text is encoded with a
' caller-chosen Encoding before compression and decoded with one after, so a read must use the
' same encoding as the write. Whole-file reads go through DecompressGZip, which reads in 4096-byte
' chunks until the stream ends. Header reads use DecompressGZipHeader, which keeps only its first
' read. CompressFile and DecompressFile stream from file to file without building a string.
Imports System.IO
Imports System.IO.Compression
Imports System.Text

Public Class GZip

   Public Function ReadFileToString(fileName As String, encoding As Encoding) As String
      Dim result As String
      Dim decompressVal() As Byte = DecompressGZip(File.ReadAllBytes(fileName))
      result = encoding.GetString(decompressVal)
      Return result
   End Function

   Public Sub WriteStringToFile(fileName As String, inVal As String, encoding As Encoding)
      Dim compressVal() As Byte = CompressGZip(inVal, encoding)
      File.WriteAllBytes(fileName, compressVal)
   End Sub

   Public Function ReadFileHeaderToString(fileName As String, encoding As Encoding) As String
      Dim zip As Byte() = File.ReadAllBytes(fileName)
      Dim decompressVal() As Byte = DecompressGZipHeader(zip)
      Dim result As String
      result = encoding.GetString(decompressVal)
      Return result
   End Function

   Public Shared Function CompressGZip(input As String, encoding As Encoding) As Byte()
      Dim uncompressed As Byte() = encoding.GetBytes(input)
      Using ms As New MemoryStream
         Using stream As New GZipStream(ms, CompressionMode.Compress)
            stream.Write(uncompressed, 0, uncompressed.Length)
         End Using
         ' ToArray is called only after the GZipStream is disposed, because disposing writes the
         ' last compressed block and the gzip trailer into ms. ToArray still works after the
         ' GZipStream has closed ms.
         Return ms.ToArray
      End Using
   End Function

   Private Shared Function DecompressGZip(bytesToDecompress As Byte()) As Byte()
      Using stream As New GZipStream(New MemoryStream(bytesToDecompress), CompressionMode.Decompress)
         Dim buffer(4095) As Byte
         Using ms As New MemoryStream
            Dim n As Integer
            Do
               ' Read returns 0 at the end of the decompressed data, which ends the loop. A short
               ' read of, say, 100 bytes is just appended, and reading continues.
               n = stream.Read(buffer, 0, 4096)
               If n > 0 Then ms.Write(buffer, 0, n)
            Loop Until n <= 0
            Return ms.ToArray
         End Using
      End Using
   End Function

   Private Function DecompressGZipHeader(bytesToDecompress As Byte()) As Byte()
      Using stream As New GZipStream(New MemoryStream(bytesToDecompress), CompressionMode.Decompress)
         Dim buffer(4095) As Byte
         Using ms As New MemoryStream
            ' A single Read returns at most 4096 bytes and may return fewer. For example, with
            ' 10000 decompressed bytes, at most the first 4096 come back.
            Dim n As Integer = stream.Read(buffer, 0, 4096)
            If n > 0 Then ms.Write(buffer, 0, n)
            Return ms.ToArray
         End Using
      End Using
   End Function

   Public Shared Sub CompressFile(OriginalFileName As String, CompressedFileName As String)
      Using sourceFile As FileStream = File.Open(OriginalFileName, FileMode.Open)
         Using destinationFile As FileStream = File.Create(CompressedFileName)
            ' The compression stream is the innermost Using, so it is disposed first and writes
            ' its trailer before destinationFile closes.
            Using compressionStream As GZipStream = New GZipStream(destinationFile, CompressionMode.Compress)
               sourceFile.CopyTo(compressionStream)
            End Using
         End Using
      End Using
   End Sub

   Public Sub DecompressFile(CompressedFileName As String, DecompressedFileName As String)
      Using sourceFile As FileStream = File.Open(CompressedFileName, FileMode.Open)
         Using destinationFile As FileStream = File.Create(DecompressedFileName)
            Using decompressionStream As GZipStream = New GZipStream(sourceFile, CompressionMode.Decompress)
               decompressionStream.CopyTo(destinationFile)
            End Using
         End Using
      End Using
   End Sub

End Class
