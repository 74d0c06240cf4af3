' Wraps shell32 calls that turn files, windows and icon resources into Bitmap images, and that
' open a file's Properties dialog. Each icon routine gets a native icon handle from the shell or
' from the window class and copies it into a managed Bitmap. Where the routine owns that handle,
' it destroys the handle afterwards, so the returned image outlives the native resource. GetIcon
' by path falls back to the icon of a blank temporary file with the same extension.
' GetAllIconInFile asks ExtractIcon for the icon count first, then pulls each icon with
' ExtractIconEx.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Drawing

Public Class Shell32
    ''=======================================================
    ''　SHGetFileInfo（ファイル情報の取得）
    Public Const SHGFI_ICON As Integer = &H100
    Public Const SHGFI_LARGEICON As Integer = &H0 ' 大きいアイコン
    Public Const SHGFI_SMALLICON As Integer = &H1 ' 小さいアイコン

    'SHELLEXECUTEINFOの構造体
    Public Structure SHELLEXECUTEINFO
        ''' <summary>
        ''' Field order must follow the native SHELLEXECUTEINFO layout, because the structure is
        ''' marshaled by position, and cbsize must hold its size before the call.
        ''' </summary>
        Dim cbsize As Integer
        Dim fMask As Integer
        Dim hWnd As Integer
        Dim lpVerB As String
        Dim lpFile As String
        Dim lpParameters As String
        Dim lpDirectory As String
        Dim nShow As Integer
        Dim hInstApp As Integer
        Dim lpIDList As Integer
        Dim lpClass As String
        Dim hkeyClass As Integer
        Dim dwHotKey As Integer
        Dim hIcon As Integer
        Dim hProcess As Integer
    End Structure


    'SHFILEINFOの構造体
    Public Structure SHFILEINFO
        ''' <summary>
        ''' The order and the fixed string sizes of 260 and 80 characters give the native layout,
        ''' whose size Marshal.SizeOf reports to SHGetFileInfo.
        ''' </summary>
        Dim hIcon As IntPtr      '// : icon 
        Dim iIcon As IntPtr      '// : icoIndex 
        Dim dwAttributes As Int32  '// : SFGAO_ flags 
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Dim szDisplayName As String  '// : Display name (or path) 
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Dim szTypeName As String '// : TypeName 
    End Structure
    ''' <summary>
    ''' Mask bits for fMask, all three combined in FileProperty.
    ''' </summary>
    Public Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40
    Public Const SEE_MASK_INVOKEIDLIST As Integer = &HC
    Public Const SEE_MASK_FLAG_NO_UI As Integer = &H400
    'ShellExecuteEx関数をShell32.dllからインポートします
    Declare Function ShellExecuteEx Lib "shell32.dll" Alias "ShellExecuteEx" (ByRef lpExecInfo As SHELLEXECUTEINFO) As Integer

    ''=======================================================
    Public Structure APPBARDATA
        ''' <summary>
        ''' Passed by reference to SHAppBarMessage, where the message decides which fields are read
        ''' or filled.
        ''' </summary>
        Dim cbSize As Int32
        Dim hWnd As IntPtr
        Dim uCallbackMessage As Int32
        Dim uEdge As Int32
        Dim rc As Rectangle
        Dim lParam As Int32
    End Structure

    <DllImport("shell32.dll", EntryPoint:="SHAppBarMessage")> _
    Public Shared Function SHAppBarMessage(ByVal dwMessage As FixedNumber.dwMessage, ByRef pData As APPBARDATA) As Int32
    End Function
    Declare Sub SHAddToRecentDocs Lib "shell32.dll" Alias "SHAddToRecentDocs" (ByVal uFlag As Integer, ByVal pv As Integer)
    <DllImport("shell32.dll", EntryPoint:="SHGetFileInfo")> _
    Public Shared Function SHGetFileInfo _
         (ByVal pszPath As String, _
         ByVal dwFileAttributes As Integer, _
         ByRef psfi As SHFILEINFO, _
         ByVal cbFileInfo As Integer, _
         ByVal uFlags As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' ファイルに関連付けされたアイコンを取得する
    ''' </summary>
    ''' <param name="filepath">アイコンを取得する対象のファイルパス</param>
    ''' <returns>取得したアイコン</returns>
    ''' <remarks>取得が失敗した場合はNothingが返ります</remarks>
    Public Shared Function GetIcon(ByVal filepath As String, ByVal IconSize_ As FixedNumber.IconSize) As Bitmap
        Dim fi As New SHFILEINFO
        ' The IconSize value goes to uFlags unchanged, so its number must carry the SHGFI flag
        ' bits; a zero return counts as failure and leads to the fallback below.
        If Not SHGetFileInfo(filepath, 0, fi, Marshal.SizeOf(fi), IconSize_).Equals(IntPtr.Zero) Then
            Dim icon As Icon
            Try
                icon = Icon.FromHandle(fi.hIcon)
            Catch ex As Exception
                Return Nothing
            End Try
            ' ToBitmap copies the pixels, so the native handle can be destroyed on the next line
            ' while the bitmap stays valid.
            Dim bmp As Bitmap = icon.ToBitmap
            User32.DestroyIcon(fi.hIcon)
            Return bmp
        Else
            Try
                ' For "C:\data\report.xyz" the extension is ".xyz", so the blank file is
                ' "C:\Windows\Temp\tmp_.xyz", and the shell answers from the extension's
                ' association instead of the file's content.
                Dim s = "C:\Windows\Temp\" & "tmp_" & IO.Path.GetExtension(filepath)
                IO.File.WriteAllText(s, "")
                ' The fallback always asks for the large icon, whatever size the caller requested.
                Dim ico = GetIcon(s, FixedNumber.IconSize.Large)
                IO.File.Delete(s)
                Return ico
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function
    ''' <summary>
    ''' ウィンドウに関連付けされたアイコンを取得する
    ''' </summary>
    ''' <param name="hWnd">アイコンを取得する対象のウィンドウハンドル</param>
    ''' <returns>取得したアイコン</returns>
    ''' <remarks>取得が失敗した場合はNothingが返ります</remarks>
    Public Shared Function GetIcon(ByVal hWnd As IntPtr) As Bitmap
        ' Index -34 reads the small icon stored for the window's class (GCL_HICONSM); that handle
        ' belongs to the class, so it is not destroyed here.
        Dim ret As IntPtr = User32.GetClassLongA(hWnd, -34)
        If Not ret.Equals(IntPtr.Zero) Then
            Dim icon As Icon = Icon.FromHandle(ret)
            Return icon.ToBitmap
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' 複数アイコンを持っているファイルからアイコンを取得する
    ''' </summary>
    ''' <param name="FileName">アイコンをとる対象ファイルパス</param>
    ''' <param name="i">取りたいアイコンのインデックスid</param>
    ''' <param name="Icnsz">取りたいアイコンの大きさ</param>
    ''' <returns>取得したアイコン</returns>
    ''' <remarks>取得が失敗した場合はNothingが返ります</remarks>
    Public Shared Function GetIconInFile(ByVal FileName As String, ByVal i As Integer, ByVal Icnsz As FixedNumber.IconSize) As Bitmap
        Dim hTitle As IntPtr
        Dim ic As Icon, icz As Icon

        ' Any size other than Large yields 16 pixels; Large yields 32.
        Dim sz As Integer = 16

        If Icnsz = FixedNumber.IconSize.Large Then
            sz = 32

        End If

        '// インスタンスハンドルの取得を行います。
        Dim [lib] As System.IntPtr = System.Runtime.InteropServices.Marshal.GetHINSTANCE( _
             System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0))

        ' The index passes through a string round-trip that gives back the same integer; a zero
        ' handle means nothing was extracted.
        hTitle = Shell32.ExtractIcon([lib], FileName, Integer.Parse(i.ToString))
        If hTitle.Equals(IntPtr.Zero) Then
            Return Nothing
        End If

        ' Cloning detaches the Icon from the native handle, which is destroyed below.
        ic = DirectCast(Icon.FromHandle(hTitle).Clone(), Icon)

        ' Builds an icon of sz by sz from the closest image in ic before it is copied to a bitmap.
        icz = New Icon(ic, New Size(sz, sz))
        Dim b As Bitmap
        b = icz.ToBitmap()

        ic.Dispose()
        icz.Dispose()

        'アイコンを捨てる
        User32.DestroyIcon(hTitle)
        Return b

    End Function
    Public Shared Function GetAllIconInFile(ByVal FileName As String, ByVal Icnsz As FixedNumber.IconSize) As Bitmap()

        Dim li As New List(Of Bitmap)
        '// インスタンスハンドルの取得を行います。
        Dim [lib] As System.IntPtr = System.Runtime.InteropServices.Marshal.GetHINSTANCE( _
            System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0))
        ' With index -1, ExtractIcon returns the number of icons in the file instead of a handle;
        ' zero leaves the loop unrun and returns an empty array.
        Dim iInd As IntPtr = ExtractIcon([lib], FileName, -1)
        Dim iCnt As Integer = iInd.ToInt32 '取得できるアイコンの数

        For i As Integer = 0 To iCnt - 1
            ' アイコン取得の呼び出し()
            Dim icL(1) As IntPtr, icS(1) As IntPtr
            ' アイコンを１つ取得
            ExtractIconEx(FileName, i, icL, icS, 1)

            If Icnsz = FixedNumber.IconSize.Large Then
                li.Add(Icon.FromHandle(icL(0)).ToBitmap)
            Else
                li.Add(Icon.FromHandle(icS(0)).ToBitmap)
            End If

            'アイコンを捨てる
            User32.DestroyIcon(icL(0))
            ' Both sizes are extracted on every pass, so both handles are destroyed whichever one
            ' was converted.
            User32.DestroyIcon(icS(0))
        Next

        Return li.ToArray
    End Function

    <DllImport("shell32.dll", EntryPoint:="ExtractIcon")> _
    Public Shared Function ExtractIcon( _
        ByVal hInst As IntPtr, _
        ByVal lpszExeFileName As String, _
        ByVal nIconIndex As Integer _
        ) As IntPtr
    End Function

    <DllImport("shell32.dll", EntryPoint:="ExtractIconEx")> _
    Public Shared Function ExtractIconEx( _
       ByVal lpszExeFileName As String, _
       ByVal nIconIndex As Integer, _
       ByVal phiconLarge() As IntPtr, _
       ByVal phiconSmall() As IntPtr, _
       ByVal nIcons As UInteger _
       ) As UInteger
    End Function

    Public Shared Sub FileProperty(ByVal FileName As String, ByVal hwnd As IntPtr)
        Dim info As SHELLEXECUTEINFO = New SHELLEXECUTEINFO
        ' cbsize is taken from Len of the structure before any pointer fields are used.
        info.cbsize = Len(info)
        ' INVOKEIDLIST lets the shell run the "properties" verb through the item's context menu
        ' handlers, and FLAG_NO_UI suppresses the shell's error dialogs.
        info.fMask = SEE_MASK_NOCLOSEPROCESS Or SEE_MASK_INVOKEIDLIST Or SEE_MASK_FLAG_NO_UI
        info.hWnd = hwnd
        ' Verb and path carry explicit null terminators.
        info.lpVerB = "properties" & vbNullChar
        info.lpFile = FileName & vbNullChar
        info.lpParameters = vbNullChar
        info.lpDirectory = vbNullChar
        info.nShow = 0
        info.hInstApp = 0
        info.lpIDList = 0
        'プロパティダイアログボックスの表示
        ShellExecuteEx(info)
    End Sub
End Class
