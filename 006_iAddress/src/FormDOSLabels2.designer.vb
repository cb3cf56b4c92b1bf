Partial Class FormDOSLabels2
      Inherits System.Windows.Forms.Form

   Public WithEvents _cmbRight_5 As System.Windows.Forms.ComboBox
   Public WithEvents _cmbRight_4 As System.Windows.Forms.ComboBox
   Public WithEvents _cmbRight_3 As System.Windows.Forms.ComboBox
   Public WithEvents _cmbRight_2 As System.Windows.Forms.ComboBox
   Public WithEvents _cmbRight_1 As System.Windows.Forms.ComboBox
   Public WithEvents _cmbRight_0 As System.Windows.Forms.ComboBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents DBPos As System.Windows.Forms.HScrollBar
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents txtShowAddress As System.Windows.Forms.TextBox
    Public WithEvents cmdDefaultFields As System.Windows.Forms.Button
    Public WithEvents cmdlClearAll As System.Windows.Forms.Button
    Public WithEvents _cmbLeft_26 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_25 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_24 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_23 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_22 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_21 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_20 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_19 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_18 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_17 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_16 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_15 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_14 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_13 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_12 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbLeft_11 As System.Windows.Forms.ComboBox
End Class
