' Looks up geocode data for a postal code and measures distances between coordinates by sending
' CAPOCAD XML strings to a CASerp engine. The engine is created in the constructor and disposed in
' CloseGeocodeData, so no request should follow that call. DoLookupGeocode reports its result
' through its ByRef arguments and returns error text, where an empty string means success. The
' kilometre distance method calls the metre method, which sends a GEOCODEDISTANCEMETER request and
' reads the number out of the reply.
Option Compare Text
Option Explicit On
Imports CanPocadCLI

Friend Class CAGeocode

    Private ReadOnly CanPCAD As CASerp

    Public Sub New()
        CanPCAD = New CASerp()
    End Sub
    Public Sub CloseGeocodeData()
        CanPCAD.Dispose()
    End Sub

    ' This query function is used to get results of one address
    Public Function DoLookupGeocode(ByRef Postal As String, ByRef valid As String, ByRef latitude As String, ByRef longitude As String, ByRef timeZone As String) As String
        ' A blank postal code is never sent to the engine. The outputs are set as for an unmatched
        ' lookup and no error is returned; since latitude and longitude are strings, the 0 becomes
        ' "0".
        If String.IsNullOrWhiteSpace(Postal) Then
            valid = "U"
            longitude = 0
            latitude = 0
            timeZone = ""

            Return ""
        End If

        ' Builds a data file path from the geocode directory and checks that the file exists
        ' before any request. If it is absent, the returned error text ends with the full path
        ' that was checked.
        Dim Dir As String = AddDirSep(GetCAGeocodePath())
        Dim Name As String = "flggeo.fsc"
        Dim Path As String = Dir + Le(Name)

        If Not IO.File.Exists(Path) Then
            Name = "Missing geocode data file."
            Dim missingText As String = Lt(Name)
            Name = " ("
            Dim openText As String = Le(Name)
            Name = ")"
            Return missingText + openText + Path + Le(Name)
        End If

        Dim lookupResult As String = CanPCAD.doExecute(XMlString("GEOCODEPCLOOKUP", Postal))

        ' The reply is checked in order: empty, starting with F, then lacking any | separator.
        ' Each of these returns error text instead of filling the outputs.
        If lookupResult.Length = 0 Then
            Name = "An unexpected error has occurred."
            Return Lt(Name)
        ElseIf (Mid(lookupResult, 1, 1) = "F") Then
            Name = "The Geocoding data has not been initialized."
            Return Lt(Name)
        ElseIf (InStr(1, lookupResult, "|") <= 0) Then
            Return Lt(lookupResult)
        End If

        'each field is separated by "|"
        Dim addresses As String() = Split(lookupResult, "|")

        ' Field 0 is the status. For V, fields 1 and 2 give latitude and longitude, field 4 gives
        ' the time zone, and field 3 is not read; for example, V|45.42|-75.69|A|B yields 45.42,
        ' -75.69 and B. Any status other than U or V returns an error.
        If addresses(0) = "U" Then
            valid = "U"
            longitude = 0
            latitude = 0
            timeZone = ""
        ElseIf addresses(0) = "V" Then
            valid = "V"
            latitude = addresses(1)
            longitude = addresses(2)
            timeZone = addresses(4)
        Else
            Name = "Unexpected result."
            Return Lt(Name)
        End If

        Return ""
    End Function

    Public Function GetGeoCodeDistanceLatLongKM(ByRef Lat1 As Double, ByRef Long1 As Double, ByRef Lat2 As Double, ByRef Long2 As Double) As Double
        Dim Dist As Double = GetGeoCodeDistanceLatLongM(Lat1, Long1, Lat2, Long2)

        ' Only positive distances are scaled, so 2500 m becomes 2.5 km. A zero or negative result
        ' from the metre call passes through unchanged.
        If Dist > 0 Then
            Return Dist / 1000
            'convert it to KiloMeter
        Else
            Return Dist
        End If
    End Function

    Public Function GetGeoCodeDistanceLatLongM(ByRef Lat1 As Double, ByRef Long1 As Double, ByRef Lat2 As Double, ByRef Long2 As Double) As Double
        ' Both postal code slots are left empty; only the four coordinates feed this action.
        Dim Dist_Renamed As String = CanPCAD.doExecute(XMlString("GEOCODEDISTANCEMETER", "", "", Lat1, Long1, Lat2, Long2))
        Return GetAnyNumber(Dist_Renamed)
    End Function

    ''' <summary>
    ''' The shorter overloads fill the unused postal code and coordinate slots with empty strings
    ''' and zeros, so every request carries the same element set.
    ''' </summary>
    Public Function XMlString(ByVal action As String, ByVal postal As String) As String
        Return XMlString(action, postal, "", 0, 0, 0, 0)
    End Function

    Public Function XMlString(ByVal action As String, ByVal PC1 As String, ByVal PC2 As String) As String
        Return XMlString(action, PC1, PC2, 0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Coordinates use Double.ToString with the invariant culture, so the decimal separator is
    ''' always a period. PC1 and PC2 are inserted without URL encoding.
    ''' </summary>
    Public Function XMlString(ByVal action As String, ByVal PC1 As String, ByVal pc2 As String, ByVal Lat1 As Double, ByVal Long1 As Double, ByVal Lat2 As Double, ByVal Long2 As Double) As String

        ' Only DBPATH is URL-encoded, and it is read again from GetCAGeocodePath on every call.
        Return "<CAPOCAD>" & "<ACTION>" & action & "</ACTION>" & "<DBPATH>" & URLEncode(GetCAGeocodePath()) & "</DBPATH>" & "<PC1>" & PC1 & "</PC1>" & "<PC2>" & pc2 & "</PC2>" & "<LAT1>" & Lat1.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LAT1>" & "<LONG1>" & Long1.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LONG1>" & "<LAT2>" & Lat2.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LAT2>" & "<LONG2>" & Long2.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</LONG2>" & "</CAPOCAD>"
    End Function

End Class
