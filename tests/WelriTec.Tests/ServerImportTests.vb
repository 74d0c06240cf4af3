Imports MySql.Data.MySqlClient

''' <summary>
''' サーバーからのインポート（Dialog_MySQL → SetMySQLSchema、MySQLReader → ImportData）。
''' 127.0.0.1 のMariaDB（.ci/servers.sh が用意：データベース welritec_test、ユーザー welritec）を読む
''' </summary>
Public Class ServerImportTests
    ''' <summary>
    ''' Each test instance gets its own random temp folder for the SQLite file it imports into.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    'MySQLのテーブルを開いているデータベースの新しいテーブルに（主キーと型、自動採番の列も写す）
    <Fact>
    Public Sub MySQLTableIntoOpenDatabase()
        Using cn As New MySqlConnection("Server=127.0.0.1;User ID=welritec;Password=welritec;Database=welritec_test")
            cn.Open()
            ' goods is rebuilt on every run. The rows cover a non-ASCII text, a fraction, a
            ' negative TINYINT and NULLs in the numeric columns.
            Call New MySqlCommand("DROP TABLE IF EXISTS goods; CREATE TABLE goods(id INT AUTO_INCREMENT PRIMARY KEY, name VARCHAR(20) COMMENT '名前', price DOUBLE, qty TINYINT); INSERT INTO goods VALUES(1,'りんご',1.5,-3),(2,'pear',NULL,NULL);", cn).ExecuteNonQuery()
        End Using
        Dim db As String = Path.Combine(Folder, "m.db")
        ' The target database needs one table so it can be opened; goods itself is created by the
        ' import.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE t(x);", True))
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   Answer(Sub() Main.ToolStripMenuItem4.PerformClick(),
                          Sub(f)
                              Dim d As Dialog_MySQL = f
                              d.TextBox1.Text = "127.0.0.1" : d.TextBox2.Text = "welritec" : d.TextBox3.Text = "welritec" : d.TextBox4.Text = "welritec_test"
                              ' Button1 connects with the four fields and lists the server's
                              ' tables in ListBox1, so goods can be picked only after it.
                              d.Button1.PerformClick()
                              d.ListBox1.SelectedItem = "goods"
                              d.RadioButton2.Checked = True
                              d.OK_Button.PerformClick()
                          End Sub, Fields, OK)
               End Sub)
        ' Rows joins columns with commas and rows with semicolons. A NULL comes out empty, so
        ' "2,pear,," shows both NULLs were kept.
        Assert.Equal("1,りんご,1.5,-3;2,pear,,", Rows(db, "SELECT * FROM goods"))
        ' Types are mapped as INT→INTEGER and DOUBLE→REAL, with VARCHAR(20) kept as written and
        ' TINYINT→INTEGER. Only id has pk 1.
        Assert.Equal("id,INTEGER,1;name,VARCHAR(20),0;price,REAL,0;qty,INTEGER,0", Rows(db, "SELECT name, type, pk FROM pragma_table_info('goods')"))
        ' AUTO_INCREMENT becomes AUTOINCREMENT, which SQLite accepts only on an INTEGER PRIMARY
        ' KEY column.
        Assert.Contains("[id] INTEGER PRIMARY KEY AUTOINCREMENT", Rows(db, "SELECT sql FROM sqlite_master WHERE name = 'goods'"))
    End Sub
End Class
