Imports jobWiz.modAddressTools
Imports jobWiz.JWiz_modGlobals
Imports jobWiz.JWiz_frmChangeCounty
Imports Microsoft.VisualBasic.FileIO
Imports STD_Logs_Module.modLog_Routines.FileLogs
Imports System.Data.OleDb
Imports System.IO

Partial Module modGuessCode

    'US and CA Percentages
    ''' <summary>
    ''' Returns True only when the line has both a number-like token and a street-type token, found
    ''' either token by token or from the whole line.
    ''' </summary>
    Function GuessAddLine(ByVal stringVal As String) As Boolean
        Dim spaceIndex As Integer
        Dim period As Integer
        Dim comma As Integer
        Dim bNumber As Boolean
        Dim bStreetType As Boolean
        ' The trailing space makes sure the last word ends in a delimiter; without it the final
        ' token is never examined.
        If Not stringVal.EndsWith(Space(1)) Then
            stringVal = stringVal & Space(1)
        End If
        Dim start As Integer
        start = 1
        While (True)
            spaceIndex = InStr(start, stringVal, Space(1))
            period = InStr(start, stringVal, ".")
            comma = InStr(start, stringVal, ", ")
            ' 9999 keeps a missing period or comma from winning the nearest-delimiter comparison
            ' below.
            If period <= 0 Then period = 9999
            If comma <= 0 Then comma = 9999
            If period > 0 And period < comma And period < spaceIndex Then
                spaceIndex = period
            ElseIf comma > 0 And comma < period And comma < spaceIndex Then
                spaceIndex = comma
            End If
            ' No space is left, so every token has been read.
            If spaceIndex <= 0 Then Exit While
            Dim s As String
            ' For "123 Main St " with start 1 the delimiter is at 4, giving "123".
            s = Trim(Mid(stringVal, start, spaceIndex - start))
            ' "#12" is read as "12" so unit numbers count as numbers.
            If Left(s, 1) = "#" Then s = Mid(s, 2)
            If Not String.IsNullOrWhiteSpace(s) Then
                If IsNumeric(s) Then
                    bNumber = True
                ElseIf IsNumeric(Left(s, Len(s) - 1)) Then
                    bNumber = True
                ElseIf IsNumDashNum(s) Then
                    bNumber = True
                ElseIf IsOrdinal(s) Then
                    bNumber = True
                ElseIf IsStreetType(s) Then
                    bStreetType = True
                ElseIf IsRR(s) Then
                    ' A rural-route token counts as both number and street type.
                    bNumber = True
                    bStreetType = True
                ElseIf IsPOBox(s) Then
                    bStreetType = True
                ElseIf IsApartment(s) Then
                    bStreetType = True
                End If
            End If
            ' Both parts have been seen, so the remaining tokens cannot change the result.
            If bNumber AndAlso bStreetType Then Exit While
            ' After a ", " delimiter the next token begins with the space, which Trim removes.
            start = spaceIndex + 1
        End While


        'Added this because numbers are optional in (PO Box, RR, HC, etc...)
        'But street type is needed
        If Not bStreetType Then
            ' Whole-line checks cover lines with no usable number, such as PO Box and RR lines.
            If IsPOBoxLine(stringVal) Then
                bStreetType = True
            ElseIf IsRRLine(stringVal) Then
                bStreetType = True
                bNumber = True
            End If
        End If
        Return bNumber AndAlso bStreetType
    End Function
    ''' <summary>
    ''' Column arguments are ordinals, with -1 for an absent column. Each layout that applies is
    ''' sampled, and the first pass with unequal US and CA counts decides. A tie falls through to
    ''' the next pass. It returns "US_DB" or "CA_DB" and sets the three public percentages.
    ''' </summary>
    Function Check_If_More_US_Or_CA_Records(ByVal prov As Integer, ByVal pc As Integer, ByVal state As Integer, ByVal zip As Integer, ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long) As String
        Dim uscount As Integer
        Dim cacount As Integer

        Dim total_records As Long
        Dim record_skip As Long ' this number will represent the number of records to skip when iterating through total_records

        Dim zipCode As String
        Dim zipArray As New DataTable

        If ImpFile.recordcount > 100 Then
            total_records = 100   'use 100 because 50 may not be enough to make a true decision
            record_skip = (Math.Floor(recordCount * 0.007)) + 1 ' 500000 * .007 = 3500  + 1 = 3501th record
        Else
            total_records = ImpFile.recordcount
            record_skip = 1
        End If

        ' Without CityState.mdb, zips cannot be checked, so CA is returned before any sampling and
        ' the percentages are left unchanged.
        If Not File.Exists(AddDirSep(GetUSDataCurrentPath) & "CityState.mdb") Then
            Return "CA_DB"
        End If

        FileLog(LOG_FILE_STOPWATCH, "Enter Check_IF_More_US_Or_CA_Records")
        Dim watch = Stopwatch.StartNew()
        watch.Reset()
        watch.Start()
        Try
            ' Sampling starts from the first record whatever the caller's position.
            rstemp.MoveFirst()

            'Initialize zip table

            Using DB As DBOLE = New DBOLE(AddDirSep(GetUSDataCurrentPath) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' GROUP BY loads each zip once into the lookup table that IsZipcode searches.
                Using da As OleDbDataAdapter = New OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", DB.connection)
                    da.Fill(zipArray)
                End Using

            End Using

            'This situation is when this equates to zip and pc
            If pc = zip And Not zip = -1 Then
                ' With one shared column, a value is tested as a postal code and, through its
                ' first five characters, as a zip, so both counts can rise.
                For x = 1 To total_records
                    zipCode = FVSADODB(rstemp.Fields(zip)).Trim
                    If IsPC(zipCode) Then
                        cacount += 1
                    End If

                    'Get true zipcode
                    zipCode = Left(zipCode, 5).Trim

                    If IsNumeric(zipCode) Then
                        ' Only five-digit numeric values are looked up, so ZIP+4 values count by
                        ' their first five digits.
                        If 5 = zipCode.Length Then
                            'Check to see if the zip is in the csc
                            If IsZipcode(zipArray, zipCode) Then
                                uscount += 1
                            End If
                        End If
                    End If

                    For skipdex = 1 To record_skip
                        rstemp.MoveNext()
                        If rstemp.EOF Then rstemp.MoveFirst()
                    Next
                Next

                'get percentage of US dB records
                usPercentage = Math.Round(uscount / total_records, 2) * 100
                'get percentage of CA dB records
                caPercentage = Math.Round(cacount / total_records, 2) * 100
                'Get percentage of other type records
                otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)

                ' For example, 37 US and 52 CA out of 100 give 37, 52 and 11 other.
                If uscount > cacount Then
                    Return "US_DB"
                ElseIf uscount < cacount Then
                    Return "CA_DB"
                End If
            End If

            ' With separate columns, a record counts as CA when its postal-code column matches,
            ' and otherwise as US by its zip, never both.
            If pc > -1 AndAlso zip > -1 Then
                If pc <> zip Then
                    rstemp.MoveFirst()
                    For x = 1 To total_records
                        'Merge because some people combine PC and zip
                        Dim postalCode As String = FVSADODB(rstemp.Fields(pc))
                        zipCode = Left(FVSADODB(rstemp.Fields(zip)), 5).Trim
                        If IsPC(postalCode) Then
                            cacount += 1
                        ElseIf IsNumeric(zipCode) Then
                            If 5 = zipCode.Length Then
                                'Check to see if the zip is in the csc
                                If IsZipcode(zipArray, zipCode) Then
                                    uscount += 1
                                End If
                            End If
                        End If
                        For skipdex = 1 To record_skip
                            rstemp.MoveNext()
                            If rstemp.EOF Then rstemp.MoveFirst()
                        Next
                    Next

                    'get percentage of US dB records
                    usPercentage = Math.Round(uscount / total_records, 2) * 100
                    'get percentage of CA dB records
                    caPercentage = Math.Round(cacount / total_records, 2) * 100
                    'Get percentage of other type records
                    otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)

                    If uscount > cacount Then
                        Return "US_DB"
                    ElseIf uscount < cacount Then
                        Return "CA_DB"
                    End If
                End If
            End If

            ' Look at State only an guess.
            If state = prov And state > -1 Then
                'reset counts
                uscount = 0
                cacount = 0
                rstemp.MoveFirst()
                For x = 1 To total_records
                    Dim stateCode As String = FVSADODB(rstemp.Fields(state)).Trim
                    If IsState(stateCode) Then
                        uscount += 1
                    End If
                    If IsProvince(stateCode) Then
                        cacount += 1
                    End If

                    For skipdex = 1 To record_skip
                        rstemp.MoveNext()
                        If rstemp.EOF Then rstemp.MoveFirst()
                    Next
                Next

                'get percentage of US dB records
                usPercentage = Math.Round(uscount / total_records, 2) * 100
                'get percentage of CA dB records
                caPercentage = Math.Round(cacount / total_records, 2) * 100
                'Get percentage of other type records
                otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)

                If uscount > cacount Then
                    Return "US_DB"
                ElseIf uscount < cacount Then
                    Return "CA_DB"
                End If
            End If

            'State and province have two different cols
            If prov > -1 AndAlso state > -1 Then
                If state <> prov Then
                    'reset counts
                    uscount = 0
                    cacount = 0
                    rstemp.MoveFirst()
                    For x = 1 To total_records
                        Dim stateCode As String = FVSADODB(rstemp.Fields(state)).Trim
                        Dim provinceCode As String = FVSADODB(rstemp.Fields(prov)).Trim
                        If IsState(stateCode) Then
                            uscount += 1
                        End If
                        If IsProvince(provinceCode) Then
                            cacount += 1
                        End If

                        For skipdex = 1 To record_skip
                            rstemp.MoveNext()
                            If rstemp.EOF Then rstemp.MoveFirst()
                        Next
                    Next


                    'get percentage of US dB records
                    usPercentage = Math.Round(uscount / total_records, 2) * 100
                    'get percentage of CA dB records
                    caPercentage = Math.Round(cacount / total_records, 2) * 100
                    'Get percentage of other type records
                    otherPercentage = Math.Round(100 - (usPercentage + caPercentage), 2)

                    If uscount > cacount Then
                        Return "US_DB"
                    ElseIf uscount < cacount Then
                        Return "CA_DB"
                    End If

                End If
            End If

        Catch ex As Exception
            ' The error is reported, so the CA default returned below is not taken for a result.
            GenericException(ex)
        Finally
            ' Runs on every return and after a reported exception, so the exit time is always
            ' logged.
            watch.Stop()
            FileLog(LOG_FILE_STOPWATCH, "Exit Check_If_More_US_Or_CA_Records:" + watch.Elapsed.ToString())
        End Try
        ' Everything else we will just default to CA.
        Return "CA_DB"
    End Function

End Module
