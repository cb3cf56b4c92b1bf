' Classifies single words or whole address lines as French address terms, street types,
' directions, rural route or PO box markers, apartment designators, number-dash-number values and
' ordinals, with every function returning a Boolean. Option Compare Text makes the Select Case
' matches and InStr in this module ignore case. The .NET Contains and StartsWith calls compare by
' ordinal, so the functions that use them upper-case their input first.
Option Compare Text

Module modAddressTools

    ''' <summary>
    ''' Matches the whole string exactly, with no trimming, so a trailing period or comma makes a
    ''' known term such as "RUE." return False.
    ''' </summary>
    Function IsFrench(stringVal As String) As Boolean
        Select Case stringVal
            Case "AV", "RUE", "BOUL", "POINTE", "VOIE"
                Return True
            Case "APP", "CSP", "CH", "CP", "SUCC"
                Return True
            Case "CASE", "POSTAL", "BUREU", "APPARTEMENT"
                Return True
            Case "BUREAU", "UNITE", "PIECE", "SALLE"
                Return True
            Case "COTE", "CROIS", "RANG", "BDP"
                IsFrench = True
                Return True
            Case "TSSE", "ALLEE", "POSTE", "AUT"
                Return True
            Case "MONTEE", "NO", "NORD-OUEST", "NORD-EST"
                Return True
            Case "SO", "SUD-OUEST", "OUEST", "SUD-EST"
                Return True
            Case "NORD", "EST", "OUEST", "SUD", "O"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Function IsStreetType(stringVal As String) As Boolean
        ' Trailing periods and commas are removed before matching, so "Ave.," becomes "AVE" and
        ' matches.
        stringVal = stringVal.TrimEnd(".", ",").ToUpper
        Select Case stringVal
            Case "STREET", "AVENUE", "AUTOROUTE", "BOULEVARD", "BY-PASS", "CARRE", "CARREFOUR", "CENTRE", "CHEMIN", "CIRCLE", "CIRCUIT", "CONCESSION", "CORNERS", "COURT", "CRESCENT", "CROISSANT", "CROSSING",
                 "CUL-DE-SAC", "DIVERSION", "DRIVE", "ECHANGEUR", "ESTATES", "EXPRESSWAY", "EXTENSION", "FREEWAY", "GARDENS", "GROUNDS", "HARBOUR", "HEIGHTS",
                 "HIGHLANDS", "HIGHWAY", "IMPASSE", "LANDING", "LIMITS", "LOOKOUT", "MOUNTAIN", "ORCHARD", "PARK", "PARKWAY", "PASSAGE", "PATHWAY", "PLACE",
                 "PLATEAU", "POINT", "PRIVATE", "PROMENADE", "RANGE", "ROAD", "ROND-POINT", "ROUTE", "RUELLE", "SENTIER", "SQUARE", "SUBDIVISION", "TERRACE", "TERASSE",
                 "THICKET", "TOWNLINE", "TURNABOUT", "VILLAGE", "WAY", "TRAIL", "LANE"
                Return True
            Case "ST", "AVE", "AV", "AUT", "BOUL", "BLVD", "BYPASS", "CAR", "CARREF", "CTR", "CH", "CIR", "CIRCT", "CONC", "CRNRS", "CRT", "CRES", "CR", "CROIS", "CROSS", "CDS", "DIVERS", "DR", "ECH", "ESPL", "ESTATE",
                 "EXPY", "EXTEN", "FWY", "GDNS", "GRNDS", "HARBR", "HTS", "HGHLDS", "HWY", "IMP", "LANDNG", "LMTS", "LKOUT", "MTN", "ORCH", "PK", "PKY", "PASS", "PTWAY", "PL", "PLAT", "PT", "PVT", "PROM",
                 "RG", "RD", "RDPT", "RTE", "RLE", "SENT", "SQ", "SUBDIV", "TERR", "TSSE", "THICK", "TLINE", "TRNABT", "VILLGE", "PKWY"
                Return True
            Case "CRESENT", "CRESC", "STR", "CREST", "CT", "HGTS"
                Return True
            Case "LINE", "RUE", "BAY", "GATE", "SUCC", "GROVE", "HILL", "CLOSE", "CERCLE"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Function IsStreetDirection(stringVal As String) As Boolean
        ' Every period is removed, not just trailing ones, so "N.E." becomes "NE"; commas are not
        ' removed.
        stringVal = stringVal.Replace(".", "")
        Select Case stringVal
            Case "N", "E", "W", "S", "O", "NE", "NW", "SE", "SW", "NO", "SO", "NORD", "SUD", "OUEST", "EST", "NORD-OUEST", "NORD-EST", "SUD-OUEST", "SUD-EST"
                Return True
            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' The parameter has no declared type, so it is an Object and the ToUpper and StartsWith calls
    ''' are resolved at run time.
    ''' </summary>
    Function IsRR(stringVal) As Boolean
        stringVal = stringVal.toupper
        Select Case stringVal
            Case "RR", "R.R."
                Return True
            Case "GD", "G.D."
                Return True
            Case "SS", "S.S."
                Return True
            Case Else
                ' Any token that begins with RR or SS also counts, so "RR2" and "SS15" return True
                ' without a separate number token.
                If stringVal.startswith("RR") Then
                    Return True
                ElseIf stringVal.startswith("SS") Then
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

    ''' <summary>
    ''' Compares the whole upper-cased string, so "PO BOX 12" returns False here while IsPOBoxLine
    ''' accepts it.
    ''' </summary>
    Function IsPOBox(stringVal As String) As Boolean
        stringVal = stringVal.ToUpper
        Select Case stringVal
            Case "P.O.", "PO", "BOX", "PO BOX"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Function IsPOBoxLine(stringVal As String) As Boolean
        stringVal = stringVal.ToUpper
        ' The "BOX" test alone covers both longer patterns, so any line containing BOX, such as
        ' "Box 45", returns True.
        Return stringVal.Contains("PO BOX") OrElse stringVal.Contains("P.O. BOX") OrElse stringVal.Contains("BOX")
    End Function
    Function IsRRLine(stringVal As String) As Boolean
        stringVal = stringVal.ToUpper
        ' The \b word boundary means "R R" is found only where the first R starts a word, as in "R
        ' R 3".
        Return stringVal.Contains("R.R.") OrElse Text.RegularExpressions.Regex.IsMatch(stringVal, "\bR R") OrElse stringVal.Contains("R. R.")
    End Function

    Function IsApartment(stringVal As String) As Boolean
        stringVal = stringVal.TrimEnd(".", ",").ToUpper
        Select Case stringVal
            Case "APT", "APARTMENT", "SUITE", "FLOOR", "STE", "UNIT", "ROOM", "PENTHOUSE", "RM", "PH", "UNITS"
                Return True
            Case "SALLE", "UNITE", "APP", "BUREAU", "APPARTEMENT", "SALLE"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Function IsNumDashNum(stringVal As String) As Boolean
        Dim index As Short
        ' InStr returns the 1-based position of the first dash, or 0 when there is none.
        index = InStr(1, stringVal, "-", CompareMethod.Text)
        ' Requiring a position above 1 rejects strings with no dash or with a leading dash, such
        ' as "-4".
        If index > 1 Then
            ' Only the text after the dash is checked. "12-4" gives index 3 and the tail "4", so
            ' it returns True, and "A-4" returns True as well. When a check fails, the function
            ' ends without a Return and yields the default False.
            If IsNumeric(Mid(stringVal, index + 1)) Then
                Return True
            End If
        End If
    End Function

    Function IsOrdinal(stringVal As String) As Boolean
        stringVal = stringVal.ToUpper
        ' Matches a digit followed by a suffix anywhere in the string, so "21ST" matches "1ST" and
        ' "12TH" matches "2TH".
        If stringVal.Contains("1ST") OrElse stringVal.Contains("2ND") OrElse stringVal.Contains("3RD") OrElse stringVal.Contains("4TH") OrElse stringVal.Contains("5TH") OrElse stringVal.Contains("6TH") OrElse stringVal.Contains("7TH") OrElse stringVal.Contains("8TH") OrElse stringVal.Contains("9TH") OrElse stringVal.Contains("0TH") OrElse stringVal.Contains("1TH") OrElse stringVal.Contains("2TH") OrElse stringVal.Contains("3TH") Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
