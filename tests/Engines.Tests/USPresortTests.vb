Imports Xunit
Imports iAddress

''' <summary>
''' The program's US presort (006 USSort.DoUSSort) on a small job database, through the USPaveCLI stand-in; it checks the
''' sort results that the program writes back into the job.
''' </summary>
Public Class USPresortTests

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
