' Stand-in helper shared by the engine stand-ins in stubs/ (linked into each of their projects).
' The engines take their commands as tagged text: <ROOT><ACTION>..</ACTION><TAG>value</TAG>..</ROOT>,
' with the values URL-encoded by some callers. This reads one tag's value.
Imports System.Text.RegularExpressions

Namespace Global.EngineStandIn
    Friend Module EngineCommand

        ''' <summary>The text between the first &lt;tag&gt; and the next &lt;/tag&gt; (or the next tag), URL-decoded; "" when absent.</summary>
        Friend Function TagValue(command As String, tag As String) As String
            If String.IsNullOrEmpty(command) Then Return ""
            Dim m As Match = Regex.Match(command, "<" & tag & ">(.*?)(</" & tag & ">|<)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return ""
            Return System.Net.WebUtility.UrlDecode(m.Groups(1).Value)
        End Function

        Friend Function HasTag(command As String, tag As String) As Boolean
            Return Not String.IsNullOrEmpty(command) AndAlso command.IndexOf("<" & tag & ">", StringComparison.OrdinalIgnoreCase) >= 0
        End Function

    End Module
End Namespace
