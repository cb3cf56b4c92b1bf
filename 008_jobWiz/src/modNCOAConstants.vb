''' <summary>
''' Builds the server addresses used for NCOA and related downloads, and holds the page names,
''' paths, contact numbers, local folders and cancel codes that go with them. For the main NCOA
''' server the host is chosen in a fixed order. A non-empty ncoaServerOverride comes first, then the
''' IADDRESSSERVER environment variable, then an NCOA SERVER registry value, then a default host
''' from C. The host is joined to a path from SERVERPATH or SERVERPATHNCOA, which environment
''' variables can also replace. HTTPPATH separately chooses the scheme prefix.
''' </summary>
Module modNCOAConstants


    Public Function ANCHORURL() As String
        Return "ncoa.partner.example"
    End Function

    ''' <summary>
    ''' The customer URLs check only the override. Without it they use the domain from C and the
    ''' constant "/NCOA/" path, ignoring the environment and registry settings that SERVERURLNCOA
    ''' reads.
    ''' </summary>
    Public Function SERVERURLNCOAUSCUSTOMER() As String
        If ncoaServerOverride <> "" Then
            Return ncoaServerOverride & CNSTSERVERPATHNCOA
        Else
            Return C.SERVER_DOMAIN_NAME_US_NCOA() & CNSTSERVERPATHNCOA
        End If
    End Function

    Public Function SERVERURLNCOACUSTOMER() As String
        If ncoaServerOverride <> "" Then
            Return ncoaServerOverride & CNSTSERVERPATHNCOA
        Else
            Return C.SERVER_DOMAIN_NAME_CA_NCOA_OLD() & CNSTSERVERPATHNCOA
        End If
    End Function

    ''' <summary>
    ''' Same rule as the other customer URLs, but with the domain from
    ''' SERVER_DOMAIN_NAME_CA_NCOA_NEW.
    ''' </summary>
    Public Function SERVERURLNCOACUSTOMERNEW() As String
        If ncoaServerOverride <> "" Then
            Return ncoaServerOverride & CNSTSERVERPATHNCOA
        Else
            Return C.SERVER_DOMAIN_NAME_CA_NCOA_NEW & CNSTSERVERPATHNCOA
        End If
    End Function

    Public Function SERVERURLNCOA() As String
        Dim SERVERLOCATION As String

        If ncoaServerOverride <> "" Then
            SERVERLOCATION = ncoaServerOverride
        ElseIf Environ("IADDRESSSERVER") <> "" Then
            SERVERLOCATION = Environ("IADDRESSSERVER")
        ElseIf gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True) <> "" Then
            SERVERLOCATION = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True)
        Else
            SERVERLOCATION = C.SERVER_DOMAIN_NAME_CA_NCOA_OLD
        End If
        ' No scheme is added; the result is just host followed by path. For example, override "h"
        ' with IADDRESSSERVERPATHNCOA unset gives "h/NCOA/".
        SERVERURLNCOA = SERVERLOCATION & SERVERPATHNCOA()
    End Function

    Public Function SERVERURL(ByRef whichServer As String) As String
        Dim SERVERLOCATION As String
        ' whichServer chooses the host. "NCOA" uses the same four-step order as SERVERURLNCOA,
        ' "NCOABACKUP" a fixed host, and "IMB" the environment host or a fixed one. Any other
        ' value is itself taken as the host.
        If whichServer = PROCESSNCOARECORDS Then
            If ncoaServerOverride <> "" Then
                SERVERLOCATION = ncoaServerOverride
            ElseIf Environ("IADDRESSSERVER") <> "" Then
                SERVERLOCATION = Environ("IADDRESSSERVER")
            ElseIf gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True) <> "" Then
                SERVERLOCATION = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True)
            Else
                SERVERLOCATION = C.SERVER_DOMAIN_NAME_CA_NCOA_OLD
            End If
        ElseIf whichServer = "NCOABACKUP" Then
            SERVERLOCATION = CNSTSERVERLOCATIONNCOABACKUP
        ElseIf whichServer = "IMB" Then
            ' The IMB branch ignores ncoaServerOverride and the registry.
            If Environ("IADDRESSSERVER") <> "" Then
                SERVERLOCATION = Environ("IADDRESSSERVER")
            Else
                SERVERLOCATION = CNSTSERVERLOCATIONIMB
            End If
        Else
            SERVERLOCATION = whichServer
        End If

        ' SERVERPATH receives the same whichServer. For example, "IMB" with no environment
        ' variables yields the IMB host followed by "/IMBSerialjsp/", while an arbitrary host "h"
        ' yields just "h".
        SERVERURL = SERVERLOCATION & SERVERPATH(whichServer)
    End Function

    Public Function SERVERPATHNCOA() As String
        If Environ("IADDRESSSERVERPATHNCOA") <> "" Then
            SERVERPATHNCOA = Environ("IADDRESSSERVERPATHNCOA")
        Else
            SERVERPATHNCOA = "/NCOA/"
        End If
    End Function

    Public Function SERVERPATH(ByRef whichServer As String) As String
        ' A set IADDRESSSERVERPATH replaces the path for every server kind. This includes plain
        ' host names, which would otherwise get no path.
        If Environ("IADDRESSSERVERPATH") <> "" Then
            SERVERPATH = Environ("IADDRESSSERVERPATH")
        Else
            If whichServer = PROCESSNCOARECORDS Or whichServer = "NCOABACKUP" Then
                SERVERPATH = "/NCOA/"
            ElseIf whichServer = "IMB" Then
                SERVERPATH = CNSTSERVERPATHIMB
            Else
                SERVERPATH = ""
            End If
        End If
    End Function

    Public Function HTTPPATH() As String
        ' Outside production the scheme is always http. In production https is used only when
        ' GetSSLSetting returns exactly "ON".
        If Not C.isProduction Then
            Return "http://"
        ElseIf GetSSLSetting() = "ON" Then
            Return "https://"
        Else
            Return "http://"
        End If
    End Function

    Public Function HTTPPATH(ByVal devoverride As String) As String
        ' In dev mode the caller's string is returned as given, whatever it holds. Otherwise the
        ' normal scheme rule applies.
        If C.isDevMode() Then
            Return devoverride
        Else
            Return HTTPPATH()
        End If
    End Function

#Region "server constants"
    ''' <summary>
    ''' Fixed hosts and paths used when no override applies. CNSTSERVERPATHNCOA equals the default
    ''' "/NCOA/" that SERVERPATH and SERVERPATHNCOA return.
    ''' </summary>
    Public Const CNSTSERVERLOCATIONNCOABACKUP As String = "ncoa-backup.example"
    Public Const CNSTSERVERLOCATIONIMB As String = "download.vendor.example"
    Public Const CNSTSERVERPATHNCOA As String = "/NCOA/"
    Public Const CNSTSERVERPATHIMB As String = "/IMBSerialjsp/"
#End Region

#Region "server functions"
    Private Const CNSTSERVERPATH As String = "/NCOA/"
    Public Const CREATETRANSACTIONUSSITE As String = "CloseUSJob"

    Public Const PROCESSCHECK As String = "CheckProcess.php"
    Public Const PAFREGISTRATIONCHECKSITE As String = "USNCOACheckPAF.php"
    Public Const UPLOADDATAFILESSITE As String = "USNCOASend.php"
    Public Const FLAGFILEDOWNLOADSITE As String = "USNCOAReceive.php"
    Public Const DOWNLOADSTARTZIPSITE As String = "USNCOAReceiveDoZip.php"
    Public Const DOWNLOADGETFILESITE As String = "USNCOAReceiveGetFile.php"
    Public Const SERVERCLEANUPSITE As String = "USNCOADoUnlink.php"
    Public Const TRIGGERCHECKSITE As String = "USNCOACheckV5.php"
    Public Const ZIPCHECKSITE As String = "USNCOAZipCheck2.php"
    '----------------------------------------------------------------------
    Public Const USNCOACURRENTVERSION = "1"

    ''' <summary>
    ''' PROCESSNCOARECORDS doubles as the whichServer value that SERVERURL and SERVERPATH treat as
    ''' the main NCOA server.
    ''' </summary>
    Public Const CHECKUSNCOA As String = "CheckUSNCOA"
    Public Const OPENNCOAJOB As String = "OpenJob"
    Public Const OPENCMAONLYJOB As String = "OpenJobCMAOnly"
    Public Const OPENMUEXTRAJOB As String = "OpenJobMoveUpdateExtraOnly"
    Public Const OPENTOUSNCOAJOB As String = "OpenTousJob"
    Public Const CLOSENCOAJOB As String = "CloseJobV5"
    Public Const CHECKNCOATOUS As String = "CheckTOUS"
    Public Const PROCESSNCOARECORDS As String = "NCOA"
    Public Const FILEIDBACKUPSITE As String = "fileIDBackup.jsp"
    Public Const ACCOUNTINGSITE As String = "Accounting"
    Public Const REPORTSITE As String = "Report2"

    Public Const TABBUILDERFILE As String = "C:\work\ncoa\tabbuilder.txt"

#End Region

    Public Const OFFICE416NUMBER As String = "555-555-0100"
    Public Const OFFICE800NUMBER As String = "1-800-555-0100"
    Public Const TECHSUPPORTEXTENSION As String = "extension 3"
    Public Const ADMINEXTENSION As String = "extension 5"

    Public Const ANCHOR_PATH_IN As String = "C:\NCOA\INPUT\"
    Public Const ANCHOR_PATH_OUT As String = "C:\NCOA\OUTPUT\"

    ''' <summary>
    ''' Four distinct Short results, 0 to 3, that callers can compare against.
    ''' </summary>
    Public Const NOCANCEL As Short = 0
    Public Const YESCANCEL As Short = 1
    Public Const norecords As Short = 2
    Public Const errorReturn As Short = 3




End Module
