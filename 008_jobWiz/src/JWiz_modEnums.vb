' JWiz_modEnums: enumerations and constants that the wizard's files use. Each value is the number or text that the code around its callers (or the
' program's own copy of the same function, 006 modCASortUtils, modCASort) uses.

Public Module JWiz_modEnums

    ''' <summary>Canadian presort mail type codes (006 modCASortUtils.GetIntMailType).</summary>
    Public Enum CA_MailTypes As Short
        PublicationsMailSH = 2
        PublicationsMailDFP = 7
        PersonalizedMachineable = 11
        PublicationsMailMachineable = 12
        LetterMailMachineable = 13
        PersonalizedSH = 15
        PostalCodeTargetingSHMachineable = 16
        PostalCodeTargetingSH = 17
        PostalCodeTargetingMachineable = 18
    End Enum

    ''' <summary>The same codes under the names of the exported sort types (006 modCASortUtils.getStringMailSize).</summary>
    Public Enum exportedMailSortType As Short
        PublicationsMailLCP = 1
        PublicationsMailSH = 2
        PublicationsMailDFP = 7
        AddressedAdMailMachineable = 11
        PublicationsMailMachineable = 12
        LetterMailMachineable = 13
        AddressedAdMailSH = 15
        PostalCodeTargetingMachineable = 18
    End Enum

    ''' <summary>Mail size codes (006 modCASort: 1001 standard, 1002 oversized, 1007 dimensional).</summary>
    Public Enum CA_MailSize As Short
        Standard = 1001
        Oversized = 1002
        Dimensional = 1007
    End Enum

    ''' <summary>Container type codes (006 modCASortUtils.getIntContainerType).</summary>
    Public Enum CA_ContainerType As Short
        FLATTUB = 2004
        LetterFLATTAINER = 2005
    End Enum

    ''' <summary>Where the OEL stars go (belrorix CASortOptions: 4001 first, 4002 last, 4003 both).</summary>
    Public Enum CONTAINER_BAG_LABEL As Short
        FIRST_OELPOSITION = 4001
        LAST_OELPOSITION = 4002
        BOTH_OELPOSITION = 4003
    End Enum

    ''' <summary>moveUpdateOption.NcoaExportWhichExport codes (0 all, 1 nixies, 2 matches).</summary>
    Public Enum WhichExport_Type As Short
        All = 0
        Nix = 1
        Match = 2
    End Enum

    ''' <summary>Index of the job's input file in its jfi list.</summary>
    Public Enum FILES As Short
        INPUT_FILE = 0
    End Enum

    ''' <summary>
    ''' Product identifiers that Subscription checks against the local subscription file. The real
    ''' numbers belong to the licensing service and are not in the code; these stand for them, so no
    ''' subscription file of that service matches them and every check keeps failing closed.
    ''' </summary>
    Public Enum IdentifierEnum As Byte
        Chilliwack_CA_Data = 201
        Chilliwack_CA_Correction = 202
        CA_Pro = 203
        US_Data_Asc_Online_UpdatePlus = 204
        US_Data_Asc_Online_CurrentOnly = 205
        US_Pro = 206
        Global_International = 207
        A_iAddress_Online_NA_TestCancel = 208
        A_iAddressOnline_NA_10_Classic_NoReval_GATT = 209
        A_iAddressOnline_NA_VBP_GATT_AllStates = 210
        A_iAddressOnline_NA_Advanced_BR1_GATT = 211
    End Enum

    ''' <summary>Graphic analysis report names (as the program's report form lists them).</summary>
    Public Const DETAILED_VALID_REPORT As String = "Detailed Validation Report"
    Public Const DETAILED_ADDRESS_TYPE_REPORT As String = "Detailed Address Type Report"

    Public Const DOUBLE_QUOTE As String = """"

End Module
