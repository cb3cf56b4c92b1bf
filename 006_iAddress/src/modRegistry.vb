' Declares Win32 registry constants, predefined root key handles and ANSI advapi32 entry points,
' plus a few helpers for registry values. Savekey works through the raw handle API. The other
' helpers use My.Computer.Registry with full key names, built by joining a root name such as
' "HKEY_LOCAL_MACHINE\" with a subkey path. Those helpers read integers or strings with a fallback
' default, and raise a DWORD only when the stored value is smaller.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Security.AccessControl

Module modRegistry


    'Enumerated DataType constants
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005

    'Registry Function Return Values
    Public Const ERROR_SUCCESS As Short = 0

    'Accessttype constants
    Private Const KEY_WOW64_64KEY As Integer = &H100
    Private Const KEY_WOW64_32KEY As Integer = &H200

    ''' <summary>
    ''' Win32 error codes that the Reg functions return; ERROR_SUCCESS, which is 0, is the only
    ''' success code.
    ''' </summary>
    Public Const ERROR_BADDB As Short = 1009
    Public Const ERROR_BADKEY As Short = 1010
    Public Const ERROR_CANTOPEN As Short = 1011
    Public Const ERROR_CANTREAD As Short = 1012
    Public Const ERROR_CANTWRITE As Short = 1013
    Public Const ERROR_OUTOFMEMORY As Short = 14
    Public Const ERROR_INVALID_PARAMETER As Short = 87
    Public Const ERROR_ACCESS_DENIED As Short = 5

    'Storage values for Create and open functions
    Public Const REG_OPTION_BACKUP_RESTORE As Short = 4
    ''' <summary>
    ''' A volatile key is kept only in memory and does not survive a restart; non-volatile keys are
    ''' written to disk.
    ''' </summary>
    Public Const REG_OPTION_VOLATILE As Short = 1
    Public Const REG_OPTION_NON_VOLATILE As Short = 0

    'Access mode attributes
    Public Const STANDARD_RIGHTS_ALL As Integer = &H1F0000       'requires vista sdk
    Public Const SYNCHRONIZE As Integer = &H100000

    Public Const READ_CONTROL As Integer = &H20000

    Public Const STANDARD_RIGHTS_READ As Integer = &H20000
    Public Const STANDARD_RIGHTS_WRITE As Integer = &H20000

    Public Const KEY_CREATE_LINK As Integer = &H20
    Public Const KEY_CREATE_SUB_KEY As Integer = &H4
    Public Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Public Const KEY_NOTIFY As Integer = &H10

    Public Const KEY_QUERY_VALUE As Integer = &H1
    Public Const KEY_SET_VALUE As Integer = &H2
    'If the function creates the key, the return value is REG_CREATED_NEW_KEY. If the function opens the key, the return value is REG_OPENED_EXISTING_KEY.

    Public Const REG_CREATED_NEW_KEY As Integer = &H1           '// New Registry Key created
    Public Const REG_OPENED_EXISTING_KEY As Integer = &H2           '// Existing Key opened
    ''' <summary>
    ''' Value type codes passed as lpType or dwType to the query and set functions; REG_DWORD and
    ''' REG_DWORD_LITTLE_endIAN are the same code.
    ''' </summary>
    Public Const REG_NONE As Short = (0)                               '// No value type
    Public Const REG_SZ As Short = (1)                               '// Unicode nul terminated string
    Public Const REG_EXPAND_SZ As Short = (2)                               '// Unicode nul terminated string
    '// (with environment variable references)
    Public Const REG_BINARY As Short = (3)                               '// Free form binary
    Public Const REG_DWORD As Short = (4)                               '// 32-bit number
    Public Const REG_DWORD_LITTLE_endIAN As Short = (4)                               '// 32-bit number (same as REG_DWORD)
    Public Const REG_DWORD_BIG_endIAN As Short = (5)                               '// 32-bit number
    Public Const REG_link As Short = (6)                               '// Symbolic link (UNICODE)
    Public Const REG_MULTI_SZ As Short = (7)                               '// Multiple Unicode strings
    Public Const REG_RESOURCE_LIST As Short = (8)                               '// Resource list in the resource_MAP
    '// section of the registry
    Public Const REG_FULL_RESOURCE_DESCRIPTOR As Short = (9)                               '// Resource list in the
    '// hardware description
    Public Const REG_RESOURCE_REQUIREMENTS_LIST As Short = (10)
    ''' <summary>
    ''' The two 32-bit halves of a 64-bit count of 100-nanosecond intervals since 1601, as returned
    ''' for a key's last write time by RegQueryInfoKey.
    ''' </summary>
    Public Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' Each "A" alias is the ANSI form, so String arguments are marshalled as ANSI text; handles
    ''' are 32-bit Integers, and new handles come back through ByRef phkResult.
    ''' </summary>
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Public Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Public Declare Function RegConnectRegistry Lib "advapi32.dll" Alias "RegConnectRegistryA" (ByVal lpMachinename As String, ByVal hKey As Integer, ByRef phkResult As Integer) As Integer
    Public Declare Function RegEnumKey Lib "advapi32.dll" Alias "RegEnumKeyA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpname As String, ByRef ByValcbname As Integer) As Integer
    Public Declare Function RegEnumvalue Lib "advapi32.dll" Alias "RegEnumvalueA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbvaluename As Integer, ByVal lpreserved As Integer, ByRef lptype As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegFlushKey Lib "advapi32" (ByVal hKey As Integer) As Integer
    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Public Declare Function RegQueryvalue Lib "advapi32.dll" Alias "RegQueryvalueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal lpvalue As String, ByRef lpcbvalue As Object) As Integer
    Public Declare Function RegQueryvalueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpreserved As Integer, ByRef lptype As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer

    Public Declare Function RegSetvalue Lib "advapi32.dll" Alias "RegSetvalueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegSetvalueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Object, ByVal cbData As Integer) As Integer
    ''' <summary>
    ''' Two typed declarations of the same export, RegSetValueExA: one passes the data as a string
    ''' buffer and the other passes an Integer by reference for DWORD data.
    ''' </summary>
    Public Declare Function RegSetValueExString Lib "advapi32.dll" Alias "RegSetvalueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpvalue As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetvalueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpvalue As Integer, ByVal cbData As Integer) As Integer
    Public Declare Function RegQueryInfoKey Lib "advapi32.dll" Alias "RegQueryInfoKeyA" (ByVal hKey As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByVal lpreserved As Integer, ByRef lpcSubKeys As Integer, ByRef lpcbMaxSubKeyLen As Integer, ByRef lpcbMaxClassLen As Integer, ByRef lpcValues As Integer, ByRef lpcbMaxValueNameLen As Integer, ByRef lpcbMaxValueLen As Integer, ByRef lpcbSecurityDescriptor As Integer, ByRef lpftLastWriteTime As FILETIME) As Integer


    ''' <summary>
    ''' RegCreateKey opens the key if it exists and creates it if not; the handle is closed straight
    ''' away, so the only lasting effect is that the key exists.
    ''' </summary>
    Public Sub Savekey(ByRef hKey As Integer, ByRef strPath As String)

        Dim hNewKey As Integer 'handle To the New Key
        RegCreateKey(hKey, strPath, hNewKey)
        RegCloseKey(hNewKey) 'close the key
    End Sub


    ''' <summary>
    ''' hKeyStr and strPath are joined as they stand, so one of them must supply the backslash, as
    ''' in "HKEY_CURRENT_USER\" and "Software\X". A missing value returns default_Renamed.
    ''' </summary>
    Public Function GetRegistryInteger_NON_IADDRESS(ByRef hKeyStr As String, ByRef strPath As String, ByRef strValue As String, ByRef default_Renamed As Integer) As Integer
        Dim myvalue As Integer
        myvalue = CInt(My.Computer.Registry.GetValue(hKeyStr & strPath, strValue, default_Renamed))
        Return myvalue
    End Function

    Public Function GetRegistryString_NON_IADDRESS(ByRef hKey As Integer, ByRef strPath As String, ByRef strValue As String, ByRef default_Renamed As String) As String
        GetRegistryString_NON_IADDRESS = GetString_NON_IADDRESS(hKey, strPath, strValue)

        ' An empty stored string is treated the same as an absent value, and default_Renamed is
        ' returned.
        If GetRegistryString_NON_IADDRESS = "" Then
            ' if not available, then return the default value
            GetRegistryString_NON_IADDRESS = default_Renamed
        End If

    End Function
    Public Function GetString_NON_IADDRESS(ByVal hKey As Integer, ByVal strPath As String, ByVal strValue As String) As String
        ' The lookup is always rooted at HKEY_LOCAL_MACHINE; a missing value yields "", which
        ' GetRegistryString_NON_IADDRESS turns into its default.
        GetString_NON_IADDRESS = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & strPath, strValue, ""))
    End Function
    Public Sub SaveDwordIfValueLessThan_NON_IADDRESS(ByVal hKeystr As String, ByVal strPath As String, ByVal strValueName As String, ByVal lData As Integer)
        'see if current value is less than the value found on disk
        If CInt(My.Computer.Registry.GetValue(hKeystr & strPath, strValueName, lData)) < lData Then
            ' replace the current value with the value that is found in the file.
            My.Computer.Registry.SetValue(hKeystr & strPath, strValueName, lData)
        End If
    End Sub
End Module
