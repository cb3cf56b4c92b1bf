' Forwards report requests to a late-bound COM object created once from the ProgID
' Report.ReportControl; if creation fails the object stays Nothing, and every Do_Report call then
' shows a message and returns -1.
Option Explicit On

Imports System.IO
Imports System.Security.Cryptography
Imports System.IO.Compression

Friend Class ReportGenerating
	
	Private EObj As Object
	Public Function Do_Report(ByVal words As String) As Short
		
		If EObj Is Nothing Then
			Do_Report = -1
			MsgBox(Lt("Report.ocx failed to load. The file does not exist or is not correctly installed."), MsgBoxStyle.OkOnly, "iAddress™")
		Else
			Do_Report = EObj.Do_Report(words)
		End If
		
	End Function
	
	Private Sub Class_Initialize_Renamed()
		
		On Error GoTo SkipControl
		
		EObj = CreateObject("Report.ReportControl")
		Exit Sub
		
SkipControl: 
		EObj = Nothing
		
	End Sub
	
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		
		EObj = Nothing
		
	End Sub
End Class
