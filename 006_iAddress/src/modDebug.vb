Option Strict On
Option Explicit On

Module modDebug
    Public debugState As Boolean

    Public Declare Ansi Sub OutputDebugString Lib "kernel32" Alias "OutputDebugStringA" (ByVal lpOutputString As String)
    Public Sub DebugMsgBox(ByRef msg As String)
        ' Dialogs appear only while debugState is True.
        If debugState Then
            Call modIAddressMessage.MsgBox(msg, MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub
    Public Sub DebugPrint(ByRef s As String)
        Dim Msg As String
        ' OutputDebugString adds no line break, so each trace line is terminated here.
        Msg = s & Environment.NewLine
        Call OutputDebugString(Msg)
    End Sub
    ''' <summary>
    ''' The trace line that modGuessCode writes while it looks for the data; it goes to the debug
    ''' output like DebugPrint.
    ''' </summary>
    Public Sub Trace(ByVal s As String)
        DebugPrint(s)
    End Sub
End Module
