' Holds application-wide values: a display name, a short code, a registry base path and section,
' and an error text. It also holds a shared Constants instance, C, which is created along with the
' module.
Option Strict Off
Option Explicit On
Imports System
Imports VB = Microsoft.VisualBasic
Module modCustom
	

	'************************
	' Global Constants Section
	'*************************
	
	Public Const APPLICATION_NAME As String = "iAddress™"
	
	
	Public Const APP_CODE As String = "iaddress"
	
	Public Const REGISTRY_BASE_PATH As String = "SOFTWARE\Flagship\"
	Public Const REGISTRY_APP_SECTION As String = "iAddress"
	
	Public Const PATH_ACCESS_ERROR As String = "Path access error"
	
	'*******************************
	' Project Global Variables Section
	'*******************************
	Public C As New Constants
	
End Module
