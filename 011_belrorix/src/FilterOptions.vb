''' <summary>
''' Holds one serializable set of mailing-list filter settings: on/off flags, province, state, city
''' and FSA selections, address-type choices, an expert field/operator/text triple, and
''' control-character and blank-field flags. Each property starts empty or False, so a new instance
''' selects nothing. City and FSA entries are also kept as comma-separated strings, which the two
''' functions turn into quoted lists.
''' </summary>
<Serializable()> Public Class FilterOptions
    Public Property doFilterMailing() As Boolean = False
    Public Property filterSeeds() As Boolean = False
    Public Property provinceFields() As String = ""

    Public Property stateFields() As String = ""
    Public Property strCities() As String = ""


    Public Property cityFields() As List(Of String) = New List(Of String)

    Public Property strFsa() As String = ""

    Public Property FSAFields() As List(Of String) = New List(Of String)

    Public Property hasAStar() As Boolean = False

    Public Property addTypeApartment() As Boolean = False

    Public Property addTypeGeneralDelivery() As Boolean = False
    Public Property addTypeGovernment() As Boolean = False

    Public Property addTypeLVR() As Boolean = False
    Public Property addTypeResidence() As Boolean = False

    Public Property addTypeRuralRoute() As Boolean = False
    Public Property addTypePOBox() As Boolean = False
    Public Property addTypeUnknown() As Boolean = False

    Public Property expertField() As String = ""
    Public Property expertOperator() As String = ""
    Public Property expertText() As String = ""

    Public Property random() As String = ""

    Public Property tabChar() As Boolean = False
    Public Property lineFeedChar() As Boolean = False

    Public Property formFeedChar() As Boolean = False

    Public Property carriageReturnChar() As Boolean = False
    Public Property windowsNewLineFeedChar() As Boolean = False

    Public Property blankLineAddress1() As Boolean = False
    Public Property blankLineAddress2() As Boolean = False
    Public Property blankLineCity() As Boolean = False
    Public Property blankLineProv() As Boolean = False
    Public Property blankLineState() As Boolean = False
    Public Property blankLinePostalCode() As Boolean = False
    Public Property blankLineZipCode() As Boolean = False

    Public Property customFilter As Boolean = False

    ''' <summary>
    ''' Splits strCities on commas, trims each piece, wraps it in single quotes and rejoins with
    ''' commas; "Toronto, Ottawa" gives 'Toronto','Ottawa'. An empty string still yields one
    ''' element, so the result is '', and a trailing comma adds a final ''.
    ''' </summary>
    Public Function getCitiesForCfg() As String
        Dim separator As String = ","
        Return String.Join(separator, strCities.Split(","c).Select(Function(s) "'" + s.Trim() + "'"))

    End Function
    ''' <summary>
    ''' Applies the same transform to strFsa; "M5V , K1A" gives 'M5V','K1A'.
    ''' </summary>
    Public Function getFSAsForCfg() As String
        Dim separator As String = ","
        Return String.Join(separator, strFsa.Split(","c).Select(Function(s) "'" + s.Trim() + "'"))

    End Function
End Class
