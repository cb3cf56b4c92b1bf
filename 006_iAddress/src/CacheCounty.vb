Option Compare Text
Option Strict Off
Imports System.IO

''' <summary>
''' Prepares the delcounty data files and looks up county zips in a caller-supplied map keyed by
''' upper-cased zip.
''' </summary>
Public Class CacheCounty

#Region "Properties"
    'County
    Private _CountyZips As String
    Public Property CountyZips() As String
        Get
            Return _CountyZips
        End Get
        Set(ByVal value As String)
            _CountyZips = value
        End Set
    End Property


#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns an empty string when the files are ready, otherwise an error message. No signature
    ''' is passed, so the one read from the file becomes the reference.
    ''' </summary>
    Public Function OpenData(ByVal usDataPath As String) As String
        Return OpenProtected(usDataPath)
    End Function

    ''' <summary>
    ''' An unknown zip returns an empty string, the same as an entry whose CountyZips is empty.
    ''' </summary>
    Public Function FindCounty(ByVal zip As String, ByRef cacheCountyMap As Dictionary(Of String, CacheCounty)) As String
        Dim lookupKey = (zip).ToUpper
        Dim result As CacheCounty = Nothing
        If cacheCountyMap.TryGetValue(lookupKey, result) Then
            Return result.CountyZips
        Else
            Return String.Empty
        End If
    End Function


    Public Sub ClearMap(ByRef cacheCountyMap As Dictionary(Of String, CacheCounty))
        cacheCountyMap.Clear()
    End Sub

    ''' <summary>
    ''' These file constants have been set to match the DBE Api constants.  Do not 
    ''' adjust them unless you really need to!
    ''' </summary>
    Const DBE_BUFFREAD As Integer = 16384
    ''' <summary>
    ''' Used to build the .fsc and .fsu paths. The .fsc name built from it must match the literal
    ''' "delcounty.fsc" path, so that both steps use one file.
    ''' </summary>
    Private Const COUNTY_FILENAME As String = "delcounty"
    ''' <summary>
    ''' Set this value to the number of signature characters you wish to save as match criteria
    ''' </summary>
    Const MAXSIGLENGTH As Integer = 128
#End Region

#Region "Private Functions"
    Private signature As String
    Private signatureLength As Integer
    Private Function OpenProtected(ByVal filePath As String, Optional ByVal pSignature As String = "") As String
        OpenProtected = ""    'exit of function with empty string on success

        Dim fileName As String = Path.Combine(filePath, "delcounty.fsc")
        Dim fseFileName As String
        Dim destFileName As String
        Dim itemSignature As String

        fseFileName = Path.Combine(filePath, "delcounty.fse")

        'if the file has not been encrypted or is the same as the encrypted file then uncompress it.
        If Not NewerFile(fseFileName, fileName) Then
            Dim compFileName As String = fseFileName
            If Not FileUncompress(compFileName, fileName, True) Then Return "Failed Uncompressing Unencrypted file."
        End If

        'Now test that the data has not been corrupted by comparing signatures from the last file loaded.
        Try
            Using fs = New FileStream(fseFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim buffer(0 To 0 + MAXSIGLENGTH - 1) As Byte
                fs.Read(buffer, 0, MAXSIGLENGTH)
                ' Masking again with 0x55 undoes the mask, so the signature is the first 128 bytes
                ' of the decompressed data. A shorter file leaves zero bytes, which the trim
                ' removes.
                BogusEncrypt(buffer, MAXSIGLENGTH)
                itemSignature = System.Text.Encoding.ASCII.GetString(buffer).TrimEnd(Chr(0))
                signatureLength = itemSignature.Length + 1      'the length of the signature
                'if provided sig then test against it
                If String.IsNullOrEmpty(pSignature) Then
                    signature = itemSignature
                    pSignature = signature
                ElseIf pSignature <> itemSignature Then
                    Return String.Format("Data Files Corrupt {0}", fseFileName)
                End If
            End Using
        Catch ex As IOException
            Return String.Format("Missing Data File {0}", fseFileName)
        End Try

        destFileName = Path.Combine(filePath, String.Format("{0}.fsc", COUNTY_FILENAME))
        Dim fsuFileName = Path.Combine(filePath, String.Format("{0}.fsu", COUNTY_FILENAME))
        'If the uncompressed file exists and is newer than the compressed file, then OK else uncompress it
        If Not NewerFile(fsuFileName, destFileName) OrElse Not NewerFile(destFileName, fileName) Then
            ' Writes delcounty.fsu unmasked from delcounty.fsc, so its first 128 bytes must equal
            ' the signature taken from .fse.
            If Not FileUncompress(fsuFileName, destFileName, False) Then Return "delcounty failed to uncompress." 'uncompress the appropriate file
        End If

        'finally test results
        Try
            Using fs2 As New FileStream(fsuFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim buffer(0 To MAXSIGLENGTH - 1) As Byte
                fs2.Read(buffer, 0, MAXSIGLENGTH)
                Dim sigToBeCompared As String = System.Text.Encoding.ASCII.GetString(buffer).TrimEnd(Chr(0))
                If pSignature <> sigToBeCompared Then Return "Signature mismatch."
            End Using
        Catch ex As IOException
            Return String.Format("Missing Index File {0}", fsuFileName)
        End Try
    End Function

    ''' <summary>
    ''' True only when both files exist and the first was written at the same time as, or after, the
    ''' second.
    ''' </summary>
    Private Function NewerFile(filename As String, oldFilename As String) As Boolean
        If File.Exists(filename) = False Then Return False                     'file not found so need to create new one
        If File.Exists(oldFilename) = False Then Return False           'file not found so need to create new one
        ' see if the two file times are newer
        Return Date.Compare(File.GetLastWriteTime(filename), File.GetLastWriteTime(oldFilename)) >= 0
    End Function

    ''' <summary>
    ''' The first argument is the output file, which is created or truncated. Any exception returns
    ''' False and can leave a partly written output.
    ''' </summary>
    Private Function FileUncompress(destFileName As String, srcFileName As String, encrypt As Boolean) As Boolean
        Dim retValue As Boolean = True

        Try
            Using fsIn As New FileStream(srcFileName, FileMode.Open, FileAccess.Read)
                Using zipStream As New System.IO.Compression.GZipStream(fsIn, System.IO.Compression.CompressionMode.Decompress)
                    ' Builds the output stream from the result from the Compression Stream
                    Using outputStream As New FileStream(destFileName, FileMode.Create, FileAccess.Write)
                        Dim buffer(DBE_BUFFREAD - 1) As Byte
                        Dim totalBytesRead As Integer
                        Do
                            totalBytesRead = zipStream.Read(buffer, 0, buffer.Length)
                            If totalBytesRead > 0 Then
                                If encrypt Then BogusEncrypt(buffer, totalBytesRead)
                                outputStream.Write(buffer, 0, totalBytesRead)
                            End If
                        Loop Until totalBytesRead <= 0
                    End Using
                End Using
            End Using
        Catch ex As Exception
            retValue = False
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' XOR with 0x55 is its own inverse: 0x41 becomes 0x14, and masking again turns it back into
    ''' 0x41.
    ''' </summary>
    Private Sub BogusEncrypt(ByVal buffer() As Byte, ByVal length As Integer)
        For i = 0 To length - 1
            buffer(i) = buffer(i) Xor &H55
        Next
    End Sub

#End Region

#Region "Data Validation Functions"

#End Region

End Class
