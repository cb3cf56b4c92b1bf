Partial Class FormFilterMailing2
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdRestore As System.Windows.Forms.Button
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents cmdExport As System.Windows.Forms.Button
    Public WithEvents cmdDone As System.Windows.Forms.Button
    Public WithEvents lblProgress As System.Windows.Forms.Label
    Public WithEvents lblRandomSelection As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents lblNumFiltered As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
End Class
