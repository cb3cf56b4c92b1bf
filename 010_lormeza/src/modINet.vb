' Holds shared web-request state and HTTP status helpers: HDRErrorString turns a status marker
' into a readable message, and SendRequest sends a byte body to a URI and returns the whole
' response as text.
Option Explicit On

Imports System.Net

Module modINet

    Public Const READSIZE As Short = 1024
    Public wasError As Boolean
    Public wasINET_TIME_OUT_ERROR As Boolean
    Public currentFileExpectedLength As Integer
    Public currentStatusCode As String

    Public gstrDownloadURLBackup As String

    'The version on the server.
    Public versionOnServer As String


    Public Const HDR_404 As String = " 404 "
    Public Const HDR_401 As String = " 401 "
    Public Const HDR_407 As String = " 407 "
    Public Const HDR_403 As String = " 403 "
    Public Const HDR_500 As String = " 500 "
    Public Const HDR_502 As String = " 502 "
    Public Const HDR_503 As String = " 503 "

    Public Const NO_US_ACCESS As String = "NO_US_ACCESS"

    ''' <summary>
    ''' Matching is by exact string, so the marker must include its surrounding spaces, as in " 404
    ''' ". HDR_502 and any other text fall through to "Unknown", and NO_US_ACCESS shares the 503
    ''' message.
    ''' </summary>
    Public Function HDRErrorString(ByRef error_Renamed As String) As String
        Select Case error_Renamed
            Case HDR_404
                Return "Page not found"
            Case HDR_401, HDR_407
                Return "Invalid Authorization / Unauthorized"
            Case HDR_403
                Return "Access forbidden"
            Case HDR_500
                Return "Internal servlet error (with remote host)"
            Case HDR_503, NO_US_ACCESS
                Return "Out of service (may be temporary)"
            Case Else
                Return "Unknown"
        End Select
    End Function

    Public Function SendRequest(uri As Uri, jsonDataBytes As Byte(), contentType As String, method As String) As String
        Dim response As String
        Dim req As WebRequest = WebRequest.Create(uri)
        req.ContentLength = jsonDataBytes.Length
        req.ContentType = contentType
        req.Method = method

        ' The body is written and its stream closed before GetResponse, because the request can't
        ' be answered until its body is complete. An HTTP error status makes GetResponse throw a
        ' WebException, which is not caught here.
        Using stream = req.GetRequestStream()
            stream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            stream.Close()

            Using responseStream As IO.Stream = req.GetResponse().GetResponseStream()
                Using reader As New IO.StreamReader(responseStream)
                    response = reader.ReadToEnd()
                End Using
            End Using
        End Using

        Return response
    End Function


End Module
