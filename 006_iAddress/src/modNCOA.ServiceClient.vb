Option Compare Text

' modNCOA: the client of the Canadian move update (NCOA) service, called by the
' automation's and the Move update menu's CA run (modAutomate.NcoaAndADM: AutoSetupNcoaProcessing) and by
' WebClientArray.ProcessReturnNCOA for each reply page (UpdateNCOA). It works like the US client
' (modNCOAUS).
' The service lives at SERVERURL(PROCESSNCOARECORDS) (modNCOAConstants):
'  - OpenJob (OpenTousJob for a forced TOUS run "J", OpenJobCMAOnly for DNM only, and
'    OpenJobMoveUpdateExtraOnly for deceased only) opens the job on the user's account and answers
'    its job number; any other answer is the server's refusal (no subscription), and the run stops.
'  - NCOA takes the job's records in batches (jobID, batch, records: one record a line, its fields
'    separated by tabs: iAddressID, first, middle, last name, suffix, company, combined name, ADD,
'    ADD2, CITY, PROV, PC) and answers pages; "continuation=n" asks for page n of the results.
'    A page: its first line the number of the next page, or -1 after the last one; then one line a
'    record, fields separated by tabs: iAddressID, NCOA code, DNM code, deceased code, then the new
'    address of a move (ADD, ADD2, CITY, PROV, PC, COUNTRY). The codes are those that the job keeps
'    before an apply: UB, UF, UI (a business, family or individual move, a third letter D for an
'    estate), UN (a nixie), NM (no match), UM (unmatchable); UC (DNM); UD (deceased); an empty code
'    leaves the record's code of that kind as it is.
'  - CloseJobV5 records the job's counts on the account (PASS).
Partial Module modNCOA

    Private Const NCOA_BATCH_SIZE As Integer = 500

    ''' <summary>Batches whose last page came back during the current run.</summary>
    Private ncoaBatchesDoneCA As Integer
    ''' <summary>The server's answer where a page was expected; the run stops on it.</summary>
    Private ncoaPageErrorCA As String = ""

    ''' <summary>
    ''' Runs the Canadian move update of the job: opens the job on the server (the subscription
    ''' check), sends the job's uncoded records through a WebClientArray and reads the pages back
    ''' (UpdateNCOA), records the counts on the server, then applies and purges as the run's choices
    ''' say and shows the results when the run is interactive. Returns NOCANCEL (0) when done,
    ''' YESCANCEL when cancelled, norecords when no record is left to send, errorReturn when the
    ''' server refused or failed.
    ''' </summary>
    Public Function AutoSetupNcoaProcessing(ByRef nameinfo As NcoaNameInfo, ByVal doNcoa As Boolean, ByVal runCMA As Boolean, ByVal runCDL As Boolean,
                                            ByVal options As Short, ByVal jobName As String, ByVal endUserName As String, ByVal endUserTous As String,
                                            ByVal serviceProviderTous As String, ByVal isTest As String, ByVal ncoaAcctID As String, ByVal createAccount As String) As Integer
        ' 128 only CMA records, 512 only CDL records (Auto_part_ncoaProcess).
        Dim doCMA As Boolean = runCMA Or (options And 128) = 128
        Dim doCDL As Boolean = runCDL Or (options And 512) = 512
        Dim codeColumn As String = If(doNcoa, "NCOA", If(doCMA, "DNM_CODES", "MVUP_CODES"))
        Dim openSite As String = If(doNcoa, If(isTest = "J", OPENTOUSNCOAJOB, OPENNCOAJOB), If(doCMA, OPENCMAONLYJOB, OPENMUEXTRAJOB))
        Dim updatesToApply As New Dictionary(Of String, UpdateLineResult)
        Dim names As NcoaNameInfo = nameinfo
        Dim rv As Integer = NOCANCEL
        Dim wasOpenADO As Boolean = ImpFile.CloseADO
        ncoaCancelCA = NOCANCEL
        ncoaBatchesDoneCA = 0
        ncoaPageErrorCA = ""
        Try
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                Dim codeColumns As New List(Of String)
                For Each col In {If(doNcoa, "NCOA", ""), If(doCMA, "DNM_CODES", ""), If(doCDL, "MVUP_CODES", "")}
                    If col <> "" Then codeColumns.Add(col)
                Next
                ' The records that this kind of run has not coded yet.
                Dim records As DataTable = db.GetDataTable("SELECT * FROM addlist" & If(db.DoesFieldExist("addlist", codeColumn), " WHERE [" & codeColumn & "] IS NULL OR [" & codeColumn & "] = ''", "") & " ORDER BY iAddressID")
                If records.Rows.Count = 0 Then Return norecords

                SetMainCaption(Lt("Connecting to Move Update Server"))
                Dim jobID As String
                Using wc As New WebClientEx()
                    wc.AddParameters(GetUserPasswordScodeArray(), "jobName=" & jobName, "endUser=" & endUserName, "EUID=" & endUserTous, "SPID=" & serviceProviderTous,
                                     "test=" & isTest, "options=" & options, "records=" & records.Rows.Count, "wlLoginID=" & ncoaAcctID, "SASID=" & createAccount)
                    jobID = Trim(wc.Post(HTTPPATH() & SERVERURL(PROCESSNCOARECORDS), openSite, wc.GetParameters(), False))
                End Using
                If Not IsNumeric(jobID) Then
                    ' The server opens a job only for an account that holds the move update subscription.
                    NcoaMessageCA(If(jobID = "", Lt("The server is not responding as expected."), Lt("The move update server refused the job:") & " " & jobID))
                    Return errorReturn
                End If

                ' The job's code columns (a job that has them counts as moved-updated) once the job is open.
                For Each col In codeColumns
                    db.AddDatabaseField("addlist", col, 4, Nothing)
                Next
                If doNcoa Then CreateNcoaTable(db)
                Using commandUpdate As New OleDb.OleDbCommand("UPDATE addlist SET " & String.Join(", ", codeColumns.Select(Function(col) "[" & col & "] = ?")) & " WHERE iAddressID = ?", db.connection)
                    For Each col In codeColumns
                        commandUpdate.Parameters.AddWithValue(col, "")
                    Next
                    commandUpdate.Parameters.AddWithValue("iAddressID", 0)
                    GetFormMainMenu.cmdCancelNcoa.Enabled = True
                    GetFormMainMenu.cmdCancelNcoa.Visible = True
                    SetPBar(Lt("Updating NCOA values to job"))
                    Dim url As String = HTTPPATH() & SERVERURL(PROCESSNCOARECORDS) & PROCESSNCOARECORDS
                    Dim staticPostData As String = GetUserPasswordScode() & "&jobID=" & URLEncode(jobID)
                    Dim batches As Integer = 0
                    Using webArr As New WebClientArray(3, WebClientArray.PROCESS_TYPE.NCOA)
                        For first As Integer = 0 To records.Rows.Count - 1 Step NCOA_BATCH_SIZE
                            batches += 1
                            Dim lines = records.Rows.Cast(Of DataRow).Skip(first).Take(NCOA_BATCH_SIZE).Select(Function(r) RecordLine(r, names))
                            webArr.WaitResult(url, staticPostData & "&batch=" & batches & "&records=" & URLEncode(String.Join(vbLf, lines)), Nothing, commandUpdate, updatesToApply, staticPostData)
                            If ncoaCancelCA <> NOCANCEL Then Exit For
                        Next
                        ' Each batch is done once its last page (continuation -1) has been read.
                        While ncoaBatchesDoneCA < batches And ncoaCancelCA = NOCANCEL And ncoaPageErrorCA = ""
                            webArr.RequestsStillExecuting(url, Nothing, commandUpdate, updatesToApply, staticPostData)
                            Threading.Thread.Sleep(100)
                        End While
                        If ncoaCancelCA <> NOCANCEL Or ncoaPageErrorCA <> "" Then webArr.CancelAll()
                    End Using
                End Using

                If ncoaCancelCA <> NOCANCEL Or ncoaPageErrorCA <> "" Then
                    ' A run that did not end leaves nothing to apply: its table and codes go.
                    If ncoaPageErrorCA <> "" Then
                        NcoaMessageCA(Lt("The move update server refused the job:") & " " & ncoaPageErrorCA)
                    Else
                        IAddressMessage(Nothing, MessageType.mtInformation, Lt("NCOA Cancelled; Purging update table and status"), "")
                    End If
                    If db.DoesTableExist("NCOAupdate") Then db.Execute("DROP TABLE NCOAupdate")
                    For Each col In codeColumns
                        db.Execute("UPDATE addlist SET [" & col & "] = ''")
                    Next
                    Return If(ncoaCancelCA <> NOCANCEL, YESCANCEL, errorReturn)
                End If

                Using wc As New WebClientEx()
                    wc.AddParameters(GetUserPasswordScodeArray(), "jobID=" & jobID, "Records_Processed=" & updatesToApply.Count, "Job_Name=" & jobName)
                    wc.AddParameters(NcoaCounts(updatesToApply.Values).Select(Function(count) count.Key & "=" & count.Value).ToArray())
                    Dim closeReply As String = Trim(wc.Post(HTTPPATH() & SERVERURL(PROCESSNCOARECORDS), CLOSENCOAJOB, wc.GetParameters(), False))
                    If closeReply <> "PASS" Then LogIt(Lt("Transaction counts were not recorded on the server for reporting.") & " " & closeReply, 2, False)
                End Using
            End Using

            If doNcoa Then ImpFile.hasNCOA = True
            If doCMA Then ImpFile.hasCMA = True
            If doCDL Then
                ImpFile.hasMUExtra = True
                ImpFile.hasCDL = True
            End If
            ImpFile.OpenADO()
            If doNcoa Then FillOutNcoaTableOLDNEEDSTOCHANGEFORUSNCOA()
            ImpFile.CloseADO()

            ' As the US run: the moves applied and the records purged as the run's choices say.
            Using views As New FormNCOAview2()
                Dim said As String = ""
                Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                    If doNcoa And autoApplyMatches Then said &= views.ApplyChanges(db) & Environment.NewLine
                    If doNcoa And autoPurgeNixies Then said &= views.PurgeNixies(db, True) & Environment.NewLine
                    If doCMA And autoPurgeCMA Then said &= views.PurgeCMA(db, True) & Environment.NewLine
                    If doCDL And autoPurgeCDL Then said &= views.PurgeCDL(db, True) & Environment.NewLine
                End Using
                ImpFile.OpenADO()
                If said.Trim() <> "" And Not typeAutomate.Automation_ON Then MsgBox(said, MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
                If Not typeAutomate.Automation_ON Then views.DoView(False)
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("NCOA failed with an unexpected error"))
            rv = errorReturn
        Finally
            GetFormMainMenu.cmdCancelNcoa.Enabled = False
            GetFormMainMenu.cmdCancelNcoa.Visible = False
            UnsetPBar()
            If wasOpenADO Then ImpFile.OpenADO()
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Reads one reply page of the service (see the file's header): writes each record's codes to
    ''' addlist through commandUpdate (its parameters named after the code columns, then the id),
    ''' keeps them in updatesToApply, adds a move or nixie to NCOAupdate once, and saves the run's
    ''' counts in the job for the transaction report. Returns the next page's number, or -1 after
    ''' the last page and on a reply that is not a page (kept as the run's error).
    ''' </summary>
    Public Function UpdateNCOA(ByVal text As String, ByRef commandUpdate As OleDb.OleDbCommand, ByRef updatesToApply As Dictionary(Of String, UpdateLineResult)) As Integer
        Dim lines() As String = text.Replace(vbCr, "").Split(CChar(vbLf))
        Dim continuation As Integer
        If Not Integer.TryParse(lines(0).Trim(), continuation) Then
            ncoaPageErrorCA = text.Trim()
            continuation = -1
        End If
        For Each line As String In lines.Skip(1)
            Dim f() As String = (line & New String(CChar(vbTab), 9)).Split(CChar(vbTab)).Select(Function(v) v.Trim()).ToArray()
            Dim id As Integer
            If Not Integer.TryParse(f(0), id) Then Continue For
            Dim result As UpdateLineResult = Nothing
            If updatesToApply.TryGetValue(f(0), result) Then
                If f(1) <> "" Then result.NCOA = f(1)
                If f(2) <> "" Then result.DNM = f(2)
                If f(3) <> "" Then result.MVUP = f(3)
            Else
                result = New UpdateLineResult(f(1), f(2), f(3))
                updatesToApply.Add(f(0), result)
            End If
            If Not result.IsInserted AndAlso result.NCOA Like "U[BFIN]*" Then
                Using insert As New OleDb.OleDbCommand("INSERT INTO NCOAupdate ([Update], IAddressID, NCOA, Ncoa_add1, Ncoa_add2, Ncoa_City, Ncoa_Prov, Ncoa_PC, Ncoa_Cntry) VALUES ('Y', ?, ?, ?, ?, ?, ?, ?, ?)", commandUpdate.Connection)
                    insert.Parameters.AddWithValue("IAddressID", id)
                    insert.Parameters.AddWithValue("NCOA", result.NCOA)
                    For i As Integer = 4 To 9
                        insert.Parameters.AddWithValue("Ncoa" & i, f(i))
                    Next
                    insert.ExecuteNonQuery()
                End Using
                result.IsInserted = True
            End If
            For Each p As OleDb.OleDbParameter In commandUpdate.Parameters
                Select Case p.ParameterName
                    Case "NCOA" : p.Value = If(result.NCOA, "")
                    Case "DNM_CODES" : p.Value = If(result.DNM, "")
                    Case "MVUP_CODES" : p.Value = If(result.MVUP, "")
                    Case Else : p.Value = id
                End Select
            Next
            commandUpdate.ExecuteNonQuery()
        Next
        ' As SaveField: a job without its Save table keeps no counts.
        Try
            For Each count In NcoaCounts(updatesToApply.Values)
                Using save As New OleDb.OleDbCommand("UPDATE Save SET [Value] = ? WHERE Idx = ?", commandUpdate.Connection)
                    save.Parameters.AddWithValue("Value", CStr(count.Value))
                    save.Parameters.AddWithValue("Idx", count.Key)
                    If save.ExecuteNonQuery() = 0 Then
                        save.CommandText = "INSERT INTO Save ([Value], Idx) VALUES (?, ?)"
                        save.ExecuteNonQuery()
                    End If
                End Using
            Next
        Catch ex As OleDb.OleDbException
        End Try
        If continuation < 0 Then
            ncoaBatchesDoneCA += 1
            Return -1
        End If
        Return continuation
    End Function

    ''' <summary>
    ''' The counts of the run's results that the transaction report reads from the job (Save), for
    ''' each kind of code that the run returned: moves by type, nixies, no match, unmatchable; DNM;
    ''' deceased.
    ''' </summary>
    Private Function NcoaCounts(ByVal results As IEnumerable(Of UpdateLineResult)) As Dictionary(Of String, Integer)
        Dim counts As New Dictionary(Of String, Integer)
        If results.Any(Function(r) r.NCOA <> "") Then
            For Each kind In {"B", "F", "I", "N"}
                counts("NCOA_RESULT_" & kind) = results.Count(Function(r) Left(r.NCOA, 2) = "U" & kind)
            Next
            counts("NCOA_RESULT_NM") = results.Count(Function(r) Left(r.NCOA, 2) = "NM")
            counts("NCOA_RESULT_UM") = results.Count(Function(r) Left(r.NCOA, 2) = "UM")
        End If
        If results.Any(Function(r) r.DNM <> "") Then counts("DNM_RESULT_C") = results.Count(Function(r) r.DNM = "UC")
        If results.Any(Function(r) r.MVUP <> "") Then counts("CDL_RESULT_D") = results.Count(Function(r) InStr(r.MVUP, "UD") > 0)
        Return counts
    End Function

    ''' <summary>One record as the service takes it (see the file's header).</summary>
    Private Function RecordLine(ByVal row As DataRow, ByVal nameinfo As NcoaNameInfo) As String
        Dim values As New List(Of String) From {row("iAddressID").ToString()}
        For Each field As String In {nameinfo.ncoaFirstName, nameinfo.ncoaMiddleName, nameinfo.ncoaLastName, nameinfo.ncoaNameSuffix,
                                     nameinfo.ncoaCompanyName, nameinfo.ncoaCombinedName, "ADD", "ADD2", "CITY", "PROV", "PC"}
            ' A name is a column, or the wizard's combined text of [column] [column] ...
            Dim spec As String = If(String.IsNullOrWhiteSpace(field) OrElse field.Contains("["), If(field, ""), "[" & field & "]")
            values.Add(Text.RegularExpressions.Regex.Replace(spec, "\[([^\]]+)\]", Function(m) If(row.Table.Columns.Contains(m.Groups(1).Value), row(m.Groups(1).Value).ToString(), "")).Trim())
        Next
        Return String.Join(vbTab, values.Select(Function(v) v.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")))
    End Function

    ''' <summary>
    ''' The move update table of a Canadian job: the new address of each move (Ncoa_*), the input
    ''' (ORIG) and the address before the move (CORR) of the columns that the job holds, the
    ''' Canadian address ones always (the view, the export and RestoreNCOA read them).
    ''' </summary>
    Private Sub CreateNcoaTable(ByVal db As DBOLE)
        If db.DoesTableExist("NCOAupdate") Then Return
        Dim always As String() = {"ORIGADD", "ORIGADD2", "ORIGCITY", "ORIGPROV", "ORIGPC", "ORIGCNTRY", "ADD", "ADD2", "CITY", "PROV", "PC", "COUNTRY"}
        Dim cols As New List(Of String) From {"[Update] TEXT(1)", "[IAddressID] INTEGER", "[NCOA] TEXT(4)", "[Ncoa_add1] TEXT(40)", "[Ncoa_add2] TEXT(40)",
                                              "[Ncoa_City] TEXT(40)", "[Ncoa_Prov] TEXT(2)", "[Ncoa_PC] TEXT(7)", "[Ncoa_Cntry] TEXT(15)"}
        For Each c As String In OrigColumns.Concat(CorrColumns)
            If always.Contains(c) OrElse db.DoesFieldExist("addlist", c) Then cols.Add("[" & If(OrigColumns.Contains(c), c, CorrName(c)) & "] TEXT(100)")
        Next
        db.Execute("CREATE TABLE [NCOAupdate] (" & String.Join(", ", cols) & ")")
        db.Execute("CREATE UNIQUE INDEX [IAddressID] ON [NCOAupdate] ([IAddressID] ASC)")
    End Sub

    ''' <summary>The run's stop, as the US client shows its own (logged; a window unless quiet).</summary>
    Private Sub NcoaMessageCA(ByVal reason As String)
        Using f As New FormNCOAinformation
            f.DisplayMessage(Lt("Canadian NCOA Processing Failed.") & Environment.NewLine & reason & Environment.NewLine _
                             & Lt("Please contact support at ") & Environment.NewLine & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 5.</>")
        End Using
    End Sub

End Module
