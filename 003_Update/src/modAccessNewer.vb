' Decides whether a downloaded Access database should count as newer than the current one by
' comparing a change date and version string read from each file's VERSION table. The path-based
' overload reads the downloaded file and passes its values to the second overload, which reads the
' current file and calls the private overload that does the actual comparison. Whenever a VERSION
' table cannot be found, file timestamps decide instead.
Namespace Update
Module modAccessNewer
    Public Function isAccessFileDownloadedNewer(ByRef strDownloadedAccessFile As String, ByRef strCurrentAccessFile As String) As FileComparison

        ' A missing download is reported as older, so nothing replaces the current file.
        If Not IO.File.Exists(strDownloadedAccessFile) Then   'If the file does not exist 
            Return FileComparison.fcOlder
        End If

        ' With no current file, any existing download counts as newer.
        If Not IO.File.Exists(strCurrentAccessFile) Then   'If the file does not exist 
            Return FileComparison.fcNewer
        End If
        Dim strDownloadedVersion As String = ""
        Dim writeDateDownLoaded As DateTime = Nothing
        ' A True result does not guarantee the values are filled in, because an empty VERSION
        ' table still returns True.
        If GetVersionTableInformation(strDownloadedAccessFile, strDownloadedVersion, writeDateDownLoaded) Then
            Return isAccessFileDownloadedNewer(strDownloadedVersion, writeDateDownLoaded, strCurrentAccessFile)
        Else
            ' Without a VERSION table in the download, full file timestamps are compared,
            ' including the time of day.
            Dim downloadedFileDate As DateTime = FileDateTime(strDownloadedAccessFile)
            Dim writeDateCurrent As DateTime = FileDateTime(strCurrentAccessFile)
            If downloadedFileDate = writeDateCurrent Then
                Return FileComparison.fcEquivalent
            ElseIf downloadedFileDate > writeDateCurrent Then
                Return FileComparison.fcNewer
            Else
                Return FileComparison.fcOlder
            End If
        End If

    End Function


    ''' <summary>
    ''' Takes the downloaded file's values directly, so a caller that already holds them skips
    ''' reopening the downloaded database.
    ''' </summary>
    Public Function isAccessFileDownloadedNewer(ByVal downloadedVersion As String, ByVal downloadedDate As Date, ByVal strCurrentAccessFile As String) As FileComparison

        If Not IO.File.Exists(strCurrentAccessFile) Then   'If the file does not exist 
            Return FileComparison.fcNewer
        End If
        Dim strCurrentVersion As String = ""
        Dim writeDateCurrent As DateTime = Nothing
        If GetVersionTableInformation(strCurrentAccessFile, strCurrentVersion, writeDateCurrent) Then
            Return isAccessFileDownloadedNewer(downloadedVersion, downloadedDate, strCurrentVersion, writeDateCurrent)
        Else
            Dim currentFileDate As DateTime
            currentFileDate = FileDateTime(strCurrentAccessFile)
            ' Unlike the path-based fallback, this compares only the calendar day of each
            ' timestamp.
            If downloadedDate.Date = currentFileDate.Date Then
                Return FileComparison.fcEquivalent
            ElseIf downloadedDate.Date > currentFileDate.Date Then
                Return FileComparison.fcNewer
            Else
                Return FileComparison.fcOlder
            End If
        End If

    End Function

    Private Function isAccessFileDownloadedNewer(ByVal downloadedVersion As String,
                                                 ByVal downloadedDate As Date,
                                                 ByVal currentVersion As String,
                                                 ByVal currentDate As DateTime) As FileComparison

        Try
            ' The change day decides first, and the version strings are consulted only when both
            ' days match.
            If downloadedDate.Date > currentDate.Date Then
                Return FileComparison.fcNewer
            ElseIf downloadedDate.Date = currentDate.Date Then
                If String.IsNullOrWhiteSpace(downloadedVersion) OrElse downloadedVersion.Equals("0.0.0.0") Then
                    Return FileComparison.fcOlder
                End If

                If String.IsNullOrWhiteSpace(currentVersion) Then
                    Return FileComparison.fcNewer
                End If

                If downloadedVersion.Equals(currentVersion) Then
                    Return FileComparison.fcEquivalent
                ElseIf CompareVersion(currentVersion, downloadedVersion) Then
                    Return FileComparison.fcNewer
                Else
                    Return FileComparison.fcOlder
                End If
            Else
                Return FileComparison.fcOlder
            End If
        Catch ex As Exception
            ' Any exception is logged and execution falls through to the fcOlder result below.
            D.FileLog(C.DOWNLOAD_APP_LOG, "Exception:" & ex.Message)
        End Try
        Return FileComparison.fcOlder

    End Function

    Public Function GetVersionTableInformation(ByRef accessFileName As String, ByRef version As String, ByRef dateChange As DateTime) As Boolean
        ' The database is opened read-only as an Access 2000 file and is disposed when the Using
        ' block ends.
        Using db As DBOLE = New DBOLE(accessFileName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<database-password>")
            If Not db.DoesTableExist("VERSION") Then
                Return False
            End If

            Dim dt As DataTable = db.GetDataTable("SELECT Version, DataChange from VERSION")
            ' When the table has no rows, version and dateChange keep whatever values the caller
            ' passed in.
            If dt.Rows.Count > 0 Then
                version = dt.Rows(0).Item("Version").ToString()
                dateChange = GetDateFromStandardDate(dt.Rows(0).Item("DataChange").ToString())
            End If

        End Using
        Return True
    End Function

End Module
End Namespace
