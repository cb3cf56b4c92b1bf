Imports System.IO
Imports QRC
Imports Xunit

''' <summary>
''' The job database through QRC's own data class DBOLE, over the OleDb stand-in (stubs/OleDb):
''' a csv list read through the text source, a job database made from an empty file, the list's rows
''' written to it and read back.
''' </summary>
Public Class JobDatabaseTests

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "dbtest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub CsvListBecomesJobDatabaseAndReadsBack()
        Dim folder As String = NewFolder()
        File.WriteAllLines(Path.Combine(folder, "list.csv"), {"Name,Address,City,Zip",
                                                              """Smith, John"",12 Main St,Springfield,90210",
                                                              "Jane Doe,4 Elm Rd,Shelbyville,10001"})
        Dim input As DataTable = DBOLE.GetDataTableTextDelimited(folder & Path.DirectorySeparatorChar, "list.csv", ",", True, "SELECT * FROM [list.csv]")
        Assert.Equal(2, input.Rows.Count)

        Dim job As String = Path.Combine(folder, "job.pjf64")
        DBOLE.CreateDatabase(job, New Byte() {})
        Using db As New DBOLE(job, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            Dim fields As New List(Of ADOField) From {
                New ADOField("ID", 3, 4, Nothing) With {.Counter = True},
                New ADOField("Name", 202, 50, Nothing),
                New ADOField("Address", 202, 50, Nothing),
                New ADOField("City", 202, 30, Nothing),
                New ADOField("Zip", 202, 10, Nothing)}
            db.CreateTable("addlist", fields, "ID")
            For Each row As DataRow In input.Rows
                db.Execute("INSERT INTO addlist ([Name], [Address], [City], [Zip]) VALUES (?, ?, ?, ?)",
                           CStr(row("Name")), CStr(row("Address")), CStr(row("City")), CStr(row("Zip")))
            Next
            Assert.True(db.DoesTableExist("ADDLIST"))
            Assert.True(db.DoesFieldExist("addlist", "zip"))
            Assert.True(db.AddDatabaseField("addlist", "Valid", 1, "U"))
        End Using

        ' Jet compares text without regard to case, and the AutoNumber key counts from 1.
        Dim back As DataTable = DBOLE.GetDataTable(job, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "",
                                                   "SELECT TOP 1 ID, [Name] & ' / ' & Zip AS Who, Valid FROM addlist WHERE City = 'SPRINGFIELD'")
        Assert.Equal(1, back.Rows.Count)
        Assert.Equal(1, back.Rows(0)("ID"))
        Assert.Equal("Smith, John / 90210", back.Rows(0)("Who"))
        Assert.Equal("U", back.Rows(0)("Valid"))
    End Sub

    ' 001's label path and its compaction (modConvert, modCompact) through DBOLE: rows added to the loaded addlist without
    ' their key (Jet reports no key without KeyInfo), then the work file copied with SELECT ... INTO [;database=file].[t].
    <Fact>
    Public Sub WorkFileTakesKeylessRowsAndCopiesIntoAnotherFile()
        Dim folder As String = NewFolder()
        Dim work As String = Path.Combine(folder, "work.adm")
        Dim copy As String = Path.Combine(folder, "copy.adm")
        DBOLE.CreateDatabase(work, New Byte() {})
        DBOLE.CreateDatabase(copy, New Byte() {})
        Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            db.Execute("CREATE TABLE addlist ([ADM_ID] long PRIMARY KEY, [ADM_CITY] TEXT(255))")
            db.Execute("INSERT INTO addlist VALUES (1, 'Halifax')")
        End Using
        Dim dt As DataTable = DBOLE.GetDataTable(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "", "select * from addlist")
        dt.Rows.Add(dt.NewRow())
        Using db As New DBOLE(work, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            db.Execute("SELECT * INTO [;database=" & copy & "].[ADDLIST] FROM [ADDLIST]")
        End Using
        Dim back As DataTable = DBOLE.GetDataTable(copy, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "", "SELECT ADM_ID, ADM_CITY FROM addlist")
        Assert.Equal({1, "Halifax"}, back.Rows(0).ItemArray)
    End Sub

End Class
