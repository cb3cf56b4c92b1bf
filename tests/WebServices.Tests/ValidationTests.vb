Imports Xunit

''' <summary>
''' The validation jobs (here EmailValidation.Process, as the menu starts it) check their
''' subscription before they send any record; the stand-in refuses every subscription.
''' </summary>
Public Class ValidationTests

    <Fact>
    Public Sub EmailValidationStopsAtItsSubscriptionCheckAndSendsNoRecord()
        LocalServer.SignIn("loggedInKey")
        Dim settings = GetType(iAddress.EmailValidation).Assembly.GetType("iAddress.modStartUp").GetField("iAddSettings").GetValue(Nothing)
        settings.quietMode = True
        Dim result As Boolean = True
        Dim received = LocalServer.RequestsDuring(
            Sub() result = New iAddress.EmailValidation().Process(New iAddress.EmailOptions With {.EmailColumnName = "EMAIL"}, False))

        Assert.False(result)
        Assert.Contains(received, Function(r) r.StartsWith("/SASWL/AccountWL?action=ALLSUB&"))
        Assert.DoesNotContain(received, Function(r) r.StartsWith("/HWS/"))
    End Sub

End Class
