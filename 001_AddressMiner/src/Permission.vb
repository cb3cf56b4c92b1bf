' Wraps Windows API calls that report on the running process and user: whether the user is an
' administrator, whether the process runs under WOW64, and the user's name joined to the account's
' domain. Each public method stands alone and keeps no state between calls, calling the system
' DLLs directly through Declare statements. GetUserInformation makes two calls in order, reading
' the user name first because the account lookup needs it.
Imports System
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports  System.Security.Principal


Friend Class Permission

    ''' <summary>
    ''' The alias binds by ordinal 680 rather than by name; the result is nonzero for an
    ''' administrator, which isAdmin turns into True.
    ''' </summary>
    Private Declare Function IsUserAnAdmin Lib "Shell32" Alias "#680" () As Int16

    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Private Declare Function LookupAccountName Lib "advapi32.dll" Alias "LookupAccountNameA" (ByRef lpSystemName As String, ByVal lpAccountName As String, ByVal sid As Byte(), ByRef cbSid As Integer, ByVal ReferencedDomainName As String, ByRef cbReferencedDomainName As Integer, ByRef peUse As Integer) As Integer
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef pTo As Object, ByRef uFrom As Object, ByVal lSize As Integer)
    Private Declare Function GetCurrentProcess Lib "kernel32" () As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function OpenProcessToken Lib "advapi32.dll" (ByVal ProcessHandle As Integer, ByVal DesiredAccess As Integer, ByRef TokenHandle As Integer) As Integer
    Private Declare Function GetTokenInformation Lib "advapi32.dll" (ByVal TokenHandle As Integer, ByVal TokenInformationClass As Integer, ByRef TokenInformation As Object, ByVal TokenInformationLength As Integer, ByRef ReturnLength As Integer) As Integer
    Private Declare Function ConvertSidToStringSid Lib "advapi32.dll" Alias "ConvertSidToStringSidA" (ByVal lpSid As Integer, ByRef lpString As Integer) As Integer
    Private Declare Function LocalFree Lib "kernel32" (ByVal hMem As Integer) As Integer
    Private Declare Function lstrlen Lib "kernel32" Alias "lstrlenA" (ByVal lpString As Integer) As Integer

    Private Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer
    Private Declare Function GetModuleHandle Lib "kernel32" Alias "GetModuleHandleA" (ByVal lpModuleName As String) As Integer
    Private Declare Function IsWow64Process Lib "kernel32" (ByVal hProc As Integer, ByRef bWow64Process As Boolean) As Integer


    Private Const TOKEN_READ As Integer = 131080


    Public Function isAdmin() As Boolean
        Return IsUserAnAdmin() <> 0
    End Function


    ''' <summary>
    ''' Looks up the IsWow64Process export with GetProcAddress first, because calling a Declare
    ''' whose export is absent throws at the call. When the export is missing or the call writes
    ''' nothing, the False set at the start is returned. True comes back only for a 32-bit process
    ''' running under WOW64, so a 64-bit process gets False.
    ''' </summary>
    Public Function Is64bit() As Boolean

        Dim eleHandle, retVal As Integer
        Dim i As Boolean = False
        Dim strProcAddr As String = "IsWow64Process"

        eleHandle = GetModuleHandle("kernel32")
        retVal = GetProcAddress(eleHandle, strProcAddr)

        If retVal > 0 Then
            IsWow64Process(GetCurrentProcess(), i)
        End If
        Return i
    End Function


    ''' <summary>
    ''' Returns the user name and the account's domain joined by a bar, as U|D; when the lookup
    ''' fails nothing follows the bar, giving U|.
    ''' </summary>
    Public Function GetUserInformation() As String

        Dim retString As String
        Dim vreturned As Object
        Dim lpSystemName, domain, userbuf, sidString As String
        Dim cbName, cbDomain, cbSid, peUse As Integer
        Dim sidbytes(255) As Byte

        lpSystemName = New String(Chr(32), 255)
        cbDomain = 255
        domain = New String(Chr(32), 255)
        cbSid = 255
        userbuf = String.Empty
        sidString = String.Empty
        cbName = 255

        userbuf = New String(vbNullChar, 100)
        cbName = 100


        GetUserName(userbuf, cbName)
        ' Cuts the buffer at the first null; if GetUserName fails the buffer stays all nulls,
        ' InStr gives 1 and the name becomes empty.
        userbuf = Left(userbuf, InStr(userbuf, vbNullChar) - 1)
        sidString = sidString & userbuf & "|"

        Dim lpSystemNameString As String
        lpSystemNameString = vbNullString

        ' The domain name is written into the lpSystemName buffer, 255 characters long as cbDomain
        ' states, and the SID into the 256-byte sidbytes with cbSid 255.
        vreturned = LookupAccountName(lpSystemNameString, userbuf, sidbytes, cbSid, lpSystemName, cbDomain, peUse)

        If vreturned <> 0 Then
            ' The domain is appended only on success, as the buffer holds it, with no trimming.
            sidString = sidString & lpSystemName
        End If


        retString = sidString

        Return retString

    End Function


End Class
