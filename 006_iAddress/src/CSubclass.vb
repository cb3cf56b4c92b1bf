' Replaces one window's window procedure through the user32 SetWindowLongA call and keeps the
' procedure it displaced, so messages can be passed on and the swap undone. EnableSubclass must
' succeed before DisableSubclass does anything, and the saved-procedure field doubles as the
' "subclassed" flag, nonzero only while a swap is in place.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Friend Class CSubclass
	
	'
	'  Win32API declarations
	'    - Constants
	'    - Functions used
	'    - Types used
	'
	
	Private Const GWLP_HINSTANCE As Short = -6
	Private Const GWLP_WNDPROC As Short = -4
	Private Const GWLP_USERDATA As Short = -21
	Private Const GWLP_HWNDPARENT As Short = -8
	
	Private Const GCLP_MENUNAME As Short = -8
	Private Const GCLP_HBRBACKGROUND As Short = -10
	Private Const GCLP_HCURSOR As Short = -12
	Private Const GCLP_HICONSM As Short = -34
	Private Const GCLP_HMODULE As Short = -16
	Private Const GCLP_WNDPROC As Short = -24
	
	Private Const DWLP_MSGRESULT As Short = 0
	Private Const DWLP_DLGPROC As Short = 4
	Private Const DWLP_USER As Short = 8
	
	''' <summary>
	''' Both calls are aliased to the 32-bit ANSI entry points, so handles and procedure addresses
	''' travel as 32-bit Integer values; each returns the value previously stored at the given
	''' index.
	''' </summary>
	Private Declare Function SetWindowLongPtr Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
	Private Declare Function SetClassLongPtr Lib "user32" Alias "SetClassLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
	
	'
	'  Data storage
	'
	
	Private m_lOrigWndProc As Integer
	Private m_hwnd As Integer
	
	'Get original WndProc for forwarding messages
	Public ReadOnly Property OrigWndProc() As Integer
		Get
			OrigWndProc = m_lOrigWndProc
		End Get
	End Property
	
	'
	'  Routines for subclassing
	'
	
	Public Function EnableSubclass(ByRef hWnd As Integer, ByRef procAddress As Integer) As Boolean
		
		' A second swap would overwrite the saved original and make it unrecoverable, so it is
		' refused while one is active.
		If m_lOrigWndProc <> 0 Then
			Call MsgBox(Lt("Error: Already subclassed"), MsgBoxStyle.OkOnly, "iAddress™")
			EnableSubclass = False
			Exit Function
		Else
			m_hwnd = hWnd
			' The displaced procedure comes back as the return value and zero means failure, so
			' this one assignment records both the original and success.
			m_lOrigWndProc = SetWindowLongPtr(m_hwnd, GWLP_WNDPROC, procAddress)
		End If
		If m_lOrigWndProc <> 0 Then EnableSubclass = True Else EnableSubclass = False
		
	End Function
	
	Public Function DisableSubclass() As Boolean
		
		If m_lOrigWndProc = 0 Then
			DisableSubclass = False
			Exit Function
		End If
		'Remove subclass
		Call SetWindowLongPtr(m_hwnd, GWLP_WNDPROC, m_lOrigWndProc)
		' Clearing the field lets EnableSubclass be called again.
		m_lOrigWndProc = 0
		DisableSubclass = True
		
	End Function
	
	Private Sub Class_Initialize_Renamed()
		m_lOrigWndProc = 0
		m_hwnd = 0
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		Call DisableSubclass()
	End Sub
End Class
