''' <summary>
''' Builds export header rows from a DataTable's column names, and moves unmined records
''' (ADM_RECORD_STATE 'U') from the addlist table into the reject file. GetExportRow picks the
''' fixed-length or delimited row builder from the shared job settings, and ExportReject reuses the
''' delimited builder for its header. ExportLabel and ExportReject each delete any old reject file,
''' copy the matching data, then delete the 'U' rows from addlist. Every routine re-raises any error
''' with its original number, source and help details.
''' </summary>
Module modExport

    Public Function GetExportRow(ByRef dt As DataTable, ByVal delim As String) As String
        On Error GoTo PROC_ERR

        ' A label file takes precedence over txtFileType and joins names with CRLF. When
        ' txtFileType matches neither branch, no Return runs and the result is Nothing.
        If job.labelFile Then
            Return GetDelimitedRow(dt, vbCrLf)
        End If

        Select Case job.txtFileType
            Case Le("FixedLength")
                Return GetFixedLengthRow(dt)
            Case Else
                If Left(job.txtFileType, 9) = "Delimited" Then
                    Return GetDelimitedRow(dt, delim)
                End If
        End Select

        Exit Function

PROC_ERR:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Function

    Public Function GetFixedLengthRow(ByRef dt As DataTable) As String
        On Error GoTo PROC_ERR

        Dim sRow As String = ""
        Dim Length As Short
        Dim col As Short = 0
        Dim prevLength As Short = 0

        For Each dc As DataColumn In dt.Columns
            If Not isADMField(dc.ColumnName) Then
                col += 1
                ' lstSep holds cumulative end positions, read from index 1, so each width is the
                ' difference from the previous one: ends 10 and 25 give widths 10 and 15. Columns
                ' that pass isADMField take no slot.
                Length = job.lstSep.Items.Item(col).ToString - prevLength
                prevLength = job.lstSep.Items.Item(col)
                sRow = sRow & DoPad(dc.ColumnName, Length)
            End If
        Next

        GetFixedLengthRow = sRow

        Exit Function

PROC_ERR:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Function


    Public Function GetDelimitedRow(ByRef dt As DataTable, ByVal delim As String) As String
        On Error GoTo PROC_ERR

        Dim sRow As String = ""
        Dim l, i As Short

        l = dt.Columns.Count - 1
        For i = 0 To l
            If Not isADMField(dt.Columns(i).ColumnName) Then
                If job.labelFile Then
                    sRow = sRow + dt.Columns(i).ColumnName + delim
                Else
                    sRow = sRow & SurroundQuotes(dt.Columns(i).ColumnName & "") & delim
                End If
            End If
        Next

        ' Drops the final character, which is the trailing copy of a one-character delim: names A
        ' and B with "," give "A,B," and then "A,B".
        sRow = Left(sRow, Len(sRow) - 1)

        GetDelimitedRow = sRow

        Exit Function

PROC_ERR:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Function

    Public Sub ExportLabel()
        On Error GoTo PROC_ERR

        Dim rsLabel As DataTable
        Dim startPt, endPt As Integer
        Dim cnt As Integer
        Dim temp As String
        Dim infi, outfi As Short
        Dim sSQL As String = "SELECT labels.* FROM labels INNER JOIN addlist ON labels.id = addlist.ADM_ID WHERE addlist.ADM_RECORD_STATE='U';"

        rsLabel = Job.db.GetDataTable(sSQL)

        'Remove old labels
        If Len(Dir(Job.rejectFile.File)) > 0 Then Kill(Job.rejectFile.File)
        ' The old reject file is removed before this check, so an empty result leaves no reject
        ' file behind.
        If rsLabel.Rows.Count = 0 Then Exit Sub

        If Job.labelSeparator = "" Then
            infi = FreeFile()
            FileOpen(infi, Job.inputFile.File, OpenMode.Input)
            outfi = FreeFile()
            FileOpen(outfi, Job.rejectFile.File, OpenMode.Output)

            cnt = 1
            For Each dr As DataRow In rsLabel.Rows
                startPt = dr("StartPos").value
                endPt = dr("StopPos").value
                For i As Integer = cnt To startPt - 1
                    temp = LineInput(infi)
                    cnt = cnt + 1
                Next
                ' Copies every remaining line through end of file. StopPos is not used in this
                ' line mode.
                Do While Not EOF(infi)
                    temp = LineInput(infi)
                    PrintLine(outfi, temp)
                    cnt = cnt + 1
                Loop
            Next
            FileClose(outfi, infi)
        Else
            infi = FreeFile()
            FileOpen(infi, Job.inputFile.File, OpenMode.Binary)
            outfi = FreeFile()
            FileOpen(outfi, Job.rejectFile.File, OpenMode.Binary)
            For Each dr As DataRow In rsLabel.Rows
                startPt = dr("StartPos").value
                endPt = dr("StopPos").value

                ' The buffer length sets how many bytes FileGet reads, so StopPos acts as a length
                ' counted from byte StartPos: values 101 and 50 read bytes 101 to 150.
                temp = Space(endPt)
                FileGet(infi, temp, startPt)
                temp = temp & Job.labelSeparator
                If InStr(1, temp, vbCr + vbCr) > 0 Then Application.DoEvents()
                FilePut(outfi, temp)
            Next

            FileClose(outfi, infi)

        End If

        ' The 'U' records are removed only after every label has been written and both files are
        ' closed.
        Job.db.Execute("DELETE * FROM addlist WHERE ADM_RECORD_STATE='U';")

        Exit Sub

PROC_ERR:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Sub

    ''' <summary>
    ''' Writes the records that could not be mined (state "U") to the reject file in the layout of
    ''' a delimited input (its header row first when it had one), then removes them from the work
    ''' file, as ExportLabel does for label files. Inputs of other layouts are written comma
    ''' delimited.
    ''' </summary>
    Public Sub ExportReject()
        On Error GoTo PROC_ERR

        Dim rsReject As DataTable = job.db.GetDataTable("SELECT * FROM addlist WHERE ADM_RECORD_STATE='U'")
        Dim delim As String = ","

        If Len(Dir(job.rejectFile.file)) > 0 Then Kill(job.rejectFile.file)
        If rsReject.Rows.Count = 0 Then Exit Sub

        ' Takes the text between "Delimited(" and the last character: "Delimited(;)" has length
        ' 12, so Mid from position 11 for 1 character gives ";".
        If Left(job.txtFileType, 10) = "Delimited(" Then delim = Mid(job.txtFileType, 11, Len(job.txtFileType) - 11)
        Using sw As New IO.StreamWriter(job.rejectFile.file, False, Text.Encoding.Default)
            If job.hasHeader Then sw.WriteLine(GetDelimitedRow(rsReject, delim))
            For Each dr As DataRow In rsReject.Rows
                Dim fields As New List(Of String)
                For Each dc As DataColumn In rsReject.Columns
                    ' isADMField columns are skipped here as in GetDelimitedRow, which keeps the
                    ' values aligned with the header. Each value is quoted.
                    If Not isADMField(dc.ColumnName) Then fields.Add(SurroundQuotes(dr(dc).ToString()))
                Next
                sw.WriteLine(String.Join(delim, fields))
            Next
        End Using

        job.db.Execute("DELETE * FROM addlist WHERE ADM_RECORD_STATE='U';")

        Exit Sub

PROC_ERR:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Sub

End Module
