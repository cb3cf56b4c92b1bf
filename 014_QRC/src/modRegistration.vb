' Stores and reads registration and login values as text entries in one registry section,
' SECTION_IADDRESS plus \Registration, through the shared gReg object, and builds login strings
' from the stored user key. Every text getter passes an empty default and trims the result, while
' the manager flag goes through YesNoToBoolean and BooleanToYesNo. The credential builders share
' one path: read the logged-in key, hand its characters to DecryptCipher, split the plain text at
' a NUL into user and password, then format the pair as a query string, an array, a collection or
' a bearer code. A volume serial from the Win32 call feeds the numeric software code.
Option Strict Off
Option Explicit On

Module modRegistration
    ''' <summary>
    ''' Every registration value lives under this path plus SECTION_REGISTRATION; the two base parts
    ''' are joined at compile time.
    ''' </summary>
    Public Const SECTION_IADDRESS As String = REGISTRY_BASE_PATH & REGISTRY_APP_SECTION
    Public Const SECTION_REGISTRATION As String = "\Registration"
    Public Const CONST_KEY As String = "key"
    Public Const CONST_SERIAL As String = "serial"
    Public Const CONST_STARTUPKEYS As String = "startupKeys"
    Public Const CONST_LOGGEDINKEY As String = "loggedInKey"
    Public Const CONST_LOGGEDINMANAGER As String = "loggedInManager"
    Public Const CONST_LASTACTIVEUSER As String = "lastactiveuser"
    Public Const CONST_LASTACTIVEKEY As String = "lastactivekey"

    Public Const LAST_REG_REMINDER As String = "LastReg"
    Public Const ENCRYPTED_USER_FILE As String = "EncryptedUserFile"

    ''' <summary>
    ''' ANSI entry point of the Win32 volume query; the name buffers go in as pre-filled strings,
    ''' and the serial, maximum component length and flags come back through the ByRef Integers.
    ''' </summary>
    Declare Function GetVolumeInformation Lib "kernel32.dll" Alias "GetVolumeInformationA" (
    ByVal lpRootPathName As String,
    ByVal lpVolumeNameBuffer As String,
    ByVal nVolumeNameSize As Short,
    ByRef lpVolumeSerialNumber As Integer,
    ByRef lpMaximumComponentLength As Integer,
    ByRef lpFileSystemFlags As Integer,
    ByVal lpFileSystemNameBuffer As String,
    ByVal nFileSystemNameSize As Integer) As Integer

    Public Function GetPassword() As String
        ' A missing value yields the empty default, and Trim strips surrounding whitespace, so
        ' IsRegistered treats a whitespace-only value as absent.
        Return gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_KEY, "", True).Trim
    End Function

    Public Sub SavePassword(ByRef value As String)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_KEY, value)
    End Sub

    Public Function GetSerial() As String
        Return gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_SERIAL, "", True).Trim
    End Function

    Public Sub SaveSerial(ByRef value As String)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_SERIAL, value)
    End Sub

    Public Function GetStartupKeys() As String
        Return gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_STARTUPKEYS, "", True).Trim
    End Function

    Public Sub SaveStartupKeys(ByRef value As String)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_STARTUPKEYS, value)
    End Sub

    Public Function GetLoggedInUserKey() As String
        Return gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LOGGEDINKEY, "", True).Trim
    End Function

    Public Function GetLastActiveUserKey() As String
        Return gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LASTACTIVEUSER, "", True).Trim
    End Function
    Public Function GetLastActiveUniqueKey() As String
        Return gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LASTACTIVEKEY, "", True).Trim
    End Function
    Public Sub SaveLoggedInUserKey(ByRef value As String)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LOGGEDINKEY, value)
    End Sub

    Public Sub SaveLastActiveUserKey(ByVal value As String)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LASTACTIVEUSER, value)
    End Sub
    Public Sub SaveLastActiveUniqueKey(ByVal value As String)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LASTACTIVEKEY, value)
    End Sub

    ''' <summary>
    ''' Clears the logged-in key and the last active user, but leaves the last active unique key and
    ''' the manager flag in place.
    ''' </summary>
    Public Sub RemoveLoggedInUserKey()
        gReg.RemoveRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LOGGEDINKEY)
        gReg.RemoveRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LASTACTIVEUSER)
    End Sub

    Public Function GetLoggedInManager() As Boolean
        ' A missing value defaults to the text NO before conversion, so an absent flag reads as
        ' False.
        Return YesNoToBoolean(gReg.ReadRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LOGGEDINMANAGER, "NO", True))
    End Function

    Public Sub SaveLoggedInManager(ByVal value As Boolean)
        gReg.WriteRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LOGGEDINMANAGER, BooleanToYesNo(value))
    End Sub

    Public Sub RemoveLoggedInManager()
        gReg.RemoveRegistryKey(SECTION_IADDRESS & SECTION_REGISTRATION, CONST_LOGGEDINMANAGER)
    End Sub

    Public Function GetSoftwareCodeString() As String
        ' Same code that the login builders append as scode.
        Return "WL"
    End Function

    Public Function GetSoftwareCodeInteger() As Integer
        Dim rootdrive As String
        rootdrive = "c:\"
        Dim code As Integer
        ' Val turns the serial into a Double, Math.Abs drops its sign, and the division stays
        ' floating point until the Integer assignment rounds it; a serial of -27 gives 27, then
        ' 2.077, then 2.
        code = Math.Abs(Val(GetSerialNumber(rootdrive))) / 13
        Return code
    End Function

    Public Function GetUserPasswordScode() As String
        Dim a As String = GetLoggedInUserKey()
        Dim userPassword() As String
        ' DecryptCipher receives the stored key as a character array and returns the plain text
        ' that is split below.
        a = DecryptCipher(a.ToCharArray)

        ' The decrypted key holds the user name and password separated by a NUL character. If
        ' there is no NUL, the password is empty.
        userPassword = a.Split(CChar(vbNullChar))
        Dim password As String = If(userPassword.Length > 1, userPassword(1), String.Empty)

        ' Each part is URL-escaped with Uri.EscapeDataString, so a user a b becomes a%20b; the
        ' password is sent twice, under passwd and password.
        Return "user=" & Uri.EscapeDataString(userPassword(0)) & "&passwd=" & Uri.EscapeDataString(password) & "&password=" & Uri.EscapeDataString(password) & "&scode=WL"
    End Function
    Public Function GetUserPasswordScodeArray() As String()
        ' returns the hws login string to generate token string for the end point call
        Dim a As String = GetLoggedInUserKey()

        Dim userPassword() As String

        a = DecryptCipher(a.ToCharArray)

        ' Split always returns at least one element, so element 0 exists even when the key holds
        ' no NUL.
        userPassword = a.Split(CChar(vbNullChar))
        Dim password As String = If(userPassword.Length > 1, userPassword(1), String.Empty)


        ' Four name=value pieces with no escaping and no ampersands; joining them is left to the
        ' caller.
        Return {"user=" & userPassword(0), "passwd=" & password, "password=" & password, "scode=WL"}

    End Function
    Public Function GetUserPasswordV5String() As String
        ' returns a generic string containing user id and password to be appended to any json call

        Dim a As String = GetLoggedInUserKey()
        Dim userPassword() As String
        a = DecryptCipher(a.ToCharArray)

        userPassword = a.Split(CChar(vbNullChar))


        ' Unlike GetUserPasswordScode, neither part is escaped here, and the password appears only
        ' under passwd.
        Return "user=" & userPassword(0) & "&passwd=" & If(userPassword.Length > 1, userPassword(1), String.Empty)

    End Function
    ''' <summary>
    ''' Gives the same user and password as a name/value collection, with the password stored under
    ''' both passwd and password.
    ''' </summary>
    Public Function GetUserPasswordV5() As Specialized.NameValueCollection
        Dim result As New Specialized.NameValueCollection

        Dim a As String = GetLoggedInUserKey()
        Dim userPassword() As String

        a = DecryptCipher(a.ToCharArray)

        userPassword = a.Split(CChar(vbNullChar))
        Dim password As String = If(userPassword.Length > 1, userPassword(1), String.Empty)

        result.Add("user", userPassword(0))
        result.Add("passwd", password)
        result.Add("password", password)

        Return result

    End Function
    Public Function GetUserV5() As String

        Dim a As String = GetLoggedInUserKey()
        Dim userPassword() As String

        a = DecryptCipher(a.ToCharArray())

        userPassword = a.Split(CChar(vbNullChar))

        ' Only the text before the first NUL is returned; anything after it is dropped.
        Return userPassword(0)

    End Function
    Public Function GetPasswordV5() As String

        Dim a As String = GetLoggedInUserKey()
        Dim userPassword() As String

        a = DecryptCipher(a.ToCharArray)

        userPassword = a.Split(CChar(vbNullChar))

        ' A key with no NUL separator gives an empty password.
        If userPassword.Length > 1 Then
            Return userPassword(1)
        Else
            Return String.Empty
        End If


    End Function

    ''' <summary>
    ''' strDrive must be a root path with its trailing backslash, such as c:\, for the volume query
    ''' to accept it.
    ''' </summary>
    Public Function GetSerialNumber(ByRef strDrive As String) As Integer
        Dim VolSerialNumber As Integer
        Dim MacComLen As Integer

        Dim VolFlags As Integer
        ' 255 NUL characters give the API room to write the volume and file system names, which
        ' are then discarded.
        Dim VolNameBuffer As String = New String(Chr(0), 255)
        Dim FileSystemNameBuff As String = New String(Chr(0), 255)
        Dim n As Integer

        n = GetVolumeInformation(strDrive, VolNameBuffer, CShort(VolNameBuffer.Length), VolSerialNumber, MacComLen, VolFlags, FileSystemNameBuff, FileSystemNameBuff.Length)

        ' The return code n is not inspected; the result is whatever the call left in
        ' VolSerialNumber, which starts at 0.
        GetSerialNumber = VolSerialNumber

    End Function

    Public Function IsRegistered() As Boolean
        Dim regSerial As String
        Dim regPwd As String

        regSerial = GetSerial()

        regPwd = GetPassword()

        ' Or evaluates both sides; registration needs both a non-empty serial and a non-empty
        ' password after trimming.
        If regSerial.Length = 0 Or regPwd.Length = 0 Then
            IsRegistered = False
        Else
            IsRegistered = True
        End If
    End Function
    ''' <summary>
    ''' The user string is appended straight after the id or the word Bearer with no separator; for
    ''' id abc, user u and password p the result is BearerWL=abcuser=u&amp;passwd=p, and for a blank
    ''' or whitespace-only id it is Beareruser=u&amp;passwd=p.
    ''' </summary>
    Public Function getBearerCodeForHWS(ByVal IAddressCloudId As String) As String
        If Not String.IsNullOrWhiteSpace(IAddressCloudId) Then
            Return "BearerWL=" & IAddressCloudId & GetUserPasswordV5String()
        Else
            Return "Bearer" & GetUserPasswordV5String()
        End If

    End Function
End Module
