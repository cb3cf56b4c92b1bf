' Runs one step of a job wizard in which the user maps columns of the job's latest input file to
' address, city/province/postal, name, language and thickness/weight roles. DoPart opens the file
' through LoadFile and OpenFile, which set up the shared connection and the recordset rs and guess
' likely columns, then shows the form modally. Each Next press validates the visible step with
' GrabInfo, writes the choices onto the file entry, and lets ShowScreen draw the next step.
' Passing the last step fills FieldNames and the job's unmapped-field list. DoPart returns
' wizProceed, which only that finishing Next path sets True.
Imports CanPocadCLI
''' <summary>
''' All file-level reads and writes in this class go to JobFlow(JobNumber).jfi(numFiles - 1), the
''' entry for the file most recently added to the current job.
''' </summary>
Friend Class FormSelectFields
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Current wizard step: 0 is the header-row question, 1 address, 2 city/province/postal layout,
    ''' 3 the matching columns, 4 names, 5 language, 6 thickness and weight. Going Back below the
    ''' first step closes the form, and Next beyond step 6 finishes.
    ''' </summary>
    Dim ScreenNum As Short
    ''' <summary>
    ''' Set by OpenFile for DBF and text input. It is the file name without extension for DBF
    ''' (list.dbf gives list) and with extension for text (list.csv stays list.csv), because those
    ''' drivers open the folder as the database. LoadFile may replace it with a temp copy's name or
    ''' a bracketed form.
    ''' </summary>
    Dim tableName As String
    ''' <summary>
    ''' True when LoadFile decides step 0 is needed. It also moves CmdBack's exit threshold from
    ''' below 1 to below 0.
    ''' </summary>
    Dim AskForHeader As Boolean
    ''' <summary>
    ''' Column guesses are stored as combo-box indices, one more than the zero-based field index,
    ''' because every field combo starts with a blank item at index 0. LoadFile fills them and
    ''' ShowScreen applies them only when they are in range.
    ''' </summary>
    Dim pccol As Short
    Dim provcol As Short
    Dim citycol As Short
    Dim addcol As Short
    Dim add2col As Short
    ''' <summary>
    ''' Holds 257 slots (indices 0 to 256). SetupFileForDisplay and SetFields fill it from the
    ''' front, and the first Nothing or blank slot marks the end of the list for GetFieldNamesNew,
    ''' SetFields and GetNonMappedFields.
    ''' </summary>
    Dim FieldNames(256) As String
    Dim LoopedOnce As Boolean
    Public numberOfTabs As Short
    Const SCREEN_FIRST As Short = 1
    ''' <summary>
    ''' CmdNext finishes only when the step exceeds SCREEN_LAST + 1, so step 6 is still shown and
    ''' validated.
    ''' </summary>
    Const SCREEN_LAST As Short = 5
    ''' <summary>
    ''' Value handed back by DoPart. Back, Cancel and a failed load set it False, and only a
    ''' finishing Next sets it True.
    ''' </summary>
    Dim wizProceed As Boolean
    ''' <summary>
    ''' Recordset over the chosen table, shared by LoadFile, ShowScreen, RefreshGrid, SetFields and
    ''' the header checks. Back, Cancel, finish and FormClosed each close it and set it to Nothing,
    ''' swallowing close errors. LoadFile and SetupFileForDisplay reopen it.
    ''' </summary>
    Dim rs As ADODB.Recordset = Nothing

    ''' <summary>
    ''' Entry point. It picks the starting step and then lets LoadFile open the file. LoadFile
    ''' resets the step to 0 when it decides to ask about a header row, which overrides the start
    ''' chosen here. ShowDialog blocks until a button or a close ends the form, and the value left
    ''' in wizProceed is returned. A failed load skips the dialog and returns False.
    ''' </summary>
    Public Function DoPart(ByVal fromNext As Boolean) As Boolean
        If fromNext Then
            ScreenNum = 5
        Else
            ScreenNum = 1
        End If
        If LoadFile() Then
            ShowScreen()
            Me.ShowDialog()
        Else
            wizProceed = False
        End If
        Return wizProceed
    End Function

    ''' <summary>
    ''' Copies FieldNames from index 0 up to, but not including, the first slot that is Nothing.
    ''' Three filled names yield a three-element array, and an empty list yields an empty array.
    ''' </summary>
    Public Function GetFieldNamesNew() As String()
        Dim ret_val(-1) As String
        For j As Integer = 0 To FieldNames.Length - 1
            If IsNothing(FieldNames(j)) Then
                Exit For
            Else
                ret_val.Add(FieldNames(j))
            End If
        Next
        Return ret_val
    End Function

    ''' <summary>
    ''' Replaces every typed character with Chr(0) and marks the key handled, so nothing can be
    ''' typed into the combo and a value can only be picked from its list. The cmbField2 and
    ''' cmbField3 handlers have the same effect.
    ''' </summary>
    Private Sub CmbField1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbField1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub CmbField2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbField2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub CmbField3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbField3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' ShowScreen runs first, and the range check then decides whether to leave the wizard. Without
    ''' the header question, going back from step 1 gives 0, which is below 1, so the form closes.
    ''' With the question, step 0 goes to -1 before the form closes.
    ''' </summary>
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        ScreenNum += -1
        ShowScreen()
        If (ScreenNum < 1 And AskForHeader = False) Or (ScreenNum < 0 And AskForHeader = True) Then
            ' Leaving backwards blanks this file's address, city, province, postal, first name,
            ' last name and name1 mappings. Other mappings, such as cityProvinceColumn, name2,
            ' name3 and language, keep their values.
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add1Column = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add2Column = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityColumn = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).provinceColumn = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).postalCodeColumn = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fNameColumn = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).lNameColumn = ""
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name1Column = ""
            wizProceed = False
            If Not (rs Is Nothing) Then
                Try
                    rs.Close()
                Catch ex As Exception
                Finally
                    rs = Nothing
                End Try
            End If
            Me.Close()
        Else
        End If
    End Sub

    ''' <summary>
    ''' The form closes only when CancelWizard returns True. Otherwise the user stays on the current
    ''' step with nothing changed.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If CancelWizard() Then
            wizProceed = False
            If Not (rs Is Nothing) Then
                Try
                    rs.Close()
                Catch ex As Exception

                Finally
                    rs = Nothing
                End Try
            End If
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub CmdHELP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        MsgBox(Lt("Name fields are only required if you wish to genderize your job or for duplicate checking purposes"), CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), Lt("Help"))
    End Sub

    ''' <summary>
    ''' A step is left only when GrabInfo accepts it. Step 2 has no GrabInfo case, so it always
    ''' passes, and its option buttons are read on step 3 instead. Example: leaving step 6 makes
    ''' ScreenNum 7, which exceeds SCREEN_LAST + 1, so the field lists are built and the form closes
    ''' with wizProceed True.
    ''' </summary>
    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        If Not GrabInfo() Then Exit Sub

        ScreenNum = ScreenNum + 1
        If ScreenNum > SCREEN_LAST + 1 Then
            ' SetFields must run first. GetNonMappedFields walks FieldNames, so the recordset's
            ' names have to be appended there before the unmapped columns are listed.
            SetFields()
            GetNonMappedFields()
            wizProceed = True
            If Not (rs Is Nothing) Then
                Try
                    rs.Close()
                Catch ex As Exception

                Finally
                    rs = Nothing
                End Try
            End If
            Me.Close()
        Else
            ShowScreen()
        End If
    End Sub

    ''' <summary>
    ''' Runs when the form is shown, which is after DoPart's LoadFile has already opened the file.
    ''' Clearing isHeaderRow here therefore sets step 0's default to No and affects later reopens,
    ''' not the first open.
    ''' </summary>
    Private Sub FormSelectFields_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()
        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).isHeaderRow = False
        lblFileName.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile
        lblJobName.Text = JobFlow(JobNumber).JOBNAME

    End Sub


    ''' <summary>
    ''' Opens the current input file, decides whether step 0 is needed, settles which table to read,
    ''' opens it into rs, guesses the address, city, province and postal columns, and fills the
    ''' preview grid. Returns False when the file cannot be opened, when the table chooser closes
    ''' without a choice, or when opening the final table fails (reported through GenericError).
    ''' </summary>
    Private Function LoadFile() As Boolean
        Dim tmpstr As String = ""
        Dim selectSQL As String
        Dim ext As String
        Dim numTables As Short

        ' Any earlier recordset and connection are dropped first, because OpenFile assigns a fresh
        ' connection to the shared dbJobWiz.
        If Not rs Is Nothing Then
            Try
                rs.Close()
            Catch ex As Exception
            Finally
                rs = Nothing
            End Try
        End If
        If Not (dbJobWiz Is Nothing) Then
            dbJobWiz.Close()
            dbJobWiz = Nothing
        End If

        With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
            If Me.OpenFile(.InputFile) = False Then
                LoadFile = False
                Exit Function
            End If
        End With


        'Determining whether to ask for a header row or display a table
        Select Case globalFilter
            ' When the filter works by extension, spreadsheets and text get the header question
            ' unless a fixed-length template is set. For example, list.csv without a template sets
            ' AskForHeader and step 0. Filters 13 to 16 and 19 to 21 follow the same template
            ' rule, and every other filter skips the question.
            Case 1
                ext = LCase(StripButExtension(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile))
                Select Case ext
                    Case "xls", "xlsx", "csv", "txt", "asc", "tab"
                        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fixedLengthTemplate <> "" Then
                            AskForHeader = False
                        Else
                            AskForHeader = True
                            ScreenNum = 0
                        End If
                    Case Else
                        AskForHeader = False
                End Select
            Case 13 To 16, 19 To 21
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fixedLengthTemplate <> "" Then
                    AskForHeader = False
                Else
                    AskForHeader = True
                    ScreenNum = 0
                End If
            Case Else
                AskForHeader = False
        End Select


        'Determining Proper Table Name
        Select Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType

            ' Text input is read through the table named after the file itself, as OpenFile set
            ' it.
            Case "TXT"
                tmpstr = tableName
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tableName = tableName

            Case "DBF"
                ' A DBF name longer than eight characters whose signature reads as dBase III is
                ' copied to a temp file, and the copy's bare name becomes the table. Other long
                ' names are kept as they are.
                If Len(tableName) > 8 Then
                    Select Case getFileSignature(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile)
                        Case "Dbase III;"
                            tableName = StripPathAndExtension(StripPathName(CopyToTempFile(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile, GetWorkPath(String.Empty), Le("DBFFIX"), ".DBF")))
                    End Select
                End If

                Try
                    ' Probes the table by querying it sorted on its first column. If this fails,
                    ' the DBF connection is replaced by an ODBC connection and the table name is
                    ' wrapped in brackets for the later OpenTable. Either way, the Finally block
                    ' closes the probe recordset, because rs is opened again after the Select.
                    tmpstr = "SELECT * FROM [" & tableName & "]" & " ORDER BY " & dbJobWiz.GetColumnNames(tableName)(0) & " ASC;"

                    rs = dbJobWiz.OpenRecordSet(tmpstr)
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tableName = tableName
                Catch ex As Exception
                    If Not (dbJobWiz Is Nothing) Then
                        dbJobWiz.Close()
                        dbJobWiz = Nothing
                    End If
                    selectSQL = Le("ODBC;SourceType=DBF;") & Le("SourceDB=") & StripFileName(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile) & ";" & Le("Driver={Microsoft Visual FoxPro Driver}")
                    tableName = "[" & tableName & "]"
                    dbJobWiz = DBADO.OpenDatabase("ODBCwsTemp", DBADO.DatabaseTypeEnum.ODBC)
                    tmpstr = tableName
                Finally
                    If Not rs Is Nothing Then
                        Try
                            rs.Close()
                        Catch ex As Exception
                        Finally
                            rs = Nothing
                        End Try
                    End If
                End Try

            Case Else
                ' Any other input lists its tables. When more than one qualifying table remains,
                ' FormMoreThanOneTable lets the user choose and writes the choice to
                ' currentTableName.
                Dim formMoreThanOneTable As New FormMoreThanOneTable

                Try
                    Dim count As Short = 0
                    formMoreThanOneTable.lstTables.Items.Clear()

                    Dim tableList As List(Of String) = dbJobWiz.GetTableList()

                    If tableList.Count > 1 Then
                        For numTables = 0 To tableList.Count - 1
                            ' Skips names whose trimmed, upper-cased first four characters equal
                            ' the prefix returned by Le, and names that end in an underscore.
                            If UCase(Mid(Trim(tableList(numTables)), 1, 4)) <> Le("MSYS") And Mid(tableList(numTables), Len(tableList(numTables)), 1) <> "_" Then
                                Dim lvi As New ListViewItem

                                ' Names stored with doubled single quotes are shown and opened
                                ' with single quotes. Each listed table gets its record count in a
                                ' second column, or -- when opening or counting fails.
                                If InStr(tableList(numTables), "''") <> 0 Then
                                    Dim quoteString As String = Replace(tableList(numTables), "''", "'")
                                    If Not formMoreThanOneTable.CheckTableNameExistsAlready(quoteString) Then
                                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tableName = quoteString
                                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).currentTableName = quoteString
                                        tmpstr = quoteString
                                        lvi.SubItems(0).Text = quoteString
                                        Try
                                            rs = dbJobWiz.OpenTable(tmpstr)
                                            lvi.SubItems.Add(CStr(DBADO.RecordCount(rs, ImpFile.DbTemp)))
                                        Catch ex As Exception
                                            lvi.SubItems.Add("--")
                                        Finally
                                            If Not rs Is Nothing Then
                                                Try
                                                    rs.Close()
                                                Catch ex As Exception
                                                Finally
                                                    rs = Nothing
                                                End Try
                                            End If
                                        End Try
                                    End If

                                Else
                                    If Not formMoreThanOneTable.CheckTableNameExistsAlready(tableList(numTables)) Then
                                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tableName = tableList(numTables)
                                        lvi.SubItems(0).Text = tableList(numTables)
                                        tmpstr = tableList(numTables)
                                        Try
                                            rs = dbJobWiz.OpenTable(tmpstr)
                                            lvi.SubItems.Add(CStr(DBADO.RecordCount(rs, dbJobWiz)))
                                        Catch ex As Exception
                                            lvi.SubItems.Add("--")
                                        Finally
                                            If Not rs Is Nothing Then
                                                Try
                                                    rs.Close()
                                                Catch ex As Exception
                                                Finally
                                                    rs = Nothing
                                                End Try
                                            End If
                                        End Try
                                        ' Only tables in this branch raise count, and count
                                        ' decides below whether the chooser is shown.
                                        count += 1
                                    End If

                                End If

                                formMoreThanOneTable.lstTables.Items.Add(lvi)
                                LoopedOnce = True
                            End If
                        Next
                    Else
                        ' With a single table in the list, that table is used directly, without
                        ' the name filtering.
                        tmpstr = tableList(0)
                        count = 1
                    End If
                    ' If count is 1 or less, tmpstr keeps the last table handled in the loop.
                    ' Example: for tables Orders_ and Customers, Orders_ ends in an underscore and
                    ' is skipped, and Customers sets tmpstr with count 1, so no chooser appears.
                    ' With two or more counted tables, the previously chosen one is preselected.
                    ' An empty currentTableName after the dialog means no choice was made, so
                    ' loading stops.
                    If count > 1 Then
                        With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                            If .currentTableName <> "" Then
                                For Each item As ListViewItem In formMoreThanOneTable.lstTables.Items
                                    If item.Text = .currentTableName Then
                                        item.Selected = True
                                        Exit For
                                    End If
                                Next
                            End If
                        End With
                        formMoreThanOneTable.ShowDialog(Me)
                        tmpstr = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).currentTableName
                        If tmpstr = "" Then
                            LoadFile = False
                            Exit Function
                        End If
                    End If
                Finally
                    ' The chooser is disposed on every path out of this branch, including the
                    ' early Exit Function above.
                    If Not formMoreThanOneTable Is Nothing Then
                        formMoreThanOneTable.Dispose()
                    End If
                End Try
        End Select
        Try
            ' Opens the chosen table into rs with both options True, records it as the job's
            ' selected table and as this file's table, and rebuilds currentFieldList from its
            ' fields.
            rs = dbJobWiz.OpenTable(tmpstr, True, True)
            JobFlow(JobNumber).selectedTable = tmpstr
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tableName = tmpstr
            currentFieldList = New List(Of String)()
            For i As Integer = 0 To rs.Fields.Count - 1
                currentFieldList.Add(rs.Fields.Item(i).Name)
            Next

            ' FindPc and FindProvince return a zero-based index. addcol, citycol and add2col are
            ' passed to FindAddCityCA and FindAdd2 and then incremented. Each result is shifted by
            ' one to line up with the blank first combo item; for example, a postal column at
            ' index 3 gives pccol 4, the fifth combo entry. FindAdd2 receives addcol - 1 and
            ' citycol - 1, so it sees zero-based indices.
            ImpFile.fieldCount = getMaxNumberOfFields(rs)
            ImpFile.recordcount = DBADO.RecordCount(rs, dbJobWiz)
            pccol = FindPc(rs, ImpFile.recordcount, ImpFile.fieldCount) + 1
            FindAddCityCA(addcol, citycol, rs, pccol - 1, ImpFile.recordcount, ImpFile.fieldCount)
            addcol += 1
            citycol += 1
            FindAdd2(rs, add2col, addcol - 1, citycol - 1, ImpFile.fieldCount)
            add2col += 1
            provcol = FindProvince(rs, ImpFile.recordcount, ImpFile.fieldCount) + 1

            'prov & postal are cols but begin at idx 0
            rs.MoveFirst()
            RefreshGrid()
            LoadFile = True
        Catch ex As Exception
            ' Any failure in this block is reported as fatal, and DoPart then skips the dialog.
            ' The cursor is reset either way.
            GenericError(Err, "IADD:2026", MessageType.mtFatal)
            LoadFile = False
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Function


    ''' <summary>
    ''' Redraws the controls for ScreenNum. The five field combos are rebuilt on every call as a
    ''' blank item followed by each rs field name, which drops earlier selections, so each step
    ''' reloads its values from the file entry. The same three option buttons serve the header
    ''' question and the layout question, and their checked state carries from one step to the next.
    ''' Errors jump to a fatal GenericError report.
    ''' </summary>
    Private Sub ShowScreen()
        On Error GoTo ssError
        'Called to load up the current screen of the form

        cmbField1.Items.Clear()
        cmbField2.Items.Clear()
        cmbField3.Items.Clear()
        cmbName2.Items.Clear()
        cmbName3.Items.Clear()

        cmbField1.Items.Add("")
        cmbField2.Items.Add("")
        cmbField3.Items.Add("")
        cmbName2.Items.Add("")
        cmbName3.Items.Add("")

        Dim i As Short
        For i = 0 To rs.Fields.Count - 1
            cmbField1.Items.Add(rs.Fields.Item(i).Name)
            cmbField2.Items.Add(rs.Fields.Item(i).Name)
            cmbField3.Items.Add(rs.Fields.Item(i).Name)
            cmbName2.Items.Add(rs.Fields.Item(i).Name)
            cmbName3.Items.Add(rs.Fields.Item(i).Name)
        Next


        Select Case ScreenNum
            ' The header question reuses the first two layout option buttons as Yes and No, with
            ' the default taken from isHeaderRow.
            Case 0
                lblField1.Visible = False
                lblField2.Visible = False
                lblField3.Visible = False
                cmbField1.Visible = False
                cmbField2.Visible = False
                cmbField3.Visible = False
                txt1.Visible = False
                txt2.Visible = False
                cmbName2.Visible = False
                cmbName3.Visible = False
                lblName2.Visible = False
                lblName3.Visible = False
                lblInstructions.Text = Lt("Is the first row a header row?")
                _optCityProvPC_0.Visible = True
                _optCityProvPC_0.Left = (Me.Width \ 2) - 20
                _optCityProvPC_1.Visible = True
                _optCityProvPC_1.Left = (Me.Width \ 2) - 20
                _optCityProvPC_0.Text = Lt("Yes")
                _optCityProvPC_1.Text = Lt("No")
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).isHeaderRow = True Then
                    _optCityProvPC_0.Checked = True
                Else
                    _optCityProvPC_1.Checked = True
                End If

            Case 1
                cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add1Column
                cmbField2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add2Column
                lblInstructions.Text = Lt("Select the fields which contain the Address information")
                lblField1.Visible = True
                lblField2.Visible = True
                cmbField1.Visible = True
                cmbField2.Visible = True
                cmbName2.Visible = False
                cmbName3.Visible = False
                lblName2.Visible = False
                lblName3.Visible = False
                txt1.Visible = False
                txt2.Visible = False

                ' Saved values are set as Text first, but an in-range column guess then replaces
                ' them through SelectedIndex. A guess of 0 selects the blank item.
                If addcol >= 0 And addcol < cmbField1.Items.Count Then
                    cmbField1.SelectedIndex = addcol
                End If
                If add2col >= 0 And add2col < cmbField2.Items.Count Then
                    cmbField2.SelectedIndex = add2col
                End If

                _optCityProvPC_0.Visible = False
                _optCityProvPC_1.Visible = False
                _optCityProvPC_2.Visible = False

                lblField1.Text = Lt("Address 1")
                lblField2.Text = Lt("Address 2 (optional)")
                lblField3.Text = ""
                chkExpandAddressFields.Visible = False

            Case 2
                lblInstructions.Text = Lt("How is your City, Province, and Postal / ZIP formatted?")
                lblField1.Visible = False
                lblField2.Visible = False
                lblField3.Visible = False
                cmbField1.Visible = False
                cmbField2.Visible = False
                cmbField3.Visible = False
                cmbName2.Visible = False
                cmbName3.Visible = False
                lblName2.Visible = False
                lblName3.Visible = False
                txt1.Visible = False
                txt2.Visible = False
                _optCityProvPC_0.Text = Lt("In separate columns")
                _optCityProvPC_1.Text = Lt("City and Province in one column")
                _optCityProvPC_2.Text = Lt("All in the same column")
                ' Checks the option that matches the saved layout. An unset or unknown value
                ' defaults to separate columns.
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityProvPCFormat = "SEPARATE_FIELDS" Then
                    _optCityProvPC_0.Checked = True
                ElseIf JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityProvPCFormat = "CITY_PROV" Then
                    _optCityProvPC_1.Checked = True
                ElseIf JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityProvPCFormat = "ONE_FIELD" Then
                    _optCityProvPC_2.Checked = True
                Else
                    _optCityProvPC_0.Checked = True
                End If
                _optCityProvPC_0.Visible = True
                _optCityProvPC_0.Left = (Me.Width \ 2) - 100
                _optCityProvPC_1.Visible = True
                _optCityProvPC_1.Left = (Me.Width \ 2) - 100
                _optCityProvPC_2.Visible = True
                _optCityProvPC_2.Left = (Me.Width \ 2) - 100

                chkExpandAddressFields.Visible = False

            Case 3
                _optCityProvPC_0.Visible = False
                _optCityProvPC_1.Visible = False
                _optCityProvPC_2.Visible = False
                lblField1.Visible = True
                cmbField1.Visible = True
                cmdHelp.Visible = False
                cmbName2.Visible = False
                cmbName3.Visible = False
                lblName2.Visible = False
                lblName3.Visible = False
                txt1.Visible = False
                txt2.Visible = False

                ' The layout chosen on step 2 is read from the option buttons, which keep their
                ' state while hidden, and it decides whether one, two or three combos are shown.
                If _optCityProvPC_2.Checked Then
                    lblInstructions.Text = Lt("Select the field which contains the City and Province and Postal /ZIP information")
                    lblField1.Text = Lt("City, Province, PC")
                    cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityProvinceColumn
                Else
                    lblField2.Visible = True
                    cmbField2.Visible = True

                    If _optCityProvPC_1.Checked Then
                        lblInstructions.Text = Lt("Select the fields which contain the City and Province, and Postal / ZIP information")
                        lblField1.Text = Lt("City and Province")
                        lblField2.Text = Lt("Postal / ZIP")
                        cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityProvinceColumn
                        cmbField2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).postalCodeColumn
                        ' The postal guess goes into the second combo when city and province share
                        ' a column, and into the third combo when they are separate.
                        If pccol >= 0 And pccol < cmbField2.Items.Count Then
                            cmbField2.SelectedIndex = pccol
                        End If
                    Else
                        lblField3.Visible = True
                        cmbField3.Visible = True
                        chkExpandAddressFields.Visible = False

                        If _optCityProvPC_0.Checked Then
                            lblInstructions.Text = Lt("Select the fields which contain the City, Province, and Postal / ZIP information")
                            lblField1.Text = Lt("City")
                            lblField2.Text = Lt("Province")
                            lblField3.Text = Lt("Postal / ZIP")
                            cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).cityColumn
                            cmbField2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).provinceColumn
                            cmbField3.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).postalCodeColumn

                            If pccol >= 0 And pccol < cmbField3.Items.Count Then
                                cmbField3.SelectedIndex = pccol
                            End If
                            If provcol >= 0 And provcol < cmbField2.Items.Count Then
                                cmbField2.SelectedIndex = provcol
                            End If
                            If citycol >= 0 And citycol < cmbField1.Items.Count Then
                                cmbField1.SelectedIndex = citycol
                            End If

                        End If


                    End If
                End If

            ' All name mappings are optional. Five combos are shown, each restored from the saved
            ' values.
            Case 4
                cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fNameColumn
                cmbField2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).lNameColumn
                cmbField3.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name1Column
                cmbName2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name2Column
                cmbName3.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name3Column
                lblField1.Visible = True
                lblField2.Visible = True
                lblField3.Visible = True
                cmbField1.Visible = True
                cmbField2.Visible = True
                cmbField3.Visible = True
                txt1.Visible = False
                txt2.Visible = False
                cmbName2.Visible = True
                cmbName3.Visible = True
                lblName2.Visible = True
                lblName3.Visible = True
                chkExpandAddressFields.Visible = False
                lblInstructions.Text = Lt("Select the fields which contain the name information (optional, press next to skip)")
                lblField1.Text = Lt("First Name (optional)")
                lblField2.Text = Lt("Last Name (optional)")
                lblField3.Text = Lt("Name (optional)")

            Case 5
                cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).LanguageField
                txt1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).englishSymbol
                txt2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).frenchSymbol
                lblInstructions.Text = Lt("Select a language field (optional, press next to skip):")
                lblField1.Visible = True
                lblField2.Visible = True
                lblField3.Visible = True
                cmbField1.Visible = True
                txt1.Visible = True
                txt2.Visible = True
                cmbField2.Visible = False
                cmbField3.Visible = False
                cmbName2.Visible = False
                cmbName3.Visible = False
                lblName2.Visible = False
                lblName3.Visible = False
                lblField1.Text = Lt("Language(optional)")
                lblField2.Text = Lt("English Symbol")
                lblField3.Text = Lt("French Symbol")

                ' The checkbox shows the inverse of dontExpandFields and is offered only for MDB
                ' and DBF input.
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).dontExpandFields = True Then
                    chkExpandAddressFields.CheckState = System.Windows.Forms.CheckState.Unchecked
                Else
                    chkExpandAddressFields.CheckState = System.Windows.Forms.CheckState.Checked
                End If
                Select Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType
                    Case "MDB", "DBF"
                        chkExpandAddressFields.Visible = True
                    Case Else
                        chkExpandAddressFields.Visible = False
                End Select

            ' This step is reached only because CmdNext lets the step go one past SCREEN_LAST.
            Case 6
                cmbField1.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).CA_Thickness_mm
                cmbField2.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).CA_Weight_g
                lblInstructions.Text = Lt("Select the fields which contain the thickness and weight information (required for variable thickness, unused otherwise)")
                lblField1.Visible = True
                lblField2.Visible = True
                cmbField1.Visible = True
                cmbField2.Visible = True
                cmbName2.Visible = False
                cmbName3.Visible = False
                lblName2.Visible = False
                lblName3.Visible = False
                txt1.Visible = False
                txt2.Visible = False
                lblField1.Text = Lt("Thickness (mm)")
                lblField2.Text = Lt("Weight (g)")
                lblField3.Text = ""
                chkExpandAddressFields.Visible = False

        End Select
        Exit Sub

ssError:
        GenericError(Err, "IADD:2027", MessageType.mtFatal)
    End Sub


    ''' <summary>
    ''' Releases the recordset however the form closes, including a title-bar close that bypasses
    ''' the buttons.
    ''' </summary>
    Private Sub FormSelectFields_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not rs Is Nothing Then
            Try
                rs.Close()
            Catch ex As Exception
            Finally
                rs = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks the current step's selections and writes them to the file entry. When a rule fails it
    ''' shows a message and returns False. For steps 1, 3, 4, 5 and 6, nothing is written until
    ''' every check passes. All comparisons are made on trimmed text. Step 2 and any other number
    ''' return True without checks.
    ''' </summary>
    Public Function GrabInfo() As Boolean
        GrabInfo = True

        Select Case ScreenNum
            Case 0
                ' Yes is accepted only if no field name ends in a space; a name such as 'City '
                ' blocks it. The recordset and connection are then closed, and SetupFileForDisplay
                ' reopens the file with the new header flag. OpenFile uses that flag to rebuild
                ' schema.ini for text input and passes it to OpenDatabase, so the flag must be set
                ' before the reopen.
                If _optCityProvPC_0.Checked Then
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).isHeaderRow = True
                    globalTextHeader = True
                    If CheckHeadersForTrailingSpace() Then
                        Dim message As String = "The iAddress Job Wizard cannot import headers that have a trailing space. Please either de-select header fields or remove the space in the input file headers."
                        MsgBox(Lt(message), MsgBoxStyle.Critical, "iAddress™")
                        GrabInfo = False
                        Exit Select
                    End If
                Else
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).isHeaderRow = False
                    globalTextHeader = False
                End If
                If Not (rs Is Nothing) Then
                    Try
                        rs.Close()
                    Catch ex As Exception

                    Finally
                        rs = Nothing
                    End Try
                End If
                If Not (dbJobWiz Is Nothing) Then
                    dbJobWiz.Close()
                    dbJobWiz = Nothing
                End If
                SetupFileForDisplay()
                ' CheckHeaderFields may disable Next when the reopened grid shows duplicate header
                ' names. GrabInfo still returns True here.
                CheckHeaderFields()
            Case 1
                If Trim(cmbField1.Text) = "" Then
                    MsgBox(Lt("You must select an address field"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                    GrabInfo = False
                    Exit Select
                End If
                ' Address 2 may be blank but may not equal Address 1. Because Address 1 is
                ' required, two blanks can never reach this check.
                If Trim(cmbField1.Text) = Trim(cmbField2.Text) Then
                    MsgBox(Lt("Two fields can not hold the same data"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                    GrabInfo = False
                    Exit Select
                End If
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add1Column = cmbField1.Text
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).add2Column = cmbField2.Text
            Case 3
                ' For separate columns, city, province and postal are all required, must differ
                ' from one another, and may not reuse either address column. Because all three are
                ' non-blank, a blank Address 2 never counts as a match.
                If _optCityProvPC_0.Checked Then
                    If Trim(cmbField1.Text) = "" Or Trim(cmbField2.Text) = "" Or Trim(cmbField3.Text) = "" Then
                        MsgBox(Lt("You are missing a required field"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        GrabInfo = False
                        Exit Select
                    End If
                    If Trim(cmbField1.Text) = Trim(cmbField2.Text) Or Trim(cmbField1.Text) = Trim(cmbField3.Text) Or Trim(cmbField2.Text) = Trim(cmbField3.Text) Then
                        MsgBox(Lt("Two fields cannot hold the same data."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        GrabInfo = False
                        Exit Select
                    End If
                    With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                        If (Trim(cmbField1.Text) = Trim(.add1Column) Or Trim(cmbField1.Text) = Trim(.add2Column)) And Trim(cmbField1.Text) <> "" Then
                            MsgBox(Lt("Field selected for City is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                            GrabInfo = False
                            Exit Select

                        ElseIf (Trim(cmbField2.Text) = Trim(.add1Column) Or Trim(cmbField2.Text) = Trim(.add2Column)) And Trim(cmbField2.Text) <> "" Then
                            MsgBox(Lt("Field selected for Province is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                            GrabInfo = False
                            Exit Select

                        ElseIf (Trim(cmbField3.Text) = Trim(.add1Column) Or Trim(cmbField3.Text) = Trim(.add2Column)) And Trim(cmbField3.Text) <> "" Then
                            MsgBox(Lt("Field selected for Postal / ZIP is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                            GrabInfo = False
                            Exit Select
                        End If
                        .cityColumn = cmbField1.Text
                        .provinceColumn = cmbField2.Text
                        .postalCodeColumn = cmbField3.Text
                        .cityProvPCFormat = "SEPARATE_FIELDS"
                    End With
                ElseIf _optCityProvPC_1.Checked Then
                    If Trim(cmbField1.Text) = "" Or Trim(cmbField2.Text) = "" Then
                        MsgBox(Lt("You are missing a required field"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        GrabInfo = False
                        Exit Select
                    End If
                    If Trim(cmbField1.Text) = Trim(cmbField2.Text) Then
                        MsgBox(Lt("Two fields cannot hold the same data."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        GrabInfo = False
                        Exit Select
                    End If
                    With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                        If (Trim(cmbField1.Text) = Trim(.add1Column) Or Trim(cmbField1.Text) = Trim(.add2Column)) And Trim(cmbField1.Text) <> "" Then
                            MsgBox(Lt("Field selected for City is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                            GrabInfo = False
                            Exit Select
                        End If
                        If (Trim(cmbField2.Text) = Trim(.add1Column) Or Trim(cmbField2.Text) = Trim(.add2Column)) And Trim(cmbField2.Text) <> "" Then
                            MsgBox(Lt("Field selected for Province is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                            GrabInfo = False
                            Exit Select
                        End If
                        .cityProvinceColumn = cmbField1.Text
                        .postalCodeColumn = cmbField2.Text
                        .cityProvPCFormat = "CITY_PROV"
                    End With
                ElseIf _optCityProvPC_2.Checked Then
                    If Trim(cmbField1.Text) = "" Then
                        MsgBox(Lt("You are missing a required field"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        GrabInfo = False
                        Exit Select
                    End If
                    With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                        If (Trim(cmbField1.Text) = Trim(.add1Column) Or Trim(cmbField1.Text) = Trim(.add2Column)) And cmbField1.Text <> "" Then
                            MsgBox(Lt("Field selected for City is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                            GrabInfo = False
                            Exit Select
                        End If
                        .cityProvincePcColumn = cmbField1.Text
                        .cityProvPCFormat = "ONE_FIELD"
                    End With
                End If
            Case 4
                ' First and last name come as a pair. One without the other is refused, and both
                ' blank is allowed.
                If Trim(cmbField1.Text) = "" And Trim(cmbField2.Text) <> "" Then
                    GrabInfo = False
                    MsgBox(Lt("Can not include a Last Name without a First Name"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                    Exit Select
                End If
                If Trim(cmbField2.Text) = "" And Trim(cmbField1.Text) <> "" Then
                    GrabInfo = False
                    MsgBox(Lt("Can not include a First Name without a Last Name"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                    Exit Select
                End If
                ' Each of the five name combos is compared with those after it, ignoring blanks,
                ' so any repeated non-blank column is refused. For example, First Name and Name 2
                ' both set to FULLNAME sets duplicateFound.
                Dim duplicateFound As Boolean = False

                With cmbField1
                    If (Trim(.Text) = Trim(cmbField2.Text) Or Trim(.Text) = Trim(cmbField3.Text) Or Trim(.Text) = Trim(cmbName2.Text) Or Trim(.Text) = Trim(cmbName3.Text)) And Trim(.Text) <> "" Then
                        duplicateFound = True
                    End If
                End With

                With cmbField2
                    If (Trim(.Text) = Trim(cmbField3.Text) Or Trim(.Text) = Trim(cmbName2.Text) Or Trim(.Text) = Trim(cmbName3.Text)) And Trim(.Text) <> "" Then
                        duplicateFound = True
                    End If
                End With
                With cmbField3
                    If (Trim(.Text) = Trim(cmbName2.Text) Or Trim(.Text) = Trim(cmbName3.Text)) And Trim(.Text) <> "" Then
                        duplicateFound = True
                    End If
                End With
                With cmbName2
                    If Trim(.Text) = Trim(cmbName3.Text) And Trim(.Text) <> "" Then
                        duplicateFound = True
                    End If
                End With
                If duplicateFound = True Then
                    GrabInfo = False
                    MsgBox(Lt("Two fields cannot hold the same information."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                    Exit Select
                End If

                ' Each name column must also differ from the address, city, province and postal
                ' columns. Blank choices always pass.
                With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                    If (Trim(cmbField1.Text) = Trim(.add1Column) Or Trim(cmbField1.Text) = Trim(.add2Column) Or Trim(cmbField1.Text) = Trim(.cityColumn) Or Trim(cmbField1.Text) = Trim(.provinceColumn) Or Trim(cmbField1.Text) = Trim(.postalCodeColumn)) And Trim(cmbField1.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for First Name is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If
                    If (Trim(cmbField2.Text) = Trim(.add1Column) Or Trim(cmbField2.Text) = Trim(.add2Column) Or Trim(cmbField2.Text) = Trim(.cityColumn) Or Trim(cmbField2.Text) = Trim(.provinceColumn) Or Trim(cmbField2.Text) = Trim(.postalCodeColumn)) And Trim(cmbField2.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Last Name is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If

                    If (Trim(cmbField3.Text) = Trim(.add1Column) Or Trim(cmbField3.Text) = Trim(.add2Column) Or Trim(cmbField3.Text) = Trim(.cityColumn) Or Trim(cmbField3.Text) = Trim(.provinceColumn) Or Trim(cmbField3.Text) = Trim(.postalCodeColumn)) And Trim(cmbField3.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Name Field 1 is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If
                    If (Trim(cmbName2.Text) = Trim(.add1Column) Or Trim(cmbName2.Text) = Trim(.add2Column) Or Trim(cmbName2.Text) = Trim(.cityColumn) Or Trim(cmbName2.Text) = Trim(.provinceColumn) Or Trim(cmbName2.Text) = Trim(.postalCodeColumn)) And Trim(cmbName2.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Name Field 2 is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If
                    If (Trim(cmbName3.Text) = Trim(.add1Column) Or Trim(cmbName3.Text) = Trim(.add2Column) Or Trim(cmbName3.Text) = Trim(.cityColumn) Or Trim(cmbName3.Text) = Trim(.provinceColumn) Or Trim(cmbName3.Text) = Trim(.postalCodeColumn)) And Trim(cmbName3.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Name Field 3 is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If
                    .fNameColumn = cmbField1.Text
                    .lNameColumn = cmbField2.Text
                    .name1Column = cmbField3.Text
                    .name2Column = cmbName2.Text
                    .name3Column = cmbName3.Text
                End With

                ' Only the first mapped role in this order sets a job-level flag: first name, then
                ' Name, Name 2, Name 3. With first name and Name both mapped, only nameFieldMapped
                ' is set. This step sets these flags but never clears them.
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fNameColumn <> "" Then
                    JobFlow(JobNumber).nameFieldMapped = True
                ElseIf JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name1Column <> "" Then
                    JobFlow(JobNumber).name1FieldMapped = True
                ElseIf JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name2Column <> "" Then
                    JobFlow(JobNumber).name2FieldMapped = True
                ElseIf JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name3Column <> "" Then
                    JobFlow(JobNumber).name3FieldMapped = True
                End If

            Case 5
                With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)

                    ' The language column must differ from every address, location and name column
                    ' mapped so far. When a language column is chosen, both symbol boxes must be
                    ' filled; the boxes are checked without Trim.
                    If (Trim(cmbField1.Text) = Trim(.add1Column) Or Trim(cmbField1.Text) = Trim(.add2Column) Or Trim(cmbField1.Text) = Trim(.cityColumn) Or Trim(cmbField1.Text) = Trim(.provinceColumn) Or Trim(cmbField1.Text) = Trim(.postalCodeColumn) Or Trim(cmbField1.Text) = Trim(.name1Column) Or Trim(cmbField1.Text) = Trim(.fNameColumn) Or Trim(cmbField1.Text) = Trim(.lNameColumn) Or Trim(cmbField1.Text) = Trim(.name2Column) Or Trim(cmbField1.Text) = Trim(.name3Column)) And Trim(cmbField1.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Language is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If
                    If (txt1.Text = "" Or txt2.Text = "") And cmbField1.Text <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("Please fill in the French/English symbols."), MsgBoxStyle.OkOnly, "iAddress™")
                        Exit Select
                    End If
                    .LanguageField = cmbField1.Text
                    .frenchSymbol = txt2.Text
                    .englishSymbol = txt1.Text
                    ' An unchecked box stores dontExpandFields as True, which matches how
                    ' ShowScreen sets the box from that flag.
                    If Me.chkExpandAddressFields.CheckState = CheckState.Unchecked Then
                        .dontExpandFields = True
                    Else
                        .dontExpandFields = False
                    End If
                End With

            Case 6
                With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                    ' Thickness and weight may each be blank. Neither may reuse an earlier
                    ' mapping, including language, and the two may not be equal unless blank.
                    If (Trim(cmbField1.Text) = Trim(.add1Column) Or Trim(cmbField1.Text) = Trim(.add2Column) Or Trim(cmbField1.Text) = Trim(.cityColumn) Or Trim(cmbField1.Text) = Trim(.provinceColumn) Or Trim(cmbField1.Text) = Trim(.postalCodeColumn) Or Trim(cmbField1.Text) = Trim(.name1Column) Or Trim(cmbField1.Text) = Trim(.fNameColumn) Or Trim(cmbField1.Text) = Trim(.lNameColumn) Or Trim(cmbField1.Text) = Trim(.name2Column) Or Trim(cmbField1.Text) = Trim(.name3Column) Or Trim(cmbField1.Text) = Trim(.LanguageField)) And Trim(cmbField1.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Thickness is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If
                    If (Trim(cmbField2.Text) = Trim(.add1Column) Or Trim(cmbField2.Text) = Trim(.add2Column) Or Trim(cmbField2.Text) = Trim(.cityColumn) Or Trim(cmbField2.Text) = Trim(.provinceColumn) Or Trim(cmbField2.Text) = Trim(.postalCodeColumn) Or Trim(cmbField2.Text) = Trim(.name1Column) Or Trim(cmbField2.Text) = Trim(.fNameColumn) Or Trim(cmbField2.Text) = Trim(.lNameColumn) Or Trim(cmbField2.Text) = Trim(.name2Column) Or Trim(cmbField2.Text) = Trim(.name3Column) Or Trim(cmbField2.Text) = Trim(.LanguageField)) And Trim(cmbField2.Text) <> "" Then
                        GrabInfo = False
                        MsgBox(Lt("The field selected for Thickness is already being used."), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        Exit Select
                    End If

                    If Trim(cmbField1.Text) = Trim(cmbField2.Text) And Trim(cmbField1.Text) <> "" Then
                        MsgBox(Lt("Two fields can not hold the same data"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Job Wizard"))
                        GrabInfo = False
                        Exit Select
                    End If
                End With

                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).CA_Thickness_mm = cmbField1.Text
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).CA_Weight_g = cmbField2.Text
        End Select
    End Function

    ''' <summary>
    ''' Reopens the current file after the header choice changes, then refills FieldNames and the
    ''' grid. The file dialog is prepared every time but shown only when OpenFile fails on the
    ''' stored path. A chosen file replaces InputFile and is opened again. Returns False on cancel,
    ''' on a missing file, or on a second failed open, and in those cases rs is not reopened here.
    ''' </summary>
    Public Function SetupFileForDisplay() As Boolean
        Dim ofdInputFile As OpenFileDialog = New OpenFileDialog
        With ofdInputFile
            .Filter = ("All Data Files |*.xls;*.xlsx;*.dbf;*.db;*.mdb;*.accdb;*.txt;*.asc;*.tab;*.csv|" & _
                       "Dbase III (*.dbf)|*.dbf|" & _
                       "Dbase VI (*.dbf)|*.dbf|" & _
                       "Dbase 5.0 (*.dbf)|*.dbf|" & _
                       "FoxPro 2.0 (*.dbf)|*.dbf|" & _
                       "FoxPro 2.5 (*.dbf)|*.dbf|" & _
                       "FoxPro 2.6 (*.dbf)|*.dbf|" & _
                       "FoxPro 3.0 (*.dbf)|*.dbf|" & _
                       "Paradox 3.X (*.db)|*.db|" & _
                       "Paradox 4.X (*.db)|*.db|" & _
                       "Paradox 5.X (*.db)|*.db|" & _
                       "Access Files (*.mdb *.accdb)|*.mdb;*.accdb|" & _
                       "Excel 97 (*.xls)|*.xls|" & _
                       "Excel 2007 (*.xlsx)|*.xlsx|" & _
                       "Text Files (*.txt)|*.txt|" & _
                       "Ascii Files (*.txt)|*.asc|" & _
                       "Tab Delimited (*.tab)|*.tab|" & _
                       "Comma Separated (*.csv)|*.csv|" & _
                       "All Files [Handled as Text] (*.*)|*.*")
            ' The starting folder is read from a registry value.
            .InitialDirectory = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", "Path64", "", True)
            Debug.Print(.InitialDirectory)
            .FilterIndex = 1
            .CheckFileExists = True
            .CheckPathExists = True
        End With

        Dim k As Short

        With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
            If Me.OpenFile(.InputFile) = False Then
                ' Cancelling the dialog stops without changing InputFile.
                If DialogResult.Cancel = ofdInputFile.ShowDialog Then
                    Return False
                Else
                    If IO.File.Exists(ofdInputFile.FileName) = False Then
                        IAddressMessage(Nothing, MessageType.mtCriticalOKOnly, Lt("File does not exists or is not accessible."), Lt("Invalid File"), False)
                        Return False
                    End If
                    JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile = ofdInputFile.FileName
                    If Me.OpenFile(.InputFile) = False Then
                        IAddressMessage(Nothing, MessageType.mtCriticalOKOnly, Lt("File is invalid for set parameters."), Lt("Invalid File"), False)
                        Return False
                    End If
                End If
            End If

        End With


        ' Reopens using the same table rule as LoadFile: the file name for text, a sorted query
        ' for DBF, and otherwise the table chosen in LoadFile.
        Select Case JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType
            Case "TXT"
                rs = dbJobWiz.OpenTable(tableName, True, True)
            Case "DBF"
                rs = dbJobWiz.OpenRecordSet("SELECT * FROM [" & tableName & "]" & " ORDER BY " & dbJobWiz.GetColumnNames(tableName)(0) & " ASC;")
            Case Else
                rs = dbJobWiz.OpenTable(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).tableName, True, True)
        End Select

        ' fieldCount and FieldNames come from the reopened table. Names are written from index 0,
        ' over the previous entries.
        ImpFile.fieldCount = rs.Fields.Count
        For k = 0 To rs.Fields.Count - 1
            FieldNames(k) = rs.Fields.Item(k).Name
        Next
        RefreshGrid()
        Return True
    End Function
    ''' <summary>
    ''' Maps the input to a driver type and table name, records inputFileType on the file entry,
    ''' rebuilds schema.ini for text files with a header row, and opens the shared dbJobWiz
    ''' connection. With globalFilter 1, the type comes from the file's last three characters,
    ''' confirmed with four or five characters for xlsx and accdb. Other filter numbers set the type
    ''' directly. Returns True on success, or False after reporting the error.
    ''' </summary>
    Private Function OpenFile(ByRef fileName As String) As Boolean
        Dim extension As String
        Dim atDatabase As DBADO.DatabaseTypeEnum = DBADO.DatabaseTypeEnum.Access2000

        On Error GoTo Handle_Error

        Dim tmpFileN As String = fileName

        Select Case globalFilter
            Case 1
                ' Example: C:\data\list.xlsx gives lsx, and the four-character check then confirms
                ' ExcelXLSX. An unmatched extension such as dat keeps the Access2000 default and
                ' leaves inputFileType as it was.
                extension = LCase(Microsoft.VisualBasic.Right(fileName, 3))

                Select Case extension
                    Case "xls"
                        atDatabase = DBADO.DatabaseTypeEnum.ExcelOld
                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "XLS"
                    Case "lsx"
                        If LCase(Microsoft.VisualBasic.Right(fileName, 4)) = "xlsx" Then
                            atDatabase = DBADO.DatabaseTypeEnum.ExcelXLSX
                            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "XLSX"
                        End If
                    Case "cdb"
                        If LCase(Microsoft.VisualBasic.Right(fileName, 5)) = "accdb" Then
                            atDatabase = DBADO.DatabaseTypeEnum.Accdb
                            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "ACCDB"
                        End If
                    Case "mdb"
                        atDatabase = DBADO.DatabaseTypeEnum.Access2000
                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "MDB"
                    Case "dbf"
                        ' DBF and text drivers open the folder as the database. C:\data\list.dbf
                        ' opens C:\data with table list, and C:\data\list.csv opens C:\data with
                        ' table list.csv.
                        tmpFileN = StripFileName(fileName)
                        tableName = StripExtension(StripPathName(fileName))
                        atDatabase = DBADO.DatabaseTypeEnum.DBase5
                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "DBF"
                    Case "txt", "csv", "asc", "tab"
                        tmpFileN = StripFileName(fileName)
                        tableName = StripPathName(fileName)

                        With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                            ' Any CSV, tab or custom delimiter setting selects the delimited text
                            ' driver; otherwise the text is read as fixed width.
                            If .csvDelimited Or .tabDelimited Or .specifyDelimiter <> "" Then
                                atDatabase = DBADO.DatabaseTypeEnum.TextDelimited
                            Else
                                atDatabase = DBADO.DatabaseTypeEnum.TextFixed
                            End If
                        End With


                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "TXT"
                    Case "db"
                        atDatabase = DBADO.DatabaseTypeEnum.Paradox
                        JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "DB"
                End Select

            ' Numbered filters choose the driver without looking at the extension. The DBF and
            ' text ranges split the path into folder and table in the same way as the extension
            ' cases.
            Case 2 To 8
                tmpFileN = StripFileName(fileName)
                tableName = StripExtension(StripPathName(fileName))
                atDatabase = DBADO.DatabaseTypeEnum.DBase5
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "DBF"
            Case 9 To 11
                atDatabase = DBADO.DatabaseTypeEnum.Paradox
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "DB"
            Case 12
                atDatabase = DBADO.DatabaseTypeEnum.Access2000
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "MDB"
            Case 22
                atDatabase = DBADO.DatabaseTypeEnum.Accdb
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "ACCDB"
            Case 13 To 15
                atDatabase = DBADO.DatabaseTypeEnum.ExcelOld
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "XLS"
            Case 16
                atDatabase = DBADO.DatabaseTypeEnum.ExcelXLSX
                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "XLSX"
            Case 17 To 20
                tmpFileN = StripFileName(fileName)
                tableName = StripPathName(fileName)
                With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                    If .csvDelimited Or .tabDelimited Or .specifyDelimiter <> "" Then
                        atDatabase = DBADO.DatabaseTypeEnum.TextDelimited
                    Else
                        atDatabase = DBADO.DatabaseTypeEnum.TextFixed
                    End If
                End With

                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "TXT"
            Case 21
                tmpFileN = StripFileName(fileName)
                tableName = StripPathName(fileName)
                With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                    If .csvDelimited Or .tabDelimited Or .specifyDelimiter <> "" Then
                        atDatabase = DBADO.DatabaseTypeEnum.TextDelimited
                    Else
                        atDatabase = DBADO.DatabaseTypeEnum.TextFixed
                    End If
                End With

                JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "TXT"
        End Select


        ' Runs only for text input with a header row; other inputs leave the folder's schema.ini
        ' untouched. The fixed-width branch also reads the written schema back into
        ' fixedLengthSchema.
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).inputFileType = "TXT" And JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).isHeaderRow = True Then
            With JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1)
                'Check whether a schema.ini file already exists.  If so delete it.
                If IO.File.Exists(String.Concat(StripFileName(.InputFile), "/schema.ini")) Then
                    Kill(String.Concat(StripFileName(.InputFile), "\schema.ini"))
                End If

                'Create a schema.ini file based on the header row contained in the input file.
                Dim inputName As String
                Dim directory As String
                Dim tablDelim As Boolean
                If .tabDelimited Then
                    inputName = StripPathName(.InputFile)
                    directory = StripFileName(.InputFile)
                    tablDelim = True
                    CreateTabSchema(inputName, directory, tablDelim, .allFieldsAsText, .characterSet, .textDelimiter)
                ElseIf .csvDelimited Then
                    inputName = StripPathName(.InputFile)
                    directory = StripFileName(.InputFile)
                    tablDelim = True
                    CreateSpecifySchema(inputName, directory, tablDelim, ",", .allFieldsAsText, .characterSet, .textDelimiter)
                ElseIf .specifyDelimiter <> "" Then
                    inputName = StripPathName(.InputFile)
                    directory = StripFileName(.InputFile)
                    tablDelim = True
                    CreateSpecifySchema(inputName, directory, tablDelim, .specifyDelimiter, .allFieldsAsText, .characterSet, .textDelimiter)
                Else
                    inputName = StripPathName(.InputFile)
                    directory = StripFileName(.InputFile)
                    CreateFixedLengthSchemaFromTemplate(inputName, directory, .fixedLengthTemplate, "", False, .characterSet)
                    .fixedLengthSchema = My.Computer.FileSystem.ReadAllText(String.Concat(AddDirSep(StripFileName(.InputFile)), "schema.ini"))
                End If
            End With
        End If

        dbJobWiz = DBADO.OpenDatabase(tmpFileN, atDatabase, JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).isHeaderRow)
        Return True

        Exit Function

Handle_Error:
        ' Errors are handled three ways. An invalid path gives a warning that names the file.
        ' Error 429, which VB raises when a COM object cannot be created, offers to run the
        ' bundled database-engine installer passively, or to open a browser search when the
        ' installer is absent. Anything else is reported as fatal. All three paths return False.
        If Err.Description.Contains("is not a valid path.") Then
            GenericError(Err(), "IADD:2028" & System.Environment.NewLine & Lt("File is invalid.") & System.Environment.NewLine & JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile, MessageType.mtWarningOKOnly)
        Else
            If Err.Number = 429 Then
                If IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("iAddress couldn't find the Microsoft Office ACE drivers. Would you like to run the installer?"), "Office ACE Drivers Missing") = DialogResult.Yes Then
                    If Not IO.File.Exists(AddDirSep(GetIAddressPath()) & Le("AccessDatabaseEngine.exe")) Then
                        If IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Unable to find the Access Database Engine installer. Would you like to be directed to the installer?"), "Unable to Find ACE Installer") <> DialogResult.No Then
                            LaunchBrowser(Le("https://www.google.ca/search?q=access+database+engine&oq=access+database+engine&aqs=chrome.0.69i57j0l3j69i62l2.3923j0&sourceid=chrome&ie=UTF-8#bav=on.2,or.r_cp.r_qf.&fp=c79ffe694d8ab3c6&q=access+database+engine+site:microsoft.com"))
                        End If
                    Else
                        ShellAndWaitAdmin(GetIAddressPath(), Le("AccessDatabaseEngine.exe"), Le("/passive"), Me.Handle.ToInt32)
                        Application.DoEvents()
                        MsgBox(Lt("Microsoft Office ACE drivers should now be installed."), MsgBoxStyle.OkOnly, "iAddress™")
                    End If
                End If
            Else
                GenericError(Err(), "IADD:2028", MessageType.mtFatal)
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the text before the last backslash, so C:\data\list.csv gives C:\data. The scan
    ''' counts down from the end and stops with i on the backslash.
    ''' </summary>
    Public Function StripFileName(ByRef rsFilename As String) As String
        Dim i As Integer

        On Error Resume Next
        For i = Len(rsFilename) To 1 Step -1
            If Mid(rsFilename, i, 1) = "\" Then Exit For
        Next
        StripFileName = Mid(rsFilename, 1, i - 1)
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, so C:\data\list.csv gives list.csv. With no
    ''' backslash the loop ends with i at 0, and the whole string is returned.
    ''' </summary>
    Public Function StripPathName(ByRef rsFilename As String) As String
        Dim i As Integer

        On Error Resume Next
        For i = Len(rsFilename) To 1 Step -1
            If Mid(rsFilename, i, 1) = "\" Then Exit For
        Next
        StripPathName = Mid(rsFilename, i + 1)
    End Function

    ''' <summary>
    ''' Cuts at the last dot that findLast reports. A result of 0 converts to False, so a name
    ''' without a dot is returned unchanged. list.v2.dbf gives list.v2.
    ''' </summary>
    Public Function StripExtension(ByRef rsFilename As String) As String
        Dim dotLocation As Short = findLast(rsFilename, ".")

        If dotLocation Then
            StripExtension = Mid(rsFilename, 1, dotLocation - 1)
        Else
            StripExtension = rsFilename
        End If
    End Function


    ''' <summary>
    ''' Each InStr call starts one past the previous hit. When InStr returns 0 the loop ends,
    ''' keeping the last nonzero position. For a.b.c and a dot the hits are 2 and 4, so 4 is
    ''' returned; no match returns 0.
    ''' </summary>
    Public Function findLast(ByRef inValue As String, ByRef match As String) As Short
        Dim lastFound, currentFound As Short
        'Returns the location of the LAST instance of <match> in <inValue>.
        currentFound = 0
        Do
            lastFound = currentFound
            currentFound = InStr(currentFound + 1, inValue, match)
        Loop While currentFound
        findLast = lastFound
    End Function

    ''' <summary>
    ''' Returns the raw slot, which is Nothing past the filled names. An index above 256 throws.
    ''' </summary>
    Public Function GetFieldname(ByRef index As Short) As String
        Return FieldNames(index)
    End Function

    ''' <summary>
    ''' Rebuilds the job's nonMappedFields from FieldNames, stopping at index 200 or at the first
    ''' empty slot (an unset slot compares equal to an empty string). A name is added when it
    ''' matches none of the address, city, province, postal, country or name roles and has not
    ''' already been added. Language, thickness and weight are not compared, so those columns are
    ''' listed as unmapped. Example: fields ADDR, CITY and NOTES with ADDR and CITY mapped yield
    ''' NOTES.
    ''' </summary>
    Private Sub GetNonMappedFields()
        Dim i, j As Short
        Dim Found As Boolean

        With JobFlow(JobNumber)
            .nonMappedFields.Clear()
            While i < 200 And FieldNames(i) <> ""
                ' The list was just cleared, so this inner scan only catches names repeated within
                ' FieldNames itself. Found is reset after each name.
                For j = 0 To .nonMappedFields.Count - 1
                    If FieldNames(i) = .nonMappedFields(j) Then
                        Found = True
                        Exit For
                    ElseIf .nonMappedFields(j) = "" Then
                        Exit For
                    End If
                Next
                If FieldNames(i) <> _
                    .jfi(.numFiles - 1).add1Column And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).add2Column And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).cityColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).cityProvinceColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).cityProvincePcColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).countryColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).fNameColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).lNameColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).name1Column And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).name2Column And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).name3Column And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).provinceColumn And _
                    FieldNames(i) <> _
                    .jfi(.numFiles - 1).postalCodeColumn Then
                    If Not Found Then
                        .nonMappedFields.Add(FieldNames(i))
                    End If
                End If
                Found = False
                i = i + 1
            End While

        End With
    End Sub


    ''' <summary>
    ''' Appends to FieldNames each rs field name not already present, starting at the first empty or
    ''' blank slot; Trim turns Nothing into an empty string, which compares equal to Nothing.
    ''' Example: with A and B in FieldNames and rs fields A, B and C, C is appended at index 2.
    ''' </summary>
    Private Sub SetFields()
        Dim j As Short
        Dim i As Short
        Dim k As Short

        While Trim(FieldNames(j)) <> Nothing
            j = j + 1
        End While
        k = j

        For i = 0 To rs.Fields.Count - 1
            If Not StringExistsInArray(rs.Fields.Item(i).Name, FieldNames) Then
                FieldNames(k) = rs.Fields.Item(i).Name
                k = k + 1
            End If
        Next

    End Sub


    ''' <summary>
    ''' Sorts headerRow in place, so the caller's array comes back reordered. After sorting, equal
    ''' names sit together. For each name the first match is found and then searched for again from
    ''' the next index, and a second hit means a duplicate. Example: B, A, B sorts to A, B, B; for B
    ''' the first hit is 1 and a search from 2 finds 2, so the result is False. An empty array
    ''' counts as unique.
    ''' </summary>
    Private Function HasUniqueHeaders(ByRef headerRow() As String) As Boolean
        Dim uniq As Boolean = True
        Dim j, k As Short
        If headerRow.Length = 0 Then Return uniq

        QuickSort(headerRow, LBound(headerRow), headerRow.Length - 1)

        For j = 0 To headerRow.Length - 1
            Dim temp2 As Short = -1
            k = BinarySearch(headerRow, headerRow(j), temp2)
            If k >= 0 Then
                Dim temp1 As Short = k + 1
                If BinarySearch(headerRow, headerRow(j), temp1) >= 0 Then
                    uniq = False : Exit For
                End If
            End If
        Next j
        Return uniq
    End Function

    ''' <summary>
    ''' Grows the array by one and puts field last. A two-element array gets upper bound 2 with the
    ''' value at index 2, and an empty array is reallocated with a single slot.
    ''' </summary>
    Private Sub AddField(ByRef fields As String(), ByVal field As String)
        If fields.Length = 0 Then
            ReDim fields(0)
            fields(0) = field
        Else
            ReDim Preserve fields(fields.Length - 1 + 1)
            fields(fields.Length - 1) = field
        End If
    End Sub

    ''' <summary>
    ''' Lower-bound search over a sorted array. It narrows low and high until they meet on the first
    ''' element not less than strSearch, then returns that index only if the element is equal.
    ''' forceLow of -1 starts at the array's lower bound; any other value is the starting index.
    ''' Example: searching A, B, B for B ends with low 1, which is returned. It uses the same &lt;
    ''' operator as QuickSort, so both order strings alike.
    ''' </summary>
    Public Function BinarySearch(ByRef strArray() As String, ByRef strSearch As String, Optional ByRef forceLow As Short = -1) As Integer
        Dim mid, low, high, upper As Integer
        upper = strArray.Length - 1
        low = IIf(forceLow = -1, LBound(strArray), forceLow)
        high = upper

        '   Binary search until size = 1 to determine where the 
        '   search item should be.
        While low < high

            mid = (low + high) \ 2

            If strArray(mid) < strSearch Then
                low = mid + 1
            Else
                high = mid
            End If

        End While

        ' The AndAlso guard keeps an empty array, or a start past the end, from indexing out of
        ' range; both return -1.
        If (low <= upper AndAlso strArray(low) = strSearch) Then
            BinarySearch = low
        Else
            BinarySearch = -1
        End If

    End Function

    ''' <summary>
    ''' Sorts c between first and last in place around the middle element. i moves right past
    ''' smaller items, j moves left past larger ones, out-of-place pairs are swapped, and each side
    ''' is then sorted recursively. Example: B, A, B with pivot A swaps to A, B, B, and the right
    ''' part B, B then needs no change. Ordering follows VB's string &lt; and &gt; operators.
    ''' </summary>
    Public Sub QuickSort(ByRef c() As String, ByVal first As Integer, ByVal last As Integer)
        Dim i As Integer, j As Integer, x As String
        i = first : j = last
        x = c((first + last) \ 2)

        Do
            While c(i) < x : i = i + 1 : End While
            While c(j) > x : j = j - 1 : End While

            If i <= j Then
                Swap(c(i), c(j))
                i = i + 1 : j = j - 1
            End If
        Loop Until i > j
        If first < j Then QuickSort(c, first, j)
        If i < last Then QuickSort(c, i, last)
    End Sub

    Private Sub Swap(ByRef a As String, ByRef b As String)
        Dim t As String
        t = a : a = b : b = t
    End Sub

    ''' <summary>
    ''' Returns True as soon as any field name differs from its right-trimmed form, such as 'City '.
    ''' Names are read from the current rs, so it must be open.
    ''' </summary>
    Private Function CheckHeadersForTrailingSpace() As Boolean
        CheckHeadersForTrailingSpace = False
        For j As Short = 0 To rs.Fields.Count - 1
            If RTrim(rs.Fields.Item(j).Name) <> rs.Fields.Item(j).Name Then
                CheckHeadersForTrailingSpace = True
                Exit Function
            End If
        Next
        CheckHeadersForTrailingSpace = False
    End Function

    ''' <summary>
    ''' Re-enables Next, then, when the grid has rows, passes its column headers through a HashSet.
    ''' The first header already seen disables Next, shows guidance and returns False. Blank headers
    ''' are never added, so repeated blanks pass. With no file entries it returns True at once.
    ''' </summary>
    Private Function CheckHeaderFields() As Boolean
        'return false if error in header row
        cmdNext.Enabled = True

        If JobFlow(JobNumber).jfi.Count = 0 Then Return True

        'Check for duplicate column name
        If dataGrid.RowCount > 0 Then
            Dim fieldnames_check As New HashSet(Of String)()

            For Each name As DataGridViewColumn In dataGrid.Columns
                If fieldnames_check.Contains(name.HeaderText) Then
                    cmdNext.Enabled = False
                    MsgBox(Lt("Your header row contains duplicate field names.") & _
                            System.Environment.NewLine & Lt("In order to continue you will need to perform one of the following:") & _
                            System.Environment.NewLine & vbTab & Lt("Rename the duplicate header fields") & _
                            System.Environment.NewLine & vbTab & Lt("Deselect the header row. This will give you default headers, and the first row will be included as a record."), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Lt("Warning"))
                    Return False
                Else
                    If String.IsNullOrWhiteSpace(name.HeaderText) = False Then
                        fieldnames_check.Add(name.HeaderText)
                    End If
                End If
            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the preview grid and currentFieldList from rs: one text column per field, then up
    ''' to 100 records from the first, each value converted by FVADODB. rs is left on the record
    ''' after the last one shown, or at EOF. Any exception ends the refill quietly with whatever
    ''' rows were already added.
    ''' </summary>
    Private Sub RefreshGrid()
        Try

            Dim RowsInAddressDataGrid As Short = 100 'We want to import rather large table considering this is the height of the address file wizard display
            Dim CellsInRow As String()
            Dim CurrentColumn As DataGridViewTextBoxColumn
            Dim i As Short

            dataGrid.Columns.Clear()
            dataGrid.Rows.Clear()
            currentFieldList = New List(Of String)()

            For i = 0 To rs.Fields.Count - 1
                Dim column As New DataGridViewTextBoxColumn With _
                {
                    .HeaderText = rs.Fields.Item(i).Name
                }
                CurrentColumn = column
                currentFieldList.Add(rs.Fields.Item(i).Name)
                dataGrid.Columns.Add(CurrentColumn)
            Next

            rs.MoveFirst()
            While Not (rs.EOF) And RowsInAddressDataGrid > 0 ' Keep this condition to avoid the import of thousends of records..
                ReDim CellsInRow(rs.Fields.Count - 1)
                For i = 0 To rs.Fields.Count - 1
                    CellsInRow(i) = FVADODB(rs.Fields.Item(i))
                Next
                dataGrid.Rows.Add(CellsInRow)
                RowsInAddressDataGrid -= 1
                rs.MoveNext()
            End While

        Catch ex As Exception
        End Try
    End Sub

    Private Sub FormSelectFields_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub

    ''' <summary>
    ''' Checking any of the three options re-enables Next, which CheckHeaderFields may have disabled
    ''' after finding duplicate headers. Both ScreenNum branches here do the same.
    ''' </summary>
    Private Sub _optCityProvPC_1_CheckedChanged(sender As Object, e As EventArgs) Handles _optCityProvPC_1.CheckedChanged
        If sender.Checked Then
            If ScreenNum = 0 Then
                cmdNext.Enabled = True
            Else
                cmdNext.Enabled = True
            End If
        End If
    End Sub

    Private Sub _optCityProvPC_2_CheckedChanged(sender As Object, e As EventArgs) Handles _optCityProvPC_2.CheckedChanged
        If sender.Checked Then
            cmdNext.Enabled = True
        End If
    End Sub

    Private Sub _optCityProvPC_0_CheckedChanged(sender As Object, e As EventArgs) Handles _optCityProvPC_0.CheckedChanged
        If sender.Checked Then
            cmdNext.Enabled = True
        End If
    End Sub

End Class
