' Holds the option flags and mailing date for US address correction. LoadFromDefaults fills six of
' the flags from stored settings through modUSSettings. ToXML then writes the date and those six
' flags as XML elements. DoCorrection is neither loaded nor written by these methods, so it only
' changes when a caller sets it.
Imports System.Xml.Serialization

<Serializable>
Public Class USCorrectionOptions

    Property DoCorrection As Boolean = False
    Property Upper_lower_case As Boolean = False
    Property Lengthen_address As Boolean = False
    Property Two_line_output As Boolean = False
    Property Force_one_line As Boolean = False
    Property Do_walk_sequence As Boolean = False
    Property Use_preferred_city_name As Boolean = False
    Property StandardMailingDate As String = String.Empty
    ''' <summary>
    ''' Reads six settings by key, passing False with each key. DoCorrection and StandardMailingDate
    ''' keep whatever values they already had.
    ''' </summary>
    Public Sub LoadFromDefaults()
        Upper_lower_case = modUSSettings.GetUSCorrectionOptionBoolean("UpperLowerCase", False)
        Two_line_output = modUSSettings.GetUSCorrectionOptionBoolean("TwoLine", False)
        Force_one_line = modUSSettings.GetUSCorrectionOptionBoolean("OneLine", False)
        Lengthen_address = modUSSettings.GetUSCorrectionOptionBoolean("LengthenAddress", False)
        Do_walk_sequence = modUSSettings.GetUSCorrectionOptionBoolean("DoWalkSequence", False)
        Use_preferred_city_name = modUSSettings.GetUSCorrectionOptionBoolean("UsePrefCityName", False)
    End Sub

    ''' <summary>
    ''' Builds seven sibling elements in a fixed order with no enclosing root, so a caller must
    ''' place the result inside its own element. Each Boolean passes through
    ''' modStandardUtils.BooleanToInteger before it is concatenated.
    ''' </summary>
    Public Function ToXML() As String
        Return "<MAILINGDATE>" & StandardMailingDate & "</MAILINGDATE>" &
               "<UPPERLOWERCASE>" & modStandardUtils.BooleanToInteger(Upper_lower_case) & "</UPPERLOWERCASE>" &
               "<LENGTHENADDRESS>" & modStandardUtils.BooleanToInteger(Lengthen_address) & "</LENGTHENADDRESS>" &
               "<TWOLINEOUTPUT>" & modStandardUtils.BooleanToInteger(Two_line_output) & "</TWOLINEOUTPUT>" &
               "<FORCEONELINE>" & modStandardUtils.BooleanToInteger(Force_one_line) & "</FORCEONELINE>" &
               "<DOWALKSEQUENCE>" & modStandardUtils.BooleanToInteger(Do_walk_sequence) & "</DOWALKSEQUENCE>" &
               "<USEPREFERREDCITYNAME>" & modStandardUtils.BooleanToInteger(Use_preferred_city_name) & "</USEPREFERREDCITYNAME>"
    End Function

End Class
