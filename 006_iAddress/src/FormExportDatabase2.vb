' Builds a record set from the job's working database and writes it to a user-chosen file in
' Access, dBase, Excel or text format. LoadForm fills the type list and enables filters from the
' job state and country mode, and the checkbox handlers keep conflicting filters apart. An export
' runs from CmdExport_Click through DoDatabaseExport: SetExportOptions copies the control states,
' GetExportFileName picks and checks the target path, and DoActualExport writes the file from an
' opened copy or view of the table. When a dBase export returns code "3016", ModifyTable rebuilds
' the table with narrower text columns in a temporary copy and calls DoDatabaseExport again.
' ImpFile.WorkName and its ADO connection are shared state that each step closes and reopens, and
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Imports ADODB
Imports DATA
Imports System.Data.OleDb
Imports lcpusq

Friend Class FormExportDatabase2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True only while DoDuplicatesExport's dialog is open or after SetExportDuplicates sets it;
    ''' SetExportOptions copies it into exportAsDuplicates.
    ''' </summary>
    Private dupeExport As Boolean
    ''' <summary>
    ''' Filled by the Access overwrite prompt in GetExportFileName when the chosen .accdb/.mdb
    ''' already exists. It is cleared when that file is deleted or the prompt returns anything but
    ''' 11 or 12, and it is passed on as AddAccessTable.
    ''' </summary>
    Private addAccessTableName As String = String.Empty
    ''' <summary>
    ''' Defaults to the working table; UseExportForm replaces it before the dialog opens.
    ''' </summary>
    Private exportTable As String = "addlist"
    Private auditTable As String
    ''' <summary>
    ''' ModifyTable sets this to True before its nested export and clears it only when that export
    ''' succeeds. DoDatabaseExport retries through ModifyTable only while it is False, so a second
    ''' "3016" inside the retry fails instead of recursing. A failed retry leaves it True, so this
    ''' form instance does not retry again.
    ''' </summary>
    Private DbaseError As Boolean
    ''' <summary>
    ''' Set by LoadForm and by DoDatabaseExport's Catch. ModifyTable resets it and then reads it
    ''' after its nested export to decide whether that export succeeded.
    ''' </summary>
    Private errorHappened As Boolean
    ''' <summary>
    ''' True when at least one working-table row has a non-null country. It is read only when
    ''' "uncoded only" is checked, to decide whether chkCanadianOnly may be used.
    ''' </summary>
    Private enableCanadian As Boolean
    ''' <summary>
    ''' Extra control field list, loaded at form load from the CA or US store by country mode or
    ''' picked in the extra fields dialog. DoDatabaseExport writes it back to the same store after
    ''' each export when chkExtraControlFields is checked.
    ''' </summary>
    Private ExtraFieldsExports As String
    ''' <summary>
    ''' Field list returned by the normal field picker; it is sent as exportSpecifiedFields.
    ''' </summary>
    Private NormalFields As String
    ''' <summary>
    ''' Chooses whether the save dialog opens in, and remembers, the printing folder or the output
    ''' folder.
    ''' </summary>
    Private exportForPrinting As Boolean
    Public USExportOrderForceTrayOrder As Boolean
    ''' <summary>
    ''' -1 means no value is saved. Otherwise it holds the leading-zeros CheckState (0 unchecked, 1
    ''' checked, 2 indeterminate) captured when the user first switches to a dBase type, so it can
    ''' be put back when they leave dBase.
    ''' </summary>
    Private bOldLeadingZeroValue As Int16

	''' <summary>
	''' Shows the form modally with the duplicates flag set, clears the flag once the dialog
	''' returns, then closes the form.
	''' </summary>
	Public Sub DoDuplicatesExport(ByRef parent As Form)
        Me.dupeExport = True
		Me.ShowDialog(parent)
		Me.dupeExport = False
		Me.Close()
	End Sub

    Public Sub SetExportForPrinting(ByRef value As Boolean)
        exportForPrinting = value
    End Sub

    Public Function GetExportForPrinting() As Boolean
        GetExportForPrinting = exportForPrinting
    End Function

    ''' <summary>
    ''' Bundle reverse and reverse sort order exclude each other. Checking one clears the other, and
    ''' because each handler acts only on a check, the cleared box's handler does nothing and the
    ''' pair cannot loop.
    ''' </summary>
    Private Sub ChkBundleReverse_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBundleReverse.CheckStateChanged
        If chkBundleReverse.Checked Then
            chkReverseSortOrder.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Swaps the stored xBase code page between ANSI and OEM, then exits through the main menu's
    ''' exit handler so the new setting takes effect on restart. A Yes/No box can only return Yes or
    ''' No, so anything but No means Yes. DBTypeChanged reads the same setting to word the dBase
    ''' info label.
    ''' </summary>
    Private Sub CmdChange_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChange.Click
        Dim strMsg As String

        strMsg = "This option requires you to restart iAddress, and re-open your job and perform the export"
        strMsg = Lt(strMsg)
        strMsg = strMsg & Environment.NewLine & Environment.NewLine
        strMsg = strMsg & Lt("Do you want to continue?")

        Dim result As MsgBoxResult
        result = MsgBox(strMsg, MsgBoxStyle.YesNo, "iAddress™")
        If result <> MsgBoxResult.No Then
            If gReg.GetXBaseCodePage = "ANSI" Then
                gReg.SaveXBaseCodePage("OEM")
            Else
                gReg.SaveXBaseCodePage("ANSI")
            End If

            ' Exits the whole program, not just this form, as the message warns.
            GetFormMainMenu.MnuExit_Click(Nothing, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Choosing fields by hand replaces the preset field groups, so all six of them are cleared and
    ''' disabled. The picker opens only when not automating, and an empty or blank result keeps the
    ''' previous NormalFields. Unchecking re-enables the groups and re-checks only "include all";
    ''' the other groups stay unchecked.
    ''' </summary>
    Private Sub ChkChooseExport_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkChooseExport.CheckedChanged
        If ChkChooseExport.Checked Then
            chkCorrectionFields.Checked = False
            chkExtraControlFields.Checked = False
            chkOriginalAdd.Checked = False
            chkIncludeAll.Checked = False
            chkAddAddressComponents.Checked = False
            chkAddStatus.Checked = False
            chkCorrectionFields.Enabled = False
            chkExtraControlFields.Enabled = False
            chkOriginalAdd.Enabled = False
            chkIncludeAll.Enabled = False
            chkAddAddressComponents.Enabled = False
            chkAddStatus.Enabled = False

            If Not typeAutomate.Automation_ON Then
                Using ExportExtraFields = New FormExportExtraFields2()
                    Dim nfield As String = ExportExtraFields.DoNormalSelect(Me, "")

                    If Not String.IsNullOrWhiteSpace(nfield) Then
                        SetNormalFields(nfield)
                    End If
                End Using
            End If

            cmdEditExport.Enabled = True

        Else
            chkExtraControlFields.Enabled = True
            chkOriginalAdd.Enabled = True
            chkIncludeAll.Enabled = True
            cmdEditExport.Enabled = False
            chkIncludeAll.Checked = True
            chkAddAddressComponents.Enabled = True
            chkAddStatus.Enabled = True
            chkCorrectionFields.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' The extra fields button is usable only while extra control fields are included.
    ''' </summary>
    Private Sub ChkExtraControlFields_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkExtraControlFields.CheckedChanged
        cmdExtraFields.Enabled = chkExtraControlFields.Checked
    End Sub

    Private Sub ChkReverseSortOrder_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReverseSortOrder.CheckStateChanged
        If chkReverseSortOrder.Checked Then
            chkBundleReverse.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the picker preselected with the current NormalFields and stores its result as is.
    ''' Unlike ChkChooseExport, an empty result also replaces the list here.
    ''' </summary>
    Private Sub CmdEditExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditExport.Click
        Using ExportExtraFields = New FormExportExtraFields2()
            Dim nfield As String = ExportExtraFields.DoNormalSelect(Me, NormalFields)

            SetNormalFields(nfield)
        End Using

    End Sub

    ''' <summary>
    ''' Empty filename makes SetExportOptions open the save dialog; empty where clause and template
    ''' go through to DoActualExport.
    ''' </summary>
    Public Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        DoDatabaseExport(String.Empty, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' Maps a type label to the extension, with its leading dot, used when renaming a mismatched
    ''' file. Unknown labels fall to ".txt"; for example "Comma Delimited" gives ".csv". Option
    ''' Compare Text makes the labels match regardless of case.
    ''' </summary>
    Public Function GetExtension(ByRef FileType As String) As String
        Select Case FileType
            Case "MS Access ACCDB"
                GetExtension = ".accdb"
            Case "Access 2000"
                GetExtension = ".mdb"
            Case "DBase III", "DBase IV", "DBase V"
                GetExtension = ".dbf"
            Case "Excel 97"
                GetExtension = ".xls"
            Case "Excel 2007 (XLSX)"
                GetExtension = ".xlsx"
            Case "Excel 2007 (XLSB)"
                GetExtension = ".xlsb"
            Case "Comma Delimited"
                GetExtension = ".csv"
            Case "Tab Delimited"
                GetExtension = ".tab"
            Case "Fixed Length", "Specify Delimiter"
                GetExtension = ".txt"
            Case Else
                GetExtension = ".txt"
        End Select

    End Function

    ''' <summary>
    ''' Takes the file's extension with its dot, upper-cased, and checks it against the extensions
    ''' allowed for the type. Delimited types accept more than one: "list.txt" passes for Comma
    ''' Delimited, and ".TSV" passes for Tab Delimited. An unknown type, or a name with no matching
    ''' extension, returns False.
    ''' </summary>
    Public Function MatchEXT(ByRef fileName As String, ByRef FileType As String) As Boolean
        Dim ext As String = StripButExtension(fileName).ToUpper

        Select Case FileType
            Case "MS Access ACCDB"
                If ext = ".ACCDB" Then Return True
            Case "Access 2000"
                If ext = ".MDB" Then Return True
            Case "DBase III", "DBase IV", "DBase V"
                If ext = ".DBF" Then Return True
            Case "Excel 97"
                If ext = ".XLS" Then Return True
            Case "Excel 2007 (XLSX)"
                If ext = ".XLSX" Then Return True
            Case "Excel 2007 (XLSB)"
                If ext = ".XLSB" Then Return True
            Case "Comma Delimited"
                If ext = ".TXT" Or ext = ".CSV" Then Return True
            Case "Tab Delimited"
                If ext = ".TXT" Or ext = ".TAB" Or ext = ".TSV" Then Return True
            Case "Fixed Length", "Specify Delimiter"
                If ext = ".TXT" Then Return True
        End Select

        Return False


    End Function

    ''' <summary>
    ''' Hands off to the ODBC/SQL export form with this form as owner; that form is disposed when it
    ''' returns.
    ''' </summary>
    Private Sub CmdExportODBC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExportODBC.Click
        Using exportsql As New FormExportSQL2
            exportsql.DoExportODBCSQL(Me)
        End Using
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Replaces the extra field list with the dialog's result, including an empty one.
    ''' </summary>
    Private Sub CmdExtrafields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExtraFields.Click
        Using ExportExtraFields = New FormExportExtraFields2()
            ExtraFieldsExports = ExportExtraFields.DoControlSelect(Me)
        End Using
    End Sub

    Private Sub DBType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBType.SelectedIndexChanged
        DBTypeChanged()
    End Sub

    ''' <summary>
    ''' Shows or hides the options that depend on the chosen file type. "Specify Delimiter" passes
    ''' both of the first two checks, so it gets the delimiter box as well as the header and quote
    ''' options. Quotes are checked by default only when not automating, so automated settings are
    ''' not overwritten.
    ''' </summary>
    Private Sub DBTypeChanged()
        If DBType.Text = "Specify Delimiter" Then
            txtDelimiter.Visible = True
            lblDelimiter.Visible = True
            chkSurroundWitQuotes.Visible = True
            If typeAutomate.Automation_ON = False Then
                chkSurroundWitQuotes.Checked = True
            End If
        Else
            txtDelimiter.Visible = False
            lblDelimiter.Visible = False
            chkSurroundWitQuotes.Visible = False
        End If

        If DBType.Text = "Comma Delimited" Or DBType.Text = "Tab Delimited" Or DBType.Text = "Specify Delimiter" Then
            chkExportColumnHeaders.Visible = True
            chkSurroundWitQuotes.Visible = True
            If typeAutomate.Automation_ON = False Then
                chkSurroundWitQuotes.Checked = True
            End If
            Frame1.Visible = True
        Else
            chkSurroundWitQuotes.Visible = False
            chkExportColumnHeaders.Visible = False
            Frame1.Visible = False
        End If

        ' Leading zeros are forced on for dBase, and the earlier state is saved only once, while
        ' the holder is -1. Example: box unchecked (0), pick DBase III, and 0 is saved and the box
        ' checked; switch to DBase IV and nothing is saved again; switch to Excel 97 and 0 is
        ' restored and the holder reset to -1.
        If Strings.Left(DBType.Text, 5) = "DBase" Then
            If bOldLeadingZeroValue = -1 Then
                bOldLeadingZeroValue = CShort(chkLeadingZeros.CheckState)
            End If
            chkLeadingZeros.Checked = True
            If gReg.GetXBaseCodePage = "ANSI" Then
                lblDBaseInfo.Text = Lt("The DBASE file exported will contain the Windows Version of French Accents.") & Lt("To export your DBASE file with the DOS version of Accents, select the following button")
                cmdChange.Text = Lt("Change to DOS")
            Else
                lblDBaseInfo.Text = Lt("The DBASE file exported will contain the DOS Version of French Accents.") & Lt("To export your DBASE file with the Windows version of Accents, select the following button")
                cmdChange.Text = Lt("Change to Windows")
            End If
            frmDBase.Visible = True
        Else
            frmDBase.Visible = False
            If bOldLeadingZeroValue <> -1 Then
                chkLeadingZeros.Checked = GetAnyBoolean(bOldLeadingZeroValue.ToString)
                bOldLeadingZeroValue = -1
            End If

        End If

        ' The QR new-line option is offered only for dBase, Excel or Access targets, and only when
        ' the job has a QR campaign ID other than zero.
        If ((Strings.Left(DBType.Text, 5).ToUpper = "DBASE" Or DBType.Text.ToUpper.Contains("EXCEL") Or DBType.Text.ToUpper.Contains("ACCESS")) And ImpFile.QRCampaignID <> 0) Then
            chkQRCodeNewLine.Visible = True
        Else
            chkQRCodeNewLine.Visible = False
        End If
    End Sub

    Private Sub FormExportDatabase2_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm()
    End Sub
    ''' <summary>
    ''' Resets the form's controls from the job state each time the form loads. msg records the last
    ''' step reached, so a failure is reported as fatal with that step number, for example "(11)"
    ''' during the country query. errorHappened ends False only when every step ran.
    ''' </summary>
    Public Sub LoadForm()
        Dim exportAddCMArecord As Boolean
        Dim msg As String = "0"
        Try
            ' -1 lets the first switch to a dBase type capture the leading-zeros state.
            bOldLeadingZeroValue = -1
            msg = "1"
            If C.isDebugMode Then
                chkCertExport.Visible = True
            End If

            cmdExport.Enabled = True

            ' CA_DB mode loads the Canadian extra field list and offers the foreign and
            ' questionable filters; any other mode loads the US list and hides them. Both start
            ' unchecked.
            If ImpFile.currentCountryMode = "CA_DB" Then
                chkForeignOnly.Checked = False
                chkForeignOnly.Visible = True
                msg = "2"
                ExtraFieldsExports = GetExportExtraFields()
                chkQuestionable.Checked = False
                chkQuestionable.Visible = True
            Else
                chkForeignOnly.Checked = False
                chkForeignOnly.Visible = False
                msg = "3"
                ExtraFieldsExports = GetExportExtraFieldsUS()
                chkQuestionable.Checked = False
                chkQuestionable.Visible = False
            End If

            msg = "4"

            auditTable = "audit"
            msg = "5"
            ' The list is cleared first so repeated loads do not duplicate items; these labels
            ' must match the strings tested in DBTypeChanged, GetExtension, MatchEXT and
            ' GetExportFileName.
            DBType.Items.Clear()
            DBType.Items.Add("MS Access ACCDB")
            DBType.Items.Add("Access 2000")
            DBType.Items.Add("DBase III")
            DBType.Items.Add("DBase IV")
            DBType.Items.Add("DBase V")
            DBType.Items.Add("Excel 97")
            DBType.Items.Add("Excel 2007 (XLSX)")
            DBType.Items.Add("Comma Delimited")
            DBType.Items.Add("Tab Delimited")
            DBType.Items.Add("Fixed Length")
            DBType.Items.Add("Specify Delimiter")

            chkSurroundWitQuotes.Checked = True
            chkForeignOnly.Checked = False
            chkUncodedOnly.Checked = False
            msg = "6"
            ' Job states 1 and 2 lock the foreign, uncoded and bundle-reverse filters; state 3
            ' unlocks foreign only; state 4 unlocks all three and, in US mode, hides and clears
            ' original order. Any other state leaves those controls as they were.
            Select Case ImpFile.LastState
                Case 1, 2

                    chkForeignOnly.Enabled = False
                    chkUncodedOnly.Enabled = False
                    chkBundleReverse.Enabled = False
                Case 3
                    chkForeignOnly.Enabled = True
                    chkUncodedOnly.Enabled = False
                    chkBundleReverse.Enabled = False
                Case 4
                    chkForeignOnly.Enabled = True
                    chkUncodedOnly.Enabled = True
                    chkBundleReverse.Enabled = True

                    If ImpFile.currentCountryMode = "US_DB" Then
                        chkOrgOrder.Checked = False
                        chkOrgOrder.Visible = False
                    End If
            End Select

            msg = "7"

            ' exportAddCMArecord becomes True when any of the three move-update data sources is
            ' present, and it decides below whether their frame shows. CMA records default to
            ' checked, purged records to unchecked, and the CDL box keeps its checked state when
            ' shown.
            If ImpFile.hasCMA Then
                exportAddCMArecord = True
                chkExportCMARecords.Visible = True
                chkExportCMARecords.Checked = True
            Else
                chkExportCMARecords.Visible = False
                chkExportCMARecords.Checked = False
            End If

            msg = "8"

            'Option to include purged records
            If ImpFile.hasNCOA Then
                exportAddCMArecord = True
                chkExportPurged.Visible = True
                chkExportPurged.Checked = False
            Else
                chkExportPurged.Visible = False
                chkExportPurged.Checked = False
            End If

            msg = "9"
            If ImpFile.hasMUExtra Then
                exportAddCMArecord = True
                chkExportPurgedCDL.Visible = True
            Else
                chkExportPurgedCDL.Visible = False
                chkExportPurgedCDL.Checked = False
            End If

            msg = "10"

            frmMoveUpdatePurged.Visible = exportAddCMArecord

            msg = "11"

            ' The country query decides enableCanadian: an empty result (EOF and BOF both true) or
            ' a missing database gives False. An exception also gives False without stopping the
            ' load.
            Try
                enableCanadian = False

                If ImpFile.DbTemp IsNot Nothing Then
                    Dim rs As Recordset = ImpFile.DbTemp.OpenRecordSet("select country from addlist where not(isnull(country))")
                    If Not (rs.EOF And rs.BOF) Then
                        enableCanadian = True
                    Else
                        enableCanadian = False
                    End If
                    rs.Close()

                End If
            Catch ex As Exception
                enableCanadian = False
            End Try
            msg = "12"

            ' The last used type is restored, and DBTypeChanged is called directly so the
            ' dependent options are set even if assigning Text raises no selection change.
            DBType.Text = GetLastExportType()

            msg = "13"

            DBTypeChanged()
            msg = "14"

            chkExportColumnHeaders.Checked = GetLastExportColumnHeaders()

            msg = "15"

            errorHappened = False

        Catch ex As Exception
            errorHappened = True
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Error occurred loading Export Screen") & "(" & msg & ")", Lt("Error occurred loading Export Screen"))
        End Try
    End Sub

    ''' <summary>
    ''' Sets the table to export. Under automation the dialog is not shown, so the caller must start
    ''' the export itself.
    ''' </summary>
    Public Sub UseExportForm(ByRef tableName As String)
        Me.exportTable = tableName
        If typeAutomate.Automation_ON = False Then
            Me.ShowDialog(Me.ParentForm)
        End If
    End Sub

    ''' <summary>
    ''' Fallback for a dBase export that returned "3016". It compacts the working database into a
    ''' temporary file, points ImpFile.WorkName at it, rebuilds addlist with narrower text columns,
    ''' and exports that copy to the same file. It returns the nested export's result: empty on
    ''' success, a failure text otherwise, or "Failed" when the table has no columns. The Finally
    ''' always restores the original WorkName and connection and deletes the temporary file.
    ''' </summary>
    Private Function ModifyTable(ByVal exportFilename As String) As String
        Dim sCreate As String
        Dim sNames As String = ""
        Dim sFieldName As String
        Dim xbasename As String = "GarroVioDefaultDbaseName.mdb"
        Dim saveWorkName As String = ImpFile.WorkName
        Dim i As Integer
        Dim xbaseFullPath As String = AddDirSep(My.Computer.FileSystem.SpecialDirectories.Temp) & xbasename
        Dim sHolder = ""

        ' Also queued for later deletion, as well as being deleted in the Finally.
        FilesToBeDeleted.Add(xbaseFullPath)

        Try
            errorHappened = False
            DbaseError = True
            Me.Cursor = Cursors.WaitCursor
            lblPbarInfo.Text = Lt("Modifying database for DBase Export")
            lblPbarInfo.Visible = True
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 0

            If System.IO.File.Exists(xbaseFullPath) Then
                System.IO.File.Delete(xbaseFullPath)
            End If

            ' The connection is closed before the working file is compacted into the temporary
            ' copy, and it is reopened on that copy only after the rebuild.
            ImpFile.CloseADO()

            CompactPJF(ImpFile.WorkName, xbaseFullPath)

            ImpFile.WorkName = xbaseFullPath

            Dim allcolumns = New List(Of String)

            Using dbOLE As New Global.iAddress.DBOLE(ImpFile.WorkName, Global.iAddress.DBOLE.DatabaseTypeEnum.Accdb, Global.iAddress.DBOLE.OpenModeEnum.READWRITE, True, "")
                Dim schemaTable As Data.DataTable

                ' WHERE 1=0 returns no rows, so the reader gives the column schema without reading
                ' data.
                Using cmd = New OleDbCommand("SELECT * FROM [addlist] WHERE 1=0", dbOLE.connection)
                    Using myReader As OleDbDataReader = cmd.ExecuteReader()
                        schemaTable = myReader.GetSchemaTable()
                    End Using
                End Using
                ProgressBar1.Maximum = schemaTable.Rows.Count()
                i = 0
                sCreate = "CREATE TABLE addlist ("
                For Each j In Enumerable.Range(0, schemaTable.Rows.Count)
                    Dim row0 As DataRow = schemaTable.Rows(j)
                    Dim DataType0 As Type = DirectCast(row0("DataType"), Type)
                    Dim ColumnSize0 As Integer = FVI(row0, "ColumnSize")
                    sFieldName = FVS(row0, "ColumnName")
                    sNames = sNames & "[" & sFieldName & "]"
                    sNames = sNames & ","c
                    Dim intCustomSize As Integer
                    ' Text columns up to 100 wide keep their size. Wider ones are sized to the
                    ' longest stored value plus 10, at least 50, and never more than the declared
                    ' size. With a declared size of 255: longest 12 gives 22, then 50; longest 200
                    ' gives 210; longest 250 gives 260, which falls back to 255. So no stored
                    ' value is longer than its new column.
                    If DataType0 Is GetType(String) Then
                        intCustomSize = ColumnSize0
                        If ColumnSize0 > 100 Then
                            intCustomSize = ColumnSize0
                            Using cmd = New OleDbCommand("SELECT Max(len([" & sFieldName & "])) AS num FROM [addlist]", dbOLE.connection)
                                Using myReader As OleDbDataReader = cmd.ExecuteReader()
                                    If myReader.Read() Then
                                        intCustomSize = FVI(myReader, "num") + 10
                                        If intCustomSize < ColumnSize0 Then
                                            If intCustomSize < 50 Then
                                                intCustomSize = 50
                                            End If
                                        Else
                                            intCustomSize = ColumnSize0
                                        End If
                                    End If
                                End Using
                            End Using
                        End If

                        sCreate = sCreate & "[" & sFieldName & "] TEXT(" & intCustomSize.ToString & "), "
                    ElseIf DataType0 Is GetType(Int32) Or DataType0 Is GetType(Int64) Then

                        sCreate = sCreate & "[" & sFieldName & "] INTEGER, "
                    ElseIf DataType0 Is GetType(Single) Or DataType0 Is GetType(Double) Then


                        sCreate = sCreate & "[" & sFieldName & "] DOUBLE, "
                    ElseIf DataType0 Is GetType(DateTime) Then

                        sCreate = sCreate & "[" & sFieldName & "] DATETIME, "
                    ElseIf DataType0 Is GetType(Boolean) Then

                        sCreate = sCreate & "[" & sFieldName & "] YESNO, "
                    Else
                        sCreate = sCreate & "[" & sFieldName & "] TEXT(255), "
                    End If
                    i += 1
                    ' The bar advances only while i is below the maximum, and 100% is set after
                    ' the loop. The percentage is rounded by the Int16 conversion, for example 3
                    ' of 8 columns gives 37.5, shown as 38.
                    If i < ProgressBar1.Maximum Then
                        ProgressBar1.Value = i
                        lblPbarInfo.Text = Lt("Modifying database for DBase Export") & Le(" - ") & CType((i / ProgressBar1.Maximum) * 100, Int16) & Le("%")
                        ' The loop runs on the UI thread without pumping messages, so the bar and
                        ' label are invalidated and redrawn at once to show progress.
                        Me.ProgressBar1.Invalidate()
                        Me.ProgressBar1.Update()
                        Me.lblPbarInfo.Invalidate()
                        Me.lblPbarInfo.Update()
                    End If

                Next
                ProgressBar1.Value = ProgressBar1.Maximum
                lblPbarInfo.Text = Lt("Modifying database for DBase Export") & Le(" - 100%")
                Me.ProgressBar1.Invalidate()
                Me.ProgressBar1.Update()
                Me.lblPbarInfo.Invalidate()
                Me.lblPbarInfo.Update()

                ' With no columns the statement is still "CREATE TABLE addlist (", so the function
                ' fails early. The Finally still runs and restores the working file.
                If Not sCreate.EndsWith(", ") Then
                    ModifyTable = Lt("Failed")
                    Exit Function
                End If
                ' Drops the trailing ", " from the column list and the trailing comma from the
                ' name list.
                sCreate = sCreate.Substring(0, sCreate.Length - 2) & ")"
                sNames = sNames.Substring(0, sNames.Length - 1)

                ' The rows are kept in addlist2 while addlist is dropped and recreated with the
                ' new types. Copying back by explicit column names keeps each value in its
                ' matching column, and the holding table is dropped last.
                dbOLE.Execute("SELECT * INTO [addlist2] FROM [addlist]")
                dbOLE.Execute("DROP TABLE [addlist]")
                dbOLE.Execute(sCreate)
                dbOLE.Execute("INSERT INTO" & " [addlist] (" & sNames & ")" & " SELECT " & sNames & " FROM [addlist2]")
                dbOLE.Execute("DROP TABLE [addlist2]")

            End Using

            ' DoDatabaseExport opens ImpFile.WorkName, so the nested export reads the rebuilt
            ' temporary copy.
            ImpFile.OpenADO()

            ' Automation is forced on so the nested export shows no success box of its own; the
            ' flag is restored right after the call.
            Dim tmp = typeAutomate.Automation_ON
            typeAutomate.Automation_ON = True
            sHolder = DoDatabaseExport("", exportFilename, "")
            typeAutomate.Automation_ON = tmp

            ' Success means an empty result and no error flag. Only then is DbaseError cleared, so
            ' the caller can tell the retry worked.
            If String.IsNullOrWhiteSpace(sHolder) AndAlso Not errorHappened Then
                If typeAutomate.Automation_ON = False Then
                    MsgBox("From Modify Database Exported!", MsgBoxStyle.OkOnly, "iAddress™")
                End If
                DbaseError = False
            End If

        Catch ex As Exception
            GenericException(ex, Lt("Database could not be exported"))
        Finally
            ' Put back whatever the try left behind: cursor, progress bar, the original WorkName
            ' with its reopened connection, and the temporary file.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ProgressBar1.Value = ProgressBar1.Maximum
            ImpFile.CloseADO()
            ImpFile.WorkName = saveWorkName
            ImpFile.OpenADO()

            If System.IO.File.Exists(xbaseFullPath) Then
                System.IO.File.Delete(xbaseFullPath)
            End If
            ProgressBar1.Visible = False
        End Try
        ModifyTable = sHolder

    End Function

    ''' <summary>
    ''' Lets a caller set the extra field list without the dialog; SetExportOptions reads it.
    ''' </summary>
    Public Sub SetExtraFieldsExport(ByRef fieldList As String)
        ExtraFieldsExports = fieldList
    End Sub

    ''' <summary>
    ''' Lets a caller set the normal field list without the picker; SetExportOptions reads it.
    ''' </summary>
    Public Sub SetNormalFields(ByRef fieldList As String)
        NormalFields = fieldList
    End Sub

    ''' <summary>
    ''' Builds the options for one export. A blank filename is filled by GetExportFileName, and if
    ''' it is still blank (cancelled, over a limit or failed) the function returns Nothing, which
    ''' DoDatabaseExport treats as a cancel. Otherwise every control state is copied in; a UTF-8
    ''' choice becomes code page "65001" and any other choice an empty character set.
    ''' </summary>
    Private Function SetExportOptions(_exportFilename As String) As ExportOptions
        Dim exportOptions As ExportOptions

        exportOptions = New ExportOptions With {
            .exportFile = _exportFilename
        }

        If String.IsNullOrWhiteSpace(exportOptions.exportFile) Then
            GetExportFileName(exportOptions)
        End If

        If String.IsNullOrWhiteSpace(exportOptions.exportFile) Then
            Return Nothing
        End If

        With exportOptions
            '-----------------------------------------------------
            'Record Selection
            '-----------------------------------------------------

            .exportCharacterSet = If(Me.optUTF8.Checked, "65001", String.Empty)
            .exportTable = exportTable
            .exportFileType = DBType.Text
            .exportValidAddress = chkValidOnly.Checked
            .exportCorrectedAddress = chkCorrectedOnly.Checked
            .exportUncorrectable = chkInncorrectOnly.Checked
            .exportUncodedAddress = chkUncodedOnly.Checked
            .exportForeign = chkForeignOnly.Checked
            .exportQuestionable = chkQuestionable.Checked
            .exportCanadian = chkCanadianOnly.Checked
            .exportOnlySortedRecords = chkSortedRecordsOnly.Checked
            ' Taken from the form's duplicates flag, not from a checkbox.
            .exportAsDuplicates = dupeExport
            .AddAccessTable = addAccessTableName

            .exportChooseExport = ChkChooseExport.Checked

            .exportExtraControlFields = chkExtraControlFields.Checked
            .exportExtraControlFieldsList = ExtraFieldsExports '-includes a list of the checked extra fields
            .exportAddCorrectionFields = chkCorrectionFields.Checked
            .exportiAddressInternal = chkiAddressInternal.Checked
            .exportAddOriginal = chkOriginalAdd.Checked
            .exportAddStatus = chkAddStatus.Checked
            .exportAddAddressComponents = chkAddAddressComponents.Checked

            .exportIncludeAllFields = chkIncludeAll.Checked
            .exportLeadingZeros = chkLeadingZeros.Checked

            .exportChooseExport = ChkChooseExport.Checked

            ' NormalFields -includes a list of the array of normal list_xxxx fields
            .exportSpecifiedFields = NormalFields
            .UseImportedFieldNames = chkUseImportedFieldNames.Checked

            '-----------------------------------------------------
            'Export
            '-----------------------------------------------------
            .exportOriginalOrder = chkOrgOrder.Checked
            .exportReverseSortOrder = chkReverseSortOrder.Checked
            .exportBundleReverseOrder = chkBundleReverse.Checked
            .exportUnsortedAtEnd = chkUnSortedEnd.Checked
            .ExportCertificationExport = chkCertExport.Checked
            ' Set from the public field, not from a control.
            .US_Force_Tray_Order = USExportOrderForceTrayOrder
            .ExportAuditLog = chkAuditLog.Checked
            .ExportAuditTable = auditTable

            '-----------------------------------------------------
            'File Type
            '-----------------------------------------------------
            .exportColumnHeader = chkExportColumnHeaders.Checked
            ' Sent whatever the chosen type, though only delimited types show the box.
            .exportSpecifyDelimiter = txtDelimiter.Text
            .exportSurroundWithQuotes = chkSurroundWitQuotes.Checked
            .ExportPurgedCMA = chkExportCMARecords.Checked
            .ExportPurgedCDL = chkExportPurgedCDL.Checked
            .ExportPurgedNixie = chkExportPurged.Checked
        End With

        Return exportOptions

    End Function

    ''' <summary>
    ''' Runs one export and returns "" on success, "Failed", or ModifyTable's result. On cancel it
    ''' sets the ByRef where clause to the CANCEL marker and returns empty, so callers must check
    ''' that argument to tell a cancel from a success. The option-building step only collects
    ''' values; database access starts after it.
    ''' </summary>
    Public Function DoDatabaseExport(ByRef replacementWhereClause As String, _exportFilename As String, _templateFile As String) As String
        Dim bCloseADO As Boolean
        Dim result As String = ""
        Dim opentmp As DBADO = Nothing
        Dim opentmpaddlist As Recordset = Nothing

        currentSection = "Setting export options"

        Dim exportOptions = SetExportOptions(_exportFilename)

        If exportOptions Is Nothing Then
            replacementWhereClause = Le("CANCEL")
            Return String.Empty
        End If

        Try
            ' Remembers whether the shared connection was closed here, so the Finally reopens it
            ' only in that case.
            bCloseADO = ImpFile.CloseADO()

            ' The DOS option compacts the working file into a separate OEMdb.mdb copy and converts
            ' that copy's recordset to OEM characters, leaving the working file unchanged.
            ' Otherwise the working file is opened directly in STRICT mode.
            If optDos.Checked Then
                If System.IO.File.Exists(GetWorkPath("OEMdb.mdb")) Then
                    System.IO.File.Delete(GetWorkPath("OEMdb.mdb"))
                End If

                CompactMDB(ImpFile.WorkName, GetWorkPath("OEMdb.mdb"))

                opentmp = DBADO.OpenDatabase(GetWorkPath("OEMdb.mdb"), DBADO.DatabaseTypeEnum.Access2000, False, "")

                ' Returning here still runs the Finally, which closes what was opened and reopens
                ' the shared connection.
                If Not opentmp.DoesTableExist(exportOptions.exportTable) Then
                    Return "FAILURE"
                End If

                opentmpaddlist = opentmp.OpenRecordSet(exportOptions.exportTable)
                opentmpaddlist = ChangeWindowsToOEM(opentmpaddlist)
            Else
                opentmp = DBADO.OpenDatabase(ImpFile.WorkName, DBADO.DatabaseTypeEnum.Accdb, False, "", DBADO.OpenTypeEnum.STRICT)
                If Not opentmp.DoesTableExist(exportOptions.exportTable) Then
                    Return "FAILURE"
                End If

                opentmpaddlist = opentmp.OpenTable(exportOptions.exportTable, False, False)
                ' Moves to the last record and back before export, but only on a non-empty table,
                ' where EOF is still false after opening.
                If Not opentmpaddlist.EOF Then
                    opentmpaddlist.MoveLast()
                    opentmpaddlist.MoveFirst()
                End If
            End If

            currentSection = "Running export"

            result = DoActualExport(Me, opentmp, opentmpaddlist, exportOptions, replacementWhereClause, _templateFile)
            If result = "SUCCESS" Then
                If typeAutomate.Automation_ON = False Then
                    MsgBox(Lt("Database Exported!"), MsgBoxStyle.OkOnly, "iAddress™")
                End If
                result = ""
            Else
                ' A "3016" result on a dBase type goes to ModifyTable once, while DbaseError is
                ' False; any other failure is shown and turned into "Failed".
                If result = "3016" And (DBType.Text = "DBase III" Or DBType.Text = "DBase IV" Or DBType.Text = "DBase V") And Not DbaseError Then
                    result = ModifyTable(exportOptions.exportFile)
                Else
                    If result = "FAILURE" Then
                        IAddressMessage(Lt("Failed to Export database."), MessageType.mtFatal)
                    Else
                        IAddressMessage(Lt("Failed to Export database.") & vbCrLf & Le("IADD:2371"), MessageType.mtFatal)
                    End If

                    result = "Failed"
                End If

            End If

        Catch ex As Exception
            errorHappened = True
            result = "Failed"
            ' Three error numbers get their own messages: the driver-install offer, the size limit
            ' and the missing path; any other error goes to the generic handler with its number
            ' and description.
            If (Err.Number = 429) Then
                If IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("iAddress couldn't find the Microsoft Office drivers. Would you like to run the installer?"), Lt("Microsoft Office Drivers Missing")) = MsgBoxResult.Yes Then

                    ' When the engine installer is not in the program folder, the user may open a
                    ' web search instead. Otherwise the installer runs elevated with /passive and
                    ' this method waits for it before confirming.
                    If Not System.IO.File.Exists(AddDirSep(GetIAddressPath) & "AccessDatabaseEngine.exe") Then
                        If IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("Unable to find the Access Database Engine installer. Would you like to be directed to the installer?"), Lt("Unable to Find Microsoft Office Drivers Installer")) = MsgBoxResult.Yes Then

                            LaunchBrowser(Le("https://www.google.ca/search?q=access+database+engine&oq=access+database+engine&aqs=chro0.69i57j0l3j69i62l2.3923j0&sourceid=chrome&ie=UTF-8#bav=on.2,or.r_cp.r_qf.&fp=c79ffe694d8ab3c6&q=access+database+engine+site:microsoft.com"))
                        End If
                    Else
                        ShellAndWaitAdmin(GetIAddressPath, "AccessDatabaseEngine.exe", "/passive", GetFormMainMenu.Handle.ToInt32)
                        Application.DoEvents()
                        MsgBox(Lt("Microsoft Office drivers should now be installed."), MsgBoxStyle.OkOnly, "iAddress™")
                    End If

                End If

            ElseIf (Err.Number = 3437) Then
                MsgBox(Lt("The ") + DBType.Text + Lt(" format does not support files of this size") + Environment.NewLine + Lt("Try a more modern file format"), MsgBoxStyle.OkOnly, "iAddress™")
            ElseIf (Err.Number = 53) Then
                MsgBox(Lt("That path does not exist"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                GenericException(ex, "IADD:2157 " & Err.Number & Environment.NewLine & Err.Description)
            End If

        Finally
            ' Each close has its own Try so a failure closing the recordset does not skip closing
            ' the database or reopening the shared connection.
            Try
                If Not (opentmpaddlist Is Nothing) Then
                    opentmpaddlist.Close()
                End If
            Catch ex As Exception
                'do nothing
            End Try

            Try
                If Not (opentmp Is Nothing) Then
                    opentmp.Close()
                End If
            Catch ex As Exception
                'do nothing
            End Try

            If bCloseADO Then
                ImpFile.OpenADO()
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default
            cmdCancel.Enabled = True
            cmdExport.Enabled = True
            ' The extra field choice is saved back only when that option is on, into the CA or US
            ' store by country mode.
            If chkExtraControlFields.Checked Then
                If ImpFile.currentCountryMode = "CA_DB" Then
                    SetExportExtraFields(ExtraFieldsExports)
                Else
                    SetExportExtraFieldsUS(ExtraFieldsExports)
                End If
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Fills exportOptions.exportFile with the target path, or leaves it empty to stop the export
    ''' (cancel, limit exceeded, refusal or error). The record-count limits for Excel 97 (65,535)
    ''' and XLSX (1,048,576) are checked against the job before any dialog opens.
    ''' </summary>
    Private Sub GetExportFileName(ByRef exportOptions As ExportOptions)
        Dim Exists As Boolean
        exportOptions.FileTooLong = False

        Try
            Using DBSave = New SaveFileDialog
                If (DBType.Text = "DBase III" Or DBType.Text = "DBase IV" Or DBType.Text = "DBase V") Then
                    DBSave.Filter = "dBase/Foxpro (*.dbf)|*.dbf"

                ElseIf DBType.Text = "Excel 97" Then
                    If ImpFile.recordcount > 65535 Then
                        MsgBox(Lt("Excel 97 only supports 65,535 records or less"), MsgBoxStyle.OkOnly, "iAddress™")
                        exportOptions.exportFile = String.Empty
                        Exit Sub
                    Else
                        DBSave.Filter = "Excel (*.xls)|*.xls"
                    End If
                ElseIf DBType.Text = "Excel 2007 (XLSX)" Then
                    If ImpFile.recordcount > 1048576 Then
                        MsgBox(Lt("Excel 2007 xml (xlsx) only supports 1,048,576 records or less"), MsgBoxStyle.OkOnly, "iAddress™")
                        exportOptions.exportFile = String.Empty
                        Exit Sub
                    Else
                        DBSave.Filter = "Excel 2007 xml (*.xlsx)|*.xlsx"
                    End If
                ElseIf DBType.Text = "Excel 2007 (XLSB)" Then
                    DBSave.Filter = "Excel 2007 binary (*.xlsb)|*.xlsb"
                ElseIf DBType.Text = "Tab Delimited" Then
                    DBSave.Filter = "Text Files (*.tab)|*.tab"
                ElseIf DBType.Text = "Comma Delimited" Then
                    DBSave.Filter = "CSV Files (*.csv)|*.csv"
                ElseIf DBType.Text = "Fixed Length" Then
                    DBSave.Filter = "Text Files (*.txt)|*.txt"
                ElseIf DBType.Text = "Specify Delimiter" Then
                    DBSave.Filter = "Text Files (*.txt)|*.txt"
                ElseIf DBType.Text = "MS Access ACCDB" Then
                    DBSave.Filter = "Microsoft Access Database (*.accdb)|*.accdb"
                Else
                    DBSave.Filter = "Microsoft Access Database (*.mdb)|*.mdb"
                End If

                If typeAutomate.Automation_ON = False Then
                    DBSave.FileName = String.Empty
                    If exportForPrinting Then
                        DBSave.InitialDirectory = GetUserPrintingPath()
                    Else
                        DBSave.InitialDirectory = GetUserOutputPath()
                    End If

                    ' The dialog's overwrite prompt is off because the existence loop below asks
                    ' its own questions, including the Access table option.
                    DBSave.OverwritePrompt = False

                    If DBSave.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                        exportOptions.exportFile = String.Empty
                        Exit Sub
                    End If

                    If exportForPrinting Then
                        SaveUserPrintingPath(StripFileName(DBSave.FileName))
                    Else
                        SaveUserOutputPath(StripFileName(DBSave.FileName))
                    End If

                    ' dBase names are cut to 8 characters before the extension. For example
                    ' "C:\out\mailinglist.dbf" becomes "C:\out\mailingl.dbf".
                    Dim bDbf As Boolean = DBSave.Filter = "dBase/Foxpro (*.dbf)|*.dbf"

                    If bDbf And StripExtension(StripPathName(DBSave.FileName)).Length > 8 Then 'IAD-1393
                        If StripExtension(StripPathName(DBSave.FileName)).Length > 8 Then
                            DBSave.FileName = StripFileName(DBSave.FileName) & "\" & StripExtension(StripPathName(DBSave.FileName)).Substring(0, 8) & StripButExtension(DBSave.FileName)
                        Else
                            DBSave.FileName = StripFileName(DBSave.FileName) & "\" & StripExtension(StripPathName(DBSave.FileName)) & StripButExtension(DBSave.FileName)
                        End If
                    End If

                    ' Excel 97 paths over 230 characters are exported to tempXLS.xls in the work
                    ' folder, and the path the user entered is kept in the options. The export
                    ' stops if even the temporary path is over 230.
                    If DBType.Text = "Excel 97" Then
                        If DBSave.FileName.Length > 230 Then
                            exportOptions.FileTooLong = True
                            exportOptions.TempXLS = GetWorkPath("tempXLS.xls")
                            exportOptions.exportFileOriginalLocationEntered = DBSave.FileName
                            If exportOptions.TempXLS.Length > 230 Then
                                MsgBox(Lt("The full qualified filename contains more than 63 characters which is the maximum length for a filename when exporting to excel. ") & Environment.NewLine & Lt("Use a shorter filename or export to a different file format."), MsgBoxStyle.OkOnly, "iAddress™")
                                exportOptions.exportFile = String.Empty
                                Exit Sub
                            End If

                            If System.IO.File.Exists(exportOptions.TempXLS) Then
                                System.IO.File.Delete(exportOptions.TempXLS)
                            End If
                            DBSave.FileName = exportOptions.TempXLS
                        End If
                    End If
                End If

                ' Repeats until the target no longer blocks the export. For Access types the
                ' prompt returns 12 to cancel, 10 to delete the file, 11 to keep the file and the
                ' table name entered, and anything else to go on with the name cleared. A failed
                ' delete on 10 loops back to the prompt. Other types delete the file unless the
                ' user answers No.
                If System.IO.File.Exists(DBSave.FileName) Then
                    Exists = True
                    Do While Exists
                        If DBType.Text = "MS Access ACCDB" Or DBType.Text = "Access 2000" Then
                            Dim result As Short
                            Using exportPrompt = New FormExportAccessPrompt()
                                result = exportPrompt.GetExportAccessOption(Me, DBSave.FileName, addAccessTableName)
                            End Using

                            If result = 12 Then
                                Exists = False
                                exportOptions.exportFile = String.Empty
                                Exit Sub
                            ElseIf result = 10 Then
                                Try
                                    System.IO.File.Delete(DBSave.FileName)
                                    addAccessTableName = String.Empty
                                    Exists = False
                                Catch ioEx As System.IO.IOException
                                    GenericException(ioEx, Le("IADD:2363"))
                                    Exists = True
                                End Try

                            ElseIf result = 11 Then
                                Exists = False
                            Else
                                addAccessTableName = String.Empty
                                Exists = False
                            End If
                        Else
                            Dim Answer As Short
                            ' Any answer but No deletes the existing file.
                            Answer = MsgBox(Lt("The database") & Space(1) & DBSave.FileName & Space(1) & Lt("already exists") & vbCrLf & Lt("Do you want to overwrite the file?"), MsgBoxStyle.YesNo, Lt("File Already Exists"))
                            If Answer = MsgBoxResult.No Then
                                exportOptions.exportFile = String.Empty
                                Exit Sub
                            Else
                                System.IO.File.Delete(DBSave.FileName)
                                Exists = False
                            End If
                        End If
                    Loop
                End If

                ' On an extension mismatch, an interactive user must accept the rename or the
                ' export stops. Under automation the name is renamed without asking, unless it is
                ' a certification export or a Specify Delimiter export, and a name with no
                ' extension just gets one appended.
                If MatchEXT(DBSave.FileName, DBType.Text) = False Then
                    If Not typeAutomate.Automation_ON Then
                        Dim answer As MsgBoxResult
                        answer = MsgBox(DBSave.FileName + " " + Lt("is not a(n)") + " " + DBType.Text + " " + Lt("database.") + Environment.NewLine + Lt("Change extension to") + " " + DBType.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Le("iAddress"))
                        If answer = MsgBoxResult.Yes Then
                            ' Keeps the old extension in the name and appends the right one. For
                            ' example, "list.dat" exported as Comma Delimited becomes
                            ' "list_dat.csv". The old extension may be of any length.
                            DBSave.FileName = StripExtension(DBSave.FileName) & "_" & Mid(StripButExtension(DBSave.FileName), 2) & GetExtension(DBType.Text)
                        Else
                            exportOptions.exportFile = String.Empty
                            Exit Sub
                        End If

                    Else

                        'this code should only run when automation is running.
                        If Not chkCertExport.Checked And Not "Specify Delimiter" = DBType.Text Then
                            If HasExtension(DBSave.FileName) Then
                                DBSave.FileName = StripExtension(DBSave.FileName) & "_" & Mid(StripButExtension(DBSave.FileName), 2) & GetExtension(DBType.Text)
                            Else
                                DBSave.FileName = DBSave.FileName & GetExtension(DBType.Text)
                            End If
                        End If
                    End If
                End If

                ' Set only after all checks pass; every early exit above leaves it empty.
                exportOptions.exportFile = DBSave.FileName
            End Using
        Catch ex As Exception
            ' A file-in-use error is shown as information, and any other error goes to the generic
            ' handler. Both clear the filename, so the export is treated as cancelled.
            If ex.Message.Contains(" because it is being used by another process.") Then
                IAddressMessage(ex.Message, MessageType.mtInformation)
            Else
                GenericException(ex, Le("IADD:2084"), Lt("Failed to get export file name"))
            End If
            exportOptions.exportFile = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Sets the duplicates flag for the next export without opening the dialog.
    ''' </summary>
    Public Sub SetExportDuplicates(ByVal value As Boolean)
        Me.dupeExport = value
    End Sub

    Private Sub FormExportDatabase2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Captions are updated once the form is shown, after LoadForm and DBTypeChanged have set
        ' their own label text.
        UpdateCaptions(Me)
    End Sub

    ''' <summary>
    ''' Uncoded-only excludes the address-quality filters and all sort options, so they are cleared
    ''' and disabled; Canadian-only is allowed only when enableCanadian is set. Unchecking
    ''' re-enables those boxes without re-checking them and disables Canadian-only again. Clearing a
    ''' checked box here also runs that box's own handler.
    ''' </summary>
    Private Sub ChkUncodedOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncodedOnly.CheckedChanged
        If chkUncodedOnly.Checked Then
            chkValidOnly.Checked = False
            chkValidOnly.Enabled = False
            chkCorrectedOnly.Checked = False
            chkCorrectedOnly.Enabled = False
            chkInncorrectOnly.Checked = False
            chkInncorrectOnly.Enabled = False
            chkForeignOnly.Checked = False
            chkForeignOnly.Enabled = False
            chkCanadianOnly.Enabled = enableCanadian
            chkUnSortedEnd.Checked = False
            chkUnSortedEnd.Enabled = False
            chkReverseSortOrder.Checked = False
            chkReverseSortOrder.Enabled = False
            chkBundleReverse.Checked = False
            chkBundleReverse.Enabled = False
            chkSortedRecordsOnly.Checked = False
            chkSortedRecordsOnly.Enabled = False
        Else
            chkCorrectedOnly.Enabled = True
            chkValidOnly.Enabled = True
            chkInncorrectOnly.Enabled = True
            chkForeignOnly.Enabled = True
            chkCanadianOnly.Enabled = False
            chkUnSortedEnd.Enabled = True
            chkReverseSortOrder.Enabled = True
            chkBundleReverse.Enabled = True
            chkSortedRecordsOnly.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Foreign-only excludes the quality, uncoded and questionable filters. Unchecking re-enables
    ''' them, but uncoded-only returns only when the job state is below StateBeforeJob or above
    ''' StateAfterValidation. Changing Checked here raises the other boxes' handlers, so their
    ''' unchecked branches run as well.
    ''' </summary>
    Private Sub ChkForeignOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkForeignOnly.CheckedChanged
        If chkForeignOnly.Checked Then
            chkValidOnly.Checked = False
            chkValidOnly.Enabled = False
            chkCorrectedOnly.Checked = False
            chkCorrectedOnly.Enabled = False
            chkInncorrectOnly.Checked = False
            chkInncorrectOnly.Enabled = False
            chkUncodedOnly.Checked = False
            chkUncodedOnly.Enabled = False
            chkQuestionable.Checked = False
            chkQuestionable.Enabled = False
        Else
            chkCorrectedOnly.Enabled = True
            chkValidOnly.Enabled = True
            chkInncorrectOnly.Enabled = True
            chkUncodedOnly.Enabled = (ImpFile.LastState < modSetProgramState.StateBeforeJob Or ImpFile.LastState > modSetProgramState.StateAfterValidation)
            chkQuestionable.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Questionable excludes the quality, uncoded and foreign filters. On uncheck, foreign-only
    ''' comes back above StateBeforeValidation while uncoded-only needs to be above
    ''' StateAfterValidation, so the two can differ for the same job state.
    ''' </summary>
    Private Sub ChkQuestionable_CheckedChanged(sender As Object, e As EventArgs) Handles chkQuestionable.CheckedChanged
        If chkQuestionable.Checked Then
            chkValidOnly.Checked = False
            chkValidOnly.Enabled = False
            chkCorrectedOnly.Checked = False
            chkCorrectedOnly.Enabled = False
            chkInncorrectOnly.Checked = False
            chkInncorrectOnly.Enabled = False
            chkUncodedOnly.Checked = False
            chkUncodedOnly.Enabled = False
            chkForeignOnly.Checked = False
            chkForeignOnly.Enabled = False
        Else
            chkCorrectedOnly.Enabled = True
            chkValidOnly.Enabled = True
            chkInncorrectOnly.Enabled = True
            chkUncodedOnly.Enabled = (ImpFile.LastState < modSetProgramState.StateBeforeJob Or ImpFile.LastState > modSetProgramState.StateAfterValidation)
            chkForeignOnly.Enabled = (ImpFile.LastState < modSetProgramState.StateBeforeJob Or ImpFile.LastState > modSetProgramState.StateBeforeValidation)
        End If
    End Sub

    ''' <summary>
    ''' Sorted-only cannot be combined with unsorted-at-end or uncoded-only, so both are cleared and
    ''' disabled. Clearing a checked uncoded box runs its handler, whose unchecked branch re-enables
    ''' the quality and sort options. On uncheck, uncoded-only is re-enabled only outside the
    ''' StateBeforeJob to StateAfterValidation range.
    ''' </summary>
    Private Sub ChkSortedRecordsOnly_CheckStateChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkSortedRecordsOnly.CheckStateChanged


        If chkSortedRecordsOnly.Checked Then
            chkUnSortedEnd.Checked = False
            chkUncodedOnly.Checked = False
            chkUnSortedEnd.Enabled = False
            chkUncodedOnly.Enabled = False
        Else
            chkUnSortedEnd.Enabled = True
            chkUncodedOnly.Enabled = (ImpFile.LastState < modSetProgramState.StateBeforeJob Or ImpFile.LastState > modSetProgramState.StateAfterValidation)
        End If
    End Sub


End Class
