' Declares the controls and state for one part of a partial Windows Forms dialog laid out as
' several panels with Back, Next and Cancel buttons. Every control is a Friend WithEvents field.
' Handlers elsewhere in the class can bind to these controls with Handles clauses, and other code
' in the same assembly can read or set them directly. Three Short constants give status codes, and
' four auto-properties of the same type hold one status each for weight, thickness, length and
' height. Private fields track the visible panel, the last move direction, the focused box and a
' lock flag. Public flags and a string list are left for other code to fill.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FormSortation
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, assigning a new control to one detaches any
    ''' Handles-bound methods from the old instance and attaches them to the new one. Replacing a
    ''' control at run time therefore keeps its handlers.
    ''' </summary>
    Friend WithEvents pnlInformation As System.Windows.Forms.Panel
    Friend WithEvents txtNoMinimumMinimum As System.Windows.Forms.TextBox
    ''' <summary>
    ''' RadioButtons only exclude one another within the same parent container. The panel each
    ''' option sits in therefore decides which options form one choice.
    ''' </summary>
    Friend WithEvents optAdvPalletsReallocation As System.Windows.Forms.RadioButton
    Friend WithEvents optASFNDC As System.Windows.Forms.RadioButton
    Friend WithEvents optSCFw3dg As System.Windows.Forms.RadioButton
    Friend WithEvents optSCFwo3dg As System.Windows.Forms.RadioButton
    Friend WithEvents frmReallocation As System.Windows.Forms.Panel
    Friend WithEvents chkCityState As System.Windows.Forms.CheckBox
    Friend WithEvents chk5Percent As System.Windows.Forms.CheckBox
    Friend WithEvents optAdvPalletsMerged As System.Windows.Forms.RadioButton
    Friend WithEvents optAdvPalletsNone As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblAdvPalletsMemo As System.Windows.Forms.Label
    Friend WithEvents frmAdvancedPallet As System.Windows.Forms.Panel
    Friend WithEvents cmbPermit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPermitHolderMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMailingAgentMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPreparedForMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents cmdTemplateDelete As System.Windows.Forms.Button
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPreparedFor As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMailingAgent As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPermitHolder As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This is one of two date pickers on the form; the other is dtpIssueDate. Code that reads a
    ''' date must use the right one.
    ''' </summary>
    Friend WithEvents DTPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents frameMailerInformation As System.Windows.Forms.Panel
    Friend WithEvents chkOptionalOverflow As System.Windows.Forms.CheckBox
    Friend WithEvents cmdFindTrayMax As System.Windows.Forms.Button
    ''' <summary>
    ''' Numeric entries such as these limits arrive as text, so whatever reads them has to parse
    ''' them and handle blank or non-numeric input.
    ''' </summary>
    Friend WithEvents txtBunMax As System.Windows.Forms.TextBox
    Friend WithEvents lblBunMax As System.Windows.Forms.Label
    Friend WithEvents txtPalletWeightLinearFeet As System.Windows.Forms.TextBox
    Friend WithEvents lblPalletText As System.Windows.Forms.Label
    Friend WithEvents txt2FootTrayMax As System.Windows.Forms.TextBox
    Friend WithEvents txt1FootTrayMax As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxBagWeight As System.Windows.Forms.TextBox
    Friend WithEvents lblTwoFootTray As System.Windows.Forms.Label
    Friend WithEvents lblOneFootTray As System.Windows.Forms.Label
    Friend WithEvents lblMaxBagWeight As System.Windows.Forms.Label
    Friend WithEvents chkContentMarketing As System.Windows.Forms.CheckBox
    Friend WithEvents chkUncodedAsSinglePiece As System.Windows.Forms.CheckBox
    Friend WithEvents chkLimitedCirculation As System.Windows.Forms.CheckBox
    Friend WithEvents chkMakeFirmBundles As System.Windows.Forms.CheckBox
    Friend WithEvents txtFirmMin As System.Windows.Forms.TextBox
    Friend WithEvents chkClassroom As System.Windows.Forms.CheckBox
    Friend WithEvents optPubNone As System.Windows.Forms.RadioButton
    Friend WithEvents optRideAlong As System.Windows.Forms.RadioButton
    Friend WithEvents optRepositionable As System.Windows.Forms.RadioButton
    Friend WithEvents txtPubThickness As System.Windows.Forms.TextBox
    Friend WithEvents txtPubHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtPubLength As System.Windows.Forms.TextBox
    Friend WithEvents txtPubWeight As System.Windows.Forms.TextBox
    Friend WithEvents chkNews As System.Windows.Forms.CheckBox
    Friend WithEvents chkScienceOfAgriculture As System.Windows.Forms.CheckBox
    Friend WithEvents txtPercentAdvertising As System.Windows.Forms.TextBox
    Friend WithEvents cmbPubTitle As System.Windows.Forms.ComboBox
    Friend WithEvents txtEdCode As System.Windows.Forms.TextBox
    Friend WithEvents dtpIssueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFirmBundleMin As System.Windows.Forms.Label
    Friend WithEvents lblRAThickness As System.Windows.Forms.Label
    Friend WithEvents lblRAHeight As System.Windows.Forms.Label
    Friend WithEvents lblRALength As System.Windows.Forms.Label
    Friend WithEvents lblRAWeight As System.Windows.Forms.Label
    Friend WithEvents lblPercentAdvertising As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents frmAds As System.Windows.Forms.Panel
    Friend WithEvents txtNonProfitNumber As System.Windows.Forms.TextBox
    Friend WithEvents optNonProfit As System.Windows.Forms.RadioButton
    Friend WithEvents optProfit As System.Windows.Forms.RadioButton
    Friend WithEvents frmFacilityType As System.Windows.Forms.Panel
    ''' <summary>
    ''' These three picture boxes sit beside the weight, length and height entries. There is no
    ''' matching box for thickness, even though a thickness status property exists.
    ''' </summary>
    Friend WithEvents picHeightWarn As System.Windows.Forms.PictureBox
    Friend WithEvents picLengthWarn As System.Windows.Forms.PictureBox
    Friend WithEvents picWeightWarn As System.Windows.Forms.PictureBox
    Friend WithEvents cmdViewDropPoints As System.Windows.Forms.Button
    Friend WithEvents chkDestinationEntry As System.Windows.Forms.CheckBox
    Friend WithEvents txtOrigState As System.Windows.Forms.TextBox
    Friend WithEvents txtOriginCity As System.Windows.Forms.TextBox
    Friend WithEvents txtOrigZip As System.Windows.Forms.TextBox
    Friend WithEvents lblpostOfficeAndState As System.Windows.Forms.Label
    Friend WithEvents lblPOstOfficeOfMailing As System.Windows.Forms.Label
    Friend WithEvents lblDefaultEntryZip As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the Panel fields, this is a GroupBox, which draws its own captioned border around the
    ''' controls it contains.
    ''' </summary>
    Friend WithEvents frameOfficeOfDeposit As System.Windows.Forms.GroupBox
    Friend WithEvents lblPieceWeight As System.Windows.Forms.Label
    Friend WithEvents lblPieceThickness As System.Windows.Forms.Label
    Friend WithEvents lblPieceHeight As System.Windows.Forms.Label
    Friend WithEvents lblPieceLength As System.Windows.Forms.Label
    Friend WithEvents frmPieceInfo As System.Windows.Forms.Panel
    Friend WithEvents frmClassAndPiece As System.Windows.Forms.Panel
    ''' <summary>
    ''' These three buttons are the only navigation controls declared. Moving between panels goes
    ''' through their events together with currentlyShowing and lastMovement.
    ''' </summary>
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmbIMBMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents lblIMBMailerID As System.Windows.Forms.Label
    Friend WithEvents lblMailOwner As System.Windows.Forms.Label
    Friend WithEvents lblMailingAgent As System.Windows.Forms.Label
    Friend WithEvents lblPermitHolder As System.Windows.Forms.Label
    Friend WithEvents lblMailOwnerMailerID As System.Windows.Forms.Label
    Friend WithEvents lblMailingAgentMailerID As System.Windows.Forms.Label
    Friend WithEvents lblPermitHolderMailerID As System.Windows.Forms.Label
    Friend WithEvents cmbPalletization As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Some types here are written as Windows.Forms and others as System.Windows.Forms. Both
    ''' spellings resolve to the same type through the imported System namespace.
    ''' </summary>
    Friend WithEvents cmbContainerType As Windows.Forms.ComboBox
    Friend WithEvents cmbPieceType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMailClass As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblContainerType As Windows.Forms.Label
    Friend WithEvents lblPiecetype As Windows.Forms.Label
    Friend WithEvents lblMailClass As Windows.Forms.Label
    ''' <summary>
    ''' A ToolTip is a component rather than a visible control. It attaches hover text to other
    ''' controls one control at a time.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents optMachinable As System.Windows.Forms.RadioButton
    Friend WithEvents optNon_Machinable As System.Windows.Forms.RadioButton
    Friend WithEvents chkInCounty As System.Windows.Forms.CheckBox
    Friend WithEvents cmbMailHandling As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCarrierRoute As Windows.Forms.ComboBox
    Friend WithEvents lblCarrierRoute As Windows.Forms.Label
    Friend WithEvents lblMailHandling As System.Windows.Forms.Label
    ''' <summary>
    ''' The list box shows strings, and DropPointList below is also a list of strings. Any link
    ''' between the two has to be kept in step by code, because nothing here binds them.
    ''' </summary>
    Friend WithEvents lstDropPointList As System.Windows.Forms.ListBox
    Friend WithEvents cmbPaymentMethod As Windows.Forms.ComboBox
    Friend WithEvents cmbPostageType As Windows.Forms.ComboBox
    Friend WithEvents lblPaymentMethodExtra As Windows.Forms.Label
    Friend WithEvents lblPostageTypeExtra As Windows.Forms.Label
    Friend WithEvents lblPaymentMethod As Windows.Forms.Label
    Friend WithEvents lblPostageType As Windows.Forms.Label
    Friend WithEvents txtPaymentMethodExtra As System.Windows.Forms.TextBox
    Friend WithEvents txtPostageTypeExtra As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents lblFlatInformation As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents picBack As Windows.Forms.PictureBox
    Friend WithEvents grpFillLevels As System.Windows.Forms.GroupBox
    Friend WithEvents lblPounds As System.Windows.Forms.Label
    Friend WithEvents lblPalletWeightLinearFeet As System.Windows.Forms.Label
    Friend WithEvents lbl1pieces As System.Windows.Forms.Label
    Friend WithEvents lbl2pieces As System.Windows.Forms.Label
    Friend WithEvents lblBundlePieces As System.Windows.Forms.Label
    Friend WithEvents picSubInfo As System.Windows.Forms.PictureBox
    Friend WithEvents chkElectronicFiles As Windows.Forms.CheckBox
    Friend WithEvents lblInstructions As Windows.Forms.Label
    Friend WithEvents cmbSubscriberField As Windows.Forms.ComboBox
    Friend WithEvents lblSubscriberNo As Windows.Forms.Label
    Friend WithEvents lblSubscriberYes As Windows.Forms.Label
    Friend WithEvents txtSubscriberNo As Windows.Forms.TextBox
    Friend WithEvents txtSubscriberYes As Windows.Forms.TextBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents lblLocale As Windows.Forms.Label
    Friend WithEvents txtOrigLocale As Windows.Forms.TextBox

    ''' <summary>
    ''' A Public constant in a Friend class is still only reachable inside this assembly. Its value
    ''' is fixed at compile time wherever it is used.
    ''' </summary>
    Public Const NONPROFIT_PLACEHOLDER As String = "Nonprofit Number"

    ''' <summary>
    ''' The three codes are distinct and ascending: 0, 1, 2. A test such as status &gt;= STATUS_WARN
    ''' is true for both the warning and the error value and false only for 0.
    ''' </summary>
    Public Const STATUS_GOOD As Short = 0
    Public Const STATUS_WARN As Short = 1
    Public Const STATUS_ERROR As Short = 2


    ''' <summary>
    ''' Auto-implemented Short properties start at 0, which equals STATUS_GOOD. A dimension that was
    ''' never checked therefore reads as good until something assigns it.
    ''' </summary>
    Public Property PIECE_WEIGHT_STATUS As Short
    Public Property PIECE_THICKNESS_STATUS As Short
    Public Property PIECE_LENGTH_STATUS As Short
    Public Property PIECE_HEIGHT_STATUS As Short


    ''' <summary>
    ''' As a Short field, this starts at 0 when the form is constructed, before any panel change.
    ''' </summary>
    Dim currentlyShowing As Short 'current form panel showing
    ''' <summary>
    ''' Its default of 0 matches neither -1 nor +1, so before the first move no direction is
    ''' recorded.
    ''' </summary>
    Dim lastMovement As Short 'if last panel movement was back (-1) or forward (+1)
    ''' <summary>
    ''' Stored as a String rather than a control reference, it stays Nothing until first set. Any
    ''' lookup from it back to a text box has to be done by code.
    ''' </summary>
    Dim hasFocus As String 'which text box has focus
    ''' <summary>
    ''' The flag starts as False on every new instance.
    ''' </summary>
    Dim locked As Boolean

    ''' <summary>
    ''' These are public fields, not properties, so setting them raises no event. Each starts as
    ''' False until other code assigns it.
    ''' </summary>
    Public simpleCarrierRouteAvailable As Boolean
    Public simpleInCountyAvailable As Boolean
    Public simpleMergedAvailable As Boolean

    ''' <summary>
    ''' The list is not created here, so it is Nothing until assigned. Calling Add or Count before
    ''' then throws a NullReferenceException.
    ''' </summary>
    Public DropPointList As List(Of String)

    ''' <summary>
    ''' It starts as Nothing. With Visual Basic's = operator on strings, Nothing compares equal to
    ''' "", so a first comparison with an empty entry counts as unchanged.
    ''' </summary>
    Dim lastDestinationEntry As String

End Class
