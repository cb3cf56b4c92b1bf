' Declares the controls of a Windows Forms dialog as Friend WithEvents fields: Panel and GroupBox
' containers, text boxes, combo boxes, check boxes, radio buttons, a list box, labels and Back,
' Next and Cancel buttons, along with a ToolTip and a component container. Because the class is
' Partial, these fields belong to the single FormSortElectronicFiles type, and code in any of its
' declarations can use them. Two private fields complete it: the Short currentlyShowing, and a
' List(Of ParcelContent) that DebuggerBrowsable keeps out of the debugger's variable windows.
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FormSortElectronicFiles
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Public here still gives no access outside the assembly, because the enclosing class is
    ''' Friend. In practice it has the same reach as the Friend fields below.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' This container is where the designer pattern puts non-control components, such as tooltips,
    ''' so they can be disposed along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets event handlers bind to these controls with Handles clauses. Dropping
    ''' it from a field stops those handlers compiling, and replacing the control instance rewires
    ''' any handlers on that field.
    ''' </summary>
    Friend WithEvents frmElectronicOptions As System.Windows.Forms.Panel
    ''' <summary>
    ''' Panel, unlike the GroupBox fields further down, draws no caption and by default no border.
    ''' Setting a panel's Visible to False also hides every control placed inside it, so a whole
    ''' group of inputs can be shown or hidden at once.
    ''' </summary>
    Friend WithEvents frmMailDatID As System.Windows.Forms.Panel
    Friend WithEvents frmCustomOptions As System.Windows.Forms.Panel
    Friend WithEvents frmShippingServices As System.Windows.Forms.Panel
    Friend WithEvents frmCustomImporters As System.Windows.Forms.Panel
    Friend WithEvents frmCustomArticles As System.Windows.Forms.Panel
    Friend WithEvents cmdRemoveItem As System.Windows.Forms.Button
    Friend WithEvents cmdAddItem As System.Windows.Forms.Button
    ''' <summary>
    ''' TextBox.Text is always a String, even when it holds a weight or a value, so turning it into
    ''' a number throws on blank or non-numeric text unless the conversion uses TryParse or a
    ''' similar guard.
    ''' </summary>
    Friend WithEvents txtArticleWeight As System.Windows.Forms.TextBox
    Friend WithEvents txtArticleValue As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomsDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomsCategoryArticle As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ListBox.SelectedIndex is -1 while no row is selected, so code that reads or removes the
    ''' selected entry through this field has to handle that value before it indexes Items.
    ''' </summary>
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents lblArticleWeight As System.Windows.Forms.Label
    Friend WithEvents lblArticleValue As System.Windows.Forms.Label
    Friend WithEvents lblCustomsDescription As System.Windows.Forms.Label
    Friend WithEvents lblCustomsCategoryArticle As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckBox raises CheckedChanged whenever Checked changes, whether the user clicks it or code
    ''' assigns the property, so a handler bound through this field also runs when code sets the
    ''' box.
    ''' </summary>
    Friend WithEvents chkDoCustoms As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ComboBox's Text can differ from its SelectedItem when DropDownStyle lets the user type,
    ''' and SelectedIndex is -1 when nothing in Items is chosen. The same holds for the other
    ''' ComboBox fields here.
    ''' </summary>
    Friend WithEvents cmbPFC As System.Windows.Forms.ComboBox
    Friend WithEvents txtCustomsReferenceNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCertificateNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtPackageRestrictionComments As System.Windows.Forms.TextBox
    Friend WithEvents cmbPackageRestrictions As System.Windows.Forms.ComboBox
    Friend WithEvents txtContentComments As System.Windows.Forms.TextBox
    Friend WithEvents cmbDescriptionOfPackage As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotalPackageValue As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomsReferenceNumber As System.Windows.Forms.Label
    Friend WithEvents lblPFC As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceNumber As System.Windows.Forms.Label
    Friend WithEvents lblCertificateNumber As System.Windows.Forms.Label
    Friend WithEvents lblPackageRestrictions As System.Windows.Forms.Label
    Friend WithEvents lblDescriptionOfPackage As System.Windows.Forms.Label
    Friend WithEvents lblPackageValue As System.Windows.Forms.Label
    Friend WithEvents txtImportersEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtImportersFaxNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtImportersTelephoneNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtImportersReference As System.Windows.Forms.TextBox
    Friend WithEvents cmbImportersReferenceType As System.Windows.Forms.ComboBox
    Friend WithEvents lblImportersEmailAddress As System.Windows.Forms.Label
    Friend WithEvents lblImportersFaxNumber As System.Windows.Forms.Label
    Friend WithEvents lblImportersTelephoneNumber As System.Windows.Forms.Label
    Friend WithEvents lblImportersReference As System.Windows.Forms.Label
    Friend WithEvents lblImportersReferenceType As System.Windows.Forms.Label
    Friend WithEvents txtBrowseSSF As System.Windows.Forms.TextBox
    Friend WithEvents cmdSSFBrowse As System.Windows.Forms.Button
    Friend WithEvents cmbFourthPartyCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFourthPartyMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents chkSendToPreparedFor As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' A GroupBox shows its Text as a caption along its border, which the Panel fields above do
    ''' not.
    ''' </summary>
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSSFInfo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdMailDatBrowse As System.Windows.Forms.Button
    Friend WithEvents txtBrowseMailDat As System.Windows.Forms.TextBox
    Friend WithEvents txtCRID As System.Windows.Forms.TextBox
    Friend WithEvents txtTransactionID As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents frmMDRequired As System.Windows.Forms.GroupBox
    Friend WithEvents txtTruckDispatchNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtTransportationCarrierID As System.Windows.Forms.TextBox
    Friend WithEvents txtCSAAgreementID As System.Windows.Forms.TextBox
    Friend WithEvents txtMachineID As System.Windows.Forms.TextBox
    Friend WithEvents txtCustRef As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblCustRef As System.Windows.Forms.Label
    Friend WithEvents frmMDOptional As System.Windows.Forms.GroupBox
    Friend WithEvents picBack As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' RadioButton controls with AutoCheck on clear one another only within the same parent
    ''' container, so these eight options are exclusive as one set only while they share a parent.
    ''' </summary>
    Friend WithEvents optMUNone As System.Windows.Forms.RadioButton
    Friend WithEvents optMUACS As System.Windows.Forms.RadioButton
    Friend WithEvents optMUNcoa As System.Windows.Forms.RadioButton
    Friend WithEvents optMUNewList As System.Windows.Forms.RadioButton
    Friend WithEvents optMUASE As System.Windows.Forms.RadioButton
    Friend WithEvents optMUMultiple As System.Windows.Forms.RadioButton
    Friend WithEvents optMUNotNeeded As System.Windows.Forms.RadioButton
    Friend WithEvents optMUOneCodeACS As System.Windows.Forms.RadioButton
    Friend WithEvents frmMoveUpdate As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With two radio buttons in a shared container, checking either one clears the other, but both
    ''' can be unchecked until one is set, so one being False does not mean the other is True.
    ''' </summary>
    Friend WithEvents optFSFullService As System.Windows.Forms.RadioButton
    Friend WithEvents optFSNone As System.Windows.Forms.RadioButton
    Friend WithEvents frmFullService As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These check boxes toggle independently of one another, unlike the radio buttons above, so
    ''' any mix of the three can be on at once.
    ''' </summary>
    Friend WithEvents chkESSignatureConfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents chkESTracking As System.Windows.Forms.CheckBox
    Friend WithEvents chkESInsurance As System.Windows.Forms.CheckBox
    Friend WithEvents txtInsuranceValue As System.Windows.Forms.TextBox
    Friend WithEvents cmdSTCHelp As System.Windows.Forms.Button
    Friend WithEvents txtSTCF As System.Windows.Forms.TextBox
    Friend WithEvents cmdSTCBrowse As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents frmSTC As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    ''' <summary>
    ''' Picture1 is declared as a Panel, not a PictureBox, so it has no Image property; picBack
    ''' above is the PictureBox field.
    ''' </summary>
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpCustomsImporter As System.Windows.Forms.GroupBox
    Friend WithEvents grpCustomsFormArticles As System.Windows.Forms.GroupBox
    Friend WithEvents txtExportLicense As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSTCB As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unlike the fields above, this type name is not fully qualified. It compiles only while
    ''' System.Windows.Forms is imported for this file or project.
    ''' </summary>
    Friend WithEvents Label4 As Label
#End Region

	''' <summary>
	''' A class-level Dim declares a Private field, so only code in this class can read or change
	''' it. Short limits it to -32768 through 32767.
	''' </summary>
	Dim currentlyShowing As Short

    ' Add a collection to hold the content packages.
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _PackageContents As List(Of ParcelContent)

End Class
