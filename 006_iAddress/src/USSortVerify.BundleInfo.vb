Option Compare Text

' USSortVerify: the bundle check that DoSortVerify runs between the table check and the tray check.
' It applies the bundle rules that the other checks read: each sort's bundle minimum and maximum
' (SubSortDetails, loaded into SortInfo), with no minimum for the mixed and firm bundles (as
' IsValidMinMax leaves them out).
Partial Module USSortVerify

    ''' <summary>
    ''' The bundle violations as report text, one line each; "" when none: a bundle with fewer pieces
    ''' than its sort's minimum (mixed ADC/NDC/AADC, overflow and firm bundles excepted) or more than
    ''' its maximum. listcount, the presorted pieces, is passed as to the other checks.
    ''' </summary>
    Private Function IsValidBundleInfo(ByRef dtm As DTManager, ByRef cacheLabelList As CacheLabelList, ByRef soptions As USSortOptions,
                                       ByVal listcount As Integer, ByVal sortInfos As SortInfo()) As String
        Dim messages As New System.Text.StringBuilder
        If dtm.Bundle Is Nothing OrElse dtm.Bundle.Rows.Count = 0 Then Return String.Empty
        Dim hasSort As Boolean = dtm.Bundle.Columns.Contains("bundleSortNumber")
        Dim hasPieces As Boolean = dtm.Bundle.Columns.Contains("Presort_Pieces")
        If Not hasPieces Then Return String.Empty
        For Each b As DataRow In dtm.Bundle.Rows
            Dim pieces As Integer = If(b.IsNull("Presort_Pieces"), 0, CInt(b("Presort_Pieces")))
            Dim bunType As String = If(dtm.Bundle.Columns.Contains("BunType") AndAlso Not b.IsNull("BunType"), b("BunType").ToString(), "")
            Dim firm As String = If(dtm.Bundle.Columns.Contains("FIRM") AndAlso Not b.IsNull("FIRM"), b("FIRM").ToString(), "")
            If Not hasSort OrElse b.IsNull("bundleSortNumber") Then Continue For
            Dim sortNumber As Integer = CInt(b("bundleSortNumber"))
            If sortNumber < 0 OrElse sortNumber >= sortInfos.Length OrElse sortInfos(sortNumber) Is Nothing Then Continue For
            Dim info As SortInfo = sortInfos(sortNumber)
            Dim dest As String = If(dtm.Bundle.Columns.Contains("PKG_DEST") AndAlso Not b.IsNull("PKG_DEST"), b("PKG_DEST").ToString(), "")
            Dim exempt As Boolean = bunType = "OMX" OrElse bunType = "MADC" OrElse bunType = "MNDC" OrElse bunType = "MAAD" OrElse bunType = "FIRM" OrElse
                                    firm = "Y" OrElse firm = "FB"
            If Not exempt AndAlso info.BundleMin > 0 AndAlso pieces < info.BundleMin Then
                messages.Append("A " & bunType & " bundle for " & dest & " holds " & pieces & " pieces, fewer than the minimum of " & info.BundleMin & "." & vbNewLine)
            End If
            If info.BundleMax > 0 AndAlso pieces > info.BundleMax Then
                messages.Append("A " & bunType & " bundle for " & dest & " holds " & pieces & " pieces, more than the maximum of " & info.BundleMax & "." & vbNewLine)
            End If
        Next
        Return messages.ToString()
    End Function

End Module
