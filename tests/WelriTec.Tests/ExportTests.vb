''' <summary>
''' エクスポート（ファイル > エクスポート → Dialog_Export → 形式ごとの書き込み）。書いたファイルを読み戻す
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test writes into its own fresh temporary
    ''' folder and output files from different tests cannot collide.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    'fruitsに足す行（INSERT文）
    Private Extra As String = ""

    '開いたデータベースのテーブルをFormat（Dialog_ExportのComboBox2の番号）でエクスポートする。answersは形式ごとの保存先などへの答え
    Private Function Export(ByVal Format As Integer, ByVal ParamArray answers As Action(Of Form)()) As String
        Dim db As String = Path.Combine(Folder, "shop.db")
        ' The seed has a value with an embedded double quote (ki"wi) and a NULL price, so every
        ' export format has to deal with quoting and empty values; RunQuery must return the string
        ' "True".
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(db, "CREATE TABLE fruits(id INTEGER PRIMARY KEY, name TEXT, price REAL); INSERT INTO fruits VALUES(1,'みかん',1.5),(2,'ki""wi',NULL);" & Extra, True))
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(db, "", False, "")
                   Dim steps As New List(Of Action(Of Form))
                   ' The first handler answers the export dialog: it selects fruits in ListBox1,
                   ' presses Button1, sets the format index, then presses OK.
                   steps.Add(Sub(f)
                                 Dim d As Dialog_Export = f
                                 d.ListBox1.SelectedItem = "fruits"
                                 d.Button1.PerformClick()
                                 d.ComboBox2.SelectedIndex = Format
                                 d.OK_Button.PerformClick()
                             End Sub)
                   ' The handlers for each format, such as the destination pick and OK, follow the
                   ' dialog handler in the order their dialogs are expected.
                   steps.AddRange(answers)
                   Answer(Sub() Main.ToolStripMenuItem2.PerformClick(), steps.ToArray)
               End Sub)
        Return db
    End Function

    'CSV(Shift_JIS)：フォルダー\データベース名\テーブル名.csv
    <Fact>
    Public Sub CsvInShiftJis()
        ' Format index 0 writes into a subfolder named after the database file without its
        ' extension ("shop"). Every field is quoted, the embedded quote is doubled, and the NULL
        ' price becomes an empty quoted field.
        Export(0, Pick(Folder), OK)
        Assert.Equal({"""id"",""name"",""price""", """1"",""みかん"",""1.5""", """2"",""ki""""wi"","""""},
                     File.ReadAllLines(Path.Combine(Folder, "shop", "fruits.csv"), Text.Encoding.GetEncoding(932)))
    End Sub

    'XMLとXSD：XSDの型で読み戻せる
    <Fact>
    Public Sub XmlWithSchema()
        Dim xml As String = Path.Combine(Folder, "out.xml")
        Export(4, Pick(xml), OK)
        Dim ds As New DataSet
        ds.ReadXmlSchema(Path.ChangeExtension(xml, ".xsd"))
        ds.ReadXml(xml)
        ' Reading the schema first makes id come back as Long instead of text. The NULL price
        ' joins as an empty last field.
        Assert.Equal(GetType(Long), ds.Tables("fruits").Columns("id").DataType)
        Assert.Equal("1,みかん,1.5;2,ki""wi,", String.Join(";", ds.Tables("fruits").Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray))))
    End Sub

    'Excel：既定の97-2003形式(.xls)で保存したブックをインポートの読込（Form_ReadExcel）で読み戻す。32ビットに収まらない整数も数値で書く
    <Fact>
    Public Sub ExcelReadBackByImport()
        ' 3000000000 is larger than Int32.MaxValue (2147483647), so this extra row checks that
        ' large integers are written as numbers.
        Extra = "INSERT INTO fruits VALUES(3000000000,'big',2);"
        Dim xlsx As String = Path.Combine(Folder, "out.xls")
        Export(6, Pick(xlsx), OK)
        ' The first four bytes must match this header, which the test uses to confirm the 97-2003
        ' workbook format.
        Assert.Equal({&HD0, &HCF, &H11, &HE0}, File.ReadAllBytes(xlsx).Take(4).Select(Function(b) CInt(b)))
        UI.Run(Sub()
                   Dim r As New Form_ReadExcel(xlsx)
                   Answer(Sub() r.ShowDialog(), Sub(f)
                                                    r.ListBox1.SelectedItem = "fruits"
                                                    r.OK_Button.PerformClick()
                                                End Sub)
                   ' DataArray holds one string per row, the header row first, with cells joined
                   ' by the <$#?> separator; the NULL price of row 2 is an empty cell.
                   Assert.Equal({"id<$#?>name<$#?>price", "1<$#?>みかん<$#?>1.5", "2<$#?>ki""wi<$#?>", "3000000000<$#?>big<$#?>2"}, r.DataArray.ToArray)
               End Sub)
    End Sub

    'SQL(Shift_JIS)：テーブル名.sql を別のデータベースで実行すると同じテーブルになる
    <Fact>
    Public Sub SqlScriptRecreatesTable()
        ' With format index 7 the script is written directly into Folder as fruits.sql, not into a
        ' subfolder named after the database as CSV is.
        Dim db As String = Export(7, Pick(Folder), OK)
        Dim copy As String = Path.Combine(Folder, "copy.db")
        ' The script runs against a new, empty database file, and identical Rows output from both
        ' files shows that the schema and data round-trip.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(copy, File.ReadAllText(Path.Combine(Folder, "fruits.sql"), Text.Encoding.GetEncoding(932)), False))
        Assert.Equal(Rows(db, "SELECT * FROM fruits"), Rows(copy, "SELECT * FROM fruits"))
    End Sub

    'HTML：テーブル名.html の表
    <Fact>
    Public Sub HtmlTable()
        Export(9, Pick(Folder), OK)
        Dim html As String = File.ReadAllText(Path.Combine(Folder, "fruits.html"), Text.Encoding.UTF8)
        Assert.Contains("<td>name</td>", html)
        Assert.Contains("<td>みかん<br></td>", html)
        ' The NULL price cell is written as &nbsp;, and text cells end in <br>.
        Assert.Contains("<td>&nbsp;</td>", html)
    End Sub
End Class
