Imports System.Collections.Generic
Imports System.Data.OleDb

Public Class CacheOrigDest

	Private _Orig As String
	Private _Dest As String

	Public Sub New()
		' nop
	End Sub

	Public Property Orig As String
		Get
			Return _Orig
		End Get
		Set
			_Orig = Value
		End Set
	End Property

	Public Property Dest As String
		Get
			Return _Dest
		End Get
		Set
			_Dest = Value
		End Set
	End Property

	''' <summary>
	''' Builds the key from the length of Orig followed by Orig and Dest, uppercased, so "AB"+"C" and "A"+"BC"
	''' get distinct keys. Re-adding a pair stores the latest casing. Always returns True.
	''' </summary>
	Public Shared Function LoadOrigDestList(Orig As String, Dest As String, ByRef cacheOrigDestMap As Dictionary(Of String, CacheOrigDest)) As Boolean

		Dim key As String = (Len(Orig) & ":" & Orig & Dest).ToUpper
		If Not cacheOrigDestMap.ContainsKey(key) Then : cacheOrigDestMap.Add(key, New CacheOrigDest) : End If
		cacheOrigDestMap(key).Orig = Orig
		cacheOrigDestMap(key).Dest = Dest
		Return True
	End Function

	Public Function DoesOrigDestMapExist(Orig As String, Dest As String, ByRef cacheOrigDestMap As Dictionary(Of String, CacheOrigDest)) As Boolean
		Dim key As String = (Len(Orig) & ":" & Orig & Dest).ToUpper
		Return cacheOrigDestMap.ContainsKey(key)
	End Function

	Public Sub ClearMap(ByRef cacheOrigDestMap As Dictionary(Of String, CacheOrigDest))
		cacheOrigDestMap.Clear()
	End Sub

End Class
