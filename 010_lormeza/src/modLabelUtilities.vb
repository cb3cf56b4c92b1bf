Module modLabelUtilities

	' truncates longText string to passed char value, returns always a string
	Public Function TruncC(longText As String, ByRef chars As Short) As String

		' Text already within the limit comes back unchanged. Otherwise Mid keeps the first chars
		' characters.
		If longText.Length <= chars Then
			Return longText
		End If

		Return Mid(longText, 1, chars)
	End Function
	Public Function TruncI(longText As String, ByRef inches As Double, ByRef obj As OBJPrinter) As String
		' The width is in inches, and 72 points make an inch, so 2.5 inches gives a limit of 180
		' points.
		Return Trunc(longText, CInt(inches * 72), obj)
	End Function
	' truncates longText string to passed width in points, returns always a string
	Public Function Trunc(longText As String, ByRef wlen As Integer, ByRef obj As OBJPrinter) As String

		Dim s As String

		s = longText
		' One character is dropped at a time until the text fits. If even one character is too
		' wide, the result is an empty string.
		While obj.TEXTWIDTH(s) > wlen And s <> ""
			s = Mid(s, 1, Len(s) - 1)
		End While

		Trunc = s
	End Function

	' loops thru string string forward to ensure presence of 3 digit number
	Public Function DoNumericCheck(strText As String) As Boolean
		Dim strSave As String

		DoNumericCheck = False

		strSave = String.Empty

		While Not String.IsNullOrWhiteSpace(strText)
			If IsNumeric(Mid(strText, 1, 1)) Then
				strSave = strSave & Mid(strText, 1, 1)
			Else
				strSave = String.Empty
			End If

			' A run of digits resets on any non-digit, so "AB12C345" returns True at "345". Empty
			' or all-whitespace input returns False.
			If strSave.Length = 3 OrElse strSave.Length = 5 Then
				Return True
			End If

			strText = Mid(strText, 2)
		End While

	End Function

  Public Function CheckNull(ByRef text As String) As String
    If String.IsNullOrWhiteSpace(text) Then Return Le("NULL")
    Return "'" & text.Replace("'", "''") & "'"
  End Function
  Public Function RemoveNull(ByRef text As String) As String
    If "NULL" = text Then Return String.Empty
    Return text
  End Function
  Public Function DoesFieldExist(ByRef dt As DataTable, ByRef fieldName As String) As Boolean
    DoesFieldExist = False
    For Each col As DataColumn In dt.Columns
      ' The names are compared case-insensitively.
      If col.ColumnName.ToUpper = fieldName.ToUpper Then Return True
    Next
  End Function
  ' for CENTER aligns, this will get you the start location for the desired center point between start and end values.
  Public Function GetCentreStart(ByRef text As String, ByRef startX As Double, ByRef endX As Double, ByRef obj As OBJPrinter) As Double
    Dim textw As Double

    textw = obj.TEXTWIDTH(text)
    If textw > (endX - startX) Then
      GetCentreStart = startX
    Else
      ' For example, startX 0, endX 200 and a text width of 50 give 100 - 25 + 0 = 75.
      GetCentreStart = (((endX - startX) / 2) - (textw / 2)) + startX
    End If
  End Function
End Module
