''' <summary>
''' An event-argument type that adds nothing to EventArgs and carries no data.
''' </summary>
Public Class ClipboardEventArgs
    Inherits EventArgs
End Class
