' Drives report output after a sort or address-correction run. PrintCAReports builds one
' PrintFileType, fills in its printer and tray from the options when a printer is named, and hands
' it to the per-report routines. Each routine reads its copy counts and save paths from
' caSortOption.PrintReportsOptionCA, logs a start line, then prints to pft, writes to the named
' file, or both. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text

Module modPrintSave

    ' Subroutine for printing to printer or saving to file from CanadaPost sort
    Public Sub PrintCAReports(ByRef caSortOption As CASortOptions, ByRef CORRECTION As Boolean, ByRef SORT As Boolean)
        ' One print target is shared by every report in this run; when no printer is configured,
        ' it keeps the defaults that PrintFileType gives it.
        Dim PrintFile As New PrintFileType

        If caSortOption.PrintReportsOptionCA.printReportsPrinter <> "" Then
            PrintFile.PrinterName = caSortOption.PrintReportsOptionCA.printReportsPrinter
            PrintFile.VB6Tray = caSortOption.PrintReportsOptionCA.printReportsTray
        End If
        ' Sort reports go out in a fixed order: statement of mailing, then volume summary, then
        ' the bag and bundle container report. Correction reports follow only when CORRECTION is
        ' set.
        If SORT Then
            PrintReports_SOM(PrintFile, caSortOption)
            PrintReports_VolumeSummary(PrintFile, caSortOption)
            PrintReports_Container(PrintFile, caSortOption)
        End If

        If CORRECTION Then
            PrintReports_Correction(PrintFile, caSortOption)
        End If
        PrintFile = Nothing

    End Sub

    Public Sub PrintReports_SOM(ByRef pft As PrintFileType, ByRef caSortOption As CASortOptions)
        Dim saveSTMPDFFileName As String = ""

        ' Print statement of mailing
        If caSortOption.PrintReportsOptionCA.reportStatementMailingCopiesPDF > 0 Or Not String.IsNullOrWhiteSpace(caSortOption.PrintReportsOptionCA.saveReportStatementMailingPDF) Then
            LogIt(Lt("Project ") & ImpFile.JOBNAME & " - " & Lt("Printing Statement of Mailing Report") & ":  ", 2, False)
            Using DB As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                If caSortOption.PrintReportsOptionCA.saveReportStatementMailingPDF <> "" Then
                    saveSTMPDFFileName = caSortOption.PrintReportsOptionCA.saveReportStatementMailingPDF
                    CreateCAStatementOfMailing(DB, saveSTMPDFFileName, currentLanguage = FRENCH)
                End If
            End Using
        End If
        If caSortOption.PrintReportsOptionCA.reportStatmentMailingCopies > 0 Or Not String.IsNullOrWhiteSpace(caSortOption.PrintReportsOptionCA.saveReportStatmentMailing) Then
            If pft IsNot Nothing Then
                LogIt(Lt("Project ") & ImpFile.JOBNAME & Lt(" - Printing Statement of Mailing Report:  "), 2, False)
                If caSortOption.PrintReportsOptionCA.reportStatmentMailingCopies > 0 Then
                    ' NumCopies is set on the shared pft just before printing, so the text print
                    ' makes that many copies. Later reports that use NumCopies overwrite it with
                    ' their own count.
                    pft.NumCopies = caSortOption.PrintReportsOptionCA.reportStatmentMailingCopies
                    DoCASOMTextPrint(pft)
                End If
                If caSortOption.PrintReportsOptionCA.saveReportStatmentMailing <> "" Then
                    With caSortOption.PrintReportsOptionCA
                        DoCASOMTextToFile(.saveReportStatmentMailing)
                    End With
                End If
            End If
        End If
    End Sub
    Public Sub PrintReports_VolumeSummary(ByRef pft As PrintFileType, ByRef caSortOption As CASortOptions)
        Dim ii As Integer
        LogIt(Lt("Project ") & ImpFile.JOBNAME & Lt(" - Print Volume Summary Report:  ") & Today & " " & TimeOfDay & Environment.NewLine, 2, False)
        If caSortOption.PrintReportsOptionCA.saveReportDelivery <> "" Then
            SaveCAVolumeSummaryReportPrint(caSortOption.PrintReportsOptionCA.saveReportDelivery)
        End If
        ' Copies are made by calling the print once per copy rather than through NumCopies. For
        ' example, reportDeliveryCopies = 3 runs the loop for ii = 0, 1 and 2, printing three
        ' times, while 0 or a negative count skips the loop. VB's And evaluates both sides here.
        If caSortOption.PrintReportsOptionCA.reportDeliveryCopies > 0 And pft IsNot Nothing Then
            For ii = 0 To (caSortOption.PrintReportsOptionCA.reportDeliveryCopies - 1)
                DoCAVolumeSummaryReportPrint(pft)
            Next ii
        End If
    End Sub

    Public Sub PrintReports_Container(ByRef pft As PrintFileType, ByRef caSortOption As CASortOptions)
        Dim ii As Integer
        Dim formBagBunReport As New FormBagBunReport2
        Try
            LogIt(Lt("Project ") & ImpFile.JOBNAME & Lt(" - Print Bag and Bundle Report:  ") & Today & " " & TimeOfDay & Environment.NewLine, 2, False)
            ' In interactive use the bag and bundle form is first shown modally. Under automation
            ' it is never displayed, but the save and print calls below still run on the same form
            ' instance.
            If typeAutomate.Automation_ON = False Then
                formBagBunReport.ShowDialog()
            End If
            If caSortOption.PrintReportsOptionCA.saveReportContainer <> "" Then
                formBagBunReport.SetwizzardFileName(caSortOption.PrintReportsOptionCA.saveReportContainer)
                formBagBunReport.SaveToFile()
            End If
            If caSortOption.PrintReportsOptionCA.reportContainerCopies > 0 And pft IsNot Nothing Then
                For ii = 0 To (caSortOption.PrintReportsOptionCA.reportContainerCopies - 1)
                    formBagBunReport.doBagBunReportPrint(pft)
                Next ii
                ' Close is called only on the printing path, while the Finally block disposes the
                ' form in every case, including when an exception is thrown.
                formBagBunReport.Close()
            End If
        Finally
            If formBagBunReport IsNot Nothing Then DirectCast(formBagBunReport, IDisposable).Dispose()
        End Try
    End Sub

    Public Sub PrintReports_Correction(ByRef pft As PrintFileType, ByRef caSortOption As CASortOptions)
        ' Any positive copy count or any non-empty save path for the validation, corrected or
        ' uncorrectable reports enables this block. When none of them is set, nothing is logged or
        ' output.
        If caSortOption.PrintReportsOptionCA.reportValidationCopies > 0 Or caSortOption.PrintReportsOptionCA.reportCorrectedCopies > 0 _
            Or caSortOption.PrintReportsOptionCA.reportUncorrectableCopies > 0 Or caSortOption.PrintReportsOptionCA.saveReportValidation <> "" _
            Or caSortOption.PrintReportsOptionCA.saveCorrectedReport <> "" Or caSortOption.PrintReportsOptionCA.saveUncorrectableReport <> "" _
            Or caSortOption.PrintReportsOptionCA.saveReportValidationPDF <> "" Then
            LogIt(Lt("Project ") & ImpFile.JOBNAME & Lt(" - Printing Validaton Report:  ") & Today & " " & TimeOfDay & Environment.NewLine, 2, False)
            If pft IsNot Nothing Then
                If caSortOption.PrintReportsOptionCA.reportValidationCopies > 0 Then
                    pft.NumCopies = caSortOption.PrintReportsOptionCA.reportValidationCopies
                    DoValidationPrint(pft)
                End If
                If caSortOption.PrintReportsOptionCA.reportCorrectedCopies > 0 Then
                    pft.NumCopies = caSortOption.PrintReportsOptionCA.reportCorrectedCopies
                    DoCorrectedReportPrint(pft)
                End If
                If caSortOption.PrintReportsOptionCA.reportUncorrectableCopies > 0 Then
                    pft.NumCopies = caSortOption.PrintReportsOptionCA.reportUncorrectableCopies
                    DoUnCorrectedReportPrint(pft)
                End If
            End If
            ' Saving to file does not depend on pft, so the save steps run even when no print
            ' target is passed.
            If caSortOption.PrintReportsOptionCA.saveReportValidation <> "" Then
                SaveValidationReportToFile(caSortOption.PrintReportsOptionCA.saveReportValidation)
            End If
            If caSortOption.PrintReportsOptionCA.saveReportValidationPDF <> "" Then
                SaveToFilePDF(caSortOption.PrintReportsOptionCA.saveReportValidationPDF)
            End If
            If caSortOption.PrintReportsOptionCA.saveCorrectedReport <> "" Then
                SaveCorrectedToFile(caSortOption.PrintReportsOptionCA.saveCorrectedReport)
            End If
            If caSortOption.PrintReportsOptionCA.saveUncorrectableReport <> "" Then
                SaveUncorrectableToFile(caSortOption.PrintReportsOptionCA.saveUncorrectableReport)
            End If
        End If
    End Sub
End Module
