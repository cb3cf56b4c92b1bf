#Region "Imports Statements"
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Drawing
Imports jobWiz.CanPocadServer

#End Region 'Imports Statements

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FormSortation2011
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public on a Friend class, so it is still visible only within this assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so inside this class an unqualified DateTime binds
    ''' to this field rather than to the type. Write System.DateTime or Date when the type is meant.
    ''' </summary>
    Friend WithEvents dateTime As DateTimePicker
    Friend WithEvents Panel1 As Panel
    Friend WithEvents optPCTMachineableLabelsOnly As RadioButton
    Friend WithEvents optPubMachineableLabelsOnly As RadioButton
    Friend WithEvents picVariableQuestionMark As PictureBox
    Friend WithEvents lblMinPiecesPerPalletInProv As Label
    Friend WithEvents lblMinPiecesPerPalletOutProv As Label
    Friend WithEvents txtMinPiecesPerPalletInProv As TextBox
    Friend WithEvents txtMinPiecesPerPalletOutProv As TextBox

    Private ScreenNum As Integer

    ''' <summary>
    ''' Short holds only -32768 to 32767. Option Strict On forces an explicit CShort from Integer,
    ''' and that throws OverflowException outside the range.
    ''' </summary>
    Private choice As Short
    ''' <summary>
    ''' These are public fields with no change notification, so assigning them from outside raises
    ''' no event. Both are Nothing until assigned, so readers must check for Nothing.
    ''' </summary>
    Public activeLabelTemplate As LabelTemplate
    Public previousUserLabelTemplate As LabelTemplate

    ''' <summary>
    ''' These follow the same rule as the label template pair above: no notification on assignment,
    ''' and Nothing until set.
    ''' </summary>
    Public activeReportTemplate As ReportTemplate
    Public previousUserReportTemplate As ReportTemplate

    '10/30/06 active template
    Public activeTemplate As String '07/13/07 sort or label template
    ''' <summary>
    ''' This one is Private, unlike the Public activeTemplate above, so only this class can change
    ''' it. It is Nothing until assigned.
    ''' </summary>
    Private activeSortTemplate As String '07/20/07 sort template
    ''' <summary>
    ''' Starts False for every new instance of the form.
    ''' </summary>
    Private templateLoaded As Boolean
    Private miSelStart As Integer 'the start of the selected text in the send to emerald text box

    Private ReturnFromNextStep As Boolean 'True if we are returning from Sortation2011Step2 form, False otherwise

    ''' <summary>
    ''' Dim at class level declares a Private field. It starts False.
    ''' </summary>
    Dim wizProceed As Boolean  'If true, we display the next step
    '11/11/09 Separate CAOptions
    Dim CASortLookupOptions As CASortLookup
    ''' <summary>
    ''' There is one flag per template kind, so the loading state of the sort, label and report
    ''' templates is kept apart. Setting or clearing one does not affect the others. All three start
    ''' False.
    ''' </summary>
    Private loadingSortTemplate As Boolean
    Private loadingLabelTemplate As Boolean
    Private loadingReportTemplate As Boolean
#Region "Class Variables Screen Colours"
    ''' <summary>
    ''' This is a Const Integer, not a Color. Its value is inlined at each use, so a change takes
    ''' effect only on rebuild. Using it as a colour needs an explicit conversion to Color, because
    ''' Integer has no implicit conversion to it.
    ''' </summary>
    Private Const clGray As Integer = 14737632
#End Region 'Class Variables Screen Colours

#Region "Class Variables Other"

    ''' <summary>
    ''' This is an instance field, so it is False again each time a new FormSortation2011 is
    ''' created. Any once-only behaviour keyed on it lasts only for that instance.
    ''' </summary>
    Private oneTimeMessageWarning As Boolean
#End Region 'Class Variables Other

End Class
