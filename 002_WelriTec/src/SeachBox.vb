''' <summary>
''' Filter box above a database tab's lists in the main window. Typing in TextBox2 leaves in
''' ParentListView only the items whose text contains it (case ignored); an empty box shows all.
''' </summary>
Public Class SeachBox

    Private _ParentListView As ListView
    ''' <summary>
    ''' All items of ParentListView while a filter is on; Nothing otherwise.
    ''' </summary>
    Private _Items As List(Of ListViewItem)

    ''' <summary>
    ''' The list being filtered. A list left behind gets all its items back; the new one is
    ''' filtered by the current text.
    ''' </summary>
    Public Property ParentListView As ListView
        Get
            Return _ParentListView
        End Get
        Set(ByVal value As ListView)
            If value Is _ParentListView Then Exit Property
            ShowItems("")
            _Items = Nothing
            _ParentListView = value
            ShowItems(TextBox2.Text)
        End Set
    End Property

    Private Sub ShowItems(ByVal Filter As String)
        If _ParentListView Is Nothing OrElse (_Items Is Nothing And Filter = "") Then Exit Sub
        If _Items Is Nothing Then _Items = _ParentListView.Items.Cast(Of ListViewItem).ToList
        _ParentListView.BeginUpdate()
        _ParentListView.Items.Clear()
        For Each item As ListViewItem In _Items
            If item.Text.IndexOf(Filter, StringComparison.OrdinalIgnoreCase) >= 0 Then _ParentListView.Items.Add(item)
        Next
        _ParentListView.EndUpdate()
        If Filter = "" Then _Items = Nothing
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ShowItems(TextBox2.Text)
    End Sub
End Class
