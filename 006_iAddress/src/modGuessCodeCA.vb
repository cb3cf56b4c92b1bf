' Guesses which recordset columns hold the Canadian street address and the city. It samples up to
' 50 records, looks up each six-character postal code, and searches the record's fields for the
' street and city text that the lookup returns. Votes per column are tallied in one hashtable for
' address and one for city, and sampling stops early once ten records have matched both.
' DefineFieldsFromHashtable then picks the top column for each role, so the two never share a
' column, and runs again in reverse order if either role is still unresolved.
Option Strict On
Option Explicit On


Module modGuessCodeCA

    Public Sub FindAddCityCA(ByRef ADD As Integer, ByRef city As Integer, ByRef rstemp As ADODB.Recordset, ByRef Pcode As Integer,
                              recordCount As Long, maxFields As Integer)

        ' A postal column of -1 leaves ADD and city untouched, unlike every later exit, which
        ' leaves them at -1.
        If Pcode = -1 Then Exit Sub
        ADD = -1 : city = -1
        Dim cntr As Integer

        Dim lookLimit As Integer = 50
        Dim groupLimit As Integer = 10

        Dim add1ht As New Hashtable
        Dim cityht As New Hashtable
        Dim add1 As String
        Dim cityName As String

        Dim f As Integer
        Dim fld As Integer
        Dim PCode2 As String

        Try
            ' If the provider rejects AbsolutePosition, f = 1 makes later sampling step through
            ' the records with MoveFirst/MoveNext instead.
            rstemp.AbsolutePosition = CType(1, ADODB.PositionEnum)
            f = 0
        Catch ex As Exception
            f = 1
        End Try

        Dim Postal As CAPcad = Nothing
        Dim rslts As String()

        Dim thisFieldAdd As Integer = -1
        Dim thisFieldCityName As Integer = -1
        Dim cityNameGroup As Integer = 0

        Try
            Postal = New CAPcad
            Dim loc As Integer = 0
            For cntr = 0 To lookLimit - 1
                If cityNameGroup >= groupLimit Then Exit For
                ' The previous record counts toward groupLimit only if both columns were found in
                ' it, because both markers are reset just below.
                If Not thisFieldAdd = -1 And Not thisFieldCityName = -1 Then
                    cityNameGroup += 1
                End If
                thisFieldAdd = -1 : thisFieldCityName = -1
                PCode2 = rstemp.Fields(Pcode).Value.ToString
                ' Spaces are removed, so "A1A 1A1" becomes six characters. Codes of other lengths
                ' get no votes, but sampling still moves on.
                PCode2 = PCode2.Replace(" ", "")
                If PCode2.Length = 6 Then
                    rslts = Postal.PCLookup(ImpFile.postalCACorrectionOptions, PCode2, GetDataPath, GetAddCorrectDBPath(ImpFile.mailingDate, True)).Split(New Char() {"|"c}, System.StringSplitOptions.RemoveEmptyEntries)
                    For Each rslt As String In rslts
                        Dim parts As String() = rslt.Split("~"c)

                        ' A lookup entry with no "~" ends the whole guess with both results still
                        ' -1.
                        If parts.Length = 1 Then
                            Exit Sub
                        End If
                        add1 = parts(8).ToUpper
                        If Not String.IsNullOrWhiteSpace(add1) Then
                            ' Street names of three characters or fewer are skipped.
                            If add1.Length > 3 Then
                                If -1 = thisFieldAdd Then
                                    ' The scan runs from the last field backward, so the
                                    ' highest-numbered matching column wins.
                                    For fld = maxFields To 0 Step -1
                                        If InStr(FVSADODB(rstemp.Fields(fld)).ToUpper, add1, CompareMethod.Text) > 0 Then
                                            thisFieldAdd = fld
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        cityName = parts(12).ToUpper
                        If Not String.IsNullOrWhiteSpace(cityName) Then
                            If -1 = thisFieldCityName Then
                                ' There is no Exit For here, so the last matching column, other
                                ' than the address column, is kept.
                                For fld = 0 To maxFields
                                    If fld <> thisFieldAdd Then
                                        If InStr(FVSADODB(rstemp.Fields(fld)).ToUpper, cityName, CompareMethod.Text) > 0 Then
                                            thisFieldCityName = fld
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        If -1 <> thisFieldCityName AndAlso thisFieldCityName <> thisFieldAdd Then
                            If cityht.ContainsKey(thisFieldCityName) Then
                                cityht(thisFieldCityName) = GetAnyInteger(cityht(thisFieldCityName).ToString) + 1
                            Else
                                cityht.Add(thisFieldCityName, 1)
                            End If
                        End If

                        If Not thisFieldAdd = -1 AndAlso Not thisFieldCityName = thisFieldAdd Then
                            If add1ht.ContainsKey(thisFieldAdd) Then
                                add1ht(thisFieldAdd) = GetAnyInteger(add1ht(thisFieldAdd).ToString) + 1
                            Else
                                add1ht.Add(thisFieldAdd, 1)
                            End If
                            ' Once an address vote is cast, the remaining lookup entries for this
                            ' record are ignored.
                            Exit For
                        End If
                    Next
                End If
                ' The first pass gives loc = 50 = lookLimit, which forces a random jump. After
                ' that, sampling steps 50 records forward until it nears the end, then jumps
                ' again. For 1000 records, a draw of 900 becomes 950 and then at least 999, which
                ' triggers a new draw.
                loc += lookLimit
                If loc = lookLimit Or loc >= recordCount - 1 Then
                    loc = CInt((recordCount - 1) * Rnd())
                End If
                If f = 0 Then
                    ' AbsolutePosition is 1-based, while loc counts from zero.
                    rstemp.AbsolutePosition = CType(loc + 1, ADODB.PositionEnum)
                Else
                    rstemp.MoveFirst()
                    For h As Integer = 0 To loc - 1
                        rstemp.MoveNext()
                    Next
                End If

            Next
        Catch ex As Exception
            ' Any failure abandons the guess, leaving both results at -1. The Finally block still
            ' closes the postal data.
            Exit Sub
        Finally
            If Postal IsNot Nothing Then
                Postal.closePCADData()
                Postal = Nothing
            End If
        End Try

        DefineFieldsFromHashtable(ADD, add1ht, city, cityht)

        If -1 = ADD OrElse -1 = city Then
            ' City chooses first on the retry, which can free a column that address lost.
            DefineFieldsFromHashtable(city, cityht, ADD, add1ht)
        End If

    End Sub

    ''' <summary>
    ''' Each role takes the key with the highest count, and a tie keeps whichever key the hashtable
    ''' enumerates first. For example, with address {3:4, 5:2} and city {3:1, 6:3}, address gets 3,
    ''' key 3 is dropped from city, and city gets 6.
    ''' </summary>
    Private Sub DefineFieldsFromHashtable(ByRef firstField As Integer, firstHT As Hashtable,
                                          ByRef secondField As Integer, secondHT As Hashtable)
        Dim maxCnt As Integer = 0

        firstField = -1
        secondField = -1
        For Each de As DictionaryEntry In firstHT
            If GetAnyInteger(de.Value.ToString) > maxCnt Then
                maxCnt = GetAnyInteger(de.Value.ToString)
                firstField = GetAnyInteger(de.Key.ToString)
            End If
        Next
        ' This removes the key from the caller's table itself, so a retry sees the reduced tally.
        If secondHT.Contains(firstField) Then
            secondHT.Remove(firstField)
        End If
        maxCnt = 0
        For Each de As DictionaryEntry In secondHT
            If GetAnyInteger(de.Value.ToString) > maxCnt Then
                maxCnt = GetAnyInteger(de.Value.ToString)
                secondField = GetAnyInteger(de.Key.ToString)
            End If
        Next

    End Sub

End Module
