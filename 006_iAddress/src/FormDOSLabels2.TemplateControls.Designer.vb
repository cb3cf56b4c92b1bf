Partial Class FormDOSLabels2
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbTemplates As System.Windows.Forms.ComboBox
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents FrameTemplates As System.Windows.Forms.GroupBox
    Public WithEvents lblRecordNumber As System.Windows.Forms.Label
End Class
