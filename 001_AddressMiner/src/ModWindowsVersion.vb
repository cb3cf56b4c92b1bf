''' <summary>
''' Identifies the running Windows release and turns release and edition codes into display text.
''' GetWindowsVersion fills an OSVERSIONINFO through the ANSI GetVersionEx entry point and maps its
''' platform, major and minor numbers to a tWindowsVersion value. GetWindowsVersionName then turns
''' that value into a readable name. GetWindowsProductName separately maps a tWindowsProduct edition
''' code to an edition label. The functions share no module state, so they can be called in any
''' order; an unmatched code yields 0 from the detector and Nothing from either name function.
''' </summary>
Module ModWindowsVersion
    '--- GetVersionEx
    Public Enum tWindowsPlatform
        WindowsPlatform95 = 0
        WindowsPlatformNT = 1
    End Enum

    ''' <summary>
    ''' Releases are numbered 1 to 11 in release order. 0 is what GetWindowsVersion leaves when no
    ''' platform/version combination matches, and GetWindowsVersionName shows it as an invalid or
    ''' unknown version.
    ''' </summary>
    Public Enum tWindowsVersion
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
    ''' Edition codes are not contiguous and are declared out of numeric order: 66 and 67 follow 71,
    ''' and 34, 43 to 46 and 50 to 55 have no member. A raw number converted to this type may
    ''' therefore match no name, and GetWindowsProductName then returns Nothing.
    ''' </summary>
    Public Enum tWindowsProduct
        WindowsProduct_Undefined = 0
        WindowsProduct_Ultimate = 1
        WindowsProduct_HomeBasic = 2
        WindowsProduct_HomePremium = 3
        WindowsProduct_Enterprise = 4
        WindowsProduct_HomeBasicN = 5
        WindowsProduct_Business = 6
        WindowsProduct_StandardServer = 7
        WindowsProduct_DatacenterServer = 8
        WindowsProduct_SmallBusinessServer = 9
        WindowsProduct_EnterpriseServer = 10
        WindowsProduct_Starter = 11
        WindowsProduct_DatacenterServerCore = 12
        WindowsProduct_StandardServerCore = 13
        WindowsProduct_EnterpriseServerCore = 14
        WindowsProduct_EnterpriseServerIA64 = 15
        WindowsProduct_BusinessN = 16
        WindowsProduct_WebServer = 17
        WindowsProduct_ClusterServer = 18
        WindowsProduct_HomeServer = 19
        WindowsProduct_StorageExpressServer = 20
        WindowsProduct_StorageStandardServer = 21
        WindowsProduct_StorageWorkgroupServer = 22
        WindowsProduct_StorageEnterpriseServer = 23
        WindowsProduct_ServerForSmallBusiness = 24
        WindowsProduct_SmallBusinessServerPremium = 25
        WindowsProduct_HomePremiumN = 26
        WindowsProduct_EnterpriseN = 27
        WindowsProduct_UltimateN = 28
        WindowsProduct_WebServerCore = 29
        WindowsProduct_MediumBusinessServerManagement = 30
        WindowsProduct_MediumBusinessServerSecurity = 31
        WindowsProduct_MediumBusinessServerMessaging = 32
        WindowsProduct_ServerFoundation = 33
        WindowsProduct_HomePremiumE = 68
        WindowsProduct_ProfessionalE = 69
        WindowsProduct_EnterpriseE = 70
        WindowsProduct_UltimateE = 71
        WindowsProduct_StarterE = 66
        WindowsProduct_HomeBasicE = 67
        WindowsProduct_ServerForSmallBusinessV = 35
        WindowsProduct_StandardServerV = 36
        WindowsProduct_DatacenterServerV = 37
        WindowsProduct_EnterpriseServerV = 38
        WindowsProduct_StandardServerCoreV = 40
        WindowsProduct_DatacenterServerCoreV = 39
        WindowsProduct_EnterpriseServerCoreV = 41
        WindowsProduct_HyperV = 42
        WindowsProduct_Professional = 48
        WindowsProduct_ProfessionalN = 49
        WindowsProduct_SolutionEmbeddedServer = 56
        WindowsProduct_StarterN = 47
    End Enum

    ''' <summary>
    ''' The declared name is GetVersion, but the Alias binds it to GetVersionExA, the ANSI form,
    ''' which fills the caller's structure in place rather than returning a packed version number.
    ''' ByRef makes the structure's address the argument, and the result is nonzero when the call
    ''' succeeds.
    ''' </summary>
    Private Declare Function GetVersion Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Short

    ''' <summary>
    ''' Mirrors the Win32 OSVERSIONINFOA layout field for field, so the order and widths of these
    ''' members must not change. It holds five 4-byte integers followed by a 128-character buffer,
    ''' 148 bytes in all with single-byte characters.
    ''' </summary>
    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' ByValArray with SizeConst 128 places the buffer inline in the structure instead of
        ''' behind a pointer, which keeps the marshalled size at the 148 bytes that
        ''' GetWindowsVersion writes into the size field.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char ' Maintenance string for PSS usage
    End Structure

    ''' <summary>
    ''' Returns the running release by querying the OS on every call, with nothing cached. Platform
    ''' 1 is the Windows 95 family, decided by minor version alone; platform 2 is the NT family,
    ''' decided by major and then minor version. For example, an NT system reporting 5.1 yields
    ''' OSVersionWindowsXP. Any combination not listed, such as NT 6.3 or another platform value,
    ''' leaves the result at its default 0, OSVersionWindowsVersionInvalid.
    ''' </summary>
    Public Function GetWindowsVersion() As tWindowsVersion
        Dim RetVal As Integer
        Dim osinfo As OSVERSIONINFO

        ' When this environment variable holds any non-empty text, the API is skipped and Windows
        ' 8 is reported, so the real system is not queried on that machine. An unset variable
        ' compares equal to empty text and takes the normal path.
        If Environ("FLAGSHIP_SOFTWARE_DEVEPLOMENT_MACHINE") <> "" Then
            GetWindowsVersion = tWindowsVersion.OSVersionWindows8
            Exit Function
        End If

        ' GetVersionExA reads this size field to learn which structure it was handed, so it must
        ' be set before the call. 148 is 5 × 4 bytes of integers plus the 128-byte buffer.
        osinfo.dwOSVersionInfoSize = 148
        ' Gives the array its 128 elements before marshalling, matching the SizeConst of 128
        ' declared on the field.
        osinfo.szCSDVersion = Space(128)

        ' The call fills the version fields of osinfo in place, and every branch below reads only
        ' those fields.
        RetVal = GetVersion(osinfo)

        Select Case osinfo.dwPlatformId
            ' Windows 95 family: the major version is not checked. Minor 0, 10 and 90 select 95,
            ' 98 and Me, and any other minor leaves the result at 0.
            Case 1
                Select Case osinfo.dwMinorVersion
                    Case 0
                        GetWindowsVersion = tWindowsVersion.OSVersionWindows95
                    Case 10
                        GetWindowsVersion = tWindowsVersion.OSVersionWindows98
                    Case 90
                        GetWindowsVersion = tWindowsVersion.OSVersionWindowsMe
                End Select
            ' NT family: the major version picks the generation, and for majors 5 and 6 the minor
            ' version then picks the release. Majors below 3 or above 6 leave the result at 0.
            Case 2
                Select Case osinfo.dwMajorVersion
                    ' Any minor version under major 3 lands here, so a 3.1 or 3.51 report also
                    ' returns NT 3.5.
                    Case 3
                        GetWindowsVersion = tWindowsVersion.OSVersionWindowsNT35
                    Case 4
                        GetWindowsVersion = tWindowsVersion.OSVersionWindowsNT4
                    ' Minor 0, 1 and 2 select 2000, XP and Server 2003; a 5.3 report would fall
                    ' through to 0.
                    Case 5
                        Select Case osinfo.dwMinorVersion
                            Case 0
                                GetWindowsVersion = tWindowsVersion.OSVersionWindows2000
                            Case 1
                                GetWindowsVersion = tWindowsVersion.OSVersionWindowsXP
                            Case 2
                                GetWindowsVersion = tWindowsVersion.OSVersionWindowsServer2003
                        End Select
                    ' Only minors 0 to 2 are recognised, so a 6.3 report falls through and the
                    ' function returns 0.
                    Case 6
                        Select Case osinfo.dwMinorVersion
                            Case 0
                                GetWindowsVersion = tWindowsVersion.OSVersionWindowsVista
                            Case 1
                                GetWindowsVersion = tWindowsVersion.OSVersionWindows7
                            ' This is the same value the environment-variable branch returns, so
                            ' callers cannot tell a real 6.2 report from the override.
                            Case 2
                                GetWindowsVersion = tWindowsVersion.OSVersionWindows8

                        End Select

                End Select
        End Select

    End Function

    ''' <summary>
    ''' Converts a tWindowsVersion to display text with one Case per member. A number outside 0 to
    ''' 11 converted to the enum matches no Case, and the function returns Nothing rather than an
    ''' empty string. Adding a member to tWindowsVersion needs a matching Case here.
    ''' </summary>
    Public Function GetWindowsVersionName(winVersionNumber As tWindowsVersion) As String
        Select Case winVersionNumber
            Case tWindowsVersion.OSVersionWindowsVersionInvalid
                GetWindowsVersionName = "Invalid/Unknown Version"
            Case tWindowsVersion.OSVersionWindows95
                GetWindowsVersionName = "Windows 95"
            Case tWindowsVersion.OSVersionWindows98
                GetWindowsVersionName = "Windows 98"
            Case tWindowsVersion.OSVersionWindowsMe
                GetWindowsVersionName = "Windows ME"
            Case tWindowsVersion.OSVersionWindowsNT35
                GetWindowsVersionName = "Windows NT 3.5"
            Case tWindowsVersion.OSVersionWindowsNT4
                GetWindowsVersionName = "Windows NT 4.0"
            Case tWindowsVersion.OSVersionWindows2000
                GetWindowsVersionName = "Windows 2000"
            Case tWindowsVersion.OSVersionWindowsXP
                GetWindowsVersionName = "Windows XP"
            Case tWindowsVersion.OSVersionWindowsServer2003
                GetWindowsVersionName = "Windows Server 2003"
            Case tWindowsVersion.OSVersionWindowsVista
                GetWindowsVersionName = "Windows Vista"
            Case tWindowsVersion.OSVersionWindows7
                GetWindowsVersionName = "Windows 7"
            Case tWindowsVersion.OSVersionWindows8
                GetWindowsVersionName = "Windows 8"
        End Select
    End Function

    ''' <summary>
    ''' Converts an edition code to its label. The cases run alphabetically by member name, and
    ''' since each Case tests a distinct constant, their order does not change the result. Undefined
    ''' (0) gives "Unknown Product", while a code with no member, such as 34, matches no Case and
    ''' yields Nothing. A member added to tWindowsProduct needs its own Case here or it too returns
    ''' Nothing.
    ''' </summary>
    Public Function GetWindowsProductName(winProductNumber As tWindowsProduct) As String
        Select Case winProductNumber
            Case tWindowsProduct.WindowsProduct_Business
                GetWindowsProductName = "Business"
            Case tWindowsProduct.WindowsProduct_BusinessN
                GetWindowsProductName = "Business N"
            Case tWindowsProduct.WindowsProduct_ClusterServer
                ' Labels do not always restate the member name, as here and for
                ' SolutionEmbeddedServer further down, so finding where a shown label comes from
                ' means searching this function's text, not the enum names.
                GetWindowsProductName = "HPC Edition"
            Case tWindowsProduct.WindowsProduct_DatacenterServer
                GetWindowsProductName = "Server Datacenter (full installation)"
            Case tWindowsProduct.WindowsProduct_DatacenterServerCore
                GetWindowsProductName = "Server Datacenter (core installation)"
            Case tWindowsProduct.WindowsProduct_DatacenterServerCoreV
                GetWindowsProductName = "Server Datacenter without Hyper-V (core installation)"
            Case tWindowsProduct.WindowsProduct_DatacenterServerV
                GetWindowsProductName = "Server Datacenter without Hyper-v (full installation)"
            Case tWindowsProduct.WindowsProduct_Enterprise
                GetWindowsProductName = "Enterprise"
            Case tWindowsProduct.WindowsProduct_EnterpriseE
                GetWindowsProductName = "Enterprise E"
            Case tWindowsProduct.WindowsProduct_EnterpriseN
                GetWindowsProductName = "Enterprise N"
            Case tWindowsProduct.WindowsProduct_EnterpriseServer
                GetWindowsProductName = "Server Enterprise (full installation)"
            Case tWindowsProduct.WindowsProduct_EnterpriseServerCore
                GetWindowsProductName = "Server Enterprise (core installation)"
            Case tWindowsProduct.WindowsProduct_EnterpriseServerCoreV
                GetWindowsProductName = "Server Enterprise without Hyper-V (core installation)"
            Case tWindowsProduct.WindowsProduct_EnterpriseServerIA64
                GetWindowsProductName = "Server Enterprise for Itanium-based Systems"
            Case tWindowsProduct.WindowsProduct_EnterpriseServerV
                GetWindowsProductName = "server Enterprise without Hyper-V (full installation)"
            Case tWindowsProduct.WindowsProduct_HomeBasic
                GetWindowsProductName = "Home Basic"
            Case tWindowsProduct.WindowsProduct_HomeBasicE
                GetWindowsProductName = "Home Basic E"
            Case tWindowsProduct.WindowsProduct_HomeBasicN
                GetWindowsProductName = "Home Basic N"
            Case tWindowsProduct.WindowsProduct_HomePremium
                GetWindowsProductName = "Home Premium"
            Case tWindowsProduct.WindowsProduct_HomePremiumE
                GetWindowsProductName = "Home Premium E"
            Case tWindowsProduct.WindowsProduct_HomePremiumN
                GetWindowsProductName = "Home Premium N"
            Case tWindowsProduct.WindowsProduct_HyperV
                GetWindowsProductName = "Microsoft Hyper-V Server"
            Case tWindowsProduct.WindowsProduct_MediumBusinessServerManagement
                GetWindowsProductName = "Windows Essential Business Server Management Server"
            Case tWindowsProduct.WindowsProduct_MediumBusinessServerMessaging
                GetWindowsProductName = "Windows Essential Business Server Messaging Server"
            Case tWindowsProduct.WindowsProduct_MediumBusinessServerSecurity
                GetWindowsProductName = "Windows Essential Business Server Security Server"
            Case tWindowsProduct.WindowsProduct_Professional
                GetWindowsProductName = "Professional"
            Case tWindowsProduct.WindowsProduct_ProfessionalE
                GetWindowsProductName = "Professional E"
            Case tWindowsProduct.WindowsProduct_ProfessionalN
                GetWindowsProductName = "Professional N"
            Case tWindowsProduct.WindowsProduct_ServerForSmallBusiness
                GetWindowsProductName = "Windows Server 2008 for Windows Essential Server Solutions"
            Case tWindowsProduct.WindowsProduct_ServerForSmallBusinessV
                GetWindowsProductName = "Windows Server 2008 without Hyper-V for Windows Essential Server Solutions"
            Case tWindowsProduct.WindowsProduct_ServerFoundation
                GetWindowsProductName = "Server Foundation"
            Case tWindowsProduct.WindowsProduct_SmallBusinessServer
                GetWindowsProductName = "Windows Small Business Server"
            Case tWindowsProduct.WindowsProduct_SmallBusinessServerPremium
                GetWindowsProductName = "Windows Small Business Server Premium"
            Case tWindowsProduct.WindowsProduct_SolutionEmbeddedServer
                GetWindowsProductName = "Windows MultiPoint Server"
            Case tWindowsProduct.WindowsProduct_StandardServer
                GetWindowsProductName = "Server Standard (full installation)"
            Case tWindowsProduct.WindowsProduct_StandardServerCore
                GetWindowsProductName = "Server Standard (core installation)"
            Case tWindowsProduct.WindowsProduct_StandardServerCoreV
                GetWindowsProductName = "Server Standard without Hyper-V (core installation)"
            Case tWindowsProduct.WindowsProduct_StandardServerV
                GetWindowsProductName = "Server Standard without Hyper-V (full installation)"
            Case tWindowsProduct.WindowsProduct_Starter
                GetWindowsProductName = "Starter"
            Case tWindowsProduct.WindowsProduct_StarterE
                GetWindowsProductName = "Starter E"
            Case tWindowsProduct.WindowsProduct_StarterN
                GetWindowsProductName = "Starter N"
            Case tWindowsProduct.WindowsProduct_StorageEnterpriseServer
                GetWindowsProductName = "Storage Server Enterprise"
            Case tWindowsProduct.WindowsProduct_StorageExpressServer
                GetWindowsProductName = "Storage Server Express"
            Case tWindowsProduct.WindowsProduct_StorageStandardServer
                GetWindowsProductName = "Storage Server Standard"
            Case tWindowsProduct.WindowsProduct_StorageWorkgroupServer
                GetWindowsProductName = "Storage Server Workgroup"
            ' Zero is the only code below 1 with a label, so a product code that was never set
            ' still yields readable text instead of Nothing.
            Case tWindowsProduct.WindowsProduct_Undefined
                GetWindowsProductName = "Unknown Product"
            Case tWindowsProduct.WindowsProduct_Ultimate
                GetWindowsProductName = "Ultimate"
            Case tWindowsProduct.WindowsProduct_UltimateE
                GetWindowsProductName = "Ultimate E"
            Case tWindowsProduct.WindowsProduct_UltimateN
                GetWindowsProductName = "Ultimate N"
            Case tWindowsProduct.WindowsProduct_WebServer
                GetWindowsProductName = "Web Server (full installation)"
            Case tWindowsProduct.WindowsProduct_WebServerCore
                GetWindowsProductName = "Web Server (core installation)"
        End Select
    End Function

End Module
