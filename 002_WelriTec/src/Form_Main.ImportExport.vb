' Moves table data between SQLite databases and other formats from the main form. The export
' handler gathers each open tab's file and password into parallel lists, shows an export dialog,
' and sends the chosen tables to a writer for the chosen format. CSV and tab text are written
' here, and so is Access, from generated CREATE TABLE statements and row value strings; XML,
' Excel, SQL and HTML go to other writers. The two import handlers read a file or a server
' database through an ImportReader into value strings and a field list, then pass both to
' ImportData, which creates or reuses a table, inserts the rows and refreshes the open tabs. The
' remaining handlers build a view from the current grid, forward REINDEX, and keep the start form
' centered while the main form moves.
Imports WelriTec.SQLite
Imports System.IO
Imports System.Text

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports each selected table of the SQLite file into a new Access file chosen by the user.
    ''' All CREATE statements are built first, then each is run and its table filled; the index into
    ''' CreateStatements also indexes SelectedTables, so both lists must keep the same order.
    ''' </summary>
    Private Sub WriteAccess(ByVal SQLiteFileName As String, ByVal SelectedTables As List(Of String), ByVal Pass As String)
        '///Access形式ファイルへの書き込み///

        'ファイル保存するダイアログを表示する
        Dim sf As New Windows.Forms.SaveFileDialog
        ' The 1-based FilterIndex of these three entries is what CreateAccessFile receives, so
        ' reordering them changes which format is created.
        sf.Filter = "Access97形式(*.mdb)|*.mdb|Access2000形式(*.mdb)|*.mdb|Access2007形式(*.accdb)|*.accdb"
        sf.AddExtension = True
        sf.FileName = IO.Path.GetFileNameWithoutExtension(SQLiteFileName)

        'ダイアログを表示する
        If sf.ShowDialog() <> DialogResult.Cancel Then
            ' Nothing is written unless CreateAccessFile reports success.
            Dim Succeed As Boolean = CreateAccessFile(sf.FileName, sf.FilterIndex)
            If Succeed Then
                Dim SQLiteOp As New SQLiteOperation(Pass, Foreign) 'SQLiteOperationのインスタンスを作成する

                Dim CreateStatements As New List(Of String)

                For Each TBName As String In SelectedTables
                    Dim Fields As List(Of Field) = SQLiteOp.GetFields(SQLiteFileName, TBName, False, False) 'フィールドを取得
                    Dim CreateSTR As String = "CREATE TABLE [" & TBName & "]("
                    Dim PrimaryKey As String = ""
                    For Each Fld As Field In Fields
                        ' A field named ROWID is skipped so it does not become a column in the
                        ' Access table.
                        If Fld.Name = "ROWID" Then
                            Continue For
                        End If
                        Dim FieldStr As String = Fld.GetStatement(False, Field.DBType.Access)
                        ' PRIMARY KEY is stripped from each column definition and the key columns
                        ' are gathered into one table-level constraint, so a composite key is
                        ' written once; e.g. id and code both marked as keys yield PRIMARY
                        ' KEY([id],[code]).
                        If InStr(FieldStr, "PRIMARY KEY") <> 0 Then
                            FieldStr = Replace(FieldStr, "PRIMARY KEY", "")
                            If PrimaryKey = "" Then
                                PrimaryKey = "[" & Fld.Name & "]"
                            Else
                                PrimaryKey &= ",[" & Fld.Name & "]"
                            End If
                        End If

                        CreateSTR &= vbCrLf & FieldStr & ","
                    Next
                    If PrimaryKey <> "" Then
                        CreateSTR &= "PRIMARY KEY(" & PrimaryKey & "),"
                    End If
                    ' Drops the trailing comma left after the last column or key clause before
                    ' closing the statement.
                    CreateSTR = CreateSTR.Substring(0, CreateSTR.Length - 1) & vbCrLf & ");"
                    CreateStatements.Add(CreateSTR)
                Next

                For CreateCount As Integer = 0 To CreateStatements.Count - 1
                    ' A table whose CREATE fails gets no rows, and the loop moves on to the next
                    ' table.
                    Dim Succeed2 As Boolean = Access_RunQuery(sf.FileName, CreateStatements(CreateCount))

                    If Succeed2 Then
                        Dim RowValues As New List(Of String) 'ValuesStringを格納
                        Dim Values As New DataTable 'データを格納

                        ' Each row becomes one comma-joined values string: NULL for DBNull, YES or
                        ' NO for BOOLEAN fields whose value reads True or False, and otherwise a
                        ' single-quoted literal with embedded quotes doubled, e.g. O'Neil becomes
                        ' 'O''Neil'.
                        Values = SQLiteOp.OpenTable(SQLiteFileName, SelectedTables(CreateCount), "0", False, "").Tables(0)
                        ' fields3 is matched to the DataTable columns by position, so column n's
                        ' type is read from fields3(n).
                        Dim fields3 As List(Of Field) = SQLiteOp.GetFields(SQLiteFileName, SelectedTables(CreateCount), False, False)
                        For Each rw As DataRow In Values.Rows
                            '値のリストを取得
                            Dim v3 As String
                            ' The first value is built apart so every later value can be prefixed
                            ' with a comma without a leading one.
                            If rw(0) Is DBNull.Value Then
                                v3 = "NULL"
                            ElseIf fields3(0).DataType = Data.Type.BOOLEAN AndAlso rw(0) = "True" Then
                                v3 = "YES"
                            ElseIf fields3(0).DataType = Data.Type.BOOLEAN AndAlso rw(0) = "False" Then
                                v3 = "NO"
                            Else
                                v3 = "'" & Replace(CStr(rw(0)), "'", "''") & "'"
                            End If
                            For Colcount As Integer = 1 To Values.Columns.Count - 1
                                If rw(Colcount) Is DBNull.Value Then
                                    v3 &= ",NULL"
                                ElseIf fields3(Colcount).DataType = Data.Type.BOOLEAN AndAlso rw(Colcount) = "True" Then
                                    v3 &= ",YES"
                                ElseIf fields3(Colcount).DataType = Data.Type.BOOLEAN AndAlso rw(Colcount) = "False" Then
                                    v3 &= ",NO"
                                Else
                                    v3 &= ",'" & Replace(CStr(rw(Colcount)), "'", "''") & "'"
                                End If
                            Next
                            RowValues.Add(v3)
                        Next

                        ' The bracketed column list, e.g. [id],[name], is passed with the value
                        ' strings to Access_Insert for the same table.
                        Dim Fs As List(Of String) = SQLiteOp.GetFieldNames(SQLiteFileName, SelectedTables(CreateCount))
                        Dim FieldName As String = "[" & Fs(0) & "]"
                        For Count As Integer = 1 To Fs.Count - 1
                            FieldName &= ",[" & Fs(Count) & "]"
                        Next

                        Dim Inserted As Boolean = Access_Insert(sf.FileName, SelectedTables(CreateCount), FieldName, RowValues)

                        If Inserted Then
                            ' The saved message appears only when the last table's insert
                            ' succeeds.
                            If CreateCount = CreateStatements.Count - 1 Then
                                MsgBox(sf.FileName & "に保存しました。", MsgBoxStyle.Information)
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes one table to a delimited text file in a subfolder of SaveDir named after the SQLite
    ''' file. The whole file is built in memory as one string per line, header first, and written at
    ''' the end in the given encoding.
    ''' </summary>
    Private Sub WriteCSV(ByVal dem As String, ByVal SQLiteFileName As String, ByVal Pass As String, ByVal TableName As String, ByVal SaveDir As String, ByVal enc As Encoding)
        '///CSV形式での書き込み///

        Dim ext As String = ".csv"
        ' A tab delimiter gives a .txt file; every other delimiter gives .csv.
        If dem = vbTab Then
            ext = ".txt"
        End If

        'ファイルのパスを決定
        Dim FileName As String = SaveDir & "\" & IO.Path.GetFileNameWithoutExtension(SQLiteFileName) & "\" & TableName & ext

        ' With an empty SaveDir nothing is exported.
        If SaveDir <> "" Then
            If Directory.Exists(SaveDir & "\" & IO.Path.GetFileNameWithoutExtension(SQLiteFileName)) = False Then
                MkDir(SaveDir & "\" & IO.Path.GetFileNameWithoutExtension(SQLiteFileName))
            End If
            '開く
            '区切りのマーク
            Dim Mk As String
            ' csvType picks the quote mark placed around every field; any value other than None
            ' falls back to double quotes.
            Select Case csvType
                Case MarkType.DoubleQuotation
                    '二重引用符マーク
                    Mk = """"
                Case MarkType.None
                    'マーク無し
                    Mk = ""
                Case Else
                    '二重引用符マーク
                    Mk = """"
            End Select

            Dim SQLiteOp As New SQLiteOperation(Pass, Foreign) 'SQLiteOperationのインスタンスを作成する
            Dim Values As DataTable = SQLiteOp.OpenTable(SQLiteFileName, TableName, "0", False, "").Tables(0)

            With Values
                ' Datas has Rows.Count + 1 slots: slot 0 holds the header and row i goes to slot i
                ' + 1.
                Dim Datas(.Rows.Count) As String
                Dim DataCount As Integer = Datas.Length

                Dim ColumnIP As Boolean = True
                '列名の書き込み
                Form_ProgressBar.Text = Values.TableName & "のエクスポートを実行中・・・"
                Form_ProgressBar.Show()

                For Colcount = 0 To .Columns.Count - 1
                    ' A BLOB column (byte array) aborts this table before the file is opened, so
                    ' no partial file is left.
                    If .Columns(Colcount).DataType.ToString = "System.Byte[]" Then
                        MsgBox("BLOB型のフィールドを含むテーブルは変換できません。" & vbCrLf & "テーブル名：" & TableName, MsgBoxStyle.Critical)
                        Form_ProgressBar.Close()
                        Exit Sub
                    Else
                        If ColumnIP = True Then
                            ' Embedded double quotes are doubled in headers and values, even when
                            ' no quote mark is used.
                            Datas(0) = Mk & Replace(.Columns(Colcount).Caption, """", """""") & Mk
                            ColumnIP = False
                        Else
                            Datas(0) &= dem & Mk & Replace(.Columns(Colcount).Caption, """", """""") & Mk
                        End If
                    End If
                Next
                ' Here Colcount walks the rows and Rowcount walks the columns.
                For Colcount As Integer = 0 To .Rows.Count - 1
                    Form_ProgressBar.Text = Values.TableName & "のエクスポートを実行中・・・"
                    ' Percentage of rows done, e.g. row 50 of 200 gives 25; DoEvents lets the
                    ' progress form repaint inside the loop.
                    Form_ProgressBar.ProgressBar1.Value = Colcount / Values.Rows.Count * 100
                    Form_ProgressBar.Label1.Text = Colcount & "/" & Values.Rows.Count
                    Application.DoEvents()
                    ColumnIP = True

                    For Rowcount As Integer = 0 To .Columns.Count - 1
                        Dim StrNow As String
                        If .Rows(Colcount).Item(Rowcount) Is DBNull.Value Then
                            ' A null field is written as an empty value, quoted when a mark is in
                            ' use.
                            StrNow = Mk & "" & Mk
                        ElseIf .Columns(Rowcount).DataType.ToString = "System.DateTime" Then
                            ' Dates use a fixed yyyy-MM-dd HH:mm:ss form instead of the system
                            ' locale's format.
                            StrNow = Mk & CDate(.Rows(Colcount).Item(Rowcount)).ToString("yyyy-MM-dd HH:mm:ss") & Mk
                        Else
                            StrNow = Mk & Replace(.Rows(Colcount).Item(Rowcount), """", """""") & Mk
                        End If

                        If ColumnIP = True Then
                            Datas(Colcount + 1) = StrNow
                            ColumnIP = False
                        Else
                            Datas(Colcount + 1) &= dem & StrNow
                        End If
                    Next

                Next

                ' Opened with append set to False, so an existing file of the same name is
                ' replaced.
                Dim SW = My.Computer.FileSystem.OpenTextFileWriter(FileName, False, enc)
                For Each buff In Datas
                    SW.WriteLine(buff)
                Next

                SW.Close()

                Form_ProgressBar.Close()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Export menu and button handler: it lists every open tab's file and password, lets the user
    ''' pick a database, tables and format, and dispatches to the matching writer.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Export.Click, ToolStripMenuItem2.Click
        Dim SQLiteFileNames As New List(Of String)
        Dim Pass As New List(Of String)
        ' Both lists follow tab order; Pass is later indexed by the export dialog's ComboBox1
        ' selection, so the dialog must list the files in the same order.
        For Each sb As TabPage In Form_Tables.TabControl1.TabPages
            Dim tb As TabPageEX = sb
            SQLiteFileNames.Add(tb.SQLiteFileName)
            Pass.Add(tb.Password)
        Next
        Dim dl As New Dialog_Export(SQLiteFileNames, Pass)
        dl.StartPosition = FormStartPosition.CenterParent
        If dl.ShowDialog() <> DialogResult.Cancel Then
            '選択するテーブルのFullpath配列を取得する
            Dim selectT As New List(Of String)
            ' ListBox2 holds the tables the user chose to export.
            For Each lbb As String In dl.ListBox2.Items
                'テーブル名を取得
                selectT.Add(lbb)
            Next
            'selectTを使用し選択されたテーブルのCSV書き込みを行う
            Dim SQLPath As String = dl.ComboBox1.Text

            'EXPつで各ファイル形式で書き込むデータを取得

            'エクスポートタイプに集中
            Select Case dl.ComboBox2.SelectedIndex
                ' Indexes 0 to 3 are delimited text, comma or tab, each in code page 932 or UTF-8;
                ' each asks for a folder and writes one file per table.
                Case 0
                    'csv
                    Dim dlf3 As New FolderBrowserDialog
                    ' Cancelling the folder dialog leaves the Select, skipping both the export and
                    ' the message.
                    If dlf3.ShowDialog = DialogResult.Cancel Then
                        Exit Select
                    End If
                    For Each SelectName As String In selectT
                        WriteCSV(",", SQLPath, Pass(dl.ComboBox1.SelectedIndex), SelectName, dlf3.SelectedPath, System.Text.Encoding.GetEncoding(932))
                    Next
                    ' The message names the subfolder that WriteCSV writes into.
                    MsgBox(dlf3.SelectedPath & "\" & System.IO.Path.GetFileNameWithoutExtension(SQLPath) & "に保存しました。", MsgBoxStyle.Information)
                Case 1
                    'csv
                    Dim dlf3 As New FolderBrowserDialog
                    If dlf3.ShowDialog = DialogResult.Cancel Then
                        Exit Select
                    End If
                    For Each SelectName As String In selectT
                        WriteCSV(",", SQLPath, Pass(dl.ComboBox1.SelectedIndex), SelectName, dlf3.SelectedPath, System.Text.Encoding.UTF8)
                    Next
                    MsgBox(dlf3.SelectedPath & "\" & System.IO.Path.GetFileNameWithoutExtension(SQLPath) & "に保存しました。", MsgBoxStyle.Information)
                Case 2
                    'txt
                    Dim dlf3 As New FolderBrowserDialog
                    If dlf3.ShowDialog = DialogResult.Cancel Then
                        Exit Select
                    End If
                    For Each SelectName As String In selectT
                        WriteCSV(vbTab, SQLPath, Pass(dl.ComboBox1.SelectedIndex), SelectName, dlf3.SelectedPath, System.Text.Encoding.GetEncoding(932))
                    Next
                    MsgBox(dlf3.SelectedPath & "\" & System.IO.Path.GetFileNameWithoutExtension(SQLPath) & "に保存しました。", MsgBoxStyle.Information)
                Case 3
                    'txt
                    Dim dlf3 As New FolderBrowserDialog
                    If dlf3.ShowDialog = DialogResult.Cancel Then
                        Exit Select
                    End If
                    For Each SelectName As String In selectT
                        WriteCSV(vbTab, SQLPath, Pass(dl.ComboBox1.SelectedIndex), SelectName, dlf3.SelectedPath, System.Text.Encoding.UTF8)
                    Next
                    MsgBox(dlf3.SelectedPath & "\" & System.IO.Path.GetFileNameWithoutExtension(SQLPath) & "に保存しました。", MsgBoxStyle.Information)
                Case 4
                    'xml
                    WriteXML(SQLPath, Pass(dl.ComboBox1.SelectedIndex), selectT)
                Case 5
                    'Access
                    WriteAccess(SQLPath, selectT, Pass(dl.ComboBox1.SelectedIndex))
                Case 6
                    'ExcelxXLSXで保存
                    WriteExcel(SQLPath, Pass(dl.ComboBox1.SelectedIndex), selectT)
                ' Cases 7 and 8 differ only in the encoding passed: Nothing or UTF-8.
                Case 7
                    'SQL形式で保存
                    WriteSQL(SQLPath, Pass(dl.ComboBox1.SelectedIndex), selectT, Nothing)
                Case 8
                    'SQL形式(UTF-8)で保存
                    WriteSQL(SQLPath, Pass(dl.ComboBox1.SelectedIndex), selectT, System.Text.Encoding.UTF8)
                Case 9
                    'HTML形式で保存
                    WriteHTML(SQLPath, Pass(dl.ComboBox1.SelectedIndex), selectT)
            End Select
        End If
        ' Disposed whether or not the dialog was cancelled.
        dl.Dispose()
    End Sub

    ''' <summary>
    ''' Import handler: the dialog picks a source file, a reader and a target database, and the rows
    ''' read are passed to ImportData.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click, btn_Import.Click
        Dim SQLiteFileNames As New List(Of String)
        Dim Pass As New List(Of String)
        For Each sb As TabPage In Form_Tables.TabControl1.TabPages
            Dim tb As TabPageEX = sb
            SQLiteFileNames.Add(tb.SQLiteFileName)
            Pass.Add(tb.Password)
        Next

        Dim idlg As New Dialog_Import(SQLiteFileNames, Pass)
        idlg.StartPosition = FormStartPosition.CenterParent
        idlg.TextBox1.Text = ""

        If idlg.ShowDialog <> DialogResult.Cancel Then
            Dim TableName As String = ""
            Dim Fields As List(Of Field) = Nothing
            ' TableName and Fields are passed in empty; what Read leaves in them, along with the
            ' returned value strings, becomes the target table name and schema for ImportData.
            Dim Values As List(Of String) = idlg.Reader.Read(idlg.ImportFileName, TableName, idlg.ReadType, Fields)

            Dim TargetPass As String = ""
            ' With RadioButton1 checked the target gets an empty password; otherwise it uses the
            ' password of the open file chosen in ComboBox1.
            If idlg.RadioButton1.Checked = False Then
                TargetPass = Pass(idlg.ComboBox1.SelectedIndex)
            End If

            Dim Succeed As Boolean = ImportData(idlg.SQLiteFileName, TargetPass, TableName, Values, Fields, idlg.ReadType)

            If Succeed = True Then
                MsgBox("インポートを完了しました。", MsgBoxStyle.Information)
            End If
        End If
        idlg.Dispose()
    End Sub
    ''' <summary>
    ''' Imports every DataTable in the dialog's MyDataSet from a server database, one table at a
    ''' time, each through a reader chosen by the dialog's source type.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        'MySQLから取り込み
        Dim SQLiteFileNames As New List(Of String)
        Dim Pass As New List(Of String)
        For Each sb As TabPage In Form_Tables.TabControl1.TabPages
            Dim tb As TabPageEX = sb
            SQLiteFileNames.Add(tb.SQLiteFileName)
            Pass.Add(tb.Password)
        Next
        Dim idlg As New Dialog_MySQL
        idlg.Passwords = New List(Of String)
        For i As Integer = 0 To SQLiteFileNames.Count - 1
            idlg.ComboBox1.Items.Add(SQLiteFileNames(i))
            idlg.Passwords.Add(Pass(i))
        Next
        If idlg.ShowDialog <> DialogResult.Cancel Then
            Dim AddedTabCount As Integer = 0
            For Each Table As DataTable In idlg.MyDataSet.Tables
                Dim Fields As List(Of Field) = Nothing
                Dim ir As ImportReader = Nothing
                ' The source text picks a schema loader and a reader; the schema call is handed
                ' the table name and Fields, and only the Oracle branch leaves out TextBox1.
                Select Case idlg.ToolStripDropDownButton1.Text
                    Case "MySQL"
                        SetMySQLSchema(idlg.TextBox1.Text, idlg.TextBox2.Text, idlg.TextBox3.Text, idlg.TextBox4.Text, Table.TableName, Fields)
                        ir = New MySQLReader(Table)
                    Case "SQL Server"
                        SetSQLServerSchema(idlg.TextBox1.Text, idlg.TextBox2.Text, idlg.TextBox3.Text, idlg.TextBox4.Text, Table.TableName, Fields)
                        ir = New SQLServerReader(Table)
                    Case "postgreSQL"
                        SetpostgreSchema(idlg.TextBox1.Text, idlg.TextBox2.Text, idlg.TextBox3.Text, idlg.TextBox4.Text, Table.TableName, Fields, idlg.ToolStripTextBox1.Text)
                        ir = New postgreReader(Table)
                    Case "Oracle"
                        SetOraSchema(idlg.TextBox2.Text, idlg.TextBox3.Text, idlg.TextBox4.Text, Table.TableName, Fields)
                        ir = New OracleReader(Table)
                End Select
                ' The file name is empty because the rows come from the DataTable given to the
                ' reader.
                Dim Values As List(Of String) = ir.Read("", Table.TableName, idlg.ReadType, Fields)
                Dim TargetPass As String = ""
                If idlg.RadioButton1.Checked = False Then
                    TargetPass = Pass(idlg.ComboBox1.SelectedIndex)
                End If
                ' When more than one table is imported, AutoImport is passed as True to ImportData
                ' for every table.
                Dim OverAutoImp As Boolean = False
                If idlg.MyDataSet.Tables.Count > 1 Then
                    OverAutoImp = True
                End If
                Dim Succeed As Boolean = ImportData(idlg.SQLiteFileName, TargetPass, Table.TableName, Values, Fields, idlg.ReadType, OverAutoImp)
                If Succeed = True Then
                    AddedTabCount += 1
                    ' With several tables the message appears once, when the success count reaches
                    ' the table count; e.g. three tables all imported show it after the third.
                    If Not OverAutoImp OrElse AddedTabCount = idlg.MyDataSet.Tables.Count Then
                        MsgBox("インポートを完了しました。", MsgBoxStyle.Information)
                    End If
                End If
            Next

        End If
        idlg.Dispose()
    End Sub
    ''' <summary>
    ''' Creates or reuses a table and inserts DataArray into it, returning True only if the insert
    ''' succeeds. ReadType Mod 3 picks the mode: 0 and 1 create the table in SQLiteFileName, while 2
    ''' points SQLiteFileName at SelectedDB, and because it is ByRef the caller's variable changes
    ''' too.
    ''' </summary>
    Public Function ImportData(ByRef SQLiteFileName As String, ByVal Password As String, ByVal TbName As String, ByVal DataArray As List(Of String), ByVal Fields As List(Of Field), ByVal ReadType As ImportReader.ReadType, Optional ByVal AutoImport As Boolean = False) As Boolean
        Dim Succeed As Boolean = False

        If DataArray Is Nothing Then
            Return False
        End If

        ' e.g. ReadType 4 gives 4 Mod 3 = 1.
        Dim CreateWay As Integer = ReadType Mod 3

        Dim SQLiteOp As New SQLiteOperation(Password, Foreign) 'SQLiteOperationのインスタンスを作成する

        Dim Value As String = DataArray(0)

        If CreateWay <= 1 Then
            ' A failed CreateTable ends the import before any insert or vacuum.
            If Not CreateTable(TbName, Fields, SQLiteFileName, SQLiteOp, AutoImport) Then
                Return False
            End If
        Else
            SQLiteFileName = SelectedDB
        End If

        Dim Succeed2 As Boolean = SQLiteOp.CSVInsert(SQLiteFileName, TbName, DataArray)

        If Succeed2 Then
            ' In mode 1, when a database is selected, the new table is appended to the selected
            ' tab's list with image 0.
            If CreateWay = 1 And Succeed2 = True And SelectedDB <> "" Then
                Dim tb As TabPageEX = Form_Tables.TabControl1.SelectedTab
                Dim lvi As ListViewItem = tb.TableList.Items.Add(TbName)
                lvi.ImageIndex = 0
            End If
            Succeed = True

            ' Mode 0 passes the file through CheckOpened and then opens it; mode 1 reloads the
            ' selected tab instead.
            If CreateWay = 0 Then
                CheckOpened(SQLiteFileName, True)
                ' The new file is opened with the import password it was created with.
                OpenDB(SQLiteFileName, Password, True, "")
            ElseIf CreateWay = 1 Then
                Dim TabPage As TabPageEX = Form_Tables.TabControl1.SelectedTab
                TabPage.ReLoad()
            End If
        End If

        ' Vacuum runs whenever AutoVaccum is set and table creation got through, whether or not
        ' the insert succeeded.
        If AutoVaccum Then
            SQLiteOp.Vacuum(SQLiteFileName)
        End If

        Return Succeed
    End Function
    ''' <summary>
    ''' Builds a CREATE VIEW from the grid in the selected data-grid form: visible columns in order,
    ''' each with its column comment as a trailing SQL line comment, and the grid's filter as the
    ''' WHERE clause.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        If Form_Start.IsShown Then
            Form_Start.Close()
        End If
        If SelectedForm_DataGridView IsNot Nothing Then
            Dim DGVForm As Form_DataGridView = SelectedForm_DataGridView
            With DGVForm.SelectedDGV
                Dim sql As String = "SELECT "
                Dim lb As New List(Of String)
                Dim nb As New List(Of String)
                For i As Integer = 0 To .Columns.Count - 1
                    'パスワードマスク列スキップ
                    If .Columns(i).Visible = True Then

                        lb.Add(.Columns(i).HeaderText)

                        ' nb stays aligned with lb, one entry per visible column, empty when the
                        ' column has no comment.
                        If Not .Comments(i) Is Nothing AndAlso .Comments(i).Length > 0 Then
                            nb.Add(" -- " & .Comments(i))
                        Else
                            nb.Add("")
                        End If
                    End If
                Next

                Dim tb As DataTable = .DataSource
                tb.TableName = .TableName

                Dim ProductSelect As Boolean = False
                ' When the visible count equals the table's column count less five, the query
                ' selects * instead of naming the columns.
                If lb.Count = tb.Columns.Count - 5 Then
                    sql &= "*"
                    ProductSelect = True
                Else
                    Dim v As String
                    If lb.Count = 1 Then
                        v = "[" & lb(0) & "]" & nb(0)
                    Else
                        ' The comma goes before the comment so the -- comment cannot swallow it;
                        ' e.g. column a with comment x, then b, gives "[a], -- x" followed by a
                        ' tab-indented "[b]".
                        v = "[" & lb(0) & "]," & nb(0)
                    End If
                    For Colcount As Integer = 1 To lb.Count - 1
                        If Colcount < lb.Count - 1 Then
                            v &= vbCrLf & vbTab & "[" & lb(Colcount) & "]," & nb(Colcount)
                        Else
                            v &= vbCrLf & vbTab & "[" & lb(Colcount) & "]" & nb(Colcount)
                        End If
                    Next
                    sql &= v
                End If
                ' With SELECT * and a Nothing filter no view is built; otherwise the FROM and
                ' optional WHERE parts follow.
                If ProductSelect = False Or .IndiviFilter IsNot Nothing Then
                    If ProductSelect = False Then
                        sql &= vbCrLf & "FROM " & vbCrLf & vbTab
                    Else
                        sql &= " FROM "
                    End If
                    sql &= "[" & tb.TableName & "]"
                    ' A Nothing filter compares equal to "" in VB, so the statement then ends
                    ' without WHERE.
                    If .IndiviFilter <> "" Then
                        ' Each AND in the filter starts a new indented line.
                        sql &= " " & vbCrLf & "WHERE " & vbCrLf & vbTab & Replace(.IndiviFilter, " AND ", " AND " & vbCrLf & vbTab) & ";"
                    Else
                        sql &= ";"
                    End If

                    ' The default name is the table name plus a suffix; an empty answer or Cancel
                    ' creates nothing.
                    Dim v As String = InputBox("作成するビューの名前を入力してください。", "ビューの作成", tb.TableName & "のビュー")
                    If v <> "" Then
                        Dim SQLiteOp As New SQLiteOperation(DGVForm.ParentTabEX.Password, Foreign)
                        Dim rs As String = SQLiteOp.RunQuery(.SQLiteFileName, "CREATE VIEW [" & Trim(v) & "] AS " & vbCrLf & sql, True)
                        ' RunQuery reports success as the string "True"; the table list then
                        ' reloads and the new view opens in the grid form.
                        If rs = "True" Then
                            Form_Tables.SelectedListView.TabEX.ReLoad()
                            DGVForm.ADD(True, Trim(v), "0", CType(Nothing, DataTable))
                        End If
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub ToolStripButton_REINDEX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton_REINDEX.Click
        ' Runs the table form's REINDEX button handler, so both buttons share one action.
        Form_Tables.ToolStripButton_REINDEX.PerformClick()
    End Sub
    Private Sub Form_Main_Move(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Move
        ' Centers the start form horizontally on the main form and vertically on its client area,
        ' offset by Panel2's top; e.g. Left 100, Width 800 and a 400-wide start form put it at x
        ' 300.
        Form_Start.Location = New Point(Me.Left + Me.Width / 2 - Form_Start.Width / 2, Me.Top + Panel2.Top + Me.ClientRectangle.Height / 2 - Form_Start.Height / 2)
    End Sub
End Class
