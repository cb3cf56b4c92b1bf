<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormGeoHeatMap
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.wwwGeoHeatMap = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.ComboProv = New System.Windows.Forms.ComboBox()
        Me.RecordCount = New System.Windows.Forms.ComboBox()
        Me.decimalRounding = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.wwwGeoHeatMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.decimalRounding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'wwwGeoHeatMap
        '
        Me.wwwGeoHeatMap.AllowExternalDrop = True
        Me.wwwGeoHeatMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wwwGeoHeatMap.CreationProperties = Nothing
        Me.wwwGeoHeatMap.DefaultBackgroundColor = System.Drawing.Color.Transparent
        Me.wwwGeoHeatMap.Location = New System.Drawing.Point(2, 1)
        Me.wwwGeoHeatMap.Name = "wwwGeoHeatMap"
        Me.wwwGeoHeatMap.Size = New System.Drawing.Size(975, 495)
        Me.wwwGeoHeatMap.TabIndex = 2
        Me.wwwGeoHeatMap.ZoomFactor = 1.0R
        '
        'ComboProv
        '
        Me.ComboProv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboProv.FormattingEnabled = True
        Me.ComboProv.Items.AddRange(New Object() {"test", "test"})
        Me.ComboProv.Location = New System.Drawing.Point(64, 506)
        Me.ComboProv.Name = "ComboProv"
        Me.ComboProv.Size = New System.Drawing.Size(121, 21)
        Me.ComboProv.TabIndex = 4
        '
        'RecordCount
        '
        Me.RecordCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RecordCount.FormattingEnabled = True
        Me.RecordCount.Items.AddRange(New Object() {"test", "test"})
        Me.RecordCount.Location = New System.Drawing.Point(831, 501)
        Me.RecordCount.Name = "RecordCount"
        Me.RecordCount.Size = New System.Drawing.Size(121, 21)
        Me.RecordCount.TabIndex = 5
        Me.RecordCount.Visible = False
        '
        'decimalRounding
        '
        Me.decimalRounding.Location = New System.Drawing.Point(705, 502)
        Me.decimalRounding.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.decimalRounding.Name = "decimalRounding"
        Me.decimalRounding.ReadOnly = True
        Me.decimalRounding.Size = New System.Drawing.Size(120, 20)
        Me.decimalRounding.TabIndex = 6
        Me.decimalRounding.Value = New Decimal(New Integer() {6, 0, 0, 0})
        Me.decimalRounding.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 509)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Province"
        '
        'FormGeoHeatMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(978, 531)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.decimalRounding)
        Me.Controls.Add(Me.RecordCount)
        Me.Controls.Add(Me.ComboProv)
        Me.Controls.Add(Me.wwwGeoHeatMap)
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Name = "FormGeoHeatMap"
        Me.Text = "Heatmap"
        CType(Me.wwwGeoHeatMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.decimalRounding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents wwwGeoHeatMap As Microsoft.Web.WebView2.WinForms.WebView2 = New Microsoft.Web.WebView2.WinForms.WebView2()
    Friend WithEvents ComboProv As System.Windows.Forms.ComboBox
    Friend WithEvents RecordCount As System.Windows.Forms.ComboBox
    Friend WithEvents decimalRounding As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
