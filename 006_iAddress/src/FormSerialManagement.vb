' A Windows form that shows the logged-in user's serial accounts, fetched from a server, with each
' account's status and claimed subscriptions, and lets the user turn accounts into machine-bound
' automation accounts. LoadFromServer posts a LISTSERIALS request, refills the list of claimable
' subscriptions, and then rebuilds the grid. EnableButtons reads the status text that the grid
' holds. Both automation actions make a 20-character password and post it to the server. On
' success they encrypt the username and password, write them with the machine ID to the
' authentication key file, and reload the grid. Option Compare Text makes comparisons with =, <>
' and Select Case ignore case.
Option Compare Text

Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Public Class FormSerialManagement

    Public Function LoadFromServer() As Boolean
        Dim sReply As String = ""

        Using cli As New WebClientEx
            ' The stored user key is decrypted and split on null characters, and the first part is
            ' sent as the login username.
            Dim slUsername As String() = modRegistration.GetLoggedInUserKey.ToCharArray().DecryptCipher.Split(ControlChars.NullChar)
            cli.AddParameters(
                {"action=LISTSERIALS",
                 "wlLoginUsername=" & slUsername(0)},
                 modRegistration.GetUserPasswordScodeArray)
            sReply = cli.Post(C.SERVER_SASWL_URL, "SerialManagement", cli.GetParameters, False)

        End Using


        ' Only the reply "FAILED", in any letter case, returns False. An empty reply still
        ' succeeds, adds no rows and leaves the grid hidden.
        If sReply = "FAILED" Then
            Return False
        Else


            'Load subscription codes into the listbox
            FillSubscriptionListBox()

            'Username stored in this computer's authentication key
            Dim sUsernameWithSerial As String = FLGSecurity.ValidateAuthenticationKeyOnly(FLGSecurity.ReadAuthenticationKeyFile())

            Dim sLine As String
            Dim sSerialData As String()
            Dim SerialColor As Color
            Dim iRowIndex As Integer
            dgvSerials.Rows.Clear()
            ' Records are separated by null characters, each as "username|code". For example,
            ' "bob|A" becomes a row with bob and ACTIVE in green. Lines that do not split into
            ' exactly two fields are skipped, and unknown codes keep their raw text in black.
            For Each sLine In sReply.Split(ControlChars.NullChar)
                sSerialData = sLine.Split("|"c)
                SerialColor = Drawing.Color.Black
                If 2 = sSerialData.Length Then
                    Select Case sSerialData(1)
                        Case "A"
                            sSerialData(1) = Lt("ACTIVE")
                            SerialColor = Drawing.Color.FromArgb(0, 153, 0)
                        Case "U"
                            ' A "U" account is shown as LOCAL AUTOMATION only when its username
                            ' equals the value read from this machine's authentication key file.
                            If sUsernameWithSerial = sSerialData(0) Then
                                sSerialData(1) = Lt("LOCAL AUTOMATION")
                            Else
                                sSerialData(1) = Lt("AUTOMATION")
                            End If
                            SerialColor = Drawing.Color.FromArgb(76, 0, 153)
                        Case "UR"
                            sSerialData(1) = Lt("UNREGISTERED")
                            SerialColor = Drawing.Color.FromArgb(96, 96, 96)
                    End Select
                    ' The two-element array fills the Username and Status columns, and the
                    ' returned index is used to fill the subscription column.
                    iRowIndex = dgvSerials.Rows.Add(sSerialData)
                    ' Each account's subscription product names are joined with commas, so an
                    ' account with two products shows something like "A,B".
                    Dim allSubscriptions As List(Of Subscription) = Subscription.FullSubscriptionListByUser(sSerialData(0))
                    Dim subscriptionList As New List(Of String)
                    For Each sub1 In allSubscriptions
                        subscriptionList.Add(sub1.ProductName)
                    Next
                    dgvSerials.Rows(iRowIndex).Cells(2).Value = String.Join(",", subscriptionList.ToArray())
                    dgvSerials.Rows(dgvSerials.Rows.Count - 1).Cells(1).Style.ForeColor = SerialColor
                End If
            Next
            ' The grid is shown only when at least one record was parsed.
            dgvSerials.Visible = 0 < dgvSerials.Rows.Count
            EnableButtons()
            Return True

        End If

    End Function

    ''' <summary>
    ''' Posts FULLLIST to the ClaimSubscription handler and fills the checkable list of products.
    ''' Its return value is not used by LoadFromServer.
    ''' </summary>
    Private Function FillSubscriptionListBox() As Boolean
        Dim sReply As String = ""

        Using cli As New WebClientEx
            cli.AddParameters({"action=FULLLIST"}, modRegistration.GetUserPasswordScodeArray)
            sReply = cli.Post(C.SERVER_SASWL_URL, "ClaimSubscription", cli.GetParameters, False)
        End Using

        lstAvailableSubscriptions.Items.Clear()
        ' The list stays disabled unless a valid reply is parsed below.
        lstAvailableSubscriptions.Enabled = False

        If String.IsNullOrWhiteSpace(sReply) Then
            lstAvailableSubscriptions.Items.Add(Lt("No subscriptions are available to be claimed."))
            Return False
        End If

        ' A valid reply has pipe-separated "id,x" pairs or a single "digits,digits" pair. For
        ' example, "12,3|15,1" gives ids 12 and 15, each mapped to a product name. Any other reply
        ' shows the placeholder message.
        If sReply.Contains("|") OrElse (New Regex("^\d+,\d+$")).Match(sReply).Success Then
            Dim items As String()
            Dim id As Short
            items = sReply.Split("|"c)
            For i = 0 To items.Length - 1
                id = GetAnyShort(items(i).Split(","c)(0))
                lstAvailableSubscriptions.Items.Add(Product.GetProductName(id))
            Next
            lstAvailableSubscriptions.Enabled = True
        Else
            lstAvailableSubscriptions.Items.Add(Lt("No subscriptions are available to be claimed."))
            Return False
        End If
        Return True
    End Function

    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub DgvSerials_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvSerials.SelectionChanged
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Create is always enabled. Lock is enabled only when the selected row's status equals the
    ''' translated "AUTOMATION", so LOCAL AUTOMATION, ACTIVE and UNREGISTERED rows leave it
    ''' disabled.
    ''' </summary>
    Private Sub EnableButtons()
        cmdCreateAutomationAccount.Enabled = True
        cmdLockAutomationAccount.Enabled = False
        If 0 <> dgvSerials.SelectedRows.Count Then
            cmdLockAutomationAccount.Enabled = (Lt("AUTOMATION") = dgvSerials.SelectedRows(0).Cells(1).Value.ToString.ToUpper)
        End If
    End Sub

    Private Sub CmdLockAutomationAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLockAutomationAccount.Click
        ' The same selection and status test as EnableButtons is repeated here, so the action runs
        ' only for a plain automation account.
        If 0 = dgvSerials.SelectedRows.Count Then Return

        If Lt("AUTOMATION") <> dgvSerials.SelectedRows(0).Cells(1).Value.ToString.ToUpper Then Return

        If DialogResult.Yes = MessageBox.Show(Lt("Locking this account will tie it to this machine.") & Environment.NewLine & Lt("It will only be valid on this machine for running automation jobs.") & Environment.NewLine & Lt("Are you sure you want to proceed?"), Lt("Locking Automation User"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
            Dim sReply As String
            ' A machine ID is required before any server call, because the key file is written
            ' against it.
            Dim sMachineID As String = FLGSecurity.GetValidMachineID()
            If String.IsNullOrWhiteSpace(sMachineID) Then : MsgBox(Lt("Could not verify machine identity."), MsgBoxStyle.Critical, "iAddress™") : Return : End If
            Dim sNewPassword As String = RandomAlphaNumString(20)
            Using cli As New WebClientEx
                ' The username being locked comes from column 0 of the selected row.
                cli.AddParameters(modRegistration.GetUserPasswordScodeArray,
                                  {"action=UPDATETOAUTOMATE",
                                   "serialNumber=" & modRegistration.GetSerial,
                                   "lockUsername=" & dgvSerials.SelectedRows(0).Cells(0).Value.ToString,
                                   "newPwd=" & sNewPassword})
                sReply = cli.Post(C.SERVER_SASWL_URL, "SerialManagement", cli.GetParameters, False)
            End Using
            ' Only the exact reply SUCCESS continues. On any other reply no key file is written
            ' and the grid is not reloaded.
            If sReply <> "SUCCESS" Then
                MsgBox(Lt("Failed to set user to automation."), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Lt("Locking Automation User"))
                Return
            End If
            ' Username and new password are joined with a null character, encrypted, and stored
            ' with the machine ID. The grid is then reloaded to show the new state.
            Dim sCredentials As String = dgvSerials.SelectedRows(0).Cells(0).Value.ToString & ControlChars.NullChar & sNewPassword
            FLGSecurity.WriteAuthenticationKeyFile(sMachineID, sCredentials.EncryptCipher)
            LoadFromServer()

        End If
    End Sub

    Private Sub CmdCreateAutomationAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCreateAutomationAccount.Click
        Dim checkedProducts As New List(Of String)
        ' Each checked product name is converted back to its product ID. Products are sent as a
        ' comma list such as "12,15".
        For Each item As ListViewItem In lstAvailableSubscriptions.Items
            If item.Checked Then
                checkedProducts.Add(Product.GetProductID(item.Text).ToString())
            End If
        Next

        ' An automation account cannot be created without at least one checked subscription.
        If checkedProducts.Count = 0 Then
            MsgBox(Lt("The automation account must have some claimed subscriptions."), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If

        Dim sReply As String
        Dim sMachineID As String = FLGSecurity.GetValidMachineID()
        If String.IsNullOrWhiteSpace(sMachineID) Then : MsgBox(Lt("Could not verify machine identity."), MsgBoxStyle.Critical, "iAddress™") : Return : End If

        If DialogResult.Yes = MessageBox.Show(Lt("Do you wish to create a new automation account for this machine?") & Environment.NewLine &
            Lt("It will only be valid on THIS machine for running automation jobs.") & Environment.NewLine &
            Lt("Are you sure you want to proceed?"), Lt("Creating Automation Account"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then

            Dim sNewPassword As String = RandomAlphaNumString(20)

            Dim sSerialNumber As String = GetSerial()
            Dim sHostName As String = Dns.GetHostName()
            Dim sIpAddress As String = GetFirstPrivateIPv4(sHostName)

            ' Serials longer than 10 characters are cut to their first 10. That shortened value is
            ' both sent and used to check the reply.
            If 10 < sSerialNumber.Length Then : sSerialNumber = sSerialNumber.Substring(0, 10) : End If

            Using cli As New WebClientEx
                cli.AddParameters(GetUserPasswordScodeArray,
                                  {"action=CREATEAUTOMATE",
                                   "serialNumber=" & sSerialNumber,
                                   "computerName=" & sHostName,
                                   "computerIPAddress=" & sIpAddress,
                                   "newPwd=" & sNewPassword,
                                   "products=" & Join(checkedProducts.ToArray(), ",")})
                sReply = cli.Post(C.SERVER_SASWL_URL, "SerialManagement", cli.GetParameters, False)
            End Using

            ' Success means the reply starts with "AUTO" followed by the sent serial. For example,
            ' with serial "ABCD123456" the expected prefix is "AUTOABCD123456". Anything else
            ' aborts without touching the key file.
            If Not (sReply.StartsWith("AUTO" & sSerialNumber)) Then
                MsgBox(Lt("Failed to set serial number to automation."), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Lt("Locking Serial Number"))
                Return
            End If

            ' The whole reply is stored as the new account's username, followed by a null
            ' character and the generated password.
            Dim sCredentials As String = sReply & ControlChars.NullChar & sNewPassword
            FLGSecurity.WriteAuthenticationKeyFile(sMachineID, sCredentials.EncryptCipher)
            LoadFromServer()

        End If

    End Sub

    ' Helper function to get the first private IPv4 address
    Private Function GetFirstPrivateIPv4(ByVal hostName As String) As String
        ' This holds the latest IPv4 address seen that is not private. It is returned when no
        ' private address is found, and it stays empty if the host has no IPv4 addresses.
        Dim ipAddress As String = String.Empty

        Dim hostEntry As IPHostEntry = Dns.GetHostEntry(hostName)

        ' Iterate through the addresses in the host entry and find the first private IPv4 address
        For Each ip As IPAddress In hostEntry.AddressList
            ' Check if the address is an IPv4 address
            If ip.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                ' Check if the first octet is in the private ranges (10.0.0.0, 172.16.0.0, 192.168.0.0)
                Dim octets As String() = ip.ToString.Split("."c)
                ' The first two octets are parsed to test the 10.x, 172.16–31.x and 192.168.x
                ' ranges.
                If octets.Length = 4 Then
                    Dim firstOctet As Integer = Integer.Parse(octets(0))
                    Dim secondOctet As Integer = Integer.Parse(octets(1))

                    ' Private IP ranges check
                    If firstOctet = 10 OrElse
                       (firstOctet = 172 AndAlso (secondOctet >= 16 AndAlso secondOctet <= 31)) OrElse
                       (firstOctet = 192 AndAlso secondOctet = 168) Then
                        Return ip.ToString() ' Return the first suitable private IP
                    End If
                End If

                ipAddress = ip.ToString()
            End If

        Next

        ' Return the last IPv4 address found, or an empty string
        Return ipAddress

    End Function

    ''' <summary>
    ''' Column headers are translated here. Their order (username, status, subscriptions) matches
    ''' the cell indices 0, 1 and 2 used throughout the form.
    ''' </summary>
    Private Sub FormSerialManagement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
        dgvSerials.Columns(0).HeaderText = Lt("Username")
        dgvSerials.Columns(1).HeaderText = Lt("Status")
        dgvSerials.Columns(2).HeaderText = Lt("Claimed Subscriptions")
    End Sub

End Class
