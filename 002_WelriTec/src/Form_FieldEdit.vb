''' <summary>
''' A dialog for editing the columns of one SQLite table in a grid and then rebuilding that table.
''' The grid columns are: 0 name, 1 type, 2 length, 3 duplicates ("NG" means unique), 4 NULL, 5
''' default, 6 primary key, 7 index and 8 comment. The lists OldFields, Comments and ForignKeys hold
''' one entry per grid row, so the insert, delete and move handlers update them in step with the
''' rows. ComboBox1 lists the field names after a leading blank item, and its selected field is
''' treated as the auto-increment field. The OK handler turns every row into definition text with
''' MakeFieldString, passes the old and new column lists to SortField, and then drops and recreates
''' the "Index_" indexes.
''' </summary>
Public Class Form_FieldEdit

    Private SQLiteFileName As String
    Private TableName As String
    ''' <summary>
    ''' Built in Button1_Click with one field definition per line, joined by vbCrLf, and then passed
    ''' to SortField.
    ''' </summary>
    Private FieldNames As String
    ''' <summary>
    ''' Holds one comment per grid row in row order. It is loaded by GetComments and updated when a
    ''' column 8 edit ends.
    ''' </summary>
    Private Comments As List(Of String)
    ''' <summary>
    ''' Holds the source column name for each grid row. It is joined into the old-name list for
    ''' SortField, and added rows get their generated name here.
    ''' </summary>
    Private OldFields As List(Of String)
    ''' <summary>
    ''' Stays False until the form's Shown event. Button5_Click only fills defaults and updates
    ''' Comments, OldFields and NewFields when it is True.
    ''' </summary>
    Private CanEdit As Boolean
    ''' <summary>
    ''' Set to -1 in the constructor and used only in Load, where that index leaves ComboBox1 with
    ''' no selection.
    ''' </summary>
    Private PrimaryKeyIndex As Integer
    ''' <summary>
    ''' Holds the names of rows added with Button5. Each one becomes an ALTER TABLE ... ADD
    ''' statement before the table is rebuilt.
    ''' </summary>
    Private NewFields As List(Of String)
    ''' <summary>
    ''' Raised just before a deletion the user has confirmed, so that RowsRemoved also removes the
    ''' matching OldFields entry. RowsRemoved then clears it.
    ''' </summary>
    Private CanDel As Boolean = False
    ''' <summary>
    ''' The ComboBox1 position of the auto-increment field, which is the field index plus 1 because
    ''' item 0 is blank. It stays 0, the blank item, when no field auto-increments.
    ''' </summary>
    Private AutoIncIndex As Integer
    ''' <summary>
    ''' The text editing control the grid is showing right now. The KeyPress filters are attached to
    ''' it.
    ''' </summary>
    Private EditTextBox As TextBox
    Private fiList As List(Of SQLite.Field)
    ''' <summary>
    ''' One Class_Fkey per grid row in row order. An empty TableName is treated as "no foreign key"
    ''' by the selection handler.
    ''' </summary>
    Private ForignKeys As List(Of Class_Fkey)

    ''' <summary>
    ''' Sends F4 when a combo box cell in the type, NULL or duplicate column is entered, so the
    ''' drop-down list opens at once instead of after a second click.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If dgv.Columns(e.ColumnIndex).HeaderText = "データ型" Or _
          dgv.Columns(e.ColumnIndex).HeaderText = "NULL" Or _
          dgv.Columns(e.ColumnIndex).HeaderText = "重複" Then
            If TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' A cell left as DBNull disables OK until some later edit ends with a value.
        If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is System.DBNull.Value Then
            Me.Button1.Enabled = False
            Exit Sub
        Else
            If DataGridView1.Columns(e.ColumnIndex).HeaderText <> "初期値" _
              AndAlso DataGridView1.Columns(e.ColumnIndex).HeaderText <> "フィールドコメント" Then
                ' A "]" would close the [ ] quoting put around names in OldFieldNames and in
                ' CREATE INDEX. The check covers every column except 初期値 and the comment, not only the name.
                If InStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, ".") <> 0 Or _
                  InStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "]") <> 0 Then
                    MsgBox(". ] はフィールド名に使用できません。", MsgBoxStyle.Critical)
                    '".","]"が入力時に含まれる場合は削除
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, ".", "")
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "]", "")
                End If
            End If
        End If
        Me.Button1.Enabled = True


        ' A rename in column 0 rebuilds the field list in ComboBox1. The old SelectedIndex can be
        ' put back by position because the row count has not changed.
        If e.ColumnIndex = 0 Then
            '外部キーの項目を更新
            Dim i As Integer
            i = Me.ComboBox1.SelectedIndex
            Me.ComboBox1.Items.Clear()
            Me.ComboBox1.Items.Add("")
            Dim n As Integer
            For n = 0 To DataGridView1.Rows.Count - 1
                Me.ComboBox1.Items.Add(DataGridView1.Rows(n).Cells(0).Value)
            Next
            Me.ComboBox1.SelectedIndex = i

        ElseIf e.ColumnIndex = 8 Then
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot System.DBNull.Value Then
                Comments(e.RowIndex) = Trim(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            End If
        End If

    End Sub

    Sub New(ByVal SQLiteFile As String, ByVal Table As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        SQLiteFileName = SQLiteFile
        TableName = Table

        Me.Text = Table & "のフィールドの編集"

        Comments = New List(Of String)
        OldFields = New List(Of String)
        NewFields = New List(Of String)

        PrimaryKeyIndex = -1 '主キーなし

        ' The password comes from the table list form that is selected at the moment. The same
        ' construction is repeated in Load and in Button1_Click.
        Dim sqlo As New SQLiteOperation(Form_Tables.SelectedListView.TabEX.Password, Foreign)
        fiList = sqlo.GetFields(SQLiteFileName, TableName, False, False)

        'コンボボックスに空白のデータを追加
        Me.ComboBox1.Items.Add("")

        ' Comments and OldFields come from separate calls. The loop below indexes them by the
        ' fiList position, so all three are expected to be in the same order and of the same
        ' length.
        Comments = sqlo.GetComments(SQLiteFileName, Table)
        OldFields = sqlo.GetFieldNames(SQLiteFileName, Table)

        Dim j As Integer
        Dim rn As Integer
        With DataGridView1
            For j = 0 To fiList.Count - 1
                ' The grid starts empty here, so rn equals j and Comments(rn) below reads the
                ' entry for the same field.
                rn = .Rows.Add()
                .Rows(rn).Cells(0).Value = OldFields(j)
                '外部キーの項目に追加

                ComboBox1.Items.Add(OldFields(j))

                ' Maps the stored type to a name in the type column. Any type not listed is shown
                ' as TEXT.
                Select Case fiList(j).DataType

                    Case SQLite.Data.Type.INTEGER
                        .Rows(rn).Cells(1).Value = "INTEGER"

                    Case SQLite.Data.Type.TEXT
                        .Rows(rn).Cells(1).Value = "TEXT"

                    Case SQLite.Data.Type.REAL
                        .Rows(rn).Cells(1).Value = "REAL"

                    Case SQLite.Data.Type.BLOB
                        .Rows(rn).Cells(1).Value = "BLOB"

                    Case SQLite.Data.Type.DATETIME
                        .Rows(rn).Cells(1).Value = "DATETIME"

                    Case SQLite.Data.Type.BOOLEAN
                        .Rows(rn).Cells(1).Value = "BOOLEAN"

                    Case Else
                        .Rows(rn).Cells(1).Value = "TEXT"

                End Select

                ' The length cell stays empty for values of 0 or less and for Integer.MaxValue.
                If fiList(j).CharacterMaxLen > 0 And fiList(j).CharacterMaxLen < 2147483647 Then
                    .Rows(rn).Cells(2).Value = fiList(j).CharacterMaxLen
                End If

                If fiList(j).ISNullable Then
                    .Rows(rn).Cells(4).Value = "OK"
                Else
                    .Rows(rn).Cells(4).Value = "NG"
                End If

                If fiList(j).DefaultValue Is Nothing Then
                    .Rows(rn).Cells(5).Value = System.DBNull.Value
                Else
                    .Rows(rn).Cells(5).Value = fiList(j).DefaultValue
                End If

                ' The duplicates column reads inverted: a unique field shows "NG", meaning
                ' duplicates are not allowed.
                If fiList(j).Unique Then
                    .Rows(rn).Cells(3).Value = "NG"
                Else
                    .Rows(rn).Cells(3).Value = "OK"
                End If

                If fiList(j).ISPrimaryKey Then
                    .Rows(rn).Cells(6).Value = True
                End If

                ' For example, an auto-increment third field (j = 2) gives 3, which is its
                ' ComboBox1 item because the blank item sits at 0. If several fields
                ' auto-increment, the last one wins.
                If fiList(j).AutoIncrement Then
                    AutoIncIndex = j + 1
                End If

                .Rows(rn).Cells(8).Value = Trim(Comments(rn))

            Next
        End With

        ' Builds one foreign key entry per field in field order, so ForignKeys(r) belongs to grid
        ' row r.
        ForignKeys = New List(Of Class_Fkey)
        For Each fi As SQLite.Field In fiList
            Dim fkey As New Class_Fkey

            fkey.TableName = fi.FKeyToTable
            fkey.FieldName = fi.FkeyToColumn
            fkey.Match = fi.FK_Match
            fkey.OnDelete = fi.FK_OnDelete
            fkey.OnUpdate = fi.FK_OnUpdate

            ForignKeys.Add(fkey)

        Next

    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        '行が一つ以上ある場合、Deleteキーで行の削除
        If DataGridView1.Rows.Count > 1 AndAlso DataGridView1.SelectedRows.Count > 0 AndAlso e.KeyCode = Keys.Delete Then

            If MsgBox("フィールドを削除すると、そのフィールドのデータはすべて消えてしまいますが、よろしいですか？", _
                     MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "フィールドの削除") <> MsgBoxResult.Ok Then
                e.Handled = True
            Else
                Dim i As Integer
                i = DataGridView1.SelectedCells(0).RowIndex
                ' Only the comment is removed here. The OldFields entry is removed in RowsRemoved
                ' because CanDel is set.
                Comments.RemoveAt(i)
                CanDel = True
            End If

        ElseIf DataGridView1.Rows.Count = 1 AndAlso DataGridView1.SelectedRows.Count > 0 AndAlso e.KeyCode = Keys.Delete Then
            '行が一つだけの場合、Deleteキーは無効
            e.Handled = True

        ElseIf DataGridView1.CurrentCell.ColumnIndex = 5 And e.KeyCode = Keys.Delete Then
            DataGridView1.CurrentCell.Value = Nothing

        ElseIf DataGridView1.CurrentCell.ColumnIndex = 2 And e.KeyCode = Keys.Delete Then
            DataGridView1.CurrentCell.Value = Nothing

        End If

    End Sub

    '行が削除された時に呼ばれる
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Rows removed any other way keep their OldFields entry. Only deletions confirmed by the
        ' user clear it.
        If CanDel Then
            '現在のフィールドリストから削除されたフィールド名を削除
            OldFields.RemoveAt(e.RowIndex)
            CanDel = False
        End If

        '外部キーの項目を更新
        Dim txt As String
        Dim i As Integer
        ' Remembers the selected name so that the rebuilt list can reselect it by text. If the
        ' deleted field was selected, the selection falls back to the blank item and no field
        ' auto-increments.
        txt = Me.ComboBox1.Text
        i = 0
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("")
        Me.ComboBox1.SelectedIndex = 0

        For Each dgvr As DataGridViewRow In Me.DataGridView1.Rows
            Me.ComboBox1.Items.Add(dgvr.Cells(0).Value)
        Next

        For i = 0 To Me.ComboBox1.Items.Count - 1
            If Me.ComboBox1.Items(i).ToString = txt Then
                Me.ComboBox1.SelectedIndex = i
                Exit For
            End If
        Next

        ' Runs on every row removal, whether or not CanDel was set.
        ForignKeys.RemoveAt(e.RowIndex)

    End Sub

    'フィールドの追加ボタンが押された時
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Integer

        '選択されている行を取得してその次の行にフィールドを挿入
        i = DataGridView1.SelectedCells(0).RowIndex + 1
        DataGridView1.Rows.Insert(i, 1)

        Dim fkey As New Class_Fkey

        ' Every inserted row gets an empty foreign key so that ForignKeys stays aligned with the
        ' grid.
        ForignKeys.Insert(i, fkey)

        If Comments IsNot Nothing AndAlso CanEdit = True Then
            'フィールドにコメントが挿入されている場合、コメントの行もずらす
            Comments.Insert(i, "")
            With DataGridView1.Rows(i)
                ' The name comes from the row count after insertion. For example, inserting into 3
                ' rows gives "Field4".
                .Cells(0).Value = "Field" & DataGridView1.RowCount
                .Cells(1).Value = "TEXT"
                .Cells(3).Value = "OK"
                .Cells(4).Value = "OK"

                ' The generated name is added both as the row's old name and as a column to
                ' create. That way the old-name list passed to SortField contains a column the
                ' ALTER TABLE in Button1_Click has already added.
                OldFields.Insert(i, .Cells(0).Value)
                NewFields.Add(.Cells(0).Value)

            End With

        End If

        '追加した行の1列目を選択
        DataGridView1.Rows(i).Cells(0).Selected = True

        '外部キーの項目を更新
        Dim txt As String
        Dim j As Integer
        ' Rebuilds the name list to include the new row and reselects the previous name by text.
        txt = Me.ComboBox1.Text
        j = 0
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("")
        Me.ComboBox1.SelectedIndex = 0

        For Each dgvr As DataGridViewRow In Me.DataGridView1.Rows
            Me.ComboBox1.Items.Add(dgvr.Cells(0).Value)
        Next

        For j = 0 To Me.ComboBox1.Items.Count - 1
            If Me.ComboBox1.Items(j).ToString = txt Then
                Me.ComboBox1.SelectedIndex = j
                Exit For
            End If
        Next

    End Sub

    Private Sub Form_FieldEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '主キーが設定されていたもののインデックスを文字列に変換、表示
        Me.ComboBox1.SelectedIndex = PrimaryKeyIndex

        Dim fiList2 As List(Of SQLite.Field)
        Dim sqlo As New SQLiteOperation(Form_Tables.SelectedListView.TabEX.Password, Foreign)
        ' A second field query with both flags True. Its HasIndex values set the index checkboxes,
        ' and rows are matched by field name.
        fiList2 = sqlo.GetFields(SQLiteFileName, TableName, True, True)

        For Each fi2 As SQLite.Field In fiList2
            For Each dgvr As DataGridViewRow In DataGridView1.Rows
                If dgvr.Cells(0).Value = fi2.Name Then
                    If fi2.HasIndex = True Then
                        dgvr.Cells(7).Value = True
                        ' Leaves the row loop after the first row with that name has been marked.
                        Exit For
                    End If
                End If
            Next
        Next

        ' Selects the auto-increment field, or the blank item when AutoIncIndex is 0.
        Me.ComboBox1.SelectedIndex = AutoIncIndex

    End Sub

    'フィールドを上に移動
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim i As Integer
        i = DataGridView1.CurrentCell.RowIndex '選説行のインデックスを取得

        If i > 0 Then '選択がインデックス0の行以外なら実行

            With DataGridView1

                Dim s As String
                ' Swaps each cell with the row above. A DBNull value is held as the marker
                ' "(null)" and written back as Nothing, because the buffer is a String.
                For n As Integer = 0 To .Rows(i).Cells.Count - 1

                    s = ""
                    If .Rows(i).Cells(n).Value Is System.DBNull.Value Then
                        s = "(null)"
                    Else
                        s = .Rows(i).Cells(n).Value
                    End If

                    .Rows(i).Cells(n).Value = .Rows(i - 1).Cells(n).Value

                    If s = "(null)" Then
                        .Rows(i - 1).Cells(n).Value = Nothing

                    Else
                        .Rows(i - 1).Cells(n).Value = s

                    End If

                Next

            End With

            ' Swaps the parallel lists too, so that the foreign key, source column and comment
            ' move with the row.
            Dim buff As Class_Fkey
            buff = ForignKeys(i)
            ForignKeys(i) = ForignKeys(i - 1)
            ForignKeys(i - 1) = buff

            '古いフィールド名リストでも交換
            Dim st As String
            st = OldFields(i)
            OldFields(i) = OldFields(i - 1)
            OldFields(i - 1) = st

            'コメントリストでも交換
            Dim sz As String
            sz = Comments(i)
            Comments(i) = Comments(i - 1)
            Comments(i - 1) = sz

            '上の行を選択
            With DataGridView1
                ' Moves the current cell up with the row, so that repeated clicks keep moving the
                ' same field.
                .CurrentCell = .Rows(.CurrentCell.RowIndex - 1).Cells(.CurrentCell.ColumnIndex)
                .Rows(.CurrentCell.RowIndex).Cells(.CurrentCell.ColumnIndex).Selected = True
            End With

        End If

    End Sub

    'フィールドを下に移動
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer
        i = DataGridView1.CurrentCell.RowIndex '選説行のインデックスを取得

        If i < DataGridView1.Rows.Count - 1 Then '選択が最終行以外なら実行

            With DataGridView1

                Dim s As String
                ' Mirrors Button3_Click but swaps with the row below. The same "(null)" marker
                ' keeps DBNull cells from being converted into text.
                For n As Integer = 0 To .Rows(i).Cells.Count - 1

                    s = ""
                    If .Rows(i).Cells(n).Value Is System.DBNull.Value Then
                        s = "(null)"
                    Else
                        s = .Rows(i).Cells(n).Value
                    End If

                    .Rows(i).Cells(n).Value = .Rows(i + 1).Cells(n).Value

                    If s = "(null)" Then
                        .Rows(i + 1).Cells(n).Value = Nothing

                    Else
                        .Rows(i + 1).Cells(n).Value = s

                    End If

                Next

            End With

            ' Keeps ForignKeys, OldFields and Comments aligned with the moved row.
            Dim buff As Class_Fkey
            buff = ForignKeys(i)
            ForignKeys(i) = ForignKeys(i + 1)
            ForignKeys(i + 1) = buff

            Dim st As String
            st = OldFields(i)
            OldFields(i) = OldFields(i + 1)
            OldFields(i + 1) = st

            Dim sz As String
            sz = Comments(i)
            Comments(i) = Comments(i + 1)
            Comments(i + 1) = sz

            '下の行を選択
            With DataGridView1
                ' The current cell follows the field down.
                .CurrentCell = .Rows(.CurrentCell.RowIndex + 1).Cells(.CurrentCell.ColumnIndex)
                .Rows(.CurrentCell.RowIndex).Cells(.CurrentCell.ColumnIndex).Selected = True
            End With

        End If

    End Sub

    'OKボタンが押された時
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim sqlo As New SQLiteOperation(Form_Tables.SelectedListView.TabEX.Password, Foreign)

        With DataGridView1

            ' Validation runs before any change: a field marked unique ("NG" under duplicates)
            ' must also be marked NOT NULL, otherwise nothing is written.
            For Each dgvr As DataGridViewRow In .Rows
                If dgvr.Cells(3).Value = "NG" Then
                    If dgvr.Cells(4).Value = "OK" Then
                        MsgBox("重複をNGとする場合はNULLもNGとして下さい。", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            Next

            Dim bf As String
            bf = ""
            For Each Str As String In NewFields
                ' New columns are added with only a name, so that they exist in the table before
                ' the rebuild copies from the old column list.
                bf = bf & "ALTER TABLE " & bla_s & TableName & bla_e & " ADD " & bla_s & Str & bla_e & ";"
            Next

            If bf <> "" Then
                sqlo.RunQuery(SQLiteFileName, bf, True)
            End If
            'マップで使われるフィールド名リストを作成

            Dim frt As Boolean
            ' frt is the third MakeFieldString argument. It becomes False only for the last row,
            ' and only when no row up to and including it has the primary key box checked.
            frt = True
            Dim first As Boolean
            ' A row whose name equals the ComboBox1 text is the auto-increment field, and it gets
            ' True for both trailing flags.
            If .Rows(0).Cells(0).Value = ComboBox1.Text Then
                first = True
            Else
                first = False
            End If

            Dim IsPrimaryKey As Boolean
            IsPrimaryKey = .Rows(0).Cells(6).Value

            ' A one-row table without a primary key already has frt False on its only row.
            If Not IsPrimaryKey AndAlso .RowCount = 1 Then
                frt = False
            End If
            If first = False Then
                'オートインクリメントを設定したフィールドは必ずPrimaryにする
                FieldNames = MakeFieldString(.Rows(0), 0, frt, False, False, ForignKeys, Comments)
            Else
                FieldNames = MakeFieldString(.Rows(0), 0, frt, True, True, ForignKeys, Comments) 'オートインクリメントを設定したフィールドは必ずPrimaryにする
            End If

            If .Rows.Count > 1 Then

                Dim i As Integer
                For i = 1 To .Rows.Count - 1

                    If .Rows(i).Cells(0).Value = ComboBox1.Text Then
                        first = True
                    Else
                        first = False
                    End If

                    ' Once any row is checked, IsPrimaryKey stays True. For example, with three
                    ' unchecked rows, frt turns False at i = 2 for that last call only.
                    If IsPrimaryKey = False Then IsPrimaryKey = .Rows(i).Cells(6).Value

                    If IsPrimaryKey = False AndAlso i = .RowCount - 1 Then
                        frt = False
                    End If

                    If first = False Then
                        'オートインクリメントを設定したフィールドは必ずPrimaryにする
                        FieldNames = FieldNames & vbCrLf & MakeFieldString(.Rows(i), i, frt, False, False, ForignKeys, Comments)
                    Else
                        FieldNames = FieldNames & vbCrLf & MakeFieldString(.Rows(i), i, frt, True, True, ForignKeys, Comments) 'オートインクリメントを設定したフィールドは必ずPrimaryにする
                    End If

                Next

            End If

            'プライマリーキーを書き込む処理
            Dim cols As New List(Of String)
            ' Collects the names of rows with the primary key box checked for a separate PRIMARY
            ' KEY line. When the auto-increment field is reached, the list is emptied and the loop
            ' stops. So A (checked) followed by B (auto) adds no such line.
            For Each dgvr As DataGridViewRow In DataGridView1.Rows
                Dim IsP As Boolean
                IsP = dgvr.Cells(6).Value
                Dim IsAuto As Boolean

                If dgvr.Cells(0).Value = ComboBox1.Text Then
                    IsAuto = True
                Else
                    IsAuto = False
                End If

                If IsAuto = True Then
                    'オートインクリメント
                    cols = New List(Of String)
                    Exit For
                Else
                    If IsP Then
                        cols.Add(dgvr.Cells(0).Value)
                    End If
                End If

            Next

            If cols.Count > 0 Then
                ' The primary key clause becomes the final line of the definition text.
                FieldNames = FieldNames & vbCrLf & SQLite.Field.GetPrimaryKey(cols)
            End If

            'FieldNamesを解析し、"--"を削除
            Dim l() As String
            ' Only the last line is tidied. For example, "x TEXT,--note" becomes "x TEXT--note",
            ' and a trailing comma is dropped so that no separator follows the final item.
            l = Split(FieldNames, vbCrLf)
            FieldNames = l(0)
            For i As Integer = 1 To l.Length - 1
                If i = l.Length - 1 Then
                    l(i) = Replace(l(i), ",--", "--")
                    If l(i).EndsWith(",") Then
                        l(i) = l(i).Substring(0, l(i).Length - 1)
                    End If
                End If

                FieldNames = FieldNames & vbCrLf & l(i)
            Next

        End With

        If FieldNames <> "" Then

            '最後に","があれば削除
            If FieldNames.EndsWith(",") Then
                FieldNames = FieldNames.Substring(0, FieldNames.Length - 1)
            End If

            '古いフィールドを名前リストにする
            Dim OldFieldNames As String
            ' The bracketed old names follow the current row order, because inserts, moves and
            ' deletes updated OldFields along with the grid.
            OldFieldNames = "[" & OldFields(0) & "]"
            For n As Integer = 1 To OldFields.Count - 1

                OldFieldNames = OldFieldNames & ",[" & OldFields(n) & "]"

            Next

            ' Rebuilds the table from the old column list and the new definition text.
            sqlo.SortField(SQLiteFileName, TableName, OldFieldNames, FieldNames)

            'インデックスをDROP
            Dim keys As List(Of String)
            ' Every index matching "Index_%" is dropped, and any double quote in a name is doubled
            ' inside the quoted identifier.
            keys = sqlo.GetIndexes(SQLiteFileName, "Index_%")


            Dim dropQuery As String
            dropQuery = ""
            For Each key As String In keys
                dropQuery = dropQuery & "DROP INDEX """ & Replace(key, """", """""") & """;"
            Next

            If dropQuery <> "" Then
                sqlo.RunQuery(SQLiteFileName, dropQuery, True)
            End If

            '心機一転インデックスをCREATE
            Dim Query As String
            Query = ""
            Dim tmpName As String

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Index names are "Index_" plus the table name plus the row position. For example,
                ' row 2 of T gives Index_T_2, created only where column 7 is checked.
                tmpName = "Index_" & TableName & "_" & i
                If DataGridView1.Rows(i).Cells(7).Value = True Then
                    Query = Query & "CREATE INDEX [" & tmpName & "] ON " & bla_s & TableName & bla_e & "(" & bla_s & DataGridView1.Rows(i).Cells(0).Value & bla_e & ");"
                End If
            Next

            If Query <> "" Then
                Dim ret As String
                ret = sqlo.RunQuery(SQLiteFileName, Query, True)
            End If

            ' OK is reported only after the rebuild and index statements have run.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

    'キャンセルボタンが押されたら何もしないでフォームを閉じる
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Setting DialogResult on a modal form closes it, so no explicit Close is needed.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    'フォームの表示と同時にCanEditをTrueに
    Private Sub Form_FieldEdit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' From here on, added rows get default values and are tracked in the parallel lists.
        CanEdit = True
    End Sub

    ''' <summary>
    ''' Handling the event with an empty body stops the grid from showing its default error dialog
    ''' for values it cannot convert.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    '入力値の判定を行う
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        ' The grid reuses one editing control across cells, so all three filters are removed
        ' before the one that fits the cell is attached. This keeps handlers from stacking up.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            EditTextBox = CType(e.Control, TextBox)

            '一度すべてのイベントを消す
            RemoveHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress
            RemoveHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress2
            RemoveHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress3

            Dim ColText As String
            '現在のコラムのタイプによってイベントの追加
            ColText = DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText

            ' For the default column, the filter depends on the type in the same row: digits only
            ' for INTEGER, digits and "." for REAL, one 0/1 character for BOOLEAN, and date
            ' keyword suggestions for DATETIME.
            If ColText = "初期値" Then
                Dim vl As Object
                vl = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
                If vl = "INTEGER" Then
                    AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress

                ElseIf vl = "REAL" Then
                    AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress2

                ElseIf vl = "BOOLEAN" Then
                    AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress3
                    EditTextBox.MaxLength = 1

                ElseIf vl = "DATETIME" Then
                    EditTextBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    EditTextBox.AutoCompleteSource = AutoCompleteSource.CustomSource
                    EditTextBox.AutoCompleteCustomSource.Add("CURRENT_DATE")
                    EditTextBox.AutoCompleteCustomSource.Add("CURRENT_TIME")
                    EditTextBox.AutoCompleteCustomSource.Add("CURRENT_TIMESTAMP")
                End If

            ElseIf ColText = "文字数" Then
                AddHandler EditTextBox.KeyPress, AddressOf EditTextBox_KeyPress
            End If

        Else
            EditTextBox = Nothing
        End If

    End Sub

    '0から9までの数値入力
    Private Sub EditTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Rejects every key except 0 through 9 and Backspace, so a minus sign cannot be typed.
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    '0から9までの数値と"."入力
    Private Sub EditTextBox_KeyPress2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Like EditTextBox_KeyPress, but "." is also accepted.
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    '0と1の入力
    Private Sub EditTextBox_KeyPress3(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Every key is marked handled at the end. Other keys change nothing, Backspace clears the
        ' text, and 0 or 1 replaces the whole text.
        If (e.KeyChar < "0"c Or "1"c < e.KeyChar) And e.KeyChar <> vbBack Then
        ElseIf e.KeyChar = vbBack Then
            EditTextBox.Text = ""
        ElseIf e.KeyChar = "0"c Then
            EditTextBox.Text = "0"
        Else
            EditTextBox.Text = "1"
        End If
        e.Handled = True
    End Sub

    'フィールドの削除
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        ' Deletes the current row from the context menu, but never the last remaining field.
        If DataGridView1.RowCount > 1 Then

            If MsgBox("フィールドを削除すると、そのフィールドのデータはすべて消えてしまいますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "フィールドの削除") = vbOK Then

                ' CanDel is set before the removal, so that RowsRemoved also drops the OldFields
                ' entry. The comment is removed here.
                CanDel = True
                Dim i As Integer
                i = DataGridView1.CurrentRow.Index
                Comments.RemoveAt(i)
                DataGridView1.Rows.RemoveAt(i)

            End If

        Else
            MsgBox("すべてのフィールドを削除することはできません。", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        '現在選択されている行のインデックスを取得
        Dim i As Integer
        i = DataGridView1.SelectedCells(0).RowIndex
        ' The dialog opens with the row's current foreign key.
        Dim dst As New Dialog_SelectedTableAndColumn(SQLiteFileName, Form_Tables.SelectedListView.TabEX.Password, ForignKeys(i))

        If dst.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then

            Dim a As String
            'TreeView1.SelectedNode.FullPathを解析
            a = dst.TreeView1.SelectedNode.FullPath
            Dim n() As String
            n = a.Split("\"c)

            Dim fkey As New Class_Fkey
            fkey.TableName = n(0)
            fkey.FieldName = n(1)
            fkey.Match = dst.Macth
            fkey.OnDelete = dst.OnDelete
            fkey.OnUpdate = dst.OnUpdate

            ForignKeys(i) = fkey

            ' Updates the label and shows the delete icon for the new key.
            Label3.Text = MakeReference(ForignKeys(i)) '外部キーメッセージ作成

            PictureBox1.Visible = True
        End If

    End Sub

    'Datagrid1にクリックイベントを追加、選択された行によって外部キーからの参照元、列削除のメッセージを変える
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged, DataGridView1.Click

        ' Handles both SelectionChanged and Click, so the foreign key display follows the selected
        ' row.
        Dim r As Integer
        Dim cname As String

        'クリックされたセルをvalueから選択
        If DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        r = DataGridView1.SelectedCells(0).RowIndex 'インデックスをrに入れる
        cname = DataGridView1.Rows(r).Cells(0).Value

        Label3.Text = "なし"
        PictureBox1.Visible = False

        ' The delete icon is shown only for a row whose key names a table.
        If ForignKeys(r).TableName <> "" Then

            PictureBox1.Visible = True
            Label3.Text = MakeReference(ForignKeys(r))
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        If MsgBox("外部キーを削除しますか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            Label3.Text = "なし"
            PictureBox1.Visible = False

            Dim i As Integer
            i = DataGridView1.SelectedCells(0).RowIndex

            ' A new, empty Class_Fkey takes the place of the row's key, which removes the foreign
            ' key for that row.
            Dim fkey As New Class_Fkey

            ForignKeys(i) = fkey

        End If

    End Sub

    '行ヘッダーに行番号を描画
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        ' Draws the 1-based row number right-aligned in the row header, 4 pixels in from the
        ' header's edge.
        Dim indexStr As String = CStr(e.RowIndex + 1)
        Dim bendRect As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, sender.RowHeadersWidth - 4, sender.Rows(e.RowIndex).Height)
        TextRenderer.DrawText(e.Graphics, indexStr, sender.RowHeadersDefaultCellStyle.Font, bendRect, sender.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
