' Finds the first CD drive. GetCDDrive reads the logical-drive bitmask, walks C: through Z:
' testing each present drive with GetDriveType, and returns the first drive reporting type 5, or
' an empty string if none does.
Option Explicit On

Module modInstall
	'======================================================
	'== Installation Functions Section
	'======================================================

	'Check Drive Type
	Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer
	Declare Function GetLogicalDrives Lib "kernel32" () As Integer

	'Get CD Drive
	Function GetCDDrive() As String
		GetCDDrive = ""
		Dim bitwise As Integer = 2
		Dim Devices As Integer = GetLogicalDrives()
		Dim DriveCount As Short
		Dim DriveLetter As String
		'Loop through drives C: to Z:
		For DriveCount = 0 To &H17S
			' bitwise doubles before each test, so it is 4 (bit 2, C:) on the first pass and 8 for
			' D:. This matches the letter built from &H43 plus the count.
			bitwise = 2 * bitwise
			DriveLetter = Chr(&H43S + DriveCount) & ":"
			' The And result is used as a Boolean, so any non-zero result means the drive exists.
			If bitwise And Devices Then
				If GetDriveType(DriveLetter) = 5 Then
					GetCDDrive = DriveLetter
					Exit For
				End If
			End If
		Next
	End Function
End Module
