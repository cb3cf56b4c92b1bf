<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormLabels
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents lblContainerBagPDF As System.Windows.Forms.Label
	Public WithEvents txtContainerBagPDF As System.Windows.Forms.TextBox
	Public WithEvents lblPalletPlacardPDF As System.Windows.Forms.Label
	Public WithEvents txtPalletPlacardPDF As System.Windows.Forms.TextBox
	Public WithEvents lblTrayLabelHeight As System.Windows.Forms.Label
	Public WithEvents txtTrayLabelHeight As System.Windows.Forms.TextBox
	Public WithEvents lblTrayLabelWidth As System.Windows.Forms.Label
	Public WithEvents txtTrayLabelWidth As System.Windows.Forms.TextBox
	Public WithEvents lblTrayMarginLeft As System.Windows.Forms.Label
	Public WithEvents txtTrayMarginLeft As System.Windows.Forms.TextBox
	Public WithEvents lblTrayMarginTop As System.Windows.Forms.Label
	Public WithEvents txtTrayMarginTop As System.Windows.Forms.TextBox
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblContainerBagPDF = New System.Windows.Forms.Label()
		Me.txtContainerBagPDF = New System.Windows.Forms.TextBox()
		Me.lblPalletPlacardPDF = New System.Windows.Forms.Label()
		Me.txtPalletPlacardPDF = New System.Windows.Forms.TextBox()
		Me.lblTrayLabelHeight = New System.Windows.Forms.Label()
		Me.txtTrayLabelHeight = New System.Windows.Forms.TextBox()
		Me.lblTrayLabelWidth = New System.Windows.Forms.Label()
		Me.txtTrayLabelWidth = New System.Windows.Forms.TextBox()
		Me.lblTrayMarginLeft = New System.Windows.Forms.Label()
		Me.txtTrayMarginLeft = New System.Windows.Forms.TextBox()
		Me.lblTrayMarginTop = New System.Windows.Forms.Label()
		Me.txtTrayMarginTop = New System.Windows.Forms.TextBox()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblContainerBagPDF
		'
		Me.lblContainerBagPDF.Location = New System.Drawing.Point(30, 20)
		Me.lblContainerBagPDF.Size = New System.Drawing.Size(200, 21)
		Me.lblContainerBagPDF.Name = "lblContainerBagPDF"
		Me.lblContainerBagPDF.TabIndex = 0
		Me.lblContainerBagPDF.Text = "Tray and sack labels (PDF)"
		'
		'txtContainerBagPDF
		'
		Me.txtContainerBagPDF.Location = New System.Drawing.Point(240, 20)
		Me.txtContainerBagPDF.Size = New System.Drawing.Size(210, 23)
		Me.txtContainerBagPDF.Name = "txtContainerBagPDF"
		Me.txtContainerBagPDF.TabIndex = 1
		'
		'lblPalletPlacardPDF
		'
		Me.lblPalletPlacardPDF.Location = New System.Drawing.Point(30, 52)
		Me.lblPalletPlacardPDF.Size = New System.Drawing.Size(200, 21)
		Me.lblPalletPlacardPDF.Name = "lblPalletPlacardPDF"
		Me.lblPalletPlacardPDF.TabIndex = 2
		Me.lblPalletPlacardPDF.Text = "Pallet placards (PDF)"
		'
		'txtPalletPlacardPDF
		'
		Me.txtPalletPlacardPDF.Location = New System.Drawing.Point(240, 52)
		Me.txtPalletPlacardPDF.Size = New System.Drawing.Size(210, 23)
		Me.txtPalletPlacardPDF.Name = "txtPalletPlacardPDF"
		Me.txtPalletPlacardPDF.TabIndex = 3
		'
		'lblTrayLabelHeight
		'
		Me.lblTrayLabelHeight.Location = New System.Drawing.Point(30, 84)
		Me.lblTrayLabelHeight.Size = New System.Drawing.Size(200, 21)
		Me.lblTrayLabelHeight.Name = "lblTrayLabelHeight"
		Me.lblTrayLabelHeight.TabIndex = 4
		Me.lblTrayLabelHeight.Text = "Tray label height (inches)"
		'
		'txtTrayLabelHeight
		'
		Me.txtTrayLabelHeight.Location = New System.Drawing.Point(240, 84)
		Me.txtTrayLabelHeight.Size = New System.Drawing.Size(210, 23)
		Me.txtTrayLabelHeight.Name = "txtTrayLabelHeight"
		Me.txtTrayLabelHeight.TabIndex = 5
		'
		'lblTrayLabelWidth
		'
		Me.lblTrayLabelWidth.Location = New System.Drawing.Point(30, 116)
		Me.lblTrayLabelWidth.Size = New System.Drawing.Size(200, 21)
		Me.lblTrayLabelWidth.Name = "lblTrayLabelWidth"
		Me.lblTrayLabelWidth.TabIndex = 6
		Me.lblTrayLabelWidth.Text = "Tray label width (inches)"
		'
		'txtTrayLabelWidth
		'
		Me.txtTrayLabelWidth.Location = New System.Drawing.Point(240, 116)
		Me.txtTrayLabelWidth.Size = New System.Drawing.Size(210, 23)
		Me.txtTrayLabelWidth.Name = "txtTrayLabelWidth"
		Me.txtTrayLabelWidth.TabIndex = 7
		'
		'lblTrayMarginLeft
		'
		Me.lblTrayMarginLeft.Location = New System.Drawing.Point(30, 148)
		Me.lblTrayMarginLeft.Size = New System.Drawing.Size(200, 21)
		Me.lblTrayMarginLeft.Name = "lblTrayMarginLeft"
		Me.lblTrayMarginLeft.TabIndex = 8
		Me.lblTrayMarginLeft.Text = "Left margin (inches)"
		'
		'txtTrayMarginLeft
		'
		Me.txtTrayMarginLeft.Location = New System.Drawing.Point(240, 148)
		Me.txtTrayMarginLeft.Size = New System.Drawing.Size(210, 23)
		Me.txtTrayMarginLeft.Name = "txtTrayMarginLeft"
		Me.txtTrayMarginLeft.TabIndex = 9
		'
		'lblTrayMarginTop
		'
		Me.lblTrayMarginTop.Location = New System.Drawing.Point(30, 180)
		Me.lblTrayMarginTop.Size = New System.Drawing.Size(200, 21)
		Me.lblTrayMarginTop.Name = "lblTrayMarginTop"
		Me.lblTrayMarginTop.TabIndex = 10
		Me.lblTrayMarginTop.Text = "Top margin (inches)"
		'
		'txtTrayMarginTop
		'
		Me.txtTrayMarginTop.Location = New System.Drawing.Point(240, 180)
		Me.txtTrayMarginTop.Size = New System.Drawing.Size(210, 23)
		Me.txtTrayMarginTop.Name = "txtTrayMarginTop"
		Me.txtTrayMarginTop.TabIndex = 11
		'
		'cmdBack
		'
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 12
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 13
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 14
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'FormLabels
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(484, 411)
		Me.Controls.Add(Me.lblContainerBagPDF)
		Me.Controls.Add(Me.txtContainerBagPDF)
		Me.Controls.Add(Me.lblPalletPlacardPDF)
		Me.Controls.Add(Me.txtPalletPlacardPDF)
		Me.Controls.Add(Me.lblTrayLabelHeight)
		Me.Controls.Add(Me.txtTrayLabelHeight)
		Me.Controls.Add(Me.lblTrayLabelWidth)
		Me.Controls.Add(Me.txtTrayLabelWidth)
		Me.Controls.Add(Me.lblTrayMarginLeft)
		Me.Controls.Add(Me.txtTrayMarginLeft)
		Me.Controls.Add(Me.lblTrayMarginTop)
		Me.Controls.Add(Me.txtTrayMarginTop)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormLabels"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Print Labels"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
