' Scores how closely two strings match while tolerating typing errors, for matching address words.
' IsLossyCompare walks both strings from both ends, trims agreeing characters, charges fractional
' costs for swaps, extra, moved and substituted characters, and adds whatever is left over;
' numeric values go to IsLossyNumeric instead. LossyFind scores each word of an address this way,
' also against a QuickMap alias, and cuts the closest word out of the address when it is close
' enough. IsSubstringCompare gives a yes/no containment or shared-word test, using addToListTest
' and TITLE_LIST to drop titles and noise words. Option Compare Text makes every = and Select Case
' comparison here case-insensitive.
Option Compare Text

Module mod_LossyCompare
    ''' <summary>
    ''' Entries are wrapped in pipes so a lookup of "|WORD|" matches whole entries only; besides
    ''' titles the list holds AND, OR and ST, so those words are never kept as shared words.
    ''' </summary>
    Private Const TITLE_LIST As String = "|ADM|AMB|AND|ATTY|BR|CAPT|CDR|CEO|CIO|CMDR|CO|COL|CPL|DR|ENS|" &
                                         "FR|GEN|GOV|HON|JR|LT|M|MADAME|MADEMOISELLE|MAJ|MASTER|MESSERS|" &
                                         "MILE|MISS|MME|MMES|MONSIEUR|MR|MRS|MS|MSGR|OR|PRES|PROF|PVT|REP|" &
                                         "REV|SEC|SEN|SIR|SGT|SPEC|SR|ST|SUPT|TREAS|VP|"


    ''' <summary>
    ''' Peels matching leading and trailing characters, and treats an extra character at the front
    ''' of S1 as costing 1; any other mismatch returns Len(S1) as the full penalty. For "123" vs
    ''' "13": 1 matches, then 3 matches at the end, leaving "2" and "", so the result is 1.
    ''' </summary>
    Function IsLossyNumeric(S1 As String, s2 As String) As Integer
        Dim X1 As String
        Dim X2 As String
        Dim dif As Short
        X1 = S1
        X2 = s2
        dif = 0
        While Len(X1) > 0 AndAlso Len(X2) > 0
            If Left(X1, 1) = Left(X2, 1) Then
                X1 = RTrim(Mid(X1 & Space(1), 2))
                X2 = RTrim(Mid(X2 & Space(1), 2))
            Else
                If Right(X1, 1) = Right(X2, 1) Then
                    X1 = Left(X1, Len(X1) - 1)
                    X2 = Left(X2, Len(X2) - 1)
                Else
                    ' Only an extra character in S1 is tolerated; an extra character in s2 falls
                    ' through to the full-length return.
                    If Mid(X1 & Space(2), 2, 1) = Left(X2, 1) Then
                        X1 = RTrim(Mid(X1 & Space(1), 2))
                        dif = dif + 1
                    Else
                        Return Len(S1)
                    End If
                End If
            End If
        End While
        Return dif + Len(X1) + Len(X2)
    End Function

    ''' <summary>
    ''' Empty on either side counts as a match. Because both parameters are ByRef and passed on,
    ''' reaching IsSubstringCompare2 leaves the caller's variables trimmed and reduced to their last
    ''' word.
    ''' </summary>
    Function IsSubstringCompare(ByRef S1 As String, ByRef s2 As String) As Boolean
        'See if s1 is substring of s2 (or vice versa) - use compare2 to apply also to words of string
        If S1 = "" Or s2 = "" Then Return True
        If InStr(S1, s2, CompareMethod.Text) > 0 Or InStr(s2, S1, CompareMethod.Text) > 0 Then Return True
        Return IsSubstringCompare2(S1, s2)
    End Function

    Function IsSubstringCompare2(ByRef S1 As String, ByRef s2 As String) As Boolean
        'See if any of words in s1 separated by spaces in words in s2
        Dim List1(20) As String
        Dim List2(20) As String
        Dim count1 As Short
        Dim count2 As Short
        Dim inSpace As Short
        Dim i, j As Short
        Dim val_Renamed As String

        ' A blank-only input that passed the empty check in IsSubstringCompare still becomes ""
        ' here and counts as a match.
        S1 = Trim(S1)
        s2 = Trim(s2)
        If S1 = "" Or s2 = "" Then Return True
        count1 = 0
        count2 = 0
        inSpace = InStr(S1, " ", CompareMethod.Text)
        ' Each word before the last goes through addToListTest, which may drop it, so count1
        ' counts only kept words and the last word lands in slot count1.
        While (Len(S1) > 0 And inSpace > 0)
            val_Renamed = Trim(Left(S1, inSpace))
            addToListTest(List1, count1, val_Renamed)
            S1 = Trim(Mid(S1, inSpace + 1))
            inSpace = InStr(S1, " ", CompareMethod.Text)
            ' The array holds 21 slots; it is grown once count passes the last index so that slot
            ' count exists for the final word.
            If count1 > List1.Length - 1 Then ReDim Preserve List1(count1 + 1)
        End While
        ' The final word is stored without the stripping or title filtering done by addToListTest,
        ' but with the same pipe wrapping.
        List1(count1) = "|" & S1 & "|"
        inSpace = InStr(s2, " ", CompareMethod.Text)
        While (Len(s2) > 0 And inSpace > 0)
            val_Renamed = Trim(Left(s2, inSpace))
            addToListTest(List2, count2, val_Renamed)
            s2 = Trim(Mid(s2, inSpace + 1))
            inSpace = InStr(s2, " ", CompareMethod.Text)
            If count2 > List2.Length - 1 Then ReDim Preserve List2(count2 + 1)
        End While
        List2(count2) = "|" & s2 & "|"

        For i = 0 To count1
            For j = 0 To count2
                ' Pipes on both sides make this whole-word equality: "12 MAIN ST" and "MAIN
                ' STREET" match on |MAIN|.
                If List1(i) = List2(j) Then Return True
            Next j
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Returns 0 for equal strings and a larger score for more differences. Costs are 1.1 for a
    ''' swapped pair, 1 or 0.9 for an extra character, 0.2 for a character found further along, 0.5
    ''' for 0/O, 1 for one vowel replaced by another and 1.4 for any other substitution.
    ''' </summary>
    Function IsLossyCompare(S1 As String, s2 As String) As Single
        Dim X1 As String
        Dim X2 As String
        Dim DIFF As Single
        X1 = S1
        X2 = s2
        DIFF = 0
        If (String.IsNullOrWhiteSpace(S1) AndAlso String.IsNullOrWhiteSpace(s2)) OrElse (S1 = s2) Then Return 0
        ' Only s2 decides whether the numeric scoring is used.
        If modStandardUtils.IsDecimal(s2) Then Return IsLossyNumeric(S1, s2)
        While Len(X1) > 0 And Len(X2) > 0
            If Left(X1, 1) = Left(X2, 1) Then
                X1 = RTrim(Mid(X1 & Space(1), 2))
                X2 = RTrim(Mid(X2 & Space(1), 2))
            Else
                If Right(X1, 1) = Right(X2, 1) Then
                    X1 = Left(X1, Len(X1) - 1)
                    X2 = Left(X2, Len(X2) - 1)
                Else
                    ' Swapped neighbours: "MAIN" vs "MIAN" trims M and N, leaving "AI" and "IA",
                    ' which match crosswise and cost 1.1 in total.
                    If Mid(X2 & Space(2), 2, 1) = Left(X1, 1) And Mid(X1 & Space(2), 2, 1) = Left(X2, 1) Then
                        X1 = RTrim(Mid(X1 & Space(2), 3))
                        X2 = RTrim(Mid(X2 & Space(2), 3))
                        DIFF = DIFF + 1.1
                    Else
                        ' X2 has an extra leading character; a stray space costs 1 and any other
                        ' character 0.9.
                        If Mid(X2 & Space(2), 2, 1) = Left(X1, 1) Then
                            If Left(X2, 1) = Space(1) Then
                                DIFF = DIFF + 1
                            Else
                                DIFF = DIFF + 0.9
                            End If
                            X2 = RTrim(Mid(X2 & Space(1), 2))
                        Else
                            If Mid(X1 & Space(2), 2, 1) = Left(X2, 1) Then
                                If Left(X1, 1) = Space(1) Then
                                    DIFF = DIFF + 1
                                Else
                                    DIFF = DIFF + 0.9
                                End If
                                X1 = RTrim(Mid(X1 & Space(1), 2))
                            Else
                                Dim i As Short
                                ' The first character of X2 occurs later in X1, so that occurrence
                                ' is spliced out of X1 around position i and X2 advances, making a
                                ' moved letter cheap.
                                If InStr(X1, Left(X2, 1), CompareMethod.Text) > 0 Then
                                    i = InStr(X1, Left(X2, 1), CompareMethod.Text)
                                    X1 = Trim(Left(Space(1) & X1, i) & Mid(X1 & Space(1), i + 1))
                                    X2 = RTrim(Mid(X2 & Space(1), 2))
                                    DIFF = DIFF + 0.2
                                Else
                                    If InStr(X2, Left(X1, 1), CompareMethod.Text) > 0 Then
                                        i = InStr(X2, Left(X1, 1), CompareMethod.Text)
                                        X2 = Trim(Left(Space(1) & X2, i) & Mid(X2 & Space(1), i + 1))
                                        X1 = RTrim(Mid(X1 & Space(1), 2))
                                        DIFF = DIFF + 0.2
                                    Else
                                        ' "B0X" vs "BOX": B and X are trimmed, leaving "0" and
                                        ' "O", which cost 0.5.
                                        If Left(X1, 1) = "0" And Left(X2, 1) = "O" Then
                                            DIFF = DIFF + 0.5
                                        Else
                                            If Left(X1, 1) = "O" And Left(X2, 1) = "0" Then
                                                DIFF = DIFF + 0.5
                                            Else
                                                If IsVowelDifference(Left(X1, 1), Left(X2, 1)) Then
                                                    DIFF = DIFF + 1
                                                Else
                                                    DIFF = DIFF + 1.4
                                                End If
                                            End If
                                        End If
                                        X1 = RTrim(Mid(X1 & Space(1), 2))
                                        X2 = RTrim(Mid(X2 & Space(1), 2))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End While
        ' Each character left on either side costs 1: "MAIN" vs "MAINE" leaves "" and "E", giving
        ' 1.
        Return DIFF + Len(X1) + Len(X2)
    End Function

    ''' <summary>
    ''' True only when both characters are one of A, E, I, O, U or Y.
    ''' </summary>
    Function IsVowelDifference(C1 As String, C2 As String) As Boolean
        If InStr("AEIOUY", UCase(C1), CompareMethod.Text) = 0 Then Return False
        If InStr("AEIOUY", UCase(C2), CompareMethod.Text) = 0 Then Return False
        Return True
    End Function

    Function LossyFind(ByRef pAddress As String, ByRef pVal As String)
        Dim sFind As String = ""
        Dim X As String = ""
        Dim best As Single
        Dim temp As String
        Dim temp_best As Single
        Dim i As Short
        Dim stemp As Single

        temp = Trim(pAddress)
        best = 1.0
        While Len(temp) > 0
            ' i is the position just past the current word, so i - 1 is its length; i = 1 means a
            ' leading space from a doubled space, which is skipped.
            i = InStr(temp & " ", " ", CompareMethod.Text)
            If i <> 1 Then
                temp_best = IsLossyCompare(Trim(Left(temp, i)), pVal)
                ' Scores are divided by word length and must beat the current best strictly, so
                ' the first word with the lowest ratio wins. A word scoring its full length, as
                ' against an empty QuickMap result, never beats the starting 1.0.
                If temp_best / (i - 1) < best Then
                    'found better word
                    sFind = Trim(Left(temp, i))
                    best = temp_best / (i - 1)
                End If
                ' Also tries the abbreviation alias, so a word "AVE" can be found for pVal "AV".
                temp_best = IsLossyCompare(Trim(Left(temp, i)), QuickMap(pVal))
                If temp_best / (i - 1) < best Then
                    'found better word
                    sFind = Trim(Left(temp, i))
                    best = temp_best / (i - 1)
                End If
            End If
            'add current word
            X = X & Left(temp, i)
            temp = RTrim(Mid(temp & " ", i + 1))
        End While
        ' Finds the chosen word as a whole word by padding both the address and the word with
        ' spaces.
        i = InStr(" " & pAddress & " ", " " & sFind & " ", CompareMethod.Text)
        ' For "12 MAIN ST" with pVal "MAIN", "MAIN" scores 0 and i is 4, so pAddress becomes "12 "
        ' & " ST" and 0 is returned.
        If best <= 0.5 Then
            'if best compare uses more than half the compare string, assume true
            pAddress = LTrim(Left(" " & pAddress, i)) & RTrim(Mid(pAddress, i + Len(sFind) + 1))
            ' Int truncates: a best of 0.25 with a six-character pVal gives 1.
            stemp = Int(best * Len(pVal))
            Return stemp
        End If
        ' No word was close enough, so pAddress is left unchanged and the full length of pVal is
        ' returned.
        Return Len(pVal)
    End Function

    ''' <summary>
    ''' Returns an alternate spelling of a common street term, or "" when the term is not listed.
    ''' </summary>
    Function QuickMap(ByRef param As String) As String
        Select Case param
            Case "CH" : Return "CHEIN"
            Case "AV" : Return "AVE"
            Case "RUE" : Return "RD"
            Case "BOUL" : Return "BLVD"
            Case "OUET" : Return "W"
            Case "LANE" : Return "LN"
            Case "CRES" : Return "CR"
            Case "BP" : Return "CP"
            Case "STN" : Return "STATION"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Expands AVE and RD to full words and maps AVENUE, ROAD and BLVD to AV, RUE and BOUL; returns
    ''' "" otherwise.
    ''' </summary>
    Function QuickMap2(ByRef param As String) As String
        Select Case param
            Case "AVE" : Return "AVENUE"
            Case "RD" : Return "ROAD"
            Case "AVENUE" : Return "AV"
            Case "ROAD" : Return "RUE"
            Case "BLVD" : Return "BOUL"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Strips punctuation, skips single-character words and titles, and appends the rest in
    ''' pipe-wrapped form, advancing count.
    ''' </summary>
    Sub addToListTest(ByRef List() As String, ByRef count As Short, ByRef val_Renamed As String)
        val_Renamed = StringReplace(val_Renamed, ".", "")
        val_Renamed = StringReplace(val_Renamed, "-", "")
        val_Renamed = StringReplace(val_Renamed, "/", "")
        val_Renamed = StringReplace(val_Renamed, "\", "")
        val_Renamed = StringReplace(val_Renamed, "'", "")
        ' The length check runs after stripping, so "N." becomes "N" and is skipped.
        If Len(val_Renamed) = 1 Then Return
        val_Renamed = "|" & val_Renamed & "|"
        If InStr(TITLE_LIST, UCase(val_Renamed), CompareMethod.Text) > 0 Then Return
        List(count) = val_Renamed
        count = count + 1
    End Sub
End Module
