' Declares Win32 registry root handles, error codes, access rights, value types and ANSI advapi32
' imports, along with small helpers that read and write registry values. Savekey works through the
' imported Win32 calls with an Integer handle. The _NON_IADDRESS helpers use My.Computer.Registry
' with a full text path built by joining a root name and a subpath. Under Option Strict Off, the
' Object results of those reads are converted implicitly to Integer or String on assignment and
' return, so the stored value's type decides whether a read succeeds.
Option Strict Off
Option Explicit On
Module modRegistry
    ''' <summary>
    ''' Hex literals with the top bit set are negative Integer values, which fit the Integer hKey
    ''' parameters of the declarations below.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005

    ''' <summary>
    ''' Zero is the success return of the advapi32 calls; the codes below are failure values they
    ''' can return.
    ''' </summary>
    Public Const ERROR_SUCCESS As Short = 0
    ''' <summary>
    ''' Private flags that select the 64-bit or 32-bit registry view when OR-ed into the samDesired
    ''' mask of RegOpenKeyEx.
    ''' </summary>
    Const KEY_WOW64_64KEY As Int32 = &H100 ' (64-bit code only)
    Const KEY_WOW64_32KEY As Int32 = &H200 ' (64-bit code only)
    Public Const ERROR_BADDB As Short = 1009 '  Configuration registry database is corrupt.
    Public Const ERROR_BADKEY As Short = 1010 '  Configuration registry key is invalid.
    Public Const ERROR_CANTOPEN As Short = 1011 '  configuration registry key could not be opened.
    Public Const ERROR_CANTREAD As Short = 1012 '  configuration registry key could not be read.
    Public Const ERROR_CANTWRITE As Short = 1013 '  configuration registry key could not be written.
    Public Const ERROR_OUTOFMEMORY As Short = 14 '  Out of memory.
    Public Const ERROR_INVALID_PARAMETER As Short = 87 '  Invalid parameter.
    Public Const ERROR_ACCESS_DENIED As Short = 5 '  Access is denied.

    Public Const REG_OPTION_BACKUP_RESTORE As Short = 4 '  open for backup or restore
    Public Const REG_OPTION_VOLATILE As Short = 1 '  Key is not preserved when system is rebooted
    Public Const REG_OPTION_NON_VOLATILE As Short = 0 '  Key is preserved when system is rebooted

    Public Const STANDARD_RIGHTS_ALL As Integer = &H1F0000
    Public Const SYNCHRONIZE As Integer = &H100000
    Public Const READ_CONTROL As Integer = &H20000

    ''' <summary>
    ''' Both standard read and standard write rights reduce to READ_CONTROL alone.
    ''' </summary>
    Public Const STANDARD_RIGHTS_READ As Integer = (READ_CONTROL)
    Public Const STANDARD_RIGHTS_WRITE As Integer = (READ_CONTROL)

    Public Const KEY_CREATE_LINK As Integer = &H20
    Public Const KEY_CREATE_SUB_KEY As Integer = &H4
    Public Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Public Const KEY_NOTIFY As Integer = &H10
    Public Const KEY_QUERY_VALUE As Integer = &H1
    Public Const KEY_SET_VALUE As Integer = &H2

    ''' <summary>
    ''' Disposition values a create call reports for a new key versus an existing one.
    ''' </summary>
    Public Const REG_CREATED_NEW_KEY As Integer = &H1 ' New Registry Key created
    Public Const REG_OPENED_EXISTING_KEY As Integer = &H2 ' Existing Key opened
    Public Const REG_NONE As Short = 0 ' No value type
    Public Const REG_SZ As Short = 1 ' Unicode nul terminated string
    Public Const REG_EXPAND_SZ As Short = 2 ' Unicode nul terminated string
    ' (with environment variable references)
    Public Const REG_BINARY As Short = 3 ' Free form binary
    Public Const REG_DWORD As Short = 4 ' 32-bit number
    Public Const REG_DWORD_LITTLE_endIAN As Short = 4 ' 32-bit number (same as REG_DWORD)
    Public Const REG_DWORD_BIG_endIAN As Short = 5 ' 32-bit number
    Public Const REG_link As Short = 6 ' Symbolic Link (unicode)
    Public Const REG_MULTI_SZ As Short = 7 ' Multiple Unicode strings
    Public Const REG_RESOURCE_LIST As Short = 8 ' Resource list in the resource map
    Public Const REG_FULL_RESOURCE_DESCRIPTOR As Short = 9 ' Resource list in the hardware description
    Public Const REG_RESOURCE_REQUIREMENTS_LIST As Short = 10

    ''' <summary>
    ''' Every import binds an ANSI A entry point, so String arguments are marshaled as ANSI text,
    ''' and String output buffers must be sized by the caller before the call.
    ''' </summary>
    Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

    Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer

    Declare Function RegConnectRegistry Lib "advapi32.dll" Alias "RegConnectRegistryA" (ByVal lpMachinename As String, ByVal hKey As Integer, ByRef phkResult As Integer) As Integer

    ''' <summary>
    ''' dwIndex counts up from 0 to walk the subkeys one per call.
    ''' </summary>
    Declare Function RegEnumKey Lib "advapi32.dll" Alias "RegEnumKeyA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpname As String, ByVal ByValcbname As Integer) As Integer

    Declare Function RegEnumvalue Lib "advapi32.dll" Alias "RegEnumValueA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbvaluename As Integer, ByVal lpreserved As Integer, ByRef lptype As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer

    Declare Function RegFlushKey Lib "advapi32" (ByVal hKey As Integer) As Integer

    Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer

    Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer

    Declare Function RegQueryvalue Lib "advapi32.dll" Alias "RegQueryvalueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal lpvalue As String, ByRef lpcbvalue As Object) As Integer

    Declare Function RegQueryvalueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpreserved As Integer, ByRef lptype As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer

    Declare Function RegSetvalue Lib "advapi32.dll" Alias "RegSetvalueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer

    ''' <summary>
    ''' RegSetValueExA is declared three times under different names, with Object, String and
    ''' Integer data parameters, so each caller picks the declaration that matches the value type it
    ''' writes.
    ''' </summary>
    Declare Function RegSetvalueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Object, ByVal cbData As Integer) As Integer

    Declare Function RegSetValueExString Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpvalue As String, ByVal cbData As Integer) As Integer

    Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpvalue As Integer, ByVal cbData As Integer) As Integer

    ''' <summary>
    ''' The last write time comes back in the FILETIME structure declared at the end of this module.
    ''' </summary>
    Declare Function RegQueryInfoKey Lib "advapi32.dll" Alias "RegQueryInfoKeyA" (ByVal hKey As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByVal lpreserved As Integer, ByRef lpcSubKeys As Integer, ByRef lpcbMaxSubKeyLen As Integer, ByRef lpcbMaxClassLen As Integer, ByRef lpcValues As Integer, ByRef lpcbMaxValueNameLen As Integer, ByRef lpcbMaxValueLen As Integer, ByRef lpcbSecurityDescriptor As Integer, ByRef lpftLastWriteTime As FILETIME) As Integer

    ''' <summary>
    ''' RegCreateKey opens the path under hKey, creating it when missing, and the handle is closed
    ''' at once, so the only lasting effect is that the key exists.
    ''' </summary>
    Public Sub Savekey(ByRef hKey As Integer, ByRef strPath As String)

        Dim lRetVal As Integer
        Dim hKeyu As Integer
        lRetVal = RegCreateKey(hKey, strPath, hKeyu)
        lRetVal = RegCloseKey(hKeyu)
    End Sub
    Public Function GetRegistryInteger_NON_IADDRESS(ByRef hKeyStr As String, ByRef strPath As String, ByRef strValue As String, ByRef default_Renamed As Integer) As Integer
        ' hKeyStr and strPath are joined with no separator, so one of them must supply the
        ' backslash, as in HKEY_CURRENT_USER\ plus Software\App. A missing value returns
        ' default_Renamed, a missing key makes GetValue return Nothing, which converts to 0, and a
        ' non-numeric string value fails the implicit Integer conversion.
        Dim result As Integer = My.Computer.Registry.GetValue(hKeyStr + strPath, strValue, default_Renamed)
        Return result
    End Function

    Public Function GetRegistryString_NON_IADDRESS(ByRef hKey As Integer, ByRef strPath As String, ByRef strValue As String, ByRef default_Renamed As String) As String
        Dim sValue As String
        sValue = GetString_NON_IADDRESS(hKey, strPath, strValue)
        ' A missing key gives Nothing, which VB string comparison treats as equal to "", so both a
        ' missing value and an empty one fall back to default_Renamed.
        If sValue = "" Then
            sValue = default_Renamed
        End If
        GetRegistryString_NON_IADDRESS = sValue
    End Function
    Function GetString_NON_IADDRESS(ByVal hKey As Integer, ByVal strPath As String, ByVal strValue As String) As String
        Dim resValue As Object

        ' The root is fixed to HKEY_LOCAL_MACHINE and joined to strPath with a backslash; an
        ' absent value returns the empty default.
        resValue = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & strPath, strValue, "")

        Return resValue

    End Function
    Public Sub SaveDwordIfValueLessThan_NON_IADDRESS(ByVal hKeystr As String, ByVal strPath As String, ByVal strValueName As String, ByVal lData As Integer)
        ' A missing value name returns lData itself, so nothing is written. A missing key returns
        ' Nothing, which reads as 0, so any positive lData is written.
        Dim Value As Integer = My.Computer.Registry.GetValue(hKeystr & strPath, strValueName, lData)

        ' Writes only when the stored number is lower: a stored 5 with lData 8 becomes 8, while a
        ' stored 10 is left alone.
        If Value >= lData Then
        Else
            ' SetValue creates the key if needed and stores an Integer as a DWORD value.
            My.Computer.Registry.SetValue(hKeystr & strPath, strValueName, lData)
        End If

    End Sub

    ''' <summary>
    ''' Holds the two 32-bit halves of a 64-bit time count, low part first, as RegQueryInfoKey fills
    ''' it.
    ''' </summary>
    Public Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

End Module
