' Tests separate pieces of the job wizard, reaching internal modules such as typeAutomate,
' JWiz_modRunParts, modGuessCode and modSettings by reflection on the jobWiz assembly. Several
' tests change shared static state (the JobFlow array, JobNumber and forceUSDataPath) and restore
' it in a Finally block, so later tests start clean. The column-guessing tests feed modGuessCode
' an in-memory ADODB recordset built by NameAnd, and the searches that are checked are expected to
' return its column at index 1.
Imports Xunit

''' <summary>What the wizard writes for a job flow, and the records and parcels that jobs save and read back.</summary>
Public Class JobDataTests
    <Fact>
    Public Sub AutomationFileKeepsEachFilesDelimiterAndEachJobsCustomer()
        JobFixture.PrepareSettings()
        Dim wizard As Reflection.Assembly = GetType(jobWiz.member).Assembly
        ' JobFlow is a shared array. Its first two slots each get a job of two text files, one per
        ' delimiter and each with its own quote character, so the output shows whether every file
        ' keeps its own pair.
        Dim flow() As jobWiz.JobFlowClass = CType(wizard.GetType("jobWiz.typeAutomate").GetField("JobFlow").GetValue(Nothing), jobWiz.JobFlowClass())
        For j As Integer = 0 To 1
            flow(j) = New jobWiz.JobFlowClass With {.numFiles = 2}
            flow(j).company.CustomerName = {"Maple Mailers", "Birch Post"}(j)
            For Each delimiter As String In {";", "|"}
                flow(j).jfi.Add(New jobWiz.InputFileOptions With {.inputFileType = "TXT", .specifyDelimiter = delimiter, .textDelimiter = If(delimiter = ";", "'", """")})
            Next
        Next
        Dim jobNumber As Reflection.FieldInfo = wizard.GetType("jobWiz.JWiz_modGlobals").GetField("JobNumber")
        ' JobNumber is 1 while the text is built, and the expected output lists both jobs in slot
        ' order.
        jobNumber.SetValue(Nothing, 1S)
        Dim text As String
        Try
            text = CStr(wizard.GetType("jobWiz.JWiz_modRunParts").GetMethod("GetAutomationInformation").Invoke(Nothing, {0}))
        Finally
            jobNumber.SetValue(Nothing, 0S)
            ' Resetting JobNumber and clearing JobFlow here puts the shared state back even when
            ' the call throws.
            wizard.GetType("jobWiz.typeAutomate").GetMethod("clearJobFlow").Invoke(Nothing, Nothing)
        End Try

        ' Splitting on both CRLF and bare LF accepts either line ending. Only the three keys of
        ' interest are kept, and comparing them in order pins each file's delimiter pair in file
        ' order, followed by its job's customer name.
        Dim lines As String() = text.Split({vbCrLf, vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim).
            Where(Function(l) l.StartsWith("SPECIFY_DELIMITED=") OrElse l.StartsWith("TEXT_DELIMITER=") OrElse l.StartsWith("CUSTOMERNAME=")).ToArray
        Assert.Equal({"SPECIFY_DELIMITED=;", "TEXT_DELIMITER='", "SPECIFY_DELIMITED=|", "TEXT_DELIMITER=""", "CUSTOMERNAME=Maple Mailers",
                      "SPECIFY_DELIMITED=;", "TEXT_DELIMITER='", "SPECIFY_DELIMITED=|", "TEXT_DELIMITER=""", "CUSTOMERNAME=Birch Post"}, lines)
    End Sub

    ''' <summary>The correction engine's reply for an address it could not handle is short; the record is marked failed.</summary>
    <Fact>
    Public Sub ShortCorrectionReplyMarksTheRecordFailed()
        ' The reply holds only an ID and an error note before its trailing plus. The constructor
        ' still takes 42 as the ID, marks the record F and keeps the whole reply as CorrectText.
        Dim pa As New jobWiz.PostalAddress("42+ERROR 12+", 255, 255, 255, 255, 255)
        Assert.Equal(42L, pa.Id)
        Assert.Equal("F", pa.Valid)
        Assert.Equal("42+ERROR 12+", pa.CorrectText)
    End Sub

    <Fact>
    Public Sub ParcelContentWithAngleBracketsReadsBack()
        ' The description contains <, > and &, which must survive the XML round trip unchanged,
        ' and both ToXml and fromXml are given the same "0" argument.
        Dim parcel As New jobWiz.ParcelContent With {.CustomsDescription = "Toys <5 yrs> & games", .CustomsCategoryArticle = "Gift", .Value = 12.5, .Ounces = 3}
        Dim copy As New jobWiz.ParcelContent
        Assert.True(copy.fromXml(parcel.ToXml("0"), "0"))
        Assert.Equal("Toys <5 yrs> & games", copy.CustomsDescription)
        Assert.Equal(12.5, copy.Value)
    End Sub

    <Fact>
    Public Sub USCityColumnIsFoundWithoutAZipColumn()
        Dim data As String = IO.Path.Combine(IO.Path.GetTempPath(), "citystate" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(data)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(data, "CityState.mdb"))
            cn.Open()
            ' A minimal SQLite city database holding one ZIP and its preferred city is written
            ' under the name CityState.mdb, and forceUSDataPath then points the wizard at that
            ' folder.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("CREATE TABLE Distinct_Prefered_City_Name (zip TEXT, Prefered_City TEXT); INSERT INTO Distinct_Prefered_City_Name VALUES ('12207', 'ALBANY');" &
                                                           "CREATE TABLE Distinct_Zipcodes (zip TEXT); INSERT INTO Distinct_Zipcodes VALUES ('12207')", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim wizard As Reflection.Assembly = GetType(jobWiz.member).Assembly
        wizard.GetType("jobWiz.modSettings").GetField("forceUSDataPath").SetValue(Nothing, data)
        Dim rs As ADODB.Recordset = NameAnd("CITY", Enumerable.Repeat("Albany", 3))
        Try
            ' With -1 passed where this test has no ZIP column, three rows reading Albany must
            ' still lead FindUS_City to column 1.
            Assert.Equal(1, CInt(wizard.GetType("jobWiz.modGuessCode").GetMethod("FindUS_City").Invoke(Nothing, {rs, -1, 3L, 1})))
        Finally
            wizard.GetType("jobWiz.modSettings").GetField("forceUSDataPath").SetValue(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>A long file with no state column: its CA column is still found among the 50 samples.</summary>
    <Fact>
    Public Sub USStateSearchOfALongFileReturnsItsCAColumn()
        Dim guess As Type = GetType(jobWiz.member).Assembly.GetType("jobWiz.modGuessCode")
        ' Sixty rows of CA are more than the 50 samples, so the search works from a sample rather
        ' than every row and must still land on column 1.
        Assert.Equal(1, CInt(guess.GetMethod("FindUS_State").Invoke(Nothing, {NameAnd("COUNTRY", Enumerable.Repeat("CA", 60)), 60L, 1})))
    End Sub

    ''' <summary>Address lines only in the last 50 of 300 records: the samples, 50 records apart from a random start, reach them.</summary>
    <Fact>
    Public Sub USAddressColumnIsFoundInTheLastRecordsOfALongFile()
        Dim guess As Type = GetType(jobWiz.member).Assembly.GetType("jobWiz.modGuessCode")
        Dim rs As ADODB.Recordset = NameAnd("ADD", Enumerable.Range(0, 300).Select(Function(i) If(i < 250, "", "12 MAIN ST")))
        ' Rnd(-1) followed by Randomize(1) reseeds the Visual Basic random generator, so the
        ' random starting record, and with it the sampled rows, is the same on every run.
        Rnd(-1) : Randomize(1)
        Assert.Equal(1, CInt(guess.GetMethod("FindUS_Add1").Invoke(Nothing, {rs, 300L, 1})))
    End Sub

    ''' <summary>The US or Canada guess tells of a city database that it cannot read, rather than answering CA as if it had sampled.</summary>
    <Fact>
    Public Sub CountryGuessReportsAnUnreadableCityDatabase()
        Dim data As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "citystate" & Guid.NewGuid.ToString("N"))).FullName
        ' An empty file named CityState.mdb cannot be read as a database, so the guess has to take
        ' its error path.
        IO.File.WriteAllText(IO.Path.Combine(data, "CityState.mdb"), "")
        Dim wizard As Reflection.Assembly = GetType(jobWiz.member).Assembly
        wizard.GetType("jobWiz.modSettings").GetField("forceUSDataPath").SetValue(Nothing, data)
        Dim driver As New WizardDriver
        Try
            ' Running inside WizardDriver catches any message the guess raises instead of showing
            ' it, and exactly one message is expected.
            driver.Run(Sub() wizard.GetType("jobWiz.modGuessCode").GetMethod("Check_If_More_US_Or_CA_Records").Invoke(Nothing, {-1, 1, -1, 1, NameAnd("ZIP", {"12207"}), 1L}), 30)
        Finally
            wizard.GetType("jobWiz.modSettings").GetField("forceUSDataPath").SetValue(Nothing, Nothing)
        End Try
        Assert.Single(driver.Messages)
    End Sub

    ''' <summary>A part whose job database cannot be opened hands the program no configuration.</summary>
    <Fact>
    Public Sub PartWithAMissingJobDatabaseGivesNoConfiguration()
        JobFixture.PrepareSettings()
        Dim missing As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".mdb")
        ' Part 4, given a DATABASE path that does not exist, must return an empty configuration
        ' string; an exception would also fail the test.
        Assert.Equal("", New jobWiz.member().ExecutePart(4, 0, "<MAIN><DATABASE>" & missing & "</DATABASE><TABLE>addlist</TABLE></MAIN>"))
    End Sub

    ''' <summary>A recordset of the columns NAME and column, a row per value, on its first row.</summary>
    Private Shared Function NameAnd(column As String, values As IEnumerable(Of String)) As ADODB.Recordset
        Dim rs As New ADODB.Recordset
        rs.Fields.Append("NAME", ADODB.DataTypeEnum.adVarWChar, 50)
        rs.Fields.Append(column, ADODB.DataTypeEnum.adVarWChar, 50)
        ' Opened with no connection, the recordset lives only in memory, and the static cursor
        ' with optimistic locking lets rows be added and then rewound with MoveFirst.
        rs.Open(, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        For Each value As String In values
            ' Every row carries the same NAME value, so only the second column's content differs
            ' between tests.
            rs.AddNew({"NAME", column}, {"Ann Lee", value})
        Next
        rs.MoveFirst()
        Return rs
    End Function
End Class
