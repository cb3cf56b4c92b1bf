' Designer-side part of a form that holds a package label, endorsement text and a DataTable row
' cursor as fields, and on explicit disposal calls CloseDataObjects before releasing its designer
' components.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FormPackageLabels
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents tmrFirstPreview As System.Windows.Forms.Timer

    Private label As PackageLabel
    Private endorsements As String
    Private dataTable As DataTable = Nothing
    Private dataRow As DataRow
    Private currentRow As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' Reached only when Disposing is True, so the finalizer path (False) skips it.
            CloseDataObjects()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both paths, whatever Disposing is.
        MyBase.Dispose(Disposing)
    End Sub

End Class
