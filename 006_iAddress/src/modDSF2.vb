' Runs DSF2 walk-sequence jobs against a remote service for the rows of the addlist table, through
' one of two server paths chosen by a vendor string, and writes each returned sequence into the
' WALK column. DoDSF2Peachtree and DoDSF2Accuzip are the entry points. Each opens a job through
' ProcessDSF2Preamble unless ImpFile.dsf2ID is already set, reads the job status, gets a quote and
' charges the account, then hands off to ProcessDSF2Peachtree or ProcessDSF2Accuzip. Those
' routines upload or start the work, poll, download, unzip and update the database. Results travel
' as strings: a numeric string is a record count meaning success, while "CANCEL" or any other text
' means failure. The module-level dsf2Cancel flag is shared by every step: it is reset at entry,
' set by failures and by RegularUSdsf2Cancel, and read by the polling loops and by the cleanup
' that blanks WALK.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports ADODB
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Net
Imports System.Net.Http
Imports System.Collections.Generic
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Threading

Module modDSF2
    ''' <summary>
    ''' Shared run state read by every stage: 0 while running, 1 after a cancel or failure, and 3
    ''' after UploadFile gets no PASS: reply. Polling loops call Application.DoEvents, so
    ''' RegularUSdsf2Cancel can set it mid-wait. The quote loop stops on any nonzero value, while
    ''' the download waits and the final checks look only for 1.
    ''' </summary>
    Public dsf2Cancel As Short

    ''' <summary>
    ''' Action names sent as the second argument to WebClientEx.Post together with C.DSF2URL(). Each
    ''' reply is read back as plain text, usually after CR and LF are stripped.
    ''' </summary>
    Private Const CHECKDSF2 As String = "CheckDSF2"
    Private Const CHECKONLINE As String = "ServerCheck"
    Private Const OPENDSF2JOB As String = "OpenJob"
    Private Const UPLOADSITE As String = "Upload"
    Private Const STATUSCHECK As String = "StatusCheck"
    Private Const JOBDETAILS As String = "JobDetails"
    Private Const STARTPROCESSING As String = "StartDSF2"
    Private Const COMPLETECHECK As String = "CompleteCheck"
    Private Const DOWNLOADSITE As String = "Download"
    Private Const DSF2_CHARGEACCOUNT As String = "ChargeAccount"
    Public Const DSF2_ACCOUNTSTATUS As String = "AccountStatus"

    ''' <summary>
    ''' Vendor values passed by the entry points to ProcessDSF2Preamble to choose which server
    ''' routine opens the job.
    ''' </summary>
    Public Const VENDOR_ACCUZIP As String = "ACCUZIP"
    Public Const VENDOR_PEACHTREE As String = "PEACHTREE"

    Public Const VENDORCHECK As String = "VendorCheck"
    ''' <summary>
    ''' Action names for the VENDOR_PEACHTREE path: the online check, fetching the bearer token kept
    ''' in ImpFile.dsf2Token, and setting the job status to PROCESSING or COMPLETE.
    ''' </summary>
    Public Const PT_CHECKONLINE As String = "ServerCheckPT"
    Public Const PT_GETTOKEN As String = "TokenPT"
    Public Const PT_SETSTATUS As String = "SetStatusPT"

    Public errorMessage As String

    ''' <summary>
    ''' Sets the shared flag to 1. Loops that call Application.DoEvents while waiting can see this
    ''' change and stop at their next check.
    ''' </summary>
    Public Sub RegularUSdsf2Cancel()
        dsf2Cancel = 1
    End Sub

    ''' <summary>
    ''' Posts VENDORCHECK with the client's default parameters and returns the reply with
    ''' surrounding whitespace trimmed.
    ''' </summary>
    Public Function FindVendor() As String
        Dim vendor As String
        Using client As New WebClientEx
            vendor = client.Post(C.DSF2URL(), VENDORCHECK, client.GetParameters, False)
        End Using
        Return vendor.Trim
    End Function

    ''' <summary>
    ''' Entry point for the VENDOR_PEACHTREE path. Returns the updated record count as a numeric
    ''' string on success, and "CANCEL" after a cancel or failure. Returns an empty string when the
    ''' preamble leaves dsf2Cancel at 1, or the preamble's own text when that is not numeric.
    ''' </summary>
    Public Function DoDSF2Peachtree(ByRef parent As Form) As String
        Dim checkResults As String = String.Empty
        Dim msg As String = String.Empty

        ' Cleared at entry so a cancel left over from an earlier run does not stop this one.
        dsf2Cancel = 0

        Try
            ' A job number already held in ImpFile.dsf2ID means a job was opened earlier for this
            ' file, so the preamble is skipped. checkResults is set to "0", which passes the
            ' IsNumeric test below and becomes the id given to the quote form and to
            ' ChargeAccount.
            If String.IsNullOrWhiteSpace(ImpFile.dsf2ID) Then
                'if we havent opened a job yet do so now.
                checkResults = ProcessDSF2Preamble(VENDOR_PEACHTREE)
            Else
                'We've already done the preamble for this file, so just move on to the data upload portion.
                checkResults = "0"
            End If

            ' A declined retry dialog can leave the flag at 1; returning an empty string here ends
            ' the run without the failure message below.
            If dsf2Cancel = 1 Then Return String.Empty

            ' On success the preamble returns the JOBDETAILS reply, already checked to hold the
            ' same number as the records counted for upload. A numeric value here is therefore
            ' that count: for example, 250 qualifying records give "250".
            If IsNumeric(checkResults) Then
                'Check the status of the job and decide what to do.
                msg = FileStatus(ImpFile.dsf2ID)
                ' FileStatus posts STATUSCHECK for the job. A job already PROCESSING or COMPLETE
                ' has been quoted and charged, so it goes straight to ProcessDSF2Peachtree. Any
                ' other reply, including an empty one, leads to quoting and charging first.
                If msg <> "PROCESSING" AndAlso msg <> "COMPLETE" Then
                    'if we don't have a quote yet and we haven't found a big problem, get a quote.
                    SetPBar(Lt("Quoting"))
                    Dim id As String = checkResults
                    ' With automation on, no quote form is shown and the quote counts as accepted.
                    If typeAutomate.Automation_ON Then
                        checkResults = "YES"
                    Else
                        Using quoteForm As New FormDSF2
                            checkResults = quoteForm.DoQuote(parent, id)
                        End Using
                    End If
                    If "YES" = checkResults Then
                        'Now save away all the values entered to date
                        SetMainCaption(Lt("Saving..."))
                        Application.DoEvents()
                        ' The current auto-save setting is read, forced to "1" for this one save
                        ' and then restored, so Auto_Save_Job runs with auto-save on without
                        ' changing the user's own setting.
                        Dim oldSetting As String = GetAutoSave()
                        SaveAutoSave("1")
                        Auto_Save_Job("DSF2", True, False)
                        SaveAutoSave(oldSetting)

                        'Check the customer subscription now, after save away all the data so that if we cancel unavoidably here they can retry without re-entering their information.
                        SetMainCaption(Lt("Charging Account"))
                        ' ChargeAccount returns an empty string when the server answers PASS, and
                        ' the server's reply otherwise. That reply skips processing and falls
                        ' through to the IsNumeric check below, which reports it as a failure.
                        checkResults = ChargeAccount(id)
                        If String.IsNullOrWhiteSpace(checkResults) Then
                            'if we're still OK to move forward
                            checkResults = ProcessDSF2Peachtree(msg)
                        End If
                    Else
                        ' Declining the quote marks the run as cancelled, so the check below logs
                        ' it and returns CANCEL.
                        dsf2Cancel = 1
                        checkResults = "CANCEL"
                    End If
                Else
                    'if a quote has already been done, forget about getting another one, just move on saving the data.
                    checkResults = ProcessDSF2Peachtree(msg)
                End If
            Else
                ' On a preamble failure its text is shown with code IADD:2248 and returned
                ' unchanged, so the caller receives the reason rather than CANCEL.
                IAddressMessage(Err, MessageType.mtFatal, Lt("DSF2 has not been processed.") & Environment.NewLine & "IADD:2248" & Environment.NewLine & checkResults, Lt("DSF2 Processing Failed"))
                Return checkResults
            End If

            ' Only a numeric count reaches the caller as success. A cancel returns CANCEL, and any
            ' non-numeric result from charging or processing is shown as a fatal message and also
            ' turned into CANCEL with the flag set.
            If dsf2Cancel = 1 Then
                LogIt(Lt("DSF2 Canceled"), 2, False)
                checkResults = "CANCEL"
            ElseIf Not IsNumeric(checkResults) Then
                IAddressMessage(Err, MessageType.mtFatal, Lt("DSF2 has not been processed.") & Environment.NewLine & "IADD:2249" & Environment.NewLine & checkResults, Lt("DSF2 Processing Failed"))
                checkResults = "CANCEL"
                dsf2Cancel = 1
            End If

            Return checkResults
        Catch ex As Exception
            ' Any exception in the steps above is reported through GenericException and ends the
            ' run as CANCEL.
            GenericException(ex, "IADD:2250", Lt("DSF2 Processing Failed."), Lt("DSF2 Processing Failed"))
            Return "CANCEL"
        End Try
    End Function

    ''' <summary>
    ''' Entry point for the VENDOR_ACCUZIP path, with the same steps and return values as
    ''' DoDSF2Peachtree but using On Error. Any runtime error not handled further down jumps to
    ''' errEX, which reports IADD:2250 and returns CANCEL.
    ''' </summary>
    Public Function DoDSF2Accuzip(ByRef parent As Form) As String
        On Error GoTo errEX
        ' Rstemp is moved to its last and then its first row before any server call; a failure
        ' here goes to errEX before the cancel flag is reset.
        ImpFile.Rstemp.MoveLast()
        ImpFile.Rstemp.MoveFirst()

        Dim completeCheck As String
        Dim msg As String

        dsf2Cancel = 0

        If String.IsNullOrWhiteSpace(ImpFile.dsf2ID) Then
            'if we havent opened a job yet do so now.
            completeCheck = ProcessDSF2Preamble(VENDOR_ACCUZIP)
        Else
            'We've already done the preamble for this file, so just move on to the data upload portion.
            completeCheck = "0"
        End If

        If dsf2Cancel = 1 Then Return String.Empty

        ' As in DoDSF2Peachtree, a numeric value is either the JOBDETAILS reply that matched the
        ' record count or "0" when the job was already open.
        If IsNumeric(completeCheck) Then
            'Check the status of the job and decide what to do.
            msg = FileStatus(ImpFile.dsf2ID)
            ' Any status other than PROCESSING or COMPLETE, including QUOTING, goes through quote
            ' and charge. msg is then passed ByRef to ProcessDSF2Accuzip, which starts processing
            ' only when it reads QUOTING.
            If msg <> "PROCESSING" And msg <> "COMPLETE" Then
                'if we don't have a quote yet and we haven't found a big problem, get a quote.
                SetPBar(Lt("Quoting"))
                Dim id As String = completeCheck
                If typeAutomate.Automation_ON Then
                    completeCheck = "YES"
                Else
                    Using quoteForm As New FormDSF2
                        completeCheck = quoteForm.DoQuote(parent, id)
                    End Using
                End If
                If "YES" = completeCheck Then
                    'Now save away all the values entered to date
                    SetMainCaption(Lt("Saving..."))
                    Application.DoEvents()
                    Dim oldSetting As String = GetAutoSave()
                    SaveAutoSave("1")
                    Auto_Save_Job("DSF2", True, False)
                    SaveAutoSave(oldSetting)

                    'Check the customer subscription now, after save away all the data so that if we cancel unavoidably here they can retry without re-entering their information.
                    SetMainCaption(Lt("Charging Account"))
                    completeCheck = ChargeAccount(id)
                    ' An empty string from ChargeAccount means the server answered PASS.
                    If "" = completeCheck Then
                        'if we're still OK to move forward
                        completeCheck = ProcessDSF2Accuzip(msg) 'Now perform the dsf2 processing
                    End If
                Else
                    dsf2Cancel = 1
                    completeCheck = "CANCEL"
                End If
            Else
                'if a quote has already been done, forget about getting another one, just move on saving the data.
                completeCheck = ProcessDSF2Accuzip(msg) 'Now perform the dsf2 processing
            End If
        Else
            IAddressMessage(Err, MessageType.mtFatal, Lt("DSF2 has not been processed.") & Environment.NewLine & "IADD:2248" & Environment.NewLine & completeCheck, Lt("DSF2 Processing Failed"))
            Return completeCheck
        End If

        If dsf2Cancel = 1 Then
            LogIt(Lt("DSF2 Canceled"), 2, False)
            completeCheck = "CANCEL"
        ElseIf Not IsNumeric(completeCheck) Then
            IAddressMessage(Err, MessageType.mtFatal, Lt("DSF2 has not been processed.") & Environment.NewLine & "IADD:2249" & Environment.NewLine & completeCheck, Lt("DSF2 Processing Failed"))
            completeCheck = "CANCEL"
            dsf2Cancel = 1
        End If

        Return completeCheck

errEX:
        ' Reached by any runtime error not caught elsewhere, including errors raised from
        ' ProcessDSF2Accuzip once its own handler has been turned off.
        IAddressMessage(Err, MessageType.mtFatal, Lt("DSF2 Processing Failed.") & Environment.NewLine & "IADD:2250", Lt("DSF2 Processing Failed"))
        Return "CANCEL"
    End Function

    ''' <summary>
    ''' Checks the product subscription, then runs the vendor-specific server check, job creation
    ''' and validation. Returns the vendor routine's result: on success the JOBDETAILS reply holding
    ''' the record count, otherwise a message, "CANCEL" or an empty string.
    ''' </summary>
    Public Function ProcessDSF2Preamble(vendor As String) As String
        Dim checkResults As String = String.Empty
        Dim attemptCount As Integer = 0
        Dim maxAttempts As Integer = 5  'number of times they can attempt this process.

        'Check and see if they're subscribed to the process
        SetMainCaption(Lt("Checking subscription"))
        Dim haveSubscription As Boolean = False
        ' Each failing check is retried until attemptCount reaches maxAttempts. In quiet mode the
        ' count goes from 0 to 5 over five failing checks, and a sixth failing check returns
        ' "Invalid subscription". In omrMode the counter also advances in the inner branch, so the
        ' same return comes after fewer checks.
        While Not haveSubscription
            ' VerifyProductSub(68) is asked again on every pass, so a subscription that becomes
            ' valid while the retry dialog is open is found on the next pass.
            If Not Subscription.VerifyProductSub(68) Then
                If iAddSettings.omrMode Then
                    'No monkeying, just won't let them do this if they don't have a valid subscription
                    If attemptCount < maxAttempts Then
                        attemptCount += 1
                        haveSubscription = False
                    Else
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("You do not have a subscription for DSF2. Please contact your sales rep."), "")
                    End If
                ElseIf Not iAddSettings.quietMode Then
                    Using formMessage As New FormNCOAinformation
                        ' A retry dialog that returns False ends the preamble with an empty
                        ' string. The callers report that as DSF2 not processed unless dsf2Cancel
                        ' is 1 by then.
                        If Not formMessage.DisplayMessageRetry(Lt("You do not have a subscription for DSF2.") & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 5.</>", dsf2Cancel = 1) Then
                            Return String.Empty
                        End If
                    End Using
                End If
                If attemptCount < maxAttempts Then
                    attemptCount += 1
                    haveSubscription = False
                    Continue While
                End If
                Return Lt("Invalid subscription")
            End If
            haveSubscription = True
        End While

        SetMainCaption(Lt("Preparing data for upload"))

        ' Only VENDOR_PEACHTREE is matched; every other vendor string takes the VENDOR_ACCUZIP
        ' path.
        If vendor = VENDOR_PEACHTREE Then
            checkResults = DoPeachtreeServerCheck()
        Else
            checkResults = DoAccuzipServerCheckAndUpload()
        End If

        Return checkResults
    End Function

    ''' <summary>
    ''' For the VENDOR_PEACHTREE path: confirms the server is online, counts the rows to sequence,
    ''' opens a job to get ImpFile.dsf2ID and fetches the bearer token into ImpFile.dsf2Token. It
    ''' then checks that the job details report the same record count. No data is uploaded here;
    ''' ProcessDSF2Peachtree does that later.
    ''' </summary>
    Private Function DoPeachtreeServerCheck() As String
        Dim statusCheck As String
        'online check preamble
        SetMainCaption(Lt("Checking connection"))
        Dim onlineCheck As Boolean = False
        ' Every reply that does not start with ONLINE returns from inside the loop. omrMode shows
        ' a fatal message, interactive mode shows the reply in a dialog, and quiet mode returns
        ' CANCEL without a message.
        While Not onlineCheck
            Using client As New WebClientEx
                statusCheck = client.Post(C.DSF2URL(), PT_CHECKONLINE, client.GetParameters, False)
            End Using
            'remove annoying errant returns
            statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
            If statusCheck.StartsWith("ONLINE") Then
                onlineCheck = True
            ElseIf iAddSettings.omrMode Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The DSF2 server is not currently online."), "")
                dsf2Cancel = 1
                Return "CANCEL"
            ElseIf Not iAddSettings.quietMode Then
                'Show the reply to the user just in case it is actually what the proram wants to hear
                Using formMessage As New FormNCOAinformation
                    If Not formMessage.DisplayMessageRetry("DSF2 server is responding as:" & Environment.NewLine & """" & statusCheck & """" & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1) Then
                        Return Lt("DSF2 server is not responding.")
                    End If
                End Using
                dsf2Cancel = 1
                Return Lt("Failed to open job.")
            Else
                dsf2Cancel = 1
                Return "CANCEL"
            End If
        End While
        'Fetched to here so all is well with the communications
        SetMainCaption(Lt("Preparing data for upload"))

        Dim countRecordsSent As Integer
        Dim rs As Recordset = Nothing
        Try
            ' Counts only rows with no WALK value that have both ZIP_4 and DELIVERY_POINT. This
            ' count is sent as recordsSent and must later match the job details reply; the
            ' recordset is closed in Finally on every exit.
            rs = ImpFile.DbTemp.OpenRecordSet("select count(*) as cnt from addlist where isnull(WALK) and not isnull(ZIP_4) and not isnull(DELIVERY_POINT)")
            If rs.EOF Then
                Return Lt("No records available for walk sequencing")
            End If
            countRecordsSent = FVIADODB(rs.Fields("cnt"), 0)
        Catch ex As Exception
            Return Lt("Failed starting walk sequencing:" & Space(1) & ex.Message)
        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
        End Try

        'create a job on the server
        onlineCheck = False
        Using clientOpen As New WebClientEx()
            ' The serial and record count are added once, before the loop, and go with each
            ' OPENDSF2JOB post.
            clientOpen.AddParameters(New String() {"serial=" & GetSerial(), "recordsSent=" & countRecordsSent})
            While Not onlineCheck
                statusCheck = clientOpen.Post(C.DSF2URL(), OPENDSF2JOB, clientOpen.GetParameters, False)
                'remove annoying errant returns
                statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
                ' A numeric reply is the new job number and is stored in ImpFile.dsf2ID, so from
                ' now on the entry points skip the preamble for this file. Any other reply ends
                ' the function in the Else branch.
                If IsNumeric(statusCheck) Then
                    ImpFile.dsf2ID = GetAnyNumber(statusCheck)
                    onlineCheck = True
                Else
                    If iAddSettings.omrMode Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("Unable to open DSF2 job. Please confirm your internet is working or contact your sales rep."), "")
                        dsf2Cancel = 1
                        Return "CANCEL"
                    ElseIf Not iAddSettings.quietMode Then
                        Using formMessage As New FormNCOAinformation
                            formMessage.DisplayMessageRetry(Lt("Unable to open DSF2 job.") & Environment.NewLine & Lt("If the problem persists please contact Examplecorp Systems Inc. at") & Space(1) & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1)
                        End Using
                    End If
                    dsf2Cancel = 1
                    Return Lt("Failed to open job.")
                End If
            End While
        End Using

        onlineCheck = False
        Using clientOpen As New WebClientEx()
            While Not onlineCheck
                ' The job number and record count go with the PT_GETTOKEN post. A trimmed reply
                ' not starting with Failed: is kept as the bearer token used by the later upload,
                ' status and download requests.
                clientOpen.AddParameters(New String() {"dsf2id=" & ImpFile.dsf2ID.ToString(), "recordsProcessable=" & countRecordsSent})
                statusCheck = clientOpen.Post(C.DSF2URL(), PT_GETTOKEN, clientOpen.GetParameters, False).Trim()
                If Not statusCheck.StartsWith("Failed:") Then
                    ImpFile.dsf2Token = statusCheck
                    onlineCheck = True
                Else
                    If iAddSettings.omrMode Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("Unable to validate DSF2 job. Please confirm your internet is working or contact your sales rep."), "")
                        dsf2Cancel = 1
                        Return "CANCEL"
                    ElseIf Not iAddSettings.quietMode Then
                        Using formMessage As New FormNCOAinformation
                            formMessage.DisplayMessageRetry(Lt("Unable to open DSF2 job.") & Environment.NewLine & Lt("If the problem persists please contact Examplecorp Systems Inc. at") & Space(1) & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1)
                        End Using
                    End If
                    dsf2Cancel = 1
                    Return Lt("Failed to open job.")
                End If
            End While
        End Using

        'check for error in job creation
        Using client As New WebClientEx()
            client.AddParameters(New String() {"id=" & ImpFile.dsf2ID})
            statusCheck = client.Post(C.DSF2URL(), JOBDETAILS, client.GetParameters, False)
        End Using
        statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
        ' GetAnyNumber pulls a number out of the JOBDETAILS reply. For example, a reply of 250
        ' with 250 rows counted passes and "250" is returned as the success value, while 248
        ' returns the mismatch message.
        If GetAnyNumber(statusCheck) <> countRecordsSent Then
            Return Lt("Records sent did not match records uploaded.")
        End If

        Return statusCheck
    End Function

    ''' <summary>
    ''' For the VENDOR_ACCUZIP path: the same online check, count and job opening as
    ''' DoPeachtreeServerCheck. It then writes the rows to a CSV, zips it as &lt;dsf2ID&gt;.zip in
    ''' the work path, uploads it, polls until the server reports QUOTING and checks the job details
    ''' count. Returns that JOBDETAILS reply on success, otherwise a message or CANCEL.
    ''' </summary>
    Private Function DoAccuzipServerCheckAndUpload() As String
        Dim statusCheck As String

        'online check preamble
        SetMainCaption(Lt("Checking connection"))
        Dim onlineCheck As Boolean = False
        While Not onlineCheck
            Using client As New WebClientEx
                statusCheck = client.Post(C.DSF2URL(), CHECKONLINE, client.GetParameters, False)
            End Using
            'remove annoying errant returns
            statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
            If statusCheck.StartsWith("ONLINE") Then
                onlineCheck = True
            ElseIf iAddSettings.omrMode Then
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("The DSF2 server is not currently online."), "")
                dsf2Cancel = 1
                Return "CANCEL"
            ElseIf Not iAddSettings.quietMode Then
                'Show the reply to the user just in case it is actually what the proram wants to hear
                Using formMessage As New FormNCOAinformation
                    If Not formMessage.DisplayMessageRetry("DSF2 server is responding as:" & Environment.NewLine & """" & statusCheck & """" & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1) Then
                        Return Lt("DSF2 server is not responding.")
                    End If
                End Using
                dsf2Cancel = 1
                Return Lt("Failed to open job.")
            Else
                dsf2Cancel = 1
                Return "CANCEL"
            End If
        End While
        'Fetched to here so all is well with the communications
        SetMainCaption(Lt("Preparing data for upload"))

        Dim countRecordsSent As Integer
        Dim rs As Recordset = Nothing
        Try
            rs = ImpFile.DbTemp.OpenRecordSet("select count(*) as cnt from addlist where isnull(WALK) and not isnull(ZIP_4) and not isnull(DELIVERY_POINT)")
            If rs.EOF Then
                Return Lt("No records available for walk sequencing")
            End If
            countRecordsSent = FVIADODB(rs.Fields("cnt"), 0)
        Catch ex As Exception
            Return Lt("Failed starting walk sequencing:" & Space(1) & ex.Message)
        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
        End Try

        'create a job on the server
        onlineCheck = False
        Using clientOpen As New WebClientEx()
            clientOpen.AddParameters(New String() {"serial=" & GetSerial(), "recordsSent=" & countRecordsSent})
            While Not onlineCheck
                statusCheck = clientOpen.Post(C.DSF2URL(), OPENDSF2JOB, clientOpen.GetParameters, False)
                'remove annoying errant returns
                statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
                If IsNumeric(statusCheck) Then
                    ImpFile.dsf2ID = GetAnyNumber(statusCheck)
                    onlineCheck = True
                Else
                    If iAddSettings.omrMode Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("Unable to open DSF2 job. Please confirm your internet is working or contact your sales rep."), "")
                        dsf2Cancel = 1
                        Return "CANCEL"
                    ElseIf Not iAddSettings.quietMode Then
                        Using formMessage As New FormNCOAinformation
                            formMessage.DisplayMessageRetry(Lt("Unable to open DSF2 job.") & Environment.NewLine & Lt("If the problem persists please contact Examplecorp Systems Inc. at") & Space(1) & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1)
                        End Using
                    End If
                    dsf2Cancel = 1
                    Return Lt("Failed to open job.")
                End If
            End While
        End Using

        'Create the data file, corresponds to old "Phase L".
        Dim dataFile As String
        ' CreateDataFile returns an empty string both when no row qualifies and when writing
        ' fails, so either case ends here with the write-failure message.
        dataFile = CreateDataFile(ImpFile.dsf2ID)

        If String.IsNullOrWhiteSpace(dataFile) Then
            Return Lt("Failed to write walk sequencing temporary file to work path.")
        End If

        'zip up the datafile for sending. We use the dsf2ID as a unique identifier for the file.
        Using zip As ZipArchive = ZipFile.Open(GetWorkPath(ImpFile.dsf2ID & ".zip"), ZipArchiveMode.Create)
            ' The entry is named after the data file alone, without its folder, and stored with
            ' the fastest compression.
            zip.CreateEntryFromFile(dataFile, Path.GetFileName(dataFile), CompressionLevel.Fastest)
        End Using

        'We've packed it into the zip file, so get rid of the datafile.
        If File.Exists(GetWorkPath(ImpFile.dsf2ID & ".zip")) AndAlso File.Exists(dataFile) Then File.Delete(dataFile)

        '4. Upload to Web Service
        SetPBar(Lt("Uploading data to server"))
        ' UploadFile sets dsf2Cancel to 3 when the reply lacks PASS:, and the check below turns
        ' that into an error message. The zip is deleted either way.
        UploadFile(GetWorkPath(ImpFile.dsf2ID & ".zip"), ImpFile.dsf2ID)
        File.Delete(GetWorkPath(ImpFile.dsf2ID & ".zip"))

        If dsf2Cancel <> 0 Then
            'error encountered on the server, give up and move on.
            Return Lt("Error on the server, bad return")
        End If

        Dim inQuotePhase As Boolean = True
        Dim attempts As Integer = 0

        'the quote phase begins when the initial datafile has been uploaded
        Using start As New WebClientEx
            start.AddParameters(New String() {"id=" & ImpFile.dsf2ID})

            ' Polls once a second until the server answers QUOTING. ERROR cancels, and any other
            ' reply keeps waiting. DoEvents keeps the window answering during the wait, as
            ' DownloadFile's does.
            While inQuotePhase And dsf2Cancel = 0
                'Now wait while the job is quoting.
                attempts += 1
                ' Progress comes from the attempt count, with 300 as the second argument to
                ' LogarithmicProgress; the bar is set to 100 once the loop ends.
                MovePBar(LogarithmicProgress(attempts, 300))
                statusCheck = start.Post(C.DSF2URL(), STATUSCHECK, start.GetParameters, False)
                statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
                If "QUOTING" = statusCheck Then
                    inQuotePhase = False
                ElseIf "ERROR" = statusCheck Then
                    dsf2Cancel = 1
                    Return "CANCEL"
                Else
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(1000)

                    ' After 120 status checks, roughly two minutes at one second apart plus
                    ' request time, action=STATUSBYQUOTE is added to the parameters. Every later
                    ' STATUSCHECK post carries it.
                    If 120 = attempts Then
                        start.AddParameters(New String() {"action=STATUSBYQUOTE"})
                    End If
                End If
                'Loop until the server has quoted, this used to be a timer control.
            End While

        End Using

        MovePBar(100)

        'check for error in job processing.
        Using client As New WebClientEx()
            client.AddParameters(New String() {"id=" & ImpFile.dsf2ID})
            statusCheck = client.Post(C.DSF2URL(), JOBDETAILS, client.GetParameters, False)
        End Using
        statusCheck = Replace(Replace(statusCheck, vbCr, ""), vbLf, "")
        ' Same count match as on the VENDOR_PEACHTREE path. The loop above can also end through a
        ' nonzero dsf2Cancel, and this check still runs after it.
        If GetAnyNumber(statusCheck) <> countRecordsSent Then
            Return Lt("Records sent did not match records uploaded.")
        End If

        Return statusCheck
    End Function

    ''' <summary>
    ''' Charges the account for the job, posting the credentials from GetUserPasswordScodeArray with
    ''' records set to the value passed in. The entry points pass the numeric id from the preamble.
    ''' A trimmed reply of PASS becomes an empty string; any other reply is returned unchanged.
    ''' </summary>
    Public Function ChargeAccount(ByRef records As String) As String
        Dim results As String
        Using client As New WebClientEx()
            client.AddParameters(GetUserPasswordScodeArray(), New String() {"records=" & records})
            results = client.Post(C.DSF2URL(), DSF2_CHARGEACCOUNT, client.GetParameters, False).Trim
        End Using
        If results = "PASS" Then
            Return String.Empty
        Else
            Return results
        End If
    End Function

    ''' <summary>
    ''' Runs the VENDOR_PEACHTREE processing stage: builds and uploads the zipped data, marks the
    ''' job PROCESSING and polls the status endpoint until the result can be downloaded. It then
    ''' downloads and unzips the result and writes the sequence into WALK. Returns the updated row
    ''' count as a numeric string on success, an empty string when a retry dialog is declined, or a
    ''' message.
    ''' </summary>
    Public Function ProcessDSF2Peachtree(ByRef currentStatus As String) As String
        Dim closedADO As Boolean = False
        Dim dataFile As String
        Dim returnMsg As String
        Dim updateResult As String
        ' The PO number is PT0 followed by the job number, so job 1234 gives PT01234. It names the
        ' upload, the status and download URLs, and the returned CSV.
        Dim PONumber As String = "PT0" & ImpFile.dsf2ID.ToString
        Dim zipFilePath As String = String.Empty
        Dim returnFile As String = String.Empty

        Try
            ' The ADO connection stays closed while the DBOLE connection to ImpFile.WorkName is
            ' open. It is reopened in Finally only if CloseADO reported closing it.
            closedADO = ImpFile.CloseADO()
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                Dim uploaded As Boolean = False
                ' Each pass rebuilds the zip, uploads it and asks the server to set status
                ' PROCESSING. A PROCESSING echo ends the loop, other replies offer a retry dialog,
                ' and an upload failure falls through to the handling below.
                While Not uploaded
                    dataFile = CreateDataFiles(db, PONumber)
                    ' CreateDataFiles returns either the zip path or an error message. A value
                    ' that is not an existing file is that message and is returned as the result.
                    If Not File.Exists(dataFile) Then Return dataFile

                    SetMainCaption(Lt("Uploading File"))
                    ' UploadFilePT signals failure only by setting dsf2Cancel to 1.
                    UploadFilePT(dataFile, ImpFile.dsf2ID, PONumber)

                    If dsf2Cancel <> 1 Then
                        'Complete and open the newly create job
                        File.Delete(dataFile)

                        Using client As New WebClientEx()
                            client.AddParameters(New String() {"DSFID=" & ImpFile.dsf2ID, "STATUS=PROCESSING"})
                            returnMsg = client.Post(C.DSF2URL(), PT_SETSTATUS, client.GetParameters, False).Trim()
                            If "PROCESSING" = returnMsg Then
                                uploaded = True
                            Else
                                Using formMessage As New FormNCOAinformation
                                    If Not formMessage.DisplayMessageRetry(Lt("DSF2 server is not updating processing.") & Environment.NewLine & returnMsg & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1) Then
                                        Return String.Empty
                                    End If
                                End Using
                            End If
                            ' Continue While leaves the Using block, which disposes the client,
                            ' and rechecks uploaded. After an accepted retry, the next pass builds
                            ' and uploads a fresh zip.
                            Continue While
                        End Using
                    End If

                    ' Cleared so the next upload attempt is not stopped by the failure that
                    ' brought us here. Only an interactive run retries; omr and quiet runs end here.
                    dsf2Cancel = 0
                    If iAddSettings.omrMode Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("The DSF2 server is not processing jobs."), "")
                        Return Lt("DSF2 server is not processing.")
                    ElseIf Not iAddSettings.quietMode Then
                        'Show the reply to the user just in case it is actually what the proram wants to hear
                        Using formMessage As New FormNCOAinformation
                            ' Accepting the retry starts the loop again, rebuilding and
                            ' re-uploading the zip; declining returns an empty string.
                            If Not formMessage.DisplayMessageRetry(Lt("DSF2 server is not processing.") & Environment.NewLine & dataFile & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1) Then
                                Return String.Empty
                            End If
                        End Using
                    Else
                        Return Lt("DSF2 server is not processing.")
                    End If
                End While

                SetMainCaption(Lt("Waiting for DSF2 data..."))
                ' The start time feeds the elapsed-time caption. Each wait adds five seconds plus
                ' request time, and progress uses the retry count with 300 as the second argument.
                Dim responseDateStart As DateTime = Now()
                Dim fileCheckRetryCount As Integer = 0

                ' Polls every 5 seconds until the job is available for download or the user
                ' cancels. CheckPTStatus returns False on any error, so network faults keep
                ' waiting rather than ending the loop. DoEvents keeps the window answering during
                ' the wait, as DownloadFile's does.
                While Not CheckPTStatus(PONumber) And Not dsf2Cancel = 1
                    fileCheckRetryCount += 1
                    SetMainCaption(Lt("Waiting for DSF2 data...  ") & TimeFormat(DateDiff(DateInterval.Second, responseDateStart, Now())))
                    MovePBar(LogarithmicProgress(fileCheckRetryCount, 300))
                    Application.DoEvents()
                    Thread.Sleep(5000)
                End While

                ' The download target is a path from GenerateUniqueFileInTempFolder, built from
                ' the job number and .zip; Finally deletes it.
                zipFilePath = GenerateUniqueFileInTempFolder(ImpFile.dsf2ID, ".zip")

                'Add to the job with the returned file and mark as complete.
                Dim successfullReturn As Boolean = False
                ' Every path through the body returns, on success or through one of the failure
                ' branches, so it runs at most once. It is skipped when the wait above ended
                ' through a cancel, which leads to the cancelled message below.
                While Not successfullReturn AndAlso dsf2Cancel <> 1
                    SetMainCaption(Lt("Downloading DSF2 data"))

                    ' DownloadFilePT returns an empty string on success. Any other value is an
                    ' error text or the server's error body, which is shown quoted to the user and
                    ' returned with the flag set.
                    returnMsg = DownloadFilePT(zipFilePath, PONumber)

                    'Validate and add or remove depending on validation.
                    If Not String.IsNullOrWhiteSpace(returnMsg) Then
                        If iAddSettings.omrMode Then
                            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Server could not process your request. Please contact your sales rep."), "")
                        ElseIf Not iAddSettings.quietMode Then
                            Using formMessage As New FormNCOAinformation
                                formMessage.DisplayMessage(Lt("Server could not process DSF2 request.") & Environment.NewLine & """" & returnMsg & """" & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199 extension 5.</>", dsf2Cancel = 1)
                            End Using
                        End If
                        dsf2Cancel = 1
                        Return Lt("Server could not process DSF2 request: " & returnMsg)
                    End If

                    ' The zip is extracted beside itself into a folder named after it without the
                    ' extension, where the server's file is expected as <PONumber>.csv, e.g.
                    ' PT01234.csv. Finally deletes that folder through returnFile's directory.
                    ZipFile.ExtractToDirectory(zipFilePath, Path.GetDirectoryName(zipFilePath) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(zipFilePath))

                    returnFile = Path.GetDirectoryName(zipFilePath) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(zipFilePath) &
                        Path.DirectorySeparatorChar & PONumber & ".csv"

                    If String.IsNullOrWhiteSpace(returnFile) OrElse Not File.Exists(returnFile) Then
                        LogIt(Lt("Invalid return file from server."), 2, False)
                        If iAddSettings.omrMode Then
                            IAddressMessage(Nothing, MessageType.mtFatal, Lt("The DSF2 server did not return a file."), "")
                        ElseIf Not iAddSettings.quietMode Then
                            Using formMessage As New FormNCOAinformation
                                If Not formMessage.DisplayMessageRetry(Lt("The DSF2 server did not return a file.") & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199 extension 3.</>", dsf2Cancel = 1) Then
                                    Return String.Empty
                                End If
                            End Using
                        End If
                        dsf2Cancel = 1
                        Return Lt("The DSF2 server did not return a file.")
                    End If
                    ' UpdateDSF2DataPT uses the same DBOLE connection and returns the count of
                    ' updated rows as a string, or a message on failure.
                    updateResult = UpdateDSF2DataPT(db, returnFile)
                    MovePBarCaption(100, Lt("DSF2 Complete"))

                    ' Success sets ImpFile.hasDSF2 and returns the count at once; Finally still
                    ' cleans up the files and reopens ADO.
                    If IsNumeric(updateResult) Then
                        ImpFile.hasDSF2 = True
                        Return updateResult
                    End If

                    ' A failed update after a completed job is not retried. The job number is
                    ' given to the user as a reference, and the flag is set so Finally blanks
                    ' WALK.
                    LogIt(updateResult, 2, False)
                    If iAddSettings.omrMode Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("Your DSF2 process completed successfully but the returned file failed to update.") &
                                        " " & Lt("Your unique code is:") & " " & ImpFile.dsf2ID & " " & Lt("Please write this down and contact your sales rep."), "")
                    ElseIf Not iAddSettings.quietMode Then
                        Dim formMessage As New FormNCOAinformation
                        formMessage.DisplayMessage(Lt("Your DSF2 process completed successfully but the returned file failed to update and no retry is possible from this point.") & Environment.NewLine &
                            Lt("Your unique code is:") & " " & ImpFile.dsf2ID & Environment.NewLine &
                            Lt("Please write this down and contact Examplecorp Systems support at") & " " & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199 extension 3.</>", dsf2Cancel = 1)
                        formMessage.Dispose()
                        formMessage = Nothing
                    End If
                    dsf2Cancel = 1
                    Return Lt("Your DSF2 process completed successfully but the returned file failed to update. Ref# ") & ImpFile.dsf2ID
                End While
            End Using

            ' Reached when the download loop was skipped because dsf2Cancel was 1.
            If dsf2Cancel = 1 Then
                Return Lt("DSF2 process has been cancelled")
            End If
            Return String.Empty
        Catch ex As Exception
            GenericException(ex, "IADD:2248")
            Return Lt("DSF2 process failed unexpectedly:") & Space(1) & ex.Message
        Finally
            ' Cleanup runs on every exit: the downloaded zip and its extraction folder are
            ' removed, and ADO is reopened before DbTemp is used. After a cancel or failure, every
            ' row's WALK is set to an empty string, so a partial run leaves no sequence values
            ' behind.
            If File.Exists(zipFilePath) Then
                File.Delete(zipFilePath)
            End If
            If Not String.IsNullOrEmpty(returnFile) Then
                Dim extractFolder As String = Path.GetDirectoryName(returnFile)
                If Directory.Exists(extractFolder) Then
                    Directory.Delete(extractFolder, True)
                End If
            End If
            If closedADO Then
                ImpFile.OpenADO()
            End If
            If dsf2Cancel = 1 Then
                ImpFile.DbTemp.Execute("UPDATE addlist SET WALK=''")
            End If
        End Try
    End Function

    ''' <summary>
    ''' GETs download/&lt;poNumber&gt; from C.PEACHTREE_URL with the bearer token and streams a 200
    ''' response into zipFileName. After the copy it posts STATUS=COMPLETE for the job; a reply
    ''' other than COMPLETE returns an error message even though the file was written. Returns an
    ''' empty string on success.
    ''' </summary>
    Private Function DownloadFilePT(zipFileName As String, poNumber As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(String.Format(C.PEACHTREE_URL & "download/{0}", poNumber)), HttpWebRequest)
        request.Method = "GET"
        request.Headers("Authorization") = "Bearer " & ImpFile.dsf2Token
        Dim statusResult As String

        Try
            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                If response.StatusCode = HttpStatusCode.OK Then
                    Using responseStream As Stream = response.GetResponseStream()
                        Using outputStream As New FileStream(zipFileName, FileMode.Create, FileAccess.Write)
                            responseStream.CopyTo(outputStream)
                            Using client As New WebClientEx()
                                client.AddParameters(New String() {"DSFID=" & ImpFile.dsf2ID, "STATUS=COMPLETE"})
                                statusResult = client.Post(C.DSF2URL(), PT_SETSTATUS, client.GetParameters, False).Trim()
                                If "COMPLETE" <> statusResult Then
                                    Return Lt("DSF2 failed to update status")
                                End If
                            End Using
                        End Using
                    End Using
                    Return String.Empty
                End If
                Return Lt("The DSF2 server did not return a file.")
            End Using
        Catch ex As WebException
            ' An HTTP error that carries a response returns that response's body as the error
            ' text; without one, the exception message is used.
            If ex.Response IsNot Nothing Then
                Using reader As New StreamReader(ex.Response.GetResponseStream())
                    Return reader.ReadToEnd()
                End Using
            End If
            Return Lt("DSF2 received an error from the server:") & Space(1) & ex.Message
        Catch ex As Exception
            Return Lt("DSF2 had an unexpected error:") & Space(1) & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' GETs status/&lt;PONumber&gt; with the bearer token and reads the JSON reply as a dictionary.
    ''' Returns True only when the AvailableForDownload key exists and GetAnyBoolean, with False as
    ''' its fallback argument, reads it as true. A missing key, malformed JSON or any request error
    ''' gives False.
    ''' </summary>
    Private Function CheckPTStatus(PONumber As String) As Boolean
        Dim json As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(String.Format(C.PEACHTREE_URL & "status/{0}", PONumber)), HttpWebRequest)
        request.Method = "GET"
        request.ContentType = "application/json"
        request.Headers("Authorization") = "Bearer " & ImpFile.dsf2Token

        Try
            Using responseStream As Stream = request.GetResponse().GetResponseStream()
                Using reader As New StreamReader(responseStream)
                    json = reader.ReadToEnd()
                    Dim serializer As New JavaScriptSerializer()
                    Dim values As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(json)
                    If values.ContainsKey("AvailableForDownload") Then
                        Dim available As String = values("AvailableForDownload").ToString()
                        Return GetAnyBoolean(available, False)
                    End If
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Writes every addlist row's iAddressID, ADD, ADD2, CITY, STATE and ZIP to a comma-separated
    ''' file. It adds a services file and an input definition file describing that CSV's layout and
    ''' column mappings, then zips all three and deletes the three temporary files. Returns the zip
    ''' path, or an error message that the caller tells apart by testing whether the file exists.
    ''' </summary>
    Private Function CreateDataFiles(ByRef db As DBOLE, PONumber As String) As String
        Dim sql As String
        Dim dataFile As String
        Dim servicesFile As String
        Dim inputFile As String
        Dim definition As StringBuilder
        Dim zipFilePath As String

        Try
            sql = "SELECT [iAddressID],[ADD],[ADD2],[CITY],[STATE],[ZIP] FROM addlist"
            dataFile = GenerateUniqueFileInTempFolder(PONumber, ".txt")
            ' A file left at the generated path is deleted first; if it is still there afterwards,
            ' a message is returned instead of a path.
            If File.Exists(dataFile) Then
                File.Delete(dataFile)
            End If
            If File.Exists(dataFile) Then
                Return Lt("Unable to write data file.")
            End If

            Using command As New OleDbCommand(sql, db.connection)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    Using writer As New StreamWriter(dataFile, False, Encoding.UTF8)
                        'header row with the column names
                        For i As Integer = 0 To reader.FieldCount - 1
                            writer.Write(reader.GetName(i))
                            If i < reader.FieldCount - 1 Then
                                writer.Write(",")
                            End If
                        Next
                        writer.WriteLine()

                        While reader.Read()
                            For i As Integer = 0 To reader.FieldCount - 1
                                Dim value As String = reader(i).ToString()
                                ' A value is quoted only when it holds a quote, comma, CR or LF,
                                ' with inner quotes doubled. So 12 Main St, Apt 3 becomes "12 Main
                                ' St, Apt 3" and 5" Pipe becomes "5"" Pipe", while a null field
                                ' gives an empty string through ToString.
                                If value.Contains("""") OrElse value.Contains(",") OrElse value.Contains(vbCr) OrElse value.Contains(vbLf) Then
                                    value = """" & value.Replace("""", """""") & """"
                                End If
                                writer.Write(value)
                                If i < reader.FieldCount - 1 Then
                                    writer.Write(",")
                                End If
                            Next
                            writer.WriteLine()
                        End While
                    End Using
                End Using
            End Using

            servicesFile = GenerateUniqueFileInTempFolder("FASTservices", ".txt")
            If File.Exists(servicesFile) Then
                File.Delete(servicesFile)
            End If
            If File.Exists(servicesFile) Then
                Return Lt("Unable to write services file.")
            End If
            ' The services file is written as two lines in a fixed key = value form, replacing any
            ' content.
            My.Computer.FileSystem.WriteAllText(servicesFile, "A-DSF = Y" & vbCrLf & "List ID = YOUR_LIST_ID", False)

            inputFile = GenerateUniqueFileInTempFolder("FASTinput", ".txt")
            If File.Exists(inputFile) Then
                File.Delete(inputFile)
            End If
            If File.Exists(inputFile) Then
                Return Lt("Unable to write input definition file.")
            End If

            definition = New StringBuilder("")
            ' Tells the receiver the data is comma-delimited with a header row, matching how the
            ' CSV above is written.
            definition.AppendLine("Input Data File Type: (Fixed, DBase, Delimited).............................. = Delimited")
            definition.AppendLine("    * Fixed     = Fixed-width ASCII")
            definition.AppendLine("    * Dbase     = Dbase3")
            definition.AppendLine("    * Delimited = ASCII file delimited by a specific character")
            definition.AppendLine("")
            definition.AppendLine("Input Delimiter: (Comma, Tab, Pipe).......................................... = Comma")
            definition.AppendLine("* If Delimited is specified above.")
            definition.AppendLine("    * Comma = Commas mark the boundaries of each column")
            definition.AppendLine("    * Tab   = Tab characters mark the boundaries of each column")
            definition.AppendLine("    * Pipe  = Pipe characters mark the boundaries of each column")
            definition.AppendLine("")
            definition.AppendLine("First Row Contains Column Names: (Y/N)....................................... = Y")
            definition.AppendLine("* If Delimited is specified above.")
            definition.AppendLine("")
            definition.AppendLine("")
            definition.AppendLine("")
            ' Each mapping names a header column of the CSV; entries with nothing after the equals
            ' sign name no column.
            definition.AppendLine("INPUT COLUMN MAPPINGS")
            definition.AppendLine("")
            definition.AppendLine("FullName   = ")
            definition.AppendLine("Firm       = ")
            definition.AppendLine("NameOrFirm = ")
            definition.AppendLine("Address1   = ADD")
            definition.AppendLine("Address2   = ADD2")
            definition.AppendLine("City       = CITY")
            definition.AppendLine("State      = STATE")
            definition.AppendLine("ZIPCode    = ZIP")
            definition.AppendLine("LastLine   = ")
            definition.AppendLine("Phone      = ")
            definition.AppendLine("Cell       =")
            definition.AppendLine("Email      = ")
            My.Computer.FileSystem.WriteAllText(inputFile, definition.ToString(), False)

            zipFilePath = GenerateUniqueFileInTempFolder(PONumber & ".fast", ".zip")
            Using zip As ZipArchive = ZipFile.Open(zipFilePath, ZipArchiveMode.Create)
                ' In test, dev or demo mode the data entry is named TEST_ plus the PO number,
                ' otherwise just the PO number, both with .txt.
                If C.isTestMode() OrElse C.isDevMode() OrElse C.isDemoMode() Then
                    zip.CreateEntryFromFile(dataFile, "TEST_" & PONumber & ".txt")
                Else
                    zip.CreateEntryFromFile(dataFile, PONumber & ".txt")
                End If
                zip.CreateEntryFromFile(servicesFile, "FASTservices.txt")
                zip.CreateEntryFromFile(inputFile, "FASTinput.txt")
            End Using

            File.Delete(dataFile)
            File.Delete(servicesFile)
            File.Delete(inputFile)

            Return zipFilePath
        Catch ex As Exception
            Return Lt("Failed to generate data files:") & Space(1) & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Runs the VENDOR_ACCUZIP processing stage: a job still QUOTING is started and watched until
    ''' PROCESSING, then the routine waits for completion, downloads and unzips the result and
    ''' writes the sequence into WALK. currentStatus is ByRef, so the caller's copy becomes
    ''' PROCESSING once the start is confirmed. Errors before the download loop go to errHandler,
    ''' which reports them and runs Cleanup.
    ''' </summary>
    Public Function ProcessDSF2Accuzip(ByRef currentStatus As String) As String
        On Error GoTo errHandler

        Dim result As String
        Dim updateResult As String
        Dim returnFile As String
        Dim dataFile As String = ""
        Dim inQuotePhase As Boolean = False

        'Phase I - Identify and verify that we've completed the quote phase and are entering the processing phase.
        '2. Check for job status, if it's still in quote phase we move to the next step. If it's not we start processing.
        Using start As New WebClientEx
            start.AddParameters(New String() {"id=" & ImpFile.dsf2ID})

            'Initiate processing now. Doesn't seem to matter if we initiate it after uploading the file.
            While Not inQuotePhase And currentStatus = "QUOTING"
                result = start.Post(C.DSF2URL(), STARTPROCESSING, start.GetParameters, False)
                result = Replace(Replace(result, vbCr, ""), vbLf, "")
                System.Threading.Thread.Sleep(15000)
                ' An empty reply to the start request counts as accepted, and a STATUSCHECK of
                ' PROCESSING ends the loop. Any other status repeats the start request after
                ' another 15 seconds.
                If result = "" Then
                    'service answered, process it.
                    result = start.Post(C.DSF2URL(), STATUSCHECK, start.GetParameters, False)
                    result = Replace(Replace(result, vbCr, ""), vbLf, "")

                    If "PROCESSING" = result Then
                        ' Move on to upload the resulting quote file.
                        currentStatus = result
                        inQuotePhase = True
                    End If
                Else
                    ' A non-empty start reply is shown to the user and ends the stage with a
                    ' message; declining the retry returns an empty string.
                    If iAddSettings.omrMode Then
                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("The DSF2 server is not processing jobs."), "")
                    ElseIf Not iAddSettings.quietMode Then
                        'Show the reply to the user just in case it is actually what the proram wants to hear
                        Using formMessage As New FormNCOAinformation
                            If Not formMessage.DisplayMessageRetry(Lt("DSF2 server is not processing.") & Environment.NewLine & result & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199" & Space(1) & "extension 3.</>", dsf2Cancel = 1) Then
                                Return String.Empty
                            End If
                        End Using
                    End If
                    Return Lt("DSF2 server is not processing.")
                End If
                'Loop until the server has quoted, this used to be a timer control.
            End While
        End Using

        ' The result zip is downloaded to <dsf2ID>.zip in the work path, the same name used for
        ' the upload zip, which was deleted after uploading.
        returnFile = GetWorkPath(ImpFile.dsf2ID & ".zip")
        'attempt to download the zipped file.
        Dim successfullReturn As Boolean = False
        While Not successfullReturn
            ' With the handler off, errors from the download, extraction or update no longer go to
            ' errHandler; they are raised to the caller, whose errEX handler reports them without
            ' this function's Cleanup running.
            On Error GoTo 0
            ' DownloadFile returns an empty string once the zip is saved; any other text becomes
            ' the failure result.
            result = DownloadFile(returnFile)

            'Validate and add or remove depending on validation.
            If "" <> result Then
                If iAddSettings.omrMode Then
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("Server could not process your request. Please contact your sales rep."), "")
                ElseIf Not iAddSettings.quietMode Then
                    Using formMessage As New FormNCOAinformation
                        formMessage.DisplayMessage(Lt("Server could not process DSF2 request.") & Environment.NewLine & """" & result & """" & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199 extension 5.</>", dsf2Cancel = 1)
                    End Using
                End If
                ProcessDSF2Accuzip = Lt("Server could not process DSF2 request: " & result)
                dsf2Cancel = 1
                GoTo Cleanup
            End If

            ' The zip is extracted into out_<dsf2ID> under the work path.
            ZipFile.ExtractToDirectory(returnFile, GetWorkPath("out_" & ImpFile.dsf2ID))

            ' Dir returns the name of the first file in that folder, which is then joined back to
            ' the folder path; only that one file is passed to UpdateDSF2Data.
            dataFile = Dir(GetWorkPath(AddDirSep("out_" & ImpFile.dsf2ID)))
            dataFile = GetWorkPath(AddDirSep("out_" & ImpFile.dsf2ID) & dataFile)

            If dataFile = "" Then
                ' We're done here, no file to process.
                LogIt(Lt("Invalid return file from server."), 2, False)
                If iAddSettings.omrMode Then
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("The DSF2 server did not return a file."), "")
                ElseIf Not iAddSettings.quietMode Then
                    Using formMessage As New FormNCOAinformation
                        If Not formMessage.DisplayMessageRetry(Lt("The DSF2 server did not return a file.") & Environment.NewLine & Lt("Please contact Examplecorp Systems Inc. at ") & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199 extension 3.</>", dsf2Cancel = 1) Then
                            Return String.Empty
                        End If
                    End Using
                End If
                ProcessDSF2Accuzip = Lt("The DSF2 server did not return a file.")
                dsf2Cancel = 1
                GoTo Cleanup
            End If

            ' UpdateDSF2Data opens its own connection and returns the updated row count as a
            ' string, or a message.
            updateResult = UpdateDSF2Data(dataFile)

            ' A numeric result is kept as the return value and ends the loop. A failed update is
            ' not retried, and the job number is given as a reference.
            If IsNumeric(updateResult) Then
                ProcessDSF2Accuzip = updateResult
                successfullReturn = True
            Else
                LogIt(updateResult, 2, False)
                If iAddSettings.omrMode Then
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("Your DSF2 process completed successfully but the returned file failed to update.") &
                                    " " & Lt("Your unique code is:") & " " & ImpFile.dsf2ID & " " & Lt("Please write this down and contact your sales rep."), "")
                ElseIf Not iAddSettings.quietMode Then
                    Dim formMessage As New FormNCOAinformation
                    formMessage.DisplayMessage(Lt("Your DSF2 process completed successfully but the returned file failed to update and no retry is possible from this point.") & Environment.NewLine &
                        Lt("Your unique code is:") & " " & ImpFile.dsf2ID & Environment.NewLine &
                        Lt("Please write this down and contact Examplecorp Systems support at") & " " & Environment.NewLine & "<light blue>555-010-0199</> or <light blue>1-800-555-0199 extension 3.</>", dsf2Cancel = 1)
                    formMessage.Dispose()
                    formMessage = Nothing
                End If
                ProcessDSF2Accuzip = Lt("Your DSF2 process completed successfully but the returned file failed to update. Ref# ") & ImpFile.dsf2ID
                dsf2Cancel = 1
                GoTo Cleanup
            End If
        End While
        ' Set only after a successful update; the failure branches jump past it to Cleanup.
        ImpFile.hasDSF2 = True

Cleanup:
        ' Errors are ignored while the temporary zip, data file and extraction folder are removed,
        ' so a missing file does not stop the rest of the cleanup.
        On Error Resume Next
        If File.Exists(returnFile) Then File.Delete(returnFile)
        If File.Exists(dataFile) Then File.Delete(dataFile)
        If Directory.Exists(GetWorkPath("out_" & ImpFile.dsf2ID)) Then
            Kill(GetWorkPath(AddDirSep("out_" & ImpFile.dsf2ID) & "*.*"))
            RmDir(GetWorkPath("out_" & ImpFile.dsf2ID))
        End If
        ' After a cancel or failure, the result is replaced by the cancelled message and every
        ' row's WALK is blanked. The handler is turned off first, so a failure of that update is
        ' raised to the caller rather than ignored.
        If dsf2Cancel = 1 Then
            If dsf2Cancel = 1 Then ProcessDSF2Accuzip = Lt("DSF2 was cancelled during processing.")
            On Error GoTo 0
            ImpFile.DbTemp.Execute("UPDATE addlist SET WALK=''")
        End If
        Exit Function

errHandler:
        ' Reports the error with code IADD:2248 and still runs Cleanup; the return value keeps
        ' whatever was assigned before the error.
        GenericError(Err, "IADD:2248")
        GoTo Cleanup
    End Function

    ''' <summary>
    ''' Reads the returned CSV and sets WALK from its dsf_sequen column for the row whose iAddressID
    ''' matches, using the caller's DBOLE connection. Returns the total rows affected as a string,
    ''' or a message when the column is missing or an update throws.
    ''' </summary>
    Private Function UpdateDSF2DataPT(ByRef db As DBOLE, fileName As String) As String
        Dim Count As Integer = 0
        Dim csv As DelimitedFileReader
        Dim oleTransaction As OleDbTransaction = Nothing

        MovePBarCaption(0, Lt("Updating walk sequencing with results"))

        Try
            oleTransaction = db.connection.BeginTransaction

            ' One parameterised command is reused, with its parameters cleared and re-added per
            ' row. OLE DB matches parameters by position, so @fWalk must be added before @fID.
            Using oleCommand As New OleDbCommand("UPDATE addlist SET WALK=@fWalk WHERE iAddressID=@fID", db.connection, oleTransaction)
                csv = New DelimitedFileReader(fileName, ",", True)
                If Not DoesCSVFileFieldExist(csv, "dsf_sequen") Then
                    Return Lt("Failed updating walk sequence, data missing.")
                End If

                While Not csv.EOF
                    oleCommand.Parameters.Clear()
                    oleCommand.Parameters.Add("@fWalk", OleDbType.VarWChar).Value = csv.Item("dsf_sequen")
                    oleCommand.Parameters.Add("@fID", OleDbType.Integer).Value = GetAnyInteger(csv.Item("iAddressID"))
                    ' Count adds the rows each update affected, so a CSV row whose iAddressID
                    ' matches nothing adds 0.
                    Count += oleCommand.ExecuteNonQuery

                    ' Work is committed in batches: whenever Count is a multiple of 1000, the
                    ' transaction is committed and a new one is attached to the command. With
                    ' ImpFile.recordcount of 10000, a Count of 3000 moves the bar to 30.
                    If Count Mod 1000 = 0 Then
                        If ImpFile.recordcount > 0 Then
                            MovePBarCaption((Count / ImpFile.recordcount) * 100, Lt("Updating walk sequencing with results"))
                        End If
                        oleTransaction.Commit()
                        oleTransaction.Dispose()
                        oleTransaction = db.connection.BeginTransaction()
                        oleCommand.Transaction = oleTransaction
                    End If
                    csv.MoveNext()
                End While
                oleTransaction.Commit()
                oleTransaction.Dispose()
            End Using
            Return CStr(Count)
        Catch ex As Exception
            GenericException(ex, Lt("DSF2 Error"), Lt("Failed updating walk sequencing"))
            Return Lt("Failed updated walk sequencing.")
        End Try
    End Function

    ''' <summary>
    ''' VENDOR_ACCUZIP counterpart of UpdateDSF2DataPT: reads WALK values from the walkseq_ column
    ''' and the row key from iaddressID. It opens its own DBOLE connection, keeps ADO closed
    ''' meanwhile and reopens it in Finally. Commits every 1000 affected rows without moving the
    ''' progress bar.
    ''' </summary>
    Private Function UpdateDSF2Data(ByRef fileName As String) As String
        Dim count As Integer = 0
        Dim csv As DelimitedFileReader
        Dim closedADO As Boolean = False
        Dim oleTransaction As OleDbTransaction

        SetMainCaption(Lt("Updating walk sequencing with results"))

        Try
            closedADO = ImpFile.CloseADO()

            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                oleTransaction = db.connection.BeginTransaction

                Using oleCommand As New OleDbCommand("UPDATE addlist SET WALK=@fWalk WHERE iAddressID=@fID", db.connection, oleTransaction)
                    csv = New DelimitedFileReader(fileName, ",", True)
                    If Not DoesCSVFileFieldExist(csv, "walkseq_") Then
                        Return Lt("Failed updating walk sequence, data missing.")
                    End If

                    While Not csv.EOF
                        oleCommand.Parameters.Clear()
                        oleCommand.Parameters.Add("@fWalk", OleDbType.VarWChar).Value = csv.Item("walkseq_")
                        oleCommand.Parameters.Add("@fID", OleDbType.Integer).Value = GetAnyInteger(csv.Item("iaddressID"))
                        count += oleCommand.ExecuteNonQuery

                        If count Mod 1000 = 0 Then
                            oleTransaction.Commit()
                            oleTransaction.Dispose()
                            oleTransaction = db.connection.BeginTransaction()
                            oleCommand.Transaction = oleTransaction
                        End If
                        csv.MoveNext()
                    End While
                    oleTransaction.Commit()
                    oleTransaction.Dispose()
                End Using
            End Using

            Return CStr(count)
        Catch ex As Exception
            GenericException(ex, Lt("DSF2 Error"), Lt("Failed updating walk sequencing"))
            Return Lt("Failed updated walk sequencing.")
        Finally
            If closedADO Then
                ImpFile.OpenADO()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Probes the reader by asking for the named field; any exception, such as for a column the
    ''' file lacks, counts as absent.
    ''' </summary>
    Private Function DoesCSVFileFieldExist(ByRef csv As DelimitedFileReader, fieldName As String) As Boolean
        Try
            csv.Item(fieldName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Waits for the VENDOR_ACCUZIP job to finish and downloads its result into fileName. Returns
    ''' an empty string on success, the server's reply when it is neither empty nor COMPLETE, or a
    ''' failure or cancel text.
    ''' </summary>
    Private Function DownloadFile(ByRef fileName As String) As String
        Dim startTime As DateTime = Now()
        Dim dsfMessage As String
        Dim attempt As Integer

        SetPBar(Lt("Waiting for DSF2 data...") & "  ")

        dsfMessage = CheckForCompletion(ImpFile.dsf2ID)
        Dim attemptForLog As Double = 0
        ' An empty COMPLETECHECK reply means the job is still running. Between queries the loop
        ' waits 30 one-second ticks, updating the elapsed-time caption and checking the cancel
        ' flag on each tick. A job is therefore queried about every 30 seconds, and a cancel is
        ' seen within a second.
        While String.IsNullOrWhiteSpace(dsfMessage) AndAlso dsf2Cancel = 0
            For attempt = 1 To 30
                attemptForLog += 1
                SetMainCaption(Lt("Waiting for DSF2 data...  ") & TimeFormat(DateDiff(DateInterval.Second, startTime, Now())))
                MovePBar(LogarithmicProgress(attemptForLog, 300))
                Application.DoEvents()
                System.Threading.Thread.Sleep(1000)
                If dsf2Cancel = 1 Then
                    Return Le("CANCEL")
                End If
                SetMainCaption(Lt("Waiting for DSF2 data...  ") & Lt("sending query"))
            Next
            dsfMessage = CheckForCompletion(ImpFile.dsf2ID)
        End While

        If dsf2Cancel = 1 Then
            Return Le("CANCEL")
        End If

        'Now confirm we got what we're expecting
        If Le("COMPLETE") = dsfMessage Then
            'Finally grab the zip file and process it.
            SetMainCaption(Lt("Data ready downloading...") & Le("  (") & Lt("This may take a few minutes") & ")")

            MovePBar(100)

            ' A failed download sets the flag, so the caller's cleanup blanks WALK.
            If Not DownloadZipFileNew(fileName) Then
                dsf2Cancel = 1
                Return Lt("Failed to download file")
            End If
        Else
            'bad process, get out of this mess.
            Return dsfMessage
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Downloads the job's result through WebClientEx with the id parameter; any exception gives
    ''' False, which DownloadFile turns into a failure.
    ''' </summary>
    Private Function DownloadZipFileNew(ByRef fileName As String) As Boolean
        Try
            Using client As New WebClientEx
                client.DownloadFile(C.DSF2URL(), DOWNLOADSITE, "id=" & ImpFile.dsf2ID, fileName)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts COMPLETECHECK and returns the reply with CR and LF removed. Every branch returns that
    ''' stripped reply, and DownloadFile reads an empty one as still running.
    ''' </summary>
    Private Function CheckForCompletion(ByRef dsfID As String) As String
        Dim results As String
        Using client As New WebClientEx()
            client.AddParameters(New String() {"id=" & dsfID})
            results = client.Post(C.DSF2URL(), COMPLETECHECK, client.GetParameters, False)
        End Using

        results = Replace(Replace(results, vbCr, ""), vbLf, "") 'remove annoying errant returns

        If "COMPLETE" = results Then
            Return results
        ElseIf "" = results Then
            Return ""
        Else
            Return results
        End If
    End Function

    ''' <summary>
    ''' Posts STATUSCHECK and returns the stripped reply, which the entry points compare with
    ''' PROCESSING and COMPLETE.
    ''' </summary>
    Private Function FileStatus(ByRef dsfID As String) As String
        Dim results As String
        Using client As New WebClientEx()
            client.AddParameters(New String() {"id=" & dsfID})
            results = client.Post(C.DSF2URL(), STATUSCHECK, client.GetParameters, False)
        End Using
        Return Replace(Replace(results, vbCr, ""), vbLf, "") 'remove annoying errant returns
    End Function

    Private Function DownloadInfoPost(ByRef servlet As String, ByRef data As String, ByRef rawUrl As String) As String
        Dim url As String = Le("https://") & rawUrl & servlet & data
        Dim results As String

        Using client As New WebClientEx()
            results = client.DownloadString(url)
        End Using
        Return results
    End Function

    ''' <summary>
    ''' Uploads the zip to the UPLOADSITE action with the job id and file name as form fields.
    ''' Success is a reply containing PASS:, matched without regard to case. Otherwise the reply is
    ''' saved as error.html in the work path, opened in a browser in debug mode, and dsf2Cancel is
    ''' set to 3.
    ''' </summary>
    Private Sub UploadFile(fullFileName As String, dsfID As String)
        Dim url As String = C.DSF2URL() & UPLOADSITE
        Dim formData As New Specialized.NameValueCollection
        formData.Add("id", dsfID)
        formData.Add("datafile", StripPathName(fullFileName))

        Using wc As New WebClientEx
            wc.HttpUploadFile(url, fullFileName, StripPathName(fullFileName), formData, Nothing, SecurityProtocolType.SystemDefault)
            If InStr(wc.Response, "PASS:", CompareMethod.Text) = 0 Then
                ' There was an error uploading
                My.Computer.FileSystem.WriteAllText(GetWorkPath("error.html"), wc.Response, False)
                dsf2Cancel = 3
                If C.isDebugMode() Then
                    LaunchBrowser(GetWorkPath(Le("error.html")))
                End If
            End If
            Application.DoEvents()
        End Using
    End Sub

    ''' <summary>
    ''' Posts the zip as multipart form data to the upload address under C.PEACHTREE_URL with the
    ''' bearer token, naming it &lt;PONumber&gt;.fast.zip. The file part carries a Content-MD5
    ''' header holding the base64 MD5 of the file bytes. Success needs status 200 and a body equal
    ''' to that file name once double quotes are removed, e.g. a JSON string "PT01234.fast.zip"; any
    ''' other outcome, including an exception, sets dsf2Cancel to 1.
    ''' </summary>
    Private Sub UploadFilePT(fullFileName As String, dsfID As String, PONumber As String)
        Try
            Dim url As String = C.PEACHTREE_URL & "upload"
            Dim fileName As String = PONumber & ".fast.zip"
            Dim fileBytes As Byte() = File.ReadAllBytes(fullFileName)
            Dim md5Checksum As String

            ' Calculate MD5 checksum
            Using hasher As MD5 = MD5.Create()
                md5Checksum = Convert.ToBase64String(hasher.ComputeHash(fileBytes))
            End Using

            Using client As New HttpClient()
                Dim content As New MultipartFormDataContent()
                ' Create the ByteArrayContent for the file upload
                Dim bytecontent = New ByteArrayContent(fileBytes)
                bytecontent.Headers.ContentType = Net.Http.Headers.MediaTypeHeaderValue.Parse("application/octet-stream")
                ' Add MD5 checksum to the headers of the file part
                bytecontent.Headers.Add("Content-MD5", md5Checksum)
                bytecontent.Headers.ContentDisposition = New Net.Http.Headers.ContentDispositionHeaderValue("form-data") With {
            .Name = """file""",
            .FileName = """" & fileName & """"
        }

                ' Add content to the MultipartFormDataContent
                content.Add(bytecontent, "file", fileName)
                content.Add(New StringContent(fileName), "filename")

                ' Set the authorization header
                client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", ImpFile.dsf2Token)

                ' Send the request
                Dim response = client.PostAsync(url, content).Result
                If HttpStatusCode.OK = response.StatusCode Then
                    Dim responseString = response.Content.ReadAsStringAsync().Result
                    If Not responseString.Replace("""", "") = fileName Then
                        dsf2Cancel = 1
                    End If
                Else
                    dsf2Cancel = 1
                End If
            End Using
        Catch ex As Exception
            dsf2Cancel = 1
            GenericException(ex, Lt("Failed to upload file"))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the rows still lacking a WALK value that have ZIP_4 and DELIVERY_POINT to
    ''' &lt;uniqueCode&gt;.csv in the work path, with every field quoted. Returns the file path, or
    ''' an empty string when no row qualifies or an error occurs.
    ''' </summary>
    Private Function CreateDataFile(ByRef uniqueCode As String) As String
        Dim attemptToGetCount As Integer
        Dim fieldArray() As String

        Dim outputData As String = ""
        Dim rs As Recordset = Nothing

        Const emptyStringFieldName = ""

        Dim csvFile As String = GetWorkPath(uniqueCode & ".csv")
        Dim sql As String = "SELECT [ADD], [ADD2], [CITY], [STATE], [ZIP], [ZIP_4], [DELIVERY_POINT], [CARRIER_ROUTE], [ELOT], iaddressID FROM addlist WHERE (WALK='' or WALK is null) and (not ZIP_4 is null) and (not DELIVERY_POINT is null) "
        ' fieldArray drives the columns: an empty entry writes an empty quoted field, and a
        ' bracketed entry names a recordset column. Its eight entries line up with the eight
        ' header names written below.
        ReDim fieldArray(7)

        fieldArray(0) = emptyStringFieldName
        fieldArray(1) = emptyStringFieldName
        fieldArray(2) = "[ADD]"
        fieldArray(3) = "[ADD2]"
        fieldArray(4) = "[CITY]"
        fieldArray(5) = "[STATE]"
        fieldArray(6) = "[ZIP]"
        fieldArray(7) = "[iaddressID]"

        Try

            rs = ImpFile.DbTemp.OpenRecordSet(sql)
            If rs.EOF Then Return String.Empty

            Dim writeStream As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(csvFile, False)

            Try
                '1. Get a recordset from DB and add all values from the array, add header with iaddressID
                Dim value As String
                rs.MoveFirst()
                outputData &= CsvString("first name") & ","
                outputData &= CsvString("last name") & ","
                outputData &= CsvString("address 1") & ","
                outputData &= CsvString("address 2") & ","
                outputData &= CsvString("city") & ","
                outputData &= CsvString("state") & ","
                outputData &= CsvString("zipcode") & ","
                outputData &= CsvString("iaddressID")
                writeStream.WriteLine(outputData)

                'Loop through the supplied SQL data structure to pull each field, If the passed array string 
                '     is emptyStringFieldName then create an empty string for output in the CSV file. If the passed 
                '     array string is between the [ and ] characters strip them off and treat the enclosed string as 
                '     a filed name in the recordset. Then write the output back out to the CSV file or a 
                '     empty string for no data.
                If Not rs.EOF Then
                    rs.MoveFirst()
                    While Not rs.EOF
                        outputData = emptyStringFieldName
                        For idx As Integer = 0 To fieldArray.Length - 1
                            If fieldArray(idx) = emptyStringFieldName Then
                                value = emptyStringFieldName
                            ElseIf fieldArray(idx).StartsWith("[") AndAlso fieldArray(idx).EndsWith("]") Then
                                ' Strips the brackets, so [ADD] gives ADD.
                                value = Mid(fieldArray(idx), 2, Len(fieldArray(idx)) - 2)
                            Else
                                value = fieldArray(idx)
                            End If
                            ' A column the recordset lacks is also written as an empty field, so
                            ' every row keeps eight fields. A row with ADD 12 Main St starts
                            ' "","","12 Main St", followed by the remaining fields.
                            If value = emptyStringFieldName Or Not DoesColumnExistInRecordset(rs, value) Then
                                outputData &= If(idx = 0, "", ",") & CsvString(emptyStringFieldName)
                            Else
                                outputData &= If(idx = 0, "", ",") & CsvString(FVSADODB(rs.Fields(value)))
                            End If
                        Next
                        writeStream.WriteLine(outputData)
                        rs.MoveNext()
                        'will get fine tuning the progress bar values later
                        attemptToGetCount += 1
                        ' Progress is the share of ImpFile.recordcount written so far, so 50 of
                        ' 200 gives 25; the update is skipped when the count is 0.
                        If 0 < ImpFile.recordcount Then MovePBar(CInt((attemptToGetCount / ImpFile.recordcount) * 100))
                    End While
                End If

            Finally
                ' The writer is closed even if a row fails, before the outer Catch returns an
                ' empty string.
                If writeStream IsNot Nothing Then
                    writeStream.Dispose()
                End If
            End Try

            Return csvFile
        Catch ex As Exception
            GenericException(ex, "IADD:2014", Lt("Failed in walk sequence upload"))
            Return String.Empty
        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Wraps text in double quotes and doubles any quote inside, so 5" Pipe becomes "5"" Pipe".
    ''' </summary>
    Private Function CsvString(ByRef text As String) As String
        'escape all quotes in the string.
        Dim tempText As String = Replace(text, ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)
        Return ControlChars.Quote & tempText & ControlChars.Quote
    End Function

End Module
