' Wraps US postal reference data held in Access databases (CityState.mdb and pave.mdb under the US
' data path), opened read-only through DBOLE, for ZIP padding, interactive city/state/ZIP checks,
' entry-point and drop-ship lookups, and database validity dates. The correction-date getters each
' call ReadUSCorrectionDBDate first and then read the shared usCorDBDate, usCorValidToDate and
' USLookupDBPresent, so every call reflects the current files. ReadUSSortDBDate and CheckPaveDates
' read the dateVerify table in pave.mdb instead. Most failures are absorbed and surface as False,
' an empty string or Nothing rather than as exceptions. Option Compare Text makes plain = string
' comparisons in this module case-insensitive, but String.Equals calls stay case-sensitive.
Option Compare Text

Module modUSUtilityDB

#Region " Public Constants "

    ''' <summary>
    ''' Kept as one comma-separated string rather than an array, so any membership test works on the
    ''' text.
    ''' </summary>
    Public Const CERTIFIED_US_SORTS = "021.TXT,101.TXT,102.TXT,103.TXT,104.TXT,105.TXT,106.TXT,108.TXT,204.TXT,205.TXT,211.TXT,301.TXT,302.TXT,303.TXT,306.TXT,307.TXT,317.TXT,304.TXT,322.TXT"
    ''' <summary>
    ''' Fixed label texts; the eLot From/To pair below carries the same text as the carrier route
    ''' From/To pair.
    ''' </summary>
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

#End Region 'Public Constants

    ''' <summary>
    ''' Overwrites a fixed-width field at 1-based column start, padding data with spaces or
    ''' truncating it to Length. For example, Line "ABCDEFGH" with data "xy", start 3 and Length 4
    ''' becomes "AB" &amp; "xy  " &amp; "GH" = "ABxy  GH". SpacePad is called with start + Length
    ''' first so that Left and Mid$ have room to cut. start and Length are ByRef but are not
    ''' changed.
    ''' </summary>
    Public Sub InsertHeaderField(ByRef Line As String, data As String, ByRef start As Short, ByRef Length As Short)
        Line = SpacePad(Line, start + Length)
        Line = Left(Line, start - 1) & Left((data & Space(Length)), Length) & Mid$(Line, start + Length)
    End Sub

    ''' <summary>
    ''' Restores leading zeros in a text ZIP column: "2134" gets one zero to become "02134" and
    ''' "501" gets two to become "00501". Values of any other length are left alone. The statements
    ''' use Access "+" string concatenation, and the table and column names go into the SQL
    ''' unquoted.
    ''' </summary>
    Public Sub MakeZIP5Digits(ByRef db As DBOLE, ByRef tableName As String, ByRef colName As String)

        Dim strSQL As String = "UPDATE " & tableName & " SET " & colName & " ='0' +" & colName & " WHERE len(" & colName & ") = 4"
        db.Execute(strSQL)
        strSQL = "UPDATE " & tableName & " SET " & colName & " ='00' +" & colName & " WHERE len(" & colName & ") = 3"
        db.Execute(strSQL)

    End Sub

    ''' <summary>
    ''' Returns one pipe-delimited string that begins and ends with "|", each entry being a state
    ''' abbreviation followed by a three-digit ZIP prefix, such as "|NY100|NJ070|". A caller can
    ''' then test a pair by searching for "|" &amp; state &amp; zip3 &amp; "|". An empty table
    ''' yields just "|".
    ''' </summary>
    Public Function GetAllValidStateAndThreeDigitZips() As String

        Dim strSQL As String
        Dim dt As DataTable
        Dim rtn As String
        Using db As New DBOLE(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False)
            strSQL = "SELECT distinct left(Zipcode,3) as zips, State_Abbrev FROM Detail_Records"
            dt = db.GetDataTable(strSQL)

            rtn = "|"
            For i As Integer = 0 To dt.Rows.Count - 1
                rtn &= dt.Rows(i).Item("State_Abbrev") & dt.Rows(i).Item("Zips") & "|"
                ' Keeps the UI responsive while a long result set is concatenated.
                Application.DoEvents()
            Next
        End Using


        Return rtn

    End Function

    ''' <summary>
    ''' Yields a comma-separated list of quoted ZIPs such as "'12345','12346'", ready for an SQL IN
    ''' clause. Only a numeric zip with FacilityType DBMC produces a list; SCF, DDU and anything
    ''' else fall through to "". Both arguments are ByRef, so the caller gets them back trimmed,
    ''' with FacilityType uppercased.
    ''' </summary>
    Public Function GetValidEntryPointZips(ByRef zip As String, ByRef FacilityType As String) As String

        GetValidEntryPointZips = ""
        FacilityType = FacilityType.Trim.ToUpper
        zip = zip.Trim

        'FacilityType Options DBMC, SCF, DDU, or Destination Entry if anything else return blank
        Select Case True

            Case IsNumeric(zip)

                Dim strSql As String
                Dim dt As DataTable

                Select Case FacilityType.Trim.ToUpper
                    Case "DBMC"

                        'Use Mail proc database for DBMC's
                        Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False)

                            'SCF Northern VA (2201 2351 2563 2564)
                            'SCF Capital District (2001 2152)
                            'SCF Baltimore (2101 2191)
                            'SCF Atlanta (3010 3371 3390 3031)
                            'DDU Naples Fl (3945 3605 3255 3722)
                            strSql = "SELECT DISTINCT zip FROM L601 WHERE left(label_zip,3) = '" & Left$(zip, 3) & "'"
                            ' Matches on the first three characters of label_zip against the first
                            ' three of the input zip.
                            dt = db.GetDataTable(strSql)

                            GetValidEntryPointZips = ""
                            For Each dr As DataRow In dt.Rows
                                GetValidEntryPointZips &= "'" & dr.Item("zip") & "',"
                            Next

                            ' Drops the trailing comma left by the loop; when no rows were found
                            ' the result stays "".
                            If Right$(GetValidEntryPointZips, 1) = "," Then GetValidEntryPointZips = Left(GetValidEntryPointZips, GetValidEntryPointZips.Length - 1)


                        End Using

                    Case "SCF"

                    Case "DDU"

                End Select

        End Select

    End Function

    ''' <summary>
    ''' Tries an exact city name first, then the preferred city name, and returns the lowest ZIP of
    ''' the first query that finds rows, or "" when neither does. Single quotes are doubled so names
    ''' like O'Fallon keep the SQL literal intact.
    ''' </summary>
    Private Function LookUpCityZips(ByRef city As String, ByRef state As String) As String

        Using db As New DBOLE(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            Dim dt As DataTable = db.GetDataTable("SELECT city, Prefered_City, State, Zip FROM Prefered_City_Name WHERE state = '" & Replace(state, "'", "''") & "' and city='" & Replace(city, "'", "''") & "' order by zip")

            If dt.Rows.Count > 0 Then Return CStr(dt.Rows(0).Item("zip"))

            dt = db.GetDataTable("SELECT city, Prefered_City, State, Zip FROM Prefered_City_Name WHERE state = '" & Replace(state, "'", "''") & "' and Prefered_City='" & Replace(city, "'", "''") & "' order by zip")
            If dt.Rows.Count > 0 Then Return CStr(dt.Rows(0).Item("zip"))
        End Using

        Return ""

    End Function

    ''' <summary>
    ''' Normalises and checks a city/state/ZIP triple, asking the user through message boxes.
    ''' Because the arguments are ByRef, the caller receives the trimmed values, any looked-up or
    ''' zero-padded zip, and an uppercased city and state. The result is False on any rejection or
    ''' refusal and True otherwise.
    ''' </summary>
    Public Function ValidateCityStateZip(ByRef city As String, ByRef state As String, ByRef zip As String) As Boolean

        Dim tmpState As String
        Dim tmpCity1 As String
        Dim tmpCity2 As String
        Dim i As Object
        Dim dt As DataTable
        Dim valid As Boolean = False
        state = Trim$(state)
        city = Trim$(city)
        zip = Trim$(zip)
        ' The lookup is offered only when zip is blank and both city and state are given. If the
        ' user declines or nothing is found, zip stays "" and fails the numeric check that
        ' follows.
        If zip = "" And state <> "" And city <> "" Then
            If MsgBox(Lt("The zip code is blank would you like iAddress to look it up?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.Yes Then
                zip = LookUpCityZips(city, state)
            End If
        End If

        'Convert zip to numeric and truncate city&state
        If Not IsNumeric(zip) Then
            MsgBox(Lt("Zipcode must be numeric"), , "iAddress™")
            Return False
        End If

        ' Exactly 5 is accepted as is, more than 5 or fewer than 3 is rejected, and 3 or 4 digits
        ' may be padded after confirmation. A 9-digit ZIP+4 without a dash is therefore rejected
        ' as too long.
        Select Case zip.Length

            Case 5 'Zipcode base requirement

            Case Is > 5
                'Invalid at Edit entry
                MsgBox(Lt("The zip Code must be at most 5 digits"), , "iAddress™")
                Return False

            Case Is < 3
                'Invalid at Edit entry
                MsgBox(Lt("The zip Code must be between 3 and 5 digits"), , "iAddress™")
                Return False

            Case 3 'State this is wrong and give them option continue

                If MsgBox(Lt("You entered a 3 digit zipcode do you want it to be taken as 00") & zip & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.No Then
                    Return False
                End If
                ' The prompt shows the unpadded value; "501" becomes "00501".
                zip = "00" & zip

            Case 4 'State this is wrong and give them option continue

                If MsgBox(Lt("You entered a 4 digit zipcode do you want it to be taken as 0") & zip & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.No Then
                    Return False
                End If
                zip = "0" & zip

        End Select

        'Make sure they used the 2letter abbreviation for the state.
        If state.Trim.Length <> 2 Then
            MsgBox(Lt("Please use the two letter abbreviation for the state."), , "iAddress™")
            Return False
        End If
        'Make sure the city is populated
        If String.IsNullOrWhiteSpace(city) Then
            MsgBox(Lt("Please provide a city of orgin."), , "iAddress™")
            Return False
        End If


        Using db As New DBOLE(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            ' The DataTable stays usable after the connection is disposed, because it is filled
            ' before the Using block ends.
            dt = db.GetDataTable("SELECT city, Prefered_City, State FROM Prefered_City_Name WHERE zip = '" & zip & "'")
        End Using

        ' String.Equals is ordinal and ignores Option Compare Text, hence the uppercasing on both
        ' sides. A match on either the city or the preferred city of any row for the zip counts.
        ' If the zip has no rows, valid stays False and the user is asked to override.
        For i = 0 To dt.Rows.Count - 1
            tmpCity1 = dt.Rows(CInt(i)).Item("city").ToString.ToUpper
            tmpCity2 = dt.Rows(CInt(i)).Item("Prefered_City").ToString.ToUpper
            city = city.ToUpper
            If tmpCity1.Equals(city) OrElse tmpCity2.Equals(city) Then
                valid = True
                Exit For
            Else
                valid = False
            End If
        Next

        If Not valid Then
            If MsgBox(Lt("The city entered does not correspond to a vaild city name for the zipcode given. ") & Environment.NewLine & Lt("Do you want to use this city name anyway?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Invalid City")) = MsgBoxResult.No Then
                Return False
            Else
                valid = True
            End If
        End If

        ' valid is reset by this loop, so a city override above does not carry over to the state
        ' check. With no rows the user is prompted again.
        For i = 0 To dt.Rows.Count - 1
            tmpState = dt.Rows(CInt(i)).Item("state").ToString.ToUpper
            state = state.ToUpper
            If state.Equals(tmpState) Then
                valid = True
                Exit For
            Else
                valid = False
            End If
        Next

        If Not valid Then
            If MsgBox(Lt("The state entered does not correspond to a vaild state name for the zipcode given. ") & Environment.NewLine & Lt("Do you want to use this state name anyway?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Lt("Invalid State")) = MsgBoxResult.No Then
                Return False
            Else
                valid = True
            End If
        End If

        ' Any path that reaches here has valid True, since every False case has already returned.
        Return valid

    End Function

    ''' <summary>
    ''' Gives "start To end" in short-date form, such as "1/1/2024 To 3/31/2024" depending on
    ''' locale, or an empty string when the lookup database is absent.
    ''' </summary>
    Public Function SetUSDatabaseDate() As String

        ReadUSCorrectionDBDate()
        If USLookupDBPresent Then
            Return FormatDateTime(usCorDBDate, DateFormat.ShortDate) & Space(1) & Lt("To") & Space(1) & FormatDateTime(usCorValidToDate, DateFormat.ShortDate)
        Else
            Return String.Empty
        End If

    End Function

    Public Function GetUSDatabaseStartDate() As String

        ReadUSCorrectionDBDate()
        If USLookupDBPresent Then
            Return FormatDateTime(usCorDBDate, DateFormat.ShortDate)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Same gate as above, but formats through GetStandardDateTextFromDate instead of the short
    ''' date.
    ''' </summary>
    Public Function GetUSDatabaseStandardStartDate() As String

        ReadUSCorrectionDBDate()
        If USLookupDBPresent Then
            Return GetStandardDateTextFromDate(usCorDBDate)
        Else
            Return String.Empty
        End If

    End Function

    Public Function GetUSDatabaseStandardEndDate() As String

        ReadUSCorrectionDBDate()
        If USLookupDBPresent Then
            Return GetStandardDateTextFromDate(usCorValidToDate)
        Else
            Return String.Empty
        End If

    End Function

    Public Sub CheckUSSortDB()

        ' Only checks that the file exists; it does not open it.
        USSortDBPresent = IO.File.Exists(GetUSDataCurrentPath() & "\pave.mdb")

    End Sub

    ''' <summary>
    ''' Loads the first dateVerify row into the shared LLStartDate and LLEndDate as strings. It
    ''' returns True only when a row was read; a missing file, an empty table or any exception
    ''' returns False and leaves those values unchanged.
    ''' </summary>
    Public Function ReadUSSortDBDate() As Boolean
        Try
            If Not My.Computer.FileSystem.FileExists(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb") Then Return False
            Using mydb As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Using aCmd As New OleDb.OleDbCommand("SELECT * FROM dateVerify", mydb.connection)
                    Using rs As OleDb.OleDbDataReader = aCmd.ExecuteReader()
                        If rs.Read Then
                            With rs
                                LLStartDate = FVS(rs, "BeginDate")
                                LLEndDate = FVS(rs, "EndDate")
                            End With
                            Return True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return False


    End Function

    Public Sub CreateUSDatesFile()
        'Use Le to convert the filename so it is linked to localization.

        Dim strFileName As String
        Dim strPath As String

        'Create UTF8 file with dates for storage
        strPath = AddDirSep(My.Application.Info.DirectoryPath)
        strFileName = "USDATE.tab"
        ' Writes "start<TAB>end" into the application directory, replacing any existing file. The
        ' correction database is read twice, once for each getter. If it is absent, the file holds
        ' only a tab.
        IO.File.WriteAllText(strPath & Le(strFileName), GetUSDatabaseStandardStartDate() & vbTab & GetUSDatabaseStandardEndDate())

    End Sub

    ''' <summary>
    ''' Returns "from to" in standard date text when mailingDate falls inside the dateVerify range,
    ''' inclusive to the day, or whenever isPaveSort is set. Otherwise, including when the table has
    ''' no rows or an error is logged, it returns "". When mdo is given, its DelStatDate receives
    ''' the begin date.
    ''' </summary>
    Public Function CheckPaveDates(ByRef mdo As EFileOptions, ByRef isPaveSort As Boolean, ByRef mailingDate As Date, Optional forceUSDataPath As String = "") As String
        Dim fromDate As Date
        Dim toDate As Date

        Try

            If String.IsNullOrWhiteSpace(forceUSDataPath) Then forceUSDataPath = GetUSDataCurrentPath()

            Using md As New DBOLE(AddDirSep(forceUSDataPath) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)

                'make sure table exists
                If Not md.DoesTableExist("dateVerify") Then
                    If isPaveSort Then
                        Return "1985-01-01 2999-12-31"
                    Else
                        Return String.Empty
                    End If
                End If

                'do dates match
                Using aCmd As New OleDb.OleDbCommand("select * from DateVerify", md.connection)
                    Using rs As OleDb.OleDbDataReader = aCmd.ExecuteReader()
                        If rs.Read Then
                            With rs
                                fromDate = FVDate(rs, "beginDate")
                                toDate = FVDate(rs, "endDate")
                            End With

                            If Not mdo Is Nothing Then mdo.DelStatDate = fromDate

                            ' VB evaluates And before Or, so isPaveSort alone passes. For a range
                            ' of Jan 1 to Mar 31, a mailing date of Mar 31 gives a DateDiff of 0
                            ' and passes; Apr 1 gives 1 and fails.
                            If (DateDiff(DateInterval.Day, fromDate, mailingDate) >= 0) And (DateDiff(DateInterval.Day, toDate, mailingDate) <= 0) Or isPaveSort Then
                                If isPaveSort Then Call LogIt(Lt("Label lists in TEST MODE, sort is invalid for mailing."), 2)
                                Return SetStandardDate(fromDate) & Space(1) & SetStandardDate(toDate)
                            End If
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Call LogIt(Err.Description, 2)
        End Try
        Return String.Empty

    End Function

    ''' <summary>
    ''' Keeps only the characters IsNumeric accepts one at a time, so "12345-6789" becomes
    ''' "123456789".
    ''' </summary>
    Private Function CondenseZipcode(ByRef zip As String) As String
        Dim i As Short

        CondenseZipcode = ""
        For i = 1 To Len(zip)
            If IsNumeric(Mid$(zip, i, 1)) Then
                CondenseZipcode = CondenseZipcode & Mid$(zip, i, 1)
            End If
        Next

    End Function

    ''' <summary>
    ''' Lists drop-ship entries whose zip begins with the condensed input, filtered by a set of
    ''' codes chosen from mailClass. It returns Nothing for an empty condensed zip, a missing table
    ''' or locale column, an unlisted mailClass, or any exception. When the query simply finds no
    ''' rows, it returns an empty list.
    ''' </summary>
    Public Function IsValidDestinationEntry(ByRef zipcode As String, ByRef mailClass As Short, ByRef doCR As Boolean) As List(Of String)
        '=======================================================================================
        'DESCRIPTION:
        '   NOs 5-digit and above 3-digit must at least be in the DBMC DNA table
        'NOTE: NON MOD 10 NOT USED AS DBMC ALBERTVILLE PA IS MOD 10.
        '      BUT ID 196

        Dim zip As String
        Dim sql As String
        Dim results As New List(Of String)
        ' A non-blank forceUSDataPath takes precedence over the current US data path.
        Dim path As String = AddDirSep(If(Not String.IsNullOrWhiteSpace(forceUSDataPath), forceUSDataPath, GetUSDataCurrentPath))


        zip = CondenseZipcode(zipcode)

        If zip.Length = 0 Then Return Nothing

        Try

            Using dbl1usdata As New DBOLE(path & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<database password>")

                If Not dbl1usdata.DoesTableExist("DROP_SHIP_ADDRESS") Then Return Nothing
                If Not dbl1usdata.DoesFieldExist("DROP_SHIP_ADDRESS", "locale") Then Return Nothing

                ' This is a prefix match on the stored zip. Input "123" matches every zip starting
                ' "123", while "12345-6789" condenses to nine digits and matches only stored zips
                ' whose first nine characters are those digits.
                sql = "SELECT * FROM DROP_SHIP_ADDRESS WHERE MID(zip,1," & Len(zip) & ") = '" & zip & "'"
                ' Classes 102, 100 and 111 share the same code set; any other class returns
                ' Nothing before querying.
                Select Case mailClass
                    Case 101, 103 '1stClass, Standard Flats
                        sql &= " AND code in ('B','S','D')"
                    Case 102 'Periodical/Mrktg Parcel Post/Bound Printed Matter
                        sql &= " AND code in ('A','S','D')"
                    Case 100, 111 'Priority
                        sql &= " AND code in ('A','S','D')"
                    Case Else

                        Return Nothing
                End Select

                Using aCmd As New OleDb.OleDbCommand(sql, dbl1usdata.connection)

                    Using rs As OleDb.OleDbDataReader = aCmd.ExecuteReader()

                        Do While rs.Read()
                            ' Each entry holds eleven pipe-separated fields in a fixed order that
                            ' callers split by position: code, name, address, city, state, zip,
                            ' dropPhone, logPhone, commPhone, Aux, locale.
                            results.Add(FVS(rs, "code") & "|" & FVS(rs, "name") & "|" & FVS(rs, "address") & "|" & FVS(rs, "city") & "|" & FVS(rs, "state") & "|" & FVS(rs, "zip") & "|" & FVS(rs, "dropPhone") & "|" & FVS(rs, "logPhone") & "|" & FVS(rs, "commPhone") & "|" & FVS(rs, "Aux") & "|" & FVS(rs, "locale"))
                        Loop
                    End Using
                End Using
            End Using

            Return results
        Catch ex As Exception
            Return Nothing
        End Try


    End Function

End Module
