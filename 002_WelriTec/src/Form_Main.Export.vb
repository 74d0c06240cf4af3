' Code behind the main window's search, help, table-SQL and export commands. Each export routine
' takes an SQLite file name, a password and a table list, and opens every table through
' SQLiteOperation. It then writes the tables out as HTML, an SQL script, an Excel workbook driven
' through late-bound COM, or XML with an XSD schema. HTML and SQL produce one file per table in a
' folder the user picks, while Excel and XML produce one file the user names. Progress goes to the
' shared Form_ProgressBar, and Application.DoEvents inside the row loops lets it repaint during
' long exports.
Imports System.IO
Imports System.Text

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region " テーブル "

#Region " ラッパー "

#Region " Fields "




#End Region


#Region " Controls の設定・参照 "

#End Region


#End Region

#End Region


#Region " その他 - 検索 - ヘルプ - エクスポート（テーブルリスト参照）"

    ''' <summary>
    ''' Handles both the menu item and the toolbar button. The loop checks every open form, so an
    ''' already open search dialog can be refilled and the full reset below can also run in the same
    ''' click.
    ''' </summary>
    Private Sub Menu_Search_Click(sender As System.Object, e As System.EventArgs) Handles Menu_Search.Click, btn_Search.Click

        Dim fl As Boolean = False
        ' If the search dialog is already open, it only receives the current cell's value (none
        ' from a BLOB). Any open grid window sets fl, and fl leads to the full reset below.
        For Each fr As Form In System.Windows.Forms.Application.OpenForms
            If fr.Name = "Form_Search" And SelectedForm_DataGridView IsNot Nothing Then
                If SelectedForm_DataGridView.SelectedDGV.CurrentCell.Value IsNot DBNull.Value And SelectedForm_DataGridView.SelectedDGV.FieldsInfo(SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex).DataType <> SQLite.Data.Type.BLOB Then
                    '選択したDataGridにフォーカスがあり、選択セルに値がある 場合
                    Form_Search.Activate()
                    ' Tab 0 of the search dialog is fed through ComboBox1 and the other tab
                    ' through ComboBox3. Focus is moved first so the text lands in the box the
                    ' user will type into.
                    If Form_Search.TabControl1.SelectedIndex = 0 Then
                        Form_Search.ComboBox1.Focus()
                        Form_Search.ComboBox1.Text = SelectedForm_DataGridView.SelectedDGV.CurrentCell.Value
                    Else
                        Form_Search.ComboBox3.Focus()
                        Form_Search.ComboBox3.Text = SelectedForm_DataGridView.SelectedDGV.CurrentCell.Value
                    End If
                End If
            ElseIf fr.Name.StartsWith("Form_DataGridView") Then
                fl = True
            End If
        Next

        ' Reopens the search dialog in its default collapsed layout, seeded with the current
        ' cell's text. OldTextStr stays empty for NULL or BLOB cells, so no binary or null value
        ' is pushed into the combo boxes.
        If fl Then
            Dim OldTextStr As String
            With SelectedForm_DataGridView.SelectedDGV
                '置換する文字列を取り出し
                If .CurrentCell.Value Is DBNull.Value Or .FieldsInfo(.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB Then
                    OldTextStr = ""
                Else
                    OldTextStr = .CurrentCell.Value
                    '（検索オプションフォームがActiveになると選択が解除されるので）選択する
                    SelectedForm_DataGridView.dgv.Rows(.CurrentCell.RowIndex).Cells(.CurrentCell.ColumnIndex).Selected = True
                End If
            End With
            Form_Search.ComboBox1.Text = OldTextStr
            Form_Search.ComboBox3.Text = OldTextStr
            ' Both option groups shrink to 8 pixels and the form height to 205, giving the
            ' collapsed look. The option buttons get the first image and Btn_OpenOption1 gets Tag
            ' 0, with tab 0 selected.
            Form_Search.GroupBox1.Height = 8
            Form_Search.GroupBox2.Height = 8
            Form_Search.TabControl1.SelectedIndex = 0
            Form_Search.Height = 205
            Form_Search.Btn_OpenOption1.BackgroundImage = Form_Search.ImageList1.Images(0)
            Form_Search.Btn_OpenOption2.BackgroundImage = Form_Search.ImageList1.Images(0)
            Form_Search.Btn_OpenOption1.Tag = 0
            ' Places the dialog 50 pixels right of and below the main window's top-left corner.
            Form_Search.Location = New Point(Left + 50, Top + 50)
            Form_Search.Show()

        End If

    End Sub

    Private Sub Menu_HTMLHelp_Click(sender As System.Object, e As System.EventArgs) Handles Menu_HTMLHelp.Click, btn_Help.Click

        ' The help page is expected in a help folder under the executable's folder. Process.Start
        ' opens it with whatever program the shell associates with .html.
        Dim HTMLPath As String = Application.StartupPath & "\help\index.html"

        If File.Exists(HTMLPath) Then
            System.Diagnostics.Process.Start(HTMLPath)
        Else
            MsgBox(HTMLPath & "が見つかりません", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Builds each table's page in a StringBuilder and writes it only once the page is complete.
    ''' The page has a header row of field names and then one tr per DataRow, with every non-null
    ''' value passed through TextToHtml.GetHTML.
    ''' </summary>
    Private Sub WriteHTML(SQLiteFileName As String, Pass As String, TableList As List(Of String))

        Using FBD As New FolderBrowserDialog
            If FBD.ShowDialog() <> DialogResult.Cancel Then
                Dim HTMLFileName As String
                Dim dt As DataTable
                For Each Table As String In TableList
                    ' The table name goes into the file name unchanged, and an existing file of
                    ' that name is overwritten by the writer below.
                    HTMLFileName = FBD.SelectedPath & "\" & Table & ".html"
                    'インスタンス生成
                    Dim S As New SQLiteOperation(Pass, Foreign)

                    'すすみ状況を表示
                    With Form_ProgressBar
                        ' The title starts with the first table's name. Inside the row loop it is
                        ' replaced by the name of the table being exported.
                        .Text = TableList(0) & "のエクスポートを実行中・・・"
                        .Show()
                    End With

                    Dim TargetStr As New StringBuilder
                    Dim HTMLStr As String = "<html>" & vbCrLf &
                                            "<head>" & vbCrLf &
                                            "<meta http-equiv=" & Chr(34) &
                                            "Content-Type" & Chr(34) &
                                            " content=" & Chr(34) &
                                            "text/html; charset=UTF-8" & Chr(34) &
                                            ">" & vbCrLf &
                                            "</head>" & vbCrLf &
                                            "<body>" & vbCrLf &
                                            "<table border=" & Chr(34) & "1" & Chr(34) & ">"
                    TargetStr.AppendLine(HTMLStr)
                    'フィールド名取得
                    TargetStr.AppendLine("<tr>")
                    ' Header cells come from GetFieldNames while data cells follow dt's column
                    ' order, so both must list the same columns in the same order for the page to
                    ' line up.
                    For Each FileldName As String In S.GetFieldNames(SQLiteFileName, Table)
                        TargetStr.AppendLine("<td>" & FileldName & "</td>")
                    Next
                    TargetStr.AppendLine("</tr>")
                    'テーブルオープン
                    dt = S.OpenTable(SQLiteFileName, Table, 0, False, "").Tables(Table)
                    'すすみ状況表示用
                    Dim ProgressCount As Integer = 0

                    Dim LineSum As Long = 0
                    For Each row As DataRow In dt.Rows
                        ProgressCount += 1
                        With Form_ProgressBar
                            .Text = (Table & "のエクスポートを実行中・・・")
                            ' The percentage is a Double rounded into the Integer Value. For
                            ' example, row 3 of 12 gives 3 / 12 * 100 = 25. A table with no rows
                            ' never enters the loop, so no division by zero happens.
                            .ProgressBar1.Value = ProgressCount / dt.Rows.Count * 100
                            .Label1.Text = CStr(ProgressCount) & "/" & CStr(dt.Rows.Count)
                        End With
                        ' DoEvents lets the progress form repaint. It also lets other UI input run
                        ' while the export is still in progress.
                        Application.DoEvents()
                        Dim InsertStr As String = "<tr>"

                        For i As Integer = 0 To dt.Columns.Count - 1
                            If Not IsDBNull(row.Item(i)) Then
                                InsertStr &= vbCrLf &
                                                "<td>" & TextToHtml.GetHTML((row.Item(i))) & "</td>"
                            Else
                                ' NULL becomes &nbsp; rather than an empty td, so the cell still
                                ' shows its border in browsers.
                                InsertStr &= vbCrLf &
          "<td>&nbsp;</td>"
                            End If
                        Next
                        InsertStr &= vbCrLf &
    "</tr>"
                        TargetStr.AppendLine(InsertStr)
                    Next
                    TargetStr.AppendLine("</table>" & vbCrLf & "</body>" & vbCrLf & "</html>")
                    'HTMLファイルに書き込み
                    Dim SW As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(HTMLFileName, False, System.Text.Encoding.UTF8)
                    SW.Write(TargetStr.ToString)
                    SW.Close()
                Next
                'すすみ状況を表示
                With Form_ProgressBar
                    ' The final status stays visible for one DoEvents pass before the shared
                    ' progress form is closed and the completion message appears.
                    .Text = "ファイルに出力しています。。。"
                    .ProgressBar1.Value = 100
                End With
                Application.DoEvents()
                'すすみ状況を終了
                Form_ProgressBar.Close()
                MsgBox("エクスポートを完了しました。", MsgBoxStyle.Information)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Writes one .sql script per table, made of BEGIN TRANSACTION, the table's definition from
    ''' GetTableSQL, one INSERT per row from S.InsertStr, and COMMIT. When no encoding is passed,
    ''' code page 932 is used.
    ''' </summary>
    Private Sub WriteSQL(SQLiteFileName As String, Pass As String, TableList As List(Of String), Optional enc As System.Text.Encoding = Nothing)

        Dim FBD As New FolderBrowserDialog
        If FBD.ShowDialog() <> DialogResult.Cancel Then
            Dim SQLFileName As String
            Dim dt As DataTable
            For Each Table As String In TableList
                SQLFileName = FBD.SelectedPath & "\" & Table & ".sql"
                'インスタンス生成
                Dim S As New SQLiteOperation(Pass, Foreign)
                'ファイルオープン
                Dim SW As StreamWriter
                If enc Is Nothing Then
                    SW = My.Computer.FileSystem.OpenTextFileWriter(SQLFileName, False, System.Text.Encoding.GetEncoding(932))
                Else
                    SW = My.Computer.FileSystem.OpenTextFileWriter(SQLFileName, False, enc)
                End If

                'すすみ状況を表示
                With Form_ProgressBar
                    .Text = TableList(0) & "のエクスポートを実行中・・・"
                    .Show()
                End With

                Dim TargetStr As New StringBuilder
                ' Because the definition comes before the inserts inside one transaction, running
                ' the script recreates the table and all its rows in a single commit.
                TargetStr.Append("BEGIN TRANSACTION;" & vbCrLf &
                                 S.GetTableSQL(SQLiteFileName, Table) & vbCrLf)
                Dim FieldNames As List(Of String) = S.GetFieldNames(SQLiteFileName, Table)
                'テーブルオープン
                dt = S.OpenTable(SQLiteFileName, Table, 0, False, "").Tables(Table)
                'すすみ状況表示用
                Dim ProgressCount As Integer = 0

                Dim LineSum As Long = 0
                For Each row As DataRow In dt.Rows
                    ProgressCount += 1
                    With Form_ProgressBar
                        .Text = (Table & "のエクスポートを実行中・・・")
                        .ProgressBar1.Value = ProgressCount / dt.Rows.Count * 100
                        .Label1.Text = CStr(ProgressCount) & "/" & CStr(dt.Rows.Count)
                    End With
                    Application.DoEvents()
                    '値取得
                    Dim Values As New List(Of String)
                    ' Values keeps the column order of dt. NULL is passed as Nothing so InsertStr
                    ' can render it. Date and DateTime values use MyDateTimeFormat, and every
                    ' other value goes through CStr.
                    For i As Integer = 0 To dt.Columns.Count - 1
                        If Not IsDBNull(row.Item(i)) Then
                            'DATETIME DATE型の場合
                            If dt.Columns(i).DataType = GetType(DateTime) _
                                Or dt.Columns(i).DataType = GetType(Date) Then
                                Values.Add(Format(row.Item(i), MyDateTimeFormat))
                            Else
                                Values.Add(CStr(row.Item(i)))
                            End If
                        Else
                            Values.Add(Nothing)
                        End If
                    Next
                    'インサート文生成
                    Dim InsertStr = vbCrLf & S.InsertStr(Table, FieldNames, Values)
                    '1行が64MB超えたら書き込み
                    LineSum = LineSum + InsertStr.Length
                    ' LineSum counts characters, not bytes. Once the buffer passes 64,000,000
                    ' characters it is written out and replaced, so memory use stays bounded on
                    ' large tables. The rest is written after COMMIT is appended.
                    If LineSum > 64000000 Then
                        SW.WriteLine(TargetStr)
                        TargetStr = New StringBuilder
                        LineSum = 0
                    End If
                    TargetStr.Append(InsertStr)
                Next
                ' Ends the last INSERT's line before COMMIT closes the transaction opened at the
                ' top of the script.
                TargetStr.Append(Chr(13) &
                                 Chr(10))
                TargetStr.Append("COMMIT;")
                'SQLファイルに書き込み
                SW.WriteLine(TargetStr)
                ' Each table's writer is closed before the next table's file is opened.
                SW.Close()
            Next
            'すすみ状況を表示
            With Form_ProgressBar
                .Text = "ファイルに出力しています。。。"
                .ProgressBar1.Value = 100
            End With
            Application.DoEvents()
            'すすみ状況を終了
            Form_ProgressBar.Close()
            MsgBox("エクスポートを完了しました。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Exports all tables into one workbook, one sheet per table. Tables are visited from last to
    ''' first. Worksheets.Add without arguments inserts a sheet before the active one and activates
    ''' it, so Worksheets(1) is always the newest sheet and the final sheet order matches TableList.
    ''' </summary>
    Private Sub WriteExcel(SQLiteFileName As String, Pass As String, TableList As List(Of String))
        Dim SFD As New SaveFileDialog
        SFD.Filter = "Excel97-2003形式(*.xls)|*.xls|Excel2007形式(*.xlsx)|*.xlsx"
        SFD.FileName = Path.GetFileNameWithoutExtension(SQLiteFileName)
        If SFD.ShowDialog() <> DialogResult.Cancel Then

            Dim oExcel = CreateObject("Excel.Application")
            oExcel.Workbooks.Add()
            ' Deletes from the highest index down to 2 so the indices still to be deleted don't
            ' shift. This leaves exactly one sheet whatever Excel's default sheet count is.
            For i As Integer = oExcel.Workbooks(1).Sheets.Count To 2 Step -1
                oExcel.Workbooks(1).Sheets(i).Delete
            Next i

            'すすみ状況表示用
            Dim SheetSum As Integer
            Dim ProgressCount As Integer = 0
            Dim S As New SQLiteOperation(Pass, Foreign)
            SheetSum = TableList.Count
            With Form_ProgressBar
                .Text = (TableList(TableList.Count - 1) & "のエクスポートを実行中・・・")
                .Show()
            End With
            For Table As Integer = TableList.Count - 1 To 0 Step -1
                With Form_ProgressBar
                    ' With 4 tables, the first pass (Table = 3) shows (4 - 3) / 4 * 100 = 25 and
                    ' 1/4. The last pass (Table = 0) shows 100 and 4/4.
                    .ProgressBar1.Value = (SheetSum - Table) / SheetSum * 100
                    .Label1.Text = CStr(SheetSum - Table) & "/" & CStr(SheetSum)
                End With
                Application.DoEvents()

                ' The first pass reuses the one sheet left after the deletions. Every later pass
                ' adds a new sheet at the front.
                If Table < TableList.Count - 1 Then
                    oExcel.Workbooks(1).Worksheets.Add()
                End If
                Dim sheet = oExcel.Workbooks(1).Worksheets(1)
                sheet.name = TableList(Table)

                'テーブルオープン
                Dim targetDataTable As DataTable
                targetDataTable = S.OpenTable(SQLiteFileName, TableList(Table), 0, False, "").Tables(0)

                ' VB array bounds are upper bounds, so 10 rows and 3 columns give arr(10, 3),
                ' which is 11 by 4. Row 0 holds the captions and the extra column stays empty. The
                ' Range below, A1 to D11 in that case, matches those dimensions exactly.
                Dim arr(targetDataTable.Rows.Count, targetDataTable.Columns.Count) As Object
                For colNo As Integer = 0 To targetDataTable.Columns.Count - 1
                    arr(0, colNo) = targetDataTable.Columns(colNo).Caption
                    ' Int64 columns get the number format "0_ " and, below, Double values. Excel
                    ' then stores them as numbers instead of text. Empty values become "".
                    Select Case targetDataTable.Columns(colNo).DataType.ToString
                        Case "System.Int64"
                            sheet.columns(colNo + 1).NumberFormatLocal = "0_ "
                    End Select
                Next
                Dim rowNo As Integer = 0
                For Each dr As DataRow In targetDataTable.Rows
                    rowNo += 1
                    For colNo As Integer = 0 To targetDataTable.Columns.Count - 1
                        Select Case targetDataTable.Columns(colNo).DataType.ToString
                            Case "System.Int64"
                                If Not dr(colNo).ToString.Length = 0 Then
                                    arr(rowNo, colNo) = CDbl(dr(colNo).ToString)
                                Else
                                    arr(rowNo, colNo) = ""
                                End If
                            Case Else
                                ' Every other type is written as its ToString text, which is ""
                                ' for NULL.
                                arr(rowNo, colNo) = dr(colNo).ToString
                        End Select
                    Next
                Next
                Try
                    ' The whole table reaches the sheet in one COM assignment of the 2-D array. If
                    ' it fails, the message is shown and the loop moves on to the next table.
                    sheet.Range(sheet.cells(1, 1), sheet.cells(targetDataTable.Rows.Count + 1, targetDataTable.Columns.Count + 1)).value = arr
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
                sheet = Nothing
            Next
            Form_ProgressBar.Close()
            ' The 97-2003 filter (the first) saves in its own format, xlExcel8 (56); the other keeps
            ' the default format.
            If SFD.FilterIndex = 1 Then oExcel.Workbooks(1).SaveAs(SFD.FileName, 56) Else oExcel.Workbooks(1).SaveAs(SFD.FileName)
            oExcel.Workbooks(1).Close()
            oExcel.Quit()
            KillProcess()

            MsgBox(SFD.FileName & "に保存しました。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Works in two passes over the same tables. The first fills a DataSet named after the chosen
    ''' file and writes only its schema to an .xsd beside it. The tables are then cleared and
    ''' reopened, DateTime columns are turned into strings, and the data is written to the chosen
    ''' file.
    ''' </summary>
    Private Sub WriteXML(SQLiteFileName As String, Pass As String, TableList As List(Of String))

        Dim FN As String = Path.GetFileNameWithoutExtension(SQLiteFileName)
        Dim SFD As New SaveFileDialog
        SFD.Filter = SaveXMLExp
        SFD.FileName = FN
        If SFD.ShowDialog() <> DialogResult.Cancel Then

            Dim ds As New DataSet(FN)
            Dim S As New SQLiteOperation(Pass, Foreign)
            For Each table As String In TableList
                Dim dtVALUE As New DataTable
                ' Copy detaches the table from the DataSet that OpenTable returned. A DataTable
                ' can belong to only one DataSet, and ds.Tables.Add needs an unowned table.
                dtVALUE = S.OpenTable(SQLiteFileName, table, 1, False, "").Tables(0).Copy
                dtVALUE.TableName = table
                ds.Tables.Add(dtVALUE)
            Next

            'スキーマを書く
            ds.WriteXmlSchema(Path.ChangeExtension(SFD.FileName, ".xsd"))
            '全テーブルからデータをクリア
            ds.Tables.Clear()
            For Each table As String In TableList
                Dim dt As New DataTable
                dt = S.OpenTable(SQLiteFileName, table, 0, False, "").Tables(0).Copy
                dt.TableName = table

                'DATEFORMATに変換
                For i As Integer = 0 To dt.Columns.Count - 1
                    ' A column's type can't be changed once it holds rows, so the values are
                    ' saved, the column is removed, and a string column with the same name is put
                    ' back at index i. Every value is then written as "yyyy-MM-ddTHH:mm:ss" and
                    ' NULLs stay DBNull. The new column is a String, so the loop goes on at the
                    ' next index unaffected.
                    If dt.Columns(i).DataType = GetType(DateTime) Then
                        Dim dtLIST As New ArrayList
                        For R As Integer = 0 To dt.Rows.Count - 1
                            dtLIST.Add(dt.Rows(R).Item(i))
                        Next
                        Dim colName As String = dt.Columns(i).ColumnName
                        dt.Columns.RemoveAt(i)
                        Dim Col As DataColumn = dt.Columns.Add(colName, Type.GetType("System.String"))
                        Col.SetOrdinal(i)
                        For R As Integer = 0 To dt.Rows.Count - 1
                            If Not dtLIST(R) Is DBNull.Value Then
                                dt.Rows(R).Item(i) = Format(dtLIST(R), "yyyy-MM-ddTHH:mm:ss")
                            Else
                                dt.Rows(R).Item(i) = DBNull.Value
                            End If
                        Next
                    End If
                Next
                ds.Tables.Add(dt)
            Next
            'データを書く
            ds.WriteXml(SFD.FileName)

            MsgBox(Path.ChangeExtension(SFD.FileName, ".xsd") & " と" & vbCrLf &
                   SFD.FileName & "に保存しました。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Shows a table's CREATE statement in a new viewer. With no grid window selected, the table is
    ''' the selected item in Form_Tables' current list, with the file and password of that tab.
    ''' Otherwise the grid's tab text, SelectedDB and its parent tab's password are used. Nothing
    ''' opens when neither a grid nor a list item is selected.
    ''' </summary>
    Private Sub Menu_TableSQL_Click(sender As System.Object, e As System.EventArgs) Handles Menu_TableSQL.Click

        If SelectedForm_DataGridView Is Nothing Then
            If Form_Tables.SelectedListView IsNot Nothing AndAlso Form_Tables.SelectedListView.SelectedItems.Count > 0 Then
                Dim selectedTabPageEx As TabPageEX = CType(Form_Tables.TabControl1.SelectedTab, TabPageEX)
                Dim s As New SQLiteOperation(selectedTabPageEx.Password, Foreign)
                Dim SQLViewer As New Form_SQLViewer(s.GetTableSQL(selectedTabPageEx.SQLiteFileName, Form_Tables.SelectedListView.SelectedItems.Item(0).Text), False)
                SQLViewer.Show()
            End If
        Else
            Dim s As New SQLiteOperation(SelectedForm_DataGridView.ParentTabEX.Password, Foreign)
            Dim SQLViewer As New Form_SQLViewer(s.GetTableSQL(SelectedDB, SelectedForm_DataGridView.SelectedDGV.Tab.Text), False)
            SQLViewer.Show()
        End If

    End Sub

#End Region


End Class
