' Builds the form fields for a download request, uses them to fetch the updater executable, and
' launches it with the caller's options. RunUpdater calls DownloadUpdaterProgram a second time if
' the first call fails. It then starts the file at C.UPDATER_EXE_FULL_PATH, or first copies
' C.UPDATE_APP there from the local app-data folder if that file is missing. Shell does not wait,
' so iAddress keeps running alongside the updater.
Imports System.Collections.Specialized

Module modDownloadUpdateCommon
	Function CreateDownloadUpdatePostData(ByRef FileName As String, ByVal productids As String) As NameValueCollection
		Dim localdata As New NameValueCollection
		Dim fname = StripExtension(FileName)
		Dim ext As String = IO.Path.GetExtension(FileName)
		If Not String.IsNullOrWhiteSpace(ext) Then
			' Drops the leading dot, so "setup.exe" sends ext "exe", and a name with no extension
			' sends an empty ext.
			ext = ext.Substring(1)
		End If
		' The fields below are appended to the credential collection that GetUserPasswordV5
		' returns.
		localdata = GetUserPasswordV5()
		localdata.Add("f", URLEncode(fname))
		localdata.Add("ext", ext)
		localdata.Add("app", C.APP_PARAM)
		localdata.Add("start", "true")
		localdata.Add("productids", productids)
		Return localdata
	End Function
	Function DownloadUpdaterProgram(ByVal ssl As Boolean) As Boolean
		Dim DL As String = C.UPDATE_APP
		Try
			Using client As New WebClientEx
				Dim strip As String = C.SERVER_DOWNLOAD_URL()
				client.DownloadFile(strip, C.DOWNLOAD_SERVLET, CreateDownloadUpdatePostData(DL, String.Empty), C.UPDATER_EXE_FULL_PATH)
			End Using
		Catch ex As Exception
			' Any exception from the download is returned as False, which lets RunUpdater try
			' again.
			Return False
		End Try
		Return True
	End Function
	Sub RunUpdater(ByVal options As String)
		Dim updater As String = ""
		Try
			If Not DownloadUpdaterProgram(1) Then
				DownloadUpdaterProgram(0) ' try without SSL
			End If
			updater = C.UPDATER_EXE_FULL_PATH
			If IO.File.Exists(updater) Then
				updater = """" & updater & """ " & options
				Shell(updater, AppWinStyle.NormalFocus, False)
			Else
				If IO.File.Exists(AddDirSep(GetAppDataLocaliAddress()) + C.UPDATE_APP) Then
					IO.File.Copy(AddDirSep(GetAppDataLocaliAddress()) + C.UPDATE_APP, updater)
					Shell("""" & updater & """ " & options, AppWinStyle.NormalFocus, False)
				Else
					MsgBox(Lt("Unable to locate Updater") & Environment.NewLine & updater & Environment.NewLine & Environment.NewLine & Lt("Download Software Updates to resolve this problem."), MsgBoxStyle.OkOnly, "iAddress™")
					Exit Sub
				End If
			End If
		Catch ex As Exception
			GenericException(ex, "1003", "Error in RunUpdater:" & updater, "Error")
		End Try
	End Sub
End Module
