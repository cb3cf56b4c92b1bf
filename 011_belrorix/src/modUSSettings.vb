''' <summary>
''' Reads and writes US-specific options and data locations through the shared gReg registry object.
''' Most values are a getter/setter pair under one of three keys: correction options, general US
''' options, or data paths. When the stored value is empty, getters fall back to -1 or a
''' caller-supplied default, a per-user application-data folder, a file beside the executable, or
''' ALL/FIRST. The size-specs and OEL getters write their fallback back to the registry. Derived
''' file paths such as the zone matrix file are built from these getters, so changing a stored path
''' moves them too.
''' </summary>
Module modUSSettings
    ''' <summary>
    ''' -1 marks "not set", which lets callers tell it apart from a stored 0. Stored text is
    ''' converted by GetAnyShort. The ByRef argument is never modified.
    ''' </summary>
    Function GetUSCorrectionOption(ByRef corOption As String) As Short
        Dim ret_value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, "", True)
        If (ret_value = "") Then
            Return -1
        Else
            Return GetAnyShort(ret_value)
        End If
    End Function


    ''' <summary>
    ''' Whitespace-only text counts as unset here, while GetUSCorrectionOption treats only "" as
    ''' unset. Values written by SaveUSCorrectionOptionBoolean through BooleanToYesNo are read back
    ''' through YesToBoolean.
    ''' </summary>
    Function GetUSCorrectionOptionBoolean(corOption As String, Optional defaultValue As Boolean = False) As Boolean
        Dim ret_value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, "", True)
        If (String.IsNullOrWhiteSpace(ret_value)) Then
            Return defaultValue
        Else
            Return YesToBoolean(ret_value)
        End If
    End Function

    Function GetUSDataCurrentPath() As String
        Dim ret_value As String

        ' A non-blank forceUSDataPath overrides the registry and skips the directory-creation step
        ' below.
        If (Not String.IsNullOrWhiteSpace(forceUSDataPath)) Then
            Return forceUSDataPath
        End If

        ret_value = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US", AddDirSep(GetUserAppDataPath) & AddDirSep("iAddress") & "data\us", False)
        If (Not String.IsNullOrWhiteSpace(ret_value)) Then
            If (Not System.IO.Directory.Exists(ret_value)) Then
                MakeDirectory((ret_value))
            End If
        End If
        Return ret_value
    End Function

    ''' <summary>
    ''' Writes the "US" value, which is the one GetUSDataCurrentPath reads.
    ''' </summary>
    Sub SaveDataCurrentPathUS(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US", dataPath)
    End Sub

    ''' <summary>
    ''' Writes the "Current" value, not "US", so this does not change what GetUSDataCurrentPath
    ''' returns.
    ''' </summary>
    Sub SaveUSDataCurrentPath(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", dataPath)
    End Sub
    Function GetUSDataSizeSpecs() As String
        Dim ret_value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US Sort Specifications", "", True)
        ' On the first read with nothing stored, the path next to the executable is saved. Later
        ' calls return that saved path even if the application directory moves.
        If (ret_value = "") Then
            ret_value = My.Application.Info.DirectoryPath & "\data\us\" & "SortationSizeSpecs.mdb"
            SetUSDataSizeSpecs(ret_value)
        End If
        Return ret_value
    End Function

    Sub SetUSDataSizeSpecs(ByRef sizeSpecsPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "US Sort Specifications", sizeSpecsPath)
    End Sub

    ''' <summary>
    ''' Calling GetUSDataCurrentPath may create the data directory as a side effect.
    ''' </summary>
    Function GetUSZoneMatrixFile() As String
        Return AddDirSep(GetUSDataCurrentPath()) & "ZMFull.txt"
    End Function

    Sub SaveUSCorrectionOption(ByRef corOption As String, ByRef corValue As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, corValue)
    End Sub

    Sub SaveUSCorrectionOptionBoolean(ByRef corOption As String, ByRef corValue As Boolean)
        ' Stored as yes/no text, matching the YesToBoolean read in GetUSCorrectionOptionBoolean.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us\Correction", corOption, BooleanToYesNo(corValue))
    End Sub


    Function GetLastLocationForUSParemeterReport() As String
        Dim ret_value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Parameter_Report_Save_Location", "", True)
        ' Returns "" both when nothing is saved and when the saved directory no longer exists, so
        ' callers never receive a stale folder.
        If (ret_value = "") Then
            GetLastLocationForUSParemeterReport = ""
        ElseIf (Not System.IO.Directory.Exists(ret_value)) Then
            GetLastLocationForUSParemeterReport = ""
        Else
            GetLastLocationForUSParemeterReport = ret_value
        End If
    End Function

    Sub SetLastLocationForUSParemeterReport(ByRef location As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Parameter_Report_Save_Location", location)
    End Sub
    Function GetLastLocationForUSQualificationReport() As String
        Dim ret_value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Qualification_Report_Save_Location", "", True)
        If (ret_value = "") Then
            GetLastLocationForUSQualificationReport = ""
        ElseIf (Not DirectoryExists(ret_value)) Then
            GetLastLocationForUSQualificationReport = ""
        Else
            GetLastLocationForUSQualificationReport = ret_value
        End If
    End Function

    Sub SetLastLocationForUSQualificationReport(ByRef location As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Last_US_Qualification_Report_Save_Location", location)
    End Sub

    Function GetUSSpecs() As String
        ' Built from GetDataPath, not from the US data path, so SaveDataCurrentPathUS does not
        ' move this file.
        Return AddDirSep(GetDataPath) & "USSpecs.mdb"
    End Function


    Function GetDoCreateCertifcationTable() As Boolean
        ' The text is trimmed and upper-cased before GetAnyBoolean, so a missing value reaches it
        ' as "".
        Return GetAnyBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Create_Certification_Export_Table", "", True).Trim.ToUpper())
    End Function

    Function GetDoGetValuesFromFileFormUsSortOptions() As Boolean
        Dim ret_value As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Get_File_Values_Form_US_Sort_Options", "", True)
        ' Only the text TRUE, ignoring case and surrounding spaces, enables this option. "Yes" or
        ' "1" returns False.
        If ret_value.Trim.ToUpper.Equals("TRUE") Then
            Return True
        Else
            Return False
        End If
    End Function

    Function GetDefaultOriginZip() As String
        ' The origin zip, city and state getters return "" when nothing has been saved.
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointZip", "", True)
    End Function

    Sub SetDefaultOriginZip(ByVal zip As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointZip", zip)
    End Sub
    Function GetDefaultOriginCity() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointCity", "", True)
    End Function

    Sub SetDefaultOriginCity(ByVal city As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointCity", city)
    End Sub
    Function GetDefaultOriginState() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointState", "", True)
    End Function

    Sub SetDefaultOriginState(ByVal state As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "EntryPointState", state)
    End Sub

    Sub SetOELPosition(ByVal value As String, ByVal grouptype As String)
        ' The group type match ignores case. Any value other than TRAY or BUNDLE writes nothing.
        If grouptype.ToUpper = "TRAY" Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELTrayPosition", value)
        ElseIf grouptype.ToUpper = "BUNDLE" Then
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", value)
        End If
    End Sub

    Function GetOELposition(ByVal grouptype As String) As String
        Dim _str As String
        If grouptype.ToUpper = "TRAY" Then
            _str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELTrayPosition", "", True)
            If _str = "" Then
                _str = "ALL"
            End If
        ElseIf grouptype.ToUpper = "BUNDLE" Then
            _str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "OELBundlePosition", "", True)
            If _str = "" Then
                _str = "FIRST"
            End If
        Else
            ' Unknown group types return "" and skip the write-back below.
            Return ""
        End If
        ' Every successful call rewrites the value, so the ALL or FIRST default is persisted on
        ' the first read.
        SetOELPosition(_str, grouptype)
        Return _str
    End Function
End Module
