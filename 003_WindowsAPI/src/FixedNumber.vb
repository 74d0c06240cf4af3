''' <summary>
''' Win32 APIに渡す定数（値はWindows SDKのヘッダーのもの）
''' </summary>
Public Class FixedNumber

	'SendMessage / PostMessage
	Public Enum wMsg
		WM_GETTEXT = &HD
	End Enum

	'SystemParametersInfo
	Public Enum uiAction
		SPI_GETWORKAREA = &H30
	End Enum

	Public Enum fWinIni
		SPIF_UPDATEINIFILE = &H1
	End Enum

	'ShowWindowAsync
	Public Enum nCmdShow
		''' <summary>
		''' SW_RESTORE shows and activates the window, bringing a minimized or maximized one back to
		''' its former size and position.
		''' </summary>
		SW_RESTORE = 9
	End Enum

	'GetWindow
	Public Enum uCmd
		GW_OWNER = 4
	End Enum

	'GetNextWindow
	Public Enum wCmd
		GW_HWNDNEXT = 2
	End Enum

	'CascadeWindows / TileWindows
	Public Enum wHow
		MDITILE_SKIPDISABLED = &H2
	End Enum

	'GetWindowLong（GCL_CBCLSEXTRAはGWL_EXSTYLE、GCL_HMODULEはGWL_STYLEと同じ値）
	Public Enum nIndex
		GCL_CBCLSEXTRA = -20
		GCL_HMODULE = -16
	End Enum

	'SHAppBarMessage
	Public Enum dwMessage
		ABM_GETTASKBARPOS = &H5
	End Enum

	'SHGetFileInfoのuFlagsにそのまま渡す
	Public Enum IconSize
		''' <summary>
		''' One member joins both flags, so a single value asks SHGetFileInfo for an icon handle at
		''' the large size.
		''' </summary>
		Large = Shell32.SHGFI_ICON Or Shell32.SHGFI_LARGEICON
	End Enum

End Class
