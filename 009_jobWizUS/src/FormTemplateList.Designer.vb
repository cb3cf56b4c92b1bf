<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTemplateList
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
        Me.lsvTemplates = New System.Windows.Forms.ListBox()
        Me.rtbSortSummary = New System.Windows.Forms.RichTextBox()
        Me.pnlRTBBorder = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdActionExit = New System.Windows.Forms.Button()
        Me.lblSaveTemplate = New System.Windows.Forms.Label()
        Me.txtSaveTemplate = New System.Windows.Forms.TextBox()
        Me.pnlRTBBorder.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsvTemplates
        '
        Me.lsvTemplates.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvTemplates.ItemHeight = 16
        Me.lsvTemplates.Location = New System.Drawing.Point(12, 12)
        Me.lsvTemplates.Name = "lsvTemplates"
        Me.lsvTemplates.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lsvTemplates.Size = New System.Drawing.Size(221, 308)
        Me.lsvTemplates.TabIndex = 0
        '
        'rtbSortSummary
        '
        Me.rtbSortSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtbSortSummary.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.rtbSortSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbSortSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSortSummary.Location = New System.Drawing.Point(0, 0)
        Me.rtbSortSummary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rtbSortSummary.Name = "rtbSortSummary"
        Me.rtbSortSummary.ReadOnly = True
        Me.rtbSortSummary.RightMargin = 434
        Me.rtbSortSummary.Size = New System.Drawing.Size(408, 304)
        Me.rtbSortSummary.TabIndex = 10
        Me.rtbSortSummary.Text = "Testing how far this should honestly be stretched, probably to about here and no " &
    "farther."
        '
        'pnlRTBBorder
        '
        Me.pnlRTBBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRTBBorder.Controls.Add(Me.rtbSortSummary)
        Me.pnlRTBBorder.Location = New System.Drawing.Point(239, 12)
        Me.pnlRTBBorder.Name = "pnlRTBBorder"
        Me.pnlRTBBorder.Size = New System.Drawing.Size(408, 308)
        Me.pnlRTBBorder.TabIndex = 11
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(563, 341)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 81
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdActionExit
        '
        Me.cmdActionExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdActionExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdActionExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdActionExit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActionExit.ForeColor = System.Drawing.Color.White
        Me.cmdActionExit.Location = New System.Drawing.Point(400, 341)
        Me.cmdActionExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdActionExit.Name = "cmdActionExit"
        Me.cmdActionExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdActionExit.Size = New System.Drawing.Size(157, 31)
        Me.cmdActionExit.TabIndex = 82
        Me.cmdActionExit.Text = "Remove Template(s)"
        Me.cmdActionExit.UseVisualStyleBackColor = False
        '
        'lblSaveTemplate
        '
        Me.lblSaveTemplate.AutoSize = True
        Me.lblSaveTemplate.Location = New System.Drawing.Point(12, 323)
        Me.lblSaveTemplate.Name = "lblSaveTemplate"
        Me.lblSaveTemplate.Size = New System.Drawing.Size(190, 16)
        Me.lblSaveTemplate.TabIndex = 83
        Me.lblSaveTemplate.Text = "Current template name to save:"
        '
        'txtSaveTemplate
        '
        Me.txtSaveTemplate.Location = New System.Drawing.Point(12, 344)
        Me.txtSaveTemplate.Name = "txtSaveTemplate"
        Me.txtSaveTemplate.Size = New System.Drawing.Size(372, 23)
        Me.txtSaveTemplate.TabIndex = 84
        '
        'FormTemplateList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(653, 377)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtSaveTemplate)
        Me.Controls.Add(Me.lblSaveTemplate)
        Me.Controls.Add(Me.cmdActionExit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlRTBBorder)
        Me.Controls.Add(Me.lsvTemplates)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTemplateList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "US Presort Template Manager"
        Me.pnlRTBBorder.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsvTemplates As ListBox
    Public WithEvents rtbSortSummary As RichTextBox
    Friend WithEvents pnlRTBBorder As Panel
    Public WithEvents cmdCancel As Button
    Public WithEvents cmdActionExit As Button
    Friend WithEvents lblSaveTemplate As Label
    Friend WithEvents txtSaveTemplate As TextBox
End Class
