' Holds text formatting choices as independent Boolean flags plus the selected field names. Only
' capitalizeFirst starts True, and conflicting flags such as allUpperCase and allLowerCase can
' both be set.
Option Strict On
Option Explicit On

<Serializable>
Public Class FieldFormattingOptions
    Public Property doUpperLower As Boolean = False
    Public Property allUpperCase As Boolean = False
    Public Property allLowerCase As Boolean = False
    Public Property capitalizeFirst As Boolean = True
    Public Property ruleCapitalization As Boolean = False
    Public Property caseAcronyms As Boolean = False
    Public Property shortenAcronyms As Boolean = False
    Public Property lengthenAcronyms As Boolean = False
    Public Property spacePostalCodes As Boolean = False
    Public Property addressCasingRules As Boolean = False
    Public Property upperLower_Business As Boolean = False
    Public Property upperLower_FrenchCaps As Boolean = False
    Public Property removeAccents As Boolean = False
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so callers can add names at once.
    ''' </summary>
    Public Property fieldsSelected As List(Of String) = New List(Of String)()
    ''' <summary>
    ''' Kept apart from fieldsSelected, so changing the list does not update this count.
    ''' </summary>
    Public Property numFieldsSelected As Integer = 0
End Class
