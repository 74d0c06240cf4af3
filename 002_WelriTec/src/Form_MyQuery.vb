' Gives one SQLite database file a query window: the user types SQL into TextBox1, Run_SQL runs it
' through SQLiteOperation, and the first returned table is bound to the grid through
' BindingSource1. Each statement run is also added to the history list. The grid's filter menu
' items add FilterParts to FilterList, and IndiviFilter turns that list into the RowFilter of the
' bound table's default view, so undo and clear work by editing the list and applying it again.
' Load builds the table and field lists used for code completion and hands them to shared
' IntelliSense variables, and Activated hands them over again whenever this window comes to the
' front. Shown adds a tab page to the main form, tagged with the window name that Load assigns,
' and FormClosing removes that tab.
Imports System.IO
Imports System.Text
Public Class Form_MyQuery

    ''' <summary>
    ''' Path of the database used by every query and table lookup in this window; only the
    ''' two-argument constructor sets it, so the parameterless one leaves it Nothing.
    ''' </summary>
    Private _SQLiteFileName As String
    ''' <summary>
    ''' Field names offered to completion: filled from the grid's column headers in Load, and
    ''' replaced in KeyUp by the columns of a table when a period follows that table's name.
    ''' </summary>
    Private MyFieldList As DataTable
    ''' <summary>
    ''' Table names of the database, built in Load only when a file name is set; KeyUp runs its
    ''' table check only while this is non-null, though the check reads the shared
    ''' IntelliSenseTableList.
    ''' </summary>
    Private MyTableList As DataTable
    ''' <summary>
    ''' Handed, together with Foreign, to every SQLiteOperation this window creates.
    ''' </summary>
    Private Password As String
    ''' <summary>
    ''' The tab on the main form's TabControl2 that stands for this window; Shown creates it, and
    ''' FormClosing removes and disposes it.
    ''' </summary>
    Public Property tbBtn As TabPage
    ''' <summary>
    ''' Catches system-menu commands. Maximize first calls AllWinMax. Restore shows the control box
    ''' again and hides ToolStripButton12 and ToolStripButton13, which close and cascade windows.
    ''' Every message, handled or not, still reaches the base WndProc, so the window really closes,
    ''' maximizes or restores.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Integer = &HF060
        Const SC_MAXIMIZE As Integer = &HF030
        Const SC_RESTORE As Integer = &HF120
        Dim myWParam As Integer
        If m.Msg = WM_SYSCOMMAND Then
            ' The low four bits of wParam are used by the system, so they are masked off before
            ' the compare; for example &HF032 And &HFFF0 gives &HF030, which matches SC_MAXIMIZE.
            myWParam = (m.WParam.ToInt32 And &HFFF0)
            Select Case myWParam
                Case SC_CLOSE
                    MyBase.WndProc(m)
                    Exit Sub
                Case SC_MAXIMIZE
                    ' AllWinMax runs before the base handler carries out the maximize itself.
                    Call AllWinMax()
                    MyBase.WndProc(m)
                    Exit Sub
                Case SC_RESTORE
                    Me.ControlBox = True
                    Me.ToolStripButton12.Visible = False
                    Me.ToolStripButton13.Visible = False
                    MyBase.WndProc(m)
                    Exit Sub
                Case Else
            End Select
        End If
        MyBase.WndProc(m)
    End Sub
    ReadOnly Property SQLiteFileName As String
        Get
            Return _SQLiteFileName
        End Get
    End Property
    ''' <summary>
    ''' One condition of the row filter: a bracketed column name, an operator (=, &lt;&gt;, LIKE,
    ''' NOT LIKE, IS or IS NOT) and the value text, with single quotes already doubled by the
    ''' caller.
    ''' </summary>
    Public Structure FilterParts
        Dim Column As String
        Dim func As String
        Dim Value As String
    End Structure
    ''' <summary>
    ''' Conditions kept in the order they were added, so filter undo always drops the newest one;
    ''' Load and every new query reset it to an empty list.
    ''' </summary>
    Public Property FilterList As List(Of FilterParts)
    Private _IndiviFilter As String
    ReadOnly Property IndiviFilter As String
        Get
            ' FilterList must not be Nothing here; Load creates it before any filter command can
            ' run.
            If FilterList.Count = 0 Then
                _IndiviFilter = Nothing
            Else
                ' Builds the DataView.RowFilter text by joining every part with " AND ", each
                ' value in single quotes except the NULL of IS and IS NOT. For example, parts
                ' ([Name], LIKE, %ab%) and ([Age], =, 3) give "[Name] LIKE '%ab%' AND [Age] = '3'",
                ' and ([Name], IS, NULL) gives "[Name] IS NULL". Callers must double any single
                ' quotes in Value before adding. An empty list yields Nothing, which clears the
                ' filter.
                _IndiviFilter = FilterList(0).Column & " " & FilterList(0).func & If(FilterList(0).func.StartsWith("IS"), " " & FilterList(0).Value, " '" & FilterList(0).Value & "'")
                For i = 1 To FilterList.Count - 1
                    _IndiviFilter = _IndiviFilter & " AND " & FilterList(i).Column & " " & FilterList(i).func & If(FilterList(i).func.StartsWith("IS"), " " & FilterList(i).Value, " '" & FilterList(i).Value & "'")
                Next
            End If
            Return _IndiviFilter
        End Get
    End Property
    ''' <summary>
    ''' Leaves SQLiteFileName and Password unset and applies none of the grid colours or fonts.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Opens the window on the given database file and password. The grid takes the configured
    ''' colour set only when Clr_RH is set, and otherwise gets just a light-blue alternate row
    ''' colour. It takes the default font and its colour only when DfltFnt is set.
    ''' </summary>
    Public Sub New(ByVal SQLiteDB As String, ByVal Pass As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Password = Pass
        With DataGridView1
            ' Clr_RH alone decides whether all six configured colours are applied.
            If Clr_RH <> Nothing Then
                .AlternatingRowsDefaultCellStyle.BackColor = Clr_AL 'Color.LightBlue
                .BackgroundColor = Clr_BG 'Color.Gray
                .GridColor = Clr_Grd 'Color.DarkBlue
                .ColumnHeadersDefaultCellStyle.BackColor = Clr_CH 'Color.WhiteSmoke
                .RowHeadersDefaultCellStyle.BackColor = Clr_RH 'Color.WhiteSmoke
                .DefaultCellStyle.SelectionBackColor = Clr_CC
            Else
                .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            End If
            If DfltFnt IsNot Nothing Then
                .Font = DfltFnt
                .ForeColor = FntColor
            End If
        End With

        _SQLiteFileName = SQLiteDB

    End Sub

    ''' <summary>
    ''' Runs the whole text of TextBox1 as one SQL string; pressing F8 in TextBox1 triggers this
    ''' same click.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Not TextBox1.Text = "" Then
            Run_SQL(TextBox1.Text)
        End If
    End Sub
    ''' <summary>
    ''' Runs one statement, binds its first result table and rebuilds the field-insert menu from the
    ''' new columns. When no DataSet or no table comes back, the resulting exception is swallowed
    ''' and the grid keeps showing the previous result.
    ''' </summary>
    Private Sub Run_SQL(ByVal sqlstring As String)
        If sqlstring = "" Then Exit Sub
        Dim ds As DataSet

        Dim SQLiteOperator As New SQLiteOperation(Password, Foreign)
        ds = SQLiteOperator.RunSQL(SQLiteFileName, sqlstring, Nothing)

        Try
            BindingSource1.DataSource = ds.Tables(0)
            ' The new result starts unfiltered, so the old result's filter parts go.
            FilterList = New List(Of FilterParts)
            ' Mono's grid keeps the previous result's columns when the source's table changes, so
            ' they are cleared and the grid is bound again.
            DataGridView1.Columns.Clear()
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = BindingSource1
            DataGridView1.AllowUserToResizeColumns = True
            DataGridView1.AllowUserToResizeRows = True
            DataGridView1.AllowUserToOrderColumns = True
            ' Widths and heights are fitted to the displayed cells only, so a long result is
            ' measured on its visible rows.
            DataGridView1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
        Catch ex As Exception
        End Try
        ' The statement enters the history even when no table came back. Line breaks become
        ' spaces so each entry fits one list line. Item 0 is the "入力履歴" header, so entries start
        ' at index 1.
        ListBox1.Items.Add(Replace(sqlstring, vbCrLf, " "))

        ' The field menu is rebuilt from the grid's current columns, so after a failed query it
        ' still lists the previous result's fields. Each item inserts its header text into the
        ' editor through MyQueryFieldButton_Click.
        InseartFieldNameButton.DropDownItems.Clear()
        For Each clm As DataGridViewColumn In DataGridView1.Columns
            Dim Item As ToolStripMenuItem = InseartFieldNameButton.DropDownItems.Add(clm.HeaderText)
            AddHandler Item.Click, AddressOf Me.MyQueryFieldButton_Click
        Next

    End Sub
    ''' <summary>
    ''' Writes the editor text unchanged to the chosen file in Shift_JIS (code page 932) and
    ''' overwrites any existing file; TextChanged enables this button only while the text is
    ''' non-empty.
    ''' </summary>
    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        If TextBox1.Text = "" Then Exit Sub
        Dim sfd As New SaveFileDialog
        sfd.Filter = SaveSQLExp
        sfd.FileName = ""
        If sfd.ShowDialog() <> DialogResult.Cancel Then
            'sfd.FileNameは選択されたファイルのパス
            Dim writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding(932))
            writer.Write(TextBox1.Text)
            writer.Close()
            MsgBox(sfd.FileName & "に保存しました。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Makes this window's lists the shared completion source and changes the main form's title.
    ''' Selects this window's tab by matching its Tag to Me.Name, and records this window as the
    ''' main form's selected MyQuery form.
    ''' </summary>
    Private Sub Form_MyQuery_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If MyTableList IsNot Nothing Then
            IntelliSenseTableList = MyTableList
        Else
            IntelliSenseTableList = Nothing
        End If
        If MyFieldList IsNot Nothing Then
            intelliSenseFieldList = MyFieldList
        Else
            intelliSenseFieldList = Nothing
        End If


        ' The completion view's filter is cleared, and the completion grid is bound again to the
        ' shared completion table if it exists.
        If IntelliSenseView IsNot Nothing Then IntelliSenseView.RowFilter = Nothing
        If IntelliSenseDt IsNot Nothing Then
            Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt

        End If

        Form_Main.Text = "WelriTec - MyQuery"
        If MyTableList IsNot Nothing Then IntelliSenseTableList = MyTableList
        If MyFieldList IsNot Nothing Then intelliSenseFieldList = MyFieldList
        For Each Tab As TabPage In Form_Main.TabControl2.TabPages
            ' Tabs are matched by Tag, which Shown set to the name assigned in Load.
            If Tab.Tag = Me.Name Then
                Form_Main.TabControl2.SelectedTab = Tab
                Exit For
            End If
        Next
        ' Of the main form's two selected-form slots, only the MyQuery one is filled, with this
        ' window.
        Form_Main.SelectedForm_DataGridView = Nothing
        Form_Main.SelectedForm_MyQuery = Me

    End Sub

    ''' <summary>
    ''' If this window owns the shared completion form, that form is made invisible (Opacity 0) and
    ''' detached. This window's tab is then removed from the main form and disposed.
    ''' </summary>
    Private Sub Form_MyQuery_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Form_IntelliSense.Owner Is Me Then
            Form_IntelliSense.Opacity = 0
            Form_IntelliSense.Owner = Nothing
        End If
        If tbBtn IsNot Nothing Then
            Form_Main.TabControl2.TabPages.Remove(tbBtn)
            tbBtn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The order of steps matters. FilterList must exist before any filter menu runs. The table
    ''' list is read before anything else uses the file, and a failed read closes the window.
    ''' Me.Name is set before Shown uses it as the tab Tag.
    ''' </summary>
    Private Sub Form_MyQuery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextBox1.Font = DfltFnt
        ' The property's backing field is set directly; it is the same list that FilterList
        ' exposes.
        _FilterList = New List(Of FilterParts)

        DataGridView1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        DataGridView1.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)

        InseartFieldNameButton.DropDownItems.Clear()
        ' Before any query runs, the field list and field menu hold whatever columns the grid has
        ' at load time.
        MyFieldList = New DataTable
        Dim dc As New DataColumn("FieldName")
        MyFieldList.Columns.Add(dc)
        For Each clm As DataGridViewColumn In DataGridView1.Columns
            Dim Item As ToolStripMenuItem = InseartFieldNameButton.DropDownItems.Add(clm.HeaderText)
            AddHandler Item.Click, AddressOf Me.MyQueryFieldButton_Click
            Dim dr As DataRow = MyFieldList.NewRow
            dr(0) = clm.HeaderText
            MyFieldList.Rows.Add(dr)
        Next
        intelliSenseFieldList = MyFieldList

        InseartTableNameButton.DropDownItems.Clear()
        Dim TableList As List(Of String)
        Dim SQLOp As New SQLiteOperation(Password, Foreign)

        ' GetTables is called again below with the same arguments to fill MyTableList.
        TableList = SQLOp.GetTables(SQLiteFileName, False, "")
        If TableList IsNot Nothing Then
            For Each TableName As String In TableList
                Dim ToolstripItem As ToolStripMenuItem = InseartTableNameButton.DropDownItems.Add(TableName)
                ' Table items share the field handler, so a chosen table name is inserted in
                ' square brackets in the same way.
                AddHandler ToolstripItem.Click, AddressOf Me.MyQueryFieldButton_Click
            Next
        Else
            ' Without a table list the window closes itself and loads no further.
            Me.Close()
            Exit Sub
        End If

        ' The table list for completion is built only when a file name was given.
        If _SQLiteFileName <> "" Then
            MyTableList = New DataTable("TableList")
            Dim dc2 As New DataColumn("TableList")
            MyTableList.Columns.Add(dc2)
            For Each Tablename As String In SQLOp.GetTables(SQLiteFileName, False, "")
                Dim dr As DataRow = MyTableList.NewRow
                dr(0) = Tablename
                MyTableList.Rows.Add(dr)
            Next
            IntelliSenseTableList = MyTableList
        End If

        ' Starts at 1 and adds one for each MDI child whose Name begins with Form_MyQuery; for
        ' example, two such children make this window Form_MyQuery3.
        Dim TabCount As Integer = 1
        For Each frm As Form In Form_Main.MdiChildren
            If frm.Name.StartsWith("Form_MyQuery") Then TabCount += 1
        Next
        Me.Name = "Form_MyQuery" & TabCount

        ' The bound source is read back as a DataTable. Its date-time columns get MyDateTimeFormat
        ' on the grid column of the same index, so grid columns must follow the table's column
        ' order.
        DataGridView1.DataSource = BindingSource1
        Dim tb As DataTable = BindingSource1.DataSource
        For i As Integer = 0 To tb.Columns.Count - 1
            If tb.Columns(i).DataType.ToString = "System.DateTime" Then
                DataGridView1.Columns(i).DefaultCellStyle.Format = MyDateTimeFormat
            End If
        Next
    End Sub
    ''' <summary>
    ''' Replaces the editor's selection with the clicked item's text in square brackets, adding a
    ''' space on a side only where text is there and has no space. For example, with "SELECT FROM t"
    ''' and the caret after SELECT, choosing Name gives "SELECT [Name] FROM t". The caret goes to 7
    ''' + 4 + 3 = 14: the two brackets and the space that follows.
    ''' </summary>
    Private Sub MyQueryFieldButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim pos As Integer = TextBox1.SelectionStart
        If pos < 0 Then pos = TextBox1.Text.Length
        Dim FrontStr As String = TextBox1.Text.Substring(0, pos)
        Dim BackStr As String = TextBox1.Text.Substring(TextBox1.SelectionLength + pos)
        If Not FrontStr.EndsWith(" ") And Not (FrontStr = "") Then
            FrontStr = FrontStr & " "
        End If
        If Not BackStr.StartsWith(" ") And Not (BackStr = "") Then
            BackStr = " " & BackStr
        End If
        TextBox1.Text = FrontStr & "[" & sender.Text & "]" & BackStr
        TextBox1.SelectionStart = FrontStr.Length + sender.text.length + 3
    End Sub

    ''' <summary>
    ''' Text of the cell when editing began, or an empty string for DBNull; CellEndEdit compares
    ''' against it.
    ''' </summary>
    Private OldValue As String
    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot DBNull.Value Then
            OldValue = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        Else
            OldValue = ""
        End If
    End Sub

    ''' <summary>
    ''' When a non-null cell ends editing with a value different from the one saved at
    ''' CellBeginEdit, the saved value is put back, so typed changes do not stay in result cells. A
    ''' cell that ends as DBNull is left as it is.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot DBNull.Value Then
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> OldValue Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = OldValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Having a handler, even an empty one, keeps the grid from showing its default dialog for data
    ''' errors.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    ''' <summary>
    ''' Text box of the cell being edited, or Nothing when no text cell is in edit. While it is set,
    ''' the filter commands use its selected text instead of the whole cell value.
    ''' </summary>
    Private EditTextBox As TextBox
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            EditTextBox = DirectCast(e.Control, System.Windows.Forms.TextBox)
            ' The grid's context menu is attached to the editing box, so the filter items can be
            ' reached while a cell is in edit.
            EditTextBox.ContextMenuStrip = Me.ContextMenuStrip1
        Else
            EditTextBox = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Draws the 1-based row number right-aligned and vertically centred in each row header, 4
    ''' pixels in from the header's right edge; row index 0 shows 1.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Dim rect As Rectangle
        rect = New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, sender.RowHeadersWidth - 4, sender.Rows(e.RowIndex).Height)
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, sender.RowHeadersDefaultCellStyle.Font, rect, sender.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Only when the grid has at least two rows is a missing current cell reset to the first
        ' displayed cell.
        If DataGridView1.Rows.Count - 1 > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                DataGridView1.CurrentCell = DataGridView1.FirstDisplayedCell
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Run, Save SQL and CSV buttons are enabled only while the editor holds text.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text <> "" Then
            SaveToolStripButton.Enabled = True
            ToolStripButton1.Enabled = True
            Me.ToolStripButton2.Enabled = True
        Else
            SaveToolStripButton.Enabled = False
            ToolStripButton1.Enabled = False
            Me.ToolStripButton2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Narrows the view to rows that match the chosen cell. While a cell is in edit, the filter is
    ''' LIKE on the selected part of its text, or on all of it if nothing is selected. Otherwise the
    ''' filter is = the cell's value, or IS NULL for DBNull. The new part is added to FilterList and
    ''' the whole list is applied again; if that fails, the part is removed. The current cell and
    ''' horizontal scroll are then restored from X, Y and S.
    ''' </summary>
    Private Sub Menu_FilterON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_FilterON.Click
        Dim X As Integer = DataGridView1.SelectedCells(0).ColumnIndex
        Dim Y As Integer = DataGridView1.SelectedCells(0).RowIndex
        Dim S As Integer = DataGridView1.FirstDisplayedScrollingColumnIndex
        If EditTextBox IsNot Nothing Then

            If EditTextBox.SelectionLength = 0 Then
                EditTextBox.SelectionLength = EditTextBox.Text.Length
            End If
            Dim tmpFlt As FilterParts
            tmpFlt.Column = "[" & DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText & "]"
            tmpFlt.func = "LIKE"
            ' Single quotes are doubled for the RowFilter literal, so O'Neil becomes %O''Neil%.
            tmpFlt.Value = "%" & Replace(EditTextBox.SelectedText, "'", "''") & "%"
            FilterList.Add(tmpFlt)
            Try
                Dim dt As DataTable = BindingSource1.DataSource
                Dim dv As DataView = dt.DefaultView
                dv.RowFilter = IndiviFilter
            Catch ex As Exception
                ' A LIKE on an integer column is recognised only by the exception's exact message
                ' text and gets its own dialog; any other error shows its message after a prefix
                ' that differs for each filter branch.
                If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                    MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
                Else
                    MsgBox("20" & ex.Message, MsgBoxStyle.Critical)
                End If
                FilterList.RemoveAt(FilterList.Count - 1)

            End Try
            ' Cleared so the next filter command uses the cell value unless a new edit sets it
            ' again.
            EditTextBox = Nothing
        Else

            Dim tmpFlt As FilterParts
            tmpFlt.Column = "[" & DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText & "]"
            If DataGridView1.SelectedCells(0).Value IsNot DBNull.Value Then
                tmpFlt.func = "="
                tmpFlt.Value = Replace(CStr(DataGridView1.SelectedCells(0).Value), "'", "''")
                FilterList.Add(tmpFlt)
            Else
                tmpFlt.func = "IS"
                tmpFlt.Value = "NULL"
                FilterList.Add(tmpFlt)
            End If
            Try
                Dim dt As DataTable = BindingSource1.DataSource
                Dim dv As DataView = dt.DefaultView
                dv.RowFilter = IndiviFilter
            Catch ex As Exception
                If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                    MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
                Else
                    MsgBox("21" & ex.Message, MsgBoxStyle.Critical)
                End If
                FilterList.RemoveAt(FilterList.Count - 1)
                Exit Sub

            End Try
        End If

        ' If the filtered view still has rows beyond Y, row Y is selected again; otherwise the
        ' last row is, so with 3 rows left and Y = 4 the cell moves to row 2.
        If DataGridView1.Rows.Count - 1 > Y Then
            DataGridView1.CurrentCell = DataGridView1.Rows(Y).Cells(X)
        Else
            Try
                DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(X)
            Catch ex As Exception

            End Try

        End If
        DataGridView1.CurrentCell.Selected = True
        DataGridView1.FirstDisplayedScrollingColumnIndex = S
    End Sub
    ''' <summary>
    ''' The inverse filter: NOT LIKE for edited text, &lt;&gt; for a value and IS NOT NULL for
    ''' DBNull. Text containing " AND " is refused with a message and nothing is filtered. As in the
    ''' positive filter, a failed part is removed again and the cell and scroll are restored
    ''' afterwards.
    ''' </summary>
    Private Sub Menu_NonSelectFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_NonSelectFilter.Click
        Dim X As Integer = DataGridView1.SelectedCells(0).ColumnIndex
        Dim Y As Integer = DataGridView1.SelectedCells(0).RowIndex
        Dim S As Integer = DataGridView1.FirstDisplayedScrollingColumnIndex
        If EditTextBox IsNot Nothing Then
            If EditTextBox.SelectionLength = 0 Then
                EditTextBox.SelectionLength = EditTextBox.Text.Length
            End If
            If InStr(EditTextBox.SelectedText, " AND ") = 0 Then
                Dim tmpFlt As FilterParts
                tmpFlt.Column = "[" & DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText & "]"
                tmpFlt.func = "NOT LIKE"
                tmpFlt.Value = "%" & Replace(EditTextBox.SelectedText, "'", "''") & "%"
                FilterList.Add(tmpFlt)
                Try
                    Dim dt As DataTable = BindingSource1.DataSource
                    Dim dv As DataView = dt.DefaultView
                    dv.RowFilter = IndiviFilter
                Catch ex As Exception
                    If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                        MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
                    Else
                        MsgBox("22" & ex.Message, MsgBoxStyle.Critical)
                    End If
                    FilterList.RemoveAt(FilterList.Count - 1)
                End Try
            Else
                ' Form_Search is taken out of TopMost while the dialog shows and set back to
                ' TopMost afterwards.
                Form_Search.TopMost = False
                MsgBox("""" & " AND " & """を含む文字列でのフィルターはできません。", MsgBoxStyle.Critical)
                Form_Search.TopMost = True
            End If
        Else
            ' A value containing " AND " goes to the else branch, which refuses it unless the cell
            ' is DBNull.
            If DataGridView1.SelectedCells(0).Value IsNot DBNull.Value AndAlso InStr(DataGridView1.SelectedCells(0).Value, " AND ") = 0 Then
                Dim tmpFlt As FilterParts
                tmpFlt.Column = "[" & DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText & "]"
                Dim flt As String = " <> '" & Replace(CStr(DataGridView1.SelectedCells(0).Value), "'", "''") & "'"
                tmpFlt.func = "<>"
                tmpFlt.Value = Replace(CStr(DataGridView1.SelectedCells(0).Value), "'", "''")
                FilterList.Add(tmpFlt)
                Try
                    Dim dt As DataTable = BindingSource1.DataSource
                    Dim dv As DataView = dt.DefaultView
                    dv.RowFilter = IndiviFilter
                Catch ex As Exception
                    If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                        MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
                    Else
                        MsgBox("23" & ex.Message, MsgBoxStyle.Critical)
                    End If
                    FilterList.RemoveAt(FilterList.Count - 1)
                End Try
            Else
                If DataGridView1.SelectedCells(0).Value Is DBNull.Value Then
                    Dim tmpFlt As FilterParts
                    tmpFlt.Column = "[" & DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).HeaderText & "]"
                    tmpFlt.func = "IS NOT"
                    tmpFlt.Value = "NULL"
                    FilterList.Add(tmpFlt)
                    Try
                        Dim dt As DataTable = BindingSource1.DataSource
                        Dim dv As DataView = dt.DefaultView
                        dv.RowFilter = IndiviFilter
                    Catch ex As Exception
                        If ex.Message = "System.Int64 および System.String で 'Like' 操作を実行できません。" Then
                            MsgBox("INTEGER・REALのフィールドではLikeフィルターは実行できません。", MsgBoxStyle.Critical)
                        Else
                            MsgBox("24" & ex.Message, MsgBoxStyle.Critical)
                        End If
                        FilterList.RemoveAt(FilterList.Count - 1)
                        Exit Sub
                    End Try
                Else
                    Form_Search.TopMost = False
                    MsgBox("""" & " AND " & """を含む文字列でのフィルターはできません。", MsgBoxStyle.Critical)
                    Form_Search.TopMost = True
                End If
            End If
        End If

        ' Same restore of the current cell as in Menu_FilterON_Click, using the last row when the
        ' view has become shorter.
        If DataGridView1.Rows.Count - 1 > Y Then
            DataGridView1.CurrentCell = DataGridView1.Rows(Y).Cells(X)
        Else
            DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(X)
        End If
        DataGridView1.CurrentCell.Selected = True
        DataGridView1.FirstDisplayedScrollingColumnIndex = S
    End Sub
    Private Sub Menu_FilterUnDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_FilterUnDo.Click
        ' The first displayed cell is saved so the view scrolls back to it after refiltering. It is
        ' read as the first displayed row and column, as Mono's grid reports no FirstDisplayedCell.
        Dim Y As Integer = DataGridView1.FirstDisplayedScrollingRowIndex
        Dim X As Integer = DataGridView1.FirstDisplayedScrollingColumnIndex
        ' With more than one part only the newest is dropped; with one part or none the list is
        ' reset, so the view ends up unfiltered.
        If FilterList.Count > 1 Then
            FilterList.RemoveAt(FilterList.Count - 1)
        Else
            FilterList = New List(Of FilterParts)
        End If
        ' The remaining parts are applied again to the bound table's default view.
        Dim dtN As DataTable = BindingSource1.DataSource
        Dim dvN As DataView = dtN.DefaultView
        dvN.RowFilter = IndiviFilter
        Dim orgPt As DataGridViewCell
        ' The saved first-displayed row and column are made the first displayed cell again after
        ' refiltering.
        orgPt = DataGridView1.Rows(Y).Cells(X)
        DataGridView1.FirstDisplayedCell = orgPt
    End Sub
    ''' <summary>
    ''' Removes every filter part and the view's RowFilter, then scrolls back to the first cell that
    ''' was displayed before.
    ''' </summary>
    Private Sub Menu_FilterOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_FilterOFF.Click
        Dim Y As Integer = DataGridView1.FirstDisplayedScrollingRowIndex
        Dim X As Integer = DataGridView1.FirstDisplayedScrollingColumnIndex
        FilterList = New List(Of FilterParts)
        Dim dtN As DataTable = BindingSource1.DataSource
        Dim dvN As DataView = dtN.DefaultView
        dvN.RowFilter = Nothing
        Dim orgPt As DataGridViewCell
        orgPt = DataGridView1.Rows(Y).Cells(X)
        DataGridView1.FirstDisplayedCell = orgPt
    End Sub

    ''' <summary>
    ''' Unfreezes every column first. Then, if the menu text set in Opening offers freezing, it
    ''' freezes the selected cell's column. In a DataGridView, freezing a column also holds every
    ''' column to its left in place.
    ''' </summary>
    Private Sub ContextMenu_Frozen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu_Frozen.Click


        If DataGridView1.SelectedCells.Count > 0 Then
            For i = 0 To DataGridView1.ColumnCount - 1
                DataGridView1.Columns(i).Frozen = False
            Next

            If ContextMenu_Frozen.Text = "このフィールドで固定する" Then
                DataGridView1.Columns(DataGridView1.SelectedCells(0).ColumnIndex).Frozen = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the column of each selected cell after moving the current cell to a visible neighbour.
    ''' The search starts one column to the right, or one to the left when the current cell is in
    ''' the last column. It steps over hidden columns and turns round at either end.
    ''' </summary>
    Private Sub ContextMenu_VisibleFalse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu_VisibleFalse.Click

        Dim NextOrLast As Boolean = False
        Dim ColumnIndex As Integer = DataGridView1.CurrentCell.ColumnIndex
        If ColumnIndex = DataGridView1.Columns.Count - 1 Then
            ColumnIndex -= 1
            NextOrLast = True
        Else
            ColumnIndex += 1
        End If

        If DataGridView1.SelectedCells.Count > 0 Then
            For Each sc As DataGridViewCell In DataGridView1.SelectedCells
                ' Stops with a message when only one column is displayed, so at least one column
                ' stays visible.
                If DataGridView1.DisplayedColumnCount(True) = 1 Then
                    MsgBox("すべてのフィールドを表示にはできません。", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' For example, with the current cell in column 2 of 5 and column 3 hidden, the
                ' walk stops at column 4.
                While DataGridView1.Columns(ColumnIndex).Visible = False
                    If Not NextOrLast Then
                        ColumnIndex += 1
                    Else
                        ColumnIndex -= 1
                    End If
                    If ColumnIndex = DataGridView1.Columns.Count - 1 Then
                        NextOrLast = True
                    ElseIf ColumnIndex = 0 Then
                        NextOrLast = False
                    End If
                End While

                DataGridView1.MultiSelect = False
                DataGridView1.MultiSelect = True

                DataGridView1.CurrentCell = DataGridView1.Rows(sc.RowIndex).Cells(ColumnIndex)
                DataGridView1.Rows(sc.RowIndex).Cells(ColumnIndex).Selected = True

                DataGridView1.Columns(sc.ColumnIndex).Visible = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows every column again, but only when some cell is selected.
    ''' </summary>
    Private Sub ContextMenu_VisibleTrue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu_VisibleTrue.Click
        If DataGridView1.SelectedCells.Count > 0 Then
            For i = 0 To DataGridView1.ColumnCount - 1
                DataGridView1.Columns(i).Visible = True
            Next

        End If
    End Sub

    ''' <summary>
    ''' Sets the freeze item's text to match the current column; ContextMenu_Frozen_Click decides
    ''' its action by this exact text. With no current cell the lookup throws, and the item is
    ''' disabled instead.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            ContextMenu_Frozen.Enabled = True
            If DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).Frozen Then
                ContextMenu_Frozen.Text = "このフィールドの固定を解除"
            Else
                ContextMenu_Frozen.Text = "このフィールドで固定する"
            End If
        Catch ex As Exception
            ContextMenu_Frozen.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Saves the grid to a CSV file chosen by the user, with Untitle.csv as the default name, in
    ''' code page 932. The Finally block closes the writer even when writing fails.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim dgv As DataGridView = DataGridView1
        Dim sfd As New SaveFileDialog
        sfd.Filter = "CSVファイル(*.csv)|*.csv"
        sfd.FileName = "Untitle.csv"
        If sfd.ShowDialog() <> DialogResult.Cancel Then

            Dim writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding(932))
            Try

            ' Exports every column and row, hidden columns included, each value wrapped in double
            ' quotes and its inner double quotes doubled. A DBNull cell becomes an empty field.
            Dim colNames As String = """" & Replace(dgv.Columns(0).HeaderText, """", """""") & """"
            For i = 1 To dgv.Columns.Count - 1
                colNames = colNames & ",""" & Replace(dgv.Columns(i).HeaderText, """", """""") & """"
            Next
            writer.WriteLine(colNames)
            For Each dr As DataGridViewRow In dgv.Rows
                Dim lin As String = """" & Replace(dr.Cells(0).Value & "", """", """""") & """"
                For j = 1 To dr.Cells.Count - 1
                    lin = lin & ",""" & Replace(dr.Cells(j).Value & "", """", """""") & """"
                Next
                writer.WriteLine(lin)
            Next
            Finally
                writer.Close()
            End Try
            MsgBox(sfd.FileName & "に出力しました。", MsgBoxStyle.Information)
        End If
        dgv = Nothing
    End Sub

    ''' <summary>
    ''' Clicking the main part of either insert split button opens its drop-down, the same as
    ''' clicking the arrow.
    ''' </summary>
    Private Sub InseartTableNameButton_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles InseartTableNameButton.ButtonClick, InseartFieldNameButton.ButtonClick
        Dim myButton As ToolStripSplitButton = CType(sender, System.Windows.Forms.ToolStripSplitButton)
        myButton.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Item 0 is the header, so only entries from index 1 on are copied into the editor, replacing
    ''' the text already there.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick, ToolStripMenuItem11.Click
        If ListBox1.Items.Count > 1 AndAlso ListBox1.SelectedIndex > 0 Then
            TextBox1.Text = ListBox1.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Clears the history and adds the header back, so entries still start at index 1.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ListBox1.Items.Clear()
        ListBox1.Items.Add("入力履歴")
    End Sub

    ''' <summary>
    ''' Runs the selected history entry again; Run_SQL adds it to the history once more.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        If ListBox1.SelectedIndex > 0 Then
            Run_SQL(ListBox1.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' With the caret past the start, InsertIntelliSense's result decides whether the key is
    ''' swallowed; at position 0 the completion grid is emptied instead. F8 runs the query only
    ''' while the Run button is enabled.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If TextBox1.SelectionStart > 0 Then
            e.SuppressKeyPress = InsertIntelliSense(CType(sender, TextBox), e.KeyCode)
        Else
            Form_IntelliSense.DataGridView1.DataSource = Nothing
        End If

        If ToolStripButton1.Enabled AndAlso e.KeyCode = Keys.F8 Then
            ToolStripButton1.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' A period typed with the IME off or not controlled looks back at the word before it. If that
    ''' word is a known table, the table's field names are loaded and field completion is shown.
    ''' Other keys go to ShowIntelliSense; F1 asks for the table list, F2 for the field list, and Up
    ''' and Down are ignored here.
    ''' </summary>
    Private Sub TextBox1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If TextBox1.SelectionStart > 0 Then

            If (Me.TextBox1.ImeMode = ImeMode.Off Or Me.TextBox1.ImeMode = ImeMode.NoControl) And (e.KeyCode = Keys.OemPeriod And e.Modifiers = Keys.None Or e.KeyCode = Keys.Decimal) Then
                ' The word is the last space-separated piece before the caret. For example,
                ' "SELECT [Users]." gives "[Users].", then "[Users]" once the typed period is
                ' dropped, then "Users". "SELECT t1,Users." gives "t1,Users", then "Users".
                Dim TargetStrings() As String = TextBox1.Text.Substring(0, TextBox1.SelectionStart).Split(CType(" ", Char))
                If TargetStrings.Length > 0 Then
                    Dim Target As String = TargetStrings(TargetStrings.Length - 1)
                    Target = Target.Substring(0, Target.Length - 1)
                    If Target.StartsWith("[") And Target.EndsWith("]") Then Target = Target.Substring(1, Target.Length - 2)
                    If InStr(Target, ",") Then
                        ' InStrRev is 1-based, so used as a 0-based Substring start it skips the
                        ' comma itself.
                        Target = Target.Substring(InStrRev(Target, ","))
                    End If
                    Dim Found As Boolean = False
                    If MyTableList IsNot Nothing Then
                        For Each dr As DataRow In IntelliSenseTableList.Rows
                            If dr(0) = Target Then
                                Found = True
                                Exit For
                            End If
                        Next
                    End If
                    If Found Then
                        Dim sqOp As New SQLiteOperation(Password, Foreign)
                        MyFieldList = New DataTable
                        Dim dc As New DataColumn("FieldList")
                        MyFieldList.Columns.Add(dc)
                        For Each fld As String In sqOp.GetFieldNames(SQLiteFileName, Target)
                            Dim dr As DataRow = MyFieldList.NewRow
                            dr(0) = fld
                            MyFieldList.Rows.Add(dr)
                        Next
                        intelliSenseFieldList = MyFieldList
                        ShowFieldIntelliSense(TextBox1, Me)
                    End If
                End If

            Else
                ' A % typed as Shift+5, or a * or % just before the caret, passes -999 to
                ' ShowIntelliSense instead of the key code.
                Dim keycode As Integer = -999
                If e.KeyCode = Keys.D5 AndAlso e.Modifiers = Keys.Shift Then
                    keycode = -999
                ElseIf TextBox1.SelectionStart > 0 Then
                    If TextBox1.Text.Substring(TextBox1.SelectionStart - 1, 1) = "*" Or TextBox1.Text.Substring(TextBox1.SelectionStart - 1, 1) = "%" Then
                        keycode = -999
                    Else
                        keycode = e.KeyCode
                    End If
                Else
                    keycode = e.KeyCode
                End If

                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                ElseIf e.KeyCode = Keys.F1 Then
                    ShowTableIntelliSense(TextBox1, Me)
                ElseIf e.KeyCode = Keys.F2 Then
                    ShowFieldIntelliSense(TextBox1, Me)
                Else
                    ShowIntelliSense(CType(sender, TextBox), keycode, Me)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches the completion form from whichever form owns it when the editor loses focus.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If Form_IntelliSense.Owner IsNot Nothing Then
            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
        End If
    End Sub

    Private Sub Form_MyQuery_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

        ' While the completion form is fully opaque, moving this window calls ShowIntelliSense
        ' again with key code 0.
        If Form_IntelliSense.Opacity = 1 Then
            ShowIntelliSense(TextBox1, 0, Me)
        End If

    End Sub

    ''' <summary>
    ''' Cascades the MDI windows; this button is visible only while the window is maximized.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        AllWinChangeState(MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' The tab text is the database file name without its extension plus a MyQuery marker. When the
    ''' window is not maximized, the close and cascade buttons are hidden and the control box is
    ''' shown, as on restore in WndProc.
    ''' </summary>
    Private Sub Form_MyQuery_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If DataGridView1 IsNot Nothing Then
            tbBtn = New TabPage
            tbBtn.Tag = Me.Name
            tbBtn.Text = IO.Path.GetFileNameWithoutExtension(SQLiteFileName) & "：[MyQuery]"
            Form_Main.TabControl2.TabPages.Add(tbBtn)
            Form_Main.TabControl2.SelectedTab = tbBtn
        End If
        If WindowState <> FormWindowState.Maximized Then
            Me.ToolStripButton12.Visible = False
            Me.ToolStripButton13.Visible = False
            Me.ControlBox = True
        End If
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the selected cells to the clipboard without header text.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
    End Sub
    ''' <summary>
    ''' Copies with column headers. Row headers are hidden during the copy so their cells are left
    ''' out, and both settings are then put back to the mode ToolStripMenuItem7 uses.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        DataGridView1.RowHeadersVisible = False
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
        DataGridView1.RowHeadersVisible = True
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
    End Sub

    ''' <summary>
    ''' Exports the grid with a comma as delimiter, using the shared CSV save filter.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        OutPutCSV(",", SaveCSVExp)
    End Sub

    ''' <summary>
    ''' Writes only visible columns, with the given delimiter, to the chosen file in code page 932,
    ''' overwriting it. CSVType chooses between double quotes and no enclosing mark, and any other
    ''' value means double quotes. Inner double quotes are doubled in every mode.
    ''' </summary>
    Public Sub OutPutCSV(ByVal Delimiter As String, ByVal exp As String)
        Dim sfd As New SaveFileDialog
        sfd.Filter = exp
        sfd.FileName = ""
        If sfd.ShowDialog() <> DialogResult.Cancel Then

            Dim mark As String
            Select Case CSVType
                Case MarkType.DoubleQuotation
                    mark = """"
                Case MarkType.None
                    mark = ""
                Case Else
                    mark = """"
            End Select
            With DataGridView1
                Dim writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding(932))
                Try
                'HederLine
                Dim First As Boolean = True
                Dim HederLine As String = ""
                ' Columns are written by index, not DisplayIndex, so a column the user dragged
                ' keeps its original place in the file.
                For i = 0 To .Columns.Count - 1
                    If CType(.Columns(i), DataGridViewColumn).Visible Then
                        If First Then
                            HederLine = mark & Replace(.Columns(i).HeaderText, """", """""") & mark
                            First = False
                        Else
                            HederLine = HederLine & Delimiter & mark & Replace(.Columns(i).HeaderText, """", """""") & mark
                        End If
                    End If
                Next
                writer.WriteLine(HederLine)
                Dim Line As StringBuilder
                For i = 0 To .Rows.Count - 1
                    Line = New StringBuilder
                    First = True
                    For j = 0 To .Columns.Count - 1
                        If CType(.Columns(j), DataGridViewColumn).Visible Then
                            Dim cellval As New StringBuilder
                            ' A DBNull cell becomes an empty field between the marks, for example
                            ' "" when double quotes are used.
                            If .Rows(i).Cells(j).Value Is DBNull.Value Then
                                cellval.Append(mark & "" & mark)
                            Else
                                cellval.Append(mark & Replace(.Rows(i).Cells(j).Value, """", """""") & mark)
                            End If
                            If First Then
                                Line.Append(cellval)
                                First = False
                            Else
                                Line.Append(Delimiter & cellval.ToString)
                            End If
                            cellval = Nothing
                        End If
                    Next
                    writer.WriteLine(Line)
                    Line = Nothing
                Next
                Finally
                    writer.Close()
                End Try
                MsgBox(sfd.FileName & "に保存しました。", MsgBoxStyle.Information)
            End With

        End If
    End Sub

    ''' <summary>
    ''' Closes this query window; FormClosing then removes its tab.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Me.Close()
    End Sub
End Class
