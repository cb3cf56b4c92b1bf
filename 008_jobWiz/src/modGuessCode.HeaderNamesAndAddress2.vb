' Finds which columns of an ADO recordset hold address parts and returns their indexes through
' ByRef integers. GuessColumnsByHeaderName checks each string column's name against address
' keywords and, if the name matches none, checks the first row's value instead. FindAdd2 uses the
' address index to find a second address line. It first looks for a name or first-row value ending
' in "2", then checks whether the column between address and city holds unit or post-box words.
' Both routines move the recordset to its first row.
Imports ADODB

Partial Module modGuessCode

    Public Sub GuessColumnsByHeaderName(ByRef rsTemp As Recordset, ByVal maxFields As Integer, ByRef ADD As Integer, ByRef add2 As Integer, ByRef city As Integer, ByRef prov As Integer, ByRef pc As Integer)


        If rsTemp Is Nothing Then Exit Sub

        ' Moving to the first row lets fieldValue act as a header row when column names are
        ' generic.
        rsTemp.MoveFirst()

        ' The loop bound is inclusive, so maxFields must be the last valid index. A later match
        ' overwrites an earlier one, and parameters that match nothing keep the caller's values.
        For ccount As Integer = 0 To maxFields

            If DBADO.IsColumnString(rsTemp.Fields(ccount).Type) = True Then
                Dim fieldValue As String = FVSADODB(rsTemp.Fields(ccount)).ToUpper.Trim
                Dim fieldName As String = rsTemp.Fields(ccount).Name.ToUpper.Trim

                Select Case fieldName
                    Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1"
                        ADD = ccount
                    Case "ADD2", "ADDRESS2", "ADDRESS 2"
                        add2 = ccount
                    Case "CITY", "CITYPROV", "CITYPROVPC"
                        city = ccount
                    Case "PROV", "PROVINCE", "STATE"
                        prov = ccount
                    Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE"
                        pc = ccount
                    Case Else

                        ' For example, a column named "F3" whose first value is "City" sets city
                        ' to 3.
                        Select Case fieldValue
                            Case "ADD", "ADD1", "ADDRESS", "ADDRESS1", "ADDRESS 1"
                                ADD = ccount
                            Case "ADD2", "ADDRESS2", "ADDRESS 2"
                                add2 = ccount
                            Case "CITY", "CITYPROV", "CITYPROVPC"
                                city = ccount
                            Case "PROV", "PROVINCE", "STATE"
                                prov = ccount
                            Case "PC", "POSTAL", "POSTALCODE", "POSTAL CODE", "ZIP", "ZIPCODE", "ZIP CODE"
                                pc = ccount
                        End Select

                End Select

            End If

        Next

    End Sub

    Public Sub FindAdd2(ByRef rstemp As Recordset, ByRef add2 As Integer, ByVal ADD As Integer, ByVal city As Integer, maxFields As Integer)
        ' -1 means not found, and it is also the result when ADD is -1.
        add2 = -1

        If ADD = -1 Then Exit Sub

        Dim strtest As String

        ' A name such as "F3" (the letter F followed by an integer) counts as generic, so the
        ' first-row value is used instead of the name.
        Dim isNumericSuffixForm As Boolean = False
        If rstemp.Fields(ADD).Name.Length > 1 Then
            Dim iResult As Integer
            isNumericSuffixForm = (rstemp.Fields(ADD).Name.StartsWith("F") _
                                   And Integer.TryParse(rstemp.Fields(ADD).Name.Substring(1), iResult))
        End If

        If isNumericSuffixForm = False Then
            ' For "ADDRESS1", Left of " ADDRESS1" for 8 characters gives " ADDRESS", and Trim plus
            ' "2" makes "ADDRESS2". A name such as "ADDR" becomes "ADDR2".
            If Right(" " & rstemp.Fields(ADD).Name, 1) = "1" Then
                strtest = Trim(Left(" " & rstemp.Fields(ADD).Name, Len(rstemp.Fields(ADD).Name)) & "2")
            Else
                strtest = Trim(rstemp.Fields(ADD).Name & "2")
            End If
            For ccount As Integer = 0 To maxFields
                If UCase(strtest) = UCase(rstemp.Fields(ccount).Name) Then add2 = ccount : Exit Sub

            Next
        Else

            ' The same renaming rule is applied to the first-row value.
            rstemp.MoveFirst()
            If Right(Space(1) & FVSADODB(rstemp.Fields(ADD)), 1) = "1" Then
                strtest = Trim(Left(Space(1) & FVSADODB(rstemp.Fields(ADD)), Len(FVSADODB(rstemp.Fields(ADD)))) & "2")
            Else
                strtest = Trim(FVSADODB(rstemp.Fields(ADD)) & "2")
            End If

            For ccount As Integer = 0 To maxFields 'nb ccount should be inf. to add
                If UCase(strtest) = UCase(FVSADODB(rstemp.Fields(ccount))) Then add2 = ccount : Exit Sub

            Next
        End If

        ' This fallback runs only when exactly one column lies between address and city. For
        ' example, ADD=4 and city=6 test column 5.
        If add2 = -1 AndAlso ADD <> -1 AndAlso city <> -1 AndAlso (city - ADD) = 2 Then

            Dim m_commonAddress2Aliases As New List(Of String)({"APARTMENT", "AP", "APP", "APPARTEMENT", "APT", "BLDG",
               "BOX", "BUREAU", "LPH", "PENTHOUSE", "PH", "PIECE", "RM", "ROOM", "SALLE", "STE", "SUITE", "TH", "TOWNHOUSE",
               "TWNHSE", "UN", "UNIT", "UNITE",
               "RR", "RURAL ROUTE", "ROUTE", "R.R.",
               "P.O.", "POBOX", "PO", "BOX"})

            Dim validValueCounter = 0

            rstemp.MoveFirst()
            ' At most 11 non-blank values are sampled before the loop stops.
            While rstemp.EOF = False AndAlso Not validValueCounter > 10

                Dim strAdd2 = FVSADODB(rstemp.Fields(ADD + 1)).Trim()

                If Not String.IsNullOrWhiteSpace(strAdd2) Then
                    validValueCounter += 1
                    ' Tokens are split on single spaces, so "Suite 200" matches SUITE, but "Apt."
                    ' does not match APT.
                    For Each strInteresting In Split(strAdd2, Space(1))
                        If m_commonAddress2Aliases.Contains(strInteresting.ToUpper) Then
                            add2 = ADD + 1 : Exit While
                        End If
                    Next
                End If
                rstemp.MoveNext()
            End While


        End If

    End Sub

End Module
