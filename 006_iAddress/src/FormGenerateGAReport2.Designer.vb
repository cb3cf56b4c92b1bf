<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGenerateGAReport2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdEditCustomItem As System.Windows.Forms.Button
    Public WithEvents cmdCustomItem As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdGenerate As System.Windows.Forms.Button
    Public WithEvents lstInReport As System.Windows.Forms.ListBox
    Public WithEvents lstSelectFrom As System.Windows.Forms.ListBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGenerateGAReport2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEditCustomItem = New System.Windows.Forms.Button()
        Me.cmdCustomItem = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdGenerate = New System.Windows.Forms.Button()
        Me.lstInReport = New System.Windows.Forms.ListBox()
        Me.lstSelectFrom = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdEditCustomItem
        '
        Me.cmdEditCustomItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdEditCustomItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditCustomItem.Enabled = False
        Me.cmdEditCustomItem.ForeColor = System.Drawing.Color.White
        Me.cmdEditCustomItem.Location = New System.Drawing.Point(16, 224)
        Me.cmdEditCustomItem.Name = "cmdEditCustomItem"
        Me.cmdEditCustomItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditCustomItem.Size = New System.Drawing.Size(161, 25)
        Me.cmdEditCustomItem.TabIndex = 10
        Me.cmdEditCustomItem.Text = "Edit Custom Item"
        Me.cmdEditCustomItem.UseVisualStyleBackColor = False
        '
        'cmdCustomItem
        '
        Me.cmdCustomItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCustomItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCustomItem.ForeColor = System.Drawing.Color.White
        Me.cmdCustomItem.Location = New System.Drawing.Point(16, 192)
        Me.cmdCustomItem.Name = "cmdCustomItem"
        Me.cmdCustomItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCustomItem.Size = New System.Drawing.Size(161, 25)
        Me.cmdCustomItem.TabIndex = 9
        Me.cmdCustomItem.Text = "Add Custom Item"
        Me.cmdCustomItem.UseVisualStyleBackColor = False
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemove.ForeColor = System.Drawing.Color.White
        Me.cmdRemove.Location = New System.Drawing.Point(200, 96)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(89, 46)
        Me.cmdRemove.TabIndex = 1
        Me.cmdRemove.Text = "&Remove from Report"
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(401, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 33)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClear.ForeColor = System.Drawing.Color.White
        Me.cmdClear.Location = New System.Drawing.Point(199, 148)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClear.Size = New System.Drawing.Size(89, 33)
        Me.cmdClear.TabIndex = 2
        Me.cmdClear.Text = "&Clear List"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.ForeColor = System.Drawing.Color.White
        Me.cmdAdd.Location = New System.Drawing.Point(200, 56)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(89, 33)
        Me.cmdAdd.TabIndex = 0
        Me.cmdAdd.Text = "&Add to Report"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdGenerate
        '
        Me.cmdGenerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdGenerate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGenerate.ForeColor = System.Drawing.Color.White
        Me.cmdGenerate.Location = New System.Drawing.Point(192, 200)
        Me.cmdGenerate.Name = "cmdGenerate"
        Me.cmdGenerate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGenerate.Size = New System.Drawing.Size(113, 49)
        Me.cmdGenerate.TabIndex = 3
        Me.cmdGenerate.Text = "&Generate Report"
        Me.cmdGenerate.UseVisualStyleBackColor = False
        '
        'lstInReport
        '
        Me.lstInReport.BackColor = System.Drawing.SystemColors.Window
        Me.lstInReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstInReport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstInReport.Location = New System.Drawing.Point(296, 27)
        Me.lstInReport.Name = "lstInReport"
        Me.lstInReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstInReport.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstInReport.Size = New System.Drawing.Size(177, 160)
        Me.lstInReport.TabIndex = 6
        '
        'lstSelectFrom
        '
        Me.lstSelectFrom.BackColor = System.Drawing.SystemColors.Window
        Me.lstSelectFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectFrom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSelectFrom.Location = New System.Drawing.Point(16, 27)
        Me.lstSelectFrom.Name = "lstSelectFrom"
        Me.lstSelectFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSelectFrom.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSelectFrom.Size = New System.Drawing.Size(177, 160)
        Me.lstSelectFrom.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(296, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(177, 25)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Included In Report"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(177, 25)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select Report Items"
        '
        'FormGenerateGAReport2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(486, 256)
        Me.Controls.Add(Me.cmdEditCustomItem)
        Me.Controls.Add(Me.cmdCustomItem)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdGenerate)
        Me.Controls.Add(Me.lstInReport)
        Me.Controls.Add(Me.lstSelectFrom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(292, 263)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGenerateGAReport2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Demographic Analysis Report"
        Me.ResumeLayout(False)

    End Sub
End Class
