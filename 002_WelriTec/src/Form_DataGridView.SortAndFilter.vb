' Sorting, filtering, IntelliSense key handling, header context-menu actions, copying files named
' in cells, and first-show setup for a form that hosts the grid dgv, which is bound to a
' DataTable. MySort sorts by a column, then renumbers the rows in a hidden integer column and
' re-sorts on it. Filter turns selected values into FilterParts entries on dgv.FilterList and
' applies dgv.IndiviFilter as the RowFilter of the table's DefaultView. The header menu handlers
' act on HeaderText and HeaderIndex, which the CellContextMenuStripNeeded handler records on a
' header right-click. MySort and Filter both restore the current cell by row and column index and
' leave the grid's last row out of the data.
Partial Public Class Form_DataGridView
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuStrip5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton

    Dim tbBtn As TabPage
    ''' <summary>
    ''' Builds a command line for the mail client registered for mailto in the machine-wide
    ''' registry, with the key opened read-only. The command's %1 placeholder gets a mailto URI
    ''' built from Addr: BCC = 2 gives a cc field, 3 gives a bcc field, and any other value gives
    ''' the plain recipient. For example, Addr = "x" with BCC = 3 turns %1 into mailto:?bcc=x, and
    ''' an empty Addr just removes the placeholder.
    ''' </summary>
    Private Function GetDefaultMailer(ByVal BCC As Integer, Optional ByVal Addr As String = "") As String
        Dim RegistMailer As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\mailto\shell\open\command", False)

        If RegistMailer Is Nothing Then
            'mailtoに関するキーが見つからない場合は空文字を返す
            Return ""
        End If

        'デフォルトメーラーの取り出し
        Dim DefMailer As String = CStr(RegistMailer.GetValue(""))

        If Addr <> "" Then
            If BCC = 2 Then
                'CCアドレスの設定が取得できたら設定する
                DefMailer = Replace(DefMailer, "%1", "mailto:?cc=" & Addr)
            ElseIf BCC = 3 Then
                'BCCアドレスの設定が取得できたら設定する
                DefMailer = Replace(DefMailer, "%1", "mailto:?bcc=" & Addr)
            Else
                'TOアドレスの設定が取得できたら設定する
                DefMailer = Replace(DefMailer, "%1", "mailto:" & Addr)
            End If
        Else
            DefMailer = Replace(DefMailer, "%1", "")
        End If

        RegistMailer.Close()
        Return DefMailer
    End Function
    Private Sub dgv_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellClick
        ' Only header clicks sort: RowIndex is -1 for the header row, and ColumnIndex >= 0
        ' excludes the top-left corner cell. The column Tag is cast to SortOrder, so an unset Tag
        ' becomes SortOrder.None, which MySort handles like Ascending.
        If e.RowIndex < 0 And e.ColumnIndex >= 0 Then
            MySort(e.ColumnIndex, CType(dgv.Columns(e.ColumnIndex).Tag, SortOrder))
        End If
    End Sub
    ''' <summary>
    ''' Sorts the bound grid by one column, then re-sorts on a hidden integer column numbered in the
    ''' new order, so the view keeps that row order even when values in the sorted column change
    ''' later. The So argument is inverted: Ascending or None produces a descending sort and
    ''' Descending produces an ascending one, and the header glyph shows the order actually applied.
    ''' Needs dgv.DataSource to be a DataTable and a current cell to exist.
    ''' </summary>
    Private Sub MySort(ByVal SortedColumnIndex As Integer, ByVal So As SortOrder)
        Dim OpCellRow As Integer           '操作中のカレントセル行位置
        Dim OpCellCol As Integer           '操作中のカレントセル列位置
        Dim strOpLabelName As String       '操作中のカレント列のラベル名

        dgv.ClearSelection()
        ' The last grid row is left out everywhere, so fewer than two rows means there is no data
        ' row to sort; the selection is already cleared by this point.
        If dgv.RowCount < 2 Then
            Exit Sub
        End If
        ' Moves the current cell up one row when it sits on the last grid row, which guarantees
        ' that the recorded row has a row below it for the selection steps after the sort.
        If dgv.CurrentCell.RowIndex >= dgv.Rows.Count - 1 Then
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 2).Cells(dgv.CurrentCell.ColumnIndex)
        End If
        If So = SortOrder.Ascending Then
            dgv.SortType = SortOrder.Ascending
        ElseIf So = SortOrder.Descending Then
            dgv.SortType = SortOrder.Descending
        Else
            So = SortOrder.Ascending
            dgv.SortType = SortOrder.Ascending
        End If
        ' The current cell moves to the sorted column in the same row, and its indices are
        ' recorded before sorting; after the sort that index generally holds a different record.
        dgv.CurrentRow.Cells(SortedColumnIndex).Selected = True
        dgv.CurrentCell = dgv.CurrentRow.Cells(SortedColumnIndex)
        OpCellRow = dgv.CurrentCell.RowIndex
        OpCellCol = dgv.CurrentCell.ColumnIndex
        strOpLabelName = dgv.Columns(SortedColumnIndex).HeaderText

        ' Sorts in the direction opposite to SortType, then stores the direction applied back into
        ' SortType.
        If dgv.SortType <> SortOrder.Ascending Then
            dgv.Columns(SortedColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
            Try
                '昇順ソート
                dgv.Sort(dgv.Columns(strOpLabelName), System.ComponentModel.ListSortDirection.Ascending)
            Catch ex As Exception
                ' On failure the message is prefixed 08 (ascending) or 09 (descending), and the
                ' method returns before the helper column is touched, leaving SortType as it was
                ' set from So.
                MsgBox("08" & ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            dgv.SortType = SortOrder.Ascending
        Else
            dgv.Columns(SortedColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
            Try
                '降順ソート
                dgv.Sort(dgv.Columns(strOpLabelName), System.ComponentModel.ListSortDirection.Descending)
            Catch ex As Exception
                MsgBox("09" & ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            dgv.SortType = SortOrder.Descending
        End If

        Dim isAdded As Boolean = False
        For Each DGCol As DataGridViewColumn In dgv.Columns
            If DGCol.HeaderText = "WelriTec_SortField" Then
                isAdded = True
                Exit For
            End If
        Next

        ' The helper column is added to the DataTable only on the first sort; later sorts find it
        ' and only renumber it. The lookups that follow go through dgv.Columns, so they depend on
        ' the bound grid producing a column for it.
        If isAdded = False Then
            Dim dt As DataTable = dgv.DataSource
            Dim NewCol As DataColumn = New DataColumn("WelriTec_SortField", GetType(Integer))
            dt.Columns.Add(NewCol)
        End If
        dgv.Columns("WelriTec_SortField").Visible = False
        ' Numbers each data row by its position in the freshly sorted view, skipping the last grid
        ' row; for example, rows shown as C, B, A after a descending sort get 0, 1 and 2.
        For i As Integer = 0 To dgv.Rows.Count - 2
            dgv.Rows(i).Cells("WelriTec_SortField").Value = i
        Next
        dgv.Columns("WelriTec_SortField").HeaderCell.SortGlyphDirection = SortOrder.Ascending
        ' Sorting on those numbers shows the same order, but the view no longer depends on the
        ' user's column, so editing a value in that column does not move the row.
        dgv.Sort(dgv.Columns("WelriTec_SortField"), System.ComponentModel.ListSortDirection.Ascending)
        ' Commits every pending change in the table, the new numbers included, so the renumbering
        ' does not leave rows marked as modified.
        DirectCast(dgv.DataSource, System.Data.DataTable).AcceptChanges()


        '行がソートされるため、一旦元あったカレントセルに瞬間移動する
        dgv.CurrentCell = dgv.Rows(OpCellRow).Cells(OpCellCol)
        dgv.Rows(OpCellRow).Cells(OpCellCol).Selected = True

        '選択の起点には、一つ下のセルを指定して
        dgv.CurrentCell = dgv.Rows(OpCellRow + 1).Cells(OpCellCol)
        ' Row OpCellRow + 1 always exists, because the current cell was moved off the last grid
        ' row before sorting. These steps only move the current cell and the selection; the rows
        ' keep the records the sort put there.
        dgv.Rows(OpCellRow + 1).Cells(OpCellCol).Selected = True

        '再度元あったカレントセルに瞬間移動して
        dgv.CurrentCell = dgv.Rows(OpCellRow).Cells(OpCellCol)
        dgv.Rows(OpCellRow).Cells(OpCellCol).Selected = True

        ' Row 0 has no row above it, so the upward step is skipped there; either path ends with
        ' the current cell back at the recorded row and column index.
        If OpCellRow > 0 Then
            '一つ上のセルを選択する
            dgv.Rows(OpCellRow - 1).Cells(OpCellCol).Selected = True
            dgv.CurrentCell = dgv.Rows(OpCellRow - 1).Cells(OpCellCol)

            '再度カレントセルに移動する
            dgv.Rows(OpCellRow).Cells(OpCellCol).Selected = True
            dgv.CurrentCell = dgv.Rows(OpCellRow).Cells(OpCellCol)
        End If
    End Sub

    ''' <summary>
    ''' InsertIntelliSense decides whether the key press is swallowed before the text box sees it.
    ''' F8 runs ToolStripButton1's action only while that button is enabled. Ctrl+A needs Control as
    ''' the only modifier, so Ctrl+Shift+A is not handled here.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        'IntelliSense非表示
        e.SuppressKeyPress = InsertIntelliSense(sender, e.KeyCode)
        If ToolStripButton1.Enabled = True And e.KeyCode = Keys.F8 Then
            ToolStripButton1.PerformClick()
        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.A Then
            TextBox2.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Decides what to pass to ShowIntelliSense on key release. The sentinel -999 replaces the key
    ''' code after Shift+D5, or when the character just left of the caret is * or %; otherwise the
    ''' real key code is passed. Releases of Up and Down are ignored, F1 inserts related table names
    ''' and F2 opens the field list instead.
    ''' </summary>
    Private Sub TextBox2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp
        Dim kd As Integer
        If e.KeyCode = Keys.D5 And e.Modifiers = Keys.Shift Then
            kd = -999
        ElseIf TextBox2.SelectionStart > 0 AndAlso (TextBox2.Text.Substring(TextBox2.SelectionStart - 1, 1) = "*" Or TextBox2.Text.Substring(TextBox2.SelectionStart - 1, 1) = "%") Then
            kd = -999
        Else
            kd = e.KeyCode
        End If
        If e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Down Then
            If e.KeyCode = Keys.F1 Then
                '関連するテーブルフィールドを追加
                InsertTableName()
            ElseIf e.KeyCode = Keys.F2 Then
                ShowFieldIntelliSense(TextBox2, Me)
            Else
                ShowIntelliSense(sender, kd, Me)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches the IntelliSense form from whichever form owns it when TextBox2 loses focus.
    ''' </summary>
    Private Sub TextBox2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        If Form_IntelliSense.Owner IsNot Nothing Then
            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
        End If
    End Sub

    Private Sub Form_DataGridView_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Opacity = 1 serves as the shown state here; the form is shown again with key code 0 so
        ' that it follows the moved window, and a hidden form stays hidden.
        If Form_IntelliSense.Opacity = 1 Then
            '位置を移動してIntelliSenseを表示する
            ShowIntelliSense(TextBox2, 0, Me)
        End If
    End Sub

    Private Sub dgv_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv.CellFormatting
        ' Null cells are drawn grey so that they stand apart from real values, which use the
        ' shared FntColor.
        If e.Value Is DBNull.Value Then
            e.CellStyle.ForeColor = Color.Gray
        Else
            e.CellStyle.ForeColor = FntColor '//前景色を設定
        End If
    End Sub

    Private Sub dgv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv.KeyUp
        ' Each key release in the grid clears delflg before CheckNULL runs.
        delflg = False
        CheckNULL()
    End Sub

    Private Sub ToolStripStatusLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel2.Click
        ' Shows the label's full text in a message box titled as the field comment; an empty label
        ' does nothing.
        If ToolStripStatusLabel2.Text <> "" Then
            MsgBox(ToolStripStatusLabel2.Text, MsgBoxStyle.OkOnly, "フィールドコメント")
        End If
    End Sub

    ''' <summary>
    ''' Copies files and folders whose paths are held in the selected cells. A cell counts only if
    ''' its value contains a drive prefix such as C:\ or a \\ network prefix (the pattern is not
    ''' anchored) and the path exists. Folders and files go to separate lists, and paths that do not
    ''' exist are dropped.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click

        Dim filelist As New List(Of String)
        Dim folderlist As New List(Of String)
        For Each dgCell As DataGridViewCell In dgv.SelectedCells
            If dgCell.Value IsNot DBNull.Value Then
                If System.Text.RegularExpressions.Regex.IsMatch(dgCell.Value, "(.:\\|\\\\)(.*\\)*\.*") Then
                    If System.IO.Directory.Exists(dgCell.Value) Then
                        folderlist.Add(dgCell.Value)
                    ElseIf System.IO.File.Exists(dgCell.Value) Then
                        filelist.Add(dgCell.Value)
                    End If
                End If
            End If
        Next
        ' Nothing happens unless at least one selected cell names an existing file or folder.
        If dgv.SelectedCells.Count > 0 AndAlso (folderlist.Count > 0 Or filelist.Count > 0) Then
            ' A single selected cell holding a file gets a save dialog, which allows renaming; any
            ' other mix is copied under its own names into a folder the user picks. The filter
            ' comes from the extension, for example report.txt gives TXTファイル(*.txt)|*.txt.
            If dgv.SelectedCells.Count = 1 AndAlso filelist.Count = 1 AndAlso folderlist.Count = 0 Then
                Dim sfd As New System.Windows.Forms.SaveFileDialog()
                Dim ext As String = System.IO.Path.GetExtension(filelist(0)).TrimStart("."c)
                sfd.Filter = ext.ToUpper & "ファイル(*." & ext & ")|*." & ext
                sfd.FileName = System.IO.Path.GetFileName(filelist(0))
                If sfd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                    ' Copying a file onto itself is refused; any other existing target is
                    ' overwritten.
                    If filelist(0) <> sfd.FileName Then
                        My.Computer.FileSystem.CopyFile(filelist(0), sfd.FileName, True)
                    Else
                        MsgBox("同じ場所にはコピーできません。", MsgBoxStyle.Information)
                    End If
                End If
            Else
                Dim fbd As New FolderBrowserDialog
                If fbd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                    ProgressBar1.Visible = True

                    Dim cpcnt As Integer = 0
                    Dim filecnt As Integer = 0
                    For Each selectedfile As String In filelist
                        cpcnt = cpcnt + 1
                        ' Progress is the share of items done, files first and then folders; with
                        ' 3 items it reads 33, 67 and 100.
                        ProgressBar1.Value = (cpcnt / (folderlist.Count + filelist.Count)) * 100
                        ' An item already directly inside the chosen folder is neither copied nor
                        ' counted; filecnt counts copied folders as well as files.
                        If fbd.SelectedPath & "\" & System.IO.Path.GetFileName(selectedfile) <> selectedfile Then
                            My.Computer.FileSystem.CopyFile(selectedfile, fbd.SelectedPath & "\" & System.IO.Path.GetFileName(selectedfile), True)
                            filecnt = filecnt + 1
                        End If
                        ' Repaints the status strip between copies, because the loop holds the UI
                        ' thread.
                        StatusStrip1.Refresh()

                    Next
                    For Each selectedfolder As String In folderlist
                        cpcnt = cpcnt + 1
                        ProgressBar1.Value = (cpcnt / (folderlist.Count + filelist.Count)) * 100
                        If fbd.SelectedPath & "\" & System.IO.Path.GetFileName(selectedfolder) <> selectedfolder Then
                            My.Computer.FileSystem.CopyDirectory(selectedfolder, fbd.SelectedPath & "\" & System.IO.Path.GetFileName(selectedfolder), True)
                            filecnt = filecnt + 1
                        End If
                        StatusStrip1.Refresh()

                    Next
                    MsgBox(filecnt & "個のファイルをコピーしました。", MsgBoxStyle.Information)
                    ProgressBar1.Value = 0
                    ProgressBar1.Visible = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds FilterParts from the selected values and applies the whole filter list to the
    ''' DataTable's DefaultView. int_Type comes from the menu item Tag: 1 to 4 give LIKE and NOT
    ''' LIKE patterns, 5 to 10 give comparisons, 11 to 13 give one part per selected cell, and any
    ''' other value gives a contains match. Needs at least one selected cell, because the position
    ''' is read from SelectedCells(0), and ColumnList must run parallel to selectedText.
    ''' </summary>
    Private Sub Filter(ByVal int_Type As Integer, ByVal selectedText As List(Of String), ByVal ColumnList As List(Of String))
        Dim i As Integer    'if文が通ったか判定
        Dim s As Integer    'スクロールバーの水平スクロール位置
        Dim c As Integer    '現在のセル
        Dim r As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer

        Dim filter_part As DataGridViewEx.FilterParts
        Dim Col As String
        Dim Val As String

        dgv.SuspendLayout()

        RunFiltering = True

        '現在のセルを記録
        c = dgv.SelectedCells(0).ColumnIndex
        r = dgv.SelectedCells(0).RowIndex

        '現在のスクロール位置を記録
        s = dgv.FirstDisplayedScrollingColumnIndex

        '選択中のセルの内容を記録
        Val = ""
        If dgv.SelectedCells(0).Value Is DBNull.Value Then
            Val = Nothing
        Else
            Val = CStr(dgv.SelectedCells(0).Value)
        End If

        'フィルタ条件を解除してリセット
        FilerReset()

        If selectedText.Count > 0 Then
            ' Only the first value is checked for " AND "; such a value adds no condition, but
            ' SetFiler still runs afterwards.
            If InStr(selectedText.Item(0), " AND ") = 0 Then
                '文字列に " AND "が無い場合
                '条件を構築
                filter_part = New DataGridViewEx.FilterParts

                ' Column names go in brackets, for example [Unit Price], so that names containing
                ' spaces work in the filter expression.
                Col = "[" & ColumnList(0) & "]"
                filter_part.Column = Col
                filter_part.ANDOR = "AND"
                ' Group is the current time as an HHmmss number, for example 14:05:09 becomes
                ' 140509; every part built in this call shares it.
                filter_part.Group = CInt(Format(Now, "HHmmss"))

                Select Case int_Type
                    Case 1
                        'Value LIKE v$
                        filter_part.func = "LIKE"
                        ' Doubling single quotes, for example it's to it''s, is the escape for a
                        ' quote inside a quoted literal in DataColumn expression syntax; every
                        ' case below does the same.
                        filter_part.Value = Replace(selectedText.Item(0), "'", "''") & "%"
                    Case 2
                        'Value LIKE $v
                        filter_part.func = "LIKE"
                        filter_part.Value = "%" & Replace(selectedText.Item(0), "'", "''")
                    Case 3
                        'Value LIKE $v$
                        filter_part.func = "LIKE"
                        filter_part.Value = "%" & Replace(selectedText.Item(0), "'", "''") & "%"
                    Case 4
                        'Value NOT LIKE $v$
                        filter_part.func = "NOT LIKE"
                        filter_part.Value = "%" & Replace(selectedText.Item(0), "'", "''") & "%"
                    Case 5
                        'Value = v
                        If selectedText.Item(0) = "(null)" Then
                            filter_part.func = "IS"
                            filter_part.Value = "NULL"
                        Else
                            filter_part.func = "="
                            filter_part.Value = Replace(selectedText.Item(0), "'", "''")
                        End If

                    Case 6
                        'Value <> v
                        If selectedText.Item(0) = "(null)" Then
                            filter_part.func = "IS NOT"
                            filter_part.Value = "NULL"
                        Else
                            filter_part.func = "<>"
                            filter_part.Value = Replace(selectedText.Item(0), "'", "''")
                        End If
                    Case 7
                        'Value <= v
                        filter_part.func = "<="
                        filter_part.Value = Replace(selectedText.Item(0), "'", "''")
                    Case 8
                        'Value >= v
                        filter_part.func = ">="
                        filter_part.Value = Replace(selectedText.Item(0), "'", "''")
                    Case 9
                        'Value < v
                        filter_part.func = "<"
                        filter_part.Value = Replace(selectedText.Item(0), "'", "''")
                    Case 10
                        'Value > v
                        filter_part.func = ">"
                        filter_part.Value = Replace(selectedText.Item(0), "'", "''")
                    ' Adds one part per selected cell, the first joined with AND and the rest with
                    ' OR. func is reset on each pass because a (null) entry switches it to IS.
                    Case 11
                        i = 0
                        For k = 0 To selectedText.Count - 1
                            filter_part.func = "="
                            filter_part.Column = "[" & ColumnList(k) & "]"
                            If k = 0 Then
                                filter_part.ANDOR = "AND"
                            Else
                                filter_part.ANDOR = "OR"
                            End If

                            If selectedText(k) = "(null)" Then
                                filter_part.Value = "NULL"
                                filter_part.func = "IS"
                            Else
                                filter_part.Value = Replace(selectedText(k), "'", "''")
                            End If
                            dgv.FilterList.Add(filter_part)
                        Next

                    ' Every part keeps the AND join set above, and func is reset on each pass
                    ' because a (null) entry switches it to IS NOT.
                    Case 12

                        For m = 0 To selectedText.Count - 1
                            filter_part.Column = "[" & ColumnList(m) & "]"
                            filter_part.func = "<>"
                            If selectedText(m) = "(null)" Then
                                filter_part.Value = "NULL"
                                filter_part.func = "IS NOT"
                            Else
                                filter_part.Value = Replace(selectedText(m), "'", "''")
                            End If

                            dgv.FilterList.Add(filter_part)
                        Next
                    ' Works like case 12 but with equality, and every part is joined with AND.
                    Case 13
                        For j = 0 To selectedText.Count - 1
                            filter_part.Column = "[" & ColumnList(j) & "]"
                            filter_part.func = "="
                            If selectedText(j) = "(null)" Then
                                filter_part.Value = "NULL"
                                filter_part.func = "IS"
                            Else
                                filter_part.Value = Replace(selectedText(j), "'", "''")
                            End If
                            dgv.FilterList.Add(filter_part)

                        Next
                    Case Else
                        'Value LIKE $v$
                        filter_part.func = "LIKE"
                        filter_part.Value = "%" & Replace(selectedText.Item(0), "'", "''") & "%"
                End Select

                ' A single value is added here; cases 11 to 13 add their parts inside their own
                ' loops.
                If selectedText.Count = 1 Then
                    dgv.FilterList.Add(filter_part)
                End If
                Dim dt As DataTable = dgv.DataSource
                ' Pending edits are committed before the new RowFilter is set.
                dt.AcceptChanges()
                Dim dv As DataView = dt.DefaultView

                Try
                    dv.RowFilter = dgv.IndiviFilter
                Catch ex As Exception
                    ' This compares against the runtime's Japanese message text for LIKE on an
                    ' Int64 column, so the friendlier message appears only when the runtime
                    ' produces exactly that text; any other error is shown with the prefix 10.
                    If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                        MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
                    Else
                        MsgBox("10" & ex.Message, MsgBoxStyle.Critical)
                    End If
                    ' The most recently added part is removed and the filter reapplied from the
                    ' rest, so a rejected condition does not stay in the list.
                    dgv.FilterList.RemoveAt(dgv.FilterList.Count - 1)
                    dv.RowFilter = dgv.IndiviFilter
                End Try

            Else
                ' Form_Search loses its topmost state only while the message box is up, then gets
                ' it back.
                Form_Search.TopMost = False
                MsgBox(""" AND ""を含む文字列でのフィルターはできません。", MsgBoxStyle.Critical)
                Form_Search.TopMost = True
            End If
        End If


        'フィルタチェイン実行
        SetFiler()

        'カレントセルをもとあったセルに移動
        If dgv.Rows.Count - 1 > r Then
            ' The recorded row index is reused if it is still a data row; otherwise the last data
            ' row, Rows.Count - 2, is used. For example, r = 10 with 5 grid rows left after
            ' filtering selects row 3. Because indices are reused, the cell may now hold a
            ' different record.
            dgv.CurrentCell = dgv.Rows(r).Cells(c)
            dgv.CurrentCell.Selected = True

            '検索で移動したスクロールバー位置を元に戻す
            dgv.FirstDisplayedScrollingColumnIndex = s
        ElseIf dgv.Rows.Count > 1 Then
            'フィルター後の行数が現在行のインデックス以下の場合
            Try
                ' Any failure while moving here is ignored, leaving the current cell where the
                ' filter put it.
                dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 2).Cells(c)
                dgv.CurrentCell.Selected = True

                '検索で移動したスクロールバー位置を元に戻す
                dgv.FirstDisplayedScrollingColumnIndex = s
            Catch ex As Exception
            End Try
        End If

        dgv.ResumeLayout()

        RunFiltering = False
        ' Clearing EditTextBox makes the next filter menu click read the selected cells instead of
        ' edit box text.
        dgv.EditTextBox = Nothing
    End Sub
    ''' <summary>
    ''' Shared handler for the filter menu items: each item's Tag, converted to a number, selects
    ''' the int_Type that Filter uses. Collects the values to filter on, each paired with its
    ''' column's header text.
    ''' </summary>
    Private Sub Menu_Filter1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_FilterON.Click, Menu_NonSelectFilter.Click, Menu_Filter1.Click, Menu_Filter2.Click, Menu_Filter3.Click, Menu_Filter4.Click, Menu_Filter5.Click, Menu_Filter6.Click, Menu_Filter7.Click
        Dim selectedText As New List(Of String)   '選択されたセル数だけ、Likeフィルターを追加検索する
        Dim s As Integer
        Dim ColumnList As New List(Of String)

        'テキストが編集中であればそれを優先する
        If dgv.EditTextBox IsNot Nothing Then
            ' While a cell is being edited, the value is the selected part of its text, or all of
            ' the text when nothing is selected; only the current column is used.
            If dgv.EditTextBox.SelectionLength = 0 Then dgv.EditTextBox.SelectAll()
            selectedText.Add(dgv.EditTextBox.SelectedText)
            ColumnList.Add(dgv.Columns(dgv.CurrentCell.ColumnIndex).HeaderText)
        Else
            s = 0
            Dim ic As Integer = dgv.CurrentCell.ColumnIndex
            For Each Cell As DataGridViewCell In dgv.SelectedCells
                If Cell.Value Is DBNull.Value Then
                    ' DBNull becomes the marker (null), which Filter turns into IS NULL or IS NOT
                    ' NULL for types 5, 6 and 11 to 13.
                    selectedText.Add("(null)")
                Else
                    selectedText.Add(CStr(Cell.Value))
                End If
                ' The header text is the column name that Filter places in brackets.
                ColumnList.Add(dgv.Columns(Cell.ColumnIndex).HeaderText)
            Next
        End If
        Filter(CLng(sender.tag), selectedText, ColumnList)
    End Sub

    Private Sub DataGridView1_CellContextMenuStripNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgv.CellContextMenuStripNeeded
        Dim dataGridView1 As DataGridView = DirectCast(sender, DataGridView)

        'ヘッダ部
        If e.RowIndex < 0 And e.ColumnIndex >= 0 Then
            ' セルのコンテキストメニューストリップを設定する
            e.ContextMenuStrip = Me.ContextMenuStrip5
            ' A header right-click records the column's header text and index for
            ' ContextMenuStrip5's items, which then act on HeaderIndex rather than on the current
            ' cell.
            HeaderText = dataGridView1.Columns(e.ColumnIndex).HeaderText
            HeaderIndex = e.ColumnIndex

            '本体部
        ElseIf dataGridView1.SelectedRows.Count > 0 Then
            ' A whole-row selection takes precedence over a cell selection when choosing the body
            ' menu.
            e.ContextMenuStrip = Me.ContextMenuStrip3
        ElseIf dataGridView1.SelectedCells.Count > 0 Then
            e.ContextMenuStrip = Me.ContextMenuStrip1
        Else
            e.ContextMenuStrip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Column index of the header last right-clicked; every header menu action reads it.
    ''' </summary>
    Private HeaderIndex As Integer

    ''' <summary>
    ''' Updates the header menu before it opens. Hiding is disabled when only one column is on
    ''' screen, counting partly shown columns. The scan from the highest index stops at the first
    ''' frozen visible column, so unfreezing is offered only for that column. With columns 0 to 2
    ''' frozen, a right-click on column 1 still shows the freeze text.
    ''' </summary>
    Private Sub ContextMenuStrip5_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If HeaderText <> "" Then
            If dgv.DisplayedColumnCount(True) = 1 Then
                ToolStripMenuItem16.Enabled = False
            Else
                ToolStripMenuItem16.Enabled = True
            End If
            ToolStripMenuItem15.Text = "このフィールドで固定する"
            For i = dgv.Columns.Count - 1 To 0 Step -1
                If dgv.Columns(i).Frozen = True And dgv.Columns(i).Visible = True Then
                    If HeaderText = dgv.Columns(i).HeaderText Then
                        ToolStripMenuItem15.Text = "このフィールドの固定を解除"
                    End If
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The item's current text, set by the opening handler, tells FrozenColumn whether to freeze or
    ''' unfreeze. Clearing HeaderText afterwards makes the opening handler skip its update until
    ''' another header right-click sets it.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '選択された列を固定して
        FrozenColumn(HeaderIndex, ToolStripMenuItem15.Text)

        HeaderText = ""
    End Sub

    ''' <summary>
    ''' DisplayedColumnCount(True) includes partly visible columns, so the last column on screen
    ''' cannot be hidden.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '表示されているカラムが一列以上なら
        If dgv.DisplayedColumnCount(True) > 1 Then
            '選択された列を非表示にして
            dgv.Columns(HeaderIndex).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This also keeps the WelriTec_SortField column that MySort adds hidden.
    ''' </summary>
    Private Sub ToolStripMenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '全ての列を表示
        For Each dgcol As DataGridViewColumn In dgv.Columns
            ' Helper columns named WelriTec_ and ROWID stay hidden.
            If Not dgcol.HeaderText.StartsWith("WelriTec_") And Not dgcol.HeaderText = "ROWID" Then dgcol.Visible = True
        Next
    End Sub

    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' MySort applies the opposite of the order passed, so Descending sorts ascending.
        MySort(HeaderIndex, SortOrder.Descending)
    End Sub

    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Because of that inversion, passing Ascending here gives a descending sort.
        MySort(HeaderIndex, SortOrder.Ascending)
    End Sub

    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OutPutCSV(",", SaveCSVExp)
    End Sub

    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ToolStripMenuItem3.PerformClick()
    End Sub

    Private Sub ToolStripMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The dialog starts from the field information stored for the right-clicked column.
        Dim dlg As New Dialog_ColumnProperty(dgv.FieldsInfo(HeaderIndex))
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If dlg.CheckBox1.Checked = True Then
                ' Checked sizes the column to its widest cell content, header included (Mono's
                ' GetPreferredWidth gives 5 for every column, so there the grid sizes it).
                If OnMono Then dgv.AutoResizeColumn(HeaderIndex, DataGridViewAutoSizeColumnMode.AllCells) Else dgv.Columns(HeaderIndex).Width = dgv.Columns(HeaderIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
            Else
                ' Otherwise the width comes from the dialog's number box.
                dgv.Columns(HeaderIndex).Width = dlg.NumericUpDown1.Value
            End If
        End If
        ' The modal dialog is disposed whether or not OK was chosen.
        dlg.Dispose()
    End Sub

    Private Sub Form_DataGridView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Mono raises Shown inside Show(), before the caller's ADD has set dgv; as on Windows, it
        ' is handled once the caller is done, and not for a window closed by then.
        If OnMono AndAlso sender IsNot Nothing Then
            ' The deferred call passes Nothing as sender, which lets it past this check and into
            ' the body below.
            BeginInvoke(New MethodInvoker(Sub() If Not IsDisposed Then Form_DataGridView_Shown(Nothing, e)))
            Exit Sub
        End If

        ' Without a grid, no tab is added.
        If dgv IsNot Nothing Then
            tbBtn = New TabPage
            tbBtn.Tag = Me.Name
            ' The tab caption is the file name in SQLiteFileName without its extension, plus the
            ' table name; for example, sample.db with table items gives sample：[items]. The tab's
            ' Tag holds this form's Name.
            tbBtn.Text = System.IO.Path.GetFileNameWithoutExtension(SQLiteFileName) & "：[" & dgv.TableName & "]"
            Form_Main.TabControl2.TabPages.Add(tbBtn)
            Form_Main.TabControl2.SelectedTab = tbBtn

            '最初の1行目を選択
            If dgv.Rows.Count > 1 AndAlso dgv.ColumnCount > 1 Then
                dgv.MultiSelect = False
                dgv.Focus()
                If dgv.Rows(0).Cells(1).Visible Then
                    dgv.Rows(0).Cells(1).Selected = True
                    dgv.Rows(0).Cells(0).Selected = True
                End If
                dgv.MultiSelect = True
            End If
        End If
        ' When the window is not maximized, ToolStripButton12 and 13 are hidden and the window's
        ' own control box is shown.
        If Me.WindowState <> FormWindowState.Maximized Then
            ToolStripButton12.Visible = False
            ToolStripButton13.Visible = False
            Me.ControlBox = True
        End If

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox2.Text = ""
    End Sub
End Class
