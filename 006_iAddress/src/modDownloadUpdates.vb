''' <summary>
''' Turns an update choice into command-line switches and starts the separate download program with
''' them. GetUpdates builds the switch string and hands it to DoDownload. DoDownload refuses to
''' start while more than one iAddress copy is running. In debug mode it refreshes a TEST- or
''' DEV-suffixed executable from the plain one, and if starting the main executable throws, it falls
''' back to an older one.
''' </summary>
Module modDownloadUpdates
	''' <summary>
	''' Launches the viewer
	''' </summary>
	''' <param name="index">The index of the selected list item</param>
	Public Sub GetUpdates(ByRef index As Integer)
		Dim parameters As String = String.Empty
		Try
			' Indexes 0 through 998 request /dca /dus /r, and the negative indexes below each
			' select one switch.
			If index > -1 And index < 999 Then
				parameters = parameters & Le(" /dca /dus /r ")
			End If
			If index = -2 Then
				parameters = parameters & Le(" /du")
			ElseIf index = -1 Then ' Full Update: Download everything
				parameters = parameters & Le(" /r")
			ElseIf index = -3 Then ' Update Just Data
				parameters = parameters & Le(" /FixDataOnly")
			ElseIf index = -4 Then
				parameters = parameters & Le(" /dus") ' Force Full Zip Data
			End If
			' Values above 999 carry an offset. Because index is ByRef, 1005 becomes 6 for the
			' caller and adds /dca /dus, while exactly 999 adds no switch at all.
			If index - 999 > 0 Then
				index = index - 999
				parameters = parameters & " /dca /dus "
			End If
			DoDownload(parameters)
		Catch ex As Exception
			GenericException(ex, Le("IADD:2056"), Lt("Failed to launch downloader"))
		End Try
	End Sub

	Function DoDownload(ByVal parameters As String) As Boolean
		If CountRunningiAddressTask() > 1 Then
			MsgBox(Lt("You have more than one copy of iAddress running. Please close the other copies of iAddress and then try updating again."), MsgBoxStyle.Information, Lt("Download Updates"))
			Return False
		End If
		Dim pathToViewer As String = AddDirSep(GetApplicationPath()) + C.DOWNLOAD_APP
		Try
			If C.isDebugMode Then
				' Uppercasing makes the suffix tests case-insensitive. For example, a path ending
				' DLTEST.EXE is overwritten by DL.EXE from the same folder.
				pathToViewer = pathToViewer.ToUpper
				If pathToViewer.EndsWith("TEST.EXE") Then
					FileCopy(pathToViewer.Replace("TEST.EXE", ".EXE"), pathToViewer)
				ElseIf pathToViewer.EndsWith("DEV.EXE") Then
					FileCopy(pathToViewer.Replace("DEV.EXE", ".EXE"), pathToViewer)
				End If
			End If
			If Not IO.File.Exists(pathToViewer) Then
                MsgBox(Lt("File does not exist:") & pathToViewer, MsgBoxStyle.OkOnly, "iAddress™")
                Return False
			End If
			Dim psi As New ProcessStartInfo(pathToViewer) With {.Arguments = C.DOWNLOAD_PARAM + " " + parameters}
			Process.Start(psi)
		Catch ex As Exception
			' Any exception above, including a failed debug copy, leads to a single attempt with
			' the older executable before the user is told.
			Try
                Dim psi As New ProcessStartInfo(AddDirSep(GetApplicationPath()) + C.DOWNLOAD_APP_OLD) With {.Arguments = Global.iAddress.C.DOWNLOAD_PARAM & " " & parameters}
                Process.Start(psi)
            Catch ex2 As Exception
                MsgBox(Lt("Unable to locate") & " " & AddDirSep(GetApplicationPath()) + C.DOWNLOAD_APP & Lt(" or you do not have permission to access it."), MsgBoxStyle.Critical, Lt("Download Updates"))
                Return False
            End Try
		End Try
		Return True
	End Function
End Module
