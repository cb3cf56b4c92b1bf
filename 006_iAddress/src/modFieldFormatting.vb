' Turns raw name and address text into cased output by cutting it into tokens and casing each one.
' AddressLineMixedCase and CityMixedCase call PCaps in a loop. Each call lowercases what is left,
' takes the first token up to a delimiter, cases it by the FieldFormattingOptions flags, and
' shortens the caller's string in place, so the loop ends when the string is empty. After each
' token, MapSimpleLowCase and, for address lines, CaseAddress are run again over the whole result
' built so far. The acronym arrays must be filled before PCaps runs with an acronym option set,
' because it calls UBound on them. Option Compare Text makes =, Select Case and InStr without a
' compare argument case-insensitive in this module.
Option Compare Text
Imports iAddress.Cls_AddressClass
Module modFieldFormatting
    Private Const PBTABLE_OFFENSIVEWORDS As String = "PBProfanity.pbdat"
    Private Const PBTABLE_MCMAC As String = "PBMac.pbdat"
    Private Const PBTABLE_ACCENTS As String = "PBAccents.pbdat"
    Private Const PBTABLE_CASING As String = "PBCasing.pbdat"
    Private Const PBTABLE_KEYWORDS As String = "keywords.txt"
    ''' <summary>
    ''' The list starts and ends with a pipe, so searching it for a name wrapped in pipes can only
    ''' match a whole entry.
    ''' </summary>
    Private Const ADDRESSONLY_FIELDS As String = "|ADD|ADD2|CITY|PROV|PC|"
    ''' <summary>
    ''' PCaps walks these three arrays from index 1 and treats each element as a pipe-separated
    ''' list. Entries at the same position in acronymFast, acronymFastUpper and acronymLong are read
    ''' as the same word, so their layouts must stay aligned.
    ''' </summary>
    Private acronymFast() As String
    Private acronymFastUpper() As String
    Private acronymLong() As String
    Private OffensiveSet As HashSet(Of String)
    Private KeywordSet As HashSet(Of String)

    Private MacTable As Dictionary(Of String, String)
    Private AccentTable As Dictionary(Of String, String)
    Private CasingTable As Dictionary(Of String, String)

    ''' <summary>
    ''' Builds a fresh options object: a fixed field list plus flags copied or inverted from the
    ''' correction options. Every acronym, business and French casing rule is switched off here.
    ''' </summary>
    Public Function LoadFieldFormattingOptionsFromCorrectionOptions(ByRef db As DBADO, ByRef caCorrectionOptions As CACorrectionOptions) As FieldFormattingOptions
        Dim options As New FieldFormattingOptions()
        With options
            .fieldsSelected = New List(Of String)({"FNAM", "LNAM", "NAME1", "NAME2", "NAME3", "ADD", "ADD2", "CITY", "PROV", "PC"})
            ' Name columns are dropped when the addlist table lacks them, while the five address
            ' fields are always kept.
            If db.DoesFieldExist("addlist", "FNAM") = False Then .fieldsSelected.Remove("FNAM")
            If db.DoesFieldExist("addlist", "LNAM") = False Then .fieldsSelected.Remove("LNAM")
            If db.DoesFieldExist("addlist", "NAME1") = False Then .fieldsSelected.Remove("NAME1")
            If db.DoesFieldExist("addlist", "NAME2") = False Then .fieldsSelected.Remove("NAME2")
            If db.DoesFieldExist("addlist", "NAME3") = False Then .fieldsSelected.Remove("NAME3")
            .doUpperLower = True
            ' allUpperCase and ruleCapitalization are set from the same flag, so exactly one of
            ' them is true; PCaps tests allUpperCase first.
            .allUpperCase = Not caCorrectionOptions.UpperLowerCase
            .allLowerCase = False
            .capitalizeFirst = False
            .ruleCapitalization = caCorrectionOptions.UpperLowerCase
            .upperLower_Business = False
            .upperLower_FrenchCaps = False
            .addressCasingRules = False
            .caseAcronyms = False
            .shortenAcronyms = False
            .lengthenAcronyms = False
            .removeAccents = Not caCorrectionOptions.UseAccents
            .spacePostalCodes = caCorrectionOptions.SpacePostalCode


        End With
        Return options
    End Function


    ''' <summary>
    ''' Lowercases French particles and street words in an already cased token, but only when
    ''' upperLower_FrenchCaps is on and neither all-upper nor all-lower casing is set.
    ''' </summary>
    Private Function DoFrenchCaps(ByRef formatOptions As FieldFormattingOptions, ByRef param As String) As String
        If formatOptions.upperLower_FrenchCaps = False Then DoFrenchCaps = param : Exit Function
        If formatOptions.allLowerCase = True Then DoFrenchCaps = param : Exit Function
        If formatOptions.allUpperCase = True Then DoFrenchCaps = param : Exit Function

        Dim v As String

        v = param
        ' Each case variant is replaced with its lowercase form as a whole word, so "De" becomes
        ' "de" while "Denis" is left alone.
        v = StringReplaceWholeWord(v, "De", "de")
        v = StringReplaceWholeWord(v, "DE", "de")
        v = StringReplaceWholeWord(v, "dE", "de")
        v = StringReplaceWholeWord(v, "Du", "du")
        v = StringReplaceWholeWord(v, "DU", "du")
        v = StringReplaceWholeWord(v, "dU", "du")
        v = StringReplaceWholeWord(v, "Le", "le")
        v = StringReplaceWholeWord(v, "LE", "le")
        v = StringReplaceWholeWord(v, "dE", "le")
        v = StringReplaceWholeWord(v, "DES", "des")
        v = StringReplaceWholeWord(v, "Des", "des")
        v = StringReplaceWholeWord(v, "DEs", "des")
        v = StringReplaceWholeWord(v, "dEs", "des")
        v = StringReplaceWholeWord(v, "dES", "des")
        v = StringReplaceWholeWord(v, "deS", "des")
        v = StringReplaceWholeWord(v, "DEs", "des")
        v = StringReplaceWholeWord(v, "DeS", "des")

        v = StringReplaceWholeWord(v, "AV", "av")
        v = StringReplaceWholeWord(v, "Av", "av")
        v = StringReplaceWholeWord(v, "aV", "av")

        v = StringReplaceWholeWord(v, "RUE", "rue")
        v = StringReplaceWholeWord(v, "RuE", "rue")
        v = StringReplaceWholeWord(v, "RUe", "rue")
        v = StringReplaceWholeWord(v, "rUE", "rue")
        v = StringReplaceWholeWord(v, "ruE", "rue")
        v = StringReplaceWholeWord(v, "rUe", "rue")
        v = StringReplaceWholeWord(v, "Rue", "rue")


        ' The trimmed result is found in the original case-insensitively and spliced back in
        ' place, which keeps the original outer spaces. Example: " DE " gives v = "de", found at
        ' 2, and the result is " " & "de" & " ".
        v = Trim(v) ' avoid the trimming at the end at the calling function
        DoFrenchCaps = Mid(param, 1, InStr(1, param, v, vbTextCompare) - 1) + v + _
        Mid(param, InStr(1, param, v, vbTextCompare) + Len(v))

    End Function


    ''' <summary>
    ''' Returns the cased first token of param and removes that token from param (ByRef), so callers
    ''' loop until param is empty. first is true only for the first token of a line and only matters
    ''' for the two-letter business rule.
    ''' </summary>
    Public Function PCaps(ByRef formatOptions As FieldFormattingOptions, ByRef param As String, ByRef first As Boolean) As String
        Dim x As Integer, a As Integer
        Dim posSpace As Boolean
        Dim allConsonants As Boolean, isPrefix As Boolean
        Dim mac As String

        'Find the substring to pass to mixed case
        x = 0
        a = 0
        param = LCase(param)
        ' x becomes the position of the earliest delimiter among space - & . , / \ (, or Len + 1
        ' when there is none. For "st. john", x = 3.
        x = Len(param) + 1
        If InStr(param, " ", vbTextCompare) > 0 Then x = InStr(param, " ", vbTextCompare)
        a = InStr(param, "-", vbTextCompare)
        If (a < x And a > 0) Then x = a
        a = InStr(param, "&", vbTextCompare)
        If (a < x And a > 0) Then x = a
        a = InStr(param, ".", vbTextCompare)
        If (a < x And a > 0) Then x = a
        a = InStr(param, ",", vbTextCompare)
        If (a < x And a > 0) Then x = a
        a = InStr(param, "/", vbTextCompare)
        If (a < x And a > 0) Then x = a
        a = InStr(param, "\", vbTextCompare)
        If (a < x And a > 0) Then x = a
        a = InStr(param, "(", vbTextCompare)
        If (a < x And a > 0) Then x = a
        posSpace = False

        a = InStr(param, " ", vbTextCompare)
        posSpace = False
        ' posSpace is set when the first space sits at the delimiter or right after it, e.g. "st.
        ' john" has a space at 4 = x + 1. A single space is then added back after the trimmed
        ' token.
        If (a <= (x + 1) And a > 0) Then posSpace = True
        ' mac is the token up to the delimiter, uppercased with periods removed and wrapped in
        ' pipes, e.g. "|ST|". This lets it match a whole entry in the pipe lists.
        mac = "|" & Replace(Left(param, x - 1).Trim().ToUpper(), ".", "") & "|"

        Dim i As Integer, shortWord As String, longWord As String, w() As String, k As Integer, wordLen As Integer
        ' Searches the whole uppercased text, not just the first token, for any long form bounded
        ' by spaces. It returns the text before the match plus the short form at the same list
        ' position, and leaves the text after the match in param.
        If formatOptions.shortenAcronyms Then
            Dim ctrim As String
            ctrim = ("" & " " & UCase(param) & " ")
            For i = 1 To UBound(acronymLong)
                w = Split(acronymLong(i), "|")
                For k = 1 To UBound(w)
                    a = InStr(ctrim, " " & w(k).Trim().ToUpper() & " ", vbTextCompare)
                    If a > 0 And w(k) <> "" Then
                        wordLen = Len(w(k))
                        w = Split(acronymFast(i), "|")
                        shortWord = (Left(param, a - 1)) & w(k) & IIf(posSpace, " ", "").ToString
                        param = Trim(Mid(param & " ", (a + wordLen)))
                        Return shortWord
                    End If
                Next
            Next
        ElseIf formatOptions.lengthenAcronyms Then
            ' Finds which entry mac hits by stripping entries from both lists in step until the
            ' match offset is used up. Example: "|ST|AVE|" with mac "|AVE|" gives a = 4, and two
            ' strips reach a = 0. The long form is then read up to the next pipe.
            For i = 1 To UBound(acronymFast)
                a = InStr(acronymFastUpper(i), mac, vbTextCompare)
                If a > 0 Then
                    shortWord = acronymFast(i)
                    longWord = acronymLong(i)
                    Do While a > 0
                        k = InStr(shortWord, "|", vbTextCompare)
                        shortWord = Mid(shortWord, (k + 1))
                        a = a - k
                        k = InStr(longWord, "|", vbTextCompare)
                        longWord = Mid(longWord, (k + 1))
                    Loop
                    k = InStr(longWord, "|", vbTextCompare)
                    shortWord = Left(longWord, (k - 1)) & IIf(posSpace, " ", "").ToString
                    param = Trim(Mid(param & " ", (x + 1)))
                    Return shortWord
                End If
            Next
        End If

        If formatOptions.caseAcronyms Then
            For i = 1 To UBound(acronymFast)
                a = InStr(acronymFastUpper(i), mac, vbTextCompare)
                If a > 0 Then
                    ' Takes the stored spelling of the matched entry from acronymFast, then adds
                    ' the delimiter character. Trim drops the delimiter when it is a space.
                    shortWord = Trim(Mid(acronymFast(i), (a + 1), Len(mac) - 2) & Mid(param, x, 1)) & IIf(posSpace, " ", "").ToString
                    param = Trim(Mid(param & " ", (x + 1)))
                    Return shortWord
                End If
            Next
        End If

        'look for apostroples
        a = InStr(param, "'", vbTextCompare)
        ' An apostrophe before the delimiter normally ends the token there, so "o'brien" yields
        ' "O'" and then "Brien". An 's or 'm followed by a space stays inside the word.
        If (a < x And a > 0) Then
            If (a <> InStr(param & " ", "'s ", vbTextCompare) And a <> InStr(param & " ", "'m ", vbTextCompare)) Then
                ' With rule casing, a leading l' or d' is returned in lowercase on its own.
                ' "d'arcy" gives "d'" and leaves "arcy" for the next call.
                If (formatOptions.ruleCapitalization And a = 2 And (UCase(Left(param, 1)) = "L" Or UCase(Left(param, 1)) = "D")) Then
                    shortWord = Trim(LCase(Left(param, 2))) & IIf(Mid(param, 3, 1) = " ", " ", "").ToString
                    param = Trim(Mid(param & " ", (a + 1)))
                    Return shortWord
                Else
                    x = a
                End If
            ElseIf ((a + 2) < Len(param) And Mid(param, a + 2, 1) <> " ") Then
                x = a
            End If
        End If

        ' A backtick is handled like the apostrophe, except that the possessive check has no
        ' trailing space.
        a = InStr(param, "`", vbTextCompare)
        If (a < x And a > 0) Then
            If (a <> InStr(param, "`s", vbTextCompare)) Then
                x = a
            ElseIf ((a + 2) < Len(param) And Mid(param, a + 2, 1) <> " ") Then
                x = a
            End If
        End If

        ' mac and posSpace are recomputed because the apostrophe checks may have moved x.
        mac = "|" & Replace(Left(param, x - 1).Trim().ToUpper(), ".", "") & "|"

        a = InStr(param, " ", vbTextCompare)
        posSpace = False
        If (a <= (x + 1) And a > 0) Then posSpace = True

        ' The Mid length x - 1 covers positions 2 to x, so a non-space delimiter stays attached to
        ' the token, e.g. "smith-jones" gives "Smith-" and then "Jones".
        If formatOptions.capitalizeFirst Then
            shortWord = Left(param, 1).ToUpper() & Mid(param & " ", 2, (x - 1)).Trim() & IIf(posSpace, " ", "").ToString
            param = Mid(param & " ", (x + 1)).Trim()
            Return shortWord
        End If

        If formatOptions.allUpperCase Then
            shortWord = Left(param, x).Trim().ToUpper() & IIf(posSpace, " ", "").ToString
            param = Mid(param & " ", (x + 1)).Trim()
            Return shortWord
        End If

        If formatOptions.allLowerCase Then
            shortWord = Trim(LCase(Left(param, x))) & IIf(posSpace, " ", "").ToString
            param = Mid(param & " ", (x + 1)).Trim()
            Return shortWord
        End If

        If formatOptions.ruleCapitalization Then
            ' Business acronyms such as "ceo" are fully uppercased. Street and title abbreviations
            ' below only get their first letter raised.
            If InStr("|AAA|DBA|CAA|CAW|CEO|CIBC|CFO|CIO|COO|CSIS|IMF|IT|", mac) > 0 Then
                shortWord = Left(param, x).ToUpper() & IIf(posSpace, " ", "").ToString
                param = Mid(param, (x + 1)).Trim() 'C.M.A. business acronyms
                Return shortWord
            End If

            If InStr("|BLVD|BSMT|CH|CNTR|CRT|CSC|CT|CTR|DR|GDNS|HTS|LN|MR|MRS|MS|PK|PL|PT|PVT|RD|SQ|ST|STN|TRL|TWP|", mac) > 0 Then
                shortWord = Left(param, 1).Trim().ToUpper() & Mid(param, 2, (x - 1)).Trim() & IIf(posSpace, " ", "").ToString
                param = Mid(param, (x + 1)).Trim()
                Return shortWord
            End If
            If formatOptions.upperLower_Business Then
                ' A two-letter token (x = 3 at the end of the text or before a space) is
                ' uppercased, unless it is a short word such as "of" appearing after the first
                ' token.
                If ((x = 2 Or x = 3) And Left(param, x).Trim.Length = 2) AndAlso (first Or InStr("|AN|AT|IN|IT|OF|ON|TO|", mac) = 0) Then
                    shortWord = UCase$(Left$(param, 2)) & IIf(posSpace, " ", "").ToString
                    param = Trim(Mid(param, (x + 1)))
                    Return shortWord
                End If
                ' The check covers positions 1 to x, including the delimiter. Because IsVowel
                ' counts y, a token like "cbc" is uppercased but "gym" is not.
                allConsonants = True
                For i = 1 To x
                    allConsonants = allConsonants And Not IsVowel(Mid(param, i, 1)) And Not IsDecimal(Mid(param, i, 1))
                    If Not allConsonants Then Exit For
                Next i
            Else
                allConsonants = False
            End If

            If allConsonants Then
                shortWord = Left(param, x).Trim().ToUpper() & IIf(posSpace, " ", "").ToString
                param = Mid(param, (x + 1)).Trim()
                Return shortWord
            End If
            If (x > 3) Then
                ' Example: "mcdonald st" gives "McDonald " and leaves "st". When the third letter
                ' is h or a vowel, the word falls through to plain casing, e.g. "Mchugh".
                If (Left(param, 2) = "mc") Then
                    isPrefix = ((Mid(param, 3, 1) <> "h") And Not IsVowel(Mid(param, 3, 1)))
                    If isPrefix Then
                        mac = Trim("Mc" & UCase(Mid(param, 3, 1)) & Mid(param & " ", 4, (x - 3))) & IIf(posSpace, " ", "").ToString
                        param = Trim(Mid(param & " ", (x + 1)))
                        Return mac
                    End If
                End If
            End If
            If (x > 4) Then
                ' "mac" needs x > 4 and a consonant other than h in position 4, so "macdonald"
                ' gives "MacDonald" while "mace" stays "Mace".
                If (Left(param, 3) = "mac") Then
                    isPrefix = ((Mid(param, 4, 1) <> "h") And Len(param) > 4 And Not IsVowel(Mid(param, 4, 1)))
                    If isPrefix Then
                        mac = Trim("Mac" & UCase(Mid(param, 4, 1)) & Mid(param & " ", 5, (x - 4))) & IIf(posSpace, " ", "").ToString
                        param = Trim(Mid(param & " ", (x + 1)))
                        Return mac
                    End If
                End If
            End If
        End If
        ' Default casing: only the first letter is raised, since param was lowercased on entry.
        shortWord = Left(param, 1).ToUpper() & Mid(param & " ", 2, (x - 1)).Trim() & IIf(posSpace, " ", "").ToString
        param = Mid(param & " ", (x + 1)).Trim()
        Return shortWord
    End Function

    ''' <summary>
    ''' Only ever uppercases. A character is raised when the one before it is a digit, a hyphen or a
    ''' space and the one after it is a space. The first character is never changed.
    ''' </summary>
    Private Function MapSimpleLowCase(param As String) As String
        'replicate VB4 mixed case function here to avoid compatibility issues from VB5,6
        Dim v As String, vOut As String
        Dim i As Integer
        Dim spaceEnd As Boolean
        Dim x As String, y As String

        ' A single trailing space is kept, but only for inputs longer than one character, so the
        ' next token can be appended with its separator.
        If Len(param) > 1 Then
            If Right(param, 1) = " " Then
                spaceEnd = True
            Else
                spaceEnd = False
            End If
        End If
        param = param & " "
        v = Mid(param, 1, 1)
        For i = 2 To (Len(param) - 1)
            x = Mid(param, i, 1)
            y = Mid(param, (i - 1), 1)
            ' The appended space lets the last character pass the "next is space" test. Example:
            ' "12a st" gives "12A st", and "unit b" gives "unit B".
            If (IsNumeric(y) Or y = "-" Or y = " ") AndAlso Mid(param, (i + 1), 1) = " " Then
                x = UCase(x)
            End If
            v = v & x
        Next i

        If spaceEnd Then
            vOut = Trim(v) & " "
        Else
            vOut = Trim(v)
        End If
        Return vOut
    End Function

    ''' <summary>
    ''' Returns inputs of length 0 or 1 unchanged. Otherwise it fixes address words as whole words
    ''' and keeps one trailing space when the input had one.
    ''' </summary>
    Private Function CaseAddress(param As String, ByRef isEnglish As Boolean) As String
        Dim spaceEnd As Boolean

        If Len(param) > 1 Then
            If Right(param, 1) = " " Then
                spaceEnd = True
            Else
                spaceEnd = False
            End If
        Else
            Return param
        End If

        ' French street words are lowered only for non-English text in CA_DB mode.
        ' AddressLineMixedCase always passes True, so that caller skips this branch.
        If isEnglish = False And ImpFile.currentCountryMode = "CA_DB" Then
            param = StringReplaceWholeWord(param, "Av", "av")
            param = StringReplaceWholeWord(param, "De", "de")
            param = StringReplaceWholeWord(param, "La", "la")
            param = StringReplaceWholeWord(param, "Rue", "rue")
            param = StringReplaceWholeWord(param, "Des", "des")
            param = StringReplaceWholeWord(param, "Aux", "aux")
            param = StringReplaceWholeWord(param, "Boul", "boul")
            param = StringReplaceWholeWord(param, "A La", "a la")
            param = StringReplaceWholeWord(param, "De La", "de la")
            param = StringReplaceWholeWord(param, "Chemin", "chemin")

            'pc-2760, CP Wrong capitalization on Boul
            param = StringReplaceWholeWord(param, "Boulevard", "boulevard")
        End If

        'pc-2584, make sure to call all the functions with whereever NE/SE/NW/SW might appear
        param = StringReplaceWholeWord(param, "Ne", "NE")
        param = StringReplaceWholeWord(param, "Nw", "NW")
        param = StringReplaceWholeWord(param, "No", "NO")

        param = StringReplaceWholeWord(param, "Se", "SE")
        param = StringReplaceWholeWord(param, "Sw", "SW")
        param = StringReplaceWholeWord(param, "So", "SO")

        ' Postal delivery abbreviations are uppercased as whole words, in the same way as the
        ' compass directions above.
        param = StringReplaceWholeWord(param, "Gd", "GD")
        param = StringReplaceWholeWord(param, "Cp", "CP")
        param = StringReplaceWholeWord(param, "Rr", "RR")
        param = StringReplaceWholeWord(param, "Pr", "PR")
        param = StringReplaceWholeWord(param, "Ss", "SS")
        param = StringReplaceWholeWord(param, "Rpo", "RPO")

        'pc-4886
        param = StringReplaceWholeWord(param, "N.E.", "NE")
        param = StringReplaceWholeWord(param, "N.W.", "NW")
        param = StringReplaceWholeWord(param, "N.O.", "NO")
        param = StringReplaceWholeWord(param, "S.E.", "SE")
        param = StringReplaceWholeWord(param, "S.W.", "SW")
        param = StringReplaceWholeWord(param, "S.O.", "SO")

        'pc-4308, P.O BOX/ P.O. BOX is incorrectly capitalized.
        param = StringReplaceWholeWord(param, "Po Box", "PO Box")
        param = StringReplaceWholeWord(param, "P.O Box", "PO Box")
        param = StringReplaceWholeWord(param, "P.O. Box", "PO Box")

        ' The trailing space is kept so that the caller's next token stays separated.
        If spaceEnd = True Then
            CaseAddress = Trim(param) & " "
        Else
            CaseAddress = Trim(param)
        End If
    End Function

    ''' <summary>
    ''' Known province codes are uppercased, including any spaces the value carries; anything else
    ''' is returned unchanged.
    ''' </summary>
    Private Function CaseProvinceCode(param As String) As String
        'enforces proper case style for provinces
        Select Case param.Trim().ToUpper()
            Case "ON", "QC", "BC", "AB", "SK", "MB", "PE", "NB", "NS", "NL", _
            "PQ", "YT", "NU", "NT"
                CaseProvinceCode = UCase(param)
            Case "ONT", "NF", "PEI", "NWT", "P.E.I."
                CaseProvinceCode = UCase(param)
            Case Else
                CaseProvinceCode = param
        End Select
    End Function

    ''' <summary>
    ''' y counts as a vowel. Under Option Compare Text the lowercase tests alone would already match
    ''' capitals.
    ''' </summary>
    Private Function IsVowel(ByRef param As String) As Boolean
        IsVowel = (param = "a" Or param = "e" Or param = "i" Or param = "o" Or param = "u" Or param = "y" Or _
                  param = "A" Or param = "E" Or param = "I" Or param = "O" Or param = "U" Or param = "Y")
    End Function

    ''' <summary>
    ''' Consumes inVal through PCaps, so the caller's variable is empty afterwards. The whole result
    ''' built so far is recased after each token.
    ''' </summary>
    Function AddressLineMixedCase(ByRef formatOptions As FieldFormattingOptions, ByRef inVal As String, ByRef bFrenchCaps As Boolean) As String
        Dim b As String, First As Boolean

        b = ""
        First = True
        While (Len(inVal) > 0)
            If bFrenchCaps Then
                b = b & DoFrenchCaps(formatOptions, PCaps(formatOptions, inVal, First))
            Else
                b = b & PCaps(formatOptions, inVal, First)
            End If
            ' Running both passes over the whole result after each token means earlier words are
            ' checked again once later text is joined on.
            b = MapSimpleLowCase(b)
            b = CaseAddress(b, True)
            First = False
        End While

        'Trap of f scope isuues
        If String.IsNullOrWhiteSpace(b) Then
            AddressLineMixedCase = inVal
        Else
            AddressLineMixedCase = b
        End If

    End Function

    ''' <summary>
    ''' Same token loop as AddressLineMixedCase, without the French pass or CaseAddress. first is
    ''' always False, so two-letter small words are never uppercased.
    ''' </summary>
    Function CityMixedCase(ByRef formatOptions As FieldFormattingOptions, ByRef inVal As String) As String
        Dim b As String

        b = ""
        While (Len(inVal) > 0)
            ' inVal is shortened by each PCaps call, which is what ends the loop.
            b = b & PCaps(formatOptions, inVal, False)
            b = MapSimpleLowCase(b)
        End While

        'Trap of f scope isuues
        If String.IsNullOrWhiteSpace(b) Then
            CityMixedCase = inVal
        Else
            CityMixedCase = b
        End If

    End Function

End Module
