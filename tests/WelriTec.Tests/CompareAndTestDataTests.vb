''' <summary>
''' テーブルの比較（Dialog_TableMacth → Form_TableMatch、/diff）、重複チェック（Form_CheckW）、テストデータ作成（Form_TestData）。
''' </summary>
Public Class CompareAndTestDataTests
    ''' <summary>
    ''' Each test builds SQLite files in its own temp folder, starts the program's forms in this
    ''' process and works them through PerformClick on menus and buttons. Answers to modal dialogs
    ''' are registered with OnModal before the click that opens them, since that click does not
    ''' return while the dialog is open. Results are checked on the forms' grids and status text
    ''' and, after saving, by reading the databases back through Rows.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    '一時フォルダにデータベースを作る
    Private Function MakeDB(ByVal name As String, ByVal sql As String) As String
        Dim f As String = Path.Combine(Folder, name)
        ' RunQuery reports success as the text True.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(f, sql, True))
        Return f
    End Function

    '比較元と比較先：2は変更、3は比較元だけ、4は比較先だけ
    Private Function MakePair() As String()
        ' Row 2 differs in two cells, name and price, and rows 3 and 4 each exist on one side
        ' only; from this the first test expects 2 additions or deletions and 2 changes.
        Return {MakeDB("a.db", "CREATE TABLE t(id INTEGER PRIMARY KEY, name TEXT, price REAL); INSERT INTO t VALUES(1,'apple',1.5),(2,'banana',2),(3,'cherry',3),(5,'egg',5);"),
                MakeDB("b.db", "CREATE TABLE t(id INTEGER PRIMARY KEY, name TEXT, price REAL); INSERT INTO t VALUES(1,'apple',1.5),(2,'BANANA',2.5),(4,'date',4),(5,'egg',5);")}
    End Function

    Private Shared Function NewestMatch() As Form_TableMatch
        ' Taking Last relies on the newest Form_TableMatch being listed at the end of MdiChildren.
        Return Global.WelriTec.My.MyProject.Forms.Form_Main.MdiChildren.OfType(Of Form_TableMatch).Last
    End Function

    '変更をDBに反映（Dialog_SaveSwitchは既定のまま：比較先に保存）
    Private Shared Sub SaveToDB(ByVal frm As Form_TableMatch)
        ' Setting DialogResult on the modal switch dialog closes it and returns OK, leaving its
        ' choice at the default.
        OnModal(Function(f) TypeOf f Is Dialog_SaveSwitch, Sub(f)
                                                                UI.AnswerNextModal(DialogResult.OK)
                                                                f.DialogResult = DialogResult.OK
                                                            End Sub)
        frm.ToolStripMenuItem1.PerformClick()
    End Sub

    <Fact>
    Public Sub CompareFromToolsMenuMirrorsAllAndSavesToTarget()
        Dim ab() As String = MakePair()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   ' Both databases are opened first so that their paths can be chosen in the
                   ' comparison dialog's combo boxes.
                   OpenDB(ab(0), "", False, "")
                   OpenDB(ab(1), "", False, "")
                   OnModal(Function(f) TypeOf f Is Dialog_TableMacth, Sub(f)
                                                                          Dim d As Dialog_TableMacth = f
                                                                          d.ComboBox1.SelectedItem = ab(0)
                                                                          d.ComboBox3.SelectedItem = ab(1)
                                                                          d.OK_Button.PerformClick()
                                                                      End Sub)
                   Main.Menu_ComparisonTable.PerformClick()
                   UI.Pump()
                   Dim frm As Form_TableMatch = NewestMatch()
                   Assert.Equal("2個の追加と削除がありました。2個の変更がありました。", frm.ToolStripStatusLabel1.Text)
                   frm.ToolStripButton9.PerformClick()
                   Assert.Equal("差異はありません。", frm.ToolStripStatusLabel1.Text)
                   SaveToDB(frm)
                   ' Comparing whole tables after the save shows the target took the change,
                   ' gained row 3 and lost row 4.
                   Assert.Equal(Rows(ab(0), "SELECT * FROM t"), Rows(ab(1), "SELECT * FROM t"))
                   frm.Close()
               End Sub)
    End Sub

    '/diff：抽出中に比較先だけの行を反映（削除）し、抽出を戻して変更行を反映してからすべて反映しても、左右の行がずれず、同じ行を二度反映せず、差異を正しく数える
    <Fact>
    Public Sub DiffMirrorsDeletedRowOnceAndKeepsGridsPaired()
        Dim ab() As String = MakePair()
        UI.Run(Sub()
                   UI.StartProgram()
                   ShowMatchTable({"WelriTec.exe", "/diff", ab(0), "t", ab(1), "t"})
                   UI.Pump()
                   Dim frm As Form_TableMatch = NewestMatch()
                   ' Row indexes count the grid as then shown: Rows(2) is picked with the filter
                   ' on, and Rows(1) below after the second Tool_SaiFilter click.
                   frm.Tool_SaiFilter.PerformClick()
                   frm.DataGridView1.ClearSelection()
                   frm.DataGridView1.Rows(2).Selected = True
                   frm.ToolStripButton8.PerformClick()
                   Assert.Equal(3, frm.DataGridView2.Rows.Count)
                   frm.Tool_SaiFilter.PerformClick()
                   frm.DataGridView1.ClearSelection()
                   frm.DataGridView1.Rows(1).Selected = True
                   frm.ToolStripButton8.PerformClick()
                   frm.ToolStripButton9.PerformClick()
                   UI.Pump()
                   ' Equal counts on both sides show the rows stayed paired after mirroring in
                   ' both views.
                   Assert.Equal(frm.DataGridView1.Rows.Count, frm.DataGridView2.Rows.Count)
                   Assert.Equal("差異はありません。", frm.ToolStripStatusLabel1.Text)
                   SaveToDB(frm)
                   Assert.Equal(Rows(ab(0), "SELECT * FROM t"), Rows(ab(1), "SELECT * FROM t"))
                   frm.Close()
               End Sub)
    End Sub

    '差異のない行を選んで反映しても、比較先の行は消えない
    <Fact>
    Public Sub MirrorOfUnchangedRowKeepsTargetRow()
        Dim ab() As String = MakePair()
        UI.Run(Sub()
                   UI.StartProgram()
                   ShowMatchTable({"WelriTec.exe", "/diff", ab(0), "t", ab(1), "t"})
                   UI.Pump()
                   Dim frm As Form_TableMatch = NewestMatch()
                   frm.DataGridView1.ClearSelection()
                   ' Row 0 is id 1, equal on both sides, so mirroring it must leave the target's
                   ' row as it was.
                   frm.DataGridView1.Rows(0).Selected = True
                   frm.ToolStripButton8.PerformClick()
                   SaveToDB(frm)
                   Assert.Equal("1,apple,1.5", Rows(ab(1), "SELECT * FROM t WHERE id = 1"))
                   frm.Close()
               End Sub)
    End Sub

    '32ビットを超える整数キーとNULLのキーがあっても比較の窓が開く
    <Fact>
    Public Sub CompareOpensWithLargeAndNullIntegerKeys()
        ' 3000000000 exceeds Int32.MaxValue, 2147483647, and without PRIMARY KEY the id column can
        ' hold NULL.
        Dim a As String = MakeDB("e.db", "CREATE TABLE t(id INTEGER, name TEXT); INSERT INTO t VALUES(NULL,'none'),(3000000000,'big'),(2,'two');")
        Dim b As String = MakeDB("f.db", "CREATE TABLE t(id INTEGER, name TEXT); INSERT INTO t VALUES(NULL,'none'),(3000000000,'BIG'),(2,'two');")
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim before As Integer = Global.WelriTec.My.MyProject.Forms.Form_Main.MdiChildren.OfType(Of Form_TableMatch).Count
                   ShowMatchTable({"WelriTec.exe", "/diff", a, "t", b, "t"})
                   UI.Pump()
                   Assert.Equal(before + 1, Global.WelriTec.My.MyProject.Forms.Form_Main.MdiChildren.OfType(Of Form_TableMatch).Count)
                   Dim frm As Form_TableMatch = NewestMatch()
                   ' Convert.ToString turns the NULL key's DBNull into an empty string, which
                   ' Where drops, leaving the two numeric keys.
                   Assert.Equal({"2", "3000000000"}, frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(0).Value)).Where(Function(s) s <> ""))
                   ' Only the name of 3000000000 differs, big against BIG, giving one change; the
                   ' NULL rows bring no addition or deletion.
                   Assert.Equal("追加削除はありません。1個の変更がありました。", frm.ToolStripStatusLabel1.Text)
                   frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckRepetitionShowsSqlAndOpensDuplicateRows()
        ' Grouped on fam and city, sato/tokyo holds ids 1 and 3 and suzuki/osaka ids 2 and 6,
        ' while tanaka/kyoto and sato/osaka occur once, so the duplicate rows expected below are
        ' 1, 3, 2, 6.
        Dim db As String = MakeDB("c.db", "CREATE TABLE p(id INTEGER PRIMARY KEY, fam TEXT, city TEXT); INSERT INTO p(fam,city) VALUES('sato','tokyo'),('suzuki','osaka'),('sato','tokyo'),('tanaka','kyoto'),('sato','osaka'),('suzuki','osaka');")
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   OpenDB(db, "", False, "")
                   Dim Tables As Form_Tables = Global.WelriTec.My.MyProject.Forms.Form_Tables
                   ' The last tab is taken as the one for the database just opened.
                   Tables.TabControl1.SelectedIndex = Tables.TabControl1.TabCount - 1
                   Main.Menu_CheckRepetition.PerformClick()
                   Dim chk As Form_CheckW = Global.WelriTec.My.MyProject.Forms.Form_CheckW
                   ' Items 1 and 2 are fam and city, item 0 being id, matching the column order
                   ' the next test sees and the GROUP BY checked below.
                   For Each i As Integer In {1, 2}
                       chk.CheckedListBox1.SetItemChecked(i, True)
                       chk.CheckedListBox1.SelectedIndex = i
                   Next
                   chk.Button4.PerformClick()
                   Dim viewer As Form_SQLViewer = Application.OpenForms.OfType(Of Form_SQLViewer).Last
                   Assert.Contains("GROUP BY [fam],[city] HAVING COUNT(*) > 1", viewer.TextBox1.Text)
                   viewer.Close()
                   chk.Button3.PerformClick()
                   UI.Pump()
                   Dim grid As Form_DataGridView = Main.SelectedForm_DataGridView
                   ' The new-row placeholder is skipped, and the expected order keeps each
                   ' duplicate pair together.
                   Assert.Equal({1L, 3L, 2L, 6L}, grid.SelectedDGV.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CLng(r.Cells("id").Value)))
                   grid.Close()
               End Sub)
    End Sub

    'すべて選択で実行できるようになり、すべて解除で実行できなくなる
    <Fact>
    Public Sub CheckRepetitionButtonsFollowCheckAllAndClearAll()
        Dim db As String = MakeDB("g.db", "CREATE TABLE q(id INTEGER PRIMARY KEY, fam TEXT);")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' Forms left open by earlier tests in this process are closed so that My.Forms
                   ' hands out a new Form_CheckW; ToArray copies the list first because closing
                   ' changes OpenForms.
                   For Each f As Form_CheckW In Application.OpenForms.OfType(Of Form_CheckW).ToArray
                       f.Close()
                   Next
                   OpenDB(db, "", False, "")
                   Dim Tables As Form_Tables = Global.WelriTec.My.MyProject.Forms.Form_Tables
                   Tables.TabControl1.SelectedIndex = Tables.TabControl1.TabCount - 1
                   Global.WelriTec.My.MyProject.Forms.Form_Main.Menu_CheckRepetition.PerformClick()
                   Dim chk As Form_CheckW = Global.WelriTec.My.MyProject.Forms.Form_CheckW
                   Try
                       chk.Button1.PerformClick()
                       Assert.True(chk.Button3.Enabled)
                       Assert.Equal({"id", "fam"}, chk.ListBox2.Items.Cast(Of String))
                       chk.Button2.PerformClick()
                       Assert.False(chk.Button3.Enabled)
                   Finally
                       ' Closed in Finally so that a failed assertion does not leave the form open
                       ' for the next test.
                       chk.Close()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub TestDataPreviewsTenRowsAndInsertsTheCount()
        Dim db As String = MakeDB("d.db", "CREATE TABLE m(id INTEGER PRIMARY KEY, name TEXT, score REAL, tel TEXT);")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' IntelliSense.db is copied from the test assembly's folder next to the running
                   ' program only when it is missing; an existing copy is kept.
                   Dim beside As String = Path.Combine(Application.StartupPath, "IntelliSense.db")
                   If Not File.Exists(beside) Then File.Copy(Path.Combine(Path.GetDirectoryName(New Uri(GetType(CompareAndTestDataTests).Assembly.CodeBase).LocalPath), "IntelliSense.db"), beside)
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   OpenDB(db, "", False, "")
                   Dim Tables As Form_Tables = Global.WelriTec.My.MyProject.Forms.Form_Tables
                   Tables.TabControl1.SelectedIndex = Tables.TabControl1.TabCount - 1
                   ' Selects table m, the only table in d.db.
                   DirectCast(Tables.TabControl1.SelectedTab, TabPageEX).TableList.Items(0).Selected = True
                   Dim preview As Integer = 0
                   Dim failed As Integer = -1
                   OnModal(Function(f) TypeOf f Is Form_TestData, Sub(f)
                                                                      Dim td As Form_TestData = f
                                                                      ' Rows 0 to 3 are m's columns id, name, score and
                                                                      ' tel; Cells(2) and Cells(3) hold the minimum and
                                                                      ' maximum, and Cells(4) the kind of data.
                                                                      td.DataGridView1.Rows(0).Cells(2).Value = "1"
                                                                      td.DataGridView1.Rows(0).Cells(4).Value = "AutoIncrement"
                                                                      td.DataGridView1.Rows(1).Cells(4).Value = "氏名"
                                                                      td.DataGridView1.Rows(2).Cells(2).Value = "0"
                                                                      td.DataGridView1.Rows(2).Cells(3).Value = "100"
                                                                      td.DataGridView1.Rows(3).Cells(4).Value = "電話番号"
                                                                      ' A minimum above the maximum is shown and ends the preview.
                                                                      td.DataGridView1.Rows(2).Cells(2).Value = "100"
                                                                      td.DataGridView1.Rows(2).Cells(3).Value = "0"
                                                                      ' Registered before Button1 so the modal form shown
                                                                      ' for the reversed range is closed with OK; it
                                                                      ' matches any modal form other than Form_TestData.
                                                                      OnModal(Function(m) Not TypeOf m Is Form_TestData, Sub(m) m.DialogResult = DialogResult.OK)
                                                                      td.Button1.PerformClick()
                                                                      ' With the range reversed no preview rows are
                                                                      ' produced; failed starts at -1 so a handler that
                                                                      ' never ran also fails the check.
                                                                      failed = td.DataGridView2.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                                                      td.DataGridView1.Rows(2).Cells(2).Value = "0"
                                                                      td.DataGridView1.Rows(2).Cells(3).Value = "100"
                                                                      td.Button1.PerformClick()
                                                                      preview = td.DataGridView2.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                                                      ' The count to insert is 150, while the preview
                                                                      ' above showed 10 rows.
                                                                      td.NumericUpDown1.Value = 150
                                                                      OnModal(Function(m) Not TypeOf m Is Form_TestData, Sub(m) m.DialogResult = DialogResult.OK)
                                                                      td.Button3.PerformClick()
                                                                  End Sub)
                   ' This click returns only after the modal Form_TestData closes, so failed and
                   ' preview are read once the handler has finished.
                   Main.ToolStripMenuItem6.PerformClick()
                   Assert.Equal(0, failed)
                   Assert.Equal(10, preview)
                   UI.Pump()
                   Dim grid As Form_DataGridView = Main.SelectedForm_DataGridView
                   Assert.Equal(150, grid.SelectedDGV.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   grid.Close()
                   ' With id starting at 1 and AutoIncrement, 150 rows give ids 1 to 150, and each
                   ' of the 150 rows must also have a two-part name, a score from 0 to 100 and a
                   ' tel matching 0%-%-%.
                   Assert.Equal("150,1,150,150,150,150", Rows(db, "SELECT COUNT(*), MIN(id), MAX(id), SUM(name LIKE '_% _%'), SUM(score BETWEEN 0 AND 100), SUM(tel LIKE '0%-%-%') FROM m"))
               End Sub)
    End Sub
End Class
