Option Strict Off
Option Explicit On

Imports System.IO

Namespace Update
Public Class Properties
    Dim m_Properties As Hashtable 'The underlying HashTable that stores our properties

    Public Sub New()
        'Initialize our HashTable
        m_Properties = New Hashtable
    End Sub

    Private Sub Add(ByVal key As String, ByVal value As String)
        ' A repeated key replaces the earlier value.
        m_Properties(key) = value
    End Sub

    ''' <summary>
    ''' Reads "key=value" lines to the end of the stream, skipping blank lines and lines that start
    ''' with #. Keys and values are kept untrimmed.
    ''' </summary>
    Public Sub load(ByRef sr As StreamReader)
        Do While (sr.Peek <> -1)
            Dim l As String = sr.ReadLine()

            If l = Nothing OrElse l.Length = 0 OrElse l.StartsWith("#") Then
                Continue Do
            End If

            Dim key As String
            Dim value As String
            Dim t() As String = l.Split(New Char() {"="c}, 2)

            ' Lines with no "=" are dropped; the value is everything after the first "=".
            If (t.Length <> 2) Then
                Continue Do
            End If

            key = t(0)
            value = t(1)
            Add(key, value) 'Add the KEY and VALUE to our List of Properties
        Loop
    End Sub

    ''' <summary>
    ''' Lookup is case-sensitive, and a missing key gives "".
    ''' </summary>
    Public Function GetProperty(ByVal key As String) As String
        If (m_Properties.ContainsKey(key)) Then
            Return m_Properties(key).ToString
        End If

        Return ""
    End Function

    Public Function GetProperty(ByVal key As String, ByVal defValue As String) As String
        Dim temp As String

        temp = GetProperty(key)

        If (Not m_Properties.ContainsKey(key)) Then
            temp = defValue
        End If

        Return temp
    End Function

End Class
End Namespace
