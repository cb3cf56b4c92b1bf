' Stand-in for the native Canadian address-correction engine: the work behind CASerp.doExecute.
Imports EngineStandIn.EngineCommand

Namespace Global.CanPocadCLI

    Friend Class CanPocadEngine

        Private dataPath As String = ""
        Private isOpen As Boolean

        Friend Function Execute(command As String) As String
            Dim action As String = TagValue(command, "ACTION").Trim.ToUpperInvariant
            Select Case action
                Case "OPEN_DATA_PCAD", "OPEN_DATA_POCAD"
                    dataPath = TagValue(command, "DBPATH")
                    isOpen = True
                    Return ""
                Case "CLOSE_DATA"
                    Close()
                    Return ""
                Case Else
                    Return ""
            End Select
        End Function

        Friend Sub Close()
            isOpen = False
        End Sub

    End Class

End Namespace
