' modSavedLogin: the login keys that FormLogin keeps in the registry, as FormLogin calls them and under
' modRegistration's keys: the logged-in and last-active keys hold "user" NUL "password" enciphered (as GetUserPasswordScode
' and DoLogin read them back), and each user who once signed in online is remembered with the
' serial and key that the login server gave, so that CheckSavedLogin can sign the same user in
' again while the server is unreachable. A user who never signed in online is not remembered.

Module modSavedLogin

    Private Const SECTION_SAVED_USERS As String = "\SavedUsers"

    Public Sub SaveLoggedInUser(ByVal username As String, ByVal password As String)
        SaveLoggedInUserKey((username & Chr(0) & password).EncryptCipher)
    End Sub

    Public Sub SaveLastActiveUser(ByVal username As String, ByVal password As String)
        SaveLastActiveUserKey((username & Chr(0) & password).EncryptCipher)
    End Sub

    ''' <summary>Remembers a user after an online login: password, serial, key and login level.</summary>
    Public Sub AddSavedUser(ByVal username As String, ByVal password As String, ByVal serial As String, ByVal key As String, ByVal loginLevel As Integer)
        Dim value As String = String.Join(Chr(0), {password, serial, key, loginLevel.ToString})
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION & SECTION_SAVED_USERS, username.ToLowerInvariant, value.EncryptCipher)
    End Sub

    ''' <summary>
    ''' Signs a remembered user in without the server. Returns the answer in TryLogin's form
    ''' (NUL serial NUL key) and sets loginLevel, or "" with loginLevel 0 when the user is not
    ''' remembered or the password differs.
    ''' </summary>
    Public Function CheckSavedLogin(ByVal username As String, ByVal password As String, ByRef loginLevel As Integer) As String
        loginLevel = 0
        If String.IsNullOrWhiteSpace(username) Then Return String.Empty
        Dim stored As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION & SECTION_SAVED_USERS, username.ToLowerInvariant, "", True)
        If String.IsNullOrEmpty(stored) Then Return String.Empty
        Dim parts As String() = stored.ToCharArray.DecryptCipher.Split(Chr(0))
        If parts.Length <> 4 OrElse parts(0) <> password Then Return String.Empty
        loginLevel = GetAnyInteger(parts(3))
        Return Chr(0) & parts(1) & Chr(0) & parts(2)
    End Function

End Module
