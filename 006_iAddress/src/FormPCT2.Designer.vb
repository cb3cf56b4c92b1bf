<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPCT2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtLoading As System.Windows.Forms.TextBox
    Public WithEvents trvItems As System.Windows.Forms.TreeView
    Public WithEvents lstCategories As System.Windows.Forms.ListView
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents frameDemographics As System.Windows.Forms.Panel
    Public WithEvents lblListInfo As System.Windows.Forms.Label
    Public WithEvents optListSelectAll As System.Windows.Forms.RadioButton
    Public WithEvents optListByFile As System.Windows.Forms.RadioButton
    Public WithEvents optListByField As System.Windows.Forms.RadioButton
    Public WithEvents lstListMergeFiles As System.Windows.Forms.ListBox
    Public WithEvents lstListFieldList As System.Windows.Forms.ListBox
    Public WithEvents lstListFieldChoice As System.Windows.Forms.ListBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdGenerateReport As System.Windows.Forms.Button
    Public WithEvents tabPagePCList As System.Windows.Forms.TabPage
    Public WithEvents lblSeedInfo As System.Windows.Forms.Label
    Public WithEvents optSeedSelectNone As System.Windows.Forms.RadioButton
    Public WithEvents optSeedByFile As System.Windows.Forms.RadioButton
    Public WithEvents optSeedByField As System.Windows.Forms.RadioButton
    Public WithEvents lstSeedMergeFiles As System.Windows.Forms.ListBox
    Public WithEvents lstSeedFieldList As System.Windows.Forms.ListBox
    Public WithEvents lstSeedFieldChoice As System.Windows.Forms.ListBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents tabPageSeedList As System.Windows.Forms.TabPage
    Public WithEvents lblSuppressInfo As System.Windows.Forms.Label
    Public WithEvents optSuppressSelectNone As System.Windows.Forms.RadioButton
    Public WithEvents optSuppressSelectAll As System.Windows.Forms.RadioButton
    Public WithEvents optSuppressByFile As System.Windows.Forms.RadioButton
    Public WithEvents optSuppressByField As System.Windows.Forms.RadioButton
    Public WithEvents lstSuppressMergeFiles As System.Windows.Forms.ListBox
    Public WithEvents lstSuppressFieldList As System.Windows.Forms.ListBox
    Public WithEvents lstSuppressFieldChoice As System.Windows.Forms.ListBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents tabPageSuppressList As System.Windows.Forms.TabPage
    Public WithEvents lblFilterInfo As System.Windows.Forms.Label
    Public WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameCustomer As System.Windows.Forms.GroupBox
    Public WithEvents OptMultiUnitNo As System.Windows.Forms.RadioButton
    Public WithEvents OptMultiUnitOnly As System.Windows.Forms.RadioButton
    Public WithEvents OptMultiUnitAll As System.Windows.Forms.RadioButton
    Public WithEvents Frame4 As System.Windows.Forms.Panel
    Public WithEvents txtLimitRecords As System.Windows.Forms.TextBox
    Public WithEvents chkLimitResults As System.Windows.Forms.CheckBox
    Public WithEvents chkHHBusiness As System.Windows.Forms.CheckBox
    Public WithEvents chkHHFarms As System.Windows.Forms.CheckBox
    Public WithEvents chkHHApartments As System.Windows.Forms.CheckBox
    Public WithEvents chkHHHouses As System.Windows.Forms.CheckBox
    Public WithEvents chkFilterHouseholder As System.Windows.Forms.CheckBox
    Public WithEvents frameSelect As System.Windows.Forms.GroupBox
    Public WithEvents cmdDemographicFilter As System.Windows.Forms.Button
    Public WithEvents tabPageFilters As System.Windows.Forms.TabPage
    Public WithEvents tabPCT As System.Windows.Forms.TabControl
    Public WithEvents cmdDemoOrder As System.Windows.Forms.Button
    Public WithEvents cmdExport As System.Windows.Forms.Button
    Public WithEvents WwwEstimate As System.Windows.Forms.WebBrowser
    Public WithEvents txtEstimate As System.Windows.Forms.TextBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents frameEstimate As System.Windows.Forms.Panel
    Public WithEvents pBar As System.Windows.Forms.ProgressBar
    Public WithEvents lblPbarInfo As System.Windows.Forms.Label
    Friend WithEvents framPbar As System.Windows.Forms.Panel
    Public WithEvents cmdConvertToList As System.Windows.Forms.Button
    Friend WithEvents chkBusinessInclude As System.Windows.Forms.CheckBox
    Friend WithEvents chkResidentialInlcude As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frameDemographics = New System.Windows.Forms.Panel()
        Me.txtLoading = New System.Windows.Forms.TextBox()
        Me.trvItems = New System.Windows.Forms.TreeView()
        Me.lstCategories = New System.Windows.Forms.ListView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabPCT = New System.Windows.Forms.TabControl()
        Me.tabPagePCList = New System.Windows.Forms.TabPage()
        Me.lblListInfo = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.optListSelectAll = New System.Windows.Forms.RadioButton()
        Me.optListByFile = New System.Windows.Forms.RadioButton()
        Me.optListByField = New System.Windows.Forms.RadioButton()
        Me.lstListMergeFiles = New System.Windows.Forms.ListBox()
        Me.lstListFieldList = New System.Windows.Forms.ListBox()
        Me.lstListFieldChoice = New System.Windows.Forms.ListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabPageSeedList = New System.Windows.Forms.TabPage()
        Me.lblSeedInfo = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.optSeedSelectNone = New System.Windows.Forms.RadioButton()
        Me.optSeedByFile = New System.Windows.Forms.RadioButton()
        Me.optSeedByField = New System.Windows.Forms.RadioButton()
        Me.lstSeedMergeFiles = New System.Windows.Forms.ListBox()
        Me.lstSeedFieldList = New System.Windows.Forms.ListBox()
        Me.lstSeedFieldChoice = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tabPageSuppressList = New System.Windows.Forms.TabPage()
        Me.lblSuppressInfo = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.optSuppressSelectNone = New System.Windows.Forms.RadioButton()
        Me.optSuppressSelectAll = New System.Windows.Forms.RadioButton()
        Me.optSuppressByFile = New System.Windows.Forms.RadioButton()
        Me.optSuppressByField = New System.Windows.Forms.RadioButton()
        Me.lstSuppressMergeFiles = New System.Windows.Forms.ListBox()
        Me.lstSuppressFieldList = New System.Windows.Forms.ListBox()
        Me.lstSuppressFieldChoice = New System.Windows.Forms.ListBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tabPageFilters = New System.Windows.Forms.TabPage()
        Me.frameSelect = New System.Windows.Forms.GroupBox()
        Me.chkBusinessInclude = New System.Windows.Forms.CheckBox()
        Me.chkResidentialInlcude = New System.Windows.Forms.CheckBox()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.OptMultiUnitNo = New System.Windows.Forms.RadioButton()
        Me.OptMultiUnitOnly = New System.Windows.Forms.RadioButton()
        Me.OptMultiUnitAll = New System.Windows.Forms.RadioButton()
        Me.txtLimitRecords = New System.Windows.Forms.TextBox()
        Me.chkLimitResults = New System.Windows.Forms.CheckBox()
        Me.chkHHBusiness = New System.Windows.Forms.CheckBox()
        Me.chkHHFarms = New System.Windows.Forms.CheckBox()
        Me.chkHHApartments = New System.Windows.Forms.CheckBox()
        Me.chkHHHouses = New System.Windows.Forms.CheckBox()
        Me.chkFilterHouseholder = New System.Windows.Forms.CheckBox()
        Me.lblFilterInfo = New System.Windows.Forms.Label()
        Me.frameCustomer = New System.Windows.Forms.GroupBox()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdDemographicFilter = New System.Windows.Forms.Button()
        Me.cmdGenerateReport = New System.Windows.Forms.Button()
        Me.frameEstimate = New System.Windows.Forms.Panel()
        Me.cmdConvertToList = New System.Windows.Forms.Button()
        Me.cmdDemoOrder = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.WwwEstimate = New System.Windows.Forms.WebBrowser()
        Me.txtEstimate = New System.Windows.Forms.TextBox()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.lblPbarInfo = New System.Windows.Forms.Label()
        Me.framPbar = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.frameDemographics.SuspendLayout()
        Me.tabPCT.SuspendLayout()
        Me.tabPagePCList.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.tabPageSeedList.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.tabPageSuppressList.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.tabPageFilters.SuspendLayout()
        Me.frameSelect.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.frameCustomer.SuspendLayout()
        Me.frameEstimate.SuspendLayout()
        Me.framPbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameDemographics
        '
        Me.frameDemographics.BackColor = System.Drawing.Color.White
        Me.frameDemographics.Controls.Add(Me.txtLoading)
        Me.frameDemographics.Controls.Add(Me.trvItems)
        Me.frameDemographics.Controls.Add(Me.lstCategories)
        Me.frameDemographics.Controls.Add(Me.Label4)
        Me.frameDemographics.Controls.Add(Me.Label3)
        Me.frameDemographics.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDemographics.Location = New System.Drawing.Point(500, 22)
        Me.frameDemographics.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameDemographics.Name = "frameDemographics"
        Me.frameDemographics.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDemographics.Size = New System.Drawing.Size(645, 451)
        Me.frameDemographics.TabIndex = 68
        Me.frameDemographics.Visible = False
        '
        'txtLoading
        '
        Me.txtLoading.AcceptsReturn = True
        Me.txtLoading.BackColor = System.Drawing.Color.White
        Me.txtLoading.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLoading.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLoading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLoading.Location = New System.Drawing.Point(121, 187)
        Me.txtLoading.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLoading.MaxLength = 0
        Me.txtLoading.Name = "txtLoading"
        Me.txtLoading.ReadOnly = True
        Me.txtLoading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLoading.Size = New System.Drawing.Size(421, 16)
        Me.txtLoading.TabIndex = 69
        Me.txtLoading.Text = "Loading categories from server..."
        '
        'trvItems
        '
        Me.trvItems.CheckBoxes = True
        Me.trvItems.Enabled = False
        Me.trvItems.Location = New System.Drawing.Point(327, 59)
        Me.trvItems.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.trvItems.Name = "trvItems"
        Me.trvItems.Size = New System.Drawing.Size(309, 377)
        Me.trvItems.TabIndex = 70
        '
        'lstCategories
        '
        Me.lstCategories.BackColor = System.Drawing.Color.White
        Me.lstCategories.CheckBoxes = True
        Me.lstCategories.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstCategories.HideSelection = False
        Me.lstCategories.LabelEdit = True
        Me.lstCategories.Location = New System.Drawing.Point(9, 59)
        Me.lstCategories.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstCategories.Name = "lstCategories"
        Me.lstCategories.Size = New System.Drawing.Size(308, 377)
        Me.lstCategories.TabIndex = 74
        Me.lstCategories.UseCompatibleStateImageBehavior = False
        Me.lstCategories.View = System.Windows.Forms.View.List
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(327, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(309, 21)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Select target sub-categories"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(309, 21)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Choose up to 3 demographic categories"
        '
        'tabPCT
        '
        Me.tabPCT.Controls.Add(Me.tabPagePCList)
        Me.tabPCT.Controls.Add(Me.tabPageSeedList)
        Me.tabPCT.Controls.Add(Me.tabPageSuppressList)
        Me.tabPCT.Controls.Add(Me.tabPageFilters)
        Me.tabPCT.ItemSize = New System.Drawing.Size(42, 18)
        Me.tabPCT.Location = New System.Drawing.Point(0, 0)
        Me.tabPCT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabPCT.Name = "tabPCT"
        Me.tabPCT.SelectedIndex = 0
        Me.tabPCT.Size = New System.Drawing.Size(404, 491)
        Me.tabPCT.TabIndex = 38
        '
        'tabPagePCList
        '
        Me.tabPagePCList.BackColor = System.Drawing.Color.White
        Me.tabPagePCList.Controls.Add(Me.lblListInfo)
        Me.tabPagePCList.Controls.Add(Me.Frame1)
        Me.tabPagePCList.Location = New System.Drawing.Point(4, 22)
        Me.tabPagePCList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabPagePCList.Name = PCT_PAGE_PCLIST
        Me.tabPagePCList.Size = New System.Drawing.Size(396, 465)
        Me.tabPagePCList.TabIndex = 0
        Me.tabPagePCList.Text = "PC List"
        '
        'lblListInfo
        '
        Me.lblListInfo.BackColor = System.Drawing.Color.White
        Me.lblListInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblListInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblListInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblListInfo.Name = "lblListInfo"
        Me.lblListInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblListInfo.Size = New System.Drawing.Size(394, 60)
        Me.lblListInfo.TabIndex = 53
        Me.lblListInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.optListSelectAll)
        Me.Frame1.Controls.Add(Me.optListByFile)
        Me.Frame1.Controls.Add(Me.optListByField)
        Me.Frame1.Controls.Add(Me.lstListMergeFiles)
        Me.Frame1.Controls.Add(Me.lstListFieldList)
        Me.Frame1.Controls.Add(Me.lstListFieldChoice)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 60)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(393, 395)
        Me.Frame1.TabIndex = 42
        Me.Frame1.TabStop = False
        '
        'optListSelectAll
        '
        Me.optListSelectAll.BackColor = System.Drawing.Color.White
        Me.optListSelectAll.Checked = True
        Me.optListSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optListSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListSelectAll.Location = New System.Drawing.Point(9, 20)
        Me.optListSelectAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optListSelectAll.Name = "optListSelectAll"
        Me.optListSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optListSelectAll.Size = New System.Drawing.Size(169, 21)
        Me.optListSelectAll.TabIndex = 0
        Me.optListSelectAll.TabStop = True
        Me.optListSelectAll.Text = "Select All"
        Me.optListSelectAll.UseVisualStyleBackColor = False
        '
        'optListByFile
        '
        Me.optListByFile.BackColor = System.Drawing.Color.White
        Me.optListByFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optListByFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListByFile.Location = New System.Drawing.Point(9, 49)
        Me.optListByFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optListByFile.Name = "optListByFile"
        Me.optListByFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optListByFile.Size = New System.Drawing.Size(225, 21)
        Me.optListByFile.TabIndex = 1
        Me.optListByFile.TabStop = True
        Me.optListByFile.Text = "Select By Merged File"
        Me.optListByFile.UseVisualStyleBackColor = False
        '
        'optListByField
        '
        Me.optListByField.BackColor = System.Drawing.Color.White
        Me.optListByField.Cursor = System.Windows.Forms.Cursors.Default
        Me.optListByField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListByField.Location = New System.Drawing.Point(9, 167)
        Me.optListByField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optListByField.Name = "optListByField"
        Me.optListByField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optListByField.Size = New System.Drawing.Size(160, 21)
        Me.optListByField.TabIndex = 3
        Me.optListByField.TabStop = True
        Me.optListByField.Text = "Select By Field Value"
        Me.optListByField.UseVisualStyleBackColor = False
        '
        'lstListMergeFiles
        '
        Me.lstListMergeFiles.BackColor = System.Drawing.Color.White
        Me.lstListMergeFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstListMergeFiles.Enabled = False
        Me.lstListMergeFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstListMergeFiles.ItemHeight = 16
        Me.lstListMergeFiles.Location = New System.Drawing.Point(9, 70)
        Me.lstListMergeFiles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstListMergeFiles.Name = "lstListMergeFiles"
        Me.lstListMergeFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstListMergeFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstListMergeFiles.Size = New System.Drawing.Size(374, 84)
        Me.lstListMergeFiles.TabIndex = 2
        '
        'lstListFieldList
        '
        Me.lstListFieldList.BackColor = System.Drawing.Color.White
        Me.lstListFieldList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstListFieldList.Enabled = False
        Me.lstListFieldList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstListFieldList.ItemHeight = 16
        Me.lstListFieldList.Location = New System.Drawing.Point(9, 207)
        Me.lstListFieldList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstListFieldList.Name = "lstListFieldList"
        Me.lstListFieldList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstListFieldList.Size = New System.Drawing.Size(178, 180)
        Me.lstListFieldList.TabIndex = 4
        '
        'lstListFieldChoice
        '
        Me.lstListFieldChoice.BackColor = System.Drawing.Color.White
        Me.lstListFieldChoice.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstListFieldChoice.Enabled = False
        Me.lstListFieldChoice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstListFieldChoice.ItemHeight = 16
        Me.lstListFieldChoice.Location = New System.Drawing.Point(205, 207)
        Me.lstListFieldChoice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstListFieldChoice.Name = "lstListFieldChoice"
        Me.lstListFieldChoice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstListFieldChoice.Size = New System.Drawing.Size(178, 180)
        Me.lstListFieldChoice.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 187)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(85, 21)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "Field List"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(205, 187)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(94, 21)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Selected Fields"
        '
        'tabPageSeedList
        '
        Me.tabPageSeedList.BackColor = System.Drawing.Color.White
        Me.tabPageSeedList.Controls.Add(Me.lblSeedInfo)
        Me.tabPageSeedList.Controls.Add(Me.Frame2)
        Me.tabPageSeedList.Location = New System.Drawing.Point(4, 22)
        Me.tabPageSeedList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabPageSeedList.Name = PCT_PAGE_SEEDLIST
        Me.tabPageSeedList.Size = New System.Drawing.Size(396, 465)
        Me.tabPageSeedList.TabIndex = 1
        Me.tabPageSeedList.Text = "Seed List"
        '
        'lblSeedInfo
        '
        Me.lblSeedInfo.BackColor = System.Drawing.Color.White
        Me.lblSeedInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSeedInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSeedInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblSeedInfo.Name = "lblSeedInfo"
        Me.lblSeedInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSeedInfo.Size = New System.Drawing.Size(394, 60)
        Me.lblSeedInfo.TabIndex = 52
        Me.lblSeedInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.optSeedSelectNone)
        Me.Frame2.Controls.Add(Me.optSeedByFile)
        Me.Frame2.Controls.Add(Me.optSeedByField)
        Me.Frame2.Controls.Add(Me.lstSeedMergeFiles)
        Me.Frame2.Controls.Add(Me.lstSeedFieldList)
        Me.Frame2.Controls.Add(Me.lstSeedFieldChoice)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 60)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(393, 395)
        Me.Frame2.TabIndex = 45
        Me.Frame2.TabStop = False
        '
        'optSeedSelectNone
        '
        Me.optSeedSelectNone.BackColor = System.Drawing.Color.White
        Me.optSeedSelectNone.Checked = True
        Me.optSeedSelectNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSeedSelectNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSeedSelectNone.Location = New System.Drawing.Point(9, 20)
        Me.optSeedSelectNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSeedSelectNone.Name = "optSeedSelectNone"
        Me.optSeedSelectNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSeedSelectNone.Size = New System.Drawing.Size(178, 21)
        Me.optSeedSelectNone.TabIndex = 8
        Me.optSeedSelectNone.TabStop = True
        Me.optSeedSelectNone.Text = "No Seed Records"
        Me.optSeedSelectNone.UseVisualStyleBackColor = False
        '
        'optSeedByFile
        '
        Me.optSeedByFile.BackColor = System.Drawing.Color.White
        Me.optSeedByFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSeedByFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSeedByFile.Location = New System.Drawing.Point(9, 49)
        Me.optSeedByFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSeedByFile.Name = "optSeedByFile"
        Me.optSeedByFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSeedByFile.Size = New System.Drawing.Size(225, 21)
        Me.optSeedByFile.TabIndex = 9
        Me.optSeedByFile.TabStop = True
        Me.optSeedByFile.Text = "Select By Merged File"
        Me.optSeedByFile.UseVisualStyleBackColor = False
        '
        'optSeedByField
        '
        Me.optSeedByField.BackColor = System.Drawing.Color.White
        Me.optSeedByField.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSeedByField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSeedByField.Location = New System.Drawing.Point(9, 167)
        Me.optSeedByField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSeedByField.Name = "optSeedByField"
        Me.optSeedByField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSeedByField.Size = New System.Drawing.Size(160, 21)
        Me.optSeedByField.TabIndex = 11
        Me.optSeedByField.TabStop = True
        Me.optSeedByField.Text = "Select By Field Value"
        Me.optSeedByField.UseVisualStyleBackColor = False
        '
        'lstSeedMergeFiles
        '
        Me.lstSeedMergeFiles.BackColor = System.Drawing.Color.White
        Me.lstSeedMergeFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSeedMergeFiles.Enabled = False
        Me.lstSeedMergeFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSeedMergeFiles.ItemHeight = 16
        Me.lstSeedMergeFiles.Location = New System.Drawing.Point(9, 70)
        Me.lstSeedMergeFiles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSeedMergeFiles.Name = "lstSeedMergeFiles"
        Me.lstSeedMergeFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSeedMergeFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSeedMergeFiles.Size = New System.Drawing.Size(374, 84)
        Me.lstSeedMergeFiles.TabIndex = 10
        '
        'lstSeedFieldList
        '
        Me.lstSeedFieldList.BackColor = System.Drawing.Color.White
        Me.lstSeedFieldList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSeedFieldList.Enabled = False
        Me.lstSeedFieldList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSeedFieldList.ItemHeight = 16
        Me.lstSeedFieldList.Location = New System.Drawing.Point(9, 207)
        Me.lstSeedFieldList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSeedFieldList.Name = "lstSeedFieldList"
        Me.lstSeedFieldList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSeedFieldList.Size = New System.Drawing.Size(178, 180)
        Me.lstSeedFieldList.TabIndex = 12
        '
        'lstSeedFieldChoice
        '
        Me.lstSeedFieldChoice.BackColor = System.Drawing.Color.White
        Me.lstSeedFieldChoice.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSeedFieldChoice.Enabled = False
        Me.lstSeedFieldChoice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSeedFieldChoice.ItemHeight = 16
        Me.lstSeedFieldChoice.Location = New System.Drawing.Point(205, 207)
        Me.lstSeedFieldChoice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSeedFieldChoice.Name = "lstSeedFieldChoice"
        Me.lstSeedFieldChoice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSeedFieldChoice.Size = New System.Drawing.Size(178, 180)
        Me.lstSeedFieldChoice.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(243, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(122, 21)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Max 10 Seeds."
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(85, 21)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Field List"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(205, 187)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(94, 21)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Selected Fields"
        '
        'tabPageSuppressList
        '
        Me.tabPageSuppressList.BackColor = System.Drawing.Color.White
        Me.tabPageSuppressList.Controls.Add(Me.lblSuppressInfo)
        Me.tabPageSuppressList.Controls.Add(Me.Frame3)
        Me.tabPageSuppressList.Location = New System.Drawing.Point(4, 22)
        Me.tabPageSuppressList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabPageSuppressList.Name = PCT_PAGE_SUPPRESSLIST
        Me.tabPageSuppressList.Size = New System.Drawing.Size(396, 465)
        Me.tabPageSuppressList.TabIndex = 2
        Me.tabPageSuppressList.Text = "Suppress List"
        '
        'lblSuppressInfo
        '
        Me.lblSuppressInfo.BackColor = System.Drawing.Color.White
        Me.lblSuppressInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSuppressInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSuppressInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblSuppressInfo.Name = "lblSuppressInfo"
        Me.lblSuppressInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSuppressInfo.Size = New System.Drawing.Size(394, 60)
        Me.lblSuppressInfo.TabIndex = 51
        Me.lblSuppressInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.optSuppressSelectNone)
        Me.Frame3.Controls.Add(Me.optSuppressSelectAll)
        Me.Frame3.Controls.Add(Me.optSuppressByFile)
        Me.Frame3.Controls.Add(Me.optSuppressByField)
        Me.Frame3.Controls.Add(Me.lstSuppressMergeFiles)
        Me.Frame3.Controls.Add(Me.lstSuppressFieldList)
        Me.Frame3.Controls.Add(Me.lstSuppressFieldChoice)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(0, 60)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(393, 395)
        Me.Frame3.TabIndex = 48
        Me.Frame3.TabStop = False
        '
        'optSuppressSelectNone
        '
        Me.optSuppressSelectNone.BackColor = System.Drawing.Color.White
        Me.optSuppressSelectNone.Checked = True
        Me.optSuppressSelectNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuppressSelectNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuppressSelectNone.Location = New System.Drawing.Point(205, 20)
        Me.optSuppressSelectNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSuppressSelectNone.Name = "optSuppressSelectNone"
        Me.optSuppressSelectNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuppressSelectNone.Size = New System.Drawing.Size(178, 21)
        Me.optSuppressSelectNone.TabIndex = 17
        Me.optSuppressSelectNone.TabStop = True
        Me.optSuppressSelectNone.Text = "No Suppression Records"
        Me.optSuppressSelectNone.UseVisualStyleBackColor = False
        '
        'optSuppressSelectAll
        '
        Me.optSuppressSelectAll.BackColor = System.Drawing.Color.White
        Me.optSuppressSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuppressSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuppressSelectAll.Location = New System.Drawing.Point(9, 20)
        Me.optSuppressSelectAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSuppressSelectAll.Name = "optSuppressSelectAll"
        Me.optSuppressSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuppressSelectAll.Size = New System.Drawing.Size(169, 21)
        Me.optSuppressSelectAll.TabIndex = 16
        Me.optSuppressSelectAll.TabStop = True
        Me.optSuppressSelectAll.Text = "Select All"
        Me.optSuppressSelectAll.UseVisualStyleBackColor = False
        '
        'optSuppressByFile
        '
        Me.optSuppressByFile.BackColor = System.Drawing.Color.White
        Me.optSuppressByFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuppressByFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuppressByFile.Location = New System.Drawing.Point(9, 49)
        Me.optSuppressByFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSuppressByFile.Name = "optSuppressByFile"
        Me.optSuppressByFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuppressByFile.Size = New System.Drawing.Size(225, 21)
        Me.optSuppressByFile.TabIndex = 18
        Me.optSuppressByFile.TabStop = True
        Me.optSuppressByFile.Text = "Select By Merged File"
        Me.optSuppressByFile.UseVisualStyleBackColor = False
        '
        'optSuppressByField
        '
        Me.optSuppressByField.BackColor = System.Drawing.Color.White
        Me.optSuppressByField.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuppressByField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuppressByField.Location = New System.Drawing.Point(9, 167)
        Me.optSuppressByField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSuppressByField.Name = "optSuppressByField"
        Me.optSuppressByField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuppressByField.Size = New System.Drawing.Size(160, 21)
        Me.optSuppressByField.TabIndex = 19
        Me.optSuppressByField.TabStop = True
        Me.optSuppressByField.Text = "Select By Field Value"
        Me.optSuppressByField.UseVisualStyleBackColor = False
        '
        'lstSuppressMergeFiles
        '
        Me.lstSuppressMergeFiles.BackColor = System.Drawing.Color.White
        Me.lstSuppressMergeFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSuppressMergeFiles.Enabled = False
        Me.lstSuppressMergeFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSuppressMergeFiles.ItemHeight = 16
        Me.lstSuppressMergeFiles.Location = New System.Drawing.Point(9, 70)
        Me.lstSuppressMergeFiles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSuppressMergeFiles.Name = "lstSuppressMergeFiles"
        Me.lstSuppressMergeFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSuppressMergeFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSuppressMergeFiles.Size = New System.Drawing.Size(374, 84)
        Me.lstSuppressMergeFiles.TabIndex = 39
        '
        'lstSuppressFieldList
        '
        Me.lstSuppressFieldList.BackColor = System.Drawing.Color.White
        Me.lstSuppressFieldList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSuppressFieldList.Enabled = False
        Me.lstSuppressFieldList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSuppressFieldList.ItemHeight = 16
        Me.lstSuppressFieldList.Location = New System.Drawing.Point(9, 207)
        Me.lstSuppressFieldList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSuppressFieldList.Name = "lstSuppressFieldList"
        Me.lstSuppressFieldList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSuppressFieldList.Size = New System.Drawing.Size(178, 180)
        Me.lstSuppressFieldList.TabIndex = 20
        '
        'lstSuppressFieldChoice
        '
        Me.lstSuppressFieldChoice.BackColor = System.Drawing.Color.White
        Me.lstSuppressFieldChoice.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSuppressFieldChoice.Enabled = False
        Me.lstSuppressFieldChoice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSuppressFieldChoice.ItemHeight = 16
        Me.lstSuppressFieldChoice.Location = New System.Drawing.Point(205, 207)
        Me.lstSuppressFieldChoice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSuppressFieldChoice.Name = "lstSuppressFieldChoice"
        Me.lstSuppressFieldChoice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSuppressFieldChoice.Size = New System.Drawing.Size(178, 180)
        Me.lstSuppressFieldChoice.TabIndex = 21
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(9, 187)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(85, 21)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Field List"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(205, 187)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(94, 21)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "Selected Fields"
        '
        'tabPageFilters
        '
        Me.tabPageFilters.BackColor = System.Drawing.Color.White
        Me.tabPageFilters.Controls.Add(Me.frameSelect)
        Me.tabPageFilters.Controls.Add(Me.lblFilterInfo)
        Me.tabPageFilters.Controls.Add(Me.frameCustomer)
        Me.tabPageFilters.Controls.Add(Me.cmdDemographicFilter)
        Me.tabPageFilters.Location = New System.Drawing.Point(4, 22)
        Me.tabPageFilters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabPageFilters.Name = PCT_PAGE_FILTERS
        Me.tabPageFilters.Size = New System.Drawing.Size(396, 465)
        Me.tabPageFilters.TabIndex = 3
        Me.tabPageFilters.Text = "Filters"
        '
        'frameSelect
        '
        Me.frameSelect.BackColor = System.Drawing.Color.White
        Me.frameSelect.Controls.Add(Me.chkBusinessInclude)
        Me.frameSelect.Controls.Add(Me.chkResidentialInlcude)
        Me.frameSelect.Controls.Add(Me.Frame4)
        Me.frameSelect.Controls.Add(Me.txtLimitRecords)
        Me.frameSelect.Controls.Add(Me.chkLimitResults)
        Me.frameSelect.Controls.Add(Me.chkHHBusiness)
        Me.frameSelect.Controls.Add(Me.chkHHFarms)
        Me.frameSelect.Controls.Add(Me.chkHHApartments)
        Me.frameSelect.Controls.Add(Me.chkHHHouses)
        Me.frameSelect.Controls.Add(Me.chkFilterHouseholder)
        Me.frameSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSelect.Location = New System.Drawing.Point(1, 115)
        Me.frameSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameSelect.Name = "frameSelect"
        Me.frameSelect.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSelect.Size = New System.Drawing.Size(393, 302)
        Me.frameSelect.TabIndex = 41
        Me.frameSelect.TabStop = False
        Me.frameSelect.Text = "Filter Results"
        '
        'chkBusinessInclude
        '
        Me.chkBusinessInclude.AutoSize = True
        Me.chkBusinessInclude.Checked = True
        Me.chkBusinessInclude.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBusinessInclude.Location = New System.Drawing.Point(31, 40)
        Me.chkBusinessInclude.Name = "chkBusinessInclude"
        Me.chkBusinessInclude.Size = New System.Drawing.Size(133, 20)
        Me.chkBusinessInclude.TabIndex = 63
        Me.chkBusinessInclude.Text = "Include Businesses"
        Me.chkBusinessInclude.UseVisualStyleBackColor = True
        '
        'chkResidentialInlcude
        '
        Me.chkResidentialInlcude.AutoSize = True
        Me.chkResidentialInlcude.Checked = True
        Me.chkResidentialInlcude.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkResidentialInlcude.Location = New System.Drawing.Point(31, 19)
        Me.chkResidentialInlcude.Name = "chkResidentialInlcude"
        Me.chkResidentialInlcude.Size = New System.Drawing.Size(133, 20)
        Me.chkResidentialInlcude.TabIndex = 62
        Me.chkResidentialInlcude.Text = "Include Residential"
        Me.chkResidentialInlcude.UseVisualStyleBackColor = True
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.White
        Me.Frame4.Controls.Add(Me.OptMultiUnitNo)
        Me.Frame4.Controls.Add(Me.OptMultiUnitOnly)
        Me.Frame4.Controls.Add(Me.OptMultiUnitAll)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(31, 180)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(300, 70)
        Me.Frame4.TabIndex = 61
        '
        'OptMultiUnitNo
        '
        Me.OptMultiUnitNo.BackColor = System.Drawing.Color.White
        Me.OptMultiUnitNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptMultiUnitNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptMultiUnitNo.Location = New System.Drawing.Point(3, 45)
        Me.OptMultiUnitNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptMultiUnitNo.Name = "OptMultiUnitNo"
        Me.OptMultiUnitNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptMultiUnitNo.Size = New System.Drawing.Size(216, 21)
        Me.OptMultiUnitNo.TabIndex = 32
        Me.OptMultiUnitNo.TabStop = True
        Me.OptMultiUnitNo.Text = "No Multi-Unit Building"
        Me.OptMultiUnitNo.UseVisualStyleBackColor = False
        '
        'OptMultiUnitOnly
        '
        Me.OptMultiUnitOnly.BackColor = System.Drawing.Color.White
        Me.OptMultiUnitOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptMultiUnitOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptMultiUnitOnly.Location = New System.Drawing.Point(3, 26)
        Me.OptMultiUnitOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptMultiUnitOnly.Name = "OptMultiUnitOnly"
        Me.OptMultiUnitOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptMultiUnitOnly.Size = New System.Drawing.Size(216, 21)
        Me.OptMultiUnitOnly.TabIndex = 31
        Me.OptMultiUnitOnly.TabStop = True
        Me.OptMultiUnitOnly.Text = "Multi-Unit Building Only"
        Me.OptMultiUnitOnly.UseVisualStyleBackColor = False
        '
        'OptMultiUnitAll
        '
        Me.OptMultiUnitAll.BackColor = System.Drawing.Color.White
        Me.OptMultiUnitAll.Checked = True
        Me.OptMultiUnitAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptMultiUnitAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptMultiUnitAll.Location = New System.Drawing.Point(3, 6)
        Me.OptMultiUnitAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptMultiUnitAll.Name = "OptMultiUnitAll"
        Me.OptMultiUnitAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptMultiUnitAll.Size = New System.Drawing.Size(216, 21)
        Me.OptMultiUnitAll.TabIndex = 30
        Me.OptMultiUnitAll.TabStop = True
        Me.OptMultiUnitAll.Text = "All"
        Me.OptMultiUnitAll.UseVisualStyleBackColor = False
        '
        'txtLimitRecords
        '
        Me.txtLimitRecords.AcceptsReturn = True
        Me.txtLimitRecords.BackColor = System.Drawing.Color.White
        Me.txtLimitRecords.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLimitRecords.Enabled = False
        Me.txtLimitRecords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLimitRecords.Location = New System.Drawing.Point(226, 264)
        Me.txtLimitRecords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLimitRecords.MaxLength = 0
        Me.txtLimitRecords.Name = "txtLimitRecords"
        Me.txtLimitRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLimitRecords.Size = New System.Drawing.Size(154, 23)
        Me.txtLimitRecords.TabIndex = 34
        '
        'chkLimitResults
        '
        Me.chkLimitResults.BackColor = System.Drawing.Color.White
        Me.chkLimitResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLimitResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLimitResults.Location = New System.Drawing.Point(6, 258)
        Me.chkLimitResults.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLimitResults.Name = "chkLimitResults"
        Me.chkLimitResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLimitResults.Size = New System.Drawing.Size(214, 36)
        Me.chkLimitResults.TabIndex = 33
        Me.chkLimitResults.Text = "Maximum Mail Pieces:"
        Me.chkLimitResults.UseVisualStyleBackColor = False
        '
        'chkHHBusiness
        '
        Me.chkHHBusiness.BackColor = System.Drawing.Color.White
        Me.chkHHBusiness.Checked = True
        Me.chkHHBusiness.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHHBusiness.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHHBusiness.Enabled = False
        Me.chkHHBusiness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHHBusiness.Location = New System.Drawing.Point(44, 146)
        Me.chkHHBusiness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHHBusiness.Name = "chkHHBusiness"
        Me.chkHHBusiness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHHBusiness.Size = New System.Drawing.Size(104, 21)
        Me.chkHHBusiness.TabIndex = 29
        Me.chkHHBusiness.Text = "Business"
        Me.chkHHBusiness.UseVisualStyleBackColor = False
        '
        'chkHHFarms
        '
        Me.chkHHFarms.BackColor = System.Drawing.Color.White
        Me.chkHHFarms.Checked = True
        Me.chkHHFarms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHHFarms.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHHFarms.Enabled = False
        Me.chkHHFarms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHHFarms.Location = New System.Drawing.Point(44, 126)
        Me.chkHHFarms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHHFarms.Name = "chkHHFarms"
        Me.chkHHFarms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHHFarms.Size = New System.Drawing.Size(104, 21)
        Me.chkHHFarms.TabIndex = 28
        Me.chkHHFarms.Text = "Farms"
        Me.chkHHFarms.UseVisualStyleBackColor = False
        '
        'chkHHApartments
        '
        Me.chkHHApartments.BackColor = System.Drawing.Color.White
        Me.chkHHApartments.Checked = True
        Me.chkHHApartments.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHHApartments.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHHApartments.Enabled = False
        Me.chkHHApartments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHHApartments.Location = New System.Drawing.Point(44, 107)
        Me.chkHHApartments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHHApartments.Name = "chkHHApartments"
        Me.chkHHApartments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHHApartments.Size = New System.Drawing.Size(104, 21)
        Me.chkHHApartments.TabIndex = 27
        Me.chkHHApartments.Text = "Apartments"
        Me.chkHHApartments.UseVisualStyleBackColor = False
        '
        'chkHHHouses
        '
        Me.chkHHHouses.BackColor = System.Drawing.Color.White
        Me.chkHHHouses.Checked = True
        Me.chkHHHouses.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHHHouses.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHHHouses.Enabled = False
        Me.chkHHHouses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHHHouses.Location = New System.Drawing.Point(44, 87)
        Me.chkHHHouses.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHHHouses.Name = "chkHHHouses"
        Me.chkHHHouses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHHHouses.Size = New System.Drawing.Size(104, 21)
        Me.chkHHHouses.TabIndex = 26
        Me.chkHHHouses.Text = "Houses"
        Me.chkHHHouses.UseVisualStyleBackColor = False
        '
        'chkFilterHouseholder
        '
        Me.chkFilterHouseholder.BackColor = System.Drawing.Color.White
        Me.chkFilterHouseholder.Checked = True
        Me.chkFilterHouseholder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilterHouseholder.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFilterHouseholder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFilterHouseholder.Location = New System.Drawing.Point(31, 67)
        Me.chkFilterHouseholder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFilterHouseholder.Name = "chkFilterHouseholder"
        Me.chkFilterHouseholder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFilterHouseholder.Size = New System.Drawing.Size(132, 21)
        Me.chkFilterHouseholder.TabIndex = 25
        Me.chkFilterHouseholder.Text = "Householder Type"
        Me.chkFilterHouseholder.UseVisualStyleBackColor = False
        '
        'lblFilterInfo
        '
        Me.lblFilterInfo.BackColor = System.Drawing.Color.White
        Me.lblFilterInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilterInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilterInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblFilterInfo.Name = "lblFilterInfo"
        Me.lblFilterInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilterInfo.Size = New System.Drawing.Size(394, 60)
        Me.lblFilterInfo.TabIndex = 54
        Me.lblFilterInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameCustomer
        '
        Me.frameCustomer.BackColor = System.Drawing.Color.White
        Me.frameCustomer.Controls.Add(Me.cmbCustomer)
        Me.frameCustomer.Controls.Add(Me.Label1)
        Me.frameCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCustomer.Location = New System.Drawing.Point(0, 60)
        Me.frameCustomer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameCustomer.Name = "frameCustomer"
        Me.frameCustomer.Padding = New System.Windows.Forms.Padding(0)
        Me.frameCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCustomer.Size = New System.Drawing.Size(393, 60)
        Me.frameCustomer.TabIndex = 40
        Me.frameCustomer.TabStop = False
        Me.frameCustomer.Text = "PCT Customer"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BackColor = System.Drawing.Color.White
        Me.cmbCustomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCustomer.Location = New System.Drawing.Point(9, 20)
        Me.cmbCustomer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCustomer.Size = New System.Drawing.Size(355, 24)
        Me.cmbCustomer.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(364, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(20, 31)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "*"
        '
        'cmdDemographicFilter
        '
        Me.cmdDemographicFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDemographicFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDemographicFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDemographicFilter.Enabled = False
        Me.cmdDemographicFilter.ForeColor = System.Drawing.Color.White
        Me.cmdDemographicFilter.Location = New System.Drawing.Point(9, 425)
        Me.cmdDemographicFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDemographicFilter.Name = "cmdDemographicFilter"
        Me.cmdDemographicFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDemographicFilter.Size = New System.Drawing.Size(223, 31)
        Me.cmdDemographicFilter.TabIndex = 67
        Me.cmdDemographicFilter.Text = "Open Demographic Filter"
        Me.cmdDemographicFilter.UseVisualStyleBackColor = False
        Me.cmdDemographicFilter.Visible = False
        '
        'cmdGenerateReport
        '
        Me.cmdGenerateReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdGenerateReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGenerateReport.ForeColor = System.Drawing.Color.White
        Me.cmdGenerateReport.Location = New System.Drawing.Point(275, 495)
        Me.cmdGenerateReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdGenerateReport.Name = "cmdGenerateReport"
        Me.cmdGenerateReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGenerateReport.Size = New System.Drawing.Size(122, 31)
        Me.cmdGenerateReport.TabIndex = 6
        Me.cmdGenerateReport.Text = "Mailing Estimate"
        Me.cmdGenerateReport.UseVisualStyleBackColor = False
        '
        'frameEstimate
        '
        Me.frameEstimate.BackColor = System.Drawing.Color.White
        Me.frameEstimate.Controls.Add(Me.cmdConvertToList)
        Me.frameEstimate.Controls.Add(Me.cmdDemoOrder)
        Me.frameEstimate.Controls.Add(Me.cmdExport)
        Me.frameEstimate.Controls.Add(Me.WwwEstimate)
        Me.frameEstimate.Controls.Add(Me.txtEstimate)
        Me.frameEstimate.Controls.Add(Me.cmdBack)
        Me.frameEstimate.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameEstimate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameEstimate.Location = New System.Drawing.Point(411, 0)
        Me.frameEstimate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameEstimate.Name = "frameEstimate"
        Me.frameEstimate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameEstimate.Size = New System.Drawing.Size(720, 710)
        Me.frameEstimate.TabIndex = 58
        '
        'cmdConvertToList
        '
        Me.cmdConvertToList.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdConvertToList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertToList.ForeColor = System.Drawing.Color.White
        Me.cmdConvertToList.Location = New System.Drawing.Point(390, 679)
        Me.cmdConvertToList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdConvertToList.Name = "cmdConvertToList"
        Me.cmdConvertToList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConvertToList.Size = New System.Drawing.Size(166, 31)
        Me.cmdConvertToList.TabIndex = 72
        Me.cmdConvertToList.Text = "Convert to Mailing List"
        Me.cmdConvertToList.UseVisualStyleBackColor = False
        '
        'cmdDemoOrder
        '
        Me.cmdDemoOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDemoOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDemoOrder.Enabled = False
        Me.cmdDemoOrder.ForeColor = System.Drawing.Color.White
        Me.cmdDemoOrder.Location = New System.Drawing.Point(137, 679)
        Me.cmdDemoOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDemoOrder.Name = "cmdDemoOrder"
        Me.cmdDemoOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDemoOrder.Size = New System.Drawing.Size(237, 31)
        Me.cmdDemoOrder.TabIndex = 71
        Me.cmdDemoOrder.Text = "Purchase Demographic Transactions"
        Me.cmdDemoOrder.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.ForeColor = System.Drawing.Color.White
        Me.cmdExport.Location = New System.Drawing.Point(562, 679)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(139, 31)
        Me.cmdExport.TabIndex = 66
        Me.cmdExport.Text = "Create Mailing"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'WwwEstimate
        '
        Me.WwwEstimate.Location = New System.Drawing.Point(0, 0)
        Me.WwwEstimate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.WwwEstimate.Name = "WwwEstimate"
        Me.WwwEstimate.Size = New System.Drawing.Size(720, 671)
        Me.WwwEstimate.TabIndex = 36
        '
        'txtEstimate
        '
        Me.txtEstimate.AcceptsReturn = True
        Me.txtEstimate.BackColor = System.Drawing.Color.White
        Me.txtEstimate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEstimate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEstimate.Location = New System.Drawing.Point(0, 0)
        Me.txtEstimate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEstimate.MaxLength = 0
        Me.txtEstimate.Multiline = True
        Me.txtEstimate.Name = "txtEstimate"
        Me.txtEstimate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEstimate.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEstimate.Size = New System.Drawing.Size(644, 365)
        Me.txtEstimate.TabIndex = 59
        Me.txtEstimate.WordWrap = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(9, 679)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(122, 31)
        Me.cmdBack.TabIndex = 37
        Me.cmdBack.Text = "<< Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(1, 21)
        Me.pBar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(400, 25)
        Me.pBar.TabIndex = 56
        Me.pBar.Visible = False
        '
        'lblPbarInfo
        '
        Me.lblPbarInfo.BackColor = System.Drawing.Color.White
        Me.lblPbarInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPbarInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPbarInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblPbarInfo.Name = "lblPbarInfo"
        Me.lblPbarInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPbarInfo.Size = New System.Drawing.Size(402, 21)
        Me.lblPbarInfo.TabIndex = 57
        '
        'framPbar
        '
        Me.framPbar.Controls.Add(Me.pBar)
        Me.framPbar.Controls.Add(Me.lblPbarInfo)
        Me.framPbar.Location = New System.Drawing.Point(0, 533)
        Me.framPbar.Name = "framPbar"
        Me.framPbar.Size = New System.Drawing.Size(402, 51)
        Me.framPbar.TabIndex = 73
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(149, 495)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(122, 31)
        Me.cmdCancel.TabIndex = 74
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FormPCT2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(401, 534)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.framPbar)
        Me.Controls.Add(Me.frameDemographics)
        Me.Controls.Add(Me.cmdGenerateReport)
        Me.Controls.Add(Me.tabPCT)
        Me.Controls.Add(Me.frameEstimate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPCT2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Postal Code Targeting"
        Me.frameDemographics.ResumeLayout(False)
        Me.frameDemographics.PerformLayout()
        Me.tabPCT.ResumeLayout(False)
        Me.tabPagePCList.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.tabPageSeedList.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.tabPageSuppressList.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.tabPageFilters.ResumeLayout(False)
        Me.frameSelect.ResumeLayout(False)
        Me.frameSelect.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.frameCustomer.ResumeLayout(False)
        Me.frameEstimate.ResumeLayout(False)
        Me.frameEstimate.PerformLayout()
        Me.framPbar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
