' Stand-in for the native US presort/verification engine "USPaveCLI" (classes USPave and USPaveVerify).
' The real engine is not available here. These classes take the tagged-text commands that the callers
' (USPaveVB, USPaveVerifyVB, USSort) send through doExecute (see stubs/README.md).
Namespace Global.USPaveCLI

    ''' <summary>Progress callback: position from 0 to 1.</summary>
    Public Delegate Sub USPaveStatusCallback(position As Single)

    Public Class USPave
        Implements IDisposable

        ''' <summary>Receives the progress of every instance.</summary>
        Public Shared vbCallback As USPaveStatusCallback

        Public Function doExecute(command As String) As String
            Return New USPaveEngine(vbCallback).Execute(command)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class USPaveVerify
        Implements IDisposable

        ''' <summary>Receives the progress of every instance.</summary>
        Public Shared vbCallback As USPaveStatusCallback

        Public Function doExecute(command As String) As String
            Return New USPaveEngine(vbCallback).Verify(command)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
