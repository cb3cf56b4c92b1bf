' Gives a recordset's last field index, capped at 200: 10 fields give 9, 250 give 200.
Option Explicit On
Imports ADODB

Module modCanJwizUtility

    Public Function getMaxNumberOfFields(ByRef rs As ADODB.Recordset) As Integer

        If rs.Fields.Count - 1 < 200 Then
            Return rs.Fields.Count - 1
        Else
            Return 200
        End If
    End Function

End Module
