' Turns exceptions and plain messages into tagged Windows Forms dialogs. The GenericException
' overloads fill in default code, text and title, fold the code and exception message into the
' text, and pass it to IAddressMessageExceptionNew. That method prefixes a tag such as [Warning]
' and picks a VB MsgBoxStyle for the MessageType. The MsgBox overload then decodes those style
' bits into .NET buttons and an icon for MessageBox.Show. Log-info messages return Ok with no
' dialog, and silent mode shows nothing and ends the process for fatal and question kinds unless a
' debugger is attached.
Option Explicit On
Imports System.Windows.Forms

Module modGenericError
    Public Enum MessageType As Integer
        mtloginfo = 0
        mtInformation = 1
        mtQuestionYesNo = 2
        mtQuestionYesNoCancel = 3
        mtWarningOKOnly = 4
        mtWarningOKCancel = 5
        mtFatal = 6
        ' Names that the callers in this part use for the kinds above.
        mtLogError = mtloginfo
        Normal = mtInformation
        Informational = mtInformation
        mtWarning = mtWarningOKOnly
        Warning = mtWarningOKOnly
        mtError = mtWarningOKOnly
        Error_Renamed = mtWarningOKOnly
        Expired = mtWarningOKOnly
        CriticalError = mtFatal
        mtCriticalOKOnly = mtFatal
        CustomError = mtWarningOKOnly
        Exception = mtWarningOKOnly
    End Enum

    ''' <summary>
    ''' Fills code, text and title with fixed defaults, shows an OK-only warning and drops the
    ''' button result.
    ''' </summary>
    Public Sub GenericException(ex As Exception)
        GenericException(ex, Le("IADD:0000"), Lt("Unexpected exception"), "iAddress™", MessageType.mtWarningOKOnly)
    End Sub

    Public Sub GenericException(ex As Exception, errorCode As String)
        GenericException(ex, errorCode, Lt("Unexpected exception"), "iAddress™", MessageType.mtWarningOKOnly)
    End Sub

    Public Function GenericException(ex As Exception, errorCode As String, msg As String) As MsgBoxResult
        Return GenericException(ex, errorCode, msg, "iAddress™", MessageType.mtWarningOKOnly)
    End Function

    Public Function GenericException(ex As Exception, errorCode As String, msg As String, title As String) As MsgBoxResult
        Return GenericException(ex, errorCode, msg, title, MessageType.mtWarningOKOnly)
    End Function

    Public Function GenericException(ex As Exception, errorCode As String, msg As String, title As String, style As MessageType) As MsgBoxResult
        ' Folds the code and exception message in front of the caller's text; for example, code X,
        ' message m and text t become three lines X, m, t. With no exception, the code is dropped
        ' and the text shows alone.
        If ex IsNot Nothing Then
            msg = errorCode & Environment.NewLine & ex.Message & Environment.NewLine & msg
        End If
        ' Nothing is passed as the exception because its message is already in msg, so the Error
        ' and Source lines are not added a second time.
        Return IAddressMessageExceptionNew(Nothing, style, msg, title)
    End Function

    ''' <summary>
    ''' Holds display names as constants only and has no instance fields, so values are read as
    ''' moduleType.USSORT without creating an instance.
    ''' </summary>
    Public Structure moduleType
        Public Const GEOSMART As String = "GeoSmart"
        Public Const USCORRECTION As String = "US Correction"
        Public Const USSORT As String = "US Sort"
        Public Const USNCOA As String = "US Move Update"
        Public Const PROJECT As String = "Project"
        Public Const PROGRAM As String = "iAddress® v5"
        Public Const SETTINGS As String = "Settings"
        Public Const PURGESUPPRESSION As String = "Purge & Suppression"
        Public Const CACORRECTION As String = "Address Correction"
        Public Const CASORT As String = "CA Sort"
        Public Const CADEMOGRAPHIC As String = "CA Demographic Data"
        Public Const CANCOACMA As String = "CMA/NCOA"
        Public Const INTCORRECTION As String = "International Correction"
    End Structure

    ''' <summary>
    ''' Just a convenience method to facilitate the vb 'MsgBox' calls that is going to windows forms.
    ''' </summary>
    ''' <param name="Prompt">The message to show in the window.</param>
    ''' <param name="Buttons">The type of button(s) desired from the vb6 enumeration.</param>
    ''' <param name="Title">The messagebox title.</param>
    Public Function MsgBox(Prompt As String, Optional Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional Title As String = "iAddress™") As DialogResult
        Dim netButtons As MessageBoxButtons
        Dim icon As MessageBoxIcon
        ' The style is bit-packed: Exclamation (48) is Critical (16) plus Question (32), so
        ' Critical with Question gives the exclamation icon and Critical alone gives Error.
        If (Buttons And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
            If (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                icon = MessageBoxIcon.Exclamation
            Else
                icon = MessageBoxIcon.Error
            End If
        ElseIf (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
            icon = MessageBoxIcon.Question
        ElseIf (Buttons And MsgBoxStyle.Information) = MsgBoxStyle.Information Then
            icon = MessageBoxIcon.Information
        Else
            icon = MessageBoxIcon.None
        End If

        ' The button codes share the low bits (OkCancel 1, AbortRetryIgnore 2, YesNoCancel 3,
        ' YesNo 4, RetryCancel 5), so 5 is decoded as bits 1 and 4, and 3 as bits 1 and 2. For
        ' example, style 49 (OkCancel, Critical, Question) yields OKCancel with an exclamation
        ' icon.
        If (Buttons And MsgBoxStyle.OkCancel) = MsgBoxStyle.OkCancel Then
            If (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
                netButtons = MessageBoxButtons.RetryCancel
            ElseIf (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
                netButtons = MessageBoxButtons.YesNoCancel
            Else
                netButtons = MessageBoxButtons.OKCancel
            End If
        ElseIf (Buttons And MsgBoxStyle.AbortRetryIgnore) = MsgBoxStyle.AbortRetryIgnore Then
            netButtons = MessageBoxButtons.AbortRetryIgnore
        ElseIf (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
            netButtons = MessageBoxButtons.YesNo
        Else
            netButtons = MessageBoxButtons.OK
        End If

        Return MsgBox(Prompt, netButtons, Title, icon)
    End Function

    ''' <summary>
    ''' Convenience method to show the message box with .Net types<br />
    ''' and to be able to pass the Title as an argument
    ''' </summary>
    ''' <param name="Prompt">The message to show in the window.</param>
    ''' <param name="netButtons">The type of button(s) desired using the standard .Net messageboxbutton enumeration.</param>
    ''' <param name="Title">The messagebox title.</param>
    Public Function MsgBox(Prompt As String, netButtons As MessageBoxButtons, Title As String, icon As MessageBoxIcon) As DialogResult
        ' Passes Title before the buttons, matching the argument order of MessageBox.Show, and
        ' returns the button the user pressed.
        Return MessageBox.Show(Prompt, Title, netButtons, icon)
    End Function

    ''' <summary>
    ''' Forwards every argument unchanged to IAddressMessageExceptionNew.
    ''' </summary>
    Public Function IAddressMessageException(ex As Exception, msgType As MessageType, text As String, title As String, Optional doSilentMode As Boolean = False) As MsgBoxResult
        Return IAddressMessageExceptionNew(ex, msgType, text, title, doSilentMode)
    End Function

    ''' <summary>
    ''' Receives the exception object; prompts the user the exception message and acts accordingly.
    ''' </summary>
    Public Function IAddressMessageExceptionNew(ex As Exception, msgType As MessageType, text As String, title As String, Optional doSilentMode As Boolean = False) As MsgBoxResult
        Dim errMsg As String
        Dim errSource As String
        Dim msg As String
        ' With an exception, its message and source go above the caller's text on separate labeled
        ' lines.
        If ex IsNot Nothing Then
            errMsg = ex.Message
            errSource = ex.Source
            msg = Lt("Error:") & " " & errMsg & Environment.NewLine & _
                        Lt("Source:") & " " & errSource & Environment.NewLine & _
                        text
        Else
            msg = text
        End If
        ' A blank or whitespace-only title falls back to the product name, so the caption is never
        ' empty.
        If String.IsNullOrWhiteSpace(title) Then
            title = "iAddress™"
        End If
        Dim vbStyle As MsgBoxStyle
        ' Each kind gets a VB style and a bracketed tag in front of the whole text. The
        ' question-with-cancel kind sets bits 1 and 2, so MsgBox decodes it as YesNoCancel. The
        ' OK/Cancel warning sets Critical plus Question, so it shows an exclamation icon.
        Select Case msgType
            Case MessageType.mtInformation
                vbStyle = MsgBoxStyle.Information
                msg = Lt("[Info]") & " " & msg
            Case MessageType.mtQuestionYesNo
                vbStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                msg = Lt("[Prompt]") & " " & msg
            Case MessageType.mtQuestionYesNoCancel
                vbStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question
                msg = Lt("[Prompt]") & " " & msg
            Case MessageType.mtWarningOKOnly
                vbStyle = MsgBoxStyle.Exclamation
                msg = Lt("[Warning]") & " " & msg
            Case MessageType.mtWarningOKCancel
                vbStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question
                msg = Lt("[Warning]") & " " & msg
            Case MessageType.mtFatal
                vbStyle = MsgBoxStyle.Critical
                msg = Lt("[Fatal]") & " " & msg
        End Select

        If msgType = MessageType.mtloginfo Then
            Return MsgBoxResult.Ok
        End If
        ' In silent mode nothing is displayed, and fatal and question kinds end the process with
        ' exit code 1. With a debugger attached, the call falls through to the final Ok instead.
        If doSilentMode Then
            If (msgType = MessageType.mtFatal) Or (msgType = MessageType.mtQuestionYesNo) Or (msgType = MessageType.mtQuestionYesNoCancel) Then
                If Not System.Diagnostics.Debugger.IsAttached Then
                    Environment.Exit(1)
                Else
                End If
            End If
        Else
            ' Translates the .NET button result to a VB MsgBoxResult; any result not listed falls
            ' through to Ok.
            Dim result As DialogResult
            result = MsgBox(msg, vbStyle, title)
            If result = DialogResult.OK Then Return MsgBoxResult.Ok
            If result = DialogResult.Cancel Then Return MsgBoxResult.Cancel
            If result = DialogResult.Abort Then Return MsgBoxResult.Abort
            If result = DialogResult.Cancel Then Return MsgBoxResult.Cancel
            If result = DialogResult.Ignore Then Return MsgBoxResult.Ignore
            If result = DialogResult.No Then Return MsgBoxResult.No
            If result = DialogResult.Retry Then Return MsgBoxResult.Retry
            If result = DialogResult.Yes Then Return MsgBoxResult.Yes
        End If
        Return MsgBoxResult.Ok
    End Function
End Module
