<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGetFixedLength
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdContinue As System.Windows.Forms.Button
    Public WithEvents txtlinenumber As System.Windows.Forms.TextBox
    Public WithEvents rtbPreview As System.Windows.Forms.RichTextBox
    Public WithEvents lblInstructions As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdContinue = New System.Windows.Forms.Button()
        Me.txtlinenumber = New System.Windows.Forms.TextBox()
        Me.rtbPreview = New System.Windows.Forms.RichTextBox()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdContinue
        '
        Me.cmdContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdContinue.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdContinue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContinue.ForeColor = System.Drawing.Color.White
        Me.cmdContinue.Location = New System.Drawing.Point(828, 107)
        Me.cmdContinue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContinue.Size = New System.Drawing.Size(132, 33)
        Me.cmdContinue.TabIndex = 2
        Me.cmdContinue.Text = "Continue"
        Me.cmdContinue.UseVisualStyleBackColor = False
        '
        'txtlinenumber
        '
        Me.txtlinenumber.AcceptsReturn = True
        Me.txtlinenumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtlinenumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtlinenumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlinenumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlinenumber.Location = New System.Drawing.Point(9, 117)
        Me.txtlinenumber.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtlinenumber.MaxLength = 0
        Me.txtlinenumber.Name = "txtlinenumber"
        Me.txtlinenumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlinenumber.Size = New System.Drawing.Size(131, 23)
        Me.txtlinenumber.TabIndex = 1
        '
        'rtbPreview
        '
        Me.rtbPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbPreview.Location = New System.Drawing.Point(9, 0)
        Me.rtbPreview.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rtbPreview.Multiline = False
        Me.rtbPreview.Name = "rtbPreview"
        Me.rtbPreview.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Horizontal
        Me.rtbPreview.Size = New System.Drawing.Size(950, 77)
        Me.rtbPreview.TabIndex = 0
        Me.rtbPreview.Text = ""
        '
        'lblInstructions
        '
        Me.lblInstructions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(9, 87)
        Me.lblInstructions.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(402, 20)
        Me.lblInstructions.TabIndex = 3
        Me.lblInstructions.Text = "Please specify the number of characters for each record."
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FormGetFixedLength
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(971, 146)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.txtlinenumber)
        Me.Controls.Add(Me.rtbPreview)
        Me.Controls.Add(Me.lblInstructions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "FormGetFixedLength"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fixed Length File"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
