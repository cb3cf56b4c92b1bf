' Geocode lookups and distance queries run through one shared CanPocadCLI.CASerp instance. Each
' request is built by XMlString as an XML string, handed to doExecute, and the reply text is
' parsed. Postal lookups split a pipe-delimited reply, and distances are converted with
' GetAnyNumber. CloseGeocodeData disposes the shared instance, so it should be the last call made
' on an object.
Option Explicit On
Imports System.IO
Friend Class CAGeocode

    Private ReadOnly CanPCAD As New CanPocadCLI.CASerp

    Public Sub New()

    End Sub
    Public Sub CloseGeocodeData()
        CanPCAD.Dispose()
    End Sub
    ''' <summary>
    ''' Returns "" on success or an unknown postal code, and error text otherwise. The ByRef outputs
    ''' are changed only on the blank, "U" and "V" paths and are left untouched on every error
    ''' return.
    ''' </summary>
    Public Function DoLookupGeocode(ByRef Postal As String, ByRef valid As String, ByRef latitude As String, ByRef longitude As String, ByRef timeZone As String) As String
        Dim ChunkPath As String
        Dim ChunkFileName As String
        Dim ResultString As String
        Dim Result() As String

        If String.IsNullOrWhiteSpace(Postal) Then
            valid = "U"
            longitude = "0"
            latitude = "0"
            timeZone = ""
            Return ""
        End If

        ChunkPath = AddDirSep(GetCAGeocodePath)
        ChunkFileName = ChunkPath & Le("flggeo.fsc")

        ' The data file is checked before any call to the shared instance.
        If Not File.Exists(ChunkFileName) Then Return Lt("Missing geocode data file.") & Le(" (") & ChunkFileName & Le(")")

        ResultString = CanPCAD.doExecute(XMlString("GEOCODEPCLOOKUP", Postal))
        If ResultString.Length = 0 Then Return Lt("An unexpected error has occurred.")
        If Mid(ResultString, 1, 1) = "F" Then Return Lt("The Geocoding data has not been initialized.")

        ' A reply without a pipe is passed back as the error message.
        If InStr(1, ResultString, "|") <= 0 Then
            Return Lt(ResultString)
        End If

        ' A "V" reply needs at least five fields: field 0 is status, 1 latitude, 2 longitude and 4
        ' time zone; field 3 is not read.
        Result = Split(ResultString, "|")
        If Result(0) = "U" Then
            valid = "U"
            longitude = 0
            latitude = 0
            timeZone = ""
        ElseIf Result(0) = "V" Then
            valid = Result(0)
            latitude = Result(1)
            longitude = Result(2)
            timeZone = Result(4)
        Else
            Return Lt("Unexpected result.")
        End If

        Return ""

    End Function
    ''' <summary>
    ''' Only positive results are divided by 1000, so 2500 becomes 2.5, while zero or negative
    ''' results such as -4 come back unchanged.
    ''' </summary>
    Public Function GetGeoCodeDistanceLatLongKM(ByRef Lat1 As Double, ByRef Long1 As Double, ByRef Lat2 As Double, ByRef Long2 As Double) As Double
        Dim X As Double
        X = GetGeoCodeDistanceLatLongM(Lat1, Long1, Lat2, Long2)
        If X > 0 Then Return (X / 1000)
        Return X
    End Function
    Public Function GetGeoCodeDistanceLatLongM(ByRef Lat1 As Double, ByRef Long1 As Double, ByRef Lat2 As Double, ByRef Long2 As Double) As Double

        Dim ResultString As String

        ' The postal fields are sent empty, so the request carries only the two coordinate pairs.
        ResultString = CanPCAD.doExecute(XMlString("GEOCODEDISTANCEMETER", "", "", Lat1, Long1, Lat2, Long2))
        If ResultString = "-4" Then
        End If
        Return GetAnyNumber(ResultString)

    End Function
#Region "Web"
    ''' <summary>
    ''' These overloads fill the unused fields with "" and zeros.
    ''' </summary>
    Public Function XMlString(ByVal action As String, ByVal postal As String) As String
        Return XMlString(action, postal, "", 0, 0, 0, 0)
    End Function
    Public Function XMlString(ByVal action As String, ByVal PC1 As String, ByVal PC2 As String) As String
        Return XMlString(action, PC1, PC2, 0, 0, 0, 0)
    End Function
    Public Function XMlString(ByVal action As String, ByVal PC1 As String, ByVal pc2 As String, ByVal Lat1 As Double, ByVal Long1 As Double, ByVal Lat2 As Double, ByVal Long2 As Double) As String
        ' Invariant culture keeps 45.5 from being written as "45,5" under a comma-decimal locale.
        ' Only DBPATH is URL-encoded.
        XMlString = "<CAPOCAD>" & _
                        "<ACTION>" & action & "</ACTION>" & _
                        "<DBPATH>" & URLEncode(GetCAGeocodePath) & "</DBPATH>" & _
                        "<PC1>" & PC1 & "</PC1>" & _
                        "<PC2>" & pc2 & "</PC2>" & _
                        "<LAT1>" & Lat1.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LAT1>" & _
                        "<LONG1>" & Long1.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LONG1>" & _
                        "<LAT2>" & Lat2.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LAT2>" & _
                        "<LONG2>" & Long2.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LONG2>" & _
                    "</CAPOCAD>"
    End Function
#End Region
End Class
