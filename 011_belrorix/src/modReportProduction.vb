''' <summary>
''' Builds a production report from the pallet, tray and bundle tables and saves it page by page as
''' text rows in Production_Report_Table. CreateProductionReport runs one ordered join query and
''' formats each result row as three fixed-width columns: pallet, tray and bundle.
''' GetProductionHeader starts each page buffer. When the line counter reaches the page limit, the
''' buffer is inserted and a new header begins, and the last partial page is inserted after the
''' reader closes. Pallet and tray columns are left blank when their value repeats from the previous
''' row, so only changes are printed.
''' </summary>
Module modReportProduction
    Function CreateProductionReport(ByRef soptions As USSortOptions, ByRef db As DBOLE) As String
        Dim recordHeader As String = ""
        ' Used as lines per page. The first page gets 67 data rows (counter 1 to 67), and the row
        ' that reaches 68 starts the next page. Later pages hold 68 rows each (counter 0 to 67).
        Dim pageWidthInLines As Short = 70
        Dim currentLineCtr As Short = 0
        ' A value of -1 makes sure the first real pallet ID always prints. A non-numeric or
        ' out-of-range ID makes Short.Parse throw, which ends in the Catch block.
        Dim lastpallet As Short = -1
        Dim lasttray As Short = -1
        ' Stored unchanged with every page row.
        Dim portraitOrLandscape As Short = 1

        Dim cmd As OleDb.OleDbCommand = Nothing
        Dim cmd1 As OleDb.OleDbCommand = Nothing

        Try
            cmd = New OleDb.OleDbCommand()
            cmd.Connection = db.connection
            ' This one insert command is reused for every page. OleDb binds parameters by
            ' position, so the two AddWithValue calls must stay in this order.
            cmd.CommandText = "INSERT INTO Production_Report_Table (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)"

            cmd1 = New OleDb.OleDbCommand()
            cmd1.Connection = db.connection
            ' The UNION of the two joins picks up trays without bundles and bundles without trays.
            ' The RIGHT JOIN to Pallet keeps rows with no matching pallet, leaving the Pallet
            ' columns null. The ORDER BY is what makes the repeat checks below work.
            cmd1.CommandText = "SELECT Pallet.Pallet_ID, Pallet.Pallet_Dest, Pallet.Pallet_Level, Pallet.PRESORT_PIECES as pp, " & _
                                      "a.TRAY_NUM, a.tpkgDest, a.TRAY_LEVEL, a.tp, a.BundleNum, a.bpkgDest, a.BunType, a.bd " & _
                                "FROM Pallet RIGHT JOIN " & _
                                "(SELECT TRAY.Pallet_ID, TRAY.TRAY_NUM, TRAY.PKG_DEST as tpkgDest, TRAY.TRAY_LEVEL, TRAY.PRESORT_PIECES as tp, " & _
                                        "BUNDLE.BundleNum, BUNDLE.PKG_DEST as bpkgDest, BUNDLE.BunType, BUNDLE.PRESORT_PIECES as bd " & _
                                "FROM BUNDLE RIGHT JOIN TRAY ON (BUNDLE.TRAY_NUM = TRAY.TRAY_NUM) AND (BUNDLE.Pallet_ID = TRAY.Pallet_ID) " & _
                                "Union " & _
                                "SELECT Bundle.Pallet_ID, TRAY.TRAY_NUM, TRAY.PKG_DEST as tpkgDest, TRAY.TRAY_LEVEL, TRAY.PRESORT_PIECES as tp, " & _
                                       "BUNDLE.BundleNum, BUNDLE.PKG_DEST as bpkgDest, BUNDLE.BunType, BUNDLE.PRESORT_PIECES as bd " & _
                                "FROM TRAY RIGHT JOIN BUNDLE ON (BUNDLE.TRAY_NUM = TRAY.TRAY_NUM) AND (BUNDLE.Pallet_ID = TRAY.Pallet_ID) " & _
                                "GROUP BY TRAY.Pallet_ID, Bundle.Pallet_ID, TRAY.TRAY_NUM, TRAY.PKG_DEST, TRAY.TRAY_LEVEL, TRAY.PRESORT_PIECES, " & _
                                        "BUNDLE.BundleNum, BUNDLE.PKG_DEST, BUNDLE.BunType, BUNDLE.PRESORT_PIECES" & _
                                ") a ON Pallet.Pallet_ID=a.Pallet_ID " & _
                                "ORDER BY Pallet.Pallet_ID, a.TRAY_NUM, a.BundleNum"

            Using rs = cmd1.ExecuteReader
                ' The buffer starts with a header, and each result row is added to it as one line.
                recordHeader = GetProductionHeader()
                While rs.Read
                    currentLineCtr += 1
                    ' Saves the full page, then restarts the buffer with a fresh header. The
                    ' current row goes on the new page.
                    If currentLineCtr >= pageWidthInLines - 2 Then
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@data", recordHeader)
                        cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                        cmd.ExecuteNonQuery()
                        recordHeader = GetProductionHeader()
                        currentLineCtr = 0
                    End If

                    ' A missing pallet ID writes 30 spaces, matching the printed width
                    ' 4+1+9+1+5+1+6+3, so the tray and bundle columns stay aligned.
                    If Not String.IsNullOrWhiteSpace(FVS(rs, "Pallet_ID")) Then
                        If lastpallet <> Short.Parse(FVS(rs, "Pallet_ID")) Then
                            recordHeader = recordHeader & RightJustify(FVS(rs, "Pallet_ID"), 4) & " " &
                                                       LeftJustify(FVS(rs, "Pallet_Dest"), 9) & " " &
                                                       LeftJustify(FVS(rs, "Pallet_Level"), 5) & " " &
                                                       RightJustify(FVS(rs, "pp"), 6) & Space(3)
                            lastpallet = Short.Parse(FVS(rs, "Pallet_ID"))
                            ' Resets the tray tracker so the first tray on a new pallet prints
                            ' even if its number matches the last tray on the previous pallet.
                            lasttray = -1
                        Else
                            recordHeader = recordHeader & Space(30)
                        End If
                    Else
                        recordHeader = recordHeader & Space(30)
                    End If

                    If Not String.IsNullOrWhiteSpace(FVS(rs, "TRAY_NUM")) Then
                        If lasttray <> Short.Parse(FVS(rs, "TRAY_NUM")) Then
                            recordHeader = recordHeader & RightJustify(FVS(rs, "TRAY_NUM"), 4) & " " &
                                                       LeftJustify(FVS(rs, "tpkgDest"), 9) & " " &
                                                       LeftJustify(FVS(rs, "TRAY_LEVEL"), 5) & " " &
                                                       RightJustify(FVS(rs, "tp"), 6) & Space(3)
                            lasttray = Short.Parse(FVS(rs, "TRAY_NUM"))
                        Else
                            recordHeader = recordHeader & Space(30)
                        End If
                    Else
                        recordHeader = recordHeader & Space(30)
                    End If

                    If Not String.IsNullOrWhiteSpace(FVS(rs, "BundleNum")) Then
                        ' Bundle data prints on every row it appears in and ends the line.
                        recordHeader = recordHeader & RightJustify(FVS(rs, "BundleNum"), 4) & " " &
                                               LeftJustify(FVS(rs, "bpkgDest"), 9) & " " &
                                               LeftJustify(FVS(rs, "BunType"), 5) & " " &
                                               RightJustify(FVS(rs, "bd"), 6) & Environment.NewLine
                    Else
                        recordHeader = recordHeader & Space(30) & Environment.NewLine
                    End If

                End While
            End Using

            ' Saves the last, partial page. If the query returned no rows, a page holding only the
            ' header is still inserted.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@data", recordHeader)
            cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
            cmd.ExecuteNonQuery()

            ' An empty string means success. A non-empty return carries the error text.
            Return ""
        Catch ex As Exception
            GenericError(Err, "", modGenericError.MessageType.mtFatal, False)
            Return Lt("Failed in Production Report: " & ex.Message)
        Finally
            ' Disposes both commands whether the report succeeded or failed.
            If cmd IsNot Nothing Then cmd.Dispose()
            If cmd1 IsNot Nothing Then cmd1.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fixed title and column headings whose layout matches the 30-character column widths used in
    ''' CreateProductionReport.
    ''' </summary>
    Function GetProductionHeader() As String
        Dim results As String
        results = "PRODUCTION REPORT" & Environment.NewLine
        results = results & "-----------------" & Environment.NewLine
        results = results & "-----------------" & Environment.NewLine & Environment.NewLine
        results = results & "             PALLET                          TRAY                     BUNDLE/GROUP     " & Environment.NewLine
        results = results & " #   DEST      LEVEL PIECES    #   DEST      LEVEL PIECES    #   DEST      LEVEL PIECES" & Environment.NewLine
        results = results & " --------------------------------------------------------------------------------------" & Environment.NewLine
        Return (results)
    End Function

End Module
