<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVersionDetails2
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
        dgvVersionDetails = New DataGridView()
        FileName = New DataGridViewTextBoxColumn()
        Version = New DataGridViewTextBoxColumn()
        Path = New DataGridViewTextBoxColumn()
        chkDisplaySystem = New CheckBox()
        chkLoadall = New CheckBox()
        CType(dgvVersionDetails, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' dgvVersionDetails
        ' 
        dgvVersionDetails.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvVersionDetails.BorderStyle = BorderStyle.None
        dgvVersionDetails.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvVersionDetails.Columns.AddRange(New DataGridViewColumn() {FileName, Version, Path})
        dgvVersionDetails.Location = New Point(0, 32)
        dgvVersionDetails.Name = "dgvVersionDetails"
        dgvVersionDetails.RowHeadersVisible = False
        dgvVersionDetails.Size = New Size(752, 417)
        dgvVersionDetails.TabIndex = 0
        ' 
        ' FileName
        ' 
        FileName.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        FileName.HeaderText = "File Name"
        FileName.Name = "FileName"
        FileName.ReadOnly = True
        ' 
        ' Version
        ' 
        Version.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Version.FillWeight = 20F
        Version.HeaderText = "Version"
        Version.Name = "Version"
        Version.ReadOnly = True
        ' 
        ' Path
        ' 
        Path.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Path.HeaderText = "Path"
        Path.Name = "Path"
        Path.ReadOnly = True
        ' 
        ' chkDisplaySystem
        ' 
        chkDisplaySystem.AutoSize = True
        chkDisplaySystem.Location = New Point(13, 9)
        chkDisplaySystem.Name = "chkDisplaySystem"
        chkDisplaySystem.Size = New Size(152, 17)
        chkDisplaySystem.TabIndex = 1
        chkDisplaySystem.Text = "Display System Assemblies"
        chkDisplaySystem.UseVisualStyleBackColor = True
        ' 
        ' chkLoadall
        ' 
        chkLoadall.AutoSize = True
        chkLoadall.Location = New Point(181, 9)
        chkLoadall.Name = "chkLoadall"
        chkLoadall.Size = New Size(118, 17)
        chkLoadall.TabIndex = 2
        chkLoadall.Text = "Load all Assemblies"
        chkLoadall.UseVisualStyleBackColor = True
        ' 
        ' FormVersionDetails2
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(752, 449)
        Controls.Add(chkLoadall)
        Controls.Add(chkDisplaySystem)
        Controls.Add(dgvVersionDetails)
        Icon = My.Resources.Resources.IAFormIcon
        Name = "FormVersionDetails2"
        StartPosition = FormStartPosition.CenterParent
        Text = "Version Details"
        CType(dgvVersionDetails, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents dgvVersionDetails As DataGridView
    Friend WithEvents FileName As DataGridViewTextBoxColumn
    Friend WithEvents Version As DataGridViewTextBoxColumn
    Friend WithEvents Path As DataGridViewTextBoxColumn
    Friend WithEvents chkDisplaySystem As CheckBox
    Friend WithEvents chkLoadall As CheckBox
End Class
