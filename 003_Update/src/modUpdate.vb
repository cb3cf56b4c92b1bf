Namespace Update
''' <summary>
''' The updater's shared state and the closing of the running program, which modMain uses.
''' </summary>
Module modUpdate

    ''' <summary>The folder the downloader puts the updates in (C.UPDATES_DIR); /d names a folder inside it.</summary>
    Public gstrDestinationDir As String

    ''' <summary>The updater's language (see clsLanguage), made at the start of Main.</summary>
    Public message As clsLanguage

    ''' <summary>
    ''' Closes every running copy of the program named exeName (a file name such as "iAddress64.exe"):
    ''' asks its main window to close, waits up to ten seconds, and ends the process if it is still
    ''' running. The updater itself is never closed.
    ''' </summary>
    Public Sub CloseProcess(ByVal exeName As String)
        Dim ownId As Integer = Process.GetCurrentProcess().Id
        For Each running As Process In Process.GetProcessesByName(StripPathAndExtension(exeName))
            Try
                If running.Id = ownId Then Continue For
                D.FileLog("FIADDUDP.log", "Closing " & exeName & " (process " & running.Id & ")")
                If Not running.CloseMainWindow() OrElse Not running.WaitForExit(10000) Then
                    running.Kill()
                    running.WaitForExit(5000)
                End If
            Catch ex As Exception
                D.FileLog("FIADDUDP.log", ex, "CloseProcess " & exeName)
            Finally
                running.Dispose()
            End Try
        Next
    End Sub

End Module
End Namespace
