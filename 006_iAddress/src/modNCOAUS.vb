' Runs a US move-update job against a remote server and writes the results into the open job
' database. ProcessNCOAUS checks the subscription, the service and the PAF ID, writes the uncoded
' addlist rows as a fixed-width file with a control book, zips and uploads them, and polls for a
' trigger file. It then downloads and extracts the result and codes each addlist row, filling
' NCOAupdate through ProcessLine and its helpers. AutoSetupNcoaUSProcessing wraps one run and then
' applies matches or purges nixies, while RunAutoNcoaUS drives a run from the job wizard. The
' module-level ncoaCancel flag links the steps (0 running, 1 cancelled or rejected, 3 upload
' failure), and the Finally block of ProcessNCOAUS uses it to undo the codes a failed run wrote.
' Option Compare Text makes every =, <>, Select Case and default InStr string comparison here
' case-insensitive, so "pass:" is treated like "PASS:".
Option Compare Text

Imports System.Collections.Specialized
Imports System.IO
Imports System.IO.Compression
Imports System.Net

Module modNCOAUS

    ''' <summary>
    ''' Run state read by the polling loops and by ProcessNCOAUS after each stage: 0 means running,
    ''' 1 means cancelled and 3 means the upload failed. It becomes 1 through RegularUSNcoaCancel, a
    ''' FAIL: reply in CheckForTriggerFile or CheckForZipFile, or a failure found by DownloadFile or
    ''' ProcessNCOAUS, and 3 only through WriteErrorRecord. RunAutoNcoaUS and
    ''' AutoSetupNcoaUSProcessing reset it to 0, and AutoSetupNcoaUSProcessing reads it after the
    ''' run to pick its cleanup branch.
    ''' </summary>
    Private ncoaCancel As Short
    Private ncoaTypeCount As Dictionary(Of String, Integer)

    ''' <summary>
    ''' Sets the cancel state to 1. The waits in DownloadFile and DownloadZipFileNew call
    ''' Application.DoEvents and test the flag once a second, so a call made from the user interface
    ''' during a run ends the wait within about a second. ProcessNCOAUS then returns its cancelled
    ''' message and runs its cancel cleanup.
    ''' </summary>
    Public Sub RegularUSNcoaCancel()
        ncoaCancel = 1
    End Sub

    ''' <summary>
    ''' Drives one move-update run from the job wizard. Each later step runs only when the step
    ''' before it returns an empty string: first processing, then, if the job has results, marking
    ''' MoveUpdateNCOA and printing the report, and finally saving the job under NCOA.
    ''' </summary>
    Public Sub RunAutoNcoaUS(ByRef overrideCaption As String, parentCentreLocation As Point)
        Dim xmlString As String = CreateNcoaXmlUS(overrideCaption)
        Dim workFile As String

        ' Cleared here as well as in AutoSetupNcoaUSProcessing, so a 1 or 3 left by an earlier run
        ' is gone before the wizard starts.
        ncoaCancel = 0

        'Run job wizard to select the options.
        typeAutomate.JobFlow(0).moveUpdateOption.NcoaDoNcoa = False
        ' Clearing NcoaDoNcoa just before step 2 means a True left from an earlier job cannot
        ' start processing. Any non-blank text the wizard returns is only logged at level 2; the
        ' flag test below alone decides whether to go on.
        workFile = DoJobWizPartUS(2, xmlString, parentCentreLocation)
        If (Not String.IsNullOrWhiteSpace(workFile)) Then
            LogIt(workFile, 2, False)
        End If

        'If user did not cancel from jobwizard, then typeAutomate.JobFlow[0].moveUpdateOption.NcoaDoNcoa will be true
        'Set the automation NCOA flag in order to bypass the subscription and default option checks in Auto_part_ncoa.
        If typeAutomate.JobFlow(0).moveUpdateOption.NcoaDoNcoa Then
            'Create a flag and set it, otherwise the wizard will bring up the NCOA form
            Dim res As Integer = 0

            ' res goes in as 0. An empty returned string is the success signal for every call in
            ' this chain.
            workFile = Auto_part_ncoaUSProcess(res)
            If workFile = "" Then
                'NCOA Process successfully done
                'set iaddress to Move/Update
                If ImpFile.hasNCOA Then
                    ' MoveUpdateNCOA is set only when the run produced results, and before the
                    ' report is printed and the job saved, so the saved job keeps the move-update
                    ' option.
                    ImpFile.soptions.MoveUpdateNCOA = True
                    res = 0
                    ' Same empty-string convention: the job is saved only when the report step
                    ' returns nothing.
                    workFile = Auto_part_ncoaUsReportPrint(res)

                    If workFile = "" Then
                        'Save iaddress mdb
                        Auto_Save_Job("NCOA", True, False)
                    End If
                End If
            End If
        End If
    End Sub

    'Create XML for the job wizard
    'This information is used to select the correct options on the job wizard
    'that is launch by the wizard.
    Private Function CreateNcoaXmlUS(ByRef overrideWizardCaption As String) As String
        'Combine the XML strings into a single XML string
        Dim final As String = String.Concat("<MAIN>", Environment.NewLine,
                                             "<DATABASE>" & ImpFile.DbTemp.Name & "</DATABASE>", Environment.NewLine,
                                             "<TABLE>" & ImpFile.Rstemp.Source.ToString & "</TABLE>", Environment.NewLine,
                                             "<JOBNAME>" & FilterXMLCharacters(ImpFile.JOBNAME) & "</JOBNAME>", Environment.NewLine,
                                             "<CUSTOMERNAME>" & FilterXMLCharacters(ImpFile.company.CustomerName) & "</CUSTOMERNAME>", Environment.NewLine,
                                             "<JOBDATE>" + ImpFile.mailingDate.ToString("yyyy-MM-dd") & "</JOBDATE>", Environment.NewLine,
                                             GetFieldsXML(ImpFile.Rstemp),
                                             "<FILETYPE>MDB</FILETYPE>", Environment.NewLine,
                                             "<IMPFILE.HASCORRECTION>" & BooleanToYesNo(ImpFile.hasCorrection) & "</IMPFILE.HASCORRECTION>", Environment.NewLine,
                                             "<OVERRIDECAPTION>" & overrideWizardCaption & "</OVERRIDECAPTION>", Environment.NewLine,
                                             "</MAIN>")
        'Return the final XML string
        Return final
    End Function

    'Setup parameters to start the NCOA process
    Public Function AutoSetupNcoaUSProcessing(ByRef nameinfo As NcoaNameInfo, ByRef options As Short,
    ByRef entryZip As String, ByRef CustomerName As String, ByRef PAFID As String, ByVal SASID As String) As String
        ' Wraps one run of ProcessNCOAUS. It prepares the shared state and runs the job, then
        ' either applies the results through the NCOA view form, cleans up after a cancel, or
        ' shows the failure. It returns ProcessNCOAUS's message, so an empty string means the run
        ' went through; an exception is reported through GenericException.
        Try
            Dim workfilename As String = String.Empty
            ' MoveLast followed by MoveFirst leaves the shared Rstemp on its first record before
            ' anything below reads it.
            ImpFile.Rstemp.MoveLast()
            ImpFile.Rstemp.MoveFirst()

            ncoaCancel = 0

            ' OrigZip is printed into the control book as the MAILING zip line by
            ' CreateControlBookFile, so it has to be set before ProcessNCOAUS runs.
            ImpFile.soptions.OrigZip = entryZip

            ncoaTypeCount = New Dictionary(Of String, Integer)()

            ' CustomerName is passed ByRef, and ProcessNCOAUS replaces it with the account name
            ' from a passing PAF check. The next line therefore sets PreparedFor from the server's
            ' registered name whenever that check passed, rather than from the name the user
            ' typed.
            Dim rv As String = ProcessNCOAUS(options, nameinfo, CustomerName, PAFID, SASID)

            ImpFile.soptions.PreparedFor.SetCustomerByCustomerName(CustomerName)

            If String.IsNullOrWhiteSpace(rv) Then
                'NCOA Process has finished successfully
                'Create & run a new view form in this scope
                'closes & opens the adodb

                Using views As FormNCOAview2 = New FormNCOAview2()
                    ' Holds whether the ADO connection was open, so the Finally block restores
                    ' exactly the state it found.
                    Dim wasOpenADO As Boolean = False

                    Try
                        ' CloseADO returns whether ADO was open. The job file is then worked on
                        ' through DBOLE alone, and the Finally block reopens ADO only if it had
                        ' been open, even when ApplyChanges or PurgeNixies throws.
                        wasOpenADO = ImpFile.CloseADO

                        'Create DBOLE for View form
                        Using dbole As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                            'Apply Changes
                            If ImpFile.hasNCOA And autoApplyMatches Then
                                ' Matches are applied before nixies are purged. Each call's
                                ' message is added with a line break, so workfilename stays empty
                                ' only when neither step ran.
                                workfilename += views.ApplyChanges(dbole) & Environment.NewLine
                            End If
                            'Purge Nixies
                            If ImpFile.hasNCOA And autoPurgeNixies Then
                                workfilename += views.PurgeNixies(dbole, True) & Environment.NewLine
                            End If
                        End Using
                    Finally
                        If (wasOpenADO) Then
                            ImpFile.OpenADO()
                        End If
                    End Try

                    ' The collected messages are shown only in interactive use; under automation
                    ' they are dropped.
                    If (workfilename <> "" And Not typeAutomate.Automation_ON) Then
                        MsgBox(workfilename, MsgBoxStyle.OkOnly, GetFormMainMenu().Text)
                    End If

                    ' The view form opens for manual review only when the job has results,
                    ' automation is off, and at least one of the two automatic steps is switched
                    ' off. With both switched on, the changes were already made above.
                    If (Not autoApplyMatches Or Not autoPurgeNixies) And Not typeAutomate.Automation_ON And ImpFile.hasNCOA Then
                        views.DoView(False)
                    End If
                    'Close and remove form
                End Using
            Else
                ' ncoaCancel still holds the value set inside ProcessNCOAUS. A cancelled run deletes
                ' the NCOAupdate rows of records left without a code, so its partial rows cannot be
                ' applied later while those of earlier runs stay; any other failure shows an error
                ' instead.
                If (ncoaCancel = 1) Then
                    'Must successfully process a job before
                    'applying changes and purge nixie else
                    'Make sure to DELETE its NCOAupdate rows
                    Dim wasOpenADO As Boolean = False

                    Try
                        ' Same close-and-reopen pattern as the success branch, so ADO stays closed
                        ' while the DBOLE connection runs the DELETE.
                        wasOpenADO = ImpFile.CloseADO

                        'Create DBOLE for View form
                        Using dbole As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                            ' A cancel can happen before CreateNCOAUStable has run and leave the
                            ' job without NCOAupdate, so the DELETE runs only when the table
                            ' exists.
                            If (dbole.DoesTableExist("NCOAupdate")) Then
                                dbole.Execute("DELETE FROM NCOAupdate WHERE IAddressID IN (SELECT iAddressID FROM addlist WHERE NCOA='' OR NCOA IS NULL)")
                            End If
                        End Using
                    Finally
                        If (wasOpenADO) Then
                            ImpFile.OpenADO()
                        End If
                    End Try
                Else
                    'NCOA Process has failed
                    IAddressMessage(Err(), MessageType.mtFatal, LT("US NCOA Processing Failed.") & Environment.NewLine _
                       & LE("IADD:2237") & Environment.NewLine _
                       & rv, LT("US NCOA Processing Failed"))
                End If
            End If

            ' Empty on success; otherwise the message ProcessNCOAUS returned.
            Return rv
        Catch ex As Exception
            GenericException(ex, LE("IADD:2236"), LT("US NCOA Processing Failed."))
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Runs one complete job against the server and returns an empty string on success or a message
    ''' saying why it stopped. The order is fixed: subscription, service and PAF checks, then the
    ''' data file and control book, then zip and upload, the trigger wait, download and extraction,
    ''' record coding, and report storage. The Finally block removes the server link, the local zips
    ''' and the out_ folder and hides the cancel button. When ncoaCancel is 1 or 3 after codes were
    ''' written, it also resets them.
    ''' </summary>
    Public Function ProcessNCOAUS(ByRef options As Short, ByRef nameinfo As NcoaNameInfo, ByRef CustomerName As String,
    ByVal PAFID As String, ByVal SASID As String) As String

        ' Stays empty until the files are prepared, which lets the Finally block skip server
        ' cleanup and folder removal for runs that stop during the checks.
        Dim uniqueCode As String = ""

        'check NCOA Customer
        Dim result As String
        Dim triggerFileName As String = ""
        Dim exportFilename As String = ""
        Dim zipFileName As String = ""
        Dim downloadZipFile As String = ""
        Dim returnFilename As String = ""
        Dim updateErr As String = ""
        ' Set just before UpdateUSNCOAData writes any codes. Before that point nothing in addlist
        ' has changed, so the Finally block has nothing to reset.
        Dim codesWritten As Boolean = False

        ' Opened before the upload on the rows that were uncoded at that moment and kept open
        ' until the Finally block. On a cancel, the Finally block walks it to reset exactly those
        ' rows.
        Dim NCOArecordset As ADODB.Recordset = Nothing 'Returned mail file recordset
        Dim attemptCount As Integer = 0
        ' Limit for the quiet-mode retry counters. With the counter starting at 0, failures at
        ' counts 0 to 4 each add one and the failure at count 5 returns, so a check is tried six
        ' times before the loop gives up.
        Const MAX_SERVER_RETRY_ATTEMPTS As Short = 5

        Try

            ' Both run for their effects before any server request; GetSerial is called again
            ' later for the support email.
            Call GetSerial()
            Call GetPassword()

            Dim successFlag As Boolean = False
            attemptCount = 0

            'Verify US NCOA subscription is valid and active
            While successFlag = False
                ' VerifyProductSub must report an active subscription. Outside omrMode and quiet
                ' mode the user gets a retry dialog, and declining ends the run with a message.
                ' The dialog's second argument, ncoaCancel = 1, is a comparison passed as a
                ' Boolean, not an assignment. Each interactive retry still counts toward the
                ' attempt limit checked below.
                If (Not VerifyProductSub(ProductEnums.Products.USNCOA) = True) Then
                    If iAddSettings.omrMode = True Then
                        If attemptCount < MAX_SERVER_RETRY_ATTEMPTS Then
                            attemptCount += 1
                            successFlag = False
                        Else
                            IAddressMessage(Nothing, MessageType.mtFatal, LT("You do not have a subscription for U.S. NCOA. Please contact your sales rep."), "")
                        End If
                    ElseIf Not iAddSettings.quietMode Then
                        Using f As FormNCOAinformation = New FormNCOAinformation
                            If Not f.DisplayMessageRetry(LT("You do not have a subscription for U.S. NCOA.") & Environment.NewLine _
                                & LT("Please contact support at ") & Environment.NewLine _
                               & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 5.</>", ncoaCancel = 1) Then
                                Return LT("Invlaid subscription")
                            End If
                        End Using
                    End If

                    If attemptCount < MAX_SERVER_RETRY_ATTEMPTS Then
                        attemptCount += 1
                        successFlag = False
                    Else
                        Return LT("Invalid subscription")
                    End If
                Else
                    successFlag = True
                End If
            End While

            'Check the US NCOA customer and the processing service on the server
            successFlag = False
            attemptCount = 0

            ' The first request carries the app and product parameters plus the user credentials
            ' array.
            Using wc As New WebClientEx()
                wc.AddParameters({"app=iAddress", "sub=" & CStr(ProductEnums.Products.USNCOA)}, GetUserPasswordScodeArray())


                While successFlag = False
                    result = wc.Post(HTTPPATH() & SERVERURLNCOAUSCUSTOMER(), "CheckUSNCOA", wc.GetParameters(), False)
                    ' CR and LF are removed anywhere in the reply, not only at its end, before the
                    ' exact comparisons below.
                    result = Replace(Replace(result, vbCr, ""), vbLf, "")

                    Select Case result
                        ' The whole stripped reply is compared with LE("PASS"). A pass only proves
                        ' the account; the service process is then checked, and successFlag
                        ' becomes True only when that check returns exactly the running sentence
                        ' (case ignored).
                        Case LE("PASS")
                            'successfully got valid subscription
                            'Fall to passing through the AP check that the service is functioning
                            'and if not, then display custom message
                            wc.ClearParameters()
                            ' ClearParameters drops the account parameters, so this request
                            ' carries only the process name.
                            wc.AddParameters("processName=AnchorAPService.exe")
                            result = wc.Post(HTTPPATH() & ANCHORURL() & "/", "CheckProcess.php", wc.GetParameters(), False)
                            ' Trim also removes surrounding spaces here, since the reply is
                            ' compared as a full sentence.
                            result = Replace(Replace(result, vbCr, ""), vbLf, "").Trim()

                            If result = "The process 'AnchorAPService.exe' is running." Then
                                successFlag = True
                            Else
                                ' When the process is not running, support is emailed and
                                ' successFlag stays False. The retry handling below then works on
                                ' the process-check reply held in result, not on the account
                                ' reply.
                                LogIt(LT("NCOA process server is in maintenance mode."), 2, False)

                                Dim valist As NameValueCollection = New NameValueCollection

                                'use default values filled in above.
                                valist.Add("from", LE("no-reply@corvane.example"))
                                valist.Add("subject", LE("US NCOA Server Reporting Non-Responsive"))
                                valist.Add("replyby", LE("email"))
                                valist.Add("Phone", String.Empty)
                                valist.Add("serial", GetSerial())
                                valist.Add("message", LE("US NCOA AP Service is reporting that it is not running when the NCOA process was started by user."))

                                ' A failed email is only logged at level 0; it never stops the
                                ' run.
                                Select Case wc.HttpSendEmail(C.SERVER_SASWL_URL() & "EmailSupport", valist)
                                    Case HttpStatusCode.OK
                                        'email sent
                                    Case Else
                                        Dim s As String = LT("Unable to send status message.") & Environment.NewLine _
                                                      & LT("Error:") & " " & wc.GetHeaders
                                        LogIt(s, 0, False)
                                End Select

                            End If
                        ' Any reply other than the PASS value, including an empty one, leaves
                        ' successFlag False.
                        Case Else
                            'Server is offline for MX
                            LogIt(LT("NCOA data server is in maintenance mode."), 2, False)
                    End Select

                    ' With quietMode off, the message depends on the reply: the exact text
                    ' MAINTENANCE; a reply that contains ERROR or is empty; or any other text,
                    ' shown without its first character. Choosing retry repeats the loop with no
                    ' attempt limit, because the counter is used only in quiet mode; declining
                    ' returns the matching message.
                    If successFlag = False Then
                        If iAddSettings.quietMode = False Then
                            'display message box depending on result
                            Select Case result
                                Case "MAINTENANCE"
                                    Using merror As FormNCOAinformation = New FormNCOAinformation
                                        If Not merror.DisplayMessageRetry(LT("The US NCOA server is currently down for scheduled maintenance.") & Environment.NewLine _
                                            & LT("If service has not resumed in a reasonable amount of time then") & Environment.NewLine _
                                            & LT("Please contact support at ") & Environment.NewLine _
                                            & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1) Then
                                            Return LT("The US NCOA server is currently down for scheduled maintenance.")
                                        End If
                                    End Using
                                Case Else
                                    ' CompareMethod.Text finds ERROR in any letter case anywhere
                                    ' in the reply.
                                    If InStr(result, "ERROR", CompareMethod.Text) <> 0 Or result = "" Then
                                        Using merror As FormNCOAinformation = New FormNCOAinformation
                                            If Not merror.DisplayMessageRetry(LT("The server is not responding as expected.") & Environment.NewLine _
                                            & LT("Please contact support at ") & Environment.NewLine _
                                            & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1) Then
                                                Return LT("The server is not responding as expected.")
                                            End If
                                        End Using
                                    Else
                                        If result <> "" Then
                                            'We got a result but we don't know what it is, it should be blank if valid
                                            Using merror As FormNCOAinformation = New FormNCOAinformation
                                                ' Mid(result, 2) drops the reply's first character,
                                                ' so a 10-character reply is shown as its last 9.
                                                If Not merror.DisplayMessageRetry(mid(result, 2) & Environment.NewLine _
                                                & LT("Please contact support at ") & Environment.NewLine _
                                                & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1) Then
                                                    Return LT("Unexpected return.")
                                                End If
                                            End Using

                                        End If
                                    End If
                            End Select
                        Else
                            'Quiet mode: Checking for US Subscription
                            If attemptCount < MAX_SERVER_RETRY_ATTEMPTS Then
                                ' Quiet mode shows no dialog, so the counter alone ends this loop
                                ' after six failed attempts.
                                attemptCount += 1
                                successFlag = False
                            Else
                                Return LT("Unable to validate US Subscription")
                            End If
                        End If
                    End If
                End While
            End Using

            successFlag = False
            attemptCount = 0

            'Verify PAF_ID and Customer Name from the server
            'Using code from jobwiz in strzip.vb
            Using wc As New WebClientEx()
                ' The PAF check sends the PAF ID and version 1. A FAIL: reply carries a version
                ' after its colon, and any value other than 1 means this client's version is not
                ' the one the server expects.
                wc.AddParameters("id=" & PAFID, "version=1")
                While successFlag = False
                    result = wc.Post(HTTPPATH() & ANCHORURL() & "/", "USNCOACheckPAF.php", wc.GetParameters(), False)
                    result = Replace(Replace(result, vbCr, ""), vbLf, "")

                    ' The reply format is PASS:count|account. For example, "PASS:12|ACCOUNT ONE"
                    ' has its bar at position 8, so Mid(result, 6, 2) gives "12" and Mid(result,
                    ' 9) gives "ACCOUNT ONE". A PASS reply without a bar gives Mid a negative
                    ' length, which throws and ends the run through the Catch.
                    If Microsoft.VisualBasic.Left(result, 5) = "PASS:" Then
                        'Return value is pass:returnCount|Accounting value
                        Dim returnCountStr As String = Microsoft.VisualBasic.Mid(result, 6, InStr(result, "|", CompareMethod.Text) - 6)
                        Dim accountStr As String = Microsoft.VisualBasic.Mid(result, InStr(result, "|", CompareMethod.Text) + 1)

                        ' Both names are trimmed and upper-cased before GetPercentMatch compares
                        ' them. Below 50 the run stops with a warning; otherwise the ByRef
                        ' CustomerName takes the registered account name, which the control book
                        ' later uses.
                        Dim percent As Double = GetPercentMatch(accountStr.Trim.ToUpper, CustomerName.Trim.ToUpper)
                        If (percent < 50) Then
                            'The name inputted by customer does not match server, so display warning
                            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, LT("The Customer Name you entered does not match the name listed in your PAF registration.") & Environment.NewLine _
                                            & LT("Name Given: ") & CustomerName & Environment.NewLine _
                                            & LT("Please update your customer name data."), "")
                            Return LT("Customer name does not match PAF ID.")
                        End If
                        CustomerName = accountStr
                        successFlag = True
                    ElseIf Microsoft.VisualBasic.Left(result, 5) = "FAIL:" Then
                        ' The text after the first colon decides the case: "FAIL:1" is a PAF
                        ' problem that may be retried, and anything else is a version mismatch. In
                        ' the version case the run ends whatever the user answers, because the
                        ' Return follows the dialog.
                        If Microsoft.VisualBasic.Mid(result, InStr(result, ":", CompareMethod.Text) + 1) <> "1" Then
                            'The version that is returned does not match the correct version for the subscription
                            If iAddSettings.omrMode = True Then
                                IAddressMessage(Nothing, MessageType.mtFatal, LT("Your software version does not match the server, please update your software."), "")
                            ElseIf Not iAddSettings.quietMode Then
                                Using f As FormNCOAinformation = New FormNCOAinformation()
                                    If Not f.DisplayMessageRetry(LT("Your iaddress version is not up to date.") & Environment.NewLine _
                                                    & LT("Please download updates or contact support at ") & Environment.NewLine _
                                                    & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1) Then
                                        Return LT("Your iaddress version is not up to date.")
                                    End If
                                End Using
                            End If
                            Return LT("Product version does not match server expected version.")
                        Else
                            If iAddSettings.omrMode = True Then
                                If attemptCount < MAX_SERVER_RETRY_ATTEMPTS Then
                                    attemptCount += 1
                                    successFlag = False
                                Else
                                    IAddressMessage(Nothing, MessageType.mtFatal, LT("Your PAF information might be out of date. Please contact your sales rep."), "")
                                End If
                            ElseIf Not iAddSettings.quietMode Then
                                Using f As FormNCOAinformation = New FormNCOAinformation
                                    If Not f.DisplayMessageRetry(LT("Your PAF information might be out of date.") & Environment.NewLine _
                                                + LT("Please contact support at ") & Environment.NewLine _
                                            & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1) Then
                                        Return LT("Your PAF information might be out of date.")
                                    End If
                                End Using
                            End If

                            ' After the dialog, or silently in quiet mode, this counter caps PAF
                            ' retries; the Return ends the loop when it runs out.
                            If attemptCount < MAX_SERVER_RETRY_ATTEMPTS Then
                                attemptCount += 1
                                successFlag = False
                            Else
                                Return LT("PAF ID might be out of date or improperly registered.")
                            End If
                        End If
                    ElseIf Microsoft.VisualBasic.Left(result, 5) <> "PASS:" Then
                        If iAddSettings.omrMode = True Then
                            IAddressMessage(Nothing, MessageType.mtFatal, LT("The server is not responding as expected. Please contact your sales rep.") & " (" & Microsoft.VisualBasic.Left(result, 5) & ")", "")
                        ElseIf Not iAddSettings.quietMode Then
                            Using f As FormNCOAinformation = New FormNCOAinformation()
                                If Not f.DisplayMessageRetry(LT("The server is not responding as expected.") & Environment.NewLine _
                                                + LT("Please contact support at ") & Environment.NewLine _
                                        & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1) Then
                                    Return LT("The server is not responding as expected.")
                                End If
                            End Using
                        End If
                        Return LT("The server is not responding as expected")
                    End If

                End While
            End Using

            successFlag = False
            attemptCount = 0

            'Make sure the job has an NCOA field
            If Not DoesColumnExistInRecordset(ImpFile.Rstemp, "NCOA") Then
                CreateNewDatabaseFieldSpecific("NCOA", ADODB.DataTypeEnum.adVarWChar, 4, "")
            End If

            'send to NCOA
            SetMainCaption(LT("Connecting to Move Update Server"))
            ' DoEvents lets the new caption paint before the database work below.
            Application.DoEvents()

            ' This WHERE selects the same uncoded rows (empty or null NCOA) that CreateDataFile
            ' and UpdateUSNCOAData select, so all three work on the same records while nothing is
            ' coded.
            NCOArecordset = ImpFile.DbTemp.OpenRecordSet("select * from addlist where isnull(NCOA) or NCOA=''")
            If NCOArecordset.EOF Then
                'Do not give message as NCOA called from within the wizard when needing NCOA for another option
                'within the wizard, so must not surprise the user with a message box.
                Return ""
            End If

            ' DBADO.RecordCount gives the number of uncoded rows: 99 stops the run with a message,
            ' and 100 or more goes on. Interactive use shows both a message box and an information
            ' message; automation gets a fatal message instead.
            Dim Cnt As Integer = DBADO.RecordCount(NCOArecordset, ImpFile.DbTemp)
            If Cnt < 100 Then
                If Not typeAutomate.Automation_ON Then
                    MsgBox(LT("You must have 100 unique records to run NCOA."), MsgBoxStyle.Information, "iAddress")

                    IAddressMessage(Nothing, MessageType.mtInformation, LT("You must have 100 unique records to run NCOA."), "iAddress")
                Else
                    IAddressMessage(Nothing, MessageType.mtFatal, LT("You must have 100 unique records to run NCOA."), "iAddress")
                End If

                Return String.Empty
            End If

            successFlag = False
            ' Every mode cancels on the first empty account name, and the retry answer is not
            ' used.
            While successFlag = False
                'Verify the account information can be fetched from the server
                If (GetAccountInfoUS(SASID).CustomerName = "") Then
                    If iAddSettings.omrMode = True Then
                        IAddressMessage(Nothing, MessageType.mtFatal, LT("Unable to connect to server. Please confirm your internet is working or contact your sales rep."), "")
                        ncoaCancel = 1
                        Return LT("NCOA was cancelled during processing.")
                    ElseIf iAddSettings.quietMode = False Then
                        ' intentionally allow buttressing on this as we cannot go forward without a proper connection; even if on hold
                        Using f As FormNCOAinformation = New FormNCOAinformation
                            f.DisplayMessageRetry(LT("Unable to connect to the server.") & Environment.NewLine _
                                                  & LT("If the problem persists please contact Corvane Systems at") _
                                                  & " " & Environment.NewLine & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1)
                        End Using
                    End If
                    ncoaCancel = 1
                    Return LT("Failed to connect to server")
                End If
                successFlag = True
            End While

            ' The cancel button is shown only once every check has passed. The Finally block hides
            ' it again on every exit.
            GetFormMainMenu.cmdCancelNcoa.Enabled = True
            GetFormMainMenu.cmdCancelNcoa.Visible = True

            ' Creates NCOAupdate on first use, before any code can add rows to it.
            CreateNCOAUStable()

            ' The unique code is the PAF ID followed by the local time in yyyyMMddhhmmss, where hh
            ' is the 12-hour hour; at 3:07:09 in the afternoon the code ends in 030709. It names
            ' every local file of the run and is sent to the server as the job id.
            uniqueCode = PAFID & Now.ToString("yyyyMMddhhmmss")
            returnFilename = uniqueCode
            ' zipFileName is where the returned archive is downloaded. downloadZipFile is the
            ' result text file expected inside it after extraction to the out_ folder; its name is
            ' out_ plus the data file name, which is the OUTPUT FILE the control book asks for.
            zipFileName = GetWorkPath("out_" & uniqueCode & ".zip")
            downloadZipFile = GetWorkPath(AddDirSep("out_" & uniqueCode) & "out_" & uniqueCode & ".txt")
            ' CreateDataFile writes <code>.txt and <code>_template.txt. The control book reads the
            ' template and names the data file.
            exportFilename = CreateDataFile(nameinfo, uniqueCode)

            ' This name goes into the control book as the END JOB TRIGGER FILE NAME and is the
            ' name DownloadFile polls for, so all of them use this one value.
            triggerFileName = "trigger_" & uniqueCode & ".txt"
            Dim controlbookFilename As String = CreateControlBookFile(exportFilename, options, triggerFileName, CustomerName, uniqueCode, PAFID)

            'put control book and data file in a zip

            Using archive As ZipArchive = ZipFile.Open(GetWorkPath(returnFilename & ".zip"), ZipArchiveMode.Create)
                ' Both files go into <code>.zip under their bare names. UploadFile later sends the
                ' zip's name with .txt as the data file name, which is the data file's name inside
                ' the archive.
                archive.CreateEntryFromFile(controlbookFilename, Path.GetFileName(controlbookFilename), CompressionLevel.Fastest)
                archive.CreateEntryFromFile(exportFilename, Path.GetFileName(exportFilename), CompressionLevel.Fastest)
            End Using

            'Only delete the files (zip file remains for EP upload) if zipFile exists post archiving
            If IO.File.Exists(GetWorkPath(returnFilename & ".zip")) Then
                If File.Exists(exportFilename) Then
                    Kill(exportFilename)
                End If

                ' The template has the data file's name with _template before .txt.
                If File.Exists(StripExtension(exportFilename) & "_template.txt") Then
                    Kill(StripExtension(exportFilename) & "_template.txt")
                End If

                If File.Exists(controlbookFilename) Then
                    Kill(controlbookFilename)
                End If
            End If

            'send the contents of fileName
            UploadFile(GetWorkPath(returnFilename & ".zip"), uniqueCode, StripPathName(controlbookFilename))

            ' UploadFile reports failure only through ncoaCancel (3, set by WriteErrorRecord).
            ' Nothing has been coded yet at this point, so the Finally block only removes files.
            If ncoaCancel = 1 Then
                Return LT("NCOA was cancelled during processing.")
            End If
            If ncoaCancel = 3 Then
                Return LT("An error was returned during communication with the server.")
            End If

            successFlag = False

            ' The loop body runs once: every failure returns, and the end of the body sets
            ' successFlag.
            While successFlag = False
                'NCOA server return file
                'return content to AddressList table updating NCOA field
                'trap for out of disk space or bad return file

                If Not DownloadFile(zipFileName, uniqueCode, triggerFileName) Then
                    If ncoaCancel = 1 Then
                        'process canceled by server
                        Return LT("Process canceled by server.")
                    End If

                    If iAddSettings.omrMode = True Then
                        IAddressMessage(Nothing, MessageType.mtFatal, LT("NCOA subscription was rejected by the server. Please contact your sales rep."), "")
                    ElseIf Not iAddSettings.quietMode Then
                        Using fError As FormNCOAinformation = New FormNCOAinformation
                            fError.DisplayMessage(LT("NCOA subscription was rejected by the server.") & Environment.NewLine _
                                & LT("Please contact Corvane Systems at ") & Environment.NewLine _
                                   & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 5.</>", ncoaCancel = 1)
                        End Using
                    End If

                    ncoaCancel = 1
                    Return LT("NCOA subscription was rejected by the server.")
                End If

                ' DownloadFile also returns True when the wait ended on a FAIL: reply, which set
                ' ncoaCancel to 1 without downloading anything. The flag is therefore tested again
                ' here before any extraction.
                If ncoaCancel = 1 Then
                    Return LT("NCOA was cancelled during processing.")
                End If

                If ncoaCancel = 3 Then
                    Return LT("An error was returned during communication with the server.")
                End If

                Try
                    ' Extraction errors are swallowed; the existence of the expected result file
                    ' below is the only test of success.
                    Dim outDir As String = GetWorkPath("out_" & uniqueCode)
                    ZipFile.ExtractToDirectory(zipFileName, outDir)
                Catch ex As Exception

                End Try

                If (Not File.Exists(downloadZipFile)) Then
                    'The download appears to fail when this file does not exist in the returned zip archive.
                    'download failed to find out.txt so give a proper message about files failed to download and install.
                    ncoaCancel = 1

                    ' An error.log in the extracted folder separates a processing error from a
                    ' result file that is simply missing. Both end the run with ncoaCancel 1 and
                    ' the unique code as a reference, and since no codes have been written yet,
                    ' nothing in addlist is reset.
                    If File.Exists(AddDirSep(StripFileName(downloadZipFile)) & "error.log") Then
                        If iAddSettings.omrMode = True Then
                            IAddressMessage(Nothing, MessageType.mtFatal, LT("Your NCOA process has thrown an error.") & " " _
                               & LT("Your NCOA unique code is:") & " " _
                               & uniqueCode & " " _
                               & LT("Please write this down and contact your sales rep."), "")
                        ElseIf Not iAddSettings.quietMode Then
                            Using merror As FormNCOAinformation = New FormNCOAinformation()
                                merror.DisplayMessageRetry(LT("Your NCOA process has thrown an error.") & " " _
                                & LT("Your NCOA unique code is:") & " " & Environment.NewLine _
                                & uniqueCode & Environment.NewLine _
                                & LT("Please write this down and contact Corvane Systems support at") & " " & Environment.NewLine _
                                & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1)
                            End Using
                        End If

                        ncoaCancel = 1
                        Return LT("Your NCOA process has thrown an error. Ref# ") & uniqueCode
                    Else
                        If iAddSettings.omrMode = True Then
                            IAddressMessage(Nothing, MessageType.mtFatal, LT("Your NCOA process completed successfully but the returned file was unable to complete.") & " " _
                            & LT("Your NCOA unique code is:") & " " _
                            & uniqueCode & " " _
                            & LT("Please write this down and contact your sales rep."), "")
                        ElseIf Not iAddSettings.quietMode Then
                            Using merror As FormNCOAinformation = New FormNCOAinformation()
                                merror.DisplayMessageRetry(LT("Your NCOA process completed successfully but the returned file was unable to complete.") & vbNewLine _
                                    & LT("Your NCOA unique code is:") & " " & vbNewLine _
                                    & uniqueCode & vbNewLine _
                                    & LT("Please write this down and contact support at") & " " & vbNewLine _
                                    & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1)
                            End Using
                        End If

                        ncoaCancel = 1
                        Return LT("Your NCOA process completed successfully but the returned file was unable to complete. Ref# ") & uniqueCode
                    End If
                End If

                SetPBar(LT("Updating NCOA values to job"))
                ' Set before any code is written, so a later cancel or update error leads the
                ' Finally block to reset this run's rows.
                codesWritten = True
                ' Any text returned ends the run below with ncoaCancel 1, which resets every code
                ' this run wrote. That includes a single per-line error, a mismatch between record
                ' and line counts, or a server that did not confirm the counts.
                updateErr = UpdateUSNCOAData(downloadZipFile, SASID, PAFID)
                ' Runs before the error test, so it also runs after a failed update.
                modNCOA.FillOutNcoaTableOLDNEEDSTOCHANGEFORUSNCOA()

                ' Codes have already been written to addlist at this point, and there is no retry.
                ' Setting ncoaCancel to 1 makes the Finally block clear the codes this run wrote and
                ' their NCOAupdate rows.
                If updateErr <> "" Then
                    'Log report before cancelling the iaddress NCOA session
                    LogIt(updateErr, 2, False)
                    'It should be obvious that if an error occurs here then the user needs to contact support about failed updates.
                    If iAddSettings.omrMode = True Then
                        IAddressMessage(Nothing, MessageType.mtFatal, LT("Your NCOA process completed successfully but the returned file was unable to complete.") & " " _
                                    & LT("Your NCOA unique code is:") & " " _
                                    & uniqueCode & " " _
                                    & LT("Please write this down and contact your sales rep."), "")
                    ElseIf Not iAddSettings.quietMode Then
                        Using merror As FormNCOAinformation = New FormNCOAinformation()
                            merror.DisplayMessage(LT("Your NCOA process completed successfully but the returned file was unable to complete and no retry is possible from this point.") & vbNewLine _
                                & LT("Your NCOA unique code is:") & " " & uniqueCode & vbNewLine _
                                & LT("Please write this down and contact Corvane Systems support at") & " " & vbNewLine _
                                & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1)
                        End Using
                    End If
                    'No retry here!!!!
                    ncoaCancel = 1
                    Return LT("Your NCOA process completed successfully but the returned file was unable to complete. Ref# ") & uniqueCode
                End If

                successFlag = True
            End While

            'Post process the reports and save to the job file on completion of download.
            'Write the report files to the job, Many possible errors returned from WriteReportFilesToJob()
            'These are no-fatal warnings, so report and continue processing.
            Dim reportWriteFailureString As String = WriteReportFilesToJob(GetWorkPath("out_" & uniqueCode))
            ' A report failure is shown as a warning only: the codes this run wrote stay and the
            ' run ends as a success below.
            If (reportWriteFailureString <> "") Then
                ' Interactive use shows the warning in a dialog, and automation logs a warning
                ' message. The second argument is again a comparison, True only if the run was
                ' cancelled.
                If Not typeAutomate.Automation_ON Then
                    Using merror As FormNCOAinformation = New FormNCOAinformation()
                        merror.DisplayMessage(LT("Your NCOA process completed successfully but the report files failed to be updated to the job file appropriately.") & Environment.NewLine _
                                  & LT("This is a warning not an error.") & Environment.NewLine _
                                  & """" & LT("Warning Message:") & " " & reportWriteFailureString & """" & Environment.NewLine _
                                  & LT("Please write this down and contact Corvane Systems support at") & " " & Environment.NewLine _
                         & "<light blue>555-010-0147</> or <light blue>1-800-555-0123 extension 3.</>", ncoaCancel = 1)
                    End Using
                Else
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, LT("Your NCOA process completed successfully but the report files failed to be updated to the job file appropriately.") & Environment.NewLine _
                                & LT("This is a warning not an error.") & Environment.NewLine _
                                & """" & LT("Warning Message:") & " " & reportWriteFailureString & """", "")
                End If
            End If

            ' hasNCOA is set only on this success path.
            ImpFile.hasNCOA = True

            Return ""
        Catch ex As Exception
            ' An unexpected exception returns its message but leaves ncoaCancel unchanged, so the
            ' Finally block resets codes only if a cancel or upload error had already set it.
            GenericException(ex, "IADD:2134", LT("NCOA failed with an unexpected error"))

            Return LT("NCOA failed with an unexpected error") & Space(1) & ex.Message
        Finally
            ' DoServerCleanup receives the unique code and skips a blank one, so runs that stopped
            ' before the files were built make no server call.
            DoServerCleanup(uniqueCode)

            ' File.Exists is False for an empty path, so these lines do nothing when the names
            ' were never set.
            If File.Exists(zipFileName) And "" <> zipFileName Then Kill(zipFileName)
            If File.Exists(GetWorkPath(returnFilename & ".zip")) And "" <> returnFilename Then Kill(GetWorkPath(returnFilename & ".zip"))

            If Not String.IsNullOrWhiteSpace(uniqueCode) Then
                If Directory.Exists(GetWorkPath("out_" & uniqueCode)) Then
                    ' Files are deleted one by one, then the folder itself with DeleteAllContents,
                    ' which also removes any subfolders left by the extraction.
                    Dim d As New DirectoryInfo(GetWorkPath(AddDirSep("out_" & uniqueCode)))
                    For Each fileItem As FileInfo In d.GetFiles("*.*")
                        Kill(fileItem.FullName)
                    Next
                    FileIO.FileSystem.DeleteDirectory(GetWorkPath("out_" & uniqueCode), FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            End If

            GetFormMainMenu.cmdCancelNcoa.Enabled = False
            GetFormMainMenu.cmdCancelNcoa.Visible = False

            ' Both 1 and 3 undo only what this run wrote: once codes were written, the rows it sent
            ' (those of NCOArecordset, uncoded when it was opened) get NCOA '' back and the
            ' NCOAupdate rows of uncoded records are deleted. Codes and rows of earlier runs stay.
            If (ncoaCancel = 1 Or ncoaCancel = 3) Then
                If (ncoaCancel = 1) Then
                    IAddressMessage(Nothing, MessageType.mtInformation, LT("NCOA Cancelled; Purging update table and status"), "")
                ElseIf (ncoaCancel = 3) Then
                    IAddressMessage(Nothing, MessageType.mtInformation, LT("An error was returned during communication with the server; Purging update table and status"), "")
                End If

                If codesWritten Then
                    Dim clearCode As ADODB.Command = ImpFile.DbTemp.PrepareStatement("UPDATE addlist SET NCOA='' WHERE iAddressID=?")
                    ' MoveFirst walks back over the rows that were uncoded when the run began and
                    ' clears each one by iAddressID with the prepared command. The DELETE
                    ' afterwards then matches their NCOAupdate rows, since those records are
                    ' uncoded again.
                    NCOArecordset.MoveFirst()
                    While Not NCOArecordset.EOF
                        clearCode.Execute(, {NCOArecordset.Fields("iAddressID").Value})
                        NCOArecordset.MoveNext()
                    End While
                    ImpFile.DbTemp.Execute("DELETE FROM NCOAupdate WHERE IAddressID IN (SELECT iAddressID FROM addlist WHERE NCOA='' OR NCOA IS NULL)")
                End If
            End If

            ' Closed last because the reset above reads it.
            If Not (NCOArecordset Is Nothing) Then
                NCOArecordset.Close()
                NCOArecordset = Nothing
            End If

            ' Clears the progress bar on every exit, including the early returns during the
            ' checks.
            UnsetPBar()
        End Try
    End Function

    ''' <summary>
    ''' Shows one stored report in the browser. It reads ReportData for reportName from NCOAReports,
    ''' patches two fixed HTML fragments, writes the result to &lt;reportName&gt;.html in the work
    ''' path and opens it. A name with no stored row produces an empty file, which is still opened.
    ''' </summary>
    Public Sub LoadHTMLReport(ByRef reportName As String)

        Dim reportData As String = ""
        Dim dbr As ADODB.Recordset = Nothing
        Dim reportFilename As String = GetWorkPath(reportName & ".html")

        Try
            ' Single quotes in the name are doubled so the name stays a single SQL string literal.
            dbr = ImpFile.DbTemp.OpenRecordSet("SELECT ReportData FROM NCOAReports where ReportName = '" & Replace(reportName, "'", "''") & "'")

            If Not dbr.EOF Then
                reportData = FVSADODB(dbr.Fields("ReportData"))
            End If

            ' this is used to replace the customer including preparedfor...
            'replace bogus preparedfor fields with actual name or "unknown"
            reportData = Replace(reportData, "<tr align=left><td><B>&nbsp; Client:&nbsp; </B></td><td>  &nbsp; </td></tr>",
                                 "<tr align=left><td><B>&nbsp; Client:&nbsp; </B></td><td> " & ImpFile.company.CustomerName & " &nbsp; </td></tr>")

            ' this removed the customers logo on anchor job reports
            reportData = Replace(reportData, "<IMG ALT='[COMPANY LOGO]' SRC=C:\Anchor\Printhd2.gif ALIGN='LEFT' width=275 height=78>",
                                 "<IMG ALT='[COMPANY LOGO]' SRC=fsmain.gif ALIGN='LEFT' width=190 height=65>")

            If File.Exists(reportFilename) Then Kill(reportFilename)
            My.Computer.FileSystem.WriteAllText(reportFilename, reportData, False)

            ' The logo image is saved next to the report because the replaced IMG tag refers to
            ' fsmain.gif by a relative path.
            My.Resources.fsmain.Save(GetWorkPath(LE("fsmain.gif")))

            LaunchBrowser(reportFilename)
        Catch ex As Exception
            ' Any failure, from the database read to the browser launch, ends here with the
            ' permissions message.
            GenericException(ex, LT("The report could not be displayed due to permissions problems."))
        Finally
            If dbr IsNot Nothing Then dbr.Close()
        End Try

    End Sub

    'Write all the reports to the iaddress mdb job
    'Each file is in a separate report table
    Private Function WriteReportFilesToJob(ByRef reportDir As String) As String
        Dim reportFilename As String
        Dim returnString As New System.Text.StringBuilder("")

        Try
            ' NCOAReports is created on first use with a 40-character name column and a memo body,
            ' then emptied, so it holds only the reports of the latest successful download.
            If Not ImpFile.DbTemp.DoesTableExist("NCOAReports") Then
                ImpFile.DbTemp.Execute("CREATE TABLE [NCOAReports] ([ReportName] TEXT(40), [ReportData] MEMO)")
            End If

            Dim sqlText As String = "DELETE FROM NCOAReports"
            ImpFile.DbTemp.Execute(sqlText)

            ' Each missing or failing report adds one line to the result while the rest still run;
            ' an empty result means all ten were stored. Only the state report's name goes through
            ' LT, so its stored name is the translated text and a lookup in LoadHTMLReport has to
            ' use that same text.
            returnString.Append(WriteReportToTable("Footnote", AddDirSep(reportDir) & "ncoafootnoterpt.html"))
            returnString.Append(WriteReportToTable("Moves By Gender and Month", AddDirSep(reportDir) & "ncoagenderrpt.html"))
            returnString.Append(WriteReportToTable("Moves Within State", AddDirSep(reportDir) & "ncoainstaterpt.html"))
            returnString.Append(WriteReportToTable("Counts by Key", AddDirSep(reportDir) & "ncoakeycount.html"))
            returnString.Append(WriteReportToTable("Summary by Key", AddDirSep(reportDir) & "ncoakeysummary.html"))
            returnString.Append(WriteReportToTable("Move Type by Month", AddDirSep(reportDir) & "ncoamonthrpt.html"))
            returnString.Append(WriteReportToTable("Effective Move Date Distribution", AddDirSep(reportDir) & "ncoamoverpt.html"))
            returnString.Append(WriteReportToTable("National Delivery Index", AddDirSep(reportDir) & "ncoandirpt.html"))
            returnString.Append(WriteReportToTable(LT("Matches by State"), AddDirSep(reportDir) & "ncoastaterpt.html"))
            returnString.Append(WriteReportToTable("Matches Summary", AddDirSep(reportDir) & "ncoasummaryrpt.html"))

            Return returnString.ToString()
        Catch ex As Exception
            ' Reached only when creating or emptying the table fails; reports stored before the
            ' failure stay.
            Return LT("Failed to create NCOA Report table in your job. ") & ex.Message & Environment.NewLine
        End Try

    End Function

    ''' <summary>
    ''' Stores one HTML report file as a row of NCOAReports. It returns an empty string, or a
    ''' one-line message when the file is missing or the insert fails. The file is read as ASCII,
    ''' and both values have their single quotes doubled before they go into the INSERT text.
    ''' </summary>
    Private Function WriteReportToTable(ByRef reportName As String, ByRef reportFileName As String) As String
        If (Not File.Exists(reportFileName)) Then
            Return LT("Missing Report File: ") & reportFileName & System.Environment.NewLine
        End If

        Try
            Dim reportText As String = My.Computer.FileSystem.ReadAllText(reportFileName,
                                                                          System.Text.Encoding.ASCII)

            Dim sqlCmd As String = "INSERT INTO NCOAReports (ReportName, ReportData) VALUES ('" &
            Replace(reportName, "'", "''") & "', '" & Replace(reportText, "'", "''") & "')"

            ImpFile.DbTemp.Execute(sqlCmd)
            Return String.Empty
        Catch exCopyDir As Exception
            Return exCopyDir.Message & System.Environment.NewLine
        End Try
    End Function

    'update records, NCOAupdate table to NCOA update table
    'works from both download file and table
    Private Function UpdateUSNCOAData(ByVal filename As String, SASID As String, PAFID As String) As String
        Dim returnString As String = ""
        Dim oneLine As String
        Dim ncoaCode As String

        Dim NCOArecordset As ADODB.Recordset = Nothing

        Try
            ' NCOAupdate is opened as a table so the helpers can add rows through this recordset.
            NCOArecordset = ImpFile.DbTemp.OpenRecordSet("NCOAupdate")

            ' Rstemp is swapped for the uncoded rows in iAddressID order. It serves only to count
            ' records against lines, since each line carries its own iAddressID at position 1277.
            If ImpFile.Rstemp IsNot Nothing Then
                ImpFile.Rstemp.Close()
                ImpFile.Rstemp = Nothing
            End If

            'last check
            ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet("SELECT * FROM addlist WHERE NCOA = '' or NCOA is null order by iAddressID")

            Dim sResponse As String
            Dim noncoaCntr As Integer = 0
            Dim nmatchCntr As Integer = 0
            Dim nnixieCntr As Integer = 0
            Dim numatchCntr As Integer = 0

            Using tr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(filename)
                ' Lines and records are paired one to one, with blank lines skipped, and the loop
                ' stops when either runs out. With 250 uncoded records and 250 result lines both
                ' end together and no message is added. With 249 lines one record is left, the
                ' mismatch message is appended, and ProcessNCOAUS treats that as a failure.
                While tr.Peek <> -1 AndAlso Not ImpFile.Rstemp.EOF

                    oneLine = tr.ReadLine
                    If Not String.IsNullOrWhiteSpace(oneLine) Then
                        'reads the next line of the file returned into oneline
                        'Get the action code field (position 614, length 1)
                        ncoaCode = Microsoft.VisualBasic.Mid(oneLine, 614, 1)
                        ' ProcessLine picks the helper from the action code. Each helper raises
                        ' one counter and returns either an empty string or a one-line error.
                        returnString &= ProcessLine(oneLine, ncoaCode, NCOArecordset, nmatchCntr, noncoaCntr, nnixieCntr, numatchCntr)

                        ImpFile.Rstemp.MoveNext()
                    End If
                End While

                'If there are address data left without the return file records it means that something
                'really bad happened on the users or the server side.
                If -1 <> tr.Peek OrElse Not ImpFile.Rstemp.EOF Then
                    returnString &= LT("NCOA file does not match address list.")
                End If
            End Using

            Using wc As New WebClientEx()

                ' The four counters are reported to the server, with Records_Processed as their
                ' sum: 180 matches, 40 non-matches, 20 nixies and 10 unmatchable give 250.
                wc.AddParameters({$"Transaction_Date={Now.ToString("yyyyMMdd")}",
                                  $"Transaction_Time={Now.ToString("hhmmss")}",
                                  $"Records_Processed={nmatchCntr + noncoaCntr + nnixieCntr + numatchCntr}",
                                  $"PAFID={PAFID}",
                                  $"Matches={nmatchCntr}",
                                  $"Nixies={nnixieCntr}",
                                  $"UnMatchable={numatchCntr}",
                                  $"NonMatches={noncoaCntr}",
                                  "Application=iaddress",
                                  $"Job_Name={ImpFile.JOBNAME}",
                                  $"wlLoginID={ImpFile.wlAccountingID2}",
                                  $"SASID={SASID}"}, GetUserPasswordScodeArray())

                ' A reply other than PASS, once CRLF is removed, appends a message, which also
                ' ends the run as a failure in ProcessNCOAUS and resets its codes.
                sResponse = wc.Post(HTTPPATH() & SERVERURL("NCOA"), "CloseUSJob", wc.GetParameters(), False)
                sResponse = Replace(sResponse, vbCrLf, String.Empty)

            End Using

            SaveField("NCOA_RESULT_B", If(ncoaTypeCount.ContainsKey("B"), ncoaTypeCount("B").ToString(), "0"))
            SaveField("NCOA_RESULT_F", If(ncoaTypeCount.ContainsKey("F"), ncoaTypeCount("F").ToString(), "0"))
            SaveField("NCOA_RESULT_I", If(ncoaTypeCount.ContainsKey("I"), ncoaTypeCount("I").ToString(), "0"))
            SaveField("NCOA_RESULT_N", nnixieCntr.ToString())
            SaveField("NCOA_RESULT_NM", noncoaCntr.ToString())
            SaveField("NCOA_RESULT_UM", numatchCntr.ToString())

            If (sResponse <> "PASS") Then
                returnString &= LT("Transaction counts were not recorded on the server for reporting.") & Space(1) & sResponse

            End If

        Catch ex As Exception
            ' An exception stops the remaining steps, but its message still reaches the caller
            ' through returnString.
            returnString &= LT("Unexpected error: " & ex.Message)
        Finally
            If (Not (NCOArecordset Is Nothing)) Then
                NCOArecordset.Close()
            End If

            If ImpFile.Rstemp IsNot Nothing Then
                ImpFile.Rstemp.Close()
                ImpFile.Rstemp = Nothing
            End If

            ' Whatever happened, Rstemp ends up as the whole addlist table opened by OpenTable,
            ' not the filtered set used above.
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
        End Try

        Return returnString
    End Function

    ''' <summary>
    ''' Maps one result line's action code to a handler. B and C become no-matches; P, G and K
    ''' become nixies; Y, Z, F, I, M and O become matches; a blank code is unmatchable. Any other
    ''' code is skipped with no counter and no NCOA code, so that record stays uncoded. The code is
    ''' trimmed and upper-cased first, and a line shorter than 614 characters yields a blank code.
    ''' </summary>
    Private Function ProcessLine(ByRef oneLine As String, ByRef ncoaCode As String, ByRef ncoaRS As ADODB.Recordset, ByRef matches As Integer, ByRef nonMatches As Integer, ByRef nixies As Integer, ByRef unMatchable As Integer) As String

        Select Case ncoaCode.Trim.ToUpper
            Case "B"
                'old change of address but not updated to
                Return UpdateAsNoMatch(oneLine, nonMatches, unMatchable)
            Case "C"
                'nixie
                Return UpdateAsNoMatch(oneLine, nonMatches, unMatchable)
            Case "P"
                'old change of address Family
                Return AddAsNixie(ncoaRS, oneLine, nixies, unMatchable)
            Case "Y"
                'change of address
                Return AddAsMatch(ncoaRS, oneLine, matches, nonMatches, nixies, unMatchable)
            Case "Z"
                'change of address
                Return AddAsMatch(ncoaRS, oneLine, matches, nonMatches, nixies, unMatchable)
            Case "F"
                'change of Family address
                Return AddAsMatch(ncoaRS, oneLine, matches, nonMatches, nixies, unMatchable)
            Case "G"
                'nixies can be matches for manual....
                Return AddAsNixie(ncoaRS, oneLine, nixies, unMatchable)
            Case "I"
                'change of Family address
                Return AddAsMatch(ncoaRS, oneLine, matches, nonMatches, nixies, unMatchable)
            Case "K"
                Return AddAsNixie(ncoaRS, oneLine, nixies, unMatchable)
            Case "M"
                'change of Family address
                Return AddAsMatch(ncoaRS, oneLine, matches, nonMatches, nixies, unMatchable)
            Case "O"
                'change of Family address
                Return AddAsMatch(ncoaRS, oneLine, matches, nonMatches, nixies, unMatchable)
            Case ""
                Return UpdateAsUnmatchable(oneLine, unMatchable)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Records one move. It maps the line's code to a letter and counts it in ncoaTypeCount, then
    ''' adds an NCOAupdate row with the new name and address read from fixed positions. Finally it
    ''' sets addlist.NCOA to U, the mapped letter and the original code: line code M maps to F and
    ''' stores UFM, and O maps to B and stores UBO. Any error cancels a pending AddNew, counts the
    ''' record as unmatchable and returns a message.
    ''' </summary>
    Private Function AddAsMatch(ByRef ncoaRS As ADODB.Recordset, ByRef oneLine As String, ByRef match As Integer, ByRef nonmatch As Integer, ByRef nixie As Integer, ByRef unMatchable As Integer) As String
        Dim AddSql As String
        Dim ActionCode As String
        Dim noncode As String

        On Error GoTo Err_Here

        ' These positions follow the OUTPUT layout written by CreateControlBookFile: iaddressID at
        ' 1277 for 10 characters, action code at 614, first name at 693, and so on. Changing one
        ' side requires the same change on the other.
        Dim iaddressID As String = Trim(Microsoft.VisualBasic.Mid(oneLine, 1277, 10))
        ' ParseAddressID throws on a non-numeric ID, which jumps to Err_Here before any row is
        ' added.
        Dim addressKey As String = ParseAddressID(iaddressID)
        ActionCode = Trim(Microsoft.VisualBasic.Mid(oneLine, 614, 1))

        Select Case ActionCode
            Case "B", "C", "G"
                UpdateAsNoMatch(oneLine, nonmatch, unMatchable)
                Exit Function
            Case "K", "P"
                AddAsNixie(ncoaRS, oneLine, nixie, unMatchable)
                Exit Function
            Case "F"
                ActionCode = "F"
            Case "I"
                ActionCode = "I"
            Case "M"
                ActionCode = "F"
            Case "O"
                ActionCode = "B"
            Case "Y", "Z"
                ActionCode = "F"
        End Select

        'Count the action codes for the job results
        If ncoaTypeCount.ContainsKey(ActionCode) Then
            ncoaTypeCount(ActionCode) = ncoaTypeCount(ActionCode) + 1
        Else
            ncoaTypeCount(ActionCode) = 1
        End If

        ' NCOAupdate has a unique index on IAddressID, so a second row for the same record fails
        ' and goes to Err_Here.
        ncoaRS.AddNew()

        ncoaRS.Fields(LE("iAddressId")).Value = iaddressID
        ncoaRS.Fields(LE("Update")).Value = "Y"
        ncoaRS.Fields(LE("NCOA")).Value = "U" & ActionCode & Trim(Microsoft.VisualBasic.Mid(oneLine, 614, 1))
        ncoaRS.Fields(LE("Ncoa_Fname")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 693, 15))
        ncoaRS.Fields(LE("Ncoa_Mname")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 749, 2))
        ncoaRS.Fields(LE("Ncoa_Lname")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 727, 20))
        'Suffix in original file and suffix name in new 1249 file.
        ncoaRS.Fields(LE("Ncoa_Sfx")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 967, 5))

        ncoaRS.Fields(LE("Ncoa_add1")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 770, 65))
        ncoaRS.Fields(LE("Ncoa_add2")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 852, 65))
        ncoaRS.Fields(LE("Ncoa_Zip")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 1000, 5))
        ncoaRS.Fields(LE("Ncoa_City")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 617, 28))
        ncoaRS.Fields(LE("Ncoa_State")).Value = Trim(Microsoft.VisualBasic.Mid(oneLine, 929, 2))
        ncoaRS.Fields(LE("Ncoa_Cntry")).Value = ""

        'Values not set coming into the NCOA table in general.
        ncoaRS.Fields(LE("Ncoa_Extra_Info")).Value = ""

        ncoaRS.Update()

        ' The NCOAupdate row is saved before addlist is updated. If this UPDATE fails, the row
        ' stays and the record is counted as unmatchable.
        noncode = "UPDATE addlist set NCOA='U" & ActionCode & Trim(Microsoft.VisualBasic.Mid(oneLine, 614, 1)) & LE("' WHERE iAddressID=") & addressKey
        ImpFile.DbTemp.Execute(noncode)

        match = match + 1
        Return String.Empty

Err_Here:
        ' Only an AddNew still in progress is cancelled; after Update the edit mode is none and
        ' nothing is undone.
        If ncoaRS.EditMode <> EditModeEnum.adEditNone Then ncoaRS.CancelUpdate()
        unMatchable = unMatchable + 1
        Return LT("error matching record ") & iaddressID & System.Environment.NewLine
    End Function

    ''' <summary>
    ''' Records a nixie as an NCOAupdate row with code UN and no address, and sets addlist.NCOA to
    ''' UN. Errors are handled as in AddAsMatch: a pending AddNew is cancelled, the record counts as
    ''' unmatchable and a message is returned.
    ''' </summary>
    Private Function AddAsNixie(ByRef ncoaRS As ADODB.Recordset, ByRef oneLine As String, ByRef nixie As Integer, ByRef unmatch As Integer) As String
        Dim noncode As String

        On Error GoTo Err_herazil

        Dim iaddressID As String = Trim(Microsoft.VisualBasic.Mid(oneLine, 1277, 10))
        Dim addressKey As String = ParseAddressID(iaddressID)
        ncoaRS.AddNew()
        ncoaRS.Fields(LE("iAddressId")).Value = iaddressID
        ncoaRS.Fields(LE("Update")).Value = "Y"
        ncoaRS.Fields(LE("NCOA")).Value = LE("UN")
        ncoaRS.Fields(LE("Ncoa_Extra_Info")).Value = ""
        ncoaRS.Update()

        noncode = LE("UPDATE addlist set NCOA='UN' WHERE iAddressID=") & addressKey
        ImpFile.DbTemp.Execute(noncode)

        nixie = nixie + 1
        Return String.Empty

Err_herazil:
        If ncoaRS.EditMode <> EditModeEnum.adEditNone Then ncoaRS.CancelUpdate()
        unmatch = unmatch + 1
        Return LT("error on nixie record ") & iaddressID & System.Environment.NewLine

    End Function

    ''' <summary>
    ''' Marks the record NM in addlist only. No NCOAupdate row is written, so neither RestoreNCOAUS
    ''' nor the cancel DELETE has anything of it to act on. On an error the record is counted as
    ''' unmatchable instead of non-matched.
    ''' </summary>
    Private Function UpdateAsNoMatch(ByRef oneLine As String, ByRef nomatch As Integer, ByRef unmatch As Integer) As String
        Dim noncode As String

        On Error GoTo errHere
        Dim iaddressID As String = Trim(Microsoft.VisualBasic.Mid(oneLine, 1277, 10))

        ' Update the address record to NM
        noncode = "UPDATE addlist set NCOA='NM' WHERE iAddressID=" & ParseAddressID(iaddressID)
        ImpFile.DbTemp.Execute(noncode)
        nomatch = nomatch + 1
        Return String.Empty

errHere:
        unmatch = unmatch + 1
        Return LT("error updating no match record ") & iaddressID & System.Environment.NewLine
    End Function

    ''' <summary>
    ''' Marks the record UM in addlist. The counter rises before the update, so on an error the
    ''' record is still counted once and only the message is added.
    ''' </summary>
    Private Function UpdateAsUnmatchable(ByRef oneLine As String, ByRef unMatchable As Integer) As String
        On Error GoTo ErrHere
        unMatchable = unMatchable + 1
        Dim noncode As String
        Dim iaddressID As String = Trim(Microsoft.VisualBasic.Mid(oneLine, 1277, 10))
        noncode = "UPDATE addlist set NCOA='UM' WHERE iAddressID=" & ParseAddressID(iaddressID)
        ImpFile.DbTemp.Execute(noncode)
        Return String.Empty

ErrHere:
        Return LT("error updating uncoded record ") & iaddressID & Environment.NewLine
    End Function

    ''' <summary>
    ''' Turns the 10-character ID field into plain invariant digits before it goes into SQL text, so
    ''' "0000012345" becomes "12345". Blank or non-numeric text, or a value outside Integer range,
    ''' throws, and the callers' On Error handlers catch it.
    ''' </summary>
    Private Function ParseAddressID(ByVal value As String) As String
        Dim id As Integer = Integer.Parse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
        Return id.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


    ''' <summary>
    ''' Waits for the server's trigger file, then fetches the zipped result through
    ''' DownloadZipFileNew. Each pass polls the trigger, then sleeps 30 one-second steps, refreshing
    ''' the progress text and testing for a cancel each second; a trigger that appears 95 seconds in
    ''' is found by the check at about 120 seconds. It returns False with ncoaCancel 1 on a cancel,
    ''' a stopped server process or a failed download, and True when a FAIL: reply ended the wait.
    ''' </summary>
    Private Function DownloadFile(ByRef filename As String, ByRef PAFID As String, ByRef triggerFileName As String) As Boolean
        'Download file
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim startTime As Date = Now

        Try
            Dim msg As String = LT("Waiting for NCOA data...")
            SetPBar(msg & "  ")

            While CheckForTriggerFile(triggerFileName, PAFID) = False And ncoaCancel = 0
                ' The stopwatch is never reset, so after five minutes every pass, about every 30
                ' seconds, also asks whether the server process is running. Only the exact
                ' not-running sentence cancels; any other reply keeps waiting.
                If (sw.ElapsedMilliseconds >= 300000) Then 'five minutes
                    Using wc As New WebClientEx()
                        wc.AddParameters("processName=MAXCASS.exe")
                        Dim result As String = wc.Post(HTTPPATH() & ANCHORURL() & "/", "CheckProcess.php", wc.GetParameters(), False)
                        result = Replace(Replace(result, vbCr, ""), vbLf, "").Trim()

                        If result = "The process 'MAXCASS.exe' is not running." Then
                            msg = LT("Process canceled by server.")
                            SetPBar(msg)

                            msg = LT("The NCOA server canceled the process, this may be because you don't have 200 unique records or there may have been an unexpected stop on the server.  Please check your data and try again.")
                            LogIt(msg, 2, False)
                            ncoaCancel = 1

                            Return False
                        End If
                    End Using
                End If

                For x As Integer = 1 To 30
                    msg = LT("Waiting for NCOA data...  ") & TimeFormat(DateDiff(DateInterval.Second, startTime, Now))
                    SetPBar(msg)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(1000)
                    'check for Cancel by the user
                    If ncoaCancel = 1 Then Return False
                    'continue the wait
                    SetPBar(LT("Waiting for NCOA data...  ") & LT("sending query"))
                Next

            End While

            sw.Stop()

            ' Skipped when the wait ended on a FAIL: reply, which already left ncoaCancel at 1.
            If (ncoaCancel <> 1) Then
                msg = LT("Data ready downloading...")
                SetPBar(msg & "  (" & LT("This may take a few minutes") & ")")

                ' The bar is filled before the download, since DownloadZipFileNew shows elapsed
                ' time as text rather than progress.
                MovePBar(100)

                If Not DownloadZipFileNew(triggerFileName, filename, PAFID) Then
                    ncoaCancel = 1
                    Return False
                End If
            End If

            Return True
        Finally
            UnsetPBar()
        End Try

    End Function

    ''' <summary>
    ''' Asks the server to unlink the job with the given id; ProcessNCOAUS passes the run's unique
    ''' code here. A blank id makes no request, and every error is ignored because this runs inside
    ''' a Finally block.
    ''' </summary>
    Private Sub DoServerCleanup(ByRef PAFID As String)
        'Server Cleanup
        If Not String.IsNullOrWhiteSpace(PAFID) Then
            Try
                Using wc As New WebClientEx()
                    wc.DownloadString(HTTPPATH() & ANCHORURL() & "/USNCOADoUnlink.php?id=" & PAFID)
                End Using
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks the server to zip the result for the trigger file, then every 30 seconds checks whether
    ''' &lt;PAFID&gt;.zip is ready and downloads it to filename, looping until that local file
    ''' exists. Here PAFID is the run's unique code. The local file is deleted first, so a leftover
    ''' from an earlier attempt cannot end the loop.
    ''' </summary>
    Private Function DownloadZipFileNew(ByRef triggerFile As String, ByRef filename As String, ByRef PAFID As String) As Boolean
        ' This is the new download code that zips up the data on the server end before it starts to return the data.
        ' The zipping process may take a long time for some processes.
        Dim startTime As Date = Now

        Try
            Dim msg As String
            Dim zipName As String
            Using wc As New WebClientEx()

                ' flagfile carries the trigger file name without any path.
                wc.AddParameters("flagfile=" & StripPathName(triggerFile), "id=" & PAFID)
                wc.Post(HTTPPATH() & ANCHORURL(), "USNCOAReceiveDoZip.php", wc.GetParameters(), False)

                If File.Exists(filename) Then Kill(filename)

                msg = LT("Return data is being zipped up, please stand by... ")
                ' There is no time limit here. The loop ends when the target file exists locally,
                ' a call throws, or ncoaCancel is set (by the user, or by a failure reply to the zip
                ' check), which returns False within a second; a download that did not happen just
                ' waits another 30 seconds and asks again.
                Do
                    For x As Integer = 1 To 30
                        SetPBar(msg & TimeFormat(DateDiff(DateInterval.Second, startTime, Now)))
                        System.Windows.Forms.Application.DoEvents()
                        System.Threading.Thread.Sleep(1000)
                        If ncoaCancel = 1 Then Return False
                    Next

                    zipName = PAFID & ".zip"
                    If CheckForZipFile(zipName) Then
                        ' zip file is ready to fetch
                        SetPBar(LT("Downloading return data"))

                        Dim data As String = "flagfile=" & PAFID & "&id=" & PAFID
                        ' The flag file and id are sent as form data; a download that creates no
                        ' file just repeats the wait.
                        wc.DownloadFile(HTTPPATH() & ANCHORURL() & "/", "USNCOAReceiveGetFile.php", data, filename)

                        Application.DoEvents()
                    End If
                Loop Until File.Exists(filename)
            End Using
        Catch ex As Exception
            ' A call that throws ends here with False, and DownloadFile then sets ncoaCancel to 1.
            LogIt(Err.Description, 2, False)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns True only for a PASS: reply. FAIL:RETRY is tested before the FAIL: prefix because it
    ''' also starts with FAIL:. Any other FAIL: reply sets ncoaCancel to 1, and any other reply,
    ''' including an empty one, returns False so the caller keeps waiting.
    ''' </summary>
    Private Function CheckForZipFile(ByRef zipFileName As String) As Boolean
        Dim result As String

        Using wc As New WebClientEx()
            ' flagfile here is the zip name built from the unique code, not the trigger name.
            result = wc.DownloadInfoPostCustom(HTTPPATH() & ANCHORURL(), "USNCOAZipCheck2.php", "flagfile=" & zipFileName, False)

            If result = "FAIL:RETRY" Then
                Return False
            ElseIf Left(result, 5) = "FAIL:" Then
                ncoaCancel = 1
                Return False
            ElseIf Left(result, 5) = "PASS:" Then
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Polls the server for the trigger file. FAIL:RETRY is tested first because it shares the
    ''' FAIL: prefix, and it keeps the wait going. Any other FAIL: reply sets ncoaCancel to 1 and
    ''' returns False. Every other reply returns True, so DownloadFile moves on to the download.
    ''' </summary>
    Private Function CheckForTriggerFile(ByRef triggerFileName As String, ByRef PAFID As String) As Boolean
        Dim result As String
        Const SUCCESS_STR As String = "PASS:"

        Using wc As New WebClientEx()
            result = wc.DownloadInfoPostCustom(HTTPPATH() & ANCHORURL(), "USNCOACheckV5.php", "flagfile=" & triggerFileName & "&id=" & PAFID, False)

            Select Case result
                Case "FAIL:RETRY"
                    Return False
                Case Else
                    Select Case Microsoft.VisualBasic.Left(result, 5)
                        Case "FAIL:"
                            ncoaCancel = 1
                            Return False
                        ' the process is complete
                        Case SUCCESS_STR
                            Return True
                    End Select

                    Return True
            End Select
        End Using

    End Function


    'uploads the file included on the wizard
    'Filename full path of input file
    'UniqueCode is the NCOA AP unique code and temp subdirectory for job
    'controlBook is the name (not path) of the control book file downloaded from AP
    Private Sub UploadFile(ByRef fullFilename As String, ByRef uniqueCode As String, ByRef controlbook As String)
        'Upload the transaction
        Dim msg As String
        ' The upload runs while the progress text shows this message, and the bar is cleared once
        ' the reply is in.
        msg = LT("Uploading NCOA for processing...")
        SetPBar(msg)

        Dim PostAttachment As String = HTTPPATH() & ANCHORURL() & "/USNCOAsendbypass.php"

        Try
            Using wc As New WebClientEx()

                Dim Parameters As NameValueCollection = New NameValueCollection From {
                    {"id", uniqueCode},
                    {"controlbook", controlbook}
                }

                ' The data file name sent is the zip's name with .txt, which is the name the data
                ' file has inside the zip.
                Parameters.Add("datafile", StripExtension(StripPathName(fullFilename)) & ".txt")
                wc.HttpUploadFile(PostAttachment, fullFilename, "uploadedfile", StripPathName(fullFilename), Parameters, Nothing, SecurityProtocolType.SystemDefault)
                ' Success is a reply that contains PASS: anywhere, in any case. Otherwise, or on
                ' an exception, WriteErrorRecord keeps the reply text; in debug mode that text is
                ' then opened in the browser.
                If (InStr(wc.Response, "PASS:", CompareMethod.Text) = 0) Then
                    WriteErrorRecord(wc.Response)

                    If (C.isDebugMode()) Then
                        LaunchBrowser(GetWorkPath(LE("error.html")))
                    End If
                End If
                UnsetPBar()
                System.Windows.Forms.Application.DoEvents()
            End Using
        Catch ex As Exception
            WriteErrorRecord(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces error.html in the work path with the given text (a server reply or an exception
    ''' message), then sets the failure state.
    ''' </summary>
    Private Sub WriteErrorRecord(ByVal errorInformation As String)
        If (File.Exists(GetWorkPath("error.html"))) Then
            Kill(GetWorkPath("error.html"))
        End If

        Using tw = My.Computer.FileSystem.OpenTextFileWriter(GetWorkPath("error.html"), False)
            tw.WriteLine(errorInformation)
        End Using

        ' Setting ncoaCancel to 3 is how an upload failure reaches ProcessNCOAUS. It checks for 3
        ' right after UploadFile and returns a communication error; nothing is coded yet, so
        ' its Finally block leaves the NCOA codes and NCOAupdate as they were.
        ncoaCancel = 3
    End Sub

    'Controlfilename is just the filename, zp4file is fullfilename
    'create Control file
    Private Function CreateControlBookFile(ByVal exportFilename As String, options As Short, ByVal triggerFileName As String, CustomerName As String, uniqueCode As String, PAFID As String) As String
        ' options is a bit set: 2 turns on date and time stamps in the reports, and 8, 16 and 32
        ' choose the matching logic below.
        Dim boolDateStamp As Boolean = CBool((options And 2))
        Dim dbrecord As String
        Dim boolMaxCASS As Boolean = ((options And 8) = 8)
        Dim boolHighRate As Boolean = ((options And 16) = 16)
        Dim boolCass As Boolean = ((options And 32) = 32)

        ' The book is named control<code>.zp4, and its bare name is also sent with the upload.
        Dim controlbookFilename As String = GetWorkPath("control" & uniqueCode & ".zp4")

        Dim dataFile As String = StripPathName(exportFilename)
        Dim bookFile As String = "out_" & StripPathName(exportFilename)

        ' The template written by CreateDataFile has to exist, because FileOpen for Input fails on
        ' a missing file and that exception ends the run.
        Dim bookhandle As Integer = FreeFile()
        'read the template file

        FileOpen(bookhandle, Replace(exportFilename, ".txt", "_template.txt"), OpenMode.Input)

        While Not EOF(bookhandle)
            dbrecord = LineInput(bookhandle)
            dbrecord = Mid(dbrecord, InStr(dbrecord, vbTab, CompareMethod.Text) + 1)
            Dim nameStart As String = Mid(dbrecord, 1, InStr(dbrecord, vbTab, CompareMethod.Text) - 1)
            dbrecord = Mid(dbrecord, InStr(dbrecord, vbTab, CompareMethod.Text) + 1)
            Dim textEnd As Integer = GetAnyInteger(nameStart) + GetAnyInteger(dbrecord) - 1

        End While

        FileClose(bookhandle)

        '============================== Start NCOA book properties =====================================
        bookhandle = FreeFile()
        FileOpen(bookhandle, controlbookFilename, OpenMode.Output)

        PrintLine(bookhandle, "APP VERSION=03.01.020.M rev2")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ Input/Output Files Information ---------")
        PrintLine(bookhandle, "Windows CASS Style=Y")
        ' Paths in the book are written as text for the processing side; nothing here reads them.
        ' OUTPUT FILE must stay out_ plus the data file name inside the code folder, because
        ' ProcessNCOAUS looks for exactly that file after extraction.
        PrintLine(bookhandle, "INPUT FILE=C:\NCOA\INPUT\" & dataFile)
        PrintLine(bookhandle, "INPUT FILE TYPE=FIXED LENGTH RECORD FILE")
        PrintLine(bookhandle, "SORT THE INPUT FILE=ON")
        PrintLine(bookhandle, "OUTPUT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & bookFile)
        PrintLine(bookhandle, "OUTPUT FILE TYPE=FIXED LENGTH RECORD FILE")
        PrintLine(bookhandle, "DISABLE OUTPUT QUOTES = OFF")
        PrintLine(bookhandle, "PRODUCE HEADER RECORD = NO")
        PrintLine(bookhandle, "OUTPUT FILE IS THE INPUT FILE=OFF")
        PrintLine(bookhandle, "COMBINE ERROR FILE=OFF")
        PrintLine(bookhandle, "CREATE NON CODED FILE=OFF")
        PrintLine(bookhandle, "NON CODED FILE=")
        PrintLine(bookhandle, "SPLIT OUTPUT FILE=NO")
        PrintLine(bookhandle, "SPLIT REPORT FILE NAME =")
        PrintLine(bookhandle, "PARE SPLIT OUTPUT FILE=NO")
        PrintLine(bookhandle, "LOG TRUNCATION RECORDS=ON")
        PrintLine(bookhandle, "CREATE BLANK RECORD FILE=OFF")
        PrintLine(bookhandle, "BLANK RECORD FILE=")
        PrintLine(bookhandle, "RENAME INPUT FILE=OFF")
        PrintLine(bookhandle, "CREATE NON DPV RECORD FILE=NONE")
        PrintLine(bookhandle, "NON DPV RECORD FILE=")
        ' Each record from CreateDataFile is 239 characters, and WriteLine adds CR and LF, which
        ' gives the 241 stated here. A change to the input layout has to change this size.
        PrintLine(bookhandle, "INPUT RECORD SIZE=241")
        PrintLine(bookhandle, "OUTPUT RECORD SIZE=1287")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ Report File Definitions ---------")
        ' CustomerName here is the PAF account name that ProcessNCOAUS took from the PAF check.
        PrintLine(bookhandle, "COMPANY NAME=" & CustomerName)
        PrintLine(bookhandle, "NCOA LICENSEE COMPANY NAME= ")
        PrintLine(bookhandle, "REPORT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "cassrpt.rpt")
        PrintLine(bookhandle, "REPORT TITLE=")
        PrintLine(bookhandle, "CASS PROJECT REPORT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "cassprjrpt.html")
        PrintLine(bookhandle, "CASS MATCHING REPORT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "cassmatchingrpt.html")
        PrintLine(bookhandle, "CASS DPV REPORT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "cassdpvrpt.html")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ NCOA Settings  ---------")
        PrintLine(bookhandle, "RUN NCOA=YES")
        PrintLine(bookhandle, "SKIP CASS=NO")
        PrintLine(bookhandle, "CREATE NCOALINK HEADER=NO")
        PrintLine(bookhandle, "NCOALINK PLATFORM ID= ")
        PrintLine(bookhandle, "NCOA CUSTOMER NAME=" & CustomerName)
        PrintLine(bookhandle, "AUTOGENERATE JOBID=YES")
        PrintLine(bookhandle, "NCOA JOB ID=")
        PrintLine(bookhandle, "NCOA OPERATOR ID=TORVEVO")

        ' PROCESS OPTION is 1 for that one PAF ID and 3 for every other.
        If PAFID = "000177" Then
            PrintLine(bookhandle, "PROCESS OPTION=1")
        Else
            PrintLine(bookhandle, "PROCESS OPTION=3")
        End If

        ' The matching logic comes from bits 8, 32 and 16. Options 8 gives 0, 32 gives 1, 40 (8 +
        ' 32) gives 2, 56 gives 3 and 48 gives 4. Any other combination, such as 0, 16 or 24,
        ' writes no MATCHING LOGIC line.
        If boolMaxCASS And Not boolCass And Not boolHighRate Then
            PrintLine(bookhandle, "MATCHING LOGIC=0")
        ElseIf Not boolMaxCASS And boolCass And Not boolHighRate Then
            PrintLine(bookhandle, "MATCHING LOGIC=1")
        ElseIf boolMaxCASS And boolCass And Not boolHighRate Then
            PrintLine(bookhandle, "MATCHING LOGIC=2")
        ElseIf boolMaxCASS And boolCass And boolHighRate Then
            PrintLine(bookhandle, "MATCHING LOGIC=3")
        ElseIf Not boolMaxCASS And boolCass And boolHighRate Then
            PrintLine(bookhandle, "MATCHING LOGIC=4")
        End If


        PrintLine(bookhandle, "MAILING CLASS=13")
        PrintLine(bookhandle, "PREPROCESS=3")
        PrintLine(bookhandle, "CONCURRENTPROCESS=0")
        PrintLine(bookhandle, "POSTPROCESS=1")
        PrintLine(bookhandle, "BUYER COMPANY NAME=")
        ' MAILING zip comes from OrigZip, which AutoSetupNcoaUSProcessing sets from the entry ZIP.
        PrintLine(bookhandle, "MAILING zip=" & ImpFile.soptions.OrigZip)
        PrintLine(bookhandle, "NCOA MOVE MONTH=18")
        PrintLine(bookhandle, "NCOA OUTPUTOPTION APPLY= FALSE")
        PrintLine(bookhandle, "NCOA APPEND ALL=1")
        PrintLine(bookhandle, "NCOA OUTPUTOPTION APPEND ALL=TRUE")
        PrintLine(bookhandle, "NCOA OUTPUTOPTION APPEND NCOA CODE= FALSE")
        PrintLine(bookhandle, "NCOA OUTPUTOPTION APPEND NCOA ADDRESS= FALSE")
        PrintLine(bookhandle, "NCOA OUTPUTOPTION USE LAYOUT= FALSE")
        PrintLine(bookhandle, "NCOA STD OUTPUT RETURN=0")
        PrintLine(bookhandle, "NCOA DATA RETURN=0")
        PrintLine(bookhandle, "NCOA FILE RECEIVED DATE=")
        PrintLine(bookhandle, "NCOA FILE RETURNED DATE=")
        PrintLine(bookhandle, "LIST NAME=" & uniqueCode)
        PrintLine(bookhandle, "HIGH MATCH RATE=Returned Mail File")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ More Report Settings ---------")
        PrintLine(bookhandle, "USE DEFAULT DPV REPORT FILE NAME=ON")
        PrintLine(bookhandle, "USE DEFAULT NCOA REPORT FILE NAME=ON")
        PrintLine(bookhandle, "DEFAULT DPV REPORT PATH=")
        PrintLine(bookhandle, "DEFAULT NCOA REPORT PATH=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode))
        PrintLine(bookhandle, "DPV SUMMARY REPORT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "dpvsummaryrpt.html")
        PrintLine(bookhandle, "DPV INDEX REPORT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "dpvindexrpt.html")
        PrintLine(bookhandle, "DPV FOOTNOTE FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "dpvfootnoterpt.html")
        ' These report file names, with the two key reports below, are the ten files
        ' WriteReportFilesToJob stores after extraction, so renaming one here needs the same
        ' rename there.
        PrintLine(bookhandle, "NCOA SUMMARY FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoasummaryrpt.html")
        PrintLine(bookhandle, "NCOA MOVEDATE FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoamoverpt.html")
        PrintLine(bookhandle, "NCOA FOOTNOTE FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoafootnoterpt.html")
        PrintLine(bookhandle, "NCOA MONTHMOVE FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoamonthrpt.html")
        PrintLine(bookhandle, "NCOA GENDER FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoagenderrpt.html")
        PrintLine(bookhandle, "NCOA STATEMOVE FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoastaterpt.html")
        PrintLine(bookhandle, "NCOA INSTATEMOVE FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoainstaterpt.html")
        PrintLine(bookhandle, "NCOA NDI FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoandirpt.html")
        PrintLine(bookhandle, "GENERATE KEYCODE REPORTS=YES")
        PrintLine(bookhandle, "ENABLE HTML REPORTS=YES")

        ' Bit 2 of options switches date and time stamps on together.
        If boolDateStamp Then
            PrintLine(bookhandle, "ENABLE DATE STAMP RPTS=YES")
            PrintLine(bookhandle, "ENABLE TIME STAMP RPTS=YES")
        Else
            PrintLine(bookhandle, "ENABLE DATE STAMP RPTS=NO")
            PrintLine(bookhandle, "ENABLE TIME STAMP RPTS=NO")
        End If

        PrintLine(bookhandle, "NCOA_KEYCODE FIELD LAYOUT=")
        PrintLine(bookhandle, "NCOA_KEYCODE FIELD=")
        PrintLine(bookhandle, "NCOA_KEYCODE fieldLength=")
        PrintLine(bookhandle, "NCOA_KEYCODE fieldPosition=")
        PrintLine(bookhandle, "NCOA KEY SUMMARY FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoakeysummary.html")
        PrintLine(bookhandle, "NCOA KEY COUNT FILE=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode) & "ncoakeycount.html")
        PrintLine(bookhandle, "ENABLE NCOA RAW COUNT FILE=NO")
        PrintLine(bookhandle, "NCOA RAW COUNT FILE=")
        PrintLine(bookhandle, "ENABLE NCOA INFILE DESCRIP=NO")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ Coder Settings Definitions ---------")
        PrintLine(bookhandle, "REV9 LOOKUP=ON")
        PrintLine(bookhandle, "STANDARDIZING=ON")
        PrintLine(bookhandle, "CITY_STATE_ZIP=OFF")
        PrintLine(bookhandle, "SPLIT ADDRESS=ON")
        PrintLine(bookhandle, "PARSE UNCODED RECORDS=OFF")
        PrintLine(bookhandle, "ADVANCED CLEAN UP=OFF")
        PrintLine(bookhandle, "STANDARDIZE CODED RECORD ONLY=OFF")
        PrintLine(bookhandle, "STANDARDIZE REMOVE MISC INFO=OFF")
        PrintLine(bookhandle, "COPY INPUT TO OUTPUT=NO")
        PrintLine(bookhandle, "OUTPUT FIXED FILE NO CRLF = NO")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ Casing Options ---------")

        ' Casing follows the job's US correction option: upper and lower case when it is set,
        ' otherwise upper case only.
        If ImpFile.USCorrectionOptions.Upper_lower_case = True Then
            PrintLine(bookhandle, "STANDARDIZING CASE=UPPER AND LOWER")
        Else
            PrintLine(bookhandle, "STANDARDIZING CASE=UPPER")
        End If

        PrintLine(bookhandle, "APPLY LC CASING LOGIC=NO")
        PrintLine(bookhandle, "COMPANY NAME CASE=NORMAL")
        PrintLine(bookhandle, "INTEL NAME CASE=NO")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ Additional Coder Settings ---------")
        PrintLine(bookhandle, "MATCHING ENGINE OPTION=ANCHOR")
        PrintLine(bookhandle, "ACTIVE DIRECTORY=C:\NCOA\OUTPUT\" & AddDirSep(uniqueCode))
        PrintLine(bookhandle, "RUN DPV=YES")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ DSF2 Settings  ---------")
        PrintLine(bookhandle, "RUN DSF2=NO")
        PrintLine(bookhandle, "DSF2_LICENSEE NAME=")
        PrintLine(bookhandle, "DSF2_LICENSEE NUMBER=")
        PrintLine(bookhandle, "DSF2_JOB OVERWRITE=NO")
        PrintLine(bookhandle, "RUN DSF2 AUDIT=NO")
        PrintLine(bookhandle, "RUN DSF2 SATURATION REPORT=NO")
        PrintLine(bookhandle, "DSF2_ACCESS MODE=B")
        PrintLine(bookhandle, "DSF2_CUSTOMER NAME=")
        PrintLine(bookhandle, "DSF2_CUSTOMER NUMBER=")
        PrintLine(bookhandle, "DSF2_CUSTOMER SIC=")
        PrintLine(bookhandle, "DSF2_CUSTOMER TIN=")
        PrintLine(bookhandle, "DSF2_DATE FILE PROCESSED=")
        PrintLine(bookhandle, "DSF2_DATE FILE RECEIVED=")
        PrintLine(bookhandle, "DSF2_JOB NUMBER=")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ AEP Settings ---------")
        PrintLine(bookhandle, "RUN AEP=NO")
        PrintLine(bookhandle, "AEP_JOB NUMBER =")
        PrintLine(bookhandle, "AEP_CLIENT NAME =")
        PrintLine(bookhandle, "AEP_REPORT LOGO =")
        PrintLine(bookhandle, "AEP_REPORT AEP =")
        PrintLine(bookhandle, "AEP_REPORT APT =")
        PrintLine(bookhandle, "AEP_REPLACE = False")
        PrintLine(bookhandle, "AEP_PRIMARY Address = False")
        PrintLine(bookhandle, "AEP_SECONDARY UNIT APPEND = FALSE")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ TELEATLAS GEO Settings ---------")
        PrintLine(bookhandle, "ASSIGN ROOFTOP GEO CODE = NO")
        PrintLine(bookhandle, "ASSIGN GEO CODE = NO")
        PrintLine(bookhandle, "GEO CODE FORMAT =")
        PrintLine(bookhandle, "ASSIGN TELE ATLAS GEO W/O ZIP4 = NO")
        PrintLine(bookhandle, "ASSIGN TELE ATLAS GEO  =")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------More Misc Settings ---------")
        PrintLine(bookhandle, "RETURN BASE STREET ADDRESS=NO")
        PrintLine(bookhandle, "SKIP HEADER RECORD=OFF")
        PrintLine(bookhandle, "STATEMENT file = NO")
        PrintLine(bookhandle, "STATEMENT HEADER CODE =")
        PrintLine(bookhandle, "RUN RDI=NO")
        PrintLine(bookhandle, "USE ZIP4 COUNTYNAME=NO")
        PrintLine(bookhandle, "RUN SUITELINK=YES")
        PrintLine(bookhandle, "RUN LACS=YES")
        PrintLine(bookhandle, "LACS OVERWRITE=NO")
        PrintLine(bookhandle, "SUITELINK OVERWRITE = NO")
        PrintLine(bookhandle, "LEAVE FIRM NAME UNCHANGED= NO")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------ANKLINK Settings ---------")
        PrintLine(bookhandle, "RUN ANKLINK=NO")
        PrintLine(bookhandle, "MAXCASS LOGO=")
        PrintLine(bookhandle, "MAXCASS LOGO HEIGHT=")
        PrintLine(bookhandle, "MAXCASS LOGO WIDTH=")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------More Misc  Settings ---------")
        PrintLine(bookhandle, "USE ALIAS ADDR=NO")
        PrintLine(bookhandle, "USE ABREV CITY=NO")
        PrintLine(bookhandle, "SEND JOB COMPLETE EMAIL=NO")
        PrintLine(bookhandle, "START PROCESS AFTER=0")
        PrintLine(bookhandle, "STOP PROCESS AFTER=0")
        ' The trigger file name written here is the one CheckForTriggerFile and DownloadZipFileNew
        ' ask the server about.
        PrintLine(bookhandle, "END JOB TRIGGER FILE NAME=C:\NCOA\OUTPUT\" & triggerFileName)
        PrintLine(bookhandle, "NCOA AUDIT REPORT NAME = [%DIR%]ncoaauditreport.csv")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------INPUT File Layout Description ---------")
        ' The input positions repeat the layout table in CreateDataFile. iaddressID at 230 for 10
        ' characters carries each record's key through processing.
        PrintLine(bookhandle, "INPUT FILE FORMAT=CORVANE_INPUT")
        PrintLine(bookhandle, "FIELD INPUT Title = 1  13")
        PrintLine(bookhandle, "FIELD INPUT Suffix = 14  20")
        PrintLine(bookhandle, "FIELD INPUT Last Name = 34  20")
        PrintLine(bookhandle, "FIELD INPUT First Name = 54  20")
        PrintLine(bookhandle, "FIELD INPUT Firm Name = 74  36")
        PrintLine(bookhandle, "FIELD INPUT Address2 = 110  33")
        PrintLine(bookhandle, "FIELD INPUT Address1 = 143  33")
        PrintLine(bookhandle, "FIELD INPUT Zip = 176  5")
        PrintLine(bookhandle, "FIELD INPUT Zip4 = 181  4")
        PrintLine(bookhandle, "FIELD INPUT Qualification Code = 185  1")
        PrintLine(bookhandle, "FIELD INPUT State = 186  2")
        PrintLine(bookhandle, "FIELD INPUT City = 188  25")
        PrintLine(bookhandle, "FIELD INPUT Carrier Route = 213  4")
        PrintLine(bookhandle, "FIELD INPUT FILL217 = 217  2")
        PrintLine(bookhandle, "FIELD INPUT Delivery Point = 219  2")
        PrintLine(bookhandle, "FIELD INPUT DP Check Digit = 221  1")
        PrintLine(bookhandle, "FIELD INPUT FILL222 = 222  1")
        PrintLine(bookhandle, "FIELD INPUT Zip4 Error Code = 223  2")
        PrintLine(bookhandle, "FIELD INPUT ELOT = 225  5")
        PrintLine(bookhandle, "FIELD INPUT iaddressID = 230  10 ")
        PrintLine(bookhandle, "")
        PrintLine(bookhandle, "*------OUTPUT File Layout Description ---------")
        ' The output positions are the ones ProcessLine and the helpers read: action code at 614,
        ' iaddressID at 1277 for 10 characters, and the name and address fields used by
        ' AddAsMatch.
        PrintLine(bookhandle, "OUTPUT FILE FORMAT=CORVANE_OUTPUT")
        PrintLine(bookhandle, "FIELD OUTPUT Title= 1  13")
        PrintLine(bookhandle, " FIELD OUTPUT Suffix= 14  20")
        PrintLine(bookhandle, " FIELD OUTPUT Last Name= 34  20")
        PrintLine(bookhandle, " FIELD OUTPUT First Name= 54  20")
        PrintLine(bookhandle, " FIELD OUTPUT Firm Name= 74  36")
        PrintLine(bookhandle, " FIELD OUTPUT Address2= 110  33")
        PrintLine(bookhandle, " FIELD OUTPUT Address1= 143  33")
        PrintLine(bookhandle, " FIELD OUTPUT Zip= 176  5")
        PrintLine(bookhandle, " FIELD OUTPUT Zip4= 181  4")
        PrintLine(bookhandle, " FIELD OUTPUT Qualification Code= 185  1")
        PrintLine(bookhandle, " FIELD OUTPUT State= 186  2")
        PrintLine(bookhandle, " FIELD OUTPUT City= 188  25")
        PrintLine(bookhandle, " FIELD OUTPUT Carrier Route= 213  4")
        PrintLine(bookhandle, " FIELD OUTPUT FILL217= 217  2")
        PrintLine(bookhandle, " FIELD OUTPUT Delivery Point= 219  2")
        PrintLine(bookhandle, " FIELD OUTPUT DP Check Digit= 221  1")
        PrintLine(bookhandle, " FIELD OUTPUT FILL222= 222  1")
        PrintLine(bookhandle, " FIELD OUTPUT Zip4 Error Code= 223  2")
        PrintLine(bookhandle, " FIELD OUTPUT ELOT= 225  5")
        PrintLine(bookhandle, " FIELD OUTPUT FILL230= 230  63")
        PrintLine(bookhandle, " FIELD OUTPUT Final DPBC= 293  3")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Dpbc= 296  3")
        PrintLine(bookhandle, " FIELD OUTPUT DPV= 299  7")
        PrintLine(bookhandle, " FIELD OUTPUT DPV Footnote= 306  2")
        PrintLine(bookhandle, " FIELD OUTPUT DPV Indicator= 308  3")
        PrintLine(bookhandle, " FIELD OUTPUT DPV Indicator_C= 311  1")
        PrintLine(bookhandle, " FIELD OUTPUT DPV Indicator_F= 312  1")
        PrintLine(bookhandle, " FIELD OUTPUT DPV Indicator_Y= 313  1")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Address Line= 314  64")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Carrier Route= 378  4")
        PrintLine(bookhandle, " FIELD OUTPUT LLK City= 382  28")
        PrintLine(bookhandle, " FIELD OUTPUT LLK City Abbrev= 410  13")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Delivery Point= 423  2")
        PrintLine(bookhandle, " FIELD OUTPUT LLK DP Check Digit= 425  1")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Footnote= 426  2")
        PrintLine(bookhandle, " FIELD OUTPUT LLK House Num= 428  11")
        PrintLine(bookhandle, " FIELD OUTPUT LLK New Addr Flag= 439  1")
        PrintLine(bookhandle, " FIELD OUTPUT LLK PostNetBC= 440  12")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Record Type= 452  1")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Return Code= 453  2")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Second Num= 455  9")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Second Unit= 464  5")
        PrintLine(bookhandle, " FIELD OUTPUT LLK State= 469  2")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Street Dir= 471  3")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Street Name= 474  29")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Street PostDir= 503  3")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Street Suf= 506  5")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Urbanization= 511  28")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Zip= 539  5")
        PrintLine(bookhandle, " FIELD OUTPUT LLK Zip4= 544  4")
        PrintLine(bookhandle, " FIELD OUTPUT Census block= 548  4")
        PrintLine(bookhandle, " FIELD OUTPUT Census tract= 552  6")
        PrintLine(bookhandle, " FIELD OUTPUT County fips= 558  5")
        PrintLine(bookhandle, " FIELD OUTPUT Latitude= 563  10")
        PrintLine(bookhandle, " FIELD OUTPUT Longitude= 573  10")
        PrintLine(bookhandle, " FIELD OUTPUT Msa= 583  4")
        PrintLine(bookhandle, " FIELD OUTPUT Pmsa= 587  4")
        PrintLine(bookhandle, " FIELD OUTPUT State fips= 591  2")
        PrintLine(bookhandle, " FIELD OUTPUT Time zone= 593  2")
        PrintLine(bookhandle, " FIELD OUTPUT SLK Footnote= 595  2")
        PrintLine(bookhandle, " FIELD OUTPUT SLK Return Code= 597  2")
        PrintLine(bookhandle, " FIELD OUTPUT SLK Second Number= 599  8")
        PrintLine(bookhandle, " FIELD OUTPUT SLK Second Unit= 607  4")
        PrintLine(bookhandle, " FIELD OUTPUT STOPLK Donot Mail= 611  1")
        PrintLine(bookhandle, " FIELD OUTPUT STOPLK Footnote= 612  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Action Code= 614  1")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA ANKLink Code= 615  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA City= 617  28")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Crrt= 645  4")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Dpv Footnote= 649  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Drop Flag= 651  1")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Drop N Flag= 652  1")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA ELOT= 653  5")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA EMDP= 658  16")
        PrintLine(bookhandle, " FIELD OUTPUT FILL674= 674  3")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA First 8 Char= 677  16")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA First Name= 693  15")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Gender= 708  1")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Hint Byte= 709  8")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA House Number= 717  10")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Last Name= 727  20")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Link Footnote= 747  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Mid Name= 749  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Move Date= 751  6")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Move Type= 757  1")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA PostNetBC= 758  12")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA PrimaryAddress= 770  65")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Retrieved Data= 835  16")
        PrintLine(bookhandle, " FIELD OUTPUT FILL851= 851  1")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Second Address= 852  65")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA St Second Unit= 917  4")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA St. 2nd Number= 921  8")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA State= 929  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Street Dir= 931  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Street Name= 933  28")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Street PostDir= 961  2")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Street Suffix= 963  4")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Suffix Name= 967  5")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Urbanization= 972  28")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Zip= 1000  5")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Zip4= 1005  4")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA Zip4 Footnote= 1009  2")
        PrintLine(bookhandle, " FIELD OUTPUT AEP ConfidenceCode= 1011  1")
        PrintLine(bookhandle, " FIELD OUTPUT AEP Default Flag= 1012  1")
        PrintLine(bookhandle, " FIELD OUTPUT EWS= 1013  1")
        PrintLine(bookhandle, " FIELD OUTPUT LACS= 1014  1")
        PrintLine(bookhandle, " FIELD OUTPUT RDI= 1015  1")
        PrintLine(bookhandle, " FIELD OUTPUT Final Full Address= 1016  50")
        PrintLine(bookhandle, " FIELD OUTPUT Final House Num= 1066  11")
        PrintLine(bookhandle, " FIELD OUTPUT Final Second Num= 1077  9")
        PrintLine(bookhandle, " FIELD OUTPUT Final Second Unit= 1086  5")
        PrintLine(bookhandle, " FIELD OUTPUT Final St. Dir= 1091  3")
        PrintLine(bookhandle, " FIELD OUTPUT Final St. Name= 1094  29")
        PrintLine(bookhandle, " FIELD OUTPUT Final St. PostDir= 1123  3")
        PrintLine(bookhandle, " FIELD OUTPUT Final St. Suf= 1126  5")
        PrintLine(bookhandle, " FIELD OUTPUT Final State= 1131  2")
        PrintLine(bookhandle, " FIELD OUTPUT Final Zip= 1133  5")
        PrintLine(bookhandle, " FIELD OUTPUT Final Zip4= 1138  4")
        PrintLine(bookhandle, " FIELD OUTPUT Final Carrier Route= 1142  4")
        PrintLine(bookhandle, " FIELD OUTPUT Final City= 1146  13")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA County Code= 1159  3")
        PrintLine(bookhandle, " FIELD OUTPUT NCOA County Name= 1162  20")
        PrintLine(bookhandle, " FIELD OUTPUT Final Census block= 1182  4")
        PrintLine(bookhandle, " FIELD OUTPUT Final Census tract= 1186  6")
        PrintLine(bookhandle, " FIELD OUTPUT Final County Code= 1192  3")
        PrintLine(bookhandle, " FIELD OUTPUT Final County Name= 1195  20")
        PrintLine(bookhandle, " FIELD OUTPUT Final County fips= 1215  5")
        PrintLine(bookhandle, " FIELD OUTPUT Final Latitude= 1220  10")
        PrintLine(bookhandle, " FIELD OUTPUT Final Longitude= 1230  10")
        PrintLine(bookhandle, " FIELD OUTPUT Final State fips= 1240  2")
        PrintLine(bookhandle, " FIELD OUTPUT FILL1242= 1242  2")
        PrintLine(bookhandle, " FIELD OUTPUT Final Msa= 1244  4")
        PrintLine(bookhandle, " FIELD OUTPUT Final Pmsa= 1248  4")
        PrintLine(bookhandle, " FIELD OUTPUT Final Time zone= 1252  2")
        PrintLine(bookhandle, " FIELD OUTPUT County Code= 1254  3")
        PrintLine(bookhandle, " FIELD OUTPUT County Name= 1257  20")
        PrintLine(bookhandle, " FIELD OUTPUT iaddressID = 1277  10 ")
        FileClose(bookhandle)
        Return controlbookFilename

    End Function

    Private Function CreateDataFile(ByRef nameinfo As NcoaNameInfo, ByRef uniqueCode As String) As String
        ' Writes every uncoded addlist row as one fixed-width line of 239 characters in
        ' <code>.txt, plus a <code>_template.txt that lists each field's name, start and width.
        ' Returns the data file path, or an empty string when there are no rows or an error
        ' occurs.
        Dim maxNumCols As Integer
        Dim recordsetNums As Integer
        Dim processedCount As Integer
        Dim rawText As String = String.Empty
        Dim nameLen As Integer
        Dim finalText As String
        Dim curRecord As Integer
        Dim rs As ADODB.Recordset = Nothing
        Dim datafileName As String
        Dim datafileTemplateName As String
        Dim fieldName As String
        Dim oldMaxValue As Integer
        Dim oldMinValue As Integer

        Dim currentFieldValue As String

        '
        '==============================================================
        '
        'set up field array reading the address table columns by order

        maxNumCols = 19

        'rewrite fields from recordset for NCOA Mover
        Dim sqlNcoaSelect As String = ""
        ' The SELECT starts with a blank title column. Each name part that nameinfo leaves blank
        ' is selected as an empty string under its alias, so every layout field exists in the
        ' recordset.
        sqlNcoaSelect &= "'' as title, "

        'suffix
        If nameinfo.ncoaNameSuffix <> "" Then
            ' A mapped column already named suffix is selected without an alias, because its own
            ' name is the one the layout reads.
            If UCase(nameinfo.ncoaNameSuffix) = "SUFFIX" Then
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaNameSuffix & "], "
            Else
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaNameSuffix & "] as suffix, "
            End If
        Else
            sqlNcoaSelect &= "'' as suffix, "
        End If

        'name or combined name
        If nameinfo.ncoaCombinedName <> "" Then
            ' A combined name takes one of three forms. An expression already joined with & ' ' &
            ' is used as written. Fields separated by "] [" are joined with & ' ' &, so "[FNAM]
            ' [LNAM]" becomes "[FNAM] & ' ' & [LNAM] as comboName". A single column is bracketed.
            ' Without a combined name, the last-name column fills comboName.
            If UCase(nameinfo.ncoaCombinedName) = "LASTNAME" Then
                sqlNcoaSelect &= "[" & nameinfo.ncoaCombinedName & "], "
            ElseIf InStr(Replace(nameinfo.ncoaCombinedName, " ", ""), "]&' '&[", CompareMethod.Text) <> 0 Then
                sqlNcoaSelect &= nameinfo.ncoaCombinedName & " as comboName, "
            ElseIf nameinfo.ncoaCombinedName.Contains("] [") Then
                sqlNcoaSelect &= nameinfo.ncoaCombinedName.Replace("] [", "] & ' ' & [") & " as comboName, "
            Else
                sqlNcoaSelect &= "[" & nameinfo.ncoaCombinedName & "] as comboName, "
            End If
        ElseIf nameinfo.ncoaLastName <> "" Then
            If UCase(nameinfo.ncoaLastName) = "LASTNAME" Then
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaLastName & "], "
            Else
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaLastName & "] as comboName, "
            End If
        Else
            sqlNcoaSelect &= "'' as comboName, "
        End If

        'firstname
        If nameinfo.ncoaFirstName <> "" Then
            If UCase(nameinfo.ncoaFirstName) = "FIRSTNAME" Then
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaFirstName & "], "
            Else
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaFirstName & "] as firstName, "
            End If
        Else
            sqlNcoaSelect &= "'' as firstName, "
        End If

        'firmname
        If nameinfo.ncoaCompanyName <> "" Then
            If UCase(nameinfo.ncoaCompanyName) = "FIRMNAME" Then
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaCompanyName & "], "
            Else
                sqlNcoaSelect = sqlNcoaSelect & "[" & nameinfo.ncoaCompanyName & "] as firmName, "
            End If
        Else
            sqlNcoaSelect &= "'' as firmName, "
        End If

        'clean up fieldnames
        sqlNcoaSelect = Replace(Replace(sqlNcoaSelect, "[[", "["), "]]", "]")
        ' The replacement above collapses doubled brackets from names that were given already
        ' bracketed, turning "[[LNAM]]" back into "[LNAM]".
        If sqlNcoaSelect = "" Then
            Return ""
        Else
            sqlNcoaSelect = "SELECT " & sqlNcoaSelect
        End If

        ' Layout table: row 0 holds the bracketed field name, row 1 the start column, row 2 the
        ' end column and row 3 the width, for fields 0 to 19. Numbers are stored as strings and
        ' read back through GetAnyInteger.
        Dim thisTextLayout(3, 0) As String
        ReDim thisTextLayout(3, maxNumCols)
        datafileName = GetWorkPath(uniqueCode & ".txt")
        datafileTemplateName = Replace(datafileName, ".txt", "_template.txt")

        ' The address columns and blank placeholders give the recordset every field the layout
        ' names, and the WHERE picks the same uncoded rows ProcessNCOAUS counted.
        sqlNcoaSelect &= "[ADD], [ADD2], [CITY], [STATE], [ZIP], [ZIP_4], [DELIVERY_POINT], [CARRIER_ROUTE], [ELOT]"
        sqlNcoaSelect &= ", '' as [Qualification Code], '' as [FILL217], '' as [DP Check digit], '' as [FILL222], " &
            "'' as [Zip4 Error Code], iaddressID"
        sqlNcoaSelect &= " FROM addlist WHERE NCOA='' or NCOA is null"

        'get the rest of the entire address information back
        'title name suffix firstname firm add1 add2 city state zip carrierroute dpc 
        recordsetNums = 0
        'title name 
        thisTextLayout(0, recordsetNums) = "[title]"
        ' The widths add up to 239: title 13, suffix 20, name 20, first name 20, firm 36, two
        ' address lines of 33, ZIP 5, ZIP+4 4, and so on up to the 10-character iaddressID ending
        ' at column 239.
        thisTextLayout(1, recordsetNums) = 1
        thisTextLayout(2, recordsetNums) = 13
        thisTextLayout(3, recordsetNums) = 13

        'suffixx firstname firm
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[suffix]"
        thisTextLayout(1, recordsetNums) = 14
        thisTextLayout(2, recordsetNums) = 33
        thisTextLayout(3, recordsetNums) = 20

        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[comboName]"
        thisTextLayout(1, recordsetNums) = 34
        thisTextLayout(2, recordsetNums) = 53
        thisTextLayout(3, recordsetNums) = 20

        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[FirstName]"
        thisTextLayout(1, recordsetNums) = 54
        thisTextLayout(2, recordsetNums) = 73
        thisTextLayout(3, recordsetNums) = 20
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[FirmName]"
        thisTextLayout(1, recordsetNums) = 74
        thisTextLayout(2, recordsetNums) = 109
        thisTextLayout(3, recordsetNums) = 36
        recordsetNums = recordsetNums + 1
        ' [ADD] fills columns 110 to 142 and [ADD2] columns 143 to 175. These positions must match
        ' the input layout in the control book.
        thisTextLayout(0, recordsetNums) = "[ADD]"
        thisTextLayout(1, recordsetNums) = 110
        thisTextLayout(2, recordsetNums) = 142
        thisTextLayout(3, recordsetNums) = 33
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[ADD2]"
        thisTextLayout(1, recordsetNums) = 143
        thisTextLayout(2, recordsetNums) = 175
        thisTextLayout(3, recordsetNums) = 33
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[zip]"
        thisTextLayout(1, recordsetNums) = 176
        thisTextLayout(2, recordsetNums) = 180
        thisTextLayout(3, recordsetNums) = 5
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[ZIP_4]"
        thisTextLayout(1, recordsetNums) = 181
        thisTextLayout(2, recordsetNums) = 184
        thisTextLayout(3, recordsetNums) = 4
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = LE("[Qualification Code]")
        thisTextLayout(1, recordsetNums) = 185
        thisTextLayout(2, recordsetNums) = 185
        thisTextLayout(3, recordsetNums) = 1
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[state]"
        thisTextLayout(1, recordsetNums) = 186
        thisTextLayout(2, recordsetNums) = 187
        thisTextLayout(3, recordsetNums) = 2
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[CITY]"
        thisTextLayout(1, recordsetNums) = 188
        thisTextLayout(2, recordsetNums) = 212
        thisTextLayout(3, recordsetNums) = 25
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[CARRIER_ROUTE]"
        thisTextLayout(1, recordsetNums) = 213
        thisTextLayout(2, recordsetNums) = 216
        thisTextLayout(3, recordsetNums) = 4
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[FILL217]"
        thisTextLayout(1, recordsetNums) = 217
        thisTextLayout(2, recordsetNums) = 218
        thisTextLayout(3, recordsetNums) = 2
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[DELIVERY_POINT]"
        thisTextLayout(1, recordsetNums) = 219
        thisTextLayout(2, recordsetNums) = 220
        thisTextLayout(3, recordsetNums) = 2
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = LE("[DP Check digit]")
        thisTextLayout(1, recordsetNums) = 221
        thisTextLayout(2, recordsetNums) = 221
        thisTextLayout(3, recordsetNums) = 1
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[FILL222]"
        thisTextLayout(1, recordsetNums) = 222
        thisTextLayout(2, recordsetNums) = 222
        thisTextLayout(3, recordsetNums) = 1
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = LE("[Zip4 Error Code]")
        thisTextLayout(1, recordsetNums) = 223
        thisTextLayout(2, recordsetNums) = 224
        thisTextLayout(3, recordsetNums) = 2
        recordsetNums = recordsetNums + 1
        thisTextLayout(0, recordsetNums) = "[ELOT]"
        thisTextLayout(1, recordsetNums) = 225
        thisTextLayout(2, recordsetNums) = 229
        thisTextLayout(3, recordsetNums) = 5

        recordsetNums = recordsetNums + 1
        ' The key field comes last, and AddAsMatch and the other helpers read it back at output
        ' position 1277 to tie each result line to its row.
        thisTextLayout(0, recordsetNums) = "[iaddressID]"
        thisTextLayout(1, recordsetNums) = 230
        thisTextLayout(2, recordsetNums) = 239
        thisTextLayout(3, recordsetNums) = 10

        '==============================================================
        '

        Try
            'set up recordset
            rs = ImpFile.DbTemp.OpenRecordSet(sqlNcoaSelect)

            ' No uncoded rows means an empty path; the Finally block still closes the recordset.
            If rs.EOF Then
                Return ""
            End If

            Cursor.Current = Cursors.WaitCursor
            SetPBar(LT("Generating NCOA File") & "...")

            ' The data file is written as ASCII, so each character is one byte and the fixed
            ' widths hold in bytes as well; characters outside ASCII are replaced.
            Using fTextdata As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(datafileName, False, System.Text.Encoding.ASCII)

                rs.MoveFirst()

                oldMaxValue = GetFormMainMenu.ProgressBar.Maximum
                oldMinValue = GetFormMainMenu.ProgressBar.Minimum

                If Not rs.EOF Then
                    rs.MoveFirst()

                    While Not rs.EOF
                        For curRecord = 0 To maxNumCols
                            nameLen = GetAnyInteger(thisTextLayout(3, curRecord))

                            ' The brackets are stripped to get the recordset field name, so
                            ' "[comboName]" reads the field comboName.
                            If (Microsoft.VisualBasic.Left(thisTextLayout(0, curRecord), 1) = "[" And Microsoft.VisualBasic.Right(thisTextLayout(0, curRecord), 1) = "]") Then
                                fieldName = Microsoft.VisualBasic.Mid(thisTextLayout(0, curRecord), 2, Microsoft.VisualBasic.Len(thisTextLayout(0, curRecord)) - 2)
                            Else
                                fieldName = thisTextLayout(0, curRecord)
                            End If

                            ' Each value is cut or padded to its width. A 40-character address in
                            ' the 33-wide ADD field keeps its first 33 characters, and an
                            ' 11-character city in the 25-wide CITY field gets 14 trailing spaces.
                            ' Blank or whitespace-only values become all spaces.
                            currentFieldValue = FVSADODB(rs.Fields(fieldName))
                            finalText = TrimCRLF(currentFieldValue, True) 'empty to space markers will not work here...
                            If String.IsNullOrWhiteSpace(finalText) Then
                                'move the pointer over by the amount of spaces needed replacing the value to null.
                                rawText = rawText & Space(nameLen)
                            Else
                                If nameLen <= Len(finalText) Then
                                    'only take the portion needed
                                    rawText = rawText & Microsoft.VisualBasic.Left(finalText, nameLen)
                                Else
                                    'the data is shorter than the max field size so add buffer spaces
                                    ' data is replaced in the space for the field
                                    rawText = rawText & finalText & Space(nameLen - Len(finalText))
                                End If
                            End If

                            Application.DoEvents()
                        Next
                        ' One line per row. WriteLine adds the CR and LF that the control book
                        ' counts into its 241-character record size.
                        fTextdata.WriteLine(rawText)

                        rawText = ""
                        rs.MoveNext()
                        Application.DoEvents()

                        processedCount = processedCount + 1

                        ' Percent done is processed rows over the record count, so 50 of 200 gives
                        ' 25.
                        GetFormMainMenu.ProgressBar.Value = CShort(processedCount / DBADO.RecordCount(rs, ImpFile.DbTemp) * 100)
                    End While
                End If
            End Using
            'TEXT TEMPLATE FILE IMPLEMENTATION MIGHT BE NEEDED FOR FUTURE NCOA USE.
            SetPBar(LT("Writing template information") & "...")

            ' Each template line is name, start and width separated by tabs. CreateControlBookFile
            ' opens this file by swapping .txt for _template.txt in the data file name, and
            ' ProcessNCOAUS deletes it after zipping.
            Using fTextTemplate As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(datafileTemplateName, False)
                For curRecord = 0 To maxNumCols
                    ' the actual size is one larger than max index of the dimension...
                    rawText = thisTextLayout(0, curRecord) & vbTab & thisTextLayout(1, curRecord) & vbTab & thisTextLayout(3, curRecord)
                    fTextTemplate.WriteLine(rawText)
                Next
            End Using

            GetFormMainMenu.ProgressBar.Maximum = oldMaxValue
            GetFormMainMenu.ProgressBar.Minimum = oldMinValue

            UnsetPBar()
            Cursor.Current = Cursors.Default
            Return datafileName

        Catch
            ' Any error is reported through GenericError and yields an empty path, and the Finally
            ' block closes the recordset.
            GenericError(Err(), "IADD:2014")
            Return "" 'INVALID RESULT
        Finally
            'the parent loop will return if the result returned Empty
            If (Not (rs Is Nothing)) Then
                rs.Close()
                rs = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fetches the account record from the server and parses up to seven lines split on LF: records
    ''' remaining, customer name, then the unmatchable, error, match, nixie and non-match counts.
    ''' ProcessNCOAUS uses only the customer name and treats an empty one as a failed connection.
    ''' </summary>
    Public Function GetAccountInfoUS(SASID As String) As NCOAaccount
        Dim customerInfo As String
        Dim retinfo As NCOAaccount = New NCOAaccount()


        Using wc As New WebClientEx()
            wc.AddParameters(GetUserPasswordScodeArray(), $"productID={ProductEnums.Products.USNCOA.ToString()}", "wlLoginID=" + ImpFile.wlAccountingID2, $"SASID={SASID}")
            customerInfo = wc.Post(HTTPPATH() & SERVERURL("NCOA"), "Accounting", wc.GetParameters(), False)
        End Using

        Dim lineEnd As Integer
        Dim oneLine As String

        ' Each pass cuts the first line off customerInfo. Once no LF is left, the remainder is
        ' used as the line and stays in place, so a short reply repeats its last line for the
        ' remaining fields.
        For k As Integer = 1 To 7
            'get the customer information from returned string
            lineEnd = InStr(customerInfo, vbLf)
            If lineEnd = 0 Then
                oneLine = customerInfo
            Else
                oneLine = Microsoft.VisualBasic.Mid(customerInfo, 1, lineEnd - 1)
                customerInfo = Microsoft.VisualBasic.Mid(customerInfo, lineEnd + 1)
            End If


            Select Case k
                Case 1
                    ' A first line of ERROR stops parsing and leaves the other fields at
                    ' NCOAaccount's defaults. The exact text 1.0E7 means unlimited records, with
                    ' the remaining count set to 0.
                    If oneLine = "ERROR" Then
                        'Network error from downloading string should be captured in ...logic.
                        Exit For
                    ElseIf oneLine = "1.0E7" Then
                        retinfo.InfiniteRecords = True
                        ' and we no longer need to worry about the record count
                        retinfo.RecordsRemaining = 0
                    Else
                        retinfo.InfiniteRecords = False
                        ' fails if InfiniteRecords is false and we do not have a valid number in recordsremaining
                        retinfo.RecordsRemaining = Int32.Parse(ProcessStringNumber(oneLine))
                    End If
                Case 2
                    retinfo.CustomerName = oneLine
                Case 3
                    retinfo.UnMatchable = Int32.Parse(ProcessStringNumber(oneLine))
                Case 4
                    retinfo.ProcessErrors = Int32.Parse(ProcessStringNumber(oneLine))
                Case 5
                    retinfo.Matches = Int32.Parse(ProcessStringNumber(oneLine))
                Case 6
                    retinfo.Nixies = Int32.Parse(ProcessStringNumber(oneLine))
                Case 7
                    retinfo.NonMatches = Int32.Parse(ProcessStringNumber(oneLine))
            End Select
        Next

        Return retinfo
    End Function

    ''' <summary>
    ''' Turns a count that may be in scientific notation into integer text. "1.5E3" splits at E into
    ''' 1.5 and 3 and gives 1500, while text without E goes through GetAnyInteger. InStr uses the
    ''' module's text comparison, so a lower-case e splits too. Any parse error or overflow returns
    ''' "0".
    ''' </summary>
    Private Function ProcessStringNumber(ByRef piece As String) As String
        'handle the old style string
        ' Bug in version v5.0.2007.16 send back only 0 without decimal places on numbers in scientific E format...
        Try
            Dim ePos As Integer = InStr(piece, "E")
            Dim returnVal As Integer

            If ePos = 0 Then
                returnVal = GetAnyInteger(piece)
            Else
                ' have to strip this type of entry manually
                Dim baseNum As Double = CDbl(Mid(piece, 1, ePos - 1))
                Dim exponentNum As Integer = CInt(Mid(piece, ePos + 1))
                returnVal = CInt(baseNum * 10 ^ exponentNum)
            End If

            Return returnVal.ToString
        Catch
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Creates NCOAupdate the first time a job runs, with the move fields, the ORIG and CORR copies
    ''' and a unique index on IAddressID. When the table already exists, only Ncoa_Extra_Info is
    ''' added. Optional name columns are created only when Rstemp has the matching addlist column at
    ''' creation time, so the table keeps the shape of the job it was first built for.
    ''' </summary>
    Private Sub CreateNCOAUStable()
        Dim strSql As String
        Dim jobDb As DBADO

        jobDb = ImpFile.DbTemp
        If Not jobDb.DoesTableExist("NCOAupdate") Then
            strSql = "CREATE TABLE [NCOAupdate] ("
            strSql &= "[Update] TEXT(1), [IAddressID] INTEGER, [NCOA] TEXT(4), "
            'we need to include the complete NCOA record name and address information
            strSql &= "[Ncoa_Fname] TEXT(26) DEFAULT '', " &
              "[Ncoa_Mname] TEXT(4) DEFAULT '', " &
              "[Ncoa_Lname] TEXT(26) DEFAULT '', " &
              "[Ncoa_Sfx] TEXT(5) DEFAULT '', " &
              "[Ncoa_add1] TEXT(65) DEFAULT '', " &
              "[Ncoa_add2] TEXT(65) DEFAULT '', " &
              "[Ncoa_City] TEXT(40) DEFAULT '', " &
              "[Ncoa_Zip] TEXT(10) DEFAULT '', " &
              "[Ncoa_State] TEXT(2) DEFAULT '', " &
              "[Ncoa_Cntry] TEXT(15) DEFAULT '', "

            ' Checked against Rstemp's columns, so Rstemp has to be open when this runs.
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "ORIGFIRM_NAME") Then
                strSql &= "[ORIGFIRM_NAME] TEXT(100) DEFAULT '', "
            End If


            If DoesColumnExistInRecordset(ImpFile.Rstemp, "ORIGFNAM") Then
                strSql &= "[ORIGFNAM] TEXT(100) DEFAULT '', "
            End If

            If DoesColumnExistInRecordset(ImpFile.Rstemp, "ORIGLNAM") Then
                strSql &= "[ORIGLNAM] TEXT(100) DEFAULT '', "
            End If

            'ORIGNAME1
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "ORIGNAME1") Then
                strSql &= "[ORIGNAME1] TEXT(100) DEFAULT '', "
            End If
            'ORIGNAME2
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "ORIGNAME2") Then
                strSql &= "[ORIGNAME2] TEXT(100) DEFAULT '', "
            End If
            'ORIGNAME3
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "ORIGNAME3") Then
                strSql &= "[ORIGNAME3] TEXT(100) DEFAULT '', "
            End If
            'ORIGADD
            strSql = strSql & "[ORIGADD] TEXT(100) DEFAULT '', "
            'ORIGADD2
            strSql = strSql & "[ORIGADD2] TEXT(100) DEFAULT '', "
            'ORIGCITY
            strSql = strSql & "[ORIGCITY] TEXT(100) DEFAULT '', "
            'ORIGZIP
            strSql = strSql & "[ORIGZIP] TEXT(100) DEFAULT '', "
            'ORIGSTATE
            strSql = strSql & "[ORIGSTATE] TEXT(100) DEFAULT '', "
            'ORIGCNTRY
            strSql = strSql & "[ORIGCNTRY] TEXT(100) DEFAULT '', "
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then
                strSql &= "[CORRFNAM] TEXT(100) DEFAULT '', "
            End If

            If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then
                strSql &= "[CORRLNAM] TEXT(100) DEFAULT '', "
            End If

            'CORRNAME1
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then
                strSql &= "[CORRNAME1] TEXT(100) DEFAULT '', "
            End If
            'CORRNAME2
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then
                strSql &= "[CORRNAME2] TEXT(100) DEFAULT '', "
            End If
            'CORRNAME3
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then
                strSql &= "[CORRNAME3] TEXT(100) DEFAULT '', "
            End If
            'CORRADD
            strSql = strSql & "[CORRADD] TEXT(100) DEFAULT '', "
            'CORRADD2
            strSql = strSql & "[CORRADD2] TEXT(100) DEFAULT '', "
            'CORRCITY
            strSql = strSql & "[CORRCITY] TEXT(100) DEFAULT '', "
            'CORRZIP
            strSql = strSql & "[CORRZIP] TEXT(100) DEFAULT '', "
            'CORRSTATE
            strSql = strSql & "[CORRSTATE] TEXT(100) DEFAULT '', "
            'CORRCNTRY
            strSql = strSql & "[CORRCNTRY] TEXT(100) DEFAULT '', "

            strSql = strSql & "[Ncoa_Extra_Info] TEXT(100) DEFAULT ''"

            strSql = strSql & ")"
            jobDb.Execute(strSql)
            ' The unique index keeps one row per record: a second insert for the same record
            ' fails, and the helpers count it as unmatchable.
            strSql = "CREATE UNIQUE INDEX [IAddressID] ON [NCOAUpdate] ([IAddressID] ASC)"

            jobDb.Execute(strSql)
        Else
            'Update NCOA table to newer version
            jobDb.CreateFieldInTable("NCOAupdate", "Ncoa_Extra_Info", ADODB.DataTypeEnum.adVarWChar, 100, String.Empty)
        End If

        jobDb = Nothing
    End Sub

    ''' <summary>
    ''' Undoes applied move results in the job file. Purged records come back from purgedCMA and
    ''' purgedNixies, NCOAupdate rows whose code starts with A have their addresses copied back into
    ''' addlist, and those codes return to U-prefixed ones. ADO is closed while DBOLE works and
    ''' reopened only if it had been open.
    ''' </summary>
    Public Sub RestoreNCOAUS()
        Dim confirmText As String


        Dim wasOpenADO As Boolean = False

        Try
            wasOpenADO = ImpFile.CloseADO

            Using dbole As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                'Must restore purged first because nixied matches require a match and action from the above change process
                'Silently restore purged records if they exist regardless of if they are present in the table for currency.
                If dbole.DoesTableExist("purgedCMA") Then
                    ' insert ... select * needs purgedCMA to have the same columns in the same
                    ' order as addlist. The table is dropped right after, so a second restore
                    ' cannot insert the rows twice.
                    dbole.Execute("insert into addlist select * from purgedCMA")
                    dbole.Execute("drop table purgedCMA")
                End If

                'Silently restore nixies if they exist regardless of if they are present in the table for currency.
                If dbole.DoesTableExist("purgedNixies") Then
                    ' After the nixies return, their AN codes turn back into UN with the rest
                    ' kept, so ANY becomes UNY.
                    dbole.Execute("insert into addlist select * from purgedNixies")

                    'mark as no ncoa update record for the move (status = AN being a flagged change of address record from NCOA)
                    dbole.Execute("update NCOAupdate set NCOA = 'UN' & mid(NCOA,3) where left(NCOA,2) = 'AN'")
                    'mark an estate move as not changed if estate is being treated as nixies
                    If treatEstateAsNixie Then
                        ' When estate is treated as nixie, a code whose third character is D gets
                        ' U as its first letter. The three appended spaces make the third
                        ' character testable on two-letter codes too.
                        dbole.Execute("update NCOAupdate set NCOA = 'U' & mid(NCOA,2) where mid(NCOA & '   ',3,1) = 'D'")
                    End If
                    dbole.Execute("drop table purgedNixies")
                End If

                'reset the records to the original state as it were
                dbole.Execute("UPDATE addlist AS a, NCOAupdate AS n " _
                               & "SET a.[ADD] = n.CORRADD, " _
                               & "a.ADD2 = n.CORRADD2, " _
                               & "a.CITY = n.CORRCITY, " _
                               & "a.ZIP = n.CORRZIP, " _
                               & "a.STATE = n.CORRSTATE, " _
                               & "a.COUNTRY = n.CORRCNTRY, " _
                               & "a.[ORIGADD] = n.ORIGADD, " _
                               & "a.ORIGADD2 = n.ORIGADD2, " _
                               & "a.ORIGCITY = n.ORIGCITY, " _
                               & "a.ORIGZIP = n.ORIGZIP, " _
                               & "a.ORIGSTATE = n.ORIGSTATE, " _
                               & "a.NCOA = 'U'+mid(a.NCOA,2), " _
                               & "a.Valid=null " _
                               & "WHERE mid(n.NCOA,1,1)='A' And n.Update='Y' and n.iAddressID = a.iAddressID")

                'change all the returned report back to just marked as updated addresses.  U -- update (purged) A -- ambiguous(nixied)
                dbole.Execute("update NCOAupdate set NCOA = 'U'+mid(ncoa,2) where mid(NCOA,1,1)='A'")

                ' Reached after both updates. The address copy has to run before the code rewrite,
                ' because it selects rows whose NCOAupdate code starts with A, and the rewrite
                ' turns those into U.
                confirmText = LT("All modified records restored!")
                MsgBox(confirmText, MsgBoxStyle.OkOnly, "iAddress™")
            End Using
        Catch ex As Exception
            GenericException(ex, LT("Failed to restore modified records."))
        Finally
            If wasOpenADO Then
                ImpFile.OpenADO()
            End If
        End Try
    End Sub

    ' This function will open the edit form for the current PAF version for US.
    Public Sub CreateNewPAFCustomer(ByRef parent As Form, ByRef endUserCustomer As Customer)
        ' Opens the PAF registration page for a customer in the browser. It checks the server and
        ' looks up the local account by email, then registers the end-user customer directly or
        ' through a broker or customer dialog. The returned link is launched only when it contains
        ' tempLogin.xhtml, and every failure shows a message box and returns.
        Dim results As String
        Dim customerID As String
        Dim customerPasswordGuid As String
        Dim isUserFound As Boolean = False
        Dim blankCustomer As Customer = New Customer(0)
        ' A Customer built with ID 0 stands for the local account, and the PAF is a broker PAF
        ' when the end-user customer has that same WLCustomerID.
        Dim isBrokerPAF As Boolean = endUserCustomer.WLCustomerID = blankCustomer.WLCustomerID
        ' Test mode is on under a debugger or when the executable's name ends in DEV.EXE or
        ' TEST.EXE, with case ignored through ToUpper. It is sent as istest Y or N.
        Dim isTestMode As Boolean = System.Diagnostics.Debugger.IsAttached OrElse System.IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath).ToUpper().EndsWith("DEV.EXE") OrElse System.IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath).ToUpper().EndsWith("TEST.EXE")

        'We need to check if the server is up here and if not we need to display a message to the user and 
        ' allow them to retry the regisration at the lower level.
        Using winClient As WebClientEx = New WebClientEx()
            ' The up-test reply is the value the security tokens below are built from, so an empty
            ' reply means the server cannot be used.
            customerPasswordGuid = winClient.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_SERVERUPTEST, winClient.GetParameters(), False)
        End Using

        If String.IsNullOrEmpty(customerPasswordGuid) Then
            MsgBox(LT("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL(), MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        End If

        Using winClient As WebClientEx = New WebClientEx()
            ' The token is AES_Encrypt of a fixed prefix joined to the up-test reply, and the same
            ' token goes with every request in this routine.
            winClient.AddParameters($"securityToken={FLGSecurity.AES_Encrypt("CORVANE" & customerPasswordGuid)}", $"email={blankCustomer.jsonCustomer.email}", $"customerid={blankCustomer.WLCustomerID}", $"istest={If(isTestMode, "Y", "N")}")
            customerID = winClient.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_REMOTEVERIFICATIONLOGIN, winClient.GetParameters(), False)
        End Using

        ' if the user does not seem to exist on the remote system then show the result and see what happens...
        If String.IsNullOrEmpty(customerID) Then
            MsgBox(LT("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL(), MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        ElseIf LE("User not found") <> customerID Then
            ' A reply counts as success only when it contains tempLogin.xhtml. User not found
            ' leaves isUserFound False, and any other text is shown as the error.
            If True <> customerID.Contains("tempLogin.xhtml") Then
                ' if the return text does not contain tempLogin.xhtml then this is an error.
                MsgBox(customerID, MsgBoxStyle.Exclamation, LE("iAddress"))
                Return
            End If
            isUserFound = True
        End If

        If (isUserFound) Then
            Using winClient As WebClientEx = New WebClientEx()
                winClient.AddParameters($"securityToken={FLGSecurity.AES_Encrypt("CORVANE" & customerPasswordGuid)}", $"name={endUserCustomer.CustomerName}", $"contactemail={endUserCustomer.Email}", $"mainemail={blankCustomer.Email}", $"usercustomerid={blankCustomer.WLCustomerID}", $"isbrokerpaf={If(isBrokerPAF, "Y", "N")}", $"istest={If(isTestMode, "Y", "N")}")
                results = winClient.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_REMOTEPAFREGISTRATION, winClient.GetParameters(), False)
            End Using
        Else
            ' Without a found user the registration post is skipped, and the not-found handling
            ' below takes over.
            results = "User not found"
        End If

        ' Confirm that we got a result and if not warn the user, the software must flow.
        If String.IsNullOrEmpty(results) Then
            MsgBox(LT("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL(), MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        End If

        Dim isNotFound2 As Boolean = LE("User not found") = results
        ' Either not-found reply leads to the broker or customer dialogs. results is cleared so
        ' that only their outcome is judged at the end.
        If (isNotFound2 Or LE("Customer not found") = results) Then
            results = String.Empty

            ' We need to update a specific user through the brokerage tool
            ' First we get the security token from our brokerage login.
            If (isBrokerPAF) Then
                ' Get the customer token that allows us to update a specific customer
                If (Not isUserFound) Then
                    ' A broker without a found login registers through NewPAFBroker first, and is
                    ' asked a second time if the reply is still User not found. The registration
                    ' post then runs only when the dialog returned a login link.
                    Using parentWizard As FormPAFAlert = New FormPAFAlert()
                        customerID = parentWizard.NewPAFBroker(parent, blankCustomer, False, isTestMode)
                    End Using

                    If String.IsNullOrEmpty(customerID) Then
                        MsgBox(LT("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL(), MsgBoxStyle.Exclamation, LE("iAddress"))
                        Return
                    ElseIf LE("User not found") = customerID Then
                        Using parentWizard As FormPAFAlert = New FormPAFAlert()
                            customerID = parentWizard.NewPAFBroker(parent, blankCustomer, False, isTestMode)
                        End Using
                    ElseIf Not customerID.Contains("tempLogin.xhtml") Then
                        MsgBox(customerID, MsgBoxStyle.Exclamation, LE("iAddress"))
                        Return
                    End If

                    If (Not String.IsNullOrWhiteSpace(customerID)) Then
                        If Not customerID.Contains("tempLogin.xhtml") Then
                            MsgBox(LT("Invalid return from server:") & Space(1) & customerID, MsgBoxStyle.Exclamation, LE("iAddress"))
                            Return
                        End If
                    Else
                        Return
                    End If
                End If

                ' Invoke the Broker Customer
                Using winClient As WebClientEx = New WebClientEx()
                    ' Unlike the earlier post, this one sends the end-user customer's WLCustomerID
                    ' as usercustomerid.
                    winClient.AddParameters($"securityToken={FLGSecurity.AES_Encrypt("CORVANE" & customerPasswordGuid)}", $"name={endUserCustomer.CustomerName}", $"contactemail={endUserCustomer.Email}", $"mainemail={blankCustomer.Email}", $"usercustomerid={endUserCustomer.WLCustomerID}", $"isbrokerpaf={If(isBrokerPAF, "Y", "N")}", $"istest={If(isTestMode, "Y", "N")}")
                    results = winClient.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_REMOTEPAFREGISTRATION, winClient.GetParameters(), False)
                End Using
            Else
                Using parentWizard As FormPAFAlert2 = New FormPAFAlert2()
                    ' Non-broker customers go through the customer dialog, which returns a link,
                    ' an error text or cancel.
                    results = parentWizard.NewPAFCustomers(parent, blankCustomer, endUserCustomer, isUserFound, False, isTestMode)
                End Using
            End If
        End If

        ' cancel ends quietly; any other text without tempLogin.xhtml is shown as an error.
        If String.IsNullOrWhiteSpace(results) Then
            MsgBox(LT("Invalid return from server"), MsgBoxStyle.Exclamation, LT("iAddress"))
            Return
        ElseIf results = "cancel" Then
            ' do nothing, just exit
        ElseIf True <> results.Contains("tempLogin.xhtml") Then
            ' if the return text does not contain tempLogin.xhtml then this is an error.
            MsgBox(results, MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        Else
            LaunchBrowser(results)
        End If
    End Sub

    ' This function will open the edit form for the current PAF version for US.
    Public Sub ManagePAFCustomers(ByRef parent As Form)
        ' Opens the PAF management dashboard. It uses the same server check and token as
        ' CreateNewPAFCustomer, with dashboard=Y on the login lookup. An unknown user registers as
        ' a broker first, and the returned text is opened only when it contains tempLogin.xhtml.
        Dim customerID As String
        Dim customerPasswordGuid As String
        Dim blankCustomer As Customer = New Customer(0)

        Using winClient As WebClientEx = New WebClientEx()
            customerPasswordGuid = winClient.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_SERVERUPTEST, winClient.GetParameters(), False)
        End Using

        ' all we are doing is checking that the server is up, 
        ' if the server is down then we cannot proceed;
        ' so a false value here stops the flow.
        If String.IsNullOrEmpty(customerPasswordGuid) Then
            MsgBox(LT("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL(), MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        End If

        Using winClient As WebClientEx = New WebClientEx()
            winClient.AddParameters($"securityToken={FLGSecurity.AES_Encrypt("CORVANE" & customerPasswordGuid)}", $"email={blankCustomer.jsonCustomer.email}", "dashboard=Y")
            customerID = winClient.Post(C.SERVER_PAF_URL(), C.SERVLET_PAF_REMOTEVERIFICATIONLOGIN, winClient.GetParameters(), False)
        End Using

        ' if the user does not seem to exist on the remote system then show the result and see what happens...
        If String.IsNullOrEmpty(customerID) Then
            MsgBox(LT("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL(), MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        ElseIf LE("User not found") = customerID Then
            Using parentWizard As FormPAFAlert = New FormPAFAlert()
                ' The dialog's reply replaces customerID and is checked the same way below; an
                ' empty reply ends the routine silently.
                customerID = parentWizard.NewPAFBroker(parent, blankCustomer, True, False)
            End Using
        ElseIf True <> customerID.Contains("tempLogin.xhtml") Then
            ' if the return text does not contain tempLogin.xhtml then this is an error.
            MsgBox(customerID, MsgBoxStyle.Exclamation, LE("iAddress"))
            Return
        End If

        ' if it does contain the login link then we access that login page
        If (Not String.IsNullOrWhiteSpace(customerID)) Then
            If Not customerID.Contains("tempLogin.xhtml") Then
                MsgBox(LT("Invalid return from server:") & Space(1) & customerID, MsgBoxStyle.Exclamation, LE("iAddress"))
                Return
            End If
            LaunchBrowser(customerID)
        End If
    End Sub

End Module
