' Main window logic: the window procedure fades the start form in and out as the main window is
' closed, maximized or restored, and simple properties hold the state shared with other forms.
' Exceptions that are not caught anywhere go to one error dialog. Dropped files and the open
' dialog either run .sql scripts against SelectedDB or open databases through OpenDB. Keyboard
' shortcuts act on the selected grid form, and Ctrl+C works in two steps: KeyDown sets GetClipFlg,
' then OnClipBoardChanged performs the copy command once and clears the flag.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Data.SQLite
Imports System.Drawing.Printing

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the Win32 system commands that close, maximize or restore the window, and adjusts
    ''' Form_Start only while it is shown.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = &H112 Then

            Dim WbParam As Integer
            Dim Sleep As Integer

            Dim wp As IntPtr
            wp = m.WParam
            ' Masks off the low four bits of WParam, which Windows uses internally, so that the
            ' command matches the SC_ constants below.
            WbParam = wp.ToInt32() And &HFFF0
            Select Case WbParam
                ' SC_CLOSE only hides Form_Start by setting its opacity to 0; there is no Exit Sub
                ' here, so control falls through to the base call at the end.
                Case &HF060

                    If Form_Start.IsShown Then
                        Form_Start.Opacity = 0
                    End If
                ' SC_MAXIMIZE. The base handler runs first so the window is resized before the
                ' start form fades back in.
                Case &HF030
                    MyBase.WndProc(m)
                    If Form_Start.IsShown Then
                        If Form_Start.Opacity = 0 Then

                            Me.Refresh()
                            ' Waits 500 ms after repainting, then steps the opacity through 0,
                            ' 0.1, … 1.0 (11 steps, each 10 ms apart), all on the UI thread.
                            Thread.Sleep(500)

                            For Sleep = 0 To 100 Step 10
                                Form_Start.Opacity = Sleep / 100

                                Form_Start.Refresh()
                                Thread.Sleep(10)
                            Next

                        End If
                    End If
                    ' Leaving here stops MyBase.WndProc from running a second time at the end of
                    ' the method.
                    Exit Sub
                Case &HF120
                    MyBase.WndProc(m)
                    If Form_Start.IsShown Then
                        If Form_Start.Opacity = 0 Then

                            Me.Refresh()
                            Thread.Sleep(500)


                            For Sleep = 0 To 100 Step 10
                                Form_Start.Opacity = Sleep / 100

                                Form_Start.Refresh()
                                Thread.Sleep(10)
                            Next

                        End If
                    End If
                    Exit Sub
            End Select

        End If

        MyBase.WndProc(m)

    End Sub

#Region "プロパティ定義"

#Region "Form_MyQuery（SQL画面）"

    Public Property SelectedForm_MyQuery As Form_MyQuery
        Set(ByVal value As Form_MyQuery)
            _SelectedForm_MyQuery = value
        End Set
        Get
            Return _SelectedForm_MyQuery
        End Get
    End Property

#End Region

#Region "テーブル・ビュー切り替え中フラグ（Flg)"
    ''' <summary>
    ''' Read by the Ctrl+B shortcut in KeyDown to choose which ViewType to switch to next.
    ''' </summary>
    Public Property IsView As Boolean
        Set(ByVal value As Boolean)
            _IsView = value
        End Set
        Get
            Return _IsView
        End Get
    End Property

#End Region

#Region "クリップボードコピー要求フラグ（Flg)"
    'クリップボードからコピーを行うための要求フラグ

    Private Sub OnClipBoardChanged(ByVal sender As Object, ByVal args As ClipboardEventArgs)

        ' Only a clipboard change that follows a Ctrl+C on the focused grid (set in KeyDown) runs
        ' the grid's ToolStripMenuItem6 command. Clearing the flag keeps later clipboard changes
        ' from repeating it.
        If GetClipFlg = True Then
            SelectedForm_DataGridView.ToolStripMenuItem6.PerformClick()
            GetClipFlg = False
        End If

    End Sub

#End Region

#Region "エラーメッセージ全体Catch処理"

    ''' <summary>
    ''' Handles exceptions raised on the UI thread and passes them to ShowErrorMessage with a label
    ''' naming the source.
    ''' </summary>
    Public Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As  _
            System.Threading.ThreadExceptionEventArgs)
        ' UIスレッドで捕捉された例外
        ShowErrorMessage(e.Exception, _
            "Application.ThreadExceptionによる例外通知です。")
    End Sub

    ''' <summary>
    ''' Handles exceptions from any thread that nothing caught, using the same dialog.
    ''' </summary>
    Public Shared Sub Application_UnhandledException(ByVal sender As Object, _
        ByVal e As System.UnhandledExceptionEventArgs)
        ' 捕捉されなかった例外
        Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)
        ' When the cast gives Nothing, no dialog is shown.
        If Not ex Is Nothing Then
            ShowErrorMessage(ex, _
                "Application.UnhandledExceptionによる例外通知です。")
        End If
    End Sub

    ''' <summary>
    ''' Builds one text with the source label, product version, exception message and stack trace,
    ''' and shows it in a modal Dialog_Error that the Using block disposes.
    ''' </summary>
    Public Shared Sub ShowErrorMessage(ByVal ex As Exception, ByVal extraMessage As String)
        Dim msg As String = extraMessage & vbCrLf & "――――――――" & vbLf & vbLf & _
            "エラーが発生しました。開発元にお知らせください" & vbLf & vbLf & _
            "【バージョン】" & Application.ProductVersion & vbCrLf & _
            "【エラー内容】" & vbCrLf & ex.Message & vbLf & vbCrLf & _
            "【スタックトレース】" & vbCrLf & ex.StackTrace

        'メッセージ表示
        Using f As New Dialog_Error
            f.TextBox1.Text = msg
            f.ShowDialog()

        End Using
    End Sub

#End Region

#Region "シャットダウン不要なデータベース履歴"

    Public Property UserVacumeFiles As System.Collections.Generic.List(Of String)
        Set(ByVal value As System.Collections.Generic.List(Of String))
            _UserVacumeFiles = value
        End Set
        Get

            Return _UserVacumeFiles
        End Get
    End Property

#End Region

#Region "開いている　データベース　リスト　"

    Public Property OpenDBList As System.Collections.Generic.List(Of String)
        Set(ByVal value As System.Collections.Generic.List(Of String))
            _OpenDBList = value
        End Set
        Get

            Return _OpenDBList
        End Get
    End Property

#End Region

#Region "開いているデータベース　SelectedDB"

    ''' <summary>
    ''' Path of the current database; an empty string means none is open, and the shortcuts and the
    ''' open dialog check for that.
    ''' </summary>
    Public Property SelectedDB As String
        Set(ByVal value As String)

            _SelectedDB = value
        End Set
        Get

            Return _SelectedDB
        End Get
    End Property

#End Region

#Region "　SelectedForm_DataGridView"

    ''' <summary>
    ''' The grid form that the clipboard, paste and search shortcuts act on; Nothing turns those
    ''' shortcuts off.
    ''' </summary>
    Public Property SelectedForm_DataGridView As Form_DataGridView
        Set(ByVal value As Form_DataGridView)

            _SelectedFrom_DataGridView = value

        End Set
        Get

            Return _SelectedFrom_DataGridView
        End Get
    End Property

#End Region

#End Region

#Region "コントロール　イベント"

#Region "Formドラッグアンドドロップ"

    ''' <summary>
    ''' Order matters: the first .sql file found is run and the method returns, so any other dropped
    ''' files, database files included, are ignored.
    ''' </summary>
    Private Sub Form_Main_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop

        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

        For Each s As String In files
            If s.ToLower.EndsWith(".sql") Then

                'SQLite を実行する。
                Dim SQL As New SQLiteOperation("", Foreign)
                ' The encoding is detected; when detection returns Nothing, code page 932 (Shift_JIS)
                ' is used.
                Dim MySql_File As String = IO.File.ReadAllText(s, If(FileEncoding(s), Encoding.GetEncoding(932)))

                ' Runs the script against the current database; success is reported by the string
                ' "True", not by a Boolean.
                Dim result As String = SQL.RunQuery(SelectedDB, MySql_File, False)

                ' When the user agrees, reloads the table list and then every tab of each open
                ' grid form, dropping unsaved edits.
                If result = "True" Then
                    If MsgBox("SQLの実行を完了しました。    テーブルを再読み込みしますか？" & vbCrLf & vbCrLf & "※再読み込みをすると未保存の変更は破棄されます。", vbYesNo + vbInformation) = vbYes Then
                        Dim SelecteTab As Form_DataGridView

                        Form_Tables.SelectedListView.TabEX.ReLoad()

                        For Each SelecteTab In Form_Tables.SelectedListView.TabEX.OpenForm_DataGridViews
                            For k As Integer = 0 To SelecteTab.TabControl1.TabPages.Count - 1
                                SelecteTab.ReLoad(k)
                            Next
                        Next

                    End If
                End If
                Exit Sub
            End If
        Next
        Dim dbPW As String
        ' Holding Shift asks for a password and opens only the first dropped file; otherwise every
        ' file is opened with the main password when UsePassword is set, or with an empty one when
        ' it is not.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

            Dim Form As New InputPassword(False)
            Call Form.ShowDialog()
            dbPW = Form.TextBox1.Text
            Form.Dispose()

            ' A .lnk shortcut is resolved to its target path before the database is opened.
            Dim filespath As String = files(0)
            If filespath.ToLower.EndsWith(".lnk") Then
                filespath = GetRealPath(filespath)
            End If

            Call OpenDB(filespath, dbPW, True, "")
        Else
            dbPW = ""
            If UsePassword Then
                dbPW = MainPassword
            End If
            For Each s As String In files
                Dim filespath As String = s
                If s.ToLower.EndsWith(".lnk") Then
                    filespath = GetRealPath(s)
                End If

                Call OpenDB(filespath, dbPW, True, "")
            Next
        End If


    End Sub

    ''' <summary>
    ''' Allows a Copy drop only when every dropped path is an existing file; a folder or missing
    ''' path leaves the effect at None, so the drop is refused.
    ''' </summary>
    Private Sub Form_Main_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each s As String In files
                If System.IO.File.Exists(s) = False Then
                    Exit Sub
                End If
            Next
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Closes the start form and then offers a multi-select open dialog; the OtherExp pattern is
    ''' listed before the standard SQLite filter when it is set.
    ''' </summary>
    Private Sub Menu_OpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_OpenFile.Click, btn_Open.Click

        If Form_Start.IsShown Then
            Form_Start.Close()
        End If


        With New OpenFileDialog()
            If OtherExp <> "" Then
                .Filter = "SQLite DataBase(" & OtherExp & ")|" & OtherExp & "|" & OpenSQLiteExp
            Else
                .Filter = OpenSQLiteExp
            End If
            .Multiselect = True
            If .ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then

                Dim dbPW As String = ""
                If UsePassword Then
                    dbPW = MainPassword
                End If

                For Each s As String In .FileNames
                    ' A database that is already open is opened again only after the user
                    ' confirms, and CheckOpened is called with True before it is reopened.
                    If CheckOpened(s, False) Then
                        If MsgBox(s & "はすでに開かれています。" & vbCrLf & "上書きしますか？", vbQuestion + MsgBoxStyle.YesNo) = vbYes Then
                            CheckOpened(s, True)
                            Call OpenDB(s, dbPW, True, "")
                        End If
                    Else
                        Call OpenDB(s, dbPW, True, "")
                    End If
                Next

            End If
            ' Runs whether or not the dialog was cancelled. The ListView is taken to be the tab's
            ' second control, and its first item is selected so the keyboard has a target.
            If SelectedDB <> "" Then
                If TabControl1.SelectedTab.Controls.Count > 0 Then
                    Dim lv As ListView = CType(TabControl1.SelectedTab.Controls(1), ListView)
                    lv.Focus()
                    If lv.Items.Count > 0 Then
                        lv.Items(0).Selected = True
                    End If

                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Switches between ascending and descending order. Any state other than Ascending, including
    ''' None, becomes Ascending, so the first click on an unsorted list sorts it ascending.
    ''' </summary>
    Public Sub Lv_ColumnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lv As ListView = CType(sender, ListView)

        If lv.Sorting = SortOrder.Ascending Then
            lv.Sorting = SortOrder.Descending
        Else
            lv.Sorting = SortOrder.Ascending
        End If

    End Sub

    'Formクローズ
    Private Sub Form_Main_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved before the startup form is closed.
        SetSettings()
        Form_StartUP.Close()
    End Sub

    ''' <summary>
    ''' Global shortcuts are tested first, and most of them need an open database. Grid shortcuts
    ''' are used only when a grid form is selected and its TextBox1 does not have focus.
    ''' </summary>
    Private Sub Form_Main_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        ' Non-short-circuit And works here because both operands are Booleans; for example, Ctrl+N
        ' with SelectedDB = "" matches no branch.
        If e.Control And e.KeyCode = Keys.N And SelectedDB <> "" Then
            ToolMenu_NEWTable.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.E And SelectedDB <> "" Then
            ToolMenu_FieldEdit.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.B And SelectedDB <> "" Then
            If IsView = True Then
                ChangeView(ViewType.Table)
            Else
                ChangeView(ViewType.View)
            End If
        ElseIf e.Control = True AndAlso e.KeyCode = Keys.O Then
            Menu_OpenFile.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.D And SelectedDB <> "" Then
            ToolBtn_UnDocking.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            Menu_ReLoad.PerformClick()
        ElseIf SelectedForm_DataGridView IsNot Nothing Then
            If SelectedForm_DataGridView.TextBox1.Focused = False Then


                ' Ctrl+C only sets the request flag; the copy itself waits for the clipboard
                ' change event.
                If e.Control And e.KeyCode = Keys.C And SelectedForm_DataGridView.TextBox2.Focused = False Then


                    If SelectedForm_DataGridView IsNot Nothing AndAlso SelectedForm_DataGridView.dgv.Focused Then

                        GetClipFlg = True


                    End If

                ElseIf e.Control And e.KeyCode = Keys.V And SelectedForm_DataGridView.TextBox2.Focused = False And SelectedForm_DataGridView.dgv.EditTextBox Is Nothing And SelectedForm_DataGridView.TextBox4.Focused = False Then
                    ' Paste runs only when no cell is being edited and neither TextBox2 nor
                    ' TextBox4 has focus, so those controls keep their normal paste.
                    SelectedForm_DataGridView.ToolStripMenuItem7.PerformClick()
                ElseIf e.Control And e.KeyCode = Keys.F Then
                    If e.Shift = True Then
                        If SelectedForm_DataGridView IsNot Nothing Then
                            SelectedForm_DataGridView.TextBox1.Focus()
                            SelectedForm_DataGridView.TextBox1.SelectAll()
                        End If

                    Else
                        ' Ctrl+F starts a search unless the first control of the selected tab
                        ' already has focus; Ctrl+Shift+F goes to the grid's TextBox1 instead.
                        If TabControl1.SelectedTab.Controls(0).Focused = False Then
                            btn_Search.PerformClick()
                        End If

                    End If


                ElseIf e.Control And e.KeyCode = Keys.Q And SelectedForm_DataGridView Is Nothing = False Then
                    ' Ctrl+Q only enables the SQL window menu item; it does not open the window.
                    Menu_ShowSQLWindow.Enabled = True



                ElseIf e.KeyCode = Keys.F5 Then

                    If SelectedDB <> Nothing Then
                        If MsgBox("再読み込みしますか？" & vbCrLf & "再読み込みをすると未保存の変更は破棄されます。", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim SelecteTab As Form_DataGridView
                            Form_Tables.SelectedListView.TabEX.ReLoad()

                            For Each SelecteTab In Form_Tables.SelectedListView.TabEX.OpenForm_DataGridViews
                                For k As Integer = 0 To SelecteTab.TabControl1.TabPages.Count - 1
                                    SelecteTab.ReLoad(k)
                                Next
                            Next
                        End If
                    End If

                End If

            End If

        End If
        ' Tested apart from the chain above, so Pause sets StopSearch whenever
        ' Form_Search.TabControl1 is disabled, whatever else was pressed.
        If e.KeyCode = Keys.Pause And Form_Search.TabControl1.Enabled = False Then
            Form_Search.StopSearch = True
        End If

    End Sub

#End Region

#End Region

End Class
