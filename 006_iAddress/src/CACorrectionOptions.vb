' Holds the switches and values that steer address correction, and writes the ones the correction
' engine reads as a flat run of XML elements. Callers build an instance, set its properties and
' pass it to CAPcad, whose request builders append ToXML inside their CAPOCAD envelope. The copy
' constructor gives a caller an independent instance. This matters because CAPcad.openPCADData
' overwrites CacheMode on the object it receives.
Option Compare Text
Option Explicit On
''' <summary>
''' Marked Serializable so instances can go through .NET serialization; every member is a Boolean,
''' Integer or String.
''' </summary>
<Serializable()> Public Class CACorrectionOptions
    Public Property DoCorrection As Boolean
    Public Property DoValidationOnly As Boolean
    Public Property UseClusterCorrection As Boolean
    Public Property UseAccents As Boolean
    Public Property WesternStyle As Boolean
    Public Property ShortenStreet As Boolean
    Public Property UpdateValid As Boolean
    Public Property TwoLine As Boolean
    Public Property StandardizeCity As Boolean
    Public Property UpperLowerCase As Boolean
    Public Property Upper_Lower_Case_Address_Components As Boolean
    Public Property UpdateLVR As Boolean
    Public Property SpacePostalCode As Boolean
    Public Property MinSERPRural As Boolean
    Public Property SetCountry As Boolean
    Public Property CacheMode As Boolean
    Public Property CanadaPost As Boolean
    Public Property ReCorrect As Boolean
    Public Property LanguageText As String
    Public Property LanguageCode As String
    Public Property CityLength As Integer
    Public Property ForceOneLine As Boolean
    Public Property StandardMailingDate As String
    Public Property MixedCaseStreetComponents As Boolean
    Public Property Machinable As Boolean

    ''' <summary>
    ''' Every flag starts False except SpacePostalCode, MinSERPRural and CacheMode, which start
    ''' True. Strings start empty except LanguageCode, which is "N", and CityLength is 0. Because
    ''' "N" matches no case in LanguageCodeToLanguageAlpha, default options still send N through its
    ''' fallback.
    ''' </summary>
    Public Sub New()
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
    ''' Copies all 25 properties one by one, so later changes to either object leave the other
    ''' unchanged. A Nothing argument fails inside the With block with a NullReferenceException.
    ''' </summary>
    Public Sub New(CorrectionOptionsCopy As CACorrectionOptions)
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

    ''' <summary>
    ''' Builds a list of elements with no root element, meant to sit inside a CAPOCAD request, in a
    ''' fixed tag order. UpperLowerCase is written as LOWERCASE and Machinable as PCMACH.
    ''' DoCorrection, DoValidationOnly, UseClusterCorrection, Upper_Lower_Case_Address_Components,
    ''' ForceOneLine, MixedCaseStreetComponents and LanguageText are not written. Flags pass through
    ''' BooleanToInteger, CityLength is written as its number, and StandardMailingDate is inserted
    ''' without URL encoding. For default options the text begins
    ''' &lt;MAILINGDATE&gt;&lt;/MAILINGDATE&gt;.
    ''' </summary>
    Public Function ToXML() As String
        ToXML = "<MAILINGDATE>" & StandardMailingDate &
                "</MAILINGDATE>" & "<CANADAPOST>" & BooleanToInteger(CanadaPost) &
                "</CANADAPOST>" & "<LOWERCASE>" & BooleanToInteger(UpperLowerCase) &
                "</LOWERCASE>" & "<MINSERPRURAL>" & BooleanToInteger(MinSERPRural) &
                "</MINSERPRURAL>" & "<SHORTENSTREET>" & BooleanToInteger(ShortenStreet) &
                "</SHORTENSTREET>" & "<SPACEPOSTALCODE>" & BooleanToInteger(SpacePostalCode) &
                "</SPACEPOSTALCODE>" & "<TWOLINE>" & BooleanToInteger(TwoLine) &
                "</TWOLINE>" & "<USEACCENTS>" & BooleanToInteger(UseAccents) &
                "</USEACCENTS>" & "<UPDATELVR>" & BooleanToInteger(UpdateLVR) &
                "</UPDATELVR>" & "<UPDATEVALID>" & BooleanToInteger(UpdateValid) &
                "</UPDATEVALID>" & "<STANDARDIZECITY>" & BooleanToInteger(StandardizeCity) &
                "</STANDARDIZECITY>" & "<WESTERNSTYLE>" & BooleanToInteger(WesternStyle) &
                "</WESTERNSTYLE>" & "<SETCOUNTRY>" & BooleanToInteger(SetCountry) &
                "</SETCOUNTRY>" & "<LANGUAGECODE>" & LanguageCodeToLanguageAlpha(LanguageCode) &
                "</LANGUAGECODE>" & "<CITYLENGTH>" & CityLength &
                "</CITYLENGTH>" & "<RECORRECT>" & BooleanToInteger(ReCorrect) &
                "</RECORRECT>" & "<PCMACH>" & BooleanToInteger(Machinable) &
                "</PCMACH>" & "<CACHEMODE>" & BooleanToInteger(CacheMode) & "</CACHEMODE>"
    End Function
    ''' <summary>
    ''' Maps the codes "1" to "5" onto E, F, N, P and I. Any other value, including an empty string
    ''' or the default "N", keeps the initial N. For example, LanguageCode "2" yields
    ''' &lt;LANGUAGECODE&gt;F&lt;/LANGUAGECODE&gt;.
    ''' </summary>
    Private Function LanguageCodeToLanguageAlpha(langCode As String) As String
        Dim retLang As String = "N"
        Select Case langCode
            Case "1"
                retLang = "E"
            Case "2"
                retLang = "F"
            Case "3"
                retLang = "N"
            Case "4"
                retLang = "P"
            Case "5"
                retLang = "I"
        End Select
        Return retLang
    End Function
End Class
