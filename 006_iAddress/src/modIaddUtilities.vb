' Shared helpers for an address-list job. They edit the ADDLIST table of the temporary work
' database held in ImpFile, turn free-text address words into short postal forms, and sample
' records to estimate how many look American or Canadian. Several routines also drive UI pieces: a
' save dialog, a field picker, the progress bar, and Excel automation that flags formatted
' spreadsheet columns. Most routines assume ImpFile.DbTemp and ImpFile.Rstemp are already open,
' and CreateNewDatabaseFieldSpecific closes and reopens them around its schema change. Work-folder
' cleanup deletes aged files by extension and through a file register, and the DPV date lookup
' caches its server result in module fields. Option Compare Text makes the module's string = and
' InStr comparisons case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Collections.Generic
Imports System.Web
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Reflection
Imports System.IO.Compression


Module modIaddUtilities

    ''' <summary>
    ''' Extensions swept by the age-based cleanup in DeleteFilesBasedOnPath; each entry becomes a
    ''' "*.ext" search pattern.
    ''' </summary>
    Private deleteWorkpathFileExtensions As String() = {"pjf", "pjf64", "txt", "cfg", "xls", "dmp", "fsu", "ldb", "laccdb"}
    ''' <summary>
    ''' Cache for the DPV dates fetched by GetDPVDates. Date.MinValue means nothing is cached yet;
    ''' once both dates are set, later calls return them without contacting the server.
    ''' </summary>
    Private cacheStartDate As Date = Date.MinValue
    Private cacheEndDate As Date = Date.MinValue

    ''' <summary>
    ''' Limit on how many extra fields may be added to ADDLIST, taken from the ImpFile state. It is
    ''' 200 when no job is loaded or the state is before a job, otherwise the room left under 250
    ''' existing fields; a supplied recordset further limits it by its own field count.
    ''' </summary>
    Public Function GetMaxNumberOfFieldsForAddlist(ByRef rs As Recordset) As Integer

        Dim numpossibleNewFields As Integer

        ' from the beginning if it won't go over the max then let it go
        If ImpFile.LastState = modSetProgramState.StateBeforeValidation And 0 Then
            numpossibleNewFields = ImpFile.fieldCount
        Else
            ' if it is from the beginning with a job loaded

            If ImpFile.LastState = modSetProgramState.StateBeforeJob Or Not ImpFile.jobLoaded Then
                numpossibleNewFields = 200
            Else
                ' A file already over the ceiling of 250 gets 0 rather than a negative count; a
                ' job with 230 fields leaves 250 - 230 = 20.
                If ImpFile.fieldCount > (250) Then
                    numpossibleNewFields = 0
                Else
                    numpossibleNewFields = 250 - ImpFile.fieldCount
                End If

            End If

            If Not rs Is Nothing Then
                If numpossibleNewFields > rs.Fields.Count Then
                    numpossibleNewFields = rs.Fields.Count - 1
                End If
            End If
        End If

        GetMaxNumberOfFieldsForAddlist = numpossibleNewFields
    End Function

    ''' <summary>
    ''' Reports whether no ADDLIST row has a non-null country, by testing whether the count comes
    ''' back as the string "0". An empty result, or any database error (logged through
    ''' GenericException), also yields True, so a query that cannot be answered is reported as
    ''' empty.
    ''' </summary>
    Public Function IsCountryFieldEmpty(ByRef db As DBOLE) As Boolean

        Try
            Dim results As DataTable = db.GetDataTable("select count(*) as cc from addlist where country is not null")
            If results.Rows.Count > 0 Then
                If results.Rows(0).Item("CC").ToString().Equals("0") Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As System.Exception
            GenericException(ex, "IADD:2889", "", "")
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Rewrites the string columns of the ADDLIST rows for one merge file from OEM text to Windows
    ''' text via OemToAnsi. It works row by row through an updatable static recordset on
    ''' ImpFile.DbTemp, and the optional progress bar shows the share of rows done.
    ''' </summary>
    Public Sub ChangeOEMTOWindows(ByRef mergeFile As Integer, Optional ByRef ProgressBar As System.Windows.Forms.ProgressBar = Nothing)

        Dim cTempRS As ADODB.Recordset = Nothing
        Dim fieldcount As Integer
        Dim fieldval, newfieldval As String 'holds field and new field values
        Dim recordcount As Long 'holds recordcount
        Dim recordmod As Long 'holds recordcount

        Try

            ' mergeFile is concatenated into the SQL as a number; the static optimistic cursor
            ' lets each row be edited in place and saved with Update.
            cTempRS = ImpFile.DbTemp.OpenRecordSet("SELECT * FROM ADDLIST WHERE MERGEFILE=" & mergeFile, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic, -1)

            '****
            'LOAD FROM DATA TABLE ADD RECORDS TO RECORDSET
            '****
            cTempRS.MoveLast()
            ' When there are no rows for this merge file, MoveLast raises an ADO error, so the
            ' handler below reports it.
            cTempRS.MoveFirst()
            fieldcount = cTempRS.Fields.Count
            ' The total row count is used only as the progress bar divisor.
            recordcount = DBADO.RecordCount(cTempRS, ImpFile.DbTemp)
            recordmod = 0
            Do Until cTempRS.EOF

                '***
                'CHECK EACH FIELD IN RECORDS FOR OEM CHARACTERS
                '***
                For fieldcnt = 0 To fieldcount - 1
                    If Not IsDBNull(cTempRS(fieldcnt).Value) Then
                        ' Column names are compared in upper case. The listed columns are left
                        ' exactly as stored; only the remaining columns are candidates for
                        ' conversion.
                        Select Case UCase(cTempRS(fieldcnt).Name)
                            Case "DF",
                            "CITYC",
                            "DCF",
                            "FCP",
                            "ADD_LOCALE",
                            "SORTEDID",
                            "LISTORDER",
                            "BUN",
                            "BAG",
                            "ADDTYPE",
                            "BUNTYPE",
                            "IADDRESSID",
                            "DUPES",
                            "ISDUPE",
                            "LANG",
                            "MERGEFILE",
                            "RDF",
                            "PALLET",
                            "ISCOMMON",
                            "PUBLEVEL",
                            "BAGBUN",
                            "DMC",
                            "VALID",
                            "CORRECT",
                            "USER_LANG"                         '*** SPEC-53

                            Case Else
                                ' Only string-typed columns with non-blank content are converted;
                                ' numeric, date and blank values are left as they are.
                                If DBADO.IsColumnString(cTempRS(fieldcnt).Type) Then
                                    If Trim(FVSADODB(cTempRS(fieldcnt))) <> "" Then
                                        'CONVERT AND REPLACE OEM WITH WINDOWS CHARACTERS
                                        fieldval = FVSADODB(cTempRS(fieldcnt))
                                        newfieldval = OemToAnsi(fieldval)
                                        cTempRS(fieldcnt).Value = newfieldval
                                    End If
                                End If

                        End Select
                    End If
                Next

                ' Update is called once per row, even when no field changed, saving all
                ' conversions of that row together.
                cTempRS.Update()

                ' recordmod starts at 0, so the one-second pause happens after the first row and
                ' then every 5000 rows (rows 0, 5000, 10000 and so on).
                If recordmod Mod 5000 = 0 Then
                    Threading.Thread.Sleep(1000)
                End If

                If Not ProgressBar Is Nothing Then
                    ' Percentage of rows processed, e.g. recordmod 250 with 1000 rows gives 25;
                    ' the value is taken before recordmod is incremented.
                    ProgressBar.Value = CShort(recordmod / recordcount * 100)
                End If

                cTempRS.MoveNext()
                ' DoEvents keeps the window responsive during the long loop and runs once per row.
                System.Windows.Forms.Application.DoEvents()
                recordmod = recordmod + 1
            Loop

        Catch ex As Exception
            ' Discards any pending field edits on the current row before the error is reported.
            If Not cTempRS Is Nothing Then cTempRS.CancelUpdate()
            GenericException(ex, Lt("Error converting OEM characters."))
        Finally
            ' The recordset is closed on success and on failure.
            If Not cTempRS Is Nothing Then cTempRS.Close() : cTempRS = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' True when the bundle table of the work database holds at least one bundle of type DCF, FCP
    ''' or RES. A missing table or any other error gives False.
    ''' </summary>
    Public Function CheckForBundles() As Boolean

        Dim rstemp As ADODB.Recordset = Nothing
        Try
            rstemp = ImpFile.DbTemp.OpenRecordSet("select count(*) as cnt from bundle where BUNTYPE = 'DCF' or BUNTYPE = 'FCP' or BUNTYPE = 'RES'")
            If Not rstemp.EOF Then
                Return FVIADODB(rstemp.Fields("cnt"), 0) > 0
            End If
        Catch
            Return False
        Finally
            If Not rstemp Is Nothing Then rstemp.Close()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Asks for a text output file with a save dialog that opens in the user's output folder, and
    ''' returns the chosen path. If the file exists, a Yes/No/Cancel box follows: No reopens the
    ''' dialog, Yes accepts the file, and Cancel returns "". Cancelling the dialog itself exits
    ''' without assigning the result, so the function returns Nothing.
    ''' </summary>
    Public Function GetPrintFileName(ByRef defaultFName As String) As String
        ' In debug mode no handler is installed, so errors reach the caller instead of being
        ' reported and turned into "".
        If Not C.isDebugMode Then
            On Error GoTo ErrHandler
        End If
        Dim strFile As String
        Dim tempAnswer As MsgBoxResult
        Dim fileDialog As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog

        Do
            fileDialog.Title = Lt("Save As..")
            fileDialog.InitialDirectory = AddDirSep(GetUserOutputPath())
            fileDialog.FileName = defaultFName
            fileDialog.Filter = Lt("Print File (*.txt)|*.txt")
            ' Overwrite prompting is handled by the loop below rather than by the dialog.
            fileDialog.OverwritePrompt = False

            If fileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If

            strFile = fileDialog.FileName

            ' The chosen folder is saved as the user's printing path before any checks, even if
            ' the user later cancels the overwrite question.
            SaveUserPrintingPath(StripFileName(fileDialog.FileName))

            If strFile = "" Then
                MsgBox(Lt("A File Name is required to print"), MsgBoxStyle.OkOnly, "iAddress™")
                GetPrintFileName = ""
                Exit Function
            ElseIf File.Exists(strFile) Then
                tempAnswer = MsgBox(Lt("The file selected already exists, overwrite?"), vbYesNoCancel Or vbExclamation, Lt("OVERWRITE?"))
            Else
                Exit Do
            End If
        Loop Until tempAnswer <> vbNo

        If tempAnswer = vbCancel Then
            GetPrintFileName = ""
            Exit Function
        End If

        ' A path containing no dot gets ".txt" appended, so "labels" becomes "labels.txt"; InStr
        ' scans the whole path, not just the file name.
        If InStr(strFile, ".") = 0 Then
            GetPrintFileName = strFile & ".txt"
        Else
            GetPrintFileName = strFile
        End If

        Exit Function

' Reached only through On Error outside debug mode; the error is reported and "" is returned.
ErrHandler:

        GenericError(Err, "IADD:2046")

        GetPrintFileName = ""

    End Function

    ''' <summary>
    ''' Formats a whole-number measurement with a localized unit suffix chosen by other: blank or
    ''' "g" gives grams, "kg" kilograms, "MM" millimetres. For example, 500 with "kg" gives "500kg",
    ''' and any other unit yields "". The imperial branches, which round to one decimal, run only
    ''' when use_metric is False.
    ''' </summary>
    Public Function GetMetric(ByRef num As Short, Optional ByRef other As String = "") As String

        Dim use_metric As Boolean 'flag for which metric to use

        GetMetric = ""
        use_metric = True

        If other = "" Or LCase(other) = "g" Then
            If use_metric = True Then
                GetMetric = CStr(num) & Lt("g")
            Else
                GetMetric = CStr(Math.Round(GramsTOounces(num), 1)) & Lt("oz")
            End If
        ElseIf LCase(other) = "kg" Then
            If use_metric = True Then
                GetMetric = CStr(num) & Lt("kg")
            Else
                GetMetric = CStr(Math.Round(KgTOlbs(num), 1)) & Lt("lbs")
            End If
        ElseIf UCase(other) = "MM" Then
            If use_metric = True Then
                GetMetric = CStr(num) & Lt("mm")
            Else
                GetMetric = CStr(Math.Round(MillimetersTOinches(num), 1)) & Lt("In")
            End If
        End If

    End Function

    ''' <summary>
    ''' Normalises a free-text address line. It upper-cases the text, cleans punctuation and box
    ''' wording through ReplaceAddPunctuation, then passes each space-separated non-numeric word
    ''' through MapStreetTypeShort. Blank input gives "", and a wholly numeric input is returned
    ''' untouched. Example: "123 Main Street, Apt. 4" becomes "123 MAIN ST APT 4".
    ''' </summary>
    Public Function TryToCleanAddress(ADD As String) As String

        Dim pos As Integer
        Dim tmp As String

        If String.IsNullOrWhiteSpace(ADD) Then
            TryToCleanAddress = ""
            Exit Function
        End If

        If IsNumeric(ADD) Or ADD.Trim.Length = 0 Then
            TryToCleanAddress = ADD
            Exit Function
        End If

        ADD = ADD.Trim.ToUpper

        ReplaceAddPunctuation(ADD)

        pos = InStr(ADD, " ")
        Dim sig As String = ""

        ' Each pass takes the word before the first space, abbreviates it unless it is numeric,
        ' and appends it to sig. Mid from pos keeps the space, which Trim then removes; the last
        ' word, left over when no space remains, is handled below.
        Do While pos > 0
            tmp = Trim(Left(ADD, pos))
            If Not IsNumeric(tmp) Then
                tmp = MapStreetTypeShort(tmp)
            End If
            ADD = Trim(Mid(ADD, pos))
            sig = sig & " " & tmp
            pos = InStr(ADD, " ")
        Loop

        If Not IsNumeric(ADD) Then
            ADD = MapStreetTypeShort(ADD)
        End If

        ' sig begins with a space, so the joined result is trimmed before it is returned.
        ADD = sig & " " & ADD

        TryToCleanAddress = ADD.Trim

    End Function

    ''' <summary>
    ''' Rewrites ADD in place: upper case, post-office-box and general-delivery phrases reduced to
    ''' short forms, common punctuation turned into spaces. The box phrases are replaced before the
    ''' generic "." rule; afterwards "P.O. BOX" would already read "P O  BOX" and no longer match.
    ''' Example: "P.O. Box 12, Stn. A" becomes "PO BOX 12 STN A".
    ''' </summary>
    Public Sub ReplaceAddPunctuation(ByRef ADD As String)

        ADD = ADD.Trim.ToUpper
        ADD = Replace(ADD, "P.O.BOX", "PO BOX ", , , vbTextCompare)
        ADD = Replace(ADD, "POST OFFICE BOX", "PO BOX ", , , vbTextCompare)
        ADD = Replace(ADD, "PO.BOX", "PO BOX ", , , vbTextCompare)
        ADD = Replace(ADD, "P.OBOX", "PO BOX ", , , vbTextCompare)
        ADD = Replace(ADD, "P.O BOX", "PO BOX ", , , vbTextCompare)
        ADD = Replace(ADD, "P.O. BOX", "PO BOX ", , , vbTextCompare)
        ' "C.P. " and "CP. " include the trailing space, so only an abbreviation followed by a
        ' space is rewritten.
        ADD = Replace(ADD, "C.P. ", "CP ", , , vbTextCompare)
        ADD = Replace(ADD, "CP. ", "CP ", , , vbTextCompare)
        ADD = Replace(ADD, "CASE POSTALE", "CP", , , vbTextCompare)
        ADD = Replace(ADD, "GENERAL DELIVERY", "GD", , , vbTextCompare)
        ADD = Replace(ADD, ",", " ", , , vbTextCompare)
        ADD = Replace(ADD, ".", " ", , , vbTextCompare)
        ADD = Replace(ADD, ";", " ", , , vbTextCompare)
        ADD = Replace(ADD, ":", " ", , , vbTextCompare)
        ADD = Replace(ADD, "-", " ", , , vbTextCompare)
        ADD = Replace(ADD, "_", " ", , , vbTextCompare)
        ADD = Replace(ADD, "(", " ", , , vbTextCompare)
        ADD = Replace(ADD, ")", " ", , , vbTextCompare)
        ADD = Trim(ADD)
        ' Runs of spaces are collapsed by replacing four, then three, then two spaces, one pass
        ' each, after trimming both ends.
        ADD = Replace(ADD, "    ", " ", , , vbTextCompare)
        ADD = Replace(ADD, "   ", " ", , , vbTextCompare)
        ADD = Replace(ADD, "  ", " ", , , vbTextCompare)
        ADD = Trim(ADD)

    End Sub

    ''' <summary>
    ''' Returns the short postal form of a street-type or delivery word after trimming and
    ''' upper-casing, e.g. "Boulevard" gives "BLVD". Words without an entry come back trimmed and
    ''' upper-cased, and blank input gives "".
    ''' </summary>
    Public Function MapStreetTypeShort(streetType As String) As String

        If String.IsNullOrWhiteSpace(streetType) Then
            MapStreetTypeShort = ""
            Exit Function
        End If

        streetType = streetType.Trim.ToUpper

        Select Case streetType

            Case "BP"
                streetType = "CP"
            Case "CHEIN"
                streetType = "CH"
            Case "CHEMIN"
                streetType = "CH"
            Case "HEIGHTS"
                streetType = "HTS"
            Case "AVENUE"
                streetType = "AVE"          'DR104
            Case "ROAD"
                streetType = "RD"           'dr182
            Case "STREET"
                streetType = "ST"
            Case "BOULEVARD"
                streetType = "BLVD"
            Case "CRESCENT"
                streetType = "CRES"
            Case "COURT"
                streetType = "CRT"
            Case "DRIVE"
                streetType = "DR"
            Case "STATION"
                streetType = "STN"
            Case "SUCCURSALE"
                streetType = "SUCC"
            Case "LETTER CARRIER DEPOT"
                ' This abbreviation is passed through Le rather than returned as a plain literal
                ' like the other entries.
                streetType = Le("LCP")
            Case "POSTE DES FACTEURS"
                streetType = "PDF"
            Case "BUREAU DE POSTE"
                streetType = "BCP"
            Case "CONCESSION COMMERCIALE"
                streetType = "CC"
            Case "COMMERCIAL DEALERSHIP OUTLET"
                streetType = "CDO"
            Case "COMMUNITY MAIL CENTER"
                streetType = "CMC"
            Case "CENTRE POSTAL COMMUNAUTAIRE"
                streetType = "CPC"
            Case "RETAIL POSTAL OUTLET"
                streetType = "RPO"
            Case "COMPTOIR SERVICE POSTAL"
                streetType = "CSP"
            Case "POST OFFICE"
                streetType = "PO"
            Case "CENTRE"
                streetType = "CTR"
            Case "CARRE"
                streetType = "CAR"
            Case "CARREFOUR"
                streetType = "CARREF"
            Case "CUL DE SAC"
                streetType = "CDS"
            Case "CENTRE"
                streetType = "CTR"
            Case "ESTATES"
                streetType = "ESTATE"
            Case "EXPRESSWAY"
                streetType = "EXPY"
            Case "FREEWAY"
                streetType = "FWY"
            Case "ESPLANADE"
                streetType = "ESPL"
            Case "GARDENS"
                streetType = "GDNS"
            Case "GROUNDS"
                streetType = "GRNDS"
            Case "HARBOUR"
                streetType = "HARBR"
            Case "HIGHLANDS"
                streetType = "HGHLDS"
            Case "HIGHWAY"
                streetType = "HWY"
            Case "IMPASSE"
                streetType = "IMP"
            Case "LOOKOUT"
                streetType = "LKOUT"
            Case "LIMITS"
                streetType = "LMTS"
            Case "MOUNTAIN"
                streetType = "MTN"
            Case "PASSAGE"
                streetType = "PASS"
            Case "PARKWAY"
                streetType = "PKY"
            Case "PLACE"
                streetType = "PL"
            Case "PLATEAU"
                streetType = "PLAT"
            Case "PROMENADE"
                streetType = "PROM"
            Case "POINT"
                streetType = "PT"
            Case "PATHWAY"
                streetType = "PTWAY"
            Case "PRIVATE"
                streetType = "PVT"
            Case "RONDPOINT"
                streetType = "RDPT"
            Case "RANGE"
                streetType = "RG"
            Case "RUELLE"
                streetType = "RLE"
            Case "ROUTE"
                streetType = "RTE"
            Case "SENTIER"
                streetType = "SENT"
            Case "CENTRE"
                streetType = "CTR"
            Case "SQUARE"
                streetType = "SQ"
            Case "SUBDIVISION"
                streetType = "SUBDIV"
            Case "TERRACE"
                streetType = "TERR"
            Case "THICKET"
                streetType = "THICK"
            Case "TOWNLINE"
                streetType = "TLINE"
            Case "TURNABOUT"
                streetType = "TRNABT"
        End Select

        MapStreetTypeShort = streetType

    End Function

    ''' <summary>
    ''' Opens the input workbook through Excel automation, finds the sheet named by
    ''' globalTableNameVariable, and checks the row-1 number format of the leading columns. If any
    ''' column is not "General" and the user agrees, a row with a single space in each such column
    ''' is inserted below the last row. The workbook is then saved as a new file in the work folder
    ''' and ImpFile is pointed at it. Only that path returns True; every other path falls through
    ''' ErrHandler, which closes Excel and returns False.
    ''' </summary>
    Public Function GetSpecialFields(ByRef inFileOption As InputFileOptions) As Boolean

        ' Without a table name there is no sheet to look for, so Excel is never started.
        If String.IsNullOrWhiteSpace(inFileOption.tableName) Then
            GetSpecialFields = False
            Exit Function
        End If

        On Error GoTo ErrHandler

        Dim xlApp As Object = Nothing
        Dim xlsheet As Object = Nothing
        Dim xlwork As Object = Nothing
        Dim i As Integer
        Dim temp As Integer
        Dim first As Integer
        Dim charrow, thirdchar As Integer
        Dim TempStr As String
        Dim columnname As String
        Dim specColumn As String
        Dim specrow As Object
        Dim newfname As String

        xlApp = CreateObject("Excel.Application")
        xlwork = xlApp.Workbooks.Open(inFileOption.inputFile)

        xlApp.DisplayAlerts = False

        ' The number of columns checked equals the room left for new ADDLIST fields.
        Dim maxNumbersOfSpecialFields As Integer = GetMaxNumberOfFieldsForAddlist(ImpFile.rsADO)

        TempStr = ""

        ' Case-insensitive substring test of each sheet name against globalTableNameVariable; if
        ' several sheets match, the last one wins.
        For i = 1 To xlwork.worksheets.count()
            If InStr(globalTableNameVariable, xlwork.worksheets(i).Name) <> 0 Then
                xlsheet = xlwork.worksheets(i)
            End If
        Next


        If Not xlsheet Is Nothing Then

            For i = 1 To maxNumbersOfSpecialFields


                ' Column number to letters, using the same scheme as NumberToExcelColumn: 28 loses
                ' 26 once, leaving charrow 2 and thirdchar 65, which gives "AB".
                columnname = i
                charrow = columnname
                thirdchar = 64
                While charrow > 26
                    thirdchar = thirdchar + 1
                    charrow = charrow - 26
                End While

                If thirdchar <> 64 Then
                    specColumn = Chr(thirdchar) & Chr(charrow + 64)
                Else
                    specColumn = Chr(charrow + 64)
                End If

                ' Each column whose row-1 format is not "General" is recorded as "number[format]";
                ' column 3 formatted "00000" adds "3[00000]".
                If xlsheet.Range(specColumn + "1").NumberFormat.ToString() <> "General" Then
                    TempStr = TempStr & i & "[" & xlsheet.Range(specColumn + "1").NumberFormat.ToString() & "]"
                End If

            Next
            If TempStr <> "" Then


                '*Check if field Contains Special Characters and Warn the user that what type of fields and how it would affects connector


                Dim strWarningMsg(4) As String
                strWarningMsg(0) = Lt("This excel table has special fields that will lose consistency.")
                strWarningMsg(1) = Environment.NewLine
                strWarningMsg(2) = Lt("An excel special field will appear different than the data, i.e. zip code fields will zero pad. ""123"" will appear ""00123""")
                strWarningMsg(3) = Environment.NewLine
                strWarningMsg(4) = Lt("Do you wish to modify the data in these fields to reflect what is being shown in excel?")

                If MsgBox(String.Concat(strWarningMsg), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Lt("Convert Special to Text")) = vbYes Then

                    ' Row number of the cell returned by SpecialCells(11); the extra row is
                    ' inserted directly below it.
                    specrow = xlsheet.Cells.SpecialCells(11).row.ToString


                    xlsheet.Rows((specrow + 1) & ":" & (specrow + 1)).Select()
                    xlApp.selection.Insert(Shift:=xlDown)


                    ' Consumes TempStr one "n[format]" entry at a time. The digits before "[" give
                    ' the column number, then everything up to "]" is dropped, so "3[00000]12[@]"
                    ' yields 3 and then 12.
                    While TempStr <> ""

                        temp = InStr(TempStr, "[")
                        first = Mid(TempStr, 1, temp - 1)

                        temp = InStr(TempStr, "]")
                        TempStr = Mid(TempStr, temp + 1)


                        xlsheet.Range(NumberToExcelColumn(CShort(first)) & (specrow + 1)).value = " "

                    End While

                    ' SaveAs writes the changed workbook under a fresh unique name in the work
                    ' folder, and the close below discards further changes, so the input file on
                    ' disk is not modified.
                    newfname = GenerateUniqueFileName(GetWorkPath(String.Empty), "pjf64", ".xls")

                    xlwork.SaveAs(newfname)

                    xlsheet = Nothing
                    xlwork.Close(SaveChanges:=False)
                    xlwork = Nothing
                    xlApp.Quit()
                    xlApp = Nothing

                    ' ImpFile's file name and path now refer to the saved copy rather than the
                    ' original input.
                    ImpFile.filename = StripPathName(newfname)
                    ImpFile.path = GetWorkPath(String.Empty)

                    GetSpecialFields = True
                    Exit Function


                End If

            End If
        End If

' Reached by normal fall-through as well as through On Error. Declining the prompt or finding no
' formatted columns therefore also closes Excel and returns False.
ErrHandler:
        If Not xlwork Is Nothing Then
            xlwork.Close()
            xlwork = Nothing
        End If

        If xlApp IsNot Nothing Then
            xlApp.Quit()
            xlApp = Nothing
        End If

        GetSpecialFields = False
        Exit Function

    End Function

    ''' <summary>
    ''' Adds a column to ADDLIST in the work database unless it already exists: VARCHAR(newsize) for
    ''' adVarWChar, DOUBLE for adDouble. defaultValue is appended after DEFAULT without quoting, so
    ''' a text default must carry its own quotes. For example, "ZIP4", adVarWChar, 10 with no
    ''' default gives "ALTER TABLE addlist ADD COLUMN ZIP4  VARCHAR(10)". The shared ImpFile handles
    ''' are closed first and reopened afterwards.
    ''' </summary>
    Public Sub CreateNewDatabaseFieldSpecific(ByRef newField As String, ByRef newType As DataTypeEnum, ByRef newsize As Short, ByRef defaultValue As String)

        Dim fixTemp As Boolean
        Dim fixdbTemp As Boolean

        fixTemp = False
        fixdbTemp = False

        ' With no work database open, the existence check is skipped and the ALTER is attempted.
        If Not (ImpFile.DbTemp IsNot Nothing AndAlso ImpFile.DbTemp.DoesFieldExist("addlist", newField)) Then
            If Not ImpFile.Rstemp Is Nothing Then
                'Close temporary work database
                fixTemp = True
                ' The flags record which handles were open, so only those are restored afterwards.
                ImpFile.Rstemp.Close()
                ImpFile.Rstemp = Nothing
            End If
            If Not ImpFile.DbTemp Is Nothing Then
                'Close temporary work database
                fixdbTemp = True
                ImpFile.DbTemp.Close()
                ImpFile.DbTemp = Nothing
            End If


            'Create new field in the database table ADDLIST
            Dim strExecute As String = "ALTER TABLE addlist " &
                    "ADD COLUMN " & newField & " "

            ' Any type other than these two leaves the statement with no column type.
            If newType = DataTypeEnum.adVarWChar Then
                strExecute = strExecute & " VARCHAR(" & CStr(newsize) & ")"
                If Not String.IsNullOrWhiteSpace(defaultValue) Then
                    strExecute = strExecute & " DEFAULT " & defaultValue
                End If
            ElseIf newType = DataTypeEnum.adDouble Then
                strExecute = strExecute & " DOUBLE "
                If Not String.IsNullOrWhiteSpace(defaultValue) Then
                    strExecute = strExecute & " DEFAULT " & defaultValue
                End If
            End If

            ' The schema change runs on its own connection to ImpFile.WorkName, which is opened
            ' and closed here.
            Dim db As DBADO = DBADO.OpenDatabase(ImpFile.WorkName)
            Try
                db.Execute(strExecute)
            Finally
                db.Close()

                ' Reopening sits in Finally, so the handles come back even if the ALTER fails.
                ' DbTemp is reopened first because Rstemp is opened from it.
                If fixdbTemp Then
                    'Reopen temporary work database
                    ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)
                End If
                If fixTemp Then
                    'Reopen master table
                    ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
                End If
            End Try


            Dim bCloseDBTemp As Boolean = False
            Dim bCloseRstemp As Boolean = False
            Dim bCloseWO As Boolean = False
            Dim tableName As String = "-1"

            INDICATORS(bCloseDBTemp, bCloseRstemp, bCloseWO, tableName, -1)

        End If

    End Sub

    ''' <summary>
    ''' If the work database has a RURAL table, appends every RURAL row to ImpFile.Rstemp, deleting
    ''' each source row once its copy is saved, then drops the table. Values are copied by column
    ''' position, so both tables need the same column order, and ImpFile.Rstemp must already be
    ''' open.
    ''' </summary>
    Private Sub CheckRural()

        Dim rstemp As ADODB.Recordset = Nothing

        If ImpFile.DbTemp.GetTableList.Contains("RURAL") Then


            ImpFile.Rstemp.MoveLast()
            Try
                rstemp = ImpFile.DbTemp.OpenRecordSet("RURAL")
                rstemp.MoveFirst()
                Do While Not rstemp.EOF
                    ' Values are matched by ordinal, not by name: column i of RURAL lands in
                    ' column i of the target.
                    ImpFile.Rstemp.AddNew()
                    For intx = 0 To rstemp.Fields.Count - 1
                        ImpFile.Rstemp(intx).Value = FVADODB(rstemp.Fields(intx))
                    Next
                    ImpFile.Rstemp.Update()


                    ' The source row is deleted as soon as its copy has been saved.
                    rstemp.Delete()
                    rstemp.MoveNext()
                Loop
            Finally
                rstemp.Close()
            End Try

            ImpFile.DbTemp.Execute("DROP TABLE [RURAL]")

        End If

    End Sub

    ''' <summary>
    ''' Shows the FormFieldList picker beside form f and returns its selectedItem, or "" if anything
    ''' throws. The list holds preparedFieldList when one is given; otherwise it holds a
    ''' "--Cancel--" entry followed by every field name of ImpFile.Rstemp. The picker is disposed in
    ''' Finally.
    ''' </summary>
    Public Function AddField(ByRef f As Form, Optional ByRef preparedFieldList As List(Of String) = Nothing) As String

        Dim tempLow As Integer
        'step is for when a new screen is displayed
        Dim FORM_FIELD_LIST As FormFieldList
        Dim extraStep As Short

        FORM_FIELD_LIST = New FormFieldList
        Try
            extraStep = 2

            tempLow = 11

            With FORM_FIELD_LIST
                'Load
                .lstFields.Items.Clear()
                If Not preparedFieldList Is Nothing Then
                    .lstFields.Items.AddRange(preparedFieldList.ToArray)
                Else
                    .lstFields.Items.Add("--Cancel--")

                    'put the appropriate field names into the list box

                    If Not ImpFile.Rstemp Is Nothing Then
                        For intx = 0 To ImpFile.Rstemp.Fields.Count - 1
                            .lstFields.Items.Add(ImpFile.Rstemp.Fields(intx).Name)
                            If tempLow < Len(ImpFile.Rstemp.Fields(intx).Name) Then
                                tempLow = Len(ImpFile.Rstemp.Fields(intx).Name)
                            End If
                        Next
                    End If
                End If

                'position
                .lstFields.ColumnWidth = .lstFields.Width / (Floor((.lstFields.Items.Count() / 40)) + 1)

                ' The column width just set divides the list width into one column per 40 items,
                ' so 85 items give Floor(2.125) + 1 = 3 columns. The list then takes the form's
                ' client width.
                .lstFields.Width = .ClientSize.Width

                ' The picker sits to the left of f, but no closer than 33 pixels to the screen's
                ' left edge. If its bottom would pass the screen height, it is moved up, stopping
                ' at 0.
                .Left = f.Left - .Width

                If .Left < 33 Then .Left = 33

                .Top = f.Top
                If .Top + .Height > Screen.FromControl(f).Bounds.Height Then
                    .Top = Screen.FromControl(f).Bounds.Height - .Height
                    If .Top < 0 Then .Top = 0
                End If

                ' The height fits the item count plus one row, for up to 40 items; longer lists
                ' are capped at 43 rows (40 plus extraStep 2 plus 1).
                If .lstFields.Items.Count <= 40 Then
                    .Height = (.lstFields.Items.Count + 1) * .lstFields.ItemHeight
                Else
                    .Height = (40 + extraStep + 1) * .lstFields.ItemHeight
                End If

                .lstFields.Height = .Height

                ' Shown modally; selectedItem is read after the user closes the picker.
                .ShowDialog(f)

                AddField = .selectedItem
            End With

            Exit Function

        Catch ex As System.Exception
            AddField = ""
            Exit Function
        Finally
            FORM_FIELD_LIST.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Converts a 1-based column number to Excel letters. 1 to 26 give A to Z, and each further
    ''' block of 26 raises the first letter, so 27 gives "AA", 52 gives "AZ" and 702 gives "ZZ".
    ''' </summary>
    Public Function NumberToExcelColumn(ByRef temp As Short) As String

        Dim charrow As Integer
        Dim thirdchar As Integer

        charrow = temp
        thirdchar = 64

        While charrow > 26
            thirdchar = thirdchar + 1
            charrow = charrow - 26
        End While

        If thirdchar <> 64 Then
            NumberToExcelColumn = Chr(thirdchar) & Chr(charrow + 64)
        Else
            NumberToExcelColumn = Chr(charrow + 64)
        End If

    End Function

    ''' <summary>
    ''' True when the largest dupes value in ADDLIST is above zero. A maximum that is not above
    ''' zero, or any error, gives False, and errors are swallowed silently.
    ''' </summary>
    Public Function HasDupesBeenRun() As Boolean

        Dim rstemp As ADODB.Recordset = Nothing
        Try
            rstemp = ImpFile.DbTemp.OpenRecordSet("SELECT max(dupes) as cc FROM addlist")
            If Not rstemp.EOF Then
                If FVIADODB(rstemp.Fields("CC"), 0) > 0 Then
                    Return True
                End If
            End If

        Catch

        Finally
            If Not rstemp Is Nothing Then rstemp.Close()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Clears old files from the work folder. When the auto-save deletion setting is on, files
    ''' older than the configured number of days are deleted by extension and through the file
    ''' register; the invalid-state check on job files runs on every call.
    ''' </summary>
    Public Sub WorkFolderCleanup()

        Dim workPath As String = GetWorkPath(String.Empty)

        If GetDeleteAutoSave() Then
            DeleteFilesBasedOnPath(workPath, deleteWorkpathFileExtensions, GetAnyShort(GetAutoSaveDeleteNumberDays()))
            DeleteFilesBasedOnRegister(workPath, GetAnyShort(GetAutoSaveDeleteNumberDays()))
        End If

        DeleteFilesWithAnInvalidState(workPath)

    End Sub

    ''' <summary>
    ''' Deletes .pjf64 job files that checkIfPJFStateIsValid rejects, skipping any with an .ldb or
    ''' .laccdb lock file beside them, which marks the database as open. The first failure ends the
    ''' scan and logs the file being handled.
    ''' </summary>
    Private Sub DeleteFilesWithAnInvalidState(path As String)
        Dim file As String = ""
        Try
            For Each file In System.IO.Directory.GetFiles(path, "*.pjf64")
                If Not System.IO.File.Exists(file.Replace(".pjf64", ".ldb")) AndAlso Not System.IO.File.Exists(file.Replace(".pjf64", ".laccdb")) Then
                    If Not checkIfPJFStateIsValid(file) Then
                        System.IO.File.Delete(file)
                    End If
                End If
            Next
        Catch ex As Exception
            LogIt(Le("Failed to delete invalid job files. (" & file & ")"), 0, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prunes filereg.rg2 in path, a list of file paths, one per line. Listed files older than
    ''' keepDays are deleted, younger ones stay in the register, and entries whose files no longer
    ''' exist are dropped. path must end with a separator, because the register name is appended
    ''' directly.
    ''' </summary>
    Private Sub DeleteFilesBasedOnRegister(path As String, keepDays As Short)
        If System.IO.File.Exists(path + "filereg.rg2") Then
            Dim searchOutFiles As HashSet(Of String) = New HashSet(Of String)
            ' The register's write time is captured before reading, so the rewrite below can tell
            ' whether the register changed in the meantime.
            Dim registerCreateTime = IO.File.GetLastWriteTime(path + "filereg.rg2")
            Dim registerFiles = System.IO.File.ReadAllLines(path + "filereg.rg2")

            Dim earliestDateAllowed As Date
            Dim fileCreateTime As Date

            Try
                ' The cutoff is now minus keepDays days; with keepDays 7, a file last written
                ' eight days ago is deleted and one written six days ago is kept.
                earliestDateAllowed = Now().AddDays(-1 * keepDays)
                For Each fi In registerFiles
                    If System.IO.File.Exists(fi) Then
                        fileCreateTime = IO.File.GetLastWriteTime(fi)
                        If fileCreateTime.CompareTo(earliestDateAllowed) < 0 Then
                            System.IO.File.Delete(fi)
                        Else
                            searchOutFiles.Add(fi)
                        End If
                    End If
                Next

                ' The pruned list is written back only if the register was not rewritten during
                ' the scan, so entries added in the meantime are not lost.
                If registerCreateTime = IO.File.GetLastWriteTime(path + "filereg.rg2") Then
                    System.IO.File.WriteAllLines(path + "filereg.rg2", searchOutFiles)
                End If
            Catch ex As Exception
                GenericException(ex, Lt("Failed to delete temporary work file."))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' For each extension, deletes files in path matching "*.ext" whose last write time is older
    ''' than keepDays days. An exception stops the remaining patterns; it is logged and also shown
    ''' as a fatal message.
    ''' </summary>
    Private Sub DeleteFilesBasedOnPath(path As String, searchPatterns As String(), keepDays As Short)
        Try
            For Each sp In searchPatterns
                Dim earliestDateAllowed As Date = Now().AddDays(-1 * keepDays)
                Dim fileCreateTime As Date
                For Each fi In System.IO.Directory.GetFiles(path, "*." + sp)
                    fileCreateTime = IO.File.GetLastWriteTime(fi)

                    If fileCreateTime.CompareTo(earliestDateAllowed) < 0 Then
                        System.IO.File.Delete(fi)
                    End If
                Next
            Next
        Catch ex As Exception
            LogIt(Lt("Failed to delete auto save file.") + " " + ex.Message, 0, False)
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to delete auto save file."), Lt("Autosave Cleanup"))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the global DPV end date, fetching both dates through GetDPVDates while it is still
    ''' Date.MinValue. A failed fetch leaves MinValue, so the next call tries again.
    ''' </summary>
    Public Function getUSDPVEndDate() As Date
        If Date.MinValue = globalDPVEndDate Then
            GetDPVDates(globalDPVStartDate, globalDPVEndDate)
        End If
        Return globalDPVEndDate
    End Function

    ''' <summary>
    ''' Same lazy fetch as getUSDPVEndDate, keyed on the start date.
    ''' </summary>
    Public Function getUSDPVStartDate() As Date
        If Date.MinValue = globalDPVStartDate Then
            GetDPVDates(globalDPVStartDate, globalDPVEndDate)
        End If
        Return globalDPVStartDate
    End Function

    ''' <summary>
    ''' US DPV counts as available exactly when an end date could be obtained.
    ''' </summary>
    Public Function USHasDPV() As Boolean
        If Date.MinValue = getUSDPVEndDate() Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fills startDate and endDate from the US correction service and returns "" on success or a
    ''' short message otherwise. A POST first returns host names separated by "|". Each host is then
    ''' queried in turn, and the third and fourth "|" fields of its reply are read as dates.
    ''' Successful results are stored in the module cache fields.
    ''' </summary>
    Private Function GetDPVDates(ByRef startDate As Date, ByRef endDate As Date) As String

        Dim urls() As String
        Dim results As String = ""
        Dim errorString As String = ""

        ' Comparing a Date with Nothing tests it against Date.MinValue, so the cache is used once
        ' both dates have been filled in.
        If Not IsNothing(cacheStartDate) AndAlso Not IsNothing(cacheEndDate) AndAlso cacheStartDate <> Nothing AndAlso cacheEndDate <> Nothing Then
            startDate = cacheStartDate
            endDate = cacheEndDate
            GetDPVDates = ""
            Exit Function
        End If

        Try

            If Not Subscription.VerifyUSCorrectionProduct() Then
                Return "No active subscription"
            End If

            'DR339
            Using flgurl = New WebClientEx()
                flgurl.AddParameters({"app=iaddress", "urlcount=1", "datecheck=true"}, GetUserPasswordScodeArray)
                results = flgurl.Post(C.SERVER_SASWL_URL, C.US_CORRECTION_SERVLET, flgurl.GetParameters, False, Nothing, Nothing)
            End Using
            urls = Split(results, "|")
            ' At least two "|" pieces are required; otherwise the result is treated as no active
            ' subscription.
            If urls.Length - 1 < 1 Then
                Return "No active subscription"
            End If
            Dim i As Integer = 0
            Using flgDate As WebClientEx = New WebClientEx
                flgDate.AddParameters({"user=" & GetSerial(), "password=" & GetPassword(), "dates=true"})
                ' The loop ends after the first host that returns any non-empty text, even text
                ' that could not be parsed; errorString is then returned.
                Do
                    If urls(i) <> "" Then
                        results = flgDate.GetMethod("https://" & urls(i) & "/", "flgUSCorO.ASP", flgDate.GetParameters, True)
                        'DR339
                        errorString = "Unable to retrieve dates"
                        Dim splitData() As String = Split(results, "|")
                        If splitData.Length - 1 > 2 Then
                            ' Each date is read by position: characters 1-4 are the year, 6-7 the
                            ' month and 9-10 the day, with one separator character between them.
                            startDate = DateSerial(CInt(Mid(splitData(2), 1, 4)), CInt(Mid(splitData(2), 6, 2)), CInt(Mid(splitData(2), 9, 2)))
                            endDate = DateSerial(CInt(Mid(splitData(3), 1, 4)), CInt(Mid(splitData(3), 6, 2)), CInt(Mid(splitData(3), 9, 2)))

                            cacheStartDate = startDate
                            cacheEndDate = endDate
                            Return ""
                        End If
                    End If
                    i = i + 1
                Loop Until i > urls.Length - 1 Or results <> ""
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("Error retrieving US DPV dates"))
        End Try

        Return errorString

    End Function

    ''' <summary>
    ''' Estimates the share of records that look American by sampling rows spread through the
    ''' recordset. When zip is not -1, the zip column is tested against the Distinct_Zipcodes list
    ''' from CityState.mdb; otherwise the state column is tested with IsState. Column arguments are
    ''' field ordinals, -1 meaning absent. Results go to the shared usPercentage and
    ''' otherPercentage, and caPercentage is set to 0.
    ''' </summary>
    Public Sub JustcheckforUSAddress(ByVal zip As Integer, ByVal state As Integer, ByRef rstemp As ADODB.Recordset)

        Dim i, startRecord, count, advanceValue, maxFieldSize As Integer
        Dim recordCount As Integer = DBADO.RecordCount(rstemp, ImpFile.DbTemp)
        Dim lookupZip As String
        Dim ZipCodeDT As New DataTable()

        '7/22/2014 - Performance Changes
        If ImpFile.recordcount > 100 Then
            maxFieldSize = 100
        Else
            maxFieldSize = recordCount
        End If

        advanceValue = Math.Max(1, Convert.ToInt32((recordCount / maxFieldSize) - 1))

        ' The whole zip list is loaded into memory once, so each sample is checked without further
        ' queries.
        Using MyAccess As DBOLE = New DBOLE(AddDirSep(GetUSDataCurrentPath()) + "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using dataAdapter = New System.Data.OleDb.OleDbDataAdapter("SELECT zip FROM Distinct_Zipcodes GROUP BY zip", MyAccess.connection)
                dataAdapter.Fill(ZipCodeDT)
            End Using
        End Using


        'DR383 - Fixed call to IsZipcode function in order to properly identify Zip Code format
        If zip > -1 Then
            ' Sampling starts at offset 3 from the first row; if Move throws, the position is
            ' advanced with MoveNext instead.
            startRecord = 3
            rstemp.MoveFirst()
            Try
                rstemp.Move(startRecord)
            Catch ex As Exception
                For i = 0 To startRecord
                    rstemp.MoveNext()
                Next
            End Try

            For index = 1 To maxFieldSize
                'DR435 - Trim leading spaces if it exists #1
                lookupZip = Left(FVSADODB(rstemp.Fields(zip)).Trim(), 5)
                If IsNumeric(lookupZip) AndAlso IsZipcode(ZipCodeDT, lookupZip) Then
                    count = count + 1
                End If
                ' When the next sample would fall past the last row, the loop stops and
                ' maxFieldSize becomes the number of samples actually read, which is the divisor
                ' below.
                If startRecord + index * advanceValue > recordCount - 1 Then
                    maxFieldSize = index
                    Exit For
                End If
                Try
                    rstemp.Move(advanceValue)
                Catch ex As Exception
                    For i = 0 To advanceValue
                        rstemp.MoveNext()
                    Next
                End Try
            Next

            ' The share is rounded to two places and then scaled, so 37 hits in 50 samples give
            ' 0.74 and then 74.
            usPercentage = Math.Round(count / maxFieldSize, 2) * 100
            otherPercentage = Math.Round(100 - usPercentage, 2)
            caPercentage = 0

            Exit Sub

        ElseIf state > -1 Then

            startRecord = 3
            '7/22/2014 Perf Changes: Original code checked recordcounts here
            'Changed this code to use Fields(state).value rather than need field momikers
            Try
                rstemp.Move(startRecord)
            Catch ex As Exception
                For i = 0 To startRecord
                    rstemp.MoveNext()
                Next
            End Try

            For index = 1 To maxFieldSize
                ' State values are trimmed and tested with IsState; stopping and percentages
                ' follow the zip branch.
                If IsState(FVSADODB(rstemp.Fields(state)).Trim()) = True Then
                    count = count + 1
                End If
                If startRecord + index * advanceValue > recordCount - 1 Then
                    maxFieldSize = index
                    Exit For
                End If
                Try
                    rstemp.Move(advanceValue)
                Catch ex As Exception
                    For i = 0 To advanceValue
                        rstemp.MoveNext()
                    Next
                End Try
            Next

            usPercentage = Math.Round(count / maxFieldSize, 2) * 100
            otherPercentage = Math.Round(100 - usPercentage, 2)
            caPercentage = 0

        End If

    End Sub

    ''' <summary>
    ''' Estimates the share of Canadian records by sampling rows from offset 3. When pc is not -1,
    ''' the postal-code column is tested with IsPC; otherwise the province column is tested with
    ''' IsProvince. Results go to caPercentage and otherPercentage, and usPercentage is set to 0. A
    ''' progress bar is shown and removed in Finally, and errors are reported through
    ''' GenericException.
    ''' </summary>
    Public Sub JustcheckforCAaddress(ByRef pc As Integer, ByRef prov As Integer, ByRef rstemp As ADODB.Recordset)

        Dim i, j, k, count, maxFieldSize, advanceRecords, currentRecord As Integer

        Try
            i = 3
            advanceRecords = 1
            ' currentRecord is the index of the last row. Above 100, 99 samples are taken with a
            ' step of last/99 + 10, rounded, so 1000 rows give 999 / 99 + 10 = 20.09, a step of
            ' 20. Smaller files sample each row after the first three.
            currentRecord = DBADO.RecordCount(rstemp, ImpFile.DbTemp) - 1
            If currentRecord > 100 Then
                maxFieldSize = 99
                advanceRecords = Convert.ToInt32(currentRecord / maxFieldSize + 10)
            Else
                maxFieldSize = currentRecord - i
            End If

            SetPBar("Checking for Canadian addresses...")

            If pc > -1 Then
                i = 3
                rstemp.MoveFirst()
                Try
                    rstemp.Move(i)
                Catch ex As Exception
                    For j = 0 To i
                        rstemp.MoveNext()
                    Next
                End Try

                For k = 1 To maxFieldSize
                    ' Reaching EOF stops sampling early; k is then one past the number of samples
                    ' read.
                    If rstemp.EOF Then
                        Exit For
                    End If
                    '7/22/2014 Perf Changes: Replaced if statement with following if block
                    If Not IsDBNull(rstemp.Fields(pc).Value) AndAlso IsPC(FVSADODB(rstemp.Fields(pc))) Then
                        count = count + 1
                    End If
                    ' i tracks the nominal position of the next sample, so the loop stops before
                    ' passing the record count.
                    i = i + advanceRecords
                    If i > ImpFile.recordcount Then
                        ' On this exit k is moved one past the sample just read, so k - 1 equals
                        ' the number of records examined, which is the divisor below.
                        k = k + 1
                        Exit For
                    End If
                    Try
                        rstemp.Move(advanceRecords)
                    Catch ex As Exception
                        ' Fallback when Move fails: step with MoveNext, stopping at EOF.
                        For j = 0 To advanceRecords
                            If rstemp.EOF Then
                                Exit For
                            End If
                            rstemp.MoveNext()
                        Next
                    End Try
                    ' Progress as a share of the planned samples; sample 33 of 99 shows 33.
                    MovePBar(CShort(k / maxFieldSize * 100))
                Next k

                MovePBar(100)
                Application.DoEvents()
                ' k - 1 is the number of samples taken, so 60 postal codes among 99 samples give
                ' 0.61 and then 61.
                caPercentage = Math.Round(count / (k - 1), 2) * 100
                otherPercentage = Math.Round(100 - caPercentage, 2)
                usPercentage = 0

                UnsetPBar()
                Exit Sub
            ElseIf prov > -1 Then

                i = 3
                rstemp.MoveFirst()
                Try
                    rstemp.Move(i)
                Catch ex As Exception
                    For j = 0 To i
                        rstemp.MoveNext()
                    Next
                End Try

                For k = 1 To maxFieldSize
                    If rstemp.EOF Then
                        Exit For
                    End If
                    If Not IsDBNull(rstemp.Fields(prov).Value) AndAlso IsProvince(FVSADODB(rstemp.Fields(prov))) Then
                        count = count + 1
                    End If
                    i = i + advanceRecords
                    ' The province branch bounds sampling by currentRecord rather than by
                    ' ImpFile.recordcount.
                    If i > currentRecord Then
                        k = k - 1
                        Exit For
                    End If
                    Try
                        rstemp.Move(advanceRecords)
                    Catch ex As Exception
                        For j = 0 To advanceRecords
                            If rstemp.EOF Then
                                Exit For
                            End If
                            rstemp.MoveNext()
                        Next
                    End Try
                    MovePBar(CShort(k / maxFieldSize * 100))
                Next k

                MovePBar(100)
                Application.DoEvents()
                caPercentage = Math.Round(count / k, 2) * 100
                otherPercentage = Math.Round(100 - caPercentage, 2)
                usPercentage = 0

            End If

            Exit Sub
        Catch ex As Exception
            GenericException(ex, Le("IADD:2341"), Lt("Error occurred while checking file."))
        Finally
            UnsetPBar()
        End Try
    End Sub


    ''' <summary>
    ''' Compacts the job database orgDB into a copy with a unique name generated in the system temp
    ''' folder from orgDB, using the Accdb type, and returns Compact's result.
    ''' </summary>
    Public Function CompactPJF(ByVal orgDB As String) As Boolean

        Dim copyDB As String = GenerateUniqueFileName(Path.GetTempPath(), "", StripButExtension(orgDB))

        If ".pjf64".Equals(".pjf64") Then
            Return Compact(orgDB, copyDB, DBOLE.DatabaseTypeEnum.Accdb, False, True)
        Else
            Return Compact(orgDB, copyDB, DBOLE.DatabaseTypeEnum.Access2000, False, True)
        End If

    End Function

    ''' <summary>
    ''' Overload that compacts orgDB into the named newDB with the Accdb type; it passes True rather
    ''' than False as the fourth argument to Compact.
    ''' </summary>
    Public Function CompactPJF(ByVal orgDB As String, ByVal newDB As String) As Boolean
        If ".pjf64".Equals(".pjf64") Then
            Return Compact(orgDB, newDB, DBOLE.DatabaseTypeEnum.Accdb, True, True)
        Else
            Return Compact(orgDB, newDB, DBOLE.DatabaseTypeEnum.Access2000, True, True)
        End If
    End Function

End Module
