' Sends HTTP requests for a WinForms program: form posts and GET queries that return response
' text, JSON requests, multipart uploads, form-driven file downloads, and asynchronous posts that
' report back through events. The string-data and collection-data paths run through
' DownloadInfoCustomPbar and DownloadStringPbar respectively. Both join the base URL and resource
' name, choose a timeout for the shared MyWebClient, and return the body with one trailing newline
' removed, or an empty string on failure. URL, Response, the header collection, the
' progress-control references and the silent flag are instance state that each call overwrites, so
' reading them afterwards shows the last call's values. The JSON and upload methods may switch the
' process-wide ServicePointManager.SecurityProtocol for one call and put the saved value back in
' their Finally blocks.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Web.Script.Serialization

Public Class WebClientEx
    Implements IDisposable
    ''' <summary>
    ''' Passed as the first argument of every D.FileLog call in the class.
    ''' </summary>
    Private Const LOG_FILE_WEB As String = "Web.log"

    ''' <summary>
    ''' Filled by AddHeader and sent by DownloadString. HttpUploadFile and HttpSendEmail replace it
    ''' with their response headers, and GetHeaders formats whatever it holds at the time.
    ''' </summary>
    Private _headers As New WebHeaderCollection()
    ''' <summary>
    ''' Holds the handlers for both custom events. ExecuteComplete is keyed by the shared object
    ''' below and ExecutePostDataComplete by a string literal.
    ''' </summary>
    Private ReadOnly Events As New EventHandlerList
    ''' <summary>
    ''' Set True by Execute before the asynchronous upload starts and cleared by the completion
    ''' handlers. StillExecuting combines it with WebClient.IsBusy.
    ''' </summary>
    Private currentlyExecuting As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive its completion events. The
    ''' synchronous posts, GETs, downloads and asynchronous Execute calls all share this one client,
    ''' including its Timeout and Headers.
    ''' </summary>
    Private WithEvents WebClient As New MyWebClient
    Private ParameterCollection As NameValueCollection = New NameValueCollection()

    ''' <summary>
    ''' Only the object's identity matters; one shared key serves every instance, because each
    ''' instance has its own EventHandlerList.
    ''' </summary>
    Private Shared ReadOnly ExecuteCompleteEventKey As New Object

    Public ReadOnly Property Pbar As ProgressBar
    Public ReadOnly Property Lblinfo As Label
    Public ReadOnly Property SilentErrorMode As Boolean

    Public Property DestFileName As String
    Public Property Timeout As Integer
    ''' <summary>
    ''' Set by the request methods to the full target URL, except DownloadString, which stores only
    ''' the host name.
    ''' </summary>
    Public ReadOnly Property URL As String
    ''' <summary>
    ''' Body text or error text from the upload, email and REST methods; the string-returning
    ''' methods do not set it.
    ''' </summary>
    Public ReadOnly Property Response As String
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, which the download paths read as "use 300000 ms".
    ''' The protocol assignment changes a process-wide setting, so it affects every
    ''' ServicePointManager connection in the process, not only this instance.
    ''' </summary>
    Public Sub New()
        SilentErrorMode = False
        Timeout = Nothing
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls13
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' SuppressFinalize is called even though the class declares no finalizer, which keeps the
        ' standard dispose pattern intact for derived classes.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private disposedValue As Boolean = False ' To detect redundant calls
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' disposedValue makes a second Dispose call a no-op, so the inner client is disposed at
        ' most once.
        If Not disposedValue Then
            If disposing Then
                WebClient.Dispose()
            End If
        End If
        disposedValue = True
    End Sub

    ''' <summary>
    ''' Only GET and POST are ever tested. Any other value, including STOR (3), takes the GET branch
    ''' in DownloadInfoCustomPbar and DownloadStringPbar.
    ''' </summary>
    Public Enum HTTPMethodEnum As Short
        [GET] = 1
        POST = 2
        STOR
    End Enum
    Public Sub ClearParameters()
        ParameterCollection.Clear()
    End Sub
    Public Sub AddParameters(strData As String(), otherStrData As String())
        AddParameters(strData)
        AddParameters(otherStrData)
    End Sub
    ''' <summary>
    ''' Splits each entry at its first "=": "a=b=c" adds key a with value "b=c", and "flag" adds key
    ''' flag with an empty value. Values are stored raw; encoding happens later in
    ''' PrintParametersGetData. Adding a key that already exists appends a second value rather than
    ''' replacing it.
    ''' </summary>
    Public Sub AddParameters(strData As String())

        For Each s As String In strData
            Dim key As String, val As String
            If s.Contains("=") Then
                key = s.Substring(0, s.IndexOf("="))
                val = s.Substring(s.IndexOf("=") + 1)
            Else
                key = s
                val = ""
            End If
            ParameterCollection.Add(key, val)
        Next

    End Sub
    ''' <summary>
    ''' Returns the live collection, not a copy, so a caller's changes show up in later calls.
    ''' </summary>
    Public Function GetParameters() As NameValueCollection
        Return ParameterCollection
    End Function
    Public Function PrintParametersGetData() As String
        Return PrintParametersGetData(ParameterCollection)
    End Function
    ''' <summary>
    ''' Keys are written as given and are not encoded. For a repeated key, Get returns all its
    ''' values joined by commas, so they travel as one encoded value.
    ''' </summary>
    Public Function PrintParametersGetData(ByRef paramData As NameValueCollection) As String
        Dim ret As String

        ret = ""

        For Each k As String In paramData.AllKeys
            ' The separator is skipped while ret is still blank, so keys a and b give "a=1&b=2".
            ' Each value is URL-encoded, so "a b&c" goes as "a+b%26c".
            ret &= (If(String.IsNullOrWhiteSpace(ret), "", "&")).ToString & k & "=" & System.Web.HttpUtility.UrlEncode(paramData.Get(k))
        Next

        Return ret

    End Function
    ''' <summary>
    ''' Only stores the references. Every DownloadInfo/DownloadString call overwrites them, and the
    ''' overloads without controls set them to Nothing.
    ''' </summary>
    Public Overloads Sub SetProgressBars(ByRef pbar As ProgressBar, ByRef lbl As Label)

        _Pbar = pbar
        _Lblinfo = lbl

    End Sub


    Public Overloads Function DownloadInfoGetCustom(ByVal inUrl As String, ByVal jsp As String, ByRef strGetData As String, ByRef inSilentErrorMode As Boolean) As String

        ' Passes Nothing for both controls, so any controls stored earlier are cleared.
        Return DownloadInfoCustomPbar(inUrl, jsp, HTTPMethodEnum.GET, strGetData, inSilentErrorMode, Nothing, Nothing)

    End Function

    Public Overloads Function DownloadInfoGetCustomPbar(ByVal inUrl As String, ByVal jsp As String, ByRef strGetData As String,
                                                        ByRef inSilentErrorMode As Boolean,
                                                        ByRef pBar As ProgressBar,
                                                        ByRef lblInfo As Label
                                                        ) As String

        Return DownloadInfoCustomPbar(inUrl, jsp, HTTPMethodEnum.GET, strGetData, inSilentErrorMode, pBar, lblInfo)

    End Function

    Public Overloads Function DownloadInfoPostCustomSecure(ByVal inUrl As String, ByVal jsp As String, ByRef strPostData As String, ByRef inSilentErrorMode As Boolean) As String
        If C.isProduction() AndAlso inUrl.ToLower.StartsWith("http://") AndAlso inUrl.Contains("localhost") = False Then
            inUrl = "https://" & inUrl.Substring(7)
        End If

        Return DownloadInfoCustom(inUrl, jsp, HTTPMethodEnum.POST, strPostData, inSilentErrorMode)

    End Function

    Public Overloads Function DownloadInfoPostCustom(ByVal inUrl As String, ByVal jsp As String, ByRef strPostData As String, ByRef inSilentErrorMode As Boolean) As String

        Return DownloadInfoCustom(inUrl, jsp, HTTPMethodEnum.POST, strPostData, inSilentErrorMode)

    End Function

    Public Overloads Function DownloadInfoPostCustomPbar(ByVal inUrl As String, ByVal jsp As String,
                                                         ByRef strPostData As String,
                                                         ByRef inSilentErrorMode As Boolean,
                                                         ByRef pBar As ProgressBar,
                                                         ByRef lblInfo As Label) As String

        Return DownloadInfoCustomPbar(inUrl, jsp, HTTPMethodEnum.POST, strPostData, inSilentErrorMode, pBar, lblInfo)

    End Function

    Public Overloads Function DownloadInfoCustom(ByVal inUrl As String, ByVal jsp As String,
                                                 ByRef mode As HTTPMethodEnum, ByRef strdata As String,
                                                 ByRef inSilentErrorMode As Boolean) As String

        ' Shared funnel for the methods without controls; the chosen method decides the POST or
        ' GET branch.
        Return DownloadInfoCustomPbar(inUrl, jsp, mode, strdata, inSilentErrorMode, Nothing, Nothing)

    End Function
    Public Function DownloadInfoSpecifySecure(ByVal jsp As String, ByVal method As HTTPMethodEnum,
                                              ByVal strPostData As String,
                                              ByVal SERVERURL As String) As String
        Dim URL2Use As String

        URL2Use = SERVERURL
        If SERVERURL.ToLower.StartsWith("http://") Then
            If String.IsNullOrWhiteSpace(Environment.GetEnvironmentVariable("IADDRESS_SERVER_URL_SSL")) Then
                URL2Use = Le("https://") & Mid(SERVERURL, 8)
            End If
        ElseIf SERVERURL.ToLower.StartsWith("https://") = False Then
            URL2Use = Le("https://") & SERVERURL
        End If
        ' Silent error mode is always forced to False on this path.
        Return DownloadInfoCustomPbar(URL2Use, jsp, method, strPostData, False, Nothing, Nothing)
    End Function
    Public Function DownloadInfoSpecifyUnsecure(ByVal jsp As String, ByVal method As HTTPMethodEnum,
                                              ByVal strPostData As String,
                                              ByVal SERVERURL As String) As String
        ' The server URL is used exactly as given, with no scheme change.
        Return DownloadInfoCustomPbar(SERVERURL, jsp, method, strPostData, False, Nothing, Nothing)
    End Function
    Friend Overloads Function Post(ByVal url As String, ByVal servlet As String,
                                   strPostData As String, ByVal silentErrorMode As Boolean,
                                   ByVal progressBar As ProgressBar, ByVal lblInfo As Label) As String

        ' String-data overload of Post; the collection overloads further down go through
        ' DownloadStringPbar instead.
        Return DownloadInfoCustomPbar(url, servlet, WebClientEx.HTTPMethodEnum.POST, strPostData, silentErrorMode, progressBar, lblInfo)
    End Function

    Public Overloads Function DownloadInfoCustomPbar(ByVal inUrl As String, ByVal jsp As String,
                                                     ByRef method As HTTPMethodEnum, ByRef strdata As String,
                                                     ByRef inSilentErrorMode As Boolean,
                                                     ByRef pBar As ProgressBar,
                                                     ByRef lblInfo As Label) As String
        Dim theURL As String

        Dim postName As String
        Dim postValue As String
        Dim reqParm As New NameValueCollection
        Dim responseData As String
        Dim s As String
        Dim a As String()
        Dim bytes() As Byte

        ' Maintain global pointers to the progress bars
        _Pbar = pBar
        _Lblinfo = lblInfo

        ' Set global silent error mode flag (TRUE to silence error dialogs)
        _SilentErrorMode = inSilentErrorMode

        If Right(inUrl, 1) <> "/" Then
            inUrl &= "/"
        End If
        theURL = inUrl & jsp
        ' DestFileName is cleared, and URL records the full target so callers can read it after
        ' the call.
        _DestFileName = ""
        _URL = theURL
        ' A Timeout of 0 means "not set" and selects 300000 ms (five minutes). The value is
        ' assigned on every call because it persists on the shared client and other methods also
        ' rely on it.
        If _Timeout <> Nothing Then
            WebClient.Timeout = _Timeout
        Else
            WebClient.Timeout = 300000
        End If
        If (method = HTTPMethodEnum.POST) Then
            ' The logged line includes the undecoded form data.
            D.FileLog(LOG_FILE_WEB, "POST URL:" & theURL & "?" & strdata)
            ' Empty pieces are skipped, and a piece without "=" is sent as a name with an empty
            ' value. Only the first "=" splits, so "a=b=c" gives name a and value "b=c".
            a = strdata.Split("&"c)
            For Each s In a
                If s = "" Then Continue For
                If InStr(s, "=", vbBinaryCompare) = 0 Then s &= "="
                postName = Mid(s, 1, InStr(s, "=", vbBinaryCompare) - 1)
                postValue = Mid(s, InStr(s, "=", vbBinaryCompare) + 1)
                ' Only the value goes through URLDecode before it is added; the name is added as
                ' written. UploadValues encodes the collection again when it builds the body.
                reqParm.Add(postName, URLDecode(postValue))
            Next
            Try
                ' Blocking call that sends the collection as an application/x-www-form-urlencoded
                ' body.
                bytes = WebClient.UploadValues(theURL, "POST", reqParm)
                ' The reply is always decoded as UTF-8, whatever charset the server declares.
                responseData = (New System.Text.UTF8Encoding()).GetString(bytes)
                D.FileLog(LOG_FILE_WEB, "POST Response:" & responseData)
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (1):" & ex.Message, "", False)
                D.FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "POST URL:" & theURL & "?" & strdata)
                ' Any failure turns into an empty result, so callers cannot tell a failed request
                ' from an empty body.
                responseData = ""
            End Try
        Else
            D.FileLog(LOG_FILE_WEB, "GET URL:" & theURL)
            Try
                responseData = WebClient.DownloadString(theURL & "?" & strdata)
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (2):" & ex.Message, "", False)
                D.FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "GET URL:" & theURL & "?" & strdata)
                responseData = ""
            End Try
        End If
        ' Pumps the Windows message queue after the blocking call so the UI can repaint. Queued UI
        ' events can also run at this point, re-entrantly.
        Application.DoEvents()
        ' Removes exactly one trailing Environment.NewLine: "OK" plus two newlines comes back as
        ' "OK" plus one newline, and a body ending in a bare line feed is left as it is.
        If Right(responseData, 2) = Environment.NewLine Then
            Return Left(responseData, responseData.Length - 2)
        Else
            Return responseData
        End If

    End Function

    ''' <summary>
    ''' Starts an asynchronous form POST; the result arrives through ExecuteComplete, and userToken
    ''' comes back as e.UserState.
    ''' </summary>
    Public Sub Execute(ByVal url As String, ByVal strPostData As String, ByVal userToken As Object)
        Dim reqParm As New NameValueCollection
        Dim getData As String
        Dim s As String
        Dim a As String()
        Dim postName As String
        Dim postValue As String

        getData = ""
        If url.Contains("?") Then
            getData = Mid(url, InStrRev(url, "?") + 1)
            url = Left(url, InStrRev(url, "?") - 1)
        End If
        If strPostData <> "" Then
            If Left(strPostData, 1) = "&" Then
                If getData <> "" Then
                    getData &= strPostData
                Else
                    getData = Mid(strPostData, 2)
                End If
            Else
                If getData <> "" Then
                    getData &= "&" & strPostData
                Else
                    getData = strPostData
                End If
            End If
        End If
        ' Every field, including those that came from the query string, goes into the POST body;
        ' nothing stays in the URL.
        a = getData.Split("&"c)

        For Each s In a
            postName = Mid(s, 1, InStr(s, "=", vbBinaryCompare) - 1)
            postValue = Mid(s, InStr(s, "=", vbBinaryCompare) + 1)
            reqParm.Add(postName, URLDecode(postValue))
        Next
        _URL = url
        ' The header is set on the shared client's Headers, so later requests through that client
        ' also send it.
        WebClient.Headers.Item("User-Agent") = "Mozilla/5.0 (Windows; U; MSIE 9.0; Windows NT 9.0; en-US)"
        ' Set before the call so that StillExecuting reports True even before the client marks
        ' itself busy.
        currentlyExecuting = True
        WebClient.UploadValuesAsync(New Uri(url), "POST", reqParm, userToken)

    End Sub
    ''' <summary>
    ''' Sends PostData as raw UTF-8 bytes; completion is reported through ExecutePostDataComplete.
    ''' currentlyExecuting is not set here, so StillExecuting relies on IsBusy for this path.
    ''' </summary>
    Public Sub ExecutePostData(ByVal url As String, ByVal PostData As String, ByVal userToken As Object)

        ' The Content-Type header goes onto the shared client's Headers and stays there for later
        ' requests.
        WebClient.Headers.Add(HttpRequestHeader.ContentType, "application/x-www-form-urlencoded")
        WebClient.UploadDataAsync(New Uri(url), "POST", Text.Encoding.UTF8.GetBytes(PostData), userToken)

    End Sub
    ''' <summary>
    ''' On success, result holds the body, errorMessage is empty and statusCode is OK. On failure,
    ''' result is empty and errorMessage holds the server's error body or the exception message.
    ''' </summary>
    Public Class WebExResult
        Public result As String
        Public errorMessage As String
        Public statusCode As HttpStatusCode

        Public Sub New(ByVal result As String, ByVal errorMessage As String, ByVal statusCode As HttpStatusCode)
            Me.result = result
            Me.errorMessage = errorMessage
            Me.statusCode = statusCode
        End Sub
    End Class
    Public Function SendJSONRequest(ByVal url As String, ByVal paramData As NameValueCollection, ByVal HttpMethod As String, ByVal headerData As NameValueCollection) As WebExResult
        ' SystemDefault normally differs from the Tls12|Tls13 value set in the constructor, so
        ' SendWebRequest switches the process-wide protocol for the duration of this call.
        Return SendJSONRequest(url, paramData, HttpMethod, headerData, SecurityProtocolType.SystemDefault)
    End Function
    Public Function SendJSONRequest(ByVal url As String, ByVal paramData As NameValueCollection, ByVal HttpMethod As String, ByVal headerData As NameValueCollection, ByVal security As SecurityProtocolType) As WebExResult
        Dim serializer As New JavaScriptSerializer()

        Dim jsonData As Object = New Dynamic.ExpandoObject
        Dim jsonDictionary As IDictionary(Of String, Object) = jsonData
        Dim jsonDataBytes As Byte() = New Byte() {}

        If paramData IsNot Nothing Then
            ' The condition reads as "GET or HEAD, or OPTIONS". For those methods the parameters
            ' go into the query string as url?a=1&b=2, with values passed through URLEncode. For
            ' every other method they become JSON object members, such as {"a":"1"}.
            If Not (HttpMethod.ToUpper <> "GET" AndAlso HttpMethod.ToUpper <> "HEAD") OrElse HttpMethod.ToUpper = "OPTIONS" Then
                Dim anchar As String = "?"
                For Each k As String In paramData.AllKeys
                    url &= anchar & k & "=" & URLEncode(paramData(k))
                    If anchar = "?" Then anchar = "&"
                Next
            Else
                For Each k As String In paramData.AllKeys
                    jsonDictionary(k) = paramData(k)
                Next
            End If
        End If
        ' A body is produced only when at least one key was collected; otherwise an empty array is
        ' sent and the Content-Length is 0.
        If jsonDictionary.Count > 0 Then
            jsonDataBytes = Encoding.UTF8.GetBytes(serializer.Serialize(jsonData))
        End If
        If headerData Is Nothing Then
            headerData = New NameValueCollection
        End If
        Try
            ' When the caller passes a collection, this entry is set on that same object, so it
            ' is still there after the call returns.
            headerData("Content-Type") = "application/json"
            Return SendWebRequest(New Uri(url), jsonDataBytes, HttpMethod, headerData, security)
        Catch ex As Exception
            ' Exceptions that SendWebRequest lets through, such as an invalid URI, become
            ' BadRequest results carrying the exception message.
            Return New WebExResult(String.Empty, ex.Message, HttpStatusCode.BadRequest)
        End Try
    End Function

    Private Function SendWebRequest(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal httpMethod As String, ByVal headers As NameValueCollection, ByVal security As SecurityProtocolType) As WebExResult
        Dim responseText As String
        ' The protocol setting is process-wide, so other threads connecting while this call runs
        ' see the temporary value until the Finally block restores it.
        Dim savesecurity As SecurityProtocolType = ServicePointManager.SecurityProtocol
        Try
            If security <> savesecurity Then
                ServicePointManager.SecurityProtocol = security
            End If
            Dim request As HttpWebRequest = HttpWebRequest.Create(uri)
            ' The method is upper-cased. GET, HEAD and OPTIONS discard the body, and any
            ' unrecognised method, for example "FOO", is sent as POST.
            Select Case httpMethod.ToUpper
                Case "POST", "PUT", "PATCH", "DELETE"
                    request.Method = httpMethod.ToUpper()
                Case "GET", "HEAD", "OPTIONS"
                    request.Method = httpMethod.ToUpper()
                    jsonDataBytes = New Byte() {}
                Case Else
                    request.Method = "POST"
            End Select
            ' Set before the headers are applied, so a Content-Length entry in headers overrides
            ' this value through TryHeaderSet.
            request.ContentLength = jsonDataBytes.Length
            If headers IsNot Nothing Then
                For Each header As String In headers.AllKeys
                    ' Restricted headers must be set through HttpWebRequest properties, and
                    ' TryHeaderSet does that. Any other header is added, or replaced if it is
                    ' already present.
                    If Not TryHeaderSet(request, header, headers(header)) Then
                        If request.Headers(header) Is Nothing Then
                            request.Headers.Add(header, headers(header))
                        Else
                            request.Headers(header) = headers(header)
                        End If
                    End If
                Next
            End If
            If jsonDataBytes.Length > 0 Then
                Using stream = request.GetRequestStream()
                    stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
                End Using

            End If
            ' GetResponse throws WebException for error status codes, so reaching this point means
            ' success.
            Using webResponse As HttpWebResponse = request.GetResponse()
                Using reader = New StreamReader(webResponse.GetResponseStream())
                    responseText = reader.ReadToEnd()
                End Using
            End Using
            ' Any response that GetResponse returns without throwing is reported as OK, whatever
            ' its actual success code.
            Return New WebExResult(responseText, "", HttpStatusCode.OK)
        Catch ex As WebException
            ' An HTTP error response carries its own status and body, which are returned as the
            ' error. Failures without a response, such as DNS errors or timeouts, fall through to
            ' BadRequest.
            If ex.Response IsNot Nothing Then
                Using webResponse As HttpWebResponse = ex.Response
                    Using reader = New StreamReader(webResponse.GetResponseStream())
                        responseText = reader.ReadToEnd()
                        Return New WebExResult(String.Empty, responseText, webResponse.StatusCode)
                    End Using
                End Using
            End If
            Return New WebExResult(String.Empty, ex.Message, HttpStatusCode.BadRequest)
        Finally
            If security <> savesecurity Then
                ServicePointManager.SecurityProtocol = savesecurity
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the header was applied through a request property or deliberately dropped
    ''' (Host, Date, Transfer-Encoding), and False when the caller must add it as an ordinary
    ''' header. Matching ignores case because the key is upper-cased.
    ''' </summary>
    Private Function TryHeaderSet(ByRef request As HttpWebRequest, ByVal key As String, ByVal value As String) As Boolean
        Select Case key.ToUpper
            Case "ACCEPT"
                request.Accept = value
            Case "CONNECTION"
                ' Only the value "close", in any case, turns keep-alive off; any other value, such
                ' as "keep-alive", leaves it on, and the value itself is not sent.
                request.KeepAlive = Not String.Equals(value, "close", StringComparison.OrdinalIgnoreCase)
            Case "CONTENT-LENGTH"
                request.ContentLength = GetAnyLong(value)
            Case "CONTENT-TYPE"
                request.ContentType = value
            Case "EXPECT"
                request.Expect = value
            Case "IF-MODIFIED-SINCE"
                request.IfModifiedSince = GetAnyDate(value)
            Case "RANGE"
                SetRequestRange(request, value)
            Case "REFERER"
                request.Referer = value
            Case "USER-AGENT"
                request.UserAgent = value
            Case "HOST", "DATE", "TRANSFER-ENCODING"
                ' ignore sets on these headers
            Case Else
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Each comma-separated piece becomes a range. "0-499,1000" adds AddRange(0, 499) and
    ''' AddRange(1000). "1000-" splits into "1000" and an empty string, and "-500" into an empty
    ''' string and "500"; in both cases one part fails to parse and the piece is skipped.
    ''' "bytes=0-499" is also skipped, because "bytes=0" does not parse.
    ''' </summary>
    Private Sub SetRequestRange(ByRef request As HttpWebRequest, ByVal range As String)
        Dim min As Integer
        Dim max As Integer
        Dim ranges As List(Of String) = New List(Of String)
        ranges.AddRange(range.Split(","c))
        While ranges.Count > 0
            Dim value As String() = ranges(0).Split("-"c)
            If 2 = value.Length Then
                If Integer.TryParse(value(0), min) AndAlso Integer.TryParse(value(1), max) Then
                    request.AddRange(min, max)
                End If
            ElseIf 1 = value.Length Then
                If Integer.TryParse(value(0), min) Then
                    request.AddRange(min)
                End If
            End If
            ranges.RemoveAt(0)
        End While
    End Sub
    Public Function RestUploadFile(ByVal url As String, ByVal fieldValues As NameValueCollection, ByVal headers As NameValueCollection, ByVal security As SecurityProtocolType) As HttpStatusCode
        Dim savesecurity As SecurityProtocolType = ServicePointManager.SecurityProtocol
        ' All four entries are required; if any is missing, Response gets the text from Lt and the
        ' call returns BadRequest without contacting the server.
        If headers("Accept") Is Nothing OrElse headers("Authorization") Is Nothing OrElse fieldValues("environment") Is Nothing OrElse fieldValues("filename") Is Nothing Then
            _Response = Lt("Missing field or header")
            Return HttpStatusCode.BadRequest
        End If

        Try
            If security <> savesecurity Then
                ServicePointManager.SecurityProtocol = security
            End If
            Dim authorization = headers("Authorization")
            ' Only the bare file name goes into the "filename" field, while the full path is used
            ' to open the file.
            Dim filename As String = Path.GetFileName(fieldValues("filename"))
            Dim environmentName As String = fieldValues("environment")
            Dim fullFilename As String = fieldValues("filename")

            Dim FIXED_HTTP_2_ENDPOINT As String = If(String.IsNullOrWhiteSpace(Environment.GetEnvironmentVariable("IADDRESS_SERVER")), "https://pdx.usps.com", Environment.GetEnvironmentVariable("IADDRESS_SERVER").TrimEnd("/"c)) & "/api/manifests"

            Dim url1 As String = FIXED_HTTP_2_ENDPOINT

            Using client As New HttpClient()
                ' Substring(6) drops the first six characters, so an "Authorization" value of
                ' "Basic abc==" becomes the credential "abc==".
                client.DefaultRequestHeaders.Authorization = New Http.Headers.AuthenticationHeaderValue("Basic", authorization.Substring(6))
                client.DefaultRequestHeaders.Accept.Add(New Http.Headers.MediaTypeWithQualityHeaderValue(headers("Accept")))
                Using content = New MultipartFormDataContent
                    content.Add(New StringContent(filename), "filename")
                    content.Add(New StringContent(environmentName), "environment")
                    ' file content
                    Dim fileStream = New FileStream(fullFilename, FileMode.Open, FileAccess.Read)
                    Dim fileContent = New StreamContent(fileStream)
                    fileContent.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/octet-stream")
                    ' The file goes in a part named "multipartFile" with content type
                    ' application/octet-stream, after the two plain text fields.
                    content.Add(fileContent, "multipartFile", Path.GetFileName(fullFilename))

                    ' .Result blocks the calling thread until the upload finishes.
                    Dim uploadResponse As HttpResponseMessage = client.PostAsync(url1, content).Result
                    If uploadResponse.IsSuccessStatusCode Then
                        _Response = uploadResponse.Content.ReadAsStringAsync().Result
                        Return HttpStatusCode.OK
                    End If
                    ' On a non-success status, Response gets the reason phrase, not the body, and
                    ' the server's status code is returned.
                    _Response = uploadResponse.ReasonPhrase
                    Return uploadResponse.StatusCode
                End Using
            End Using
        Catch ex As Exception
            ' Exceptions such as a missing file or a network failure become BadRequest, with the
            ' exception message in Response.
            _Response = ex.Message
            Return HttpStatusCode.BadRequest
        Finally
            If security <> savesecurity Then
                ServicePointManager.SecurityProtocol = savesecurity
            End If
        End Try
    End Function
    Public Function HttpUploadFile(ByVal url As String, ByVal filePath As String,
                    ByVal filename As String, formFields As NameValueCollection,
                    additionalHeaders As NameValueCollection, ByVal security As SecurityProtocolType) As HttpStatusCode
        ' Uses the file name as the multipart field name as well.
        Return HttpUploadFile(url, filePath, filename, filename, formFields, additionalHeaders, security)
    End Function
    Public Function HttpUploadFile(ByVal url As String, ByVal filePath As String, ByVal fileheader As String,
                    ByVal filename As String, formFields As NameValueCollection,
                    additionalHeaders As NameValueCollection, ByVal security As SecurityProtocolType) As HttpStatusCode
        Dim savesecurity As SecurityProtocolType = ServicePointManager.SecurityProtocol
        ' The GUID in "N" format gives 32 hex digits, making the boundary unique for each request.
        Dim boundary As String = String.Format("---------------------------{0:N}", Guid.NewGuid())
        ' boundaryBytes is newline, "--boundary", newline; the closing form adds "--" before the
        ' final newline.
        Dim boundaryBytes As Byte() = Encoding.UTF8.GetBytes(String.Format("{0}--{1}{2}", Environment.NewLine, boundary, Environment.NewLine))
        Dim endBoundaryBytes As Byte() = Encoding.UTF8.GetBytes(String.Format("{0}--{1}--{2}", Environment.NewLine, boundary, Environment.NewLine))
        Dim uploadResponse As HttpWebResponse = Nothing
        Try
            If security <> savesecurity Then
                ServicePointManager.SecurityProtocol = security
            End If
            ' Default credentials are attached, and the full length is computed before any write,
            ' because ContentLength must equal the bytes actually sent.
            Dim request As HttpWebRequest = HttpWebRequest.Create(url)
            request.ContentType = String.Format("multipart/form-data; boundary={0}", boundary)
            request.Method = "POST"
            request.KeepAlive = True
            request.Credentials = CredentialCache.DefaultCredentials
            Dim requestLength As Long = 0
            For Each key As String In formFields.Keys
                ' This counted line has the same byte length as what the write loop sends for each
                ' field. The newline that ends the value here stands in for the newline that opens
                ' the next boundary there.
                Dim formFieldLine As String = String.Format("--{0}{1}", boundary, Environment.NewLine) +
                                        String.Format("Content-Disposition: form-data; name=""{0}""", key) +
                                        String.Format("{0}{1}", Environment.NewLine, Environment.NewLine) +
                                        String.Format("{0}{1}", formFields(key), Environment.NewLine)
                requestLength += Encoding.UTF8.GetByteCount(formFieldLine)
            Next
            requestLength += boundaryBytes.Length
            Dim fileHeaderLine As String = String.Format("Content-Disposition: form-data; name=""{0}""; filename=""{1}""{2}", fileheader, filename, Environment.NewLine) +
                                        String.Format("Content-Type: application/octet-stream{0}", Environment.NewLine)
            ' Headers that TryHeaderSet cannot apply are not added as HTTP headers; they are
            ' written as extra header lines inside the file part.
            If additionalHeaders IsNot Nothing Then
                For Each header As String In additionalHeaders.AllKeys
                    If Not TryHeaderSet(request, header, additionalHeaders(header)) Then
                        fileHeaderLine &= String.Format("{0}: {1}{2}", header, additionalHeaders(header), Environment.NewLine)
                    End If
                Next
            End If
            fileHeaderLine &= String.Format("{0}", Environment.NewLine)
            requestLength += Encoding.UTF8.GetByteCount(fileHeaderLine)
            ' A missing file makes FileInfo.Length throw, before anything is sent.
            Dim uploadFileInfo As New FileInfo(filePath)
            requestLength += uploadFileInfo.Length
            requestLength += endBoundaryBytes.Length
            request.ContentLength = requestLength
            Using requestStream = request.GetRequestStream()
                For Each key As String In formFields.Keys
                    requestStream.Write(boundaryBytes, 0, boundaryBytes.Length)
                    Dim formFieldLine As String =
                                        String.Format("Content-Disposition: form-data; name=""{0}""", key) +
                                        String.Format("{0}{1}", Environment.NewLine, Environment.NewLine) +
                                        String.Format("{0}", formFields(key))
                    Dim formFieldLineBytes As Byte() = Encoding.UTF8.GetBytes(formFieldLine)
                    requestStream.Write(formFieldLineBytes, 0, formFieldLineBytes.Length)
                Next
                requestStream.Write(boundaryBytes, 0, boundaryBytes.Length)
                Dim fileHeaderLineBytes As Byte() = Encoding.UTF8.GetBytes(fileHeaderLine)
                requestStream.Write(fileHeaderLineBytes, 0, fileHeaderLineBytes.Length)

                Using fileStream As New FileStream(filePath, FileMode.Open, FileAccess.Read)
                    ' VB array bounds are inclusive, so this buffer holds 8193 bytes.
                    Dim buffer As Byte() = New Byte(8192) {}
                    Dim bytesRead As Int32
                    ' Copies the file in chunks until Read returns 0, the end of the stream.
                    Do
                        bytesRead = fileStream.Read(buffer, 0, buffer.Length)
                        If bytesRead > 0 Then
                            requestStream.Write(buffer, 0, bytesRead)
                        End If
                    Loop While bytesRead <> 0
                End Using
                requestStream.Write(endBoundaryBytes, 0, endBoundaryBytes.Length)
            End Using
            uploadResponse = request.GetResponse()
            ' The response headers replace the instance header collection, so GetHeaders reports
            ' them afterwards.
            _headers.Clear()
            _headers = uploadResponse.Headers
            Using reader As StreamReader = New StreamReader(uploadResponse.GetResponseStream())
                _Response = reader.ReadToEnd()
            End Using
            ' Unlike SendWebRequest, the server's actual success code is returned.
            Return uploadResponse.StatusCode
        Catch wex As WebException
            _headers.Clear()
            If wex.Response IsNot Nothing Then
                _headers = wex.Response.Headers
                Using reader As StreamReader = New StreamReader(wex.Response.GetResponseStream())
                    _Response = reader.ReadToEnd()
                End Using
            End If
            ' The exception message follows the error body in Response, and BadRequest is returned
            ' whatever status the server sent.
            _Response &= Environment.NewLine & wex.Message
            Return HttpStatusCode.BadRequest
        Finally
            ' The response is closed and the saved protocol restored even when an exception other
            ' than WebException escapes.
            If uploadResponse Is Nothing Then
            Else
                uploadResponse.Close()
            End If
            If security <> savesecurity Then
                ServicePointManager.SecurityProtocol = savesecurity
            End If
        End Try
    End Function
    Public Function HttpSendEmail(ByVal url As String, ByVal formFields As NameValueCollection) As HttpStatusCode
        ' The boundary is derived from the current tick count written in hex.
        Dim boundary As String = String.Concat("---------------------------", DateTime.Now.Ticks.ToString("x"))
        Dim boundaryBytes As Byte() = Encoding.UTF8.GetBytes(String.Concat(Environment.NewLine, "--", boundary, Environment.NewLine))

        Dim request As HttpWebRequest = HttpWebRequest.Create(url)
        request.ContentType = String.Concat("multipart/form-data; boundary=", boundary)
        request.Method = "POST"
        request.KeepAlive = True
        request.Credentials = CredentialCache.DefaultCredentials

        ' The body is written before the Try block, so connection or write errors here propagate
        ' to the caller.
        Dim requestStream As Stream = request.GetRequestStream()

        ' Template placeholders: {0} is the field name, {1} the value.
        Dim formDataTemplate As String = String.Concat("Content-Disposition: form-data; name=""{0}""", Environment.NewLine, Environment.NewLine, "{1}")
        For Each key As String In formFields.Keys
            requestStream.Write(boundaryBytes, 0, boundaryBytes.Length)
            Dim formItem As String = String.Format(formDataTemplate, key, formFields(key))
            Dim formItemBytes As Byte() = Encoding.UTF8.GetBytes(formItem)
            requestStream.Write(formItemBytes, 0, formItemBytes.Length)
        Next key

        Dim trailer As Byte() = Encoding.UTF8.GetBytes(String.Concat(Environment.NewLine, "--", boundary, "--", Environment.NewLine))
        requestStream.Write(trailer, 0, trailer.Length)
        requestStream.Close()

        Dim emailResponse As HttpWebResponse = Nothing

        Try
            emailResponse = request.GetResponse
            _headers.Clear()
            ' On success the response headers replace the instance header collection, and the body
            ' goes to Response.
            _headers = emailResponse.Headers
            Dim readers As StreamReader = New StreamReader(emailResponse.GetResponseStream)
            _Response = readers.ReadToEnd
            Return emailResponse.StatusCode
        Catch ex As Exception
            _headers.Clear()
            ' On failure the header collection holds a single entry with the exception message,
            ' which GetHeaders then shows.
            _headers.Add("Error sending email", ex.Message)
            Return HttpStatusCode.BadRequest
        Finally
            If emailResponse IsNot Nothing Then
                emailResponse.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Uses the shared client and its last Timeout: 100000 ms from MyWebClient's constructor, or
    ''' whatever the most recent DownloadInfo or DownloadString call assigned.
    ''' </summary>
    Public Sub DownloadFile(ByVal url As String, ByVal servlet As String, ByVal strData As String,
                             ByVal destFilename As String)

        Dim reqParm As New NameValueCollection
        Dim postName As String
        Dim postValue As String
        Dim s As String
        Dim a As String()
        Dim bytes As Byte()


        ' Add form data to the post parameter collection
        a = strData.Split("&"c)
        For Each s In a
            postName = Mid(s, 1, InStr(s, "=", vbBinaryCompare) - 1)
            postValue = Mid(s, InStr(s, "=", vbBinaryCompare) + 1)
            reqParm.Add(postName, postValue)
        Next
        Try
            bytes = WebClient.UploadValues(url & servlet, "POST", reqParm)
            ' An empty reply only logs a message, and an existing destination file is left
            ' untouched.
            If bytes.Length > 0 Then
                File.WriteAllBytes(destFilename, bytes)
            Else
                D.FileLog(LOG_FILE_WEB, Le("Download File file with 0 Bytes:") & url & servlet & " strData:" & strData)
            End If
        Catch ex As Exception
            D.FileLog(LOG_FILE_WEB, Le("Exception: Download File file with 0 Bytes:") & url & servlet & "?" & strData & " destFilename=" & destFilename & " " & ex.Message)
            ' Unlike the DownloadInfo methods, failures are logged and then re-thrown to the
            ' caller.
            Throw
        End Try

    End Sub

    Public Sub DownloadFile(url As String, ByVal servlet As String, ByVal reqParm As NameValueCollection,
                            destFilename As String)

        Dim bytes As Byte()

        Try
            D.FileLog(LOG_FILE_WEB, "url:" & url & " servlet:" & servlet & " post:" & reqParm.ToString)
            ' The collection is posted exactly as given.
            bytes = WebClient.UploadValues(url & servlet, "POST", reqParm)
            D.FileLog(LOG_FILE_WEB, "after call")
            If bytes.Length > 0 Then
                D.FileLog(LOG_FILE_WEB, Le("destFilename:") & destFilename & " len:" & bytes.Length)
                File.WriteAllBytes(destFilename, bytes)
            Else
                D.FileLog(LOG_FILE_WEB, Le("Download File file with 0 Bytes:") & url & servlet)
            End If
        Catch ex As Exception
            D.FileLog(LOG_FILE_WEB, Le("Exception: Download File file with 0 Bytes:") & url & servlet & " " & ex.Message)
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Blocking GET that returns the whole body; exceptions propagate. The reader detects the
    ''' encoding from a byte-order mark when one is present.
    ''' </summary>
    Public Function DownloadPageSource(ByVal url As String) As String

        Dim request As WebRequest = WebRequest.Create(url) ' address is the target webpage (html)
        Using pageResponse As WebResponse = request.GetResponse
            Using stream As StreamReader = New StreamReader(pageResponse.GetResponseStream, True)
                Return stream.ReadToEnd
            End Using
        End Using

    End Function

    Private Sub WebClient_UploadValuesCompleted(sender As Object, e As UploadValuesCompletedEventArgs) Handles WebClient.UploadValuesCompleted
        ' Me is passed as the sender, so handlers see this wrapper, not the inner client. The flag
        ' is cleared only after the handlers return.
        RaiseEvent ExecuteComplete(Me, e)
        currentlyExecuting = False
    End Sub

    ''' <summary>
    ''' Signature for ExecuteComplete; e carries the reply bytes in Result and the caller's token in
    ''' UserState.
    ''' </summary>
    Public Delegate Sub ExecuteCompleteEventHandler(ByVal sender As Object, ByVal e As UploadValuesCompletedEventArgs)

    ' Custom event, e.g. RaiseEvent ExecuteComplete()
    Public Custom Event ExecuteComplete As ExecuteCompleteEventHandler
        AddHandler(ByVal value As ExecuteCompleteEventHandler)
            ' EventHandlerList combines every delegate added under the same key into one multicast
            ' handler.
            Events.AddHandler(ExecuteCompleteEventKey, value)
        End AddHandler
        RemoveHandler(ByVal value As ExecuteCompleteEventHandler)
            Events.RemoveHandler(ExecuteCompleteEventKey, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As UploadValuesCompletedEventArgs)
            ' The combined delegate is looked up by the shared key and invoked only when at least
            ' one handler is registered.
            Dim handler As ExecuteCompleteEventHandler = CType(Events(ExecuteCompleteEventKey), ExecuteCompleteEventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub WebClient_UploadDataCompleted(sender As Object, e As UploadDataCompletedEventArgs) Handles WebClient.UploadDataCompleted
        Try
            ' The arguments are passed on as plain EventArgs; handlers can cast them to
            ' UploadDataCompletedEventArgs to read Result. currentlyExecuting is cleared only when
            ' a handler is registered or one throws.
            Dim handler As EventHandler = CType(Events("ExecutePostDataCompleteEvent"), EventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(Me, e)
                currentlyExecuting = False
            End If
        Catch ex As Exception
            currentlyExecuting = False
        End Try
    End Sub

    Public Custom Event ExecutePostDataComplete As EventHandler
        AddHandler(ByVal value As EventHandler)
            ' The same string literal serves as the key in every accessor and in the handler
            ' above. EventHandlerList matches keys by reference, which works because identical
            ' literals are interned.
            Events.AddHandler("ExecutePostDataCompleteEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Events.RemoveHandler("ExecutePostDataCompleteEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            CType(Events("ExecutePostDataCompleteEvent"), EventHandler).Invoke(sender, e)
        End RaiseEvent
    End Event

    ' Indicates whether the webclient is currently executing
    Public Function StillExecuting() As Boolean
        ' Or evaluates both sides, and DoEvents lets a polling loop keep the UI responsive while
        ' it waits.
        StillExecuting = WebClient.IsBusy Or currentlyExecuting
        Application.DoEvents()
    End Function

    ' Used to cancel an asynchronous execution
    Public Sub Cancel()
        ' The completion event still fires after a cancel, with Cancelled set to True.
        WebClient.CancelAsync()
    End Sub

    ' Used to add headers before calling DownloadString()
    Public Sub AddHeader(ByVal name As String, ByVal value As String)
        ' Setting an existing name replaces its value. Only DownloadString sends this collection.
        _headers.Item(name) = value
    End Sub

    Public Function DownloadString(url As String) As String
        Return DownloadString(New Uri(url))
    End Function

    Public Function DownloadString(url As Uri) As String
        ' Only the host name is stored, unlike the other methods, which store the full URL.
        _URL = url.Host
        ' A fresh client is used, so its timeout is 100000 ms regardless of the Timeout property.
        Using newWebClient = New MyWebClient()
            newWebClient.Headers = _headers
            DownloadString = newWebClient.DownloadString(url)
            ' Trim removes all leading and trailing whitespace, not just one trailing newline.
            DownloadString = DownloadString.Trim()
        End Using
    End Function

    ' Gets a string of the headers after DownloadString() is called
    Public Function GetHeaders() As String
        Dim s As String
        Dim ckey As String
        Dim a As String()
        Dim i As Integer

        s = ""
        ' Writes one "Name: value" line for each value, so a header with two values produces two
        ' lines.
        For i = 0 To _headers.Count - 1
            ckey = _headers.GetKey(i)
            a = _headers.GetValues(i)
            For Each s2 As String In a
                s &= ckey & ": " & s2 & Environment.NewLine
            Next
        Next

        Return s
    End Function

    ' MyWebClient can override the GetRequest function to set the specific timeout
    Private Class MyWebClient
        Inherits System.Net.WebClient
        Property Timeout As Integer
        Public Sub New()
            MyBase.New()
            Timeout = 100000
        End Sub

        Protected Overrides Function GetWebRequest(ByVal uri As Uri) As WebRequest
            Dim w As WebRequest = MyBase.GetWebRequest(uri)
            ' _Timeout here is the backing field of this nested class's own Timeout property, not
            ' the outer class's.
            w.Timeout = _Timeout
            Return w
        End Function
    End Class
    Friend Function GetMethod(ByVal url As String, ByVal servlet As String,
                              ByRef paramData As NameValueCollection,
                              ByVal silentErrorMode As Boolean) As String

        ' GET variant taking a collection; the parameters become the query string.
        Return DownloadStringPbar(url, servlet, WebClientEx.HTTPMethodEnum.GET, paramData, silentErrorMode, Nothing, Nothing)
    End Function
    Friend Overloads Function Post(ByVal url As String, ByVal servlet As String,
                          ByRef paramData As NameValueCollection, Optional ByVal silentErrorMode As Boolean = False) As String

        ' The collection is posted as given; silent mode defaults to False.
        Return DownloadStringPbar(url, servlet, WebClientEx.HTTPMethodEnum.POST, paramData, silentErrorMode, Nothing, Nothing)
    End Function

    Friend Overloads Function Post(ByVal url As String, ByVal servlet As String,
         ByRef paramData As NameValueCollection,
         ByVal silentErrorMode As Boolean,
         ByVal progressBar As ProgressBar, ByVal lblInfo As Label) As String

        Return DownloadStringPbar(url, servlet, WebClientEx.HTTPMethodEnum.POST, paramData, silentErrorMode, progressBar, lblInfo)
    End Function


    ''' <summary>
    ''' This behaves like DownloadInfoCustomPbar but takes the parameters as a collection. For GET
    ''' they are joined, their values URL-encoded, by PrintParametersGetData.
    ''' </summary>
    Private Function DownloadStringPbar(ByVal inUrl As String, ByVal jsp As String,
             ByRef method As HTTPMethodEnum, ByRef paramData As NameValueCollection,
             ByRef inSilentErrorMode As Boolean,
             ByRef pBar As ProgressBar,
             ByRef lblInfo As Label) As String
        ' Beyond what its summary says, the setup below matches DownloadInfoCustomPbar: it stores
        ' the controls, joins the URL with a slash, clears DestFileName and picks the timeout.
        Dim theURL As String

        ' Maintain global pointers to the progress bars
        _Pbar = pBar
        _Lblinfo = lblInfo

        ' Set global silent error mode flag (TRUE to silence error dialogs)
        _SilentErrorMode = inSilentErrorMode

        If Right(inUrl, 1) <> "/" Then
            inUrl &= "/"
        End If
        theURL = inUrl & jsp
        _DestFileName = ""
        _URL = theURL
        If _Timeout <> Nothing Then
            WebClient.Timeout = _Timeout
        Else
            WebClient.Timeout = 300000
        End If
        Dim bytes As Byte()
        Dim responseData As String
        If (method = HTTPMethodEnum.POST) Then
            D.FileLog(LOG_FILE_WEB, "POST URL:" & theURL)
            Try
                ' Unlike the string path, values are not run through URLDecode; the collection is
                ' sent as is and encoded once by UploadValues.
                bytes = WebClient.UploadValues(theURL, "POST", paramData)
                responseData = (New System.Text.UTF8Encoding()).GetString(bytes)
                D.FileLog(LOG_FILE_WEB, "POST Response:" & responseData)
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (1):" & ex.Message, "", False)
                ' The log shows the parameters as an encoded query string, even for POST.
                D.FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "POST URL:" & theURL & "?" & PrintParametersGetData(paramData))
                responseData = ""
            End Try
        Else
            D.FileLog(LOG_FILE_WEB, "GET URL:" & theURL)
            Try
                ' An empty collection still leaves a trailing "?" on the URL.
                responseData = WebClient.DownloadString(theURL & "?" & PrintParametersGetData(paramData))
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (2):" & ex.Message, "", False)
                D.FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "GET URL:" & theURL & "?" & PrintParametersGetData(paramData))
                responseData = ""
            End Try
        End If
        Application.DoEvents()
        ' Same single-newline trim as in DownloadInfoCustomPbar: "OK" plus a newline comes back as
        ' "OK".
        If Right(responseData, 2) = Environment.NewLine Then
            Return Left(responseData, responseData.Length - 2)
        Else
            Return responseData
        End If

    End Function
End Class
