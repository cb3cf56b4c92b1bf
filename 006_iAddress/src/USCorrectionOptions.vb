' Carries US address-correction flags and a mailing-date string as a serializable object. The
' constructor clears every value; LoadFromDefaults then overwrites six flags from stored option
' values, leaving DoCorrection and StandardMailingDate untouched. ToXML writes the date and those
' same six flags, without DoCorrection, as a run of sibling elements.
Imports System
<Serializable()>
Public Class USCorrectionOptions
	Private _DoCorrection As Boolean
	Private _Upper_lower_case As Boolean
    Private _Lengthen_address As Boolean
    Private _Two_line_output As Boolean
    Private _Force_one_line As Boolean
    Private _Do_walk_sequence As Boolean
    Private _Use_preferred_city_name As Boolean
    Private _StandardMailingDate As String

    Sub New()
        DoCorrection = False
        Upper_lower_case = False
        Lengthen_address = False
        Two_line_output = False
        Force_one_line = False
        Do_walk_sequence = False
        Use_preferred_city_name = False
        ' Until a date is assigned, ToXML writes an empty MAILINGDATE element.
        StandardMailingDate = String.Empty
    End Sub

    Public Property DoCorrection() As Boolean
        Get
            DoCorrection = _DoCorrection
        End Get
        Set(ByVal Value As Boolean)
            _DoCorrection = Value
        End Set
    End Property
    Public Property Upper_lower_case() As Boolean
        Get
            Upper_lower_case = _Upper_lower_case
        End Get
        Set(ByVal Value As Boolean)
            _Upper_lower_case = Value
        End Set
    End Property
    Public Property Lengthen_address() As Boolean
        Get
            Lengthen_address = _Lengthen_address
        End Get
        Set(ByVal Value As Boolean)
            _Lengthen_address = Value
        End Set
    End Property
    Public Property Two_line_output() As Boolean
        Get
            Two_line_output = _Two_line_output
        End Get
        Set(ByVal Value As Boolean)
            _Two_line_output = Value
        End Set
    End Property
    Public Property Force_one_line() As Boolean
        Get
            Force_one_line = _Force_one_line
        End Get
        Set(ByVal Value As Boolean)
            _Force_one_line = Value
        End Set
    End Property
    Public Property Do_walk_sequence() As Boolean
        Get
            Do_walk_sequence = _Do_walk_sequence
        End Get
        Set(ByVal Value As Boolean)
            _Do_walk_sequence = Value
        End Set
    End Property
    Public Property Use_preferred_city_name() As Boolean
        Get
            Use_preferred_city_name = _Use_preferred_city_name
        End Get
        Set(ByVal Value As Boolean)
            _Use_preferred_city_name = Value
        End Set
    End Property
    Public Property StandardMailingDate() As String
        Get
            Return _StandardMailingDate
        End Get
        Set(ByVal value As String)
            _StandardMailingDate = value
        End Set
    End Property

    Public Sub LoadFromDefaults()
		' Stored keys differ from property names, for example "TwoLine" feeds Two_line_output and
		' "UsePrefCityName" feeds Use_preferred_city_name, so renaming a property leaves the
		' stored keys unchanged.
		Upper_lower_case = GetUSCorrectionOptionBoolean("UpperLowerCase", False)
		Two_line_output = GetUSCorrectionOptionBoolean("TwoLine", False)
        ' Two_line_output and Force_one_line are loaded independently; both may end up True, and
        ' nothing here settles which one wins.
        Force_one_line = GetUSCorrectionOptionBoolean("OneLine", False)
        Lengthen_address = GetUSCorrectionOptionBoolean("LengthenAddress", False)
        Do_walk_sequence = GetUSCorrectionOptionBoolean("DoWalkSequence", False)
        Use_preferred_city_name = GetUSCorrectionOptionBoolean("UsePrefCityName", False)
    End Sub

    Public Function ToXML() As String
        ' The result has seven top-level elements and no enclosing root, so it is a fragment meant
        ' for insertion into a larger document; StandardMailingDate is inserted as given, while
        ' each flag is written through BooleanToInteger.
        Return "<MAILINGDATE>" & StandardMailingDate & "</MAILINGDATE>" & _
                 "<UPPERLOWERCASE>" & BooleanToInteger(Upper_lower_case) & "</UPPERLOWERCASE>" & _
                 "<LENGTHENADDRESS>" & BooleanToInteger(Lengthen_address) & "</LENGTHENADDRESS>" & _
                 "<TWOLINEOUTPUT>" & BooleanToInteger(Two_line_output) & "</TWOLINEOUTPUT>" & _
                 "<FORCEONELINE>" & BooleanToInteger(Force_one_line) & "</FORCEONELINE>" & _
                 "<DOWALKSEQUENCE>" & BooleanToInteger(Do_walk_sequence) & "</DOWALKSEQUENCE>" & _
                 "<USEPREFERREDCITYNAME>" & BooleanToInteger(Use_preferred_city_name) & "</USEPREFERREDCITYNAME>"
    End Function
End Class
