''' <summary>
''' The stand-in server of stubs/WebServices, started once for the test run on a free port of
''' 127.0.0.1, and the program's IADDRESS_SERVER setting pointed at it before the program's
''' Constants are first made. The signed-in user's key is kept in the registry, as the login does.
''' </summary>
Public Module LocalServer
    Public ReadOnly Server As WebServices.StandInServer = StartServer()

    Private Function StartServer() As WebServices.StandInServer
        Dim s As New WebServices.StandInServer()
        s.Start(0)
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", s.Url)
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Flagship\iAddress\Registration").
            SetValue("loggedInKey", ("tester@example.org" & ChrW(0) & "secret").EncryptCipher())
        Return s
    End Function
End Module
