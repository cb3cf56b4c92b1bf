<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFixCSV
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
    Public WithEvents chkIntensive As System.Windows.Forms.CheckBox
    Public WithEvents cmbPost As System.Windows.Forms.ComboBox
    Public WithEvents cmbPre As System.Windows.Forms.ComboBox
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents chkHdr As System.Windows.Forms.CheckBox
    Public WithEvents lblPreview As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkIntensive = New System.Windows.Forms.CheckBox()
        Me.cmbPost = New System.Windows.Forms.ComboBox()
        Me.cmbPre = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkHdr = New System.Windows.Forms.CheckBox()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkIntensive
        '
        Me.chkIntensive.BackColor = System.Drawing.SystemColors.Control
        Me.chkIntensive.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIntensive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIntensive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIntensive.Location = New System.Drawing.Point(8, 224)
        Me.chkIntensive.Name = "chkIntensive"
        Me.chkIntensive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIntensive.Size = New System.Drawing.Size(105, 13)
        Me.chkIntensive.TabIndex = 9
        Me.chkIntensive.Text = "Intensive (slow)"
        Me.chkIntensive.UseVisualStyleBackColor = False
        '
        'cmbPost
        '
        Me.cmbPost.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPost.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPost.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPost.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPost.Location = New System.Drawing.Point(116, 215)
        Me.cmbPost.Name = "cmbPost"
        Me.cmbPost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPost.Size = New System.Drawing.Size(42, 22)
        Me.cmbPost.TabIndex = 5
        '
        'cmbPre
        '
        Me.cmbPre.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPre.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPre.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPre.Location = New System.Drawing.Point(116, 187)
        Me.cmbPre.Name = "cmbPre"
        Me.cmbPre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPre.Size = New System.Drawing.Size(42, 22)
        Me.cmbPre.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(304, 216)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(50, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(360, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(50, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'chkHdr
        '
        Me.chkHdr.BackColor = System.Drawing.SystemColors.Control
        Me.chkHdr.Checked = True
        Me.chkHdr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHdr.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHdr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHdr.Location = New System.Drawing.Point(8, 184)
        Me.chkHdr.Name = "chkHdr"
        Me.chkHdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHdr.Size = New System.Drawing.Size(81, 45)
        Me.chkHdr.TabIndex = 3
        Me.chkHdr.Text = "Has Header"
        Me.chkHdr.UseVisualStyleBackColor = False
        '
        'lblPreview
        '
        Me.lblPreview.BackColor = System.Drawing.SystemColors.Control
        Me.lblPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPreview.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPreview.Location = New System.Drawing.Point(8, 0)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPreview.Size = New System.Drawing.Size(385, 17)
        Me.lblPreview.TabIndex = 8
        Me.lblPreview.Text = "Preview: Loading..."
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(158, 219)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(142, 26)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Fields after addresses"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(158, 191)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(144, 28)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Fields before addresses"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(13, 21)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(380, 150)
        Me.DataGridView1.TabIndex = 10
        '
        'frmFixCSV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(412, 246)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.chkIntensive)
        Me.Controls.Add(Me.cmbPost)
        Me.Controls.Add(Me.cmbPre)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkHdr)
        Me.Controls.Add(Me.lblPreview)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFixCSV"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AddressMinerPRO File Preview"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

End Class
