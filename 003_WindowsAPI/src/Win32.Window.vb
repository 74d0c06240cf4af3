' Holds a snapshot of one top-level window: its handle, title and class name, tagged as a folder
' or an application. The folder constructor takes its path directly. The application constructor
' reads the path from the process's main module.
Imports System.Diagnostics

Public Class Window

    Public Enum Type
        App
        Folder
        UnKnown = -1
    End Enum
    Public ReadOnly Property WindowType As Type
    ''' <summary>
    ''' ClassName is the only property that can be changed after construction.
    ''' </summary>
    Public Property ClassName As String
    Public ReadOnly Property Title As String
    Public ReadOnly Property HWnd As IntPtr
    Public ReadOnly Property Proc As Process
    Public ReadOnly Property Path As String
    ''' <summary>
    ''' フォルダ名
    ''' </summary>
    Public Sub New(ByVal hWnd_ As IntPtr, ByVal Title_ As String, ByVal ClassName_ As String, ByVal Path_ As String)
        Me.Title = Title_
        Me.HWnd = hWnd_
        Me.Path = Path_
        Me.WindowType = Type.Folder
        Me.ClassName = ClassName_
    End Sub

    ''' <summary>
    ''' アプリケーション
    ''' </summary>
    Public Sub New(ByVal hWnd_ As IntPtr, ByVal Title_ As String, ByVal ClassName_ As String, ByVal p As Process)
        Me.HWnd = hWnd_
        Me.Title = Title_
        Me.WindowType = Type.App
        ' Proc is read-only, so it is set through its backing field.
        Me._Proc = p
        ' Reading MainModule throws for processes whose modules cannot be read, and so does a
        ' Nothing process, so construction fails in those cases.
        Me.Path = p.MainModule.FileName
        Me.ClassName = ClassName_
    End Sub

End Class
