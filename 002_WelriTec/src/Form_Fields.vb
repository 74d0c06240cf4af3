''' <summary>
''' Provides a dialog for editing a table's column definitions in a grid and turning them into the
''' column part of a SQLite CREATE TABLE statement. Each grid row is one field: the code reads the
''' name from cell 0, the data type from cell 1, the primary key flag from cell 6 and the comment
''' from cell 8. The lists _Comments and ForignKeys are indexed by grid row and must stay aligned
''' with the rows, so load, row-added, row-removed and delete handlers all adjust them. ComboBox1
''' lists the field names after a blank first item and picks the auto-increment field, which then
''' becomes the only primary key. MakeFieldSQL joins one MakeFieldString line per row, adds a key
''' clause through WelriTec.SQLite.Field.GetPrimaryKey, and stores the result in FieldNames for the
''' OK button and the SQL preview.
''' </summary>
Public Class Form_Fields
    Private TbName As String
    Public Property FieldNames As String
    Public Property FileName As String = ""
    Public Property Pass As String = ""
    Public Property Comments As List(Of String)
    Public Property PrimaryKey As Integer() 'テーブル内の主キーすべてのインデックス
    ''' <summary>
    ''' Backing field of AutoIncrementColumnIndex. The constructor sets it to -1.
    ''' </summary>
    Private _AutoInderement As Integer
    Public Property AutoIncrementColumnIndex As Integer
        Get
            Return _AutoInderement
        End Get
        Set(value As Integer)
            _AutoInderement = value
        End Set
    End Property
    ''' <summary>
    ''' Holds one Class_Fkey per grid row, at the same index as the row. An entry with an empty
    ''' TableName is shown as having no foreign key.
    ''' </summary>
    Private ForignKeys As List(Of Class_Fkey)
    ''' <summary>
    ''' Subtracted from Rows.Count to get the index of the last data row. For example, with the
    ''' new-row placeholder and 3 fields, Rows.Count is 4 and 4 - 2 = 2. Without the placeholder,
    ''' Rows.Count is 3 and 3 - 1 = 2.
    ''' </summary>
    Private RowCount As Integer
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' Only the three columns named here open their dropdown at once. The type check keeps F4
        ' from being sent to a column that is not a combo box.
        If dgv.Columns(e.ColumnIndex).HeaderText = "データ型" _
                Or dgv.Columns(e.ColumnIndex).HeaderText = "NULL" _
                Or dgv.Columns(e.ColumnIndex).HeaderText = "重複" Then
            If TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                'セルが選択されたとき、すぐにコンボボックスを表示する
                System.Windows.Forms.SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Private Sub Form_Fields_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' These lists are created only here. RowsAdded events raised before Load therefore find
        ' them Nothing and add no entries, and this loop then adds one entry per existing row.
        _Comments = New List(Of String)
        ForignKeys = New List(Of Class_Fkey)
        'AddRowsが追加されたらCommentを追加したいゆえ
        If DataGridView1.AllowUserToAddRows Then
            RowCount = 2
        Else
            RowCount = 1
        End If

        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("")
        ' Loops over data rows only, leaving out the new-row placeholder. A DBNull comment is
        ' stored as an empty string.
        For i As Integer = 0 To DataGridView1.Rows.Count - RowCount
            ComboBox1.Items.Add(DataGridView1.Rows(i).Cells(0).Value)
            ForignKeys.Add(New Class_Fkey)
            If DataGridView1.Rows(i).Cells(8).Value Is DBNull.Value Then
                _Comments.Add("")
            Else
                _Comments.Add(DataGridView1.Rows(i).Cells(8).Value)
            End If
        Next
        ' -1 means no auto-increment column. Any other value is a row index, shown as item index + 1.
        If AutoIncrementColumnIndex >= 0 Then
            ' The index is shifted by one because item 0 is the blank entry meaning no
            ' auto-increment field.
            ComboBox1.SelectedIndex = AutoIncrementColumnIndex + 1
        End If

        Dim col As DataGridViewColumn
        For Each col In DataGridView1.Columns
            ' Sorting is turned off because _Comments and ForignKeys are looked up by row index,
            ' and a sort would reorder the rows without reordering the lists.
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If DataGridView1.Columns(e.ColumnIndex).HeaderText <> "初期値" _
                AndAlso DataGridView1.Columns(e.ColumnIndex).HeaderText <> "フィールドコメント" Then
            ' This runs for every column except the default value and the comment, not only the name column.
            If InStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, ".") <> 0 _
                Or InStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "]") <> 0 Then
                ' The value is first reported and then stripped of every "." and "]" character, so
                ' the edit is kept without them.
                MsgBox(". ] はフィールド名に使用できません。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, ".", "")
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "]", "")
            End If
        End If
        ' Editing a name rebuilds the auto-increment list. Editing a comment copies it into
        ' _Comments at the same row, and a DBNull value leaves the earlier text in place.
        If e.ColumnIndex = 0 Then
            SetFieldNames()
        Else
            If DataGridView1.Columns(e.ColumnIndex).HeaderText = "フィールドコメント" Then
                If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot DBNull.Value Then
                    _Comments(e.RowIndex) = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
            End If
        End If
    End Sub
    Private Sub SetFieldNames()
        ' Remembers the selection so it can be restored after the item list is rebuilt. Clearing
        ' the items drops the selection.
        Dim Index As Integer = ComboBox1.SelectedIndex
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("")
        For i As Integer = 0 To DataGridView1.Rows.Count - RowCount
            Try
                ' Rows whose name is DBNull are skipped, so the items after such a row no longer
                ' line up with row index + 1. Any error while reading a row is swallowed and that
                ' row is skipped.
                If DataGridView1.Rows(i).Cells(0).Value IsNot DBNull.Value Then
                    ComboBox1.Items.Add(DataGridView1.Rows(i).Cells(0).Value)
                End If
            Catch ex As Exception

            End Try
        Next
        ' If fewer items remain than before, for example after rows were removed, the old index is
        ' out of range and the list stays unselected.
        If Index < ComboBox1.Items.Count Then
            ComboBox1.SelectedIndex = Index
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Suppresses the comma key.
        If e.KeyChar = "," Then
            e.Handled = True
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' When MakeFieldSQL yields no text, the dialog stays open.
        If MakeFieldSQL() <> "" Then
            If _FieldNames <> "" Then
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            Me.Close()
        End If
    End Sub
    Private Function MakeFieldSQL() As String
        With DataGridView1
            Dim q As String = ""
            ' Counts the rows whose key cell is checked. The count decides whether the last field
            ' line needs a trailing comma.
            Dim PrimaryKeycount = 0
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells(6).Value = True Then
                    PrimaryKeycount += 1
                End If
            Next

            ' Runs only when there is at least one data row.
            If (.AllowUserToAddRows() And .Rows.Count > 1) _
                    OrElse (Not .AllowUserToAddRows And .Rows.Count >= 1) Then
                Dim IsComma As Boolean = True
                ' With a single data row and no primary key, nothing follows the field line, so it
                ' gets no comma.
                If (.AllowUserToAddRows And .Rows.Count = 2 And PrimaryKeycount = 0) _
                        OrElse (Not .AllowUserToAddRows And .Rows.Count = 1 And PrimaryKeycount = 0) Then
                    IsComma = False
                End If
                Dim auto As Boolean
                ' A row whose name equals the selected auto-increment name is built with the last
                ' two flags set to True. For that row the first line is always passed True for the
                ' comma.
                If .Rows(0).Cells(0).Value = ComboBox1.Text Then
                    auto = True
                Else
                    auto = False
                End If
                Dim ip As Boolean = .Rows(0).Cells(6).Value
                If auto = False Then
                    _FieldNames = MakeFieldString(.Rows(0), 0, IsComma, False, False, ForignKeys, Comments)
                Else
                    _FieldNames = MakeFieldString(.Rows(0), 0, True, True, True, ForignKeys, Comments)
                End If

                For i As Integer = 1 To .Rows.Count - RowCount
                    If .Rows(i).Cells(0).Value = ComboBox1.Text Then
                        auto = True
                    Else
                        auto = False
                    End If
                    If ip = False Then
                        ip = .Rows(i).Cells(6).Value
                    End If
                    ' On the last data row the comma is dropped when no key clause will follow.
                    ' That happens when there is no primary key, or when an auto-increment field
                    ' is chosen, because the key list below is then emptied. For example, with 3
                    ' fields and the placeholder row, this is i = 2.
                    If (PrimaryKeycount = 0 Or ComboBox1.Text <> "") AndAlso i = .Rows.Count - RowCount Then
                        IsComma = False
                    End If
                    If auto = False Then
                        _FieldNames &= vbCrLf & MakeFieldString(.Rows(i), i, IsComma, False, False, ForignKeys, Comments)
                    Else
                        _FieldNames &= vbCrLf & MakeFieldString(.Rows(i), i, IsComma, True, True, ForignKeys, Comments)
                    End If
                Next
                'キーの設定を記述
            End If
        End With
        ' Gathers the names of checked primary key rows. Finding the auto-increment row clears the
        ' list and stops the loop, so no separate key clause is added.
        Dim PrimaryKeyColumnName As New List(Of String)
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim ip As Boolean = row.Cells(6).Value
            Dim auto As Boolean
            If ComboBox1.Text <> "" AndAlso row.Cells(0).Value = ComboBox1.Text Then
                auto = True
            Else
                auto = False
            End If
            If auto Then
                PrimaryKeyColumnName = New List(Of String)
                Exit For
            Else
                If ip Then
                    PrimaryKeyColumnName.Add(row.Cells(0).Value)
                End If
            End If
        Next
        If PrimaryKeyColumnName.Count > 0 Then
            ' The key clause goes on its own line after the last field line.
            FieldNames &= vbCrLf & WelriTec.SQLite.Field.GetPrimaryKey(PrimaryKeyColumnName)
        End If

        ' The returned text is also kept in FieldNames, and Button1 checks that property.
        Return _FieldNames
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Enables OK and preview once at least one data row exists, using the same rule as
        ' MakeFieldSQL.
        If (DataGridView1.AllowUserToAddRows() And DataGridView1.Rows.Count > 1) _
                OrElse (Not DataGridView1.AllowUserToAddRows And DataGridView1.Rows.Count >= 1) Then
            Button1.Enabled = True
            Button4.Enabled = True
        End If
        ' Adds a blank comment and an empty foreign key for the new row so the lists keep one
        ' entry per row.
        If _Comments IsNot Nothing Then
            _Comments.Add("")
        End If
        If ForignKeys IsNot Nothing Then
            Dim fk As New Class_Fkey
            ForignKeys.Add(fk)
        End If
        ' When a row is added after an unnamed row, that earlier row gets a default name. For
        ' example, adding row 3 after an empty row 2 names row 2 "Column3", and then the
        ' auto-increment list is refreshed.
        If e.RowIndex > 0 Then
            If DataGridView1.Rows(e.RowIndex - 1).Cells(0).Value Is DBNull.Value _
                Or DataGridView1.Rows(e.RowIndex - 1).Cells(0).Value = "" Then
                DataGridView1.Rows(e.RowIndex - 1).Cells(0).Value = "Column" & e.RowIndex
                SetFieldNames()
            End If
        End If
    End Sub

    'Monoの表はユーザーが入力した行にRowsAddedを起こさず（UserAddedRowは何度も起こす）、CellEndEditの時にはその行をまだ数えていないゆえ、
    'まだ数えていない行のときだけRowsAddedと同じことをし、フィールド名を読み直す
    Private Sub DataGridView1_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserAddedRow
        ' A ForignKeys count below NewRowIndex shows that the lists are behind the grid. For
        ' example, 3 entries with NewRowIndex 4 means RowsAdded work is still owed for the row the
        ' user just added.
        If ForignKeys IsNot Nothing AndAlso ForignKeys.Count < DataGridView1.NewRowIndex Then
            DataGridView1_RowsAdded(sender, New DataGridViewRowsAddedEventArgs(DataGridView1.NewRowIndex, 1))
            SetFieldNames()
        End If
    End Sub

    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Disables OK when no data row remains. Button4 is left as it is.
        If (DataGridView1.AllowUserToAddRows() And DataGridView1.Rows.Count > 1) _
                OrElse (Not DataGridView1.AllowUserToAddRows And DataGridView1.Rows.Count >= 1) Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
        ' Rebuilds _Comments from cell 8 of every grid row, counting the placeholder row, instead
        ' of removing a single entry.
        _Comments = New List(Of String)
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(8).Value IsNot DBNull.Value Then
                _Comments.Add(DataGridView1.Rows(i).Cells(8).Value)
            Else
                _Comments.Add("")
            End If
        Next
        If ForignKeys IsNot Nothing Then
            If ForignKeys.Count > 0 Then
                ' Removes the foreign key entry at the first removed row index.
                ForignKeys.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim v As String = MakeFieldSQL()
        If v.Length > 0 Then
            ' Wraps the field text in a CREATE TABLE statement whose table name is enclosed by
            ' bla_s and bla_e, and shows it in a modal viewer. The viewer is disposed once it
            ' closes.
            Dim sql As String = "CREATE TABLE " & bla_s & TbName & bla_e & " (" & vbCrLf & v & vbCrLf & ");"
            Dim f As New Form_SQLViewer(sql, False)
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub

    Sub New(ByVal FileName_ As String, ByVal TableName As String, Optional Pass_ As String = "")

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.TbName = TableName
        ' Starts with no primary key indices and no auto-increment field. FileName and Pass are
        ' later passed to the foreign key dialog.
        _PrimaryKey = New Integer() {}
        _AutoInderement = -1
        Me.FileName = FileName_
        Me.Pass = Pass_
    End Sub

    ''' <summary>
    ''' The empty handler stops the grid from showing its default error dialog when a cell value
    ''' cannot be shown or committed.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Choosing a field checks its key cell and unchecks every other row, so it becomes the
        ' only primary key. The user is then offered a change of its type to INTEGER. A blank
        ' choice leaves the key cells unchanged.
        If ComboBox1.Text <> "" Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 2
                If DataGridView1.Rows(i).Cells(0).Value = ComboBox1.Text Then
                    DataGridView1.Rows(i).Cells(6).Value = True
                    If DataGridView1.Rows(i).Cells(1).Value <> "INTEGER" Then
                        If MsgBox(ComboBox1.Text & "のデータ型はINTEGERではありません。" & vbCrLf _
                                  & "INTEGERに変更しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                            DataGridView1.Rows(i).Cells(1).Value = "INTEGER"
                        End If
                    End If
                Else
                    DataGridView1.Rows(i).Cells(6).Value = False
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' The grid reuses its editing text box, so this field always points at the current one.
    ''' </summary>
    Private EditTextBox As TextBox
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            EditTextBox = DirectCast(e.Control, TextBox)
            ' All three filters are removed before one is attached. Without this, handlers from
            ' earlier cells would pile up on the reused control.
            RemoveHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress
            RemoveHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress2
            RemoveHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress3
            ' The column header picks the input rule. For the default value column, the row's data
            ' type in cell 1 picks it.
            Select Case DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText
                Case "初期値"
                    Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
                        Case "INTEGER"
                            AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress
                        Case "REAL"
                            AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress2
                        Case "BOOLEAN"
                            AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress3
                            ' Boolean defaults take a single character, and the KeyPress3 filter
                            ' keeps it to 0 or 1.
                            EditTextBox.MaxLength = 1
                        Case "DATETIME"
                            ' For DATETIME the SQLite date and time keywords are offered as
                            ' completions.
                            EditTextBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                            EditTextBox.AutoCompleteSource = AutoCompleteSource.CustomSource
                            EditTextBox.AutoCompleteCustomSource.Add("CURRENT_DATE")
                            EditTextBox.AutoCompleteCustomSource.Add("CURRENT_TIME")
                            EditTextBox.AutoCompleteCustomSource.Add("CURRENT_TIMESTAMP")

                    End Select
                Case "文字数"
                    ' The length column accepts digits only.
                    AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress
            End Select
        Else
            EditTextBox = Nothing
        End If
    End Sub
    Private Sub EditTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) '数字のみ
        ' Lets through only "0" to "9" and backspace, by comparing characters.
        If ((e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack) Then
            e.Handled = True
        End If
    End Sub
    Private Sub EditTextBox_KeyPress2(ByVal sender As Object, ByVal e As KeyPressEventArgs) '数字と.のみ
        ' Like the digits-only filter, but "." is also accepted, any number of times.
        If ((e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack) And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub EditTextBox_KeyPress3(ByVal sender As Object, ByVal e As KeyPressEventArgs) '0 or 1のみ
        ' Any key other than 0, 1 or backspace falls into this empty branch and leaves the text as
        ' it is.
        If ((e.KeyChar < "0"c Or "1"c < e.KeyChar) And e.KeyChar <> vbBack) Then

        ElseIf e.KeyChar = vbBack Then
            ' Backspace clears the whole cell instead of deleting one character.
            EditTextBox.Text = ""
        ElseIf e.KeyChar = "0"c Then
            EditTextBox.Text = "0"
        Else
            EditTextBox.Text = "1"
        End If
        ' Every key press is marked handled. The text is set directly so the cell keeps at most a
        ' single 0 or 1.
        e.Handled = True
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' In column 5, Delete clears the cell value.
        If DataGridView1.CurrentCell.ColumnIndex = 5 And e.KeyCode = Keys.Delete Then
            DataGridView1.CurrentCell.Value = Nothing
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Works on the row of the first selected cell, and passes that row's current foreign key
        ' into the dialog.
        Dim row As Integer = DataGridView1.SelectedCells(0).RowIndex
        Dim f As New Dialog_SelectedTableAndColumn(FileName, Pass, ForignKeys(row))
        If f.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            Dim path As String = f.TreeView1.SelectedNode.FullPath
            ' The selected node path is split on the tree's "\" separator into table and field.
            ' For example, "Orders\Id" gives table "Orders" and field "Id".
            Dim str() As String = path.Split("\"c)
            Dim fk As New Class_Fkey
            fk.TableName = str(0)
            fk.FieldName = str(1)
            fk.Match = f.Macth
            fk.OnDelete = f.OnDelete
            fk.OnUpdate = f.OnUpdate
            ' The row's entry is replaced with a new object rather than changed in place. The
            ' label and the remove icon are then updated.
            ForignKeys(row) = fk
            Label3.Text = MakeReference(ForignKeys(row))
            PictureBox1.Visible = True
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        Dim row As Integer = DataGridView1.SelectedCells(0).RowIndex
        ' A foreign key can only be set on a row that has a name.
        If DataGridView1.Rows(row).Cells(0).Value IsNot DBNull.Value AndAlso DataGridView1.Rows(row).Cells(0).Value <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
        ' The count checks keep this from indexing past ForignKeys when the list is shorter than
        ' the grid, for example before Load or while it lags the grid.
        If ForignKeys IsNot Nothing AndAlso ForignKeys.Count > 0 AndAlso ForignKeys.Count > row Then
            If ForignKeys(row).TableName = "" Then
                Label3.Text = "なし"
                PictureBox1.Visible = False
            Else
                Label3.Text = MakeReference(ForignKeys(row))
                PictureBox1.Visible = True
            End If

        End If
    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click
        If MsgBox("外部キーを削除しますか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            Label3.Text = "なし"
            PictureBox1.Visible = False
            Dim row As Integer = DataGridView1.SelectedCells(0).RowIndex
            Dim fk As New Class_Fkey
            ' A fresh Class_Fkey has no table name, so SelectionChanged shows it as having no
            ' foreign key.
            ForignKeys(row) = fk
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Refuses when only one data row is left. For example, with the placeholder row and 1
        ' field, 2 - 2 = 0.
        If DataGridView1.Rows.Count - RowCount > 0 Then
            If Not DataGridView1.CurrentRow.IsNewRow Then
                Dim l As Integer = DataGridView1.CurrentRow.Index
                ' The comment entry is removed before the row. RowsRemoved then rebuilds the
                ' comments and drops the row's foreign key.
                Comments.RemoveAt(l)
                DataGridView1.Rows.RemoveAt(l)
            End If
        Else
            MsgBox("すべてのフィールドを削除することはできません。", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub DataGridView1_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        ' Draws a 1-based row number in the row header, right-aligned and kept 4 pixels from the
        ' header's edge.
        Dim idx As String = CStr(e.RowIndex + 1)
        Dim rect = New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, sender.RowHeadersWidth - 4, sender.Rows(e.RowIndex).Height)
        ' Skips the last grid row, which is the new-row placeholder when user row adding is on.
        If e.RowIndex + 1 < DataGridView1.Rows.Count Then
            TextRenderer.DrawText(e.Graphics, idx, sender.RowHeadersDefaultCellStyle.Font, rect, sender.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
    End Sub

End Class
