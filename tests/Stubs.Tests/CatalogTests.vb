' Builds an Access database in a new temp folder through DBADO's catalog calls, then checks that
' rows, defaults and column changes show up in a recordset. CreateTableDef, the CreateField calls
' and AppendTable run in that order, because the field calls name no table and go to the one
' CreateTableDef began.
Imports System.IO
Imports Xunit

''' <summary>
''' ADOX (stubs/ADODB) through jobWizUS's own data class DBADO: a database made by its catalog, a table
''' defined field by field and appended, an index, and the table's columns changed afterwards.
''' </summary>
Public Class CatalogTests

    <Fact>
    Public Sub TableDefinedThroughCatalogTakesRowsAndChanges()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "adoxtest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim db As jobWizUS.DBADO = jobWizUS.DBADO.CreateDatabase(Path.Combine(folder, "job.mdb"), jobWizUS.DBADO.DatabaseTypeEnum.Access2000)
        Try
            Assert.True(db.CreateTableDef("addlist"))
            ' The insert below gives no iAddressID, yet the row reads back 1, so this field
            ' numbers itself.
            db.CreateField("iAddressID", ADOX.DataTypeEnum.adInteger, 4, False, Nothing, True)
            db.CreateField("City", ADOX.DataTypeEnum.adVarWChar, 30)
            ' The default "U" fills Valid for the insert that names only City.
            db.CreateField("Valid", ADOX.DataTypeEnum.adVarWChar, 1, False, "U")
            db.AppendTable()
            db.CreateIndex("addlist", "City", "", False)
            Assert.True(db.DoesIndexExist("addlist", "City"))

            db.Execute("INSERT INTO addlist (City) VALUES ('Regina')")
            ' Extra is added after the row exists, and its default 0 makes that row read 0.0.
            db.CreateFieldInTable("addlist", "Extra", ADOX.DataTypeEnum.adDouble, 8, False, 0)
            db.RemoveFieldFromTable("addlist", "City")
            Dim rs As ADODB.Recordset = db.OpenRecordSet("SELECT * FROM addlist")
            ' With City dropped, three columns remain, in creation order with Extra last.
            Assert.Equal({"iAddressID", "Valid", "Extra"}, rs.Fields.Cast(Of ADODB.Field).Select(Function(f) f.Name).ToArray())
            Assert.Equal(1, rs.Fields("iAddressID").Value)
            Assert.Equal("U", rs.Fields("Valid").Value)
            Assert.Equal(0.0, rs.Fields("Extra").Value)
            rs.Close()
        Finally
            ' Closed in Finally so the file is released even when an assertion fails.
            db.Close()
        End Try
    End Sub

End Class
