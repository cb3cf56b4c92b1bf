' Reads and writes US options and data paths in the registry and supplies a default when a value
' is missing. Option Compare Text makes every string = comparison here case-insensitive, including
' the checks against empty strings. Several getters write their default back, so the registry
' holds a value after the first read. Those are GetUSDataSizeSpecs and GetOELposition.
' GetUSDataCurrentPath also creates its folder on disk as a side effect.
Option Compare Text

Imports System.IO

Module modUSSettings

    Function GetUSCorrectionOption(ByRef corOption As String) As Short
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us\Correction", corOption, "", True)
        ' An unset option returns -1 as its sentinel. Any stored text goes through GetAnyShort, so
        ' a stored "3" gives 3.
        Return If(ss = "", -1, GetAnyShort(ss))
    End Function

    Function GetUSCorrectionOptionBoolean(corOption As String, Optional defaultValue As Boolean = False) As Boolean
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us\Correction", corOption, "", True)
        ' A value made only of whitespace counts as unset, so defaultValue is returned rather than
        ' parsing it.
        If Not String.IsNullOrWhiteSpace(ss) Then
            Return YesToBoolean(ss)
        Else
            Return defaultValue
        End If
    End Function

    Function GetUSDataCurrentPath() As String
        ' A non-blank forceUSDataPath overrides the registry and skips the directory check below.
        If Not String.IsNullOrWhiteSpace(forceUSDataPath) Then
            Return forceUSDataPath
        End If

        Dim dataPath As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Data", "US", AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress") & "data\us", False)

        ' A missing folder is created before the path is returned. An empty path is returned as it
        ' is.
        If Not String.IsNullOrWhiteSpace(dataPath) AndAlso
                Not Directory.Exists(dataPath) Then

            MakeDirectory(dataPath)

        End If

        Return dataPath
    End Function

    Sub SaveDataCurrentPathUS(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Data", "US", dataPath)
    End Sub

    Sub SaveUSDataCurrentPath(ByRef dataPath As String)
        ' This writes the Current value, not the US value that GetUSDataCurrentPath reads.
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Data", "Current", dataPath)
    End Sub

    Function GetUSDataSizeSpecs() As String
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Data",
                                                "US Sort Specifications", "", True)
        ' On first use the default .mdb under the application folder is stored, so later calls
        ' read it from the registry.
        If ss = "" Then
            ss = My.Application.Info.DirectoryPath & "\data\us\SortationSizeSpecs.mdb"
            SetUSDataSizeSpecs(ss)
        End If

        Return ss
    End Function

    Sub SetUSDataSizeSpecs(ByRef sizeSpecsPath As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Data", "US Sort Specifications", sizeSpecsPath)
    End Sub

    Function GetUSZoneMatrixFile() As String
        ' Because it goes through GetUSDataCurrentPath, this can create the data folder as a side
        ' effect.
        Return AddDirSep(GetUSDataCurrentPath()) & "ZMFull.txt"
    End Function

    Sub SaveUSCorrectionOption(ByRef corOption As String, ByRef corValue As Short)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us\Correction", corOption, CStr(corValue))
    End Sub

    Sub SaveUSCorrectionOptionBoolean(ByRef corOption As String, ByRef corValue As Boolean)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us\Correction", corOption, BooleanToYesNo(corValue))
    End Sub

    Function GetLastLocationForUSParemeterReport() As String
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us",
                                                "Last_US_Parameter_Report_Save_Location", "", True)
        ' The result is empty when nothing is saved or when the saved folder no longer exists, so
        ' callers get either a usable folder or an empty string.
        If ss = "" Then
            ss = ""
        Else
            If Not Directory.Exists(ss) Then ss = ""
        End If
        Return ss
    End Function

    Sub SetLastLocationForUSParemeterReport(ByRef location As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "Last_US_Parameter_Report_Save_Location",
                              location)
    End Sub

    Function GetLastLocationForUSQualificationReport() As String
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us",
                                                "Last_US_Qualification_Report_Save_Location", "", True)
        If ss = "" Then
            ss = ""
        Else
            If Not DirectoryExists(ss) Then ss = ""
        End If
        Return ss
    End Function

    Sub SetLastLocationForUSQualificationReport(ByRef location As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "Last_US_Qualification_Report_Save_Location",
                              location)
    End Sub

    Function GetUSSpecs() As String
        ' This is based on GetDataPath, not on the US data path used by GetUSZoneMatrixFile.
        Return AddDirSep(GetDataPath()) & "USSpecs.mdb"
    End Function

    Function GetDoCreateCertifcationTable() As Boolean
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us",
                                                "Do_Create_Certification_Export_Table", "", True).Trim.ToUpper
        Return GetAnyBoolean(ss)
    End Function

    Function GetDoGetValuesFromFileFormUsSortOptions() As Boolean
        ' Only the text TRUE, trimmed and in any case, gives True; other values that
        ' GetAnyBoolean might accept give False here.
        Dim ss As String = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us",
                                                "Do_Get_File_Values_Form_US_Sort_Options", "", True) _
                             .Trim.ToUpper
        If ss.Equals("TRUE") Then
            Return True
        Else
            Return False
        End If
    End Function

    Function GetDefaultOriginZip() As String
        ' These origin getters return an empty string when the value is unset and supply no other
        ' default.
        Return gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "EntryPointZip", "", True)
    End Function

    Sub SetDefaultOriginZip(ByVal zip As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "EntryPointZip", zip)
    End Sub

    Function GetDefaultOriginCity() As String
        Return gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "EntryPointCity", "", True)
    End Function

    Sub SetDefaultOriginCity(ByVal city As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "EntryPointCity", city)
    End Sub

    Function GetDefaultOriginState() As String
        Return gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "EntryPointState", "", True)
    End Function

    Sub SetDefaultOriginState(ByVal state As String)
        gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "EntryPointState", state)
    End Sub

    Sub SetOELPosition(value As String, grouptype As String)
        ' Group types other than tray or bundle, in any case, are ignored and nothing is written.
        If grouptype.ToUpper = "TRAY" Then
            gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "OELTrayPosition", value)
        ElseIf grouptype.ToUpper = "BUNDLE" Then
            gReg.WriteRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "OELBundlePosition", value)
        End If
    End Sub

    Function GetOELposition(grouptype As String) As String
        Dim oelposition As String = ""
        If grouptype.ToUpper = "TRAY" Then
            oelposition = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "OELTrayPosition", "", True)
            ' An unset tray position defaults to ALL, and an unset bundle position defaults to
            ' FIRST.
            If oelposition = "" Then oelposition = "ALL"
        ElseIf grouptype.ToUpper = "BUNDLE" Then
            oelposition = gReg.ReadRegistryKey("SOFTWARE\ExampleSoft\iAddress\Options\us", "OELBundlePosition", "", True)
            If oelposition = "" Then oelposition = "FIRST"
        Else
            ' An unknown group type returns an empty string before any registry write.
            Return ""
        End If

        ' The resolved value, default included, is written back, so the default is stored the
        ' first time it is read.
        SetOELPosition(oelposition, grouptype)

        Return oelposition
    End Function

End Module
