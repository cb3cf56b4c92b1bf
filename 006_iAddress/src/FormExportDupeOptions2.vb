''' <summary>
''' Shows one modal form for two similar questions, either how to export duplicates or how to export
''' commons, and converts the user's choice into a Short code. Each Get function sets its own title
''' and option captions, then blocks in ShowDialog until a button closes the form. The cancelled
''' field, which only Continue clears, decides the result together with the two option buttons: 1001
''' for the first option, 1002 for the second, and 2 for cancel or no selection. updateExportOrSave
''' changes only the two option captions, switching between Export and Save wording.
''' </summary>
Friend Class FormExportDupeOptions2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True so that closing through the window's close box counts as a cancel, the same as
    ''' the Cancel button.
    ''' </summary>
    Private cancelled As Boolean = True

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub CmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
        cancelled = False
        Close()
    End Sub

    Public Function GetExportCommonOption(ByRef parent As System.Windows.Forms.Form) As Short
        Text = Lt("Export Common Options")
        optIsDupe.Text = Lt("Export Commons")
        optDupes.Text = Lt("Export Commons and the orginal")
        ShowDialog(parent)
        If cancelled Then
            GetExportCommonOption = 2
        Else
            ' If Continue was pressed with neither option checked, the code falls through to 2,
            ' the same value as a cancel.
            If (optIsDupe.Checked) Then
                GetExportCommonOption = 1001
            Else
                If (optDupes.Checked) Then
                    GetExportCommonOption = 1002
                Else
                    GetExportCommonOption = 2
                End If
            End If
        End If
    End Function

    Public Function GetExportDupeOption(ByRef parent As System.Windows.Forms.Form) As Short
        Text = Lt("Export Dupe Options")
        optIsDupe.Text = Lt("Export Duplicates")
        optDupes.Text = Lt("Export Duplicate and the original")
        ShowDialog(parent)
        If cancelled Then
            GetExportDupeOption = 2
        Else
            If (optIsDupe.Checked) Then
                GetExportDupeOption = 1001
            Else
                If (optDupes.Checked) Then
                    GetExportDupeOption = 1002
                Else
                    GetExportDupeOption = 2
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Allows reuse of the form: a choice of 'Export' or 'Save' can replace
    ''' the reference to exports. If the passed string is null or blank, the
    ''' export captions are used, otherwise the save captions.
    ''' </summary>
    ''' <param name="choice"></param>
    Public Sub updateExportOrSave(choice As String)
        ' A null, empty or whitespace-only choice gives the Export captions. Any other text, for
        ' example "Save", gives the Save captions, and its value is not otherwise checked.
        If (String.IsNullOrWhiteSpace(choice)) Then
            optIsDupe.Text = Lt("Export Duplicates")
            optDupes.Text = Lt("Export Duplicate and the orginal")
        Else
            optIsDupe.Text = Lt("Save Duplicates")
            optDupes.Text = Lt("Save Duplicate and the orginal")

        End If
    End Sub

    Private Sub FormExportDupeOptions2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub


End Class
