''' <summary>
''' Reads key=value lines from a stream into a hashtable and answers lookups, returning an empty
''' string or the caller's default when a key was never loaded.
''' </summary>
Public Class Properties
	Dim m_Properties As Hashtable = New Hashtable()
    Private Sub Add(ByVal key As String, ByVal value As String)
        ' A duplicate key replaces the earlier value, so the last entry read wins.
        m_Properties(key) = value
    End Sub

	Public Sub load(ByRef sr As System.IO.StreamReader)
		Do While sr.Peek() <> -1
			Dim line As String = sr.ReadLine()

			If line = Nothing OrElse line.Length = 0 OrElse line.StartsWith("#") Then Continue Do

			Dim strs As String() = line.Split("="c)

			' A value that itself contains '=' splits into more than two parts, so the whole line
			' is dropped; key and value keep any surrounding spaces.
			If strs.Length <> 2 Then
				' skip an invalid line
				Continue Do
			End If

			Dim key As String = strs(0)
			Dim value As String = strs(1)

			Add(key, value)
		Loop
	End Sub

	Public Function GetProperty(ByVal key As String) As String
		If m_Properties.ContainsKey(key) Then
			Return m_Properties(key).ToString()
		Else
			Return ""
		End If
	End Function

	Public Function GetProperty(ByVal key As String, ByVal defValue As String) As String
		Dim value As String = GetProperty(key)
		If value Is Nothing OrElse Not m_Properties.ContainsKey(key) Then
			value = defValue
		End If

		Return value
	End Function

End Class
