Option Compare Text

#Region "US Correction"

Module modUSCorrection

    Const MAX_INET_CONTROLS As Short = 9
    Private ServerCounter As Integer                       'Count of calls to the server for processing
    Private ServerRecordCounter As Integer                       'Count of records sent to server for processing
    Private ServerContinuationCounter As Integer                       'Count of number of re-requests for processing
    ''' <summary>
    ''' Per-server tallies indexed like ServerAddress: ReDim in ProcessUScorrection sizes them to
    ''' one entry per server, WaitResult adds calls and records sent, PullResults adds follow-up
    ''' requests, and the closing loop posts each server's three totals.
    ''' </summary>
    Private ServerURLCalls() As Integer
    Private ServerURLRecordCount() As Integer
    Private ServerURLContinuationCount() As Integer
    Private ServerTransactionID As Integer                       'ServerTransactionID assigned to errors/warnings
    ''' <summary>
    ''' Reset to 0 at the start of every ProcessUScorrection run.
    ''' </summary>
    Public USCorrectionRecordCount As Long = 0


    Public DEV_US_CORRECTION_CYCLE As String = "O"
    ''' <summary>
    ''' gCurrentPosition is the progress position: each inner pass sets it to 1, it is handed to
    ''' USAddress.SetValue with every reply, FixStatus reports it, and FinishConnections waits until
    ''' it reaches the pass's row count or the deadline passes. start holds the Unix second at which
    ''' the current inner pass began; FixStatus measures elapsed time from it and the row loop uses
    ''' it for its 10-second buffer check.
    ''' </summary>
    Private gCurrentPosition As Integer, start As Long

    ''' <summary>
    ''' Set by CancelCorrectionUS and by the failure paths in ProcessUScorrection, cleared at the
    ''' start of each run, and polled between rows, at the start of each pass and while waiting for
    ''' replies; DoUSCorrect returns False when it is still set after walk sequencing.
    ''' </summary>
    Public CancelUSCorrection As Boolean
    ''' <summary>
    ''' Walk-sequence count parsed from the vendor routine's reply in DoUSCorrect; it is set to 0
    ''' when the reply is not numeric or no supported vendor is found.
    ''' </summary>
    Public TotalUSWalkSequenced As Integer
    ''' <summary>
    ''' Replaced with a new instance at the start of each run; it receives the anchor start and end
    ''' dates from the first server's dates reply.
    ''' </summary>
    Public USCorResults As USCorrectionResults


#Region "US correction module entry functions"

    ''' <summary>
    ''' Returns False only when the run is cancelled by the time walk sequencing is done. It returns
    ''' True when the DPV data has expired or an exception was caught, so True means the run ended
    ''' without a cancel, not that records were corrected. For interactive first corrections the
    ''' validation report dialog opens after the Try block even when the run failed.
    ''' </summary>
    Public Function DoUSCorrect(ByRef parent As Form, ByVal recorrect As Boolean, ByRef correctionCustomer As JSONCustomer, ByRef mainCustomer As JSONCustomer) As Boolean
        Try
            Dim m As FormMainMenu2
            m = GetFormMainMenu()
            m.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            SetPBar(Lt("Initialize Correction"))
            ' Correction only starts while the DPV end date has not passed; otherwise a fatal
            ' message is shown, and the report dialog still follows.
            If getUSDPVEndDate() >= Now Then
                m.cmdCancel.Visible = True
                ProcessUScorrection(recorrect, correctionCustomer, mainCustomer)
                UnsetPBar()
                m.cmdCancel.Visible = False

                'fix up any records that need readjustment before they are output
                DoPostCorrectionFormatting()

                ' Walk sequencing is optional and runs after the one-line formatting. The vendor
                ' name from FindVendor is matched under Option Compare Text, so the name in any
                ' letter case selects its branch.
                If ImpFile.USCorrectionOptions.Do_walk_sequence Then
                    SetPBar(Lt("Initialize Walk Sequencing"))
                    Dim strReturn As String
                    strReturn = FindVendor()
                    If "PEACHTREE" = strReturn Then
                        strReturn = DoDSF2Peachtree(parent)
                    ElseIf "ACCUZIP" = strReturn Then
                        strReturn = DoDSF2Accuzip(parent)
                    Else
                        ' Any other vendor name gets a fatal message and "0", which the numeric
                        ' check below turns into a walk-sequence count of 0.
                        IAddressMessage(Err,
                                MessageType.mtFatal,
                                Lt("DSF2 has not been processed.") & Environment.NewLine &
                                "IADD:2248" & Environment.NewLine &
                                Lt("Service is unavailable"),
                                Lt("DSF2 Processing Failed"))
                        strReturn = "0"
                    End If
                    ' Only a numeric reply is parsed; anything else, including an empty string,
                    ' leaves the count at 0.
                    If IsNumeric(strReturn) Then
                        TotalUSWalkSequenced = GetAnyInteger(strReturn)
                    Else
                        TotalUSWalkSequenced = 0
                    End If
                End If
                ' A cancel during correction or walk sequencing returns here without setting
                ' hasCorrection. The Finally still restores the cursor and progress bar, but the
                ' report dialog after the Try is skipped.
                If CancelUSCorrection Then Return False

                ' Set only on a run that was not cancelled, before the validation report index
                ' page is written.
                ImpFile.hasCorrection = True
                CreateValidationReport()   'just writes the index page to the CanlcpRpt object.
            Else
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Open database files failed") & Environment.NewLine & "IADD:2900", Lt("Error"))
            End If
            m = Nothing
        Catch ex As Exception
            GenericException(ex, Le("IADD:2756"), Lt("Failed in U.S. Correction"))
        Finally
            ' Runs on every exit from the Try, including Return False, and fetches the form again
            ' because m may already be Nothing by then.
            GetFormMainMenu().Cursor = Cursors.Default
            UnsetPBar()
        End Try
        'bail point, because no reports include data from the USCST.
        If Not typeAutomate.Automation_ON And Not recorrect Then
            Using reportForm As New FormUSGenericReports
                With reportForm
                    .SetWhichReport("ValidationReport")
                End With
                reportForm.ShowDialog(parent)
            End Using
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns an empty string on success or a failure message; the two UPDATE statements run only
    ''' when the Force_one_line option is set.
    ''' </summary>
    Private Function DoPostCorrectionFormatting() As String
        Try
            'With databases, you cannot know in certain circumstances if the lengths of adddata1 and adddata2 will
            'be blank padded.  String data one length may be 250 chars(in memory), but size in db file may be 125.
            'NOTHING_AUTO_CAP prevents the db from returning all the data and blank padding it.  Therefore the length of an
            'add data might be adddata(1 - 125) and we don't know where adddata1 starts in database file.  The other issue is
            'that when extrainfo is captured on ADD1 vs. ADD2 line AND adddata2 exists, the DB seems to do blank padding 
            'weirdly, making fixing the address line twice with ADD2 not working.

            Dim add1Start As Integer = ImpFile.Rstemp.Fields("ADD").DefinedSize

            If ImpFile.USCorrectionOptions.Force_one_line Then
                ' This statement runs first and empties ADD2 on every row it merges, so the second
                ' statement, which also requires ADD2 <> '', reaches only rows that did not fit.
                Dim sql As String = "update addlist set [ADD] = ADD2 + ' ' + ADD, ADD2 = '' where ADD2 <> '' AND (len(ADD) + len(ADD2) + 1) <= " & add1Start
                ImpFile.DbTemp.Execute(sql)
                ' Rows that cannot fit are rebuilt from ORIGADD2 and ORIGADD rather than the
                ' corrected lines, and are marked VALID 'U' with code F10 and an explanatory text;
                ' the length test itself uses the corrected ADD and ADD2.
                sql = "update addlist set [ADD] = ORIGADD2 + ' ' + ORIGADD, ADD2 = '', VALID = 'U', CORRECT = 'F10', CORRECT_TEXT='Corrected address could not fit into ADD field.' WHERE ADD2 <> '' AND (len(ADD) + len(ADD2) + 1) > " & add1Start
                ImpFile.DbTemp.Execute(sql)
            End If

            Return ""
        Catch ex As Exception
            GenericException(ex, Le("IADD:2232;"), Lt("Post-Correction Formatting Failed"))
            ImpFile.jobLoaded = True
            Return Lt("Post-Correction Formatting Failed")
        End Try

    End Function

    ''' <summary>
    ''' Overload for callers without their own progress bars; passes an empty list.
    ''' </summary>
    Public Sub ProcessUScorrection(ByVal recorrect As Boolean, ByRef correctionCustomer As JSONCustomer, ByRef mainCustomer As JSONCustomer)

        ProcessUScorrection(recorrect, New List(Of PBarSet), correctionCustomer, mainCustomer)

    End Sub
    ''' <summary>
    ''' Order of work: register with the server and get the server list, read anchor dates, reset
    ''' result fields, mark foreign rows, run four inner passes, verify that no row is left pending,
    ''' then post run statistics. Errors inside the database block cancel the run and undo the
    ''' correction through DoUncorrect.
    ''' </summary>
    Public Sub ProcessUScorrection(ByVal recorrect As Boolean, ByRef pbars As List(Of PBarSet), ByRef correctionCustomer As JSONCustomer, ByRef mainCustomer As JSONCustomer)
        ' startedclosedADO records whether this call closed the ADO connection, so the outer
        ' Finally reopens it only in that case; meanwhile the work file is opened through DBOLE
        ' for read and write.
        Dim startedclosedADO = ImpFile.CloseADO()

        ' Per-run state is reset before anything can fail, so a cancel flag left from an earlier
        ' run does not stop this one.
        CancelUSCorrection = False
        USCorResults = New USCorrectionResults
        USCorrectionRecordCount = 0

        Try
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                Dim strData As String,
                   ServerAddress As String()

                Dim ServerTransactionIDLoc As Integer
                Dim totalSeconds As Integer

                Try
                    SetPBar(Lt("Setup Connection"), pbars)


                    ' Ten slots, indexes 0 to 9, matching the readString, onePull and inetURL
                    ' arrays. Both completion events go to one handler, which stores the reply
                    ' under the slot index passed as user state. The slots exist only until the
                    ' inner Finally disposes them.
                    For clientIndex = 0 To 9
                        webClients(clientIndex) = New WebClientEx()
                        AddHandler webClients(clientIndex).ExecutePostDataComplete, AddressOf ExecutePostDataComplete
                        AddHandler webClients(clientIndex).ExecuteComplete, AddressOf ExecutePostDataComplete
                    Next clientIndex

                    SetMainCaption(Lt("Checking Columns"))
                    'check for two columns: OrigFirm_Name and OrigUrbanization 
                    If Not db.DoesFieldExist("addlist", "OrigFirm_Name") Then db.Execute("ALTER TABLE addlist ADD OrigFirm_Name varchar(255)")
                    If Not db.DoesFieldExist("addlist", "ORIGURBANIZATION") Then db.Execute("ALTER TABLE addlist ADD ORIGURBANIZATION varchar(255)")
                    If Not db.DoesIndexExist("addlist", "iAddressID") Then db.Execute("CREATE UNIQUE INDEX iAddressID On addlist (iAddressID)")

                    ' The registration post sends credentials, the job's record count and
                    ' urlcount=4. The reply is read as a transaction ID, a pipe, then
                    ' pipe-separated server names.
                    Using inetConnect As New WebClientEx
                        inetConnect.AddParameters(GetUserPasswordScodeArray(), {
                                                  "app= iaddress",
                                                  "expected=" & ImpFile.recordcount, "urlcount=4"})
                        strData = inetConnect.Post(C.SERVER_SASWL_URL(), C.US_CORRECTION_SERVLET, inetConnect.GetParameters(), False, Nothing, Nothing)
                    End Using

                    ServerCounter = 0
                    ServerContinuationCounter = 0
                    ServerRecordCounter = 0
                    Dim t = Now()
                    ' InStr is 1-based, so a pipe at position 1 or no pipe at all leaves
                    ' ServerTransactionID as it was, and the whole reply is treated as the server
                    ' list. Example: "123|s1|s2" gives ID 123 and the list "s1|s2". A non-numeric
                    ' prefix makes CInt throw into the catch below, which uncorrects.
                    ServerTransactionIDLoc = InStr(strData, "|")
                    If ServerTransactionIDLoc > 1 Then
                        ServerTransactionID = CInt(strData.Substring(0, ServerTransactionIDLoc - 1))
                        strData = Mid$(strData, ServerTransactionIDLoc + 1)
                    End If

                    ServerAddress = Split(strData, "|")
                    Dim count As Integer = ServerAddress.Length - 1

                    ' count is the last index, so at least two server names are needed to
                    ' continue. With one name, or a reply without a pipe, the user is told and the
                    ' method exits; both Finally blocks still run.
                    If count < 1 Then
                        MsgBox(Lt("Unable To obtain US Correction Server URL."), MsgBoxStyle.OkOnly, "iAddress™")
                        Exit Sub
                    End If
                    ' ReDim(count) allocates count + 1 entries, one per server; the loop then
                    ' zeroes them from the last index down.
                    ReDim ServerURLCalls(count)
                    ReDim ServerURLRecordCount(count)
                    ReDim ServerURLContinuationCount(count)

                    While count >= 0
                        ServerURLCalls(count) = 0
                        ServerURLRecordCount(count) = 0
                        ServerURLContinuationCount(count) = 0
                        count -= 1
                    End While
                    Using inetConnect As New WebClientEx
                        SetMainCaption(Lt("Checking Internet Connections"))
                        inetConnect.AddParameters(GetUserPasswordScodeArray(), {
                                                  "dates=True"})
                        ' Only the first server is asked for anchor dates. The reply must have at
                        ' least four pipe-separated fields, since fields 2 and 3 are read directly
                        ' and a shorter reply throws into the catch below.
                        Dim retStr As String = inetConnect.GetMethod("https://" & ServerAddress(0) & "/", "torvevoUSCorO.ASP", inetConnect.GetParameters(), False)
                        If Not String.IsNullOrWhiteSpace(retStr) Then
                            Dim ValuesGot() As String = retStr.Split(New Char() {"|"c})
                            USCorResults.StrAnchorDataStart = ValuesGot(2)
                            USCorResults.StrAnchorDataEnd = ValuesGot(3)
                        End If
                    End Using
                    ' A recorrection keeps VALID and clears the output fields only of rows marked
                    ' 'M'. A full run nulls VALID on every row, which puts the whole table back in
                    ' the set the inner passes select (VALID null or 'M').
                    If recorrect Then
                        db.Execute("UPDATE ADDLIST SET [barcode]=NULL, [Delivery_Point]=NULL, [ELOT]=NULL, [Default]=NULL WHERE [valid] = 'M'")
                    Else
                        db.Execute("UPDATE ADDLIST SET [valid]=NULL, [barcode]=NULL, [Delivery_Point]=NULL, [ELOT]=NULL, [Default]=NULL")
                    End If
                    'reset data
                    USCorResults.Clear()

                    ' currConnections is the highest slot index WaitResult may send on, so 3
                    ' allows four concurrent requests and 5 in debug mode allows six.
                    currConnections = 3
                    If C.isDebugMode() Then currConnections = 5
                    ' MaxBuffer is the batch size in characters for the next pass. Each pass
                    ' selects only rows still pending, so the 20000, 5000, 1000 and 1 passes retry
                    ' leftovers in smaller and smaller batches. At 1 every row exceeds the limit
                    ' and is sent alone.
                    MaxBuffer = 20000

                    SetMainCaption(Lt("Starting thread"))
                    ' Foreign rows are marked 'G' before the first pass, which takes them out of
                    ' the pending set.
                    UpdateAndExcludeForeignRecords(db)

                    ' Each pass returns early when cancelled or when no row is pending, so after a
                    ' complete first pass the later calls do nothing.
                    ProcessUSCorrectionInner(db, ServerAddress)
                    wasError = False

                    MaxBuffer = 5000
                    ProcessUSCorrectionInner(db, ServerAddress)

                    MaxBuffer = 1000
                    ProcessUSCorrectionInner(db, ServerAddress)

                    MaxBuffer = 1
                    ProcessUSCorrectionInner(db, ServerAddress)

                    ' On cancel, a first correction marks every row 'U' so the pending-row check
                    ' below passes; a recorrection leaves its 'M' rows pending, which that check
                    ' then uncorrects.
                    If CancelUSCorrection Then
                        If recorrect = False Then db.Execute("update addlist set valid='U'")
                        ResetConnections()
                    Else
                        'Answer whether the background processing worked
                        If Not PopulateBackgroundCASSReport(db, recorrect, correctionCustomer, mainCustomer) Then
                            D.FileLog(D.LOG_FILE_CORRECTION, Lt("Please update your iAddress software. Report templates may be out of date."))
                            CancelUSCorrection = True
                            DoUncorrect(db, False, False)
                            IAddressMessage(Err, MessageType.mtFatal, Lt("Please update your iAddress software. Report templates may be out of date."), Lt("Failed to create the US Correction report"))
                        End If
                    End If

                    ' Any row still null or 'M' after all four passes means the correction is
                    ' incomplete. This also covers rows an inner pass failed to write back, since
                    ' ProcessUSCorrectionInner reports its own errors without rethrowing.
                    If db.getCountFromSSQL("SELECT count(*) as total FROM addlist WHERE valid is null or valid = 'M'") <> 0 Then
                        D.FileLog(D.LOG_FILE_CORRECTION, Lt("Failed to correct the completed database"))
                        CancelUSCorrection = True
                        DoUncorrect(db, False, False)
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("Failed to correct the completed database"), Lt("US Correction Failed"))
                    End If

                    UpdateBatchStatusClear()

                    ' Measured from t, so the time includes registration, the anchor-date call,
                    ' the foreign-row scan and all four passes.
                    totalSeconds = Convert.ToInt32((Now - t).TotalSeconds)
                    ' The run totals are posted first, then one post per server with that server's
                    ' tallies and details=Y. serverName is the server name with its index
                    ' appended, so s1 at index 0 is sent as s10.
                    Using inetConnect As New WebClientEx
                        'close system stat to USCOR System
                        inetConnect.AddParameters(GetUserPasswordScodeArray(),
                            {
                                        "app=iaddress",
                                        "transID=" & ServerTransactionID,
                                        "URLCalls=" & ServerCounter,
                                        "recSent=" & ServerRecordCounter,
                                        "contCount=" & ServerContinuationCounter,
                                        "sec=" & totalSeconds,
                                        "cancel=N"
                                        })

                        strData = inetConnect.Post(C.SERVER_SASWL_URL(), C.US_CORRECTION_SERVLET, inetConnect.GetParameters(), False, Nothing, Nothing)

                        For count = 0 To ServerAddress.Length - 1
                            inetConnect.ClearParameters()
                            inetConnect.AddParameters(GetUserPasswordScodeArray(),
                                {
                                            "app=iaddress",
                                            "transID=" & ServerTransactionID,
                                            "URLCalls=" & ServerURLCalls(count),
                                            "recSent=" & ServerURLRecordCount(count),
                                            "contCount=" & ServerURLContinuationCount(count),
                                            "serverName=" & ServerAddress(count) & count,
                                            "details=Y"
                                            })

                            strData = inetConnect.Post(C.SERVER_SASWL_URL(), C.US_CORRECTION_SERVLET, inetConnect.GetParameters(), False, Nothing, Nothing)
                        Next
                    End Using
                Catch ex As Exception
                    ' Any exception in the block above, including a malformed server reply,
                    ' cancels the run, logs and reports it, and undoes the correction.
                    CancelUSCorrection = True
                    D.FileLog(D.LOG_FILE_CORRECTION, ex, Lt("Failed to verify that the correction completed successfully"))
                    IAddressMessageException(ex, MessageType.mtFatal, Lt("Unexpected error preventing the correction from completing successfully"), Lt("US Correction Failed"))

                    DoUncorrect(db, False, False)
                Finally
                    ' Runs on every exit, including the early Exit Sub after a short server list,
                    ' so all ten clients are disposed and set to Nothing. ResetConnections,
                    ' PullResults and ConnectionsStillExecuting read these slots, so they can be
                    ' used only before this point.
                    UnsetPBar()
                    For count = 0 To 9
                        webClients(count).Dispose()
                        webClients(count) = Nothing
                    Next count
                    GetFormMainMenu().cmdCancelNcoa.Visible = False
                End Try


            End Using
        Catch ex As Exception
            ' Reached when opening the DBOLE database fails or an error escapes the inner handler;
            ' the run is marked cancelled.
            CancelUSCorrection = True
            GenericException(ex, "IADD:2376")
        Finally
            If startedclosedADO Then
                ImpFile.OpenADO()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets the flag first, so the FixStatus call shows "Cancelling", then cancels the pending
    ''' request on every slot. ResetConnections reads the ten slots, so this works only while
    ''' ProcessUScorrection has them created.
    ''' </summary>
    Public Sub CancelCorrectionUS(ByVal maxRecords As Long)
        CancelUSCorrection = True
        ResetConnections()
        FixStatus(maxRecords, gCurrentPosition)
    End Sub

    ''' <summary>
    ''' Cancels any pending request on each of the ten slots, sets Timeout to 55 and discards
    ''' buffered reply text, so PullResults does not apply a reply left from a previous pass or a
    ''' cancelled request.
    ''' </summary>
    Private Sub ResetConnections()

        For count = 0 To 9
            webClients(count).Cancel()
            webClients(count).Timeout = 55
            readString(count) = String.Empty
        Next count
    End Sub
    ''' <summary>
    ''' Returns True when any CityState record for the ZIP has a city name whose IsLossyCompare
    ''' score against the given city exceeds 90 percent of that record's name length; for a
    ''' 10-character stored name the score must be above 9. When no record exists for the ZIP, the
    ''' result is False.
    ''' </summary>
    Public Function IsCityInZipLossy(city As String, zip As String) As Boolean
        ' Single quotes in the ZIP are doubled so it stays one SQL string literal.
        Dim zipTable = DBOLE.GetDataTable(GetUSDataCurrentPath() & "\CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "", "SELECT * FROM Detail_Records WHERE zipcode = '" & Replace(zip, "'", "''") & "'")
        If zipTable.Rows.Count <= 0 Then Return False
        city = city.ToUpper()
        For x = 0 To zipTable.Rows.Count - 1
            If mod_LossyCompare.IsLossyCompare(city, zipTable.Rows(x)!City_Name.ToString.ToUpper()) > 0.9 * zipTable.Rows(x)!City_Name.ToString().Length Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Marks pending rows that look foreign with VALID 'G' so the inner passes skip them. Rows with
    ''' a non-blank, non-US Country are always marked. Rows with a blank Country stay pending when
    ''' their ZIP looks American or their city matches the ZIP.
    ''' </summary>
    Public Sub UpdateAndExcludeForeignRecords(ByRef db As DBOLE)
        Dim valid As Boolean
        Dim zip As String = ""
        Dim dashPosition As Integer
        Dim zipPrefix As String
        Dim cityName As String
        ' Nothing is marked when IsCountryFieldEmpty reports true.
        If IsCountryFieldEmpty(db) Then Exit Sub
        ' Selects pending rows whose Country is null or not one of the listed US spellings; an
        ' empty-string Country also passes NOT IN and is treated like null below.
        Using adapter As New OleDb.OleDbDataAdapter("SELECT iAddressID, [city], [state], [zip], [valid], [Country] FROM [addlist] WHERE (Valid IS NULL OR valid = 'M') AND (Country NOT IN ('United States','United States of America', 'USA', 'US', 'États-Unis', 'É-U') OR Country is null) ", db.connection)
            ' FillSchema with AddWithKey loads key information, and the bracket quotes let
            ' OleDbCommandBuilder write an UPDATE for names such as [valid]. Update then writes
            ' back only the rows changed to 'G'.
            adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            Using dataTable As New DataTable
                adapter.FillSchema(dataTable, SchemaType.Source)
                adapter.Fill(dataTable)
                Using builder As New OleDb.OleDbCommandBuilder(adapter)
                    builder.QuotePrefix = "["
                    builder.QuoteSuffix = "]"
                    dataTable.PrimaryKey = New DataColumn() {dataTable.Columns("iAddressID")}
                    For Each dataRow As DataRow In dataTable.Rows
                        ' valid = True here means treat the row as foreign and mark it 'G'; the
                        ' checks below set it to False to keep the row pending.
                        valid = True
                        If String.IsNullOrWhiteSpace(FVS(dataRow, "Country")) Then 'if country is default value (null or empty), check country to see if it's foreign
                            If IsState(FVS(dataRow, "STATE")) Then  'only do this if the STATE field is a State
                                zip = FVS(dataRow, "ZIP")
                                ' Kept when the state is recognised and the ZIP is all digits with
                                ' 3 to 9 characters, for example 02134 or 021341234.
                                If IsNumeric(zip) And Len(zip) <= 9 And Len(zip) >= 3 Then
                                    valid = False   'valid zip code
                                Else
                                    zipPrefix = zip
                                    ' Otherwise a ZIP+4 with its dash five places from the end is
                                    ' accepted when the part before the dash is 3 to 5 digits.
                                    ' Example: 12345-6789 has length 10 and its dash at 6 = 10 -
                                    ' 4, giving prefix 12345.
                                    dashPosition = InStr(zip, "-")   'Your typical 0-9 dash
                                    If dashPosition > 0 AndAlso dashPosition = Len(zip) - 4 Then
                                        zipPrefix = zip.Substring(0, dashPosition - 1)
                                        If Len(zipPrefix) >= 3 And Len(zipPrefix) <= 5 And IsNumeric(zipPrefix) Then
                                            valid = False   'valid zip code
                                        End If
                                    End If
                                End If
                            Else
                                ' With an unrecognised state, the row is kept only when a city is
                                ' present, the ZIP has 5, 9 or 10 characters, its first five are
                                ' numeric and the lossy city lookup matches. The length test
                                ' guarantees that Substring(0, 5) has five characters to read.
                                cityName = FVS(dataRow, "city")
                                zip = FVS(dataRow, "ZIP")
                                If Len(cityName) > 0 And (Len(zip) = 5 Or Len(zip) = 9 Or Len(zip) = 10) Then
                                    If IsNumeric(zip.Substring(0, 5)) Then
                                        If IsCityInZipLossy(cityName, zip.Substring(0, 5)) Then valid = False
                                    End If
                                End If
                            End If

                        End If
                        If valid Then dataRow("valid") = "G"
                    Next
                    adapter.UpdateCommand = builder.GetUpdateCommand
                    adapter.Update(dataTable)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' One correction pass over rows whose VALID is null or 'M', batched by MaxBuffer. The mode
    ''' string records the last step reached and appears in the error message if the pass fails.
    ''' Errors are reported here and not rethrown, so the caller moves on to the next pass.
    ''' </summary>
    Public Sub ProcessUSCorrectionInner(ByRef db As DBOLE, ByRef USServer As String())
        Dim fMode As Short, xnRow As Integer
        Dim dr As DataRow
        Dim postData As String
        Dim totalRecords As Integer, currURL As Integer, meta As String
        Dim corAddress As USAddress
        Dim r As DataTable, numRecords As Integer
        Dim line As String
        Dim cols As Dictionary(Of String, ColumnData)
        Dim zip4 As String
        Dim SysDate As DateTimeOffset

        Dim uspsPassword = GetUserPasswordScode()
        Dim mode As String = "0"

        If CancelUSCorrection = True Then Exit Sub  'oh well.

        If db.getCountFromSSQL("select count(*)  from addlist where Valid is null or valid = 'M'") < 1 Then Exit Sub

        Try
            corAddress = New USAddress(db.connection)

            'Setup response table
            If db.DoesTableExist("AddListCor") Then db.DropTable("AddListCor")
            ' SELECT INTO with iaddressid = -1 creates AddListCor with the addlist column types
            ' but no rows; a table left by a failed pass is dropped first.
            db.Execute("select iaddressid, FIRM_NAME,ADD, ADD2, CITY, STATE, ZIP, ZIP_4, ZIP_9, URBANIZATION, VALID, AddType, DELIVERY_POINT, CARRIER_ROUTE,  POBOXTYPE, POBOXNUMBER, LACS, DPV, ELOT, BARCODE, Correct, Correct_Text, Default, Comment, SuiteLink, COUNTY_CODE, COUNTRY, Status into AddListCor From addlist Where iaddressid = -1")

            mode = "1"


            'Put any previously made waiting calls into all 
            ResetConnections()


            SetMainCaption(Lt("Preparing US correction."))

            GetFormMainMenu().ProgressBar.Value = 0
            wasError = False
            System.Windows.Forms.Application.DoEvents()

            mode = "2"
            ' numRecords is the whole job's record count and is sent as expected=, while
            ' totalRecords below counts only the rows pending in this pass; Convert.ToInt32 throws
            ' for a count beyond Integer range.
            numRecords = Convert.ToInt32(ImpFile.recordcount)
            mode = "3"
            r = db.GetDataTable("select iaddressID, FIRM_NAME, ADD, ADD2, CITY, STATE, ZIP, ZIP_9, ZIP_4, URBANIZATION, VALID, AddType, Correct, Correct_Text, DELIVERY_POINT, CARRIER_ROUTE, POBOXTYPE, POBOXNUMBER, LACS, DPV, ELOT, BARCODE, Default, Comment, SuiteLink, COUNTY_CODE, Status  from addlist where Valid is null or valid = 'M' order by iAddressID ")

            Try
                'Set ULS Correction Server Name here
                mode = "3a"
                totalRecords = r.Rows.Count
                mode = "3b"
                ' Exit Sub here still runs the Finally that disposes r, and it skips the
                ' write-back; AddListCor stays until the next pass drops it.
                If totalRecords = 0 Then Exit Sub
                mode = "3c"
                r.PrimaryKey = New DataColumn() {r.Columns("iaddressID")}
                mode = "3d"
                cols = db.GetFieldData("addlist")

                mode = "3e"
                xnRow = 0
                postData = ""
                SysDate = DateTimeOffset.Now

                ' start and CurrBuffer are reset for each pass: CurrBuffer starts at this pass's
                ' MaxBuffer and is the threshold the row loop compares against.
                start = SysDate.ToUnixTimeSeconds()

                TotalDataSize = 0
                CurrBuffer = MaxBuffer
                TotalDataSize = 10 * MaxBuffer
                mode = "3f"

                FixStatus(totalRecords, gCurrentPosition)         '8-25-2020 was clearly set-up to be the status.
                mode = "3g"
                MovePBarCaption(0, Lt("US Correcting "))
                mode = "3h"
                ' Progress restarts at record 1 for every pass.
                gCurrentPosition = 1
                For Each dr In r.Rows
                    ' Each row becomes nine values, each followed by a tab, in the order ID, firm,
                    ' ADD, ADD2, city, state, ZIP, ZIP_4, urbanization, and the row ends with a
                    ' pipe. BlankClean turns tabs and pipes inside values into spaces, so these
                    ' delimiters cannot appear in the data.
                    mode = "3i"

                    'build correct code data      

                    postData &= BlankClean(FVS(dr, "iaddressID")) & vbTab

                    postData &= BlankClean(FVS(dr, "FIRM_NAME")) & vbTab

                    postData &= BlankClean(FVS(dr, "ADD")) & vbTab

                    postData &= BlankClean(FVS(dr, "ADD2")) & vbTab

                    postData &= BlankClean(FVS(dr, "CITY")) & vbTab

                    postData &= BlankClean(FVS(dr, "STATE")) & vbTab

                    zip4 = FVS(dr, "ZIP")
                    ' A three-digit numeric ZIP in PR or VI gets two leading zeros, so 901 is sent
                    ' as 00901; other three-digit ZIPs are sent as they are.
                    If zip4.Length = 3 And IsNumeric(zip4) Then
                        line = FVS(dr, "STATE")
                        If line = "PR" OrElse line = "VI" Then
                            postData &= "00" & BlankClean(zip4) & vbTab
                        Else
                            postData &= BlankClean(zip4) & vbTab
                        End If
                    ElseIf zip4.Length = 4 And IsNumeric(zip4) Then
                        meta = FVS(dr, "STATE")
                        ' A four-digit numeric ZIP in one of the listed states gets one leading
                        ' zero, so 2134 with state MA is sent as 02134. Option Compare Text makes
                        ' these state comparisons case-insensitive.
                        If (meta = "PR" OrElse meta = "VI" OrElse
                                meta = "MA" OrElse meta = "RI" OrElse meta = "NH" OrElse meta = "ME" OrElse meta = "VT" OrElse meta = "CT" OrElse meta = "NJ" OrElse meta = "AE") Then
                            postData &= "0" & BlankClean(zip4) & vbTab
                        Else
                            postData &= BlankClean(zip4) & vbTab
                        End If
                    Else
                        postData &= BlankClean(zip4) & vbTab
                    End If
                    postData &= BlankClean(FVS(dr, "ZIP_4")) & vbTab
                    postData &= BlankClean(FVS(dr, "URBANIZATION")) & vbTab


                    postData = postData & "|"

                    mode = "4"
                    SysDate = DateTimeOffset.Now
                    ' Once more than 10 seconds of the pass have passed, CurrBuffer is held at no
                    ' more than MaxBuffer.
                    If SysDate.ToUnixTimeSeconds() - start > 10 Then
                        If CurrBuffer > MaxBuffer Then CurrBuffer = MaxBuffer
                    End If
                    ' A batch is sent once its text is longer than CurrBuffer, so it includes the
                    ' row that crossed the limit. With a limit of 1000 and rows of about 120
                    ' characters, the ninth row brings the text to about 1080 and triggers the
                    ' send.
                    If Len(postData) > CurrBuffer Then

                        ' fMode keeps its default of 0 in this method, so options is sent as 0.
                        meta = uspsPassword & "&options=" & fMode & "&expected=" & numRecords
                        ' Batches rotate across servers: the index is ServerCounter modulo the
                        ' number of servers, and WaitResult increments ServerCounter after each
                        ' send. With three servers, the fifth batch of the run (ServerCounter 4)
                        ' goes to server 1. ServerCounter is not reset between passes, so the
                        ' rotation continues from the previous pass.
                        currURL = ServerCounter Mod (USServer.Length - 1 + 1)
                        WaitResult("https://" & USServer(currURL) & "/torvevoUSCorO.ASP?" & meta, postData, cols, db, r.Rows.Count, currURL, xnRow, corAddress)
                        xnRow = 0
                        postData = ""
                        ' wasError is set outside this method; when it is set after a send, the
                        ' pass aborts through the catch below with mode 4 in the message.
                        If wasError Then
                            Throw New Exception(Le("Was Error in US Correction waitResult"))
                        End If
                    End If
                    ' A cancel stops reading rows; the text already built is still sent by the
                    ' code after the loop.
                    If CancelUSCorrection Then Exit For
                    ServerRecordCounter += 1
                    xnRow += 1
                Next

                mode = "5"





                meta = uspsPassword & "&options=" & fMode & "&expected=" & numRecords
                ' The remaining partial batch, shorter than CurrBuffer, goes to the next server in
                ' the rotation.
                If postData <> "" Then


                    currURL = ServerCounter Mod (USServer.Length - 1 + 1)
                    WaitResult("https://" & USServer(currURL) & "/torvevoUSCorO.ASP?" & meta, postData, cols, db, r.Rows.Count, currURL, xnRow, corAddress)
                    xnRow = 0

                    DoStatus(Lt("Connections: ") & ConnectionsStillExecuting())


                    mode = "12"
                    postData = ""
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                    System.Windows.Forms.Application.DoEvents()
                    DoStatus(Lt("Connections: ") & ConnectionsStillExecuting())


                    mode = "17"
                End If

                postData = ""
                ' Waits for the outstanding replies and follow-ups before the write-back;
                ' totalRecords is passed both as the row count and as the target position.
                FinishConnections(cols, db, r.Rows.Count, totalRecords, corAddress)
                DoStatus(Lt("Connections: ") & ConnectionsStillExecuting())
                mode = "18"

            Finally
                ' r is disposed whether the loop finished, exited early or threw.
                If Not r Is Nothing Then r.Dispose()
            End Try
            mode = "20"          'update the addlist with the corrected values.
            ' Copies the listed columns from AddListCor into addlist for every ID present in both.
            ' Rows absent from AddListCor keep their pending VALID and are picked up by the next
            ' pass or by the pending-row check after the passes.
            db.Execute("UPDATE addlist
                        INNER JOIN AddListCor on addlist.iaddressid = AddListCor.iaddressid
                        SET addlist.VALID = AddListCor.VALID,
                        addlist.FIRM_NAME = AddListCor.FIRM_NAME,
                        addlist.ADD = AddListCor.ADD,
                        addlist.ADD2 = AddListCor.ADD2,
                        addlist.CITY = AddListCor.CITY,
                        addlist.STATE = AddListCor.STATE,
                        addlist.ZIP = AddListCor.ZIP,
                        addlist.ZIP_4 = AddListCor.ZIP_4,
                        addlist.ZIP_9 = AddListCor.ZIP_9,
                        addlist.URBANIZATION = AddListCor.URBANIZATION,
                        addlist.AddType = AddListCor.AddType,
                        addlist.DELIVERY_POINT = AddListCor.DELIVERY_POINT,
                        addlist.CARRIER_ROUTE = AddListCor.CARRIER_ROUTE,
                        addlist.POBOXTYPE = AddListCor.POBOXTYPE,
                        addlist.POBOXNUMBER = AddListCor.POBOXNUMBER,
                        addlist.LACS = AddListCor.LACS,
                        addlist.DPV = AddListCor.DPV,
                        addlist.ELOT = AddListCor.ELOT,
                        addlist.BARCODE = AddListCor.Barcode,
                        addlist.Correct = AddlistCor.Correct, 
                        addlist.Correct_Text = AddlistCor.Correct_Text, 
                        addlist.Default = AddlistCor.Default,
                        addlist.Comment = AddlistCor.Comment,
                        addlist.SuiteLink = AddlistCor.SuiteLink,
                        addlist.COUNTY_CODE = AddListCor.COUNTY_CODE,
                        addlist.COUNTRY = AddListCor.COUNTRY,
                        addlist.Status = AddListCor.Status")

            mode = "30"  'drop temp table

            ' If an error occurred earlier, the table remains and is dropped at the start of the
            ' next pass.
            db.DropTable("AddListCor")

        Catch ex As Exception
            ' The error is reported but not rethrown, so the next pass still runs.
            UpdateBatchStatusClear()
            GenericException(ex, "IADD:2088", Lt("Error in ProcessUSCorrectionInner") & Le("(") & mode & Le(")"), Lt("Error in US Correction"))
        End Try


    End Sub

    ''' <summary>
    ''' Uses the default progress text for the correction passes.
    ''' </summary>
    Public Sub FixStatus(ByVal maxRecords As Long, ByVal currentPosition As Integer)
        FixStatus(maxRecords, Lt("US Correcting "), currentPosition)
    End Sub

    Private currConnections As Int16
    ''' <summary>
    ''' MaxBuffer is Int16, so batch limits must stay at or below 32767 characters. CurrBuffer is
    ''' the limit in use for the current pass.
    ''' </summary>
    Private MaxBuffer As Int16
    Private CurrBuffer As Integer
    Private TotalDataSize As Integer


    ''' <summary>
    ''' Shows only "Cancelling" while a cancel is pending. Otherwise the percentage is position over
    ''' total: 250 of 1000 gives 25. A position beyond the total shows 100 and is clamped to the
    ''' total, and a total of 0 shows 0. Elapsed seconds since start are shown only once the
    ''' percentage is above 0.
    ''' </summary>
    Public Sub FixStatus(ByVal maxRecords As Long, ByVal prefixText As String, ByVal currentPosition As Integer)

        If CancelUSCorrection Then
            UpdateBatchStatusShort(Lt("Cancelling"))
            Exit Sub
        End If
        Dim pct As Double
        If currentPosition > maxRecords Then
            pct = 100
            currentPosition = CInt(maxRecords)
        ElseIf maxRecords > 0 Then
            pct = 100 * currentPosition / maxRecords
        Else
            pct = 0
        End If
        Dim elapsed As Long
        If pct > 0 Then
            elapsed = DateTimeOffset.Now.ToUnixTimeSeconds() - start
        Else
            elapsed = 0
        End If

        ' The suffix shows the slot count and CurrBuffer in kilobytes: currConnections 3 and
        ' CurrBuffer 20000 give " CInfo: 4:19.5k", and a buffer of 1 shows as ".0k".
        UpdateBatchStatus(prefixText, pct, elapsed, currentPosition, " CInfo: " + (currConnections + 1).ToString() + ":" + (CurrBuffer / 1024).ToString("###.0") + "k")
    End Sub

    ''' <summary>
    ''' Writes the message to iadd.log only when C.LOG_MODE is set.
    ''' </summary>
    Private Sub DoStatus(ByRef param As String)
        C.isProduction()
        If C.LOG_MODE Then D.FileLog(Le("iadd.log"), param)
    End Sub

#End Region

#Region "Parsing received server data"

    ''' <summary>
    ''' lastData keeps the last piece GetPiece returned.
    ''' </summary>
    Private lastData As String
    Private doesntFit As String
    ''' <summary>
    ''' readString holds the decoded reply for each of the ten slots: ExecutePostDataComplete fills
    ''' it, PullResults consumes and clears it, and ResetConnections discards it.
    ''' </summary>
    Private ReadOnly readString(9) As String
    ''' <summary>
    ''' WaitResult sets a slot's flag when it sends a batch on that slot.
    ''' </summary>
    Private ReadOnly onePull(9) As Boolean


    ''' <summary>
    ''' inetURL keeps the URL of the last batch sent on each slot, so a follow-up request from
    ''' PullResults goes to the same server.
    ''' </summary>
    Private ReadOnly inetURL(9) As String
    Private ReadOnly webClients(9) As WebClientEx
    Public Sub ExecutePostDataComplete(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A batch completes with UploadDataCompletedEventArgs, and a follow-up that PullResults
            ' sends with Execute with UploadValuesCompletedEventArgs; both carry these members.
            Dim args As Object = e
            ' The arguments are read late-bound through Object, which relies on Option Strict Off;
            ' UserState carries the slot index given to ExecutePostData or Execute.
            Dim id As Short = CShort(args.UserState)
            ' The slot's buffer is cleared first, so an error or a cancelled request leaves it
            ' empty and PullResults treats the slot as free; errors and exceptions are only
            ' logged.
            readString(id) = String.Empty
            If Not args.Error Is Nothing Then
                LogIt(Lt("US Correction communication error:") & args.Error.ToString(), 0, False)
            ElseIf Not args.Cancelled Then
                readString(id) = System.Text.Encoding.UTF8.GetString(args.Result)
            End If
        Catch ex As Exception
            LogIt(Lt("US Correction exception:") & ex.Message, 0, False)
        End Try
    End Sub

    ''' <summary>
    ''' Example: A|B, a tab, then C becomes "A B C".
    ''' </summary>
    Private Function BlankClean(ByVal value As String) As String
        Return Replace(Replace(value, vbTab, Space(1)), "|", Space(1))
    End Function

    ''' <summary>
    ''' Scans the ten slots and skips busy ones. For an idle slot with a reply, the reply goes to
    ''' USAddress.SetValue, and a non-empty result is sent back on the same slot and URL as a
    ''' reRequest. Returns the lowest idle slot that did not start a follow-up, or -1 when there is
    ''' none. Continuations are counted against urlID, and not per server when urlID is -1, as
    ''' FinishConnections passes it.
    ''' </summary>
    Public Function PullResults(ByRef cols As Dictionary(Of String, ColumnData), ByRef db As DBOLE, ByVal totalRecords As Integer, ByRef urlID As Integer, ByRef addr As USAddress) As Int16
        Dim s As String = ""
        Dim firstOpen As Int16 = -1
        Application.DoEvents()
        For ix As Int16 = 0 To 9
            If webClients(ix).StillExecuting() Then
                Continue For
            End If
            s = ""
            ' TotalDataSize grows by each reply's length; the buffer is emptied before SetValue so
            ' the same reply is not applied twice.
            If readString(ix) <> "" Then
                TotalDataSize += Len(readString(ix))
                s = readString(ix)
                readString(ix) = ""

                s = addr.SetValue(s, cols, db, totalRecords, gCurrentPosition)
            End If
            If s <> "" Then
                'content-type added back in for this re-request
                webClients(ix).AddHeader("Content-Type", "application/x-www-form-urlencoded")
                webClients(ix).Execute(inetURL(ix), "&reRequest=" & s, ix)
                ServerContinuationCounter += 1
                If urlID > -1 Then ServerURLContinuationCount(urlID) += 1
                FixStatus(totalRecords, gCurrentPosition)
                Application.DoEvents()
            ElseIf -1 = firstOpen Then
                firstOpen = ix
            End If
        Next ix
        Return firstOpen
    End Function

    ''' <summary>
    ''' Blocks until a slot at or below currConnections is free, applying finished replies while it
    ''' polls every 100 ms. It has no time limit of its own; a cancel frees slots through
    ''' ResetConnections.
    ''' </summary>
    Private Sub WaitResult(ByVal URL As String, ByRef postData As String, ByRef cols As Dictionary(Of String, ColumnData), ByRef db As DBOLE, ByVal totalRecords As Integer, ByRef urlID As Integer, ByRef urlRecCount As Integer, ByRef addr As USAddress)
        ' open up a slot, send data
        ' pull and apply data while waiting for slot, if any.
        Dim openSlot As Short
        Dim encodedPostData = URLEncode(postData)
        While True
            Application.DoEvents()
            openSlot = PullResults(cols, db, totalRecords, urlID, addr)

            ' PullResults may return a free slot above currConnections; such a slot is not used,
            ' which caps concurrent requests at currConnections + 1. A return of -1 fails the
            ' first test.
            If openSlot >= 0 And openSlot <= currConnections Then

                onePull(openSlot) = True 'signals the slot to pull results back
                ' The log line keeps only the part of URL before "?", so the query string carrying
                ' uspsPassword is left out. The data is logged URL-encoded, while the post sends
                ' postData as given.
                D.FileLog("USCorLogRequest.log", Split(URL, "?")(0) & "&data=" & encodedPostData)
                webClients(openSlot).ExecutePostData(URL, postData, openSlot)

                ' The URL is stored for follow-up requests PullResults makes on this slot. The
                ' per-server tallies use urlID, the server index the caller chose.
                inetURL(openSlot) = URL
                ServerCounter += 1
                ServerURLCalls(urlID) += 1
                ServerURLRecordCount(urlID) += urlRecCount
                Application.DoEvents()
                Exit While
            End If

            System.Threading.Thread.Sleep(100)
        End While
    End Sub

    ' scan for results in open slot, if any.  and reconstruct
    ' from slot, wait up to 60 seconds for return until done, 
    Private Sub FinishConnections(ByRef cols As Dictionary(Of String, ColumnData), ByRef db As DBOLE, ByVal totalRecords As Integer, ByRef maxRecords As Integer, ByRef addr As USAddress)
        ' Polls every 100 ms until no slot is executing and either the 60-second deadline has
        ' passed or gCurrentPosition has reached maxRecords; a cancel or wasError ends the wait
        ' early. A busy slot keeps it waiting past the deadline. Example: if all rows are applied
        ' at 5 seconds but one follow-up is still running, it keeps polling until that request
        ' finishes.
        Const MAX_WAIT_DUR As Long = 60
        Dim deadline As Long = DateTimeOffset.Now.ToUnixTimeSeconds() + MAX_WAIT_DUR
        Do
            If CancelUSCorrection Then Exit Do
            PullResults(cols, db, totalRecords, -1, addr)
            If wasError Then Exit Do
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(100)

        Loop Until ((DateTimeOffset.Now.ToUnixTimeSeconds() > deadline) Or (gCurrentPosition >= maxRecords)) And ConnectionsStillExecuting() = 0
        ' This final pull applies any reply that completed during the last sleep. A follow-up
        ' that it sends is waited for in the same way.
        PullResults(cols, db, totalRecords, -1, addr)
        ' The recursive call starts a fresh 60-second deadline.
        If ConnectionsStillExecuting() > 0 And Not CancelUSCorrection Then FinishConnections(cols, db, totalRecords, maxRecords, addr)
    End Sub
    ''' <summary>
    ''' Counts busy slots among the ten, giving 0 to 10.
    ''' </summary>
    Private Function ConnectionsStillExecuting() As Integer
        Dim ret As Integer = 0
        For x As Int16 = 0 To 9
            If webClients(x).StillExecuting() Then ret += 1
        Next x
        Return ret
    End Function
    ''' <summary>
    ''' Converts a string of two-letter correction codes into descriptive text.
    ''' </summary>
    Private Function GetCorrectText(ByVal data As String) As String
        ' Consumes the codes two characters at a time; a final odd character becomes its own piece
        ' and falls to Unknown Code with its original casing. Example: "aaK1" gives "ZIP+4
        ' Match,Missing/Incorrect Directional" once the leading comma is removed. An empty string
        ' gives an empty result.
        Dim meta As String = ""
        Dim piece As String
        Dim code As String
        Do While Len(data) > 0
            If Len(data) > 2 Then
                piece = data.Substring(0, 2)
                data = Mid$(data, 3)
            Else
                piece = data
                data = ""
            End If
            code = piece.ToUpper()
            Select Case code
                Case "AA"
                    '1st User can create a filter rule that will determine if an existing original zip match needs changing in case of 
                    '   errors in the address (for example the existing zipcode name is x city and physical location does not in reality
                    '   match that location, you can change this yourself).
                    '8-16-2020 changed the naming convention in the full URL server version.
                    meta &= ",ZIP+4 Match"

                Case "A1"
                    meta &= ",ZIP+4 Not Matched"

                Case "A2"
                    meta &= ",Alias Street Name"
                Case "A3"
                    meta &= ",Alternate Record"
                Case "A4"
                    meta &= ",Small Town Default"
                Case "A5"
                    meta &= ",Unique ZIP Default"
                Case "A6"
                    meta &= ",High-rise Alternate"
                Case "A7"
                    meta &= ",EWS rejection"
                Case "A8"
                    meta &= ",Possible dual address"
                Case "A9"
                    meta &= ",DPV used on ZIP4 multiple"
                Case "AC"
                    meta &= ",ZIP4 Level county"
                Case "AN"
                    meta &= ",Result is Non-Deliverable"
                Case "AO"
                    meta &= ",O-type Alias kept"
                Case "AP"
                    meta &= ",P-type (Preferred) Alias."
                Case "AQ"
                    meta &= ",Updated to unique zip"
                Case "AU"
                    meta &= ",Unique ZIP default"
                Case "BB"
                    meta &= ",DPV - all components"
                Case "CC"
                    meta &= ",DPV Secondary number"
                Case "DD"
                    'User can create a filter rule to specify if you want to prevent the changing of C/S for records that have a certain
                    'zip code or delivery office
                    meta &= ",City Name and/or State"
                Case "D1"
                    meta &= ",City from non-mailing"
                Case "D2"
                    meta &= ",Mailing ZIP4 differs from physical ZIP"
                Case "EE"
                    meta &= ",Primary Address"
                Case "E1"
                    meta &= ",Primary address direction or suffix"
                Case "E2", "E5"
                    meta &= ",Street Name"
                Case "E3"
                    meta &= ",Address line standardized"
                Case "E4"
                    meta &= ",Address line questionable"
                Case "E6"
                    meta &= ",Extra Information cleared"
                Case "FF", "FS"
                    meta &= ",Secondary Address/Unit Designator"
                Case "F1"
                    meta &= ",Military"
                Case "G1"
                    meta &= ",General Delivery"
                Case "G4"
                    meta &= ",Out of range alias"
                Case "II"
                    'this is when they switch the address line and the firm name.
                    meta &= ",Firm and address swapped"

                Case "I1", "I2"
                    meta &= ",PR Urb moved"
                Case "HH", "H1"
                    meta &= ",Zipcode"
                Case "JJ"
                    meta &= ",Last Line of Address"
                Case "J1"
                    meta &= ",Failed Address (City, State, Zip match)"
                Case "KK"
                    meta &= ",Multiple Match Address"
                Case "K1"
                    meta &= ",Missing/Incorrect Directional"
                Case "K2"
                    meta &= ",Missing/Incorrect Suffix"
                Case "K3"
                    meta &= ",Missing/ Incorrect Zipcode"
                Case "K4"
                    meta &= ",Missing/ Incorrect City name"
                Case "K5"
                    meta &= ",Missing/ Incorrect PR Urb"
                Case "K6"
                    meta &= ",Overlap in different CRs"
                Case "LL"
                    meta &= ",LACSLink match"
                Case "LM"
                    meta &= ",LACSLink ZIP+4 unconfirmed"
                Case "MA", "MB", "M1"
                    meta &= ",ZIP4 - Street Number"
                Case "MC"
                    meta &= ",ZIP4 - No Such Primary Number"
                Case "MD"
                    meta &= ",ZIP4 - Firm Name"
                Case "ME"
                    meta &= ",Cardinal Point rule"
                Case "M3"
                    meta &= ",DPV - No Such Primary Number"
                Case "NA", "NB"
                    meta &= ",ZIP4 - Unit Number"
                Case "NC"
                    meta &= ",Multiple Match Unit"
                Case "N1"
                    meta &= ",DPV - Unit"
                Case "P1", "P2"
                    meta &= ",ZIP4 - Missing RR/HC/PO Box"
                Case "P3"
                    meta &= ",DPV - Invalid RR/HC/PO BOX"
                Case "Q1", "Q2"
                    meta &= ",PO Box"
                Case "RR"
                    meta &= ",DPV - CMRA"
                Case "R1"
                    meta &= ",DPV - CMRA, no PMB"
                Case "S1"
                    meta &= ",Seasonal Info"
                Case "S2"
                    meta &= ",SuiteLink added"
                Case "S3"
                    meta &= ",STOPLink"
                Case "S4"
                    meta &= ",SuiteLink - Unit"
                Case "UA"
                    meta &= ",ZIP4 - PR Urb"
                Case "UB"
                    meta &= ",PR Urb valid"
                Case "UC", "UD"
                    meta &= ",PR Urb not verified"
                Case "U1"
                    meta &= ",ZIP4 - Unique Zipcode"
                Case "X1"
                    meta &= ",IntelliZIP match"
                Case "Z0"
                    meta &= ",ZIPMOVE match"
                Case "Z1"
                    meta &= ",ZIPMOVE no match/component change"
                Case "Z2"
                    meta &= ",ZIPMOVE no match/invalid new ZIP+4"
                Case "ZC"
                    meta &= ",Z4Change"
                Case "ZZ"
                    meta &= ",Invalid Code(ZZ)"
                Case Else
                    meta &= ",Unknown Code(" + piece + ")"
            End Select
        Loop
        ' Every appended entry starts with a comma and has text after it, so any non-empty result
        ' is longer than 2 and loses its leading comma here.
        If Len(meta) > 2 Then
            meta = Mid$(meta, 2)
        End If

        GetCorrectText = meta
        Return GetCorrectText
    End Function


    ''' <summary>
    ''' Applies the capitalization rules to the data.
    ''' </summary>
    Private Function UpperLowerCaseData(ByVal data As String) As String
        ' param changes only inside PCaps, so each call has to consume part of it for the loop to
        ' end; first is True only for the first call.
        Dim param As String
        param = data
        Dim meta As String = ""
        Dim first As Boolean = True
        Dim opts As New FieldFormattingOptions With {.ruleCapitalization = True}

        Do While Len(param) > 0
            meta &= modFieldFormatting.PCaps(opts, param, first)
            first = False
        Loop
        UpperLowerCaseData = meta
        Return UpperLowerCaseData
    End Function
    ''' <summary>
    ''' Returns the text before the first tp, matched regardless of case, and leaves in param
    ''' everything after the character at that position. With "AB|CD" and "|" it returns AB and
    ''' leaves CD. Without a match it returns all of param and empties it. A separator longer than
    ''' one character leaves its remaining characters at the start of param.
    ''' </summary>
    Private Function GetPiece(ByRef param As String, ByVal tp As String) As String
        Dim x As Integer
        x = InStr(param, tp, vbTextCompare)
        If x > 0 Then
            GetPiece = param.Substring(0, x - 1)
            param = Mid$(param, x + 1)
        Else
            GetPiece = param
            param = ""
        End If
        lastData = GetPiece
        Return GetPiece
    End Function

#End Region


#Region "Adjustments"
    ''' <summary>
    ''' Acts only when exactly one of the two lines is blank; with both filled it returns at once.
    ''' It moves a unit designator with its number, or PO BOX with its number, out of the combined
    ''' text into Address1 and leaves the rest in Address2. Example: Address1 blank and Address2
    ''' "123 Main St Apt 4" become "Apt 4" and "123 Main St ", with the trailing space kept.
    ''' </summary>
    Public Sub USCorMapTwoLine(ByRef Address1 As OleDb.OleDbParameter, ByRef Address2 As OleDb.OleDbParameter)
        Dim data As String()
        Dim newData As String
        Dim foundAt As Integer
        newData = ""
        If Address1.Value.ToString.Trim.Length = 0 Then
            newData = ReplaceAll(Address2.Value.ToString, "  ", " ")
        ElseIf Address2.Value.ToString.Trim.Length = 0 Then
            newData = ReplaceAll(Address1.Value.ToString, "  ", " ")
        Else
            Exit Sub            'fix-e15 
        End If
        ' Words are matched in upper case, but the moved text is cut from newData at the same
        ' position, so it keeps its original casing.
        data = Split(newData.ToUpper, " ")
        Dim maxCount As Integer = data.Length - 1
        ' The last word cannot start a match because a number must follow it. newData is not
        ' changed by a move, so a later match in the same text overwrites both parameters again.
        For x As Integer = 0 To maxCount - 1      'last element can't match
            ' The pipe-delimited list makes this a whole-word test, so APTS or AP do not match.
            If Len(data(x)) > 0 And (InStr("|APT|UNIT|FL|STE|BLDG|RM|DEPT|", "|" & data(x) & "|") > 0) Then
                ' The number is accepted when it is fully numeric or numeric apart from one last
                ' character, such as 12B.
                If Len(data(x + 1)) > 0 AndAlso (IsNumeric(data(x + 1)) Or
                    (Len(data(x + 1)) > 1 And IsNumeric(data(x + 1).Substring(0, Len(data(x + 1)) - 1)))) Then
                    Dim rep As String
                    rep = Trim$(data(x)) & " " & Trim$(data(x + 1))


                    foundAt = InStr(newData.ToUpper(), rep, CompareMethod.Text)
                    If foundAt > 0 Then
                        Address1.Value = Mid$(newData, foundAt, Len(rep))
                        Address2.Value = newData.Substring(0, foundAt - 1) & Mid$(newData, foundAt + Len(rep))
                    End If

                End If
            ElseIf data(x) = "PO" And data(x + 1) = "BOX" And x <= maxCount - 2 AndAlso IsNumeric(data(x + 2)) Then
                ' The x <= maxCount - 2 test before AndAlso keeps data(x + 2) in range. Example:
                ' "PO BOX 55 Smalltown" with the other line blank puts "PO BOX 55" in Address1 and
                ' " Smalltown" in Address2.
                Dim rep As String
                rep = "PO BOX " & data(x + 2)
                foundAt = InStr(newData.ToUpper(), rep, CompareMethod.Text)
                If foundAt > 0 Then
                    Address1.Value = Mid$(newData, foundAt, Len(rep))
                    Address2.Value = newData.Substring(0, foundAt - 1) & Mid$(newData, foundAt + Len(rep))
                End If
            End If
        Next x
    End Sub
    ''' <summary>
    ''' NB1=NC3  see if this is still true
    ''' takes params from either ADD1 or ADD2 and fixes street suffix.
    ''' Caller will add the street suffix to the other suffix field if defined.
    ''' 
    ''' </summary>
    ''' <param name="param"></param>
    ''' <returns></returns>
    Public Function USCorMapLongStreetType(ByVal param As String) As String

        ' The surrounding spaces let each rule match whole words, including the first and last
        ' word, and the rules apply in order regardless of case. ST is expanded only as the last
        ' word, and that test uses = under Option Compare Text. Example: "Main St" becomes "Main
        ' STREET", while "St James Ave" becomes "St James AVENUE".
        param = " " & param & " "
        param = Replace(param, " W ", " WEST ", 1, -1, CompareMethod.Text)
        param = Replace(param, " O ", " WEST ", 1, -1, CompareMethod.Text)
        param = Replace(param, " S ", " SOUTH ", 1, -1, CompareMethod.Text)
        param = Replace(param, " N ", " NORTH ", 1, -1, CompareMethod.Text)
        param = Replace(param, " E ", " EAST ", 1, -1, CompareMethod.Text)

        param = Replace(param, " CP ", " BP ", 1, -1, CompareMethod.Text)
        param = Replace(param, " HTS ", " HEIGHTS ", 1, -1, CompareMethod.Text)
        param = Replace(param, " AVE ", " AVENUE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " AV ", " AVENUE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RD ", " ROAD ", 1, -1, CompareMethod.Text)
        param = Replace(param, " STR ", " STREET ", 1, -1, CompareMethod.Text)

        param = Replace(param, " BLVD ", " BOULEVARD ", 1, -1, CompareMethod.Text)
        param = Replace(param, " BOUL ", " BOULEVARD ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CRES ", " CRESCENT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CRT ", " COURT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CT ", " COURT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " DR ", " DRIVE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " STN ", " STATION ", 1, -1, CompareMethod.Text)
        param = Replace(param, " LCD ", " LETTER CARRIER DEPOT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PDF ", " LETTER CARRIER DEPOT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PO ", " POST OFFICE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " BCP ", " POST OFFICE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CDO ", " COMMERCIAL DEALERSHIP OUTLET ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CC ", " COMMERCIAL DEALERSHIP OUTLET ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CMC ", " COMMUNITY MAIL CENTER ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CPC ", " COMMUNITY MAIL CENTER ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RPO ", " RETAIL POSTAL OUTLET ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CSP ", " RETAIL POSTAL OUTLET ", 1, -1, CompareMethod.Text)
        param = Replace(param, " C ", " CENTRE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CAR ", " CARRE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CDS ", " CUL DE SAC ", 1, -1, CompareMethod.Text)
        param = Replace(param, " CIR ", " CIRCLE ", 1, -1, CompareMethod.Text)    'fix-e15
        param = Replace(param, " CIRCT ", " CIRCUIT ", 1, -1, CompareMethod.Text)  'fix-e15
        param = Replace(param, " CTR ", " CENTRE ", 1, -1, CompareMethod.Text)     'fix-e15

        ' fix for 9-15-03a  
        param = Replace(param, " PLAT ", " PLATEAU ", 1, -1, CompareMethod.Text) '1997-02-01 PLAT formerly a street suffix now PLATEAU
        param = Replace(param, " PROM ", " PROMENADE ", 1, -1, CompareMethod.Text) '1997-02-01 PROM street suffix short for PROMENADE
        param = Replace(param, " ESTATE ", " ESTATES ", 1, -1, CompareMethod.Text)
        param = Replace(param, " EXPY ", " EXPRESSWAY ", 1, -1, CompareMethod.Text)
        param = Replace(param, " FWY ", " FREEWAY ", 1, -1, CompareMethod.Text)
        param = Replace(param, " ESPL ", " ESPLANADE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " GDNS ", " GARDENS ", 1, -1, CompareMethod.Text)
        param = Replace(param, " GRNDS ", " GROUNDS ", 1, -1, CompareMethod.Text)
        param = Replace(param, " HARBR ", " HARBOUR ", 1, -1, CompareMethod.Text)
        param = Replace(param, " HGHLDS ", " HIGHLANDS ", 1, -1, CompareMethod.Text)
        param = Replace(param, " HWY ", " HIGHWAY ", 1, -1, CompareMethod.Text)
        param = Replace(param, " IMP ", " IMPASSE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " LKOUT ", " LOOKOUT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " LMTS ", " LIMITS ", 1, -1, CompareMethod.Text)
        param = Replace(param, " LN ", " LANE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PASS ", " PASSAGE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PKY ", " PARKWAY ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PL ", " PLACE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PT ", " POINT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PTWAY ", " PATHWAY ", 1, -1, CompareMethod.Text)
        param = Replace(param, " PVT ", " PRIVATE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RDPT ", " RONDPOINT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RG ", " RANGE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RLE ", " RANGE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RTE ", " ROUTE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " SQ ", " SQUARE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " SUBDIV ", " SUBDIVISION ", 1, -1, CompareMethod.Text)
        param = Replace(param, " TERR ", " TERRACE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " THICK ", " THICKET ", 1, -1, CompareMethod.Text)
        param = Replace(param, " TLINE ", " TOWNLINE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " TRNABT ", " TURNABOUT ", 1, -1, CompareMethod.Text)
        ' end fix for 9-15-03a 


        'ST after everything else
        If param.Length >= 4 AndAlso param.Substring(param.Length - 4) = " ST " Then param = param.Substring(0, param.Length - 4) & " STREET "
        USCorMapLongStreetType = Trim$(param)
        Return USCorMapLongStreetType
    End Function

    ''' <summary>
    ''' Could be AL and SL swapped.
    ''' </summary>
    ''' <param name="param"></param>
    ''' <returns></returns>
    Public Function USCorMapLongSuiteType(ByVal param As String) As String
        ' Uses the same whole-word padding as the street version: "Ste 200" becomes "SUITE 200",
        ' while letters inside longer words are left alone.
        param = " " & param & " "
        param = Replace(param, " APT ", " APARTMENT ", 1, -1, CompareMethod.Text)
        param = Replace(param, " BLDG ", " BUILDING ", 1, -1, CompareMethod.Text)
        param = Replace(param, " FL ", " FLOOR ", 1, -1, CompareMethod.Text)
        param = Replace(param, " STE ", " SUITE ", 1, -1, CompareMethod.Text)
        param = Replace(param, " RM ", " ROOM ", 1, -1, CompareMethod.Text)
        param = Replace(param, " DEPT ", " DEPARTMENT ", 1, -1, CompareMethod.Text)
        USCorMapLongSuiteType = Trim$(param)
        Return USCorMapLongSuiteType
    End Function

    ''' <summary>
    ''' Looks for code at an even offset, that is on a two-character code boundary, and retries from
    ''' the next character after each odd hit. Example: in "K1AA", "AA" is found at 2 and returns
    ''' True. "1A" is found only at 1; the next search returns -1, pos becomes 0, and the loop ends
    ''' with False. An empty code matches at 0 and returns True.
    ''' </summary>
    Public Function IsCodeThere(ByVal correctionCodes As String, ByRef code As String) As Boolean

        Dim pos As Integer = 0
        Do
            pos = correctionCodes.IndexOf(code, pos)
            If pos Mod 2 = 0 Then ' code starts at an even number if exists
                Return True
            Else
                pos += 1
            End If
        Loop Until pos = -1 Or pos <= 0 '0 can't happen.
        Return False
    End Function


#End Region

End Module

#End Region
