' Lets the user choose a Canada Post Postal Code Targeting text file, an optional JPEG background
' and the barcode size and indents, then sends them to PrintPCTFileToPrinter. Each browse handler
' opens a file dialog, forces the chosen path to its expected extension and writes it into a text
' box. The print handler reads those text boxes, checks each value in turn and stops at the first
' failure with a message. Only after the print dialog is confirmed are the indents checked against
' the paper size and printing started.
Option Compare Text
Option Strict Off
Option Explicit On


Imports System.Drawing.Printing
Imports System.IO

Friend Class FormPCTPrint2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Fills txtBackgroundImage with the chosen JPEG path. Cancelling the dialog leaves FileName
	''' empty, so the box is cleared.
	''' </summary>
	Private Sub CmdBrowseBackground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseBackground.Click
		
		On Error GoTo BrowseError
		
		Dim Filepath As String
		Dim Cnt As Short
		Dim DefaultExt As String
		Dim Filt As String
		Dim dlg As New OpenFileDialog
		
		DefaultExt = ".jpg"
		Filt = "Graphic Files|*.jpg|Jpegs (*.jpg)|*.jpg"
		
		Filepath = ""
		
		dlg.Title = modInternationalization.Lt("Background image")
		
		With dlg
			.Filter = Filt
			.InitialDirectory = GetUserInputPath()
			.FileName = ""
			.CheckFileExists = True
			.CheckPathExists = True
			.DefaultExt = ".txt"
			.ShowDialog(Me)
			
			If Not .FileName = "" Then
				Filepath = .FileName
			End If
		End With
		
		' Replaces a wrong extension after the last dot. For example, "C:\a\photo.png" has its dot
		' at position 11, so Substring(0, 10) plus ".jpg" gives "C:\a\photo.jpg". A name with no
		' dot just gets ".jpg" appended.
		If Len(Filepath) > 4 Then
			If InStr(1, Microsoft.VisualBasic.Right(Filepath, 4), DefaultExt, CompareMethod.Text) = 0 Then
				Cnt = InStrRev(Filepath, ".")
				If Cnt > 0 Then
					Filepath = Filepath.Substring(0, Cnt - 1) & DefaultExt
				Else
					Filepath = Filepath & DefaultExt
				End If
			End If
		ElseIf Filepath <> "" Then
			Filepath = Filepath & DefaultExt
		End If
		
		txtBackgroundImage.Text = Filepath
		Exit Sub
BrowseError: 
		' Error 32755 ends the handler silently. Every other error goes to GenericError with this
		' handler's code.
		If Err.Number <> 32755 Then
			GenericError(Err, "IADD:2247")
		End If
	End Sub
	
	''' <summary>
	''' Same flow as the background browser, but for the .txt targeting file shown in txtPCTFile. A
	''' non-empty path of four characters or fewer is kept as typed.
	''' </summary>
	Private Sub CmdBrowseInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseInput.Click
		
		On Error GoTo BrowseError
		
		Dim Filepath As String
		Dim Cnt As Short
		Dim DefaultExt As String
		Dim Filt As String
		Dim dlg As New OpenFileDialog
		
		DefaultExt = ".txt"
		Filt = "CP Postal Code Targeting File (*.txt)|*.txt"
		
		Filepath = ""
		
		dlg.Title = modInternationalization.Lt("Canada Post Postal Code Targeting file")
		
		With dlg
			.Filter = Filt
			.InitialDirectory = GetUserInputPath()
			.FileName = ""
			.CheckFileExists = True
			.CheckPathExists = True
			.DefaultExt = ".txt"
			.ShowDialog(Me)
			
			If Not .FileName = "" Then
				Filepath = .FileName
			End If
		End With
		
		If Len(Filepath) > 4 Then
			If InStr(1, Microsoft.VisualBasic.Right(Filepath, 4), DefaultExt, CompareMethod.Text) = 0 Then 'if the extension is not .txt
				Cnt = InStrRev(Filepath, ".")
				If Cnt > 0 Then
					Filepath = Filepath.Substring(0, Cnt - 1) & DefaultExt
				Else
					Filepath = Filepath & DefaultExt
				End If
			End If
		End If
		
		txtPCTFile.Text = Filepath
		Exit Sub
BrowseError: 
		If Err.Number <> 32755 Then
			GenericError(Err, "IADD:2242")
		End If
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Validation order matters. The input file must be set and exist, then size, left indent and
	''' top indent must each be numeric. The indents must not be negative, and a non-blank
	''' background image must exist. Each failure shows a message and returns before the print
	''' dialog appears.
	''' </summary>
	Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
		Dim Xindent As Double
		Dim Yindent As Double
		Dim BCSize As Double
		
		Dim str As String
		
		Dim pd As PrintDialog = New PrintDialog()
        Dim printDoc As PrintDocument = New PrintDocument()
        printDoc.PrinterSettings = New PrinterSettings()
		
		'Make sure that there is an input PCT file
		txtPCTFile.Text = Trim(txtPCTFile.Text)
		If txtPCTFile.Text = "" Then
			MsgBox(Lt("A PCT input file must be specified"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		If Not File.Exists(txtPCTFile.Text) Then
			MsgBox(Lt("PCT input file not found(" & txtPCTFile.Text & ")"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		'Verify that the 3 numerics are valid.
		If IsNumeric(cmbSize.Text) Then
			BCSize = CDbl(cmbSize.Text)
		Else
			MsgBox(Lt("Barcode size value must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		If IsNumeric(txtXLocation.Text) Then
			Xindent = CDbl(txtXLocation.Text)
		Else
			MsgBox(Lt("The left indent value must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		If Xindent < 0 Then
			MsgBox(Lt("The left indent value must be greater and zero"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		If IsNumeric(txtYLocation.Text) Then
			Yindent = CDbl(txtYLocation.Text)
		Else
			MsgBox(Lt("The top indent value must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		If Yindent < 0 Then
			MsgBox(Lt("The top indent value must be greater and zero"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		' A blank background path is allowed and passed through as empty.
		If "" <> txtBackgroundImage.Text And Not File.Exists(txtBackgroundImage.Text) Then
			MsgBox(Lt("Background image does not exist") & " (" & txtBackgroundImage.Text & ")", MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If
		
		'Set the PRINT dialog box attributes.
        pd.Document = printDoc
        pd.PrinterSettings = printDoc.PrinterSettings
        pd.AllowSelection = True
        pd.AllowSomePages = True
		
		'Display the PRINT dialog box.
        If pd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
			' The indents are compared with GetFormShowPrinter's paper size only after the dialog
			' is confirmed. An indent equal to the width or height still passes.
			If Xindent > GetFormShowPrinter.GetPaperWidth Then
				MsgBox(Lt("The left indent value must be less than the paper width, which is " & GetFormShowPrinter.GetPaperWidth), MsgBoxStyle.OkOnly, "iAddress™")
				Exit Sub
			End If
			If Yindent > GetFormShowPrinter.GetPaperHeight Then
				MsgBox(Lt("The top indent value must be less than the paper height, which is " & GetFormShowPrinter.GetPaperHeight), MsgBoxStyle.OkOnly, "iAddress™")
				Exit Sub
			End If
			
			' PrintPCTFileToPrinter reports failure through a non-empty returned string, which is
			' shown after "Error occurred:".
			str = PrintPCTFileToPrinter(printDoc, txtPCTFile.Text, BCSize, Xindent, Yindent, txtBackgroundImage.Text)
			If str <> "" Then MsgBox(Lt("Error occurred:") & str, MsgBoxStyle.OkOnly, "iAddress™")
		End If
	End Sub
	
    ''' <summary>
    ''' Applies translated captions each time the form is shown.
    ''' </summary>
    Private Sub FormPCTPrint2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		UpdateCaptions(Me)
	End Sub
End Class
