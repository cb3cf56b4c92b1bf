' Holds the user's settings for geocoding and for assigning gender from a name column, as plain
' property bags with default values. Every flag starts False, every string starts empty and every
' number starts at zero, except basedonAddress, which starts True.
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Permissions
Imports System.Management

''' <summary>
''' Serializable lets .NET serialization write out an instance and restore it whole, along with
''' every setting it holds.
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
<Serializable>
Public Class GenderOptions
    Public Property genderize As Boolean = False
    Public Property columntoGenderize As String = ""
    Public Property columnUpdatedWithValue As String = ""
    Public Property allEnglish As Boolean = False
    Public Property allFrench As Boolean = False
    Public Property basedonAddress As Boolean = True
    Public Property englishMasculin As String = ""
    Public Property frenchMasculin As String = ""
    Public Property englishFeminine As String = ""
    Public Property frenchFeminine As String = ""
    Public Property englishAndrogynous As String = ""
    Public Property frenchAndrogynous As String = ""
    Public Property englishNoMatch As String = ""
    Public Property frenchNoMatch As String = ""
End Class
