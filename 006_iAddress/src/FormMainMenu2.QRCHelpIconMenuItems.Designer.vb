Partial Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuToolsQRCCreate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsQRCReports As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsQRCEncoder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPostalRatesView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPostalRates As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewPostalRatesUS As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuToolsiFuse As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDownload As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpBar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpContent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNewsletter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEmailSupport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpRemoteSupport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LetterMailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PersonalizedMailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PublicationMailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ALLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuCreatePCTJob As ToolStripMenuItem
    Friend WithEvents EmailSuggestionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuIconGear As ToolStripMenuItem
    Friend WithEvents mnuIconQuestion As ToolStripMenuItem
    Friend WithEvents mnuIconFace As ToolStripMenuItem
    Friend WithEvents mnuIconEN As ToolStripMenuItem
    Friend WithEvents mnuIconFR As ToolStripMenuItem
    Friend WithEvents mnuHideNewsFeed As ToolStripMenuItem
    Friend WithEvents LogoutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuFileOnline As ToolStripMenuItem
    Friend WithEvents DownloadOnlineJobToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ManageSerialNumbersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuToolsQRCAllReports As ToolStripMenuItem
    Friend WithEvents Standard3UpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuPresortUSManifestReport As ToolStripMenuItem
    Friend WithEvents mnuPresortUSDropShipReport As ToolStripMenuItem
    Friend WithEvents RemoteSupportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EmailSupportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuMoveUpdateOrderCA As ToolStripMenuItem
    Friend WithEvents mnuMoveUpdateManagePAF As ToolStripMenuItem
    Friend WithEvents mnuPresortFilter As ToolStripMenuItem
    Friend WithEvents lblImportFile As TextBox
End Class
