Imports Mono.Data.Sqlite

''' <summary>
''' What the program sets up before it starts the wizard: the settings database (built by jobWiz's
''' own Envset) and a small job database, an SQLite file in place of the Access job file.
''' </summary>
Public Module JobFixture
    Public Function PrepareSettings() As String
        ' Every server the code names is pointed at a local address where nothing answers.
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", "http://127.0.0.1:9/")
        Dim settings As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "iAddress", "data", "settings.prop")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(settings))
        Using env As New jobWiz.Envset(settings)
            env.CheckForUpdates()
        End Using
        Return settings
    End Function

    ''' <summary>The user's company as the settings keep it: the default customer (type I) and its Canada Post customer number (type A).</summary>
    Public Sub AddCompany(settings As String, name As String, number As String)
        Using cn As New SqliteConnection("Data Source=" & settings)
            cn.Open()
            Using cmd As New SqliteCommand("DELETE FROM wlcustomer WHERE wlcustomerid = 5; DELETE FROM wlcustomerlistmailinginfo WHERE wlcustomerid = 5;" &
                                           "INSERT INTO wlcustomer (wlcustomerid, xcustomerid, type, customername, city, prov, pc, country) VALUES (5, 5, 'I', @n, 'OTTAWA', 'ON', 'K1P 5G4', 'CA');" &
                                           "INSERT INTO wlcustomerlistmailinginfo (id, wlcustomerid, type, [value]) VALUES (51, 5, 'A', @v)", cn)
                cmd.Parameters.AddWithValue("@n", name)
                cmd.Parameters.AddWithValue("@v", number)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function CreateJobDatabase(folder As String) As String
        Dim file As String = IO.Path.Combine(folder, "job.mdb")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Using cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cmd As New SqliteCommand("CREATE TABLE addlist (ID INTEGER, NAME1 TEXT, [ADD] TEXT, ADD2 TEXT, CITY TEXT, PROV TEXT, PC TEXT)", cn)
                cmd.ExecuteNonQuery()
            End Using
            Dim rows()() As String = {
                New String() {"1", "Anne Roy", "100 RUE PRINCIPALE", "", "GATINEAU", "QC", "J8Y 3A1"},
                New String() {"2", "Paul Smith", "25 MAIN ST", "", "OTTAWA", "ON", "K1A 0B1"},
                New String() {"3", "Marie Tremblay", "12 AV DES PINS", "", "MONTREAL", "QC", "H2W 1R9"}}
            For Each r As String() In rows
                Using cmd As New SqliteCommand("INSERT INTO addlist VALUES (@id, @n, @a, @a2, @c, @p, @pc)", cn)
                    cmd.Parameters.AddWithValue("@id", CInt(r(0)))
                    cmd.Parameters.AddWithValue("@n", r(1))
                    cmd.Parameters.AddWithValue("@a", r(2))
                    cmd.Parameters.AddWithValue("@a2", r(3))
                    cmd.Parameters.AddWithValue("@c", r(4))
                    cmd.Parameters.AddWithValue("@p", r(5))
                    cmd.Parameters.AddWithValue("@pc", r(6))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return file
    End Function
End Module
