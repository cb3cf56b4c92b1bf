' Gives error-object callers the same tagged dialog handling as the exception path, plus a
' program-wide quiet-mode check. IAddressMessage builds the text from the error number,
' description and source and chooses a tag and style by MessageType. It then either shows the box
' through modGenericError.MsgBox or stays silent, exiting for fatal and question types when no
' debugger is attached. GenericError is a fatal-by-default shortcut into it.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Friend Module modGenericErrorVB6
    '
    ' Intended to be called from within a vb6 module (handler for each exception of function).
    '
    Public Function IAddressMessage(myerr As ErrObject, msgType As MessageType, text As String, title As String, Optional ByVal doSilentMode As Boolean = False) As DialogResult
        Dim msg As String
        Dim sMsg As String
        Dim sDesc As String
        Dim dNum As Integer
        Dim sSource As String
        Dim sImage As MsgBoxStyle

        ' The number and description come from the current Err object, while only the source is
        ' read from myerr.
        If myerr IsNot Nothing Then
            sDesc = Err.Description
            dNum = Err.Number
            sSource = myerr.Source
            sMsg = Lt("Error:") & " " & dNum & System.Environment.NewLine & sDesc & System.Environment.NewLine & Lt("Source:") & " " & sSource & System.Environment.NewLine & text
        Else
            sMsg = text
        End If

        If String.IsNullOrWhiteSpace(title) Then
            title = "iAddress™"
        End If

        Select Case msgType
            Case MessageType.mtInformation
                sImage = MsgBoxStyle.Information
                sMsg = Lt("[Info]") & " " & sMsg
            Case MessageType.mtQuestionYesNo
                sImage = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                sMsg = Lt("[Prompt]") & " " & sMsg
            Case MessageType.mtQuestionYesNoCancel
                sImage = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question
                sMsg = Lt("[Prompt]") & " " & sMsg
            Case MessageType.mtWarningOKOnly
                sImage = MsgBoxStyle.Exclamation
                sMsg = Lt("[Warning]") & " " & sMsg
            Case MessageType.mtWarningOKCancel
                sImage = MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
                sMsg = Lt("[Warning]") & " " & sMsg
            Case MessageType.mtFatal
                sImage = MsgBoxStyle.Critical
                sMsg = Lt("[Fatal]") & " " & sMsg
        End Select

        If msgType = MessageType.mtloginfo Then
            Return DialogResult.OK
        End If

        ' Quiet mode can come from the caller's flag or from typeAutomate.QuietMode, so callers
        ' that pass False may still get no dialog.
        If (doSilentMode Or typeAutomate.QuietMode) Then
            If (msgType = MessageType.mtFatal Or msgType = MessageType.mtQuestionYesNo Or msgType = MessageType.mtQuestionYesNoCancel) Then
                If (Not Diagnostics.Debugger.IsAttached) Then Environment.Exit(1)
            End If
        Else
            ' Returns the DialogResult directly, without mapping it to MsgBoxResult as the
            ' exception path does.
            Return modGenericError.MsgBox(sMsg, sImage, title)
        End If
        Return DialogResult.OK
    End Function

    'Generic Error For VB6
    Public Sub GenericError(myerr As ErrObject, Optional ByVal Msg As String = "", Optional ByVal style As MessageType = MessageType.mtFatal, Optional ByVal doSilentMode As Boolean = False)
        ' Because the style defaults to mtFatal, a call with only the error object shows a Fatal
        ' box, or exits in silent or quiet mode when no debugger is attached.
        IAddressMessage(myerr, style, Msg, "iAddress™", doSilentMode)
    End Sub
End Module
