' Guesses which columns of an imported ADODB recordset hold names, address lines, city, province
' or state, and postal or zip code, and whether its records are mostly Canadian or US. Header
' finders read field names and first-record values. Sampling finders read up to 50 or 100 records
' spread through the recordset and return the first zero-based field index whose values pass a
' string predicate, or -1. Check_If_More_US_Or_CA_Records takes indices found earlier and leaves
' its shares in the three percentage fields. Option Compare Text makes =, < and Select Case string
' tests case-insensitive, but not List.Contains or String.Equals.
Option Compare Text

Imports ADODB
Imports IAddress.DBOLE
Module modGuessCode
   ''' <summary>
   ''' Percent shares computed from ratios rounded to two decimals, written only by whichever test
   ''' runs last in Check_If_More_US_Or_CA_Records; otherPercentage is what remains after the US and
   ''' Canadian shares. When no test applies, the previous values stay.
   ''' </summary>
   Public usPercentage As Double
   Public caPercentage As Double
   Public otherPercentage As Double

   ''' <summary>
   ''' The four possible results of CheckWhichDBsLoadedDT, one per combination of Canadian and US
   ''' data found or not found.
   ''' </summary>
   Public Const CA_ONLY As String = "Canadian DB's only"
   Public Const US_ONLY As String = "US DB's only"
   Public Const CA_AND_US As String = "Canadian and US Databases present"
   Public Const NO_DBS As String = "No Database's present"

   ''' <summary>
   ''' Header spellings used by FindNames. List.Contains compares exactly and ignores Option Compare
   ''' Text, so entries are upper-case and FindNames upper-cases each header and value before the
   ''' lookup.
   ''' </summary>
   Private ReadOnly FIRST_NAMES As New List(Of String) From {"FNAME", "FIRSTNAME", "FIRST_NAME", "F_NAME", "FNAM", "F_NAM", "FNME", "FIRSTNME", "FIRST_NME"}
   Private ReadOnly LAST_NAMES As New List(Of String) From {"LNAME", "LASTNAME", "LAST_NAME", "L_NAME", "LNAM", "L_NAM", "LNME", "LASTNME", "LAST_NME", "SURNAME", "SUR_NAME"}
   Private ReadOnly NAME_ONES As New List(Of String) From {"NAME1", "NAMEONE", "NAME", "NAME_1", "NAME_ONE", "NAM", "NAM1", "NAM_1", "NME", "NME1", "NME_1", "NME_ONE"}
   Private ReadOnly NAME_TWOS As New List(Of String) From {"NAME2", "NAMETWO", "NAME_2", "NAME_TWO", "NAM2", "NAM_2", "NME2", "NMETWO", "NME_TWO"}
   Private ReadOnly NAME_THREES As New List(Of String) From {"NAME3", "NAMETHREE", "NAME_3", "NAME_THREE", "NAM3", "NAM_3", "NME3", "NMETHREE", "NME_3", "NME_THREE"}

   ''' <summary>
   ''' Find all fields that a name can be in and, when encountered, set the field variable passed as reference.
   ''' </summary>
   ''' <param name="fName">Field for first name.</param>
   ''' <param name="lName">Field for last name.</param>
   ''' <param name="name1">Field for initial name field.</param>
   ''' <param name="name2">Field for second name field.</param>
   ''' <param name="name3">Field for third name field.</param>
   ''' <param name="foundFields">List of all found fields.</param>
   ''' <param name="rsTemp">Recordset used to find the headers.</param>
   ''' <param name="maxFields">Amount of fields needed to be checked.</param>
   Public Sub FindNames(ByRef fName As Integer, ByRef lName As Integer, ByRef name1 As Integer,
                        ByRef name2 As Integer, ByRef name3 As Integer, ByRef foundFields As List(Of Integer), ByRef rsTemp As ADODB.Recordset, maxFields As Integer)
      ' Scans fields 0 to maxFields - 1, so here maxFields is a count, while the other finders
      ' loop to maxFields inclusive. It skips indices already in foundFields. Each field is tested
      ' against the first-name, last-name, name-one, name-two and name-three lists in that order,
      ' by header name or first-record value, and only the first list that matches is used. A
      ' later matching field overwrites an earlier one, and out-parameters with no match keep the
      ' caller's values. A header "NAME" sets name1, while "FNAME" sets fName.
      Dim fieldName As String
      Dim fieldValue As String
      ' Only the first record's values are compared, so a file whose first record holds column
      ' titles is matched the same way as one with real headers.
      rsTemp.MoveFirst()
      ' Cycle through all the fields, checking each against name sets.
      For fld As Integer = 0 To maxFields - 1
         If Not foundFields.Contains(fld) Then
            fieldName = rsTemp.Fields(fld).Name.ToUpper()
            fieldValue = rsTemp.Fields(fld).FVSADODB.ToUpper()

            ' Check for first name.
            If FIRST_NAMES.Contains(fieldName) OrElse FIRST_NAMES.Contains(fieldValue) Then
               fName = fld
            ElseIf LAST_NAMES.Contains(fieldName) OrElse LAST_NAMES.Contains(fieldValue) Then
               lName = fld
            ElseIf NAME_ONES.Contains(fieldName) OrElse NAME_ONES.Contains(fieldValue) Then
               name1 = fld
            ElseIf NAME_TWOS.Contains(fieldName) OrElse NAME_TWOS.Contains(fieldValue) Then
               name2 = fld
            ElseIf NAME_THREES.Contains(fieldName) OrElse NAME_THREES.Contains(fieldValue) Then
               name3 = fld
            End If
         End If
      Next
   End Sub

    ''' <summary>
    ''' Reads records one after another from the first: up to 100 of them, or recordCount - 1 when
    ''' there are fewer than 100, so 30 records gives rows 0 to 28. For each record it tests
    ''' string-typed fields 0 to maxFields in order. Returns the index of the first field whose
    ''' trimmed upper-case value is a province or territory name or abbreviation in English or
    ''' French, or -1. Only the column is reported, not the province.
    ''' </summary>
    Function FindProvince(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
      Dim foundprov As Boolean
        rstemp.MoveFirst()
        Dim max As Long
        If recordCount < 100 Then
            max = recordCount - 1
        Else
            max = 100
        End If
        Dim i As Integer = 0
        ' foundprov only turns True inside a matching Case, and the For loop returns straight
        ' after. In practice the loop ends by reaching the sample limit or by returning j.
        While i < max And Not foundprov
            For j As Integer = 0 To maxFields
                If DBADO.IsColumnString(rstemp.Fields(j).Type) Then
                    Dim prov As String = UCase(rstemp.Fields(j).FVSADODB).Trim
                    ' The same code can appear under two provinces ("TN", "NT"); Select Case takes
                    ' the first matching Case, and every branch sets the same flag. This list is
                    ' shorter than IsProvince's: "SASK" and "PROVINCE DE QUÉBEC", for instance,
                    ' match only there.
                    Select Case prov
                        Case Le("ALBERTA"), "AB", "ALB", "ABT"
                            foundprov = True
                        Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                            foundprov = True
                        Case Le("MANITOBA"), "MB", "MAN"
                            foundprov = True
                        Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                            foundprov = True
                        Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
                            foundprov = True
                        Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                            foundprov = True
                        Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), "NT", "NWT", "TN", "TNO"
                            foundprov = True
                        Case Le("ONTARIO"), "ON", "ONT"
                            foundprov = True
                        Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                            foundprov = True
                        Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC")
                            foundprov = True
                        Case Le("SASKATCHEWAN"), "SK", "SS"
                            foundprov = True
                        Case Le("YUKON"), "YK", "YT", "YN"
                            foundprov = True
                        Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT"
                            foundprov = True
                    End Select
                End If
                If foundprov Then
                    Return j
                End If
            Next
            ' Samples here are consecutive records, unlike the spaced sampling in the other
            ' finders.
            rstemp.MoveNext()
            i += 1
        End While
        Return -1
    End Function

    ''' <summary>
    ''' Looks for a combined city-and-province column: a string field in which some space-separated
    ''' word after the first is recognized by GetProvinceSymbol. Returns that field's index, or -1
    ''' when rstemp is Nothing, when no field matches, or when stepping reaches EOF.
    ''' </summary>
    Function FindCityProvince(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
        Dim k As Integer = 0
        If rstemp Is Nothing Then
            Return -1
        End If
        rstemp.MoveFirst()
        Dim limit As Integer
        Dim loop_count As Integer
        ' Above 50 records, 50 samples are taken and each is followed by loop_count + 1 moves,
        ' because the stepping loop runs 0 To loop_count. With 1000 records loop_count is 51, so
        ' samples fall on rows 0, 52, 104 … 988; stepping then reaches EOF and -1 is returned.
        ' With 50 records or fewer the step is two records.
        If recordCount > 50 Then
            limit = 50
            loop_count = Convert.ToInt32(Math.Floor(recordCount * 0.05)) + 1
        Else
            limit = CInt(recordCount - 1)
            loop_count = 1
        End If
        For i As Integer = 1 To limit
            For j As Integer = 0 To maxFields
                If DBADO.IsColumnString(rstemp.Fields(j).Type) Then
                    ' Try every space by splitting the string. Ignore index 0, as it is the street name.
                    Dim Splitted As String() = UCase(rstemp.Fields(j).FVSADODB).Trim().Split(" "c)
                    ' A value with no spaces splits into a single element and is never tested, so
                    ' a province standing alone in its own column is not reported here.
                    For l As Integer = 1 To Splitted.Length - 1
                        If Not String.IsNullOrWhiteSpace(GetProvinceSymbol(Splitted(l))) Then
                            ' City can be one term or 'more'.
                            k = j
                            Return k
                        End If
                    Next
                End If
            Next
            For l = 0 To loop_count
                rstemp.MoveNext()
                If rstemp.EOF Then
                    Return -1
                End If
            Next
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Turns a Canadian-style postal code into an integer by reading it as a mixed-radix number:
    ''' each letter is a base-26 digit with A as 0, and each digit is base 10. Spaces are removed
    ''' first, and anything that is then not exactly letter-digit-letter-digit-letter-digit returns
    ''' 0. For "A1B 2C3": 0*10+1 = 1, 1*26+1 = 27, 27*10+2 = 272, 272*26+2 = 7074, 7074*10+3 =
    ''' 70743. The largest value, for Z9Z9Z9, is 17575999, well within Integer.
    ''' </summary>
    Function HashPCode(ByVal PPCode As String) As Integer
        PPCode = UCase(PPCode)
        ' Each pass joins the trimmed text up to the first space with the trimmed text after it.
        ' This removes that space and any spaces around it, so "A1B  2C3" becomes "A1B2C3".
        While InStr(PPCode, " ", CompareMethod.Text) > 0
            Dim iFoundSpace As Integer
            iFoundSpace = InStr(PPCode, " ", CompareMethod.Text)
            PPCode = Trim(Left(PPCode, iFoundSpace)) & Trim(Mid(PPCode, iFoundSpace))
        End While
        If Len(PPCode) <> 6 Then
            Return 0
        End If
        Dim ch1 As String = Left(PPCode, 1)
        Dim dig1 As String = Mid(PPCode, 2, 1)
        Dim ch2 As String = Mid(PPCode, 3, 1)
        Dim dig2 As String = Mid(PPCode, 4, 1)
        Dim ch3 As String = Mid(PPCode, 5, 1)
        Dim dig3 As String = Mid(PPCode, 6, 1)
        ' The code was upper-cased on entry, so Asc of a letter minus 65 gives 0 to 25 and Asc of
        ' a digit minus 48 gives 0 to 9.
        If ch1 < "A" Or ch1 > "Z" Or ch2 < "A" Or ch2 > "Z" Or ch3 < "A" Or ch3 > "Z" Or dig1 < "0" Or dig1 > "9" Or dig2 < "0" Or dig2 > "9" Or dig3 < "0" Or dig3 > "9" Then
            Return 0
        End If
        Return ((((((Asc(ch1) - 65) * 10 + Asc(dig1) - 48) * 26 + Asc(ch2) - 65) * 10 + Asc(dig2) - 48) * 26 + Asc(ch3) - 65) * 10 + Asc(dig3) - 48)
    End Function

   ''' <summary>
   ''' In terms of preference, this function will set variable passed by reference if found.
   ''' </summary>
   ''' <param name="rsTemp">Recordset to be used in order to find specific fields.</param>
    Public Sub GuessColumnsByHeaderName(ByRef rsTemp As ADODB.Recordset, ByVal maxFields As Integer, ByRef ADD As Integer, ByRef add2 As Integer, ByRef city As Integer, ByRef prov As Integer,
                                        ByRef pc As Integer)
      ' Check if the recordset is set.
      If (rsTemp IsNot Nothing) Then
         ' For every string-typed field 0 to maxFields, the trimmed upper-case header name is
         ' tested first. Only when the name matches no category is the first record's value tested
         ' against the same spellings. A later matching field overwrites an earlier one, and a
         ' category with no match leaves the caller's value untouched. "CITYPROV" and "CITYPROVPC"
         ' set only city. When rsTemp is Nothing, nothing is changed.
         rsTemp.MoveFirst()

         ' Cycle through the fields.
         For fields As Integer = 0 To maxFields
            If DBADO.IsColumnString(rsTemp.Fields(fields).Type) Then
               Dim fieldValue As String = rsTemp.Fields(fields).FVSADODB.ToUpper().Trim()
                Dim fieldName As String = rsTemp.Fields(fields).Name.ToUpper().Trim()

                Select Case fieldName
                    ' Check Address.
                    Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1"
                        ADD = fields
                    Case "ADD2", "ADDRESS2", "ADDRESS 2"
                        add2 = fields
                        ' Check City.
                    Case "CITY", "CITYPROV", "CITYPROVPC"
                        city = fields
                        ' Check Province.
                    Case "PROV", "PROVINCE", "STATE"
                        prov = fields
                        ' Check Postal Code.
                    Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE"
                        pc = fields
                    ' The value fallback lets a first record holding titles such as "ADDRESS" or
                    ' "ZIP" mark columns whose header names match none of the spellings.
                    Case Else
                        Select Case fieldValue
                            ' Check Address.
                            Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1"
                                ADD = fields
                            Case "ADD2", "ADDRESS2", "ADDRESS 2"
                                add2 = fields
                                ' Check City.
                            Case "CITY", "CITYPROV", "CITYPROVPC"
                                city = fields
                                ' Check Province.
                            Case "PROV", "PROVINCE", "STATE"
                                prov = fields
                                ' Check Postal Code.
                            Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE"
                                pc = fields
                        End Select
                End Select
            End If
         Next
      End If
   End Sub

   ''' <summary>
   ''' Finds the second address line next to the address column ADD. add2 is reset to -1 first and
   ''' stays -1 when ADD is -1. The method tries three things in order: a header named like ADD's
   ''' header with "2", a first-record value named the same way, and finally the column right after
   ''' ADD when that column's values contain apartment or box words.
   ''' </summary>
   Public Sub FindAdd2(ByRef rstemp As ADODB.Recordset, ByRef add2 As Integer, ByVal ADD As Integer, ByVal city As Integer, ByVal maxFields As Integer)
      add2 = -1
      If ADD = -1 Then Exit Sub
      Dim fname As String
      'FIRST, try to find "ADD2 or ADD 2 field
        Dim fieldreference As Boolean
        If rstemp.Fields(ADD).Name.Length > 1 Then
            Dim Fieldnumber As Integer
            ' fieldreference is True for headers made of "F" followed by an integer, such as "F3".
            ' For those headers the first record's values are compared instead of the names.
            ' StartsWith is case-sensitive here, so "f3" is treated as a real name.
            fieldreference = rstemp.Fields(ADD).Name.StartsWith("F") And Integer.TryParse(rstemp.Fields(ADD).Name.Substring(1), Fieldnumber)
        Else
            fieldreference = False
        End If
        If Not fieldreference Then
            If Right(" " & rstemp.Fields(ADD).Name, 1) = "1" Then
                ' A trailing "1" is swapped for "2"; otherwise "2" is appended. For "ADDRESS1",
                ' Len is 8, so Left of " ADDRESS1" gives " ADDRESS", and Trim after appending
                ' gives "ADDRESS2"; "ADDR" gives "ADDR2".
                fname = Trim(Left(" " & rstemp.Fields(ADD).Name, Len(rstemp.Fields(ADD).Name)) & "2")
            Else
                fname = Trim(rstemp.Fields(ADD).Name & "2")
            End If
            For i As Integer = 0 To maxFields
                ' Every field, ADD included, is compared, and the first header equal to fname,
                ' ignoring case, wins.
                If UCase(fname) = UCase(rstemp.Fields(i).Name) Then
                    add2 = i
                    Exit Sub
                End If
            Next
        Else
            rstemp.MoveFirst()
            ' The same derivation as for header names, applied to ADD's value in the first record:
            ' "ADDRESS 1" becomes " ADDRESS " plus "2", trimmed to "ADDRESS 2".
            If Right(Space(1) & rstemp.Fields(ADD).FVSADODB, 1) = "1" Then
                fname = Trim(Left(Space(1) & rstemp.Fields(ADD).FVSADODB, Len(rstemp.Fields(ADD).FVSADODB)) & "2")
            Else
                fname = Trim(rstemp.Fields(ADD).FVSADODB & "2")
            End If
            ' Check all fields.
            For i As Integer = 0 To maxFields
                If UCase(fname) = UCase(rstemp.Fields(i).FVSADODB) Then
                    add2 = i
                    Exit Sub
                End If
            Next
        End If
        'if we get here we still haven't found it
        If add2 = -1 Then
            If ADD <> -1 AndAlso city <> -1 Then
                ' The apartment test is only tried when exactly one column lies between ADD and
                ' city, and only that column, ADD + 1, is examined.
                If city - ADD = 2 Then
                    ' last resort, see if the record seems appartment addr
                    Dim appartLabel As New List(Of String) From {
                        "APARTMENT",
                        "AP",
                        "APP",
                        "APPARTEMENT",
                        "APT",
                        "BLDG",
                        "BOX",
                        "BUREAU",
                        "LPH",
                        "PENTHOUSE",
                        "PH",
                        "PIECE",
                        "RM",
                        "ROOM",
                        "SALLE",
                        "STE",
                        "SUITE",
                        "TH",
                        "TOWNHOUSE",
                        "TWNHSE",
                        "UN",
                        "UNIT",
                        "UNITE",
                        "RR",
                        "RURAL ROUTE",
                        "ROUTE",
                        "R.R.",
                        "P.O.",
                        "POBOX",
                        "PO",
                        "BOX"
                    }
                    ' Up to 11 non-blank values are examined, because iterCount is checked before
                    ' it is incremented. Blank values are skipped without counting, so a mostly
                    ' blank column can be read to the end of the recordset.
                    Dim iterCount As Integer = 0
                    rstemp.MoveFirst()
                    While Not rstemp.EOF AndAlso iterCount <= 10
                        Dim add2Val As String = rstemp.Fields(ADD + 1).FVSADODB.Trim
                        If Not String.IsNullOrWhiteSpace(add2Val) Then
                            iterCount += 1
                            ' Words come from splitting on single spaces and are compared exactly
                            ' after upper-casing, so "APT" matches but "APT." or "#APT" does not.
                            Dim Splitted As String() = Split(add2Val, Space(1), , vbTextCompare)
                            For Each Splitte As String In Splitted
                                If appartLabel.Contains(Splitte.ToUpper) Then
                                    add2 = ADD + 1
                                    Exit Sub
                                End If
                            Next
                        End If
                        rstemp.MoveNext()
                    End While
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the upper-cased argument equals any listed Canadian province or territory
    ''' spelling, English or French. The argument is not trimmed here; the callers in this module
    ''' trim it first. Codes such as "NE" and "TN" also pass IsState, so one value can count for
    ''' both countries.
    ''' </summary>
    Function IsProvince(ByVal province As String) As Boolean
        Dim lookingprov As String
        lookingprov = UCase(province)
        Select Case lookingprov
            Case Le("ALBERTA"), "AB", "ALB", "ABT"
                Return True
            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                Return True
            Case Le("MANITOBA"), "MB", "MAN"
                Return True
            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                Return True
            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("NEWFOUNDLAND AND LABRADOR"), Le("TERRE-NEUVE-ET-LABRADOR"), Le("TERRE NEUVE ET LABRADOR"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
                Return True
            Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                Return True
            Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), "NT", "NWT", "TN", "TNO"
                Return True
            Case Le("ONTARIO"), "ON", "ONT"
                Return True
            Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                Return True
            Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC"), Le("PROVINCE DE QUÉBEC")
                Return True
            Case Le("SASKATCHEWAN"), "SK", "SS", Le("SASK")
                Return True
            Case Le("YUKON"), "YK", "YT", "YN"
                Return True
            Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Trims and upper-cases its own argument, then returns True for US states, territories, freely
    ''' associated states and military codes in full, abbreviated and some misspelled forms;
    ''' anything else gives False. A Nothing argument throws at Trim.
    ''' </summary>
    Function IsState(ByVal state As String) As Boolean

        Select Case state.Trim.ToUpper
            Case "ALABAMA", "AL", "ALA", "ALAB", "A_L"
                Return True
            Case "ALASKA", "AK", "A_K", "ALSAKA"
                Return True
            Case "AMERICAN SAMOA", "AS", "A_S"
                Return True
            Case "ARIZONA", "AZ", "ARZIONA"
                Return True
            Case "ARKANSAS", "AR"
                Return True
            Case "CALIFORNIA", "CA", "CALI", "C_A", "CALFIONIA"
                Return True
            Case "COLORADO", "CO", "COL", "C_O"
                Return True
            Case "CONNECTICUT", "CT", "C_O", "CONN"
                Return True
            Case "DELAWARE", "DE", "DEL", "D_E"
                Return True
            Case "DISTRICT OF COLUMBIA", "DC", "D_C"
                Return True
            Case "FEDERATED STATES OF MICRONESIA", "FM"
                Return True
            Case "FLORIDA", "FL", "F_L", "FLOR"
                Return True
            Case "GEORGIA", "GA", "GEOR", "G_A"
                Return True
            Case "GUAM", "GU", "G_U"
                Return True
            Case "HAWAII", "HI", "HAW", "H_I"
                Return True
            Case "IDAHO", "ID", "IDA", "I_D"
                Return True
            Case "ILLINOIS", "IL", "I_L"
                Return True
            Case "INDIANA", "IN", "I_N"
                Return True
            Case "IOWA", "IA", "I_A"
                Return True
            Case "KANSAS", "KS", "KAN"
                Return True
            Case "KENTUCKY", "KY", "KENUTCKY"
                Return True
            Case "LOUISIANA", "LA", "L_A"
                Return True
            Case "MAINE", "ME"
                Return True
            Case "MARSHALL ISLANDS", "MH", "M_H"
                Return True
            Case "MARYLAND", "MD"
                Return True
            Case "MASSACHUSETTS", "MA", "MASS"
                Return True
            Case "MICHIGAN", "MI", "MICH"
                Return True
            Case "MINNESOTA", "MN"
                Return True
            Case "MISSISSIPPI", "MS"
                Return True
            Case "MISSOURI", "MO", "M_O"
                Return True
            Case "MONTANA", "MT", "MONT"
                Return True
            Case "NEBRASKA", "NE", "NEB"
                Return True
            Case "NEVADA", "NV", "NEV", "NEVA"
                Return True
            Case "NEW HAMPSHIRE", "NH", "NEW HAMP"
                Return True
            Case "NEW JERSEY", "NJ", "NEW JERS"
                Return True
            Case "NEW MEXICO", "NM", "NEW MEX"
                Return True
            Case "NEW YORK", "NY"
                Return True
            Case "NORTH CAROLINA", "NC", "NORTH CARO"
                Return True
            Case "NORTH DAKOTA", "ND", "NORTH DAT"
                Return True
            Case "NORTHERN MARIANA ISLANDS", "MP", "NORTHERN MAIRNA ISLANDS"
                Return True
            Case "OHIO", "OH", "OHI"
                Return True
            Case "OKLAHOMA", "OK", "OKLA"
                Return True
            Case "OREGON", "OR", "O_R"
                Return True
            Case "PALAU", "PW"
                Return True
            Case "PENNSYLVANIA", "PA", "P_A"
                Return True
            Case "PUERTO RICO", "PURETO RICO", "PR", "P_R"
                Return True
            Case "RHODE ISLAND", "RI", "R_I", "RHODE_ISLAND", "RHODE-ISLAND", "RHODEISLAND"
                Return True
            Case "SOUTH CAROLINA", "SC", "S_C", "SOUTH_CAROLINA", "SOUTH-CAROLINA", "SOUTHCAROLINA", "S CAROLINA", "S_CAROLINA", "S-CAROLINA", "SCAROLINA"
                Return True
            Case "SOUTH DAKOTA", "SD", "SOUTH_DAKOTA", "SOUTH-DAKOTA", "SOUTHDAKOTA"
                Return True
            Case "TENNESSEE", "TN", "T_N"
                Return True
            Case "TEXAS", "TX", "T_X"
                Return True
            Case "UTAH", "UT", "U_T"
                Return True
            Case "VERMONT", "VT", "V_T"
                Return True
            Case "VIRGIN ISLANDS", "VI", "VIRGIN_ISLANDS", "VIRGIN-ISLANDS", "VIRGINISLANDS", "V ISLANDS", "V_ISLANDS"
                Return True
            Case "VIRGINIA", "VIRGINA", "VA", "V_A", "VIGRINA"
                Return True
            Case "WASHINGTON", "WA", "W_A", "WASH"
                Return True
            Case "WEST VIRGINIA", "WV", "WEST_VIRGINIA", "WEST-VIRGINIA", "WESTVIRGINIA", "W VIRGINIA", "W-VIRGINIA", "WVIRGINIA"
                Return True
            Case "WISCONSIN", "WI", "W_I"
                Return True
            Case "WYOMING", "WY", "W_Y"
                Return True
            ' The armed-forces codes make "AE", "AP" and "AA" count as states, so a column holding
            ' those short codes can pass as a state column.
            Case "AE", "ARMED FORCES EUROPE"
                Return True
            Case "AP", "ARMED FORCES PACIFIC"
                Return True
            Case "AA", "ARMED FORCES AMERICAS"
                Return True
        End Select

        Return False
    End Function

    Function FixPC(ByVal pc As String) As String
        If IsPC(pc) Then
            Dim pcVal As String
            If Len(pc) = 7 Then
                pcVal = Mid(pc, 2, 1)
                If UCase(pcVal) = "O" Or pcVal = "o" Then
                    ' Mid(pc, 3, 5) is everything after position 2 of a seven-character code, so
                    ' the length stays 7.
                    pc = Left(pc, 1) & "0" & Mid(pc, 3, 5)
                ElseIf pcVal = "I" Or pcVal = "i" Then
                    pc = Left(pc, 1) & "1" & Mid(pc, 3, 5)
                End If
                'Else skip
                pcVal = Mid(pc, 5, 1)
                If UCase(pcVal) = "O" Or pcVal = "o" Then
                    pc = Left(pc, 4) & "0" & Mid(pc, 6, 3)
                ElseIf pcVal = "I" Or pcVal = "i" Then
                    pc = Left(pc, 4) & "1" & Mid(pc, 6, 3)
                End If

                pcVal = Mid(pc, 7, 1)
                If UCase(pcVal) = "O" Or pcVal = "o" Then
                    pc = Left(pc, 6) & "0"
                ElseIf pcVal = "I" Or pcVal = "i" Then
                    pc = Left(pc, 6) & "1"
                End If
            ElseIf Len(pc) = 6 Then
                pcVal = Mid(pc, 2, 1)
                If UCase(pcVal) = "O" Or pcVal = "o" Then
                    pc = Mid(pc, 1, 1) & "0" & Mid(pc, 3, 4)
                ElseIf pcVal = "I" Or pcVal = "i" Then
                    pc = Mid(pc, 1, 1) & "1" & Mid(pc, 3, 4)
                End If

                pcVal = Mid(pc, 4, 1)
                If UCase(pcVal) = "O" Or pcVal = "o" Then
                    pc = Left(pc, 3) & "0" & Mid(pc, 5, 2)
                ElseIf pcVal = "I" Or pcVal = "i" Then
                    pc = Left(pc, 3) & "1" & Mid(pc, 5, 2)
                End If

                pcVal = Mid(pc, 6, 1)
                If UCase(pcVal) = "O" Or pcVal = "o" Then
                    pc = Left(pc, 5) & "0"
                ElseIf pcVal = "I" Or pcVal = "i" Then
                    pc = Left(pc, 5) & "1"
                End If
            End If
        End If
        Return pc.Trim
    End Function

    ''' <summary>
    ''' True only for a Canadian-shaped code: six characters alternating letter and digit, starting
    ''' with a letter, after one space or hyphen in the fourth position of a seven-character value
    ''' is removed. "A1B-2C3" and "a1b 2c3" pass. "A1B2C", "AIB2C3" and purely numeric values fail.
    ''' </summary>
    Function IsPerfectPC(ByVal pc As String) As Boolean
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Then pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            ' When a space was removed, the hyphen test sees the already shortened text, whose
            ' fourth character is then a digit, so at most one separator is dropped.
            If Mid(pc, 4, 1) = "-" Then pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
        End If
        Dim ch As String
        If Len(pc) <> 6 Then Return False
        If IsNumeric(pc) Then Return False
        ' Each pass reads the first character and then drops it, so c is the position: odd
        ' positions must be letters and even ones digits.
        For c As Int16 = 1 To 6
            ch = Mid(pc, 1, 1)
            If c Mod 2 = 0 Then
                'check for digit
                If (ch >= "0" And ch <= "9") Then
                Else
                    Return False
                End If
            Else
                'check for alphanumeric
                'canada post changed the rules for pcode when they changed validation
                'so that all alphanumerics, digits, letters, etc are accepted
                If (ch >= "A" And ch <= "Z") Or (ch >= "a" And ch <= "z") Then
                Else
                    Return False
                End If
            End If
            pc = Mid(pc, 2)
        Next
        Return True
    End Function


    ''' <summary>Attemps to make PC eligible for validation.</summary>
    Function CleanUpPC(ByVal pc As String, ByRef putSpace As Boolean) As String
        Dim ch As String
        Dim temppc As String = ""
        Dim returnpc As String

        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Or Mid(pc, 4, 1) = "-" Then
                temppc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        Else
            temppc = pc
        End If

        ' temppc is still empty when a seven-character value had no separator, so the length test
        ' returns the input unchanged.
        If Len(temppc) <> 6 Or IsNumeric(temppc) Then
            Return pc
        End If
        ' returnpc keeps all six characters, because temppc is consumed one character per pass
        ' below.
        returnpc = temppc
        For c As Int16 = 1 To 6
            ch = Mid(temppc, 1, 1)
            If c Mod 2 = 0 Then
                'check for digit
                If (ch >= "0" And ch <= "9") Or ch = "O" Or ch = "I" Or ch = "o" Or ch = "i" Then
                Else
                    Return pc
                End If
            Else
                'check for alphanumeric
                'canada post changed the rules for pcode when they changed validation
                'so that all alphanumerics, digits, letters, etc are accepted
                If (ch >= "A" And ch <= "Z") Or (ch >= "a" And ch <= "z") Or ch = "0" Or ch = "1" Then
                Else
                    Return pc
                End If
            End If
            temppc = Mid(temppc, 2)
        Next

        If putSpace Then returnpc = Mid(returnpc, 1, 3) & " " & Mid(returnpc, 4)

        Return returnpc
    End Function

    ''' <summary>
    ''' Identify a PC column by checking its structure, first for perfect PCs, then for any PC.
    ''' </summary>
    ''' <returns>Field index with a PC column.</returns>
    Public Function FindPc(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal MaxFields As Integer) As Integer
        ' Returns the first field whose values look like postal codes, preferring a column of
        ' exact codes. The first pass accepts only String values passing IsPerfectPC; the second
        ' accepts any non-null value passing IsPC. Each pass starts at the first record, tests
        ' fields 0 to MaxFields per sample and steps forward, wrapping to the first record at EOF.
        ' Any exception is reported through GenericException with the stage marker held in
        ' find_pc_err_debug_console, and -1 is returned.
        Dim find_pc_err_debug_console As String = "1"
        Dim k As Integer
        Try
            If rstemp Is Nothing Then
                Return -1
            End If
            rstemp.MoveFirst()
            Dim limit As Integer
            Dim loop_count As Integer
            Dim found_bad_pc As Boolean
            ' Each pass takes limit - 1 samples, because k starts at 1 and runs while below limit.
            ' Above 50 records, each sample is followed by loop_count + 1 moves: with 2000 records
            ' loop_count is 11, so 49 samples fall 12 rows apart, from row 0 to row 576. With 10
            ' records the samples are rows 0, 2, 4, 6, 8 and then 0, 2, 4 after wrapping.
            If recordCount > 50 Then
                limit = 50
                loop_count = Convert.ToInt32(Math.Floor(recordCount * 0.005)) + 1
            Else
                limit = CInt(recordCount - 1)
                loop_count = 1
            End If
            k = 1
            find_pc_err_debug_console = "7"
            'Look for perfect pc column from beginning (1) to the number of samples or
            'available number of records (record_count)
            While k < limit
                For i As Integer = 0 To MaxFields
                    If IsDBNull(rstemp.Fields(i).Value) Then
                        found_bad_pc = True
                    ElseIf rstemp.Fields(i).Value.GetType Is GetType(System.String) Then
                        found_bad_pc = Not IsPerfectPC(rstemp.Fields(i).FVSADODB.Trim)
                    Else
                        found_bad_pc = True
                    End If
                    If Not found_bad_pc Then
                        Return i
                    End If
                Next
                For i As Integer = 0 To loop_count
                    If rstemp.EOF Then rstemp.MoveFirst()
                    rstemp.MoveNext()
                Next
                ' The EOF checks before each move and after the moves keep the cursor on a real
                ' record, so the next sample never reads fields at EOF.
                If rstemp.EOF Then rstemp.MoveFirst()
                k += 1
            End While
            k = 1
            find_pc_err_debug_console = "20"
            rstemp.MoveFirst()

            'Look for first field which looks like pc
            While k < limit
                For i As Integer = 0 To MaxFields
                    find_pc_err_debug_console = "20" & "-" & i
                    If IsDBNull(rstemp.Fields(i).Value) Then
                        found_bad_pc = True
                    Else
                        ' Any non-null value is read through FVSADODB here, whatever its type, so
                        ' a numeric column can also match if IsPC accepts its text.
                        found_bad_pc = Not IsPC(rstemp.Fields(i).FVSADODB.Trim)
                    End If
                    If Not found_bad_pc Then
                        Return i
                    End If
                Next
                For i As Integer = 0 To loop_count
                    If rstemp.EOF Then rstemp.MoveFirst()
                    rstemp.MoveNext()
                Next
                If rstemp.EOF Then rstemp.MoveFirst()
                k += 1
            End While
        Catch ex As Exception
            GenericException(ex, Le("IADD:2028"), find_pc_err_debug_console)
        End Try

        Return -1

    End Function

    ''' <summary>
    ''' Returns the first space-separated word of the trimmed name that does not end with a comma or
    ''' a period. This skips a surname written with a comma or a title ending in a period: "DR. JANE
    ''' DOE" gives "JANE" and "DOE, JANE" gives "JANE". When every word ends in a comma or period,
    ''' the original Name is returned. Name is not changed, even though it is ByRef.
    ''' </summary>
    Function FindFirstName(ByRef Name As String) As String
        Dim Pos, Pos1 As Integer
        Dim Result As String
        Dim ResultArr() As String = New String() {}

        Pos = InStr(Trim(Name), " ", CompareMethod.Text)

        ' An empty Name comes back as it is. A Name made only of spaces trims to nothing, collects
        ' no words and is also returned unchanged.
        If Pos = 0 And Len(Name) = 0 Then
            Return Name
        End If
        Result = Trim(Name)
        Pos1 = 0

        While Pos > 0
            Pos1 += 1
            ' ReDim Preserve ResultArr(Pos1) makes Pos1 + 1 slots; only indices 0 to Pos1 - 1 are
            ' filled and read.
            ReDim Preserve ResultArr(Pos1)
            ResultArr(Pos1 - 1) = Mid(Result, 1, Pos - 1)
            Result = Mid(Result, Pos + 1)
            Pos = InStr(Result, " ", CompareMethod.Text)
        End While

        If Len(Result) > 0 Then 'If a name is entered in the field e.g. one name only or last name
            Pos1 = Pos1 + 1
            ReDim Preserve ResultArr(Pos1)
            ResultArr(Pos1 - 1) = Result
        End If
      Dim quickName As String = ""

        For i As Integer = 0 To Pos1 - 1
            If Right(ResultArr(i), 1) <> "," AndAlso Not Right(ResultArr(i), 1) = "." Then
                quickName = ResultArr(i)
                Exit For
            End If
        Next

      If String.IsNullOrWhiteSpace(quickName) Then
         quickName = Name
      End If

      Return quickName
    End Function

   ''' <summary>
   ''' Returns a courtesy title with a trailing space for sex "M" or "F", ignoring case under Option
   ''' Compare Text. lang "E" gives the English form and any other lang gives the French one. Other
   ''' sex values give an empty string.
   ''' </summary>
   Function PrefixGender(ByRef sex As String, ByRef lang As String) As String
      If sex = "M" Then
         If lang = "E" Then
            PrefixGender = "Mr. "
         Else
            PrefixGender = "M. "
         End If

      ElseIf sex = "F" Then
         If lang = "E" Then
            PrefixGender = "Ms. "
         Else
            PrefixGender = "Mme. "
         End If
      Else
         PrefixGender = ""
      End If
   End Function
   Function Genderised() As Boolean
      ' Returns True when the import recordset has a NameGender column. Under On Error Resume
      ' Next, a failed lookup sets Err.Number instead of throwing, and that number is checked.
      ' Err.Clear first keeps an earlier error from being mistaken for a missing column.
      On Error Resume Next
      Err.Clear()

      If ImpFile.Rstemp.Fields("NameGender").Name = "NameGender" Then
         If Err.Number <> 0 Then
            Return False
         Else
            Return True
         End If
      End If
   End Function

   ''' <summary>
   ''' Replaces the userNames table in db with a copy from the user gender database. The old table
   ''' is dropped first; then, if that file exists, a SELECT INTO using Jet's external-database
   ''' syntax copies userNames across with DBADO.DBPWD as the password. Returns False when the file
   ''' is missing or any step throws, and in that case the old table may already be gone.
   ''' </summary>
   Function LinkUserGender(ByRef db As DBADO) As Boolean
      Try
         db.DropTable(db, "userNames")
        If Not System.IO.File.Exists(GetUserGenderDatabase()) Then Return False
         db.Execute("SELECT * INTO userNames From [MS Access;DATABASE=" & GetUserGenderDatabase() & ";Pwd=" & DBADO.DBPWD & ";].[userNames]")
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>Attempts to check for a field containing a state.
   ''' Will not count for CA if in a .Us file
   ''' Only counts for state if the column is different
   ''' Ok if it finds a state in the same column as a PCode for a .Us file
   ''' </summary>
    Public Function FindUS_State(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
        ' Looks for a US state column. Above 50 records, 50 samples are taken, each followed by
        ' limit moves: with 1000 records limit is 51, giving rows 0, 51, 102 … 969 before EOF
        ' returns -1. A column is returned as soon as a second state value turns up in the column
        ' where the last new state was recorded. Exact "CA" values are not tested as states. If
        ' all samples are read without a state column, the last column that held "CA" is returned.
        ' The cursor is always rewound.
        Dim haveMaxSampleSize As Long
        Dim foundCA As Integer = -1
        Dim foundUS As Integer = -1
        Dim StateValue As String = ""
        Try
            If rstemp Is Nothing Then
                Return -1
            End If
            rstemp.MoveFirst()
            Dim limit As Integer
            If recordCount > 50 Then
                haveMaxSampleSize = 50
                limit = Convert.ToInt32(Math.Floor(recordCount * 0.05)) + 1
            Else
                haveMaxSampleSize = CInt(recordCount - 1)
                limit = 1
            End If
            For i As Long = 1 To haveMaxSampleSize
                For j As Integer = 0 To maxFields
                    Dim State_Filed_Value As String = rstemp.Fields(j).FVSADODB.Trim.ToUpper
                    If Not State_Filed_Value.Equals("CA") Then
                        If IsState(State_Filed_Value) Then
                            ' A second state in the column recorded last returns that column. With
                            ' "NY" and then "TX" in column 4, the first sets foundUS to 4 and the
                            ' second returns 4.
                            If j = foundUS Then
                                Return (j)
                            End If
                            ' A state in another column replaces the candidate only when its value
                            ' differs from the one recorded; the same state repeated elsewhere
                            ' leaves foundUS alone.
                            If foundUS = -1 OrElse Not StateValue.Equals(State_Filed_Value) Then
                                'Will Not count for CA if in a US file
                                'Only counts for state if the column is different
                                'Ok if it finds a state in the same column as a PCode for .Us file
                                StateValue = State_Filed_Value
                                foundUS = j
                            End If
                        End If
                    Else
                        foundCA = j
                    End If
                Next
                For k = 1 To limit
                    If rstemp.EOF Then
                        Return -1
                    End If
                    rstemp.MoveNext()
                Next
            Next
            Return foundCA
        Catch ex As Exception
            Return -1
        Finally
            If rstemp IsNot Nothing Then rstemp.MoveFirst()
        End Try

    End Function

   ''' <summary>
   ''' Looks for a US city column, using the preferred-city and zip tables of CityState.mdb, which
   ''' are loaded whole into DataTables before sampling. With no zip column, it returns the first
   ''' string field whose trimmed value is 6 to 26 characters, neither starts nor ends with a digit,
   ''' is not a common person name, and equals a preferred city. With a zip column, it looks up the
   ''' preferred city for each sampled zip and returns the first field equal to it (5 to 26
   ''' characters). Sampling matches FindCityProvince, and the cursor is rewound afterwards.
   ''' </summary>
   Public Function FindUS_City(ByRef rstemp As ADODB.Recordset, ByRef zip As Integer, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
      Dim i As Long 'counter for records
      Dim j As Integer 'counter for fields
      Dim k As Long
      Dim cityval As String
      Dim priorcityval As String

      Dim Table_DistinctPreferedCityName As New DataTable()
      Dim Table_ZipCodes As New DataTable()

      If rstemp Is Nothing Then Return -1

      rstemp.MoveFirst()

      Dim limit As Integer
      Dim loop_count As Integer
      If recordCount > 50 Then
         limit = 50
         loop_count = Convert.ToInt32(Math.Floor(recordCount * 0.05)) + 1
      Else
         limit = CInt(recordCount - 1)
         loop_count = 1
      End If

      ' The database is opened before the Try, so a missing or unreadable CityState.mdb throws to
      ' the caller instead of returning -1.
      Using currentDb As DBOLE = New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DatabaseTypeEnum.Access2000,
                                           DBOLE.OpenModeEnum.READ, False, "")
         Using da As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM Distinct_Prefered_City_Name", currentDb.connection)
            da.Fill(Table_DistinctPreferedCityName)
         End Using

         Using da As New System.Data.OleDb.OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", currentDb.connection)
            da.Fill(Table_ZipCodes)
         End Using
      End Using

      Try
         If zip = -1 Then
            For i = 1 To limit
                For j = 0 To maxFields
                    If DBADO.IsColumnString(rstemp.Fields(j).Type) Then
                        ' In the filter below, quotes in the value are doubled so the filter text
                        ' stays a valid string literal, and the upper-cased value is compared with
                        ' Prefered_City.
                        cityval = rstemp.Fields(j).FVSADODB.Trim
                        'Could the value be a city ?
                        If Len(cityval) > 5 AndAlso Len(cityval) < 27 AndAlso Not IsNumeric(Microsoft.VisualBasic.Left(cityval, 1)) AndAlso Not IsNumeric(Microsoft.VisualBasic.Right(cityval, 1)) AndAlso
                            Disregard_Cities_that_Sound_like_Names(cityval) = False AndAlso
                                Table_DistinctPreferedCityName.Select("Prefered_City='" & cityval.Replace("'", "''").ToUpper & "'").Length > 0 Then
                            'Found a match for city so return row
                            Return j
                        End If
                    End If
                Next
                For k = 0 To loop_count
                    If rstemp.EOF Then
                        Return -1
                    End If
                    rstemp.MoveNext()
                Next
            Next
        Else
            For i = 1 To limit
                ' Only the first five characters are used, so a ZIP+4 value such as "12345-6789"
                ' is looked up as "12345".
                priorcityval = Microsoft.VisualBasic.Left(rstemp.Fields(zip).FVSADODB, 5)
                If IsZipcode(Table_ZipCodes, priorcityval) Then
                    'is a valid us zipcode / postal code
                    Dim cityCode As String = GetCityFromZip(Table_DistinctPreferedCityName, priorcityval).Trim.ToUpper
                    ' GetCityFromZip gives an empty string when the city table has no row for the
                    ' zip. The length test then rejects every field, so that sample finds nothing.
                    For j = 0 To maxFields
                        cityval = rstemp.Fields(j).FVSADODB.Trim.ToUpper
                        If cityval.Length >= 5 AndAlso cityval.Length <= 26 AndAlso
                           Not IsNumeric(cityval.Substring(0, 1)) AndAlso
                           Not IsNumeric(cityval.Substring(cityval.Length - 1, 1)) Then
                            If cityval = cityCode Then
                                'Found a match for city so return row
                                Return j
                            End If
                        End If
                    Next
                End If
                For k = 0 To loop_count
                    If rstemp.EOF Then
                        Return -1
                    End If
                    rstemp.MoveNext()
                Next
            Next
        End If
      Catch
      Finally
         ' The Catch is empty, so an error while sampling ends in -1 after the rewind.
         rstemp.MoveFirst()
      End Try

      Return -1
   End Function

    ''' <summary>
    ''' Will search the table for a field with a certain USZip4Code.
    ''' Takes the first five digits of the code.
    ''' </summary>
    Function FindUS_ZipCodes(ByRef rstemp As ADODB.Recordset, recordCount As Integer, ByVal maxFields As Integer) As Integer
        ' Returns the first field whose trimmed value ends with a digit and starts with five
        ' digits found in Distinct_Zipcodes, checked by a parameterized COUNT query per candidate.
        ' Up to 100 records are sampled (recordCount - 1 below 100). The first sample is record 0;
        ' each later one is reached by rewinding and moving CInt(Rnd() * (recordCount - 1)) times,
        ' so samples may repeat. Any exception returns -1, and the cursor is always rewound.
        Dim i As Integer 'counter for records
        Dim j As Integer
        Dim haveMaxSampleSize As Integer

        If rstemp Is Nothing Then Return -1

        ' Open database connection.
        Try
            Using uszip As DBOLE = New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DatabaseTypeEnum.Access2000,
                                             DBOLE.OpenModeEnum.READ, False, "YOUR_DB_PASSWORD")
                rstemp.MoveFirst()
                ' Cycle properly.
                If recordCount > 99 Then
                    haveMaxSampleSize = 100
                Else
                    haveMaxSampleSize = recordCount - 1
                End If
                ' Cycle through every field checking for zipcodes.
                For i = 1 To haveMaxSampleSize
                    For j = 0 To maxFields
                        ' Both conditions short-circuit, so a null value is never read as text.
                        ' "12345-6789" passes because it ends in a digit and its first five
                        ' characters are numeric.
                        If Not IsDBNull(rstemp.Fields(j).Value) AndAlso
                            IsNumeric(Microsoft.VisualBasic.Right(rstemp.Fields(j).FVSADODB.Trim, 1)) Then
                            Dim PC As String = Microsoft.VisualBasic.Left(rstemp.Fields(j).FVSADODB.Trim, 5)
                            If IsNumeric(PC) AndAlso PC.Length = 5 Then
                                ' The first 5 digits are numeric.  Now check against zipcodes.
                                ' Can crash with a wrong ACS file. Faulty installation.
                                Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT count(*) as cnt FROM Distinct_Zipcodes WHERE ZIP=@fvalue", uszip.connection)
                                    ' Passing the value as a parameter keeps quotes in field data
                                    ' from changing the query text.
                                    cmd.Parameters.Add("@fvalue", OleDb.OleDbType.VarWChar).Value = PC
                                    Using rst As OleDb.OleDbDataReader = cmd.ExecuteReader()
                                        ' A count above zero means the five digits are a listed
                                        ' zip.
                                        If rst.Read() AndAlso FVI(rst, "cnt") > 0 Then
                                            ' Key found. Return result.
                                            Return j
                                        End If
                                    End Using
                                End Using
                            End If
                        End If
                    Next
                    ' Set back to start.  Jump a random number of records from top.
                    rstemp.MoveFirst()
                    For k As Integer = 0 To CInt(Rnd() * (recordCount - 1)) - 1
                        rstemp.MoveNext()
                    Next
                Next
            End Using
        Catch
            Return -1
        Finally
            rstemp.MoveFirst()
        End Try

        ' Defaults to -1.
        Return -1
    End Function

   ''' <summary>
   ''' Returns the trimmed Prefered_City of the first row whose zip equals the trimmed argument,
   ''' doubling single quotes to keep the filter valid. An unknown zip, a filter error or a missing
   ''' column gives an empty string.
   ''' </summary>
   Private Function GetCityFromZip(ByRef Table_DistinctPreferedCityName As DataTable, ByVal zipcode As String) As String
      Try
         Dim dr() As DataRow = Table_DistinctPreferedCityName.Select("zip='" & zipcode.Trim.Replace("'", "''") & "'")
         If dr.Length > 0 Then
            Return dr(0).Item("Prefered_City").ToString.Trim
         End If
      Catch
      End Try
      Return System.String.Empty
   End Function

   ''' <summary>
   ''' Returns the first string field, 0 to MaxFields, whose value in a sampled record begins with
   ''' "URB" in any case, under Option Compare Text; otherwise -1. statecol is only a gate: a
   ''' negative value returns -1 at once. Sampling matches FindCityProvince, errors give -1, and the
   ''' cursor is rewound.
   ''' </summary>
   Public Function FindUS_Urb(ByRef rstemp As ADODB.Recordset, ByRef statecol As Integer, ByVal recordCount As Long, ByVal MaxFields As Integer) As Integer
      Dim i As Long
      Dim j As Integer
      Dim k As Integer

      ' Indicates that it has not located a state field.
      If statecol < 0 Then Return -1
      Try
         If rstemp Is Nothing Then Return -1

         rstemp.MoveFirst()
         Dim limit As Integer
         Dim loop_count As Integer
         If recordCount > 50 Then
            limit = 50
            loop_count = Convert.ToInt32(Math.Floor(recordCount * 0.05)) + 1
         Else
            limit = CInt(recordCount - 1)
            loop_count = 1
         End If
         For i = 1 To limit
            For j = 0 To MaxFields
               If Not rstemp.EOF AndAlso Not IsDBNull(rstemp.Fields(j).Value) AndAlso
                  DBADO.IsColumnString(rstemp.Fields(j).Type) AndAlso
                  Microsoft.VisualBasic.Left(rstemp.Fields(j).FVSADODB, 3) = "URB" Then Return j
            Next
            For k = 0 To loop_count
               If rstemp.EOF Then
                  Return -1
               End If
               rstemp.MoveNext()
            Next
         Next
      Catch
         Return -1
      Finally
         If rstemp IsNot Nothing Then rstemp.MoveFirst()
      End Try
      Return -1
   End Function

    ''' <summary>
    ''' Attempts to find a field containing the address.
    ''' </summary>
    Public Function FindUS_Add1(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
        ' Returns the first field whose trimmed upper-case value is longer than four characters
        ' and passes GuessAddLine, or -1. The cursor is rewound only if it is at EOF, so the first
        ' sample is the current record.
        Dim currentPos As Integer

        Try
            ' No recordset found.
            If rstemp Is Nothing Then Return -1

            If rstemp.EOF Then rstemp.MoveFirst()

            Dim iteration_Count As Long
            If recordCount > 50 Then
                iteration_Count = 50
            Else
                iteration_Count = recordCount - 1
            End If
            currentPos = 0
            For k As Long = 1 To iteration_Count
                For i As Integer = 0 To maxFields
                    If Not rstemp.EOF Then
                        Dim fieldData As String = rstemp.Fields(i).FVSADODB.Trim.ToUpper
                        If fieldData.Length > 4 Then
                            If GuessAddLine(fieldData) Then
                                Return i
                            End If
                        End If
                    End If
                Next
                ' After each sample the cursor goes back to the first record and moves currentPos
                ' records. currentPos grows by 50; when it equals 50 or passes the last record, it
                ' is replaced by a random row from 0 to recordCount - 2. With 200 records, a first
                ' random row of 120 is followed by 170 and then by a new random row.
                currentPos += 50
                rstemp.MoveFirst()
                If currentPos = 50 OrElse currentPos > recordCount - 1 Then
                    currentPos = Floor((recordCount - 1) * Rnd())
                End If
                For l As Integer = 0 To currentPos - 1
                    rstemp.MoveNext()
                Next
            Next
        Catch
        Finally
            If rstemp IsNot Nothing Then rstemp.MoveFirst()
        End Try
        ' Return error.
        Return -1
    End Function

   ''' <summary>
   ''' Returns True when the text holds both a street-number-like word (a number, a number with one
   ''' trailing character, number-dash-number, an ordinal or a rural route) and a street-type-like
   ''' word (a street type, rural route, PO box or apartment word). Whole-line PO box and
   ''' rural-route tests can fill a missing street type. Words end at a space, a period, or a comma
   ''' followed by a space. For "123 MAIN ST", "123" sets the number flag, and the result then rests
   ''' on the helpers accepting "MAIN" or "ST".
   ''' </summary>
   Public Function GuessAddLine(ByVal stringVal As String) As Boolean
      ' The appended space makes the last word end in a delimiter, so it is tested like the
      ' others.
      If Not stringVal.EndsWith(Space(1)) Then
            stringVal += Space(1)
      End If
      Dim positionStart As Integer = 1, positionSpace As Integer, positionDot As Integer, positionComma As Integer
      Dim streetnumberfound As Boolean = False, streettypefound As Boolean = False

      Do
         positionSpace = InStr(positionStart, stringVal, Space(1), CompareMethod.Text)
         positionDot = InStr(positionStart, stringVal, ".", CompareMethod.Text)
         positionComma = InStr(positionStart, stringVal, "," & Space(1), CompareMethod.Text)

            'make periods and commas act like spaces if they are not inside a 'word' ie 123 rue St-Augustin
            ' puts certain(commonly used?) 'end-of-phrase' characters into consideration as the presence
            ' of the end-of-phrase character in this location is uncharacteristic of addresses

            If positionDot <= 0 Then positionDot = 9999
            ' A missing period or comma is set to 9999 so it never wins the comparison below; the
            ' nearest of space, period and ", " then ends the word. For "APT.5 MAIN" the period at
            ' 4 comes before the space at 6, so the word is "APT" and the next word starts at 5.
            If positionComma <= 0 Then positionComma = 9999
            If positionDot > 0 And positionDot < positionComma And
               positionDot < positionSpace Then
                  positionSpace = positionDot
            ElseIf positionComma > 0 And positionComma < positionDot And
               positionComma < positionSpace Then
                  positionSpace = positionComma
            End If

            ' InStr returns 0 once positionStart passes the last space, and the loop ends on that
            ' value. For ", " the position found is the comma's, so the next word starts at the
            ' space and is trimmed.
            If positionSpace > 0 Then
                Dim possibleadd As String = Trim(Mid(stringVal, positionStart, positionSpace - positionStart))
                ' meant to eliminate false ordinarls (with #'s and as suffixes to words)
                If Left(possibleadd, 1) = "#" Then possibleadd = Mid(possibleadd, 2)
                If Not String.IsNullOrWhiteSpace(possibleadd) Then
                    ' The number-with-suffix test drops only the last character: "12A" counts
                    ' because "12" is numeric, while "1ST" leaves "1S", which is not, so it goes
                    ' on to isOrdinal. A one-character word leaves an empty string, which is not
                    ' numeric.
                    If IsNumeric(possibleadd) Then
                        ' standalone number
                        streetnumberfound = True
                    ElseIf IsNumeric(Left(possibleadd, Len(possibleadd) - 1)) Then
                        ' Signifies number with ordinal (such as 1st, 2nd, 3rd, ###th)
                        streetnumberfound = True
                    ElseIf IsNumDashNum(possibleadd) Then
                        ' signifies that the field possiblyadd is a variant of number-dash-number (such as 1-3, P0G-1H0, I-94, etc)
                        streetnumberfound = True
                    ElseIf isOrdinal(possibleadd) Then
                        streetnumberfound = True
                    ElseIf IsStreetType(possibleadd) Then
                        ' The field possiblyadd matches one of the entries within the street abbreviation table
                        streettypefound = True
                    ElseIf IsRR(possibleadd) Then
                        ' used for when street types aren't used (looking for fields with RR in them)
                        ' also handles invalid pobox fields (such as pobox)
                        streettypefound = True
                        streetnumberfound = True
                    ElseIf IsPOBox(possibleadd) Then
                        ' used for when street types aren't used (looking for fields with BOX in them)
                        streettypefound = True
                    ElseIf isApartment(possibleadd) Then
                        ' used for when street types aren't used (looking for fields with UNIT in them)
                        streettypefound = True
                    End If
                End If
            End If

            ' Scanning stops as soon as both flags are set.
            If streetnumberfound Then
                If streettypefound Then
                    Exit Do
                End If
            End If

            positionStart = positionSpace + 1
        Loop Until positionSpace <= 0

        ' The whole-line checks run only when no word gave a street type; a rural-route line sets
        ' both flags.
        If Not streettypefound Then
            If IsPOBoxLine(stringVal) Then
                streettypefound = True
            ElseIf IsRRLine(stringVal) Then
                streettypefound = True
                streetnumberfound = True
            End If
        End If

        If streetnumberfound Then
            Return streettypefound
        End If
        Return False
    End Function

   ''' <summary>
   ''' Samples the records to decide whether US or Canadian records are in the majority.
   ''' </summary>
   ''' <returns>"US_DB" or "CA_DB".</returns>
    Public Function Check_If_More_US_Or_CA_Records(ByVal prov As Integer, ByVal pc As Integer, ByVal state As Integer, ByVal zip As Integer, ByRef rstemp As ADODB.Recordset, recordCount As Long) As String
        ' Chooses between US and Canadian data by counting samples, and returns "CA_DB" at once
        ' without CityState.mdb. The sample count comes from ImpFile.recordcount (100 above 100,
        ' otherwise all), while the step uses the recordCount argument. Each sample is followed by
        ' floor(recordCount * 0.007) + 2 moves, wrapping to the first record at EOF, so 1000
        ' records give a step of 9. A tie in every test that runs, or an exception, returns
        ' "CA_DB". Once the database file is found, the elapsed time is logged.
        Dim us_records As Integer
        Dim ca_records As Integer
        Dim haveMaxSampleSize As Long
        Dim number_of_cycles_through_each_us_record As Long
        Dim us_pave As New DataTable()
        Dim us_zipcode As String

        If ImpFile.recordcount > 100 Then
            haveMaxSampleSize = 100
            number_of_cycles_through_each_us_record = Convert.ToInt64(Math.Floor(recordCount * 0.007)) + 1
        Else
            haveMaxSampleSize = ImpFile.recordcount
            number_of_cycles_through_each_us_record = 1
        End If

        If Not System.IO.File.Exists(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb") Then
            Return "CA_DB"
        Else
            D.FileLog(D.LOG_FILE_STOPWATCH, "Enter Check_IF_More_US_Or_CA_Records")
            Dim watch As Stopwatch = Stopwatch.StartNew
            watch.Reset()
            watch.Start()
            Try

                rstemp.MoveFirst()
                ' Cycle properly.

                Using uszip As DBOLE = New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                    ' All distinct zips are loaded once into us_pave, and each sample is checked
                    ' against that table instead of a new query.
                    Using da As New System.Data.OleDb.OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", uszip.connection)
                        da.Fill(us_pave)
                    End Using
                End Using

                ' The four tests run in this order, and a tie falls through to the next. The first
                ' two never both run, and the last two reset the counts, so a tied earlier test does
                ' not add to a later one.
                If pc = zip And zip <> -1 Then
                    ' With postal code and zip in the same column, one sample can count for both
                    ' sides. "A1B 2C3" counts for Canada if IsPC accepts it, and "12345-6789"
                    ' counts for the US if its five digits are a listed zip.
                    For i As Long = 1 To haveMaxSampleSize

                        'Does the PC Field look like PC to a USer
                        us_zipcode = rstemp.Fields(zip).FVSADODB.Trim
                        If IsPC(us_zipcode) Then
                            ca_records += 1
                        End If


                        'Extract the first five digits of the PC Field and does the PC Field look like a Zipcode to the system
                        us_zipcode = Microsoft.VisualBasic.Left(us_zipcode, 5).Trim
                        If IsNumeric(us_zipcode) AndAlso us_zipcode.Length = 5 AndAlso IsZipcode(us_pave, us_zipcode) Then
                            us_records += 1
                        End If

                        For k As Long = 0 To number_of_cycles_through_each_us_record
                            rstemp.MoveNext()
                            If rstemp.EOF Then rstemp.MoveFirst()
                        Next
                    Next

                    ' Shares are ratios rounded to two decimals, times 100. Out of 100 samples, 37
                    ' US and 52 Canadian hits give 37 and 52, leaving otherPercentage at 11.
                    usPercentage = Math.Round(CDbl(us_records / haveMaxSampleSize), 2) * 100
                    caPercentage = Math.Round(CDbl(ca_records / haveMaxSampleSize), 2) * 100
                    otherPercentage = Math.Round(CDbl(100 - (usPercentage + caPercentage)), 2)

                    If us_records > ca_records Then
                        Return "US_DB"
                    ElseIf us_records < ca_records Then
                        Return "CA_DB"
                    End If
                End If

                If pc > -1 AndAlso zip > -1 Then
                    If pc <> zip Then
                        rstemp.MoveFirst()
                        For i As Long = 1 To haveMaxSampleSize
                            Dim pcValue As String = rstemp.Fields(pc).FVSADODB
                            'Extract the first five digits of the zip code
                            us_zipcode = Microsoft.VisualBasic.Left(rstemp.Fields(zip).FVSADODB, 5).Trim
                            ' Here the Canadian test takes precedence per record: a record counts
                            ' for the US only when its postal-code column fails IsPC.
                            If IsPC(pcValue) Then
                                ca_records += 1
                            ElseIf IsNumeric(us_zipcode) AndAlso us_zipcode.Length = 5 AndAlso IsZipcode(us_pave, us_zipcode) Then
                                us_records += 1
                            End If
                            For k As Long = 0 To number_of_cycles_through_each_us_record
                                rstemp.MoveNext()
                                If rstemp.EOF Then rstemp.MoveFirst()
                            Next
                        Next
                        usPercentage = Math.Round(CDbl(us_records / haveMaxSampleSize), 2) * 100
                        caPercentage = Math.Round(CDbl(ca_records / haveMaxSampleSize), 2) * 100
                        otherPercentage = Math.Round(CDbl(100 - (usPercentage + caPercentage)), 2)
                        If us_records > ca_records Then
                            Return "US_DB"
                        ElseIf us_records < ca_records Then
                            Return "CA_DB"
                        End If
                    End If
                End If

                If state = prov And state > -1 Then
                    us_records = 0
                    ca_records = 0
                    rstemp.MoveFirst()
                    For i As Long = 1 To haveMaxSampleSize
                        Dim workingstate As String = rstemp.Fields(state).FVSADODB.Trim
                        ' Both tests run on the same value, so codes present in both lists, such
                        ' as "NE" or "TN", count for each side and cancel out.
                        If IsState(workingstate) Then
                            us_records += 1
                        End If
                        If IsProvince(workingstate) Then
                            ca_records += 1
                        End If
                        For k As Long = 0 To number_of_cycles_through_each_us_record
                            rstemp.MoveNext()
                            If rstemp.EOF Then rstemp.MoveFirst()
                        Next
                    Next
                    usPercentage = Math.Round(CDbl(us_records / haveMaxSampleSize), 2) * 100
                    caPercentage = Math.Round(CDbl(ca_records / haveMaxSampleSize), 2) * 100
                    otherPercentage = Math.Round(CDbl(100 - (usPercentage + caPercentage)), 2)
                    If us_records > ca_records Then
                        Return "US_DB"
                    ElseIf us_records < ca_records Then
                        Return "CA_DB"
                    End If
                End If

                If prov > -1 AndAlso state > -1 AndAlso state <> prov Then
                    us_records = 0
                    ca_records = 0
                    rstemp.MoveFirst()
                    For i As Long = 1 To haveMaxSampleSize
                        Dim workingstate As String = rstemp.Fields(state).FVSADODB.Trim
                        Dim workingprov As String = rstemp.Fields(prov).FVSADODB.Trim
                        ' State and province columns are tested independently, so one record can
                        ' count for both sides.
                        If IsState(workingstate) Then
                            us_records += 1
                        End If
                        If IsProvince(workingprov) Then
                            ca_records += 1
                        End If
                        For k As Long = 0 To number_of_cycles_through_each_us_record
                            rstemp.MoveNext()
                            If rstemp.EOF Then rstemp.MoveFirst()
                        Next
                    Next
                    usPercentage = Math.Round(CDbl(us_records / haveMaxSampleSize), 2) * 100
                    caPercentage = Math.Round(CDbl(ca_records / haveMaxSampleSize), 2) * 100
                    otherPercentage = Math.Round(CDbl(100 - (usPercentage + caPercentage)), 2)
                    If us_records > ca_records Then
                        Return "US_DB"
                    ElseIf us_records < ca_records Then
                        Return "CA_DB"
                    End If
                End If
            Catch
            Finally
                watch.Stop()
                D.FileLog(D.LOG_FILE_STOPWATCH, "Exit Check_If_More_US_Or_CA_Records:" & watch.Elapsed.ToString)
            End Try

            ' Reached when every applicable test tied or no test applied, as when all four indices
            ' are -1.
            Return "CA_DB"
        End If
    End Function


   ''' <summary>
   ''' Returns True when the whole upper-cased value is one of a fixed set of common first names and
   ''' surnames, or "CANADA"; partial matches do not count. FindUS_City uses it so that a name
   ''' column whose values match a city is not taken as the city column.
   ''' </summary>
   Function Disregard_Cities_that_Sound_like_Names(ByRef city As String) As Boolean
      Dim citycheck As String

      citycheck = UCase(city)

      Select Case citycheck
         Case "SMITH", "JONES", "MARTIN", "ALEX", "ALEXANDER", "ALFRED", "ALICE", "ALLEN", "ALVIN", "ANGELA", "ALICIA", "AUSTIN", "ADRIAN", "ANDERSON", "ANITA", "AMANADA", "ANGIE", "ARNOLD", "ASHLEY", "BENSON", "BENOIT", "BRADLEY", "BRADY", "BEVERLY", "BROOK", "BRUCE", "BRITTANY", "BATES", "BLACK", "BRYAN", "CANADA", "CARRIE", "CATHERINE", "CARMEN", "CECIL", "CHRISTOPHER", "CLARK", "CONRAD", "CUMMINGS", "CHRISTINE", "DANIELS", "DAVID", "DAVIS", "DENNIS", "DIANA", "DAVIDSON", "DILLON", "DONNA", "DOROTHY", "DOUGLAS", "DREW", "DUNCAN", "EDDY", "EDWARD", "EDWARDS", "ELIZABETH", "ELLIOTT", "ERIN", "FRANKLIN", "FREDERICK", "GARDNER", "GLEN", "GARCIA", "GODFREY", "GRAHAM", "HARRIS", "HECTOR", "HELEN", "HENDRIX", "HELENA", "HOLLY", "HUMPHREY", "HOBBS", "JACK", "JACKSON", "JACOB", "JOSEPH", "JEFFERSON", "JEFFREY", "JENKINS", "JEROME", "JOYCE", "JOANNA", "JUSTIN", "KATHLEEN", "KATHRYN", "KELLY", "KEVIN", "KERR", "KIM", "LAURA", "LEONA", "LAWTON", "LEROY", "LESLIE", "LINCOLN", "LUCAS", "LYNN", "LYNCH", "MARTHA", "MARTINEZ", "MARVIN", "MARTY", "MELISSA", "MITCHELL", "MURRAY", "MARCY", "MICHAEL", "MILLER", "MORGAN", "MYRA", "NANCY", "NELSON", "OLIVER", "PAUL", "PAULINE", "PHILIP", "PEGGY", "OSBORNE", "QUINN", "RAVEN", "RAY", "REX", "RILEY", "ROBERT", "ROGERS", "ROY", "ROBERTA", "ROBERTS", "RODNEY", "SCOTT", "SETH", "SHARON", "SMITH", "SUSAN", "SYLVESTER", "SHANNON", "SAVAGE", "TERRY", "THOMAS", "THERESA", "THOMPSON", "TINA", "TODD", "TONY", "TUCKER", "VICTOR", "VICTORIA", "WESLEY", "WHITE", "WILLIAMS", "WILLIS", "WILSON", "ZACHARY"
            Return True

         Case Else
            Return False
      End Select

   End Function

   ''' <summary>Checks which postal databases are present.</summary>
   Function CheckWhichDBsLoadedDT() As String
      ' Canadian data counts as present when either of two files is in the current data folder,
      ' or, failing that, in the future data folder. US data counts as present when either of two
      ' files is in the US folder. Each hit is traced with its folder, and the result is one of
      ' the four constants. Any error jumps to errHandler, and the function then returns Nothing.
      Dim CA_db_present As Boolean
      Dim US_db_present As Boolean
      On Error GoTo errHandler
      ' Inits.
      Dim US_path As String = GetUSDataCurrentPath()
      Dim CA_db As String = GetDataCurrentPath()
      CA_db = AddDirSep(CA_db)
      US_path = AddDirSep(US_path)
      If My.Computer.FileSystem.FileExists(CA_db & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(CA_db & "rcode.fsc") Then Trace("iAddress_CheckWhichDBsLoadedDT:" & CA_db) : CA_db_present = True
      If Not CA_db_present Then
         CA_db = GetDataFuturePath()
         CA_db = AddDirSep(CA_db)
         If My.Computer.FileSystem.FileExists(CA_db & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(CA_db & "rcode.fsc") Then Trace("iAddress_CheckWhichDBsLoadedDT:" & CA_db) : CA_db_present = True
      End If

      If My.Computer.FileSystem.FileExists(US_path & "pave.mdb") OrElse My.Computer.FileSystem.FileExists(US_path & "zip4zip.cfl") Then Trace("iAddress_CheckWhichDBsLoadedDT:" & US_path) : US_db_present = True
      ' Checks which DBs are present.
      If US_db_present And CA_db_present Then
         Return CA_AND_US
      ElseIf CA_db_present Then
         Return CA_ONLY
      ElseIf US_db_present Then
         Return US_ONLY
      Else
         Return NO_DBS
      End If

      ' Error handler.
      Exit Function
errHandler:
   End Function
End Module
