''' <summary>
''' Opens web pages in the system's default handler and reads cloud storage usage from a server.
''' LaunchBrowser adds a scheme to bare addresses and reports launch failures. LaunchBrowserWithPost
''' writes a self-submitting HTML form to a temp file, opens it, then deletes it.
''' LoadCloudStorageValues posts an account request and turns a "used|total" kilobyte reply into
''' megabytes.
''' </summary>
Module modWebUtils

    Public Sub LaunchBrowserDMM()
        Dim site As String = "http://pe.usps.gov/text/dmm300/dmm300_landing.htm"
        LaunchBrowser(site)
    End Sub

    Public Sub LaunchBrowser(ByRef website As String)
        Try

            ' The prefix is added only when the text starts with neither "http" nor "file:" and
            ' has no ":\" at position 2, as in a drive path like C:\. Matching ignores case, and
            ' because website is ByRef the caller's variable changes too.
            If (InStr(1, website, "http", CompareMethod.Text) <> 1) And _
                (InStr(1, website, ":\", CompareMethod.Text) <> 2) And _
                (InStr(1, website, "file:", CompareMethod.Text) <> 1) Then
                website = Le("http://") + website
            End If

            System.Diagnostics.Process.Start(website)

        Catch e As Exception
            IAddressMessageException(e, MessageType.mtFatal, Le("IADD:2218") + Environment.NewLine + Lt("Webbrowser failed to launch"), Lt("Webbrowser failed to launch"))
        End Try
    End Sub

    Public Sub LaunchBrowserWithPost(ByVal website As String, ByVal parameters As Dictionary(Of String, String))
        Dim postForm As String = $"
        <form id=""f"" method=""POST"" action=""{System.Net.WebUtility.HtmlEncode(website)}"">"

        For Each parameter In parameters
            ' Keys and values are HTML-encoded so quotes or angle brackets cannot break the
            ' attribute markup.
            postForm &= $"<input type=""hidden"" name=""{System.Net.WebUtility.HtmlEncode(parameter.Key)}"" value=""{System.Net.WebUtility.HtmlEncode(parameter.Value)}"" />"
        Next

        postForm &= "</form><script>document.getElementById('f').submit();</script>"

        Dim tempFile As String = iAddress.modStandardUtils.GenerateUniqueFileName(IO.Path.GetTempPath, ".html")
        IO.File.WriteAllText(tempFile, postForm)

        Process.Start(tempFile)
        ' This blocks the calling thread for five seconds, leaving the handler time to read the
        ' file before it is deleted.
        Threading.Thread.Sleep(5000)
        IO.File.Delete(tempFile)
    End Sub


    Public Sub LoadCloudStorageValues(ByRef dataUsedMB As Integer, ByRef dataTotalMB As Integer)
        Try
            Dim result As String

            Using client As New iAddress.WebClientEx
                client.AddParameters({"action=SIZEKB"}, GetUserPasswordScodeArray())
                result = client.Post(C.SERVER_SASWL_URL, "AccountWL", client.GetParameters, False)

                Dim kbArray() As String = result.Split("|"c)

                ' A reply without exactly two fields gives 0/0, and a non-numeric field makes
                ' Integer.Parse throw, which the catch also turns into 0/0. For example,
                ' "1500|10240" gives 2 and 10.
                If kbArray.Length <> 2 Then
                    dataUsedMB = 0
                    dataTotalMB = 0
                Else
                    ' Convert kilobytes to megabytes (1 MB = 1024 KB) with ceiling rounding.
                    dataUsedMB = CInt(Math.Ceiling(Integer.Parse(kbArray(0)) / 1024))
                    dataTotalMB = CInt(Math.Ceiling(Integer.Parse(kbArray(1)) / 1024))
                End If
            End Using
        Catch ex As Exception
            dataUsedMB = 0
            dataTotalMB = 0
        End Try

    End Sub


End Module
