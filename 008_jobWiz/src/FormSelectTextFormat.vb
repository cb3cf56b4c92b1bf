' A wizard step that lets the user say how the newest input file of the current job is laid out
' (tab, comma, a chosen delimiter or fixed length) and writes a matching schema.ini beside that
' file. On load it reads the start of the file into a preview and pre-selects a layout from the
' characters it finds; ticking or clearing UTF-8 reads the preview again. DoPart shows the form
' modally and reports whether the user went forward. Every handler works on the last entry of
' JobFlow(JobNumber).jfi, reached through numFiles - 1, so numFiles must stay equal to the list's
' count.
Option Strict Off
Option Explicit On

Imports System.IO

Friend Class FormSelectTextFormat
    Inherits System.Windows.Forms.Form

#Region "Window Handling"

    ''' <summary>
    ''' Only Next sets this True; it is False after Back or Cancel, and it stays False when the form
    ''' closes any other way, such as from the load path.
    ''' </summary>
    Private wizProceed As Boolean

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the caller reads wizProceed only after the step
    ''' has finished.
    ''' </summary>
    Public Function DoPart() As Boolean
        Me.ShowDialog()
        Return wizProceed
    End Function

    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        wizProceed = False
        Try
            ' When InputFile differs from originalInputFile, the job is working on a separate
            ' file, which is deleted here; the original is left alone.
            If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).originalInputFile <> JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile Then File.Delete(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
        Finally
            ' The Finally removes the entry, decrements numFiles and closes the form even if the
            ' delete throws, so the list count and numFiles stay in step.
            JobFlow(JobNumber).jfi.RemoveAt(JobFlow(JobNumber).jfi.Count - 1)
            JobFlow(JobNumber).numFiles = JobFlow(JobNumber).numFiles - 1
            Me.Close()
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The form closes only when CancelWizard returns True; otherwise the dialog stays open.
        If CancelWizard() Then
            wizProceed = False
            Me.Close()
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        Dim originalfile, outputFile As String

        ' This is set before the branches, so if no option is checked, or the fixed-length
        ' template is cancelled, the form stays open with wizProceed already True.
        wizProceed = True
        If chkLoadAllText.CheckState = System.Windows.Forms.CheckState.Checked Then
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText = True
        Else
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText = False
        End If
        ' Clears every layout flag so only the chosen option's flag stays set. characterSet
        ' follows the UTF-8 tick, matching the code page used by the preview.
        With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
            .tabDelimited = False
            .csvDelimited = False
            .specifyDelimiter = ""
            .fixedLengthTemplate = ""
            .textDelimiter = cmbTextDelimiter.Text
            If chkUTF8.Checked Then
                .characterSet = "65001"
            Else
                .characterSet = "1252"
            End If
        End With

        ' StripPathName gives the bare file name and StripFileName gives its folder, the same pair
        ' LoadPreviewPane joins with a backslash.
        If optTabDelimited.Checked Then
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tabDelimited = True
            originalfile = StripPathName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            outputFile = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            Call modSchema.CreateTabSchema(originalfile, outputFile, False, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).characterSet, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).textDelimiter)
            Me.Close()
        ElseIf optSpecify.Checked Then
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).specifyDelimiter = txtDelimiter.Text
            originalfile = StripPathName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            outputFile = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            Call modSchema.CreateSpecifySchema(originalfile, outputFile, False, txtDelimiter.Text, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).characterSet, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).textDelimiter)
            Me.Close()
        ElseIf optCSV.Checked Then
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).csvDelimited = True
            outputFile = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            ' Any existing schema.ini in the folder is removed first; Dir returns an empty string
            ' when the file is absent.
            If Dir(outputFile & "\schema.ini") <> "" Then
                Kill(StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile) & "\schema.ini")
            End If
            originalfile = StripPathName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            outputFile = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            ' Comma-separated files reuse the custom-delimiter schema builder with "," as the
            ' delimiter, and csvDelimited records the choice.
            Call modSchema.CreateSpecifySchema(originalfile, outputFile, False, ",", JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).characterSet, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).textDelimiter)
            Me.Close()
        ElseIf optFixedLength.Checked Then
            ' The fixed-length path first tells the user a load-or-save template prompt follows.
            outputFile = Lt("You will now be prompted to Load an existing Fixed Length Template file, or Save a new one")
            Call MsgBox(outputFile, MsgBoxStyle.Information, Text)
            With GetFormFixedLength()
                outputFile = StripPathName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
                originalfile = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
                ' Here outputFile holds the file name and originalfile holds the folder, the
                ' reverse of the other branches.
                .doSaveTemplate(outputFile, originalfile)
                ' If the template step is cancelled, nothing is recorded and this form stays open.
                If Not GetFormFixedLength().cancelled Then
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fixedLengthTemplate = GetFormFixedLength().SaveTemplateFileName
                    originalfile = StripPathName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
                    outputFile = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
                    CreateFixedLengthSchemaFromTemplate(originalfile, outputFile, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fixedLengthTemplate, "", globalTextHeader, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).characterSet)
                    ' The generated schema.ini text is kept on the entry as well as on disk.
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fixedLengthSchema = My.Computer.FileSystem.ReadAllText(AddDirSep(StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)) & "schema.ini")
                    Me.Hide()
                    Me.Close()
                    ' Unlike the other branches, this one opens the next step itself: job name and
                    ' date for a plain job, field selection when merging.
                    If Not JobFlow(JobNumber).doMerge Then
                        GetFormJobNameDate().ShowDialog()
                    Else
                        GetFormSelectFields().ShowDialog()
                    End If
                End If
            End With
        End If

    End Sub

#End Region

    Private Sub FormSelectTextFormat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The stored DataFieldAsText option, defaulting to "Y", seeds allFieldsAsText before the
        ' preview runs, because LoadPreviewPane copies it into the checkbox.
        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText = YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "DataFieldAsText", "Y", True))
        LoadPreviewPane()
    End Sub

    Private Sub LoadPreviewPane()

        Dim actualLen As Int32
        ' Caps the sample in bytes; a 4000-byte file is read whole, while a 50000-byte file gives
        ' only its first 10000 bytes.
        Dim lenPreview As Int16 = 10000
        Dim characterSet As String
        Dim inFileDir As String
        Dim inFilename As String
        Dim inFile As IO.FileInfo
        Dim startPos As Int32
        Dim gotCSVBlank As Boolean

        Try
            If chkUTF8.Checked Then
                characterSet = "65001"
            Else
                characterSet = "1252"
            End If
            inFileDir = StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            inFilename = StripPathName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
            chkLoadAllText.Checked = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).allFieldsAsText
            gotCSVBlank = False
            inFile = New IO.FileInfo(inFileDir & "\" & inFilename)
            If inFile.Length < lenPreview Then
                rtbPreview.Text = ReadBytesFromTextFile(inFile.FullName, CInt(inFile.Length), characterSet)
            Else
                rtbPreview.Text = ReadBytesFromTextFile(inFile.FullName, lenPreview, characterSet)
            End If
            SetHourGlass()
            DoEvents()
            ' Byte count and decoded character count can differ (UTF-8 multi-byte characters give
            ' fewer characters), so later searches are bounded by the text length.
            If Len(rtbPreview.Text) < lenPreview Then
                actualLen = Len(rtbPreview.Text)
            Else
                actualLen = lenPreview
            End If
            RestoreCursor()
            DoEvents()

            If actualLen > 10000 Then actualLen = 10000

            ' Detection runs in order: tab, then comma, then semicolon, then no line break at all.
            ' Find returns the match index or -1, and each test needs a result above 0.
            If rtbPreview.Find(vbTab.ToCharArray, 0, actualLen) > 0 Then
                ' Searching stops at the first line feed, so only the first line's tabs are
                ' counted. For "a<TAB>b<TAB>c<LF>" the LF is at 5; the finds return 1, 3 and then
                ' -1, giving numberOfTabs = 3, one per field. With no LF, actualLen becomes -1,
                ' the loop never runs and the count stays 0.
                actualLen = rtbPreview.Find(vbLf.ToCharArray, 0, actualLen)
                GetFormSelectFields().numberOfTabs = 0
                startPos = 0
                Do While startPos > -1 And startPos < actualLen
                    startPos = rtbPreview.Find(vbTab.ToCharArray, startPos + 1, actualLen)
                    GetFormSelectFields().numberOfTabs = GetFormSelectFields().numberOfTabs + 1
                Loop
                optTabDelimited.Checked = True
            ElseIf rtbPreview.Find(",".ToCharArray, 0, actualLen) > 0 Then
                optCSV.Checked = True
            ElseIf rtbPreview.Find(";".ToCharArray, 0, actualLen) > 0 Then
                optSpecify.Checked = True
            ElseIf rtbPreview.Find(vbLf.ToCharArray, 0, actualLen) < 0 And rtbPreview.Find(vbCr.ToCharArray, 0, actualLen) < 0 Then
                rtbPreview.Text = Mid(rtbPreview.Text, 1, actualLen)
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile = GetFormGetFixedLength().GetFixedLength(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
                gotCSVBlank = True
            End If
            ' In that case the form closes during loading, so DoPart returns the still-False
            ' wizProceed.
            If gotCSVBlank Then
                Close()
                Me.Hide()
            End If
        Catch ex As Exception
            ' Any failure while reading or detecting is reported as an unknown file type, and the
            ' global cancel flag is set before closing.
            GenericException(ex, Le("IADDJW:0000"), Lt("Unknown File Type"))
            globalJwizCancel = True
            Close()
            Return
        End Try


    End Sub

    Private Sub FormSelectTextFormat_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub


    Private Sub ChkUTF8_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUTF8.CheckedChanged
        ' Re-running the preview also repeats layout detection, so the selected option and the tab
        ' count can change when the code page changes.
        LoadPreviewPane()
    End Sub
End Class
