Imports System.Windows.Forms

Partial Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuMoveUpdateReportsTransaction As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsMatchessummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsCountsbykey As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsEffectivemovedatedistribution As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsFootnote As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsMatchesbystate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsMovetypebymonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsMovesbygenderandmonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsMoveswithinstate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsNationaldeliveryindex As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateReportsSummarybykey As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateundo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateAccountStatus As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivity As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityCA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityCASummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityCA1Month As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityCA3Month As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActicityCA1Year As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityUS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityUSSummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityUS1Month As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActivityUS3Month As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateActicityUS1Year As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMoveUpdateOrderForm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGeocoding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGeocodingRun As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMachineableAddon As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPresort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUnSort As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintAllLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintAllLabelsNewLables As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintAllLabelsNewLablesStackable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuExportLabelsToDatabase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUSContainer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuContainerBagLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuContainersNewLabels As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuContainersNewLabelsStackable As System.Windows.Forms.ToolStripMenuItem
End Class
