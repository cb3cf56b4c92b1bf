' Reads key=value lines from a stream into a hashtable, skipping blank lines and lines starting
' with "#", then answers lookups by key. Missing keys yield an empty string, or a caller-given
' default.
Imports System.IO

Public Class Properties
    Private m_Properties As Hashtable
    Public Sub New()
        m_Properties = New Hashtable
    End Sub

    Private Sub Add(ByVal key As String, ByVal value As String)
        ' A duplicate key replaces the earlier value.
        m_Properties(key) = value
    End Sub

    Public Sub load(ByRef sr As StreamReader)

        ' Reads until Peek reports end of stream.
        Do While sr.Peek <> -1
            Dim record As String = sr.ReadLine

            If record = Nothing OrElse record.Length = 0 OrElse record.StartsWith("#") Then Continue Do

            Dim key, value As String
            Dim keyValue As String() = record.Split(New Char() {"="c}, 2)
            ' Lines without an "=" are skipped; the value is everything after the first "=".
            If keyValue.Length() = 2 Then
                ' Key and value are not trimmed, so "a = b" stores key "a " with value " b".
                key = keyValue(0)
                value = keyValue(1)
                Add(key, value)
            End If

        Loop

    End Sub

    Public Function GetProperty(ByVal key As String) As String
        If m_Properties.ContainsKey(key) Then
            Return m_Properties(key).ToString
        End If
        Return ""
    End Function

    Public Function GetProperty(ByVal key As String, ByVal defValue As String) As String

        Dim value As String = GetProperty(key)
        ' The default applies only to absent keys; a key stored with an empty value still returns
        ' "".
        If value Is Nothing OrElse Not m_Properties.ContainsKey(key) Then value = defValue
        Return value

    End Function

End Class
