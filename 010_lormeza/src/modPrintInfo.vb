''' <summary>
''' Finds the highest barcode level that the job's sorted mail needs, reading one row per distinct
''' mail class and handling pair. Classes 100 to 102 are ranked by CheckValue as 2 for automation, 1
''' for co-trayed and 0 otherwise, and rows of any other class are ignored.
''' </summary>
Module modPrintInfo

	Function BarcodeCheck(ByRef db As DBOLE) As Short
		Dim lLongestBarcode As Short = 0
		Dim sBarcode As String

		Try
			Using cmd As New OleDb.OleDbCommand("SELECT MailClass, Presort_Automation FROM Job_Sort_Details GROUP BY MailClass, Presort_Automation", db.connection)
				Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader
					Do While reader.Read()
						sBarcode = reader.FVS("Presort_Automation")
						If reader.FVS("MailClass") = "100" Then
							If lLongestBarcode < CheckValue(sBarcode) Then lLongestBarcode = CheckValue(sBarcode)
						ElseIf reader.FVS("MailClass") = "101" Then
							If lLongestBarcode < CheckValue(sBarcode) Then lLongestBarcode = CheckValue(sBarcode)
						ElseIf reader.FVS("MailClass") = "102" Then
							If lLongestBarcode < CheckValue(sBarcode) Then lLongestBarcode = CheckValue(sBarcode)
						ElseIf reader.FVS("MailClass") = "103" Then
							' Class 103 counts as level 1 and never lowers a higher level
							' already found.
							If lLongestBarcode < 1 Then lLongestBarcode = 1
						End If
					Loop
				End Using
			End Using

			BarcodeCheck = lLongestBarcode
		Catch e As Exception
			errorInfo = "Specified field does not exist."
			BarcodeCheck = -1
		End Try
	End Function

	Private Function CheckValue(ByRef MailHandling As String) As Short

		' The match is exact and case-sensitive, so "Automation" or a value padded with spaces
		' ranks as 0.
		Select Case MailHandling
			Case "AUTOMATION"
				Return 2
			Case "COTRAYED", "CO-TRAY"
				Return 1
		End Select

		Return 0 'when mail handling is blank

	End Function
		
End Module
