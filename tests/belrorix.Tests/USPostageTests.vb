' Checks that GetPeriodicalSackTrayRates takes the sack or tray price table by container code and
' keeps to each row's validity dates.
Imports Xunit
Imports belrorix

Public Class USPostageTests

    ''' <summary>
    ''' Builds a one-row rate table. The names of the level and price columns differ per table,
    ''' ENTRY and the two date columns are shared, and the price column is typed Double.
    ''' </summary>
    Private Shared Function Rates(levelColumn As String, priceColumn As String, level As String, entry As String, price As Double, validFrom As String, validTo As String) As DataTable
        Dim t As New DataTable
        t.Columns.Add(levelColumn) : t.Columns.Add("ENTRY") : t.Columns.Add(priceColumn, GetType(Double))
        t.Columns.Add("validFrom") : t.Columns.Add("validTo")
        t.Rows.Add(level, entry, price, validFrom, validTo)
        Return t
    End Function

    <Fact>
    Public Sub SackContainerCodesPriceFromTheSackTableAndOthersFromTheTrayTable()
        Dim tables As New modUSPostage.PerPostageTables With {
            .Sacks = Rates("SACK_LEVEL", "PER_SACK_PRICE", "5D", "DSCF", 1.25, "2026-01-01", "2026-12-31"),
            .Trays = Rates("TRAY_LEVEL", "PER_TRAY_PRICE", "5D", "DSCF", 0.75, "2026-01-01", "2026-12-31")}
        Dim opts As New USSortOptions With {.USContainerTypeCode = "S"}
        ' Both the last valid day here and the first valid day in the next check match, so both
        ' date bounds count as inside.
        Assert.Equal(1.25, modUSPostage.GetPeriodicalSackTrayRates(tables, opts, "5D", "DSCF", #12/31/2026#))
        opts.USContainerTypeCode = "T"
        Assert.Equal(0.75, modUSPostage.GetPeriodicalSackTrayRates(tables, opts, "5D", "DSCF", #1/1/2026#))
        ' Outside the valid dates no row matches and the price is 0.
        Assert.Equal(0.0, modUSPostage.GetPeriodicalSackTrayRates(tables, opts, "5D", "DSCF", #1/1/2027#))
    End Sub

End Class
