''' <summary>
''' Scores how closely two strings match by walking them from both ends and charging weighted costs
''' for skipped, swapped, moved or substituted characters, and tests whether two phrases share a
''' meaningful word. IsLossyCompare is the general scorer and hands strings judged numeric to the
''' stricter IsLossyNumeric. LossyFind runs IsLossyCompare on every word of an address, also trying
''' the QuickMap spelling, and cuts the best close word out of the address. IsSubstringCompare falls
''' back to IsSubstringCompare2, which tokenises both phrases through addToListTest, so punctuation,
''' single letters and TITLE_LIST entries never count as shared words.
''' </summary>
Module mod_LossyCompare

    ''' <summary>
    ''' Every entry is enclosed by pipes, so a pipe-wrapped word from addToListTest matches only a
    ''' whole entry: "|MI|" is not found inside "|MILE|".
    ''' </summary>
    Private Const TITLE_LIST As String = "|ADM|AMB|AND|ATTY|BR|CAPT|CDR|CEO|CIO|CMDR|CO|COL|CPL|DR|ENS|FR|GEN|GOV|HON|JR|LT|M|MADAME|MADEMOISELLE|MAJ|MASTER|MESSERS|MILE|MISS|MME|MMES|MONSIEUR|MR|MRS|MS|MSGR|OR|PRES|PROF|PVT|REP|REV|SEC|SEN|SIR|SGT|SPEC|SR|ST|SUPT|TREAS|VP|"

    ''' <summary>
    ''' Tolerates only characters that S1 has and S2 lacks; any other disagreement returns Len(S1),
    ''' the worst score. Example: "1234" vs "134" trims 1, then 4, then 3 from the ends, leaving "2"
    ''' and "", so the result is 1.
    ''' </summary>
    Function IsLossyNumeric(ByRef S1 As String, ByRef S2 As String) As Integer
        Dim V1 As String, V2 As String
        V1 = S1 : V2 = S2
        Dim Diff As Short : 'number of differences
        Do While Len(V1) > 0 And Len(V2) > 0
            If Left(V1, 1) = Left(V2, 1) Then
                ' The appended blank lets Mid drop the first character even of a one-character
                ' string; RTrim then removes that blank and any blank that ends up last.
                V1 = RTrim(Mid(V1 & " ", 2))
                V2 = RTrim(Mid(V2 & " ", 2))
            ElseIf Right(V1, 1) = Right(V2, 1) Then
                V1 = Left(V1, Len(V1) - 1)
                V2 = Left(V2, Len(V2) - 1)
            ElseIf Mid(V1 & "  ", 2, 1) = Left(V2, 1) Then
                V1 = RTrim(Mid(V1 & " ", 2)) : Diff = Diff + 1
            Else
                Return Len(S1)
            End If
        Loop
        ' Characters left over in either string once the other runs out each count as one
        ' difference.
        Return Diff + Len(V1) + Len(V2)
    End Function
    ''' <summary>
    ''' An empty side or plain containment counts as a match before the word comparison runs; the
    ''' ByRef arguments pass straight through, so the fallback can rewrite the caller's strings.
    ''' </summary>
    Function IsSubstringCompare(ByRef S1 As String, ByRef S2 As String) As Boolean
        If S1 = "" Or S2 = "" Then Return True
        If InStr(S1, S2) > 0 Or InStr(S2, S1) > 0 Then Return True
        Return IsSubstringCompare2(S1, S2)
    End Function
    ''' <summary>
    ''' Returns True when any kept word of S1 equals any kept word of S2. S1 and S2 are ByRef and
    ''' are trimmed and consumed here, so the caller's variables end up holding only their last
    ''' word.
    ''' </summary>
    Function IsSubstringCompare2(ByRef S1 As String, ByRef S2 As String) As Boolean
        Dim list1(20) As String, list2(20) As String, count1 As Short, count2 As Short, i As Short, j As Short, temp As String
        S1 = Trim(S1) : S2 = Trim(S2)
        If S1 = "" Or S2 = "" Then
            Return True
        Else
            i = InStr(S1, " ")
            ' Every word but the last goes through addToListTest; count1 advances only for kept
            ' words, so the last word lands in the first free slot.
            Do While Len(S1) > 0 And i > 0
                temp = Trim(Left(S1, i))
                Call addToListTest(list1, count1, temp)
                S1 = Trim(Mid(S1, i + 1))
                i = InStr(S1, " ")
            Loop
            ' The last word gets the same pipe wrapping as the entries from addToListTest.
            list1(count1) = "|" & S1 & "|"
            j = InStr(S2, " ")
            Do While Len(S2) > 0 And j > 0
                temp = Trim(Left(S2, j))
                Call addToListTest(list2, count2, temp)
                S2 = Trim(Mid(S2, j + 1))
                j = InStr(S2, " ")
            Loop
            list2(count2) = "|" & S2 & "|"
            ' The bounds include count1 and count2 because those slots hold the last words.
            ' Example: "ST MAIN" and "MAIN RD" share "|MAIN|", while "ST" is dropped as a title.
            For i = 0 To count1
                For j = 0 To count2
                    If list1(i) = list2(j) Then
                        Return True
                    End If
                Next
            Next
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns a weighted difference score, 0 for equal strings and lower for closer ones. Equal
    ''' first or last characters cost nothing, an adjacent swap 1.1, a skipped character 0.9 (1 for
    ''' a skipped blank), a character found further on 0.2, a 0/O confusion 0.5, any other
    ''' substitution 1.4, and each leftover character 1.
    ''' </summary>
    Function IsLossyCompare(ByRef S1 As String, ByRef S2 As String) As Single
        Dim V1 As String, V2 As String, Diff As Single
        If (S1 = "" And S2 = "") Or S1 = S2 Then Return 0
        ' When modUtils.IsDecimal accepts S2, the stricter IsLossyNumeric decides, and its Integer
        ' result is returned as Single.
        If modUtils.IsDecimal(S2) = True Then
            Return IsLossyNumeric(S1, S2)
        Else
            V1 = S1 : V2 = S2 : Diff = 0
            Do While Len(V1) > 0 And Len(V2) > 0
                If Left(V1, 1) = Left(V2, 1) Then
                    V1 = RTrim(Mid(V1 & " ", 2))
                    V2 = RTrim(Mid(V2 & " ", 2))
                ElseIf Right(V1, 1) = Right(V2, 1) Then
                    V1 = Left(V1, Len(V1) - 1)
                    V2 = Left(V2, Len(V2) - 1)
                ElseIf Mid(V2 & "  ", 2, 1) = Left(V1, 1) And Mid(V1 & "  ", 2, 1) = Left(V2, 1) Then
                    V1 = RTrim(Mid(V1 & "  ", 3))
                    V2 = RTrim(Mid(V2 & "  ", 3))
                    Diff = Diff + 1.1
                ElseIf Mid(V2 & "  ", 2, 1) = Left(V1, 1) Then
                    If Left(V2, 1) = " " Then
                        Diff = Diff + 1
                    Else
                        Diff = Diff + 0.9
                    End If
                    V2 = RTrim(Mid(V2 & " ", 2))
                ElseIf Mid(V1 & "  ", 2, 1) = Left(V2, 1) Then
                    If Left(V1, 1) = " " Then
                        Diff = Diff + 1
                    Else
                        Diff = Diff + 0.9
                    End If
                    V1 = RTrim(Mid(V1 & " ", 2))
                Else
                    Dim i As Short
                    ' V2's first character appears later in V1. The leading blank makes Left keep
                    ' the i-1 characters before the match while Mid resumes after it, so exactly
                    ' that character is deleted and Trim removes the padding.
                    If InStr(V1, Left(V2, 1)) > 0 Then
                        i = InStr(V1, Left(V2, 1))
                        V1 = Trim(Left(" " & V1, i) & Mid(V1 & " ", i + 1))
                        V2 = RTrim(Mid(V2 & " ", 2)) : Diff = Diff + 0.2
                    ElseIf InStr(V2, Left(V1, 1)) > 0 Then
                        i = InStr(V2, Left(V1, 1))
                        V2 = Trim(Left(" " & V2, i) & Mid(V2 & " ", i + 1))
                        V1 = RTrim(Mid(V1 & " ", 2)) : Diff = Diff + 0.2
                    Else
                        ' Zero versus letter O, in either order, costs 0.5 instead of the 1.4
                        ' charged for other substitutions.
                        If Left(V1, 1) = "0" And Left(V2, 1) = "O" Then
                            Diff = Diff + 0.5
                        ElseIf Left(V1, 1) = "O" And Left(V2, 1) = "0" Then
                            Diff = Diff + 0.5
                        Else
                            Diff = Diff + 1.4
                        End If
                        V1 = RTrim(Mid(V1 & " ", 2))
                        V2 = RTrim(Mid(V2 & " ", 2))
                    End If
                End If
            Loop
            ' Example: "MAIN" vs "MN" trims M and N, leaving "AI" and "", so the score is 2.
            Return Diff + Len(V1) + Len(V2)
        End If
    End Function
    ''' <summary>
    ''' If the best word scores at most 0.5 per character, it is removed from pAddress (ByRef) and
    ''' the scaled score is returned. Otherwise pAddress is unchanged and Len(pVal) is returned.
    ''' </summary>
    Function LossyFind(ByRef pAddress As String, ByRef pVal As String)
        ' pDiffSmallest starts at 1, so only a word scoring under one difference per character can
        ' become pMatch; when none does, the ratio stays above the 0.5 cut-off and pAddress is
        ' left alone.
        Dim pFound As String = "", pRest As String = Trim(pAddress), pMatch As String, pDiff As Short, pDiffTemp As Single, pDiffSmallest As Single = 1
        Do While Len(pRest) > 0
            ' pDiff is the position of the blank after the first word, so pDiff - 1 is that word's
            ' length; pDiff = 1 means a blank from repeated spaces, which is skipped one character
            ' at a time.
            pDiff = InStr(pRest & " ", " ")
            If pDiff = 1 Then
            Else
                ' Dividing by word length lets long and short words compete on difference per
                ' character.
                pDiffTemp = IsLossyCompare(Trim(Left(pRest, pDiff)), pVal)
                If (pDiffTemp / (pDiff - 1)) < pDiffSmallest Then
                    pMatch = Trim(Left(pRest, pDiff))
                    pDiffSmallest = pDiffTemp / (pDiff - 1)
                End If
                ' When QuickMap returns "", the score equals the word length, a ratio of 1, which
                ' never beats the current best.
                pDiffTemp = IsLossyCompare(Trim(Left(pRest, pDiff)), QuickMap(pVal))
                If (pDiffTemp / (pDiff - 1)) < pDiffSmallest Then
                    pMatch = Trim(Left(pRest, pDiff))
                    pDiffSmallest = pDiffTemp / (pDiff - 1)
                End If
            End If
            pFound = pFound & Left(pRest, pDiff)
            pRest = RTrim(Mid(pRest & " ", pDiff + 1))
        Loop
        ' Blanks on both sides make only a whole word match.
        pDiff = InStr(" " & pAddress & " ", " " & pMatch & " ")
        If pDiffSmallest <= 0.5 Then
            ' Example: pAddress "12 MAIN ST", pVal "MIAN" and best word "MAIN" at ratio 0.275
            ' leave "12 ST" and return Int(0.275 * 4) = 1.
            pAddress = LTrim(Left(" " & pAddress, pDiff)) & RTrim(Mid(pAddress, pDiff + Len(pMatch) + 1))
            LossyFind = Int(pDiffSmallest * Len(pVal))
        Else
            LossyFind = Len(pVal)
        End If
    End Function
    ''' <summary>
    ''' Returns an alternative spelling for a few fixed street-word forms and "" for anything else.
    ''' </summary>
    Function QuickMap(ByRef Param As String) As String
        Select Case Param
            Case "CH" : Return "CHEIN"
            Case "AV" : Return "AVE"
            Case "RUE" : Return "RD"
            Case "BOUL" : Return "BLVD"
            Case "OUET" : Return "W"
            Case "LANE" : Return "LN"
            Case "CRES" : Return "CR"
            Case "BP" : Return "CP"
            Case "STN" : Return "STATION"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' A second table of the same kind, also returning "" for unlisted input.
    ''' </summary>
    Function QuickMap2(ByRef Param As String) As String
        Select Case Param
            Case "AVE" : Return "AVENUE"
            Case "RD" : Return "ROAD"
            Case "AVENUE" : Return "AV"
            Case "ROAD" : Return "RUE"
            Case "BLVD" : Return "BOUL"
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Appends a normalised word to List at count and advances count, but drops single characters
    ''' and TITLE_LIST entries. val is ByRef, so the caller's variable keeps the altered form.
    ''' Example: "DR." becomes "|DR|" and is dropped; "MAIN-ST" becomes "|MAINST|" and is kept.
    ''' </summary>
    Sub addToListTest(ByRef List() As String, ByRef count As Short, ByRef val As String)
        val = Replace(val, ".", "")
        val = Replace(val, "-", "")
        val = Replace(val, "/", "")
        val = Replace(val, "\", "")
        val = Replace(val, "'", "")
        If Len(val) = 1 Then
            Exit Sub 'ignore single letters
        Else
            val = "|" & val & "|"
            If InStr(TITLE_LIST, val) <= 0 Then
                List(count) = val : count = count + 1
            End If
        End If
    End Sub
End Module
