Module modRESConstants
    ''' <summary>
    ''' Equals the first mail class code, so subtracting it maps codes 100 to 111 onto 0 to 11;
    ''' resMediaMail 104 gives 4.
    ''' </summary>
    Public Const MAIL_CLASS_FACTOR As Short = 100

    'START - Constants for Mail Classes
    Public Const resFirstClassMail As Short = 100
    Public Const resMarketingMail As Short = 101 'Formerly  Known As
    '           - Standard Mail
    '           - Bulk Mail
    '           - Presort Standard Mail
    '           - Presort First-Class Mail
    '           - Automation First-Class Mail
    Public Const resPeriodicalMail As Short = 102 'Magazines
    Public Const resBoundPrintedMatter As Short = 103
    Public Const resMediaMail As Short = 104
    Public Const resLibraryMail As Short = 105
    Public Const resPriorityMail As Short = 106
    Public Const resPriorityMailExpress As Short = 107
    Public Const resParcelSelect As Short = 108
    Public Const resOvernightMail As Short = 109
    Public Const resCriticalMail As Short = 110
    ''' <summary>
    ''' Highest code. The codes run without gaps from 100, so an added class would take 112.
    ''' </summary>
    Public Const resGroundAdvantage As Short = 111
    'END - Constants for Mail Classes

End Module
