' Handles editing of an SQLite table shown in the DataGridViewEx on each tab, and keeps a record
' of pending changes in the grid's hidden WelriTec_ columns rather than writing each edit at once.
' Selecting a tab points dgv at that tab's grid and refreshes the IntelliSense lists, row
' counters, trigger list and SQL text. dgv_CellEndEdit compares the new value with
' BeforeChagedValue, which is captured before the edit. It then marks the row in WelriTec_Command
' as 4 for an insert or 16 for an update, and keeps the row's former values in WelriTec_Where.
' Deleted rows become DELETE statements in dgv.DeleteItemsSQL, and dgv.Save writes the work either
' after each edit (SequentialSave) or from the menu. Edits made outside the grid call
' SetBeforeChangeValue before the change and MyCellEndEdit after it, so they follow the same path.
Imports System.IO
Imports WelriTec.SQLite

Partial Public Class Form_DataGridView
    Inherits Form

    ''' <summary>
    ''' Holds NULL as Nothing and DATETIME text in MyDateTimeFormat, so it can be compared with
    ''' CellValue in dgv_CellEndEdit; it is reset to Nothing at the end of every pass through that
    ''' method.
    ''' </summary>
    Private BeforeChagedValue As String    '選択時にグリッドに入っていたデータを一時格納
    ''' <summary>
    ''' Text from GetRowsValue that is used as the tail of a DELETE statement and stored in
    ''' WelriTec_Where for updates; when it is empty, a non-text, non-new-row edit is ignored.
    ''' </summary>
    Private OldRowsValue As String    '変更されたレコードの変更前レコード
    Private RowAddFlg As Boolean  '行の追加中かどうか(行の追加中にデータ表示が行なわれる場合更新クエリになりDBエラーになる為フラグで制御）
    Private RowRemoveFlg As Boolean '行の削除中かどうか
    Private RunFiltering As Boolean '自動フィルタ実行中かどうか
    Private EditRowIndex As Integer 'フォーカスのあるセルの行がEditRowIndexと違っている場合編集が確定している 該当行のROWSTATEを UPDATE にする
    Private MyFieldList As DataTable 'インテリセンス変更時比較用
    Private MyTableList As DataTable 'インテリセンス変更時比較用
    ''' <summary>
    ''' One SQL text per tab, read only when its count equals the number of tabs.
    ''' </summary>
    Private MySQLLists As List(Of String)
    Private HeaderText As String

    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolBtn_ALLSave As ToolStripButton
    Friend WithEvents TabControl1 As TabuControl
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents ListBox2 As ListBox
    Friend WithEvents TextBox3 As TextBox

    '---SQL文入力部---
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Finds the grid by its control name; if more than one control matches, the last one wins.
        If TabControl1.SelectedTab IsNot Nothing Then
            Me.Text = Trim(TabControl1.SelectedTab.Text)
            '表示しているDatagridをCUrrent

            For Each MyControl As Control In TabControl1.SelectedTab.Controls
                ' InStr returns the 1-based position, or 0 when the text is absent, and the If
                ' treats any nonzero result as True.
                If InStr(MyControl.Name, "DataGridViewEX_") Then
                    SelectedDGV = CType(MyControl, DataGridViewEx)
                    dgv = SelectedDGV
                End If
            Next
        End If
        If TabControl1.SelectedTab IsNot Nothing Then
            Form_Search.ComboBox2.Text = Trim(dgv.TableName)
            Form_Search.ComboBox4.Text = Trim(dgv.TableName)
        End If
        ' Cleared so that a row add started on the previous tab's grid is not treated as an insert
        ' on this grid.
        RowAddFlg = False

        If dgv.DataSource IsNot Nothing Then

            'インテリセンス情報の更新

            MyFieldList = New DataTable()
            Dim MyFieldColumn As DataColumn = New DataColumn("FieldName")
            MyFieldList.Columns.Add(MyFieldColumn)
            For Each MyColumn As DataGridViewColumn In dgv.Columns
                ' Columns prefixed WelriTec_ hold the grid's own bookkeeping, such as sort,
                ' filter, command, where and error. They are kept out of the field list.
                If Not MyColumn.HeaderText.StartsWith("WelriTec_") Then
                    Dim MyRow As DataRow = MyFieldList.NewRow
                    MyRow.Item(0) = MyColumn.HeaderText
                    MyFieldList.Rows.Add(MyRow)
                End If
                ' This is assigned on every pass, but it is always the same table object, so after
                ' the loop it holds every non-WelriTec_ field.
                intelliSenseFieldList = MyFieldList
            Next

            MyTableList = New DataTable()
            Dim MyColumn2 As DataColumn = New DataColumn("TableName")
            MyTableList.Columns.Add(MyColumn2)

            ' The table list holds only this grid's own table name.
            Dim MyRow2 As DataRow = MyTableList.NewRow
            MyRow2.Item(0) = Trim(dgv.TableName)
            MyTableList.Rows.Add(MyRow2)
            IntelliSenseTableList = MyTableList

            'ToolStripページ番号の変更
            If dgv.RowCount > 1 Then
                ToolStripTextBox1.Text = CType(dgv.CurrentCell.RowIndex + 1, String)
                ToolStripLabel2.Text = CType(dgv.RowCount - 1, String)
            Else
                ToolStripTextBox1.Text = "0"
                ToolStripLabel2.Text = "0"
            End If

            ' The save-all button is enabled only while the grid has unsaved changes.
            ToolBtn_ALLSave.Enabled = dgv.Modified
        End If

        ' Main-window pages carry this form's Name in their Tag; the matching page is selected and
        ' titled "file：[table]".
        For Each i As TabPage In Form_Main.TabControl2.TabPages
            If i.Tag = Me.Name Then
                Form_Main.TabControl2.SelectedTab = i
                i.Text = Path.GetFileNameWithoutExtension(SQLiteFileName) & "：[" & dgv.TableName & "]"
                Exit For
            End If
        Next

        ' The trigger list and its text box are rebuilt for the newly selected grid.
        ListBox2.Items.Clear()
        TextBox3.Text = ""
        If dgv.Trigger.Count > 0 Then
            For Each MyTrigger As Class_Trigger In dgv.Trigger
                ListBox2.Items.Add(MyTrigger.Name)
            Next
        End If

        ' The double negative means the counts are equal, so SelectedIndex is a valid index into
        ' MySQLLists.
        If MySQLLists IsNot Nothing AndAlso MySQLLists.Count > 0 AndAlso Not MySQLLists.Count <> TabControl1.TabCount Then
            TextBox2.Text = MySQLLists.Item(TabControl1.SelectedIndex)
        End If

        TextBox4.Font = DfltFnt

        dgv.Focus()
        CheckEditTextBoxEnable()
    End Sub

    ''' <summary>
    ''' dgv_CellEndEdit reads EditTextBox: Nothing there means the edit did not come through a text
    ''' box, for example a check box cell.
    ''' </summary>
    Private Sub dgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            dgv.EditTextBox = CType(e.Control, TextBox)
            dgv.EditTextBox.ContextMenuStrip = ContextMenuStrip1
        Else
            dgv.EditTextBox = Nothing
        End If
    End Sub

    Private Sub FilerReset()
        ' Writes "0" to every data row, going from the last data row up to row 0; Count - 2 skips
        ' the new-row line.
        If NoUseReFilterFlg Then
            For i As Integer = dgv.Rows.Count - 2 To 0 Step -1
                dgv.Rows(i).Cells("WelriTec_FilterField").Value = "0"
            Next
        End If
    End Sub

    Private Sub SetFiler()
        If NoUseReFilterFlg Then
            ' Marks every data row "1" and then filters on "1". AcceptChanges first sets all
            ' DataRow states to Unchanged, so the marking is not left as a table change; the
            ' pending work stays in WelriTec_Command.
            If dgv.Rows.Count > 0 Then
                For i As Integer = 0 To dgv.Rows.Count - 2
                    dgv.Rows(i).Cells("WelriTec_FilterField").Value = "1"
                Next
                Dim MyDt As DataTable = CType(dgv.DataSource, DataTable)
                MyDt.AcceptChanges()
                Dim Dv As DataView = MyDt.DefaultView
                Dv.RowFilter = "[WelriTec_FilterField] = '1'"
            End If
        End If
    End Sub

    Private Sub dgv_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellEndEdit
        ' An end-edit raised while a filter is being applied skips all bookkeeping and only clears
        ' RunFiltering.
        If Not RunFiltering Then
            If SequentialSave Then
                ' With save-on-each-edit on and no primary key, the user either turns the setting
                ' off or gets the old value back, and nothing is recorded.
                If dgv.PrimaryKey Is Nothing OrElse Not dgv.PrimaryKey.Length > 0 Then
                    If MsgBox("主キーの無いテーブルでは｢編集の度に保存する｣設定はできません。" & vbCrLf & "｢編集の度に保存する｣設定を解除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        SequentialSave = False
                    Else
                        dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = BeforeChagedValue 'TextBoxのキーデータは書き換え開始時に変更して書き換え途中のデータをCheckedChanged時に取り込む
                        GoTo 終了
                    End If

                End If
            End If
            With dgv

                ' Without a text box, only BOOLEAN columns go on. "False"/"True" become "0"/"1" to
                ' match CellValue; any other old value goes on only for a new row or when
                ' OldRowsValue is set. Nothing = "" is True in VB, so an unset OldRowsValue exits.
                If dgv.EditTextBox Is Nothing Then
                    If dgv.FieldsInfo(e.ColumnIndex).DataType = SQLite.Data.Type.BOOLEAN Then
                        If BeforeChagedValue = "False" Then
                            BeforeChagedValue = 0
                        ElseIf BeforeChagedValue = "True" Then
                            BeforeChagedValue = 1
                        Else
                            If Not RowAddFlg Then
                                If OldRowsValue = "" Then
                                    GoTo 終了
                                End If
                            End If
                        End If
                    Else
                        GoTo 終了
                    End If
                End If

                ' Builds the edited row's key as text, for example key columns holding 5 and "A"
                ' give " AND 5 AND A", with NULL as " AND NULL". It then compares that text with
                ' the same text built for every row.
                If dgv.CheckISPrimary(e.ColumnIndex) And CellEditing Then
                    Dim WhereStr As String = ""
                    For Each PrimaryColmNo As Integer In dgv.PrimaryKey
                        If dgv.Rows(e.RowIndex).Cells(PrimaryColmNo).Value IsNot DBNull.Value Then
                            If dgv.FieldsInfo(PrimaryColmNo).DataType <> SQLite.Data.Type.DATETIME Then
                                WhereStr = WhereStr & " AND " & dgv.Rows(e.RowIndex).Cells(PrimaryColmNo).Value
                            Else
                                WhereStr = WhereStr & " AND " & Format(dgv.Rows(e.RowIndex).Cells(PrimaryColmNo).Value, MyDateTimeFormat)
                            End If
                        Else
                            WhereStr = WhereStr & " AND NULL"
                        End If
                    Next
                    For i As Integer = 0 To dgv.Rows.Count - 1
                        Dim WhereStr2 As String = ""
                        For Each PrimaryColmNo As Integer In dgv.PrimaryKey
                            If dgv.Rows(i).Cells(PrimaryColmNo).Value Is DBNull.Value Then
                                WhereStr2 = WhereStr2 & " AND NULL"
                            Else
                                WhereStr2 = WhereStr2 & " AND " & dgv.Rows(i).Cells(PrimaryColmNo).Value
                            End If
                        Next

                        ' A match on any other row is a duplicate key: the old value is restored
                        ' and nothing is recorded.
                        If WhereStr2 = WhereStr And Not dgv.Rows(i).Index = e.RowIndex Then
                            MsgBox("主キーが設定されているフィールドには重複した値を入力できません。", MsgBoxStyle.Exclamation)
                            ' Nothing stands for a NULL cell (a row added in the new-row line has no
                            ' value before the edit), which the bound table takes as DBNull only.
                            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = If(BeforeChagedValue Is Nothing, DBNull.Value, BeforeChagedValue)
                            ' When the row is the last data row (just above the new-row line) and
                            ' is left with no value at all, the row just started is removed again.
                            If e.RowIndex = dgv.Rows.Count - 2 Then
                                Dim Flg As Boolean = False
                                For Each MyCell As DataGridViewCell In dgv.Rows(e.RowIndex).Cells
                                    If MyCell.Value IsNot Nothing AndAlso MyCell.Value IsNot DBNull.Value AndAlso MyCell.Value.ToString <> "" Then
                                        Flg = True
                                        Exit For
                                    End If
                                Next
                                If Not Flg Then
                                    ' Mono's grid leaves a bound row in the table (see 行を削除).
                                    If OnMono Then CType(dgv.Rows(e.RowIndex).DataBoundItem, DataRowView).Delete() Else dgv.Rows.Remove(dgv.Rows(e.RowIndex))
                                End If
                            End If
                            GoTo 終了
                        End If
                    Next

                    ' A typed INTEGER key raises lngMaxValue and, for auto-increment,
                    ' IncrementStart. For example, with IncrementStart at 10, typing 15 makes the
                    ' next generated key 16.
                    If .Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot DBNull.Value AndAlso .FieldsInfo(e.ColumnIndex).DataType = SQLite.Data.Type.INTEGER Then
                        If .FieldsInfo(e.ColumnIndex).lngMaxValue < CLng(.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                            .FieldsInfo(e.ColumnIndex).lngMaxValue = .Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                        End If
                        If .FieldsInfo(e.ColumnIndex).AutoIncrement And CLng(.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) > .IncrementStart Then
                            .IncrementStart = .Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                        End If
                    End If
                End If

                ' Normalised new value: NULL becomes Nothing, DATETIME is formatted as in
                ' SetBeforeChangeValue, and BOOLEAN becomes "1" or "0".
                Dim CellValue As String
                If .Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is DBNull.Value Then
                    CellValue = Nothing
                Else
                    If dgv.FieldsInfo(e.ColumnIndex).DataType = SQLite.Data.Type.DATETIME Then
                        CellValue = Format(.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, MyDateTimeFormat)
                    ElseIf dgv.FieldsInfo(e.ColumnIndex).DataType = SQLite.Data.Type.BOOLEAN Then
                        If .Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "True" Then
                            CellValue = 1
                        Else
                            CellValue = 0
                        End If
                    Else
                        CellValue = .Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    End If
                End If

                Dim BeforePrimaryValue As New List(Of String)
                ' The Nothing checks are needed because VB's <> treats Nothing as "". Without
                ' them, NULL replaced by an empty string, or the reverse, would not count as a
                ' change.
                If (CellValue Is Nothing And BeforeChagedValue IsNot Nothing) OrElse (CellValue IsNot Nothing And BeforeChagedValue Is Nothing) OrElse BeforeChagedValue <> CellValue Then


                    ' Insert path for a row started in the new-row line.
                    If RowAddFlg Then
                        Dim DgBeforeInsertFields As New List(Of String)
                        Dim DgBeforeInsertValues As New List(Of String)
                        Dim DGDbOP As New SQLiteOperation(ParentTabEX.Password, Foreign)
                        If .PrimaryKey IsNot Nothing AndAlso .PrimaryKey.Length > 0 Then

                            ' Walks the key columns from last to first, so BeforePrimaryValue
                            ' holds them in reverse order. With keys (0,3), item 0 belongs to
                            ' column 3, which is why the write-back below reads Length - 1 -
                            ' index.
                            For index As Integer = CType(.PrimaryKey.Length - 1, Integer) To 0 Step -1
                                ' An empty key gets a generated value. IncrementStart is used
                                ' whenever it is 0 or more, and -1 becomes 0 for an auto-increment
                                ' column that has never been numbered, so the first key is 1.
                                ' Otherwise an INTEGER key gets lngMaxValue + 1 (max 41 gives 42),
                                ' and any other type gets the local time as yyyyMMddHHmmss.
                                If .Rows(e.RowIndex).Cells(.PrimaryKey(index)).Value Is DBNull.Value Then

                                    DgBeforeInsertFields.Add(.Columns(.PrimaryKey(index)).HeaderText)
                                    If .FieldsInfo(.PrimaryKey(index)).AutoIncrement And .IncrementStart = -1 Then
                                        'まだ一度もオートナンバーをセットしていないテーブル
                                        .IncrementStart = 0
                                    ElseIf .FieldsInfo(.PrimaryKey(index)).DataType = SQLite.Data.Type.INTEGER Then
                                        '数値型だけどオートナンバーじゃない場合
                                        .Last_Insert_RowID = .FieldsInfo(.PrimaryKey(index)).lngMaxValue
                                    End If
                                    If .IncrementStart >= 0 Then
                                        .IncrementStart = .IncrementStart + 1
                                        DgBeforeInsertValues.Add(.IncrementStart)
                                        BeforePrimaryValue.Add(.IncrementStart)
                                        .FieldsInfo(.PrimaryKey(index)).lngMaxValue = .IncrementStart
                                    ElseIf .FieldsInfo(.PrimaryKey(index)).DataType = SQLite.Data.Type.INTEGER Then
                                        .Last_Insert_RowID = .Last_Insert_RowID + 1
                                        DgBeforeInsertValues.Add(.Last_Insert_RowID)
                                        BeforePrimaryValue.Add(.Last_Insert_RowID)
                                        .FieldsInfo(.PrimaryKey(index)).lngMaxValue = .Last_Insert_RowID
                                    Else
                                        DgBeforeInsertValues.Add(Format(Now, "yyyyMMddHHmmss"))
                                        BeforePrimaryValue.Add(Format(Now, "yyyyMMddHHmmss"))
                                    End If
                                Else

                                    DgBeforeInsertFields.Add(.Columns(.PrimaryKey(index)).HeaderText)
                                    DgBeforeInsertValues.Add(.Rows(e.RowIndex).Cells(.PrimaryKey(index)).Value)
                                    BeforePrimaryValue.Add(.Rows(e.RowIndex).Cells(.PrimaryKey(index)).Value)
                                End If
                                ' A numeric key value is stored as lngMaxValue even when it is
                                ' lower than the current one.
                                If IsNumeric(BeforePrimaryValue.Item(BeforePrimaryValue.Count - 1)) Then
                                    .FieldsInfo(.PrimaryKey(index)).lngMaxValue = BeforePrimaryValue.Item(BeforePrimaryValue.Count - 1)
                                End If
                            Next
                        End If

                        ' Fills each NULL cell that has a default. The last comma-separated part
                        ' of DefaultValue is left out and the rest rejoined, so "a,b,False" gives
                        ' "a,b".
                        For DfltCnt As Integer = 0 To .ColumnCount - PlusColumnCount
                            If .Rows(e.RowIndex).Cells(DfltCnt).Value Is DBNull.Value AndAlso .FieldsInfo(DfltCnt).DefaultValue IsNot Nothing Then
                                Dim DefaultValues As String() = (.FieldsInfo(DfltCnt).DefaultValue).Split(",")
                                Dim DefaultValue1 As String = DefaultValues(0)
                                For i As Integer = 1 To DefaultValues.Length - 2
                                    DefaultValue1 = DefaultValue1 & "," & DefaultValues(i)
                                Next
                                ' These keywords are written in UTC and in the text forms SQLite
                                ' itself uses for them.
                                Select Case DefaultValue1.ToUpper
                                    Case "CURRENT_DATE"
                                        .Rows(e.RowIndex).Cells(DfltCnt).Value = Format(DateTime.UtcNow, "yyyy-MM-dd")
                                    Case "CURRENT_TIME"
                                        .Rows(e.RowIndex).Cells(DfltCnt).Value = Format(DateTime.UtcNow, "HH:mm:ss")
                                    Case "CURRENT_TIMESTAMP"
                                        .Rows(e.RowIndex).Cells(DfltCnt).Value = Format(DateTime.UtcNow, "yyyy-MM-dd HH:mm:ss")
                                    Case Else
                                        ' A DATETIME default is written only if DateTime.Parse
                                        ' accepts it; otherwise a message prefixed "02" is shown
                                        ' and the cell stays NULL. A BOOLEAN default is set only
                                        ' when it is "1".
                                        If .FieldsInfo(DfltCnt).DataType = SQLite.Data.Type.DATETIME Then
                                            Try
                                                DateTime.Parse(DefaultValue1)
                                                .Rows(e.RowIndex).Cells(DfltCnt).Value = DefaultValue1
                                            Catch ex As Exception
                                                MsgBox("02" & ex.Message & vbCrLf & .FieldsInfo(DfltCnt).Name & " : Default = " & "'" & .FieldsInfo(DfltCnt).DefaultValue & "'", MsgBoxStyle.Exclamation)
                                            End Try
                                        ElseIf .FieldsInfo(DfltCnt).DataType = SQLite.Data.Type.BOOLEAN Then
                                            If DefaultValue1 = "1" Then
                                                .Rows(e.RowIndex).Cells(DfltCnt).Value = True
                                            End If
                                        Else
                                            .Rows(e.RowIndex).Cells(DfltCnt).Value = DefaultValue1
                                        End If
                                End Select
                            End If
                        Next

                        ' The sort field gets Rows.Count - 1, and the filter field "1" keeps the
                        ' row visible under SetFiler's filter. The Try ignores a missing column.
                        Try
                            .Rows(e.RowIndex).Cells("WelriTec_SortField").Value = (.Rows.Count - 1)
                            .Rows(e.RowIndex).Cells("WelriTec_FilterField").Value = "1"
                        Catch ex As Exception

                        End Try
                        ' A key column is already in the lists from the loop above, so only a
                        ' non-key edited column is added here.
                        If Not dgv.CheckISPrimary(e.ColumnIndex) Then
                            DgBeforeInsertFields.Add(.Columns(e.ColumnIndex).HeaderText)
                            DgBeforeInsertValues.Add(CellValue)
                        End If
                        ' Command 4 marks the row for insertion; ContextMenu_DeleteRow drops such
                        ' a row without writing any DELETE.
                        dgv.Rows(e.RowIndex).Cells("WelriTec_Command").Value = 4
                        dgv.Modified = True
                        ' Writes the generated or typed key values back into the key cells that
                        ' are still empty.
                        If .PrimaryKey IsNot Nothing Then
                            For index As Integer = 0 To CType(.PrimaryKey.Length - 1, Integer)
                                If .Rows(e.RowIndex).Cells(.PrimaryKey(index)).Value Is DBNull.Value Then
                                    .Rows(e.RowIndex).Cells(.PrimaryKey(index)).Value = BeforePrimaryValue.Item(.PrimaryKey.Length - 1 - index)
                                End If
                            Next
                        End If

                        ' Later edits of this row take the update branch, which leaves an existing
                        ' Command 4 in place, so the row is still inserted whole.
                        RowAddFlg = False
                    Else
                        ' Only the first change to a saved row sets Command 16 and WelriTec_Where.
                        ' Later edits keep that first WHERE text, which still describes the row as
                        ' it was before any change.
                        If dgv.Rows(e.RowIndex).Cells("WelriTec_Command").Value Is DBNull.Value Then
                            EditRowIndex = -1
                            dgv.Rows(e.RowIndex).Cells("WelriTec_Command").Value = 16
                            dgv.Rows(e.RowIndex).Cells("WelriTec_Where").Value = OldRowsValue
                            dgv.Modified = True
                        End If
                    End If
                    ' Each change is saved at once with argument False; the menu saves with True.
                    If SequentialSave Then
                        dgv.Save(False)
                    End If
                End If
                .EditTextBox = Nothing
            End With
        Else
            RunFiltering = False
        End If

        ' An edit to a key column clears the row's error text.
        If dgv.CheckISPrimary(e.ColumnIndex) Then dgv.Rows(e.RowIndex).Cells("WelriTec_Error").Value = ""
        '保存後エラー行のエラーテキストはなくす。
終了:
        ' Both are cleared on every exit, including every GoTo 終了, so each edit needs freshly
        ' captured values.
        OldRowsValue = Nothing
        BeforeChagedValue = Nothing
    End Sub

    ''' <summary>
    ''' Records the cell's value and its row before a change made outside the grid (the text
    ''' editor), as dgv_CellBeginEdit does for an edit in the grid.
    ''' </summary>
    Public Sub SetBeforeChangeValue(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer)
        ' For BLOB columns nothing is captured, and the previous values stay as they were.
        If dgv.FieldsInfo(ColumnIndex).DataType = Data.Type.BLOB Then Exit Sub
        If dgv.Rows(RowIndex).Cells(ColumnIndex).Value IsNot DBNull.Value Then
            If dgv.FieldsInfo(ColumnIndex).DataType <> Data.Type.DATETIME Then
                BeforeChagedValue = dgv.Rows(RowIndex).Cells(ColumnIndex).Value
            Else
                ' Formatted the same way as CellValue in dgv_CellEndEdit, so an unchanged date
                ' compares equal.
                BeforeChagedValue = Format(dgv.Rows(RowIndex).Cells(ColumnIndex).Value, MyDateTimeFormat)
            End If
        Else
            BeforeChagedValue = Nothing
        End If
        OldRowsValue = GetRowsValue(dgv, dgv.Rows(RowIndex))
    End Sub

    ''' <summary>
    ''' Sets the cells to NULL as the Delete key does in dgv_KeyDown; a column that refuses NULL
    ''' stops it with the same message.
    ''' </summary>
    Public Sub DeleteCellValue(ByVal Cells As List(Of DataGridViewCell))
        ' Cells are emptied in list order, so a refused column stops the loop and leaves the cells
        ' before it already NULL.
        For Each dgvc As DataGridViewCell In Cells
            With dgv.FieldsInfo(dgvc.ColumnIndex)
                ' A DefaultValue whose last comma-separated part is "True", an auto-increment
                ' column or a non-nullable column refuses NULL.
                If Split(.DefaultValue, ",")(Split(.DefaultValue, ",").Length - 1) = "True" OrElse .AutoIncrement OrElse Not .ISNullable Then
                    MsgBox("NULLは設定できません")
                    Exit Sub
                End If
                If .DataType = Data.Type.INTEGER Or .DataType = Data.Type.REAL Or .DataType = Data.Type.BOOLEAN Or .DataType = Data.Type.DATETIME Then
                    dgvc.Value = DBNull.Value
                Else
                    dgvc.Value = Nothing
                End If
            End With
        Next
        ' Repaints the grid so the emptied cells show at once.
        dgv.Refresh()
    End Sub

    ''' <summary>
    ''' Runs dgv_CellEndEdit for a cell changed outside the grid. TextEdit True handles the change
    ''' as one made in a text box, which dgv_CellEndEdit requires for every type but BOOLEAN.
    ''' </summary>
    Public Sub MyCellEndEdit(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal TextEdit As Boolean)
        ' The TextBox is never shown; it only makes dgv_CellEndEdit see a text edit, and Using
        ' disposes of it afterwards.
        Using tb As New TextBox
            If TextEdit Then dgv.EditTextBox = tb
            dgv_CellEndEdit(dgv, New DataGridViewCellEventArgs(ColumnIndex, RowIndex))
            dgv.EditTextBox = Nothing
        End Using
        ' Updates the save-all button after the change has been recorded.
        ToolBtn_ALLSaveEnable()
    End Sub

    Private Sub Menu_FilterUnDo_Click(sender As System.Object, e As System.EventArgs) Handles Menu_FilterUnDo.Click
        ' The names are swapped: MyColumn holds the row index and MyRow holds the column index of
        ' the first visible cell. They are used to restore the scroll position after the filter
        ' changes. They are read by index because Mono's grid leaves FirstDisplayedCell empty.
        Dim MyColumn As Integer = SelectedDGV.FirstDisplayedScrollingRowIndex
        Dim MyRow As Integer = SelectedDGV.FirstDisplayedScrollingColumnIndex
        ' Removes the latest filter step; when only one step is left, the list becomes empty.
        If dgv.FilterList.Count > 1 Then
            dgv.FilterList.RemoveAt(CType(dgv.FilterList.Count - 1, Integer))
        Else
            dgv.FilterList = New List(Of DataGridViewEx.FilterParts)
        End If
        ' RunFiltering is set while RowFilter changes, so any end-edit raised at that point skips
        ' the bookkeeping.
        RunFiltering = True
        Dim MyDt As DataTable = CType(dgv.DataSource, DataTable)
        Dim Dv As DataView = MyDt.DefaultView
        Dv.RowFilter = dgv.IndiviFilter
        RunFiltering = False
        ' Restores the scroll position by row and column index after the row set has changed.
        Dim Cs As DataGridViewCell = SelectedDGV.Rows(MyColumn).Cells(MyRow)
        SelectedDGV.FirstDisplayedCell = Cs
        ' FlgNull becomes True when any cell of the last data row holds a value. A row that is
        ' entirely DBNull is removed from the grid.
        If dgv.RowCount > 2 Then

            Dim MyRow2 As DataGridViewRow = dgv.Rows(dgv.Rows.Count - 2)
            Dim FlgNull As Boolean = False
            For Each MyCell As DataGridViewCell In MyRow2.Cells
                If MyCell.Value IsNot DBNull.Value Then
                    FlgNull = True
                    Exit For
                End If
            Next

            If Not FlgNull Then
                dgv.Rows.Remove(MyRow2)
            End If
        End If
    End Sub

    Private Sub Menu_FilterOFF_Click(sender As System.Object, e As System.EventArgs) Handles Menu_FilterOFF.Click, ToolStripMenuItem1.Click
        Dim MyColumn As Integer = SelectedDGV.FirstDisplayedScrollingRowIndex
        Dim MyRow As Integer = SelectedDGV.FirstDisplayedScrollingColumnIndex
        ' When the current cell is on the new-row line, it moves to the same column of the last
        ' data row before the filter is cleared.
        If dgv.Rows.Count > 1 AndAlso dgv.CurrentCell.RowIndex >= dgv.Rows.Count - 1 Then
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 2).Cells(dgv.CurrentCell.ColumnIndex)
        End If
        RunFiltering = True
        dgv.FilterList = New List(Of DataGridViewEx.FilterParts)
        Dim MyDt As DataTable = CType(dgv.DataSource, DataTable)
        ' Sets every DataRow to Unchanged before clearing the filter; the pending operations stay
        ' in WelriTec_Command.
        MyDt.AcceptChanges()
        Dim Dv As DataView = MyDt.DefaultView
        Dv.RowFilter = Nothing
        RunFiltering = False
        Dim Cs As DataGridViewCell = SelectedDGV.Rows(MyColumn).Cells(MyRow)
        SelectedDGV.FirstDisplayedCell = Cs
    End Sub

    Private Sub FrozenColumn(Index As Integer, MenuText As String)
        ' Unfreezes every column except the last four and then freezes the chosen one. The grid
        ' then also keeps every column to its left fixed.
        For i As Integer = 0 To dgv.ColumnCount - 5
            dgv.Columns(i).Frozen = False
        Next

        If MenuText = "このフィールドで固定する" Then dgv.Columns(Index).Frozen = True

    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Saves only when there are unsaved changes.
        If dgv.Modified Then dgv.Save(True)
    End Sub

    Private Sub dgv_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgv.RowsAdded
        ' dgv_CellEndEdit reads this flag to treat the next end-edit as an insert.
        RowAddFlg = True
        EditRowIndex = e.RowIndex - 1 '新規行はEditRowIndexをセットしない

    End Sub

    Private Sub ToolMenu_TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Only digits and Backspace reach the page-number box.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And CType(e.KeyChar, String) <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub ContextMenu_DeleteRow_Click(sender As System.Object, e As System.EventArgs) Handles ContextMenu_DeleteRow.Click
        'この関数にはContextMenu_DeleteRowもしくは、Menu_Toolbar_DeleteRowを割り当てる
        Dim EndReLine As Boolean = False
        ' MinRow ends as the smallest selected row index and is used to place the current cell
        ' afterwards.
        Dim MinRow As Integer = -1
        For Each DelRow As DataGridViewRow In dgv.SelectedRows
            If MinRow > DelRow.Index Or MinRow = -1 Then MinRow = DelRow.Index

            ' The new-row line cannot be deleted; selecting it only sets EndReLine.
            If DelRow.Index < dgv.Rows.Count - 1 Then
                OldRowsValue = GetRowsValue(dgv, DelRow)
                'WHERE句 で 新規行の削除は追加では無く、キャンセルなので無視
                If DelRow.Cells("WelriTec_Command").Value Is DBNull.Value OrElse DelRow.Cells("WelriTec_Command").Value <> 4 Then
                    ' The result is, for example, "DELETE FROM [T] " followed by the WHERE text
                    ' from GetRowsValue and ";".
                    dgv.DeleteItemsSQL.Add("DELETE FROM [" & dgv.TableName & "] " & OldRowsValue & ";")
                    dgv.Modified = True
                End If

                ' Mono's grid takes a bound row off the grid but leaves it in the table, so there
                ' the table's row is deleted, which takes the grid's row with it.
                If OnMono Then CType(DelRow.DataBoundItem, DataRowView).Delete() Else dgv.Rows.Remove(DelRow)
            Else
                EndReLine = True
            End If
        Next
        ' The .NET grid raises SelectionChanged, where the rows are counted, as it takes the rows
        ' out; Mono's grid does not.
        If OnMono Then dgv_SelectionChanged(dgv, EventArgs.Empty)
        ' MultiSelect is turned off for a moment so that only the new-row line ends up selected.
        dgv.MultiSelect = False
        dgv.Rows(dgv.Rows.Count - 1).Selected = True
        dgv.MultiSelect = True

        ' When the new-row line was selected, the current cell goes to the row above the first
        ' deleted row, so MinRow 3 gives row 2, or to row 0.
        If EndReLine Then
            If MinRow < dgv.Rows.Count - 1 And MinRow > 0 Then
                dgv.CurrentCell = dgv.Rows(MinRow - 1).Cells(0)
            ElseIf MinRow < dgv.Rows.Count - 1 Then
                dgv.CurrentCell = dgv.Rows(0).Cells(0)
            End If
        End If
        ToolBtn_ALLSaveEnable()
    End Sub

End Class
