' Holds the file-comparison and job-setup steps of the automation run, most of them driven by the
' job entry `JobFlow(index)`. Two routines read a pair of text files in step, line by line, and
' write "E"/"R" difference reports. The correction variant also writes a header of the job's
' correction settings, can echo the original input line, and in Canada Post mode counts
' differences in blocks of 100 lines. Other routines split comma lists into filter fields and move
' rows of chosen address types from `addlist` to `excludelist` through `ImpFile.DbTemp`. The rest
' load stored options into an export form and run it, and fill default duplicate priorities.
' `Option Compare Text` makes every `=` and `<>` string test here case-insensitive, so lines that
' differ only in letter case count as equal.
Option Compare Text
#If NDEBUG Then
Imports AddressMiner
#End If
Imports System.IO
Imports System.Windows.Forms

Partial Module modAutomate
    ''' <summary>
    ''' Builds a `QRCc` from the user input and output paths and passes the job's six QR settings in
    ''' that order; `Using` disposes it even if `RunAutomation` throws.
    ''' </summary>
    Private Sub Run_automation_qr(ByRef jf As JobFlowClass)
        Using uQrc = New QRCc(GetUserInputPath, GetUserOutputPath)

        uQrc.RunAutomation(jf.qrUserDefinedID, jf.qrURL, jf.qrAdditionalParameters, jf.qrSaveToFolder, jf.qrImagePrefixText, jf.qrFolderPath)
        End Using
    End Sub
    Private Sub CompareTextFiles(ByRef File1 As String, ByRef file2 As String, ByRef outFile As String)
        Dim f As Integer
        Dim file1Line As String
        Dim file2Line As String
        Dim l1 As Integer
        Dim l2 As Integer
        Dim lineCount As Integer

        lineCount = 0

        ' The report is opened before the inputs are checked, so a "not found" message lands in
        ' the report itself instead of being lost.
        f = FreeFile()
        If File.Exists(outFile) Then Kill(outFile)
        FileOpen(f, outFile, OpenMode.Output)


        If File.Exists(File1) = False Then
            PrintLine(f, Lt("Unable to find the file ") & File1)
            FileClose(f)
            Exit Sub
        End If

        If File.Exists(file2) = False Then
            PrintLine(f, Lt("Unable to find the file ") & file2)
            FileClose(f)
            Exit Sub
        End If


        ' `FreeFile` returns the same number until that number is opened, so each number is taken
        ' right before its `FileOpen`. Taking both first would give `l1` and `l2` the same number.
        l1 = FreeFile()
        ' `LockWrite` lets other processes read the file during the comparison but blocks writes
        ' to it.
        FileOpen(l1, File1, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)

        l2 = FreeFile()
        FileOpen(l2, file2, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
        Do Until EOF(l1) Or EOF(l2)
            lineCount = lineCount + 1
            file1Line = FileSystem.LineInput(l1)
            file2Line = FileSystem.LineInput(l2)
            If file1Line <> file2Line Then
                ' Each differing line gets a heading with its 1-based line number, then the
                ' `file2` line tagged "E" and the `file1` line tagged "R", then a blank separator
                ' line.
                PrintLine(f, Lt("Line "), lineCount, Lt(" differs"))
                PrintLine(f, "E " & file2Line)
                PrintLine(f, "R " & file1Line)
                PrintLine(f)
            End If
        Loop
        FileSystem.FileClose(l1)
        FileSystem.FileClose(l2)

        FileSystem.FileClose(f)

    End Sub
    ''' <summary>
    ''' Works like `CompareTextFiles`, with three additions. It writes a header with the job's
    ''' mailing date and correction settings. It echoes the matching line of `inputFile` tagged "O"
    ''' when that file exists. When `canadaPostFlag` is set, it compares only the first 221
    ''' characters and tallies differences per block of 100 lines, then prints those tallies at the
    ''' end.
    ''' </summary>
    Private Sub CompareCorrectionFiles(ByRef index As Integer, ByRef File1 As String, ByRef file2 As String, ByRef outFile As String, ByRef inputFile As String, ByRef canadaPostFlag As Boolean)
        Dim l1Line As String
        Dim l2Line As String
        Dim inputLine As String

        Dim l1 As Integer
        Dim l2 As Integer
        Dim fi As Integer
        Dim number As Integer
        Dim errIndex As Integer
        Dim lineCount As Integer

        inputLine = String.Empty
        ' `errCount(400)` has 401 slots, indexes 0 to 400, one per block of 100 lines.
        Dim errCount(400) As Integer

        ' `lineCount` serves as the loop index here and is reset to 0 before reading starts.
        If canadaPostFlag Then
            For lineCount = 0 To errCount.Length - 1
                errCount(lineCount) = 0
            Next

        End If

        number = FreeFile()
        If File.Exists(outFile) Then Kill(outFile)
        FileOpen(number, outFile, OpenMode.Output)


        ' On either early exit only the report file is open, so only it is closed.
        If File.Exists(File1) = False Then
            PrintLine(number, Lt("Unable to find the file ") & File1)
            FileClose(number)
            Exit Sub
        End If

        If File.Exists(file2) = False Then
            PrintLine(number, Lt("Unable to find the file ") & file2)
            FileClose(number)
            Exit Sub
        End If

        l1 = FreeFile()
        FileOpen(l1, File1, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)

        l2 = FreeFile()
        FileOpen(l2, file2, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)

        ' The header names `inputFile`, then `file2` followed by `File1`. It mixes Canadian and US
        ' correction options from `JobFlow(index)`, so `index` must be a valid job entry.
        PrintLine(number, inputFile & " " & Lt("Comparing ") & file2 & Lt(" And ") & File1)
        PrintLine(number, "Mailing date      " & JobFlow(index).MailingDate)
        PrintLine(number, "Correct           " & JobFlow(index).caCorrectionOption.DoCorrection)
        PrintLine(number, "Upper Lower       " & JobFlow(index).caCorrectionOption.UpperLowerCase)
        PrintLine(number, "Accents           " & JobFlow(index).caCorrectionOption.UseAccents)
        PrintLine(number, "Update Valids     " & JobFlow(index).caCorrectionOption.UpdateValid)
        PrintLine(number, "Shorten           " & JobFlow(index).caCorrectionOption.ShortenStreet)
        PrintLine(number, "Lengthen          " & JobFlow(index).usCorrectionOption.Lengthen_address)
        PrintLine(number, "Two Line          " & JobFlow(index).caCorrectionOption.TwoLine)
        PrintLine(number, "Force One Line    " & JobFlow(index).caCorrectionOption.ForceOneLine)
        PrintLine(number, "Prefer City Name  " & JobFlow(index).usCorrectionOption.Use_preferred_city_name)
        PrintLine(number, "Western Style     " & JobFlow(index).caCorrectionOption.WesternStyle)
        PrintLine(number, "Update LVR        " & JobFlow(index).caCorrectionOption.UpdateLVR)
        PrintLine(number, "Space in PC       " & JobFlow(index).caCorrectionOption.SpacePostalCode)
        PrintLine(number, "Min Serp Rural    " & JobFlow(index).caCorrectionOption.MinSERPRural)
        PrintLine(number, "Upper Lower Comp. " & JobFlow(index).caCorrectionOption.Upper_Lower_Case_Address_Components)
        PrintLine(number, "City Length       " & JobFlow(index).caCorrectionOption.CityLength)
        PrintLine(number, "Standardize City  " & JobFlow(index).caCorrectionOption.StandardizeCity)
        PrintLine(number, "Language          " & JobFlow(index).caCorrectionOption.LanguageText)
        PrintLine(number, "Canada Post       " & JobFlow(index).caCorrectionOption.CanadaPost)
        ' `fi = -1` marks that no original file is open; `FreeFile` only returns positive numbers,
        ' so -1 cannot clash with a real handle.
        If Len(inputFile) > 0 And File.Exists(inputFile) Then
            fi = FreeFile()
            FileOpen(fi, inputFile, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
        Else
            fi = -1
        End If

        lineCount = 0

        Do Until EOF(l1) Or EOF(l2)
            lineCount = lineCount + 1
            l1Line = FileSystem.LineInput(l1)
            l2Line = FileSystem.LineInput(l2)
            ' The original file is read only while it still has lines. After it ends, `inputLine`
            ' keeps the last line read (empty if none), and that line is what "O" prints.
            If fi <> -1 AndAlso Not EOF(fi) Then
                inputLine = FileSystem.LineInput(fi)
            End If

            If canadaPostFlag Then
                ' Truncating both lines to 221 characters means differences past that column are
                ' ignored; shorter lines are left as they are.
                l1Line = Left(l1Line, 221)
                l2Line = Left(l2Line, 221)
            End If

            If l1Line <> l2Line Then

                If canadaPostFlag Then
                    errIndex = Floor(lineCount / 100)
                    If errIndex <= errCount.Length - 1 Then
                        errCount(errIndex) = errCount(errIndex) + 1
                    End If

                End If

                PrintLine(number, Lt("Line "), lineCount, Lt(" differs"))
                If fi <> -1 Then PrintLine(number, "O " & inputLine)
                PrintLine(number, "E " & l2Line)
                PrintLine(number, "R " & l1Line)
                PrintLine(number)
            End If

            ' An empty line from either file ends the comparison after that line has been checked,
            ' so lines after a blank line are never read.
            If l1Line = "" Or l2Line = "" Then Exit Do

        Loop

        ' Prints each non-zero block as "block=count". After three blank lines it repeats only the
        ' blocks with 5 or more differences, leaving out block indexes 32, 256, 257 and 301.
        If canadaPostFlag Then
            For lineCount = 0 To errCount.Length - 1
                If errCount(lineCount) > 0 Then

                    PrintLine(number, CStr(lineCount) & "=" & CStr(errCount(lineCount)))
                End If
            Next

            PrintLine(number, "")
            PrintLine(number, "")
            PrintLine(number, "")
            PrintLine(number, "5 Or more errors (ignoring 32, 256, 257, 301)")
            For lineCount = 0 To errCount.Length - 1
                If errCount(lineCount) >= 5 Then
                    If lineCount <> 32 AndAlso lineCount <> 256 AndAlso lineCount <> 257 AndAlso lineCount <> 301 Then
                        PrintLine(number, CStr(lineCount) & "=" & CStr(errCount(lineCount)))
                    End If
                End If
            Next
        End If
        FileSystem.FileClose(l1)
        FileSystem.FileClose(l2)
        FileSystem.FileClose(number)
        ' `fi` is closed only if it was opened, which the -1 marker tracks.
        If fi <> -1 Then FileSystem.FileClose(fi)
    End Sub
    ''' <summary>
    ''' Splits the filter's comma-separated `strCities` and `strFsa` into `cityFields` and
    ''' `FSAFields`, trimmed and upper-cased, replacing their earlier contents. For example, "a,
    ''' b,c" gives "A", "B", "C". An empty string adds one empty entry, and a trailing comma adds an
    ''' empty last entry.
    ''' </summary>
    Private Sub BreakupString(ByVal index As Integer, ByRef filterIndex As Integer)
        Dim str As String
        Dim p As Integer
        Dim s As Integer
        Dim l As String
        str = JobFlow(index).filterOptionsList(filterIndex).strCities
        ' `InStr` is 1-based and returns 0 when no comma remains, which ends the loop.
        p = InStr(str, ",", CompareMethod.Text)
        s = 1

        JobFlow(index).filterOptionsList(filterIndex).cityFields.Clear()
        Do Until p = 0
            ' `s` stays 1 because `str` is cut past each comma, so the next item always starts at
            ' position 1. With "a, b,c", `p` is 2 and the item is "a"; then `str` becomes " b,c".
            l = Mid(str, s, p - 1)
            l = l.Trim.ToUpper
            str = Mid(str, p + 1, Len(str))
            p = InStr(str, ",", CompareMethod.Text)
            JobFlow(index).filterOptionsList(filterIndex).cityFields.Add(l)
        Loop

        ' The text after the last comma, or the whole string when there is no comma, is always
        ' added.
        l = str.Trim.ToUpper
        JobFlow(index).filterOptionsList(filterIndex).cityFields.Add(l)

        ' Same splitting for the FSA list, into `FSAFields`.
        str = JobFlow(index).filterOptionsList(filterIndex).strFsa
        p = InStr(str, ",", CompareMethod.Text)
        s = 1

        JobFlow(index).filterOptionsList(filterIndex).FSAFields.Clear()
        Do Until p = 0
            l = Mid(str, s, p - 1)
            l = l.Trim.ToUpper
            str = Mid(str, p + 1, Len(str))
            p = InStr(str, ",", CompareMethod.Text)
            JobFlow(index).filterOptionsList(filterIndex).FSAFields.Add(l)
        Loop

        l = str.Trim.ToUpper
        JobFlow(index).filterOptionsList(filterIndex).FSAFields.Add(l)


    End Sub
    ''' <summary>
    ''' For each enabled address-type flag, copies the matching `addlist` rows into `excludelist`
    ''' and then deletes them from `addlist`. The insert must come first or the rows would be lost
    ''' instead of moved. `select *` requires `excludelist` to have the same column layout as
    ''' `addlist`. The flags are independent, so several types can be moved in one call.
    ''' </summary>
    Private Sub SelectAddTypes(ByRef index As Integer, ByRef filterIndex As Integer)
        If JobFlow(index).filterOptionsList(filterIndex).addTypeApartment = True Then
            'addtype a
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addType =  ""A"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addType =  ""A"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypeGovernment = True Then
            'addtype g
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addtype =  ""G"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addtype =  ""G"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypeGeneralDelivery = True Then
            'addtype d
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addtype =  ""D"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addtype =  ""D"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypeLVR = True Then
            'addtype l
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addType =  ""L"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addType =  ""L"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypeResidence = True Then
            'addtype n
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addType =  ""N"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addType =  ""N"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypePOBox = True Then
            'addtype p
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addType =  ""P"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addType =  ""P"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypeRuralRoute = True Then
            'addtype r
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addType =  ""R"" ")
            ImpFile.DbTemp.Execute("Delete from addlist where addType =  ""R"" ")
        End If

        If JobFlow(index).filterOptionsList(filterIndex).addTypeUnknown = True Then
            ' Unknown covers both an empty `addType` and NULL, since NULL never matches an
            ' equality test.
            ImpFile.DbTemp.Execute("insert into excludelist select * from addlist where addType = '' or addType IS NULL")
            ImpFile.DbTemp.Execute("Delete from addlist where addType = '' or addType IS NULL")
        End If
    End Sub
    ''' <summary>
    ''' Loads one stored export setting into the export form and returns whatever string
    ''' `DoDatabaseExport` gives back. The setting is chosen by `exportType` and the zero-based
    ''' `exportIndex` within that type's list. If the index is past the list, or the type matches no
    ''' case, a default `ExportOptions` is used and `SetExportDuplicates` is not called.
    ''' </summary>
    Private Function SetupExportAndDoExport(ByRef frmExp As FormExportDatabase2, ByRef index As Integer, ByRef exportIndex As Integer, ByRef exportType As Short, ByVal exportFilename As String) As String
        With (frmExp)
            ' The reset matters most for `chkExtraControlFields`, which is later only ever set to
            ' True. Without it, a check left from a previous use of the same form would carry
            ' over.
            .chkValidOnly.Checked = False
            .chkCorrectedOnly.Checked = False
            .chkInncorrectOnly.Checked = False
            .chkUncodedOnly.Checked = False
            .chkCanadianOnly.Checked = False
            .chkForeignOnly.Checked = False
            .chkOrgOrder.Checked = False
            .chkSortedRecordsOnly.Checked = False
            .chkUnSortedEnd.Checked = False
            .chkReverseSortOrder.Checked = False
            .chkExtraControlFields.Checked = False
            .chkCorrectionFields.Checked = False
            .chkOriginalAdd.Checked = False
            .chkIncludeAll.Checked = False
            .chkLeadingZeros.Checked = False
            .chkAddAddressComponents.Checked = False
            .chkAddStatus.Checked = False
            .chkExportColumnHeaders.Checked = False

            Dim exportOptions As New ExportOptions
            Select Case exportType
                Case EXPORTTYPES.REGULAR_EXPORT
                    ' `Count > exportIndex` keeps the zero-based `Item` lookup in range.
                    If JobFlow(index).automationExportOption.RegularExport.Count > exportIndex Then
                        exportOptions = JobFlow(index).automationExportOption.RegularExport.Item(exportIndex)
                        .SetExportDuplicates(False)
                    End If
                Case EXPORTTYPES.COMMON_EXPORT
                    If JobFlow(index).automationExportOption.CommonExport.Count > exportIndex Then
                        exportOptions = JobFlow(index).automationExportOption.CommonExport.Item(exportIndex)
                        .SetExportDuplicates(False)
                    End If
                Case EXPORTTYPES.DUPE_EXPORT
                    If JobFlow(index).automationExportOption.DupeExport.Count > exportIndex Then
                        exportOptions = JobFlow(index).automationExportOption.DupeExport.Item(exportIndex)
                        ' Only the duplicate export turns on duplicate export in the form; the
                        ' regular and common exports turn it off.
                        .SetExportDuplicates(True)
                    End If
            End Select

            .USExportOrderForceTrayOrder = exportOptions.US_Force_Tray_Order

            .chkValidOnly.Checked = exportOptions.exportValidAddress
            .chkCorrectedOnly.Checked = exportOptions.exportCorrectedAddress
            .chkInncorrectOnly.Checked = exportOptions.exportUncorrectable
            .chkUncodedOnly.Checked = exportOptions.exportUncodedAddress
            .chkCanadianOnly.Checked = exportOptions.exportCanadian
            .chkForeignOnly.Checked = exportOptions.exportForeign
            .chkOrgOrder.Checked = exportOptions.exportOriginalOrder
            .chkSortedRecordsOnly.Checked = exportOptions.exportOnlySortedRecords
            .chkUnSortedEnd.Checked = exportOptions.exportUnsortedAtEnd
            .chkReverseSortOrder.Checked = exportOptions.exportReverseSortOrder
            ' Extra control fields are applied only when enabled. An empty or whitespace-only
            ' field list falls back to the fixed bracketed list below.
            If exportOptions.exportExtraControlFields Then
                .chkExtraControlFields.Checked = True
                If Not String.IsNullOrWhiteSpace(exportOptions.exportExtraControlFieldsList) Then
                    .SetExtraFieldsExport(exportOptions.exportExtraControlFieldsList)
                Else
                    .SetExtraFieldsExport("[SORTEDID], [BAG], [LANG], [Correct], [Correct_Text], [IsCommon], [BUN], [BUNTYPE], [Valid], [Dupes], [IsDupe], [AddType], [ADD_LOCALE], [MERGEFILE], [iAddressID], [PALLET]")
                End If
            End If
            .chkiAddressInternal.Checked = exportOptions.exportiAddressInternal
            .chkIncludeAll.Checked = exportOptions.exportIncludeAllFields
            .chkLeadingZeros.Checked = exportOptions.exportLeadingZeros
            .chkCorrectionFields.Checked = exportOptions.exportAddCorrectionFields
            .chkOriginalAdd.Checked = exportOptions.exportAddOriginal
            .chkAddAddressComponents.Checked = exportOptions.exportAddAddressComponents
            .chkAddStatus.Checked = exportOptions.exportAddStatus
            .chkSurroundWitQuotes.Checked = exportOptions.exportSurroundWithQuotes
            .chkExportColumnHeaders.Checked = exportOptions.exportColumnHeader
            ' The certification export check comes from the job's US sort options, not from the
            ' selected export setting.
            .chkCertExport.Checked = JobFlow(index).USSortOptions.USExportPaveFile

            ' 65001 is the Windows code page for UTF-8. Any other value clears the UTF-8 option.
            If exportOptions.exportCharacterSet = "65001" Then
                .optUTF8.Checked = True
            Else
                .optUTF8.Checked = False
            End If

            ' The first argument is passed empty; the export name and the stored template go in
            ' the next two.
            Return .DoDatabaseExport(String.Empty, exportFilename, exportOptions.exportTemplate)

        End With
    End Function

    ''' <summary>
    ''' Fills default duplicate priorities only when a list is still empty, so priorities already
    ''' set in the job are kept. The merge-file order follows the order of IDs that
    ''' `getListOfMergeFileID` returns. Length fields are chosen from the column mappings of the
    ''' `jfi` entry at `numFiles`.
    ''' </summary>
    Private Sub SetupDupes(index As Integer)
        With JobFlow(index).dupeOption.priorities
            If .dupeMergeFilePriorityArray.Count = 0 Then
                Dim mergeFileIDArray = ImpFile.mergedFiles.getListOfMergeFileID()

                For Each mergeFileId In mergeFileIDArray
                    .dupeMergeFilePriorityArray.Add(mergeFileId)
                Next
            End If

            If .lengthFields.Count = 0 Then
                ' A field is added only if its column name is not blank after trimming. For
                ' example, if only the address-1 and postal-code columns are mapped, the list
                ' becomes "ADD", "PC".
                If JobFlow(index).jfi(JobFlow(index).numFiles).add1Column.Trim <> "" Then
                    .lengthFields.Add("ADD")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).add2Column.Trim <> "" Then
                    .lengthFields.Add("ADD2")
                End If
                ' PROV is added when any of the province, city-province or
                ' city-province-postal-code columns is mapped; PC (below) is added when the
                ' postal-code or city-province-postal-code column is mapped.
                If JobFlow(index).jfi(JobFlow(index).numFiles).provinceColumn.Trim <> "" Or JobFlow(index).jfi(JobFlow(index).numFiles).cityProvinceColumn.Trim <> "" Or JobFlow(index).jfi(JobFlow(index).numFiles).cityProvincePcColumn.Trim <> "" Then
                    .lengthFields.Add("PROV")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).postalCodeColumn.Trim <> "" Or JobFlow(index).jfi(JobFlow(index).numFiles).cityProvincePcColumn.Trim <> "" Then
                    .lengthFields.Add("PC")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).fNameColumn.Trim <> "" Then
                    .lengthFields.Add("FNAM")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).lNameColumn.Trim <> "" Then
                    .lengthFields.Add("LNAM")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).name1Column.Trim <> "" Then
                    .lengthFields.Add("NAME1")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).name2Column.Trim <> "" Then
                    .lengthFields.Add("NAME2")
                End If
                If JobFlow(index).jfi(JobFlow(index).numFiles).name3Column.Trim <> "" Then
                    .lengthFields.Add("NAME3")
                End If
            End If
        End With
    End Sub

End Module
