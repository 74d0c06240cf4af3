' An MDI child window that shows tables of one SQLite file as tabs, each tab holding a single
' DataGridViewEx. ADD opens a table, or activates it if it is already open, then records the grid
' and its name in two parallel lists. It also sends the open table names, joined by "/\\/", to the
' parent TabPageEX. Grids that read BLOB data are rebound and given hidden helper columns by
' PlusColumns, which ReLoad reuses after reading the table again. TableClose asks about unsaved
' edits before dropping a grid from the lists, and activation pushes this window's file, tabs and
' name to the main, tables and search windows.
Imports WelriTec.SQLite

Partial Public Class Form_DataGridView
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Only WM_SYSCOMMAND (&amp;H112) is inspected; every branch, including the default, still
    ''' passes the message to the base handler, so the window keeps its normal minimize, maximize
    ''' and restore behaviour.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim IntResult As Integer
        If m.Msg = &H112 Then

            ' The low four bits of wParam are reserved by Windows, so they are masked off before
            ' comparing against the system command codes.
            IntResult = CInt(m.WParam.ToInt32) And &HFFF0
            Select Case IntResult
                Case &HF020 '最小化
                    MyBase.WndProc(m)
                Case &HF030 '最大化
                    ' AllWinMax runs before the base handler, so it acts before this window
                    ' actually becomes maximized.
                    AllWinMax()
                    MyBase.WndProc(m)
                Case &HF120  '元に戻す
                    ' On restore the window's own control box comes back and the two toolbar
                    ' buttons are hidden.
                    ControlBox = True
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

    ''' <summary>
    ''' Reassigned by every ADD call to the grid it builds, so it is the newest grid, not
    ''' necessarily the selected one.
    ''' </summary>
    Public WithEvents dgv As DataGridViewEx
    Private _ParentTabEX As TabPageEX
    Private _SQLiteFileName As String
    Dim NumLock As Boolean = False
    Dim CellEditing As Boolean = False
    Dim delflg As Boolean = False
    Private tm As ToolStripMenuItemEX 'ウィンドウメニューに追加した項目
    ''' <summary>
    ''' The two lists must exist before ADD is called, which is why they are created here rather
    ''' than at declaration.
    ''' </summary>
    Public Sub New(ByVal Parent As TabPageEX, ByVal SQLiteFile As String)
        InitializeComponent()
        _ParentTabEX = Parent
        _SQLiteFileName = SQLiteFile
        '設定
        Dim RandrClass As New Random
        Dim rnd As Integer = RandrClass.Next
        ' Time of day plus a random integer keeps names of windows opened together distinct;
        ' Activated relies on this name to find its matching tab in the main window.
        Me.Name = "Form_DataGridView(" & Format(Now(), "hhmmss") & rnd & ")"
        Me.MdiParent = Form_Main

        _OpenTables = New List(Of String)
        _OpenTableList = New List(Of DataGridViewEx)
        'MenuItemに追加
        tm = New ToolStripMenuItemEX(Me)
        ' tm is kept so Activated can click this window's entry in the Window menu.
        Form_Main.Menu_Window.DropDownItems.Add(tm)
    End Sub
#Region "Properties"
    Dim ignoreCase As Boolean = True
    Public Property SQLiteFileName As String
        Get
            Return _SQLiteFileName
        End Get
        Set(value As String)
            _SQLiteFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Table names, kept in step with _OpenTableList: ADD appends to both and TableClose removes
    ''' from both.
    ''' </summary>
    Private _OpenTables As List(Of String)
    Public ReadOnly Property OpenTables As List(Of String)
        Get
            Return _OpenTables
        End Get
    End Property
    Public ReadOnly Property ParentTabEX As TabPageEX
        Get
            Return _ParentTabEX
        End Get
    End Property
    Private _OpenTableList As List(Of DataGridViewEx)
    Public ReadOnly Property OpenTableList As List(Of DataGridViewEx)
        Get
            Return _OpenTableList
        End Get
    End Property
    Private _SelectedDGV As DataGridViewEx
    Public Property SelectedDGV As DataGridViewEx
        Get
            Return _SelectedDGV
        End Get
        Set(value As DataGridViewEx)
            _SelectedDGV = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' With three arguments, or a DataTable as the fourth, this overload is chosen; a String fourth
    ''' argument selects the SQL overload below.
    ''' </summary>
    Public Overridable Function ADD(ByVal IsView As Boolean, ByVal TableName As String, ByVal Lim As String, Optional ByVal Dtable As DataTable = Nothing) As Boolean
        Dim tmpStr As String = ""
        TableName = Trim(TableName)
        ' The search covers every grid window of the same database tab, comparing trimmed tab
        ' captions, so opening an already shown table just brings its tab forward and reports
        ' success.
        For Each DGVF As Form_DataGridView In ParentTabEX.OpenForm_DataGridViews
            For Each tp As TabPage In DGVF.TabControl1.TabPages
                If Trim(tp.Text) = Trim(TableName) Then
                    DGVF.TabControl1.SelectedTab = tp
                    Return True
                Else
                    ' The names collected here become the first entries of the delimited list sent
                    ' to ParentTabEX; for open tabs A and B and new table C it ends as
                    ' "A/\\/B/\\/C".
                    If tmpStr = "" Then
                        tmpStr = Trim(tp.Text)
                    Else
                        tmpStr = tmpStr & "/\\/" & Trim(tp.Text)
                    End If
                End If
            Next
        Next
        Dim tabEX As New TabPage(TableName)
        dgv = New DataGridViewEx(tabEX, SQLiteFileName, TableName, Lim, ParentTabEX.Password, "", Dtable)
        If dgv.DataSource IsNot Nothing Then
            ' A grid with no entries in OrgDataType is not added anywhere, and False is returned.
            If dgv.OrgDataType.Count = 0 Then
                Return False
            Else
                OpenTableList.Add(dgv)
                tabEX.Controls.Add(dgv)
                Me.TabControl1.TabPages.Add(tabEX)

                Me.TabControl1.SelectedTab = tabEX

                SelectedDGV = dgv
                Me.Text = Trim(tabEX.Text)
                OpenTables.Add(TableName)
                Dim mySQLiteOperation As New SQLiteOperation(ParentTabEX.Password, Foreign)
                ' Grids with BLOB data are re-read through SQLiteOperation, using the Limit value
                ' rather than Lim and writability when not a view, and only then get the helper
                ' columns from PlusColumns.
                If dgv.HasBLOB Then
                    Dim mtb As DataTable = mySQLiteOperation.OpenTable(Me.dgv.SQLiteFileName, Trim(tabEX.Text), Limit, Not IsView, "").Tables(0)
                    mtb.TableName = tabEX.Text
                    Me.dgv.DataSource = mtb
                    PlusColumns(dgv)
                End If
                If tmpStr = "" Then
                    tmpStr = Trim(TableName)
                Else
                    tmpStr = tmpStr & "/\\/" & Trim(TableName)
                End If
                ParentTabEX.OpenTableList = tmpStr

                dgv.IsView = IsView

                '削除項目のリセット
                For tmpint As Integer = 0 To dgv.Rows.Count - 2 '最後の行は除く
                    dgv.Rows(tmpint).Cells("WelriTec_SortField").Value = tmpint
                Next
                ' The rows are first numbered 0 to n-1 in the hidden sort column, leaving out the
                ' last grid row. AcceptChanges then marks all rows unchanged, so this numbering is
                ' not taken as a user edit. The list of pending delete statements starts empty.
                CType(dgv.DataSource, DataTable).AcceptChanges()
                dgv.DeleteItemsSQL = New List(Of String)

                dgv.RowHeadersWidth = 45
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Unlike the first overload, a table already listed in any window's OpenTables is refused with
    ''' an error message instead of being activated. The grid is built from SQLstring with no check
    ''' on its data source.
    ''' </summary>
    Public Function ADD(ByVal IsView As Boolean, ByVal TableName As String, ByVal Lim As String, ByVal SQLstring As String) As Boolean
        Dim tmpStr As String = ""
        For Each DGVF As Form_DataGridView In ParentTabEX.OpenForm_DataGridViews
            For Each st As String In DGVF.OpenTables
                If st = TableName Then
                    MsgBox(ChangeMessage(LanguageClass.Openning, TableName), MsgBoxStyle.Critical)
                    Return False
                End If
                If tmpStr = "" Then
                    tmpStr = st
                Else
                    tmpStr = tmpStr & "/\\/" & Trim(st)
                End If
            Next
        Next
        Dim tabEX As New TabPage(TableName)
        dgv = New DataGridViewEx(tabEX, SQLiteFileName, TableName, Lim, ParentTabEX.Password, SQLstring, Nothing)
        OpenTableList.Add(dgv)
        tabEX.Controls.Add(dgv)
        Me.TabControl1.TabPages.Add(tabEX)

        Me.TabControl1.SelectedTab = tabEX

        SelectedDGV = dgv
        Me.Text = Trim(tabEX.Text)
        OpenTables.Add(TableName)
        dgv.IsView = IsView
        Dim mySQLiteOperation As New SQLiteOperation(ParentTabEX.Password, Foreign)
        If dgv.HasBLOB Then
            Dim mtb As DataTable = mySQLiteOperation.OpenTable(Me.dgv.SQLiteFileName, tabEX.Text, Limit, Not IsView, SQLstring).Tables(0)
            mtb.TableName = tabEX.Text
            Me.dgv.DataSource = mtb
            PlusColumns(dgv)
        End If
        If tmpStr = "" Then
            tmpStr = Trim(TableName)
        Else
            tmpStr = tmpStr & "/\\/" & Trim(TableName)
        End If
        ParentTabEX.OpenTableList = tmpStr

        '削除項目のリセット
        For i As Integer = 0 To dgv.Rows.Count - 2 '最後の行は除く
            dgv.Rows(i).Cells("WelriTec_SortField").Value = i
        Next
        ' As in the first overload, the row numbering must come before AcceptChanges so the grid
        ' opens unmodified.
        CType(dgv.DataSource, DataTable).AcceptChanges()
        dgv.DeleteItemsSQL = New List(Of String)

        dgv.RowHeadersWidth = 45
        Return True
    End Function
    ''' <summary>
    ''' Each helper column is added to the bound DataTable, and the grid column of the same name is
    ''' then looked up and hidden. This relies on the bound grid having produced that column.
    ''' </summary>
    Private Sub PlusColumns(ByRef d As DataGridViewEx)
        PlusColumnCount = 7
        Dim dtb As DataTable = CType(d.DataSource, DataTable)
        '5つのColumnを追加する
        Dim c As New DataColumn("WelriTec_SortField", Type.GetType("System.Int32")) '並び替えフィールド(Int型)
        dtb.Columns.Add(c)
        d.Columns("WelriTec_SortField").Visible = False
        Dim f As New DataColumn("WelriTec_FilterField", Type.GetType("System.Int32")) 'フィルタフィールド(Int型)
        dtb.Columns.Add(f)
        d.Columns("WelriTec_FilterField").Visible = False

        Dim dcP3 As New DataColumn("WelriTec_Command") 'アクション(Update or Insert)
        dcP3.DataType = GetType(String)
        dtb.Columns.Add(dcP3)
        d.Columns("WelriTec_Command").Visible = False

        Dim dcP4 As New DataColumn("WelriTec_Where") 'WHERE句(プライマリキー用)
        dcP4.DataType = GetType(String)
        dtb.Columns.Add(dcP4)
        d.Columns("WelriTec_Where").Visible = False

        Dim dcP As New DataColumn("WelriTec_Error") 'エラー格納用
        dcP.DataType = GetType(String)
        dtb.Columns.Add(dcP)
        d.Columns("WelriTec_Error").Visible = False

        ' ROWID stays visible only when HasRowid is set.
        If d.HasRowid = False Then 'Rowidフィールドの値が書き込み要ではない場合は非表示にする
            If d.Columns("ROWID") IsNot Nothing Then
                d.Columns("ROWID").Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' dv defaults to the selected grid. A False result means the close must not proceed, either
    ''' because the user cancelled or because saving failed.
    ''' </summary>
    Public Function TableClose(ByVal Reason As Integer, Optional ByVal dv As DataGridViewEx = Nothing) As Boolean
        If dv Is Nothing Then dv = SelectedDGV
        If dv.Modified Then
            ' AbortRetryIgnore (2) Or OkCancel (1) gives 3, the Yes/No/Cancel button set, which is
            ' why the cases test Yes, No and Cancel.
            Select Case MsgBox(ChangeMessage(LanguageClass.SaveMsg, Trim(dv.Tab.Text)), MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
                Case MsgBoxResult.Yes
                    If Not dv.Save(False) Then Return False
                Case MsgBoxResult.No
                    dv.Modified = False
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        ' The selection moves to the next tab when one exists. With three tabs and index 1
        ' selected, 3-2 >= 1 so tab 2 is selected; with the last tab selected nothing changes.
        Dim sIndex As Integer = TabControl1.SelectedIndex
        If TabControl1.TabCount - 2 >= sIndex Then
            TabControl1.SelectedIndex = sIndex + 1
        End If
        ' Only the bookkeeping lists are updated here; the tab page stays in TabControl1.
        _OpenTableList.Remove(dv)
        _OpenTables.Remove(Trim(dv.Tab.Text))
        Return True
    End Function
    Public Sub ReLoad(ByVal Index As Integer)
        ' Relies on ADD placing the grid as the first control of its tab page; any other first
        ' control makes the cast throw.
        Dim UpdateDgv As DataGridViewEx = CType(TabControl1.TabPages(Index).Controls(0), DataGridViewEx)
        ReLoad(UpdateDgv)
    End Sub
    ''' <summary>
    ''' The table is read again with limit 0 and bound anew; any exception is shown in a message box
    ''' and the caller gets no failure signal.
    ''' </summary>
    Public Sub ReLoad(ByVal d As DataGridViewEx)
        Dim mySQLiteOperation As New SQLiteOperation(ParentTabEX.Password, Foreign)
        Try
            'テーブル作成
            Dim ds As DataSet = mySQLiteOperation.OpenTable(d.SQLiteFileName, Trim(d.TableName), 0, True, "")
            Dim t As DataTable = ds.Tables(0)
            If t IsNot Nothing Then
                ' Setting DataSource to Nothing first makes the grid drop its old columns before
                ' the new table is bound.
                d.DataSource = Nothing
                d.DataSource = t
                If d.HasBLOB Then
                    ' Columns are walked from last to first. Each BLOB field is replaced by a Byte
                    ' column with the same caption, moved back to its old ordinal.
                    For i As Integer = t.Columns.Count - 1 To 0 Step -1
                        If d.FieldsInfo(i).DataType = SQLite.Data.Type.BLOB Then
                            'BLOBカラムを取り除き代わりにbyte型を追加
                            Dim tmp As String = t.Columns(i).Caption
                            t.Columns.RemoveAt(i)
                            Dim rst As DataColumn = t.Columns.Add(tmp, GetType(Byte))
                            rst.SetOrdinal(i) '元の順序に変更
                        End If
                    Next
                    '再度取得
                    ds = mySQLiteOperation.OpenTable(d.SQLiteFileName, Trim(d.TableName), 0, True, "")
                    t = ds.Tables(0)
                    d.DataSource = t
                End If
                t.TableName = Trim(d.TableName)
                Dim dtbT As DataTable = CType(d.DataSource, DataTable)
                Dim dtvT As DataView = dtbT.DefaultView
                ' The grid's own filter text is applied again, so a filter survives the reload.
                dtvT.RowFilter = d.IndiviFilter
                ' The reloaded table lacks the helper columns, so they are added again, and the
                ' delete list, delete-all flag and modified flag are reset.
                PlusColumns(d)
                d.DeleteItemsSQL.Clear()
                d.AllDeleteFlg = False
                d.Modified = False
                ToolBtn_ALLSaveEnable()
                If d.PrimaryName IsNot Nothing AndAlso d.PrimaryName.Length > 0 Then
                    Dim t1 As Font = d.Font
                    Dim t2 As New Font(t1, FontStyle.Bold)
                    ' Header cells of primary key columns, given by index in PrimaryKey, get a
                    ' bold copy of the grid font.
                    For Each Num As Integer In d.PrimaryKey
                        d.Columns(Num).HeaderCell.Style.Font = t2
                    Next

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public EditFlg As Boolean = False
    Private Sub Form_DataGridView_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim myindex As Integer = 0
        ' The selected tab index is kept, or 0 when there are no tabs, and is used again further
        ' down.
        If TabControl1.TabPages.Count > 0 Then
            myindex = TabControl1.SelectedIndex
        End If
        Form_Main.Text = "WelriTec - " & SQLiteFileName
        Form_Main.SelectedForm_DataGridView = Me
        Form_Main.SelectedDB = SQLiteFileName
        If ParentTabEX IsNot Nothing Then
            Form_Tables.TabControl1.SelectedTab = ParentTabEX
        End If
        ParentTabEX.SelectedForm_DataGridView = Me
        '検索画面のテーブル一覧を更新
        If TabControl1.TabCount > 0 Then
            ' Both search-window combo boxes are refilled with this window's tab captions. The
            ' remembered index is selected so they match the active tab.
            For Each cb As ComboBox In {Form_Search.ComboBox2, Form_Search.ComboBox4}
                cb.Items.Clear()
                For Each tp As TabPage In Me.TabControl1.TabPages
                    cb.Items.Add(tp.Text)
                Next
                cb.SelectedIndex = myindex
            Next
        End If
        If TabControl1.TabPages.Count > 0 Then
            TabControl1.SelectedIndex = myindex
        End If
        ' Clicks this window's entry in the Window menu.
        tm.PerformClick()
        If MyTableList IsNot Nothing Then
            IntelliSenseTableList = MyTableList
        End If
        If MyFieldList IsNot Nothing Then
            intelliSenseFieldList = MyFieldList
        End If
        For Each tp As TabPage In Form_Main.TabControl2.TabPages
            ' Finds the main-window tab whose Tag holds this form's generated Name and selects it.
            If tp.Tag = Me.Name Then
                Form_Main.TabControl2.SelectedTab = tp
                Exit For
            End If
        Next

    End Sub


End Class
