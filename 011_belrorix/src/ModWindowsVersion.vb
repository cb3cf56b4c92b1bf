''' <summary>
''' Asks the operating system for its version through the ANSI GetVersionExA call and turns the
''' platform id and the major and minor numbers into this module's own enumerations, then turns
''' those enum values back into display labels. GetWindowsPlatform and GetWindowsVersion each fill a
''' fresh OSVERSIONINFO with its size and a 128-character buffer before the call, so the struct
''' layout and that size value must stay in step. isOSNewerOrEqualTo builds on GetWindowsVersion and
''' depends on tWindowsVersion values rising with each release. The two name functions are plain
''' lookups whose text goes through Le.
''' </summary>
Module ModWindowsVersion
    ''' <summary>
    ''' Only two platforms are told apart. GetWindowsPlatform maps OS platform id 1 to
    ''' WindowsPlatform95 and id 2 to WindowsPlatformNT, so these values are not the OS ids
    ''' themselves.
    ''' </summary>
    Enum tWindowsPlatform
        WindowsPlatform95 = 0
        WindowsPlatformNT = 1
    End Enum
    'http://www.codeproject.com/Articles/336326/WinMatch-How-to-programmatically-find-Windows-prod
    Enum tWindowsProduct
        ''' <summary>
        ''' Members are listed alphabetically, not by value. In this module only
        ''' GetWindowsProductName reads them, matching by numeric value, and nothing here fills one
        ''' from the OS.
        ''' </summary>
        WindowsProduct_Business = &H6
        WindowsProduct_BusinessN = &H10
        WindowsProduct_ClusterServer = &H12
        WindowsProduct_DatacenterServer = &H8
        WindowsProduct_DatacenterServerCore = &HC
        WindowsProduct_DatacenterServerV = &H25
        WindowsProduct_DatacenterServerCoreV = &H27
        WindowsProduct_Enterprise = &H4
        WindowsProduct_EnterpriseE = &H46
        WindowsProduct_EnterpriseN = &H1B
        WindowsProduct_EnterpriseServer = &HA
        WindowsProduct_EnterpriseServerV = &H26
        WindowsProduct_EnterpriseServerCore = &HE
        WindowsProduct_EnterpriseServerCoreV = &H29
        WindowsProduct_EnterpriseServerIA64 = &HF
        WindowsProduct_HomeBasic = &H2
        WindowsProduct_HomeBasicE = &H43
        WindowsProduct_HomeBasicN = &H5
        WindowsProduct_HomePremium = &H3
        WindowsProduct_HomePremiumE = &H44
        WindowsProduct_HomePremiumN = &H1A
        WindowsProduct_HomeServer = &H13
        WindowsProduct_HyperV = &H2A
        WindowsProduct_MediumBusinessServerManagement = &H1E
        WindowsProduct_MediumBusinessServerMessaging = &H20
        WindowsProduct_MediumBusinessServerSecurity = &H1F
        WindowsProduct_Professional = &H30
        WindowsProduct_ProfessionalE = &H45
        WindowsProduct_ProfessionalN = &H31
        WindowsProduct_ServerForSmallBusiness = &H18
        WindowsProduct_ServerForSmallBusinessV = &H23
        WindowsProduct_ServerFoundation = &H21
        WindowsProduct_SmallBusinessServer = &H9
        WindowsProduct_SmallBusinessServerPremium = &H19
        WindowsProduct_SolutionEmbeddedServer = &H38
        WindowsProduct_StandardServer = &H7
        WindowsProduct_StandardServerCore = &HD
        WindowsProduct_StandardServerCoreV = &H28
        WindowsProduct_StandardServerV = &H24
        WindowsProduct_Starter = &HB
        WindowsProduct_StarterE = &H42
        WindowsProduct_StarterN = &H2F
        WindowsProduct_StorageEnterpriseServer = &H17
        WindowsProduct_StorageExpressServer = &H14
        WindowsProduct_StorageStandardServer = &H15
        WindowsProduct_StorageWorkgroupServer = &H16
        WindowsProduct_Ultimate = &H1
        WindowsProduct_UltimateE = &H47
        WindowsProduct_UltimateN = &H1C
        WindowsProduct_Undefined = &H0
        WindowsProduct_WebServer = &H11
        WindowsProduct_WebServerCore = &H1D
    End Enum
    ''' <summary>
    ''' Values rise in release order and isOSNewerOrEqualTo compares them numerically, so a new
    ''' version must take a number above its predecessor. 0 stays the value left when nothing
    ''' matches.
    ''' </summary>
    Enum tWindowsVersion
        OSVersionWindowsVersionInvalid = 0
        OSVersionWindows95 = 1
        OSVersionWindows98 = 2
        OSVersionWindowsMe = 3
        OSVersionWindowsNT35 = 4
        OSVersionWindowsNT4 = 5
        OSVersionWindows2000 = 6
        OSVersionWindowsXP = 7
        OSVersionWindowsServer2003 = 8
        OSVersionWindowsVista = 9
        OSVersionWindows7 = 10
        OSVersionWindows8 = 11
    End Enum
    ''' <summary>
    ''' The layout mirrors the Win32 OSVERSIONINFOA block the API writes into: five 4-byte Integers
    ''' followed by a 128-byte inline character buffer, 148 bytes in all. That total is the size
    ''' both callers write into dwOSVersionInfoSize.
    ''' </summary>
    Public Structure OSVERSIONINFO
        ' only modify by adding new variables, never delete or change
        ' the order of an existing variable - or all hell will break
        ' loose, least wise by using the class to read a struct saved
        ' on disk or in a DB ;>
        Public dwOSVersionInfoSize As Integer
        ''' <summary>
        ''' GetWindowsVersion reads the major and minor numbers together, but for platform id 1 only
        ''' the minor number decides the result.
        ''' </summary>
        Public dwMajorVersion As Integer
        Public dwMinorVersion As Integer
        Public dwBuildNumber As Integer
        ''' <summary>
        ''' The platform id drives the outer Select in both callers. Ids 1 and 2 are handled, while
        ''' 0 and 3 fall into empty cases.
        ''' </summary>
        Public dwPlatformId As Integer
        ''' <summary>
        ''' SizeConst 128 makes the marshaler copy the array inline at a fixed length. Because a
        ''' Declare marshals as ANSI by default, each Char takes one byte, which is where 128 of the
        ''' 148 bytes come from.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)>
        Public szCSDVersion() As Char   ' Maintenance string for diag, e.g. "Service Pack 3"
    End Structure
    'Retrieves version information about the currently running operating system.
    Private Declare Function GetVersion Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Short
    'Retrieves version information about the currently running operating system.
    Public Function GetWindowsPlatform() As tWindowsPlatform

        Dim privWindowsPlatform As tWindowsPlatform

        Dim myOSVersionInfo As OSVERSIONINFO
        ' 148 = 5 × 4 + 128. The API uses this field to tell which structure layout it was handed.
        myOSVersionInfo.dwOSVersionInfoSize = 148
        ' Space(128) converts to a 128-element Char array, giving the buffer the exact length
        ' SizeConst declares before marshaling.
        myOSVersionInfo.szCSDVersion = Space(128)
        ' The struct goes ByRef, so the fields read below are the ones the OS wrote during this
        ' call.
        Dim retVal As Integer = GetVersion(myOSVersionInfo)

        ' Ids 0 and 3 have empty cases. Like any other unlisted id, they leave privWindowsPlatform
        ' at its default 0, which is WindowsPlatform95.
        Select Case myOSVersionInfo.dwPlatformId
            Case 0
            Case 1
                privWindowsPlatform = tWindowsPlatform.WindowsPlatform95
            Case 2
                privWindowsPlatform = tWindowsPlatform.WindowsPlatformNT
            Case 3
        End Select
        Return privWindowsPlatform
    End Function
    'Retrieves version information about the currently running operating system.
    Public Function isOSNewerOrEqualTo(ByRef testOS As tWindowsVersion) As Boolean
        ' Compares enum ordinals. On a system reported as Windows 7 (10), testOS Windows XP (7)
        ' gives 10 < 7 false, so True, while testOS Windows 8 (11) gives False. When
        ' GetWindowsVersion returns OSVersionWindowsVersionInvalid (0), every testOS above 0
        ' yields False. The ByRef parameter is never written.
        If (GetWindowsVersion < testOS) Then Return False Else Return True
    End Function
    ''' <summary>
    ''' The result comes either from the environment override or from the platform id and the major
    ''' and minor numbers returned by GetVersionExA.
    ''' </summary>
    Public Function GetWindowsVersion() As tWindowsVersion

        Dim privWindowsVersion As tWindowsVersion

        ' When this environment variable holds any non-empty text, the OS is not queried and
        ' Windows 8 is reported. On such a machine isOSNewerOrEqualTo returns True for every
        ' listed version.
        If Environ("FLAGSHIP_SOFTWARE_DEVEPLOMENT_MACHINE") <> "" Then
            Return tWindowsVersion.OSVersionWindows8
        End If

        Dim myOSVersionInfo As OSVERSIONINFO
        ' This is the same preparation as in GetWindowsPlatform, so both places must change
        ' together if the struct changes.
        myOSVersionInfo.dwOSVersionInfoSize = 148
        myOSVersionInfo.szCSDVersion = Space(128)
        Dim retVal As Integer = GetVersion(myOSVersionInfo)

        ' Unhandled platform ids, and any major/minor pair not listed below, leave
        ' privWindowsVersion at 0, which is OSVersionWindowsVersionInvalid.
        Select Case myOSVersionInfo.dwPlatformId
            Case 0
            Case 1
                ' On platform id 1 the major number is ignored, and minor numbers 0, 10 and 90
                ' pick 95, 98 and Me.
                Select Case myOSVersionInfo.dwMinorVersion
                    Case 0
                        privWindowsVersion = tWindowsVersion.OSVersionWindows95
                    Case 10
                        privWindowsVersion = tWindowsVersion.OSVersionWindows98
                    Case 90
                        privWindowsVersion = tWindowsVersion.OSVersionWindowsMe
                End Select
            Case 2
                ' On platform id 2 the major number chooses the family, and for majors 5 and 6 the
                ' minor number chooses the release. Major 6 with minor 1 gives OSVersionWindows7,
                ' while major 6 with minor 3, or major 10, matches nothing and returns the invalid
                ' value.
                Select Case myOSVersionInfo.dwMajorVersion
                    Case 3
                        privWindowsVersion = tWindowsVersion.OSVersionWindowsNT35
                    Case 4
                        privWindowsVersion = tWindowsVersion.OSVersionWindowsNT4
                    Case 5
                        Select Case myOSVersionInfo.dwMinorVersion
                            Case 0
                                privWindowsVersion = tWindowsVersion.OSVersionWindows2000
                            Case 1
                                privWindowsVersion = tWindowsVersion.OSVersionWindowsXP
                            Case 2
                                privWindowsVersion = tWindowsVersion.OSVersionWindowsServer2003
                        End Select
                    Case 6
                        Select Case myOSVersionInfo.dwMinorVersion
                            Case 0
                                privWindowsVersion = tWindowsVersion.OSVersionWindowsVista
                            Case 1
                                privWindowsVersion = tWindowsVersion.OSVersionWindows7
                            Case 2
                                privWindowsVersion = tWindowsVersion.OSVersionWindows8
                        End Select
                End Select
            Case 3
        End Select


        Return privWindowsVersion
    End Function
    'http://www.codeproject.com/Articles/336326/WinMatch-How-to-programmatically-find-Windows-prod
    Public Function GetWindowsProductName(ByVal winProductNumber As tWindowsProduct) As String
        ' Each listed member maps to one fixed English label passed through Le. Undefined and any
        ' value outside the enum both give "Unknown Product".
        Select Case winProductNumber
            Case tWindowsProduct.WindowsProduct_Business : Return Le("Business")
            Case tWindowsProduct.WindowsProduct_BusinessN : Return Le("Business N")
            Case tWindowsProduct.WindowsProduct_ClusterServer : Return Le("HPC Edition")
            Case tWindowsProduct.WindowsProduct_DatacenterServer : Return Le("Server Datacenter (full installation)")
            Case tWindowsProduct.WindowsProduct_DatacenterServerCore : Return Le("Server Datacenter (core installation)")
            Case tWindowsProduct.WindowsProduct_DatacenterServerCoreV : Return Le("Server Datacenter without Hyper-V (core installation)")
            Case tWindowsProduct.WindowsProduct_DatacenterServerV : Return Le("Server Datacenter without Hyper-v (full installation)")
            Case tWindowsProduct.WindowsProduct_Enterprise : Return Le("Enterprise")
            Case tWindowsProduct.WindowsProduct_EnterpriseE : Return Le("Enterprise E")
            Case tWindowsProduct.WindowsProduct_EnterpriseN : Return Le("Enterprise N")
            Case tWindowsProduct.WindowsProduct_EnterpriseServer : Return Le("Server Enterprise (full installation)")
            Case tWindowsProduct.WindowsProduct_EnterpriseServerCore : Return Le("Server Enterprise (core installation)")
            Case tWindowsProduct.WindowsProduct_EnterpriseServerCoreV : Return Le("Server Enterprise without Hyper-V (core installation)")
            Case tWindowsProduct.WindowsProduct_EnterpriseServerIA64 : Return Le("Server Enterprise for Itanium-based Systems")
            Case tWindowsProduct.WindowsProduct_EnterpriseServerV : Return Le("server Enterprise without Hyper-V (full installation)")
            Case tWindowsProduct.WindowsProduct_HomeBasic : Return Le("Home Basic")
            Case tWindowsProduct.WindowsProduct_HomeBasicE : Return Le("Home Basic E")
            Case tWindowsProduct.WindowsProduct_HomeBasicN : Return Le("Home Basic N")
            Case tWindowsProduct.WindowsProduct_HomePremium : Return Le("Home Premium")
            Case tWindowsProduct.WindowsProduct_HomePremiumE : Return Le("Home Premium E")
            Case tWindowsProduct.WindowsProduct_HomePremiumN : Return Le("Home Premium N")
            Case tWindowsProduct.WindowsProduct_HyperV : Return Le("Microsoft Hyper-V Server")
            Case tWindowsProduct.WindowsProduct_MediumBusinessServerManagement : Return Le("Windows Essential Business Server Management Server")
            Case tWindowsProduct.WindowsProduct_MediumBusinessServerMessaging : Return Le("Windows Essential Business Server Messaging Server")
            Case tWindowsProduct.WindowsProduct_MediumBusinessServerSecurity : Return Le("Windows Essential Business Server Security Server")
            Case tWindowsProduct.WindowsProduct_Professional : Return Le("Professional")
            Case tWindowsProduct.WindowsProduct_ProfessionalE : Return Le("Professional E")
            Case tWindowsProduct.WindowsProduct_ProfessionalN : Return Le("Professional N")
            Case tWindowsProduct.WindowsProduct_ServerForSmallBusiness : Return Le("Windows Server 2008 for Windows Essential Server Solutions")
            Case tWindowsProduct.WindowsProduct_ServerForSmallBusinessV : Return Le("Windows Server 2008 without Hyper-V for Windows Essential Server Solutions")
            Case tWindowsProduct.WindowsProduct_ServerFoundation : Return Le("Server Foundation")
            Case tWindowsProduct.WindowsProduct_SmallBusinessServer : Return Le("Windows Small Business Server")
            Case tWindowsProduct.WindowsProduct_SmallBusinessServerPremium : Return Le("Windows Small Business Server Premium")
            Case tWindowsProduct.WindowsProduct_SolutionEmbeddedServer : Return Le("Windows MultiPoint Server")
            Case tWindowsProduct.WindowsProduct_StandardServer : Return Le("Server Standard (full installation)")
            Case tWindowsProduct.WindowsProduct_StandardServerCore : Return Le("Server Standard (core installation)")
            Case tWindowsProduct.WindowsProduct_StandardServerCoreV : Return Le("Server Standard without Hyper-V (core installation)")
            Case tWindowsProduct.WindowsProduct_StandardServerV : Return Le("Server Standard without Hyper-V (full installation)")
            Case tWindowsProduct.WindowsProduct_Starter : Return Le("Starter")
            Case tWindowsProduct.WindowsProduct_StarterE : Return Le("Starter E")
            Case tWindowsProduct.WindowsProduct_StarterN : Return Le("Starter N")
            Case tWindowsProduct.WindowsProduct_StorageEnterpriseServer : Return Le("Storage Server Enterprise")
            Case tWindowsProduct.WindowsProduct_StorageExpressServer : Return Le("Storage Server Express")
            Case tWindowsProduct.WindowsProduct_StorageStandardServer : Return Le("Storage Server Standard")
            Case tWindowsProduct.WindowsProduct_StorageWorkgroupServer : Return Le("Storage Server Workgroup")
            Case tWindowsProduct.WindowsProduct_Undefined : Return Le("Unknown Product")
            Case tWindowsProduct.WindowsProduct_Ultimate : Return Le("Ultimate")
            Case tWindowsProduct.WindowsProduct_UltimateE : Return Le("Ultimate E")
            Case tWindowsProduct.WindowsProduct_UltimateN : Return Le("Ultimate N")
            Case tWindowsProduct.WindowsProduct_WebServer : Return Le("Web Server (full installation)")
            Case tWindowsProduct.WindowsProduct_WebServerCore : Return Le("Web Server (core installation)")
            Case Else : Return Le("Unknown Product")
        End Select

    End Function
    Public Function GetWindowsVersionName(ByVal winVersionNumber As tWindowsVersion) As String
        ' Versions follow the same pattern: the invalid value and any unlisted value share the
        ' "Invalid/Unknown Version" label, so a new tWindowsVersion member also needs a case here
        ' to get its own name.
        Select Case winVersionNumber
            Case tWindowsVersion.OSVersionWindowsVersionInvalid : Return Le("Invalid/Unknown Version")
            Case tWindowsVersion.OSVersionWindows95 : Return Le("Windows 95")
            Case tWindowsVersion.OSVersionWindows98 : Return Le("Windows 98")
            Case tWindowsVersion.OSVersionWindowsMe : Return Le("Windows ME")
            Case tWindowsVersion.OSVersionWindowsNT35 : Return Le("Windows NT 3.5")
            Case tWindowsVersion.OSVersionWindowsNT4 : Return Le("Windows NT 4.0")
            Case tWindowsVersion.OSVersionWindows2000 : Return Le("Windows 2000")
            Case tWindowsVersion.OSVersionWindowsXP : Return Le("Windows XP")
            Case tWindowsVersion.OSVersionWindowsServer2003 : Return Le("Windows Server 2003")
            Case tWindowsVersion.OSVersionWindowsVista : Return Le("Windows Vista")
            Case tWindowsVersion.OSVersionWindows7 : Return Le("Windows 7")
            Case tWindowsVersion.OSVersionWindows8 : Return Le("Windows 8")
            Case Else : Return Le("Invalid/Unknown Version")
        End Select
    End Function
End Module
