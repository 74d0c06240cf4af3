Imports System.Reflection

''' <summary>
''' データベースを開く・コピーして開く・名前を付けて保存・新規作成と、テーブル一覧（Form_Tables）での
''' テーブルとビューの操作、SQLの表示、最近使ったファイル。
''' </summary>
Public Class OpenDatabaseTests
    ''' <summary>
    ''' Each test instance gets its own temporary folder, so files with the same name never collide
    ''' between tests.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Shared ReadOnly Property Tables As Form_Tables
        Get
            Return Global.WelriTec.My.MyProject.Forms.Form_Tables
        End Get
    End Property

    'テーブルitemsとorders、ビューvを持つデータベースを一時フォルダに作る
    Private Function MakeDB(ByVal name As String) As String
        ' items gets two rows (1 apple, 2 pear) and orders one row (10, 1), and the tests below
        ' rely on these values.
        Dim f As String = Path.Combine(Folder, name)
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(f, "CREATE TABLE [items] ([id] INTEGER PRIMARY KEY, [name] TEXT); INSERT INTO items VALUES(1,'apple'),(2,'pear');" &
                                                                        "CREATE TABLE [orders] ([oid] INTEGER, [item_id] INTEGER); INSERT INTO orders VALUES(10,1); CREATE VIEW [v] AS SELECT name FROM items;", True))
        Return f
    End Function

    ''' <summary>
    ''' Answers for yes/no questions.
    ''' </summary>
    Private Shared ReadOnly Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes
    Private Shared ReadOnly No As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.No

    'InputBoxに文字を入れてOK
    Private Shared Function Input(ByVal s As String) As Action(Of Form)
        Return Sub(f)
                   ' The InputBox's first TextBox is taken as its entry box.
                   f.Controls.OfType(Of TextBox).First.Text = s
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    'Form_Fieldsに行（名前、型、文字数、重複、NULL、初期値、主キー、インデックス、コメント）を入れてOK。
    '名前はユーザーのように新しい行に入力する（Monoの表はそこでRowsAddedを起こさない）
    Private Shared Function FieldRows(ByVal ParamArray rows As Object()()) As Action(Of Form)
        ' Each row array holds nine values in the order listed above; index 0 is typed in, and
        ' indexes 1 to 8 are set as cell values.
        Return Sub(f)
                   Dim ff As Form_Fields = f, g As DataGridView = ff.DataGridView1
                   For Each r As Object() In rows
                       ' Typing into the new row commits a real row and moves the new row down, so
                       ' the row just added is at NewRowIndex - 1.
                       g.CurrentCell = g.Rows(g.NewRowIndex).Cells(0)
                       g.BeginEdit(True)
                       g.EditingControl.Text = r(0)
                       g.NotifyCurrentCellDirty(True)
                       g.EndEdit()
                       For i As Integer = 1 To 8
                           g.Rows(g.NewRowIndex - 1).Cells(i).Value = r(i)
                       Next
                   Next
                   Unselect(g)
                   ff.Button1.PerformClick()
               End Sub
    End Function

    '表の選択をすべて外す（Monoではクリックで選択のないままSelectionChangedが起きる）
    Private Shared Sub Unselect(ByVal g As DataGridView)
        g.ClearSelection()
        ' Selecting and then deselecting row 0 raises SelectionChanged with nothing left selected;
        ' the grid needs at least one row for this.
        g.Rows(0).Selected = True
        g.Rows(0).Selected = False
    End Sub

    'Form_Tablesでそのファイルのタブを選ぶ（閉じる）
    Private Shared Sub SelectDB(ByVal file As String)
        ' FindIndex gives -1 when the file has no tab.
        Tables.TabControl1.SelectedIndex = Tables.TabControl1.TabPages.Cast(Of TabPageEX).ToList.FindIndex(Function(t) t.SQLiteFileName = file)
    End Sub
    Private Shared Sub CloseDB(ByVal file As String)
        SelectDB(file)
        ' Button1 closes the selected tab.
        Tables.Button1.PerformClick()
    End Sub

    Private Shared Function ListItems(ByVal lv As ListView) As String
        ' Item texts are joined by commas in list order, for example "items,orders".
        Return String.Join(",", lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Function

    Private Shared Sub SelectItem(ByVal lv As ListView, ByVal text As String)
        For Each i As ListViewItem In lv.Items
            ' Every other item is deselected, so passing "" deselects all items when no item has
            ' empty text.
            i.Selected = (i.Text = text)
        Next
    End Sub

    'メニュー・ドロップで開き、データベースメニューと絞り込み、開いているファイルは再読み込み、F5、閉じる
    <Fact>
    Public Sub OpenFilterReloadAndClose()
        Dim a As String = MakeDB("a.db"), b As String = MakeDB("b.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   Answer(Sub() Main.Menu_OpenFile.PerformClick(), Pick(a))
                   ' OnDragDrop is protected, so reflection invokes it on the main form with a
                   ' FileDrop payload naming b, as a drop from the shell would.
                   Dim drop As MethodInfo = GetType(Form).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance)
                   drop.Invoke(Main, {New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {b}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
                   ' Each Menu_DB entry carries its file path in Tag, and its submenu lists the
                   ' tables but not the view v.
                   Dim mi As ToolStripMenuItem = Main.Menu_DB.DropDownItems.Cast(Of ToolStripMenuItem).Single(Function(m) a.Equals(m.Tag))
                   Assert.Equal("items,orders", String.Join(",", mi.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text)))
                   ' The dropped file, opened last, becomes the selected one.
                   Assert.Equal(b, Main.SelectedDB)
                   Main.TabControl1.SelectedIndex = Main.OpenDBList.IndexOf(a)
                   ' Within a database tab, control 0 is the list and control 2 is the search box.
                   Dim lv As ListView = Main.TabControl1.SelectedTab.Controls(0)
                   Dim sb As SeachBox = Main.TabControl1.SelectedTab.Controls(2)
                   ' "ORD" still finds orders, so the filter ignores case.
                   sb.TextBox2.Text = "ORD"
                   Assert.Equal("orders", ListItems(lv))
                   sb.TextBox2.Text = ""
                   ' Opening a file that is already open asks a question; with Yes the file stays
                   ' listed only once.
                   Answer(Sub() Main.Menu_OpenFile.PerformClick(), Pick(a), Yes)
                   Assert.Single(Main.OpenDBList, a)
                   ' A table is added outside the program so that the reload has something new to
                   ' show.
                   Call New SQLiteOperation("", False).RunQuery(a, "CREATE TABLE [added] (x);", False)
                   Answer(Sub() Main.Menu_ReLoad.PerformClick(), Yes)
                   ' The reloaded list includes the new table, in name order.
                   Assert.Equal("added,items,orders", ListItems(Main.TabControl1.SelectedTab.Controls(0)))
                   '絞り込み欄にフォーカスのある最後のタブを閉じる（Monoではフォーカスのあるページを外すと失敗していた）
                   CType(Main.TabControl1.SelectedTab.Controls(2), SeachBox).TextBox2.Focus()
                   CloseDB(a)
                   CloseDB(b)
                   Assert.DoesNotContain(a, Main.OpenDBList)
                   Assert.DoesNotContain(b, Main.OpenDBList)
               End Sub)
    End Sub

    '開いているコピー先へもう一度コピーすると、コピー元ではなくコピー先のタブを閉じて開き直す
    <Fact>
    Public Sub CopyOpenOverOpenCopyKeepsSource()
        Dim a As String = MakeDB("a.db"), c As String = Path.Combine(Folder, "c.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   ' The first copy picks a as the source and c as the destination, after which c
                   ' is open too.
                   Answer(Sub() Main.ToolStripMenuItem9.PerformClick(), Pick(a), Pick(c))
                   ' A table added to a after the first copy shows whether c is refreshed from it.
                   Call New SQLiteOperation("", False).RunQuery(a, "CREATE TABLE [later] (x);", False)
                   ' Copying onto the open c again brings two more questions, answered OK and then
                   ' Yes.
                   Answer(Sub() Main.ToolStripMenuItem9.PerformClick(), Pick(a), Pick(c), OK, Yes)
                   Assert.Single(Main.OpenDBList, a)
                   Assert.Single(Main.OpenDBList, c)
                   ' The selected list shows later, so c was reopened from the new copy while a
                   ' stayed open.
                   Assert.Contains("later", Tables.SelectedListView.TableList)
                   CloseDB(a)
                   CloseDB(c)
               End Sub)
    End Sub

    '名前を付けて保存：コピーにグリッドの未保存の変更を入れ、元のファイルは閉じてコピーを開く
    <Fact>
    Public Sub SaveAsCopiesWithPendingChanges()
        Dim a As String = MakeDB("a.db"), s As String = Path.Combine(Folder, "s.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   ' The first submenu item of a's entry opens its first table, items, in a grid.
                   Main.Menu_DB.DropDownItems.Cast(Of ToolStripMenuItem).Single(Function(m) a.Equals(m.Tag)).DropDownItems(0).PerformClick()
                   Dim dgv As DataGridViewEx = Main.SelectedForm_DataGridView.SelectedDGV
                   dgv.CurrentCell = dgv.Rows(0).Cells(1)
                   dgv.BeginEdit(True)
                   ' The cell is edited but not saved, so the change stays pending in the grid.
                   dgv.Rows(0).Cells(1).Value = "apricot"
                   dgv.EndEdit()
                   ' a's tab is selected so that Save As acts on it.
                   SelectDB(a)
                   ' The steps are the destination s, No to the question that follows, and the
                   ' closing message.
                   Answer(Sub() Main.Menu_SaveAs.PerformClick(), Pick(s), No, OK)
                   Assert.Equal(s, Main.SelectedDB)
                   Assert.DoesNotContain(a, Main.OpenDBList)
                   CloseDB(s)
               End Sub)
        ' The copy carries the edit, while the original keeps apple.
        Assert.Equal("apricot;pear", Rows(s, "SELECT name FROM items"))
        Assert.Equal("apple;pear", Rows(a, "SELECT name FROM items"))
    End Sub

    '新規作成：テーブル名、フィールド（主キー、文字数・NOT NULL・初期値・重複なし）、保存先の順に聞いて作る
    <Fact>
    Public Sub NewDatabaseWithFirstTable()
        Dim n As String = Path.Combine(Folder, "n.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' The first step names the table; the second fills two field rows: id as the
                   ' primary key, and name as TEXT with 20 characters, NG for duplicates and NULL,
                   ' and default x.
                   Answer(Sub() Main.Menu_NewDB.PerformClick(), Input("first"),
                          FieldRows({"id", "INTEGER", Nothing, "OK", "OK", Nothing, True, False, ""}, {"name", "TEXT", 20, "NG", "NG", "x", False, False, ""}), Pick(n))
                   Assert.Equal(n, Main.SelectedDB)
                   CloseDB(n)
               End Sub)
        ' The length 20 turns TEXT into VARCHAR(20), the two NG flags become NOT NULL and UNIQUE,
        ' and the primary key goes into a separate clause; lines are joined with CR LF.
        Assert.Equal("CREATE TABLE [first] ([id] INTEGER," & vbCrLf & "[name] VARCHAR(20) NOT NULL DEFAULT 'x' UNIQUE," & vbCrLf & "PRIMARY KEY(id)" & vbCrLf & ")", Rows(n, "SELECT sql FROM sqlite_master WHERE type = 'table'"))
    End Sub

    '文字コードにUTF-16を選んだ後に新規作成したデータベースはUTF-16で作られる
    <Fact>
    Public Sub NewDatabaseTakesChosenEncoding()
        Dim n As String = Path.Combine(Folder, "u.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' Index 2 of the encoding list gives UTF-16; the Finally below sets it back to
                   ' 0 so later tests start from the first entry.
                   SetOption(Sub(o) o.ComboBox3.SelectedIndex = 2)
                   Try
                       Answer(Sub() Main.Menu_NewDB.PerformClick(), Input("first"), FieldRows({"id", "INTEGER", Nothing, "OK", "OK", Nothing, True, False, ""}), Pick(n))
                       CloseDB(n)
                   Finally
                       SetOption(Sub(o) o.ComboBox3.SelectedIndex = 0)
                   End Try
               End Sub)
        Assert.Equal("UTF-16le", Rows(n, "PRAGMA encoding"))
    End Sub

    'ジャーナルモードをWALからDELETEに戻すと、WALで作ったファイルもプログラムで開いた後はDELETEになる
    <Fact>
    Public Sub JournalModeBackToDelete()
        Dim a As String = Path.Combine(Folder, "a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' Index 1 of the journal mode list is WAL; it is set back to 0 straight after,
                   ' so only the file's creation uses WAL.
                   SetOption(Sub(o) o.ComboBox6.SelectedIndex = 1)
                   Try
                       MakeDB("a.db")
                   Finally
                       SetOption(Sub(o) o.ComboBox6.SelectedIndex = 0)
                   End Try
                   ' Opening the file through the program with DELETE chosen is what switches it
                   ' back.
                   OpenDB(a, "", False, "")
                   CloseDB(a)
               End Sub)
        '読むだけの接続（ジャーナルモードを指定しない）で確かめる
        Using c As New System.Data.SQLite.SQLiteConnection("Data Source=" & a)
            c.Open()
            ' A plain connection reads the mode stored in the file.
            Assert.Equal("delete", New System.Data.SQLite.SQLiteCommand("PRAGMA journal_mode", c).ExecuteScalar())
        End Using
    End Sub

    '2つ目のデータベースで：インデックス付きの新しいテーブル、名前の変更、コピー（名前を括らずに作った、TABLE の中にもある名前のテーブル）、削除、インデックスの再作成
    <Fact>
    Public Sub TableCreateRenameCopyDelete()
        Dim a As String = MakeDB("a.db"), b As String = MakeDB("b.db")
        ' b gets an extra table, AB, so that its list differs from a's.
        Call New SQLiteOperation("", False).RunQuery(b, "CREATE TABLE AB(x INTEGER);", True)
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   ' b, opened last, is the selected tab, so every table action below works on b.
                   OpenDB(b, "", False, "")
                   ' Field k is not a primary key but is indexed, which gives the index checked at
                   ' the end.
                   Answer(Sub() Tables.ToolMenu_NEWTable.PerformClick(), Input("t"), FieldRows({"k", "INTEGER", Nothing, "OK", "OK", Nothing, False, True, ""}), OK)
                   SelectItem(Tables.SelectedListView, "t")
                   Answer(Sub() Tables.ToolMenu_TBNameEdit.PerformClick(), Input("t2"), OK)
                   Assert.Equal("AB,items,orders,t2", ListItems(Main.TabControl1.SelectedTab.Controls(0)))
                   SelectItem(Tables.SelectedListView, "AB")
                   Answer(Sub() Tables.ConTextMenu_CopyTable.PerformClick())
                   ' The copy is named with のコピー(1) and added at the end of the list.
                   Assert.Equal("AB,items,orders,t2,ABのコピー(1)", ListItems(Tables.SelectedListView))
                   SelectItem(Tables.SelectedListView, "ABのコピー(1)")
                   Answer(Sub() Tables.ToolMenu_DeleteTable.PerformClick(), OK)
                   SelectItem(Tables.SelectedListView, "items")
                   Answer(Sub() Tables.ToolStripButton_REINDEX.PerformClick(), OK)
                   CloseDB(a)
                   CloseDB(b)
               End Sub)
        ' The index keeps the name Index_t_0, made for t, after the table became t2; names
        ' starting with sqlite are left out, and the deleted copy is gone.
        Assert.Equal("index,Index_t_0;table,AB;table,items;table,orders;table,t2", Rows(b, "SELECT type, name FROM sqlite_master WHERE type <> 'view' AND name NOT LIKE 'sqlite%' ORDER BY 1,2"))
        ' a is untouched by all of this.
        Assert.Equal("items,orders", Rows(a, "SELECT group_concat(name) FROM sqlite_master WHERE type = 'table'"))
    End Sub

    'ビューの作成（2つのテーブルを結ぶ）、名前の変更、テーブルとしてコピー
    <Fact>
    Public Sub ViewCreateRenameCopyAsTable()
        Dim a As String = MakeDB("a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   ' In view mode the list shows views, and the new-table button opens the view
                   ' designer without blocking, so the designer is driven directly rather than
                   ' through Answer.
                   Main.ChangeView(Form_Main.ViewType.View)
                   Try
                       Tables.ToolMenu_NEWTable.PerformClick()
                       Dim cv As Form_CreateView = Global.WelriTec.My.MyProject.Forms.Form_CreateView
                       cv.ComboBox1.Text = "items,orders"
                       Dim dbl As MethodInfo = GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                       For Each f As String() In {New String() {"items", "name"}, New String() {"orders", "oid"}}
                           SelectItem(cv.ListView2, f(0))
                           SelectItem(cv.ListView3, f(1))
                           ' Invoking the protected OnDoubleClick on ListView3 adds the field
                           ' chosen in ListView2 and ListView3 to the view.
                           dbl.Invoke(cv.ListView3, {EventArgs.Empty})
                       Next
                       ' The join condition pairs items.id with orders.item_id, and Button2 adds
                       ' it.
                       cv.ComboBox2.SelectedItem = "[items].[id]"
                       cv.ComboBox3.SelectedItem = "[orders].[item_id]"
                       cv.Button2.PerformClick()
                       cv.TextBox1.Text = "vj"
                       ' Button4 creates the view after a main table is chosen; items is picked,
                       ' and then the message is confirmed.
                       Answer(Sub() cv.Button4.PerformClick(), Sub(f)
                                                                    SelectItem(CType(f, Dialog_SelectMainTable).ListView1, "items")
                                                                    f.DialogResult = DialogResult.OK
                                                                End Sub, OK)
                       SelectItem(Tables.SelectedListView, "v")
                       Answer(Sub() Tables.ToolMenu_TBNameEdit.PerformClick(), Input("v2"), OK)
                       '開いているデータベースがこれだけなら、閉じて開き直すとテーブル一覧に戻る
                       Main.ChangeView(Form_Main.ViewType.View)
                       SelectItem(Tables.SelectedListView, "vj")
                       Tables.ConTextMenu_CopyTable.PerformClick()
                       ' The copy of the view is a table, listed after items and orders.
                       Assert.Equal("items,orders,vjのコピー(1)", ListItems(Tables.SelectedListView))
                   Finally
                       ' View mode is left even on failure, so later tests start in the table
                       ' list.
                       Main.ChangeView(Form_Main.ViewType.Table)
                   End Try
                   CloseDB(a)
               End Sub)
        ' pear has no order, so its oid is empty; the copy holds the same rows as the view.
        Assert.Equal("apple,10;pear,", Rows(a, "SELECT * FROM vj"))
        Assert.Equal("apple,10;pear,", Rows(a, "SELECT * FROM [vjのコピー(1)]"))
        ' Sorting inside the subquery lists the view names alphabetically: v2, then vj.
        Assert.Equal("v2,vj", Rows(a, "SELECT group_concat(name) FROM (SELECT name FROM sqlite_master WHERE type = 'view' ORDER BY name)"))
    End Sub

    'ビューの名前の変更：既にある名前には変えられず、ビューは残る。SELECTの同じ行に列の別名（AS）があっても、同じ行と列を返す
    <Fact>
    Public Sub ViewWithAliasRenamed()
        Dim a As String = MakeDB("a.db")
        Call New SQLiteOperation("", False).RunQuery(a, "CREATE VIEW va AS SELECT name AS n FROM items;", True)
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   Main.ChangeView(Form_Main.ViewType.View)
                   SelectItem(Tables.SelectedListView, "va")
                   ' Renaming to items, which is a table's name, is refused; the message is
                   ' confirmed and a second OK follows.
                   Answer(Sub() Tables.ToolMenu_TBNameEdit.PerformClick(), Input("items"), OK, OK)
                   Answer(Sub() Tables.ToolMenu_TBNameEdit.PerformClick(), Input("vb"), OK)
                   Main.ChangeView(Form_Main.ViewType.Table)
                   CloseDB(a)
               End Sub)
        ' vb still returns column n with both rows.
        Assert.Equal("apple;pear", Rows(a, "SELECT n FROM vb"))
    End Sub

    'フィールドの編集：外部キーをDialog_SelectedTableAndColumnで選ぶ（テーブルは作り直され、データは残る）
    <Fact>
    Public Sub FieldEditSetsForeignKey()
        Dim a As String = MakeDB("a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   SelectItem(Tables.SelectedListView, "orders")
                   Answer(Sub() Tables.ToolMenu_FieldEdit.PerformClick(),
                          Sub(f)
                              Dim fe As Form_FieldEdit = f
                              Unselect(fe.DataGridView1)
                              ' Row 1 is item_id; Button6 opens the dialog that the next step
                              ' answers, and Button1 then applies the change.
                              fe.DataGridView1.CurrentCell = fe.DataGridView1.Rows(1).Cells(0)
                              fe.Button6.PerformClick()
                              fe.Button1.PerformClick()
                          End Sub,
                          Sub(f)
                              Dim d As Dialog_SelectedTableAndColumn = f
                              ' The first child of the items node is its first column, id.
                              d.TreeView1.SelectedNode = d.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(t) t.Text = "items").Nodes(0)
                              d.ComboBox2.SelectedItem = "CASCADE"
                              d.OK_Button.PerformClick()
                          End Sub, OK)
                   CloseDB(a)
               End Sub)
        Assert.Equal("CREATE TABLE [orders] (" & vbCrLf & "[oid] INTEGER," & vbCrLf & "[item_id] INTEGER REFERENCES [items]([id]) ON DELETE CASCADE" & vbCrLf & ")",
                     Rows(a, "SELECT sql FROM sqlite_master WHERE name = 'orders'"))
        ' The existing order row survives the rebuild.
        Assert.Equal("10,1", Rows(a, "SELECT * FROM orders"))
    End Sub

    'トリガーの作成（Dialog_MakeTrigger）と、一覧の詳細表示（閉じる時にsystemファイルへ）
    <Fact>
    Public Sub TriggerAndDetailsView()
        Dim a As String = MakeDB("a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   Answer(Sub() Main.ToolStripButton3.PerformClick(),
                          Sub(f)
                              Dim d As Dialog_MakeTrigger = f
                              d.TextBox2.Text = "trg"
                              d.ComboBox1.SelectedItem = "items"
                              d.ComboBox3.SelectedItem = "DELETE"
                              ' In the trigger body, old.id refers to the deleted items row.
                              d.TextBox1.Text = "DELETE FROM orders WHERE item_id = old.id"
                              d.OK_Button.PerformClick()
                          End Sub, OK)
                   ' The list switches to the details view, and the choice is written when the
                   ' file is closed.
                   Tables.ToolMenu_Details.PerformClick()
                   CloseDB(a)
               End Sub)
        Call New SQLiteOperation("", False).RunQuery(a, "DELETE FROM items WHERE id = 1;", False)
        ' Deleting item 1 outside the program fires the trigger, which removes order 10.
        Assert.Equal("0", Rows(a, "SELECT count(*) FROM orders"))
        ' The system file stores the view type for each file path; the details view is stored as
        ' 1.
        Assert.Equal("1", Rows(SystemFile, "SELECT ViewType FROM FilesSetting WHERE FileName = '" & a & "'"))
    End Sub

    'パスワードの設定：DebianのSQLiteに暗号化がなく（sqlite3_rekeyがない）、設定できずにファイルはそのまま
    <Fact>
    Public Sub PasswordCannotBeSetHere()
        Dim a As String = MakeDB("a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   Answer(Sub() Tables.ToolBtn_Encrypt.PerformClick(),
                          Sub(f)
                              Dim ip As InputPassword = f
                              ip.TextBox1.Text = "pw"
                              ip.TextBox2.Text = "pw"
                              ip.OK_Button.PerformClick()
                          End Sub, OK)
                   ' The tab keeps an empty password.
                   Assert.Equal("", CType(Tables.TabControl1.SelectedTab, TabPageEX).Password)
                   CloseDB(a)
               End Sub)
        ' The file still opens without a key and holds its data.
        Assert.Equal("apple;pear", Rows(a, "SELECT name FROM items"))
    End Sub

    'SQLの表示：テーブルのCREATE文（何も選んでいなければ何もしない）と、グリッドの未保存の変更
    <Fact>
    Public Sub ShowSqlOfTableAndPendingChanges()
        Dim a As String = MakeDB("a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   ' The viewer read below is the one opened by the second click.
                   SelectItem(Tables.SelectedListView, "")
                   Tables.ToolStripMenuItem1.PerformClick()
                   SelectItem(Tables.SelectedListView, "orders")
                   Tables.ToolStripMenuItem1.PerformClick()
                   Dim v As Form_SQLViewer = Application.OpenForms.OfType(Of Form_SQLViewer).Last
                   ' The CREATE text is shown exactly as MakeDB wrote it.
                   Assert.Equal("CREATE TABLE [orders] ([oid] INTEGER, [item_id] INTEGER);", v.TextBox1.Text)
                   v.Close()
                   Main.Menu_DB.DropDownItems.Cast(Of ToolStripMenuItem).Single(Function(m) a.Equals(m.Tag)).DropDownItems(0).PerformClick()
                   Dim dgv As DataGridViewEx = Main.SelectedForm_DataGridView.SelectedDGV
                   ' Row 1 is pear; editing it without saving leaves an UPDATE pending.
                   dgv.CurrentCell = dgv.Rows(1).Cells(1)
                   dgv.BeginEdit(True)
                   dgv.Rows(1).Cells(1).Value = "peach"
                   dgv.EndEdit()
                   Main.Menu_ShowSQL.PerformClick()
                   v = Application.OpenForms.OfType(Of Form_SQLViewer).Last
                   ' The pending UPDATE sets every column, with the values quoted as text.
                   Assert.Contains("UPDATE [items] SET [id] = '2',[name] = 'peach'", v.TextBox1.Text)
                   v.Close()
                   ' Closing with a pending change asks a question, and No is the only answer
                   ' given.
                   Answer(Sub() CloseDB(a), No)
               End Sub)
    End Sub

    '最近使ったファイル：開くとRecentフォルダーにショートカットができ、メニューから開き直せる
    <Fact>
    Public Sub RecentFileReopens()
        Dim a As String = MakeDB("a.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' The third argument, True, records the file among the recent files.
                   OpenDB(a, "", True, "")
                   CloseDB(a)
                   ' The shortcut name starts with a.db and ends in .lnk, and GetRealPath must
                   ' resolve it back to a.
                   Assert.Contains(Directory.GetFiles(RecentFolder(), "a.db*.lnk"), Function(l) GetRealPath(l) = a)
                   ' The recent menu is rebuilt from the shortcuts before it is shown.
                   GetUsedRecentlyFiles()
                   Main.Menu_UsedRecently.ShowDropDown()
                   Dim item As ToolStripItem = Main.Menu_UsedRecently.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = a)
                   Main.Menu_UsedRecently.HideDropDown()
                   ' Clicking the entry titled with the full path opens the file again.
                   item.PerformClick()
                   Assert.Equal(a, Main.SelectedDB)
                   CloseDB(a)
               End Sub)
    End Sub
End Class
