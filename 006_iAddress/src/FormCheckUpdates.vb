' Checks for newer updates when the form loads and closes it at once unless the server reports a
' cumulative update newer than the local baseline. The baseline is the stored last-check date, or
' the executable's file timestamp when none is stored. When an update is newer, the form shows
' both dates, a download prompt and release notes. The update button then hands off to GetUpdates,
' and cancel just closes.
Option Compare Text
Option Strict Off
Option Explicit On
Imports iAddress.AddressProCommonFunctions
Friend Class FormCheckUpdates
	Inherits System.Windows.Forms.Form
	Private Sub FormCheckUpdates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
		Try
			Cursor = Cursors.WaitCursor

			Dim dtLastUpdated As Date ' Last updated is only a record of when the previous auto update check occurred.

			If GetLastUpdated() <> "" Then
				dtLastUpdated = LegacyDateCheck(GetLastUpdated())
			Else
				dtLastUpdated = FileDateTime(AddDirSep(GetApplicationPath()) & C.IADDRESS_EXE())
			End If

			Dim dtLastCumulativeUpdate As Date
			Dim results As String
			Using http As WebClientEx = New WebClientEx
				' The timeout is in milliseconds, so this is 30 seconds.
				http.Timeout = 30000
				http.AddParameters(New String() {"app=iaddress"}, GetUserPasswordScodeArray)
				results = http.Post(C.SERVER_SASWL_URL(), C.PROMPT_UPDATE_SERVLET, http.GetParameters(), False)

				' Only a 10-character reply is parsed; any other reply leaves the date at
				' Date.MinValue, so no update is shown.
				If Not String.IsNullOrWhiteSpace(results) AndAlso results.Length = 10 Then
					dtLastCumulativeUpdate = Date.ParseExact(results, "yyyy-MM-dd", Nothing)

				End If
			End Using


			If dtLastUpdated < dtLastCumulativeUpdate Then
				Dim caption As String = "<HTML><BODY>" &
										"<table>" &
				   						"<tr>" &
				   							"<td>" & Lt("New updates:") & "</td>" &
				   							"<td>" & dtLastCumulativeUpdate & "</td>" &
				   						"</tr>" &
				   						"<td>" & Lt("Last update:") & "</td>" &
										"<td>" & dtLastUpdated & "</td>" &
				   						"</tr>" &
										"</table>" &
										Lt("New updates are available") & "<br />" & Lt("Do you want to download them now?") & "<br />" &
										"<div style='width:100%;text-align:center'><H1>" & Lt("Release Notes") & "</H1></div>" &
										"</BODY></HTML>"

				WebBrowserHeader.DocumentText = caption
				' The release notes cover one year back from now.
				webInformation.DocumentText = LoadReleaseNotes(DateAdd(DateInterval.Year, -1, Date.Now), currentLanguage)
			Else
				Close()
			End If


		Finally
			' This restores the cursor even when the request or parsing throws.
			Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub CmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

		Try
			' The form is hidden while updating, and Finally closes it even if GetUpdates throws.
			Hide()
			GetUpdates(-2)
		Finally
			Close()

		End Try
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Close()
	End Sub

End Class
