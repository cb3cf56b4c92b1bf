Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FormWindowsLabels2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike most controls here, this text box and txtTop are Public, so code outside this class
    ''' can read or set them directly.
    ''' </summary>
    Public WithEvents txtLabelTemplate As System.Windows.Forms.TextBox
    Public WithEvents txtTop As System.Windows.Forms.TextBox
    Friend WithEvents panelPagePreview As System.Windows.Forms.Panel
    Friend WithEvents txtPreviewPageNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    'Flag whenever the Label Form changes combo box entry is changed by user
    Private labelFormChanged As Boolean
    Private LabelFormsText As String
    ''' <summary>
    ''' This is used as an upper array bound, so SortOrder gets one more slot than this value.
    ''' </summary>
    Private Const NUM_SORT_ORDER As Integer = 5
    Private Const DEFAULT_ONE_LABEL_WIDTH As Integer = 3855
    Private Const DEFAULT_ONE_LABEL_HEIGHT As Integer = 2175
    Private Const MIN_SSTAB_WIDTH As Integer = 4335
    Private Const TAB_FORM_HEIGHT_DIFFERENTIAL As Integer = 116      'Calculated by viewing difference in Y res between SSTab1 & Me.Height
    Private Const TAB_FORM_WIDTH_DIFFERENTIAL As Integer = 457      'Calculated by viewing difference in X res between SSTab1 & Me.width


    'Flag when form is changing datasets, templates et cetera
    Private formLoading As Boolean = False

    Private PreviousTab As Integer = 0
    Public pictureLocation As String
    Public saveTemplateCanceled As Boolean
    Public sheetHeight As Double
    Public sheetWidth As Double
    Private boxWidth As Double
    Private boxHeight As Double
    ''' <summary>
    ''' The array bound is the highest index, not a count, so this holds six entries, indexes 0
    ''' through 5. ReadOnly fixes only the array reference; its elements can still be assigned.
    ''' </summary>
    Private ReadOnly SortOrder(NUM_SORT_ORDER) As String
    Public dt As DataTable
    Private currTextBox As Integer
    Public printerOrientation As String
    Public measurementSystem As String
    ''' <summary>
    ''' These spacings are Single, while sheetHeight and sheetWidth are Double, so mixing them in
    ''' arithmetic widens the result to Double.
    ''' </summary>
    Public SpaceBetweenRowsVertical As Single
    Public SpaceBetweenRowsHorizontal As Single
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so in expressions inside this class "printDocument"
    ''' and "PrintDocument" are the same name and bind to this field, not the type. Shared members
    ''' of the type must be reached through the qualified name
    ''' System.Drawing.Printing.PrintDocument.
    ''' </summary>
    Private printDocument As PrintDocument
    Private addFieldList As List(Of String)
    Private displayingLabel As Boolean
    Private prevTxtPicWidth As Integer
    Private prevTxtPicHeight As Integer
    Private _CurrentPosition As Integer = 0
    ''' <summary>
    ''' This starts at 1 while _CurrentPosition starts at 0, so keep the two starting points
    ''' distinct when converting between a record position and a page.
    ''' </summary>
    Private _CurrentPage As Integer = 1

    ''' <summary>
    ''' With this attribute the debugger treats the constructor as non-user code, so breakpoints and
    ''' stepping under Just My Code pass over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' Setting the loading flag before InitializeComponent lets any handler that checks
        ' formLoading tell apart control values set by the designer code from changes made by the
        ' user. It must be set first because the designer code can raise change events while it
        ' assigns initial values.
        formLoading = True
        InitializeComponent()
        ' This is cleared only after every control exists and has its starting value, so later
        ' events are treated as user changes.
        formLoading = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when this runs from the finalizer, and then other managed objects
        ' must not be touched. components stays Nothing when the designer added nothing that needs
        ' the container.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the form still releases its window handle during
        ' finalization.
        MyBase.Dispose(Disposing)
    End Sub

End Class
