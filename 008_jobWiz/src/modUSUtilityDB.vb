' Helpers for the US postal data kept in Access databases under the US data path: they check an
' operator's city, state and zip entry, pad short zips, list zip prefixes and drop-ship entry
' points, and report the date ranges of the correction and sort databases. Each lookup opens its
' own read-only DBOLE connection in a Using block, builds its SQL by string concatenation and
' closes before returning, so no connection is shared between calls. The correction-date helpers
' first call ReadUSCorrectionDBDate and then read the module-level USLookupDBPresent, usCorDBDate
' and usCorValidToDate, so that refresh must come before the check. The validation routine asks
' the user through message boxes and returns False as soon as a check fails or the operator
' declines.
Option Explicit On
Imports jobWiz.Common
Imports jobWiz.Common.JCODBNAMES
Imports jobWiz.Common.usjcokeys
Imports jobWiz.frmMain
Imports jobWiz.JWiz_modDB
Imports jobWiz.JWiz_modOCX

Module modUSUtilityDB
    ''' <summary>
    ''' One comma-separated string with no spaces between names, and each name keeps its .TXT
    ''' extension.
    ''' </summary>
    Public Const CERTIFIED_US_SORTS As String = "021.TXT,101.TXT,102.TXT,103.TXT,104.TXT,105.TXT,106.TXT,108.TXT,204.TXT,205.TXT,211.TXT,301.TXT,302.TXT,303.TXT,306.TXT,307.TXT,317.TXT,304.TXT,322.TXT"

    'Used for the USVR Report.
    Public Const USVR_ZIP4Coded As String = "Total Records ZIP+4 Coded"
    Public Const USVR_ZIP4From As String = "ZIP+4 Valid From Date"
    Public Const USVR_ZIP4To As String = "ZIP+4 Valid To Date"
    Public Const USVR_ELOTCoded As String = "Total eLot Coded"
    Public Const USVR_DPBCCoded As String = "Total DPBC Coded"
    Public Const USVR_DPBCFrom As String = "DPBC Valid From Date"
    Public Const USVR_DPBCTo As String = "DPBC Valid To Date"
    Public Const USVR_5DigitCoded As String = "Total Records 5-Digit Coded"
    Public Const USVR_5DigitFrom As String = "5-Digit Valid From Date"
    Public Const USVR_5DigitTo As String = "5-Digit Valid To Date"
    Public Const USVR_5CRCoded As String = "Total Records Carrier Route Coded"
    Public Const USVR_5CRFrom As String = "Carrier Route Valid From Date"
    Public Const USVR_5CRTo As String = "Carrier Route Valid To Date"
    Public Const USVR_5eLotCoded As String = "Total Records eLot Coded"
    Public Const USVR_5eLotFrom As String = "Carrier Route Valid From Date"
    Public Const USVR_5eLotTo As String = "Carrier Route Valid To Date"
    Public Const USVR_HighRiseDefault As String = "Total High-rise Default"
    Public Const USVR_HighRiseExact As String = "Total High-rise Exact"
    Public Const USVR_RRDefault As String = "Total Rural Route Default"
    Public Const USVR_RRExact As String = "Total Rural Route Exact"
    Public Const USVR_LACS As String = "Total LACS"
    Public Const USVR_EWS As String = "Total EWS"
    Public Const USVR_DPV As String = "Total DPV"
    Public Const USVR_RDI As String = "Total RDI"
    Public Const USVR_SUITE As String = "Total SUITE"
    ' *******************************************************************************
    ' *  Insert a Value into a File Header Line
    ' *
    ' *  start = Position in Line where next insert should start.
    ' *******************************************************************************
    Public Sub InsertHeaderField(ByRef Line As String, ByVal data As String, ByRef start As Short, ByRef Length As Short)

        ' Lengthens the line to cover the whole field first, so the slicing below always finds
        ' text up to start + Length.
        Line = SpacePad(Line, start + Length)
        ' start is 1-based and the field is overwritten, not inserted; with start 5, Length 3 and
        ' data "AB", characters 1-4 are kept, "AB " is written, and the rest continues from
        ' position 8. Data longer than Length is cut, and start is not advanced here, so the
        ' caller must move it to the next field.
        Line = Left(Line, start - 1) & Left(data & Space(Length), Length) & Mid(Line, start + Length)

    End Sub

    'Used for USPS correction. Will make zip 5 digits.
    Public Sub MakeZIP5Digits(ByRef db As DBOLE, ByRef tableName As String, ByRef colName As String)
        Dim oleStr As String

        ' Only values of length 4 or 3 are padded, for example "1234" becomes "01234" and "501"
        ' becomes "00501"; values of other lengths are left as they are. The column must be text
        ' for the '+' concatenation and len() to behave this way.
        oleStr = "UPDATE " & tableName & " SET " & colName & " ='0' +" & colName & " WHERE len(" & colName & ") = 4"
        db.Execute(oleStr)

        oleStr = "UPDATE " & tableName & " SET " & colName & " ='00' +" & colName & " WHERE len(" & colName & ") = 3"
        db.Execute(oleStr)
    End Sub

    ''' <summary>
    ''' Builds one string of tokens for all state and three-digit zip prefix pairs, each made of the
    ''' state abbreviation followed by the prefix, such as "|NY100|NY101|".
    ''' </summary>
    Public Function GetAllValidStateAndThreeDigitZips() As String
        Dim str As String
        Dim validStateList As String

        Using db As New DBOLE(GetUSDataCurrentPath() & "\" & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            str = "SELECT distinct left(Zipcode,3) as zips, State_Abbrev FROM Detail_Records"
            Dim tempData As DataTable = db.GetDataTable(str)
            ' The leading bar, plus the bar after each token, puts delimiters on both sides of
            ' every token, so a caller can search for a whole "|" & state & prefix & "|" match.
            validStateList = "|"
            For i As Integer = 0 To tempData.Rows.Count - 1 Step 1
                ' DataTable column lookup ignores case, so "Zips" finds the column aliased as zips
                ' in the query.
                validStateList = validStateList & tempData.Rows(i).Item("State_Abbrev") & tempData.Rows(i).Item("Zips") & "|"
                ' Keeps the UI responsive while a long distinct list is concatenated.
                Application.DoEvents()
            Next
        End Using

        Return validStateList
    End Function

    ''' <summary>
    ''' Only the DBMC facility type runs a lookup; SCF, DDU and any other type, and any non-numeric
    ''' zip, return an empty string. The result is a comma list of single-quoted zips, such as
    ''' "'12345','12346'".
    ''' </summary>
    Public Function GetValidEntryPointZips(ByRef zip As String, ByRef FacilityType As String) As String
        Dim tempData As DataTable
        Dim ReturnedList As String = ""
        Dim str As String


        ' Both parameters are ByRef, so the caller's variables come back trimmed, and the facility
        ' type comes back upper-cased.
        FacilityType = FacilityType.Trim.ToUpper
        zip = zip.Trim

        'First check if zipcode is numeric
        If Not IsNumeric(zip) Then Return ReturnedList

        Select Case FacilityType.Trim.ToUpper
            Case "DBMC"
                Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                    ' Matches L601 rows whose label_zip shares the first three digits of the
                    ' entered zip, and returns their zip column.
                    str = "SELECT DISTINCT zip FROM L601 WHERE left(label_zip,3) = '" & Left(zip, 3) & "'"
                    tempData = db.GetDataTable(str)

                    ReturnedList = ""
                    For Each dataLine As DataRow In tempData.Rows
                        ReturnedList = ReturnedList & "'" & dataLine.Item("zip") & "',"
                    Next
                    ' Drops the comma left after the last item; with no rows the list stays empty.
                    If Right(ReturnedList, 1) = "," Then
                        ReturnedList = Left(ReturnedList, ReturnedList.Length - 1)
                    End If
                End Using
            Case "SCF"
            Case "DDU"
            Case Else
        End Select

        Return ReturnedList
    End Function
    ''' <summary>
    ''' Tries an exact match on the city column first and only then on Prefered_City; because both
    ''' queries sort by zip, the lowest matching zip is returned, and "" when neither matches.
    ''' Single quotes are doubled so names such as O'Fallon stay valid SQL.
    ''' </summary>
    Private Function LookUpCityZips(ByRef city As String, ByRef state As String) As String
        Using db As New DBOLE(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            Dim zTable As DataTable
            zTable = db.GetDataTable("SELECT city, Prefered_City, State, Zip FROM Prefered_City_Name WHERE state = '" & Replace(state, "'", "''") & "' and city='" & Replace(city, "'", "''") & "' order by zip")
            If zTable.Rows.Count > 0 Then
                Return zTable.Rows(0).Item("zip")
            End If
            zTable = db.GetDataTable("SELECT city, Prefered_City, State, Zip FROM Prefered_City_Name WHERE state = '" & Replace(state, "'", "''") & "' and Prefered_City='" & Replace(city, "'", "''") & "' order by zip")
            If zTable.Rows.Count > 0 Then
                Return zTable.Rows(0).Item("zip")
            End If
        End Using
        Return ""
    End Function
    ''' <summary>
    ''' Checks run in a fixed order: optional zip lookup, numeric zip, zip length and padding, state
    ''' length, city presence, then city and state against the zip's rows. All three arguments are
    ''' ByRef, so trimming, the padded zip and the upper-cased city and state flow back to the
    ''' caller.
    ''' </summary>
    Public Function ValidateCityStateZip(ByRef city As String, ByRef state As String, ByRef zip As String) As Boolean


        Dim tTable As DataTable
        Dim i As Object
        Dim acceptableCityName As String
        Dim acceptableStateName As String
        Dim checkCityState As Boolean = False

        state = Trim(state)
        city = Trim(city)
        zip = Trim(zip)

        ' A lookup is offered only when the zip is blank and both city and state are given; if it
        ' finds nothing, zip stays "" and fails the numeric check below.
        If zip = "" And state <> "" And city <> "" Then
            If MsgBox(Lt("The zip code is blank would you like iAddress to look it up?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") = DialogResult.Yes Then
                zip = LookUpCityZips(city, state)
            End If
        End If
        'Validate A Zipcode was entered and it is numeric.
        If Not IsNumeric(zip) Then
            MsgBox(Lt("Zipcode must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            Return False
        End If

        ' A blank zip never reaches this point because it fails IsNumeric; a three-digit "501"
        ' that the operator accepts becomes "00501", and a four-digit "1234" becomes "01234".
        Select Case zip.Length
            Case 5
                'this is acceptable zip length. Do nothing.
            Case Is > 5
                MsgBox(Lt("The zip Code must be at most 5 digits"), MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            Case Is < 3
                MsgBox(Lt("The zip Code must be between 3 and 5 digits"), MsgBoxStyle.OkOnly, "iAddress™")
                Return False
            Case 3
                If MsgBox(Lt("You entered a 3 digit zipcode do you want it to be taken as 00") & zip & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") = DialogResult.No Then
                    Return False
                End If
                zip = "00" & zip
            Case 4
                If MsgBox(Lt("You entered a 4 digit zipcode do you want it to be taken as 0") & zip & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") = DialogResult.No Then
                    Return False
                End If
                zip = "0" & zip
        End Select

        '--- Check the State Code
        If state.Trim.Length <> 2 Then
            MsgBox(Lt("Please use the two letter abbreviation for the state."), MsgBoxStyle.OkOnly, "iAddress™")
            Return False
        End If

        '--- Check the city name was entered.
        If String.IsNullOrWhiteSpace(city) Then
            MsgBox(Lt("Please provide a city of orgin."), MsgBoxStyle.OkOnly, "iAddress™")
            Return False
        End If

        ' All rows for the now five-digit zip; the same table serves both the city and the state
        ' checks.
        Using db As DBOLE = New DBOLE(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            tTable = db.GetDataTable("SELECT city, Prefered_City, State FROM Prefered_City_Name WHERE zip = '" & zip & "'")
        End Using

        'Check the city name against the cities of the zipcode.
        i = 0
        ' Both sides are upper-cased, so the match ignores case and may hit either the city or the
        ' preferred city name; if the zip has no rows the loop never runs and the operator is
        ' asked.
        Do While i < tTable.Rows.Count
            acceptableCityName = tTable.Rows(i).Item("city").ToString.ToUpper
            Dim prefCity As String = tTable.Rows(i)("Prefered_City").ToString.ToUpper
            city = city.ToUpper
            If acceptableCityName.Equals(city) OrElse prefCity.Equals(city) Then
                checkCityState = True
                Exit Do
            Else
                checkCityState = False
            End If
            i = i + 1
        Loop
        If Not checkCityState Then
            If MsgBox(Lt("The city entered does not correspond to a vaild city name for the zipcode given. ") & Environment.NewLine &
                      Lt("Do you want to use this city name anyway?"), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), Lt("Invalid City")) = DialogResult.No Then
                Return False
            Else
                ' This value is overwritten by the state loop below, which sets the flag again
                ' from its own result.
                checkCityState = True
            End If
        End If

        'Check the state name against the states of the zipcode.
        i = 0
        ' State is compared with the state on any row for the zip, again ignoring case.
        Do While i < tTable.Rows.Count
            acceptableStateName = tTable.Rows(i).Item("state").ToString.ToUpper
            state = state.ToUpper
            If state.Equals(acceptableStateName) Then
                checkCityState = True
                Exit Do
            Else
                checkCityState = False
            End If
            i = i + 1
        Loop
        If Not checkCityState Then
            If MsgBox(Lt("The state entered does not correspond to a vaild state name for the zipcode given. ") & Environment.NewLine &
                      Lt("Do you want to use this state name anyway?"), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), Lt("Invalid State")) = DialogResult.No Then
                Return False
            Else
                checkCityState = True
            End If
        End If


        ' Every failing path has already returned False, so reaching this line means the result is
        ' True.
        Return checkCityState
    End Function

    ''' <summary>
    ''' Returns "start To end" in short date form, or an empty string when the correction database
    ''' is absent.
    ''' </summary>
    Public Function SetUSDatabaseDate() As String

        'First read the database again to make sure Date is pulled from the database
        ReadUSCorrectionDBDate()

        If USLookupDBPresent = True Then

            ' The date values come from the shared fields that ReadUSCorrectionDBDate just
            ' refreshed.
            Return FormatDateTime(usCorDBDate, DateFormat.ShortDate) & Space(1) & Lt("To") & Space(1) & FormatDateTime(usCorValidToDate, DateFormat.ShortDate)

        Else
            Return String.Empty
        End If

    End Function
    ''' <summary>
    ''' Same refresh-then-check sequence as SetUSDatabaseDate, returning only the start date.
    ''' </summary>
    Public Function GetUSDatabaseStartDate() As String

        'First read the database again to make sure Date is pulled from the database
        ReadUSCorrectionDBDate()

        If USLookupDBPresent = True Then

            Return FormatDateTime(usCorDBDate, DateFormat.ShortDate)

        Else
            Return String.Empty
        End If

    End Function
    ''' <summary>
    ''' Same sequence, with the start date in the text form that GetStandardDateTextFromDate
    ''' produces.
    ''' </summary>
    Public Function GetUSDatabaseStandardStartDate() As String

        'First read the database again to make sure Date is pulled from the database
        ReadUSCorrectionDBDate()

        If USLookupDBPresent = True Then
            Return GetStandardDateTextFromDate(usCorDBDate)
        Else
            Return String.Empty
        End If

    End Function
    ''' <summary>
    ''' Same sequence, with the valid-to date in the text form that GetStandardDateTextFromDate
    ''' produces.
    ''' </summary>
    Public Function GetUSDatabaseStandardEndDate() As String

        'First read the database again to make sure Date is pulled from the database
        ReadUSCorrectionDBDate()

        If USLookupDBPresent = True Then
            Return GetStandardDateTextFromDate(usCorValidToDate)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Only sets the shared USSortDBPresent flag; the file is not opened.
    ''' </summary>
    Public Sub CheckUSSortDB()

        'check to see the pave.mdb file is there
        USSortDBPresent = System.IO.File.Exists(GetUSDataCurrentPath() & "\" & "pave.mdb")


    End Sub
    ''' <summary>
    ''' Returns True only when pave.mdb exists and dateVerify has a first row. A missing file, an
    ''' empty table or any exception returns False.
    ''' </summary>
    Public Function ReadUSSortDBDate() As Boolean

        Try

            'connect to Database and read the Date
            If My.Computer.FileSystem.FileExists(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb") = False Then
                ' Leaves the Try block and falls through to the final Return False.
                Exit Try
            End If

            Using dbCheck As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Using tempCom As New OleDb.OleDbCommand("SELECT * FROM dateVerify", dbCheck.connection)
                    Using tempReader As OleDb.OleDbDataReader = tempCom.ExecuteReader()

                        'start reading the database
                        If tempReader.Read Then

                            'Get the usSORT database Date Information
                            LLStartDate = FVS(tempReader, "BeginDate")
                            ' Only the first dateVerify row is read; any further rows are ignored.
                            LLEndDate = FVS(tempReader, "EndDate")

                            Return (True)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Exception

        End Try
        Return False
    End Function

    Public Sub CreateUSDatesFile()

        ' Overwrites the file next to the application with start date, tab, end date; when the
        ' correction database is absent both parts are empty and the file holds just a tab.
        IO.File.WriteAllText(AddDirSep(My.Application.Info.DirectoryPath) & Le("USDATE.tab"), GetUSDatabaseStandardStartDate() & vbTab & GetUSDatabaseStandardEndDate)

    End Sub
    ''' <summary>
    ''' Returns the dateVerify range as "start end" in standard date text when the mailing date
    ''' falls within it or isPaveSort is set, and an empty string otherwise or on any error.
    ''' </summary>
    Public Function CheckPaveDates(ByRef mdo As EFileOptions, ByRef isPaveSort As Boolean, ByRef mailingDate As Date, Optional forceUSDataPath As String = "") As String

        'Date Check is perfomed on the origin date versus the PAVE Sort date.
        'User will have the option to not check in cases where a single list is being processed.
        'In the case where multiple origin files are being processed, the date check will not be skipped.
        ' Leave the sort as is and ensure correct Origin date file is selected for each origin file before accepting.

        Dim pStartDate As Date
        Dim pEndDate As Date

        Try


            ' An explicit data path takes precedence; a blank one falls back to the current US
            ' data path.
            If String.IsNullOrWhiteSpace(forceUSDataPath) Then
                forceUSDataPath = GetUSDataCurrentPath()
            End If

            Using USDB As DBOLE = New DBOLE(AddDirSep(forceUSDataPath) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)

                'Check for file when file is selected or bank is changed.
                If Not USDB.DoesTableExist("dateVerify") Then

                    'USSorts File should always be present when necessary. Do not bug operator
                    If isPaveSort Then
                        'This also initializes the minimum start date, it can process bin 1 data.
                        Return "1985-01-01 2999-12-31"

                    Else
                        Return String.Empty
                    End If

                End If

                'Determine the start and end date effective for the origin data.
                Using tCon As New OleDb.OleDbCommand("select * from DateVerify", USDB.connection)

                    Using tempReader As OleDb.OleDbDataReader = tCon.ExecuteReader()

                        If tempReader.Read Then

                            'Get the usSORT database Date Information
                            pStartDate = FVDate(tempReader, "beginDate")
                            pEndDate = FVDate(tempReader, "endDate")

                            ' mdo may be Nothing; when given, its start date is set even if the
                            ' mailing date check below fails.
                            If mdo IsNot Nothing Then
                                'Set startdateOfDateRangeUsed
                                mdo.DelStatDate = pStartDate
                            End If

                            'Check to see if one or both dates is outside the sort date range
                            If DateDiff(DateInterval.Day, pStartDate, mailingDate) >= 0 And DateDiff(DateInterval.Day, pEndDate, mailingDate) <= 0 Or isPaveSort Then

                                If isPaveSort Then
                                    ' A pave sort always returns the range, and always logs this
                                    ' warning, even when the dates would also have passed.
                                    LogIt(Lt("Label lists in TEST MODE, sort is invalid for mailing."), 2, False, False)
                                End If

                                Return SetStandardDate(pStartDate) & Space(1) & SetStandardDate(pEndDate)

                            End If

                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            ' Errors are only logged, and control falls through to the empty-string return.
            LogIt(Err.Description, 2, False, False)
        End Try

        Return String.Empty
    End Function
    ''' <summary>
    ''' Keeps only the characters that IsNumeric accepts one at a time, so "AB123" becomes "123";
    ''' input with no digits gives "".
    ''' </summary>
    Private Function CondenseZipcode(ByRef zip As String) As String
        Dim index As Short
        Dim numZip As String = ""


        For index = 1 To Len(zip)

            If IsNumeric(Mid(zip, index, 1)) Then

                numZip = numZip & Mid(zip, index, 1)

            End If

        Next

        Return numZip


    End Function

    Public Function IsValidDestinationEntry(ByRef zipcode As String, ByRef mailClass As Short, ByRef doCR As Boolean) As List(Of String)
        'Connects to the database and returns the entry locations whose zipcode starts with the entered zipcode
        'and that serve the given mailclass. Returns Nothing if there are none to look up.

        Dim condensedZipcode As String
        Dim SQL As String = ""
        ' Uses forceUSDataPath when it is set and otherwise the current US data path.
        Dim pathToPaveDb As String = AddDirSep(If(Not String.IsNullOrWhiteSpace(forceUSDataPath), forceUSDataPath, GetUSDataCurrentPath))
        Dim ssl As New List(Of String)

        condensedZipcode = CondenseZipcode(zipcode)

        ' Input without digits returns Nothing before any database is opened.
        If condensedZipcode.Length = 0 Then
            Return Nothing
        End If

        Try

            Using usDB As DBOLE = New DBOLE(pathToPaveDb & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, , "<PAVE_DB_PASSWORD>")

                'First check if table is present
                If Not usDB.DoesTableExist("DROP_SHIP_ADDRESS") Then
                    Return Nothing
                End If

                If Not usDB.DoesFieldExist("DROP_SHIP_ADDRESS", "locale") Then
                    Return Nothing
                End If

                ' Prefix match on as many leading characters as the condensed zip has, so "123"
                ' matches every zip that begins with 123.
                SQL = "SELECT * FROM DROP_SHIP_ADDRESS WHERE MID(zip,1," & Len(condensedZipcode) & ") = '" & condensedZipcode & "'"

                ' Classes 101 and 103 take codes B, S and D, classes 100, 102 and 111 take A, S
                ' and D, and any other class returns Nothing without running the query.
                Select Case mailClass
                    Case 101
                        SQL = SQL & " AND code in ('B','S','D')"
                    Case 103
                        SQL = SQL & " AND code in ('B','S','D')"
                    Case 102
                        SQL = SQL & " AND code in ('A','S','D')"
                    Case 100, 111
                        SQL = SQL & " AND code in ('A','S','D')"
                    Case Else
                        Return Nothing
                End Select

                Using oCmd As New OleDb.OleDbCommand(SQL, usDB.connection)
                    Using oReader As OleDb.OleDbDataReader = oCmd.ExecuteReader
                        Do While oReader.Read()
                            ' Each entry is eleven fields joined by "|" in this fixed order, so
                            ' callers split on the bar and read fields by position.
                            ssl.Add(FVS(oReader, "code") & "|" & FVS(oReader, "name") & "|" & FVS(oReader, "address") & "|" & FVS(oReader, "city") & "|" & FVS(oReader, "state") & "|" & FVS(oReader, "zip") & "|" & FVS(oReader, "dropPhone") & "|" & FVS(oReader, "logPhone") & "|" & FVS(oReader, "commPhone") & "|" & FVS(oReader, "Aux") & "|" & FVS(oReader, "locale"))
                        Loop
                    End Using
                End Using

            End Using
            ' An empty list, not Nothing, means the query ran but no entry point matched.
            Return ssl
        Catch ex As Exception
            ' Any failure, including failing to open the database, gives Nothing, the same result
            ' as a missing table or field.
            Return Nothing
        End Try
    End Function

End Module
