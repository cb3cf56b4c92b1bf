''' <summary>
''' Plain serializable settings holder: a gender flag, source and target column names, language
''' choices with address-based on by default, and English and French texts for masculine, feminine,
''' androgynous and no-match outcomes, all empty by default.
''' </summary>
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
