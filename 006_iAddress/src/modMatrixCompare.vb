' Scores how alike two strings are with a weighted edit distance for fuzzy matching. Lev fills a
' dynamic-programming table whose edit costs come from CharScore, with the first string's costs
' scaled by wordWeightedScore and look-alike characters made cheap through qMap. GetPercentMatch
' turns the distance into a 0–100 figure, and DoStringsMatch compares that figure with a
' threshold. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Module modMatrixCompare
	Const INSERT_DELETE_PENALTY As Double = 1.5
	
	''' <summary>
	''' Base cost of editing one character, from 1 for a space up to 11 for a digit.
	''' </summary>
	Private Function CharScore(ByRef pChar As String) As Integer
		If pChar = " " Then
			CharScore = 1
		ElseIf pChar = "S" Then 
			CharScore = 2
		ElseIf InStr("AEIOU", pChar) > 0 Then 
			CharScore = 5
		ElseIf IsNumeric(pChar) Then 
			CharScore = 11
		Else
			CharScore = 10
		End If
	End Function
	'Special case characters that look the same
	Private Function qMap(ByRef pChar As String) As String
		' Case is folded first, so O and o map to 0, and L, l, I, i and | map to 1.
		If LCase(pChar) = "l" Or pChar = "I" Or pChar = "|" Then
			qMap = "1"
		ElseIf LCase(pChar) = "o" Then 
			qMap = "0"
		Else
			qMap = LCase(pChar)
		End If
	End Function
	
	''' <summary>
	''' Multiplies each character's CharScore by a weight for its word: ×10 for words under 4
	''' characters, ×2 under 7, ×1 otherwise. Each word is followed by a space entry of 1, so index
	''' k matches character k+1. Example: "MAIN ST" gives 20,10,10,20 for MAIN, 1 for the space, and
	''' 20,100 for ST.
	''' </summary>
	Private Function wordWeightedScore(ByRef param As String) As Integer()
		Dim pWordScoreMatrix(Len(param) + 1) As Integer
		Dim pMatrixIndex, pWordWeight, j As Integer
		Dim pChar As String
		pMatrixIndex = 0
		pWordWeight = 1
		Dim pRest As String = param
		Do While Len(pRest) > 0
			j = InStr(pRest, " ")
			If j > 0 Then
				pChar = Mid(pRest, 1, j - 1)
				pRest = Mid(pRest, j + 1)
			Else
				pChar = pRest
				pRest = ""
			End If
			If Len(pChar) < 4 Then
				pWordWeight = 10
			ElseIf Len(pChar) < 7 Then 
				pWordWeight = 2
			Else
				pWordWeight = 1
			End If
			Dim q As Integer
			Dim m As String
			Dim loopTo As Integer = Len(pChar) - 1
			For q = 0 To loopTo
				m = Mid(pChar, q + 1, 1)
				pWordScoreMatrix(pMatrixIndex) = CharScore(m) * pWordWeight
				pMatrixIndex = pMatrixIndex + 1
			Next q
			Dim res As String = " "
			pWordScoreMatrix(pMatrixIndex) = CharScore(res)
            pMatrixIndex += 1
		Loop
        Return pWordScoreMatrix
	End Function
	
	Private Function StringScore(ByRef param As String) As Integer()
		Dim pCharScoreMatrix(Len(param)) As Integer
		Dim loopTo As Integer = pCharScoreMatrix.Length() - 1
        For i As Integer = 0 To loopTo
            Dim res As String = Mid(param, i + 1, 1)
            pCharScoreMatrix(i) = CharScore(res)
        Next
        Return pCharScoreMatrix
	End Function
	
	''' <summary>
	''' Argument order matters, because only pConstString gets word weights. Row 0 and column 0 hold
	''' the running cost of skipping every character up to that point.
	''' </summary>
	Public Function Lev(ByRef pConstString As String, ByRef pVarString As String) As Integer
		Dim pConstWordWeightedScore() As Integer
		Dim pVarCharScore() As Integer
		Dim sVarString As String = Replace(pVarString, "&", "AND")
		Dim sConstString As String = Replace(pConstString, "&", "AND")
		Dim pConstLen As Integer = Len(sConstString)
		Dim pVarLen As Integer = Len(sVarString)
		Dim pLenMatrix(pVarLen + 1, pConstLen + 1) As Integer
		Dim pDelete, pInsert, pDist, i, j As Integer
		Dim pCharA, pCharB As String
		Dim pWordWeightedScoreP, pCharScoresP As Integer
		pLenMatrix(0, 0) = 0
		pConstWordWeightedScore = wordWeightedScore(sConstString)
		pVarCharScore = StringScore(sVarString)
		For i = 0 To pConstLen - 1
			pLenMatrix(0, i + 1) = pLenMatrix(0, i) + pConstWordWeightedScore(i)
		Next 
		For j = 0 To pVarLen - 1
			pLenMatrix(j + 1, 0) = pLenMatrix(j, 0) + pVarCharScore(j)
		Next 
		For j = 1 To pVarLen
			For i = 1 To pConstLen
				pCharA = Mid(sConstString, i, 1)
				pCharB = Mid(sVarString, j, 1)
				pWordWeightedScoreP = pConstWordWeightedScore(i - 1)
				pCharScoresP = pVarCharScore(j - 1)
				' A match costs 0, a look-alike costs 1, and anything else costs the sum of both
				' scores.
				If pCharA = pCharB Then
					pDist = 0
				ElseIf qMap(pCharA) = qMap(pCharB) Then 
					pDist = 1
				Else
					pDist = pWordWeightedScoreP + pCharScoresP
				End If
				' A skipped character costs 1.5× its score, and CInt rounds halves to even: 1.5×5
				' gives 8, while 1.5×11 gives 16.
				pDelete = CInt(INSERT_DELETE_PENALTY * pCharScoresP) + pLenMatrix(j - 1, i)
				pInsert = CInt(INSERT_DELETE_PENALTY * pWordWeightedScoreP) + pLenMatrix(j, i - 1)
				pLenMatrix(j, i) = IIf(pDelete < pInsert, IIf(pDelete < pDist + pLenMatrix(j - 1, i - 1), pDelete, pDist + pLenMatrix(j - 1, i - 1)), IIf(pInsert < pDist + pLenMatrix(j - 1, i - 1), pInsert, pDist + pLenMatrix(j - 1, i - 1)))
			Next 
		Next 
		Lev = pLenMatrix(pVarLen, pConstLen)
	End Function
	
	Public Function GetPercentMatch(ByRef string1 As String, ByRef string2 As String) As Double
		
		Dim dPercentMatch As Double
		' initialize % match
		dPercentMatch = 0
		' Get the Manhatten edit Distance
		Dim manhattenDist As Integer = Lev(string1, string2)
        ' calculate % match (relative to the combined length of the strings)
        If Len(string1) + Len(string2) = 0 Then
            dPercentMatch = 100
        Else
            ' Equals 100 − 10 × distance / total original length, so a distance of 20 over two
            ' 10-character strings gives 90.
            dPercentMatch = 100 - ((manhattenDist / (Len(string1) + Len(string2))) / 10) * 100
        End If
		' eliminate negative values
		If dPercentMatch < 0 Then dPercentMatch = 0
		' return % match value
		GetPercentMatch = dPercentMatch
	End Function
	
	Public Function DoStringsMatch(ByRef string1 As String, ByRef string2 As String, Optional ByRef threshold As Double = 50) As Boolean
		
		Dim dPercentMatch As Double
        ' get percent match
        dPercentMatch = GetPercentMatch(string1, string2)
		' compare percent match to the threshold param
		If dPercentMatch > threshold Then
			DoStringsMatch = True
		Else
			DoStringsMatch = False
		End If
	End Function
End Module
