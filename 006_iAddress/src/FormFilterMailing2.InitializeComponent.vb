' InitializeComponent of FormFilterMailing2: each control that the
' form's designer pieces declare is created, named, placed and added to its parent; each menu item
' is added to its menu with the text that its name gives. The code sets the rest (captions by
' language, visibility, data) at run time.
Partial Class FormFilterMailing2

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblPBarInformation = New System.Windows.Forms.Label()
        Me.frameFilterPBar = New System.Windows.Forms.GroupBox()
        Me.chkFilterSeeds = New System.Windows.Forms.CheckBox()
        Me.cmdSaveExportJob = New System.Windows.Forms.Button()
        Me.cmbSort = New System.Windows.Forms.ComboBox()
        Me.lstFSA = New System.Windows.Forms.ListBox()
        Me.opt6Char = New System.Windows.Forms.RadioButton()
        Me.opt5Char = New System.Windows.Forms.RadioButton()
        Me.opt4Char = New System.Windows.Forms.RadioButton()
        Me.Opt3Char = New System.Windows.Forms.RadioButton()
        Me.frameCAPCFilter = New System.Windows.Forms.Panel()
        Me.opt5Digits = New System.Windows.Forms.RadioButton()
        Me.opt3Digits = New System.Windows.Forms.RadioButton()
        Me.frameUSZipFilter = New System.Windows.Forms.Panel()
        Me.lstCity = New System.Windows.Forms.ListBox()
        Me.cmdExcludeIntelligent = New System.Windows.Forms.Button()
        Me.lstProvince = New System.Windows.Forms.ListBox()
        Me.lstAddress = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.chkOnlyUncorrectables = New System.Windows.Forms.CheckBox()
        Me.cmdRandomSelection = New System.Windows.Forms.Button()
        Me.txtNumberOfRecords = New System.Windows.Forms.TextBox()
        Me.pbRandom = New System.Windows.Forms.ProgressBar()
        Me.lblRandomExplain = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.Panel()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtSQLLabel = New System.Windows.Forms.TextBox()
        Me.ComboColumnNames = New System.Windows.Forms.ListBox()
        Me.cmdExcludeExpert = New System.Windows.Forms.Button()
        Me.TxtExpertValue = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.cmdMergeExclude = New System.Windows.Forms.Button()
        Me.lstMergeFiles = New System.Windows.Forms.ListBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.chkAdd1 = New System.Windows.Forms.CheckBox()
        Me.chkAdd2 = New System.Windows.Forms.CheckBox()
        Me.chkCity = New System.Windows.Forms.CheckBox()
        Me.chkProvince = New System.Windows.Forms.CheckBox()
        Me.chkPC = New System.Windows.Forms.CheckBox()
        Me.cmdExcludeBlank = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.chkFCA = New System.Windows.Forms.CheckBox()
        Me.chkFquestionable = New System.Windows.Forms.CheckBox()
        Me.chkFCorrected = New System.Windows.Forms.CheckBox()
        Me.chkFvalid = New System.Windows.Forms.CheckBox()
        Me.chkFforeign = New System.Windows.Forms.CheckBox()
        Me.chkFUS = New System.Windows.Forms.CheckBox()
        Me.chkFUK = New System.Windows.Forms.CheckBox()
        Me.chkFunknown = New System.Windows.Forms.CheckBox()
        Me.chkFuncoded = New System.Windows.Forms.CheckBox()
        Me.chkFuncorrectable = New System.Windows.Forms.CheckBox()
        Me.cmdExcludeRecordType = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkNonvisibleControlCharacters = New System.Windows.Forms.CheckBox()
        Me.chkNonBreakingSpace = New System.Windows.Forms.CheckBox()
        Me.chkWinNewLine = New System.Windows.Forms.CheckBox()
        Me.chkLineFeed = New System.Windows.Forms.CheckBox()
        Me.chkTab = New System.Windows.Forms.CheckBox()
        Me.cmdExtraCharReplace = New System.Windows.Forms.Button()
        Me.lstColumns = New System.Windows.Forms.ListBox()
        Me.chkCarriageRet = New System.Windows.Forms.CheckBox()
        Me.chkFormFeed = New System.Windows.Forms.CheckBox()
        Me.chkDBLSpace = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lstCustomFilterPostal = New System.Windows.Forms.ListBox()
        Me.txtAddPostal = New System.Windows.Forms.TextBox()
        Me.cmdCustomAddPostal = New System.Windows.Forms.Button()
        Me.cmdCustomRemovePostal = New System.Windows.Forms.Button()
        Me.txtCountDupe = New System.Windows.Forms.TextBox()
        Me.cmdCustomExcludeCountProvince = New System.Windows.Forms.Button()
        Me.lstCustomFilterProvince = New System.Windows.Forms.ListBox()
        Me.txtCountProvince = New System.Windows.Forms.TextBox()
        Me.cmdCustomRemoveCountProvince = New System.Windows.Forms.Button()
        Me.cmdCustomAddCountProvince = New System.Windows.Forms.Button()
        Me.cmdCustomExcludePostal = New System.Windows.Forms.Button()
        Me._SSTab1_TabPage5 = New System.Windows.Forms.TabPage()
        Me.cmbFieldNames = New System.Windows.Forms.ComboBox()
        Me.cmbOperators = New System.Windows.Forms.ComboBox()
        Me.txtExcludeValues = New System.Windows.Forms.TextBox()
        Me.cmdExcludeBasic = New System.Windows.Forms.Button()
        Me.lblCustomExcludeInformation = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me._SSTab1_TabPage6 = New System.Windows.Forms.TabPage()
        Me.cmdGeocodeExclude = New System.Windows.Forms.Button()
        Me.optGeoClose = New System.Windows.Forms.RadioButton()
        Me.optGeoFar = New System.Windows.Forms.RadioButton()
        Me.txtGeoPieces = New System.Windows.Forms.TextBox()
        Me.chkGeoUncoded = New System.Windows.Forms.CheckBox()
        Me.txtGeoCloser = New System.Windows.Forms.TextBox()
        Me.txtGeoFarther = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage7 = New System.Windows.Forms.TabPage()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage8 = New System.Windows.Forms.TabPage()
        Me.chkPostSortUncoded = New System.Windows.Forms.CheckBox()
        Me.cmdExcludePostSort = New System.Windows.Forms.Button()
        Me.cmdRestore = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdDone = New System.Windows.Forms.Button()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.lblRandomSelection = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNumFiltered = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPbarCancel = New System.Windows.Forms.Button()
        Me.pnlPostSortBox = New System.Windows.Forms.Panel()
        Me.frameFilterPBar.SuspendLayout()
        Me.frameCAPCFilter.SuspendLayout()
        Me.frameUSZipFilter.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me._SSTab1_TabPage5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._SSTab1_TabPage6.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me._SSTab1_TabPage7.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me._SSTab1_TabPage8.SuspendLayout()
        Me.pnlPostSortBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Location = New System.Drawing.Point(8, 20)
        Me.ProgressBar.Size = New System.Drawing.Size(260, 20)
        Me.ProgressBar.TabIndex = 0
        '
        'lblPBarInformation
        '
        Me.lblPBarInformation.Name = "lblPBarInformation"
        Me.lblPBarInformation.Location = New System.Drawing.Point(278, 20)
        Me.lblPBarInformation.Size = New System.Drawing.Size(131, 20)
        Me.lblPBarInformation.Text = "P Bar Information"
        Me.lblPBarInformation.AutoSize = True
        Me.lblPBarInformation.TabIndex = 1
        '
        'frameFilterPBar
        '
        Me.frameFilterPBar.Name = "frameFilterPBar"
        Me.frameFilterPBar.Location = New System.Drawing.Point(8, 8)
        Me.frameFilterPBar.Size = New System.Drawing.Size(538, 60)
        Me.frameFilterPBar.Text = "Filter P Bar"
        Me.frameFilterPBar.TabIndex = 2
        Me.frameFilterPBar.Controls.Add(Me.ProgressBar)
        Me.frameFilterPBar.Controls.Add(Me.lblPBarInformation)
        Me.frameFilterPBar.Controls.Add(Me.cmdPbarCancel)
        '
        'chkFilterSeeds
        '
        Me.chkFilterSeeds.Name = "chkFilterSeeds"
        Me.chkFilterSeeds.Location = New System.Drawing.Point(556, 8)
        Me.chkFilterSeeds.Size = New System.Drawing.Size(114, 22)
        Me.chkFilterSeeds.Text = "Filter Seeds"
        Me.chkFilterSeeds.TabIndex = 3
        '
        'cmdSaveExportJob
        '
        Me.cmdSaveExportJob.Name = "cmdSaveExportJob"
        Me.cmdSaveExportJob.Location = New System.Drawing.Point(680, 8)
        Me.cmdSaveExportJob.Size = New System.Drawing.Size(129, 26)
        Me.cmdSaveExportJob.Text = "Save Export Job"
        Me.cmdSaveExportJob.TabIndex = 4
        '
        'cmbSort
        '
        Me.cmbSort.Name = "cmbSort"
        Me.cmbSort.Location = New System.Drawing.Point(8, 76)
        Me.cmbSort.Size = New System.Drawing.Size(180, 22)
        Me.cmbSort.TabIndex = 5
        ' By name, then by count (PopulateList), each ending in its SQL sort direction.
        Me.cmbSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSort.Items.AddRange(New Object() {"Name ASC", "Name DESC", "Count ASC", "Count DESC"})
        '
        'lstFSA
        '
        Me.lstFSA.Name = "lstFSA"
        Me.lstFSA.Location = New System.Drawing.Point(8, 8)
        Me.lstFSA.Size = New System.Drawing.Size(220, 95)
        Me.lstFSA.TabIndex = 6
        '
        'opt6Char
        '
        Me.opt6Char.Name = "opt6Char"
        Me.opt6Char.Location = New System.Drawing.Point(238, 8)
        Me.opt6Char.Size = New System.Drawing.Size(80, 22)
        Me.opt6Char.Text = "6 Char"
        Me.opt6Char.TabIndex = 7
        '
        'opt5Char
        '
        Me.opt5Char.Name = "opt5Char"
        Me.opt5Char.Location = New System.Drawing.Point(328, 8)
        Me.opt5Char.Size = New System.Drawing.Size(80, 22)
        Me.opt5Char.Text = "5 Char"
        Me.opt5Char.TabIndex = 8
        '
        'opt4Char
        '
        Me.opt4Char.Name = "opt4Char"
        Me.opt4Char.Location = New System.Drawing.Point(418, 8)
        Me.opt4Char.Size = New System.Drawing.Size(80, 22)
        Me.opt4Char.Text = "4 Char"
        Me.opt4Char.TabIndex = 9
        '
        'Opt3Char
        '
        Me.Opt3Char.Name = "Opt3Char"
        Me.Opt3Char.Location = New System.Drawing.Point(508, 8)
        Me.Opt3Char.Size = New System.Drawing.Size(93, 22)
        Me.Opt3Char.Text = "3 Char"
        Me.Opt3Char.TabIndex = 10
        '
        'frameCAPCFilter
        '
        Me.frameCAPCFilter.Name = "frameCAPCFilter"
        Me.frameCAPCFilter.Location = New System.Drawing.Point(8, 8)
        Me.frameCAPCFilter.Size = New System.Drawing.Size(619, 115)
        Me.frameCAPCFilter.TabIndex = 11
        Me.frameCAPCFilter.Controls.Add(Me.lstFSA)
        Me.frameCAPCFilter.Controls.Add(Me.opt6Char)
        Me.frameCAPCFilter.Controls.Add(Me.opt5Char)
        Me.frameCAPCFilter.Controls.Add(Me.opt4Char)
        Me.frameCAPCFilter.Controls.Add(Me.Opt3Char)
        '
        'opt5Digits
        '
        Me.opt5Digits.Name = "opt5Digits"
        Me.opt5Digits.Location = New System.Drawing.Point(8, 8)
        Me.opt5Digits.Size = New System.Drawing.Size(86, 22)
        Me.opt5Digits.Text = "5 Digits"
        Me.opt5Digits.TabIndex = 12
        '
        'opt3Digits
        '
        Me.opt3Digits.Name = "opt3Digits"
        Me.opt3Digits.Location = New System.Drawing.Point(104, 8)
        Me.opt3Digits.Size = New System.Drawing.Size(86, 22)
        Me.opt3Digits.Text = "3 Digits"
        Me.opt3Digits.TabIndex = 13
        '
        'frameUSZipFilter
        '
        Me.frameUSZipFilter.Name = "frameUSZipFilter"
        Me.frameUSZipFilter.Location = New System.Drawing.Point(8, 131)
        Me.frameUSZipFilter.Size = New System.Drawing.Size(208, 60)
        Me.frameUSZipFilter.TabIndex = 14
        Me.frameUSZipFilter.Controls.Add(Me.opt5Digits)
        Me.frameUSZipFilter.Controls.Add(Me.opt3Digits)
        '
        'lstCity
        '
        Me.lstCity.Name = "lstCity"
        Me.lstCity.Location = New System.Drawing.Point(8, 8)
        Me.lstCity.Size = New System.Drawing.Size(220, 95)
        Me.lstCity.TabIndex = 15
        '
        'cmdExcludeIntelligent
        '
        Me.cmdExcludeIntelligent.Name = "cmdExcludeIntelligent"
        Me.cmdExcludeIntelligent.Location = New System.Drawing.Point(238, 8)
        Me.cmdExcludeIntelligent.Size = New System.Drawing.Size(157, 26)
        Me.cmdExcludeIntelligent.Text = "Exclude Intelligent"
        Me.cmdExcludeIntelligent.TabIndex = 16
        '
        'lstProvince
        '
        Me.lstProvince.Name = "lstProvince"
        Me.lstProvince.Location = New System.Drawing.Point(405, 8)
        Me.lstProvince.Size = New System.Drawing.Size(220, 95)
        Me.lstProvince.TabIndex = 17
        '
        'lstAddress
        '
        Me.lstAddress.Name = "lstAddress"
        Me.lstAddress.Location = New System.Drawing.Point(8, 111)
        Me.lstAddress.Size = New System.Drawing.Size(220, 95)
        Me.lstAddress.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(238, 111)
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.Text = ""
        Me.Label3.AutoSize = True
        Me.Label3.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(308, 111)
        Me.Label9.Size = New System.Drawing.Size(60, 20)
        Me.Label9.Text = ""
        Me.Label9.AutoSize = True
        Me.Label9.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(378, 111)
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.Text = ""
        Me.Label2.AutoSize = True
        Me.Label2.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(448, 111)
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = ""
        Me.Label1.AutoSize = True
        Me.Label1.TabIndex = 22
        '
        'Frame1
        '
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Location = New System.Drawing.Point(8, 199)
        Me.Frame1.Size = New System.Drawing.Size(643, 218)
        Me.Frame1.TabIndex = 23
        Me.Frame1.Controls.Add(Me.lstCity)
        Me.Frame1.Controls.Add(Me.cmdExcludeIntelligent)
        Me.Frame1.Controls.Add(Me.lstProvince)
        Me.Frame1.Controls.Add(Me.lstAddress)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage0.Text = "Intelligent Exclusion"
        Me._SSTab1_TabPage0.Controls.Add(Me.frameCAPCFilter)
        Me._SSTab1_TabPage0.Controls.Add(Me.frameUSZipFilter)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame1)
        '
        'chkOnlyUncorrectables
        '
        Me.chkOnlyUncorrectables.Name = "chkOnlyUncorrectables"
        Me.chkOnlyUncorrectables.Location = New System.Drawing.Point(8, 8)
        Me.chkOnlyUncorrectables.Size = New System.Drawing.Size(163, 22)
        Me.chkOnlyUncorrectables.Text = "Only Uncorrectables"
        Me.chkOnlyUncorrectables.TabIndex = 24
        '
        'cmdRandomSelection
        '
        Me.cmdRandomSelection.Name = "cmdRandomSelection"
        Me.cmdRandomSelection.Location = New System.Drawing.Point(181, 8)
        Me.cmdRandomSelection.Size = New System.Drawing.Size(136, 26)
        Me.cmdRandomSelection.Text = "Random Selection"
        Me.cmdRandomSelection.TabIndex = 25
        '
        'txtNumberOfRecords
        '
        Me.txtNumberOfRecords.Name = "txtNumberOfRecords"
        Me.txtNumberOfRecords.Location = New System.Drawing.Point(327, 8)
        Me.txtNumberOfRecords.Size = New System.Drawing.Size(180, 22)
        Me.txtNumberOfRecords.TabIndex = 26
        '
        'pbRandom
        '
        Me.pbRandom.Name = "pbRandom"
        Me.pbRandom.Location = New System.Drawing.Point(8, 42)
        Me.pbRandom.Size = New System.Drawing.Size(260, 20)
        Me.pbRandom.TabIndex = 27
        '
        'lblRandomExplain
        '
        Me.lblRandomExplain.Name = "lblRandomExplain"
        Me.lblRandomExplain.Location = New System.Drawing.Point(278, 42)
        Me.lblRandomExplain.Size = New System.Drawing.Size(110, 20)
        Me.lblRandomExplain.Text = "Number of records to keep"
        Me.lblRandomExplain.AutoSize = True
        Me.lblRandomExplain.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(398, 42)
        Me.Label8.Size = New System.Drawing.Size(60, 20)
        Me.Label8.Text = ""
        Me.Label8.AutoSize = True
        Me.Label8.TabIndex = 29
        '
        'Frame3
        '
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Location = New System.Drawing.Point(8, 8)
        Me.Frame3.Size = New System.Drawing.Size(525, 74)
        Me.Frame3.TabIndex = 30
        Me.Frame3.Controls.Add(Me.chkOnlyUncorrectables)
        Me.Frame3.Controls.Add(Me.cmdRandomSelection)
        Me.Frame3.Controls.Add(Me.txtNumberOfRecords)
        Me.Frame3.Controls.Add(Me.pbRandom)
        Me.Frame3.Controls.Add(Me.lblRandomExplain)
        Me.Frame3.Controls.Add(Me.Label8)
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage1.Text = "Random Selection"
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame3)
        '
        'txtSQLLabel
        '
        Me.txtSQLLabel.Name = "txtSQLLabel"
        Me.txtSQLLabel.Location = New System.Drawing.Point(8, 8)
        Me.txtSQLLabel.Size = New System.Drawing.Size(180, 22)
        Me.txtSQLLabel.TabIndex = 31
        '
        'ComboColumnNames
        '
        Me.ComboColumnNames.Name = "ComboColumnNames"
        Me.ComboColumnNames.Location = New System.Drawing.Point(198, 8)
        Me.ComboColumnNames.Size = New System.Drawing.Size(220, 95)
        Me.ComboColumnNames.TabIndex = 32
        '
        'cmdExcludeExpert
        '
        Me.cmdExcludeExpert.Name = "cmdExcludeExpert"
        Me.cmdExcludeExpert.Location = New System.Drawing.Point(428, 8)
        Me.cmdExcludeExpert.Size = New System.Drawing.Size(122, 26)
        Me.cmdExcludeExpert.Text = "Exclude Expert"
        Me.cmdExcludeExpert.TabIndex = 33
        '
        'TxtExpertValue
        '
        Me.TxtExpertValue.Name = "TxtExpertValue"
        Me.TxtExpertValue.Location = New System.Drawing.Point(560, 8)
        Me.TxtExpertValue.Size = New System.Drawing.Size(180, 22)
        Me.TxtExpertValue.TabIndex = 34
        '
        'Label5
        '
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 111)
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.Label5.Text = ""
        Me.Label5.AutoSize = True
        Me.Label5.TabIndex = 35
        '
        'Label4
        '
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(78, 111)
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.Text = ""
        Me.Label4.AutoSize = True
        Me.Label4.TabIndex = 36
        '
        'Label6
        '
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(148, 111)
        Me.Label6.Size = New System.Drawing.Size(60, 20)
        Me.Label6.Text = ""
        Me.Label6.AutoSize = True
        Me.Label6.TabIndex = 37
        '
        'Frame2
        '
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Location = New System.Drawing.Point(8, 8)
        Me.Frame2.Size = New System.Drawing.Size(758, 143)
        Me.Frame2.TabIndex = 38
        Me.Frame2.Controls.Add(Me.txtSQLLabel)
        Me.Frame2.Controls.Add(Me.ComboColumnNames)
        Me.Frame2.Controls.Add(Me.cmdExcludeExpert)
        Me.Frame2.Controls.Add(Me.TxtExpertValue)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label6)
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage2.Text = "Expert"
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame2)
        '
        'cmdMergeExclude
        '
        Me.cmdMergeExclude.Name = "cmdMergeExclude"
        Me.cmdMergeExclude.Location = New System.Drawing.Point(8, 20)
        Me.cmdMergeExclude.Size = New System.Drawing.Size(115, 26)
        Me.cmdMergeExclude.Text = "Merge Exclude"
        Me.cmdMergeExclude.TabIndex = 39
        '
        'lstMergeFiles
        '
        Me.lstMergeFiles.Name = "lstMergeFiles"
        Me.lstMergeFiles.Location = New System.Drawing.Point(133, 20)
        Me.lstMergeFiles.Size = New System.Drawing.Size(220, 95)
        Me.lstMergeFiles.TabIndex = 40
        '
        'Label17
        '
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(363, 20)
        Me.Label17.Size = New System.Drawing.Size(60, 20)
        Me.Label17.Text = ""
        Me.Label17.AutoSize = True
        Me.Label17.TabIndex = 41
        '
        'Frame8
        '
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Location = New System.Drawing.Point(8, 8)
        Me.Frame8.Size = New System.Drawing.Size(441, 127)
        Me.Frame8.Text = ""
        Me.Frame8.TabIndex = 42
        Me.Frame8.Controls.Add(Me.cmdMergeExclude)
        Me.Frame8.Controls.Add(Me.lstMergeFiles)
        Me.Frame8.Controls.Add(Me.Label17)
        '
        'chkAdd1
        '
        Me.chkAdd1.Name = "chkAdd1"
        Me.chkAdd1.Location = New System.Drawing.Point(8, 20)
        Me.chkAdd1.Size = New System.Drawing.Size(80, 22)
        Me.chkAdd1.Text = "Add1"
        Me.chkAdd1.TabIndex = 43
        '
        'chkAdd2
        '
        Me.chkAdd2.Name = "chkAdd2"
        Me.chkAdd2.Location = New System.Drawing.Point(98, 20)
        Me.chkAdd2.Size = New System.Drawing.Size(80, 22)
        Me.chkAdd2.Text = "Add2"
        Me.chkAdd2.TabIndex = 44
        '
        'chkCity
        '
        Me.chkCity.Name = "chkCity"
        Me.chkCity.Location = New System.Drawing.Point(188, 20)
        Me.chkCity.Size = New System.Drawing.Size(80, 22)
        Me.chkCity.Text = "City"
        Me.chkCity.TabIndex = 45
        '
        'chkProvince
        '
        Me.chkProvince.Name = "chkProvince"
        Me.chkProvince.Location = New System.Drawing.Point(278, 20)
        Me.chkProvince.Size = New System.Drawing.Size(86, 22)
        Me.chkProvince.Text = "Province"
        Me.chkProvince.TabIndex = 46
        '
        'chkPC
        '
        Me.chkPC.Name = "chkPC"
        Me.chkPC.Location = New System.Drawing.Point(374, 20)
        Me.chkPC.Size = New System.Drawing.Size(80, 22)
        Me.chkPC.Text = "PC"
        Me.chkPC.TabIndex = 47
        '
        'cmdExcludeBlank
        '
        Me.cmdExcludeBlank.Name = "cmdExcludeBlank"
        Me.cmdExcludeBlank.Location = New System.Drawing.Point(464, 20)
        Me.cmdExcludeBlank.Size = New System.Drawing.Size(115, 26)
        Me.cmdExcludeBlank.Text = "Exclude Blank"
        Me.cmdExcludeBlank.TabIndex = 48
        '
        'Label11
        '
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(589, 20)
        Me.Label11.Size = New System.Drawing.Size(60, 20)
        Me.Label11.Text = ""
        Me.Label11.AutoSize = True
        Me.Label11.TabIndex = 49
        '
        'Frame9
        '
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Location = New System.Drawing.Point(8, 143)
        Me.Frame9.Size = New System.Drawing.Size(667, 60)
        Me.Frame9.Text = ""
        Me.Frame9.TabIndex = 50
        Me.Frame9.Controls.Add(Me.chkAdd1)
        Me.Frame9.Controls.Add(Me.chkAdd2)
        Me.Frame9.Controls.Add(Me.chkCity)
        Me.Frame9.Controls.Add(Me.chkProvince)
        Me.Frame9.Controls.Add(Me.chkPC)
        Me.Frame9.Controls.Add(Me.cmdExcludeBlank)
        Me.Frame9.Controls.Add(Me.Label11)
        '
        'chkFCA
        '
        Me.chkFCA.Name = "chkFCA"
        Me.chkFCA.Location = New System.Drawing.Point(8, 20)
        Me.chkFCA.Size = New System.Drawing.Size(80, 22)
        Me.chkFCA.Text = "FCA"
        Me.chkFCA.TabIndex = 51
        '
        'chkFquestionable
        '
        Me.chkFquestionable.Name = "chkFquestionable"
        Me.chkFquestionable.Location = New System.Drawing.Point(98, 20)
        Me.chkFquestionable.Size = New System.Drawing.Size(121, 22)
        Me.chkFquestionable.Text = "Fquestionable"
        Me.chkFquestionable.TabIndex = 52
        '
        'chkFCorrected
        '
        Me.chkFCorrected.Name = "chkFCorrected"
        Me.chkFCorrected.Location = New System.Drawing.Point(229, 20)
        Me.chkFCorrected.Size = New System.Drawing.Size(107, 22)
        Me.chkFCorrected.Text = "F Corrected"
        Me.chkFCorrected.TabIndex = 53
        '
        'chkFvalid
        '
        Me.chkFvalid.Name = "chkFvalid"
        Me.chkFvalid.Location = New System.Drawing.Point(346, 20)
        Me.chkFvalid.Size = New System.Drawing.Size(80, 22)
        Me.chkFvalid.Text = "Fvalid"
        Me.chkFvalid.TabIndex = 54
        '
        'chkFforeign
        '
        Me.chkFforeign.Name = "chkFforeign"
        Me.chkFforeign.Location = New System.Drawing.Point(436, 20)
        Me.chkFforeign.Size = New System.Drawing.Size(86, 22)
        Me.chkFforeign.Text = "Fforeign"
        Me.chkFforeign.TabIndex = 55
        '
        'chkFUS
        '
        Me.chkFUS.Name = "chkFUS"
        Me.chkFUS.Location = New System.Drawing.Point(532, 20)
        Me.chkFUS.Size = New System.Drawing.Size(80, 22)
        Me.chkFUS.Text = "FUS"
        Me.chkFUS.TabIndex = 56
        '
        'chkFUK
        '
        Me.chkFUK.Name = "chkFUK"
        Me.chkFUK.Location = New System.Drawing.Point(622, 20)
        Me.chkFUK.Size = New System.Drawing.Size(80, 22)
        Me.chkFUK.Text = "FUK"
        Me.chkFUK.TabIndex = 57
        '
        'chkFunknown
        '
        Me.chkFunknown.Name = "chkFunknown"
        Me.chkFunknown.Location = New System.Drawing.Point(8, 50)
        Me.chkFunknown.Size = New System.Drawing.Size(86, 22)
        Me.chkFunknown.Text = "Funknown"
        Me.chkFunknown.TabIndex = 58
        '
        'chkFuncoded
        '
        Me.chkFuncoded.Name = "chkFuncoded"
        Me.chkFuncoded.Location = New System.Drawing.Point(104, 50)
        Me.chkFuncoded.Size = New System.Drawing.Size(86, 22)
        Me.chkFuncoded.Text = "Funcoded"
        Me.chkFuncoded.TabIndex = 59
        '
        'chkFuncorrectable
        '
        Me.chkFuncorrectable.Name = "chkFuncorrectable"
        Me.chkFuncorrectable.Location = New System.Drawing.Point(200, 50)
        Me.chkFuncorrectable.Size = New System.Drawing.Size(128, 22)
        Me.chkFuncorrectable.Text = "Funcorrectable"
        Me.chkFuncorrectable.TabIndex = 60
        '
        'cmdExcludeRecordType
        '
        Me.cmdExcludeRecordType.Name = "cmdExcludeRecordType"
        Me.cmdExcludeRecordType.Location = New System.Drawing.Point(338, 50)
        Me.cmdExcludeRecordType.Size = New System.Drawing.Size(157, 26)
        Me.cmdExcludeRecordType.Text = "Exclude Record Type"
        Me.cmdExcludeRecordType.TabIndex = 61
        '
        'Label18
        '
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(505, 50)
        Me.Label18.Size = New System.Drawing.Size(60, 20)
        Me.Label18.Text = ""
        Me.Label18.AutoSize = True
        Me.Label18.TabIndex = 62
        '
        'Frame10
        '
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Location = New System.Drawing.Point(8, 211)
        Me.Frame10.Size = New System.Drawing.Size(720, 88)
        Me.Frame10.Text = ""
        Me.Frame10.TabIndex = 63
        Me.Frame10.Controls.Add(Me.chkFCA)
        Me.Frame10.Controls.Add(Me.chkFquestionable)
        Me.Frame10.Controls.Add(Me.chkFCorrected)
        Me.Frame10.Controls.Add(Me.chkFvalid)
        Me.Frame10.Controls.Add(Me.chkFforeign)
        Me.Frame10.Controls.Add(Me.chkFUS)
        Me.Frame10.Controls.Add(Me.chkFUK)
        Me.Frame10.Controls.Add(Me.chkFunknown)
        Me.Frame10.Controls.Add(Me.chkFuncoded)
        Me.Frame10.Controls.Add(Me.chkFuncorrectable)
        Me.Frame10.Controls.Add(Me.cmdExcludeRecordType)
        Me.Frame10.Controls.Add(Me.Label18)
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage3.Text = "Record Type"
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame8)
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame9)
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame10)
        '
        'chkNonvisibleControlCharacters
        '
        Me.chkNonvisibleControlCharacters.Name = "chkNonvisibleControlCharacters"
        Me.chkNonvisibleControlCharacters.Location = New System.Drawing.Point(8, 8)
        Me.chkNonvisibleControlCharacters.Size = New System.Drawing.Size(233, 22)
        Me.chkNonvisibleControlCharacters.Text = "Nonvisible Control Characters"
        Me.chkNonvisibleControlCharacters.TabIndex = 64
        '
        'chkNonBreakingSpace
        '
        Me.chkNonBreakingSpace.Name = "chkNonBreakingSpace"
        Me.chkNonBreakingSpace.Location = New System.Drawing.Point(251, 8)
        Me.chkNonBreakingSpace.Size = New System.Drawing.Size(156, 22)
        Me.chkNonBreakingSpace.Text = "Non Breaking Space"
        Me.chkNonBreakingSpace.TabIndex = 65
        '
        'chkWinNewLine
        '
        Me.chkWinNewLine.Name = "chkWinNewLine"
        Me.chkWinNewLine.Location = New System.Drawing.Point(417, 8)
        Me.chkWinNewLine.Size = New System.Drawing.Size(114, 22)
        Me.chkWinNewLine.Text = "Win New Line"
        Me.chkWinNewLine.TabIndex = 66
        '
        'chkLineFeed
        '
        Me.chkLineFeed.Name = "chkLineFeed"
        Me.chkLineFeed.Location = New System.Drawing.Point(541, 8)
        Me.chkLineFeed.Size = New System.Drawing.Size(93, 22)
        Me.chkLineFeed.Text = "Line Feed"
        Me.chkLineFeed.TabIndex = 67
        '
        'chkTab
        '
        Me.chkTab.Name = "chkTab"
        Me.chkTab.Location = New System.Drawing.Point(644, 8)
        Me.chkTab.Size = New System.Drawing.Size(80, 22)
        Me.chkTab.Text = "Tab"
        Me.chkTab.TabIndex = 68
        '
        'cmdExtraCharReplace
        '
        Me.cmdExtraCharReplace.Name = "cmdExtraCharReplace"
        Me.cmdExtraCharReplace.Location = New System.Drawing.Point(8, 38)
        Me.cmdExtraCharReplace.Size = New System.Drawing.Size(150, 26)
        Me.cmdExtraCharReplace.Text = "Extra Char Replace"
        Me.cmdExtraCharReplace.TabIndex = 69
        '
        'lstColumns
        '
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Location = New System.Drawing.Point(168, 38)
        Me.lstColumns.Size = New System.Drawing.Size(220, 95)
        Me.lstColumns.TabIndex = 70
        '
        'chkCarriageRet
        '
        Me.chkCarriageRet.Name = "chkCarriageRet"
        Me.chkCarriageRet.Location = New System.Drawing.Point(398, 38)
        Me.chkCarriageRet.Size = New System.Drawing.Size(114, 22)
        Me.chkCarriageRet.Text = "Carriage Ret"
        Me.chkCarriageRet.TabIndex = 71
        '
        'chkFormFeed
        '
        Me.chkFormFeed.Name = "chkFormFeed"
        Me.chkFormFeed.Location = New System.Drawing.Point(522, 38)
        Me.chkFormFeed.Size = New System.Drawing.Size(93, 22)
        Me.chkFormFeed.Text = "Form Feed"
        Me.chkFormFeed.TabIndex = 72
        '
        'chkDBLSpace
        '
        Me.chkDBLSpace.Name = "chkDBLSpace"
        Me.chkDBLSpace.Location = New System.Drawing.Point(625, 38)
        Me.chkDBLSpace.Size = New System.Drawing.Size(93, 22)
        Me.chkDBLSpace.Text = "DBL Space"
        Me.chkDBLSpace.TabIndex = 73
        '
        'Frame6
        '
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Location = New System.Drawing.Point(8, 8)
        Me.Frame6.Size = New System.Drawing.Size(742, 145)
        Me.Frame6.TabIndex = 74
        Me.Frame6.Controls.Add(Me.chkNonvisibleControlCharacters)
        Me.Frame6.Controls.Add(Me.chkNonBreakingSpace)
        Me.Frame6.Controls.Add(Me.chkWinNewLine)
        Me.Frame6.Controls.Add(Me.chkLineFeed)
        Me.Frame6.Controls.Add(Me.chkTab)
        Me.Frame6.Controls.Add(Me.cmdExtraCharReplace)
        Me.Frame6.Controls.Add(Me.lstColumns)
        Me.Frame6.Controls.Add(Me.chkCarriageRet)
        Me.Frame6.Controls.Add(Me.chkFormFeed)
        Me.Frame6.Controls.Add(Me.chkDBLSpace)
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage4.Text = "Extra Characters"
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame6)
        '
        'Label12
        '
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 8)
        Me.Label12.Size = New System.Drawing.Size(60, 20)
        Me.Label12.Text = ""
        Me.Label12.AutoSize = True
        Me.Label12.TabIndex = 75
        '
        'Label13
        '
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(78, 8)
        Me.Label13.Size = New System.Drawing.Size(60, 20)
        Me.Label13.Text = ""
        Me.Label13.AutoSize = True
        Me.Label13.TabIndex = 76
        '
        'Label14
        '
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(148, 8)
        Me.Label14.Size = New System.Drawing.Size(60, 20)
        Me.Label14.Text = ""
        Me.Label14.AutoSize = True
        Me.Label14.TabIndex = 77
        '
        'lstCustomFilterPostal
        '
        Me.lstCustomFilterPostal.Name = "lstCustomFilterPostal"
        Me.lstCustomFilterPostal.Location = New System.Drawing.Point(218, 8)
        Me.lstCustomFilterPostal.Size = New System.Drawing.Size(220, 95)
        Me.lstCustomFilterPostal.TabIndex = 78
        '
        'txtAddPostal
        '
        Me.txtAddPostal.Name = "txtAddPostal"
        Me.txtAddPostal.Location = New System.Drawing.Point(448, 8)
        Me.txtAddPostal.Size = New System.Drawing.Size(180, 22)
        Me.txtAddPostal.TabIndex = 79
        '
        'cmdCustomAddPostal
        '
        Me.cmdCustomAddPostal.Name = "cmdCustomAddPostal"
        Me.cmdCustomAddPostal.Location = New System.Drawing.Point(638, 8)
        Me.cmdCustomAddPostal.Size = New System.Drawing.Size(143, 26)
        Me.cmdCustomAddPostal.Text = "Custom Add Postal"
        Me.cmdCustomAddPostal.TabIndex = 80
        '
        'cmdCustomRemovePostal
        '
        Me.cmdCustomRemovePostal.Name = "cmdCustomRemovePostal"
        Me.cmdCustomRemovePostal.Location = New System.Drawing.Point(8, 111)
        Me.cmdCustomRemovePostal.Size = New System.Drawing.Size(164, 26)
        Me.cmdCustomRemovePostal.Text = "Custom Remove Postal"
        Me.cmdCustomRemovePostal.TabIndex = 81
        '
        'txtCountDupe
        '
        Me.txtCountDupe.Name = "txtCountDupe"
        Me.txtCountDupe.Location = New System.Drawing.Point(182, 111)
        Me.txtCountDupe.Size = New System.Drawing.Size(180, 22)
        Me.txtCountDupe.TabIndex = 82
        '
        'cmdCustomExcludeCountProvince
        '
        Me.cmdCustomExcludeCountProvince.Name = "cmdCustomExcludeCountProvince"
        Me.cmdCustomExcludeCountProvince.Location = New System.Drawing.Point(372, 111)
        Me.cmdCustomExcludeCountProvince.Size = New System.Drawing.Size(227, 26)
        Me.cmdCustomExcludeCountProvince.Text = "Custom Exclude Count Province"
        Me.cmdCustomExcludeCountProvince.TabIndex = 83
        '
        'lstCustomFilterProvince
        '
        Me.lstCustomFilterProvince.Name = "lstCustomFilterProvince"
        Me.lstCustomFilterProvince.Location = New System.Drawing.Point(8, 145)
        Me.lstCustomFilterProvince.Size = New System.Drawing.Size(220, 95)
        Me.lstCustomFilterProvince.TabIndex = 84
        '
        'txtCountProvince
        '
        Me.txtCountProvince.Name = "txtCountProvince"
        Me.txtCountProvince.Location = New System.Drawing.Point(238, 145)
        Me.txtCountProvince.Size = New System.Drawing.Size(180, 22)
        Me.txtCountProvince.TabIndex = 85
        '
        'cmdCustomRemoveCountProvince
        '
        Me.cmdCustomRemoveCountProvince.Name = "cmdCustomRemoveCountProvince"
        Me.cmdCustomRemoveCountProvince.Location = New System.Drawing.Point(428, 145)
        Me.cmdCustomRemoveCountProvince.Size = New System.Drawing.Size(220, 26)
        Me.cmdCustomRemoveCountProvince.Text = "Custom Remove Count Province"
        Me.cmdCustomRemoveCountProvince.TabIndex = 86
        '
        'cmdCustomAddCountProvince
        '
        Me.cmdCustomAddCountProvince.Name = "cmdCustomAddCountProvince"
        Me.cmdCustomAddCountProvince.Location = New System.Drawing.Point(8, 248)
        Me.cmdCustomAddCountProvince.Size = New System.Drawing.Size(199, 26)
        Me.cmdCustomAddCountProvince.Text = "Custom Add Count Province"
        Me.cmdCustomAddCountProvince.TabIndex = 87
        '
        'cmdCustomExcludePostal
        '
        Me.cmdCustomExcludePostal.Name = "cmdCustomExcludePostal"
        Me.cmdCustomExcludePostal.Location = New System.Drawing.Point(217, 248)
        Me.cmdCustomExcludePostal.Size = New System.Drawing.Size(171, 26)
        Me.cmdCustomExcludePostal.Text = "Custom Exclude Postal"
        Me.cmdCustomExcludePostal.TabIndex = 88
        '
        '_SSTab1_TabPage5
        '
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage5.Text = "Custom"
        Me._SSTab1_TabPage5.Controls.Add(Me.Label12)
        Me._SSTab1_TabPage5.Controls.Add(Me.Label13)
        Me._SSTab1_TabPage5.Controls.Add(Me.Label14)
        Me._SSTab1_TabPage5.Controls.Add(Me.lstCustomFilterPostal)
        Me._SSTab1_TabPage5.Controls.Add(Me.txtAddPostal)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdCustomAddPostal)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdCustomRemovePostal)
        Me._SSTab1_TabPage5.Controls.Add(Me.txtCountDupe)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdCustomExcludeCountProvince)
        Me._SSTab1_TabPage5.Controls.Add(Me.lstCustomFilterProvince)
        Me._SSTab1_TabPage5.Controls.Add(Me.txtCountProvince)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdCustomRemoveCountProvince)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdCustomAddCountProvince)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdCustomExcludePostal)
        '
        'cmbFieldNames
        '
        Me.cmbFieldNames.Name = "cmbFieldNames"
        Me.cmbFieldNames.Location = New System.Drawing.Point(8, 8)
        Me.cmbFieldNames.Size = New System.Drawing.Size(180, 22)
        Me.cmbFieldNames.TabIndex = 89
        '
        'cmbOperators
        '
        Me.cmbOperators.Name = "cmbOperators"
        Me.cmbOperators.Location = New System.Drawing.Point(198, 8)
        Me.cmbOperators.Size = New System.Drawing.Size(180, 22)
        Me.cmbOperators.TabIndex = 90
        '
        'txtExcludeValues
        '
        Me.txtExcludeValues.Name = "txtExcludeValues"
        Me.txtExcludeValues.Location = New System.Drawing.Point(388, 8)
        Me.txtExcludeValues.Size = New System.Drawing.Size(180, 22)
        Me.txtExcludeValues.TabIndex = 91
        '
        'cmdExcludeBasic
        '
        Me.cmdExcludeBasic.Name = "cmdExcludeBasic"
        Me.cmdExcludeBasic.Location = New System.Drawing.Point(578, 8)
        Me.cmdExcludeBasic.Size = New System.Drawing.Size(115, 26)
        Me.cmdExcludeBasic.Text = "Exclude Basic"
        Me.cmdExcludeBasic.TabIndex = 92
        '
        'lblCustomExcludeInformation
        '
        Me.lblCustomExcludeInformation.Name = "lblCustomExcludeInformation"
        Me.lblCustomExcludeInformation.Location = New System.Drawing.Point(8, 42)
        Me.lblCustomExcludeInformation.Size = New System.Drawing.Size(194, 20)
        Me.lblCustomExcludeInformation.Text = "Custom Exclude Information"
        Me.lblCustomExcludeInformation.AutoSize = True
        Me.lblCustomExcludeInformation.TabIndex = 93
        '
        'Label15
        '
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(212, 42)
        Me.Label15.Size = New System.Drawing.Size(60, 20)
        Me.Label15.Text = ""
        Me.Label15.AutoSize = True
        Me.Label15.TabIndex = 94
        '
        'Label16
        '
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(282, 42)
        Me.Label16.Size = New System.Drawing.Size(60, 20)
        Me.Label16.Text = ""
        Me.Label16.AutoSize = True
        Me.Label16.TabIndex = 95
        '
        'Frame4
        '
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Location = New System.Drawing.Point(8, 8)
        Me.Frame4.Size = New System.Drawing.Size(711, 74)
        Me.Frame4.TabIndex = 96
        Me.Frame4.Controls.Add(Me.cmbFieldNames)
        Me.Frame4.Controls.Add(Me.cmbOperators)
        Me.Frame4.Controls.Add(Me.txtExcludeValues)
        Me.Frame4.Controls.Add(Me.cmdExcludeBasic)
        Me.Frame4.Controls.Add(Me.lblCustomExcludeInformation)
        Me.Frame4.Controls.Add(Me.Label15)
        Me.Frame4.Controls.Add(Me.Label16)
        '
        '_SSTab1_TabPage6
        '
        Me._SSTab1_TabPage6.Name = "_SSTab1_TabPage6"
        Me._SSTab1_TabPage6.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage6.Text = "Basic"
        Me._SSTab1_TabPage6.Controls.Add(Me.Frame4)
        '
        'cmdGeocodeExclude
        '
        Me.cmdGeocodeExclude.Name = "cmdGeocodeExclude"
        Me.cmdGeocodeExclude.Location = New System.Drawing.Point(8, 20)
        Me.cmdGeocodeExclude.Size = New System.Drawing.Size(129, 26)
        Me.cmdGeocodeExclude.Text = "Geocode Exclude"
        Me.cmdGeocodeExclude.TabIndex = 97
        '
        'optGeoClose
        '
        Me.optGeoClose.Name = "optGeoClose"
        Me.optGeoClose.Location = New System.Drawing.Point(147, 20)
        Me.optGeoClose.Size = New System.Drawing.Size(93, 22)
        Me.optGeoClose.Text = "Geo Close"
        Me.optGeoClose.TabIndex = 98
        '
        'optGeoFar
        '
        Me.optGeoFar.Name = "optGeoFar"
        Me.optGeoFar.Location = New System.Drawing.Point(250, 20)
        Me.optGeoFar.Size = New System.Drawing.Size(80, 22)
        Me.optGeoFar.Text = "Geo Far"
        Me.optGeoFar.TabIndex = 99
        '
        'txtGeoPieces
        '
        Me.txtGeoPieces.Name = "txtGeoPieces"
        Me.txtGeoPieces.Location = New System.Drawing.Point(340, 20)
        Me.txtGeoPieces.Size = New System.Drawing.Size(180, 22)
        Me.txtGeoPieces.TabIndex = 100
        '
        'chkGeoUncoded
        '
        Me.chkGeoUncoded.Name = "chkGeoUncoded"
        Me.chkGeoUncoded.Location = New System.Drawing.Point(530, 20)
        Me.chkGeoUncoded.Size = New System.Drawing.Size(107, 22)
        Me.chkGeoUncoded.Text = "Geo Uncoded"
        Me.chkGeoUncoded.TabIndex = 101
        '
        'txtGeoCloser
        '
        Me.txtGeoCloser.Name = "txtGeoCloser"
        Me.txtGeoCloser.Location = New System.Drawing.Point(8, 54)
        Me.txtGeoCloser.Size = New System.Drawing.Size(180, 22)
        Me.txtGeoCloser.TabIndex = 102
        '
        'txtGeoFarther
        '
        Me.txtGeoFarther.Name = "txtGeoFarther"
        Me.txtGeoFarther.Location = New System.Drawing.Point(198, 54)
        Me.txtGeoFarther.Size = New System.Drawing.Size(180, 22)
        Me.txtGeoFarther.TabIndex = 103
        '
        'Label25
        '
        Me.Label25.Name = "Label25"
        Me.Label25.Location = New System.Drawing.Point(388, 54)
        Me.Label25.Size = New System.Drawing.Size(60, 20)
        Me.Label25.Text = ""
        Me.Label25.AutoSize = True
        Me.Label25.TabIndex = 104
        '
        'Label24
        '
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New System.Drawing.Point(458, 54)
        Me.Label24.Size = New System.Drawing.Size(60, 20)
        Me.Label24.Text = ""
        Me.Label24.AutoSize = True
        Me.Label24.TabIndex = 105
        '
        'Label23
        '
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(528, 54)
        Me.Label23.Size = New System.Drawing.Size(60, 20)
        Me.Label23.Text = ""
        Me.Label23.AutoSize = True
        Me.Label23.TabIndex = 106
        '
        'Label22
        '
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(598, 54)
        Me.Label22.Size = New System.Drawing.Size(60, 20)
        Me.Label22.Text = ""
        Me.Label22.AutoSize = True
        Me.Label22.TabIndex = 107
        '
        'Label21
        '
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New System.Drawing.Point(668, 54)
        Me.Label21.Size = New System.Drawing.Size(60, 20)
        Me.Label21.Text = ""
        Me.Label21.AutoSize = True
        Me.Label21.TabIndex = 108
        '
        'Label20
        '
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(8, 84)
        Me.Label20.Size = New System.Drawing.Size(60, 20)
        Me.Label20.Text = ""
        Me.Label20.AutoSize = True
        Me.Label20.TabIndex = 109
        '
        'Label19
        '
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New System.Drawing.Point(78, 84)
        Me.Label19.Size = New System.Drawing.Size(60, 20)
        Me.Label19.Text = ""
        Me.Label19.AutoSize = True
        Me.Label19.TabIndex = 110
        '
        'Frame11
        '
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Location = New System.Drawing.Point(8, 8)
        Me.Frame11.Size = New System.Drawing.Size(746, 116)
        Me.Frame11.Text = ""
        Me.Frame11.TabIndex = 111
        Me.Frame11.Controls.Add(Me.cmdGeocodeExclude)
        Me.Frame11.Controls.Add(Me.optGeoClose)
        Me.Frame11.Controls.Add(Me.optGeoFar)
        Me.Frame11.Controls.Add(Me.txtGeoPieces)
        Me.Frame11.Controls.Add(Me.chkGeoUncoded)
        Me.Frame11.Controls.Add(Me.txtGeoCloser)
        Me.Frame11.Controls.Add(Me.txtGeoFarther)
        Me.Frame11.Controls.Add(Me.Label25)
        Me.Frame11.Controls.Add(Me.Label24)
        Me.Frame11.Controls.Add(Me.Label23)
        Me.Frame11.Controls.Add(Me.Label22)
        Me.Frame11.Controls.Add(Me.Label21)
        Me.Frame11.Controls.Add(Me.Label20)
        Me.Frame11.Controls.Add(Me.Label19)
        '
        '_SSTab1_TabPage7
        '
        Me._SSTab1_TabPage7.Name = "_SSTab1_TabPage7"
        Me._SSTab1_TabPage7.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage7.Text = "Geocode"
        Me._SSTab1_TabPage7.Controls.Add(Me.Frame11)
        '
        'SSTab1
        '
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.Location = New System.Drawing.Point(8, 110)
        Me.SSTab1.Size = New System.Drawing.Size(815, 459)
        Me.SSTab1.TabIndex = 112
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage6)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage7)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage8)
        '
        'cmdView
        '
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Location = New System.Drawing.Point(198, 76)
        Me.cmdView.Size = New System.Drawing.Size(90, 26)
        Me.cmdView.Text = "View"
        Me.cmdView.TabIndex = 113
        '
        'Frame7
        '
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Location = New System.Drawing.Point(8, 8)
        Me.Frame7.Size = New System.Drawing.Size(354, 92)
        Me.Frame7.Text = ""
        Me.Frame7.TabIndex = 114
        Me.Frame7.Controls.Add(Me.pnlPostSortBox)
        '
        '_SSTab1_TabPage8
        '
        Me._SSTab1_TabPage8.Name = "_SSTab1_TabPage8"
        Me._SSTab1_TabPage8.Size = New System.Drawing.Size(799, 429)
        Me._SSTab1_TabPage8.Text = "Post Sort"
        Me._SSTab1_TabPage8.Controls.Add(Me.Frame7)
        '
        'chkPostSortUncoded
        '
        Me.chkPostSortUncoded.Name = "chkPostSortUncoded"
        Me.chkPostSortUncoded.Location = New System.Drawing.Point(8, 8)
        Me.chkPostSortUncoded.Size = New System.Drawing.Size(149, 22)
        Me.chkPostSortUncoded.Text = "Post Sort Uncoded"
        Me.chkPostSortUncoded.TabIndex = 115
        '
        'cmdExcludePostSort
        '
        Me.cmdExcludePostSort.Name = "cmdExcludePostSort"
        Me.cmdExcludePostSort.Location = New System.Drawing.Point(167, 8)
        Me.cmdExcludePostSort.Size = New System.Drawing.Size(143, 26)
        Me.cmdExcludePostSort.Text = "Exclude Post Sort"
        Me.cmdExcludePostSort.TabIndex = 116
        '
        'cmdRestore
        '
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Location = New System.Drawing.Point(8, 577)
        Me.cmdRestore.Size = New System.Drawing.Size(90, 26)
        Me.cmdRestore.Text = "Restore"
        Me.cmdRestore.TabIndex = 117
        '
        'cmdClear
        '
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Location = New System.Drawing.Point(108, 577)
        Me.cmdClear.Size = New System.Drawing.Size(90, 26)
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.TabIndex = 118
        '
        'cmdExport
        '
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Location = New System.Drawing.Point(208, 577)
        Me.cmdExport.Size = New System.Drawing.Size(90, 26)
        Me.cmdExport.Text = "Export"
        Me.cmdExport.TabIndex = 119
        '
        'cmdDone
        '
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Location = New System.Drawing.Point(308, 577)
        Me.cmdDone.Size = New System.Drawing.Size(90, 26)
        Me.cmdDone.Text = "Done"
        Me.cmdDone.TabIndex = 120
        '
        'lblProgress
        '
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Location = New System.Drawing.Point(408, 577)
        Me.lblProgress.Size = New System.Drawing.Size(68, 20)
        Me.lblProgress.Text = "Progress"
        Me.lblProgress.AutoSize = True
        Me.lblProgress.TabIndex = 121
        '
        'lblRandomSelection
        '
        Me.lblRandomSelection.Name = "lblRandomSelection"
        Me.lblRandomSelection.Location = New System.Drawing.Point(486, 577)
        Me.lblRandomSelection.Size = New System.Drawing.Size(124, 20)
        Me.lblRandomSelection.Text = "Random Selection"
        Me.lblRandomSelection.AutoSize = True
        Me.lblRandomSelection.TabIndex = 122
        '
        'Label10
        '
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(620, 577)
        Me.Label10.Size = New System.Drawing.Size(60, 20)
        Me.Label10.Text = ""
        Me.Label10.AutoSize = True
        Me.Label10.TabIndex = 123
        '
        'lblNumFiltered
        '
        Me.lblNumFiltered.Name = "lblNumFiltered"
        Me.lblNumFiltered.Location = New System.Drawing.Point(690, 577)
        Me.lblNumFiltered.Size = New System.Drawing.Size(96, 20)
        Me.lblNumFiltered.Text = "Num Filtered"
        Me.lblNumFiltered.AutoSize = True
        Me.lblNumFiltered.TabIndex = 124
        '
        'Label7
        '
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 611)
        Me.Label7.Size = New System.Drawing.Size(60, 20)
        Me.Label7.Text = ""
        Me.Label7.AutoSize = True
        Me.Label7.TabIndex = 125
        '
        'cmdPbarCancel
        '
        Me.cmdPbarCancel.Name = "cmdPbarCancel"
        Me.cmdPbarCancel.Location = New System.Drawing.Point(419, 20)
        Me.cmdPbarCancel.Size = New System.Drawing.Size(101, 26)
        Me.cmdPbarCancel.Text = "Pbar Cancel"
        Me.cmdPbarCancel.TabIndex = 126
        '
        'pnlPostSortBox
        '
        Me.pnlPostSortBox.Name = "pnlPostSortBox"
        Me.pnlPostSortBox.Location = New System.Drawing.Point(8, 20)
        Me.pnlPostSortBox.Size = New System.Drawing.Size(328, 60)
        Me.pnlPostSortBox.TabIndex = 127
        Me.pnlPostSortBox.Controls.Add(Me.chkPostSortUncoded)
        Me.pnlPostSortBox.Controls.Add(Me.cmdExcludePostSort)
        '
        'FormFilterMailing2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(841, 643)
        Me.Controls.Add(Me.frameFilterPBar)
        Me.Controls.Add(Me.chkFilterSeeds)
        Me.Controls.Add(Me.cmdSaveExportJob)
        Me.Controls.Add(Me.cmbSort)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.cmdRestore)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.lblRandomSelection)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblNumFiltered)
        Me.Controls.Add(Me.Label7)
        Me.Name = "FormFilterMailing2"
        Me.Text = "Filter Mailing"
        Me.pnlPostSortBox.ResumeLayout(False)
        Me._SSTab1_TabPage8.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage7.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me._SSTab1_TabPage6.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me._SSTab1_TabPage5.ResumeLayout(False)
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.frameUSZipFilter.ResumeLayout(False)
        Me.frameCAPCFilter.ResumeLayout(False)
        Me.frameFilterPBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
