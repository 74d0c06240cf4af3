Imports System.IO
Imports System.Text.RegularExpressions
Imports WelriTec.SQLite

Partial Public Class Form_DataGridView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Double-clicking a data cell takes one of two paths. A non-null BLOB cell opens the binary
    ''' viewer for its row. Any other non-null cell that is not being edited is opened by its text,
    ''' as a file or folder path, a web or ftp address, or a mail address.
    ''' </summary>
    Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
        ' RowCount above 1 means there is at least one row besides the new-row placeholder.
        ' FieldsInfo must exist and hold at least ColumnCount - 5 entries before it is indexed by
        ' the current cell's column to read that column's type.
        If dgv.RowCount > 1 AndAlso e.RowIndex >= 0 AndAlso dgv.FieldsInfo IsNot Nothing AndAlso dgv.FieldsInfo.Count >= (dgv.ColumnCount - 5) AndAlso dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB AndAlso dgv.CurrentCell.Value IsNot DBNull.Value Then
            With SelectedDGV
                ' The values of the active row go to the viewer with the password. They are kept
                ' in OldRowsValue, which the viewer receives.
                OldRowsValue = GetRowsValue(SelectedDGV, SelectedDGV.Rows(.ActiveRowIndex))
            End With
            Dim fm As New Form_BinaryViewer(OldRowsValue, ParentTabEX.Password)
            ' ShowDialog blocks until the viewer closes, so the temp folder below is removed only
            ' after the viewer is done with it.
            fm.ShowDialog()
            fm.Dispose()
            If Directory.Exists(Application.StartupPath() & "\temp") Then
                ' The second argument True deletes the folder recursively, with all files and
                ' subfolders in it.
                Directory.Delete((Application.StartupPath() & "\temp"), True)
            End If
        ElseIf e.RowIndex >= 0 AndAlso dgv.EditingControl Is Nothing AndAlso dgv.CurrentCell.Value IsNot DBNull.Value Then
            ' The cell value is converted implicitly to String, so numbers and dates arrive as
            ' their text form.
            Dim strValue As String = dgv.CurrentCell.Value
            ' The pattern matches text that begins with a UNC prefix "\\" or a drive prefix such
            ' as "C:\".
            If Regex.IsMatch(strValue, "^(\\\\|[A-Za-z]:\\).*") Then
                ' With Alt held, the folder that contains the path is opened instead. For example,
                ' "C:\a\b.txt" opens "C:\a".
                If My.Computer.Keyboard.AltKeyDown Then
                    If Directory.Exists(Path.GetDirectoryName(strValue)) Then
                        Try
                            Process.Start(Path.GetDirectoryName(strValue))
                        Catch ex As Exception
                            ToolStripStatusLabel2.Text = ex.Message
                        End Try
                    Else
                        ToolStripStatusLabel2.Text = "フォルダが見つかりませんでした。"
                    End If
                Else
                    If File.Exists(strValue) OrElse Directory.Exists(strValue) Then
                        Try
                            Process.Start(strValue)
                        Catch ex As Exception
                            ToolStripStatusLabel2.Text = ex.Message
                        End Try
                    Else
                        ToolStripStatusLabel2.Text = "ファイルが見つかりませんでした。"
                    End If
                End If
            ElseIf Regex.IsMatch(strValue, "^(https?|ftp)(://.*)$(/|\.*)") Then
                Process.Start(strValue)
            ElseIf Regex.IsMatch(strValue, "\b[-\w.]+@[-\w.]+\.[-\w]+\b") Then
                Try
                    Process.Start("mailto:" & strValue)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the active grid after confirmation. The rows are removed from the bound table, and
    ''' the table state is set so the change waits for a save as one delete-all.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Dim tbName As String = Trim(SelectedDGV.Tab.Text)
        If MsgBox(tbName & "内のデータをすべて削除します。よろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            SelectedDGV.AllDeleteFlg = True
            ' Mono's grid, bound anew, would show the hidden helper columns again, so the rows are
            ' cleared in place. As it lets them go it clears the current cell and then the selection,
            ' and SelectionChanged fails on the missing cell: the selection goes first.
            If OnMono Then SelectedDGV.ClearSelection() : CType(SelectedDGV.DataSource, DataTable).Rows.Clear() Else SelectedDGV.DataSource = CType(SelectedDGV.DataSource, DataTable).Clone()
            ' AcceptChanges leaves no rows in the Deleted state. The removal is then carried only
            ' by AllDeleteFlg, an emptied DeleteItemsSQL and Modified, not by per-row delete
            ' records.
            DirectCast(SelectedDGV.DataSource, System.Data.DataTable).AcceptChanges()
            dgv.DeleteItemsSQL = New List(Of String)
            dgv.Modified = True
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Searches downward for the next match of TextBox1. The column of the first selected cell is
    ''' kept, so at least one cell must be selected. The box turns white on a hit and red when Find
    ''' returns a negative index.
    ''' </summary>
    Private Sub ToolStripStatusLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel4.Click
        Dim RowIdx As Integer = dgv.Find(TextBox1.Text, ignoreCase, True, DataGridViewEx.SearchDirection.Down)
        If RowIdx >= 0 Then
            Dim colidx As Integer = dgv.SelectedCells(0).ColumnIndex
            dgv.Rows(RowIdx).Cells(colidx).Selected = True
            dgv.CurrentCell = dgv.Rows(RowIdx).Cells(colidx)
            TextBox1.BackColor = Color.White
        Else
            TextBox1.BackColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Hovering gives the search arrow labels a raised border, and MouseLeave flattens it again, so
    ''' the labels look like buttons.
    ''' </summary>
    Private Sub ToolStripStatusLabel4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel4.MouseEnter, ToolStripStatusLabel5.MouseEnter
        Dim tL As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        tL.BorderSides = ToolStripStatusLabelBorderSides.All
        tL.BorderStyle = Border3DStyle.RaisedOuter
    End Sub

    Private Sub ToolStripStatusLabel4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel4.MouseLeave, ToolStripStatusLabel5.MouseLeave
        Dim tL As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        tL.BorderSides = ToolStripStatusLabelBorderSides.None
        tL.BorderStyle = Border3DStyle.Flat
    End Sub

    ''' <summary>
    ''' Same as the downward search, but Find runs upward.
    ''' </summary>
    Private Sub ToolStripStatusLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel5.Click
        Dim RowIdx As Integer = dgv.Find(TextBox1.Text, ignoreCase, True, DataGridViewEx.SearchDirection.UP)
        If RowIdx >= 0 Then
            Dim colidx As Integer = dgv.SelectedCells(0).ColumnIndex
            dgv.Rows(RowIdx).Cells(colidx).Selected = True
            dgv.CurrentCell = dgv.Rows(RowIdx).Cells(colidx)
            TextBox1.BackColor = Color.White
        Else
            TextBox1.BackColor = Color.Red
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter repeats the downward search. Ctrl+F without Shift passes to the main window's
        ' search button.
        If e.KeyCode = Keys.Enter Then
            ToolStripStatusLabel4.PerformClick()
        ElseIf e.Shift = False AndAlso e.Control AndAlso e.KeyCode = Keys.F Then
            Form_Main.btn_Search.PerformClick()
        End If
    End Sub

    Private Sub TextBox1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TextBox1.PreviewKeyDown
        ' Marking Tab as an input key lets the KeyDown handling see it, and focus moves to the
        ' grid instead of the next control.
        If e.KeyCode = Keys.Tab Then
            e.IsInputKey = True
            dgv.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Incremental search runs on every keystroke, using Find's defaults beyond the text and
        ' the case option.
        Dim RowIdx As Integer = dgv.Find(TextBox1.Text, ignoreCase)
        If RowIdx >= 0 Then
            Dim colidx As Integer = dgv.SelectedCells(0).ColumnIndex
            dgv.Rows(RowIdx).Cells(colidx).Selected = True
            dgv.CurrentCell = dgv.Rows(RowIdx).Cells(colidx)
            TextBox1.BackColor = Color.White
        Else
            TextBox1.BackColor = Color.Red
        End If
    End Sub

    Private Sub ToolStripStatusLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel6.Click
        ' The flag is read by every Find call above. Image 0 marks ignoring case and image 1 marks
        ' matching case.
        If Not ignoreCase Then
            ignoreCase = True
            ToolStripStatusLabel6.Image = ImageList1.Images.Item(0)
        Else
            ignoreCase = False
            ToolStripStatusLabel6.Image = ImageList1.Images.Item(1)
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If TextBox2.Text <> "" Then
            Run_SQL(TextBox2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs user SQL against the database file, but only when the grid has no unsaved changes. If
    ''' any statement is a SELECT, the full text is run through RunSQL and its first result table
    ''' replaces the grid contents. Otherwise RunQuery executes it. A run that throws skips the
    ''' history entry, but every path ends by deciding whether the grid stays directly editable.
    ''' </summary>
    Private Sub Run_SQL(ByVal sqlstring As String)
        If SelectedDGV.Modified = False Then
            Dim _SQLiteOperation As New SQLiteOperation(ParentTabEX.Password, Foreign)
            ' The pieces are used only to inspect each statement. The full text is executed
            ' unchanged.
            Dim ArrSQL() As String = Split(sqlstring, ";")
            Dim sqly As String
            Dim SQL As String
            Dim bSelectFlg As Boolean = False
            For Each sqly In ArrSQL
                ' Line breaks and tabs become spaces and one pass collapses double spaces before
                ' the lowercase test. For example, "SELECT *\r\nFROM [t1]" becomes "select * from
                ' [t1]" and counts as a SELECT.
                If Regex.Match(sqly.ToLower.Replace(Chr(13) & Chr(10), " ").Replace(Chr(9), " ").Replace("  ", " "), "select .* from .*").Length > 0 Then
                    Dim idx As Integer = InStr(sqly.ToLower, " where")
                    Dim strSql As String
                    If idx > 0 Then
                        ' InStr is 1-based, so Substring(0, InStr) keeps the text up to and
                        ' including the space before "where". For example, "select * from t where
                        ' x" gives "select * from t ".
                        strSql = sqly.Substring(0, InStr(sqly.ToLower, " where"))
                    Else
                        strSql = sqly
                    End If
                    ' The greedy group removes everything up to the last " from " written in
                    ' upper, title or lower case, leaving the table reference. For example,
                    ' "select * from t " leaves "t ".
                    SQL = Regex.Replace(strSql.Replace(Chr(13) & Chr(10), " ").Replace(Chr(9), " ").Replace("  ", " "), "(.*) (FROM|From|from) ", "")

                    SQL = Replace(Replace(Replace(SQL, vbCrLf, ""), vbCr, ""), vbLf, "")

                    ' One leading quote, bracket or apostrophe is dropped, so "[t1] " becomes "t1]
                    ' ".
                    If SQL.StartsWith("""") Or SQL.StartsWith("[") Or SQL.StartsWith("'") Then
                        SQL = SQL.Substring(1)
                    End If

                    ' The remainder must equal the trimmed table name or begin with it, which
                    ' allows a closing bracket, a trailing space or further text after the name.
                    ' Any other table aborts the whole run.
                    If SQL <> Trim(dgv.TableName) And Not SQL.StartsWith(Trim(dgv.TableName)) Then
                        MsgBox("アクティブでないテーブルに対してSELECT文を実行することはできません。", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    bSelectFlg = True
                End If
            Next
            If bSelectFlg Then
                Try
                    Dim Name As String = Trim(dgv.TableName)
                    ' Only the first result set is kept. It is renamed below to the table the grid
                    ' belongs to.
                    Dim table As DataTable = _SQLiteOperation.RunSQL(SQLiteFileName, sqlstring, Nothing).Tables(0)

                    table.TableName = Name
                    ' As in the opened table, a ROWID column stands before the helper columns, which
                    ' the saves count with it (PlusColumnCount).
                    If Not table.Columns.Contains("ROWID") Then table.Columns.Add("ROWID")
                    SelectedDGV.DataSource = table

                    ' Types are looked up by column caption in the original field list. A result
                    ' column with no match keeps the enum's zero value.
                    Dim DType(table.Columns.Count - 1) As SQLite.Data.Type
                    For i As Integer = 0 To table.Columns.Count - 1
                        For j As Integer = 0 To dgv.OrgField.Count - 1
                            If dgv.OrgField(j) = table.Columns(i).Caption Then
                                DType(i) = dgv.OrgDataType(j)
                            End If
                        Next
                    Next

                    PlusColumns(SelectedDGV)

                    If AutoVaccum = True Then
                        _SQLiteOperation.Vacuum(SQLiteFileName)
                    End If

                    dgv.ChageDataType(DType)

                    ' Entries stay 0 for any key name that has no matching column in the result.
                    dgv.PrimaryKey = New Integer(dgv.PrimaryName.Length - 1) {}

                    ' Every header font is first reset to the grid font, and then only headers
                    ' named in PrimaryName are made bold. This assumes grid column i is table
                    ' column i.
                    For i As Integer = 0 To table.Columns.Count - 1
                        Dim fnt As Font = dgv.Font
                        dgv.Columns(i).HeaderCell.Style.Font = fnt

                        For pk As Integer = 0 To dgv.PrimaryName.Length - 1
                            If dgv.Columns(i).HeaderText = dgv.PrimaryName(pk) Then
                                dgv.PrimaryKey(pk) = i
                                Dim org As Font = dgv.Font
                                Dim ft As New Font(org, FontStyle.Bold)
                                dgv.Columns(dgv.PrimaryKey(pk)).HeaderCell.Style.Font = ft
                            End If
                        Next
                    Next
                Catch ex As Exception
                    ' A failing query leaves no history line, but the editability check below
                    ' still runs.
                    GoTo SkipHistory
                End Try
            Else
                Try
                    _SQLiteOperation.RunQuery(SQLiteFileName, sqlstring, True)
                    If AutoVaccum = True Then
                        _SQLiteOperation.Vacuum(SQLiteFileName)
                    End If
                Catch ex As Exception
                    GoTo SkipHistory
                End Try
            End If
        Else
            MsgBox("SQLを実行するにはすべての変更を保存または破棄してください。", MsgBoxStyle.Information)
        End If

        ' Line breaks and tabs are flattened so each run fills one list line. Item 0 of the list
        ' is its heading.
        ListBox1.Items.Add(Replace(sqlstring, vbCrLf, " ").Replace(Chr(9), " "))

SkipHistory:
        ' The grid stays editable when PrimaryKey is Nothing or a primary-key header is found.
        ' Otherwise Max ends as the grid's column count. For example, 4 grid columns with no key
        ' against 5 original fields locks the grid, because 4 < 5.
        Dim bFlg As Boolean = False
        Dim Max As Integer = 0
        If Not dgv.PrimaryKey Is Nothing Then
            For Each col As DataGridViewColumn In dgv.Columns
                For i As Integer = 0 To dgv.PrimaryName.Length - 1
                    If col.HeaderText = dgv.PrimaryName(i) Then
                        bFlg = True
                        Exit For
                    End If
                Next
                Max += 1
                If bFlg Then
                    Exit For
                End If
            Next
        Else
            bFlg = True
        End If
        If Not bFlg And Max < dgv.OrgField.Count Then
            ' Locking blocks adding and deleting rows, and cells change only through code.
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = False
            dgv.EditMode = DataGridViewEditMode.EditProgrammatically
            TabControl1.SelectedTab.Text = Trim(dgv.TableName) & "(直接編集不可)    "
        Else
            dgv.AllowUserToAddRows = True
            dgv.AllowUserToDeleteRows = True
            dgv.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            TabControl1.SelectedTab.Text = Trim(dgv.TableName) & "    "
        End If

        ' Called after the caption changes so the tab control handles the new text.
        TabControl1.OnTabTextChanged(TabControl1.SelectedTab)

    End Sub

    ''' <summary>
    ''' Replaces the selection in TextBox2 with "[table]", adding a space on each side when the
    ''' neighbouring text lacks one.
    ''' </summary>
    Private Sub InsertTableName()
        Dim strFront, strRear As String
        Dim idx As Integer = TextBox2.SelectionStart
        If idx < 0 Then
            idx = TextBox2.Text.Length
        End If
        strFront = TextBox2.Text.Substring(0, idx)
        strRear = TextBox2.Text.Substring(TextBox2.SelectionLength + idx)
        If Not strFront.EndsWith(" ") And strFront <> "" Then
            strFront = strFront & " "
        End If
        If Not strRear.StartsWith(" ") And strRear <> "" Then
            strRear = " " & strRear
        End If
        TextBox2.Text = strFront & "[" & Trim(dgv.TableName) & "]" & strRear
        ' +3 covers the two brackets plus one. For example, with front "from " (length 5) and
        ' table "t1", the caret goes to 10, one past "]" and after the space that starts rear.
        ' With an empty rear the TextBox clamps it to the end.
        TextBox2.SelectionStart = strFront.Length + Trim(dgv.TableName).Length + 3
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If TextBox2.Text <> "" Then
            Dim sfd As New SaveFileDialog
            sfd.Filter = "SQLファイル(*.sql)|*.sql"
            If sfd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' Writes in code page 932. False overwrites an existing file instead of appending
                ' to it.
                Dim wr As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding(932))
                wr.Write(TextBox2.Text)
                wr.Close()
                MsgBox("保存しました。", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "SQLファイル(*.sql)|*.sql"
        If (fd.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
            ' Read with the same code page 932 used for saving.
            Dim wr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(fd.FileName, System.Text.Encoding.GetEncoding(932))
            TextBox2.Text = wr.ReadToEnd()
            wr.Close()
        End If
    End Sub

    ''' <summary>
    ''' A drop on a cell fills that cell according to its column type. A file drop elsewhere runs
    ''' each file as SQL until one succeeds.
    ''' </summary>
    Private Sub dgv_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgv.DragDrop
        Dim fls() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim strText As String = CType(e.Data.GetData(DataFormats.StringFormat, True), String)
        Dim c As Point = Cursor.Position
        ' Cursor.Position is in screen coordinates. It is converted to grid coordinates before
        ' HitTest.
        Dim p As Point = dgv.PointToClient(c)
        Dim hti As DataGridView.HitTestInfo = dgv.HitTest(p.X, p.Y)
        Dim buf(4) As Byte
        If hti.Type = DataGridViewHitTestType.Cell Then
            dgv(hti.ColumnIndex, hti.RowIndex).Selected = True
            dgv.CurrentCell = dgv(hti.ColumnIndex, hti.RowIndex)
            ' The last row is the new-row placeholder, which has no stored row to write to.
            If dgv.CurrentCell.RowIndex = dgv.Rows.Count - 1 Then
                MsgBox("最終行にドロップはできません。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Select Case dgv.FieldsInfo(hti.ColumnIndex).DataType
                Case SQLite.Data.Type.BLOB
                    If Not fls Is Nothing AndAlso Not dgv.Modified Then
                        Dim sOpe As New SQLiteOperation(ParentTabEX.Password, Foreign)

                        ' The file is written straight into the database row, which is identified
                        ' by the row's values. This requires no pending edits, so those values
                        ' match the stored row.
                        sOpe.File2SQLiteBlob(SelectedDGV.SQLiteFileName, Trim(dgv.TableName), SelectedDGV.Columns(SelectedDGV.CurrentCell.ColumnIndex).HeaderText, fls(0), GetRowsValue(SelectedDGV, SelectedDGV.Rows(SelectedDGV.CurrentCell.RowIndex)))
                        buf(0) = 0
                        buf(1) = 0
                        buf(2) = 0
                        buf(3) = 0
                        buf(4) = 0
                        ' The cell gets a 5-byte zero array instead of the file bytes, so it is no
                        ' longer null and the BLOB double-click viewer accepts it.
                        dgv.CurrentCell.Value = buf
                    ElseIf Not fls Is Nothing Then
                        MsgBox("すべての変更を保存してから実行してください。", MsgBoxStyle.Information)
                    End If
                ' Only the first dropped item is used. A file gives its length, and a folder gives
                ' the recursive total from GetDirectorySize.
                Case SQLite.Data.Type.INTEGER
                    If Not fls Is Nothing AndAlso System.IO.File.Exists(fls(0)) Then
                        Dim fi As New FileInfo(fls(0))
                        dgv.BeginEdit(False)
                        dgv.CurrentCell.Value = fi.Length
                        dgv.EndEdit()
                    ElseIf Not fls Is Nothing AndAlso System.IO.Directory.Exists(fls(0)) Then
                        Dim di As New DirectoryInfo(fls(0))
                        Dim size As System.Int64 = GetDirectorySize(di)
                        dgv.BeginEdit(False)
                        dgv.CurrentCell.Value = size
                        dgv.EndEdit()
                    End If
                Case SQLite.Data.Type.REAL
                    If Not fls Is Nothing AndAlso System.IO.File.Exists(fls(0)) Then
                        Dim fi As New FileInfo(fls(0))
                        dgv.BeginEdit(False)
                        dgv.CurrentCell.Value = fi.Length
                        dgv.EndEdit()
                    ElseIf Not fls Is Nothing AndAlso System.IO.Directory.Exists(fls(0)) Then
                        Dim di As New DirectoryInfo(fls(0))
                        Dim size As System.Int64 = GetDirectorySize(di)
                        dgv.BeginEdit(False)
                        dgv.CurrentCell.Value = size
                        dgv.EndEdit()
                    End If
                Case SQLite.Data.Type.DATETIME
                    ' A date column gets the last write time of the file or folder.
                    If Not fls Is Nothing AndAlso System.IO.File.Exists(fls(0)) Then
                        Dim fi As New FileInfo(fls(0))
                        dgv.BeginEdit(False)
                        dgv.CurrentCell.Value = fi.LastWriteTime
                        dgv.EndEdit()
                    ElseIf Not fls Is Nothing AndAlso System.IO.Directory.Exists(fls(0)) Then
                        Dim di As New DirectoryInfo(fls(0))
                        Dim size As System.Int64 = GetDirectorySize(di)
                        dgv.BeginEdit(False)
                        dgv.CurrentCell.Value = di.LastWriteTime
                        dgv.EndEdit()
                    End If
                Case Else
                    ' Other column types take the first dropped path, or the dragged text when no
                    ' files came.
                    dgv.BeginEdit(False)
                    If Not fls Is Nothing Then
                        dgv.CurrentCell.Value = fls(0)
                    Else
                        dgv.CurrentCell.Value = strText
                    End If
                    dgv.EndEdit()
            End Select
        ElseIf fls IsNot Nothing Then
            For Each fl As String In fls
                Dim tSqlOpe As SQLiteOperation = New SQLiteOperation(SelectedDGV.Password, Foreign)
                ' FileEncoding returns Nothing when it gives no encoding, and If() then falls back
                ' to code page 932.
                Dim sql As String = File.ReadAllText(fl, If(FileEncoding(fl), System.Text.Encoding.GetEncoding(932)))
                ' Success is signalled by the string "True". Failing files are passed over, and
                ' the loop stops at the first success, so later files are not run.
                Dim dbl As String = tSqlOpe.RunQuery(SelectedDGV.SQLiteFileName, sql, False)
                If dbl = "True" Then
                    If MsgBox("SQLの実行が完了しました。テーブルを再読み込みしますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                        ReLoad(SelectedDGV)
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub dgv_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgv.DragEnter
        ' Only file lists and text get the Copy effect, which is what lets DragDrop fire.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Or e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Sums the lengths of all files in the folder and, by recursion, in every subfolder. An empty
    ''' folder gives 0. Exceptions from GetFiles or GetDirectories are not caught here.
    ''' </summary>
    Public Shared Function GetDirectorySize(ByVal dirInfo As DirectoryInfo) As System.Int64
        Dim retSize As System.Int64 = 0
        For Each fi As FileInfo In dirInfo.GetFiles()
            retSize += fi.Length
        Next fi
        For Each di As DirectoryInfo In dirInfo.GetDirectories()
            retSize += GetDirectorySize(di)
        Next di
        Return retSize
    End Function

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click, ListBox1.DoubleClick
        ' Index 0 is the heading item, so a list holding only the heading, or a click on the
        ' heading, changes nothing.
        If ListBox1.Items.Count > 1 Then
            If ListBox1.SelectedIndex > 0 Then
                TextBox2.Text = ListBox1.SelectedItem
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ListBox1.Items.Clear()
        ' The heading is put back as item 0, which the history handlers skip.
        ListBox1.Items.Add("入力履歴")
    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        ' Index 0 is the heading, so only real history entries are rerun.
        If ListBox1.SelectedIndex > 0 Then
            Run_SQL(ListBox1.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Opens the current cell's text like a double-click does, but for mail it gathers every
    ''' address-like value among the selected cells.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        If dgv.CurrentCell.Value IsNot DBNull.Value Then
            Dim strValue As String = dgv.CurrentCell.Value
            If Regex.IsMatch(strValue, "^(\\\\|[A-Za-z]:\\).*") Then
                If File.Exists(strValue) OrElse Directory.Exists(strValue) Then
                    Try
                        Process.Start(strValue)
                    Catch ex As Exception
                        MsgBox("06" & ex.Message, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    MsgBox(strValue & "が見つかりません。", MsgBoxStyle.Exclamation)
                End If
            ElseIf Regex.IsMatch(strValue, "^(https?|ftp)(://.*)$(/|\.*)") Then
                Try
                    Process.Start(strValue)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
            ElseIf Regex.IsMatch(strValue, "\b[-\w.]+@[-\w.]+\.[-\w]+\b") Then  'メールアドレスチェック
                Dim strMail As String = ""
                For Each cell As DataGridViewCell In dgv.SelectedCells
                    ' Cells whose value is DBNull give an empty string from ToString here, so they
                    ' never match.
                    If Regex.IsMatch(cell.Value.ToString, "\b[-\w.]+@[-\w.]+\.[-\w]+\b") Then 'メールアドレスチェック
                        If strMail = "" Then
                            strMail = cell.Value.ToString
                        Else
                            ' Addresses are joined with ";". For example, two cells give "A;B".
                            strMail = strMail & ";" & cell.Value.ToString
                        End If
                    End If
                Next

                Try
                    ' Selects the field the addresses go to: 1 for the recipient, 2 for cc when
                    ' Shift is held, 3 for bcc when Ctrl is held. These codes match what
                    ' GetDefaultMailer expects.
                    Dim modKey As Integer = 1
                    If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                        modKey = 2
                    ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                        modKey = 3
                    End If
                    Dim mailerPath As String = GetDefaultMailer(modKey, strMail)
                    If mailerPath <> "" Then
                        ' The registered mailer's command line runs minimized with focus. With no
                        ' registered handler, a plain mailto link is opened instead, using the
                        ' same Shift and Ctrl choices.
                        Shell(mailerPath, AppWinStyle.MinimizedFocus)
                    Else
                        Try
                            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                                Process.Start("mailto:?cc=" & strMail)
                            ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                                Process.Start("mailto:?bcc=" & strMail)
                            Else
                                Process.Start("mailto:" & strMail)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox("07" & ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End If
        End If
    End Sub

End Class
