Option Compare Text
Friend Class FormVolumeSummary2
	Inherits System.Windows.Forms.Form
	' This form takes the CASort Volume Summary Report Text and
	' displays it so the user may save it to a file or print it.

	Public wizardFileName As String

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

	' Saves the Volume Summary Report to a file.

	Public Sub CmdSaveFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveFile.Click
		Dim savefilename As String

		Dim sf As New System.Windows.Forms.SaveFileDialog

		' In automated runs the dialog and overwrite prompt are skipped, so SetWizardFileName must
		' have set wizardFileName first.
		If typeAutomate.Automation_ON = True Then
			savefilename = wizardFileName
			GoTo DirectSave
		End If

GetFileDlgName:
		With sf
			.Title = Lt("Save Volume Summary Report")
			.FileName = "V_Summary.txt"
			.Filter = "Text File (*.txt)|*.txt"
			.FilterIndex = 1
            ' An error while showing the dialog ends the sub without saving.
            On Error GoTo PressedCancel
            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            On Error GoTo 0
            savefilename = .FileName
		End With

		' If no file name entered, exit function

		If savefilename = "" Then GoTo PressedCancel

		' If file already exists, ask permission to overwrite it

		If System.IO.File.Exists(savefilename) = True Then
			Dim response As MsgBoxResult
			response = MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, Lt("OVERWRITE?"))
			' No reopens the save dialog so another name can be chosen.
			If response = MsgBoxResult.No Then GoTo GetFileDlgName
			If response = MsgBoxResult.Cancel Then GoTo PressedCancel
			If response = MsgBoxResult.Yes Then
				Kill(savefilename)
			End If
		End If
		' If entered file name does not include an extension, then add ".txt" extension to file name

DirectSave:
		' ToLower makes the check case-insensitive, so "Report.TXT" is kept and "Report" becomes
		' "Report.txt".
		If savefilename.ToLower.EndsWith(".txt") = False Then
			savefilename = savefilename & ".txt"
		End If

		SaveCAVolumeSummaryReportPrint(savefilename)
PressedCancel:
	End Sub

	Private Sub FormVolumeSummary2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		txtReport.Text = GetCAVolumeSummaryReport()
	End Sub

	Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
		Cursor = Cursors.WaitCursor

		Dim outfile As String
        outfile = GenerateUniqueFileInTempFolder(ImpFile.JOBNAME & "_" & Lt("Volume_Summary"), Le(".pdf"))
		' Add it to the list of files to be deleted

		FilesToBeDeleted.Add(outfile)
		SaveCAVolumeSummaryReportPDF(outfile)
		PrintPDFFile(outfile)


		Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' ByRef, so the caller's variable receives the final name.
	''' </summary>
	Public Sub SetWizardFileName(ByRef filename As String)

		If filename = "" Then filename = "Volume_Summary.txt"

		' Add a uniquifier to the filename if a file with the same name already exists.
		Dim sTemp As String
		sTemp = Dir(filename, FileAttribute.Normal)
		If sTemp <> "" Then
			Dim temp As String
			temp = Now.ToString("yyyy-MM-dd_hh-mm-ss") & ".txt"
			' Every ".txt" is removed regardless of case and the timestamp is appended with no
			' separator. "hh" is a 12-hour clock.
			filename = Replace(filename, ".txt", "", 1, -1, CompareMethod.Text) & temp
		End If


		wizardFileName = filename
	End Sub

Private Sub FormVolumeSummary2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    UpdateCaptions(Me)
End Sub
End Class
