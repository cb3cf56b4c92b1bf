' Guesses which column indexes of an imported DataTable hold names, address lines, city, province
' or state, and postal or zip codes, and judges whether the records lean Canadian or US. Most
' finders sample rows at a stride, test every column's cells with pattern checks or lookups, and
' return the first matching column index or -1. Some read row 0 as possible header text, while
' others start sampling at row 1. The US finders read lookup tables from CityState.mdb in the US
' data folder. Some guesses feed others: FindAdd2 takes the address and city indexes, FindUS_City
' may take a zip index, and Check_If_More_US_Or_CA_Records takes the four location indexes and
' rewrites the percentage fields.
Imports System.Data.OleDb
Imports System.IO
Imports jobWizUS.modUSSettings
Imports jobWizUS.modSettings
Imports jobWizUS.modEnvironment
Imports jobWizUS.modStartup
Imports jobWizUS.modUtility
Imports jobWizUS.modStandardUtils
Imports jobWizUS.modFileUtils
Imports jobWizUS.modDateTimeUtils
Imports jobWizUS.modGenericError
Imports jobWizUS.modParseUtils
Imports jobWizUS.modUSUtility
Imports jobWizUS.modSTDRecordSetUtils

Module modGuessCodeDBTable

#Region "Declarations"

    ''' <summary>
    ''' Shares of sampled rows that Check_If_More_US_Or_CA_Records last counted as US, Canadian or
    ''' neither, on a 0 to 100 scale rounded to whole percents. Each test it runs overwrites all
    ''' three, and a return before any test runs leaves the previous values in place.
    ''' </summary>
    Public usPercentageDBT As Double
    Public caPercentageDBT As Double
    Public otherPercentageDBT As Double

    ''' <summary>
    ''' The four possible results of CheckWhichDBsLoaded, chosen purely from which data files exist
    ''' on disk.
    ''' </summary>
    Public Const CA_ONLY_DBT As String = "Canadian DB's only"
    Public Const US_ONLY_DBT As String = "US DB's only"
    Public Const CA_AND_US_DBT As String = "Canadian and US Databases present"
    Public Const NO_DBS_DBT As String = "No Database's present"


    ''' <summary>
    ''' Spellings that FindNames accepts for a first-name column. List.Contains compares ordinally,
    ''' so a column name only matches when it is already uppercase, whereas the row-0 value is
    ''' uppercased before the lookup.
    ''' </summary>
    Private ReadOnly FIRST_NAMES As New List(Of String) From {
        "FNAME", "FIRSTNAME", "FIRST_NAME", "F_NAME", "FNAM", "F_NAM", "FNME", "FIRSTNME", "FIRST_NME"}

    ''' <summary>
    ''' Last-name spellings for FindNames, tried only after FIRST_NAMES fails for a column, so a
    ''' text in both lists would count as a first name.
    ''' </summary>
    Private ReadOnly LAST_NAMES As New List(Of String) From {
        "LNAME", "LASTNAME", "LAST_NAME", "L_NAME", "LNAM", "L_NAM", "LNME", "LASTNME", "LAST_NME", "SURNAME", "SUR_NAME"}


    ''' <summary>
    ''' Spellings for the first of up to three free-form name columns; the bare NAME is listed here,
    ''' so a column simply called NAME becomes name1.
    ''' </summary>
    Private ReadOnly NAME_ONES As New List(Of String) From {
        "NAME1", "NAMEONE", "NAME", "NAME_1", "NAME_ONE", "NAM", "NAM1", "NAM_1", "NME", "NME1", "NME_1", "NME_ONE"}
    ''' <summary>
    ''' Second-name spellings, tried after the first-name, last-name and NAME_ONES lists; the
    ''' third-name list below is tried last.
    ''' </summary>
    Private ReadOnly NAME_TWOS As New List(Of String) From {
        "NAME2", "NAMETWO", "NAME_2", "NAME_TWO", "NAM2", "NAM_2", "NME2", "NMETWO", "NME_TWO"}
    Private ReadOnly NAME_THREES As New List(Of String) From {
        "NAME3", "NAMETHREE", "NAME_3", "NAME_THREE", "NAM3", "NAM_3", "NME3", "NMETHREE", "NME_3", "NME_THREE"}

#End Region

    ''' <summary>
    ''' Assigns each ByRef index to the last column whose header or uppercased row-0 value appears
    ''' in the matching list, and leaves an index unchanged when no column matches, so callers must
    ''' preset defaults such as -1. Columns listed in foundFields are skipped, which lets earlier
    ''' guesses reserve columns. A column lands in at most one list, tried in the order first, last,
    ''' name1, name2, name3. Example: headers F1 and F2 with row-0 values FNAME and SURNAME give
    ''' fName = 0 and lName = 1.
    ''' </summary>
    Sub FindNames(ByRef fName As Integer, ByRef lName As Integer, ByRef name1 As Integer, ByRef name2 As Integer, ByRef name3 As Integer, ByRef foundFields As List(Of Integer), ByVal dataTable As DataTable)

        For i As Integer = 0 To dataTable.Columns.Count - 1
            If foundFields.Contains(i) Then
                'We keep track of fields which already have been guessed.
                Continue For
            End If
            'Priority 1
            Dim columnName = dataTable.Columns(i).ColumnName
            ' Row 0 is read for every column not skipped, so the table needs at least one row; a
            ' table with generic headers but header text in its first row is still recognised.
            Dim value = dataTable.Rows(0)(i).ToString.ToUpper
            If FIRST_NAMES.Contains(columnName) OrElse FIRST_NAMES.Contains(value) Then
                fName = i
            ElseIf LAST_NAMES.Contains(columnName) OrElse LAST_NAMES.Contains(value) Then
                lName = i
            ElseIf NAME_ONES.Contains(columnName) OrElse NAME_ONES.Contains(value) Then
                name1 = i
            ElseIf NAME_TWOS.Contains(columnName) OrElse NAME_TWOS.Contains(value) Then
                name2 = i
            ElseIf NAME_THREES.Contains(columnName) OrElse NAME_THREES.Contains(value) Then
                name3 = i
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Returns the first string column, in column order, whose trimmed uppercase cell matches a
    ''' Canadian province name, abbreviation or variant in a scanned row, or -1. Rows are scanned
    ''' from 0 while count &lt; maxRow, where maxRow is the smaller of Count-1 and 100: 500 rows
    ''' scan rows 0 to 99, 10 rows scan rows 0 to 8, and a one-row table scans nothing. The
    ''' spellings here are a separate list from IsProvinceDBT; SASK and PROVINCE DE QUÉBEC, for
    ''' instance, are accepted only there.
    ''' </summary>
    Function FindProvince(ByVal dataTable As DataTable) As Integer

        Dim count As Integer = 0
        Dim found As Boolean = False
        Dim maxRow As Long
        If dataTable.Rows.Count - 1 < 100 Then
            maxRow = dataTable.Rows.Count - 1
        Else
            maxRow = 100
        End If
        ' found is only set inside a column test that returns at once, so in practice the loop
        ' ends by returning a column or by running out of rows.
        While count < maxRow And found = False
            For i As Integer = 0 To dataTable.Columns.Count - 1
                If DBTable.IsColumnString(dataTable.Columns(i)) Then
                    Dim data As String = dataTable.Rows(count)(i).ToString.Trim.ToUpper

                    ' Each branch only sets found, so which province matched is not kept, and
                    ' codes listed under two provinces, such as TN and NT, behave like any other
                    ' code.
                    If data = Le("ALBERTA") OrElse data = "AB" OrElse data = "ALB" OrElse data = "ABT" Then
                        found = True

                    ElseIf data = Le("BRITISH COLUMBIA") OrElse data = Le("BRITISH-COLUMBIA") OrElse data = Le("BRITISHCOLUMBIA") OrElse data = Le("COLOMBIE BRITANNIQUE") OrElse data = Le("COLOMBIE-BRITANNIQUE") OrElse data = Le("COLOMBIEBRITANNIQUE") OrElse data = "BC" OrElse data = "B-C" OrElse data = "B_C" OrElse data = "CB" OrElse data = "C-B" OrElse data = "C_B" Then
                        found = True

                    ElseIf data = Le("MANITOBA") OrElse data = "MB" OrElse data = "MAN" Then
                        found = True

                    ElseIf data = Le("NEW BRUNSWICK") OrElse data = Le("NEW-BRUNSWICK") OrElse data = Le("NEW_BRUNSWICK") OrElse data = Le("NEWBRUNSWICK") OrElse data = Le("NEW BRUNSWICH") OrElse data = Le("NOUVEAU BRUNSWICK") OrElse data = Le("NOUVEAU-BRUNSWICK") OrElse data = Le("NOUVEAU_BRUNSWICK") OrElse data = Le("NOUVEAUBRUNSWICK") OrElse data = Le("NOUVEAUBRUNSWICH") OrElse data = "NB" OrElse data = "N-B" OrElse data = "N_B" Then
                        found = True

                    ElseIf data = Le("NEWFOUNDLAND") OrElse data = Le("TERRE NEUVE") OrElse data = Le("TERRE-NEUVE") OrElse data = Le("TERRENEUVE") OrElse data = "NF" OrElse data = "NFL" OrElse data = "NL" OrElse data = "TN" Then
                        found = True

                    ElseIf data = Le("NOVA SCOTIA") OrElse data = Le("NOVASCOTIA") OrElse data = Le("NOVA-SCOTIA") OrElse data = Le("NOVA_SCOTIA") OrElse data = Le("NOUVELLE ECOSSE") OrElse data = Le("NOUVELLEECOSSE") OrElse data = Le("NOUVELLE-ECOSSE") OrElse data = Le("NOUVELLE_ECOSSE") OrElse data = Le("NOUVELLE ÉCOSSE") OrElse data = Le("NOUVELLEÉCOSSE") OrElse data = Le("NOUVELLE-ÉCOSSE") OrElse data = Le("NOUVELLE_ÉCOSSE") OrElse data = "NS" OrElse data = "NE" Then
                        found = True

                    ElseIf data = Le("NORTHWEST TERRITORIES") OrElse data = Le("NORTHWESTTERRITORIES") OrElse data = Le("NORTH-WEST TERRITORIES") OrElse data = Le("TERRITOIRES DU NORDOUEST") OrElse data = Le("TERRITOIRESDUNORDOUEST") OrElse data = Le("TERRITOIRES DU NORD-OUEST") OrElse data = "NT" OrElse data = "NWT" OrElse data = "TN" OrElse data = "TNO" Then
                        found = True

                    ElseIf data = Le("ONTARIO") OrElse data = "ON" OrElse data = "ONT" Then
                        found = True

                    ElseIf data = Le("PRINCE EDWARD ISLAND") OrElse data = Le("PRINCE_EDWARD_ISLAND") OrElse data = Le("PRINCE-EDWARD-ISLAND") OrElse data = Le("ÎLE DU PRINCE ÉDOUARD") OrElse data = Le("ÎLE_DU_PRINCE_ÉDOUARD") OrElse data = Le("ÎLE-DU-PRINCE-ÉDOUARD") OrElse data = Le("ILE DU PRINCE EDOUARD") OrElse data = Le("ILE_DU_PRINCE_EDOUARD") OrElse data = Le("ILE-DU-PRINCE-EDOUARD") OrElse data = "P-E-I" OrElse data = "P.E.I." OrElse data = "PE" OrElse data = "PEI" OrElse data = "I-P-E" OrElse data = "I.P.E." OrElse data = "IPE" Then
                        found = True

                    ElseIf data = Le("QUEBEC") OrElse data = "QC" OrElse data = "PQ" OrElse data = Le("QUÉBEC") Then
                        found = True

                    ElseIf data = Le("SASKATCHEWAN") OrElse data = "SK" OrElse data = "SS" Then
                        found = True

                    ElseIf data = Le("YUKON") OrElse data = "YK" OrElse data = "YT" OrElse data = "YN" Then
                        found = True

                    ElseIf data = Le("NUNAVUT") OrElse data = "NU" OrElse data = Le("NUNUVUT") OrElse data = Le("NUNOVUT") OrElse data = Le("NUNAVOT") OrElse data = "NN" OrElse data = "NT" Then
                        found = True


                    End If
                End If
                ' Returning inside the column loop gives precedence to the leftmost matching
                ' column of the earliest matching row.
                If found Then Return i
            Next i
            count += 1
        End While
        Return -1
    End Function

    ''' <summary>
    ''' Looks for a column whose cells combine a city with a trailing province by splitting each
    ''' string cell on single spaces and passing every word after the first to GetProvinceSymbol;
    ''' the first non-blank symbol returns that column. Because the first word is skipped, a
    ''' one-word value never qualifies. Returns -1 for a null table or when nothing matches.
    ''' </summary>
    Function FindCityProvince(ByVal dataTable As DataTable) As Integer
        If dataTable Is Nothing Then Return -1

        Dim row_Increment As Integer
        Dim rowscount As Integer
        ' Sampling stays inside the first 50 rows. Above 50 rows the stride is
        ' floor(Count*0.05)+1, so 400 rows give a stride of 21 and visit rows 0, 21 and 42, while
        ' 1000 rows give 51 and visit only row 0.
        If dataTable.Rows.Count > 50 Then
            rowscount = 50
            row_Increment = CInt(Math.Floor((dataTable.Rows.Count * 0.05))) + 1
        Else
            rowscount = dataTable.Rows.Count
            row_Increment = 1
        End If

        Dim rowIndex As Integer = 0
        While rowIndex < rowscount
            'Cycle Through Columns
            For colIndex As Integer = 0 To dataTable.Columns.Count - 1
                If DBTable.IsColumnString(dataTable.Columns(colIndex)) Then
                    Dim tempstring As String = dataTable.Rows(rowIndex)(colIndex).ToString.ToUpper()
                    ' A comma stays attached to the word before it, so 'OTTAWA, ON' splits into
                    ' OTTAWA, and ON, and ON is the word passed to GetProvinceSymbol.
                    Dim wrds() As String = tempstring.Split(New Char() {" "c})
                    Dim prov As String = ""

                    For i As Integer = 1 To wrds.Length - 1
                        Dim symbol As String = GetProvinceSymbol(wrds(i))
                        If Not String.IsNullOrWhiteSpace(symbol) Then Return colIndex
                    Next
                End If
            Next
            rowIndex += row_Increment
        End While
        Return -1
    End Function


    ''' <summary>
    ''' Packs a six-character letter-digit-letter-digit-letter-digit code into one integer by
    ''' mixed-radix arithmetic, with base 26 for letter slots and base 10 for digit slots, after
    ''' uppercasing and removing spaces. Any other length, or a character of the wrong kind, returns
    ''' 0, and A0A0A0 also hashes to 0. Values run up to 17575999 for Z9Z9Z9, which fits in Integer.
    ''' Example: K1A 0B1 becomes K1A0B1, then 10, 101, 2626, 26260, 682761 and finally 6827611.
    ''' </summary>
    Function HashPCodeDBT(ByVal PPCode As String) As Integer

        PPCode = UCase(PPCode)
        Dim spacePos As Integer
        ' Each pass removes the first space: the left part keeps it but is trimmed, and the right
        ' part starts with it and is trimmed, so a run of spaces disappears in one pass and 'k1a
        ' 0b1' becomes K1A0B1.
        While InStr(PPCode, " ") > 0
            spacePos = InStr(PPCode, " ")
            PPCode = Trim(Left(PPCode, spacePos)) & Trim(Mid(PPCode, spacePos))
        End While

        If Len(PPCode) = 6 Then
            Dim Letra As String = Left(PPCode, 1)
            Dim Numero1 As String = Mid(PPCode, 2, 1)
            Dim Letra1 As String = Mid(PPCode, 3, 1)
            Dim Numero2 As String = Mid(PPCode, 4, 1)
            Dim Letra2 As String = Mid(PPCode, 5, 1)
            Dim Numero3 As String = Mid(PPCode, 6, 1)

            Dim Temp As Integer
            ' Range comparisons check the kind of character at each position; the code was
            ' uppercased above, so only A to Z pass the letter slots.
            If Letra < "A" Or Letra > "Z" Or Letra1 < "A" Or Letra1 > "Z" Or Letra2 < "A" Or Letra2 > "Z" _
                    Or Numero1 < "0" Or Numero1 > "9" Or Numero2 < "0" Or Numero2 > "9" Or Numero3 < "0" Or Numero3 > "9" Then
                Return 0
            Else

                ' Asc minus 65 maps A to Z onto 0 to 25, and Asc minus 48 maps 0 to 9 onto 0 to 9;
                ' each step multiplies by the radix of the slot being added.
                Temp = Asc(Letra) - 65
                Temp = (Temp * 10 + Asc(Numero1) - 48)
                Temp = (Temp * 26 + Asc(Letra1) - 65)
                Temp = (Temp * 10 + Asc(Numero2) - 48)
                Temp = (Temp * 26 + Asc(Letra2) - 65)

                HashPCodeDBT = (Temp * 10 + Asc(Numero3) - 48)

            End If

        Else
            Return 0
        End If

    End Function


    ''' <summary>
    ''' Assigns the address, second address, city, province and postal-code indexes from exact
    ''' header names, falling back to the row-0 value when the header matches none of the lists.
    ''' Only string columns are inspected, indexes without a match stay as the caller set them, and
    ''' a later matching column overwrites an earlier one. Example: a string column at index 4 with
    ''' header F5 and first cell ' zip code ' sets pc to 4 after trimming and uppercasing.
    ''' </summary>
    Sub GuessColumnsByHeaderName(ByVal dataTable As DataTable, ByRef ADD As Integer, ByRef add2 As Integer, ByRef city As Integer, ByRef prov As Integer, ByRef pc As Integer)
        If dataTable Is Nothing Then Return
        Dim i As Integer
        For i = 0 To dataTable.Columns.Count - 1
            If DBTable.IsColumnString(dataTable.Columns(i)) Then
                Dim firstRow = dataTable.Rows(0)(i).ToString.ToUpper.Trim
                Dim columnName = dataTable.Columns(i).ColumnName.ToUpper.Trim


                ' The header match wins outright; the inner Select on row 0 runs only when the
                ' header is in none of the lists, so a column named CITY is never reassigned by
                ' its first cell.
                Select Case columnName
                    Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1" : ADD = i
                    Case "ADD2", "ADDRESS2", "ADDRESS 2" : add2 = i
                    Case "CITY", "CITYPROV", "CITYPROVPC" : city = i
                    Case "PROV", "PROVINCE", "STATE" : prov = i
                    Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE" : pc = i
                    Case Else
                        Select Case firstRow
                            Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1" : ADD = i
                            Case "ADD2", "ADDRESS2", "ADDRESS 2" : add2 = i
                            Case "CITY", "CITYPROV", "CITYPROVPC" : city = i
                            Case "PROV", "PROVINCE", "STATE" : prov = i
                            Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE" : pc = i
                        End Select
                End Select
            End If
        Next
    End Sub


    ''' <summary>
    ''' Finds the second address line from the first one. It builds the expected name by turning a
    ''' trailing 1 into 2, or by appending 2, and matches it case-insensitively against column names
    ''' or, for generic F-number headers, against row-0 values. When nothing matches and the city
    ''' column sits exactly two to the right of ADD, it inspects the column in between for
    ''' apartment, suite, box or rural-route words. add2 is reset to -1 first, so the caller's value
    ''' is not kept, and ADD = -1 returns at once.
    ''' </summary>
    Sub FindAdd2(ByVal dataTable As DataTable, ByRef add2 As Integer, ByVal ADD As Integer, ByVal city As Integer)
        add2 = -1
        If ADD = -1 Then Return
        Dim tempstring As String
        Dim isNumberField As Boolean
        Dim addFieldName As String = dataTable.Columns(ADD).ColumnName

        If addFieldName.Length > 1 Then
            Dim dummy As Integer
            ' A header counts as generic when it starts with F and the rest parses as an integer,
            ' such as F3 or F12; for such headers the search below compares against row-0 values
            ' instead of column names.
            isNumberField = addFieldName.StartsWith("F") And Integer.TryParse(addFieldName.Substring(1), dummy)
        Else
            isNumberField = False
        End If
        If Not isNumberField Then
            ' The leading space shifts every position by one, so Left with the original length
            ' drops exactly the trailing 1. Example: ADDRESS1 gives ' ADDRESS' plus 2, which trims
            ' to ADDRESS2, and ADDRESS gives ADDRESS2 as well.
            If Right(" " & addFieldName, 1) = "1" Then
                tempstring = Trim(Left(" " & addFieldName, Len(addFieldName)) & "2")
            Else
                tempstring = Trim(addFieldName & "2")
            End If
            For j As Integer = 0 To dataTable.Columns.Count - 1
                If UCase(tempstring) = UCase(dataTable.Columns(j).ColumnName) Then
                    add2 = j
                    Return
                End If
            Next j
        Else
            'F Fields
            If Right(Space(1) & addFieldName, 1) = "1" Then
                ' This is the same rename, built from the header but compared with row-0 cells:
                ' header F1 gives F2, and header F5 gives F52.
                tempstring = Trim(Left(Space(1) & addFieldName, Len(addFieldName)) & "2")
            Else
                tempstring = Trim(addFieldName) & "2"
            End If
            For j As Integer = 0 To dataTable.Columns.Count - 1
                If tempstring.ToUpper = dataTable.Rows(0)(j).ToString.ToUpper Then
                    add2 = j
                    Return
                End If
            Next j

        End If
        ' The fallback runs only when exactly one column separates ADD from city, and that column
        ' is the candidate.
        If add2 = -1 AndAlso ADD <> -1 AndAlso city <> -1 AndAlso city - ADD = 2 Then
            'Check if next column is part of address
            'city field is 2 column away from address
            Dim addList As New List(Of String)({"APARTMENT", "AP", "APP", "APPARTEMENT", "APT", "BLDG", "BOX", "BUREAU",
                "LPH", "PENTHOUSE", "PH", "PIECE", "RM", "ROOM", "SALLE", "STE", "SUITE",
                 "TH", "TOWNHOUSE", "TWNHSE", "UN", "UNIT", "UNITE", "RR", "RURAL ROUTE",
                "ROUTE", "R.R.", "P.O.", "POBOX", "PO", "BOX"})

            ' Looks at rows 0 to 10 at most. A non-blank value also advances i one extra step, so
            ' the row after a filled cell is skipped. Any listed word sets add2 to ADD+1, and
            ' later rows can only repeat that same assignment.
            For i As Integer = 0 To dataTable.Rows.Count - 1
                If i > 10 Then Exit For

                ' Guards the ADD+1 read when ADD is the last column.
                If Not (dataTable.Columns.Count > ADD + 1) Then Continue For
                Dim value As String = dataTable.Rows(i)(ADD + 1).ToString.Trim
                If Not String.IsNullOrWhiteSpace(value) Then
                    i += 1
                    ' Splitting on single spaces turns 'APT  5' into an empty word, which simply
                    ' fails the lookup. Punctuation stays attached, so 'APT.' does not match while
                    ' 'R.R.' does.
                    Dim words As String() = Split(value, Space(1))
                    For Each wrd As String In words
                        If addList.Contains(wrd.ToUpper) Then
                            add2 = ADD + 1
                            Exit For
                        End If
                    Next wrd
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Returns True when the uppercased text equals a Canadian province or territory name,
    ''' abbreviation or listed variant. There is no trimming, so ' ON' fails. Several short codes
    ''' are also US codes in IsStateDBT, such as NE and TN, so Check_If_More_US_Or_CA_Records can
    ''' count one value for both sides.
    ''' </summary>
    Function IsProvinceDBT(ByVal province As String) As Boolean
        province = UCase(province)
        Select Case province
            Case Le("ALBERTA"), "AB", "ALB", "ABT"
                Return True
            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                Return True
            Case Le("MANITOBA"), "MB", "MAN"
                Return True
            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                Return True
            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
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
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Returns True when the trimmed, uppercased text is a US state, district, territory or
    ''' armed-forces name or code, including underscore and hyphen forms and some misspellings;
    ''' anything else, including an empty string, is False. Trim is called directly on the argument,
    ''' so it must not be Nothing. FindUS_State keeps CA away from this test.
    ''' </summary>
    Function IsStateDBT(ByVal state As String) As Boolean
        state = state.Trim.ToUpper

        Select Case state
            Case "ALABAMA"
                Return True
            Case "AL"
                Return True
            Case "ALA"
                Return True
            Case "ALAB"
                Return True
            Case "A_L"
                Return True
            Case "ALASKA"
                Return True
            Case "AK"
                Return True
            Case "A_K"
                Return True
            Case "ALSAKA"
                Return True
            Case "AMERICAN SAMOA"
                Return True
            Case "AS"
                Return True
            Case "A_S"
                Return True
            Case "ARIZONA"
                Return True
            Case "AZ"
                Return True
            Case "ARZIONA"
                Return True
            Case "ARKANSAS"
                Return True
            Case "AR"
                Return True
            Case "CALIFORNIA"
                Return True
            Case "CA"
                Return True
            Case "CALI"
                Return True
            Case "C_A"
                Return True
            Case "CALFIONIA"
                Return True
            Case "COLORADO"
                Return True
            Case "CO"
                Return True
            Case "COL"
                Return True
            Case "C_O"
                Return True
            Case "CONNECTICUT"
                Return True
            Case "CT"
                Return True
            Case "CONN"
                Return True
            Case "DELAWARE"
                Return True
            Case "DE"
                Return True
            Case "DEL"
                Return True
            Case "D_E"
                Return True
            Case "DISTRICT OF COLUMBIA"
                Return True
            Case "DC"
                Return True
            Case "D_C"
                Return True
            Case "FEDERATED STATES OF MICRONESIA"
                Return True
            Case "FM"
                Return True
            Case "FLORIDA"
                Return True
            Case "FL"
                Return True
            Case "F_L"
                Return True
            Case "FLOR"
                Return True
            Case "GEORGIA"
                Return True
            Case "GA"
                Return True
            Case "GEOR"
                Return True
            Case "G_A"
                Return True
            Case "GUAM"
                Return True
            Case "GU"
                Return True
            Case "G_U"
                Return True
            Case "HAWAII"
                Return True
            Case "HI"
                Return True
            Case "HAW"
                Return True
            Case "H_I"
                Return True
            Case "IDAHO"
                Return True
            Case "ID"
                Return True
            Case "IDA"
                Return True
            Case "I_D"
                Return True
            Case "ILLINOIS"
                Return True
            Case "IL"
                Return True
            Case "I_L"
                Return True
            Case "INDIANA"
                Return True
            Case "IN"
                Return True
            Case "I_N"
                Return True
            Case "IOWA"
                Return True
            Case "IA"
                Return True
            Case "I_A"
                Return True
            Case "KANSAS"
                Return True
            Case "KS"
                Return True
            Case "KAN"
                Return True
            Case "KENTUCKY"
                Return True
            Case "KY"
                Return True
            Case "KENUTCKY"
                Return True
            Case "LOUISIANA"
                Return True
            Case "LA"
                Return True
            Case "L_A"
                Return True
            Case "MAINE"
                Return True
            Case "ME"
                Return True
            Case "MARSHALL ISLANDS"
                Return True
            Case "MH"
                Return True
            Case "M_H"
                Return True
            Case "MARYLAND"
                Return True
            Case "MD"
                Return True
            Case "MASSACHUSETTS"
                Return True
            Case "MA"
                Return True
            Case "MASS"
                Return True
            Case "MICHIGAN"
                Return True
            Case "MI"
                Return True
            Case "MICH"
                Return True
            Case "MINNESOTA"
                Return True
            Case "MN"
                Return True
            Case "MISSISSIPPI"
                Return True
            Case "MS"
                Return True
            Case "MISSOURI"
                Return True
            Case "MO"
                Return True
            Case "M_O"
                Return True
            Case "MONTANA"
                Return True
            Case "MT"
                Return True
            Case "MONT"
                Return True
            Case "NEBRASKA"
                Return True
            Case "NE"
                Return True
            Case "NEB"
                Return True
            Case "NEVADA"
                Return True
            Case "NV"
                Return True
            Case "NEV"
                Return True
            Case "NEVA"
                Return True
            Case "NEW HAMPSHIRE"
                Return True
            Case "NH"
                Return True
            Case "NEW HAMP"
                Return True
            Case "NEW JERSEY"
                Return True
            Case "NJ"
                Return True
            Case "NEW JERS"
                Return True
            Case "NEW MEXICO"
                Return True
            Case "NM"
                Return True
            Case "NEW MEX"
                Return True
            Case "NEW YORK"
                Return True
            Case "NY"
                Return True
            Case "NORTH CAROLINA"
                Return True
            Case "NC"
                Return True
            Case "NORTH CARO"
                Return True
            Case "NORTH DAKOTA"
                Return True
            Case "ND"
                Return True
            Case "NORTH DAT"
                Return True
            Case "NORTHERN MARIANA ISLANDS"
                Return True
            Case "MP"
                Return True
            Case "NORTHERN MAIRNA ISLANDS"
                Return True
            Case "OHIO"
                Return True
            Case "OH"
                Return True
            Case "OHI"
                Return True
            Case "OKLAHOMA"
                Return True
            Case "OK"
                Return True
            Case "OKLA"
                Return True
            Case "OREGON"
                Return True
            Case "OR"
                Return True
            Case "O_R"
                Return True
            Case "PALAU"
                Return True
            Case "PW"
                Return True
            Case "PENNSYLVANIA"
                Return True
            Case "PA"
                Return True
            Case "P_A"
                Return True
            Case "PUERTO RICO", "PURETO RICO"
                Return True
            Case "PR"
                Return True
            Case "P_R"
                Return True
            Case "RHODE ISLAND"
                Return True
            Case "RI"
                Return True
            Case "R_I"
                Return True
            Case "RHODE_ISLAND"
                Return True
            Case "RHODE-ISLAND"
                Return True
            Case "RHODEISLAND"
                Return True
            Case "SOUTH CAROLINA"
                Return True
            Case "SC"
                Return True
            Case "S_C"
                Return True
            Case "SOUTH_CAROLINA"
                Return True
            Case "SOUTH-CAROLINA"
                Return True
            Case "SOUTHCAROLINA"
                Return True
            Case "S CAROLINA"
                Return True
            Case "S_CAROLINA"
                Return True
            Case "S-CAROLINA"
                Return True
            Case "SCAROLINA"
                Return True
            Case "SOUTH DAKOTA"
                Return True
            Case "SD"
                Return True
            Case "SOUTH_DAKOTA"
                Return True
            Case "SOUTH-DAKOTA"
                Return True
            Case "SOUTHDAKOTA"
                Return True
            Case "TENNESSEE"
                Return True
            Case "TN"
                Return True
            Case "T_N"
                Return True
            Case "TEXAS"
                Return True
            Case "TX"
                Return True
            Case "T_X"
                Return True
            Case "UTAH"
                Return True
            Case "UT"
                Return True
            Case "U_T"
                Return True
            Case "VERMONT"
                Return True
            Case "VT"
                Return True
            Case "V_T"
                Return True
            Case "VIRGIN ISLANDS"
                Return True
            Case "VI"
                Return True
            Case "VIRGIN_ISLANDS"
                Return True
            Case "VIRGIN-ISLANDS"
                Return True
            Case "VIRGINISLANDS"
                Return True
            Case "V ISLANDS"
                Return True
            Case "V_ISLANDS"
                Return True
            Case "VIRGINIA", "VIRGINA"
                Return True
            Case "VA"
                Return True
            Case "V_A"
                Return True
            Case "VIGRINA"
                Return True
            Case "WASHINGTON"
                Return True
            Case "WA"
                Return True
            Case "W_A"
                Return True
            Case "WASH"
                Return True
            Case "WEST VIRGINIA"
                Return True
            Case "WV"
                Return True
            Case "WEST_VIRGINIA"
                Return True
            Case "WEST-VIRGINIA"
                Return True
            Case "WESTVIRGINIA"
                Return True
            Case "W VIRGINIA"
                Return True
            Case "W-VIRGINIA"
                Return True
            Case "WVIRGINIA"
                Return True
            Case "WISCONSIN"
                Return True
            Case "WI"
                Return True
            Case "W_I"
                Return True
            Case "WYOMING"
                Return True
            Case "WY"
                Return True
            Case "W_Y"
                Return True
            ' Military mail codes AE, AP and AA. AP also appears in FindAdd2's apartment word
            ' list, but here it counts as a state.
            Case "AE"
                Return True
            Case "ARMED FORCES EUROPE"
                Return True
            Case "AP"
                Return True
            Case "ARMED FORCES PACIFIC"
                Return True
            Case "AA"
                Return True
            Case "ARMED FORCES AMERICAS"
                Return True

            Case Else
                Return False
        End Select
    End Function


    Function FixPCDBT(ByVal pc As String) As String
        If IsPC(pc) Then
            Dim check As String
            If Len(pc) = 7 Then
                check = Mid(pc, 2, 1)
                If UCase(check) = "O" Or check = "o" Then

                    ' Mid(pc, 3, 5) keeps everything after position 2 of a seven-character code;
                    ' the later slices after positions 5 and 7 follow the same pattern.
                    pc = Left(pc, 1) & "0" & Mid(pc, 3, 5)
                ElseIf check = "I" Or check = "i" Then

                    pc = Left(pc, 1) & "1" & Mid(pc, 3, 5)
                End If
                check = Mid(pc, 5, 1)
                If UCase(check) = "O" Or check = "o" Then

                    pc = Left(pc, 4) & "0" & Mid(pc, 6, 3)
                ElseIf check = "I" Or check = "i" Then

                    pc = Left(pc, 4) & "1" & Mid(pc, 6, 3)
                End If
                check = Mid(pc, 7, 1)

                If UCase(check) = "O" Or check = "o" Then
                    pc = Left(pc, 6) & "0"
                ElseIf check = "I" Or check = "i" Then
                    pc = Left(pc, 6) & "1"
                End If
            ElseIf Len(pc) = 6 Then
                check = Mid(pc, 2, 1)
                If UCase(check) = "O" Or check = "o" Then
                    pc = Mid(pc, 1, 1) & "0" & Mid(pc, 3, 4)
                ElseIf check = "I" Or check = "i" Then
                    pc = Mid(pc, 1, 1) & "1" & Mid(pc, 3, 4)
                End If
                check = Mid(pc, 4, 1)

                If UCase(check) = "O" Or check = "o" Then
                    pc = Left(pc, 3) & "0" & Mid(pc, 5, 2)
                ElseIf check = "I" Or check = "i" Then
                    pc = Left(pc, 3) & "1" & Mid(pc, 5, 2)
                End If
                check = Mid(pc, 6, 1)

                If UCase(check) = "O" Or check = "o" Then
                    pc = Left(pc, 5) & "0"
                ElseIf check = "I" Or check = "i" Then
                    pc = Left(pc, 5) & "1"
                End If
            End If
        End If
        Return pc.Trim
    End Function


    Function IsPerfectPCDBT(ByVal pc As String) As Boolean
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Then pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            If Mid(pc, 4, 1) = "-" Then pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
        End If

        If Len(pc) = 6 Then
            If IsNumeric(pc) = True Then
                Return False
            Else
                Dim Pieces As String
                ' Each pass checks the first character and then drops it, so i still tracks the
                ' original position: odd positions need a letter and even ones a digit.
                For i As Short = 1 To 6
                    Pieces = Mid(pc, 1, 1)
                    If i Mod 2 = 0 Then
                        If Pieces < "0" Or Pieces > "9" Then Return False
                    Else
                        If (Pieces < "A" Or Pieces > "Z") And (Pieces < "a" Or Pieces > "z") Then Return False
                    End If
                    pc = Mid(pc, 2)
                Next i

                Return True
            End If
        Else
            Return False
        End If

    End Function


    Function CleanUpPCDBT(ByVal pc As String, ByRef putSpace As Boolean) As String
        CleanUpPCDBT = ""


        Dim Piece As String
        Dim nextPC As String = ""


        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Or Mid(pc, 4, 1) = "=" Then
                nextPC = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        Else
            nextPC = pc
        End If
        If Len(nextPC) <> 6 Or IsNumeric(nextPC) = True Then
            CleanUpPCDBT = pc
            Exit Function
        Else
            CleanUpPCDBT = nextPC
            For i As Short = 1 To 6
                Piece = Mid(nextPC, 1, 1)
                If i Mod 2 = 0 Then
                    If (Piece < "0" Or Piece > "9") And Piece <> "O" And Piece <> "I" And Piece <> "o" And Piece <> "i" Then
                        CleanUpPCDBT = pc
                        Exit Function
                    End If
                Else
                    If (Piece < "A" Or Piece > "Z") And (Piece < "a" Or Piece > "z") And Piece <> "0" And Piece <> "1" Then
                        CleanUpPCDBT = pc
                        Exit Function
                    End If
                End If
                nextPC = Mid(nextPC, 2)

            Next i

            If putSpace = True Then
                CleanUpPCDBT = Mid(CleanUpPCDBT, 1, 3) & " " & Mid(CleanUpPCDBT, 4)
            End If
        End If

    End Function

    ''' <summary>
    ''' Makes two passes over the same sampled rows: first the strict IsPerfectPCDBT test, then the
    ''' looser IsPC test. A column of well-formed codes therefore wins over an earlier column that
    ''' only IsPC accepts. Blank cells count as misses. Errors are reported through GenericException
    ''' with currentfunction naming the stage reached, and the method then returns -1.
    ''' </summary>
    Function FindPc(ByVal dataTable As DataTable) As Integer
        ' Stage marker passed to GenericException: 1 before sampling, 7 during the strict pass,
        ' and 20 or 20-<column> during the loose pass.
        Dim currentfunction As String = "1"
        Try
            If dataTable Is Nothing Then Return -1
            Dim rowIndex As Integer
            Dim dataString As String
            Dim dataBool As Boolean
            Dim row_Increment As Integer
            Dim rowscount As Integer
            ' Above 50 rows only rows 1 to 49 are visited, at a stride of floor(Count*0.005)+1, so
            ' 1000 rows give a stride of 6 and rows 1, 7, ..., 49. At 50 rows or fewer the bound
            ' is Count-1, so rows 1 to Count-2 are visited and a two-row table is not sampled at
            ' all.
            If dataTable.Rows.Count > 50 Then
                rowscount = 50
                row_Increment = CInt(Math.Floor((dataTable.Rows.Count * 0.005))) + 1
            Else
                rowscount = dataTable.Rows.Count - 1
                row_Increment = 1
            End If
            currentfunction = "7"
            rowIndex = 1
            While rowIndex < rowscount
                For colIndex As Integer = 0 To dataTable.Columns.Count - 1
                    Dim cellDataString As String = dataTable.Rows(rowIndex)(colIndex).ToString
                    If String.IsNullOrWhiteSpace(cellDataString) Then
                        dataBool = True
                    Else
                        dataString = cellDataString
                        dataBool = Not IsPerfectPCDBT(dataString)
                    End If
                    If dataBool = False Then Return colIndex
                Next colIndex


                rowIndex += row_Increment
            End While


            'Find good pc
            rowIndex = 1
            currentfunction = "20"
            While rowIndex < rowscount
                For colIndex As Integer = 0 To dataTable.Columns.Count - 1
                    currentfunction = "20-" & colIndex
                    Dim cellDataString As String = dataTable.Rows(rowIndex)(colIndex).ToString
                    If String.IsNullOrWhiteSpace(cellDataString) Then
                        dataBool = True
                    Else
                        dataString = cellDataString
                        dataBool = Not IsPC(dataString)
                    End If
                    If dataBool = False Then Return colIndex
                Next colIndex
                rowIndex += row_Increment
            End While

        Catch ex As Exception
            Dim ex0 As Exception = ex
            GenericException(ex0, Le("IADD:2028"), currentfunction)
        End Try


        Return -1
    End Function


    ''' <summary>
    ''' Splits the name on single spaces and returns the first word that ends in neither a comma nor
    ''' a period. Example: 'SMITH, JOHN A.' gives JOHN, and 'DR. JANE DOE' gives JANE. An empty
    ''' name, or one in which every word ends in a comma or period, returns Name itself. Name is
    ''' passed ByRef but is never changed.
    ''' </summary>
    Function FindFirstName(ByRef Name As String) As String
        Dim hit As Integer
        Dim firstName As String
        Dim dataTable() As String = {}
        hit = InStr(Name, " ")
        If hit = 0 And Len(Name) = 0 Then
            FindFirstName = Name
            Return FindFirstName
        End If
        firstName = Trim(Name)
        Dim pointer As Integer = 0
        While hit > 0
            pointer += 1
            ' ReDim Preserve up to index pointer leaves one spare slot at the end; only slots 0 to
            ' pointer-1 are filled and read.
            ReDim Preserve dataTable(pointer)
            dataTable(pointer - 1) = Mid(firstName, 1, hit - 1)
            firstName = Mid(firstName, hit + 1)
            hit = InStr(firstName, " ")
        End While
        If Len(firstName) > 0 Then
            pointer += 1
            ReDim Preserve dataTable(pointer)
            dataTable(pointer - 1) = firstName
        End If
        FindFirstName = ""
        For i As Integer = 0 To pointer - 1
            If Right(dataTable(i), 1) <> "," Then
                If Right(dataTable(i), 1) <> "." Then FindFirstName = dataTable(i) : Exit For
            End If
        Next i

        If String.IsNullOrWhiteSpace(FindFirstName) Then FindFirstName = Name
    End Function


    ''' <summary>
    ''' Returns a column once two successive state matches in the scan, counted across rows and
    ''' columns, fall in the same column. A repeat of the last matched value in another column is
    ''' ignored, so it cannot take over the candidate. When no column is confirmed, the last column
    ''' where CA appeared is returned, else -1, and errors give -1. Example: NY in column 4 of row 1
    ''' and TX in column 4 of row 2, with no other state-like cells between them, return 4.
    ''' </summary>
    Function FindUS_State(ByVal dataTable As DataTable) As Integer
        Dim Rows As Integer
        Dim i, j, k As Integer
        k = -1
        Dim count0 As Integer = -1
        Dim Temp As String = ""
        Try
            If dataTable Is Nothing Then Return -1

            Rows = dataTable.Rows.Count
            Dim row_Increment As Integer
            ' The scan is not capped at 50 rows; the stride spreads it over the whole table, so
            ' 1000 rows give a stride of 51 and visit rows 1, 52, 103, ..., 970, and row 0 is
            ' never read.
            If dataTable.Rows.Count > 50 Then
                row_Increment = CInt(Math.Floor((dataTable.Rows.Count * 0.05))) + 1
            Else
                row_Increment = 1
            End If
            i = 1

            While i < Rows

                For j = 0 To dataTable.Columns.Count - 1
                    Dim State As String = dataTable.Rows(i)(j).ToString.ToUpper.Trim

                    ' A CA cell only records its column in k; it never sets or clears the
                    ' candidate column.
                    If Not State.Equals("CA") Then
                        If IsStateDBT(State) Then
                            If j = count0 Then
                                Return j
                            End If
                            If Not -1 = count0 AndAlso Temp.Equals(State) Then
                                Continue For
                            End If
                            Temp = State
                            count0 = j
                        End If
                    Else
                        k = j
                    End If
                Next j



                i += row_Increment
            End While

            Return k

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' With no zip column (zip = -1), returns the first string column holding a value of 6 to 26
    ''' characters that neither starts nor ends with a digit, is not in the common-name list and
    ''' exactly equals a preferred city name. With a zip column, it takes the first five characters
    ''' of each sampled zip, looks up that zip's preferred city and returns the first column whose
    ''' trimmed uppercase value of 5 to 26 characters equals it. Both branches sample from row 0,
    ''' and errors while scanning give -1.
    ''' </summary>
    Function FindUS_City(ByVal dataTable As DataTable, ByRef zip As Integer) As Integer
        Dim zipc As String
        Dim DataBool As String
        Dim tempcity As String
        Dim cities As New DataTable
        Dim distinct_zips As New DataTable
        If dataTable Is Nothing Then Return -1
        Dim Rows As Integer
        Dim i As Integer
        Rows = dataTable.Rows.Count

        Dim row_Increment As Integer
        If dataTable.Rows.Count > 50 Then
            row_Increment = CInt(Math.Floor((dataTable.Rows.Count * 0.05))) + 1
        Else
            row_Increment = 1
        End If
        ' Both lookup tables are loaded into memory before the Try, so a missing or unreadable
        ' CityState.mdb raises to the caller instead of returning -1.
        Using myConnection As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using DA As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM Distinct_Prefered_City_Name", myConnection.connection)
                DA.Fill(cities)
            End Using
            Using DA As OleDbDataAdapter = New OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", myConnection.connection)
                DA.Fill(distinct_zips)
            End Using
        End Using
        Try
            If zip = -1 Then
                i = 0
                While i < Rows
                    For j As Integer = 0 To dataTable.Columns.Count - 1
                        If DBTable.IsColumnString(dataTable.Columns(j)) = True Then
                            DataBool = dataTable.Rows(i)(j).ToString
                            If Len(DataBool) > 5 AndAlso Len(DataBool) < 27 Then
                                If IsNumeric(Left(DataBool, 1)) = False Then
                                    If IsNumeric(Right(DataBool, 1)) = False Then
                                        If Disregard_Cities_that_Sound_like_Names(DataBool) = False Then
                                            ' Inside the DataTable.Select filter, single quotes
                                            ' are doubled so that a value containing an apostrophe
                                            ' cannot break the expression. The value is not
                                            ' trimmed here, so padded cells do not match.
                                            If cities.Select("Prefered_City='" & DataBool.Replace("'", "''").ToUpper & "'").Length > 0 Then
                                                Return j
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next j
                    i += row_Increment
                End While
            Else
                ' i is still 0 from its declaration, so this branch also starts at row 0.
                While i < Rows
                    ' Keeping only the first five characters lets 12345-6789 style values match
                    ' the five-digit zip list.
                    zipc = Left(dataTable.Rows(i)(zip).ToString, 5)
                    If IsZipcode(distinct_zips, zipc) Then

                        tempcity = GetCityFromZip(cities, zipc).Trim.ToUpper
                        For j As Integer = 0 To dataTable.Columns.Count - 1
                            DataBool = dataTable.Rows(i)(j).ToString.Trim.ToUpper
                            ' This branch accepts 5 to 26 characters, one more at the low end than
                            ' the zip-less branch, and both reject values that start or end with a
                            ' digit.
                            If DataBool.Length >= 5 AndAlso DataBool.Length <= 26 AndAlso Not IsNumeric(DataBool.Substring(0, 1)) AndAlso Not IsNumeric(DataBool.Substring(DataBool.Length - 1, 1)) Then
                                If DataBool = tempcity Then Return j
                            End If
                        Next j
                    End If
                    i += row_Increment
                End While
            End If
        Catch
        End Try

        Return -1
    End Function


    ''' <summary>
    ''' Returns the first column, over rows sampled from row 0, whose trimmed cell ends in a digit
    ''' and whose first five characters are a five-digit zip found in Distinct_Zipcodes, so both
    ''' 12345 and 12345-6789 qualify. Columns with a blank name are skipped. Each candidate cell
    ''' costs one COUNT query against CityState.mdb, and any error, including a failure to open it,
    ''' returns -1.
    ''' </summary>
    Function FindUS_ZipCodes(ByVal dataTable As DataTable) As Integer
        Dim Rows As Integer
        Dim i, j, increment As Integer
        Dim testZip As String


        If dataTable Is Nothing Then Return -1

        Try
            Using cityStateDatabase As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "YOUR_DB_PASSWORD")
                If dataTable Is Nothing Then Return -1
                Rows = dataTable.Rows.Count
                If dataTable.Rows.Count > 50 Then
                    increment = CInt(Math.Floor((dataTable.Rows.Count * 0.05))) + 1
                Else
                    increment = 1
                End If
                i = 0
                While i < Rows
                    For j = 0 To dataTable.Columns.Count - 1
                        If Not String.IsNullOrWhiteSpace(dataTable.Columns(j).ColumnName.Trim) Then

                            If IsNumeric(Right(dataTable.Rows(i)(j).ToString.Trim, 1)) Then
                                testZip = Left(dataTable.Rows(i)(j).ToString.Trim, 5)
                                ' Left returns fewer than five characters for a short cell, and
                                ' the length test rejects those.
                                If IsNumeric(testZip) AndAlso 5 = testZip.Length Then
                                    ' The zip is sent as a parameter rather than being joined into
                                    ' the SQL text.
                                    Using cmd As New OleDbCommand("SELECT count(*) as cnt FROM Distinct_Zipcodes WHERE ZIP=@fvalue", cityStateDatabase.connection)
                                        cmd.Parameters.Add("@fvalue", OleDbType.VarWChar).Value = testZip
                                        Using reader As OleDbDataReader = cmd.ExecuteReader()
                                            If reader.Read AndAlso (FVI(reader, "cnt") > 0) Then Return j
                                        End Using
                                    End Using
                                End If
                            End If
                        End If
                    Next j
                    i += increment
                End While
            End Using
        Catch
            Return -1
        End Try
        Return -1
    End Function


    ''' <summary>
    ''' Returns the trimmed Prefered_City of the first row whose zip column equals the given zip. It
    ''' returns an empty string when nothing matches or the filter throws, for example when the
    ''' table has no zip column. When one zip maps to several rows, table order decides.
    ''' </summary>
    Private Function GetCityFromZip(ByRef Table_DistinctPreferedCityName As DataTable, ByVal zipcode As String) As String
        Try
            Dim cityRows = Table_DistinctPreferedCityName.Select("zip='" & zipcode.Trim.Replace("'", "''") & "'")
            If cityRows.Length > 0 Then Return cityRows(0)("Prefered_City").ToString.Trim

        Catch ex As Exception
        End Try
        Return String.Empty

    End Function


    ''' <summary>
    ''' Returns the first string column whose name starts with URB in any case, but only when a
    ''' state column index is zero or more; otherwise -1. The test reads only column metadata, so
    ''' the row loop repeats the same check and its first pass decides. A table with no rows
    ''' therefore returns -1 even when such a column exists. statecol is only read.
    ''' </summary>
    Function FindUS_Urb(ByVal dataTable As DataTable, ByRef statecol As Integer) As Integer
        If statecol < 0 Then Return -1


        Try
            If dataTable Is Nothing Then Return -1
            Dim Rows As Integer = dataTable.Rows.Count()
            Dim increment As Integer
            If dataTable.Rows.Count > 50 Then
                increment = CInt(Math.Floor((dataTable.Rows.Count * 0.05))) + 1
            Else
                increment = 1
            End If

            Dim i As Integer = 0
            While i < Rows
                For j As Integer = 0 To dataTable.Columns.Count - 1
                    If Not String.IsNullOrWhiteSpace(dataTable.Columns(j).ColumnName) Then
                        If DBTable.IsColumnString(dataTable.Columns(j)) Then
                            'Priority 1
                            If Left(dataTable.Columns(j).ColumnName.ToUpper, 3) = "URB" Then Return j

                        End If
                    End If
                Next j

                i += increment
            End While

        Catch
            Return -1
        End Try
        Return -1
    End Function


    ''' <summary>
    ''' Returns the first column, over rows sampled from row 0 at the usual stride, whose trimmed
    ''' uppercase value is longer than four characters and passes GuessAddLine. Errors are swallowed
    ''' and give -1.
    ''' </summary>
    Function FindUS_Add1(ByVal dataTable As DataTable) As Integer
        Dim Rows As Long
        Dim i, j, increment As Integer


        Try
            If dataTable Is Nothing Then Return -1

            Rows = dataTable.Rows.Count
            If dataTable.Rows.Count > 50 Then
                increment = CInt(Math.Floor((dataTable.Rows.Count * 0.05))) + 1
            Else
                increment = 1
            End If
            i = 0
            While i < Rows
                For j = 0 To dataTable.Columns.Count - 1
                    Dim value As String = dataTable.Rows(i)(j).ToString.Trim.ToUpper
                    If value.Length <= 4 Then Continue For
                    If GuessAddLine(value) Then Return j
                Next j
                i += increment
            End While
        Catch
        End Try
        Return -1
    End Function


    ''' <summary>
    ''' Returns True only when it finds both a number-like chunk (addQ) and an address-word chunk
    ''' (addSTR), and stops the scan as soon as both are set. Example, if IsStreetType accepts ST:
    ''' '#12 MAIN ST' splits into 12, MAIN and ST; 12 sets addQ once the # is dropped, ST sets
    ''' addSTR, and the result is True. A line with no number-like chunk returns False unless
    ''' IsRRLine accepts the whole line.
    ''' </summary>
    Function GuessAddLine(ByVal stringVal As String) As Boolean

        'Check for similarities to an address line
        'criteria: (1) the line is cut into chunks at every space, period and ", "
        '          (2) a chunk must be numeric, a number with a suffix, a number-dash-number, an ordinal or a rural route
        '          (3) a chunk must be a Street Type, a rural route, a PO Box or an apartment
        'exception: a whole PO BOX or Rural Route line also counts

        Dim point1 As Integer
        Dim hitStr As Integer
        Dim countSum As Integer
        Dim addQ As Boolean = False
        Dim addSTR As Boolean = False
        ' The trailing space ensures that the last chunk also ends at a delimiter.
        If Not stringVal.EndsWith(Space(1)) Then stringVal &= Space(1)
        countSum = 1
        While True
            ' Finds the next space, period and comma-space from countSum; absent delimiters become
            ' 9999, so the nearest delimiter wins. Example for '12.5 ELM ': the period at position
            ' 3 comes before the space at 5, so the chunks are 12, then 5, then ELM.
            hitStr = InStr(countSum, stringVal, Space(1))
            point1 = InStr(countSum, stringVal, ".")
            Dim point2 = InStr(countSum, stringVal, ", ")
            If point1 <= 0 Then point1 = 9999
            If point2 <= 0 Then point2 = 9999
            If point1 > 0 And point1 < point2 And point1 < hitStr Then
                hitStr = point1
            ElseIf point2 > 0 And point2 < point1 And point2 < hitStr Then
                hitStr = point2
            End If

            ' InStr returns 0 once countSum passes the last space, which ends the scan.
            If hitStr <= 0 Then Exit While
            Dim sof As String = Trim(Mid(stringVal, countSum, hitStr - countSum))
            If Left(sof, 1) = "#" Then sof = Mid(sof, 2)
            If Not String.IsNullOrWhiteSpace(sof) Then
                If IsNumeric(sof) = True Then
                    addQ = True
                ElseIf IsNumeric(Left(sof, Len(sof) - 1)) = True Then
                    addQ = True
                ElseIf IsNumDashNum(sof) Then
                    addQ = True
                ElseIf IsOrdinal(sof) Then
                    addQ = True
                ElseIf IsStreetType(sof) Then
                    addSTR = True
                ElseIf IsRR(sof) Then
                    ' A rural-route chunk satisfies both halves on its own.
                    addSTR = True
                    addQ = True
                ElseIf IsPOBox(sof) Then
                    addSTR = True
                ElseIf IsApartment(sof) Then
                    addSTR = True
                End If
            End If
            If addQ AndAlso addSTR Then Exit While
            countSum = hitStr + 1
        End While

        ' The whole-line checks run only when no chunk gave addSTR. A PO box line still needs a
        ' number-like chunk, while a rural-route line sets both flags.
        If addSTR = False Then
            If IsPOBoxLine(stringVal) Then
                addSTR = True
            ElseIf IsRRLine(stringVal) Then
                addSTR = True
                addQ = True
            End If
        End If

        Return If(addQ, addSTR, False)
    End Function


    ''' <summary>
    ''' Decides whether the table is mostly US (US_DB) or Canadian (CA_DB) by counting sampled rows.
    ''' It tries, in order, a shared postal/zip column, separate postal and zip columns, a shared
    ''' state/province column, and separate ones. Each test that runs rewrites the three percentage
    ''' fields and returns on a strict majority, while a tie falls through to the next test. A
    ''' missing CityState.mdb, ties in every test, no usable indexes or any exception end in CA_DB.
    ''' </summary>
    Function Check_If_More_US_Or_CA_Records(ByVal prov As Integer, ByVal pc As Integer, ByVal state As Integer, ByVal zip As Integer, ByVal dataTable As DataTable) As String
        Dim i, countUS, countCA, rows, increment, samples As Integer

        Dim distinct_zips As New DataTable
        ' At most 100 rows from row 0 are sampled. Above 100 rows the stride is
        ' floor(Count*0.007)+1, and samples is the number of rows actually visited. Example: 1000
        ' rows give a stride of 8, rows 0, 8, ..., 96, and samples = (100+7)\8 = 13.
        If dataTable.Rows.Count > 100 Then
            rows = 100
            increment = CInt(Math.Floor((dataTable.Rows.Count * 0.007))) + 1
        Else
            rows = dataTable.Rows.Count
            increment = 1
        End If
        samples = (rows + increment - 1) \ increment
        ' The file check comes before the timer and before any percentage is written, so this
        ' early CA_DB leaves the previous percentages unchanged.
        If Not File.Exists(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb") Then Return "CA_DB"
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter GuessCodeDBTable.Check_If_More_US_Or_CA_Records")
        ' Reset followed by Start just restarts the watch, so the logged time covers loading the
        ' zip list and the counting tests.
        Dim sw As Stopwatch = Stopwatch.StartNew
        sw.Reset()
        sw.Start()
        Try
            'US File with City, State, Zip
            Using myConnection As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using DA As OleDbDataAdapter = New OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", myConnection.connection)
                    DA.Fill(distinct_zips)
                End Using
            End Using


            ' In a shared column, a Canadian match and a five-digit zip are counted independently
            ' for each cell. Example with 13 samples, 7 US and 5 CA: usPercentageDBT =
            ' Round(0.538, 2)*100 = 54, caPercentageDBT = 38, and otherPercentageDBT = 8.
            If pc = zip And zip <> -1 Then
                i = 0
                While i < rows
                    Dim zipc As String = dataTable.Rows(i)(zip).ToString.Trim
                    If IsPC(zipc) Then countCA += 1
                    zipc = Left(zipc, 5).Trim
                    If IsNumeric(zipc) AndAlso 5 = zipc.Length AndAlso IsZipcode(distinct_zips, zipc) Then countUS += 1
                    i += increment
                End While
                usPercentageDBT = Math.Round((CDbl(countUS) / CDbl(samples)), 2) * 100
                caPercentageDBT = Math.Round((CDbl(countCA) / CDbl(samples)), 2) * 100
                otherPercentageDBT = Math.Round((100 - (usPercentageDBT + caPercentageDBT)), 2)
                If countUS > countCA Then Return "US_DB"
                If countUS < countCA Then Return "CA_DB"
            End If


            'UNMATCH PAIR
            If pc > -1 AndAlso zip > -1 AndAlso pc <> zip Then
                i = 0
                While i < rows
                    Dim pc_part As String = dataTable.Rows(i)(pc).ToString
                    Dim zipc As String = Left(dataTable.Rows(i)(zip).ToString, 5).Trim
                    ' Here a row counts once at most: a Canadian postal value takes precedence,
                    ' and the zip is checked only when that test fails.
                    If IsPC(pc_part) Then
                        countCA += 1
                    ElseIf IsNumeric(zipc) AndAlso 5 = zipc.Length AndAlso IsZipcode(distinct_zips, zipc) Then
                        countUS += 1
                    End If
                    i += increment
                End While
                usPercentageDBT = Math.Round((CDbl(countUS) / CDbl(samples)), 2) * 100
                caPercentageDBT = Math.Round((CDbl(countCA) / CDbl(samples)), 2) * 100
                otherPercentageDBT = Math.Round((100 - (usPercentageDBT + caPercentageDBT)), 2)
                If countUS > countCA Then Return "US_DB"
                If countUS < countCA Then Return "CA_DB"
            End If



            ' Counts restart from zero. One value can count for both sides, since NE or TN pass
            ' both IsStateDBT and IsProvinceDBT, which can turn a majority into a tie.
            If state = prov And state > -1 Then
                countUS = 0
                countCA = 0
                i = 0
                While i < rows
                    Dim st As String = dataTable.Rows(i)(state).ToString.Trim
                    If IsStateDBT(st) Then countUS += 1
                    If IsProvinceDBT(st) Then countCA += 1
                    i += increment
                End While
                usPercentageDBT = Math.Round((CDbl(countUS) / CDbl(samples)), 2) * 100
                caPercentageDBT = Math.Round((CDbl(countCA) / CDbl(samples)), 2) * 100
                otherPercentageDBT = Math.Round((100 - (usPercentageDBT + caPercentageDBT)), 2)
                If countUS > countCA Then Return "US_DB"
                If countUS < countCA Then Return "CA_DB"
            End If

            ' The state and province cells are tested independently for each row, so one row can
            ' add to both counts.
            If prov > -1 AndAlso state > -1 AndAlso state <> prov Then
                countUS = 0
                countCA = 0
                i = 0
                While i < rows
                    Dim st As String = dataTable.Rows(i)(state).ToString.Trim
                    Dim pr As String = dataTable.Rows(i)(prov).ToString.Trim
                    If IsStateDBT(st) Then countUS += 1
                    If IsProvinceDBT(pr) Then countCA += 1
                    i += increment
                End While
                usPercentageDBT = Math.Round((CDbl(countUS) / CDbl(samples)), 2) * 100
                caPercentageDBT = Math.Round((CDbl(countCA) / CDbl(samples)), 2) * 100
                otherPercentageDBT = Math.Round((100 - (usPercentageDBT + caPercentageDBT)), 2)
                If countUS > countCA Then Return "US_DB"
                If countUS < countCA Then Return "CA_DB"
            End If

        Catch
        Finally
            sw.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "Exit modGuessCodeDBTable.Check_If_More_US_Or_CA_Records:" & sw.Elapsed.ToString)
        End Try

        ' Reached after ties, skipped tests or a swallowed exception; the Finally block has
        ' already logged the elapsed time.
        Return "CA_DB"
    End Function


    ''' <summary>
    ''' Returns True for a fixed set of common given names, surnames and CANADA, compared after
    ''' uppercasing with no trimming. FindUS_City uses it in its zip-less branch, so a column
    ''' holding such values is not taken for a city column. city is passed ByRef but not changed.
    ''' </summary>
    Function Disregard_Cities_that_Sound_like_Names(ByRef city As String) As Boolean


        Select Case UCase(city)
            Case "SMITH"
                Return True
            Case "JONES"
                Return True
            Case "MARTIN"
                Return True
            Case "ALEX"
                Return True
            Case "ALEXANDER"
                Return True
            Case "ALFRED"
                Return True
            Case "ALICE"
                Return True
            Case "ALLEN"
                Return True
            Case "ALVIN"
                Return True
            Case "ANGELA"
                Return True
            Case "ALICIA"
                Return True
            Case "AUSTIN"
                Return True
            Case "ADRIAN"
                Return True
            Case "ANDERSON"
                Return True
            Case "ANITA"
                Return True
            Case "AMANADA"
                Return True
            Case "ANGIE"
                Return True
            Case "ARNOLD"
                Return True
            Case "ASHLEY"
                Return True
            Case "BENSON"
                Return True
            Case "BENOIT"
                Return True
            Case "BRADLEY"
                Return True
            Case "BRADY"
                Return True
            Case "BEVERLY"
                Return True
            Case "BROOK"
                Return True
            Case "BRUCE"
                Return True
            Case "BRITTANY"
                Return True
            Case "BATES"
                Return True
            Case "BLACK"
                Return True
            Case "BRYAN"
                Return True
            Case "CANADA"
                Return True
            Case "CARRIE"
                Return True
            Case "CATHERINE"
                Return True
            Case "CARMEN"
                Return True
            Case "CECIL"
                Return True
            Case "CHRISTOPHER"
                Return True
            Case "CLARK"
                Return True
            Case "CONRAD"
                Return True
            Case "CUMMINGS"
                Return True
            Case "CHRISTINE"
                Return True
            Case "DANIELS"
                Return True
            Case "DAVID"
                Return True
            Case "DAVIS"
                Return True
            Case "DENNIS"
                Return True
            Case "DIANA"
                Return True
            Case "DAVIDSON"
                Return True
            Case "DILLON"
                Return True
            Case "DONNA"
                Return True
            Case "DOROTHY"
                Return True
            Case "DOUGLAS"
                Return True
            Case "DREW"
                Return True
            Case "DUNCAN"
                Return True
            Case "EDDY"
                Return True
            Case "EDWARD"
                Return True
            Case "EDWARDS"
                Return True
            Case "ELIZABETH"
                Return True
            Case "ELLIOTT"
                Return True
            Case "ERIN"
                Return True
            Case "FRANKLIN"
                Return True
            Case "FREDERICK"
                Return True
            Case "GARDNER"
                Return True
            Case "GLEN"
                Return True
            Case "GARCIA"
                Return True
            Case "GODFREY"
                Return True
            Case "GRAHAM"
                Return True
            Case "HARRIS"
                Return True
            Case "HECTOR"
                Return True
            Case "HELEN"
                Return True
            Case "HENDRIX"
                Return True
            Case "HELENA"
                Return True
            Case "HOLLY"
                Return True
            Case "HUMPHREY"
                Return True
            Case "HOBBS"
                Return True
            Case "JACK"
                Return True
            Case "JACKSON"
                Return True
            Case "JACOB"
                Return True
            Case "JOSEPH"
                Return True
            Case "JEFFERSON"
                Return True
            Case "JEFFREY"
                Return True
            Case "JENKINS"
                Return True
            Case "JEROME"
                Return True
            Case "JOYCE"
                Return True
            Case "JOANNA"
                Return True
            Case "JUSTIN"
                Return True
            Case "KATHLEEN"
                Return True
            Case "KATHRYN"
                Return True
            Case "KELLY"
                Return True
            Case "KEVIN"
                Return True
            Case "KERR"
                Return True
            Case "KIM"
                Return True
            Case "LAURA"
                Return True
            Case "LEONA"
                Return True
            Case "LAWTON"
                Return True
            Case "LEROY"
                Return True
            Case "LESLIE"
                Return True
            Case "LINCOLN"
                Return True
            Case "LUCAS"
                Return True
            Case "LYNN"
                Return True
            Case "LYNCH"
                Return True
            Case "MARTHA"
                Return True
            Case "MARTINEZ"
                Return True
            Case "MARVIN"
                Return True
            Case "MARTY"
                Return True
            Case "MELISSA"
                Return True
            Case "MITCHELL"
                Return True
            Case "MURRAY"
                Return True
            Case "MARCY"
                Return True
            Case "MICHAEL"
                Return True
            Case "MILLER"
                Return True
            Case "MORGAN"
                Return True
            Case "MYRA"
                Return True
            Case "NANCY"
                Return True
            Case "NELSON"
                Return True
            Case "OLIVER"
                Return True
            Case "PAUL"
                Return True
            Case "PAULINE"
                Return True
            Case "PHILIP"
                Return True
            Case "PEGGY"
                Return True
            Case "OSBORNE"
                Return True
            Case "QUINN"
                Return True
            Case "RAVEN"
                Return True
            Case "RAY"
                Return True
            Case "REX"
                Return True
            Case "RILEY"
                Return True
            Case "ROBERT"
                Return True
            Case "ROGERS"
                Return True
            Case "ROY"
                Return True
            Case "ROBERTA"
                Return True
            Case "ROBERTS"
                Return True
            Case "RODNEY"
                Return True
            Case "SCOTT"
                Return True
            Case "SETH"
                Return True
            Case "SHARON"
                Return True
            Case "SUSAN"
                Return True
            Case "SYLVESTER"
                Return True
            Case "SHANNON"
                Return True
            Case "SAVAGE"
                Return True
            Case "TERRY"
                Return True
            Case "THOMAS"
                Return True
            Case "THERESA"
                Return True
            Case "THOMPSON"
                Return True
            Case "TINA"
                Return True
            Case "TODD"
                Return True
            Case "TONY"
                Return True
            Case "TUCKER"
                Return True
            Case "VICTOR"
                Return True
            Case "VICTORIA"
                Return True
            Case "WESLEY"
                Return True
            Case "WHITE"
                Return True
            Case "WILLIAMS"
                Return True
            Case "WILLIS"
                Return True
            Case "WILSON"
                Return True
            Case "ZACHARY"
                Return True
            Case Else
                Return False
        End Select

    End Function


    ''' <summary>
    ''' Reports which data sets are installed, from file presence alone. Canadian data counts when
    ''' dmddmd.fsc or rcode.fsc exists in the current data folder or, failing that, in the future
    ''' data folder. US data counts when pave.mdb or zip4zip.cfl exists in the US data folder. Both,
    ''' either or neither map to the four DBT constants.
    ''' </summary>
    Function CheckWhichDBsLoaded() As String
        On Error GoTo Whoa
        Dim hasCA As Boolean
        Dim hasUS As Boolean
        Dim usDataPath As String = GetUSDataCurrentPath()
        Dim CACurrentPath As String = modSettings.GetDataCurrentPath()
        CACurrentPath = AddDirSep(CACurrentPath)
        usDataPath = AddDirSep(usDataPath)
        If My.Computer.FileSystem.FileExists(CACurrentPath & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(CACurrentPath & "rcode.fsc") Then hasCA = True
        If Not hasCA Then
            Dim CAFuturePath As String = modSettings.GetDataFuturePath()
            CAFuturePath = AddDirSep(CAFuturePath)
            If My.Computer.FileSystem.FileExists(CAFuturePath & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(CAFuturePath & "rcode.fsc") Then hasCA = True
        End If
        If My.Computer.FileSystem.FileExists(usDataPath & "pave.mdb") OrElse My.Computer.FileSystem.FileExists(usDataPath & "zip4zip.cfl") Then hasUS = True

        If hasUS And hasCA Then Return CA_AND_US_DBT
        If hasCA Then Return CA_ONLY_DBT
        If hasUS Then Return US_ONLY_DBT
        Return NO_DBS_DBT
' Any error jumps here and returns the function's own value; no statement assigns that value, so
' the caller receives Nothing.
Whoa:
        Return CheckWhichDBsLoaded
    End Function

End Module
