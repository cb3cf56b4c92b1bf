<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormGeoCode
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents txtGeoFarther As System.Windows.Forms.TextBox
    Public WithEvents txtGeoCloser As System.Windows.Forms.TextBox
    Public WithEvents chkGeoUncoded As System.Windows.Forms.CheckBox
    Public WithEvents txtGeoPieces As System.Windows.Forms.TextBox
    Public WithEvents optGeoFar As System.Windows.Forms.RadioButton
    Public WithEvents optGeoClose As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents frameGeoFilter As System.Windows.Forms.GroupBox
    Public WithEvents optSigned As System.Windows.Forms.RadioButton
    Public WithEvents optDegrees As System.Windows.Forms.RadioButton
    Public WithEvents cmdAddFromFile As System.Windows.Forms.Button
    Public WithEvents lstPCs As System.Windows.Forms.ListBox
    Public WithEvents txtPostalCode As System.Windows.Forms.TextBox
    Public WithEvents cmdAddPC As System.Windows.Forms.Button
    Public WithEvents cmdRemovePC As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frmFrame As System.Windows.Forms.GroupBox
    Public WithEvents chkDistance As System.Windows.Forms.CheckBox
    Public WithEvents lstHold As System.Windows.Forms.ListBox
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents frameRunGeocode As System.Windows.Forms.GroupBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdProcess As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frameGeoFilter = New System.Windows.Forms.GroupBox()
        Me.txtGeoFarther = New System.Windows.Forms.TextBox()
        Me.txtGeoCloser = New System.Windows.Forms.TextBox()
        Me.chkGeoUncoded = New System.Windows.Forms.CheckBox()
        Me.txtGeoPieces = New System.Windows.Forms.TextBox()
        Me.optGeoFar = New System.Windows.Forms.RadioButton()
        Me.optGeoClose = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.frameRunGeocode = New System.Windows.Forms.GroupBox()
        Me.optSigned = New System.Windows.Forms.RadioButton()
        Me.optDegrees = New System.Windows.Forms.RadioButton()
        Me.frmFrame = New System.Windows.Forms.GroupBox()
        Me.cmdAddFromFile = New System.Windows.Forms.Button()
        Me.lstPCs = New System.Windows.Forms.ListBox()
        Me.txtPostalCode = New System.Windows.Forms.TextBox()
        Me.cmdAddPC = New System.Windows.Forms.Button()
        Me.cmdRemovePC = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkDistance = New System.Windows.Forms.CheckBox()
        Me.lstHold = New System.Windows.Forms.ListBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdProcess = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.frameGeoFilter.SuspendLayout()
        Me.frameRunGeocode.SuspendLayout()
        Me.frmFrame.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameGeoFilter
        '
        Me.frameGeoFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameGeoFilter.Controls.Add(Me.txtGeoFarther)
        Me.frameGeoFilter.Controls.Add(Me.txtGeoCloser)
        Me.frameGeoFilter.Controls.Add(Me.chkGeoUncoded)
        Me.frameGeoFilter.Controls.Add(Me.txtGeoPieces)
        Me.frameGeoFilter.Controls.Add(Me.optGeoFar)
        Me.frameGeoFilter.Controls.Add(Me.optGeoClose)
        Me.frameGeoFilter.Controls.Add(Me.Label2)
        Me.frameGeoFilter.Controls.Add(Me.Label19)
        Me.frameGeoFilter.Controls.Add(Me.Label20)
        Me.frameGeoFilter.Controls.Add(Me.Label21)
        Me.frameGeoFilter.Controls.Add(Me.Label22)
        Me.frameGeoFilter.Controls.Add(Me.Label23)
        Me.frameGeoFilter.Controls.Add(Me.Label24)
        Me.frameGeoFilter.Controls.Add(Me.Label25)
        Me.frameGeoFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameGeoFilter.Location = New System.Drawing.Point(0, 0)
        Me.frameGeoFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameGeoFilter.Name = "frameGeoFilter"
        Me.frameGeoFilter.Padding = New System.Windows.Forms.Padding(0)
        Me.frameGeoFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameGeoFilter.Size = New System.Drawing.Size(402, 385)
        Me.frameGeoFilter.TabIndex = 15
        Me.frameGeoFilter.TabStop = False
        '
        'txtGeoFarther
        '
        Me.txtGeoFarther.AcceptsReturn = True
        Me.txtGeoFarther.BackColor = System.Drawing.SystemColors.Window
        Me.txtGeoFarther.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGeoFarther.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGeoFarther.Location = New System.Drawing.Point(177, 167)
        Me.txtGeoFarther.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGeoFarther.MaxLength = 0
        Me.txtGeoFarther.Name = "txtGeoFarther"
        Me.txtGeoFarther.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGeoFarther.Size = New System.Drawing.Size(94, 23)
        Me.txtGeoFarther.TabIndex = 17
        '
        'txtGeoCloser
        '
        Me.txtGeoCloser.AcceptsReturn = True
        Me.txtGeoCloser.BackColor = System.Drawing.SystemColors.Window
        Me.txtGeoCloser.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGeoCloser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGeoCloser.Location = New System.Drawing.Point(177, 138)
        Me.txtGeoCloser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGeoCloser.MaxLength = 0
        Me.txtGeoCloser.Name = "txtGeoCloser"
        Me.txtGeoCloser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGeoCloser.Size = New System.Drawing.Size(94, 23)
        Me.txtGeoCloser.TabIndex = 16
        '
        'chkGeoUncoded
        '
        Me.chkGeoUncoded.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkGeoUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGeoUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGeoUncoded.Location = New System.Drawing.Point(75, 295)
        Me.chkGeoUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkGeoUncoded.Name = "chkGeoUncoded"
        Me.chkGeoUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGeoUncoded.Size = New System.Drawing.Size(244, 41)
        Me.chkGeoUncoded.TabIndex = 21
        Me.chkGeoUncoded.Text = "Filter Non-Geocoded Addresses"
        Me.chkGeoUncoded.UseVisualStyleBackColor = False
        '
        'txtGeoPieces
        '
        Me.txtGeoPieces.AcceptsReturn = True
        Me.txtGeoPieces.BackColor = System.Drawing.SystemColors.Window
        Me.txtGeoPieces.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGeoPieces.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGeoPieces.Location = New System.Drawing.Point(45, 246)
        Me.txtGeoPieces.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGeoPieces.MaxLength = 0
        Me.txtGeoPieces.Name = "txtGeoPieces"
        Me.txtGeoPieces.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGeoPieces.Size = New System.Drawing.Size(179, 23)
        Me.txtGeoPieces.TabIndex = 18
        '
        'optGeoFar
        '
        Me.optGeoFar.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optGeoFar.Checked = True
        Me.optGeoFar.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGeoFar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGeoFar.Location = New System.Drawing.Point(233, 217)
        Me.optGeoFar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optGeoFar.Name = "optGeoFar"
        Me.optGeoFar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGeoFar.Size = New System.Drawing.Size(160, 25)
        Me.optGeoFar.TabIndex = 19
        Me.optGeoFar.TabStop = True
        Me.optGeoFar.Text = "Farthest"
        Me.optGeoFar.UseVisualStyleBackColor = False
        '
        'optGeoClose
        '
        Me.optGeoClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optGeoClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGeoClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGeoClose.Location = New System.Drawing.Point(233, 246)
        Me.optGeoClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optGeoClose.Name = "optGeoClose"
        Me.optGeoClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGeoClose.Size = New System.Drawing.Size(160, 22)
        Me.optGeoClose.TabIndex = 20
        Me.optGeoClose.TabStop = True
        Me.optGeoClose.Text = "Closest"
        Me.optGeoClose.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(384, 50)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "The geocoding filter option is an extension of the current filter and will remove" &
    " records from your database based on the parameters that are being entered below" &
    ".  Enter nothing for no filtering."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(93, 118)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(132, 21)
        Me.Label19.TabIndex = 28
        Me.Label19.Text = "Filter by Distance"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(93, 138)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(85, 21)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Closer than:"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(93, 167)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(85, 21)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Farther than:"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(280, 167)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(29, 21)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "Km"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(280, 138)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(29, 23)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Km"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(45, 207)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(179, 21)
        Me.Label24.TabIndex = 23
        Me.Label24.Text = "Filter by Pieces"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(45, 226)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(179, 21)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "Number of Pieces:"
        '
        'frameRunGeocode
        '
        Me.frameRunGeocode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameRunGeocode.Controls.Add(Me.optSigned)
        Me.frameRunGeocode.Controls.Add(Me.optDegrees)
        Me.frameRunGeocode.Controls.Add(Me.frmFrame)
        Me.frameRunGeocode.Controls.Add(Me.chkDistance)
        Me.frameRunGeocode.Controls.Add(Me.lstHold)
        Me.frameRunGeocode.Controls.Add(Me.lblDescription)
        Me.frameRunGeocode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameRunGeocode.Location = New System.Drawing.Point(494, 3)
        Me.frameRunGeocode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameRunGeocode.Name = "frameRunGeocode"
        Me.frameRunGeocode.Padding = New System.Windows.Forms.Padding(0)
        Me.frameRunGeocode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRunGeocode.Size = New System.Drawing.Size(402, 385)
        Me.frameRunGeocode.TabIndex = 3
        Me.frameRunGeocode.TabStop = False
        '
        'optSigned
        '
        Me.optSigned.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optSigned.Checked = True
        Me.optSigned.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSigned.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSigned.Location = New System.Drawing.Point(19, 69)
        Me.optSigned.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSigned.Name = "optSigned"
        Me.optSigned.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSigned.Size = New System.Drawing.Size(373, 26)
        Me.optSigned.TabIndex = 13
        Me.optSigned.TabStop = True
        Me.optSigned.Text = "Signed Degrees (e.g. 40.7486, -73.9864)"
        Me.optSigned.UseVisualStyleBackColor = False
        '
        'optDegrees
        '
        Me.optDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optDegrees.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDegrees.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDegrees.Location = New System.Drawing.Point(19, 98)
        Me.optDegrees.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDegrees.Name = "optDegrees"
        Me.optDegrees.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDegrees.Size = New System.Drawing.Size(374, 22)
        Me.optDegrees.TabIndex = 12
        Me.optDegrees.TabStop = True
        Me.optDegrees.Text = "Unsigned Degrees (e.g. 40°44'55""N, 73°59'11""W)"
        Me.optDegrees.UseVisualStyleBackColor = False
        '
        'frmFrame
        '
        Me.frmFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmFrame.Controls.Add(Me.cmdAddFromFile)
        Me.frmFrame.Controls.Add(Me.lstPCs)
        Me.frmFrame.Controls.Add(Me.txtPostalCode)
        Me.frmFrame.Controls.Add(Me.cmdAddPC)
        Me.frmFrame.Controls.Add(Me.cmdRemovePC)
        Me.frmFrame.Controls.Add(Me.Label1)
        Me.frmFrame.Enabled = False
        Me.frmFrame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmFrame.Location = New System.Drawing.Point(0, 148)
        Me.frmFrame.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmFrame.Name = "frmFrame"
        Me.frmFrame.Padding = New System.Windows.Forms.Padding(0)
        Me.frmFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmFrame.Size = New System.Drawing.Size(402, 238)
        Me.frmFrame.TabIndex = 6
        Me.frmFrame.TabStop = False
        '
        'cmdAddFromFile
        '
        Me.cmdAddFromFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddFromFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddFromFile.Enabled = False
        Me.cmdAddFromFile.ForeColor = System.Drawing.Color.White
        Me.cmdAddFromFile.Location = New System.Drawing.Point(248, 178)
        Me.cmdAddFromFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddFromFile.Name = "cmdAddFromFile"
        Me.cmdAddFromFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddFromFile.Size = New System.Drawing.Size(151, 47)
        Me.cmdAddFromFile.TabIndex = 30
        Me.cmdAddFromFile.Text = "Add From File"
        Me.cmdAddFromFile.UseVisualStyleBackColor = False
        '
        'lstPCs
        '
        Me.lstPCs.BackColor = System.Drawing.SystemColors.Window
        Me.lstPCs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPCs.Enabled = False
        Me.lstPCs.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPCs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPCs.ItemHeight = 14
        Me.lstPCs.Location = New System.Drawing.Point(9, 39)
        Me.lstPCs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstPCs.Name = "lstPCs"
        Me.lstPCs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPCs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPCs.Size = New System.Drawing.Size(234, 186)
        Me.lstPCs.TabIndex = 10
        '
        'txtPostalCode
        '
        Me.txtPostalCode.AcceptsReturn = True
        Me.txtPostalCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtPostalCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPostalCode.Enabled = False
        Me.txtPostalCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPostalCode.Location = New System.Drawing.Point(252, 20)
        Me.txtPostalCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPostalCode.MaxLength = 0
        Me.txtPostalCode.Name = "txtPostalCode"
        Me.txtPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPostalCode.Size = New System.Drawing.Size(140, 23)
        Me.txtPostalCode.TabIndex = 9
        '
        'cmdAddPC
        '
        Me.cmdAddPC.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddPC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddPC.Enabled = False
        Me.cmdAddPC.ForeColor = System.Drawing.Color.White
        Me.cmdAddPC.Location = New System.Drawing.Point(248, 49)
        Me.cmdAddPC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddPC.Name = "cmdAddPC"
        Me.cmdAddPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddPC.Size = New System.Drawing.Size(151, 47)
        Me.cmdAddPC.TabIndex = 8
        Me.cmdAddPC.Text = "<< Add Postal Code"
        Me.cmdAddPC.UseVisualStyleBackColor = False
        '
        'cmdRemovePC
        '
        Me.cmdRemovePC.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemovePC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemovePC.Enabled = False
        Me.cmdRemovePC.ForeColor = System.Drawing.Color.White
        Me.cmdRemovePC.Location = New System.Drawing.Point(248, 103)
        Me.cmdRemovePC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemovePC.Name = "cmdRemovePC"
        Me.cmdRemovePC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemovePC.Size = New System.Drawing.Size(151, 47)
        Me.cmdRemovePC.TabIndex = 7
        Me.cmdRemovePC.Text = "Remove Postal Code(s)"
        Me.cmdRemovePC.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(234, 21)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "PC      Longitude  Latitude"
        '
        'chkDistance
        '
        Me.chkDistance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkDistance.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDistance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDistance.Location = New System.Drawing.Point(19, 128)
        Me.chkDistance.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDistance.Name = "chkDistance"
        Me.chkDistance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDistance.Size = New System.Drawing.Size(281, 19)
        Me.chkDistance.TabIndex = 5
        Me.chkDistance.Text = "Create a distance list"
        Me.chkDistance.UseVisualStyleBackColor = False
        '
        'lstHold
        '
        Me.lstHold.BackColor = System.Drawing.SystemColors.Window
        Me.lstHold.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstHold.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstHold.ItemHeight = 16
        Me.lstHold.Location = New System.Drawing.Point(0, 0)
        Me.lstHold.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstHold.Name = "lstHold"
        Me.lstHold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstHold.Size = New System.Drawing.Size(19, 20)
        Me.lstHold.TabIndex = 4
        Me.lstHold.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(9, 10)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(384, 50)
        Me.lblDescription.TabIndex = 14
        Me.lblDescription.Text = "Geocoding will determine the longitude and latitude of each postal code in your m" &
    "ailing list.  Enter a list of postal codes to have the closest postal code and t" &
    "he distance results returned."
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(18, 8)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(122, 31)
        Me.cmdBack.TabIndex = 2
        Me.cmdBack.Text = "< &Previous"
        Me.cmdBack.UseVisualStyleBackColor = False
        Me.cmdBack.Visible = False
        '
        'cmdProcess
        '
        Me.cmdProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcess.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdProcess.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProcess.ForeColor = System.Drawing.Color.White
        Me.cmdProcess.Location = New System.Drawing.Point(158, 8)
        Me.cmdProcess.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProcess.Size = New System.Drawing.Size(113, 31)
        Me.cmdProcess.TabIndex = 1
        Me.cmdProcess.Text = "Process"
        Me.cmdProcess.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(288, 8)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(113, 31)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdProcess)
        Me.Panel1.Location = New System.Drawing.Point(0, 395)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(406, 49)
        Me.Panel1.TabIndex = 16
        '
        'FormGeoCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(406, 444)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.frameGeoFilter)
        Me.Controls.Add(Me.frameRunGeocode)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 23)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGeoCode"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "iAddress Geocoding"
        Me.frameGeoFilter.ResumeLayout(False)
        Me.frameGeoFilter.PerformLayout()
        Me.frameRunGeocode.ResumeLayout(False)
        Me.frmFrame.ResumeLayout(False)
        Me.frmFrame.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
