''' <summary>
''' Collects NCOA settings for the current job over a short run of panels and stores them in
''' JobFlow(JobNumber).moveUpdateOption. DoPageSetup loads up to 100 preview rows from the job's
''' selected table. It renames mapped name columns to fixed aliases, drops address and system
''' columns, and binds the result to dbgPreview, which ShowScreen later reads to fill the name-field
''' lists. The position field drives the flow: CmdNext_Click validates with CheckPage, stores with
''' GrabInfo, then advances and calls ShowScreen, while CmdBack_Click steps back. When position
''' reaches LAST_POSITION the form closes, first queuing a finish prompt when it is not running as
''' part of another flow.
''' </summary>
Friend Class FormNCOAUS
    Inherits Form
	''' <summary>
	''' Current panel: 1 for name fields, 2 for NCOA options, 3 for export options. CheckPage,
	''' GrabInfo and ShowScreen all branch on it, so it must be set before any of them runs.
	''' </summary>
	Private position As Integer
	''' <summary>
	''' Position at which ShowScreen closes the form instead of showing a panel: 3 when run as part,
	''' so the export panel is never shown, and 4 otherwise.
	''' </summary>
	Private LAST_POSITION As Short
    ''' <summary>
    ''' Set by DoPageSetup. It decides LAST_POSITION, whether the Next button reads Process, and
    ''' whether reaching the end queues the finish prompt.
    ''' </summary>
    Private runningAsPart As Boolean

    ''' <summary>
    ''' Setup runs here only when requested. Otherwise a caller must run DoPageSetup or DoPart
    ''' before showing the form, because position and LAST_POSITION are only set there.
    ''' </summary>
    Public Sub New(Optional RunSetup As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If RunSetup Then
            ' Passing False sets up the standalone flow, with four positions and a finish prompt
            ' at the end.
            DoPageSetup(False)
        End If
    End Sub

    ''' <summary>
    ''' Runs the wizard as a modal dialog centred on a point supplied by the caller, for use inside
    ''' another flow when runAsPart is True.
    ''' </summary>
    Public Sub DoPart(runAsPart As Boolean, ByVal parentCentreLocation As System.Drawing.Point)


        ' Setup comes before positioning because it fixes Height at 450 and Width at 500, which
        ' the centring arithmetic reads. Example: a parent centre of (800, 600) puts the form at
        ' (550, 375).
        Call Me.DoPageSetup(runAsPart)

        ' Show the form centered over the parent form
        Me.Location = New Point(parentCentreLocation.X - (Me.Size.Width \ 2), parentCentreLocation.Y - (Me.Size.Height \ 2))

        ' ShowDialog blocks until a handler closes the form, such as ShowScreen at LAST_POSITION,
        ' Back on panel 1, or a confirmed Cancel.
        Me.ShowDialog()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Prepares the form for a fresh run. It sets the size, resets position to 1, builds the
    ''' preview table, loads NCOA defaults from the registry into the job, fixes LAST_POSITION and
    ''' shows the first panel.
    ''' </summary>
    Public Sub DoPageSetup(runAsPart As Boolean)

        '*********************************************
        ' This is a form a user will see when
        ' creating a job for the first time
        '*********************************************

        Dim theseColumnsNOTNeeded As String


        '*********************************************
        ' Set up form variables...global for wizard.
        '*********************************************

        ' Set up the size of the form


        Me.Height = 450

        Me.Width = 500


        ' Set the current screen position

        position = 1

        ' Print out your instructions in detail

        Me.Text = If(Not String.IsNullOrWhiteSpace(globalOverrideCaption), globalOverrideCaption, HeaderStepText(5))

        '*********************************************
        ' Load in form specific variables etc
        '*********************************************

        Dim iaTable As DataTable = dbJobWiz.GetDataTable("SELECT TOP 100 * FROM [" & Replace(JobFlow(JobNumber).selectedTable, "]", "]]") & "]")
        ' Pipe-delimited list of the alias names. Each upper-cased column name is wrapped in pipes
        ' before the search, so NAME1 matches whole while NAME alone matches nothing, and aliased
        ' columns are kept as they are.
        theseColumnsNOTNeeded = "|" & "NAME1" & "|NAME2|NAME3|FNAM|LNAM|FIRM_NAME|"

        Dim colIndex As Integer
        ' Walks columns from last to first because columns are removed by index inside the loop.
        ' Going backwards keeps the indexes of columns not yet visited valid.
        For colIndex = iaTable.Columns.Count - 1 To 0 Step -1

            Dim colCurrent As DataColumn = iaTable.Columns(colIndex)
            Dim colName As String = colCurrent.ColumnName

            ' Could use FieldsNOTNeeded(Col), but will be matching case during deletion so this approach appropriate

            If theseColumnsNOTNeeded.Contains("|" & colName.ToUpper & "|") Then
                ' Columns already carrying an alias stay in the preview untouched.
                Continue For
            End If

            ' Columns for which any of these checks returns True are removed in the Else branch.
            ' Only the rest are compared with each input file's mapped columns.
            If Not IsFieldiAddressInternal(colName) AndAlso Not IsFieldiAddressControlColumnCan(colName) _
                AndAlso Not IsFieldiAddressSortCan(colName, True) AndAlso Not IsFieldiAddressMoveUpdate(colName) _
                    AndAlso Not IsFieldiAddressCMACA(colName) AndAlso Not IsFieldiAddressNCOACA(colName) AndAlso Not IsFieldiAddressOrig(colName) _
                    AndAlso Not IsFieldCorrected(colName) AndAlso Not IsFieldAddress(colName) AndAlso Not IsFieldiAddressControlColumnUS(colName) _
                    AndAlso Not IsFieldiAddressSortUS(colName) _
                    AndAlso Not IsFieldStatusComment(colName) AndAlso Not IsFieldComponent(colName) AndAlso Not IsFieldGeoCode(colName) _
                    AndAlso Not IsFieldDemographicsColumn(colName) Then

                ' JobFlow(JobNumber).selectedTable is QC table with reformated fields

                Dim ifo As InputFileOptions
                ' Compares the column with the mappings of every input file. A column mapped as a
                ' name part in any file gets its alias, and one mapped as an address part is
                ' removed.
                For fNum As Integer = 0 To JobFlow(JobNumber).numFiles - 1
                    ifo = JobFlow(JobNumber).jfi(fNum)
                    ' Once a column has been removed from the table its Table property is Nothing,
                    ' and that ends the file loop for that column.
                    If colCurrent.Table Is Nothing Then Exit For

                    If Not String.IsNullOrWhiteSpace(ifo.fNameColumn) Then
                        ' Renaming changes the ColumnName that the later comparisons in this
                        ' iteration use. A renamed column therefore no longer matches other
                        ' mappings by its old name. Example: a mapped first-name column becomes
                        ' FNAM, which GuessNameFields looks up.
                        If colCurrent.ColumnName = ifo.fNameColumn Then colCurrent.ColumnName = "FNAM"
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.lNameColumn) Then
                        If colCurrent.ColumnName = ifo.lNameColumn Then colCurrent.ColumnName = "LNAM"
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.name1Column) Then
                        If colCurrent.ColumnName = ifo.name1Column Then colCurrent.ColumnName = "NAME1"
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.name2Column) Then
                        If colCurrent.ColumnName = ifo.name2Column Then colCurrent.ColumnName = "NAME2"
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.name3Column) Then
                        If colCurrent.ColumnName = ifo.name3Column Then colCurrent.ColumnName = "NAME3"
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.US_FirmName) Then
                        If colCurrent.ColumnName = ifo.US_FirmName Then colCurrent.ColumnName = "FIRM_NAME"
                    End If

                    ' Street, city, state and ZIP columns named in the input mapping are removed
                    ' from the preview, which leaves name-related columns for the field lists.
                    If Not String.IsNullOrWhiteSpace(ifo.add1Column) Then
                        If colCurrent.ColumnName = ifo.add1Column Then iaTable.Columns.RemoveAt(colIndex)
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.add2Column) Then
                        If colCurrent.ColumnName = ifo.add2Column Then iaTable.Columns.RemoveAt(colIndex)
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.cityColumn) Then
                        If colCurrent.ColumnName = ifo.cityColumn Then iaTable.Columns.RemoveAt(colIndex)
                    End If

                    If Not String.IsNullOrWhiteSpace(ifo.stateColumn) Then
                        If colCurrent.ColumnName = ifo.stateColumn Then iaTable.Columns.RemoveAt(colIndex)
                    End If
                    If Not String.IsNullOrWhiteSpace(ifo.zipCodeColumn) Then
                        If colCurrent.ColumnName = ifo.zipCodeColumn Then iaTable.Columns.RemoveAt(colIndex)
                    End If
                Next

            Else
                ' Columns recognised by the checks above are removed here.
                iaTable.Columns.RemoveAt(colIndex)
            End If
        Next
        ' The trimmed table becomes the data source that ShowScreen and GuessNameFields read back
        ' by casting DataSource to DataTable.
        dbgPreview.DataSource = iaTable

        '*********************************************
        ' Job specific items
        '*********************************************

        JobFlow(JobNumber).moveUpdateOption.NcoaApplyMatches = GetAnyBoolean(gReg.ReadRegistryKey("HKEY_CURRENT_USER\SOFTWARE\Flagship\iAddress\Options", "NcoaApplyMatches", "N", True))
        ' Both NCOA flags start from the Y/N values that GrabInfo last saved to the registry on
        ' panel 2, with "N" passed as the default. ShowScreen copies them into the checkboxes
        ' because NcoaDoNcoa is set below.
        JobFlow(JobNumber).moveUpdateOption.NcoaPurgeNixies = GetAnyBoolean(gReg.ReadRegistryKey("HKEY_CURRENT_USER\SOFTWARE\Flagship\iAddress\Options", "NcoaPurgeNixies", "N", True))

        ' Because this is True, panel 2 always loads the apply, purge and transaction report
        ' settings from moveUpdateOption.
        JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa = True


        Me.runningAsPart = runAsPart
        If runAsPart Then
            ' Run as part, the form ends after panel 2; standalone, it ends after panel 3. Example
            ' standalone: Next on panel 3 makes position 4, equal to LAST_POSITION, so ShowScreen
            ' queues the finish prompt, steps position back to 3 and closes.
            LAST_POSITION = 3
        Else
            LAST_POSITION = 4
        End If

        Call ShowScreen()

    End Sub


    ''' <summary>
    ''' Enables or disables every export control along with the export checkbox.
    ''' </summary>
    Private Sub ChkExportNCOA_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkExportNCOA.CheckStateChanged
        Call EnableNcoaExport()
    End Sub

    Private Sub ChkSaveTransactionReport_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkSaveTransactionReport.CheckStateChanged
        ' The report filename box and its browse button are usable only while saving the report is
        ' checked. CheckPage separately requires a filename when it is checked.
        txtTransactionReportFilename.Enabled = (chkSaveTransactionReport.CheckState = CheckState.Checked)
        cmdTransactionBrowse.Enabled = (chkSaveTransactionReport.CheckState = CheckState.Checked)
    End Sub

    ''' <summary>
    ''' Refills the PAF ID list for the chosen customer name. A blank name clears and disables the
    ''' list, and a name that matches no customer leaves the list unchanged.
    ''' </summary>
    Private Sub CmbCustomerName_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbCustomerName.SelectedIndexChanged
        Dim cust As Customer = Nothing
        If cmbCustomerName.Text = "" Then
            cmbPafID.Items.Clear()
            cmbPafID.Enabled = False
            Exit Sub
        Else
            'Get the PAFID setup for this customer
            For Each j As JSONCustomer In Customer.GetAllCustomer
                ' The match is on exact display text, so when names repeat the first customer with
                ' that name is used.
                If j.customername = cmbCustomerName.Text Then
                    cust = New Customer(j.wlcustomerid)
                    Exit For
                End If
            Next
            If cust Is Nothing Then Exit Sub
        End If

        ' The settings database is opened read-only just for the PAF ID lookup and is closed when
        ' the Using block ends.
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            cmbPafID.Items.Clear()
            cmbPafID.Enabled = False
            For Each paf In cust.GetUSPSPAFIDList(db)
                ' The list is enabled only if at least one PAF ID comes back. With none it stays
                ' empty and disabled, and CheckPage then stops panel 2 from advancing.
                cmbPafID.Enabled = True
                cmbPafID.Items.Add(paf)
            Next

            ' determine the best PAF ID and preselect it.
            If cmbPafID.Items.Count > 0 Then
                ' The first PAF ID is preselected. ShowScreen may replace it with the saved PAF ID
                ' straight after it sets the customer.
                cmbPafID.SelectedIndex = 0
            End If
        End Using
    End Sub

    ''' <summary>
    ''' On the first panel, Back closes this form and returns to the previous wizard form. On other
    ''' panels it steps back one panel without validating or saving the current one.
    ''' </summary>
    Private Sub CmdBack_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdBack.Click
        If position = 1 Then
            Call Me.Close()
            MovePreviousForm()
        Else
            position = position - 1
            Call ShowScreen()
        End If
    End Sub

    ''' <summary>
    ''' The global cancel flag is set and the form closed only when CancelWizard returns True.
    ''' Otherwise the user stays on the current panel.
    ''' </summary>
    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        If CancelWizard() = True Then
            globalJwizCancel = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Offers a save dialog whose filter follows the chosen export type. A type not listed here
    ''' leaves the filter unset.
    ''' </summary>
    Private Sub CmdGetFilename_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdGetFilename.Click
        ' This function will fill the filename text box with
        ' the name of the database file which is desired.
        Using myCD As New SaveFileDialog()
            myCD.InitialDirectory = GetUserOutputPath()
            myCD.Title = Lt("Save As..")
            Select Case DBType.Text
                Case "Access 2000"
                    myCD.Filter = Lt("Microsoft Access 2000 (*.mdb)|*.mdb")
                Case "Access 97"
                    myCD.Filter = Lt("Microsoft Access 97 (*.mdb)|*.mdb")
                Case "DBase III"
                    myCD.Filter = Lt("DBase 3 (*.dbf)|*.dbf")
                Case "DBase IV"
                    myCD.Filter = Lt("DBase 4 (*.dbf)|*.dbf")
                Case "DBase V"
                    myCD.Filter = Lt("DBase 5 (*.dbf)|*.dbf")
                Case "Excel 97"
                    myCD.Filter = Lt("Microsoft Excel 97 (*.xls)|*.xls")
                Case "Excel 2007 (XLSX)"
                    myCD.Filter = Lt("Microsoft Excel 2007 (*.xlsx)|*.xlsx")
                Case "Comma Delimited"
                    myCD.Filter = Lt("Comma Delimited (*.csv)|*.csv")
                Case "Tab Delimited"
                    myCD.Filter = Lt("Tab Delimited (*.tab)|*.tab")
                Case "Fixed Length"
                    myCD.Filter = Lt("Fixed Length (*.txt)|*.txt")
                Case "Specify Delimiter"
                    myCD.Filter = Lt("Specify Delimiter (*.txt)|*.txt")
            End Select

            ' Cancelling the dialog leaves the existing filename untouched.
            If System.Windows.Forms.DialogResult.Cancel <> myCD.ShowDialog(Me) Then
                txtFilename.Text = myCD.FileName
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Advances one panel only when CheckPage returns nothing and GrabInfo succeeds. Error text is
    ''' shown in a message box, except the skip marker, which CheckPage returns when the user
    ''' declines the no-changes warning and which keeps the panel in place silently.
    ''' </summary>
    Private Sub CmdNext_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdNext.Click
        ' Get information from form, assuring it's good data.
        ' If so, go to the next section

        Dim errorCheck As String

        ' First check if any user error was made
        ' if so, report it.

        errorCheck = CheckPage()
        If Not String.IsNullOrWhiteSpace(errorCheck) Then
            ' The comparison uses the same Lt("skip") text that CheckPage returns, so both sides
            ' go through the same call.
            If errorCheck <> Lt("skip") Then
                MsgBox(errorCheck, MsgBoxStyle.Information, Lt("Job Wizard"))
            End If
        Else
            ' If to here, record any information needed.
            Dim result As Boolean
            result = GrabInfo()
            If Not result Then
                Call Beep()
                MsgBox(Lt("Failed to read the form information from NCOA."), MsgBoxStyle.Critical, Lt("Job Wizard"))
            Else
                ' Move to the next screen.
                position = position + 1
                ' Moving past the last panel makes position equal to LAST_POSITION, which
                ' ShowScreen treats as the finish.
                Call ShowScreen()
            End If
        End If

        ' If on last slide, process options.

    End Sub

    ''' <summary>
    ''' Copies the current panel's controls into the job's move-update options. On panel 2 it also
    ''' writes the job name, the office of deposit fields and the registry. Any exception returns
    ''' False, which CmdNext_Click reports without advancing, and any assignments made before the
    ''' exception stay in place.
    ''' </summary>
    Private Function GrabInfo() As Boolean
        ' Will read in the information from the current screen.

        Try

            ' Grab all options from screen.

            With JobFlow(JobNumber).moveUpdateOption
                If position = 1 Then
                    ' If neither option is checked, nothing is stored for panel 1.
                    If optSeperateFields.Checked = True Then

                        .NcoaFieldsCombined = False
                        .NcoaFirstName = cmbFirstName.Text
                        .NcoaMiddleName = cmbMiddleName.Text
                        .NcoaLastName = cmbLastName.Text
                        .NcoaNameSuffix = cmbNameSuffix.Text
                        .NcoaCompanyName = cmbCompanyName.Text

                    ElseIf optCombinedFields.Checked = True Then

                        .NcoaFieldsCombined = True
                        ' Turns the bracketed field list into an expression. Each "] [" gap
                        ' becomes a concatenation with a space, then each opening bracket gets the
                        ' prefix from Le. Example: "[FNAM] [LNAM]" becomes "[FNAM] & ' ' & [LNAM]"
                        ' before the prefix step.
                        .NcoaCombinedText = Replace(Replace(txtCombinedField.Text, "] [", "] & ' ' & [", 1, -1), "[", Le("[addlist."), 1, -1)

                    End If

                ElseIf position = 2 Then

                    With JobFlow(JobNumber)
                        .JOBNAME = txtJobName.Text
                        .USSortOptions.OrigZip = txtODzip.Text           'office of deposit ZIP code
                        .USSortOptions.OrigCity = txtODCity.Text
                        .USSortOptions.OrigState = txtODState.Text
                    End With

                    .NcoaApplyMatches = chkApplyMatches.Checked
                    .NcoaPurgeNixies = chkPurge.Checked

                    .NcoaMatchIndividual = chkIndividual.Checked
                    .NcoaMatchFamily = chkFamily.Checked
                    .NcoaMatchBusiness = chkBusiness.Checked

                    .NcoaPrintTransactionFilename = txtTransactionReportFilename.Text
                    ' Stored as 2 when the report is to be saved and 0 otherwise. ShowScreen
                    ' treats any nonzero value as checked.
                    .NcoaPrintTransactionReport = If(chkSaveTransactionReport.Checked, 2, 0)

                    .NcoaUSCustomerName = cmbCustomerName.Text
                    .NcoaUSPAFID = cmbPafID.Text

                    ' Save default selections.
                    gReg.WriteRegistryKey("HKEY_CURRENT_USER\SOFTWARE\Flagship\iAddress\Options", "NcoaApplyMatches", If(chkApplyMatches.Checked, "Y", "N"))
                    ' These Y/N values are what DoPageSetup reads as defaults on the next run.
                    gReg.WriteRegistryKey("HKEY_CURRENT_USER\SOFTWARE\Flagship\iAddress\Options", "NcoaPurgeNixies", If(chkPurge.Checked, "Y", "N"))

                    If chkSecure.CheckState = CheckState.Checked Then
                        ' The secure-connection checkbox is saved through SetSSLSetting as ON or
                        ' OFF, and ShowScreen reads it back through GetSSLSetting.
                        SetSSLSetting("ON")
                    Else
                        SetSSLSetting("OFF")
                    End If

                ElseIf position = 3 Then
                    If optAll.Checked Then
                        ' Export choice codes are 0 for all, 1 for nixies and 2 for matches.
                        ' ShowScreen maps the same codes back to the option buttons.
                        .NcoaExportWhichExport = 0
                    ElseIf optMatches.Checked Then
                        .NcoaExportWhichExport = 2
                    ElseIf optNixies.Checked Then
                        .NcoaExportWhichExport = 1
                    End If

                    .NcoaExportNCOAvalues = chkNCOA.Checked
                    .NcoaExportORIGvalues = chkOriginal.Checked
                    .NcoaExportCORRvalues = chkCorrect.Checked
                    ' CMA values are never exported from this form.
                    .NcoaExportCMAvalues = False

                    ' An unchecked export stores an empty filename, so no export file is kept.
                    If chkExportNCOA.Checked Then .NcoaExportFilename = txtFilename.Text Else .NcoaExportFilename = ""
                    ' The export type is stored even when export is off. A non-empty type later
                    ' makes ShowScreen restore the value checkboxes instead of checking all three.
                    .NcoaExportType = DBType.Text

                    .NcoaExportHeaderRow = chkHeaderRow.Checked
                    .NcoaExportQuotes = chkQuotes.Checked
                    .NcoaExportDelimiter = txtDelimiter.Text

                End If
            End With

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns a message for the first problem on the current panel, the skip marker when the user
    ''' declines to continue, or an empty string when the panel may be saved. Checks run in order
    ''' and stop at the first failure.
    ''' </summary>
    Private Function CheckPage() As String
        ' Determine if all needed information is good.
        If position = 1 Then
            If optSeperateFields.Checked = True Then
                ' Separate fields need at least a last name or a company name; first name, middle
                ' name and suffix are optional.
                If cmbLastName.Text = "" And cmbCompanyName.Text = "" Then
                    Return Lt("A last name or a company name must be selected at minimum.")
                End If
            Else
                If txtCombinedField.Text = "" Then
                    Return Lt("At least one field needs to be selected")
                End If
            End If

        ElseIf position = 2 Then
            If chkIndividual.Checked = False AndAlso chkFamily.Checked = False AndAlso chkBusiness.Checked = False Then
                Return Lt("At least one type of matching must be selected for NCOA to perform an action.")
            End If

            If txtODzip.Text = "" Or txtODCity.Text = "" Or txtODState.Text = "" Then
                Return Lt("The Office of Deposit information must be filled out to proceed with NCOA.")
            End If

            ' The length and numeric checks work together. Example: "1234" fails the length test,
            ' while "12A45" passes it and then fails IsNumeric.
            If Len(txtODzip.Text) <> 5 Then
                Return Lt("The Office of deposit Zipcode needs to be a 5 digit zip code.")
            End If

            If Not IsNumeric((txtODzip.Text)) Then
                Return Lt("The office of deposit Zipcode must be numeric.")
            End If

            If chkSaveTransactionReport.Checked AndAlso txtTransactionReportFilename.Text = "" Then
                Return Lt("Transaction report is selected but not path is specified.")
            End If

            If cmbCustomerName.Text = "" Or cmbPafID.Text = "" Then
                Return Lt("A customer name and a valid PAF ID must be selected to run NCOA.")
            End If

            If chkApplyMatches.Checked = False AndAlso chkPurge.Checked = False Then
                ' The warning comes last, so it appears only when every other check on panel 2 has
                ' passed. Answering No returns the skip marker; answering Yes lets the panel be
                ' saved.
                If MsgBox(Lt("Without selecting to apply matches or purge nixies no NCOA changes will be applied to your address list during processing.") & Environment.NewLine & Lt("Continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Job Wizard")) = System.Windows.Forms.DialogResult.No Then
                    Return Lt("skip")
                End If
            End If

        ElseIf position = 3 Then

            ' Panel 3 needs only a non-blank filename, and only when export is checked.
            If chkExportNCOA.Checked Then
                If Trim(txtFilename.Text) = "" Then
                    Return Lt("A filename must be specified for export.")
                End If
            End If

        End If

        ' If to here we are good.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Either finishes the form or shows the panel for position. At LAST_POSITION it queues a
    ''' finish prompt when standalone, steps position back to the last real panel and closes.
    ''' Otherwise it hides all three frames and the Back button, sets the Next caption, then shows
    ''' one frame and fills its controls from the job's saved options.
    ''' </summary>
    Private Sub ShowScreen()
        Dim tempString As String

        If position = LAST_POSITION Then
            If Not runningAsPart Then
                Dim prompt As New FormPrompt
                prompt.PromptFor = FormPrompt.promptValue.Finish
                AddNextForm(prompt)
                MoveNextForm()
            End If
            ' This leaves position on the last panel that was shown, not past the end.
            position = position - 1
            Call Me.Close()

        Else
            Me.Width = 500

            ' Hide all frames so we can start with a blank sheet
            frameFieldSelect.Visible = False
            frameOptions.Visible = False
            frmExport.Visible = False

            ' If this is the last screen, tell the options to finish, and make a back button visible

            cmdBack.Visible = False

            ' Only when run as part does the panel before the end show Process, because Next on it
            ' finishes the form. Standalone, Next on that panel leads on to the finish prompt
            ' instead.
            If position = LAST_POSITION - 1 And runningAsPart Then
                cmdNext.Text = Lt("&Process")
            Else
                cmdNext.Text = Lt("&Next") & " >"
            End If

            Select Case position

                Case 1           ' Select the fields that contain the name
                    frameFieldSelect.Top = 0
                    frameFieldSelect.Left = 0
                    frameFieldSelect.Visible = True
                    'Populate the listboxes for name fields
                    cmbFirstName.Items.Clear()
                    ' Each name list is rebuilt from the preview columns on every visit to panel
                    ' 1. Earlier selections are therefore lost, and GuessNameFields picks again.
                    cmbFirstName.Items.AddRange(BuildFieldItemsList(CType(dbgPreview.DataSource, DataTable), True).ToArray)
                    cmbMiddleName.Items.Clear()
                    cmbMiddleName.Items.AddRange(BuildFieldItemsList(CType(dbgPreview.DataSource, DataTable), True).ToArray)
                    cmbLastName.Items.Clear()
                    cmbLastName.Items.AddRange(BuildFieldItemsList(CType(dbgPreview.DataSource, DataTable), True).ToArray)
                    cmbNameSuffix.Items.Clear()
                    cmbNameSuffix.Items.AddRange(BuildFieldItemsList(CType(dbgPreview.DataSource, DataTable), True).ToArray)
                    cmbCompanyName.Items.Clear()
                    cmbCompanyName.Items.AddRange(BuildFieldItemsList(CType(dbgPreview.DataSource, DataTable), True).ToArray)
                    Call GuessNameFields()

                    lstCombinedField.Items.Clear()
                    ' The combined-field list is built with the opposite flag to the name lists.
                    lstCombinedField.Items.AddRange(BuildFieldItemsList(CType(dbgPreview.DataSource, DataTable), False).ToArray)
                    ClearControls()
                    tempString = txtCombinedField.Text
                    txtCombinedField.Text = tempString
                    ' Make sure the back button is visible if we are not part of a job wizard flow
                    If Not globalRunningPart Then cmdBack.Visible = True

                    If optCombinedFields.Checked Then
                        ' The matching handler is called directly so the right controls and width
                        ' appear even when the option's checked state did not change and no event
                        ' fired.
                        OptCombinedFields_CheckedChanged(optCombinedFields, New System.EventArgs())
                    Else
                        OptSeperateFields_CheckedChanged(optSeperateFields, New System.EventArgs())
                    End If

                Case 2 'Get the rest of the NCOA options

                    cmdBack.Visible = True

                    With JobFlow(JobNumber)
                        frameOptions.Top = 0
                        frameOptions.Left = 0
                        frameOptions.Visible = True
                        cmbCustomerName.Items.Clear()
                        For Each c As JSONCustomer In Customer.GetAllCustomer
                            cmbCustomerName.Items.Add(c.customername)
                        Next
                        txtJobName.Text = .JOBNAME

                        With .moveUpdateOption
                            ' The customer is set before the PAF ID because selecting it fires
                            ' CmbCustomerName_SelectedIndexChanged. That handler fills the PAF ID
                            ' list in which the saved ID is then looked up.
                            cmbCustomerName.SelectedIndex = GetComboBoxIndex(cmbCustomerName, .NcoaUSCustomerName)
                            If cmbCustomerName.SelectedIndex <> -1 Then
                                cmbPafID.SelectedIndex = GetComboBoxIndex(cmbPafID, .NcoaUSPAFID)
                            End If
                            ' DoPageSetup sets NcoaDoNcoa to True, so these lines restore the
                            ' registry defaults or the values from an earlier pass through panel
                            ' 2.
                            If .NcoaDoNcoa Then
                                ' Retrieve the previous matching options first time if NCOA already run.
                                chkApplyMatches.Checked = .NcoaApplyMatches
                                chkPurge.Checked = .NcoaPurgeNixies
                                chkSaveTransactionReport.Checked = (.NcoaPrintTransactionReport <> 0)
                                txtTransactionReportFilename.Text = .NcoaPrintTransactionFilename
                            End If
                        End With

                        txtTransactionReportFilename.Enabled = chkSaveTransactionReport.Checked
                        cmdTransactionBrowse.Enabled = chkSaveTransactionReport.Checked

                        ' The checkbox reflects the stored setting, so it shows as checked only
                        ' when GetSSLSetting returns exactly ON.
                        chkSecure.Checked = (GetSSLSetting() = "ON")

                    End With


                Case 3              ' Get the NCOA export values
                    cmdBack.Visible = True

                    frmExport.Top = 0
                    frmExport.Left = 0
                    frmExport.Visible = True



                    ' Export controls are enabled from the export checkbox before values are
                    ' restored. The delimiter box is enabled again when the DBType selection
                    ' changes below.
                    EnableNcoaExport()

                    With JobFlow(JobNumber).moveUpdateOption
                        ' Any other stored code leaves the option buttons as they were.
                        Select Case .NcoaExportWhichExport
                            Case 0
                                optAll.Checked = True
                            Case 1
                                optNixies.Checked = True
                            Case 2
                                optMatches.Checked = True
                        End Select


                        ' Add DB Types
                        DBType.Items.Clear()

                        ' These exact strings are matched in CmdGetFilename_Click for the file
                        ' filter and in EnableNcoaExport for the delimiter, so any change to an
                        ' item needs the same change there.
                        DBType.Items.Add("Access 2000")
                        DBType.Items.Add("Access 97")
                        DBType.Items.Add("DBase III")
                        DBType.Items.Add("DBase IV")
                        DBType.Items.Add("DBase V")
                        DBType.Items.Add("Excel 97")
                        DBType.Items.Add("Excel 2007 (XLSX)")
                        DBType.Items.Add("Comma Delimited")
                        DBType.Items.Add("Tab Delimited")
                        DBType.Items.Add("Fixed Length")
                        DBType.Items.Add("Specify Delimiter")

                        ' Default this checkbox
                        If .NcoaExportType = "" Then
                            ' An empty export type marks a first visit, so all three value groups
                            ' start checked.
                            chkNCOA.Checked = True
                            chkOriginal.Checked = True
                            chkCorrect.Checked = True
                        Else
                            chkNCOA.Checked = .NcoaExportNCOAvalues
                            chkOriginal.Checked = .NcoaExportORIGvalues
                            chkCorrect.Checked = .NcoaExportCORRvalues
                        End If


                        txtFilename.Text = .NcoaExportFilename

                        ' Setting the index raises DBType_SelectedIndexChanged, which reruns
                        ' EnableNcoaExport for the restored type.
                        DBType.SelectedIndex = GetComboBoxIndex(DBType, .NcoaExportType)

                        chkHeaderRow.Checked = .NcoaExportHeaderRow
                        chkQuotes.Checked = .NcoaExportQuotes

                        txtDelimiter.Text = .NcoaExportDelimiter

                    End With


            End Select

        End If

    End Sub

    ''' <summary>
    ''' Every export control follows the export checkbox. The delimiter box and its label also need
    ''' the Specify Delimiter type.
    ''' </summary>
    Private Sub EnableNcoaExport()
        chkNCOA.Enabled = chkExportNCOA.Checked
        chkOriginal.Enabled = chkExportNCOA.Checked
        chkCorrect.Enabled = chkExportNCOA.Checked
        optAll.Enabled = chkExportNCOA.Checked
        optNixies.Enabled = chkExportNCOA.Checked
        optMatches.Enabled = chkExportNCOA.Checked
        chkHeaderRow.Enabled = chkExportNCOA.Checked
        chkQuotes.Enabled = chkExportNCOA.Checked
        txtDelimiter.Enabled = chkExportNCOA.Checked AndAlso DBType.Text = "Specify Delimiter"
        lblDelimiter.Enabled = chkExportNCOA.Checked AndAlso DBType.Text = "Specify Delimiter"
        DBType.Enabled = chkExportNCOA.Checked
        txtFilename.Enabled = chkExportNCOA.Checked
        cmdGetFilename.Enabled = chkExportNCOA.Checked
    End Sub

    ''' <summary>
    ''' Preselects name columns in the five lists. Input-file mappings for first and last name come
    ''' first, using the FNAM and LNAM aliases set by DoPageSetup. Two passes over the preview
    ''' columns then match letters that appear before NAME in each upper-cased name, filling each
    ''' role at most once. A final step clears any list that repeats another's column.
    ''' </summary>
    Private Sub GuessNameFields()
        Dim lastnamedone, firstnamedone, suffixdone, companyDone, MiddleNameDone As Boolean
        Dim position, lastnameFound As Integer
        Dim tempString As String
        Dim tempTable As DataTable

        tempTable = CType(dbgPreview.DataSource, DataTable)

        ' Check Input Files for this job and preselect columns if possible (includes mailtracker job)
        With JobFlow(JobNumber)
            ' Only the input file at FILES.INPUT_FILE is checked here, although DoPageSetup
            ' renames columns from every file.
            If Not String.IsNullOrWhiteSpace(.jfi(FILES.INPUT_FILE).fNameColumn) Then
                cmbFirstName.SelectedIndex = FindListIndex(cmbFirstName, "FNAM")
                firstnamedone = True
            End If
            If Not String.IsNullOrWhiteSpace(.jfi(FILES.INPUT_FILE).lNameColumn) Then
                cmbLastName.SelectedIndex = FindListIndex(cmbLastName, "LNAM")
                lastnamedone = True
            End If
        End With

        ' First pass: columns containing NAME and not starting with ORIG. The letter tests run in
        ' the order suffix, first, last, company, middle, and a column fills only the first open
        ' role it fits. Example: FIRSTNAME has F at 1, before NAME at 6, so it becomes the first
        ' name; LASTNAME has no F but has L at 1, so it becomes the last name.
        For position = 0 To tempTable.Columns.Count - 1
            tempString = UCase(tempTable.Columns(position).ColumnName)
            If InStr(tempString, Le("NAME")) Then
                If Not InStr(tempString, "ORIG") = 1 Then
                    lastnameFound = InStr(tempString, Le("NAME"))
                    ' InStr returns 0 when a letter is absent, so the trailing InStr test is what
                    ' requires the letter to exist; the less-than test alone would pass on 0.
                    If Not suffixdone AndAlso InStr(tempString, Le("SUF")) < lastnameFound AndAlso InStr(tempString, Le("SUF")) Then
                        cmbNameSuffix.SelectedIndex = FindListIndex(cmbNameSuffix, tempTable.Columns(position).ColumnName)
                        suffixdone = True
                    ElseIf Not firstnamedone AndAlso InStr(tempString, "F") < lastnameFound AndAlso InStr(tempString, "F") Then
                        cmbFirstName.SelectedIndex = FindListIndex(cmbFirstName, tempTable.Columns(position).ColumnName)
                        firstnamedone = True
                    ElseIf Not lastnamedone AndAlso InStr(tempString, "L") < lastnameFound AndAlso InStr(tempString, "L") Then
                        cmbLastName.SelectedIndex = FindListIndex(cmbLastName, tempTable.Columns(position).ColumnName)
                        lastnamedone = True
                    ElseIf Not companyDone AndAlso (InStr(tempString, "C") < lastnameFound AndAlso InStr(tempString, "C") Or InStr(tempString, "FIRM")) Then
                        cmbCompanyName.SelectedIndex = FindListIndex(cmbCompanyName, tempTable.Columns(position).ColumnName)
                        companyDone = True
                    ElseIf Not MiddleNameDone AndAlso InStr(tempString, "M") < lastnameFound AndAlso InStr(tempString, "M") Then
                        cmbMiddleName.SelectedIndex = FindListIndex(cmbMiddleName, tempTable.Columns(position).ColumnName)
                        MiddleNameDone = True
                    Else
                        'leave this column on the sideline
                    End If
                Else
                    'leave this column on the sideline
                End If
            Else
                'leave this column on the sideline
            End If
        Next position

        ' The second pass catches names under six characters that contain NAM, such as FNAM or
        ' LNAM, with the same role order. Example: LNAM has L at 1 before NAM at 2, so it fills
        ' the last name if that role is still open.
        For position = 0 To tempTable.Columns.Count - 1
            tempString = UCase(tempTable.Columns(position).ColumnName)
            If (InStr(tempString, Le("NAM")) And Len(tempString) < 6) And Not InStr(tempString, Le("ORIG")) = 1 Then
                lastnameFound = InStr(tempString, Le("NAM"))
                If Not suffixdone AndAlso (InStr(tempString, Le("SUF")) < lastnameFound And InStr(tempString, Le("SUF"))) Then
                    cmbNameSuffix.SelectedIndex = FindListIndex(cmbNameSuffix, tempTable.Columns(position).ColumnName)
                    suffixdone = True
                ElseIf Not firstnamedone AndAlso (InStr(tempString, "F") < lastnameFound And InStr(tempString, "F")) Then
                    cmbFirstName.SelectedIndex = FindListIndex(cmbFirstName, tempTable.Columns(position).ColumnName)
                    firstnamedone = True
                ElseIf Not lastnamedone AndAlso (InStr(tempString, "L") < lastnameFound And InStr(tempString, "L")) Then
                    cmbLastName.SelectedIndex = FindListIndex(cmbLastName, tempTable.Columns(position).ColumnName)
                    lastnamedone = True
                ElseIf Not companyDone AndAlso (InStr(tempString, "C") < lastnameFound And InStr(tempString, "C") Or InStr(tempString, Le("FIRM"))) Then
                    cmbCompanyName.SelectedIndex = FindListIndex(cmbCompanyName, tempTable.Columns(position).ColumnName)
                    companyDone = True
                ElseIf Not MiddleNameDone AndAlso (InStr(tempString, "M") < lastnameFound And InStr(tempString, "M")) Then
                    cmbMiddleName.SelectedIndex = FindListIndex(cmbMiddleName, tempTable.Columns(position).ColumnName)
                    MiddleNameDone = True
                Else
                    'leave this column on the sideline
                End If
            Else
                'Leave this column on the sideline
            End If

        Next position
        ' Clean-up of duplicates. Company yields to all the other lists, suffix yields to first,
        ' middle and last, middle yields to first and last, and first yields to last.
        If cmbCompanyName.Text = cmbFirstName.Text Or cmbCompanyName.Text = cmbLastName.Text Or cmbCompanyName.Text = cmbMiddleName.Text Or cmbCompanyName.Text = cmbNameSuffix.Text Then
            cmbCompanyName.SelectedIndex = -1
        End If
        If cmbNameSuffix.Text = cmbFirstName.Text Or cmbNameSuffix.Text = cmbLastName.Text Or cmbNameSuffix.Text = cmbMiddleName.Text Then
            cmbNameSuffix.SelectedIndex = -1
        End If
        If cmbMiddleName.Text = cmbFirstName.Text Or cmbMiddleName.Text = cmbLastName.Text Then
            cmbMiddleName.SelectedIndex = -1
        End If

        If cmbLastName.Text = cmbFirstName.Text Then
            cmbFirstName.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Case-insensitive search of the items' text. It returns -1 when the item is absent, and
    ''' assigning -1 to SelectedIndex clears the selection.
    ''' </summary>
    Private Function FindListIndex(ByRef cmb As ComboBox, ByVal itemValue As String) As Integer
        For i As Integer = 0 To cmb.Items.Count - 1
            If cmb.Items.Item(i).ToString.ToUpper = itemValue.ToUpper Then
                Return i
            End If
        Next
        ' Needed item not found
        Return -1
    End Function

    ''' <summary>
    ''' The report filename is chosen with a PDF filter, and cancelling keeps the current text.
    ''' </summary>
    Private Sub CmdTransactionBrowse_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdTransactionBrowse.Click
        ' This function will fill the filename text box with
        ' the name of the report file which is desired.
        Using myCD As New SaveFileDialog()
            myCD.InitialDirectory = GetUserOutputPath()
            myCD.Title = Lt("Save As..")
            myCD.Filter = Lt("Adobe Acrobat File (*.pdf)|*.pdf")
            With myCD
                If System.Windows.Forms.DialogResult.Cancel <> myCD.ShowDialog(Me) Then
                    txtTransactionReportFilename.Text = myCD.FileName
                End If
            End With

        End Using

    End Sub

    Private Sub DBType_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles DBType.SelectedIndexChanged
        ' Enable the delimiter only if a specified delimiter is chosen as DBType
        EnableNcoaExport()
    End Sub


    ''' <summary>
    ''' Each selection change toggles the selected field in the combined text.
    ''' </summary>
    Private Sub LstCombinedField_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles lstCombinedField.SelectedIndexChanged
        ' Allow to add to combination of names
        If lstCombinedField.SelectedItems.Count > 0 Then
            Call AddToNames(lstCombinedField.SelectedItem.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Toggles one field in the space-separated bracket list in txtCombinedField: removes it when
    ''' present, otherwise appends it. Example: toggling B in "[A] [B]" gives "[A]", and toggling C
    ''' gives "[A] [B] [C]".
    ''' </summary>
    Private Sub AddToNames(ByVal fieldname As String)
        ' First see if it is in the text box values by running through list.  If it is
        ' remove it else add it
        Dim theBracketedField As String
        Dim bracketIndex As Integer
        Dim deletedSpecifiedField As Boolean
        Dim namepart As String

        namepart = txtCombinedField.Text
        deletedSpecifiedField = False
        If String.IsNullOrWhiteSpace(namepart) Then
            ' An empty box simply receives the first bracketed field.
            txtCombinedField.Text = "[" & fieldname & "]"
            Exit Sub
        End If
        Do While Len(namepart) > 0
            ' Each step takes the text up to the next closing bracket as one entry, and the Else
            ' branch trims that entry off namepart.
            bracketIndex = InStr(namepart, "]")

            theBracketedField = Mid(namepart, 1, bracketIndex)

            If theBracketedField = "[" & fieldname & "]" Then
                bracketIndex = InStr(txtCombinedField.Text, "[" & fieldname & "]")
                ' Removal drops the field plus the character after it (its length plus 3: two
                ' brackets and one separator). Trim and the double-space replace tidy the ends.
                ' Example: removing B from "[A] [B] [C]" keeps the first four characters plus
                ' everything from position 9, giving "[A] [C]".
                txtCombinedField.Text = Mid(txtCombinedField.Text, 1, bracketIndex - 1) & Mid(txtCombinedField.Text, bracketIndex + Len(fieldname) + 3)
                txtCombinedField.Text = Trim(Replace(txtCombinedField.Text, Space(2), Space(1)))
                deletedSpecifiedField = True
                Exit Do
            Else
                namepart = Trim(Mid(namepart, bracketIndex + 1))
            End If
        Loop

        If Not deletedSpecifiedField Then
            ' A field not found is appended after a space.
            txtCombinedField.Text = txtCombinedField.Text & " [" & fieldname & "]"
        End If
    End Sub

    ''' <summary>
    ''' Only the button being checked acts, because CheckedChanged fires for both radio buttons. The
    ''' combined view widens the form to 800.
    ''' </summary>
    Private Sub OptCombinedFields_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optCombinedFields.CheckedChanged
        If Not CType(eventSender, RadioButton).Checked Then Exit Sub

        Call ClearControls()
        txtCombinedField.Visible = True
        Me.Width = 800
    End Sub

    ''' <summary>
    ''' Only the button being checked acts. The separate view shows all five lists and labels and
    ''' sets the width back to 500.
    ''' </summary>
    Private Sub OptSeperateFields_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optSeperateFields.CheckedChanged
        If Not CType(eventSender, RadioButton).Checked Then Exit Sub

        Call ClearControls()
        cmbFirstName.Visible = True
        cmbMiddleName.Visible = True
        cmbLastName.Visible = True
        cmbNameSuffix.Visible = True
        cmbCompanyName.Visible = True
        lblFirstName.Visible = True
        lblMiddleName.Visible = True
        lblLastName.Visible = True
        lblNameSuffix.Visible = True
        lblCompanyName.Visible = True
        Me.Width = 500
    End Sub

    ''' <summary>
    ''' Both option handlers call this first, so only the controls they then show stay visible.
    ''' </summary>
    Private Sub ClearControls()
        ' Hide all controls to start with a blank sheet.
        txtCombinedField.Visible = False
        cmbFirstName.Visible = False
        cmbMiddleName.Visible = False
        cmbLastName.Visible = False
        cmbNameSuffix.Visible = False
        cmbCompanyName.Visible = False
        lblFirstName.Visible = False
        lblMiddleName.Visible = False
        lblLastName.Visible = False
        lblNameSuffix.Visible = False
        lblCompanyName.Visible = False
    End Sub

    ''' <summary>
    ''' Enter looks up city and state for the typed ZIP. Any other key clears both, so they cannot
    ''' stay paired with a ZIP that has since changed.
    ''' </summary>
    Private Sub TxtODzip_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles txtODzip.KeyUp
        If eventArgs.KeyCode = Keys.Enter Then
            FindCityState(txtODzip.Text, txtODCity, txtODState)
        Else
            txtODCity.Text = String.Empty
            txtODState.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box also runs the lookup, so tabbing away fills city and state without pressing
    ''' Enter.
    ''' </summary>
    Private Sub TxtODzip_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtODzip.Leave
        FindCityState(txtODzip.Text, txtODCity, txtODState)
    End Sub

End Class
