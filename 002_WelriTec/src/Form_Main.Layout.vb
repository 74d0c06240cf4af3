' Handles the main window's user interface: Alt+Enter newlines in the grid editor, reopening
' remembered tables once the window is shown, a tab strip that mirrors the MDI child windows, and
' a side panel that is either pinned or slides out from a narrow tab strip. It also covers toolbar
' icon sizes, copying a database before opening the copy, and saving edited grids. The handlers
' share form-level state: SelectedDB and OpenDBList for open databases, SelectedForm_DataGridView
' for the active grid window, and IsView and TableTabHover for the side panel. The caption of
' ToolStripButton2 doubles as the pin flag: while it reads "自動的に隠す" the panel is pinned, otherwise
' it is in auto-hide mode. The Panel3 click, hover and context-menu handlers read that caption to
' decide whether to slide the panel out or pin it again.
Imports WelriTec.SQLite
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Web

Partial Public Class Form_Main
    Inherits Form

    'Enterキーで改行を可能とする
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Keys is a flags enum, so Alt+Enter formats as "Return, Alt" (Mono names it "Enter,
        ' Alt"). A newline goes into TextBox4 only when the current column's type is neither
        ' INTEGER nor REAL.
        Select Case keyData.ToString
            Case "Return, Alt", "Enter, Alt"
                With SelectedForm_DataGridView.dgv
                    ' Expects a grid window to be selected with a current cell, because the
                    ' column's field info is looked up by the current cell's column index.
                    If .FieldsInfo(.CurrentCell.ColumnIndex).DataType <> SQLite.Data.Type.INTEGER And .FieldsInfo(.CurrentCell.ColumnIndex).DataType <> SQLite.Data.Type.REAL Then
                        SelectedForm_DataGridView.TextBox4.SelectedText = vbCrLf
                        SelectedForm_DataGridView.TextBox4.Focus()
                    End If
                End With
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
        ' Alt+Enter is reported as handled even when the column is numeric and no newline was
        ' inserted, so the key never reaches the base handler.
        Return True
    End Function

#Region "フォームイベント"

#Region "フォームイベント"

    Private Sub Form_Main_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Mono raises Shown also for a window that Load has closed (a one-shot start); Windows does not.
        If Me.IsDisposed Then Exit Sub
        ' Paints the form before any tables are reopened, because reopening can take a while and
        ' the window would otherwise stay blank.
        Me.Refresh()

        MenuStrip1.BackColor = SystemColors.Control
        MenuStrip1.Refresh()


        'テーブル一覧に変更を通知する
        If Not Form_Tables Is Nothing Then
            For Each tp As TabPage In Form_Tables.TabControl1.TabPages
                ' Every page of the table-list tab control is expected to be a TabPageEX, which
                ' carries the table list, view list, password and remembered open tables.
                Dim TE = DirectCast(tp, TabPageEX)

                If TE.TableList.Items.Count > 0 Then
                    TE.TableList.Items(0).Selected = False
                End If

                If TE.ViewList.Items.Count > 0 Then
                    TE.ViewList.Items(0).Selected = False
                End If

                ' OpenTableList is split on the literal four-character sequence "/\\/". VB does
                ' not treat the backslashes as escapes, so an empty string still yields one empty
                ' name and OpenTables is called once with it.
                Dim ss As String = TE.OpenTableList
                If TE.TableList.Items.Count > 0 Then
                    For Each sTableName As String In Split(ss, "/\\/")
                        OpenTables(TE, sTableName)
                        ' Refreshing after each table keeps the window responsive while several
                        ' tables are reopened in a row.
                        Me.Refresh()
                    Next
                    If SelectedForm_DataGridView IsNot Nothing Then
                        If SelectedForm_DataGridView.TabControl1.TabCount > 0 Then
                            ' After reopening, the first grid tab is selected, so the first
                            ' restored table is the one shown.
                            SelectedForm_DataGridView.TabControl1.SelectedIndex = 0
                        End If
                    End If
                End If
            Next
            Form_Tables.RadioButton_Table.Checked = True
        End If

        'スタート画面表示
        If OpenDBList.Count = 0 And ShowStart = True Then
            ' Centres the start form over the main form, with the vertical centre offset by
            ' Panel2.Top. For example, with Left=100, Width=800 and a 400-wide start form, X = 100
            ' + 400 - 200 = 300; the Double results are converted to Integer for the Point.
            Form_Start.Location = New Point(Me.Left + ((Me.Width / 2) - (Form_Start.Width / 2)), Me.Top + Panel2.Top + ((Me.ClientRectangle.Height / 2) - (Form_Start.Height / 2)))
            Form_Start.Show(Me)
        End If

        Me.Activate()

    End Sub

    Private Sub ToolStripMenuItem6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Closing the start screen first keeps it from staying open behind the modal test-data
        ' dialog.
        If Form_Start.IsShown Then
            Form_Start.Close()
        End If

        If SelectedDB = "" Then
            Exit Sub
        End If

        ' Takes the table name from the table list on whichever database tab is selected, together
        ' with that tab's password.
        Dim TE = DirectCast(Form_Tables.TabControl1.SelectedTab, TabPageEX)

        If TE.TableList.SelectedItems.Count > 0 Then
            ' Only the first selected table is used when several are selected.
            Dim frm As New Form_TestData(SelectedDB, TE.TableList.SelectedItems(0).Text, TE.Password)
            frm.ShowDialog()
            frm.Dispose()
        Else
            MsgBox("テーブル一覧からテーブルを選択した状態で実行してください。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Item states are recomputed each time the menu opens, so they follow the current database and
    ''' grid selection without any other code toggling them.
    ''' </summary>
    Private Sub Menu_Tools_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_Tools.DropDownOpened
        If SelectedDB <> "" Then
            ToolStripMenuItem6.Enabled = True
            Menu_CheckRepetition.Enabled = True
        Else
            ToolStripMenuItem6.Enabled = False
            Menu_CheckRepetition.Enabled = False
        End If
        If SelectedForm_DataGridView Is Nothing Then
            ToolStripMenuItem5.Enabled = False
        Else
            ToolStripMenuItem5.Enabled = True
        End If

    End Sub

    Private Sub ToolStripMenuItem7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_ComparisonTable.Click
        If Form_Start.IsShown Then
            Form_Start.Close()
        End If
        Dim frm As New Dialog_TableMacth
        frm.ShowDialog()
        frm.Dispose()
    End Sub

#End Region

#Region "TabControl2"

    ' MDI子画面用のフォームタブ

    Private Sub TabControl2_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TabControl2.ControlAdded
        ' The strip is shown as soon as a child tab is added.
        Me.TabControl2.Visible = True
    End Sub

    Private Sub TabControl2_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TabControl2.ControlRemoved
        ' The strip is hidden when the page count reads 1 while a control is being removed.
        If TabControl2.TabPages.Count = 1 Then
            Me.TabControl2.Visible = False
        End If
    End Sub

    Private Sub TabControl2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.DoubleClick
        Dim TP = TabControl2.SelectedTab

        ' Only the first MDI child's state decides whether all windows are cascaded out of
        ' maximized mode.
        If (Me.MdiChildren(0).WindowState = FormWindowState.Maximized) Then
            AllWinChangeState(MdiLayout.Cascade)
        End If

        ' Restores the tab that was selected before the layout change, so the double-clicked
        ' window stays current.
        Me.TabControl2.SelectedTab = TP
    End Sub

    Private Sub TabControl2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Selects the tab under a right-click before the context menu acts on the selected
            ' tab, so menu commands target the tab that was clicked.
            For i = 0 To Me.TabControl2.TabCount - 1
                If Me.TabControl2.GetTabRect(i).Contains(e.X, e.Y) Then
                    'マウスポインタのある場所にタブがあったとき
                    '操作対象のタブにする
                    Me.TabControl2.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub


    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        Me.SuspendLayout()

        For Each FrmLoop As Form In Me.MdiChildren
            Try
                If Me.TabControl2.SelectedTab IsNot Nothing Then
                    ' Each tab's Tag holds the Name of the MDI child it represents, and this
                    ' comparison links the tab to its window.
                    If FrmLoop.Name = Me.TabControl2.SelectedTab.Tag Then
                        FrmLoop.Activate()
                    End If
                End If
            Catch ex As Exception
                '遷移時にここに飛ぶ
            End Try
        Next
        ' ResumeLayout pairs with the SuspendLayout above, so layout runs once after activation
        ' rather than for each child.
        Me.ResumeLayout()
    End Sub

    Private Sub ToolStripMenuItem7_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        For Each FrmLoop As Form In Me.MdiChildren
            ' Closes only the first child whose Name matches the selected tab's Tag.
            If FrmLoop.Name = Me.TabControl2.SelectedTab.Tag Then
                FrmLoop.Close()
                Exit For
            End If
        Next
    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        If Form_Start.IsShown Then
            Form_Start.Close()
        End If
        Dim SaveDialog As New Dialog_VacumeFileList

        ' Fills the dialog's list with the UserVacumeFiles entries before it is shown modally.
        For Each s As String In UserVacumeFiles
            SaveDialog.ListView1.Items.Add(s)
        Next

        SaveDialog.ShowDialog()
        SaveDialog.Dispose()
    End Sub

#End Region

    Public Sub New()
        ' These flags are set before InitializeComponent, so they already hold their values when
        ' designer-created controls raise early events.
        TableTabHover = False
        IsView = False
        GetClipFlg = False
        ' The clipboard viewer is bound to this form, and OnClipBoardChanged receives its
        ' ClipboardHandler events for the form's lifetime.
        viewer = New MyClipboardViewer(Me)
        AddHandler viewer.ClipboardHandler, AddressOf OnClipBoardChanged
        InitializeComponent()
    End Sub


#Region "メニューデータベース"

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The button caption is the pin state: "自動的に隠す" means the panel is pinned, and clicking
        ' switches to the other mode.
        If ToolStripButton2.Text = "自動的に隠す" Then
            AutoHide()
        Else
            AutoShow()
        End If

        'リストのカラム幅の再計算
        For Each tp As TabPage In TabControl1.TabPages
            ' Each table-list page is expected to hold ListViews at control index 0 and 1, whose
            ' single column is sized to the panel minus 40. For example, a 240-wide panel gives
            ' 200-wide columns.
            DirectCast(tp.Controls.Item(0), ListView).Columns(0).Width = Panel1.Width - 40
            DirectCast(tp.Controls.Item(1), ListView).Columns(0).Width = Panel1.Width - 40
        Next

    End Sub

    Public Sub AutoHide()
        Dim H = Panel1.Height

        Panel1.Dock = DockStyle.None
        ' Undocking and moving the panel to twice its width left of zero puts it off-screen. For
        ' example, a 200-wide panel ends up at Left = -400 until SubShowTableList slides it back.
        Panel1.Left = -1 * Panel1.Width * 2
        Panel1.Height = H
        ' This one-pixel widening is undone by the Width -= 1 in AutoShow, so a hide-and-show
        ' cycle keeps the panel's width.
        Panel1.Width += 1

        Me.Panel3.BringToFront()
        Me.Panel2.BringToFront()
        ' Each BringToFront puts its control on top, so bringing Panel1 forward last lets the
        ' floating panel cover the other two panels.
        Me.Panel1.BringToFront()

        Panel1.BorderStyle = BorderStyle.FixedSingle
        ' With docking removed, anchoring to left, top and bottom keeps the floating panel at full
        ' height when the form is resized.
        Panel1.Anchor = CType((AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)

        ToolTip1.SetToolTip(Splitter1, "ダブルクリックで表示できます。")
        ToolStripButton2.Text = "常に表示する"
        ToolStripButton2.Image = Me.ImageList1.Images(6)
    End Sub

    Public Sub AutoShow()

        ' Docking left again lets the panel take part in the form layout instead of floating.
        Panel1.Dock = DockStyle.Left
        Panel1.BorderStyle = BorderStyle.None
        Panel1.Width -= 1

        ToolTip1.SetToolTip(Splitter1, "ダブルクリックで隠せます。")
        ToolStripButton2.Text = "自動的に隠す"
        ToolStripButton2.Image = Me.ImageList1.Images(5)

        Panel3.BringToFront()
        Panel1.BringToFront()
        ' Z-order also sets docking precedence, so this order fixes how Panel3, Panel1 and Panel2
        ' share the client area once Panel1 is docked.
        Panel2.BringToFront()
        Panel1.Visible = True

    End Sub

    Private Sub ToolStripMenuItem8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        AllWinChangeState(MdiLayout.Cascade)
    End Sub


    Private Sub ContextMenuStrip2_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        Dim b As Boolean = False
        For Each FrmLoop As Form In Me.MdiChildren
            ' The cascade item is enabled only when at least one grid or query child window is
            ' maximized. The flag b distinguishes that case from a loop that found none.
            If FrmLoop.Name.StartsWith("Form_DataGridView") OrElse FrmLoop.Name.StartsWith("Form_MyQuery") Then
                If FrmLoop.WindowState = FormWindowState.Maximized Then
                    ToolStripMenuItem8.Enabled = True
                    b = True
                    Exit For
                End If
            End If
        Next
        If Not b Then
            ToolStripMenuItem8.Enabled = False
        End If
    End Sub


    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        'SQLiteデータベースを開く
        Dim OpenFileDialog1 As New OpenFileDialog
        If OtherExp <> "" Then
            ' A non-empty OtherExp adds an extra filter entry ahead of the standard SQLite
            ' patterns.
            OpenFileDialog1.Filter = "SQLite DataBase(" & OtherExp & ")|" & (OtherExp) & "|" & OpenSQLiteExp
        Else
            OpenFileDialog1.Filter = OpenSQLiteExp
        End If

        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then

            ' The default destination is the desktop under the source file's name. If that name is
            ' taken, a 12-digit yyMMddHHmmss timestamp is prefixed, so data.db becomes
            ' <stamp>data.db.
            Dim fTo As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\" & System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            If System.IO.File.Exists(fTo) Then
                fTo = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\" & Format(Now, "yyMMddHHmmss") & System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            End If

            Dim SaveDialog1 As New SaveFileDialog
            SaveDialog1.FileName = fTo
            If OtherExp <> "" Then
                SaveDialog1.Filter = "SQLite DataBase(" & OtherExp & ")|" & (OtherExp) & "|" & OpenSQLiteExp
            Else
                SaveDialog1.Filter = OpenSQLiteExp
            End If
            If SaveDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' The chosen database is copied with overwrite, and only the copy is opened, never
                ' the original file.
                My.Computer.FileSystem.CopyFile(OpenFileDialog1.FileName, SaveDialog1.FileName, True)
                Dim pass As String = ""
                If UsePassword Then
                    pass = MainPassword
                End If


                ' CheckOpened is first called with False to ask whether the path is already open.
                ' Only after the user agrees is it called again with True, immediately before
                ' OpenDB.
                If CheckOpened(SaveDialog1.FileName, False) Then
                    If MsgBox(SaveDialog1.FileName & "はすでに開かれています。" & vbCrLf & "上書きしますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        CheckOpened(SaveDialog1.FileName, True)
                        OpenDB(SaveDialog1.FileName, pass, True, "")
                    End If
                Else
                    OpenDB(SaveDialog1.FileName, pass, True, "")
                End If

                If SelectedDB <> "" Then
                    If Me.TabControl1.SelectedTab.Controls.Count > 0 Then
                        ' Focuses the list at control index 1 of the selected page and selects its
                        ' first entry, if any, so the keyboard works on the newly opened database
                        ' straight away.
                        Dim lv As ListView = Me.TabControl1.SelectedTab.Controls.Item(1)
                        lv.Focus()
                        If lv.Items.Count > 0 Then
                            lv.Items(0).Selected = True
                        End If
                    End If
                End If

            End If
        End If
    End Sub


    Private Sub SetImages(ByVal IconSize As Integer)
        ' A size of 16 selects the small icons, and any other value selects the 32-pixel set.
        If IconSize = 16 Then
            Me.btn_Export.Image = My.Resources.export16
            Me.btn_Help.Image = My.Resources.help16
            Me.btn_Import.Image = My.Resources.import16
            Me.btn_New.Image = My.Resources.new16
            Me.btn_Open.Image = My.Resources.open16
            Me.btn_RunSQL.Image = My.Resources.runsql16
            Me.btn_Save.Image = My.Resources.save16
            Me.btn_Search.Image = My.Resources.search16
            Me.btn_Star.Image = My.Resources.star16
            Me.btn_Vacuum.Image = My.Resources.deflug16
        Else
            Me.btn_Export.Image = My.Resources.export32
            Me.btn_Help.Image = My.Resources.help32
            Me.btn_Import.Image = My.Resources.import32
            Me.btn_New.Image = My.Resources.new32
            Me.btn_Open.Image = My.Resources.open32
            Me.btn_RunSQL.Image = My.Resources.runsql32
            Me.btn_Save.Image = My.Resources.save32
            Me.btn_Search.Image = My.Resources.search32
            Me.btn_Star.Image = My.Resources.star32
            Me.btn_Vacuum.Image = My.Resources.deflug32

        End If
    End Sub

    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        Me.ToolStrip1.ImageScalingSize = New Size(32, 32)
        ' Only ToolStripButton and ToolStripSplitButton items switch to showing text beside the
        ' large icons; other item types are left unchanged.
        For Each item In ToolStrip1.Items

            Dim tsb As ToolStripButton = TryCast(item, ToolStripButton)
            If Not tsb Is Nothing Then
                tsb.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            Else
                Dim tsb2 As ToolStripSplitButton = TryCast(item, ToolStripSplitButton)
                If Not tsb2 Is Nothing Then
                    tsb2.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                End If
            End If
        Next
        ' The two size items are kept mutually exclusive by setting both check marks here and in
        ' the small-icon handler.
        Me.ToolStripMenuItem12.Checked = True
        Me.ToolStripMenuItem13.Checked = False

        SetImages(32)

    End Sub
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Me.ToolStrip1.ImageScalingSize = New Size(16, 16)
        For Each item In ToolStrip1.Items
            Dim tsb As ToolStripButton = TryCast(item, ToolStripButton)
            If Not tsb Is Nothing Then
                ' In small mode, buttons and split buttons show their image only.
                tsb.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                Dim tsb2 As ToolStripSplitButton = TryCast(item, ToolStripSplitButton)
                If Not tsb2 Is Nothing Then
                    tsb2.DisplayStyle = ToolStripItemDisplayStyle.Image
                End If
            End If

        Next
        Me.ToolStripMenuItem12.Checked = False
        Me.ToolStripMenuItem13.Checked = True

        SetImages(16)

    End Sub


    Private Sub ToolBtn_RUNSQL_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_RunSQL.ButtonClick
        ' A click on the main part of the split button opens the drop-down, just as the arrow
        ' does.
        btn_RunSQL.ShowDropDown()
    End Sub

#End Region

#Region "テーブルリスト"

    Private Sub Panel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.Click
        ' The strip is drawn with two vertical tabs, and this split mirrors Panel3_Paint. A
        ' rectangle x of -5 to 75 maps to Y 5 to 85, and 75 to 155 maps to Y 85 to 165. So a click
        ' above 85 picks tables, and 85 to 170 picks views.
        If Panel3.PointToClient(Cursor.Position).Y < 85 Then
            ChangeView(ViewType.Table)
            If ToolStripButton2.Text <> "自動的に隠す" Then
                ' In auto-hide mode, a click on a tab also pins the panel again.
                AutoShow()
            End If

        ElseIf Panel3.PointToClient(Cursor.Position).Y < 170 Then
            ChangeView(ViewType.View)
            If ToolStripButton2.Text <> "自動的に隠す" Then
                AutoShow()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Slides the floating panel out to sit just right of the tab strip, resizes the list columns
    ''' for its width, and records that the pointer is over a tab.
    ''' </summary>
    Private Sub SubShowTableList()
        Panel1.Left = Panel3.Width
        Panel1.Top = Panel3.Top

        'リストのカラム幅の再計算
        For Each tp As TabPage In TabControl1.TabPages
            DirectCast(tp.Controls.Item(0), ListView).Columns(0).Width = Panel1.Width - 40
            DirectCast(tp.Controls.Item(1), ListView).Columns(0).Width = Panel1.Width - 40
        Next
        TableTabHover = True
    End Sub

    Private Sub Panel3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseMove
        If Panel3.PointToClient(Cursor.Position).Y < 85 Then
            If ToolStripButton2.Text <> "自動的に隠す" Then
                ' The view is switched only when the panel is not already showing the requested
                ' kind, so hovering over the same tab does not reload the list.
                If Panel1.Left <> Panel3.Width OrElse IsView Then
                    ChangeView(ViewType.Table)
                End If
            End If
            SubShowTableList()

        ElseIf Panel3.PointToClient(Cursor.Position).Y < 170 Then
            If ToolStripButton2.Text <> "自動的に隠す" Then
                If Panel1.Left <> Panel3.Width OrElse IsView = False Then
                    ChangeView(ViewType.View)
                End If

            End If
            SubShowTableList()
        Else
            ' Moving below both tabs clears TableTabHover, while the panel's position is left as
            ' it was.
            TableTabHover = False
        End If
    End Sub


    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Dim g As Graphics
        g = e.Graphics
        ' Moving the origin to (15,10) and rotating by 90 degrees draws the labels vertically. A
        ' point (x,y) lands at (15 - y, 10 + x), so the table label sits near Y 10 and the view
        ' label near Y 95.
        g.TranslateTransform(15, 10)

        g.RotateTransform(90)

        ' The active tab gets a white fill and black text, and the other gets gray text. Both
        ' outlines are drawn in every case.
        If IsView = False Then
            g.FillRectangle(Brushes.White, New Rectangle(-5, -4, 80, 20))
            g.DrawString(LanguageClass.TableTab, Me.Font, Brushes.Black, New Point(0, 0))
            g.DrawString(LanguageClass.ViewTab, Me.Font, Brushes.Gray, New Point(85, 0))
        Else
            g.FillRectangle(Brushes.White, New Rectangle(75, -4, 80, 20))
            g.DrawString(LanguageClass.TableTab, Me.Font, Brushes.Gray, New Point(0, 0))
            g.DrawString(LanguageClass.ViewTab, Me.Font, Brushes.Black, New Point(85, 0))
        End If

        g.DrawRectangle(Pens.Gray, New Rectangle(-5, -4, 80, 20))
        g.DrawRectangle(Pens.Gray, New Rectangle(75, -4, 80, 20))
    End Sub
#End Region

#Region "ヘルプ"
    Private Sub ToolStripMenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        If WelriTec.Form_Start.IsShown Then
            WelriTec.Form_Start.Close()
        End If
        Try
            ' Any failure to launch the web page through the shell is shown in an information
            ' message box instead of being raised.
            System.Diagnostics.Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

#End Region

#Region "データセーブ"

    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click, Menu_ALLSave.Click

        Dim bUpdate As Boolean = False

        For Each FrmLoop As Control In Me.MdiChildren
            ' InStr returns a position above zero for a match, which converts to True. So any
            ' child whose Name contains the text is cast to Form_DataGridView.
            If InStr(FrmLoop.Name, "Form_DataGridView") Then
                Dim frm As Form_DataGridView = FrmLoop
                For Each dgv As DataGridViewEx In frm.OpenTableList
                    If dgv.Modified = True Then
                        ' bUpdate is reassigned by each Save call, so the message below depends on
                        ' the result of the last modified grid saved.
                        bUpdate = dgv.Save(False)
                    End If
                Next
            End If
        Next
        If bUpdate Then
            MsgBox("すべてのテーブルの変更を保存しました。", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        Dim bUpdate As Boolean = False
        ' Saves only the grid on the currently selected tab of the active grid window.
        bUpdate = SelectedForm_DataGridView.SelectedDGV.Save(False)
        If bUpdate Then
            MsgBox(SelectedForm_DataGridView.SelectedDGV.TableName & "テーブルの変更を保存しました。", MsgBoxStyle.Information)
        End If
    End Sub


    Private Sub ToolBtn_ALLSave_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.ButtonClick
        ' With a single table tab the button saves it directly. With more tabs the drop-down lets
        ' the user pick a single-table or all-tables save.
        If SelectedForm_DataGridView.TabControl1.TabCount = 1 Then
            ToolStripMenuItem18.PerformClick()
        Else
            btn_Save.ShowDropDown()
        End If

    End Sub


#End Region

#Region "コンテキストメニュー"

    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click, ToolStripMenuItem20.Click
        ' Both menu items share this handler, and clicking the already checked item does nothing.
        ' Otherwise the view flips, and the check marks are cleared and set on the sender so they
        ' behave like radio buttons.
        If DirectCast(sender, ToolStripMenuItem).Checked = False Then
            If IsView = False Then
                ChangeView(ViewType.View)
            Else
                ChangeView(ViewType.Table)
            End If
            ToolStripMenuItem20.Checked = False
            ToolStripMenuItem21.Checked = False
            sender.Checked = True
        End If
    End Sub
    Private Sub ContextMenuStrip3_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip3.Opening
        ' The menu opens only over the two drawn tabs (Y below 170). Its check marks are refreshed
        ' from IsView so they match the current view.
        If Panel3.PointToClient(Cursor.Position).Y < 170 Then
            If IsView = False Then
                ToolStripMenuItem20.Checked = True
                ToolStripMenuItem21.Checked = False
            Else
                ToolStripMenuItem20.Checked = False
                ToolStripMenuItem21.Checked = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub
#End Region

#End Region

    Private Sub ToolStripButton5_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.DropDownOpening, btn_Star.DropDownOpening
        ' Both drop-downs share this handler, and items 24 and 25 are enabled only while at least
        ' one database is open.
        If OpenDBList.Count = 0 Then
            ToolStripMenuItem25.Enabled = False
            ToolStripMenuItem24.Enabled = False
        Else
            ToolStripMenuItem25.Enabled = True
            ToolStripMenuItem24.Enabled = True
        End If

    End Sub

End Class
