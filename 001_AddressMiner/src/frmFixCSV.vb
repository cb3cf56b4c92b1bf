' A form that previews the job's loaded table (job.dt) in a grid and lets the user choose how many
' leading and trailing columns are static fields, highlighting in lime the columns left between
' them. On load it copies the job's header flag into the checkbox and builds the preview, and the
' two combo boxes then drive the highlight through UpdateSelectedGrid. OK runs setOptions, which
' checks the choice and writes the header flag, both static-field counts and the intensive flag
' into job, and then closes the form. Because doCancel starts True, any close that does not go
' through runCorrect marks the job as cancelled.
Option Strict Off
Option Explicit On

Friend Class frmFixCSV
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Column count of the preview table, set in UpdateDBGridView; setOptions uses it to require
    ''' that at least one column is left between the leading and trailing static fields.
    ''' </summary>
    Dim MaxFields As Short
    ''' <summary>
    ''' False while UpdateDBGridView rebuilds the grid and True once it has finished.
    ''' </summary>
    Dim gridSetup As Boolean
    ''' <summary>
    ''' Copied into job.cancel when the form closes; it is True from load until runCorrect clears
    ''' it.
    ''' </summary>
    Dim doCancel As Boolean

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        On Error GoTo ErrHnd
        If setOptions() Then
            runCorrect()
        End If

        Exit Sub
ErrHnd:
        Dim Er = Err()
        Err.Raise(Er.Number, Er.Source, Er.Description, Er.HelpFile, Er.HelpContext)

    End Sub

    Private Function setOptions() As Boolean
        Dim ret As Boolean = False
        ' With 5 columns, 2 leading plus 3 trailing leaves no address column and is rejected,
        ' while 2 plus 2 leaves one and is accepted.
        If (cmbPre.SelectedIndex + cmbPost.SelectedIndex) >= MaxFields Then
            MsgBox(Lt("There must be at least one address field! Please fix your static fields configuration."), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Error!"))
        Else
            job.hasHeader = chkHdr.CheckState = CheckState.Checked
            job.PreAdd = cmbPre.SelectedIndex
            job.PostAdd = cmbPost.SelectedIndex
            intensive = chkIntensive.CheckState = CheckState.Checked
            ret = True
        End If
        Return ret
    End Function

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        job.cancel = True
        Me.Close()
    End Sub

    Private Sub frmFixCSV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        On Error GoTo ErrHnd
        doCancel = True
        chkHdr.CheckState = IIf(job.hasHeader, 1, 0)
        UpdateDBGridView()
        lblPreview.Text = Lt("Preview") & ": " & job.inputFile.fileName
        Exit Sub
ErrHnd:
        Dim Er = Err()
        Err.Raise(Er.Number, Er.Source, Er.Description, Er.HelpFile, Er.HelpContext)
    End Sub

    Private Sub frmFixCSV_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Every close, including the window's own close button, reports cancellation unless
        ' runCorrect cleared doCancel first.
        job.cancel = doCancel
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub runCorrect()
        On Error GoTo ErrHnd
        ' doCancel must be cleared before Close, because FormClosing copies it into job.cancel.
        doCancel = False
        Me.Close()

        Exit Sub
ErrHnd:
        Dim Er = Err()
        Err.Raise(Er.Number, Er.Source, Er.Description, Er.HelpFile, Er.HelpContext)
    End Sub

    Private Function UpdateDBGridView()
        Dim DT As New DataTable
        Dim counter As Short
        Dim columnCount As Short
        Dim columnMax As Short
        Dim columnName As String
        Dim tryName As String
        Dim column As DataColumn


        DataGridView1.Rows.Clear()
        DataGridView1.DataSource = Nothing

        gridSetup = False

        Dim usedColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        For Each column In job.dt.Columns

            ' Source names are used only when the header box is checked; otherwise columns are
            ' named by position, as "Field 1", "Field 2" and so on.
            If chkHdr.CheckState = CheckState.Checked And Not IsDBNull(column.ColumnName) Then
                tryName = column.ColumnName.ToString()
            Else
                tryName = "Field " & columnCount + 1
            End If

            columnName = tryName
            counter = 2

            ' Names are compared without regard to case, so a second "Name" or "name" becomes
            ' "name-2", and a third becomes "Name-3".
            Do While usedColumns.Contains(columnName)
                columnName = tryName & "-" & counter
                counter += 1
            Loop

            usedColumns.Add(columnName)
            DT.Columns.Add(columnName, GetType(String))
            columnCount += 1
        Next

        columnMax = IIf(job.dt.Rows.Count < 15, job.dt.Rows.Count, 15)
        If chkHdr.CheckState = CheckState.Checked Then
            If columnMax = job.dt.Rows.Count Then columnMax -= 1
        End If
        ' columnCount is reused here as the row index, and every row of job.dt is copied into the
        ' preview.
        For columnCount = 0 To job.dt.Rows.Count - 1
            Dim dataStr(job.dt.Columns.Count - 1) As Object
            counter = 0
            For Each column In job.dt.Columns
                ' DBNull cells show as empty text. counter is reused here as the column index.
                dataStr(counter) = IIf(IsDBNull(job.dt.Rows(columnCount)(counter)), "", job.dt.Rows(columnCount)(counter))
                counter += 1
            Next
            DT.Rows.Add(dataStr)
        Next

        DataGridView1.DataSource = DT

        ' The preview column count sets the range of both combo boxes and the bound that
        ' setOptions checks.
        MaxFields = DT.Columns.Count()

        ' Each box lists 0 through MaxFields-1 and is reset to 0 static fields.
        UpdateCmbBox(cmbPre, MaxFields, 0)
        UpdateCmbBox(cmbPost, MaxFields, 0)
        UpdateSelectedGrid()
        gridSetup = True

    End Function

    Public Sub UpdateCmbBox(ByRef cmb As ComboBox, ByVal max As Short, ByVal previousVal As Short)
        Dim curValue As Short

        cmb.Items.Clear()
        For curValue = 0 To max - 1
            cmb.Items.Insert(curValue, CStr(curValue))
        Next curValue
        ' A previous value past the end is clamped to the last item; with max 0 the list is empty
        ' and SelectedIndex becomes -1.
        If previousVal > cmb.Items.Count - 1 Then
            cmb.SelectedIndex = cmb.Items.Count - 1
        Else
            cmb.SelectedIndex = previousVal
        End If
    End Sub

    Public Sub UpdateSelectedGrid()


        Dim xInStart As Integer
        Dim xInEnd As Integer
        Dim xGridMax As Integer
        Dim c As Integer

        DataGridView1.SuspendLayout()

        xInStart = cmbPre.SelectedIndex
        xInEnd = cmbPost.SelectedIndex

        xGridMax = DataGridView1.Columns.Count

        If xInStart < 0 Then xInStart = 0
        If xInEnd < 0 Then xInEnd = 0

        ' An impossible combination falls back to highlighting every column rather than none.
        If (xInStart + xInEnd) >= xGridMax Then
            xInStart = 0
            xInEnd = 0
        End If

        Dim selRangeStart = xInStart
        ' With 6 columns, 1 leading and 2 trailing static fields, columns 1 to 3 are highlighted.
        Dim selRangeEnd = xGridMax - xInEnd - 1

        DataGridView1.ClearSelection()
        ' The grid's placeholder row for new entries holds no data, so it is skipped.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then
                Continue For
            End If
            For c = 0 To xGridMax - 1
                If c >= selRangeStart AndAlso c <= selRangeEnd Then
                    row.Cells(c).Style.BackColor = System.Drawing.Color.Lime
                Else
                    row.Cells(c).Style.BackColor = DataGridView1.DefaultCellStyle.BackColor
                End If
            Next
        Next row

        DataGridView1.ResumeLayout()

        DataGridView1.Refresh()

    End Sub

    Private Sub cmbPre_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPre.SelectedIndexChanged
        Dim xInStart As Integer
        Dim xInEnd As Integer
        Dim xGridMax As Integer

        xInStart = cmbPre.SelectedIndex
        xInEnd = cmbPost.SelectedIndex

        xGridMax = DataGridView1.Columns.Count

        If xInStart < 0 Then xInStart = 0
        If xInEnd < 0 Then xInEnd = 0

        ' This is the same test that setOptions makes; on failure the message is shown and the
        ' existing highlight stays unchanged.
        If (xInStart + xInEnd) >= xGridMax Then
            MsgBox(Lt("There must be at least one address field! Please fix your static fields configuration."), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Error!"))
        Else
            UpdateSelectedGrid()
        End If

    End Sub

    Private Sub cmbPost_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPost.SelectedIndexChanged


        Dim xInStart As Integer
        Dim xInEnd As Integer
        Dim xGridMax As Integer

        xInStart = cmbPre.SelectedIndex
        xInEnd = cmbPost.SelectedIndex

        xGridMax = DataGridView1.Columns.Count

        If xInStart < 0 Then xInStart = 0
        If xInEnd < 0 Then xInEnd = 0

        ' This check mirrors the cmbPre handler, so a change in either box is validated the same
        ' way.
        If (xInStart + xInEnd) >= xGridMax Then
            MsgBox(Lt("There must be at least one address field! Please fix your static fields configuration."), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Error!"))
        Else
            UpdateSelectedGrid()
        End If

    End Sub
End Class
