''' <summary>
''' Handler signature for clipboard events, with details passed in ClipboardEventArgs.
''' </summary>
Public Delegate Sub cbEventHandler(sender As Object, ev As ClipboardEventArgs)
