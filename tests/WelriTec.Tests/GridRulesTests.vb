Imports System.Reflection

''' <summary>
''' グリッドの下の決まり：保存するSQL（DataGridViewEx.GetSQL）とフィルタの式（MakeFilterString）
''' </summary>
Public Class GridRulesTests
    ''' <summary>
    ''' A fresh temporary folder for each test instance.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    '更新（引用符を含む値、Delで NULL、編集中のセル）、貼り付けた行の追加、行の削除
    <Fact>
    Public Sub GetSqlForUpdateInsertAndDelete()
        Dim db As String = Path.Combine(Folder, "r.db")
        ' Three rows give one row each to update, to set NULL and to delete.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE t(id INTEGER PRIMARY KEY, name TEXT, note TEXT); INSERT INTO t VALUES(1,'a','x'),(2,'b','y'),(3,'c','z');", True))
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   Dim te As TabPageEX = Global.WelriTec.My.MyProject.Forms.Form_Tables.TabControl1.SelectedTab
                   Module_Tables.OpenTables(te, "t")
                   Dim f As Form_DataGridView = te.SelectedForm_DataGridView
                   Dim g As DataGridViewEx = f.dgv
                   ' The clipboard holds one row of two tab-separated cells. Pasting at the name
                   ' column of the last (new-row) line appends it as a row whose id is NULL.
                   Clipboard.SetText("d" & vbTab & "w")
                   g.CurrentCell = g.Rows(g.RowCount - 1).Cells(1)
                   g.Focus()
                   f.ToolStripMenuItem7.PerformClick()
                   g.CurrentCell = g.Rows(0).Cells(2)
                   ' OnKeyDown is protected, so reflection raises Delete on note of row 0; the
                   ' expected UPDATE writes that cell as NULL.
                   GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New KeyEventArgs(Keys.Delete)})
                   g.ClearSelection()
                   g.Rows(2).Selected = True
                   f.ContextMenu_DeleteRow.PerformClick()
                   g.CurrentCell = g.Rows(1).Cells(1)
                   ' The cell stays in edit mode with no EndEdit, so GetSQL has to pick up the
                   ' value that has not been committed yet.
                   g.BeginEdit(False)
                   g.CurrentCell.Value = "b's"
                   ' Expected order is DELETE, then the UPDATEs in row order, then the INSERT.
                   ' Every column, including the key and unchanged ones, is written in SET. Values
                   ' are single-quoted, but b's, which contains a single quote, is wrapped in
                   ' double quotes.
                   Assert.Equal("DELETE FROM [t]  WHERE [id] = '3';" & Environment.NewLine &
                                "UPDATE [t] SET [id] = '1',[name] = 'a',[note] = NULL  WHERE [id] = '1';" & Environment.NewLine &
                                "UPDATE [t] SET [id] = '2',[name] = ""b's"",[note] = 'y'  WHERE [id] = '2';" & Environment.NewLine &
                                "INSERT INTO [t]([id],[name],[note]) VALUES(NULL,'d','w');" & Environment.NewLine, g.GetSQL())
                   ' Clearing Modified on every open grid lets Close go ahead without a save
                   ' prompt.
                   For Each d As DataGridViewEx In f.OpenTableList
                       d.Modified = False
                   Next
                   f.Close()
               End Sub)
    End Sub
    '同じグループの条件は一つの括弧に入り、NULLは引用符なし。その式でDataViewが絞り込める
    <Fact>
    Public Sub FilterStringGroupsConditionsAndKeepsNull()
        ' Parts with the same Group go inside one pair of parentheses, joined by their ANDOR. The
        ' first part has no ANDOR, and the OR on the Group 1 part links the two groups.
        Dim fp() As DataGridViewEx.FilterParts = {
            New DataGridViewEx.FilterParts With {.Column = "[name]", .func = "LIKE", .Value = "%an%", .Group = 0},
            New DataGridViewEx.FilterParts With {.Column = "[note]", .func = "IS", .Value = "NULL", .ANDOR = "AND", .Group = 0},
            New DataGridViewEx.FilterParts With {.Column = "[id]", .func = "=", .Value = "4", .ANDOR = "OR", .Group = 1}}
        Dim s As String = DataGridViewEx.MakeFilterString(fp)
        ' IS NULL leaves NULL unquoted. The "=" part is expected with two spaces before the quoted
        ' value.
        Assert.Equal("([name] LIKE '%an%' AND [note] IS NULL) OR ([id] =  '4')", s)
        Dim dt As New DataTable
        dt.Columns.Add("id", GetType(Long))
        dt.Columns.Add("name")
        dt.Columns.Add("note")
        dt.Rows.Add(1, "banana", "x")
        dt.Rows.Add(2, "banana", DBNull.Value)
        dt.Rows.Add(3, "apple", DBNull.Value)
        dt.Rows.Add(4, "date", "d")
        dt.DefaultView.RowFilter = s
        ' Row 2 matches the first group (banana with a NULL note), and row 4 matches id = '4'
        ' through DataView's conversion to Long. Row 1 fails because its note is x, and row 3
        ' fails because apple has no "an".
        Assert.Equal("2,4", String.Join(",", dt.DefaultView.Cast(Of DataRowView).Select(Function(r) r("id"))))
    End Sub
End Class
