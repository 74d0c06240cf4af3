' Event handlers for a form that shows SQLite tables as grids in the tabs of TabControl1. They
' close tabs and unregister the form when it closes, set up per-tab column limits, header fonts
' and IntelliSense lists when a grid is added, and keep TextBox4, the status bar and the row
' counter in step with the selection. They also rebuild ContextMenuStrip1's items before it opens.
' Several flags are shared between them: dgv_SelectionChanged resets EditFlg, RowAddFlg and
' RowRemoveFlg, and dgv_CellBeginEdit reads RowAddFlg. delflg suppresses row painting and
' selection handling. Load must run before any tab is added, because TabControl1_ControlAdded
' appends to the MySQLLists list that Load creates.
Imports WelriTec.SQLite

Partial Public Class Form_DataGridView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes each table tab, then detaches this form from its parent, from the main form's
    ''' selection, from the toolbar and from the IntelliSense popup; any tab that refuses to close
    ''' cancels the whole form close before any of that cleanup.
    ''' </summary>
    Private Sub Form_DataGridView_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '--------------------------------------
        ' Form Closing -
        '--------------------------------------

        Dim del_SAVE As Integer
        ' The form closing on its own passes 1 to TableClose, and a close caused by the MDI parent
        ' closing passes 0.
        If e.CloseReason <> CloseReason.MdiFormClosing Then
            del_SAVE = 1
        Else
            del_SAVE = 0
        End If
        ' The loop counts down, so with three tabs it visits 2, 1, 0; selecting each tab first
        ' makes it current before TableClose runs.
        For TabIndex As Integer = OpenTableList.Count - 1 To 0 Step -1
            '上から順番にすべて閉じる
            TabControl1.SelectedIndex = TabIndex
            ' A False result cancels the close and leaves the form registered, but tabs already
            ' closed in earlier iterations stay closed.
            If TableClose(del_SAVE, OpenTableList(TabIndex)) = False Then
                e.Cancel = True
                Exit Sub
            End If

        Next

        If ParentTabEX IsNot Nothing AndAlso ParentTabEX.OpenForm_DataGridViews.Count > 0 Then
            ParentTabEX.OpenForm_DataGridViews.Remove(Me)
        End If
        Dim find_flg As Boolean = False
        ' The first other open form whose Name contains "Form_DataGridView" becomes the main
        ' form's selected grid form.
        For Each f_div As Form In Application.OpenForms
            If InStr(f_div.Name, "Form_DataGridView") <> 0 And f_div Is Me = False Then
                find_flg = True
                Form_Main.SelectedForm_DataGridView = f_div
                Exit For
            End If
        Next

        If tbBtn IsNot Nothing Then
            Form_Main.TabControl2.TabPages.Remove(tbBtn)
            tbBtn.Dispose()
        End If

        ' When no other grid form remains, the main form is left with no selection and the search
        ' form is closed with it.
        If find_flg = False Then
            Form_Main.SelectedForm_DataGridView = Nothing
            Form_Search.Close()

        End If

        Me.tm.Dispose()

        ' The shared IntelliSense form is only hidden through Opacity and detached, not closed, so
        ' other forms can keep using it.
        If Form_IntelliSense.Owner Is Me Then
            Form_IntelliSense.Opacity = 0
            Form_IntelliSense.Owner = Nothing
        End If
        ' Only a close not driven by the MDI parent clears the parent's OpenTableList text.
        If e.CloseReason <> CloseReason.MdiFormClosing AndAlso ParentTabEX IsNot Nothing Then
            ParentTabEX.OpenTableList = ""
        End If

    End Sub

    ''' <summary>
    ''' Creates the two lists later handlers append to; the icon is cleared and set back to the same
    ''' object so it is applied again.
    ''' </summary>
    Private Sub Form_DataGridView_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '--------------------------------------
        '初期化
        '--------------------------------------
        TabControl1.MyContextMenu = ContextMenuStrip2
        MySQLLists = New List(Of String)
        _OpenTableList = New List(Of DataGridViewEx)
        Dim ic_av As Icon = Me.Icon
        Me.Icon = Nothing
        Me.Icon = ic_av

    End Sub

    ''' <summary>
    ''' Before an edit starts, records the cell's current value and the whole row's values for later
    ''' change handling, or cancels the edit. FieldsInfo may be up to five entries shorter than the
    ''' grid's column count, and columns past its end are neither recorded nor cancelled.
    ''' </summary>
    Private Sub dgv_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgv.CellBeginEdit
        If dgv.FieldsInfo IsNot Nothing AndAlso dgv.FieldsInfo.Count >= dgv.ColumnCount - 5 _
            AndAlso e.ColumnIndex < dgv.FieldsInfo.Count AndAlso dgv.CurrentCell.ColumnIndex < dgv.FieldsInfo.Count Then
            ' The BLOB test reads the current cell's column while the value below reads
            ' e.ColumnIndex; the edit is refused while RowAddFlg is True or the column is BLOB.
            If RowAddFlg = False And dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType <> Data.Type.BLOB Then

                If dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot DBNull.Value Then
                    If dgv.FieldsInfo(e.ColumnIndex).DataType <> Data.Type.DATETIME Then
                        BeforeChagedValue = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    Else
                        ' DATETIME values are stored as text formatted with MyDateTimeFormat,
                        ' other values as they are, and DBNull as Nothing.
                        BeforeChagedValue = Format(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, MyDateTimeFormat)
                    End If
                Else
                    BeforeChagedValue = Nothing
                End If
                OldRowsValue = GetRowsValue(dgv, dgv.Rows(e.RowIndex))
            Else
                'RowAddFlg=Trueの時は、すでに入力がある時はChagedを働かせない
                e.Cancel = True

            End If
        End If
    End Sub
    ''' <summary>
    ''' Paints a label in each row header; nothing is drawn while delflg is True.
    ''' </summary>
    Private Sub dgv_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv.RowPostPaint

        If delflg = True Then Return

        ' The default label is the 1-based position, so row index 4 shows "5". For a table with
        ' ShowROWID on and a ROWID column, the ROWID value is shown instead, or nothing when it is
        ' null.
        Dim strRowNum As String = e.RowIndex + 1
        If dgv.IsView = False AndAlso ShowROWID = True AndAlso dgv.Columns("ROWID") IsNot Nothing Then
            'ビュー以外で
            If dgv.Rows(e.RowIndex).Cells("ROWID").Value IsNot DBNull.Value Then

                strRowNum = dgv.Rows(e.RowIndex).Cells("ROWID").Value
            Else
                strRowNum = ""
            End If
        End If

        ' The rectangle is 4 pixels narrower than the header so right-aligned text stays off its
        ' edge.
        Dim ptHD As New Rectangle(e.RowBounds.Location.X,
            e.RowBounds.Location.Y,
            sender.RowHeadersWidth - 4,
            sender.Rows(e.RowIndex).Height)

        ' The last row gets no label: with 10 rows, indexes 0 to 8 are numbered and index 9 is
        ' left blank.
        If e.RowIndex + 1 < dgv.Rows.Count Then

            'the numbers are right-aligned so they look the same as the indicator glyph
            TextRenderer.DrawText(e.Graphics,
                strRowNum,
                sender.RowHeadersDefaultCellStyle.Font,
                ptHD,
                sender.RowHeadersDefaultCellStyle.ForeColor,
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
    End Sub


    ''' <summary>
    ''' EditFlg is cleared first and only set True again by the branches below; everything after the
    ''' reset is skipped while delflg is True.
    ''' </summary>
    Private Sub dgv_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgv.SelectionChanged
        EditFlg = False
        CellEditing = True

        If delflg = True Then Exit Sub


        If dgv.SelectedCells.Count > 0 AndAlso dgv.CurrentCell IsNot Nothing AndAlso dgv.FieldsInfo IsNot Nothing _
            AndAlso dgv.SelectedCells(0).ColumnIndex < dgv.FieldsInfo.Count Then
            If dgv.FieldsInfo(dgv.SelectedCells(0).ColumnIndex).DataType <> Data.Type.BLOB Then

                If dgv.FieldsInfo(dgv.SelectedCells(0).ColumnIndex).DataType <> Data.Type.BOOLEAN Then

                    ' For a non-BLOB, non-Boolean column there are three outcomes. A single
                    ' non-null cell above the last row fills and enables TextBox4 and sets
                    ' EditFlg. Several cells, or a cell on the last row, clear and disable it. A
                    ' single null cell clears the text and sets EditFlg but leaves Enabled as it
                    ' was.
                    If dgv.SelectedCells.Count = 1 AndAlso dgv.SelectedCells(0).Value IsNot DBNull.Value _
                        AndAlso dgv.SelectedCells(0).RowIndex < dgv.RowCount - 1 Then
                        'NULL以外の場合    
                        TextBox4.Text = dgv.SelectedCells(0).Value
                        TextBox4.Enabled = True
                        EditFlg = True
                    ElseIf dgv.SelectedCells.Count > 1 OrElse dgv.SelectedCells(0).RowIndex = dgv.RowCount - 1 Then
                        TextBox4.Enabled = False
                        TextBox4.Text = ""
                        EditFlg = False

                    Else
                        'NULLの時
                        TextBox4.Text = ""
                        EditFlg = True
                    End If
                Else
                    TextBox4.Text = ""
                    TextBox4.Enabled = False
                End If
                ' Both row flags are reset whenever the first selected cell is in a non-BLOB
                ' column, Boolean columns included.
                RowAddFlg = False
                RowRemoveFlg = False
            Else
                TextBox4.Text = ""
                TextBox4.Enabled = False
            End If
        Else
            TextBox4.Text = ""
            TextBox4.Enabled = False
        End If
        If dgv.SelectedCells.Count < 2 Then
            'セル一つのみ選択
            SetMsg()
        Else
            ' The size comes from the first and last entries of SelectedCells. If they sit at row
            ' 7 column 2 and row 3 column 4, that gives |7-3|+1 = 5 and |2-4|+1 = 3, shown as
            ' "5R×3C".
            Dim row_count As Long
            Dim col_count As Long
            row_count = Math.Abs(dgv.SelectedCells(0).RowIndex - dgv.SelectedCells(dgv.SelectedCells.Count - 1).RowIndex) + 1
            col_count = Math.Abs(dgv.SelectedCells(0).ColumnIndex - dgv.SelectedCells(dgv.SelectedCells.Count - 1).ColumnIndex) + 1
            ToolStripStatusLabel2.Text = row_count & "R×" & col_count & "C"
            ToolStripStatusLabel1.Text = "選択範囲"

        End If
    End Sub
    ''' <summary>
    ''' Same TextBox4 decision as dgv_SelectionChanged, but keyed on the current cell's column and
    ''' without the last-row case; it does not touch the row flags or the status bar.
    ''' </summary>
    Private Sub CheckEditTextBoxEnable()
        If dgv.CurrentCell IsNot Nothing AndAlso dgv.FieldsInfo IsNot Nothing AndAlso dgv.CurrentCell.ColumnIndex < dgv.FieldsInfo.Count _
            AndAlso dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType <> Data.Type.BLOB Then

            If dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType <> Data.Type.BOOLEAN Then

                If dgv.SelectedCells.Count = 1 AndAlso dgv.SelectedCells(0).Value IsNot DBNull.Value Then
                    'NULL以外の場合    
                    TextBox4.Text = dgv.SelectedCells(0).Value
                    TextBox4.Enabled = True
                    EditFlg = True
                ElseIf dgv.SelectedCells.Count > 1 Then
                    TextBox4.Enabled = False
                    TextBox4.Text = ""
                    EditFlg = False

                Else
                    'NULLの時
                    TextBox4.Text = ""
                    EditFlg = True
                End If
            Else
                TextBox4.Text = ""
                TextBox4.Enabled = False
            End If
        Else
            TextBox4.Text = ""
            TextBox4.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Puts the current column's comment in the status bar and the current row position and row
    ''' count in the toolbar. A Comments lookup that throws, for example on an index past its end,
    ''' leaves the label empty.
    ''' </summary>
    Private Sub SetMsg()
        If dgv.Comments IsNot Nothing AndAlso dgv.SelectedCells.Count > 0 Then
            '単独セル選択時は、コメントを表示
            ToolStripStatusLabel1.Text = "フィールドコメント"
            Try

                ToolStripStatusLabel2.Text = dgv.Comments.Item(dgv.CurrentCell.ColumnIndex)
            Catch ex As Exception
                ToolStripStatusLabel2.Text = ""
            End Try
        End If
        ' Nothing is updated when the grid holds at most one row.
        If dgv.Rows.Count - 1 > 0 Then


            If dgv.CurrentCell Is Nothing Then
                ' Falls back to the first displayed cell so CurrentCell.RowIndex below has a cell
                ' to read.
                dgv.CurrentCell = dgv.FirstDisplayedCell
            End If

            Dim rc As Integer
            rc = dgv.Rows.Count - 1
            ' rc is the grid row count minus the last row. When that gives 1 and no IndiviFilter
            ' is set, the count is taken from the DataSource table's rows instead.
            If rc = 1 And dgv.IndiviFilter = "" Then
                'レコードが0件の時は、-1されるので0件になってしまうので、+1している。   
                '（でもフィルター時は0件でもそのまま　それは閉じてる時？？？？？）
                rc = dgv.DataSource.Rows.Count
            End If

            ' The row position is shown 1-based.
            ToolStripTextBox1.Text = dgv.CurrentCell.RowIndex + 1
            ToolStripLabel2.Text = rc
        End If

    End Sub

    ''' <summary>
    ''' Header clicks have negative indexes and are ignored. A right click with at most one selected
    ''' cell moves the selection and current cell to the clicked cell; with a multi-cell selection
    ''' the selection is kept.
    ''' </summary>
    Private Sub dgv_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv.CellMouseDown
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
            Exit Sub
        End If
        'カレントセル以外が右クリックされた場合、カレントセルを変更
        If e.Button = Windows.Forms.MouseButtons.Right And dgv.SelectedCells.Count < 2 Then
            'update 0.1.2.1
            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
            dgv.CurrentCell = dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
        End If

        ' Pressing on a cell outside the selection commits any edit in progress.
        If dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False Then
            dgv.EndEdit()
        End If
        ' ActiveRowIndex records the pressed row for every mouse button.
        dgv.ActiveRowIndex = e.RowIndex
    End Sub

    ''' <summary>
    ''' Shared by both context menus, but it always reconfigures ContextMenuStrip1's items: their
    ''' visibility, enabled state, texts and Tags, all based on the current cell and selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening, ContextMenuStrip2.Opening

        ' Views whose tab text carries the marker get no menu; the menu is also cancelled further
        ' down when no cell is selected or current.
        If (InStr(dgv.Tab.Text, "(直接編集不可)") > 0) AndAlso dgv.IsView Then
            '実体のないビューで直接編集不可のデータはコンテキストメニューは不可
            e.Cancel = True
        Else
            If dgv.SelectedCells.Count > 0 AndAlso dgv.CurrentCell IsNot Nothing Then

                ' In a BLOB column on a grid with more than one row, only items whose Name
                ' contains "BLOB" are shown, plus ToolStripMenuItem3 and ContextMenu_TabClose2.
                ' The else branch does the reverse, hiding the BLOB items.
                If dgv.RowCount > 1 AndAlso dgv.FieldsInfo IsNot Nothing AndAlso dgv.FieldsInfo.Count >= dgv.ColumnCount - 5 _
                    AndAlso dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType = Data.Type.BLOB Then

                    For Each tsi As ToolStripItem In ContextMenuStrip1.Items
                        If InStr(tsi.Name, "BLOB") = 0 And tsi.Name <> "ToolStripMenuItem3" And tsi.Name <> "ContextMenu_TabClose2" Then
                            tsi.Visible = False
                        Else
                            'BLOBの時だけメニュー表示するものと、経常表示するものを判定
                            tsi.Visible = True

                            ' In a BLOB column, the shown items are disabled while the current
                            ' cell is on the last row.
                            If dgv.RowCount - 1 <= dgv.CurrentCell.RowIndex Then
                                'カレントセルが最後の行の時は、値は空になるので編集不可
                                tsi.Enabled = False
                            Else
                                tsi.Enabled = True
                            End If
                        End If
                    Next
                Else
                    For Each tsi As ToolStripItem In ContextMenuStrip1.Items
                        If InStr(tsi.Name, "BLOB") <> 0 And tsi.Name <> "ToolStripMenuItem3" And tsi.Name <> "ContextMenu_TabClose2" Then
                            tsi.Visible = False
                        Else
                            'BLOBの時だけメニュー表示するものと、経常表示するものを判定
                            tsi.Visible = True

                        End If
                    Next
                    ' The undo-filter, filter-off and "filtering" items are enabled only while
                    ' IndiviFilter is not empty.
                    If dgv.IndiviFilter = "" Then
                        Menu_FilterUnDo.Enabled = False
                        Menu_FilterOFF.Enabled = False
                        'update 0.1.24
                        ToolStripMenuItem1.Enabled = False 'フィルター中
                    Else
                        Menu_FilterUnDo.Enabled = True
                        Menu_FilterOFF.Enabled = True
                        'update 0.1.24
                        ToolStripMenuItem1.Enabled = True 'フィルター中
                    End If
                End If
                '最終行の時は、特定メニューを使用不能に
                If dgv.CurrentCell.RowIndex = dgv.RowCount - 1 Then
                    'update 0.1.24.1

                    ToolStripMenuItem6.Enabled = False '編集を行の値と等しくない
                    ToolStripMenuItem14.Enabled = False '値をコピーペーストして編集
                    Menu_FilterON.Enabled = False '選択行の値でフィルタ

                    Menu_NonSelectFilter.Enabled = False '選択行の値でフィルタ2

                Else

                    'update 0.1.24.1

                    ToolStripMenuItem6.Enabled = True '編集を行の値と等しくない
                    'filterをクリアできるようにupdate0.1.24
                    ToolStripMenuItem14.Enabled = True '値をコピーペーストして編集
                    Menu_FilterON.Enabled = True '選択中の値でフィルタ

                    Menu_NonSelectFilter.Enabled = True '選択中の値でフィルタ2

                End If
                ' Paste is enabled when the clipboard holds text or CopyString has at least one
                ' element.
                Dim CPText As String = Clipboard.GetText()

                If Not String.IsNullOrEmpty(CPText) Or
                    (CopyString IsNot Nothing AndAlso UBound(CopyString) >= 0) Then
                    'update 0.1.18
                    ToolStripMenuItem7.Enabled = True
                Else
                    ToolStripMenuItem7.Enabled = False
                End If


                ' For a view without a trigger, paste and ToolStripMenuItem3 are disabled.
                ' ToolStripMenuItem3 is then set from dgv.Modified on the next line, so its final
                ' state always follows Modified.
                If dgv.IsView AndAlso dgv.Trigger Is Nothing Then
                    'トリガーの作り方を知らすためにview以外には貼り付け可にしておく
                    ToolStripMenuItem7.Enabled = False
                    ToolStripMenuItem3.Enabled = False
                Else
                    ToolStripMenuItem3.Enabled = True
                End If
                ToolStripMenuItem3.Enabled = dgv.Modified 'ビューの場合

                If dgv.CurrentCell IsNot Nothing AndAlso dgv.FieldsInfo IsNot Nothing AndAlso dgv.CurrentCell.ColumnIndex < dgv.FieldsInfo.Count _
                    AndAlso dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType <> Data.Type.BLOB Then
                    If dgv.CurrentCell.Value IsNot DBNull.Value AndAlso dgv.CurrentCell.Value IsNot Nothing Then
                        Dim targetValue As String
                        targetValue = dgv.CurrentCell.Value
                        If System.Text.RegularExpressions.Regex.IsMatch(targetValue, "\b[-\w.]+@[-\w.]+\.[-\w]+\b") Then
                            ToolStripMenuItem12.Visible = True 'メールアドレス
                            ToolStripMenuItem12.Text = "このアドレスにメールを送る"
                        ElseIf System.Text.RegularExpressions.Regex.IsMatch(targetValue, "^(https?|ftp)(://.*)$(/|\.*)") Then
                            ToolStripMenuItem12.Visible = True 'URL
                            ToolStripMenuItem12.Text = "このURLを開く"
                        ElseIf System.Text.RegularExpressions.Regex.IsMatch(targetValue, "(.:\\|\\\\)(.*\\)*\.*") Then
                            ToolStripMenuItem12.Visible = True 'パス
                            ToolStripMenuItem12.Text = "このパスを開く"
                        Else
                            ToolStripMenuItem12.Visible = False
                        End If
                        ' ToolStripMenuItem13 is shown only when the text names an existing
                        ' folder, checked first, or an existing file. For "\\server\share\f" the
                        ' host is cut out: Substring(2) gives "server\share\f", InStr finds "\" at
                        ' 7, and Substring(0, 6) gives "server". That host must answer a ping
                        ' before the existence checks run.
                        If System.Text.RegularExpressions.Regex.IsMatch(targetValue, "(.:\\|\\\\)(.*\\)*\.*") Then
                            Dim IPAddress As String = ""

                            '\\IPAddressの場合は存在チェックを飛ばすと応答ない
                            If targetValue.StartsWith("\\") Then
                                IPAddress = targetValue.Substring(2)
                                If InStr(IPAddress, "\") > 0 Then
                                    IPAddress = IPAddress.Substring(0, InStr(IPAddress, "\") - 1)
                                End If
                                'README!!\\を省いてPingしないとうまくいかない（\\は特殊記号があるっぽい）
                            Else
                                IPAddress = ""
                            End If

                            If IPAddress = "" OrElse My.Computer.Network.Ping(IPAddress) = True Then
                                If IO.Directory.Exists(targetValue) Then
                                    ToolStripMenuItem13.Text = "このフォルダをコピー"
                                    ToolStripMenuItem13.Visible = True 'パス
                                    ' Jumping to FindPath skips the line below that would hide the
                                    ' item again.
                                    GoTo FindPath
                                End If
                            End If
                            If IPAddress = "" OrElse My.Computer.Network.Ping(IPAddress) = True Then
                                If IO.File.Exists(targetValue) Then
                                    ToolStripMenuItem13.Text = "このファイルをコピー"
                                    ToolStripMenuItem13.Visible = True 'パス
                                    GoTo FindPath
                                End If
                            End If
                            ToolStripMenuItem13.Visible = False 'パス
                        Else
                            ToolStripMenuItem13.Visible = False 'パス
                        End If
                    Else
                        ToolStripMenuItem12.Visible = False
                        ToolStripMenuItem13.Visible = False

                    End If
                End If
' The filter items' texts and Tags follow the selection. Selected text in the cell editor gives
' Tags 3 and 4. A single cell gives 5 and 6. Several cells in one column give 11 and 12. Cells
' across several columns give 13 and 12.
FindPath:
                Dim FilterString As String = ""

                If dgv.EditTextBox IsNot Nothing AndAlso dgv.EditTextBox.SelectionLength > 0 Then
                    FilterString = dgv.EditTextBox.SelectedText
                    ' Labels of 30 or more characters keep the first 14 and the last 13 characters
                    ' around "...", so a 40-character value becomes a 30-character label.
                    If FilterString.Length >= 30 Then
                        FilterString = FilterString.Substring(0, 14) & "..." & FilterString.Substring(FilterString.Length - 13, 13)
                    End If
                    Menu_FilterON.Text = """" & Replace(FilterString, vbCrLf, "") & """ を含む"
                    Menu_NonSelectFilter.Text = """" & Replace(FilterString, vbCrLf, "") & """ を含まない"

                    Menu_FilterON.Tag = "3" 'If...contain
                    Menu_NonSelectFilter.Tag = "4" 'If not...contain

                Else
                    If dgv.SelectedCells.Count = 1 Then
                        If dgv.CurrentCell.Value IsNot DBNull.Value AndAlso dgv.CurrentCell.Value IsNot Nothing Then
                            FilterString = dgv.CurrentCell.Value.ToString
                        Else
                            ' A null cell is shown as "(null)" in the filter labels.
                            FilterString = "(null)"
                        End If
                        If FilterString.Length >= 30 Then
                            FilterString = FilterString.Substring(0, 14) & "..." & FilterString.Substring(FilterString.Length - 13, 13)
                        End If
                        Menu_FilterON.Text = """" & Replace(FilterString, vbCrLf, "") & """ と等しい"
                        Menu_NonSelectFilter.Text = """" & Replace(FilterString, vbCrLf, "") & """ と等しくない"
                        Menu_FilterON.Tag = "5" 'カーソル移動時にメニュー内容更新させる為Tagを更新させる
                        Menu_NonSelectFilter.Tag = "6" 'カーソル移動時にメニュー内容更新させる為Tagを更新させる

                    Else
                        'update 0.1.22
                        ''複数選択時にフィルタ作成する場合、一つの列のみの選択である場合のみ機能を使えるように
                        Dim IsAnotherColmn As Boolean = False
                        Dim i As Integer
                        ' Compares each selected cell's column with the one before it; any
                        ' difference marks the selection as spanning several columns.
                        For i = 1 To dgv.SelectedCells.Count - 1
                            If dgv.SelectedCells(i - 1).ColumnIndex <> dgv.SelectedCells(i).ColumnIndex Then
                                IsAnotherColmn = True
                                Exit For
                            End If
                        Next
                        If IsAnotherColmn = False Then
                            Dim cmn As Integer
                            cmn = dgv.CurrentCell.ColumnIndex
                            ' More than two cells get fixed texts. Exactly two have the current
                            ' column's values quoted and joined, such as "a" または "b".
                            If dgv.SelectedCells.Count > 2 Then

                                Menu_FilterON.Text = "選択中の値いずれかと等しい"
                                Menu_NonSelectFilter.Text = "選択中の値いずれとも等しくない"
                            Else


                                Dim cm As DataGridViewCell
                                For Each cm In dgv.SelectedCells
                                    If cm.ColumnIndex = cmn Then

                                        If FilterString = "" Then
                                            FilterString = """" & cm.Value & """"
                                        Else
                                            FilterString = FilterString & " または """ & cm.Value & """"
                                        End If

                                    End If
                                Next

                                Menu_FilterON.Text = Replace(FilterString, vbCrLf, "") & " と等しい"
                                Menu_NonSelectFilter.Text = Replace(FilterString, vbCrLf, "") & " と等しくない"
                            End If
                            Menu_FilterON.Tag = "11" 'カーソル移動時にメニュー内容更新させる為Tagを更新させる
                            'update 0.1.20 filteronで前状態に戻るように
                            Menu_NonSelectFilter.Tag = "12" 'カーソル移動時にメニュー内容更新させる為Tagを更新させる
                        Else
                            'update 0.1.23
                            Menu_FilterON.Text = "選択中の値いずれとも等しい"
                            Menu_NonSelectFilter.Text = "選択中の値いずれとも等しくない"
                            Menu_FilterON.Tag = "13" 'カーソル移動時にメニュー内容更新させる為Tagを更新させる
                            'update 0.1.20 filteronで前状態に戻るように
                            Menu_NonSelectFilter.Tag = "12" 'カーソル移動時にメニュー内容更新させる為Tagを更新させる
                        End If
                    End If


                End If

                'フィールドごとのメニュー表示

                If dgv.EditTextBox IsNot Nothing Then
                    ' The two editor-based items are enabled only while the cell's edit textbox
                    ' exists.
                    ToolStripMenuItem2.Enabled = True
                    ToolStripMenuItem4.Enabled = True 'copy
                Else
                    ToolStripMenuItem2.Enabled = False
                    ToolStripMenuItem4.Enabled = False
                End If
            Else

                ' With no selected or current cell the menu does not open.
                e.Cancel = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' When a control is added to the tab control, applies DfltFnt and caps text input at each
    ''' field's CharacterMaxLen; columns past the grid's count, zero lengths and Boolean fields are
    ''' skipped. With IndexLists set and a DataSource present, it then styles the headers, builds
    ''' the IntelliSense lists and sizes the grid.
    ''' </summary>
    Private Sub TabControl1_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs)
        TabControl1.Font = DfltFnt
        TextBox4.Font = DfltFnt

        For i As Integer = 0 To dgv.FieldsInfo.Count - 1

            If dgv.ColumnCount - 1 >= i AndAlso dgv.FieldsInfo(i).CharacterMaxLen > 0 AndAlso _
                dgv.FieldsInfo(i).DataType <> Data.Type.BOOLEAN Then
                Dim col As DataGridViewTextBoxColumn = dgv.Columns(i)
                col.MaxInputLength = dgv.FieldsInfo(i).CharacterMaxLen
            End If
        Next
        If dgv.IndexLists Is Nothing = False Then

            'don't let the user sort our datagridview by clicking

            If dgv.DataSource Is Nothing Then
                Exit Sub
            End If

            Dim target_font As Font = dgv.Font
            Dim target_fontline As New Font(target_font, FontStyle.Underline)
            For Each col As DataGridViewColumn In dgv.Columns
                ' Every column is set to Programmatic sorting, and a column whose header text
                ' equals an index name gets an underlined header.
                col.SortMode = DataGridViewColumnSortMode.Programmatic

                If dgv.IndexLists.Count > 0 Then
                    For Each SortName As String In dgv.IndexLists

                        If col.HeaderText = SortName Then

                            col.HeaderCell.Style.Font = target_fontline
                            Exit For
                        End If

                    Next
                End If
            Next

            ' Primary-key headers get a bold font built from the grid font. It replaces any
            ' underline set above, so an indexed key column ends up bold only.
            If dgv.PrimaryName IsNot Nothing AndAlso dgv.PrimaryName.Length > 0 Then
                Dim key_font As Font = dgv.Font
                Dim key_fontline As New Font(key_font, FontStyle.Bold)
                For Each keyIndex As Integer In dgv.PrimaryKey
                    dgv.Columns(keyIndex).HeaderCell.Style.Font = key_fontline

                Next
            End If


            ' The field list is a one-column table of header texts. It is assigned to
            ' intelliSenseFieldList on every pass of the loop, so the last assignment holds the
            ' full list.
            MyFieldList = New DataTable
            Dim myColumn As DataColumn
            myColumn = New DataColumn("FieldName")
            MyFieldList.Columns.Add(myColumn)

            For Each col As DataGridViewColumn In dgv.Columns
                ' Columns whose header starts with WelriTec_ are left out of the field list and
                ' get no date format.
                If col.HeaderText.StartsWith("WelriTec_") = False Then
                    '右クリック結果を挿入したカラム

                    If dgv.FieldsInfo(col.Index).DataType = Data.Type.DATETIME Then
                        ' DATETIME columns display with MyDateTimeFormat, the same format
                        ' dgv_CellBeginEdit uses for the saved prior value.
                        dgv.Columns(col.Index).DefaultCellStyle.Format = MyDateTimeFormat
                    End If
                    Dim myRow As DataRow
                    myRow = MyFieldList.NewRow()
                    myRow(0) = col.HeaderText
                    MyFieldList.Rows.Add(myRow)
                End If
                intelliSenseFieldList = MyFieldList

            Next


            ' The table list holds only this grid's trimmed table name.
            MyTableList = New DataTable
            Dim myColumn2 As DataColumn
            myColumn2 = New DataColumn("TableName")
            MyTableList.Columns.Add(myColumn2)

            Dim myRow2 As DataRow
            myRow2 = MyTableList.NewRow()
            myRow2(0) = Trim(dgv.TableName)
            MyTableList.Rows.Add(myRow2)
            IntelliSenseTableList = MyTableList


            ' PlusColumns is called only after the field list has been filled.
            PlusColumns(dgv)

            ' One empty entry is added to MySQLLists for each tab set up here.
            MySQLLists.Add("")
            ' With FitFlg set, columns and rows are sized to the cells currently displayed, not to
            ' all rows.
            If FitFlg = True Then
                dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
                dgv.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
            End If

            ' Header height is recomputed after the header fonts were changed above.
            dgv.AutoResizeColumnHeadersHeight()
            ' Mono sizes the headers to the text height alone, too low for it to draw a larger font.
            If OnMono Then dgv.ColumnHeadersHeight = Math.Max(dgv.ColumnHeadersHeight, dgv.ColumnHeadersDefaultCellStyle.Font.Height + 5)
        End If

    End Sub
    ''' <summary>
    ''' Handles presses on a tab. A right click selects the tab under the pointer. A middle click
    ''' calls TableClose(1, Nothing) without selecting the clicked tab first. Only the first tab
    ''' whose rectangle contains the point is handled.
    ''' </summary>
    Private Sub TabControl1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right OrElse e.Button = Windows.Forms.MouseButtons.Middle Then


            For i As Integer = 0 To TabControl1.TabCount - 1

                If TabControl1.GetTabRect(i).Contains(e.X, e.Y) Then

                    If e.Button = Windows.Forms.MouseButtons.Right Then
                        TabControl1.SelectedTab = TabControl1.TabPages(i)
                    Else
                        TableClose(1, Nothing)


                    End If
                    Exit For
                End If


            Next

        End If
    End Sub


End Class
