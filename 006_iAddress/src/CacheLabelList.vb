' Caches label-list tables from an Access database, loading each table into memory the first time
' a lookup names it. Each cached table maps a source zip to every row read for it. The constructor
' opens the database read-only and checks a fixed set of tables. If any table is missing or empty,
' it releases the connection and throws. Forward lookups search by 5-digit and then 3-digit zip
' prefix, and reverse lookups scan every entry for a matching label zip. Option Compare Text makes
' the = comparisons below case-insensitive, but String.Contains and the dictionary keys stay
' case-sensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Data.OleDb


Public Class CacheLabelList
	Implements IDisposable

	Dim disposedValue As Boolean
	''' <summary>
	''' Opened by the constructor and shared by every table load until Dispose closes it.
	''' </summary>
	Dim dbPave As DBOLE = Nothing

	''' <summary>
	''' Keyed by table name. A name is present only after its table has loaded, so a table that does
	''' not exist is looked up again on every call.
	''' </summary>
	Dim _labelListMap As Dictionary(Of String, LabelList)
	Private Property labelListMap As Dictionary(Of String, LabelList)
		Get
			Return _labelListMap
		End Get
		Set(value As Dictionary(Of String, LabelList))
			_labelListMap = value
		End Set
	End Property

	Public Sub New(pavePath As String)
		labelListMap = New Dictionary(Of String, LabelList)
		ClearLabelListMap()
		dbPave = New DBOLE(pavePath, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
		' An empty result means every table passed. Failure messages are appended with no
		' separator.
		Dim verificationError = VerifyPaveTables()
		If Not String.IsNullOrWhiteSpace(verificationError) Then
			' The connection is released here because a constructor that throws hands no object
			' back for the caller to Dispose.
			dbPave.Close()
			dbPave.Dispose()
			dbPave = Nothing
			Throw New DataException(String.Format("FPave Database is missing table information. [{0}]", verificationError))
		End If
	End Sub

	Private Sub ClearLabelListMap()
		' Empties each inner ZipMap before dropping it, so any ZipMap already returned by
		' FindAllLabelListMappings is emptied as well.
		For Each LB In labelListMap
			LB.Value.Clear()
		Next
		labelListMap.Clear()
	End Sub

	Private Function VerifyPaveTables() As String
		Dim verificationError = String.Empty
		Dim sSQL As String
		Dim pt = New List(Of String) From {
"CIN_INFOJ",
"Containers",
"L001",
"L002A",
"L002AN",
"L002B1",
"L002B2",
"L002C",
"L004A",
"L004B",
"L004C",
"L005",
"L007",
"L008",
"L008_L002A",
"L009A",
"L009B",
"L010",
"L012",
"L201A",
"L201B",
"L201_DEST_TO_ORIGIN",
"L601",
"L602",
"L605",
"L606",
"L607",
"LINE2_INFO",
"MailClass",
"mailStreamSplitCode",
"MinMaxSize",
"ML201A",
"RateCodeInfo",
"TrayFillTable",
"TrayMinMax",
"VERSION"}
		For Each tableName In pt
			' The SQL text is built only from the literal names in the list above.
			sSQL = "SELECT count(*) as cnt FROM " & tableName
			If dbPave.DoesTableExist(tableName) Then
				Using cmd As OleDbCommand = New OleDbCommand(sSQL, dbPave.connection)
					Using r As OleDbDataReader = cmd.ExecuteReader
						If r.Read Then
							' A table that exists but has zero rows fails verification just as a
							' missing one does.
							If 0 = FVI(r, "cnt") Then : verificationError &= "Failed on table " & tableName : End If
						Else
							verificationError &= "Failed to execute count query on " & tableName
						End If
					End Using
				End Using
			Else
				verificationError &= "Failed on table " & tableName
			End If
		Next
		Return verificationError
	End Function

	Private Sub LoadCacheLabelList(labelListName As String)
		' Brackets quote the table name, and any "]" is doubled so it cannot close the identifier
		' early.
		Dim sSQL As String = String.Format("SELECT * FROM [{0}]", labelListName.Replace("]", "]]"))
		Dim LB As LabelList = New LabelList
		' This table has only Origin and Dest columns. Origin becomes the source zip, Dest becomes
		' the label zip, and the other fields are left empty.
		Dim special = "L201_DEST_TO_ORIGIN" = labelListName
		' Only a name containing both L002 and L008, such as L008_L002A, reads the indicator
		' column. Contains is case-sensitive here.
		Dim hasIndicator = labelListName.Contains("L002") AndAlso labelListName.Contains("L008")
		If dbPave.DoesTableExist(labelListName) Then
			Using cmd As OleDbCommand = New OleDbCommand(sSQL, dbPave.connection)
				Using r As OleDbDataReader = cmd.ExecuteReader
					Do While r.Read
						If special Then
							Dim origin = FVS(r, "Origin")
							Dim mapped = FVS(r, "Dest").TrimEnd
							LB.MapZip(origin, "", "", "", mapped, "")
						Else
							Dim fromZip = FVS(r, "zip")
							Dim indicator = ""
							If hasIndicator Then : indicator = FVS(r, "indicator") : End If

							Dim labID = FVS(r, "label_ID")
							Dim labST = FVS(r, "label_state")
							' Trailing spaces are trimmed from the label zip so the reverse
							' lookups can compare it with forward results. The source zip is not
							' trimmed.
							Dim labZip = FVS(r, "label_zip").TrimEnd
							Dim labMisc = FVS(r, "label_misc")

							LB.MapZip(fromZip, indicator, labID, labST, labZip, labMisc)
						End If
					Loop
				End Using
			End Using
			' This runs only when the table exists. Add throws on a duplicate name, so callers
			' load only after confirming the name is absent.
			labelListMap.Add(labelListName, LB)
		End If
	End Sub

	''' <summary>
	''' True if any mapping for the zip carries indicator "N". The comparison ignores case because
	''' of Option Compare Text.
	''' </summary>
	Public Function ZipHasIndicator(labelListName As String, pieceZip As String) As Boolean
		Dim zipMappingList = FindCacheLabelListMapping(labelListName, pieceZip)
		If Nothing Is zipMappingList Then : Return False : End If
		For Each zm In zipMappingList
			If "N" = zm.Indicator Then : Return True : End If
		Next
		Return False
	End Function

	Public Function IsSchemeMisc(labelListName As String, pieceZip As String) As Boolean
		Dim zipMappingList = FindCacheLabelListMapping(labelListName, pieceZip)
		If Nothing Is zipMappingList Then : Return False : End If
		For Each zm In zipMappingList
			If "S" = zm.LabelMisc Then : Return True : End If
		Next
		Return False
	End Function

	''' <summary>
	''' A zip with several mappings is ambiguous and returns empty, as does a zip with no mapping.
	''' </summary>
	Public Function FindLabelListZipMapping(labelListName As String, pieceZip As String) As String
		Dim zipMappingList = FindCacheLabelListMapping(labelListName, pieceZip)
		If Nothing Is zipMappingList Then : Return String.Empty
		ElseIf 1 = zipMappingList.Count Then : Return zipMappingList.Item(0).LabelZip
		Else : Return String.Empty : End If
	End Function


	''' <summary>
	''' For example, "123456789" is looked up as "12345", then as "123" if that fails. A 4-character
	''' zip such as "1234" is tried only as is. Blank or "--" names, unknown tables and unmatched
	''' zips give Nothing. A match returns the cached list itself.
	''' </summary>
	Private Function FindCacheLabelListMapping(labelListName As String, pieceZip As String) As List(Of LabelList.ZipMapping)

		If String.IsNullOrWhiteSpace(labelListName) OrElse "--" = labelListName Then : Return Nothing : End If
		Dim LB As LabelList
		Dim zip5 As String
		Try
			' The first use of a name throws KeyNotFoundException, which triggers the load. The
			' second attempt fails only if the table does not exist.
			LB = labelListMap(labelListName)
		Catch ex As Exception
			LoadCacheLabelList(labelListName)
			Try : LB = labelListMap(labelListName)
			Catch ex2 As Exception : Return Nothing : End Try
		End Try
		If Nothing Is LB Then : Return Nothing : End If
		If 5 < pieceZip.Length Then : zip5 = pieceZip.Substring(0, 5)
		Else : zip5 = pieceZip : End If
		Try : Return LB.ZipMap.Item(zip5) : Catch exKeyNotFoundException As KeyNotFoundException : If 5 = zip5.Length Then : Try : Return LB.ZipMap.Item(zip5.Substring(0, 3)) : Catch exKeyNotFoundException2 As KeyNotFoundException : Return Nothing : End Try : End If : End Try
		Return Nothing
	End Function

	''' <summary>
	''' Each key is cut to the length of pieceZip before comparing. For example, pieceZip "123"
	''' matches keys "12345" and "12399", but key "123" does not match pieceZip "12345". No match
	''' gives an empty list rather than Nothing.
	''' </summary>
	Public Function FindAllCacheLabelListMappings(labelListName As String, pieceZip As String) As List(Of LabelList.ZipMapping)

		If String.IsNullOrWhiteSpace(labelListName) OrElse "--" = labelListName Then : Return Nothing : End If
		If Not labelListMap.ContainsKey(labelListName) Then : LoadCacheLabelList(labelListName) : End If

		Dim LB As LabelList = If(labelListMap.ContainsKey(labelListName), labelListMap.Item(labelListName), Nothing)

		If Nothing Is LB Then : Return Nothing : End If

		Dim zipMappingList As New List(Of LabelList.ZipMapping)
		For Each entry In LB.ZipMap
			Dim destZip = entry.Key
			If destZip.Length > pieceZip.Length Then
				destZip = destZip.Substring(0, pieceZip.Length)
			End If
			If destZip = pieceZip Then
				zipMappingList.AddRange(entry.Value)
			End If
		Next

		Return zipMappingList
	End Function

	''' <summary>
	''' Maps pieceZip forward, then returns the first source key whose label zip equals that result,
	''' so dictionary order decides the winner. Indexing the map directly works because a non-empty
	''' forward result means the table is loaded.
	''' </summary>
	Public Function FindReverseLabelListZipMapping(labelListName As String, pieceZip As String) As String
		Dim indexZip = FindLabelListZipMapping(labelListName, pieceZip)
		If indexZip = pieceZip OrElse String.IsNullOrWhiteSpace(indexZip) Then
			Return pieceZip
		End If

		For Each entry In labelListMap(labelListName).ZipMap
			For Each zipMapping In entry.Value
				If zipMapping.LabelZip = indexZip Then
					Return entry.Key
				End If
			Next
		Next
		Return String.Empty

	End Function

	''' <summary>
	''' For example, keys 12345 and 12346 that share a label zip give "'12345','12346'". A key with
	''' two matching mappings appears twice.
	''' </summary>
	Public Function FindAllReverseLabelListZipMappingCSV(labelListName As String, pieceZip As String) As String
		Dim result = String.Empty
		Dim indexZip = FindLabelListZipMapping(labelListName, pieceZip)
		If String.IsNullOrWhiteSpace(indexZip) Then
			Return pieceZip
		End If

		For Each entry In labelListMap(labelListName).ZipMap
			For Each zipMapping In entry.Value
				If zipMapping.LabelZip = indexZip Then
					' The comma is added only once result already has content.
					result &= If(String.IsNullOrWhiteSpace(result), "", ",") & "'" & entry.Key & "'"
				End If
			Next
		Next
		Return result
	End Function

	''' <summary>
	''' Same search as the CSV form, returned as a list. When there is no forward mapping, the list
	''' holds just pieceZip.
	''' </summary>
	Public Function FindAllReverseLabelListZipMappingList(labelListName As String, pieceZip As String) As List(Of String)
		Dim result As New List(Of String)
		Dim indexZip = FindLabelListZipMapping(labelListName, pieceZip)
		If String.IsNullOrWhiteSpace(indexZip) Then
			Return New List(Of String) From {pieceZip}
		End If

		For Each entry In labelListMap(labelListName).ZipMap
			For Each zipMapping In entry.Value
				If zipMapping.LabelZip = indexZip Then
					result.Add(entry.Key)
				End If
			Next
		Next
		Return result
	End Function

	''' <summary>
	''' Matches on a prefix of the label zip: destZip "123" matches label zip "12345". A missing
	''' table gives an empty list.
	''' </summary>
	Public Function FindAllLabelZipMappings(labelListName As String, destZip As String) As List(Of LabelList.ZipMapping)
		If Not labelListMap.ContainsKey(labelListName) Then : LoadCacheLabelList(labelListName) : End If

		Dim zipMappingList As New List(Of LabelList.ZipMapping)
		If Not labelListMap.ContainsKey(labelListName) Then : Return zipMappingList : End If
		For Each entry In labelListMap.Item(labelListName).ZipMap
			For Each zm In entry.Value
				Dim fromZip = zm.LabelZip
				If fromZip.Length > destZip.Length Then
					fromZip = fromZip.Substring(0, destZip.Length)
				End If
				If fromZip = destZip Then
					zipMappingList.Add(zm)
				End If
			Next
		Next
		Return zipMappingList
	End Function

	''' <summary>
	''' Exit For leaves the inner loop at the first match, so each source key is added at most once,
	''' unlike the reverse-list lookup.
	''' </summary>
	Public Function FindAllOriginZipList(labelListName As String, destZip As String) As List(Of String)
		If Not labelListMap.ContainsKey(labelListName) Then : LoadCacheLabelList(labelListName) : End If

		Dim zipMappingList As New List(Of String)
		If Not labelListMap.ContainsKey(labelListName) Then : Return zipMappingList : End If
		For Each entry In labelListMap.Item(labelListName).ZipMap
			For Each zm In entry.Value
				Dim fromZip = zm.LabelZip
				If fromZip.Length > destZip.Length Then
					fromZip = fromZip.Substring(0, destZip.Length)
				End If
				If fromZip = destZip Then
					zipMappingList.Add(entry.Key)
					Exit For
				End If
			Next
		Next
		Return zipMappingList
	End Function

	''' <summary>
	''' Returns the cached dictionary itself, so any change the caller makes alters the cache. A
	''' missing table gives a new, empty dictionary.
	''' </summary>
	Public Function FindAllLabelListMappings(labelListName As String) As Dictionary(Of String, List(Of LabelList.ZipMapping))
		If Not labelListMap.ContainsKey(labelListName) Then : LoadCacheLabelList(labelListName) : End If

		Try
			Return labelListMap.Item(labelListName).ZipMap
		Catch exKeyNotFoundException As KeyNotFoundException
			Return New Dictionary(Of String, List(Of LabelList.ZipMapping))
		End Try
	End Function

#Region "_Dispose_"
	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		' This guard makes repeated Dispose calls close the connection only once.
		If Not Me.disposedValue Then
			If disposing Then
				If dbPave IsNot Nothing Then
					dbPave.Close()
					dbPave.Dispose()
					dbPave = Nothing
				End If
			End If
			disposedValue = True
		End If
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

#End Region

	''' <summary>
	''' Holds one table's rows, grouped by source zip, with duplicates kept in read order.
	''' </summary>
	Public Class LabelList
		Dim _ZipMap As Dictionary(Of String, List(Of ZipMapping))
		Public Property ZipMap As Dictionary(Of String, List(Of ZipMapping))
			Get
				Return _ZipMap
			End Get
			Set(value As Dictionary(Of String, List(Of ZipMapping)))
				_ZipMap = value
			End Set
		End Property

		Public Sub New()
			ZipMap = New Dictionary(Of String, List(Of ZipMapping))
		End Sub

		Public Sub Clear()
			ZipMap.Clear()
		End Sub

		''' <summary>
		''' Creates the list on the first occurrence of fromZip and appends to it for later rows
		''' with the same zip. That makes the zip ambiguous to FindLabelListZipMapping.
		''' </summary>
		Public Sub MapZip(fromZip As String, indicator As String, labelID As String, labelState As String, labelZip As String, labelMisc As String)
			Dim existingZips As List(Of ZipMapping) = Nothing
			If Not ZipMap.TryGetValue(fromZip, existingZips) Then
				existingZips = New List(Of ZipMapping)
				ZipMap(fromZip) = existingZips
			End If
			existingZips.Add(New ZipMapping(indicator, labelID, labelState, labelZip, labelMisc))
		End Sub

		''' <summary>
		''' Its fields are set only in the constructor, so each instance is read-only after
		''' creation.
		''' </summary>
		Public Class ZipMapping
			Dim _Indicator As String
			Dim _LabelID As String
			Dim _LabelState As String
			Dim _LabelZip As String
			Dim _LabelMisc As String


			Public ReadOnly Property Indicator As String
				Get
					Return _Indicator
				End Get
			End Property
			Public ReadOnly Property LabelID As String
				Get
					Return _LabelID
				End Get
			End Property
			Public ReadOnly Property LabelState As String
				Get
					Return _LabelState
				End Get
			End Property
			Public ReadOnly Property LabelZip As String
				Get
					Return _LabelZip
				End Get
			End Property
			Public ReadOnly Property LabelMisc As String
				Get
					Return _LabelMisc
				End Get
			End Property

			Public Sub New(indicator As String, labelID As String, labelState As String, labelZip As String, labelMisc As String)
				_Indicator = indicator
				_LabelID = labelID
				_LabelState = labelState
				_LabelZip = labelZip
				_LabelMisc = labelMisc
			End Sub
		End Class
	End Class
End Class
