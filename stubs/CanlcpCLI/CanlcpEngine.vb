' Stand-in for the native Canadian presort engine: the work behind Canlcp.doExecute.
Imports EngineStandIn.EngineCommand

Namespace Global.CanlcpCLI

    Friend Class CanlcpEngine

        Private ReadOnly owner As Canlcp

        Friend Sub New(owner As Canlcp)
            Me.owner = owner
        End Sub

        Friend Function Execute(command As String) As String
            Return ""
        End Function

        Friend Function Sort(command As String, pieces As DataTable, saveTable As DataTable, palletTable As DataTable, trayTable As DataTable, bundleTable As DataTable) As String
            Return ""
        End Function

    End Class

End Namespace
