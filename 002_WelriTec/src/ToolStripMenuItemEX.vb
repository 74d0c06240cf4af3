' A menu item tied to a form, whose WindowName always returns that form's current caption rather
' than a stored value.
Imports System.Windows.Forms
Public Class ToolStripMenuItemEX
    Inherits ToolStripMenuItem

    Private _WindowName As String

    Public ReadOnly Property ParentWindow As Form
    Public ReadOnly Property WindowName As String
        Get
            Return ParentWindow.Text
        End Get
    End Property

    Public Sub New(ByVal Parent As Form)
        ParentWindow = Parent

    End Sub
End Class
