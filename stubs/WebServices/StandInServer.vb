' Stand-in for the program's web services, which can't be reached from here: the account server
' (SASWL: sign-in, session, account, subscriptions, settings sync, support e-mail, orders, uploads,
' the US correction servlet), the PAF server, the validation web service (HWS: e-mail, phone and
' international validation), the postal data exchange (PDX, /api/...), the move-update (NCOA) server,
' the QR campaign service (/Q/...) and the other services of Constants.vb. One HttpListener on 127.0.0.1;
' the program reaches it through IADDRESS_SERVER=http://127.0.0.1:<port> (Constants.vb), each address
' keeping its own path. Requests are dispatched on the last segment of the path (the servlet).
' Sign-in is a plain stand-in that lets any non-blank user name and password in. Every licence,
' subscription, claim, order, payment and PAF registration request is refused (no account is paid or
' licensed here). The services that work on the user's records answer from the records they receive.
' Unknown servlets answer 404.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Script.Serialization

Public Class StandInServer
    Implements IDisposable

    ' The answer of every licence, subscription, claim, order and payment request.
    Public Const NOT_LICENSED As String = "Not licensed: this account has no paid subscription."
    ' AccountWL's answer for an account without subscriptions (Subscription.WriteSubscriptionFile
    ' deletes the local subscription file on it).
    Public Const INVALID_CUSTOMER As String = "Invalid customer"

    Private ReadOnly listener As New HttpListener()
    Private ReadOnly json As New JavaScriptSerializer()
    ' Settings sync: the customer records and mailing infos posted by each user.
    Private ReadOnly customers As New Dictionary(Of String, List(Of Dictionary(Of String, Object)))
    Private ReadOnly mailingInfos As New Dictionary(Of String, List(Of Dictionary(Of String, Object)))
    Private nextID As Integer = 1
    ' PDX: the manifests uploaded (the listing entry and the request body).
    Private ReadOnly manifests As New List(Of Tuple(Of Dictionary(Of String, Object), String))

    Public Property Port As Integer

    ' Each request as "path?form or JSON body", in the order received (printed by Program).
    Public Event Received(ByVal request As String)

    Public ReadOnly Property Url As String
        Get
            Return "http://127.0.0.1:" & Port
        End Get
    End Property

    ' Port 0 takes a free port.
    Public Sub Start(ByVal port As Integer)
        If port = 0 Then
            Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
        End If
        Me.Port = port
        listener.Prefixes.Add(Url & "/")
        listener.Start()
        listener.BeginGetContext(AddressOf OnRequest, Nothing)
    End Sub

    Public Sub [Stop]()
        If listener.IsListening Then listener.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub

    Private Sub OnRequest(ByVal ar As IAsyncResult)
        Dim ctx As HttpListenerContext
        Try
            ctx = listener.EndGetContext(ar)
        Catch ex As Exception
            Return
        End Try
        listener.BeginGetContext(AddressOf OnRequest, Nothing)
        Dim status As Integer = 200
        Dim answer As String
        Try
            Dim body As String
            Using sr As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                body = sr.ReadToEnd()
            End Using
            RaiseEvent Received(ctx.Request.Url.AbsolutePath & "?" & If(body.Length > 0, body, ctx.Request.Url.Query.TrimStart("?"c)))
            answer = Handle(ctx.Request.Url.AbsolutePath, ctx.Request.Url.Query, body, ctx.Request.UserAgent)
            If answer Is Nothing Then
                status = 404
                answer = ""
            End If
        Catch ex As Exception
            status = 500
            answer = ex.Message
        End Try
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(answer)
        ctx.Response.StatusCode = status
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ' The answer to one request, or Nothing for an unknown servlet.
    Public Function Handle(ByVal path As String, ByVal query As String, ByVal body As String, Optional ByVal userAgent As String = "") As String
        Dim servlet As String = path.TrimEnd("/"c)
        servlet = servlet.Substring(servlet.LastIndexOf("/"c) + 1)
        Dim form As NameValueCollection = HttpUtility.ParseQueryString(query.TrimStart("?"c))
        If Not body.TrimStart().StartsWith("{") AndAlso Not body.TrimStart().StartsWith("[") Then
            form.Add(HttpUtility.ParseQueryString(body))
        End If

        If path.StartsWith("/api/") Then Return Pdx(path, body)
        If path.StartsWith("/Q/") Then Return QR(servlet, form, userAgent)

        Select Case servlet
            ' ---- sign-in (account server) ----
            Case "Security"
                Return Security(form)
            Case "RemoteLogin"
                ' The account's login id, a number (FormLogin.TryLogin checks IsNumeric).
                If String.IsNullOrEmpty(form("username")) OrElse String.IsNullOrEmpty(form("password")) Then Return "Invalid Login/Password"
                Return LoginID(form("username")).ToString
            Case "SessionManagerDesktop"
                Return If(String.IsNullOrEmpty(form("sessionid")), "FAILED", "SUCCESS")

            ' ---- licence, subscription, order and payment requests: always refused ----
            Case "AccountWL"
                Return INVALID_CUSTOMER
            Case "ClaimSubscription", "SerialManagement", "SelfOrder", "AccountStatus", "ChargeAccount",
                 "VendorCheck", "CloseSASJob", "DownloadRemoteZip", "Verify", "OpenJob", "ReserveAccounting", "USCor",
                 "OpenTousJob", "OpenJobCMAOnly", "OpenJobMoveUpdateExtraOnly"
                ' (OpenJob, ReserveAccounting: the PCT, DSF2, demographics and CA move-update jobs open against a
                ' subscription; the CA move update opens its TOUS, CMA-only and CDL-only runs with the other three.
                ' USCor hands the US correction hosts, "transaction id|host|host...", to a subscriber only: a
                ' reply without two hosts is no subscription to the program.)
                Return NOT_LICENSED
            ' The move-update (NCOA) server: no account holds a move-update subscription here.
            Case "Accounting"
                ' GetAccountInfo (CA) and GetAccountInfoUS read a first line "ERROR" as no account.
                Return "ERROR" & vbLf & NOT_LICENSED
            Case "Report2"
                ' The activity report reads a reply starting with ERROR as "not registered".
                Return "ERROR " & NOT_LICENSED
            Case "CheckUSNCOA"
                ' Not "PASS": ProcessNCOAUS shows the text after its first character.
                Return "F" & NOT_LICENSED
            Case "CloseUSJob"
                ' Not "PASS": the job's counts are not recorded on the server.
                Return NOT_LICENSED
            Case "remoteVerificationLogin"
                Return "User not found"
            Case "remotePAFRegistration"
                Return NOT_LICENSED
            Case "serverUpTest"
                ' The PAF server's token; its PAF list (customerPAFUpdate) is empty: no PAF is registered.
                Return Guid.NewGuid().ToString("N")
            Case "customerPAFUpdate"
                Return FLGSecurity.AES_Encrypt("")

            ' ---- plain services of the account server ----
            Case "PromptUpdate"
                Return ""           ' no update is known
            Case "DownloadableJobs"
                Return ""           ' no job is waiting on the server
            Case "UploadJobData"
                Return ""           ' accepted
            Case "EmailSupport", "UploadPartialRun", "UploadConfig"
                Return "SUCCESS"
            Case "Settings"
                Return Settings(json.DeserializeObject(body))
            Case "SeedRecordSync"
                Dim request As Dictionary(Of String, Object) = json.DeserializeObject(body)
                If {"GL", "SL"}.Contains(CStr(request("action"))) Then Return "[]"
                Return json.Serialize(New Dictionary(Of String, String) From {{"errormessage", ""}, {"successmessage", "OK"}})

            ' ---- validation web service: answers from the records it receives ----
            Case "do"
                Return Validate(json.DeserializeObject(body))
        End Select
        Return Nothing
    End Function

    ' The postal data exchange (modPDX): manifests uploaded here are listed and handed back; no
    ' outbound file (extract) is waiting.
    Private Function Pdx(ByVal path As String, ByVal body As String) As String
        Dim parts As String() = path.Trim("/"c).Split("/"c)
        SyncLock manifests
            Select Case parts(1)
                Case "manifests"
                    If parts.Length > 2 Then
                        Dim id As Integer = CInt(parts(2))
                        Return If(id >= 1 AndAlso id <= manifests.Count, manifests(id - 1).Item2, Nothing)
                    End If
                    If body = "" Then
                        Return json.Serialize(New Dictionary(Of String, Object) From {
                            {"manifests", manifests.Select(Function(m) m.Item1).ToArray()}, {"totalResults", manifests.Count}, {"pageNumber", 1}, {"pageSize", manifests.Count}})
                    End If
                    ' A multipart upload: its "filename" and "environment" parts describe the file.
                    Dim manifest As New Dictionary(Of String, Object) From {
                        {"id", manifests.Count + 1}, {"environment", FormPart(body, "environment")},
                        {"createdTime", Now.ToString("MMMM dd, yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)},
                        {"filename", FormPart(body, "filename")}, {"sentTime", Nothing}, {"fileSize", body.Length.ToString}}
                    manifests.Add(Tuple.Create(manifest, body))
                    Return json.Serialize(manifest)
                Case "extracts"
                    Return json.Serialize(New Dictionary(Of String, Object) From {
                        {"outboundFiles", New Object() {}}, {"totalResults", 0}, {"pageNumber", 1}, {"pageSize", 0}})
            End Select
        End SyncLock
        Return Nothing
    End Function

    ' The QR campaign service (QR_URL, 014_QRC): the campaigns that users create here, and the visits
    ' that the links of their codes receive (C.QR_URL/Q?c=campaign&a=parameters&u=address id, both ids
    ' in base 62), counted per address: hits, first visit, device.
    Private Class QRCampaign
        Public ID As Integer
        Public User As String
        Public Name As String
        Public Link As String
        Public Created As DateTime
        Public ReadOnly Visits As New SortedDictionary(Of Long, Tuple(Of Integer, DateTime, String))
    End Class
    Private ReadOnly campaigns As New List(Of QRCampaign)

    Private Function QR(ByVal servlet As String, ByVal form As NameValueCollection, ByVal userAgent As String) As String
        SyncLock campaigns
            Dim id As Integer
            Integer.TryParse(form("campaignID"), id)
            Dim campaign As QRCampaign = campaigns.FirstOrDefault(Function(c) c.ID = id)
            Select Case servlet
                Case "QRCreateCampaign"
                    ' The new campaign's number (modQR.CreateCampaign reads any other reply as the failure).
                    If String.IsNullOrWhiteSpace(form("urlLink")) Then Return "The campaign needs a URL."
                    campaign = New QRCampaign With {.ID = campaigns.Count + 1, .User = form("user"), .Name = form("userDefinedID"), .Link = form("urlLink"), .Created = Now}
                    campaigns.Add(campaign)
                    Return CStr(campaign.ID)
                Case "QRUpdateCampaign"
                    ' "" is success (FormQRCCreate shows any other reply).
                    If campaign Is Nothing Then Return "No campaign " & form("campaignID") & "."
                    campaign.Link = form("urlLink")
                    Return ""
                Case "QRCampaignInfo"
                    ' "name|link", the link URL-encoded.
                    If campaign Is Nothing Then Return ""
                    Return campaign.Name & "|" & HttpUtility.UrlEncode(campaign.Link)
                Case "QRCReport"
                    ' One "address id,hits,'first visit','device'|" for each address whose code was visited.
                    If campaign Is Nothing Then Return ""
                    Return String.Concat(campaign.Visits.Select(Function(v) v.Key & "," & v.Value.Item1 & ",'" & v.Value.Item2.ToString("yyyy-MM-dd HH:mm:ss") & "','" & v.Value.Item3 & "'|"))
                Case "QRCReportDump"
                    ' The user's campaigns, "id,name,link,created|" (name and link URL-encoded), by name and age.
                    Dim since As DateTime = DateTime.MinValue
                    DateTime.TryParse(form("datetime"), since)
                    Return String.Concat(campaigns.Where(Function(c) c.User = form("user") AndAlso (String.IsNullOrEmpty(form("userID")) OrElse c.Name = form("userID")) AndAlso c.Created >= since).
                        Select(Function(c) c.ID & "," & HttpUtility.UrlEncode(c.Name) & "," & HttpUtility.UrlEncode(c.Link) & "," & c.Created.ToString("yyyy-MM-dd") & "|"))
                Case "Q"
                    ' A visit of a code's link: counted, then sent on to the campaign's page with its parameters.
                    campaign = campaigns.FirstOrDefault(Function(c) c.ID = Base62(form("c")))
                    If campaign Is Nothing Then Return Nothing
                    Dim address As Long = Base62(form("u"))
                    Dim seen As Tuple(Of Integer, DateTime, String) = Nothing
                    If campaign.Visits.TryGetValue(address, seen) Then
                        campaign.Visits(address) = Tuple.Create(seen.Item1 + 1, seen.Item2, seen.Item3)
                    Else
                        campaign.Visits(address) = Tuple.Create(1, Now, Device(userAgent))
                    End If
                    Dim target As String = HttpUtility.HtmlAttributeEncode(campaign.Link & form("a"))
                    Return "<html><head><meta http-equiv=""refresh"" content=""0;url=" & target & """></head><body><a href=""" & target & """>" & target & "</a></body></html>"
            End Select
        End SyncLock
        Return Nothing
    End Function

    ' A base-62 number as modStandardUtils.Base62Encode writes it (0-9, A-Z, a-z); -1 when it is not one.
    Private Shared Function Base62(ByVal text As String) As Long
        Const digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"
        If String.IsNullOrEmpty(text) Then Return -1
        Dim n As Long = 0
        For Each ch As Char In text
            If digits.IndexOf(ch) < 0 Then Return -1
            n = n * 62 + digits.IndexOf(ch)
        Next
        Return n
    End Function

    ' The kind of device that a browser's User-Agent names.
    Private Shared Function Device(ByVal userAgent As String) As String
        For Each name As String In {"iPhone", "iPad", "Android", "Windows", "Macintosh", "Linux"}
            If If(userAgent, "").IndexOf(name, StringComparison.OrdinalIgnoreCase) >= 0 Then Return name
        Next
        Return "Other"
    End Function

    Private Shared Function FormPart(ByVal body As String, ByVal name As String) As String
        Return Regex.Match(body, "name=""?" & name & """?\r\n(?:[^\r\n]*\r\n)*?\r\n([^\r\n]*)").Groups(1).Value
    End Function

    Private Function Security(ByVal form As NameValueCollection) As String
        Select Case form("action")
            Case "verifyRemoteWL"
                Dim user As String = form("username"), password As String = form("password")
                If String.IsNullOrEmpty(user) OrElse String.IsNullOrEmpty(password) Then Return "Invalid Login/Password"
                ' "skip" (no second factor) NUL and the ciphered "serial|account key": no serial and no key are
                ' handed out, so the sign-in registers nothing.
                Return "skip" & ChrW(0) & FLGSecurityCipher.EncryptCipher("|")
            Case "resendQR"
                Return "QR reset and code sent to the e-mail address associated with this account."
            Case "reset"
                Return "g#" & "A password reset link was sent to " & form("forgotPasswordInput") & "."
        End Select
        Return "Invalid Login/Password"
    End Function

    ' A stable six-digit number made from the text (the user's login id and serial).
    Private Shared Function LoginID(ByVal text As String) As Integer
        Dim n As Integer = 17
        For Each ch As Char In text.ToLowerInvariant()
            n = (n * 31 + AscW(ch)) Mod 900000
        Next
        Return 100000 + n
    End Function

    ' Settings sync (Customer.vb): customers (C, U, D, WLC) and mailing infos (CM, AM, UM, DM) of the
    ' posting user, kept in memory.
    Private Function Settings(ByVal request As Dictionary(Of String, Object)) As String
        Dim user As String = CStr(request("user"))
        Dim action As String = CStr(request("action"))
        SyncLock customers
            If Not customers.ContainsKey(user) Then
                customers(user) = New List(Of Dictionary(Of String, Object))
                mailingInfos(user) = New List(Of Dictionary(Of String, Object))
            End If
            Select Case action
                Case "C", "WLC"
                    Return json.Serialize(customers(user))
                Case "CM"
                    Return json.Serialize(mailingInfos(user))
                Case "U", "D"
                    ' A record without a type is a customer's customer; the CPC expiry is kept as a date column keeps it.
                    Dim record As Dictionary(Of String, Object) = json.DeserializeObject(CStr(request("customerrecord")))
                    If Field(record, "type") = "" Then record("type") = "C"
                    If Not Date.TryParseExact(Field(record, "cpcexpiredate"), "yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, Nothing) Then record("cpcexpiredate") = ""
                    Return Store(customers(user), record, "wlcustomerid", action = "D")
                Case "AM", "UM", "DM"
                    Return Store(mailingInfos(user), json.DeserializeObject(CStr(request("customermailinginfo"))), "id", action = "DM")
            End Select
        End SyncLock
        Return json.Serialize(New Dictionary(Of String, String) From {{"errormessage", "Unknown action " & action}})
    End Function

    Private Function Store(ByVal list As List(Of Dictionary(Of String, Object)), ByVal record As Dictionary(Of String, Object), ByVal key As String, ByVal delete As Boolean) As String
        Dim id As Integer = If(record.ContainsKey(key), CInt(record(key)), 0)
        list.RemoveAll(Function(r) CInt(r(key)) = id)
        If Not delete Then
            If id < 1 Then
                id = nextID
                nextID += 1
            End If
            record(key) = id
            list.Add(record)
        End If
        Return json.Serialize(New Dictionary(Of String, String) From {{"errormessage", ""}, {"successmessage", CStr(id)}})
    End Function

    ' The validation web service (EmailValidation, iAddressPhone, InternationalValidation): one
    ' JSONWSOutAddress for each record of the task's list, from that record alone.
    Private Function Validate(ByVal task As Dictionary(Of String, Object)) As String
        Dim results As New List(Of Dictionary(Of String, Object))
        For Each record As Dictionary(Of String, Object) In CType(task("list"), Object())
            Dim r As New Dictionary(Of String, Object) From {{"id", Field(record, "id")}}
            If Flag(task, "email_validation") Then
                Dim email As String = Field(record, "email")
                Dim valid As Boolean = Regex.IsMatch(email, "^[^@\s]+@[^@\s]+\.[A-Za-z]{2,}$")
                r("email") = email
                r("emailStatus") = If(valid, "Valid", "Invalid")
                r("emailRisk") = If(valid, "Low", "High")
                r("emailIsDisposableOrTemporary") = False
            End If
            If Flag(task, "phone_validation") Then
                Dim digits As String = Regex.Replace(Field(record, "phone"), "\D", "")
                If digits.Length = 11 AndAlso digits.StartsWith("1") Then digits = digits.Substring(1)
                Dim valid As Boolean = digits.Length = 10 AndAlso digits(0) >= "2"c
                r("phoneIsValid") = valid
                r("phoneStatus") = If(valid, "Valid", "Invalid")
                r("phoneNumberType") = If(valid, "Unknown", "")
                r("phoneInternational") = If(valid, "+1 " & digits.Substring(0, 3) & "-" & digits.Substring(3, 3) & "-" & digits.Substring(6), "")
                r("phoneNational") = If(valid, "(" & digits.Substring(0, 3) & ") " & digits.Substring(3, 3) & "-" & digits.Substring(6), "")
                r("phoneCarrierInformation") = ""
            End If
            If Flag(task, "int_correction") Then
                ' The address as sent, trimmed and in capitals; "V" when street, city and country are there.
                For Each name As String In {"add1", "add2", "city", "provState", "postalZip", "country", "firmname", "urbanization"}
                    r(name) = Field(record, name).Trim().ToUpperInvariant()
                Next
                Dim complete As Boolean = r("add1") <> "" AndAlso r("city") <> "" AndAlso r("country") <> ""
                r("valid") = If(complete, "V", "U")
                r("list") = New Object() {}
            End If
            results.Add(r)
        Next
        Return json.Serialize(results)
    End Function

    Private Shared Function Field(ByVal record As Dictionary(Of String, Object), ByVal name As String) As String
        Return If(record.ContainsKey(name) AndAlso record(name) IsNot Nothing, CStr(record(name)), "")
    End Function

    Private Shared Function Flag(ByVal task As Dictionary(Of String, Object), ByVal name As String) As Boolean
        Return task.ContainsKey(name) AndAlso task(name) IsNot Nothing AndAlso CBool(task(name))
    End Function

End Class
