''' <summary>
''' Holds the compile-time constants for the US mailing features: settings key paths and value
''' names, mail class and piece-type names, numeric IDs, size and weight limits, sort, pass and
''' screen numbers, encoder result codes, and payment and tray letters. As module members they are
''' visible across the project without qualification, so callers compare against these names instead
''' of repeating literals. Each Const is substituted into its callers at build time, so a changed
''' value takes effect only after a rebuild, and a changed string no longer matches text stored
''' under the old one. Several groups reuse the same letters or numbers, so a value has meaning only
''' within its own group.
''' </summary>
Module modUSConstant

    'Correction


    Public Const US_CORRECTION_URL_O_ASP = "flgUSCorO.ASP"
    'Sort Constants
    Public Const US_SORT_SPECS As String = "US Sort Specifications"
    Public Const US_SORT_MAIL_CLASS As String = "US Sort Mail Class"

    'US Constants
    Public Const SECTION_US_DATA_OPTIONS As String =
                "SOFTWARE\Flagship\iAddress\Options\us"
    'Cass
    Public Const PERIODICAL_PATH As String = "Periodical"
    Public Const FIRST_CLASS_PATH As String = "FirstClass"
    Public Const STANDARD_PATH As String = "Standard Class"
    Public Const CASS_FORMS_PATH As String = "Cass Forms Path"

    'Form information constants
    Public Const LAST_US_PARAMETER_REPORT_SAVE_LOCATION As String =
        "Last_US_Parameter_Report_Save_Location"
    Public Const LAST_US_QUALIFICATION_REPORT_SAVE_LOCATION As String =
        "Last_US_Qualification_Report_Save_Location"

    Public Const DO_CREATE_CERTIFICATION_EXPORT_TABLE As String = "Do_Create_Certification_Export_Table"

    Public Const DO_GET_FILE_VALUES_FORM_US_SORT_OPTIONS As String = "Do_Get_File_Values_Form_US_Sort_Options"


    'Return Codes
    Public Const SUCCESS As Integer = 1
    ''' <summary>
    ''' SUCCESS is positive and both failure codes are negative, so a caller can test the sign; -2
    ''' is a narrower failure than -1. FAILURE is Short while the others are Integer, and comparing
    ''' it with an Integer result widens it, so -1 still matches.
    ''' </summary>
    Public Const FAILURE As Short = -1
    Public Const FAILURENOTRAYSIZE As Integer = -2


    'Sort Constants
    Public Const SECTION_US_SORT_OPTIONS As String =
                "SOFTWARE\Flagship\iAddress\Options\us\sort"


    'Correction
    Public Const SECTION_US_CORRECTION_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us\Correction"

    'Printing
    Public Const SECTION_PRINTING_US_QUALIFICATION_REPORT As String =
         "SOFTWARE\Flagship\iAddress\Options\us\Printing\Qualifaction_report"
    ''' <summary>
    ''' Each SECTION_ path repeats the text of SECTION_US_DATA_OPTIONS followed by its own subkey;
    ''' for example, the sort section is that path plus \sort. None is built from the parent, so
    ''' renaming the parent means editing every child string as well.
    ''' </summary>
    Public Const SECTION_PRINTING_US_POSTAGE_STATEMENT_REPORT As String =
         "SOFTWARE\Flagship\iAddress\Options\us\Printing\Postage_Statement"


    'USPS Encoder Constants
    'USPS Vendor Code
    Public Const FLAGSHIP_SOFTWARE_USPS_VENDOR_CODE As String = "9210"

    'Postal Classes
    Public Const NONE As String = "NONE"
    ''' <summary>
    ''' These are upper-case words with spaces. NONE has the same text as ENTRY_LEVEL_NONE, so a
    ''' bare "NONE" value does not show which group it came from.
    ''' </summary>
    Public Const PERMIT_IMPRINT As String = "PERMIT IMPRINT"
    Public Const PRECANCELED_STAMPS As String = "PRECANCELED STAMPS"
    Public Const METERED As String = "METERED"
    Public Const FEDERAL_AGENCY As String = "FEDERAL AGENCY"
    Public Const PC_POSTAGE As String = "PC POSTAGE"
    Public Const SMART_METER As String = "SMART METER"

    'Entry Codes
    Public Const ENTRY_CODE_NONE As String = "N"
    ''' <summary>
    ''' Each one-letter code pairs with the ENTRY_LEVEL_ constant of the same suffix; for example,
    ''' "S" goes with "DSCF". The code for no entry is "N", while the matching level is "NONE".
    ''' </summary>
    Public Const ENTRY_CODE_DNDC As String = "B"
    Public Const ENTRY_CODE_DASF As String = "F"
    Public Const ENTRY_CODE_DADC As String = "A"
    Public Const ENTRY_CODE_DSCF As String = "S"
    Public Const ENTRY_CODE_DDU As String = "D"

    'Entry Levels
    Public Const ENTRY_LEVEL_DNDC As String = "DNDC"
    Public Const ENTRY_LEVEL_DASF As String = "DASF"
    Public Const ENTRY_LEVEL_DADC As String = "DADC"
    Public Const ENTRY_LEVEL_DSCF As String = "DSCF"
    Public Const ENTRY_LEVEL_DDU As String = "DDU"
    Public Const ENTRY_LEVEL_NONE As String = "NONE"


    'Option Constants
    Public Const OPT_USE_PREF_CITY_NAME As String = "UsePrefCityName"


    'String Constants
    Public Const US_FIRST_CLASS_MAIL As String = "First Class Mail"
    ''' <summary>
    ''' These are mixed-case display names. Their upper-case counterparts further down differ in
    ''' more than case: "Periodical Mail" here against "PERIODICALS MAIL" there, so even a
    ''' case-insensitive comparison does not match those two.
    ''' </summary>
    Public Const US_STANDARD_MAIL As String = "Standard Mail"
    Public Const US_MARKETING_MAIL As String = "Marketing Mail"
    Public Const US_PERIODICAL_MAIL As String = "Periodical Mail"
    Public Const US_BOUND_PRINTED_MATTER_MAIL As String = "Bound Printed Matter"

    'Letter Carrier Piece Size
    Public Const US_LETTER_TYPE As String = "LETTER"
    Public Const US_FLAT_TYPE As String = "FLAT"
    Public Const US_PARCEL_TYPE As String = "PARCEL"
    Public Const US_CARD_TYPE As String = "CARD"
    Public Const US_IRREGULARPARCEL_TYPE As String = "IRREGULARPARCEL"
    ''' <summary>
    ''' The PARCELTYPE_ values name shapes within the parcel piece types above, not piece types of
    ''' their own.
    ''' </summary>
    Public Const PARCELTYPE_RECTANGULAR As String = "RECTANGULAR"
    Public Const PARCELTYPE_NONRECTANGULAR As String = "NONRECTANGULAR"
    Public Const PARCELTYPE_SOFTPACK As String = "SOFTPACK"
    Public Const PARCELTYPE_TUBEROLL As String = "TUBEROLL"

    'Option Constants
    Public Const OPT_IMB_ENCODE As String = "IMB_ENCODE"
    Public Const OPT_USE_SORT_ORDER As String = "USE_SORT_ORDER"
    Public Const BREAK_MARK_BUNDLE As String = "BREAK_MARK_BUNDLE"
    Public Const BREAK_MARK_CONTAINER As String = "BREAK_MARK_CONTAINER"
    Public Const BREAK_MARK_PALLET As String = "BREAK_MARK_PALLET"
    Public Const SYNCHRONIZE_ENVSET As String = "SYNCHRONIZE_ENVSET"

    'Package Description
    Public Const PKG_DESCRIPTION_MERCHANDISE As String = "Merchandise"
    Public Const PKG_DESCRIPTION_GIFT As String = "Gift"
    Public Const PKG_DESCRIPTION_DOCUMENT As String = "Document"
    Public Const PKG_DESCRIPTION_COMMMERCIAL_SAMPLE As String = "Commercial Sample"
    Public Const PKG_DESCRIPTION_RETURN_GOODS As String = "Returned Goods"
    Public Const PKG_DESCRIPTION_OTHER As String = "Other (Explain in Comments)"

    'Package Description
    Public Const PKG_DESCRIPTION_HUMANITARIAN_DONATION As String = "Humanitarian Donations"
    Public Const PKG_DESCRIPTION_DANGEROUS_GOODS As String = "Dangerous Goods"

    'Package Restriction
    Public Const PKG_RESTRICTION_QUARANTINE As String = "Quarantine"
    Public Const PKG_RESTRICTION_SANITARY_INSPECTION As String = "Sanitary Inspection"
    Public Const PKG_RESTRICTION_PHYTOSANITARY_INSPECTION As String = "Phytosanitary Inspection"
    Public Const PKG_RESTRICTION_OTHER As String = "Other Restriction"


    'Sort Constants
    Public Const UNSORTABLE As Integer = 9999999        'Used for unsortable/rejects
    ''' <summary>
    ''' The sentinel values sit just below ten million and are one apart, so each stays distinct;
    ''' the next in the pattern would be 9999996.
    ''' </summary>
    Public Const NON_DPCD As Integer = 9999998          'Used for 3602 Volume
    Public Const NON_CARR As Integer = 9999997          'Used for 3602 Volume
    ''' <summary>
    ''' The two factors are reciprocals (1/16 and 16). For example, 400 * 0.0625 = 25 and 25 * 16 =
    ''' 400, so converting one way and back returns the starting weight.
    ''' </summary>
    Public Const OUNCES_TO_POUNDS As Double = 0.0625
    Public Const POUNDS_TO_OUNCES As Double = 16


    'First Class Mail Constants
    Public Const FIRST_CLASS_MAIL As String = "FIRST CLASS MAIL"
    ''' <summary>
    ''' Under VB's default binary string comparison, "FIRST CLASS MAIL" does not equal "First Class
    ''' Mail". Code must use the set that matches its source text.
    ''' </summary>
    Public Const STANDARD_MAIL As String = "STANDARD MAIL"
    Public Const MARKETING_MAIL As String = "MARKETING MAIL"
    Public Const PERIODICALS_MAIL As String = "PERIODICALS MAIL"
    Public Const BOUND_PRINTED_MATTER As String = "BOUND PRINTED MATTER"

    'Mail Class ID
    Public Const FIRST_CLASS_MAIL_ID As String = "100"
    ''' <summary>
    ''' The IDs are strings, so they match text exactly; a leading zero or space breaks the match.
    ''' They sort correctly as text only because all have three digits.
    ''' </summary>
    Public Const MARKETING_MAIL_ID As String = "101"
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


    'Valid Size Parcel Constants
    Public Const US_LETTER_LENGTH_MAX As Double = 11.5
    ''' <summary>
    ''' Each dimension has a MIN and MAX pair. The letter maximums equal the flat minimums (length
    ''' 11.5, height 6.125, thickness 0.25), so a piece exactly on a boundary fits both ranges when
    ''' both checks are inclusive.
    ''' </summary>
    Public Const US_LETTER_LENGTH_MIN As Short = 5
    Public Const US_LETTER_HEIGHT_MAX As Double = 6.125
    Public Const US_LETTER_HEIGHT_MIN As Double = 3.5
    Public Const US_LETTER_THICKNESS_MAX As Double = 0.25       '1/4 Inch
    Public Const US_LETTER_THICKNESS_MIN As Double = 0.007
    ''' <summary>
    ''' Machinable and nonmachinable letters have separate weight caps, 3.3 and 3.5. The
    ''' nonmachinable cap equals US_CARD_WEIGHT_MAX.
    ''' </summary>
    Public Const US_LETTER_WEIGHT_MACH_MAX As Double = 3.3
    Public Const US_LETTER_WEIGHT_NONMACH_MAX As Double = 3.5
    Public Const US_LETTER_WEIGHT_MIN As Short = 0
    ''' <summary>
    ''' The aspect bounds are ratios, not dimensions, which is why they share no values with the
    ''' length and height limits.
    ''' </summary>
    Public Const US_LETTER_ASPECT_MAX As Double = 2.5
    Public Const US_LETTER_ASPECT_MIN As Double = 1.3

    'US Card Constants (As of October 2013)
    Public Const US_CARD_LENGTH_MAX As Short = 6
    ''' <summary>
    ''' The card length range, 5 to 6, lies inside the letter range of 5 to 11.5. The card thickness
    ''' cap of 0.016 is far below the letter cap, so a card-sized piece can pass the letter checks
    ''' while failing the card checks.
    ''' </summary>
    Public Const US_CARD_LENGTH_MIN As Short = 5
    Public Const US_CARD_HEIGHT_MAX As Double = 4.5
    Public Const US_CARD_HEIGHT_MIN As Double = 3.5
    Public Const US_CARD_THICKNESS_MAX As Double = 0.016
    Public Const US_CARD_THICKNESS_MIN As Double = 0.007
    Public Const US_CARD_WEIGHT_MAX As Double = 3.5
    Public Const US_CARD_WEIGHT_MIN As Short = 0

    'Valid Size Flat Constants
    Public Const US_FLAT_LENGTH_MAX As Short = 15
    Public Const US_FLAT_LENGTH_MIN As Double = 11.5
    Public Const US_FLAT_HEIGHT_MAX As Short = 12
    Public Const US_FLAT_HEIGHT_MIN As Double = 6.125
    Public Const US_FLAT_THICKNESS_MAX As Double = 0.75
    Public Const US_FLAT_THICKNESS_MIN As Double = 0.25
    ''' <summary>
    ''' Flat weight caps vary by class: FCM 13, BPM 15, STD 16, PER 70.4. The last is not a whole
    ''' number, which is why it alone is Double.
    ''' </summary>
    Public Const US_FLAT_WEIGHT_FCM_MAX As Short = 13
    Public Const US_FLAT_WEIGHT_BPM_MAX As Short = 15
    Public Const US_FLAT_WEIGHT_STD_MAX As Short = 16
    Public Const US_FLAT_WEIGHT_PER_MAX As Double = 70.4
    Public Const US_FLAT_WEIGHT_MIN As Short = 0

    'US Parcel Constants (As of October 2013)
    Public Const US_PARCEL_LENGTH_MAX As Short = 34
    Public Const US_PARCEL_LENGTH_MIN As Short = 6
    Public Const US_PARCEL_HEIGHT_MAX As Short = 17
    Public Const US_PARCEL_HEIGHT_MIN As Short = 3
    Public Const US_PARCEL_THICKNESS_MAX As Short = 17
    Public Const US_PARCEL_THICKNESS_MIN As Double = 0.25
    ''' <summary>
    ''' The parcel FCM and STD caps, 13 and 16, are the same values as the flat caps for those
    ''' classes.
    ''' </summary>
    Public Const US_PARCEL_WEIGHT_FCM_MAX As Short = 13
    Public Const US_PARCEL_WEIGHT_STD_MAX As Short = 16
    Public Const US_PARCEL_WEIGHT_MAX As Short = 400            '25 pounds in ounces
    Public Const US_PARCEL_WEIGHT_MIN As Short = 6

    'US Mailgram Constants
    Public Const US_ONEFOOTMM_LENGTH As Double = 10.25
    Public Const US_ONEFOOTMM_WIDTH As Short = 10
    Public Const US_ONEFOOTMM_HEIGHT As Double = 4.625
    Public Const US_TWOFOOTMM_LENGTH As Short = 21
    Public Const US_TWOFOOTMM_WIDTH As Short = 10
    Public Const US_TWOFOOTMM_HEIGHT As Double = 4.625
    Public Const US_EMM_LENGTH As Double = 21.75
    Public Const US_EMM_WIDTH As Double = 11.5
    Public Const US_EMM_HEIGHT As Double = 6.125

    'US Flat Tub Constants
    Public Const US_FLATTUB_LENGTH As Double = 14.75
    Public Const US_FLATTUB_WIDTH As Double = 10.75
    Public Const US_FLATTUB_HEIGHT_MAX As Double = 11.25
    ''' <summary>
    ''' The flat tub height is a range of 8 to 11.25, while its length and width are fixed.
    ''' </summary>
    Public Const US_FLATTUB_HEIGHT_MIN As Short = 8

    'Valid Package Constants
    Public Const CARDS_ID As Short = 200
    ''' <summary>
    ''' These piece IDs (200 to 205) are Short, whereas the mail class IDs are strings in the 100s,
    ''' so the two sets cannot be compared directly without conversion.
    ''' </summary>
    Public Const LETTER_ID As Short = 201
    Public Const FLAT_ID As Short = 202
    Public Const PARCELS_ID As Short = 203
    Public Const IRREGULAR_PARCELS_ID As Short = 204
    Public Const NOT_FLAT_ID As Short = 205

    'US Testing Constants
    Public Const US_DEFAULTPARCEL_ID As Short = 500
    ''' <summary>
    ''' The testing IDs occupy 500 to 502, apart from the 200-range piece IDs.
    ''' </summary>
    Public Const US_COMMBASEPARCEL_ID As Short = 501
    Public Const US_COMMPLUSPARCEL_ID As Short = 502

    'Report Constants
    Public Const US_QUALIFICATION_REPORT As String = "US Qualification Report"
    Public Const US_STATEMENT_OF_MAILING_REPORT As String = "US Statement of Mailing Report"


    'US Sort Type Constants
    Public Const US_SORTTYPE_UNKNOWN As Short = -1
    Public Const US_SORTTYPE_CARRIERROUTE As Short = 1
    Public Const US_SORTTYPE_AUTOMATION As Short = 2
    Public Const US_SORTTYPE_MACHINABLE As Short = 3
    Public Const US_SORTTYPE_NONMACHINABLE As Short = 4
    ''' <summary>
    ''' US_SORTTYPE_COSACKED and US_SORTTYPE_COTRAYED share the value 5, so a comparison against
    ''' either one also matches the other.
    ''' </summary>
    Public Const US_SORTTYPE_COSACKED As Short = 5
    Public Const US_SORTTYPE_COTRAYED As Short = 5
    Public Const US_SORTTYPE_MERGED As Short = 6


    'DMM Linecount Constants
    Public Const LINE_COUNT_LETTER As Short = 70
    Public Const LINE_COUNT_LANDSCAPE As Short = 38


    'USPS FSB Encoder API Codes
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

    'Move Update
    Public Const US_MOVEUPDATE_NONE As Short = 0
    ''' <summary>
    ''' These are values 0 to 8, one per move-update method, including entries for none, not needed
    ''' and multiple.
    ''' </summary>
    Public Const US_MOVEUPDATE_ACS As Short = 1
    Public Const US_MOVEUPDATE_NCOA As Short = 2
    Public Const US_MOVEUPDATE_FASTFORWARD As Short = 3
    Public Const US_MOVEUPDATE_MMUP As Short = 4
    Public Const US_MOVEUPDATE_ANCILLARYSERVICE As Short = 5
    Public Const US_MOVEUPDATE_MULTIPLE As Short = 6
    Public Const US_MOVEUPDATE_NOTNEEDED As Short = 7
    Public Const US_MOVEUPDATE_ONECODEACS As Short = 8

    'PostageMethodConstants

    Public Const POSTAGE_METHOD_CPP As String = "C"
    ''' <summary>
    ''' These letters overlap with other groups: "C" is also PAYMENT_METER_COR, and "T" is also
    ''' PAYMENT_PERMIT_PENDING and TRAY_SIZE_FLATTUB, so a letter must be read in the context of its
    ''' field.
    ''' </summary>
    Public Const POSTAGE_METHOD_PVDS As String = "V"
    Public Const POSTAGE_METHOD_CAPS As String = "T"
    Public Const POSTAGE_METHOD_DEBIT As String = "D"
    Public Const POSTAGE_METHOD_OTHER As String = "O"
    Public Const POSTAGE_METHOD_BILLING As String = "B"

    'postage class constants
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
    ''' The tray sizes are one-character strings; "1" will not equal the Short 1 under strict
    ''' typing.
    ''' </summary>
    Public Const TRAY_SIZE_ONE As String = "1"
    Public Const TRAY_SIZE_TWO As String = "2"
    Public Const TRAY_SIZE_EMM As String = "E"
    Public Const TRAY_SIZE_FLATTUB As String = "T"
    Public Const TRAY_SIZE_SACK10 As String = "R"
    Public Const TRAY_SIZE_SACK15 As String = "S"
    Public Const TRAY_SIZE_PALLET As String = "P"


    ''' <summary>
    ''' This is 8, the same number as US_FLATTUB_HEIGHT_MIN.
    ''' </summary>
    Public Const INCHESTOFLATTUBHANDLES As Short = 8
    Public Const PASS_FIRST As Short = 1
    ''' <summary>
    ''' The pass numbers are offset by one from the RIDEALONG_ values: PASS_CPT_RIDEALONG is 2 while
    ''' RIDEALONG_RIDEALONG is 1. Convert between them rather than reusing one set for the other.
    ''' </summary>
    Public Const PASS_CPT_RIDEALONG As Short = 2
    Public Const PASS_CPT_REPOSITIONABLE As Short = 3
    'sorttypes
    Public Const CARRIERROUTE As Short = 1
    ''' <summary>
    ''' These repeat US_SORTTYPE_ values 1 to 6 (without the unknown code -1), so a change to either
    ''' set must be mirrored in the other.
    ''' </summary>
    Public Const AUTOMATION As Short = 2
    Public Const MACHINABLE As Short = 3
    Public Const NONMACHINABLE As Short = 4
    Public Const COTRAYED As Short = 5
    Public Const MERGED As Short = 6


    'US EXTRASERVICE CONSTANTS
    Public Const US_ES_HAZARDOUSMATERIAL As Short = 857
    Public Const US_ES_USPSTRACKING As Short = 920
    Public Const US_ES_SIGNATURECONFIRMATION As Short = 921
    Public Const US_ES_INSURANCELESS As Short = 930
    Public Const US_ES_INSURANCEMORE As Short = 931

    'SCREEN NUMBERS
    Public Const SCREEN_MAILER_INFORMATION As Short = 1
    ''' <summary>
    ''' The wizard screens run from SCREEN_US_FIRSTSCREEN through SCREEN_US_MAX, 1 to 12, with
    ''' international and summary screens continuing the same numbering.
    ''' </summary>
    Public Const SCREEN_SORTATION_TYPE As Short = 2
    Public Const SCREEN_PIECE_INFO As Short = 3
    Public Const SCREEN_PRICING_AND_FILL As Short = 4
    Public Const SCREEN_PERIODICAL_INFO As Short = 5

    'USWIZARD
    Public Const SCREEN_MAILDAT_OPTIONS As Short = 6
    Public Const SCREEN_MAILDAT_ID As Short = 7
    Public Const SCREEN_SHIPPING_SERVICES As Short = 8

    'INTERNATIONAL
    Public Const SCREEN_CUSTOMS_OPTIONS As Short = 9
    Public Const SCREEN_CUSTOMS_IMPORTER As Short = 10
    Public Const SCREEN_CUSTOMS_PIECE As Short = 11

    'ADDITIONAL SCREENS
    Public Const SCREEN_SORT_SUMMARY As Short = 12

    ''' <summary>
    ''' At 99, this lies outside the range 1 to SCREEN_US_MAX, so a loop from the first screen to
    ''' SCREEN_US_MAX never visits it.
    ''' </summary>
    Public Const SCREEN_ADVANCED_PALLETS As Short = 99
    Public Const SCREEN_US_MAX As Short = 12
    Public Const SCREEN_US_FIRSTSCREEN As Short = 1

    'RIDEALONG TYPES
    Public Const RIDEALONG_NONE As Short = 0
    Public Const RIDEALONG_RIDEALONG As Short = 1
    Public Const RIDEALONG_REPOSITIONABLE As Short = 2

    'ADVANCED PALLETING GROUPS
    Public Const GROUPS_BUNDLES As Short = 0
    ''' <summary>
    ''' The palleting groups are numbered from 0, unlike the screen numbers, which start at 1.
    ''' </summary>
    Public Const GROUPS_TRAYSIZEONE As Short = 1
    Public Const GROUPS_TRAYSIZETWO As Short = 2
    Public Const GROUPS_PIECESONPALLETS As Short = 3

    'APT TYPES
    Public Const PERMIT_HOLDER As String = "PERMIT_HOLDER"
    Public Const MAILING_AGENT As String = "MAILING_AGENT"
    Public Const PREPARED_FOR As String = "PERPARED_FOR"

End Module
