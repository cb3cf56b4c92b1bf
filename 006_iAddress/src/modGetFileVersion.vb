' Reports a component file's version and finds where a COM component is registered. A ProgID is
' first checked against the top-level key names of HKEY_CLASSES_ROOT. It is then resolved through
' its CLSID to the InprocServer32 default value, so getRegisterdFilePath calls isDLLRegistered
' before reading either value. GetRegisteredName maps a component file name to a ProgID or to the
' markers SYSTEM or UNKNOWN, and ConvertToLongPath rebuilds a short path one segment at a time
' with Dir$. Option Compare Text makes string = and Select Case comparisons ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports iAddress.modIAddressMessage
Module modGetFileVersion
	
	
    Public Function GetFileVersion(ByRef inFile As String) As String
        ' Nothing, empty and whitespace-only paths return "" before any file system call.
        If String.IsNullOrWhiteSpace(inFile) Then Return ""
        ' AndAlso skips GetVersionInfo for a missing file, where it would throw. A file without a
        ' version resource has FileVersion Nothing and falls through to "".
        If System.IO.File.Exists(inFile) AndAlso _
           FileVersionInfo.GetVersionInfo(inFile).FileVersion IsNot Nothing Then _
            Return FileVersionInfo.GetVersionInfo(inFile).FileVersion.ToString()
        Return ""
    End Function
    Public Function isDLLRegistered(ByVal dllName As String) As Boolean
        ' Matches only a whole top-level key name under HKEY_CLASSES_ROOT, ignoring case as the
        ' registry does, so "ADODB" does not match "ADODB.Connection".
        Dim myKey As Boolean = My.Computer.Registry.ClassesRoot.GetSubKeyNames.Contains(dllName, StringComparer.OrdinalIgnoreCase)
        If Not myKey Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Resolves a ProgID in two registry reads: the default value of HKCR\&lt;ProgID&gt;\CLSID
    ''' gives the class ID, and the default value of HKCR\CLSID\&lt;class ID&gt;\InprocServer32
    ''' gives the server path. An unregistered ProgID returns "" without reading either.
    ''' </summary>
    Public Function getRegisterdFilePath(ByVal dllName As String) As String
        Dim CLSID As String
        Dim InprocServer32 As String

        Dim Result As String

        'Is DLL in Registry?
        If isDLLRegistered(dllName) Then

            'Get Class ID from Program ID
            CLSID = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" & dllName & "\CLSID", "", "")

            'Get InprocServer32 from Class ID
            InprocServer32 = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\CLSID\" & CLSID & "\InprocServer32", "", "")
            ' Registry.GetValue returns the supplied default "" when the key exists but has no
            ' default value. Option Strict Off lets its Object result be assigned to a String.
            Result = InprocServer32
        Else
            Result = ""
        End If

        Return Result
    End Function
    ''' <summary>
    ''' Returns a ProgID for the listed components that have one, "UNKNOWN" for four named files, or
    ''' "SYSTEM" for every other listed file and for any unlisted name. A Nothing filename throws at
    ''' ToUpper.
    ''' </summary>
    Public Function GetRegisteredName(ByVal filename As String) As String
        ' The Case labels already ignore case under Option Compare Text. The upper-cased name is
        ' what the debug message shows.
        filename = filename.ToUpper

        Select Case filename
            Case "ADDRESSMINER.OCX"
                Return "AddressMiner.ADMMain"
            Case "IADDRESSCORP.OCX"
                Return "IADDRESSCORP.IAddressCorpCtrl.1"
            Case "IADDRESSCOR.OCX"
                Return "IADDRESSCOR.IAddressCorCtrl.1"
            Case "IADDPCAD.OCX"
                Return "IADDPCAD.IAddPCadCtrl.1"
            Case "IADDPOCAD.OCX"
                Return "IADDPOCAD.IAddPOCadCtrl.1"
            Case "CANLCP2017.OCX"
                Return "CANLCP2017.CANLCP2017Ctrl.1"
            Case "CANLCP2016.OCX"
                Return "CANLCP2016.CANLCP2016Ctrl.1"
            Case "PRILALIX.DLL"
                Return "PRILALIX.CANLCPRPT"
            Case "JOBWIZ.DLL"
                Return "jobWiz.member"
            Case "ABSPDF_CREATOR.DLL"
                Return "absPDF_Creator"
            Case "ADODB.DLL"
                Return "ADODB.Connection"
            Case "IADDCORUS.OCX"
                Return "IADDCORUS.IAddCorUSCtrl.1"
            Case "LCPUS2015QS.OCX"
                Return "LCPUS2015QS.Lcpus2015qsCtrl.1"
            Case "LCPUS2015QV.OCX"
                Return "LCPUS2015QV.Lcpus2015qvCtrl.1"
            Case "LCPUS2015QREPORTS.DLL"
                Return "lcpus2015qreports.USSortRep"
            Case "LCPUS2015QLABELS.DLL"
                Return "lcpus2015qlabels.USPrint"
            Case "LCPUS2017QS.OCX"
                Return "LCPUS2017QS.Lcpus2017qsCtrl.1"
            Case "LCPUS2017QV.OCX"
                Return "LCPUS2017QV.Lcpus2017qvCtrl.1"
            Case "LCPUS2017QREPORTS.DLL"
                Return "lcpus2017qreports.USSortRep"
            Case "LCPUS2018QREPORTS.DLL"
                Return "lcpus2018qreports.USSortRep"
            Case "LCPUS2017QLABELS.DLL"
                Return "lcpus2017qlabels.USPrint"
            Case "USPS4CBW.OCX"
                Return "USPS4CBW.Usps4cbwCtrl.1"
            Case "JOBWIZUS.DLL"
                Return "jobWizUS.member"
            ' These four return UNKNOWN rather than SYSTEM, so a caller can tell them apart from
            ' the system components.
            Case "IADDINTELL.DLL"
                Return "UNKNOWN"
            Case "IADDRESSDOTNET.DLL"
                Return "UNKNOWN"
            Case "IADDRESSUSDOTNET.DLL"
                Return "UNKNOWN"
            Case "TRUXDEVCMP.DLL"
                Return "UNKNOWN"
            Case "COMCTL32.OCX"
                Return "SYSTEM"
            Case "COMDLG32.OCX"
                Return "SYSTEM"
            Case "DAO350.DLL"
                Return "SYSTEM"
            Case "DAO360.DLL"
                Return "SYSTEM"
            Case "DBGRID32.OCX"
                Return "SYSTEM"
            Case "EXPSRV.DLL"
                Return "SYSTEM"
            Case "HHCTRL.OCX"
                Return "SYSTEM"
            Case "ICONV.DLL"
                Return "SYSTEM"
            Case "IFORCEUNI.DLL"
                Return "SYSTEM"
            Case "ITIRCL.DLL"
                Return "SYSTEM"
            Case "ITSS.DLL"
                Return "SYSTEM"
            Case "LIBXML2.DLL"
                Return "SYSTEM"
            Case "MFC42.DLL"
                Return "SYSTEM"
            Case "MSCOMCT2.OCX"
                Return "SYSTEM"
            Case "MSCOMCTL.OCX"
                Return "SYSTEM"
            Case "MSFLXGRD.OCX"
                Return "SYSTEM"
            Case "MSHFLXGD.OCX"
                Return "SYSTEM"
            Case "MSINET.OCX"
                Return "SYSTEM"
            Case "MSJET35.DLL"
                Return "SYSTEM"
            Case "MSJET40.DLL"
                Return "SYSTEM"
            Case "MSJINT35.DLL"
                Return "SYSTEM"
            Case "MSJINT40.DLL"
                Return "SYSTEM"
            Case "MSJTER35.DLL"
                Return "SYSTEM"
            Case "MSJTER40.DLL"
                Return "SYSTEM"
            Case "MSJTES40.DLL"
                Return "SYSTEM"
            Case "MSMASK32.OCX"
                Return "SYSTEM"
            Case "MSRD2X35.DLL"
                Return "SYSTEM"
            Case "MSRD2X40.DLL"
                Return "SYSTEM"
            Case "MSRD3X40.DLL"
                Return "SYSTEM"
            Case "MSRDO20.DLL"
                Return "SYSTEM"
            Case "MSREPL35.DLL"
                Return "SYSTEM"
            Case "MSREPL40.DLL"
                Return "SYSTEM"
            Case "MSVCP60.DLL"
                Return "SYSTEM"
            Case "MSVCRT.DLL"
                Return "SYSTEM"
            Case "MSWDAT10.DLL"
                Return "SYSTEM"
            Case "MSWSTR10.DLL"
                Return "SYSTEM"
            Case "MSXML3.DLL"
                Return "SYSTEM"
            Case "MSXML3A.DLL"
                Return "SYSTEM"
            Case "MSXML3R.DLL"
                Return "SYSTEM"
            ' QRC.DLL and US_TS_PRINT.OCX sit among the SYSTEM entries but return ProgIDs, so the
            ' entries are not grouped by result.
            Case "QRC.DLL"
                Return "QRC.Controller"
            Case "RDOCURS.DLL"
                Return "SYSTEM"
            Case "RICHED32.DLL"
                Return "SYSTEM"
            Case "RICHTX32.OCX"
                Return "SYSTEM"
            Case "SCRRUN.DLL"
                Return "SYSTEM"
            Case "SHELL32.DLL"
                Return "SYSTEM"
            Case "TABCTL32.OCX"
                Return "SYSTEM"
            Case "USPS4CB.DLL"
                Return "SYSTEM"
            Case "US_TS_PRINT.OCX"
                Return "US_TS_PRINT.USPrint"
            Case "VB5DB.DLL"
                Return "SYSTEM"
            Case "VB6STKIT.DLL"
                Return "SYSTEM"
            Case "VBAJET32.DLL"
                Return "SYSTEM"
            Case "VBPRNDLG.DLL"
                Return "SYSTEM"
            Case "WIAAUT.DLL"
                Return "SYSTEM"
            Case "ZLIB.DLL"
                Return "SYSTEM"
            Case "ZLIB1.DLL"
                Return "SYSTEM"
            Case "ZLIBW32.DLL"
                Return "SYSTEM"
            Case "addressminer.ocx"
                Return "AddressMiner.ADMMain"
            Case Else
                ' The message appears only when DEBUG_MODE equals "ON", and "on" also matches
                ' under Option Compare Text. An unset variable is Nothing, which compares as "".
                Dim sDebugEnv As String = Environment.GetEnvironmentVariable("DEBUG_MODE")
                If sDebugEnv = "ON" Then MsgBox(filename & " appears in updates.tab but is not handled in the updater modUpdate->getRegisteredName.", MsgBoxStyle.OkOnly, "iAddress™")
                Return "SYSTEM"
        End Select

    End Function
    ''' <summary>
    ''' Rebuilds the path one segment at a time and asks Dir$ for each segment's stored name. The
    ''' second character must be ":" for a drive path or "\" for a UNC path; otherwise the result
    ''' starts empty.
    ''' </summary>
    Private Function ConvertToLongPath(ByRef sShortPath As String) As String
        ' A path shorter than two characters throws at Substring(1, 1).
        Dim sLongPath As String = ""

        ' lLastWhackPosition is a 1-based InStr position of a backslash, which is also the 0-based
        ' index of the character after it, so it serves directly as a Substring start.
        Dim lWhackPosition As Integer, lLastWhackPosition As Integer

        ' First three characters are the drive letter and the colon
        Dim start As String = sShortPath.Substring(1, 1)

        ' Test for UNC-Path
        If start = "\" Then
            ' For UNC-Paths the first three characters and the ServerName
            ' before the whack of the share name are skipped
            lWhackPosition = sShortPath.IndexOf("\", 1, 1, StringComparison.Ordinal)
            ' For "\\srv\share\x", IndexOf finds index 5, which is stored as 6. Substring(0, 5)
            ' keeps "\\srv", and the share name is then resolved like any other segment.
            lLastWhackPosition = sShortPath.IndexOf("\", lWhackPosition + 1, StringComparison.Ordinal) + 1
            sLongPath = sShortPath.Substring(0, lLastWhackPosition - 1)

        ElseIf start = ":" Then
            'otherwise only the first two characters (the drive letter) are skipped
            lLastWhackPosition = InStr(3, sShortPath, "\")
            ' For "C:\PROGRA~1\APP\f.txt", InStr finds the first backslash at 3, so sLongPath
            ' starts as "C:".
            sLongPath = sShortPath.Substring(0, 2)

        End If

        'Find the next backslash
        lWhackPosition = InStr(lLastWhackPosition + 1, sShortPath, "\")
        Do Until lWhackPosition = 0
            'Build up the path one whack at a time
            Dim smallPath As String = sShortPath.Substring(lLastWhackPosition, (lWhackPosition - lLastWhackPosition - 1))
            ' Dir$ returns just the name of the matching entry in its stored form, which is
            ' appended to the prefix rebuilt so far. If nothing matches, it returns "" and that
            ' segment comes out empty.
            sLongPath = sLongPath & "\" & Dir$(sLongPath & "\" & smallPath, FileAttribute.Directory)

            'look for another whack
            lLastWhackPosition = lWhackPosition
            lWhackPosition = InStr(lLastWhackPosition + 1, sShortPath, "\")
        Loop

        ' Get the last fragment that has had no "whack" in it
        Dim lastPath As String = sShortPath.Substring(lLastWhackPosition)
        sLongPath = sLongPath & "\" & Dir$(sLongPath & "\" & lastPath, FileAttribute.Directory)
        Return sLongPath
    End Function

End Module
