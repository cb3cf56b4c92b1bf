' Stand-in for the outside security library (FLGSecurity) that the program uses for its automation key,
' the sign-in key cipher and the security token that it posts to its servers. The library can't be had.
' It never accepts an automation key: ValidAuthenticationKey answers None for every key, so the licence
' and automation checks of the program stay in force. The ciphers are a plain reversible encoding
' (Base64 of UTF-8) of this stand-in's own choosing, not the library's.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text

Public NotInheritable Class FLGSecurity

    ' Invalid is an interactive user (a login that isn't an automation key); Valid an accepted automation key.
    Public Enum AutomationMode
        None = 0
        Invalid = 1
        Valid = 2
    End Enum

    Private Sub New()
    End Sub

    Private Shared ReadOnly Property KeyFile As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "FLGSecurity", "automation.key")
        End Get
    End Property

    ' No key syntax on the command line is known to this stand-in; the program then reads the key file.
    Public Shared Function PullAuthenticationKeyFromCommandLineArgs(ByVal args As List(Of String)) As String
        Return String.Empty
    End Function

    Public Shared Function GetValidMachineID() As String
        Return Environment.MachineName
    End Function

    Public Shared Sub WriteAuthenticationKeyFile(ByVal machineID As String, ByVal key As String)
        Directory.CreateDirectory(Path.GetDirectoryName(KeyFile))
        File.WriteAllLines(KeyFile, {machineID, key})
    End Sub

    ' The key written for this machine, or "" where there is none.
    Public Shared Function ReadAuthenticationKeyFile() As String
        If Not File.Exists(KeyFile) Then Return String.Empty
        Dim lines As String() = File.ReadAllLines(KeyFile)
        If lines.Length < 2 OrElse lines(0) <> GetValidMachineID() Then Return String.Empty
        Return lines(1)
    End Function

    ' The licence side of the library can't be had: no key is ever accepted.
    Public Shared Function ValidAuthenticationKey(ByVal key As String, ByVal quiet As Boolean) As AutomationMode
        Return AutomationMode.None
    End Function

    Public Shared Function ValidateAuthenticationKeyOnly(ByVal key As String) As String
        Return String.Empty
    End Function

    Public Shared Function AES_Encrypt(ByVal text As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(text))
    End Function

    Public Shared Function AES_Decrypt(ByVal text As String) As String
        Try
            Return Encoding.UTF8.GetString(Convert.FromBase64String(text))
        Catch ex As FormatException
            Return String.Empty
        End Try
    End Function

End Class

Public Module FLGSecurityCipher

    <Extension()>
    Public Function EncryptCipher(ByVal text As String) As String
        Return FLGSecurity.AES_Encrypt(text)
    End Function

    <Extension()>
    Public Function DecryptCipher(ByVal chars As Char()) As String
        Return FLGSecurity.AES_Decrypt(New String(chars))
    End Function

End Module
