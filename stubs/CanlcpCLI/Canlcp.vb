' Stand-in for the native Canadian presort engine "CanlcpCLI" (class Canlcp).
' The real engine is not available here. This class takes the same tagged-text commands that the
' callers (CaSort, CASortLookup) send through doExecute and computes its answers from its input
' (see stubs/README.md for what it does not do).
Namespace Global.CanlcpCLI

    Public Class Canlcp

        Private _statusText As String = ""
        Private _statusPercentage As Double

        ''' <summary>The engine's progress text, read by the caller while a sort runs.</summary>
        Public ReadOnly Property statusText As String
            Get
                Return _statusText
            End Get
        End Property

        ''' <summary>The engine's progress, 0 to 100.</summary>
        Public ReadOnly Property statusPercentage As Double
            Get
                Return _statusPercentage
            End Get
        End Property

        Friend Sub SetStatus(text As String, percentage As Double)
            _statusText = text
            _statusPercentage = Math.Max(0, Math.Min(100, percentage))
        End Sub

        ''' <summary>Runs one command (deposit-office lookups and checks, or a sort through files).</summary>
        Public Function doExecute(command As String) As String
            Return New CanlcpEngine(Me).Execute(command)
        End Function

        ''' <summary>Runs a sort in memory: the pieces come in <paramref name="pieces"/>, the results go to the other tables.</summary>
        Public Function doExecute(command As String, pieces As DataTable, saveTable As DataTable, palletTable As DataTable, trayTable As DataTable, bundleTable As DataTable) As String
            Return New CanlcpEngine(Me).Sort(command, pieces, saveTable, palletTable, trayTable, bundleTable)
        End Function

    End Class

End Namespace
