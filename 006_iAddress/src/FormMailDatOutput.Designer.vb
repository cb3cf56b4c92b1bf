<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMailDatOutput
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabSegment = New System.Windows.Forms.TabPage
        Me.cmdMerge = New System.Windows.Forms.Button
        Me.cmdSplit = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpSegmentInfo = New System.Windows.Forms.GroupBox
        Me.chkLstPallets = New System.Windows.Forms.CheckedListBox
        Me.DTPicker = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstSegments = New System.Windows.Forms.ListBox
        Me.tabPermits = New System.Windows.Forms.TabPage
        Me.lblPermitHolder = New System.Windows.Forms.Label
        Me.lblPermitHolderMailerID = New System.Windows.Forms.Label
        Me.cmbPermit = New System.Windows.Forms.ComboBox
        Me.cmbPermitHolderMailerID = New System.Windows.Forms.ComboBox
        Me.cmbPermitHolder = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblPermitInformation = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.tabSegment.SuspendLayout()
        Me.grpSegmentInfo.SuspendLayout()
        Me.tabPermits.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(155, 404)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(92, 48)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(256, 404)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(92, 48)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabSegment)
        Me.TabControl1.Controls.Add(Me.tabPermits)
        Me.TabControl1.Location = New System.Drawing.Point(2, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(346, 395)
        Me.TabControl1.TabIndex = 22
        '
        'tabSegment
        '
        Me.tabSegment.Controls.Add(Me.cmdMerge)
        Me.tabSegment.Controls.Add(Me.cmdSplit)
        Me.tabSegment.Controls.Add(Me.Label2)
        Me.tabSegment.Controls.Add(Me.grpSegmentInfo)
        Me.tabSegment.Controls.Add(Me.lstSegments)
        Me.tabSegment.Location = New System.Drawing.Point(4, 25)
        Me.tabSegment.Name = "tabSegment"
        Me.tabSegment.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSegment.Size = New System.Drawing.Size(338, 366)
        Me.tabSegment.TabIndex = 0
        Me.tabSegment.Text = "Segments"
        Me.tabSegment.UseVisualStyleBackColor = True
        '
        'cmdMerge
        '
        Me.cmdMerge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMerge.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdMerge.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMerge.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMerge.ForeColor = System.Drawing.Color.White
        Me.cmdMerge.Location = New System.Drawing.Point(205, 330)
        Me.cmdMerge.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdMerge.Name = "cmdMerge"
        Me.cmdMerge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMerge.Size = New System.Drawing.Size(122, 32)
        Me.cmdMerge.TabIndex = 26
        Me.cmdMerge.Text = "&Remove Segment"
        Me.cmdMerge.UseVisualStyleBackColor = False
        '
        'cmdSplit
        '
        Me.cmdSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSplit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSplit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSplit.ForeColor = System.Drawing.Color.White
        Me.cmdSplit.Location = New System.Drawing.Point(13, 330)
        Me.cmdSplit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSplit.Name = "cmdSplit"
        Me.cmdSplit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSplit.Size = New System.Drawing.Size(122, 32)
        Me.cmdSplit.TabIndex = 25
        Me.cmdSplit.Text = "&Split Segment"
        Me.cmdSplit.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 16)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "List of Segments"
        '
        'grpSegmentInfo
        '
        Me.grpSegmentInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSegmentInfo.Controls.Add(Me.chkLstPallets)
        Me.grpSegmentInfo.Controls.Add(Me.DTPicker)
        Me.grpSegmentInfo.Controls.Add(Me.Label1)
        Me.grpSegmentInfo.Location = New System.Drawing.Point(6, 114)
        Me.grpSegmentInfo.Name = "grpSegmentInfo"
        Me.grpSegmentInfo.Size = New System.Drawing.Size(321, 209)
        Me.grpSegmentInfo.TabIndex = 23
        Me.grpSegmentInfo.TabStop = False
        Me.grpSegmentInfo.Text = "Segment Information"
        '
        'chkLstPallets
        '
        Me.chkLstPallets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLstPallets.CheckOnClick = True
        Me.chkLstPallets.FormattingEnabled = True
        Me.chkLstPallets.Location = New System.Drawing.Point(10, 56)
        Me.chkLstPallets.Name = "chkLstPallets"
        Me.chkLstPallets.Size = New System.Drawing.Size(303, 130)
        Me.chkLstPallets.TabIndex = 20
        '
        'DTPicker
        '
        Me.DTPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTPicker.CustomFormat = "MMMM dd, yyyy"
        Me.DTPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker.Location = New System.Drawing.Point(122, 28)
        Me.DTPicker.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DTPicker.Name = "DTPicker"
        Me.DTPicker.Size = New System.Drawing.Size(191, 23)
        Me.DTPicker.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 23)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Mailing Date"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSegments
        '
        Me.lstSegments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSegments.FormattingEnabled = True
        Me.lstSegments.ItemHeight = 16
        Me.lstSegments.Location = New System.Drawing.Point(6, 24)
        Me.lstSegments.Name = "lstSegments"
        Me.lstSegments.Size = New System.Drawing.Size(321, 84)
        Me.lstSegments.TabIndex = 22
        '
        'tabPermits
        '
        Me.tabPermits.Controls.Add(Me.lblPermitInformation)
        Me.tabPermits.Controls.Add(Me.Label3)
        Me.tabPermits.Controls.Add(Me.lblPermitHolder)
        Me.tabPermits.Controls.Add(Me.lblPermitHolderMailerID)
        Me.tabPermits.Controls.Add(Me.cmbPermit)
        Me.tabPermits.Controls.Add(Me.cmbPermitHolderMailerID)
        Me.tabPermits.Controls.Add(Me.cmbPermitHolder)
        Me.tabPermits.Location = New System.Drawing.Point(4, 25)
        Me.tabPermits.Name = "tabPermits"
        Me.tabPermits.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPermits.Size = New System.Drawing.Size(338, 366)
        Me.tabPermits.TabIndex = 1
        Me.tabPermits.Text = "Permits"
        Me.tabPermits.UseVisualStyleBackColor = True
        '
        'lblPermitHolder
        '
        Me.lblPermitHolder.Location = New System.Drawing.Point(6, 3)
        Me.lblPermitHolder.Name = "lblPermitHolder"
        Me.lblPermitHolder.Size = New System.Drawing.Size(120, 34)
        Me.lblPermitHolder.TabIndex = 201
        Me.lblPermitHolder.Text = "Permit Holder"
        Me.lblPermitHolder.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblPermitHolderMailerID
        '
        Me.lblPermitHolderMailerID.Location = New System.Drawing.Point(6, 79)
        Me.lblPermitHolderMailerID.Name = "lblPermitHolderMailerID"
        Me.lblPermitHolderMailerID.Size = New System.Drawing.Size(120, 24)
        Me.lblPermitHolderMailerID.TabIndex = 200
        Me.lblPermitHolderMailerID.Text = "Mailer ID"
        Me.lblPermitHolderMailerID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPermit
        '
        Me.cmbPermit.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPermit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPermit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPermit.Location = New System.Drawing.Point(132, 111)
        Me.cmbPermit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPermit.Name = "cmbPermit"
        Me.cmbPermit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPermit.Size = New System.Drawing.Size(150, 24)
        Me.cmbPermit.TabIndex = 199
        '
        'cmbPermitHolderMailerID
        '
        Me.cmbPermitHolderMailerID.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPermitHolderMailerID.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPermitHolderMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitHolderMailerID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPermitHolderMailerID.Location = New System.Drawing.Point(132, 79)
        Me.cmbPermitHolderMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPermitHolderMailerID.Name = "cmbPermitHolderMailerID"
        Me.cmbPermitHolderMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPermitHolderMailerID.Size = New System.Drawing.Size(150, 24)
        Me.cmbPermitHolderMailerID.TabIndex = 198
        '
        'cmbPermitHolder
        '
        Me.cmbPermitHolder.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPermitHolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPermitHolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitHolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPermitHolder.Location = New System.Drawing.Point(6, 41)
        Me.cmbPermitHolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPermitHolder.Name = "cmbPermitHolder"
        Me.cmbPermitHolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPermitHolder.Size = New System.Drawing.Size(326, 24)
        Me.cmbPermitHolder.TabIndex = 197
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 24)
        Me.Label3.TabIndex = 202
        Me.Label3.Text = "Permit Number"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPermitInformation
        '
        Me.lblPermitInformation.AutoSize = True
        Me.lblPermitInformation.Location = New System.Drawing.Point(6, 149)
        Me.lblPermitInformation.Name = "lblPermitInformation"
        Me.lblPermitInformation.Size = New System.Drawing.Size(0, 16)
        Me.lblPermitInformation.TabIndex = 203
        Me.lblPermitInformation.Visible = False
        '
        'FormMailDatOutput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(354, 455)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMailDatOutput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Output Mail.Dat"
        Me.TabControl1.ResumeLayout(False)
        Me.tabSegment.ResumeLayout(False)
        Me.tabSegment.PerformLayout()
        Me.grpSegmentInfo.ResumeLayout(False)
        Me.tabPermits.ResumeLayout(False)
        Me.tabPermits.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSegment As System.Windows.Forms.TabPage
    Public WithEvents cmdSplit As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpSegmentInfo As System.Windows.Forms.GroupBox
    Friend WithEvents chkLstPallets As System.Windows.Forms.CheckedListBox
    Public WithEvents DTPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstSegments As System.Windows.Forms.ListBox
    Friend WithEvents tabPermits As System.Windows.Forms.TabPage
    Public WithEvents cmdMerge As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPermitHolder As System.Windows.Forms.Label
    Friend WithEvents lblPermitHolderMailerID As System.Windows.Forms.Label
    Public WithEvents cmbPermit As System.Windows.Forms.ComboBox
    Public WithEvents cmbPermitHolderMailerID As System.Windows.Forms.ComboBox
    Public WithEvents cmbPermitHolder As System.Windows.Forms.ComboBox
    Friend WithEvents lblPermitInformation As System.Windows.Forms.Label
End Class
