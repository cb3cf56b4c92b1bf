' Recases chosen columns of the ImpFile.Rstemp recordset record by record, as set by this form's
' option buttons and check boxes. RunFormatting, or CaseStreetComponents (which forces rule
' capitalisation on street fields), feeds each field value to PCaps. PCaps lowercases the value,
' peels off one word per call through its ByRef argument and returns that word recased, so callers
' loop until the string is empty and append the pieces. Each piece then passes through
' DoFrenchCaps, and Canadian address fields also pass through MapSimpleLowCase and CaseAddress,
' before the result is written back and the record updated. LoadCaseAcronym must run before PCaps
' because it fills the three aligned acronym arrays that the acronym options search. Option
' Compare Text makes every = and <> between strings in this file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Text

Friend Class FormFieldFormatting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chunks of short forms from the acronym tables. Each chunk is a string that starts with "|"
    ''' and ends every entry with "|". Index 0 is an empty placeholder, so every search loop starts
    ''' at 1.
    ''' </summary>
    Private acronymFast As String()
    ''' <summary>
    ''' The same chunks as acronymFast in upper case. They are searched with "|WORD|" keys, so a hit
    ''' lines up character for character with acronymFast.
    ''' </summary>
    Private acronymFastUpper As String()
    ''' <summary>
    ''' Long forms in the same order as acronymFast: entry n of chunk i here expands entry n of
    ''' chunk i there. PCaps relies on this when it walks both strings in step.
    ''' </summary>
    Private acronymLong As String()

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Treats y as a vowel too. Because Option Compare Text makes = case-insensitive, either case
    ''' of a letter matches. Callers pass one character taken with Mid.
    ''' </summary>
    Private Function IsVowel(ByRef param As String) As Boolean

        IsVowel = (param = "a" Or param = "e" Or param = "i" Or _
                   param = "o" Or param = "u" Or param = "y" Or param = "A" _
                   Or param = "E" Or param = "I" Or param = "O" Or param = "U" Or param = "Y")

    End Function
    '----------------------------------------------------------------------------------------------------

    Function PCaps(ByRef param As String, ByRef first As Boolean, ByRef ruleCap As Boolean) As String

        ' Consumes one word from the front of param per call. param is lowercased, the word and
        ' its delimiter are cut off, and param keeps the trimmed rest, so callers loop while param
        ' is not empty. The returned piece gets a trailing space only when a space follows the
        ' word, which keeps words apart once the pieces are joined. first marks the first word of
        ' a value, ruleCap enables the rule block, and the acronym and case options are read
        ' straight from the form.
        Dim spacePos As Integer
        Dim nextWord As Boolean
        Dim Pos As Integer


        param = LCase(param)

        '*** look for next boundery in string
        spacePos = param.Length + 1
        ' spacePos ends as the 1-based position of the earliest delimiter among space, hyphen,
        ' ampersand, period, comma, slash, backslash and opening parenthesis, or Len+1 when there
        ' is none. For example, "st-jean baptiste" gives 3 for the hyphen.
        If InStr(param, " ", CompareMethod.Text) > 0 Then
            spacePos = InStr(param, " ", CompareMethod.Text)
        End If
        Pos = InStr(param, "-", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, "&", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, ".", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, ",", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, "/", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, "\", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, "(", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            spacePos = Pos
        End If
        Pos = InStr(param, " ", CompareMethod.Text)
        nextWord = False
        ' nextWord is set when the first space lies at or right after the delimiter. In "n. main"
        ' the period is at 2 and the space at 3, so the piece "N." gets a space. In "st-jean" no
        ' space follows, so "St-" is returned without one.
        If Pos <= (spacePos + 1) And Pos > 0 Then
            nextWord = True
        End If

        '*** looking for an acronym
        Dim fuparam As String = "|" & Replace(Strings.Left(param, spacePos - 1).Trim.ToUpper, ".", "") & "|"

        ' fuparam, built above, is the word before the delimiter, upper-cased, with periods
        ' removed and wrapped in pipes, such as "|IBM|" for "ibm corp". The pipes make matches
        ' whole-entry only, so "|IB|" cannot hit inside "|IBM|". The shorten branch instead
        ' compares complete long forms, which may span several words, with the start of the value.
        If optShortenAcrony.Checked Then
            ' Padding with spaces lets " LONG FORM " match only as a complete leading run of
            ' words; only a match at position 1 is used.
            Dim spaceParam As String = " " & param.ToUpper & " "
            For i As Integer = 1 To acronymLong.Length - 1
                Dim words As String() = Split(acronymLong(i), "|")
                ' Split index 0 is the empty piece before a chunk's leading pipe, and the last
                ' piece is empty after its trailing pipe, hence k from 1 and the words(k) <> ""
                ' test.
                For k As Integer = 1 To words.Length - 1
                    Pos = InStr(spaceParam, " " & words(k).Trim.ToUpper & " ", CompareMethod.Text)
                    If Pos = 1 And words(k) <> "" Then
                        Dim lenReplace As Integer = Len(words(k))
                        ' The same index k in the short-form chunk gives the matching abbreviation
                        ' in its stored case. With a long entry "Avenue Road" (11 characters) and
                        ' param "avenue road north", the short entry plus a space is returned and
                        ' param becomes "north".
                        words = Split(acronymFast(i), "|")
                        PCaps = Strings.Left(param, Pos - 1) & words(k) & If(nextWord, " ", "")
                        param = Trim(Mid(param & " ", Pos + lenReplace))
                        Exit Function
                    End If
                Next
            Next
        ElseIf optLenAcrony.Checked Then
            ' Lengthen option: the first chunk containing fuparam wins. LoadCaseAcronym sorts user
            ' entries before built-in ones with the same short form, so a user expansion is found
            ' first.
            For i As Integer = 1 To acronymFast.Length - 1
                Pos = InStr(acronymFastUpper(i), fuparam, CompareMethod.Text)
                If Pos > 0 Then
                    Dim [short] As String = acronymFast(i)
                    Dim [long] As String = acronymLong(i)
                    ' Each pass strips one entry from the front of both strings until Pos reaches
                    ' 0, leaving [long] starting at the aligned expansion. For [short]
                    ' "|AB|CD|EF|" and fuparam "|CD|", Pos is 4. The first pass removes the
                    ' leading pipe (Pos 3), the second removes "AB|" (Pos 0), and [long] loses the
                    ' pipe and its first entry in step.
                    While Pos > 0
                        Dim offsetToNextAcro As Integer = InStr([short], "|", CompareMethod.Text)
                        [short] = Mid([short], offsetToNextAcro + 1)
                        Pos -= offsetToNextAcro

                        Dim offsetToNextAcro2 As Integer = InStr([long], "|", CompareMethod.Text)
                        [long] = Mid([long], offsetToNextAcro2 + 1)
                    End While
                    ' The expansion runs up to the next pipe. param then skips the abbreviation
                    ' and its delimiter, so the delimiter itself is not output.
                    Dim offsetToNextAcro3 As Integer = InStr([long], "|", CompareMethod.Text)
                    PCaps = Strings.Left([long], offsetToNextAcro3 - 1) & If(nextWord, " ", "")
                    param = Trim(Mid(param & " ", spacePos + 1))
                    Exit Function
                End If

            Next
        End If

        ' Case-acronym option: restores the stored case of a known short form. For "ibm corp",
        ' spacePos is 4 and fuparam "|IBM|". Mid takes the 3 characters after the hit's leading
        ' pipe in acronymFast, and the delimiter at 4 is appended and trimmed off as a space. The
        ' result is "IBM " and param becomes "corp".
        If chkCaseAcrony.CheckState = CheckState.Checked Then
            For i As Integer = 1 To acronymFast.Length - 1
                Pos = InStr(acronymFastUpper(i), fuparam, CompareMethod.Text)

                If Pos > 0 Then
                    PCaps = Trim(Mid(acronymFast(i), Pos + 1, Len(fuparam) - 2) & Mid(param, spacePos, 1)) & If(nextWord, " ", "")
                    param = Trim(Mid(param & " ", spacePos + 1))
                    Exit Function
                End If
            Next
        End If


        '*** carve out words that follow apostrophes
        Pos = InStr(param, "'", CompareMethod.Text)
        ' An apostrophe before the delimiter splits the word so the part after it is capitalised
        ' on the next call. For example, "o'brien" returns "O'" and leaves "brien". An apostrophe
        ' followed by "s " or "m " keeps the word whole, as in "john's".
        If Pos < spacePos And Pos > 0 Then
            If Not (Pos = InStr(param & " ", "'s ", CompareMethod.Text)) And Not (Pos = InStr(param & " ", "'m ", CompareMethod.Text)) Then
                ' Rule capitalisation keeps the elided l' and d' lowercase. "l'eglise" returns
                ' "l'" and leaves "eglise", which the next call capitalises.
                If optRuleCapital.Checked And Pos = 2 And (Strings.Left(param, 1).ToUpper = "L" Or Strings.Left(param, 1).ToUpper = "D") Then
                    PCaps = Trim(LCase(Strings.Left(param, 2))) & If(Mid(param, 3, 1) = " ", " ", "")
                    param = Trim(Mid(param & " ", Pos + 1))
                    Exit Function
                Else
                    spacePos = Pos
                End If
            ElseIf Pos + 2 < Len(param) And Mid(param, Pos + 2, 1) <> " " Then
                spacePos = Pos
            End If
        End If
        ' A backtick splits the word the same way, except before an s that ends the word.
        ' "o`sullivan" splits because u follows the s, while "john`s co" stays whole.
        Pos = InStr(param, "`", CompareMethod.Text)
        If Pos < spacePos And Pos > 0 Then
            If Pos <> InStr(param, "`s", CompareMethod.Text) Then
                spacePos = Pos
            ElseIf Pos + 2 < Len(param) And Mid(param, Pos + 2, 1) <> " " Then
                spacePos = Pos
            End If
        End If

        '*** look for next boundery in string
        fuparam = "|" & Replace(Strings.Left(param, spacePos - 1).Trim.ToUpper, ".", "") & "|"
        ' fuparam, rebuilt above, and nextWord are recomputed because the apostrophe handling may
        ' have moved spacePos.
        Pos = InStr(param, " ", CompareMethod.Text)
        nextWord = False
        If Pos <= (spacePos + 1) And Pos > 0 Then
            nextWord = True
        End If

        ' The first three modes take the word together with its delimiter, so first-letter
        ' capitalisation on "st-jean" returns "St-" and leaves "jean".
        If optFirstCapital.Checked Then
            PCaps = Strings.Left(param, 1).ToUpper & Mid(param & " ", 2, spacePos - 1).Trim & If(nextWord, " ", "")
            param = Mid(param & " ", spacePos + 1).Trim
        ElseIf optUpperCase.Checked Then
            PCaps = Strings.Left(param, spacePos).Trim.ToUpper & If(nextWord, " ", "")
            param = Mid(param & " ", spacePos + 1).Trim
        ElseIf optLowerCase.Checked Then
            PCaps = Trim(LCase(Strings.Left(param, spacePos))) & If(nextWord, " ", "")
            param = Mid(param & " ", spacePos + 1).Trim
        Else
            '*** implement rule capitalization
            If ruleCap Then
                ' Whole words in this list are upper-cased along with their delimiter.
                If InStr("|AAA|DBA|CAA|CAW|CEO|CIBC|CFO|CIO|COO|CSIS|IMF|IT|", fuparam, CompareMethod.Text) > 0 Then
                    PCaps = Strings.Left(param, spacePos).ToUpper & If(nextWord, " ", "")
                    param = Mid(param, spacePos + 1).Trim
                    Exit Function
                End If
                ' These abbreviations keep first-letter case, so "st" becomes "St". Returning here
                ' stops the later consonant test from upper-casing them as vowel-less words.
                If InStr("|BLVD|BSMT|CH|CNTR|CRT|CSC|CT|CTR|DR|GDNS|HTS|LN|MR|MRS|MS|PK|PL|PT|PVT|RD|SQ|ST|STN|TRL|TWP|", fuparam, CompareMethod.Text) > 0 Then
                    PCaps = Strings.Left(param, 1).Trim.ToUpper & Mid(param, 2, spacePos - 1).Trim & If(nextWord, " ", "")
                    param = Mid(param, spacePos + 1).Trim
                    Exit Function
                End If

                ' Business mode upper-cases short words. spacePos 3 is a two-letter word, so "ab
                ' corp" becomes "AB Corp". spacePos 2 is one letter with a non-space delimiter, as
                ' in "a.". AN, AT, IN, IT, OF, ON and TO are exempt unless they open the value.
                If optBusiness.Checked AndAlso (spacePos = 2 Or spacePos = 3) And Strings.Left(param, spacePos).Trim.Length = 2 AndAlso (first Or InStr("|AN|AT|IN|IT|OF|ON|TO|", fuparam, CompareMethod.Text) = 0) Then
                    PCaps = UCase(Strings.Left(param, 2)) & (If(nextWord, " ", ""))
                    param = Trim(Mid(param, spacePos + 1))
                    Exit Function
                End If

                ' Outside person mode, a word is upper-cased as an abbreviation when none of its
                ' characters, up to and including the delimiter, is a vowel (y counts) or passes
                ' IsDecimal. For example, "bmw" becomes "BMW"; person mode skips the test.
                Dim allCon As Boolean
                If optPerson.Checked Then
                    allCon = False
                Else
                    allCon = True
                    For i As Integer = 1 To spacePos
                        allCon = allCon And Not IsVowel(Mid(param, i, 1)) And Not IsDecimal(Mid(param, i, 1))
                        If Not allCon Then Exit For
                    Next
                End If

                '*** no vowel on a name
                If allCon Then
                    PCaps = Strings.Left(param, spacePos).Trim.ToUpper & If(nextWord, " ", "")
                    param = Mid(param, spacePos + 1).Trim
                    Exit Function
                End If

                ' Mc prefix on a word of at least three letters: "mcdonald" becomes "McDonald".
                ' "mchugh" and words whose third letter is a vowel fall through.
                If spacePos > 3 AndAlso Strings.Left(param, 2) = "mc" AndAlso Mid(param, 3, 1) <> "h" And Not IsVowel(Mid(param, 3, 1)) Then
                    PCaps = Trim("Mc" & Mid(param, 3, 1).ToUpper & Mid(param & " ", 4, spacePos - 3)) & If(nextWord, " ", "")
                    param = Trim(Mid(param & " ", spacePos + 1))
                    Exit Function
                End If

                ' Mac prefix with the same exclusions: "macdonald" becomes "MacDonald", while
                ' "machine" and "macaroni" fall through.
                If spacePos > 4 AndAlso Strings.Left(param, 3) = "mac" AndAlso Mid(param, 4, 1) <> "h" And Len(param) > 4 And Not IsVowel(Mid(param, 4, 1)) Then
                    PCaps = Trim("Mac" & Mid(param, 4, 1).ToUpper & Mid(param & " ", 5, spacePos - 4)) & If(nextWord, " ", "")
                    param = Trim(Mid(param & " ", spacePos + 1))
                    Exit Function
                End If

            End If
            ' Default: capitalise the first letter and keep the rest, delimiter included,
            ' lowercase.
            PCaps = Strings.Left(param, 1).ToUpper & Mid(param & " ", 2, spacePos - 1).Trim & If(nextWord, " ", "")
            param = Mid(param & " ", spacePos + 1).Trim
        End If
    End Function

    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        RunFormatting()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Walks every record from the first and rewrites each selected non-null field. Setup is
    ''' disabled during the run, and Finally restores it and clears the progress indicator even when
    ''' an exception propagates.
    ''' </summary>
    Public Sub RunFormatting()
        Dim inval As String
        Dim outval As String
        Dim upParam As String
        Dim saveVal As String


        ' With nothing selected, the message is shown and the sub returns before acronyms are
        ' loaded or the form disabled.
        If DBFields.SelectedItems.Count = 0 Then
            Dim msg As String = "No fields have been selected."
            MsgBox(Lt(msg), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If

        Try
            ' Acronyms are reloaded on each run so PCaps sees the current tables.
            LoadCaseAcronym()
            Setup_Disable()

            Dim x As Integer = 0

            ' saveVal holds the clock time of the last progress update. Comparing it with
            ' TimeOfDay limits updates to changes of the clock rather than every record.
            saveVal = TimeOfDay
            INDICATORS(False, False, True, "-1", -1)

            '****
            '*** Upparam variable is an internal normilized string
            '***
            If ImpFile.Rstemp.BOF And ImpFile.Rstemp.EOF Then GoTo Done

            ' MoveFirst is reached only for a non-empty recordset. An empty one, with BOF and EOF
            ' both true, has jumped to Done, where the EOF test ends the loop.
            ImpFile.Rstemp.MoveFirst()
            Do Until ImpFile.Rstemp.EOF

                For Each Nme As String In DBFields.SelectedItems
                    If Not IsDBNull(ImpFile.Rstemp.Fields(Nme).Value) Then
                        outval = ""
                        ' inval is passed ByRef to PCaps and consumed down to "" while outval
                        ' builds up.
                        inval = Trim(FVSADODB(ImpFile.Rstemp.Fields(Nme)))

                        If chkCaseRecord.Checked Then
                            ' The PC field is not split into words: it is upper-cased in
                            ' upper-case mode and otherwise copied unchanged.
                            If Nme.ToUpper = "PC" Then
                                If optUpperCase.Checked Then
                                    outval = inval.ToUpper
                                Else
                                    outval = inval
                                End If
                                inval = ""
                            Else
                                Dim first As Boolean = True
                                ' first is True only for the first word, which lets business mode
                                ' upper-case a leading two-letter word such as "at".
                                Do While inval.Length > 0
                                    outval &= DoFrenchCaps(PCaps(inval, first, optRuleCapital.Checked))
                                    ' Address rules apply only in CA_DB country mode with rule or
                                    ' first-letter capitalisation. They rerun over the whole
                                    ' accumulated outval after each word.
                                    If chkAddressRules.Checked() AndAlso (ImpFile.currentCountryMode = "CA_DB") AndAlso (optRuleCapital.Checked Or optFirstCapital.Checked) Then
                                        upParam = Nme.ToUpper()
                                        If upParam = "ADD" OrElse upParam = "ADD2" Or upParam = "STREETNAME" Or upParam = "STREETTYPE" Then
                                            Dim isEnglish As Boolean
                                            ' A LANG of F selects French casing in CaseAddress; a
                                            ' null or any other LANG counts as English.
                                            If Not IsDBNull(ImpFile.Rstemp.Fields("LANG").Value) Then
                                                If FVSADODB(ImpFile.Rstemp.Fields("LANG")) = "F" Then
                                                    isEnglish = False
                                                Else
                                                    isEnglish = True
                                                End If
                                            Else
                                                isEnglish = True
                                            End If
                                            '*** removes ajoined word to get clean extraction of street type
                                            outval = MapSimpleLowCase(outval)
                                            '*** need to translate to French
                                            outval = CaseAddress(outval, isEnglish)
                                        ElseIf upParam = "PROV" Then
                                            ' PROV is recased only when the whole value is a known
                                            ' province code.
                                            outval = CaseProvinceCode(outval)
                                        End If
                                    End If
                                    first = False
                                Loop
                            End If
                        End If


                        ' outval is still empty when casing is off, so the untouched input is
                        ' kept.
                        If outval = "" Then
                            outval = inval
                        End If
                        If chkAcronyms.Checked Then
                            ' With the acronym frame on but neither acronym option chosen, the
                            ' result must match the original apart from case and doubled spaces.
                            ' For fields other than ADD and ADD2, a mismatch shows a warning, and
                            ' the value is still written.
                            If Not optShortenAcrony.Checked And Not optLenAcrony.Checked Then
                                If Trim(Replace(UCase(outval), "  ", " ", , , CompareMethod.Text)) <> Trim(Replace(UCase(FVSADODB(ImpFile.Rstemp.Fields(Nme))), Space(2), Space(1), , , CompareMethod.Text)) Then
                                    If Nme.ToUpper() <> "ADD" AndAlso Nme.ToUpper() <> "ADD2" Then
                                        inval = FVSADODB(ImpFile.Rstemp.Fields(Nme)).ToUpper
                                        ' Repeats because one Replace pass turns three spaces into
                                        ' two.
                                        While InStr(inval, "  ", CompareMethod.Text) > 0
                                            inval = Trim(inval.Replace("  ", " "))
                                        End While

                                        If Trim(Replace(outval.ToUpper, "  ", " ", , , CompareMethod.Text)) <> inval Then
                                            Dim msg As String = "Internal verification failure on Uppercasing"
                                            MsgBox(Lt(msg), MsgBoxStyle.OkOnly, "iAddress™")
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        If (chkCaseRecord.Checked() AndAlso ((optFirstCapital.Checked) Or (optRuleCapital.Checked))) Then
                            ' Conjunctions that PCaps capitalised go back to lowercase. The
                            ' appended space lets a conjunction at the end match, and the
                            ' comparison ignores case. Each Replace leaves one extra trailing
                            ' space, which the Trim on write removes.
                            outval = Replace(outval & " ", " And ", " and ", 1, , vbTextCompare)
                            outval = Replace(outval & " ", " Or ", " or ", 1, , vbTextCompare)
                            outval = Replace(outval & " ", " Ou ", " ou ", 1, , vbTextCompare)
                            outval = Replace(outval & " ", " Et ", " et ", 1, , vbTextCompare)
                        End If

                        If chkReplaceAccents.Checked Then
                            outval = ReplaceAccents1(outval)
                        End If
                        ' The value is written back trimmed, and Update commits the record before
                        ' the next field or record.
                        ImpFile.Rstemp.Fields(Nme).value = Trim(outval)
                        ImpFile.Rstemp.Update()
                    End If
                Next

                ' chkSpacePC is enabled only while PC is selected in DBFields. The postal code is
                ' then reformatted after all fields, with chkSpacePC.Checked passed as putSpace.
                If chkSpacePC.Enabled Then
                    Dim PC As ADODB.Field = ImpFile.Rstemp.Fields("PC") 'OUTPCHNDLER
                    PC.Value = SpacePostalCode(FVSADODB(ImpFile.Rstemp.Fields("PC")), chkSpacePC.Checked)
                    ImpFile.Rstemp.Update()
                End If

                ImpFile.Rstemp.MoveNext()
                x += 1
                If TimeOfDay <> CType(saveVal, DateTime) Then
                    saveVal = CStr(TimeOfDay)
                    ' The percentage keeps one decimal and the bar uses integer division. For 37
                    ' of 400 records, Int(92.5)/10 shows 9.2% and 3700\400 gives 9.
                    INDICATORS(True, False, True, Lt("Reformatting ") & CStr(Int(1000 * (x / ImpFile.recordcount)) / 10) & "%", 100 * x \ ImpFile.recordcount)
                End If
Done:
            Loop
        Catch ex As Exception
            ' Rethrown unchanged; Finally still restores the form.
            Throw
        Finally
            INDICATORS(False, False, False, "-1", -1)
            Setup_RestoreState()
        End Try
    End Sub

    ''' <summary>
    ''' Enables the postal code option only while the item named PC, in any case, is selected. Only
    ''' the first such item is checked.
    ''' </summary>
    Private Sub DBFields_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBFields.SelectedIndexChanged
        Dim i As Integer

        For i = 0 To DBFields.Items.Count - 1
            If UCase(DBFields.Items.Item(i).ToString) = "PC" Then
                If DBFields.GetSelected(i) Then
                    chkSpacePC.Enabled = True
                Else
                    chkSpacePC.Enabled = False
                End If
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills DBFields with the recordset's columns, leaving out any that the IsField tests in the
    ''' If match. Among component columns, only STREETNAME, STREETTYPE, POBOXTYPE and ADD_EXTRA are
    ''' offered. An exception while listing is swallowed, leaving the list as far as it got.
    ''' </summary>
    Private Sub FormUpperLower2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim UCaseFieldName As String

        UpdateCaptions(Me)
        EnableAddressRule()
        DBFields.Items.Clear()

        Try
            For i As Integer = 0 To ImpFile.Rstemp.Fields.Count - 1
                UCaseFieldName = UCase(ImpFile.Rstemp.Fields.Item(i).Name)

                If Not (IsFieldiAddressSort(UCaseFieldName, True) Or IsFieldiAddressOrig(UCaseFieldName) Or _
                    IsFieldCorrected(UCaseFieldName) Or IsFieldiAddressInternal(UCaseFieldName) Or _
                    IsFieldiAddressCMACA(UCaseFieldName) Or IsFieldiAddressNCOACA(UCaseFieldName) Or _
                    IsFieldStatusComment(UCaseFieldName) Or IsFieldGeoCode(UCaseFieldName)) Then

                    If IsFieldComponent(UCaseFieldName) Then
                        Select Case UCaseFieldName
                            Case "STREETNAME", "STREETTYPE", "POBOXTYPE", "ADD_EXTRA" 'OUTPCHNDLER made pobox apartmentbox case insense
                                DBFields.Items.Add(ImpFile.Rstemp.Fields.Item(i).Name)
                        End Select
                    Else
                        DBFields.Items.Add(ImpFile.Rstemp.Fields.Item(i).Name)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Sub LoadCaseAcronym()
        Try


            Dim dt As DataTable
            ' The database is opened read-only. When CopyTableFromMDB returns True, userList is
            ' merged in with t 1 for user rows and 2 for built-in rows, so a user row sorts first
            ' for an equal short form.
            Using Db As New DBOLE(GetAcronymDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<ACRONYM_DB_PASSWORD>")
                If Not Db.CopyTableFromMDB(GetUserAcronymDatabase(), "userList", "<ACRONYM_DB_PASSWORD>", "userList") Then
                    dt = Db.GetDataTable("SELECT short, long FROM list ORDER BY short")
                Else
                    dt = Db.GetDataTable("SELECT short, long, '2' as t FROM list UNION SELECT short, long, '1' as t FROM userList ORDER BY short, t")
                End If

                ' Entries are packed into pipe-delimited chunks, and a new chunk starts once the
                ' long-form chunk passes 200 characters. For example, rows AB/Alpha Beta and
                ' CD/Charlie Delta give "|AB|CD|" and "|Alpha Beta|Charlie Delta|".
                Dim shortFileListAll As New StringBuilder("|")
                Dim longFileListAll As New StringBuilder("|")
                ' The leading empty elements make index 0 a placeholder. The three lists grow
                ' together, so chunk i of each describes the same rows.
                Dim fastList As New List(Of String) From {""}
                Dim longList As New List(Of String) From {""}
                Dim fastUpperList As New List(Of String) From {""}
                For Each row As DataRow In dt.Rows
                    If longFileListAll.Length > 200 Then
                        fastList.Add(shortFileListAll.ToString())
                        longList.Add(longFileListAll.ToString())
                        fastUpperList.Add(shortFileListAll.ToString.ToUpper)
                        shortFileListAll.Clear.Append("|")
                        longFileListAll.Clear.Append("|")
                    End If
                    shortFileListAll.Append(row("short").ToString() & "|")
                    longFileListAll.Append(row("long").ToString() & "|")
                Next
                ' The last, partly filled chunk is added after the loop.
                fastList.Add(shortFileListAll.ToString())
                longList.Add(longFileListAll.ToString())
                fastUpperList.Add(shortFileListAll.ToString.ToUpper)
                acronymFast = fastList.ToArray()
                acronymLong = longList.ToArray()
                acronymFastUpper = fastUpperList.ToArray()
            End Using


        Catch ex As Exception
            ' Any failure is reported through GenericException instead of reaching RunFormatting.
            GenericException(ex, Le("IADD:2330"), Lt("Exception when loading acronym data."))
        End Try
    End Sub

    ''' <summary>
    ''' Fixes the case of address tokens after the per-word casing, and returns values of 0 or 1
    ''' characters unchanged. A trailing space is remembered and restored after trimming, because
    ''' RunFormatting appends the next word directly to this result.
    ''' </summary>
    Private Function CaseAddress(ByVal param As String, ByRef isEnglish As Boolean) As String
        Dim spacePad As Boolean
        If Len(param) > 1 Then
            If Strings.Right(param, 1) = Space(1) Then
                spacePad = True
            Else
                spacePad = False
            End If
        Else
            CaseAddress = param
            Exit Function
        End If

        ' For French records in CA_DB mode, these French street words and particles go to
        ' lowercase.
        If Not isEnglish And ImpFile.currentCountryMode = "CA_DB" Then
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
            param = StringReplaceWholeWord(param, "Boulevard", "boulevard")
        End If

        ' These abbreviations are upper-cased in either language, and dotted forms such as N.E.
        ' and P.O. Box lose their periods.
        param = StringReplaceWholeWord(param, "Ne", "NE")
        param = StringReplaceWholeWord(param, "Nw", "NW")
        param = StringReplaceWholeWord(param, "No", "NO")
        param = StringReplaceWholeWord(param, "Se", "SE")
        param = StringReplaceWholeWord(param, "Sw", "SW")
        param = StringReplaceWholeWord(param, "So", "SO")
        param = StringReplaceWholeWord(param, "Gd", "GD")
        param = StringReplaceWholeWord(param, "Cp", "CP")
        param = StringReplaceWholeWord(param, "Rr", "RR")
        param = StringReplaceWholeWord(param, "Pr", "PR")
        param = StringReplaceWholeWord(param, "Ss", "SS")
        param = StringReplaceWholeWord(param, "Rpo", "RPO")
        param = StringReplaceWholeWord(param, "N.E.", "NE")
        param = StringReplaceWholeWord(param, "N.W.", "NW")
        param = StringReplaceWholeWord(param, "N.O.", "NO")
        param = StringReplaceWholeWord(param, "S.E.", "SE")
        param = StringReplaceWholeWord(param, "S.W.", "SW")
        param = StringReplaceWholeWord(param, "S.O.", "SO")
        param = StringReplaceWholeWord(param, "Po Box", "PO Box")
        param = StringReplaceWholeWord(param, "P.O Box", "PO Box")
        param = StringReplaceWholeWord(param, "P.O. Box", "PO Box")

        If spacePad Then
            param = Trim(param) & " "
        Else
            param = Trim(param)
        End If

        Return param
    End Function

    Private Function CaseProvinceCode(ByVal param As String) As String
        ' tst is the trimmed, upper-cased value. Only an exact match to a listed code returns the
        ' value upper-cased, so "On" becomes "ON", while "Ontario" comes back as passed.
        Dim tst As String = param.Trim.ToUpper
        If tst = "ON" OrElse tst = "QC" OrElse tst = "BC" OrElse tst = "AB" _
            OrElse tst = "SK" OrElse tst = "MB" OrElse tst = "PE" OrElse tst = "NB" _
            OrElse tst = "NS" OrElse tst = "NL" OrElse tst = "PQ" OrElse tst = "YT" _
            OrElse tst = "NU" OrElse tst = "NT" Then
            Return param.ToUpper
        ElseIf tst = "ONT" OrElse tst = "NF" OrElse tst = "PEI" OrElse tst = "NWT" OrElse tst = "P.E.I." Then
            Return param.ToUpper
        End If
        Return param
    End Function

    ''' <summary>
    ''' Upper-cases a single character standing at the end of a token: preceded by a digit, hyphen
    ''' or space and followed by a space. For example, "123a main" becomes "123A main" and "unit b "
    ''' becomes "unit B ".
    ''' </summary>
    Private Function MapSimpleLowCase(ByVal param As String) As String
        Dim spacePad As Boolean
        Dim rtnVal As String
        Dim currentChar As String
        Dim prevChar As String
        If Len(param) > 1 Then
            If Strings.Right(param, 1) = " " Then
                spacePad = True
            Else
                spacePad = False
            End If
        End If

        ' The appended space lets the last character see a following space. The loop stops one
        ' short, so that space is not copied. A single trailing space is restored when the input
        ' had one, and empty input returns "".
        param &= " "
        rtnVal = Mid(param, 1, 1)
        For i As Integer = 2 To Len(param) - 1
            currentChar = Mid(param, i, 1)
            prevChar = Mid(param, i - 1, 1)
            If (IsNumeric(prevChar) Or (prevChar = "-") Or (prevChar = " ")) AndAlso Mid(param, i + 1, 1) = " " Then
                currentChar = currentChar.ToUpper
            End If
            rtnVal &= currentChar
        Next

        If spacePad Then
            Return Trim(rtnVal) & Space(1)
        End If
        Return Trim(rtnVal)
    End Function
    'OUTPCHNDLER added entire function
    Public Function SpacePostalCode(ByRef pc As String, ByRef putSpace As Boolean) As String
        ' Passes both arguments straight to CleanUpPC.
        Return CleanUpPC(pc, putSpace)
    End Function

    Private Sub EnableAddressRule()
        ' Rule capitalisation enables the address rules and the business/person choice.
        ' First-letter capitalisation enables only the address rules, and upper or lower case
        ' disables all three.
        If optRuleCapital.Checked Then
            chkAddressRules.Enabled = True
            optBusiness.Enabled = True
            optPerson.Enabled = True
        ElseIf optFirstCapital.Checked Then
            chkAddressRules.Enabled = True
            optBusiness.Enabled = False
            optPerson.Enabled = False
        Else
            optBusiness.Enabled = False
            optPerson.Enabled = False
            chkAddressRules.Enabled = False
        End If
    End Sub

    Private Sub FormUpperLower2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' French mode starts checked, and each frame is enabled from its check box. The postal
        ' code option is hidden and cleared in US_DB mode.
        chkFrenchMode.Checked = True ' This makes +New+ shippng forms French friendly

        EnableFrame(Me.FrameCasing, chkCaseRecord.Checked)
        EnableFrame(Me.framAcronyms, chkAcronyms.Checked)


        If "US_DB" = ImpFile.currentCountryMode Then
            chkSpacePC.Visible = False
            chkSpacePC.Checked = False
        Else
            chkSpacePC.Visible = True
        End If

    End Sub

    Private Sub OptFirstCapital_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFirstCapital.CheckedChanged

        ' Each case handler acts only for the button being checked; unchecking the other button
        ' raises its own CheckedChanged with nothing to do.
        If optFirstCapital.Checked Then EnableAddressRule()

    End Sub

    Private Sub OptLowerCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLowerCase.CheckedChanged

        If optLowerCase.Checked Then EnableAddressRule()

    End Sub

    Private Sub OptRuleCapital_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optRuleCapital.CheckedChanged

        If optRuleCapital.Checked Then EnableAddressRule()

    End Sub

    Private Sub OptUpperCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optUpperCase.CheckedChanged

        If optUpperCase.Checked Then EnableAddressRule()

    End Sub

    Private Function DoFrenchCaps(ByRef param As String) As String

        ' Lowercases French particles and street words in one PCaps piece, and returns the piece
        ' unchanged when French mode is off or upper or lower case is chosen.
        If Not chkFrenchMode.Checked Then
            DoFrenchCaps = param
            Exit Function
        End If

        If optLowerCase.Checked Or optUpperCase.Checked Then
            DoFrenchCaps = param
            Exit Function
        End If

        Dim casedParam As String = param

        casedParam = StringReplaceWholeWord(casedParam, "De", "de")
        casedParam = StringReplaceWholeWord(casedParam, "DE", "de")
        casedParam = StringReplaceWholeWord(casedParam, "dE", "de")
        casedParam = StringReplaceWholeWord(casedParam, "Du", "du")
        casedParam = StringReplaceWholeWord(casedParam, "DU", "du")
        casedParam = StringReplaceWholeWord(casedParam, "dU", "du")
        casedParam = StringReplaceWholeWord(casedParam, "Le", "le")
        casedParam = StringReplaceWholeWord(casedParam, "LE", "le")
        casedParam = StringReplaceWholeWord(casedParam, "lE", "le")
        casedParam = StringReplaceWholeWord(casedParam, "DES", "des")
        casedParam = StringReplaceWholeWord(casedParam, "Des", "des")
        casedParam = StringReplaceWholeWord(casedParam, "DEs", "des")
        casedParam = StringReplaceWholeWord(casedParam, "dEs", "des")
        casedParam = StringReplaceWholeWord(casedParam, "dES", "des")
        casedParam = StringReplaceWholeWord(casedParam, "deS", "des")
        casedParam = StringReplaceWholeWord(casedParam, "DEs", "des")
        casedParam = StringReplaceWholeWord(casedParam, "DeS", "des")
        casedParam = StringReplaceWholeWord(casedParam, "AV", "av")
        casedParam = StringReplaceWholeWord(casedParam, "Av", "av")
        casedParam = StringReplaceWholeWord(casedParam, "aV", "av")
        casedParam = StringReplaceWholeWord(casedParam, "RUE", "rue")
        casedParam = StringReplaceWholeWord(casedParam, "RuE", "rue")
        casedParam = StringReplaceWholeWord(casedParam, "RUe", "rue")
        casedParam = StringReplaceWholeWord(casedParam, "rUE", "rue")
        casedParam = StringReplaceWholeWord(casedParam, "ruE", "rue")
        casedParam = StringReplaceWholeWord(casedParam, "rUe", "rue")
        casedParam = StringReplaceWholeWord(casedParam, "Rue", "rue")

        casedParam = Trim(casedParam)
        ' The trimmed result is spliced back over its case-insensitive match in the original,
        ' which keeps the surrounding spaces. If the replacements turn "Rue " into "rue", the
        ' match starts at 1, and the result is "" & "rue" & Mid(param, 4), that is "rue ".
        DoFrenchCaps = Mid(param, 1, InStr(1, param, casedParam, CompareMethod.Text) - 1) & casedParam & Mid(param, InStr(1, param, casedParam, CompareMethod.Text) + Len(casedParam))

    End Function
    ''' <summary>
    ''' Cases one address line with the form's current options, consuming inVal through PCaps.
    ''' MapSimpleLowCase and CaseAddress, with English rules, rerun over the accumulated output
    ''' after every word.
    ''' </summary>
    Public Function AddressLineMixedCase(ByRef inVal As String, ByRef bFrenchCaps As Boolean) As String
        Dim outVal As String = String.Empty
        Dim first As Boolean = True

        Do While Len(inVal) > 0
            Dim pLine As String
            If bFrenchCaps Then
                pLine = PCaps(inVal, first, optRuleCapital.Checked)
                outVal &= DoFrenchCaps(pLine)
            Else
                outVal &= PCaps(inVal, first, optRuleCapital.Checked)
            End If
            outVal = MapSimpleLowCase(outVal)
            outVal = CaseAddress(outVal, True)
            first = False
        Loop
        If String.IsNullOrWhiteSpace(outVal) Then outVal = inVal

        Return outVal
    End Function

    ''' <summary>
    ''' Passes first and ruleCap as False, so the rule block is skipped and the casing follows the
    ''' form's case and acronym options.
    ''' </summary>
    Public Function CityMixedCase(ByRef inVal As String) As String
        Dim outVal As String = String.Empty
        Do While Len(inVal) > 0
            outVal &= PCaps(inVal, False, False)
            outVal = MapSimpleLowCase(outVal)
        Loop
        If String.IsNullOrWhiteSpace(outVal) Then outVal = inVal

        Return outVal
    End Function

    ''' <summary>
    ''' Adds STREETNAME, STREETTYPE and ADD_EXTRA to DBFields and cases every listed item, selected
    ''' or not, with rule capitalisation forced. The case-acronym option is switched off for the run
    ''' and restored at the end.
    ''' </summary>
    Sub CaseStreetComponents()
        Dim saveVal As String
        saveVal = TimeOfDay
        Dim x As Integer = 0
        Dim savecheck As Boolean

        Dim param As String
        Dim rtnVal As String
        Dim first As Boolean
        Dim isEnglish As Boolean

        DBFields.Items.Add("STREETNAME")
        DBFields.Items.Add("STREETTYPE")
        DBFields.Items.Add("ADD_EXTRA")
        savecheck = chkCaseAcrony.Checked
        chkCaseAcrony.Checked = False

        If ImpFile.Rstemp.BOF And ImpFile.Rstemp.EOF Then GoTo Done

        ImpFile.Rstemp.MoveFirst()
        Do Until ImpFile.Rstemp.EOF

            For i As Integer = 0 To DBFields.Items.Count - 1
                If Not IsDBNull(ImpFile.Rstemp.Fields.Item(DBFields.Items(i)).Value) Then
                    rtnVal = ""
                    param = Trim(FVSADODB(ImpFile.Rstemp.Fields.Item(DBFields.Items(i))))
                    first = True
                    Do While Len(param) > 0
                        rtnVal &= DoFrenchCaps(PCaps(param, first, True))
                        ' STREETTYPE values get the street-type pass after each word, using French
                        ' rules when LANG is F.
                        If DBFields.Items.Item(i).ToString.ToUpper = "STREETTYPE" Then
                            If FVSADODB(ImpFile.Rstemp.Fields("LANG")) = "F" Then
                                isEnglish = False
                            Else
                                isEnglish = True
                            End If
                            '*** removes ajoined word to get clean extraction of street type
                            rtnVal = MapSimpleLowCase(rtnVal)
                            '*** need to translate to French
                            rtnVal = CaseAddress(rtnVal, isEnglish)
                        End If
                        first = False
                    Loop

                    If String.IsNullOrWhiteSpace(rtnVal) Then rtnVal = param 'OUTPCHNDLER
                    ' Accents are replaced here regardless of chkReplaceAccents.
                    rtnVal = ReplaceAccents1(rtnVal)
                    ImpFile.Rstemp.Fields.Item(DBFields.Items(i)).value = Trim(rtnVal)
                    ImpFile.Rstemp.Update()

                End If
            Next

            ImpFile.Rstemp.MoveNext()
            x += 1
            ' Same update-on-clock-change progress display as in RunFormatting.
            If TimeOfDay <> CType(saveVal, Date) Then
                saveVal = CStr(TimeOfDay)
                INDICATORS(True, False, True, Lt("Casing address components ") & CStr(Int(1000 * (x / ImpFile.recordcount)) / 10) & "%", 100 * x \ ImpFile.recordcount)
            End If
Done:
        Loop

        chkCaseAcrony.Checked = savecheck
    End Sub

    Private Sub ChkCaseRecord_CheckedChanged(sender As Object, e As EventArgs) Handles chkCaseRecord.CheckedChanged
        EnableFrame(Me.FrameCasing, chkCaseRecord.Checked)

        ' Clearing all four case options makes later PCaps calls, with ruleCap false, fall through
        ' to the final first-letter branch.
        If Not chkCaseRecord.Checked Then
            optLowerCase.Checked = False
            optUpperCase.Checked = False
            optFirstCapital.Checked = False
            optRuleCapital.Checked = False
        End If
    End Sub

    Private Sub ChkAcronyms_CheckedChanged(sender As Object, e As EventArgs) Handles chkAcronyms.CheckedChanged
        EnableFrame(Me.framAcronyms, chkAcronyms.Checked)

        ' Clearing both acronym options means PCaps neither shortens nor lengthens.
        If Not chkAcronyms.Checked Then
            optLenAcrony.Checked = False
            optShortenAcrony.Checked = False
        End If
    End Sub
End Class
