Imports System.Text

''' <summary>
''' The SQL window and its result grid, .sql files and vacuum, run from the program's menus.
''' </summary>
Public Class SqlWindowTests
    Private ReadOnly Property Main As Form_Main
        Get
            Return Global.WelriTec.My.MyProject.Forms.Form_Main
        End Get
    End Property

    ''' <summary>A new database with table t1 (two rows), opened in the program.</summary>
    Private Function OpenNewDb(ByVal name As String) As String
        ' The helper starts the program itself, so each test calls only this helper first.
        UI.StartProgram()
        Dim db As String = Path.Combine(Path.GetTempPath(), name)
        ' The old file is deleted so rows from a previous run are not added on top of the two
        ' rows.
        If File.Exists(db) Then File.Delete(db)
        Call New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE t1(id INTEGER, name TEXT); INSERT INTO t1 VALUES(1,'abc'),(2,'デフ');", False)
        OpenDB(db, "", False, "")
        Return db
    End Function

    Private Function Scalar(ByVal db As String, ByVal sql As String) As Object
        Return New SQLiteOperation("", False).RunSQL(db, sql).Tables(0).Rows(0)(0)
    End Function

    Private Function RunInSqlWindow(ByVal db As String, ByVal sql As String) As Form_MyQuery
        ' Menu_Query shows the Form_RunSQL default instance. Button3 enters the statement into its
        ' history and Button2 runs it into a new Form_MyQuery result window.
        Main.Menu_Query.PerformClick()
        Dim w As Form_RunSQL = Global.WelriTec.My.MyProject.Forms.Form_RunSQL
        w.ComboBox2.SelectedItem = db
        w.CheckBox4.Checked = True
        w.TextBox2.Text = sql
        w.Button3.PerformClick()
        w.Button2.PerformClick()
        UI.Pump()
        ' The newest result window is the last Form_MyQuery among Main's MDI children.
        Return Main.MdiChildren.OfType(Of Form_MyQuery).Last
    End Function

    <Fact>
    Public Sub SqlWindowShowsResultGridAndHistory()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindow.db")
                   Dim q As Form_MyQuery = RunInSqlWindow(db, "SELECT TOWIDE(name) AS w, id FROM t1 ORDER BY id")
                   Assert.Equal("ａｂｃ", q.DataGridView1.Rows(0).Cells(0).Value)
                   ' The result window's history holds the run statement at index 1, with a
                   ' semicolon added.
                   Assert.Equal("SELECT TOWIDE(name) AS w, id FROM t1 ORDER BY id;", q.ListBox1.Items(1))
                   ' Rerun from the result window with other columns.
                   q.TextBox1.Text = "SELECT id FROM t1"
                   q.ToolStripButton1.PerformClick()
                   ' Rerunning replaces the grid's columns instead of adding to them.
                   Assert.Equal({"id"}, q.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                   q.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ResultFilterBySelectionAndClear()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowFilter.db")
                   Dim q As Form_MyQuery = RunInSqlWindow(db, "SELECT id, name FROM t1 ORDER BY id")
                   ' Row 1, cell 1 holds 'デフ', so filtering by that selection leaves one row.
                   q.DataGridView1.CurrentCell = q.DataGridView1.Rows(1).Cells(1)
                   q.Menu_FilterON.PerformClick()
                   Assert.Equal(1, q.DataGridView1.Rows.Count)
                   q.Menu_FilterOFF.PerformClick()
                   Assert.Equal(2, q.DataGridView1.Rows.Count)
                   ' A null cell filters with IS NULL, or IS NOT NULL.
                   q.TextBox1.Text = "SELECT id, name FROM t1 UNION ALL SELECT 3, NULL"
                   q.ToolStripButton1.PerformClick()
                   q.DataGridView1.CurrentCell = q.DataGridView1.Rows(2).Cells(1)
                   ' Filtering on the NULL name of row 3 raises a prompt, so the click is wrapped
                   ' in Answer.
                   Answer(Sub() q.Menu_FilterON.PerformClick())
                   Assert.Equal(1, q.DataGridView1.Rows.Count)
                   q.Menu_FilterUnDo.PerformClick()
                   q.DataGridView1.CurrentCell = q.DataGridView1.Rows(2).Cells(1)
                   ' After undo restores three rows, the "not selected" filter on the NULL cell
                   ' keeps the two rows with a name.
                   Answer(Sub() q.Menu_NonSelectFilter.PerformClick())
                   Assert.Equal(2, q.DataGridView1.Rows.Count)
                   ' A new result starts without the old result's filter parts.
                   q.TextBox1.Text = "SELECT id FROM t1"
                   q.ToolStripButton1.PerformClick()
                   q.DataGridView1.CurrentCell = q.DataGridView1.Rows(1).Cells(0)
                   ' The new result has only id. Filtering on id 2 leaves one row only if no name
                   ' condition from the last result is carried over.
                   Answer(Sub() q.Menu_FilterON.PerformClick())
                   Assert.Equal(1, q.DataGridView1.Rows.Count)
                   q.Close()
               End Sub)
    End Sub

    ' A statement over two lines enters each history list with its words apart.
    <Fact>
    Public Sub MultiLineStatementEntersHistoryWithSpaces()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowHistory.db")
                   Main.Menu_Query.PerformClick()
                   Dim w As Form_RunSQL = Global.WelriTec.My.MyProject.Forms.Form_RunSQL
                   w.ComboBox2.SelectedItem = db
                   w.CheckBox4.Checked = True
                   w.TextBox2.Text = "SELECT id" & vbCrLf & "FROM t1"
                   w.Button3.PerformClick()
                   ' In Form_RunSQL's history the line break becomes a space and a semicolon is
                   ' appended.
                   Assert.Equal("SELECT id FROM t1;", w.ListBox1.Items(w.ListBox1.Items.Count - 1))
                   w.Button2.PerformClick()
                   Dim q As Form_MyQuery = Main.MdiChildren.OfType(Of Form_MyQuery).Last
                   Assert.Equal("SELECT id FROM t1;", q.ListBox1.Items(1))
                   q.TextBox1.Text = "SELECT name" & vbCrLf & "FROM t1"
                   q.ToolStripButton1.PerformClick()
                   ' The result window's own rerun enters the statement without a semicolon, at
                   ' the next index.
                   Assert.Equal("SELECT name FROM t1", q.ListBox1.Items(2))
                   q.Close()
               End Sub)
    End Sub

    ' Searching down from the first cell reaches the last row of the result grid.
    <Fact>
    Public Sub ResultSearchReachesLastRow()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowSearch.db")
                   Dim q As Form_MyQuery = RunInSqlWindow(db, "SELECT id, name FROM t1 ORDER BY id")
                   q.DataGridView1.CurrentCell = q.DataGridView1.Rows(0).Cells(0)
                   Dim s As Form_SearchMyQuery = Global.WelriTec.My.MyProject.Forms.Form_SearchMyQuery
                   s.Show()
                   s.ComboBox1.Text = "2"
                   ' Searching "2" from cell (0,0) must move the current cell to row 1, the grid's
                   ' last row. The click is wrapped in Answer for any prompt.
                   Answer(Sub() s.Btn_Search1.PerformClick())
                   Assert.Equal(1, q.DataGridView1.CurrentCell.RowIndex)
                   s.Close()
                   q.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ResultCsvHoldsEveryColumnAndRow()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowCsv.db")
                   Dim q As Form_MyQuery = RunInSqlWindow(db, "SELECT id, name FROM t1 ORDER BY id")
                   Dim csv As String = Path.Combine(Path.GetTempPath(), "SqlWindow.csv")
                   If File.Exists(csv) Then File.Delete(csv)
                   Answer(Sub() q.ToolStripMenuItem9.PerformClick(), Pick(csv), OK)
                   ' The CSV is read as code page 932 (Shift_JIS) so 'デフ' decodes. Every field,
                   ' header included, is quoted.
                   Dim lines As String() = File.ReadAllLines(csv, Encoding.GetEncoding(932))
                   Assert.Equal({"""id"",""name""", """1"",""abc""", """2"",""デフ"""}, lines)
                   ' The toolbar's CSV button doubles inner quotes too, and a null cell is an empty field.
                   q.TextBox1.Text = "SELECT 'a""b' AS ""q""""h"", NULL AS n"
                   q.ToolStripButton1.PerformClick()
                   File.Delete(csv)
                   Answer(Sub() q.ToolStripButton2.PerformClick(), Pick(csv), OK)
                   Assert.Equal({"""q""""h"",""n""", """a""""b"","""""}, File.ReadAllLines(csv, Encoding.GetEncoding(932)))
                   q.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub IntelliSenseCompletesKeywordFromIntelliSenseDb()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowIntelliSense.db")
                   ' CodeBase is a URI, so LocalPath converts it to a file path. IntelliSense.db
                   ' is copied from the test output folder to the program's startup folder.
                   File.Copy(Path.Combine(Path.GetDirectoryName(New Uri(GetType(Form_Main).Assembly.CodeBase).LocalPath), "IntelliSense.db"), Path.Combine(Application.StartupPath, "IntelliSense.db"), True)
                   Answer(Sub() Main.Menu_Option.PerformClick(), Sub(f)
                                                                      ' CheckBox6 is set on the default Form_Option
                                                                      ' instance, and the dialog closes with OK so the
                                                                      ' setting is kept for the SQL window.
                                                                      Global.WelriTec.My.MyProject.Forms.Form_Option.CheckBox6.Checked = True
                                                                      f.DialogResult = DialogResult.OK
                                                                  End Sub)
                   Main.Menu_Query.PerformClick()
                   Dim w As Form_RunSQL = Global.WelriTec.My.MyProject.Forms.Form_RunSQL
                   ' The second line: the row is counted from the line feeds (Mono's TextBox numbers lines from 1).
                   w.TextBox2.Text = "PRAGMA;" & vbCrLf & "SEL"
                   w.TextBox2.SelectionStart = w.TextBox2.Text.Length
                   ' The caret is placed after "SEL" on the second line. Keys.L is passed as the
                   ' key just typed, and Tab then inserts the completion "SELECT".
                   ShowIntelliSense(w.TextBox2, Keys.L, w)
                   InsertIntelliSense(w.TextBox2, Keys.Tab)
                   Assert.Equal("PRAGMA;" & vbCrLf & "SELECT", w.TextBox2.Text)
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RunQueryRollsBackAndReturnsTheError()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowError.db")
                   Dim r As String = Nothing
                   ' The first INSERT succeeds and the second fails, so RunQuery with True returns
                   ' error text naming the table. The unchanged count of 2 shows the first INSERT
                   ' was rolled back as well.
                   Answer(Sub() r = New SQLiteOperation("", False).RunQuery(db, "INSERT INTO t1 VALUES(3,'x'); INSERT INTO nosuch VALUES(1);", True), OK)
                   Assert.Contains("nosuch", r)
                   Assert.Equal(2L, Scalar(db, "SELECT COUNT(*) FROM t1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SqlFileRunsOnSelectedDatabase()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowFile.db")
                   Dim sql As String = Path.Combine(Path.GetTempPath(), "SqlWindowSjis.sql")
                   ' The file is written as code page 932, and the assertion reads the row back
                   ' from the database.
                   File.WriteAllText(sql, "INSERT INTO t1 VALUES(3,'シフトJIS');", Encoding.GetEncoding(932))
                   Answer(Sub() Main.Menu_ReadSQL.PerformClick(), Pick(sql), OK)
                   Assert.Equal("シフトJIS", Scalar(db, "SELECT name FROM t1 WHERE id = 3"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DroppedSqlFileIsReadInItsEncoding()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowDrop.db")
                   Dim sql As String = Path.Combine(Path.GetTempPath(), "SqlWindowUtf8.sql")
                   ' The file is UTF-8 without a byte-order mark, so nothing in the file names its
                   ' encoding.
                   File.WriteAllText(sql, "INSERT INTO t1 VALUES(3,'ユニコード');", New UTF8Encoding(False))
                   Dim data As New DataObject(DataFormats.FileDrop, New String() {sql})
                   ' OnDragDrop is protected, so a FileDrop of the .sql file is raised on Main
                   ' through reflection. The prompt it raises is answered No, and the statement
                   ' still runs on the open database.
                   Answer(Sub() GetType(Form).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)}), Sub(f) f.DialogResult = DialogResult.No)
                   Assert.Equal("ユニコード", Scalar(db, "SELECT name FROM t1 WHERE id = 3"))
               End Sub)
    End Sub

    <Fact>
    Public Sub VacuumShrinksTheSelectedDatabaseAndListedFiles()
        UI.Run(Sub()
                   Dim db As String = OpenNewDb("SqlWindowVacuum.db")
                   ' 2000 rows of 100-byte blobs add about 200 KB. Deleting them leaves the file
                   ' at that size until it is vacuumed, so the size falls below a tenth
                   ' afterwards.
                   Dim grow As String = "CREATE TABLE big(x); WITH RECURSIVE c(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM c WHERE i < 2000) INSERT INTO big SELECT randomblob(100) FROM c; DELETE FROM big;"
                   Call New SQLiteOperation("", False).RunQuery(db, grow, False)
                   Dim before As Long = New FileInfo(db).Length
                   Answer(Sub() Main.Menu_Optimization.PerformClick(), OK)
                   Assert.True(New FileInfo(db).Length < before / 10)
                   ' The user's list: added in Dialog_VacumeFileList, run from its menu item, stored in UserVacume.
                   Call New SQLiteOperation("", False).RunQuery(db, Replace(grow, "CREATE TABLE big(x); ", ""), False)
                   Answer(Sub()
                              Main.ToolStripMenuItem11.PerformClick()
                              ' ToolStripMenuItem11 opens the list dialog. The last item of
                              ' ToolStripMenuItem10's drop-down then runs the vacuum over the
                              ' listed files.
                              Main.ToolStripMenuItem10.DropDownItems(Main.ToolStripMenuItem10.DropDownItems.Count - 1).PerformClick()
                          End Sub, Sub(f)
                                       DirectCast(f, Dialog_VacumeFileList).ListView1.Items.Add(db)
                                       DirectCast(f, Dialog_VacumeFileList).OK_Button.PerformClick()
                                   End Sub, OK)
                   Assert.True(New FileInfo(db).Length < before / 10)
                   SetSettings()
                   ' After SetSettings, the list added in the dialog is found in the UserVacume
                   ' table of the system file.
                   Assert.Equal(db, Scalar(Module_Common.SystemFile, "SELECT FileName FROM UserVacume"))
               End Sub)
    End Sub
End Class
