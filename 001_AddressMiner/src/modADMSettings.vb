''' <summary>
''' Reads the program's settings from registry values under HKEY_LOCAL_MACHINE into public module
''' variables, and sets WrenchDir to the application's directory, so LoadSettings must run before
''' any code that reads them. The postal database path is chosen in order: the
''' GetAddCorrectDBFullName result for Now if it is non-empty, then the current name, then the
''' future name. The current and future names are used only when they are non-empty and Dir finds
''' them. If none qualifies, a message naming the time is shown and False is returned with sePostal
''' unchanged. On success it returns True after passing sePostal through StripFileName.
''' </summary>
Module modADMSettings
    Public Const DEBUG_ON = False
    Public TESTMODE As Boolean
    Public DO_CANCEL As Boolean
    Public WrenchDir As String
    Public AUTOMATION_ON As Boolean
    Public sePostalCurrent As String
    Public sePostalFuture As String
    Public sePostal As String
    Public PostalDB As DBOLE
    Public preloaderrors As String
    Public seAutoCfgD As String
    Public seFXDIn As String
    Public seFXDOut As String
    Public Function LoadSettings() As Boolean
        seFXDIn = gReg.ReadRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Flagship\Address Miner\Settings", "seFXDIn", True)
        seFXDOut = gReg.ReadRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Flagship\Address Miner\Settings", "seFXDOut", True)
        seAutoCfgD = gReg.ReadRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Flagship\Address Miner\Settings", "seAutoCfgD", True)
        sePostalCurrent = gReg.ReadRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Flagship\iAddress\Data", "Current", True)
        sePostalFuture = gReg.ReadRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Flagship\iAddress\Data", "Future", True)
        TESTMODE = YesToBoolean(gReg.ReadRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Flagship\Address Miner\Settings", "TESTMODE", True))
        WrenchDir = My.Application.Info.DirectoryPath
        If Not GetAddCorrectDBFullName(Now) = "" Then
            sePostal = GetAddCorrectDBFullName(Now)
        ElseIf Not GetCorrectDBFullNameCurrent() = "" And Not Dir(GetCorrectDBFullNameCurrent()) = "" Then
            sePostal = GetCorrectDBFullNameCurrent()
        ElseIf Not GetCorrectDBFullNameFuture() = "" And Not Dir(GetCorrectDBFullNameFuture()) = "" Then
            sePostal = GetCorrectDBFullNameFuture()
        Else
            MsgBox(Lt("No data exists for ") & Now, MsgBoxStyle.OkOnly, "iAddress™")
            LoadSettings = False
            Exit Function
        End If
        LoadSettings = True
        sePostal = StripFileName(sePostal)
    End Function
End Module
