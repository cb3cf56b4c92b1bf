' Validates the email column of the job's addlist table by posting addresses in small batches to a
' web service, then writes each result's status, risk and disposable flag back to three result
' columns. It can then produce a PDF summary. Process first checks the subscription balance and
' job state, then closes the shared ADO connection so it can open the work file itself. It selects
' only rows that have an email but no validity result yet, so a rerun picks up just the rows still
' unwritten. Batches that raise a WebException are retried one address at a time after the file is
' closed, and all collected responses are saved in one transaction before DoReport runs. The
' progress bar covers sending from 0 to 50 and saving from 50 to 100.
Imports System.Text
Imports System.Data.OleDb
Imports iAddress.modStandardUtils
Imports System.Web.Script.Serialization

Public Class EmailValidation

    Public Function Process(emailOptions As EmailOptions, displayReport As Boolean) As Boolean

        Dim reopenDB As Boolean = False

        ' Each request carries at most this many addresses, so 12 selected rows go out as requests
        ' of 5, 5 and 2.
        Dim CHUNK_SIZE As Integer = 5

        ' Holds the addresses of every batch whose request threw a WebException, so each can be
        ' sent again on its own once the batch loop is done.
        Dim failed As New List(Of JSONWSAddress)

        ' A balance of zero or less stops the job before the progress bar or the work file is
        ' touched.
        Dim recordsRemaining As Long = Subscription.getRecordsRemaining(91)

        ' Three gates are checked in order: no balance, a job record count larger than the
        ' balance, and no open job. Each one shows a message and returns False.
        If recordsRemaining <= 0 Then
            IAddressMessage(Lt("A Subscription to email validation with active records is required."), MessageType.mtInformation)
            Return False
        ElseIf ImpFile.recordcount > recordsRemaining Then
            IAddressMessage(
                Lt("You will require") + " " + FormatNumber(ImpFile.recordcount, 0) + " " + Lt("transactions to run this job.") + Environment.NewLine +
                Lt("You only have") + " " + FormatNumber(recordsRemaining, 0) + " " + Lt("transactions remaining.") + Environment.NewLine +
                Lt("Please contact Example Software Ltd. at ") + Environment.NewLine +
                " 555-0100 or 1-800-555-0100 extension 5.", MessageType.mtInformation)
            Return False
        ElseIf Not ImpFile.jobLoaded And ImpFile.dbADO Is Nothing Then
            'This should never happen as there is no UI for this yet.
            IAddressMessage(Lt("You must first Create or Open a Job to continue"), MessageType.mtInformation)
            Return False
        End If

        Dim oSerializer As New JavaScriptSerializer()
        ' Starts empty, and each element is one raw response string for a batch; if it is still
        ' empty at save time, Process returns False and no report is made.
        Dim JSON(-1) As String
        Dim sJSON As String

        EnablePBar()
        SetMainCaption(Lt("Processing email validation"))
        MovePBar(0)

        Dim oTaskIn As New JSONWSTask()

        ' Counts the response strings saved so far, which drives the second half of the progress
        ' bar.
        Dim counterOut As Integer

        Try
            ' Remembers whether the shared connection was open, so the Finally at the end reopens
            ' it only in that case.
            reopenDB = ImpFile.CloseADO()

            '------------------------------------------------------------------------
            '   Define what is being sent to email validation
            '------------------------------------------------------------------------
            Using dao As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' Result columns are created on first use and must exist before the SELECT below,
                ' which filters on the validity column being null.
                If Not dao.DoesFieldExist("addlist", C.ADDLIST_COLUMN_EMAIL_VALID_NAME) Then
                    dao.AddDatabaseField("addlist", C.ADDLIST_COLUMN_EMAIL_VALID_NAME, C.ADDLIST_COLUMN_EMAIL_VALID_SIZE, "")
                End If
                If Not dao.DoesFieldExist("addlist", C.ADDLIST_COLUMN_EMAIL_RISK_NAME) Then
                    dao.AddDatabaseField("addlist", C.ADDLIST_COLUMN_EMAIL_RISK_NAME, C.ADDLIST_COLUMN_EMAIL_RISK_SIZE, "")
                End If
                If Not dao.DoesFieldExist("addlist", C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME) Then
                    dao.AddDatabaseField("addlist", C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME, C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_SIZE, "")
                End If
                ' Column 0 is iAddressID and column 1 is the email; both are read by position
                ' below.
                Using dt As DataTable = dao.GetDataTable($"SELECT iAddressID, {emailOptions.EmailColumnName} FROM {"addlist"} WHERE ({emailOptions.EmailColumnName} is not null and {emailOptions.EmailColumnName} <> '')  and {C.ADDLIST_COLUMN_EMAIL_VALID_NAME} is null")
                    ' This compares the balance against the rows actually selected, which can be
                    ' fewer than the job record count checked earlier because already validated or
                    ' empty rows are left out.
                    If recordsRemaining < dt.Rows.Count Then
                        IAddressMessage(Lt("The email validation subscription does not have the required records to complete this request.") + vbNewLine +
                                        Lt("Records remaining") + " = " + CStr(recordsRemaining) + vbNewLine +
                                        Lt("Emails to validate") + " = " + CStr(dt.Rows.Count), MessageType.mtInformation)
                        ' Leaving the Try closes the file first; the block below then returns False with
                        ' nothing collected, and its Finally reopens the connection and clears the bar.
                        Exit Try
                    End If
                    Dim cnt As Integer = 0
                    Dim loop_cnt As Integer = 0
                    Dim chunk As Integer
                    'FUTURE:  Defined by email validation
                    oTaskIn.email_validation = True
                    ' cnt moves across all rows while the inner For fills one batch and exits
                    ' early on the last partial one. With 7 rows, the first pass takes rows 0 to 4
                    ' and the second takes rows 5 and 6, leaving cnt at 7.
                    Do While cnt < dt.Rows.Count
                        'Table of 5 max.
                        oTaskIn.list = New JSONWSAddress() {}
                        For chunk = 0 To CHUNK_SIZE - 1
                            If cnt >= dt.Rows.Count Then Exit For
                            Dim address As New JSONWSAddress
                            With address
                                ' The id goes out as text and comes back in each result, where it
                                ' becomes the UPDATE key.
                                .id = dt.Rows(cnt)(0).ToString
                                .email = dt.Rows(cnt)(1).ToString.Trim
                            End With
                            oTaskIn.list.Add(address)
                            cnt = cnt + 1
                        Next
                        ' Only WebException is caught here. Clearing sJSON stops the previous
                        ' batch's response from being added a second time.
                        Try
                            Using POWS As WebClientHWS = New WebClientHWS
                                sJSON = POWS.DoHWSJSON(C.SERVER_HWS_URL + "do", oSerializer.Serialize(oTaskIn), False, Nothing, Nothing)
                            End Using
                        Catch ex As Net.WebException
                            'We missed a record so need to note it to try one last time.
                            For Each address As JSONWSAddress In oTaskIn.list
                                failed.Add(address)
                            Next
                            sJSON = String.Empty
                        End Try
                        If Not String.IsNullOrWhiteSpace(sJSON) Then
                            ' A response containing a status 400 is dropped, so its rows keep a
                            ' null validity and are selected again on the next run.
                            If sJSON.Contains("""status"":400") Then
                                Application.DoEvents()
                            Else
                                JSON.Add(UTF8toAnsi(sJSON))
                            End If
                        End If
                        loop_cnt = loop_cnt + 1
                        ' Sending fills the first half of the bar, so 10 of 40 rows shows 12.5.
                        MovePBar(CDbl(cnt) / CDbl(dt.Rows.Count) * 50)
                    Loop
                End Using
            End Using
            SetMainCaption(Lt("Saving email validation"))
            MovePBar(50)
        Catch ex As Exception
            ' Logs the last task sent and saves the job under a failure name, reopening the
            ' connection just for that save. It then closes the connection again and records
            ' whether to reopen it. Responses already collected stay in JSON for the save step
            ' below.
            LogIt(Lt("Failed to process all records email validation.") + oSerializer.Serialize(oTaskIn), 0, False)
            If reopenDB Then ImpFile.OpenADO()
            Call Auto_Save_Job("EmailValidationFailed", True, False)
            reopenDB = ImpFile.CloseADO()
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to process all records for email validation."), Lt("Email Validation Failed to complete"))
        End Try

        ' Each failed address is sent alone, so one bad address cannot sink the others.
        If failed.Count > 0 Then
            'We missed a record so need to note it to try one last time.
            oTaskIn.email_validation = True
            For cnt As Integer = 0 To failed.Count - 1
                Dim address As JSONWSAddress = failed.Item(cnt)
                Try
                    oTaskIn.list = New JSONWSAddress() {}
                    oTaskIn.list.Add(address)
                    Using POWS As WebClientHWS = New WebClientHWS
                        sJSON = POWS.DoHWSJSON(C.SERVER_HWS_URL + "do", oSerializer.Serialize(oTaskIn), False, Nothing, Nothing)
                    End Using
                    If sJSON.Contains("""status"":400") Then
                        Application.DoEvents()
                    Else
                        JSON.Add(UTF8toAnsi(sJSON))
                    End If
                    MovePBar(CDbl(cnt) / CDbl(failed.Count) * 50)
                Catch ex As Exception
                    'Nothing to do. Failed items will be populated as blank.
                    sJSON = "[{""id"":""" + address.id + """,""email"":""" + address.email + """,""emailStatus"":""" + "Failed" + """,""emailIsDisposableOrTemporary"":" + "false" + ",""phoneIsValid"":" + "false" + ",""suggestions"":" + "[]" + "}]"
                    ' The fallback array holds one result with status Failed, disposable false and
                    ' no risk. The save step therefore writes Failed, NA and the No form of the
                    ' flag, and the row is not selected again.
                    JSON.Add(UTF8toAnsi(sJSON))
                End Try
            Next
        End If

        Try
            ' Returning here still runs the Finally, which reopens the connection and clears the
            ' progress bar.
            If JSON.Length = 0 Then Return False
            Using dao As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                Dim cmd As New OleDbCommand
                Dim iAddressID As New OleDbParameter("@iAddressID", OleDbType.Integer)
                Dim emailValid As New OleDbParameter("@emailValid", OleDbType.VarWChar, C.ADDLIST_COLUMN_EMAIL_VALID_SIZE)
                Dim emailRisk As New OleDbParameter("@emailRisk", OleDbType.VarWChar, C.ADDLIST_COLUMN_EMAIL_RISK_SIZE)
                Dim emailDisposable As New OleDbParameter("@emailDisposable", OleDbType.VarWChar, C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_SIZE)
                cmd.Connection = dao.connection
                cmd.CommandType = CommandType.Text
                cmd.CommandText = "UPDATE addlist SET " + C.ADDLIST_COLUMN_EMAIL_VALID_NAME + " = @emailValid, " +
                    C.ADDLIST_COLUMN_EMAIL_RISK_NAME + " = @emailRisk, " +
                    C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME + " = @emailDisposable " +
                     " WHERE " + C.ADDLIST_COLUMN_IADDRESS_ID_NAME + " = @iAddressID"
                ' OLE DB binds parameters by position rather than by name, so this order must
                ' match the placeholders in the UPDATE text: valid, risk, disposable, then id.
                cmd.Parameters.Add(emailValid)
                cmd.Parameters.Add(emailRisk)
                cmd.Parameters.Add(emailDisposable)
                cmd.Parameters.Add(iAddressID)

                cmd.Prepare()
                ' All updates share one transaction. An exception before Commit leaves the Using
                ' without committing, and the updates are rolled back together.
                Using tx As OleDbTransaction = dao.connection.BeginTransaction()
                    cmd.Transaction = tx
                    counterOut = 0
                    For Each s As String In JSON
                        If s Is Nothing Then Continue For
                        ' Each string is an array of results, one per address in the batch it came
                        ' from.
                        For Each d As JSONWSOutAddress In oSerializer.Deserialize(Of JSONWSOutAddress())(s)
                            'add parameters
                            iAddressID.Value = d.id
                            emailValid.Value = d.emailStatus
                            ' A blank or missing risk is stored as NA.
                            emailRisk.Value = If(String.IsNullOrWhiteSpace(d.emailRisk), "NA", d.emailRisk)
                            emailDisposable.Value = BooleanToYesNo(d.emailIsDisposableOrTemporary)
                            cmd.ExecuteNonQuery()
                        Next
                        counterOut = counterOut + 1
                        ' With 4 response strings, finishing the second one sets the bar to 50 +
                        ' 2/4 × 50 = 75.
                        MovePBar(50 + CDbl(counterOut) / CDbl(JSON.Length) * 50)
                    Next
                    tx.Commit()
                End Using
            End Using
            MovePBar(100)
            ' When the report step runs, its success becomes the result of the whole job.
            Return DoReport(emailOptions, displayReport)
        Catch ex As Exception
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to complete email validation."), Lt("Email Validation Failed"))
            Return False
        Finally
            If reopenDB Then ImpFile.OpenADO()
            Call UnsetPBar()
        End Try

    End Function

    ''' <summary>
    ''' An empty ReportFile counts as success with no report.
    ''' </summary>
    Private Function DoReport(emailOptions As EmailOptions, displayReport As Boolean) As Boolean
        If String.IsNullOrWhiteSpace(emailOptions.ReportFile) Then
            Return True
        End If

        SetMainCaption(Lt("Generating Email Validation Report"))
        Dim sbSummary As New StringBuilder("")

        Try

            Using dao As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                ' Counts cover every addlist row, including rows never sent; their null values
                ' form one group whose label prints blank.
                Dim dt As DataTable = dao.GetDataTable("SELECT " + C.ADDLIST_COLUMN_EMAIL_VALID_NAME + ", count(*) AS [CNT] FROM addlist GROUP BY " + C.ADDLIST_COLUMN_EMAIL_VALID_NAME + " ORDER BY " + C.ADDLIST_COLUMN_EMAIL_VALID_NAME)
                ' The label is left-aligned in 30 characters and the count right-aligned in 10,
                ' with a 3-character separator, which is why the rule below is 43 dashes.
                sbSummary.AppendFormat("{0,-30}   {1,10}", Lt("Valid"), Lt("Count")).AppendLine()
                sbSummary.AppendLine(String.Join("", Enumerable.Repeat("-", 43))).AppendLine()
                For Each dr As DataRow In dt.Rows
                    sbSummary.AppendFormat("{0,-30} : {1,10}", dr(C.ADDLIST_COLUMN_EMAIL_VALID_NAME).ToString, dr("CNT").ToString).AppendLine()
                Next
                sbSummary.AppendLine(" ").AppendLine(" ").AppendLine(" ")
                sbSummary.AppendFormat("{0,-30}   {1,10}", Lt("Risk"), Lt("Count")).AppendLine()
                sbSummary.AppendLine(String.Join("", Enumerable.Repeat("-", 43))).AppendLine()
                dt = dao.GetDataTable("SELECT " + C.ADDLIST_COLUMN_EMAIL_RISK_NAME + ", count(*) AS [CNT] FROM addlist GROUP BY " + C.ADDLIST_COLUMN_EMAIL_RISK_NAME + " ORDER BY " + C.ADDLIST_COLUMN_EMAIL_RISK_NAME)
                For Each dr As DataRow In dt.Rows
                    sbSummary.AppendFormat("{0,-30} : {1,10}", dr(C.ADDLIST_COLUMN_EMAIL_RISK_NAME).ToString, dr("CNT").ToString).AppendLine()
                Next
                sbSummary.AppendLine(" ").AppendLine(" ").AppendLine(" ")
                sbSummary.AppendFormat("{0,-30}   {1,10}", Lt("Disposable"), Lt("Count")).AppendLine()
                sbSummary.AppendLine(String.Join("", Enumerable.Repeat("-", 43))).AppendLine()
                dt = dao.GetDataTable("SELECT " + C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME + ", count(*) AS [CNT] FROM addlist GROUP BY " + C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME + " ORDER BY " + C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME)
                For Each dr As DataRow In dt.Rows
                    sbSummary.AppendFormat("{0,-30} : {1,10}", dr(C.ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME).ToString, dr("CNT").ToString).AppendLine()
                Next
            End Using

            'PDFSharp Report
            Using pdf As PDFSharpW = New PDFSharpW(emailOptions.ReportFile, PDFSharpW.Scale.Centimeters)
                ' Positions below are in centimetres because of the Scale passed when the writer
                ' was created.
                pdf.StartPage(PdfSharp.PageSize.Letter, PdfSharp.PageOrientation.Portrait)

                'Title
                pdf.SetFont(pdf.FONT_Helvetica, 14, True, False)
                pdf.PrintCenteredTextReduceFontIfNeeded(Lt("Email Validation Report"), 0, pdf.PageWidth, 1)

                'Summary
                pdf.SetFont(pdf.FONT_Courier_News, 10, False, False)
                ' A fixed-width font keeps the padded columns of the summary lined up.
                pdf.PrintParagraph(sbSummary.ToString(), 1.5, 3.0)
            End Using

            'memo on this file being output in pdf format and will display accordingly.
            If displayReport Then System.Diagnostics.Process.Start(emailOptions.ReportFile)
            Return True
        Catch ex As Exception
            ' A failure here makes Process return False, even though the results were already
            ' committed.
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to generate the Email Validation Report"), Lt("Email Validation Report"))
            Return False
        End Try

    End Function

End Class
