Option Strict On

Imports System.Collections.Generic
Imports JobEnumerations

''' <summary>
''' Holds information that is setup in the setup wizard (it is the Direct Entry).
''' This is serialize to the automate's XML file so when in runs in the future
''' it uses the same information that is entered in the wizard via the GUI.
''' </summary>
<Serializable()>
Public Class AutomateSettings
    ''' <summary>
    ''' Saved ProcessOrder queues hold these numbers, so renumbering a step changes what an existing
    ''' automate file replays. New steps need numbers not already used.
    ''' </summary>
    Public Const PROCESS_LOADFILE As Short = 0
    Public Const PROCESS_UNDOJOB As Short = 1
    Public Const PROCESS_DUPLICATES As Short = 2
    Public Const PROCESS_FIELDFORMATTING As Short = 3
    Public Const PROCESS_CORRECTION As Short = 4
    Public Const PROCESS_MOVEUPDATE As Short = 5
    Public Const PROCESS_GEOCODING As Short = 6
    Public Const PROCESS_FILTER As Short = 7
    Public Const PROCESS_PCT As Short = 8
    Public Const PROCESS_SORT As Short = 9
    Public Const PROCESS_GENDERIZE As Short = 10
    Public Const PROCESS_DEMOGRAPHICSREPORT As Short = 11
    Public Const PROCESS_QRCAMPAIGN As Short = 12
    Public Const PROCESS_EMAIL_VALIDATION As Short = 13
    Public Const PROCESS_PHONE_VALIDATION As Short = 14

    Public Const PROCESS_EXTENDEDEXPORT As Short = 15
    Public Const PROCESS_SQLEXPORT As Short = 16
    Public Const PROCESS_REGULAREXPORT As Short = 17

    Public Const PROCESS_SAVEJOB As Short = 18

    Public Property filterIndex As Integer
    Public Property reportLanguage As Integer

    Public Property filterMailingLegacy As Boolean

    ''' <summary>
    ''' Steps come out in the order they were queued. Each entry is one of the PROCESS_ constants
    ''' above.
    ''' </summary>
    Public Property ProcessOrder As Queue(Of Short)

    Public Sub New()
        reportLanguage = GetWhatIsCurrentLanguage()
        filterMailingLegacy = False
        ProcessOrder = New Queue(Of Short)
        ' -1 cannot equal any zero-based index.
        filterIndex = -1
    End Sub

End Class
