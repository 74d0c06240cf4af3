Imports System.Reflection

''' <summary>
''' 開くモーダルの画面（ダイアログ、ファイルやフォルダーの選択、メッセージ）に開いた順に答える。
''' 答えが尽きた後に開いた画面はキャンセルし、答えの数が合わなければ失敗にする（テストを止めない）
''' </summary>
Friend Module Answers
    ''' <summary>
    ''' act runs on the UI thread and normally blocks inside a modal loop; that loop still
    ''' dispatches this timer's Tick, so the answers happen while act is waiting.
    ''' </summary>
    Public Sub Answer(ByVal act As Action, ByVal ParamArray steps As Action(Of Form)())
        ' done holds every form already handled; n counts handled forms, including those cancelled
        ' as extra or as left open; wait counts the ticks that the current handled form has stayed
        ' open.
        Dim done As New HashSet(Of Form), n As Integer = 0, wait As Integer = 0
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                ' The last open, visible modal form is taken to be the one most
                                ' recently opened.
                                Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                ' When no modal is on screen, the count of waiting ticks starts
                                ' again.
                                If f Is Nothing Then wait = 0 : Exit Sub
                                If done.Contains(f) Then
                                    '答えた後も閉じない画面は5秒でキャンセル
                                    wait += 1
                                    ' After 50 ticks of 100 ms, n is raised here, so the final
                                    ' count exceeds the steps and the test fails.
                                    If wait = 50 Then n += 1 : f.DialogResult = DialogResult.Cancel
                                    Exit Sub
                                End If
                                done.Add(f)
                                wait = 0
                                n += 1
                                '画面の中から次の画面を開くことがあるので、答えはメッセージループに戻してから行う
                                If n > steps.Length Then f.BeginInvoke(Sub() f.DialogResult = DialogResult.Cancel) Else f.BeginInvoke(steps(n - 1), f)
                            End Sub
        tm.Start()
        Try
            act()
        Finally
            tm.Stop()
        End Try
        ' Fewer forms than steps leaves n short, which fails in the same way as too many.
        Assert.Equal(steps.Length, n)
    End Sub

    'メッセージなどにOK
    Public ReadOnly OK As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK

    'ファイルの選択にはファイル名を入れて保存/開く、フォルダーの選択にはフォルダーを答える
    Public Function Pick(ByVal FileName As String) As Action(Of Form)
        Return Sub(f)
                   ' Only a file dialog has a button labelled Save or Open; any other form is
                   ' treated as a folder browser.
                   Dim b As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text = "Save" OrElse x.Text = "Open")
                   If b IsNot Nothing Then
                       ' The file name box is a plain ComboBox with editable text, told apart from
                       ' the others by its exact type and its style.
                       f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                       b.PerformClick()
                   Else
                       ' The folder browser object is read from the form's non-public field owner
                       ' so that its path can be set directly.
                       Dim d As FolderBrowserDialog = f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                       d.SelectedPath = FileName
                       f.DialogResult = DialogResult.OK
                   End If
               End Sub
    End Function

    'Dialog_Import：ファイルと取り込み先（1 新しいデータベース、2 開いているデータベースの新しいテーブル、3 既存のテーブル）
    Public Function ImportFile(ByVal FileName As String, ByVal Way As Integer) As Action(Of Form)
        Return Sub(f)
                   Dim d As Dialog_Import = f
                   d.TextBox1.Text = FileName
                   Dim r() As RadioButton = {d.RadioButton1, d.RadioButton2, d.RadioButton3}
                   ' Way 1, 2 and 3 check RadioButton1, 2 and 3; any other value throws before OK
                   ' is clicked.
                   r(Way - 1).Checked = True
                   d.OK_Button.PerformClick()
               End Sub
    End Function

    'Form_Fields：作るテーブルのフィールドをそのままOK
    Public ReadOnly Fields As Action(Of Form) = Sub(f) CType(f, Form_Fields).Button1.PerformClick()

    'Dialog_SelectMDBTable：テーブルを選ぶ
    Public Function SelectTable(ByVal Table As String) As Action(Of Form)
        Return Sub(f)
                   Dim d As Dialog_SelectMDBTable = f
                   d.ListBox1.SelectedItem = Table
                   d.OK_Button.PerformClick()
               End Sub
    End Function

    'オプション（ツール → オプション）で設定を変えてOK
    Public Sub SetOption(ByVal change As Action(Of Form_Option))
        ' The option form is the only answered step, so any other modal it opens makes Answer
        ' fail.
        Answer(Sub() Main.Menu_Option.PerformClick(), Sub(f)
                                                           change(f)
                                                           CType(f, Form_Option).OK_Button.PerformClick()
                                                       End Sub)
    End Sub

    Public ReadOnly Property Main As Form_Main
        Get
            Return Global.WelriTec.My.MyProject.Forms.Form_Main
        End Get
    End Property

    Public Function Rows(ByVal db As String, ByVal sql As String) As String
        ' Only the first result table is read.
        Dim dt As DataTable = New SQLiteOperation("", False).RunSQL(db, sql, Nothing).Tables(0)
        ' Values are joined with commas and rows with semicolons, and NULL becomes empty: rows
        ' (1,'pe,ar') and (2,NULL) give "1,pe,ar;2,". A comma inside a value cannot be told apart
        ' from a separator.
        Return String.Join(";", dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function
End Module

''' <summary>
''' ファイルからのインポート（Dialog_Import → 各読込クラス → ImportData）と変換（ConversionFile）
''' </summary>
Public Class ImportTests
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Function MakeDB(ByVal name As String, ByVal sql As String) As String
        Dim f As String = Path.Combine(Folder, name)
        ' RunQuery reports success as the text True, so a failing script stops the test here.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(f, sql, True))
        Return f
    End Function

    'Shift_JISのCSVを開いているデータベースの新しいテーブルに。同じ名前のテーブルがあれば goods(1) を作って、そこに入れる
    <Fact>
    Public Sub CsvIntoNewTableBesideOneOfTheSameName()
        ' The existing goods table holds one row, so the test can show that it is left untouched.
        Dim db As String = MakeDB("a.db", "CREATE TABLE goods(id INTEGER, name TEXT); INSERT INTO goods VALUES(100,'old');")
        Dim csv As String = Path.Combine(Folder, "goods.csv")
        ' The second data line quotes pe,ar so that its comma stays inside one field, and it
        ' leaves price empty.
        File.WriteAllText(csv, "id,name,price" & vbCrLf & "1,りんご,1.5" & vbCrLf & "2,""pe,ar""," & vbCrLf, Text.Encoding.GetEncoding(932))
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   ' The steps, in order, are the import dialog, the field list for the new table,
                   ' and the closing message.
                   Answer(Sub() Main.ToolStripMenuItem3.PerformClick(), ImportFile(csv, 2), Fields, OK)
               End Sub)
        ' The quoted field comes back as one value and the empty price as NULL.
        Assert.Equal("1,りんご,1.5;2,pe,ar,", Rows(db, "SELECT * FROM [goods(1)]"))
        Assert.Equal("100,old", Rows(db, "SELECT * FROM goods"))
    End Sub

    'タブ区切りのUTF-8を既存のテーブルに追加（Form_CSVplustoTable：同じ名前の列を入れる）
    <Fact>
    Public Sub TextAppendedToExistingTable()
        ' The table's column order differs from the file's (name comes before id), and the table
        ' has an extra note column.
        Dim db As String = MakeDB("b.db", "CREATE TABLE fruits(name TEXT, id INTEGER, note TEXT); INSERT INTO fruits VALUES('old',1,'x');")
        Dim txt As String = Path.Combine(Folder, "new.txt")
        File.WriteAllText(txt, "id" & vbTab & "name" & vbCrLf & "2" & vbTab & "みかん" & vbCrLf, Text.Encoding.UTF8)
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   Answer(Sub() Main.ToolStripMenuItem3.PerformClick(), ImportFile(txt, 3),
                          Sub(f)
                              Dim d As Form_CSVplustoTable = f
                              d.ComboBox1.SelectedItem = "fruits"
                              d.OK_Button.PerformClick()
                          End Sub, OK)
               End Sub)
        ' Columns are matched by name, so 2 goes into id, みかん into name, and note stays NULL.
        Assert.Equal("old,1,x;みかん,2,", Rows(db, "SELECT * FROM fruits"))
    End Sub

    'XMLとXSDを新しいデータベースに（XSDの型で作る）
    <Fact>
    Public Sub XmlWithSchemaIntoNewDatabase()
        Dim ds As New DataSet("shop")
        Dim dt As DataTable = ds.Tables.Add("sales")
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("price", GetType(Double))
        dt.Rows.Add(1, 2.5)
        Dim xml As String = Path.Combine(Folder, "shop.xml")
        ' The schema file sits beside the XML with the same base name, shop.xsd.
        ds.WriteXmlSchema(Path.ChangeExtension(xml, ".xsd"))
        ds.WriteXml(xml)
        Dim db As String = Path.Combine(Folder, "shop.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' For a new database, the save location is asked for before the table is
                   ' chosen.
                   Answer(Sub() Main.ToolStripMenuItem3.PerformClick(), ImportFile(xml, 1), Pick(db), SelectTable("sales"), Fields, OK)
               End Sub)
        ' typeof shows that the XSD's Integer and Double became integer and real storage.
        Assert.Equal("1,2.5,integer,real", Rows(db, "SELECT id, price, typeof(id), typeof(price) FROM sales"))
    End Sub

    '別のSQLiteファイルのテーブルを開いているデータベースに（主キーも写す）
    <Fact>
    Public Sub SQLiteTableIntoOpenDatabase()
        Dim src As String = MakeDB("src.db", "CREATE TABLE items(id INTEGER PRIMARY KEY, name TEXT); INSERT INTO items VALUES(7,'ペン');")
        ' The target database already has a table t so that it can be opened.
        Dim db As String = MakeDB("c.db", "CREATE TABLE t(x);")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   Answer(Sub() Main.ToolStripMenuItem3.PerformClick(), ImportFile(src, 2), SelectTable("items"), Fields, OK)
               End Sub)
        Assert.Equal("7,ペン", Rows(db, "SELECT * FROM items"))
        ' pk = 1 shows that id is still the primary key in the copy.
        Assert.Equal("1", Rows(db, "SELECT pk FROM pragma_table_info('items') WHERE name = 'id'"))
    End Sub

    'Excelのシートを開いているデータベースに（Form_ReadExcel：1行目がフィールド名、整数の列はINTEGER）
    <Fact>
    Public Sub ExcelSheetIntoOpenDatabase()
        Dim xlsx As String = Path.Combine(Folder, "book.xlsx")
        Using wb As New ClosedXML.Excel.XLWorkbook
            Dim ws = wb.Worksheets.Add("売上")
            ' Row 1 holds the field names; row 3 leaves 品名 empty.
            ws.Cell(1, 1).Value = "id" : ws.Cell(1, 2).Value = "品名"
            ws.Cell(2, 1).Value = 1 : ws.Cell(2, 2).Value = "りんご"
            ws.Cell(3, 1).Value = 2
            wb.SaveAs(xlsx)
        End Using
        Dim db As String = MakeDB("d.db", "CREATE TABLE t(x);")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   Answer(Sub() Main.ToolStripMenuItem3.PerformClick(), ImportFile(xlsx, 2),
                          Sub(f)
                              Dim d As Form_ReadExcel = f
                              d.ListBox1.SelectedItem = "売上"
                              d.OK_Button.PerformClick()
                          End Sub, Fields, OK)
               End Sub)
        ' The empty cell becomes NULL, hence the blank between the commas.
        Assert.Equal("1,りんご,integer;2,,integer", Rows(db, "SELECT id, 品名, typeof(id) FROM 売上"))
    End Sub

    'Firebirdのファイル（組み込みのFirebirdで作る、テーブル2つ）の2つ目のテーブルを新しいデータベースに
    <Fact>
    Public Sub FdbTableIntoNewDatabase()
        Dim fdb As String = Path.Combine(Folder, "shop.fdb")
        ' ServerType=1 selects the embedded engine, loaded from the named client library; pooling
        ' is off so the file is released when the connection closes.
        Dim cs As String = "ServerType=1;User=SYSDBA;Pooling=false;ClientLibrary=libfbclient.so.2;Database=" & fdb
        FirebirdSql.Data.FirebirdClient.FbConnection.CreateDatabase(cs)
        Using c As New FirebirdSql.Data.FirebirdClient.FbConnection(cs)
            c.Open()
            ' SALES has a column default that the import is expected to carry over.
            For Each q As String In {"CREATE TABLE ITEMS(ID INTEGER NOT NULL PRIMARY KEY, NAME VARCHAR(10))", "CREATE TABLE SALES(ID INTEGER, QTY INTEGER DEFAULT 0)",
                                     "INSERT INTO ITEMS VALUES(1,'pen')", "INSERT INTO SALES VALUES(1,3)", "INSERT INTO SALES VALUES(2,5)"}
                Call New FirebirdSql.Data.FirebirdClient.FbCommand(q, c).ExecuteNonQuery()
            Next
        End Using
        Dim db As String = Path.Combine(Folder, "shop.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   Answer(Sub() Main.ToolStripMenuItem3.PerformClick(), ImportFile(fdb, 1), Pick(db), SelectTable("SALES"), Fields, OK)
               End Sub)
        ' Only the second table, SALES, is chosen, and its rows arrive unchanged.
        Assert.Equal("1,3;2,5", Rows(db, "SELECT * FROM SALES"))
        ' ID has no default, so dflt_value is empty; QTY keeps DEFAULT 0 as the SQL literal '0'.
        Assert.Equal("ID,;QTY,'0'", Rows(db, "SELECT name, dflt_value FROM pragma_table_info('SALES')"))
    End Sub

    '/mdb の変換：XMLとXSDから新しいデータベース（テーブルごと）
    <Fact>
    Public Sub ConvertXmlToDatabase()
        Dim ds As New DataSet("stock")
        ' Two tables with one row each; the Long column should arrive with integer storage.
        ds.Tables.Add("a").Columns.Add("n", GetType(Long))
        ds.Tables.Add("b").Columns.Add("s", GetType(String))
        ds.Tables("a").Rows.Add(3L)
        ds.Tables("b").Rows.Add("x")
        Dim xml As String = Path.Combine(Folder, "stock.xml")
        ds.WriteXmlSchema(Path.ChangeExtension(xml, ".xsd"))
        ds.WriteXml(xml)
        Dim db As String = Path.Combine(Folder, "stock.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   ' ConversionFile must return True, and it asks for the destination through one
                   ' file dialog followed by one message.
                   Answer(Sub() Assert.True(ConversionFile(xml)), Pick(db), OK)
               End Sub)
        Assert.Equal("3,integer", Rows(db, "SELECT n, typeof(n) FROM a"))
        Assert.Equal("x", Rows(db, "SELECT s FROM b"))
    End Sub

    '.mdf の一括変換（/mdb）はテーブルを選ばずにOKでき、保存先の選択へ進む（ここで取り消す）
    <Fact>
    Public Sub ConvertMdfNeedsNoTableChosen()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' No a.mdf is ever created; ConversionFile still returns True after the save
                   ' dialog is cancelled.
                   Answer(Sub() Assert.True(ConversionFile(Path.Combine(Folder, "a.mdf"))), Sub(f) CType(f, Dialog_ImportMDF).OK_Button.PerformClick(), Sub(f) f.DialogResult = DialogResult.Cancel)
               End Sub)
    End Sub
End Class
