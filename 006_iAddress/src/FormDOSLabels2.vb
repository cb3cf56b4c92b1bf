' Declares the designer-managed half of a Windows form: its check boxes, buttons and three indexed
' combo boxes, a set of string keys for label layout settings, and fields that track a data table,
' its current row and save or print state. Dispose releases the designer's component container
' before handing off to the base form.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FormDOSLabels2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Contained components are disposed only on a managed Dispose call and only when the
        ' designer actually created a container.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in every case, after the components, so the form's own
        ' resources are released last.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents chkIgnoreBlankLines As System.Windows.Forms.CheckBox
    Public WithEvents chkIncludeUncoded As System.Windows.Forms.CheckBox
    Public WithEvents chkDoubleSpace As System.Windows.Forms.CheckBox
    Public WithEvents cmdPrintCurrent As System.Windows.Forms.Button
    Public WithEvents cmdLeft As System.Windows.Forms.Button
    Public WithEvents cmdRight As System.Windows.Forms.Button
    Public WithEvents cmdSortOrder As System.Windows.Forms.Button
    Public WithEvents cmdSearch As System.Windows.Forms.Button
    ''' <summary>
    ''' Only indexes 6, 7 and 8 of the right-hand combo boxes are declared here.
    ''' </summary>
    Public WithEvents _cmbRight_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbRight_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbRight_6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label

#Region "constants for labels template"

	'DO NOT CHANGE THESE STRINGS AS THEY ARE UESD TO READ THE CONFIGURATION FILE

	Const DOS_LABEL_FONT_SIZE_10 As String = "LabelFont10"
	Const DOS_LABEL_FONT_SIZE_12 As String = "LabelFont12"
	Const DOS_LABEL_FONT_SIZE_17 As String = "LabelFont17"

	Const DOS_LABEL_LINE_INCH_6 As String = "LabelLineInch6"
	Const DOS_LABEL_LINE_INCH_8 As String = "LabelLineInch8"

	Const DOS_LABEL_TOP_MARGIN As String = "LabelTopMargin"
	Const DOS_LABEL_NUM_LINES As String = "LabelNumLines"
	Const DOS_LABEL_ACROSS As String = "LabelsAcross"

	Const DOS_LABEL_POSITION_1 As String = "LabelPosition1"
	Const DOS_LABEL_POSITION_2 As String = "LabelPosition2"
	Const DOS_LABEL_POSITION_3 As String = "LabelPosition3"
	Const DOS_LABEL_POSITION_4 As String = "LabelPosition4"

    Const DOS_LABEL_PC_DOUBLE_SPACE As String = "DoubleSpacePC"
    ''' <summary>
    ''' Both dropdown counts are Short constants, 27 left and 9 right, so 36 in total.
    ''' </summary>
    Const DOS_LABEL_NUM_LEFT_DROPDOWNS As Short = 27
	Const DOS_LABEL_NUM_RIGHT_DROPDOWNS As Short = 9
	Const numRows As Short = 9
    Const NUM_SORT_ORDER As Short = 5

#End Region

    Dim CurrentPosition As Integer
    Dim ScrollScale As Short
    Public dtCurrentRow As Integer
    Public dt As DataTable
    Dim RSLoaded As Boolean
    Public absolutePositionAtPrintTime As Integer  ' used by form template when doing update
    Public saveTemplateCanceled As Boolean
    ''' <summary>
    ''' The array is declared without bounds, so it holds Nothing until it is sized with ReDim or
    ''' assigned.
    ''' </summary>
    Public txtLabelPos() As TextBox  '(DOS_LABEL_NUM_POSITIONS)

End Class
