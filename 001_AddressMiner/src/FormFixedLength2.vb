''' <summary>
''' Lets the user define the column layout of a fixed-length text file and returns it as a schema.
''' DoFixedLength stores the file, header flag and code page, and then DoCommon runs the work in
''' order. First Process records space-run boundaries for each sample line. Then Compare keeps the
''' boundaries shared by enough lines, and InitDataDisplay rereads the sample and turns the kept
''' boundaries into SepList. SepList and the parallel columnNames array are the shared state;
''' button, text-box, double-click and template edits rewrite them and then redraw through UpdateBox
''' (RTF preview) and UpdateGrid (field list). The create button hands SepList and the names to
''' CreateFixedLengthSchemaWithHeaders and closes the dialog with OK.
''' </summary>
Friend Class FormFixedLength2

    ''' <summary>
    ''' Upper bound for the number of sample lines read, and the upper index of the line dimension
    ''' of Starts and dataLine.
    ''' </summary>
    Const MaxSampleSize As Short = 50
    ''' <summary>
    ''' Upper index of the boundary dimension of Starts and of Compare's kept list.
    ''' </summary>
    Const MaxFields As Short = 200
    ''' <summary>
    ''' Fraction of sample lines that must share a boundary column for Compare to keep it; with 50
    ''' lines, 50 * 0.1 = 5, so at least 6 lines must agree.
    ''' </summary>
    Const PercentMatch As Double = 0.1
    Private SampleSize As Integer = MaxSampleSize
    Private ReadOnly Starts(MaxFields, MaxSampleSize) As Integer
    ''' <summary>
    ''' File number opened by Process and closed at the end of PostProcess.
    ''' </summary>
    Private fi As Integer
    ''' <summary>
    ''' Width that each SepList entry is left-padded to with spaces. Readers go through Val, Trim or
    ''' GetAnyInteger, so the padding never affects the numbers.
    ''' </summary>
    Private Const spacing As Short = 10
    ''' <summary>
    ''' Length of the longest sample line; SepList's final entry is recordLength + 1.
    ''' </summary>
    Private recordLength As Integer
    ''' <summary>
    ''' Index of the selected grid row, which is also the index of that field's start in SepList and
    ''' its name in columnNames.
    ''' </summary>
    Private CurrentField As Integer
    Private previousLength As Integer
    Private previousEnd As Integer
    Private filename As String
    ''' <summary>
    ''' Sample lines, indices 0 to SampleSize - 1, used only for the preview.
    ''' </summary>
    Private ReadOnly dataLine(MaxSampleSize) As String
    Private fixedFileName As String
    Private fixedFilePath As String
    ''' <summary>
    ''' Set to the chosen file after a template loads or saves successfully.
    ''' </summary>
    Public SaveTemplateFileName As String
    Private SaveTemplate As Boolean
    Private hasHeader As Boolean
    ''' <summary>
    ''' Field names aligned with SepList and the grid rows; a blank or missing entry makes
    ''' UpdateGrid show "F" plus the row number.
    ''' </summary>
    Private columnNames() As String
    ''' <summary>
    ''' One-based start columns of the fields, padded to width spacing, ending with recordLength +
    ''' 1. Field i spans SepList(i) up to SepList(i + 1) - 1, so the grid has Count - 1 rows.
    ''' </summary>
    Private SepList As New List(Of String)
    ''' <summary>
    ''' Code page as text; InitDataDisplay picks the reader encoding from it.
    ''' </summary>
    Private CharacterSet As String

    Private inFileOptions As InputFileOptions

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Form_etcetera"
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a field start typed into txtCreate. It rejects values already in SepList and values
    ''' outside 1 to recordLength, inserts the value in order, then gives the new field an empty
    ''' name.
    ''' </summary>
    Private Sub CmdCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreate.Click
        Dim AddedOK As Boolean = False
        Dim stemp As String = txtCreate.Text

        Dim remove As Boolean = False
        ' With remove False this only reports the duplicate; nothing is taken out of SepList.
        If CheckListForExisting(stemp, remove) Then
            MsgBox(Lt("Value is already in the list"), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
            Return
        End If

        stemp = txtCreate.Text
        If Not CheckValidEntry(stemp) Then Return

        ' The first entry is 1 and the last is recordLength + 1, and a valid entry lies strictly
        ' between them. So with two or more entries the loop finds the pair that brackets it, e.g.
        ' 3 goes between 1 and 6.
        If Not SepList.Count < 2 Then
            For i As Integer = 0 To SepList.Count - 2
                If Val(txtCreate.Text) > Val(SepList.Item(i)) AndAlso Val(txtCreate.Text) < Val(SepList.Item(i + 1)) Then
                    SepList.Insert(i + 1, Space(spacing - Len(txtCreate.Text)) & txtCreate.Text)
                    AddedOK = True
                    Exit For
                End If
            Next i
        End If
        ' Appending is only reached when fewer than two entries exist or no bracketing pair was
        ' found.
        If Not AddedOK Then SepList.Add(Space(spacing - Len(txtCreate.Text)) & txtCreate.Text)
        ' Must run after the insert: RecalculateColumnNames finds the new entry's index by
        ' searching SepList for txtCreate's text.
        RecalculateColumnNames(delete:=False)
        UpdateBox()
        UpdateGrid()

        ' Resets the selection to the first field so the edit boxes match a row that still exists.
        Me.dbGridFieldList.Rows(0).Selected = True
        RowSelected(0)

        RefreshSelected()
    End Sub

    ''' <summary>
    ''' Replaces the layout with one built from a list of field lengths entered in
    ''' FormFixedLengthByLength. The current grid names are kept in columnNames first so they
    ''' survive the rebuild.
    ''' </summary>
    Private Sub CmdFixedLengthByLength_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFixedLengthByLength.Click
        If dbGridFieldList.Rows.Count - 1 > 0 Then
            ReDim columnNames(dbGridFieldList.Rows.Count - 1)
        End If
        For i As Integer = 0 To dbGridFieldList.Rows.Count - 1
            columnNames(i) = dbGridFieldList.Item(0, i).Value.ToString()
        Next i

        Dim fieldLengths As Integer()
        Using FLBL As New FormFixedLengthByLength
            fieldLengths = FLBL.GetFixedLengthValues(recordLength)
        End Using
        ' Check if form was cancelled
        If fieldLengths.Length = 0 OrElse fieldLengths(0) < 1 Then
            ' An empty result or a first length below 1 is taken as a cancel, and the layout is
            ' left unchanged.
            Return
        End If

        CurrentField = 1

        If fieldLengths.Length <> columnNames.Length Then
            ' Resizes the names to one more slot than there are lengths, which matches the SepList
            ' entry count built below.
            ReDim Preserve columnNames(fieldLengths.Length)
        End If

        Dim safety As Integer

        SepList.Clear()

        ' Running sum of lengths starting at column 1: lengths {5, 15} give entries 1, 6 and 21,
        ' i.e. fields 1-5 and 6-20, with 21 as the end marker.
        safety = 1
        SepList.Add(Space(spacing - Len(CStr(safety) & "")) & CStr(safety))
        For indx As Integer = 0 To fieldLengths.Length - 1
            safety = safety + fieldLengths(indx)
            SepList.Add(Space(spacing - Len(CStr(safety) & "")) & CStr(safety))
        Next

        UpdateBox()
        UpdateGrid()
    End Sub


    ''' <summary>
    ''' Loads a template of "name,position" or bare "position" lines into SepList and columnNames.
    ''' If any check fails, the previous layout is put back from tempList.
    ''' </summary>
    Private Sub CmdLoadTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadTemplate.Click
        Dim tempval = ""
        Dim newVal As String
        Dim tempList(SepList.Count - 1) As String

        ' Backup of the current layout, restored when the template does not fit or an exception
        ' occurs.
        SepList.CopyTo(tempList)
        Dim tempHeaders() As String

        Try
            Dim templateFileName As String
            Using loadTemplate As New OpenFileDialog With { _
                .Filter = "Templates (*.tpl)|*.tpl", _
                .InitialDirectory = GetTemplatePath}
                With loadTemplate
                    If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                    templateFileName = .FileName
                End With

                If String.IsNullOrEmpty(templateFileName) OrElse Not IO.File.Exists(templateFileName) Then Exit Sub
            End Using

            Dim templateFile As New JSONFixedLengthTemplate(templateFileName)

            ' tempHeaders grows in step with SepList, so tempHeaders(n) holds the name read with
            ' SepList(n).
            ReDim tempHeaders(0)

            SepList.Clear()

            Dim compare As String
            Dim comma As Integer
            Dim file As String
            For Each newVal In templateFile.GetTemplateFileValues
                compare = newVal
                ' Text before the first comma is the field name; without a comma the field has no
                ' name.
                comma = InStr(1, compare, ",")
                If comma > 0 Then
                    file = Mid(compare, 1, comma - 1)
                    compare = Trim(Mid(compare, comma + 1))
                Else
                    file = ""
                End If

                ' A position past the end marker cannot fit this file. InitDataDisplay rebuilds
                ' the detected layout, and the Finally block redraws it.
                If Val(compare) > recordLength + 1 Then
                    MsgBox(Lt("Value in template larger than record length"), MsgBoxStyle.Exclamation, Lt("Error"))
                    InitDataDisplay()
                    Exit Sub
                End If
                ' Repeated consecutive positions are skipped, so a position is added only when it
                ' differs from the one before it.
                If tempval <> compare Then
                    SepList.Add(Space(spacing - compare.Trim.Length) & Trim(compare))
                    ReDim Preserve tempHeaders(SepList.Count - 1) 'Preserve so as not to lose the data inside the array
                    tempHeaders(tempHeaders.Length - 1) = file

                End If

                tempval = compare
            Next
            ' The loaded positions must end exactly at recordLength + 1, the same end marker the
            ' other paths produce. Otherwise the backup is restored. Integer.Parse accepts the
            ' leading padding.
            If SepList.Count = 0 OrElse Not Integer.Parse(SepList(SepList.Count - 1)) = recordLength + 1 Then
                SepList.Clear()
                SepList.AddRange(tempList)
                MsgBox(Lt("Profile does not match file record length."), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                ' The last name belongs to the end marker, so it is not copied and that slot stays
                ' empty.
                ReDim columnNames(tempHeaders.Length - 1)
                For i As Integer = 0 To tempHeaders.Length - 2
                    columnNames(i) = tempHeaders(i)
                Next i
                UpdateBox()
                UpdateGrid()

                SaveTemplateFileName = templateFileName
            End If
        Catch ex As Exception
            ' Restores the backup so a failed load never leaves a partial layout.
            SepList.Clear()
            SepList.AddRange(tempList)
            GenericException(ex, Le("IADD:2159"))
        Finally
            ' Runs on every exit, including a cancelled dialog, so the preview and grid always
            ' match SepList.
            UpdateBox()
            UpdateGrid()
        End Try

    End Sub

    ''' <summary>
    ''' Finishes the dialog. It warns when there are four or fewer entries, i.e. at most three
    ''' fields, then builds the schema from SepList and columnNames.
    ''' </summary>
    Private Sub CmdNewFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewFile.Click
        If SepList.Count <= 4 Then
            Dim dia = MsgBox(Lt("The current number of fields might not contain enough information for iAddress, continue?"), MsgBoxStyle.YesNo, Lt("Warning"))
            If dia = DialogResult.No Then
                Exit Sub
            End If
        End If
        job.fixedLengthSchema = CreateFixedLengthSchemaWithHeaders(fixedFileName, fixedFilePath, SepList, hasHeader, columnNames, CharacterSet)
        ' Setting OK here is what makes DoFixedLength's ShowDialog return OK; any other close
        ' keeps the Cancel set beforehand.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the boundary scan and merge, then writes a listing into dataGrid. For each kept
    ''' boundary it lists the per-line values of Starts(field, k) and a "Stop" block repeating the
    ''' next boundary minus one.
    ''' </summary>
    Private Sub PostProcess()
        Dim k As Integer
        Process()
        Compare()
        dataGrid.ClearSelection()
        Dim field As Integer = 0
        Do
            ' The listing ends at the first zero in column 1, which Compare uses as its end
            ' marker.
            If Starts(field + 1, 1) = 0 Then Exit Do
            dataGrid.Rows.Add(New Object() {"Field #" & CStr(field + 1)})
            For k = 1 To SampleSize
                dataGrid.Rows.Add(New Object() {CStr(Starts(field, k))})
            Next k
            dataGrid.Rows.Add(New Object() {"Stop"})
            For k = 1 To SampleSize
                dataGrid.Rows.Add(New Object() {CStr(Starts(field + 1, 1) - 1)})
            Next k
            field += 1
        Loop While field <= 199

        ' Closes the file Process left open; Process itself never closes it.
        FileClose(fi)
    End Sub

    ''' <summary>
    ''' Deletes the selected field's start, which merges that field into the one before it. Row 0
    ''' cannot be removed because its start of 1 anchors the layout.
    ''' </summary>
    Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
        CurrentField = dbGridFieldList.SelectedRows(0).Index
        If CurrentField = 0 Then
            MsgBox(Lt("Can not remove the first field"), MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        ' Requires more than two entries, so at least one field and the end marker remain.
        If CurrentField < SepList.Count And SepList.Count > 2 Then
            SepList.RemoveAt(CurrentField)
            ' Drops the name at CurrentField so later names move down with their fields.
            RecalculateColumnNames(delete:=True)
            UpdateBox()
            UpdateGrid()
            ' Moves the selection to the field that absorbed the removed one.
            CurrentField -= 1
            RefreshSelected()
        End If
    End Sub

    ''' <summary>
    ''' Writes the layout as a template, one line per SepList entry, including the end marker, in
    ''' the "name,position" form that CmdLoadTemplate reads back.
    ''' </summary>
    Private Sub CmdSaveTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTemplate.Click
        Dim loadTemplateFileName As String = String.Empty
        Try

            ' Repeats the save dialog until a name is kept; answering No to the overwrite prompt
            ' blanks the name and asks again.
            While String.IsNullOrWhiteSpace(loadTemplateFileName)
                loadTemplateFileName = String.Empty
                Using loadTemplate As New SaveFileDialog With { _
                    .FileName = "", _
                    .Filter = "Templates (*.tpl)|*.tpl", _
                    .OverwritePrompt = False, _
                    .InitialDirectory = GetTemplatePath}
                    With loadTemplate
                        If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                        loadTemplateFileName = .FileName
                        If IO.File.Exists(loadTemplateFileName) Then
                            If MsgBoxResult.No = MsgBox(Lt("Template already exists, overwrite?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "iAddress™") Then
                                loadTemplateFileName = String.Empty
                            Else
                                ' The existing file is deleted first, so the File.Exists test
                                ' below sees the target as absent.
                                IO.File.Delete(loadTemplateFileName)
                            End If
                        End If
                    End With
                End Using

            End While
            Dim tpl As New JSONFixedLengthTemplate(loadTemplateFileName)


            Dim format As String = String.Empty
            Dim temp As String
            For indx As Integer = 0 To SepList.Count - 1
                temp = Trim(SepList.Item(indx))
                'Add the field name to the template
                If IsArrayInitialized(columnNames) Then
                    If indx <= columnNames.Length - 1 Then
                        If columnNames(indx) <> "" Then
                            ' Names are added only for slots that exist and are non-empty; unnamed
                            ' fields are written as the bare position.
                            temp = columnNames(indx) & "," & temp

                        End If
                    End If

                End If
                ' Joins the lines with CRLF and adds no separator before the first line.
                format &= If(String.IsNullOrWhiteSpace(format), "", vbCrLf) & temp
            Next
            tpl.ValuesFromFile(format)
            Dim dataTemplate As New Template(tpl)
            dataTemplate.UpdateTemplate(True)
            ' Copies tpl.GetCacheFile to the chosen name only when that file does not yet exist
            ' and the cache file does.
            If Not IO.File.Exists(loadTemplateFileName) AndAlso IO.File.Exists(tpl.GetCacheFile) Then
                IO.File.Copy(tpl.GetCacheFile, loadTemplateFileName)
            End If
            MsgBox(Lt("Template saved"), MsgBoxStyle.OkOnly, Lt("Saved"))
            SaveTemplateFileName = loadTemplateFileName
        Catch ex As Exception
            GenericException(ex, Le("IADD:2160"))
        End Try

    End Sub

    ''' <summary>
    ''' Reads up to SampleSize lines from the input file and stores, for each line, the columns
    ''' where runs of two or more spaces end. Lines are filled from k = SampleSize downward, so a
    ''' short file leaves the low-numbered lines at zero.
    ''' </summary>
    Public Sub Process()
        Dim lineText As String
        Dim restOfLine As String
        Dim leadingSpaces As Integer
        Dim j As Integer
        Dim k As Integer
        Dim i As Integer
        fi = FreeFile()
        ' The file number stays open after this method returns and is closed by PostProcess.
        FileOpen(fi, lblInput.Text, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        For k = SampleSize To 1 Step -1
            If EOF(fi) Then Exit Sub
            j = 0
            ' Every line read starts with a boundary of 1 for the first field.
            Starts(j, k) = 1
            j = j + 1
            lineText = GetLine(fi)
            ' Only double spaces count as gaps; a single space inside a value does not split it.
            i = InStr(1, lineText, "  ")
            While i > 0
                restOfLine = Mid(lineText, i, Len(lineText))
                leadingSpaces = Len(restOfLine) - Len(LTrim(restOfLine))
                i = i + leadingSpaces
                ' Example: for "AB  CD", InStr finds 3; the run of two spaces moves i to 5, the
                ' first "C", and 4 is stored. InitDataDisplay later adds 1 to this.
                Starts(j, k) = i - 1
                j = j + 1
                If Len(restOfLine) >= 8 Then
                    ' When IsPC accepts the six characters from position 3 of the trimmed
                    ' remainder, an extra boundary is stored at i + 1.
                    If IsPC(Mid(LTrim(restOfLine), 3, 6)) Then
                        Starts(j, k) = i + 1
                        j = j + 1
                    End If
                End If
                ' The search resumes at the next field's first character, so each run of spaces
                ' gives one boundary.
                i = InStr(i, lineText, "  ")
            End While
            ' Keeps the UI responsive while lines are read.
            Application.DoEvents()
        Next k
    End Sub

    ''' <summary>
    ''' Merges the per-line boundaries into one list. It walks all lines in step with a cursor per
    ''' line, each time taking the smallest pending non-zero column and keeping it when more than
    ''' SampleSize * PercentMatch lines have it.
    ''' </summary>
    Public Sub Compare()
        Dim boundary As Integer
        Dim i As Integer
        Dim j As Integer
        Dim sharingLines As Integer
        Dim keptStarts(MaxFields) As Integer
        Dim lineCursor(MaxSampleSize) As Integer
        Dim keptCount As Integer
        For j = 1 To SampleSize
            lineCursor(j) = 0
        Next j
        keptCount = 0
        i = 0
        Do
            ' Seeding with the largest pending value and then taking the smallest positive one
            ' means zeros, the end of a line's list, are never chosen. If only zeros remain, the
            ' result is 0.
            boundary = Starts(lineCursor(1), 1)
            For j = 1 To SampleSize
                If Starts(lineCursor(j), j) > boundary Then boundary = Starts(lineCursor(j), j)
            Next j
            For j = 1 To SampleSize
                If Starts(lineCursor(j), j) < boundary And Starts(lineCursor(j), j) > 0 Then boundary = Starts(lineCursor(j), j)
            Next j
            ' A zero boundary means every line's list is used up.
            If boundary = 0 Then Exit Do
            sharingLines = 0
            For j = 1 To SampleSize
                If Starts(lineCursor(j), j) = boundary Then sharingLines = sharingLines + 1
            Next j
            ' Example: with 50 lines and boundary 12 found in 6 lines, 6 > 5, so 12 is kept; found
            ' in 5 lines it is dropped.
            If sharingLines > SampleSize * PercentMatch Then
                keptStarts(keptCount) = boundary
                keptCount = keptCount + 1
            End If
            ' Only lines that had the boundary move on, so a line whose next boundary is larger
            ' waits for the later rounds.
            For j = 1 To SampleSize
                If Starts(lineCursor(j), j) = boundary Then lineCursor(j) = lineCursor(j) + 1
            Next j
            i = i + 1
        Loop While i <= 200
        ' The merged list replaces column 1 of Starts, and the slots after it are zeroed so
        ' readers stop at the first zero.
        For i = 0 To keptCount - 1
            Starts(i, 1) = keptStarts(i)
        Next i
        For i = keptCount To MaxFields
            Starts(i, 1) = 0
        Next i
    End Sub

#End Region

    Private Sub FormFixedLength2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' This runs when ShowDialog loads the form, after DoCommon has already used SampleSize.
        SampleSize = Math.Min(SampleSize, MaxSampleSize)
    End Sub

    ''' <summary>
    ''' A double-click on the ruler line adds a field start at the clicked column, or removes the
    ''' start whose bar was clicked. Clicks on other lines are ignored.
    ''' </summary>
    Private Sub TxtData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtData.MouseDoubleClick
        Dim RichTextBox1Index As Integer = txtData.GetCharIndexFromPosition(New Point(e.X, e.Y))
        Dim TextLines As Integer = txtData.Lines(0).Length
        Dim Temp As Integer
        ' RichTextBox separates lines with one character, so an index below the ruler length plus
        ' one leaves Temp equal to the index; any later line fails the test and exits.
        Temp = RichTextBox1Index Mod (txtData.Lines(0).Length + 1)
        If Temp <> RichTextBox1Index Then Exit Sub
        Dim Pos As Integer
        For I As Integer = 0 To SepList.Count - 1
            If Temp - I + 1 <= CDbl(SepList.Item(I)) Then
                Pos = Temp - I + 1
                If Pos = 0 Then Exit Sub
                ' txtCreate is set first because RecalculateColumnNames locates the new entry
                ' through txtCreate's text.
                txtCreate.Text = CStr(Pos)
                ' The index is taken before CheckListForExisting removes the entry, so the
                ' matching name can be dropped afterwards.
                Dim existingAt As Integer = SepList.FindIndex(Function(s) Trim(s) = CStr(Pos))
                If CheckListForExisting(CStr(Pos), True) Then
                    ' The first entry is never removed, so no name is dropped for it; CurrentField
                    ' is borrowed and then restored to remove the right name.
                    If existingAt > 0 Then
                        Dim selectedField As Integer = CurrentField
                        CurrentField = existingAt
                        RecalculateColumnNames(delete:=True)
                        CurrentField = selectedField
                        UpdateGrid()
                    End If
                    Exit For
                End If
                SepList.Insert(I, Space(spacing - Len(CStr(Pos))) & CStr(Pos))
                RecalculateColumnNames(delete:=False)
                UpdateBox()
                UpdateGrid()
                Exit For
            End If
        Next I
        ' Puts the caret back near the click and allows for the ruler's length change; for a click
        ' before the ruler's end the quotient is 0, so the caret returns to the clicked index.
        txtData.SelectionStart = RichTextBox1Index + (txtData.Lines(0).Length - TextLines) * (RichTextBox1Index \ TextLines)
        txtData.ScrollToCaret()
        RefreshSelected()
    End Sub

    Private Sub TxtEnd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtEnd.KeyDown
        If eventArgs.KeyValue = System.Windows.Forms.Keys.Enter Then
            ModifyEnd()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtEnd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEnd.Enter
        ' Remembers the value on entry so Leave only applies a real change.
        previousEnd = CShort(Trim(txtEnd.Text))
    End Sub

    Private Sub TxtEnd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEnd.Leave
        ' Skips ModifyEnd when the value was not changed, so tabbing through shows no validation
        ' messages.
        If Val(Trim(txtEnd.Text)) <> previousEnd Then
            ModifyEnd()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtLength_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLength.Enter
        previousLength = GetAnyInteger(txtLength.Text.Trim)
    End Sub

    Private Sub TxtFieldName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtFieldName.KeyDown
        If eventArgs.KeyValue = System.Windows.Forms.Keys.Enter Then
            ModifyFieldName()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtFieldName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFieldName.Leave
        ModifyFieldName()
        RefreshSelected()
    End Sub

    Private Sub TxtLength_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLength.KeyDown
        If eventArgs.KeyValue = System.Windows.Forms.Keys.Enter Then
            ModifyLength()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtLength_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLength.Leave
        If Val(Trim(txtLength.Text)) <> previousLength Then
            ModifyLength()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtSeparatorValue_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSeparatorValue.KeyDown
        If eventArgs.KeyValue = System.Windows.Forms.Keys.Enter Then
            ModifyStart()
            RefreshSelected()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when num matches an entry after trimming. When remove is True and the match is
    ''' not the first entry, it is deleted and the views are redrawn.
    ''' </summary>
    Private Function CheckListForExisting(ByRef num As String, ByRef remove As Boolean) As Boolean
        For i As Integer = 0 To SepList.Count - 1
            If Trim(SepList.Item(i)) = Trim(num) Then
                If remove And i <> 0 Then
                    SepList.RemoveAt(i)
                    UpdateBox()
                    UpdateGrid()
                End If
                Return True
            End If
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Accepts only numbers from 1 to recordLength; this range check is shared by start, end,
    ''' length and create entries.
    ''' </summary>
    Private Function CheckValidEntry(ByRef entry As String) As Boolean
        If IsNumeric(entry) Then
            If Val(entry) >= 1 And Val(entry) <= recordLength Then
                Return True
            Else
                MsgBox(Lt("Value entered must be between 1 and") & Space(1) & CStr(recordLength), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
            End If
        Else
            ' The non-numeric message only appears when txtSeparatorValue holds text; otherwise
            ' the entry is rejected silently.
            If Trim(txtSeparatorValue.Text) <> "" Then
                MsgBox(Lt("Value entered must be a numeric value"), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Draws the preview: a ruler line, then each sample line cut at the separators with red bars
    ''' between fields. Without separators it shows the plain lines.
    ''' </summary>
    Private Sub UpdateBox()
        Dim rtf As String
        Dim SList, Ptr As Integer
        If SepList.Count > 0 Then
            ' Fixedsys is a fixed-width font, so ruler marks line up with data columns. Color 1 is
            ' red for bars; \cf0 is the default text color.
            rtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Fixedsys;}}"
            rtf = rtf & "{\colortbl ;\red255\green0\blue0;\red0\green0\blue0;}"
            SList = 0
            Ptr = 1
            ' Example with entries {1, 6, 21} and recordLength 20: the ruler is
            ' "|....x|....x....x....x|". Ptr stays on a column while its bar is drawn, so the loop
            ' needs recordLength plus one pass per separator.
            For I As Integer = 1 To recordLength + SepList.Count
                If Ptr = Val(SepList.Item(SList)) Then
                    rtf = rtf & "\cf1 |"
                    SList = SList + 1
                    If SList >= SepList.Count Then Exit For
                ElseIf Ptr Mod 5 = 0 Then
                    rtf = rtf & "\cf0 x"
                    Ptr += 1
                Else
                    rtf = rtf & "\cf0 ."
                    Ptr += 1
                End If
            Next I
            rtf = rtf & "\par"
            For I As Integer = 1 To SampleSize
                ' Text before the first start, usually nothing since the first start is 1, and
                ' then a bar.
                rtf &= "\cf0 " & EscapeRtf(Mid(dataLine(I - 1), 1, GetAnyInteger(SepList.Item(0)) - 1)) & "\cf1 |"
                For J As Integer = 0 To SepList.Count - 2
                    rtf &= "\cf0 " & EscapeRtf(Mid(dataLine(I - 1), GetAnyInteger(SepList.Item(J)), GetAnyInteger(SepList.Item(J + 1)) - GetAnyInteger(SepList.Item(J)))) & "\cf1 |"
                Next
                ' Anything past the end marker is shown after the final bar.
                rtf &= "\cf0 " & EscapeRtf(Mid(dataLine(I - 1), GetAnyInteger(SepList.Item(SepList.Count - 1)))) & "\par"
            Next
            txtData.Rtf = rtf & "}"
        Else
            txtData.Text = ""
            For I As Integer = 0 To SampleSize - 1
                txtData.Text = txtData.Text & dataLine(I) & System.Environment.NewLine
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Escapes the backslash first so the braces' added backslashes are not doubled; Nothing
    ''' becomes an empty string.
    ''' </summary>
    Private Shared Function EscapeRtf(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    ''' <summary>
    ''' Rereads the sample lines for the preview and rebuilds SepList from Compare's merged
    ''' boundaries. The first start is 1, each kept boundary adds one, and recordLength + 1 ends the
    ''' list.
    ''' </summary>
    Private Sub InitDataDisplay()
        ' Code pages 65001, 1252 and 437 get explicit encodings; any other value uses
        ' StreamReader's default detection.
        If CharacterSet = "65001" Then
            Using objReader As New System.IO.StreamReader(filename, System.Text.Encoding.UTF8)
                ReadDataFile(objReader)
            End Using
        ElseIf CharacterSet = "1252" Or CharacterSet = "437" Then
            Using objReader As New System.IO.StreamReader(filename, System.Text.Encoding.GetEncoding(Integer.Parse(CharacterSet)))
                ReadDataFile(objReader)
            End Using
        Else
            Using objReader As New System.IO.StreamReader(filename)
                ReadDataFile(objReader)
            End Using
        End If

        SepList.Clear()
        SepList.Add(Space(spacing - Len(CStr(1))) & CStr(1))
        For I As Integer = 1 To Starts.Length - 1
            If Starts(I, 1) = 0 Then
                ' The end marker is added at the first zero, but only when the record is longer
                ' than the last boundary.
                If recordLength > Starts(I - 1, 1) Then SepList.Add(Space(spacing - Len(CStr(recordLength + 1))) & CStr(recordLength + 1))
                Exit For
            Else
                ' Adds 1 because Process stored the column before each field's first character.
                SepList.Add(Space(spacing - Len(CStr(Starts(I, 1) + 1))) & CStr(Starts(I, 1) + 1))
            End If
        Next I
        ' Gives one empty name slot per entry plus one spare, so every grid row falls back to its
        ' default label.
        ReDim Me.columnNames(SepList.Count)
    End Sub

    ''' <summary>
    ''' Fills dataLine and sets recordLength to the longest line read.
    ''' </summary>
    Private Sub ReadDataFile(ByVal objReader As IO.StreamReader)
        Dim maxLength As Integer = 0
        For I As Integer = 0 To SampleSize - 1
            dataLine(I) = objReader.ReadLine()
            If (dataLine(I) Is Nothing) Then
                ' A shorter file lowers SampleSize to the number of lines read, which later loops
                ' rely on to skip empty slots.
                SampleSize = I
                Exit For
            Else
                If dataLine(I).Length > maxLength Then maxLength = dataLine(I).Length
            End If
        Next
        recordLength = maxLength
    End Sub

    ''' <summary>
    ''' Rebuilds the field grid from SepList: name, start, end (next start - 1) and length (next
    ''' start - start) for each field.
    ''' </summary>
    Private Sub UpdateGrid()
        Dim StartPos As Short
        Dim FieldLength As Short
        Dim Naming As String
        dbGridFieldList.Rows.Clear()
        For i As Integer = 0 To SepList.Count - 2
            Naming = "F" & CStr(i + 1)
            If Not columnNames Is Nothing AndAlso Not i > columnNames.Length - 1 Then
                If Not String.IsNullOrWhiteSpace(columnNames(i)) Then Naming = columnNames(i)
            End If
            ' StartPos is actually the field's end column; RefreshSelected shows it in txtEnd.
            StartPos = CShort(GetAnyShort(SepList(i + 1)) - 1)

            FieldLength = CShort(GetAnyShort(SepList(i + 1)) - GetAnyShort(SepList(i)))
            dbGridFieldList.Rows.Add(New Object() {Naming, Val(SepList(i)), StartPos, FieldLength})
        Next

    End Sub

    ''' <summary>
    ''' Applies a new end column for the selected field by moving the next field's start to end + 1.
    ''' The last field's end is the fixed record end.
    ''' </summary>
    Private Sub ModifyEnd()
        Dim tmp As String = txtEnd.Text
        If Not CheckValidEntry(tmp) Then Exit Sub
        ' Entries store starts, so an end of 7 becomes a separator of 8.
        Dim newEnd As Short = CShort(GetAnyShort(txtEnd.Text) + 1)
        ' The selected row plus one is the SepList index of the separator that closes that field.
        Dim field As Integer = dbGridFieldList.SelectedRows(0).Index + 1
        If field = -1 Then Exit Sub
        If field = SepList.Count - 1 And newEnd <> Val(SepList.Item(field)) Then
            MsgBox(Lt("Can not change the end value for the last field"), 0 + 0, Lt("Fixed Length"))
            txtEnd.Text = CStr(Val(SepList.Item(field)) - 1)
        ElseIf field = SepList.Count - 1 Then
            txtEnd.Text = CStr(Val(SepList.Item(field)) - 1)
        ElseIf newEnd >= Val(SepList.Item(field + 1)) Then
            MsgBox(Lt("New end can not be greater than the start of the end of the next field"), 0 + 0, Lt("Fixed Length"))
            dbGridFieldList.Rows(field - 1).Selected = True
            txtEnd.Text = CStr(Val(SepList.Item(field)) - 1)
        ElseIf field > 0 And newEnd <= Val(SepList.Item(field - 1)) Then
            MsgBox(Lt("New end can not be less than the the start of the field"), 0 + 0, Lt("Fixed Length"))
            dbGridFieldList.Rows(field - 1).Selected = True
            txtEnd.Text = CStr(Val(SepList.Item(field)) - 1)
        Else
            ' Example: entries {1, 6, 12, 21}, row 0, end 7; 8 passes both checks, and the list
            ' becomes {1, 8, 12, 21}.
            SepList.RemoveAt(field)
            SepList.Insert(field, Space(spacing - CStr(newEnd).Trim.Length) & Trim(CStr(newEnd)))
            UpdateBox()
            UpdateGrid()
            dbGridFieldList.Rows(CurrentField).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the typed name for the selected field after rejecting a case-insensitive duplicate of
    ''' another field's name.
    ''' </summary>
    Private Sub ModifyFieldName()
        Dim field As String = Trim(txtFieldName.Text)
        For i As Integer = 0 To columnNames.Length - 1
            If Not String.IsNullOrWhiteSpace(field) Then
                If i <> CurrentField Then
                    If columnNames(i) IsNot Nothing Then
                        If columnNames(i).ToUpper.Equals(field.ToUpper) Then
                            MsgBox(Lt("Field name already exists. Cannot have duplicate field names."), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Lt("Duplicate Field Name"))
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Next

        ' If the name equals the text built from Le("F") and the row number, an empty name is
        ' stored, so UpdateGrid shows its default label.
        If field.ToUpper.Equals(Le("F") & CStr(CurrentField + 1)) Then
            columnNames(CurrentField) = ""
        Else
            columnNames(CurrentField) = field
        End If
        UpdateGrid()
    End Sub


    ''' <summary>
    ''' Moves the selected field's start, which also moves the previous field's end. Row 0's start
    ''' is fixed at its current value.
    ''' </summary>
    Private Sub ModifyStart()
        If Not CheckValidEntry(txtSeparatorValue.Text) Then Exit Sub
        Dim newstart As Short = GetAnyShort(txtSeparatorValue.Text)
        Dim field As Integer = dbGridFieldList.SelectedRows(0).Index
        If field = -1 Then Exit Sub
        If field = 0 And newstart <> Val(SepList.Item(field)) Then
            MsgBox(Lt("Can not change the start value for the first field"), 0 + 0, Lt("Fixed Length"))
            txtSeparatorValue.Text = CStr(Val(SepList.Item(field)))
        ElseIf field = 0 Then
            txtSeparatorValue.Text = CStr(Val(SepList.Item(field)))
        ElseIf newstart > Val(SepList.Item(field + 1)) - 1 Then
            MsgBox(Lt("New start can not be greater than the the end of the field"), 0 + 0, Lt("Fixed Length"))
            txtSeparatorValue.Text = CStr(Val(SepList.Item(field)))
        ElseIf field > 0 And newstart <= Val(SepList.Item(field - 1)) Then
            MsgBox(Lt("New start can not be less than the the start of the previous field"), 0 + 0, Lt("Fixed Length"))
            txtSeparatorValue.Text = CStr(Val(SepList.Item(field)))
        Else
            SepList.RemoveAt(field)
            SepList.Insert(field, Space(spacing - CStr(newstart).Trim.Length) & Trim(CStr(newstart)))
            UpdateBox()
            UpdateGrid()
            dbGridFieldList.Rows(CurrentField).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Applies a new length by moving the following separator to start + length. The last field's
    ''' length is fixed by the end marker.
    ''' </summary>
    Private Sub ModifyLength()
        Dim newstart As Short
        Dim field As Integer

        Dim tmp As String = txtLength.Text
        If Not CheckValidEntry(tmp) Then Exit Sub

        ' Example: start 1 and length 3 give a new separator of 4 for the next field.
        newstart = CShort(Val(txtLength.Text) + Val(SepList.Item(dbGridFieldList.SelectedRows(0).Index)))
        field = dbGridFieldList.SelectedRows(0).Index + 1
        If field = -1 Then Exit Sub
        If field = SepList.Count - 1 Then
            MsgBox(Lt("Can not change the length of the last field"), 0 + 0, Lt("Fixed Length"))
            txtLength.Text = CStr(Val(SepList.Item(field)) - Val(SepList.Item(field - 1)))
        ElseIf newstart >= Val(SepList.Item(field + 1)) Then
            MsgBox(Lt("New length can not extend beyond the end of the next field"), 0 + 0, Lt("Fixed Length"))
            txtLength.Text = CStr(Val(SepList.Item(field)) - Val(SepList.Item(field - 1)))
        Else
            SepList.RemoveAt(field)
            SepList.Insert(field, Space(spacing - CStr(newstart).Trim.Length) & Trim(CStr(newstart)))
            UpdateBox()
            UpdateGrid()
            dbGridFieldList.Rows(CurrentField).Selected = True
        End If
    End Sub

    Private Sub TxtSeparatorValue_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSeparatorValue.Leave
        ModifyStart()
        RefreshSelected()
    End Sub

    ''' <summary>
    ''' Initialization
    ''' </summary>
    ''' <param name="parent">Calling form</param>
    ''' <param name="fixedName">Data file name</param>
    ''' <param name="fixedPath">Path to file</param>
    ''' <param name="header">Is file delimited with header?</param>
    ''' <param name="_CharacterSet">Program Utf value</param>
    ''' <returns>windows dialog result, cancel or ok</returns>
    Public Function DoFixedLength(ByRef parent As Form, ByRef fixedName As String, ByRef fixedPath As String, ByVal header As Boolean, ByVal _CharacterSet As String) As DialogResult
        CharacterSet = _CharacterSet
        hasHeader = header
        SaveTemplate = False
        fixedFileName = fixedName
        fixedFilePath = fixedPath
        ' Defaults to Cancel so any close other than cmdNewFile returns Cancel.
        Me.DialogResult = DialogResult.Cancel
        ' The file is scanned and the grid filled before the modal dialog is shown.
        DoCommon()
        Return Me.ShowDialog(parent)
    End Function

    Private Sub DoCommon()
        Dim i As Integer
        Dim j As Short

        ' Starts with a nonzero field index; the selection code below then sets CurrentField from
        ' the grid.
        CurrentField = 1

        ' Failures during the scan or reading jump to NoInputFile.
        On Error GoTo NoInputFile
        lblInput.Text = fixedFilePath & "\" & fixedFileName
        filename = fixedFilePath & "\" & fixedFileName
        ' Clears Starts so lines Process does not reach stay zero for Compare.
        For j = 0 To MaxFields
            For i = 0 To SampleSize
                Starts(j, i) = 0
            Next i
        Next j
        ' PostProcess runs before InitDataDisplay, so Process and Compare use SampleSize before
        ' ReadDataFile lowers it to the lines read.
        PostProcess()
        InitDataDisplay()
        UpdateBox()
        UpdateGrid()
        ' Loads the edit boxes from the selected row, or selects row 0 when none is selected.
        If dbGridFieldList.SelectedRows.Count > 0 Then
            RowSelected(dbGridFieldList.SelectedRows(0).Index)
        ElseIf dbGridFieldList.Rows.Count > 0 Then
            dbGridFieldList.Rows(0).Selected = True
            RowSelected(0)
        End If

        txtSeparatorValue.Enabled = True
        txtEnd.Enabled = True
        txtLength.Enabled = True
        txtData.Enabled = True
        txtCreate.Enabled = True
        cmdNewFile.Enabled = True
        cmdSaveTemplate.Enabled = True
        cmdLoadTemplate.Enabled = True
        cmdCreate.Enabled = True
        Exit Sub
NoInputFile:
        ' Error number 32755 ends setup with no message; any other error is reported as fatal
        ' through GenericError.
        If Err.Number = 32755 Then Exit Sub
        GenericError(Err, "IADD:2161", MessageType.mtFatal, False)
    End Sub

    ''' <summary>
    ''' remove or add a column name for a fixed field file
    ''' </summary>
    ''' <param name="delete">false if adding this name, else removing this name</param>
    ''' <remarks>It uses SepList.items to figure what name to delete/add</remarks>
    Private Sub RecalculateColumnNames(ByVal delete As Boolean)
        'Code to remove old columns
        If delete Then
            ' Delete mode copies every name except the one at CurrentField into an array of the
            ' same size, and the loop stops before the final slot. Example: [a, b, c, d] with
            ' CurrentField 1 becomes [a, c, Nothing, Nothing].
            Dim newColumnNames(columnNames.Length - 1) As String
            Dim x As Integer, i As Integer
            x = 0
            For i = 0 To columnNames.Length - 2 Step 1
                If i = CurrentField Then i += 1
                newColumnNames(x) = columnNames(i)
                x += 1
            Next i
            columnNames = Nothing
            ReDim columnNames(newColumnNames.Length - 1)
            newColumnNames.CopyTo(columnNames, 0)
        Else
            ' Add mode grows the array by one and finds the new entry's index by matching
            ' txtCreate's text in SepList. Names from that index on shift up and the slot is
            ' blanked; [a, b, N] with index 1 becomes [a, "", b, N].
            ReDim Preserve columnNames(columnNames.Length)
            Dim indx As Integer
            Dim index As Integer
            For indx = 0 To SepList.Count - 1
                If Trim(SepList.Item(indx)) = Trim(txtCreate.Text) Then
                    index = indx
                    Exit For
                End If
            Next

            'Move all the elements to insert the new column name
            If index > 0 Then
                ' Index 0 is never shifted, since the first entry cannot be added twice.
                For indx = columnNames.Length - 1 To index Step -1
                    columnNames(indx) = columnNames(indx - 1)
                Next
                columnNames(index) = ""
            End If
        End If
    End Sub

    Private Sub DbGridFieldList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles _
            dbGridFieldList.CellClick
        RowSelected(e.RowIndex)
    End Sub

    Private Sub DbGridFieldList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles _
            dbGridFieldList.CellContentClick
        RowSelected(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Row index -1 comes from a header click and selects row 0. Otherwise an in-range row becomes
    ''' CurrentField and fills the edit boxes.
    ''' </summary>
    Private Sub RowSelected(selectedField As Integer)
        If -1 = selectedField Then
            Me.dbGridFieldList.Rows(0).Selected = True
            selectedField = 0
        End If
        If selectedField < dbGridFieldList.Rows.Count Then
            Me.dbGridFieldList.Rows(selectedField).Selected = True
            CurrentField = selectedField
            RefreshSelected()
        End If
    End Sub

    Private Sub RefreshSelected()
        ' Copies the row's name, start, end and length cells into the edit boxes, so those boxes
        ' always show grid values.
        txtFieldName.Text = dbGridFieldList.Item(0, CurrentField).Value.ToString()
        txtSeparatorValue.Text = dbGridFieldList.Item(1, CurrentField).Value.ToString()
        txtEnd.Text = dbGridFieldList.Item(2, CurrentField).Value.ToString()
        txtLength.Text = dbGridFieldList.Item(3, CurrentField).Value.ToString()

        Me.dbGridFieldList.Rows(CurrentField).Selected = True
    End Sub

    Private Sub FormFixedLength2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub DbGridFieldList_KeyDown(sender As Object, e As KeyEventArgs) Handles dbGridFieldList.KeyDown
        ' Tab moves from the grid to the field-name box and Shift+Tab to Cancel.
        If e.KeyCode = Keys.Tab Then
            If e.Modifiers = Keys.Shift Then
                Me.cmdCancel.Select()
            Else
                Me.txtFieldName.Select()
            End If

        End If
    End Sub

End Class
