Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography


Public NotInheritable Class Simple3Des
    Private TripleDes As TripleDESCryptoServiceProvider

    Private Function TruncateHash _
    (ByVal key As String,
    ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key.  
        Dim keyBytes() As Byte = Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash.  
        ReDim Preserve hash(length - 1)
        Return hash
    End Function
    Sub New(ByVal key As String)
        ' Initialize the crypto provider.
        TripleDes = New TripleDESCryptoServiceProvider
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub
    Public Function EncryptData _
    (ByVal plaintext As String) As Byte()

        ' Convert the plaintext string to a byte array.  
        Dim plaintextBytes() As Byte
        plaintextBytes = Encoding.Unicode.GetBytes(plaintext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the encoder to write to the stream.
        Dim encStream As New CryptoStream(ms,
            TripleDes.CreateEncryptor,
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()

        ' Return the encrypted byte array.
        Return ms.ToArray()
    End Function

    ' Decrypt the byte array.  
    Public Function DecryptData _
    (ByVal encryptedBytes() As Byte) As String

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the decoder to write to the stream.
        Dim decStream As New CryptoStream(ms,
            TripleDes.CreateDecryptor,
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        ' Convert the plaintext stream to a string.  
        Return Encoding.Unicode.GetString(ms.ToArray())
    End Function

    ' Decrypt the encrypted string.  
    Public Function DecryptData _
    (ByVal encryptedtext As String) As String

        ' Convert the ciphertext string into a byte array.  
        Dim encryptedBytes() As Byte

        encryptedBytes = Convert.FromBase64String(encryptedtext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the decoder to write to the stream.
        Dim decStream As New CryptoStream(ms,
            TripleDes.CreateDecryptor,
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        ' Convert the plaintext stream to a string.  
        Return Encoding.Unicode.GetString(ms.ToArray())
    End Function

End Class
