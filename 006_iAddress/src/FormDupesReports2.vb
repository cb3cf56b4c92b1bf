' A modal dialog shows four duplicate reports, one per tab. Each report is built from the form's
' cloned DupeResults and ImpFile.dupeOptions into a file, and that tab's viewer navigates to its
' path. Callers call SetDupeResults before ShowDupeForm. ShowDupeForm picks the starting tab,
' shows the dialog and turns the canceled flag into OK or Cancel.
Option Strict Off
Option Explicit On

Friend Class FormDupesReports2
	Inherits System.Windows.Forms.Form
	Private dupeResult As DupeResults
    Private canceled As Boolean


	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub


    Public Sub SetDupeResults(ByVal inDupeResults As DupeResults)
        dupeResult = inDupeResults.Clone()
    End Sub


    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        ' Leaves canceled True, so ShowDupeForm returns Cancel.
        Me.Close()
    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        canceled = False
        Me.Close()
    End Sub


    Private Sub DoShowReports()

        Dim strFileName As String

        ' The tab index picks the report; an index outside 0 to 3 builds nothing.
        Select Case sstDupeReports.SelectedIndex
            Case 0 ' Duplicate Report
                strFileName = ShowDupeReport(ImpFile.dupeOptions, dupeResult)
                pdfDupeReport.Navigate(strFileName)

            Case 1 ' Common Report
                strFileName = ShowCommonReport(ImpFile.dupeOptions, dupeResult)
                pdfCommonReport.Navigate(strFileName)

            Case 2 ' Location Matrix
                strFileName = ShowLocationMatrix(dupeResult)
                pdfLocationMatrix.Navigate(strFileName)

            Case 3 ' Multiple Duplicate Matrix
                strFileName = ShowMultipleMatrix(ImpFile.dupeOptions, dupeResult)
                pdfMultipleMatrix.Navigate(strFileName)

        End Select

    End Sub


    Public Function ShowDupeForm(ByRef parent As Form, ByVal startForm As Short) As DialogResult

        ' For example, startForm 2 opens on the Location Matrix tab.
        sstDupeReports.SelectedIndex = startForm
        ' Defaults to canceled, so any close other than OK, including the title-bar close, returns
        ' Cancel.
        canceled = True

        Me.ShowDialog(parent)

        If canceled Then
            ShowDupeForm = System.Windows.Forms.DialogResult.Cancel
        Else
            ShowDupeForm = System.Windows.Forms.DialogResult.OK
        End If

    End Function


    Private Sub FormDupesReports2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UpdateCaptions(Me)
        ' Builds the starting tab's report, because tab changes alone trigger it afterwards.
        DoShowReports()

    End Sub


    ''' <summary>
    ''' Every change of the selected tab, by mouse or keyboard, rebuilds and reloads the selected report.
    ''' </summary>
    Private Sub SstDupeReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sstDupeReports.SelectedIndexChanged
        DoShowReports()
    End Sub
End Class
