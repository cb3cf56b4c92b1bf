' Runs one job from each main-window menu group by clicking its item through MenuJob's Click, then
' reads the job's result back from the work file, an exported file or ImpFile's shared state.
' While a click runs, the inherited timer fills each file dialog with the next path queued in
' Paths, presses a message box's default button unless the test's Script answers it, and hands any
' other modal form to Script. Most tests build their work file with OpenJob from SQL statements,
' often the AddList schema with rows from Person; two start from ImportJob's csv import instead.
' MenuJob's Dispose resets the ImpFile state a test leaves behind.
Imports System.IO
Imports System.Windows.Forms
Imports iAddress
Imports Xunit

''' <summary>
''' One job of each menu group, started by a click on its item of the main window, with the job's
''' result read back: the job saved and opened again, an older job file brought up to date, the exported list, the undone correction, the stored NCOAlink report, the
''' exported labels database, the pallet labels and the manifest PDFs, the help menu's items; and
''' the address-mapping screen's sample grid.
''' </summary>
Public Class MenuTests
    Inherits MenuJob

    ''' <summary>
    ''' Person writes every row's street and postal code into both the current and the ORIG columns,
    ''' so a test can give a row a current postal code that differs from its original one.
    ''' </summary>
    Private Const AddList As String = "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [LISTORDER] integer, [NAME1] varchar(60), [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), " &
                                      "[ORIGADD] varchar(60), [ORIGADD2] varchar(60), [ORIGCITY] varchar(60), [ORIGPROV] varchar(2), [ORIGPC] varchar(7), [COUNTRY] varchar(2), [Valid] varchar(1), [iAddStatus] varchar(10), [Correct] varchar(40), [Correct_Text] varchar(255))"

    ''' <summary>
    ''' Builds one INSERT into addlist for an Ottawa, Ontario address with an empty second line; for
    ''' example, Person("ANN LEE", "150 MAIN ST", "K1A 0B1", "", "C") gives a corrected row whose
    ''' original postal code was empty.
    ''' </summary>
    Private Shared Function Person(name As String, street As String, pc As String, origPc As String, valid As String) As String
        ' The values go into the SQL text as written, so none of them may hold a single quote.
        Return "INSERT INTO addlist ([NAME1], [ADD], [ADD2], [CITY], [PROV], [PC], [ORIGADD], [ORIGADD2], [ORIGCITY], [ORIGPROV], [ORIGPC], [Valid]) VALUES ('" &
               name & "', '" & street & "', '', 'OTTAWA', 'ON', '" & pc & "', '" & street & "', '', 'OTTAWA', 'ON', '" & origPc & "', '" & valid & "')"
    End Function

    <Fact>
    Public Sub FileSaveJobThenOpenJobBringsBackItsRowsAndName()
        ' Two rows from the csv import, so the job that is saved and opened again holds real rows
        ' in import order.
        ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1", "Bob Ray,12 King St,Halifax,NS,B3H 1A1")
        ' Load_Job checks the subscription of a CA, US or international job (refused here); a job of
        ' no country, as a new job starts, is opened without it.
        ImpFile.currentCountryMode = String.Empty
        Dim main As FormMainMenu2 = GetFormMainMenu()
        Dim saved As String = Path.Combine(Root, "saved.pjf64")
        Dim work As String = ImpFile.WorkName
        ' Set before the save so that its keys carry a value that the read-back below can find in
        ' the saved file.
        ImpFile.inputFileOptions(0).fixedLengthSchema = "[list.csv]"
        ' The save dialog, then the open dialog (after "abandon your open job?" is answered Yes).
        Paths.Enqueue(saved)
        ' Answer calls Dequeue once for each visible file dialog, so exactly one path must be
        ' queued for each dialog that a click opens.
        Click(main.mnuSaveJob)
        ' A job file without JobTable is loaded from the keys that the save writes beside it.
        Dim keys As New InputFileOptions
        ' Reads the keys of input file 1 straight from the saved file, proving that the save wrote
        ' them there.
        Using db As New DBOLE(saved, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
            LoadInputFileOptions(db, 1, keys)
        End Using
        Assert.Equal("[list.csv]", keys.fixedLengthSchema)
        ' No Script is set, so the timer presses the abandon prompt's accept button and then fills
        ' the open dialog with this second queued path.
        Paths.Enqueue(saved)
        Click(main.mnuOpenJob)

        Assert.True(ImpFile.jobLoaded)
        Assert.Equal("menujob", ImpFile.JOBNAME)
        ' The opened job runs from a work file other than the one the import made.
        Assert.NotEqual(work, ImpFile.WorkName)
        Assert.Equal(2, ImpFile.recordcount)
        Assert.Equal({"Ann Lee", "Bob Ray"}, Rows("SELECT NAME1 FROM addlist ORDER BY iAddressID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        ' Exactly one recorded message may start with the abandon prompt's text.
        Assert.Single(Messages, Function(m) m.StartsWith("Do you want to abandon your open job?"))
    End Sub

    <Fact>
    Public Sub FileOpenJobBringsAnOlderJobFileUpToTheCurrentVersion()
        ' The job is saved first, so the file edited below holds every current table and column
        ' before they are dropped.
        ImportJob("Ann Lee,150 Main St,Ottawa,ON,K1A 0B1")
        ImpFile.currentCountryMode = String.Empty
        Dim main As FormMainMenu2 = GetFormMainMenu()
        Dim saved As String = Path.Combine(Root, "saved.pjf64")
        Paths.Enqueue(saved)
        Click(main.mnuSaveJob)
        ' The job file as a version before 1 saved it: no VERSION table, no Status or Comment column.
        Using db As New DBOLE(saved, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
            ' These drops run on the saved file itself, so the open finds the old layout and must
            ' rebuild it.
            db.Execute("DROP TABLE [VERSION]")
            db.Execute("ALTER TABLE [addlist] DROP COLUMN [Status]")
            db.Execute("ALTER TABLE [addlist] DROP COLUMN [Comment]")
        End Using
        Paths.Enqueue(saved)
        Click(main.mnuOpenJob)

        Assert.True(ImpFile.jobLoaded)
        Dim columns As DataColumnCollection = Rows("SELECT * FROM addlist").Columns
        ' The recorded messages become the failure text, so an error shown in a message box during
        ' the upgrade is visible when the check fails.
        Assert.True(columns.Contains("Status") AndAlso columns.Contains("Comment"), String.Join(" | ", Messages))
        ' After the upgrade, the VERSION table exists again and holds 10.
        Assert.Equal("10", Rows("SELECT version FROM [VERSION]").Rows(0)(0).ToString())
    End Sub

    <Fact>
    Public Sub FileCreateJobFromADosListKeepsItsAccentedNames()
        ' A dBase III list as DOS programs wrote it, in code page 437 (é is &H82, ü &H81): one record.
        Dim list As String = Path.Combine(Root, "dos.dbf")
        ' Five character fields whose widths total 20 + 20 + 15 + 2 + 7 = 64.
        Dim columns = {"NAME", "ADDRESS", "CITY", "PROV", "POSTAL"}
        Dim widths = {20, 20, 15, 2, 7}
        Using w As New BinaryWriter(File.Create(list))
            w.Write(New Byte() {3, 126, 1, 1, 1, 0, 0, 0})
            ' Header length: the 32-byte header, one 32-byte descriptor per field and the one byte
            ' that ends them, 33 + 32 × 5 = 193.
            w.Write(CShort(33 + 32 * columns.Length))
            ' Record length: the field widths plus the record's leading byte, 1 + 64 = 65.
            w.Write(CShort(1 + widths.Sum()))
            ' Twenty zero bytes complete the header's 32 bytes: 8 + 2 + 2 + 20.
            w.Write(New Byte(19) {})
            For i As Integer = 0 To columns.Length - 1
                ' Each descriptor is 32 bytes, with the ASCII name from its start, the type
                ' character C at offset 11 and the width at offset 16.
                Dim field(31) As Byte
                Text.Encoding.ASCII.GetBytes(columns(i)).CopyTo(field, 0)
                field(11) = AscW("C"c)
                field(16) = CByte(widths(i))
                w.Write(field)
            Next
            ' The first byte is the one counted in the header length, and the second is the
            ' leading byte counted in the record length.
            w.Write(New Byte() {&HD, 32})
            Dim values = {"José Müller", "150 MAIN ST", "OTTAWA", "ON", "K1A 0B1"}
            For i As Integer = 0 To columns.Length - 1
                ' Each value is padded to its field width and encoded in code page 437, so the
                ' accented letters are stored as single DOS bytes that only a 437 reading turns
                ' back into the name.
                w.Write(Text.Encoding.GetEncoding(437).GetBytes(values(i).PadRight(widths(i))))
            Next
        End Using
        ' The mapping screen: the character set "DOS" chosen (its sample grid read again), then OK.
        ' Only once the screen has loaded (its template list filled): the subscription checks of its
        ' Load let the timer in, and Load ends by choosing "Windows".
        Dim preview As String = Nothing
        ' Acts only after the mapping form is enabled and its template list is filled; once
        ' preview is set, later ticks leave the form alone.
        Script = Function(f)
                     Dim mapping = TryCast(f, FormSelectAddress2)
                     If mapping Is Nothing OrElse Not mapping.Enabled OrElse mapping.cmbTemplates.Items.Count = 0 OrElse preview IsNot Nothing Then Return False
                     ' Choosing DOS reads the sample again, and the grid's second column, joined
                     ' with bars, becomes the preview that must show the decoded name.
                     mapping.optDos.Checked = True
                     preview = String.Join("|", mapping.dgvFields.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
                     ' Country and job name are set before OK, so the new job is made as a
                     ' Canadian job named dosjob.
                     mapping.optCA.Checked = True
                     mapping.txtJobName.Text = "dosjob"
                     ' Posted, so OK runs after this tick returns and the timer can answer any
                     ' dialog that OK opens.
                     mapping.BeginInvoke(New Action(AddressOf mapping.OK.PerformClick))
                     Return True
                 End Function
        ' Answers the create-job file dialog with the dbf written above.
        Paths.Enqueue(list)
        Click(GetFormMainMenu().mnuCreateJob)

        Assert.Contains("José Müller", preview)
        ' The imported row keeps the name as the DOS reading decoded it, not as Windows bytes.
        Assert.Equal("José Müller", Rows("SELECT NAME1 FROM addlist").Rows(0)(0))
    End Sub

    ''' <summary>The character set chosen, Windows (code page 1252) or DOS (437), is the file's.</summary>
    <Theory>
    <InlineData(False, 1252)>
    <InlineData(True, 437)>
    Public Sub FileExportDatabaseWritesTheListAsCsv(dos As Boolean, codePage As Integer)
        ' René carries an accent, so the check passes only if the export wrote é in the chosen
        ' code page.
        Dim main = OpenJob("CA_DB", AddList, Person("René LEE", "150 MAIN ST", "K1A 0B1", "K1A 0B1", "V"), Person("BOB RAY", "12 KING ST", "K1P 1J9", "K1P 1J9", "V"))
        Dim csv As String = Path.Combine(Root, "list.csv")
        Paths.Enqueue(csv)
        Dim started As Boolean = False
        ' The first pass sets the type and character set and starts the export; later passes close
        ' the form once the csv exists or a message box has been recorded, so a failed export
        ' still ends the modal loop.
        Script = Function(f)
                     Dim export = TryCast(f, FormExportDatabase2)
                     If export Is Nothing Then Return False
                     If Not started Then
                         started = True
                         export.DBType.Text = "Comma Delimited"
                         DirectCast(If(dos, export.optDos, export.optWindows), RadioButton).Checked = True
                         ' Posted, so that the timer goes on answering the dialogs that the export opens.
                         export.BeginInvoke(New Action(AddressOf export.cmdExport.PerformClick))
                     ElseIf File.Exists(csv) OrElse Messages.Count > 0 Then
                         export.Close()
                     End If
                     Return True
                 End Function
        Click(main.mnuExportDatabase)

        ' Decodes the file with the code page under test: 1252 for Windows, 437 for DOS.
        Dim text As String = System.Text.Encoding.GetEncoding(codePage).GetString(File.ReadAllBytes(csv))
        Assert.Contains("René LEE", text)
        Assert.Contains("150 MAIN ST", text)
        Assert.Contains("12 KING ST", text)
    End Sub

    <Fact>
    Public Sub AddressManagementUndoCorrectionPutsTheInputBack()
        ' Ann's row is corrected (Valid C) with an empty original postal code; Bob's row is valid,
        ' with the same current and original postal code.
        Dim main = OpenJob("CA_DB", AddList, Person("ANN LEE", "150 MAIN ST", "K1A 0B1", "", "C"), Person("BOB RAY", "12 KING ST", "K1P 1J9", "K1P 1J9", "V"))
        Click(main.mnuAddMgtUnCorrect)

        Dim r As DataTable = Rows("SELECT [PC], [Valid] FROM addlist ORDER BY [iAddressID]")
        ' The undone row takes back its empty original postal code, and every row, including the
        ' one that was never corrected, ends with Valid U.
        Assert.Equal("", r.Rows(0)("PC").ToString())
        Assert.All(r.Rows.Cast(Of DataRow), Sub(row) Assert.Equal("U", row("Valid").ToString()))
    End Sub

    <Fact>
    Public Sub MoveUpdateReportShowsTheStoredNcoaLinkReport()
        ' A US job holding two stored HTML reports keyed by name; the Footnote item must pick its
        ' own row.
        Dim main = OpenJob("US_DB", AddList, "CREATE TABLE NCOAReports ([ReportName] varchar(40), [ReportData] text)",
                           "INSERT INTO NCOAReports VALUES ('Footnote', '<html><body>FOOTNOTE 01 MOVE</body></html>')",
                           "INSERT INTO NCOAReports VALUES ('Summary by Key', '<html><body>SUMMARY</body></html>')")
        Click(main.mnuMoveUpdateReportsFootnote)

        ' The report is written as Footnote.html in the work path, and its text must carry the
        ' stored row's body.
        Assert.Contains("FOOTNOTE 01 MOVE", File.ReadAllText(GetWorkPath("Footnote.html")))
    End Sub

    <Fact>
    Public Sub PresortExportLabelsWritesTheSortsContainersToADatabase()
        ' BAG carries CONTAINTMP, a column that must not reach the exported database; PALLET
        ' exists but is empty.
        Dim main = OpenJob("CA_DB", AddList,
                           "CREATE TABLE BAG ([BagNum] integer, [Dest] varchar(40), [CONTAINTMP] varchar(10))",
                           "INSERT INTO BAG VALUES (1, 'OTTAWA ON K1A', 'x')",
                           "CREATE TABLE BUNDLE ([BundleNum] integer, [BagNum] integer, [UNIQUE_BUNDLE] integer)",
                           "INSERT INTO BUNDLE VALUES (1, 1, 1)",
                           "CREATE TABLE PALLET ([PalletNum] integer, [MONOPALTMP] varchar(10))")
        Dim labels As String = Path.Combine(Root, "labels.mdb")
        Paths.Enqueue(labels)
        Click(main.mnuExportLabelsToDatabase)

        ' Reads from the exported labels file rather than the work file, through Rows' optional
        ' file argument.
        Dim bag As DataTable = Rows("SELECT * FROM BAG", labels)
        Assert.Equal("OTTAWA ON K1A", bag.Rows(0)("Dest").ToString())
        Assert.False(bag.Columns.Contains("CONTAINTMP"))
        Assert.Equal(1, Rows("SELECT * FROM BUNDLE", labels).Rows.Count)
    End Sub

    <Fact>
    Public Sub LabelsPalletLabelsArePrintedToTheChosenPdf()
        ' The work file holds just these tables, so the labels run for one pallet with empty tray
        ' and bundle tables.
        Dim main = OpenJob("US_DB", AddList,
                           "CREATE TABLE Job_Sort_Details (MailClass TEXT, Presort_Automation TEXT, OriginCity TEXT, OriginState TEXT)",
                           "INSERT INTO Job_Sort_Details VALUES ('100', 'AUTOMATION', 'DENVER', 'CO')",
                           "CREATE TABLE Pallet (Pallet_ID INTEGER, Pallet_line1 TEXT, Pallet_line2 TEXT, Pallet_Level TEXT, Pallet_Dest TEXT, PRESORT_PIECES INTEGER, Barcode TEXT, sortNumber INTEGER)",
                           "INSERT INTO Pallet VALUES (1, 'NDC DENVER CO 80266 X', 'FCM LTR MACH', 'NDC', 'NDC', 240, '', 1)",
                           "CREATE TABLE TRAY (Pallet_ID INTEGER, TRAY_NUM INTEGER, Order_Report INTEGER, CONTAINER_TYPE TEXT, TRAY_LINE1 TEXT, CIN_Verbiage TEXT, PRESORT_PIECES INTEGER, BUNDLES_PER_TRAY INTEGER, PKG_DEST TEXT, Automation_or_Presort TEXT, Barcode TEXT)",
                           "CREATE TABLE BUNDLE (Pallet_ID INTEGER, TRAY_NUM INTEGER, BundleNum INTEGER)",
                           "CREATE TABLE SubSortDetails (sortNumber INTEGER, EntryLevel TEXT, EntryZip TEXT, EntryFacility TEXT)",
                           "INSERT INTO SubSortDetails VALUES (1, 'NONE', '', '')")
        Dim pdf As String = Path.Combine(Root, "pallets.pdf")
        Paths.Enqueue(pdf)
        Click(main.mnuPalletStandard)

        Assert.True(File.Exists(pdf), String.Join(" | ", Messages))
        ' The %PDF opening shows that a PDF was written, not just any file.
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ReportsManifestAndQualificationArePdfsOfTheirTables()
        Dim main = OpenJob("US_DB", AddList,
                           "CREATE TABLE Manifest_Report_Table ([data] text, [PortraitOrLandscape] integer)",
                           "INSERT INTO Manifest_Report_Table VALUES ('MANIFEST PAGE 1', 1)",
                           "CREATE TABLE Qualification_Report_Table ([data] text, [PortraitOrLandscape] integer)",
                           "INSERT INTO Qualification_Report_Table VALUES ('QUALIFICATION PAGE 1', 2)")
        ' Each report is expected as exactly one new entry in FilesToBeDeleted, and its last entry
        ' is read as that PDF.
        For Each item As ToolStripMenuItem In {main.mnuPresortUSManifestReport, main.mnuPresortReportsQualification}
            Dim before As Integer = FilesToBeDeleted.Count
            Click(item)
            Assert.Equal(before + 1, FilesToBeDeleted.Count)
            Assert.StartsWith("%PDF", File.ReadAllText(FilesToBeDeleted(FilesToBeDeleted.Count - 1)))
        Next
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub HelpMenuOffersTheHelpContentsInEnglish()
        Dim main = OpenJob("CA_DB", AddList)
        ' Disabled first, so the check sees the Help menu's click enable the contents item again.
        main.mnuHelpContent.Enabled = False
        Click(main.mnuHelp)
        Assert.True(main.mnuHelpContent.Enabled)
    End Sub

    <Fact>
    Public Sub MappingScreenGridScrollsThroughTheSampleRecords()
        Dim rowsSql As New List(Of String) From {AddList}
        ' Twelve sample rows, PERSON 1 to PERSON 12, in ID order.
        For i As Integer = 1 To 12
            rowsSql.Add(Person("PERSON " & i, i & " MAIN ST", "K1A 0B1", "K1A 0B1", "U"))
        Next
        OpenJob("CA_DB", rowsSql.ToArray)
        ' OpenJob leaves recordcount unset, so the count of rows inserted is given by hand.
        ImpFile.recordcount = 12
        Using mapping As New FormSelectAddress2
            Assert.True(mapping.SetRecordSet(ImpFile.rsADO, ImpFile.inputFileOptions(0)))
            ' Finds the grid row whose first cell names NAME1; its second cell shows that field in
            ' the sample record now in view.
            Dim nameRow As Integer = Enumerable.Range(0, mapping.dgvFields.RowCount).First(Function(r) CStr(mapping.dgvFields.Rows(r).Cells(0).Value) = "NAME1")
            Assert.Equal("PERSON 1", mapping.dgvFields.Rows(nameRow).Cells(1).Value)
            ' The scroll value is zero-based, so 3 brings the fourth record, PERSON 4, into view.
            mapping.hscGrid.Value = 3
            Assert.Equal("PERSON 4", mapping.dgvFields.Rows(nameRow).Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub PresortMailDatShowsTheChosenSavedSegmentsPallets()
        Dim main = OpenJob("US_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [ZIP] varchar(10))",
                           "CREATE TABLE PALLET ([Pallet_ID] integer, [Pallet_Level] varchar(10), [Pallet_Dest] varchar(20), [PRESORT_PIECES] integer)",
                           "INSERT INTO PALLET VALUES (1, 'ADC', 'ADC DALLAS', 150)",
                           "INSERT INTO PALLET VALUES (2, 'MXD', 'NDC DALLAS', 90)")
        ' The job's segments as saved before: segment 1 holds pallet 1, segment 2 pallet 2.
        ImpFile.soptions = New USSortOptions
        ImpFile.mdo = New EFileOptions
        ' Segment id i holds pallet i, so selecting list index 1 must show only pallet 2.
        For id As Integer = 1 To 2
            Dim seg As New EFileOptions.Segment(id)
            seg.PalletList.Add(id)
            ImpFile.mdo.SegmentList.Add(seg)
        Next
        Dim shown As String = Nothing
        Script = Function(f)
                     Dim maildat = TryCast(f, FormMailDatOutput)
                     If maildat Is Nothing Then Return False
                     ' An exception while selecting is stored by type name, so the check reports
                     ' it instead of the failure escaping the timer's tick.
                     Try
                         maildat.lstSegments.SelectedIndex = 1
                         shown = String.Join(" ; ", maildat.chkLstPallets.Items.Cast(Of Object))
                     Catch ex As Exception
                         shown = ex.GetType.Name
                     End Try
                     ' Closing ends the modal dialog, so the click can return.
                     maildat.Close()
                     Return True
                 End Function
        Click(main.mnuPresortElectronicfilesMaildat)
        ' Pallet 2's item text: destination, level and piece count, as "NDC DALLAS - MXD (90)".
        Assert.Equal("NDC DALLAS - MXD (90)", shown)
    End Sub

    ''' <summary>
    ''' Deflagging the kept rows of two duplicate groups whose rows take turns by ID leaves one
    ''' keeper in each group.
    ''' </summary>
    <Fact>
    Public Sub ViewDatabaseDeflagLeavesOneKeeperInEachDuplicateGroup()
        Dim statements As New List(Of String) From {"CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [LISTORDER] integer, [NAME1] varchar(60), [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), [BAGBUN] varchar(20), [DMC] varchar(20), [Valid] varchar(1), [Dupes] integer, [IsDupe] integer, [IsCommon] integer, [MergeFile] integer)"}
        ' Rows 1 to 6 in groups 1 2 1 2 1 2; rows 1 and 2 are the keepers.
        For i As Integer = 1 To 6
            ' For i from 1 to 6, Dupes is 2 - i Mod 2, giving 1, 2, 1, 2, 1, 2, and IsDupe is 0
            ' for rows 1 and 2 and -1 for the rest.
            statements.Add("INSERT INTO addlist ([NAME1], [Dupes], [IsDupe], [IsCommon], [MergeFile]) VALUES ('N" & i & "', " & (2 - i Mod 2) & ", " & If(i <= 2, 0, -1) & ", 0, 1)")
        Next
        Dim main = OpenJob("CA_DB", statements.ToArray())
        Dim clicked As Boolean = False
        Script = Function(f)
                     Dim view = TryCast(f, FormViewDatabase2)
                     ' Later ticks still return True for this form, so they do nothing more after
                     ' the first pass.
                     If view Is Nothing OrElse clicked Then Return view IsNot Nothing
                     clicked = True
                     view.optDuplicates.Checked = True
                     For Each row As DataGridViewRow In view.grdDataGrid.Rows
                         ' Selects the two keepers, IDs 1 and 2, before the deflag.
                         row.Selected = CInt(row.Cells("ID").Value) <= 2
                     Next
                     ' Deflag and Close both run within this tick, so the file is changed before
                     ' the assertion reads it.
                     view.cmdDeflag.PerformClick()
                     view.Close()
                     Return True
                 End Function
        Click(main.mnuViewDatabase)

        ' One keeper (IsDupe 0) in group 1 and one in group 2.
        Assert.Equal({"1", "2"}, Rows("SELECT Dupes FROM addlist WHERE Dupes <> 0 AND IsDupe = 0 ORDER BY Dupes").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    ''' <summary>Deflagging the last duplicate group leaves the view empty and ready again.</summary>
    <Fact>
    Public Sub ViewDatabaseDeflagOfTheLastDuplicateGroupLeavesAnEmptyView()
        ' One duplicate group of two rows: N1 the keeper and N2 flagged.
        Dim main = OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [LISTORDER] integer, [NAME1] varchar(60), [ADD] varchar(60), [ADD2] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), [BAGBUN] varchar(20), [DMC] varchar(20), [Valid] varchar(1), [Dupes] integer, [IsDupe] integer, [IsCommon] integer, [MergeFile] integer)",
                           "INSERT INTO addlist ([NAME1], [Dupes], [IsDupe], [IsCommon], [MergeFile]) VALUES ('N1', 1, 0, 0, 1)",
                           "INSERT INTO addlist ([NAME1], [Dupes], [IsDupe], [IsCommon], [MergeFile]) VALUES ('N2', 1, -1, 0, 1)")
        Dim thrown As Exception = Nothing
        Dim cursor As Cursor = Nothing
        Script = Function(f)
                     Dim view = TryCast(f, FormViewDatabase2)
                     ' The cursor stays Nothing until the first pass ends, so it also marks that
                     ' pass as done.
                     If view Is Nothing OrElse cursor IsNot Nothing Then Return view IsNot Nothing
                     view.optDuplicates.Checked = True
                     view.grdDataGrid.SelectAll()
                     ' A failure in the deflag is kept for the assertion rather than thrown from
                     ' the timer's tick.
                     Try
                         view.cmdDeflag.PerformClick()
                     Catch ex As Exception
                         thrown = ex
                     End Try
                     ' Read after the deflag, the form's cursor must be back to the default one.
                     cursor = view.Cursor
                     view.Close()
                     Return True
                 End Function
        Click(main.mnuViewDatabase)

        Assert.Null(thrown)
        Assert.Equal(Cursors.Default, cursor)
    End Sub

    ''' <summary>Pallets split off to a new Mail.dat segment stay in their segment when the dialog is cancelled.</summary>
    <Fact>
    Public Sub MaildatSplitThenCancelKeepsTheSegmentsPallets()
        Dim main = OpenJob("US_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY)", "CREATE TABLE PALLET ([Pallet_ID] integer, [Pallet_Level] varchar(10), [Pallet_Dest] varchar(60), [PRESORT_PIECES] integer)",
                           "INSERT INTO PALLET VALUES (1, 'SCF', 'ALBANY NY', 100)", "INSERT INTO PALLET VALUES (2, 'ADC', 'BUFFALO NY', 50)")
        ' The test keeps this segment so it can check its pallet list after the dialog closes.
        Dim segment As New EFileOptions.Segment(1)
        segment.PalletList.AddRange({1, 2})
        ImpFile.mdo.SegmentList.Add(segment)
        Dim done As Boolean = False
        Script = Function(f)
                     Dim maildat = TryCast(f, FormMailDatOutput)
                     If maildat Is Nothing OrElse done Then Return maildat IsNot Nothing
                     done = True
                     maildat.lstSegments.SelectedIndex = 0
                     ' Checks the first pallet so that Split moves it to a new segment before
                     ' Cancel.
                     maildat.chkLstPallets.SetItemChecked(0, True)
                     maildat.cmdSplit.PerformClick()
                     maildat.cmdCancel.PerformClick()
                     Return True
                 End Function
        Click(main.mnuPresortElectronicfilesMaildat)

        ' Both pallets must still be in the segment, in their order 1, 2.
        Assert.Equal({1, 2}, segment.PalletList)
    End Sub

    ''' <summary>
    ''' A PCT estimate converted to a mailing list whose new job is not made (its field mapping is
    ''' cancelled) closes the PCT window without an error.
    ''' </summary>
    <Fact>
    Public Sub PctConvertToListWithoutANewJobClosesCleanly()
        ' PCT_TEMP holds the one estimated row that the conversion turns into a list.
        Dim main = OpenJob("CA_DB", "CREATE TABLE addlist ([iAddressID] AUTOINCREMENT PRIMARY KEY, [NAME1] varchar(60))",
                           "CREATE TABLE PCT_TEMP ([ID] AUTOINCREMENT PRIMARY KEY, [NAME1] varchar(60), [ADD] varchar(60), [CITY] varchar(60), [PROV] varchar(2), [PC] varchar(7), [demographicOrder] integer)",
                           "INSERT INTO PCT_TEMP ([NAME1], [ADD], [CITY], [PROV], [PC]) VALUES ('ANN LEE', '1 MAIN ST', 'OTTAWA', 'ON', 'K1A 0B1')")
        Dim clicked As Boolean = False
        Script = Function(f)
                     Dim pct = TryCast(f, FormPCT2)
                     ' The mapping screen that the conversion opens is closed at once, so the
                     ' field mapping is cancelled and no new job is made.
                     If TypeOf f Is FormSelectAddress2 Then f.Close()
                     If pct Is Nothing OrElse clicked Then Return pct IsNot Nothing
                     clicked = True
                     ' The estimate's panel, as the PCT service's answer shows it.
                     pct.frameEstimate.Visible = True
                     ' Posted, so the conversion runs after this tick and the timer can record the
                     ' data-loss prompt and close the mapping screen.
                     pct.BeginInvoke(New Action(AddressOf pct.cmdConvertToList.PerformClick))
                     Return True
                 End Function
        Click(main.mnuAddressmanagementPCT)

        Assert.Contains(Messages, Function(m) m.StartsWith("Any current data will be lost"))
        ' The old job was given up for the conversion and no new one was loaded.
        Assert.False(ImpFile.jobLoaded)
    End Sub

End Class
