''' <summary>
''' Holds the settings for filtering mailing records as serializable properties. It also turns the
''' comma-separated city and FSA text into quoted lists for a config string. cityFields and
''' FSAFields are separate lists that the two conversion methods do not read.
''' </summary>
<Serializable()>
Public Class FilterOptions
    Public Property doFilterMailing As Boolean = False
    Public Property filterSeeds As Boolean = False

    Public Property provinceFields As String = ""
    Public Property stateFields As String = ""
    Public Property strCities As String = ""
    Public Property cityFields As List(Of String) = New List(Of String)
    Public Property strFsa As String = ""
    Public Property FSAFields As List(Of String) = New List(Of String)
    Public Property hasAStar As Boolean = False


    Public Property addTypeApartment As Boolean = False
    Public Property addTypeGeneralDelivery As Boolean = False
    Public Property addTypeGovernment As Boolean = False
    Public Property addTypeLVR As Boolean = False
    Public Property addTypeResidence As Boolean = False
    Public Property addTypeRuralRoute As Boolean = False
    Public Property addTypePOBox As Boolean = False
    Public Property addTypeUnknown As Boolean = False

    Public Property expertField As String = ""
    Public Property expertOperator As String = ""
    Public Property expertText As String = ""
    Public Property random As String = ""
    Public Property tabChar As Boolean = False
    Public Property lineFeedChar As Boolean = False
    Public Property formFeedChar As Boolean = False
    Public Property carriageReturnChar As Boolean = False
    Public Property windowsNewLineFeedChar As Boolean = False
    Public Property blankLineAddress1 As Boolean = False
    Public Property blankLineAddress2 As Boolean = False
    Public Property blankLineCity As Boolean = False
    Public Property blankLineProv As Boolean = False
    Public Property blankLineState As Boolean = False
    Public Property blankLinePostalCode As Boolean = False
    Public Property blankLineZipCode As Boolean = False
    Public Property customFilter As Boolean = False

    ''' <summary>
    ''' Splits strCities on commas, trims each piece and wraps it in single quotes, so "Ottawa,
    ''' Hull" gives 'Ottawa','Hull'. An empty strCities still yields one piece and returns '', and
    ''' Nothing would throw.
    ''' </summary>
    Public Function getCitiesForCfg() As String
        Return String.Join(",", strCities.Split(",").Select(Function(s) $"'{s.Trim()}'"))
    End Function
    ''' <summary>
    ''' Does the same conversion for strFsa, so " K1A , K2B" gives 'K1A','K2B'.
    ''' </summary>
    Public Function getFSAsForCfg() As String
        Return String.Join(",", strFsa.Split(",").Select(Function(s) $"'{s.Trim()}'"))
    End Function
End Class
