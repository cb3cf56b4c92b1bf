Option Strict Off
Option Explicit On
Module modRegistration

	Public Const SECTION_REGISTRATION As String = "\Registration"


	Public Const CONST_KEY As String = "key"
	Public Const CONST_SERIAL As String = "serial"
	Public Const CONST_STARTUPKEYS As String = "startupKeys"
	Public Const CONST_LOGGEDINKEY As String = "loggedInKey"
	Public Const LAST_REG_REMINDER As String = "LastReg"
	Public Const ENCRYPTED_USER_FILE As String = "EncryptedUserFile"
	
	Public Declare Function GetVolumeInformation Lib "kernel32.dll" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Short, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

	'------------------------------------------------------------------------------------------
	' FUNCTION: 	GetPassword()
	' PURPOSE:		Return the registration password associated with the system.
	' 				Blank will be returned if the program is not registered
	' PARAMETERS:	None
	' RETURNS:		String
	'------------------------------------------------------------------------------------------
	Public Function GetPassword() As String
		GetPassword = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_KEY, "", True).Trim
	End Function
	
	'------------------------------------------------------------------------------------------
	' SUB:			SavePassword()
	' PURPOSE: 		Store the password in the registry
	' PARAMETERS: 	value as string - value to save, anything is valid
	' RETURN VALS:	None
	'------------------------------------------------------------------------------------------
	Public Sub SavePassword(ByRef value As String)
		gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_KEY, value)
	End Sub
	
	'------------------------------------------------------------------------------------------
	' FUNCTION: 	GetSerial()
	' PURPOSE:		Return the registration serial number associated with the system.
	' 				Blank will be returned if the program is not registered
	' PARAMETERS:	None
	' RETURNS:		String
	'------------------------------------------------------------------------------------------
	Public Function GetSerial() As String
		GetSerial = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_SERIAL, "", True).Trim
	End Function
	
	'------------------------------------------------------------------------------------------
	' SUB:			SaveSerial()
	' PURPOSE: 		Store the serial number in the registry
	' PARAMETERS: 	value - string to write
	' RETURN VALS:	None
	'------------------------------------------------------------------------------------------
	Public Sub SaveSerial(ByRef value As String)
		gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_SERIAL, value)
	End Sub
	
	'------------------------------------------------------------------------------------------
	' FUNCTION:  	GetStartupKeys()
	' PURPOSE:		Return the startup keys associated with the system.
	' 				Blank will be returned if the program is not registered
	' PARAMETERS:	None
	' RETURNS:		String
	'------------------------------------------------------------------------------------------
	Public Function GetStartupKeys() As String
		GetStartupKeys = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_STARTUPKEYS, "", True).Trim
	End Function
	
	'------------------------------------------------------------------------------------------
	' SUB:			SaveStartupKeys()
	' PURPOSE: 	 	Store the startup keys in the registry
	' PARAMETERS: 	value - string to write
	' RETURN VALS:	None
	'------------------------------------------------------------------------------------------
	Public Sub SaveStartupKeys(ByRef value As String)
		gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_STARTUPKEYS, value)
	End Sub
	
	'------------------------------------------------------------------------------------------
	' FUNCTION:	 	GetLoggedInUserKey()
	' PURPOSE:	 	Return the logged-in user key associated with the system.
	' 		   		Blank will be returned if not known
	' PARAMETERS: 	None
	' RETURNS:		String
	'------------------------------------------------------------------------------------------
	Public Function GetLoggedInUserKey() As String
		GetLoggedInUserKey = Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINKEY, "", True))
	End Function
	
	'------------------------------------------------------------------------------------------
	' Sub:	 		SaveLoggedInUserKey()
	' PURPOSE: 		Store the logged-in user key in the registry
	' PARAMETERS: 	value as String - value to write
	' RETURN VALS:	None
	'------------------------------------------------------------------------------------------
	Public Sub SaveLoggedInUserKey(ByRef value As String)
		gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINKEY, value)
	End Sub
	
	'------------------------------------------------------------------------------------------
	' Sub:	 		RemoveLoggedInUserKey()
	' PURPOSE: 		Remove the logged-in user key from the registry
	' PARAMETERS: 	None
	' RETURN VALS:	None
	'------------------------------------------------------------------------------------------
	Public Sub RemoveLoggedInUserKey()
		gReg.RemoveRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, CONST_LOGGEDINKEY)
	End Sub
	
	Public Function GetSoftwareCodeString() As String
		GetSoftwareCodeString = "WL"
	End Function
	
	Public Function GetSoftwareCodeInteger() As Integer
		Return System.Convert.ToInt32(Math.Abs(Val(CStr(GetSerialNumber("c:\")))) / 13)
	End Function
	
	'------------------------------------------------------------------------------------------
	' FUNCTION:  	GetLastRegReminder()
	' PURPOSE:		Return the LastRegReminder associated with the system.
	'				Blank will be returned if not known
	' PARAMETERS:	None
	' RETURNS:		String
	'------------------------------------------------------------------------------------------
	Public Function GetLastRegReminder() As String
		GetLastRegReminder = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, LAST_REG_REMINDER, "", True)
	End Function
	
	'------------------------------------------------------------------------------------------
	' SUB:			SaveLastRegReminder()
	' PURPOSE: 	 	Store the LastRegReminder in the registry
	' PARAMETERS: 	value - string to write
	' RETURN VALS:	None
	'------------------------------------------------------------------------------------------
	Public Sub SaveLastRegReminder(ByRef value As String)
		gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress" & SECTION_REGISTRATION, LAST_REG_REMINDER, value)
	End Sub
	
	'------------------------------------------------------------------------------------------
	' FUNCTION: 	GetUserPasswordScode()
	' PURPOSE: 		Return a string containing the user name, password and software code,
	' 		   		returned as "user=blah&passwd=blah2&password=blah2&scode=XX"
	' PARAMETERS: 	None
	' RETURNS:		String
	'------------------------------------------------------------------------------------------
	Public Function GetUserPasswordScode() As String
		Dim s As String
		Dim parts() As String
		s = GetLoggedInUserKey()
		s = DecryptCipher(s.ToCharArray)
		parts = s.Split(Chr(0))
		
		GetUserPasswordScode = "user=" & parts(0) & "&passwd=" & parts(1) & "&password=" & parts(1) & "&scode=WL"
		
	End Function
	
	Public Function GetUserPasswordScodeArray() As String()
		Dim s As String
		Dim parts() As String
		
		s = GetLoggedInUserKey()
		s = DecryptCipher(s.ToCharArray)
		parts = s.Split(Chr(0))
		
		Return New String() {"user=" & parts(0), "passwd=" & parts(1), "password=" & parts(1), "scode=WL"}

	End Function

	Public Function GetUserV5() As String
		Dim s As String
		Dim parts() As String

		s = GetLoggedInUserKey()
		s = DecryptCipher(s.ToCharArray)
		parts = s.Split(Chr(0))

		Return parts(0)
	End Function

	Public Function GetPasswordV5() As String
		Dim s As String
		Dim parts() As String

		s = GetLoggedInUserKey()
		s = DecryptCipher(s.ToCharArray)
		parts = s.Split(Chr(0))

		If parts.Length > 1 Then
			Return parts(1)
		Else
			Return String.Empty
		End If

	End Function

	Function GetSerialNumber(ByRef strDrive As String) As Integer
		Dim nVolSerialNum, nTemp As Integer
		Dim strVolLabel As New String(Chr(0), 255) ' 255 null chars
		Dim strFSName As New String(Chr(0), 255) ' 255 null chars
		nTemp = GetVolumeInformation(strDrive, strVolLabel, System.Convert.ToInt16(Len(strVolLabel)), nVolSerialNum, 0, 0, strFSName, Len(strFSName))
		GetSerialNumber = nVolSerialNum
	End Function
	
	
	'------------------------------------------------------------------------------------------
	' FUNCTION: 	IsRegistered()
	' PURPOSE:		Returns if the program is registered by
	'				returning False if either the Password or the Serial are empty
	' PARAMETERS:	None
	' RETURNS:		Boolean
	'------------------------------------------------------------------------------------------
	Public Function IsRegistered() As Boolean
		Dim RegistrySerial As String
		Dim RegistryPassword As String
		
		RegistrySerial = GetSerial()
		RegistryPassword = GetPassword()
		
		If Len(RegistrySerial) = 0 Or Len(RegistryPassword) = 0 Then
			IsRegistered = False
		Else
			IsRegistered = True
		End If
	End Function
	
End Module
