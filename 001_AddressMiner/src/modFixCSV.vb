''' <summary>
''' Pulls a Canadian-style postal code, province, city and up to two address lines out of a
''' pipe-delimited record whose fields come in no fixed order, and rebuilds them as
''' address|address2|city|province|pc. fixUncorrectable drives the work: the first field holding a
''' letter-digit-letter-digit-letter-digit run fixes the pc, and the province and city searches then
''' scan the whole record. City candidates come from the postal code through the shared caPCAD
''' lookup, and FindCityIntensive is tried only when the module flag intensive is set. The street
''' line is picked by GuessAddLine, which needs both a number-like word and a street-type word,
''' built from the small word tests further down. HashPCode is a standalone mixed-radix number for a
''' valid postal code.
''' </summary>
Module modFixCSV
    ''' <summary>
    ''' Running tally kept across calls; only FindAddress changes it, adding one for each field it
    ''' accepts as an address line.
    ''' </summary>
    Public foundCount As Integer
    ''' <summary>
    ''' When True, fixUncorrectable falls back to FindCityIntensive, but only after FindCity has
    ''' found no city.
    ''' </summary>
    Public intensive As Boolean
    ''' <summary>
    ''' Options object passed unchanged to every PCLookup call in GetCityFromPC.
    ''' </summary>
    Dim ca As CACorrectionOptions = New CACorrectionOptions()
    ''' <summary>
    ''' One lookup instance shared by every GetCityFromPC call in the module.
    ''' </summary>
    Private ReadOnly caPCAD As New CAPcad()

    ''' <summary>
    ''' Returns "" when no field holds a postal-code pattern, because pc stays empty and every other
    ''' part is found only inside the branch for the pc field.
    ''' </summary>
    Function fixUncorrectable(ByRef inRecord As String) As String
        Dim rv As String = ""
        Dim recordFields() As String
        Dim i As Short

        Dim pc As String = ""
        Dim orgPC As String = ""

        Dim pcFieldNum As Short = -1
        Dim provinceFieldNum As Short = -1
        Dim cityFieldNum As Short = -1
        Dim addLineFieldNum As Short = -1
        Dim line2FieldNum As Short = -1
        Dim countryFieldNum As Short = -1

        Dim address As String = ""
        Dim address2 As String = ""
        Dim city As String = ""
        Dim province As String = ""
        Dim country As String = ""
        Dim line3 As String
        Dim origPC As String = ""

        pcFieldNum = -1
        cityFieldNum = -1
        addLineFieldNum = -1
        countryFieldNum = -1
        provinceFieldNum = -1
        line2FieldNum = -1

        ' An empty record still gives one empty field; FindPC finds nothing in it, so the result
        ' is "".
        recordFields = Split(inRecord, "|")

        For i = 0 To UBound(recordFields)

            If Not IsDBNull(recordFields(i)) Then

                ' pc is overwritten for every field tried, so after the loop it is non-empty only
                ' when the loop left through the Exit For below.
                FindPC(recordFields(i), pc, origPC)

                If pc <> "" Then
                    pcFieldNum = i
                    orgPC = recordFields(i)

                    ' The province and city searches cover every field of the record, not just the
                    ' ones near the pc field.
                    FindProvince(recordFields, province, provinceFieldNum)
                    FindCity(recordFields, city, cityFieldNum, pc)
                    ' FindCityIntensive does not reset foundPos, so its early exit relies on
                    ' cityFieldNum still being -1 here.
                    If city = "" And cityFieldNum = -1 And intensive Then
                        FindCityIntensive(recordFields, city, cityFieldNum)
                    End If

                    ' we found a pc
                    ' lets find the city and the addline before it 
                    countryFieldNum = cityFieldNum

                    ' Example: province field "Smalltown, ON" with province "ON" is 13 - 2 = 11
                    ' characters longer, so the text before the last "ON" becomes "Smalltown," and
                    ' then "Smalltown".
                    If city = "" And provinceFieldNum <> -1 Then
                        ' city may be a line2 - or we may be wrong and actually located this as a city
                        If (Len(recordFields(provinceFieldNum)) - Len(province)) > 3 Then
                            ' looks like the city is here too
                            ' pick it out
                            city = Trim(Mid(recordFields(provinceFieldNum), 1, InStrRev(recordFields(provinceFieldNum), province) - 1))
                            ' pick off that trailing ","
                            If Right(city, 1) = "," Then
                                ' Drops only one trailing comma; the text was already trimmed, so
                                ' a comma followed by spaces is also caught.
                                city = Left(city, Len(city) - 1)
                            End If

                            ' if there is still a space or a comma present
                            ' then there is definately another addline located here
                            ' the city does not have spaces in them
                            If InStrRev(city, ",") <> 0 Or InStrRev(city, "  ") <> 0 Then

                                ' line3 gets the text before the last comma or double space; the
                                ' double-space test runs second, so it wins when both are present.
                                If InStrRev(city, ",") <> 0 Then
                                    line3 = Trim(Mid(city, 1, InStrRev(city, ",") - 1))
                                End If
                                If InStrRev(city, "  ") <> 0 Then
                                    line3 = Trim(Mid(city, 1, InStrRev(city, "  ") - 1))
                                End If

                                ' Only a comma moves the city start; with just a double space,
                                ' InStrRev gives 0 and Mid keeps the whole text. Example: "12 Elm
                                ' St, Smalltown" leaves city "Smalltown".
                                city = Trim(Mid(city, InStrRev(city, ",") + 1))
                                ' Field i is the pc field, so it is taken as the address line when
                                ' the same field also reads as a street line.
                                If GuessAddLine(recordFields(i)) Then
                                    addLineFieldNum = i
                                End If
                            End If
                            country = recordFields(provinceFieldNum)
                            countryFieldNum = provinceFieldNum
                        End If
                    End If


                    If addLineFieldNum = -1 Then
                        ' there was no city found with the pc
                        addLineFieldNum = FindAddress(recordFields, pc, i)
                    End If
                    ' Here addLineFieldNum comes either from the province-field branch above or
                    ' from FindAddress.
                    If addLineFieldNum <> -1 Then
                        address = recordFields(addLineFieldNum)
                        If addLineFieldNum + 1 <> i And addLineFieldNum + 1 < UBound(recordFields) Then
                            If Not IsDBNull(recordFields(addLineFieldNum + 1)) Then
                                If GuessAddLine(recordFields(addLineFieldNum + 1)) Then
                                    address2 = recordFields(addLineFieldNum + 1)
                                    line2FieldNum = addLineFieldNum + 1
                                Else
                                    address2 = ""
                                    line2FieldNum = -1
                                End If

                            Else
                                address2 = ""
                                line2FieldNum = -1
                            End If
                        End If

                    End If

                    ' Only the first field holding a postal-code pattern is processed; later ones
                    ' are ignored.
                    Exit For
                End If
            End If

        Next

        ' The output order is fixed at address, address2, city, province and pc, so an unfound
        ' part is left empty between its pipes.
        If address <> "" Or address2 <> "" Or
            city <> "" Or province <> "" Or pc <> "" Then

            rv = address & "|" & address2 & "|" & city & "|" & province & "|" & pc

        End If

        Return rv

    End Function

    ''' <summary>
    ''' Tries each start position in turn; from there it reads up to 11 characters and skips spaces.
    ''' Non-space characters must alternate letter and digit, starting with a letter, until six are
    ''' collected. Example: in "Toronto ON M5V 2T6" the run from "M" gives pcResult "M5V2T6" and
    ''' origPCResult "M5V 2T6".
    ''' </summary>
    Sub FindPC(ByVal stringVal As String, ByRef pcResult As String, ByRef origPCResult As Object)
        Dim internalString As String
        Dim possiblepc As String = ""
        Dim thechar As String
        Dim pcok As Boolean
        Dim offset As Short

        Dim possibleorigPC As String = ""
        Dim numfound As Short
        internalString = stringVal

        Dim strpos As Short
        For strpos = 1 To Len(internalString)
            possiblepc = ""
            pcok = True
            possibleorigPC = ""
            offset = 0
            Do
                ' Running off the end of the text rejects this start position.
                If (strpos + offset) > Len(internalString) Then
                    pcok = False
                    Exit Do
                End If
                thechar = Mid(internalString, strpos + offset, 1)
                possibleorigPC = possibleorigPC & thechar
                If thechar <> " " Then
                    ' numfound counts accepted characters, so an even count calls for a letter A-Z
                    ' and an odd count for a digit.
                    If numfound Mod 2 Then
                        If thechar < "0" Or thechar > "9" Then
                            pcok = False
                            Exit Do
                        End If
                    Else
                        If thechar < "A" Or thechar > "Z" Then
                            pcok = False
                            Exit Do
                        End If
                    End If
                    possiblepc = possiblepc & thechar
                    numfound = numfound + 1
                    ' Stops once six characters are collected, so trailing text after the code is
                    ' never read.
                    If Len(possiblepc) = 6 Then Exit Do
                End If
                offset = offset + 1
            Loop Until offset > 10
            ' Reset so the letter/digit parity starts again at a letter for the next start
            ' position.
            numfound = 0
            If pcok Then Exit For
        Next
        If pcok Then
            pcResult = possiblepc
            ' Trim removes edge spaces from the original text, which still keeps any inner spaces.
            origPCResult = Trim(possibleorigPC)
        Else
            pcResult = ""
            origPCResult = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns the first field, from the start of the record, holding a province word, together
    ''' with that word as written in the field; if none is found, result is "" and foundPos is -1.
    ''' </summary>
    Sub FindProvince(ByRef recordFields() As String, ByRef result As String, ByRef foundPos As Short)
        Dim i As Short
        Dim currField As String
        Dim maybeProvince As String

        foundPos = -1
        result = ""
        For i = 0 To UBound(recordFields)
            If Not IsDBNull(recordFields(i)) Then
                currField = recordFields(i)

                maybeProvince = DoesContainProvince(currField)
                If maybeProvince <> "" Then
                    ' we have found a field possibly containing a province
                    result = maybeProvince
                    foundPos = i
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Tests the text word by word, treating commas as spaces. Example: "Ottawa, ON K1A" tries
    ''' "Ottawa", then an empty word between the comma and the space, then "ON", which matches and
    ''' is returned.
    ''' </summary>
    Public Function DoesContainProvince(ByVal stringVal As String) As String
        Dim startPos As Short = 1
        Dim rv As String = ""
        Dim endPos As Short
        Dim maybeProvince As String

        ' The added trailing space makes sure the last word also ends in a space, so InStr finds
        ' it.
        If Right(stringVal, 1) <> " " Then stringVal = stringVal & " "
        Do
            ' Replacing one character with one character keeps the length, so positions found in
            ' the replaced text still line up with stringVal in the Mid below.
            endPos = InStr(startPos, Replace(stringVal, ",", " "), " ")
            If endPos <= 0 Then
                ' we are done already - no spaces left!
                Exit Do
            End If
            ' Each candidate is a single word; periods are kept, so "Ont." reaches IsProvince as
            ' "Ont.".
            maybeProvince = Trim(Replace(Mid(stringVal, startPos, endPos - startPos), ",", ""))

            If IsProvince(maybeProvince) Then
                rv = maybeProvince
                Exit Do
            End If
            ' check the next word
            startPos = endPos + 1
        Loop

        Return rv
    End Function

    ''' <summary>
    ''' Takes the city names the postal code points to, then scans the fields from last to first;
    ''' the first field that contains any of the names, exactly or by the lossy test, gives the
    ''' result and its index.
    ''' </summary>
    Sub FindCity(ByRef recordFields() As String, ByRef result As String, ByRef foundPos As Short, ByVal pc As String)
        Dim i, j As Short
        Dim currField, res As String
        Dim tmpCity As String = GetCityFromPC(pc)
        Dim cities() As String
        foundPos = -1
        result = ""

        If tmpCity = "" Then
            Exit Sub
        End If

        ' The lookup's city field may hold several names separated by "|", and each name is tried.
        cities = Split(tmpCity, "|")

        ' we start looking for the city at the end of the record
        ' the city should not be the first fields - even if the person
        ' gives the same name as their city.

        For i = UBound(recordFields) To 0 Step -1
            ' For each field every candidate name is tried before moving to an earlier field, so
            ' field position matters more than name order.
            For j = 0 To UBound(cities)
                If Not IsDBNull(recordFields(i)) Then
                    currField = recordFields(i)
                    res = DoesContainCity(currField, cities(j), 0.75)
                    If res <> "" Then
                        result = res
                        foundPos = i
                        ' This leaves only the inner loop over names; the check below then ends
                        ' the sub.
                        Exit For
                    End If
                End If
            Next
            If foundPos <> -1 Then Exit Sub
        Next


    End Sub

    ''' <summary>
    ''' Matches a whole field against every municipality name in the table, scanning from the last
    ''' field to the first, and returns the whole field and its index on the first hit.
    ''' </summary>
    Sub FindCityIntensive(ByRef recordFields() As String, ByRef result As String, ByRef foundPos As Short)
        Dim i As Integer
        Dim currField As String
        ' The table is rebuilt from the data path on every call.
        Dim provinceTable As New CityProvinceTable(GetCADataCurrentPath())

        For i = UBound(recordFields) To 0 Step -1

            ' Each space splits the field into words that the LIKE filter joins with AND, so
            ' "St Jean" matches any name starting with "St" and ending with "Jean". Doubled quotes
            ' keep a quote in the field from ending the literal.
            currField = recordFields(i).Replace("  ", " ")

            ' The Select does not use row, so each pass over a field gives the same answer; on a
            ' match the loop exits after its first pass.
            For Each row As DataRow In provinceTable.dt.Rows
                If Not String.IsNullOrWhiteSpace(currField) Then
                    Dim rows As DataRow() = provinceTable.dt.Select("MunicipalityName LIKE '" & currField.Replace("'", "''").Replace(" ", "%' AND MunicipalityName LIKE '%") & "'")
                    If rows.Length > 0 Then
                        ' The whole field is returned as the city, not the table's municipality
                        ' name.
                        result = recordFields(i)
                        foundPos = i
                        Exit For
                    End If
                End If
            Next

            If foundPos <> -1 Then Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Joins numberOfWords space-split words, beginning at index startWord. numberOfWords must be
    ''' at least one, since otherwise the length given to Mid is negative, and the last index must
    ''' not go past the last word.
    ''' </summary>
    Private Function getWords(ByRef inText As String, ByRef startWord As Short,
                              ByRef numberOfWords As Short) As String
        Dim words() As String
        Dim outString As String = ""
        Dim i As Short

        If inText = "" Then getWords = "" : Exit Function

        words = Split(inText, " ")

        For i = startWord To startWord + (numberOfWords - 1)
            outString = outString & words(i) & " "
        Next

        getWords = Mid(outString, 1, Len(outString) - 1)
    End Function

    ''' <summary>
    ''' Returns the index of the first field, apart from the pc field, that GuessAddLine accepts, or
    ''' -1 when none does.
    ''' </summary>
    Function FindAddress(ByRef recordFields() As String, ByRef pc As String, ByRef pcfieldnum As Short) As Short
        Dim i As Short
        Dim keepGoing As Boolean
        Dim addLineFieldNum As Short

        keepGoing = False
        addLineFieldNum = -1

        If Not keepGoing Then
            ' can we find the address being right in front of the pc?
            For i = 0 To UBound(recordFields)
                If i <> pcfieldnum Then
                    If Not IsDBNull(recordFields(i)) Then
                        If GuessAddLine(recordFields(i)) Then
                            keepgoing = True
                            ' Counts every accepted address line in the module-wide tally.
                            foundCount = foundCount + 1
                            addLineFieldNum = i
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        Return addLineFieldNum
    End Function

    ''' <summary>
    ''' Reads the text word by word, where a space, period or comma ends a word, and returns True
    ''' only once it has seen both a number-like word and a street-type word. Example: "123 Main St"
    ''' sets the number flag on "123", skips "Main", and sets the street flag on "St".
    ''' </summary>
    Function GuessAddLine(ByVal stringVal As String) As Boolean
        Dim wordspace As Short
        Dim curpos As Short
        Dim posper As Short
        Dim poscomma As Short
        Dim rv As Boolean
        Dim nIsNumber As Boolean
        Dim sIsStreetType As Boolean
        Dim tempString As String

        curpos = 1
        If Right(stringVal, 1) <> " " Then stringVal = stringVal & " "

        Do
            wordspace = InStr(curpos, stringVal, " ")
            posper = InStr(curpos, stringVal, ".")
            poscomma = InStr(curpos, stringVal, ",")
            ' 9999 stands for an absent delimiter, so it never beats a real position in the
            ' comparisons below.
            If posper <= 0 Then posper = 9999
            If poscomma <= 0 Then poscomma = 9999

            ' The earliest of space, period and comma ends the word; when no space is left,
            ' wordspace is 0 and the loop ends just below.
            If posper > 0 And posper < poscomma And posper < wordspace Then
                wordspace = posper
            Else
                If poscomma > 0 And poscomma < posper And poscomma < wordspace Then
                    wordspace = poscomma
                End If
            End If

            If wordspace <= 0 Then
                Exit Do
            End If
            tempString = Trim(Mid(stringVal, curpos, wordspace - curpos))
            ' A leading "#" is dropped, so "#12" counts as the number 12.
            If (Left(tempString, 1) = "#") Then tempString = Mid(tempString, 2)
            If tempString <> "" Then
                ' The first test that matches decides what a word counts as. The flags are never
                ' cleared, so the number and the street type may come from different words in
                ' either order.
                If IsNumeric(tempString) Then
                    nIsNumber = True
                ElseIf IsNumeric(Left(tempString, (Len(tempString)) - 1)) Then
                    ' Take away letters in e.g., 1125A
                    nIsNumber = True
                ElseIf isNumDashNum(tempString) Then
                    nIsNumber = True
                ElseIf isOrdinal(tempString) Then
                    nIsNumber = True 'ordinals are numbers? e.g., 123 52nd St
                ElseIf isStreetType(tempString) Then
                    sIsStreetType = True
                ElseIf isRR(tempString) Then
                    sIsStreetType = True
                    nIsNumber = True
                ElseIf isApartment(tempString) Then
                    sIsStreetType = True ' Apt e.g., Apt A-14
                End If

            End If

            ' Stops reading as soon as both kinds of word have been seen.
            If nIsNumber And sIsStreetType Then
                Exit Do
            End If

            curpos = wordspace + 1
        Loop

        ' These whole-text tests run only when no word was a street type. A box line still needs a
        ' number word, as in "PO Box 45", but an RR line sets both flags on its own.
        If Not sIsStreetType Then
            ' pass it bad things only if not found
            If isPOBoxLine(stringVal) Then
                sIsStreetType = True
            ElseIf isRRLine(stringVal) Then
                sIsStreetType = True
                nIsNumber = True
            End If
        End If

        If nIsNumber And sIsStreetType Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The input is upper-cased and compared to whole entries, so case does not matter but periods
    ''' do: "ONT." and "ONT" are separate entries.
    ''' </summary>
    Function IsProvince(ByVal province As String) As Boolean
        Dim prov As String

        prov = UCase(province)

        Select Case prov

            Case "ALTA", "ALB", "ALBT", "AB", "ALBERTA"
                Return True

            Case "BC", "B.C.", Le("BRITISH COLUMBIA"), "COLOMBIE-BRITANNIQUE"
                Return True

            Case "MAN", "MB", "MANITOBA"
                Return True

            Case "NB", "NEW BRUNSWICK", "NOUVEAU-BRUNSWICK"
                Return True

            Case "NT"
                Return True

            Case "NS", "NOVA SCOTIA", "NOUVELLE-ECOSSE"
                Return True

            Case "PEI", "PE", "PRINCE EDWARD ISLAND", "ILE-DU-PRINCE-EDOUARD"
                Return True

            Case "QUE", "QC", "PQ", "P.Q.", "QUEBEC", "PROVINCE DE QUEBEC"
                Return True

            Case "SASK", "SK", "SASKATCHEWAN"
                Return True

            Case "YT"
                Return True

            Case "NL", "NF", "NFLD", "TERRE-NEUVE"
                Return True

            Case "ON", "ONT", "ONTARIO", "ONT.", "ON."
                Return True

            Case "NU"
                Return True

            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Returns field 12 of the "~"-separated lookup result, or "" when the lookup is blank; a
    ''' non-blank result must have at least 13 fields.
    ''' </summary>
    Public Function GetCityFromPC(ByRef postalcode As String) As String
        Dim retVal As String = ""
        Dim pclookup As String = caPCAD.PCLookup(ca, postalcode, modSettings.GetDataPath(), modDatabase.GetAddCorrectDBPath(Now, True))
        If String.IsNullOrWhiteSpace(pclookup) Then
            retVal = ""
        Else
            Dim recordFields = pclookup.Split("~")
            retVal = recordFields(12)
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' An exact, case-insensitive substring match returns just that part of the field; otherwise
    ''' the lossy score decides whether the whole field is returned.
    ''' </summary>
    Function DoesContainCity(ByVal stringVal As String, ByRef city As String, ByRef percentMatch As Double) As String
        Dim lossyScore As Double
        Dim startPos As Short = 1
        Dim rv As String = ""

        Dim citypos As Short

        'first, check for an exact match in the string
        citypos = InStr(1, UCase(stringVal), UCase(city))
        If citypos > 0 Then
            ' The text comes from the field, so the caller gets the field's own casing, with the
            ' length of the city name.
            Return Mid(stringVal, citypos, Len(city))
        Else
            lossyScore = IsLossyCompare(stringVal, city)
            ' Otherwise the whole field is returned when the lossy score is at most (1 - percentMatch) times
            ' the city length. With percentMatch 0.75 and a 7-letter city, that limit is 1.75.
            If lossyScore <= (1 - percentMatch) * Len(city) Then
                Return stringVal
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Only the text after the first dash must be numeric, and the dash must not be the first
    ''' character: "A-14" and "12-4" pass, "-5" fails.
    ''' </summary>
    Function isNumDashNum(ByVal stringVal As String) As Boolean
        Dim dashpos As Short

        dashpos = InStr(1, stringVal, "-")
        If dashpos > 1 Then
            If IsNumeric(Mid(stringVal, dashpos + 1)) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Matches a suffix anywhere in the word, so "52ND" passes through its "2ND".
    ''' </summary>
    Function isOrdinal(ByVal stringVal As String) As Boolean

        If InStr(1, UCase(stringVal), "1ST") > 0 _
        Or InStr(1, UCase(stringVal), "2ND") > 0 _
        Or InStr(1, UCase(stringVal), "3RD") > 0 _
        Or InStr(1, UCase(stringVal), "4TH") > 0 _
        Or InStr(1, UCase(stringVal), "5TH") > 0 _
        Or InStr(1, UCase(stringVal), "6TH") > 0 _
        Or InStr(1, UCase(stringVal), "7TH") > 0 _
        Or InStr(1, UCase(stringVal), "8TH") > 0 _
        Or InStr(1, UCase(stringVal), "9TH") > 0 _
        Or InStr(1, UCase(stringVal), "0TH") > 0 Then
            Return True
        Else : Return False
        End If

    End Function

    ''' <summary>
    ''' Strips every trailing period and comma before comparing, so "Ave.," becomes "AVE".
    ''' </summary>
    Function isStreetType(ByVal stringVal As String) As Boolean
        Do
            If Right(stringVal, 1) = "." Or
                Right(stringVal, 1) = "," Then
                stringVal = Left(stringVal, Len(stringVal) - 1)
            Else
                Exit Do
            End If
        Loop
        Select Case UCase(stringVal)
            Case "STREET", "AVENUE", "AUTOROUTE", "BOULEVARD", "BY-PASS",
                "CARRE", "CARREFOUR", "CENTRE", "CHEMIN", "CIRCLE", "CIRCUIT",
                "CONCESSION", "CORNERS", "COURT", "CRESCENT", "CROISSANT",
                "CROSSING", "CUL-DE_SAC", "DIVERSION", "DRIVE", "ECHANGEUR",
                "ESTATES", "EXPRESSWAY", "EXTENSION", "FREEWAY", "GARDEN",
                "GARDENS", "GROUNDS", "HARBOUR", "HEIGHTS", "HIGHLANDS",
                "HIGHWAY", "IMPASSE", "LANDING", "LIMITS", "LOOKOUT",
                "MOUNTAIN", "ORCHARD", "PARK", "PARKWAY", "PASSAGE",
                "PATHWAY", "PLACE", "PLATEAU", "POINT", "PRIVATE", "PROMENADE",
                "RANGE", "ROAD", "ROND-POINT", "ROUTE", "RUELLE", "SENTIER",
                "SQUARE", "SUBDIVISION", "TERRACE", "TERASSE", "THICKET",
                "TOWNLINE", "TURNABOUT", "VILLAGE", "WAY", "TRAIL", "LANE",
                "ST", "AVE", "AV", "AUT", "BOUL", "BLVD", "BYPASS",
                "CAR", "CARREF", "CTR", "CH", "CIR", "CIRCT",
                "CONC", "CRNRS", "CRT", "CRES", "CR", "CROIS", "CROSS", "CDS",
                "DIVERS", "DR", "ECH", "ESPL", "ESTATE", "EXPY", "EXTEN", "FWY",
                "GDNS", "GRNDS", "HARBR", "HTS", "HGHLDS", "HWY", "IMP", "LANDNG",
                "LMTS", "LKOUT", "MTN", "ORCH", "PK", "PKY", "PASS", "PTWAY",
                "PL", "PLAT", "PT", "PVT", "PROM", "RG", "RD", "RDPT", "RTE", "RLE",
                "SENT", "SQ", "SUBDIV", "TERR", "TSSE", "THICK", "TLINE", "TRNABT",
                "VILLGE", "PKWY", "CRESENT", "CRESC", "STR", "CREST", "CT", "HGTS",
                "LINE", "RUE", "BAY", "GATE", "SUCC", "GROVE", "HILL", "CLOSE", "CERCLE"
                Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Besides the listed forms, any word starting with "RR" or "SS", such as "RR3", passes; a
    ''' Boolean function that ends without a Return gives False.
    ''' </summary>
    Function isRR(ByVal stringVal As Object) As Boolean
        Select Case UCase(stringVal)
            Case "RR", "R.R." : Return True
            Case "GD", "G.D." : Return True
            Case "SS", "S.S." : Return True
            Case Else
                ' do the 2-letter thing
                If Left(UCase(stringVal), 2) = "RR" Then Return True
                If Left(UCase(stringVal), 2) = "SS" Then Return True
        End Select

    End Function

    ''' <summary>
    ''' Unlike isStreetType, only one trailing period or comma is removed before the upper-cased
    ''' comparison.
    ''' </summary>
    Function isApartment(ByVal stringVal As Object) As Boolean
        If Right(stringVal, 1) = "." Or
                Right(stringVal, 1) = "," Then
            stringVal = Left(stringVal, Len(stringVal) - 1)
        End If
        Select Case UCase(stringVal)
            Case "APT", "APARTMENT", "SUITE", "FLOOR", "STE", "UNIT", "ROOM", "PENTHOUSE", "RM", "PH", "UNITS"
                Return True
            Case "SALLE", "UNITE", "APP", "BUREAU", "APPARTEMENT", "SALLE"
                Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Any text containing "BOX" passes, so a word such as "BOXWOOD" also counts.
    ''' </summary>
    Function isPOBoxLine(ByVal stringVal As Object) As Boolean
        If InStr(1, UCase(stringVal), "PO BOX") > 0 Then
            Return True
        Else
            If InStr(1, UCase(stringVal), "P.O. BOX") > 0 Then
                Return True
            Else
                If InStr(1, UCase(stringVal), "BOX") > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks for "R.R.", "R R" or "R. R." anywhere in the text, ignoring case.
    ''' </summary>
    Function isRRLine(ByVal stringVal As Object) As Boolean
        If InStr(1, UCase(stringVal), "R.R.") > 0 Then
            Return True
        Else
            If InStr(1, UCase(stringVal), "R R") > 0 Then
                Return True
            Else
                If InStr(1, UCase(stringVal), "R. R.") > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns 0 for text that is not six letter-digit-letter-digit-letter-digit characters once
    ''' spaces are removed; "A0A0A0" also hashes to 0.
    ''' </summary>
    Function HashPCode(ByVal PPCode As String) As Integer
        '
        ' calculates a simplistic hash number,
        ' for the incoming postalcode
        ' then returns it!
        '
        Dim HashVal As Integer
        Dim p1, p2, p3, p4, p5, p6 As String
        Dim spacepos As Short

        PPCode = UCase(PPCode)
        ' Each pass joins the text on both sides of the first space, so "M5V 2T6" becomes
        ' "M5V2T6".
        Do While InStr(PPCode, " ") > 0
            spacepos = InStr(PPCode, " ")
            PPCode = Trim(Left(PPCode, spacepos)) & Trim(Mid(PPCode, spacepos))
        Loop

        If Len(PPCode) <> 6 Then Return 0

        p1 = Left(PPCode, 1)
        p2 = Mid(PPCode, 2, 1)
        p3 = Mid(PPCode, 3, 1)
        p4 = Mid(PPCode, 4, 1)
        p5 = Mid(PPCode, 5, 1)
        p6 = Mid(PPCode, 6, 1)

        ' The comparisons run after UCase, so lowercase letters are accepted.
        If p1 < "A" Or p1 > "Z" Or p3 < "A" Or p3 > "Z" Or p5 < "A" Or p5 > "Z" _
        Or p2 < "0" Or p2 > "9" Or p4 < "0" Or p4 > "9" Or p6 < "0" Or p6 > "9" Then
            ' invalid character in postal code
            Return 0
        End If

        ' Letters are base 26 and digits base 10: "A1B2C3" gives 0, 1, 27, 272, 7074 and then
        ' 70743. The largest value, for "Z9Z9Z9", is 17575999, which fits in an Integer.
        HashVal = Asc(p1) - Asc("A")
        HashVal = (HashVal * 10) + Asc(p2) - Asc("0")
        HashVal = (HashVal * 26) + Asc(p3) - Asc("A")
        HashVal = (HashVal * 10) + Asc(p4) - Asc("0")
        HashVal = (HashVal * 26) + Asc(p5) - Asc("A")
        HashVal = (HashVal * 10) + Asc(p6) - Asc("0")

        Return HashVal

    End Function

End Module
