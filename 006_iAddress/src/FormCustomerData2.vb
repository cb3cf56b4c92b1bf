' Declares the controls of a Windows Forms customer record form: plain and masked text boxes, a
' combo box, a check box, labels, a group box, a tab page, data grid columns and two buttons, plus
' a few form-level fields. The constructor builds the controls through InitializeComponent, and
' Dispose releases the components container before handing off to the base form's cleanup.
Imports System.ComponentModel
Imports System.Xml.Schema
Imports iAddress.useful
Imports iAddress.functions
Imports iAddress.GlobalPublicationModule
Imports System.Data.SqlTypes
Imports iAddress.PrintZinePrintFiles
Imports Microsoft.VisualBasic.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCustomerData2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents lblEmail As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblIDsUpdated As System.Windows.Forms.Label
    ''' <summary>
    ''' A MaskedTextBox, unlike the plain TextBox fields around it, restricts typed characters to
    ''' whatever mask it is given.
    ''' </summary>
    Public WithEvents txttele As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtcustomeradd As System.Windows.Forms.TextBox
    Public WithEvents txtname As System.Windows.Forms.TextBox
    Public WithEvents txtcustomernum As System.Windows.Forms.TextBox
    Public WithEvents txtCity As System.Windows.Forms.TextBox
    Public WithEvents txtProv As System.Windows.Forms.TextBox
    Public WithEvents txtPC As System.Windows.Forms.TextBox
    Public WithEvents txtEmail As System.Windows.Forms.TextBox
    Public WithEvents txtUSPSPermit As System.Windows.Forms.TextBox
    Public WithEvents cmbMailerID As System.Windows.Forms.ComboBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FramCanadian As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Column15 As DataGridViewTextBoxColumn
    Friend WithEvents Column19 As DataGridViewTextBoxColumn
    Friend WithEvents Column16 As DataGridViewTextBoxColumn
    Friend WithEvents Column17 As DataGridViewTextBoxColumn
    Friend WithEvents Column18 As DataGridViewTextBoxColumn
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents lblSecureInformation As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents clmCountry As DataGridViewTextBoxColumn
    Friend WithEvents chkTelephoneInternational As CheckBox

    ''' <summary>
    ''' Form-level state shared by the members of this partial class; Boolean fields start as False
    ''' and the String as Nothing.
    ''' </summary>
    Dim currentJob As Boolean
    Dim clipped As Boolean
    Dim lastToolTip As String
    ''' <summary>
    ''' MaskedTextBox mask syntax: each # accepts a digit or a space and may be left empty, while
    ''' the parentheses, dash, space and x are literals, so the mask leaves ten positions for the
    ''' number and four for an extension.
    ''' </summary>
    Private ReadOnly telephoneMask As String = "(###) ###-#### x####"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True for an explicit Dispose or Close and False from the finalizer, when
        ' managed objects must be left alone; components stays Nothing if nothing was added to it.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's window handle and child controls are
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
