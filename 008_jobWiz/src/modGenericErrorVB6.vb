' Shows a tagged dialog for a VB6-style error, following the same steps as
' IAddressMessageExceptionNew but taking an ErrObject and returning a DialogResult. GenericError
' is a shortcut that defaults to the fatal kind and the product title. The error number and
' description come from the global Err state. typeAutomate.QuietMode suppresses dialogs the same
' way the silent flag does.
Imports System.Windows.Forms

Module modGenericErrorVB6
    ''' <summary>
    ''' Receives the vb6 Error object; prompts the user the exception message and acts accordingly.
    ''' </summary>
    ''' <param name="myerr">A vb6 Error object.</param>
    ''' <param name="msgType">Any of the MessageType constants.</param>
    ''' <param name="text">The user message to display.</param>
    ''' <param name="title">The message box title (caption).</param>
    ''' <param name="doSilentMode">If enabled the program will not show the message and will terminate if the Fatal message type was enabled.</param>
    Public Function IAddressMessage(ByVal myerr As ErrObject, ByVal msgType As modGenericError.MessageType, ByVal text As String, ByVal title As String, Optional doSilentMode As Boolean = False) As DialogResult
        Dim errMsg As String
        Dim errNum As Integer
        Dim errSource As String
        Dim msg As String
        ' Only the source is read from myerr; the number and description come from
        ' Information.Err(), so they describe whatever error is current when this runs.
        If myerr IsNot Nothing Then
            errMsg = Information.Err().Description
            errNum = Information.Err().Number
            errSource = myerr.Source
            msg = Lt("Error:") & " " & errNum & Environment.NewLine & errMsg & Environment.NewLine & Lt("Source:") & " " & errSource & Environment.NewLine & text
        Else
            msg = text
        End If
        If String.IsNullOrWhiteSpace(title) Then
            title = "iAddress™"
        End If
        Dim vbStyle As MsgBoxStyle
        ' Uses the same style and tag choices as the exception version, so the same MsgBox bit
        ' decoding applies.
        Select Case msgType
            Case modGenericError.MessageType.mtInformation
                vbStyle = MsgBoxStyle.Information
                msg = Lt("[Info]") & " " & msg
            Case modGenericError.MessageType.mtQuestionYesNo
                vbStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
                msg = Lt("[Prompt]") & " " & msg
            Case modGenericError.MessageType.mtQuestionYesNoCancel
                vbStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question
                msg = Lt("[Prompt]") & " " & msg
            Case modGenericError.MessageType.mtWarningOKOnly
                vbStyle = MsgBoxStyle.Exclamation
                msg = Lt("[Warning]") & " " & msg
            Case modGenericError.MessageType.mtWarningOKCancel
                vbStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question
                msg = Lt("[Warning]") & " " & msg
            Case modGenericError.MessageType.mtFatal
                vbStyle = MsgBoxStyle.Critical
                msg = Lt("[Fatal]") & " " & msg
        End Select

        ' Log-info returns OK without showing anything, whatever the silent settings.
        If msgType = MessageType.mtloginfo Then
            Return DialogResult.OK
        End If
        ' Either the silent argument or the global quiet flag suppresses the dialog. Fatal and
        ' question kinds then exit with code 1 unless a debugger is attached, and any other
        ' suppressed call returns OK.
        If doSilentMode Or typeAutomate.QuietMode Then
            If (msgType = MessageType.mtFatal) Or (msgType = MessageType.mtQuestionYesNo) Or (msgType = MessageType.mtQuestionYesNoCancel) Then
                If Not System.Diagnostics.Debugger.IsAttached Then
                    Environment.Exit(1)
                Else
                End If
            End If
        Else
            Return MsgBox(msg, vbStyle, title)
        End If
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' When only myerr is given, this shows a fatal box with no extra text; in silent or quiet mode
    ''' outside a debugger, it ends the process.
    ''' </summary>
    Sub GenericError(ByVal myerr As ErrObject, Optional ByVal Msg As String = "", Optional ByVal style As modGenericError.MessageType = MessageType.mtFatal, Optional doSilentMode As Boolean = False)
        IAddressMessage(myerr, style, Msg, "iAddress™", doSilentMode)
    End Sub
End Module
