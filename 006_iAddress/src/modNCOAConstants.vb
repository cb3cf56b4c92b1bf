' Builds the host and path parts of the move-update service addresses, and the scheme prefix that
' goes in front of them. Each address function checks its overrides in a fixed order, first a set
' override, then environment variables, then a registry value for the general NCOA server, and
' finally a built-in default. The function then appends a path from the path helpers or the path
' constants. None of the returned hosts carries a scheme, so callers prefix HTTPPATH to the
' result. Because of Option Compare Text, every string equality test here ignores case.
Option Compare Text
Option Explicit On
Imports System.Runtime.InteropServices.Marshal

Module modNCOAConstants
    '---------------------------------------------------------
    ' USNCOA constants
    '---------------------------------------------------------
    'USNCOA Server locations
    Public Const CNSTSERVERLOCATIONNCOABACKUP As String = "ncoa-backup.example" 'Functional USNCOA Server
    Public Const CNSTSERVERLOCATIONIMB As String = "imb-server.example" 'IMB server
    'USNCOA Server paths
    Public Const CNSTSERVERPATHNCOA As String = "/NCOA/"
    Public Const CNSTSERVERPATHIMB As String = "/IMBSerialjsp/" 'IMB path
    Private Const CNSTSERVERPATH As String = "/NCOA/"

    'USNCOA pages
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

    ''Tab_File_Build
    Public Const USNCOACURRENTVERSION As String = "1"

    'USNCOA what to do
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
    Public Const OFFICE416NUMBER As String = "416-555-0100"
    Public Const OFFICE800NUMBER As String = "1-800-555-0100"
    Public Const TECHSUPPORTEXTENSION As String = "extension 3"
    Public Const ADMINEXTENSION As String = "extension 5"
    Public Const ANCHOR_PATH_IN As String = "C:\NCOA\INPUT\"
    Public Const ANCHOR_PATH_OUT As String = "C:\NCOA\OUTPUT\"

    'Global Constants
    Public Const NOCANCEL As Short = 0
    Public Const YESCANCEL As Short = 1
    Public Const norecords As Short = 2
    Public Const errorReturn As Short = 3

    Public Function ANCHORURL() As String
        ANCHORURL = "ncoa-partner.example"
    End Function
    ''' <summary>
    ''' If the override is set, it replaces only the host, and the NCOA path is still appended.
    ''' Unlike SERVERURLNCOA, this uses the constant path, so IADDRESSSERVERPATHNCOA has no effect
    ''' here.
    ''' </summary>
    Public Function SERVERURLNCOAUSCUSTOMER() As String
        If ncoaServerOverride <> "" Then
            SERVERURLNCOAUSCUSTOMER = ncoaServerOverride & CNSTSERVERPATHNCOA
            Exit Function
        End If
        SERVERURLNCOAUSCUSTOMER = C.SERVER_DOMAIN_NAME_US_NCOA() & CNSTSERVERPATHNCOA

    End Function
    Public Function SERVERURLNCOACUSTOMER() As String
        If ncoaServerOverride <> "" Then
            SERVERURLNCOACUSTOMER = ncoaServerOverride & CNSTSERVERPATHNCOA
            Exit Function
        End If

        SERVERURLNCOACUSTOMER = C.SERVER_DOMAIN_NAME_CA_NCOA_OLD() & CNSTSERVERPATHNCOA

    End Function
    Public Function SERVERURLNCOACUSTOMERNEW() As String
        If ncoaServerOverride <> "" Then
            SERVERURLNCOACUSTOMERNEW = ncoaServerOverride & CNSTSERVERPATHNCOA
            Exit Function
        End If

        SERVERURLNCOACUSTOMERNEW = C.SERVER_DOMAIN_NAME_CA_NCOA_NEW & CNSTSERVERPATHNCOA

    End Function
    ''' <summary>
    ''' The host is chosen in this order: the override, then IADDRESSSERVER, then the registry
    ''' value, then the default. An unset or empty source falls through to the next one. The path
    ''' comes from SERVERPATHNCOA, so the host and the path can be overridden separately.
    ''' </summary>
    Public Function SERVERURLNCOA() As String
        If ncoaServerOverride <> "" Then
            SERVERURLNCOA = ncoaServerOverride
        ElseIf Environ("IADDRESSSERVER") <> "" Then
            SERVERURLNCOA = Environ("IADDRESSSERVER")
        ElseIf gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True) <> "" Then
            ' The registry lookup runs a second time here to fetch the value that the test above
            ' found non-empty.
            SERVERURLNCOA = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True)
        Else
            SERVERURLNCOA = C.SERVER_DOMAIN_NAME_CA_NCOA_OLD()
        End If

        SERVERURLNCOA = SERVERURLNCOA & SERVERPATHNCOA()
    End Function
    ''' <summary>
    ''' The host is chosen by whichServer, and the path by SERVERPATH with the same argument. For
    ''' example, "IMB" with no environment overrides gives "imb-server.example/IMBSerialjsp/". Any
    ''' unrecognised value is used as the host itself and gets an empty path, so "foo" returns
    ''' "foo".
    ''' </summary>
    Public Function SERVERURL(ByRef whichServer As String) As String
        ''p_params = string indicates NCOA or FileID Backup Upload.  We will default and return CNSTSERVERLOCATIONNCOA if they do not
        ''specify and give the customer the best chance of automanaully patching itself to a working USNCOA server
        Dim RV As String = ""

        'is this for NCOA
        If whichServer = PROCESSNCOARECORDS Then
            If ncoaServerOverride <> "" Then
                RV = ncoaServerOverride
            Else
                If Environ("IADDRESSSERVER") <> "" Then
                    RV = Environ("IADDRESSSERVER")
                Else
                    If gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True) <> "" Then
                        RV = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NCOA SERVER", "", True)
                    Else
                        RV = C.SERVER_DOMAIN_NAME_CA_NCOA_OLD()
                    End If
                End If
            End If

            'is this for NCOABACKUP
        Else
            ' The backup host is fixed. The override, the environment and the registry are all
            ' ignored for it.
            If whichServer = "NCOABACKUP" Then
                RV = CNSTSERVERLOCATIONNCOABACKUP
            ElseIf whichServer = "IMB" Then
                ' IMB uses the same IADDRESSSERVER variable as NCOA, but it does not use the
                ' override or the registry.
                If Environ("IADDRESSSERVER") <> "" Then
                    RV = Environ("IADDRESSSERVER")
                Else
                    RV = CNSTSERVERLOCATIONIMB
                End If
            Else
                ' This passthrough lets a caller give an explicit host. SERVERPATH returns "" for
                ' such values unless IADDRESSSERVERPATH is set.
                RV = whichServer
            End If
        End If

        SERVERURL = RV & SERVERPATH(whichServer)
    End Function
    Public Function SERVERPATHNCOA() As String
        'temp code during migration
        If Environ("IADDRESSSERVERPATHNCOA") <> "" Then
            ' The environment value is returned as it is, so it must include its own leading and
            ' trailing slashes to join correctly with the host.
            SERVERPATHNCOA = Environ("IADDRESSSERVERPATHNCOA")
        Else
            SERVERPATHNCOA = CNSTSERVERPATHNCOA
        End If
    End Function
    ''' <summary>
    ''' When IADDRESSSERVERPATH is set, it applies to every server kind, including passthrough
    ''' hosts. Otherwise NCOA and NCOABACKUP share the "/NCOA/" path.
    ''' </summary>
    Public Function SERVERPATH(ByRef whichServer As String) As String
        ''p_params = string indicates NCOA or FileID Backup Upload.  We will default and return CNSTSERVERLOCATIONNCOA if they do not
        ''specify and give the customer the best chance of automanaully patching itself to a working USNCOA server

        If Environ("IADDRESSSERVERPATH") <> "" Then
            'If devmode use this for now later we will just add another server to the NCOA system
            SERVERPATH = Environ("IADDRESSSERVERPATH")
        Else
            If whichServer = PROCESSNCOARECORDS Or whichServer = "NCOABACKUP" Then
                SERVERPATH = CNSTSERVERPATHNCOA
            ElseIf whichServer = "IMB" Then
                SERVERPATH = CNSTSERVERPATHIMB
            Else
                SERVERPATH = ""
            End If
        End If
    End Function
    Public Function HTTPPATH() As String
        ' IADDRESS_SERVER, which points the move-update servers at one server of this machine (Constants.vb), gives the scheme too.
        Dim localServer As String = Environment.GetEnvironmentVariable("IADDRESS_SERVER")
        If Not String.IsNullOrWhiteSpace(localServer) Then Return New Uri(localServer).Scheme & "://"
        ' Outside production the scheme is always plain http, unless IADDRESS_SERVER above has
        ' already decided it.
        If C.isProduction() = False Then
            HTTPPATH = "http://"
            Exit Function
        End If
        ' Under text comparison, "on" or "On" also selects https. Any other value, including
        ' empty, gives http.
        If GetSSLSetting() = "ON" Then
            HTTPPATH = "https://"
        Else
            HTTPPATH = "http://"
        End If
    End Function
    Public Function HTTPPATH(ByVal devoverride As String) As String
        If C.isDevMode() Then
            HTTPPATH = devoverride
        Else
            HTTPPATH = HTTPPATH()
        End If
    End Function

End Module
