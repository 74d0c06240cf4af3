' Provides an editor window for typing SQL, running it against a SQLite database file chosen in
' ComboBox2, and keeping a one-line history of what was run. The chosen database drives the shared
' IntelliSense state: selecting a file fills MyTableList, and typing a period after a table name
' fills MyFieldList for the pop-up. Run_SQL either executes without results or opens the returned
' rows in a Form_MyQuery window, using the password stored at the same index as the combo entry.
' Checkbox states are written to RunSQLChecked on closing and read back on loading.
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports MySql.Data

Public Class Form_RunSQL
    ''' <summary>
    ''' Path of the last SQL file opened, offered as the default name when saving.
    ''' </summary>
    Dim OpenSQLFile As String
    ''' <summary>
    ''' Field names of one table, rebuilt on each period keystroke and cleared again at the end of
    ''' TextBox2_KeyUp and on activation.
    ''' </summary>
    Dim MyFieldList As DataTable
    ''' <summary>
    ''' Table names of the database currently selected in ComboBox2; stays Nothing until a selection
    ''' is read without error.
    ''' </summary>
    Dim MyTableList As DataTable
    ''' <summary>
    ''' Passwords looked up by ComboBox2.SelectedIndex, so the code relies on this list staying in
    ''' the same order as the combo items.
    ''' </summary>
    Dim pass As List(Of String)

    ''' <summary>
    ''' IntelliSense lists are shared with other forms, so on activation they are pointed back at
    ''' this form's table list and the field list is dropped, making the pop-up match the database
    ''' chosen here.
    ''' </summary>
    Private Sub Form_RunSQL_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not MyTableList Is Nothing Then
            IntelliSenseTableList = MyTableList
        Else
            IntelliSenseTableList = Nothing
        End If
        MyFieldList = Nothing
        intelliSenseFieldList = Nothing
        If IntelliSenseView IsNot Nothing Then
            IntelliSenseView.RowFilter = Nothing
        End If
        If IntelliSenseDt IsNot Nothing Then
            Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
        End If
    End Sub

    Private Sub Form_RunSQL_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' These five values are read back in Form_RunSQL_Load, which restores entries 1 and 3 only
        ' when CheckBox4 is enabled.
        RunSQLChecked(0) = CheckBox1.Checked
        RunSQLChecked(1) = CheckBox2.Checked
        RunSQLChecked(2) = CheckBox3.Checked
        RunSQLChecked(3) = CheckBox4.Checked
        RunSQLChecked(4) = CheckBox5.Checked
        If Form_IntelliSense.Owner Is Me Then
            Form_IntelliSense.Opacity = 0
            Form_IntelliSense.Owner = Nothing
        End If
    End Sub

    Private Sub Form_RunSQL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F8 runs the SQL only while Button3 is enabled, the same condition as clicking it; Escape
        ' hides the pop-up by making it transparent.
        If Button3.Enabled AndAlso e.KeyCode = Keys.F8 Then
            Button3.PerformClick()
        End If
        If e.KeyCode = Keys.Escape Then
            Form_IntelliSense.Opacity = 0
        End If
    End Sub

    Private Sub Form_RunSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Location.X = 0 AndAlso Location.Y = 0 Then
            Dim current As Screen = Screen.PrimaryScreen
            ' Centres the form on the primary screen when no position was set, e.g. a 1920-wide
            ' screen at left 0 and an 800-wide form gives X = 960 - 400 + 0 = 560.
            Location = New Point(current.Bounds.Width / 2 - Width / 2 + current.Bounds.Left, current.Bounds.Height / 2 - Height / 2 + current.Bounds.Top)
        End If
        pass = New List(Of String)
        Dim tb As TabPageEX
        ' Each tab of Form_Tables supplies one password, added in tab order.
        For Each tp As TabPage In Form_Tables.TabControl1.TabPages
            tb = DirectCast(tp, Global.WelriTec.TabPageEX)
            pass.Add(tb.Password)
        Next

        For Each db As String In Form_Main.OpenDBList
            ComboBox2.Items.Add(db)
        Next
        ' With no SelectedDB the first open database is chosen; otherwise the combo entry equal to
        ' SelectedDB is selected, and if none matches nothing is selected.
        If Form_Main.SelectedDB = "" Then
            If ComboBox2.Items.Count > 0 Then
                ComboBox2.SelectedIndex = 0
            End If
        Else
            For ix As Integer = 0 To ComboBox2.Items.Count - 1
                If ComboBox2.Items(ix) = Form_Main.SelectedDB Then
                    ComboBox2.SelectedIndex = ix
                End If
            Next
        End If
        TextBox2.Font = DfltFnt

        CheckBox1.Checked = RunSQLChecked(0)
        CheckBox3.Checked = RunSQLChecked(2)
        CheckBox5.Checked = RunSQLChecked(4)
        If CheckBox4.Enabled Then
            CheckBox2.Checked = RunSQLChecked(1)
            CheckBox4.Checked = RunSQLChecked(3)
        End If

    End Sub

    Private Sub TextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Click
        If Not (Form_IntelliSense.Owner Is Nothing) Then
            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Ctrl+A selects all; any other key, with the caret past the start, goes to
        ' InsertIntelliSense, whose result decides whether the key is swallowed.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then
            TextBox2.SelectAll()
        ElseIf TextBox2.SelectionStart > 0 Then
            e.SuppressKeyPress = InsertIntelliSense(DirectCast(sender, TextBox), e.KeyCode)
        End If
    End Sub

    Private Sub TextBox2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp
        If UseIntelliSense And TextBox2.SelectionStart > 0 Then
            ' A period typed with IME off or uncontrolled requests the field list of the table
            ' name just before it.
            If (TextBox2.ImeMode = ImeMode.Off Or TextBox2.ImeMode = ImeMode.NoControl) And ((e.KeyCode = Keys.OemPeriod And e.Modifiers = Keys.None) Or e.KeyCode = Keys.Decimal) Then
                Dim pre As String = TextBox2.Text.Substring(0, TextBox2.SelectionStart)
                ' Only the last space-separated token before the caret is used, e.g. "SELECT
                ' t1,t2." gives "t1,t2.", which loses the period to become "t1,t2"; InStrRev
                ' returns 3, so Substring(3) leaves "t2". "[Orders]." becomes "Orders".
                Dim tok As String() = pre.Split(New Char() {" "c})
                If tok.Length > 0 Then
                    Dim tables As String = tok(tok.Length - 1)
                    tables = tables.Substring(0, tables.Length - 1)
                    If tables.StartsWith("[") And tables.EndsWith("]") Then
                        tables = tables.Substring(1, tables.Length - 2)
                    End If
                    If InStr(tables, ",") Then
                        tables = tables.Substring(InStrRev(tables, ","))
                    End If
                    ' Fields are fetched only when the name matches the first column of a row in
                    ' the table list, so unknown names show no pop-up.
                    Dim ok As Boolean = False
                    If Not (MyTableList Is Nothing) Then
                        For Each tbl As DataRow In IntelliSenseTableList.Rows
                            If tbl(0) = tables Then
                                ok = True
                                Exit For
                            End If
                        Next
                    End If
                    If ok Then
                        ' Field names come from the database selected in ComboBox2, opened with
                        ' the password at the same index.
                        Dim sqlite As New SQLiteOperation(pass(ComboBox2.SelectedIndex), Foreign)
                        MyFieldList = New DataTable
                        Dim col As New DataColumn("FieldList")
                        MyFieldList.Columns.Add(col)
                        Dim q As DataRow
                        Dim fl As String
                        For Each fl In sqlite.GetFieldNames(ComboBox2.Text, tables)
                            q = MyFieldList.NewRow
                            q(0) = fl
                            MyFieldList.Rows.Add(q)
                        Next
                        intelliSenseFieldList = MyFieldList
                        ShowFieldIntelliSense(TextBox2, Me)
                    End If
                End If
            Else
                ' The key code is replaced by -999 when Shift+5 is pressed or the character before
                ' the caret is "*" or "%"; otherwise the real key code is passed on.
                Dim ky As Integer = -999
                If e.KeyCode = Keys.D5 AndAlso e.Modifiers = Keys.Shift Then
                    ky = -999
                ElseIf TextBox2.SelectionStart > 0 AndAlso (TextBox2.Text.Substring(TextBox2.SelectionStart - 1, 1) = "*" Or TextBox2.Text.Substring(TextBox2.SelectionStart - 1, 1) = "%") Then
                    ky = -999
                Else
                    ky = e.KeyCode
                End If

                ' Up and Down produce no call here; F1 shows the table list instead of the general
                ' pop-up.
                If e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Down Then
                    If e.KeyCode = Keys.F1 Then
                        ShowTableIntelliSense(TextBox2, Me)
                    Else
                        ShowIntelliSense(DirectCast(sender, TextBox), ky, Me)
                    End If

                End If
            End If
            MyFieldList = Nothing
            intelliSenseFieldList = Nothing
        Else
            Form_IntelliSense.RemoveOwnedForm(Form_IntelliSense)
        End If
    End Sub

    Private Sub TextBox2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        If Not Form_IntelliSense.Owner Is Nothing Then
            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Replace acts on the whole text, so when it ends with ";;" every ";;" anywhere in it
        ' becomes ";".
        If TextBox2.Text.EndsWith(";;") Then
            TextBox2.Text = Replace(TextBox2.Text, ";;", ";")
        End If
        ' Running needs both SQL text and a chosen database; clearing is allowed as soon as there
        ' is any text.
        If TextBox2.Text <> "" And ComboBox2.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
        If TextBox2.Text <> "" Then
            ToolStripButton1.Enabled = True
        Else
            ToolStripButton1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox2.AppendText(ComboBox1.Text)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Trailing line breaks are removed before a single ";" is added, e.g. "SELECT 1" followed
        ' by two CRLFs becomes "SELECT 1;".
        Do While TextBox2.Text.EndsWith(vbCrLf)
            TextBox2.Text = TextBox2.Text.Substring(0, TextBox2.Text.Length - 2)
        Loop
        If TextBox2.Text.EndsWith(";") = False Then TextBox2.Text = TextBox2.Text + ";"
        ' The form is disabled while the SQL runs so it cannot be started twice; it is re-enabled
        ' before the optional close.
        Me.Enabled = False
        Dim blFlg As Boolean = Run_SQL(TextBox2.Text)
        ' With CheckBox2 checked, a successful run reloads whichever tab is selected in
        ' Form_Tables.
        If CheckBox2.Checked And blFlg Then
            Dim TP As TabPageEX = DirectCast(Form_Tables.TabControl1.SelectedTab, Global.WelriTec.TabPageEX)
            TP.ReLoad()
        End If
        Me.Enabled = True
        If CheckBox5.Checked And blFlg Then
            Me.Close()
        End If
        ' History stores the SQL on one line, other line breaks than those after ";" becoming
        ' spaces. Restoring it puts a line break back after each ";".
        If TextBox2.Text <> "" Then
            ' E.g. "DELETE FROM t;" CRLF "SELECT *" CRLF "FROM t;" is stored as "DELETE FROM
            ' t;SELECT * FROM t;".
            ListBox1.Items.Add(Replace(Replace(TextBox2.Text, ";" & vbCrLf, ";"), vbCrLf, " "))
        End If
    End Sub

    ''' <summary>
    ''' Returns True on success. With CheckBox4 clear the SQL runs through RunQuery, whose result
    ''' string must equal "True"; with it checked RunSQL returns a DataSet, and a first table opens
    ''' a result window, an empty DataSet counts as success, and Nothing or an exception counts as
    ''' failure.
    ''' </summary>
    Private Function Run_SQL(ByVal sqlstring As String) As Boolean
        Dim sqlite As New SQLiteOperation(pass(ComboBox2.SelectedIndex), Foreign)
        Dim sql As String = sqlstring
        Run_SQL = True
        If CheckBox4.Checked = False Then
            If sqlite.RunQuery(ComboBox2.Text, sql, False) = "True" Then
                MsgBox("正常終了しました。", MsgBoxStyle.Information, "SQL実行")
                Run_SQL = True
            Else
                Run_SQL = False
            End If
        Else
            Dim myDs As DataSet
            Try
                myDs = sqlite.RunSQL(ComboBox2.Text, sql, Nothing)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                sqlite = Nothing
                Return False
            End Try
            If myDs IsNot Nothing AndAlso myDs.Tables.Count > 0 Then
                Dim bool As Boolean = False

                Try
                    Dim i As Integer = 0
                    ' Marks whether the first result table has any Byte[] column.
                    For i = 0 To myDs.Tables(0).Columns.Count - 1
                        If myDs.Tables(0).Columns(i).DataType.ToString = "System.Byte[]" Then
                            bool = True
                        End If
                    Next
                    ' The result window gets the database name and password, shows the SQL with
                    ' the caret at the start, and starts its own history with the SQL on one line.
                    Dim myForm As New Form_MyQuery(ComboBox2.Text, pass(ComboBox2.SelectedIndex))
                    myForm.Text = ComboBox2.Text
                    myForm.TextBox1.Text = sql
                    myForm.TextBox1.SelectionStart = 0
                    myForm.ListBox1.Items.Add(Replace(sql, vbCrLf, " "))
                    If bool Then
                        ' In a cloned schema each Byte[] column is removed and re-added under the
                        ' same name as a System.Byte column, then moved back to its old position
                        ' with SetOrdinal.
                        Dim dt As DataTable = myDs.Tables(0).Clone
                        For i = 0 To dt.Columns.Count - 1
                            If dt.Columns(i).DataType.ToString = "System.Byte[]" Then
                                Dim colName As String = dt.Columns(i).ColumnName
                                dt.Columns.RemoveAt(i)
                                Dim column As DataColumn = dt.Columns.Add(colName, System.Type.GetType("System.Byte"))
                                column.SetOrdinal(i)
                            End If
                        Next
                        myForm.BindingSource1.DataSource = dt
                    End If
                    myForm.BindingSource1.DataSource = myDs.Tables(0)
                    myForm.MdiParent = Form_Main
                    myForm.Show()
                Catch ex As Exception
                    ' Any error while building the result window is not shown; it only makes the
                    ' run report failure.
                    Run_SQL = False
                End Try
            ElseIf Not myDs Is Nothing Then
                MsgBox("正常終了しました。", MsgBoxStyle.Information, "SQL実行")
                Run_SQL = True
            Else
                Run_SQL = False
            End If
        End If
    End Function

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' CheckBox1 controls word wrap in the SQL editor.
        If CheckBox1.Checked Then
            TextBox2.WordWrap = True
        Else
            TextBox2.WordWrap = False
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim OpenSQLiteDB = New System.Windows.Forms.OpenFileDialog
        ' When OtherExp is set it is offered as an extra first filter ahead of OpenSQLiteExp.
        If OtherExp <> "" Then
            OpenSQLiteDB.Filter = "SQLiteデータベース(" & OtherExp & ")|" & OtherExp & "|" & OpenSQLiteExp
        Else
            OpenSQLiteDB.Filter = OpenSQLiteExp
        End If

        Dim files As String
        Dim chk As Boolean = False

        If OpenSQLiteDB.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' A file not yet listed is added together with an empty password, keeping pass aligned
            ' with the combo items; a listed file is simply selected again.
            For Each files In ComboBox2.Items
                If files = OpenSQLiteDB.FileName Then chk = True
            Next
            If chk = False Then
                pass.Add("")
                ComboBox2.Items.Add(OpenSQLiteDB.FileName)
            End If
            ComboBox2.Text = OpenSQLiteDB.FileName

            ' Button3 state is refreshed here because picking a database does not change TextBox2
            ' and so does not raise TextChanged.
            If TextBox2.Text <> "" Then
                Button3.Enabled = True
            Else
                Button3.Enabled = False
            End If

        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' While CheckBox3 is checked the form is owned by Form_Main, so it stays above it and
        ' minimises with it.
        If CheckBox3.Checked Then
            Form_Main.AddOwnedForm(Me)
        Else
            If Not Me.Owner Is Nothing Then
                Me.Owner.RemoveOwnedForm(Me)
            End If
        End If
    End Sub

    Private Sub 開くOToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開くOToolStripButton.Click
        Dim OpenText = New System.Windows.Forms.OpenFileDialog
        OpenText.Filter = OpenSQLExp
        If OpenText.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            OpenSQLFile = OpenText.FileName
            ' The file's encoding comes from FileEncoding; when that returns Nothing, code page
            ' 932 is used.
            Dim enc As System.Text.Encoding = FileEncoding(OpenText.FileName)
            If enc Is Nothing Then
                enc = System.Text.Encoding.GetEncoding(932)
            End If
            Dim reader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(OpenText.FileName, enc)
            Dim str As String = reader.ReadToEnd
            reader.Close()
            TextBox2.Text = str
        End If
    End Sub

    Private Sub 上書き保存SToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上書き保存SToolStripButton.Click
        Dim SaveText = New System.Windows.Forms.SaveFileDialog
        SaveText.Filter = SaveSQLExp
        ' The save dialog starts at the last opened file, and the text is always written with code
        ' page 932, overwriting any existing file.
        If OpenSQLFile <> "" Then SaveText.FileName = OpenSQLFile
        If SaveText.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Dim writer As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveText.FileName, False, System.Text.Encoding.GetEncoding(932))
            writer.Write(TextBox2.Text)
            writer.Close()
            MsgBox(SaveText.FileName & "に保存しました。", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick, ToolStripMenuItem11.Click
        ' Index 0 holds the header item, so restoring needs at least one real entry and a
        ' selection past the header.
        If ListBox1.Items.Count > 1 Then
            If ListBox1.SelectedIndex > 0 Then
                TextBox2.Text = Replace(ListBox1.SelectedItem, ";", ";" & vbCrLf)
            End If
        End If
    End Sub


    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ' Clearing the history puts the header item back at index 0, which the other history
        ' handlers skip.
        ListBox1.Items.Clear()
        ListBox1.Items.Add("入力履歴")
    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        ' Runs a history entry directly without loading it into the editor; the result is not
        ' used.
        If ListBox1.SelectedIndex > 0 Then
            Run_SQL(ListBox1.SelectedItem.ToString)
        End If
    End Sub

    Private Sub Form_RunSQL_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        ' While the pop-up is visible it is shown again with key 0 so it follows the moved form.
        If Form_IntelliSense.Opacity = 1 Then
            ShowIntelliSense(TextBox2, 0, Me)
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Rebuilds the table list only for a file that exists on disk, using the password at the
        ' selected index.
        If ComboBox2.Text <> "" Then
            If IO.File.Exists(ComboBox2.Text) Then
                Dim sqlite As SQLiteOperation
                Try
                    ' IntelliSenseTableList is updated only when the whole table list was read;
                    ' any exception ends the handler silently.
                    sqlite = New SQLiteOperation(pass(ComboBox2.SelectedIndex), Foreign)
                    MyTableList = New DataTable("TableList")
                    Dim col As New DataColumn("TableList")
                    MyTableList.Columns.Add(col)
                    Dim q As DataRow
                    Dim tp As String
                    For Each tp In sqlite.GetTables(ComboBox2.Text, False, pass(ComboBox2.SelectedIndex))
                        q = MyTableList.NewRow()
                        q(0) = tp
                        MyTableList.Rows.Add(q)
                    Next
                    IntelliSenseTableList = MyTableList
                Catch ex As Exception

                End Try

            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Clearing the text raises TextChanged, which disables Button3 and ToolStripButton1.
        TextBox2.Text = ""
    End Sub

End Class
