Imports System.IO

Namespace Update
''' <summary>
''' The updater's main window. RunUpdate installs the files that the downloader left in the
''' updates folder (C.UPDATES_DIR, or the folder given with /d) and lists what it did.
'''
''' The lists in that folder (written by the downloader):
''' - updates.tab (program files) and datalist.tab (data files): one file a line, fields separated
'''   by tabs: name, destination, version, date [, registration]. The destination is a token such as
'''   $(AppPath) or $(DATA), optionally followed by \subfolder (see GetActualPath). A blank version
'''   or 0.0.0.0 means none; the date is yyyy-MM-dd, blank for the downloaded file's own date. The
'''   registration field, $(DLLSelfRegister) or $(TLBRegister), registers the file once copied.
'''   Blank lines and lines that start with # are skipped.
''' - update.lst: the names of the downloaded files to install, one a line. When it is there, only
'''   those files are installed (a name that neither .tab list holds goes to $(AppPath)); without it
'''   every file of the two .tab lists found in the folder is.
''' A downloaded file replaces the installed one only when it is newer: an Access database (.mdb,
''' .accdb) by the Version table (isAccessFileDownloadedNewer), any other file by its version, else
''' its date (SourceFileIsNewer).
''' </summary>
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Const LOG_FILE As String = "FIADDUDP.log"

    Private Structure UpdateEntry
        Dim FileName As String
        Dim Destination As String
        Dim Version As String
        Dim FileDate As String
        Dim Register As String
    End Structure

    ''' <summary>Files installed by the last RunUpdate.</summary>
    Public CopiedCount As Integer
    ''' <summary>Files left as they were by the last RunUpdate (installed copy newer or the same).</summary>
    Public KeptCount As Integer

    Private Sub frmMain_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        lblStatus.Text = Lt("Click Update to install the downloaded updates from") & " " & UpdateSourceDir()
    End Sub

    Public Sub CmdUpdate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdUpdate.Click
        cmdUpdate.Enabled = False
        cmdClose.Enabled = False
        Try
            RunUpdate()
        Finally
            cmdClose.Enabled = True
        End Try
    End Sub

    Private Sub CmdAbout_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAbout.Click
        Using about As New frmAbout
            about.ShowDialog(Me)
        End Using
    End Sub

    Private Sub CmdClose_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The folder the updates are read from: gstrDestinationDir, or the folder /d names (a name
    ''' inside gstrDestinationDir, or a full path).
    ''' </summary>
    Public Function UpdateSourceDir() As String
        If String.IsNullOrWhiteSpace(whichDir) Then Return AddDirSep(gstrDestinationDir)
        If Path.IsPathRooted(whichDir) Then Return AddDirSep(whichDir)
        Return AddDirSep(AddDirSep(gstrDestinationDir) & whichDir)
    End Function

    ''' <summary>
    ''' Installs the downloaded files listed in the updates folder, showing progress, and lists one
    ''' line per file: updated, kept or missing.
    ''' </summary>
    Public Sub RunUpdate()
        Dim sourceDir As String = UpdateSourceDir()
        CopiedCount = 0
        KeptCount = 0
        lstResults.Items.Clear()
        D.FileLog(LOG_FILE, "RunUpdate from " & sourceDir)

        Dim entries As List(Of UpdateEntry) = ReadUpdateLists(sourceDir)
        If entries.Count = 0 Then
            Report(Lt("No updates to install in") & " " & sourceDir)
            lblStatus.Text = Lt("No updates to install.")
            Exit Sub
        End If

        pbProgress.Minimum = 0
        pbProgress.Maximum = entries.Count
        pbProgress.Value = 0
        For Each entry As UpdateEntry In entries
            lblStatus.Text = Lt("Installing") & " " & entry.FileName
            Application.DoEvents()
            Try
                ApplyEntry(sourceDir, entry)
            Catch ex As Exception
                Report(Lt("Failed:") & " " & entry.FileName & " (" & ex.Message & ")")
                D.FileLog(LOG_FILE, ex, "RunUpdate " & entry.FileName)
            End Try
            pbProgress.Value += 1
        Next
        lblStatus.Text = Lt("Update complete:") & " " & CopiedCount & " " & Lt("updated") & ", " & KeptCount & " " & Lt("kept")
        Report(lblStatus.Text)
    End Sub

    Private Sub ApplyEntry(ByVal sourceDir As String, ByVal entry As UpdateEntry)
        Dim sourceFile As String = sourceDir & entry.FileName
        If Not File.Exists(sourceFile) Then
            Report(Lt("Missing in the download:") & " " & entry.FileName)
            Exit Sub
        End If

        Dim target As String = GetActualPath(entry.FileName, entry.Destination)
        Dim targetDir As String = AddDirSep(Path.GetDirectoryName(target))
        Dim targetName As String = Path.GetFileName(target)

        Dim comparison As FileComparison
        Dim extension As String = StripButExtension(entry.FileName).ToLowerInvariant()
        If extension = ".mdb" OrElse extension = ".accdb" Then
            comparison = isAccessFileDownloadedNewer(sourceFile, target)
        Else
            Dim sourceDate As Date = GetDateFromStandardDate(entry.FileDate)
            If sourceDate = New Date(0) Then sourceDate = FileDateTime(sourceFile)
            comparison = SourceFileIsNewer(entry.Version, sourceDate, targetName, targetDir)
        End If

        Select Case comparison
            Case FileComparison.fcNewer
                If targetDir <> "" AndAlso Not Directory.Exists(targetDir) Then Directory.CreateDirectory(targetDir)
                File.Copy(sourceFile, target, True)
                CopiedCount += 1
                Report(Lt("Updated:") & " " & target)
                If Not String.IsNullOrWhiteSpace(entry.Register) Then RegisterFile(target, entry.Register)
            Case FileComparison.fcEquivalent
                KeptCount += 1
                Report(Lt("Unchanged:") & " " & target)
            Case Else
                KeptCount += 1
                Report(Lt("Kept (the installed file is newer):") & " " & target)
        End Select
    End Sub

    ''' <summary>
    ''' Registers a copied COM file through the setup toolkit (vb6stkit.dll), which only Windows has.
    ''' </summary>
    Private Sub RegisterFile(ByVal target As String, ByVal how As String)
        Try
            Dim result As Short
            Select Case how.Trim.ToUpperInvariant()
                Case "$(DLLSELFREGISTER)"
                    result = DLLSelfRegister(target)
                Case "$(TLBREGISTER)"
                    result = RegisterTLB(target)
                Case Else
                    Exit Sub
            End Select
            If result <> 0 Then Report(Lt("Registration failed:") & " " & target)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Report(Lt("Not registered (vb6stkit.dll is not available):") & " " & target)
        End Try
    End Sub

    ''' <summary>
    ''' The files to install: the rows of updates.tab and datalist.tab, limited to the names in
    ''' update.lst when that list is there.
    ''' </summary>
    Private Function ReadUpdateLists(ByVal sourceDir As String) As List(Of UpdateEntry)
        Dim rows As New List(Of UpdateEntry)
        ReadTabList(sourceDir & UPDATE_FILENAME_TAB, rows)
        ReadTabList(sourceDir & DATA_LIST, rows)

        Dim listFile As String = sourceDir & UPDATE_LIST
        If Not File.Exists(listFile) Then
            Return rows.FindAll(Function(r) File.Exists(sourceDir & r.FileName))
        End If

        Dim selected As New List(Of UpdateEntry)
        For Each line As String In File.ReadAllLines(listFile)
            Dim name As String = line.Trim()
            If name = "" OrElse name.StartsWith("#") Then Continue For
            Dim found As Integer = rows.FindIndex(Function(r) String.Equals(r.FileName, name, StringComparison.OrdinalIgnoreCase))
            If found >= 0 Then
                selected.Add(rows(found))
            Else
                selected.Add(New UpdateEntry With {.FileName = name, .Destination = gstrAPPDEST, .Version = "", .FileDate = "", .Register = ""})
            End If
        Next
        Return selected
    End Function

    Private Sub ReadTabList(ByVal listFile As String, ByVal rows As List(Of UpdateEntry))
        If Not File.Exists(listFile) Then Exit Sub
        For Each line As String In File.ReadAllLines(listFile)
            If line.Trim() = "" OrElse line.TrimStart().StartsWith("#") Then Continue For
            Dim fields() As String = line.Split(ControlChars.Tab)
            Dim entry As New UpdateEntry
            entry.FileName = fields(0).Trim()
            entry.Destination = If(fields.Length > 1 AndAlso fields(1).Trim() <> "", fields(1).Trim(), gstrAPPDEST)
            entry.Version = If(fields.Length > 2, fields(2).Trim(), "")
            entry.FileDate = If(fields.Length > 3, fields(3).Trim(), "")
            entry.Register = If(fields.Length > 4, fields(4).Trim(), "")
            If entry.FileName <> "" Then rows.Add(entry)
        Next
    End Sub

    Private Sub Report(ByVal line As String)
        lstResults.Items.Add(line)
        lstResults.TopIndex = lstResults.Items.Count - 1
        D.FileLog(LOG_FILE, line)
    End Sub

End Class
End Namespace
