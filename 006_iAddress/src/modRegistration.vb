' Reads and writes registration and login values as named values under a single Registration key
' path through gReg. It also builds credential strings from the stored logged-in key. Each getter
' trims the stored text, and a missing value reads as empty or as the given default. The logged-in
' key is passed through DecryptCipher and split on a NUL character: the first part is the user and
' the second the password. The GetUserPassword functions format these parts as a query string, an
' array of pairs or a NameValueCollection.
Imports System.Collections.Specialized

Module modRegistration
    '		This module provides system setting management features
    '		through the registry management class for eCAP (iAddress)
    '		that are not tied only to one component (module or form),
    '		but are used with numerous forms or modules within the
    '		application.

#Region "Registry Storage"
    '		These functions provide the Registry storage and retrieval
    '		functions for eCAP (iAddress) and are used to administer
    '		the storage associated with this application, and do so
    '		in a uniform way.

    Public Const SECTION_REGISTRATION As String = "\Registration"

    ''' <summary>
    ''' Value names used inside the Registration key path by the getters and setters below.
    ''' </summary>
    Public Const CONST_KEY As String = "key"
    Public Const CONST_SERIAL As String = "serial"
    Public Const CONST_STARTUPKEYS As String = "startupKeys"
    Public Const CONST_LOGGEDINKEY As String = "loggedInKey"
    Public Const CONST_LOGGEDINMANAGER As String = "loggedInManager"

    Public Const CONST_LASTACTIVEUSER = "lastactiveuser"
    Public Const CONST_LASTACTIVEKEY = "lastactivekey"

    Public Const LAST_REG_REMINDER As String = "LastReg"

    ' EnDis 112623
    Public Const ENCRYPTED_USER_FILE As String = "EncryptedUserFile"


    ''' <summary>
    ''' ANSI entry point; the volume serial comes back through the ByRef lpVolumeSerialNumber
    ''' argument, and the two string buffers must already be allocated to the sizes passed.
    ''' </summary>
    Public Declare Function GetVolumeInformation Lib "kernel32.dll" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Short, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

    ''' <summary>
    ''' An empty result, whether the value is missing or holds only blanks, makes IsRegistered
    ''' return False.
    ''' </summary>
    Public Function GetPassword() As String
        GetPassword = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_KEY, "", True).Trim
    End Function

    Public Sub SavePassword(ByRef value As String) 'TW #78
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_KEY, value)
    End Sub

    Public Function GetSerial() As String
        GetSerial = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_SERIAL, "", True).Trim
    End Function

    Public Sub SaveSerial(ByRef value As String) 'TW #78
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_SERIAL, value)
    End Sub
    Public Function GetStartupKeys() As String
        GetStartupKeys = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_STARTUPKEYS, "", True).Trim
    End Function

    Public Sub SaveStartupKeys(ByRef value As String) 'TW #78
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_STARTUPKEYS, value)
    End Sub

    Public Function GetLoggedInUserKey() As String
        GetLoggedInUserKey = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINKEY, "", True).Trim
    End Function
    Public Function GetLastActiveUserKey() As String
        GetLastActiveUserKey = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LASTACTIVEUSER, "", True).Trim
    End Function
    Public Function GetLastActiveUniqueKey() As String
        GetLastActiveUniqueKey = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LASTACTIVEKEY, "", True).Trim
    End Function
    Public Sub SaveLoggedInUserKey(ByRef value As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINKEY, value)
    End Sub
    Public Sub SaveLastActiveUserKey(ByVal value As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LASTACTIVEUSER, value)
    End Sub
    Public Sub SaveLastActiveUniqueKey(ByVal value As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LASTACTIVEKEY, value)
    End Sub

    ''' <summary>
    ''' Clears the logged-in key and the last active user together, but leaves the last active
    ''' unique key in place.
    ''' </summary>
    Public Sub RemoveLoggedInUserKey()
        gReg.RemoveRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINKEY)
        gReg.RemoveRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LASTACTIVEUSER)

    End Sub

    ''' <summary>
    ''' Stored as yes/no text; a missing value falls back to "NO", which gives False.
    ''' </summary>
    Public Function GetLoggedInManager() As Boolean 'TW #28
        Return YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINMANAGER, "NO", True))
    End Function
    Public Sub SaveLoggedInManager(ByVal value As Boolean)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINMANAGER, BooleanToYesNo(value))
    End Sub
    Public Sub RemoveLoggedInManager()
        gReg.RemoveRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINMANAGER)
    End Sub

    Public Function GetSoftwareCodeString() As String
        Return "WL"
    End Function
    Public Function GetSoftwareCodeInteger() As Integer
        ' Val turns the serial into a Double, and Abs makes a negative serial give the same result
        ' as its positive. The division is not an integer division, and Convert.ToInt32 rounds
        ' half to even. For example, 260 gives 20, and 20 gives about 1.538, which rounds to 2.
        Return Convert.ToInt32(Math.Abs(Val(GetSerialNumber("c:\"))) / 13)
    End Function

    Public Function GetUserPasswordScode() As String
        ' The decrypted key has the form user, NUL, password. With no NUL, x holds one element and
        ' the password parts are empty; the scode is the same "WL" that GetSoftwareCodeString
        ' returns.
        Dim x() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(Chr(0))
        ' The password is sent under both passwd and password. Both values are escaped, so an
        ' "&" or "=" in them stays part of the value.
        Return "user=" & Uri.EscapeDataString(x(0)) & "&passwd=" & Uri.EscapeDataString(If(x.Length > 1, x(1), String.Empty)) & "&password=" & Uri.EscapeDataString(If(x.Length > 1, x(1), String.Empty)) & "&scode=WL"
    End Function


    Public Function GetUserPasswordScodeArray() As String()
        Dim x() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(Chr(0))
        ' Each element is one name=value pair for the caller to join; unlike GetUserPasswordScode,
        ' the values here are not escaped.
        Return New String() {"user=" & x(0), "passwd=" & If(x.Length > 1, x(1), String.Empty), "password=" & If(x.Length > 1, x(1), String.Empty), "scode=WL"}
    End Function

    Public Function GetUserPasswordV5String() As String
        Dim x() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(Chr(0))
        ' Holds only user and passwd, joined as they stand with no escaping; getBearerCodeForHWS
        ' appends this string.
        Return "user=" & x(0) & "&passwd=" & If(x.Length > 1, x(1), String.Empty)
    End Function

    ''118083 added to get password correctly
    Public Function GetUserPasswordV5() As NameValueCollection
        ' The password goes under both passwd and password, as in the query-string form.
        Dim nvc As New NameValueCollection
        Dim x() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(Chr(0))
        nvc.Add("user", x(0))
        nvc.Add("passwd", If(x.Length > 1, x(1), String.Empty))
        nvc.Add("password", If(x.Length > 1, x(1), String.Empty))
        Return nvc
    End Function

    Public Function GetUserV5() As String
        Dim x() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(Chr(0))
        Return x(0)
    End Function
    ''117437 if no password was in the pipe, it is blank.  but the pipe character is still in there.
    Public Function GetPasswordV5() As String
        Dim x() As String = DecryptCipher(GetLoggedInUserKey.ToCharArray).Split(Chr(0))
        ' With no NUL in the decrypted key there is no second element, so an empty string is
        ' returned rather than indexing past the end of x.
        If x.Length <= 1 Then
            Return String.Empty
        End If
        Return x(1)
    End Function

    ''' <summary>
    ''' strDrive is a root path such as "c:\". The result is whatever the call writes into
    ''' VolumeSerialNumber, which starts at 0.
    ''' </summary>
    Public Function GetSerialNumber(ByRef strDrive As String) As Integer
        Dim VolumeNameBuffer As String
        Dim strFileSystemNameBuffer As String
        Dim VolumeSerialNumber As Integer
        Dim nMaximumComponentLength As Integer
        Dim lpFileSystemFlags As Integer

        ' Both buffers are 255 NUL characters; the volume name size is narrowed to Short to match
        ' the declaration.
        VolumeNameBuffer = New String(Chr(0), 255)
        strFileSystemNameBuffer = New String(Chr(0), 255)
        GetVolumeInformation(strDrive, VolumeNameBuffer, Convert.ToInt16(VolumeNameBuffer.Length), VolumeSerialNumber, nMaximumComponentLength, lpFileSystemFlags, strFileSystemNameBuffer, strFileSystemNameBuffer.Length)

        GetSerialNumber = VolumeSerialNumber
    End Function

    Public Function IsRegistered() As Boolean
        Dim strSerialNumber As String
        Dim strPassword As String

        strSerialNumber = GetSerial()
        strPassword = GetPassword()

        ' Both values are trimmed by their getters, so a serial or key of only blanks also counts
        ' as not registered.
        If strSerialNumber.Length = 0 Or strPassword.Length = 0 Then
            IsRegistered = False
        Else
            IsRegistered = True
        End If

    End Function


    ''' <summary>
    ''' The prefix is followed directly by the user/passwd string with no separator; for example, id
    ''' "abc", user u and password p give "BearerWL=abcuser=u&amp;passwd=p", and a blank id gives
    ''' "Beareruser=u&amp;passwd=p".
    ''' </summary>
    Public Function getBearerCodeForHWS(ByVal IAddressCloudId As String) As String
        If Not String.IsNullOrWhiteSpace(IAddressCloudId) Then
            Return "BearerWL=" & IAddressCloudId & GetUserPasswordV5String()
        End If
        Return "Bearer" & GetUserPasswordV5String()
    End Function

#End Region
End Module
