' A modal dialog for picking merge fields from a checklist, where checking or unchecking an item
' edits a comma-separated "[name]" list in the text box. ChooseMergeFields fills and pre-checks
' the list, shows the dialog, then writes the result back to the combo box. The shared mergeText
' is set by Done, cleared by Cancel and read after ShowDialog returns. Option Compare Text makes
' the string comparisons here case-insensitive.
Option Compare Text

Friend Class FormAddress
    Inherits System.Windows.Forms.Form
    Dim mergeText As String

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        mergeText = Nothing
        Me.Close()
    End Sub

    Public Function ChooseMergeFields(ByRef inComboBox As System.Windows.Forms.ComboBox, scrollPosition As Integer, ByRef fieldNames As String(,), mergedFieldData As String) As String
        Dim i As Integer
        Dim nextFieldName As String
        ' Maps each list position to its fieldNames row, because rows with blank names are
        ' skipped; if only rows 0 and 2 have names, list item 1 maps to row 2.
        Dim rowIndex As New System.Collections.Generic.List(Of Integer)

        lstFields.Items.Clear()
        txtaddress.Text = ""
        'list available field names
        For i = 0 To UBound(fieldNames, 1)
            If fieldNames(i, 0) <> "" Then
                lstFields.Items.Add(fieldNames(i, 0))
                rowIndex.Add(i)
                'check current fields
                If mergedFieldData Is Nothing Then    'show combo box encoded fields
                    If (InStr(inComboBox.Text, "[" & fieldNames(i, scrollPosition) & "]", CompareMethod.Text)) > 0 Or inComboBox.Text = fieldNames(i, scrollPosition) Then
                        ' Checking an item raises ItemCheck, which appends the field to the text
                        ' box cleared above, so the text starts with the current selection.
                        lstFields.SetItemChecked(lstFields.Items.Count - 1, True)
                    End If
                Else    'show passed in encoded fields
                    If (InStr(mergedFieldData, "[" & fieldNames(i, 0) & "]", CompareMethod.Text)) > 0 Then
                        lstFields.SetItemChecked(lstFields.Items.Count - 1, True)
                    End If
                End If
            End If
        Next i
        Me.ShowDialog(inComboBox.Parent)
        'returning but not cancelling
        If Not mergeText Is Nothing Then
            inComboBox.Text = ""
            nextFieldName = " "
            For Each i In lstFields.CheckedIndices
                ' Names come from the scrollPosition column and are joined with no separator after
                ' the leading space; Trim drops that space when nothing is appended.
                If Not mergeText.Contains("[" & fieldNames(rowIndex(i), scrollPosition) & "]") Then
                    nextFieldName &= fieldNames(rowIndex(i), scrollPosition)
                End If
            Next i
            inComboBox.Text = (mergeText & nextFieldName).Trim
        End If

        Return mergeText
    End Function
    Private Sub CmdDone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDone.Click
        mergeText = txtaddress.Text
        Me.Close()
    End Sub

    Private Sub FormAddress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub

    Private Sub LstFields_ItemCheck(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ItemCheckEventArgs) Handles lstFields.ItemCheck
        If eventArgs.NewValue = System.Windows.Forms.CheckState.Checked Then
            'add field
            If String.IsNullOrWhiteSpace(txtaddress.Text) Then
                txtaddress.Text = "[" & lstFields.Items(eventArgs.Index).ToString & "]"
            Else
                txtaddress.Text = txtaddress.Text & ", [" & lstFields.Items(eventArgs.Index).ToString & "]"
            End If
        Else
            'remove field
            txtaddress.Text = txtaddress.Text.Replace(", [" & lstFields.Items(eventArgs.Index).ToString & "]", "").Trim
            txtaddress.Text = txtaddress.Text.Replace("[" & lstFields.Items(eventArgs.Index).ToString & "]", "").Trim
        End If
        'remove leading comma if necessary
        If txtaddress.Text.StartsWith(",") Then
            txtaddress.Text = txtaddress.Text.Substring(1).Trim
        End If
    End Sub
    Private Sub Txtaddress_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtaddress.Enter
        ' Redirects focus so the text box is edited only through the checklist.
        lstFields.Focus()
    End Sub
End Class
