Option Compare Text

Imports System.IO

''' <summary>
''' Encapsulates properties in a file including reading, adding,
''' deleting, and checking the existence of keys.
''' </summary>
''' <remarks>
''' Example format of a properties file:
''' #this is a comment
''' key=valueParam
''' </remarks>
Public Class Properties

    ''' <summary>
    ''' Collection holding properties as name-value pairs
    ''' </summary>
    Private m_Properties As Hashtable

    ''' <summary>
    ''' Keys are case-sensitive Hashtable keys. Option Compare Text does not change that.
    ''' </summary>
    Public Sub New()
        m_Properties = New Hashtable
    End Sub

    ''' <summary>
    ''' adds a property to the hashtable
    ''' </summary>
    '''<param name="key">unique key</param>
    '''<param name="value">value</param>
    Private Sub Add(ByVal key As String, ByVal value As String)
        ' A duplicate key replaces the earlier value, so the last pair read wins.
        m_Properties(key) = value
    End Sub

    ''' <summary>
    ''' loads all properties from streamreader, and adds them to a hashtable
    ''' </summary>
    '''<param name="sr">StreamReader</param>
    Public Sub load(ByRef sr As StreamReader)

        Dim str, key, value As String, keyValuePair() As String

        ' The reader is neither closed nor rewound here. The caller owns it.
        While sr.Peek <> -1
            str = sr.ReadLine
            ' ignore null lines, or lines preceded by a comment delimiter (#)
            If str <> Nothing AndAlso str.Length <> 0 AndAlso Not str.StartsWith("#") Then
                ' Only the first '=' splits, so "a=b=c" stores key "a" and value "b=c".
                ' Key and value are not trimmed, so "k = v" stores "k " and " v".
                keyValuePair = str.Split(New [Char]() {"="c}, 2)
                If keyValuePair.Length = 2 Then
                    key = keyValuePair(0)
                    value = keyValuePair(1)
                    Add(key, value)
                End If
            End If
        End While


    End Sub

    ''' <summary>
    ''' returns a value based on supplied key from hashtable.
    ''' </summary>
    '''<param name="key">key of property to find</param>
    Public Function GetProperty(ByVal key As String) As String
        If m_Properties.ContainsKey(key) Then
            Return m_Properties.Item(key).ToString
        End If
        ' A missing key and "key=" with an empty value both return "".
        Return ""
    End Function

    ''' <summary>
    ''' returns a value based on supplied key from hashtable.
    ''' </summary>
    '''<param name="key">key of property to find</param>
    '''<param name="defValue">default value if the key cannot be found</param>
    Public Function GetProperty(ByVal key As String, ByVal defValue As String) As String
        Dim value As String = GetProperty(key)
        ' The default applies only when the key is absent. A present but empty value still returns
        ' "".
        If Not m_Properties.ContainsKey(key) Then
            value = defValue
        End If
        Return value
    End Function

End Class
