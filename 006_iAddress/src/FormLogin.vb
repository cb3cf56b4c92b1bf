' Signs a user in against the server named by the Constants object, either without showing the
' form from a stored key or through the dialog. DoLogin and DoActiveLoginOnly reset the shared
' validLogin and retries fields, then either finish silently or call ShowDialog, and return
' validLogin once the form closes. CmdLogin_Click and the automatic path both go through TryLogin,
' which posts the credentials and returns a Chr(0)-prefixed key and info string on success or a
' message otherwise. On success the user, serial and password are saved. Option Compare Text makes
' every = and Select Case string test here case-insensitive.
Option Compare Text

Imports System.ComponentModel

Public Class FormLogin

    Private ReadOnly C As Constants
    ''' <summary>
    ''' Set to 1 only by TryLogin after the server accepts the login and the session update
    ''' succeeds; callers read it as the result.
    ''' </summary>
    Private validLogin As Integer
    ''' <summary>
    ''' Counts failed dialog attempts; the third failure closes the form.
    ''' </summary>
    Private retries As Integer
    ''' <summary>
    ''' When set, the dialog only accepts this username. DoLogin never clears it, so it stays set
    ''' until DoActiveLoginOnly is called again.
    ''' </summary>
    Private requiredLogin As String = String.Empty

    Public Sub New(ByRef _c As Constants)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        C = _c
        ' Starts hidden with the default failure text; the TextChanged handlers restore this same
        ' state.
        lblInformation.Visible = False
        lblInformation.Text = Lt("Invalid Login/Password")

    End Sub

    Public Function DoLogin() As Integer
        Return DoLogin(Nothing)
    End Function

    ''' <summary>
    ''' A blank key falls back to the last active user's stored key. Success returns 1 without
    ''' showing the form; otherwise the dialog is shown unless quiet mode is on.
    ''' </summary>
    Public Function DoLogin(ByVal startupKey As String) As Integer
        If String.IsNullOrWhiteSpace(startupKey) Then
            startupKey = GetLastActiveUserKey()
        End If
        validLogin = 0
        retries = 0
        Dim username As String
        Dim password As String
        If startupKey <> "" Then
            ' The decrypted key is expected to hold the username and password separated by Chr(0).
            Dim loginDetails As String = DecryptCipher(startupKey.ToCharArray)
            Dim loginArray As String() = loginDetails.Split(New Char() {Chr(0)})
            username = loginArray(0)
            password = loginArray(1)

            If Not String.IsNullOrEmpty(username) And Not String.IsNullOrEmpty(password) Then
                loginDetails = TryLogin(username, password)
                If validLogin = 1 Then
                    SaveLoggedInUser(username, password)
                    SaveLastActiveUser(username, password)
                    ' The success string from TryLogin starts with Chr(0), so index 0 is empty:
                    ' Chr(0)+"K"+Chr(0)+"I" splits into {"", "K", "I"}, giving serial "K" and
                    ' password "I".
                    Dim resultArray As String() = loginDetails.Split(New Char() {Chr(0)})
                    SaveSerial(resultArray(1))
                    SavePassword(resultArray(2))

                    GoTo exit_function
                Else
                    ' TryLogin returns this message when the secondary code entry is left blank;
                    ' any other failure keeps the default "Invalid Login/Password" text.
                    Select Case loginDetails
                        Case Lt("Authentication return to login.")
                            lblInformation.Text = Lt("Authentication failure")
                            lblInformation.Visible = True
                        Case Else
                            lblInformation.Visible = True
                    End Select
                End If
            End If
        End If

        ' In quiet mode no dialog appears, so a failed automatic login returns 0 at once.
        If Not iAddSettings.quietMode Then
            Me.ShowDialog()
        End If

exit_function:
        Return validLogin
    End Function

    ''' <summary>
    ''' Always shows the dialog, even in quiet mode, prefilled with the last active user's
    ''' credentials. The requiredLogin stored here makes CmdLogin_Click reject any other username.
    ''' </summary>
    Public Function DoActiveLoginOnly(requiredLogin As String) As Integer
        Dim startupKey As String = GetLastActiveUserKey()
        validLogin = 0
        retries = 0
        Me.requiredLogin = requiredLogin

        Dim loginArray As String()
        If Not String.IsNullOrWhiteSpace(startupKey) Then
            Dim loginDetails As String = DecryptCipher(startupKey.ToCharArray)
            loginArray = loginDetails.Split(New Char() {Chr(0)})
            If Not String.IsNullOrEmpty(loginArray(0)) And Not String.IsNullOrEmpty(loginArray(1)) Then
                txtUsername.Text = loginArray(0)
                txtPassword.Text = loginArray(1)
            End If
        End If

        Me.ShowDialog()

        Return validLogin
    End Function

    Private Sub LnkResendQR_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkResendQR.LinkClicked
        If String.IsNullOrWhiteSpace(txtUsername.Text) Then
            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("Username is empty."), Lt("iAddress"))
            Return
        End If
        Using authServer As New WebClientEx
            authServer.AddParameters({"username=" + txtUsername.Text, "action=resendQR"})
            Dim returned As String = authServer.Post(C.SERVER_SASWL_URL, "Security", authServer.GetParameters, False)
            ' A reply starting with the confirmation text is replaced by its localized form; any
            ' other reply is shown as the server sent it.
            If returned.StartsWith(Le("QR reset and code sent to the e-mail address associated with this account.")) Then
                IAddressMessage(Nothing, MessageType.mtWarningOKOnly,
                                Lt("QR reset and code sent to the e-mail address associated with this account."),
                                Lt("iAddress"))
            Else
                IAddressMessage(Nothing, MessageType.mtWarningOKOnly, returned, Lt("iAddress"))
            End If
        End Using
    End Sub

    Private Sub LnkRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRegister.LinkClicked
        ' Any language other than English sends "fr".
        Dim uriString As String = C.SERVER_SASWL_URL & "/register.jsp?lang=" + If(currentLanguage = ENGLISH, "en", "fr")
        LaunchBrowser(uriString)
    End Sub

    Private Sub LnkForgotPassword_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkForgotPassword.LinkClicked
        ' The reset request is sent only when the username looks like an e-mail address, meaning
        ' it contains "@".
        If String.IsNullOrWhiteSpace(txtUsername.Text) OrElse Not txtUsername.Text.Contains("@") Then
            MsgBox(Lt("Enter an email address to reset your password."), MsgBoxStyle.OkOnly, "iAddress™")
            txtUsername.Select()
            Return
        End If
        Using authServer As New WebClientEx
            authServer.AddParameters({"forgotPasswordInput=" + txtUsername.Text, "action=reset"})
            Dim returned As String = authServer.Post(C.SERVER_SASWL_URL, "Security", authServer.GetParameters, False)

            ' Replies prefixed "g#" have those two characters stripped before display, so "g#Sent"
            ' shows "Sent".
            If returned.StartsWith("g#") Then
                Dim msg As String = returned.Substring(2)
                MessageBox.Show(msg, Lt("iAddress"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf returned = Le("<span lang=""en"">Invalid Email.</span><span lang=""fr"">Courriel invalide.</span>") Then
                MsgBox(Lt("Invalid Email."), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                MessageBox.Show(returned, Lt("iAddress"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Inputs stay disabled for the whole attempt, and the Finally block re-enables them even after
    ''' the early Return or an exception.
    ''' </summary>
    Private Sub CmdLogin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLogin.Click
        Try
            txtUsername.Enabled = False
            txtPassword.Enabled = False
            lnkForgotPassword.Enabled = False
            lnkRegister.Enabled = False

            ' Because of Option Compare Text this test ignores case, so "Bob@x" passes when the
            ' required login is "bob@x".
            If Not String.IsNullOrWhiteSpace(requiredLogin) AndAlso Not txtUsername.Text = requiredLogin Then
                LogIt(Lt("Login does not match logged in user."), 0, False)
                lblInformation.Text = Lt("Login does not match logged in user.")
                lblInformation.Visible = True
                Return
            End If

            Dim loginDetails As String = TryLogin(txtUsername.Text, txtPassword.Text)

            ' An empty result comes from an empty server reply or a decrypted payload too short to
            ' parse; either way the locally saved login is checked instead.
            If String.IsNullOrEmpty(loginDetails) Then
                LogIt(Lt("Server is unreachable"), 0, False)
                loginDetails = CheckSavedLogin(txtUsername.Text, txtPassword.Text, validLogin)
            End If

            ' Successful results begin with Chr(0); anything else is a message. A Chr(0) result
            ' while validLogin is not 1 falls through to the retry count.
            If Not loginDetails.StartsWith(Chr(0)) Then
                ' Login failure
                If loginDetails = Lt("Authentication return to login.") Then
                    lblInformation.Text = Lt("Authentication failure")
                End If
            ElseIf validLogin = 1 Then
                ' Check logged in user
                SaveLoggedInUser(txtUsername.Text, txtPassword.Text)
                SaveLastActiveUser(txtUsername.Text, txtPassword.Text)
                Dim loginArray As String() = loginDetails.Split(New Char() {Chr(0)})
                SaveSerial(loginArray(1))
                SavePassword(loginArray(2))

                AddSavedUser(txtUsername.Text, txtPassword.Text, loginArray(1), loginArray(2), validLogin)
                Close()
                Return
            End If
            ' A failed sign-in, refused or not valid, counts against the retries.
            If retries < 2 Then
                retries += 1
                lblInformation.Visible = True
            Else
                Close()
            End If
        Finally
            txtUsername.Enabled = True
            txtPassword.Enabled = True
            lnkForgotPassword.Enabled = True
            lnkRegister.Enabled = True
        End Try
    End Sub

    Private Function TryLogin(ByVal username As String, ByVal password As String) As String
        Dim encryptionKey As String = String.Empty
        Dim info As String = String.Empty
        ' Copying the credentials into the text boxes means the automatic path in DoLogin leaves
        ' them filled if the dialog is shown afterward.
        txtUsername.Text = username
        txtPassword.Text = password
        Using authServer As New WebClientEx
            authServer.AddParameters({"username=" + username, "password=" + password, "action=verifyRemoteWL"})
            Dim returned As String = authServer.Post(C.SERVER_SASWL_URL, "Security", authServer.GetParameters, False)
            If String.IsNullOrEmpty(returned) Then
                Return ""
            Else
                ' A usable reply has exactly two Chr(0)-separated parts, a mode tag and
                ' ciphertext; any other shape is passed back as the message to show.
                Dim response As String() = returned.Split(New Char() {Chr(0)})
                If response.Length <> 2 Then
                    Return returned
                Else
                    Dim buff As Char() = response(1).ToCharArray
                    returned = DecryptCipher(buff)
                    ' The key ends at the first "|", so "ABC|data" gives key "ABC" and info
                    ' "data". Without "|" the first 15 characters are the key, so a 20-character
                    ' payload leaves 5 for info.
                    If returned.Contains("|") Then ' New code
                        encryptionKey = returned.Substring(0, returned.IndexOf("|"))
                        info = returned.Substring(returned.IndexOf("|") + 1)
                    ElseIf returned.Length >= 15 Then
                        encryptionKey = returned.Substring(0, 15)
                        info = returned.Substring(15)
                    Else
                        Return String.Empty
                    End If

                    Select Case response(0)
                        ' Loops until a code is accepted or the entry is left blank. Each
                        ' rejection's message is passed to the next FormAuthenticate round, which
                        ' starts with an empty message.
                        Case "xxxx" ' Login but request secondary auth code
                            validLogin = 0
                            returned = String.Empty
                            While validLogin = 0

                                Using auth As New FormAuthenticate(username)
                                    returned = auth.Authenticate(Me, returned)
                                End Using

                                If String.IsNullOrWhiteSpace(returned) Then Return Lt("Authentication return to login.")
                                ' Enter Secondary Code
                                authServer.ClearParameters()
                                authServer.AddParameters({"username=" + username, "password=" + password, "qrkey=" + returned, "action=WL"})
                                returned = authServer.Post(C.SERVER_SASWL_URL, "RemoteLogin", authServer.GetParameters, False)

                                ' Only a numeric reply counts as acceptance, and then the session
                                ' must also be confirmed before validLogin becomes 1.
                                If IsNumeric(returned) Then
                                    If UpdateOnlineLogin(username) Then
                                        validLogin = 1
                                    Else
                                        returned = Lt("Unable to register login on server")
                                    End If

                                Else
                                    returned = Lt("Authentication code is invalid.")
                                End If

                            End While

                        Case "skip" ' Login without Secondary Auth required
                            authServer.ClearParameters()
                            ' Same RemoteLogin post as the secondary-code path, but with an empty
                            ' qrkey.
                            authServer.AddParameters({"username=" + username, "password=" + password, "qrkey=", "action=WL"})
                            returned = authServer.Post(C.SERVER_SASWL_URL, "RemoteLogin", authServer.GetParameters, False)

                            If IsNumeric(returned) Then
                                If UpdateOnlineLogin(username) Then
                                    validLogin = 1
                                Else
                                    returned = Lt("Unable to register login on server")
                                    validLogin = 0
                                    Return returned
                                End If
                            Else
                                validLogin = 0
                                Return returned
                            End If
                        ' Any mode tag other than the two handled above fails the login.
                        Case Else
                            validLogin = 0
                            returned = Lt("Unexpected return from login server")
                            Return returned
                    End Select
                End If
            End If
        End Using


        ' Only reached with validLogin = 1; the leading Chr(0) is the success marker
        ' CmdLogin_Click tests.
        Return Chr(0) + encryptionKey + Chr(0) + info

    End Function

    ''' <summary>
    ''' Update the session id on the server.
    ''' </summary>
    ''' <param name="username">current username</param>
    ''' <returns>true if the server confirmed the session update</returns>
    Private Function UpdateOnlineLogin(ByRef username As String) As Boolean
        ' The saved unique key is reused as the session ID. Only when none is stored is a new one
        ' made: 14 random characters, "-", then 9 more, 24 characters in all.
        iAddSettings.GeneratedSessionID = GetLastActiveUniqueKey()
        If String.IsNullOrWhiteSpace(iAddSettings.GeneratedSessionID) Then
            iAddSettings.GeneratedSessionID = RandomAlphaNumString(14) & "-" & RandomAlphaNumString(9)
        End If

        Using seshMgr As New WebClientEx
            seshMgr.ClearParameters()
            seshMgr.AddParameters({"action=" + "UPDATE", "user=" + username, "sessionid=" + iAddSettings.GeneratedSessionID})
            ' The ID is saved before the post, so it is kept even when the server does not
            ' confirm.
            SaveLastActiveUniqueKey(iAddSettings.GeneratedSessionID)
            ' String.Equals is an ordinal comparison that Option Compare Text does not affect, so
            ' only the exact reply "SUCCESS" counts.
            Return "SUCCESS".Equals(seshMgr.Post(C.SERVER_SASWL_URL, "SessionManagerDesktop", seshMgr.GetParameters, False))
        End Using
    End Function

    Private Sub FormLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        lblMode.Text = ""
        ' In production the mode label stays empty.
        If Not C.isProduction Then lblMode.Text = C.getCurrentMode
    End Sub

    Private Sub FormLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SetFormLanguage()
    End Sub

    Private Sub BtnLanguage_Click(sender As Object, e As EventArgs) Handles btnLanguage.Click
        If currentLanguage = ENGLISH Then
            currentLanguage = FRENCH
        Else
            currentLanguage = ENGLISH
        End If
        ' The choice is persisted before the captions are redrawn.
        modSettings.SetWhatIsCurrentLanguage(currentLanguage)
        SetFormLanguage()
    End Sub

    Private Sub SetFormLanguage()
        If currentLanguage = ENGLISH Then
            ' The button shows the language a click will switch to, not the current one.
            btnLanguage.Image = My.Resources.lang_french
        Else
            btnLanguage.Image = My.Resources.lang_english
        End If
        modInternationalization.UpdateCaptions(Me)
        ' Lets the refreshed captions repaint before any further work runs.
        Application.DoEvents()

    End Sub

    Private Sub TxtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged
        ' Editing either field clears a shown error and restores the default text, replacing
        ' messages such as "Authentication failure".
        If lblInformation.Visible Then
            lblInformation.Visible = False
            lblInformation.Text = Lt("Invalid Login/Password")
        End If

    End Sub

    Private Sub TxtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        If lblInformation.Visible Then
            lblInformation.Visible = False
            lblInformation.Text = Lt("Invalid Login/Password")
        End If

    End Sub
End Class
