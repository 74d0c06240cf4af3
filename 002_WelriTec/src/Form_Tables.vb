''' <summary>
''' Shows the tables and views of each open SQLite database, one tab per database, and keeps
''' Form_Main's own tab control, lists and menus in step with it. RadioButton_Table and
''' RadioButton_View choose whether a tab shows its TableList or its ViewList; SelectedListView
''' holds the one shown, and most handlers act on it without a null check. Handlers build SQL with
''' bracket-quoted names (any "]" doubled), pass it to SQLiteOperation, and treat a returned "True"
''' as success before changing this form's lists and the main window's lists and menus. Undocking
''' does not close the form: it moves it off every screen, sets its opacity to 0 and detaches its
''' Parent, so the form and its tabs stay alive.
''' </summary>
Public Class Form_Tables
    ''' <summary>
    ''' Only its DoubleClick is wired here by Handles; LvEX_KeyDown has no Handles clause, so it
    ''' runs only on list views it is attached to with AddHandler.
    ''' </summary>
    Public WithEvents LvEX As WelriTec.ListViewEX

    ''' <summary>
    ''' Window-menu entry for this form while it has an MdiParent. Load creates it, and Activated
    ''' recreates it when it is Nothing. FormClosing disposes it, and undocking disposes it and sets
    ''' it to Nothing so that the next activation builds a fresh one.
    ''' </summary>
    Public tbl_tm As ToolStripMenuItem

    ''' <summary>
    ''' Holds the selected tab's TableList or ViewList, as RadioButton_Table decides. It is set by
    ''' SelectedIndexChanged, by the table radio handler and again after a rename, and it must be
    ''' set before any menu handler runs.
    ''' </summary>
    Property SelectedListView As WelriTec.ListViewEX

    ''' <summary>
    ''' Catches a double click on the title bar (non-client area, message &amp;HA3) and undocks the
    ''' form through its toolbar button. The message is still passed to the base handler afterwards,
    ''' so the default double-click behaviour also takes place.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        'WM_NCLBUTTONDBLCLK
        Const WM_NCLBUTTONDBLCLK As Integer = &HA3
        'Select Message
        Select Case m.Msg
            Case WM_NCLBUTTONDBLCLK
                Me.ToolBtn_UnDocking.PerformClick()
                MyBase.WndProc(m)
            Case Else
                'Others
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' Switches the shown list to the details view and widens its first column to the list width
    ''' minus 25 pixels. It then writes view type 1 into the first FilesSetting row whose first
    ''' column equals this database's file name; later rows with the same name are left alone.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_Details.Click
        SelectedListView.View = View.Details
        SelectedListView.Columns(0).Width = SelectedListView.Width - 25
        For Each r As DataRow In Form_Main.FilesSetting.Rows

            If r.Item(0) = SelectedListView.TabEX.SQLiteFileName Then
                r.Item(1) = 1
                Exit For
            End If
        Next

        Dim tf As TabPageEX = TabControl1.SelectedTab

        ' The statement is only assigned to the tab's SQL property and is not run here. The file
        ' name and the date, formatted yy/MM/dd, are both placed inside double quotes.
        tf.SQL = "UPDATE FilesSetting SET ViewType = '1',LastUpDate = """ & Format(Now, "yy/MM/dd") & """ WHERE FileName = """ & tf.SQLiteFileName & """;"
    End Sub

    ''' <summary>
    ''' Same as the details handler, but it sets SmallIcon and view type 0 and leaves the column
    ''' width as it is.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_Tiles.Click

        SelectedListView.View = View.SmallIcon
        Dim tf As TabPageEX = TabControl1.SelectedTab

        For Each r As DataRow In Form_Main.FilesSetting.Rows
            If r.Item(0) = SelectedListView.TabEX.SQLiteFileName Then
                r.Item(1) = 0
                Exit For
            End If
        Next

        tf.SQL = "UPDATE FilesSetting SET ViewType = '0',LastUpDate = """ & Format(Now, "yy/MM/dd") & """ WHERE FileName = """ & tf.SQLiteFileName & """;"
    End Sub

    ''' <summary>
    ''' Mirrors the selection into the main window: title, SelectedDB and Form_Main.TabControl1's
    ''' index. This copies an index across, so both tab controls must hold the databases in the same
    ''' order. When no tabs remain, the title reverts to "WelriTec" and SelectedDB is cleared.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.TabPages.Count > 0 Then
            Dim ta As TabPageEX = TabControl1.SelectedTab
            If ta IsNot Nothing Then
                If RadioButton_Table.Checked = True Then
                    SelectedListView = ta.TableList
                Else
                    SelectedListView = ta.ViewList
                End If
                ta.TableList.Visible = RadioButton_Table.Checked
                ta.ViewList.Visible = RadioButton_View.Checked
                Form_Main.Text = "WelriTec - " & SelectedListView.TabEX.SQLiteFileName
                Form_Main.SelectedDB = SelectedListView.TabEX.SQLiteFileName
                Form_Main.TabControl1.SelectedIndex = TabControl1.SelectedIndex

                ' Selects the first item when nothing is selected yet, so that commands which act
                ' on SelectedItems have a target right after the tab changes.
                If SelectedListView.Items.Count > 0 And SelectedListView.SelectedItems.Count = 0 Then
                    SelectedListView.Focus()
                    SelectedListView.Items(0).Selected = True
                End If
            End If
        Else
            Form_Main.Text = "WelriTec"
            Form_Main.SelectedDB = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs each time RadioButton_Table's checked state changes, in either direction, and also sets
    ''' this form's caption from LanguageClass. Unlike SelectedIndexChanged, it does nothing when
    ''' either list of the tab is Nothing.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Table.CheckedChanged
        If TabControl1.TabPages.Count > 0 Then
            Dim ta As TabPageEX = TabControl1.SelectedTab
            If ta IsNot Nothing Then
                If ta.TableList IsNot Nothing AndAlso ta.ViewList IsNot Nothing Then
                    If RadioButton_Table.Checked = True Then
                        SelectedListView = ta.TableList

                        Me.Text = LanguageClass.TableTab
                    Else
                        SelectedListView = ta.ViewList

                        Me.Text = LanguageClass.ViewTab
                    End If
                    ta.TableList.Visible = RadioButton_Table.Checked
                    ta.ViewList.Visible = RadioButton_View.Checked
                End If
            End If
        End If
    End Sub

    Private Sub ToolMenu_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim tf As TabPageEX = TabControl1.SelectedTab

        ' The main window's selected tab is disposed together with this one. This relies on both
        ' tab controls selecting the same database, which SelectedIndexChanged keeps in step.
        ' Under Mono, removing the selected last page while focus is inside it fails before the
        ' selection moves, so the tab control is made the active control first.
        Form_Main.ActiveControl = Form_Main.TabControl1
        Form_Main.TabControl1.SelectedTab.Dispose()
        ' Once the page is closed, the first remaining page is selected; if no page remains, the
        ' whole form closes.
        tf.Close()
        If TabControl1.TabPages.Count > 0 Then
            ' Setting SelectedTab raises SelectedIndexChanged, which copies the new index to the
            ' main window's tab control.
            TabControl1.SelectedTab = TabControl1.TabPages(0)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Passes False; only the new-window context menu passes True.
    ''' </summary>
    Public Sub LvEX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvEX.DoubleClick
        OpenTables(False)
    End Sub

    ''' <summary>
    ''' Brings the main window's title in line with this form's database. While the form is an MDI
    ''' child, it recreates the Window-menu entry if undocking disposed it, then clicks that entry.
    ''' </summary>
    Private Sub Form_Tables_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Form_Main.Text = "WelriTec - " & SelectedListView.TabEX.SQLiteFileName

        If MdiParent IsNot Nothing Then
            If tbl_tm Is Nothing Then
                tbl_tm = New ToolStripMenuItemEX(Me)
                Form_Main.Menu_Window.DropDownItems.Add(tbl_tm)
            End If

            tbl_tm.PerformClick()
        End If

        ' r is 1 only when a list is set and has items, and 0 otherwise.
        Dim r As Integer
        If SelectedListView IsNot Nothing AndAlso SelectedListView.Items.Count > 0 Then
            r = 1
        Else
            r = 0
        End If

        ' As in SelectedIndexChanged, the first item is selected when nothing is selected.
        If r = 1 And SelectedListView.SelectedItems.Count = 0 Then
            SelectedListView.Focus()
            SelectedListView.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Before any SQL runs, the handler refuses the whole deletion if a selected name equals the
    ''' trimmed caption of any tab in the data-grid form that belongs to this database. It shows a
    ''' message and returns without dropping anything.
    ''' </summary>
    Private Sub ToolMenu_DeleteTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_DeleteTable.Click, ConTextMenu_TableDelete.Click
        Dim d As Form_DataGridView = SelectedListView.TabEX.SelectedForm_DataGridView
        If d IsNot Nothing Then
            For Each t As TabPage In d.TabControl1.TabPages
                For Each i As ListViewItem In SelectedListView.SelectedItems
                    If i.Text = Trim(t.Text) Then
                        MsgBox(ChangeMessage(LanguageClass.Openning & vbCrLf & LanguageClass.CloseTableMsg, i.Text), vbInformation)
                        Exit Sub
                    End If
                Next
            Next
        End If
        Dim msg As String = ""
        Dim msg2 As String = ""
        With SelectedListView
            ' One item gets a message naming it, several get the generic plural message, and an
            ' empty selection returns without asking.
            If .SelectedItems.Count = 1 Then
                msg = ChangeMessage(LanguageClass.DeleteMsg, .SelectedItems.Item(0).Text)
            ElseIf .SelectedItems.Count > 1 Then
                msg = LanguageClass.DeleteTablesMsg
            Else
                Exit Sub
            End If

            If MsgBox(msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Cancel Then
                Dim Seleted_name As New List(Of String)
                ' Walks the selected indices from last to first, so that RemoveAt on a higher
                ' index does not move lower indices that are still to be visited. For example,
                ' with indices 2 and 5 selected, item 5 is removed first and index 2 still points
                ' to the right item.
                For i = .SelectedItems.Count - 1 To 0 Step -1
                    If RadioButton_Table.Checked = True Then
                        ' Doubling "]" keeps the name a single bracketed identifier: a]b becomes
                        ' [a]]b].
                        msg2 = "DROP TABLE [" & Replace(.Items.Item(.SelectedIndices(i)).Text, "]", "]]") & "];"
                    Else
                        msg2 = "DROP VIEW [" & Replace(.Items.Item(.SelectedIndices(i)).Text, "]", "]]") & "];"
                    End If

                    ' Each DROP runs as a separate call. A failed drop leaves the drops already
                    ' done in place and only skips removing that one item from the list.
                    Dim ce As New SQLiteOperation(SelectedListView.TabEX.Password, Foreign)

                    Dim results As String = ce.RunQuery(.TabEX.SQLiteFileName, msg2, True)
                    If results = "True" Then
                        ' The name is captured before RemoveAt, because afterwards index i no
                        ' longer refers to that item.
                        Seleted_name.Add(.SelectedItems.Item(i).Text)
                        .Items.RemoveAt(.SelectedIndices(i))

                    End If
                Next

                ' DelFlg is raised while the main window's list and menu are trimmed and is
                ' lowered again at the end.
                Form_Main.DelFlg = True
                Dim LVitem As ListView
                ' In a main-window tab, the table list sits at Controls(0) and the view list at
                ' Controls(1); IsView picks between them.
                If Form_Main.IsView = False Then
                    LVitem = Form_Main.TabControl1.SelectedTab.Controls(0)
                Else
                    LVitem = Form_Main.TabControl1.SelectedTab.Controls(1)
                End If
                ' Removes backwards for the same index reason as above, and stops at the first
                ' name that matches each item.
                For i = LVitem.Items.Count - 1 To 0 Step -1
                    For Each s As String In Seleted_name
                        If LVitem.Items.Item(i).Text = s Then
                            LVitem.Items.RemoveAt(i)
                            Exit For
                        End If
                    Next
                Next

                ' In the Menu_DB submenu whose Tag equals this list's FileName, removes every
                ' entry whose text is among the dropped names.
                For Each MenuD As ToolStripMenuItem In Form_Main.Menu_DB.DropDownItems
                    If MenuD.Tag = SelectedListView.FileName Then
                        For i = MenuD.DropDownItems.Count - 1 To 0 Step -1
                            If Seleted_name.Contains(MenuD.DropDownItems.Item(i).Text) Then
                                MenuD.DropDownItems.RemoveAt(i)
                            End If
                        Next
                    End If
                Next

                Form_Main.DelFlg = False
            End If
        End With
    End Sub


    Private Sub ToolMenu_OpenTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_OpenTable.Click, ConTextMenu_OpenTable.Click
        OpenTables(False)
    End Sub

    ''' <summary>
    ''' Undoes what Load and Activated set up: disposes the Window-menu entry, clears SelectedDB,
    ''' hides Menu_DB and resets the main window's title.
    ''' </summary>
    Private Sub Form_Tables_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MdiParent IsNot Nothing AndAlso tbl_tm IsNot Nothing Then
            tbl_tm.Dispose()
        End If
        Form_Main.SelectedDB = ""
        Form_Main.Menu_DB.Visible = False
        Form_Main.Text = "WelriTec"
    End Sub

    ''' <summary>
    ''' In table mode, an empty name (which is also what InputBox returns on cancel) ends the
    ''' handler. Otherwise Form_Fields collects the field definitions, the table is created, and
    ''' indexes are added for the flagged rows.
    ''' </summary>
    Private Sub ToolMenu_NEWTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_NEWTable.Click, ConTextMenu_NewTable.Click
        If RadioButton_Table.Checked Then   'テーブルを作る
            Dim TableName As String = InputBox("新規テーブル名を入力してください。", "新規テーブルの作成", "")
            If TableName <> "" Then
                Dim ff As New Form_Fields(SelectedListView.TabEX.SQLiteFileName, TableName, SelectedListView.TabEX.Password)
                If ff.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    Dim FieldName As String = ff.FieldNames
                    Dim ce As New SQLiteOperation(SelectedListView.TabEX.Password, Foreign)

                    Dim CreateIndexSQL As String
                    Dim strSQL As String = ce.CreateTable(Form_Main.SelectedDB, TableName, FieldName)
                    Dim idS As String = ""
                    ' The last grid row is left out; with 3 rows only rows 0 and 1 are read. A row
                    ' gets an index when its Cells(7) is True, and the indexed column is the name
                    ' in Cells(0).
                    For row As Integer = 0 To ff.DataGridView1.Rows.Count - 2
                        ' Index names come from the table name and the row number; table T at row
                        ' 1 gives Index_T_1.
                        CreateIndexSQL = "Index_" & TableName & "_" & row
                        If ff.DataGridView1.Rows(row).Cells(7).Value = True Then
                            idS = idS & "CREATE INDEX [" & Replace(CreateIndexSQL, "]", "]]") & "] ON [" & Replace(TableName, "]", "]]") & "](["
                            idS = idS & Replace(CStr(ff.DataGridView1.Rows(row).Cells(0).Value), "]", "]]") & "]);"
                        End If
                    Next
                    If Not idS = "" Then
                        ' All CREATE INDEX statements run together as one batch after CreateTable,
                        ' because an index needs its table to exist first.
                        Dim idR As String = ce.RunQuery(Form_Main.SelectedDB, idS, True)
                    End If

                    ff.Dispose()
                    ' Only on a "True" result is the name added, with image 0, both to this list
                    ' and to the main window's table list at Controls(0).
                    If strSQL = "True" Then

                        Dim item As ListViewItem = SelectedListView.Items.Add(TableName)
                        item.ImageIndex = 0
                        Dim item2 As ListViewItem = CType(Form_Main.TabControl1.SelectedTab.Controls(0), ListView).Items.Add(TableName)
                        item2.ImageIndex = 0
                        MsgBox("テーブル:" & TableName & "を作成しました。", MsgBoxStyle.Information)
                    End If
                End If
            End If
        Else    'ビューを作る

            Dim Password As String = ""
            Dim tf As TabPageEX = TabControl1.SelectedTab
            Password = tf.Password
            ' Views are not created here; that is left to Form_CreateView, which is shown without
            ' waiting for it.
            Form_CreateView.Show()
        End If
    End Sub

    ''' <summary>
    ''' The shortcuts are Ctrl+N for a new table, Ctrl+E for field editing, Ctrl+B to toggle tables
    ''' and views, and Ctrl+D to undock and then focus the main window's table list. In VB "=" binds
    ''' tighter than And, so each test reads as e.Control And (KeyCode = key).
    ''' </summary>
    Private Sub Form_Tables_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = Keys.N Then
            ToolMenu_NEWTable.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.E Then
            ToolMenu_FieldEdit.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.B Then
            If RadioButton_Table.Checked Then
                RadioButton_View.Checked = True
            Else
                RadioButton_Table.Checked = True
            End If
        ElseIf e.Control And e.KeyCode = Keys.D Then
            ToolBtn_UnDocking.PerformClick()
            Form_Main.TabControl1.SelectedTab.Controls(0).Focus()

        End If
    End Sub

    ''' <summary>
    ''' Shows Menu_DB, registers the Window-menu entry when the form is an MDI child, and selects
    ''' the first tab. This assumes at least one tab already exists when the form loads.
    ''' </summary>
    Private Sub Form_Tables_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form_Main.Menu_DB.Visible = True
        If MdiParent IsNot Nothing Then
            tbl_tm = New ToolStripMenuItemEX(Me)
            Form_Main.Menu_Window.DropDownItems.Add(tbl_tm)
        End If

        Me.TabControl1.SelectedTab = Me.TabControl1.TabPages(0)
        ' When Docking is set, the form is hidden the same way undocking hides it. Left is first
        ' pulled to the leftmost screen edge and then moved 1000 further; with screens at X=0 and
        ' X=-1920, Left becomes -1920 and then -2920. Opacity is then set to 0.
        If Docking = True Then
            For Each S As Screen In Screen.AllScreens
                If Me.Left > S.Bounds.X Then Me.Left = S.Bounds.X
            Next
            Me.Left -= 1000
            Me.Opacity = 0
        End If
    End Sub

    Private Sub ToolMenu_TBNameEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_TBNameEdit.Click, ConTextMenu_ReName.Click
        ' Returns at once when nothing is selected, so the old name always comes from the first
        ' selected item.
        If SelectedListView.SelectedItems.Count = 0 Then Exit Sub
        Dim oldName As String
        With SelectedListView
            If .SelectedItems.Count > 0 Then
                oldName = .SelectedItems(0).Text
            ElseIf .Items.Count > 0 Then
                oldName = .Items(0).Text
                .Items.Item(0).Selected = True
            Else
                Exit Sub
            End If
        End With

        Dim sqW As New SQLiteOperation(SelectedListView.TabEX.Password, Foreign)
        Dim NewName As String = InputBox("変更後のテーブル名を入力してください。", "テーブル名の変更", oldName)
        ' An empty result (cancel) or an unchanged name ends the handler without touching the
        ' database.
        If NewName = "" Or NewName = oldName Then Exit Sub
        Dim SQL As String
        Dim strSQL As String
        If RadioButton_Table.Checked = True Then
            SQL = "ALTER TABLE [" & Replace(oldName, "]", "]]") & "] RENAME TO [" & Replace(NewName, "]", "]]") & "]"
        Else
            ' For a view, the stored CREATE statement is fetched and its header, from CREATE VIEW
            ' up to AS, is rewritten to carry the new bracketed name.
            strSQL = sqW.GetTableSQL(Form_Main.SelectedDB, oldName)
            ' The alternatives cover seven spellings of the keywords, and the lazy (.+?) stops at
            ' the first AS after the name. "$" is doubled so that a "$" in the new name is copied
            ' literally and not read as a group reference. For example, "CREATE VIEW v AS SELECT
            ' 1" renamed to w becomes "CREATE VIEW [w] AS SELECT 1".
            SQL = System.Text.RegularExpressions.Regex.Replace(strSQL, "(Create View (.+?) As)|(Create View (.+?) as)|(Create view (.+?) as)|(create view (.+?) as)|(CREATE VIEW (.+?) AS)|(CREATE VIEW (.+?) as)|(create view (.+?) AS)", "CREATE VIEW [" & Replace(Replace(NewName, "]", "]]"), "$", "$$") & "] AS")
            ' If the text is unchanged, no pattern matched, so the rename is reported as failed
            ' and nothing is run.
            If strSQL = SQL Then
                MsgBox("ビュー名の変更に失敗しました。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' The old view is dropped in the same transaction as the rewritten CREATE VIEW below,
            ' so a failed CREATE rolls the drop back and the old view stays.
            Dim DropSQL As String = "DROP VIEW [" & Replace(oldName, "]", "]]") & "];"
            SQL = DropSQL & SQL

        End If

        Try
            ' On "True", the file goes through CheckOpened and then OpenDB, and SelectedListView
            ' is then re-read from the tab selected at that point. On any other result, the
            ' returned text is shown as an error.
            Dim results As String = sqW.RunQuery(SelectedListView.TabEX.SQLiteFileName, SQL, True)
            If (results = "True") Then
                Dim dbfile As String = SelectedListView.TabEX.SQLiteFileName
                CheckOpened(dbfile, True)

                OpenDB(dbfile, SelectedListView.TabEX.Password, True, "")

                Dim message As String = "テーブル"
                If RadioButton_View.Checked Then
                    message = "ビュー"
                End If
                MsgBox(message & "名の変更を完了しました。", MsgBoxStyle.Information)
                Dim ta As TabPageEX = TabControl1.SelectedTab
                If RadioButton_Table.Checked Then
                    SelectedListView = ta.TableList
                Else
                    SelectedListView = ta.ViewList
                End If
            Else
                MsgBox(results, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always works on the tab's TableList, whichever radio button is checked;
    ''' RadioButton2_CheckedChanged disables this command in view mode. Only the first selected
    ''' table is edited.
    ''' </summary>
    Private Sub ToolMenu_FieldEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMenu_FieldEdit.Click, ConTextMenu_FieldEdit.Click
        Dim ce As New SQLiteOperation(SelectedListView.TabEX.Password, Foreign)
        Dim ta As TabPageEX = TabControl1.SelectedTab
        With ta.TableList
            If .SelectedItems.Count > 0 Then
                Dim fe As New Form_FieldEdit(ta.SQLiteFileName, .SelectedItems(0).Text)
                If fe.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    MsgBox("フィールドの編集を完了しました。", MsgBoxStyle.Information)
                End If
                fe.Dispose()
            End If
        End With
    End Sub


    ''' <summary>
    ''' Each radio button takes half the tab control's height. The Double result is rounded when it
    ''' is assigned, so a height of 51 gives 25.5, which rounds to 26.
    ''' </summary>
    Private Sub Form_Tables_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RadioButton_Table.Height = Me.TabControl1.Height / 2
        RadioButton_View.Height = Me.TabControl1.Height / 2
    End Sub

    ''' <summary>
    ''' The copy item's Japanese caption is also a mode flag: ContextMenu_CopyTable compares the
    ''' sender's text with the view-mode caption, so the two strings must be changed together.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_View.CheckedChanged
        If RadioButton_View.Checked Then
            ToolMenu_FieldEdit.Enabled = False
            ConTextMenu_FieldEdit.Enabled = False
            ConTextMenu_CopyTable.Text = "テーブルとしてコピー"
        Else
            ToolMenu_FieldEdit.Enabled = True
            ConTextMenu_FieldEdit.Enabled = True
            ConTextMenu_CopyTable.Text = "テーブルのコピー"
        End If
    End Sub

    ''' <summary>
    ''' In view mode (Tocsv), a table is built from the view's result columns, then rows are copied
    ''' into it. In table mode, the stored CREATE TABLE is reused under a new name.
    ''' </summary>
    Private Sub ContextMenu_CopyTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConTextMenu_CopyTable.Click
        Dim Tocsv As Boolean = False
        If sender.Text = "テーブルとしてコピー" Then Tocsv = True
        If SelectedListView.SelectedItems.Count > 0 Then
            For Each sli As ListViewItem In SelectedListView.SelectedItems
                Dim TName As String
                Dim ExistsFlg As Boolean
                Dim CopyNumber As Integer = 0
                TName = sli.Text
                ExistsFlg = False
                For Each lvi As ListViewItem In SelectedListView.Items
                    If TName = lvi.Text Then
                        ExistsFlg = True
                        Exit For
                    End If
                Next
                ' The source name is always in the list, so the loop runs at least once and tries
                ' suffixes 1, 2, 3 and so on until one is free. For example, t with "tのコピー(1)"
                ' already present becomes "tのコピー(2)".
                Do While ExistsFlg
                    CopyNumber += 1
                    ExistsFlg = False
                    For Each lvi As ListViewItem In SelectedListView.Items
                        If lvi.Text = sli.Text & "のコピー(" & CopyNumber & ")" Then
                            ExistsFlg = True
                        End If
                    Next
                Loop

                If ExistsFlg = False Then
                    TName = sli.Text & "のコピー(" & CopyNumber & ")"
                End If

                Dim ce As New SQLiteOperation(SelectedListView.TabEX.Password, Foreign)
                Dim strFormTableSQL As String = ""
                If Not Tocsv Then
                    strFormTableSQL = ce.GetTableSQL(SelectedListView.TabEX.SQLiteFileName, sli.Text)
                    ' Splices the new name into the stored CREATE statement at the first match of
                    ' the old name after "CREATE TABLE " (13 characters, as SQLite stores it), so a
                    ' name such as AB is not found inside TABLE. The quote on each side of the name
                    ' is dropped when it has one (q). For
                    ' "CREATE TABLE [t](a)" InStr gives 15, Substring(0, 13) keeps "CREATE TABLE ",
                    ' and Substring(16) keeps "(a)"; for "CREATE TABLE t(a)" nothing is dropped.
                    Dim q As Integer = If(InStr("[""`'", strFormTableSQL.Chars(InStr(14, strFormTableSQL, sli.Text, CompareMethod.Binary) - 2)) > 0, 1, 0)
                    ' Outside the spliced name, "[[" and "]]" in the kept prefix and suffix are
                    ' also collapsed to single brackets.
                    strFormTableSQL = Replace(Replace(strFormTableSQL.Substring(0, InStr(14, strFormTableSQL, sli.Text, CompareMethod.Binary) - 1 - q), "[[", "["), "]]", "]") _
                    & "[" & Replace(TName, "]", "]]") & "]" _
                    & Replace(Replace(strFormTableSQL.Substring(InStr(14, strFormTableSQL, sli.Text, CompareMethod.Binary) - 1 + sli.Text.Length + q), "[[", "["), "]]", "]")
                Else
                    'Find Colnames
                    Dim FieldCol As New List(Of SQLite.Field)
                    ' Column types are read from the DataTable returned by SELECT * on the source.
                    ' Byte and the Int16/32/64 types map to INTEGER, Single and Double to REAL,
                    ' Byte() to BLOB, DateTime to DATETIME, and anything else stays TEXT. Every
                    ' column is nullable, has no key and no index, and its Index is its position.
                    For Each c As DataColumn In ce.RunSQL(SelectedListView.TabEX.SQLiteFileName, "SELECT * FROM [" & Replace(sli.Text, "]", "]]") & "]", Nothing).Tables(0).Columns
                        Dim T As SQLite.Data.Type = SQLite.Data.Type.TEXT

                        Select Case c.DataType.ToString
                            Case "System.Byte"
                                T = SQLite.Data.Type.INTEGER
                            Case "System.Int64"
                                T = SQLite.Data.Type.INTEGER
                            Case "System.Int32"
                                T = SQLite.Data.Type.INTEGER
                            Case "System.Int16"
                                T = SQLite.Data.Type.INTEGER
                            Case "System.String"
                                T = SQLite.Data.Type.TEXT
                            Case "System.Single"
                                T = SQLite.Data.Type.REAL
                            Case "System.Double"
                                T = SQLite.Data.Type.REAL
                            Case "System.Byte[]"
                                T = SQLite.Data.Type.BLOB
                            Case "System.Date"
                                T = SQLite.Data.Type.DATETIME
                            Case "System.DateTime"
                                T = SQLite.Data.Type.DATETIME
                        End Select

                        Dim NewField As New SQLite.Field
                        NewField.Name = c.Caption
                        NewField.DataType = T
                        NewField.ISNullable = True
                        NewField.ISPrimaryKey = False
                        NewField.Unique = False
                        NewField.Comment = ""
                        NewField.HasIndex = False
                        NewField.Index = FieldCol.Count

                        FieldCol.Add(NewField)
                    Next

                    Dim FieldSQL As String = ""
                    For Each F As SQLite.Field In FieldCol
                        ' Each field statement is preceded by a line break and followed by a
                        ' comma. The final comma is cut off by the Substring below, before the
                        ' closing ");".
                        FieldSQL &= vbCrLf & F.GetStatement(True, SQLite.Field.DBType.SQLite) & ","
                    Next
                    strFormTableSQL = "CREATE TABLE [" & Replace(TName, "]", "]]") & "](" _
                    & Replace(Replace(FieldSQL.Substring(0, FieldSQL.Length - 1), "[[", "["), "]]", "]") & vbCrLf & ");"
                End If

                strFormTableSQL = strFormTableSQL & ";"

                ' The data is copied in the same batch with INSERT ... SELECT *, so columns are
                ' matched by position.
                strFormTableSQL &= "INSERT INTO [" & Replace(TName, "]", "]]") & "] SELECT * FROM [" & Replace(sli.Text, "]", "]]") & "];"

                ' This call passes False, where the other calls here pass True. On a failure the
                ' handler returns, and the selected items not yet copied are left uncopied.
                Dim r As String = ce.RunQuery(SelectedListView.TabEX.SQLiteFileName, strFormTableSQL, False)
                If r <> "True" Then Exit Sub

                ' The new name is added to this tab's list at Controls(0) and to the main window's
                ' table list, both using the image index of the first item in the main window's
                ' list.
                Dim otherLVI As ListView = CType(Form_Main.TabControl1.SelectedTab.Controls(0), ListView)
                Dim itemLVI As ListViewItem = CType(TabControl1.SelectedTab.Controls(0), ListView).Items.Add(TName, otherLVI.Items(0).ImageIndex)
                otherLVI.Items.Add(TName, otherLVI.Items(0).ImageIndex)
                ' The main window is switched to its table list if it shows views. MultiSelect is
                ' turned off while the new last item is selected, then turned back on.
                If Form_Main.IsView Then Form_Main.ChangeView(Form_Main.ViewType.Table)
                otherLVI.Focus()
                otherLVI.MultiSelect = False
                otherLVI.Items(otherLVI.Items.Count - 1).Selected = True
                otherLVI.MultiSelect = True
            Next
        End If
    End Sub

    Private Sub ContextMenu_NewWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConTextMenu_NewWin.Click
        OpenTables(True)
    End Sub

    ''' <summary>
    ''' Enter opens the selection. Ctrl+F focuses the main tab's search box (Controls(2)) only while
    ''' this form is visible; TryCast yields Nothing when that control is not a SeachBox. Delete
    ''' goes through the main window's delete command.
    ''' </summary>
    Public Sub LvEX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            OpenTables(False)
        ElseIf e.Control Then
            If e.KeyCode = Keys.F Then
                If Me.Opacity > 0 Then
                    Dim s As SeachBox = TryCast(Form_Main.TabControl1.SelectedTab.Controls(2), SeachBox)
                    If s IsNot Nothing Then s.TextBox2.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            Form_Main.ToolMenu_DeleteTable.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Toggles by clicking the menu items, so the FilesSetting update runs as well.
    ''' </summary>
    Private Sub ToolStripSplitButton1_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtn_ChangeView.ButtonClick

        If SelectedListView.View = View.Details Then
            ToolMenu_Tiles.PerformClick()
        Else
            ToolMenu_Details.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The database is opened with the current password and given the one typed in the dialog; an
    ''' empty entry removes protection. On success, the tab's caption turns bold when a password is
    ''' set and regular when it is removed.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtn_Encrypt.Click
        Dim ce, Password As String
        Password = ""
        ce = SelectedListView.TabEX.Password

        Dim ip As New InputPassword(True)

        Dim result As DialogResult = ip.ShowDialog
        Password = ip.TextBox1.Text
        ip.Dispose()

        Dim ct As New SQLiteOperation(ce, Foreign)
        If result <> Windows.Forms.DialogResult.Cancel Then
            If ct.SetPassword(SelectedListView.TabEX.SQLiteFileName, Password) Then
                SelectedListView.TabEX.Password = Password
                If Password = "" Then
                    MsgBox("パスワードの設定を解除しました。", MsgBoxStyle.Information)
                Else
                    MsgBox("パスワードを設定しました。", MsgBoxStyle.Information)
                End If
                SelectedListView.TabEX.Font = New Font(SelectedListView.TabEX.Font, IIf(Password = "", FontStyle.Regular, FontStyle.Bold))
            Else
                MsgBox("パスワードの設定に失敗しました。", MsgBoxStyle.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the same half-height split as Resize once the form is first shown.
    ''' </summary>
    Private Sub Form_Tables_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RadioButton_Table.Height = Me.TabControl1.Height / 2
        RadioButton_View.Height = Me.TabControl1.Height / 2

    End Sub

    ''' <summary>
    ''' Hides the form off-screen at opacity 0, detaches it from its Parent and shows the main
    ''' window's Panel3. It then widens the first column of both lists in every main tab to Panel1's
    ''' width minus 40. Finally it drops the Window-menu entry and sets Docking, which Load checks.
    ''' </summary>
    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBtn_UnDocking.Click
        For Each S As Screen In Screen.AllScreens
            If Me.Left > S.Bounds.X Then Me.Left = S.Bounds.X
        Next
        Me.Left -= 1000
        Me.Opacity = 0
        Me.Parent = Nothing
        Form_Main.Panel3.Visible = True
        Form_Main.AutoShow()
        For Each tf As TabPage In Form_Main.TabControl1.TabPages
            CType(tf.Controls(0), ListView).Columns(0).Width = Form_Main.Panel1.Width - 40
            CType(tf.Controls(1), ListView).Columns(0).Width = Form_Main.Panel1.Width - 40
        Next


        If tbl_tm IsNot Nothing Then
            tbl_tm.Dispose()
            tbl_tm = Nothing
        End If

        Docking = True
    End Sub

    ''' <summary>
    ''' Opens Form_SQLViewer without waiting for it, showing the stored SQL of the first selected
    ''' table or view.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        If SelectedListView.SelectedItems.Count = 0 Then Exit Sub
        Dim tf As TabPageEX = TabControl1.SelectedTab
        Dim ce As New SQLiteOperation(tf.Password, Foreign)
        Dim fsql As New Form_SQLViewer(ce.GetTableSQL(tf.SQLiteFileName, SelectedListView.SelectedItems(0).Text), False)
        fsql.Show()
    End Sub

    ''' <summary>
    ''' Builds one REINDEX per selected item and runs them as one batch; tables a and b]c give
    ''' "REINDEX [a];REINDEX [b]]c];". With nothing selected, the handler asks for a selection
    ''' instead.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click, ToolStripButton_REINDEX.Click
        Dim tf As TabPageEX = TabControl1.SelectedTab
        Dim strTablename As String = ""
        For Each lvi As ListViewItem In SelectedListView.SelectedItems
            strTablename &= "REINDEX [" & Replace(lvi.Text, "]", "]]") & "];"
        Next
        If Not strTablename = "" Then
            Dim ce As New SQLiteOperation(tf.Password, Foreign)
            Dim result As String = ce.RunQuery(tf.SQLiteFileName, strTablename, True)
            If result = "True" Then
                MsgBox("Indexの再作成を完了しました。", MsgBoxStyle.Information)
            Else
                MsgBox(result, MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Indexを再作成するテーブルを選択してください。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the main window's ToolStripButton3.
    ''' </summary>
    Private Sub ToolStripButton1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Form_Main.ToolStripButton3.PerformClick()
    End Sub
End Class
