' Declares the controls of a Windows Forms address search window and releases its component
' container when the form is disposed. It also holds private fields for a DBADO object named
' PostalDB, validation flags, two colour codes, a sort clause and a FormViewDatabase2 reference.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Security.Cryptography


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the container of managed
        ' components is released then and not during finalization.
        If Disposing Then
            ' The components field can still be Nothing if no container was created, so the check
            ' keeps Dispose from being called on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not Disposing is True, so the form's own resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip
    Public WithEvents optUnsigned As RadioButton
    Public WithEvents optSignedDegrees As RadioButton
    Public WithEvents fraGeocodingOptions As Panel
    Public WithEvents txtLatitude As TextBox
    Public WithEvents txtLongitude As TextBox
    Public WithEvents picMapAddress As PictureBox
    Public WithEvents TimerCity As Timer
    Public WithEvents txtComment As TextBox
    Public WithEvents txtStatus As TextBox
    Public WithEvents cmdRevert As Button
    Public WithEvents txtName3 As TextBox
    Public WithEvents txtName2 As TextBox
    Public WithEvents txtLastName As TextBox
    Public WithEvents txtFirstName As TextBox
    Public WithEvents txtName1 As TextBox
    Public WithEvents lblName3 As Label
    Public WithEvents lblName2 As Label
    Public WithEvents lblLastName As Label
    Public WithEvents lblFirstName As Label
    Public WithEvents lblName1 As Label
    Public WithEvents optAddRecord As RadioButton
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Frame1 As GroupBox
    Friend WithEvents cmdExit As Button
    Friend WithEvents lblDisclaimer As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents FrameNameFields As Panel
    Friend WithEvents DisplayGrid As DataGridView
    Friend WithEvents Frame2 As Panel
    Friend WithEvents Label15 As Label

    Private PostalDB As DBADO
    Private isValidCorrect As Boolean
    Private modifiedAfterValidCorrect As Boolean
    Private validValue As String
    ''' <summary>
    ''' BLACK and RED are distinct Short codes, 1 and 2, so one value can record which colour
    ''' applies.
    ''' </summary>
    Private Const BLACK As Short = 1 'BLACK = txtAdd.foreground
    Private Const RED As Short = 2


    ''' <summary>
    ''' The leading space lets this clause be appended straight onto preceding SQL text. Rows sort
    ''' by street name, then street type and direction codes, then address and suite numbers, then
    ''' route and delivery-installation fields.
    ''' </summary>
    Private Const RESULTS_ORDER_BY As String = " ORDER BY STREETNAME, StreetTypeCode, StreetDirCode, StreetAddressFromNumber, SuiteFromNumber, RouteServiceType, RouteServiceNumber, DelInstAreaName, DelInstType, DelInstQualifier"

    Private lastCitySelect As String 'stops issue of double-clicking city from list box

    Private disableUnloadToPreventCrash As Boolean

    Private viewForm As FormViewDatabase2
    Private editMode As Boolean

End Class
