' Wraps user32 calls that list display monitors, top-level windows and child windows, and reads
' window titles, class names and restored bounds. Each enumeration works by callback: the public
' entry point replaces a shared static list, starts the Win32 enumeration, and the private
' callback appends one entry per window or monitor before the list is returned. Because
' GetAllWindows and GetChildWindows both reset and fill the same Win list, two calls running at
' once would mix their results. Window text and class names are read as ANSI bytes into fixed
' 256-byte buffers and decoded by StripNulls.
Option Explicit On
Imports System.Text

Public Class User32

	''' <summary>
	''' Filled only by EnumMonitors while GetMonitorsHundle runs; it stays Nothing until
	''' GetMonitorsHundle has been called once, so calling EnumMonitors first would fail on Add.
	''' </summary>
	Public Shared _hMonitors As List(Of IntPtr)
	''' <summary>
	''' Returning True asks EnumDisplayMonitors to go on to the next monitor; the DC, rectangle and
	''' data arguments are ignored and only the handle is kept.
	''' </summary>
	Public Shared Function EnumMonitors(hMonitor As IntPtr, hdcMonitor As IntPtr, lprcMonitor As IntPtr, ByRef dwData As IntPtr) As Boolean
		_hMonitors.Add(hMonitor)
		Return True
	End Function
	''' <summary>
	''' Passing Nothing for both the DC and the clip rectangle enumerates every display monitor, and
	''' each handle is appended to a fresh list, so a list returned by an earlier call is not
	''' changed.
	''' </summary>
	Public Shared Function GetMonitorsHundle() As List(Of IntPtr)
		_hMonitors = New List(Of IntPtr)
		' The inline delegate only has to live for this call, because EnumDisplayMonitors runs the
		' callback before it returns.
		Dim lpIntPtr As IntPtr : EnumDisplayMonitors(Nothing, Nothing, New MonitorEnumProc(AddressOf User32.EnumMonitors), lpIntPtr)
		Return _hMonitors
	End Function

	Public Structure MONITORINFO
		Public cbSize As Integer
		Public rcMonitor As RECT
		Public rcWork As RECT
		Public dwFlags As Integer
	End Structure

	Public Delegate Function D_EnumWindowsProc(ByVal hWnd_ As IntPtr, ByVal lParam As Integer) As Int32
	Public Delegate Function D_EnumChildWindowsProc(ByVal hWnd_ As IntPtr, ByVal lParam As Integer) As Int32

	''' <summary>
	''' Shared result list for GetAllWindows and GetChildWindows, which each replace it before
	''' enumerating.
	''' </summary>
	Private Shared Win As List(Of Window)


	Public Delegate Function MonitorEnumProc(ByVal hMonitor As IntPtr, ByVal hdcMonitor As IntPtr, ByVal lprcMonitor As IntPtr, ByRef dwData As IntPtr) As Boolean

	<System.Runtime.InteropServices.DllImport("user32.dll")>
	Public Shared Function EnumDisplayMonitors(ByVal hdc As IntPtr, ByVal lprcClip As IntPtr, ByVal lpfnEnum As MonitorEnumProc,
		ByRef dwData As IntPtr) As Boolean
	End Function

	Public Declare Function GetMonitorInfo Lib "user32.dll" (ByVal hMonitor_ As IntPtr, ByRef lpmi As MONITORINFO) As Integer

	Public Declare Function EnumWindows Lib "user32.dll" (ByVal lpEnumFunc As D_EnumWindowsProc, ByVal lParam As Int32) As Int32
	Public Declare Function GetClassNameA Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal lpClassName() As Byte, ByVal nMaxCount As Int32) As Int32
	Public Declare Function SendMessageA Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal wMsg As FixedNumber.wMsg, ByVal wParam As Int32, ByVal lParam() As Byte) As Int32
	Public Declare Function SendMessage Lib "user32.dll" (ByVal hWnd_ As IntPtr, wMsg As FixedNumber.wMsg, ByVal wParam As Integer, ByRef lParam As String) As Integer
	Public Declare Function PostMessageA Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal wMsg As FixedNumber.wMsg, ByVal wParam As Int32, ByVal lParam As Int32) As Int32


	Public Declare Function IsWindowVisible Lib "user32.dll" (ByVal hWnd_ As IntPtr) As Int32
	Declare Function GetForegroundWindow Lib "user32.dll" Alias "GetForegroundWindow" () As IntPtr


	Public Declare Function SystemParametersInfoA Lib "user32.dll" (ByVal uiAction As FixedNumber.uiAction, ByVal uiParam As IntPtr, ByRef pvParam As RECT, ByVal fWinIni As FixedNumber.fWinIni) As Int32
	Public Declare Function SystemParametersInfo Lib "user32.dll" (ByVal uiAction As FixedNumber.uiAction, ByVal uiParam As Rectangle, ByVal pvParam As Rectangle, ByVal fWinIni As FixedNumber.fWinIni) As Int32

	Declare Function CloseWindow Lib "user32.dll" Alias "CloseWindow" (ByVal hWnd_ As IntPtr) As Integer
	Declare Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal hWnd_ As IntPtr) As Integer
	Public Declare Function IsZoomed Lib "user32.dll" (ByVal hWnd_ As IntPtr) As Integer
	Declare Function IsIconic Lib "user32.dll" Alias "IsIconic" (ByVal hWnd_ As IntPtr) As Boolean
	Public Declare Function ShowWindowAsync Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal nCmdShow As FixedNumber.nCmdShow) As Boolean


	Public Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByRef lpRect As Rectangle) As Int32
	Public Declare Function GetWindow Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal uCmd As Int32) As IntPtr
	Public Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByRef lpdwProcessID As Integer) As Int32
	Public Declare Function FindWindow Lib "user32.dll" (ByVal ClassName As String, ByVal Title As String) As IntPtr
	Public Declare Function FindWindowExA Lib "user32.dll" (ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
	Public Declare Function GetWindowTextA Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Int32) As Int32
	Public Declare Function SetWindowTextA Lib "user32.dll" (ByVal hWnd As Integer, ByRef lpString As String) As Integer

	Public Declare Function IsWindow Lib "user32.dll" (ByVal hWnd_ As IntPtr) As Int32
	Public Declare Function IsWindowEnabled Lib "user32.dll" (hWnd As IntPtr) As Integer
	Public Declare Function GetNextWindow Lib "user32.dll" (hWnd As Integer, wCmd As FixedNumber.wCmd) As IntPtr
	'アイコンの破棄
	<System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
	Public Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
	End Function

	Public Declare Function WindowFromPoint Lib "user32.dll" (x As Integer, y As Integer) As IntPtr
	Public Declare Function GetClassLongA Lib "user32.dll" (hwnd_ As IntPtr, nIndex As Integer) As IntPtr


	Public Declare Function CascadeWindows Lib "user32.dll" (hWnd_ As IntPtr, wHow As FixedNumber.wHow, lpRect As Integer, cKids As Integer, lpkids As Integer) As Integer
	Public Declare Function TileWindows Lib "user32.dll" (hWnd_ As IntPtr, wHow As FixedNumber.wHow, lpRect As Integer, cKids As Integer, lpKids As Integer) As Integer

	Public Structure RECT
		Public Left As Integer
		Public Top As Integer
		Public Right As Integer
		Public Bottom As Integer
	End Structure

	Public Structure WINDOWPLACEMENT
		Public length As Integer
		Public flags As Integer
		Public showCmd As Integer
		Public ptMinPosition As System.Drawing.Point
		Public ptMaxPosition As System.Drawing.Point
		Public rcNormalPosition As RECT
	End Structure

	Public Declare Function GetWindowPlacement Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
	Public Declare Function ShowWindow Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal msg As Integer) As Integer
	Public Declare Function GetWindowLong Lib "user32.dll" (ByVal hWnd_ As IntPtr, ByVal nIndex As FixedNumber.nIndex) As Integer

	Public Declare Function EnumChildWindows Lib "user32.dll" (ByVal hWndParent As IntPtr, ByVal lpEnumFunc As D_EnumChildWindowsProc, ByVal lParam As Int32) As Int32
	Declare Function GetLayeredWindowAttributes Lib "user32.dll" (hWnd As Integer, ByRef crKey As Integer, ByRef bAlpha As Integer, ByRef dwFlags As Integer) As Integer


	''' <summary>
	''' EnumWindows calls EnumWindowsProc once for each top-level window before it returns, so Win
	''' is complete when it is returned; the API's return value is not checked.
	''' </summary>
	Public Shared Function GetAllWindows() As List(Of Window)
		Win = New List(Of Window)
		Dim ret As Int64 = EnumWindows(AddressOf EnumWindowsProc, 0)

		Return Win
	End Function

	''' <summary>
	''' Keeps a window only if it is visible, passes the style-bit tests, has a non-empty title and
	''' class, and is not of class Progman or Shell_TrayWnd.
	''' </summary>
	Private Shared Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As Int32) As Int32
		Dim lpClassName(255) As Byte
		Dim lpTitle(255) As Byte
		Dim ret As Int64
		Dim sTitle As String
		Dim sClassName As String

		Dim visible As Integer = IsWindowVisible(hWnd)
		If visible = 1 Then
			Dim cbClsExtra = GetWindowLong(hWnd, FixedNumber.nIndex.GCL_CBCLSEXTRA)
			Dim hModule = GetWindowLong(hWnd, FixedNumber.nIndex.GCL_HMODULE)

			' The test x = (x Or &H40000) is true only when bit &H40000 is set in x: with x =
			' &H50000 both sides are &H50000 and the window passes, while with x = &H10000 the
			' right side becomes &H50000 and it fails.
			If cbClsExtra = (cbClsExtra Or &H40000) Or hModule = (hModule Or &H40000) Then
				' A window is skipped when bit &H80 is set in the first value, even if it passed
				' the &H40000 test.
				If Not cbClsExtra = (cbClsExtra Or &H80) Then
					' With wParam 255, at most 254 characters plus a terminating null are copied,
					' so the 256-byte buffer cannot overflow and longer titles are cut off.
					ret = SendMessageA(hWnd, FixedNumber.wMsg.WM_GETTEXT, 255, lpTitle)
					sTitle = StripNulls(lpTitle)
					ret = GetClassNameA(hWnd, lpClassName, 255)
					sClassName = StripNulls(lpClassName)

					If sClassName <> "" AndAlso sClassName <> "Progman" And sClassName <> "Shell_TrayWnd" And sTitle <> "" Then
						Dim lpdwProcessId As Integer = 0

						' Class names that contain "Cabinet" are added with an empty string in
						' place of a Process, and no process id is looked up for them.
						If InStr(sClassName, "Cabinet") <> 0 Then


							Dim win_ As New Window(hWnd, sTitle, sClassName, "")
							Win.Add(win_)
						Else

							' For an owned window, the process of its owner is used. Comparing the
							' IntPtr with Nothing checks it against IntPtr.Zero, which means there
							' is no owner.
							Dim parentWindow = GetWindow(hWnd, FixedNumber.uCmd.GW_OWNER)
							If (parentWindow) <> Nothing Then
								GetWindowThreadProcessId(parentWindow, lpdwProcessId)
							Else
								GetWindowThreadProcessId(hWnd, lpdwProcessId)
							End If

							' Throws if no process with that id is running, for example if it
							' exited after its window was enumerated.
							Dim proc As Process = Process.GetProcessById(lpdwProcessId)

							Dim win_ As New Window(hWnd, sTitle, sClassName, proc)
							Win.Add(win_)
						End If


					End If
				End If

			End If
		End If

		' A nonzero return keeps the enumeration going, so every top-level window is visited
		' whether or not it was added.
		Return 1
	End Function


	''' <summary>
	''' EnumChildWindows also visits children of children, and EnumChildProc adds each one
	''' unfiltered, so hidden windows and windows with empty titles are included.
	''' </summary>
	Public Shared Function GetChildWindows(ByVal hWnd As IntPtr) As List(Of Window)

		Win = New List(Of Window)


		Dim ret As Int64 = EnumChildWindows(hWnd, AddressOf EnumChildProc, 0)
		Return Win
	End Function

	Private Shared Function EnumChildProc(ByVal hWnd As IntPtr, ByVal lParam As Int32) As Int32
		Dim lpTitle(255) As Byte
		Dim ret As Int64
		Dim lpClassName(255) As Byte

		Dim title, className As String
		ret = SendMessageA(hWnd, FixedNumber.wMsg.WM_GETTEXT, 255, lpTitle)
		title = StripNulls(lpTitle)
		ret = GetClassNameA(hWnd, lpClassName, 255)
		className = StripNulls(lpClassName)

		Dim win_ As New Window(hWnd, title, className, "")
		Win.Add(win_)

		Return 1
	End Function

	''' <summary>
	''' Same 255-character WM_GETTEXT read as the enumerators; a window with no text yields an empty
	''' string.
	''' </summary>
	Public Shared Function GetTitle(ByVal hWnd As IntPtr) As String
		Dim ret As Int64
		Dim lpTitle(255) As Byte
		ret = SendMessageA(hWnd, FixedNumber.wMsg.WM_GETTEXT, 255, lpTitle)
		Return StripNulls(lpTitle)
	End Function

	''' <summary>
	''' Decodes the whole buffer as Shift-JIS and cuts at the first null character. For example, the
	''' bytes for "AB", a 0, then leftover bytes give "AB"; with no null the full decoded buffer is
	''' returned.
	''' </summary>
	Private Shared Function StripNulls(ByVal bytOrg() As Byte) As String
		Dim strRet As String

		strRet = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetString(bytOrg)
		If InStr(strRet, Chr(0)) > 0 Then
			strRet = Left(strRet, InStr(strRet, Chr(0)) - 1)
		End If
		Return strRet

	End Function

	''' <summary>
	''' Reads rcNormalPosition, the restored rectangle, so a minimized or maximized window reports
	''' its normal bounds, not its current on-screen size. Width and height come from the edges:
	''' Left 100 and Right 900 give width 800.
	''' </summary>
	Public Shared Function GetTrueBounds(ByVal hWnd As IntPtr) As Rectangle
		Dim wp As WINDOWPLACEMENT
		Dim ret As Integer

		' 座標は通常、OS環境によりレジストリでマイナスの値を取る場合があります。
		' GetWindowPlacement APIは、これでも正確な座標が得られます。
		wp = New WINDOWPLACEMENT()
		' GetWindowPlacement uses length to know the size of the structure, so it must be set
		' before the call.
		wp.length = System.Runtime.InteropServices.Marshal.SizeOf(GetType(WINDOWPLACEMENT))
		ret = GetWindowPlacement(hWnd, wp)
		If ret = 1 Then
			Return New Rectangle(wp.rcNormalPosition.Left, wp.rcNormalPosition.Top,
					wp.rcNormalPosition.Right - wp.rcNormalPosition.Left,
					wp.rcNormalPosition.Bottom - wp.rcNormalPosition.Top)
		Else
			' Nothing for a Rectangle is Rectangle.Empty, all zeros, so callers cannot tell a
			' failure from a real zero-sized window at the origin.
			Return Nothing
		End If
	End Function


End Class
