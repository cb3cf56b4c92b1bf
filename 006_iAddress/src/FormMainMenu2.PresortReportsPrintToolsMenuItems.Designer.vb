Partial Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuPresortContainerStandardLegal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortContainerStackableLegal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUSPackageLabel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuBundleLables As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuBundleNewLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuBundleNewLabelsStackable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMonoPalletLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPalletStandard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPalletLegalSize As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintAllReports As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuValidationReport2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStatementofMailing As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCAStatementOfMailing As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCASom As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCaSomOld As Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortUSQualReports As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortReportsQualification As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortReportProduction As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuBagandBundle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDeliveryOfficeVolumeSummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPostageStatementFax As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortOutsideCountyReports As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPartialMailing As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMailingPlan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSortMailingPlanXML As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSortMailingPlanZip As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortElectronicfiles As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortElectronicfilesEST As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortElectronicfilesPDX As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortElectronicfilesSSF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresortElectronicfilesMaildat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLetterLables As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWindowsPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDOSPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuiEnvelope As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsEDIMB As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsAcronyms As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsUserAcronyms As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsGender As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUserGender As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsQRC As System.Windows.Forms.ToolStripMenuItem
End Class
