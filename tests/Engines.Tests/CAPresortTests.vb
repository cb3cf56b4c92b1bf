Imports System.IO
Imports Xunit
Imports iAddress

''' <summary>
''' The program's CA presort (006 CASort.DoSort) on a small job database, through the CanlcpCLI stand-in; it checks the
''' sort results that the program writes back into the job.
''' </summary>
Public Class CAPresortTests

    <Fact>
    Public Sub CASortBundlesByPostalAreaAndWritesTheResultsBack()
        Dim pcs = {"K1A 0B1", "M5V 2T6", "K1A 0B2", "M5V 2T7", "K1A 0B3", "XYZ"}
        Dim work = NewJob("create table addlist(iAddressID integer, CA_WEIGHT_G double, CA_THICKNESS_MM double, PC text, BAGBUN text, BUNTYPE text, DMC text, ListOrder integer, PALLET integer, BUN integer, BAG integer, BREAKS text, OEL text, PRICE text, SORTEDID text, rrnumber text, poboxnumber text, streetname text, streettype text, streetdir text, streetnumber text, suite text, iAddStatus text, VALID text)",
                          pcs.Select(Function(pc, i) "insert into addlist(iAddressID, PC, VALID) values (" & (i + 1) & ",'" & pc & "','V')").Append("create table ReportInfo(REPORT text, TITLE text, PDF text)"))
        ImpFile.WorkName = work
        Dim details As New CASortDetails With {.mailingDate = "2025-12-01", .CPCCustomerNumber = "1234567", .mailType = MailingTypeConstant.INNOVAPOST_SMARTMAIL, .mailSize = MailingSizeConstant.SL, .PieceWeightGrams = 30,
                                               .PJFFile = Path.ChangeExtension(work, Nothing), .MaxBundle = 2, .MaxContainer = 4,
                                               .IncludeQuestionable = True, .IncludeUncorrectable = True}

        Call New CASort().DoSort(details, Nothing, Nothing)

        Assert.Equal({"1|K1A 0B1|1/1|DF", "3|K1A 0B2|1/1|DF", "5|K1A 0B3|1/2|DF", "2|M5V 2T6|2/3|DF", "4|M5V 2T7|2/3|DF", "6|XYZ|3/4|RES"},
                     Rows(work, "select iAddressID, PC, BAGBUN, BUNTYPE from addlist order by ListOrder"))
        Assert.Equal({"1|2", "2|1", "3|2", "4|1"}, Rows(work, "select unique_bundle, [count] from BUNDLE order by unique_bundle"))

        ' The statement of mailing that the sort writes into the job (GenerateSOMReport, as DoCASort runs it after the
        ' sort) on its layout from the data folder, priced from the data folder's price list (Canada Post's prices come
        ' with the data download: one price is made here), and printed by mnuCASom: 6 pieces at 0.50 cost 3.00.
        forceRootData = Path.Combine(Path.GetDirectoryName(work), "data")
        My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), forceRootData)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(forceRootData, "dmdsm.mdb")), cmd = c.CreateCommand()
            c.Open()
            cmd.CommandText = "insert into CDNPriceList values ('15', 'ALL', 'STANDARD', 0, 50, 0.50, null, 0, '2020-01-01 00:00:00', '2099-12-31 00:00:00')"
            cmd.ExecuteNonQuery()
        End Using
        Dim statement As String = Path.ChangeExtension(work, ".pdf")
        iAddSettings.quietMode = True
        Try
            Assert.Equal("", GenerateSOMReport(details))
            Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
                Assert.True(CreateCAStatementOfMailing(db, statement, False))
            End Using
        Finally
            iAddSettings.quietMode = False
            forceRootData = ""
        End Try
        Dim text As String = PdfText(statement)
        Assert.Matches("(?m)^\s*6\s*$", text)
        Assert.Matches("(?m)^\s*\$?3\.00\s*$", text)
    End Sub

End Class
