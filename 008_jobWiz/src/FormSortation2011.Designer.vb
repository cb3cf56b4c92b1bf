Friend Partial Class FormSortation2011
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		loadingSortTemplate = False
		loadingLabelTemplate = False
		loadingReportTemplate = False
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If components IsNot Nothing Then components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Public WithEvents txtNumberOfContainerLables As System.Windows.Forms.TextBox
	Public WithEvents ChkFillLabelPage As System.Windows.Forms.CheckBox
	Public WithEvents cmbOrderLabels As System.Windows.Forms.Button
	Public WithEvents _optPrePrintedQty_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optPrePrintedQty_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optPrePrintedQty_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optPrePrintedQty_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optPrePrintedQty_4 As System.Windows.Forms.RadioButton
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents frmOrderLabels As System.Windows.Forms.GroupBox
	Public WithEvents txtNumberOfPalletLables As System.Windows.Forms.TextBox
	Public WithEvents chkOrderPrePerfed As System.Windows.Forms.CheckBox
	Public WithEvents lblNumberOfLabels As System.Windows.Forms.Label
	Public WithEvents lblNumberOfPallets As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents frmSimplemachineable As System.Windows.Forms.Panel
	Public WithEvents cmdShowOffices As System.Windows.Forms.Button
	Public WithEvents txtOfficeOfDepositPC As System.Windows.Forms.TextBox
	Public WithEvents txtOfficeOfDeposit As System.Windows.Forms.TextBox
	Public WithEvents txtOfficeOfDepositSiteNumber As System.Windows.Forms.TextBox
	Public WithEvents lblOfficeOfDepositPC As System.Windows.Forms.Label
	Public WithEvents lblOfficeOfDeposit As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents fraOfficeOfDeposit As System.Windows.Forms.Panel
	Public WithEvents cmdResetDefaults As System.Windows.Forms.Button
	Public WithEvents txtOelNumStars As System.Windows.Forms.TextBox
	Public WithEvents chkOelFrontAndEnd As System.Windows.Forms.CheckBox
	Public WithEvents chkSeperateBundleBreakColumn As System.Windows.Forms.CheckBox
	Public WithEvents chkBagBunWithBreak As System.Windows.Forms.CheckBox
	Public WithEvents txtPalletBreakString As System.Windows.Forms.TextBox
	Public WithEvents txtContainerBreakString As System.Windows.Forms.TextBox
	Public WithEvents txtBundleBreakString As System.Windows.Forms.TextBox
	Public WithEvents cmbStarsFirst As System.Windows.Forms.ComboBox
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Frame9 As System.Windows.Forms.GroupBox
	Public WithEvents lblOelNumStars As System.Windows.Forms.Label
	Public WithEvents fraAdditionalOptions As System.Windows.Forms.GroupBox
	Public WithEvents cmdSave2 As System.Windows.Forms.Button
	Public WithEvents chkDoMailingPlan As System.Windows.Forms.CheckBox
	Public WithEvents cmdMailingPlanBrowse As System.Windows.Forms.Button
	Public WithEvents txtReportsPrefix As System.Windows.Forms.TextBox
	Public WithEvents cmdReportTemplateManage As System.Windows.Forms.Button
	Public WithEvents cmbReportTemplate As System.Windows.Forms.ComboBox
	Public WithEvents lblReportSummary As System.Windows.Forms.Label
	Public WithEvents lblReportsPrefix As System.Windows.Forms.Label
	Public WithEvents lblReportsPrefixOptional As System.Windows.Forms.Label
	Public WithEvents fraAllReports As System.Windows.Forms.GroupBox
	Public WithEvents txtLabelPrefix As System.Windows.Forms.TextBox
	Public WithEvents cmdLabelTemplateManage As System.Windows.Forms.Button
	Public WithEvents cmbLabelTemplate As System.Windows.Forms.ComboBox
	Public WithEvents lblLabelSummary As System.Windows.Forms.Label
	Public WithEvents lblLabelPrefixOptional As System.Windows.Forms.Label
	Public WithEvents lblLabelPrefix As System.Windows.Forms.Label
	Public WithEvents fraAllLabels As System.Windows.Forms.GroupBox
	Public WithEvents txtMailingPlanFile As System.Windows.Forms.TextBox
	Public WithEvents lblMailingPlanFileError As System.Windows.Forms.Label
	Public WithEvents fraExtraOptions As System.Windows.Forms.Panel
	Public WithEvents cmdFinish As System.Windows.Forms.Button
End Class
