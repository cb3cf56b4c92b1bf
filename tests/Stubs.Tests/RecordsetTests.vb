' Makes a job table with CreateTable, adds three rows through a table recordset, then filters,
' counts and walks them through DBADO. The Counter field numbers the rows 1 to 3 in the order they
' were added, and the Dupes default of "0" lets the later Dupes = 0 filter find every row the
' UPDATE left alone.
Imports System.IO
Imports Xunit

''' <summary>
''' ADODB recordsets (stubs/ADODB) through jobWiz's own data class DBADO: a job table made with its
''' CreateTable, rows added through a table-direct recordset, then walked and counted.
''' </summary>
Public Class RecordsetTests

    <Fact>
    Public Sub RowsAddedThroughRecordsetWalkBackInOrder()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "adotest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim job As String = Path.Combine(folder, "job.mdb")
        jobWiz.DBADO.CreateDatabase(job, New Byte() {})
        Dim db As jobWiz.DBADO = jobWiz.DBADO.OpenDatabase(job)
        Try
            db.CreateTable("addlist", New List(Of jobWiz.ADOField) From {
                New jobWiz.ADOField("iAddressID", 3, 4, Nothing) With {.Counter = True},
                New jobWiz.ADOField("City", 202, 30, Nothing),
                New jobWiz.ADOField("Dupes", 3, 4, "0")}, "iAddressID")
            Dim rs As ADODB.Recordset = db.OpenTable("addlist")
            For Each city As String In {"Halifax", "Regina", "Victoria"}
                rs.AddNew()
                rs.Fields("City").Value = city
                rs.Update()
            Next
            ' After the third Update the recordset is still on the row just added, whose counter
            ' is 3.
            Assert.Equal(3, rs.Fields("iAddressID").Value)
            rs.Close()

            ' 'REGINA' matches the stored 'Regina' because Jet compares text without regard to
            ' case, so exactly one row changes.
            db.Execute("UPDATE addlist SET Dupes = 1 WHERE City = 'REGINA'")
            Assert.Equal(1, db.RecordsAffected)
            rs = db.OpenRecordSet("SELECT iAddressID, City, Dupes FROM addlist WHERE Dupes = 0 ORDER BY iAddressID")
            ' RecordCount takes the database as well as the recordset; Regina's row is excluded,
            ' leaving 1 and 3.
            Assert.Equal(2, jobWiz.DBADO.RecordCount(rs, db))
            Dim seen As New List(Of String)
            While Not rs.EOF
                seen.Add(rs.Fields("iAddressID").Value.ToString() & rs.Fields("City").Value.ToString())
                rs.MoveNext()
            End While
            rs.Close()
            Assert.Equal({"1Halifax", "3Victoria"}, seen)
        Finally
            ' Closed in Finally so the file is released even when an assertion fails.
            db.Close()
        End Try
    End Sub

End Class
