' A list view that loads the table or view names of one SQLite file and shows them as small icons.
' Its double-click, key and context-menu behaviour comes from Form_Tables, and its images come
' from Form_Main. The constructor starts from the owning tab's password and keeps the password
' value in effect after the read.
Imports System.Collections.Generic
Public Class ListViewEX
    Inherits ListView

    Public ReadOnly Property TableList As List(Of String)

    Public ReadOnly Property TabEX As TabPageEX
    Public Property IsView As Boolean
    Public Property FileName As String
    Public Property Password As String

    ''' <summary>
    ''' Fills the list with the file's tables (ListType 0) or views (ListType 1). TableList stays
    ''' Nothing when they could not be read.
    ''' </summary>
    Public Sub New(ByVal Tab As TabPageEX, ByVal SQLiteFile As String, ByVal ListType As Integer)
        TabEX = Tab
        FileName = SQLiteFile
        Password = Tab.Password
        IsView = (ListType = 1)
        Dock = DockStyle.Fill
        View = View.SmallIcon
        HideSelection = False
        SmallImageList = Form_Main.ImageList1
        ContextMenuStrip = Form_Tables.ContextMenuStrip1
        Columns.Add(If(IsView, "Views", "Tables"), Tab.Width - 33)
        AddHandler DoubleClick, AddressOf Form_Tables.LvEX_DoubleClick
        AddHandler KeyDown, AddressOf Form_Tables.LvEX_KeyDown
        Dim SQLiteOP As New SQLiteOperation(Password, Foreign)
        Try
            Dim Pass As String = Password
            If IsView Then
                TableList = SQLiteOP.GetViews(SQLiteFile, Pass)
            Else
                TableList = SQLiteOP.GetTables(SQLiteFile, False, Pass)
            End If
            ' Whatever Pass holds after the read is stored on both this list and the owning tab,
            ' so later reads of the same file start from that value.
            Password = Pass
            Tab.Password = Pass
            For Each Name As String In TableList
                ' ListType doubles as the image index, so tables get image 0 and views image 1 of
                ' the shared image list.
                Items.Add(Name, ListType)
            Next
        Catch ex As Exception
            MsgBox(SQLiteFile & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
