' Lets the user pick a job from a server list and save that job's output as a zip file. On load,
' the job list is fetched from the server and split into grid rows. The download button takes the
' first cell of the selected row as the job ID and writes the server's response to a file the user
' chooses.
Imports System.IO
Imports System.Globalization

Public Class FormWLDownload
    Private Sub FormWLDownload_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub FormWLDownload_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadDownloadList()
    End Sub
    ''' <summary>
    ''' Posts the user's credentials to the DownloadableJobs action, and the reply is one string
    ''' with jobs separated by '!'. Any exception is swallowed, which leaves jobEntries as Nothing;
    ''' the else branch then empties the grid and shows a failure message.
    ''' </summary>
    Private Sub LoadDownloadList()
        Dim jobEntries() As String = Nothing
        Try
            Using client As New WebClientEx()
                client.AddParameters(GetUserPasswordScodeArray)
                jobEntries = client.Post(C.SERVER_SASWL_URL(), "DownloadableJobs", client.GetParameters(), False, Nothing, Nothing).Split("!")
            End Using
        Catch ex As Exception
        End Try
        If jobEntries IsNot Nothing Then
            Dim jobList As New List(Of String)
            jobList.AddRange(jobEntries)
            loadJobGrid(jobList)
        Else
            loadJobGrid(Nothing)
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed to connect to server."), Lt("Failed"))
        End If
    End Sub
    ''' <summary>
    ''' Each entry is a '|'-separated row whose first field is the job ID that cmdDownload_Click
    ''' reads. Entries with fewer than two fields, such as an empty piece after the last '!', are
    ''' skipped.
    ''' </summary>
    Private Sub loadJobGrid(ByRef entries As List(Of String))
        Dim format As String = "yyyyMMddHHmmss"
        dgvWLJobInfo.Rows.Clear()
        If entries IsNot Nothing Then
            For Each entry As String In entries
                Dim data As String() = entry.Split("|")
                If data.Length > 1 Then
                    Dim dateVal As DateTime
                    ' Fields 2 and 3 arrive as 14-digit stamps in yyyyMMddHHmmss form and are
                    ' rewritten as yyyy-MM-dd HH:mm:ss for display. A stamp that fails to parse
                    ' leaves dateVal at DateTime's default value.
                    DateTime.TryParseExact(data(2), format, Nothing, DateTimeStyles.None, dateVal)
                    data(2) = dateVal.ToString("yyyy-MM-dd HH:mm:ss")

                    DateTime.TryParseExact(data(3), format, Nothing, DateTimeStyles.None, dateVal)
                    data(3) = dateVal.ToString("yyyy-MM-dd HH:mm:ss")
                    dgvWLJobInfo.Rows.Add(data)
                End If
            Next
        End If
    End Sub
    Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        If dgvWLJobInfo.SelectedRows.Count = 0 Then
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("No job selected"), Lt("Invalid"))
            Return
        End If

        Using downloadFile As New SaveFileDialog
            downloadFile.Filter = "Zip Files (*.zip)|*.zip"
            downloadFile.InitialDirectory = GetUserDownloadPath()
            If (DialogResult.OK = downloadFile.ShowDialog) Then
                SaveUserDownloadPath(StripFileName(downloadFile.FileName))
                ' downloadRemoteZip returns the saved path on success, or an empty string after it
                ' has shown its own error, so only a success reaches this message.
                If Not String.IsNullOrWhiteSpace(downloadRemoteZip(dgvWLJobInfo.SelectedRows(0).Cells(0).Value.ToString(), downloadFile.FileName)) Then
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("Output successfully downloaded."), Lt("Download Complete"))
                End If
            End If
        End Using
    End Sub
    Private Function downloadRemoteZip(ByRef jobID As String, ByRef filename As String) As String
        Try
            Using client As New WebClientEx
                client.DownloadFile(C.SERVER_SASWL_URL(), "DownloadRemoteZip", GetUserPasswordScode() + "&jobID=" + jobID, filename)
            End Using
        Catch ex As Exception
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("An error occurred on the server."), Lt("Server Error"))
            Return ""
        End Try

        ' A saved response whose text holds exactly one non-empty line is taken as a server
        ' message rather than a zip, and that line is shown to the user.
        If File.Exists(filename) Then
            Dim entries() As String = My.Computer.FileSystem.ReadAllText(filename).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            If entries.Length = 1 Then
                IAddressMessage(Nothing, MessageType.mtFatal, entries(0), Lt("Server Error"))
                Return ""
            End If

            Return filename
        Else
            IAddressMessage(Nothing, MessageType.mtFatal, Lt("The selected file no longer exists on the server."), Lt("Server Notification"))
            Return ""
        End If
    End Function
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Hide()
        Me.Close()
    End Sub
    Private Sub cmdReloadList_Click(sender As Object, e As EventArgs) Handles cmdReloadList.Click
        dgvWLJobInfo.Rows.Clear()
        ' The pause blocks the UI thread for 250 ms before the synchronous fetch runs again.
        System.Threading.Thread.Sleep(250)
        LoadDownloadList()
    End Sub
End Class
