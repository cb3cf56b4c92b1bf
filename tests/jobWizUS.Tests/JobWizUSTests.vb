' Drives the US job wizard end to end and also calls its sort helpers directly. The shared
' constructor builds the settings, data and job databases once, under a unique temp folder. Run
' starts a 150 ms form timer whose Drive handler finds the visible form on top. Drive answers
' message boxes itself and posts the test's script, WizardPages or SortScreens, for any other
' form. The later tests set JobFlow(0) and call the helpers without the timer.
Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The US job wizard as the program runs it (jobWizUS.member), on a small US job database, with the
''' settings database (customers, mailer IDs, permits) and the US data files (label list dates,
''' ZIP to city, drop point label lists) it reads, all made here as SQLite files.
''' </summary>
Public Class JobWizUSTests

    ''' <summary>
    ''' A new GUID keeps the folder apart from earlier runs; because the field is Shared, every test
    ''' in the class uses this folder and its databases.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "jwus" & Guid.NewGuid.ToString("N"))
    Private Shared ReadOnly JobDb As String = Path.Combine(Root, "job.mdb")
    ''' <summary>
    ''' Message box texts and script exceptions collect here and are shown as the assertion message
    ''' when a run fails.
    ''' </summary>
    Private ReadOnly Log As New List(Of String)

    Shared Sub New()
        ' The config folder variable is set before GetSettingsFile is first called. The US data
        ' path is forced to the folder where pave.mdb and CityState.mdb are written below.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        Dim dataPath As String = Path.Combine(Root, "us")
        Directory.CreateDirectory(dataPath)
        modSettings.forceUSDataPath = dataPath

        Directory.CreateDirectory(Path.GetDirectoryName(GetSettingsFile()))
        ' One customer of type I, Acme Mailing, with mailing info rows of types M and N. The sort
        ' test expects the M value's part before the hyphen, 123456789, as the permit holder
        ' mailer ID.
        Sql(GetSettingsFile(),
            "CREATE TABLE wlcustomer (wlcustomerid INTEGER, xcustomerid INTEGER, customername TEXT, contactname TEXT, address TEXT, city TEXT, prov TEXT, pc TEXT, country TEXT, officepc TEXT, officeofdeposit TEXT, officesitenumber TEXT, telephonenum TEXT, email TEXT, type TEXT, tousid TEXT, cpcexpiredate TEXT, updatedate TEXT, taxrate REAL)",
            "INSERT INTO wlcustomer VALUES (1, 1, 'Acme Mailing', 'Ann', '1 Main St', 'Albany', 'NY', '12207', 'US', '', '', '', '5185550100', 'ann@acme.test', 'I', '', '', '', 0)",
            "CREATE TABLE wlcustomerlistmailinginfo (id INTEGER, wlcustomerid INTEGER, type TEXT, value TEXT, pubtitle TEXT, issuefrequency TEXT, updatedate TEXT)",
            "INSERT INTO wlcustomerlistmailinginfo VALUES (1, 1, 'M', '123456789-87654321', '', '', '')",
            "INSERT INTO wlcustomerlistmailinginfo VALUES (2, 1, 'N', '4321-12207', '', '', '')",
            "CREATE TABLE GenericTemplate (TemplateID INTEGER, Templatename TEXT, CustomerOwnerID INTEGER, Formname TEXT, Fieldname TEXT, theValue TEXT, type INTEGER)")
        ' The single date range runs from 2000 to 2999, so a job date a week ahead falls inside
        ' it. Each label list table maps ZIP prefix 122 to ALBANY, NY with label ZIP 12288, the
        ' same ZIP as the drop ship row.
        Sql(Path.Combine(dataPath, "pave.mdb"),
            "CREATE TABLE dateVerify (BeginDate TEXT, EndDate TEXT)",
            "INSERT INTO dateVerify VALUES ('2000-01-01', '2999-12-31')",
            "CREATE TABLE DROP_SHIP_ADDRESS (code TEXT, zip TEXT)",
            "INSERT INTO DROP_SHIP_ADDRESS VALUES ('S', '12288')",
            "CREATE TABLE L002A (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L002A VALUES ('122', 'ALBANY', 'NY', '12288')",
            "CREATE TABLE L002C (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L002C VALUES ('122', 'ALBANY', 'NY', '12288')",
            "CREATE TABLE L004A (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L004A VALUES ('122', 'ALBANY', 'NY', '12288')",
            "CREATE TABLE L005 (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L005 VALUES ('122', 'ALBANY', 'NY', '12288')",
            "CREATE TABLE L010 (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L010 VALUES ('122', 'ALBANY', 'NY', '12288')",
            "CREATE TABLE L012 (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L012 VALUES ('122', 'ALBANY', 'NY', '12288')",
            "CREATE TABLE L201B (zip TEXT, label_ID TEXT, label_state TEXT, label_zip TEXT)",
            "INSERT INTO L201B VALUES ('122', 'ALBANY', 'NY', '12288')")
        ' Only ZIP 12207 is known, as ALBANY, NY; it is the ZIP of the customer, of every job
        ' address and of the origin typed on the piece screen.
        Sql(Path.Combine(dataPath, "CityState.mdb"),
            "CREATE TABLE Detail_Records (Zipcode TEXT, Prefered_City_Name TEXT, State_Abbrev TEXT)",
            "INSERT INTO Detail_Records VALUES ('12207', 'ALBANY', 'NY')",
            "CREATE TABLE Distinct_Prefered_City_Name (Prefered_City TEXT)",
            "INSERT INTO Distinct_Prefered_City_Name VALUES ('ALBANY')",
            "CREATE TABLE Distinct_Zipcodes (zip TEXT)",
            "INSERT INTO Distinct_Zipcodes VALUES ('12207')")
        ' All 60 addresses share ZIP 12207, so the drop ship count finds 60 pieces under the 12288
        ' label. USSORTSUMMARY starts empty.
        Dim rows As New List(Of String) From {"CREATE TABLE addresses (NAME TEXT, ADDRESS TEXT, CITY TEXT, STATE TEXT, ZIP TEXT)", "CREATE TABLE USSORTSUMMARY (summary MEMO)"}
        For i As Integer = 1 To 60
            rows.Add("INSERT INTO addresses VALUES ('Resident " & i & "', '" & i & " State St', 'Albany', 'NY', '12207')")
        Next
        Sql(JobDb, rows.ToArray)
    End Sub

    ''' <summary>
    ''' Every statement runs as its own command on one connection, which the Using closes at the
    ''' end; a failing statement throws and the rest do not run.
    ''' </summary>
    Private Shared Sub Sql(file As String, ParamArray statements As String())
        Using c As New SqliteConnection("Data Source=" & file)
            c.Open()
            For Each s As String In statements
                Using cmd As New SqliteCommand(s, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

#Region "Driving the wizard's dialogs"
    ''' <summary>
    ''' Called on each tick with the open dialog on top; the test's script fills it and clicks.
    ''' </summary>
    Private Script As Action(Of Form)

    ''' <summary>
    ''' Forms whose posted script is still running. Add returns False for a form already in the set,
    ''' so a form whose script is waiting on a modal dialog is not scripted again. That holds until
    ''' the dialog closes and the Finally removes the form.
    ''' </summary>
    Private ReadOnly Busy As New HashSet(Of Form)
    Private Ticks As Integer

    ''' <summary>
    ''' Each tick acts on the dialog on top, after the tick returns, so that a message box opened by
    ''' the action is answered by a later tick. Message boxes are answered Yes (or OK) and noted.
    ''' </summary>
    Private Sub Drive(sender As Object, e As EventArgs)
        ' The last visible form in OpenForms is taken as the one on top.
        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        If top Is Nothing Then Return
        Ticks += 1
        ' At 150 ms a tick, 400 ticks is one minute. Run never resets Ticks, so it counts every
        ' tick of this test's instance, whatever form is on top.
        If Ticks > 400 Then
            ' A minute without getting through: the wizard is cancelled so that the test fails.
            globalJwizCancel = True
            top.Close()
            Return
        End If
        If top.GetType.FullName.Contains("MessageBox") Then
            ' The text is read from a private field of the message box form by reflection. Where
            ' that field is absent, the ?. operator leaves Nothing, which is logged as it is.
            Log.Add(CStr(top.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(top)))
            Dim buttons = AllControls(top).OfType(Of Button)
            ' Yes is pressed when the box has it, otherwise the first button found, such as OK; a
            ' box with no button is closed.
            Dim answer As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes"), buttons.FirstOrDefault())
            If answer IsNot Nothing Then answer.PerformClick() Else top.Close()
            Return
        End If
        ' A form whose action has opened a dialog waits; the dialog on top is answered meanwhile.
        If Not Busy.Add(top) Then Return
        ' Exceptions from the script are caught and logged, so the run goes on and fails later by
        ' assertion or by the tick limit. The Finally clears Busy even then, so the form can be
        ' scripted again.
        top.BeginInvoke(Sub()
                            Try
                                Script(top)
                            Catch ex As Exception
                                Log.Add(ex.ToString)
                            Finally
                                Busy.Remove(top)
                            End Try
                        End Sub)
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        ' Depth-first: each child comes before its own descendants, so buttons nested inside
        ' panels are found too.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Shared Sub Pick(cmb As ComboBox, text As String)
        ' IndexOf gives -1 for text that is not in the list, and SelectedIndex -1 leaves nothing
        ' selected, so a missing entry shows up later as a wrong or empty choice.
        cmb.SelectedIndex = cmb.Items.IndexOf(text)
    End Sub

    Private Function Run(Of T)(work As Func(Of T), script As Action(Of Form)) As T
        Me.Script = script
        ' This is the Windows Forms timer, which fires on this thread only while messages are
        ' pumped, here by the modal forms that work shows. Stop in the Finally keeps it from
        ' driving anything after work returns or throws.
        Dim ticker As New Timer With {.Interval = 150}
        AddHandler ticker.Tick, AddressOf Drive
        ticker.Start()
        Try
            Return work()
        Finally
            ticker.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Answers the sort form's screens: the Acme permit holder, First-Class automation letters
    ''' in MM trays, a 1 oz 9 x 4 x 0.01 inch letter mailed from Albany, permit imprint, then the
    ''' summary.
    ''' </summary>
    Private DropPoints As Boolean

    ''' <summary>
    ''' Handles the sortation form by whichever frame is visible, then clicks Next. It also answers
    ''' the drop point dialogs that the piece screen opens; any other form is left alone.
    ''' </summary>
    Private Sub SortScreens(f As Form)
        Dim s = TryCast(f, FormSortation)
        If s IsNot Nothing Then
            If s.frameMailerInformation.Visible Then
                Pick(s.cmbPermitHolder, "Acme Mailing")
                s.chkElectronicFiles.Checked = False
            ElseIf s.frmClassAndPiece.Visible Then
                Pick(s.cmbMailClass, DISPLAY_MAILCLASS_FCM)
                Pick(s.cmbPieceType, DISPLAY_PIECETYPE_LTR)
                Pick(s.cmbContainerType, DISPLAY_CONTAINERTYPE_MM)
                Pick(s.cmbMailHandling, DISPLAY_HANDLING_AUTO)
                s.optMachinable.Checked = True
            ElseIf s.frmPieceInfo.Visible Then
                s.txtPieceWeight.Text = "1" : s.txtPieceLength.Text = "9" : s.txtPieceHeight.Text = "4" : s.txtPieceThickness.Text = "0.01"
                s.txtOrigZip.Text = "12207" : s.txtOriginCity.Text = "Albany" : s.txtOrigState.Text = "NY"
                ' On the first visit with DropPoints set, the drop point dialog is opened instead
                ' of clicking Next, and Return skips the Next click. Once the list has an entry, a
                ' later tick on this screen goes on.
                If DropPoints AndAlso s.DropPointList.Count = 0 Then
                    s.cmdViewDropPoints.PerformClick()
                    Return
                End If
            ElseIf s.frmFacilityType.Visible Then
                Pick(s.cmbPostageType, DISPLAY_POSTAGETYPE_PERMITIMPRINT)
            End If
            s.cmdNext.PerformClick()
        ElseIf TypeOf f Is FormDropPoints Then
            ' The drop point analysis lists the Albany SCF (60 pieces); it is added with its 9-digit ZIP.
            With DirectCast(f, FormDropPoints)
                ' The first visit selects the grid's first row and adds it. When the dialog is
                ' back on top with an entry listed, OK closes it.
                If .lstDropPoints.Items.Count = 0 Then
                    .grdDropPoints.Rows(0).Selected = True
                    .cmdAdd.PerformClick()
                Else
                    .cmdOK.PerformClick()
                End If
            End With
        ElseIf TypeOf f Is FormUserDropPoint Then
            ' Nine digits beginning with 12288, the label ZIP of the pave rows; the full-wizard
            ' test expects this value back as US_DSCF.
            DirectCast(f, FormUserDropPoint).txtZipcode.Text = "122880001"
            DirectCast(f, FormUserDropPoint).cmdOk.PerformClick()
        ElseIf TypeOf f Is FormSortSummaryScreen Then
            DirectCast(f, FormSortSummaryScreen).cmdNext.PerformClick()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Answers the wizard's pages from the start: the job file, its name, date and customer, the
    ''' guessed fields, no correction, a sort (SortScreens), no extras, then Finish.
    ''' </summary>
    Private Sub WizardPages(f As Form)
        ' Each page is matched by form type, and any other type falls through to SortScreens, so
        ' one script covers the whole wizard.
        If TypeOf f Is FormStart Then
            DirectCast(f, FormStart).cmdNext.PerformClick()
        ElseIf TypeOf f Is FormOpenFile Then
            DirectCast(f, FormOpenFile).txtFileName.Text = JobDb
            DirectCast(f, FormOpenFile).cmdNext.PerformClick()
        ElseIf TypeOf f Is FormJobNameDate Then
            With DirectCast(f, FormJobNameDate)
                .txtJobName.Text = "Spring"
                ' A week ahead, inside the dateVerify range in pave.mdb.
                .DTPicker.Value = Now.AddDays(7)
                Pick(.cmbCustomer, "Acme Mailing")
                .cmdNext.PerformClick()
            End With
        ElseIf TypeOf f Is FormMoreThanOneTable Then
            With DirectCast(f, FormMoreThanOneTable)
                ' First throws when no table is named addresses in any letter case; the exception
                ' ends up in Log.
                .lstTables.Items.Cast(Of ListViewItem).First(Function(i) i.Text.ToLower = "addresses").Selected = True
                .cmdSelectTable.PerformClick()
            End With
        ElseIf TypeOf f Is FormSelectFields Then
            ' The job's columns by the label of each field list.
            Dim columns As New Dictionary(Of String, String) From {{"Address 1", "ADDRESS"}, {"City", "CITY"}, {"State", "STATE"}, {"Zipcode", "ZIP"}, {"Name (optional)", "NAME"}}
            With DirectCast(f, FormSelectFields)
                For Each field In {Tuple.Create(.lblField1, .cmbField1), Tuple.Create(.lblField2, .cmbField2), Tuple.Create(.lblField3, .cmbField3)}
                    ' Only visible lists whose label is in the map get a pick; the others keep
                    ' what the wizard guessed.
                    If field.Item1.Visible AndAlso columns.ContainsKey(field.Item1.Text) Then Pick(field.Item2, columns(field.Item1.Text))
                Next
                .cmdNext.PerformClick()
            End With
        ElseIf TypeOf f Is FormPrompt Then
            With DirectCast(f, FormPrompt)
                ' No correction (question 0), then yes to the sort (question 1).
                If .PromptFor = 0 Then .optNo.Checked = True Else .optYes.Checked = True
                .cmdNext.PerformClick()
            End With
        ElseIf TypeOf f Is FormExtras Then
            DirectCast(f, FormExtras).cmdNext.PerformClick()
        ElseIf TypeOf f Is FormSaveJob Then
            DirectCast(f, FormSaveJob).cmdNext.PerformClick()
        ElseIf TypeOf f Is FormComplete Then
            DirectCast(f, FormComplete).cmdNext.PerformClick()
        Else
            SortScreens(f)
        End If
    End Sub

    <Fact>
    Public Sub WizardSavesTheJobConfigurationForTheProgram()
        Dim cfg As String = Path.Combine(Root, "Spring.cfg")
        ' The instance is kept so that GetRunAutomation and GetFilename can be read after Execute
        ' returns.
        Dim wizard As New member()
        ' Sends SortScreens down the drop point path on the piece screen, which leads to the
        ' US_DSCF line checked below.
        DropPoints = True
        Run(Function() wizard.Execute(cfg, "<MAIN><NCOA_US_SUBSCRIPTION>N</NCOA_US_SUBSCRIPTION></MAIN>", New Drawing.Point(400, 300)), AddressOf WizardPages)

        ' Log is passed as the failure message, so a failed run shows the message boxes and script
        ' exceptions it met.
        Assert.True(wizard.GetRunAutomation, String.Join(Environment.NewLine, Log))
        Assert.Equal(cfg, wizard.GetFilename)
        Dim config As String = File.ReadAllText(cfg)
        Assert.Contains("JOB_NAME=Spring", config)
        Assert.Contains("INPUT_FILE=" & JobDb, config)
        Assert.Contains("CORRECT=N", config)
        Assert.Contains("US_SORT=Y", config)
        Assert.Contains("US_MAIL_CLASS = 100", config)
        Assert.Contains("US_SIMPLE_AUTOMATION = True", config)
        Assert.Contains("US_DSCF=122880001", config)
    End Sub

    <Fact>
    Public Sub SortPartReturnsTheSortConfiguration()
        ' The options name the table directly and give a job date a week ahead, inside the
        ' dateVerify range, so SortScreens alone answers the run.
        Dim options As String = "<MAIN><DATABASE>" & JobDb & "</DATABASE><TABLE>addresses</TABLE><JOBNAME>Spring</JOBNAME>" &
                                "<RECORDCOUNT>600</RECORDCOUNT><JOBDATE>" & Now.AddDays(7).ToString("yyyy-MM-dd") & "</JOBDATE></MAIN>"
        ' DropPoints is still False in this test's instance, so the piece screen goes straight on
        ' with Next.
        Dim config As String = Run(Function() New member().ExecutePart(3, options, New Drawing.Point(400, 300)), AddressOf SortScreens)

        Assert.True(config.Contains("US_MAIL_CLASS = 100"), String.Join(Environment.NewLine, Log) & Environment.NewLine & config)
        Assert.Contains("US_SORT=Y", config)
        Assert.Contains("US_PIECE_TYPE = LETTER", config)
        Assert.Contains("US_CONTAINER_TYPE_CODE = 12", config)
        Assert.Contains("US_PERMIT_HOLDER_MAILERID=123456789", config)
        ' As a part, the summary and the configuration are also left in the job's USSORTSUMMARY table.
        Using c As New SqliteConnection("Data Source=" & JobDb)
            c.Open()
            Using cmd As New SqliteCommand("SELECT summary FROM USSORTSUMMARY", c)
                Dim rows As New List(Of String)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        rows.Add(r.GetString(0))
                    End While
                End Using
                ' Two rows are expected, and the second one carries the configuration.
                Assert.Equal(2, rows.Count)
                Assert.Contains("US_MAIL_CLASS = 100", rows(1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DropShipCountKeepsAPrefixWhoseLabelListHasABlankLabelZip()
        ' A blank label ZIP row after the prefix's 12288 row: the 60 Albany pieces still count for the ASF.
        Sql(Path.Combine(Root, "us", "pave.mdb"), "INSERT INTO L010 VALUES ('122', '', '', '')")
        Using job As New DBOLE(JobDb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            ' The expected entry holds the ASF, label ZIP 12288, ALBANY NY and the count of 60.
            ' The extra blank row sits in the shared pave.mdb, which the other tests also read.
            Assert.Contains("|ASF|12288,ALBANY NY,60*", New DropShip().CountDropShip(job, "ZIP", "addresses", New USSortOptions With {.SimpleAutomation = True}))
        End Using
    End Sub

    <Fact>
    Public Sub ScreenOrderSkipsTheScreensTheSortOptionsDoNotNeed()
        ' clearJobFlow and JobNumber 0 start the shared flow state afresh, so JobFlow(0) holds
        ' only what this test sets.
        clearJobFlow()
        JobNumber = 0
        With JobFlow(0).USSortOptions
            .MailClass = 101
            .DoMailDat = False
            .DoShippingServicesFile = False
            ' Marketing Mail without electronic files: no publication screen, no file screens.
            Assert.Equal(12S, GetScreenNum(1, 4, 4))
            Assert.Equal(4S, GetScreenNum(-1, 12, 12))
            ' Periodicals have the publication screen; Mail.dat brings its two screens.
            .MailClass = 102
            Assert.Equal(5S, GetScreenNum(1, 4, 4))
            .DoMailDat = True
            ' With Mail.dat on, screen 5 leads to 6, then 7, and 7 leads to 12, the screen that
            ' screen 4 reaches with no files chosen.
            Assert.Equal(6S, GetScreenNum(1, 5, 5))
            Assert.Equal(7S, GetScreenNum(1, 6, 6))
            Assert.Equal(12S, GetScreenNum(1, 7, 7))
            ' Back from the pallet screen returns to the screen in progression.
            Assert.Equal(4S, GetScreenNum(-1, 4, 99))
        End With
    End Sub

    <Fact>
    Public Sub MarketingParcelsWithoutBundlesOnPalletsReloadAsSacksOnPallets()
        clearJobFlow()
        JobNumber = 0
        With JobFlow(0).USSortOptions
            .MailClass = 101 : .PieceType = "PARCEL" : .USContainerTypeCode = "S" : .BundlesOnPallets = False
        End With
        ' The form is made but not shown; its combos are set by hand to the choices that
        ' LoadPrevValues should replace.
        Dim f As New FormSortation()
        Pick(f.cmbMailClass, DISPLAY_MAILCLASS_MKT)
        Pick(f.cmbPieceType, DISPLAY_PIECETYPE_MPC)
        Pick(f.cmbPalletization, DISPLAY_PALLETIZATION_POP)
        LoadPrevValues(f, 2)
        ' With BundlesOnPallets False in the saved options, the POP palletization picked above
        ' comes back as SOP.
        Assert.Equal(DISPLAY_PALLETIZATION_SOP, SelectedComboItem(f.cmbPalletization))
    End Sub

    <Fact>
    Public Sub PeriodicalFlatBundlesKeepUnderSixInches()
        clearJobFlow()
        JobNumber = 0
        With JobFlow(0).USSortOptions
            .MailClass = 102 : .USContainerTypeCode = "T" : .PieceType = "FLAT"
            .PieceWeight = 1 : .PieceThickness = 0.35
        End With
        Dim min, max As Integer
        ' max is read back after the call; min is not checked.
        GetBundleFills(min, max)
        ' 17 pieces of 0.35 inch make 5.95 inches; an 18th would pass 6.
        Assert.Equal(17, max)
    End Sub

    <Fact>
    Public Sub GuessingReadsHyphenatedPostalCodesAndPaddedNames()
        ' The hyphen is dropped, leaving the six characters of the code.
        Assert.Equal("K1A0B1", CleanUpPC("K1A-0B1", False))
        ' The leading space does not produce an empty first name.
        Assert.Equal("John", modGuessCode.FindFirstName(" John Smith"))
    End Sub

    <Fact>
    Public Sub OptionsWithACommentStillLoad()
        clearJobFlow()
        Dim options As New Input_Options
        ' The comment before DATABASE is passed over, and the TABLE element after it still fills
        ' TableName.
        Assert.True(Input_From_Xml("<MAIN><!-- from the program --><DATABASE>job.mdb</DATABASE><TABLE>addresses</TABLE></MAIN>", options))
        Assert.Equal("addresses", options.TableName)
    End Sub
End Class
