Imports System.Management
Imports System.IO

Module modWebUtils

	Sub LaunchBrowserDMM()

		Dim website As String = "http://pe.usps.gov/text/dmm300/dmm300_landing.htm"

		LaunchBrowser(website)

	End Sub

	Sub LaunchBrowser(ByRef website As String)

		Try

			If InStr(1, website, "http", CompareMethod.Text) <> 1 And InStr(1, website, ":\", CompareMethod.Text) <> 2 And InStr(1, website, "file:", CompareMethod.Text) <> 1 Then website = Le("http://") & website

			Process.Start(website)

		Catch ex As Exception

			IAddressMessageException(ex, MessageType.Exception, Le("IADD:2218") & Environment.NewLine & Lt("Webbrowser failed to launch"), Lt("Webbrowser failed to launch"), False)

		End Try

	End Sub


	Sub LaunchBrowserWithPost(ByVal website As String, ByVal parameters As Dictionary(Of String, String))

		' Create a temporary HTML file that contains a form with the required fields filled in with the parameters.
		Dim htmlFileContent As String = vbCrLf & "        <form id=""f"" method=""POST"" action=""" & System.Net.WebUtility.HtmlEncode(website) & """>"

		' Fill in the fields
		For Each field In parameters

			htmlFileContent += "<input type=""hidden"" name=""" & System.Net.WebUtility.HtmlEncode(field.Key) & """ value=""" & System.Net.WebUtility.HtmlEncode(field.Value) & """ />"

		Next

		' Submit the form
		htmlFileContent += "</form><script>document.getElementById('f').submit();</script>"

		Dim filePath As String = GenerateUniqueFileName(System.IO.Path.GetTempPath(), ".html")

		' Write the contents to the temporary html file
		IO.File.WriteAllText(filePath, htmlFileContent)

		' Launch the browser and give it some time to load
		Diagnostics.Process.Start(filePath)
		' This blocks the calling thread for five seconds. The file is deleted afterwards whether
		' or not the browser has read it.
		Threading.Thread.Sleep(5000)

		' When the page has been delivered to the client, the temporary file can be deleted.
		IO.File.Delete(filePath)

	End Sub

	Sub LoadCloudStorageValues(ByRef dataUsedMB As Integer, ByRef dataTotalMB As Integer)

		Dim msg As String = ""

		Try

			' Send the webserver the parameters, since we will be calling a scode-protected routine.
			Using client As New WebClientEx
				client.AddParameters({"action=SIZEKB"}, GetUserPasswordScodeArray())
				msg = client.Post(C.SERVER_SASWL_URL, "AccountWL", client.GetParameters, False)

				Dim values As String() = msg.Split("|")

				' Two values, will be a response of '0|81256' to indicate data used of 0 kilobytes and data total of 81256 kilobytes.
				If Not values.Length = 2 Then

					' No or invalid response
					dataUsedMB = 0
					dataTotalMB = 0
					Exit Sub

				End If

				' Convert from kilobytes to megabytes.
				dataUsedMB = Math.Ceiling(Integer.Parse(values(0)) / 1024)
				dataTotalMB = Math.Ceiling(Integer.Parse(values(1)) / 1024)

			End Using

		Catch ex As Exception

			' Network or parse failures report 0 of 0, the same as the invalid-response case.
			dataUsedMB = 0
			dataTotalMB = 0

		End Try

	End Sub

End Module
