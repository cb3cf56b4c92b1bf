' Runs the updater executable under Mono as a child process with its own HOME and TMPDIR, lays out
' downloaded and installed files with chosen timestamps and versions, and checks which files it
' replaces, which it keeps and what its log says. NewRoot has to run first, because it makes the
' folders that RunUpdater's environment points into; WriteFile and WriteVersionedData then place
' files under them. Data files are SQLite files holding a VERSION table, so a test can give a file
' a version that disagrees with its date.
Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

Public Class UpdaterTests

    ''' <summary>
    ''' Runs FIADDUPD64.exe with a HOME and TMPDIR of its own under root: the updates folder is then
    ''' root/tmp/iAddressUpdate and $(DATA) is root/home/.config/iAddress/data. Returns the updater's log.
    ''' </summary>
    Private Shared Function RunUpdater(root As String, args As String) As String
        ' The executable is looked up next to the test assembly, so the build must copy it there.
        Dim exe As String = Path.Combine(Path.GetDirectoryName(GetType(UpdaterTests).Assembly.Location), "FIADDUPD64.exe")
        ' The path is quoted so a temp folder with spaces stays one argument; UseShellExecute must
        ' be False for the EnvironmentVariables below to reach the child.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False, .WorkingDirectory = root}
        psi.EnvironmentVariables("HOME") = Path.Combine(root, "home")
        psi.EnvironmentVariables("TMPDIR") = Path.Combine(root, "tmp")
        ' The tests read the log this variable is set for; with no log, RunUpdater returns "" and
        ' every Contains check fails.
        psi.EnvironmentVariables("IADDRESSWRITELOG") = "1"
        ' With the XDG variables removed, config and data folders fall back to paths under the
        ' HOME set above instead of the caller's own.
        psi.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        psi.EnvironmentVariables.Remove("XDG_DATA_HOME")
        Using p As Process = Process.Start(psi)
            ' A hang fails the test after 120000 ms instead of blocking the run.
            Assert.True(p.WaitForExit(120000), "the updater did not finish")
        End Using
        ' The log is expected under the TMPDIR set above.
        Dim log As String = Path.Combine(root, "tmp", "iAddressLog", "FIADDUDP.log")
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    Private Shared Function NewRoot() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "UpdateTests_" & Guid.NewGuid().ToString("N"))
        ' The data folder is the $(DATA) destination and the updates folder holds each test's
        ' download subfolder.
        Directory.CreateDirectory(Path.Combine(root, "home", ".config", "iAddress", "data"))
        Directory.CreateDirectory(Path.Combine(root, "tmp", "iAddressUpdate"))
        Return root
    End Function

    Private Shared Sub WriteFile(fileName As String, text As String, stamp As Date)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        File.WriteAllText(fileName, text)
        ' The stamp is set after writing, because writing the text resets the last-write time.
        File.SetLastWriteTime(fileName, stamp)
    End Sub

    ''' <summary>An Access data file (an SQLite file at that path, as the OleDb stand-in reads it) with a Version table.</summary>
    Private Shared Sub WriteVersionedData(fileName As String, version As String, dataChange As String)
        ' Opening the connection creates the SQLite file when it does not exist yet.
        Using cn As New SqliteConnection("Data Source=" & fileName)
            cn.Open()
            ' Both statements run in one command; the parameters keep the version and date as
            ' text.
            Using cmd As New SqliteCommand("CREATE TABLE VERSION (Version TEXT, DataChange TEXT); INSERT INTO VERSION VALUES (@v, @d)", cn)
                cmd.Parameters.AddWithValue("@v", version)
                cmd.Parameters.AddWithValue("@d", dataChange)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function ReadVersion(fileName As String) As String
        Using cn As New SqliteConnection("Data Source=" & fileName)
            cn.Open()
            Using cmd As New SqliteCommand("SELECT Version FROM VERSION", cn)
                ' Reads the first row's Version; a file without the table makes the query throw.
                Return CStr(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    <Fact>
    Public Sub SilentUpdateCopiesNewerFilesKeepsNewerTargetsAndReportsIt()
        Dim root As String = NewRoot()
        Dim src As String = Path.Combine(root, "tmp", "iAddressUpdate", "upd1")
        Dim data As String = Path.Combine(root, "home", ".config", "iAddress", "data")
        ' Both downloads carry a later file time than their installed copies, so only the dates
        ' listed in datalist.tab tell them apart.
        WriteFile(Path.Combine(src, "newer.txt"), "downloaded", #1/1/2024#)
        WriteFile(Path.Combine(src, "older.txt"), "downloaded", #1/1/2024#)
        WriteFile(Path.Combine(data, "newer.txt"), "installed", #1/1/2020#)
        WriteFile(Path.Combine(data, "older.txt"), "installed", #1/1/2020#)
        WriteVersionedData(Path.Combine(src, "zip.mdb"), "2.0.0.0", "2030-01-01")
        WriteVersionedData(Path.Combine(data, "zip.mdb"), "1.0.0.0", "2020-01-01")
        WriteVersionedData(Path.Combine(src, "old.mdb"), "1.0.0.0", "2019-01-01")
        WriteVersionedData(Path.Combine(data, "old.mdb"), "3.0.0.0", "2021-01-01")
        File.WriteAllText(Path.Combine(src, "datalist.tab"),
            "# name" & vbTab & "destination" & vbTab & "version" & vbTab & "date" & vbLf &
            "newer.txt" & vbTab & "$(DATA)" & vbTab & vbTab & "2030-01-01" & vbLf &
            "older.txt" & vbTab & "$(DATA)" & vbTab & vbTab & "2000-01-01" & vbLf &
            "zip.mdb" & vbTab & "$(DATA)" & vbLf &
            "old.mdb" & vbTab & "$(DATA)" & vbLf)

        ' /s runs without any window waiting for a click, and /d names the download subfolder
        ' under the updates folder.
        Dim log As String = RunUpdater(root, "/s /d upd1")

        Assert.Equal("downloaded", File.ReadAllText(Path.Combine(data, "newer.txt")))
        Assert.Equal("installed", File.ReadAllText(Path.Combine(data, "older.txt")))
        Assert.Equal("2.0.0.0", ReadVersion(Path.Combine(data, "zip.mdb")))
        Assert.Equal("3.0.0.0", ReadVersion(Path.Combine(data, "old.mdb")))
        Assert.Contains("Updated: " & Path.Combine(data, "newer.txt"), log)
        Assert.Contains("Kept (the installed file is newer): " & Path.Combine(data, "older.txt"), log)
        ' Two replaced (newer.txt, zip.mdb) and two kept (older.txt, old.mdb).
        Assert.Contains("Update complete: 2 updated, 2 kept", log)
    End Sub

    <Theory>
    <InlineData("1.0.0.0")>
    <InlineData("1.0.1")>
    Public Sub SilentUpdateKeepsAnInstalledFileOfHigherVersionThoughTheDownloadIsDatedLater(listed As String)
        Dim root As String = NewRoot()
        Dim src As String = Path.Combine(root, "tmp", "iAddressUpdate", "upd3")
        Dim data As String = Path.Combine(root, "home", ".config", "iAddress", "data")
        ' The installed file reports file version 1.0.61.0; the download is listed as 1.0.0.0, or as 1.0.1 in three parts.
        Dim installed As String = Path.Combine(data, "engine.dll")
        ' A real assembly is copied so the installed file carries a file version; the download is
        ' plain text with none.
        File.Copy(GetType(SqliteConnection).Assembly.Location, installed)
        File.SetLastWriteTime(installed, #1/1/2020#)
        WriteFile(Path.Combine(src, "engine.dll"), "downloaded", #1/1/2024#)
        File.WriteAllText(Path.Combine(src, "datalist.tab"), "engine.dll" & vbTab & "$(DATA)" & vbTab & listed & vbTab & "2030-01-01" & vbLf)

        Dim log As String = RunUpdater(root, "/s /d upd3")

        ' The installed file is binary, so any content other than "downloaded" shows it was kept.
        Assert.NotEqual("downloaded", File.ReadAllText(installed))
        Assert.Contains("Kept (the installed file is newer): " & installed, log)
    End Sub

    ''' <summary>
    ''' Neither file has a VERSION table, so only their times differ: the same day, 8 AM installed
    ''' against 8 PM downloaded.
    ''' </summary>
    <Fact>
    Public Sub SilentUpdateReplacesADataFileWithoutVersionTableByOneWrittenLaterThatDay()
        Dim root As String = NewRoot()
        Dim src As String = Path.Combine(root, "tmp", "iAddressUpdate", "upd4")
        Dim data As String = Path.Combine(root, "home", ".config", "iAddress", "data")
        For Each folder As String In {src, data}
            Directory.CreateDirectory(folder)
            Dim fileName As String = Path.Combine(folder, "plain.mdb")
            Using cn As New SqliteConnection("Data Source=" & fileName)
                cn.Open()
                ' Each file's row holds its folder's name, so the two files differ in content.
                Using cmd As New SqliteCommand("CREATE TABLE T (Name TEXT); INSERT INTO T VALUES ('" & Path.GetFileName(folder) & "')", cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
        File.SetLastWriteTime(Path.Combine(data, "plain.mdb"), #1/1/2024 8:00:00 AM#)
        File.SetLastWriteTime(Path.Combine(src, "plain.mdb"), #1/1/2024 8:00:00 PM#)
        ' The row lists no version or date, so nothing in the list stands in the way of the time
        ' comparison.
        File.WriteAllText(Path.Combine(src, "datalist.tab"), "plain.mdb" & vbTab & "$(DATA)" & vbLf)

        Dim log As String = RunUpdater(root, "/s /d upd4")

        Assert.Contains("Updated: " & Path.Combine(data, "plain.mdb"), log)
    End Sub

    <Fact>
    Public Sub SortOptionsFileValuesSettingIsReadFromItsOwnValue()
        ' The getter passes only if it reads this exact value name under this key and takes "TRUE"
        ' as true.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options\us", "Do_Get_File_Values_Form_US_Sort_Options", "TRUE")
        Assert.True(modUSSettings.GetDoGetValuesFromFileFormUsSortOptions())
    End Sub

    <Fact>
    Public Sub SwitchesSilentMinimalRelaunchAndFolderAreRead()
        Dim root As String = NewRoot()
        Dim app As String = Path.Combine(root, "app")
        Dim src As String = Path.Combine(root, "tmp", "iAddressUpdate", "upd2")
        ' The install folder iAddress saved in its settings cache (its own regCache file).
        WriteFile(Path.Combine(root, "home", ".local", "share", "iAddress", "regCache.properties"),
                  "HKEY_LOCAL_MACHINE\SOFTWARE\Flagship\iAddress" & Path.DirectorySeparatorChar & "Path64=" & app & vbLf, Now)
        ' The program that /r starts again: a script that leaves a mark.
        WriteFile(Path.Combine(app, "iAddress64.exe"), "#!/bin/sh" & vbLf & "echo started > """ & Path.Combine(app, "started.txt") & """" & vbLf, Now)
        ' The script must be executable or /r cannot start it.
        Process.Start("chmod", "+x """ & Path.Combine(app, "iAddress64.exe") & """").WaitForExit()
        WriteFile(Path.Combine(src, "readme.txt"), "new readme", Now)
        ' A same-named file at the top of the updates folder must be ignored, since /d makes upd2
        ' the only source.
        WriteFile(Path.Combine(root, "tmp", "iAddressUpdate", "readme.txt"), "not this one", Now)
        ' update.lst lists the files to copy; readme.txt must land in the install folder read from
        ' regCache.properties.
        File.WriteAllText(Path.Combine(src, "update.lst"), "readme.txt" & vbLf)

        ' /s wins over /p: no window waits for a click, the update runs and the program is restarted.
        Dim log As String = RunUpdater(root, "/s /p /r /d upd2")

        ' The log records the arguments exactly as given.
        Assert.Contains("Command Prompt=/s /p /r /d upd2", log)
        Assert.Equal("new readme", File.ReadAllText(Path.Combine(app, "readme.txt")))
        Dim started As String = Path.Combine(app, "started.txt")
        Dim waited As Integer = 0
        ' The restarted program runs on its own, so the test polls every 200 ms for up to 30000 ms
        ' instead of waiting a fixed time.
        Do While Not File.Exists(started) AndAlso waited < 30000
            Threading.Thread.Sleep(200)
            waited += 200
        Loop
        Assert.True(File.Exists(started), "/r did not start the program again")
    End Sub

End Class
