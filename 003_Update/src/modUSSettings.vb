Option Strict Off
Option Explicit On
Imports System.IO

Namespace Update
Module modUSSettings

    ''' <summary>
    ''' An empty registry value gives -1, so callers can tell an unset option from a stored 0. Any
    ''' other text goes through GetAnyShort.
    ''' </summary>
    Public Function GetUSCorrectionOption(ByRef corOption As String) As Short

        Dim sAns As String

        sAns = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, "", True)

        If sAns = "" Then
            GetUSCorrectionOption = -1
        Else
            GetUSCorrectionOption = GetAnyShort(sAns)

        End If

    End Function
    Public Function GetUSCorrectionOptionBoolean(corOption As String, Optional defaultValue As Boolean = False) As Boolean

        Dim sAns As String

        sAns = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, "", True)

        ' Blank or whitespace-only text counts as unset and returns defaultValue. Anything else
        ' goes through YesToBoolean, which pairs with BooleanToYesNo in
        ' SaveUSCorrectionOptionBoolean.
        If Not String.IsNullOrWhiteSpace(sAns) Then
            Return YesToBoolean(sAns)
        Else
            Return defaultValue
        End If
    End Function
    Public Function GetUSDataCurrentPath() As String

        'return user data path
        Dim dpath As String
        ' A non-blank forced path is returned as is and skips the directory creation below.
        If Not String.IsNullOrWhiteSpace(forceUSDataPath) Then
            Return forceUSDataPath
        End If
        dpath = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US", AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress") & "data\us", False)
        If Not String.IsNullOrWhiteSpace(dpath) AndAlso Directory.Exists(dpath) = False Then
            MakeDirectory((dpath))
        End If
        Return dpath

    End Function
    ''' <summary>
    ''' Writes the "US" value that GetUSDataCurrentPath reads.
    ''' </summary>
    Public Sub SaveDataCurrentPathUS(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US", dataPath)
    End Sub
    ''' <summary>
    ''' Writes the "Current" value under the Data key, not the "US" value read by
    ''' GetUSDataCurrentPath.
    ''' </summary>
    Public Sub SaveUSDataCurrentPath(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", dataPath)
    End Sub
    Public Function GetUSDataSizeSpecs() As String

        Dim sAns As String

        sAns = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US Sort Specifications", "", True)

        If sAns = "" Then
            sAns = My.Application.Info.DirectoryPath & "\data\us\SortationSizeSpecs.mdb"
            SetUSDataSizeSpecs(sAns)
        End If

        Return sAns

    End Function
    Public Sub SetUSDataSizeSpecs(ByRef sizeSpecsPath As String)

        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US Sort Specifications", sizeSpecsPath)

    End Sub

    Public Function GetUSZoneMatrixFile() As String
        ' Follows whichever US data path is in effect, including forceUSDataPath.
        Return AddDirSep(GetUSDataCurrentPath()) & "ZMFull.txt"
    End Function
    Public Sub SaveUSCorrectionOption(ByRef corOption As String, ByRef corValue As Short)

        ' The short is stored as text and read back by GetUSCorrectionOption.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, CStr(corValue))

    End Sub
    Public Sub SaveUSCorrectionOptionBoolean(ByRef corOption As String, ByRef corValue As Boolean)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, BooleanToYesNo(corValue))

    End Sub
    Public Function GetLastLocationForUSParemeterReport() As String

        Dim sAns As String

        sAns = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Parameter_Report_Save_Location", "", True)

        ' Both an unset value and a folder that no longer exists give "". Callers therefore get
        ' either an existing folder or an empty string.
        If sAns = "" Then
            sAns = ""
        Else
            If Not Directory.Exists(sAns) Then
                sAns = ""
            End If
        End If

        Return sAns

    End Function
    Public Sub SetLastLocationForUSParemeterReport(ByRef location As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Parameter_Report_Save_Location", location)

    End Sub
    Public Function GetLastLocationForUSQualificationReport() As String

        Dim sAns As String

        sAns = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Qualification_Report_Save_Location", "", True)

        If sAns = "" Then
            sAns = ""
        Else
            ' Same rule as the parameter report location, but the check goes through the
            ' DirectoryExists helper.
            If Not DirectoryExists(sAns) Then
                sAns = ""
            End If
        End If

        Return sAns
    End Function

    Public Sub SetLastLocationForUSQualificationReport(ByRef location As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Qualification_Report_Save_Location", location)

    End Sub

    Public Function GetUSSpecs() As String

        Return AddDirSep(GetDataPath()) & "USSpecs.mdb"

    End Function

    Public Function GetDoCreateCertifcationTable() As Boolean
        ' The value is trimmed and uppercased before GetAnyBoolean sees it.
        Dim value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Create_Certification_Export_Table", "", True).Trim.ToUpper
        Return GetAnyBoolean(value)
    End Function

    Public Function GetDoGetValuesFromFileFormUsSortOptions() As Boolean
        Dim value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Get_File_Values_Form_US_Sort_Options", "", True).Trim.ToUpper
        ' Only "TRUE" after trimming and uppercasing counts. For example, " true " gives True,
        ' while "YES" or an unset value gives False.
        If value.Equals("TRUE") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetDefaultOriginZip() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointZip", "", True)
    End Function

    Public Sub SetDefaultOriginZip(zip As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointZip", zip)
    End Sub
    Public Function GetDefaultOriginCity() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointCity", "", True)
    End Function

    Public Sub SetDefaultOriginCity(city As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointCity", city)
    End Sub
    Public Function GetDefaultOriginState() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointState", "", True)
    End Function

    Public Sub SetDefaultOriginState(state As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointState", state)
    End Sub
    Public Sub SetOELPosition(ByVal value As String, ByVal grouptype As String)
        ' The group type is compared case-insensitively. Any value other than TRAY or BUNDLE
        ' writes nothing.
        If grouptype.ToUpper = "TRAY" Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELTrayPosition", value)
        ElseIf grouptype.ToUpper = "BUNDLE" Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", value)
        End If
    End Sub
    ''' <summary>
    ''' An unset tray position becomes "ALL" and an unset bundle position becomes "FIRST". Any other
    ''' group type returns "" at once and skips the write-back.
    ''' </summary>
    Public Function GetOELposition(ByVal grouptype As String) As String
        If grouptype.ToUpper = "TRAY" Then
            GetOELposition = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELTrayPosition", "", True)
            If GetOELposition = "" Then
                GetOELposition = "ALL"
            End If

        ElseIf grouptype.ToUpper = "BUNDLE" Then
            GetOELposition = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", "", True)
            If GetOELposition = "" Then
                GetOELposition = "FIRST"
            End If
        Else
            Return ""
        End If
        ' Stores the value just read or defaulted, so a default is saved on the first call.
        SetOELPosition(GetOELposition, grouptype)
    End Function

End Module
End Namespace
