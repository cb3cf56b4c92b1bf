''' <summary>
''' Holds the Canadian address-correction settings that CAPcad sends with its requests, as
''' serializable properties with defaults. The copy constructor duplicates every property so one set
''' can be changed without touching another. ToXML turns a subset of the properties into flat XML
''' elements that a caller places inside its own CAPOCAD request, writing flags through
''' BooleanToInteger and mapping the numeric language code to a letter.
''' </summary>
<Serializable()> Public Class CACorrectionOptions
    Property DoCorrection As Boolean = False
    Property DoValidationOnly As Boolean = False
    Property UseClusterCorrection As Boolean = False
    Property StandardMailingDate As String = ""
    Property WesternStyle As Boolean = False
    Property UseAccents As Boolean = False
    Property ShortenStreet As Boolean = False
    Property TwoLine As Boolean = False
    Property ForceOneLine As Boolean = False
    Property UpperLowerCase As Boolean = False
    Property Upper_Lower_Case_Address_Components As Boolean = False
    Property UpdateValid As Boolean = False
    Property StandardizeCity As Boolean = False
    Property UpdateLVR As Boolean = False
    Property SpacePostalCode As Boolean = True

    Property MinSERPRural As Boolean = True
    Property SetCountry As Boolean = False
    Property CacheMode As Boolean = True
    Property CanadaPost As Boolean = False
    Property ReCorrect As Boolean = False

    Property LanguageText As String = ""
    Property LanguageCode As String = "N"

    Property CityLength As Integer = 0

    Property MixedCaseStreetComponents As Boolean = False
    Property Machinable As Boolean = False

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies all 25 properties one by one. Each is a String, Boolean or Integer, so the copy
    ''' shares no mutable state with the source. A property added to the class must also be added
    ''' here, or copies fall back to its default. A Nothing argument fails inside the With block.
    ''' </summary>
    Public Sub New(CorrectionOptionsCopy As CACorrectionOptions)
        With CorrectionOptionsCopy
            DoCorrection = .DoCorrection
            DoValidationOnly = .DoValidationOnly
            UseClusterCorrection = .UseClusterCorrection
            StandardMailingDate = .StandardMailingDate
            WesternStyle = .WesternStyle
            UseAccents = .UseAccents
            ShortenStreet = .ShortenStreet
            TwoLine = .TwoLine
            ForceOneLine = .ForceOneLine
            UpperLowerCase = .UpperLowerCase
            Upper_Lower_Case_Address_Components = .Upper_Lower_Case_Address_Components
            UpdateValid = .UpdateValid
            StandardizeCity = .StandardizeCity
            UpdateLVR = .UpdateLVR
            SpacePostalCode = .SpacePostalCode
            MinSERPRural = .MinSERPRural
            CacheMode = .CacheMode
            CanadaPost = .CanadaPost
            SetCountry = .SetCountry
            ReCorrect = .ReCorrect
            CityLength = .CityLength
            LanguageText = .LanguageText
            LanguageCode = .LanguageCode
            Machinable = .Machinable
            MixedCaseStreetComponents = .MixedCaseStreetComponents
        End With
    End Sub
    ''' <summary>
    ''' Builds a fragment with no root element, so callers must wrap it. DoCorrection,
    ''' DoValidationOnly, UseClusterCorrection, ForceOneLine, Upper_Lower_Case_Address_Components,
    ''' LanguageText, MixedCaseStreetComponents and Machinable are not written. StandardMailingDate
    ''' goes in verbatim.
    ''' </summary>
    Public Function ToXML() As String

        Return "<MAILINGDATE>" & StandardMailingDate & "</MAILINGDATE><CANADAPOST>" & BooleanToInteger(CanadaPost) & "</CANADAPOST><LOWERCASE>" & BooleanToInteger(UpperLowerCase) & "</LOWERCASE><MINSERPRURAL>" & BooleanToInteger(MinSERPRural) & "</MINSERPRURAL><SHORTENSTREET>" & BooleanToInteger(ShortenStreet) & "</SHORTENSTREET><SPACEPOSTALCODE>" & BooleanToInteger(SpacePostalCode) & "</SPACEPOSTALCODE><TWOLINE>" & BooleanToInteger(TwoLine) & "</TWOLINE><USEACCENTS>" & BooleanToInteger(UseAccents) & "</USEACCENTS><UPDATELVR>" & BooleanToInteger(UpdateLVR) & "</UPDATELVR><UPDATEVALID>" & BooleanToInteger(UpdateValid) & "</UPDATEVALID><STANDARDIZECITY>" & BooleanToInteger(StandardizeCity) & "</STANDARDIZECITY><WESTERNSTYLE>" & BooleanToInteger(WesternStyle) & "</WESTERNSTYLE><SETCOUNTRY>" & BooleanToInteger(SetCountry) & "</SETCOUNTRY><LANGUAGECODE>" & LanguageCodeToLanguageAlpha(LanguageCode) & "</LANGUAGECODE><CITYLENGTH>" & CityLength.ToString & "</CITYLENGTH><RECORRECT>" & BooleanToInteger(ReCorrect) & "</RECORRECT><PCMACH>" & BooleanToInteger(False) & "</PCMACH><CACHEMODE>" & BooleanToInteger(CacheMode) & "</CACHEMODE>"
    End Function

    ''' <summary>
    ''' Maps the codes "1" to "5" to E, F, N, P and I. Anything else, including the property's
    ''' default of "N", falls through to "N". For example, "2" becomes "F", while "6" or "" becomes
    ''' "N".
    ''' </summary>
    Private Function LanguageCodeToLanguageAlpha(langCode As String) As String
        Dim toReturn As String = "N"
        Select Case langCode
            Case "1"
                toReturn = "E"
            Case "2"
                toReturn = "F"
            Case "3"
                toReturn = "N"
            Case "4"
                toReturn = "P"
            Case "5"
                toReturn = "I"
        End Select
        Return toReturn
    End Function
End Class
