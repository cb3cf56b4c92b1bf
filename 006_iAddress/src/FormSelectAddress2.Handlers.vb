Option Compare Text

Imports System.Windows.Forms

' FormSelectAddress2 (the address-mapping screen): handlers of its controls' events. They hand on to
' the screen's own routines: DBScroll_Change (the record shown in the role boxes), LoadFieldsGrid
' (the sample grid), CreateDataTable (the samples in the chosen character set), LBFields_DoubleClick
' (a column given to the focused role) and the seed groups.
Partial Friend Class FormSelectAddress2

    Private Sub DBScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles DBScroll.Scroll
        DBScroll_Change(e.NewValue)
    End Sub

    Private Sub FormSelectAddress2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The grid shows nine sample records from hscGrid's value on.
        If rawDataTable IsNot Nothing Then
            hscGrid.Maximum = Math.Max(0, rawDataTable.Rows.Count - 9)
            hscGrid.Value = 0
        End If
        SetOptionsToSelection()
    End Sub

    Private Sub HscGrid_ValueChanged(sender As Object, e As EventArgs) Handles hscGrid.ValueChanged
        If rawDataTable IsNot Nothing Then LoadFieldsGrid(rawDataTable, hscGrid.Value)
    End Sub

    Private Sub DgvFields_Click(sender As Object, e As EventArgs) Handles dgvFields.Click
        ' Each grid row is one column of the file: clicking it gives that column to the role box
        ' that had the focus, as a double-click in the field list does.
        If dgvFields.CurrentCell Is Nothing OrElse dgvFields.CurrentCell.RowIndex >= LBFields.Items.Count Then Exit Sub
        LBFields.SelectedIndex = dgvFields.CurrentCell.RowIndex
        LBFields_DoubleClick(LBFields, e)
        SetOptionsToSelection()
    End Sub

    Private Sub OptAnsi_CheckedChanged(sender As Object, e As EventArgs) Handles optAnsi.CheckedChanged
        If optAnsi.Checked Then SetCharacterSet("1252")
    End Sub

    Private Sub OptDos_CheckedChanged(sender As Object, e As EventArgs) Handles optDos.CheckedChanged
        If optDos.Checked Then SetCharacterSet("437")
    End Sub

    ''' <summary>Reads the samples again in the chosen character set (437 is converted to ANSI).</summary>
    Private Sub SetCharacterSet(ByVal characterSet As String)
        If localCharacterSet = characterSet Then Exit Sub
        localCharacterSet = characterSet
        If rawDataTable IsNot Nothing AndAlso ImpFile.rsADO IsNot Nothing Then
            rawDataTable = CreateDataTable(ImpFile.rsADO)
            LoadFieldsGrid(rawDataTable, hscGrid.Value)
        End If
    End Sub

    Private Sub TxtSeedRecords_Click(sender As Object, e As EventArgs) Handles txtSeedRecords.Click
        ' The box is read-only: the seed groups are chosen in their own dialog.
        If cmdLaunchSeeds.Enabled Then ShowSeedGroups()
    End Sub

    Private Sub TxtSeedRecords_TextChanged(sender As Object, e As EventArgs) Handles txtSeedRecords.TextChanged
        ' The chosen groups may be longer than the box shows.
        ToolTipName1.SetToolTip(txtSeedRecords, txtSeedRecords.Text)
    End Sub

End Class
