' Holds the shared names used across the sorting and reporting code: table and column names for
' trays, bundles, pallets and report tables, short code letters for container and rate values,
' numeric sort-type codes, and small structures for report rows, grouping limits and sender
' details. Several names share one string value, so either name reaches the same column or table.
' Nothing here runs on its own; other modules read these values when they build or query data.
Imports System.Data.SqlClient

Module ussort_modConstants
    'tray constants
    Public Const TRAY_NUM As String = "TRAY_NUM"
    ''' <summary>
    ''' Unlike most column names here, this one is mixed case ("BundleNum"), so a case-sensitive
    ''' lookup must use it exactly as written.
    ''' </summary>
    Public Const CONST_BUNDLE_NUM As String = "BundleNum"

    Public Const TABLE_TRAY As String = "TRAY"

    'these are new fields added for IMBC
    Public Const TRAY_SIZE As String = "TRAY_SIZE"
    Public Const container_type As String = "CONTAINER_TYPE"

    'new fields drop shipment eligibility project
    Public Const TRAY_LEVEL As String = "TRAY_LEVEL"
    Public Const TRAY_ZIP As String = "TRAY_ZIP"
    Public Const PKG_DEST As String = "PKG_DEST"
    ''' <summary>
    ''' Same value as RATE_LEVEL below, so both constants address one column.
    ''' </summary>
    Public Const TRAY_RATE_LEVEL As String = "Rate_Level"

    Public Const LABEL_LIST_SOURCE As String = "Label_List_Source"

    'bundle
    Public Const TABLE_BUNDLE As String = "BUNDLE"
    Public Const PRESORT_PIECES As String = "PRESORT_PIECES"

    'piece constants
    Public Const TRAY_LINE1 As String = "TRAY_LINE1"
    Public Const PIECE_TYPE_LETTER As String = "Letter"
    Public Const PIECE_TYPE_CARD As String = "Card"
    Public Const PIECE_TYPE_FLAT As String = "Flat"
    Public Const PIECE_TYPE_IRREGULAR_PARCEL As String = "Irregular Parcel"
    Public Const PIECE_TYPE_MACHINABLE_PARCEL As String = "Machinable Parcel"

    'Address Information
    Public Const LABEL_LIST_TABLE As String = "Label_List_Table"

    ''' <summary>
    ''' One-letter vendor codes; any code that compares against them gets an exact single-character
    ''' match.
    ''' </summary>
    Public Const VENDOR_SATURATION As String = "A"
    Public Const VENDOR_HIGH_DENSITY As String = "B"
    Public Const VENDOR_BASIC As String = "C"

    'report tables
    Public Const QUAL_REPORT_TABLE As String = "Qualification_Report_Table"
    Public Const MANIFEST_REPORT_TABLE As String = "Manifest_Report_Table"
    Public Const WEIGHT_REPORT_TABLE As String = "Weight_Report_Table"
    Public Const PRODUCTION_REPORT_TABLE As String = "Production_Report_Table"
    Public Const QUAL_REPORT_BODY As String = "Qual_Report_Body"
    Public Const SUB_SORT_DETAILS_TABLE As String = "SubSortDetails"
    Public Const OUTSIDE_COUNTY_REPORT As String = "Outside_County_Report"

    'postage statement
    Public Const US_MAILING_SUMMARY_REPORT_TABLE As String = "US_Mailing_Summary_Report_Table"
    Public Const POSTAGE_STATEMENT_TABLE As String = "Postage_Statement_Table"

    'drop shipment
    Public Const DROP_SHIPMENT_TABLE As String = "Drop_Shipment_Table"

    'PALLET
    Public Const PALLET_TABLE As String = "Pallet"
    Public Const PALLET_ID As String = "Pallet_ID"
    Public Const PALLET_LINE1 As String = "Pallet_line1"
    Public Const PALLET_LEVEL As String = "Pallet_Level"
    Public Const PALLET_DEST As String = "Pallet_Dest"

    'IMCB Information Brought Down To Sack Level in automation extract file (modNewSackince.vb)
    Public Const CONT_TRAY_GROUP_ID_ANS As String = "Cont_Tray_Group_ID_Ans"
    Public Const GROUP_PACK_ID_ANS As String = "Group_Pack_ID_Ans"
    Public Const CIN_CODE As String = "Cin_Code"
    Public Const TRAY_PROCESS_CODE As String = "Tray_process_code"
    Public Const CIN_VERBIAGE As String = "CIN_Verbiage"
    Public Const GROUP_PACK_INDICATOR As String = "Group_Pack_Indicator"

    'other
    Public Const RATE_LEVEL As String = "Rate_Level"
    Public Const RATE_CODE As String = "Rate_Code"
    Public Const RATE_CODE_PLUS_ENTRY_POINT As String = "Rate_Code_Entry_Point"
    Public Const ZONE_ANS As String = "Zone_ans"
    Public Const DEST_ENTRY_ANS As String = "Dest_entry_ans"
    Public Const QUAL_PIECE_POST As String = "Qual_piece_postage"
    Public Const BUNDLES_PER_TRAY As String = "Bundles_Per_Tray" ' relates to Index_pieces table in Addlist DB
    Public Const BUNDLE_SORT As String = "P"            'relates to Index_pieces.rate_code
    Public Const NO_BUNDLE_SORT As String = "G"         'relates to Index_pieces.rate_code
    Public Const ELOT_SEQ As String = "Elot_SequenceNumber"
    Public Const SECONDARY_MAILING As String = "Secondary_Mailing"
    Public Const PRIMARY_MAILING As String = "Primary_Mailing"

    ''' <summary>
    ''' Most of these codes are one character, but "12" and "E1" are two, so matching only the first
    ''' character would confuse "12" with "1" and "E1" with "E".
    ''' </summary>
    Public Const PAVE_ONE_FOOT_MM_TRAY = "1"
    Public Const PAVE_TWO_FOOT_MM_TRAY = "2"
    Public Const PAVE_LETTER_MM_TRAY = "12"
    Public Const PAVE_SACKS = "S"
    Public Const PAVE_NLOCR_TRAY = "M"
    Public Const PAVE_FLAT_TRAY = "T"
    Public Const PAVE_PALLET = "P"
    Public Const PAVE_EMM_TRAY = "E"
    Public Const PAVE_EMM_1MM_TRAYS = "E1"
    Public Const PAVE_10LB_SACK = "R"


    ''' <summary>
    ''' The sort types are consecutive Short values 1 through 6, starting at 1 rather than 0.
    ''' </summary>
    Public Const USSORTTYPE_CARRIERROUTE As Short = 1
    Public Const USSORTTYPE_AUTOMATION As Short = 2
    Public Const USSORTTYPE_MACHINABLE As Short = 3
    Public Const USSORTTYPE_NONMACHINABLE As Short = 4
    Public Const USSORTTYPE_COSACKED As Short = 5
    Public Const USSORTTYPE_MERGED As Short = 6


    'report names
    Public Const REPORT_FIRST_CLASS As String = "FirstClass"
    Public Const REPORT_MARKETING As String = "Marketing"
    Public Const REPORT_MARKETING_NON_PROFIT As String = "MarketingNonProfit"
    Public Const REPORT_PERIODICAL As String = "Periodical"

    Public Const REPORT_PACKAGE_SERVICES As String = "PackageServices"
    Public Const REPORT_DROP_SHIPMENT As String = "DropShip"

    ''' <summary>
    ''' One block of report figures: totals for a sortation plus parallel per-rate-level arrays,
    ''' where the same index in RATE_LEVEL, count, price and total describes one row.
    ''' </summary>
    Public Structure reportInfo
        Public type_of_sortation As String
        Public total_mailed_pieces As Integer
        Public total_weight As Double

        Public number_of_sacks_trays As Integer
        Public number_of_sacks_trays2 As Integer
        ''' <summary>
        ''' Inside the structure this field hides the module constant RATE_LEVEL, which has the same
        ''' name.
        ''' </summary>
        Public RATE_LEVEL() As String
        Public count() As Integer
        Public price() As Double
        Public total() As Double

        ''' <summary>
        ''' The arrays stay Nothing until this runs, so it must be called before any index is used.
        ''' ReDim(10) gives each array 11 slots, indexes 0 to 10, and calling it again discards
        ''' every stored value.
        ''' </summary>
        Public Sub Initialize()
            ReDim RATE_LEVEL(10)
            ReDim count(10)
            ReDim price(10)
            ReDim total(10)
        End Sub

    End Structure

    ''' <summary>
    ''' Pairs a name with Short upper and lower bounds, so each limit is capped at 32767.
    ''' </summary>
    Public Structure GroupingInfo
        Public name As String
        Public Max As Short
        Public Min As Short
    End Structure

    ''' <summary>
    ''' Sender contact details kept as plain strings, with the permit number next to the address.
    ''' </summary>
    Public Structure company
        Public name As String
        Public Address1 As String
        Public Address2 As String
        Public city As String
        Public StateProvince As String
        Public ZipPostal As String
        Public EMail As String
        Public USPermitNumber As String
    End Structure

    ''' <summary>
    ''' Names of the postage tables or sections. Several end in "_K" while the standard, marketing
    ''' and ground-advantage names do not.
    ''' </summary>
    Public Const POSTAGE_SRVCS As String = "Extra_Services"
    Public Const POSTAGE_BPM As String = "BoundPrintedMatter_K"
    Public Const POSTAGE_FCM As String = "FirstClass_K"
    Public Const POSTAGE_STD_NEW As String = "Standard"
    ''' <summary>
    ''' Same text as REPORT_MARKETING, so the report name and the postage name match exactly.
    ''' </summary>
    Public Const POSTAGE_MKT As String = "Marketing"
    Public Const POSTAGE_PER As String = "Periodical_K"
    Public Const POSTAGE_PER_BUNDLE As String = "PERIODICALS_BUNDLE_PRICING_K"
    Public Const POSTAGE_PER_TRAY As String = "PERIODICALS_TRAY_PRICING_K"
    Public Const POSTAGE_PER_SACK As String = "PERIODICALS_SACK_PRICING_K"
    Public Const POSTAGE_PER_PALLET As String = "PERIODICALS_PALLET_PRICING_K"
    Public Const POSTAGE_GROUND_ADVANTAGE As String = "GroundAdvantage"

    ''' <summary>
    ''' Same value as POSTAGE_STATEMENT_TABLE, so both names refer to one table.
    ''' </summary>
    Public Const ADDLIST_POSTAGE_STATEMENT As String = "Postage_Statement_Table"

End Module
