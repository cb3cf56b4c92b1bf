' A dialog that downloads a report dump from a QR web service into a grid and can export the
' selected rows to a text file. GrabDump runs a search before showing the form modally, so the
' grid is already filled when it appears. DoSearch calls DownloadReportInfo, which returns an
' empty string on success or an error message. The export button is enabled only after a
' successful download that leaves a row selected. Export asks for a file name, deletes any
' existing file there, then hands the grid to DoExportDump.
Option Strict Off
Option Explicit On
Imports System.IO
Imports ThoughtWorks.QRCode.Codec
Imports System.Drawing.Imaging.ImageFormat

Friend Class FormQRReportDump
    Inherits System.Windows.Forms.Form

    Dim cancel As Boolean = True

    Public Sub GrabDump(ByRef parent As Form)

        DoSearch()

        If Not parent Is Nothing Then
            ShowDialog(parent)
        Else
            ShowDialog()
        End If
        If Not cancel Then
        End If

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        Dim fn As String
        fn = GetExportFileName()
        If String.IsNullOrWhiteSpace(fn) Then Exit Sub
        If (grdData.SelectedRows.Count) > 0 Then
            ' Removes any earlier file at the chosen path before writing the export.
            If File.Exists(fn) Then
                Kill(fn)
            End If
            DoExportDump(grdData, fn)
            MsgBox(Lt("Export complete."), vbOKOnly, "iAddress™")
        Else
            MsgBox(Lt("No selected campaigns to export."), vbOKOnly, "iAddress™")
        End If
    End Sub

    Private Function DownloadReportInfo() As String
        Dim s As String
        Dim exportStr As String()
        Dim exportrow As String()
        Try

            Dim resultStr As String
            Using wc As New WebClientEx
                wc.AddParameters(GetUserPasswordScodeArray())
                If Not (String.IsNullOrWhiteSpace(txtUserDefinedID.Text)) Then
                    wc.AddParameters({"userID=" & txtUserDefinedID.Text})
                End If
                If chkNewerThan.Checked Then
                    ' The date filter is sent only while the checkbox is ticked, formatted like
                    ' 2024-03-05.
                    wc.AddParameters({"datetime=" & dtpDateField.Value.ToString("yyyy-MM-dd")})
                End If
                resultStr = wc.Post(C.QR_URL, "QRCReportDump", wc.GetParameters(), False)
            End Using
            ' Rows are separated by "|" and fields by ","; the loop stops at UBound - 1, so the
            ' piece after the last "|" is skipped. For example, "a,b,c,d|e,f,g,h|" yields two
            ' rows.
            exportStr = Split(resultStr, "|")
            grdData.Rows.Clear()
            For x As Integer = 0 To UBound(exportStr) - 1
                exportrow = Split(exportStr(x), ",")
                ' Grid columns take fields 0, decoded 1, 3 and decoded 2 in that order. A piece
                ' with fewer than four fields throws, and the catch returns its message.
                grdData.Rows.Add(exportrow(0), URLDecode(exportrow(1)), exportrow(3), URLDecode(exportrow(2)))
            Next
            If grdData.Rows.Count > 0 Then
                grdData.Rows(0).Selected = True
            End If
            ' An empty string signals success to DoSearch.
            s = String.Empty
        Catch ex As Exception
            s = ex.Message
        End Try

        Return s

    End Function

    Private Sub CmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
        DoSearch()
    End Sub
    Private Sub DoSearch()
        Dim resultStr As String

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the blocking web request.
            Application.DoEvents()

            resultStr = DownloadReportInfo()
            ' Export stays disabled on an error or when no row ended up selected, for example on
            ' an empty result.
            If Not String.IsNullOrWhiteSpace(resultStr) OrElse (grdData.SelectedRows.Count) = 0 Then
                cmdExport.Enabled = False
                If Not String.IsNullOrWhiteSpace(resultStr) Then
                    MsgBox(resultStr, vbOKOnly, "iAddress™")
                End If
            Else
                cmdExport.Enabled = True
            End If
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Function GetExportFileName() As String
        Try
            Using dlg As New SaveFileDialog
                dlg.Filter = "Text Files (*.txt)|*.txt"
                dlg.InitialDirectory = gReg.GetUserOutputPath()
                dlg.FileName = ""
                ' A cancelled dialog returns an empty string, which CmdExport_Click treats as a
                ' reason to stop.
                If Windows.Forms.DialogResult.Cancel = dlg.ShowDialog(Me) Then
                    Return ""
                End If

                Return dlg.FileName
            End Using

        Catch e As Exception
            GenericException(e, "IADDQR:2084", Lt("Failed to get export file name"), "iAddress™")
            Return ""
        End Try

    End Function

    Private Sub ChkNewerThan_CheckedChanged(sender As Object, e As EventArgs) Handles chkNewerThan.CheckedChanged
        dtpDateField.Enabled = chkNewerThan.Checked
    End Sub
End Class
