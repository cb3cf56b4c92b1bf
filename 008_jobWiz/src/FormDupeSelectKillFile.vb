' Lists the current job's tables and lets the user pick one as the kill file for its dupe options.
' On load, each jfi entry becomes a numbered list item, using currentTableName when set and
' tableName otherwise. Select stores the chosen position, while Cancel closes without changing it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Friend Class FormDupeSelectKillFile
	Inherits System.Windows.Forms.Form
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Hide()
		Me.Close()
	End Sub
	
	Private Sub CmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
        Dim i As Short

        If Me.lstMergeFiles.SelectedIndex < 0 Then
            Call modGenericError.MsgBox(Lt("Please select the Kill File"), MsgBoxStyle.Exclamation, "iAddress™")
            Exit Sub
        End If

        For i = 0 To Me.lstMergeFiles.Items.Count - 1
            If Me.lstMergeFiles.GetSelected(i) = True Then
                ' List items were added in jfi order, so index i maps to jfi(i). Adding 1 matches
                ' the label shown, e.g. picking the second item "2) name" stores killFile = 2.
                JobFlow(JobNumber).dupeOption.killFile = i + 1
                Me.Hide()
                Me.Close()
                Exit Sub
            End If
        Next i

    End Sub

    Private Sub FormDupeSelectKillFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim tableNum As Short

        tableNum = 0
        lstMergeFiles.Items.Clear()
        ' Listing stops at the first entry whose tableName is empty, so later entries never
        ' appear.
        Do Until JobFlow(JobNumber).jfi(tableNum).tableName = ""
            If JobFlow(JobNumber).jfi(tableNum).currentTableName <> "" Then
                lstMergeFiles.Items.Add(tableNum + 1 & ") " & JobFlow(JobNumber).jfi(tableNum).currentTableName)
            Else
                lstMergeFiles.Items.Add(tableNum + 1 & ") " & JobFlow(JobNumber).jfi(tableNum).tableName)
            End If
            tableNum = tableNum + 1
        Loop
    End Sub


    Private Sub FormDupeSelectKillFile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)

    End Sub
End Class
