''' <summary>
''' Reads key=value lines into a table with case-sensitive keys.
''' </summary>
Public Class Properties

    Private m_Properties As Hashtable

    Public Sub New()

        m_Properties = New Hashtable()

    End Sub

    Private Sub Add(ByVal key As String, ByVal value As String)
        ' A duplicate key replaces the earlier value, so the last entry read wins.
        m_Properties(key) = value
    End Sub


    Public Sub load(ByRef sr As IO.StreamReader)
        Dim line As String
        While sr.Peek <> -1
            line = sr.ReadLine()

            ' Only lines whose first character is # count as comments.
            If line Is Nothing OrElse line.Length = 0 OrElse line.StartsWith("#") Then
                Continue While
            End If

            Dim key As String
            Dim value As String

            Dim tokens() As String
            tokens = line.Split(New Char() {"="c}, 2)

            ' Lines with no = are skipped; the first = ends the key, so the value may hold more.
            ' Spaces around = stay in the key and value, so "a = b" stores key "a ".
            If tokens.Length = 2 Then
                key = tokens(0)
                value = tokens(1)
                Add(key, value)
            End If
        End While
    End Sub

    ' Retrieves the value of the given key
    Public Function GetProperty(ByVal key As String) As String
        If m_Properties.ContainsKey(key) Then
            Return m_Properties(key).ToString
        End If
        ' A missing key gives an empty string.
        Return ""
    End Function

    ' Retrieves the value of the given key with the specified default value
    Public Function GetProperty(ByVal key As String, ByVal defValue As String) As String
        Dim ret As String = GetProperty(key)

        If Not m_Properties.ContainsKey(key) Then
            ret = defValue
        End If

        Return ret
    End Function

End Class
