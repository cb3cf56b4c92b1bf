Partial Class FormSortation2011
    Inherits System.Windows.Forms.Form

    Public WithEvents optLetterFlatainer As System.Windows.Forms.RadioButton
    Public WithEvents optFlatTub As System.Windows.Forms.RadioButton
    Public WithEvents FrameContainerType As System.Windows.Forms.GroupBox
    Public WithEvents chkResidue As System.Windows.Forms.CheckBox
    Public WithEvents chkLevel4 As System.Windows.Forms.CheckBox
    Public WithEvents chkLevel3 As System.Windows.Forms.CheckBox
    Public WithEvents chkBrickPile As System.Windows.Forms.CheckBox
    Public WithEvents FrameBrickPILE As System.Windows.Forms.GroupBox
    Public WithEvents optMonotainer As System.Windows.Forms.RadioButton
    Public WithEvents optPallet As System.Windows.Forms.RadioButton
    Public WithEvents optNoMonoPallet As System.Windows.Forms.RadioButton
    Public WithEvents FramePallet As System.Windows.Forms.GroupBox
    Public WithEvents frameContainers As System.Windows.Forms.Panel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents lblInstructions As System.Windows.Forms.Label
End Class
