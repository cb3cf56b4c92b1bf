' Stand-in for the native Canadian address-correction and lookup engine "CanPocadCLI" (class CASerp).
' The real engine is not available here. This class takes the same tagged-text commands that the
' callers (CAPcad, CAPocad, CAGeocode) send through doExecute and answers them from its input and
' from the plain reference records found under the data path that the open command names
' (see stubs/README.md for what it does not do).
Namespace Global.CanPocadCLI

    Public Class CASerp
        Implements IDisposable

        Private ReadOnly engine As New CanPocadEngine()

        ''' <summary>Runs one command and returns the engine's reply text.</summary>
        Public Function doExecute(command As String) As String
            Return engine.Execute(command)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            engine.Close()
        End Sub

    End Class

End Namespace

' The callers keep one engine instance per worker thread, each under its own name.
Namespace Global.CanPocadCLI2
    Public Class CASerp2
        Inherits Global.CanPocadCLI.CASerp
    End Class
End Namespace

Namespace Global.CanPocadCLI3
    Public Class CASerp3
        Inherits Global.CanPocadCLI.CASerp
    End Class
End Namespace

Namespace Global.CanPocadCLI4
    Public Class CASerp4
        Inherits Global.CanPocadCLI.CASerp
    End Class
End Namespace
