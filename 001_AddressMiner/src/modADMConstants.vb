''' <summary>
''' Holds program-wide constants: two record state codes, numbered codes for address field layouts,
''' and a registry key path for settings.
''' </summary>
Friend Module modADMConstants
    ' Record states
    Public Const UNFIXED As Short = 0
    Public Const FIXED As Short = 1

    ' Address field layouts
    Public Const AM_ADD As Short = 1
    Public Const AM_CITY As Short = 2
    Public Const AM_PROV As Short = 3
    Public Const AM_PC As Short = 4
    Public Const AM_COUNTRY As Short = 5
    ''' <summary>
    ''' Combined layouts get their own sequential codes rather than sums of single-field codes,
    ''' since city plus province summed would give 5, which is already the country code.
    ''' </summary>
    Public Const AM_CITY_PROV As Short = 6
    Public Const AM_CITY_PROV_PC As Short = 7
    Public Const AM_CITY_PROV_PC_COUNTRY As Short = 8
    Public Const AM_PROV_PC As Short = 9
    Public Const AM_ADD_CITY_PROV_PC As Short = 10
    Public Const AM_ADD_CITY_PROV_PC_COUNTRY As Short = 11

    ' Registry section for the settings
    Public Const SECTION_ADDRESSMINER_SETTINGS As String = "SOFTWARE\Flagship\Address Miner\Settings"
End Module
