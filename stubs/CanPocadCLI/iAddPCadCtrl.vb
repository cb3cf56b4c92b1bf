' Stand-in for the older COM form of the Canadian address-correction engine, ProgId
' "iAddPCadCtrl.iAddPCadCtrl.1", that 008's CALookup makes with CreateObject and calls late-bound:
' OpenData(path), CloseData() and DomUtilFunction(command), the command being fields joined by Chr(1)
' and led by a letter: "V" version, "C" correction (address1, address2, municipality, province,
' postal code), "S" set an option (name, value), "G" read an option (name). A correction is handed
' on to the same engine as CASerp, on the records of the data folder that OpenData names.
Imports System.Runtime.InteropServices

Namespace Global.iAddPCadCtrl

    <ProgId("iAddPCadCtrl.iAddPCadCtrl.1")>
    Public Class iAddPCadCtrl

        Private ReadOnly engine As New Global.CanPocadCLI.CanPocadEngine()
        Private ReadOnly options As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Opens the correction records of the folder (or of the folder of the file) given.</summary>
        Public Function OpenData(dbPath As String) As Boolean
            Dim folder As String = If(dbPath, "")
            If IO.File.Exists(folder) Then folder = IO.Path.GetDirectoryName(folder)
            If Not IO.Directory.Exists(folder) Then Return False
            engine.Execute("<CAPOCAD><ACTION>OPEN_DATA_PCAD</ACTION><DBPATH>" & Web.HttpUtility.UrlEncode(folder) & "</DBPATH></CAPOCAD>")
            Return True
        End Function

        Public Sub CloseData()
            engine.Close()
        End Sub

        Public Function DomUtilFunction(command As String) As String
            Dim f As String() = If(command, "").Split(ChrW(1))
            Dim field = Function(i As Integer) If(i < f.Length, f(i), "")
            Select Case field(0).ToUpperInvariant()
                Case "V"
                    Return engine.Execute("<CAPOCAD><ACTION>SERP_CORRECTION_VERSION</ACTION></CAPOCAD>")
                Case "C"
                    Return engine.Execute("<CAPOCAD><ACTION>BATCH_CORRECTION_PCAD</ACTION><ADDRESS1>" & Enc(field(1)) & "</ADDRESS1><ADDRESS2>" & Enc(field(2)) &
                                          "</ADDRESS2><MUNICIPALITY>" & Enc(field(3)) & "</MUNICIPALITY><PROVINCE>" & Enc(field(4)) &
                                          "</PROVINCE><POSTAL>" & Enc(field(5)) & "</POSTAL></CAPOCAD>")
                Case "S"
                    options(field(1)) = String.Equals(field(2), "True", StringComparison.OrdinalIgnoreCase) OrElse field(2) = "1" OrElse field(2) = "-1"
                    Return ""
                Case "G"
                    Dim value As Boolean = False
                    options.TryGetValue(field(1), value)
                    Return value.ToString()
                Case Else
                    Return ""
            End Select
        End Function

        Private Shared Function Enc(value As String) As String
            Return Web.HttpUtility.UrlEncode(value)
        End Function

    End Class

End Namespace
