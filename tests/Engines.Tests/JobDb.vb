' Builds throwaway SQLite job files for the tests and reads them back. NewJob runs a create
' statement and then each row statement on one connection, and returns the new file's path. Rows
' reopens that path and flattens each result row into pipe-joined text, so a test can compare
' whole rows as strings. PdfText runs pdftotext and returns what it prints.
Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>A small job database (an SQLite file, as the OleDb stand-in keeps a job) for the presort tests.</summary>
Friend Module JobDb

    Friend Function NewJob(createSql As String, rows As IEnumerable(Of String)) As String
        ' A new GUID folder on each call keeps repeated or parallel tests from sharing a job file.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "presort_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim work As String = Path.Combine(dir, "job.pjf64")
        Using c As New SqliteConnection("Data Source=" & work & ";Version=3;")
            c.Open()
            ' The create statement goes first so that the inserts find their table. An empty rows
            ' sequence leaves an empty table.
            For Each q As String In {createSql}.Concat(rows)
                Using cmd As New SqliteCommand(q, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return work
    End Function

    Friend Function Rows(work As String, query As String) As List(Of String)
        Dim result As New List(Of String)
        Using c As New SqliteConnection("Data Source=" & work & ";Version=3;")
            c.Open()
            ' A statement with no result set, such as an ALTER TABLE, reads no rows and returns an
            ' empty list.
            Using cmd As New SqliteCommand(query, c), r = cmd.ExecuteReader()
                While r.Read()
                    Dim v(r.FieldCount - 1) As Object
                    r.GetValues(v)
                    ' Null values join as empty text, so the columns 1, null, x read "1||x".
                    result.Add(String.Join("|", v))
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>The text of a printed report (a PDF), read back with pdftotext.</summary>
    Friend Function PdfText(pdf As String) As String
        ' The quotes keep a path with spaces as one argument, and "-" sends the text to standard
        ' output.
        Using pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return pdftotext.StandardOutput.ReadToEnd
        End Using
    End Function

End Module
