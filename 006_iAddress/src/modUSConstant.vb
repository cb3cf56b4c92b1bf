Module modUSConstant

    'Key: 'SOFTWARE\Flagship\iAddress\Options'
    Public Const US_CORRECTION_URL_O_ASP As String = "flgUSCorO.ASP"
    Public Const US_SORT_SPECS As String = "US Sort Specifications"
    Public Const US_SORT_MAIL_CLASS As String = "US Sort Mail Class"

    ''' <summary>
    ''' Parent of the sort and correction keys below. Renaming this path means options saved under
    ''' the old path are no longer found.
    ''' </summary>
    Public Const SECTION_US_DATA_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us"

    Public Const PERIODICAL_PATH As String = "Periodical"
    Public Const FIRST_CLASS_PATH As String = "FirstClass"
    Public Const STANDARD_PATH As String = "Standard Class"
    Public Const CASS_FORMS_PATH As String = "Cass Forms Path"

    Public Const LAST_US_PARAMETER_REPORT_SAVE_LOCATION As String = "Last_US_Parameter_Report_Save_Location"
    Public Const LAST_US_QUALIFICATION_REPORT_SAVE_LOCATION As String = "Last_US_Qualification_Report_Save_Location"
    Public Const DO_CREATE_CERTIFICATION_EXPORT_TABLE As String = "Do_Create_Certification_Export_Table"
    Public Const DO_GET_FILE_VALUES_FORM_US_SORT_OPTIONS As String = "Do_Get_File_Values_Form_US_Sort_Options"

    ''' <summary>
    ''' SUCCESS is 1 and both failures here are negative, while USSORTSUCCESS in
    ''' modUSSortErrorConstants is 0. A result from one set must not be tested against the other
    ''' set's constants.
    ''' </summary>
    Public Const SUCCESS As Integer = 1
    Public Const FAILURE As Short = -1
    Public Const FAILURENOTRAYSIZE As Integer = -2


    Public Const SECTION_US_SORT_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us\sort"
    Public Const SECTION_US_CORRECTION_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options\us\Correction"

    Public Const SECTION_PRINTING_US_QUALIFICATION_REPORT As String = "SOFTWARE\Flagship\iAddress\Options\us\Printing\Qualifaction_report"
    Public Const SECTION_PRINTING_US_POSTAGE_STATEMENT_REPORT As String = "SOFTWARE\Flagship\iAddress\Options\us\Printing\Postage_Statement"

    Public Const FLAGSHIP_SOFTWARE_USPS_VENDOR_CODE As String = "9210"

    'US Mail Types
    Public Const NONE As String = "NONE"
    Public Const PERMIT_IMPRINT As String = "PERMIT IMPRINT"
    Public Const PRECANCELED_STAMPS As String = "PRECANCELED STAMPS"
    Public Const METERED As String = "METERED"
    Public Const FEDERAL_AGENCY As String = "FEDERAL AGENCY"
    Public Const PC_POSTAGE As String = "PC POSTAGE"
    Public Const SMART_METER As String = "SMART METER"

    'US Entry Code
    Public Const ENTRY_CODE_NONE As String = "N"
    Public Const ENTRY_CODE_DNDC As String = "B"
    Public Const ENTRY_CODE_DASF As String = "F"
    Public Const ENTRY_CODE_DADC As String = "A"
    Public Const ENTRY_CODE_DSCF As String = "S"
    Public Const ENTRY_CODE_DDU As String = "D"

    'US Entry Level
    Public Const ENTRY_LEVEL_DNDC As String = "DNDC"
    Public Const ENTRY_LEVEL_DASF As String = "DASF"
    Public Const ENTRY_LEVEL_DADC As String = "DADC"
    Public Const ENTRY_LEVEL_DSCF As String = "DSCF"
    Public Const ENTRY_LEVEL_DDU As String = "DDU"
    Public Const ENTRY_LEVEL_NONE As String = "NONE"

    Public Const OPT_USE_PREF_CITY_NAME As String = "UsePrefCityName"

    'US Mail Classs
    Public Const US_FIRST_CLASS_MAIL As String = "First Class Mail"
    Public Const US_STANDARD_MAIL As String = "Standard Mail"
    Public Const US_MARKETING_MAIL As String = "Marketing Mail"
    Public Const US_PERIODICAL_MAIL As String = "Periodical Mail"
    Public Const US_BOUND_PRINTED_MATTER_MAIL As String = "Bound Printed Matter"

    'US Mail Types
    Public Const US_LETTER_TYPE As String = "LETTER"
    Public Const US_FLAT_TYPE As String = "FLAT"
    Public Const US_PARCEL_TYPE As String = "PARCEL"
    Public Const US_CARD_TYPE As String = "CARD"
    Public Const US_IRREGULARPARCEL_TYPE As String = "IRREGULARPARCEL"

    'US Parcel Types
    Public Const PARCELTYPE_RECTANGULAR As String = "RECTANGULAR"
    Public Const PARCELTYPE_NONRECTANGULAR As String = "NONRECTANGULAR"
    Public Const PARCELTYPE_SOFTPACK As String = "SOFTPACK"
    Public Const PARCELTYPE_TUBEROLL As String = "TUBEROLL"

    ' Key: 'SOFTWARE\Flagship\iAddress\Options\us'
    Public Const OPT_IMB_ENCODE As String = "IMB_ENCODE"
    Public Const OPT_USE_SORT_ORDER As String = "USE_SORT_ORDER"
    Public Const BREAK_MARK_BUNDLE As String = "BREAK_MARK_BUNDLE"
    Public Const BREAK_MARK_CONTAINER As String = "BREAK_MARK_CONTAINER"
    Public Const BREAK_MARK_PALLET As String = "BREAK_MARK_PALLET"
    Public Const SYNCHRONIZE_ENVSET As String = "SYNCHRONIZE_ENVSET"

    'US Package Descriptions
    Public Const PKG_DESCRIPTION_MERCHANDISE As String = "Merchandise"
    Public Const PKG_DESCRIPTION_GIFT As String = "Gift"
    Public Const PKG_DESCRIPTION_DOCUMENT As String = "Document"
    Public Const PKG_DESCRIPTION_COMMMERCIAL_SAMPLE As String = "Commercial Sample"
    Public Const PKG_DESCRIPTION_RETURN_GOODS As String = "Returned Goods"
    Public Const PKG_DESCRIPTION_OTHER As String = "Other (Explain in Comments)"
    Public Const PKG_DESCRIPTION_HUMANITARIAN_DONATION As String = "Humanitarian Donations"
    Public Const PKG_DESCRIPTION_DANGEROUS_GOODS As String = "Dangerous Goods"

    'US Package Restrictions
    Public Const PKG_RESTRICTION_QUARANTINE As String = "Quarantine"
    Public Const PKG_RESTRICTION_SANITARY_INSPECTION As String = "Sanitary Inspection"
    Public Const PKG_RESTRICTION_PHYTOSANITARY_INSPECTION As String = "Phytosanitary Inspection"
    Public Const PKG_RESTRICTION_OTHER As String = "Other Restriction"

    'US Sortation
    Public Const UNSORTABLE As Integer = 9999999
    Public Const NON_DPCD As Integer = 9999998
    Public Const NON_CARR As Integer = 9999997

    ''' <summary>
    ''' Exactly 1/16, the reciprocal of POUNDS_TO_OUNCES. For example, 8 ounces times 0.0625 gives
    ''' 0.5 pounds, and 2.5 pounds times 16 gives 40 ounces.
    ''' </summary>
    Public Const OUNCES_TO_POUNDS As Double = 0.0625
    Public Const POUNDS_TO_OUNCES As Double = 16

    'US Shipping Services
    Public Const FIRST_CLASS_MAIL As String = "FIRST CLASS MAIL"
    Public Const STANDARD_MAIL As String = "STANDARD MAIL"
    Public Const MARKETING_MAIL As String = "MARKETING MAIL"
    Public Const PERIODICALS_MAIL As String = "PERIODICALS MAIL"
    Public Const BOUND_PRINTED_MATTER As String = "BOUND PRINTED MATTER"
    ''' <summary>
    ''' The IDs are strings, not numbers. "100" through "111" all have three characters, so ordinal
    ''' text order matches numeric order, but no arithmetic can be done on them.
    ''' </summary>
    Public Const FIRST_CLASS_MAIL_ID As String = "100"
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

    'US letter objects 
    Public Const US_LETTER_LENGTH_MAX As Double = 11.5
    Public Const US_LETTER_LENGTH_MIN As Short = 5
    Public Const US_LETTER_HEIGHT_MAX As Double = 6.125
    Public Const US_LETTER_HEIGHT_MIN As Double = 3.5
    Public Const US_LETTER_THICKNESS_MAX As Double = 0.25
    Public Const US_LETTER_THICKNESS_MIN As Double = 0.007
    Public Const US_LETTER_WEIGHT_MACH_MAX As Double = 3.3
    Public Const US_LETTER_WEIGHT_NONMACH_MAX As Double = 3.5
    Public Const US_LETTER_WEIGHT_MIN As Short = 0
    ''' <summary>
    ''' Taken as length over height, a minimum above 1 requires the length to be the longer side. A
    ''' 10 by 4 piece gives 2.5, exactly the maximum, and 9 by 7 gives about 1.29, just under the
    ''' minimum.
    ''' </summary>
    Public Const US_LETTER_ASPECT_MAX As Double = 2.5
    Public Const US_LETTER_ASPECT_MIN As Double = 1.3
    ''' <summary>
    ''' Every card length, height and thickness range lies inside the matching letter range, so a
    ''' piece passing those card checks also passes the letter ones. Card weight up to 3.5 exceeds
    ''' the machinable letter limit of 3.3.
    ''' </summary>
    Public Const US_CARD_LENGTH_MAX As Short = 6
    Public Const US_CARD_LENGTH_MIN As Short = 5
    Public Const US_CARD_HEIGHT_MAX As Double = 4.5
    Public Const US_CARD_HEIGHT_MIN As Double = 3.5
    Public Const US_CARD_THICKNESS_MAX As Double = 0.016
    Public Const US_CARD_THICKNESS_MIN As Double = 0.007
    Public Const US_CARD_WEIGHT_MAX As Double = 3.5
    Public Const US_CARD_WEIGHT_MIN As Short = 0

    'US fcm physical limits
    Public Const US_FLAT_LENGTH_MAX As Short = 15
    Public Const US_FLAT_LENGTH_MIN As Double = 11.5
    Public Const US_FLAT_HEIGHT_MAX As Short = 12
    Public Const US_FLAT_HEIGHT_MIN As Double = 6.125
    Public Const US_FLAT_THICKNESS_MAX As Double = 0.75
    Public Const US_FLAT_THICKNESS_MIN As Double = 0.25
    ''' <summary>
    ''' The weight ceiling depends on class. A flat at 14 passes the BPM and STD limits but fails
    ''' the FCM limit of 13.
    ''' </summary>
    Public Const US_FLAT_WEIGHT_FCM_MAX As Short = 13
    Public Const US_FLAT_WEIGHT_BPM_MAX As Short = 15
    Public Const US_FLAT_WEIGHT_STD_MAX As Short = 16
    Public Const US_FLAT_WEIGHT_PER_MAX As Double = 70.4
    Public Const US_FLAT_WEIGHT_MIN As Short = 0

    'US parcels physical limits
    Public Const US_PARCEL_LENGTH_MAX As Short = 34
    Public Const US_PARCEL_LENGTH_MIN As Short = 6
    Public Const US_PARCEL_HEIGHT_MAX As Short = 17
    Public Const US_PARCEL_HEIGHT_MIN As Short = 3
    Public Const US_PARCEL_THICKNESS_MAX As Short = 17
    Public Const US_PARCEL_THICKNESS_MIN As Double = 0.25
    Public Const US_PARCEL_WEIGHT_FCM_MAX As Short = 13
    Public Const US_PARCEL_WEIGHT_STD_MAX As Short = 16
    Public Const US_PARCEL_WEIGHT_MAX As Short = 400
    Public Const US_PARCEL_WEIGHT_MIN As Short = 6

    'US one foot MM physical limits 
    Public Const US_ONEFOOTMM_LENGTH As Double = 10.25
    Public Const US_ONEFOOTMM_WIDTH As Short = 10
    Public Const US_ONEFOOTMM_HEIGHT As Double = 4.625

    'US two foot MM physical limits 
    Public Const US_TWOFOOTMM_LENGTH As Short = 21
    Public Const US_TWOFOOTMM_WIDTH As Short = 10
    Public Const US_TWOFOOTMM_HEIGHT As Double = 4.625

    'US EMM and FlatTub physical limits 
    Public Const US_EMM_LENGTH As Double = 21.75
    Public Const US_EMM_WIDTH As Double = 11.5
    Public Const US_EMM_HEIGHT As Double = 6.125

    'In the new Campaign world the Flat tubs
    '   some call Tubs, some call sacks.
    '
    'The Tubs volume dimensions should match up with
    '   what is defined by ieMDomSortDesc and the tub Id (201)
    'They are a tub that hold flats
    'From the UAMC certifcation it is shown
    '   they have handles
    Public Const US_FLATTUB_LENGTH As Double = 14.75
    Public Const US_FLATTUB_WIDTH As Double = 10.75
    Public Const US_FLATTUB_HEIGHT_MAX As Double = 11.25
    ''' <summary>
    ''' Same value as INCHESTOFLATTUBHANDLES, 8.
    ''' </summary>
    Public Const US_FLATTUB_HEIGHT_MIN As Short = 8


    'Campaign world list indexes
    '   that are mapped to the same list as the xbase mailing types list... but with several choices
    'Like Order of Satiation... they must be the same order as in all the 'Campaign world' lists
    'Which is why we can't just use them as they are to index into the xbase mailing types list.
    '   because the xbase mailing types list has entries not common to the CW
    '   and the CW can't contain holes in the indexes (The combo box needs to know he number of entries it holds)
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

    'add ASF to the return value,
    'Notes:  do not break up Definitions by carrier, put PostNet/Nine digit here
    '
    '    Returns US_SORTTYPE_MACHINABLE,_
    '               US_SORTTYPE_AUTOMATION,_
    '               US_SORTTYPE_CARRIERROUTE,_
    '               US_SORTTYPE_NONMACHINABLE, _
    '               US_SORTTYPE_COSACKED, _
    '               US_SORTTYPE_MERGED
    Public Const US_SORTTYPE_UNKNOWN As Short = -1
    ''' <summary>
    ''' Values 1 to 6 equal CARRIERROUTE through MERGED further down. Renumber both sets together.
    ''' </summary>
    Public Const US_SORTTYPE_CARRIERROUTE As Short = 1
    Public Const US_SORTTYPE_AUTOMATION As Short = 2
    Public Const US_SORTTYPE_MACHINABLE As Short = 3
    Public Const US_SORTTYPE_NONMACHINABLE As Short = 4
    ''' <summary>
    ''' US_SORTTYPE_COSACKED and US_SORTTYPE_COTRAYED share 5, so a stored 5 cannot say which was
    ''' meant. In a Select Case listing both, the first case listed takes it.
    ''' </summary>
    Public Const US_SORTTYPE_COSACKED As Short = 5
    Public Const US_SORTTYPE_COTRAYED As Short = 5
    Public Const US_SORTTYPE_MERGED As Short = 6

    'mail direction specified
    Public Const LINE_COUNT_LETTER As Short = 70
    Public Const LINE_COUNT_LANDSCAPE As Short = 38

    '*/Description:
    '*/  USPS Full Service Barcode Encoding Errors
    '*/  These errors represent the possible return codes of the Barcode
    '*/  Encoding APIs.
    '/****************************************************************************/

    '/* if (USPS_FSB_ENCODER_API_SUCCESS != Return_Code) failure */
    '/** Returned by Encoding APIs in event of successful encoding */
    Public Const USPS_FSB_ENCODER_API_SUCCESS As Short = 0


    '/* if Return_Code > SELFTEST Failed then internal error */
    '/** Returned by Encoding APIs in event of inability to encode */
    Public Const USPS_FSB_ENCODER_API_SELFTEST_FAILED As Short = 1

    '/** Returned by Encoding Apis in event of inability to encode */
    Public Const USPS_FSB_ENCODER_API_BAR_STRING_IS_NULL As Short = 2

    '/** Returned by Encoding Apis in event of inability to encode */
    Public Const USPS_FSB_ENCODER_API_BYTE_CONVERSION_FAILED As Short = 3

    '/** Returned by Encoding Apis in event of inability to encode */
    Public Const USPS_FSB_ENCODER_API_RETRIEVE_TABLE_FAILED As Short = 4

    '/** Returned by Encoding Apis in event of inability to encode */
    Public Const USPS_FSB_ENCODER_API_CODEWORD_CONVERSION_FAILED As Short = 5

    '/** Returned by Encoding Apis in event of invalid data character */
    Public Const USPS_FSB_ENCODER_API_CHARACTER_RANGE_ERROR As Short = 6

    '/** Returned by Encoding Apis in event of NULL Tracking string (Client)*/
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_IS_NULL As Short = 7

    '/** Returned by Encoding Apis in event of NULL Routing string (Client)*/
    Public Const USPS_FSB_ENCODER_API_ROUTE_STRING_IS_NULL As Short = 8

    '/** Returned by Encoding Apis in event of invalid length string (Client)*/
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_BAD_LENGTH As Short = 9

    '/** Returned by Encoding Apis in event of invalid character in Tracking String (Client)*/
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_HAS_INVALID_DATA As Short = 10

    '/** Returned by Encoding Apis in event of invalid digit 2 in Tracking string (Client)*/
    Public Const USPS_FSB_ENCODER_API_TRACK_STRING_HAS_INVALID_DIGIT2 As Short = 11

    '/** Returned by Encoding Apis in event of invalid length in Routing String (Client)*/
    Public Const USPS_FSB_ENCODER_API_ROUTE_STRING_BAD_LENGTH As Short = 12

    '/** Returned by Encoding Apis in event of invalid character in Routing String (Client)*/
    Public Const USPS_FSB_ENCODER_API_ROUTE_STRING_HAS_INVALID_DATA As Short = 13

    ' see modiAddress.ieAddress.ieMMoveXXX
    Public Const US_MOVEUPDATE_NONE As Short = 0
    Public Const US_MOVEUPDATE_ACS As Short = 1
    Public Const US_MOVEUPDATE_NCOA As Short = 2
    Public Const US_MOVEUPDATE_FASTFORWARD As Short = 3
    Public Const US_MOVEUPDATE_MMUP As Short = 4
    Public Const US_MOVEUPDATE_ANCILLARYSERVICE As Short = 5
    Public Const US_MOVEUPDATE_MULTIPLE As Short = 6

    'Certified List code
    Public Const US_MOVEUPDATE_NOTNEEDED As Short = 7 'move update not needed

    'OneCodeACS Certified List
    Public Const US_MOVEUPDATE_ONECODEACS As Short = 8 'should not be saved in the data file... only needed when sending data to 3-party sorting software

    ' see iAddress.PostageStatementInform.objPostageMethod
    Public Const POSTAGE_METHOD_CPP As String = "C" '   CPP rate has been used.
    Public Const POSTAGE_METHOD_PVDS As String = "V" '   P.V.D.S. rate has been used

    Public Const POSTAGE_METHOD_CAPS As String = "T" '   C.A.P.S. rate has been used
    Public Const POSTAGE_METHOD_DEBIT As String = "D"  'This is no longer valid.  Changed to Billing On 03-24-2009
    Public Const POSTAGE_METHOD_OTHER As String = "O"
    Public Const POSTAGE_METHOD_BILLING As String = "B"

    ' see iAddress.PostageStatementInform.objSortAPP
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

    'Container Attribute type
    Public Const TRAY_SIZE_ONE As String = "1"
    Public Const TRAY_SIZE_TWO As String = "2"
    Public Const TRAY_SIZE_EMM As String = "E"
    Public Const TRAY_SIZE_FLATTUB As String = "T"
    Public Const TRAY_SIZE_SACK10 As String = "R"
    Public Const TRAY_SIZE_SACK15 As String = "S"
    Public Const TRAY_SIZE_PALLET As String = "P"

    Public Const INCHESTOFLATTUBHANDLES As Short = 8

    ''' <summary>
    ''' Each PASS_CPT_ value is one more than the RIDEALONG_ value of the same name.
    ''' PASS_CPT_RIDEALONG is 2 where RIDEALONG_RIDEALONG is 1, and PASS_CPT_REPOSITIONABLE is 3
    ''' where RIDEALONG_REPOSITIONABLE is 2.
    ''' </summary>
    Public Const PASS_FIRST As Short = 1
    Public Const PASS_CPT_RIDEALONG As Short = 2
    Public Const PASS_CPT_REPOSITIONABLE As Short = 3


    '   These must match... do not renumber one without renumbering the other
    Public Const CARRIERROUTE As Short = 1
    Public Const AUTOMATION As Short = 2
    Public Const MACHINABLE As Short = 3
    Public Const NONMACHINABLE As Short = 4
    Public Const COTRAYED As Short = 5
    Public Const MERGED As Short = 6

    Public Const US_ES_HAZARDOUSMATERIAL As Short = 857 '  Hazardous Material (non-ACS)
    Public Const US_ES_USPSTRACKING As Short = 920   '  USPS TrackingTM.      Do not renumber or you will break mapping from legacy BAT files to USERV's

    Public Const US_ES_SIGNATURECONFIRMATION As Short = 921  '   Signature Confirmation.   Do not renumber or you will break mapping from legacy BAT files to USERV's

    Public Const US_ES_INSURANCELESS As Short = 930  '   Insurance $0 - $200, includes ACS (Includes insurance up to $200 and certain other enhanced services)
    Public Const US_ES_INSURANCEMORE As Short = 931  '   More than $200 (Includes insurance up to $200 and certain other enhanced services)


    ' this shows each of the screens in the start with options wizard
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
    ''' <summary>
    ''' At 99 this lies outside 1 to 12, so a walk from SCREEN_US_FIRSTSCREEN to SCREEN_US_MAX never
    ''' reaches it. SCREEN_US_MAX equals SCREEN_SORT_SUMMARY, and a screen added after 12 needs
    ''' SCREEN_US_MAX raised.
    ''' </summary>
    Public Const SCREEN_ADVANCED_PALLETS As Short = 99
    Public Const SCREEN_US_MAX As Short = 12
    Public Const SCREEN_US_FIRSTSCREEN As Short = 1

    '   These must match... do not renumber one without renumbering the other
    Public Const RIDEALONG_NONE As Short = 0       'Do not order the List Box
    Public Const RIDEALONG_RIDEALONG As Short = 1
    Public Const RIDEALONG_REPOSITIONABLE As Short = 2

    'List box control subscripts
    Public Const GROUPS_BUNDLES As Short = 0
    Public Const GROUPS_TRAYSIZEONE As Short = 1
    Public Const GROUPS_TRAYSIZETWO As Short = 2
    Public Const GROUPS_PIECESONPALLETS As Short = 3

    Public Const PERMIT_HOLDER As String = "PERMIT_HOLDER"
    Public Const MAILING_AGENT As String = "MAILING_AGENT"
    Public Const PREPARED_FOR As String = "PERPARED_FOR"

End Module
