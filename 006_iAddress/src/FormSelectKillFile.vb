''' <summary>
''' Lets the user pick merged files from a list and hands their merge IDs back through the caller's
''' list. SelectKillFile copies the incoming IDs into a private array and shows the form modally. It
''' replaces the caller's list contents with the array only when Select has set the cancel flag to
''' False; Cancel or closing the window leaves the list untouched. On load, the list box gets an
''' ID-and-file-name entry for each merged file not marked removed, and entries whose merge ID is
''' already in the array are preselected. Select resizes the array to the selection count and fills
''' it with the merge ID found at each selected position, in list order.
''' </summary>
Friend Class FormSelectKillFile
	Inherits System.Windows.Forms.Form
	
	Private killFile() As Integer
    Private cancel As Boolean = True
	
	Public Sub SelectKillFile(ByRef parent As System.Windows.Forms.Form, ByRef previouslySelectFileFile As List(Of Integer))
        killFile = previouslySelectFileFile.ToArray
		ShowDialog(parent)
        If Not cancel Then
            previouslySelectFileFile.Clear()
            previouslySelectFileFile.AddRange(killFile)

        End If

	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Close()
	End Sub
	Private Sub CmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
		Dim i As Integer
		Dim j As Integer
		j = 0
        ReDim killFile(lstFiles.SelectedItems.Count - 1)
		For i = 0 To lstFiles.Items.Count - 1
            If lstFiles.GetSelected(i) Then
                killFile(j) = ImpFile.mergedFiles.getList.ElementAt(i).MergeId

                j = j + 1
            End If
        Next i
        cancel = False
		Close()
	End Sub
	
	Private Sub FormSelectKillFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        Call UpdateCaptions(Me)

		lstFiles.Items.Clear()
		For Each file As MergedFileDetails In ImpFile.mergedFiles.getList
			If Not file.Removed Then
				lstFiles.Items.Add(file.MergeId & " - " & StripPathName(file.FileName))
			End If
		Next
		
		If IsAllocated(killFile) Then
			Dim i As Integer
            For i = 0 To lstFiles.Items.Count - 1
                ' Each list position is mapped to its merge number, and the item is selected when
                ' that number was stored.
                If Array.IndexOf(killFile, ImpFile.mergedFiles.getList.ElementAt(i).MergeId) >= 0 Then
                    lstFiles.SetSelected(i, True)
                End If
            Next i
		End If
		
	End Sub
	
End Class
