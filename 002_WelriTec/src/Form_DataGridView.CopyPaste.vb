' Form-side handlers for a grid of SQLite table rows: deleting rows or nulling cells with the
' Delete key, saving on Ctrl+S, copying and pasting tab-separated text, writing a BLOB cell to or
' from a file, and applying column or SQL filters. Copy fills the shared CopyString array,
' CheckCopyString compares it with the clipboard, and paste overwrites it with the clipboard
' lines. Deletes and pastes set dgv.Modified and call ToolBtn_ALLSaveEnable, and Ctrl+S calls
' dgv.Save only while Modified is set. BLOB import and the SQL filter both refuse to run while
' Modified is True.
Partial Public Class Form_DataGridView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are not deleted from the grid here. Each selected row becomes a DELETE statement queued
    ''' in dgv.DeleteItemsSQL and runs when the grid is saved.
    ''' </summary>
    Private Sub dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv.KeyDown
        ' RowAddFlg is set by the single-value paste into the last row, and while it is True the
        ' Delete key is ignored.
        If RowAddFlg = False And e.KeyCode = Keys.Delete Then
            delflg = True
            ' A whole-row selection takes priority. Only when no full row is selected are the
            ' selected cells set to null.
            If dgv.SelectedRows IsNot Nothing AndAlso dgv.SelectedRows.Count > 0 Then
                Dim TableName As String = Trim(dgv.TableName)
                For Each dr As DataGridViewRow In dgv.SelectedRows
                    ' The grid's last row is never queued for deletion, so that row is the only
                    ' one skipped.
                    If dr.Index < dgv.Rows.Count - 1 Then
                        ' GetRowsValue supplies the text that follows the table name, so the
                        ' statement matches the row by the values the grid currently shows.
                        dgv.DeleteItemsSQL.Add("DELETE FROM [" & dgv.TableName & "] " & GetRowsValue(dgv, dr) & ";")
                        dgv.Modified = True
                    End If
                Next
            ElseIf dgv.SelectedCells IsNot Nothing AndAlso dgv.SelectedCells.Count > 0 Then
                ' Cells are handled in SelectedCells order, and the first cell that may not be
                ' null shows a message and leaves the handler. Cells cleared before it stay
                ' cleared.
                For Each dgvc As DataGridViewCell In dgv.SelectedCells
                    dgv.CurrentCell = dgvc
                    If dgv.FieldsInfo(dgvc.ColumnIndex) IsNot Nothing Then
                        ' The last comma-separated part of DefaultValue decides the outcome. With
                        ' "0,True" the part is "True" and null is refused outright. With "x,False"
                        ' it is refused only for auto-increment or non-nullable columns.
                        If Split(dgv.FieldsInfo(dgvc.ColumnIndex).DefaultValue, ",")(Split(dgv.FieldsInfo(dgvc.ColumnIndex).DefaultValue, ",").Length - 1) <> "True" Then
                            If dgv.FieldsInfo(dgvc.ColumnIndex).AutoIncrement = True Then
                                MsgBox("NULLは設定できません")
                                Exit Sub
                            End If
                            If dgv.FieldsInfo(dgvc.ColumnIndex).ISNullable = False Then
                                MsgBox("NULLは設定できません")
                                Exit Sub
                            End If
                        Else
                            MsgBox("NULLは設定できません")
                            Exit Sub
                        End If
                    End If
                    ' Cells already holding DBNull are left alone, so no edit is started for them.
                    If dgvc.Value IsNot DBNull.Value Then
                        dgv.BeginEdit(False)
                        BeforeChagedValue = dgvc.Value
                        Dim val As String
                        If dgvc.Value Is DBNull.Value Then
                            val = Nothing
                        Else
                            val = dgvc.Value
                        End If
                        ' Integer, real, boolean and datetime columns get DBNull. Other types get
                        ' Nothing.
                        If dgv.FieldsInfo(dgvc.ColumnIndex).DataType = SQLite.Data.Type.INTEGER Or
                            dgv.FieldsInfo(dgvc.ColumnIndex).DataType = SQLite.Data.Type.REAL Or
                            dgv.FieldsInfo(dgvc.ColumnIndex).DataType = SQLite.Data.Type.BOOLEAN Or
                            dgv.FieldsInfo(dgvc.ColumnIndex).DataType = SQLite.Data.Type.DATETIME Then

                            dgvc.Value = DBNull.Value
                        Else
                            dgvc.Value = Nothing
                        End If
                        dgv.EndEdit()
                    End If
                Next
                ' dgv.Refresh redraws every cleared cell at once after the loop.
                delflg = False
                dgv.Refresh()
            End If
            ' Runs after either branch so the save buttons reflect the newly queued deletes or
            ' cleared cells.
            ToolBtn_ALLSaveEnable()
        ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control _
            And e.KeyCode = Keys.S Then
            ' Control.ModifierKeys is read at the moment of the key press, so Ctrl must be held
            ' together with S.
            If dgv.Modified = True Then
                dgv.Save(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the current cell's BLOB to a file the user picks. The row is identified by the same
    ''' value text that the DELETE statements use.
    ''' </summary>
    Private Sub ContextMenu_BLOBOUT_Click(sender As Object, e As EventArgs) Handles ContextMenu_BLOBOUT.Click
        With New SQLiteOperation(ParentTabEX.Password, Foreign)
            Dim dgv As DataGridViewEx = SelectedDGV
            Dim sfd As New SaveFileDialog
            If sfd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' The row text is kept in OldRowsValue before it is passed on.
                OldRowsValue = GetRowsValue(dgv, dgv.Rows(dgv.CurrentCell.RowIndex))
                .SQLiteBlob2File(SQLiteFileName, Trim(Me.dgv.TableName), dgv.Columns(dgv.CurrentCell.ColumnIndex).HeaderText, sfd.FileName, OldRowsValue)
            End If
        End With
    End Sub

    Private Sub ContextMenu_BLOBIN_Click(sender As Object, e As EventArgs) Handles ContextMenu_BLOBIN.Click
        ' The target row is located by the values shown in the grid, so unsaved edits would make
        ' those values differ from the stored row.
        If SelectedDGV.Modified = False Then
            Dim ofd As New OpenFileDialog
            ofd.Filter = "すべてのファイル(*.*)|*.*"
            If ofd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                With New SQLiteOperation(ParentTabEX.Password, Foreign)
                    ' File2SQLiteBlob writes the file contents straight into the database for the
                    ' row and column given.
                    .File2SQLiteBlob(SelectedDGV.SQLiteFileName, Trim(dgv.TableName), SelectedDGV.Columns(SelectedDGV.CurrentCell.ColumnIndex).HeaderText, ofd.FileName, GetRowsValue(SelectedDGV, SelectedDGV.Rows(SelectedDGV.CurrentCell.RowIndex)))
                    ' The grid cell receives only a five-byte array, not the file contents.
                    Dim buf() As Byte = {0, 0, 0, 0, 0}
                    dgv.CurrentCell.Value = buf
                End With
            End If
        Else
            MsgBox("すべての変更を保存してから実行してください。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Copy. It also records the copied lines in CopyString so CheckCopyString can later tell
    ''' whether the clipboard still holds this grid's copy.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Dim dgv As DataGridViewEx = Me.SelectedDGV
        If dgv Is Nothing = False Then
            ' While a cell is being edited, only the selected text is copied. CopyString is
            ' cleared, so CheckCopyString returns False.
            If dgv.EditTextBox IsNot Nothing Then                       'セル編集中の場合
                Clipboard.SetDataObject(dgv.EditTextBox.SelectedText, True)
                CopyString = Nothing
            Else
                If Me.dgv.SelectedRows.Count > 0 Then                   '行がすべて選択されているとき
                    Clipboard.SetDataObject(dgv.GetClipboardContent, True)    'クリップボードにコピー
                    ' Each copied line starts with a tab, so the code removes the tab after every
                    ' line break and drops the first character. "\ta\tb\r\n\tc\td" becomes lines
                    ' "a\tb" and "c\td".
                    Dim sb As String = Replace(Clipboard.GetText, vbCrLf & vbTab, vbCrLf).Substring(1)
                    If String.IsNullOrEmpty(sb) Then Exit Sub
                    Dim copytmp() As String = Split(sb, vbCrLf)
                    ' CopyString is resized to hold every line, and all lines are copied into it.
                    ReDim CopyString(UBound(copytmp))
                    Array.Copy(copytmp, CopyString, UBound(copytmp) + 1)
                ElseIf Me.dgv.CurrentCell Is Nothing = False Then       '値のみで受け渡し
                    ' For the current cell's column, copying is skipped when its type is BLOB.
                    If Me.dgv.FieldsInfo(Me.dgv.CurrentCell.ColumnIndex).DataType <> SQLite.Data.Type.BLOB Then 'BLOBのコピーは禁止
                        Clipboard.SetDataObject(dgv.GetClipboardContent, True)    'クリップボードにコピー
                        Dim sb As String = Clipboard.GetText
                        If String.IsNullOrEmpty(sb) Then Exit Sub
                        Dim copytmp() As String = Split(sb, vbCrLf)
                        ReDim CopyString(UBound(copytmp))
                        Array.Copy(copytmp, CopyString, UBound(copytmp) + 1)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns True only when CopyString exists and the clipboard has the same number of lines with
    ''' identical text in each position.
    ''' </summary>
    Private Function CheckCopyString() As Boolean
        Dim ret As Boolean = True
        If CopyString IsNot Nothing Then
            Dim clipboard_sb As String = Clipboard.GetText
            If String.IsNullOrEmpty(clipboard_sb) Then Return False
            ' Line endings are reduced to LF before splitting, so CRLF and lone CR both count as
            ' line breaks.
            clipboard_sb = clipboard_sb.Replace(vbCrLf, vbLf)
            clipboard_sb = clipboard_sb.Replace(vbCr, vbLf)
            ' Trailing line breaks are trimmed, so "a\r\nb\r\n" splits to two lines, not three.
            clipboard_sb = clipboard_sb.TrimEnd(vbLf)
            Dim copytmp() As String = clipboard_sb.Split(vbLf)
            If copytmp.Length = CopyString.Length Then
                For i As Integer = 0 To copytmp.Length - 1
                    If copytmp(i) <> CopyString(i) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If
        Else
            Return False
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Handles data errors only while the current cell is in edit mode. Other data errors reach
    ''' this handler and are left as they are.
    ''' </summary>
    Private Sub dgv_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv.DataError
        If dgv.CurrentCell IsNot Nothing AndAlso dgv.CurrentCell.IsInEditMode Then
            If e.Exception IsNot Nothing Then
                Dim msg As String = e.Exception.Message
                MsgBox(msg, MsgBoxStyle.Critical)
            End If
            ' Cancel keeps the cell in edit mode so the user can correct the value instead of
            ' losing it.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the filter editor preloaded with the current filter conditions, then rebuilds
    ''' dgv.FilterList from its rows and reapplies the filter.
    ''' </summary>
    Private Sub Menu_FilterEdit_Click(sender As Object, e As EventArgs) Handles Menu_FilterEdit.Click
        With My.Forms.Dialog_FilterEdit
            ' Column 0 of the dialog grid is a combo box whose choices are the bracketed column
            ' headers.
            Dim dgvccb As DataGridViewComboBoxColumn = DirectCast(.DataGridView1.Columns(0), DataGridViewComboBoxColumn)
            For Each dgvc As DataGridViewColumn In Me.dgv.Columns
                ' Columns whose header starts with "WelriTec_", such as WelriTec_Error and
                ' WelriTec_Command, are not offered as filter columns.
                If dgvc.HeaderText.StartsWith("WelriTec_") = False Then
                    dgvccb.Items.Add("[" & dgvc.HeaderText & "]")
                End If

            Next
            With .DataGridView1
                For Each FilterList As DataGridViewEx.FilterParts In dgv.FilterList
                    .Rows.Add()
                    ' The dialog grid keeps an empty input row at the end, so the row just added
                    ' sits at Count - 2.
                    With .Rows(.Rows.Count - 2)
                        .Cells(0).Value = FilterList.Column
                        .Cells(1).Value = FilterList.func
                        ' Shown with the doubled single quotes undone, as OK doubles them again.
                        .Cells(2).Value = Replace(FilterList.Value, "''", "'")
                        .Cells(3).Value = FilterList.ANDOR
                        .Cells(4).Value = FilterList.Group
                    End With
                Next
            End With
            ' Only a Yes result replaces the filter. On any other result the existing FilterList
            ' stays as it was.
            If .ShowDialog() = DialogResult.Yes Then
                Me.dgv.SuspendLayout()
                ' FilerReset runs before the list is rebuilt, and Filter applies the new list
                ' afterwards.
                FilerReset()
                Me.dgv.FilterList = New List(Of DataGridViewEx.FilterParts)
                Dim tmpFilterParts As DataGridViewEx.FilterParts
                ' The dialog's last row is its empty input row and is skipped.
                For Each dgvr As DataGridViewRow In .DataGridView1.Rows
                    If dgvr.Index < .DataGridView1.Rows.Count - 1 Then
                        tmpFilterParts.Column = dgvr.Cells(0).Value
                        tmpFilterParts.func = dgvr.Cells(1).Value
                        ' Single quotes are doubled so a value such as O'Neil becomes O''Neil
                        ' inside the quoted filter expression.
                        tmpFilterParts.Value = Replace(dgvr.Cells(2).Value, "'", "''")
                        tmpFilterParts.Group = dgvr.Cells(4).Value
                        tmpFilterParts.ANDOR = dgvr.Cells(3).Value
                        Me.dgv.FilterList.Add(tmpFilterParts)
                    End If
                Next
                Filter()
                Me.dgv.ResumeLayout()
            End If
            ' Disposing the My.Forms default instance makes the next use create a fresh dialog, so
            ' the combo items added above do not pile up.
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Applies dgv.IndiviFilter as the RowFilter of the bound DataTable's default view.
    ''' </summary>
    Private Sub Filter()
        Dim dt As DataTable = DirectCast(Me.dgv.DataSource, DataTable)
        Dim dv As DataView = dt.DefaultView
        Try
            ' An invalid expression throws here, before the view changes.
            dv.RowFilter = Me.dgv.IndiviFilter
        Catch ex As Exception
            ' The message is compared with the runtime's Japanese text for a Like comparison on an
            ' Int64 column, so that case gets its own explanation.
            If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
            Else
                MsgBox(" 04" & ex.Message, MsgBoxStyle.Critical)
            End If
            ' On failure the most recently added condition is dropped from FilterList. SetFiler
            ' runs in both outcomes.
            Me.dgv.FilterList.RemoveAt(Me.dgv.FilterList.Count - 1)
        End Try
        SetFiler()
    End Sub

    ''' <summary>
    ''' Paste. Text with several lines or tabs is spread over the selected rows and columns, or
    ''' becomes new rows when the paste reaches the last grid row. A single value is written into
    ''' every selected cell.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        If dgv.Focused = False Then
            Exit Sub
        End If
        Dim copytmp() As String
        Dim cellList As New List(Of DataGridViewCell)
        '貼り付け範囲の取得
        Dim clmstartindex As Integer = dgv.CurrentCell.ColumnIndex
        Dim istartindex As Integer
        ' clmendindex ends as the smallest selected column index. It stops early at 0 and is later
        ' passed to HitTestPrimaryKeyValue.
        Dim clmendindex As Integer = dgv.ColumnCount
        For Each c As DataGridViewCell In SelectedDGV.SelectedCells
            If c.ColumnIndex < clmendindex Then clmendindex = c.ColumnIndex
            If clmendindex = 0 Then Exit For
        Next
        istartindex = dgv.CurrentCell.RowIndex
        ' The starting value excludes the PlusColumnCount extra columns. The loop below lowers it
        ' to the smallest selected column.
        Dim clipmaxcolum As Integer = dgv.Columns.Count - PlusColumnCount
        Dim copypastestartcolum As Integer = 0
        Dim copypasteendcolum As Integer = dgv.Rows.Count - 1
        Dim copypasteiterator As Integer = 0
        For Each drc As DataGridViewCell In dgv.SelectedCells
            cellList.Add(drc)
        Next
        Dim newRowFlg As Boolean = False
        If dgv.EditTextBox Is Nothing Then
            ' The clipboard lines replace CopyString, so after a paste CopyString holds what was
            ' pasted.
            CopyString = Split(Clipboard.GetText(), vbCrLf)  'クリップボードから取得.
            ' A trailing line that is empty or only tabs is dropped. "1\t2\r\n3\t4\r\n" gives two
            ' lines.
            If Replace(CopyString(UBound(CopyString)), vbTab, "") = "" Then
                ReDim Preserve CopyString(CopyString.Length - 2)
            End If
            ' Multi-cell paste runs when there is more than one line or the single line contains a
            ' tab.
            If CopyString IsNot Nothing AndAlso CopyString.Length > 0 AndAlso (CopyString.Length > 1 Or InStr(CopyString(0), vbTab, CompareMethod.Binary) <> 0) Then

                ' The grid is disabled while cells are written one by one and is enabled again
                ' after the loop.
                dgv.Enabled = False

                ' The bounds are computed as follows: copypastestartcolum is the largest selected
                ' column, clipmaxcolum the smallest, copypasteiterator the largest selected row
                ' and copypasteendcolum the smallest.
                For Each dgvc As DataGridViewCell In dgv.SelectedCells
                    If copypastestartcolum < dgvc.ColumnIndex Then copypastestartcolum = dgvc.ColumnIndex
                    If clipmaxcolum > dgvc.ColumnIndex Then clipmaxcolum = dgvc.ColumnIndex
                    If copypasteiterator < dgvc.RowIndex Then copypasteiterator = dgvc.RowIndex
                    If copypasteendcolum > dgvc.RowIndex Then copypasteendcolum = dgvc.RowIndex
                Next

                Dim cb As Integer = -1
                For n As Integer = copypasteendcolum To copypasteiterator
                    cb += 1
                    If cb > UBound(CopyString) Then
                        cb = 0
                    End If

                    copytmp = Split(CopyString(cb), vbTab)
                    ' Reaching the grid's last row switches to adding table rows. All remaining
                    ' lines from cb onward become new rows.
                    If n = dgv.RowCount - 1 Then
                        '新規行
                        newRowFlg = True
                        Dim dt As DataTable = DirectCast(dgv.DataSource, DataTable)

                        For i As Integer = cb To CopyString.Length - 1
                            ' popidx starts as the smallest selected column, and each line's
                            ' fields fill successive columns from there.
                            Dim popidx As Integer = 65536
                            For Each cell As DataGridViewCell In cellList
                                If popidx > cell.ColumnIndex Then popidx = cell.ColumnIndex
                            Next
                            copytmp = Split(CopyString(i), vbTab)
                            Dim newrow As DataRow = dt.NewRow
                            Dim TMPHEDERLS As String = "[" & dt.Columns(popidx).Caption & "]"
                            Dim TMPHEDERLS2 As String = "'" & copytmp(0) & "'"
                            Try
                                newrow(popidx) = copytmp(0)
                                ' For an INTEGER primary key column, lngMaxValue is raised to the
                                ' largest pasted value.
                                If dgv.FieldsInfo(popidx).ISPrimaryKey = True AndAlso dgv.FieldsInfo(popidx).DataType = SQLite.Data.Type.INTEGER AndAlso dgv.FieldsInfo(popidx).lngMaxValue < CLng(copytmp(0)) Then
                                    dgv.FieldsInfo(popidx).lngMaxValue = CLng(copytmp(0))
                                End If
                            Catch ex As Exception
                                ' A value that fails to convert does not stop the paste. Its
                                ' message is appended to the row's WelriTec_Error text and the
                                ' row is still added.
                                If newrow("WelriTec_Error") Is DBNull.Value Then
                                    newrow("WelriTec_Error") = "Err:" & ex.Message
                                Else
                                    newrow("WelriTec_Error") &= vbCrLf & "Err:" & ex.Message
                                End If
                            End Try

                            ' Columns are taken in order while p stays below FieldsInfo.Count.
                            ' Columns from dt.Columns.Count - 5 onward and empty fields are
                            ' skipped.
                            For p As Integer = 1 To copytmp.Length - 1
                                popidx += 1
                                If p >= dgv.FieldsInfo.Count Then Exit For

                                If dt.Columns.Count - 5 > popidx Then
                                    If copytmp(p) <> "" Then
                                        Try
                                            newrow(popidx) = copytmp(p)
                                            TMPHEDERLS &= ",[" & dt.Columns(popidx).Caption & "]"
                                            TMPHEDERLS2 &= ",'" & copytmp(p) & "'"
                                            If dgv.FieldsInfo(popidx).ISPrimaryKey = True AndAlso dgv.FieldsInfo(popidx).DataType = SQLite.Data.Type.INTEGER AndAlso dgv.FieldsInfo(popidx).lngMaxValue < CLng(copytmp(p)) Then
                                                dgv.FieldsInfo(popidx).lngMaxValue = CLng(copytmp(p))
                                            End If
                                        Catch ex As Exception
                                            If newrow("WelriTec_Error") Is DBNull.Value Then
                                                newrow("WelriTec_Error") = "Err:" & ex.Message
                                            Else
                                                newrow("WelriTec_Error") &= vbCrLf & "Err:" & ex.Message
                                            End If
                                        End Try
                                    End If
                                End If
                            Next
                            ' A duplicate primary key is also only recorded in WelriTec_Error.
                            ' The row is added anyway.
                            If dgv.HitTestPrimaryKeyValue(copytmp, clmendindex) = True Then
                                If newrow("WelriTec_Error") Is DBNull.Value Then
                                    newrow("WelriTec_Error") = "Err:主キーが重複しています。"
                                Else
                                    newrow("WelriTec_Error") &= vbCrLf & "Err:主キーが重複しています。"
                                End If
                            End If
                            ' WelriTec_Command is set to 4 after the row has joined the table.
                            dt.Rows.Add(newrow)
                            newrow("WelriTec_Command") = 4
                            dgv.Modified = True
                        Next
                        'フォーカスセット
                        dgv.CurrentCell = dgv.Rows(dgv.RowCount - 2).Cells(0)

                        ' Focus moves to the grid's second-to-last row, and EditRowIndex records
                        ' that row.
                        EditRowIndex = dgv.RowCount - 2

                    Else

                        Dim i As Integer = -1
                        ' Fields go only into selected columns. Pasting "a\tb\tc" into one
                        ' selected cell writes just "a".
                        For p As Integer = clipmaxcolum To copypastestartcolum
                            i += 1
                            ' A line with fewer fields than selected columns stops early, leaving
                            ' the remaining cells unchanged.
                            If i > UBound(copytmp) Then Exit For
                            Try
                                If String.IsNullOrEmpty(copytmp(i)) = False Then
                                    dgv.CurrentCell = dgv.Rows(n).Cells(p)
                                    dgv.Rows(n).Cells(p).Selected = True
                                    ' Selecting the cell and wrapping the write in
                                    ' BeginEdit/EndEdit makes each paste pass through the grid's
                                    ' normal edit sequence. BLOB columns are skipped.
                                    If dgv.FieldsInfo(dgv.CurrentCell.ColumnIndex).DataType <> SQLite.Data.Type.BLOB Then
                                        dgv.BeginEdit(False)
                                        dgv.Rows(n).Cells(p).Value = copytmp(i)
                                        dgv.EndEdit()
                                    End If
                                End If
                            Catch ex As Exception
                                ' A failing cell only shows a message, and the paste continues
                                ' with the next cell.
                                MsgBox("05" & ex.Message, MsgBoxStyle.Critical)
                            End Try
                        Next
                    End If
                Next

                dgv.Enabled = True
            Else
                ' The whole clipboard text, line breaks included, is written into every selected
                ' non-BLOB cell.
                Dim clipboard_sb As String = Clipboard.GetText
                Dim dgvcc As DataGridViewSelectedCellCollection = dgv.SelectedCells
                For Each dgvc As DataGridViewCell In dgvcc
                    dgvc.Selected = True

                    If dgv.FieldsInfo(dgvc.ColumnIndex).DataType <> SQLite.Data.Type.BLOB Then
                        dgv.CurrentCell = dgvc
                        ' For a cell in the last grid row, an empty table row is added and the
                        ' grid row at RowCount - 2 is removed before writing. RowAddFlg is then
                        ' set, which blocks the Delete key in dgv_KeyDown.
                        If dgv.RowCount - 1 = dgvc.RowIndex Then
                            Dim dt As DataTable = DirectCast(dgv.DataSource, DataTable)
                            dt.Rows.Add()
                            dgv.Rows.RemoveAt(dgv.RowCount - 2)
                            dgv.BeginEdit(False)
                            RowAddFlg = True
                            dgvc.Value = clipboard_sb
                            dgv.EndEdit()
                        Else
                            dgv.BeginEdit(False)
                            dgvc.Value = clipboard_sb
                            dgv.EndEdit()
                        End If
                    End If
                Next
            End If
            ' AcceptChanges marks every DataRow as Unchanged after the paste.
            DirectCast(dgv.DataSource, DataTable).AcceptChanges()

            ' The current cell returns to where the paste started.
            dgv.CurrentCell = dgv.Rows(istartindex).Cells(clmstartindex)

            dgv.Focus()
            ToolBtn_ALLSaveEnable()
        Else
            Dim clipboard_sb As String = Clipboard.GetText
            ' While a cell is being edited, the clipboard text replaces the selected text in the
            ' edit box.
            dgv.EditTextBox.SelectedText = clipboard_sb
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the table already contains a row whose first primary-key column equals
    ''' value. The check runs only if that key column is at or after copyclmindex.
    ''' </summary>
    Private Function CheckPK(copyclmindex As Integer, value As String) As Boolean
        ' Quotes in value are doubled for the Select expression, so O'Neil is searched as
        ' 'O''Neil'.
        If dgv.PrimaryKey IsNot Nothing AndAlso dgv.PrimaryKey(0) - copyclmindex >= 0 Then
            '1つ以上の重複を探します
            Dim rows() As DataRow = DirectCast(dgv.DataSource, DataTable).Select("[" & dgv.PrimaryName(0) & "] = '" & Replace(value, "'", "''") & "'")
            If rows.Length > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reloads the table from the database with a user-written WHERE clause.
    ''' </summary>
    Private Sub Menu_SQLFilter_Click(sender As Object, e As EventArgs) Handles Menu_SQLFilter.Click
        ' Reloading replaces the data source, which would discard unsaved changes, so the filter
        ' is refused while the grid is modified.
        If SelectedDGV.Modified = True Then
            MsgBox("このテーブルは変更されています。" & vbCrLf & "SQLを使ってフィルターをかける前に保存してください。", MsgBoxStyle.Information)
        Else
            Dim sqdialoge As New Dialog_SQLFilter
            ' Label1 shows the fixed SELECT prefix, and the user types only the condition that
            ' follows WHERE.
            sqdialoge.Label1.Text = "SELECT * FROM [" & Trim(Me.dgv.TableName) & "] WHERE "
            sqdialoge.TextBox1.Text = SelectedDGV.SQLFilter
            If sqdialoge.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                With New SQLiteOperation(ParentTabEX.Password, Foreign)
                    Dim oldSQLFilter As String = SelectedDGV.SQLFilter
                    ' The new filter is stored before the load because OpenTable reads it from
                    ' SelectedDGV.SQLFilter.
                    SelectedDGV.SQLFilter = sqdialoge.TextBox1.Text
                    Try
                        RunFiltering = True
                        ' RunFiltering stays True during the reload. Not IsView is passed as an
                        ' argument, and PlusColumns is applied to the new source.
                        SelectedDGV.DataSource = DirectCast(.OpenTable(SQLiteFileName, Trim(Me.dgv.TableName), Limit, Not (SelectedDGV.IsView), SelectedDGV.SQLFilter), DataSet).Tables(0)
                        PlusColumns(SelectedDGV)
                    Catch ex As Exception
                        ' If the load fails, the previous filter text is restored and the data
                        ' source is left as it was.
                        SelectedDGV.SQLFilter = oldSQLFilter
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                    RunFiltering = False

                End With
            End If
            sqdialoge.Dispose()
        End If
    End Sub


End Class
