' Tests the settings-file upgrade that Envset.CheckForUpdates runs. Each test writes the file
' directly through SQLite, lets the upgrade run on it inside a short-lived Envset, and reads the
' Version or GenericTemplate table back with a fresh connection. Connections are closed before and
' after the Envset is used, so the upgrade sees committed rows and the assertions see only what it
' wrote.
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>The settings file's updates, as the program runs them at each start (Envset.CheckForUpdates).</summary>
Public Class EnvsetTests
    <Fact>
    Public Sub UpdateFromVersion43RecordsVersion44AndKeepsTheTemplateSyncDate()
        Dim settings As String = JobFixture.PrepareSettings()
        Using cn As New SqliteConnection("Data Source=" & settings)
            cn.Open()
            ' Setting the stored version to 43 leaves only the step to 44 due. The sync date is
            ' written in the same statement, so its value afterwards shows whether that step left
            ' it alone.
            Using cmd As New SqliteCommand("UPDATE Version SET Version = 43, TemplateSyncDate = '2024-05-01 10:30:00'", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        Using env As New jobWiz.Envset(settings)
            env.CheckForUpdates()
        End Using

        Dim rows As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & settings)
            cn.Open()
            Using cmd As New SqliteCommand("SELECT Version, TemplateSyncDate FROM Version", cn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        ' CDate plus a minute-level format compares the date however the stored
                        ' value is laid out, and seconds are dropped from both sides.
                        rows.Add(CInt(rd.GetValue(0)) & "|" & CDate(rd.GetValue(1)).ToString("yyyy-MM-dd HH:mm"))
                    End While
                End Using
            End Using
        End Using
        Assert.Equal({"44|2024-05-01 10:30"}, rows.ToArray)
    End Sub

    <Fact>
    Public Sub UpdateFromAnOldFileKeepsOneCopyOfATemplateSavedUnderTheOldFormName()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "envset" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim settings As String = IO.Path.Combine(folder, "settings.prop")
        ' A new file has no version yet, so every update runs on it, as on a file of the first release.
        Using env As New jobWiz.Envset(settings)
        End Using
        Using cn As New SqliteConnection("Data Source=" & settings)
            cn.Open()
            ' The row uses the old form name frmLabelOptions. The assertion expects exactly one
            ' row for MINE, under FormLabelOptions, so both a rename that leaves the old row
            ' behind and a copy that is never renamed make the test fail.
            Using cmd As New SqliteCommand("INSERT INTO GenericTemplate (Templatename, Formname, Fieldname, theValue, type) VALUES ('MINE', 'frmLabelOptions', 'chkPathDefault', 'Y', 0)", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        Using env As New jobWiz.Envset(settings)
            env.CheckForUpdates()
        End Using

        Dim rows As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & settings)
            cn.Open()
            Using cmd As New SqliteCommand("SELECT Formname, Fieldname FROM GenericTemplate WHERE Templatename = 'MINE'", cn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        rows.Add(rd.GetString(0) & "|" & rd.GetString(1))
                    End While
                End Using
            End Using
        End Using
        Assert.Equal({"FormLabelOptions|chkPathDefault"}, rows.ToArray)
    End Sub
End Class
