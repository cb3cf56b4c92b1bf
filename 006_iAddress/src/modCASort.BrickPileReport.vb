' Builds the brick-piled section of the sort report. It lists every bundle that is not in a
' container, grouped by monotainer or pallet number. Each group gets a header, and a footer
' compares the group's weight with the configured maximum. Rows are read in MONOPAL then BUNDLE
' order, and a change of MONOPAL closes the previous group before the next header is written, so
' the grouping depends on that query order. The progress bar is shown while the report is built
' and is cleared in the Finally block.
Option Strict Off
Option Explicit On

Partial Module modCASort

    ''' <summary>
    ''' Appends to fullReport without clearing it. Returns the sum of COUNT over all uncontained
    ''' bundles, which is 0 when there are none.
    ''' </summary>
    Private Function DoBrickPileReport(ByRef db As DBOLE, ByRef fullReport As System.Text.StringBuilder) As Integer
        Dim permitNumber As String = String.Empty
        Dim productCode As String = String.Empty
        Dim cityprovPC As String = String.Empty
        Dim routeType As String = String.Empty
        Dim recordCount As Long = 0
        Dim progressStep As Integer
        Dim monoPalNo As Integer
        Dim bundleCount As Integer
        Dim runningTotal As Integer
        Dim rowCount As Integer
        Dim tmpWalk As String
        Dim tmpCityProvPC As String
        Dim bundleCountLimit As Double
        Dim pieces As Integer
        Dim monopalWeightPercentage As Double

        ' The count is taken before the Try, so a failure here leaves the progress bar untouched.
        ' The count also drives the progress steps and percentages.
        recordCount = db.getCountFromSSQL("SELECT count(*) as cnt From BUNDLE WHERE CONTAIN=0")
        Try
            SetPBar("Creating Report (Brick Piling):".Lt)
            ' Updates roughly every 2% of rows: 500 rows gives a step of 10. Under 50 rows the
            ' floor is 0, which is forced to 1 so the Mod below never divides by zero.
            progressStep = Floor(recordCount * 0.02)
            If progressStep = 0 Then progressStep = 1
            runningTotal = 0

            ' The limit is a weight in kg, not a bundle count, and is used only as the divisor of
            ' the percent-full figure. Any other container type uses 1, so the percentage is just
            ' 100 times the weight.
            If ImpFile.CASortOptions.monoPalType.ToUpper.Equals("MONOTAINER") Then
                bundleCountLimit = GetCASortOptionInt("Monotainer Weight kg Max", 803)
            ElseIf ImpFile.CASortOptions.monoPalType.ToUpper.Equals("PALLET") Then
                bundleCountLimit = GetCASortOptionInt("Pallet Weight kg Max", 875)
            Else
                'might be F(irst) Class mail. so set limit = 1
                bundleCountLimit = 1
            End If

            Using dbcom As New System.Data.OleDb.OleDbCommand("SELECT * From BUNDLE WHERE CONTAIN = 0 order by MONOPAL, BUNDLE", db.connection)
                Using rs As System.Data.OleDb.OleDbDataReader = dbcom.ExecuteReader()

                    rowCount = 1
                    bundleCount = 0
                    While rs.Read()
                        If rowCount Mod progressStep = 0 Then
                            ' With 500 rows, row 10 shows 2 and row 500 shows 100.
                            MovePBarCaption(CShort(CDbl(rowCount) / CDbl(recordCount) * 100), "Creating Report (Brick Piling):".Lt & " " & CShort(CDbl(rowCount) / CDbl(recordCount) * 100))
                        End If

                        ' monoPalNo starts at 0, so the first row opens a group. Any later change
                        ' first closes the group before it.
                        If FVI(rs, "MONOPAL") <> monoPalNo Then
                            'write footer first
                            runningTotal = runningTotal + pieces
                            ' Skips the footer for the first group, since nothing has been printed
                            ' before it.
                            If monoPalNo <> 0 Then
                                ' Dividing by 1000 gives the kg figure. For example, 400 pieces at
                                ' 50 each gives 20, and against an 803 limit this prints 2.5%
                                ' full.
                                monopalWeightPercentage = pieces * ImpFile.CASortOptions.pieceWeight / 1000.0
                                fullReport.AppendLine(SpacePad("Total".Lt, 11) & _
                                                      "Bundles: ".Lt & _
                                                      SpacePad(CStr(bundleCount), 10) & _
                                                      "Pieces:".Lt & _
                                                      SpacePad(CStr(pieces), 10) & _
                                                      "Weight:".Lt & monopalWeightPercentage & _
                                                      "kg".Lt & _
                                                      ". " & (monopalWeightPercentage / bundleCountLimit * 100).ToString("#.0") & "% " & "full (by weight)".Lt)
                                ' The running total already includes the group just closed,
                                ' because its pieces were added above.
                                fullReport.AppendLine("  ***" & "Running Total".Lt & " = " & runningTotal & "****")
                            End If

                            ' Resets the per-group counters before counting the current row, which
                            ' belongs to the new group.
                            pieces = 0
                            bundleCount = 0

                            monoPalNo = FVI(rs, "MONOPAL")
                            ' permitNumber, routeType and cityprovPC are passed ByRef and printed
                            ' in the header that follows.
                            GetPalletInfo(db, monoPalNo, permitNumber, routeType, cityprovPC)
                            fullReport.AppendLine("")
                            'has similar header stuff so do new header
                            fullReport.AppendLine(ImpFile.CASortOptions.monoPalType & _
                                                  "(" & monoPalNo & ") " & _
                                                  permitNumber & Space(1) & _
                                                  routeType & Space(1) & _
                                                  cityprovPC & Space(1) & _
                                                  productCode & _
                                                  " (BRICK PILED)".Lt)
                            fullReport.AppendLine("Bun #".Lt & Space(3) & _
                                                  "Count".Lt & Space(3) & _
                                                  "Bun Type Walk".Le & Space(6) & _
                                                  "PC     ".Le & _
                                                  "Office".Lt)
                        End If
                        bundleCount = bundleCount + 1
                        pieces = pieces + FVI(rs, "COUNT")
                        tmpWalk = CleanWalk(FVS(rs, "walk"))
                        tmpCityProvPC = FVS(rs, "CITY") & Space(1) & FVS(rs, "PROV")
                        ' City and province are joined and trimmed before DFN is added, so an
                        ' empty city gives "ON" plus DFN rather than a leading space.
                        tmpCityProvPC = Trim(tmpCityProvPC) & Space(1) & FVS(rs, "DFN")
                        fullReport.AppendLine(SpacePad(FVS(rs, "BUNDLE"), 8) & _
                                              SpacePad(FVS(rs, "COUNT"), 8) & _
                                              SpacePad(FVS(rs, "BUNTYPE"), 9) & _
                                              SpacePad(tmpWalk, 10) & _
                                              SpacePad(FVS(rs, "PC"), 7) & _
                                              tmpCityProvPC)

                        rowCount = rowCount + 1
                    End While

                    'footer
                    runningTotal = runningTotal + pieces
                    ' The closing line uses a different layout from the group footer: no weight,
                    ' only the last group's pieces and the grand total. It is skipped when no
                    ' pieces were counted.
                    If runningTotal > 0 Then
                        fullReport.AppendLine(SpacePad("Total".Lt, 8) & _
                                              SpacePad(CStr(pieces), 8) & _
                                              SpacePad("Running Total:".Lt, 17) & SpacePad(CStr(runningTotal), 10))
                        fullReport.AppendLine("")
                    End If

                    ' If reading throws before this point, the Finally still clears the progress
                    ' bar and the exception goes to the caller.
                    DoBrickPileReport = runningTotal
                End Using
            End Using
        Finally
            UnsetPBar()
        End Try
    End Function

    ''' <summary>
    ''' Shortens a walk value for the report. It trims, drops a leading XX in any case, cuts any
    ''' parenthesised suffix and passes the rest to RemoveSpace. For example, "xx12 (A)" becomes "12
    ''' (A)" and then "12".
    ''' </summary>
    Private Function CleanWalk(ByVal walk As String) As String
        walk = Trim(walk)
        If walk.ToUpper.StartsWith("XX") Then
            ' Mid is 1-based, so starting at 3 removes exactly the two X characters.
            walk = Mid(walk, 3)
        End If
        Dim index As Integer = walk.IndexOf("(")
        If index > 0 Then
            ' Cuts off everything from "(" on and trims the rest, so "12 (A)" gives "12". A "(" at
            ' position 0 is left as it is.
            walk = Trim(walk.Substring(0, index))
        End If
        Return RemoveSpace(walk)
    End Function

    ''' <summary>
    ''' Holds per-service totals: pieces, weights, per-piece and per-kg prices, costs, bundle count
    ''' and a sort key.
    ''' </summary>
    Public Structure ServiceEntry
        Public Service As String
        Public pieces As Integer
        Public pieceWeight As Decimal
        Public piecePrice As Decimal
        Public kgPrice As Decimal
        Public piecePriceTotal As Decimal
        Public restructuredPieces As Integer
        Public totalCost As Decimal
        Public bundleCount As Integer
        Public SortOrder As Long
    End Structure

End Module
