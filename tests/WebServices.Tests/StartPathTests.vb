Imports Xunit

''' <summary>
''' The program's start (modStartUp.Main in iAddress64.exe, quiet mode) against the stand-in server:
''' it signs in with the last active user's key and stops on its own "not licensed" path when the
''' subscription check is refused.
''' </summary>
Public Class StartPathTests

    <Fact>
    Public Sub TheStartSignsInAndEndsOnTheNotLicensedPath()
        LocalServer.SignIn("lastactiveuser")
        Dim received = LocalServer.RequestsDuring(
            Sub()
                Dim start As New ProcessStartInfo("mono", "iAddress64.exe -quiet") With {
                    .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False}
                start.EnvironmentVariables("IADDRESS_SERVER") = LocalServer.Server.Url
                Using p As Process = Process.Start(start)
                    Assert.True(p.WaitForExit(120000))
                End Using
            End Sub)

        ' Sign-in, session, the cloud storage size (refused as any account request), then the
        ' subscription check, refused: the program ends there (RemoveLoggedInUserKey, End).
        Assert.Equal({"/SASWL/Security", "/SASWL/RemoteLogin", "/SASWL/SessionManagerDesktop", "/SASWL/AccountWL", "/SASWL/ClaimSubscription"},
                     received.Select(Function(r) r.Split("?"c)(0)).ToArray())
        Assert.StartsWith("/SASWL/ClaimSubscription?action=VALID&user=tester%40example.org", received.Last())
    End Sub

End Class
