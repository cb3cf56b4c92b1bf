' Looks up US postage prices in rate tables and decides whether a sort counts as drop-ship. Both
' price lookups filter a DataTable by sort attributes, a weight threshold, zone and a validity
' window around the mailing date, then parse the price column of the first matching row. Each
' returns -1 when no row matches and wraps any failure in a new exception that keeps the original
' as its inner exception. The drop-ship check compares the configured entry-point ZIPs against the
' origin ZIP.
#Region "Imports"

Imports CALSARIXMaps
Imports CALSARIXMaps.Structures
Imports CALSARIXMaps.PublicEnums
Imports belrorix.USDomesticFees
Imports belrorix.USInternationalFees

#End Region

Partial Module ussort_modUSReportsV2

    Public Function GetUSFirstClassPostagePrice(ByRef firstClassTable As DataTable, ByRef auto_Presort As String, ByRef Sort_Level As String,
                                      ByRef weight As String, ByRef zone As String, ByRef pieceType As String,
                                      ByRef mailing_date As DateTime) As Double
        Dim drs As DataRow()

        Try

            ' Filtering on Weight >= weight and sorting ascending makes drs(0) the lightest
            ' bracket that still covers the piece, so weight 3.5 with rows at 3, 4 and 5 picks 4.
            ' An empty zone matches rows whose Zone is null. The mailing date must fall between
            ' ValidFrom and ValidTo, both inclusive.
            drs = firstClassTable.Select("Auto_PreSort='" & auto_Presort & "' AND Sort_Level='" & Sort_Level & "' " &
                                         "AND Weight >= " & weight & " AND " & If("" = zone, "Zone is null", "Zone=" & zone) & " " &
                                         "AND PieceType = '" & pieceType & "' AND ValidFrom <= '" & mailing_date.ToString("yyyy-MM-dd") & "' " &
                                         "AND ValidTo >= '" & mailing_date.ToString("yyyy-MM-dd") & "' ", "Weight ASC")

            If drs.Length > 0 Then
                Return GetAnyNumber(CStr(drs(0).Item("Price")))
            End If

            Return -1

        Catch ex As Exception
            Throw New Exception(Le("Failed in first class price"), ex)
        End Try

    End Function

    Public Function GetUSGroundAdvantagePostagePrice(ByRef GroundAdvantageTable As DataTable, Sort_Level As String, Pricing_Type As String, Zone As String, Weight As Double, mailing_date As DateTime) As Double
        Dim drs As DataRow()

        Try

            ' Weight is written with the invariant culture so the filter expression always gets a
            ' dot as the decimal separator.
            drs = GroundAdvantageTable.Select("Sort_Level='" & Sort_Level & "' AND Pricing_Type='" & Pricing_Type & "' AND Units >= " & Weight.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND Zone='" & Zone & "' AND ValidFrom <= '" & mailing_date.ToString("yyyy-MM-dd") & "' AND ValidTo >= '" & mailing_date.ToString("yyyy-MM-dd") & "'")

            If drs.Length > 0 Then
                Return GetAnyNumber(CStr(drs(0).Item("price")))
            End If

            Return -1

        Catch ex As Exception
            Throw New Exception(Le("Failed in Ground Advantage price"), ex)
        End Try

    End Function

    Private Function IsDropShip(ByRef soptions As USSortOptions) As Boolean
        ' Joining the four lists into one string tests that all of them are blank at once.
        If String.IsNullOrWhiteSpace(soptions.USDADC & soptions.USDNDC & soptions.USDSCF & soptions.USDDU) Then
            Return False
        End If

        Dim origin As String = soptions.OrigZip
        ' Only the first five characters of the origin are compared, so 123456789 becomes 12345.
        If origin.Length > 5 Then
            origin = origin.Substring(0, 5)
        End If

        Dim targets As New List(Of String)
        targets.AddRange(soptions.USDADC.Split(New Char() {"|"c, ","c}).ToList())
        targets.AddRange(soptions.USDNDC.Split(New Char() {"|"c, ","c}).ToList())
        targets.AddRange(soptions.USDSCF.Split(New Char() {"|"c, ","c}).ToList())
        targets.AddRange(soptions.USDDU.Split(New Char() {"|"c, ","c}).ToList())

        For Each target As String In targets
            If String.IsNullOrWhiteSpace(target) Then
                Continue For
            End If

            ' One entry point that does not match the origin ZIP by prefix is enough to count as
            ' drop-ship. For example, origin 12345 and target 12346 return True.
            Dim entry As String = target.Trim()
            If Not entry.StartsWith(origin) AndAlso Not origin.StartsWith(entry) Then
                Return True
            End If
        Next

        Return False
    End Function

End Module
