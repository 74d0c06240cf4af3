' Builds the WHERE clause that identifies one grid row in SQL, and inserts field names into the
' query box of the active grid form. GetRowsValue picks its strategy in order: first the grid's
' PrimaryKey columns, then a ROWID column holding a non-null value, and otherwise every non-BLOB
' column. A row without a key or ROWID is therefore matched on its full content. It reads the
' shared MyDateTimeFormat and PlusColumnCount settings from Module_Common.
Imports WelriTec.SQLite.Data
Imports WelriTec.SQLite

Module Module_DataGridView

    ''' <summary>
    ''' Returns the clause with a leading space so it can be appended after a statement, or "" when
    ''' no condition is built, e.g. when every column is BLOB. Example: keys id=5 and code=A give "
    ''' WHERE [id] = " plus SetQuort("5") plus " AND [code] = " plus SetQuort("A").
    ''' </summary>
    Public Function GetRowsValue(ByVal dgv As DataGridViewEx, ByVal Row As DataGridViewRow) As String
        Dim str As String = ""
        Dim sqlOp As New SQLiteOperation("", Foreign)

        Dim cnt As Integer
        With dgv
            If Not (.PrimaryKey Is Nothing) AndAlso .PrimaryKey.Length > 0 Then
                str = " WHERE [" 'PKのフィールド数分繰り返す
                cnt = 0

                For Each pk As Integer In .PrimaryKey

                    ' Only the first key column gets type-aware formatting, with dates through
                    ' MyDateTimeFormat and Booleans as 1 or 0; later key columns use the cell
                    ' value converted straight to String.
                    If cnt = 0 Then
                        Dim where_value As String = ""

                        'WHERE文を追加，引数のRowから値を取得
                        If Row.Cells(pk).Value IsNot DBNull.Value Then
                            'PK値を取得
                            If .FieldsInfo(pk).DataType = SQLite.Data.Type.DATETIME Then
                                where_value = Format(Row.Cells(pk).Value, MyDateTimeFormat)
                            ElseIf .FieldsInfo(pk).DataType = SQLite.Data.Type.BOOLEAN Then
                                If CType(Row.Cells(pk).Value, Boolean) Then
                                    where_value = 1
                                Else
                                    where_value = 0
                                End If
                            Else
                                where_value = CStr(Row.Cells(pk).Value)
                            End If
                        Else
                            where_value = Nothing
                        End If
                        If Row.Cells(pk).Value IsNot DBNull.Value Then
                            'PK値の有無で条件を変える
                            If .FieldsInfo(pk).DataType = SQLite.Data.Type.BOOLEAN AndAlso CDbl(where_value) = 0 Then
                                str &= .Columns(pk).HeaderText & "] <> 1"
                            Else
                                str &= .Columns(pk).HeaderText & "] = " & SQLiteOperation.SetQuort(where_value)
                            End If
                        Else
                            ' SQL's = never matches NULL, so a null key is written with IS NULL.
                            str &= .Columns(pk).HeaderText & "] IS NULL"
                        End If
                        cnt += 1
                    Else
                        'WHERE文を追加
                        Dim where_value As String = ""
                        'PK2個目の処理
                        If Row.Cells(pk).Value IsNot DBNull.Value Then
                            'PK値の有無で条件を変える
                            str &= " AND [" & .Columns(pk).HeaderText & "] = " & SQLiteOperation.SetQuort(CType(Row.Cells(pk).Value, String))
                        Else
                            str &= " AND [" & .Columns(pk).HeaderText & "] IS NULL"
                        End If
                        cnt += 1
                    End If
                Next
            ElseIf dgv.Columns("ROWID") IsNot Nothing AndAlso Row.Cells("ROWID").Value IsNot DBNull.Value Then
                ' Reached only when there is no primary key; the ROWID value is wrapped in single
                ' quotes directly rather than through SetQuort.
                str = " WHERE ROWID = '" & Row.Cells("ROWID").Value & "'"
            Else
                'PK未定義なのでレコードの重複をさける
                Dim bFirst As Boolean = False
                ' The upper bound is inclusive: with 5 columns and PlusColumnCount 1 the loop
                ' visits indexes 0 to 4, and with PlusColumnCount 2 it visits 0 to 3.
                For i As Integer = 0 To .Columns.Count - PlusColumnCount

                    ' BLOB columns contribute no condition.
                    If (.FieldsInfo(i).DataType <> SQLite.Data.Type.BLOB) Then

                        Dim Convert_Value As String = ""
                        Dim Field_Value As String = ""
                        Dim where_condition As String

                        'WHERE文を追加，引数のRowから値を取得
                        If Row.Cells(i).Value IsNot DBNull.Value Then
                            If .FieldsInfo(i).DataType = SQLite.Data.Type.DATETIME Then
                                Convert_Value = Format(Row.Cells(i).Value, MyDateTimeFormat)
                            Else
                                Convert_Value = CStr(Row.Cells(i).Value)
                            End If
                        Else
                            Convert_Value = Nothing
                        End If
                        If Convert_Value IsNot Nothing AndAlso Convert_Value IsNot DBNull.Value Then
                            Field_Value = SQLiteOperation.SetQuort(Convert_Value)
                        Else
                            Field_Value = "NULL"
                        End If
                        ' Comparing a String with Nothing in VB treats Nothing as "", so an empty
                        ' cell text also skips the Boolean mapping below.
                        If Convert_Value <> Nothing Then
                            If (dgv.FieldsInfo(i).DataType = SQLite.Data.Type.BOOLEAN) Then
                                If Row.Cells(i).Value = "True" Then
                                    Field_Value = "1"
                                Else
                                    Field_Value = "0"
                                End If
                            End If
                        End If
                        where_condition = "[" & .Columns(i).HeaderText & "] "
                        If Field_Value = "NULL" Then where_condition &= "IS " Else where_condition &= "= "
                        where_condition &= Field_Value
                        If .FieldsInfo(i).DataType = SQLite.Data.Type.BOOLEAN AndAlso Field_Value <> "NULL" AndAlso CDbl(Field_Value) = 0 Then
                            where_condition = "[" & .Columns(i).HeaderText & "] <> 1"
                        End If

                        ' bFirst makes the first condition start with WHERE and joins the rest
                        ' with AND.
                        If bFirst = False Then
                            str = " WHERE " & where_condition
                            bFirst = True
                        Else
                            str &= " AND " & where_condition
                        End If
                    End If
                Next
            End If
        End With
        Return str


    End Function

    ''' <summary>
    ''' Handler for field-name buttons. It inserts the sender's Text as [name] in place of the
    ''' current selection in TextBox2, adding a space on either side where the neighbouring text is
    ''' non-empty and lacks one. Example: text "WHERE" with the caret at the end and field id gives
    ''' "WHERE [id]".
    ''' </summary>
    Public Sub FieldButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim dg = Form_Main.SelectedForm_DataGridView

        Dim SelStart As Integer
        SelStart = dg.TextBox2.SelectionStart
        If SelStart < 0 Then
            SelStart = dg.TextBox2.Text.Length
        End If
        Dim TextBoxText1 As String = dg.TextBox2.Text.Substring(0, SelStart)
        Dim TextBoxText2 As String = dg.TextBox2.Text.Substring(dg.TextBox2.SelectionLength + SelStart)

        If Not TextBoxText1.EndsWith(" ") And TextBoxText1 <> "" Then
            TextBoxText1 &= " "
        End If
        If Not TextBoxText2.StartsWith(" ") And TextBoxText2 <> "" Then
            TextBoxText2 = " " & TextBoxText2
        End If
        dg.TextBox2.Text = TextBoxText1 & "[" & sender.Text & "]" & TextBoxText2
        ' Places the caret one past the closing bracket (name length plus 2 for the brackets, plus
        ' 1), which is after the separating space when text follows.
        dg.TextBox2.SelectionStart = TextBoxText1.Length + sender.text.length + 3

    End Sub
End Module
