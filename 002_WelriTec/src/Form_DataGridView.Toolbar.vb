' Handles the toolbar, menu, keyboard and mouse events of a form that shows SQLite tables in
' grids, one tab per table. The form keeps one SQL text per tab in MySQLLists, using the tab's
' index into TabControl1, but only while that list has at least as many entries as there are tabs.
' Grid edits can also be made through TextBox4, which mirrors the current cell. The flags
' CellEditing, EnterFlg and EditFlg decide which way text flows between that box and the grid.
' Triggers are listed in ListBox2 in the same order as dgv.Trigger, and the selection and delete
' code relies on that by using list indices to index the trigger list.
Imports System.Data
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports System.IO


Partial Public Class Form_DataGridView : Inherits System.Windows.Forms.Form
    'データグリッドビューのインスタンス

    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton

#Region "SQL文編集テキストボックス"

    ''' <summary>
    ''' Turns the three SQL toolbar buttons on only while the SQL text is not empty.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text <> "" Then
            Me.ToolStripButton4.Enabled = True
            Me.ToolStripButton1.Enabled = True
            Me.ToolStripButton2.Enabled = True
        Else
            Me.ToolStripButton4.Enabled = False
            Me.ToolStripButton1.Enabled = False
            Me.ToolStripButton2.Enabled = False
        End If

        ' Saves the text as the selected tab's SQL only when the list covers every tab. For
        ' example, with 3 tabs, 3 entries and tab 1 selected, entry 1 is replaced. A shorter or
        ' empty list is left alone.
        If MySQLLists IsNot Nothing AndAlso MySQLLists.Count > 0 AndAlso MySQLLists.Count >= TabControl1.TabCount Then
            MySQLLists(TabControl1.SelectedIndex) = TextBox2.Text
        End If

    End Sub

#End Region


#Region "マウス操作"
    ''' <summary>
    ''' Checks the row at index Rows.Count - 2 and only while the current cell is on some other row,
    ''' so the check runs once the user has moved away from that row. The column test needs at least
    ''' two more grid columns than FieldsInfo entries, for example 7 columns for 5 fields. Only the
    ''' first FieldsInfo.Count columns that are visible are checked.
    ''' </summary>
    Private Sub CheckNULL()
        If dgv.SelectedCells.Count > 0 AndAlso dgv.RowCount > 1 AndAlso dgv.Columns.Count - 1 > dgv.FieldsInfo.Count AndAlso dgv.CurrentCell IsNot Nothing AndAlso dgv.CurrentCell.RowIndex <> dgv.Rows.Count - 2 Then
            For i As Integer = 0 To dgv.FieldsInfo.Count - 1
                If dgv.Columns(i).Visible = True Then
                    ' Stops at the first visible, non-nullable field whose value is DBNull, then
                    ' sends the cursor back to that cell.
                    If Not dgv.FieldsInfo(i).ISNullable AndAlso dgv.Rows(dgv.Rows.Count - 2).Cells(i).Value Is DBNull.Value Then
                        MsgBox("フィールド：" & dgv.Columns(i).HeaderText & "にNULLは設定できません。")
                        ' MultiSelect is turned off while the current cell is moved, so that only
                        ' the offending cell is left selected, and then it is turned back on.
                        dgv.MultiSelect = False
                        dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 2).Cells(i)
                        dgv.Rows(dgv.Rows.Count - 2).Cells(i).Selected = True
                        dgv.MultiSelect = True
                        Exit For

                    End If
                End If
            Next
        End If
    End Sub

    'マウス離す
    Private Sub dgv_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgv.MouseUp
        ' Runs the NULL check after each mouse button release on the grid.
        CheckNULL()

    End Sub
#End Region

#Region "□編集メニュー□"
    Private Sub ToolStripMenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Computer.Clipboard.SetText(HeaderText)
    End Sub
#End Region

#Region "ソートの記録"

    Private Sub dgv_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv.ColumnHeaderMouseClick
        ' Tag remembers the last direction chosen for the column. A column whose Tag is not
        ' Descending, including one never clicked, gets Descending, and the next click flips it to
        ' Ascending.
        If dgv.Columns(e.ColumnIndex).Tag = SortOrder.Descending Then
            dgv.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
            dgv.Columns(e.ColumnIndex).Tag = dgv.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
        Else
            dgv.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
            dgv.Columns(e.ColumnIndex).Tag = dgv.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
        End If
    End Sub

#End Region

#Region "列のフィルタ"

    Private Sub ToolStripMenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Builds a new filter list without the filters on the column named HeaderText. Brackets
        ' are stripped before comparing, so a filter on "[Name]" matches the header "Name".
        Dim flist As New List(Of WelriTec.DataGridViewEx.FilterParts)
        For Each filter As WelriTec.DataGridViewEx.FilterParts In dgv.FilterList
            If Replace(Replace(filter.Column, "[", ""), "]", "") <> HeaderText Then
                flist.Add(filter)
            End If
        Next
        ' The shortened list replaces the old one, and Filter() reapplies the remaining conditions
        ' to the grid.
        dgv.FilterList = flist
        'フィルタ再設定
        Filter()
    End Sub

#End Region

#Region "日時掃き出し"
    Private Sub ToolStripMenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Writes the current date as year-month-day text into every selected cell.
        Dim datetime As String = Format(Now, "yyyy-MM-dd")
        ' Takes a copy of the selection first, because moving CurrentCell inside the loop can
        ' change SelectedCells while it is being read.
        Dim CellLst As New List(Of DataGridViewCell)
        For Each c As DataGridViewCell In dgv.SelectedCells
            CellLst.Add(c)
        Next

        ' Each cell is made current and passed through BeginEdit/EndEdit, so the value goes in as
        ' a normal cell edit rather than a silent assignment.
        For i As Integer = CellLst.Count - 1 To 0 Step -1
            Dim c As DataGridViewCell = CellLst(i)
            dgv.CurrentCell = c
            dgv.BeginEdit(False)
            dgv.CurrentCell.Value = datetime
            dgv.EndEdit()
        Next i

    End Sub
    Private Sub ToolStripMenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same as the date stamp, with date and time to the second.
        Dim datetime As String = Format(Now, "yyyy-MM-dd HH:mm:ss")
        Dim CellLst As New List(Of DataGridViewCell)
        For Each c As DataGridViewCell In dgv.SelectedCells
            CellLst.Add(c)
        Next

        For i As Integer = CellLst.Count - 1 To 0 Step -1
            Dim c As DataGridViewCell = CellLst(i)
            dgv.CurrentCell = c
            dgv.BeginEdit(False)
            dgv.CurrentCell.Value = datetime
            dgv.EndEdit()
        Next i
    End Sub
    Private Sub ToolStripMenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same as the date stamp, with the time of day only.
        Dim datetime As String = Format(Now, "HH:mm:ss")
        Dim CellLst As New List(Of DataGridViewCell)
        For Each c As DataGridViewCell In dgv.SelectedCells
            CellLst.Add(c)
        Next

        For i As Integer = CellLst.Count - 1 To 0 Step -1
            Dim c As DataGridViewCell = CellLst(i)
            dgv.CurrentCell = c
            dgv.BeginEdit(False)
            dgv.CurrentCell.Value = datetime
            dgv.EndEdit()
        Next i
    End Sub
#End Region

#Region "TabControl1"

    Private Sub TabControl1_TabClosing(ByVal sender As Object)

        ' Selects the tab being closed so that SelectedIndex points at it, both for the SQL list
        ' and for TableClose.
        TabControl1.SelectedTab = sender

        Dim index As Integer = -1
        If MySQLLists IsNot Nothing AndAlso MySQLLists.Count > 0 AndAlso MySQLLists.Count >= TabControl1.TabCount Then
            index = TabControl1.SelectedIndex
        End If

        ' If TableClose refuses, the tab close is cancelled and the SQL entry stays. Otherwise the
        ' tab's SQL entry is removed, so the list stays aligned with the tabs.
        If Not TableClose(1, Nothing) Then
            TabControl1.Cancel = True
        Else
            If index >= 0 Then
                MySQLLists.RemoveAt(index)
            End If
            If _OpenTables IsNot Nothing AndAlso _OpenTables.Count > 0 Then
                ' Rebuilds the parent's open-table text joined by "/\\/". For example, tables A, B
                ' and C give "A/\\/B/\\/C". Only the first name is trimmed.
                ParentTabEX.OpenTableList = Trim(_OpenTables(0))
                'i = 1 でOK
                For i As Integer = 1 To _OpenTables.Count - 1
                    ParentTabEX.OpenTableList &= "/\\/" & _OpenTables(i)
                Next
            End If
        End If
        ToolBtn_ALLSaveEnable()

    End Sub

    Private Sub TabControl1_TabEmpty(ByVal sender As Object)
        ' When no tabs are left, the form closes and the parent's open-table text is cleared.
        Me.Close()
        ParentTabEX.OpenTableList = ""
    End Sub


    '新規行へ
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Jumps to the first cell of the grid's last row. BeginEdit(True) starts editing with the
        ' cell's text selected.
        SelectedDGV.CurrentCell = SelectedDGV.Rows(SelectedDGV.Rows.Count - 1).Cells(0)
        SelectedDGV.CurrentCell.Selected = True
        SelectedDGV.BeginEdit(True)
    End Sub
#End Region

#Region "カレントセル"

    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' delflg is held True only while this navigation runs.
            delflg = True
            If SelectedDGV IsNot Nothing AndAlso ToolStripTextBox1.Text <> "" Then
                ' The box holds a 1-based row number, and 0 is raised to 1.
                If ToolStripTextBox1.Text = 0 Then
                    ToolStripTextBox1.Text = 1
                End If
                SelectedDGV.MultiSelect = False
                If SelectedDGV.CurrentCell Is Nothing Then
                    SelectedDGV.CurrentCell = SelectedDGV.Rows(0).Cells(0)

                End If
                Dim rowNo As Integer
                ' Input n selects row index n - 1 when the grid has more than n rows. Otherwise,
                ' including when parsing fails, it selects the last row. For example, with 10
                ' rows, input 4 gives index 3 and input 15 gives index 9. The current column is
                ' kept.
                If Integer.TryParse(ToolStripTextBox1.Text, rowNo) AndAlso SelectedDGV.Rows.Count > rowNo Then
                    SelectedDGV.CurrentCell = SelectedDGV.Rows(CInt(ToolStripTextBox1.Text) - 1).Cells(SelectedDGV.CurrentCell.ColumnIndex)
                Else
                    SelectedDGV.CurrentCell = SelectedDGV.Rows(SelectedDGV.Rows.Count - 1).Cells(SelectedDGV.CurrentCell.ColumnIndex)
                End If

                SelectedDGV.MultiSelect = True
                SelectedDGV.CurrentCell.Selected = True
            End If
            delflg = False
        End If
    End Sub

    Private Sub ToolStripTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Accepts only digits and backspace from the keyboard, so typed text stays a plain
        ' non-negative number.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) _
        And e.KeyChar <> vbBack Then
            '0～9とバックスペース以外ならイベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no current cell, one is first set at (0,0), so that column 0 supplies the column to
        ' keep.
        If SelectedDGV.CurrentCell Is Nothing Then
            SelectedDGV.CurrentCell = SelectedDGV.Rows(0).Cells(0)

        End If
        SelectedDGV.MultiSelect = False
        ' Moves to the last row in the same column.
        SelectedDGV.CurrentCell = SelectedDGV.Rows(SelectedDGV.Rows.Count - 1).Cells(SelectedDGV.CurrentCell.ColumnIndex)
        SelectedDGV.MultiSelect = True
        SelectedDGV.CurrentCell.Selected = True
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedDGV.CurrentCell Is Nothing Then
            SelectedDGV.CurrentCell = SelectedDGV.Rows(0).Cells(0)

        End If
        SelectedDGV.MultiSelect = False
        ' Moves to the first row in the same column.
        SelectedDGV.CurrentCell = SelectedDGV.Rows(0).Cells(SelectedDGV.CurrentCell.ColumnIndex)
        SelectedDGV.MultiSelect = True
        SelectedDGV.CurrentCell.Selected = True
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim rowNo As Integer
        ' Next row: the box's 1-based number n is used directly as the 0-based index, which is the
        ' following row. For example, with 10 rows, "3" moves to index 3. Nothing happens when n
        ' is not below Rows.Count - 1.
        If Integer.TryParse(ToolStripTextBox1.Text, rowNo) AndAlso rowNo < SelectedDGV.Rows.Count - 1 Then
            If SelectedDGV.CurrentCell Is Nothing Then
                SelectedDGV.CurrentCell = SelectedDGV.Rows(ToolStripTextBox1.Text).Cells(0)
            End If
            SelectedDGV.MultiSelect = False
            SelectedDGV.CurrentCell = SelectedDGV.Rows(ToolStripTextBox1.Text).Cells(SelectedDGV.CurrentCell.ColumnIndex)
            SelectedDGV.MultiSelect = True
            SelectedDGV.CurrentCell.Selected = True
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim rowNo As Integer
        ' Previous row: 1-based n becomes index n - 2. For example, "3" moves to index 1. Nothing
        ' happens for n of 1 or less.
        If Integer.TryParse(ToolStripTextBox1.Text, rowNo) AndAlso rowNo > 1 Then
            If SelectedDGV.CurrentCell Is Nothing Then
                SelectedDGV.CurrentCell = SelectedDGV.Rows(ToolStripTextBox1.Text).Cells(0)
            End If
            SelectedDGV.MultiSelect = False
            SelectedDGV.CurrentCell = SelectedDGV.Rows(CInt(ToolStripTextBox1.Text) - 2).Cells(SelectedDGV.CurrentCell.ColumnIndex)
            SelectedDGV.MultiSelect = True
            SelectedDGV.CurrentCell.Selected = True

        End If
    End Sub
#End Region

#Region "再読み込み"

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SelectedDGV IsNot Nothing Then
            Dim ans As MsgBoxResult
            ' Reloads at once when nothing is modified. Otherwise it reloads only after the user
            ' confirms that unsaved changes will be lost.
            If SelectedDGV.Modified = False Then
                ReLoad(SelectedDGV)
            Else
                ans = MsgBox("再読み込みしますか？" & vbCrLf & "再読み込みをすると未保存の変更は破棄されます。", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, MsgBoxStyle))
                If ans = MsgBoxResult.Yes Then
                    ReLoad(SelectedDGV)
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

#End Region

#Region "SQL文編集画面"
    ''' <summary>
    ''' Set by TextBox4's KeyDown on Enter and cleared by the KeyPress that follows, which swallows
    ''' that key.
    ''' </summary>
    Private _EnterFlg As Boolean


    Private Sub ToolBtn_ALLSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dgv.Save(True)
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reopens the hidden query panel with its splitters and list, then shows the SQL page
        ' (index 0) with the focus in the editor and the default font.
        If Panel2.Visible = False Then
            Panel2.Visible = True
            Me.Splitter1.Enabled = True
            Me.ListBox1.Visible = True
            Me.Splitter2.Enabled = True
        End If

        If TabControl2.SelectedIndex <> 0 Then
            TabControl2.SelectedIndex = 0
            TextBox2.Focus()
            TextBox2.Font = DfltFnt
        End If
    End Sub


#End Region

#Region "PreViewKeyDown"
    Private Sub dgv_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles dgv.PreviewKeyDown
        ' Alt+Left and Alt+Right step through the table tabs and wrap around. For example, with 3
        ' tabs, Alt+Left on tab 0 goes to tab 2. IsInputKey makes the grid treat these keys as
        ' input.
        If e.Modifiers = Keys.Alt AndAlso e.KeyCode = Keys.Left Then
            '前のタブ
            e.IsInputKey = True

            If TabControl1.SelectedIndex > 0 Then
                TabControl1.SelectedIndex -= 1
            Else
                TabControl1.SelectedIndex = TabControl1.TabCount - 1
            End If
        ElseIf e.Modifiers = Keys.Alt AndAlso e.KeyCode = Keys.Right Then
            '次のタブ
            e.IsInputKey = True
            If TabControl1.SelectedIndex < TabControl1.TabCount - 1 Then
                TabControl1.SelectedIndex += 1
            Else
                TabControl1.SelectedIndex = 0
            End If
        End If
    End Sub
#End Region

#Region "DBオプション操作"

    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Arranges the windows in a cascade through AllWinChangeState.
        AllWinChangeState(MdiLayout.Cascade)
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#End Region




#Region "タブ処理"


    'タブ上でのマウスクリック
    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = Me.TabControl1.SelectedIndex
        Me.TabControl1.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Closes every tab except the selected one. Going from the highest index down means each
    ''' removal never shifts a tab that is still to be checked, so comparing against the saved index
    ''' stays correct.
    ''' </summary>
    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer = Me.TabControl1.SelectedIndex
        TabControl1.SuspendLayout()
        For i As Integer = Me.TabControl1.TabCount - 1 To 0 Step -1
            If i <> index Then
                Me.TabControl1.RemoveAt(i)
            End If

        Next
        TabControl1.ResumeLayout()
    End Sub

#End Region

#Region "トリガー"


    Private Sub ToolStripButton_Trigger_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opens the query panel on the trigger page (index 1) and refills the list with trigger
        ' names in the same order as dgv.Trigger.
        If Panel2.Visible = False Then
            Panel2.Visible = True
            Me.Splitter1.Enabled = True
            Me.ListBox1.Visible = True
            Me.Splitter2.Enabled = True
        End If

        If TabControl2.SelectedIndex <> 1 Then
            TabControl2.SelectedIndex = 1
        End If
        ListBox2.Items.Clear()
        TextBox3.Text = ""
        If SelectedDGV.Trigger.Count > 0 Then
            For Each Trig As Class_Trigger In dgv.Trigger
                ListBox2.Items.Add(Trig.Name)
            Next

        End If
    End Sub


    ''' <summary>
    ''' Hides the query panel, its splitters and its list.
    ''' </summary>
    Private Sub ToolStripButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'クエリを閉じる
        Me.Splitter1.Enabled = False
        Me.Panel2.Visible = False
        Me.Splitter2.Enabled = False
        Me.ListBox1.Visible = False
    End Sub


#End Region

#Region "トリガー定義QUERY画面"

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ListBox2.SelectedItems.Count > 0 Then
            ' The list index doubles as the index into dgv.Trigger, which depends on both lists
            ' being filled and trimmed in step.
            Dim idx As Integer = ListBox2.SelectedIndex
            TextBox3.Text = dgv.Trigger(idx).Definition
        End If


    End Sub



    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ListBox2.SelectedItems.Count > 0 Then
            If MsgBox("選択中のトリガーを削除しますか？", CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, MsgBoxStyle)) = MsgBoxResult.Ok Then
                Dim sql As String = ""
                ' Builds one batch of DROP TRIGGER statements. Each name is bracket-quoted with
                ' "]" doubled, so a]b becomes [a]]b].
                For i As Integer = ListBox2.SelectedItems.Count - 1 To 0 Step -1
                    sql &= "DROP TRIGGER [" & Replace(CStr(ListBox2.SelectedItems(i)), "]", "]]") & "];"
                Next
                Dim obj As New SQLiteOperation(dgv.Password, Module_Common.Foreign)
                Dim res As String = obj.RunQuery(dgv.SQLiteFileName, sql, True)
                ' RunQuery reports success as the string "True". Only then are the entries removed
                ' from both lists, from the last selected one down, so the lower selected indices
                ' stay valid.
                If res = "True" Then
                    For i As Integer = ListBox2.SelectedItems.Count - 1 To 0 Step -1
                        dgv.Trigger.RemoveAt(ListBox2.SelectedIndices(i))
                        ListBox2.Items.RemoveAt(ListBox2.SelectedIndices(i))
                    Next
                    MsgBox("削除しました。", CType(MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal + MsgBoxStyle.DefaultButton1, MsgBoxStyle))
                End If
                ' Clears the definition view once no triggers remain.
                If ListBox2.Items.Count = 0 Then
                    TextBox3.Text = ""
                End If
            End If
        End If
    End Sub

    '新規作成ボタン
    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs the SQL built by the dialog unless it was cancelled. On "True" it records the new
        ' trigger from the dialog's name, table and SQL, adding it to both dgv.Trigger and the
        ' list so their order stays matched.
        Using Dlg As New Dialog_MakeTrigger(dgv.SQLiteFileName, dgv.Password, dgv.TableName)
            If Dlg.ShowDialog() <> DialogResult.Cancel Then
                Dim sql As String = Dlg.sql
                Dim SQLiteobj As New SQLiteOperation(dgv.Password, Module_Common.Foreign)
                Dim ret As String = SQLiteobj.RunQuery(dgv.SQLiteFileName, sql, False)
                If ret = "True" Then
                    Dim NewTrig As New Class_Trigger
                    NewTrig.Name = Dlg.TextBox2.Text
                    NewTrig.TableName = Dlg.ComboBox1.Text
                    NewTrig.Definition = Dlg.sql
                    dgv.Trigger.Add(NewTrig)
                    ListBox2.Items.Add(NewTrig.Name)
                End If
            End If
        End Using
    End Sub

#End Region


#Region "デバッグ"

    Private Sub dgv_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgv.Paint
        ' The rectangle is the grid's top-left corner cell, as wide as the row headers and as tall
        ' as the column headers.
        Dim rct As Rectangle = New Rectangle(0, 0, sender.RowHeadersWidth, dgv.ColumnHeadersHeight)

        ' Labels that corner "ROWID", right-aligned and vertically centred, for tables (not views)
        ' when ShowROWID is on and a ROWID column exists.
        If dgv.IsView = False AndAlso ShowROWID AndAlso dgv.Columns("ROWID") IsNot Nothing Then
            TextRenderer.DrawText(e.Graphics, "ROWID", _
                                  sender.RowHeadersDefaultCellStyle.Font, _
                                  rct, _
                                  sender.RowHeadersDefaultCellStyle.ForeColor, _
                                  TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
    End Sub
#End Region

    Public Property EnterFlg() As Boolean
        Get
            Return _EnterFlg
        End Get
        Set(ByVal value As Boolean)
            _EnterFlg = value
        End Set
    End Property

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Enter Then


            ' On Enter, INTEGER and REAL fields mark the key handled, set CellEditing and
            ' EnterFlg, and hand focus back to the grid. Alt+Enter only sets EnterFlg and keeps
            ' the focus in the box. Any other type sets both flags and focuses the grid.
            If dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.INTEGER _
            Or dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.REAL Then
                If e.KeyCode = Keys.Enter Then
                    CellEditing = True
                    EnterFlg = True
                    e.Handled = True
                    dgv.Focus()
                End If
            ElseIf e.Modifiers = Keys.Alt Then
                EnterFlg = True
            Else
                EnterFlg = True
                CellEditing = True
                dgv.Focus()

            End If
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Filters typed characters by field type. INTEGER accepts digits and backspace, and REAL
        ' also accepts ".". Other types are not filtered.
        If dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.INTEGER Then
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) _
            And e.KeyChar <> vbBack Then
                '0～9とバックスペース以外ならイベントをキャンセルする
                e.Handled = True
            End If
        ElseIf dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.REAL Then
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) _
            And e.KeyChar <> vbBack _
            And e.KeyChar <> "." Then
                '0～9とバックスペースと小数点以外ならイベントをキャンセルする
                e.Handled = True
            End If
        End If
        ' A pending EnterFlg means this key press is the Enter just seen in KeyDown. It is
        ' swallowed, the flag is reset, and any open grid edit is committed.
        If EnterFlg Then
            EnterFlg = False
            e.Handled = True
            If dgv.EditingControl IsNot Nothing Then
                dgv.EndEdit()
            End If
        End If
    End Sub

    Private Sub TextBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.LostFocus
        ' When the box loses focus during a mirrored edit, a BeginEdit/EndEdit pair commits the
        ' first selected cell, unless that cell holds DBNull.
        If CellEditing AndAlso dgv.SelectedCells.Count > 0 AndAlso dgv.SelectedCells(0).Value IsNot DBNull.Value Then
            dgv.BeginEdit(False)
            dgv.EndEdit()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' Reacts only to typing in the box, not to text copied in from the grid. Clearing
        ' CellEditing stops the grid from echoing text back into the box.
        If TextBox4.Focused Then
            CellEditing = False
            Try
                If EditFlg AndAlso TextBox4.Enabled Then
                    ' Writes the box text into the first selected cell when it differs or the cell
                    ' is DBNull, then returns the focus to the box. Any exception during the write
                    ' is discarded.
                    If dgv.SelectedCells(0).Value Is DBNull.Value OrElse TextBox4.Text <> dgv.SelectedCells(0).Value Then
                        dgv.BeginEdit(False)
                        dgv.SelectedCells(0).Value = TextBox4.Text
                        dgv.EndEdit()
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub dgv_TextChanged2(ByRef sender As Object, ByVal e As System.EventArgs) Handles dgv.TextChanged2
        ' Copies the grid's editing text into the box only when the user is not typing there and
        ' CellEditing is set.
        If Not TextBox4.Focused AndAlso CellEditing Then
            TextBox4.Text = sender.Text
        End If

    End Sub


#Region "コピー・貼り付け"

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Cut: puts the selected text of the editing box on the clipboard and then removes it. It
        ' does nothing when no text is selected.
        If dgv.EditTextBox IsNot Nothing AndAlso dgv.EditTextBox.SelectedText <> "" Then
            My.Computer.Clipboard.SetText(dgv.EditTextBox.SelectedText)
            dgv.EditTextBox.SelectedText = ""
        End If

    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Delete: removes the selected text of the editing box without touching the clipboard.
        If dgv.EditTextBox IsNot Nothing Then
            dgv.EditTextBox.SelectedText = ""
        End If
    End Sub

#End Region

#Region "dgvStateChanged"

    Private Sub dgv_ModifiedChanged(ByRef sender As Object) Handles dgv.ModifiedChanged
        'コントロールの状態変更
        Form_Main.btn_Save.Enabled = DirectCast(dgv, DataGridViewEx).Modified
        Form_Main.ToolStripMenuItem19.Enabled = DirectCast(dgv, DataGridViewEx).Modified
        Form_Main.ToolStripMenuItem18.Enabled = DirectCast(dgv, DataGridViewEx).Modified
    End Sub
#End Region

#Region "ビューは編集禁止"

    Private Sub dgv_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellValidated
        ' For views, any edit that reached validation is cancelled, which backs up the block in
        ' CellBeginEdit.
        If (dgv.IsView) Then
            dgv.CancelEdit()
        End If
    End Sub

    Private Sub dgv_ViewCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgv.CellBeginEdit
        ' Views are read-only, so editing a cell does not start.
        If (dgv.IsView) Then
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "列幅変更"

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' Fits the width to all cell contents, the header included (Mono's GetPreferredWidth
        ' gives 5 for every column, so there the grid sizes it).
        If OnMono Then dgv.AutoResizeColumn(HeaderIndex, DataGridViewAutoSizeColumnMode.AllCells) Else dgv.Columns(HeaderIndex).Width = (dgv.Columns(HeaderIndex).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True))
    End Sub

#End Region

#Region "書き出し"

    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click
        'まずデータテーブルに、フィルタがかかっているビューを作成
        Dim dt As DataTable = SelectedDGV.DataSource
        ' Exports only the rows that pass the grid's IndiviFilter expression, in a clone of the
        ' table's columns.
        Dim ds() As DataRow = dt.Select(SelectedDGV.IndiviFilter)
        Dim newdt As DataTable = dt.Clone


        'ユーザーが許容しているフィールドのリストを作成する
        Dim fieldlist As New List(Of String)
        ' Columns are kept by matching the captions of the cloned table against the header texts
        ' of visible grid columns.
        For i As Integer = 0 To SelectedDGV.ColumnCount - 1
            If SelectedDGV.Columns(i).Visible <> False Then
                fieldlist.Add(SelectedDGV.Columns(i).HeaderText)
            End If
        Next

        '必要ないフィールドを削除
        For i As Integer = newdt.Columns.Count - 1 To 0 Step -1
            ' Walks backwards so that removals do not shift columns still to be visited. It drops
            ' columns prefixed "WelriTec_", drops rowid when the table has none of its own, and
            ' drops anything not shown in the grid.
            If newdt.Columns(i).Caption.StartsWith("WelriTec_", StringComparison.CurrentCultureIgnoreCase) Then
                newdt.Columns.RemoveAt(i)
            ElseIf (SelectedDGV.HasRowid = False) AndAlso (newdt.Columns(i).Caption.ToLower = "rowid") Then
                newdt.Columns.RemoveAt(i)
            Else
                If fieldlist.Contains(newdt.Columns(i).Caption) = False Then
                    newdt.Columns.RemoveAt(i)
                End If
            End If
        Next

        'データをコピー
        For Each row As DataRow In ds
            Dim newrow As DataRow = newdt.NewRow

            ' Copies values by caption, only for the visible fields.
            For i As Integer = 0 To dt.Columns.Count - 1
                If fieldlist.Contains(dt.Columns(i).Caption) Then
                    newrow(dt.Columns(i).Caption) = row(dt.Columns(i).Caption)

                End If
            Next
            newdt.Rows.Add(newrow)
        Next


        'ローカルに書き出し
        Using dlg As New SaveFileDialog
            ' Offers the table name as the file name and writes the filtered rows as XML.
            dlg.Filter = "XMLファイル(*.xml)|*.xml"
            dlg.FileName = SelectedDGV.TableName
            If dlg.ShowDialog() <> DialogResult.Cancel Then
                newdt.WriteXml(dlg.FileName)
                ' The schema is written beside the data, so T.xml is paired with T.xsd, the name
                ' the XML import looks for.
                newdt.WriteXmlSchema(Path.ChangeExtension(dlg.FileName, ".xsd"))
            End If
        End Using

    End Sub

#End Region

    
End Class
