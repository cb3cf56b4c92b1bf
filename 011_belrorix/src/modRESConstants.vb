''' <summary>
''' Defines integer codes for the mail classes, each offset from a shared base of 100, so the values
''' run from 100 through 111. Both marketing and standard resolve to 101.
''' </summary>
Module modRESConstants
    Public Const MAIL_CLASS_FACTOR As Short = 100
    Public Const resFirstClassMail As Short = MAIL_CLASS_FACTOR
    Public Const resMarketingMail As Short = MAIL_CLASS_FACTOR + 1
    ''' <summary>
    ''' Shares 101 with resMarketingMail, so a comparison or Select Case on these values cannot tell
    ''' the two classes apart.
    ''' </summary>
    Public Const resStandardMail As Short = MAIL_CLASS_FACTOR + 1
    Public Const resPeriodicalMail As Short = MAIL_CLASS_FACTOR + 2
    Public Const resBoundPrintedMatter As Short = MAIL_CLASS_FACTOR + 3
    Public Const resMediaMail As Short = MAIL_CLASS_FACTOR + 4
    Public Const resLibraryMail As Short = MAIL_CLASS_FACTOR + 5
    Public Const resPriorityMail As Short = MAIL_CLASS_FACTOR + 6
    Public Const resPriorityMailExpress As Short = MAIL_CLASS_FACTOR + 7
    Public Const resParcelSelect As Short = MAIL_CLASS_FACTOR + 8
    Public Const resOvernightMail As Short = MAIL_CLASS_FACTOR + 9
    Public Const resCriticalMail As Short = MAIL_CLASS_FACTOR + 10
    Public Const resGroundAdvantage As Short = MAIL_CLASS_FACTOR + 11
End Module
