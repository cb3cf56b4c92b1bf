' Lets the user pick which of the current job's input files is the kill file for duplicate
' handling. Load lists each file entry numbered from 1; Select saves the first selected row's
' 1-based number into the job's dupe options and closes, while Cancel closes without saving.
Option Strict Off
Option Explicit On
Imports System.IO
Friend Class FormDupeSelectKillFile
	Inherits System.Windows.Forms.Form
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub CmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
		Dim i As Integer
		If lstMergeFiles.SelectedIndex < 0 Then
			Dim U As String = "Please select the Kill File"
			MsgBox(Lt(U), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "iAddress™")
		Else
			For i = 0 To lstMergeFiles.Items.Count - 1
				If lstMergeFiles.GetSelected(i) = True Then
					' Saved 1-based to match the shown numbering, e.g. the third row becomes 3.
					typeAutomate.JobFlow(JobNumber).dupeOption.killFile = i + 1
					Me.Close()
					Exit For
				End If
			Next 
		End If
	End Sub
	
	Private Sub Jwiz_frmDupeSelectKillFile_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		Me.Size = New System.Drawing.Size(380, 300)
		Call UpdateCaptions(Me)
		lstMergeFiles.Items.Clear()
		With typeAutomate.JobFlow(JobNumber)
			For i As Integer = 0 To .jfi.Count - 1
				' Shows currentTableName when set, else falls back to tableName.
				If .jfi(i).currentTableName <> "" Then
					lstMergeFiles.Items.Add(i + 1 & ") " & Path.GetFileName(.jfi(i).InputFile) & " - " & .jfi(i).currentTableName)
				Else
					lstMergeFiles.Items.Add(i + 1 & ") " & Path.GetFileName(.jfi(i).InputFile) & " - " & .jfi(i).tableName)
				End If
			Next
		End With
	End Sub
End Class
