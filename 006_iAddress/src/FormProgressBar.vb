' Runs a progress dialog that other code drives through public methods. SetCalledFromForm, called
' before the form loads, decides whether the Cancel button appears. SetCaption and SetValue then
' update the label and bar, while callers poll the public cancelled flag. unloadForm resets the
' display and closes the form, raising a flag so the FormClosing handler lets that close through.
Option Compare Text
#Region "Imports"
Imports System.Windows.Forms
#End Region

Friend Class FormProgressBar
    Inherits System.Windows.Forms.Form

    Dim CalledFromForm As String
    Dim closingFromCode As Boolean
    ''' <summary>
    ''' Set by the Cancel button and cleared on each Load; this form only records it, so the caller
    ''' must read it to stop work.
    ''' </summary>
    Public cancelled As Boolean

#Region "Form Logic"
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        cancelled = True
    End Sub

    Private Sub FormProgressBar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        UpdateCaptions(Me)

        cancelled = False

        lblDescription.Text = ""
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        ' Option Compare Text makes this match case-insensitive, so "windows print" also shows
        ' Cancel.
        If CalledFromForm = "Windows Print" Then cmdCancel.Visible = True Else cmdCancel.Visible = False


    End Sub

    Public Sub unloadForm()
        lblDescription.Text = ""
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        CalledFromForm = ""
        ' True only for the duration of Close, so only this path passes the FormClosing check.
        closingFromCode = True
        Me.Close()
        closingFromCode = False
    End Sub

    Public Sub SetValue(ByRef value As Short)
        ' Values of 100 or more are ignored, so SetValue(100) after 95 leaves the bar at 95.
        If value < 100 Then ProgressBar1.Value = value
    End Sub

    Public Sub SetCaption(ByRef caption As String)
        lblDescription.Text = caption
    End Sub

    Public Sub SetDefaults()
        lblDescription.Text = ""
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
    End Sub

    Public Sub SetCalledFromForm(ByRef formName As String)
        CalledFromForm = formName
    End Sub

    Public Sub SetPBarOwner(ByVal owner_Renamed As Integer, ByRef pBar As ProgressBar, ByRef lblCaption As Label)
        ProgressBar1.Value = pBar.Value
        lblDescription.Text = lblCaption.Text
        Me.Visible = True
    End Sub

#End Region

    Private Sub FormProgressBar_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' A close reported as UserClosing is cancelled unless it comes from unloadForm, so the
        ' window's close box does nothing; closes for other reasons proceed.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing AndAlso Not closingFromCode Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

End Class
