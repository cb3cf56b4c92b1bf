' FormSplash2: the start-up splash with a timer. It is the splash screen (FormSimpleSplash) with the
' timer that modStartUp.OnStartup pauses while the settings form is open (ToggleTimer); when the
' timer runs out the splash closes itself.
Public Class FormSplash2
    Inherits FormSimpleSplash

    Private WithEvents tmrClose As New Timer With {.Interval = 3000}

    Public Sub New()
        MyBase.New()
        tmrClose.Start()
    End Sub

    Public Sub ToggleTimer(ByVal enabled As Boolean)
        tmrClose.Enabled = enabled
    End Sub

    Private Sub TmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
        tmrClose.Stop()
        Me.Close()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then tmrClose.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
