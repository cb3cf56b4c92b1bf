' Serializable holder for text-formatting switches plus a list of selected field names; it carries
' settings only and performs no formatting itself.
Imports System.Collections.Generic

<Serializable()> Public Class FieldFormattingOptions
    Public Sub New()

    End Sub

    Public Property doUpperLower As Boolean = False
    Public Property allUpperCase As Boolean = False
    Public Property allLowerCase As Boolean = False
    ''' <summary>
    ''' The only switch that defaults to True; all the others start False.
    ''' </summary>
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

    Public Property fieldsSelected As New List(Of String)
    ''' <summary>
    ''' Stored independently of fieldsSelected; nothing here keeps it equal to that list's Count.
    ''' </summary>
    Public Property numFieldsSelected As Integer = 0
End Class
