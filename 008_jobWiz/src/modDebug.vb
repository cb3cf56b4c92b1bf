' Shows debug text in a message box only while debugState is True, and always writes it, with a
' newline, to the Windows debugger output.
Option Explicit On
Imports jobWiz.modGenericError

Module modDebug

    Public debugState As Boolean

    Declare Sub OutputDebugString Lib "kernel32" Alias "OutputDebugStringA" (ByVal lpOutputString As String)

    Public Sub DebugMsgBox(ByRef msg as String)
        If debugState Then MsgBox(msg)
    End Sub

    Public Sub DebugPrint(ByRef s As String)
        OutputDebugString(s & Environment.NewLine)
    End Sub
End Module
