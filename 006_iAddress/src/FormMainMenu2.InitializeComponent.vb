' InitializeComponent of FormMainMenu2: each control that the form's
' designer pieces declare is created, named, placed and added to its parent; each menu item is added
' to its menu with the text that its name gives. The code sets the rest (captions by language,
' visibility, data) at run time.
Partial Class FormMainMenu2

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LeftVMenu = New System.Windows.Forms.MenuStrip()
        Me.line1 = New System.Windows.Forms.ToolStripSeparator()
        Me.pd = New System.Windows.Forms.ToolStripSeparator()
        Me.pd2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoveUpdateHyphen1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReportsHyphen = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoveUpdateHyphen2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pal = New System.Windows.Forms.ToolStripSeparator()
        Me.par = New System.Windows.Forms.ToolStripSeparator()
        Me.space_Renamed = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPresortElectronicfilesHyphen = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsHyphen1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsHyphen2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsHyphen3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAboutHyphen = New System.Windows.Forms.ToolStripSeparator()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.cmdCancelNcoa = New System.Windows.Forms.Button()
        Me.cmdADMCancel = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblautoview = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.lblRecordCountWord = New System.Windows.Forms.Label()
        Me.lblRecordCount = New System.Windows.Forms.Label()
        Me.lblUnSortableRecordCount = New System.Windows.Forms.Label()
        Me.lblUnSortableCountWord = New System.Windows.Forms.Label()
        Me.pnlSidebar = New System.Windows.Forms.Panel()
        Me.TopHMenu = New System.Windows.Forms.MenuStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmrTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BackGround = New System.Windows.Forms.Panel()
        Me.lblCloudStorage = New System.Windows.Forms.Label()
        Me.lblCloudStorageTitle = New System.Windows.Forms.Label()
        Me.picFlag = New System.Windows.Forms.PictureBox()
        Me.lblJobName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblUSSortDate = New System.Windows.Forms.Label()
        Me.lblUSLookupDate = New System.Windows.Forms.Label()
        Me.lblUSCorDate = New System.Windows.Forms.Label()
        Me.lblDMDDatesFuture = New System.Windows.Forms.Label()
        Me.lblDMDDates = New System.Windows.Forms.Label()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.pnlWelcome = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.tabMainView = New System.Windows.Forms.TabControl()
        Me.tabNews = New System.Windows.Forms.TabPage()
        Me.tabLog = New System.Windows.Forms.TabPage()
        Me.lblUSSortDateData = New System.Windows.Forms.Label()
        Me.lblUSLookupDateData = New System.Windows.Forms.Label()
        Me.lblUSCorDateData = New System.Windows.Forms.Label()
        Me.lblDMDDatesFutureData = New System.Windows.Forms.Label()
        Me.lblDMDDatesData = New System.Windows.Forms.Label()
        Me.lblDatabaseInformationTitle = New System.Windows.Forms.Label()
        Me.pnlNewsFeed = New System.Windows.Forms.Panel()
        Me.lblNewsFeedTitle = New System.Windows.Forms.Label()
        Me.NewsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblTitleTM = New System.Windows.Forms.Label()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.mnuFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuADM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateFixedJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateODBCJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenRecentJobs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMergeJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJobWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJobWizardCanada = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJobWizardUnitedStates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJobWizardRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExtendedExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompanyInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddressmanagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCorrectionValidation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuValidation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuValidationReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCASSForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddMgtUnCorrect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPriorityDupe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDemographics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpperLower = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddressmanagementPCT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuValidGenderization = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilterMailing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplitDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuObscenityExtraction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddressLookup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLookupAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddressLookUpUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateCMAOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateCDLOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateExportAudit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateExportDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblMergedFilesHeader = New System.Windows.Forms.Label()
        Me.lblSortedRecordCount = New System.Windows.Forms.Label()
        Me.lblSortedCountWord = New System.Windows.Forms.Label()
        Me.mnuMoveUpdateReportsTransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsMatchessummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsCountsbykey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsEffectivemovedatedistribution = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsFootnote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsMatchesbystate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsMovetypebymonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsMovesbygenderandmonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsMoveswithinstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsNationaldeliveryindex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateReportsSummarybykey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateundo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateAccountStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityCA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityCASummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityCA1Month = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityCA3Month = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActicityCA1Year = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityUSSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityUS1Month = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActivityUS3Month = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateActicityUS1Year = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateOrderForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGeocoding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGeocodingRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMachineableAddon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnSort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintAllLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintAllLabelsNewLables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintAllLabelsNewLablesStackable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportLabelsToDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUSContainer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContainerBagLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContainersNewLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContainersNewLabelsStackable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortContainerStandardLegal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortContainerStackableLegal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUSPackageLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBundleLables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBundleNewLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBundleNewLabelsStackable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMonoPalletLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPalletStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPalletLegalSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintAllReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuValidationReport2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatementofMailing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCAStatementOfMailing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCASom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCaSomOld = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortUSQualReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortReportsQualification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortReportProduction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBagandBundle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeliveryOfficeVolumeSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPostageStatementFax = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortOutsideCountyReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPartialMailing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMailingPlan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortMailingPlanXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortMailingPlanZip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortElectronicfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortElectronicfilesEST = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortElectronicfilesPDX = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortElectronicfilesSSF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortElectronicfilesMaildat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLetterLables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowsPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDOSPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuiEnvelope = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsEDIMB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsAcronyms = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsUserAcronyms = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsGender = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserGender = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsQRC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsQRCCreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsQRCReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsQRCEncoder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPostalRatesView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPostalRates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewPostalRatesUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsiFuse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewsletter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEmailSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRemoteSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.LetterMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonalizedMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PublicationMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ALLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreatePCTJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailSuggestionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIconGear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIconQuestion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIconFace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIconEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIconFR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideNewsFeed = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOnline = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadOnlineJobToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManageSerialNumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsQRCAllReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.Standard3UpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortUSManifestReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortUSDropShipReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteSupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailSupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateOrderCA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveUpdateManagePAF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresortFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblImportFile = New System.Windows.Forms.TextBox()
        Me.mnuSaveAsOldJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabReleaseNotes = New System.Windows.Forms.TabPage()
        Me.webReleaseNotes = New System.Windows.Forms.WebBrowser()
        Me.pnlReleaseNotes = New System.Windows.Forms.Panel()
        Me.mnuSubscriptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManageClaimedSubscriptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSubscriptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdDownloadUpdates = New System.Windows.Forms.Button()
        Me.lblLoggedInUser = New System.Windows.Forms.Label()
        Me.toolSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOnlineLoginToCloud = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOnlineLogintoManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgMergedFileExpand = New System.Windows.Forms.PictureBox()
        Me.NewsTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lbxMergedFilesList = New System.Windows.Forms.ListBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEmailValidation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPhoneValidation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.OrderTransactionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshSubscriptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGeoCodingReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeatMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPCTFileCPC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPCTFileNighbourhood = New System.Windows.Forms.ToolStripMenuItem()
        Me.picChangeJobName = New System.Windows.Forms.PictureBox()
        Me.LeftVMenu.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.pnlSidebar.SuspendLayout()
        Me.TopHMenu.SuspendLayout()
        Me.BackGround.SuspendLayout()
        Me.pnlWelcome.SuspendLayout()
        Me.tabMainView.SuspendLayout()
        Me.tabNews.SuspendLayout()
        Me.tabLog.SuspendLayout()
        Me.pnlNewsFeed.SuspendLayout()
        Me.NewsPanel.SuspendLayout()
        Me.tabReleaseNotes.SuspendLayout()
        Me.pnlReleaseNotes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCopyright
        '
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblCopyright.Size = New System.Drawing.Size(60, 20)
        Me.lblCopyright.Text = ""
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.TabIndex = 0
        Me.lblCopyright.AutoSize = False
        Me.lblCopyright.Height = 40
        '
        'tmrTimeout: the session keep-alive, once a minute
        '
        Me.tmrTimeout.Interval = 60000
        '
        'NewsTimer: the news feed is read again every hour
        '
        Me.NewsTimer.Interval = 3600000
        '
        'LeftVMenu
        '
        Me.LeftVMenu.Name = "LeftVMenu"
        Me.LeftVMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileMenu, Me.mnuAddressmanagement, Me.mnuAddressLookup, Me.mnuMoveUpdate, Me.mnuGeocoding, Me.mnuPresort, Me.mnuPrint, Me.mnuTools, Me.mnuSubscriptions, Me.mnuHelpBar})
        Me.LeftVMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftVMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        '
        'line1
        '
        Me.line1.Name = "line1"
        '
        'pd
        '
        Me.pd.Name = "pd"
        '
        'pd2
        '
        Me.pd2.Name = "pd2"
        '
        'mnuMoveUpdateHyphen1
        '
        Me.mnuMoveUpdateHyphen1.Name = "mnuMoveUpdateHyphen1"
        '
        'ReportsHyphen
        '
        Me.ReportsHyphen.Name = "ReportsHyphen"
        '
        'mnuMoveUpdateHyphen2
        '
        Me.mnuMoveUpdateHyphen2.Name = "mnuMoveUpdateHyphen2"
        '
        'pal
        '
        Me.pal.Name = "pal"
        '
        'par
        '
        Me.par.Name = "par"
        '
        'space_Renamed
        '
        Me.space_Renamed.Name = "space_Renamed"
        '
        'mnuPresortElectronicfilesHyphen
        '
        Me.mnuPresortElectronicfilesHyphen.Name = "mnuPresortElectronicfilesHyphen"
        '
        'mnuToolsHyphen1
        '
        Me.mnuToolsHyphen1.Name = "mnuToolsHyphen1"
        '
        'mnuToolsHyphen2
        '
        Me.mnuToolsHyphen2.Name = "mnuToolsHyphen2"
        '
        'mnuToolsHyphen3
        '
        Me.mnuToolsHyphen3.Name = "mnuToolsHyphen3"
        '
        'mnuAboutHyphen
        '
        Me.mnuAboutHyphen.Name = "mnuAboutHyphen"
        '
        'pnlHeader
        '
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Size = New System.Drawing.Size(766, 136)
        Me.pnlHeader.TabIndex = 1
        Me.pnlHeader.Height = 110
        Me.pnlHeader.Controls.Add(Me.TopHMenu)
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Controls.Add(Me.lblTitleTM)
        Me.pnlHeader.Controls.Add(Me.lblJobName)
        Me.pnlHeader.Controls.Add(Me.picChangeJobName)
        Me.pnlHeader.Controls.Add(Me.picFlag)
        Me.pnlHeader.Controls.Add(Me.lblImportFile)
        Me.pnlHeader.Controls.Add(Me.lblLoggedInUser)
        Me.pnlHeader.Controls.Add(Me.lblRecordCountWord)
        Me.pnlHeader.Controls.Add(Me.lblRecordCount)
        Me.pnlHeader.Controls.Add(Me.lblUnSortableCountWord)
        Me.pnlHeader.Controls.Add(Me.lblUnSortableRecordCount)
        Me.pnlHeader.Controls.Add(Me.lblSortedCountWord)
        Me.pnlHeader.Controls.Add(Me.lblSortedRecordCount)
        Me.pnlHeader.Controls.Add(Me.ProgressBar)
        Me.pnlHeader.Controls.Add(Me.lblautoview)
        Me.pnlHeader.Controls.Add(Me.cmdCancel)
        Me.pnlHeader.Controls.Add(Me.cmdCancelNcoa)
        Me.pnlHeader.Controls.Add(Me.cmdADMCancel)
        '
        'cmdCancelNcoa
        '
        Me.cmdCancelNcoa.Name = "cmdCancelNcoa"
        Me.cmdCancelNcoa.Location = New System.Drawing.Point(8, 98)
        Me.cmdCancelNcoa.Size = New System.Drawing.Size(90, 26)
        Me.cmdCancelNcoa.Text = "Cancel"
        Me.cmdCancelNcoa.TabIndex = 2
        Me.cmdCancelNcoa.Visible = False
        '
        'cmdADMCancel
        '
        Me.cmdADMCancel.Name = "cmdADMCancel"
        Me.cmdADMCancel.Location = New System.Drawing.Point(108, 98)
        Me.cmdADMCancel.Size = New System.Drawing.Size(90, 26)
        Me.cmdADMCancel.Text = "Cancel"
        Me.cmdADMCancel.TabIndex = 3
        Me.cmdADMCancel.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Location = New System.Drawing.Point(658, 64)
        Me.cmdCancel.Size = New System.Drawing.Size(90, 26)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Visible = False
        '
        'lblautoview
        '
        Me.lblautoview.Name = "lblautoview"
        Me.lblautoview.Location = New System.Drawing.Point(588, 64)
        Me.lblautoview.Size = New System.Drawing.Size(60, 20)
        Me.lblautoview.Text = ""
        Me.lblautoview.AutoSize = True
        Me.lblautoview.TabIndex = 5
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Location = New System.Drawing.Point(318, 64)
        Me.ProgressBar.Size = New System.Drawing.Size(260, 20)
        Me.ProgressBar.TabIndex = 6
        '
        'picLogo
        '
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.picLogo.Size = New System.Drawing.Size(48, 48)
        Me.picLogo.TabIndex = 7
        Me.picLogo.Height = 60
        '
        'lblRecordCountWord
        '
        Me.lblRecordCountWord.Name = "lblRecordCountWord"
        Me.lblRecordCountWord.Location = New System.Drawing.Point(602, 8)
        Me.lblRecordCountWord.Size = New System.Drawing.Size(68, 20)
        Me.lblRecordCountWord.Text = "Records:"
        Me.lblRecordCountWord.AutoSize = True
        Me.lblRecordCountWord.TabIndex = 8
        '
        'lblRecordCount
        '
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Location = New System.Drawing.Point(680, 8)
        Me.lblRecordCount.Size = New System.Drawing.Size(60, 20)
        Me.lblRecordCount.Text = "0"
        Me.lblRecordCount.AutoSize = True
        Me.lblRecordCount.TabIndex = 9
        '
        'lblUnSortableRecordCount
        '
        Me.lblUnSortableRecordCount.Name = "lblUnSortableRecordCount"
        Me.lblUnSortableRecordCount.Location = New System.Drawing.Point(107, 64)
        Me.lblUnSortableRecordCount.Size = New System.Drawing.Size(60, 20)
        Me.lblUnSortableRecordCount.Text = "0"
        Me.lblUnSortableRecordCount.AutoSize = True
        Me.lblUnSortableRecordCount.TabIndex = 10
        '
        'lblUnSortableCountWord
        '
        Me.lblUnSortableCountWord.Name = "lblUnSortableCountWord"
        Me.lblUnSortableCountWord.Location = New System.Drawing.Point(8, 64)
        Me.lblUnSortableCountWord.Size = New System.Drawing.Size(89, 20)
        Me.lblUnSortableCountWord.Text = "Unsortable:"
        Me.lblUnSortableCountWord.AutoSize = True
        Me.lblUnSortableCountWord.TabIndex = 11
        '
        'pnlSidebar
        '
        Me.pnlSidebar.Name = "pnlSidebar"
        Me.pnlSidebar.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSidebar.Size = New System.Drawing.Size(140, 60)
        Me.pnlSidebar.TabIndex = 12
        Me.pnlSidebar.Width = 230
        Me.pnlSidebar.Controls.Add(Me.LeftVMenu)
        Me.pnlSidebar.Controls.Add(Me.picLogo)
        Me.pnlSidebar.Controls.Add(Me.lblCopyright)
        '
        'TopHMenu
        '
        Me.TopHMenu.Name = "TopHMenu"
        Me.TopHMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIconGear, Me.mnuIconQuestion, Me.mnuIconFace, Me.mnuIconEN, Me.mnuIconFR})
        Me.TopHMenu.Dock = System.Windows.Forms.DockStyle.Right
        Me.TopHMenu.AutoSize = True
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'BackGround
        '
        Me.BackGround.Name = "BackGround"
        Me.BackGround.Location = New System.Drawing.Point(8, 76)
        Me.BackGround.Size = New System.Drawing.Size(762, 177)
        Me.BackGround.TabIndex = 13
        Me.BackGround.Controls.Add(Me.lblDatabaseInformationTitle)
        Me.BackGround.Controls.Add(Me.lblDMDDates)
        Me.BackGround.Controls.Add(Me.lblDMDDatesData)
        Me.BackGround.Controls.Add(Me.lblDMDDatesFuture)
        Me.BackGround.Controls.Add(Me.lblDMDDatesFutureData)
        Me.BackGround.Controls.Add(Me.lblUSCorDate)
        Me.BackGround.Controls.Add(Me.lblUSCorDateData)
        Me.BackGround.Controls.Add(Me.lblUSLookupDate)
        Me.BackGround.Controls.Add(Me.lblUSLookupDateData)
        Me.BackGround.Controls.Add(Me.lblUSSortDate)
        Me.BackGround.Controls.Add(Me.lblUSSortDateData)
        Me.BackGround.Controls.Add(Me.cmdDownloadUpdates)
        Me.BackGround.Controls.Add(Me.Label2)
        Me.BackGround.Controls.Add(Me.lblCloudStorageTitle)
        Me.BackGround.Controls.Add(Me.lblCloudStorage)
        Me.BackGround.Controls.Add(Me.lblMergedFilesHeader)
        Me.BackGround.Controls.Add(Me.imgMergedFileExpand)
        Me.BackGround.Controls.Add(Me.lbxMergedFilesList)
        '
        'lblCloudStorage
        '
        Me.lblCloudStorage.Name = "lblCloudStorage"
        Me.lblCloudStorage.Location = New System.Drawing.Point(128, 70)
        Me.lblCloudStorage.Size = New System.Drawing.Size(60, 20)
        Me.lblCloudStorage.Text = ""
        Me.lblCloudStorage.AutoSize = True
        Me.lblCloudStorage.TabIndex = 14
        '
        'lblCloudStorageTitle
        '
        Me.lblCloudStorageTitle.Name = "lblCloudStorageTitle"
        Me.lblCloudStorageTitle.Location = New System.Drawing.Point(8, 70)
        Me.lblCloudStorageTitle.Size = New System.Drawing.Size(110, 20)
        Me.lblCloudStorageTitle.Text = "Cloud Storage:"
        Me.lblCloudStorageTitle.AutoSize = True
        Me.lblCloudStorageTitle.TabIndex = 15
        '
        'picFlag
        '
        Me.picFlag.Name = "picFlag"
        Me.picFlag.Location = New System.Drawing.Point(284, 8)
        Me.picFlag.Size = New System.Drawing.Size(48, 48)
        Me.picFlag.TabIndex = 16
        '
        'lblJobName
        '
        Me.lblJobName.Name = "lblJobName"
        Me.lblJobName.Location = New System.Drawing.Point(156, 8)
        Me.lblJobName.Size = New System.Drawing.Size(60, 20)
        Me.lblJobName.Text = ""
        Me.lblJobName.AutoSize = True
        Me.lblJobName.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(625, 36)
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.Text = ""
        Me.Label2.AutoSize = True
        Me.Label2.TabIndex = 18
        '
        'lblUSSortDate
        '
        Me.lblUSSortDate.Name = "lblUSSortDate"
        Me.lblUSSortDate.Location = New System.Drawing.Point(275, 36)
        Me.lblUSSortDate.Size = New System.Drawing.Size(124, 20)
        Me.lblUSSortDate.Text = "US presort data:"
        Me.lblUSSortDate.AutoSize = True
        Me.lblUSSortDate.TabIndex = 19
        '
        'lblUSLookupDate
        '
        Me.lblUSLookupDate.Name = "lblUSLookupDate"
        Me.lblUSLookupDate.Location = New System.Drawing.Point(78, 36)
        Me.lblUSLookupDate.Size = New System.Drawing.Size(117, 20)
        Me.lblUSLookupDate.Text = "US lookup data:"
        Me.lblUSLookupDate.AutoSize = True
        Me.lblUSLookupDate.TabIndex = 20
        '
        'lblUSCorDate
        '
        Me.lblUSCorDate.Name = "lblUSCorDate"
        Me.lblUSCorDate.Location = New System.Drawing.Point(599, 8)
        Me.lblUSCorDate.Size = New System.Drawing.Size(145, 20)
        Me.lblUSCorDate.Text = "US correction data:"
        Me.lblUSCorDate.AutoSize = True
        Me.lblUSCorDate.TabIndex = 21
        '
        'lblDMDDatesFuture
        '
        Me.lblDMDDatesFuture.Name = "lblDMDDatesFuture"
        Me.lblDMDDatesFuture.Location = New System.Drawing.Point(360, 8)
        Me.lblDMDDatesFuture.Size = New System.Drawing.Size(159, 20)
        Me.lblDMDDatesFuture.Text = "Canadian future data:"
        Me.lblDMDDatesFuture.AutoSize = True
        Me.lblDMDDatesFuture.TabIndex = 22
        '
        'lblDMDDates
        '
        Me.lblDMDDates.Name = "lblDMDDates"
        Me.lblDMDDates.Location = New System.Drawing.Point(170, 8)
        Me.lblDMDDates.Size = New System.Drawing.Size(110, 20)
        Me.lblDMDDates.Text = "Canadian data:"
        Me.lblDMDDates.AutoSize = True
        Me.lblDMDDates.TabIndex = 23
        '
        'txtInfo
        '
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInfo.Size = New System.Drawing.Size(180, 22)
        Me.txtInfo.TabIndex = 24
        Me.txtInfo.Multiline = True
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        '
        'pnlWelcome
        '
        Me.pnlWelcome.Name = "pnlWelcome"
        Me.pnlWelcome.Location = New System.Drawing.Point(8, 261)
        Me.pnlWelcome.Size = New System.Drawing.Size(140, 68)
        Me.pnlWelcome.TabIndex = 25
        Me.pnlWelcome.Controls.Add(Me.PictureBox1)
        '
        'lblTitle
        '
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(68, 20)
        Me.lblTitle.Text = "iAddress"
        Me.lblTitle.AutoSize = True
        Me.lblTitle.TabIndex = 26
        '
        'tabMainView
        '
        Me.tabMainView.Name = "tabMainView"
        Me.tabMainView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMainView.Size = New System.Drawing.Size(804, 371)
        Me.tabMainView.TabIndex = 27
        Me.tabMainView.Controls.Add(Me.tabNews)
        Me.tabMainView.Controls.Add(Me.tabLog)
        Me.tabMainView.Controls.Add(Me.tabReleaseNotes)
        '
        'tabNews
        '
        Me.tabNews.Name = "tabNews"
        Me.tabNews.Size = New System.Drawing.Size(788, 341)
        Me.tabNews.Text = "News"
        Me.tabNews.Controls.Add(Me.pnlNewsFeed)
        Me.tabNews.Controls.Add(Me.BackGround)
        Me.tabNews.Controls.Add(Me.pnlWelcome)
        '
        'tabLog
        '
        Me.tabLog.Name = "tabLog"
        Me.tabLog.Size = New System.Drawing.Size(788, 341)
        Me.tabLog.Text = "Log"
        Me.tabLog.Controls.Add(Me.txtInfo)
        '
        'lblUSSortDateData
        '
        Me.lblUSSortDateData.Name = "lblUSSortDateData"
        Me.lblUSSortDateData.Location = New System.Drawing.Point(409, 36)
        Me.lblUSSortDateData.Size = New System.Drawing.Size(60, 20)
        Me.lblUSSortDateData.Text = ""
        Me.lblUSSortDateData.AutoSize = True
        Me.lblUSSortDateData.TabIndex = 28
        '
        'lblUSLookupDateData
        '
        Me.lblUSLookupDateData.Name = "lblUSLookupDateData"
        Me.lblUSLookupDateData.Location = New System.Drawing.Point(205, 36)
        Me.lblUSLookupDateData.Size = New System.Drawing.Size(60, 20)
        Me.lblUSLookupDateData.Text = ""
        Me.lblUSLookupDateData.AutoSize = True
        Me.lblUSLookupDateData.TabIndex = 29
        '
        'lblUSCorDateData
        '
        Me.lblUSCorDateData.Name = "lblUSCorDateData"
        Me.lblUSCorDateData.Location = New System.Drawing.Point(8, 36)
        Me.lblUSCorDateData.Size = New System.Drawing.Size(60, 20)
        Me.lblUSCorDateData.Text = ""
        Me.lblUSCorDateData.AutoSize = True
        Me.lblUSCorDateData.TabIndex = 30
        '
        'lblDMDDatesFutureData
        '
        Me.lblDMDDatesFutureData.Name = "lblDMDDatesFutureData"
        Me.lblDMDDatesFutureData.Location = New System.Drawing.Point(529, 8)
        Me.lblDMDDatesFutureData.Size = New System.Drawing.Size(60, 20)
        Me.lblDMDDatesFutureData.Text = ""
        Me.lblDMDDatesFutureData.AutoSize = True
        Me.lblDMDDatesFutureData.TabIndex = 31
        '
        'lblDMDDatesData
        '
        Me.lblDMDDatesData.Name = "lblDMDDatesData"
        Me.lblDMDDatesData.Location = New System.Drawing.Point(290, 8)
        Me.lblDMDDatesData.Size = New System.Drawing.Size(60, 20)
        Me.lblDMDDatesData.Text = ""
        Me.lblDMDDatesData.AutoSize = True
        Me.lblDMDDatesData.TabIndex = 32
        '
        'lblDatabaseInformationTitle
        '
        Me.lblDatabaseInformationTitle.Name = "lblDatabaseInformationTitle"
        Me.lblDatabaseInformationTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblDatabaseInformationTitle.Size = New System.Drawing.Size(152, 20)
        Me.lblDatabaseInformationTitle.Text = "Database Information"
        Me.lblDatabaseInformationTitle.AutoSize = True
        Me.lblDatabaseInformationTitle.TabIndex = 33
        '
        'pnlNewsFeed
        '
        Me.pnlNewsFeed.Name = "pnlNewsFeed"
        Me.pnlNewsFeed.Location = New System.Drawing.Point(8, 8)
        Me.pnlNewsFeed.Size = New System.Drawing.Size(140, 60)
        Me.pnlNewsFeed.TabIndex = 34
        Me.pnlNewsFeed.Controls.Add(Me.NewsPanel)
        Me.pnlNewsFeed.Controls.Add(Me.lblNewsFeedTitle)
        '
        'lblNewsFeedTitle
        '
        Me.lblNewsFeedTitle.Name = "lblNewsFeedTitle"
        Me.lblNewsFeedTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNewsFeedTitle.Size = New System.Drawing.Size(60, 20)
        Me.lblNewsFeedTitle.Text = "News"
        Me.lblNewsFeedTitle.AutoSize = True
        Me.lblNewsFeedTitle.TabIndex = 35
        '
        'NewsPanel
        '
        Me.NewsPanel.Name = "NewsPanel"
        Me.NewsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NewsPanel.Size = New System.Drawing.Size(140, 60)
        Me.NewsPanel.TabIndex = 36
        Me.NewsPanel.AutoScroll = True
        Me.NewsPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.NewsPanel.WrapContents = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'lblTitleTM
        '
        Me.lblTitleTM.Name = "lblTitleTM"
        Me.lblTitleTM.Location = New System.Drawing.Point(86, 8)
        Me.lblTitleTM.Size = New System.Drawing.Size(60, 20)
        Me.lblTitleTM.Text = "TM"
        Me.lblTitleTM.AutoSize = True
        Me.lblTitleTM.TabIndex = 37
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.TabIndex = 38
        '
        'mnuFileMenu
        '
        Me.mnuFileMenu.Name = "mnuFileMenu"
        Me.mnuFileMenu.Text = "File"
        Me.mnuFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateJob, Me.mnuCreatePCTJob, Me.mnuADM, Me.mnuCreateFixedJob, Me.mnuCreateODBCJob, Me.line1, Me.mnuOpenJob, Me.mnuOpenRecentJobs, Me.mnuFileOnline, Me.mnuSaveJob, Me.mnuSaveAsOldJob, Me.mnuMergeJob, Me.pd, Me.mnuJobWizard, Me.pd2, Me.mnuViewDatabase, Me.mnuExportDatabase, Me.mnuFileExtendedExport, Me.space_Renamed, Me.mnuCompanyInformation, Me.mnuPreferences, Me.ToolStripSeparator1, Me.mnuExit})
        '
        'mnuCreateJob
        '
        Me.mnuCreateJob.Name = "mnuCreateJob"
        Me.mnuCreateJob.Text = "Create Job"
        '
        'mnuADM
        '
        Me.mnuADM.Name = "mnuADM"
        Me.mnuADM.Text = "Create Job with AddressMiner"
        '
        'mnuCreateFixedJob
        '
        Me.mnuCreateFixedJob.Name = "mnuCreateFixedJob"
        Me.mnuCreateFixedJob.Text = "Create Job from Fixed Length File"
        '
        'mnuCreateODBCJob
        '
        Me.mnuCreateODBCJob.Name = "mnuCreateODBCJob"
        Me.mnuCreateODBCJob.Text = "Create Job from ODBC Source"
        '
        'mnuOpenJob
        '
        Me.mnuOpenJob.Name = "mnuOpenJob"
        Me.mnuOpenJob.Text = "Open Job"
        '
        'mnuOpenRecentJobs
        '
        Me.mnuOpenRecentJobs.Name = "mnuOpenRecentJobs"
        Me.mnuOpenRecentJobs.Text = "Open Recent Jobs"
        '
        'mnuSaveJob
        '
        Me.mnuSaveJob.Name = "mnuSaveJob"
        Me.mnuSaveJob.Text = "Save Job"
        '
        'mnuMergeJob
        '
        Me.mnuMergeJob.Name = "mnuMergeJob"
        Me.mnuMergeJob.Text = "Merge Job"
        '
        'mnuJobWizard
        '
        Me.mnuJobWizard.Name = "mnuJobWizard"
        Me.mnuJobWizard.Text = "Job Wizard"
        Me.mnuJobWizard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuJobWizardCanada, Me.mnuJobWizardUnitedStates, Me.mnuJobWizardRun})
        '
        'mnuJobWizardCanada
        '
        Me.mnuJobWizardCanada.Name = "mnuJobWizardCanada"
        Me.mnuJobWizardCanada.Text = "Canada"
        '
        'mnuJobWizardUnitedStates
        '
        Me.mnuJobWizardUnitedStates.Name = "mnuJobWizardUnitedStates"
        Me.mnuJobWizardUnitedStates.Text = "United States"
        '
        'mnuJobWizardRun
        '
        Me.mnuJobWizardRun.Name = "mnuJobWizardRun"
        Me.mnuJobWizardRun.Text = "Run Saved Job"
        '
        'mnuViewDatabase
        '
        Me.mnuViewDatabase.Name = "mnuViewDatabase"
        Me.mnuViewDatabase.Text = "View Database"
        '
        'mnuExportDatabase
        '
        Me.mnuExportDatabase.Name = "mnuExportDatabase"
        Me.mnuExportDatabase.Text = "Export Database"
        '
        'mnuFileExtendedExport
        '
        Me.mnuFileExtendedExport.Name = "mnuFileExtendedExport"
        Me.mnuFileExtendedExport.Text = "Extended Export"
        '
        'mnuCompanyInformation
        '
        Me.mnuCompanyInformation.Name = "mnuCompanyInformation"
        Me.mnuCompanyInformation.Text = "Company Information"
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Name = "mnuPreferences"
        Me.mnuPreferences.Text = "Preferences"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "Exit"
        '
        'mnuAddressmanagement
        '
        Me.mnuAddressmanagement.Name = "mnuAddressmanagement"
        Me.mnuAddressmanagement.Text = "Address Management"
        Me.mnuAddressmanagement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCorrectionValidation, Me.mnuValidation, Me.mnuValidationReport, Me.mnuCASSForm, Me.mnuAddMgtUnCorrect, Me.ToolStripSeparator2, Me.mnuPriorityDupe, Me.mnuUpperLower, Me.mnuValidGenderization, Me.mnuDemographics, Me.mnuAddressmanagementPCT, Me.mnuFilterMailing, Me.mnuSplitDatabase, Me.mnuObscenityExtraction, Me.ToolStripSeparator6, Me.mnuEmailValidation, Me.mnuPhoneValidation})
        '
        'mnuCorrectionValidation
        '
        Me.mnuCorrectionValidation.Name = "mnuCorrectionValidation"
        Me.mnuCorrectionValidation.Text = "Correction and Validation"
        '
        'mnuValidation
        '
        Me.mnuValidation.Name = "mnuValidation"
        Me.mnuValidation.Text = "Validation"
        '
        'mnuValidationReport
        '
        Me.mnuValidationReport.Name = "mnuValidationReport"
        Me.mnuValidationReport.Text = "Validation Report"
        '
        'mnuCASSForm
        '
        Me.mnuCASSForm.Name = "mnuCASSForm"
        Me.mnuCASSForm.Text = "CASS Form"
        '
        'mnuAddMgtUnCorrect
        '
        Me.mnuAddMgtUnCorrect.Name = "mnuAddMgtUnCorrect"
        Me.mnuAddMgtUnCorrect.Text = "Undo Correction"
        '
        'mnuPriorityDupe
        '
        Me.mnuPriorityDupe.Name = "mnuPriorityDupe"
        Me.mnuPriorityDupe.Text = "Duplicates"
        '
        'mnuDemographics
        '
        Me.mnuDemographics.Name = "mnuDemographics"
        Me.mnuDemographics.Text = "Demographics"
        '
        'mnuUpperLower
        '
        Me.mnuUpperLower.Name = "mnuUpperLower"
        Me.mnuUpperLower.Text = "Upper Lower Case"
        '
        'mnuAddressmanagementPCT
        '
        Me.mnuAddressmanagementPCT.Name = "mnuAddressmanagementPCT"
        Me.mnuAddressmanagementPCT.Text = "Precision Targeter"
        '
        'mnuValidGenderization
        '
        Me.mnuValidGenderization.Name = "mnuValidGenderization"
        Me.mnuValidGenderization.Text = "Genderization"
        '
        'mnuFilterMailing
        '
        Me.mnuFilterMailing.Name = "mnuFilterMailing"
        Me.mnuFilterMailing.Text = "Filter Mailing"
        '
        'mnuSplitDatabase
        '
        Me.mnuSplitDatabase.Name = "mnuSplitDatabase"
        Me.mnuSplitDatabase.Text = "Split Database"
        '
        'mnuObscenityExtraction
        '
        Me.mnuObscenityExtraction.Name = "mnuObscenityExtraction"
        Me.mnuObscenityExtraction.Text = "Obscenity Extraction"
        '
        'mnuAddressLookup
        '
        Me.mnuAddressLookup.Name = "mnuAddressLookup"
        Me.mnuAddressLookup.Text = "Address Lookup"
        Me.mnuAddressLookup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLookupAddress, Me.mnuAddressLookUpUS})
        '
        'mnuLookupAddress
        '
        Me.mnuLookupAddress.Name = "mnuLookupAddress"
        Me.mnuLookupAddress.Text = "Canadian Address Lookup"
        '
        'mnuAddressLookUpUS
        '
        Me.mnuAddressLookUpUS.Name = "mnuAddressLookUpUS"
        Me.mnuAddressLookUpUS.Text = "US Address Lookup"
        '
        'mnuMoveUpdate
        '
        Me.mnuMoveUpdate.Name = "mnuMoveUpdate"
        Me.mnuMoveUpdate.Text = "Move Update"
        Me.mnuMoveUpdate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateProcess, Me.mnuMoveUpdateExport, Me.mnuMoveUpdateview, Me.mnuMoveUpdateHyphen1, Me.mnuMoveUpdateReports, Me.mnuMoveUpdateundo, Me.mnuMoveUpdateHyphen2, Me.mnuMoveUpdateAccountStatus, Me.mnuMoveUpdateActivity, Me.mnuMoveUpdateOrderForm, Me.mnuMoveUpdateOrderCA, Me.mnuMoveUpdateManagePAF})
        '
        'mnuMoveUpdateProcess
        '
        Me.mnuMoveUpdateProcess.Name = "mnuMoveUpdateProcess"
        Me.mnuMoveUpdateProcess.Text = "Process"
        Me.mnuMoveUpdateProcess.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateCMAOnly, Me.mnuMoveUpdateCDLOnly})
        '
        'mnuMoveUpdateCMAOnly
        '
        Me.mnuMoveUpdateCMAOnly.Name = "mnuMoveUpdateCMAOnly"
        Me.mnuMoveUpdateCMAOnly.Text = "CMA Only"
        '
        'mnuMoveUpdateCDLOnly
        '
        Me.mnuMoveUpdateCDLOnly.Name = "mnuMoveUpdateCDLOnly"
        Me.mnuMoveUpdateCDLOnly.Text = "CDL Only"
        '
        'mnuMoveUpdateExport
        '
        Me.mnuMoveUpdateExport.Name = "mnuMoveUpdateExport"
        Me.mnuMoveUpdateExport.Text = "Export"
        Me.mnuMoveUpdateExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateExportAudit, Me.mnuMoveUpdateExportDatabase})
        '
        'mnuMoveUpdateExportAudit
        '
        Me.mnuMoveUpdateExportAudit.Name = "mnuMoveUpdateExportAudit"
        Me.mnuMoveUpdateExportAudit.Text = "Audit"
        '
        'mnuMoveUpdateExportDatabase
        '
        Me.mnuMoveUpdateExportDatabase.Name = "mnuMoveUpdateExportDatabase"
        Me.mnuMoveUpdateExportDatabase.Text = "Database"
        '
        'mnuMoveUpdateview
        '
        Me.mnuMoveUpdateview.Name = "mnuMoveUpdateview"
        Me.mnuMoveUpdateview.Text = "View"
        '
        'mnuMoveUpdateReports
        '
        Me.mnuMoveUpdateReports.Name = "mnuMoveUpdateReports"
        Me.mnuMoveUpdateReports.Text = "Reports"
        Me.mnuMoveUpdateReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateReportsTransaction, Me.mnuMoveUpdateReportsMatchessummary, Me.mnuMoveUpdateReportsCountsbykey, Me.mnuMoveUpdateReportsEffectivemovedatedistribution, Me.mnuMoveUpdateReportsFootnote, Me.mnuMoveUpdateReportsMatchesbystate, Me.mnuMoveUpdateReportsMovetypebymonth, Me.mnuMoveUpdateReportsMovesbygenderandmonth, Me.mnuMoveUpdateReportsMoveswithinstate, Me.mnuMoveUpdateReportsNationaldeliveryindex, Me.mnuMoveUpdateReportsSummarybykey})
        '
        'lblMergedFilesHeader
        '
        Me.lblMergedFilesHeader.Name = "lblMergedFilesHeader"
        Me.lblMergedFilesHeader.Location = New System.Drawing.Point(198, 70)
        Me.lblMergedFilesHeader.Size = New System.Drawing.Size(96, 20)
        Me.lblMergedFilesHeader.Text = "Merged Files"
        Me.lblMergedFilesHeader.AutoSize = True
        Me.lblMergedFilesHeader.TabIndex = 39
        '
        'lblSortedRecordCount
        '
        Me.lblSortedRecordCount.Name = "lblSortedRecordCount"
        Me.lblSortedRecordCount.Location = New System.Drawing.Point(248, 64)
        Me.lblSortedRecordCount.Size = New System.Drawing.Size(60, 20)
        Me.lblSortedRecordCount.Text = "0"
        Me.lblSortedRecordCount.AutoSize = True
        Me.lblSortedRecordCount.TabIndex = 40
        '
        'lblSortedCountWord
        '
        Me.lblSortedCountWord.Name = "lblSortedCountWord"
        Me.lblSortedCountWord.Location = New System.Drawing.Point(177, 64)
        Me.lblSortedCountWord.Size = New System.Drawing.Size(61, 20)
        Me.lblSortedCountWord.Text = "Sorted:"
        Me.lblSortedCountWord.AutoSize = True
        Me.lblSortedCountWord.TabIndex = 41
        '
        'mnuMoveUpdateReportsTransaction
        '
        Me.mnuMoveUpdateReportsTransaction.Name = "mnuMoveUpdateReportsTransaction"
        Me.mnuMoveUpdateReportsTransaction.Text = "Transaction"
        '
        'mnuMoveUpdateReportsMatchessummary
        '
        Me.mnuMoveUpdateReportsMatchessummary.Name = "mnuMoveUpdateReportsMatchessummary"
        Me.mnuMoveUpdateReportsMatchessummary.Text = "Matches Summary"
        '
        'mnuMoveUpdateReportsCountsbykey
        '
        Me.mnuMoveUpdateReportsCountsbykey.Name = "mnuMoveUpdateReportsCountsbykey"
        Me.mnuMoveUpdateReportsCountsbykey.Text = "Counts by Key"
        '
        'mnuMoveUpdateReportsEffectivemovedatedistribution
        '
        Me.mnuMoveUpdateReportsEffectivemovedatedistribution.Name = "mnuMoveUpdateReportsEffectivemovedatedistribution"
        Me.mnuMoveUpdateReportsEffectivemovedatedistribution.Text = "Effective Move Date Distribution"
        '
        'mnuMoveUpdateReportsFootnote
        '
        Me.mnuMoveUpdateReportsFootnote.Name = "mnuMoveUpdateReportsFootnote"
        Me.mnuMoveUpdateReportsFootnote.Text = "Footnote"
        '
        'mnuMoveUpdateReportsMatchesbystate
        '
        Me.mnuMoveUpdateReportsMatchesbystate.Name = "mnuMoveUpdateReportsMatchesbystate"
        Me.mnuMoveUpdateReportsMatchesbystate.Text = "Matches by State"
        '
        'mnuMoveUpdateReportsMovetypebymonth
        '
        Me.mnuMoveUpdateReportsMovetypebymonth.Name = "mnuMoveUpdateReportsMovetypebymonth"
        Me.mnuMoveUpdateReportsMovetypebymonth.Text = "Move Type by Month"
        '
        'mnuMoveUpdateReportsMovesbygenderandmonth
        '
        Me.mnuMoveUpdateReportsMovesbygenderandmonth.Name = "mnuMoveUpdateReportsMovesbygenderandmonth"
        Me.mnuMoveUpdateReportsMovesbygenderandmonth.Text = "Moves by Gender and Month"
        '
        'mnuMoveUpdateReportsMoveswithinstate
        '
        Me.mnuMoveUpdateReportsMoveswithinstate.Name = "mnuMoveUpdateReportsMoveswithinstate"
        Me.mnuMoveUpdateReportsMoveswithinstate.Text = "Moves within State"
        '
        'mnuMoveUpdateReportsNationaldeliveryindex
        '
        Me.mnuMoveUpdateReportsNationaldeliveryindex.Name = "mnuMoveUpdateReportsNationaldeliveryindex"
        Me.mnuMoveUpdateReportsNationaldeliveryindex.Text = "National Delivery Index"
        '
        'mnuMoveUpdateReportsSummarybykey
        '
        Me.mnuMoveUpdateReportsSummarybykey.Name = "mnuMoveUpdateReportsSummarybykey"
        Me.mnuMoveUpdateReportsSummarybykey.Text = "Summary by Key"
        '
        'mnuMoveUpdateundo
        '
        Me.mnuMoveUpdateundo.Name = "mnuMoveUpdateundo"
        Me.mnuMoveUpdateundo.Text = "Undo"
        '
        'mnuMoveUpdateAccountStatus
        '
        Me.mnuMoveUpdateAccountStatus.Name = "mnuMoveUpdateAccountStatus"
        Me.mnuMoveUpdateAccountStatus.Text = "Account Status"
        '
        'mnuMoveUpdateActivity
        '
        Me.mnuMoveUpdateActivity.Name = "mnuMoveUpdateActivity"
        Me.mnuMoveUpdateActivity.Text = "Activity"
        Me.mnuMoveUpdateActivity.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateActivityCA, Me.mnuMoveUpdateActivityUS})
        '
        'mnuMoveUpdateActivityCA
        '
        Me.mnuMoveUpdateActivityCA.Name = "mnuMoveUpdateActivityCA"
        Me.mnuMoveUpdateActivityCA.Text = "Canada"
        Me.mnuMoveUpdateActivityCA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateActivityCASummary, Me.mnuMoveUpdateActivityCA1Month, Me.mnuMoveUpdateActivityCA3Month, Me.mnuMoveUpdateActicityCA1Year})
        '
        'mnuMoveUpdateActivityCASummary
        '
        Me.mnuMoveUpdateActivityCASummary.Name = "mnuMoveUpdateActivityCASummary"
        Me.mnuMoveUpdateActivityCASummary.Text = "Summary"
        '
        'mnuMoveUpdateActivityCA1Month
        '
        Me.mnuMoveUpdateActivityCA1Month.Name = "mnuMoveUpdateActivityCA1Month"
        Me.mnuMoveUpdateActivityCA1Month.Text = "1 Month"
        '
        'mnuMoveUpdateActivityCA3Month
        '
        Me.mnuMoveUpdateActivityCA3Month.Name = "mnuMoveUpdateActivityCA3Month"
        Me.mnuMoveUpdateActivityCA3Month.Text = "3 Months"
        '
        'mnuMoveUpdateActicityCA1Year
        '
        Me.mnuMoveUpdateActicityCA1Year.Name = "mnuMoveUpdateActicityCA1Year"
        Me.mnuMoveUpdateActicityCA1Year.Text = "1 Year"
        '
        'mnuMoveUpdateActivityUS
        '
        Me.mnuMoveUpdateActivityUS.Name = "mnuMoveUpdateActivityUS"
        Me.mnuMoveUpdateActivityUS.Text = "United States"
        Me.mnuMoveUpdateActivityUS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpdateActivityUSSummary, Me.mnuMoveUpdateActivityUS1Month, Me.mnuMoveUpdateActivityUS3Month, Me.mnuMoveUpdateActicityUS1Year})
        '
        'mnuMoveUpdateActivityUSSummary
        '
        Me.mnuMoveUpdateActivityUSSummary.Name = "mnuMoveUpdateActivityUSSummary"
        Me.mnuMoveUpdateActivityUSSummary.Text = "Summary"
        '
        'mnuMoveUpdateActivityUS1Month
        '
        Me.mnuMoveUpdateActivityUS1Month.Name = "mnuMoveUpdateActivityUS1Month"
        Me.mnuMoveUpdateActivityUS1Month.Text = "1 Month"
        '
        'mnuMoveUpdateActivityUS3Month
        '
        Me.mnuMoveUpdateActivityUS3Month.Name = "mnuMoveUpdateActivityUS3Month"
        Me.mnuMoveUpdateActivityUS3Month.Text = "3 Months"
        '
        'mnuMoveUpdateActicityUS1Year
        '
        Me.mnuMoveUpdateActicityUS1Year.Name = "mnuMoveUpdateActicityUS1Year"
        Me.mnuMoveUpdateActicityUS1Year.Text = "1 Year"
        '
        'mnuMoveUpdateOrderForm
        '
        Me.mnuMoveUpdateOrderForm.Name = "mnuMoveUpdateOrderForm"
        Me.mnuMoveUpdateOrderForm.Text = "Order Form"
        '
        'mnuGeocoding
        '
        Me.mnuGeocoding.Name = "mnuGeocoding"
        Me.mnuGeocoding.Text = "Geocoding"
        Me.mnuGeocoding.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGeocodingRun, Me.mnuGeoCodingReport, Me.HeatMapToolStripMenuItem})
        '
        'mnuGeocodingRun
        '
        Me.mnuGeocodingRun.Name = "mnuGeocodingRun"
        Me.mnuGeocodingRun.Text = "Run"
        '
        'mnuMachineableAddon
        '
        Me.mnuMachineableAddon.Name = "mnuMachineableAddon"
        Me.mnuMachineableAddon.Text = "Machineable Add-on"
        '
        'mnuPresort
        '
        Me.mnuPresort.Name = "mnuPresort"
        Me.mnuPresort.Text = "Presort"
        Me.mnuPresort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSort, Me.mnuUnSort, Me.mnuMachineableAddon, Me.mnuPresortFilter, Me.pal, Me.mnuPrintAllLabels, Me.mnuContainerBagLabels, Me.mnuBundleLables, Me.mnuMonoPalletLabels, Me.mnuUSContainer, Me.mnuUSPackageLabel, Me.mnuExportLabelsToDatabase, Me.par, Me.mnuPrintAllReports, Me.mnuValidationReport2, Me.mnuStatementofMailing, Me.mnuCAStatementOfMailing, Me.mnuPresortUSQualReports, Me.mnuBagandBundle, Me.mnuDeliveryOfficeVolumeSummary, Me.mnuPostageStatementFax, Me.mnuPresortOutsideCountyReports, Me.mnuPresortUSManifestReport, Me.mnuPresortUSDropShipReport, Me.mnuPartialMailing, Me.ReportsHyphen, Me.mnuMailingPlan, Me.mnuPresortElectronicfiles})
        '
        'mnuSort
        '
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort"
        '
        'mnuUnSort
        '
        Me.mnuUnSort.Name = "mnuUnSort"
        Me.mnuUnSort.Text = "Unsort"
        '
        'mnuPrintAllLabels
        '
        Me.mnuPrintAllLabels.Name = "mnuPrintAllLabels"
        Me.mnuPrintAllLabels.Text = "Print All Labels"
        Me.mnuPrintAllLabels.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintAllLabelsNewLables, Me.mnuPrintAllLabelsNewLablesStackable})
        '
        'mnuPrintAllLabelsNewLables
        '
        Me.mnuPrintAllLabelsNewLables.Name = "mnuPrintAllLabelsNewLables"
        Me.mnuPrintAllLabelsNewLables.Text = "New Labels"
        '
        'mnuPrintAllLabelsNewLablesStackable
        '
        Me.mnuPrintAllLabelsNewLablesStackable.Name = "mnuPrintAllLabelsNewLablesStackable"
        Me.mnuPrintAllLabelsNewLablesStackable.Text = "New Labels Stackable"
        '
        'mnuExportLabelsToDatabase
        '
        Me.mnuExportLabelsToDatabase.Name = "mnuExportLabelsToDatabase"
        Me.mnuExportLabelsToDatabase.Text = "Export Labels to Database"
        '
        'mnuUSContainer
        '
        Me.mnuUSContainer.Name = "mnuUSContainer"
        Me.mnuUSContainer.Text = "Tray and Sack Labels"
        '
        'mnuContainerBagLabels
        '
        Me.mnuContainerBagLabels.Name = "mnuContainerBagLabels"
        Me.mnuContainerBagLabels.Text = "Container Bag Labels"
        Me.mnuContainerBagLabels.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContainersNewLabels, Me.mnuContainersNewLabelsStackable, Me.mnuPresortContainerStandardLegal, Me.mnuPresortContainerStackableLegal, Me.Standard3UpToolStripMenuItem})
        '
        'mnuContainersNewLabels
        '
        Me.mnuContainersNewLabels.Name = "mnuContainersNewLabels"
        Me.mnuContainersNewLabels.Text = "Standard Letter (4/pg)"
        '
        'mnuContainersNewLabelsStackable
        '
        Me.mnuContainersNewLabelsStackable.Name = "mnuContainersNewLabelsStackable"
        Me.mnuContainersNewLabelsStackable.Text = "Stackable Letter (4/pg)"
        '
        'mnuPresortContainerStandardLegal
        '
        Me.mnuPresortContainerStandardLegal.Name = "mnuPresortContainerStandardLegal"
        Me.mnuPresortContainerStandardLegal.Text = "Standard Legal (6/pg)"
        '
        'mnuPresortContainerStackableLegal
        '
        Me.mnuPresortContainerStackableLegal.Name = "mnuPresortContainerStackableLegal"
        Me.mnuPresortContainerStackableLegal.Text = "Stackable Legal (6/pg)"
        '
        'mnuUSPackageLabel
        '
        Me.mnuUSPackageLabel.Name = "mnuUSPackageLabel"
        Me.mnuUSPackageLabel.Text = "Package Labels"
        '
        'mnuBundleLables
        '
        Me.mnuBundleLables.Name = "mnuBundleLables"
        Me.mnuBundleLables.Text = "Bundle Labels"
        Me.mnuBundleLables.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBundleNewLabels, Me.mnuBundleNewLabelsStackable})
        '
        'mnuBundleNewLabels
        '
        Me.mnuBundleNewLabels.Name = "mnuBundleNewLabels"
        Me.mnuBundleNewLabels.Text = "New Labels"
        '
        'mnuBundleNewLabelsStackable
        '
        Me.mnuBundleNewLabelsStackable.Name = "mnuBundleNewLabelsStackable"
        Me.mnuBundleNewLabelsStackable.Text = "New Labels Stackable"
        '
        'mnuMonoPalletLabels
        '
        Me.mnuMonoPalletLabels.Name = "mnuMonoPalletLabels"
        Me.mnuMonoPalletLabels.Text = "Pallet Labels"
        Me.mnuMonoPalletLabels.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPalletStandard, Me.mnuPalletLegalSize})
        '
        'mnuPalletStandard
        '
        Me.mnuPalletStandard.Name = "mnuPalletStandard"
        Me.mnuPalletStandard.Text = "Standard"
        '
        'mnuPalletLegalSize
        '
        Me.mnuPalletLegalSize.Name = "mnuPalletLegalSize"
        Me.mnuPalletLegalSize.Text = "Legal Size"
        '
        'mnuPrintAllReports
        '
        Me.mnuPrintAllReports.Name = "mnuPrintAllReports"
        Me.mnuPrintAllReports.Text = "Print All Reports"
        '
        'mnuValidationReport2
        '
        Me.mnuValidationReport2.Name = "mnuValidationReport2"
        Me.mnuValidationReport2.Text = "Validation Report"
        '
        'mnuStatementofMailing
        '
        Me.mnuStatementofMailing.Name = "mnuStatementofMailing"
        Me.mnuStatementofMailing.Text = "Statement of Mailing"
        '
        'mnuCAStatementOfMailing
        '
        Me.mnuCAStatementOfMailing.Name = "mnuCAStatementOfMailing"
        Me.mnuCAStatementOfMailing.Text = "Statement of Mailing"
        Me.mnuCAStatementOfMailing.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCASom, Me.mnuCaSomOld})
        '
        'mnuCASom
        '
        Me.mnuCASom.Name = "mnuCASom"
        Me.mnuCASom.Text = "Statement of Mailing"
        '
        'mnuCaSomOld
        '
        Me.mnuCaSomOld.Name = "mnuCaSomOld"
        Me.mnuCaSomOld.Text = "Statement of Mailing (Text)"
        '
        'mnuPresortUSQualReports
        '
        Me.mnuPresortUSQualReports.Name = "mnuPresortUSQualReports"
        Me.mnuPresortUSQualReports.Text = "Qualification Reports"
        Me.mnuPresortUSQualReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPresortReportsQualification, Me.mnuPresortReportProduction})
        '
        'mnuPresortReportsQualification
        '
        Me.mnuPresortReportsQualification.Name = "mnuPresortReportsQualification"
        Me.mnuPresortReportsQualification.Text = "Qualification"
        '
        'mnuPresortReportProduction
        '
        Me.mnuPresortReportProduction.Name = "mnuPresortReportProduction"
        Me.mnuPresortReportProduction.Text = "Production"
        '
        'mnuBagandBundle
        '
        Me.mnuBagandBundle.Name = "mnuBagandBundle"
        Me.mnuBagandBundle.Text = "Container and Bundle Report"
        Me.mnuBagandBundle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PDFToolStripMenuItem, Me.TextToolStripMenuItem})
        '
        'mnuDeliveryOfficeVolumeSummary
        '
        Me.mnuDeliveryOfficeVolumeSummary.Name = "mnuDeliveryOfficeVolumeSummary"
        Me.mnuDeliveryOfficeVolumeSummary.Text = "Delivery Office Volume Summary"
        Me.mnuDeliveryOfficeVolumeSummary.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PDFToolStripMenuItem1, Me.TextToolStripMenuItem1})
        '
        'mnuPostageStatementFax
        '
        Me.mnuPostageStatementFax.Name = "mnuPostageStatementFax"
        Me.mnuPostageStatementFax.Text = "Postage Statement"
        '
        'mnuPresortOutsideCountyReports
        '
        Me.mnuPresortOutsideCountyReports.Name = "mnuPresortOutsideCountyReports"
        Me.mnuPresortOutsideCountyReports.Text = "Outside County Reports"
        '
        'mnuPartialMailing
        '
        Me.mnuPartialMailing.Name = "mnuPartialMailing"
        Me.mnuPartialMailing.Text = "Partial Mailing"
        '
        'mnuMailingPlan
        '
        Me.mnuMailingPlan.Name = "mnuMailingPlan"
        Me.mnuMailingPlan.Text = "Mailing Plan"
        Me.mnuMailingPlan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSortMailingPlanXML, Me.mnuSortMailingPlanZip})
        '
        'mnuSortMailingPlanXML
        '
        Me.mnuSortMailingPlanXML.Name = "mnuSortMailingPlanXML"
        Me.mnuSortMailingPlanXML.Text = "Uncompressed (.xml/.txt)"
        '
        'mnuSortMailingPlanZip
        '
        Me.mnuSortMailingPlanZip.Name = "mnuSortMailingPlanZip"
        Me.mnuSortMailingPlanZip.Text = "Compressed (.zip)"
        '
        'mnuPresortElectronicfiles
        '
        Me.mnuPresortElectronicfiles.Name = "mnuPresortElectronicfiles"
        Me.mnuPresortElectronicfiles.Text = "Electronic Files"
        Me.mnuPresortElectronicfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPresortElectronicfilesEST, Me.mnuPresortElectronicfilesHyphen, Me.mnuPresortElectronicfilesPDX, Me.mnuPresortElectronicfilesSSF, Me.mnuPresortElectronicfilesMaildat})
        '
        'mnuPresortElectronicfilesEST
        '
        Me.mnuPresortElectronicfilesEST.Name = "mnuPresortElectronicfilesEST"
        Me.mnuPresortElectronicfilesEST.Text = "eST"
        '
        'mnuPresortElectronicfilesPDX
        '
        Me.mnuPresortElectronicfilesPDX.Name = "mnuPresortElectronicfilesPDX"
        Me.mnuPresortElectronicfilesPDX.Text = "PDX"
        '
        'mnuPresortElectronicfilesSSF
        '
        Me.mnuPresortElectronicfilesSSF.Name = "mnuPresortElectronicfilesSSF"
        Me.mnuPresortElectronicfilesSSF.Text = "Shipping Services File"
        '
        'mnuPresortElectronicfilesMaildat
        '
        Me.mnuPresortElectronicfilesMaildat.Name = "mnuPresortElectronicfilesMaildat"
        Me.mnuPresortElectronicfilesMaildat.Text = "Mail.dat"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLetterLables, Me.mnuWindowsPrint, Me.mnuDOSPrint, Me.mnuiEnvelope})
        '
        'mnuLetterLables
        '
        Me.mnuLetterLables.Name = "mnuLetterLables"
        Me.mnuLetterLables.Text = "Letter Labels"
        '
        'mnuWindowsPrint
        '
        Me.mnuWindowsPrint.Name = "mnuWindowsPrint"
        Me.mnuWindowsPrint.Text = "Windows Labels"
        '
        'mnuDOSPrint
        '
        Me.mnuDOSPrint.Name = "mnuDOSPrint"
        Me.mnuDOSPrint.Text = "DOS Labels"
        '
        'mnuiEnvelope
        '
        Me.mnuiEnvelope.Name = "mnuiEnvelope"
        Me.mnuiEnvelope.Text = "iEnvelope"
        '
        'mnuTools
        '
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "Tools"
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsEDIMB, Me.mnuToolsHyphen1, Me.mnuToolsAcronyms, Me.mnuToolsUserAcronyms, Me.mnuToolsGender, Me.mnuUserGender, Me.mnuToolsHyphen2, Me.mnuToolsQRC, Me.mnuToolsHyphen3, Me.mnuPostalRatesView, Me.mnuToolsiFuse, Me.mnuDownload})
        '
        'mnuToolsEDIMB
        '
        Me.mnuToolsEDIMB.Name = "mnuToolsEDIMB"
        Me.mnuToolsEDIMB.Text = "Encode IMb"
        '
        'mnuToolsAcronyms
        '
        Me.mnuToolsAcronyms.Name = "mnuToolsAcronyms"
        Me.mnuToolsAcronyms.Text = "Acronyms"
        '
        'mnuToolsUserAcronyms
        '
        Me.mnuToolsUserAcronyms.Name = "mnuToolsUserAcronyms"
        Me.mnuToolsUserAcronyms.Text = "User Acronyms"
        '
        'mnuToolsGender
        '
        Me.mnuToolsGender.Name = "mnuToolsGender"
        Me.mnuToolsGender.Text = "Gender"
        '
        'mnuUserGender
        '
        Me.mnuUserGender.Name = "mnuUserGender"
        Me.mnuUserGender.Text = "User Gender"
        '
        'mnuToolsQRC
        '
        Me.mnuToolsQRC.Name = "mnuToolsQRC"
        Me.mnuToolsQRC.Text = "QR Codes"
        Me.mnuToolsQRC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsQRCCreate, Me.mnuToolsQRCEncoder, Me.mnuToolsQRCReports, Me.mnuToolsQRCAllReports})
        '
        'mnuToolsQRCCreate
        '
        Me.mnuToolsQRCCreate.Name = "mnuToolsQRCCreate"
        Me.mnuToolsQRCCreate.Text = "Create"
        '
        'mnuToolsQRCReports
        '
        Me.mnuToolsQRCReports.Name = "mnuToolsQRCReports"
        Me.mnuToolsQRCReports.Text = "Reports"
        '
        'mnuToolsQRCEncoder
        '
        Me.mnuToolsQRCEncoder.Name = "mnuToolsQRCEncoder"
        Me.mnuToolsQRCEncoder.Text = "Encoder"
        '
        'mnuPostalRatesView
        '
        Me.mnuPostalRatesView.Name = "mnuPostalRatesView"
        Me.mnuPostalRatesView.Text = "Postal Rates"
        Me.mnuPostalRatesView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPostalRates, Me.mnuViewPostalRatesUS})
        '
        'mnuPostalRates
        '
        Me.mnuPostalRates.Name = "mnuPostalRates"
        Me.mnuPostalRates.Text = "Canada Post"
        Me.mnuPostalRates.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LetterMailToolStripMenuItem, Me.PersonalizedMailToolStripMenuItem, Me.PublicationMailToolStripMenuItem, Me.ALLToolStripMenuItem})
        '
        'mnuViewPostalRatesUS
        '
        Me.mnuViewPostalRatesUS.Name = "mnuViewPostalRatesUS"
        Me.mnuViewPostalRatesUS.Text = "USPS"
        '
        'mnuToolsiFuse
        '
        Me.mnuToolsiFuse.Name = "mnuToolsiFuse"
        Me.mnuToolsiFuse.Text = "iFuse"
        '
        'mnuDownload
        '
        Me.mnuDownload.Name = "mnuDownload"
        Me.mnuDownload.Text = "Download Updates"
        '
        'mnuHelpBar
        '
        Me.mnuHelpBar.Name = "mnuHelpBar"
        Me.mnuHelpBar.Text = "Help"
        Me.mnuHelpBar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.ToolStripSeparator3, Me.mnuEmailSupport, Me.EmailSupportToolStripMenuItem, Me.RemoteSupportToolStripMenuItem, Me.mnuHelpRemoteSupport, Me.EmailSuggestionsToolStripMenuItem, Me.ToolStripSeparator4, Me.mnuVersion, Me.mnuAboutHyphen, Me.mnuAbout})
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "Help"
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContent, Me.mnuNewsletter})
        '
        'mnuHelpContent
        '
        Me.mnuHelpContent.Name = "mnuHelpContent"
        Me.mnuHelpContent.Text = "Contents"
        '
        'mnuNewsletter
        '
        Me.mnuNewsletter.Name = "mnuNewsletter"
        Me.mnuNewsletter.Text = "Newsletter"
        '
        'mnuEmailSupport
        '
        Me.mnuEmailSupport.Name = "mnuEmailSupport"
        Me.mnuEmailSupport.Text = "Email Support"
        '
        'mnuHelpRemoteSupport
        '
        Me.mnuHelpRemoteSupport.Name = "mnuHelpRemoteSupport"
        Me.mnuHelpRemoteSupport.Text = "Remote Support"
        '
        'mnuVersion
        '
        Me.mnuVersion.Name = "mnuVersion"
        Me.mnuVersion.Text = "Version"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "About"
        '
        'LetterMailToolStripMenuItem
        '
        Me.LetterMailToolStripMenuItem.Name = "LetterMailToolStripMenuItem"
        Me.LetterMailToolStripMenuItem.Text = "Lettermail"
        '
        'PersonalizedMailToolStripMenuItem
        '
        Me.PersonalizedMailToolStripMenuItem.Name = "PersonalizedMailToolStripMenuItem"
        Me.PersonalizedMailToolStripMenuItem.Text = "Personalized Mail"
        '
        'PublicationMailToolStripMenuItem
        '
        Me.PublicationMailToolStripMenuItem.Name = "PublicationMailToolStripMenuItem"
        Me.PublicationMailToolStripMenuItem.Text = "Publications Mail"
        '
        'ALLToolStripMenuItem
        '
        Me.ALLToolStripMenuItem.Name = "ALLToolStripMenuItem"
        Me.ALLToolStripMenuItem.Text = "All"
        '
        'mnuCreatePCTJob
        '
        Me.mnuCreatePCTJob.Name = "mnuCreatePCTJob"
        Me.mnuCreatePCTJob.Text = "Create Job from Precision Targeter File"
        Me.mnuCreatePCTJob.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPCTFileCPC, Me.mnuPCTFileNighbourhood})
        '
        'EmailSuggestionsToolStripMenuItem
        '
        Me.EmailSuggestionsToolStripMenuItem.Name = "EmailSuggestionsToolStripMenuItem"
        Me.EmailSuggestionsToolStripMenuItem.Text = "Email Suggestions"
        '
        'mnuIconGear
        '
        Me.mnuIconGear.Name = "mnuIconGear"
        Me.mnuIconGear.Text = "Settings"
        '
        'mnuIconQuestion
        '
        Me.mnuIconQuestion.Name = "mnuIconQuestion"
        Me.mnuIconQuestion.Text = "Help"
        '
        'mnuIconFace
        '
        Me.mnuIconFace.Name = "mnuIconFace"
        Me.mnuIconFace.Text = "Account"
        Me.mnuIconFace.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOnlineLoginToCloud, Me.mnuOnlineLogintoManager, Me.ManageSerialNumbersToolStripMenuItem, Me.toolSeparator, Me.mnuHideNewsFeed, Me.LogoutToolStripMenuItem})
        '
        'mnuIconEN
        '
        Me.mnuIconEN.Name = "mnuIconEN"
        Me.mnuIconEN.Text = "EN"
        '
        'mnuIconFR
        '
        Me.mnuIconFR.Name = "mnuIconFR"
        Me.mnuIconFR.Text = "FR"
        '
        'mnuHideNewsFeed
        '
        Me.mnuHideNewsFeed.Name = "mnuHideNewsFeed"
        Me.mnuHideNewsFeed.Text = "Hide News Feed"
        '
        'LogoutToolStripMenuItem
        '
        Me.LogoutToolStripMenuItem.Name = "LogoutToolStripMenuItem"
        Me.LogoutToolStripMenuItem.Text = "Logout"
        '
        'mnuFileOnline
        '
        Me.mnuFileOnline.Name = "mnuFileOnline"
        Me.mnuFileOnline.Text = "Online Jobs"
        Me.mnuFileOnline.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadOnlineJobToolStripMenuItem})
        '
        'DownloadOnlineJobToolStripMenuItem
        '
        Me.DownloadOnlineJobToolStripMenuItem.Name = "DownloadOnlineJobToolStripMenuItem"
        Me.DownloadOnlineJobToolStripMenuItem.Text = "Download Online Job"
        '
        'ManageSerialNumbersToolStripMenuItem
        '
        Me.ManageSerialNumbersToolStripMenuItem.Name = "ManageSerialNumbersToolStripMenuItem"
        Me.ManageSerialNumbersToolStripMenuItem.Text = "Manage Serial Numbers"
        '
        'mnuToolsQRCAllReports
        '
        Me.mnuToolsQRCAllReports.Name = "mnuToolsQRCAllReports"
        Me.mnuToolsQRCAllReports.Text = "All Reports"
        '
        'Standard3UpToolStripMenuItem
        '
        Me.Standard3UpToolStripMenuItem.Name = "Standard3UpToolStripMenuItem"
        Me.Standard3UpToolStripMenuItem.Text = "Standard 3 Up"
        '
        'mnuPresortUSManifestReport
        '
        Me.mnuPresortUSManifestReport.Name = "mnuPresortUSManifestReport"
        Me.mnuPresortUSManifestReport.Text = "Manifest Report"
        '
        'mnuPresortUSDropShipReport
        '
        Me.mnuPresortUSDropShipReport.Name = "mnuPresortUSDropShipReport"
        Me.mnuPresortUSDropShipReport.Text = "Drop Ship Report"
        '
        'RemoteSupportToolStripMenuItem
        '
        Me.RemoteSupportToolStripMenuItem.Name = "RemoteSupportToolStripMenuItem"
        Me.RemoteSupportToolStripMenuItem.Text = "Email Support"
        '
        'EmailSupportToolStripMenuItem
        '
        Me.EmailSupportToolStripMenuItem.Name = "EmailSupportToolStripMenuItem"
        Me.EmailSupportToolStripMenuItem.Text = "Remote Support"
        '
        'mnuMoveUpdateOrderCA
        '
        Me.mnuMoveUpdateOrderCA.Name = "mnuMoveUpdateOrderCA"
        Me.mnuMoveUpdateOrderCA.Text = "Order"
        '
        'mnuMoveUpdateManagePAF
        '
        Me.mnuMoveUpdateManagePAF.Name = "mnuMoveUpdateManagePAF"
        Me.mnuMoveUpdateManagePAF.Text = "Manage PAF"
        '
        'mnuPresortFilter
        '
        Me.mnuPresortFilter.Name = "mnuPresortFilter"
        Me.mnuPresortFilter.Text = "Filter"
        '
        'lblImportFile
        '
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Location = New System.Drawing.Point(342, 8)
        Me.lblImportFile.Size = New System.Drawing.Size(180, 22)
        Me.lblImportFile.TabIndex = 42
        Me.lblImportFile.ReadOnly = True
        Me.lblImportFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'mnuSaveAsOldJob
        '
        Me.mnuSaveAsOldJob.Name = "mnuSaveAsOldJob"
        Me.mnuSaveAsOldJob.Text = "Save Job in Old Format"
        '
        'tabReleaseNotes
        '
        Me.tabReleaseNotes.Name = "tabReleaseNotes"
        Me.tabReleaseNotes.Size = New System.Drawing.Size(788, 341)
        Me.tabReleaseNotes.Text = "Release Notes"
        Me.tabReleaseNotes.Controls.Add(Me.pnlReleaseNotes)
        '
        'webReleaseNotes
        '
        Me.webReleaseNotes.Name = "webReleaseNotes"
        Me.webReleaseNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webReleaseNotes.Size = New System.Drawing.Size(700, 300)
        Me.webReleaseNotes.TabIndex = 43
        '
        'pnlReleaseNotes
        '
        Me.pnlReleaseNotes.Name = "pnlReleaseNotes"
        Me.pnlReleaseNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReleaseNotes.Size = New System.Drawing.Size(140, 60)
        Me.pnlReleaseNotes.TabIndex = 44
        Me.pnlReleaseNotes.Controls.Add(Me.webReleaseNotes)
        '
        'mnuSubscriptions
        '
        Me.mnuSubscriptions.Name = "mnuSubscriptions"
        Me.mnuSubscriptions.Text = "Subscriptions"
        Me.mnuSubscriptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManageClaimedSubscriptionsToolStripMenuItem, Me.ViewSubscriptionsToolStripMenuItem, Me.RefreshSubscriptionsToolStripMenuItem, Me.ToolStripSeparator7, Me.OrderTransactionsToolStripMenuItem})
        '
        'ManageClaimedSubscriptionsToolStripMenuItem
        '
        Me.ManageClaimedSubscriptionsToolStripMenuItem.Name = "ManageClaimedSubscriptionsToolStripMenuItem"
        Me.ManageClaimedSubscriptionsToolStripMenuItem.Text = "Manage Claimed Subscriptions"
        '
        'ViewSubscriptionsToolStripMenuItem
        '
        Me.ViewSubscriptionsToolStripMenuItem.Name = "ViewSubscriptionsToolStripMenuItem"
        Me.ViewSubscriptionsToolStripMenuItem.Text = "View Subscriptions"
        '
        'cmdDownloadUpdates
        '
        Me.cmdDownloadUpdates.Name = "cmdDownloadUpdates"
        Me.cmdDownloadUpdates.Location = New System.Drawing.Point(479, 36)
        Me.cmdDownloadUpdates.Size = New System.Drawing.Size(136, 26)
        Me.cmdDownloadUpdates.Text = "Download Updates"
        Me.cmdDownloadUpdates.TabIndex = 45
        '
        'lblLoggedInUser
        '
        Me.lblLoggedInUser.Name = "lblLoggedInUser"
        Me.lblLoggedInUser.Location = New System.Drawing.Point(532, 8)
        Me.lblLoggedInUser.Size = New System.Drawing.Size(60, 20)
        Me.lblLoggedInUser.Text = ""
        Me.lblLoggedInUser.AutoSize = True
        Me.lblLoggedInUser.TabIndex = 46
        '
        'toolSeparator
        '
        Me.toolSeparator.Name = "toolSeparator"
        '
        'mnuOnlineLoginToCloud
        '
        Me.mnuOnlineLoginToCloud.Name = "mnuOnlineLoginToCloud"
        Me.mnuOnlineLoginToCloud.Text = "Login to Cloud"
        '
        'mnuOnlineLogintoManager
        '
        Me.mnuOnlineLogintoManager.Name = "mnuOnlineLogintoManager"
        Me.mnuOnlineLogintoManager.Text = "Login to Manager"
        '
        'imgMergedFileExpand
        '
        Me.imgMergedFileExpand.Name = "imgMergedFileExpand"
        Me.imgMergedFileExpand.Location = New System.Drawing.Point(304, 70)
        Me.imgMergedFileExpand.Size = New System.Drawing.Size(48, 48)
        Me.imgMergedFileExpand.TabIndex = 47
        '
        'lbxMergedFilesList
        '
        Me.lbxMergedFilesList.Name = "lbxMergedFilesList"
        Me.lbxMergedFilesList.Location = New System.Drawing.Point(362, 70)
        Me.lbxMergedFilesList.Size = New System.Drawing.Size(220, 95)
        Me.lbxMergedFilesList.TabIndex = 48
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'mnuEmailValidation
        '
        Me.mnuEmailValidation.Name = "mnuEmailValidation"
        Me.mnuEmailValidation.Text = "Email Validation"
        '
        'mnuPhoneValidation
        '
        Me.mnuPhoneValidation.Name = "mnuPhoneValidation"
        Me.mnuPhoneValidation.Text = "Phone Validation"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'OrderTransactionsToolStripMenuItem
        '
        Me.OrderTransactionsToolStripMenuItem.Name = "OrderTransactionsToolStripMenuItem"
        Me.OrderTransactionsToolStripMenuItem.Text = "Order Transactions"
        '
        'PDFToolStripMenuItem
        '
        Me.PDFToolStripMenuItem.Name = "PDFToolStripMenuItem"
        Me.PDFToolStripMenuItem.Text = "PDF"
        '
        'TextToolStripMenuItem
        '
        Me.TextToolStripMenuItem.Name = "TextToolStripMenuItem"
        Me.TextToolStripMenuItem.Text = "Text"
        '
        'PDFToolStripMenuItem1
        '
        Me.PDFToolStripMenuItem1.Name = "PDFToolStripMenuItem1"
        Me.PDFToolStripMenuItem1.Text = "PDF"
        '
        'TextToolStripMenuItem1
        '
        Me.TextToolStripMenuItem1.Name = "TextToolStripMenuItem1"
        Me.TextToolStripMenuItem1.Text = "Text"
        '
        'RefreshSubscriptionsToolStripMenuItem
        '
        Me.RefreshSubscriptionsToolStripMenuItem.Name = "RefreshSubscriptionsToolStripMenuItem"
        Me.RefreshSubscriptionsToolStripMenuItem.Text = "Refresh Subscriptions"
        '
        'mnuGeoCodingReport
        '
        Me.mnuGeoCodingReport.Name = "mnuGeoCodingReport"
        Me.mnuGeoCodingReport.Text = "Report"
        '
        'HeatMapToolStripMenuItem
        '
        Me.HeatMapToolStripMenuItem.Name = "HeatMapToolStripMenuItem"
        Me.HeatMapToolStripMenuItem.Text = "Heat Map"
        '
        'mnuPCTFileCPC
        '
        Me.mnuPCTFileCPC.Name = "mnuPCTFileCPC"
        Me.mnuPCTFileCPC.Text = "Canada Post Precision Targeter File"
        '
        'mnuPCTFileNighbourhood
        '
        Me.mnuPCTFileNighbourhood.Name = "mnuPCTFileNighbourhood"
        Me.mnuPCTFileNighbourhood.Text = "Neighbourhood Mail File"
        '
        'picChangeJobName
        '
        Me.picChangeJobName.Name = "picChangeJobName"
        Me.picChangeJobName.Location = New System.Drawing.Point(226, 8)
        Me.picChangeJobName.Size = New System.Drawing.Size(48, 48)
        Me.picChangeJobName.TabIndex = 49
        '
        'FormMainMenu2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.MainMenuStrip = Me.LeftVMenu
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Controls.Add(Me.tabMainView)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlSidebar)
        Me.Name = "FormMainMenu2"
        Me.Text = "iAddress"
        Me.pnlReleaseNotes.ResumeLayout(False)
        Me.tabReleaseNotes.ResumeLayout(False)
        Me.NewsPanel.ResumeLayout(False)
        Me.pnlNewsFeed.ResumeLayout(False)
        Me.tabLog.ResumeLayout(False)
        Me.tabNews.ResumeLayout(False)
        Me.tabMainView.ResumeLayout(False)
        Me.pnlWelcome.ResumeLayout(False)
        Me.BackGround.ResumeLayout(False)
        Me.TopHMenu.ResumeLayout(False)
        Me.pnlSidebar.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.LeftVMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
