' Stand-in for the native US ZIP+4 address-correction and lookup engine "USZip4CLI" (class USZip4).
' The real engine is not available here. This class takes the tagged-text commands that the caller
' (USAZip4) sends through doExecute (see stubs/README.md).
Imports EngineStandIn.EngineCommand

Namespace Global.USZip4CLI

    Public Class USZip4

        Private dataPath As String = ""

        Public Function doExecute(command As String) As String
            Dim action As String = TagValue(command, "ACTION").Trim.ToUpperInvariant
            Select Case action
                Case "OPEN_DATA"
                    dataPath = TagValue(command, "DBPATH")
                    Return ""
                Case "CLOSE_DATA"
                    Return ""
                Case Else
                    Return ""
            End Select
        End Function

    End Class

End Namespace
