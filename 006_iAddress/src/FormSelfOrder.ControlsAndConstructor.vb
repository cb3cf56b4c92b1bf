' Holds the self-order form's controls, its four OrderInfo lists and its construction and
' disposal. Each control is a WithEvents field, so event handlers attach through Handles clauses,
' and they stay Nothing until the constructor's InitializeComponent call fills them in. The order
' options are rows numbered 0 to 8, each made of a radio button, an info label and a price label.
' Payment takes either a purchase order number or credit card details. Dispose frees the component
' container before handing off to the base form.
Partial Friend Class FormSelfOrder
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public WithEvents Text1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With WithEvents, assigning a new control to one of these fields moves any Handles-bound
    ''' handlers onto it automatically.
    ''' </summary>
    Public WithEvents cmdSubmit As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtComments As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtPhonenNumber As System.Windows.Forms.TextBox
    Public WithEvents txtEmailReceipt As System.Windows.Forms.TextBox
    Public WithEvents txtOrderedBy As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The card expiry date is taken as two separate boxes, month and year, rather than one date
    ''' field.
    ''' </summary>
    Public WithEvents txtExpiryDateYY As System.Windows.Forms.TextBox
    Public WithEvents txtExpiryDateMM As System.Windows.Forms.TextBox
    Public WithEvents txtNameOnCard As System.Windows.Forms.TextBox
    Public WithEvents txtCardNumber As System.Windows.Forms.TextBox
    Public WithEvents txtPONumber As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Payment is chosen between these two radio buttons: on account with a purchase order number,
    ''' or by credit card.
    ''' </summary>
    Public WithEvents optCreditCard As System.Windows.Forms.RadioButton
    Public WithEvents optOnAccount As System.Windows.Forms.RadioButton
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents frmPaymentInfo As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The nine options optNCOA0 to optNCOA8 share their number with lblNCOAInfo and lblNCOAprice
    ''' labels, so row 3 is optNCOA3, lblNCOAInfo3 and lblNCOAprice3.
    ''' </summary>
    Public WithEvents optNCOA8 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA7 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA6 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA5 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA4 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA3 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA2 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA1 As System.Windows.Forms.RadioButton
    Public WithEvents optNCOA0 As System.Windows.Forms.RadioButton
    Public WithEvents lblNCOAprice8 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo8 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice7 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo7 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice6 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo6 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice5 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo5 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice4 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo4 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice3 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo3 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice2 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo2 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice1 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo1 As System.Windows.Forms.Label
    Public WithEvents lblNCOAprice0 As System.Windows.Forms.Label
    Public WithEvents lblNCOAInfo0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' ReadOnly fixes only the list reference, so items can still be added and removed; each list
    ''' starts out empty.
    ''' </summary>
    Private ReadOnly INFO_NCOA As New List(Of OrderInfo)()
    Private ReadOnly INFO_EMAIL As New List(Of OrderInfo)()
    Private ReadOnly INFO_PHONE As New List(Of OrderInfo)()
    Private ReadOnly INFO_INTERNATIONALCORRECTION As New List(Of OrderInfo)()

    ''' <summary>
    ''' InitializeComponent has to run before any control field is read, because until then every
    ''' one of them is Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, and the Nothing check
        ' covers a container that was never created.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs even when Disposing is False, so the form's own window resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
