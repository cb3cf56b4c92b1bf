' Helper module for the address-mining job: file and folder checks, text cleanup and quoting, file
' dialogs, error logging, and the build of a temporary Access work database from the job's
' DataTable. CreateWorkFile and JoinAddressFields share one column layout: twelve standard ADM
' columns come first, followed by the source columns. isADMOnlyField recognises exactly those
' twelve names. Most helpers act on the shared modVars.job state, such as its progress log, cancel
' flag, output file and DataTable.
Imports VB = Microsoft.VisualBasic
Imports System.IO

Module modUtils

Public Declare Function OemToChar Lib "user32" Alias "OemToCharA" (ByVal lpszSrc As String, ByVal lpszDst As String) As Integer
Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
Public Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
    
    
    Public Sub INDICATORS(ByRef frame As Boolean, ByRef textbox As Boolean, ByRef pBar As Boolean, Optional ByRef framecaption As String = "", Optional ByRef texttext As String = "", Optional ByVal Pbarvalue As Short = 0)

    End Sub
    ''' <summary>
    ''' GetAttr raises an error for a missing path, which jumps past the assignment, so the function
    ''' returns its default False instead of throwing.
    ''' </summary>
    Function DirExists(ByRef DirName As String) As Boolean
    On Error GoTo stepDone
    DirExists = (GetAttr(DirName) And FileAttribute.Directory) <> 0
stepDone:
End Function

Public Function trimWhiteSpace(ByRef words As String) As String
    On Error GoTo stepDone

    Dim word As String = words
    ' Tabs become spaces before Trim so edge tabs are trimmed too; CR and LF are removed
    ' before Trim, so "a " followed by CR LF comes back as "a".
    word = Replace(word, vbTab, " ")
    ' Character 160 is deleted outright rather than turned into a space, so it joins the text on
    ' either side of it.
    word = Replace(word, Chr(160), "")
    word = Replace(word, vbCr, "")
    word = Replace(word, vbLf, "")
    word = Trim(word)

    Return word
stepDone:
    ' Any error is raised again to the caller with its original number, source and description.
    vb.Err.Raise(vb.Err.Number, vb.Err.Source, vb.Err.Description, vb.Err.HelpFile, vb.Err.HelpContext)
End Function

''' <summary>
''' Doubles each embedded double quote and wraps the whole value in quotes, for example He said "hi"
''' becomes "He said ""hi""".
''' </summary>
Function SurroundQuotes(ByRef stringVal As String)
    Dim i As Integer, X As Integer, temp As String
    X = 1
    temp = stringVal
    Do
        i = InStr(X, temp, Chr(34))
        If i > 0 Then
            temp = Mid(temp, 1, i - 1) & """""" & Mid(temp, i + 1)
            ' Moving two places past the quote skips the pair just inserted, so that pair is not
            ' found and doubled again on the next pass.
            X = i + 2
            ' Stops when a quote was the last character; for ab", temp becomes ab"" of length 4
            ' and X becomes 5.
            If X > Len(temp) Then
                Exit Do
            End If
        End If
    Loop Until i = 0
    SurroundQuotes = Chr(34) & temp & Chr(34)
End Function
    ''' <summary>
    ''' The number and description are read from the global VB.Err, not from the err_Renamed
    ''' argument.
    ''' </summary>
    Public Sub AddressMinerError(ByRef err_Renamed As VB.ErrObject, Optional ByRef text As String = "")
        If IsNothing(text) Then
            text = ""
        End If
        ' Error 94 only logs a load message and leaves the job running; every other error closes
        ' all open files and cancels the job.
        If VB.Err.Number = 94 Then
            modVars.job.pBar.LogAdd(modInternationalization.Lt("Error: Could not load file. Check your options."))
        Else
            modVars.job.pBar.LogAdd(modInternationalization.Lt("(AddressMiner) Error: ").ToString & VB.Err.Number & vbCrLf & VB.Err.Description & vbCrLf & text)
            FileClose()
            modVars.job.cancel = True
        End If
    End Sub

    Function generateFolderName(ByRef path As String, ByRef name As String) As String
        Dim tmp As String
        Dim i As Short = 1
        ' The name is built as name-year-MM-DD_hh-mm-ss from the current clock, with each part
        ' after the year zero-padded to two digits.
        tmp = path & "\" & name & "-" & Year(Now) & "-" & Now.Month.ToString("00") _
        & "-" & Now.Day.ToString("00") & "_" & Hour(TimeOfDay).ToString("00") _
        & "-" & Minute(TimeOfDay).ToString("00") & "-" & Second(TimeOfDay).ToString("00")
        generateFolderName = tmp
        ' When that folder already exists, a counter of 1, then 2 and so on is appended straight
        ' after the seconds with no separator, until an unused name is found.
        While DirExists(generateFolderName)
            generateFolderName = tmp & i
            i += 1
        End While
        ' Creates the folder before returning, so the caller receives a path that already exists.
        MkDir(generateFolderName)
    End Function
    Function IsFileOpen(ByRef strFileSpec As String) As Boolean
        On Error Resume Next
        Dim intFile As Short, strErrMsg As String
        Dim intErrNum As Integer
        intFile = FreeFile()
        ' Opening with LockRead fails if another process has the file locked; errors are gathered
        ' by Resume Next and checked after the close.
        FileOpen(intFile, strFileSpec, OpenMode.Input, OpenAccess.Default, OpenShare.LockRead)
        FileClose(intFile)
        intErrNum = Err.Number
        strErrMsg = Err.Description
        On Error GoTo 0
        Select Case intErrNum
            Case 0
                IsFileOpen = False
            Case 70
                'file already open
                IsFileOpen = True
            Case Else
                IsFileOpen = False
                ' Any error other than 70 is re-raised to the caller with the captured message.
                Err.Raise(intErrNum, Lt("Address Miner"), strErrMsg)
        End Select
    End Function

    ''' <summary>
    ''' Builds a fresh Access work file named tempAddressMiner.adm with one table, addlist, that
    ''' holds the twelve standard ADM columns followed by one text column per job.dt column, then
    ''' copies every row into it inside a single transaction.
    ''' </summary>
    Public Sub CreateWorkFile()
        Dim i As Integer = 0
        Dim index As Short = 0
        Dim dupCount As Short

        ' These names must match isADMOnlyField. ADM_ID is the only numeric column; the rest are
        ' text columns of up to 255 characters.
        Dim retCol(11) As String
        retCol(0) = "ADM_ID"
        retCol(1) = "ADM_RECORD_STATE"
        retCol(2) = "ADM_ADDRESS_TYPE"
        retCol(3) = "ADM_ADDRESS1"
        retCol(4) = "ADM_ADDRESS2"
        retCol(5) = "ADM_ADDRESS3"
        retCol(6) = "ADM_ADDRESS4"
        retCol(7) = "ADM_CITY"
        retCol(8) = "ADM_PROVINCE"
        retCol(9) = "ADM_POSTALCODE"
        retCol(10) = "ADM_COUNTRY"
        retCol(11) = "ADM_OTHER"

        Dim lclWorkAMFile As AMFile
        lclWorkAMFile = New AMFile

        lclWorkAMFile.filepath = GetWorkPath("")
        lclWorkAMFile.fileName = "tempAddressMiner"
        lclWorkAMFile.fileExt = ".adm"
        ' The job's output file is pointed at this work file, and the table name is taken from the
        ' input file's name.
        job.outputFile.file = lclWorkAMFile.file
        job.tableName = job.inputFile.fileNameOnly

        Try
            ' Deletes any earlier work file so the database is always created empty.
            If Dir(lclWorkAMFile.file) <> vbNullString Then
                Kill(lclWorkAMFile.file)
            End If
            Dim sqlQry
            DBOLE.CreateDatabase(lclWorkAMFile.file, My.Resources.EmptyACCDB)
            Using dbResult As New DBOLE(lclWorkAMFile.file, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")

                Dim strFieldName As String
                Dim fieldsAdded As New List(Of String)
                sqlQry = "CREATE TABLE addlist ("
                For index = 0 To 11
                    If index = 0 Then
                        fieldsAdded.Add(retCol(index))
                        sqlQry = sqlQry & retCol(index) & " long"
                    Else
                        fieldsAdded.Add(retCol(index))
                        sqlQry = sqlQry & "," & retCol(index) & " VarChar(255)"
                    End If
                Next

                For Each column As DataColumn In modVars.job.dt.Columns
                    ' check for name conflicts

                    strFieldName = column.ColumnName.ToString
                    ' A source column whose name is already taken gets a numeric suffix; a column
                    ' named ADM_CITY becomes ADM_CITY-2, or ADM_CITY-3 if ADM_CITY-2 is also
                    ' taken.
                    If fieldsAdded.Contains(column.ColumnName.ToString) Then
                        dupCount = 2
                        While fieldsAdded.Contains(column.ColumnName.ToString & "-" & dupCount)
                            dupCount = dupCount + 1
                        End While

                        strFieldName = column.ColumnName.ToString & "-" & dupCount
                    End If

                    fieldsAdded.Add(strFieldName)

                    ' Brackets let names with spaces or the hyphen suffix be used as column names.
                    sqlQry = sqlQry & ",[" & strFieldName & "] VarChar(255)"
                Next


                sqlQry = sqlQry & ")"
                dbResult.Execute(sqlQry)

                ' Now transfer our data to the database
                Dim intFieldCount As Integer
                intFieldCount = 12
                Dim colFieldNames As New List(Of String)
                Dim colParams As New List(Of String)
                ' Adds one placeholder fewer than the field count, and the insert text appends the
                ' last one. With 12 standard and 3 source fields, 14 are built here plus one more,
                ' for 15.
                For i = 0 To fieldsAdded.Count - 2
                    colParams.Add("?")
                Next


                Dim insertion As String = "INSERT INTO addlist ([" & String.Join("], [", fieldsAdded) & "]) VALUES (" & String.Join(", ", colParams) & ",?)"
                Dim objCommand As New OleDb.OleDbCommand(insertion, dbResult.connection)

                ' OleDb parameters are matched by position, so their order must follow
                ' fieldsAdded: an Integer for ADM_ID, then one 255-character string per remaining
                ' field.
                objCommand.Parameters.Add("?", OleDb.OleDbType.[Integer])
                For i = 1 To fieldsAdded.Count - 1
                    objCommand.Parameters.Add("?", OleDb.OleDbType.VarWChar, 255)
                Next

                ' Start a transaction
                Dim tran As OleDb.OleDbTransaction

                ' Every insert runs in one transaction, so when an exception skips the Commit,
                ' none of the rows are committed.
                tran = dbResult.connection.BeginTransaction()
                objCommand.Transaction = tran
                Dim rowCount As Integer = 1
                For Each DataRow As DataRow In modVars.job.dt.Rows
                    ' ADM_ID numbers the rows from 1 in DataTable order.
                    objCommand.Parameters(0).Value = rowCount
                    For i = 1 To 11 '' AM standard ADM fields


                        objCommand.Parameters(i).Value = "" 'here to cure defect 19
                    Next
                    For index = 0 To (DataRow.ItemArray.Length() - 1)
                        ' Source column n fills parameter n+12 because the standard columns come
                        ' first. DBNull stays NULL, and every other value is stored as its string
                        ' form.
                        objCommand.Parameters(index + 12).Value = If(IsDBNull(DataRow(index)), DBNull.Value, DataRow(index).ToString())
                    Next
                    rowCount = rowCount + 1

                    objCommand.ExecuteNonQuery()
                Next
                tran.Commit()

            End Using
        Catch ex As Exception
            ' Generic error
            GenericException(ex, "IADD:2374")

        Finally
            job.db.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Joins the source columns of one row with "|". It skips the twelve standard columns plus
    ''' PreAdd more, leaves out the last PostAdd columns and drops any ADM-only name. With three
    ''' source columns A, B and C and PreAdd=1, the result is "B|C".
    ''' </summary>
    Public Function JoinAddressFields(ByRef dr As DataRow, ByRef dt As DataTable, ByVal PreAdd As Short, ByVal PostAdd As Short) As String
        Dim index As Short
        For index = 0 + PreAdd + 12 To dt.Columns.Count - PostAdd - 1
            If Not isADMOnlyField(dt.Columns(index).ToString()) Then
                JoinAddressFields = JoinAddressFields & dr(index).ToString() & "|"
            End If
        Next
        ' Removes the trailing separator left by the last appended value.
        If Right(JoinAddressFields, 1) = "|" Then
            JoinAddressFields = Left(JoinAddressFields, Len(JoinAddressFields) - 1)
        End If
    End Function

    Function sysArrayIsNothing(ByRef x() As String) As Boolean
        sysArrayIsNothing = x Is Nothing
    End Function

    ''' <summary>
    ''' Displays an open dialog for the user
    ''' to highlight a specific location on disk
    ''' </summary>
    Function GetFileForOpen(Optional ByVal defaultDir As String = "", Optional ByVal defaultFile As String = "") As String
        Dim allPurpose As New OpenFileDialog
        With allPurpose
            .Title = "Select a Data File"
            .InitialDirectory = defaultDir
            .FileName = defaultFile
            .Filter = "All Data Files|*.xls;*.xlsx;*.txt;*.tab;*.csv|Excel (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx|Text Files (*.txt)|*.txt|Tab Delimited (*.tab)|*.tab|Comma Separated (*.csv)|*.csv|All Files [Handled as Text] (*.*)|*.*"
        End With
        Dim resultdialog As DialogResult = allPurpose.ShowDialog

        If resultdialog = DialogResult.OK Then
            ' A cancelled dialog returns "" rather than a path.
            Return allPurpose.FileName
        End If

        Return ""

    End Function

    Function GetFileForSave(Optional ByVal defaultDir As String = "", Optional ByVal defaultFile As String = "") As String
        Using allPurposeSave As New SaveFileDialog()
            With allPurposeSave
                .Title = "Save As"
                .Filter = "All Data Files|*.xls;*.xlsx;*.txt;*.tab;*.csv|Excel (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx|Text Files (*.txt)|*.txt|Tab Delimited (*.tab)|*.tab|Comma Separated (*.csv)|*.csv|All Files [Handled as Text] (*.*)|*.*"
                ' With no directory given, the dialog opens in the user's Documents folder.
                .InitialDirectory = If(defaultDir <> "", defaultDir, Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                .FileName = defaultFile
            End With
            Dim resultdialog As DialogResult = allPurposeSave.ShowDialog()

            If resultdialog = DialogResult.OK Then
                Return allPurposeSave.FileName
            End If

            Return ""
        End Using
    End Function

    ''' <summary>
    ''' True only for a non-empty value whose characters are all digits. Spaces between digits are
    ''' trimmed away, so "1 2" passes, while "-5" and "1.5" fail.
    ''' </summary>
    Function IsDecimal(ByRef param As String) As Boolean
        Dim temp As String = Trim(param)
        Do While Len(temp) > 0
            If (Left(temp, 1) < "0") Or (Left(temp, 1) > "9") Then
                Return False
            End If
            ' Drops the first character and trims again; appending a space keeps Mid valid when
            ' only one character is left.
            temp = Trim(Mid((temp & " "), 2))
        Loop
        IsDecimal = (Len(Trim(param)) > 0)
    End Function

    Function FilesDelete(ByRef sDirectory As String, Optional ByRef sFilePattern As String = "", Optional ByRef dtModifiedOlderThan As Date = Nothing) As Integer
        '------------------------------------------------------------------
        ' This function deletes all files in a directory corresponding to
        ' criteria.
        '
        ' PARAMETERS: sDirectory - the directory in which files have to be deleted
        '             sFilePattern - file naming pattern that filter files to be deleted
        '             dtModifiedOlderThan - a date - only files in the directory
        '             that have been modified before this date will be deleted
        '
        ' RETURNS: number of files deleted (or -1 on error)
        '------------------------------------------------------------------
        Dim oFileSystem As Object
        Dim oDirectory As Object
        Dim oFile As Object
        Dim lDeletedCount As Integer
        Dim bDelete As Boolean

        On Error GoTo L_ERROR

        oFileSystem = CreateObject("Scripting.FileSystemObject")
        oDirectory = oFileSystem.GetFolder(sDirectory)

        For Each oFile In oDirectory.Files

            bDelete = False

            ' The default Date converts to 0 through ToOADate, which turns off the age filter so
            ' that only the name pattern is used.
            If (dtModifiedOlderThan.ToOADate <> 0) Then
                If (Len(sFilePattern) <> 0) Then
                    ' When both filters are given, a file is deleted only if it matches the
                    ' pattern and was modified before the date; for example "*.tmp" removes only
                    ' old .tmp files.
                    If ((oFile.name Like sFilePattern) And (oFile.DateLastModified < dtModifiedOlderThan)) Then
                        lDeletedCount = lDeletedCount + 1
                        oFile.Delete(True)
                        bDelete = True
                    End If
                Else
                    If (oFile.DateLastModified < dtModifiedOlderThan) Then
                        lDeletedCount = lDeletedCount + 1
                        oFile.Delete(True)
                        bDelete = True
                    End If
                End If
            Else
                If (oFile.name Like sFilePattern) Then
                    lDeletedCount = lDeletedCount + 1
                    oFile.Delete(True)
                End If
            End If

        Next oFile

        oFile = Nothing
        oDirectory = Nothing
        oFileSystem = Nothing

        If (FilesDelete = 0) Then FilesDelete = lDeletedCount
        Exit Function

L_ERROR:
        ' on error returns "-1"
        ' this fact can be used to detect error
        FilesDelete = -1
        Resume Next
    End Function

    Function isADMField(ByVal fieldname As String) As Boolean
        ' True for names recognised by isFieldAddress or for any of the twelve standard work-file
        ' columns.
        isADMField = modCheckColumnNames.isFieldAddress(fieldname) Or isADMOnlyField(fieldname)
    End Function

    ''' <summary>
    ''' These names must stay identical to retCol in CreateWorkFile, or standard columns leak into
    ''' JoinAddressFields output.
    ''' </summary>
    Function isADMOnlyField(ByVal fieldname As String) As Boolean
        ' Names are compared exactly against the twelve standard column names.
        Select Case fieldname
            Case "ADM_ID"
                Return True
            Case "ADM_RECORD_STATE"
                Return True
            Case "ADM_ADDRESS_TYPE"
                Return True
            Case "ADM_ADDRESS1"
                Return True
            Case "ADM_ADDRESS2"
                Return True
            Case "ADM_ADDRESS3"
                Return True
            Case "ADM_ADDRESS4"
                Return True
            Case "ADM_CITY"
                Return True
            Case "ADM_PROVINCE"
                Return True
            Case "ADM_POSTALCODE"
                Return True
            Case "ADM_COUNTRY"
                Return True
            Case "ADM_OTHER"
                Return True

            Case Else
                Return False
        End Select

    End Function
    Public Function DoPad(ByRef strdata As String, ByRef iLen As Short) As Object
        ' Right-pads with spaces to iLen characters; iLen must be at least the length of strdata,
        ' because a negative count makes the String constructor throw.
        Return strdata & New String(" ", iLen - Len(strdata))
    End Function
End Module
