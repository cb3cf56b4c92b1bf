Imports System
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports System.IO

Module modUtility
	''' <summary>
	''' This is a value type, so assignment copies every field. Each String field starts as Nothing
	''' rather than "".
	''' </summary>
	Public Structure AddRecordsFields
		Dim ADD As String ' street civic, direction, name and type combined
		Dim add2 As String ' unit / suite # combined
		Dim city As String
		Dim PROV_STATE As String
		Dim PC_ZIP As String
		Dim FNAM As String
		Dim LNAM As String
		Dim NAME1 As String
		Dim name2 As String
		Dim name3 As String
		Dim zip4 As String
		Dim dp As String
		'lockbox fields
		Dim Status As String
		Dim Comment As String
	End Structure
	
	
	''' <summary>
	''' The A aliases select the ANSI entry points. lpszDst is written in place, so it must already
	''' hold at least as many characters as lpszSrc.
	''' </summary>
	Public Declare Function OemToChar Lib "user32" Alias "OemToCharA" (ByVal lpszSrc As String, ByVal lpszDst As String) As Integer
	
	Public Declare Function CharToOem Lib "user32" Alias "CharToOemA" (ByVal lpszSrc As String, ByVal lpszDst As String) As Integer
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  ConvertFormInfo
	'      PARAMETERS :  convertFROM -> original scale mode
	'                    convertTO   -> destination scale mode
	'         myForm   -> the form to convert
	'------------------------------------------------------------------------------------------
	'      PURPOSE    :  Convert measurments between different unites - mm/cm/inches/points/twips
	'------------------------------------------------------------------------------------------
	Public Sub ConvertFormInfo(ByRef convertFROM As modPrinting.VB6ScaleModeConstants, ByRef convertTO As modPrinting.VB6ScaleModeConstants, ByRef myForm As WindowsLabelInformation)
		Dim measureType As Single
		Dim tmpLabelheight As Single
		Dim tmpLabelWidth As Single
		' Both sizes pass through twips and are rounded to 3 decimals on the way in and out. For
		' example, 1 inch to millimetres is 1 × 1440 = 1440 twips, then × 1/56.7 = 25.397 mm. The
		' sizes in myForm are overwritten.
		measureType = modUtility.ConvertToTwips(convertFROM)
		tmpLabelheight = CSng(Math.Round(myForm.labelheight * measureType, 3))
		tmpLabelWidth = CSng(Math.Round(myForm.labelwidth * measureType, 3))
		measureType = modUtility.ConvertTwipsTo(convertTO)
		myForm.labelheight = tmpLabelheight * measureType
		myForm.labelwidth = tmpLabelWidth * measureType
		myForm.labelheight = Math.Round(myForm.labelheight, 3)
		myForm.labelwidth = Math.Round(myForm.labelwidth, 3)
	End Sub
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  GetProvinceSymbol
	'      PARAMETERS :  inProvince - string with the province name
	'      USAGE      :  validates different possibilities of province name and converts
	'                    them to the 2 letter symbol we use in the system
	'      RETURNS    :  province symbol, if found, otherwise the empty string ""
	'------------------------------------------------------------------------------------------
	'      EXAMPLE    :  Dim myRetHash As New Hashtable
	'                    myRetHash("ADD") = modAddressFix.GetProvinceSymbol(myRetHash("ADD"))
	'------------------------------------------------------------------------------------------
	Public Function GetProvinceSymbol(ByRef inProvince As String) As String
		Dim tmp_Renamed As String
		Dim workStr As String
		
		workStr = UCase(inProvince)
		
		' Input is upper-cased but not trimmed, so surrounding spaces give "". Branches are tested
		' in order and the first match wins, so a code listed in two branches maps to the earlier
		' one.
		If workStr = modInternationalization.Le("ALBERTA") OrElse workStr = "AB" OrElse workStr = "ALB" OrElse workStr = "ABT" Then
			tmp_Renamed = "AB"
		ElseIf workStr = modInternationalization.Le("BRITISH COLUMBIA") OrElse workStr = modInternationalization.Le("BRITISH-COLUMBIA") OrElse workStr = modInternationalization.Le("BRITISHCOLUMBIA") OrElse workStr = modInternationalization.Le("COLOMBIE BRITANNIQUE") OrElse workStr = modInternationalization.Le("COLOMBIE-BRITANNIQUE") OrElse workStr = modInternationalization.Le("COLOMBIEBRITANNIQUE") OrElse workStr = "BC" OrElse workStr = "B-C" OrElse workStr = "B_C" OrElse workStr = "CB" OrElse workStr = "C-B" OrElse workStr = "C_B" Then 
			tmp_Renamed = "BC"
		ElseIf workStr = modInternationalization.Le("MANITOBA") OrElse workStr = "MB" OrElse workStr = "MAN" Then 
			tmp_Renamed = "MB"
		ElseIf workStr = modInternationalization.Le("NEW BRUNSWICK") OrElse workStr = modInternationalization.Le("NEW-BRUNSWICK") OrElse workStr = modInternationalization.Le("NEW_BRUNSWICK") OrElse workStr = modInternationalization.Le("NEWBRUNSWICK") OrElse workStr = modInternationalization.Le("NEW BRUNSWICH") OrElse workStr = modInternationalization.Le("NOUVEAU BRUNSWICK") OrElse workStr = modInternationalization.Le("NOUVEAU-BRUNSWICK") OrElse workStr = modInternationalization.Le("NOUVEAU_BRUNSWICK") OrElse workStr = modInternationalization.Le("NOUVEAUBRUNSWICK") OrElse workStr = modInternationalization.Le("NOUVEAUBRUNSWICH") OrElse workStr = "NB" OrElse workStr = "N-B" OrElse workStr = "N_B" Then 
			tmp_Renamed = "NB"
		ElseIf workStr = modInternationalization.Le("NEWFOUNDLAND") OrElse workStr = modInternationalization.Le("TERRE NEUVE") OrElse workStr = modInternationalization.Le("TERRE-NEUVE") OrElse workStr = modInternationalization.Le("TERRENEUVE") OrElse workStr = "NF" OrElse workStr = "NFL" OrElse workStr = "NL" OrElse workStr = "TN" OrElse workStr = modInternationalization.Le("NEWFOUNDLAND AND LABRADOR") Then 
			tmp_Renamed = "NL"
		ElseIf workStr = modInternationalization.Le("NOVA SCOTIA") OrElse workStr = modInternationalization.Le("NOVASCOTIA") OrElse workStr = modInternationalization.Le("NOVA-SCOTIA") OrElse workStr = modInternationalization.Le("NOVA_SCOTIA") OrElse workStr = modInternationalization.Le("NOUVELLE ECOSSE") OrElse workStr = modInternationalization.Le("NOUVELLEECOSSE") OrElse workStr = modInternationalization.Le("NOUVELLE-ECOSSE") OrElse workStr = modInternationalization.Le("NOUVELLE_ECOSSE") OrElse workStr = modInternationalization.Le("NOUVELLE ÉCOSSE") OrElse workStr = modInternationalization.Le("NOUVELLEÉCOSSE") OrElse workStr = modInternationalization.Le("NOUVELLE-ÉCOSSE") OrElse workStr = modInternationalization.Le("NOUVELLE_ÉCOSSE") OrElse workStr = "NS" OrElse workStr = "NE" Then 
			tmp_Renamed = "NS"
		ElseIf workStr = modInternationalization.Le("NORTHWEST TERRITORIES") OrElse workStr = modInternationalization.Le("NORTHWESTTERRITORIES") OrElse workStr = modInternationalization.Le("NORTH-WEST TERRITORIES") OrElse workStr = modInternationalization.Le("TERRITOIRES DU NORDOUEST") OrElse workStr = modInternationalization.Le("TERRITOIRESDUNORDOUEST") OrElse workStr = modInternationalization.Le("TERRITOIRES DU NORD-OUEST") OrElse workStr = modInternationalization.Le("N.W. TERRITORIES") OrElse workStr = "NT" OrElse workStr = "NWT" OrElse workStr = "TN" OrElse workStr = "TNO" Then 
			tmp_Renamed = "NT"
		ElseIf workStr = modInternationalization.Le("ONTARIO") OrElse workStr = "ON" OrElse workStr = "ONT" Then 
			tmp_Renamed = "ON"
		ElseIf workStr = modInternationalization.Le("PRINCE EDWARD ISLAND") OrElse workStr = modInternationalization.Le("PRINCE_EDWARD_ISLAND") OrElse workStr = modInternationalization.Le("PRINCE-EDWARD-ISLAND") OrElse workStr = modInternationalization.Le("ÎLE DU PRINCE ÉDOUARD") OrElse workStr = modInternationalization.Le("ÎLE_DU_PRINCE_ÉDOUARD") OrElse workStr = modInternationalization.Le("ÎLE-DU-PRINCE-ÉDOUARD") OrElse workStr = modInternationalization.Le("ILE DU PRINCE EDOUARD") OrElse workStr = modInternationalization.Le("ILE_DU_PRINCE_EDOUARD") OrElse workStr = modInternationalization.Le("ILE-DU-PRINCE-EDOUARD") OrElse workStr = "P-E-I" OrElse workStr = "P.E.I." OrElse workStr = "PE" OrElse workStr = "PEI" OrElse workStr = "I-P-E" OrElse workStr = "I.P.E." OrElse workStr = "IPE" Then 
			tmp_Renamed = "PE"
		ElseIf workStr = modInternationalization.Le("QUEBEC") OrElse workStr = "QC" OrElse workStr = "PQ" OrElse workStr = modInternationalization.Le("QUÉBEC") OrElse workStr = modInternationalization.Le("QUÃ©BEC") Then 
			tmp_Renamed = "QC"
		ElseIf workStr = modInternationalization.Le("SASKATCHEWAN") OrElse workStr = "SK" OrElse workStr = "SS" Then 
			tmp_Renamed = "SK"
		ElseIf workStr = modInternationalization.Le("YUKON") OrElse workStr = "YK" OrElse workStr = "YT" OrElse workStr = modInternationalization.Le("YUKON TERRITORY") Then 
			tmp_Renamed = "YT"
		ElseIf workStr = modInternationalization.Le("NUNAVUT") OrElse workStr = "NU" OrElse workStr = modInternationalization.Le("NUNUVUT") OrElse workStr = modInternationalization.Le("NUNOVUT") OrElse workStr = modInternationalization.Le("NUNAVOT") OrElse workStr = "NN" OrElse workStr = "NT" Then 
			tmp_Renamed = "NU"
		Else
			' An unrecognised name gives "", never the input unchanged.
			tmp_Renamed = ""
		End If
		GetProvinceSymbol = tmp_Renamed
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  TrapInvalidKeyAlphaNumeric
	'      USAGE      :  Allows only certain chars
	'------------------------------------------------------------------------------------------
	Public Function TrapInvalidKeyAlphaNumeric(ByVal KeyAscii As Integer) As Integer
		' Only accept 0-9, A-Z, a-z
		If (KeyAscii < 48 Or  KeyAscii > 57) And (KeyAscii < 65 Or  KeyAscii > 90) And (KeyAscii < 97 Or  KeyAscii > 122) Then
			' Only ASCII 0-9, A-Z and a-z survive. Every other code, control keys included, comes
			' back as 0, which marks a rejected key.
			KeyAscii = 0
		End If
		TrapInvalidKeyAlphaNumeric = KeyAscii
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  TrapInvalidKey
	'      USAGE      :  Traps unwanted characters - allows only numbers and . , (for some locales)
	'------------------------------------------------------------------------------------------
	Public Function TrapInvalidKey(ByVal KeyAscii As Integer) As Integer
		Dim ret As Integer
		Dim char_Renamed As String
		char_Renamed = Chr(KeyAscii)
		ret = KeyAscii
		' The comma passes only when GetCurrentSystemLocal returns 2. Otherwise "." and code 8
		' pass, and any other key must be a single numeric character. Nothing limits how many
		' points are typed.
		If modSettings.GetCurrentSystemLocal = 2 And KeyAscii = Asc(",") Then
			ret = KeyAscii
		Else
			If KeyAscii <> Asc(".") And KeyAscii <> 8 Then
				' Test to see if key typed is numeric or if it should be rejected
				If (Not IsNumeric(char_Renamed)) Then ret = 0
			End If
		End If
		TrapInvalidKey = ret
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  TrapInvalidKeyDecimalPos
	'      PARAMETERS :  val_Renamed - string containing the existing value, so we can make a test.
	'                    KeyAscii - the key that the user just pressed.
	'      USAGE      :  validates that the key pressed yields a decimal value
	'------------------------------------------------------------------------------------------
	'      NOTE       :  We'll allow 1 decimal
	'------------------------------------------------------------------------------------------
	Public Function TrapInvalidKeyDecimalPos(ByVal val_Renamed As String, ByVal KeyAscii As Integer) As Integer
		Select Case KeyAscii
			Case 8
				' allow the back key
			Case 13
				' because of the way the enter key is spread out in processing the question mark,
				' we'll allow it and on 13 we'll tab
				TrapInvalidKeyDecimalPos = 9
				Exit Function
			Case Else
				' The key is tested as if appended to the end of the existing text, ignoring caret
				' position and selection. IsNumeric refuses a second decimal point, so "1.2" plus
				' "." is rejected. A minus is refused whatever the existing text.
				If (Not IsNumeric(val_Renamed & Chr(KeyAscii))) Or (Chr(KeyAscii) = "-") Then
					TrapInvalidKeyDecimalPos = 0 
					' We'll not allow the "-" sign because it is a hyphen in the ocr and mailing tape and it throws everything off.
					Exit Function
				End If
		End Select
		TrapInvalidKeyDecimalPos = KeyAscii
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  TrapInvalidKeyDecimal
	'      PARAMETERS :  KeyValue - string the existing value, so we can make a test.
	'                    KeyAscii - the key that the user just pressed.
	'      USAGE      :  validates that the key pressed yields a decimal value
	'------------------------------------------------------------------------------------------
	Public Function TrapInvalidKeyDecimal(ByVal KeyValue As String, ByVal KeyAscii As Integer) As Integer
		Select Case KeyAscii
			Case 8
				' allow the back key
			Case 13
				' because of the way the enter key is spread out in processing the question mark,
				' we'll allow it and on 13 we'll tab
				TrapInvalidKeyDecimal = 9
				Exit Function
			Case Else
				' This is the same appended-text test as TrapInvalidKeyDecimalPos, but without the
				' separate minus rule.
				If (Not IsNumeric(KeyValue & Chr(KeyAscii))) Then
					TrapInvalidKeyDecimal = 0
					Exit Function
				End If
		End Select
		TrapInvalidKeyDecimal = KeyAscii
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  TrapInvalidKeyInteger
	'      USAGE      :  validates that the key pressed yields an integer value
	'------------------------------------------------------------------------------------------
	Public Function TrapInvalidKeyInteger(ByVal KeyAscii As Integer) As Integer
		Dim tmpKey As String
		tmpKey = Chr(KeyAscii)
		Select Case KeyAscii
			' Backspace, delete and tab pass through. Any other key must be a single numeric
			' character.
			Case 8, 127, 9
				' allow the bk space and delete
				
			Case Else
				If (Not IsNumeric(tmpKey)) Then
					TrapInvalidKeyInteger = 0
					Exit Function
				End If
		End Select
		TrapInvalidKeyInteger = KeyAscii
	End Function
	
	
	' [ FUNCTION      ]-------------------------------------------------------------------
	'        NAME       :  oneDecimal
	'        PARAMETERS :  value -> value to be rounded
	'        PURPOSE    :  rounds the given value to ONE DECIMAL.
	'                   :  ex: 23.93 becomes 23.9
	'---------------------------------------------------------------------------------------
	Public Function oneDecimal(ByRef value As Double) As String
		Dim f As Double
		' CInt rounds half to even, so 0.25 becomes 0.2 and 0.35 becomes 0.4, while 23.93 gives
		' 23.9. If value * 10 is outside the Integer range, an OverflowException is raised.
		f = CInt(value * 10) / 10
		' Whole results get ".0" appended so one decimal always shows, e.g. 24 gives "24.0".
		If f = CInt(f) Then
			oneDecimal = CStr(CInt(f)) & ".0"
		Else
			oneDecimal = CStr(f)
		End If

	End Function

	Public Function ReplaceString(ByRef param As String, ByRef replace_Renamed As String, ByRef withString As String) As String
		Dim idx As Integer
		param = Trim(param)
		idx = InStr(param, replace_Renamed)
		' param is ByRef, so the caller's string is trimmed and replaced too. Each search restarts
		' at the beginning, so replace_Renamed must be non-empty and must not occur in withString,
		' or the loop never ends.
		Do While idx > 0
			param = Left(param, idx - 1) & withString & Mid(param, idx + Len(replace_Renamed))
			idx = InStr(param, replace_Renamed)
		Loop 
		ReplaceString = param
	End Function
	
	''' <summary>
	''' Sorts vArray ascending in place and repeats every move in vArray2 and vArray3, so rows stay
	''' aligned. The optional arrays must be at least as long as vArray. An empty or one-element
	''' array is left unchanged.
	''' </summary>
	Public Sub ShellSortNumbers(ByRef vArray() As Integer, Optional ByRef vArray2() As Integer = Nothing, Optional ByRef vArray3() As Integer = Nothing)
		Dim i, j As Integer
		Dim increment As Integer
		Dim temp1, temp2, temp3 As Integer
		increment = LBound(vArray)
		Do 
			' Gaps grow as 1, 4, 13, 40 and so on until one exceeds the last index. Each pass
			' divides by 3 first, and the last pass, with gap 0, moves nothing.
			increment = 3 * increment + 1
		Loop Until increment > vArray.Length - 1
		Do 
			increment = increment \ 3
			For i = increment + LBound(vArray) To vArray.Length - 1
				temp1 = vArray(i)
				If Not IsNothing(vArray2) Then
					temp2 = vArray2(i)
				End If
				If Not IsNothing(vArray3) Then
					temp3 = vArray3(i)
				End If
				j = i
				Do While vArray(j - increment) > temp1
					vArray(j) = vArray(j - increment)
					If Not IsNothing(vArray2) Then
						vArray2(j) = vArray2(j - increment)
					End If
					If Not IsNothing(vArray3) Then
						vArray3(j) = vArray3(j - increment)
					End If
					j = j - increment
					' Stops before j - increment would fall below index 0.
					If j < increment Then Exit Do
				Loop 
				vArray(j) = temp1
				If Not IsNothing(vArray2) Then
					vArray2(j) = temp2
				End If
				If Not IsNothing(vArray3) Then
					vArray3(j) = temp3
				End If
			Next i
		Loop Until increment = LBound(vArray)
	End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : StringReplace
    ' DateTime  : 3/29/2005 12:19
    ' Purpose   : does a basic search and replace
    '---------------------------------------------------------------------------------------
    '
    Public Function StringReplace(ByVal param As String, ByRef searchString As String, ByRef replaceString As String) As String
        Dim i As Integer
        Dim start As Integer
        start = 1
        Do
            ' param is ByVal, so the caller's copy is unchanged. Searching resumes at i +
            ' Len(replaceString), so "a-b-c" with "-" and "+" gives "a+b+c".
            i = InStr(start, param, searchString)
            If i <= 0 Then Exit Do
            param = Mid(param, 1, i - 1) & replaceString & Mid(param, i + Len(searchString))
            start = i + Len(replaceString)
        Loop
        StringReplace = param
    End Function

	'---------------------------------------------------------------------------------------
	' Procedure : StringReplaceWholeWord
	' DateTime  : 10/10/2006
	' Purpose   : does a basic search and replace, if the specified pattern is a full string
	'---------------------------------------------------------------------------------------
	'
	Public Function StringReplaceWholeWord(ByVal param As String, ByRef searchString As String, ByRef replaceString As String) As String
		Dim i As Integer
		Dim start As Integer
		start = 1
		' The padding lets a match at the start or end count as a whole word. The padding stays in
		' the result, which always begins and ends with a space. Only spaces count as word
		' boundaries.
		param = " " & Trim(param) & " "
		Do 
			i = InStr(start, param, " " & searchString & " ")
			If i <= 0 Then Exit Do
			param = Mid(param, 1, i - 1) & " " & replaceString & " " & Mid(param, i + Len(" " & searchString & " "))
			start = i + Len(" " & replaceString & " ")
		Loop 
		StringReplaceWholeWord = param
	End Function
	
	Public Function SearchStringProvSymbol(ByVal param As String) As String
		' A symbol counts only when bounded by spaces, so "ON," does not match. The checks run in
		' this order, so "QC ON" gives ON.
		param = " " & param.Trim.ToUpper & " "
		If InStr(1, param, " ON ") > 0 Then
			SearchStringProvSymbol = "ON"
		ElseIf InStr(1, param, " QC ") > 0 Then
			SearchStringProvSymbol = "QC"
		ElseIf InStr(1, param, " AB ") > 0 Then
			SearchStringProvSymbol = "AB"
		ElseIf InStr(1, param, " BC ") > 0 Then
			SearchStringProvSymbol = "BC"
		ElseIf InStr(1, param, " MB ") > 0 Then
			SearchStringProvSymbol = "MB"
		ElseIf InStr(1, param, " NB ") > 0 Then
			SearchStringProvSymbol = "NB"
		ElseIf InStr(1, param, " NL ") > 0 Then
			SearchStringProvSymbol = "NL"
		ElseIf InStr(1, param, " NS ") > 0 Then
			SearchStringProvSymbol = "NS"
		ElseIf InStr(1, param, " NT ") > 0 Then
			SearchStringProvSymbol = "NT"
		ElseIf InStr(1, param, " PE ") > 0 Then
			SearchStringProvSymbol = "PE"
		ElseIf InStr(1, param, " SK ") > 0 Then
			SearchStringProvSymbol = "SK"
		ElseIf InStr(1, param, " YT ") > 0 Then
			SearchStringProvSymbol = "YT"
		ElseIf InStr(1, param, " NU ") > 0 Then
			SearchStringProvSymbol = "NU"
		Else
			' A single space, not "", means no symbol was found. ContainsProvince relies on the
			' trimmed length of this result.
			SearchStringProvSymbol = " "
		End If
	End Function
	
	Public Function AnsiToOem(ByRef ansiText As String) As String
		' This function convets a string from ANSI to OEM
		
		Dim tmpA, tmpB As String
		
		' Blank or whitespace-only text returns "" rather than the same number of spaces.
		If String.IsNullOrWhiteSpace(ansiText) Then
			Return ""
		End If
		
		tmpA = ansiText
		' The destination is pre-filled to the source length because the API writes its result
		' into this existing buffer.
		tmpB = Space(Len(tmpA))
		
		modUtility.CharToOem(tmpA, tmpB)
		AnsiToOem = tmpB
	End Function
	
	Public Function OemToAnsi(ByRef oemText As String) As String
		'This function converts a string from OEM to ANSI
		
		Dim tmpA, tmpB As String
		
		If String.IsNullOrWhiteSpace(oemText) Then
			Return ""
		End If
		
		tmpA = oemText
		tmpB = Space(Len(tmpA))
		
		modUtility.OemToChar(tmpA, tmpB)
		OemToAnsi = tmpB
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  RemoveDoubleSpace
	'      PARAMETERS :  param -> string in which we remove 2 consecutive spaces
	'      USAGE      :  used for street direction, street name, street type name
	'------------------------------------------------------------------------------------------
	Public Function RemoveDoubleSpace(ByVal param As String) As String
		' remove 2 consecutive spaces and replace them with 1 space
		Dim j As Integer
		' Each pass deletes one space of a pair and searches again, so runs of any length shrink
		' to one: "a    b" gives "a b". Tabs and other blanks are not touched.
		param = Trim(param)
		j = InStr(param, "  ")
		Do While j > 0
			param = Left(param, j - 1) & Mid(param, j + 1)
			j = InStr(param, "  ")
		Loop 
		RemoveDoubleSpace = param
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  ContainsProvince
	'      PARAMETERS :  inVal - string value
	'      USAGE      :  check if there is a valid Canadian Province name in the value.
	'------------------------------------------------------------------------------------------
	Public Function ContainsProvince(ByVal inVal As String) As Boolean
		Dim prov As String
		prov = modUtility.SearchStringProvSymbol(inVal)
		' Trim turns the " " no-match result into length 0, so only a real two-letter symbol gives
		' True.
		If prov.Trim.Length = 2 Then
			Return True
		Else
			Return False
		End If
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  ReplaceExtraChars
	'      PARAMETERS :  tmpStr - string value
	'      USAGE      :  checks for certain characters and replaces them with " " (space).
	'------------------------------------------------------------------------------------------
	Public Function ReplaceExtraChars(ByRef tmpStr As String) As String
		' tmpStr is ByRef, so the caller's string changes as well. Each listed character becomes
		' exactly one space and nothing is collapsed, so the length is unchanged and a Chr(13) &
		' Chr(10) pair leaves two spaces.
		If Len(tmpStr) > 0 Then
			tmpStr = StringReplace(tmpStr, Chr(8), " ")
			tmpStr = StringReplace(tmpStr, Chr(9), " ")
			tmpStr = StringReplace(tmpStr, Chr(10), " ")
			tmpStr = StringReplace(tmpStr, Chr(11), " ")
			tmpStr = StringReplace(tmpStr, Chr(12), " ")
			tmpStr = StringReplace(tmpStr, Chr(13), " ")
			tmpStr = StringReplace(tmpStr, Chr(27), " ")
			tmpStr = StringReplace(tmpStr, Chr(160), " ")
		End If
		
		ReplaceExtraChars = tmpStr
	End Function
	
	Public Function GetProvFromPc(ByRef pc As String) As String
		'GetProvFromPC - We need to get a valid prov. symbol so we can use
		'the add2inkFct.
		
		'This function takes a 6 digit or 7 digit(formatted with space) and determines the province
		'This is a mapping this should not be internationalized
		
		Dim p As String
		p = ""
		
		If pc Is System.DBNull.Value.ToString Then Return ""
		' From this point on, the post code might not be good, so if we couldn't figure out the prov, we should be empty 
		' (if it's empty we know we couldn't figure it out
		If pc.Trim.Length = 0 Then Return ""
		p = ""
		' Only the first character decides, and the rest of the code is not checked. Digits, and
		' letters with no case below, leave p empty.
		Select Case UCase(Left(pc, 1))
			Case "A"
				p = "NL"
			Case "B"
				p = "NS"
			Case "C"
				p = "PE"
			Case "E"
				p = "NB"
			Case "G", "H", "J"
				p = "QC"
			Case "K", "L", "M", "N", "O", "P"
				p = "ON"
			Case "R"
				p = "MB"
			Case "S"
				p = "SK"
			Case "T"
				p = "AB"
			Case "V"
				p = "BC"
			Case "Y"
				p = "YT"
			Case "X"
				If Len(pc) >= 3 Then
					Select Case UCase(Left(pc, 3))
						' X0A, X0B and X0C give NU. Every other X code, including a lone "X" or
						' "X0", gives NT.
						Case "X0A", "X0B", "X0C" ' the X0X codes are shared by both the NT and NU
							p = "NU"
						Case Else
							p = "NT"
					End Select
				Else
					p = "NT"
				End If
		End Select
		Return p 
	End Function
	
	Public Function MapToError(ByRef errorNum As String) As String
		Dim temp As String
		temp = ""
		' Codes are found by substring search, so one string can match several of them. "1164"
		' contains 11, 16 and 64 and yields the civic number, suite keyword and postal code texts.
		' Output order follows these checks, not the order inside errorNum.
		If InStr(errorNum, "11") <> 0 Then temp = modInternationalization.Lt("Civic number, ")
		If InStr(errorNum, "12") <> 0 Then temp = temp & modInternationalization.Lt("Civic number suffix, ")
		If InStr(errorNum, "13") <> 0 Then temp = temp & modInternationalization.Lt("Street name, ")
		If InStr(errorNum, "14") <> 0 Then temp = temp & modInternationalization.Lt("Street type, ")
		If InStr(errorNum, "15") <> 0 Then temp = temp & modInternationalization.Lt("Street direction, ")
		If InStr(errorNum, "16") <> 0 Then temp = temp & modInternationalization.Lt("Suite keyword, ")
		If InStr(errorNum, "17") <> 0 Then temp = temp & modInternationalization.Lt("Suite identifier, ")
		If InStr(errorNum, "19") <> 0 Then temp = temp & modInternationalization.Lt("Delivery Information") & ", "
		If InStr(errorNum, "22") <> 0 Then temp = temp & modInternationalization.Lt("Route Service Keyword, ")
		If InStr(errorNum, "24") <> 0 Then temp = temp & modInternationalization.Lt("Route Service identifier, ")
		If InStr(errorNum, "32") <> 0 Then temp = temp & modInternationalization.Lt("PO Box/Bag keyword, ")
		If InStr(errorNum, "34") <> 0 Then temp = temp & modInternationalization.Lt("PO Box/Bag identifier, ")
		If InStr(errorNum, "42") <> 0 Then temp = temp & modInternationalization.Lt("General Delivery keyword, ")
		If InStr(errorNum, "52") <> 0 Then temp = temp & modInternationalization.Lt("Delivery Installation Area Name, ")
		If InStr(errorNum, "54") <> 0 Then temp = temp & modInternationalization.Lt("Delivery Installation Type, ")
		If InStr(errorNum, "56") <> 0 Then temp = temp & modInternationalization.Lt("Delivery Installation Qualifier, ")
		If InStr(errorNum, "60") <> 0 Then temp = temp & modInternationalization.Lt("Municipality, ")
		If InStr(errorNum, "62") <> 0 Then temp = temp & modInternationalization.Lt("Province, ")
		If InStr(errorNum, "64") <> 0 Then temp = temp & modInternationalization.Lt("Postal Code, ")
		' Trim drops the trailing space and Left then drops the final comma. When nothing matched,
		' temp stays empty.
		temp = Trim(temp)
		If Len(temp) > 2 Then temp = Left(temp, Len(temp) - 1)
		MapToError = Trim(temp)
	End Function
	
	' [ SUBROUTINE    ]---------------------------------------------------------------------
	'      NAME       :  BreakUpStringIntoObjectComboBox
	'      PARAMETERS :  cmb ->  combobox
	'                    orderFields -> string containing items to be inserted in combo
	'                                   items are separated by the ','
	'      PURPOSE    :  Adds the items to the obect Combobox
	'------------------------------------------------------------------------------------------
	Public Sub BreakUpStringIntoObjectComboBox(ByRef orderFields As String, ByRef cmb As ComboBox)
		Dim commaPosition As Integer
		Dim temp As String
		
		' clear all items from combo
		cmb.Items.Clear()
		
		' orderFields is ByRef and is consumed here, so the caller's variable ends up holding only
		' the last item. "a,b," gives "a", "b" and an empty item, and an empty string still adds
		' one empty item.
		Do While Len(orderFields) > 0
			commaPosition = InStr(orderFields, ",")
			' check if there is no comma left
			If commaPosition = 0 Then Exit Do
			temp = Left(orderFields, commaPosition - 1)
			' add elements to list
			cmb.Items.Add(Trim(temp))
			orderFields = Mid(orderFields, commaPosition + 1)
		Loop 
		cmb.Items.Add(Trim(orderFields))
	End Sub
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  ConvertTOstandard
	'      PARAMETERS :  currentDate - date from 1970 to 2069
	'      USAGE      :  converts a date to the format YYYY-MM-DD
	'------------------------------------------------------------------------------------------
	Public Function ConvertTOstandard(ByRef currentDate As Date) As String
		Return currentDate.ToString("yyyy-MM-dd")
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  ConvertFROMstandard
	'      PARAMETERS :  newDate - string in format "yyyy-MM-dd"
	'      USAGE      :  converts a date to a Date format
	'------------------------------------------------------------------------------------------
	Public Function ConvertFROMstandard(ByRef newDate As String) As Date
		Dim retDate As Date
		Dim year_Renamed, month_Renamed, day_Renamed As Integer
		Dim position As Integer
		Dim tempDate As String
		
		tempDate = newDate
		
		' get position of dash "-" after year
		position = InStr(tempDate, "-")
		' Expects year, month and day separated by dashes. A value without two dashes, or with
		' non-numeric parts, raises an exception, and an impossible date raises one from New Date.
		year_Renamed = CShort(Mid(tempDate, 1, position - 1))
		tempDate = Mid(tempDate, position + 1)
		position = InStr(tempDate, "-")
		month_Renamed = CShort(Mid(tempDate, 1, position - 1))
		day_Renamed = CShort(Mid(tempDate, position + 1))
		retDate = New Date(year_Renamed, month_Renamed, day_Renamed)
		ConvertFROMstandard = retDate
	End Function
	
	' [ Function      ]---------------------------------------------------------------------
	'      NAME       :  LegacyDateCheck
	'      PARAMETERS :  theDate
	'      USAGE      :  Looks at a date
	'      RETURNS    :  Date
	'      NOTES      :  This checks if the text string is in iAddress 2.0 format - if yes
	'                    it converts it to the actual date.  Otherwise just cast it to date
	'------------------------------------------------------------------------------------------
	Public Function LegacyDateCheck(ByRef thedate As String) As Date
		Dim d As String
		Dim p As Integer
		On Error GoTo L1
		
		d = thedate
		p = InStr(d, "-")
		' Only the positions of the dashes are tested, not the characters between them. Text that
		' fails here, or fails later in ConvertFROMstandard, falls through to CDate.
		If p - 1 = 4 Then
			d = Mid(d, p + 1)
			p = InStr(d, "-")
			If p - 1 = 2 Then
				If Len(d) - p = 2 Then
					Return ConvertFROMstandard(thedate)
				End If
			End If
		End If
L1: 
		On Error Resume Next
		' Any error in the shape test or in ConvertFROMstandard lands here. If CDate also fails,
		' Resume Next skips the Return and the function yields the default Date value. CDate reads
		' the text with the current culture.
		Return CDate(thedate)
	End Function
	
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  FileLocked
	'      PARAMETERS :  strFilename
	'      USAGE      :  Looks at a filename to see if it is locked
	'      RETURNS    :  Boolean, Locked or Not
	'      NOTES      :  Primarily so we can the path to the file
	'                    This one is for checking if a file can be read.
	'------------------------------------------------------------------------------------------
	Public Function FileLocked(ByRef strFilename As String) As Boolean
		' Is there a file to look at?
		If Not System.IO.File.Exists(strFilename) Then
			Return False
		End If
		' FileShare.None makes the open fail whenever any other handle is open. Every exception
		' counts as locked, including access denied or a bad path. A missing file reports False.
		' The handle is closed on return, so the answer holds only at the moment of the check.
		Try
			' Try to open the file to see if another program is locking it
			Using fs As FileStream = File.Open(strFilename, FileMode.Open, FileAccess.Read, FileShare.None)
				Return False
			End Using
		Catch ex As Exception
			Return True
		End Try
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  FileLockedForWrite
	'      PARAMETERS :  strFilename
	'      USAGE      :  Looks at a filename to see if it is locked
	'      RETURNS    :  Boolean, Locked or Not
	'      NOTES      :  Primarily so we can the path to the file
	'                    This one is for checking if a file can be modified and deleted
	'------------------------------------------------------------------------------------------
	Public Function FileLockedForWrite(ByRef strFilename As String) As Boolean
		' Is there a file to look at?
		If Not System.IO.File.Exists(strFilename) Then
			Return False
		End If
		' This is the same test as FileLocked but with write access, so a read-only file also
		' reports True.
		Try
			' Try to open the file to see if another program is locking it
			Using fs As FileStream = File.Open(strFilename, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
				Return False
			End Using
		Catch ex As Exception
			Return True
		End Try
	End Function

	' checks if the exception was raised by a sharing or lock violation
	Private Function IsFileLocked(ByVal exception As System.Exception) As Boolean
		' The low 16 bits of the HRESULT hold the Win32 error code, so &H80070020 gives 32.
		Dim errorCode As Integer = Marshal.GetHRForException(exception) And &HFFFF
		Return errorCode = 32 OrElse errorCode = 33
	End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : StringInObjectComboBox
    ' DateTime  : 11/30/2005 12:10
    ' Purpose   : check if a given value is present in an object combo box. If yes return
    '             true, false it not present.
    '---------------------------------------------------------------------------------------
    '
    Public Function StringInObjectComboBox(ByRef obj As System.Windows.Forms.ComboBox, ByVal str_Renamed As String) As Boolean

        str_Renamed = UCase(str_Renamed)

        For i As Integer = 0 To obj.Items.Count - 1
            ' The comparison is case-insensitive and untrimmed, on each item's text.
            If str_Renamed = UCase(Convert.ToString(obj.Items.Item(i))) Then
                Return True
            End If
        Next

        Return False

    End Function

	'---------------------------------------------------------------------------------------
	' Procedure : StringInObjectListBox
	' DateTime  : 03/21/2018
	' Purpose   : check if a given value is present in an object list box. If yes return
	'             true, false it not present.
	'---------------------------------------------------------------------------------------
	'
	Public Function StringInObjectListBox(ByRef obj As System.Windows.Forms.ListBox, ByVal str_Renamed As String) As Boolean
		
		str_Renamed = UCase(str_Renamed)
		
		Dim i As Integer
		For i = 0 To obj.Items.Count - 1
			' The comparison is case-insensitive and untrimmed, on each item's text.
			If str_Renamed = UCase(Convert.ToString(obj.Items.Item(i))) Then
				Return True
			End If
		Next 
		
		Return False
		
	End Function
	
	Public Function ValueInArrayStr(ByRef strValue As String, ByRef strArray() As String, ByRef position As Integer) As Boolean
		' An empty or blank strValue returns False without searching.
		If Len(strValue) = 0 Or Trim(strValue) = "" Or IsDBNull(strArray) Then
			Return False
		End If
		Dim i As Integer
		For i = 0 To strArray.Length - 1
			' The match is exact and case-sensitive. position is set only on a match, to the first
			' matching index, and is left untouched otherwise.
			If strValue = strArray(i) Then
				position = i
				Return True
			End If
		Next 
		
		Return False
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  ValidTableName
	'      USAGE      :  Checks if the given string has only alpha characters, digits, blank,
	'                    or underscore characters.
	'      RETURNS    :  True/False
	'      PARAMS     :  tableName - String contraining the table name in question
	'                    as an input/output paramter
	'------------------------------------------------------------------------------------------
	Public Function ValidTableName(ByRef tableName As String) As Boolean
		Dim i As Integer
		Dim ch As String
		' An empty name returns True because the loop never runs. Any character outside the listed
		' set, such as a dash or dot, gives False.
		For i = Len(tableName) To 1 Step -1
			ch = Mid(tableName, i, 1)
			If (ch >= "A" And ch <= "Z") Then
				' it's an alpha cahracter - ok
			ElseIf (ch >= "a" And ch <= "z") Then
				' it's an alpha cahracter - ok
			ElseIf (ch >= "0" And ch <= "9") Then
				' it's a digit - ok
			ElseIf ch = " " Or ch = "_" Then 
				' it's a space or underscore - ok
			Else
				ValidTableName = False
				Exit Function
			End If
		Next 
		ValidTableName = True
	End Function
	
	'---------------------------------------------------------------------------------------
	' Function  : RemoveUnsupporttedChar
	' DateTime  : 02/23/2015
	' Purpose   : Remove TAB from MYSQL query
	'---------------------------------------------------------------------------------------
	
	Public Function RemoveUnsupporttedChar(ByRef val_Renamed As String) As String
		Dim tmp_Renamed As String
		Dim result As String
		tmp_Renamed = val_Renamed
		result = ""
		
		' Every tab is removed wherever it appears. val_Renamed itself is not changed.
		While Len(tmp_Renamed) > 0
			Dim spChr As String = Left(tmp_Renamed, 1)
			If spChr = vbTab Then
				'Skip this character 
			Else
				result = result & Left(tmp_Renamed, 1)
			End If
			tmp_Renamed = Mid(tmp_Renamed, 2)
		End While
		
		Return result
		
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  StrStartsWith
	'      USAGE      :  Test weather inputStr starts with the string startsWith
	'      PARAMS     :  inputStr -> The input string whose begining to check
	'                    startsWith -> The value that the inputStr should start with
	'                    trimValuesFirst -> if set to true the function will trim the string values
	'                                       first before looking at the begining of the two values
	'                    considerCase -> if set to true the function will consider the case
	'                                    sensitivity of the two strings.
	'      RETURNS    :  Boolean - True - if the condition occured, false if not.
	'------------------------------------------------------------------------------------------
	Public Function StrStartsWith(ByVal inputStr As String, ByVal startsWith As String, ByRef trimValuesFirst As Boolean, ByRef considerCase As Boolean) As Boolean
		' If requested to trim inputs do it
		Dim startStrLen As Integer
		If trimValuesFirst Then
			' do the trim
			inputStr = Trim(inputStr)
			startsWith = Trim(startsWith)
		End If
		' If requested to forget about case sensitivy do it
		If Not considerCase Then
			inputStr = UCase(inputStr)
			startsWith = UCase(startsWith)
		End If
		' the work
		' Check for zero length then return false
		startStrLen = Len(startsWith)
		If Len(inputStr) < startStrLen Then
			Return False
		Else
			' An empty prefix, including one that becomes empty after trimming, returns False even
			' though every string begins with "". The lengths compared are those after the
			' optional trim and upper-casing.
			If startStrLen = 0 Then
				Return False
			ElseIf Left(inputStr, startStrLen) = startsWith Then 
				Return True
			Else
				Return False
			End If
		End If
	End Function
	'---------------------------------------------------------------------------------------
	' Procedure : TrimS
	' DateTime  : 11/20/2013
	' Purpose   : replaces the trim function so we can make them handle 160 chars from outside
	'---------------------------------------------------------------------------------------
	'
	Public Function TrimS(ByVal str_Renamed As String) As String
		Const ERR_TTLE As String = "iAddress™"
		' If the string received is a DBNULL and we try to trim it, we'll get an error
		On Error GoTo L0
		If IsDBNull(str_Renamed) = False Then
			' Chr(160) becomes a space before trimming so it is dropped at the ends. Trim removes
			' spaces only, so tabs remain.
			Return Trim(Replace(str_Renamed, Chr(160), " "))
		Else
			Return ""
		End If
L0: 
		' After the message the function returns Nothing, not "".
		modGenericError.MsgBox(modInternationalization.Lt("trims problem"), MsgBoxStyle.OkOnly, ERR_TTLE)
	End Function
	
	' [ Function      ]---------------------------------------------------------------------
	'        Name       :  NullToEmptyString
	'        PARAMETERS :  N/A
	'        USAGE      :  N/A
	'        CHANGE     :
	' When          Version   On Case#       Reason
	' Dec. 09,2010  2.0.0     01654DA067    New function for Delta based Synchronization
	'------------------------------------------------------------------------------------------
	Public Function NullToEmptyString(ByRef text As String) As String
		Try
			' Whitespace-only text is returned unchanged. Only Nothing and "" become String.Empty.
			If (String.IsNullOrEmpty(text)) Then
				Return String.Empty
			End If
			Return text
		Catch ex As Exception
			GenericException(ex, modInternationalization.Lt("NullToEmptyString problem"))
		End Try
		Return String.Empty
	End Function 'NullToEmptyString
	
	' [ Function      ]---------------------------------------------------------------------
	'        Name       :  NullToDBNull
	'        PARAMETERS :  N/A
	'        USAGE      :  N/A
	'        CHANGE     :
	' When          Version   On Case#       Reason
	' Dec. 09,2010  2.0.0     01654DA067    New function for Delta based Synchronization
	'------------------------------------------------------------------------------------------
	Public Function NullToDBNull(ByRef text As String) As Object
		Try
			' An empty string, not just Nothing, becomes DBNull.Value, so "" is stored as a
			' database null.
			If (String.IsNullOrEmpty(text)) Then
				Return DBNull.Value
			End If
			Return text
		Catch ex As Exception
			GenericException(ex, modInternationalization.Lt("NullToDBNull problem"))
		End Try
		Return DBNull.Value
	End Function 'NullToDBNull
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  IsValidSOMId
	'      PARAMETERS :  sId - string containing the SOMId
	'      USAGE      :  Checks if the sOMId is in a valid SOMId format
	'      RETURNS    :  Boolean
	'------------------------------------------------------------------------------------------
	Public Function IsValidSOMId(ByRef sId As String) As Boolean
		' A valid id is one letter followed by nine numeric characters, e.g. "A123456789". sId
		' must not be Nothing.
		If sId.Trim.Length <> 10 Then
			Return False
		End If
		If Not (UCase(Left(sId, 1)) >= "A" And UCase(Left(sId, 1)) <= "Z") Then
			Return False
		End If
		Dim i As Short
		For i = 2 To 10
			If Not IsNumeric(Mid(sId, i, 1)) Then
				Return False
			End If
		Next 
		Return True
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  RemoveSlashes
	'      USAGE      :  Removes / and \ signs in strings.
	'------------------------------------------------------------------------------------------
	Public Function RemoveSlashes(ByRef inval As String) As String
		' Every backslash and forward slash is removed, not only the first, and the ends are then
		' trimmed, so "a / b" gives "a  b".
		Return Trim(Replace(Replace(inval, "\", "", 1), "/", "", 1))
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'        Name       :  GetDecimals
	'        PARAMETERS :  value - Input value from which the decimals are extracted
	'        USAGE      :  This function will examine the value for
	'                      decimals and will return an Integer indicating the number of decimals
	'        RETURNS    :  Integer indicating number of decimals located in a value
	'---------------------------------------------------------------------------------------
	Public Function GetDecimals(ByRef value As String) As Integer
		Dim position As Integer
		Dim tempValue As String
		' Counts every character after the first ".", so "1.50" gives 2 and "1." gives 0. A comma
		' separator is not recognised and gives 0.
		position = InStr(value, ".")
		If position = 0 Then Return 0
		tempValue = Mid(value, position + 1)
		Return Len(tempValue)
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  CopyToTemporaryFile
	'      PARAMETERS :  oldFilename -> original file name
	'      USAGE      :  make a naique copy of the given file in the temp folder
	'      RETURNS    :  new file name with full path
	'------------------------------------------------------------------------------------------
	Public Function CopyToTemporaryFile(ByRef oldFilename As String) As String
		' Path.GetExtension keeps the dot, e.g. ".mdb", and returns "" for a name without an
		' extension.
		Return CopyToTemporaryFile(oldFilename, Path.GetExtension(oldFilename))
	End Function
	
	' [ FUNCTION      ]---------------------------------------------------------------------
	'      NAME       :  IsPC
	'      PARAMETERS :  pc
	'      USAGE      :  Looks at a string, to see if it has the correct qualities of the
	'                    postal code format (6 characters) A1A-1A1
	'      RETURNS    :  T/F answer to the question is this a postal code?
	'      NOTES      :
	'------------------------------------------------------------------------------------------
	Public Function IsPC(ByVal pc As String) As Boolean

        Dim i As Short
        Dim tempStr As String

        ' remove potential space or dash
        If Len(pc) = 7 Then
            ' Only a 7-character value with a space or dash at position 4 is cut to 6 characters.
            ' Any other separator, or extra spaces, makes the length check fail.
            If Mid(pc, 4, 1) = " " Then pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            If Mid(pc, 4, 1) = "-" Then pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
        End If

        If Len(pc) <> 6 Then Return False
        ' A value made only of the digits 0 and 1, such as "101010", would pass the position
        ' checks below, so any all-numeric value is refused here first.
        If IsNumeric(pc) Then Return False

        ' i only counts positions; pc loses its first character on every pass, so Mid(pc, 1, 1) is
        ' always the character at position i. Odd positions take a letter or the digits 0 and 1,
        ' and even positions take a digit or the letters O and I, so "A1A 1A1" passes.
        For i = 1 To 6
            tempStr = Mid(pc, 1, 1)
            If i Mod 2 = 0 Then
                If Not ((tempStr >= "0" And tempStr <= "9") Or tempStr = "O" Or tempStr = "I" Or tempStr = "o" Or tempStr = "i") Then Return False
            Else
                If Not ((tempStr >= "A" And tempStr <= "Z") Or (tempStr >= "a" And tempStr <= "z") Or tempStr = "0" Or tempStr = "1") Then Return False
            End If

            pc = Mid(pc, 2)
        Next i

        Return True

    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  CopyToTemporaryFile
    '      PARAMETERS :  oldFilename -> original file name
    '                    extension -> extension of the new file
    '      USAGE      :  make a naique copy of the given file in the temp folder
    '      RETURNS    :  new file name with full path
    '------------------------------------------------------------------------------------------
    Public Function CopyToTemporaryFile(ByRef oldFilename As String, ByVal [extension] As String) As String
        Dim newName As String

        ' create a temporary filename with a unique number
        ' this will be the name of the database file
        newName = modStandardUtils.GenerateUniqueFileInTempFolder("", [extension])
        ' File.Copy does not overwrite, so it throws if the generated name already exists. Nothing
        ' here deletes the copy; the caller owns the returned file.
        File.Copy(oldFilename, newName)
        ' Resetting the attributes means a read-only source still yields a writable copy.
        File.SetAttributes(newName, FileAttributes.Normal)

        Return newName
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  IsStringArrayInitialized
    ' DateTime  : 10/10/2008
    ' Purpose :     Checks if a string array is initialized return yes or no
    '---------------------------------------------------------------------------------------
    '
    Public Function IsStringArrayInitialized(ByRef a() As String) As Boolean
        Return modStandardUtils.IsAllocated(a)
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  SigToInt
    '------------------------------------------------------------------------------------------
    '      PURPOSE    :  Returns the numeric code of the given database type signature
    ' Example:
    ' If the signature is "Dbase IV;" it will return the number 3
    '------------------------------------------------------------------------------------------
    Public Function SigToInt(ByRef sig As String) As Short
        ' The match is exact and case-sensitive, including the trailing ";". Any other signature
        ' returns 21.
        Select Case sig
            Case "Microsoft Access 2007"
                Return 22
            Case "Microsoft Access"
                Return 12
            Case "Dbase III;"
                Return 2
            Case "Dbase IV;"
                Return 3
            Case "Dbase 5.0;"
                Return 4
            Case "FoxPro 2.0;"
                Return 5
            Case "FoxPro 2.5;"
                Return 6
            Case "FoxPro 2.6;"
                Return 7
            Case "FoxPro 3.0;"
                Return 8
            Case "Paradox 3.X;"
                Return 9
            Case "Paradox 4.X;"
                Return 10
            Case "Paradox 5.X;"
                Return 11
            Case "Excel 3.0;"
                Return 13
            Case "Excel 4.0;"
                Return 14
            Case "Excel 5.0;"
                Return 15
            Case "Excel 12.0;"
                Return 16
            Case Else
                Return 21
        End Select
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  FindCBIndex
    '      USAGE      :  Finds position in combo box given the search value
    '                    NOTE it case insensitive
    '      PARAMS     :  cmb - combo box object to search
    '                    strSearchValue - what we want to find
    '      RETURNS    :  Position of the value in collection
    '------------------------------------------------------------------------------------------
    Public Function FindCBIndex(ByRef cmb As ComboBox, ByVal strSearchValue As String) As Integer
        Dim i As Integer
        For i = 0 To cmb.Items.Count - 1
            ' Returns the first case-insensitive match, or -1 when there is none. The text is not
            ' trimmed.
            If UCase(strSearchValue) = UCase(cmb.Items(i).ToString) Then
                ' we need to return the code that is visible to the user
                Return i
            End If
        Next i
        Return -1
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  ConvertTwipsTo
    '      PARAMETERS :  scaleMode -> scale mode to convert to
    '                    1 twip = vbTwips, 20 = vbPoints, 1440 twips = vbInches
    '      PURPOSE    :  Returns the number of twips in the given scale mode
    '------------------------------------------------------------------------------------------
    Public Function ConvertTwipsTo(ByVal scaleMode As modPrinting.VB6ScaleModeConstants) As Single
        Const TWIPS_PER_CM As Single = 567
        Const TWIPS_PER_INCH As Single = 1440
        Const TWIPS_PER_MM As Single = 56.7
        Const TWIPS_PER_POINT As Single = 20
        ' Returns the reciprocal of ConvertToTwips for each mode, so a twip value times this
        ' factor is in the target unit: 2880 × 1/567 ≈ 5.079 cm. Unknown modes return 1, which
        ' leaves values in twips.
        Select Case scaleMode
            Case modPrinting.VB6ScaleModeConstants.vbTwips
                Return 1.0!
            Case modPrinting.VB6ScaleModeConstants.vbPoints
                Return 1 / TWIPS_PER_POINT
            Case modPrinting.VB6ScaleModeConstants.vbInches
                Return 1.0! / TWIPS_PER_INCH
            Case modPrinting.VB6ScaleModeConstants.vbMillimeters
                Return 1 / TWIPS_PER_MM
            Case modPrinting.VB6ScaleModeConstants.vbCentimeters
                Return 1 / TWIPS_PER_CM
            Case Else
                Return 1.0!
        End Select
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  ConvertToTwips
    '      PARAMETERS :  scaleMode -> scale mode to convert to
    '                    1 twip = vbTwips, 20 = vbPoints, 1440 twips = vbInches
    '      PURPOSE    :  Returns the number of twips in the given scale mode
    '------------------------------------------------------------------------------------------
    Public Function ConvertToTwips(ByVal scaleMode As modPrinting.VB6ScaleModeConstants) As Single
        Const TWIPS_PER_CM As Single = 567
        Const TWIPS_PER_INCH As Single = 1440
        Const TWIPS_PER_MM As Single = 56.7
        Const TWIPS_PER_POINT As Single = 20
        ' This is the factor that turns a value in scaleMode into twips, e.g. 2 inches × 1440 =
        ' 2880 twips. Unknown modes return 1.
        Select Case scaleMode
            Case modPrinting.VB6ScaleModeConstants.vbTwips
                Return 1.0!
            Case modPrinting.VB6ScaleModeConstants.vbPoints
                Return TWIPS_PER_POINT
            Case modPrinting.VB6ScaleModeConstants.vbInches
                Return TWIPS_PER_INCH
            Case modPrinting.VB6ScaleModeConstants.vbMillimeters
                Return TWIPS_PER_MM
            Case modPrinting.VB6ScaleModeConstants.vbCentimeters
                Return TWIPS_PER_CM
            Case Else
                Return 1.0!
        End Select
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  InchesToScaleMode
    '      PARAMETERS :  scaleMode -> scale mode to convert to
    '      PURPOSE    :  Returns the the value in inches into the number of given scale mode
    '------------------------------------------------------------------------------------------
    Public Function InchesToScaleMode(ByVal value As Double, ByVal scaleMode As modPrinting.VB6ScaleModeConstants) As Double
        Const TWIPS_PER_INCH As Double = 1440
        ' 1 inch gives 1440 twips. Unknown modes return the value unchanged.
        Select Case scaleMode
            Case modPrinting.VB6ScaleModeConstants.vbTwips
                Return value * TWIPS_PER_INCH
            Case modPrinting.VB6ScaleModeConstants.vbPoints
                Return value * 72
            Case modPrinting.VB6ScaleModeConstants.vbInches
                Return value
            Case modPrinting.VB6ScaleModeConstants.vbMillimeters
                Return value * 25.4
            Case modPrinting.VB6ScaleModeConstants.vbCentimeters
                Return value * 2.54
            Case Else
                Return value
        End Select
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  CmToScaleMode
    '      PARAMETERS :  scaleMode -> scale mode to convert to
    '      PURPOSE    :  Returns the the value in cm into the number of given scale mode
    '------------------------------------------------------------------------------------------
    Public Function CmToScaleMode(ByVal value As Double, ByVal scaleMode As modPrinting.VB6ScaleModeConstants) As Double
        Const MM_PER_CM As Double = 10
        Const TWIPS_PER_CM As Double = 567
        Const CM_PER_INCH As Double = 2.54
        ' 2 cm gives 1134 twips, 20 mm or about 0.787 inches, with no rounding. Unknown modes
        ' return the value unchanged.
        Select Case scaleMode
            Case modPrinting.VB6ScaleModeConstants.vbTwips
                Return value * TWIPS_PER_CM
            Case modPrinting.VB6ScaleModeConstants.vbPoints
                Return value * 72 / CM_PER_INCH
            Case modPrinting.VB6ScaleModeConstants.vbInches
                Return value / CM_PER_INCH
            Case modPrinting.VB6ScaleModeConstants.vbMillimeters
                Return value * MM_PER_CM
            Case modPrinting.VB6ScaleModeConstants.vbCentimeters
                Return value
            Case Else
                Return value
        End Select
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  InchesTOcm
    '      PURPOSE    :  Takes in a number of inches and returns the number of cm.
    '------------------------------------------------------------------------------------------
    Public Function InchesTOcm(ByVal inches As Double) As Double
        Const CM_PER_INCH As Double = 2.54
        ' 8.5 inches gives 21.59 cm. Math.Round uses half-to-even rounding at 3 decimals.
        Return Math.Round((inches * CM_PER_INCH), 3)
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  InchesTOmillimeters
    '      PURPOSE    :  Takes in a number of inches and returns the number of millimeters.
    '------------------------------------------------------------------------------------------
    Public Function InchesTOmillimeters(ByVal inches As Double) As Double
        Const MM_PER_INCH As Double = 25.4
        ' 8.5 inches gives 215.9 mm, rounded to 3 decimals.
        Return Math.Round((inches * MM_PER_INCH), 3)
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  MillimetersTOinches
    '      PURPOSE    :  Takes in a number of millimeters and returns the number of inches.
    '------------------------------------------------------------------------------------------
    Public Function MillimetersTOinches(ByVal millis As Double) As Double
        Const INCHES_PER_MM As Double = 0.03937008
        ' 25.4 mm gives 1.000000032, which rounds to 1.
        Return Math.Round((millis * INCHES_PER_MM), 3)
    End Function

    ' [ FUNCTION      ]---------------------------------------------------------------------
    '      NAME       :  PixelsToMillimeters
    '      PURPOSE    :  Takes in a number of pixels and returns the number of mm.
    '------------------------------------------------------------------------------------------
    Public Function PixelsToMillimeters(ByVal pixels As Double, ByVal dpi As Double) As Double
        ' 96 pixels at 96 dpi gives 25.4 mm. A dpi of 0 yields Infinity or NaN rather than an
        ' exception.
        Return pixels / dpi * 25.4
    End Function

    ' [ FUNCTION      ]-------------------------------------------------------------------
    '      NAME       :  DotsToMillimeters
    '      PURPOSE    :  Convert number of dots to millimeters
    '                                     1 inch = 100 dots
    '                         1 inch = 25.4 milimeters
    '                     1 dot = 0.254 millimeters
    '------------------------------------------------------------------------------------------
    Public Function DotsToMillimeters(ByVal dots As Double) As Double
        Const DOTS_PER_INCH As Double = 100
        Const MM_PER_INCH As Double = 25.4

        ' 100 dots gives 25.4 mm, with no rounding.
        Return dots / DOTS_PER_INCH * MM_PER_INCH
    End Function

    '======================================================
    ' Takes in a number of grams and returns the number of Ounces.
    ' mm's                      inches      ounces
    ' 28.34952312599682         1.000000    -   0.035274
    ' grams                     X               ?
    '======================================================
    Public Function GramsTOounces(ByVal grams As Double) As Double
        ' 100 g gives 3.5274, rounded to 3.527 oz.
        Return Math.Round(grams * 0.035274, 3)
    End Function

    '======================================================
    ' Takes in a number of KG and returns the number of Pounds.
    '1kg '2.2046226
    '======================================================
    Public Function KgTOlbs(ByVal KG As Double) As Double
        ' 2 kg gives 4.4092452, rounded to 4.409 lb.
        Return Math.Round(KG * 2.2046226, 3)
    End Function

    Public Function ReadUInt16LE(ByVal buf As Byte(), ByVal off As Integer) As UInt16
        ' The first byte is the low one, so &H34, &H12 read as &H1234. off + 1 must be in range.
        Return CUShort(buf(off)) Or (CUShort(buf(off + 1)) << 8)
    End Function

    Public Function ReadUInt32LE(ByVal buf As Byte(), ByVal off As Integer) As UInt32
        ' The byte at off is the least significant, so &H78, &H56, &H34, &H12 read as &H12345678.
        ' off + 3 must be a valid index or an IndexOutOfRangeException is raised.
        Return (CType(buf(off), UInt32)) Or ((CType(buf(off + 1), UInt32) << 8)) Or ((CType(buf(off + 2), UInt32) << 16)) Or ((CType(buf(off + 3), UInt32) << 24))
    End Function

    Public Sub WriteUInt16LE(ByVal value As UInt16, ByVal dest As Byte(), ByVal off As Integer)
        ' The low byte is written first, so &H1234 writes &H34 and then &H12.
        dest(off) = CType(value And &Hff, Byte)
        dest((off + 1)) = CType(CUShort(value >> 8) And &Hff, Byte)
    End Sub

    Public Sub WriteUInt32LE(ByVal value As UInt32, ByVal dest As Byte(), ByVal off As Integer)
        dest(off) = CType(value And &Hff, Byte)
        ' In VB, shifts bind tighter than And, so each byte is masked after shifting. &H12345678
        ' writes &H78, &H56, &H34, &H12 at off through off + 3.
        dest((off + 1)) = CType(value >> 8 And &Hff, Byte)
        dest((off + 2)) = CType(value >> 16 And &Hff, Byte)
        dest((off + 3)) = CType(value >> 24 And &Hff, Byte)
    End Sub

End Module
