' Maps an entry code letter to a level name: B and F give DNDC, A gives DADC, S gives DSCF, D
' gives DDU.
Namespace ussort
Module ussort_modUtility

    Public Function entryCodeToLevel(ByRef entryCodeV As String) As String
        If (String.IsNullOrWhiteSpace(entryCodeV)) Then
            Return "NONE"
        Else
            ' Matching is exact and case-sensitive, so "b" or " B" gives NONE, like blank input.
            Select Case entryCodeV
                Case "B", "F"
                    Return "DNDC"
                Case "A"
                    Return "DADC"
                Case "S"
                    Return "DSCF"
                Case "D"
                    Return "DDU"
                Case Else
                    Return "NONE"
            End Select
        End If
    End Function


End Module
End Namespace
