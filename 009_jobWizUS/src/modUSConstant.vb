' Shared constants for the US mail workflow, with no executable code: registry key paths and value
' names for stored options, result codes, mail-class and piece-type names and IDs, and piece and
' tray dimension limits. It also holds sort, pass and grouping codes, encoder status codes,
' move-update kinds, one-letter postage, payment, entry and tray codes, extra-service codes and
' sort-screen numbers. Some families must stay in step with code elsewhere: the extra-service
' codes feed the row filters of ServiceTypeCodes.GetDefaultSTC, and its piece-type literals and
' class numbers match the strings and IDs declared here.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Module modUSConstant

    Public Const US_CORRECTION_URL_O_ASP As String = "flgUSCorO.ASP"

    Public Const US_SORT_SPECS As String = "US Sort Specifications"
    Public Const US_SORT_MAIL_CLASS As String = "US Sort Mail Class"

    ''' <summary>
    ''' Key path only, with no hive; callers choose where to open it, and the value names that
    ''' follow are stored under it.
    ''' </summary>
    Public Const SECTION_US_DATA_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us"

    'Registry Keys under SECTION_US_DATA_OPTIONs
    Public Const PERIODICAL_PATH As String = "Periodical"
    Public Const FIRST_CLASS_PATH As String = "FirstClass"
    Public Const STANDARD_PATH As String = "Standard Class"
    Public Const CASS_FORMS_PATH As String = "Cass Forms Path"
    Public Const LAST_US_PARAMETER_REPORT_SAVE_LOCATION As String = "Last_US_Parameter_Report_Save_Location"
    Public Const LAST_US_QUALIFICATION_REPORT_SAVE_LOCATION As String = "Last_US_Qualification_Report_Save_Location"
    Public Const DO_CREATE_CERTIFICATION_EXPORT_TABLE As String = "Do_Create_Certification_Export_Table"
    Public Const DO_GET_FILE_VALUES_FORM_US_SORT_OPTIONS As String = "Do_Get_File_Values_Form_US_Sort_Options"

    ''' <summary>
    ''' The three result codes differ in type; comparisons widen to Integer, so a result of -1 still
    ''' equals FAILURE.
    ''' </summary>
    Public Const SUCCESS As Integer = 1
    Public Const FAILURE As Short = -1
    Public Const FAILURENOTRAYSIZE As Integer = -2

    'The Registry Sections for US data options
    Public Const SECTION_US_SORT_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us\sort"
    Public Const SECTION_US_CORRECTION_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us\Correction"
    Public Const SECTION_PRINTING_US_QUALIFICATION_REPORT As String = "SOFTWARE\Flagship\iAddress\Options\us\Printing\Qualifaction_report"
    Public Const SECTION_PRINTING_US_POSTAGE_STATEMENT_REPORT As String = "SOFTWARE\Flagship\iAddress\Options\us\Printing\Postage_Statement"

    ''' <summary>
    ''' Held as a String so it keeps exactly its four characters when written out.
    ''' </summary>
    Public Const FLAGSHIP_SOFTWARE_USPS_VENDOR_CODE As String = "9210"
    Public Const NONE As String = "NONE"
    Public Const PERMIT_IMPRINT As String = "PERMIT IMPRINT"
    Public Const PRECANCELED_STAMPS As String = "PRECANCELED STAMPS"
    Public Const METERED As String = "METERED"
    Public Const FEDERAL_AGENCY As String = "FEDERAL AGENCY"
    Public Const PC_POSTAGE As String = "PC POSTAGE"
    Public Const SMART_METER As String = "SMART METER"

    ' Entry Code constants: blank, dndc, dasf, dadc, dscf, ddu
    Public Const ENTRY_CODE_NONE = "N"
    Public Const ENTRY_CODE_DNDC = "B"
    Public Const ENTRY_CODE_DASF = "F"
    Public Const ENTRY_CODE_DADC = "A"
    Public Const ENTRY_CODE_DSCF = "S"
    Public Const ENTRY_CODE_DDU = "D"

    Public Const ENTRY_LEVEL_DNDC = "DNDC"
    Public Const ENTRY_LEVEL_DASF = "DASF"
    Public Const ENTRY_LEVEL_DADC = "DADC"
    Public Const ENTRY_LEVEL_DSCF = "DSCF"
    Public Const ENTRY_LEVEL_DDU = "DDU"
    Public Const ENTRY_LEVEL_NONE = "NONE"

    Public Const OPT_USE_PREF_CITY_NAME As String = "UsePrefCityName"

    Public Const US_FIRST_CLASS_MAIL As String = "First Class Mail"
    Public Const US_STANDARD_MAIL As String = "Standard Mail"
    Public Const US_MARKETING_MAIL As String = "Marketing Mail"
    Public Const US_PERIODICAL_MAIL As String = "Periodical Mail"
    Public Const US_BOUND_PRINTED_MATTER_MAIL As String = "Bound Printed Matter"
    ''' <summary>
    ''' These piece-type texts are the literals GetDefaultSTC compares against PieceType: CARD,
    ''' LETTER and FLAT use the letter-flat table, and PARCEL and IRREGULARPARCEL use the parcel
    ''' table.
    ''' </summary>
    Public Const US_LETTER_TYPE As String = "LETTER"
    Public Const US_FLAT_TYPE As String = "FLAT"
    Public Const US_PARCEL_TYPE As String = "PARCEL"
    Public Const US_CARD_TYPE As String = "CARD"
    Public Const US_IRREGULARPARCEL_TYPE As String = "IRREGULARPARCEL"

    Public Const PARCELTYPE_RECTANGULAR As String = "RECTANGULAR"
    Public Const PARCELTYPE_NONRECTANGULAR As String = "NONRECTANGULAR"
    Public Const PARCELTYPE_SOFTPACK As String = "SOFTPACK"
    Public Const PARCELTYPE_TUBEROLL As String = "TUBEROLL"

    Public Const OPT_IMB_ENCODE As String = "IMB_ENCODE"
    Public Const OPT_USE_SORT_ORDER As String = "USE_SORT_ORDER"
    Public Const BREAK_MARK_BUNDLE As String = "BREAK_MARK_BUNDLE"
    Public Const BREAK_MARK_CONTAINER As String = "BREAK_MARK_CONTAINER"
    Public Const BREAK_MARK_PALLET As String = "BREAK_MARK_PALLET"
    Public Const SYNCHRONIZE_ENVSET As String = "SYNCHRONIZE_ENVSET"

    'Pkg Description
    Public Const PKG_DESCRIPTION_MERCHANDISE As String = "Merchandise"
    Public Const PKG_DESCRIPTION_GIFT As String = "Gift"
    Public Const PKG_DESCRIPTION_DOCUMENT As String = "Document"
    Public Const PKG_DESCRIPTION_COMMMERCIAL_SAMPLE As String = "Commercial Sample"
    Public Const PKG_DESCRIPTION_RETURN_GOODS As String = "Returned Goods"
    Public Const PKG_DESCRIPTION_OTHER As String = "Other (Explain in Comments)"
    Public Const PKG_DESCRIPTION_HUMANITARIAN_DONATION As String = "Humanitarian Donations"
    Public Const PKG_DESCRIPTION_DANGEROUS_GOODS As String = "Dangerous Goods"
    'Pkg Restrictions
    Public Const PKG_RESTRICTION_QUARANTINE As String = "Quarantine"
    Public Const PKG_RESTRICTION_SANITARY_INSPECTION As String = "Sanitary Inspection"
    Public Const PKG_RESTRICTION_PHYTOSANITARY_INSPECTION As String = "Phytosanitary Inspection"
    Public Const PKG_RESTRICTION_OTHER As String = "Other Restriction"

    Public Const UNSORTABLE As Integer = 9999999
    Public Const NON_DPCD As Integer = 9999998
    Public Const NON_CARR As Integer = 9999997

    'Caliper Structural conversion factors
    Public Const OUNCES_TO_POUNDS As Double = 1 / 16
    Public Const POUNDS_TO_OUNCES As Double = 16

    'Class of Mail Name Long and Short
    Public Const FIRST_CLASS_MAIL As String = "FIRST CLASS MAIL"
    Public Const STANDARD_MAIL As String = "STANDARD MAIL"
    Public Const MARKETING_MAIL As String = "MARKETING MAIL"
    Public Const PERIODICALS_MAIL As String = "PERIODICALS MAIL"
    Public Const BOUND_PRINTED_MATTER As String = "BOUND PRINTED MATTER"

    ''' <summary>
    ''' Class IDs are strings, while GetDefaultSTC compares MailClass against the same numbers as
    ''' numbers. It uses 102 to choose manual corrections, 100, 101, 103 and 111 to gate tracking,
    ''' and 111 to add a weight filter.
    ''' </summary>
    Public Const FIRST_CLASS_MAIL_ID As String = "100"
    Public Const MARKETING_MAIL_ID As String = "101" 'USPS renamed Standard, formerly bulk rate.
    Public Const PERIODICALS_MAIL_ID As String = "102"
    Public Const BOUND_PRINTED_MATTER_ID As String = "103"
    Public Const NEWS_MAIL_ID As String = "104"
    Public Const LIBRARY_MAIL_ID As String = "105"
    Public Const PRIORITY_MAIL_ID As String = "106"
    Public Const PRIORITY_MAIL_EXPRESS_ID As String = "107"
    Public Const PARCEL_SELECT_ID As String = "108"
    Public Const OVERNIGHT_MAIL_ID As String = "109"
    Public Const CRITICAL_MAIL_ID As String = "110"
    Public Const GROUND_ADVANTAGE_ID As String = "111"

    'Piece Type Measurements from DMM
    Public Const US_LETTER_LENGTH_MAX As Double = 11.5
    Public Const US_LETTER_LENGTH_MIN As Short = 5
    Public Const US_LETTER_HEIGHT_MAX As Double = 6.125
    Public Const US_LETTER_HEIGHT_MIN As Double = 3.5
    Public Const US_LETTER_THICKNESS_MAX As Double = 0.25
    Public Const US_LETTER_THICKNESS_MIN As Double = 0.007
    ''' <summary>
    ''' Two letter weight ceilings apply, the lower 3.3 for the machinable case and 3.5 otherwise,
    ''' so a 3.4 piece passes only the non-machinable limit.
    ''' </summary>
    Public Const US_LETTER_WEIGHT_MACH_MAX As Double = 3.3
    Public Const US_LETTER_WEIGHT_NONMACH_MAX As Double = 3.5
    Public Const US_LETTER_WEIGHT_MIN As Short = 0
    ''' <summary>
    ''' Aspect is length divided by height; for example, 11.5 by 6.125 gives about 1.88, inside 1.3
    ''' to 2.5.
    ''' </summary>
    Public Const US_LETTER_ASPECT_MAX As Double = 2.5 'Only if >= 3.5
    Public Const US_LETTER_ASPECT_MIN As Double = 1.3

    ''' <summary>
    ''' Card ranges sit inside the letter ranges, such as length 5 to 6 within 5 to 11.5 and
    ''' thickness up to 0.016 within 0.25, so a card-sized piece also passes the letter limits.
    ''' </summary>
    Public Const US_CARD_LENGTH_MAX As Short = 6
    Public Const US_CARD_LENGTH_MIN As Short = 5
    Public Const US_CARD_HEIGHT_MAX As Double = 4.5
    Public Const US_CARD_HEIGHT_MIN As Double = 3.5
    Public Const US_CARD_THICKNESS_MAX As Double = 0.016
    Public Const US_CARD_THICKNESS_MIN As Double = 0.007
    Public Const US_CARD_WEIGHT_MAX As Double = 3.5
    Public Const US_CARD_WEIGHT_MIN As Short = 0

    Public Const US_FLAT_LENGTH_MAX As Short = 15
    Public Const US_FLAT_LENGTH_MIN As Double = 11.5
    Public Const US_FLAT_HEIGHT_MAX As Short = 12
    Public Const US_FLAT_HEIGHT_MIN As Double = 6.125
    Public Const US_FLAT_THICKNESS_MAX As Double = 0.75
    Public Const US_FLAT_THICKNESS_MIN As Double = 0.25
    ''' <summary>
    ''' Flat weight ceilings differ by class, from 13 for the first-class case up to 70.4 for the
    ''' periodical case.
    ''' </summary>
    Public Const US_FLAT_WEIGHT_FCM_MAX As Short = 13
    Public Const US_FLAT_WEIGHT_BPM_MAX As Short = 15
    Public Const US_FLAT_WEIGHT_STD_MAX As Short = 16
    Public Const US_FLAT_WEIGHT_PER_MAX As Double = 70.4
    Public Const US_FLAT_WEIGHT_MIN As Short = 0

    Public Const US_PARCEL_LENGTH_MAX As Short = 34
    Public Const US_PARCEL_LENGTH_MIN As Short = 6
    Public Const US_PARCEL_HEIGHT_MAX As Short = 17
    Public Const US_PARCEL_HEIGHT_MIN As Short = 3
    Public Const US_PARCEL_THICKNESS_MAX As Short = 17
    Public Const US_PARCEL_THICKNESS_MIN As Double = 0.25
    Public Const US_PARCEL_WEIGHT_FCM_MAX As Short = 13
    ''' <summary>
    ''' The value 16 here is also where GetDefaultSTC moves class 111 parcels to the 'One Pound or
    ''' More' filter, though it tests PieceWeight &lt; 16 directly.
    ''' </summary>
    Public Const US_PARCEL_WEIGHT_STD_MAX As Short = 16
    Public Const US_PARCEL_WEIGHT_MAX As Short = 400
    Public Const US_PARCEL_WEIGHT_MIN As Short = 6

    'Tray Sizes U.S.
    Public Const US_ONEFOOTMM_LENGTH As Double = 10.25
    Public Const US_ONEFOOTMM_WIDTH As Short = 10
    Public Const US_ONEFOOTMM_HEIGHT As Double = 4.625
    Public Const US_TWOFOOTMM_LENGTH As Short = 21
    Public Const US_TWOFOOTMM_WIDTH As Short = 10
    Public Const US_TWOFOOTMM_HEIGHT As Double = 4.625
    Public Const US_EMM_LENGTH As Double = 21.75
    Public Const US_EMM_WIDTH As Double = 11.5
    Public Const US_EMM_HEIGHT As Double = 6.125
    Public Const US_FLATTUB_LENGTH As Double = 14.75
    Public Const US_FLATTUB_WIDTH As Double = 10.75
    Public Const US_FLATTUB_HEIGHT_MAX As Double = 11.25
    Public Const US_FLATTUB_HEIGHT_MIN As Short = 8


    ''' <summary>
    ''' Piece-type IDs run 200 to 205 and parcel kinds 500 to 502, apart from the class IDs 100 to
    ''' 111, so an ID from one family never equals one from another.
    ''' </summary>
    Public Const CARDS_ID As Short = 200
    Public Const LETTER_ID As Short = 201
    Public Const FLAT_ID As Short = 202
    Public Const PARCELS_ID As Short = 203
    Public Const IRREGULAR_PARCELS_ID As Short = 204
    Public Const NOT_FLAT_ID As Short = 205
    Public Const US_DEFAULTPARCEL_ID As Short = 500
    Public Const US_COMMBASEPARCEL_ID As Short = 501
    Public Const US_COMMPLUSPARCEL_ID As Short = 502

    Public Const US_QUALIFICATION_REPORT As String = "US Qualification Report"
    Public Const US_STATEMENT_OF_MAILING_REPORT As String = "US Statement of Mailing Report"

    ''' <summary>
    ''' COSACKED and COTRAYED share the value 5, so a test for one also matches the other; UNKNOWN
    ''' is -1, outside the positive codes.
    ''' </summary>
    Public Const US_SORTTYPE_UNKNOWN As Short = -1
    Public Const US_SORTTYPE_CARRIERROUTE As Short = 1
    Public Const US_SORTTYPE_AUTOMATION As Short = 2
    Public Const US_SORTTYPE_MACHINABLE As Short = 3
    Public Const US_SORTTYPE_NONMACHINABLE As Short = 4
    Public Const US_SORTTYPE_COSACKED As Short = 5
    Public Const US_SORTTYPE_COTRAYED As Short = 5
    Public Const US_SORTTYPE_MERGED As Short = 6

    Public Const LINE_COUNT_LETTER As Short = 70
    Public Const LINE_COUNT_LANDSCAPE As Short = 38

    'Caliper  FSB ENCODER
    Public Const USPS_FSB_ENCODER_API_SUCCESS As Short = 0
    Public Const USPS_FSB_ENCODER_API_SELFTEST_FAILED As Short = 1
    Public Const USPS_FSB_ENCODER_API_BAR_STRING_IS_NULL As Short = 2
    Public Const USPS_FSB_ENCODER_API_BYTE_CONVERSION_FAILED As Short = 3
    Public Const USPS_FSB_ENCODER_API_RETRIEVE_TABLE_FAILED As Short = 4
    Public Const USPS_FSB_ENCODER_API_CODEWORD_CONVERSION_FAILED As Short = 5
    Public Const USPS_FSB_ENCODER_API_CHARACTER_RANGE_ERROR As Short = 6
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_IS_NULL As Short = 7
    Public Const USPS_FSB_ENCODER_API_ROUTE_STRING_IS_NULL As Short = 8
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_BAD_LENGTH As Short = 9
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_HAS_INVALID_DATA As Short = 10
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_HAS_INVALID_DIGIT2 As Short = 11
    Public Const USPS_FSB_ENCODER_API_ROUTE_STRING_BAD_LENGTH As Short = 12
    Public Const USPS_FSB_ENCODER_API_ROUTE_STRING_HAS_INVALID_DATA As Short = 13

    ''' <summary>
    ''' Move-update kinds run 0 to 8, with NONE as 0, so an unset Short field reads as no move
    ''' update.
    ''' </summary>
    Public Const US_MOVEUPDATE_NONE As Short = 0
    Public Const US_MOVEUPDATE_ACS As Short = 1
    Public Const US_MOVEUPDATE_NCOA As Short = 2
    Public Const US_MOVEUPDATE_FASTFORWARD As Short = 3
    Public Const US_MOVEUPDATE_MMUP As Short = 4
    Public Const US_MOVEUPDATE_ANCILLARYSERVICE As Short = 5
    Public Const US_MOVEUPDATE_MULTIPLE As Short = 6
    Public Const US_MOVEUPDATE_NOTNEEDED As Short = 7
    Public Const US_MOVEUPDATE_ONECODEACS As Short = 8

    ''' <summary>
    ''' Single-letter codes overlap across families. "C" is both POSTAGE_METHOD_CPP and
    ''' PAYMENT_METER_COR, and "T" is POSTAGE_METHOD_CAPS, PAYMENT_PERMIT_PENDING and
    ''' TRAY_SIZE_FLATTUB, so a letter has meaning only with the field it was read from.
    ''' </summary>
    Public Const POSTAGE_METHOD_CPP As String = "C"
    Public Const POSTAGE_METHOD_PVDS As String = "V"
    Public Const POSTAGE_METHOD_CAPS As String = "T"
    Public Const POSTAGE_METHOD_DEBIT As String = "D"
    Public Const POSTAGE_METHOD_OTHER As String = "O"
    Public Const POSTAGE_METHOD_BILLING As String = "B"
    Public Const PAYMENT_STAMP As String = "S"
    Public Const PAYMENT_PERMIT As String = "P"
    Public Const PAYMENT_METER_LOW As String = "L"
    Public Const PAYMENT_METER_COR As String = "C"
    Public Const PAYMENT_METER_NTH As String = "M"
    Public Const PAYMENT_ALT_DEL As String = "A"
    Public Const PAYMENT_CASH As String = "H"
    Public Const PAYMENT_PERMIT_PARTIAL As String = "I"
    Public Const PAYMENT_GOV As String = "G"
    Public Const PAYMENT_PERMIT_PENDING As String = "T"

    ''' <summary>
    ''' Tray codes are text that mixes digits and letters: "1" and "2" for the two sized trays and a
    ''' letter for each other container.
    ''' </summary>
    Public Const TRAY_SIZE_ONE As String = "1"
    Public Const TRAY_SIZE_TWO As String = "2"
    Public Const TRAY_SIZE_EMM As String = "E"
    Public Const TRAY_SIZE_FLATTUB As String = "T"
    Public Const TRAY_SIZE_SACK10 As String = "R"
    Public Const TRAY_SIZE_SACK15 As String = "S"
    Public Const TRAY_SIZE_PALLET As String = "P"

    Public Const INCHESTOFLATTUBHANDLES As Short = 8

    ''' <summary>
    ''' Pass numbers count from 1 while the RIDEALONG_ values count from 0, so PASS_CPT_RIDEALONG is
    ''' 2 but RIDEALONG_RIDEALONG is 1, and the two families cannot be swapped.
    ''' </summary>
    Public Const PASS_FIRST As Short = 1
    Public Const PASS_CPT_RIDEALONG As Short = 2
    Public Const PASS_CPT_REPOSITIONABLE As Short = 3

    ''' <summary>
    ''' These hold the same numbers, 1 to 6, as the US_SORTTYPE_ constants of matching names.
    ''' </summary>
    Public Const CARRIERROUTE As Short = 1
    Public Const AUTOMATION As Short = 2
    Public Const MACHINABLE As Short = 3
    Public Const NONMACHINABLE As Short = 4
    Public Const COTRAYED As Short = 5
    Public Const MERGED As Short = 6

    ''' <summary>
    ''' These extra-service codes are passed to SearchCode. GetDefaultSTC uses 920 for tracking, 921
    ''' for signature, and 930 for insurance up to 500 or 931 above it; 857 is not used there.
    ''' </summary>
    Public Const US_ES_HAZARDOUSMATERIAL As Short = 857
    Public Const US_ES_USPSTRACKING As Short = 920
    Public Const US_ES_SIGNATURECONFIRMATION As Short = 921
    Public Const US_ES_INSURANCELESS As Short = 930
    Public Const US_ES_INSURANCEMORE As Short = 931

    ''' <summary>
    ''' Screens are numbered 1 to 12 in order, with SCREEN_US_MAX equal to the last.
    ''' SCREEN_ADVANCED_PALLETS is 99, so a walk from SCREEN_US_FIRSTSCREEN to SCREEN_US_MAX never
    ''' reaches it.
    ''' </summary>
    Public Const SCREEN_MAILER_INFORMATION As Short = 1
    Public Const SCREEN_SORTATION_TYPE As Short = 2
    Public Const SCREEN_PIECE_INFO As Short = 3
    Public Const SCREEN_PRICING_AND_FILL As Short = 4
    Public Const SCREEN_PERIODICAL_INFO As Short = 5
    Public Const SCREEN_MAILDAT_OPTIONS As Short = 6
    Public Const SCREEN_MAILDAT_ID As Short = 7
    Public Const SCREEN_SHIPPING_SERVICES As Short = 8
    Public Const SCREEN_CUSTOMS_OPTIONS As Short = 9
    Public Const SCREEN_CUSTOMS_IMPORTER As Short = 10
    Public Const SCREEN_CUSTOMS_PIECE As Short = 11
    Public Const SCREEN_SORT_SUMMARY As Short = 12
    Public Const SCREEN_ADVANCED_PALLETS As Short = 99

    Public Const SCREEN_US_MAX As Short = 12
    Public Const SCREEN_US_FIRSTSCREEN As Short = 1

    Public Const RIDEALONG_NONE As Short = 0
    Public Const RIDEALONG_RIDEALONG As Short = 1
    Public Const RIDEALONG_REPOSITIONABLE As Short = 2

    Public Const GROUPS_BUNDLES As Short = 0
    Public Const GROUPS_TRAYSIZEONE As Short = 1
    Public Const GROUPS_TRAYSIZETWO As Short = 2
    Public Const GROUPS_PIECESONPALLETS As Short = 3

    Public Const PERMIT_HOLDER As String = "PERMIT_HOLDER"
    Public Const MAILING_AGENT As String = "MAILING_AGENT"
    Public Const PREPARED_FOR As String = "PERPARED_FOR"

End Module
