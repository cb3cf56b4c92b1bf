Imports System.IO
Imports Xunit

''' <summary>
''' Jet statements that the program sends, through jobWiz's own data class DBADO over the OleDb stand-in:
''' the comma join of the move update's UPDATE, a select-list alias counted in the same list (the filter's
''' and demographics' lists), a comparison used as a number (Jet's True, -1: the manifest's weights rounded up), Null
''' joined with & as "" (the drop-ship report's entry columns), a bare
''' column named Default, SELECT ... INTO a dBase folder and into a workbook named
''' with IN (the database export), the workbook read back with and without its header row (HDR), and
''' a job file named with Windows separators as the program builds its work paths.
''' </summary>
Public Class JetStatementTests

    Private Shared Function NewJob(ByRef folder As String) As jobWiz.DBADO
        folder = Path.Combine(Path.GetTempPath(), "jettest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim job As String = Path.Combine(folder, "job.mdb")
        jobWiz.DBADO.CreateDatabase(job, New Byte() {})
        Dim db As jobWiz.DBADO = jobWiz.DBADO.OpenDatabase(job)
        db.Execute("CREATE TABLE addlist (iAddressID LONG, NAME1 TEXT(50), [ADD] TEXT(50), NCOA TEXT(4))")
        db.Execute("INSERT INTO addlist VALUES (1, 'ANN LEE', '150 MAIN ST', 'UF')")
        db.Execute("INSERT INTO addlist VALUES (2, 'BOB RAY', '12 KING ST', 'UN')")
        Return db
    End Function

    <Fact>
    Public Sub MoveUpdateJoinAndExportsIntoOtherFormats()
        Dim folder As String = Nothing
        Dim db As jobWiz.DBADO = NewJob(folder)
        Try
            db.Execute("CREATE TABLE NCOAupdate (iAddressID LONG, NCOA TEXT(4), CORRADD TEXT(50), ORIGADD TEXT(50))")
            db.Execute("INSERT INTO NCOAupdate VALUES (1, 'UF', '77 BANK ST', NULL)")
            ' modNCOA.FillOutNcoaTableOLDNEEDSTOCHANGEFORUSNCOA: the second table's values into the first; then FormNCOAview2's apply.
            db.Execute("UPDATE NCOAupdate AS n, addlist AS a SET n.[ORIGADD] = a.[ADD] WHERE n.iAddressID = a.iAddressID")
            db.Execute("UPDATE addlist AS a, NCOAupdate AS n SET a.[ADD] = n.CORRADD, a.NCOA = 'A'+mid(n.NCOA,2) WHERE n.iAddressID = a.iAddressID and n.iAddressID=1")
            Dim rs As ADODB.Recordset = db.OpenRecordSet("SELECT a.[ADD], a.NCOA, n.ORIGADD FROM addlist AS a, NCOAupdate AS n WHERE a.iAddressID = n.iAddressID")
            Assert.Equal({"77 BANK ST", "AF", "150 MAIN ST"}, {rs.Fields(0).Value, rs.Fields(1).Value, rs.Fields(2).Value})
            rs.Close()

            ' FormFilterMailing2 / FormGenerateGAReport2: a select-list alias counted in the same list.
            rs = db.OpenRecordSet("select left([ADD],3) & iif(mid([ADD],4,1) = ' ', mid([ADD],5, 1), mid([ADD],4,1)) as tadd, count(tadd) from addlist group by left([ADD],3) & iif(mid([ADD],4,1) = ' ', mid([ADD],5, 1), mid([ADD],4,1)) order by 2 desc, 1")
            Assert.Equal("12 K|1;77 B|1;", rs.GetString(ADODB.StringFormatEnum.adClipString, -1, "|", ";"))
            rs.Close()
            ' modReportManifest: weights rounded up to whole ounces by subtracting Jet's True; a subquery's count stays a count.
            ' The drop-ship report: & joins a Null (an empty entry column) as "".
            rs = db.OpenRecordSet("select (int(iAddressID*0.75) - (iAddressID*0.75-Int(iAddressID*0.75)>0)*1), (select count(*) from addlist where iAddressID>1)*2, left(a.NAME1, 3) & Null & a.[iAddressID] from addlist a order by iAddressID")
            Assert.Equal("1|2|ANN1;2|2|BOB2;", rs.GetString(ADODB.StringFormatEnum.adClipString, -1, "|", ";"))
            rs.Close()
            ' modUSCorrection: a column named Default, bare, in an empty copy of addlist.
            db.Execute("ALTER TABLE addlist ADD [Default] TEXT(1)")
            db.Execute("select iaddressid, ADD, Default into AddListCor From addlist Where iaddressid = -1")

            ' modExportDatabase: dBase III (the folder is the database, the table its .dbf) and Excel 2007 xml.
            db.Execute("Select [NAME1], right('000' & iAddressID, 3) as ID_, [ADD] INTO [dBase III;database=" & folder & "].[out] FROM (Select * FROM addlist ORDER BY [iAddressID])")
            Dim xlsx As String = Path.Combine(folder, "out.xlsx")
            db.Execute("Select [NAME1], [ADD] INTO [addlist] In """ & xlsx & """ ""Excel 12.0 xml;"" FROM (Select [NAME1], [ADD] FROM [addlist] ORDER BY [iAddressID])")
        Finally
            db.Close()
        End Try

        Dim dbf As jobWiz.DBADO = jobWiz.DBADO.OpenDatabase(folder, jobWiz.DBADO.DatabaseTypeEnum.DBase3)
        Dim rows As ADODB.Recordset = dbf.OpenRecordSet("SELECT NAME1, ID_, [ADD] FROM [out] ORDER BY NAME1")
        Assert.Equal("ANN LEE|001|77 BANK ST;BOB RAY|002|12 KING ST", rows.GetString(ADODB.StringFormatEnum.adClipString, -1, "|", ";").TrimEnd(";"c))
        dbf.Close()

        ' The workbook with its first row as the column names (HDR=YES), and as a row (HDR=NO, F1, F2).
        For Each header As Boolean In {True, False}
            Dim book As jobWiz.DBADO = jobWiz.DBADO.OpenDatabase(Path.Combine(folder, "OUT.XLSX"), jobWiz.DBADO.DatabaseTypeEnum.ExcelXLSX, header)
            Dim sheet As ADODB.Recordset = book.OpenRecordSet("SELECT * FROM [addlist$]")
            Assert.Equal(If(header, "NAME1", "F1"), sheet.Fields(0).Name)
            Assert.Equal(If(header, "", "NAME1|ADD;") & "ANN LEE|77 BANK ST;BOB RAY|12 KING ST", sheet.GetString(ADODB.StringFormatEnum.adClipString, -1, "|", ";").TrimEnd(";"c))
            book.Close()
        Next
    End Sub

    <Fact>
    Public Sub WindowsPathNamesTheFileThatTheProgramMade()
        Dim folder As String = Nothing
        NewJob(folder).Close()
        ' modSettings builds work paths with "\" (".config/iAddress\work\job.pjf64"); Mono's file calls read it as "/".
        Dim windows As String = folder & "\job.mdb"
        ' CaSort merges the sort's codes into the work file from a database of its own.
        Dim codes As String = Path.Combine(folder, "codes.tpjf")
        jobWiz.DBADO.CreateDatabase(codes, New Byte() {})
        Dim db As jobWiz.DBADO = jobWiz.DBADO.OpenDatabase(codes)
        Try
            db.Execute("CREATE TABLE addlisttmp (F1 LONG, F2 TEXT(4))")
            db.Execute("INSERT INTO addlisttmp VALUES (2, 'DF')")
            db.Execute("UPDATE [;DATABASE=" & windows & "].[addlist] INNER JOIN addlisttmp on addlist.iaddressid = addlisttmp.F1 SET addlist.NCOA = addlisttmp.F2")
        Finally
            db.Close()
        End Try
        Dim job As jobWiz.DBADO = jobWiz.DBADO.OpenDatabase(windows)
        Dim rs As ADODB.Recordset = job.OpenRecordSet("SELECT NCOA FROM addlist ORDER BY iAddressID")
        Assert.Equal("UF;DF;", rs.GetString(ADODB.StringFormatEnum.adClipString, -1, "|", ";"))
        job.Close()
        Assert.DoesNotContain(Directory.GetFiles(Path.GetTempPath()), Function(f) f.Contains(Path.GetFileName(folder)))
    End Sub

End Class
