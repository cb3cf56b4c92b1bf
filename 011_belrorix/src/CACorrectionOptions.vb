''' <summary>
''' Holds a set of address-correction flags plus a few string and integer settings. The
''' parameterless constructor sets them to fixed defaults, and the other constructor copies them
''' member by member from another instance. ToXML turns a subset of them into a flat run of XML
''' elements. Booleans go through BooleanToInteger, and the language code is first mapped to a
''' single letter by LanguageCodeToLanguageAlpha. Several properties, such as DoCorrection,
''' ForceOneLine, Machinable and LanguageText, are not written by ToXML at all.
''' </summary>
<Serializable()> Public Class CACorrectionOptions
    ''' <summary>
    ''' Only SpacePostalCode, MinSERPRural and CacheMode start True. LanguageCode starts as "N",
    ''' which LanguageCodeToLanguageAlpha also turns into "N" because it matches none of its cases.
    ''' </summary>
    Sub New()
        DoCorrection = False
        DoValidationOnly = False
        UseClusterCorrection = False
        StandardMailingDate = ""
        WesternStyle = False
        UseAccents = False
        ShortenStreet = False
        TwoLine = False
        ForceOneLine = False
        UpperLowerCase = False
        Upper_Lower_Case_Address_Components = False
        UpdateValid = False
        StandardizeCity = False
        UpdateLVR = False
        SpacePostalCode = True
        MinSERPRural = True
        CacheMode = True
        CanadaPost = False
        SetCountry = False
        ReCorrect = False
        CityLength = 0
        LanguageText = ""
        LanguageCode = "N"
        Machinable = False
        MixedCaseStreetComponents = False
    End Sub
    ''' <summary>
    ''' Gives a separate instance with the same values, so later property changes on either object
    ''' don't show on the other. Passing Nothing throws a NullReferenceException when the With block
    ''' reads its first member.
    ''' </summary>
    Sub New(CorrectionOptionsCopy As CACorrectionOptions)
        With CorrectionOptionsCopy
            Me.DoCorrection = .DoCorrection
            Me.DoValidationOnly = .DoValidationOnly
            Me.UseClusterCorrection = .UseClusterCorrection
            Me.StandardMailingDate = .StandardMailingDate
            Me.WesternStyle = .WesternStyle
            Me.UseAccents = .UseAccents
            Me.ShortenStreet = .ShortenStreet
            Me.TwoLine = .TwoLine
            Me.ForceOneLine = .ForceOneLine
            Me.UpperLowerCase = .UpperLowerCase
            Me.Upper_Lower_Case_Address_Components = .Upper_Lower_Case_Address_Components
            Me.UpdateValid = .UpdateValid
            Me.StandardizeCity = .StandardizeCity
            Me.UpdateLVR = .UpdateLVR
            Me.SpacePostalCode = .SpacePostalCode
            Me.MinSERPRural = .MinSERPRural
            Me.CacheMode = .CacheMode
            Me.CanadaPost = .CanadaPost
            Me.SetCountry = .SetCountry
            Me.ReCorrect = .ReCorrect
            Me.CityLength = .CityLength
            Me.LanguageText = .LanguageText
            Me.LanguageCode = .LanguageCode
            Me.Machinable = .Machinable
            Me.MixedCaseStreetComponents = .MixedCaseStreetComponents
        End With
    End Sub
    Property DoCorrection As Boolean
    Property DoValidationOnly As Boolean
    Property UseClusterCorrection As Boolean
    Property UseAccents As Boolean
    Property WesternStyle As Boolean
    Property ShortenStreet As Boolean
    Property UpdateValid As Boolean
    Property TwoLine As Boolean
    Property StandardizeCity As Boolean
    Property UpperLowerCase As Boolean
    Property Upper_Lower_Case_Address_Components As Boolean
    Property UpdateLVR As Boolean
    Property SpacePostalCode As Boolean
    Property MinSERPRural As Boolean
    Property SetCountry As Boolean
    Property CacheMode As Boolean
    Property CanadaPost As Boolean
    Property ReCorrect As Boolean
    Property LanguageText As String
    Property LanguageCode As String
    Property CityLength As Integer
    Property ForceOneLine As Boolean
    Property StandardMailingDate As String
    Property MixedCaseStreetComponents As Boolean
    Property Machinable As Boolean
    ''' <summary>
    ''' Elements follow a fixed order and are concatenated with no root element or XML declaration,
    ''' so the result is a fragment for a caller to place inside its own document. CityLength is
    ''' written as its decimal text, so the default 0 gives &lt;CITYLENGTH&gt;0&lt;/CITYLENGTH&gt;.
    ''' PCMACH is always built from the constant False rather than from any property.
    ''' </summary>
    Public Function ToXML() As String
        Dim oOptionsXML As String = "<MAILINGDATE>" & StandardMailingDate &
              "</MAILINGDATE><CANADAPOST>" & BooleanToInteger(CanadaPost) &
              "</CANADAPOST><LOWERCASE>" & BooleanToInteger(UpperLowerCase) &
              "</LOWERCASE><MINSERPRURAL>" & BooleanToInteger(MinSERPRural) &
              "</MINSERPRURAL><SHORTENSTREET>" & BooleanToInteger(ShortenStreet) &
              "</SHORTENSTREET><SPACEPOSTALCODE>" & BooleanToInteger(SpacePostalCode) &
              "</SPACEPOSTALCODE><TWOLINE>" & BooleanToInteger(TwoLine) &
              "</TWOLINE><USEACCENTS>" & BooleanToInteger(UseAccents) &
              "</USEACCENTS><UPDATELVR>" & BooleanToInteger(UpdateLVR) &
              "</UPDATELVR><UPDATEVALID>" & BooleanToInteger(UpdateValid) &
              "</UPDATEVALID><STANDARDIZECITY>" & BooleanToInteger(StandardizeCity) &
              "</STANDARDIZECITY><WESTERNSTYLE>" & BooleanToInteger(WesternStyle) &
              "</WESTERNSTYLE><SETCOUNTRY>" & BooleanToInteger(SetCountry) &
              "</SETCOUNTRY><LANGUAGECODE>" & LanguageCodeToLanguageAlpha(LanguageCode) &
              "</LANGUAGECODE><CITYLENGTH>" & CityLength &
              "</CITYLENGTH><RECORRECT>" & BooleanToInteger(ReCorrect) &
              "</RECORRECT><PCMACH>" & BooleanToInteger(False) &
              "</PCMACH><CACHEMODE>" & BooleanToInteger(CacheMode) &
              "</CACHEMODE>"
        Return oOptionsXML
    End Function

    ''' <summary>
    ''' Maps the digit codes "1" to "5" onto single letters. Any other value, including "N", an
    ''' empty string or Nothing, keeps the starting "N". For example, "2" gives "F", and "3" also
    ''' gives "N", the same as the fallback.
    ''' </summary>
    Private Function LanguageCodeToLanguageAlpha(ByVal langCode As String) As String
        Dim result As String = "N"
        Select Case langCode
            Case "1"
                result = "E"
            Case "2"
                result = "F"
            Case "3"
                result = "N"
            Case "4"
                result = "P"
            Case "5"
                result = "I"
        End Select
        Return result
    End Function
End Class
