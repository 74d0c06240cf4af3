''' <summary>
''' A menu item that carries the list view it was created for.
''' </summary>
Public Class ToolItemEX
    Inherits ToolStripMenuItem
    Public ReadOnly Property LvEX As ListViewEX
    Public Sub New(ByVal Lv As ListViewEX)
        LvEX = Lv
    End Sub

End Class
