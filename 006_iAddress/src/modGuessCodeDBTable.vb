' Guesses which columns of an imported DataTable hold names, address lines, city, province or
' state, and postal or zip codes. It does this by matching header names or first-row values
' against alias lists, or by testing sampled cell contents. The column finders rely on the
' province, state and postal-code checks and normalisers defined alongside them. The US finders
' read lookup tables from CityState.mdb under the US data path. Check_If_More_US_Or_CA_Records
' takes the column indexes those finders produced, decides whether the rows are mostly US or
' Canadian, and leaves its sample percentages in the module-level fields for callers to read.
' Option Compare Text makes = and Select Case string comparisons in this module ignore case.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports AddressMiner
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math

Module modGuessCodeDBTable
    ''' <summary>
    ''' Written only by Check_If_More_US_Or_CA_Records, from the share of sampled rows classed as
    ''' US, Canadian or neither. A call that returns before any tally runs leaves the previous
    ''' values in place.
    ''' </summary>
    Public usPercentageDBT As Double
    Public caPercentageDBT As Double
    Public otherPercentageDBT As Double

    ''' <summary>
    ''' The only four values CheckWhichDBsLoaded returns, so callers compare its result against
    ''' these constants.
    ''' </summary>
    Public Const CA_ONLY_DBT As String = "Canadian DB's only"
    Public Const US_ONLY_DBT As String = "US DB's only"
    Public Const CA_AND_US_DBT As String = "Canadian and US Databases present"
    Public Const NO_DBS_DBT As String = "No Database's present"

    ''' <summary>
    ''' Alias lists are searched with List.Contains, which compares exactly and is not affected by
    ''' Option Compare Text. Only upper-case spellings can match.
    ''' </summary>
    Private ReadOnly FIRST_NAMES As New List(Of String) From {"FNAME", "FIRSTNAME", "FIRST_NAME", "F_NAME", "FNAM", "F_NAM", "FNME", "FIRSTNME", "FIRST_NME"}
    Private ReadOnly LAST_NAMES As New List(Of String) From {"LNAME", "LASTNAME", "LAST_NAME", "L_NAME", "LNAM", "L_NAM", "LNME", "LASTNME", "LAST_NME", "SURNAME", "SUR_NAME"}
    Private ReadOnly NAME_ONES As New List(Of String) From {"NAME1", "NAMEONE", "NAME", "NAME_1", "NAME_ONE", "NAM", "NAM1", "NAM_1", "NME", "NME1", "NME_1", "NME_ONE"}
    Private ReadOnly NAME_TWOS As New List(Of String) From {"NAME2", "NAMETWO", "NAME_2", "NAME_TWO", "NAM2", "NAM_2", "NME2", "NMETWO", "NME_TWO"}
    Private ReadOnly NAME_THREES As New List(Of String) From {"NAME3", "NAMETHREE", "NAME_3", "NAME_THREE", "NAM3", "NAM_3", "NME3", "NMETHREE", "NME_3", "NME_THREE"}

    ''' <summary>
    ''' Visits every column whose index is not already in foundFields and tests the raw header name,
    ''' or the upper-cased row 0 value, against each alias list in turn. The If/ElseIf chain assigns
    ''' a column to at most one role, and a later matching column overwrites an earlier one, so the
    ''' rightmost match wins. Outputs with no match keep whatever the caller passed in. foundFields
    ''' is only read. Rows(0) is read for every unskipped column, so an empty table throws.
    ''' </summary>
    Public Sub FindNames(ByRef fName As Integer, ByRef lName As Integer, ByRef name1 As Integer, ByRef name2 As Integer, ByRef name3 As Integer, ByRef foundFields As List(Of Integer), ByVal dataTable As DataTable)
        For i = 0 To dataTable.Columns.Count - 1
            If foundFields.Contains(i) Then Continue For
            Dim colname As String = dataTable.Columns(i).ColumnName
            ' The header is not upper-cased, so a header "fname" fails while a row 0 value "fname"
            ' becomes "FNAME" and matches.
            Dim cont As String = dataTable.Rows(0)(i).ToString.ToUpper
            If FIRST_NAMES.Contains(colname) OrElse FIRST_NAMES.Contains(cont) Then
                fName = i
            ElseIf LAST_NAMES.Contains(colname) OrElse LAST_NAMES.Contains(cont) Then
                lName = i
            ElseIf NAME_ONES.Contains(colname) OrElse NAME_ONES.Contains(cont) Then
                name1 = i
            ElseIf NAME_TWOS.Contains(colname) OrElse NAME_TWOS.Contains(cont) Then
                name2 = i
            ElseIf NAME_THREES.Contains(colname) OrElse NAME_THREES.Contains(cont) Then
                name3 = i
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks rows from the top and, within each row, string columns left to right. Returns the
    ''' first column whose trimmed, upper-cased cell matches any province name or code, or -1.
    ''' Because the first hit returns, a column is chosen from a single matching cell.
    ''' </summary>
    Public Function FindProvince(ByVal dataTable As DataTable) As Integer
        Dim Found As Boolean = False
        Dim i As Integer
        Dim j As Integer
        Dim MaxT As Long
        ' With 10 rows MaxT is 9, so rows 0 to 8 are read. With 200 rows MaxT is 100, so rows 0 to
        ' 99 are read. A one-row table gives MaxT 0, and -1 is returned without reading anything.
        If dataTable.Rows.Count - 1 < 100 Then
            MaxT = dataTable.Rows.Count - 1
        Else
            MaxT = 100
        End If
        Do While i < MaxT And Found = False
            For j = 0 To dataTable.Columns.Count - 1
                If DBTable.IsColumnString(dataTable.Columns(j)) = True Then
                    Dim Cont As String = dataTable.Rows(i)(j).ToString.Trim.ToUpper()
                    ' Every Case sets Found, so codes listed under two provinces (for example "TN"
                    ' and "NT") give the same result whichever Case they hit first.
                    Select Case Cont
                        Case Le("ALBERTA"), "AB", "ALB", "ABT"
                            Found = True
                        Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE") _
                            , "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                            Found = True
                        Case Le("MANITOBA"), "MB", "MAN"
                            Found = True
                        Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"),
                            Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                            Found = True
                        Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
                            Found = True
                        Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"),
                            Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                            Found = True
                        Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST") _
                            , "NT", "NWT", "TN", "TNO"
                            Found = True
                        Case Le("ONTARIO"), "ON", "ONT"
                            Found = True
                        Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), _
                            Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                            Found = True
                        Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC")
                            Found = True
                        Case Le("SASKATCHEWAN"), "SK", "SS"
                            Found = True
                        Case Le("YUKON"), "YK", "YT", "YN"
                            Found = True
                        Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT"
                            Found = True
                    End Select
                End If
                ' Checked after every column, including non-string ones, so the index returned is
                ' the column just tested.
                If Found = True Then
                    FindProvince = j
                    Exit Function
                End If
            Next
            i = i + 1
        Loop
        FindProvince = -1
    End Function

    ''' <summary>
    ''' Looks for a column holding city and province in one cell. Each sampled string cell is split
    ''' on single spaces, and every word after the first is passed to modUtility.GetProvinceSymbol.
    ''' The first non-blank symbol returns that column. Word 0 is never tested, so a one-word cell
    ''' cannot match.
    ''' </summary>
    Public Function FindCityProvince(dataTable As DataTable) As Integer
        If dataTable Is Nothing Then Return -1

        Dim MaxT As Integer
        Dim iteration As Integer

        ' With 60 rows the stride is floor(3)+1 = 4, so rows 0, 4, … 48 are read. With 1000 rows
        ' the stride is 51, which is past MaxT 50, so only row 0 is read.
        If dataTable.Rows.Count > 50 Then
            MaxT = 50
            iteration = Convert.ToInt32(Math.Floor(dataTable.Rows.Count * 0.05)) + 1
        Else
            MaxT = dataTable.Rows.Count
            iteration = 1
        End If

        Dim i = 0

        While i < MaxT
            For j = 0 To dataTable.Columns.Count - 1
                If DBTable.IsColumnString(dataTable.Columns(j)) Then
                    ' A plain Split keeps empty strings between double spaces. Those are handed to
                    ' GetProvinceSymbol like any other word.
                    Dim split As String() = dataTable.Rows(i)(j).ToString.ToUpper.Split(" "c)
                    Dim symbol As String
                    For m = 1 To split.Length - 1
                        symbol = modUtility.GetProvinceSymbol(split(m))
                        If Not String.IsNullOrWhiteSpace(symbol) Then Return j
                    Next
                End If
            Next
            i = i + iteration
        End While
        Return -1
    End Function

    ''' <summary>
    ''' Maps a Canadian-style code of the form letter-digit-letter-digit-letter-digit to an integer
    ''' by mixed-radix packing, with letters in base 26 and digits in base 10. Any other shape
    ''' returns 0. "A0A0A0" also packs to 0, so 0 cannot tell that code apart from rejected input.
    ''' The largest result, for Z9Z9Z9, is 17575999.
    ''' </summary>
    Public Function HashPCodeDBT(ByVal PPCode As String) As Integer
        PPCode = UCase(PPCode)
        ' Each pass finds the first space at position p. Left(p) ends with that space and Mid(p)
        ' starts with it, and Trim drops it from both before they are joined. This repeats until
        ' no spaces remain. Other separators such as dashes stay, so the length test then fails.
        While InStr(PPCode, Space(1), vbTextCompare) > 0
            Dim MysPCode As Integer = InStr(PPCode, Space(1), vbTextCompare)
            PPCode = Trim(Left(PPCode, MysPCode)) + Trim(Mid(PPCode, MysPCode))
        End While
        ' Length is checked after space removal, so "K1A 0B1" passes as "K1A0B1".
        If Len(PPCode) <> 6 Then
            HashPCodeDBT = 0
        Else
            Dim LetterOne = Left(PPCode, 1)
            Dim LetterTwo = Mid(PPCode, 2, 1)
            Dim LetterThree = Mid(PPCode, 3, 1)
            Dim LetterFour = Mid(PPCode, 4, 1)
            Dim LetterFive = Mid(PPCode, 5, 1)
            Dim LetterSix = Mid(PPCode, 6, 1)
            If LetterOne < "A" Or LetterOne > "Z" Or LetterThree < "A" _
                Or LetterThree > "Z" Or LetterFive < "A" Or LetterFive > "Z" _
                Or LetterTwo < "0" Or LetterTwo > "9" Or LetterFour < "0" _
                Or LetterFour > "9" Or LetterSix < "0" Or LetterSix > "9" Then
                HashPCodeDBT = 0
            Else
                ' For "K1A0B1": K gives 10, 10*10+1 = 101, 101*26+0 = 2626, 2626*10+0 = 26260,
                ' 26260*26+1 = 682761, and 682761*10+1 = 6827611.
                HashPCodeDBT = ((((((Asc(LetterOne) - 65) * 10 + Asc(LetterTwo) - 48) * 26 _
                                  + Asc(LetterThree) - 65) * 10 + Asc(LetterFour) - 48) * 26 _
                                  + Asc(LetterFive) - 65) * 10 + Asc(LetterSix) - 48)
            End If
        End If
    End Function

    ''' <summary>
    ''' Examines string columns only. The trimmed, upper-cased header is matched first. Only when
    ''' the header matches no alias is the row 0 value tried, which covers tables whose real headers
    ''' sit in the first data row. Later matches overwrite earlier ones, and outputs with no match
    ''' keep the caller's values. Row 0 is read for every string column, so an empty table with
    ''' string columns throws.
    ''' </summary>
    Public Sub GuessColumnsByHeaderName(ByVal dataTable As DataTable, ByRef ADD As Integer, ByRef add2 As Integer, ByRef city As Integer, ByRef prov As Integer, ByRef pc As Integer)
        If dataTable Is Nothing Then Exit Sub
        For c As Integer = 0 To dataTable.Columns.Count - 1
            If DBTable.IsColumnString(dataTable.Columns(c)) Then
                Dim firstRow = dataTable.Rows(0)(c).ToString.ToUpper.Trim
                Dim columnName As String = dataTable.Columns(c).ColumnName.ToUpper.Trim
                Select Case columnName
                    Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1"
                        ADD = c
                    Case "ADD2", "ADDRESS2", "ADDRESS 2"
                        add2 = c
                    Case "CITY", "CITYPROV", "CITYPROVPC"
                        city = c
                    Case "PROV", "PROVINCE", "STATE"
                        prov = c
                    Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE"
                        pc = c
                    ' Reached only when the header is not a known alias. A header match therefore
                    ' always beats a row 0 match for the same column.
                    Case Else
                        Select Case firstRow
                            Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1"
                                ADD = c
                            Case "ADD2", "ADDRESS2", "ADDRESS 2"
                                add2 = c
                            Case "CITY", "CITYPROV", "CITYPROVPC"
                                city = c
                            Case "PROV", "PROVINCE", "STATE"
                                prov = c
                            Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE"
                                pc = c
                        End Select
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets add2 to -1 first, then derives a second-address name from the ADD column's header: a
    ''' trailing "1" becomes "2", otherwise "2" is appended. ADD must be a valid column index unless
    ''' it is -1. If no column carries the derived name, a neighbouring-column heuristic runs.
    ''' </summary>
    Public Sub FindAdd2(dataTable As DataTable, ByRef add2 As Integer, ADD As Integer, city As Integer)
        add2 = -1
        If ADD = -1 Then Exit Sub

        Dim add2Name As String
        Dim colname = dataTable.Columns(ADD).ColumnName

        Dim isLatin As Boolean

        ' A header made of "F" followed by an integer marks the second branch, where the derived
        ' name is looked for in row 0 values instead of in headers.
        If colname.Length > 1 Then
            Dim number As Integer
            isLatin = colname.StartsWith("F") And Integer.TryParse(colname.Substring(1), number)
        Else
            isLatin = False
        End If

        If isLatin = False Then
            ' Prepending a space shifts the string by one, so Left(…, Len(colname)) drops exactly
            ' the last character. "ADDRESS1" becomes " ADDRESS" & "2", trimmed to "ADDRESS2", and
            ' "ADD" becomes "ADD2".
            If Right(" " & colname, 1) = "1" Then
                add2Name = Trim(Left(" " & colname, Len(colname)) & "2")
            Else
                add2Name = Trim(colname & "2")
            End If

            For j = 0 To dataTable.Columns.Count - 1
                If UCase(add2Name) = UCase(dataTable.Columns(j).ColumnName) Then
                    add2 = j
                    Exit Sub
                End If
            Next
        Else
            ' Same derivation as above, but the result is compared with each column's row 0 value.
            ' For header "F1" the name sought is "F2".
            If Right(Space(1) & colname, 1) = "1" Then
                add2Name = Trim(Left(Space(1) & colname, Len(colname)) & "2")
            Else
                add2Name = Trim(colname) & "2"
            End If
            For j = 0 To dataTable.Columns.Count - 1
                If add2Name.ToUpper = dataTable.Rows(0)(j).ToString.ToUpper Then
                    add2 = j
                    Exit Sub
                End If
            Next
        End If
        ' Fallback used only when the city column is exactly two to the right of ADD. The column
        ' between them is treated as add2 if any sampled cell contains a whole word from the unit,
        ' rural-route or PO-box list.
        If add2 = -1 AndAlso ADD <> -1 AndAlso city <> -1 AndAlso city - ADD = 2 Then
            Dim units As New List(Of String) From {"APARTMENT", "AP", "APP", "APPARTEMENT", "APT", "BLDG", "BOX", "BUREAU", "LPH", "PENTHOUSE", "PH",
                "PIECE", "RM", "ROOM", "SALLE", "STE", "SUITE", "TH", "TOWNHOUSE", "TWNHSE", "UN", "UNIT", "UNITE", "RR", "RURAL ROUTE", "ROUTE", "R.R.", "P.O.", "POBOX", "PO", "BOX"}
            For i = 0 To dataTable.Rows.Count - 1
                ' Rows beyond index 10 are not read. A non-empty cell also advances i once more
                ' inside the loop, so the row after it is skipped. For example, if row 0 is
                ' non-empty, rows 0, 2, 4 … are read.
                If i > 10 Then Exit Sub
                If dataTable.Columns.Count > ADD + 1 Then
                    Dim cont As String = dataTable.Rows(i)(ADD + 1).ToString.Trim()
                    If String.IsNullOrWhiteSpace(cont) Then
                    Else
                        i = i + 1
                        Dim split As String() = Strings.Split(cont, Space(1))
                        For Each word As String In split
                            ' Words are compared with List.Contains after ToUpper, so only whole
                            ' space-separated words match exactly. "R.R." must appear with its
                            ' dots. Exit For leaves only the word loop, and the row scan continues
                            ' without changing add2.
                            If units.Contains(word.ToUpper()) = True Then
                                add2 = ADD + 1
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True for any listed Canadian province or territory name, French name, common
    ''' misspelling or code. There is no Trim, so padded values fail. Several codes overlap with
    ''' IsStateDBT ("NE", "TN"), so one value can pass both checks.
    ''' </summary>
    Public Function IsProvinceDBT(province As String) As Boolean
        Select Case UCase(province)
            ' This Case assigns the function result instead of returning. Execution falls to End
            ' Function with True, which gives the same outcome as the other branches.
            Case Le("ALBERTA"), "AB", "ALB", "ABT"
                IsProvinceDBT = True
            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                Return True
            Case Le("MANITOBA"), "MB", "MAN"
                Return True
            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"),
            Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                Return True
            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
                Return True
            Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"),
                Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                Return True
            Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"),
                "NT", "NWT", "TN", "TNO"
                Return True
            Case Le("ONTARIO"), "ON", "ONT"
                Return True
            Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"),
                Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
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
    ''' Trims and upper-cases before matching, so padded input is accepted. A Nothing argument
    ''' throws at .Trim. Besides states and common misspellings, the list covers DC, territories and
    ''' the armed-forces codes AE, AP and AA. "CA" here means California.
    ''' </summary>
    Public Function IsStateDBT(state As String) As Boolean
        Select Case state.Trim.ToUpper
            Case "ALABAMA", "AL", "ALA", "ALAB", "A_L" : Return True
            Case "ALASKA", "AK", "A_K", "ALSAKA" : Return True
            Case "AMERICAN SAMOA", "AS", "A_S" : Return True
            Case "ARIZONA", "AZ", "ARZIONA" : Return True
            Case "ARKANSAS", "AR" : Return True
            Case "CALIFORNIA", "CA", "CALI", "C_A", "CALFIONIA" : Return True
            Case "COLORADO", "CO", "COL", "C_O" : Return True
            Case "CONNECTICUT", "CT", "C_O", "CONN" : Return True
            Case "DELAWARE", "DE", "DEL", "D_E" : Return True
            Case "DISTRICT OF COLUMBIA", "DC", "D_C" : Return True
            Case "FEDERATED STATES OF MICRONESIA", "FM" : Return True
            Case "FLORIDA", "FL", "F_L", "FLOR" : Return True
            Case "GEORGIA", "GA", "GEOR", "G_A" : Return True
            Case "GUAM", "GU", "G_U" : Return True
            Case "HAWAII", "HI", "HAW", "H_I" : Return True
            Case "IDAHO", "ID", "IDA", "I_D" : Return True
            Case "ILLINOIS", "IL", "I_L" : Return True
            Case "INDIANA", "IN", "I_N" : Return True
            Case "IOWA", "IA", "I_A" : Return True
            Case "KANSAS", "KS", "KAN" : Return True
            Case "KENTUCKY", "KY", "KENUTCKY" : Return True
            Case "LOUISIANA", "LA", "L_A" : Return True
            Case "MAINE", "ME" : Return True
            Case "MARSHALL ISLANDS", "MH", "M_H" : Return True
            Case "MARYLAND", "MD" : Return True
            Case "MASSACHUSETTS", "MA", "MASS" : Return True
            Case "MICHIGAN", "MI", "MICH" : Return True
            Case "MINNESOTA", "MN" : Return True
            Case "MISSISSIPPI", "MS" : Return True
            Case "MISSOURI", "MO", "M_O" : Return True
            Case "MONTANA", "MT", "MONT" : Return True
            Case "NEBRASKA", "NE", "NEB" : Return True
            Case "NEVADA", "NV", "NEV", "NEVA" : Return True
            Case "NEW HAMPSHIRE", "NH", "NEW HAMP" : Return True
            Case "NEW JERSEY", "NJ", "NEW JERS" : Return True
            Case "NEW MEXICO", "NM", "NEW MEX" : Return True
            Case "NEW YORK", "NY" : Return True
            Case "NORTH CAROLINA", "NC", "NORTH CARO" : Return True
            Case "NORTH DAKOTA", "ND", "NORTH DAT" : Return True
            Case "NORTHERN MARIANA ISLANDS", "MP", "NORTHERN MAIRNA ISLANDS" : Return True
            Case "OHIO", "OH", "OHI" : Return True
            Case "OKLAHOMA", "OK", "OKLA" : Return True
            Case "OREGON", "OR", "O_R" : Return True
            Case "PALAU", "PW" : Return True
            Case "PENNSYLVANIA", "PA", "P_A" : Return True
            Case "PUERTO RICO", "PURETO RICO", "PR", "P_R" : Return True
            Case "RHODE ISLAND", "RI", "R_I", "RHODE_ISLAND", "RHODE-ISLAND", "RHODEISLAND" : Return True
            Case "SOUTH CAROLINA", "SC", "S_C", "SOUTH_CAROLINA", "SOUTH-CAROLINA", "SOUTHCAROLINA", "S CAROLINA", "S_CAROLINA", "S-CAROLINA", "SCAROLINA" : Return True
            Case "SOUTH DAKOTA", "SD", "SOUTH_DAKOTA", "SOUTH-DAKOTA", "SOUTHDAKOTA" : Return True
            Case "TENNESSEE", "TN", "T_N" : Return True
            Case "TEXAS", "TX", "T_X" : Return True
            Case "UTAH", "UT", "U_T" : Return True
            Case "VERMONT", "VT", "V_T" : Return True
            Case "VIRGIN ISLANDS", "VI", "VIRGIN_ISLANDS", "VIRGIN-ISLANDS", "VIRGINISLANDS", "V ISLANDS", "V_ISLANDS" : Return True
            Case "VIRGINIA", "VIRGINA", "VA", "V_A", "VIGRINA" : Return True
            Case "WASHINGTON", "WA", "W_A", "WASH" : Return True
            Case "WEST VIRGINIA", "WV", "WEST_VIRGINIA", "WEST-VIRGINIA", "WESTVIRGINIA", "W VIRGINIA", "W-VIRGINIA", "WVIRGINIA" : Return True
            Case "WISCONSIN", "WI", "W_I" : Return True
            Case "WYOMING", "WY", "W_Y" : Return True
            Case "AE", "ARMED FORCES EUROPE" : Return True
            Case "AP", "ARMED FORCES PACIFIC" : Return True
            Case "AA", "ARMED FORCES AMERICAS" : Return True
            Case Else : Return False
        End Select
    End Function

    Public Function FixPCDBT(pc As String) As String
        If modUtility.IsPC(pc) = True Then
            Dim testChar As String
            ' Seven characters are taken to include a separator at position 4, so the digits sit
            ' at positions 2, 5 and 7. Mid(…, 3, 5) and Mid(…, 6, 3) copy the rest unchanged.
            If Len(pc) = 7 Then
                testChar = Mid(pc, 2, 1)
                If UCase(testChar) = "O" Or testChar = "o" Then
                    pc = Left(pc, 1) & "0" & Mid(pc, 3, 5)
                ElseIf testChar = "I" Or testChar = "i" Then
                    pc = Left(pc, 1) & "1" & Mid(pc, 3, 5)
                End If
                testChar = Mid(pc, 5, 1)
                If UCase(testChar) = "O" Or testChar = "o" Then
                    pc = Left(pc, 4) & "0" & Mid(pc, 6, 3)
                ElseIf testChar = "I" Or testChar = "i" Then
                    pc = Left(pc, 4) & "1" & Mid(pc, 6, 3)
                End If
                testChar = Mid(pc, 7, 1)
                If UCase(testChar) = "O" Or testChar = "o" Then
                    pc = Left(pc, 6) & "0"
                ElseIf testChar = "I" Or testChar = "i" Then
                    pc = Left(pc, 6) & "1"
                End If
            ElseIf Len(pc) = 6 Then
                testChar = Mid(pc, 2, 1)
                If UCase(testChar) = "O" Or testChar = "o" Then
                    pc = Mid(pc, 1, 1) & "0" & Mid(pc, 3, 4)
                ElseIf testChar = "I" Or testChar = "i" Then
                    pc = Mid(pc, 1, 1) & "1" & Mid(pc, 3, 4)
                End If
                testChar = Mid(pc, 4, 1)
                If UCase(testChar) = "O" Or testChar = "o" Then
                    pc = Left(pc, 3) & "0" & Mid(pc, 5, 2)
                ElseIf testChar = "I" Or testChar = "i" Then
                    pc = Left(pc, 3) & "1" & Mid(pc, 5, 2)
                End If
                testChar = Mid(pc, 6, 1)
                If UCase(testChar) = "O" Or testChar = "o" Then
                    pc = Left(pc, 5) & "0"
                ElseIf testChar = "I" Or testChar = "i" Then
                    pc = Left(pc, 5) & "1"
                End If
            End If
        End If
        Return pc.Trim
    End Function

    ''' <summary>
    ''' True only for six characters in strict letter-digit order starting with a letter, in either
    ''' case. A 7-character value with a space or dash at position 4 is first closed up, so
    ''' "K1A-0B1" and "K1A 0B1" pass, while "K1A0B" or "KIA0B1" fail.
    ''' </summary>
    Public Function IsPerfectPCDBT(ByVal pc As String) As Boolean
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = Space(1) Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
            If Mid(pc, 4, 1) = "-" Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        End If
        If Len(pc) <> 6 Then
            Return False
        ElseIf IsNumeric(pc) = True Then
            Return False
        End If
        Dim I As Short
        For I = 1 To 6
            Dim testChar As String = Mid(pc, 1, 1)
            If I Mod 2 = 0 Then
                If (testChar >= "0" And testChar <= "9") = False Then
                    Return False
                End If
            Else
                If Not ((testChar >= "A" And testChar <= "Z") Or (testChar >= "a" And testChar <= "z")) Then
                    Return False
                End If
            End If
            pc = Mid(pc, 2)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the six-character form of a code that is nearly valid, with a space added after the
    ''' third character when putSpace is True. On any shape mismatch it returns the input unchanged.
    ''' putSpace is only read. For "K1A 0B1" the result is "K1A0B1", or "K1A 0B1" with putSpace.
    ''' </summary>
    Public Function CleanUpPCDBT(pc As String, ByRef putSpace As Boolean) As String
        Dim CleanUpPCDBT_Ret As String = ""
        Dim cleanPC As String = ""
        ' Only a space or "=" at position 4 is removed. Any other 7-character value leaves cleanPC
        ' empty, so the length test returns pc as given, for example "K1A-0B1".
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = Space(1) Or Mid(pc, 4, 1) = "=" Then
                cleanPC = Mid(pc, 1, 3) + Mid(pc, 5, 3)
            End If
        Else
            cleanPC = pc
        End If
        If Len(cleanPC) <> 6 Or IsNumeric(cleanPC) = True Then
            Return pc
        End If
        CleanUpPCDBT_Ret = cleanPC
        Dim I As Short
        For I = 1 To 6
            Dim testChar As String = Mid(cleanPC, 1, 1)
            ' Digit positions also accept O and I, and letter positions also accept 0 and 1. These
            ' characters are tolerated but not converted, and FixPCDBT is the routine that
            ' converts them.
            If I Mod 2 = 0 Then
                If Not ((testChar >= "0" And testChar <= "9") _
                    Or testChar = "O" Or testChar = "I" Or testChar = "o" Or testChar = "i") Then
                    Return pc
                End If
            ElseIf Not ((testChar >= "A" And testChar <= "Z") Or (testChar >= "a" And testChar <= "z") Or testChar = "0" Or testChar = "1") Then
                Return pc
            End If
            cleanPC = Mid(cleanPC, 2)
        Next
        If putSpace Then
            CleanUpPCDBT_Ret = Mid(CleanUpPCDBT_Ret, 1, 3) & Space(1) & Mid(CleanUpPCDBT_Ret, 4)
        End If
        Return CleanUpPCDBT_Ret
    End Function

    ''' <summary>
    ''' Finds the postal-code column in two passes over the same sampled rows, starting at row 1.
    ''' The first pass takes the first cell that IsPerfectPCDBT accepts, and the second falls back
    ''' to modUtility.IsPC. The first hit in row-then-column order wins. All columns are examined,
    ''' not only string ones.
    ''' </summary>
    Public Function FindPc(dataTable As DataTable) As Integer
        Dim stage As String = "1"
        Try
            If dataTable Is Nothing Then Return -1
            Dim MaxT As Integer
            Dim iteration As Integer
            ' The stride uses 0.5% of the rows. With 2000 rows it is floor(10)+1 = 11, so rows 1,
            ' 12, 23, 34 and 45 are read. With 50 or fewer rows, rows 1 to Rows.Count-2 are read.
            If dataTable.Rows.Count > 50 Then
                MaxT = 50
                iteration = Convert.ToInt32(Math.Floor(dataTable.Rows.Count * 0.005)) + 1
            Else
                MaxT = dataTable.Rows.Count - 1
                iteration = 1
            End If


            stage = "7"
            Dim i As Integer = 1
            Dim j As Integer
            Dim NotPCSet As Boolean
            While i < MaxT
                For j = 0 To dataTable.Columns.Count - 1
                    Dim cont As String = dataTable.Rows(i)(j).ToString()
                    If String.IsNullOrWhiteSpace(cont) Then NotPCSet = True Else NotPCSet = Not modGuessCodeDBTable.IsPerfectPCDBT(cont)
                    If NotPCSet = False Then
                        FindPc = j
                        Exit Function
                    End If
                Next
                i = i + iteration
            End While

            ' The loose pass only runs if the strict pass found nothing. A strictly formatted code
            ' therefore always decides the column before a looser match further left can.
            i = 1
            stage = "20"
            While i < MaxT
                For j = 0 To dataTable.Columns.Count - 1
                    stage = "20-" & j
                    Dim cont As String = dataTable.Rows(i)(j).ToString()
                    If String.IsNullOrWhiteSpace(cont) Then NotPCSet = True Else NotPCSet = Not modUtility.IsPC(cont)
                    If NotPCSet = False Then
                        FindPc = j
                        Exit Function
                    End If
                Next
                i = i + iteration
            End While

        Catch ex As Exception
            ' stage records how far the scan got, down to the column in the second pass, so the
            ' logged error shows where it failed. The function then returns -1.
            GenericException(ex, Le("IADD:2028"), stage)
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Splits the trimmed name on single spaces and returns the first word not ending in "," or
    ''' ".". When no word qualifies, or the chosen word is empty, the whole original Name comes
    ''' back. "Smith, John A." gives "John", and a single word is returned as is. Name is not
    ''' modified.
    ''' </summary>
    Public Function FindFirstName(ByRef Name As String) As String
        Dim words() As String = {}
        Dim wordfound As Integer
        Dim words_i As Integer = InStr(Trim(Name), Space(1), vbTextCompare)
        If words_i = 0 And Len(Name) = 0 Then Return Name
        Dim LeftOverFirstName As String = Trim(Name)
        Dim word_c As Integer = 0
        ' Each pass copies the text before the next space into words and keeps the rest. The last
        ' word has no trailing space and is added after the loop.
        While words_i > 0
            word_c = word_c + 1
            ' The array is sized to word_c+1, so one slot is always unused. Only indices 0 to
            ' word_c-1 are read below.
            ReDim Preserve words(0 To word_c)
            words(word_c - 1) = Mid(LeftOverFirstName, 1, words_i - 1)
            LeftOverFirstName = Mid(LeftOverFirstName, words_i + 1)
            words_i = InStr(LeftOverFirstName, Space(1), vbTextCompare)
        End While
        If Len(LeftOverFirstName) > 0 Then
            word_c = word_c + 1
            ReDim Preserve words(0 To word_c)
            words(word_c - 1) = LeftOverFirstName
        End If
        Dim firstName As String = ""
        For word_i = 0 To word_c - 1
            If Right(words(word_i), 1) <> "," AndAlso Right(words(word_i), 1) <> "." Then
                firstName = words(word_i)
                Exit For
            End If
        Next
        ' Double spaces leave empty words, and an empty word passes the punctuation test. "Smith,
        ' John" therefore picks "" and falls back to the full Name here.
        If String.IsNullOrWhiteSpace(firstName) Then firstName = Name
        Return firstName
    End Function

    ''' <summary>
    ''' Sampled rows start at row 1. A state value in some column makes that column the candidate,
    ''' remembered with its value. The column returns when another sampled row, with any state
    ''' value, hits the same candidate. A different column replaces the candidate only if its value
    ''' differs from the remembered one. Exceptions return -1.
    ''' </summary>
    Public Function FindUS_State(dataTable As DataTable) As Integer
        Dim t As Integer = -1 'location of st col. we return
        Dim t2 As Integer = -1 'location of que col now being studied
        Dim MaxT As Integer
        Dim strquecol As String = ""
        Try
            If dataTable Is Nothing Then Return -1

            MaxT = dataTable.Rows.Count

            Dim i As Integer

            ' Floor returns a Double, which is narrowed to the Integer stride. 200 rows give
            ' floor(10)+1 = 11, so rows 1, 12, 23 … are read.
            If dataTable.Rows.Count > 50 Then
                i = Floor(dataTable.Rows.Count * 0.05) + 1
            Else
                i = 1
            End If

            Dim rowIndex = 1
            Do While rowIndex < MaxT
                For j = 0 To dataTable.Columns.Count - 1
                    Dim cont = dataTable.Rows(rowIndex)(j).ToString.ToUpper.Trim
                    ' Cells exactly "CA" are never counted as states. They only record their
                    ' column in t, and the rightmost column seen most recently wins.
                    If Not cont.Equals("CA") Then
                        If IsStateDBT(cont) Then
                            If j = t2 Then
                                Return j
                            ElseIf (t2 = -1) OrElse (Not strquecol.Equals(cont)) Then
                                strquecol = cont
                                t2 = j
                            End If
                        End If
                    Else
                        t = j
                    End If
                Next
                rowIndex = rowIndex + i
            Loop
            ' No column was confirmed twice, so the last column seen holding "CA" is returned, or
            ' -1 if there was none.
            Return t

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Loads every preferred-city row and the distinct zip list from CityState.mdb into memory
    ''' before scanning. Load errors are outside the Try and reach the caller. If a zip column is
    ''' given, only the zip-based search runs. Otherwise candidate cells are matched by name against
    ''' the city list. Any error during the scan yields -1.
    ''' </summary>
    Public Function FindUS_City(dataTable As DataTable, ByRef zip As Integer) As Integer
        If dataTable Is Nothing Then Return -1
        Dim Jjj As Integer
        Dim zipcode, citycode, strquecol As String
        Dim MaxT As Integer = dataTable.Rows.Count

        Dim i As Integer
        If dataTable.Rows.Count > 50 Then
            i = Floor(dataTable.Rows.Count * 0.05) + 1
        Else
            i = 1
        End If

        Dim Table_DistinctPreferedCityName As New DataTable
        Dim Table_DistinctZipcodes As New DataTable
        Using db As New DBOLE(modStandardUtils.AddDirSep(modUSSettings.GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using adapter As New OleDbDataAdapter("SELECT * FROM Distinct_Prefered_City_Name", db.connection)
                adapter.Fill(Table_DistinctPreferedCityName)
            End Using
            Using adapter As New OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", db.connection)
                adapter.Fill(Table_DistinctZipcodes)
            End Using
        End Using

        Try
            ' The name search below is skipped entirely when a zip column is known. A failed zip
            ' search returns -1 without trying it.
            If zip <> -1 Then
                GoTo findcityWzip
            End If

            Jjj = 0
            Do While Jjj < MaxT
                For j = 0 To dataTable.Columns.Count - 1
                    If DBTable.IsColumnString(dataTable.Columns(j)) = True Then
                        strquecol = dataTable.Rows(Jjj)(j).ToString
                        ' Candidate city names must be 6 to 25 characters long, must not start or
                        ' end with a digit, and must not be a common personal name. This keeps
                        ' house numbers, codes and name columns out.
                        If Len(strquecol) > 5 AndAlso Len(strquecol) < 27 Then
                            If Not IsNumeric(Left(strquecol, 1)) AndAlso Not IsNumeric(Right(strquecol, 1)) Then
                                If Not Disregard_Cities_that_Sound_like_Names(strquecol) Then
                                    ' Single quotes are doubled so the value cannot break the
                                    ' filter expression. Only the filter text is upper-cased, and
                                    ' the cell itself is not trimmed.
                                    If Table_DistinctPreferedCityName.Select("Prefered_City='" & strquecol.Replace("'", "''").ToUpper & "'").Length > 0 Then
                                        Return j
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                Jjj = Jjj + i
            Loop
            Return -1

' For each sampled row whose first five zip characters are a known zip, the row's cells are
' compared with the preferred city for that zip. The first exact match returns the column.
findcityWzip:
            Jjj = 0
            Do While Jjj < MaxT
                zipcode = Left(dataTable.Rows(Jjj)(zip).ToString, 5)
                If IsZipcode(Table_DistinctZipcodes, zipcode) Then
                    citycode = GetCityFromZip(Table_DistinctPreferedCityName, zipcode).Trim.ToUpper
                    For j = 0 To dataTable.Columns.Count - 1
                        strquecol = dataTable.Rows(Jjj)(j).ToString.Trim.ToUpper
                        ' This path trims and upper-cases the cell and allows 5 to 26 characters,
                        ' which is a different window from the name-based search. Personal-name
                        ' filtering is not applied.
                        If strquecol.Length >= 5 AndAlso strquecol.Length <= 26 Then
                            If Not IsNumeric(strquecol.Substring(0, 1)) AndAlso Not IsNumeric(strquecol.Substring(strquecol.Length - 1, 1)) Then
                                If strquecol = citycode Then Return j
                            End If
                        End If
                    Next
                End If
                Jjj = Jjj + i
            Loop
        Catch
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Opens CityState.mdb and tests sampled cells row by row. A cell qualifies only if its column
    ''' has a non-blank header, it ends in a digit, and its first five characters are five numeric
    ''' characters. The first cell whose five characters occur in Distinct_Zipcodes returns its
    ''' column. Each qualifying cell costs one query. Errors return -1.
    ''' </summary>
    Public Function FindUS_ZipCodes(dataTable As DataTable) As Integer
        Try
            If dataTable Is Nothing Then Return -1
            Dim Jjj As Integer
            Dim zipcode As String
            Dim columname As String
            Dim MaxT As Integer = dataTable.Rows.Count

            Dim i As Integer
            If dataTable.Rows.Count > 50 Then
                i = Floor(dataTable.Rows.Count * 0.05) + 1
            Else
                i = 1
            End If
            Using db As New DBOLE(modStandardUtils.AddDirSep(modUSSettings.GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<db-password>")

                If dataTable Is Nothing Then Return -1
                Jjj = 0
                Do While Jjj < MaxT
                    For j = 0 To dataTable.Columns.Count - 1
                        columname = dataTable.Columns(j).ColumnName.Trim
                        If Not String.IsNullOrWhiteSpace(columname) AndAlso IsNumeric(Right(dataTable.Rows(Jjj)(j).ToString.Trim, 1)) Then
                            zipcode = Left(dataTable.Rows(Jjj)(j).ToString.Trim, 5)
                            If IsNumeric(zipcode) AndAlso zipcode.Length = 5 Then
                                ' The parameterised query passes the zip as a value rather than
                                ' text built into the SQL, so it needs no quote escaping.
                                Using cm As New OleDbCommand("SELECT count(*) as cnt FROM Distinct_Zipcodes WHERE ZIP=@fvalue", db.connection)
                                    cm.Parameters.Add("@fvalue", OleDbType.VarWChar).Value = zipcode
                                    Using dr As OleDbDataReader = cm.ExecuteReader
                                        If dr.Read Then
                                            If FVI(dr, "cnt") > 0 Then
                                                Return j
                                            End If
                                        End If
                                    End Using
                                End Using
                            End If
                        End If
                    Next

                    Jjj = Jjj + i
                Loop
            End Using
        Catch
            Return -1
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Returns the trimmed Prefered_City of the first row whose zip equals the given code. It
    ''' returns an empty string when no row matches or the filter throws, for example when the table
    ''' lacks a zip column. The table is only read.
    ''' </summary>
    Private Function GetCityFromZip(ByRef Table_DistinctPreferedCityName As DataTable, zipcode As String) As String
        Try
            Dim filteredRows As DataRow() = Table_DistinctPreferedCityName.Select("zip='" & zipcode.Trim.Replace("'", "''") & "'")
            If filteredRows.Length > 0 Then
                Return filteredRows(0)("Prefered_City").ToString.Trim
            End If
        Catch ex As Exception

        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Works only when a state column has already been found. It then returns the first string
    ''' column whose header starts with "URB" in any case, or -1.
    ''' </summary>
    Public Function FindUS_Urb(dataTable As DataTable, ByRef statecol As Integer) As Integer
        If statecol < 0 Then Return -1 'URB with STATE
        Try
            If dataTable Is Nothing Then Return -1
            Dim i As Integer
            Dim size As Integer = dataTable.Rows.Count

            Dim iteration As Integer
            If dataTable.Rows.Count > 50 Then
                iteration = Convert.ToInt32(Math.Floor(dataTable.Rows.Count * 0.05)) + 1
            Else
                iteration = 1
            End If

            i = 0

            ' The test uses column metadata only, so the outcome is settled on the first pass. A
            ' table with no rows never enters the loop and returns -1.
            While i < size
                For j = 0 To dataTable.Columns.Count - 1
                    If Not String.IsNullOrWhiteSpace(dataTable.Columns(j).ColumnName) Then
                        If DBTable.IsColumnString(dataTable.Columns(j)) AndAlso Left(dataTable.Columns(j).ColumnName.ToUpper, 3) = "URB" Then
                            Return j
                        End If
                    End If
                Next
                i = i + iteration
            End While
        Catch
            Return -1
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Returns the first column, in sampled row-then-column order, whose trimmed cell is longer
    ''' than four characters and which GuessAddLine classes as a street address. Errors are
    ''' swallowed and give -1.
    ''' </summary>
    Public Function FindUS_Add1(dataTable As DataTable) As Integer
        Try
            If dataTable Is Nothing Then Return -1
            Dim size As Long = dataTable.Rows.Count
            Dim iteration As Integer
            If dataTable.Rows.Count > 50 Then
                iteration = Floor(dataTable.Rows.Count * 0.05) + 1
            Else
                iteration = 1
            End If
            Dim rowInt As Integer = 0
            While rowInt < size
                For colInt As Integer = 0 To dataTable.Columns.Count - 1
                    Dim cont As String = dataTable.Rows(rowInt)(colInt).ToString.Trim.ToUpper
                    If cont.Length > 4 AndAlso GuessAddLine(cont) Then
                        Return colInt
                    End If
                Next
                rowInt = rowInt + iteration
            End While
        Catch
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Splits the line into tokens and sets two flags: one for a number-like token and one for an
    ''' address keyword, meaning a street type, PO box, apartment or rural route. Returns True only
    ''' when both are found. For "123 MAIN ST", "123" sets the number flag, and "ST" sets the
    ''' address flag if IsStreetType accepts it.
    ''' </summary>
    Public Function GuessAddLine(ByVal stringVal As String) As Boolean
        ' A trailing space guarantees the last token is closed by the space search below.
        If Not stringVal.EndsWith(Space(1)) Then
            stringVal = stringVal & Space(1)
        End If

        Dim numAVA As Boolean
        Dim addAVA As Boolean
        Dim mys2 As Integer = 1
        Dim mys1 As Integer
        Dim Check As String

        Dim myDot As Integer
        Dim myComma As Integer


        Do While True
            ' Each token ends at whichever comes first from mys2: a space, a dot or a ", " pair.
            ' Delimiter characters are not part of the token.
            mys1 = InStr(mys2, stringVal, Space(1), vbTextCompare)
            myDot = InStr(mys2, stringVal, ".", vbTextCompare)
            myComma = InStr(mys2, stringVal, ", ", vbTextCompare)
            ' 9999 stands in for "not found", so a missing dot or comma never wins the
            ' nearest-delimiter comparison.
            If myDot <= 0 Then myDot = 9999
            If myComma <= 0 Then myComma = 9999

            If myDot > 0 And myDot < myComma And myDot < mys1 Then
                mys1 = myDot
            ElseIf myComma > 0 And myComma < myDot And myComma < mys1 Then
                mys1 = myComma
            End If

            ' After the final space InStr returns 0 and the sentinels keep mys1 at 0, which ends
            ' the loop.
            If mys1 <= 0 Then Exit Do
            Check = Trim(Mid(stringVal, mys2, mys1 - mys2))
            ' A leading "#" is dropped so "#12" counts as the number 12.
            If Left(Check, 1) = "#" Then Check = Mid(Check, 2)
            If Not String.IsNullOrWhiteSpace(Check) Then
                If IsNumeric(Check) Then
                    numAVA = True
                ElseIf IsNumeric(Left(Check, Len(Check) - 1)) Then
                    numAVA = True
                ElseIf IsNumDashNum(Check) Then
                    numAVA = True
                ElseIf IsOrdinal(Check) Then
                    numAVA = True
                ElseIf IsStreetType(Check) Then
                    addAVA = True
                ElseIf IsRR(Check) Then
                    addAVA = True : numAVA = True
                ElseIf IsPOBox(Check) Then
                    addAVA = True
                ElseIf IsApartment(Check) Then
                    addAVA = True
                End If
            End If
            ' Stops scanning as soon as both flags are set. Later tokens cannot change the result.
            If numAVA = True Then If addAVA = True Then Exit Do
            mys2 = mys1 + 1
        Loop

        ' The whole-line PO box and rural-route checks run only when no token supplied an address
        ' keyword. A rural route also supplies the number flag.
        If addAVA = False Then
            If IsPOBoxLine(stringVal) Then
                addAVA = True
            ElseIf IsRRLine(stringVal) Then
                addAVA = True : numAVA = True
            End If
        End If

        ' A line with an address keyword but no number-like token is rejected.
        If numAVA = True Then
            Return addAVA 'guess it is address
        End If
        Return False
    End Function

    ''' <summary>
    ''' Decides whether the sampled rows look mostly US or Canadian and returns "US_DB" or "CA_DB".
    ''' Four column pairings are tried in order: one shared postal/zip column, separate postal and
    ''' zip columns, one shared state/province column, then separate state and province columns.
    ''' Each tally sets the percentage fields and returns when the counts differ, and a tie moves on
    ''' to the next pairing. Counts from earlier tallies carry into the second and third, and only
    ''' the fourth resets them.
    ''' </summary>
    Public Function Check_If_More_US_Or_CA_Records(prov As Integer, pc As Integer, state As Integer, zip As Integer, dataTable As DataTable) As String
        Dim loopEnd As Integer
        Dim iteration As Integer

        ' Above 100 rows only the first 100 are sampled, with stride floor(rows*0.007)+1. With
        ' 1000 rows the stride is 8, so rows 0, 8, … 96 give 13 samples. With 150 rows the stride
        ' is 2, giving 50 samples.
        If dataTable.Rows.Count > 100 Then
            loopEnd = 100
            iteration = Convert.ToInt32(Math.Floor(dataTable.Rows.Count * 0.007)) + 1
        Else
            loopEnd = dataTable.Rows.Count
            iteration = 1
        End If
        ' This matches the number of rows the tallies visit, so counts divide by it to give
        ' fractions. With no rows it is 0, the percentages become NaN, and the counts tie.
        Dim sampled As Integer = CInt(Math.Ceiling(loopEnd / iteration))

        ' Without the US lookup file there is no zip list to compare against, so the answer is
        ' Canadian and the percentage fields keep their old values.
        If System.IO.File.Exists(modStandardUtils.AddDirSep(modUSSettings.GetUSDataCurrentPath()) & "CityState.mdb") = False Then
            Return "CA_DB"
        End If

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter GuessCodeDBTable.Check_If_More_US_Or_CA_Records")
        ' The elapsed time is logged in Finally, so it is recorded on every exit from the Try,
        ' including the early returns.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        sw.Reset()
        sw.Start()
        Try

            Dim Table_DistinctZipcodes As New DataTable
            Using db As New DBOLE(modStandardUtils.AddDirSep(modUSSettings.GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using adapter As New OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", db.connection)
                    adapter.Fill(Table_DistinctZipcodes)
                End Using
            End Using

            Dim US_Addresses, CA_Addresses As Integer
            ' A shared column is tested both ways, so one cell can add to both counts.
            If pc = zip And zip <> -1 Then
                Dim myint As Integer = 0
                Do While myint < loopEnd
                    Dim myResults As String = dataTable.Rows(myint)(zip).ToString.Trim
                    If IsPC(myResults) = True Then
                        CA_Addresses = CA_Addresses + 1
                    End If
                    myResults = Left(myResults, 5).Trim
                    If IsNumeric(myResults) AndAlso myResults.Length = 5 AndAlso IsZipcode(Table_DistinctZipcodes, myResults) Then
                        US_Addresses = US_Addresses + 1
                    End If

                    myint = myint + iteration
                Loop
                ' With 13 samples, 9 US and 3 Canadian give about 69 and 23 percent, leaving about
                ' 8 percent other.
                usPercentageDBT = Round((US_Addresses / sampled), 2) * 100
                caPercentageDBT = Round((CA_Addresses / sampled), 2) * 100
                otherPercentageDBT = Round(100 - (usPercentageDBT + caPercentageDBT), 2)
                If US_Addresses > CA_Addresses Then
                    Return "US_DB"
                ElseIf US_Addresses < CA_Addresses Then
                    Return "CA_DB"
                End If
            End If

            If pc > -1 AndAlso zip > -1 AndAlso pc <> zip Then
                Dim myint As Integer = 0
                Do While myint < loopEnd
                    Dim myResults As String = dataTable.Rows(myint)(pc).ToString
                    Dim Myresults2 As String = Left(dataTable.Rows(myint)(zip).ToString, 5).Trim
                    ' With separate columns a row counts as Canadian when its postal code passes
                    ' IsPC, and as US only otherwise. No row adds to both counts.
                    If IsPC(myResults) = True Then
                        CA_Addresses = CA_Addresses + 1
                    ElseIf IsNumeric(Myresults2) AndAlso Myresults2.Length = 5 AndAlso IsZipcode(Table_DistinctZipcodes, Myresults2) Then
                        US_Addresses = US_Addresses + 1
                    End If
                    myint = myint + iteration
                Loop
                usPercentageDBT = Round((US_Addresses / sampled), 2) * 100
                caPercentageDBT = Round((CA_Addresses / sampled), 2) * 100
                otherPercentageDBT = Round(100 - (usPercentageDBT + caPercentageDBT), 2)
                If US_Addresses > CA_Addresses Then
                    Return "US_DB"
                ElseIf US_Addresses < CA_Addresses Then
                    Return "CA_DB"
                End If
            End If

            ' Codes valid in both lists, such as "NE" or "TN", add to both counts in a shared
            ' column.
            If state = prov And state > -1 Then
                Dim myint As Integer = 0
                Do While myint < loopEnd
                    Dim results As String = dataTable.Rows(myint)(state).ToString.Trim
                    If IsStateDBT(results) = True Then
                        US_Addresses = US_Addresses + 1
                    End If
                    If IsProvinceDBT(results) = True Then 'prov check
                        CA_Addresses = CA_Addresses + 1
                    End If
                    myint = myint + iteration
                Loop
                usPercentageDBT = Round((US_Addresses / sampled), 2) * 100
                caPercentageDBT = Round((CA_Addresses / sampled), 2) * 100
                otherPercentageDBT = Round(100 - (usPercentageDBT + caPercentageDBT), 2)
                If US_Addresses > CA_Addresses Then
                    Return "US_DB"
                ElseIf US_Addresses < CA_Addresses Then
                    Return "CA_DB"
                End If
            End If

            ' Counts are reset here, so only this pairing's rows decide, unlike the two tallies
            ' before it.
            If prov > -1 AndAlso state > -1 AndAlso state <> prov Then
                US_Addresses = 0 : CA_Addresses = 0
                Dim myint As Integer = 0
                Do While myint < loopEnd
                    Dim results As String = dataTable.Rows(myint)(state).ToString.Trim
                    Dim results2 As String = dataTable.Rows(myint)(prov).ToString.Trim
                    If IsStateDBT(results) = True Then
                        US_Addresses = US_Addresses + 1
                    End If
                    If IsProvinceDBT(results2) = True Then
                        CA_Addresses = CA_Addresses + 1
                    End If
                    myint = myint + iteration
                Loop

                usPercentageDBT = Round((US_Addresses / sampled), 2) * 100
                caPercentageDBT = Round((CA_Addresses / sampled), 2) * 100
                otherPercentageDBT = Round(100 - (usPercentageDBT + caPercentageDBT), 2)
                If US_Addresses > CA_Addresses Then
                    Return "US_DB"
                ElseIf US_Addresses < CA_Addresses Then
                    Return "CA_DB"
                End If
            End If
        Catch ex As Exception
        Finally
            ' Runs on every path, including the early returns and caught exceptions.
            sw.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "Exit modGuessCodeDBTable.Check_If_More_US_Or_CA_Records:" & sw.Elapsed.ToString)
        End Try
        ' Reached on ties in every pairing, when no pairing applies, or after a swallowed
        ' exception.
        Return "CA_DB"
    End Function

    ''' <summary>
    ''' True when the whole value, ignoring case, is a listed given name, surname, colour word or
    ''' "CANADA". FindUS_City uses it to keep name columns from being taken as cities. That search
    ''' only considers values longer than five characters, so short entries such as "KIM" never
    ''' reach this check there.
    ''' </summary>
    Public Function Disregard_Cities_that_Sound_like_Names(ByRef city As String) As Boolean
        Select Case UCase(city)
            Case "SMITH", "JONES", "MARTIN", "ALEX", "ALEXANDER", "ALFRED", "ALICE", "ALLEN", "ALVIN", "ANGELA", "ALICIA", "AUSTIN", "ADRIAN", "ANDERSON", "ANITA", "AMANADA", "ANGIE", "ARNOLD", "ASHLEY", "BENSON", "BENOIT", "BRADLEY", "BRADY", "BEVERLY", "BROOK", "BRUCE", "BRITTANY", "BATES", "BLACK", "BRYAN", "CANADA", "CARRIE", "CATHERINE", "CARMEN", "CECIL", "CHRISTOPHER", "CLARK", "CONRAD", "CUMMINGS", "CHRISTINE", "DANIELS", "DAVID", "DAVIS", "DENNIS", "DIANA", "DAVIDSON", "DILLON", "DONNA", "DOROTHY", "DOUGLAS", "DREW", "DUNCAN", "EDDY", "EDWARD", "EDWARDS", "ELIZABETH", "ELLIOTT", "ERIN", "FRANKLIN", "FREDERICK", "GARDNER", "GLEN", "GARCIA", "GODFREY", "GRAHAM", "HARRIS", "HECTOR", "HELEN", "HENDRIX", "HELENA", "HOLLY", "HUMPHREY", "HOBBS", "JACK", "JACKSON", "JACOB", "JOSEPH", "JEFFERSON", "JEFFREY", "JENKINS", "JEROME", "JOYCE", "JOANNA", "JUSTIN", "KATHLEEN", "KATHRYN", "KELLY", "KEVIN", "KERR", "KIM", "LAURA", "LEONA", "LAWTON", "LEROY", "LESLIE", "LINCOLN", "LUCAS", "LYNN", "LYNCH", "MARTHA", "MARTINEZ", "MARVIN", "MARTY", "MELISSA", "MITCHELL", "MURRAY", "MARCY", "MICHAEL", "MILLER", "MORGAN", "MYRA", "NANCY", "NELSON", "OLIVER", "PAUL", "PAULINE", "PHILIP", "PEGGY", "OSBORNE", "QUINN", "RAVEN", "RAY", "REX", "RILEY", "ROBERT", "ROGERS", "ROY", "ROBERTA", "ROBERTS", "RODNEY", "SCOTT", "SETH", "SHARON", "SMITH", "SUSAN", "SYLVESTER", "SHANNON", "SAVAGE", "TERRY", "THOMAS", "THERESA", "THOMPSON", "TINA", "TODD", "TONY", "TUCKER", "VICTOR", "VICTORIA", "WESLEY", "WHITE", "WILLIAMS", "WILLIS", "WILSON", "ZACHARY"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Reports which reference data is installed by checking for marker files. Canadian data counts
    ''' as present if either marker is in the current data path, or failing that in the future data
    ''' path. US data counts as present if either of its markers is in the current US path. Any
    ''' error jumps to L0 and the function returns Nothing.
    ''' </summary>
    Public Function CheckWhichDBsLoaded() As String
        On Error GoTo L0
        Dim USPath As String = GetUSDataCurrentPath()
        Dim CAPath As String = GetDataCurrentPath()
        Dim myCA As Boolean
        Dim myUS As Boolean
        CAPath = AddDirSep(CAPath)
        USPath = AddDirSep(USPath)
        If My.Computer.FileSystem.FileExists(CAPath & "dmddmd.fsc") Or My.Computer.FileSystem.FileExists(CAPath & "rcode.fsc") Then
            myCA = True
        End If
        'Check Future
        If myCA = False Then
            ' The future path is checked only when the current Canadian path has neither marker.
            CAPath = GetDataFuturePath()
            CAPath = AddDirSep(CAPath)
            If My.Computer.FileSystem.FileExists(CAPath & "dmddmd.fsc") Or My.Computer.FileSystem.FileExists(CAPath & "rcode.fsc") Then
                myCA = True
            End If
        End If
        'Check US
        If My.Computer.FileSystem.FileExists(USPath & "pave.mdb") Or My.Computer.FileSystem.FileExists(USPath & "zip4zip.cfl") Then
            myUS = True
        End If

        ' Both present takes priority, then Canadian only, then US only.
        If myUS = True And myCA = True Then
            Return CA_AND_US_DBT
        ElseIf myCA = True Then
            Return CA_ONLY_DBT
        ElseIf myUS = True Then
            Return US_ONLY_DBT
        Else
            Return NO_DBS_DBT
        End If
' Reached only through On Error. The result was never assigned, so the caller receives Nothing
' rather than one of the four constants.
L0:
    End Function

End Module
