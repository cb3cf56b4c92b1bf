<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMoreThanOneTable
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
        Public ToolTip1 As System.Windows.Forms.ToolTip
Public WithEvents cmdSelectTable As System.Windows.Forms.Button
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
                Me.components = New System.ComponentModel.Container
                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMoreThanOneTable))
                Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
                Me.cmdSelectTable = New System.Windows.Forms.Button
                Me.lstTables = New System.Windows.Forms.ListView
                Me.clmTablename = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
                Me.clmRecordCount = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
                Me.SuspendLayout()
                '
                'cmdSelectTable
                '
                Me.cmdSelectTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
                Me.cmdSelectTable.Cursor = System.Windows.Forms.Cursors.Default
                Me.cmdSelectTable.ForeColor = System.Drawing.Color.White
                Me.cmdSelectTable.Location = New System.Drawing.Point(3, 246)
                Me.cmdSelectTable.Name = "cmdSelectTable"
                Me.cmdSelectTable.RightToLeft = System.Windows.Forms.RightToLeft.No
                Me.cmdSelectTable.Size = New System.Drawing.Size(169, 25)
                Me.cmdSelectTable.TabIndex = 2
                Me.cmdSelectTable.Text = "Select Table"
                Me.cmdSelectTable.UseVisualStyleBackColor = False
                '
                'lstTables
                '
                Me.lstTables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmTablename, Me.clmRecordCount})
                Me.lstTables.FullRowSelect = True
                Me.lstTables.HideSelection = False
                Me.lstTables.Location = New System.Drawing.Point(3, 3)
                Me.lstTables.MultiSelect = False
                Me.lstTables.Name = "lstTables"
                Me.lstTables.ShowGroups = False
                Me.lstTables.Size = New System.Drawing.Size(387, 237)
                Me.lstTables.TabIndex = 6
                Me.lstTables.UseCompatibleStateImageBehavior = False
                Me.lstTables.View = System.Windows.Forms.View.Details
                '
                'clmTablename
                '
                Me.clmTablename.Text = "Tablename"
                Me.clmTablename.Width = 265
                '
                'clmRecordCount
                '
                Me.clmRecordCount.Text = "Record Count"
                Me.clmRecordCount.Width = 100
                '
                'FormMoreThanOneTable
                '
                Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
                Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
                Me.BackColor = System.Drawing.Color.White
                Me.ClientSize = New System.Drawing.Size(396, 274)
                Me.Controls.Add(Me.lstTables)
                Me.Controls.Add(Me.cmdSelectTable)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                Me.Icon = My.Resources.Resources.IAFormIcon
                Me.Location = New System.Drawing.Point(3, 22)
                Me.MaximizeBox = False
                Me.MinimizeBox = False
                Me.Name = "FormMoreThanOneTable"
                Me.RightToLeft = System.Windows.Forms.RightToLeft.No
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                Me.Text = "Job Wizard - Select Table"
                Me.ResumeLayout(False)

        End Sub
        Friend WithEvents lstTables As System.Windows.Forms.ListView
        Friend WithEvents clmTablename As System.Windows.Forms.ColumnHeader
        Friend WithEvents clmRecordCount As System.Windows.Forms.ColumnHeader
#End Region
End Class
