' Finds which columns of an imported address recordset hold provinces, states, postal or ZIP
' codes, cities, second address lines and street lines, and judges whether the list is mostly
' Canadian or US. Most Find routines sample a bounded number of rows, either the first rows in
' order or random jumps from the first record. They test columns up to a limit set by
' Automation_ON and getMaxNumberOfFields and return the first matching column index or -1. Value
' tests such as IsProvince, IsState, IsPerfectPC and GuessAddLine back those scans, and
' Check_If_More_US_Or_CA_Records compares hit counts and leaves its sample shares in the module
' percentage fields. Genderise adds a NameGender field by looking up each record's first name in a
' gender database, optionally merged with a user table by LinkUserGender, and the scanners leave
' the recordset cursor wherever their scan stopped.
Imports System.IO

Module modGuessCode

    ''' <summary>
    ''' Shares of the last sample taken by Check_If_More_US_Or_CA_Records: US ZIP or state hits,
    ''' Canadian postal code or province hits, and what remains of 100. They keep their values until
    ''' a pass of that function runs again.
    ''' </summary>
    Public usPercentage As Double
    Public caPercentage As Double
    Public otherPercentage As Double

    ''' <summary>
    ''' Result strings of CheckWhichDBsLoaded, one for each combination of Canadian and US data
    ''' being found on disk.
    ''' </summary>
    Public Const CA_ONLY As String = "Canadian DB's only"
    Public Const US_ONLY As String = "US DB's only"
    Public Const CA_AND_US As String = "Canadian and US Databases present"
    Public Const NO_DBS As String = "No Database's present"

    ''' <summary>
    ''' Returns the index of the first string column, in row-then-column order, whose trimmed
    ''' upper-case value matches one of the province or territory spellings in the Select Case, or
    ''' -1. The recordset is left on the row where the match was found, or just past the last row
    ''' read.
    ''' </summary>
    Public Function FindProvince(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long) As Short
        'this function will scan all fields in the first 100 records and look for a province value
        'It will return the column or -1 if not found
        Dim jcount As Short = 0
        Dim i As Short
        Dim StrTemp As String
        Dim ExitFlag As Boolean = False
        rstemp.MoveFirst()
        Dim maxrow As Short
        ' Row budget: under 100 records maxrow is recordCount - 1, so 10 records give rows 0
        ' through 8; from 100 records on, the first 100 rows are read.
        If recordCount < 100 Then
            maxrow = CShort(recordCount - 1)
        Else
            maxrow = 100
        End If
        Dim maxField As Short
        ' With Automation_ON every field is tested; otherwise the range is capped at
        ' getMaxNumberOfFields, so 30 fields with a cap of 12 test columns 0 to 12.
        If Automation_ON = True Then 'Then the max fields setting must change with the number of caracter the column name will have
            maxField = rstemp.Fields.Count - 1
        Else
            If rstemp.Fields.Count - 1 < getMaxNumberOfFields(rstemp) Then
                maxField = rstemp.Fields.Count - 1
            Else
                maxField = getMaxNumberOfFields(rstemp)
            End If
        End If
        ' ExitFlag is set only just before the function returns, so the loop ends on the row
        ' budget unless a match returns first.
        Do While jcount < maxrow And (ExitFlag = False)
            For i = 0 To maxField

                ' Columns whose ADO type DBADO.IsColumnString rejects are skipped, so numeric
                ' columns cannot match.
                If DBADO.IsColumnString(rstemp.Fields(i).Type) Then
                    StrTemp = UCase(FVSADODB(rstemp.Fields(i))).Trim
                    ' Every Case only sets ExitFlag, so which province matched does not matter;
                    ' codes listed under two provinces, such as TN and NT, take the first matching
                    ' Case with the same effect.
                    Select Case StrTemp
                        Case Le("ALBERTA"), "AB", "ALB" 'Added on 29/03/2004
                            ExitFlag = True
                        Case "ABT" 'special case
                            ExitFlag = True
                        Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                            ExitFlag = True
                        Case Le("MANITOBA"), "MB"
                            ExitFlag = True
                        Case "MAN" 'special case
                            ExitFlag = True
                        Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                            ExitFlag = True
                        Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL"
                            ExitFlag = True
                        Case "TN" 'special case
                            ExitFlag = True
                        Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                            ExitFlag = True
                        Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), "NT", "NWT", "TN", "TNO"
                            ExitFlag = True
                        Case Le("ONTARIO"), "ON"
                            ExitFlag = True
                        Case "ONT" 'special case
                            ExitFlag = True
                        Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                            ExitFlag = True
                        Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC")
                            ExitFlag = True
                        Case Le("SASKATCHEWAN"), "SK", "SS"
                            ExitFlag = True
                        Case Le("YUKON"), "YK", "YT", "YN" 'Added this on 04/25/2005
                            ExitFlag = True
                        Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT" 'Added on 29/03/2004
                            ExitFlag = True
                    End Select
                    ' Returning here leaves rstemp positioned on the matching row.
                    If ExitFlag = True Then
                        FindProvince = i
                        Exit Function
                    End If
                End If
            Next
            rstemp.MoveNext()
            jcount = jcount + 1
        Loop
        ' Reached when the row budget is used up; a recordCount of 1 gives maxrow 0, so no row is
        ' read at all.
        FindProvince = -1
    End Function

    ''' <summary>
    ''' Packs a six-character Canadian postal code (letter, digit, letter, digit, letter, digit)
    ''' into one Integer by mixed-radix arithmetic, after upper-casing it and removing every space.
    ''' Input of any other shape leaves the result at the Integer default of 0, which is also the
    ''' value A0A0A0 produces.
    ''' </summary>
    Public Function HashPCode(ByVal PPCode As String) As Integer

        Dim I As Short
        Dim MyCode As String
        Dim p1, p2, P3, p6 As String
        Dim P4, p5 As String

        Dim Hash As Integer
        Dim IPCode As Integer

        'work along string trimming unwanted stuff
        PPCode = UCase(PPCode)

        'remove ALL blank spaces
        Do While InStr(PPCode, " ") > 0
            ' Each pass joins the part up to the first space with the part from it, both trimmed,
            ' so "A1B 2C3" becomes "A1B2C3"; a run of several spaces goes in one pass.
            I = InStr(PPCode, " ")
            PPCode = Trim(Microsoft.VisualBasic.Left(PPCode, I)) & Trim(Microsoft.VisualBasic.Mid(PPCode, I))
        Loop

        'verify length
        If Not Len(PPCode) = 6 Then
            ' Any length other than six after the spaces are removed exits with 0.
            Exit Function
        End If

        'verify contents
        p1 = Microsoft.VisualBasic.Left(PPCode, 1)
        p2 = Microsoft.VisualBasic.Mid(PPCode, 2, 1)
        P3 = Microsoft.VisualBasic.Mid(PPCode, 3, 1)
        P4 = Microsoft.VisualBasic.Mid(PPCode, 4, 1)
        p5 = Microsoft.VisualBasic.Mid(PPCode, 5, 1)
        p6 = Microsoft.VisualBasic.Mid(PPCode, 6, 1)

        ' Letters and digits are compared as strings; the earlier UCase is what lets lowercase
        ' letters pass the A to Z test.
        If p1 < "A" Or p1 > "Z" Then Exit Function
        If P3 < "A" Or P3 > "Z" Then Exit Function
        If p5 < "A" Or p5 > "Z" Then Exit Function
        If p2 < "0" Or p2 > "9" Then Exit Function
        If P4 < "0" Or P4 > "9" Then Exit Function
        If p6 < "0" Or p6 > "9" Then Exit Function


        'convert to 24 bit number
        IPCode = Asc(p1) - Asc("A")
        ' Letters count 0 to 25 and digits 0 to 9, multiplied in by 26 or 10 per place, so A1B2C3
        ' steps through 0, 1, 27, 272, 7074 and ends at 70743; the largest value, from Z9Z9Z9, is
        ' 17575999.
        IPCode = (IPCode * 10) + (Asc(p2) - Asc("0"))
        IPCode = (IPCode * 26) + (Asc(P3) - Asc("A"))
        IPCode = (IPCode * 10) + (Asc(P4) - Asc("0"))
        IPCode = (IPCode * 26) + (Asc(p5) - Asc("A"))
        Hash = (IPCode * 10) + (Asc(p6) - Asc("0"))

        HashPCode = Hash

    End Function

    ''' <summary>
    ''' Finds the column holding the second address line that pairs with column ADD, by deriving a
    ''' partner name and matching it without regard to case against the field names, or against
    ''' first-row values when the field name is generated. add2 stays -1 when nothing matches.
    ''' </summary>
    Public Sub FindAdd2(ByRef add2 As Short, ByVal ADD As Short, ByRef rstemp As ADODB.Recordset)
        'on entry: ADD contains add column
        'return with add2 containing line2 if located or -1 if failed
        'Assume as follows: user has to follow a consistant approach in defining columns
        'so if add column is A_NAME1 then try A_NAME2 or ANAME2 or A_NAME-2 etc.
        add2 = -1
        ' An ADD of -1 returns at once with add2 at -1, before any field is read.
        If ADD = -1 Then
            Exit Sub
        End If
        'first try by simply adding a 2 on the end
        Dim maxField As Short
        If Automation_ON = True Then 'Then the max fields setting must change with the number of caracter the column name will have
            maxField = rstemp.Fields.Count - 1
        Else
            If rstemp.Fields.Count - 1 < getMaxNumberOfFields(rstemp) Then
                maxField = rstemp.Fields.Count - 1
            Else
                maxField = getMaxNumberOfFields(rstemp)
            End If
        End If

        'if the column name end with a number, convert to the name text++2
        ' this condition is added for the Automation Case when columns may be renamed to f[COl NUM in up-case hexadecimal]
        Dim st As String
        Dim i As Short
        ' A name made of F followed by an integer, such as F7, sends the search to the Else
        ' branch, which compares first-row values instead of field names.
        If (rstemp.Fields(ADD).Name.Length > 1 AndAlso (rstemp.Fields(ADD).Name.StartsWith("F") And Integer.TryParse(rstemp.Fields(ADD).Name.Substring(1), Nothing))) = False Then
            ' A name ending in 1 has that 1 replaced by 2, otherwise 2 is appended: ADDR1 and ADDR
            ' both give ADDR2. The leading space shifts the text by one, so taking Len(name)
            ' characters drops the last one, and Trim then removes the space.
            If Right(" " & rstemp.Fields(ADD).Name, 1) = "1" Then
                st = Trim(Left(" " & rstemp.Fields(ADD).Name, Len(rstemp.Fields(ADD).Name)) & "2")
            Else
                st = Trim(rstemp.Fields(ADD).Name & "2")
            End If
            ' The search covers columns 0 to maxField and returns the first whose name equals st
            ' ignoring case.
            For i = 0 To maxField
                If UCase(st) = UCase(rstemp.Fields(i).Name) Then
                    add2 = i
                    Exit Sub
                End If
            Next
        Else
            ' The first-row value of column ADD gets the same 1-to-2 or append-2 treatment and is
            ' compared with every other first-row value; the cursor is left on the first row.
            rstemp.MoveFirst() 'First row values may be null
            If Right(" " & FVADODB(rstemp.Fields(ADD)), 1) = "1" Then
                st = Trim(Left(" " & FVADODB(rstemp.Fields(ADD)), Len(FVADODB(rstemp.Fields(ADD)))) & "2")
            Else
                st = Trim(FVADODB(rstemp.Fields(ADD)) & "2")
            End If
            ' Unlike the name branch, a match only leaves the loop; add2 already holds the found
            ' index when the Sub ends.
            For i = 0 To maxField
                If UCase(st) = UCase(FVADODB(rstemp.Fields(i))) Then
                    add2 = i
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' True when the value, upper-cased but not trimmed, is a province or territory name or code
    ''' from the list, so padded input fails and callers here trim first. The list is FindProvince's
    ''' plus two more entries under Quebec and Saskatchewan, and codes such as NE and TN are also
    ''' accepted by IsState.
    ''' </summary>
    Public Function IsProvince(ByVal province As String) As Boolean
        Select Case UCase(province)
            Case Le("ALBERTA"), "AB", "ALB"
                IsProvince = True
            Case "ABT"
                'special case
                IsProvince = True
            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                IsProvince = True
            Case Le("MANITOBA"), "MB"
                IsProvince = True
            Case "MAN"
                'special case
                IsProvince = True
            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), Le("NEWBRUNSWICK"), Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), "NB", "N-B", "N_B"
                IsProvince = True
            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), Le("TERRENEUVE"), "NF", "NFL", "NL"
                IsProvince = True
            Case "TN"
                'special case
                IsProvince = True
            Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), "NS", "NE"
                IsProvince = True
            Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), "NT", "NWT", "TN", "TNO"
                IsProvince = True
            Case Le("ONTARIO"), "ON"
                IsProvince = True
            Case "ONT"
                'special case
                IsProvince = True
            Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                IsProvince = True
            Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC"), Le("PROVINCE DE QUÉBEC")
                IsProvince = True
            Case Le("SASKATCHEWAN"), "SK", "SS", Le("SASK")
                IsProvince = True
            Case Le("YUKON"), "YK", "YT", "YN" 'Added this on 04/25/2005
                IsProvince = True
            Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), Le("NUNAVOT"), "NN", "NT" 'Added on 29/03/2004
                IsProvince = True
            Case Else
                IsProvince = False
        End Select
    End Function

    ''' <summary>
    ''' True when the trimmed, upper-cased value is a US state, district, territory or armed forces
    ''' name or code, including the listed misspellings and underscore forms. CA is accepted here as
    ''' California, which is why FindUS_State handles a bare CA value apart. A Nothing argument
    ''' raises NullReferenceException at Trim.
    ''' </summary>
    Public Function IsState(ByVal state As String) As Boolean
        Select Case state.Trim.ToUpper
            Case "ALABAMA", "AL", "ALA", "ALAB", "A_L"
                Return True
            Case "ALASKA", "AK", "A_K"
                Return True
            Case "ALSAKA"
                Return True
            Case "AMERICAN SAMOA", "AS", "A_S"
                Return True
            Case "ARIZONA", "AZ"
                Return True
            Case "ARZIONA"
                Return True
            Case "ARKANSAS", "AR"
                Return True
            Case "CALIFORNIA", "CA", "CALI", "C_A"
                Return True
            Case "CALFIONIA"
                Return True
            Case "COLORADO", "CO", "COL", "C_O"
                Return True
            Case "CONNECTICUT", "CT", "CONN"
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
            Case "PURETO RICO", "PR", "P_R"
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
            Case "VIRGINA", "VA", "V_A", "VIGRINA"
                Return True
            Case "WASHINGTON", "WA", "W_A", "WASH"
                Return True
            Case "WEST VIRGINIA", "WV", "WEST_VIRGINIA", "WEST-VIRGINIA", "WESTVIRGINIA", "W VIRGINIA", "W-VIRGINIA", "WVIRGINIA"
                Return True
            Case "WISCONSIN", "WI", "W_I"
                Return True
            Case "WYOMING", "WY", "W_Y"
                Return True
            Case "AE", "ARMED FORCES EUROPE"
                Return True
            Case "AP", "ARMED FORCES PACIFIC"
                Return True
            Case "AA", "ARMED FORCES AMERICAS"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function FixPC(ByVal pc As String) As String
        Dim zcalc As String
        If IsPC(pc) = True Then
            ' Seven characters means a separator at position 4, so the digit places are 2, 5 and
            ' 7; AOB 2C3 would become A0B 2C3 if IsPC accepts it.
            If Len(pc) = 7 Then
                zcalc = Mid(pc, 2, 1)
                If UCase(zcalc) = "O" Or zcalc = "o" Then
                    pc = Microsoft.VisualBasic.Left(pc, 1) & "0" & Microsoft.VisualBasic.Mid(pc, 3, 5)
                ElseIf zcalc = "I" Or zcalc = "i" Then
                    pc = Microsoft.VisualBasic.Left(pc, 1) & "1" & Microsoft.VisualBasic.Mid(pc, 3, 5)
                End If
                zcalc = Mid(pc, 5, 1)
                If UCase(zcalc) = "O" Or zcalc = "o" Then
                    pc = Microsoft.VisualBasic.Left(pc, 4) & "0" & Microsoft.VisualBasic.Mid(pc, 6, 3)
                ElseIf zcalc = "I" Or zcalc = "i" Then
                    pc = Microsoft.VisualBasic.Left(pc, 4) & "1" & Microsoft.VisualBasic.Mid(pc, 6, 3)
                End If
                zcalc = Mid(pc, 7, 1)
                If UCase(zcalc) = "O" Or zcalc = "o" Then
                    pc = Microsoft.VisualBasic.Left(pc, 6) & "0"
                ElseIf zcalc = "I" Or zcalc = "i" Then
                    pc = Microsoft.VisualBasic.Left(pc, 6) & "1"
                End If
            ElseIf Len(pc) = 6 Then
                zcalc = Mid(pc, 2, 1)
                If UCase(zcalc) = "O" Or zcalc = "o" Then
                    pc = Microsoft.VisualBasic.Mid(pc, 1, 1) & "0" & Microsoft.VisualBasic.Mid(pc, 3, 4)
                ElseIf zcalc = "I" Or zcalc = "i" Then
                    pc = Microsoft.VisualBasic.Mid(pc, 1, 1) & "1" & Microsoft.VisualBasic.Mid(pc, 3, 4)
                End If
                zcalc = Mid(pc, 4, 1)
                If UCase(zcalc) = "O" Or zcalc = "o" Then
                    pc = Microsoft.VisualBasic.Left(pc, 3) & "0" & Microsoft.VisualBasic.Mid(pc, 5, 2)
                ElseIf zcalc = "I" Or zcalc = "i" Then
                    pc = Microsoft.VisualBasic.Left(pc, 3) & "1" & Microsoft.VisualBasic.Mid(pc, 5, 2)
                End If
                zcalc = Mid(pc, 6, 1)
                If UCase(zcalc) = "O" Or zcalc = "o" Then
                    pc = Microsoft.VisualBasic.Left(pc, 5) & "0"
                ElseIf zcalc = "I" Or zcalc = "i" Then
                    pc = Microsoft.VisualBasic.Left(pc, 5) & "1"
                End If
            End If
        End If
        Return pc.Trim
    End Function

    ' IsPC is modUtility.IsPC (the same rule); this module kept a repeat of it.

    Public Function IsPerfectPC(ByVal pc As String) As Boolean
        ' Strict postal code test: six characters alternating letter and digit, starting with a
        ' letter, in either case; a seven-character value with a space or dash at position 4 is
        ' closed up first. Unlike CleanUpPC, no O-for-0 or I-for-1 slips are tolerated.
        Dim p1 As String
        Dim i As Short
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
            If Mid(pc, 4, 1) = "-" Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        End If
        If Len(pc) <> 6 Then
            IsPerfectPC = False
            Exit Function
        End If
        ' Values that IsNumeric accepts are rejected before the character walk.
        If IsNumeric(pc) Then
            IsPerfectPC = False
            Exit Function
        End If
        ' The loop cuts the first character off pc on each pass, so Mid(pc, 1, 1) is the i-th
        ' character of the original; odd i needs a letter and even i a digit, so A1B2C3 passes and
        ' AB12C3 fails at i = 2.
        For i = 1 To 6
            p1 = Mid(pc, 1, 1)
            If i Mod 2 = 0 Then
                If Not (p1 >= "0" And p1 <= "9") Then
                    IsPerfectPC = False
                    Exit Function
                End If
            Else
                If Not (p1 >= "A" And p1 <= "Z" Or p1 >= "a" And p1 <= "z") Then
                    IsPerfectPC = False
                    Exit Function
                End If
            End If
            pc = Mid(pc, 2)
        Next i
        IsPerfectPC = True
    End Function

    Public Function CleanUpPC(ByVal pc As String, ByRef putSpace As Boolean) As String
        Dim p1, pc1 As String
        Dim i As Short
        Dim pcx As String = ""
        If Len(pc) = 7 Then
            ' The separator taken here is a space, "-" or "=". Any other 7-character value
            ' leaves pcx empty and is returned unchanged.
            If Mid(pc, 4, 1) = " " Or Mid(pc, 4, 1) = "-" Or Mid(pc, 4, 1) = "=" Then
                pcx = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        Else
            pcx = pc
        End If
        ' A six-character value goes straight to the checks; any other length, or a
        ' seven-character value without an accepted separator, returns pc as given.
        If Len(pcx) <> 6 Or IsNumeric(pcx) Then
            CleanUpPC = pc
            Exit Function
        End If
        pc1 = pcx
        ' pc1 keeps the closed-up copy because the loop shortens pcx by one character per pass.
        For i = 1 To 6
            p1 = Mid(pcx, 1, 1)
            If i Mod 2 = 0 Then
                If Not (p1 >= "0" And p1 <= "9" Or p1 = "O" Or p1 = "I" Or p1 = "o" Or p1 = "i") Then
                    CleanUpPC = pc
                    Exit Function
                End If
            Else
                If Not (p1 >= "A" And p1 <= "Z" Or p1 >= "a" And p1 <= "z" Or p1 = "0" Or p1 = "1") Then
                    CleanUpPC = pc
                    Exit Function
                End If
            End If
            pcx = Mid(pcx, 2)
        Next i
        ' putSpace is only read; the caller's variable is not changed.
        If putSpace = True Then
            pc1 = Mid(pc1, 1, 3) & " " & Mid(pc1, 4)
        End If
        CleanUpPC = pc1
    End Function

    ''' <summary>
    ''' Returns the column of the first postal code found in a sample of rows, or -1. A strict pass
    ''' with IsPerfectPC over string values runs first, and only if it finds nothing does a second
    ''' pass from the first row try IsPC on every non-null value, so a strict match in any sampled
    ''' row wins over a loose match in an earlier column.
    ''' </summary>
    Public Function FindPc(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long) As Short
        'this function will scan all fields in the first 100 records and look for a PC value
        'It will return the column or -1 if not found
        Dim strTemp As String
        Dim exitflag As Boolean
        Dim i, j, maxrow As Short
        Dim maxField As Short
        If Automation_ON = True Then 'Then the max fields setting must change with the number of caracter the column name will have
            maxField = rstemp.Fields.Count - 1
        Else
            If rstemp.Fields.Count - 1 < getMaxNumberOfFields(rstemp) Then
                maxField = rstemp.Fields.Count - 1
            Else
                maxField = getMaxNumberOfFields(rstemp)
            End If
        End If
        rstemp.MoveFirst()
        ' Each pass reads maxrow - 1 rows: 99 when there are 100 or more records, 8 when there are
        ' 10.
        If recordCount < 100 Then
            maxrow = CShort(recordCount - 1)
        Else
            maxrow = 100
        End If
        For i = 1 To maxrow - 1 'for speed lets try just 100 records
            For j = 0 To maxField
                If IsDBNull(rstemp.Fields(j).Value) Then
                    exitflag = True
                Else
                    ' Null and non-string values count as misses, and strings are trimmed before
                    ' the strict test.
                    If rstemp.Fields(j).Value.GetType() Is GetType(String) Then
                        strTemp = rstemp.Fields(j).Value.trim
                        exitflag = Not IsPerfectPC(strTemp)
                    Else
                        exitflag = True
                    End If
                End If
                If exitflag = False Then
                    FindPc = j
                    Exit Function
                End If
            Next j
            rstemp.MoveNext()
        Next i
        ' The loose pass starts again from the first row.
        rstemp.MoveFirst()
        For i = 1 To maxrow - 1 'for speed lets try just 100 records
            For j = 0 To maxField
                If IsDBNull(rstemp.Fields(j).Value) Then
                    exitflag = True
                Else
                    ' In the loose pass any non-null value is converted to a string by the
                    ' assignment and passed to IsPC untrimmed.
                    strTemp = rstemp.Fields(j).Value
                    exitflag = Not IsPC(strTemp)
                End If
                If exitflag = False Then
                    FindPc = j
                    Exit Function
                End If
            Next j
            rstemp.MoveNext()
        Next i
        FindPc = -1
    End Function

    ''' <summary>
    ''' Adds a NameGender field to impfile.rstemp and fills it record by record: the first name
    ''' taken from FNAM is looked up in the Names table of the gender database, and the Sex of the
    ''' first returned row is stored, or A when no row matches or the lookup raised an error.
    ''' Progress goes through INDICATORS and setProgressBar.
    ''' </summary>
    Public Sub Genderise()
        Dim rst As ADODB.Recordset = Nothing, dbG As DBADO = Nothing
        Dim cntl, cntg As Short
        Dim zfname As String
        Dim linked As Boolean

        CreateNewDatabaseField("NameGender", 1)
        impfile.rstemp.MoveLast()
        impfile.rstemp.MoveFirst()
        cntl = 0
        INDICATORS(True, False, True, Lt("Genderizing..."), 0)

        ' From here a failing statement is skipped and execution goes on, so lookup failures show
        ' up only through Err.Number below.
        On Error Resume Next

        linked = False
        ' If the gender database cannot be opened, dbG stays Nothing and the per-record lookups
        ' raise errors that Err.Number reports.
        dbG = DBADO.OpenDatabase(GetGenderDatabase, DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)
        ' The user table is copied in once before the loop, and linked picks which query shape
        ' every record uses.
        linked = LinkUserGender(dbG)
        cntg = 0
        Do While Not impfile.rstemp.EOF
            zfname = FindFirstName(FVADODB(impfile.rstemp.Fields("FNAM")))
            If linked = False Then
                ' Single quotes in the name are doubled so it stays one SQL string literal.
                rst = dbG.OpenRecordSet("SELECT * FROM Names WHERE Name = '" & Replace(zfname, "'", "''") & "'")
            Else
                ' With the user table present both tables are queried and tagged, user rows with 1
                ' and base rows with 2, and ORDER BY t puts user rows first, so a user entry for
                ' the same name decides the Sex value read below.
                rst = dbG.OpenRecordSet("SELECT *,'2' as t FROM Names WHERE Name = '" & Replace(zfname, "'", "''") & "' UNION SELECT *,'1' as t FROM userNames WHERE Name = '" & Replace(zfname, "'", "''") & "' ORDER BY t")
            End If
            ' No matching row, or any error raised since the last Err.Clear, stores A; cntg counts
            ' the error cases and cntl the successful lookups.
            If DBADO.RecordCount(rst, impfile.dbTemp) = 0 Or Err.Number <> 0 Then
                If Err.Number <> 0 Then
                    cntg = cntg + 1
                End If
                impfile.rstemp.Fields("NameGender").Value = "A"
                impfile.rstemp.Update()
            Else
                cntl = cntl + 1
                ' Only the first row of rst is read, which is the user-table row when one exists.
                impfile.rstemp.Fields("NameGender").Value = FVADODB(rst.Fields("Sex"))
                impfile.rstemp.Update()
            End If
            ' rst is closed and set to Nothing per record, so a failed open on the next record
            ' cannot see this record's rows.
            If rst IsNot Nothing Then
                rst.Close()
                rst = Nothing
            End If
            ' Clearing Err per record keeps an error on one record from marking the next as
            ' failed.
            Err.Clear()
            setProgressBar(CInt(DBADO.PercentPosition(impfile.rstemp, impfile.dbTemp)))
            impfile.rstemp.MoveNext()
        Loop
        INDICATORS(False, False, False, "", 0)

        ' The gender database is closed only after every record has been processed.
        If dbG IsNot Nothing Then
            dbG.Close()
            dbG = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Splits Name on spaces and returns the first word that does not end in a comma or period, so
    ''' "Smith, John" and "Dr. John Smith" both give "John". An empty Name comes back as is, and
    ''' when no word qualifies the whole Name is returned; Name is ByRef but not changed.
    ''' </summary>
    Public Function FindFirstName(ByRef Name As String) As String
        'this function will accept a Name and work out the most likely firstName
        ' and return this to caller
        '
        ' define variables
        Dim pos As Short
        Dim cnt, i As Short
        Dim str1 As String
        Dim strx As String
        Dim Names() As String = New String() {}
        '
        ' first find the names
        pos = InStr(Name, " ")
        '
        ' if no spaces in name
        If pos = 0 And Len(Name) = 0 Then
            ' return null string
            FindFirstName = Name
        Else
            ' else hunt for spaces
            str1 = Trim(Name)
            ' The split works on a trimmed copy, so leading and trailing spaces make no empty
            ' words, though a double space inside does.
            pos = InStr(str1, " ")
            cnt = 0
            Do While pos > 0
                cnt = cnt + 1
                ' ReDim Preserve Names(cnt) sizes the array one slot past the last stored word;
                ' only indexes 0 to cnt - 1 are read.
                ReDim Preserve Names(cnt)
                Names(cnt - 1) = Mid(str1, 1, pos - 1)
                str1 = Mid(str1, pos + 1)
                pos = InStr(str1, " ") 'find next space
            Loop
            If Len(str1) > 0 Then
                cnt = cnt + 1
                ReDim Preserve Names(cnt)
                Names(cnt - 1) = str1
            End If
            '
            ' look for a name which does not end with a , or .
            strx = ""
            ' An empty word from a double space also qualifies and leaves strx empty, after which
            ' the whole Name is returned: "Dr.  John" with two spaces gives the full string.
            For i = 0 To cnt - 1
                If Right(Names(i), 1) <> "," Then
                    If Right(Names(i), 1) <> "." Then
                        strx = Names(i)
                        Exit For
                    End If
                End If
            Next
            '
            ' if still no name then assume the entire name is a firstname
            If strx = "" Then strx = Name
            FindFirstName = strx
        End If
    End Function

    ''' <summary>
    ''' Returns a courtesy title for a gender code: M or F with lang E gives the English form, any
    ''' other lang the French form, and every other code, including the A that Genderise stores for
    ''' unknown names, gives an empty string. Comparisons are exact and case-sensitive.
    ''' </summary>
    Public Function PrefixGender(ByRef sex As String, ByRef lang As String) As String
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

    ''' <summary>
    ''' Reports whether impfile.rstemp already has a NameGender field. Reading a missing field
    ''' raises an error that Resume Next passes over, and Err.Number then gives False; False is also
    ''' the result if the If body is never reached.
    ''' </summary>
    Public Function Genderised() As Boolean
        Err.Clear()
        On Error Resume Next

        If impfile.rstemp.Fields("NameGender").Name = "NameGender" Then
            If Err.Number <> 0 Then
                Genderised = False
            Else
                Genderised = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a strict postal code closed up to six characters with its letter case kept, or the
    ''' input unchanged when it is not letter-digit alternating: "a1b-2c3" gives "a1b2c3" and "A1B
    ''' 2C" is returned as given.
    ''' </summary>
    Public Function GetPC(ByVal pc As String) As String
        Dim p1, zpc As String
        Dim i As Short
        Dim orig As String
        orig = pc
        If Len(pc) = 7 Then
            If Mid(pc, 4, 1) = " " Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
            If Mid(pc, 4, 1) = "-" Then
                pc = Mid(pc, 1, 3) & Mid(pc, 5, 3)
            End If
        End If
        ' orig holds the input as passed, so a seven-character value that was closed up still
        ' comes back with its separator when a later check fails.
        If Len(pc) <> 6 Then
            GetPC = orig
            Exit Function
        End If
        zpc = pc
        ' Same walk as IsPerfectPC: pc loses its first character each pass while zpc keeps the
        ' closed-up copy to return.
        For i = 1 To 6
            p1 = Mid(pc, 1, 1)
            If i Mod 2 = 0 Then
                If Not (p1 >= "0" And p1 <= "9") Then
                    GetPC = orig
                    Exit Function
                End If
            Else
                If Not (p1 >= "A" And p1 <= "Z" Or p1 >= "a" And p1 <= "z") Then
                    GetPC = orig
                    Exit Function
                End If
            End If
            pc = Mid(pc, 2)
        Next i

        GetPC = zpc
    End Function

    ''' <summary>
    ''' Replaces the userNames table in db with a copy of the userNames table from the user gender
    ''' database and returns True when the copy was made. The old table is dropped first, so when
    ''' the user file is absent db is left without the table and the result is False; any exception
    ''' also gives False.
    ''' </summary>
    Public Function LinkUserGender(ByRef db As DBADO) As Boolean
        Try
            DropTable(db, "userNames")
            If Not IO.File.Exists(GetUserGenderDatabase) Then
                Return False
            End If
            ' SELECT INTO with the bracketed MS Access connect string reads the table from the
            ' other Access file using DBADO.DBPWD and creates userNames in db, which the earlier
            ' drop makes possible again.
            db.Execute("SELECT * INTO userNames From [MS Access;DATABASE=" & GetUserGenderDatabase() & ";Pwd=" & DBADO.DBPWD & ";].[userNames]")
            Return True
        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns the first column whose value passes IsState in a sample of rows, checking the
    ''' current row first and then random rows. A column whose value is exactly CA is only
    ''' remembered, the last one seen, and is returned when no other column passes; otherwise -1,
    ''' also on any exception.
    ''' </summary>
    Public Function FindUS_State(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long) As Integer
        'this function will scan all fields in the first 100 records and look for a state 
        ' value It will return the column or -1 if not 
        ' found
        Dim j As Short
        Dim iCAfields As Integer = -1

        Try
            If rstemp Is Nothing Then Return -1
            ' At EOF the scan restarts from the first record; otherwise it starts wherever the
            ' cursor already is.
            If rstemp.EOF Then rstemp.MoveFirst()

            ' The sample is 100 rows from 100 records up and recordCount - 1 below that, so 40
            ' records give 39 samples, which may repeat rows.
            If recordCount > 99 Then
                j = 100
            Else
                j = CShort(recordCount - 1)
            End If

            Dim maxColumns As Short
            If Automation_ON = True Then 'Then the max fields setting must change with the number of caracter the column name will have
                maxColumns = rstemp.Fields.Count - 1
            Else
                If rstemp.Fields.Count - 1 < getMaxNumberOfFields(rstemp) Then
                    maxColumns = rstemp.Fields.Count - 1
                Else
                    maxColumns = getMaxNumberOfFields(rstemp)
                End If
            End If
            For k As Integer = 1 To j
                For i As Integer = 0 To maxColumns
                    ' An exact CA only updates iCAfields and never returns, so a later column in
                    ' the same row can still win.
                    If FVSADODB(rstemp.Fields(i)).Trim.ToUpper.Equals("CA") Then
                        iCAfields = i
                    Else
                        If IsState(FVSADODB(rstemp.Fields(i)).Trim) = True Then
                            Return i
                        End If
                    End If
                Next 'records in rstemp
                rstemp.MoveFirst()
                ' Rnd is below 1, so the jump runs from 0 to recordCount - 1 after rounding to
                ' Integer; with 40 records and Rnd of 0.5 the product 19.5 rounds to 20.
                Dim randomVal As Integer = ((recordCount - 1) * Rnd())
                rstemp.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
            Next 'Cycle

            ' Reached only when no column passed IsState, giving the remembered CA column or -1.
            Return iCAfields
        Catch
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Retourne l'index de la premiere colonne de type ville dans le CA/US, ou -1
    ''' </summary>
    Public Function FindUS_City(ByRef rstemp As ADODB.Recordset, ByRef zip As Short, ByVal recordCount As Long) As Short
        ' Returns the column holding US city names, or -1. With zip at -1, a string column is
        ' taken when a sampled value of plausible length is a preferred city in CityState.mdb and
        ' is not in Disregard_Cities_that_Sound_like_Names; with a zip column given, each sampled
        ' ZIP is mapped to its preferred city and any column holding that city is taken. zip is
        ' ByRef but only read.
        Dim zip5 As String, maxcol, maxrow As Short, fields, city As Integer, StrTemp As String
        Dim Table_DistinctPreferedCityName, table_DistinctZipcodes As New DataTable

        If rstemp Is Nothing Then
            Return -1
        Else
            If rstemp.EOF Then rstemp.MoveFirst()
            If Automation_ON Then maxcol = rstemp.Fields.Count - 1 Else maxcol = If((rstemp.Fields.Count - 1 >= getMaxNumberOfFields(rstemp)), getMaxNumberOfFields(rstemp), rstemp.Fields.Count - 1)
            ' Up to 50 samples, or recordCount - 1 below that; the first is the current row, or
            ' the first row at EOF, and the rest are random jumps.
            maxrow = If((recordCount > 50), 50, recordCount - 1)
            ' populate table_DistinctPreferedCityname datatable
            Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' Both lookup tables are read fully into DataTables before the Using block closes
                ' the database, so the scan below queries memory only.
                Using da As New OleDb.OleDbDataAdapter("SELECT * FROM Distinct_Prefered_City_Name", db.connection)
                    da.Fill(Table_DistinctPreferedCityName)
                End Using
                Using da As New OleDb.OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", db.connection)
                    da.Fill(table_DistinctZipcodes)
                End Using
            End Using

            Try
                If zip = -1 Then
                    For fields = 1 To maxrow
                        For city = 0 To maxcol
                            If DBADO.IsColumnString(rstemp.Fields(city).Type) Then
                                StrTemp = FVSADODB(rstemp.Fields(city)).Trim
                                ' The value must be 6 to 26 characters and neither start nor end
                                ' with a digit, so "SPRINGFIELD" qualifies while "12 MAIN" does
                                ' not.
                                If Len(StrTemp) > 5 AndAlso Len(StrTemp) < 27 AndAlso Not IsNumeric(Left(StrTemp, 1)) AndAlso Not IsNumeric(Right(StrTemp, 1)) Then
                                    ' test if it's a name masked by our city name list here 
                                    If Disregard_Cities_that_Sound_like_Names(StrTemp) = False Then
                                        ' The value is upper-cased and its quotes doubled to fit
                                        ' the DataTable.Select filter syntax before it is compared
                                        ' with Prefered_City.
                                        If Table_DistinctPreferedCityName.Select("Prefered_City='" & StrTemp.Replace("'", "''").ToUpper & "'").Length > 0 Then
                                            Return city
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' After each row the cursor returns to the first record and jumps a random
                        ' distance, as in FindUS_State.
                        rstemp.MoveFirst()
                        Dim x As Integer = ((recordCount - 1) * Rnd())
                        rstemp.Move(x, System.Reflection.Missing.Value) 'a random record to start with
                    Next
                Else
                    For fields = 1 To maxrow
                        zip5 = Left(FVSADODB(rstemp.Fields(zip)), 5)
                        ' The first sampled ZIP missing from the Distinct_Zipcodes table ends this
                        ' branch, and the function returns -1.
                        If IsZipCode(table_DistinctZipcodes, zip5) = False Then Exit For
                        ' A ZIP with no city gives an empty string, which no column value can
                        ' equal once the length test below has passed.
                        Dim cityName As String = GetCityFromZip(Table_DistinctPreferedCityName, zip5).Trim.ToUpper
                        For city = 0 To maxcol
                            StrTemp = FVSADODB(rstemp.Fields(city)).Trim.ToUpper
                            ' Here the bounds are 5 to 26 characters and every column is compared,
                            ' not only string-typed ones.
                            If StrTemp.Length >= 5 AndAlso StrTemp.Length <= 26 _
                                AndAlso Not IsNumeric(StrTemp.Substring(0, 1)) AndAlso Not IsNumeric(StrTemp.Substring(StrTemp.Length - 1, 1)) Then
                                If StrTemp = cityName Then
                                    Return city
                                End If
                            End If
                        Next
                        rstemp.MoveFirst()
                        Dim x As Integer = ((recordCount - 1) * Rnd())
                        rstemp.Move(x, System.Reflection.Missing.Value) 'a random record to start with
                    Next
                End If
            Catch
            End Try
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Returns the trimmed Prefered_City of the first row whose zip equals the trimmed code, or an
    ''' empty string when none matches or the filter raises an error.
    ''' </summary>
    Private Function GetCityFromZip(ByRef Table_DistinctPreferedCityName As DataTable, ByVal zipcode As String) As String
        Try
            Dim rows() As DataRow = Table_DistinctPreferedCityName.Select("zip='" & zipcode.Trim & "'")
            If rows.Length > 0 Then Return rows(0)("Prefered_City").ToString.Trim
        Catch
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Among rows of table rsName whose state column holds PR, finds a column whose value starts
    ''' with URB and returns its index, or -1. The column name for statecol comes from the table
    ''' definitions, and a negative statecol returns -1 before any query.
    ''' </summary>
    Public Function FindUS_Urb(ByVal rsName As String, ByRef statecol As Short) As Short
        Dim fields, city As Short, rst As ADODB.Recordset = Nothing, randomVal As Integer
        If statecol < 0 Then Return -1
        Try
            ' The table definition is looked up under rsName with each period replaced by #.
            rst = impfile.dbTemp.OpenRecordSet("select * from " & rsName & " where " & impfile.dbTemp.TableDefs(rsName.Replace(".", "#")).Columns(statecol).Name & " = 'PR'") 'FIND rst PR
            If rst Is Nothing Then
                Return -1
            Else
                If rst.EOF Then rst.MoveFirst()
                rst.MoveLast()
                rst.MoveFirst()
                Dim maxrow As Short
                ' The sample is 50 rows, or one fewer than the count of PR rows, so a table with a
                ' single PR row gives a sample of zero rows.
                If DBADO.RecordCount(rst, impfile.dbTemp) > 50 Then
                    maxrow = 50
                Else
                    maxrow = CShort(DBADO.RecordCount(rst, impfile.dbTemp) - 1) 'RECORDCOUNT
                End If
                Dim maxcol As Short
                If Automation_ON Then maxcol = rst.Fields.Count - 1 Else maxcol = If((rst.Fields.Count - 1 >= getMaxNumberOfFields(rst)), getMaxNumberOfFields(rst), rst.Fields.Count - 1)
                For fields = 1 To maxrow
                    For city = 0 To maxcol
                        If rst.EOF = False Then
                            If Not IsDBNull(rst.Fields(city).Value) Then
                                If DBADO.IsColumnString(rst.Fields(city).Type) Then
                                    ' The URB test is case-sensitive and applies only to non-null,
                                    ' string-typed values.
                                    If Left(rst.Fields(city).Value, 3) = "URB" Then
                                        Return city
                                    End If
                                End If
                            End If
                        End If
                    Next city
                    rst.MoveFirst()
                    ' The random jump range comes from the PR row count, not the full table.
                    randomVal = ((DBADO.RecordCount(rst, impfile.dbTemp) - 1) * Rnd())
                    rst.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
                Next fields
            End If
        Catch
            Return -1
        Finally
            ' Finally runs before every Return inside the Try, including those in the loop, so rst
            ' is closed whichever way the function leaves.
            If rst IsNot Nothing Then rst.Close()
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Returns the first column whose trimmed, upper-cased value GuessAddLine accepts as a street
    ''' address line, sampling up to 50 rows, the current one then random ones, or -1 when none does
    ''' or an exception is raised.
    ''' </summary>
    Public Function FindUS_Add1(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long) As Short
        ' this function will scan all fields in the first 100 records and look for a ADD1 value
        '- keywords are street or st
        ' It will return the column or -1 if not found

        Try
            Dim fieldValue As String
            Dim JCOUNT, j As Integer
            Dim maxcol As Short
            If rstemp Is Nothing Then Return -1
            If rstemp.EOF Then rstemp.MoveFirst()
            Dim maxrow As Short
            If recordCount > 50 Then
                maxrow = 50
            Else
                maxrow = CShort(recordCount - 1)
            End If
            If Automation_ON Then maxcol = rstemp.Fields.Count - 1 Else maxcol = If((rstemp.Fields.Count - 1 >= getMaxNumberOfFields(rstemp)), getMaxNumberOfFields(rstemp), rstemp.Fields.Count - 1)
            For JCOUNT = 1 To maxrow
                For j = 0 To maxcol
                    If Not rstemp.EOF Then
                        fieldValue = FVSADODB(rstemp.Fields(j)).Trim.ToUpper
                        ' Values of four characters or fewer are skipped before GuessAddLine is
                        ' called.
                        If fieldValue.Length > 4 Then
                            If GuessAddLine(fieldValue) = True Then Return j
                        End If
                    End If
                Next
                rstemp.MoveFirst()
                Dim randomVal As Integer = ((recordCount - 1) * Rnd())
                rstemp.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
            Next
        Catch
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Decides whether a text looks like an address line: it needs a number-like token (plain
    ''' number, number with one trailing character such as 12A, number-dash-number or ordinal) and a
    ''' street-type token (street type, PO box or apartment word), while a rural route token counts
    ''' as both. Tokens end at a space, period or comma.
    ''' </summary>
    Public Function GuessAddLine(ByVal stringVal As String) As Boolean
        ' The trailing space gives the last token a terminator, so the loop ends only when no
        ' space is left at or after Position.
        If stringVal.EndsWith(Space(1)) = False Then stringVal += Space(1)
        Dim spacePos, periodePos, virguePosition, Position As Short
        Dim str As String

        Dim isNum As Boolean = False
        Dim hasStreetType As Boolean = False
        Position = 1
        Do
            ' Of the next space, period and comma, the earliest ends the token; a missing period
            ' or comma is set to 9999 so it cannot win.
            spacePos = InStr(Position, stringVal, Space(1))
            periodePos = InStr(Position, stringVal, ".")
            virguePosition = InStr(Position, stringVal, ",")
            If periodePos <= 0 Then periodePos = 9999
            If virguePosition <= 0 Then virguePosition = 9999
            If periodePos > 0 And periodePos < virguePosition And periodePos < spacePos Then
                spacePos = periodePos
            ElseIf virguePosition > 0 And virguePosition < periodePos And virguePosition < spacePos Then
                spacePos = virguePosition
            End If
            ' When no space remains InStr gives 0 and the loop ends. A period right before a space
            ' yields an empty token at the next step, which IsNullOrWhiteSpace skips: "APT. 5B "
            ' gives APT, an empty token, then 5B.
            If spacePos <= 0 Then Exit Do

            str = Trim(Mid(stringVal, Position, spacePos - Position))
            ' A leading # is dropped, so #12 counts as the number 12.
            If Left(str, 1) = "#" Then str = Mid(str, 2)

            If Not String.IsNullOrWhiteSpace(str) Then
                ' The tests run in order and only the first that succeeds sets a flag, so a token
                ' that passes both a number and a street-type test counts only as a number.
                If IsNumeric(str) = True Then
                    isNum = True
                ElseIf IsNumeric(Left(str, Len(str) - 1)) = True Then
                    isNum = True
                ElseIf IsNumDashNum(str) Then
                    isNum = True
                ElseIf IsOrdinal(str) Then
                    isNum = True
                ElseIf IsStreetType(str) Then
                    hasStreetType = True
                ElseIf IsRR(str) Then
                    hasStreetType = True
                    isNum = True
                ElseIf IsPOBox(str) Then
                    hasStreetType = True
                ElseIf IsApartment(str) Then
                    hasStreetType = True
                End If
                ' Both flags persist across tokens, so "123 MAIN ST" passes once ST is read,
                ' provided IsStreetType accepts it, and scanning stops there.
                If isNum = True AndAlso hasStreetType = True Then Exit Do
            End If
            Position = spacePos + 1
        Loop
        ' Whole-line PO box and rural route patterns are tried only when no token supplied a
        ' street type, and a PO box line still needs a number token to pass.
        If hasStreetType = False Then
            If IsPOBoxLine(stringVal) Then
                hasStreetType = True
            ElseIf IsRRLine(stringVal) Then
                hasStreetType = True
                isNum = True
            End If
        End If

        Return isNum AndAlso hasStreetType
    End Function

    ''' <summary>
    ''' Judges whether the sample is more US or Canadian and returns "US_DB" or "CA_DB", using
    ''' whichever postal code, ZIP, state and province columns were found, -1 meaning not found. Up
    ''' to four passes run in order, each returning as soon as one side has more hits and falling
    ''' through on a tie; "CA_DB" is also the answer when CityState.mdb is missing, when no pass
    ''' decides, or on any exception.
    ''' </summary>
    Public Function Check_If_More_US_Or_CA_Records(ByVal prov As Short, ByVal pc As Short, ByVal state As Short, ByVal zip As Short, ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long) As String
        Dim CombinedDB, CadaDB As Integer
        Dim randomVal As Integer
        Dim CheckUpto As Short
        Dim k As Integer
        Dim table_DistinctZipcodes As New DataTable
        Dim zip5 As String

        ' The sample size follows impfile.recordcount, capped at 100, while the random jumps use
        ' the recordCount argument.
        If impfile.recordcount > 100 Then
            CheckUpto = 100
        Else
            CheckUpto = impfile.recordcount
        End If
        ' A missing CityState.mdb returns "CA_DB" before any sampling.
        If Not File.Exists(AddDirSep(GetUSDataCurrentPath) & "CityState.mdb") Then
            Return "CA_DB"
        End If

        ' Check if more CA or US records
        Try
            rstemp.MoveFirst()

            Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using da As New OleDb.OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", db.connection)
                    da.Fill(table_DistinctZipcodes)
                End Using
            End Using

            ' Pass 1, one column serving as both postal code and ZIP: a value counts as Canadian
            ' through IsPC and as US when its first five characters are digits listed in
            ' Distinct_Zipcodes, so "12345-6789" counts as US if 12345 is listed.
            If pc = zip And zip <> -1 Then
                For k = 1 To CheckUpto
                    ' The first sample is the first record; each later one comes from a random
                    ' jump.
                    Dim zip_val As String = FVSADODB(rstemp.Fields(zip)).Trim
                    If IsPC(zip_val) Then
                        CadaDB += 1
                    End If
                    zip5 = Left(zip_val, 5).Trim
                    If IsNumeric(zip5) AndAlso zip5.Length = 5 Then
                        If IsZipCode(table_DistinctZipcodes, zip5) Then
                            CombinedDB += 1
                        End If
                    End If
                    rstemp.MoveFirst()
                    randomVal = ((recordCount - 1) * Rnd())
                    rstemp.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
                Next
                ' Counts are taken as a share of the samples checked. For example, 37 US and 55
                ' Canadian hits out of 100 give 37, 55 and 8 other.
                usPercentage = (Math.Round(CDbl(CombinedDB / CheckUpto), 2) * 100)
                ' With 3 samples, 1 US and 2 Canadian hits give 33, 67 and 0.
                caPercentage = (Math.Round(CDbl(CadaDB / CheckUpto), 2) * 100)
                otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)

                If CombinedDB > CadaDB Then Return "US_DB"
                If CombinedDB < CadaDB Then Return "CA_DB"
            End If

            ' Pass 2, separate columns: a row counts as Canadian when its postal code passes IsPC
            ' and is tested for a US ZIP only otherwise, so one row adds to one side at most.
            ' Counts carry over from pass 1 when that pass ran and tied.
            If pc > -1 AndAlso zip > -1 AndAlso pc <> zip Then
                For k = 1 To CheckUpto
                    Dim pc_val As String = FVSADODB(rstemp.Fields(pc))
                    Dim zip5_val As String = Left(FVSADODB(rstemp.Fields(zip)), 5).Trim

                    If IsPC(pc_val) Then
                        CadaDB = CadaDB + 1
                    ElseIf IsNumeric(zip5_val) AndAlso zip5_val.Length = 5 Then
                        If IsZipCode(table_DistinctZipcodes, zip5_val) Then
                            CombinedDB = CombinedDB + 1
                        End If
                    End If
                    rstemp.MoveFirst()
                    randomVal = ((recordCount - 1) * Rnd())
                    rstemp.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
                Next
                usPercentage = (Math.Round(CDbl(CombinedDB / CheckUpto), 2) * 100)
                caPercentage = (Math.Round(CDbl(CadaDB / CheckUpto), 2) * 100)
                otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)
                If CombinedDB > CadaDB Then Return "US_DB"
                If CombinedDB < CadaDB Then Return "CA_DB"
            End If

            ' Pass 3, one column for state and province: each value is tested against both lists,
            ' so codes in both, such as NE and TN, add to both counts.
            If state = prov And state > -1 Then
                For k = 1 To CheckUpto
                    Dim state_val As String = FVSADODB(rstemp.Fields(state)).Trim
                    If IsState(state_val) Then
                        CombinedDB = CombinedDB + 1
                    End If
                    If IsProvince(state_val) Then
                        CadaDB = CadaDB + 1
                    End If
                    rstemp.MoveFirst()
                    randomVal = ((recordCount - 1) * Rnd())
                    rstemp.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
                Next
                usPercentage = (Math.Round(CDbl(CombinedDB / CheckUpto), 2) * 100)
                caPercentage = (Math.Round(CDbl(CadaDB / CheckUpto), 2) * 100)
                otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)
                If CombinedDB > CadaDB Then Return "US_DB"
                If CombinedDB < CadaDB Then Return "CA_DB"
            End If

            ' Pass 4, separate state and province columns; unlike the earlier passes it resets
            ' both counters first, so only its own samples decide.
            If prov > -1 AndAlso state > -1 AndAlso state <> prov Then
                CombinedDB = 0
                CadaDB = 0
                For k = 1 To CheckUpto
                    Dim state_val As String = FVSADODB(rstemp.Fields(state)).Trim
                    Dim prov_val As String = FVSADODB(rstemp.Fields(prov)).Trim

                    If IsState(state_val) Then
                        CombinedDB += 1
                    End If
                    If IsProvince(prov_val) Then
                        CadaDB += 1
                    End If
                    rstemp.MoveFirst()
                    randomVal = ((recordCount - 1) * Rnd())
                    rstemp.Move(randomVal, System.Reflection.Missing.Value) 'a random record to start with
                Next
                usPercentage = (Math.Round(CDbl(CombinedDB / CheckUpto), 2) * 100)
                caPercentage = (Math.Round(CDbl(CadaDB / CheckUpto), 2) * 100)
                otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)
                If CombinedDB > CadaDB Then Return "US_DB"
                If CombinedDB < CadaDB Then Return "CA_DB"
            End If
        Catch
        End Try
        ' Reached on a tie in every pass that ran, when no pass applied, or after an exception.
        Return "CA_DB"
    End Function

    ''' <summary>
    ''' True when the upper-cased value exactly matches one of the listed given names and surnames;
    ''' FindUS_City uses this to keep such values from being taken as city names.
    ''' </summary>
    Public Function Disregard_Cities_that_Sound_like_Names(ByRef city As String) As Boolean
        Select Case UCase(city)
            Case "SMITH", "JONES", "MARTIN", "ALEX", "ALEXANDER", "ALFRED", "ALICE", "ALLEN", "ALVIN", "ANGELA", "ALICIA", "AUSTIN", "ADRIAN", "ANDERSON", "ANITA", "AMANADA", "ANGIE", "ARNOLD", "ASHLEY", "BENSON", "BENOIT", "BRADLEY", "BRADY", "BEVERLY", "BROOK", "BRUCE", "BRITTANY", "BATES", "BLACK", "BRYAN", "CANADA", "CARRIE", "CATHERINE", "CARMEN", "CECIL", "CHRISTOPHER", "CLARK", "CONRAD", "CUMMINGS", "CHRISTINE", "DANIELS", "DAVID", "DAVIS", "DENNIS", "DIANA", "DAVIDSON", "DILLON", "DONNA", "DOROTHY", "DOUGLAS", "DREW", "DUNCAN", "EDDY", "EDWARD", "EDWARDS", "ELIZABETH", "ELLIOTT", "ERIN", "FRANKLIN", "FREDERICK", "GARDNER", "GLEN", "GARCIA", "GODFREY", "GRAHAM", "HARRIS", "HECTOR", "HELEN", "HENDRIX", "HELENA", "HOLLY", "HUMPHREY", "HOBBS", "JACK", "JACKSON", "JACOB", "JOSEPH", "JEFFERSON", "JEFFREY", "JENKINS", "JEROME", "JOYCE", "JOANNA", "JUSTIN", "KATHLEEN", "KATHRYN", "KELLY", "KEVIN", "KERR", "KIM", "LAURA", "LEONA", "LAWTON", "LEROY", "LESLIE", "LINCOLN", "LUCAS", "LYNN", "LYNCH", "MARTHA", "MARTINEZ", "MARVIN", "MARTY", "MELISSA", "MITCHELL", "MURRAY", "MARCY", "MICHAEL", "MILLER", "MORGAN", "MYRA", "NANCY", "NELSON", "OLIVER", "PAUL", "PAULINE", "PHILIP", "PEGGY", "OSBORNE", "QUINN", "RAVEN", "RAY", "REX", "RILEY", "ROBERT", "ROGERS", "ROY", "ROBERTA", "ROBERTS", "RODNEY", "SCOTT", "SETH", "SHARON", "SUSAN", "SYLVESTER", "SHANNON", "SAVAGE", "TERRY", "THOMAS", "THERESA", "THOMPSON", "TINA", "TODD", "TONY", "TUCKER", "VICTOR", "VICTORIA", "WESLEY", "WHITE", "WILLIAMS", "WILLIS", "WILSON", "ZACHARY"

                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Reports which address data sets are installed by looking for marker files: Canadian data in
    ''' the current data path or, failing that, the future data path, and US data in the US data
    ''' path. The answer is one of the four module constants.
    ''' </summary>
    Public Function CheckWhichDBsLoaded() As String
        Dim hasCanada As Boolean
        Dim hasUS As Boolean
        Dim us_data_path As String
        Dim ca_data_path As String
        ' Any error jumps to the label at the end without setting a result, so the caller then
        ' receives Nothing instead of one of the constants.
        On Error GoTo Err_BailOut
        us_data_path = GetUSDataCurrentPath()
        ca_data_path = GetDataCurrentPath()
        ca_data_path = AddDirSep(ca_data_path)
        us_data_path = AddDirSep(us_data_path)
        ' Either of the two marker files is enough to count Canadian data as present.
        If My.Computer.FileSystem.FileExists(ca_data_path & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(ca_data_path & "rcode.fsc") Then
            hasCanada = True
        End If
        ' The future data path is checked only when the current one has no Canadian markers.
        If hasCanada = False Then
            ca_data_path = GetDataFuturePath()
            ca_data_path = AddDirSep(ca_data_path)
            If My.Computer.FileSystem.FileExists(ca_data_path & "dmddmd.fsc") OrElse My.Computer.FileSystem.FileExists(ca_data_path & "rcode.fsc") Then
                hasCanada = True
            End If
        End If
        ' Either of two files in the US data path marks US data as present.
        If My.Computer.FileSystem.FileExists(us_data_path & "pave.mdb") OrElse My.Computer.FileSystem.FileExists(us_data_path & "zip4zip.cfl") Then
            hasUS = True
        End If
        If (hasCanada = True) And (hasUS = True) Then
            CheckWhichDBsLoaded = CA_AND_US
        ElseIf (hasCanada = True) Then
            CheckWhichDBsLoaded = CA_ONLY
        ElseIf (hasUS = True) Then
            CheckWhichDBsLoaded = US_ONLY
        Else
            CheckWhichDBsLoaded = NO_DBS
        End If
Err_BailOut:
    End Function
End Module
