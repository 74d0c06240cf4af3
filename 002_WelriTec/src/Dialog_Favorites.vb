''' <summary>
''' Edits the stored favourites (table Favorites of the system file, columns 名前 and 場所). On OK
''' FavTable holds the rows to keep, which the caller writes back.
''' </summary>
Public Class Dialog_Favorites

    Public Property FavTable As DataTable

    Private Sub Dialog_Favorites_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQ As New SQLiteOperation("", Foreign)
        FavTable = SQ.OpenTable(SystemFile, "Favorites", 0, False, "").Tables(0)
        DataGridView1.DataSource = FavTable
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For Each r As DataGridViewRow In DataGridView1.SelectedRows
            DirectCast(r.DataBoundItem, DataRowView).Row.Delete()
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Deleted rows are dropped here, so the caller reads only the rows that remain.
        DataGridView1.EndEdit()
        FavTable.AcceptChanges()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
