''' <summary>
''' The stand-in server of stubs/WebServices, started once for the test run on a free port of
''' 127.0.0.1, and the program's IADDRESS_SERVER setting pointed at it before the program's
''' Constants are first made.
''' </summary>
Public Module LocalServer
    Public ReadOnly Server As WebServices.StandInServer = StartServer()

    Private Function StartServer() As WebServices.StandInServer
        Dim s As New WebServices.StandInServer()
        s.Start(0)
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", s.Url)
        Return s
    End Function

    ' The requests ("path?form") that the server receives while the action runs.
    Public Function RequestsDuring(ByVal action As Action) As List(Of String)
        Dim received As New List(Of String)
        Dim record As WebServices.StandInServer.ReceivedEventHandler = Sub(r)
                                                                           SyncLock received
                                                                               received.Add(r)
                                                                           End SyncLock
                                                                       End Sub
        AddHandler Server.Received, record
        Try
            action()
        Finally
            RemoveHandler Server.Received, record
        End Try
        Return received
    End Function

    ' The user's key as the login keeps it (the program's refusal path removes it again).
    Public Sub SignIn(ByVal name As String)
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Flagship\iAddress\Registration")
            key.SetValue(name, ("tester@example.org" & ChrW(0) & "secret").EncryptCipher())
        End Using
    End Sub
End Module
