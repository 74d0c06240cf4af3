' Startup and menu handling for the main MDI window. On load it kills any running
' PupAutomaticUpdate process, deletes VersionUpFolder, publishes a jump list whose tasks relaunch
' WelriTec.exe with switches, wires up exception handlers and loads settings. It then acts on the
' first command-line argument. One-shot jobs (conversion, vacuum, running a SQL script) set uiFlg,
' and the window closes when Load ends; otherwise it stays open and starts a background thread.
' The remaining handlers share SelectedDB, OpenDBList, Foreign and the default
' Form_Tables/Form_RunSQL instances, and treat the string "True" from SQLiteOperation as success.
Imports System.IO
Imports System.Threading
Imports System.Windows.Shell
Imports WelriTec.SQLite

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "オリジナルフォームのイベント"
    Private Sub Form_Main_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Every process with this name is killed before the update folder below is deleted, so
        ' nothing started from that name is still running when its folder is removed.
        Dim prs As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName("PupAutomaticUpdate")
        If prs.Count > 0 Then
            For Each pr As System.Diagnostics.Process In prs
                pr.Kill()
            Next
        End If

        If IO.Directory.Exists(VersionUpFolder) Then
            Try
                ' Directory.Delete with the recursive flag removes the folder and its contents; a
                ' locked folder throws, the error is swallowed, and the folder stays.
                IO.Directory.Delete(VersionUpFolder, True)
            Catch ex As Exception
            End Try

        End If

        'フォームの背景色をグレーに
        For Each ctrl As System.Windows.Forms.Control In Me.Controls
            ' Only the MdiClient, the area that hosts the child windows, is recoloured; the form's
            ' own BackColor is covered by it.
            If TypeOf ctrl Is System.Windows.Forms.MdiClient Then
                ctrl.BackColor = Color.Gray
            End If
        Next
        ' The window gets this fixed size before the off-screen check at the end of Load, which
        ' uses Width and Height to find the window's centre.
        Me.Size = New Size(1024, 768)

        ' Each task relaunches this same executable with a switch that the command-line dispatch
        ' further down recognises; IconResourceIndex selects an icon inside shell32.dll.
        Dim JumpTask1 As New JumpTask() With {
            .IconResourcePath = "C:\Windows\System32\shell32.dll",
            .IconResourceIndex = 4,
            .ApplicationPath = My.Application.Info.DirectoryPath + "\WelriTec.exe",
            .Arguments = "/openfile",
            .Title = "新しくファイルを開く"
        }
        Dim JumpTask2 As New JumpTask() With {
            .IconResourcePath = "C:\Windows\System32\shell32.dll",
            .IconResourceIndex = 4,
            .ApplicationPath = My.Application.Info.DirectoryPath + "\WelriTec.exe",
            .Arguments = "/copyopen",
            .Title = "コピーしてファイルを開く"
        }
        Dim JumpTask3 As New JumpTask() With {
            .IconResourcePath = "C:\Windows\System32\shell32.dll",
            .IconResourceIndex = 71,
            .ApplicationPath = My.Application.Info.DirectoryPath + "\WelriTec.exe",
            .Arguments = "/mdb-m",
            .Title = "ファイルを指定して変換"
        }
        Dim JumpTask4 As New JumpTask() With {
            .IconResourcePath = "C:\Windows\System32\shell32.dll",
            .IconResourceIndex = 80,
            .ApplicationPath = My.Application.Info.DirectoryPath + "\WelriTec.exe",
            .Arguments = "/vacuum",
            .Title = "最適化"
        }
        Dim JumpTask5 As New JumpTask() With {
            .IconResourcePath = "C:\Windows\System32\shell32.dll",
            .IconResourceIndex = 76,
            .ApplicationPath = My.Application.Info.DirectoryPath + "\WelriTec.exe",
            .Arguments = "/runsql",
            .Title = "SQLの実行"
        }

        ' In VB the bound 4 gives five slots, 0 to 4, one per task.
        Dim JList(4) As JumpItem
        JList(0) = JumpTask1
        JList(1) = JumpTask2
        JList(2) = JumpTask3
        JList(3) = JumpTask4
        JList(4) = JumpTask5
        ' The two True arguments keep the frequent and recent categories shown. Apply replaces the
        ' application's jump list each time the form loads.
        Dim jp As JumpList = New JumpList(JList, True, True)
        jp.Apply()


        ' Exceptions on the UI thread go to Application_ThreadException, and exceptions on other
        ' threads in the AppDomain go to Application_UnhandledException; these handlers are
        ' attached only from this point in Load.
        AddHandler Application.ThreadException, AddressOf Me.Application_ThreadException
        AddHandler System.Threading.Thread.GetDomain.UnhandledException, AddressOf Me.Application_UnhandledException
        ' The lists are created here, ahead of every OpenDB call below.
        _OpenDBList = New List(Of String)

        SearchStr = New List(Of String)
        _UserVacumeFiles = New List(Of String)
        ' True means the launch did a one-shot task or ended in a dialog, and the window closes at
        ' the end of Load instead of staying open.
        Dim uiFlg As Boolean = False
        ' Runs before the dispatch, whose branches read UsePassword, MainPassword, AutoOpenFlg,
        ' AutoOpenFiles and Language.
        LoadSettings()

        IsView = False

        'コマンドラインの取得
        Dim cmds As String() = System.Environment.GetCommandLineArgs()

        ' Element 0 is the executable path, so a length above 1 means at least one real argument.
        ' Switches are matched by prefix, so "/mdb-m" and "/mdb-o" both enter the "/mdb" branch.
        If cmds.Length > 1 Then
            If cmds(1).StartsWith("/mdb") Then
                ' Only the switch was given (the jump list passes "/mdb-m"), so a file is chosen
                ' interactively. uiFlg is set even when the dialog is cancelled.
                If cmds.Length = 2 Then
                    Dim OP As New OpenFileDialog
                    OP.Filter = "変換可能ファイル(*.accdb;*.mdb;*.xls;*.xlsx;*.xml;*.mdf;*.fdb)|*.accdb;*.mdb;*.xls;*.xlsx;*.xml;*.mdf;*.fdb|すべてのファイル(*.*)|*.*"
                    If OP.ShowDialog <> DialogResult.Cancel Then
                        ConversionFile(OP.FileName)
                    End If
                    uiFlg = True
                Else
                    ' With extra arguments the conversion runs unattended. If "-o" appears
                    ' anywhere in the switch, the fourth argument (index 3) is opened and the
                    ' window stays; otherwise the app closes.
                    AutoMDB2SQLite(cmds, True)
                    If InStr(cmds(1), "-o") <> 0 Then
                        OpenDB(cmds(3), "", True, "")
                    Else
                        uiFlg = True
                    End If
                End If
            ElseIf cmds(1).StartsWith("/diff") Then
                ' uiFlg stays False, so the main window remains open after the comparison is
                ' shown.
                ShowMatchTable(cmds)
            ElseIf cmds(1).StartsWith("/openfile") Then
                ' Both "/openfile" and "/copyopen" simulate a menu click, and the window stays
                ' open.
                Me.Menu_OpenFile.PerformClick()
            ElseIf cmds(1).StartsWith("/copyopen") Then
                ToolStripMenuItem9.PerformClick()
            ElseIf cmds(1).StartsWith("/vacuum") Then
                Dim OP As New OpenFileDialog
                OP.Filter = OpenSQLiteExp
                If OP.ShowDialog <> DialogResult.Cancel Then
                    Dim Q As New SQLiteOperation("", Foreign)
                    Dim fi As IO.FileInfo = New IO.FileInfo(OP.FileName)
                    ' Sizes use units of 1000 bytes. For example, 2,500,000 bytes gives 2500,
                    ' which is shown as "2.50MB", and 800,000 bytes is shown as "800.00KB".
                    Dim mus As Double = System.Math.Round(fi.Length / 1000, 2)
                    Dim ms As String = ""
                    If mus > 1000 Then
                        ms = Format(mus / 1000, "#0.00") + "MB"
                    Else
                        ms = Format(mus, "#0.00") + "KB"
                    End If
                    If Q.Vacuum(OP.FileName) Then
                        Dim fi2 As IO.FileInfo = New IO.FileInfo(OP.FileName)
                        Dim mus2 As Double = System.Math.Round(fi2.Length / 1000, 2)
                        Dim ms2 As String = ""
                        ' The unit is chosen from the size before optimising (mus), so both
                        ' figures share one unit: 1,200,000 bytes then 900,000 bytes display as
                        ' "1.20MB" and "0.90MB".
                        If mus > 1000 Then
                            ms2 = Format(mus2 / 1000, "#0.00") + "MB"
                        Else
                            ms2 = Format(mus2, "#0.00") + "KB"
                        End If
                        MsgBox(OP.FileName + "を最適化しました。" + vbCrLf + "最適化前：" + ms + vbCrLf + "最適化後：" + ms2, vbInformation)
                    Else
                        MsgBox("最適化できませんでした。", vbInformation)
                    End If
                    ' Set only when a file was picked; cancelling the dialog leaves uiFlg False,
                    ' so the main window opens normally.
                    uiFlg = True
                End If
            ElseIf cmds(1).StartsWith("/runsql") Then
                Dim runSqlForm As Form_RunSQL = New Form_RunSQL()
                ' The run-SQL window is shown modally with two options disabled, and the app then
                ' closes.
                runSqlForm.CheckBox2.Enabled = False
                runSqlForm.CheckBox4.Enabled = False
                runSqlForm.ShowDialog()
                runSqlForm.Dispose()
                uiFlg = True
            Else
                ' Arguments not starting with "/", or naming an existing file (a Unix path also
                ' starts with "/"), are treated as file paths.
                If Not cmds(1).StartsWith("/") OrElse IO.File.Exists(cmds(1)) Then
                    ' Count 3 means exactly two arguments, and one of them ends with ".sql"
                    ' (case-sensitive). The .sql argument is the script and the other is the
                    ' target, in either order: "a.db b.sql" and "b.sql a.db" both run b.sql
                    ' against a.db.
                    If cmds.Count = 3 AndAlso (cmds(1).EndsWith(".sql") Or cmds(2).EndsWith(".sql")) Then

                        Dim sqlFile As String = cmds(1)
                        Dim targetDB As String = cmds(2)

                        If cmds(2).EndsWith(".sql") Then
                            sqlFile = cmds(2)
                            targetDB = cmds(1)
                        End If

                        ' The script's encoding is detected; code page 932 when detection
                        ' returns Nothing.
                        Dim QueryString As String = IO.File.ReadAllText(sqlFile, If(FileEncoding(sqlFile), System.Text.Encoding.GetEncoding(932)))
                        ' An empty script is not run, and the app closes.
                        If QueryString <> "" Then

                            Dim QueryOne As New SQLiteOperation("", Foreign)
                            Dim ReturnStr As String = QueryOne.RunQuery(targetDB, QueryString, False)
                            ' Any return other than the string "True" counts as failure and closes
                            ' the app. On success, answering Yes opens the target and keeps the
                            ' window; answering No closes it.
                            If ReturnStr = "True" Then
                                If MsgBox("SQLの実行が完了しました。" + vbCrLf + Path.GetFileName(targetDB) + "を開きますか？", vbYesNo + vbInformation) = MsgBoxResult.Yes Then
                                    OpenDB(targetDB, "", True, "")
                                Else
                                    uiFlg = True
                                End If
                            Else
                                uiFlg = True
                            End If
                        Else
                            uiFlg = True
                        End If
                    Else
                        ' Every argument is opened as a database. Holding Shift at launch asks for
                        ' one password that is used for all the files; otherwise MainPassword is
                        ' used when UsePassword is set, else the empty string.
                        Dim pass As String = ""
                        If ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then
                            Dim IPW As New InputPassword(False)
                            IPW.ShowDialog()
                            pass = IPW.TextBox1.Text
                            IPW.Dispose()
                        Else
                            If UsePassword Then
                                pass = MainPassword
                            End If
                        End If

                        ' Starts at 1 to skip the executable path. Shortcut files are matched
                        ' case-insensitively and resolved through GetRealPath before opening.
                        For i As Integer = 1 To UBound(cmds, 1)
                            Dim filePath As String = cmds(i)
                            If filePath.ToLower.EndsWith(".lnk") Then
                                filePath = GetRealPath(filePath)
                            End If
                            OpenDB(filePath, pass, True, "")
                        Next
                    End If
                End If
            End If
        Else
            ' With no arguments, AutoOpenFiles holds comma-separated entries, each split on "/\/"
            ' into path, password and the fourth OpenDB argument. An entry whose path no longer
            ' exists is skipped. Each entry needs all three parts, because indexes 1 and 2 are
            ' read.
            If AutoOpenFlg And AutoOpenFiles <> "" Then

                Dim ps() As String = Split(AutoOpenFiles, ",")
                For Each s As String In ps

                    Dim Ss() As String = Split(s, "/\/")
                    If System.IO.File.Exists(Ss(0)) Then
                        OpenDB(Ss(0), Ss(1), True, Ss(2))
                    End If
                Next

            End If
        End If

        ' The recent-files work runs on a background thread, so it never keeps the process alive.
        ' On the close path, Close is requested but the rest of Load still runs.
        If Not uiFlg Then
            Me.Opacity = 1
            Dim ps As Thread = New Threading.Thread(New System.Threading.ThreadStart(AddressOf GetUsedRecentlyFiles))
            ps.IsBackground = True
            ps.Priority = System.Threading.ThreadPriority.Highest
            ps.Start()
        Else
            Me.Close()
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If

        ' FLG stays True only if no screen contains the window's centre point. In that case the
        ' window is centred on the primary screen: on a 1920x1080 primary at (0,0), a 1024x768
        ' window is placed at (448,156).
        Dim FLG As Boolean = True
        'Formの中央の座標を取得
        Dim pt1 As Point = New Point(Me.Location.X + Me.Width / 2, Me.Location.Y + Me.Height / 2)

        'すべてのスクリーンを列挙する
        'プライマリスクリーンは最初に列挙される
        For Each s As Screen In Screen.AllScreens
            If s.Bounds.Contains(pt1) Then
                FLG = False
            End If
        Next
        If FLG Then
            'プライマリスクリーンのサイズを求める
            Dim prScreen As Screen = Screen.PrimaryScreen
            Me.Location = New Point(prScreen.Bounds.Width / 2 - Me.Width / 2 + prScreen.Bounds.Left, prScreen.Bounds.Height / 2 - Me.Height / 2 + prScreen.Bounds.Top)
        End If
        ' The two language menu items are always set as a mutually exclusive pair; a setting
        ' containing "英語" or "English" checks item 28.
        If Language.Contains("英語") Or Language.Contains("English") Then
            ToolStripMenuItem27.Checked = False
            ToolStripMenuItem28.Checked = True
        Else
            ToolStripMenuItem27.Checked = True
            ToolStripMenuItem28.Checked = False
        End If
    End Sub
#End Region

    Private Sub Menu_ReadSQL_Click(sender As System.Object, e As System.EventArgs) Handles Menu_ReadSQL.Click, ToolStripMenuItem15.Click
        ' Does nothing unless a database is selected. Several script files can be chosen and are
        ' joined into one script.
        If Form_Start.IsShown Then
            Form_Start.Close()
        End If
        If SelectedDB <> "" Then

            Dim RSQLFile As New OpenFileDialog()
            RSQLFile.Filter = OpenSQLExp
            RSQLFile.Multiselect = True
            If RSQLFile.ShowDialog() <> DialogResult.Cancel Then

                Dim sql As String = ""
                For Each st As String In RSQLFile.FileNames

                    ' Each file is decoded with its detected encoding, falling back to code page
                    ' 932 when detection returns Nothing.
                    Dim enc As System.Text.Encoding = FileEncoding(st)
                    If enc Is Nothing Then
                        enc = System.Text.Encoding.GetEncoding(932)
                    End If
                    Dim r As System.IO.StreamReader =
                    My.Computer.FileSystem.OpenTextFileReader(st, enc)
                    Dim s1 As String = r.ReadToEnd()

                    ' A ";" is appended when missing so that joined files keep their statements
                    ' separate: "a" followed by "b;" becomes "a;b;". A file ending in ";" plus a
                    ' newline does not end with ";", so it also gets one appended.
                    If Not s1.EndsWith(";") Then
                        s1 += ";"
                    End If

                    sql += s1
                    r.Close()
                Next

                ' The script is skipped when nothing is left after removing semicolons and line
                ' breaks (";\r\n;" becomes ""); spaces or tabs still count as content. The
                ' password comes from the selected Form_Tables tab, and the list is reloaded only
                ' when RunQuery returns "True".
                If Replace(Replace(Replace(sql, ";", ""), vbCrLf, ""), vbLf, "") <> "" Then
                    Dim MyQuery As New SQLiteOperation(Form_Tables.SelectedListView.TabEX.Password, Foreign)
                    Dim ReturnObj As String = MyQuery.RunQuery(SelectedDB, sql, False)
                    If ReturnObj = "True" Then
                        MsgBox("正常終了しました。", vbInformation)
                        Form_Tables.SelectedListView.TabEX.ReLoad()
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub Menu_RunSQL_Click(sender As System.Object, e As System.EventArgs) Handles Menu_Query.Click, ToolStripMenuItem14.Click
        If Form_Start.IsShown Then
            Form_Start.Close()
        End If
        ' The shared default Form_RunSQL instance is shown modelessly, offset 50 pixels from the
        ' main window's top-left corner; Activate brings it forward if it is already open.
        Form_RunSQL.Location = New Point(Me.Left + 50, Me.Top + 50)
        Form_RunSQL.Show()
        Form_RunSQL.Activate()
    End Sub

    Public Overridable Function CreateTable(ByRef TbName As String, ByVal FieldName As String, ByRef dtype As List(Of String), ByRef TargetDB As String, ByRef SQLiteOP As SQLiteOperation, ByVal ReadType As Integer) As Boolean

        ' FieldName holds names separated by "<$#?>". Each name is trimmed and stripped of tabs.
        ' Types come from dtype by row index only when dtype has exactly one entry per name;
        ' otherwise every row is TEXT. For example, "id<$#?>name" with {"INTEGER","TEXT"} gives id
        ' INTEGER and name TEXT, while a one-item dtype makes both rows TEXT.
        Dim F As New Form_Fields(TargetDB, TbName, "")
        With F
            ' With the placeholder new row turned off, the index returned by Rows.Add counts from
            ' 0 and lines up with dtype's indexes.
            .DataGridView1.AllowUserToAddRows = False
            For Each s As String In Split(FieldName, "<$#?>")
                Dim R As Integer = .DataGridView1.Rows.Add
                .DataGridView1.Rows(R).Cells(0).Value = Replace(Trim(s), vbTab, "")
                If Not dtype Is Nothing AndAlso dtype.Count = Split(FieldName, "<$#?>").Length Then
                    .DataGridView1.Rows(R).Cells(1).Value = dtype.Item(R)
                Else
                    .DataGridView1.Rows(R).Cells(1).Value = "TEXT"
                End If
                .DataGridView1.Rows(R).Cells(3).Value = "OK"
                .DataGridView1.Rows(R).Cells(4).Value = "OK"
            Next

            ' The field list sent to SQLiteOP.CreateTable is the dialog's FieldNames, read after
            ' the user edits; reassigning the ByVal FieldName does not reach the caller. The
            ' result is True only when CreateTable returns "True"; cancelling returns False.
            If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                FieldName = .FieldNames
                .Dispose()
                Dim ReturnObj As String = SQLiteOP.CreateTable(TargetDB, TbName, FieldName)
                If ReturnObj <> "True" Then
                    Return False
                Else
                    Return True
                End If
            Else
                .Dispose()
                Return False
            End If
        End With

    End Function

    'SQLite固定
    Public Function CreateTable(ByVal TargetDB As String, ByVal Fields As List(Of Field), ByVal TableName As String) As Boolean
        ' The table name comes from the first field's ParentTableName, so an empty list fails at
        ' Fields(0). Each field line ends with a comma, and the last comma is cut off: two fields
        ' give "CREATE TABLE [T](\r\n<f1>,\r\n<f2>\r\n);".
        Dim SQLiteOP As New SQLiteOperation("", Foreign)
        Dim MySQL As String = "CREATE TABLE [" + Fields(0).ParentTableName + "]("
        For Each F As Field In Fields
            MySQL += vbCrLf + F.GetStatement(False, Field.DBType.SQLite) + ","
        Next
        MySQL = MySQL.Substring(0, MySQL.Length - 1) + vbCrLf + ");"
        Dim ReturnObj As String = SQLiteOP.RunQuery(TargetDB, MySQL, False)
        If ReturnObj <> "True" Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function CreateTable(ByRef TableName As String, ByVal ClassFields As List(Of Field), ByRef TargetDB As String, ByRef SQLiteOP As SQLiteOperation, ByVal auto As Boolean) As Boolean

        ' Fills the Form_Fields grid from Field objects. Column 0 holds the name, 1 the SQLite
        ' type text, 2 the length when above 0, 3 "NG" for unique fields, 4 "OK" for nullable
        ' fields, 5 the default, 6 True for key fields and 8 the comment.
        Dim F As New Form_Fields(TargetDB, TableName, "")
        With F
            .DataGridView1.AllowUserToAddRows = False
            For Each fld As Field In ClassFields
                Dim R As Integer = .DataGridView1.Rows.Add
                .DataGridView1.Rows(R).Cells(0).Value = fld.Name
                .DataGridView1.Rows(R).Cells(1).Value = SQLite.Data.ToStrings(fld.DataType, 0L, Field.DBType.SQLite)

                If fld.ISNullable Then
                    .DataGridView1.Rows(R).Cells(4).Value = "OK"
                Else
                    .DataGridView1.Rows(R).Cells(4).Value = "NG"
                End If


                If fld.Unique Then
                    .DataGridView1.Rows(R).Cells(3).Value = "NG"
                Else
                    .DataGridView1.Rows(R).Cells(3).Value = "OK"
                End If
                .DataGridView1.Rows(R).Cells(8).Value = fld.Comment

                If fld.ISPrimaryKey Then
                    ' PrimaryKey grows by one slot for each key field and stores that field's
                    ' Index. When several key fields auto-increment, the last one wins
                    ' AutoIncrementColumnIndex.
                    ReDim Preserve F.PrimaryKey(UBound(F.PrimaryKey, 1) + 1)
                    F.PrimaryKey(UBound(F.PrimaryKey, 1)) = fld.Index
                    If fld.AutoIncrement Then
                        F.AutoIncrementColumnIndex = fld.Index
                    End If
                    .DataGridView1.Rows(R).Cells(6).Value = True
                End If
                .DataGridView1.Rows(R).Cells(5).Value = fld.DefaultValue

                If fld.CharacterMaxLen > 0 Then
                    .DataGridView1.Rows(R).Cells(2).Value = fld.CharacterMaxLen
                End If

            Next

            ' In auto mode the form is shown invisibly and Button1 is clicked in code so that
            ' FieldNames is produced without user input. FieldNames is read before Close and
            ' Dispose. Without auto, the grid is shown as a modal dialog.
            If auto Then
                .Visible = False
                .Show()
                .Button1.PerformClick()
                Dim FieldNames As String = .FieldNames
                .Close()
                .Dispose()
                Dim ReturnObj As String = SQLiteOP.CreateTable(TargetDB, TableName, FieldNames)
                If ReturnObj <> "True" Then
                    Return False
                Else
                    Return True
                End If
            Else
                If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    Dim FieldNames As String = .FieldNames
                    .Dispose()
                    Dim ReturnObj As String = SQLiteOP.CreateTable(TargetDB, TableName, FieldNames)
                    If ReturnObj <> "True" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    .Dispose()
                    Return False
                End If
            End If
        End With

    End Function

#Region "フォームの読込が終わったときに行うもの"
    Private Sub Menu_File_DropDownOpening(sender As Object, e As EventArgs) Handles Menu_File.DropDownOpening
        ' CSV items are enabled for an active grid window but disabled again when its grid has a
        ' RowCount of 1. Save is enabled only when the grid is modified.
        Dim dgvForm As Form_DataGridView = SelectedForm_DataGridView
        If dgvForm IsNot Nothing Then
            Me.Menu_WriteToCSV.Enabled = True
            Me.Menu_WriteCSVcmma.Enabled = True
            Me.Menu_WriteCSVtab.Enabled = True
            ToolStripMenuItem31.Enabled = True
            If dgvForm.SelectedDGV.Modified Then

                Dim DT As DataTable = dgvForm.dgv.DataSource

                Me.Menu_Save.Enabled = True
            Else
                Me.Menu_Save.Enabled = False
            End If
            If dgvForm.SelectedDGV.RowCount = 1 Then
                Me.Menu_WriteToCSV.Enabled = False
                Me.Menu_WriteCSVcmma.Enabled = False
                Me.Menu_WriteCSVtab.Enabled = False
                ToolStripMenuItem31.Enabled = False
            End If
        Else
            Me.Menu_Save.Enabled = False
            Me.Menu_SaveAs.Enabled = False
            Me.Menu_WriteToCSV.Enabled = False
            Me.Menu_WriteCSVcmma.Enabled = False
            Me.Menu_WriteCSVtab.Enabled = False
            ToolStripMenuItem31.Enabled = False
        End If

        ' This runs after the grid checks, so an active query window re-enables the CSV items even
        ' if a one-row grid disabled them.
        If SelectedForm_MyQuery IsNot Nothing Then
            Me.Menu_WriteToCSV.Enabled = True
            Me.Menu_WriteCSVcmma.Enabled = True
            Me.Menu_WriteCSVtab.Enabled = True
            ToolStripMenuItem31.Enabled = True
        End If

        ' Save As depends only on a selected database, which overrides the disabling done in the
        ' branch above.
        If SelectedDB <> "" Then
            Me.Menu_SaveAs.Enabled = True
        End If

        ' Reload and its toolbar counterpart are enabled only while at least one database is open.
        If OpenDBList.Count > 0 Then
            Me.Menu_ReLoad.Enabled = True
            ToolStripMenuItem2.Enabled = True
        Else
            Me.Menu_ReLoad.Enabled = False
            ToolStripMenuItem2.Enabled = False
        End If

        ToolBtn_ALLSaveEnable()
    End Sub

    Private Sub Menu_Function_DropDownOpening(sender As Object, e As EventArgs) Handles Menu_Function.DropDownOpening
        Dim tablesForm As Form_Tables = Nothing
        Dim DF As Form_DataGridView = Nothing
        ' Looks for the first MDI child whose Name contains "Form_Tables".
        For Each f As Form In Me.MdiChildren
            If InStr(f.Name, "Form_Tables") <> 0 Then
                tablesForm = f
                Exit For
            End If
        Next
        If tablesForm IsNot Nothing Then
            Me.Menu_ReadSQL.Enabled = True
            Me.Menu_Optimization.Enabled = True
            Me.Menu_SQLView.Enabled = True
            ' Table SQL needs either a selected table in that window or an active grid window.
            If tablesForm.SelectedListView.SelectedItems.Count > 0 OrElse SelectedForm_DataGridView IsNot Nothing Then
                Me.Menu_TableSQL.Enabled = True
            Else
                Me.Menu_TableSQL.Enabled = False
            End If
        ElseIf Form_Tables.TabControl1.TabCount > 0 Then
            Me.Menu_ReadSQL.Enabled = True
            Me.Menu_Optimization.Enabled = True
            Me.Menu_SQLView.Enabled = True
            Dim lv As ListView = TabControl1.SelectedTab.Controls(0)
            If lv.SelectedItems.Count > 0 Then
                Me.Menu_TableSQL.Enabled = True
            Else
                Me.Menu_TableSQL.Enabled = False
            End If
        Else
            Me.Menu_ReadSQL.Enabled = False

            Me.Menu_Optimization.Enabled = False
            Me.Menu_SQLView.Enabled = False
        End If

        If SelectedForm_DataGridView IsNot Nothing Then
            ' The net effect is that Show SQL is enabled only when the active grid has unsaved
            ' changes.
            Me.Menu_ShowSQL.Enabled = True
            If SelectedForm_DataGridView.SelectedDGV.Modified Then
                Me.Menu_ShowSQL.Enabled = True
            Else
                Me.Menu_ShowSQL.Enabled = False
            End If
        Else
            Me.Menu_ShowSQL.Enabled = False
        End If

        '表示メニュー
        For Each f As Form In Me.MdiChildren

            ' Search and the SQL window need at least one MDI child whose Name contains
            ' "Form_DataGridView".
            If InStr(f.Name, "Form_DataGridView") <> 0 Then
                DF = f
                Exit For
            End If
        Next
        If DF IsNot Nothing Then
            Me.Menu_Search.Enabled = True
            Me.Menu_ShowSQLWindow.Enabled = True
        Else
            Me.Menu_Search.Enabled = False
            Me.Menu_ShowSQLWindow.Enabled = False
        End If

    End Sub

    Private Sub Menu_NewDB_Click(sender As Object, e As EventArgs) Handles Menu_NewDB.Click, btn_New.Click
        Dim sfd As New SaveFileDialog

        sfd.Filter = SaveSQLiteExp

        ' The order is table name, then field definitions, then file location; an empty name or a
        ' cancel at any step creates nothing.
        Dim s As String = InputBox("テーブル名を入力してください。", "新規テーブルの入力")
        If s <> "" Then
            Dim F As New Form_Fields("", s, "")
            If F.ShowDialog() <> DialogResult.Cancel Then

                If sfd.ShowDialog <> DialogResult.Cancel Then
                    Dim SQLiteOP As New SQLiteOperation("", Foreign)
                    ' The file is created first and the table is added to it; the new database is
                    ' opened only when CreateTable returns "True".
                    SQLiteOP.CreateDB(sfd.FileName)
                    Dim ReturnObj As String = SQLiteOP.CreateTable(sfd.FileName, s, F.FieldNames)
                    If ReturnObj = "True" Then
                        OpenDB(sfd.FileName, "", True, "")
                    End If
                End If
            End If
            F.Dispose()
        End If
    End Sub

    Private Sub Menu_Close_Click(sender As Object, e As EventArgs) Handles Menu_Close.Click
        Me.Close()
    End Sub

    Private Sub Menu_Save_Click(sender As Object, e As EventArgs) Handles Menu_Save.Click

        ' Menu_File_DropDownOpening enables this item only when a grid window is active and
        ' modified.
        SelectedForm_DataGridView.SelectedDGV.Save(True)

    End Sub

    Private Sub Menu_SaveAs_Click(sender As Object, e As EventArgs) Handles Menu_SaveAs.Click
        Dim SF As New SaveFileDialog
        SF.Filter = SaveSQLiteExp
        SF.FileName = Path.GetFileName(SelectedDB)

        If SF.ShowDialog <> DialogResult.Cancel Then
            ' The selected database file is first copied over the chosen path, overwriting any
            ' file already there.
            My.Computer.FileSystem.CopyFile(SelectedDB, SF.FileName, True)
            Dim CreateTableSQL As String = ""
            Dim ColumnName As List(Of String) = New List(Of String)


            ' The SQL that GetSQL returns for each tab of each grid window is joined into one
            ' script and run against the copy, not against SelectedDB.
            For Each f2 As Form In Me.MdiChildren
                If f2.Name.StartsWith("Form_DataGridView") Then
                    Dim f As Form_DataGridView = f2
                    For Each tb As TabPage In f.TabControl1.TabPages
                        Dim d As DataGridViewEx = tb.Controls(0)
                        CreateTableSQL += d.GetSQL
                        ColumnName.Add(Trim(tb.Text))
                    Next
                End If
            Next

            ' The password of the selected Form_Tables tab is used both to run the script and to
            ' open the copy.
            Dim EM As String = CType(Form_Tables.TabControl1.SelectedTab, TabPageEX).Password
            Form_Tables.Button1.PerformClick()

            Dim SQLiteOP As New SQLiteOperation(EM, Foreign)
            ' When the script does not return "True", the handler exits without a message, and the
            ' copied file stays on disk.
            If SQLiteOP.RunQuery(SF.FileName, CreateTableSQL, True) <> "True" Then
                Exit Sub
            End If
            MsgBox(SF.FileName + "に保存しました。", vbInformation)
            OpenDB(SF.FileName, EM, True, "")
        End If
    End Sub
#End Region
End Class
