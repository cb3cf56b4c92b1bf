' Moves the top-level files of one directory into another, and helps the user find a readable CD
' or network drive path. moveDirectory first adds up the file sizes, then moves each file through
' moveFile and drives an optional progress bar from the bytes moved. CheckValidDrive jumps between
' labels, using a state counter to choose whether to wait, prompt or ask for a new path.
' IsValidDirectory is its test for network paths.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Module modCopy
	
	Public Sub moveDirectory(ByRef fromDir As String, ByRef toDir As String, ByRef pBar As System.Windows.Forms.ProgressBar)
		
		' Both parameters are ByRef, so the caller's own variables are rewritten here as well.
		fromDir = AddDirSep(fromDir)
		toDir = AddDirSep(toDir)
		
		If pBar IsNot Nothing Then
			pBar.Value = 0
			pBar.Update()
		End If
		
		Dim totalLength As Long = 0
		Dim copiedLength As Long = 0
		' get total bytes to copy
		Dim f As IO.FileInfo
		' Only files directly in fromDir are counted and moved; subdirectories are not visited.
		' This first pass sums sizes so that progress follows bytes rather than file count.
		For Each f In (New IO.DirectoryInfo(fromDir)).GetFiles
			totalLength += f.Length
		Next f
		
		For Each f In (New IO.DirectoryInfo(fromDir)).GetFiles
			' Overwrite is always True here, so existing files in toDir are replaced.
			moveFile(f.FullName, IO.Path.Combine(toDir, f.Name), True)
			copiedLength += f.Length
			
			' If every file is zero bytes, totalLength is 0, and the bar shows 50 instead of
			' dividing by zero.
			If totalLength <> 0 Then
				If pBar IsNot Nothing Then
					' For example, 300 of 1200 bytes moved gives 300 / 1200 * 100 = 25.
					pBar.Value = copiedLength / totalLength * 100
					pBar.Update()
				End If
			Else
				If pBar IsNot Nothing Then
					pBar.Value = 50
					pBar.Update()
				End If
			End If
		Next f
		
		If pBar IsNot Nothing Then
			pBar.Value = 100
			pBar.Update()
		End If
	End Sub
	
	Public Function moveFile(ByVal srcFileName As String, ByVal destFileName As String, ByVal overwrite As Boolean) As Boolean
		
		' File.Move fails when the destination exists, so the target is deleted first. With
		' overwrite False, the method returns False and leaves the source in place.
		If IO.File.Exists(destFileName) = True Then
			If overwrite = True Then
				IO.File.Delete(destFileName)
			Else
				Return False
			End If
		End If
		IO.File.Move(srcFileName, destFileName)
		
		Return True
	End Function
	
	Private Structure SHFILEOPSTRUCT
		Dim HWND As Integer
		Dim wFunc As Integer
		Dim pFrom As String
		Dim pTo As String
		Dim fFlags As Short
		Dim fAnyOperationsAborted As Boolean
		Dim hNameMappings As Integer
		Dim lpszProgressTitle As String
	End Structure
	
	Private Const FO_COPY As Integer = &H2
	Private Declare Function SHFileOperation Lib "shell32.dll"  Alias "SHFileOperationA"(ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
	
	Private Const FOF_NOCONFIRMMKDIR As Integer = &H200 ' don't confirm making any needed dirs
	Private Const FOF_NOCONFIRMATION As Integer = &H10 ' Don't prompt user for anything.
	
	
	Public Function CheckValidDrive(ByRef drive As String) As String
		Dim Drv As String
		Dim iState As Short
		On Error GoTo GetDrivePath
		Drv = drive
		
		iState = 0
CheckLocalCD: 
		' Each failed check raises iState. Pass 1 waits, pass 2 offers OK/Cancel, pass 3 only
		' rechecks, pass 4 asks for a path and pass 5 asks about a network drive.
		Do While CStr(Dir(Drv, FileAttribute.ReadOnly + FileAttribute.Hidden + FileAttribute.System)) = ""
			iState = iState + 1
			
			Select Case iState
				Case 1
					'Very First Time Through
					'Computer went to sleep or the CD-Rom took to long to spin up.
					Call SecondsDelay(2)
				Case 2
					'Tells user to put CD in the Drive
					If MsgBox(Lt("Invalid CD in tray, please check and make sure that the CD is iAddress."), MsgBoxStyle.OkCancel, APPLICATION_NAME) = DialogResult.Cancel Then
						Return Drv
					End If
				Case 4
					'The Last Chance, let the user specify a valid path
					Drv = InputBox(Lt("Enter a valid path for your CD-Rom drive"), , Drv)
				Case 5
					GoTo CheckNetwork
			End Select
		Loop 
		
		
		GoTo NormalExit
' Any runtime error lands here. Resume re-enters the check loop without resetting iState.
GetDrivePath: 
		Drv = InputBox(Lt("Enter a valid path for your CD-Rom drive"), , Drv)
	
	Resume CheckLocalCD
CheckNetwork: 
		If MsgBox("Is " & Drv & " a network drive?", MsgBoxStyle.YesNo, APPLICATION_NAME) = DialogResult.Yes Then
			If IsValidDirectory(Drv) = True Then
				Return Drv
			End If
		End If
		' The next failed check raises iState to 4, so the user is asked for a path again instead
		' of restarting the wait and prompt steps.
		iState = 3
NormalExit: 
		' If the path still is not found, control goes back into the check loop.
		If CStr(Dir(Drv, FileAttribute.ReadOnly + FileAttribute.Hidden + FileAttribute.System)) <> "" Then
			Return Drv
		Else
			GoTo CheckLocalCD
		End If
	End Function
	
	Private Function IsValidDirectory(ByRef dirPath As String) As Boolean
		Dim currentDir As String
		
		' The previous current directory is restored only when both ChDir calls succeed.
		On Error GoTo NotValidDir
		currentDir = CurDir()
		ChDir(dirPath)
		ChDir(currentDir)
		Return True
		
NotValidDir: 
		Return False
	End Function
End Module
