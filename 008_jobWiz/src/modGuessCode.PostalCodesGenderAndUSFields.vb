Imports JobWiz.Interop
Imports System.IO
Imports ADODB

Partial Module modGuessCode

    Public Function FixPC(ByVal pc As String) As String
        Dim strletter As String

        ' Deal with I/1 & 0/O
        If IsPC(pc) = True Then
            If Len(pc) = 7 Then
                ' Deal with 2nd letter
                strletter = Mid(pc, 2, 1)
                If UCase(strletter) = "O" Or strletter = "o" Then
                    ' Mid(pc, 3, 5) keeps positions 3 to 7, so the length stays 7.
                    pc = Left(pc, 1) + "0" + Mid(pc, 3, 5)
                ElseIf strletter = "I" Or strletter = "i" Then
                    pc = Left(pc, 1) + "1" + Mid(pc, 3, 5)
                End If

                ' Deal with the first number
                strletter = Mid(pc, 5, 1)
                If UCase(strletter) = "O" Or strletter = "o" Then
                    pc = Left(pc, 4) + "0" + Mid(pc, 6, 3)
                ElseIf strletter = "I" Or strletter = "i" Then
                    pc = Left(pc, 4) + "1" + Mid(pc, 6, 3)
                End If

                ' Deal with the last number
                strletter = Mid(pc, 7, 1)
                If UCase(strletter) = "O" Or strletter = "o" Then
                    pc = Left(pc, 6) + "0"
                ElseIf strletter = "I" Or strletter = "i" Then
                    pc = Left(pc, 6) + "1"
                End If
            ElseIf Len(pc) = 6 Then
                ' Deal with 2nd letter
                strletter = Mid(pc, 2, 1)
                If UCase(strletter) = "O" Or strletter = "o" Then
                    pc = Mid(pc, 1, 1) + "0" + Mid(pc, 3, 4)
                ElseIf strletter = "I" Or strletter = "i" Then
                    pc = Mid(pc, 1, 1) + "1" + Mid(pc, 3, 4)
                End If

                ' Deal with the first number
                strletter = Mid(pc, 4, 1)
                If UCase(strletter) = "O" Or strletter = "o" Then
                    pc = Left(pc, 3) + "0" + Mid(pc, 5, 2)
                ElseIf strletter = "I" Or strletter = "i" Then
                    pc = Left(pc, 3) + "1" + Mid(pc, 5, 2)
                End If

                ' Deal with the last number
                strletter = Mid(pc, 6, 1)
                If UCase(strletter) = "O" Or strletter = "o" Then
                    pc = Left(pc, 5) + "0"
                ElseIf strletter = "I" Or strletter = "i" Then
                    pc = Left(pc, 5) + "1"
                End If
            End If
        End If

        Return pc.Trim
    End Function

    Public Function IsPerfectPC(ByVal pc As String) As Boolean
        Dim strletter As String, Count As Short

        ' If It has a space or a - in the 4th field lets take it out
        If Len(pc) = 7 Then
            ' Only a 7-character value with a space or dash at position 4 is cut to 6. Any other
            ' separator leaves the length at 7, and the value fails below.
            If Mid(pc, 4, 1) = " " Then pc = Mid(pc, 1, 3) + Mid(pc, 5, 3)
            If Mid(pc, 4, 1) = "-" Then pc = Mid(pc, 1, 3) + Mid(pc, 5, 3)
        End If

        If Len(pc) <> 6 Then Return False
        If IsNumeric(pc) Then Return False

        For Count = 1 To 6
            strletter = Mid(pc, 1, 1)
            If Count Mod 2 = 0 Then
                'Even characters must be 0-9
                If Not (strletter >= "0" And strletter <= "9") Then Return False
            Else
                ' Odd characters must be A-Za-z
                If Not ((strletter >= "A" And strletter <= "Z") Or (strletter >= "a" And strletter <= "z")) Then Return False
            End If

            pc = Mid(pc, 2)
        Next Count
        Return True
    End Function

    Public Function CleanUpPC(ByVal pc As String, ByRef putSpace As Boolean) As String
        Dim strPC As String = ""
        Dim Count As Short
        Dim strLetter As String

        ' If It has a space or a = in the 4th field lets take it out
        If Len(pc) = 7 Then
            ' A 7-character value with any other separator leaves strPC empty. It then fails the
            ' length check and is returned unchanged.
            If Mid(pc, 4, 1) = " " Or Mid(pc, 4, 1) = "=" Then
                strPC = Mid(pc, 1, 3) + Mid(pc, 5, 3)
            End If
        Else
            strPC = pc
        End If


        ' Very specific Parameters (we want majority of codes to pass) if we get one wrong give up
        If Len(strPC) <> 6 Or IsNumeric(strPC) Then
            ' Any failure returns the input exactly as given, without the optional space.
            CleanUpPC = pc
            GoTo ReturnPC
        End If

        ' Loop through the next 6 places
        CleanUpPC = strPC
        For Count = 1 To 6
            strLetter = Mid(strPC, 1, 1)
            ' Even ones are easier
            If Count Mod 2 = 0 Then
                If (Not (strLetter >= "0" And strLetter <= "9") And Not (strLetter = "O" Or strLetter = "I" Or strLetter = "o" Or strLetter = "i")) Then
                    CleanUpPC = pc
                    GoTo ReturnPC
                End If
            Else
                ' If its an odd one must be A-Z or 0
                If (Not ((strLetter >= "A" And strLetter <= "Z") Or (strLetter >= "a" And strLetter <= "z") Or strLetter = "0" Or strLetter = "1")) Then
                    CleanUpPC = pc
                    GoTo ReturnPC
                End If
            End If

            ' We are fine, so lets get the next letter
            strPC = Mid(strPC, 2)
        Next Count

        ' Must delt with space here, to avoid not getting the clean pc code
        If putSpace = True Then CleanUpPC = Mid(CleanUpPC, 1, 3) + " " + Mid(CleanUpPC, 4)

ReturnPC:
    End Function

    Public Function FindPc(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal MaxFields As Integer) As Integer
        Dim innerLoop As Integer, outerLoop As Integer
        Dim bail As Integer
        Dim strTemp As String
        Dim result As Boolean
        Dim currentLoc = "1"

        Try
            If rstemp Is Nothing Then
                Return -1
            End If

            ' Start at the begining of the recordset
            rstemp.MoveFirst()

            ' Look at every 200'th record
            If recordCount > 50 Then
                bail = 50
                ' Stepping moves outerLoop + 1 records between samples: 10,000 records give
                ' outerLoop 51 and a step of 52. The cursor wraps to the first record at the end.
                ' Because innerLoop starts at 1, each pass samples bail - 1 records.
                outerLoop = CInt(Math.Floor(recordCount * 0.005)) + 1
            Else
                bail = CInt(recordCount) - 1
                outerLoop = 1
            End If

            ' Loop until we reach the end of the file or we locate a pc
            innerLoop = 1
            currentLoc = "7"
            ' This first pass accepts only string values that are exact postal codes. The looser
            ' IsPC pass below runs only if this one finds nothing, so a strict match in any column
            ' is returned before a loose one.
            While innerLoop < bail
                ' Loop through every field in the record
                For i = 0 To MaxFields
                    ' Check to if it is DBNull
                    If IsDBNull(rstemp.Fields(i).Value) Then
                        result = True
                    ElseIf rstemp.Fields(i).Value.GetType() Is GetType(String) Then
                        strTemp = FVSADODB(rstemp.Fields(i)).Trim
                        result = Not IsPerfectPC(strTemp)
                    Else
                        result = True
                    End If

                    ' If it is string and we find a pc, Jump out and return the index of that field
                    If result = False Then Return i
                Next i

                ' If it isn't a legal pc skip to the next record using the jump count
                For i = 0 To outerLoop
                    If rstemp.EOF = True Then rstemp.MoveFirst()
                    rstemp.MoveNext()
                Next i
                If rstemp.EOF = True Then rstemp.MoveFirst()
                innerLoop += 1
            End While

            ' Start at the begining of the recordset
            innerLoop = 1
            currentLoc = "20"
            rstemp.MoveFirst()

            ' Loop until we reach the end of the file or we locate a pc
            While innerLoop < bail
                ' Loop through every field in the record
                For i = 0 To MaxFields
                    currentLoc = "20-" & i
                    ' Check to if it is DBNull
                    If IsDBNull(rstemp.Fields(i).Value) Then
                        result = True
                    Else
                        strTemp = FVSADODB(rstemp.Fields(i)).Trim
                        ' Unlike the first pass, this one also tests non-string values through
                        ' their FVSADODB text.
                        result = Not IsPC(strTemp)
                    End If

                    ' If it is string and we find a pc, Jump out and return the index of that field
                    If result = False Then Return i
                Next i

                ' If it isn't a legal pc skip to the next record using the jump count
                For i = 0 To outerLoop
                    If rstemp.EOF = True Then rstemp.MoveFirst()
                    rstemp.MoveNext()
                Next i
                If rstemp.EOF = True Then rstemp.MoveFirst()
                innerLoop += 1
            End While
        Catch ex As Exception
            ' The error is reported with the last checkpoint held in currentLoc, and the function
            ' then returns -1.
            GenericException(ex, Le("IADD:2028"), currentLoc)
        End Try

        Return -1
    End Function
    Public Function FindFirstName(ByRef Name As String) As String
        Dim i As Integer
        Dim loc As Integer
        Dim numparts As Integer
        Dim wname As String
        Dim parts() As String
        ReDim parts(-1)

        ' Magic Number, look for first space in the name
        loc = InStr(Name, " ")

        ' If there isn't a space, there is no way we can figure this out
        If loc = 0 And Len(Name) = 0 Then
            ' Only an empty Name returns here. A single word without spaces falls through and
            ' becomes the only part.
            Return Name
        End If

        ' Get the first point
        wname = Trim(Name)
        numparts = 0

        ' Seperate all the names into and array
        Do While loc > 0
            numparts = numparts + 1
            ' ReDim Preserve parts(numparts) leaves one spare slot at the end; only indexes 0 to
            ' numparts - 1 are used.
            ReDim Preserve parts(numparts)
            parts(numparts - 1) = Mid(wname, 1, loc - 1)
            wname = Mid(wname, loc + 1)
            loc = InStr(wname, " ")
        Loop

        ' Put last name, if present (i.e. not removed by 'loc > 0')
        If Len(wname) > 0 Then
            numparts = numparts + 1
            ReDim Preserve parts(numparts)
            parts(numparts - 1) = wname
        End If

        FindFirstName = ""
        ' Parts ending in a comma or period are passed over, so "Smith, John A." gives John. An
        ' empty part, left by two spaces in a row, ends the search, and the full Name is returned.
        For i = 0 To numparts - 1
            If Right(parts(i), 1) <> "," Then
                If Right(parts(i), 1) <> "." Then
                    FindFirstName = parts(i)
                    Exit For
                End If
            End If
        Next i
        If String.IsNullOrWhiteSpace(FindFirstName) Then FindFirstName = Name

    End Function

    Public Function PrefixGender(ByRef sex As String, ByRef lang As String) As String
        ' Only an exact uppercase M or F gets a title. Any lang other than E gets the French
        ' forms. Each title ends with a space so it can go straight before a name.
        If sex = "M" Then
            If lang = "E" Then
                Return "Mr. "
            Else
                Return "M. "
            End If
        ElseIf sex = "F" Then
            If lang = "E" Then
                Return "Ms. "
            Else
                Return "Mme. "
            End If
        Else
            Return ""
        End If
    End Function

    Public Function Genderised() As Boolean
        Err.Clear()
        ' Reading a missing field raises an error, and Resume Next turns that into a nonzero
        ' Err.Number checked below. Err.Clear first keeps an earlier error from counting.
        On Error Resume Next

        If ImpFile.Rstemp.Fields("NameGender").Name = "NameGender" Then
            If Err.Number <> 0 Then
                Genderised = False
            Else
                Genderised = True
            End If
        End If
    End Function

    Public Function LinkUserGender(ByRef db As DBADO) As Boolean
        Try
            ' The table is dropped before the source file is checked, so a missing file leaves no
            ' userNames table and returns False. SELECT INTO creates the table, so any existing
            ' one has to go first.
            db.DropTable(db, "userNames")
            If File.Exists(GetUserGenderDatabase) = False Then Return False
            ' This copies userNames from the separate Access file through an inline external
            ' database reference. Any failure returns False.
            db.Execute("SELECT * INTO userNames From [MS Access;DATABASE=" & GetUserGenderDatabase & ";Pwd=" & DBADO.DBPWD & ";].[userNames]")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function FindUS_State(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
        Dim i As Integer, j As Integer
        Dim bail As Long
        Dim getCount As Integer
        Dim strt As String
        ' CA is kept out of the state test. When no column repeats a state, the last column that
        ' held CA is returned, or -1.
        Const strExclude As String = "CA"
        Dim strFound As String = ""
        Dim stateCol As Integer = -1
        Dim cal As Integer = -1

        Try
            If rstemp Is Nothing Then Return -1

            ' we better move to the top
            rstemp.MoveFirst()

            ' if this is a large recordset we dont' have time to do
            ' every record, so lets skip some
            If recordCount > 50 Then
                bail = 50
                ' With 1,000 records this gives 50 samples, each 20 records apart.
                getCount = CInt(recordCount \ 50)
            Else
                bail = CInt(recordCount - 1)
                getCount = 1
            End If

            ' look at the first field and get the street
            For p As Long = 1 To bail

                ' for each field of the record
                For j = 0 To maxFields

                    ' get the field value
                    strt = FVSADODB(rstemp.Fields(j)).Trim.ToUpper()

                    ' did we find it ?
                    If strt.Equals(strExclude) = False Then
                        ' did we dound a State ?
                        If IsState(strt) = True Then
                            ' if we find a State again in the same column, return that column
                            If j = stateCol Then Return j

                            ' if it is the verification state bypass it here
                            If stateCol <> -1 AndAlso strFound.Equals(strt) Then Continue For

                            ' else save the column and the state
                            strFound = strt
                            ' Only the last column that held a state is remembered. A column is
                            ' returned once a later sampled record shows a state in that same
                            ' column again, so one hit is not enough. Within a record, another
                            ' column repeating the remembered state is skipped so it does not take
                            ' over.
                            stateCol = j
                        End If
                    Else
                        ' We found CA, remember it
                        cal = j
                    End If
                Next j

                ' get the next record
                For i = 1 To getCount
                    ' Reaching the end before all samples are taken ends the search with -1, even
                    ' if a CA column was seen.
                    If rstemp.EOF = True Then Return -1
                    rstemp.MoveNext()
                Next i
            Next p

            ' We found CA or State
            Return cal
        Catch ex As Exception
            Return -1
        Finally
            ' Every exit rewinds the cursor.
            If rstemp IsNot Nothing Then rstemp.MoveFirst()
        End Try
    End Function
    Public Function FindUS_City(ByRef rstemp As ADODB.Recordset, ByRef zip As Integer, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
        Dim strValue As String
        Dim bail As Long
        Dim getCount As Integer
        Dim value As String, value2 As String
        Dim Table_DistinctPreferedCity As New DataTable
        Dim Table_Zipcodes As New DataTable

        If rstemp Is Nothing Then Return -1

        ' we better move to the top
        rstemp.MoveFirst()

        ' if this is a large recordset we dont' have time to do
        ' every record, so lets skip some
        If recordCount > 50 Then
            bail = 50
            ' Samples are getCount + 1 records apart, because the stepping loops below start at 0.
            ' With 1,000 records, getCount is 51 and the step is 52.
            getCount = CInt(Math.Floor(recordCount * 0.05)) + 1
        Else
            bail = CInt(recordCount - 1)
            getCount = 1
        End If

        ' Both lookup tables are loaded whole, and the database is closed before scanning. Errors
        ' while loading fall outside the Try below and reach the caller.
        Using sadoDb As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using myAdapter As New OleDb.OleDbDataAdapter("SELECT * FROM Distinct_Prefered_City_Name", sadoDb.connection)
                myAdapter.Fill(Table_DistinctPreferedCity)
            End Using
            Using myAdapterZipcodes As New OleDb.OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", sadoDb.connection)
                myAdapterZipcodes.Fill(Table_Zipcodes)
            End Using
        End Using

        Try

            ' Look for city names without a zip code
            If zip = -1 Then

                ' loop through jumping but looking for a city
                For i = 1 To bail

                    ' Every field
                    For j = 0 To maxFields

                        If DBADO.IsColumnString(rstemp.Fields(j).Type) Then
                            strValue = FVSADODB(rstemp.Fields(j)).Trim()

                            ' find a field longer than 5
                            If Len(strValue) > 5 AndAlso Len(strValue) < 27 AndAlso
                               IsNumeric(Left(strValue, 1)) = False AndAlso IsNumeric(Right(strValue, 1)) = False Then
                                If Disregard_Cities_that_Sound_like_Names(strValue) = False Then
                                    ' Check the city
                                    If Table_DistinctPreferedCity.Select("Prefered_City='" & strValue.Replace("'", "''").ToUpper() & "'").Length > 0 Then
                                        Return j
                                    End If
                                End If
                            End If
                        End If
                    Next j

                    ' get the next record
                    For a = 0 To getCount
                        If rstemp.EOF = True Then Return -1
                        rstemp.MoveNext()
                    Next a
                Next i
            Else

                ' We know where the zip field is, so lets look for the city with it.
                For i = 1 To bail
                    ' Only the first five characters are used, so a ZIP+4 such as 12345-6789 is
                    ' looked up as 12345.
                    value = Left(FVSADODB(rstemp.Fields(zip)), 5)

                    ' is the zip relaly a zip at least 0
                    If IsZipcode(Table_Zipcodes, value) = True Then
                        ' An unknown ZIP gives an empty city, which is too short to ever match a
                        ' column.
                        value2 = GetCityFromZip(Table_DistinctPreferedCity, value).Trim.ToUpper
                        For j = 0 To maxFields
                            strValue = FVSADODB(rstemp.Fields(j)).Trim.ToUpper

                            ' find a field longer than 5
                            If strValue.Length >= 5 AndAlso strValue.Length <= 26 AndAlso
                               IsNumeric(strValue.Substring(0, 1)) = False AndAlso
                               IsNumeric(strValue.Substring(strValue.Length - 1, 1)) = False AndAlso
                               strValue = value2 Then Return j
                        Next j
                    End If

                    ' get the next record
                    For a = 0 To getCount
                        If rstemp.EOF = True Then Return -1
                        rstemp.MoveNext()
                    Next a
                Next i
            End If
        Catch ex As Exception

        Finally
            ' Errors during the scan are swallowed, and the function returns -1 after rewinding.
            rstemp.MoveFirst()
        End Try


        Return -1
    End Function

    Public Function FindUS_ZipCodes(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Integer, ByVal maxFields As Integer) As Integer
        If rstemp Is Nothing Then Return -1

        Try
            Dim location As Integer

            Using sacccess As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb",
                                        DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "PASSWORD_PLACEHOLDER")

                rstemp.MoveFirst()

                ' There are at most 100 samples: the first is the first record, and the rest are
                ' at random positions.
                If recordCount > 99 Then
                    location = 100
                Else
                    location = recordCount - 1
                End If

                ' Get some records 
                For i As Integer = 1 To location

                    ' Get every field
                    For j As Integer = 0 To maxFields

                        ' Is it null just skip it
                        If IsDBNull(rstemp.Fields(j).Value) = False Then

                            ' Check for text
                            If IsNumeric(Right(FVSADODB(rstemp.Fields(j)).Trim(), 1)) = True Then

                                ' Lets see if it is a zip
                                Dim rzipcode As String = Left(FVSADODB(rstemp.Fields(j)).Trim(), 5)

                                ' Is it this field really a zipcode, say it is
                                If IsNumeric(rzipcode) AndAlso rzipcode.Length = 5 Then

                                    ' OleDb binds parameters by position, not by name, and @fvalue
                                    ' is the only one. Each candidate field costs one query.
                                    Using sqlcmd As New OleDb.OleDbCommand("SELECT count(*) as cnt FROM Distinct_Zipcodes WHERE ZIP=@fvalue", sacccess.connection)
                                        sqlcmd.Parameters.Add("@fvalue", OleDb.OleDbType.VarWChar).Value = rzipcode

                                        Using dr As OleDb.OleDbDataReader = sqlcmd.ExecuteReader()
                                            If dr.Read() Then
                                                If FVI(dr, "cnt") > 0 Then Return j
                                            End If
                                        End Using
                                    End Using

                                End If
                            End If
                        End If
                    Next j

                    rstemp.MoveFirst()
                    ' Reusing location here does not change the number of samples, because the
                    ' upper bound of the For loop on i was read once when the loop began. From
                    ' here on, each sample starts at a random offset from the first record. CInt
                    ' rounds, so the offset stays between 0 and recordCount - 1.
                    location = CInt(Rnd() * (recordCount - 1))

                    For k As Integer = 0 To location - 1
                        rstemp.MoveNext()
                    Next k
                Next i
            End Using
        Catch ex As Exception
            Return -1

        Finally
            rstemp.MoveFirst()
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Returns the preferred city of the first row with this zip. It returns an empty string when
    ''' no row matches or the filter fails.
    ''' </summary>
    Private Function GetCityFromZip(ByRef Table_DistinctPreferedCityName As DataTable, ByVal zipcode As String) As String
        Dim row As DataRow()

        Try
            row = Table_DistinctPreferedCityName.Select("zip='" & zipcode.Trim().Replace("'", "''") & "'")
            If row.Length > 0 Then
                Return row(0)("Prefered_City").ToString.Trim()
            End If
        Catch ex As Exception
        End Try

        Return String.Empty
    End Function

    Public Function FindUS_Urb(ByRef rstemp As ADODB.Recordset, ByRef statecol As Integer, ByVal recordCount As Long, ByVal MaxFields As Integer) As Integer
        Dim i As Integer, j As Integer
        Dim bail As Integer
        Dim getCount As Integer

        ' Without a known state column, no urbanisation column is searched for.
        If statecol < 0 Then Return -1

        Try
            If rstemp Is Nothing Then Return -1

            ' we better move to the top
            rstemp.MoveFirst()

            ' if this is a large recordset we dont' have time to do
            ' every record, so lets skip some
            If recordCount > 50 Then
                bail = 50
                getCount = CInt(Math.Floor(recordCount * 0.05)) + 1
            Else
                bail = recordCount - 1
                getCount = 1
            End If

            ' bring back random urbs
            For i = 1 To bail

                ' if it is text
                For j = 0 To MaxFields
                    If rstemp.EOF = False Then
                        If IsDBNull(rstemp.Fields(j).Value) = False Then
                            If DBADO.IsColumnString(rstemp.Fields(j).Type) = True Then
                                ' The test is case-sensitive and runs on the untrimmed value, so
                                ' only text that starts exactly with URB counts.
                                If Left(FVSADODB(rstemp.Fields(j)), 3) = "URB" Then Return j
                            End If
                        End If
                    End If
                Next j

                ' get the next record
                For a As Integer = 0 To getCount
                    If rstemp.EOF = True Then Return -1
                    rstemp.MoveNext()
                Next a

            Next i
        Catch ex As Exception
            Return -1

        Finally
            If rstemp IsNot Nothing Then rstemp.MoveFirst()
        End Try

        Return -1
    End Function

    Public Function FindUS_Add1(ByRef rstemp As ADODB.Recordset, ByVal recordCount As Long, ByVal maxFields As Integer) As Integer
        Dim i As Integer, j As Integer
        Dim bail As Long
        Dim strt As String
        Dim num As Integer = 0

        Try
            If rstemp Is Nothing Then Return -1

            ' The cursor is rewound only if it is already at the end, so sampling starts from the
            ' current record.
            If rstemp.EOF Then rstemp.MoveFirst()

            ' if this is a large recordset we dont' have time to do
            ' every record, so lets skip some
            If recordCount > 50 Then
                bail = 50
            Else
                bail = recordCount - 1
            End If

            num = 0

            ' look at the first field and get the street
            For p As Long = 1 To bail
                For j = 0 To maxFields
                    ' did we ditch out of the recordset?
                    If rstemp.EOF = False Then
                        ' The EOF check above keeps this read from running past the last record.
                        strt = FVSADODB(rstemp.Fields(j)).Trim.ToUpper

                        ' did we dound an address1 ?
                        If strt.Length > 4 AndAlso GuessAddLine(strt) = True Then
                            ' Looks like we found an address line 1 field
                            Return j
                        End If
                    End If

                Next j

                'Change the way pick up a record into the region. Sometimes we got really bad data if we pick up only one
                'continous region for checking. So instead of picking up only first 50, we just look through every ~50th record - it covers much
                'bigger part of the EDD.
                num += 50
                ' The first pass always lands here, since num is then 50, so sampling jumps to a
                ' random record instead of stepping through one block. After that, num grows by 50
                ' on each pass and is the position of the next sample, stepped to from the first
                ' record. Once it passes recordCount - 1, a new random offset is drawn. An offset
                ' of zero samples the first record.
                If num = 50 OrElse num > recordCount - 1 Then
                    num = Floor((recordCount - 1) * Rnd())
                End If
                ' get the next record
                rstemp.MoveFirst()
                For i = 0 To num - 1
                    rstemp.MoveNext()
                Next i
            Next p
        Catch ex As Exception

        Finally
            If rstemp IsNot Nothing Then rstemp.MoveFirst()
        End Try

        Return -1
    End Function

End Module
