Imports System.Runtime.InteropServices

Public Class Win32
	Private Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
	Private Const KEYEVENTF_KEYUP As Integer = &H2
	Private Const VK_MENU As Integer = &H12 ' code for Alt Key
	<StructLayout(LayoutKind.Sequential)> ' structure used in GetLastInputInfo
	Friend Structure LASTINPUTINFO
		Public cbSize As UInteger
		Public dwTime As UInteger
	End Structure

	'need to use these extern instead of System.Windows.Forms.SystemInformation.IdleTime since that has the limited Interger Timer
	<DllImport("User32.dll")>
	Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean 'records the last user input event time
	End Function

	<DllImport("kernel32.dll")>
	Private Shared Function GetTickCount64() As ULong 'returns time elapsed since start
	End Function

	''' <summary>
	''' dwTime is a 32-bit tick count, so only the low 32 bits of the difference count. For example,
	''' now 0x100000010 and dwTime 5 gives 11 ms. This holds while idle time stays under about 49.7
	''' days.
	''' </summary>
	Public Shared Function GetIdleTime() As UInteger 'returns the difference between currentTime and LastUserInteractionTime
		Dim lastInPut As New LASTINPUTINFO
		' cbSize must hold the structure size before the call.
		lastInPut.cbSize = CType(Marshal.SizeOf(lastInPut), UInteger)
		GetLastInputInfo(lastInPut)
		Return CType((GetTickCount64() - lastInPut.dwTime) And &HFFFFFFFFUL, UInteger)
	End Function

	<DllImport("user32.dll")>
	Public Shared Sub keybd_event(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As UInteger, ByVal dwExtraInfo As UInteger)
	End Sub

	''' <summary>
	''' A synthetic Alt press and release lets this process take the foreground. SetForegroundWindow
	''' alone may be refused.
	''' </summary>
	Public Shared Sub ForceActivate(ByVal handle As IntPtr)
		'Force focus
		keybd_event(VK_MENU, &H45, KEYEVENTF_EXTENDEDKEY Or 0, 0)
		' Brief gap between key down and key up.
		System.Threading.Thread.Sleep(2)
		keybd_event(VK_MENU, &H45, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, 0)
		SetForegroundWindow(handle) 'Use to send program to foreground
	End Sub

	<DllImport("user32.dll")>
	Public Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
	End Function

	<DllImport("user32.dll")>
	Private Shared Function GetForegroundWindow() As IntPtr
	End Function

	<DllImport("user32.dll")>
	Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As UInteger) As UInteger
	End Function

	''' <summary>
	''' Compares the thread owning the foreground window with the thread of pid's main window.
	''' Returns False when no window has focus.
	''' </summary>
	Public Shared Function IsForegroundProcess(ByVal pid As Integer) As Boolean

		'Get window handle
		Dim ptr As IntPtr = GetForegroundWindow()
		If ptr = IntPtr.Zero Then
			Return False
		End If

		'Get owner thread of the foreground window
		Dim foreThreadId As UInteger = GetWindowThreadProcessId(ptr, IntPtr.Zero)

		'Get process associated with process PID
		Dim foreProcess As Process
		Dim procThreadId As UInteger = 0
		' Throws ArgumentException when no process has this pid.
		foreProcess = Process.GetProcessById(pid)
    If Not foreProcess Is Nothing Then
      procThreadId = GetWindowThreadProcessId(foreProcess.MainWindowHandle, IntPtr.Zero)
    End If

		'If the windows belong to the same thread, return true.
		Return (foreThreadId = procThreadId)

	End Function

End Class
