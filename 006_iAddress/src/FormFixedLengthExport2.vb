' Builds a fixed-width text export of a query result and lets the user lay out its columns first.
' ShowExport loads the query into dt and fills the grid with one row per result column: name,
' start, end and width (grid columns 0 to 3). Preview renders sample lines from that layout.
' Interactively, a modal dialog lets the user resize, reorder, load or save templates before
' ExportFixedLength writes the file; under automation a template file is applied and the export
' runs with no dialog. The width column is the value edits change, and SetDataGrid re-derives
' start and end from it, while the cancelled flag tells ShowExport whether the dialog ended in an
' export.
Option Compare Text
Imports CanlcpCLI
Imports jobWiz64
Imports System.IO
Imports System.Text
''' <summary>
''' Modal layout editor and writer for fixed-length exports; the grid rows, dt and the flags below
''' are shared by every handler.
''' </summary>
Friend Class FormFixedLengthExport2
    Inherits System.Windows.Forms.Form

    Private exportFilename As String
    ''' <summary>
    ''' Grid row index of the current selection; the move handlers also advance it to the row the
    ''' selection moves to.
    ''' </summary>
    Private currentRow As Integer
    ''' <summary>
    ''' Set by Load, the Cancel and Export buttons and FormClosed; ShowExport reads it after
    ''' ShowDialog returns to decide whether to export.
    ''' </summary>
    Public cancelled As Boolean
    ''' <summary>
    ''' Once true it stays true on later calls, because the assignment in ShowExport ORs in its
    ''' previous value.
    ''' </summary>
    Public certExport As Boolean
    Private templateFile As String
    ''' <summary>
    ''' Full query result; Preview and ExportFixedLength read cell values from it by the names held
    ''' in grid column 0.
    ''' </summary>
    Private dt As DataTable

    ''' <summary>
    ''' Returns True when the preview and export path finished, and False on append or on any
    ''' exception. With append, the rows are written at once and no grid or dialog is used.
    ''' </summary>
    Public Function ShowExport(ByVal SQL As String, ByVal filename As String, ByVal append As Boolean, ByRef exportDB As DBADO, ByVal allowUnload As Boolean, ByVal _templateFile As String) As Boolean
        If Automation_ON Then
            cancelled = False
        Else
            cancelled = True
        End If
        ' currentSection is appended to the error message in both Catch blocks, so each stage
        ' updates it before running.
        currentSection = Le("Show Export Start")
        exportFilename = filename
        templateFile = _templateFile
        currentSection = Le("Testing Certification Export")
        'Check if this is going out for certification
        certExport = (SQL.ToUpper().StartsWith("CERTEXPORTTABLE") AndAlso (modUSSettings.GetDoCreateCertifcationTable() OrElse (Automation_ON And JobFlow(0).USSortOptions.USExportPaveFile))) OrElse certExport
        currentSection = Le("Setting data")

        Dim rs As ADODB.Recordset = Nothing
        Try
            rs = exportDB.OpenRecordSet(SQL)
            dt = New DataTable("Preview")
            ' The OleDb adapter copies the ADO recordset into the DataTable, so the recordset can
            ' be closed in Finally while dt stays usable.
            Using a As New System.Data.OleDb.OleDbDataAdapter
                a.Fill(dt, rs)
            End Using
            If append = True Then 'Append rest of data
                currentSection = "Append"
                ExportFixedLength(exportDB, append)
                ' Closing here is unconditional when allowUnload is set, so the caller must build
                ' a new form before the next show.
                If allowUnload = True Then 'Form must be resurrected on next show
                    Me.Close()
                End If
                cancelled = False
                Return False
            Else
                currentSection = "Set Grid"
                Dim count As Integer
                'Set rows in datagrid
                dataGrid.Rows.Clear()
                count = 1
                ' Assigns consecutive positions: each field starts one past the previous end. For
                ' example, widths 10 then 30 give rows (1,10) and (11,40).
                For i As Integer = 0 To rs.Fields.Count - 1
                    Dim val As Integer
                    Dim fldSize As Long

                    ' Numeric columns get a fixed width of 10, whatever size the database
                    ' declares.
                    If DBADO.IsColumnNumeric(rs.Fields(i).Type) Then
                        fldSize = 10
                    ElseIf DBADO.IsColumnLargeString(rs.Fields(i).Type) Then
                        Dim fn As String = rs.Fields(i).Name
                        fldSize = rs.Fields(i).DefinedSize
                        If Not exportDB.DoesFieldExist("addlist", fn) Then
                            'gets here when the field name changes from Q to Question
                            'the data still resides in the add file using Q.
                            fldSize = 500
                            If fn.ToUpper.Equals("LISTORDER_") Then fldSize = 10
                        Else
                            ' The width is the longest value currently stored in that addlist
                            ' column, so it changes as the data changes.
                            fldSize = exportDB.getCountFromSSQL("SELECT MAX(LEN([" & fn & "])) FROM addlist")
                        End If

                    Else
                        fldSize = CInt(rs.Fields(i).DefinedSize)
                    End If
                    'update K for third grid column
                    val = CInt(count + fldSize - 1)
                    dataGrid.Rows.Add(rs.Fields(i).Name, count, val, fldSize)
                    count = val + 1
                Next i
            End If
        Catch ex As Exception
            GenericException(ex, "IADD:2013", Lt("Fixed Length Export Failed.") & Space(1) & "(" & currentSection & ")")
            Return False
        Finally
            ' Runs on both the success and the failure path, so the recordset is released even
            ' when the grid build throws.
            If rs IsNot Nothing Then rs.Close()
        End Try

        Try
            currentSection = "Preview"
            ' Both paths preview first. In automation the template is loaded only after the grid
            ' has been built from the recordset, because it rewrites those rows.
            Preview()
            If Automation_ON = False Then
                Me.ShowDialog()
                ' Export runs only when the dialog ended through the Export button, which clears
                ' the flag and hides the form instead of closing it.
                If cancelled = False Then
                    ExportFixedLength(exportDB, False)
                End If
            Else
                currentSection = "Before Load Template"
                LoadTemplate()
                currentSection = "After Load Template"
                ExportFixedLength(exportDB, False)
            End If
            Return True
        Catch ex As Exception
            GenericException(ex, "IADD:2352", Lt("Fixed Length Export Failed.") & Space(1) & "(" & currentSection & ")")
            Return False
        Finally
            ' Runs after both export paths and after a failure, so the form is closed in all
            ' cases.
            Me.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes one line per dt row. Each grid row contributes its column-0 field value, cut or
    ''' space-padded to its column-3 width. Grid order is the output order.
    ''' </summary>
    Public Sub ExportFixedLength(ByRef exportDB As DBADO, ByVal append As Boolean)
        Dim exportRow As Integer
        Dim maxPBValue As Integer
        Dim minPBValue As Integer

        ' Errors jump to the retry logic at the end of the method, which can re-run the statement
        ' that failed.
        On Error GoTo LocalError
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim rCount As Integer
        Dim fieldWidth As Integer
        Dim fieldValue As String
        Dim sb As StringBuilder

        currentSection = Le("Exporting fixed length")
        ' rCount counts retries across the whole call and is never reset, so at most 10 retries
        ' happen per export.
        rCount = 0
        sb = New StringBuilder

        If certExport Then
            ' A certification export writes to a .tst name in place of the .txt one.
            exportFilename = Replace(exportFilename, ".txt", ".tst")
            If dt.Rows.Count = 0 Then
                MsgBox(Lt("No records found in the CERTEXPORTTABLE table"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If
        End If

        currentSection = Le("Fixed Length: Printing rows")

        ' Code page 1252 fixes one byte per character, so the column widths match the byte
        ' positions in the file. With append, the rows are added to the existing file.
        Using sfs As New StreamWriter(Me.exportFilename, append, System.Text.Encoding.GetEncoding(1252))
            If certExport Then
                ' The PAVE header is written only on a fresh file, so appended batches do not
                ' repeat it.
                If append = False Then sfs.WriteLine(CreatePAVEHeaderRow(exportDB))
                ProgressBar1.Maximum = 100
                ProgressBar1.Minimum = 0
                ProgressBar1.Value = 0
            ElseIf Automation_ON And JobFlow(0).printReportsOptionUS.ExportCassFile Then
                certInputFile = JobFlow(0).jfi(0).InputFile
                sfs.WriteLine(CreateCASSHeaderRow())
            End If

            'initialize process bar range
            If Automation_ON Then
                maxPBValue = GetFormMainMenu().ProgressBar.Maximum
                minPBValue = GetFormMainMenu().ProgressBar.Minimum
                SetPBar(Lt("Exporting Fixed Length File") & "...")
            End If

            currentSection = "Fixed Length: Populate grid"
            If dt.Rows.Count > 0 Then
                Dim tRows As Long = dt.Rows.Count
                For Each dataRow As DataRow In dt.Rows
                    For iField As Integer = 0 To (dataGrid.Rows.Count() - 1)
                        ' Select Field based on which rows are selected
                        fieldWidth = GetAnyInteger(dataGrid(3, iField).Value.ToString)
                        ' Rows added by LoadTemplate can have no field name; such a column is
                        ' written as all spaces.
                        If dataGrid(0, iField).Value Is Nothing Then
                            fieldValue = String.Empty
                        Else
                            fieldValue = FVS(dataRow, dataGrid(0, iField).Value.ToString)
                        End If

                        ' Example with width 5: "ABCDEFG" becomes "ABCDE", and "AB" becomes "AB"
                        ' followed by three spaces.
                        If fieldWidth <= fieldValue.Length Then
                            sb.Append(fieldValue.Substring(0, fieldWidth))
                        Else
                            sb.Append(fieldValue & Space(fieldWidth - fieldValue.Length))
                        End If
                    Next iField
                    sfs.WriteLine(sb.ToString)
                    ' One StringBuilder is reused, so it must be cleared after each line or lines
                    ' would pile up.
                    sb.Clear()
                    exportRow += 1

                    If Automation_ON Then
                        ' Percent done, rounded by CShort: after 3 of 8 rows, 37.5 rounds to 38.
                        GetFormMainMenu().ProgressBar.Value = CShort(exportRow / tRows * 100)
                    Else
                        ProgressBar1.Value = CShort(exportRow / tRows * 100)
                    End If
                Next
            End If
        End Using
        'close progress bars
        If Automation_ON Then
            GetFormMainMenu().ProgressBar.Maximum = maxPBValue
            GetFormMainMenu().ProgressBar.Minimum = minPBValue
            UnsetPBar()
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

        Exit Sub

LocalError:

        System.Windows.Forms.Application.DoEvents()
        ' Error codes 70 and 55 are retried up to 10 times, 250 ms apart. Resume re-executes the
        ' statement that raised the error; any other error is raised again.
        If rCount < 10 And (Err.Number = 70 Or Err.Number = 55) Then
            System.Threading.Thread.Sleep(250)
            rCount += 1
            Resume
        End If
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
        GenericError(Err, "IADD:2014")

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        cancelled = True
        Me.Close()
    End Sub

    Private Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        ' Hide rather than Close ends ShowDialog without firing FormClosed, so cancelled stays
        ' False and ShowExport goes on to export.
        cancelled = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Takes the width typed in txtLength for the selected row, recomputes every start and end, and
    ''' refreshes the preview.
    ''' </summary>
    Private Sub CmdModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModify.Click
        ' Change Field Size
        If dataGrid.SelectedCells.Count = 0 Then Return
        currentRow = dataGrid.SelectedCells(0).RowIndex
        If String.IsNullOrWhiteSpace(txtLength.Text) Then Return
        dataGrid(3, currentRow).Value = txtLength.Text
        SetDataGrid()
        Preview()
    End Sub

    Private Sub CmdMoveDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveDown.Click
        If dataGrid.SelectedCells.Count = 0 Then Return

        currentRow = dataGrid.SelectedCells(0).RowIndex
        ' Row RowCount-1 is the last row, so the guard makes sure a row below exists to swap with.
        If currentRow <= dataGrid.RowCount - 2 Then
            Dim tmpField As String
            Dim tmpIndex As String
            Dim tmpStart As String
            Dim tmpEnd As String


            tmpField = dataGrid(0, currentRow).Value.ToString
            tmpIndex = dataGrid(1, currentRow).Value.ToString
            tmpStart = dataGrid(2, currentRow).Value.ToString
            tmpEnd = dataGrid(3, currentRow).Value.ToString


            ' All four cells are swapped, but SetDataGrid below recomputes columns 1 and 2 from
            ' the new order, so only the name and width really move.
            dataGrid(0, currentRow).Value = dataGrid(0, currentRow + 1).Value
            dataGrid(1, currentRow).Value = dataGrid(1, currentRow + 1).Value
            dataGrid(2, currentRow).Value = dataGrid(2, currentRow + 1).Value
            dataGrid(3, currentRow).Value = dataGrid(3, currentRow + 1).Value


            currentRow += 1

            dataGrid(0, currentRow).Value = tmpField
            dataGrid(1, currentRow).Value = tmpIndex
            dataGrid(2, currentRow).Value = tmpStart
            dataGrid(3, currentRow).Value = tmpEnd


            dataGrid.Rows(currentRow).Selected = True


            SetDataGrid()

            Preview()
        End If
    End Sub

    Private Sub CmdMoveUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveUp.Click
        If dataGrid.SelectedCells.Count = 0 Then Return

        currentRow = dataGrid.SelectedCells(0).RowIndex

        ' The first row has nothing above it to swap with.
        If currentRow >= 1 Then
            ' get values in current row
            Dim tmpField As String
            Dim tmpIndex As String
            Dim tmpStart As String
            Dim tmpEnd As String

            tmpField = dataGrid(0, currentRow).Value.ToString
            tmpIndex = dataGrid(1, currentRow).Value.ToString
            tmpStart = dataGrid(2, currentRow).Value.ToString
            tmpEnd = dataGrid(3, currentRow).Value.ToString

            dataGrid(0, currentRow).Value = dataGrid(0, currentRow - 1).Value
            dataGrid(1, currentRow).Value = dataGrid(1, currentRow - 1).Value
            dataGrid(2, currentRow).Value = dataGrid(2, currentRow - 1).Value
            dataGrid(3, currentRow).Value = dataGrid(3, currentRow - 1).Value
            currentRow -= 1

            dataGrid(0, currentRow).Value = tmpField
            dataGrid(1, currentRow).Value = tmpIndex
            dataGrid(2, currentRow).Value = tmpStart
            dataGrid(3, currentRow).Value = tmpEnd

            dataGrid.Rows(currentRow).Selected = True

            SetDataGrid()
            Preview()
        End If
    End Sub

    Private Sub CmdSaveTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTemplate.Click
        Dim filename As String = String.Empty
        ' Keeps asking until a name is chosen. Cancel leaves without saving; declining an
        ' overwrite empties the name and asks again.
        While String.IsNullOrWhiteSpace(filename)
            Using d As New SaveFileDialog With {.Filter = "Templates(*.tpl)|*.tpl", .CheckPathExists = True, .OverwritePrompt = False, .InitialDirectory = GetTemplatePath()}
                ' If they press cancel, exit without doing anything
                If d.ShowDialog = DialogResult.Cancel Then Exit Sub

                filename = d.FileName
                If File.Exists(filename) Then
                    If MsgBox(Lt("Fixed length template already exists, overwrite?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "iAddress™") = MsgBoxResult.No Then
                        'if they don't want to overwrite, try again
                        filename = String.Empty
                    Else 'if they overwrite, delete it
                        System.IO.File.Delete(filename)
                    End If
                End If
            End Using
        End While

        Dim newFile As New JSONFixedLengthTemplate(filename)
        Dim values As String = String.Empty
        Try
            ' The template stores boundaries, not widths: one start column per row, each on its
            ' own line.
            For i As Integer = 0 To dataGrid.Rows.Count - 1
                values &= vbCrLf & dataGrid(1, i).Value.ToString.Trim
            Next
            'add the end value of last line or max size
            If dataGrid(3, dataGrid.Rows.Count - 1).Value.ToString = "0" Then
                values &= vbCrLf & dataGrid(2, dataGrid.Rows.Count - 1).Value.ToString.Trim
            Else
                values &= vbCrLf & (GetAnyNumber(dataGrid(2, dataGrid.Rows.Count - 1).Value.ToString) + 1).ToString.Trim
            End If
            ' Every value was added with a leading line break, so the first one is removed before
            ' parsing.
            newFile.ValuesFromFile(values.Substring(vbCrLf.Length))

            'send template to updatetemplate 
            Dim mytemplate As New Template(newFile)
            Dim results As String = mytemplate.UpdateTemplate(True)
            ' An empty result from UpdateTemplate is treated as success; otherwise no message is
            ' shown.
            If String.IsNullOrWhiteSpace(results) Then
                MsgBox(Lt("Template saved"), MsgBoxStyle.Information, Lt("Saved"))
            End If
        Catch ex As Exception
            GenericException(ex, Le("IADD:2364"))
        End Try
    End Sub

    Private Sub FormFixedLengthExport2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cancelled = False
    End Sub

    Private Sub FormFixedLengthExport2_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Any close, including the window's close box, counts as cancel; only the Export button's
        ' Hide avoids this.
        cancelled = True
    End Sub

    Private Sub TxtLength_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLength.KeyPress
        Dim KeyAscii As Integer = CShort(Asc(eventArgs.KeyChar))

        ' Enter applies the typed width at once, as if Modify were pressed.
        If KeyAscii = 13 Then

            CmdModify_Click(cmdModify, New System.EventArgs())

        Else
            KeyAscii = TrapInvalidKey(KeyAscii)

        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        ' A key code of 0 from TrapInvalidKey means the key is rejected, so Handled keeps it out
        ' of the box.
        If KeyAscii = 0 Then

            eventArgs.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Shows up to 50 rows: lineCount starts at 1 and the loop stops once it passes 50. Each field
    ''' is laid out as in ExportFixedLength.
    ''' </summary>
    Private Sub Preview()
        Dim fld As String
        Dim lineCount As Integer = 1
        Dim fieldWidth As Integer
        Dim line As String = String.Empty
        rtbPreview.Text = String.Empty

        For Each r As DataRow In dt.Rows
            ' Grid rows are indexed by dt column position, so the grid must have at least as many
            ' rows as dt has columns.
            For i As Integer = 0 To dt.Columns.Count - 1
                fieldWidth = GetAnyInteger(dataGrid.Item(3, i).Value.ToString)
                fld = dataGrid.Item(0, i).Value.ToString()

                ' Blank or whitespace values become exactly fieldWidth spaces.
                If String.IsNullOrWhiteSpace(FVS(r, fld)) Then
                    line &= Space(fieldWidth)
                ElseIf fieldWidth < FVS(r, fld).Length Then
                    line &= FVS(r, fld).Substring(0, fieldWidth)
                Else
                    line &= FVS(r, fld) & Space(fieldWidth - FVS(r, fld).Length)
                End If
            Next i
            line &= Environment.NewLine
            lineCount += 1
            If (lineCount > 50) Then Exit For
        Next
        rtbPreview.Text = line
        rtbPreview.Invalidate()
        rtbPreview.Update()
    End Sub
    Private Sub CmdLoadTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadTemplate.Click
        LoadTemplate()
    End Sub

    ''' <summary>
    ''' Templates hold boundary positions, and consecutive positions define each column. For
    ''' positions 1, 11 and 41 the rows become (1,10,width 10) and (11,40,width 30). Field names in
    ''' column 0 are left as they are.
    ''' </summary>
    Private Sub LoadTemplate()
        Dim fields() As String
        Dim filename As String = String.Empty

        Try
            Dim template As JSONFixedLengthTemplate

            If Not Automation_ON Then
                Using d As New OpenFileDialog With {.Filter = "Templates(*.tpl)|*.tpl", .InitialDirectory = GetTemplatePath(), .CheckFileExists = True}
                    If d.ShowDialog = DialogResult.Cancel Then Exit Sub

                    filename = d.FileName
                End Using
            Else
                ' In automation, no template file means the layout built from the recordset is
                ' kept.
                If String.IsNullOrWhiteSpace(templateFile) Then Exit Sub
                filename = templateFile
            End If
            template = New JSONFixedLengthTemplate(filename)

            List1.Items.Clear()
            Dim pos As Integer
            Dim lastpos As Integer = 0
            Dim rownum As Integer = 0
            For Each s As String In template.GetTemplateFileValues()
                'fill the list - even though the list box is invisible this is needed to keep calls from failing
                fields = s.Split(","c)
                ' Only the last comma-separated part of each template line is used as the
                ' position.
                pos = GetAnyInteger(fields(fields.Length - 1))
                List1.Items.Add(fields)
                ' A column is formed only when both this position and the previous one are
                ' positive, so zero or unreadable entries split the sequence.
                If lastpos > 0 And pos > 0 Then
                    'set datagrid values if we actually had start/end for a column
                    If rownum >= dataGrid.Rows.Count Then
                        'add a row if we need an extra one
                        dataGrid.Rows.Add()
                    End If
                    dataGrid(1, rownum).Value = lastpos
                    dataGrid(2, rownum).Value = pos - 1
                    dataGrid(3, rownum).Value = pos - lastpos
                    rownum += 1
                End If
                lastpos = pos
            Next

            'delete trailing rows with no values
            While rownum < dataGrid.Rows.Count
                dataGrid.Rows.RemoveAt(dataGrid.Rows.Count - 1)
            End While

            'update the preview
            If dataGrid.Rows.Count = dt.Columns.Count Then Preview()
        Catch ex As Exception
            GenericException(ex, Lt("Error during loading fixed length template"))
        End Try

    End Sub
    ''' <summary>
    ''' Re-derives start and end from the widths in order. Widths 10, 0 and 5 give (1,10), (11,11)
    ''' and (11,15); a zero width does not advance the next start.
    ''' </summary>
    Public Sub SetDataGrid()
        Dim i As Integer
        Dim lStartCol As Integer = 1

        'Increase the start column in accordance with field length
        For i = 0 To dataGrid.Rows.Count() - 1
            If CDbl(dataGrid(3, i).Value) > 0 Then
                dataGrid(1, i).Value = lStartCol
                lStartCol = lStartCol + CInt(dataGrid(3, i).Value) - 1
                dataGrid(2, i).Value = lStartCol
                lStartCol = lStartCol + 1
            Else
                'entries without a length start and end at the current column
                dataGrid(1, i).Value = lStartCol
                dataGrid(2, i).Value = lStartCol
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads a template with one boundary per line into List1. It then updates grid row n from
    ''' lines n-1 and n, starting at row 1, so row 0 keeps its values.
    ''' </summary>
    Public Sub LoadTemplate(ByRef filename As String)

        On Error GoTo LocalError
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim nFile As Integer = FreeFile()
        FileOpen(nFile, FileName:=filename, Mode:=OpenMode.Input, Access:=OpenAccess.Read, Share:=OpenShare.[Shared])

        'Clear off the List
        List1.Items.Clear()

        Dim lField As Integer
        Dim lStr As String
        Do While Not EOF(nFile)
            lStr = LineInput(nFile)
            List1.Items.Add(lStr)
        Loop
        FileClose(nFile)


        'Set up the datagrids, depending on what is in the list
        For lField = 1 To List1.Items.Count - 1
            ' Stops when the list has more boundaries than the grid has rows.
            If lField > dataGrid.Rows.Count - 1 Then Exit For
            'First, do we have any characters at all
            If Val(List1.Items(lField)) = 0 Then
                dataGrid(3, lField).Value = 0
                dataGrid(2, lField).Value = 0
                dataGrid(1, lField).Value = 0
            Else
                dataGrid(3, lField).Value = GetAnyInteger(List1.Items(lField).ToString) - GetAnyInteger(List1.Items(lField - 1).ToString)
                If GetAnyInteger(dataGrid(3, lField).Value.ToString) = 0 Then
                    dataGrid(2, lField).Value = GetAnyInteger(List1.Items(lField).ToString)
                Else
                    dataGrid(2, lField).Value = GetAnyInteger(List1.Items(lField).ToString) - 1
                End If
                dataGrid(1, lField).Value = GetAnyInteger(List1.Items(lField - 1).ToString)
            End If
        Next lField


        'Zero-out the rest
        For lField = List1.Items.Count To dataGrid.Rows.Count - 1
            dataGrid(3, lField).Value = 0
            dataGrid(2, lField).Value = 0
            dataGrid(1, lField).Value = 0
        Next lField

        Preview()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

LocalError:

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Error code 32755 closes the cursor silently; any other error is shown with its number
        ' and text.
        If Err.Number <> 32755 Then
            MsgBox(Lt("Error number: ") & CStr(Err.Number) & Environment.NewLine & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Lt("Error"))
        End If
    End Sub

    Private Sub FormFixedLengthExport2_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Runs on Shown, so the captions are applied once the form's controls exist.
        UpdateCaptions(Me)
    End Sub
End Class
