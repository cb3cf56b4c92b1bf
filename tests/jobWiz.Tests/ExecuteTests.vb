' Drives the Canadian job wizard from start to finish through WizardDriver. Each page, known by
' its form name, gets a handler that fills its controls and presses a button, and the driver
' records the order in which forms appear. Run is handed the code that builds member and calls
' Execute, together with a timeout. The test then checks the page order, the hand-off to
' automation and the key=value lines of the saved configuration file. FileToPick holds the job
' database until the last page, where it is switched to the configuration path.
Imports Xunit
Imports W = jobWiz.Tests.WizardDriver

''' <summary>The Canadian job wizard as the program's main menu runs it (member.Execute).</summary>
Public Class ExecuteTests
    <Fact>
    Public Sub WizardWalksItsPagesAndSavesTheJobConfiguration()
        ' The company added here is what the saved file must carry as CUSTOMERNAME, CUSTOMERNUMBER
        ' and MAILONBEHALFNUMBER.
        JobFixture.AddCompany(JobFixture.PrepareSettings(), "Maple Mailers", "1234567")
        Dim db As String = JobFixture.CreateJobDatabase(IO.Path.GetTempPath())
        Dim cfg As String = IO.Path.Combine(IO.Path.GetTempPath(), "wizard.cfg")
        ' A file left by an earlier run is deleted, so the read at the end can only see what this
        ' run saved.
        If IO.File.Exists(cfg) Then IO.File.Delete(cfg)

        Dim driver As New WizardDriver With {.FileToPick = db}
        driver.OnForm("FormStart", Sub(f) W.Click(f, "cmdNext"))
        ' While the name box is still empty, Browse is pressed so the driver's file can fill it;
        ' once the box holds a name, the same handler presses Next.
        driver.OnForm("FormOpenFile", Sub(f) W.Click(f, If(W.Find(Of TextBox)(f, "txtFileName").Text = "", "cmdBrowse", "cmdNext")))
        driver.OnForm("FormJobNameDate", Sub(f)
                                             W.Find(Of TextBox)(f, "txtJobName").Text = "Spring"
                                             W.Click(f, "cmdNext")
                                         End Sub)
        driver.OnForm("FormSelectFields", Sub(f)
                                              ' One form class serves several field-selection
                                              ' screens, and its private ScreenNum, read by
                                              ' reflection, tells which screen is showing. Screen
                                              ' 1 sets the address field, 3 sets city, province
                                              ' and postal code, and 4 sets the name. Any other
                                              ' screen is passed with Next unchanged.
                                              Select Case CInt(f.GetType.GetField("ScreenNum", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                                  Case 1
                                                      W.Find(Of ComboBox)(f, "cmbField1").Text = "ADD"
                                                  Case 3
                                                      W.Find(Of RadioButton)(f, "_optCityProvPC_0").Checked = True
                                                      W.Find(Of ComboBox)(f, "cmbField1").Text = "CITY"
                                                      W.Find(Of ComboBox)(f, "cmbField2").Text = "PROV"
                                                      W.Find(Of ComboBox)(f, "cmbField3").Text = "PC"
                                                  Case 4
                                                      W.Find(Of ComboBox)(f, "cmbField3").Text = "NAME1"
                                              End Select
                                              W.Click(f, "cmdNext")
                                          End Sub)
        driver.OnForm("FormSelectWizardOptions", Sub(f)
                                                     ' Every option except sorting and the mailing filter
                                                     ' is cleared, so the only option pages that follow
                                                     ' are FormFilterMailing and FormSortation2011, as
                                                     ' the expected page list requires.
                                                     For Each c As String In {"chkFieldFormatting", "chkCorrection", "chkDuplicates", "chkMoveUpdate", "chkGeocoding", "chkGenderize", "chkExport", "chkEmail", "chkPhone"}
                                                         W.Find(Of CheckBox)(f, c).Checked = False
                                                     Next
                                                     W.Find(Of CheckBox)(f, "chkSort").Checked = True
                                                     W.Find(Of CheckBox)(f, "chkFilterMailing").Checked = True
                                                     W.Click(f, "cmdNext")
                                                 End Sub)
        driver.OnForm("FormFilterMailing", Sub(f)
                                               Dim provinces As CheckedListBox = W.Find(Of CheckedListBox)(f, "lstProvinces")
                                               ' Choosing QC and the FSAs K1A and J8Y must come out
                                               ' in the saved file as PROVINCEFIELDS='QC' and FSA
                                               ' FIELDS='K1A','J8Y', with each value quoted and the
                                               ' values joined by commas.
                                               provinces.SetItemChecked(provinces.Items.IndexOf("QC"), True)
                                               W.Find(Of TextBox)(f, "txtFSA").Text = "K1A, J8Y"
                                               W.Click(f, "cmdNext")
                                           End Sub)
        driver.OnForm("FormSortation2011", AddressOf SortPage.Answer)
        driver.OnForm("FormSaveJob", Sub(f) W.Click(f, "cmdNext"))
        driver.OnForm("FormComplete", Sub(f)
                                          ' Switching FileToPick before Save makes the save step
                                          ' use the .cfg path, which GetFilename must then report.
                                          driver.FileToPick = cfg
                                          W.Click(f, "cmdSave")
                                      End Sub)

        Dim wizard As jobWiz.member = Nothing
        Dim finished As Boolean
        driver.Run(Sub()
                       wizard = New jobWiz.member
                       ' The settings string passes CA_SORT_SUB and CA_CORRECTION_SUB as True, yet
                       ' the file is still expected to hold CORRECT=N, matching the correction box
                       ' cleared on the options page.
                       finished = wizard.Execute("", "<MAIN><CA_SORT_SUB>True</CA_SORT_SUB><CA_CORRECTION_SUB>True</CA_CORRECTION_SUB></MAIN>")
                   End Sub, 120)

        Assert.True(finished)
        Assert.Equal({"FormStart", "FormOpenFile", "FormJobNameDate", "FormSelectFields", "FormSelectWizardOptions", "FormFilterMailing", "FormSortation2011", "FormSaveJob", "FormComplete"}, driver.Seen.ToArray)
        ' Saved, and the answer to "run your job now?" hands the file to the program's automation.
        Assert.True(wizard.GetRunAutomation)
        Assert.Equal(cfg, wizard.GetFilename)
        ' Lines are trimmed so indentation in the saved file does not matter, and each expected
        ' key=value must then match a whole line.
        Dim lines As List(Of String) = IO.File.ReadAllLines(cfg).Select(Function(l) l.Trim).ToList
        For Each expected As String In {"JOB_NAME=Spring", "INPUT_FILE=" & db, "ADD_COLUMN=ADD", "CITY_COLUMN=CITY", "PC_COLUMN=PC",
                                        "SORT=Y", "MAIL_TYPE=PERSONALIZED_SPECIAL_HANDLING", "MAIL_SIZE=STANDARD", "CONTAINER_TYPE=LETTERFLATAINER",
                                        "MONOPAL_TYPE=Pallet", "PIECE_WEIGHT=20", "PIECE_THICKNESS=2", "BUNDLE_MAX=50", "CONTAINER_MAX=197",
                                        "OFFICE_OF_DEPOSIT_PC=K1A0B1", "CUSTOMERNAME=Maple Mailers", "CUSTOMERNUMBER=1234567", "MAILONBEHALFNUMBER=1234567", "CORRECT=N", "DOFILTERIZATION=0", "PROVINCEFIELDS='QC'", "FSA FIELDS='K1A','J8Y'", "START=0", "END=0"}
            Assert.Contains(expected, lines)
        Next
        ' The "SAVE ALL" label and report templates chosen on the last screen: files, no printer.
        Assert.Contains(lines, Function(l) l.StartsWith("CONTAINER_BAG_PDF=") AndAlso l.EndsWith(".pdf"))
        Assert.Contains(lines, Function(l) l.StartsWith("SAVE_STATEMENT_OF_MAILING_TO_PDF_FILE=") AndAlso l.EndsWith(".pdf"))
        ' This is matched as a whole line, so the key must be present with nothing after the
        ' equals sign.
        Assert.Contains("PRINT_ALL_REPORTS_TO=", lines)
    End Sub
End Class
