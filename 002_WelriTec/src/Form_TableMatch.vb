' Shows two tables side by side in DataGridView1 and DataGridView2, lines their rows up by
' primary-key value, colours the cells that differ, and lets the user copy rows from the first
' grid onto the second while collecting matching SQL. Each constructor loads both tables as
' DataTables, drops any ROWID column and passes them to Hikaku. Hikaku builds string-typed copies
' with one row per distinct key in sorted order, plus a trailing WelriTec_SaiField state column.
' On Shown, SetCellColor colours the cells and fills that column, and the filter and mirror
' buttons read it. Mirror adds statements to SQLstr2 until the save menu runs them or writes them
' to a file. Scroll, selection and column-width handlers keep the grids in step, because every
' cross-grid step reaches the other grid by the same row and column index.
Imports System.Data.SQLite
Imports System.Windows.Forms

Public Class Form_TableMatch
    Inherits Form

    ''' <summary>
    ''' Backing field for tbBtn, the tab page this form adds to Form_Main.TabControl2 in Shown and
    ''' removes in FormClosing.
    ''' </summary>
    Private _tbBtn As TabPage

    Public Enum DatabaseType
        SQLite
        MySQL
        SQLServer
        postgreSQL
        Access
        FireBird
    End Enum

    ''' <summary>
    ''' Number of differing cells, not rows. SetCellColor rebuilds it from zero, and Mirror
    ''' subtracts one for each cell it copies in an UPDATE.
    ''' </summary>
    Private saiCount As Integer
    ''' <summary>
    ''' Number of rows whose key is NULL on one side only. SetCellColor rebuilds it, and Mirror
    ''' subtracts one for each INSERT or DELETE it generates.
    ''' </summary>
    Private tuisakuCount As Integer
    ''' <summary>
    ''' Guard read by both SelectionChanged handlers. It stays False until Shown has finished, and
    ''' it is cleared while one grid's selection is copied to the other, so the other handler's echo
    ''' does nothing.
    ''' </summary>
    Private CanSelection As Boolean = False
    ''' <summary>
    ''' Column index of the key, taken from the first table's field list in Hikaku and then used for
    ''' both grids. It stays 0 when no field is flagged as a key.
    ''' </summary>
    Private PrimaryKey As Integer
    Private HasPrimary As Boolean
    ''' <summary>
    ''' Pending SQL for the first and second database. Mirror appends to whichever string it is
    ''' passed, and ToolStripMenuItem1 runs a non-empty batch and empties it when the run succeeds.
    ''' </summary>
    Private SQLstr1 As String
    Private SQLstr2 As String
    Private tbl1 As String
    Private tbl2 As String
    ''' <summary>
    ''' Database and table names stored at the end of Hikaku. The save dialog shows and runs against
    ''' db1name and db2name, and Mirror writes its statements for tbl2.
    ''' </summary>
    Private db1name As String
    Private db2name As String
    ''' <summary>
    ''' Set only by the multi-database constructor, and read in Hikaku by the MySQL, PostgreSQL and
    ''' SQL Server schema readers.
    ''' </summary>
    Private MyHost As String '反映時使用
    Private MyUser As String '反映時使用
    ''' <summary>
    ''' Window-menu entry created in Load; Activated clicks it and FormClosing disposes it.
    ''' </summary>
    Private tm As ToolStripMenuItem
    Private CommandLineFlg As Boolean
    ''' <summary>
    ''' Passwords for the two SQLite files. Mirror chooses one by the target grid's name, and the
    ''' save menu opens each database with its own password.
    ''' </summary>
    Private Password1 As String
    Private Password2 As String
    ''' <summary>
    ''' Kind of the first database, set only by the second constructor.
    ''' </summary>
    Private dtp As DatabaseType

    ''' <summary>
    ''' Intercepts message &amp;H112, masking the command code in WParam with &amp;HFFF0 before
    ''' matching it. Every branch still passes the message on to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H112 Then

            'ボタンのイベントを取得
            Dim Button As Integer

            '押されたボタンのイベント
            Dim P As System.IntPtr = m.WParam
            Button = P.ToInt32 And &HFFF0

            Select Case Button
                Case Is = &HF020
                    MyBase.WndProc(m)

                ' For this code, AllWinMax runs first and then the base class handles the message.
                Case Is = &HF030
                    AllWinMax()
                    MyBase.WndProc(m)

                ' For this code the form gets its own control box back, and the close and cascade
                ' toolbar buttons are hidden, the same state Shown sets when the form is not
                ' maximized.
                Case Is = &HF120
                    Me.ControlBox = True
                    ToolStripButton12.Visible = False
                    ToolStripButton13.Visible = False
                    MyBase.WndProc(m)

                Case Else
                    MyBase.WndProc(m)
            End Select

        Else
            MyBase.WndProc(m)
        End If

    End Sub

    Public Property tbBtn() As TabPage
        Get
            Return _tbBtn
        End Get

        Set(ByVal value As TabPage)
            _tbBtn = value
        End Set
    End Property

    'SQLite用コンストラクタ
    Public Sub New(ByVal db1 As String, ByVal Table1 As String, ByVal Pass1 As String, ByVal db2 As String, ByVal Table2 As String, ByVal Pass2 As String, ByVal WHERE As String, Optional ByVal CommandLine As Boolean = False)
        MyBase.New()

        InitializeComponent()

        ' Kept because Mirror and the save menu open both SQLite files again later with these
        ' passwords.
        Password1 = Pass1
        Password2 = Pass2
        CommandLineFlg = CommandLine

        ' Load and Activated rely on Form_Main being the parent, for its window menu, its MDI
        ' child list and its tab strip.
        Me.MdiParent = Form_Main

        Dim tm1 As DataTable
        Dim tm2 As DataTable

        Dim sl As SQLiteOperation
        Dim sl2 As SQLiteOperation

        If Table1 = Table2 Then
            Me.Text = Table1 & "の比較結果"
        Else
            Me.Text = Table1 & "と" & Table2 & "の比較結果"
        End If

        'OpenTableは必然的に、ROWIDを含んでしまうので。あとで外す
        sl = New SQLiteOperation(Pass1, Module_Common.Foreign)
        ' Tables(0) of the returned DataSet holds the rows. The same WHERE text is applied to both
        ' tables, so it must be valid for each of them.
        tm1 = (sl.OpenTable(db1, Table1, 0, False, WHERE)).Tables(0)
        sl2 = New SQLiteOperation(Pass2, Module_Common.Foreign)
        tm2 = (sl2.OpenTable(db2, Table2, 0, False, WHERE)).Tables(0)

        ' Removed so that the ROWID column is neither copied into the grids nor compared like a
        ' data column.
        If tm1.Columns("ROWID") IsNot Nothing Then
            tm1.Columns.Remove(tm1.Columns("ROWID"))
        End If

        If tm2.Columns("ROWID") IsNot Nothing Then
            tm2.Columns.Remove(tm2.Columns("ROWID"))
        End If

        Hikaku(db1, tm1, Table1, Pass1, db2, tm2, Table2, Pass2, DatabaseType.SQLite)
    End Sub

    ''' <summary>
    ''' Loads the first table from the chosen kind of database and the second one always from a
    ''' SQLite file, then compares them. Only the SQLite branch applies WHERE to the first table,
    ''' while the second table always gets it.
    ''' </summary>
    Public Sub New(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal Database As String, ByVal Table As String, ByVal SQLiteFileName As String, ByVal SQLitePassword As String, ByVal Table_SQLite As String, ByVal WHERE As String, ByVal DBType As DatabaseType)
        MyBase.New()

        InitializeComponent()

        Me.MdiParent = Form_Main

        Dim tm1 As DataTable
        Dim tm2 As DataTable

        If Table = Table_SQLite Then
            Me.Text = Table & "の比較結果"
        Else
            Me.Text = Table & "と" & Table_SQLite & "の比較結果"
        End If

        ' Every DatabaseType member has a branch below, so tm1 is set for any defined value.
        tm1 = Nothing

        Select Case DBType
            Case DatabaseType.Access
                tm1 = OpenMDB(Database, Table, "").Tables(0)
            Case DatabaseType.FireBird
                tm1 = OpenFDB(Database, Table).Tables(0)
            Case DatabaseType.MySQL
                tm1 = GetDataSet4MySQL(Host, User, Password, Database, Table).Tables(0)
            Case DatabaseType.postgreSQL
                tm1 = GetDataSet4postgre(Host, User, Password, Database, Table, 5432).Tables(0)
            Case DatabaseType.SQLite
                Dim sl As SQLiteOperation
                sl = New SQLiteOperation(Password, Module_Common.Foreign)
                tm1 = (sl.OpenTable(Database, Table, 0, False, WHERE)).Tables(0)
            Case DatabaseType.SQLServer
                tm1 = GetDataSet4SQLServer(Host, User, Password, Database, Table).Tables(0)
        End Select


        Dim sl2 As SQLiteOperation

        'OpenTableは必然的に、ROWIDを含んでしまうので。あとで外す
        sl2 = New SQLiteOperation(SQLitePassword, Module_Common.Foreign)
        tm2 = (sl2.OpenTable(SQLiteFileName, Table_SQLite, 0, False, WHERE)).Tables(0)

        ' Only the second password is stored here. The first one is passed straight to Hikaku for
        ' reading the schema.
        Password2 = SQLitePassword

        dtp = DBType

        ' Hikaku reads these fields for the MySQL, PostgreSQL and SQL Server schema calls, so they
        ' must be set before it is called.
        MyHost = Host
        MyUser = User

        If tm1.Columns("ROWID") IsNot Nothing Then
            tm1.Columns.Remove(tm1.Columns("ROWID"))
        End If

        If tm2.Columns("ROWID") IsNot Nothing Then
            tm2.Columns.Remove(tm2.Columns("ROWID"))
        End If

        Hikaku(Database, tm1, Table, Password, SQLiteFileName, tm2, Table_SQLite, SQLitePassword, DBType)
    End Sub

    ''' <summary>
    ''' Builds the two aligned tables shown in the grids. It finds the key column from the first
    ''' table's schema and merges the key values of both tables. It then sorts them by the key
    ''' column's type and drops adjacent duplicates. For each key it copies the first matching row
    ''' from each side, or leaves an all-NULL row where a side lacks that key. Example: keys 1,3 on
    ''' one side and 2,3 on the other give rows 1,2,3 in both grids. Row 2 is empty in the first
    ''' grid and row 1 in the second.
    ''' </summary>
    Private Sub Hikaku(ByVal db1 As String, ByVal dt1 As DataTable, ByVal table1 As String, ByVal Pass1 As String, ByVal db2 As String, ByVal dt2 As DataTable, ByVal table2 As String, ByVal Pass2 As String, ByVal DBType As DatabaseType)
        Dim i As Integer

        Dim dt1new, dt2new As DataTable
        Dim PrimaryKey_DataType As String
        Dim PrimaryKey_Data() As String

        ' The Access and Firebird readers return the field list, while the MySQL, PostgreSQL and
        ' SQL Server readers are given sq as an argument.
        Dim sq As List(Of WelriTec.SQLite.Field) = Nothing

        Dim di1 As DataRow
        Dim di2 As DataRow

        Dim SortKeys As List(Of String)

        Dim sl As SQLiteOperation

        'プライマリキーを取得
        Select Case DBType
            Case DatabaseType.Access
                sq = GetMDBFieldsToSQLiteFiled(db1, table1, Pass1)
            Case DatabaseType.FireBird
                sq = GetFDBFieldsToSQLiteFiled(db1, table1)
            Case DatabaseType.MySQL
                SetMySQLSchema(MyHost, MyUser, Pass1, db1, table1, sq)
            Case DatabaseType.postgreSQL
                SetpostgreSchema(MyHost, MyUser, Pass1, db1, table1, sq, 5432)
            Case DatabaseType.SQLite
                sl = New SQLiteOperation(Pass1, Module_Common.Foreign)
                sq = sl.GetFields(db1, table1, False, False)
            Case DatabaseType.SQLServer
                SetSQLServerSchema(MyHost, MyUser, Pass1, db1, table1, sq)
        End Select

        'プライマリキーの列番号を取得
        PrimaryKey = 0
        ' Only the first field flagged as a key is used, so for a composite key the later key
        ' columns are ignored. With no flagged field the comparison uses column 0.
        HasPrimary = False
        For Each fd As WelriTec.SQLite.Field In sq
            If fd.ISPrimaryKey Then
                '取得
                PrimaryKey = fd.Index
                HasPrimary = True
                Exit For
            End If
        Next

        '同じ構造のテーブルを作成
        dt1new = New DataTable(db1)
        dt2new = New DataTable(db2)

        ' Columns added by name only are String-typed, so every copied value becomes text. All
        ' later comparisons, and the RowFilter on WelriTec_SaiField, work on strings.
        For Each DC As DataColumn In dt1.Columns
            dt1new.Columns.Add(DC.Caption)
        Next
        ' Extra last column holding each row's state: a count of differing cells, -1 for a row
        ' present on one side only, or -2 once mirrored. Loops that stop at Columns.Count - 2 rely
        ' on it being last.
        dt1new.Columns.Add("WelriTec_SaiField")

        For Each DC As DataColumn In dt2.Columns
            dt2new.Columns.Add(DC.Caption)
        Next
        dt2new.Columns.Add("WelriTec_SaiField")

        'プライマリキーを配列に入れる
        'その前にソート
        ReDim PrimaryKey_Data(dt1.Rows.Count + (dt2.Rows.Count) - 1)
        i = 0
        For Each DR As DataRow In dt1.Rows
            ' A NULL key is stored as an empty string, which is how the sort branches and the
            ' refill loops recognise it later.
            If DR(PrimaryKey) Is System.DBNull.Value Then
                PrimaryKey_Data(i) = ""
            Else
                PrimaryKey_Data(i) = CStr(DR(PrimaryKey))
            End If
            i = i + 1
        Next
        For Each DR As DataRow In dt2.Rows
            If DR(PrimaryKey) Is System.DBNull.Value Then
                PrimaryKey_Data(i) = ""
            Else
                PrimaryKey_Data(i) = CStr(DR(PrimaryKey))
            End If
            i = i + 1
        Next

        'ソート
        PrimaryKey_DataType = dt1.Columns(PrimaryKey).DataType.Name
        If InStr(PrimaryKey_DataType, "Int") Then
            Dim sortBuff() As Long
            ' Empty keys are counted and kept out of the Long buffer, because CLng cannot convert
            ' an empty string.
            Dim emptyCount As Integer = 0
            For Each pk As String In PrimaryKey_Data
                If pk = "" Then
                    emptyCount = emptyCount + 1
                End If
            Next
            ReDim sortBuff(PrimaryKey_Data.Length - emptyCount - 1)
            Dim n As Integer = 0
            For i = 0 To PrimaryKey_Data.Length - 1
                If PrimaryKey_Data(i) <> "" Then
                    sortBuff(n) = CLng(PrimaryKey_Data(i))
                    n = n + 1
                End If
            Next

            Array.Sort(sortBuff)

            ' NULL keys stay as empty strings and go first.
            For i = 0 To emptyCount - 1
                PrimaryKey_Data(i) = ""
            Next
            For i = 0 To sortBuff.Length - 1
                ' Example: merged keys "3","","1","3" give emptyCount 1 and a sorted buffer of
                ' 1,3,3, so the array becomes "","1","3","3".
                PrimaryKey_Data(emptyCount + i) = sortBuff(i)
            Next
        ElseIf PrimaryKey_DataType = "Double" Then
            Dim sortBuff() As Double
            ReDim sortBuff(PrimaryKey_Data.Length - 1)
            For i = 0 To PrimaryKey_Data.Length - 1
                ' NULL keys become negative infinity so that they sort before every real value,
                ' and they are turned back into empty strings after sorting.
                sortBuff(i) = If(PrimaryKey_Data(i) = "", Double.NegativeInfinity, CDbl(PrimaryKey_Data(i)))
            Next

            Array.Sort(sortBuff)

            ' NULL keys stay as empty strings and go first.
            For i = 0 To sortBuff.Length - 1
                ' Example: keys "2.5","","1" sort to -Infinity,1,2.5 and come back as
                ' "","1","2.5".
                PrimaryKey_Data(i) = If(Double.IsNegativeInfinity(sortBuff(i)), "", CStr(sortBuff(i)))
            Next
        ElseIf PrimaryKey_DataType = "String" Then
            ' Array.Sort on a string array uses the default culture-aware comparison, and empty
            ' strings sort before all others.
            Array.Sort(PrimaryKey_Data)
        End If

        '同じキーを取り除く
        SortKeys = New List(Of String)
        ' Each key is compared only with the last key kept, so this relies on equal keys being
        ' adjacent. Example: "","1","3","3" becomes "","1","3", and a key found in both tables
        ' yields a single aligned row.
        For Each pkey As String In PrimaryKey_Data
            If SortKeys.Count <> 0 Then
                If SortKeys(SortKeys.Count - 1) = pkey Then
                    '同じ
                Else
                    SortKeys.Add(pkey)
                End If
            Else
                SortKeys.Add(pkey)
            End If

        Next

        '再充填
        For Each key As String In SortKeys
            ' One new row per key, added even when no row matches. It then keeps all its cells
            ' NULL, and that empty row is what marks a key missing from this side.
            di1 = dt1new.NewRow()

            For Each di1t As DataRow In dt1.Rows
                ' An empty key never matches a row. For non-string key types every row is skipped,
                ' and a row whose key is NULL is skipped for every key.
                If dt1.Columns(PrimaryKey).DataType.Name <> "String" AndAlso key = "" Then
                    Continue For
                Else
                    If di1t(PrimaryKey) Is DBNull.Value Then
                        Continue For
                    End If
                End If

                ' The Object cell value is compared with the key text by late binding. Only the
                ' first matching row is copied, so a later row with the same key is not shown.
                If di1t(PrimaryKey) = key Then

                    '追加
                    For i = 0 To dt1new.Columns.Count - 2
                        ' The copy loop stops at Columns.Count - 2 because WelriTec_SaiField has
                        ' no column in the loaded table.
                        di1(i) = di1t(i)
                    Next
                    Exit For
                End If
            Next

            dt1new.Rows.Add(di1)
        Next

        ' Same refill for the second table, using the key index from the first table's schema and
        ' the type of the second table's key column.
        For Each key As String In SortKeys
            di2 = dt2new.NewRow()

            For Each di2t As DataRow In dt2.Rows
                If dt2.Columns(PrimaryKey).DataType.Name <> "String" AndAlso key = "" Then
                    Continue For
                Else
                    If di2t(PrimaryKey) Is DBNull.Value Then
                        Continue For
                    End If
                End If

                If di2t(PrimaryKey) = key Then

                    '追加
                    For i = 0 To dt2new.Columns.Count - 2
                        di2(i) = di2t(i)
                    Next

                    Exit For
                End If
            Next

            dt2new.Rows.Add(di2)
        Next

        ' The grids bind to the rebuilt tables. SetCellColor and Tool_SaiFilter later read
        ' DataSource back as a DataTable to write the state column and set RowFilter.
        DataGridView1.DataSource = dt1new
        ' The Tag holds the database name that the SelectionChanged handlers append to the window
        ' title.
        DataGridView1.Tag = db1

        DataGridView2.DataSource = dt2new
        DataGridView2.Tag = db2

        TextBox1.Text = db1 & "[" & table1 & "]"
        TextBox2.Text = db2 & "[" & table2 & "]"

        db1name = db1
        db2name = db2
        tbl1 = table1
        tbl2 = table2

        ' Maximizing here means Shown finds the form maximized and leaves the close and cascade
        ' buttons visible.
        Me.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Copies a width change onto the same column of the other grid. The bound uses Count - 2, so
    ''' indexes at or past the other grid's last column, which holds the hidden state, are skipped.
    ''' </summary>
    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        If e.Column.Index <= DataGridView2.Columns.Count - 2 Then
            DataGridView2.Columns(e.Column.Index).Width = e.Column.Width
        End If
    End Sub

    Private Sub DataGridView2_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView2.ColumnWidthChanged
        If e.Column.Index <= DataGridView1.Columns.Count - 2 Then
            DataGridView1.Columns(e.Column.Index).Width = e.Column.Width
        End If
    End Sub

    ''' <summary>
    ''' Draws a mark in the row header. A row gets ★ plus the number of orange cells in it, or ☆
    ''' when the key cell is light grey in either grid, meaning the row exists on one side only.
    ''' Rows with neither stay blank; a row with two orange cells shows ★2. DataGridView2 is read at
    ''' the same row index, so both grids must keep the same rows in the same order.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Dim rowy As String

        Dim saicell As Integer

        ' The row-header area, narrowed by 4 pixels so that right-aligned text stays off the edge.
        Dim rect As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, sender.RowHeadersWidth - 4, sender.Rows(e.RowIndex).Height)

        '変更した列数を数えて表示
        saicell = 0
        For Each DC As DataGridViewCell In DataGridView1.Rows(e.RowIndex).Cells
            If DC.Style.BackColor = Color.Orange Then
                saicell = saicell + 1
            End If
        Next

        rowy = "★" & saicell.ToString

        'UPDATE
        If DataGridView1.Rows(e.RowIndex).Cells(PrimaryKey).Style.BackColor = Color.LightGray _
            Or DataGridView2.Rows(e.RowIndex).Cells(PrimaryKey).Style.BackColor = Color.LightGray Then
            rowy = "☆"
        End If

        If saicell >= 1 Or rowy = "☆" Then
            TextRenderer.DrawText(e.Graphics, rowy, sender.RowHeadersDefaultCellStyle.Font, rect, sender.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If

    End Sub

    ''' <summary>
    ''' Guard for the two Scroll handlers. Setting the other grid's position raises that grid's
    ''' Scroll event, and this flag makes the echo return at once; Tool_SaiFilter also clears it
    ''' while it changes the row filter.
    ''' </summary>
    Private CanScroll As Boolean = True

    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        If CanScroll = True Then
            CanScroll = False
            DataGridView2.FirstDisplayedScrollingRowIndex = DataGridView1.FirstDisplayedScrollingRowIndex
            DataGridView2.HorizontalScrollingOffset = DataGridView1.HorizontalScrollingOffset
            CanScroll = True
        End If
    End Sub

    Private Sub DataGridView2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView2.Scroll
        If CanScroll = True Then
            CanScroll = False
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView2.FirstDisplayedScrollingRowIndex
            DataGridView1.HorizontalScrollingOffset = DataGridView2.HorizontalScrollingOffset
            CanScroll = True
        End If
    End Sub

    ''' <summary>
    ''' Clicks this form's Window-menu entry and selects its tab whenever the form is activated. The
    ''' tab is found by its Tag, which Shown sets to this form's Name.
    ''' </summary>
    Private Sub Form_TableMatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Mono raises Activated for an MDI child before Load has made tm.
        If tm IsNot Nothing Then tm.PerformClick()

        Dim myTab As TabPage
        For Each myTab In Form_Main.TabControl2.TabPages
            If myTab.Tag = Me.Name Then
                Form_Main.TabControl2.SelectedTab = myTab
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs once the grids are bound and shown. It colours the differences and fills the state
    ''' column, turns off column sorting and sizes the rows. It then shows the counts and enables
    ''' selection syncing, and turns on the filter and mirror buttons only when differences exist.
    ''' </summary>
    Private Sub Form_TableMatch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        SetCellColor(True)

        Dim DC As DataGridViewColumn
        ' Sorting is turned off because every cross-grid lookup pairs rows by index, and sorting
        ' one grid would break the pairing.
        For Each DC In DataGridView1.Columns
            DC.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        For Each DC In DataGridView2.Columns
            DC.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        '幅を自動設定にすると時間掛かりすぎ
        Try
            ' Only column 10 is auto-sized, and the Try swallows the exception raised when the
            ' grid has fewer than 11 columns.
            DataGridView1.AutoResizeColumn(10)
        Catch ex As Exception

        End Try
        DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
        DataGridView2.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)

        SetStatusBarMsg()

        ' Enabled only now, so selection events raised while the grids were filled are not copied
        ' across.
        CanSelection = True

        'Hide
        If DataGridView1.Columns("WelriTec_SaiField") IsNot Nothing Then
            ' The state column stays in the data for RowFilter and Mirror but is hidden from the
            ' user.
            DataGridView1.Columns("WelriTec_SaiField").Visible = False
        End If
        If DataGridView2.Columns("WelriTec_SaiField") IsNot Nothing Then
            DataGridView2.Columns("WelriTec_SaiField").Visible = False
        End If

        '抽出ボタンのセット
        If ToolStripStatusLabel1.Text = "差異はありません。" Then
            ' SetStatusBarMsg writes exactly this status text only when both counters are 0.
            MsgBox("二つのテーブルは同一です。", MsgBoxStyle.Information)
        Else
            ToolStripButton8.Enabled = True
            ToolStripButton9.Enabled = True
            Tool_SaiFilter.Enabled = True
        End If

        ' Adds a tab for this form to the main window. Its Tag is this form's Name, which Load
        ' made unique, so Activated can find the tab again.
        If DataGridView1 IsNot Nothing Then
            tbBtn = New TabPage
            tbBtn.Tag = Me.Name
            tbBtn.Text = "テーブルの比較結果"

            Form_Main.TabControl2.TabPages.Add(tbBtn)
            Form_Main.TabControl2.SelectedTab = tbBtn
        End If

        If Me.WindowState <> FormWindowState.Maximized Then
            ToolStripButton12.Visible = False
            ToolStripButton13.Visible = False
            Me.ControlBox = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the status text from the two counters. Example: tuisakuCount 2 and saiCount 0 give
    ''' "2個の追加と削除がありました。変更はありません。", and both at 0 give only the no-difference text that other
    ''' methods compare against.
    ''' </summary>
    Private Sub SetStatusBarMsg()
        Dim StatusText As String
        Dim StatusText1 As String
        Dim StatusText2 As String

        If tuisakuCount = 0 Then
            StatusText1 = "追加削除はありません。"
        Else
            StatusText1 = tuisakuCount & "個の追加と削除がありました。"

        End If
        If saiCount = 0 Then
            StatusText2 = "変更はありません。"
        Else
            StatusText2 = saiCount & "個の変更がありました。"
        End If

        If tuisakuCount = 0 And saiCount = 0 Then
            StatusText = "差異はありません。"
        Else
            StatusText = StatusText1 & StatusText2
        End If

        ToolStripStatusLabel1.Text = StatusText
    End Sub

    ''' <summary>
    ''' Compares cells at the same row and column in both grids and recounts from zero. saiCount
    ''' counts differing cells, not rows, and tuisakuCount counts rows whose key is NULL on either
    ''' side. With SetSai False the colours and counters are refreshed but WelriTec_SaiField is
    ''' left alone, so -2 marks survive.
    ''' </summary>
    Private Sub SetCellColor(ByVal SetSai As Boolean)
        Dim i, j As Integer
        Dim dt1 As DataTable
        Dim dt2 As DataTable
        Dim gdc1r As DataGridViewCell

        Dim ri As Integer

        Dim gr As DataGridViewRow
        Dim gr2 As DataGridViewRow

        'カウンタの初期化
        saiCount = 0
        tuisakuCount = 0

        ' Both DataSources are the tables built in Hikaku. The state column is written through
        ' them so that RowFilter sees the values.
        dt1 = DataGridView1.DataSource
        dt2 = DataGridView2.DataSource

        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows.Count > i Then
                ' Stops at Count - 2 so the state column is never compared or coloured.
                For j = 0 To DataGridView1.Columns.Count - 2
                    Try
                        ' When both cells have values that differ, both turn orange and the
                        ' difference is counted. A value on one side only turns the NULL side
                        ' light grey and is not counted. Any exception, such as a row index past
                        ' the end of DataGridView2, is swallowed so the scan continues.
                        If DataGridView1.Rows(i).Cells(j).Value IsNot System.DBNull.Value And DataGridView2.Rows(i).Cells(j).Value IsNot System.DBNull.Value Then
                            If DataGridView1.Rows(i).Cells(j).Value <> DataGridView2.Rows(i).Cells(j).Value Then
                                DataGridView1.Rows(i).Cells(j).Style.BackColor = Color.Orange

                                DataGridView1.Rows(i).Cells(j).Style.SelectionBackColor = GetNotColor(Color.Orange)

                                DataGridView2.Rows(i).Cells(j).Style.BackColor = Color.Orange

                                DataGridView2.Rows(i).Cells(j).Style.SelectionBackColor = GetNotColor(Color.Orange)


                                saiCount = saiCount + 1
                            End If
                        ElseIf DataGridView1.Rows(i).Cells(j).Value Is System.DBNull.Value And DataGridView2.Rows(i).Cells(j).Value Is System.DBNull.Value Then
                            '双方にナシ
                        ElseIf DataGridView1.Rows(i).Cells(j).Value Is System.DBNull.Value Then
                            DataGridView1.Rows(i).Cells(j).Style.BackColor = Color.LightGray
                        ElseIf DataGridView2.Rows(i).Cells(j).Value Is System.DBNull.Value Then
                            DataGridView2.Rows(i).Cells(j).Style.BackColor = Color.LightGray
                        End If
                    Catch ex As Exception

                    End Try

                Next

                'カウンタの値を記録
                If SetSai = True Then
                    ' The number of orange cells in the row goes into the state column of both
                    ' tables, so two orange cells store 2 on both sides. The DataTable row is
                    ' reached by the grid index, and SetCellColor(True) is only called from Shown,
                    ' before any filter is set.
                    If i < DataGridView1.Rows.Count Then
                        ri = 0
                        For Each gdc1r In DataGridView1.Rows(i).Cells
                            If gdc1r.Style.BackColor = Color.Orange Then
                                ri = ri + 1
                            End If
                        Next

                        dt1.Rows(i)(DataGridView1.Columns.Count - 1) = ri
                        dt2.Rows(i)(DataGridView2.Columns.Count - 1) = ri
                    End If
                End If

            End If

            'ここまでが１ループです

        Next

        ' Runs after the count pass, so "-1" replaces the count for rows present on only one side.
        ' A row with no key on either side (a mirrored DELETE) is on neither side.
        For Each gr In DataGridView1.Rows
            '削除された、または、追加された行を探す
            If gr.Cells(PrimaryKey).Value Is System.DBNull.Value And DataGridView2.Rows(gr.Index).Cells(PrimaryKey).Value IsNot System.DBNull.Value Then
                tuisakuCount = tuisakuCount + 1

                If SetSai = True Then
                    ' Stored as the text -1 because the column is string-typed; Mirror later reads
                    ' it with CLng.
                    dt1.Rows(gr.Index)(DataGridView1.Columns.Count - 1) = "-1"
                    dt2.Rows(gr.Index)(DataGridView2.Columns.Count - 1) = "-1"
                End If

            End If
        Next

        ' Second pass for rows whose key is NULL in DataGridView2 but present in DataGridView1, so
        ' each one-sided row is counted once across the two passes.
        For Each gr2 In DataGridView2.Rows
            If gr2.Cells(PrimaryKey).Value Is System.DBNull.Value And DataGridView1.Rows(gr2.Index).Cells(PrimaryKey).Value IsNot System.DBNull.Value Then
                tuisakuCount = tuisakuCount + 1

                If SetSai = True Then
                    dt1.Rows(gr2.Index)(DataGridView1.Columns.Count - 1) = "-1"
                    dt2.Rows(gr2.Index)(DataGridView2.Columns.Count - 1) = "-1"
                End If

            End If
        Next

    End Sub

#Region "DataGridView選択"

    ''' <summary>
    ''' Switches the split between side by side and stacked and puts the splitter at half the new
    ''' width or height. The button's text and image then show the layout the next click will give.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If SplitContainer1.Orientation = Orientation.Horizontal Then
            SplitContainer1.Orientation = Orientation.Vertical
            SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2)
            ToolStripButton1.Text = "上下に分割"

            ToolStripButton1.Image = My.Resources.application_tile_vertical

        Else
            SplitContainer1.Orientation = Orientation.Horizontal
            SplitContainer1.SplitterDistance = CInt(SplitContainer1.Height / 2)
            ToolStripButton1.Text = "左右に分割"

            ToolStripButton1.Image = My.Resources.application_tile_horizontal
        End If

    End Sub

    ''' <summary>
    ''' Halves the splitter, registers this form in the main Window menu and colours alternate rows.
    ''' It names the form Form_TableMatch plus one more than the number of MDI children whose name
    ''' starts with that text, and the tab's Tag later matches this name.
    ''' </summary>
    Private Sub Form_TableMatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2)

        ' ToolStripMenuItemEX is given this form; Activated clicks the item and FormClosing
        ' disposes it.
        tm = New ToolStripMenuItemEX(Me)
        Form_Main.Menu_Window.DropDownItems.Add(tm)

        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        DataGridView2.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        Dim i As Integer = 1
        Dim ChildForm As Form
        For Each ChildForm In Form_Main.MdiChildren
            If ChildForm.Name.StartsWith("Form_TableMatch") = True Then
                i = i + 1
            End If
        Next

        Me.Name = "Form_TableMatch" & i

    End Sub

    ''' <summary>
    ''' Replaces any " - " suffix of the title with the Tag of the grid that raised the event, then
    ''' copies the selection. DataGridView2's selection is cleared, and the whole row at the same
    ''' index is selected for each selected cell. CanSelection stops DataGridView2's handler from
    ''' copying back meanwhile, and the Try skips indexes the other grid lacks.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged

        Dim parenttext As String = Trim(Split(Me.Text, " - ")(0))

        Me.Text = parenttext & " - " & sender.Tag

        If CanSelection = True Then
            CanSelection = False

            Dim DC As DataGridViewCell
            For Each DC In DataGridView2.SelectedCells
                DC.Selected = False
            Next

            For Each DC In DataGridView1.SelectedCells
                Try
                    DataGridView2.Rows(DC.RowIndex).Selected = True

                Catch ex As Exception

                End Try

            Next

            CanSelection = True
        End If

    End Sub

    ''' <summary>
    ''' Same as the DataGridView1 handler, copying the selection in the other direction.
    ''' </summary>
    Private Sub DataGridView2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.SelectionChanged

        Dim parenttext As String = Trim(Split(Me.Text, " - ")(0))

        Me.Text = parenttext & " - " & sender.Tag

        If CanSelection = True Then
            CanSelection = False
            Dim DC As DataGridViewCell
            For Each DC In DataGridView1.SelectedCells
                DC.Selected = False
            Next

            For Each DC In DataGridView2.SelectedCells
                Try
                    DataGridView1.Rows(DC.RowIndex).Selected = True

                Catch ex As Exception

                End Try
            Next

            CanSelection = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Switches between showing only rows whose state is not 0 and showing all rows. Turning the
    ''' filter off first selects the first row of DataGridView1 not marked -2. It then resets -2
    ''' marks to 0, so mirrored rows drop out the next time the filter is on. Scroll syncing is
    ''' paused while the views change.
    ''' </summary>
    Private Sub Tool_SaiFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tool_SaiFilter.Click
        Dim dt1 As DataTable
        Dim dt2 As DataTable

        Dim dv1 As DataView
        Dim dv2 As DataView

        CanScroll = False

        ' Runs when differences remain, or when the filter is on, so an active filter can always
        ' be turned off.
        If ToolStripStatusLabel1.Text <> "差異はありません。" Or Tool_SaiFilter.Text = "元に戻す" Then
            dt1 = DataGridView1.DataSource

            dv1 = dt1.DefaultView
            dt2 = DataGridView2.DataSource
            dv2 = dt2.DefaultView

            ' The filter compares text because the column is string-typed. Rows marked -1 or -2
            ' therefore stay visible along with rows that have counted differences.
            If dv1.RowFilter = "" Then
                '抽出開始

                dv1.RowFilter = "WelriTec_SaiField <> '0'"
                dv2.RowFilter = "WelriTec_SaiField <> '0'"

                Tool_SaiFilter.Text = "元に戻す"
            Else
                '抽出を元に戻す

                '選択を全部外す
                For Each DGV2CR As DataGridViewRow In DataGridView2.SelectedRows
                    DGV2CR.Selected = False
                Next

                For Each DGV2CR As DataGridViewRow In DataGridView1.Rows
                    ' Late-bound comparison of the text state cell with the number -2.
                    If DGV2CR.Cells("WelriTec_SaiField").Value <> -2 Then
                        DGV2CR.Selected = True
                        DataGridView1.CurrentCell = DGV2CR.Cells(0)
                        Exit For
                    End If
                Next

                dv1.RowFilter = ""
                dv2.RowFilter = ""

                Tool_SaiFilter.Text = "差異のあるデータを抜き出す"

                'RowFilterを掛けると必ず"-2"の行にスクロールされるので、この様な対策をしておく
                For Each DGV2CR As DataGridViewRow In DataGridView1.Rows
                    If DGV2CR.Cells("WelriTec_SaiField").Value = -2 Then
                        DGV2CR.Cells("WelriTec_SaiField").Value = "0"
                        DataGridView2.Rows(DGV2CR.Index).Cells("WelriTec_SaiField").Value = "0"
                    End If
                Next

            End If

            ' Recounts after the view changed so that the colours and the status text match the
            ' grids.
            SetCellColor(False)

            '抽出ボタンのセット
            If ToolStripStatusLabel1.Text = "差異はありません。" And Tool_SaiFilter.Text = "差異のあるデータを抜き出す" Then
                ' The button is only disabled once the filter is off and no differences remain, so
                ' a filtered view can still be switched back.
                Tool_SaiFilter.Enabled = False
            End If

        End If

        CanScroll = True
    End Sub

    ''' <summary>
    ''' Copies the given rows from DataGridView1 into dgv and appends matching SQL for tbl2 to
    ''' SQLstr. The row state picks the statement: &gt;0 gives an UPDATE of the orange cells, -1
    ''' with the source key present gives an INSERT, and -1 without it a DELETE. Positions in the two
    ''' grids must still match, because target cells are reached by the source row index.
    ''' </summary>
    Private Sub Mirror(ByVal dgv As DataGridView, ByRef SQLstr As String, ByVal TargetRows() As DataGridViewRow)

        Dim isRecord As Boolean
        Dim Pass As String
        Dim sql As SQLiteOperation

        Pass = ""
        If dgv.Name = "DataGridView1" Then
            Pass = Password1
        Else
            Pass = Password2
        End If
        sql = New SQLiteOperation(Pass, Module_Common.Foreign)
        isRecord = True

        ' isRecord starts True and turns False once a row takes the UPDATE or INSERT branch. The
        ' DELETE check below needs it True, and its Else resets it for the next row.
        For Each dgvr As DataGridViewRow In TargetRows

            ' A row already mirrored (-2) is not mirrored again.
            If dgvr.Cells(dgvr.Cells.Count - 1).Value = -2 Then Continue For

            If CLng(dgvr.Cells(dgvr.Cells.Count - 1).Value) > 0 Then
                '追加かどうか？

                isRecord = False

                'UPDATE
                Dim SQ1 As String = "UPDATE [" & tbl2 & "] SET ["
                Dim hasChng As Boolean = False
                ' The WHERE clause uses the key from the target row at the same index, so an
                ' UPDATE needs that key on both sides.
                Dim SW As String = " WHERE [" & dgv.Columns(PrimaryKey).HeaderText & "] = " & SQLiteOperation.SetQuort(dgv.Rows(dgvr.Index).Cells(PrimaryKey).Value) & ";"

                For Each DGCr As DataGridViewCell In dgvr.Cells
                    ' Only orange cells go into the SET list. Each is copied into the target row,
                    ' both cells take the key cell's colour, and saiCount drops by one per cell.
                    If DGCr.Style.BackColor = Color.Orange Then
                        hasChng = True


                        ' dgv.Rows(DGCr.RowIndex) is the target grid's row at the same index as
                        ' the source row.
                        dgv.Rows(DGCr.RowIndex).Cells(DGCr.ColumnIndex).Value = DGCr.Value
                        dgv.Rows(DGCr.RowIndex).Cells(DGCr.ColumnIndex).Style.BackColor = dgv.Rows(dgvr.Index).Cells(PrimaryKey).Style.BackColor

                        dgv.Rows(DGCr.RowIndex).Cells(DGCr.ColumnIndex).Style.SelectionBackColor = Color.Navy

                        DGCr.Style.BackColor = dgvr.Cells(PrimaryKey).Style.BackColor
                        DGCr.Style.SelectionBackColor = Color.Navy

                        saiCount = saiCount - 1

                        ' The first changed column follows "SET [" directly, and later ones are
                        ' joined with ",[". Columns A and B therefore give UPDATE [tbl2] SET [A] =
                        ' a,[B] = b WHERE [key] = k;.
                        If SQ1 = "UPDATE [" & tbl2 & "] SET [" Then
                            SQ1 = SQ1 & dgv.Columns(DGCr.ColumnIndex).HeaderText & "] = " & SQLiteOperation.SetQuort(dgv.Rows(DGCr.RowIndex).Cells(DGCr.ColumnIndex).Value)
                        Else
                            SQ1 = SQ1 & ",[" & dgv.Columns(DGCr.ColumnIndex).HeaderText & "] = " & SQLiteOperation.SetQuort(dgv.Rows(DGCr.RowIndex).Cells(DGCr.ColumnIndex).Value)
                        End If

                        ToolStripButton6.Enabled = True
                    End If
                Next

                If hasChng = True Then
                    SQ1 = SQ1 & SW

                    If SQLstr = "" Then
                        SQLstr = SQ1
                    Else
                        SQLstr = SQLstr & vbCrLf & SQ1
                    End If
                End If

                ' Marked -2 in both grids, so later Mirror calls skip the row and the DELETE check
                ' below falls through to its Else.
                dgvr.Cells(dgvr.Cells.Count - 1).Value = -2
                dgv.Rows(dgvr.Index).Cells(dgv.Columns.Count - 1).Value = -2

            ElseIf CLng(dgvr.Cells(dgvr.Cells.Count - 1).Value) < 0 Then
                'INSERT

                If dgvr.Cells(PrimaryKey).Style.BackColor <> Color.LightGray Then

                    ' Reached only when the source key cell is not light grey, so the key exists
                    ' in DataGridView1 and the row is inserted into the target.
                    isRecord = False

                    ' The column list and the value list both skip NULL cells after column 0, so
                    ' names and values stay in step, and column 0 is always included.
                    Dim SQ1 As String = "INSERT INTO [" & tbl2 & "] ([" & dgv.Columns(0).HeaderText
                    For j As Integer = 1 To dgv.ColumnCount - 2
                        If dgvr.Cells(j).Value IsNot DBNull.Value Then
                            SQ1 = SQ1 & "],[" & dgv.Columns(j).HeaderText
                        End If
                    Next
                    SQ1 = SQ1 & "]) VALUES (" & SQLiteOperation.SetQuort(dgvr.Cells(0).Value)
                    dgv.Rows(dgvr.Index).Cells(0).Value = dgvr.Cells(0).Value
                    ' Target cells are painted white to clear the light grey they had as missing
                    ' values.
                    dgv.Rows(dgvr.Index).Cells(0).Style.BackColor = Color.White
                    dgv.Rows(dgvr.Index).Cells(0).Style.SelectionBackColor = Color.Navy

                    For j As Integer = 1 To dgvr.Cells.Count - 2
                        If dgvr.Cells(j).Value IsNot DBNull.Value Then
                            SQ1 = SQ1 & "," & SQLiteOperation.SetQuort(dgvr.Cells(j).Value)
                            dgv.Rows(dgvr.Index).Cells(j).Value = dgvr.Cells(j).Value
                        End If
                        dgv.Rows(dgvr.Index).Cells(j).Style.BackColor = Color.White
                        dgv.Rows(dgvr.Index).Cells(j).Style.SelectionBackColor = Color.Navy
                    Next
                    SQ1 = SQ1 & ");"

                    If SQLstr = "" Then
                        SQLstr = SQ1
                    Else
                        SQLstr = SQLstr & vbCrLf & SQ1
                    End If

                    tuisakuCount = tuisakuCount - 1

                    ToolStripButton6.Enabled = True

                    dgvr.Cells(dgvr.Cells.Count - 1).Value = -2
                    dgv.Rows(dgvr.Index).Cells(dgv.Columns.Count - 1).Value = -2
                End If
            End If

            'DELETE
            If isRecord = True AndAlso CLng(dgvr.Cells(dgvr.Cells.Count - 1).Value) = -1 Then

                ' Reached with isRecord True only when neither branch above generated a statement.
                ' For a -1 row that means the source key is light grey and the row exists only in
                ' the target, so it is deleted there by its key and every target cell becomes
                ' NULL.
                SQLstr = SQLstr & "DELETE FROM [" & tbl2 & "] WHERE [" & dgv.Columns(PrimaryKey).HeaderText & "] = " & SQLiteOperation.SetQuort(dgv.Rows(dgvr.Index).Cells(PrimaryKey).Value) & ";"

                For i As Integer = 0 To dgv.ColumnCount - 2
                    dgv.Rows(dgvr.Index).Cells(i).Value = System.DBNull.Value
                    dgvr.Cells(i).Style.BackColor = dgv.Rows(dgvr.Index).Cells(PrimaryKey).Style.BackColor

                Next

                tuisakuCount = tuisakuCount - 1

                dgvr.Cells(dgvr.Cells.Count - 1).Value = -2
                dgv.Rows(dgvr.Index).Cells(dgv.Columns.Count - 1).Value = -2
            Else
                isRecord = True
            End If
        Next

        '選択
        For Each gr2 As DataGridViewRow In DataGridView2.SelectedRows
            gr2.Selected = False
        Next

        ' After mirroring, the selection moves to the first row in DataGridView1 not marked -2,
        ' and DataGridView2's current cell follows it.
        For Each gr1 As DataGridViewRow In DataGridView1.Rows
            '選択している行を見つける
            If gr1.Cells("WelriTec_SaiField").Value <> -2 Then
                gr1.Selected = True
                DataGridView1.CurrentCell = gr1.Cells(0)
                DataGridView2.CurrentCell = DataGridView2.Rows(gr1.Index).Cells(0)
                Exit For
            End If
        Next

        SetStatusBarMsg()
        '抽出ボタンのセット
        If saiCount = 0 And tuisakuCount = 0 Then
            ' The mirror buttons are disabled once nothing is left to mirror, and the filter
            ' button only while the filter is off.
            ToolStripButton8.Enabled = False
            ToolStripButton9.Enabled = False
            If Tool_SaiFilter.Text = "差異のあるデータを抜き出す" Then
                Tool_SaiFilter.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the rows selected in DataGridView1 onto DataGridView2. The array starts with one
    ''' empty slot and grows per row, and i stays -1 when nothing is selected, so Mirror is not
    ''' called then.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click

        Dim dgr(0) As DataGridViewRow
        Dim i As Integer = -1

        For Each dgr1 As DataGridViewRow In DataGridView1.SelectedRows
            i = i + 1
            ReDim Preserve dgr(i)
            dgr(i) = dgr1
        Next

        If i >= 0 Then
            '選択されていれば、
            Mirror(DataGridView2, SQLstr2, dgr)
        End If
    End Sub

    ''' <summary>
    ''' Collects every row whose state is not 0, covering differing, one-sided and already mirrored
    ''' rows; Mirror itself skips the -2 ones.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Dim dgr(0) As DataGridViewRow
        Dim i As Integer = -1


        For Each dgr1 As DataGridViewRow In DataGridView1.Rows
            ' Late-bound comparison of the text state cell with the number 0.
            If dgr1.Cells(dgr1.Cells.Count - 1).Value <> 0 Then
                i = i + 1
                ReDim Preserve dgr(i)
                dgr(i) = dgr1

            End If
        Next

        If i >= 0 Then
            '選択されていれば、
            Mirror(DataGridView2, SQLstr2, dgr)
        End If
    End Sub

    ''' <summary>
    ''' Removes this form's Window-menu entry and its tab from the main window before the form
    ''' closes.
    ''' </summary>
    Private Sub Form_TableMatch_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        tm.Dispose()

        If tbBtn IsNot Nothing Then
            Form_Main.TabControl2.TabPages.Remove(tbBtn)
            tbBtn.Dispose()
        End If
    End Sub

    Private Sub ToolStripButton13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        AllWinChangeState(MdiLayout.Cascade)
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButton6_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton6.ButtonClick
        ToolStripButton6.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Asks through Dialog_SaveSwitch which pending batch to apply and runs it on its database.
    ''' When a side has nothing pending, its counterpart option is forced and the apply option
    ''' disabled. A batch is emptied only when RunQuery returns the text True, and the success
    ''' message shows only when every chosen run did. The save button stays enabled while any batch
    ''' remains.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim SQL As String

        If SQLstr1 <> "" Or SQLstr2 <> "" Then

            With Dialog_SaveSwitch
                'ダイアログ・ボックスを表示する
                .TextBox1.Text = db1name
                .TextBox2.Text = db2name

                If SQLstr1 = "" Then
                    .RadioButton2.Checked = True
                    .RadioButton1.Enabled = False
                End If

                If SQLstr2 = "" Then
                    .RadioButton3.Checked = True
                    .RadioButton4.Enabled = False
                End If

                ' Any result other than Cancel counts as confirmation.
                If .ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                    Dim saved As Boolean = True

                    If .RadioButton1.Checked = True Then
                        Dim sl1 As SQLiteOperation
                        sl1 = New SQLiteOperation(Password1, Module_Common.Foreign)

                        SQL = sl1.RunQuery(db1name, SQLstr1, True)

                        If SQL = "True" Then
                            SQLstr1 = ""
                        Else
                            saved = False
                        End If
                    End If

                    If .RadioButton4.Checked = True Then
                        Dim sl2 As SQLiteOperation
                        sl2 = New SQLiteOperation(Password2, Module_Common.Foreign)
                        SQL = sl2.RunQuery(db2name, SQLstr2, True)

                        If SQL = "True" Then
                            SQLstr2 = ""
                        Else
                            saved = False
                        End If
                    End If

                    If saved Then
                        MsgBox("変更を保存しました。", MsgBoxStyle.Information)
                    End If

                End If
                ' The dialog is disposed after each use, whatever the result.
                .Dispose()
            End With

            If SQLstr1 = "" And SQLstr2 = "" Then
                ToolStripButton6.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes the second database's pending SQL to a .sql file using code page 932, replacing any
    ''' existing file.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Using SFD As SaveFileDialog = New SaveFileDialog
            Dim sr As System.IO.StreamWriter

            SFD.Filter = "SQLファイル(*.sql)|*.sql"

            If SFD.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                sr = My.Computer.FileSystem.OpenTextFileWriter(SFD.FileName, False, System.Text.Encoding.GetEncoding(932))
                sr.Write(SQLstr2)
                sr.Close()
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Same export as ToolStripMenuItem2, but encoded as UTF-8.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Using SFD As SaveFileDialog = New SaveFileDialog
            Dim sr As System.IO.StreamWriter

            SFD.Filter = "SQLファイル(*.sql)|*.sql"

            If SFD.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                sr = My.Computer.FileSystem.OpenTextFileWriter(SFD.FileName, False, System.Text.Encoding.UTF8)
                sr.Write(SQLstr2)
                sr.Close()
            End If

        End Using
    End Sub


End Class
