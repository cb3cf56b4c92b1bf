Partial Class FormSelectAddress2
    Inherits System.Windows.Forms.Form

    Public WithEvents optCA As RadioButton
    Public WithEvents optUS As RadioButton

    Public WithEvents lblOtherPercent As System.Windows.Forms.Label
    Public WithEvents lblUSpercent As System.Windows.Forms.Label
    Public WithEvents lblCANpercent As System.Windows.Forms.Label

    Public WithEvents FrameWhichCountry As System.Windows.Forms.GroupBox

    Public WithEvents cmdAddCustomer As System.Windows.Forms.Button
    Public WithEvents txtJobName As System.Windows.Forms.TextBox
    Public WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents cmdMergeAdd2 As System.Windows.Forms.Button
    Public WithEvents cmdMergeName3 As System.Windows.Forms.Button
    Public WithEvents cmdMergeName2 As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
    Public WithEvents cmbTemplates As System.Windows.Forms.ComboBox
    Public WithEvents optDos As RadioButton
    Public WithEvents optAnsi As RadioButton
    Public WithEvents frameCharSet As GroupBox
    Public WithEvents cmdMergeNames As Button
    Public WithEvents chkFirstLineHeader As CheckBox
    Public WithEvents chkCityProv As CheckBox
    Public WithEvents chkOneField As CheckBox
    Public WithEvents optLcase As RadioButton
    Public WithEvents optUcase As RadioButton
    Public WithEvents cmdMergeAdd1 As Button
    Public WithEvents _lstoptions_27 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_26 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_25 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_24 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_23 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_22 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_21 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_20 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_19 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_18 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_17 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_16 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_15 As System.Windows.Forms.ComboBox
    Public WithEvents _lstoptions_14 As System.Windows.Forms.ComboBox
End Class
