''' <summary>
''' Defines the JSON payload types for an address-correction exchange. JSONCorrectionClusterData
''' wraps a JSONCorrectionData, which pairs a JSONCorrectionOptions with a batch of records packed
''' into one string by writeData. JSONCorrectionOptions either keeps its own defaults or copies each
''' setting from a CACorrectionOptions. JSONClusterMessage carries success, count and error text,
''' all as strings.
''' </summary>
Public Class JSONClusterMessage
    Public Property ErrorInformation As String = ""
    Public Property success As String = ""
    Public Property count As String = "0"
End Class

<Serializable()> Public Class JSONCorrectionClusterData
    Public Property key As String = ""
    Public Property MsgID As String = ""
    Public Property code As String = ""
    Public Property Data As New JSONCorrectionData
    Public Property ErrorInformation As String = ""
    Public Property queueCount As Integer = 0
    ''' <summary>
    ''' StartTime is taken when the object is constructed, not when it is sent.
    ''' </summary>
    Public Property StartTime As Date = DateTime.Now()
End Class

<Serializable()> Public Class JSONCorrectionData
    Public Property Options As New JSONCorrectionOptions
    Public Property Data As String = ""

    ''' <summary>
    ''' Every record is followed by an ETX character, the last one included, so ["a","b"] becomes
    ''' "a" ETX "b" ETX. An empty batch leaves Data as "".
    ''' </summary>
    Public Sub writeData(ByRef batch As List(Of String))
        Dim binaryData As Text.StringBuilder = New Text.StringBuilder

        For Each buf As String In batch
            'combine batch of records into 1 string, using ETX character to as a record seperator
            binaryData.Append(buf)
            binaryData.Append(Char.ConvertFromUtf32(3))  'Adds ETX character
        Next

        Data = binaryData.ToString
    End Sub


End Class

Public Class JSONCorrectionOptions

    ''' <summary>
    ''' The default mailing date is formatted once, at construction time, as text in the "yyyy-MM-dd
    ''' HH:mm:ss" layout.
    ''' </summary>
    Public Property MailingDate As String = DateTime.Now().ToString("yyyy-MM-dd HH:mm:ss")

    Public Property LanguageCode As Char = "A"c
    Public Property LowerCase As Boolean = False
    Public Property MinSERPRural As Boolean = False
    Public Property ShortenStreet As Boolean = True
    Public Property SpacePostalCode As Boolean = True
    Public Property TwoLine As Boolean = True
    Public Property UpdateLVR As Boolean = False
    Public Property UpdateValid As Boolean = True
    Public Property StandardizeCity As Boolean = False

    Public Property UseAccents As Boolean = True
    Public Property WesternStyle As Boolean = False

    Sub New()

    End Sub

    ''' <summary>
    ''' Each setting is copied one to one, except that LowerCase takes its value from
    ''' UpperLowerCase.
    ''' </summary>
    Sub New(options As CACorrectionOptions)
        MailingDate = options.StandardMailingDate
        LanguageCode = Convert.ToChar(options.LanguageCode)
        LowerCase = options.UpperLowerCase
        MinSERPRural = options.MinSERPRural
        ShortenStreet = options.ShortenStreet
        SpacePostalCode = options.SpacePostalCode
        TwoLine = options.TwoLine
        UpdateLVR = options.UpdateLVR
        UpdateValid = options.UpdateValid
        StandardizeCity = options.StandardizeCity
        UseAccents = options.UseAccents
        WesternStyle = options.WesternStyle
    End Sub
End Class
