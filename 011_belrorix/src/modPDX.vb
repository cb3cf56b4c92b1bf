' Wraps the PDX web service's REST calls so that each function builds a Basic authorization header
' from the caller's user name and password, sends one request through a new WebClientEx and
' returns a WebClientEx.WebExResult. None of the shown functions keeps state between requests, so
' they can be called in any order; each one reads the base address through PdxUrl at call time.
' The list and download functions catch exceptions and return them as a BadRequest result with the
' message in the error slot. The private JSON classes describe the manifest and extract list
' responses and turn their text timestamps into Date values.
Imports System.Collections.Specialized
Imports System.Net

Module modPDX
    Public cancelCall As Boolean 'declare a variable cancelCall of type boolean
    ''' <summary>
    ''' Each operation key holds its own name as its value.
    ''' </summary>
    Public Const PDX_UPLOAD_FILE = "PDX_UPLOAD_FILE"
    Public Const PDX_UPLOAD_LIST = "PDX_UPLOAD_LIST"
    Public Const PDX_UPLOAD_DOWNLOAD = "PDX_UPLOAD_DOWNLOAD"
    Public Const PDX_OUTBOUND_LIST = "PDX_OUTBOUND_LIST"
    Public Const PDX_OUTBOUND_DOWNLOAD = "PDX_OUTBOUND_DOWNLOAD"
    Public Const PDX_OUTBOUND_ZIP = "PDX_OUTBOUND_ZIP"

    ''' <summary>
    ''' Used only as a container for constants, so it carries no instance data; the values are
    ''' readable labels rather than codes.
    ''' </summary>
    Public Structure PDXFileType
        Public Const Customer_Daily_Extract = "Customer Daily Extract"
        Public Const Delivery_Partner_CEW = "Delivery Partner CEW"
        Public Const eVS_Postage = "eVS Postage"
        Public Const eVS_Reconciliation = "eVS Reconciliation"
        Public Const Firm_Sheet = "Firm Sheet"
        Public Const Shipping_Partner_CEW = "Shipping Partner CEW"
        Public Const Shipping_Services_CEW = "Shipping Services CEW"
        Public Const Subscription_Scan_CEW = "Subscription Scan CEW"
        Public Const Subscription_Scan = "Subscription Scan"
        Public Const Unmanifested_CDE = "Unmanifested CDE"
        Public Const BPOD = "BPOD"
        Public Const Subscription_Scan_Event = "Subscription Scan Event"
        Public Const Other = "Other"
        Public Const TPOD = "TPOD"
        Public Const USPS_Ship = "USPS Ship"
        Public Const Enterprise_Payment_System = "Enterprise Payment System"
        Public Const USPS_Ship_PEW = "USPS Ship PEW"
    End Structure

    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Int32)

    ' The PDX service; IADDRESS_SERVER (for example http://127.0.0.1:8080) points it at a server of
    ' this machine for a run or a test, as Constants does for the program's own servers.
    Private Function PdxUrl(ByVal path As String) As String
        Dim localServer As String = Environment.GetEnvironmentVariable("IADDRESS_SERVER")
        Return If(String.IsNullOrWhiteSpace(localServer), "https://pdx.usps.com", localServer.TrimEnd("/"c)) & path
    End Function

    ''' <summary>
    ''' Sends the environment and the manifest path as form fields through RestUploadFile. There is
    ''' no Try here, so an exception thrown by the upload reaches the caller instead of being turned
    ''' into a result.
    ''' </summary>
    Private Function UploadManifest(ByVal manifestPath As String, ByVal pdxEnvironment As String, ByVal username As String, Password As String) As WebClientEx.WebExResult
        Using wc As New WebClientEx
            ' NameValueCollection corresponds to Content-Type: application/x-www-form-urlencoded
            Dim nvc As New NameValueCollection From {{"environment", pdxEnvironment}, {"filename", manifestPath}}

            Dim reqparm As New NameValueCollection From {
                {"Accept", "application/json"},
                {"Authorization", "Basic " + System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(username + ":" + Password))}
            }
            Dim sts As HttpStatusCode = wc.RestUploadFile(PdxUrl("/api/manifests"), nvc, reqparm, SecurityProtocolType.Tls12)
            ' Only status 200 counts as success. The response body goes into the first slot of
            ' WebExResult on success and into the second slot otherwise, so statuses such as 201
            ' are reported as failures.
            If sts = HttpStatusCode.OK Then
                Return New WebClientEx.WebExResult(wc.Response, String.Empty, sts)
            Else
                Return New WebClientEx.WebExResult(String.Empty, wc.Response, sts)
            End If

        End Using
    End Function

    ''' <summary>
    ''' The ByRef parameters are only read, never assigned. This is a GET on the same path that
    ''' UploadManifest posts to, with no query parameters.
    ''' </summary>
    Private Function GetUploadList(ByRef username As String, ByRef Password As String) As WebClientEx.WebExResult
        Dim reqparm As New NameValueCollection From {
            {"Connection", "Keep-Alive"},
            {"Accept", "application/json"},
            {"Authorization", "Basic " + System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(username + ":" + Password))}
        }
        Try
            Using wc As New WebClientEx

                Return wc.SendJSONRequest(PdxUrl("/api/manifests"), Nothing, "GET", reqparm, SecurityProtocolType.Tls12)
            End Using
        Catch ex As Exception
            ' A BadRequest result can therefore come from a local exception such as a network
            ' error, not only from the server. Callers can tell the two apart only by the message
            ' text.
            Return New WebClientEx.WebExResult(String.Empty, ex.Message, HttpStatusCode.BadRequest)
        End Try

    End Function

    Private Function GetOutboundList(ByRef mailerID As String, ByRef pdxEnvironment As String, ByRef username As String, ByRef Password As String) As WebClientEx.WebExResult
        Dim reqparm As New NameValueCollection From {
            {"Connection", "Keep-Alive"},
            {"Accept", "application/json"},
            {"Authorization", "Basic " + System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(username + ":" + Password))}
        }
        ' These are passed to SendJSONRequest as the request's parameters. fullList is always
        ' "true" here.
        Dim nvc As New NameValueCollection From {
            {"environment", pdxEnvironment},
            {"mid", mailerID},
            {"fullList", "true"}
        }
        Try
            Using wc As New WebClientEx

                ' The result of SendJSONRequest is returned unchanged, so success is judged by the
                ' caller from its status.
                Return wc.SendJSONRequest(PdxUrl("/api/extracts"), nvc, "GET", reqparm, SecurityProtocolType.Tls12)
            End Using
        Catch ex As Exception
            Return New WebClientEx.WebExResult(String.Empty, ex.Message, HttpStatusCode.BadRequest)
        End Try

    End Function

    ''' <summary>
    ''' The id is appended to the path as given, so "42" requests "/api/outbound-files/42". The
    ''' Accept header asks for raw bytes rather than JSON.
    ''' </summary>
    Public Function GetDownloadOutboundFile(username As String, Password As String, id As String) As WebClientEx.WebExResult
        Dim reqparm As New NameValueCollection From {
            {"Connection", "Keep-Alive"},
            {"Accept", "application/octet-stream"},
            {"Authorization", "Basic " + System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(username + ":" + Password))}
        }
        Try
            Using wc As New WebClientEx

                Return wc.SendJSONRequest(PdxUrl("/api/outbound-files/" + id), Nothing, "GET", reqparm)
            End Using
        Catch ex As Exception
            Return New WebClientEx.WebExResult(String.Empty, ex.Message, HttpStatusCode.BadRequest)
        End Try

    End Function

    Public Function GetDownloadUploadFile(ByRef username As String, ByRef Password As String, ByRef id As String) As WebClientEx.WebExResult
        Dim reqparm As New NameValueCollection From {
            {"Connection", "Keep-Alive"},
            {"Accept", "application/octet-stream"},
            {"Authorization", "Basic " + System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(username + ":" + Password))}
        }
        Try
            Using wc As New WebClientEx

                ' This uses the same path as the upload list, followed by the manifest id.
                Return wc.SendJSONRequest(PdxUrl("/api/manifests/" + id), Nothing, "GET", reqparm)
            End Using
        Catch ex As Exception
            Return New WebClientEx.WebExResult(String.Empty, ex.Message, HttpStatusCode.BadRequest)
        End Try

    End Function

    ''' <summary>
    ''' Models the manifest list response. The initial values mean an object that has not been
    ''' filled in reads as zero counts and an empty list rather than Nothing.
    ''' </summary>
    <Serializable>
    Private Class JSONPDXUploadObj
        Public Property manifests As New List(Of JSONPDXManifestObj)
        Public Property totalResults As Integer = 0
        Public Property pageNumber As Integer = 0
        Public Property pageSize As Integer = 0

    End Class

    <Serializable>
    Private Class JSONPDXManifestObj
        Public Property id As Integer = 0
        Public Property environment As String = String.Empty
        Public Property createdTime As String = String.Empty
        Public ReadOnly Property createdTimeDate As Date
            Get
                Try
                    ' ParseExact needs the full month name, a two-digit day, a four-digit year and
                    ' a 12-hour clock with AM/PM, all in the invariant culture. A single-digit day
                    ' or a 24-hour time fails.
                    Return Date.ParseExact(createdTime, "MMMM dd, yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    ' Nothing becomes the default Date (Date.MinValue), so a malformed stamp and a
                    ' missing stamp look the same to callers.
                    Return Nothing
                End Try

            End Get
        End Property
        Public Property filename As String = String.Empty
        Public Property sentTime As String = String.Empty
        Public ReadOnly Property sentTimeDate As Date
            Get
                Try
                    ' A Nothing stamp is returned directly, giving Date.MinValue without first
                    ' raising and catching an exception.
                    If sentTime Is Nothing Then Return Nothing
                    Return Date.ParseExact(sentTime, "MMMM dd, yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
        End Property
        Public Property fileSize As String = String.Empty
    End Class

    <Serializable>
    Private Class JSONPDXExtractObj
        ''' <summary>
        ''' Models the extract list response, with the same paging fields as the manifest list.
        ''' </summary>
        Public Property outboundFiles As New List(Of JSONPDXOutboundFile)
        Public Property totalResults As Integer = 0
        Public Property pageNumber As Integer = 0
        Public Property pageSize As Integer = 0

    End Class

    <Serializable>
    Private Class JSONPDXOutboundFile
        Public Property id As Integer = 0
        Public Property environment As String = String.Empty
        Public Property createdTime As String = String.Empty
        Public ReadOnly Property createdTimeDate As Date
            Get
                Try
                    Return Date.ParseExact(createdTime, "MMMM dd, yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
        End Property
        Public Property filename As String = String.Empty
        Private _downloadTime As String = String.Empty
        Public Property downloadTime As String
            Get
                ' A null time, for example one left unset by deserialization, is shown as an empty
                ' string, while downloadTimeDate reports Date.MinValue for the same state.
                If _downloadTime Is Nothing Then
                    Return String.Empty
                End If
                Return _downloadTime
            End Get
            Set(value As String)
                _downloadTime = value
            End Set
        End Property
        Public ReadOnly Property downloadTimeDate As Date
            Get
                Try
                    ' This reads the backing field rather than the property, so the Nothing check
                    ' here sees the raw value. An empty string still fails ParseExact and lands in
                    ' the Catch.
                    If _downloadTime Is Nothing Then Return Nothing
                    Return Date.ParseExact(_downloadTime, "MMMM dd, yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
        End Property
        Public Property fileSize As String = String.Empty
        ''' <summary>
        ''' This holds mid as a number, whereas GetOutboundList sends mid as text.
        ''' </summary>
        Public Property mid As Integer = 0

    End Class

End Module
