Imports System.Net
Imports System.Runtime.InteropServices
Imports System.IO

Module modINet

  'this is the HDR_ numbers
  Public Const HDR_404 As String = " 404 " 'Error 404 - "Page not found"
  Public Const HDR_401 As String = " 401 " 'Error 401 - "Invalid Authorization / Unauthorized"
  Public Const HDR_407 As String = " 407 " 'Error 407 - "Invalid Authorization / Unauthorized"
  Public Const HDR_403 As String = " 403 " 'Error 403 - "Access forbidden"
  Public Const HDR_500 As String = " 500 " 'Error 500 - "Internal servlet error (with remote host)"
  Public Const HDR_502 As String = " 502 " 'Error 502 - "Servlet received a bad response (from remote host)"
  Public Const HDR_503 As String = " 503 " 'Error 503 - "Out of service (may be temporary)"

  'this is the NO_US_ACCESS number
  Public Const NO_US_ACCESS As String = "NO_US_ACCESS"

  Public wasError As Boolean
  Public wasINET_TIME_OUT_ERROR As Boolean
  Public currentFileExpectedLength As Integer
  Public currentStatusCode As String

  'CB-242: Part 2 and CB-223
  Public gstrDownloadURLBackup As String

  'CB-319 Part 2 and CB-318
  Public versionOnServer As String

  Public Const READSIZE As Short = 1024

  ''' <summary>
  ''' Codes must match exactly, spaces included: " 404 " is found, "404" gives "Unknown".
  ''' NO_US_ACCESS reads as out of service.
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
      Case HDR_502
        Return "Servlet received a bad response (from remote host)"
      Case HDR_503, NO_US_ACCESS
        Return "Out of service (may be temporary)"
      Case Else
        Return "Unknown"
    End Select
  End Function

  ''' <summary>
  ''' For HTTP, a failed status makes GetResponse throw a WebException, so errors reach callers as
  ''' exceptions, not as response text. jsonDataBytes must not be Nothing.
  ''' </summary>
  Public Function SendRequest(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
    Dim responseData As String
    Dim req As WebRequest = WebRequest.Create(uri)

    ' Must equal the bytes written below, and is set before the request stream is opened.
    req.ContentLength = jsonDataBytes.Length
    req.ContentType = contentType
    req.Method = method

    Using dataStream As Stream = req.GetRequestStream()
      dataStream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
      ' The body must be complete before GetResponse is called.
      dataStream.Close()

      Using outputb As Stream = req.GetResponse().GetResponseStream()
        Using reader As New StreamReader(outputb)
          responseData = reader.ReadToEnd()
        End Using
      End Using
    End Using
    Return responseData
  End Function

End Module
