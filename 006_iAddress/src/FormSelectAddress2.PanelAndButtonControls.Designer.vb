Partial Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlJohInformation As System.Windows.Forms.Panel
    Friend WithEvents lblJobInformation As System.Windows.Forms.Label
    Friend WithEvents pnlTemplate As System.Windows.Forms.Panel
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents pnlDatabaseInformation As System.Windows.Forms.Panel
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblDatabaseInformation As System.Windows.Forms.Label
    Public WithEvents frameCAVariableWidth As System.Windows.Forms.Panel
    Friend WithEvents pnlUSVariableWidth As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents frameOkCancel As System.Windows.Forms.Panel
    Public WithEvents OK As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents frmborder As System.Windows.Forms.GroupBox
    Public WithEvents shpprogress As ProgressBar
    Public WithEvents txtinfo As TextBox
End Class
