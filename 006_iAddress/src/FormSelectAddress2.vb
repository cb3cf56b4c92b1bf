' Declares the controls, constants and state fields of a Windows form with an editable grid,
' scroll bar, check boxes and seed-record inputs, plus its Dispose override. The fields hold
' address field-name mappings, name and address merge flags, template and import-file state, a
' DataTable for imported data, and cancel and OK flags.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is true only for an explicit Dispose call, so the component list is released
        ' then and never from the finalizer; the null check covers a form whose container was
        ' never created.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the form's own window and child controls are always
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and Public exposes them to code
    ''' outside the form.
    ''' </summary>
    Public WithEvents chkPCList As System.Windows.Forms.CheckBox
    Public WithEvents chkExpandAddressFields As System.Windows.Forms.CheckBox
    Public WithEvents cmdLaunchSeeds As System.Windows.Forms.Button
    Public WithEvents txtSeedRecords As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dgvFields As System.Windows.Forms.DataGridView
    Friend WithEvents hscGrid As System.Windows.Forms.HScrollBar
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTipName1 As System.Windows.Forms.ToolTip

    Const SAMPLE_SIZE As Integer = 99
    ''' <summary>
    ''' Typed Int16, whose range holds 255.
    ''' </summary>
    Const MaxFields As Int16 = 255
    Const MaxSeek As Int16 = 255

    ''' <summary>
    ''' These five IDs are all different, from 0 to 8.
    ''' </summary>
    Private Const NAME1_FIELD_MAPPING_ID As Integer = 7
    Private Const NAME2_FIELD_MAPPING_ID As Integer = 8
    Private Const NAME3_FIELD_MAPPING_ID As Integer = 0
    Private Const ADD1_FIELD_MAPPING_ID As Integer = 4
    Private Const ADD2_FIELD_MAPPING_ID As Integer = 1

    'Array containing the names of the fields corresponding to the different address components
    Private MapFields() As String
    Public numFields As Integer
    Public lastvalue As Integer
    Public LessThenTen As Boolean
    Public Option_Reset As Boolean
    Public Option_Creating As Boolean
    Public HasSelect As Integer
    Private name2Merge As Boolean
    Private name3Merge As Boolean
    Private add2Merge As Boolean
    Private templateName As String
    Private updatingTemplate As Boolean
    Private flipbit As Boolean
    Private HasFocus As Integer
    Private Lastname As String
    Private localCharacterSet As String
    Public usWeightMultiplyFactor As Double
    Public usThicknessMultiplyFactor As Double
    ''' <summary>
    ''' Dim at class level makes this field Private, like its neighbours.
    ''' </summary>
    Dim m_sConnect As String
    Private m_importFileName As String 'csv or Excel
    Private rawDataTable As DataTable 'To store the whole csv or xlsx file
    Private cancelled As Boolean

    ''' <summary>
    ''' ReadOnly allows the list reference to be set only here or in a constructor, though its items
    ''' can still change.
    ''' </summary>
    Private ReadOnly LstOptions As List(Of ComboBox)

    Private okHit As Boolean

End Class
