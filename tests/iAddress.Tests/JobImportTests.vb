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

    ''' <summary>
    ''' Imports the csv lines as the test above does, for a job of the options' country, with the program's
    ''' messages logged only (a failed import shows no window). A list of another kind is written as fileName,
    ''' and writeSchema (the file's name, its folder) writes its schema, which the import is told of, as the automation
    ''' tells it of the schema it wrote.
    ''' </summary>
    Private Shared Function ImportList(lines As String(), options As InputFileOptions, Optional fileName As String = "list.csv",
                                       Optional writeSchema As Action(Of String, String) = Nothing) As DataTable
        Dim folder As String = Path.Combine(Path.GetTempPath(), "importtest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim input As String = Path.Combine(folder, fileName)
        File.WriteAllLines(input, lines)
        options.InputFile = input
        Using env As New Envset(modSettings.GetSettingsFile())
            env.CheckForUpdates()
        End Using
        Dim mode As String = ImpFile.currentCountryMode
        ImpFile.currentCountryMode = options.country
        iAddSettings.quietMode = True
        Automation_ON = True
        Try
            If writeSchema Is Nothing Then
                CreateSpecifySchema(Path.GetFileName(input), folder, True, ",", True, "1252", Chr(34))
            Else
                writeSchema(Path.GetFileName(input), folder)
            End If
            Assert.True(DoCreateJobFile(options))
            Assert.True(SetImportDBRS(Nothing, options, If(File.Exists(Path.Combine(folder, "schema.ini")), Path.Combine(folder, "schema.ini"), "")))
            Assert.True(CreateDBV5(options))
        Finally
            Automation_ON = False
            iAddSettings.quietMode = False
            ImpFile.currentCountryMode = mode
        End Try
        Return DBOLE.GetDataTable(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "", "SELECT * FROM addlist ORDER BY iAddressID")
    End Function

    <Fact>
    Public Sub CombinedCityProvinceListWithAProvinceColumnImports()
        ' The combined city and province column is split; the mapped province column adds no second PROV.
        Dim rows As DataTable = ImportList({"Name,Address,CityProv,Prov,Postal", "John Smith,12 Main St,Halifax NS,NS,B3H 1A1"},
                                           New InputFileOptions With {.csvDelimited = True, .isHeaderRow = True, .allFieldsAsText = True, .characterSet = "1252",
                                                                      .name1Column = "[Name]", .add1Column = "[Address]", .cityColumn = "[CityProv]",
                                                                      .cityProvinceColumn = "[CityProv]", .provinceColumn = "[Prov]", .postalCodeColumn = "[Postal]"})
        Assert.Equal("Halifax|NS|B3H 1A1", String.Join("|", rows.Rows(0)("CITY"), rows.Rows(0)("PROV"), rows.Rows(0)("PC")))
    End Sub

    <Fact>
    Public Sub CombinedCityStateListKeepsABlankRowsStateBlank()
        Dim rows As DataTable = ImportList({"Name,Address,CityState,Zip", "Ann Lee,1 Main St,Albany NY,12207", "Bob Ray,2 Elm St,,12208"},
                                           New InputFileOptions With {.country = "US_DB", .csvDelimited = True, .isHeaderRow = True, .allFieldsAsText = True,
                                                                      .characterSet = "1252", .name1Column = "[Name]", .add1Column = "[Address]",
                                                                      .cityColumn = "[CityState]", .cityProvinceColumn = "[CityState]", .postalCodeColumn = "[Zip]"})
        Assert.Equal("Albany|NY ; |", String.Join(" ; ", rows.Rows.Cast(Of DataRow).Select(Function(r) r("CITY").ToString() & "|" & r("STATE").ToString())))
    End Sub

    <Fact>
    Public Sub TabListWithAccentedHeadersImportsIntoTheJobDatabase()
        Dim rows As DataTable = ImportList({String.Join(vbTab, "Nom", "Adresse", "Ville", "Région", "Code"),
                                            String.Join(vbTab, "René Côté", "12 rue Principale", "Québec", "QC", "G1R 4P5")},
                                           New InputFileOptions With {.tabDelimited = True, .isHeaderRow = True, .allFieldsAsText = True,
                                                                      .characterSet = "65001", .name1Column = "[Nom]", .add1Column = "[Adresse]",
                                                                      .cityColumn = "[Ville]", .provinceColumn = "[Région]", .postalCodeColumn = "[Code]"},
                                           "liste.txt",
                                           Sub(name, folder)
                                               CreateTabSchema(name, folder, True, True, "65001", Chr(34))
                                               ' The folder's flag file, which holds off every other writer of a schema there, is let go.
                                               Assert.False(File.Exists(Path.Combine(folder, "flagship.flg")))
                                           End Sub)

        Dim row As DataRow = rows.Rows.Cast(Of DataRow).Single()
        Assert.Equal({"René Côté", "12 rue Principale", "Québec", "QC", "G1R 4P5"}, {row("NAME1"), row("ADD"), row("CITY"), row("PROV"), row("PC")})
    End Sub

    ''' <summary>An automated import of a .tab list that no schema was written for reads it as tab delimited.</summary>
    <Fact>
    Public Sub TabListWithoutASchemaImportsAsTabDelimited()
        Dim rows As DataTable = ImportList({String.Join(vbTab, "Name", "Address", "City", "Prov", "Postal"),
                                            String.Join(vbTab, "John Smith", "12 Main St", "Halifax", "NS", "B3H 1A1")},
                                           New InputFileOptions With {.isHeaderRow = True, .allFieldsAsText = True, .characterSet = "1252",
                                                                      .name1Column = "[Name]", .add1Column = "[Address]", .cityColumn = "[City]",
                                                                      .provinceColumn = "[Prov]", .postalCodeColumn = "[Postal]"},
                                           "list.tab", Sub(name, folder)
                                                       End Sub)

        Assert.Equal("12 Main St|Halifax|B3H 1A1", String.Join("|", rows.Rows(0)("ADD"), rows.Rows(0)("CITY"), rows.Rows(0)("PC")))
    End Sub

    ''' <summary>An automated import of a list of another extension reads it through the schema it was given (copied as .txt).</summary>
    <Fact>
    Public Sub SemicolonListOfAnotherExtensionImportsThroughItsSchema()
        Dim rows As DataTable = ImportList({"Name;Address;City;Prov;Postal", "John Smith;12 Main St;Halifax;NS;B3H 1A1"},
                                           New InputFileOptions With {.specifyDelimiter = ";", .isHeaderRow = True, .allFieldsAsText = True, .characterSet = "1252",
                                                                      .name1Column = "[Name]", .add1Column = "[Address]", .cityColumn = "[City]",
                                                                      .provinceColumn = "[Prov]", .postalCodeColumn = "[Postal]"},
                                           "list.dat", Sub(name, folder) CreateSpecifySchema(name, folder, True, ";", True, "1252", Chr(34)))

        Assert.Equal("12 Main St|Halifax|B3H 1A1", String.Join("|", rows.Rows(0)("ADD"), rows.Rows(0)("CITY"), rows.Rows(0)("PC")))
    End Sub

    ''' <summary>A work file asked for with an extension that is neither .pjf nor .pjf64 is refused once (the warning is
    ''' logged during automation), not asked for again and again.</summary>
    <Fact>
    Public Sub AWorkFileOfAnUnknownKindIsRefusedOnce()
        Automation_ON = True
        Try
            Dim making = Threading.Tasks.Task.Run(Function() CreateWorkFileOLE(Path.GetTempPath(), ".txt"))
            Assert.True(making.Wait(30000))
            Assert.False(File.Exists(making.Result))
        Finally
            Automation_ON = False
        End Try
    End Sub

End Class
