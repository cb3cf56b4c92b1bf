' Joins the sort number and destination, zero-padded to three and nine characters, with the tray
' level to form a key.
Partial Module USSortVerify
    Private Function FormatHashKey(sortNumber As String, pkgDest As String, trayLevel As String) As String
        Dim k1 As String = "000" + sortNumber
        Dim k2 As String = "000000000" + pkgDest
        ' Keeping the last three characters turns "7" into "007"; longer values lose their leading
        ' characters.
        Dim k3 As String = k1.Substring(k1.Length - 3)
        k2 = k2.Substring(k2.Length - 9)
        Return k3 + k2 + trayLevel
    End Function
End Module
