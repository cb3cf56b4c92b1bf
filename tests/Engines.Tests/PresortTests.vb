Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit
Imports iAddress

''' <summary>
''' The program's CA and US presorts (006 CASort.DoSort and USSort.DoUSSort) on small job databases, through the
''' engine stand-ins; each checks the sort results that the program writes back into the job.
''' </summary>
Public Class PresortTests

    Private Shared Function NewJob(createSql As String, rows As IEnumerable(Of String)) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "presort_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim work As String = Path.Combine(dir, "job.pjf64")
        Using c As New SqliteConnection("Data Source=" & work & ";Version=3;")
            c.Open()
            For Each q As String In {createSql}.Concat(rows)
                Using cmd As New SqliteCommand(q, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return work
    End Function

    Private Shared Function Rows(work As String, query As String) As List(Of String)
        Dim result As New List(Of String)
        Using c As New SqliteConnection("Data Source=" & work & ";Version=3;")
            c.Open()
            Using cmd As New SqliteCommand(query, c), r = cmd.ExecuteReader()
                While r.Read()
                    Dim v(r.FieldCount - 1) As Object
                    r.GetValues(v)
                    result.Add(String.Join("|", v))
                End While
            End Using
        End Using
        Return result
    End Function

    <Fact>
    Public Sub CASortBundlesByPostalAreaAndWritesTheResultsBack()
        Dim pcs = {"K1A 0B1", "M5V 2T6", "K1A 0B2", "M5V 2T7", "K1A 0B3", "XYZ"}
        Dim work = NewJob("create table addlist(iAddressID integer, CA_WEIGHT_G double, CA_THICKNESS_MM double, PC text, BAGBUN text, BUNTYPE text, DMC text, ListOrder integer, PALLET integer, BUN integer, BAG integer, BREAKS text, OEL text, PRICE text, SORTEDID text, rrnumber text, poboxnumber text, streetname text, streettype text, streetdir text, streetnumber text, suite text, iAddStatus text, VALID text)",
                          pcs.Select(Function(pc, i) "insert into addlist(iAddressID, PC, VALID) values (" & (i + 1) & ",'" & pc & "','V')"))
        ImpFile.WorkName = work
        Dim details As New CASortDetails With {.mailingDate = "2025-12-01", .CPCCustomerNumber = "1234567", .mailType = 2,
                                               .PJFFile = Path.ChangeExtension(work, Nothing), .MaxBundle = 2, .MaxContainer = 4,
                                               .IncludeQuestionable = True, .IncludeUncorrectable = True}

        Call New CASort().DoSort(details, Nothing, Nothing)

        Assert.Equal({"1|K1A 0B1|1/1|DF", "3|K1A 0B2|1/1|DF", "5|K1A 0B3|1/2|DF", "2|M5V 2T6|2/3|DF", "4|M5V 2T7|2/3|DF", "6|XYZ|3/4|RES"},
                     Rows(work, "select iAddressID, PC, BAGBUN, BUNTYPE from addlist order by ListOrder"))
        Assert.Equal({"1|2", "2|1", "3|2", "4|1"}, Rows(work, "select unique_bundle, [count] from BUNDLE order by unique_bundle"))
    End Sub

    <Fact>
    Public Sub USSortGroupsPiecesByZipIntoBundlesAndTraysAndWritesTheResultsBack()
        Dim zips = {"12345", "54321", "12345", "12345", "54321", "12399", "54321"}
        Dim work = NewJob("create table addlist(iAddressID integer, ZIP text, ZIP_4 text, ListOrder integer, TRAY_NUM integer, BundleNum integer, BAGBUN text, RATE_CODE text, USPS_IMB_SERIAL text)",
                          zips.Select(Function(z, i) "insert into addlist(iAddressID, ZIP) values (" & (i + 1) & ",'" & z & "')").
                          Concat({"create table TRAY(TRAY_NUM integer, TRAY_LEVEL text, TRAY_ZIP text, PRESORT_PIECES integer)"}))
        ImpFile.WorkName = work
        Dim soptions As New USSortOptions With {.MailClass = 103, .PieceType = "LETTER", .SerialStart = 100}
        soptions.Groups(0).Min = 3
        soptions.Groups(0).Max = 2
        ImpFile.soptions = soptions
        Dim mdo As New EFileOptions
        Dim xml As String = CreateXMLforSort(soptions, mdo, False, USSort.AppVersion)

        Using sorter As New USSort With {.MailClass = soptions.MailClass, .PieceType = soptions.PieceType, .WorkName = work}
            sorter.DoUSSort(mdo, soptions, xml)
        End Using

        Assert.Equal({"1|12345|1|1|1/1|PRESORT|100", "3|12345|2|1|1/1|PRESORT|101", "4|12345|3|1|1/2|PRESORT|102",
                      "2|54321|4|2|2/3|PRESORT|103", "5|54321|5|2|2/3|PRESORT|104", "7|54321|6|2|2/4|PRESORT|105",
                      "6|12399|7|3|3/5|PRESORT|106"},
                     Rows(work, "select iAddressID, ZIP, ListOrder, TRAY_NUM, BAGBUN, RATE_CODE, USPS_IMB_SERIAL from addlist order by ListOrder"))
        Assert.Equal({"1|5D|12345|3", "2|5D|54321|3", "3|MD||1"}, Rows(work, "select TRAY_NUM, TRAY_LEVEL, TRAY_ZIP, PRESORT_PIECES from TRAY order by TRAY_NUM"))
    End Sub

End Class
