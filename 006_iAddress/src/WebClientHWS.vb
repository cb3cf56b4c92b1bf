' Posts a JSON string to a web service with a bearer authorization header and returns the response
' body, through one reused WebClient subclass whose requests carry a set timeout. Before each
' upload the outer timeout is copied into the inner client. Error responses are reduced to one
' message, logged and rethrown as a WebException. Disposing the outer object disposes the inner
' client.
Imports System.Net

Imports System.IO

Imports System.Web.Script.Serialization
Public Class WebClientHWS
    Implements IDisposable

    Private disposedValue As Boolean

    ''' <summary>
    ''' Overrides request creation so each request uses this client's own Timeout, in milliseconds.
    ''' </summary>
    Private Class MyWebClient : Inherits WebClient
        Protected Overrides Function GetWebRequest(ByVal uri As System.Uri) As System.Net.WebRequest
            Dim w As System.Net.WebRequest = MyBase.GetWebRequest(uri)
            w.Timeout = _Timeout
            Return w
        End Function

        Public Sub New()
            MyBase.New()
            Timeout = 100000 '100000 default
        End Sub

        Property Timeout As Integer

    End Class

    Public Property Timeout As Integer = 100000 '100000 default

    Private WithEvents WebClient As MyWebClient = New MyWebClient

    Public Sub New()
        ' This overrides the 100000 initializer, so each upload uses 300000 ms until a caller sets
        ' Timeout to a nonzero value.
        _Timeout = 0
        ' This sets the protocol for the whole process, so it affects every later connection and
        ' not just this client.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.SystemDefault

    End Sub


    Public Function DoHWSJSON(ByVal inUri As String, ByVal strdata As String, ByVal inSilentErrorMode As Boolean, ByRef pBar As ProgressBar, ByRef lblInfo As Label) As String

        Dim sTdErr As String = ""
        Try

            ' For an Integer, Nothing is 0: Timeout = 0 gives 300000 ms, while Timeout = 60000 is
            ' used as is.
            If _Timeout <> Nothing Then
                WebClient.Timeout = _Timeout
            Else
                WebClient.Timeout = 300000
            End If

            ' Headers are set on every call because the same client instance is reused.
            WebClient.Headers("Authorization") = getBearerCodeForHWS(ImpFile.wlAccountingID2)
            WebClient.Headers("Content-Type") = "application/json"
            WebClient.Encoding = Text.Encoding.UTF8
            ' UploadString sends a POST, and the body it returns is the method's result on
            ' success.
            sTdErr = WebClient.UploadString(inUri, strdata)

        Catch ex As WebException
            sTdErr = ex.Message
            ' If the response exists but its stream is Nothing, nothing is thrown and the method
            ' returns ex.Message.
            If ex.Response IsNot Nothing Then
                Dim responseStream As IO.Stream = ex.Response.GetResponseStream()
                If responseStream IsNot Nothing Then
                    Using reader As IO.StreamReader = New IO.StreamReader(responseStream)
                        Dim responseText As String = reader.ReadToEnd()
                        'custom error response object for better viewing (optional):
                        Dim serializer As New JavaScriptSerializer
                        Dim res As JSONHWSErrorReturn = Nothing
                        Try
                            res = serializer.Deserialize(Of JSONHWSErrorReturn)(responseText)
                        Catch deserializeEx As Exception
                        End Try
                        ' The message comes from the parsed message field, else the raw body, else
                        ' the original exception text.
                        Dim errorMessage As String = ex.Message
                        If res IsNot Nothing AndAlso Not String.IsNullOrEmpty(res.message) Then
                            errorMessage = res.message
                        ElseIf Not String.IsNullOrEmpty(responseText) Then
                            errorMessage = responseText
                        End If
                        FileLog(LOG_FILE_WEB, modInternationalization.Le("HWS Exception :") & errorMessage)
                        ' The original exception becomes the inner one. Because this is thrown
                        ' from a Catch block, the general handler below does not run.
                        Throw New WebException(errorMessage, ex)
                    End Using
                End If
            Else
                Throw ex
            End If


        Catch e As Exception
            ' Failures other than WebException are logged and then rethrown to the caller.
            FileLog(LOG_FILE_WEB, modInternationalization.Le("DoHWSJSON throw an exception") & inUri & Environment.NewLine & strdata & Environment.NewLine & e.Message & Environment.NewLine & e.StackTrace)
            Throw

        End Try

        Return sTdErr

    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                WebClient.Dispose()
            End If
            disposedValue = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in 'Dispose(disposing As Boolean)' method
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
