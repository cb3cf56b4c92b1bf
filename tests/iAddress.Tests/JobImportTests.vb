Imports System.IO
Imports iAddress
Imports Xunit

''' <summary>
''' The import job as the program's automation runs it (modAutomate): a schema for the csv list, a new
''' job, the list opened through the text source and CreateDBV5 filling the job database's addlist,
''' all over the database stand-ins (stubs/OleDb, stubs/ADODB); the rows are read back from the job file.
''' </summary>
Public Class JobImportTests

    <Fact>
    Public Sub CsvListImportsIntoTheJobDatabase()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "importtest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim input As String = Path.Combine(folder, "list.csv")
        File.WriteAllLines(input, {"Name,Address,City,Prov,Postal",
                                   "John Smith,12 Main St,Halifax,NS,B3H 1A1",
                                   """Doe, Jane"",4 Elm Rd,Regina,SK,S4P 3Y2"})
        Dim options As New InputFileOptions With {.InputFile = input, .csvDelimited = True, .isHeaderRow = True, .allFieldsAsText = True,
                                                  .characterSet = "1252", .name1Column = "[Name]", .add1Column = "[Address]",
                                                  .cityColumn = "[City]", .provinceColumn = "[Prov]", .postalCodeColumn = "[Postal]"}
        ' The settings database, as Sub Main makes it on a first start (modStartUp: Envset.CheckForUpdates);
        ' without it the import stops at a message box.
        Using env As New Envset(modSettings.GetSettingsFile())
            env.CheckForUpdates()
        End Using
        Automation_ON = True
        Try
            CreateSpecifySchema(Path.GetFileName(input), folder, True, ",", True, "1252", Chr(34))
            Assert.True(DoCreateJobFile(options))
            Assert.True(SetImportDBRS(Nothing, options, Path.Combine(folder, "schema.ini")))
            Assert.True(CreateDBV5(options))
        Finally
            Automation_ON = False
        End Try

        Dim rows As DataTable = DBOLE.GetDataTable(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "",
                                                   "SELECT iAddressID, NAME1, ADD, CITY, PROV, PC, ORIGPC, Valid FROM addlist ORDER BY iAddressID")
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal({2, "Doe, Jane", "4 Elm Rd", "Regina", "SK", "S4P 3Y2", "S4P 3Y2", "U"}, rows.Rows(1).ItemArray)
    End Sub

End Class
