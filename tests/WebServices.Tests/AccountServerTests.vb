' Signs in with a key before each test, since xUnit builds a new instance for every test and so
' runs the constructor each time. It then checks that product checks and subscription claims are
' refused, and that a customer saved through Customer.UpdateCustomer lands in the wlcustomer table
' of the settings SQLite file and reads back by name.
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The account server's requests as the wizard's own code (jobWiz's Subscription and Customer)
''' sends them, against the stand-in server.
''' </summary>
Public Class AccountServerTests

    Public Sub New()
        LocalServer.SignIn("loggedInKey")
    End Sub

    <Fact>
    Public Sub ProductChecksAndClaimsAreRefused()
        Assert.False(jobWiz.Subscription.VerifyAnyiAddressProduct())
        Assert.Equal(WebServices.StandInServer.NOT_LICENSED, jobWiz.Subscription.ClaimSubscription(91))
    End Sub

    <Fact>
    Public Sub ACustomerSavedOnTheServerComesBackIntoTheSettingsCache()
        Dim settings As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "iAddress", "data", "settings.prop")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(settings))
        ' The settings file is opened through Envset and CheckForUpdates before any customer is
        ' saved into it.
        Using env As New jobWiz.Envset(settings)
            env.CheckForUpdates()
        End Using

        Dim c As New jobWiz.Customer()
        c.jsonCustomer.customername = "NORTHWIND MAILING"
        c.jsonCustomer.city = "OTTAWA"
        ' The test expects an empty string back from the save.
        Assert.Equal("", c.UpdateCustomer())

        Using cn As New SqliteConnection("Data Source=" & settings)
            cn.Open()
            Using cmd As New SqliteCommand("SELECT wlcustomerid FROM wlcustomer WHERE customername = 'NORTHWIND MAILING'", cn)
                Assert.True(CInt(cmd.ExecuteScalar()) > 0)
            End Using
            Assert.Equal("OTTAWA", New jobWiz.Customer("NORTHWIND MAILING").City)
            ' The row is deleted so the next run starts without it; the ID check above only shows
            ' that a row was made.
            Using cmd As New SqliteCommand("DELETE FROM wlcustomer WHERE customername = 'NORTHWIND MAILING'", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
