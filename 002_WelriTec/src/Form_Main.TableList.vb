Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every tick to keep the toolbar in step with the current state. Search needs a
    ''' selected grid form, and vacuum needs an open database. When the table panel floats (Dock
    ''' None), it also slides the panel out of view once the cursor has moved away from it.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick

        If Me.SelectedForm_DataGridView IsNot Nothing Then
            Me.btn_Search.Enabled = True
        Else
            Me.btn_Search.Enabled = False
        End If

        ' With no database open, save and ToolStripMenuItem19 are switched off together with
        ' vacuum. With a database open, only vacuum is switched on here.
        If Me.SelectedDB IsNot Nothing And Me.SelectedDB <> "" Then
            Me.btn_Vacuum.Enabled = True
        Else
            Me.btn_Vacuum.Enabled = False
            Me.btn_Save.Enabled = False
            Me.ToolStripMenuItem19.Enabled = False
            Me.ToolStripMenuItem19.Enabled = False
        End If

        ' The panel hides once the cursor is more than 10 px right of Panel1 plus Panel3. For
        ' example, Panel1 200 px and Panel3 20 px hide it past X = 230, moving Left to -400, twice
        ' the width off screen.
        If Me.Panel1.Dock = DockStyle.None Then
            If Me.PointToClient(Cursor.Position).X > Me.Panel1.Width + Me.Panel3.Width + 10 Then
                Me.Panel1.Left = -1 * Me.Panel1.Width * 2
                Dim tp As TabPage
                For Each tp In Me.TabControl1.TabPages
                    ' Each tab page keeps two list views at control indexes 0 and 1. Both first
                    ' columns are sized to the panel width less 40 px, so 200 px gives 160 px.
                    DirectCast(tp.Controls.Item(0), ListView).Columns.Item(0).Width = Me.Panel1.Width - 40
                    DirectCast(tp.Controls.Item(1), ListView).Columns.Item(0).Width = Me.Panel1.Width - 40
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes the start form, then hands a mailto URI to the shell. If no mail client can be
    ''' started, the exception becomes an information message.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles Menu_FeedBack.Click
        If Form_Start.IsShown Then Form_Start.Close()

        Try
            System.Diagnostics.Process.Start("mailto:feedback@author.example")
        Catch ex As Exception
            MsgBox("デフォルトのメールクライアントを起動できませんでした。", MsgBoxStyle.Information)
        End Try
    End Sub

    '最新版の確認
    '最新版があればダウンロードする
    Private Sub ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles Menu_CheckEdition.Click
        If Form_Start.IsShown Then Form_Start.Close()

        ' No check is made without a network. With one, CheckNew fills VerInfo by reference with
        ' the published version when it returns True.
        If My.Computer.Network.IsAvailable Then
            Dim VerInfo As String = ""
            If CheckNew("welritec2", VerInfo) Then
                If MsgBox("最新版 version:" & VerInfo & " が公開されています。" & vbCrLf & "最新版をダウンロードしますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "最新版の確認") = MsgBoxResult.Yes Then
                    Dim FD As New FolderBrowserDialog
                    FD.ShowNewFolderButton = True
                    FD.Description = "保存先のフォルダーを指定してください。"
                    ' Cancelling the folder dialog drops the download, even after the user agreed
                    ' to it.
                    If FD.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    ' The saved file keeps the last path segment of NewApplicationURL, so a URL
                    ' ending in "/app.zip" with folder D:\Work gives D:\Work\app.zip.
                    Dim DLFileName As String = FD.SelectedPath & "\" & System.IO.Path.GetFileName(NewApplicationURL)
                    DownLoadFile(NewApplicationURL, DLFileName)
                End If
            Else
                MsgBox("お使いのWelriTecは最新です。", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("現在はネットワーク利用が不可能です。", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub Tool_OffsetUP_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtn_OffsetUP.Click
        Try
            ' Forward paging needs a selected grid, a positive step and more than one row.
            ' Non-numeric step text makes CInt throw, and the Catch shows it as a message.
            If Me.SelectedForm_DataGridView Is Nothing OrElse Me.SelectedForm_DataGridView.SelectedDGV Is Nothing OrElse CInt(Me.Tool_OffsetValue.Text) <= 0 OrElse Me.SelectedForm_DataGridView.SelectedDGV.Rows.Count <= 1 Then Exit Sub
            Dim SQLite_Op As New SQLiteOperation(Me.SelectedForm_DataGridView.ParentTabEX.Password, Foreign)
            ' Unsaved edits are saved first, because the new DataSource below replaces the rows
            ' now in the grid.
            If Me.SelectedForm_DataGridView.dgv.Modified Then
                Me.SelectedForm_DataGridView.dgv.Save(False)
            End If
            ' LimitOffset grows by the step and goes into the limit clause. With Limit 100, offset
            ' 0 and step 100, OpenTable gets "100 OFFSET 100".
            LimitOffset += CInt(Me.Tool_OffsetValue.Text)
            ' The page is reopened from the same file and table. Not IsView is passed as the table
            ' flag, the grid's SQLFilter is kept, and only the first DataTable is bound.
            Me.SelectedForm_DataGridView.SelectedDGV.DataSource = SQLite_Op.OpenTable(Me.SelectedForm_DataGridView.SQLiteFileName, Me.SelectedForm_DataGridView.Text, Limit & " OFFSET " & LimitOffset, Not Me.SelectedForm_DataGridView.SelectedDGV.IsView, Me.SelectedForm_DataGridView.SelectedDGV.SQLFilter).Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Tool_OffsetDown_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtn_OffsetDown.Click
        Try
            ' Backward paging stops once LimitOffset is zero or less. The rest mirrors forward
            ' paging with the step subtracted, so offset 200 with step 100 reloads "100 OFFSET
            ' 100".
            If Me.SelectedForm_DataGridView Is Nothing OrElse Me.SelectedForm_DataGridView.SelectedDGV Is Nothing OrElse CInt(Me.Tool_OffsetValue.Text) <= 0 OrElse LimitOffset <= 0 Then Exit Sub
            Dim SQLite_Op As New SQLiteOperation(Me.SelectedForm_DataGridView.ParentTabEX.Password, Foreign)
            If Me.SelectedForm_DataGridView.dgv.Modified Then
                Me.SelectedForm_DataGridView.dgv.Save(False)
            End If
            LimitOffset -= CInt(Me.Tool_OffsetValue.Text)
            Me.SelectedForm_DataGridView.SelectedDGV.DataSource = SQLite_Op.OpenTable(Me.SelectedForm_DataGridView.SQLiteFileName, Me.SelectedForm_DataGridView.Text, Limit & " OFFSET " & LimitOffset, Not Me.SelectedForm_DataGridView.SelectedDGV.IsView, Me.SelectedForm_DataGridView.SelectedDGV.SQLFilter).Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' The captions take the step text exactly as typed. It is not checked to be a number here.
    ''' </summary>
    Private Sub Tool_OffsetValue_TextChanged(sender As System.Object, e As System.EventArgs) Handles Tool_OffsetValue.TextChanged
        Me.ToolBtn_OffsetDown.Text = "前の" & Me.Tool_OffsetValue.Text & "件"
        Me.ToolBtn_OffsetUP.Text = "次の" & Me.Tool_OffsetValue.Text & "件"
    End Sub
    Private Sub ToolStripMenuItem7_Click(sender As System.Object, e As System.EventArgs) Handles Menu_History.Click
        If Form_Start.IsShown Then Form_Start.Close()

        ' A local release.html next to the executable is opened first. The web page is used only
        ' when that file is missing and a network is available.
        Dim f As String = Application.StartupPath & "\release.html"
        If System.IO.File.Exists(f) Then
            System.Diagnostics.Process.Start(f)
        Else
            If My.Computer.Network.IsAvailable Then
                System.Diagnostics.Process.Start("https://www.author-homepage.example/release.html")
            Else
                MsgBox("更新履歴が見つかりませんでした。", MsgBoxStyle.Critical)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The recent-files submenu is rebuilt on every opening from SaikinFiles. Each entry gets an
    ''' empty Tag and routes clicks to Tm_Click. An exception during the loop is swallowed and keeps
    ''' the entries already added.
    ''' </summary>
    Private Sub Menu_UsedRecently_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles Menu_UsedRecently.DropDownOpening
        Dim tm As ToolStripMenuItem
        Me.Menu_UsedRecently.DropDownItems.Clear()
        Try
            For Each Mr As String In SaikinFiles
                tm = Me.Menu_UsedRecently.DropDownItems.Add(Mr)
                tm.Tag = ""
                AddHandler tm.Click, AddressOf Tm_Click
            Next
        Catch ex As Exception
        End Try

        ' While RunSaikin is set, a disabled entry says the list is still being gathered and will
        ' show after the menu is reopened.
        If RunSaikin Then
            Dim tm2 As ToolStripMenuItem
            tm2 = Me.Menu_UsedRecently.DropDownItems.Add("取得中です。表示を更新するには一度メニューを閉じてください。")
            tm2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Entries from index 4 onward are treated as ToolStripMenuItemEX window entries. All of them
    ''' are unchecked before the click is handled.
    ''' </summary>
    Private Sub Menu_Window_DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Menu_Window.DropDownItemClicked
        Dim tm As ToolStripMenuItemEX
        Dim i As Integer = 4
        For i = 4 To Me.Menu_Window.DropDownItems.Count - 1
            tm = Me.Menu_Window.DropDownItems(i)
            tm.Checked = False
        Next

        ' Clicked items whose name contains "Menu_" are the fixed window commands. They clear the
        ' checks but activate no window.
        If InStr(e.ClickedItem.Name, "Menu_") <> 0 Then Exit Sub

        tm = e.ClickedItem
        If tm Is Nothing Then Exit Sub

        ' Otherwise the item's own window comes to the front, and its entry becomes the only
        ' checked one.
        tm.ParentWindow.Activate()
        tm.Checked = True
    End Sub
    Private Sub Menu_Window_DropDownOpening(sender As Object, e As System.EventArgs) Handles Menu_Window.DropDownOpening
        Dim tm As ToolStripMenuItemEX
        ' The first three entries are enabled only while MDI children exist.
        If MdiChildren.Count = 0 Then
            Dim i As Integer
            For i = 0 To 2
                Me.Menu_Window.DropDownItems(i).Enabled = False
            Next
        Else
            Dim i As Integer
            For i = 0 To 2
                Me.Menu_Window.DropDownItems(i).Enabled = True
            Next
            For i = 4 To Me.Menu_Window.DropDownItems.Count - 1
                ' Window entries get their caption refreshed from WindowName each time the menu
                ' opens, so titles changed since the last opening show up.
                If InStr(Me.Menu_Window.DropDownItems(i).Name, "ToolStipMenuItem") = 0 Then
                    tm = Me.Menu_Window.DropDownItems(i)
                    tm.Text = tm.WindowName
                End If
            Next
        End If
    End Sub
    Private Sub ToolStripMenuItem8_Click(sender As System.Object, e As System.EventArgs) Handles Menu_GoHP.Click
        If Form_Start.IsShown Then Form_Start.Close()
        System.Diagnostics.Process.Start("https://www.author-homepage.example/")
    End Sub

    ''' <summary>
    ''' Needs an open database and a Yes, because reloading discards unsaved edits. The table list
    ''' reloads first, then every tab page of every open grid form, the same order the F5 key and
    ''' SQL drop use.
    ''' </summary>
    Private Sub Menu_ReLoad_Click(sender As System.Object, e As System.EventArgs) Handles Menu_ReLoad.Click
        If Me.SelectedDB = Nothing Then Exit Sub
        If MsgBox("再読み込みしますか？" & vbCrLf & "再読み込みをすると未保存の変更は破棄されます。", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Form_Tables.SelectedListView.TabEX.ReLoad()
        Dim dgv As Form_DataGridView
        Dim i As Integer
        For Each dgv In Form_Tables.SelectedListView.TabEX.OpenForm_DataGridViews
            For i = 0 To dgv.TabControl1.TabPages.Count - 1
                dgv.ReLoad(i)
            Next
        Next
    End Sub
    ''' <summary>
    ''' When VerUpFlg is False, the handler returns before disabling the timer, so it fires again on
    ''' the next interval. Otherwise it runs through once and switches itself off at the end.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        If VerUpFlg = False Then Exit Sub
        Dim VerInfo As String = ""
        Dim UpFlg As Boolean
        ' A published updater is downloaded over any existing copy in the startup folder, with a
        ' 60-second timeout. Download failures are ignored.
        UpFlg = CheckNew("update", VerInfo)
        If UpFlg Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.UpdaterFolder & "PupAutomaticUpdate/PupAutomaticUpdate.exe", Application.StartupPath & "\PupAutomaticUpdate.exe", "", "", False, 60000, True)
            Catch ex As Exception
            End Try
        End If

        Dim VerInfo2 As String = ""
        ' A newer application edition is announced only through the toolbar button, without a
        ' dialog.
        If CheckNew("welritec2", VerInfo2) Then
            Me.ToolBtn_GetEdition.Text = "最新版 version:" & VerInfo2 & " が公開されています。"
            Me.ToolBtn_GetEdition.ToolTipText = "クリックして最新版をダウンロード!"
            Me.ToolBtn_GetEdition.Visible = True
        End If

        ' The updater is launched whenever its executable exists, whether it was downloaded just
        ' now or is left from an earlier run.
        If System.IO.File.Exists(Application.StartupPath & "\PupAutomaticUpdate.exe") Then
            ' Monoは「\」入りのパスで起動したexeの.config（バインドリダイレクト）を読まないため、区切りは環境のものにする
            System.Diagnostics.Process.Start(System.IO.Path.Combine(Application.StartupPath, "PupAutomaticUpdate.exe"))
        End If

        Timer2.Enabled = False

    End Sub
    ''' <summary>
    ''' The folder dialog starts on the desktop. The button is hidden once DownLoadFile returns, so
    ''' the notice is offered only once per run.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtn_GetEdition.Click
        Dim FD As New FolderBrowserDialog
        FD.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If FD.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        DownLoadFile(NewApplicationURL, FD.SelectedPath & "\" & System.IO.Path.GetFileName(NewApplicationURL))
        Me.ToolBtn_GetEdition.Visible = False

    End Sub
    ''' <summary>
    ''' Opens the SQL panel of the selected grid form: it shows the panel and list, enables both
    ''' splitters, focuses TextBox2 with DfltFnt, and selects the first page of TabControl2.
    ''' </summary>
    Private Sub Menu_ShowSQLWindow_Click(sender As System.Object, e As System.EventArgs) Handles Menu_ShowSQLWindow.Click, ToolStripMenuItem16.Click
        Dim dg As Form_DataGridView = Me.SelectedForm_DataGridView
        If dg Is Nothing Then Exit Sub

        Me.SelectedForm_DataGridView.Panel2.Visible = True
        Me.SelectedForm_DataGridView.Splitter1.Enabled = True
        Me.SelectedForm_DataGridView.ListBox1.Visible = True
        Me.SelectedForm_DataGridView.Splitter2.Enabled = True
        Me.SelectedForm_DataGridView.TextBox2.Focus()
        Me.SelectedForm_DataGridView.TextBox2.Font = DfltFnt
        dg.TabControl2.SelectedIndex = 0
    End Sub
    Private Sub ToolStripMenuItem16_Click(sender As System.Object, e As System.EventArgs) Handles Menu_CheckRepetition.Click
        If Form_Start.IsShown Then Form_Start.Close()
        ' The duplicate check window opens only after Form_Tables has a selected list view, which
        ' happens once a database is open.
        If Form_Tables IsNot Nothing AndAlso Form_Tables.SelectedListView IsNot Nothing Then
            Form_CheckW.Show()
        Else
            MsgBox("チェック対象のデータベースを開いてから実行してください。", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub Splitter1_DoubleClick(sender As Object, e As System.EventArgs) Handles Splitter1.DoubleClick
        ' Double-clicking the splitter runs ToolStripButton2 only when the first list view of the
        ' current tab has items.
        Dim lv As ListView = Me.TabControl1.SelectedTab.Controls.Item(0)
        If lv.Items.Count > 0 Then
            Me.ToolStripButton2.PerformClick()
        End If
    End Sub
    Private Sub Splitter1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Splitter1.MouseDown
        ' The drag start is taken in screen coordinates together with the panel width, so
        ' MouseMove can size the panel relative to that start.
        Me.x = Me.Splitter1.PointToScreen(New Point(e.X, e.Y)).X
        Me.w = Me.Panel1.Width
    End Sub
    Private Sub Splitter1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Splitter1.MouseMove
        If Me.TabControl1.TabPages.Count = 0 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' New width is the starting width plus the cursor's screen movement. Starting at 200
            ' px and moving 30 px right gives 230 px and 190 px columns. Screen coordinates are
            ' needed because the splitter moves with the panel.
            Me.Panel1.Width = Me.w + (Me.Splitter1.PointToScreen(New Point(e.X, e.Y)).X - Me.x)
            Dim tp As TabPage
            For Each tp In Me.TabControl1.TabPages
                DirectCast(tp.Controls.Item(0), ListView).Columns.Item(0).Width = Me.Panel1.Width - 40
                DirectCast(tp.Controls.Item(1), ListView).Columns.Item(0).Width = Me.Panel1.Width - 40
            Next
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Keeps Form_Tables on the same tab index and radio button as this form.
        Form_Tables.TabControl1.SelectedIndex = Me.TabControl1.SelectedIndex

        If Not Me.IsView Then
            Form_Tables.RadioButton_Table.Checked = True
        Else
            Form_Tables.RadioButton_View.Checked = True
        End If

        If TabControl1.TabPages.Count > 0 Then
            ' Control index 2 of each tab page is cast to SeachBox. The list view it searches is
            ' set in the loop below.
            Dim sb As SeachBox = TryCast(TabControl1.SelectedTab.Controls.Item(2), SeachBox)
            If TabControl1.SelectedTab Is Nothing Then TabControl1.SelectedIndex = 0
            Dim TableOrView As String = "Tables"
            If Me.IsView Then TableOrView = "Views"
            Dim cnt As Control, lv As ListView
            ' Of the tab's list views, only the one whose first column header matches the mode
            ' ("Tables" or "Views") stays visible and becomes the search box's list. Errors on a
            ' single list view are ignored.
            For Each cnt In Me.TabControl1.SelectedTab.Controls
                lv = TryCast(cnt, ListView)
                If lv IsNot Nothing Then
                    Try
                        lv.Visible = False
                        If lv.Columns(0).Text = TableOrView Then
                            lv.Visible = True
                            If sb IsNot Nothing Then sb.ParentListView = lv
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            sb.TextBox2.Focus()
        Else
            ' With no tab pages left, the panel auto-hides, Panel3 is hidden and the mode returns
            ' to tables.
            Me.AutoHide()
            Me.Panel3.Visible = False
            Me.IsView = False
        End If
        Me.Activate()
    End Sub
    ''' <summary>
    ''' While DelFlg is True, Lv_SelectedIndexChanged returns at once, so selection changes on this
    ''' form are not copied to Form_Tables.
    ''' </summary>
    Public Property DelFlg As Boolean
        Get
            Return Me._DelFlg
        End Get
        Set(value As Boolean)
            Me._DelFlg = value
        End Set
    End Property
    ''' <summary>
    ''' Copies the selection of the sender list view to Form_Tables' selected list by item text. Its
    ''' selection is cleared, then each item whose text equals any selected text is selected. An
    ''' empty sender selection leaves Form_Tables untouched.
    ''' </summary>
    Public Sub Lv_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If Me.DelFlg = True Then
            Exit Sub
        End If

        Dim lv1 As ListView
        lv1 = sender
        If lv1.SelectedItems.Count > 0 Then
            Dim tp As TabPageEX
            tp = Form_Tables.TabControl1.SelectedTab
            Dim lvi3 As ListViewItem
            For Each lvi3 In Form_Tables.SelectedListView.SelectedItems
                lvi3.Selected = False
            Next

            Dim lvi As ListViewItem
            Dim lvi2 As ListViewItem
            For Each lvi In Form_Tables.SelectedListView.Items
                For Each lvi2 In lv1.SelectedItems
                    If lvi.Text = lvi2.Text Then
                        lvi.Selected = True
                    End If
                Next
            Next

        End If
    End Sub
    Private Sub ToolStripButton1_Click_1(sender As Object, e As System.EventArgs) Handles ToolBtn_UnDocking.Click
        Me.AutoHide()
        Me.Panel3.Visible = False
        ' The table window becomes an MDI child at the top-left of the client area, fully opaque.
        Form_Tables.MdiParent = Me
        Form_Tables.WindowState = FormWindowState.Normal
        ' Docking left the window off screen with Opacity 0; undocked, it is shown in the MDI area.
        Form_Tables.Location = Point.Empty
        Form_Tables.Opacity = 1
        ' The Window menu entry is created only on the first undock and reused afterwards.
        If Form_Tables.tbl_tm Is Nothing Then
            Form_Tables.tbl_tm = New ToolStripMenuItemEX(Form_Tables)
            Menu_Window.DropDownItems.Add(Form_Tables.tbl_tm)
            Form_Tables.tbl_tm.Checked = True
        End If
        Form_Tables.Activate()
        ' Docking set to False marks the table window as undocked.
        Docking = False
    End Sub
    Private Sub ToolStripButton2_Click_1(sender As Object, e As System.EventArgs) Handles ToolBtn_OpenTable.Click
        Module_Tables.OpenTables(False)
    End Sub
    ''' <summary>
    ''' Sets IsView and the matching radio button on Form_Tables. Field editing is enabled only in
    ''' table mode. The visible list view is then chosen by the same header rule as the tab-change
    ''' handler.
    ''' </summary>
    Public Overloads Sub ChangeView(vt As Form_Main.ViewType)
        If vt = ViewType.View Then
            Me.IsView = True
            Form_Tables.RadioButton_View.Checked = True
            Me.ToolMenu_FieldEdit.Enabled = False
        Else
            Me.IsView = False
            Form_Tables.RadioButton_Table.Checked = True
            Me.ToolMenu_FieldEdit.Enabled = True
        End If

        Dim TableOrView As String = "Tables"
        If Me.IsView Then
            TableOrView = "Views"
        End If

        Dim cnt As Control
        Dim lv As ListView
        If Me.TabControl1.SelectedTab IsNot Nothing Then
            If Me.TabControl1.SelectedTab.Controls.Count > 0 Then
                For Each cnt In Me.TabControl1.SelectedTab.Controls
                    lv = TryCast(cnt, ListView)
                    If lv IsNot Nothing Then
                        lv.Visible = False
                        If lv.Columns(0).Text = TableOrView Then
                            lv.Visible = True
                            Dim sb As SeachBox = TryCast(Me.TabControl1.SelectedTab.Controls.Item(2), SeachBox)
                            If sb IsNot Nothing Then sb.ParentListView = lv
                        End If
                    End If
                Next
            End If
        End If

        ' Panel3 is repainted so it shows the switched list at once.
        Panel3.Refresh()
    End Sub
    ''' <summary>
    ''' These toolbar and menu handlers only forward the click to the matching control on
    ''' Form_Tables, which carries out the action.
    ''' </summary>
    Private Sub ToolMenu_NEWTable_Click(sender As System.Object, e As System.EventArgs) Handles ToolMenu_NEWTable.Click
        Form_Tables.ToolMenu_NEWTable.PerformClick()
    End Sub
    Private Sub ToolMenu_TBNameEdit_Click(sender As System.Object, e As System.EventArgs) Handles ToolMenu_TBNameEdit.Click
        Form_Tables.ToolMenu_TBNameEdit.PerformClick()
    End Sub
    Private Sub ToolMenu_FieldEdit_Click(sender As System.Object, e As System.EventArgs) Handles ToolMenu_FieldEdit.Click
        Form_Tables.ToolMenu_FieldEdit.PerformClick()
    End Sub
    Private Sub ToolMenu_DeleteTable_Click(sender As System.Object, e As System.EventArgs) Handles ToolMenu_DeleteTable.Click
        Form_Tables.ToolMenu_DeleteTable.PerformClick()
    End Sub
    Private Sub ToolBtn_Encrypt_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtn_Encrypt.Click
        Form_Tables.ToolBtn_Encrypt.PerformClick()
    End Sub
    Private Sub ToolStripButton1_Click_2(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        Form_Tables.Button1.PerformClick()
    End Sub
    Private Sub Menu_WriteCSVcmma_Click(sender As System.Object, e As System.EventArgs) Handles Menu_WriteCSVcmma.Click, Menu_WriteCSVtab.Click
        Dim tb As String
        Dim Expr As String
        ' The sender's Name is read late-bound. The comma item uses SaveCSVExp as the file filter,
        ' and any other sender writes tab-separated .txt.
        If sender.Name = "Menu_WriteCSVcmma" Then
            tb = ","
            Expr = SaveCSVExp
        Else
            tb = vbTab
            Expr = "タブ区切りテキストファイル(*.txt)|*.txt"
        End If

        ' A selected grid form takes precedence over a selected SQL form. With neither selected,
        ' nothing is written.
        If Me.SelectedForm_DataGridView IsNot Nothing Then
            OutPutCSV(tb, Expr)
        ElseIf Me.SelectedForm_MyQuery IsNot Nothing Then
            Me.SelectedForm_MyQuery.OutPutCSV(tb, Expr)
        End If
    End Sub
End Class
