Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class WindowsAPITests

	'ウィンドウのタイトル（Shift-JIS）は最初のNULで切れ、後ろのごみは捨てられる
	<Fact>
	Public Sub StripNulls_DecodesShiftJisUpToTheFirstNul()
		Dim buf(255) As Byte
		Dim title = Text.Encoding.GetEncoding("SHIFT-JIS").GetBytes("メモ帳 - 無題")
		title.CopyTo(buf, 0)
		' Leaves buf(title.Length) zero as the NUL and puts a stray byte after it, which must not
		' reach the result.
		buf(title.Length + 1) = AscW("x"c)
		' StripNulls is private and shared, so it is reached by reflection; a rename makes
		' GetMethod return Nothing.
		Dim stripNulls = GetType(User32).GetMethod("StripNulls", BindingFlags.NonPublic Or BindingFlags.Static)
		Assert.Equal("メモ帳 - 無題", stripNulls.Invoke(Nothing, New Object() {buf}))
	End Sub

	'EnumWindowsProcの絞り込みはGWL_EXSTYLE(-20)とGWL_STYLE(-16)、GetIconはSHGFI_ICONを頼りにしている
	<Fact>
	Public Sub FixedNumber_HoldsTheValuesTheCallsRelyOn()
		Assert.Equal(-20, CInt(FixedNumber.nIndex.GCL_CBCLSEXTRA))
		Assert.Equal(-16, CInt(FixedNumber.nIndex.GCL_HMODULE))
		Assert.Equal(&HD, CInt(FixedNumber.wMsg.WM_GETTEXT))
		Assert.Equal(4, CInt(FixedNumber.uCmd.GW_OWNER))
		Assert.Equal(&H100, CInt(FixedNumber.IconSize.Large))
	End Sub

	'GetMonitorInfoとGetWindowPlacementは構造体の大きさ（40, 44バイト）を見る
	<Fact>
	Public Sub Structures_HaveTheWin32Sizes()
		' Marshal.SizeOf measures the unmanaged layout the native calls receive, so a changed
		' field shows here.
		Assert.Equal(40, Marshal.SizeOf(GetType(User32.MONITORINFO)))
		Assert.Equal(44, Marshal.SizeOf(GetType(User32.WINDOWPLACEMENT)))
	End Sub

	'プロセスを受けるコンストラクタはアプリケーションのウィンドウを作る
	<Fact>
	Public Sub Window_WithAProcessIsAnApp()
		' A zero handle and the test's own process are enough; no real window is needed.
		Dim w As New Window(IntPtr.Zero, "t", "c", Process.GetCurrentProcess())
		Assert.Equal(Window.Type.App, w.WindowType)
	End Sub

End Class
