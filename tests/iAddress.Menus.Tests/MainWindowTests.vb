Imports System.IO
Imports System.Windows.Forms
Imports iAddress
Imports Xunit

''' <summary>
''' The main window as the program opens it behind the licence gate for a signed-in new user (a
''' fresh registry: no check for updates recorded yet), its keep-alive and its e-mail support, with
''' the program's web services pointed at the stand-in server of stubs/WebServices; and a customer
''' added from Company Information against that server.
''' </summary>
Public Class MainWindowTests
    Inherits MenuJob

    Private ReadOnly server As New WebServices.StandInServer()
    Private ReadOnly received As New List(Of String)
    Private ReadOnly services As Constants = C
    Private ReadOnly serverSetting As String = Environment.GetEnvironmentVariable("IADDRESS_SERVER")

    Public Sub New()
        server.Start(0)
        AddHandler server.Received, Sub(r)
                                        SyncLock received
                                            received.Add(r)
                                        End SyncLock
                                    End Sub
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", server.Url)
        C = New Constants()
        ' Signed in as FormLogin leaves it: the user's key and the session's id.
        SaveLoggedInUserKey(EncryptCipher("tester@example.org" & ChrW(0) & "secret"))
        iAddSettings.GeneratedSessionID = "session1"
    End Sub

    ''' <summary>Shows the main window as the sign-in does: Load runs the start-up checks (FormCheckUpdates), Shown the start screen.</summary>
    Private Function ShowMainWindow() As FormMainMenu2
        Dim main As FormMainMenu2 = GetFormMainMenu()
        Dim seen As Boolean = False
        Script = Function(f)
                     If TypeOf f IsNot FormStartupScreen2 Then Return False
                     seen = True
                     f.Close()
                     Return True
                 End Function
        Answering(Sub()
                      main.Show()
                      Dim until As Date = Now.AddSeconds(60)
                      While Not seen AndAlso Now < until
                          Application.DoEvents()
                      End While
                  End Sub)
        Assert.True(seen)
        Return main
    End Function

    ''' <summary>Stops the main window's timers and hides it again.</summary>
    Private Shared Sub HideMainWindow(main As FormMainMenu2)
        main.NewsTimer.Enabled = False
        main.tmrTimeout.Enabled = False
        main.Hide()
    End Sub

    <Fact>
    Public Sub TheMainWindowOpensForANewUserAndKeepsTheSessionAlive()
        Dim main As FormMainMenu2 = ShowMainWindow()
        Try
            Assert.True(main.Visible AndAlso Not main.IsDisposed)
            Assert.True(main.NewsTimer.Enabled AndAlso main.tmrTimeout.Enabled)

            ' The keep-alive's tick checks the session with the server.
            received.Clear()
            Answering(Sub() GetType(FormMainMenu2).GetMethod("TmrTimeout_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {main.tmrTimeout, EventArgs.Empty}))
            Assert.Equal("/SASWL/SessionManagerDesktop?action=COMPARE&user=tester%40example.org&sessionid=session1", received.Single())
            Assert.True(main.tmrTimeout.Enabled)
            Assert.Empty(Messages)
        Finally
            HideMainWindow(main)
        End Try
    End Sub

    <Fact>
    Public Sub TheCancelButtonIsShownOnlyWhileACanadianCorrectionRunsAndCancelsIt()
        Dim main As FormMainMenu2 = ShowMainWindow()
        Try
            ' At rest nothing runs: none of the three Cancel buttons is shown.
            Assert.False(main.cmdCancel.Visible OrElse main.cmdCancelNcoa.Visible OrElse main.cmdADMCancel.Visible)
            OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), [Valid] varchar(1))",
                    "INSERT INTO addlist ([ADD], [CITY], [PROV], [PC]) VALUES ('150 MAIN ST', 'OTTAWA', 'ON', 'K1A 0B1')",
                    "INSERT INTO addlist ([ADD], [CITY], [PROV], [PC]) VALUES ('12 KING ST', 'TORONTO', 'ON', 'M5V 2T6')")
            ImpFile.CloseADO()
            ' The user clicks Cancel as soon as the correction shows it.
            AddHandler main.cmdCancel.VisibleChanged, Sub()
                                                          If main.cmdCancel.Visible Then main.BeginInvoke(New Action(AddressOf main.cmdCancel.PerformClick))
                                                      End Sub
            Assert.Equal("Cancelled", modCACorrection.DoPOCADCorrectionBatch(New CACorrectionOptions, False))
            Assert.False(main.cmdCancel.Visible)
        Finally
            HideMainWindow(main)
        End Try
    End Sub

    <Fact>
    Public Sub HelpEmailSupportSendsTheMessageAndTheSettingsToTheServer()
        Dim sent As Boolean = False
        Script = Function(f)
                     Dim support = TryCast(f, FormEmailSupport2)
                     If support Is Nothing OrElse sent Then Return False
                     sent = True
                     support.txtFrom.Text = "tester@example.org"
                     support.txtSubject.Text = "Labels"
                     support.txtBody.Text = "The labels print twice."
                     support.BeginInvoke(New Action(AddressOf support.cmdEE.PerformClick))
                     Return True
                 End Function
        Click(GetFormMainMenu().mnuEmailSupport)

        ' The message in the form's fields and in the zip's email.txt, with the settings database.
        Dim mail As String = received.Single(Function(r) r.StartsWith("/SASWL/EmailSupport?"))
        Assert.Contains("The labels print twice.", mail)
        Assert.Contains("email.txt", mail)
        Assert.Contains(Path.GetFileName(GetSettingsFile()), mail)
        Assert.Empty(Messages)
        ' Between the multipart body's boundary lines, each part opens with its own headers: no
        ' empty part, no boundary read as a header of the file part.
        Dim boundary As String = mail.Split({Environment.NewLine}, StringSplitOptions.None).First(Function(l) l.StartsWith("--"))
        Dim parts As String() = mail.Split({boundary}, StringSplitOptions.None)
        Assert.True(parts.Length > 2)
        For Each part As String In parts.Skip(1).Take(parts.Length - 2)
            Assert.StartsWith(Environment.NewLine & "Content-Disposition: form-data; name=", part)
        Next
    End Sub

    <Fact>
    Public Sub ACustomerAddedFromCompanyInformationIsKeptAndListed()
        ' As FormCustomerAdd's Save does it: the customer, its CPC number, the customer again, then the sync.
        Dim added As New Customer
        added.jsonCustomer.customername = "Acme Mail House"
        added.jsonCustomer.city = "Toronto"
        Answering(Sub()
                      Assert.Equal("", added.UpdateCustomer())
                      added.SetCPCNumber("7654321")
                      added.SetCPPublicationNumber("")
                      Assert.Equal("", added.UpdateCustomer())
                      added.SynchronizeEnvset()
                  End Sub)

        Assert.Equal("7654321", New Customer("Acme Mail House").CPCNumber)
        Assert.Contains("Acme Mail House", Customer.GetAllCustomerOfCustomer().Select(Function(c) c.customername))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub CompanyInformationOpensOnTheRequestedPage()
        ' As the address mapping's Add Customer opens it: on its second page.
        Dim page As Integer = -1
        Script = Function(f)
                     Dim customers = TryCast(f, FormCustomerData2)
                     If customers Is Nothing OrElse page <> -1 Then Return customers IsNot Nothing
                     page = customers.SSTab1.SelectedIndex
                     customers.BeginInvoke(New Action(AddressOf customers.Close))
                     Return True
                 End Function
        Using customers As New FormCustomerData2
            Answering(Sub() customers.FormLoadToTab(1, True))
        End Using

        Assert.Equal(1, page)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub APermitHolderNamedInTheSortOptionsComesBackAsWritten()
        Dim options As New USSortOptions
        options.PermitHolder.CustomerName = "A+B Mailing"
        Dim read As New Customer
        read.FromXml("<main>" & options.ToXml(False) & "</main>", "permitHolder")
        Assert.Equal("A+B Mailing", read.CustomerName)
    End Sub

    Public Overrides Sub Dispose()
        C = services
        Environment.SetEnvironmentVariable("IADDRESS_SERVER", serverSetting)
        server.Dispose()
        MyBase.Dispose()
    End Sub

End Class
