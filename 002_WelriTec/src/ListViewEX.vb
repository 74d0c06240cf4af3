Imports System.Collections.Generic
''' <summary>
''' Holds a table or view list together with its owning tab page and database file.
''' </summary>
Public Class ListViewEX
    Inherits ListView

    ''' <summary>
    ''' ReLoad treats Nothing here as a file with no tables and disposes the whole tab.
    ''' </summary>
    Public ReadOnly Property TableList As List(Of String)

    Public ReadOnly Property TabEX As TabPageEX
    Public Property IsView As Boolean
    Public Property FileName As String
    Public Property Password As String

End Class
