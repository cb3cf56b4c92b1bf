' Wraps the framework's HTTP clients to send form posts, query-string gets, JSON requests and
' multipart uploads, and to run form posts asynchronously with completion events. Most synchronous
' calls pass through DownloadInfoCustomPbar or DownloadStringPbar, which join base URL and
' servlet, apply the timeout, log to Web.log and return the body text, or an empty string on
' failure. The upload, JSON and e-mail methods build HttpWebRequest or HttpClient requests
' themselves and report through a status code, WebExResult, Response and GetHeaders. Per-call
' state such as URL, Response, the headers collection and progress controls lives in instance
' fields, so each call overwrites what the previous one left. Option Compare Text makes the =, <>
' and InStr comparisons in this file case-insensitive.
Option Compare Text

Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Dynamic
Imports System.Web.Script.Serialization
Imports System.Net.Http

Public Class WebClientEx
    Implements IDisposable

    ''' <summary>
    ''' Name of the log that FileLog receives for every request, response and failure written in
    ''' this class.
    ''' </summary>
    Private Const LOG_FILE_WEB As String = "Web.log"

    ''' <summary>
    ''' Serves two roles: AddHeader fills it with request headers for DownloadString, while
    ''' HttpUploadFile and HttpSendEmail replace it with response headers. After an upload, the next
    ''' DownloadString therefore sends whatever that response returned.
    ''' </summary>
    Private _headers As New System.Net.WebHeaderCollection 'Added 10.02.13
    ''' <summary>
    ''' Backs the two custom events. ExecuteComplete is keyed by a shared object,
    ''' ExecutePostDataComplete by a string.
    ''' </summary>
    Private ReadOnly Events As New ComponentModel.EventHandlerList

    Public Sub New()
        ' ServicePointManager is process-wide, so each construction resets the protocol for every
        ' connection in the process. The methods that take a SecurityProtocolType switch it only
        ' for their own call.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 Or System.Net.SecurityProtocolType.Tls13
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Standard dispose pattern: the inner WebClient is disposed once, and later calls do nothing
    ''' because disposedValue is already True.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.WebClient.Dispose()
            End If
            Me.disposedValue = True
        End If
    End Sub

#Region " WebClient "

    ''' <summary>
    ''' Declared WithEvents so the UploadValuesCompleted and UploadDataCompleted handlers below
    ''' receive its async completions. The same instance serves both the sync and the async methods,
    ''' and WebClient refuses to start a second operation while one is running.
    ''' </summary>
    Private WithEvents WebClient As New MyWebClient

#End Region

#Region " Post Parameters "

    Public Sub ClearParameters()
        Me.ParameterCollection.Clear()
    End Sub

    ''' <summary>
    ''' Adds the array's entries first and then the remaining arguments, using the same parsing as
    ''' the ParamArray overload.
    ''' </summary>
    Public Sub AddParameters(ByVal strData() As String, ByVal ParamArray otherStrData() As String)
        AddParameters(strData)
        AddParameters(otherStrData)
    End Sub

    ''' <summary>
    ''' Each entry is split at its first "=", so "a=b=c" gives name "a" and value "b=c", and "flag"
    ''' gives "flag" with an empty value. Values are stored as given, without decoding. A repeated
    ''' name gathers its values in the collection, which returns them comma-joined.
    ''' </summary>
    Public Sub AddParameters(ByVal ParamArray strData() As String)
        For Each mData As String In strData
            If mData.Contains("=") Then
                Me.ParameterCollection.Add(mData.Substring(0, mData.IndexOf("=")), mData.Substring(mData.IndexOf("=") + 1))
            Else
                Me.ParameterCollection.Add(mData, "")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the field itself, so changes the caller makes show up in later calls.
    ''' </summary>
    Public Function GetParameters() As NameValueCollection
        Return Me.ParameterCollection
    End Function

    Public Function PrintParametersGetData() As String
        Return PrintParametersGetData(Me.ParameterCollection)
    End Function

    ''' <summary>
    ''' Only the values are encoded; keys go out as stored.
    ''' </summary>
    Public Function PrintParametersGetData(ByRef paramData As NameValueCollection) As String
        Dim tmp As String = ""
        For Each param In paramData.AllKeys
            ' This gives "a=1&b=2". A name added twice with 1 and 2 prints as "a=1,2". Each value is
            ' URL-encoded, so "a b&c" goes as "a+b%26c".
            tmp &= (If(String.IsNullOrWhiteSpace(tmp), "", "&")).ToString & param & "=" & System.Web.HttpUtility.UrlEncode(paramData.Get(param))
        Next
        Return tmp
    End Function

    ''' <summary>
    ''' Filled by AddParameters. Read by GetParameters and the parameterless PrintParametersGetData.
    ''' </summary>
    Private ParameterCollection As New NameValueCollection

#End Region

#Region " Progress Bar "

    ''' <summary>
    ''' Only stores the references. Each call of DownloadInfoCustomPbar or DownloadStringPbar
    ''' overwrites them, including with Nothing.
    ''' </summary>
    Public Sub SetProgressBars(ByRef pbar As ProgressBar, ByRef lbl As Label)
        Me._Pbar = pbar
        Me._Lblinfo = lbl
    End Sub

#End Region

#Region " DownloadInfoCustom "

    ''' <summary>
    ''' GET with no progress controls. strGetData is appended raw after "?", so the caller must
    ''' encode it.
    ''' </summary>
    Public Function DownloadInfoGetCustom(ByVal inUrl As String, ByVal jsp As String, ByRef strGetData As String, ByRef inSilentErrorMode As Boolean) As String
        Return DownloadInfoCustomPbar(inUrl, jsp, HTTPMethodEnum.GET, strGetData, inSilentErrorMode, Nothing, Nothing)
    End Function
    Public Function DownloadInfoGetCustomPbar(ByVal inUrl As String, ByVal jsp As String, ByRef strGetData As String, ByRef inSilentErrorMode As Boolean, ByRef pBar As ProgressBar, ByRef lblInfo As Label) As String
        Return DownloadInfoCustomPbar(inUrl, jsp, HTTPMethodEnum.GET, strGetData, inSilentErrorMode, pBar, lblInfo)
    End Function

    Public Function DownloadInfoPostCustomSecure(ByVal inUrl As String, ByVal jsp As String, ByRef strPostData As String, ByRef inSilentErrorMode As Boolean) As String
        If C.isProduction AndAlso (inUrl.ToLower.StartsWith("http://") AndAlso Not inUrl.Contains("localhost")) Then
            inUrl = "https://" & inUrl.Substring(7)
        End If
        Return DownloadInfoCustom(inUrl, jsp, HTTPMethodEnum.POST, strPostData, inSilentErrorMode)
    End Function
    Public Function DownloadInfoPostCustom(ByVal inUrl As String, ByVal jsp As String, ByRef strPostData As String, ByRef inSilentErrorMode As Boolean) As String
        Return DownloadInfoCustom(inUrl, jsp, HTTPMethodEnum.POST, strPostData, inSilentErrorMode)
    End Function
    Public Function DownloadInfoPostCustomPbar(ByVal inUrl As String, ByVal jsp As String, ByRef strPostData As String, ByRef inSilentErrorMode As Boolean, ByRef pBar As ProgressBar, ByRef lblInfo As Label) As String
        Return DownloadInfoCustomPbar(inUrl, jsp, HTTPMethodEnum.POST, strPostData, inSilentErrorMode, pBar, lblInfo)
    End Function

    Public Function DownloadInfoCustom(ByVal inUrl As String, ByVal jsp As String, ByRef mode As HTTPMethodEnum, ByRef strdata As String, ByRef inSilentErrorMode As Boolean) As String
        Return DownloadInfoCustomPbar(inUrl, jsp, mode, strdata, inSilentErrorMode, Nothing, Nothing)
    End Function

    Public Function DownloadInfoSpecifySecure(ByVal jsp As String, method As HTTPMethodEnum, strPostData As String, SERVERURL As String) As String
        Dim newURL As String = SERVERURL
        If SERVERURL.ToLower.StartsWith("http://") Then
            If String.IsNullOrWhiteSpace(System.Environment.GetEnvironmentVariable("IADDRESS_SERVER_URL_SSL")) Then
                newURL = Le("https://") & Mid(SERVERURL, 8)
            End If
        ElseIf Not SERVERURL.ToLower.StartsWith("https://") Then
            newURL = Le("https://") & SERVERURL
        End If
        Return DownloadInfoCustomPbar(newURL, jsp, method, strPostData, False, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Sends to SERVERURL exactly as given, with no scheme rewriting.
    ''' </summary>
    Public Function DownloadInfoSpecifyUnsecure(ByVal jsp As String, method As HTTPMethodEnum, strPostData As String, SERVERURL As String) As String
        Return DownloadInfoCustomPbar(SERVERURL, jsp, method, strPostData, False, Nothing, Nothing)
    End Function


    ''' <summary>
    ''' String-data POST that reports through the given progress controls.
    ''' </summary>
    Friend Function Post(ByVal url As String, ByVal servlet As String, ByVal strPostData As String, ByVal silentErrorMode As Boolean, ByVal progressBar As ProgressBar, lblInfo As Label) As String
        Return DownloadInfoCustomPbar(url, servlet, HTTPMethodEnum.POST, strPostData, silentErrorMode, progressBar, lblInfo)
    End Function

    ''' <summary>
    ''' Core request path for string parameters. POST splits strdata into decoded form fields that
    ''' UploadValues re-encodes into the body, while every other method sends strdata raw as the
    ''' query string. Failures are logged and turned into an empty string, so "" means either an
    ''' empty body or a failed request. The controls and the silent flag are stored in fields and
    ''' not used further in this method.
    ''' </summary>
    Public Function DownloadInfoCustomPbar(ByVal inUrl As String, ByVal jsp As String, ByRef method As HTTPMethodEnum, ByRef strdata As String, ByRef inSilentErrorMode As Boolean, ByRef pBar As ProgressBar, ByRef lblInfo As Label) As String
        Dim paramDataCollection As New NameValueCollection
        Dim strResponseData As String
        Dim destURL As String

        Me._Pbar = pBar
        Me._Lblinfo = lblInfo
        Me._SilentErrorMode = inSilentErrorMode

        If Right(inUrl, 1) <> "/" Then inUrl = inUrl & "/"

        destURL = inUrl & jsp
        Me._DestFileName = ""
        Me._URL = destURL
        ' A Timeout of 0 means no explicit setting, and 5 * 60 * 1000 = 300000 ms is used instead.
        ' MyWebClient copies this onto each WebRequest it creates.
        If Me._Timeout <> 0 Then
            Me.WebClient.Timeout = Me._Timeout
        Else
            Me.WebClient.Timeout = 5 * 60 * 1000
        End If

        ' Only POST takes this branch. GET, STOR and any other value go to the query-string branch
        ' below.
        If method = HTTPMethodEnum.POST Then
            'read the string one at a time.
            FileLog(LOG_FILE_WEB, "POST URL:" & destURL & "?" & strdata)
            Dim spldata() As String = strdata.Split("&"c)
            For Each mdata As String In spldata
                ' Empty pieces are skipped, and a piece without "=" is sent as a name with an empty
                ' value. "a=b=c" gives name a and value "b=c".
                If mdata = "" Then Continue For
                ' InStr is 1-based and returns 0 when "=" is absent. Appending "=" keeps the Mid
                ' calls below from getting a length of -1.
                If InStr(mdata, "=", CompareMethod.Text) = 0 Then mdata &= "="
                Dim paramName As String = Mid(mdata, 1, InStr(mdata, "=", CompareMethod.Text) - 1)
                Dim paramvalue As String = Mid(mdata, InStr(mdata, "=", CompareMethod.Text) + 1)
                ' Decoding first stops UploadValues from encoding a second time: "a%26b" is sent
                ' as the value "a&b" rather than as "a%2526b".
                paramDataCollection.Add(paramName, URLDecode(paramvalue))
            Next

            Dim responseBytes As Byte()
            Try
                ' UploadValues sends the collection as an application/x-www-form-urlencoded body
                ' and blocks until the whole response has been read.
                responseBytes = WebClient.UploadValues(destURL, HTTPMethodEnum.POST.ToString, paramDataCollection)
                ' The bytes are decoded as UTF-8 whatever charset the server declares.
                strResponseData = New UTF8Encoding().GetString(responseBytes)
                FileLog(LOG_FILE_WEB, "POST Response:" & strResponseData)
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (1):" & ex.Message, "")
                FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "POST URL:" & destURL & "?" & strdata)
                strResponseData = ""
            End Try
        Else
            FileLog(LOG_FILE_WEB, "GET URL:" & destURL)
            Try
                ' With empty strdata the URL still ends in "?".
                strResponseData = WebClient.DownloadString(destURL & "?" & strdata)
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (2):" & ex.Message, "")
                FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "GET URL:" & destURL & "?" & strdata)
                strResponseData = ""
            End Try
        End If

        ' Lets the UI process pending messages after the blocking call, so UI event handlers can
        ' run at this point.
        Application.DoEvents()
        ' Removes one trailing CRLF only: "abc" & CRLF & CRLF returns "abc" & CRLF, and a lone LF
        ' is kept.
        If Right(strResponseData, 2) = Environment.NewLine Then
            DownloadInfoCustomPbar = Left(strResponseData, strResponseData.Length - 2)
        Else
            DownloadInfoCustomPbar = strResponseData
        End If

    End Function

#End Region

#Region " Execute"

    ''' <summary>
    ''' Starts an asynchronous form POST and returns at once. The result arrives through
    ''' ExecuteComplete, with userToken in e.UserState. Query parameters in url are merged with
    ''' strPostData into one field list.
    ''' </summary>
    Sub Execute(url As String, strPostData As String, userToken As Object)
        Dim paramDataCollection As New NameValueCollection

        Dim params As String = ""
        If url.Contains("?") Then
            params = Mid(url, InStrRev(url, "?", , CompareMethod.Text) + 1)
            url = Left(url, InStrRev(url, "?", , CompareMethod.Text) - 1)
        End If
        If strPostData <> "" Then
            ' Data that already starts with "&" is appended directly, so no extra separator is
            ' added.
            If Left(strPostData, 1) = "&" Then
                If params <> "" Then
                    params = params & strPostData
                Else
                    params = Mid(strPostData, 1)
                End If
            Else
                If params <> "" Then
                    params = params & "&" & strPostData
                Else
                    params = strPostData
                End If
            End If
        End If

        ' Every piece needs an "=". Without one, InStr gives 0 and Mid gets a length of -1, which
        ' raises an ArgumentException, so an empty combined string also fails here.
        Dim spldata() As String = params.Split("&"c)
        For Each mdata As String In spldata
            Dim paramName As String = Mid(mdata, 1, InStr(mdata, "=", CompareMethod.Text) - 1)
            Dim paramvalue As String = Mid(mdata, InStr(mdata, "=", CompareMethod.Text) + 1)
            paramDataCollection.Add(paramName, URLDecode(paramvalue))
        Next

        Me._URL = url
        ' Set on the shared WebClient, so this User-Agent stays in place for its later requests.
        WebClient.Headers("User-Agent") = "Mozilla/5.0 (Windows; U; MSIE 9.0; Windows NT 9.0; en-US)"
        ' Cleared in WebClient_UploadValuesCompleted. StillExecuting combines it with IsBusy.
        currentlyExecuting = True
        WebClient.UploadValuesAsync(New Uri(url), HTTPMethodEnum.POST.ToString, paramDataCollection, userToken)

    End Sub

#End Region

    ''' <summary>
    ''' Posts PostData as a raw UTF-8 body. Completion comes through ExecutePostDataComplete. This
    ''' path does not set currentlyExecuting and relies on WebClient.IsBusy alone.
    ''' </summary>
    Sub ExecutePostData(url As String, PostData As String, userToken As Object)
        WebClient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        WebClient.UploadDataAsync(New Uri(url), HTTPMethodEnum.POST.ToString, System.Text.Encoding.UTF8.GetBytes(PostData), userToken)
    End Sub


    ''' <summary>
    ''' Uses SystemDefault, which SendWebRequest applies for the call whenever the current process
    ''' setting differs.
    ''' </summary>
    Public Function SendJSONRequest(url As String, paramData As NameValueCollection,
                                     HttpMethod As String, headerData As NameValueCollection) As WebExResult
        Return SendJSONRequest(url, paramData, HttpMethod, headerData, SecurityProtocolType.SystemDefault)
    End Function

    ''' <summary>
    ''' GET, HEAD and OPTIONS put the parameters in the query string. Any other method sends them as
    ''' one flat JSON object, so a = 1 becomes {"a":"1"}. Exceptions other than WebException, such
    ''' as a malformed URI, come back as BadRequest with the exception message.
    ''' </summary>
    Public Function SendJSONRequest(url As String, paramData As NameValueCollection,
                                   HttpMethod As String, headerData As NameValueCollection, security As SecurityProtocolType) As WebExResult
        Dim ser As JavaScriptSerializer = New JavaScriptSerializer()
        Dim jsonData As IDictionary(Of String, Object) = New ExpandoObject
        Dim jsonDataBytes = New Byte() {}

        If paramData IsNot Nothing Then
            ' Method names are compared in upper case, so "get", "Get" and "GET" all match.
            If HttpMethod.ToUpper = "Get".ToUpper OrElse HttpMethod.ToUpper = "HEAD" OrElse HttpMethod.ToUpper = "OPTIONS" Then
                Dim firstParam As String = "?"
                For Each K In paramData.AllKeys
                    ' The first parameter is prefixed with "?", so url must not already contain a
                    ' query string.
                    url &= firstParam & K & "=" & URLEncode(paramData(K))
                    If firstParam = "?" Then firstParam = "&"

                Next
            Else
                For Each K In paramData.AllKeys
                    ' A key with several values gets them as one comma-joined string, for example
                    ' "1,2".
                    jsonData(K) = paramData(K)
                Next
            End If
        End If
        ' Without parameters the body stays empty and SendWebRequest sends a Content-Length of 0.
        If jsonData.Count > 0 Then
            jsonDataBytes = System.Text.Encoding.UTF8.GetBytes(ser.Serialize(jsonData))
        End If

        If headerData Is Nothing Then
            headerData = New NameValueCollection
        End If

        Try
            ' Adds to the caller's collection when one was passed, so that object is changed by
            ' the call.
            headerData.Add("Content-Type", "application/json")
            Return SendWebRequest(New Uri(url), jsonDataBytes, HttpMethod, headerData, security)
        Catch ex As Exception
            Return New WebExResult(String.Empty, ex.Message, System.Net.HttpStatusCode.BadRequest)

        End Try

    End Function

    ''' <summary>
    ''' Sends one HttpWebRequest and turns the outcome into a WebExResult. Success reports OK with
    ''' the body. An HTTP error reports the server's status with its body as errorMessage. A failure
    ''' with no response reports BadRequest with the exception message.
    ''' </summary>
    Private Function SendWebRequest(requestUri As Uri, jsonDataBytes() As Byte,
                                    requestMethod As String,
                                    requestHeaders As NameValueCollection, security As SecurityProtocolType) As WebExResult

        Dim result As String
        Dim original As SecurityProtocolType = ServicePointManager.SecurityProtocol
        Try
            ' After the constructor the process setting is Tls12 Or Tls13, so passing
            ' SystemDefault differs and is applied, and Finally puts the original back. Other
            ' threads see the changed setting while the call runs.
            If security <> original Then
                System.Net.ServicePointManager.SecurityProtocol = security
            End If
            Dim request As HttpWebRequest = HttpWebRequest.Create(requestUri)

            Select Case requestMethod.ToUpper
                Case "Post".ToUpper, "Put".ToUpper, "Patch".ToUpper, "Delete".ToUpper
                    request.Method = requestMethod.ToUpper
                Case "Get".ToUpper, "Head".ToUpper, "Options".ToUpper
                    request.Method = requestMethod.ToUpper
                    ' HttpWebRequest refuses a request body for GET and HEAD, so any body is
                    ' dropped for these methods.
                    jsonDataBytes = New Byte() {}
                ' An unknown method name is sent as POST.
                Case Else
                    request.Method = "POST"
            End Select

            ' A Content-Length entry in requestHeaders goes through TryHeaderSet and overwrites
            ' this value.
            request.ContentLength = jsonDataBytes.Length

            If Not requestHeaders Is Nothing Then
                For Each K In requestHeaders.AllKeys
                    ' Restricted headers such as Accept or Content-Type cannot be added through
                    ' request.Headers, which throws for them, so TryHeaderSet sets them through
                    ' properties. Headers it does not handle are added or replaced here.
                    If Not TryHeaderSet(request, K, requestHeaders(K)) Then
                        If request.Headers(K) Is Nothing Then
                            request.Headers.Add(K, requestHeaders(K))
                        Else
                            request.Headers(K) = requestHeaders(K)
                        End If
                    End If

                Next
            End If

            If jsonDataBytes.Length > 0 Then
                Using requestStream As Stream = request.GetRequestStream()
                    requestStream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
                End Using
            End If
            ' GetResponse throws a WebException for 4xx and 5xx replies, and the Catch below
            ' handles it.
            Using webResponse = CType(request.GetResponse, HttpWebResponse)
                Using responseStream = webResponse.GetResponseStream
                    Using reader = New StreamReader(responseStream)
                        result = reader.ReadToEnd
                    End Using
                End Using
            End Using

            ' Any successful reply, including 201 or 204, is reported as OK.
            Return New WebExResult(result, "", HttpStatusCode.OK)
        Catch webEx As WebException
            ' Protocol errors carry a response, whose body becomes errorMessage. Timeouts and
            ' name-resolution failures carry none.
            If Not webEx.Response Is Nothing Then
                Using httpResponse = CType(webEx.Response, HttpWebResponse)
                    Using responseStream = httpResponse.GetResponseStream
                        Using reader = New StreamReader(responseStream)
                            Dim errorText = reader.ReadToEnd
                            Return New WebExResult(String.Empty, errorText, httpResponse.StatusCode)
                        End Using
                    End Using
                End Using
            End If
            Return New WebExResult(String.Empty, webEx.Message, System.Net.HttpStatusCode.BadRequest)

        Finally
            If security <> original Then
                System.Net.ServicePointManager.SecurityProtocol = original
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the header was set through a request property or deliberately dropped.
    ''' False tells the caller to add the header some other way. For Connection, only "close" in any
    ''' case turns keep-alive off, and every other value leaves it on.
    ''' </summary>
    Private Function TryHeaderSet(ByRef request As HttpWebRequest, ByVal key As String, ByVal value As String) As Boolean
        Select Case key.ToUpper
            Case "Accept".ToUpper
                request.Accept = value
            Case "Connection".ToUpper
                request.KeepAlive = Not String.Equals(value, "Close", System.StringComparison.OrdinalIgnoreCase)
            Case "Content-Length".ToUpper
                request.ContentLength = GetAnyLong(value)
            Case "Content-Type".ToUpper
                request.ContentType = value
            Case "Expect".ToUpper
                request.Expect = value
            Case "If-Modified-Since".ToUpper
                request.IfModifiedSince = GetAnyDate(value)
            Case "Range".ToUpper
                SetRequestRange(request, value)
            Case "Referer".ToUpper
                request.Referer = value
            Case "User-Agent".ToUpper
                request.UserAgent = value
            ' Returning True makes the callers skip these three headers altogether.
            Case "Host".ToUpper, "Date".ToUpper, "Transfer-Encoding".ToUpper
                Return True
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Turns a comma list into AddRange calls: "0-99,200-299" gives AddRange(0, 99) and
    ''' AddRange(200, 299), and "500" gives AddRange(500). Entries that do not parse as Int32 pairs
    ''' are skipped. So "bytes=0-99" adds nothing because "bytes=0" fails to parse, and "-500"
    ''' splits into "" and "500" and is skipped too.
    ''' </summary>
    Private Sub SetRequestRange(ByRef request As HttpWebRequest, ByVal range As String)
        Dim rangeData As List(Of String) = New List(Of String)
        rangeData.AddRange(range.Split(","c))
        While rangeData.Count > 0
            Dim ranges() As String = rangeData(0).Split("-"c)
            If 2 = ranges.Length Then
                Dim b As Integer
                Dim e As Integer
                If Integer.TryParse(ranges(0), b) AndAlso Integer.TryParse(ranges(1), e) Then
                    request.AddRange(b, e)
                End If
            ElseIf 1 = ranges.Length Then
                Dim b As Integer
                If Integer.TryParse(ranges(0), b) Then
                    request.AddRange(b)
                End If
            End If
            ' Each entry is removed once handled, and the loop ends when the list is empty.
            rangeData.RemoveAt(0)
        End While
    End Sub

    ''' <summary>
    ''' If there is an http status code, then the return is an ending success
    ''' </summary>
    Public Function RestUploadFile(url As String, fieldValues As NameValueCollection,
                                   headers As NameValueCollection, security As SecurityProtocolType) As HttpStatusCode
        ' Uploads a file as multipart form data with HttpClient to the address formed by appending
        ' "manifests" to C.PDX_URL. Only success is reported as OK. Response holds the reply body,
        ' the reason phrase or the exception message.
        Dim original As SecurityProtocolType = ServicePointManager.SecurityProtocol
        ' Accept, Authorization, environment and filename are all required. headers and
        ' fieldValues must not be Nothing, because this check runs before the Try.
        If headers("Accept") Is Nothing OrElse headers("Authorization") Is Nothing OrElse fieldValues("environment") Is Nothing OrElse fieldValues("filename") Is Nothing Then
            _Response = Lt("Missing field or header")
            Return HttpStatusCode.BadRequest
        End If
        Try
            If security <> original Then
                System.Net.ServicePointManager.SecurityProtocol = security
            End If
            Dim auth As String = headers("Authorization")
            Dim bareFileName As String = IO.Path.GetFileName(fieldValues("filename"))
            Dim env As String = fieldValues("environment")
            Dim fullfilename As String = fieldValues("filename")
            Dim uploadUrl As String = C.PDX_URL & "manifests"
            Using client As HttpClient = New HttpClient()
                ' Substring(6) drops the six characters of "Basic ", so "Basic dXNlcjpwdw==" sends
                ' only the encoded part. A value shorter than six characters throws and is
                ' reported as BadRequest.
                client.DefaultRequestHeaders.Authorization = New System.Net.Http.Headers.AuthenticationHeaderValue("Basic", auth.Substring(6))
                client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue(headers("Accept")))
                Using content As MultipartFormDataContent = New MultipartFormDataContent()
                    content.Add(New StringContent(bareFileName), "filename")
                    content.Add(New StringContent(env), "environment")
                    ' The stream belongs to fileContent, and disposing the multipart content at
                    ' End Using releases its parts.
                    Dim uploadStream As FileStream = New FileStream(fullfilename, FileMode.Open, FileAccess.Read)
                    Dim fileContent As StreamContent = New StreamContent(uploadStream)
                    fileContent.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/octet-stream")
                    ' The file part is named "multipartFile", and only the bare file name goes
                    ' out, never the local path.
                    content.Add(fileContent, "multipartFile", IO.Path.GetFileName(fullfilename))

                    ' .Result blocks until the reply arrives. Failures surface wrapped in an
                    ' AggregateException, which the Catch below records by its message.
                    Dim postResult = client.PostAsync(uploadUrl, content).Result
                    If postResult.IsSuccessStatusCode Then
                        Me._Response = postResult.Content.ReadAsStringAsync.Result
                        Return HttpStatusCode.OK
                    Else
                        _Response = postResult.ReasonPhrase
                        Return postResult.StatusCode
                    End If
                End Using
            End Using
        Catch ex As Exception
            _Response = ex.Message
            Return HttpStatusCode.BadRequest
        Finally
            If security <> original Then
                System.Net.ServicePointManager.SecurityProtocol = original
            End If
        End Try

    End Function

    ''' <summary>
    ''' If there is an http status code, then the return is an ending success
    ''' </summary>
    Function HttpUploadFile(url As String, filePath As String, filename As String, formFields As NameValueCollection,
                            additionalHeaders As NameValueCollection,
                            security As SecurityProtocolType) As HttpStatusCode

        ' Uses filename both as the form field name of the file part and as its file name.
        Return HttpUploadFile(url, filePath, filename, filename, formFields, additionalHeaders, security)
    End Function

    ''' <summary>
    ''' Builds the multipart body by hand. ContentLength is computed before anything is written, so
    ''' the bytes counted and the bytes written must match exactly; any change to one side must be
    ''' made to the other. Only WebException is caught, so a missing file or a null formFields
    ''' propagates, while Finally still restores the protocol.
    ''' </summary>
    Function HttpUploadFile(url As String, filePath As String, fileheader As String, filename As String, formFields As NameValueCollection,
                            additionalHeaders As NameValueCollection,
                            security As SecurityProtocolType) As HttpStatusCode
        Dim original As SecurityProtocolType = ServicePointManager.SecurityProtocol
        ' Format "N" gives 32 hex digits without hyphens, so the boundary is 27 dashes followed by
        ' those digits.
        Dim boundary As String = String.Format("---------------------------{0:N}", Guid.NewGuid)
        ' bNewLine is the delimiter written before each part. bBoundary is the closing delimiter,
        ' which ends in "--".
        Dim bNewLine = System.Text.Encoding.UTF8.GetBytes(String.Format("{0}--{1}{2}", Environment.NewLine, boundary, Environment.NewLine))
        Dim bBoundary = System.Text.Encoding.UTF8.GetBytes(String.Format("{0}--{1}--{2}", Environment.NewLine, boundary, Environment.NewLine))
        Dim webResponse As System.Net.HttpWebResponse = Nothing
        Try
            If security <> original Then
                System.Net.ServicePointManager.SecurityProtocol = security
            End If
            Dim request = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            request.ContentType = String.Format("multipart/form-data; boundary={0}", boundary)
            request.Method = "POST"
            request.KeepAlive = True
            request.Credentials = System.Net.CredentialCache.DefaultCredentials
            Dim nTotalSize As Long = 0
            For Each key As String In formFields.Keys
                ' The count uses "--boundary" & CRLF up front and CRLF after the value, while the
                ' writer puts CRLF & "--boundary" & CRLF in front with nothing after. Both carry
                ' the same bytes, only in a different order, so the totals agree.
                Dim s = String.Format("--{0}{1}", boundary, Environment.NewLine) &
                    String.Format("Content-Disposition: form-data; name=""{0}""", key) &
                    String.Format("{0}{1}", Environment.NewLine, Environment.NewLine) &
                    String.Format("{0}{1}", formFields(key), Environment.NewLine)
                nTotalSize += System.Text.Encoding.UTF8.GetByteCount(s)
            Next
            ' Counts the delimiter written after the last form field, which starts the file part.
            nTotalSize += bNewLine.Length
            ' ** Protocol for our additional headers
            Dim sHdrProtocol1 As String = String.Format("Content-Disposition: form-data; name=""{0}""; filename=""{1}""{2}", fileheader, filename, Environment.NewLine) &
                String.Format("Content-Type: application/octet-stream{0}", Environment.NewLine)
            ' ** Add in any other HTTP headers the user wants to apply
            If Not (additionalHeaders Is Nothing) Then
                ' Headers that TryHeaderSet cannot put on the request become part headers of the
                ' file section instead.
                For Each hdr In additionalHeaders.AllKeys
                    ' ** If we are to try to set it, and it doesn't work, add it as a regular form header
                    If Not (TryHeaderSet(request, hdr, additionalHeaders(hdr))) Then
                        sHdrProtocol1 &= String.Format("{0}: {1}{2}", hdr, additionalHeaders(hdr), Environment.NewLine)
                    End If
                Next
            End If
            ' The blank line ends the file part's headers, and the file bytes follow directly.
            sHdrProtocol1 &= String.Format("{0}", Environment.NewLine)
            nTotalSize += System.Text.Encoding.UTF8.GetByteCount(sHdrProtocol1)

            ' The file's length is read here, before the upload, so the file must not change size
            ' before it is streamed.
            nTotalSize += (New System.IO.FileInfo(filePath)).Length
            nTotalSize += bBoundary.Length
            request.ContentLength = nTotalSize
            Using oStream As System.IO.Stream = request.GetRequestStream()
                For Each key As String In formFields.Keys
                    oStream.Write(bNewLine, 0, bNewLine.Length)
                    Dim s = String.Format("Content-Disposition: form-data; name=""{0}""", key) &
                        String.Format("{0}{1}", Environment.NewLine, Environment.NewLine) &
                        String.Format("{0}", formFields(key))
                    Dim formItemBytes = System.Text.Encoding.UTF8.GetBytes(s)
                    oStream.Write(formItemBytes, 0, formItemBytes.Length)
                Next
                oStream.Write(bNewLine, 0, bNewLine.Length)
                ' ** Write out any other Http headers the user wants to add
                Dim bHdrProtocol1 As Byte() = System.Text.Encoding.UTF8.GetBytes(sHdrProtocol1)
                oStream.Write(bHdrProtocol1, 0, bHdrProtocol1.Length)

                Using inputFile = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ' VB sizes arrays by upper bound, so the buffer holds 8193 bytes.
                    Dim buffer(8192) As Byte, bytesRead As Int32
                    Do
                        bytesRead = inputFile.Read(buffer, 0, buffer.Length)
                        If bytesRead > 0 Then oStream.Write(buffer, 0, bytesRead)
                    Loop While bytesRead <> 0
                End Using
                oStream.Write(bBoundary, 0, bBoundary.Length)
            End Using
            webResponse = CType(request.GetResponse(), System.Net.HttpWebResponse)
            ' Clear runs on the collection currently held, which may be the one AddHeader filled,
            ' and the field then points at the response headers, so GetHeaders reports what the
            ' server sent.
            _headers.Clear()
            _headers = webResponse.Headers 'Added 10.02.13
            Using reader = New System.IO.StreamReader(webResponse.GetResponseStream())
                _Response = reader.ReadToEnd
            End Using

            Return webResponse.StatusCode
        Catch ex As WebException
            _headers.Clear()
            If Not ex.Response Is Nothing Then
                _headers = CType(ex.Response, HttpWebResponse).Headers 'Added 10.02.13
                Using reader = New System.IO.StreamReader(ex.Response.GetResponseStream())
                    _Response = reader.ReadToEnd
                End Using
            End If
            ' When there is no response, the message is appended to whatever Response held from an
            ' earlier call.
            _Response &= Environment.NewLine & ex.Message
            ' Every WebException is reported as BadRequest, whatever status the server actually
            ' returned.
            Return HttpStatusCode.BadRequest
        Finally
            If webResponse IsNot Nothing Then webResponse.Close()
            If security <> original Then
                System.Net.ServicePointManager.SecurityProtocol = original
            End If
        End Try

    End Function
    ''' <summary>
    ''' Posts form fields as multipart data and returns the reply status. The protocol setting is
    ''' not switched, and exceptions raised while the request body is written happen outside the Try
    ''' and reach the caller.
    ''' </summary>
    Public Function HttpSendEmail(ByVal url As String, ByVal formFields As NameValueCollection) As HttpStatusCode
        Dim boundary = "---------------------------"
        ' The boundary ends in the current tick count in hex, so it changes from call to call.
        boundary &= Date.Now.Ticks.ToString("x")
        ' Each field starts with CRLF, "--boundary" and CRLF, so the body begins with a CRLF
        ' before the first delimiter.
        Dim bNewLine = System.Text.Encoding.UTF8.GetBytes(String.Concat(Environment.NewLine, "--", boundary, Environment.NewLine))

        Dim request = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
        request.ContentType = "multipart/form-data; boundary=" & boundary
        request.Method = "POST"
        request.KeepAlive = True
        request.Credentials = System.Net.CredentialCache.DefaultCredentials

        Using requestStream = request.GetRequestStream
            Dim sProtocol1 = String.Concat("Content-Disposition: form-data; name=""{0}""", Environment.NewLine, Environment.NewLine, "{1}")
            For Each key As String In formFields.Keys
                requestStream.Write(bNewLine, 0, bNewLine.Length)
                Dim s = String.Format(sProtocol1, key, formFields(key))
                Dim formItemBytes = System.Text.Encoding.UTF8.GetBytes(s)
                requestStream.Write(formItemBytes, 0, formItemBytes.Length)
            Next

            Dim bBoundary = System.Text.Encoding.UTF8.GetBytes(String.Concat(Environment.NewLine, "--", boundary, "--", Environment.NewLine))
            requestStream.Write(bBoundary, 0, bBoundary.Length)
            requestStream.Close()
        End Using

        Dim emailResponse As HttpWebResponse = Nothing
        Try
            emailResponse = CType(request.GetResponse(), System.Net.HttpWebResponse)
            _headers.Clear()
            _headers = emailResponse.Headers 'Added 10.02.13
            Dim oString As New System.IO.StreamReader(emailResponse.GetResponseStream())
            _Response = oString.ReadToEnd
            Return emailResponse.StatusCode
        Catch ex As Exception
            _headers.Clear()
            _headers.Add("Error sending email", ex.Message)
            Return HttpStatusCode.BadRequest
        Finally
            If emailResponse IsNot Nothing Then emailResponse.Close()
        End Try

    End Function

    ''' <summary>
    ''' Posts decoded form fields to url &amp; servlet, joined with no slash added, and saves the
    ''' reply bytes to destFilename. Each piece of strData needs an "=", as in Execute. An empty
    ''' reply is only logged, and no file is written. Exceptions are logged and rethrown.
    ''' </summary>
    Sub DownloadFile(url As String, servlet As String, strData As String, destFilename As String)
        Dim paramDataCollection As New NameValueCollection

        'read the string one at a time.
        Dim spldata() As String = strData.Split("&"c)
        For Each mdata As String In spldata
            Dim paramName As String = Mid(mdata, 1, InStr(mdata, "=", CompareMethod.Text) - 1)
            Dim paramvalue As String = Mid(mdata, InStr(mdata, "=", CompareMethod.Text) + 1)
            ' Values are URL-decoded, as in DownloadInfoCustomPbar, since UploadValues encodes them.
            paramDataCollection.Add(paramName, URLDecode(paramvalue))
        Next

        Dim responseBytes As Byte()
        Try
            responseBytes = WebClient.UploadValues(url & servlet, HTTPMethodEnum.POST.ToString, paramDataCollection)
            If responseBytes.Length > 0 Then
                System.IO.File.WriteAllBytes(destFilename, responseBytes)
            Else
                FileLog(LOG_FILE_WEB, Le("Download File file with 0 Bytes:") & url & servlet & " strData:" & strData)
            End If

        Catch ex As Exception
            FileLog(LOG_FILE_WEB, Le("Exception: Download File file with 0 Bytes:") & url & servlet & "?" & strData & " destFilename=" & destFilename & " " & ex.Message)
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Same as the string overload, but the fields are passed as given, so UploadValues encodes the
    ''' values exactly once.
    ''' </summary>
    Sub DownloadFile(url As String, servlet As String, reqParm As NameValueCollection, destFilename As String)
        Dim responseBytes As Byte()
        Try
            FileLog(LOG_FILE_WEB, "url:" & url & " servlet:" & servlet & " post:" & reqParm.ToString)
            responseBytes = WebClient.UploadValues(url & servlet, HTTPMethodEnum.POST.ToString, reqParm)
            FileLog(LOG_FILE_WEB, "after call")
            If responseBytes.Length > 0 Then
                FileLog(LOG_FILE_WEB, Le("destFilename:") & destFilename & " len:" & responseBytes.Length)
                System.IO.File.WriteAllBytes(destFilename, responseBytes)
            Else
                FileLog(LOG_FILE_WEB, Le("Download File file with 0 Bytes:") & url & servlet)
            End If

        Catch ex As Exception
            FileLog(LOG_FILE_WEB, Le("Exception: Download File file with 0 Bytes:") & url & servlet & " " & ex.Message)
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Fetches with a bare WebRequest: the default timeout applies and no headers from this class
    ''' are sent. The reader detects encoding from a byte-order mark and otherwise reads UTF-8.
    ''' </summary>
    Function DownloadPageSource(ByVal url As String) As String
        Using sw As System.Net.WebResponse = System.Net.WebRequest.Create(url).GetResponse
            Using sr As New IO.StreamReader(sw.GetResponseStream(), True)
                Return sr.ReadToEnd()
            End Using
        End Using
    End Function

#Region " Events "

    ''' <summary>
    ''' Shared key object, so every instance uses the same key in its own EventHandlerList.
    ''' </summary>
    Private Shared ReadOnly ExecuteCompleteEventKey As New Object

    Public Delegate Sub ExecuteCompleteEventHandler(ByVal sender As Object, ByVal e As UploadValuesCompletedEventArgs)

    ''' <summary>
    ''' Raised from WebClient_UploadValuesCompleted once an Execute post finishes. Raising with no
    ''' subscribers does nothing.
    ''' </summary>
    Public Custom Event ExecuteComplete As ExecuteCompleteEventHandler
        AddHandler(ByVal value As ExecuteCompleteEventHandler)
            Events.AddHandler(ExecuteCompleteEventKey, value)
        End AddHandler
        RemoveHandler(ByVal value As ExecuteCompleteEventHandler)
            Events.RemoveHandler(ExecuteCompleteEventKey, value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As UploadValuesCompletedEventArgs)
            Dim eh As ExecuteCompleteEventHandler = CType(Events(ExecuteCompleteEventKey), ExecuteCompleteEventHandler)
            If eh IsNot Nothing Then
                eh.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private currentlyExecuting As Boolean

    ''' <summary>
    ''' WebClient delivers this on the synchronization context that started the operation, which is
    ''' the UI thread when Execute is called from there. The flag is cleared only after subscribers
    ''' have run.
    ''' </summary>
    Private Sub WebClient_UploadValuesCompleted(sender As Object, e As UploadValuesCompletedEventArgs) Handles WebClient.UploadValuesCompleted
        RaiseEvent ExecuteComplete(Me, e)
        currentlyExecuting = False
    End Sub

    ''' <summary>
    ''' Its RaiseEvent does no null check. The completion handler below reads the list directly and
    ''' checks for a handler first.
    ''' </summary>
    Public Custom Event ExecutePostDataComplete As EventHandler
        AddHandler(ByVal value As EventHandler)
            Events.AddHandler("ExecutePostDataCompleteEvent", value)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            Events.RemoveHandler("ExecutePostDataCompleteEvent", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            CType(Events("ExecutePostDataCompleteEvent"), EventHandler).Invoke(sender, e)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Subscribers receive the UploadDataCompletedEventArgs as plain EventArgs and must cast it to
    ''' read Result or Error. Exceptions thrown by a subscriber are swallowed here.
    ''' </summary>
    Private Sub WebClient_UploadDataCompleted(sender As Object, e As UploadDataCompletedEventArgs) Handles WebClient.UploadDataCompleted
        Try
            Dim eh As EventHandler = CType(Events("ExecutePostDataCompleteEvent"), EventHandler)
            If eh IsNot Nothing Then
                eh(Me, e)
                currentlyExecuting = False
            End If
        Catch ex As Exception
            currentlyExecuting = False
        End Try

    End Sub
#End Region

#Region " Thread / Executing Status "

    ''' <summary>
    ''' Meant for polling loops: DoEvents lets the completion callbacks that are queued to the UI
    ''' thread run between polls.
    ''' </summary>
    Public Function StillExecuting() As Boolean
        StillExecuting = WebClient.IsBusy Or currentlyExecuting
        Application.DoEvents()
    End Function

    ''' <summary>
    ''' Cancelling still raises the completion handlers, with e.Cancelled set to True.
    ''' </summary>
    Public Sub Cancel()
        WebClient.CancelAsync()
    End Sub

#End Region

#Region " DownloadString(), Headers "

    ''' <summary>
    ''' Sets or replaces one value. DownloadString sends the collection with its request.
    ''' </summary>
    Public Sub AddHeader(ByVal name As String, ByVal value As String)
        _headers(name) = value 'Added 10.02.13
    End Sub

    Public Function DownloadString(ByVal url As String) As String
        Return DownloadString(New Uri(url))
    End Function

    ''' <summary>
    ''' Uses a new MyWebClient, so it does not clash with an async Execute on the shared one. That
    ''' client keeps its 100000 ms constructor timeout rather than this class's Timeout. URL records
    ''' only the host, and the body is returned trimmed.
    ''' </summary>
    Public Function DownloadString(ByVal url As Uri) As String
        Me._URL = url.Host
        Using client = New MyWebClient()
            client.Headers = _headers 'Added 10.02.13
            DownloadString = client.DownloadString(url).Trim
        End Using
    End Function

    ''' <summary>
    ''' Writes one "Name: value" line ending in CRLF for each value, so a header with two values
    ''' produces two lines.
    ''' </summary>
    Public Function GetHeaders() As String
        Dim tmp = ""
        For i = 0 To _headers.Count - 1
            ' Get the key and its values
            Dim key As String = _headers.GetKey(i)
            Dim values() As String = _headers.GetValues(i)
            ' Print key and its entire value(s)
            For Each value In values
                tmp = tmp & key & ": " & value & Environment.NewLine
            Next
        Next
        Return tmp
    End Function

#End Region

#Region " Private "

    Private _Pbar As ProgressBar
    Private _Lblinfo As Label
    Private _SilentErrorMode As Boolean = False
    Private _DestFileName As String
    ''' <summary>
    ''' 0 means unset, and the request methods fall back to 300000 ms.
    ''' </summary>
    Private _Timeout As Integer = 0
    Private _URL As String
    ''' <summary>
    ''' Set by RestUploadFile, HttpUploadFile and HttpSendEmail. The DownloadInfo methods return
    ''' their bodies instead.
    ''' </summary>
    Private _Response As String

    Public ReadOnly Property Pbar As ProgressBar
        Get
            Pbar = Me._Pbar
        End Get
    End Property
    Public ReadOnly Property Lblinfo As Label
        Get
            Return Me._Lblinfo
        End Get
    End Property
    Public ReadOnly Property SilentErrorMode As Boolean
        Get
            Return Me._SilentErrorMode
        End Get
    End Property
    Public Property DestFileName As String
        Get
            DestFileName = Me._DestFileName
        End Get
        Set(value As String)
            Me._DestFileName = value
        End Set
    End Property

    Public Property Timeout As Integer
        Get
            Timeout = Me._Timeout
        End Get
        Set(value As Integer)
            Me._Timeout = value
        End Set
    End Property
    Public ReadOnly Property URL As String
        Get
            URL = Me._URL
        End Get
    End Property
    Public ReadOnly Property Response As String
        Get
            Return Me._Response
        End Get
    End Property

    ''' <summary>
    ''' WebClient with a settable timeout that is copied onto each WebRequest it creates.
    ''' </summary>
    Private Class MyWebClient
        Inherits System.Net.WebClient

        Public Sub New()
            ' Equivalent to 100 seconds default
            Timeout = 100000 ' milliseconds
        End Sub

        Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
            Dim w As WebRequest = MyBase.GetWebRequest(address)
            ' _Timeout is the hidden backing field of the auto-property Timeout below.
            w.Timeout = Me._Timeout
            Return w
        End Function

        Public Property Timeout As Integer

    End Class

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' GET whose collection is encoded into the query string by PrintParametersGetData.
    ''' </summary>
    Friend Function GetMethod(url As String, servlet As String, ByRef paramData As NameValueCollection, silentErrorMode As Boolean) As String
        Return DownloadStringPbar(url, servlet, HTTPMethodEnum.GET, paramData, silentErrorMode, Nothing, Nothing)
    End Function

    Friend Function Post(url As String, servlet As String, ByRef paramData As NameValueCollection, silentErrorMode As Boolean) As String
        Return DownloadStringPbar(url, servlet, HTTPMethodEnum.POST, paramData, silentErrorMode, Nothing, Nothing)
    End Function

    Friend Function Post(ByVal url As String, ByVal servlet As String, ByRef paramData As NameValueCollection, ByVal silentErrorMode As Boolean, ByVal progressBar As ProgressBar, lblInfo As Label) As String
        Return DownloadStringPbar(url, servlet, HTTPMethodEnum.POST, paramData, silentErrorMode, progressBar, lblInfo)
    End Function

    ''' <summary>
    ''' Same flow as DownloadInfoCustomPbar, but the parameters are already a collection. POST hands
    ''' it to UploadValues, which encodes it, and GET encodes the values through
    ''' PrintParametersGetData. Failures are logged and give an empty string, and one trailing CRLF
    ''' is removed.
    ''' </summary>
    Private Function DownloadStringPbar(inUrl As String, jsp As String, ByRef method As HTTPMethodEnum, ByRef paramData As NameValueCollection, ByRef inSilentErrorMode As Boolean, ByRef progress As ProgressBar, ByRef infoLabel As Label) As String
        Dim destURL As String
        Dim strResponseData As String

        Me._Pbar = progress
        Me._Lblinfo = infoLabel
        Me._SilentErrorMode = inSilentErrorMode

        If Right(inUrl, 1) <> "/" Then inUrl = inUrl & "/"
        destURL = inUrl & jsp
        Me._DestFileName = ""
        Me._URL = destURL
        If Me._Timeout <> 0 Then
            Me.WebClient.Timeout = Me._Timeout
        Else
            Me.WebClient.Timeout = 5 * 60 * 1000
        End If
        If method = HTTPMethodEnum.POST Then
            FileLog(LOG_FILE_WEB, "POST URL:" & destURL)

            Dim responseBytes As Byte()
            Try
                responseBytes = WebClient.UploadValues(destURL, HTTPMethodEnum.POST.ToString, paramData)
                strResponseData = New UTF8Encoding().GetString(responseBytes)
                FileLog(LOG_FILE_WEB, "POST Response:" & strResponseData)
            Catch ex As Exception
                ' The logged text names DownloadInfoCustomPbar, the same label the string-based
                ' path uses.
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (1):" & ex.Message, "")
                FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "POST URL:" & destURL & "?" & PrintParametersGetData(paramData))
                strResponseData = ""
            End Try
        Else
            FileLog(LOG_FILE_WEB, "GET URL:" & destURL)
            Try
                strResponseData = WebClient.DownloadString(destURL & "?" & PrintParametersGetData(paramData))
            Catch ex As Exception
                IAddressMessageException(ex, MessageType.mtloginfo, "Exception from DownloadInfoCustomPbar (2):" & ex.Message, "")
                FileLog(LOG_FILE_WEB, ex.Message & Environment.NewLine & "GET URL:" & destURL & "?" & PrintParametersGetData(paramData))
                strResponseData = ""
            End Try
        End If

        Application.DoEvents()
        If Right(strResponseData, 2) = Environment.NewLine Then
            DownloadStringPbar = Left(strResponseData, strResponseData.Length - 2)
        Else
            DownloadStringPbar = strResponseData
        End If

    End Function

    ''' <summary>
    ''' The JSON request result: result holds the body on success. errorMessage holds the server's
    ''' error body or the exception message, and statusCode is OK, the server's status or
    ''' BadRequest.
    ''' </summary>
    Public Class WebExResult
        Public result As String
        Public errorMessage As String
        Public statusCode As System.Net.HttpStatusCode
        Public Sub New(result As String, errorMessage As String, statusCode As System.Net.HttpStatusCode)
            Me.result = result
            Me.errorMessage = errorMessage
            Me.statusCode = statusCode
        End Sub
    End Class
    ''' <summary>
    ''' Every value other than POST, STOR included, takes the GET branch in the request methods.
    ''' </summary>
    Public Enum HTTPMethodEnum As Short
        [GET] = 1
        POST = 2
        STOR = 3
    End Enum

#End Region

End Class
