' Lets the user mark field boundaries in a fixed-length text file and then build a schema from
' them. DoFixedLength calls DoCommon, which samples up to 50 lines. Process records, for each
' line, the positions where runs of two or more spaces end, and Compare merges these into the
' positions found on more than 10% of the lines. InitDataDisplay then rereads the lines in the
' chosen code page and turns those positions into SepList. SepList is the shared state: an
' ascending list of 1-based field starts, each stored right-aligned in ten characters, whose first
' entry is 1 and whose last entry is normally recordLength + 1. columnNames holds the matching
' field names. Each change to SepList is followed by UpdateBox, which redraws the RTF preview, and
' UpdateGrid, which rebuilds the field list; RefreshSelected then copies the selected row into the
' edit boxes.
Option Compare Text

#Region "Imports"

Imports System.IO
Imports System.Text
Imports iAddress.modGeneralProperties
Imports iAddress.modISDEBugs
Imports iAddress.modStandardUtils

#End Region

Friend Class FormFixedLength2
    Inherits System.Windows.Forms.Form
#Region "Variables"

    ''' <summary>
    ''' Number of lines actually sampled; ReadDataFile lowers it for short files. It must never
    ''' exceed MaxSampleSize, which fixes the array bounds.
    ''' </summary>
    Private SampleSize As Integer = 50

    ''' <summary>
    ''' Sets the sample dimension of Starts and the size of dataLine. DoCommon resets SampleSize to
    ''' this value before every sampling pass.
    ''' </summary>
    Private Const MaxSampleSize As Short = 50
    ''' <summary>
    ''' Upper bound on the position slots stored per line in Starts and on the passes made by the
    ''' merge in Compare.
    ''' </summary>
    Private Const MaxFields As Short = 200
    ''' <summary>
    ''' Compare keeps a position only when more than SampleSize * PercentMatch lines share it. With
    ''' 50 samples that means more than 5, so at least 6 lines.
    ''' </summary>
    Private Const PercentMatch As Double = 0.1
    ''' <summary>
    ''' The first index is the position slot and the second is the sample row, from 1 to SampleSize.
    ''' Process fills one row per line, with slot 0 holding 1. Compare then overwrites row 1 with
    ''' the merged positions, ended by a 0 slot, and PostProcess and InitDataDisplay read that row.
    ''' </summary>
    Private ReadOnly Starts(MaxFields, MaxSampleSize) As Integer
    ''' <summary>
    ''' File number from FreeFile. Process opens the file under this number and PostProcess closes
    ''' it, so the two must run as a pair. DoCommon also uses this variable as a loop counter before
    ''' Process reassigns it.
    ''' </summary>
    Private fi As Integer
    Private Const spacing As Short = 10 'Tenths of an inch
    ''' <summary>
    ''' Length of the longest sampled line, set by ReadDataFile. Positions typed by the user must
    ''' lie between 1 and this value.
    ''' </summary>
    Private recordLength As Integer
    ''' <summary>
    ''' Index of the selected grid row, which is also the SepList index of that field's start. Some
    ''' handlers set it to another SepList index before calling RecalculateColumnNames and then step
    ''' it back.
    ''' </summary>
    Private CurrentField As Integer
    ''' <summary>
    ''' previousLength and previousEnd capture a box's value when it gains focus, so the Leave
    ''' handlers rerun validation only when the value has actually changed.
    ''' </summary>
    Private previousLength As Integer
    Private previousEnd As Integer

    Private filename As String
    ''' <summary>
    ''' Sampled lines as read, with index 0 holding the first line of the file. Only the first
    ''' SampleSize entries are valid.
    ''' </summary>
    Private ReadOnly dataLine(MaxSampleSize) As String
    Private fixedFileName As String
    Private fixedFilePath As String
    Public SaveTemplateFileName As String

    Private SaveTemplate As Boolean
    Private hasHeader As Boolean
    ''' <summary>
    ''' Field names indexed like the fields in SepList. An empty or Nothing entry makes UpdateGrid
    ''' show the default F number instead. The array can be longer than the number of fields.
    ''' </summary>
    Private columnNames() As String

    '"SepList" collection holds separator values of fixed fields.
    Private SepList As New List(Of String)
    ''' <summary>
    ''' Code page as text. "65001", "1252" and "437" select a specific encoding in InitDataDisplay,
    ''' and the value is also passed on when the schema is built.
    ''' </summary>
    Private CharacterSet As String

    Private inFileOptions As InputFileOptions

#End Region

    Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the start typed in txtCreate as a new separator. The value must not already be in
    ''' SepList and must lie between 1 and recordLength.
    ''' </summary>
    Private Sub CmdCreate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCreate.Click
        Dim bNumInserted As Boolean = False

        Dim temp_Renamed As String = txtCreate.Text

        If CheckListForExisting(temp_Renamed, False) Then
            temp_Renamed = "Value is already in the list"
            MsgBox(Lt(temp_Renamed), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
            Exit Sub
        End If

        temp_Renamed = txtCreate.Text

        If CheckValidEntry(temp_Renamed) Then

            If SepList.Count >= 2 Then

                ' Inserting the value before the first pair that brackets it keeps SepList
                ' ascending. Example: with 1,5,9,11, typing 7 inserts at index 2, giving
                ' 1,5,7,9,11, which splits field 5–8 into 5–6 and 7–8.
                For Tmp As Integer = 0 To SepList.Count - 2

                    If Val(txtCreate.Text) > Val(SepList(Tmp)) And Val(txtCreate.Text) < Val(SepList(Tmp + 1)) Then
                        ' Entries are stored right-aligned in ten characters, as everywhere
                        ' SepList is written; every reader goes through Val, GetAnyInteger or
                        ' Trim.
                        SepList.Insert(Tmp + 1, Space(10 - Len(txtCreate.Text)) & txtCreate.Text)
                        bNumInserted = True
                        Exit For
                    End If

                Next
            End If

            ' Reached only when no pair brackets the value, which includes any list with fewer
            ' than two entries.
            If Not bNumInserted Then
                SepList.Add(Space(10 - Len(txtCreate.Text)) & txtCreate.Text)
            End If

            ' RecalculateColumnNames(False) finds the new entry by txtCreate.Text, so the box must
            ' still hold the value. The new field gets a blank name and the field that was split
            ' keeps its own name.
            RecalculateColumnNames(False)
            UpdateBox()
            UpdateGrid()
            dbGridFieldList.Rows(0).Selected = True
            RowSelected(0)
            RefreshSelected()
        End If

    End Sub

    ''' <summary>
    ''' Replaces every separator with ones built from a list of field lengths. The names shown in
    ''' the grid are copied first, because UpdateGrid later rebuilds the grid from columnNames.
    ''' </summary>
    Private Sub CmdFixedLengthByLength_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdFixedLengthByLength.Click

        ' The array is reallocated only when the grid has more than one row. The copy takes the
        ' displayed text, so default F numbers become stored names.
        If 0 < dbGridFieldList.Rows.Count - 1 Then
            ReDim columnNames(CType(dbGridFieldList.Rows.Count - 1, Integer))
        End If
        For row As Integer = 0 To dbGridFieldList.Rows.Count - 1
            columnNames(row) = dbGridFieldList(0, row).Value.ToString
        Next

        Dim objArray() As Integer
        Dim I As Integer

        Using objCalc As FormFixedLengthByLength = New FormFixedLengthByLength
            objArray = objCalc.GetFixedLengthValues(recordLength)
        End Using

        ' A non-zero length counts as True. An empty result, or a first length below 1, leaves the
        ' separators unchanged.
        If objArray.Length Then
            If objArray(0) < 1 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        CurrentField = 1

        If objArray.Length <> columnNames.Length Then
            ' Resizes columnNames to objArray.Length + 1 slots when the counts differ, keeping the
            ' existing names.
            ReDim Preserve columnNames(objArray.Length)
        End If

        SepList.Clear()

        ' SepList becomes the running totals of the lengths, starting from 1. Example: lengths
        ' 3,4,5 give 1,4,8,13, where 13 is one past the end of the last field.
        I = 1
        SepList.Add(Space(10 - Len(I & "")) & I)


        For Each lng As Integer In objArray
            I += lng
            SepList.Add(Space((10 - Len(I & ""))) & I)
        Next

        UpdateBox()
        UpdateGrid()
    End Sub

    ''' <summary>
    ''' Replaces SepList and columnNames with the contents of a chosen template file, provided the
    ''' template ends exactly at recordLength + 1.
    ''' </summary>
    Private Sub CmdLoadTemplate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdLoadTemplate.Click
        Dim temp As String
        Dim SelectOld As String = ""
        Dim tempSepList() As String = New String(SepList.Count - 1) {}
        Dim temp1 As Integer

        ' The copy is taken before SepList is cleared, so a template that doesn't fit the file can
        ' be put back.
        SepList.CopyTo(tempSepList)


        Try
            Dim strTemplateFile As String
            Using dialog As New OpenFileDialog With {.Filter = "Templates (*.tpl)|*.tpl", .InitialDirectory = GetTemplatePath()}
                If dialog.ShowDialog = DialogResult.Cancel Then Return

                strTemplateFile = dialog.FileName()
                If String.IsNullOrEmpty(strTemplateFile) OrElse Not IO.File.Exists(strTemplateFile) Then Return
            End Using
            Dim oJSONTemplate As New JSONFixedLengthTemplate(strTemplateFile)
            Dim strTemp() As String = New String(0) {}

            SepList.Clear()

            For Each line As String In oJSONTemplate.GetTemplateFileValues

                ' Each template line is either "name,start" or just "start". The text before the
                ' first comma is the name.
                temp1 = InStr(1, line, ",")
                If temp1 > 0 Then
                    temp = Mid(line, 1, temp1 - 1)
                    line = Trim(Mid(line, temp1 + 1))
                Else
                    temp = ""
                End If

                ' Any start beyond recordLength + 1 aborts the load. InitDataDisplay then rebuilds
                ' SepList from the detected positions rather than from the snapshot, and the
                ' Finally block redraws.
                If Val(line) > recordLength + 1 Then
                    MsgBox(Lt("Value in template larger than record length"), vbExclamation, Lt("Error"))
                    InitDataDisplay()
                    Exit Sub
                End If

                ' dont allow multiple fields to be in the SepList with the same 
                ' value. Can happen by using Profile loads with certain profiles

                If SelectOld <> line Then
                    ' SelectOld holds only the previous line, so only adjacent duplicates are
                    ' dropped. strTemp grows in step with SepList, so strTemp(i) names SepList(i).
                    SepList.Add(Space(10 - line.Trim.Length) & Trim(line))
                    ReDim Preserve strTemp(SepList.Count - 1)
                    strTemp(strTemp.Length - 1) = temp
                End If

                SelectOld = line
            Next

            ' The last entry must equal recordLength + 1; for a record length of 120 that means
            ' 121. Integer.Parse accepts leading spaces, so the padded entry parses.
            If SepList.Count = 0 OrElse Integer.Parse(SepList(SepList.Count - 1)) <> recordLength + 1 Then
                ' reload
                SepList.Clear()
                SepList.AddRange(tempSepList)

                MsgBox(Lt("Profile does not match file record length."), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                ' The last name slot is not copied, because the last entry marks the end of the
                ' record rather than a field.
                ReDim columnNames(strTemp.Length - 1)
                For index As Integer = 0 To strTemp.Length - 2
                    columnNames(index) = strTemp(index)
                Next
                UpdateBox()
                UpdateGrid()

                SaveTemplateFileName = strTemplateFile
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADD:2159"))
        Finally
            ' Finally runs on every exit from the Try block, including the returns after the
            ' dialog and the Exit Sub above, so the display is redrawn from SepList each time.
            UpdateBox()
            UpdateGrid()
        End Try
    End Sub

    Private Sub CmdNewFile_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNewFile.Click

        Dim Msg As String

        ' A count of at most four entries means at most three fields.
        If SepList.Count <= 4 Then
            Msg = "The current number of fields might not contain enough information for iAddress, continue?"
            If MsgBox(Lt(Msg), vbYesNo, Lt("Warning")) = MsgBoxResult.No Then Exit Sub
        End If

        ' make the schema
        inFileOptions.fixedLengthSchema = CreateFixedLengthSchemaWithHeaders(fixedFileName, fixedFilePath, SepList, hasHeader, columnNames, CharacterSet)
        ' This is the value that ShowDialog returns to DoFixedLength. Closing by any other path
        ' leaves the Cancel preset there.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs Process and then Compare. For each merged start that has a following one, it adds to
    ''' dataGrid a header row, the slot's value from every sample row, a Stop row, and SampleSize
    ''' copies of the next merged start minus one.
    ''' </summary>
    Private Sub PostProcess()
        Dim I As Integer

        Process()
        Compare()

        dataGrid.ClearSelection()

        Dim v As Integer

        For I = 0 To MaxFields - 1
            If Starts(I + 1, 1) = 0 Then Exit For
            dataGrid.Rows.Add(New Object() {"Field #" & I + 1})

            For v = 1 To SampleSize
                dataGrid.Rows.Add(New Object() {CStr(Starts(I, v))})
            Next

            dataGrid.Rows.Add(New Object() {"Stop"})

            For v = 1 To SampleSize
                dataGrid.Rows.Add(New Object() {CStr(Starts(I + 1, 1) - 1)})
            Next
        Next

        ' Closes the file that Process opened under fi.
        FileClose(fi)
    End Sub

    Private Sub CmdRemove_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRemove.Click
        ' Removing SepList(CurrentField) deletes the selected field's start, which merges that
        ' field into the one before it. Example: with 1,5,9,11, removing row 1 gives 1,9,11, so
        ' the first field spans 1–8.
        CurrentField = dbGridFieldList.SelectedRows.Item(0).Index
        If CurrentField = 0 Then
            MsgBox(Lt("Can not remove the first field"), MsgBoxStyle.OkOnly, Text)
            Exit Sub
        End If
        ' More than two entries are required, so at least one field always remains.
        If CurrentField < SepList.Count And SepList.Count > 2 Then

            SepList.RemoveAt(CurrentField)

            ' Must run before CurrentField is decremented. It drops the name at CurrentField, so
            ' the merged field keeps the name of the field before it.
            RecalculateColumnNames(True)
            UpdateBox()
            UpdateGrid()
            ' Stepping back puts the selection on the merged field.
            CurrentField -= 1
            RefreshSelected()

        End If
    End Sub

    ''' <summary>
    ''' Keeps asking for a file name until one is chosen. Declining the overwrite prompt clears temp
    ''' so the dialog opens again, and accepting it deletes the old file first.
    ''' </summary>
    Private Sub CmdSaveTemplate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSaveTemplate.Click

        Dim temp As String = String.Empty
        Dim strSep As String
        Try
            While String.IsNullOrWhiteSpace(temp)
                temp = String.Empty
                Using dialog As New SaveFileDialog With {.FileName = "", .Filter = "Templates (*.tpl)|*.tpl", .OverwritePrompt = False, .InitialDirectory = GetTemplatePath()}
                    If dialog.ShowDialog() = DialogResult.Cancel Then
                        Return
                    End If

                    temp = dialog.FileName()

                    If IO.File.Exists(temp) Then
                        If MsgBox(Lt("Template already exists, overwrite?"), vbYesNo + vbQuestion, "iAddress™") = MsgBoxResult.No Then
                            temp = String.Empty
                        Else
                            IO.File.Delete(temp)
                        End If
                    End If
                End Using
            End While
            Dim tempTemplate As New JSONFixedLengthTemplate(temp)

            'for custom templates
            Dim templateDetails As String = String.Empty
            ' Writes one line per SepList entry, including the final end entry: "name,start" when
            ' a name is set, otherwise just "start". This is the format CmdLoadTemplate parses.
            For I As Integer = 0 To SepList.Count - 1
                strSep = Trim(SepList(I))
                If IsArrayInitialized(columnNames) AndAlso I <= columnNames.Length - 1 AndAlso columnNames(I) <> "" Then
                    strSep = columnNames(I) & "," & strSep
                End If
                ' A newline is added only between lines, never before the first.
                templateDetails &= If(String.IsNullOrWhiteSpace(templateDetails), "", vbNewLine) & strSep
            Next

            tempTemplate.ValuesFromFile(templateDetails)

            With New Template(tempTemplate)
                .UpdateTemplate(True)
                ' If the chosen file still does not exist after UpdateTemplate, the file from
                ' GetCacheFile is copied there, when that file exists.
                If Not IO.File.Exists(temp) Then
                    If IO.File.Exists(tempTemplate.GetCacheFile) Then
                        IO.File.Copy(tempTemplate.GetCacheFile, temp)
                    End If
                End If
            End With

            MsgBox(Lt("Template saved"), MsgBoxStyle.OkOnly, Lt("Saved"))
            SaveTemplateFileName = temp
        Catch ex As Exception
            GenericException(ex, Le("IADD:2160"))
        End Try
    End Sub

    ''' <summary>
    ''' Fills one row of Starts for each sampled line. Example: for "AB  CD  EF" the row holds
    ''' 1,4,8, and InitDataDisplay later turns 4 and 8 into starts 5 and 9.
    ''' </summary>
    Public Sub Process()

        ' This picks off the start point of fields by searching on two spaces 
        ' not inculding left and right padding. The right padding is not a 
        ' problem because the length of the field will sort itself out in a 
        ' later part of this class. Any left padding must be gotten rid of 
        ' at the time the field values are gotten and should not be a concern 
        ' of the importing class. 

        Dim strFieldText As String
        Dim strLine As String
        Dim row, column As Integer

        fi = FreeFile()
        FileOpen(fi, lblInput.Text, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        ' Rows are filled from SampleSize downward, so the file's first line lands in row
        ' SampleSize. Reaching the end of the file stops early and leaves the remaining rows at
        ' the zeros set by DoCommon.
        For row = SampleSize To 1 Step -1
            If EOF(fi) Then Exit For

            column = 0
            Starts(column, row) = 1
            column += 1

            strLine = GetLine(fi)

            'for EACH line find the next start of field, of there are tabs, and not spaces, this code will not work correctly
            Dim index As Integer = InStr(1, strLine, "  ")
            While index > 0
                strFieldText = Mid(strLine, index, Len(strLine))

                ' tempL counts the spaces from the match to the next non-space character, which
                ' moves index to the first character of the next field. The value stored is the
                ' column just before it.
                Dim tempL As Integer = Len(strFieldText) - Len(LTrim(strFieldText))
                index += tempL
                Starts(column, row) = index - 1
                column += 1

                ' A PC should be at the start of the data if the spaces finder dosen't find a start of field 
                ' it looks to see if there is a PC at the start of the data
                If Len(strFieldText) >= 8 Then
                    ' When IsPC accepts the six characters starting at the third non-space
                    ' character, an extra start at index + 1 is recorded.
                    If (IsPC(Mid(LTrim(strFieldText), 3, 6))) Then
                        Starts(column, row) = index + 1
                        column += 1
                    End If
                End If
                ' The search resumes at index, the first non-space character, so the same run of
                ' spaces is not found again. A line ending in spaces pushes index past the end,
                ' where InStr returns 0.
                index = InStr(index, strLine, "  ")
            End While

            ' Lets the window process messages once per line while the file is read.
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Merges the per-line rows of Starts, using junk(S) as the read cursor for row S. Each pass
    ''' takes the smallest positive value under the cursors, counts the rows showing it, and keeps
    ''' it if the count is high enough. Example: with 50 samples, a value on 30 lines is kept and
    ''' one on 4 lines is dropped.
    ''' </summary>
    Public Sub Compare()

        Dim iField As Integer
        Dim N As Integer
        Dim S As Integer
        Dim junk() As Integer = New Integer(MaxSampleSize) {}
        Dim temp() As Integer = New Integer(MaxFields) {}
        Dim N1 As Integer

        For S = 1 To SampleSize
            junk(S) = 0
        Next

        N1 = 0

        For N = 0 To MaxFields
            iField = Starts(junk(1), 1)

            ' Taking the maximum first lets the next loop bring iField down to the smallest
            ' positive value. If every cursor reads 0, iField stays 0 and the merge ends.
            For S = 1 To SampleSize
                If Starts(junk(S), S) > iField Then
                    iField = Starts(junk(S), S)
                End If
            Next

            For S = 1 To SampleSize
                If Starts(junk(S), S) < iField And Starts(junk(S), S) > 0 Then
                    iField = Starts(junk(S), S)
                End If
            Next

            If iField = 0 Then Exit For

            Dim iMatches As Integer = 0

            For S = 1 To SampleSize
                If Starts(junk(S), S) = iField Then iMatches += 1
            Next

            If iMatches > SampleSize * PercentMatch Then
                temp(N1) = iField
                N1 += 1
            End If

            ' Only rows that showed the value advance, so the other rows offer their current value
            ' again on the next pass.
            For S = 1 To SampleSize
                If Starts(junk(S), S) = iField Then junk(S) += 1
            Next
        Next

        ' The kept values go back into row 1, followed by a 0 that marks the end for PostProcess
        ' and InitDataDisplay.
        For N = 0 To N1 - 1
            Starts(N, 1) = temp(N)
        Next
        If N1 <= MaxFields Then Starts(N1, 1) = 0
    End Sub

    Private Sub FormFixedLength2_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ' Load runs inside ShowDialog, after DoCommon has sampled the file, so the count of
        ' sampled lines is kept for later redraws.
        SampleSize = Math.Min(SampleSize, MaxSampleSize)
    End Sub

    ''' <summary>
    ''' A double-click on the ruler line adds a separator at the clicked column, or removes it if it
    ''' already exists.
    ''' </summary>
    Private Sub TxtData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtData.MouseDoubleClick
        Dim iWhere As Integer, idx As Integer, rows As Integer, colWidth As Integer

        ' figure what mouse double click did, add current mark.
        iWhere = txtData.GetCharIndexFromPosition(New Point(e.X, e.Y))
        rows = txtData.Lines(0).Length
        ' A RichTextBox separates lines with a single character, so each ruler-length line takes
        ' Length + 1 characters. colWidth equals iWhere only when the click falls on the first
        ' line, which is the ruler.
        colWidth = iWhere Mod (txtData.Lines(0).Length + 1)

        If colWidth = iWhere Then
            For idx = 0 To SepList.Count - 1
                ' Each separator bar before the click shifts the character index by one, so with
                ' idx bars in front, colWidth - idx + 1 is the 1-based data column. Example: on
                ' the ruler "|....|x...|.x|", character 7 gives 7-2+1 = 6 when idx is 2 and 6 <=
                ' 9, so the new start is 6.
                If colWidth - idx + 1 <= SepList(idx) Then

                    Dim newStart As Integer = colWidth - idx + 1

                    If newStart = 0 Then Exit Sub

                    txtCreate.Text = CStr(newStart)

                    ' The index is taken before CheckListForExisting, because that call removes
                    ' the entry.
                    Dim oldIndex As Integer = SepList.FindIndex(Function(s) Trim(s) = CStr(newStart))
                    ' An existing value is removed, except at index 0. The name of the field that
                    ' disappears is then dropped so the other names stay aligned.
                    If CheckListForExisting(CStr(newStart), True) Then
                        If oldIndex > 0 Then
                            CurrentField = oldIndex
                            RecalculateColumnNames(True)
                            UpdateGrid()
                            CurrentField -= 1
                        End If
                        Exit For
                    End If

                    ' Inserting at idx, before the first start that is not below newStart, keeps
                    ' SepList ascending. txtCreate was set above because
                    ' RecalculateColumnNames(False) locates the new entry by that text.
                    SepList.Insert(idx, Space(10 - Len(CStr(newStart))) & newStart)
                    RecalculateColumnNames(False)
                    UpdateBox()
                    UpdateGrid()
                    Exit For
                End If
            Next
            ' rows holds the ruler length from before the redraw. The caret is shifted by the
            ' change in that length for each whole ruler length in iWhere.
            txtData.SelectionStart = iWhere + (txtData.Lines(0).Length - rows) * (iWhere \ rows)
            txtData.ScrollToCaret()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtEnd_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtEnd.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ModifyEnd()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtEnd_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtEnd.Enter
        previousEnd = GetAnyShort(Trim(txtEnd.Text))
    End Sub

    Private Sub TxtEnd_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtEnd.Leave
        ' Get the current value of End
        If Val(Trim(txtEnd.Text)) <> previousEnd Then
            ' Runs only when the value differs from the one captured on Enter, so passing through
            ' the box doesn't trigger validation messages.
            ModifyEnd()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtLength_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtLength.Enter
        previousLength = GetAnyInteger(txtLength.Text.Trim)
    End Sub

    Private Sub TxtFieldName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtFieldName.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ModifyFieldName()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtFieldName_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtFieldName.Leave
        ModifyFieldName()
        RefreshSelected()
    End Sub

    Private Sub TxtLength_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtLength.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ModifyLength()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtLength_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtLength.Leave
        ' Get the current value of Length
        Dim Length As Short = GetAnyShort(Trim(txtLength.Text))
        ' Compared with the value captured in TxtLength_Enter, so ModifyLength runs only after a
        ' real change.
        If Length <> previousLength Then
            ModifyLength()
            RefreshSelected()
        End If
    End Sub

    Private Sub TxtSeparatorValue_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtSeparatorValue.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ModifyStart()
            RefreshSelected()
        End If
    End Sub

    ''' <summary>
    ''' Matches on trimmed text. When remove is True the match is deleted unless it is at index 0,
    ''' and the display is redrawn. Returns True whenever a match exists, even if nothing was
    ''' removed.
    ''' </summary>
    Private Function CheckListForExisting(ByRef num As String, ByRef remove As Boolean) As Boolean

        Dim Index As Integer

        For Index = 0 To SepList.Count - 1
            If Trim(SepList(Index)) = Trim(num) Then
                If remove And Index <> 0 Then
                    SepList.RemoveAt(Index)
                    UpdateBox()
                    UpdateGrid()
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Accepts a numeric value from 1 to recordLength. This one check covers starts, ends and
    ''' lengths. The non-numeric message appears only when txtSeparatorValue is non-blank, whichever
    ''' box supplied the entry; otherwise a non-numeric entry returns False without a message.
    ''' </summary>
    Private Function CheckValidEntry(ByRef entry As String) As Boolean
        Dim temp As String

        If IsNumeric(entry) Then
            If Val(entry) >= 1 And Val(entry) <= recordLength Then
                Return True
            Else
                temp = "Value entered must be between 1 and"
                MsgBox(Lt(temp) & Space(1) & recordLength, MsgBoxStyle.OkOnly, Lt("Fixed Length"))
            End If
        ElseIf Trim(txtSeparatorValue.Text) <> "" Then
            temp = "Value entered must be a numeric value"
            MsgBox(Lt(temp), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
        End If

        Return False
    End Function

    ''' <summary>
    ''' Builds RTF in the Fixedsys font, with colour 1 (red) for the bars: a ruler line followed by
    ''' each sampled line split at the separators.
    ''' </summary>
    Private Sub UpdateBox()

        Dim I As Integer
        Dim field_separator As Integer
        Dim D As Integer
        Dim tmpBuffer As String

        If SepList.Count > 0 Then
            tmpBuffer = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Fixedsys;}}"
            tmpBuffer = tmpBuffer & "{\colortbl ;\red255\green0\blue0;\red0\green0\blue0;}"
            I = 0
            D = 1

            ' D is the data column. At each separator a bar is emitted without advancing D, so the
            ' bar sits just before column D. Other columns show "." and every fifth column shows
            ' "x". The bound, recordLength + SepList.Count, covers every column plus every bar.
            ' Example: 1,5,9,11 draws "|....|x...|.x|".
            For field_separator = 1 To recordLength + SepList.Count
                If D = Val(SepList(I)) Then
                    tmpBuffer = tmpBuffer & "\cf1 |"
                    I += 1
                    If I < SepList.Count Then
                        Continue For
                    Else
                        Exit For
                    End If
                Else
                    If D Mod 5 = 0 Then
                        tmpBuffer = tmpBuffer & "\cf0 x"
                        D = D + 1
                    Else
                        tmpBuffer = tmpBuffer & "\cf0 ."
                        D = D + 1
                    End If
                End If
            Next
            tmpBuffer = tmpBuffer & "\par"

            For I = 1 To SampleSize
                ' Each line shows the text before the first start (empty when that start is 1),
                ' then each field's slice of length next minus start followed by a bar, then
                ' whatever follows the last entry.
                tmpBuffer = tmpBuffer & "\cf0 " & EscapeRtf(Mid(dataLine(I - 1), 1, GetAnyInteger(SepList(0)) - 1)) & "\cf1 |"

                For D = 0 To SepList.Count - 2
                    tmpBuffer = tmpBuffer & "\cf0 " & EscapeRtf(Mid(dataLine(I - 1), GetAnyInteger(SepList(D)), GetAnyInteger(SepList(D + 1)) - GetAnyInteger(SepList(D)))) & "\cf1 |"
                Next

                tmpBuffer = tmpBuffer & "\cf0 " & EscapeRtf(Mid(dataLine(I - 1), GetAnyInteger(SepList(SepList.Count - 1)))) & "\par"
            Next
            txtData.Rtf = tmpBuffer & "}"
        Else
            txtData.Text = ""

            For I = 0 To SampleSize - 1
                txtData.Rtf = txtData.Text & dataLine(I) & Environment.NewLine
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Backslashes are doubled first, so the backslashes added before braces are not doubled again.
    ''' Nothing becomes "".
    ''' </summary>
    Private Shared Function EscapeRtf(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    ' Displays the data lines without anything else.

    Private Sub InitDataDisplay()

        ' get the maximum length of a line in the file

        If CharacterSet = "65001" Then
            ' "65001" reads as UTF-8, and "1252" and "437" are read by their code page numbers.
            ' Any other value leaves the choice to StreamReader's own default.
            Using file_reader As New StreamReader(filename, Encoding.UTF8)
                ReadDataFile(file_reader)
            End Using
        ElseIf CharacterSet = "1252" Or CharacterSet = "437" Then
            Using file_reader As New StreamReader(filename, Encoding.GetEncoding(Integer.Parse(CharacterSet)))
                ReadDataFile(file_reader)
            End Using
        Else
            Using file_reader As New StreamReader(filename)
                ReadDataFile(file_reader)
            End Using
        End If

        ' Rebuilds SepList as 1, then each merged position from slot 1 onward plus one, up to the
        ' 0 terminator. recordLength + 1 is appended unless recordLength is not above the previous
        ' merged value. Example: merged 1,4,8,0 with recordLength 10 gives 1,5,9,11.
        SepList.Clear()
        SepList.Add(Space(10 - Len(CStr(1))) & 1)

        For I As Integer = 1 To Starts.Length - 1
            ' now convert these into field starting for the dbaSeparatorList collection

            'if a 0 in the starts list then have reached end of data list.

            If Starts(I, 1) = 0 Then
                If recordLength <= Starts(I - 1, 1) Then
                    Exit For
                End If
                SepList.Add(Space(10 - Len(CStr(recordLength + 1))) & recordLength + 1)
                Exit For
            Else
                SepList.Add(Space(10 - Len(CStr(Starts(I, 1) + 1))) & Starts(I, 1) + 1)
            End If
        Next
        ' Gives SepList.Count + 1 empty name slots, which is more slots than there are fields.
        ReDim columnNames(SepList.Count)
    End Sub

    ''' <summary>
    ''' Example: lines of 10, 12 and 8 characters give SampleSize 3 and recordLength 12.
    ''' </summary>
    Private Sub ReadDataFile(ByVal objReader As StreamReader)

        Dim maxLength As Integer = 0

        For I As Integer = 0 To SampleSize - 1
            ' get the next line of data.
            dataLine(I) = objReader.ReadLine

            If dataLine(I) Is Nothing Then
                ' SampleSize shrinks to the number of lines actually read, so later loops over
                ' dataLine stay within what was read. An empty file gives 0.
                SampleSize = I
                Exit For
            End If
            If dataLine(I).Length > maxLength Then
                maxLength = dataLine(I).Length
            End If
        Next

        recordLength = maxLength
    End Sub

    ''' <summary>
    ''' Adds one row per adjacent pair of entries, with end = next - 1 and length = next - start.
    ''' Example: starts 5 and 9 give end 8 and length 4.
    ''' </summary>
    Private Sub UpdateGrid()
        Dim c, f As Short
        Dim name As String

        dbGridFieldList.Rows.Clear()
        For I As Integer = 0 To SepList.Count - 2
            name = "F" & I + 1
            If Not columnNames Is Nothing Then
                If I < columnNames.Length AndAlso Not String.IsNullOrWhiteSpace(columnNames(I)) Then name = columnNames(I)
            End If
            f = CShort(GetAnyShort(SepList.Item(I + 1)) - 1)
            c = CShort(GetAnyShort(SepList.Item(I + 1)) - GetAnyShort(SepList.Item(I)))
            dbGridFieldList.Rows.Add(New Object() {name, Val(SepList.Item(I)), f, c})
        Next I
    End Sub

    ''' <summary>
    ''' The typed end plus one becomes the start of the next field, stored at SepList index selected
    ''' row + 1. Example: with 1,5,9,11, row 0 and end 6 give 7, and 7 lies between 1 and 9, so
    ''' SepList becomes 1,7,9,11.
    ''' </summary>
    Private Sub ModifyEnd()
        'Start the next one where the end of the previous one leaves off
        Dim fieldEnd As Short
        Dim RowID, stField As Integer

        Dim num As String = txtEnd.Text
        ' Check for validity
        If CheckValidEntry(num) Then
            fieldEnd = CShort(GetAnyShort(txtEnd.Text) + 1)
            RowID = dbGridFieldList.SelectedRows(0).Index + 1

            stField = RowID
            Select Case stField
                Case -1
                    Exit Select 'Do nothing
                Case SepList.Count - 1
                    ' For the last row, the following entry is the end marker, so the end cannot
                    ' move. An unchanged value is simply written back.
                    If Not fieldEnd = Val(SepList(stField)) Then
                        num = "Can not change the end value for the last field"
                        MsgBox(Lt(num), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        txtEnd.Text = CStr(Val(SepList(stField)) - 1)
                        Exit Sub
                    End If

                    'Leave the last one alone
                    txtEnd.Text = CStr(Val(SepList(stField)) - 1)
                    Exit Sub
                Case Else
                    If fieldEnd >= Val(SepList(stField + 1)) Then
                        num = "New end can not be greater than the start of the end of the next field"
                        MsgBox(Lt(num), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        dbGridFieldList.Rows(RowID - 1).Selected = True
                        txtEnd.Text = CStr(Val(SepList(stField)) - 1)
                        Exit Sub
                    End If

                    'Check the end value of the preceding one - If start of the current is less, then not valid. If equal, then invalid
                    'Unless an inclusive end date is defined
                    If stField > 0 And fieldEnd <= Val(SepList(stField - 1)) Then
                        num = "New end can not be less than the the start of the field"
                        MsgBox(Lt(num), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        dbGridFieldList.Rows(RowID - 1).Selected = True
                        txtEnd.Text = CStr(Val(SepList(stField)) - 1)
                        Exit Sub
                    End If
                    SepList.RemoveAt(stField)
                    SepList.Insert(stField, Space(10 - CStr(fieldEnd).Trim.Length) & Trim(CStr(fieldEnd)))
                    UpdateBox()
                    UpdateGrid()
                    ' UpdateGrid cleared the rows, so the selection is restored from CurrentField.
                    dbGridFieldList.Rows(CurrentField).Selected = True
            End Select
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rejects a name that matches another field's name, ignoring case, blank names and the field
    ''' itself.
    ''' </summary>
    Private Sub ModifyFieldName()
        Dim num As String = Trim(txtFieldName.Text)

        For I As Integer = 0 To columnNames.Length - 1
            If Not String.IsNullOrWhiteSpace(num) AndAlso I <> CurrentField AndAlso columnNames(I) IsNot Nothing AndAlso columnNames(I).ToUpper.Equals(num.ToUpper) Then
                ' Dont Allow Duplicate Field Names
                num = "Field name already exists. Cannot have duplicate field names."
                MsgBox(Lt(num), MsgBoxStyle.Critical, Lt("Duplicate Field Name"))
                Exit Sub
            End If
        Next

        ' When the typed name equals the text built from Le("F") and the row number, an empty
        ' string is stored so the grid shows its own default.
        If num.ToUpper.Equals(Le("F") & CurrentField + 1) Then
            columnNames(CurrentField) = ""
        Else
            columnNames(CurrentField) = num
        End If

        UpdateGrid()
    End Sub

    ''' <summary>
    ''' The selected row index is also the SepList index of that field's start. Row 0 stays at the
    ''' first start. Example: with 1,5,9,11, setting row 1 to 3 passes both checks and gives
    ''' 1,3,9,11, so the fields become 1–2 and 3–8.
    ''' </summary>
    Private Sub ModifyStart()
        'Start the next one where the end of the previous one leaves off
        Dim Start As Short
        Dim RowID, stField As Integer

        If CheckValidEntry(txtSeparatorValue.Text) Then
            Start = GetAnyShort(txtSeparatorValue.Text)
            RowID = dbGridFieldList.SelectedRows(0).Index

            stField = RowID
            Select Case stField
                Case -1
                    Exit Select 'Do nothing
                Case 0
                    If Not Start = Val(SepList(stField)) Then
                        Dim num As String = "Can not change the start value for the first field"
                        MsgBox(Lt(num), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        txtSeparatorValue.Text = CStr(Val(SepList(stField)))
                        Exit Sub
                    End If
                    'Leave the first one alone
                    txtSeparatorValue.Text = CStr(Val(SepList(stField)))
                    Exit Sub

                Case Else
                    'Check start value of this to make sure it won't extend beyond it
                    If Start > Val(SepList(stField + 1)) - 1 Then
                        Dim num As String = "New start can not be greater than the the end of the field"
                        MsgBox(Lt(num), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        txtSeparatorValue.Text = CStr(Val(SepList(stField)))
                        Exit Sub
                    End If
                    If stField > 0 And Start <= Val(SepList(stField - 1)) Then
                        Dim num As String = "New start can not be less than the the start of the previous field"
                        MsgBox(Lt(num), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        txtSeparatorValue.Text = CStr(Val(SepList(stField)))
                        Exit Sub
                    End If

                    SepList.RemoveAt(stField)
                    SepList.Insert(stField, Space(10 - CStr(Start).Trim.Length) & Trim(CStr(Start)))
                    UpdateBox()
                    UpdateGrid()
                    dbGridFieldList.Rows(CurrentField).Selected = True

            End Select
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ModifyLength()
        'Start the next one where the end of the previous one leaves off
        Dim fieldEnd As Short
        Dim RowID, stField As Integer

        Dim str As String = txtLength.Text
        ' Check for validity
        If CheckValidEntry(str) Then
            ' Check start value of this to make sure it won't extend beyond it
            fieldEnd = CShort(Val(txtLength.Text) + Val(SepList(dbGridFieldList.SelectedRows(0).Index)))
            ' The current start plus the length gives the next field's start, which is written at
            ' row + 1. Example: with 1,5,9,11, row 0 with length 6 gives 7, and 7 < 9, so SepList
            ' becomes 1,7,9,11. The last field's length is fixed.
            RowID = dbGridFieldList.SelectedRows(0).Index + 1

            stField = RowID
            Select Case stField
                Case -1
                    Exit Select 'Do nothing
                Case SepList.Count - 1
                    str = "Can not change the length of the last field"
                    MsgBox(Lt(str), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                    txtLength.Text = CStr(Val(SepList(stField)) - Val(SepList(stField - 1)))
                    Exit Sub
                Case Else
                    If fieldEnd >= Val(SepList(stField + 1)) Then
                        str = "New length can not extend beyond the end of the next field"
                        MsgBox(Lt(str), MsgBoxStyle.OkOnly, Lt("Fixed Length"))
                        txtLength.Text = CStr(Val(SepList(stField)) - Val(SepList(stField - 1)))
                        Exit Sub
                    End If
                    SepList.RemoveAt(stField)
                    SepList.Insert(stField, Space(10 - CStr(fieldEnd).Trim.Length) & Trim(CStr(fieldEnd)))
                    UpdateBox()
                    UpdateGrid()
                    dbGridFieldList.Rows(CurrentField).Selected = True
            End Select
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TxtSeparatorValue_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtSeparatorValue.Leave
        ModifyStart()
        RefreshSelected()
    End Sub

    ''' <summary>
    ''' Stores the inputs and presets Cancel as the result. DoCommon samples and draws the file
    ''' before ShowDialog, so the form opens already populated.
    ''' </summary>
    Public Function DoFixedLength(ByRef parent As Form, ByRef _inFileOptions As InputFileOptions, ByRef fixedName As String, ByRef fixedPath As String, ByVal header As Boolean, ByVal _CharacterSet As String) As DialogResult
        inFileOptions = _inFileOptions
        CharacterSet = _CharacterSet
        hasHeader = header
        SaveTemplate = False
        fixedFileName = fixedName
        fixedFilePath = fixedPath
        DialogResult = Windows.Forms.DialogResult.Cancel
        DoCommon()
        Return ShowDialog(parent)
    End Function

    ''' <summary>
    ''' Runs the full pipeline in order. PostProcess needs the zeroed Starts and SampleSize at its
    ''' maximum. InitDataDisplay reads the merged row and lowers SampleSize. UpdateBox and
    ''' UpdateGrid then draw, and a row is selected.
    ''' </summary>
    Private Sub DoCommon()
        Dim _whichAddressField As Short

        CurrentField = 1

        On Error GoTo DoCommonHandler

        lblInput.Text = fixedFilePath & "\" & fixedFileName
        filename = fixedFilePath & "\" & fixedFileName

        ' reset all the data
        SampleSize = MaxSampleSize

        ' Zeroing is needed because Process writes only the slots it finds, and Compare and
        ' InitDataDisplay stop at the first zero.
        For _whichAddressField = 0 To MaxFields
            For fi = 0 To SampleSize
                Starts(_whichAddressField, fi) = 0
            Next fi
        Next _whichAddressField

        PostProcess()
        InitDataDisplay()
        UpdateBox()
        UpdateGrid()

        If dbGridFieldList.SelectedRows.Count > 0 Then
            RowSelected(dbGridFieldList.SelectedRows.Item(0).Index)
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
DoCommonHandler:
        ' Errors numbered 32755 are passed over silently; all others go to GenericError.
        If Err.Number <> 32755 Then
            GenericError(Err, Le("IADD:2161"))
        End If

    End Sub

    ''' <summary>
    ''' Keeps columnNames aligned with the fields after a removal (delete True) or an insertion
    ''' (delete False).
    ''' </summary>
    Private Sub RecalculateColumnNames(ByVal delete As Boolean)
        Dim newIndex As Integer
        Dim I As Integer
        Dim count As Integer

        If delete Then
            ' Copies every name except the one at CurrentField into a same-length array, leaving
            ' the tail empty. Example: A,B,C,D,E with CurrentField 1 becomes A,C,D followed by
            ' empty slots.
            Dim temp(columnNames.Length - 1) As String
            count = 0
            For I = 0 To columnNames.Length - 2
                If I = CurrentField Then
                    I = I + 1
                End If
                temp(count) = columnNames(I)
                count = count + 1
            Next
            columnNames = Nothing
            ReDim columnNames(temp.Length - 1)
            temp.CopyTo(columnNames, 0)
        Else
            ' Grows the array by one and shifts the names from the new entry's index rightward.
            ' Example: new entry at index 2 turns A,B,C into A,B,"",C.
            ReDim Preserve columnNames(columnNames.Length)
            For I = 0 To SepList.Count - 1
                If Trim(SepList(I)) = Trim(txtCreate.Text) Then
                    newIndex = I
                    Exit For
                End If
            Next
            ' newIndex stays 0 when the text is found at index 0 or not at all, so the names are
            ' not shifted.
            If 0 < newIndex Then
                For I = columnNames.Length - 1 To newIndex Step -1
                    columnNames(I) = columnNames(I - 1)
                Next
                columnNames(newIndex) = ""
            End If

        End If
    End Sub

    Private Sub DbGridFieldList_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dbGridFieldList.CellClick
        RowSelected(e.RowIndex)
    End Sub

    Private Sub DbGridFieldList_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dbGridFieldList.CellContentClick
        RowSelected(e.RowIndex)
    End Sub

    ''' <summary>
    ''' A row index of -1 (a header click) selects row 0. An index beyond the last row is ignored.
    ''' </summary>
    Private Sub RowSelected(ByVal selectedField As Integer)
        If -1 = selectedField Then
            dbGridFieldList.Rows(0).Selected = True
            selectedField = 0
        End If
        If selectedField < dbGridFieldList.Rows.Count Then
            With dbGridFieldList
                .Rows(selectedField).Selected = True
            End With
            CurrentField = selectedField
            RefreshSelected()
        End If
        Return
    End Sub

    ''' <summary>
    ''' Copies the name, start, end and length of row CurrentField into the edit boxes, so
    ''' CurrentField must be a valid row.
    ''' </summary>
    Private Sub RefreshSelected()
        With dbGridFieldList
            txtFieldName.Text = .Item(0, CurrentField).Value.ToString
            txtSeparatorValue.Text = .Item(1, CurrentField).Value.ToString
            txtEnd.Text = .Item(2, CurrentField).Value.ToString
            txtLength.Text = .Item(3, CurrentField).Value.ToString
            .Rows(CurrentField).Selected = True
        End With
    End Sub

    Private Sub FormFixedLength2_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub DbGridFieldList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dbGridFieldList.KeyDown
        ' Tab moves to the field-name box and Shift+Tab moves to the Cancel button.
        If e.KeyCode = Keys.Tab Then
            If e.Modifiers = Keys.Shift Then
                cmdCancel.Select()
                Exit Sub
            Else
                txtFieldName.Select()
            End If
        End If

        Return
    End Sub
End Class
