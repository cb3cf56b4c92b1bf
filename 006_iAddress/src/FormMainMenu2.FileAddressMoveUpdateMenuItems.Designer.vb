Partial Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuADM As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCreateFixedJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCreateODBCJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpenJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpenRecentJobs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMergeJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuJobWizard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuJobWizardCanada As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuJobWizardUnitedStates As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuJobWizardRun As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewDatabase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuExportDatabase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileExtendedExport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCompanyInformation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddressmanagement As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCorrectionValidation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuValidation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuValidationReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCASSForm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddMgtUnCorrect As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPriorityDupe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDemographics As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUpperLower As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddressmanagementPCT As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuValidGenderization As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFilterMailing As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSplitDatabase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuObscenityExtraction As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddressLookup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLookupAddress As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddressLookUpUS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateProcess As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateCMAOnly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateCDLOnly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateExport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateExportAudit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateExportDatabase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateview As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReports As System.Windows.Forms.ToolStripMenuItem

End Class
