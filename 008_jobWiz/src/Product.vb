''' <summary>
''' Maps a fixed catalogue of numeric product IDs to display labels and back again. The Short
''' constants are the IDs. GetProductName turns an ID into a label passed through Lt. GetProductID
''' matches a label, in either its Le or its Lt form, back to the ID. The class holds no state and
''' neither method needs the other to run first, but nothing links the constant list to the two
''' Select blocks, so adding a product means editing all three. Unrecognised input gives a fallback
''' string in one direction and zero in the other.
''' </summary>
Public Class Product

    ''' <summary>
    ''' The constants are grouped by name prefix, not by value, so the numbers jump from 1–3 here to
    ''' 75 and up. Every value is distinct and none is zero. Zero matters because GetProductID
    ''' returns it for an unmatched label. A repeated value would let the earlier Case win in each
    ''' Select block, and the later product could never be named.
    ''' </summary>
    Public Const IADDRESS_CA_FULL As Short = 1
    Public Const IADDRESS_CA_ACV As Short = 2
    Public Const IADDRESS_CA_SORT As Short = 3
    ''' <summary>
    ''' The 64-prefixed IDs sit in a separate high range. GetProductName gives them labels starting
    ''' "iAddress V5", so a lookup by label must use that V5 text, not wording taken from the
    ''' constant name.
    ''' </summary>
    Public Const IADDRESS_64_CA_FULL As Short = 75
    Public Const IADDRESS_64_CA_ACV As Short = 78
    Public Const IADDRESS_64_CA_ONLINE As Short = 82
    Public Const IADDRESS_64_CA_PROFESSIONAL As Short = 83
    Public Const IADDRESS_64_CA_ONLINE_ACV As Short = 84

    Public Const IADDRESS_US_FULL As Short = 4
    Public Const IADDRESS_US_ACV As Short = 5
    Public Const IADDRESS_US_SORT As Short = 6
    Public Const IADDRESS_64_US_FULL As Short = 79
    Public Const IADDRESS_64_US_ACV As Short = 80
    Public Const IADDRESS_64_US_ONLINE As Short = 88
    Public Const IADDRESS_64_US_ONLINE_ACV As Short = 89
    Public Const IADDRESS_64_US_PROFESSIONAL As Short = 90

    Public Const IADDRESS_CA_NCOA As Short = 7
    Public Const IADDRESS_CA_NCOA_UNLIMITED As Short = 70

    Public Const IADDRESS_US_NCOA As Short = 14
    Public Const IADDRESS_CA_GEO_CODING As Short = 11
    Public Const IADDRESS_CA_DEMOGRAPHIC As Short = 61
    Public Const IADDRESS_US_WALK_SEQUENCE As Short = 68

    Public Const IADDRESS_CA_CMA As Short = 35
    Public Const IADDRESS_CA_CDL As Short = 53

    Public Const POSTAL_CODE_TARGETING As Short = 60

    Public Const FSARCHIVE_MAIN As Short = 62

    Public Const MAILDOC_PRO_SORT As Short = 63

    Public Const ONDEMAND_CA_FULL As Short = 38
    Public Const ONDEMAND_CA_GEO_CODING As Short = 59
    Public Const ONDEMAND_TECH_SUPPORT As Short = 71
    Public Const ONDEMAND_TRAINING As Short = 72

    ''' <summary>
    ''' Each Unlimited hosted product has its own ID rather than a flag on the base ID. Code that
    ''' must cover both the limited and unlimited form of a service has to test both values, for
    ''' example 54 and 64.
    ''' </summary>
    Public Const HOSTED_CA_CORRECTION As Short = 54
    Public Const HOSTED_CA_CORRECTION_UNLIMITED As Short = 64
    Public Const HOSTED_CA_GEO_CODING As Short = 56
    Public Const HOSTED_CA_GEO_CODING_UNLIMITED As Short = 67
    Public Const HOSTED_ICOMPLETE_UNLIMITED As Short = 66
    Public Const HOSTED_US_CORRECTION As Short = 57
    Public Const HOSTED_US_CORRECTION_UNLIMITED As Short = 65
    Public Const HOSTED_INT_CORRECTION As Short = 76
    Public Const HOSTED_EMAIL_VALIDATION As Short = 91
    Public Const HOSTED_PHONE_VALIDATION As Short = 92

    Public Const MAILDOC_WEB As Short = 87

    Public Const IADDRESS_ADDRESS_MINER As Short = 8
    Public Const IADDRESS_CITI_FILTER As Short = 15
    Public Const IADDRESS_QR_CODE As Short = 37
    Public Const IADDRESS_IFUSE As Short = 10
    Public Const IADDRESS_TRUX_DEV_CMP As Short = 20
    Public Const IADDRESS_MACHINEABLE_ADDON As Short = 26
    Public Const IADDRESS_POSTAL_CODE_MAIL As Short = 27
    ''' <summary>
    ''' Value 9 fills the gap between 8 and 10. Its label in GetProductName begins with "Legacy",
    ''' which its constant name does not show.
    ''' </summary>
    Public Const DEVELOPMENT_COMPONENT_CA_ACV As Short = 9


    ''' <summary>
    ''' Returns the Lt result of a fixed English label for each known ID. That label text is also
    ''' the text GetProductID compares against, so changing a label here needs the matching Case
    ''' text there changed too.
    ''' </summary>
    Public Shared Function GetProductName(productID As Short) As String
        ' Select Case compares the exact numeric value, tries the Cases from top to bottom and
        ' stops at the first equal one. Order only matters if two constants ever share a value.
        Select Case productID
            Case IADDRESS_CA_FULL
                Return Lt("iAddress Full CA")
            Case IADDRESS_CA_ACV
                Return Lt("iAddress ACV CA")
            Case IADDRESS_CA_SORT
                Return Lt("iAddress Sort CA")
            Case IADDRESS_US_FULL
                Return Lt("iAddress Full US")
            Case IADDRESS_US_ACV
                Return Lt("iAddress ACV US")
            Case IADDRESS_US_SORT
                Return Lt("iAddress Sort US")
            Case IADDRESS_CA_NCOA
                Return Lt("iAddress CA NCOA")
            Case IADDRESS_ADDRESS_MINER
                Return Lt("AddressMinerPRO")
            Case DEVELOPMENT_COMPONENT_CA_ACV
                Return Lt("Legacy iAddress CA DC")
            Case IADDRESS_IFUSE
                Return Lt("iFuse")
            Case IADDRESS_CA_GEO_CODING
                Return Lt("CA Geocoding")
            Case IADDRESS_US_NCOA
                Return Lt("iAddress US NCOA")
            Case IADDRESS_CITI_FILTER
                Return Lt("Citilogistics Filter")
            Case IADDRESS_TRUX_DEV_CMP
                Return Lt("truxDevCmp")
            Case IADDRESS_MACHINEABLE_ADDON
                Return Lt("Machineable Addon")
            Case IADDRESS_POSTAL_CODE_MAIL
                Return Lt("PCT Barcode Module")
            ' Labels are not derived from constant names. For example, IADDRESS_CA_CMA is shown as
            ' "DNM" and IADDRESS_CA_CDL as "EDS", so search this table, not the names, when
            ' tracing a label to its ID.
            Case IADDRESS_CA_CMA
                Return Lt("iAddress CA DNM")
            Case IADDRESS_QR_CODE
                Return Lt("QR Code Module")
            Case ONDEMAND_CA_FULL
                Return Lt("iAddress OnDemand CA FULL")
            Case IADDRESS_CA_CDL
                Return Lt("iAddress EDS")
            Case HOSTED_CA_CORRECTION
                Return Lt("Hosted CA Correction")
            Case HOSTED_CA_GEO_CODING
                Return Lt("Hosted CA Geocoding")
            Case HOSTED_US_CORRECTION
                Return Lt("Hosted US Correction")
            Case ONDEMAND_CA_GEO_CODING
                Return Lt("iAddress OnDemand CA Geocode")
            Case POSTAL_CODE_TARGETING
                Return Lt("Postal Code Targeting")
            Case IADDRESS_CA_DEMOGRAPHIC
                Return Lt("DemographicData")
            Case FSARCHIVE_MAIN
                Return Lt("FSArchive Main")
            Case MAILDOC_PRO_SORT
                Return Lt("MailDoc Pro Sort")
            Case HOSTED_CA_CORRECTION_UNLIMITED
                Return Lt("Hosted CA Correction Unlimited")
            Case HOSTED_US_CORRECTION_UNLIMITED
                Return Lt("Hosted US Correction Unlimited")
            Case HOSTED_ICOMPLETE_UNLIMITED
                Return Lt("Hosted iComplete Unlimited")
            Case HOSTED_CA_GEO_CODING_UNLIMITED
                Return Lt("Hosted CA GeoCoding Unlimited")
            Case IADDRESS_US_WALK_SEQUENCE
                Return Lt("Walk Sequencing")
            Case IADDRESS_CA_NCOA_UNLIMITED
                Return Lt("iAddress CA NCOA Unlimited")
            Case ONDEMAND_TECH_SUPPORT
                Return Lt("OnDemand Technical Support")
            Case ONDEMAND_TRAINING
                Return Lt("OnDemand Training")
            Case IADDRESS_64_CA_FULL
                Return Lt("iAddress V5 OnPremise Full CA")
            Case HOSTED_INT_CORRECTION
                Return Lt("Hosted International Correction")
            Case HOSTED_EMAIL_VALIDATION
                Return Lt("Email Validation")
            Case HOSTED_PHONE_VALIDATION
                Return Lt("Phone Validation")
            Case IADDRESS_64_CA_ACV
                Return Lt("iAddress V5 OnPremise ACV CA")
            Case IADDRESS_64_US_FULL
                Return Lt("iAddress V5 OnPremise Full US")
            Case IADDRESS_64_US_ACV
                Return Lt("iAddress V5 OnPremise ACV US")
            Case IADDRESS_64_CA_ONLINE
                Return Lt("iAddress V5 Cloud Full CA")
            Case IADDRESS_64_CA_PROFESSIONAL
                Return Lt("iAddress V5 Pro Full CA")
            Case IADDRESS_64_CA_ONLINE_ACV
                Return Lt("iAddress V5 Cloud ACV CA")
            Case IADDRESS_64_US_ONLINE
                Return Lt("iAddress V5 Cloud Full US")
            Case IADDRESS_64_US_PROFESSIONAL
                Return Lt("iAddress V5 Pro Full US")
            Case IADDRESS_64_US_ONLINE_ACV
                Return Lt("iAddress V5 Cloud ACV US")
            Case MAILDOC_WEB
                Return Lt("FS Document Management System")
            ' Any ID without a constant falls through to here, including 0 and negative values.
            Case Else
                ' Example: ID 12 has no constant, so the result is Lt("Unknown Product(") followed
                ' by "12)". The & operator turns the Short into its decimal text, and only the
                ' prefix goes through Lt. Passing this string to GetProductID matches no Case and
                ' gives 0, not 12.
                Return Lt("Unknown Product(") & productID & ")"
        End Select
    End Function

    ''' <summary>
    ''' Returns the Short ID whose Case lists a label equal to productName. Each label is checked as
    ''' both Le(label) and Lt(label), so either form is accepted. Treat a result of 0 as not found,
    ''' since no constant has that value.
    ''' </summary>
    Public Shared Function GetProductID(productName As String) As Short
        ' Case expressions are evaluated in order until one matches, so Le and Lt are each called
        ' for every label tried. A name near the bottom, such as the one for MAILDOC_WEB, costs
        ' two calls for each earlier label before it matches.
        Select Case productName
            ' Both Select blocks list the products in the same order, so the two tables can be
            ' compared line by line when a label or ID is added or changed.
            Case Le("iAddress FULL CA"), Lt("iAddress FULL CA")
                Return IADDRESS_CA_FULL
            Case Le("iAddress ACV CA"), Lt("iAddress ACV CA")
                Return IADDRESS_CA_ACV
            Case Le("iAddress Sort CA"), Lt("iAddress Sort CA")
                Return IADDRESS_CA_SORT
            Case Le("iAddress Full US"), Lt("iAddress Full US")
                Return IADDRESS_US_FULL
            Case Le("iAddress ACV US"), Lt("iAddress ACV US")
                Return IADDRESS_US_ACV
            Case Le("iAddress Sort US"), Lt("iAddress Sort US")
                Return IADDRESS_US_SORT
            Case Le("iAddress CA NCOA"), Lt("iAddress CA NCOA")
                Return IADDRESS_CA_NCOA
            Case Le("AddressMinerPRO"), Lt("AddressMinerPRO")
                Return IADDRESS_ADDRESS_MINER
            Case Le("Legacy iAddress CA DC"), Lt("Legacy iAddress CA DC")
                Return DEVELOPMENT_COMPONENT_CA_ACV
            Case Le("iFuse"), Lt("iFuse")
                Return IADDRESS_IFUSE
            Case Le("CA Geocoding"), Lt("CA Geocoding")
                Return IADDRESS_CA_GEO_CODING
            Case Le("iAddress US NCOA"), Lt("iAddress US NCOA")
                Return IADDRESS_US_NCOA
            Case Le("Citilogistics Filter"), Lt("Citilogistics Filter")
                Return IADDRESS_CITI_FILTER
            Case Le("truxDevCmp"), Lt("truxDevCmp")
                Return IADDRESS_TRUX_DEV_CMP
            Case Le("Machineable Addon"), Lt("Machineable Addon")
                Return IADDRESS_MACHINEABLE_ADDON
            Case Le("PCT Barcode Module"), Lt("PCT Barcode Module")
                Return IADDRESS_POSTAL_CODE_MAIL
            Case Le("iAddress CA DNM"), Lt("iAddress CA DNM")
                Return IADDRESS_CA_CMA
            Case Le("QR Code Module"), Lt("QR Code Module")
                Return IADDRESS_QR_CODE
            ' The label for ONDEMAND_CA_FULL must keep the same text in its Le and Lt arguments.
            ' Changing only one would make only that form match.
            Case Le("iAddress OnDemand CA FULL"), Lt("iAddress OnDemand CA FULL")
                Return ONDEMAND_CA_FULL
            Case Le("iAddress EDS"), Lt("iAddress EDS")
                Return IADDRESS_CA_CDL
            Case Le("Hosted CA Correction"), Lt("Hosted CA Correction")
                Return HOSTED_CA_CORRECTION
            Case Le("Hosted CA Geocoding"), Lt("Hosted CA Geocoding")
                Return HOSTED_CA_GEO_CODING
            Case Le("Hosted US Correction"), Lt("Hosted US Correction")
                Return HOSTED_US_CORRECTION
            Case Le("iAddress OnDemand CA Geocode"), Lt("iAddress OnDemand CA Geocode")
                Return ONDEMAND_CA_GEO_CODING
            Case Le("Postal Code Targeting"), Lt("Postal Code Targeting")
                Return POSTAL_CODE_TARGETING
            Case Le("DemographicData"), Lt("DemographicData")
                Return IADDRESS_CA_DEMOGRAPHIC
            Case Le("FSArchive Main"), Lt("FSArchive Main")
                Return FSARCHIVE_MAIN
            Case Le("MailDoc Pro Sort"), Lt("MailDoc Pro Sort")
                Return MAILDOC_PRO_SORT
            Case Le("Hosted CA Correction Unlimited"), Lt("Hosted CA Correction Unlimited")
                Return HOSTED_CA_CORRECTION_UNLIMITED
            Case Le("Hosted US Correction Unlimited"), Lt("Hosted US Correction Unlimited")
                Return HOSTED_US_CORRECTION_UNLIMITED
            Case Le("Hosted iComplete Unlimited"), Lt("Hosted iComplete Unlimited")
                Return HOSTED_ICOMPLETE_UNLIMITED
            Case Le("Hosted CA Geocoding Unlimited"), Lt("Hosted CA Geocoding Unlimited")
                Return HOSTED_CA_GEO_CODING_UNLIMITED
            Case Le("Walk Sequencing"), Lt("Walk Sequencing")
                Return IADDRESS_US_WALK_SEQUENCE
            Case Le("iAddress CA NCOA Unlimited"), Lt("iAddress CA NCOA Unlimited")
                Return IADDRESS_CA_NCOA_UNLIMITED
            Case Le("OnDemand Technical Support"), Lt("OnDemand Technical Support")
                Return ONDEMAND_TECH_SUPPORT
            Case Le("OnDemand Training"), Lt("OnDemand Training")
                Return ONDEMAND_TRAINING
            ' From here down are the V5 and later hosted IDs. Their Cases follow the order in
            ' GetProductName, not numeric order, so 75 is followed by 76, 91 and 92 before 78.
            Case Le("iAddress V5 OnPremise Full CA"), Lt("iAddress V5 OnPremise Full CA")
                Return IADDRESS_64_CA_FULL
            Case Le("Hosted International Correction"), Lt("Hosted International Correction")
                Return HOSTED_INT_CORRECTION
            Case Le("Email Validation"), Lt("Email Validation")
                Return HOSTED_EMAIL_VALIDATION
            Case Le("Phone Validation"), Lt("Phone Validation")
                Return HOSTED_PHONE_VALIDATION
            Case Le("iAddress V5 OnPremise ACV CA"), Lt("iAddress V5 OnPremise ACV CA")
                Return IADDRESS_64_CA_ACV
            Case Le("iAddress V5 OnPremise Full US"), Lt("iAddress V5 OnPremise Full US")
                Return IADDRESS_64_US_FULL
            Case Le("iAddress V5 OnPremise ACV US"), Lt("iAddress V5 OnPremise ACV US")
                Return IADDRESS_64_US_ACV
            Case Le("iAddress V5 Cloud Full CA"), Lt("iAddress V5 Cloud Full CA")
                Return IADDRESS_64_CA_ONLINE
            Case Le("iAddress V5 Pro Full CA"), Lt("iAddress V5 Pro Full CA")
                Return IADDRESS_64_CA_PROFESSIONAL
            Case Le("iAddress V5 Cloud ACV CA"), Lt("iAddress V5 Cloud ACV CA")
                Return IADDRESS_64_CA_ONLINE_ACV
            Case Le("iAddress V5 Cloud Full US"), Lt("iAddress V5 Cloud Full US")
                Return IADDRESS_64_US_ONLINE
            Case Le("iAddress V5 Pro Full US"), Lt("iAddress V5 Pro Full US")
                Return IADDRESS_64_US_PROFESSIONAL
            Case Le("iAddress V5 Cloud ACV US"), Lt("iAddress V5 Cloud ACV US")
                Return IADDRESS_64_US_ONLINE_ACV
            Case Le("FS Document Management System"), Lt("FS Document Management System")
                Return MAILDOC_WEB
            ' Reached for any name matching no Case, including the fallback text produced by
            ' GetProductName.
            Case Else
                ' Nothing converted to the Short return type is 0, so an unmatched name returns 0
                ' instead of raising an error. Callers cannot tell a spelling difference apart
                ' from an unknown product.
                Return Nothing
        End Select
    End Function

End Class
