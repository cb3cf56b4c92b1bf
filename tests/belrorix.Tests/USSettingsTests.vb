' Writes the setting as TRUE beside an unrelated key set to FALSE, and checks that the getter
' returns True.
Imports Xunit
Imports belrorix

Public Class USSettingsTests

    <Fact>
    Public Sub TheSortOptionsFileValuesSettingIsReadUnderItsOwnName()
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Create_Certification_Export_Table", "FALSE")
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Get_File_Values_Form_US_Sort_Options", "TRUE")
        Assert.True(modUSSettings.GetDoGetValuesFromFileFormUsSortOptions())
    End Sub

End Class
