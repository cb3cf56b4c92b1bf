Imports System.IO
Imports belrorix
Imports Xunit

''' <summary>The sort reports of USSortRep.Doit for a job of its own: the manifest of variable pieces, the Marketing statement.</summary>
Public Class USReportsTests

    Private Shared Function Doit(job As USSortJob, s As USSortOptions) As String
        Dim e As New EFileOptions With {.Path = Path.Combine(job.MailDatFolder, "job.zip"), .HDR_JobId = "JOB1"}
        Return USSortJob.Within(Function() New USSortRep().Doit(job.Xml(s, e)))
    End Function

    <Fact>
    Public Sub TheManifestSummaryGroupsVariablePiecesByWholeOuncesWithTheirPoundsAndPostage()
        Using job As New USSortJob
            Dim s As USSortOptions = job.Options("LETTER")
            s.SimpleVariablePiece = True
            ' 1, 1.5 and 2 oz in turn: the 5B pieces 1 to 5 and the AB pieces 6 and 7, with no pound price.
            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                db.Execute("UPDATE addlist SET US_WEIGHT_OZ = 1 + ((iAddressID - 1) MOD 3) * 0.5, Pound_Price = 0")
            End Using

            Assert.Equal("", Doit(job, s))

            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                Dim summary As String = db.GetDataTable("SELECT Data FROM Manifest_Report_Table WHERE Data LIKE 'Manifest Summary Report%'").Rows(0)(0).ToString
                ' 1 oz: the pieces 1, 4 and 7; not over 2 oz: the 1.5 oz pieces 2 and 5 with the 2 oz pieces 3 and 6.
                Assert.Matches("Letters Not over 1 oz[^T]+TOTAL\s+3\s+\.1875\s+1\.5000", summary)
                Assert.Matches("Letters Not over 2 oz[^T]+5B\s+0\.5\s+3\s+\.3125\s+1\.5000\s+AB\s+0\.5\s+1\s+\.1250\s+\.5000\s+TOTAL\s+4\s+\.4375\s+2\.0000", summary)
                Assert.DoesNotContain("Not over 0", summary)
                ' The price summary: the 5B pieces' postage.
                Assert.Matches("5B\s+5\s+2\.500", summary)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MarketingLettersReportsCompleteWithTheStatementPricedFromTheMarketingTable()
        Using job As New USSortJob
            Dim s As USSortOptions = job.Options("LETTER")
            s.MailClass = 101
            ' The automation letter prices, as the data download fills the Marketing table (by piece dimension too).
            Using db As New DBOLE(Path.Combine(job.Root, "us", "US_Postage.mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE)
                For Each level In {"5DG", "ADC"}
                    db.Execute("INSERT INTO Marketing (Auto_PreSort, Sort_Level, PieceType, PieceDimension, Profit_or_NonProfit, Weight, EntryDiscount, PerPiecePerPound, Price, validFrom, validTo) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                               "AUTOMATION", level, "LETTER", "REGULAR", "PROFIT", 3.5, "NONE", "PER_PIECE", 0.5, "2026-01-01", "2026-12-31")
                Next
            End Using

            Assert.Equal("", Doit(job, s))

            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                Assert.Equal("Marketing2025r2.pdf", db.GetDataTable("SELECT PDF FROM ReportInfo WHERE REPORT = 'Postage_Statement_Table'").Rows(0)(0))
                Assert.Equal("3.50", db.GetDataTable("SELECT Data FROM Postage_Statement_Table WHERE Description = 'PART_A_TOTAL'").Rows(0)(0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FirstClassPartAAddsEveryPriceGroupOfARateToItsLine()
        Using job As New USSortJob
            ' The 5-digit pieces of the second tray cost 0.60: part A reads two 5B rows, 3 at 0.50 and 2 at 0.60.
            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                db.Execute("UPDATE addlist SET Piece_Price = 0.6 WHERE TRAY_NUM = 2")
            End Using

            Assert.Equal("", Doit(job, job.Options("LETTER")))

            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                Dim statement = db.GetDataTable("SELECT Description, Data FROM Postage_Statement_Table").Rows.Cast(Of DataRow).ToDictionary(Function(r) r(0).ToString, Function(r) r(1).ToString)
                Assert.Equal("5", statement("AUTO_LETTERS_5DIGIT_NO_PIECES"))
                Assert.Equal("2.70", statement("AUTO_LETTERS_5DIGIT_SUB_TOTAL"))
                ' With the 2 AADC pieces at 0.50.
                Assert.Equal("3.70", statement("AUTO_PART_A_TOTAL"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TheVariableWeightStatementWeighsOnlyThePiecesOfTheMailing()
        Using job As New USSortJob
            Dim s As USSortOptions = job.Options("LETTER")
            s.SimpleVariablePiece = True
            ' The 7 pieces weigh 1 oz each; a record left out of the mailing (no list order) weighs 9 oz.
            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                db.Execute("UPDATE addlist SET US_WEIGHT_OZ = 1, Pound_Price = 0")
                db.Execute("INSERT INTO addlist ([NAME], ZIP, US_WEIGHT_OZ) VALUES ('LEFT OUT', '10001', 9)")
            End Using

            Assert.Equal("", Doit(job, s))

            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                ' 7 oz are 0.4375 lb.
                Assert.Equal("0.44", db.GetDataTable("SELECT Data FROM Postage_Statement_Table WHERE Description = 'TOTAL_WEIGHT'").Rows(0)(0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub VariableWeightFlatsArePricedInPartAAtTheirAveragePrice()
        Using job As New USSortJob
            Dim s As USSortOptions = job.Options("FLAT")
            s.SimpleVariablePiece = True
            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                db.Execute("UPDATE addlist SET US_WEIGHT_OZ = 1, Pound_Price = 0")
            End Using

            Assert.Equal("", Doit(job, s))

            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                ' The 5 pieces at 5B and the 2 at AB, at 0.50 each.
                Assert.Equal("3.50", db.GetDataTable("SELECT Data FROM Postage_Statement_Table WHERE Description = 'AUTO_PART_A_TOTAL'").Rows(0)(0))
            End Using
        End Using
    End Sub

    <Theory>
    <InlineData("LETTER")>
    <InlineData("PARCEL")>
    Public Sub TheDropShipmentReportWeighsTheRecordsOfItsEntryBySortNumber(pieceType As String)
        Using job As New USSortJob
            Dim s As USSortOptions = job.Options(pieceType)
            s.USDSCF = "10199"
            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                db.Execute("UPDATE SubSortDetails SET EntryLevel = 'DSCF', EntryZip = '10199', DEntrySCF = '10199'")
            End Using

            Assert.Equal("", Doit(job, s))

            Using db As New DBOLE(job.Database, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                ' The 7 pieces of sort 1 (on its one pallet, number 0) at 1 oz: 0.4375 lb.
                Assert.Equal("0.4375", db.GetDataTable("SELECT Data FROM Drop_Shipment_Table WHERE Description = 'TOTAL_GROSS_WEIGHT'").Rows(0)(0))
                If pieceType = "PARCEL" Then Assert.Equal("7", db.GetDataTable("SELECT Data FROM Drop_Shipment_Table WHERE Description = 'NO_PARCELS'").Rows(0)(0))
            End Using
        End Using
    End Sub

End Class
