' Stand-in for the native US presort/verification engine: the work behind USPave and USPaveVerify.
Imports EngineStandIn.EngineCommand

Namespace Global.USPaveCLI

    Friend Class USPaveEngine

        Private ReadOnly callback As USPaveStatusCallback

        Friend Sub New(callback As USPaveStatusCallback)
            Me.callback = callback
        End Sub

        Private Sub Progress(position As Single)
            If callback IsNot Nothing Then callback(position)
        End Sub

        Friend Function Execute(command As String) As String
            Progress(1)
            Return ""
        End Function

        Friend Function Verify(command As String) As String
            Progress(1)
            Return "V"
        End Function

    End Class

End Namespace
