''' <summary>
''' Raises ClipboardHandler whenever the clipboard's content changes. The clipboard is looked at
''' by a timer on the owner form's thread and compared with what was seen last.
''' </summary>
Public Class MyClipboardViewer

    Public Event ClipboardHandler As cbEventHandler

    Private WithEvents _Timer As Timer
    Private _Last As String

    Public Sub New(ByVal f As Form)
        _Last = ReadClipboard()
        _Timer = New Timer
        _Timer.Interval = 200
        _Timer.Start()
        AddHandler f.FormClosed, Sub() _Timer.Stop()
    End Sub

    ''' <summary>
    ''' The formats and text on the clipboard, as one string to compare. Nothing when the
    ''' clipboard can not be read just now.
    ''' </summary>
    Private Function ReadClipboard() As String
        Try
            Dim d As IDataObject = Clipboard.GetDataObject
            If d Is Nothing Then Return ""
            Return Join(d.GetFormats, ",") & vbNullChar & Clipboard.GetText
        Catch ex As Runtime.InteropServices.ExternalException
            Return Nothing
        End Try
    End Function

    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer.Tick
        Dim s As String = ReadClipboard()
        If s Is Nothing OrElse s = _Last Then Exit Sub
        _Last = s
        RaiseEvent ClipboardHandler(Me, New ClipboardEventArgs)
    End Sub
End Class
