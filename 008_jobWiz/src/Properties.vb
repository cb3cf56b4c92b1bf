' Keeps settings read from a text stream of key=value lines in a Hashtable; load fills the table
' and the GetProperty overloads read it, giving "" or a caller default for absent keys.
Imports System.IO
Imports System.Collections

Public Class Properties
    Private m_Properties As Hashtable

    Public Sub New()
        m_Properties = New Hashtable
    End Sub

    ''' <summary>
    ''' Assigning through the indexer replaces any earlier value, so a key repeated in the stream
    ''' keeps its last value.
    ''' </summary>
    Private Sub Add(ByVal key As String, ByVal value As String)
        m_Properties(key) = value
    End Sub

    Public Sub load(ByRef sr As StreamReader)
        Dim line As String
        Dim fields() As String
        Dim config As String
        Dim value As String

        Do While sr.Peek <> -1
            line = sr.ReadLine

            If line = Nothing OrElse line.Length = 0 Then
            ElseIf line.StartsWith("#") Then
            Else
                ' A limit of 2 keeps later '=' in the value, so "url=a=b" gives key "url" and
                ' value "a=b"; a line with no '=' is dropped, and nothing is trimmed.
                fields = line.Split(New Char() {"="c}, 2)
                If fields.Length = 2 Then
                    config = fields(0)
                    value = fields(1)
                    Me.Add(config, value)
                End If
            End If
        Loop
    End Sub

    Public Function GetProperty(ByVal key As String) As String
        'Returns the property value associated with the key specified.
        If m_Properties.ContainsKey(key) Then
            Return m_Properties(key).ToString
        Else
            Return ""
        End If
    End Function

    Public Function GetProperty(ByVal key As String, ByVal defValue As String) As String
        Dim pValue As String

        pValue = GetProperty(key)
        ' Only an absent key yields defValue; a line "k=" stores "" and returns "".
        If pValue Is Nothing OrElse Not m_Properties.ContainsKey(key) Then pValue = defValue
        Return pValue
    End Function

End Class
