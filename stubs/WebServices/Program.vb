' Start command of the stand-in for the program's web services (see StandInServer.vb):
'   mono WebServices.exe [port]
' The port is the first argument, else IADDRESS_SERVER_PORT, else 8123. Point the program at it with
' IADDRESS_SERVER=http://127.0.0.1:<port>. It serves until the process is ended (Ctrl+C, kill).
Module Program

    Sub Main(ByVal args As String())
        Dim port As Integer = 8123
        Dim setting As String = If(args.Length > 0, args(0), Environment.GetEnvironmentVariable("IADDRESS_SERVER_PORT"))
        If Not String.IsNullOrWhiteSpace(setting) Then port = CInt(setting)
        Using server As New StandInServer()
            AddHandler server.Received, Sub(request) Console.WriteLine(Now.ToString("HH:mm:ss ") & request)
            server.Start(port)
            Console.WriteLine("Stand-in web services on " & server.Url & " (IADDRESS_SERVER=" & server.Url & ")")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub

End Module
