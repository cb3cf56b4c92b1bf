' Turns the settings stored for one automation job in JobFlow(index) into calls that run NCOA
' move-update processing, export its results, and save or print its reports; it also drives an
' AddressMiner run and gathers a job's output filenames. Each Auto_part routine reads the job's
' moveUpdateOption and packs boolean choices into a numeric flag word. It then assigns shared
' modNCOA settings and hands everything to a setup, export or report routine, passing that
' routine's result back to its caller. Start and end log lines show index + 1, so job numbers in
' the log count from 1. Option Compare Text makes every string comparison here case-insensitive,
' including the checks against "".
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports iAddress.modNCOA
Imports System.Net.Http

Partial Module modAutomate

#Region "Part Functions"
    ''' <summary>
    ''' Runs the US variant of NCOA for one job and returns the string from
    ''' AutoSetupNcoaUSProcessing. There is no Catch, so an exception still reaches the caller, but
    ''' the Finally block writes the end-time log line first.
    ''' </summary>
    Public Function Auto_part_ncoaUSProcess(ByRef index As Integer) As String
        ''''
        'ncoa constant options
        'vbNcoaFieldsUncombined = 1
        'vbNcoaReportDateTime = 2
        'vbNcoaRunCassFirst = 4
        'vbNcoaMatchBusiness = 8
        'vbNcoaMatchFamily = 16
        'vbNcoaMatchIndividual = 32

        Const vbNcoaFieldsUncombined As Short = 1
        Const vbNcoaReportDateTime As Short = 2
        Const vbNcoaRunCassFirst As Short = 4
        Const vbNcoaMatchBusiness As Short = 8
        Const vbNcoaMatchFamily As Short = 16
        Const vbNcoaMatchIndividual As Short = 32


        Try
            LogIt(Lt("Job") & " " & (index + 1) & Lt(" - NCOA started at:") & Today & " " & TimeOfDay, 2)

            Dim ncoaOptions As NcoaNameInfo
            ncoaOptions.ncoaFirstName = JobFlow(index).moveUpdateOption.NcoaFirstName
            ncoaOptions.ncoaMiddleName = JobFlow(index).moveUpdateOption.NcoaMiddleName
            ncoaOptions.ncoaLastName = JobFlow(index).moveUpdateOption.NcoaLastName
            ncoaOptions.ncoaNameSuffix = JobFlow(index).moveUpdateOption.NcoaNameSuffix
            ncoaOptions.ncoaCompanyName = JobFlow(index).moveUpdateOption.NcoaCompanyName
            ncoaOptions.ncoaCombinedName = JobFlow(index).moveUpdateOption.NcoaCombinedText
            ' These shared module-level flags are assigned before the setup call. They keep their
            ' values after this job until some routine assigns them again.
            modNCOA.autoApplyMatches = JobFlow(index).moveUpdateOption.NcoaApplyMatches
            modNCOA.autoPurgeNixies = JobFlow(index).moveUpdateOption.NcoaPurgeNixies

            ' Each constant is a distinct power of two, so adding them equals a bitwise OR. For
            ' example, uncombined fields, CASS first and individual matching give 1 + 4 + 32 = 37.
            ' Each If adds its bit at most once, so the total stays within 0 to 63.
            Dim ncoaFieldToMatchOn As Short = 0

            ' The bit is set when the fields are not combined, which is the inverse of the stored
            ' option.
            If JobFlow(index).moveUpdateOption.NcoaFieldsCombined = False Then ncoaFieldToMatchOn += vbNcoaFieldsUncombined
            If JobFlow(index).moveUpdateOption.NcoaReportDateTime = True Then ncoaFieldToMatchOn += vbNcoaReportDateTime
            If JobFlow(index).moveUpdateOption.NcoaRunCassFirst = True Then ncoaFieldToMatchOn += vbNcoaRunCassFirst
            If JobFlow(index).moveUpdateOption.NcoaMatchBusiness = True Then ncoaFieldToMatchOn += vbNcoaMatchBusiness
            If JobFlow(index).moveUpdateOption.NcoaMatchFamily = True Then ncoaFieldToMatchOn += vbNcoaMatchFamily
            If JobFlow(index).moveUpdateOption.NcoaMatchIndividual = True Then ncoaFieldToMatchOn += vbNcoaMatchIndividual

            ' The With block only supplies the origin ZIP; the other arguments come straight from
            ' moveUpdateOption and the job itself.
            With JobFlow(index).USSortOptions

                Auto_part_ncoaUSProcess = AutoSetupNcoaUSProcessing(ncoaOptions, ncoaFieldToMatchOn, .OrigZip, JobFlow(index).moveUpdateOption.NcoaUSCustomerName, JobFlow(index).moveUpdateOption.NcoaUSPAFID, JobFlow(index).doSASAccounting)
            End With
        Finally
            LogIt(Lt("Job") & " " & (index + 1) & Lt(" - NCOA ended at:") & Today & " " & TimeOfDay, 2)
        End Try
    End Function
    ''' <summary>
    ''' Runs NCOA with CMA and CDL options for one job and returns the Integer result of
    ''' AutoSetupNcoaProcessing; isTest is passed through unchanged. The end-time log line is
    ''' written in Finally even when an exception escapes.
    ''' </summary>
    Public Function Auto_part_ncoaProcess(ByRef index As Integer, ByRef isTest As String) As Integer
        Dim ncoaAcctID As String = String.Empty
        Dim createAccount As String = String.Empty
        Try
            LogIt(Lt("Job") & " " & (index + 1) & Lt(" - NCOA started at:") & Today & " " & TimeOfDay, 2)

            ' Only one accounting value is passed on. A non-empty doSASAccounting goes into
            ' createAccount and ncoaAcctID stays empty; otherwise a non-blank
            ' ImpFile.wlAccountingID2 becomes ncoaAcctID; otherwise both stay empty. In VB string
            ' comparison Nothing equals "", so a Nothing doSASAccounting falls through to the
            ' second test.
            If JobFlow(index).doSASAccounting <> "" Then
                createAccount = JobFlow(index).doSASAccounting
            ElseIf Not String.IsNullOrWhiteSpace(ImpFile.wlAccountingID2) Then
                ncoaAcctID = ImpFile.wlAccountingID2
            End If

            Dim ncoaOptions As NcoaNameInfo
            ncoaOptions.ncoaFirstName = JobFlow(index).moveUpdateOption.NcoaFirstName
            ncoaOptions.ncoaMiddleName = JobFlow(index).moveUpdateOption.NcoaMiddleName
            ncoaOptions.ncoaLastName = JobFlow(index).moveUpdateOption.NcoaLastName
            ncoaOptions.ncoaNameSuffix = JobFlow(index).moveUpdateOption.NcoaNameSuffix
            ncoaOptions.ncoaCompanyName = JobFlow(index).moveUpdateOption.NcoaCompanyName
            ncoaOptions.ncoaCombinedName = JobFlow(index).moveUpdateOption.NcoaCombinedText
            modNCOA.autoApplyMatches = JobFlow(index).moveUpdateOption.NcoaApplyMatches
            modNCOA.autoPurgeNixies = JobFlow(index).moveUpdateOption.NcoaPurgeNixies
            modNCOA.autoPurgeCMA = JobFlow(index).moveUpdateOption.NcoaPurgeCMA
            modNCOA.autoPurgeCDL = JobFlow(index).moveUpdateOption.NcoaPurgeCDL
            modNCOA.treatEstateAsNixie = JobFlow(index).moveUpdateOption.NcoaEstatePurge

            ''''
            'ncoa constant options
            'return all = 16
            'fields uncombined = 2
            'run CMA = 4
            'match CMA = 32
            'match CMA limited = 64
            'only CMA records = 128
            'run CDL = 256
            'only CDL records = 512

            Dim ncoaFieldsToMatchOn As Short = 8
            If JobFlow(index).moveUpdateOption.NcoaReturnAll = True Then ncoaFieldsToMatchOn += 16
            If JobFlow(index).moveUpdateOption.NcoaFieldsCombined = False Then ncoaFieldsToMatchOn += 2
            If JobFlow(index).moveUpdateOption.NcoaRunCMA = True Then ncoaFieldsToMatchOn += 4
            ' NcoaCMAMatch is a choice, not a flag: 1 adds 32, 2 adds 64, and any other value adds
            ' neither, so the two bits are never set together.
            If JobFlow(index).moveUpdateOption.NcoaCMAMatch = 1 Then
                ncoaFieldsToMatchOn += 32
            ElseIf JobFlow(index).moveUpdateOption.NcoaCMAMatch = 2 Then
                ncoaFieldsToMatchOn += 64
            End If
            If JobFlow(index).moveUpdateOption.NcoaOnlyCMA = True Then ncoaFieldsToMatchOn += 128
            If JobFlow(index).moveUpdateOption.NcoaRunCDL = True Then ncoaFieldsToMatchOn += 256
            If JobFlow(index).moveUpdateOption.NcoaOnlyCDL = True Then ncoaFieldsToMatchOn += 512
            ' ncoaServerOverride is shared state, assigned here before the setup call.
            ncoaServerOverride = JobFlow(index).moveUpdateOption.NcoaServerOverride

            ''''
            If JobFlow(index).moveUpdateOption.NcoaEndUserTous <> "" Then
                If JobFlow(index).moveUpdateOption.NcoaServiceProviderTous = "" Then
                    JobFlow(index).moveUpdateOption.NcoaServiceProviderTous = JobFlow(index).moveUpdateOption.NcoaEndUserTous
                End If
                ' A test run still counts as doing NCOA, so either flag enables it.
                Dim DoNCOA As Boolean = JobFlow(index).moveUpdateOption.NcoaDoNcoa Or JobFlow(index).moveUpdateOption.NcoaDoNcoaTest
                With JobFlow(index)
                    With .moveUpdateOption
                        Auto_part_ncoaProcess = AutoSetupNcoaProcessing(ncoaOptions, DoNCOA, .NcoaRunCMA, .NcoaRunCDL, ncoaFieldsToMatchOn, JobFlow(index).JOBNAME, .NcoaEndUserCustomer, .NcoaEndUserTous, .NcoaServiceProviderTous, isTest, ncoaAcctID, createAccount)
                    End With
                End With
            Else
                ' Without an end-user TOUS, the values come from Customer objects instead. The
                ' customer named by NcoaEndUserCustomer supplies the name and TOUS passed in the
                ' end-user positions. The Customer built from "0" supplies the TOUS passed in the
                ' service-provider position.
                Dim EndUser As New Customer("0")
                Dim serviceProvider As New Customer(JobFlow(index).moveUpdateOption.NcoaEndUserCustomer)
                Dim DoNCOA As Boolean = JobFlow(index).moveUpdateOption.NcoaDoNcoa Or JobFlow(index).moveUpdateOption.NcoaDoNcoaTest
                With JobFlow(index)
                    With .moveUpdateOption
                        ' The parentheses pass the property values as evaluated copies, so even a
                        ' ByRef parameter cannot write back to serviceProvider.
                        Auto_part_ncoaProcess = AutoSetupNcoaProcessing(ncoaOptions, DoNCOA, .NcoaRunCMA, .NcoaRunCDL, ncoaFieldsToMatchOn, JobFlow(index).JOBNAME, (serviceProvider.CustomerName), (serviceProvider.TOUSID), EndUser.TOUSID, isTest, ncoaAcctID, createAccount)
                    End With
                End With
            End If
        Finally
            LogIt(Lt("Job") & " " & (index + 1) & Lt(" - NCOA ended at:") & Today & " " & TimeOfDay, 2)
        End Try
    End Function
    ''' <summary>
    ''' Fills an NCOA export form from the job's saved export settings without showing it. It then
    ''' hands the form to ExportNCOA together with the export type, target filename and fixed-length
    ''' template, and the Using block disposes the form afterwards. Any exception is turned into
    ''' "Source: Message" and returned as the string result instead of being thrown.
    ''' </summary>
    Public Function Auto_part_ncoaExport(ByRef index As Integer) As String
        Try
            Using dialog As New FormNCOAexport2

                With dialog
                    ' Exactly one radio option is checked for each known NcoaExportToShow value;
                    ' any other value leaves the form's initial states untouched.
                    Select Case JobFlow(index).moveUpdateOption.NcoaExportWhichExport
                        Case NcoaExportToShow.All
                            .optAll.Checked = True
                            .optNixies.Checked = False
                            .optMatches.Checked = False
                        Case NcoaExportToShow.Nixies
                            .optAll.Checked = False
                            .optNixies.Checked = True
                            .optMatches.Checked = False
                        Case NcoaExportToShow.Matches
                            .optAll.Checked = False
                            .optNixies.Checked = False
                            .optMatches.Checked = True
                    End Select
                    ' Each boolean export setting maps to Checked or Unchecked on its check box,
                    ' and the delimiter text is copied as stored.
                    .chkNCOA.CheckState = If(JobFlow(index).moveUpdateOption.NcoaExportNCOAvalues, CheckState.Checked, CheckState.Unchecked)
                    .chkOriginal.CheckState = If(JobFlow(index).moveUpdateOption.NcoaExportORIGvalues, CheckState.Checked, CheckState.Unchecked)
                    .chkCorrect.CheckState = If(JobFlow(index).moveUpdateOption.NcoaExportCORRvalues, CheckState.Checked, CheckState.Unchecked)
                    .chkExportCMA.CheckState = If(JobFlow(index).moveUpdateOption.NcoaExportCMAvalues, CheckState.Checked, CheckState.Unchecked)
                    .chkHeaderRow.CheckState = If(JobFlow(index).moveUpdateOption.NcoaExportHeaderRow, CheckState.Checked, CheckState.Unchecked)
                    .chkQuotes.CheckState = If(JobFlow(index).moveUpdateOption.NcoaExportQuotes, CheckState.Checked, CheckState.Unchecked)
                    .txtDelimiter.Text = JobFlow(index).moveUpdateOption.NcoaExportDelimiter
                    ' The export log line is written before ExportNCOA runs, so it records the
                    ' start time and appears even when the export then fails.
                    LogIt(Lt("Job") & " " & (index + 1) & Lt(" - Exported NCOA table:") & Today & " " & TimeOfDay, 2)
                    Auto_part_ncoaExport = ExportNCOA(dialog, JobFlow(index).moveUpdateOption.NcoaExportType, JobFlow(index).moveUpdateOption.NcoaExportFilename, JobFlow(index).moveUpdateOption.NcoaExportFixedLengthTemplate)

                End With
            End Using
        Catch ex As Exception
            Return ex.Source & Le(": ") & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Saves the US NCOA transaction report and returns the result of LoadNcoaReports, or an empty
    ''' string when the report type is None. Both log lines are written either way, but without a
    ''' Try an exception skips the closing one.
    ''' </summary>
    Public Function Auto_part_ncoaUsReportPrint(ByRef index As Integer) As String
        Auto_part_ncoaUsReportPrint = ""

        'Print the NCOA reports
        LogIt(Lt("Job") & " " & (index + 1) & Lt(" - Saving NCOA Reports:") & Today & " " & TimeOfDay, 2)

        If JobFlow(index).moveUpdateOption.NcoaPrintTransactionReport <> PrintNcoaReportType.None Then

            ' The report arguments are fixed at 2, 2 and 0, and only the filename comes from the
            ' job. The three trailing False values sit in the positions where the other report
            ' call passes testing, CMA and CDL.
            Dim ncoaReportType As Short = 2
            Dim vbPrintOption As Short = 2
            Dim vbPrintDetail As Short = 0
            Auto_part_ncoaUsReportPrint = LoadNcoaReports(ncoaReportType, vbPrintOption, vbPrintDetail, JobFlow(index).moveUpdateOption.NcoaPrintTransactionFilename, Le("US"), False, False, False)


        End If
        LogIt(Lt("Job") & " " & (index + 1) & Lt(" - NCOA Report Processing complete:") & Today & " " & TimeOfDay, 2)
        Return Auto_part_ncoaUsReportPrint
    End Function
    ''' <summary>
    ''' Treats NcoaPrintTransactionReport as two bits: 2 saves the report to
    ''' NcoaPrintTransactionFilename and 1 sends it to a printer. For example, 3 gives 3 And 2 = 2
    ''' and 3 And 1 = 1, so the report is saved first and then printed. A value of 0 does neither,
    ''' and only the log lines are written.
    ''' </summary>
    Public Sub Auto_part_ncoaReportPrint(ByRef index As Integer, ByRef isTesting As Boolean)
        'ncoaTransactionReportNone = 0
        'ncoaTransactionReportSummary = 1
        'ncoaTransactionReportDetail = 2
        'ncoaTransactionReportBoth = 3

        'Print the NCOA reports
        LogIt(Lt("Job") & " " & (index + 1) & Lt(" - Saving NCOA Reports:") & Today & " " & TimeOfDay, 2)

        If (JobFlow(index).moveUpdateOption.NcoaPrintTransactionReport And 2) = 2 Then  'and the detail ncoa reports were checked

            Const vbPrintNcoa7523Cover As Short = 2
            Const vbPrintNcoa7523Summary As Short = 2
            Const vbPrintNcoa7523Detail As Short = 0


            Dim reporttype As Short = vbPrintNcoa7523Summary
            Dim printSetup As Short = vbPrintNcoa7523Cover
            Dim printPages As Short = vbPrintNcoa7523Detail

            ' The CMA and CDL arguments are True when the job either runs that step or restricts
            ' output to it.
            LoadNcoaReports(reporttype, printSetup, printPages,
                            JobFlow(index).moveUpdateOption.NcoaPrintTransactionFilename, "CA", isTesting,
                            JobFlow(index).moveUpdateOption.NcoaRunCMA Or JobFlow(index).moveUpdateOption.NcoaOnlyCMA,
                            JobFlow(index).moveUpdateOption.NcoaRunCDL Or JobFlow(index).moveUpdateOption.NcoaOnlyCDL)
        End If

        LogIt(Lt("Job") & " " & (index + 1) & Lt(" - Printing NCOA Reports:") & Today & " " & TimeOfDay, 2)

        If (JobFlow(index).moveUpdateOption.NcoaPrintTransactionReport And 1) = 1 Then 'If the NcoaPrintTransactionSummary report was selected
            ' The printer is chosen by name and paper bin from the job. Its driver name and port
            ' are read from the resulting settings before the file named by
            ' NcoaPrintTransactionFilename is printed.
            Dim pSetting As PrinterSettings = SetUpPrinter(JobFlow(index).moveUpdateOption.NcoaPrintPrinterName, JobFlow(index).moveUpdateOption.NcoaPrintBinNumber)
            Dim pProperties As PrinterProperties = LoadPrinterProperties(pSetting)
            PrintNcoaReports(2, 0, JobFlow(index).moveUpdateOption.NcoaPrintTransactionFilename, pSetting.PrinterName, pProperties.DriverName, pProperties.Port, 1, isTesting, JobFlow(index).moveUpdateOption.NcoaRunCMA Or JobFlow(index).moveUpdateOption.NcoaOnlyCMA,
                JobFlow(index).moveUpdateOption.NcoaRunCDL Or JobFlow(index).moveUpdateOption.NcoaOnlyCDL)
        End If

        LogIt(Lt("Job") & " " & (index + 1) & Lt(" - NCOA Report Processing complete:") & Today & " " & TimeOfDay, 2)
    End Sub
#End Region
#Region "Helper Functions"
    ''' <summary>
    ''' Wraps a value in an element called Name and ends the line, with the value concatenated as
    ''' given. For example, NewXMLVar("has_header", "Y") returns
    ''' &lt;has_header&gt;Y&lt;/has_header&gt; followed by a newline.
    ''' </summary>
    Function NewXMLVar(ByVal Name As String, ByVal val_Renamed As String) As String
        Return "<" & Name & ">" & val_Renamed & "</" & Name & ">" & System.Environment.NewLine
    End Function
    ''' <summary>
    ''' Builds AddressMiner settings XML from the first job's addressMinerOption, always JobFlow(0),
    ''' and runs it on a fresh ADM object stored on the main menu form.
    ''' </summary>
    Private Sub RunADMAutomation()

        'builds the settings XML we use for AddressMiner

        Dim mystr As String

        mystr = NewXMLVar("input_file", JobFlow(0).addressMinerOption.admInputFile)
        mystr = mystr & NewXMLVar("reject_file", JobFlow(0).addressMinerOption.admRejectFile)
        mystr = mystr & NewXMLVar("fields_pre", CStr(JobFlow(0).addressMinerOption.admFieldsPre))
        mystr = mystr & NewXMLVar("fields_post", CStr(JobFlow(0).addressMinerOption.admFieldsPost))
        ' Booleans are written as Y or N.
        mystr = mystr & NewXMLVar("has_header", IIf(JobFlow(0).addressMinerOption.admHasHeader, "Y", "N"))
        mystr = mystr & NewXMLVar("label_file", IIf(JobFlow(0).addressMinerOption.admLabelFile, "Y", "N"))
        mystr = mystr & NewXMLVar("label_fixed_lines", CStr(JobFlow(0).addressMinerOption.admLabelFixedLines))
        mystr = mystr & NewXMLVar("label_type", JobFlow(0).addressMinerOption.admLabelType)
        ' The assembled child elements become the body of an adm root element, and the leading
        ' newline puts the opening tag on its own line.
        mystr = NewXMLVar("adm", System.Environment.NewLine & mystr)
        mystr = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding='UTF-8'?>" & System.Environment.NewLine & mystr
        ' A new ADM replaces whatever object the main menu form held, so configFile and errorStr
        ' below always come from this run.
        GetFormMainMenu().AddressMiner = New ADM
        ' On success, AddressMinerLoad is set before Run_automation starts with the ADM's
        ' configFile; on failure only errorStr is logged.
        If GetFormMainMenu().AddressMiner.RunXML(mystr) Then
            AddressMinerLoad = True
            Run_automation(GetFormMainMenu().AddressMiner.configFile, False, True)
        Else
            LogIt(GetFormMainMenu().AddressMiner.errorStr, 2, False)
        End If
    End Sub
    ''' <summary>
    ''' Collects the output filenames a job's settings name. Dim x(29) makes 30 elements: slots 0 to
    ''' 28 hold fixed settings and may be empty or Nothing, and slot 29 is never assigned. Non-empty
    ''' export filenames from the three export lists are appended from index 30 on.
    ''' </summary>
    Function GetExportedFilenames(ByVal index As Integer) As String()
        Dim x(29) As String

        x(0) = JobFlow(index).caSortOptions.printLabelsOptionCA.bundleLablesPDF
        x(1) = JobFlow(index).caSortOptions.printLabelsOptionCA.containerBagPDF
        x(2) = JobFlow(index).caSortOptions.printLabelsOptionCA.monotainerPalletPDF
        x(3) = JobFlow(index).moveUpdateOption.NcoaExportFilename
        x(4) = JobFlow(index).saveCompleteJob
        x(5) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveCorrectedReport
        x(6) = JobFlow(index).saveFileCorrect
        x(7) = JobFlow(index).saveFileSort
        x(8) = JobFlow(index).printReportsOptionUS.PeriodicalReportSave
        x(9) = JobFlow(index).printReportsOptionUS.PostageStatementSave
        x(10) = JobFlow(index).printReportsOptionUS.ProductionReportSave
        x(11) = JobFlow(index).printReportsOptionUS.QualificationReportSave
        x(12) = JobFlow(index).printReportsOptionUS.ManifestReportSave
        x(13) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportContainer
        x(14) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportDelivery
        x(15) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportStatementMailingPDF
        x(16) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportStatmentMailing
        x(17) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveReportValidation
        x(18) = JobFlow(index).caSortOptions.PrintReportsOptionCA.saveUncorrectableReport
        x(19) = JobFlow(index).USSortOptions.USExportFileName
        x(20) = JobFlow(index).printLabelsOptionUS.PalletPlacardPDF
        x(21) = JobFlow(index).caSortOptions.mailingPlanFile

        x(22) = JobFlow(index).demographicOption.demoFileName
        ' Without dupe options both dupe report slots are set to an empty string, so the later
        ' slots keep their fixed positions.
        If IsNothing(JobFlow(index).dupeOption) Then
            x(23) = ""
            x(24) = ""
        Else
            x(23) = JobFlow(index).dupeOption.commonReportFilename
            x(24) = JobFlow(index).dupeOption.dupeReportFilename
        End If
        x(25) = JobFlow(index).printReportsOptionUS.Cass3553ReportSave
        x(26) = JobFlow(index).printReportsOptionUS.ValidationReportPDFSave
        x(27) = JobFlow(index).moveUpdateOption.NcoaPrintTransactionFilename
        x(28) = JobFlow(index).automationExportOption.SqlExport.fileName

        ' Each loop appends only non-empty exportFile values, skipping Nothing and empty strings,
        ' in the order regular, common, then dupe.
        For i As Integer = 0 To JobFlow(index).automationExportOption.RegularExport.Count - 1
            If Not String.IsNullOrEmpty(JobFlow(index).automationExportOption.RegularExport(i).exportFile) Then
                ' ReDim Preserve with upper bound x.Length grows the array by one while keeping
                ' its contents. For example, 30 elements become 31 and the new name lands at index
                ' 30.
                ReDim Preserve x(x.Length - 1 + 1)
                x(x.Length - 1) = JobFlow(index).automationExportOption.RegularExport(i).exportFile
            End If
        Next
        For i As Integer = 0 To JobFlow(index).automationExportOption.CommonExport.Count - 1
            If Not String.IsNullOrEmpty(JobFlow(index).automationExportOption.CommonExport(i).exportFile) Then
                ReDim Preserve x(x.Length - 1 + 1)
                x(x.Length - 1) = JobFlow(index).automationExportOption.CommonExport(i).exportFile
            End If
        Next
        For i As Integer = 0 To JobFlow(index).automationExportOption.DupeExport.Count - 1
            If Not String.IsNullOrEmpty(JobFlow(index).automationExportOption.DupeExport(i).exportFile) Then
                ReDim Preserve x(x.Length - 1 + 1)
                x(x.Length - 1) = JobFlow(index).automationExportOption.DupeExport(i).exportFile
            End If
        Next

        Return x
    End Function
#End Region


End Module
