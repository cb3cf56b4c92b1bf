''' <summary>
''' Plain serializable geocoding settings: a master flag, degree format switches, a postal-code
''' compare list, distance bounds and a piece count, all False, empty or 0 by default.
''' </summary>
<Serializable>
Public Class GeocodingOptions
    Public Property geoDoGeocode As Boolean = False
    Public Property geoAlphaDegrees As Boolean = False
    Public Property geoNumericDegrees As Boolean = False
    Public Property geoPCCompareList As String = ""
    Public Property geoCloserThan As Integer = 0
    Public Property geoFartherThan As Integer = 0
    Public Property geoNumberOfPieces As Integer = 0
    Public Property geoFarthestClosest As Boolean = False
    Public Property geoExcludeUncoded As Boolean = False
End Class
