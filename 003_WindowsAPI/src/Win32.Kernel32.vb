''' <summary>
''' Declares two kernel32 entry points: one loads a library with extra load flags through the ANSI
''' variant, and one frees a module handle.
''' </summary>
Public Class Kernel32
    'LoadLibrary関連の関数をKernel32.dllからいくつかインポートします
    Declare Function LoadLibraryEx Lib "kernel32.dll" Alias _
        "LoadLibraryExA" (ByVal lpLibFileName As String, _
        ByVal hFile As IntPtr, ByVal dwFlags As Integer) As IntPtr

    Declare Function FreeLibrary Lib "kernel32.dll" _
        (ByVal hModule As IntPtr) As Boolean

  
End Class
