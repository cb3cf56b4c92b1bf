''' <summary>
''' Converts a plain-text label file into a fresh Access database, tempAddressMiner.adm in the work
''' path, with one addlist row per label and one labels row recording where each label sat in the
''' input. ConvertLabel picks a splitter by label type: labels separated by a blank line, labels
''' ended by form feeds, or a fixed count of lines per label. Each splitter rebuilds the database
''' through SetupDatabase and passes every label to AddLabel, which fills two in-memory DataTables
''' and adds F12, F13… columns as longer labels appear. Only after the whole input is scanned are
''' those columns added to addlist and the rows written. AddLabel cleans each line through
''' StripBagBunDMC, which deletes regex matches with ExecRegex, and the shared job object carries
''' the separator, output path, table name and cancel flag between these steps.
''' </summary>
Module modConvert

    Private Const MAXINPUTLINES As Short = 20
    ''' <summary>
    ''' Label type codes accepted by ConvertLabel; any other value only cancels the job.
    ''' </summary>
    Public Const LABEL_LINEFEED As Short = 0
    Public Const LABEL_FIXED As Short = 1
    Public Const LABEL_FORMFEED As Short = 2

    Public recordNumber As Short

    ''' <summary>
    ''' Sets job.labelSeparator for the chosen type before calling its splitter, because the
    ''' line-feed splitter reads it to find label boundaries and strip them from label ends;
    ''' numLines is used only by the fixed-line type. Any error is re-raised to the caller with its
    ''' original number and description.
    ''' </summary>
    Public Function ConvertLabel(ByVal labelType As Short, ByVal numLines As Short)

        On Error GoTo ErrHandler

        Select Case labelType
            Case LABEL_LINEFEED
                job.labelSeparator = vbCrLf
                ConvertLineFeedLabel(job.inputFile.file, job)
            Case LABEL_FORMFEED
                job.labelSeparator = Chr(12)
                ConvertFormFeedLabel(job.inputFile.file, job)
            Case LABEL_FIXED
                job.labelSeparator = ""
                ConvertFixedLineLabel(job.inputFile.file, numLines, job)
            ' An unknown type sets job.cancel and builds no database.
            Case Else
                job.cancel = True
        End Select
        ' Runs after every branch, the cancelled one included, so the job reports a tab-delimited
        ' type whenever this returns without error.
        job.txtFileType = "Delimited(" & vbTab & ")"
        Exit Function

ErrHandler:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
        Exit Function

    End Function

    ''' <summary>
    ''' Splits a file whose labels are separated by a blank line, meaning a separator, optional
    ''' spaces, then another separator. The file is read in 20480-character windows at a byte
    ''' offset; each window is scanned for labels, and the offset then advances to a point chosen
    ''' below. Rows gather in memory and reach the database only after the scan, so an AddLabel
    ''' failure closes the file and returns with both tables empty.
    ''' </summary>
    Public Sub ConvertLineFeedLabel(ByRef FileName As String, ByVal job As AutoJob)

        On Error GoTo ErrHandler

        Dim fileNum As Short
        Dim line1 As String
        Dim tempLabel As String
        Dim startPos As Integer
        Dim searchPos As Integer
        Dim tempStartPos As Integer
        Dim lastStartPos As Integer
        Dim exitloop As Boolean
        Dim exitoutloop As Boolean
        Dim [char] As String = New String(" ", 2)
        Dim nlPos As Integer
        Dim adjustPos As Integer
        Dim lastNLPos As Integer

        Dim dbFile As Object = GenerateUniqueFileInTempFolder("temp", ".accdb")

        ' The output is always the same file in the work path; any earlier copy is deleted so
        ' SetupDatabase can create it fresh.
        job.outputFile.filepath = GetWorkPath("")
        job.outputFile.fileName = "tempAddressMiner"
        job.outputFile.fileExt = ".adm"

        job.tableName = "addlist"

        If Dir(job.outputFile.file) <> "" Then
            Kill(job.outputFile.file)
        End If

        SetupDatabase(job.outputFile.file)

        Using db As DBOLE = New DBOLE(job.outputFile.file, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False)

            Dim dt As DataTable = db.GetDataTable("select * from addlist")
            ' Column names before any label is added; after the scan, any dt column missing from
            ' this list was created by AddLabel and must be added to the table.
            Dim ddlColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()
            Dim dtLabelList As DataTable = db.GetDataTable("select * from labels")

            fileNum = FreeFile()
            ' Binary mode lets FileGet read a window at any byte; lastStartPos is the 0-based
            ' offset of the current window, so reads start at lastStartPos + 1.
            FileOpen(fileNum, FileName, OpenMode.Binary)

            lastStartPos = 0
            [char] = ""
            ' Uses the separator set by ConvertLabel; if there is none it is chosen per window
            ' below, CRLF when the window holds one and LF otherwise.
            If Not job.labelSeparator Is Nothing Then
                [char] = job.labelSeparator
            End If
            Do While Not EOF(fileNum)
                tempLabel = Space(20480)
                FileGet(fileNum, tempLabel, lastStartPos + 1)

                'remove any number of trailing spaces
                tempLabel = RTrim(tempLabel)

                If [char].ToString = "" Then
                    If InStr(1, tempLabel, vbCrLf) > 0 Then
                        [char] = vbCrLf
                    Else
                        [char] = vbLf
                    End If
                End If

                'look for linefeeds
                startPos = 1
                Do
                    ' Hunts for a boundary: a separator whose following text, after leading
                    ' spaces, starts with another separator. On success nlPos sits just past the
                    ' first separator of that pair.
                    searchPos = startPos
                    Do
                        lastNLPos = nlPos
                        ' When InStr finds nothing it returns 0, so nlPos equals the separator
                        ' length and the ElseIf test gives 0; that case goes to the Else branch,
                        ' which restores the previous nlPos.
                        nlPos = InStr(searchPos, tempLabel, [char].ToString) + Len([char].ToString)
                        'This will try to pick up any labels that lack an End-of-line character
                        'at the end of the last data row.  Given a file of any size this could slow
                        'things down significantly because there are no offsets in a sequential
                        'file.
                        If nlPos > Len(tempLabel) Then
                            ' The separator ends the window, so nothing follows it and no boundary
                            ' can be seen here.
                            line1 = Mid(tempLabel, nlPos)
                        ElseIf nlPos - Len([char].ToString) > 0 Then
                            ' Leading spaces are dropped so a line holding only spaces still
                            ' counts as blank.
                            line1 = LTrim(Mid(tempLabel, nlPos, Len(tempLabel) - nlPos))
                        Else
                            nlPos = lastNLPos
                            line1 = ""
                        End If

                        If Left(line1, Len([char].ToString)) = [char].ToString Then
                            exitloop = True
                        Else
                            ' Not a boundary: move searchPos to the next separator and test again
                            ' from there.
                            nlPos = InStr(nlPos + 1, tempLabel, [char].ToString)
                            'If we don't find something after reading one line then
                            'this is a child or big grandchild record at the end of the file.
                            searchPos = nlPos
                            If nlPos = 0 Then
                                'found end of label file missing CRLF between last child/grandchild
                                'and next record.
                                exitloop = True
                                exitoutloop = True
                                ' No separator remains in the window; the label ends at the first
                                ' Chr(0) from startPos, and with none nlPos stays 0 and the rest
                                ' of the window is handled below.
                                nlPos = InStr(startPos, tempLabel, Chr(0))
                            End If
                        End If
                    Loop While Not exitloop
                    exitloop = False

                    If nlPos > 0 Then
                        ' line1 still ends with the first separator of the boundary pair, which
                        ' adjustPos strips. With LF, "A\nB\n\nC" gives nlPos 5 at startPos 1, so
                        ' line1 is "A\nB\n", adjustPos is 1 and AddLabel receives "A\nB" at offset
                        ' lastStartPos + 1 with length 3.
                        line1 = Mid(tempLabel, startPos, nlPos - startPos)
                        If Not line1.Trim = "" Then
                            'eliminate the trailing separator
                            If Right(line1, Len(job.labelSeparator)) = job.labelSeparator Then
                                'newline length depends on type
                                adjustPos = Len(job.labelSeparator)
                            Else
                                adjustPos = 0
                            End If
                            ' The offset passed is 1-based in the file, the window offset plus the
                            ' position in the window, and the length excludes the stripped
                            ' separator.
                            If AddLabel(Mid(tempLabel, startPos, nlPos - adjustPos - startPos), lastStartPos + startPos, nlPos - adjustPos - startPos, dt, dtLabelList) = False Then
                                ' Returns before the write-out, so the database keeps its empty
                                ' tables.
                                FileClose(fileNum)
                                Exit Sub
                            End If
                        End If
                        ' Steps one character past nlPos; with a one-character separator this
                        ' lands on the first character after the blank line, such as the C in the
                        ' example above.
                        startPos = nlPos + 1
                        tempStartPos = startPos
                    Else
                        ' No label ended in the rest of the window; tempStartPos holds the last
                        ' label start found, kept across windows, or the whole trimmed length if
                        ' none was ever found, and -2 tells the outer loop to advance by it.
                        If tempStartPos = 0 Then
                            tempStartPos = Len(tempLabel)
                        End If
                        nlPos = -2
                    End If

                    'Return to the start of the next record.
                Loop Until nlPos <= 0 Or exitoutloop = True
                exitoutloop = False
                If nlPos = -2 Then
                    lastStartPos = lastStartPos + tempStartPos
                Else
                    ' A Chr(0) ended the scan, so the next window starts right after the whole
                    ' trimmed window.
                    lastStartPos = lastStartPos + Len(tempLabel)
                End If
            Loop

            ' Adds each F column that AddLabel created to addlist as TEXT, so the INSERT below can
            ' name it.
            For Each col As DataColumn In dt.Columns
                If Not ddlColumns.Contains(col.ColumnName) Then
                    Dim tsql As String = String.Format("ALTER TABLE [addlist] ADD [{0}] TEXT", col.ColumnName)
                    Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(tsql, db.connection)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next

            Dim DBColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()
            ' One positional ? per column, because OleDb binds these parameters by order, not by
            ' the @ names given below.
            Dim valuesList As List(Of String) = DBColumns.Select(Function(c) "?").ToList()

            Dim SQL As String = String.Format("INSERT INTO [addlist] ({0}) VALUES ({1})", String.Join(", ", DBColumns), String.Join(", ", valuesList))

            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQL, db.connection)

                For Each colName In DBColumns
                    cmd.Parameters.Add(New OleDb.OleDbParameter("@" & colName, DBNull.Value))
                Next

                Dim pos As Integer = 1

                For Each dr As DataRow In dt.Rows
                    ' The first column is ADM_ID, which AddLabel never fills; rows get 1, 2, 3… in
                    ' the order their labels were found.
                    cmd.Parameters(0).Value = pos
                    For i As Integer = 1 To DBColumns.Count - 1
                        ' Parameter i matches row item i because DBColumns was built from dt's own
                        ' column order.
                        cmd.Parameters(i).Value = If(IsDBNull(dr.Item(i)), DBNull.Value, dr.Item(i))
                    Next
                    cmd.ExecuteNonQuery()
                    pos = pos + 1
                Next

            End Using

            Dim SQL1 As String = "INSERT INTO [labels] (StartPos, StopPos) VALUES (?, ?)"

            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQL1, db.connection)

                cmd.Parameters.Add(New OleDb.OleDbParameter("@StartPos", OleDb.OleDbType.Integer))
                cmd.Parameters.Add(New OleDb.OleDbParameter("@StopPos", OleDb.OleDbType.Integer))

                ' Copies each label's start offset and length; the ID column is filled by
                ' AUTOINCREMENT.
                For Each dr As DataRow In dtLabelList.Rows
                    cmd.Parameters(0).Value = If(IsDBNull(dr.Item("StartPos")), DBNull.Value, dr.Item("StartPos"))
                    cmd.Parameters(1).Value = If(IsDBNull(dr.Item("StopPos")), DBNull.Value, dr.Item("StopPos"))
                    cmd.ExecuteNonQuery()
                Next
            End Using
        End Using

        FileClose(fileNum)

        Exit Sub

ErrHandler:
        ' Closes the input before re-raising so the file number is released.
        FileClose(fileNum)
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Sub

    ''' <summary>
    ''' Splits a file in which each label ends at a form feed, Chr(12), reading 20480-character
    ''' windows by byte offset like the line-feed splitter, then writes addlist and labels the same
    ''' way.
    ''' </summary>
    Public Sub ConvertFormFeedLabel(ByRef FileName As String, ByVal job As AutoJob)

        On Error GoTo ErrHandler

        Dim fileNum As Short

        job.outputFile.filepath = GetWorkPath("")
        job.outputFile.fileName = "tempAddressMiner"
        job.outputFile.fileExt = ".adm"

        job.tableName = "addlist"

        If Dir(job.outputFile.file) <> "" Then
            Kill(job.outputFile.file)
        End If

        SetupDatabase(job.outputFile.file)

        Using db As DBOLE = New DBOLE(job.outputFile.file, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False)

            Dim dt As DataTable = db.GetDataTable("SELECT * FROM addlist")
            Dim dtLabelList As DataTable = db.GetDataTable("SELECT * FROM labels")
            Dim ddlColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()

            fileNum = FreeFile()
            FileOpen(fileNum, FileName, OpenMode.Binary)

            Dim tempLabel As String
            Dim lastStartPos As Integer = 0
            Dim startPos As Integer
            Dim tempStartPos As Integer
            Dim exitloop As Boolean = False
            Do While Not (EOF(fileNum))
                tempLabel = Space(20480)
                FileGet(fileNum, tempLabel, lastStartPos + 1)

                'remove any number of trailing spaces
                tempLabel = RTrim(tempLabel)

                'look for ffs
                startPos = 1
                Do
                    tempStartPos = InStr(startPos, tempLabel, Chr(12))
                    ' No form feed remains: a Chr(0) may end the final label, and either way this
                    ' is the last pass over the window.
                    If tempStartPos = 0 Then
                        tempStartPos = InStr(startPos, tempLabel, Chr(0))
                        exitloop = True
                    End If
                    If tempStartPos > 0 Then
                        ' The label is the text from startPos up to the form feed, without it.
                        ' Form feeds at 100 and 250 give a 99-character label at offset
                        ' lastStartPos + 1 and a 149-character one at lastStartPos + 101.
                        Dim s As String = Mid(tempLabel, startPos, tempStartPos - startPos)
                        ' A blank page (two form feeds in a row) gives an empty label, which
                        ' AddLabel passes over; only a failure on a label with text stops the scan.
                        If AddLabel(s, lastStartPos + startPos, tempStartPos - startPos, dt, dtLabelList) = False And Len(s) > 0 Then
                            FileClose(fileNum)
                            Exit Sub
                        End If
                        startPos = tempStartPos + 1
                    Else
                        ' Nothing ends the rest of the window; -2 tells the code below to restart
                        ' at the unfinished label.
                        tempStartPos = -2
                    End If
                Loop Until tempStartPos <= 0 Or exitloop = True
                exitloop = False

                'Return to the start of the next record.
                If tempStartPos = -2 Then
                    ' The next window starts at startPos, the first character after the last form
                    ' feed; in the example the offset grows by 250 and the next read begins at
                    ' byte 251 of this window. Max moves the offset by at least 1 when no form
                    ' feed was found.
                    lastStartPos = lastStartPos + Math.Max(startPos - 1, 1)
                Else
                    ' A Chr(0) ended the window, so the whole trimmed window is skipped.
                    lastStartPos = lastStartPos + Len(tempLabel)
                End If
            Loop

            For Each col As DataColumn In dt.Columns
                If Not ddlColumns.Contains(col.ColumnName) Then
                    Dim tsql As String = String.Format("ALTER TABLE [addlist] ADD [{0}] TEXT", col.ColumnName)
                    Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(tsql, db.connection)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next

            Dim DBColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()
            Dim valuesList As List(Of String) = DBColumns.Select(Function(c) "?").ToList()

            Dim SQL As String = String.Format("INSERT INTO [addlist] ({0}) VALUES ({1})", String.Join(", ", DBColumns), String.Join(", ", valuesList))


            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQL, db.connection)

                For Each colName In DBColumns
                    cmd.Parameters.Add(New OleDb.OleDbParameter("@" & colName, DBNull.Value))
                Next

                Dim pos As Integer = 1

                For Each dr As DataRow In dt.Rows
                    ' ADM_ID gets the label's place in the scan, starting at 1.
                    cmd.Parameters(0).Value = pos
                    For i As Integer = 1 To DBColumns.Count - 1
                        cmd.Parameters(i).Value = If(IsDBNull(dr.Item(i)), DBNull.Value, dr.Item(i))
                    Next
                    cmd.ExecuteNonQuery()
                    pos = pos + 1
                Next
            End Using

            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("INSERT INTO [labels] (StartPos, StopPos) VALUES (?, ?)", db.connection)

                cmd.Parameters.Add(New OleDb.OleDbParameter("@StartPos", OleDb.OleDbType.Integer))
                cmd.Parameters.Add(New OleDb.OleDbParameter("@StopPos", OleDb.OleDbType.Integer))

                For Each dr As DataRow In dtLabelList.Rows
                    cmd.Parameters(0).Value = If(IsDBNull(dr.Item("StartPos")), DBNull.Value, dr.Item("StartPos"))
                    cmd.Parameters(1).Value = If(IsDBNull(dr.Item("StopPos")), DBNull.Value, dr.Item("StopPos"))
                    cmd.ExecuteNonQuery()
                Next
            End Using

            FileClose(fileNum)

        End Using

        Exit Sub

ErrHandler:
        FileClose(fileNum)
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reads the file as text lines and builds a label from every numLines lines joined with CRLF;
    ''' the last label may hold fewer lines if the file ends first, and groups holding only
    ''' whitespace are skipped.
    ''' </summary>
    Public Sub ConvertFixedLineLabel(ByRef FileName As String, ByRef numLines As Short, ByRef job As AutoJob)

        On Error GoTo ErrHandler

        Dim fileNum As Short
        Dim line1 As String
        Dim tempLabel As String
        Dim i As Integer
        Dim id As Integer

        id = 1

        job.outputFile.filepath = GetWorkPath("")
        job.outputFile.fileName = "tempAddressMiner"
        job.outputFile.fileExt = ".adm"

        job.tableName = "addlist"

        If Dir(job.outputFile.file) <> "" Then
            Kill(job.outputFile.file)
        End If

        SetupDatabase(job.outputFile.file)

        Using db As DBOLE = New DBOLE(job.outputFile.file, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False)

            Dim dt As DataTable = db.GetDataTable("SELECT * FROM addlist")
            Dim dtLabelList As DataTable = db.GetDataTable("SELECT * FROM labels")
            Dim ddlColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()

            fileNum = FreeFile()
            FileOpen(fileNum, FileName, OpenMode.Input)

            Do While Not EOF(fileNum)
                tempLabel = ""
                For i = 0 To numLines - 1
                    If Not EOF(fileNum) Then
                        line1 = LineInput(fileNum)
                        If (i > 0) Then
                            tempLabel = tempLabel & vbCrLf
                        End If
                        tempLabel = tempLabel & line1
                    Else
                        Exit For
                    End If
                Next

                If Not tempLabel.Trim = "" Then
                    ' StartPos here is a counter, not a byte offset: with numLines 4 the labels
                    ' get 1, 5, 9…, and a skipped blank group does not advance it. On failure
                    ' control jumps past the write-out to close the file.
                    If (AddLabel(tempLabel, id, numLines, dt, dtLabelList) = False) Then GoTo CloseFile
                    id = id + numLines
                End If

            Loop

            For Each col As DataColumn In dt.Columns
                If Not ddlColumns.Contains(col.ColumnName) Then
                    Dim tsql As String = String.Format("ALTER TABLE [addlist] ADD [{0}] TEXT", col.ColumnName)
                    Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(tsql, db.connection)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next

            Dim DBColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()
            Dim valuesList As List(Of String) = DBColumns.Select(Function(c) "?").ToList()

            Dim SQL As String = String.Format("INSERT INTO [addlist] ({0}) VALUES ({1})", String.Join(", ", DBColumns), String.Join(", ", valuesList))


            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQL, db.connection)

                For Each colName In DBColumns
                    cmd.Parameters.Add(New OleDb.OleDbParameter("@" & colName, DBNull.Value))
                Next

                Dim pos As Integer = 1

                For Each dr As DataRow In dt.Rows
                    cmd.Parameters(0).Value = pos
                    For k As Integer = 1 To DBColumns.Count - 1
                        cmd.Parameters(k).Value = If(IsDBNull(dr.Item(k)), DBNull.Value, dr.Item(k))
                    Next
                    cmd.ExecuteNonQuery()
                    pos = pos + 1
                Next
            End Using

            Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("INSERT INTO [labels] (StartPos, StopPos) VALUES (?, ?)", db.connection)

                cmd.Parameters.Add(New OleDb.OleDbParameter("@StartPos", OleDb.OleDbType.Integer))
                cmd.Parameters.Add(New OleDb.OleDbParameter("@StopPos", OleDb.OleDbType.Integer))

                For Each dr As DataRow In dtLabelList.Rows
                    cmd.Parameters(0).Value = If(IsDBNull(dr.Item("StartPos")), DBNull.Value, dr.Item("StartPos"))
                    cmd.Parameters(1).Value = If(IsDBNull(dr.Item("StopPos")), DBNull.Value, dr.Item("StopPos"))
                    cmd.ExecuteNonQuery()
                Next
            End Using
        End Using

' Reached both on success and after an AddLabel failure; the GoTo leaves the Using block, which
' disposes the database.
CloseFile:
        FileClose(fileNum)

        Exit Sub

ErrHandler:
        FileClose(fileNum)
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Creates the database file from the embedded empty ACCDB resource and adds the labels and
    ''' addlist tables; each caller deletes any old file first.
    ''' </summary>
    Private Function SetupDatabase(ByVal FileName As String) As DBOLE

        DBOLE.CreateDatabase(FileName, My.Resources.EmptyACCDB)

        Using db As DBOLE = New DBOLE(FileName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.WRITE, False, "YOUR_DB_PASSWORD")

            ' One row per label: StartPos is its 1-based offset in the input, or the counter for
            ' fixed labels, and StopPos holds its length.
            Dim SQL As String =
                  "CREATE TABLE labels (" & vbCrLf &
                  "                          [ID] AUTOINCREMENT PRIMARY KEY," & vbCrLf &
                  "                          [StartPos] long," & vbCrLf &
                  "                          [StopPos] long" & vbCrLf &
                  "                        );"

            db.Execute(SQL)

            ' Twelve fixed columns with ADM_ID first, which the writers rely on when they put the
            ' row number in parameter 0; AddLabel's F12 onward follow them.
            Dim SQL2 As String =
                  "CREATE TABLE addlist (" & vbCrLf &
                  "                          [ADM_ID] long PRIMARY KEY," & vbCrLf &
                  "                          [ADM_RECORD_STATE] TEXT(255)," & vbCrLf &
                  "                          [ADM_ADDRESS_TYPE] TEXT(255)," & vbCrLf &
                  "                          [ADM_ADDRESS1] TEXT(255)," & vbCrLf &
                  "                          [ADM_ADDRESS2] TEXT(255)," & vbCrLf &
                  "                          [ADM_ADDRESS3] TEXT(255)," & vbCrLf &
                  "                          [ADM_ADDRESS4] TEXT(255)," & vbCrLf &
                  "                          [ADM_CITY] TEXT(255)," & vbCrLf &
                  "                          [ADM_PROVINCE] TEXT(255)," & vbCrLf &
                  "                          [ADM_POSTALCODE] TEXT(255)," & vbCrLf &
                  "                          [ADM_COUNTRY] TEXT(255)," & vbCrLf &
                  "                          [ADM_OTHER] TEXT(255)" & vbCrLf &
                  "                        );"

            db.Execute(SQL2)

        End Using

    End Function

    ''' <summary>
    ''' Records one label: a labels row with its offset and length, and an addlist row with one F
    ''' column per line of text. Returns True on success and False for an empty label or error 3047,
    ''' which also shows a message and sets job.cancel; other errors are re-raised.
    ''' </summary>
    Private Function AddLabel(ByVal label As String, ByVal startPos As Integer, ByVal length As Integer, ByVal dt As DataTable, ByVal dtLabelList As DataTable) As Boolean

        Dim lineText() As String

        On Error GoTo ErrHandler

        ' An empty label returns False and adds nothing. The only exception is an empty label at
        ' offset 1.
        If (Len(label) = 0) Then
            If (startPos <> 1) Then
                Exit Function
            End If
        End If

        AddLabel = True

        Dim dr As DataRow = dtLabelList.NewRow
        dr.Item("StartPos") = startPos
        dr.Item("StopPos") = length
        dtLabelList.Rows.Add(dr)


        ' CR is removed so CRLF and LF text both split on LF alone.
        label = Replace(label, vbCr, "")
        lineText = Split(label, vbLf)

        Dim r As DataRow = dt.NewRow()

        For k As Integer = 0 To UBound(lineText)
            lineText(k) = StripBagBunDMC(lineText(k))

            ' Line k goes to column F(k + 12), so a three-line label fills F12, F13 and F14; +
            ' binds tighter than &, so the number is summed before it is joined to the letter.
            Dim fieldName As String = "F" & k + 1 + 11
            ' Columns are created on demand, so the table widens to the longest label seen and
            ' shorter labels leave the later columns DBNull.
            If dt.Columns.Contains(fieldName) = False Then
                dt.Columns.Add(fieldName, GetType(String))
            End If
            r.Item(fieldName) = lineText(k)
        Next

        dt.Rows.Add(r)

        ' Lets the UI process pending messages during a long scan.
        Application.DoEvents()

        Return True

ErrHandler:
        AddLabel = False
        If Err.Number = 3047 Then
            MsgBox(Lt("Error occurred while processing the label file. Label file is corrupt or of a different format than selected."), MsgBoxStyle.Critical, Lt("Address Miner - Error Processing Label File"))
            job.cancel = True
        Else
            Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
        End If

    End Function

    ''' <summary>
    ''' Removes two kinds of tokens from one label line and trims it: any run without spaces that
    ''' contains digits/digits, so "JOHN SMITH 3/4" becomes "JOHN SMITH", and a space-led code
    ''' ending in one letter in parentheses, optionally preceded by xx and a single letter, so "MAIN
    ''' ST 123(B)" becomes "MAIN ST".
    ''' </summary>
    Private Function StripBagBunDMC(ByRef str_Renamed As String) As String

        Dim result As String = ""

        If str_Renamed = "" Then
            Return result
        End If

        result = ExecRegex(str_Renamed, "\S*\d+/\d+\S*")
        result = ExecRegex(result, "\s([xX][xX])?([a-zA-Z]\s)?(\d|[A-Za-z])+\([a-zA-Z]\)")

        Return result
    End Function

    ''' <summary>
    ''' Deletes every case-insensitive match of regexStr from val and trims the result; on any
    ''' exception, such as a bad pattern, val comes back unchanged and untrimmed.
    ''' </summary>
    Private Function ExecRegex(val As String, regexStr As String) As String
        Try
            Dim strClean As String = val
            Dim regex = New System.Text.RegularExpressions.Regex(regexStr, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim matches As System.Text.RegularExpressions.MatchCollection = regex.Matches(strClean)
            ' Removes from the last match backwards so the indexes of earlier matches still point
            ' at the right text.
            For i As Integer = matches.Count - 1 To 0 Step -1
                strClean = strClean.Remove(matches(i).Index, matches(i).Length)
            Next
            Return strClean.Trim
        Catch ex As Exception
            Return val
        End Try
    End Function

End Module
