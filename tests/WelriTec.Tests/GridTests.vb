Imports System.Reflection

''' <summary>
''' テーブルのグリッド（Form_DataGridView、DataGridViewEx）と検索・置換（Form_Search）。グリッドは
''' Module_Tables.OpenTables が作るとおりに開く
''' </summary>
Public Class GridTests
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' Four items are seeded, with banana's note NULL, plus view v of the rows priced above 1 (ids
    ''' 1, 3, 4). Most RowCount checks below count the new-row line as well, e.g. 5 for four rows.
    ''' </summary>
    Private Function MakeDB() As String
        Dim f As String = Path.Combine(Folder, "g.db")
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(f, "CREATE TABLE items(id INTEGER PRIMARY KEY, name TEXT, price REAL, note TEXT); INSERT INTO items VALUES(1,'apple',1.5,'red'),(2,'banana',0.5,NULL),(3,'cherry',3,'c'),(4,'date',2,'d'); CREATE VIEW v AS SELECT id, name FROM items WHERE price > 1;", True))
        Return f
    End Function

    'データベースを開き、テーブル一覧のテーブルをグリッドで開く
    Private Shared Function OpenGrid(ByVal db As String, ByVal Table As String) As Form_DataGridView
        ' Must be called inside UI.Run. The grid form is read from the selected tab only after
        ' OpenTables has run and Pump has been called.
        UI.StartProgram()
        OpenDB(db, "", False, "")
        Dim te As TabPageEX = Global.WelriTec.My.MyProject.Forms.Form_Tables.TabControl1.SelectedTab
        Module_Tables.OpenTables(te, Table)
        UI.Pump()
        Return te.SelectedForm_DataGridView
    End Function

    'セルを編集する（グリッドの編集の流れで）
    Private Shared Sub SetCell(ByVal g As DataGridViewEx, ByVal r As Integer, ByVal c As Integer, ByVal v As Object)
        ' BeginEdit/EndEdit make the change go through the grid's edit flow, not a raw assignment
        ' of the value.
        g.CurrentCell = g.Rows(r).Cells(c)
        g.BeginEdit(False)
        g.CurrentCell.Value = v
        g.EndEdit()
    End Sub

    'セルの編集欄に打ち込み、キー（Enter、Tab）で終える（画面は出ない）
    Private Shared Sub TypeIn(ByVal g As DataGridViewEx, ByVal r As Integer, ByVal c As Integer, ByVal v As String, ByVal k As Keys)
        g.CurrentCell = g.Rows(r).Cells(c)
        g.BeginEdit(False)
        ' The text goes into the editing control, not the cell, so the value is taken as typed
        ' input.
        g.EditingControl.Text = v
        ' ProcessDialogKey is protected, so reflection sends Enter or Tab as the grid would get
        ' them. Answer is given no dialog handlers.
        Answer(Sub() GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {k}))
    End Sub

    'グリッドでキーを押す
    Private Shared Sub Press(ByVal g As DataGridViewEx, ByVal k As Keys)
        ' Raises the protected key events by reflection, down first, then up.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New KeyEventArgs(k)})
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New KeyEventArgs(k)})
    End Sub

    'グリッドのセル（行-1は列見出し）でマウスの右ボタンを押す・離す（m：OnMouseDown、OnMouseUp）
    Private Shared Sub RightMouse(ByVal g As DataGridViewEx, ByVal m As String, ByVal c As Integer, ByVal r As Integer)
        ' The pointer lands 5 pixels inside the cell's display rectangle; with r = -1 that
        ' rectangle is the column header.
        Dim at As Drawing.Rectangle = g.GetCellDisplayRectangle(c, r, False)
        GetType(Control).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New MouseEventArgs(MouseButtons.Right, 1, at.X + 5, at.Y + 5, 0)})
    End Sub

    'セルを右クリックし、セルのメニューの「…と等しい」でその値のフィルタをかける
    Private Shared Sub FilterOnCell(ByVal f As Form_DataGridView, ByVal r As Integer, ByVal c As Integer)
        ' The current cell is set before the right press, so Menu_FilterON filters on this cell's
        ' value.
        f.dgv.CurrentCell = f.dgv.Rows(r).Cells(c)
        RightMouse(f.dgv, "OnMouseDown", c, r)
        f.Menu_FilterON.PerformClick()
    End Sub

    '閉じる（未保存の変更は捨てる）
    Private Shared Sub CloseGrid(ByVal f As Form_DataGridView)
        ' Unsaved changes on every open grid are marked clean so that Close raises no save prompt.
        For Each d As DataGridViewEx In f.OpenTableList
            d.Modified = False
        Next
        f.Close()
        UI.Pump()
    End Sub

    'セルの編集、Delで NULL、行の削除を、保存ボタン（タブが一つならこのテーブルの保存）で書く。ビューは同じ窓のタブに開く
    <Fact>
    Public Sub EditNullAndDeleteRowSavedWithSaveButtonThenView()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   SetCell(g, 0, 1, "apricot")
                   g.CurrentCell = g.Rows(1).Cells(2)
                   ' Delete on price of row 1 (banana) makes it NULL, so the final check reads
                   ' "2,banana,,".
                   Press(g, Keys.Delete)
                   g.ClearSelection()
                   ' Selecting row 2 (cherry, id 3) as a whole row makes the row-delete menu
                   ' remove it.
                   g.Rows(2).Selected = True
                   f.ContextMenu_DeleteRow.PerformClick()
                   Assert.True(Main.btn_Save.Enabled)
                   ' With one tab, btn_Save saves this table, and OK answers the dialog that
                   ' follows.
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   Assert.False(g.Modified)
                   ' The view opens as a second tab in the same window, and f.dgv then refers to
                   ' the view's grid.
                   Module_Tables.OpenTables(f.ParentTabEX, "v")
                   Assert.Equal(2, f.TabControl1.TabCount)
                   Assert.True(f.dgv.IsView)
                   ' v keeps rows priced above 1, and cherry was deleted, so only ids 1 and 4
                   ' remain.
                   Assert.Equal("1,4", String.Join(",", CType(f.dgv.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("id"))))
                   CloseGrid(f)
               End Sub)
        Assert.Equal("1,apricot,1.5,red;2,banana,,;4,date,2,d", Rows(db, "SELECT * FROM items"))
    End Sub
    '新規行に入力すると行が足され（主キーは続きの番号）、同じ行の次のセルもその行に入る。何も入力しない編集は行を書かない。保存ボタンで書く
    <Fact>
    Public Sub TypingIntoNewRowAddsRowSavedWithSaveButton()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' Going to a normal cell first and then to NewRowIndex leaves the current row
                   ' at 4, the new-row line after four rows.
                   g.CurrentCell = g.Rows(0).Cells(1)
                   g.CurrentCell = g.Rows(g.NewRowIndex).Cells(1)
                   Assert.Equal(4, g.CurrentCellAddress.Y)
                   g.BeginEdit(False)
                   g.EditingControl.Text = "fig"
                   g.EndEdit()
                   ' Row 4 is now the committed new row, and its price goes into that same row
                   ' instead of starting another.
                   SetCell(g, 4, 2, 2.5)
                   ' Six rows: the four originals, the new one and a fresh new-row line.
                   Assert.Equal(6, g.RowCount)
                   g.CurrentCell = g.Rows(g.NewRowIndex).Cells(1)
                   ' An edit on the new-row line that types nothing must not add a row or any SQL.
                   g.BeginEdit(False)
                   g.EndEdit()
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' The key continues from 4 to 5, and note is NULL.
        Assert.Equal("5,fig,2.5,", Rows(db, "SELECT * FROM items WHERE id > 4"))
    End Sub
    'Ctrl+C はクリップボードの変化を見る MyClipboardViewer を通ってコピーになり、新規行への貼り付けは行を足す。すべて保存で書く
    <Fact>
    Public Sub CopyAndPasteAppendsRowsSavedWithSaveAll()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   g.ClearSelection()
                   ' Selects columns 1 to 3 (name, price, note) of rows 0 and 1.
                   For r As Integer = 0 To 1
                       For c As Integer = 1 To 3
                           g.Rows(r).Cells(c).Selected = True
                       Next
                   Next
                   ' GetClipFlg is set before the clipboard changes. After Pump(40), the assert
                   ' expects it to have been cleared by the clipboard handling.
                   Main.GetClipFlg = True
                   Clipboard.SetDataObject(g.GetClipboardContent())
                   UI.Pump(40)
                   Assert.False(Main.GetClipFlg)
                   ' CopyString holds one string per copied row; the trailing tab on banana's line
                   ' stands for its NULL note.
                   Assert.Equal({"apple" & vbTab & "1.5" & vbTab & "red", "banana" & vbTab & "0.5" & vbTab}, CopyString)
                   g.CurrentCell = g.Rows(g.RowCount - 1).Cells(1)
                   g.Focus()
                   ' ToolStripMenuItem7 pastes at the last (new-row) line, so both copied rows are
                   ' appended.
                   f.ToolStripMenuItem7.PerformClick()
                   Answer(Sub() Main.ToolStripMenuItem19.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' The pasted rows get ids 5 and 6 and copy all three copied cells.
        Assert.Equal("1,apple,1.5,red;2,banana,0.5,;3,cherry,3,c;4,date,2,d;5,apple,1.5,red;6,banana,0.5,", Rows(db, "SELECT * FROM items"))
    End Sub
    '横の編集欄（Alt+Enterで改行）で書いたセルを保存ボタンで書く。編集の度に保存する設定なら、セルの編集がすぐファイルに入る
    <Fact>
    Public Sub SideBoxWithAltEnterThenSequentialSave()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   ' TextBox4 shows the current cell, note "red" of row 0. The caret goes after
                   ' "red" (position 3), Alt+Enter through Form_Main's ProcessDialogKey adds a
                   ' line break, and "wine" is inserted at the caret.
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(3)
                   f.TextBox4.Focus()
                   f.TextBox4.SelectionStart = 3
                   GetType(Form_Main).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Keys.Return Or Keys.Alt})
                   f.TextBox4.SelectedText = "wine"
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   ' SequentialSave is shared state, so it is reset in Finally to keep it from
                   ' leaking into later tests.
                   SequentialSave = True
                   Try
                       SetCell(f.dgv, 1, 1, "berry")
                   Finally
                       SequentialSave = False
                   End Try
                   ' UNION ALL returns note of id 1 first, then name of id 2, so the two values
                   ' join with ";"; the note must hold a CRLF line break.
                   Assert.Equal("red" & vbCrLf & "wine;berry", Rows(db, "SELECT note FROM items WHERE id = 1 UNION ALL SELECT name FROM items WHERE id = 2"))
                   CloseGrid(f)
               End Sub)
    End Sub

    'すべてのデータを削除して、グリッドの保存ボタンで書く
    <Fact>
    Public Sub DeleteAllRowsSavedWithGridButton()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   ' ToolStripMenuItem8 deletes all rows after an OK, leaving only the new-row
                   ' line.
                   Answer(Sub() f.ToolStripMenuItem8.PerformClick(), OK)
                   Assert.Equal(1, f.dgv.RowCount)
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("", Rows(db, "SELECT * FROM items"))
    End Sub
    '右クリックしたセルの値でのフィルタ、除外、一つ戻す、解除、フィルタの編集（引用符を含む値のまま）、SQLのWHEREでのフィルタ
    <Fact>
    Public Sub FiltersBySelectionEditorAndSql()
        Dim db As String = MakeDB()
        ' O'Neil (id 5, price 1) makes every filter handle a single quote.
        Call New SQLiteOperation("", False).RunQuery(db, "INSERT INTO items VALUES(5,'O''Neil',1,NULL)", True)
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   Dim shown As Func(Of String) = Function() String.Join(",", CType(g.DataSource, DataTable).DefaultView.Cast(Of DataRowView).Select(Function(r) r("id")))
                   g.CurrentCell = g.Rows(0).Cells(1)
                   ' The right press is on row 1 (banana), and NonSelectFilter excludes that
                   ' value, leaving 1,3,4,5.
                   RightMouse(g, "OnMouseDown", 1, 1)
                   f.Menu_NonSelectFilter.PerformClick()
                   Assert.Equal("1,3,4,5", shown())
                   ' After the exclusion, visible row 3 is id 5, so FilterON narrows the view to
                   ' O'Neil alone.
                   g.CurrentCell = g.Rows(3).Cells(1)
                   f.Menu_FilterON.PerformClick()
                   Assert.Equal("5", shown())
                   ' The filter editor is confirmed without changes, and the quoted value must
                   ' still parse and keep row 5.
                   Answer(Sub() f.Menu_FilterEdit.PerformClick(), Sub(d) CType(d, Dialog_FilterEdit).OK_Button.PerformClick())
                   Assert.Equal("5", shown())
                   ' UnDo removes only the last filter and brings back the exclusion result.
                   f.Menu_FilterUnDo.PerformClick()
                   Assert.Equal("1,3,4,5", shown())
                   f.Menu_FilterOFF.PerformClick()
                   Assert.Equal("1,2,3,4,5", shown())
                   ' The SQL WHERE filter replaces the view filter; price > 1 drops banana (0.5)
                   ' and O'Neil (1).
                   Answer(Sub() f.Menu_SQLFilter.PerformClick(), Sub(d)
                                                                    CType(d, Dialog_SQLFilter).TextBox1.Text = "price > 1"
                                                                    CType(d, Dialog_SQLFilter).OK_Button.PerformClick()
                                                                End Sub)
                   Assert.Equal("1,3,4", shown())
                   CloseGrid(f)
               End Sub)
    End Sub
    '見出しのクリックで並べ替え、列内検索（TextBox1）、LIMIT/OFFSETでのページ送り
    <Fact>
    Public Sub SortFindInColumnAndPaging()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' Range(0, RowCount - 1) leaves out the trailing new-row line.
                   Dim col As Func(Of Integer, String) = Function(c) String.Join(",", Enumerable.Range(0, g.RowCount - 1).Select(Function(r) g.Rows(r).Cells(c).Value))
                   ' A left click on the header of column 2 (price) through reflection; the first
                   ' call sorts ascending, the second descending.
                   Dim header As Action = Sub() GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(2, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                   header()
                   Assert.Equal("0.5,1.5,2,3", col(2))
                   header()
                   Assert.Equal("3,2,1.5,0.5", col(2))
                   g.CurrentCell = g.Rows(0).Cells(1)
                   ' Typing "ban" into TextBox1 moves the current cell in column 1 to the first
                   ' matching value.
                   f.TextBox1.Text = "ban"
                   Assert.Equal("banana", g.CurrentCell.Value)
                   CloseGrid(f)
                   ' Limit is shared state. With "2", each page holds two rows: OffsetUP with
                   ' offset 2 shows rows 3 and 4, and OffsetDown goes back to the first page.
                   ' Finally restores Limit and LimitOffset.
                   Limit = "2"
                   Try
                       f = OpenGrid(db, "items")
                       g = f.dgv
                       Main.Tool_OffsetValue.Text = "2"
                       Main.ToolBtn_OffsetUP.PerformClick()
                       Assert.Equal("cherry,date", col(1))
                       Main.ToolBtn_OffsetDown.PerformClick()
                       Assert.Equal("apple,banana", col(1))
                   Finally
                       Limit = "0"
                       LimitOffset = 0
                   End Try
                   CloseGrid(f)
               End Sub)
    End Sub
    'BLOB：バイナリビューア（16進、四つの文字コード、画像）、ファイルへの書き出し、ファイルからの読み込み
    <Fact>
    Public Sub BlobViewerOutAndIn()
        Dim bmp As String = Path.Combine(Folder, "a.bmp")
        ' The bytes of a real 2x2 bitmap file go into the BLOB, written as an x'..' hex literal
        ' once BitConverter's dashes are removed.
        Using b As New Drawing.Bitmap(2, 2)
            b.Save(bmp, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Dim db As String = Path.Combine(Folder, "b.db")
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE bin(id INTEGER PRIMARY KEY, data BLOB); INSERT INTO bin VALUES(1, x'" & BitConverter.ToString(File.ReadAllBytes(bmp)).Replace("-", "") & "');", True))
        Dim outFile As String = Path.Combine(Folder, "out.bin")
        Dim inFile As String = Path.Combine(Folder, "in.txt")
        File.WriteAllText(inFile, "Hello")
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "bin")
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(1)
                   ' OnCellDoubleClick is protected; double-clicking the BLOB cell opens
                   ' Form_BinaryViewer.
                   Answer(Sub() GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.dgv, {New DataGridViewCellEventArgs(1, 0)}),
                          Sub(d)
                              Dim v As Form_BinaryViewer = d
                              ' A BMP file starts with "BM", shown as hex 42 4D, and the image
                              ' preview must be visible.
                              Assert.StartsWith("42 4D", v.Label1.Text)
                              Assert.True(v.PictureBox1.Visible)
                              ' With each of these three encoding menu items, the text view must
                              ' still start with BM.
                              For Each m As ToolStripMenuItem In {v.ToolStripMenuItem2, v.ToolStripMenuItem3, v.ToolStripMenuItem5}
                                  m.PerformClick()
                                  Assert.StartsWith("BM", v.Label2.Text)
                              Next
                              v.ToolStripMenuItem8.PerformClick()
                          End Sub)
                   ' BLOBOUT writes the cell's bytes to the picked file, which must equal the
                   ' source bitmap byte for byte.
                   Answer(Sub() f.ContextMenu_BLOBOUT.PerformClick(), Pick(outFile))
                   Assert.Equal(File.ReadAllBytes(bmp), File.ReadAllBytes(outFile))
                   ' CloseGrid throws away unsaved edits, yet the final check reads "Hello", so
                   ' BLOBIN's change must already be in the database file.
                   Answer(Sub() f.ContextMenu_BLOBIN.PerformClick(), Pick(inFile))
                   CloseGrid(f)
               End Sub)
        Assert.Equal("Hello", Rows(db, "SELECT CAST(data AS TEXT) FROM bin"))
    End Sub
    'SQL入力欄：F1でテーブル名、F2でフィールドの一覧、実行と履歴、.sqlの保存と読込
    <Fact>
    Public Sub SqlPaneWithIntelliSenseHistoryAndFiles()
        Dim db As String = MakeDB()
        Dim sql As String = Path.Combine(Folder, "q.sql")
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Main.Menu_ShowSQLWindow.PerformClick()
                   Assert.True(f.Panel2.Visible)
                   Dim keyUp As Action(Of Keys) = Sub(k) GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TextBox2, {New KeyEventArgs(k)})
                   f.TextBox2.Text = "SELECT * FROM"
                   f.TextBox2.SelectionStart = f.TextBox2.TextLength
                   ' F1 with the caret at the end inserts the current table name in brackets.
                   keyUp(Keys.F1)
                   Assert.Equal("SELECT * FROM [items]", f.TextBox2.Text)
                   f.TextBox2.AppendText(" WHERE ")
                   ' UseIntelliSense is shared, so it is on only around F2 and reset in Finally.
                   UseIntelliSense = True
                   Try
                       keyUp(Keys.F2)
                   Finally
                       UseIntelliSense = False
                   End Try
                   ' Opacity 1.0 shows the field list was displayed; setting it back to 0 hides it
                   ' for the rest of the test.
                   Assert.Equal(1.0, Global.WelriTec.My.MyProject.Forms.Form_IntelliSense.Opacity)
                   Assert.Contains("price", Global.WelriTec.My.MyProject.Forms.Form_IntelliSense.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   Global.WelriTec.My.MyProject.Forms.Form_IntelliSense.Opacity = 0
                   f.TextBox2.AppendText("price > 1")
                   f.ToolStripButton1.PerformClick()
                   ' Three matching rows plus the new-row line.
                   Assert.Equal(4, f.dgv.RowCount)
                   ' The executed query must appear in the history exactly once.
                   Assert.Single(f.ListBox1.Items.Cast(Of String).Where(Function(q) q = "SELECT * FROM [items] WHERE price > 1"))
                   ' ToolStripButton2 saves the text to q.sql with an OK, and after
                   ' ToolStripButton4, ToolStripButton3 loads the same file back.
                   Answer(Sub() f.ToolStripButton2.PerformClick(), Pick(sql), OK)
                   f.ToolStripButton4.PerformClick()
                   Answer(Sub() f.ToolStripButton3.PerformClick(), Pick(sql))
                   Assert.Equal("SELECT * FROM [items] WHERE price > 1", f.TextBox2.Text)
                   f.TextBox2.Text = ""
                   ' History item 1 holds the query, and ToolStripMenuItem11 puts it back into the
                   ' empty box.
                   f.ListBox1.SelectedIndex = 1
                   f.ToolStripMenuItem11.PerformClick()
                   Assert.Equal("SELECT * FROM [items] WHERE price > 1", f.TextBox2.Text)
                   CloseGrid(f)
               End Sub)
    End Sub
    'グリッドをCSV・タブ区切り（見えている列と行）、XML（スキーマは読込が探す .xsd）に書き出す
    <Fact>
    Public Sub GridToCsvTsvAndXml()
        Dim db As String = MakeDB()
        Dim csv As String = Path.Combine(Folder, "items.csv")
        Dim tsv As String = Path.Combine(Folder, "items.txt")
        Dim xml As String = Path.Combine(Folder, "items.xml")
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   ' Hidden columns are left out of the CSV and TSV output, so note must not
                   ' appear.
                   f.dgv.Columns("note").Visible = False
                   Answer(Sub() Main.Menu_WriteCSVcmma.PerformClick(), Pick(csv), OK)
                   Answer(Sub() Main.Menu_WriteCSVtab.PerformClick(), Pick(tsv), OK)
                   Answer(Sub() f.ToolStripMenuItem24.PerformClick(), Pick(xml))
                   CloseGrid(f)
               End Sub)
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' Every field is quoted, and the file is read back with code page 932 (Shift_JIS).
        Assert.Equal({"""id"",""name"",""price""", """1"",""apple"",""1.5""", """2"",""banana"",""0.5""", """3"",""cherry"",""3""", """4"",""date"",""2"""}, File.ReadAllLines(csv, sjis))
        Assert.Equal("""4""" & vbTab & """date""" & vbTab & """2""", File.ReadAllLines(tsv, sjis)(4))
        Dim ds As New DataSet
        ds.ReadXmlSchema(Path.ChangeExtension(xml, ".xsd"))
        ds.ReadXml(xml)
        ' The schema written next to the XML makes price come back as Double.
        Assert.Equal(GetType(Double), ds.Tables(0).Columns("price").DataType)
        Assert.Equal("4,date,2", String.Join(",", ds.Tables(0).Rows(3).ItemArray))
    End Sub

    '最後に見えている列にコメントがあっても、見えている列からビューを作れる
    <Fact>
    Public Sub ViewFromColumnsEndingInCommentedColumn()
        Dim db As String = Path.Combine(Folder, "c.db")
        ' The stored CREATE TABLE text runs over several lines, and its last column definition
        ' ends with a "-- 備考" comment.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE memo(id INTEGER PRIMARY KEY," & vbCrLf & "body TEXT," & vbCrLf & "note TEXT -- 備考" & vbCrLf & "); INSERT INTO memo VALUES(1,'a','x');", True))
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "memo")
                   ' With body hidden, the view keeps only id and note, so the expected row is
                   ' "1,x".
                   f.dgv.Columns("body").Visible = False
                   ' ToolStripMenuItem5 creates a view named after the table with "のビュー" appended.
                   Answer(Sub() Main.ToolStripMenuItem5.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("1,x", Rows(db, "SELECT * FROM [memoのビュー]"))
    End Sub

    '見えている列とフィルタからビューを作って開く（列見出しのメニューで列を隠す）
    <Fact>
    Public Sub ViewFromVisibleColumnsAndFilter()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   ' A right release on the header of column 3 (note) opens ContextMenuStrip5, and
                   ' ToolStripMenuItem16 hides that column.
                   RightMouse(f.dgv, "OnMouseUp", 3, -1)
                   Assert.True(f.ContextMenuStrip5.Visible)
                   f.ToolStripMenuItem16.PerformClick()
                   f.ContextMenuStrip5.Close()
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(2)
                   ' Menu_Filter7 acts on price 1.5 of row 0; the expected view rows, ids 3 and 4,
                   ' are the ones priced above 1.5.
                   f.Menu_Filter7.PerformClick()
                   Answer(Sub() Main.ToolStripMenuItem5.PerformClick(), OK)
                   Assert.Equal("itemsのビュー", Trim(f.TabControl1.SelectedTab.Text))
                   ' Two filtered rows plus the new-row line.
                   Assert.Equal(3, f.dgv.RowCount)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("3,cherry,3;4,date,2", Rows(db, "SELECT * FROM [itemsのビュー]"))
    End Sub
    'グリッドのボタンとメニュー：SQL入力欄の表示と×、行の移動、列の非表示と全表示・列幅、トリガーの一覧・作成・削除、
    '二つ選んだセル（右クリックで選択は残る）への今日の日付、ファイル→すべて保存
    <Fact>
    Public Sub GridButtonsMenusTriggersDateAndSaveAll()
        Dim db As String = MakeDB()
        Call New SQLiteOperation("", False).RunQuery(db, "CREATE TRIGGER t1 AFTER DELETE ON items BEGIN SELECT 1; END;", True)
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' ToolStripButton11 shows the SQL pane (Panel2), and ToolStripButton19 closes
                   ' it.
                   f.ToolStripButton11.PerformClick()
                   Assert.True(f.Panel2.Visible)
                   f.ToolStripButton19.PerformClick()
                   Assert.False(f.Panel2.Visible)
                   Dim rowAfter As Func(Of ToolStripButton, Integer) = Function(b)
                                                                           b.PerformClick()
                                                                           Return g.CurrentCell.RowIndex
                                                                       End Function
                   ' The array is evaluated left to right, so each button starts from where the
                   ' previous one left the current row: 4 (the new-row line), then 0, 1, 0.
                   Assert.Equal({4, 0, 1, 0}, {rowAfter(f.ToolStripButton9), rowAfter(f.ToolStripButton6), rowAfter(f.ToolStripButton8), rowAfter(f.ToolStripButton7)})
                   RightMouse(g, "OnMouseUp", 3, -1)
                   ' ToolStripMenuItem16 hides column 3, and ToolStripMenuItem17 shows every
                   ' column again before the width dialog sets 150.
                   f.ToolStripMenuItem16.PerformClick()
                   f.ToolStripMenuItem17.PerformClick()
                   Answer(Sub() f.ToolStripMenuItem25.PerformClick(), Sub(d)
                                                                         CType(d, Dialog_ColumnProperty).NumericUpDown1.Value = 150
                                                                         CType(d, Dialog_ColumnProperty).OK_Button.PerformClick()
                                                                     End Sub)
                   f.ContextMenuStrip5.Close()
                   Assert.True(g.Columns(3).Visible)
                   Assert.Equal(150, g.Columns(3).Width)
                   f.ToolStripButton_Trigger.PerformClick()
                   ' The trigger button opens Panel2 on its second tab and lists only t1.
                   Assert.True(f.Panel2.Visible AndAlso f.TabControl2.SelectedIndex = 1)
                   Assert.Equal({"t1"}, f.ListBox2.Items.Cast(Of String))
                   Answer(Sub() f.ToolStripButton16.PerformClick(), Sub(d)
                                                                       Dim m As Dialog_MakeTrigger = d
                                                                       m.TextBox2.Text = "t2"
                                                                       m.TextBox1.Text = "SELECT 2"
                                                                       m.OK_Button.PerformClick()
                                                                   End Sub)
                   ' The trigger dialog takes its name from TextBox2 and its body from TextBox1;
                   ' the new trigger t2 sorts after t1.
                   Assert.Equal("t1;t2", Rows(db, "SELECT name FROM sqlite_master WHERE type = 'trigger' ORDER BY name"))
                   f.ListBox2.SelectedIndex = 0
                   ' t1 is selected and deleted; the two OKs answer two dialogs in turn.
                   Answer(Sub() f.ToolStripButton15.PerformClick(), OK, OK)
                   Assert.Equal("t2", Rows(db, "SELECT name FROM sqlite_master WHERE type = 'trigger'"))
                   g.ClearSelection()
                   g.Rows(0).Cells(3).Selected = True
                   g.Rows(1).Cells(3).Selected = True
                   ' The right press is on a cell that is already selected, so the two-cell
                   ' selection stays and ToolStripMenuItem31 writes today's date into both.
                   RightMouse(g, "OnMouseDown", 3, 1)
                   RightMouse(g, "OnMouseUp", 3, 1)
                   Assert.True(f.ContextMenuStrip1.Visible)
                   f.ToolStripMenuItem31.PerformClick()
                   f.ContextMenuStrip1.Close()
                   ' The File drop-down is opened before Menu_ALLSave is clicked and hidden again
                   ' afterwards.
                   Main.Menu_File.ShowDropDown()
                   Answer(Sub() Main.Menu_ALLSave.PerformClick(), OK)
                   Main.Menu_File.HideDropDown()
                   CloseGrid(f)
               End Sub)
        Dim today As String = Format(Now, "yyyy-MM-dd")
        ' Ids 1 and 2 got today's date, and id 3 keeps "c".
        Assert.Equal(today & ";" & today & ";c", Rows(db, "SELECT note FROM items WHERE id < 4"))
    End Sub
    '検索と置換（Ctrl+F の検索ボタン）：開くと今のセルの値を持つ。次を検索、すべて置換は Pause で止まる
    <Fact>
    Public Sub SearchAndReplaceAllStoppedByPause()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   Dim s As Form_Search = Global.WelriTec.My.MyProject.Forms.Form_Search
                   g.CurrentCell = g.Rows(0).Cells(1)
                   ' Opening the search copies the current cell's value. Pressing search again
                   ' while it is open refreshes the text from the new current cell.
                   Main.btn_Search.PerformClick()
                   Assert.True(s.Visible)
                   Assert.Equal("apple", s.ComboBox1.Text)
                   g.CurrentCell = g.Rows(2).Cells(1)
                   Main.btn_Search.PerformClick()
                   Assert.Equal("cherry", s.ComboBox1.Text)
                   s.ComboBox1.Text = "d"
                   ' Searching for "d" from the cherry row lands on date.
                   s.Btn_Search1.PerformClick()
                   Assert.Equal("date", g.CurrentCell.Value)
                   '正規表現として誤った文字列は何も見つけない
                   s.CheckBox2.Checked = True
                   s.ComboBox1.Text = "("
                   Answer(Sub() s.Btn_Search1.PerformClick(), OK)
                   s.CheckBox2.Checked = False
                   s.TabControl1.SelectedIndex = 1
                   ' On the replace tab, ComboBox3 holds the text to find and ComboBox5 holds the
                   ' replacement.
                   s.ComboBox3.Text = "a"
                   s.ComboBox5.Text = "A"
                   '最初の置換で Pause を押す
                   AddHandler g.CellEndEdit, Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {New KeyEventArgs(Keys.Pause)})
                   g.CurrentCell = g.Rows(0).Cells(0)
                   Answer(Sub() s.Btn_ReplaceAll.PerformClick(), OK, OK, OK)
                   ' Only apple changed; banana, which contains "a", kept its text because the
                   ' loop stopped.
                   Assert.Equal("Apple", g.Rows(0).Cells(1).Value)
                   Assert.Equal("banana", g.Rows(1).Cells(1).Value)
                   s.Close()
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' Rows returns rows split by ";", and they are joined here with "," for the comparison.
        Assert.Equal("Apple,banana,cherry,date", String.Join(",", Rows(db, "SELECT name FROM items").Split(";"c)))
    End Sub
    '検索の窓が開いたまま、BLOBのセルで検索を押すと検索する文字列は空になる
    <Fact>
    Public Sub SearchOnBlobCellWhileSearchIsOpen()
        Dim db As String = Path.Combine(Folder, "b.db")
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE bin(id INTEGER PRIMARY KEY, data BLOB); INSERT INTO bin VALUES(1, x'0102');", True))
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "bin")
                   Dim s As Form_Search = Global.WelriTec.My.MyProject.Forms.Form_Search
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(0)
                   Main.btn_Search.PerformClick()
                   ' The id cell fills the search text, and moving to the BLOB cell while the
                   ' search is open clears it.
                   Assert.Equal("1", s.ComboBox1.Text)
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(1)
                   Main.btn_Search.PerformClick()
                   Assert.Equal("", s.ComboBox1.Text)
                   s.Close()
                   CloseGrid(f)
               End Sub)
    End Sub
    'ファイルでない文字列を数値（REAL）のセルにドロップしても値は変わらない
    <Fact>
    Public Sub TextDroppedOnNumberCellLeavesIt()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim at As Drawing.Rectangle = f.dgv.GetCellDisplayRectangle(2, 0, False)
                   ' The drop point is the screen position over price of row 0; the cursor is
                   ' moved there and the same coordinates go into the DragEventArgs.
                   Cursor.Position = f.dgv.PointToScreen(New Drawing.Point(at.X + 5, at.Y + 5))
                   GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.dgv, {New DragEventArgs(New DataObject(DataFormats.StringFormat, "abc"), 0, Cursor.Position.X, Cursor.Position.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
                   ' Dropping the text "abc", which is not a file, leaves the REAL value 1.5 as it
                   ' was.
                   Assert.Equal(1.5, f.dgv.Rows(0).Cells(2).Value)
                   CloseGrid(f)
               End Sub)
    End Sub
    'このタブ以外を閉じる：残ったタブの表とグリッドが窓の題、行数、選択中のグリッドになる
    <Fact>
    Public Sub CloseOtherTabsLeavesRemainingTabSelected()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Module_Tables.OpenTables(f.ParentTabEX, "v")
                   ' After v opens, f.dgv refers to the view's grid, which is the tab that stays.
                   Dim v As DataGridViewEx = f.dgv
                   f.ToolStripMenuItem21.PerformClick()
                   UI.Pump()
                   ' The window title equals the remaining tab's trimmed text, and the count label
                   ' shows v's three rows.
                   Assert.Equal({Trim(v.Tab.Text), "3"}, {f.Text, f.ToolStripLabel2.Text})
                   Assert.Same(v, f.SelectedDGV)
                   Assert.True(v.Visible)
                   CloseGrid(f)
               End Sub)
    End Sub
    '新規行ボタンの後の Escape は行を残さない（行数の表示も戻る）。その後新規行に入力した行は保存ボタンで INSERT になる
    <Fact>
    Public Sub NewRowButtonThenEscapeLeavesNoRow()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' ToolStripButton10 starts a new row, and Escape cancels it, so RowCount
                   ' returns to 5 and the count label to 4.
                   f.ToolStripButton10.PerformClick()
                   GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {Keys.Escape})
                   Assert.Equal(5, g.RowCount)
                   Assert.Equal("4", f.ToolStripLabel2.Text)
                   g.CurrentCell = g.Rows(g.NewRowIndex).Cells(1)
                   g.BeginEdit(False)
                   g.EditingControl.Text = "fig"
                   g.EndEdit()
                   ' Only an INSERT may be pending after the canceled row.
                   Assert.DoesNotContain("UPDATE", g.GetSQL)
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' The new row gets key 5 with price and note NULL.
        Assert.Equal("5,fig,,", Rows(db, "SELECT * FROM items WHERE id > 4"))
    End Sub
    '行見出しのメニューで削除した行だけがグリッドから消え（今のセルが下の行でも）、保存の後も戻らない。行数の表示は削除の後の行数
    <Fact>
    Public Sub DeletedRowsStayGoneAfterSave()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   Dim shown As Func(Of String) = Function() String.Join(",", Enumerable.Range(0, g.RowCount - 1).Select(Function(r) g.Rows(r).Cells(0).Value))
                   ' The current cell is on row 2, which lies between the two rows to be deleted.
                   g.CurrentCell = g.Rows(2).Cells(1)
                   g.ClearSelection()
                   ' Rows 1 and 3 (ids 2 and 4) are deleted; the label then counts two rows.
                   g.Rows(1).Selected = True
                   g.Rows(3).Selected = True
                   f.ContextMenu_DeleteRow.PerformClick()
                   Assert.Equal("2", f.ToolStripLabel2.Text)
                   Assert.Equal("1,3", shown())
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   ' After the save the grid still shows only ids 1 and 3; the deleted rows do not
                   ' come back.
                   Assert.Equal("1,3", shown())
                   CloseGrid(f)
               End Sub)
        Assert.Equal("1;3", Rows(db, "SELECT id FROM items"))
    End Sub
    '数値のセルを空にした編集はメッセージなしに NULL を入れ、保存ボタンで書く
    <Fact>
    Public Sub EmptiedNumberCellSavedAsNull()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   g.CurrentCell = g.Rows(1).Cells(2)
                   g.BeginEdit(False)
                   g.EditingControl.Text = ""
                   ' Answer gets no handlers: emptying a REAL cell is expected to raise no
                   ' message.
                   Answer(Sub() g.EndEdit())
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' Banana's price is now NULL, and its note was already NULL.
        Assert.Equal("2,banana,,", Rows(db, "SELECT * FROM items WHERE id = 2"))
    End Sub
    '新規行に既にある主キーを入力すると、メッセージの後も窓は開いたまま、行は足されず、保存するものは残らない
    <Fact>
    Public Sub DuplicateKeyInNewRowAddsNoRow()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   g.CurrentCell = g.Rows(g.NewRowIndex).Cells(0)
                   g.BeginEdit(False)
                   ' Key 3 already exists; Tab commits it, and OK answers the message.
                   g.EditingControl.Text = "3"
                   Answer(Sub() GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {Keys.Tab}), OK)
                   Assert.False(f.IsDisposed)
                   ' No row was added (four rows plus the new-row line), and GetSQL is empty once
                   ' trimmed.
                   Assert.Equal(5, g.RowCount)
                   Assert.Equal("", g.GetSQL.Trim)
                   CloseGrid(f)
               End Sub)
    End Sub
    '並べ替えたグリッドの新規行に入力した行は、入力のとおり INSERT され、他の行は変わらない
    <Fact>
    Public Sub NewRowOfSortedGridInsertedAsTyped()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' Two header clicks on price sort ascending, then descending.
                   For i As Integer = 1 To 2
                       GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(2, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                   Next
                   ' After key 8 is committed on the new-row line, that row sits at index 4, where
                   ' its name is set.
                   SetCell(g, g.NewRowIndex, 0, 8)
                   SetCell(g, 4, 1, "kiwi")
                   g.CurrentCell = g.Rows(0).Cells(1)
                   Assert.Equal(6, g.RowCount)
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' Only the typed row is added, with id 8, and the other rows are unchanged.
        Assert.Equal("1,apple,1.5,red;2,banana,0.5,;3,cherry,3,c;4,date,2,d;8,kiwi,,", Rows(db, "SELECT * FROM items"))
    End Sub
    '行の削除やすべてのデータを削除の後は、保存（または再読込）の後の保存はその後の変更だけを書き、間に保存した行は残る
    <Fact>
    Public Sub SavesAfterDeletesKeepRowsSavedBetween()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   g.ClearSelection()
                   g.Rows(2).Selected = True
                   ' Cherry (id 3) is deleted and saved.
                   f.ContextMenu_DeleteRow.PerformClick()
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   ' Typing the deleted key 3 back in on the new-row line must be saved as a row
                   ' again.
                   SetCell(g, g.NewRowIndex, 0, 3)
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   SetCell(g, 0, 3, "pink")
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   ' All four ids are back after the three saves.
                   Assert.Equal("1;2;3;4", Rows(db, "SELECT id FROM items"))
                   ' Delete-all followed by a save empties the table; the row with key 7 that
                   ' comes next is the only one saved.
                   Answer(Sub() f.ToolStripMenuItem8.PerformClick(), OK)
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   SetCell(g, g.NewRowIndex, 0, 7)
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   SetCell(g, 0, 1, "kiwi")
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   Assert.Equal("7,kiwi,,", Rows(db, "SELECT * FROM items"))
                   Answer(Sub() f.ToolStripMenuItem8.PerformClick(), OK)
                   ' After another delete-all, ToolStripButton5 answered with Yes reloads, so row
                   ' 0 is the kiwi row again and only the note change is saved.
                   Answer(Sub() f.ToolStripButton5.PerformClick(), Sub(d) d.DialogResult = DialogResult.Yes)
                   SetCell(g, 0, 3, "sour")
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' Kiwi survived the second delete-all because of the reload, and its note is sour.
        Assert.Equal("7,kiwi,,sour", Rows(db, "SELECT * FROM items"))
    End Sub
    '行を選んだ行見出しのメニューのすべてのデータを削除はグリッドを空にし（補助の列は隠れたまま）、保存でテーブルも空になる。その後入れた行は保存される
    <Fact>
    Public Sub DeleteAllFromRowHeaderMenuEmptiesGrid()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   g.ClearSelection()
                   g.Rows(1).Selected = True
                   ' Delete-all from the row-header menu, with a row selected, still empties the
                   ' grid.
                   Answer(Sub() f.ToolStripMenuItem8.PerformClick(), OK)
                   Assert.Equal(1, g.RowCount)
                   ' Only the four table columns are visible; the helper columns stay hidden.
                   Assert.Equal(4, g.Columns.Cast(Of DataGridViewColumn).Count(Function(c) c.Visible))
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   Assert.Equal("", Rows(db, "SELECT * FROM items"))
                   SetCell(g, g.NewRowIndex, 1, "kiwi")
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' The new row gets key 5 with name kiwi.
        Assert.Equal("5,kiwi,,", Rows(db, "SELECT * FROM items"))
    End Sub
    '編集の度に保存する（オプションで選ぶ）：編集はすぐファイルに入り、Tab で次のセルに移った後もグリッドは使える
    <Fact>
    Public Sub SequentialSaveThenTabMovesOn()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' CheckBox1 turns on saving on every edit; Finally clears SequentialSave, the
                   ' shared flag it sets.
                   SetOption(Sub(o) o.CheckBox1.Checked = True)
                   Try
                       TypeIn(g, 0, 1, "apricot", Keys.Tab)
                   Finally
                       SequentialSave = False
                   End Try
                   ' The edit reached the file straight away, and Tab moved the current cell to
                   ' column 2 of row 0.
                   Assert.Equal("apricot", Rows(db, "SELECT name FROM items WHERE id = 1"))
                   Assert.Equal(New Drawing.Point(2, 0), g.CurrentCellAddress)
                   SetCell(g, 1, 1, "berry")
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("apricot;berry", Rows(db, "SELECT name FROM items WHERE id < 3"))
    End Sub
    'フィルタ中に編集した行を隠さない を切（オプションで選ぶ）にすると、フィルタに合わなくなるよう編集した行は Enter でグリッドから消え（セルは次の行へ移り、そのセルが選ばれる）、保存ボタンで書く
    <Fact>
    Public Sub EditedRowLeavesFilterAndIsSaved()
        Dim db As String = MakeDB()
        Call New SQLiteOperation("", False).RunQuery(db, "INSERT INTO items VALUES(5,'elder',1,'red')", True)
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' CheckBox5 is the option that keeps edited rows visible under a filter; it is
                   ' turned off here.
                   SetOption(Sub(o) o.CheckBox5.Checked = False)
                   ' Filtering on note "red" of row 0 keeps ids 1 and 5, so RowCount is 3.
                   FilterOnCell(f, 0, 3)
                   Assert.Equal(3, g.RowCount)
                   TypeIn(g, 0, 3, "blue", Keys.Enter)
                   ' Changing the note to blue makes row 1 fail the filter, so Enter removes it
                   ' from the grid and only id 5 remains.
                   Assert.Equal("5", String.Join(",", Enumerable.Range(0, g.RowCount - 1).Select(Function(r) g.Rows(r).Cells(0).Value)))
                   Assert.Equal(New Drawing.Point(3, 0), g.CurrentCellAddress)
                   ' The current cell is now column 3 of row 0 (id 5), and it is the only selected
                   ' cell.
                   Assert.Equal({g.CurrentCell}, g.SelectedCells.Cast(Of DataGridViewCell))
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("blue;red", Rows(db, "SELECT note FROM items WHERE id IN (1, 5)"))
    End Sub
    '列見出しのメニューの並べ替えは昇順に並べる
    <Fact>
    Public Sub HeaderMenuSortSortsAscending()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   ' A right release on the price header opens the header menu, and
                   ' ToolStripMenuItem18 sorts ascending.
                   RightMouse(g, "OnMouseUp", 2, -1)
                   f.ToolStripMenuItem18.PerformClick()
                   f.ContextMenuStrip5.Close()
                   Assert.Equal("0.5,1.5,2,3", String.Join(",", Enumerable.Range(0, g.RowCount - 1).Select(Function(r) g.Rows(r).Cells(2).Value)))
                   CloseGrid(f)
               End Sub)
    End Sub
    'SQL入力欄のSELECTは開いた時のとおり主キーの見出しを太字にし、出した行の編集は保存ボタンで書く
    <Fact>
    Public Sub RowEditedAfterSqlPaneSelectSaved()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Main.Menu_ShowSQLWindow.PerformClick()
                   f.TextBox2.Text = "SELECT * FROM items WHERE price > 1"
                   f.ToolStripButton1.PerformClick()
                   ' The null-conditional Font?.Bold makes the check fail instead of throw when no
                   ' header font is set.
                   Assert.True(f.dgv.Columns(0).HeaderCell.Style.Font?.Bold)
                   ' The query returns ids 1, 3 and 4, so row 1 is id 3.
                   SetCell(f.dgv, 1, 3, "violet")
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("3,cherry,3,violet", Rows(db, "SELECT * FROM items WHERE id = 3"))
    End Sub
    '新しい行（* の行）のセルを右クリックしてもセルのメニューが開き、今日の日付を入力で行が加わって保存される
    <Fact>
    Public Sub CellMenuOnNewRowLineEntersDate()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(1)
                   ' The right press and release are on the new-row line, which must still open
                   ' the cell menu.
                   RightMouse(f.dgv, "OnMouseDown", 1, f.dgv.NewRowIndex)
                   RightMouse(f.dgv, "OnMouseUp", 1, f.dgv.NewRowIndex)
                   Assert.True(f.ContextMenuStrip1.Visible)
                   f.ToolStripMenuItem31.PerformClick()
                   f.ContextMenuStrip1.Close()
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        ' ToolStripMenuItem31 put the date into name (column 1) of a new row with id 5.
        Assert.Equal(Format(Now, "yyyy-MM-dd"), Rows(db, "SELECT name FROM items WHERE id = 5"))
    End Sub
    '編集の度に保存する（オプションで選ぶ）とフィルタ：フィルタに合わなくなるよう編集した行は Enter ですぐファイルに入り、グリッドから消え、グリッドは使える
    <Fact>
    Public Sub SequentialSaveEditLeavesFilter()
        Dim db As String = MakeDB()
        ' Two purple rows (ids 5 and 6) are added for the filter.
        Call New SQLiteOperation("", False).RunQuery(db, "INSERT INTO items VALUES(5,'elder',1,'purple'),(6,'fig',2,'purple')", True)
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   SetOption(Sub(o) o.CheckBox1.Checked = True)
                   Try
                       ' Filtering on note of row 4 (id 5, purple) keeps ids 5 and 6.
                       FilterOnCell(f, 4, 3)
                       Assert.Equal(3, g.RowCount)
                       TypeIn(g, 0, 3, "white", Keys.Enter)
                       ' The note edit is in the file straight away, and id 5 leaves the grid.
                       Assert.Equal("white", Rows(db, "SELECT note FROM items WHERE id = 5"))
                       Assert.Equal("6", String.Join(",", Enumerable.Range(0, g.RowCount - 1).Select(Function(r) g.Rows(r).Cells(0).Value)))
                       Assert.Equal(New Drawing.Point(3, 0), g.CurrentCellAddress)
                       ' Id 6 is now row 0, and its edit is saved right away too.
                       SetCell(g, 0, 1, "grape")
                       Assert.Equal("grape", Rows(db, "SELECT name FROM items WHERE id = 6"))
                   Finally
                       SequentialSave = False
                   End Try
                   CloseGrid(f)
               End Sub)
    End Sub
    '空のテーブルの新規行に続けて入力した行は、それぞれ一行になり（余分な行は出ない）、保存ボタンで書く
    <Fact>
    Public Sub RowsTypedIntoEmptyTableSaved()
        Dim db As String = MakeDB()
        Call New SQLiteOperation("", False).RunQuery(db, "DELETE FROM items", True)
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   For Each s As String In {"kiwi", "lime", "mango"}
                       ' NewRowIndex is read again on every pass, so each name goes onto the
                       ' current new-row line.
                       TypeIn(g, g.NewRowIndex, 1, s, Keys.Enter)
                   Next
                   ' Three typed rows plus the new-row line, with no extra rows.
                   Assert.Equal(4, g.RowCount)
                   Answer(Sub() f.ToolBtn_ALLSave.PerformClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal("kiwi;lime;mango", Rows(db, "SELECT name FROM items"))
    End Sub
    '編集の度に保存するとフィルタ：新しい行に入力した行も、フィルタに残る最後の行も、合わなくなればファイルに入ってグリッドから消え、残った新しい行の行にも続けて入力できる
    <Fact>
    Public Sub SequentialSaveNewRowAndLastRowLeaveFilter()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   SetOption(Sub(o) o.CheckBox1.Checked = True)
                   Try
                       ' Filtering on "red" leaves only id 1, so row 1 is the new-row line.
                       FilterOnCell(f, 0, 3)
                       ' Kiwi on the new-row line does not match the filter, so it is saved as id
                       ' 5 and leaves the grid.
                       TypeIn(g, 1, 1, "kiwi", Keys.Tab)
                       ' Row 0 is id 1; changing its note to white removes the last filtered row.
                       TypeIn(g, 0, 3, "white", Keys.Enter)
                       ' Row 0 is now the new-row line, and lime is saved as id 6.
                       TypeIn(g, 0, 1, "lime", Keys.Enter)
                       ' Only the new-row line is left.
                       Assert.Equal(1, g.RowCount)
                   Finally
                       SequentialSave = False
                   End Try
                   CloseGrid(f)
               End Sub)
        Assert.Equal("1,apple,1.5,white;5,kiwi,,;6,lime,,", Rows(db, "SELECT * FROM items WHERE id IN (1, 5, 6)"))
    End Sub
    '複数行（20行を超える）のメモを持つ行の保存は、メモを分けずに一つの文として書く（メモに ' があっても）
    <Fact>
    Public Sub ManyLineNoteWithQuoteSavedWhole()
        Dim db As String = MakeDB()
        ' O'Neil followed by 24 CRLF-separated lines, which is more than the 20 lines the test is
        ' about.
        Dim note As String = "O'Neil" & String.Concat(Enumerable.Range(1, 24).Select(Function(i) ControlChars.CrLf & "line " & i))
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   SetCell(f.dgv, 1, 3, note)
                   ' A value containing "[" must also be saved unchanged.
                   SetCell(f.dgv, 2, 3, "a [b")
                   Answer(Sub() Main.btn_Save.PerformButtonClick(), OK)
                   CloseGrid(f)
               End Sub)
        Assert.Equal(note & ";a [b", Rows(db, "SELECT note FROM items WHERE id IN (2, 3)"))
    End Sub
    '空白を含む名前の INTEGER の主キーのテーブルも行を出して開く
    <Fact>
    Public Sub IntegerKeyNamedWithSpaceOpensWithRows()
        Dim db As String = MakeDB()
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE parts([part no] INTEGER PRIMARY KEY, name TEXT); INSERT INTO parts VALUES(7,'bolt'),(9,'nut');", True))
        UI.Run(Sub()
                   Dim f As Form_DataGridView = Nothing
                   ' f is assigned inside the lambda passed to Answer, which is given no dialog
                   ' handlers.
                   Answer(Sub() f = OpenGrid(db, "parts"))
                   ' Two rows (7 and 9) plus the new-row line.
                   Assert.Equal(3, f.dgv.RowCount)
                   CloseGrid(f)
               End Sub)
    End Sub
    'SQL入力欄の SELECT で足した列のセルを選んでも、右クリックでメニューを開いても、タブを替えて戻っても、横の編集欄が使えないだけ
    <Fact>
    Public Sub CellOfColumnsAddedBySqlPaneSelectedAcrossTabs()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Main.Menu_ShowSQLWindow.PerformClick()
                   ' twice and thrice are computed columns that do not exist in the table.
                   f.TextBox2.Text = "SELECT *, price * 2 AS twice, price * 3 AS thrice FROM items"
                   f.ToolStripButton1.PerformClick()
                   Dim c As Integer = f.dgv.Columns("thrice").Index
                   f.dgv.CurrentCell = f.dgv.Rows(0).Cells(c)
                   ' The side box is disabled on a computed column's cell.
                   Assert.False(f.TextBox4.Enabled)
                   RightMouse(f.dgv, "OnMouseDown", c, 0)
                   RightMouse(f.dgv, "OnMouseUp", c, 0)
                   Assert.True(f.ContextMenuStrip1.Visible)
                   f.ContextMenuStrip1.Close()
                   ' Opening v and going back to tab 0 must leave the side box disabled.
                   Module_Tables.OpenTables(f.ParentTabEX, "v")
                   f.TabControl1.SelectedIndex = 0
                   Assert.False(f.TextBox4.Enabled)
                   CloseGrid(f)
               End Sub)
    End Sub
    'SQLのWHEREでのフィルタにデータベースが受け付けない条件を入れると、メッセージが出て、次のフィルタの欄は前の条件のまま
    <Fact>
    Public Sub RejectedSqlFilterShowsMessageAndKeepsFilter()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   ' Builds a handler that types a WHERE condition into the dialog and confirms
                   ' it.
                   Dim filterWith As Func(Of String, Action(Of Form)) = Function(w) Sub(d)
                                                                                       CType(d, Dialog_SQLFilter).TextBox1.Text = w
                                                                                       CType(d, Dialog_SQLFilter).OK_Button.PerformClick()
                                                                                   End Sub
                   Answer(Sub() f.Menu_SQLFilter.PerformClick(), filterWith("price > 1"))
                   ' "price >" is rejected by the database; OK answers the message, SQLFilter
                   ' keeps "price > 1", and three rows plus the new-row line remain.
                   Answer(Sub() f.Menu_SQLFilter.PerformClick(), filterWith("price >"), OK)
                   Assert.Equal("price > 1", f.dgv.SQLFilter)
                   Assert.Equal(4, f.dgv.RowCount)
                   CloseGrid(f)
               End Sub)
    End Sub
    '同じ列の二つのセルを選んだ「…と等しい」フィルタは、引用符を含む値の行も出す
    <Fact>
    Public Sub MultiCellFilterOnQuotedValue()
        Dim db As String = MakeDB()
        Call New SQLiteOperation("", False).RunQuery(db, "INSERT INTO items VALUES(5,'O''Neil',1,NULL)", True)
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   Dim g As DataGridViewEx = f.dgv
                   g.ClearSelection()
                   ' Apple (row 0) and O'Neil (row 4) are selected in column 1; the right press on
                   ' a selected cell keeps both selected.
                   g.Rows(0).Cells(1).Selected = True
                   g.Rows(4).Cells(1).Selected = True
                   RightMouse(g, "OnMouseDown", 1, 0)
                   RightMouse(g, "OnMouseUp", 1, 0)
                   Answer(Sub() f.Menu_FilterON.PerformClick())
                   f.ContextMenuStrip1.Close()
                   Assert.Equal("1,5", String.Join(",", CType(g.DataSource, DataTable).DefaultView.Cast(Of DataRowView).Select(Function(r) r("id"))))
                   CloseGrid(f)
               End Sub)
    End Sub
    '次のページ（LIMIT/OFFSET）で見出しをクリックした並べ替えは、十行を超えても値の順に並ぶ
    <Fact>
    Public Sub SortOnNextPageWithMoreThanTenRows()
        Dim db As String = MakeDB()
        ' Each self-insert doubles the table, 4 to 8 to 16 to 32 rows. Ids 5 to 32 get a price
        ' equal to their id, and ids 1 to 4 keep their prices.
        Call New SQLiteOperation("", False).RunQuery(db, "INSERT INTO items SELECT id + 4, name, id + 4, note FROM items; INSERT INTO items SELECT id + 8, name, id + 8, note FROM items; INSERT INTO items SELECT id + 16, name, id + 16, note FROM items;", True)
        UI.Run(Sub()
                   ' Limit 12 with offset 12 shows the second page, ids 13 to 24. Finally restores
                   ' both shared values.
                   Limit = "12"
                   Try
                       Dim f As Form_DataGridView = OpenGrid(db, "items")
                       Dim g As DataGridViewEx = f.dgv
                       Main.Tool_OffsetValue.Text = "12"
                       Main.ToolBtn_OffsetUP.PerformClick()
                       GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(2, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                       ' Ascending price on this page gives ids 13 to 24 (Range(13, 12)) in
                       ' numeric order.
                       Assert.Equal(String.Join(",", Enumerable.Range(13, 12)), String.Join(",", Enumerable.Range(0, g.RowCount - 1).Select(Function(r) g.Rows(r).Cells(0).Value)))
                       CloseGrid(f)
                   Finally
                       Limit = "0"
                       LimitOffset = 0
                   End Try
               End Sub)
    End Sub
    '行番号の欄を空にして次の行・前の行のボタンを押しても何も起きない
    <Fact>
    Public Sub RowButtonsWithEmptyRowNumber()
        Dim db As String = MakeDB()
        UI.Run(Sub()
                   Dim f As Form_DataGridView = OpenGrid(db, "items")
                   f.dgv.CurrentCell = f.dgv.Rows(2).Cells(1)
                   ' With the row number box empty, the next and previous buttons leave the
                   ' current row at 2.
                   f.ToolStripTextBox1.Text = ""
                   f.ToolStripButton8.PerformClick()
                   f.ToolStripButton7.PerformClick()
                   Assert.Equal(2, f.dgv.CurrentCell.RowIndex)
                   CloseGrid(f)
               End Sub)
    End Sub
End Class
