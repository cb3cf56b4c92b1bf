' Loads an input file's ADO recordset into a field-mapping dialog and prepares every view of it
' before the dialog is shown. SetRecordSet caps the field count, copies field names and sample
' values into fieldNames, and pre-selects the mapping combo boxes from a loaded job's address
' fields through entries and entriesMerged. It then passes a sample DataTable from CreateDataTable
' to LoadFieldsGrid, which shows it field by field. DoImportFileMapping shows the dialog modally
' afterwards, and DoCancel closes the import connection when the user cancels. Option Compare Text
' makes the string comparisons here case-insensitive, including the Select Case on field names.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports iAddress.CanStr
Imports iAddress.CanStr.WCUtils
Imports iAddress.My.Resources
Imports iAddress.SCAWPS
Imports iAddress.SCAWPSUtilities
Imports InspectFields

Partial Friend Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

    Public WithEvents picFlag As System.Windows.Forms.PictureBox
    Public WithEvents chkLoadAllText As System.Windows.Forms.CheckBox
    Public WithEvents optInternational As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Column 0 of each row holds a field's name, and columns 1 to 255 hold that field's values
    ''' from successive records, so fieldNames(3, 2) is the fourth field's value in the second
    ''' record.
    ''' </summary>
    Dim fieldNames(255, 255) As String
    Dim QueryString(3) As String
    ''' <summary>
    ''' One slot per combo box in LstOptions, holding the recordset index of the field mapped to it;
    ''' -1 means no field is mapped, which EntriesAreBlank relies on.
    ''' </summary>
    Private entries(27) As Integer
    ''' <summary>
    ''' Text shown in a combo box when its entry is unmapped or out of range, or when this text
    ''' holds a comma-separated list of fields.
    ''' </summary>
    Dim entriesMerged(27) As String
    Dim runningSetup As Boolean = False

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        updatingTemplate = False
        ' Every entry starts unmapped, so EntriesAreBlank is True until a job's field list assigns
        ' one.
        For index As Integer = 0 To 27
            entries(index) = -1
        Next
        ' The list position must match the entries and entriesMerged index, so combo box N always
        ' pairs with entries(N) for N from 0 to 27.
        LstOptions = New List(Of ComboBox) From {_lstoptions_0, _lstoptions_1, _lstoptions_2, _lstoptions_3, _lstoptions_4, _lstoptions_5, _lstoptions_6, _lstoptions_7, _lstoptions_8, _lstoptions_9, _lstoptions_10, _lstoptions_11, _lstoptions_12, _lstoptions_13, _lstoptions_14, _lstoptions_15, _lstoptions_16, _lstoptions_17, _lstoptions_18, _lstoptions_19, _lstoptions_20, _lstoptions_21, _lstoptions_22, _lstoptions_23, _lstoptions_24, _lstoptions_25, _lstoptions_26, _lstoptions_27}
    End Sub

    ''' <summary>
    ''' cancelled is set before the modal dialog opens, and Cancel_Click never clears it, so OK
    ''' comes back only if other code run while the dialog is open sets cancelled to False.
    ''' </summary>
    Public Function DoImportFileMapping(ByRef parent As Form) As Windows.Forms.DialogResult
        cancelled = True
        Me.ShowDialog(parent)
        If cancelled Then
            Return Windows.Forms.DialogResult.Cancel
        Else
            Return Windows.Forms.DialogResult.OK
        End If
    End Function
    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click

        UnsetPBar()
        DoCancel()
        Me.Close()

    End Sub
    ''' <summary>
    ''' When a merge is in progress, the import connection is reopened after closing, so the job
    ''' being merged into still has an open connection.
    ''' </summary>
    Private Sub DoCancel()
        ImpFile.CloseADO()
        If MergeFlag Then
            ImpFile.OpenADO()
        End If
        okHit = False
    End Sub
    ''' <summary>
    ''' Returns False when the user declines truncation, when automation finds too many fields, or
    ''' when any step throws; stepCode records the last step reached so the error report shows where
    ''' it failed.
    ''' </summary>
    Function SetRecordSet(ByRef rs As ADODB.Recordset, ByRef inFileOptions As InputFileOptions) As Boolean
        FileLog(LOG_FILE_STOPWATCH, "Enter SetRecordSet")
        Dim elapsedTimer As Stopwatch = Stopwatch.StartNew()
        elapsedTimer.Reset()
        elapsedTimer.Start()
        Dim tempString As String
        Dim Cnt As Integer
        Dim curSpot As Integer
        Dim Loc As Integer
        Dim fieldMax As Integer
        Debug.Print("recordCount " & rs.RecordCount)
        Dim stepCode As String = "1"

        Try
            HasFocus = 0
            lastvalue = 0

            ' And does not short-circuit, so GetSConnect is always called. For a text source with
            ' code page 65001, ANSI is checked and localCharacterSet becomes 1252; a code page
            ' other than 437, 1252 or 65001 leaves both options unchanged.
            If (Not String.IsNullOrWhiteSpace(inFileOptions.characterSet)) And inFileOptions.GetSConnect() = "Text;" Then
                frameCharSet.Visible = False
                Select Case inFileOptions.characterSet
                    Case "437"
                        optDos.Checked = True
                        localCharacterSet = "437"
                    Case "1252", "65001"
                        optAnsi.Checked = True
                        localCharacterSet = "1252"
                End Select
                'init character set options
            ElseIf (String.IsNullOrWhiteSpace(localCharacterSet)) OrElse ((Not optAnsi.Checked) And (Not optDos.Checked)) Then
                ' When no code page is known or neither option is checked, ANSI (1252) is the
                ' default.
                optAnsi.Checked = True
                localCharacterSet = "1252"
            End If

            ' NumFields is the last field index, not a count: a 10-field file gives 9. It is
            ' capped at 255 so it fits the fieldNames array.
            NumFields = rs.Fields.Count - 1
            If NumFields > 255 Then NumFields = 255
            fieldMax = modIaddUtilities.GetMaxNumberOfFieldsForAddlist(rs)

            stepCode = "2"

            ' Limit the total number of fields for automated merges based on the found content in the fields in the input file.
            If Not Automation_ON Then
                If NumFields > fieldMax Then
                    ' When the job already has more than 249 fields and NumFields is between 6 and
                    ' 249, only an information message is shown; NumFields is not reduced and
                    ' loading continues.
                    If ImpFile.fieldCount > 249 And NumFields > 5 And NumFields < 250 Then
                        ' Adjust the warning and error messages when merging files.
                        MsgBox(Lt("The current job already has over 250 fields. You can only merge this job in if you intend") & Environment.NewLine &
                               Lt("to map all the fields in this new db to fields that are already in the job file.") & Environment.NewLine &
                               Lt("Example: FNAM,LNAM,ADD1 ..."), vbInformation, "iAddress™")
                    Else
                        If ImpFile.jobLoaded Or ImpFile.LastState <> modSetProgramState.StateBeforeJob Then
                            Dim MsgTitle = "Truncate File"
                            ' In VB, & binds more loosely than + and -, so ImpFile.fieldCount - 1
                            ' and ImpFile.fieldCount + NumFields are worked out before they are
                            ' joined into the text.
                            Dim TruncateMsg = Lt("The current job already has") & Space(1) & ImpFile.fieldCount - 1 & "." & Environment.NewLine &
                                Lt("The file you are trying to merge in has") & Space(1) & NumFields & Lt(". This totals") & Space(1) & ImpFile.fieldCount + NumFields & "." &
                                Environment.NewLine & Lt("This is more fields than iAddress can support. To merge in this file iAddress will have to truncate this file down to") &
                                Space(1) & Environment.NewLine &
                                Space(1) & fieldMax & Lt(" columns. Do you want to do this?")


                            ' Declining returns without closing the recordset, which leaves the
                            ' loaded job as it is.
                            If MsgBox(TruncateMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt(MsgTitle)) = MsgBoxResult.No Then
                                Return False
                            End If

                            ' After truncation, every later loop that runs 0 To NumFields runs 0
                            ' To fieldMax, so columns after that index are never shown or mapped.
                            NumFields = fieldMax
                        Else
                            Dim MsgTitle = "Truncate File"
                            Dim TruncateMsg As String = Lt("This file contains too many fields. iAddress only supports databases with less than 200 columns") & Environment.NewLine &
                                Lt("Would you like iAddress to truncate the file and only load in the first 200 columns?")

                            ' With no job loaded, declining closes the recordset and sets the
                            ' program back to its before-job state before returning.
                            If MsgBox(TruncateMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt(MsgTitle)) = MsgBoxResult.No Then
                                rs.Close()
                                Setup_Before_Job()
                                Return False
                            End If

                            NumFields = fieldMax
                        End If
                    End If
                End If
            Else
                ' In automation there is no prompt. NumFields is set to fieldMax before the
                ' message is built, so the number reported is the limit, and the load fails.
                If NumFields > fieldMax Then
                    NumFields = fieldMax
                    IAddressMessage(Nothing, modIAddressMessage.MessageType.mtFatal, Lt("The input file would cause this job to have too many fields.") & " (" & NumFields & ")", Lt("Too Many Input Fields"))
                    Return False
                End If
            End If

            stepCode = "3"
            m_sConnect = inFileOptions.GetSConnect()
            m_importFileName = inFileOptions.InputFile


            chkFirstLineHeader.Visible = ((inFileOptions.GetSConnect = "Excel 5.0;") Or (inFileOptions.GetSConnect = "Excel 12.0;"))

            chkLoadAllText.Visible = ((inFileOptions.GetSConnect = "Excel 5.0;") Or (inFileOptions.GetSConnect = "Excel 12.0;"))
            ' The registry default is Y, so text loading is on unless it has been turned off
            ' before.
            Me.chkLoadAllText.Checked = YesNoToBoolean(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "DataFieldAsText", "Y", True))

            chkExpandAddressFields.Visible = ((inFileOptions.GetSConnect = "Microsoft Access 97") Or (inFileOptions.GetSConnect = vbNullString) Or (inFileOptions.GetSConnect = "Microsoft Access") Or (inFileOptions.GetSConnect = "Microsoft Access 2007") Or (inFileOptions.GetSConnect = "Dbase III;") Or (inFileOptions.GetSConnect = "Dbase IV;") Or (inFileOptions.GetSConnect = "Dbase 5.0;") Or (inFileOptions.GetSConnect = "FoxPro 2.0;") Or (inFileOptions.GetSConnect = "FoxPro 2.5;") Or (inFileOptions.GetSConnect = "FoxPro 2.6;") Or (inFileOptions.GetSConnect = "FoxPro 3.0;") Or (inFileOptions.isFixedLength()))

            If NumFields > 255 Then
                NumFields = 255
            End If
            stepCode = "4"
            ' The whole array is cleared, so values left from an earlier, wider file cannot show
            ' up under the new file's fields.
            For Cnt = 0 To 255
                For curSpot = 0 To 255
                    fieldNames(Cnt, curSpot) = ""
                Next
            Next
            stepCode = "5"

            For Cnt = 0 To NumFields
                fieldNames(Cnt, 0) = rs.Fields(Cnt).Name
            Next
            stepCode = "6"

            ' Reads up to 255 records. A field whose value cannot be read keeps "", because the
            ' error is swallowed. With ImpFile.recordcount at 3, records 1 to 3 are read and the
            ' loop exits when curSpot is 3, since 4 > 3.
            For curSpot = 1 To 255
                fieldNames(NumFields, curSpot) = ""
                For Cnt = 0 To NumFields
                    Try
                        fieldNames(Cnt, curSpot) = FVSADODB(rs.Fields(Cnt))
                    Catch
                    End Try
                Next
                rs.MoveNext()
                If curSpot + 1 > ImpFile.recordcount OrElse rs.EOF Then Exit For
            Next
            stepCode = "7"
            ' Clears all 28 combo boxes before they are filled again for this recordset.
            For Cnt = 0 To 27
                LstOptions(Cnt).Items.Clear()
                LstOptions(Cnt).Text = ""
            Next
            ' addressFields is parsed as tab-terminated names, with InStr giving the tab's 1-based
            ' position. For "CITY<tab>PC<tab>", with CITY at recordset index 4, entries(2) becomes
            ' 4. Only the 11 names in the Select Case fill combo boxes 0 to 10.
            If ImpFile.jobLoaded Then
                tempString = ImpFile.addressFields
                Cnt = -1
                Do While Len(tempString) > 0
                    curSpot = InStr(tempString, vbTab)
                    Cnt += 1
                    For Temp1 As Integer = 0 To NumFields
                        If rs.Fields(Temp1).Name = tempString.Substring(0, curSpot - 1) Then
                            Select Case rs.Fields(Temp1).Name
                                Case "NAME3"
                                    LstOptions(0).Items.Add(rs.Fields(Temp1).Name)
                                    entries(0) = Temp1
                                Case "ADD2"
                                    LstOptions(1).Items.Add(rs.Fields(Temp1).Name)
                                    entries(1) = Temp1
                                Case "CITY"
                                    LstOptions(2).Items.Add(rs.Fields(Temp1).Name)
                                    entries(2) = Temp1
                                Case "PROV"
                                    LstOptions(3).Items.Add(rs.Fields(Temp1).Name)
                                    entries(3) = Temp1
                                Case "ADD"
                                    LstOptions(4).Items.Add(rs.Fields(Temp1).Name)
                                    entries(4) = Temp1
                                Case "FNAM"
                                    LstOptions(5).Items.Add(rs.Fields(Temp1).Name)
                                    entries(5) = Temp1
                                Case "LNAM"
                                    LstOptions(6).Items.Add(rs.Fields(Temp1).Name)
                                    entries(6) = Temp1
                                Case "NAME1"
                                    LstOptions(7).Items.Add(rs.Fields(Temp1).Name)
                                    entries(7) = Temp1
                                Case "NAME2"
                                    LstOptions(8).Items.Add(rs.Fields(Temp1).Name)
                                    entries(8) = Temp1
                                Case "PC"
                                    LstOptions(9).Items.Add(rs.Fields(Temp1).Name)
                                    entries(9) = Temp1
                                Case "USER_LANG"
                                    LstOptions(10).Items.Add(rs.Fields(Temp1).Name)
                                    entries(10) = Temp1
                            End Select
                            Exit For
                        End If
                    Next
                    tempString = Mid(tempString, curSpot + 1)
                    tempString = Trim(tempString)
                Loop
            End If
            stepCode = "8"

            If Not Automation_ON Then
                ' FillFields runs only when the job matched no fields, so mappings taken from the
                ' job are not replaced. Automation skips it altogether.
                If EntriesAreBlank() = True Then
                    FillFields(rs, NumFields)
                End If
            End If
            LBFields.Items.Clear()

            'display for user to select field
            For Cnt = 0 To NumFields
                ' Each list line shows the 1-based field number, a tab, then the field name.
                LBFields.Items.Insert(Cnt, CStr(Cnt + 1) & vbTab & fieldNames(Cnt, 0))
            Next

            ' Each combo box offers every field name. A valid entry index with no comma list shows
            ' that field's name; otherwise the entriesMerged text is shown.
            For Loc = 0 To 27
                For Cnt = 0 To NumFields
                    LstOptions(Loc).Items.Add(fieldNames(Cnt, 0))
                Next

                If (entries(Loc) > -1) And (entries(Loc) <= (rs.Fields.Count - 1)) And ((entriesMerged(Loc) Is Nothing) OrElse Not entriesMerged(Loc).Contains(",")) Then
                    LstOptions(Loc).Text = rs.Fields(entries(Loc)).Name
                Else
                    LstOptions(Loc).Text = entriesMerged(Loc)
                End If
            Next Loc
            stepCode = "9"

            ' Bug [6264]
            '-Show options.
            If chkOneField.Checked Then
                ' Only the first checked option, in this order, has its handler replayed, so the
                ' layout matches the restored check state.
                ChkOneField_CheckStateChanged(chkOneField, New System.EventArgs())
            ElseIf chkCityProv.Checked Then
                ChkCityProv_CheckStateChanged(chkCityProv, New System.EventArgs())
            ElseIf chkPCList.Checked Then
                ChkPCList_CheckStateChanged(chkPCList, New System.EventArgs())
            End If

            stepCode = "10" & If(rs Is Nothing, " nothing", " not nothing")
            ' The sample loop above left the recordset past the rows it read, so it is rewound
            ' before CreateDataTable reads from the start.
            rs.MoveFirst()
            stepCode = "11"
            ' The sample table is kept in rawDataTable, so it remains available after this call.
            rawDataTable = CreateDataTable(rs)
            stepCode = "12"
            LoadFieldsGrid(rawDataTable, 0)

            stepCode = "13"
        Catch err As Exception
            ' The stepCode passed along tells which numbered step was reached before the
            ' exception.
            GenericException(err, Le("IADD:2326"), stepCode)
            Return False
        End Try
        elapsedTimer.Stop()
        FileLog(LOG_FILE_STOPWATCH, "Exit FormSelectAddress2.SetRecordSet:" & elapsedTimer.Elapsed.ToString())
        Return True
    End Function

    ''' <summary>
    ''' Makes one read-only string column for every recordset field, even past NumFields. It then
    ''' adds rows until EOF or until SAMPLE_SIZE non-blank rows are kept. Blank rows are skipped and
    ''' do not count, and the recordset is rewound at the end.
    ''' </summary>
    Private Function CreateDataTable(ByRef rs As ADODB.Recordset) As DataTable
        Dim dt As New DataTable()
        Dim dr As DataRow
        Dim overallCounter = 0
        Dim isAllBlanks As Boolean
        Dim col As ADODB.Field

        ' Enumerate all ADO columns to create the ADO data table
        For fieldCounter As Integer = 0 To rs.Fields.Count - 1
            Dim dc As New DataColumn()
            dc.DataType = System.Type.GetType("System.String")
            dc.ColumnName = rs.Fields(fieldCounter).Name
            dc.[ReadOnly] = True
            dc.Unique = False
            dt.Columns.Add(dc)
        Next

        While rs.EOF = False And overallCounter < SAMPLE_SIZE
            dr = dt.NewRow
            isAllBlanks = True

            For Each col In rs.Fields
                ' Values from a 437 (DOS) file are converted from the OEM code page to ANSI, so
                ' the grid shows the same characters the user chose.
                If localCharacterSet = "437" Then
                    dr(col.Name) = OemToAnsi(FVSADODB(col))
                Else
                    dr(col.Name) = FVSADODB(col)
                End If
                If isAllBlanks AndAlso Not String.IsNullOrWhiteSpace(dr(col.Name).ToString) Then
                    isAllBlanks = False
                End If
            Next

            'typically, the boolean is used to skip every other line that has a blank
            'first column.  this is mostly done in import.dxf files but might even
            'be applied to csv files.
            'Rows where every column is blank are not included in the data values.
            If Not isAllBlanks Then
                dt.Rows.Add(dr)
                overallCounter += 1
            End If
            rs.MoveNext()
        End While

        rs.MoveFirst()

        Return dt
    End Function
    ''' <summary>
    ''' Shows the table turned sideways: one grid row per column of dt, with the name in cell 0 and
    ''' up to nine sample records in cells 1 to 9. With 20 rows and startPosition 15, the start
    ''' becomes 11 and rows 11 to 19 are shown; with 5 rows, the start becomes 0 and five records
    ''' are shown.
    ''' </summary>
    Private Sub LoadFieldsGrid(ByRef dt As DataTable, ByVal startPosition As Integer)
        Dim col As Integer = 0
        Dim i As Integer
        Dim j As Integer


        '1st the bussines
        Me.dgvFields.Rows.Clear()
        ' Adjust the start position if the no. of records in the sample is too little
        If dt.Rows.Count < startPosition + 9 Then
            startPosition = dt.Rows.Count - 9
        End If
        If startPosition < 0 Then
            startPosition = 0
        End If
        For j = 0 To dt.Columns.Count - 1
            ' Grid rows are added only when too few exist, so one row per column of dt is enough.
            If dgvFields.RowCount < j + 1 Then
                dgvFields.Rows.Add()
            End If
            Me.dgvFields.Rows(j).Cells(0).Value = dt.Columns(j).ColumnName
        Next

        For i = startPosition To startPosition + 8
            If i < dt.Rows.Count Then
                For j = 0 To dt.Columns.Count - 1
                    ' col + 1 skips cell 0, which holds the field name; col advances only for rows
                    ' that exist, so the filled columns stay next to each other.
                    Me.dgvFields.Rows(j).Cells(col + 1).Value = dt.Rows(i)(j).ToString
                Next
                col += 1
            End If
        Next
        ' The combo box selections are applied only after the grid is filled.
        SetOptionsToSelection()
    End Sub
    'For supporting English field name assignment in automation mode
    ''' <summary>
    ''' True if no iAddress system field names match the stored entries.
    ''' </summary>
    Private Function EntriesAreBlank() As Boolean
        ' Any entry of 0 or more counts as a mapped field, so a single assignment makes the result
        ' False.
        For Each item In Me.entries
            If item >= 0 Then
                Return False
            End If
        Next
        Return True
    End Function


End Class
