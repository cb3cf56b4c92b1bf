Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text


Module modEncoding

	Private Const CP_UTF8 As Integer = 65001

	Private Declare Function MultiByteToWideChar Lib "kernel32" (ByVal CodePage As Integer, ByVal dwFlags As Integer, ByVal lpMultiByteStr As Integer, ByVal cchMultiByte As Integer, ByVal lpWideCharStr As Integer, ByVal cchWideChar As Integer) As Integer
	Private Declare Function WideCharToMultiByte Lib "kernel32" (ByVal CodePage As Integer, ByVal dwFlags As Integer, ByVal lpWideCharStr As Integer, ByVal cchWideChar As Integer, ByVal lpMultiByteStr As Integer, ByVal cbMultiByte As Integer, ByVal lpDefaultChar As Integer, ByVal lpUsedDefaultChar As Integer) As Integer

	Public Function encodeUTF8(ByVal str As String) As String
		Dim utfEncoding As UTF8Encoding
		Dim bytes() As Byte
		utfEncoding = New UTF8Encoding(True)
		bytes = utfEncoding.GetBytes(str)

		encodeUTF8 = utfEncoding.GetString(bytes)
	End Function


	''' <summary>
	''' Not commented: this function and the file conversion built on it.
	''' </summary>
	Public Function SUTF8ToUni(ByRef bySrc As Byte()) As String
		Dim iSrcLen As Integer
		iSrcLen = bySrc.Length - 1 - LBound(bySrc) + 1
		SUTF8ToUni = New String(Chr(0), iSrcLen)
		Dim iDestLen As Integer
		SUTF8ToUni = Left(SUTF8ToUni, iDestLen)
	End Function

	Public Sub ConvertUTF8File(ByRef sUTF8File As String, ByRef sANSIFile As String)
		Dim iLen As Integer
		Dim iFileNum As Short, pbyUTF8() As Byte
		Dim sBuf As String
		iLen = FileLen(sUTF8File)
		If (iLen > 0) Then
			' The buffer is sized to the file length so that FileGet fills it with the whole file
			' in one read.
			ReDim pbyUTF8(iLen - 1) 'match to length of file
			iFileNum = FreeFile
			FileOpen(iFileNum, sUTF8File, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
			FileGet(iFileNum, pbyUTF8)
			FileClose(iFileNum)
			'convert utf8 string to unicode
			sBuf = SUTF8ToUni(pbyUTF8)
		Else
			'file empty
			sBuf = ""
		End If

		'create the ansi file from the UTF8
		iFileNum = FreeFile
		' Output mode creates or truncates the target, so an empty source still leaves a file
		' holding just a line break.
		FileOpen(iFileNum, sANSIFile, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

		PrintLine(iFileNum, sBuf)
		FileClose(iFileNum)
	End Sub

	Public Function UTF8toAnsi(ByVal utf8Val As String) As String

		' Encoding.Default is the system ANSI code page. Only characters that code page cannot
		' represent become "?".
		Dim ansiEncoding As Encoding = Encoding.Default
		Dim utf8Encoding As Encoding = Encoding.UTF8

		' Convert the string into a byte array.
		Dim utf8Bytes As Byte() = utf8Encoding.GetBytes(utf8Val)

		' Perform the conversion from one encoding to the other.
		Dim ansiBytes As Byte() = Encoding.Convert(utf8Encoding, ansiEncoding, utf8Bytes)

		' Convert the new byte array into a char array and then into a string.
		Dim ansiChars(ansiEncoding.GetCharCount(ansiBytes, 0, ansiBytes.Length) - 1) As Char
		ansiEncoding.GetChars(ansiBytes, 0, ansiBytes.Length, ansiChars, 0)
		Return New [String](ansiChars)

	End Function

End Module
