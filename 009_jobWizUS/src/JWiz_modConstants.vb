Option Strict Off
Option Explicit On
''' <summary>
''' GetDefaultSTC tests class numbers 100, 101, 102, 103 and 111 as literals, so the res class codes
''' below cannot be renumbered alone. The *_MAIL_ID strings in modUSConstant carry the same numbers
''' as text.
''' </summary>
Module JWiz_modConstants
    'Constants for sizes of each Job Wizard Form
    'Size of each form
    Public Const JWIZ_FORM_WIDTH As Integer = 500
    Public Const JWIZ_FORM_HEIGHT As Integer = 450

    Public Const JWIZ_SORT_LEFT As Integer = 9
    Public Const JWIZ_SORT_TOP As Integer = 87

    ' Service level constants which are used to determine which grid on the
    ' correction screen is chosen.
    '
    ' These must be different than existing job control service level contants.
    Public Const JWIZ_CORRECTION As Short = 0
    ''' <summary>
    ''' These pick the correction screen grid, so the three must stay distinct from each other.
    ''' </summary>
    Public Const JWIZ_SORTATION As Short = 1
    Public Const JWIZ_NCOA As Short = 2

    ' Each form may have several steps. Use these constants for the step of the current form.
    Public Const JWIZ_STEP_SELECTFILE As Short = 1 'Select file form and File Import Wizard
    ''' <summary>
    ''' Steps run from 1 to 7 in screen order.
    ''' </summary>
    Public Const JWIZ_STEP_JOBINFORMATION As Short = 2 'Job information screen
    Public Const JWIZ_STEP_MAPPINGFIELDS As Short = 3 'Screen to map the fields and add new fields
    Public Const JWIZ_STEP_CORRECTION As Short = 4 'Correction job wizard screen
    Public Const JWIZ_STEP_NCOA As Short = 5 'NCOA job wizard screen
    Public Const JWIZ_STEP_SORTATION As Short = 6 'Sortation job wizard screen.. may not be necessary here
    Public Const JWIZ_STEP_EXPORT As Short = 7 'Export screen
    ''' <summary>
    ''' This equals the last step number, so adding a step means raising it too.
    ''' </summary>
    Public Const JWIZ_STEP_TOTAL As Short = 7 'Total number of steps in wizard

    ' These are various text frequently used in the US Work flow.
    Public Const JWIZ_FIRST_CLASS As String = "FIRST CLASS MAIL"
    ''' <summary>
    ''' These class names are upper case, while modUSConstant holds mixed-case names for the same
    ''' classes. Use the form that matches the stored text.
    ''' </summary>
    Public Const JWIZ_STANDARD As String = "STANDARD MAIL"
    Public Const JWIZ_PERIODICAL As String = "PERIODICAL MAIL"
    ''' <summary>
    ''' The piece type strings match those GetDefaultSTC compares against: CARD, LETTER, FLAT and
    ''' PARCEL.
    ''' </summary>
    Public Const JWIZ_LETTER As String = "LETTER"
    Public Const JWIZ_FLAT As String = "FLAT"
    Public Const JWIZ_PARCEL As String = "PARCEL"
    Public Const JWIZ_AUTOMATIC As String = "AUTOMATIC"
    Public Const JWIZ_ALL_ENGLISH As String = "ALL_ENGLISH"
    Public Const JWIZ_ALL_FRENCH As String = "ALL_FRENCH"
    Public Const JWIZ_BY_PROVINCE As String = "BY_PROVINCE"
    Public Const JWIZ_BY_INDICATOR As String = "BY_INDICATOR"
    Public Const JWIZ_SHORT As String = "SHORT"
    Public Const JWIZ_OVER As String = "OVERSIZED"
    Public Const JWIZ_SMALL As String = "SMALL"
    Public Const JWIZ_MEDIUM As String = "MEDIUM"
    Public Const JWIZ_LARGE As String = "LARGE"
    Public Const JWIZ_CARD As String = "CARD"
    Public Const JWIZ_LETTERTAINER As String = "LETTERTAINER"
    Public Const JWIZ_FLAT_TUB As String = "FLAT_TUB"
    Public Const JWIZ_LETTERFLATAINER As String = "LETTERFLATAINER"
    Public Const JWIZ_SEPARATE_FIELDS As String = "SEPARATE_FIELDS"
    Public Const JWIZ_CITY_PROV As String = "CITY_PROV"
    Public Const JWIZ_CITY_STATE As String = "CITY_STATE"
    Public Const JWIZ_ONE_FIELD As String = "ONE_FIELD"
    Public Const JWIZ_MONOTAINER As String = "MONOTAINER"
    Public Const JWIZ_PALLET As String = "PALLET"
    Public Const JWIZ_EXPORT_ADD_ADDRESS_COMPONENTS As String = "EXPORT_ADD_ADDRESS_COMPONENTS"
    Public Const JWIZ_EXPORT_ADD_STATUS As String = "EXPORT_ADD_STATUS"
    Public Const JWIZ_EXPORT_COLUMN_HEADER As String = "EXPORT_COLUMN_HEADER"

    'Class Of Mail for Parcels

    Public Const resFirstClassMail As Short = 100 'First Class MAil
    Public Const resMarketingMail As Short = 101 'Marketing Mail
    Public Const resPeriodicalMail As Short = 102 'PeriodicalMail
    Public Const resBoundPrintedMatter As Short = 103 'Bound-Printed Matter
    Public Const resMediaMail As Short = 104 'Media Mail (Discontinued)
    Public Const resLibraryMail As Short = 105 'Library Mail(Discontinued)
    Public Const resPriorityMail As Short = 106 'Priority Mail
    Public Const resPriorityMailExpress As Short = 107 'Priority Mail Express
    Public Const resParcelSelect As Short = 108 'Parcel Select
    Public Const resOvernightMail As Short = 109 'Overnight Mail
    Public Const resCriticalMail As Short = 110 'Critical Mail
    Public Const resGroundAdvantage As Short = 111 'USPS Ground Advantage (Consolidated Retail, Parcel Select & Parcel Return Service)

    'Move Update Constant

    Public Const movingNext As Short = 1 'Moving to Next Screen
    ''' <summary>
    ''' This is a signed direction: 1 goes forward, -1 goes back and 0 stays on the same screen.
    ''' </summary>
    Public Const movingBack As Short = -1 'Moving to Previous Screen
    Public Const movingHere As Short = 0



End Module
