' Wraps kernel32 and user32 calls that read and change the Windows priority class of a process and
' the priority of the calling thread. Both process functions pick their target the same way: an
' explicit ID first, else the process that owns a window handle, else the current process. They
' then open a handle with the access rights they need, query or set the class, and close the
' handle. The thread function works on the current thread and reports the priority it reads back.
Option Explicit On

Module modThreadPriority

#Region "Declarations"

	Private Declare Ansi Function GetCurrentProcess Lib "kernel32" () As Integer
	Private Declare Ansi Function GetCurrentProcessId Lib "kernel32" () As Integer
	Declare Ansi Function GetCurrentThread Lib "kernel32" () As Integer
	Private Declare Ansi Function GetCurrentThreadId Lib "kernel32" () As Integer
	Private Declare Ansi Function SetThreadPriority Lib "kernel32" (ByVal hThread As Integer, ByVal nPriority As Integer) As Integer
	Private Declare Ansi Function GetThreadPriority Lib "kernel32" (ByVal hThread As Integer) As Integer
	Private Declare Ansi Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As Integer) As Integer
	Private Declare Ansi Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessID As Integer) As Integer
	Private Declare Ansi Function SetPriorityClass Lib "kernel32" (ByVal hProcess As Integer, ByVal dwPriorityClass As Integer) As Integer
	Private Declare Ansi Function GetPriorityClass Lib "kernel32" (ByVal hProcess As Integer) As Integer
	Private Declare Ansi Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

	Private Const THREAD_BASE_PRIORITY_LOWRT As Integer = 15 ' value that gets a thread to LowRealtime-1
	Private Const THREAD_BASE_PRIORITY_MAX As Integer = 2 ' maximum thread base priority boost
	Private Const THREAD_BASE_PRIORITY_MIN As Integer = -2 ' minimum thread base priority boost
	Private Const THREAD_BASE_PRIORITY_IDLE As Integer = -15 ' value that gets a thread to idle

	''' <summary>
	''' The two access rights are separate bits, so adding them in ProcessPrioritySet gives their
	''' union, &amp;H600.
	''' </summary>
	Const PROCESS_QUERY_INFORMATION As Integer = &H400S
	Const PROCESS_SET_INFORMATION As Integer = &H200S

	Private Const NORMAL_PRIORITY_CLASS As Integer = &H20
	Private Const BELOW_NORMAL_PRIORITY_CLASS As Short = &H4000S
	Private Const ABOVE_NORMAL_PRIORITY_CLASS As Integer = &H8000
	Private Const IDLE_PRIORITY_CLASS As Integer = &H40
	Private Const HIGH_PRIORITY_CLASS As Integer = &H80
	Private Const REALTIME_PRIORITY_CLASS As Integer = &H100

	''' <summary>
	''' These values equal the priority-class constants above, so a member can be passed straight to
	''' SetPriorityClass and compared with what GetPriorityClass returns.
	''' </summary>
	Public Enum ProcessPriorities As Integer
		ppidle = &H40
		ppbelownormal = &H4000S
		ppAboveNormal = &H8000
		ppNormal = &H20S
		ppHigh = &H80S
		ppRealtime = &H100S
	End Enum

	''' <summary>
	''' Members derive from the base-priority constants: LOWEST -2, BELOW_NORMAL -1, NORMAL 0,
	''' ABOVE_NORMAL 1, HIGHEST 2, TIME_CRITICAL 15, IDLE -15.
	''' </summary>
	Public Enum ThreadPriority As Integer
		THREAD_PRIORITY_LOWEST = THREAD_BASE_PRIORITY_MIN
		THREAD_PRIORITY_BELOW_NORMAL = (THREAD_PRIORITY_LOWEST + 1)
		THREAD_PRIORITY_NORMAL = 0
		THREAD_PRIORITY_HIGHEST = THREAD_BASE_PRIORITY_MAX
		THREAD_PRIORITY_ABOVE_NORMAL = (THREAD_PRIORITY_HIGHEST - 1)
		THREAD_PRIORITY_TIME_CRITICAL = THREAD_BASE_PRIORITY_LOWRT
		THREAD_PRIORITY_IDLE = THREAD_BASE_PRIORITY_IDLE
	End Enum
#End Region

	Public Function ProcessPriorityName(Priority As ProcessPriorities) As String
		Select Case Priority
			Case ProcessPriorities.ppidle
				ProcessPriorityName = "Idle"
			Case ProcessPriorities.ppbelownormal
				ProcessPriorityName = "Below Normal"
			Case ProcessPriorities.ppNormal
				ProcessPriorityName = "Normal"
			Case ProcessPriorities.ppAboveNormal
				ProcessPriorityName = "Above Normal"
			Case ProcessPriorities.ppHigh
				ProcessPriorityName = "High"
			Case ProcessPriorities.ppRealtime
				ProcessPriorityName = "Realtime"
			Case Else
				' Any value outside the enum is shown with its number, so a zero from a failed
				' query reads Unknown:0.
				ProcessPriorityName = "Unknown:" & CStr(Priority)
		End Select
	End Function

	Public Function ProcessPriorityGet(Optional ProcessID As Integer = 0, Optional hWnd As Integer = 0) As Integer
		Dim hProc As Integer
		If ProcessID = 0 Then
			' A nonzero hWnd counts as True; GetWindowThreadProcessId writes the owner's process
			' ID into ProcessID by reference, and its thread-ID result is discarded.
			If hWnd Then
				GetWindowThreadProcessId(hWnd, ProcessID)
			Else
				' Call Fuction to get the current process ID
				ProcessID = GetCurrentProcessId()
			End If
		End If

		hProc = OpenProcess(PROCESS_QUERY_INFORMATION, CInt(0), ProcessID)
		' GetPriorityClass returns zero on failure, for example when OpenProcess could not get a
		' handle.
		ProcessPriorityGet = GetPriorityClass(hProc)
		CloseHandle(hProc)
	End Function

	Public Function ProcessPrioritySet(Optional ProcessID As Integer = 0, Optional hWnd As Integer = 0, Optional Priority As ProcessPriorities = ProcessPriorities.ppNormal) As Integer
		Dim hProc As Integer
		If ProcessID = 0 Then
			If hWnd Then
				GetWindowThreadProcessId(hWnd, ProcessID)
			Else
				' Call Fuction to get the current process ID
				ProcessID = GetCurrentProcessId()
			End If
		End If

		' Open The Process and set the priority
		hProc = OpenProcess(PROCESS_QUERY_INFORMATION + PROCESS_SET_INFORMATION, CInt(0), ProcessID)
		' If the set right is refused, the process is reopened with query rights only, so the
		' function still returns the current class; the caller can compare that value with the
		' requested Priority to see whether the change took effect.
		If hProc Then
			SetPriorityClass(hProc, CInt(Priority))
		Else
			hProc = OpenProcess(PROCESS_QUERY_INFORMATION, CInt(0), ProcessID)
		End If

		' Check the priority to see if it was set
		ProcessPrioritySet = GetPriorityClass(hProc)
		CloseHandle(hProc)
	End Function

	''' <summary>
	''' Acts only on the calling thread. GetCurrentThread gives a pseudo-handle that needs no
	''' CloseHandle. The result is read back with GetThreadPriority after the set attempt, so it
	''' shows the level actually applied rather than the one requested.
	''' </summary>
	Public Function ProcessThreadPrioritySet(Optional Priority As ThreadPriority = ThreadPriority.THREAD_PRIORITY_NORMAL) As ThreadPriority
		Dim hThread As Integer
		Dim retval As Integer
		' get the HANDLE of the current thread
		hThread = GetCurrentThread() ' i don't call closehandle for this
		' and try to set the thread priority
		retval = SetThreadPriority(hThread, CInt(Priority))
		' and return the actual thread priority value
		Return CType(GetThreadPriority(hThread), ThreadPriority)
	End Function
End Module
