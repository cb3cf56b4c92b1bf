' Turns HTTP status fragments into readable messages and sends a request body to a web address,
' returning the response text. The status constants include surrounding spaces, so they match the
' code as it appears inside a status line.
Option Compare Text
Imports System.IO
Imports System.Net

Module modINet
    Public Const HDR_404 As String = " 404 "
    Public Const HDR_401 As String = " 401 "
    Public Const HDR_407 As String = " 407 "
    Public Const HDR_403 As String = " 403 "
    Public Const HDR_500 As String = " 500 "
    Public Const HDR_502 As String = " 502 "
    Public Const HDR_503 As String = " 503 "
    Public Const NO_US_ACCESS As String = "NO_US_ACCESS"

    Public wasError As Boolean
    Public wasINET_TIME_OUT_ERROR As Boolean

    Public currentFileExpectedLength As Integer

    Public currentStatusCode As String

    Public Const READSIZE As Short = 1024

    Public gstrDownloadURLBackup As String
    Public versionOnServer As String
    ''' <summary>
    ''' A bare "404" without the spaces returns "Unknown". A status with no Case of its own also
    ''' returns "Unknown".
    ''' </summary>
    Function HDRErrorString(ByRef error_Renamed As String) As String
        Select Case error_Renamed
            Case HDR_404
                HDRErrorString = "Page not found"
            Case HDR_401, HDR_407
                HDRErrorString = "Invalid Authorization / Unauthorized"
            Case HDR_403
                HDRErrorString = "Access forbidden"
            Case HDR_500
                HDRErrorString = "Internal servlet error (with remote host)"
            Case HDR_503, NO_US_ACCESS
                HDRErrorString = "Out of service (may be temporary)"
            Case Else
                HDRErrorString = "Unknown"
        End Select
    End Function
    ''' <summary>
    ''' Sets the length, type and method before GetRequestStream, because the headers cannot change
    ''' once the body is being written. A null byte array throws at the Length read. GetResponse
    ''' raises an exception for error statuses instead of returning their text.
    ''' </summary>
    Public Function SendRequest(ByVal uri As Uri, ByVal jsonDataBytes() As Byte, ByVal contentType As String, ByVal method As String) As String

        Dim req As WebRequest = WebRequest.Create(uri)
        req.ContentLength = jsonDataBytes.Length
        req.ContentType = contentType
        req.Method = method
        Using stream = req.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()
            ' The response is requested only after the body stream is closed, so the full payload
            ' has been sent first.
            Using responseStream = req.GetResponse().GetResponseStream()
                Using sr = New StreamReader(responseStream)
                    Return sr.ReadToEnd()
                End Using
            End Using
        End Using
    End Function

End Module
