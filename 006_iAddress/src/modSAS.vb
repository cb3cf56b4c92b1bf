' Finishes an automated job run by writing its trigger file, reporting usage to a remote server
' and packaging the job's outputs. MakeTriggerFile picks the WL or SAS path from the accounting
' fields of JobFlow(index). A failed run opens the support email form, writes a trigger that
' starts with "*" and closes the job on the server. A successful run calls accounting first: an
' empty reply leads to ZipOutput, a geocoding distance summary from GenerateGeocodingDemographics,
' a trigger holding the zip path and a close call, while a non-empty reply is written as the
' trigger and the job is left open. Option Compare Text makes the module's string "=" and "<>"
' tests case-insensitive.
Option Compare Text
Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions

Module modSAS
    ''' <summary>
    ''' Action name sent with every post in this module; the accounting calls and the close-job
    ''' calls differ only in the parameters they send with it.
    ''' </summary>
    Private Const CLOSESASJOB As String = "CloseSASJob"

    ''' <summary>
    ''' Entry point after an automation run. When both doWLAccounting2 and doSASAccounting are set,
    ''' the WL path wins. When both are blank, no trigger file is written at all.
    ''' </summary>
    Sub MakeTriggerFile(ByVal index As Integer, ByRef autoSuccess As Boolean, ByRef cfgFile As String)
        D.FileLog("SAS.log", "in MakeTriggerFile")
        ' Blank and whitespace-only IDs count as unset, so a job with only spaces in
        ' doWLAccounting2 falls through to the SAS check.
        If Not String.IsNullOrWhiteSpace(JobFlow(index).doWLAccounting2) Then
            MakeTriggerFileWL(index, autoSuccess, cfgFile)
        ElseIf Not String.IsNullOrWhiteSpace(JobFlow(index).doSASAccounting) Then
            MakeTriggerFileSAS(index, autoSuccess, cfgFile)
        End If
    End Sub

    ''' <summary>
    ''' autoSuccess and cfgFile are ByRef but only read here. Any existing file at
    ''' JobFlow(index).makeTrigger is always replaced, either by failure text, by the zip path with
    ''' an optional GEO line, or by the accounting reply.
    ''' </summary>
    Sub MakeTriggerFileWL(ByVal index As Integer, ByRef autoSuccess As Boolean, ByRef cfgFile As String)
        ' Failure branch: the job is reported, marked failed in its trigger and closed on the
        ' server, with no accounting call and no zip.
        If Not autoSuccess Then
            Const subject As String = "iAddress Online cfg failure"
            Const toAddress As String = "support@vendor.example"
            Dim wlID = JobFlow(index).doWLAccounting2
            ' The body gathers every warning and fatal message plus the cfg file path so support
            ' can see why the run failed.
            Dim message As String = "CFG file failed automation run." & Environment.NewLine & Environment.NewLine &
                "ID:   " & wlID & Environment.NewLine &
                "Warnings: " & AllWarningMessages() & Environment.NewLine &
                "Fatals:   " & AllFatalMessages() & Environment.NewLine &
                "CFG File: " & cfgFile

            Using myform As New FormEmailSupport2
                Dim activeForm As Form = modFormControl.GetFormMainMenu
                ' LoadSpecific also receives cfgFile, next to the message text that already names
                ' it.
                myform.LoadSpecific(activeForm, False, False, False, False, Le(toAddress), subject, message, True, cfgFile)
            End Using

            ' The leading "*" and the bracketed LastMostImportantMessage make up the whole trigger
            ' body, so whatever reads the trigger sees the failure and its main cause in one line.
            Dim trigText = "*File failed to run properly. [" & LastMostImportantMessage() & "]"
            ' Append is False, so any earlier trigger content is overwritten.
            My.Computer.FileSystem.WriteAllText(JobFlow(index).makeTrigger, trigText, False)
            DoWLCloseJob(JobFlow(index).doWLAccounting2)
            Exit Sub
        End If

        Dim wlAccounting As String = JobFlow(index).doWLAccounting2
        ' The failure branch has already exited, so this guard only matters when the method is
        ' called directly with a blank WL ID.
        If String.IsNullOrWhiteSpace(wlAccounting) Then Exit Sub

        Dim trigger = ""
        ' Accounting is requested only when correction, US sorting or geocoding ran. When
        ' geocoding and one of the others both apply, the server is called twice and the second
        ' reply is the one kept. When none apply, trigger stays empty and the zip path is written.
        If autoSuccess Then
            If JobFlow(index).caCorrectionOption.DoCorrection Or JobFlow(index).USSortOptions.DoSort Then trigger = DoWLAccounting(wlAccounting, IMPFile.recordcount)
            If JobFlow(index).geocodingOption.geoDoGeocode Then trigger = DoWLAccounting(wlAccounting, IMPFile.recordcount)
        End If
        ' The old trigger is removed before zipping and geocoding, so nothing is left at that path
        ' while the output is being built.
        If IO.File.Exists(JobFlow(index).makeTrigger) Then
            IO.File.Delete(JobFlow(index).makeTrigger)
        End If

        ' An empty accounting reply is the only case that leads to packaging and closing the job.
        If trigger = "" Then
            Dim buff As String = ZipOutput(index, JobFlow(index).makeTrigger)
            Dim geo = GenerateGeocodingDemographics(StripFileName(JobFlow(index).makeTrigger))
            ' The GEO line is added only when the demographic file was produced, with a CRLF
            ' before it so it becomes the trigger's second line.
            Dim geoString = If(String.IsNullOrWhiteSpace(geo), String.Empty, vbCrLf & "GEO=" & geo)

            ' WriteAllText adds no line ending, so the trigger is the zip path, optionally
            ' followed by one GEO line.
            My.Computer.FileSystem.WriteAllText(JobFlow(index).makeTrigger, buff & geoString, False)
            DoWLCloseJob(wlAccounting)
        Else
            ' A non-empty reply from the server becomes the trigger body as it is, and
            ' DoWLCloseJob is not called on this path.
            My.Computer.FileSystem.WriteAllText(JobFlow(index).makeTrigger, trigger, False)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors MakeTriggerFileWL for SAS IDs, but uses the legacy FileOpen/PrintLine API, so every
    ''' line written ends with a line break, and it checks caSortOptions.doSortation where the WL
    ''' path checks USSortOptions.DoSort.
    ''' </summary>
    Sub MakeTriggerFileSAS(ByVal index As Integer, ByRef autoSuccess As Boolean, ByRef cfgFile As String)
        If Not autoSuccess Then
            Const subject As String = "iAddress On Demand cfg failure"
            Const toAddress As String = "support@vendor.example"
            Dim message As String = "CFG file failed automation run." & Environment.NewLine & Environment.NewLine &
                "SAS ID:   " & JobFlow(index).doSASAccounting & Environment.NewLine &
                "Warnings: " & AllWarningMessages() & Environment.NewLine &
                "Fatals:   " & AllFatalMessages() & Environment.NewLine &
                "CFG File: " & cfgFile

            Using myform As New FormEmailSupport2
                Dim activeForm As Form = modFormControl.GetFormMainMenu
                myform.LoadSpecific(activeForm, False, False, False, False, Le(toAddress), subject, message, True, cfgFile)
            End Using

            Dim trigText = "*File failed to run properly. [" & LastMostImportantMessage() & "]"
            ' FreeFile returns an unused legacy file number. It is kept in a String here and
            ' converted back with CInt for each file call.
            Dim FNum As String = FreeFile()
            ' OpenMode.Output creates the file or truncates it, so only the failure line remains.
            FileOpen(CInt(FNum), JobFlow(index).makeTrigger, OpenMode.Output)
            PrintLine(CInt(FNum), trigText)
            FileClose(CInt(FNum))
            ' The SAS job is closed even though the run failed, which matches the WL failure path.
            DoSASCloseJob(JobFlow(index).doSASAccounting)
            Exit Sub
        End If

        With JobFlow(index)
            Dim sasStuff As String = .doSASAccounting
            ' With Option Compare Text this is a plain empty-string test. Unlike the WL path, a
            ' whitespace-only ID passes this check and goes on to accounting.
            If sasStuff = "" Then
                Exit Sub
            End If
            Dim trigger = ""
            If autoSuccess Then
                ' Product ID 38 is sent for correction or sortation and 59 for geocoding. When
                ' both apply, the geocoding call runs last, so its reply decides whether the job
                ' is packaged.
                If .caCorrectionOption.DoCorrection Or .caSortOptions.doSortation Then trigger = DoSASAccounting(sasStuff, IMPFile.recordcount, 38)
                If .geocodingOption.geoDoGeocode Then trigger = DoSASAccounting(sasStuff, IMPFile.recordcount, 59)
            End If
            If IO.File.Exists(.makeTrigger) Then
                IO.File.Delete(.makeTrigger)
            End If
            Dim FNum As String
            If trigger = "" Then
                ' ZipOutput builds the zip next to the trigger and returns its path, which becomes
                ' the trigger's first line.
                Dim outputFiles = ZipOutput(index, .makeTrigger)
                Dim geo = GenerateGeocodingDemographics(StripFileName(.makeTrigger)) 'this returns the name of the two column demographic file
                FNum = FreeFile()
                FileOpen(CInt(FNum), .makeTrigger, OpenMode.Output)
                PrintLine(CInt(FNum), outputFiles)
                ' The GEO line is only written when GenerateGeocodingDemographics returned a file
                ' name. It returns "" when the query found no rows or hit an error.
                If geo <> "" Then
                    PrintLine(CInt(FNum), "GEO=" & geo)
                End If
                FileClose(CInt(FNum))
                ' The job is closed only after the trigger has been fully written and its file
                ' closed.
                DoSASCloseJob(sasStuff)
            Else
                FNum = FreeFile()
                FileOpen(CInt(FNum), .makeTrigger, OpenMode.Output)
                ' The server's reply is written instead of the zip path, and the job stays open.
                PrintLine(CInt(FNum), trigger)
                FileClose(CInt(FNum))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Zips the files in actualFiles into a new uniquely named .zip in the work path and returns
    ''' its path. Each entry is named after the file-name part of the zipNames entry with the same
    ''' index. Mismatched counts return "" before any zip is created. For example, two actual files
    ''' with one zip name give 2 &lt;&gt; 1, so nothing is written. Files that no longer exist are
    ''' skipped, so the zip can hold fewer entries than the lists, or none.
    ''' </summary>
    Function ZipFiles(ByRef actualFiles As ArrayList, ByRef zipNames As ArrayList) As String
        If actualFiles.Count <> zipNames.Count Then Return ""
        Dim zipName = GenerateUniqueFileName(GetWorkPath(String.Empty), ".zip")
        Using zipStream = ZipFile.Open(zipName, ZipArchiveMode.Create)
            For i = 0 To actualFiles.Count - 1
                ' Entries are matched by index, so zipNames(i) must describe actualFiles(i).
                If File.Exists(actualFiles(i).ToString) Then
                    zipStream.CreateEntryFromFile(actualFiles(i).ToString, Path.GetFileName(zipNames(i).ToString), CompressionLevel.Optimal)
                End If
            Next i
        End Using
        Return zipName
    End Function

    ''' <summary>
    ''' Collects every output file the job's options point at into one zip whose path is the trigger
    ''' path passed through StripExtension with ".zip" appended, and returns that path. Each
    ''' optional file is added only when its path is non-blank and the file exists, so options that
    ''' were never run add nothing.
    ''' </summary>
    Private Function ZipOutput(ByVal index As Integer, ByRef triggerFile As String) As String
        Dim zipName As String = StripExtension(triggerFile) & ".zip"
        ' ZipFile.Open in Create mode fails when the target already exists, so a zip left from an
        ' earlier run of the same trigger is deleted first.
        If IO.File.Exists(zipName) Then IO.File.Delete(zipName)
        Using zipStream = ZipFile.Open(zipName, ZipArchiveMode.Create)
            ' The log file keeps its own file name inside the zip. All later entries go through
            ' FriendlyFileName.
            If IO.File.Exists(iAddSettings.logfile) Then zipStream.CreateEntryFromFile(iAddSettings.logfile, Path.GetFileName(iAddSettings.logfile), CompressionLevel.Fastest)

            'US Options
            With JobFlow(index).USSortOptions 'USIni.exp
                ' The blank check comes first so File.Exists is never asked about an empty or
                ' whitespace path. The same pattern is repeated for every entry below.
                If (Not String.IsNullOrWhiteSpace(.USExportFileName)) AndAlso File.Exists(.USExportFileName) Then _
                    zipStream.CreateEntryFromFile(.USExportFileName, FriendlyFileName(Path.GetFileName(.USExportFileName)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).printReportsOptionUS
                If (Not String.IsNullOrWhiteSpace(.PeriodicalReportSave)) AndAlso File.Exists(.PeriodicalReportSave) Then _
                    zipStream.CreateEntryFromFile(.PeriodicalReportSave, FriendlyFileName(Path.GetFileName(.PeriodicalReportSave)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.PostageStatementSave)) AndAlso File.Exists(.PostageStatementSave) Then _
                    zipStream.CreateEntryFromFile(.PostageStatementSave, FriendlyFileName(Path.GetFileName(.PostageStatementSave)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.ProductionReportSave)) AndAlso File.Exists(.ProductionReportSave) Then _
                    zipStream.CreateEntryFromFile(.ProductionReportSave, FriendlyFileName(Path.GetFileName(.ProductionReportSave)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.QualificationReportSave)) AndAlso File.Exists(.QualificationReportSave) Then _
                    zipStream.CreateEntryFromFile(.QualificationReportSave, FriendlyFileName(Path.GetFileName(.QualificationReportSave)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.ManifestReportSave)) AndAlso File.Exists(.ManifestReportSave) Then _
                    zipStream.CreateEntryFromFile(.ManifestReportSave, FriendlyFileName(Path.GetFileName(.ManifestReportSave)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.Cass3553ReportSave)) AndAlso File.Exists(.Cass3553ReportSave) Then _
                    zipStream.CreateEntryFromFile(.Cass3553ReportSave, FriendlyFileName(Path.GetFileName(.Cass3553ReportSave)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).printLabelsOptionUS
                If (Not String.IsNullOrWhiteSpace(.PalletPlacardPDF)) AndAlso File.Exists(.PalletPlacardPDF) Then _
                    zipStream.CreateEntryFromFile(.PalletPlacardPDF, FriendlyFileName(Path.GetFileName(.PalletPlacardPDF)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).caSortOptions 'CAIni.exp
                If (Not String.IsNullOrWhiteSpace(.mailingPlanFile)) AndAlso File.Exists(.mailingPlanFile) Then _
                    zipStream.CreateEntryFromFile(.mailingPlanFile, FriendlyFileName(Path.GetFileName(.mailingPlanFile)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).caSortOptions.PrintReportsOptionCA 'Canada
                If (Not String.IsNullOrWhiteSpace(.saveCorrectedReport)) AndAlso File.Exists(.saveCorrectedReport) Then _
                    zipStream.CreateEntryFromFile(.saveCorrectedReport, FriendlyFileName(Path.GetFileName(.saveCorrectedReport)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveReportContainer)) AndAlso File.Exists(.saveReportContainer) Then _
                    zipStream.CreateEntryFromFile(.saveReportContainer, FriendlyFileName(Path.GetFileName(.saveReportContainer)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveReportDelivery)) AndAlso File.Exists(.saveReportDelivery) Then _
                    zipStream.CreateEntryFromFile(.saveReportDelivery, FriendlyFileName(Path.GetFileName(.saveReportDelivery)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveReportStatementMailingPDF)) AndAlso File.Exists(.saveReportStatementMailingPDF) Then _
                    zipStream.CreateEntryFromFile(.saveReportStatementMailingPDF, FriendlyFileName(Path.GetFileName(.saveReportStatementMailingPDF)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveReportStatmentMailing)) AndAlso File.Exists(.saveReportStatmentMailing) Then _
                    zipStream.CreateEntryFromFile(.saveReportStatmentMailing, FriendlyFileName(Path.GetFileName(.saveReportStatmentMailing)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveReportValidation)) AndAlso File.Exists(.saveReportValidation) Then _
                    zipStream.CreateEntryFromFile(.saveReportValidation, FriendlyFileName(Path.GetFileName(.saveReportValidation)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveUncorrectableReport)) AndAlso File.Exists(.saveUncorrectableReport) Then _
                    zipStream.CreateEntryFromFile(.saveUncorrectableReport, FriendlyFileName(Path.GetFileName(.saveUncorrectableReport)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveReportValidationPDF)) AndAlso File.Exists(.saveReportValidationPDF) Then _
                    zipStream.CreateEntryFromFile(.saveReportValidationPDF, FriendlyFileName(Path.GetFileName(.saveReportValidationPDF)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).caSortOptions.printLabelsOptionCA 'Canada
                If (Not String.IsNullOrWhiteSpace(.bundleLablesPDF)) AndAlso File.Exists(.bundleLablesPDF) Then _
                    zipStream.CreateEntryFromFile(.bundleLablesPDF, FriendlyFileName(Path.GetFileName(.bundleLablesPDF)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.containerBagPDF)) AndAlso File.Exists(.containerBagPDF) Then _
                    zipStream.CreateEntryFromFile(.containerBagPDF, FriendlyFileName(Path.GetFileName(.containerBagPDF)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.monotainerPalletPDF)) AndAlso File.Exists(.monotainerPalletPDF) Then _
                    zipStream.CreateEntryFromFile(.monotainerPalletPDF, FriendlyFileName(Path.GetFileName(.monotainerPalletPDF)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).moveUpdateOption
                If (Not String.IsNullOrWhiteSpace(.NcoaExportFilename)) AndAlso File.Exists(.NcoaExportFilename) Then _
                    zipStream.CreateEntryFromFile(.NcoaExportFilename, FriendlyFileName(Path.GetFileName(.NcoaExportFilename)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.NcoaPrintTransactionFilename)) AndAlso File.Exists(.NcoaPrintTransactionFilename) Then _
                    zipStream.CreateEntryFromFile(.NcoaPrintTransactionFilename, FriendlyFileName(Path.GetFileName(.NcoaPrintTransactionFilename)), CompressionLevel.Fastest)     'NCOA move updates
            End With

            With JobFlow(index).demographicOption
                If (Not String.IsNullOrWhiteSpace(.demoFileName)) AndAlso File.Exists(.demoFileName) Then _
                    zipStream.CreateEntryFromFile(.demoFileName, FriendlyFileName(Path.GetFileName(.demoFileName)), CompressionLevel.Fastest) 'demographics FileNames
            End With

            ' Email and phone reports are included only when their validation flag is on, even if
            ' a report file from an earlier run still exists at that path.
            If JobFlow(index).emailOption.DoEmailValidation Then
                With JobFlow(index).emailOption  'email address validation
                    If (Not String.IsNullOrWhiteSpace(.ReportFile)) AndAlso File.Exists(.ReportFile) Then _
                        zipStream.CreateEntryFromFile(.ReportFile, FriendlyFileName(Path.GetFileName(.ReportFile)), CompressionLevel.Fastest)
                End With
            End If

            If JobFlow(index).phoneOption.DoPhoneValidation Then
                With JobFlow(index).phoneOption  'phone address validation
                    If (Not String.IsNullOrWhiteSpace(.ReportFile)) AndAlso File.Exists(.ReportFile) Then _
                        zipStream.CreateEntryFromFile(.ReportFile, FriendlyFileName(Path.GetFileName(.ReportFile)), CompressionLevel.Fastest)
                End With
            End If

            With JobFlow(index).dupeOption
                If (Not String.IsNullOrWhiteSpace(.commonReportFilename)) AndAlso File.Exists(.commonReportFilename) Then _
                    zipStream.CreateEntryFromFile(.commonReportFilename, FriendlyFileName(Path.GetFileName(.commonReportFilename)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.dupeReportFilename)) AndAlso File.Exists(.dupeReportFilename) Then _
                    zipStream.CreateEntryFromFile(.dupeReportFilename, FriendlyFileName(Path.GetFileName(.dupeReportFilename)), CompressionLevel.Fastest)
            End With

            With JobFlow(index).automationExportOption 'All Automation Export options
                ' Every regular, dupe and common automation export file that still exists on disk
                ' is added. Empty export lists add nothing.
                For i = 0 To .RegularExport.Count - 1
                    If (Not String.IsNullOrWhiteSpace(.RegularExport(i).exportFile)) AndAlso File.Exists(.RegularExport(i).exportFile) Then _
                        zipStream.CreateEntryFromFile(.RegularExport(i).exportFile, FriendlyFileName(Path.GetFileName(.RegularExport(i).exportFile)), CompressionLevel.Fastest)
                Next
                For i = 0 To .DupeExport.Count - 1
                    If (Not String.IsNullOrWhiteSpace(.DupeExport(i).exportFile)) AndAlso File.Exists(.DupeExport(i).exportFile) Then _
                        zipStream.CreateEntryFromFile(.DupeExport(i).exportFile, FriendlyFileName(Path.GetFileName(.DupeExport(i).exportFile)), CompressionLevel.Fastest)
                Next
                For i = 0 To .CommonExport.Count - 1
                    If (Not String.IsNullOrWhiteSpace(.CommonExport(i).exportFile)) AndAlso File.Exists(.CommonExport(i).exportFile) Then _
                        zipStream.CreateEntryFromFile(.CommonExport(i).exportFile, FriendlyFileName(Path.GetFileName(.CommonExport(i).exportFile)), CompressionLevel.Fastest)
                Next
            End With

            With JobFlow(index)
                If (Not String.IsNullOrWhiteSpace(.pctExportPath)) AndAlso File.Exists(.pctExportPath) Then _
                    zipStream.CreateEntryFromFile(.pctExportPath, FriendlyFileName(Path.GetFileName(.pctExportPath)), CompressionLevel.Fastest)        'Coding Accuracy exp file
                If (Not String.IsNullOrWhiteSpace(.pctReportPath)) AndAlso File.Exists(.pctReportPath) Then _
                    zipStream.CreateEntryFromFile(.pctReportPath, FriendlyFileName(Path.GetFileName(.pctReportPath)), CompressionLevel.Fastest)       'Coding Accuracy rpt file

                If (Not String.IsNullOrWhiteSpace(.saveFileCorrect)) AndAlso File.Exists(.saveFileCorrect) Then _
                    zipStream.CreateEntryFromFile(.saveFileCorrect, FriendlyFileName(Path.GetFileName(.saveFileCorrect)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.saveFileSort)) AndAlso File.Exists(.saveFileSort) Then _
                    zipStream.CreateEntryFromFile(.saveFileSort, FriendlyFileName(Path.GetFileName(.saveFileSort)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.USExportRPTFile)) AndAlso File.Exists(.USExportRPTFile) Then _
                    zipStream.CreateEntryFromFile(.USExportRPTFile, FriendlyFileName(Path.GetFileName(.USExportRPTFile)), CompressionLevel.Fastest)
                If (Not String.IsNullOrWhiteSpace(.reportFile)) AndAlso File.Exists(.reportFile) Then _
                    zipStream.CreateEntryFromFile(.reportFile, FriendlyFileName(Path.GetFileName(.reportFile)), CompressionLevel.Fastest)
                ' The mdo path is checked and added like the other single files.
                If (Not String.IsNullOrWhiteSpace(.mdo.Path)) AndAlso File.Exists(.mdo.Path) Then _
                    zipStream.CreateEntryFromFile(.mdo.Path, FriendlyFileName(Path.GetFileName(.mdo.Path)), CompressionLevel.Fastest)
            End With
        End Using
        Return zipName
    End Function

    ''' <summary>
    ''' Replaces a leading numeric prefix of the form digits-digits-14 digits, or digits-14 digits,
    ''' with IMPFile.JOBNAME and keeps the rest of the name. With JOBNAME "JobA",
    ''' "12-345-11112222333344_rpt.txt" becomes "JobA_rpt.txt" through the first pattern, and
    ''' "7-11112222333344.csv" becomes "JobA.csv" through the second. A name without such a prefix
    ''' comes back unchanged.
    ''' </summary>
    Private Function FriendlyFileName(ByRef filename_in As String) As String
        Dim reg As Match = Regex.Match(filename_in, "^\d+-\d+-\d{14}(.*)")
        Dim reg2 = Regex.Match(filename_in, "^\d+-\d{14}(.*)")
        ' The three-part pattern is tried first. A name such as "12-345-…" cannot match the
        ' two-part form anyway, because its second group is not 14 digits followed directly by the
        ' rest.
        If reg.Success Then
            Return IMPFile.JOBNAME & reg.Groups(1).Value
        ElseIf reg2.Success Then
            Return IMPFile.JOBNAME & reg2.Groups(1).Value
        End If
        Return filename_in
    End Function

    ''' <summary>
    ''' Counts addlist rows by rounded FLG_DISTANCE and writes "distance,count" lines to a new
    ''' "_demGeo.txt" file named from filepath. It returns that file's path, or "" when there were
    ''' no rows. For example, distances 0.4, 1.2 and 1.4 group into "0,1" and "1,2".
    ''' </summary>
    Private Function GenerateGeocodingDemographics(ByRef filepath As String) As String
        ' Any error jumps straight to the cleanup at L0. The function then returns whatever
        ' demOFile held at that point: "" before the file name is generated, or the name once it
        ' has been set.
        On Error GoTo L0
        Dim sSQL As String
        Dim rs As ADODB.Recordset = Nothing
        Dim FNum As Integer
        Dim demoString As String = Nothing
        demoString = ""
        Dim demOFile As String = ""

        sSQL = "select round(FLG_DISTANCE) as roundDistance, count(*) as total " &
            "from addlist group by round(FLG_DISTANCE) " &
            "order by round(FLG_DISTANCE)"

        ' The query runs against the job's temporary database through IMPFile.DbTemp.
        rs = IMPFile.DbTemp.OpenRecordSet(sSQL)
        While Not rs.EOF
            ' Each row adds one line ending in vbLf. PrintLine later adds its own line ending
            ' after the final vbLf.
            demoString += FVSADODB(rs.Fields(0)) & "," & FVSADODB(rs.Fields(1)) & vbLf
            rs.MoveNext()
        End While
        ' No rows means no file is created, and callers then leave out the GEO line.
        If demoString <> "" Then
            'write the geocoding demographic file
            demOFile = GenerateUniqueFileName(filepath, "_demGeo.txt")
            FNum = FreeFile()
            FileOpen(FNum, demOFile, OpenMode.Output)
            PrintLine(FNum, demoString)
            FileClose(FNum)
        End If
L0:
        ' rs is Nothing when the error happened before the recordset was opened, so Close is only
        ' called on an opened recordset.
        If Not rs Is Nothing Then rs.Close()
        rs = Nothing
        Return demOFile
    End Function

    ''' <summary>
    ''' Reports a finished SAS job's record count and product ID to Urls.SASSERVER_URL, sending the
    ''' credentials array from GetUserPasswordScodeArray. It returns the server's reply text, and
    ''' MakeTriggerFileSAS treats an empty reply as the signal to package and close the job.
    ''' </summary>
    Private Function DoSASAccounting(ByRef SASID As String, ByRef recordCount As Long, ByRef productID As Short) As String
        Dim result = ""
        Using w As New WebClientEx()
            w.AddParameters(GetUserPasswordScodeArray, {"SASID=" & SASID, "data=" & recordCount, "productID=" & CInt(productID)})
            result = w.Post(Urls.SASSERVER_URL, CLOSESASJOB, w.GetParameters, True, Nothing, Nothing)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' WL counterpart of DoSASAccounting. It sends the WL ID and record count, with no product ID,
    ''' to C.SERVER_SASWL_URL.
    ''' </summary>
    Private Function DoWLAccounting(ByVal wlLoginId As String, ByVal recordCount As Long) As String
        Dim result = ""
        Using w As New WebClientEx()
            w.AddParameters(GetUserPasswordScodeArray, {"WLID=" & wlLoginId, "data=" & recordCount})
            result = w.Post(C.SERVER_SASWL_URL, CLOSESASJOB, w.GetParameters, True, Nothing, Nothing)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Sends only the SAS ID under the same action name, which is what separates this close call
    ''' from an accounting call.
    ''' </summary>
    Private Function DoSASCloseJob(ByRef SASID As String) As String
        Dim result = ""
        Using w As New WebClientEx()
            w.AddParameters(GetUserPasswordScodeArray, {"SASID=" & SASID})
            result = w.Post(Urls.SASSERVER_URL, CLOSESASJOB, w.GetParameters, True, Nothing, Nothing)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Sends only the WL ID to C.SERVER_SASWL_URL. Callers ignore the returned reply.
    ''' </summary>
    Private Function DoWLCloseJob(ByRef wlLoginID As String) As String
        Dim result = ""
        Using w As New WebClientEx()
            w.AddParameters(GetUserPasswordScodeArray, {"WLID=" & wlLoginID})
            result = w.Post(C.SERVER_SASWL_URL, CLOSESASJOB, w.GetParameters, True, Nothing, Nothing)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Writes a key=value configuration file for a WL quick job into the work path under a unique
    ''' ".cfg" name and returns that path. The output has a job header, customer fields, a NUMFILES
    ''' count followed by one block per input file, and then the NCOA flags. The file is
    ''' ASCII-encoded, so characters outside ASCII in names or addresses are written as "?".
    ''' </summary>
    Function WriteWLQuickConfigFile(ByRef jobInfo As JobInformationDB) As String
        Dim fileName = GenerateUniqueFileName(GetWorkPath(String.Empty), ".cfg")
        Dim outputStream As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(fileName, False, System.Text.Encoding.ASCII)
        outputStream.WriteLine("JOB_NAME=" & jobInfo.JOBNAME)
        ' The mailing date is always written as four-digit year, month and day separated by
        ' hyphens, independent of culture.
        outputStream.WriteLine("STANDARD_MAILING_DATE=" & jobInfo.mailingDate.ToString("yyyy-MM-dd"))

        outputStream.WriteLine("#Customer Options")
        outputStream.WriteLine("CUSTOMERNAME=" & jobInfo.company.CustomerName)
        outputStream.WriteLine("CUSTOMERNUMBER=" & jobInfo.company.WLCustomerID)
        outputStream.WriteLine("CUSTOMER_CONTRACT_NUMBER=" & jobInfo.company.ContractCPCNumber)
        outputStream.WriteLine("CUSTOMER_ADDRESS=" & jobInfo.company.Address)
        outputStream.WriteLine("CUSTOMER_CITY=" & jobInfo.company.City)
        outputStream.WriteLine("CUSTOMER_PROV_STATE=" & jobInfo.company.ProvState)
        outputStream.WriteLine("CUSTOMER_PC_ZIP=" & jobInfo.company.PCZip)
        outputStream.WriteLine("CUSTOMER_COUNTRY=" & jobInfo.company.Country)
        ' A missing USMailerID gives an empty value instead of failing on the MailerID access.
        outputStream.WriteLine("CUSTOMER_USPS_MAILERID=" & If(IsNothing(jobInfo.company.USMailerID), "", jobInfo.company.USMailerID.MailerID))
        outputStream.WriteLine("CUSTOMER_TOUSID=" & jobInfo.company.TOUSID)

        ' Blocks are numbered from 0, so two input files write NUMFILES=2 followed by FILE=0 and
        ' FILE=1 blocks.
        outputStream.WriteLine("NUMFILES=" & jobInfo.inputFileOptions.Length)
        For i = 0 To jobInfo.inputFileOptions.Length - 1
            Dim options As InputFileOptions = jobInfo.inputFileOptions(i)

            outputStream.WriteLine("FILE=" & i.ToString)
            outputStream.WriteLine("INPUT_FILE=" & options.InputFile)
            outputStream.WriteLine("DONT_EXPAND_FIELDS=" & BooleanToYesNo(options.dontExpandFields))
            outputStream.WriteLine("CURRENTABLENAME=" & options.currentTableName)

            outputStream.WriteLine("# Field options")
            outputStream.WriteLine("IS_HEADER_ROW=" & BooleanToYesNo(options.isHeaderRow))
            outputStream.WriteLine("ADD_COLUMN=" & options.add1Column)
            outputStream.WriteLine("ADD2_COLUMN=" & options.add2Column)

            ' Exactly one city/province layout is written. A combined city-province column comes
            ' with a separate postal code column, a column holding all three comes alone, and
            ' otherwise city, province and postal code each get their own column.
            If (options.IsOneFieldCityProv) Then
                outputStream.WriteLine("CITY_PROV_COLUMN=" & options.cityProvinceColumn)
                outputStream.WriteLine("PC_COLUMN=" & options.postalCodeColumn)
            ElseIf (options.IsOneFieldCityProvPC) Then
                outputStream.WriteLine("CITY_PROV_PC_COLUMN=" & options.cityProvincePcColumn)
            Else
                outputStream.WriteLine("CITY_COLUMN=" & options.cityColumn)
                outputStream.WriteLine("PROV_COLUMN=" & options.provinceColumn)
                outputStream.WriteLine("PC_COLUMN=" & options.postalCodeColumn)
            End If

            outputStream.WriteLine("FNAME_COLUMN=" & options.fNameColumn)
            outputStream.WriteLine("LNAME_COLUMN=" & options.lNameColumn)
            outputStream.WriteLine("NAME1_COLUMN=" & options.name1Column)
            outputStream.WriteLine("NAME2_COLUMN=" & options.name2Column)
            outputStream.WriteLine("NAME3_COLUMN=" & options.name3Column)
            outputStream.WriteLine("LANG_COLUMN=" & options.languageColumn)
            ' The report language is always 1, whatever the language column holds.
            outputStream.WriteLine("REPORT_LANGUAGE=1")
            ' The piped field list is written after "#", the same prefix used for the section
            ' marker lines.
            outputStream.WriteLine("# FIELDS=" & options.allInputFieldsPiped)
            outputStream.WriteLine("#End Of FILE " & i.ToString)
            options = Nothing
        Next i

        'NCOA OPTIONS
        outputStream.WriteLine("NCOA_DO_NCOA=" & BooleanToYesNo(jobInfo.hasNCOA))
        ' NCOA_DNM_ONLY takes its value from hasCMA, not from a field with a matching name.
        outputStream.WriteLine("NCOA_DNM_ONLY=" & BooleanToYesNo(jobInfo.hasCMA))
        outputStream.WriteLine("NCOA_CDL_ONLY=" & BooleanToYesNo(jobInfo.hasCDL))

        ' The writer must be closed before the path is returned so the content is flushed to disk.
        outputStream.Close()

        Return fileName
    End Function

    ''' <summary>
    ''' StateAfterValidation maps to "NCOA" or "Correction" depending on hasNCOA, and StateAfterSort maps to "Sort".
    ''' Every other state, including none, gives "Start". hasNCOA only matters in the StateAfterValidation case.
    ''' </summary>
    Function FindWLState(ByRef hasNCOA As Boolean) As String
        ' Only IMPFile.LastState at call time decides the result, and hasNCOA is the sole input
        ' passed in.
        If IMPFile.LastState = modSetProgramState.StateAfterValidation Then
            If hasNCOA Then
                Return "NCOA"
            End If

            Return "Correction"
        End If

        If IMPFile.LastState = modSetProgramState.StateAfterSort Then
            Return "Sort"
        End If
        Return "Start"
    End Function

End Module
